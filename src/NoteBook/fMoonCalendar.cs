using System;
using System.Drawing;
using System.Windows.Forms;
using Pabo.Calendar;

namespace Notebook
{
    public partial class fMoonCalendar : Form
    {
        public fMoonCalendar()
        {
            InitializeComponent();
            SetMoonImages();
        }

        /// <summary>
        /// Fires on both checking and unchecking, so the moon items are rebuilt either way.
        /// </summary>
        private void rbImagesMoon_CheckedChanged(object sender, EventArgs e)
        {
            SetMoonImages();
        }

        private void SetMoonImages()
        {
            // Builds one item per day over the previous, active and next month, so trailing days
            // shown from neighbouring months also get moon data. For February 2010, StartDate is 1
            // January and TotalDays is 28 + 31 + 31 = 90.
            DateTime StartDate = new DateTime(mCalendar.ActiveMonth.Year, mCalendar.ActiveMonth.Month, 1).AddMonths(-1);
            int TotalDays = DateTime.DaysInMonth(mCalendar.ActiveMonth.Year, mCalendar.ActiveMonth.Month) + 
                DateTime.DaysInMonth(StartDate.Year, StartDate.Month) + DateTime.DaysInMonth(StartDate.AddMonths(2).Year, StartDate.AddMonths(2).Month);
            cMoon mn = new cMoon();
            // Clearing first keeps items from not accumulating on each rebuild, and drops the item
            // set up in the designer.
            mCalendar.Dates.Clear();
            while (TotalDays != 0)
            {
                // mn must hold this day's date before its phase, zodiac and image are read below.
                mn.Date = StartDate.AddDays(TotalDays - 1);

                DateItem DI = new DateItem();
                DI.Date = StartDate.AddDays(TotalDays - 1);
                // Days outside the active month take the trailing colours; the rest take day or
                // weekend colours.
                if (DI.Date < (new DateTime(mCalendar.ActiveMonth.Year, mCalendar.ActiveMonth.Month, 1)) || 
                    DI.Date >= (new DateTime(mCalendar.ActiveMonth.Year, mCalendar.ActiveMonth.Month, 1).AddMonths(1)))
                {
                    DI.BackColor1 = mCalendar.Month.Colors.Trailing.BackColor1;
                    DI.BackColor2 = mCalendar.Month.Colors.Trailing.BackColor2;
                    DI.GradientMode = mCalendar.Month.Colors.Trailing.GradientMode;
                    DI.DateColor = mCalendar.Month.Colors.Trailing.Date;
                }
                else
                {
                    DI.BackColor1 = mCalendar.Month.Colors.Days.BackColor1;
                    DI.BackColor2 = mCalendar.Month.Colors.Days.BackColor2;
                    DI.GradientMode = mCalendar.Month.Colors.Days.GradientMode;
                    if (mn.Date.DayOfWeek == DayOfWeek.Sunday || mn.Date.DayOfWeek == DayOfWeek.Saturday)
                        DI.DateColor = mCalendar.Month.Colors.Weekend.Date;
                    else
                        DI.DateColor = mCalendar.Month.Colors.Days.Date;
                }
                DI.Text = mn.PhaseName + "\r\n\r\n" + mn.ZodiacName + "\r\n" + Math.Round(mn.AG) + "-й день";
                DI.Image = mn.Image32;
                mCalendar.Dates.Add(DI);
                TotalDays--;
            }
        }

        private void mCalendar_MonthChanged(object sender, MonthChangedEventArgs e)
        {
            SetMoonImages();
        }
    }
}
