// Stand-in for the Pabo.Calendar month calendar (no registry serves it), written from the calls
// of src/NoteBook/fMoonCalendar alone: it draws the active month as a grid of days, each day with
// its DateItem's colours, image and text, moves to the previous and next month with the arrows in
// its header, within MinDate..MaxDate, and raises MonthChanged.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Globalization;
using System.Windows.Forms;

namespace Pabo.Calendar
{
    public enum mcGradientMode { None, Horizontal, BackwardDiagonal }
    public enum mcItemAlign { Left, Center, BottomRight }
    public enum mcSelectionMode { One }
    public enum mcDayFormat { Short }
    public enum mcWeeknumberAlign { Center }
    public enum mcDayInfoRecurrence { None }

    public class MonthChangedEventArgs : EventArgs
    {
    }

    public delegate void MonthChangedEventHandler(object sender, MonthChangedEventArgs e);

    /// <summary>
    /// The month on show; setting Month or Year moves the calendar there.
    /// </summary>
    public class ActiveMonth
    {
        private readonly MonthCalendar owner;

        internal ActiveMonth(MonthCalendar owner)
        {
            this.owner = owner;
        }

        public int Month
        {
            get { return owner.First.Month; }
            set { owner.GoTo(new DateTime(owner.First.Year, value, 1)); }
        }

        public int Year
        {
            get { return owner.First.Year; }
            set { owner.GoTo(new DateTime(value, owner.First.Month, 1)); }
        }
    }

    /// <summary>
    /// Colours and font of a strip: the header, footer, weekday row or week number column.
    /// </summary>
    public class BarProperties
    {
        public Color BackColor1 { get; set; }
        public Color BackColor2 { get; set; }
        public Font Font { get; set; }
        public mcGradientMode GradientMode { get; set; }
        public Color TextColor { get; set; }

        internal BarProperties()
        {
            BackColor1 = SystemColors.Control;
            BackColor2 = SystemColors.Control;
            Font = Control.DefaultFont;
            TextColor = SystemColors.ControlText;
        }
    }

    public class WeekdayProperties : BarProperties
    {
        public mcDayFormat Format { get; set; }
    }

    public class WeeknumberProperties : BarProperties
    {
        public mcWeeknumberAlign Align { get; set; }
    }

    public class DayColors
    {
        public Color BackColor1 { get; set; }
        public Color BackColor2 { get; set; }
        public Color Date { get; set; }
        public Color Text { get; set; }
        public mcGradientMode GradientMode { get; set; }

        internal DayColors(Color date)
        {
            BackColor1 = Color.White;
            BackColor2 = Color.White;
            Date = date;
            Text = Color.Black;
        }
    }

    public class MonthColors
    {
        public DayColors Days { get; private set; }
        public DayColors Trailing { get; private set; }
        public DayColors Weekend { get; private set; }

        internal MonthColors()
        {
            Days = new DayColors(Color.Black);
            Trailing = new DayColors(Color.Gray);
            Weekend = new DayColors(Color.Red);
        }
    }

    public class BorderStyles
    {
        public ButtonBorderStyle Normal { get; set; }
    }

    /// <summary>
    /// How the days of the grid look.
    /// </summary>
    public class MonthProperties
    {
        public Image BackgroundImage { get; set; }
        public BorderStyles BorderStyles { get; private set; }
        public MonthColors Colors { get; private set; }
        public mcItemAlign DateAlign { get; set; }
        public Font DateFont { get; set; }
        public mcItemAlign ImageAlign { get; set; }
        public mcItemAlign TextAlign { get; set; }
        public Font TextFont { get; set; }

        internal MonthProperties()
        {
            BorderStyles = new BorderStyles();
            Colors = new MonthColors();
            DateAlign = mcItemAlign.Center;
            DateFont = Control.DefaultFont;
            ImageAlign = mcItemAlign.Left;
            TextAlign = mcItemAlign.BottomRight;
            TextFont = Control.DefaultFont;
        }
    }

    /// <summary>
    /// What one date shows: colours, an image (its own or ImageList's) and a text.
    /// </summary>
    public class DateItem
    {
        public Color BackColor1 { get; set; }
        public Color BackColor2 { get; set; }
        public Image BackgroundImage { get; set; }
        public bool BoldedDate { get; set; }
        public DateTime Date { get; set; }
        public Color DateColor { get; set; }
        public bool Enabled { get; set; }
        public mcGradientMode GradientMode { get; set; }
        public Image Image { get; set; }
        public int ImageListIndex { get; set; }
        public mcDayInfoRecurrence Pattern { get; set; }
        public DateTime Range { get; set; }
        public object Tag { get; set; }
        public string Text { get; set; }
        public Color TextColor { get; set; }
        public bool Weekend { get; set; }

        public DateItem()
        {
            Enabled = true;
            ImageListIndex = -1;
            Text = "";
        }
    }

    public class MonthCalendar : Control
    {
        private const int Rows = 6;
        private DateTime first = new DateTime(DateTime.Today.Year, DateTime.Today.Month, 1);

        public event MonthChangedEventHandler MonthChanged;

        public ActiveMonth ActiveMonth { get; private set; }
        public CultureInfo Culture { get; set; }
        public List<DateItem> Dates { get; private set; }
        public BarProperties Footer { get; private set; }
        public BarProperties Header { get; private set; }
        public ImageList ImageList { get; set; }
        public DateTime MaxDate { get; set; }
        public DateTime MinDate { get; set; }
        public MonthProperties Month { get; private set; }
        public mcSelectionMode SelectionMode { get; set; }
        public bool ShowWeeknumbers { get; set; }
        public WeekdayProperties Weekdays { get; private set; }
        public WeeknumberProperties Weeknumbers { get; private set; }

        public MonthCalendar()
        {
            ActiveMonth = new ActiveMonth(this);
            Culture = CultureInfo.CurrentCulture;
            Dates = new List<DateItem>();
            Footer = new BarProperties();
            Header = new BarProperties();
            MaxDate = DateTime.MaxValue;
            MinDate = DateTime.MinValue;
            Month = new MonthProperties();
            Weekdays = new WeekdayProperties();
            Weeknumbers = new WeeknumberProperties();
            DoubleBuffered = true;
            ResizeRedraw = true;
        }

        internal DateTime First
        {
            get { return first; }
        }

        internal void GoTo(DateTime month)
        {
            if (month == first)
                return;
            first = month;
            if (MonthChanged != null)
                MonthChanged(this, new MonthChangedEventArgs());
            Invalidate();
        }

        private int HeaderHeight
        {
            get { return Header.Font.Height + 10; }
        }

        /// <summary>
        /// Only presses in the header's arrow zones are handled in this stub. The Pabo.Calendar
        /// control also lets a click select a day, which never happens here, and SelectionMode is
        /// stored but never read.
        /// </summary>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (e.Button != MouseButtons.Left || e.Y >= HeaderHeight)
                return;
            int months = first.Year * 12 + first.Month;
            if (e.X < HeaderHeight * 2 && months > MinDate.Year * 12 + MinDate.Month)
                GoTo(first.AddMonths(-1));
            if (e.X > Width - HeaderHeight * 2 && months < MaxDate.Year * 12 + MaxDate.Month)
                GoTo(first.AddMonths(1));
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Graphics g = e.Graphics;
            DateTimeFormatInfo dtf = Culture.DateTimeFormat;
            int headerHeight = HeaderHeight;
            int footerHeight = Footer.Font.Height + 8;
            int weekdayHeight = Weekdays.Font.Height + 6;
            int numberWidth = ShowWeeknumbers ? TextRenderer.MeasureText("53", Weeknumbers.Font).Width + 10 : 0;
            int cellWidth = (Width - numberWidth) / 7;
            int cellHeight = (Height - headerHeight - footerHeight - weekdayHeight) / Rows;
            int gridTop = headerHeight + weekdayHeight;

            // Header: month and year between the arrows to the previous and next month.
            Rectangle r = new Rectangle(0, 0, Width, headerHeight);
            Fill(g, r, Header.BackColor1, Header.BackColor2, Header.GradientMode);
            string title = Culture.TextInfo.ToTitleCase(dtf.GetMonthName(first.Month)) + " " + first.Year;
            TextRenderer.DrawText(g, title, Header.Font, r, Header.TextColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
            int m = headerHeight / 2;
            using (Brush b = new SolidBrush(Header.TextColor))
            {
                g.FillPolygon(b, new Point[] { new Point(m, m), new Point(m + m / 2, m / 2), new Point(m + m / 2, m + m / 2) });
                g.FillPolygon(b, new Point[] { new Point(Width - m, m), new Point(Width - m - m / 2, m / 2), new Point(Width - m - m / 2, m + m / 2) });
            }

            // Weekday names, starting from the culture's first day of the week.
            r = new Rectangle(0, headerHeight, Width, weekdayHeight);
            Fill(g, r, Weekdays.BackColor1, Weekdays.BackColor2, Weekdays.GradientMode);
            for (int c = 0; c < 7; c++)
            {
                string name = dtf.AbbreviatedDayNames[((int)dtf.FirstDayOfWeek + c) % 7];
                TextRenderer.DrawText(g, name, Weekdays.Font, new Rectangle(numberWidth + c * cellWidth, headerHeight, cellWidth, weekdayHeight),
                    Weekdays.TextColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
            }

            if (Month.BackgroundImage != null)
                g.DrawImage(Month.BackgroundImage, new Rectangle(numberWidth, gridTop, cellWidth * 7, cellHeight * Rows));

            DateTime day = first.AddDays(-(((int)first.DayOfWeek - (int)dtf.FirstDayOfWeek + 7) % 7));
            for (int row = 0; row < Rows; row++)
            {
                if (ShowWeeknumbers)
                {
                    r = new Rectangle(0, gridTop + row * cellHeight, numberWidth, cellHeight);
                    Fill(g, r, Weeknumbers.BackColor1, Weeknumbers.BackColor2, Weeknumbers.GradientMode);
                    int week = Culture.Calendar.GetWeekOfYear(day, dtf.CalendarWeekRule, dtf.FirstDayOfWeek);
                    TextRenderer.DrawText(g, week.ToString(), Weeknumbers.Font, r, Weeknumbers.TextColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
                }
                for (int c = 0; c < 7; c++)
                {
                    DrawDay(g, day, new Rectangle(numberWidth + c * cellWidth, gridTop + row * cellHeight, cellWidth, cellHeight));
                    day = day.AddDays(1);
                }
            }

            // Footer: today's date.
            r = new Rectangle(0, Height - footerHeight, Width, footerHeight);
            Fill(g, r, Footer.BackColor1, Footer.BackColor2, Footer.GradientMode);
            TextRenderer.DrawText(g, DateTime.Today.ToString("D", Culture), Footer.Font, r, Footer.TextColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
        }

        private void DrawDay(Graphics g, DateTime day, Rectangle r)
        {
            DayColors colors = Month.Colors.Days;
            if (day.Month != first.Month)
                colors = Month.Colors.Trailing;
            else if (day.DayOfWeek == DayOfWeek.Saturday || day.DayOfWeek == DayOfWeek.Sunday)
                colors = Month.Colors.Weekend;
            Color back1 = colors.BackColor1, back2 = colors.BackColor2, dateColor = colors.Date, textColor = colors.Text;
            mcGradientMode mode = colors.GradientMode;
            Image image = null;
            string text = "";
            bool bold = false;

            DateItem item = Dates.FindLast(delegate(DateItem d) { return d.Date.Date == day; });
            if (item != null)
            {
                if (!item.BackColor1.IsEmpty) back1 = item.BackColor1;
                if (!item.BackColor2.IsEmpty) back2 = item.BackColor2;
                if (!item.DateColor.IsEmpty) dateColor = item.DateColor;
                if (!item.TextColor.IsEmpty) textColor = item.TextColor;
                if (!item.Enabled) dateColor = SystemColors.GrayText;
                mode = item.GradientMode;
                image = item.Image;
                if (image == null && ImageList != null && item.ImageListIndex >= 0 && item.ImageListIndex < ImageList.Images.Count)
                    image = ImageList.Images[item.ImageListIndex];
                text = item.Text;
                bold = item.BoldedDate;
            }

            Fill(g, r, back1, back2, mode);
            if (item != null && item.BackgroundImage != null)
                g.DrawImage(item.BackgroundImage, r);
            if (image != null)
            {
                Point p = new Point(r.X + 2, r.Y + (r.Height - image.Height) / 2);
                if (Month.ImageAlign == mcItemAlign.Center)
                    p.X = r.X + (r.Width - image.Width) / 2;
                if (Month.ImageAlign == mcItemAlign.BottomRight)
                    p = new Point(r.Right - image.Width - 2, r.Bottom - image.Height - 2);
                g.DrawImage(image, p.X, p.Y, image.Width, image.Height);
            }
            Rectangle inner = Rectangle.Inflate(r, -2, -2);
            using (Font f = new Font(Month.DateFont, bold ? FontStyle.Bold : Month.DateFont.Style))
                TextRenderer.DrawText(g, day.Day.ToString(), f, inner, dateColor, Flags(Month.DateAlign));
            TextRenderer.DrawText(g, text, Month.TextFont, inner, textColor, Flags(Month.TextAlign) | TextFormatFlags.WordBreak);
            ControlPaint.DrawBorder(g, r, SystemColors.ControlDark, Month.BorderStyles.Normal);
        }

        private static TextFormatFlags Flags(mcItemAlign align)
        {
            switch (align)
            {
                case mcItemAlign.Left:
                    return TextFormatFlags.Left | TextFormatFlags.VerticalCenter;
                case mcItemAlign.BottomRight:
                    return TextFormatFlags.Right | TextFormatFlags.Bottom;
                default:
                    return TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter;
            }
        }

        private static void Fill(Graphics g, Rectangle r, Color c1, Color c2, mcGradientMode mode)
        {
            if (r.Width <= 0 || r.Height <= 0 || c1.IsEmpty)
                return;
            if (mode == mcGradientMode.None || c2.IsEmpty)
            {
                using (Brush b = new SolidBrush(c1))
                    g.FillRectangle(b, r);
                return;
            }
            LinearGradientMode lm = mode == mcGradientMode.Horizontal ? LinearGradientMode.Horizontal : LinearGradientMode.BackwardDiagonal;
            using (Brush b = new LinearGradientBrush(r, c1, c2, lm))
                g.FillRectangle(b, r);
        }
    }
}
