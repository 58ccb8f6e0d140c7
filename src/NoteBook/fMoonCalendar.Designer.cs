namespace Notebook
{
    partial class fMoonCalendar
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.mCalendar = new Pabo.Calendar.MonthCalendar();
            this.dateItem1 = new Pabo.Calendar.DateItem();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.rbImagesPravoslavie = new System.Windows.Forms.RadioButton();
            this.rbImagesHolidays = new System.Windows.Forms.RadioButton();
            this.rbImagesMoon = new System.Windows.Forms.RadioButton();
            this.groupBox1.SuspendLayout();
            this.SuspendLayout();
            // 
            // mCalendar
            // 
            this.mCalendar.ActiveMonth.Month = 2;
            this.mCalendar.ActiveMonth.Year = 2010;
            this.mCalendar.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom)
                        | System.Windows.Forms.AnchorStyles.Left)
                        | System.Windows.Forms.AnchorStyles.Right)));
            this.mCalendar.Culture = new System.Globalization.CultureInfo("ru-RU");
            this.mCalendar.Dates.AddRange(new Pabo.Calendar.DateItem[] {
            this.dateItem1});
            this.mCalendar.Footer.BackColor1 = System.Drawing.Color.LightBlue;
            this.mCalendar.Footer.BackColor2 = System.Drawing.Color.DarkBlue;
            this.mCalendar.Footer.Font = new System.Drawing.Font("Microsoft Sans Serif", 10F, System.Drawing.FontStyle.Bold);
            this.mCalendar.Footer.GradientMode = Pabo.Calendar.mcGradientMode.Horizontal;
            this.mCalendar.Footer.TextColor = System.Drawing.Color.White;
            this.mCalendar.Header.BackColor1 = System.Drawing.Color.DarkBlue;
            this.mCalendar.Header.BackColor2 = System.Drawing.Color.LightBlue;
            this.mCalendar.Header.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.mCalendar.Header.GradientMode = Pabo.Calendar.mcGradientMode.Horizontal;
            this.mCalendar.Header.TextColor = System.Drawing.Color.White;
            this.mCalendar.ImageList = null;
            this.mCalendar.Location = new System.Drawing.Point(12, 12);
            this.mCalendar.MaxDate = new System.DateTime(2020, 2, 2, 16, 50, 53, 172);
            this.mCalendar.MinDate = new System.DateTime(2000, 2, 2, 16, 50, 53, 172);
            this.mCalendar.Month.BackgroundImage = null;
            this.mCalendar.Month.BorderStyles.Normal = System.Windows.Forms.ButtonBorderStyle.Solid;
            this.mCalendar.Month.Colors.Days.BackColor1 = System.Drawing.Color.Silver;
            this.mCalendar.Month.Colors.Days.GradientMode = Pabo.Calendar.mcGradientMode.BackwardDiagonal;
            this.mCalendar.Month.Colors.Trailing.BackColor1 = System.Drawing.Color.Silver;
            this.mCalendar.Month.Colors.Trailing.BackColor2 = System.Drawing.Color.DimGray;
            this.mCalendar.Month.Colors.Trailing.Date = System.Drawing.Color.DimGray;
            this.mCalendar.Month.Colors.Trailing.GradientMode = Pabo.Calendar.mcGradientMode.BackwardDiagonal;
            this.mCalendar.Month.Colors.Trailing.Text = System.Drawing.Color.Black;
            this.mCalendar.Month.Colors.Weekend.BackColor1 = System.Drawing.Color.Silver;
            this.mCalendar.Month.Colors.Weekend.Date = System.Drawing.Color.Red;
            this.mCalendar.Month.Colors.Weekend.GradientMode = Pabo.Calendar.mcGradientMode.BackwardDiagonal;
            this.mCalendar.Month.DateAlign = Pabo.Calendar.mcItemAlign.Center;
            this.mCalendar.Month.DateFont = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(204)));
            this.mCalendar.Month.ImageAlign = Pabo.Calendar.mcItemAlign.Left;
            this.mCalendar.Month.TextAlign = Pabo.Calendar.mcItemAlign.BottomRight;
            this.mCalendar.Month.TextFont = new System.Drawing.Font("Microsoft Sans Serif", 8.25F);
            this.mCalendar.Name = "mCalendar";
            this.mCalendar.SelectionMode = Pabo.Calendar.mcSelectionMode.One;
            this.mCalendar.ShowWeeknumbers = true;
            this.mCalendar.Size = new System.Drawing.Size(728, 619);
            this.mCalendar.TabIndex = 1;
            this.mCalendar.Weekdays.BackColor1 = System.Drawing.Color.LightBlue;
            this.mCalendar.Weekdays.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F, System.Drawing.FontStyle.Bold);
            this.mCalendar.Weekdays.Format = Pabo.Calendar.mcDayFormat.Short;
            this.mCalendar.Weekdays.GradientMode = Pabo.Calendar.mcGradientMode.Horizontal;
            this.mCalendar.Weekdays.TextColor = System.Drawing.Color.Black;
            this.mCalendar.Weeknumbers.Align = Pabo.Calendar.mcWeeknumberAlign.Center;
            this.mCalendar.Weeknumbers.BackColor2 = System.Drawing.Color.LightBlue;
            this.mCalendar.Weeknumbers.Font = new System.Drawing.Font("Microsoft Sans Serif", 9F, System.Drawing.FontStyle.Bold);
            this.mCalendar.Weeknumbers.TextColor = System.Drawing.Color.Black;
            this.mCalendar.MonthChanged += new Pabo.Calendar.MonthChangedEventHandler(this.mCalendar_MonthChanged);
            // 
            // dateItem1
            // 
            this.dateItem1.BackColor1 = System.Drawing.Color.Empty;
            this.dateItem1.BackColor2 = System.Drawing.Color.White;
            this.dateItem1.BackgroundImage = null;
            this.dateItem1.BoldedDate = false;
            this.dateItem1.Date = new System.DateTime(2010, 2, 6, 0, 0, 0, 0);
            this.dateItem1.DateColor = System.Drawing.Color.Empty;
            this.dateItem1.Enabled = true;
            this.dateItem1.GradientMode = Pabo.Calendar.mcGradientMode.None;
            this.dateItem1.Image = null;
            this.dateItem1.ImageListIndex = 1;
            this.dateItem1.Pattern = Pabo.Calendar.mcDayInfoRecurrence.None;
            this.dateItem1.Range = new System.DateTime(2010, 2, 6, 0, 0, 0, 0);
            this.dateItem1.Tag = null;
            this.dateItem1.Text = "moon";
            this.dateItem1.TextColor = System.Drawing.Color.Empty;
            this.dateItem1.Weekend = false;
            // 
            // groupBox1
            // 
            this.groupBox1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.groupBox1.Controls.Add(this.rbImagesPravoslavie);
            this.groupBox1.Controls.Add(this.rbImagesHolidays);
            this.groupBox1.Controls.Add(this.rbImagesMoon);
            this.groupBox1.Location = new System.Drawing.Point(12, 536);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(179, 95);
            this.groupBox1.TabIndex = 2;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "Показывать значками";
            // 
            // rbImagesPravoslavie
            // 
            this.rbImagesPravoslavie.AutoSize = true;
            this.rbImagesPravoslavie.Location = new System.Drawing.Point(6, 65);
            this.rbImagesPravoslavie.Name = "rbImagesPravoslavie";
            this.rbImagesPravoslavie.Size = new System.Drawing.Size(158, 17);
            this.rbImagesPravoslavie.TabIndex = 0;
            this.rbImagesPravoslavie.TabStop = true;
            this.rbImagesPravoslavie.Text = "Православные праздники";
            this.rbImagesPravoslavie.UseVisualStyleBackColor = true;
            // 
            // rbImagesHolidays
            // 
            this.rbImagesHolidays.AutoSize = true;
            this.rbImagesHolidays.Location = new System.Drawing.Point(6, 42);
            this.rbImagesHolidays.Name = "rbImagesHolidays";
            this.rbImagesHolidays.Size = new System.Drawing.Size(81, 17);
            this.rbImagesHolidays.TabIndex = 0;
            this.rbImagesHolidays.TabStop = true;
            this.rbImagesHolidays.Text = "Праздники";
            this.rbImagesHolidays.UseVisualStyleBackColor = true;
            // 
            // rbImagesMoon
            // 
            this.rbImagesMoon.AutoSize = true;
            this.rbImagesMoon.Checked = true;
            this.rbImagesMoon.Location = new System.Drawing.Point(6, 19);
            this.rbImagesMoon.Name = "rbImagesMoon";
            this.rbImagesMoon.Size = new System.Drawing.Size(84, 17);
            this.rbImagesMoon.TabIndex = 0;
            this.rbImagesMoon.TabStop = true;
            this.rbImagesMoon.Text = "Фазы луны";
            this.rbImagesMoon.UseVisualStyleBackColor = true;
            this.rbImagesMoon.CheckedChanged += new System.EventHandler(this.rbImagesMoon_CheckedChanged);
            // 
            // fMoonCalendar
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(752, 644);
            this.Controls.Add(this.mCalendar);
            this.Controls.Add(this.groupBox1);
            this.Name = "fMoonCalendar";
            this.Text = "Календарь";
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.ResumeLayout(false);
        }

        private Pabo.Calendar.MonthCalendar mCalendar;
        private Pabo.Calendar.DateItem dateItem1;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.RadioButton rbImagesPravoslavie;
        private System.Windows.Forms.RadioButton rbImagesHolidays;
        private System.Windows.Forms.RadioButton rbImagesMoon;
    }
}
