/*
 * Shows a month calendar in which each day carries a moon phase name, zodiac name, day number and
 * a 32-pixel image taken from cMoon. The day items are rebuilt on construction, on every month
 * change and whenever the moon radio button's checked state changes. Each rebuild covers the
 * previous, active and next month, so the days shown from neighbouring months also get entries.
 */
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
        /// Fires whenever the checked state changes, whether the moon button is turned on or off.
        /// </summary>
        private void rbImagesMoon_CheckedChanged(object sender, EventArgs e)
        {
            SetMoonImages();
        }

        private void SetMoonImages()
        {
            // Starts from the first day of the month before the active one. For active March 2010
            // this gives 1 February, and TotalDays = 31 + 28 + 30 = 89, which covers 1 February
            // through 30 April.
            DateTime StartDate = new DateTime(mCalendar.ActiveMonth.Year, mCalendar.ActiveMonth.Month, 1).AddMonths(-1);
            int TotalDays = DateTime.DaysInMonth(mCalendar.ActiveMonth.Year, mCalendar.ActiveMonth.Month) + 
                DateTime.DaysInMonth(StartDate.Year, StartDate.Month) + DateTime.DaysInMonth(StartDate.AddMonths(2).Year, StartDate.AddMonths(2).Month);
            cMoon Moon = new cMoon();
            // Clearing first keeps items from accumulating on each rebuild, and drops the item
            // set up in the designer.
            mCalendar.Dates.Clear();
            // Counts down, so items are added from the last day of the following month back to
            // StartDate.
            while (TotalDays != 0)
            {
                // Moon must hold this day's date before its phase, zodiac and image are read below.
                Moon.Date = StartDate.AddDays(TotalDays - 1);

                DateItem DayItem = new DateItem();
                DayItem.Date = StartDate.AddDays(TotalDays - 1);
                // Days outside the active month copy the control's trailing colour scheme; days
                // inside it use the normal day colours.
                if (DayItem.Date < (new DateTime(mCalendar.ActiveMonth.Year, mCalendar.ActiveMonth.Month, 1)) || 
                    DayItem.Date >= (new DateTime(mCalendar.ActiveMonth.Year, mCalendar.ActiveMonth.Month, 1).AddMonths(1)))
                {
                    DayItem.BackColor1 = mCalendar.Month.Colors.Trailing.BackColor1;
                    DayItem.BackColor2 = mCalendar.Month.Colors.Trailing.BackColor2;
                    DayItem.GradientMode = mCalendar.Month.Colors.Trailing.GradientMode;
                    DayItem.DateColor = mCalendar.Month.Colors.Trailing.Date;
                }
                else
                {
                    DayItem.BackColor1 = mCalendar.Month.Colors.Days.BackColor1;
                    DayItem.BackColor2 = mCalendar.Month.Colors.Days.BackColor2;
                    DayItem.GradientMode = mCalendar.Month.Colors.Days.GradientMode;
                    // Saturdays and Sundays of the active month get the weekend date colour.
                    if (Moon.Date.DayOfWeek == DayOfWeek.Sunday || Moon.Date.DayOfWeek == DayOfWeek.Saturday)
                        DayItem.DateColor = mCalendar.Month.Colors.Weekend.Date;
                    else
                        DayItem.DateColor = mCalendar.Month.Colors.Days.Date;
                }
                // Stacks the phase name, a blank line, the zodiac name and Moon.AG rounded to a
                // whole number followed by the day suffix.
                DayItem.Text = Moon.PhaseName + "\r\n\r\n" + Moon.ZodiacName + "\r\n" + Math.Round(Moon.AG) + "-й день";
                DayItem.Image = Moon.Image32;
                mCalendar.Dates.Add(DayItem);
                TotalDays--;
            }
        }

        private void mCalendar_MonthChanged(object sender, MonthChangedEventArgs e)
        {
            SetMoonImages();
        }
    }
}
