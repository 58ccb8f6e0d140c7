/*
 * Implements a stopwatch. While it is started, a 10 ms WinForms timer adds the wall-clock time
 * since its previous tick to a running total and shows that total as hh:mm:ss.cc in the list's
 * column header. The second button records a lap as a list item while the stopwatch runs and
 * clears everything while it is stopped. Pressing Escape on the form or on either button stops the
 * timer and closes the form.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Notebook
{
    public partial class fTimer : Form
    {
        private bool Started;
        private TimeSpan CurrentTimer = new TimeSpan();
        private DateTime LastTimerCheck = DateTime.Now;
        public fTimer()
        {
            InitializeComponent();
            timer1.Start();
            ListReset();
            SetColumnSize();
        }

        private void SetColumnSize()
        {
            // Sizes the single column to the list width minus its margins, so the centred time
            // sits in the middle of the list.
            lvTimer.Columns[0].Width = lvTimer.Width - lvTimer.Margin.Left - lvTimer.Margin.Right;
            lvTimer.Columns[0].TextAlign = HorizontalAlignment.Center;
        }

        private void ListReset()
        {
            lvTimer.Items.Clear();
            lvTimer.Columns[0].Text = "00:00:00.00";
            // Resets only the shown values and the total; the running state is left alone, which
            // is why bReset_Click calls this only when stopped.
            CurrentTimer = new TimeSpan(0, 0, 0, 0, 0);
        }

        private void bStart_Click(object sender, EventArgs e)
        {
            if (!Started)
            {
                // Without this reset, the first tick after a pause would add the whole paused
                // interval.
                LastTimerCheck = DateTime.Now;
                Started = true;
                bStart.Text = "Стоп";
                bReset.Text = "Промежуточный";
                bStart.ForeColor = Color.Red;
                bReset.ForeColor = Color.Black;
            }
            else
            {
                Started = false;
                bStart.Text = "Старт";
                bReset.Text = "Сбросить";
                bStart.ForeColor = Color.Red;
                bReset.ForeColor = Color.MediumBlue;
            }
        }

        private void timer1_Tick(object sender, EventArgs e)
        {
            if (Started)
            {
                // Summing per-tick deltas instead of measuring from a fixed start lets the total
                // resume across pauses; for example, 12 ms since the last tick adds 12 ms.
                TimeSpan Diff = (DateTime.Now - LastTimerCheck);
                LastTimerCheck = DateTime.Now;
                CurrentTimer += Diff;
                // TimeSpan.Hours excludes whole days, so the display wraps after 24 hours.
                // Milliseconds / 10 gives hundredths, so 347 ms shows as 34.
                lvTimer.Columns[0].Text = String.Format("{0:D2}:{1:D2}:{2:D2}.{3:D2}",
                    CurrentTimer.Hours, CurrentTimer.Minutes, CurrentTimer.Seconds, CurrentTimer.Milliseconds / 10);
            }
        }

        private void bReset_Click(object sender, EventArgs e)
        {
            if (!Started)
            {
                ListReset();   
            }
            else
            {
                // Records a lap by copying the current header text as a new list item.
                lvTimer.Items.Add(lvTimer.Columns[0].Text);
            }
        }

        private void fTimer_KeyUp(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Escape)
            {
                this.timer1.Stop();
                this.Close();
            }
        }
    }
}
