// Stand-in for Janus.Windows.Schedule.Calendar (the month navigator): a drawn month with its
// title, arrows to the months before and after, the weekdays, the week numbers and the days.
// (Mono's MonthCalendar draws no days here.)
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace Janus.Windows.Schedule
{
    public enum HideSelection
    {
        Empty
    }

    /// <summary>Month navigator: CurrentDate is the chosen day, FirstMonth the month shown. A click
    /// on a day chooses it, a click on an arrow shows the month before or after. Dates before 1753
    /// (the designer's empty values) are ignored. No events are raised between BeginInit and EndInit.</summary>
    public class Calendar : Control, ISupportInitialize
    {
        private static readonly DateTime MinDate = new DateTime(1753, 1, 1);
        private DateTime m_Current = DateTime.Today;
        private DateTime m_FirstMonth = new DateTime(DateTime.Today.Year, DateTime.Today.Month, 1);
        private bool m_WeekNumbers;
        private bool m_Initializing;

        public Calendar()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw |
                     ControlStyles.UserPaint | ControlStyles.Selectable, true);
            BackColor = SystemColors.Window;
            Size = new Size(200, 140);
        }

        public event EventHandler CurrentDateChanged;

        public DateTime CurrentDate
        {
            get { return m_Current; }
            set
            {
                if (value < MinDate) return;
                bool changed = value.Date != m_Current;
                m_Current = value.Date;
                if (m_Current < m_FirstMonth || m_Current >= m_FirstMonth.AddMonths(1)) FirstMonth = m_Current;
                Invalidate();
                if (changed && !m_Initializing) CurrentDateChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        /// <summary>The first day of the month shown.</summary>
        public DateTime FirstMonth
        {
            get { return m_FirstMonth; }
            set
            {
                if (value < MinDate) return;
                m_FirstMonth = new DateTime(value.Year, value.Month, 1);
                Invalidate();
            }
        }

        /// <summary>The days chosen: CurrentDate.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public SelectionRange SelectionRange
        {
            get { return new SelectionRange(m_Current, m_Current); }
        }

        public HideSelection HideSelection { get; set; }

        public bool WeekNumbers
        {
            get { return m_WeekNumbers; }
            set { m_WeekNumbers = value; Invalidate(); }
        }

        public CalendarWeekRule WeekRule { get; set; } = CalendarWeekRule.FirstFourDayWeek;

        /// <summary>The day under the mouse pointer, or Nothing (DateTime.MinValue) when it is over no day.</summary>
        public DateTime GetDateAt()
        {
            return DateAt(PointToClient(MousePosition));
        }

        public void BeginInit() { m_Initializing = true; }

        public void EndInit() { m_Initializing = false; }

        private DayOfWeek FirstDay
        {
            get { return CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek; }
        }

        /// <summary>The first day in the grid: the start of the week that holds the 1st.</summary>
        private DateTime GridStart
        {
            get { return m_FirstMonth.AddDays(-(((int)m_FirstMonth.DayOfWeek - (int)FirstDay + 7) % 7)); }
        }

        private int TitleHeight { get { return Font.Height + 6; } }

        private Rectangle DayArea
        {
            get
            {
                int left = m_WeekNumbers ? TextRenderer.MeasureText("53", Font).Width + 6 : 0;
                int top = TitleHeight + Font.Height + 4;
                return Rectangle.FromLTRB(left, top, ClientSize.Width, ClientSize.Height);
            }
        }

        private RectangleF Cell(Rectangle area, int row, int column)
        {
            float w = area.Width / 7f, h = area.Height / 6f;
            return new RectangleF(area.Left + column * w, area.Top + row * h, w, h);
        }

        private Rectangle Arrow(bool next)
        {
            int size = TitleHeight - 4;
            return new Rectangle(next ? ClientSize.Width - size - 2 : 2, 2, size, size);
        }

        private DateTime DateAt(Point p)
        {
            Rectangle area = DayArea;
            if (!area.Contains(p) || area.Width < 7 || area.Height < 6) return DateTime.MinValue;
            int column = Math.Min(6, (int)((p.X - area.Left) * 7f / area.Width));
            int row = Math.Min(5, (int)((p.Y - area.Top) * 6f / area.Height));
            return GridStart.AddDays(row * 7 + column);
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Focus();
            if (e.Button != MouseButtons.Left) return;
            if (Arrow(false).Contains(e.Location)) FirstMonth = m_FirstMonth.AddMonths(-1);
            else if (Arrow(true).Contains(e.Location)) FirstMonth = m_FirstMonth.AddMonths(1);
            else
            {
                DateTime day = DateAt(e.Location);
                if (day != DateTime.MinValue) CurrentDate = day;
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Graphics g = e.Graphics;
            var center = new StringFormat { Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center };
            var title = new Rectangle(0, 0, ClientSize.Width, TitleHeight);
            g.FillRectangle(SystemBrushes.ActiveCaption, title);
            g.DrawString(m_FirstMonth.ToString("MMMM yyyy", CultureInfo.CurrentCulture), Font, SystemBrushes.ActiveCaptionText, title, center);
            foreach (bool next in new[] { false, true })
            {
                Rectangle r = Arrow(next);
                int x = next ? r.Left + r.Width / 3 : r.Right - r.Width / 3, dx = next ? r.Width / 3 : -r.Width / 3, y = r.Top + r.Height / 2;
                g.FillPolygon(SystemBrushes.ActiveCaptionText, new[] { new Point(x, y - r.Height / 4), new Point(x + dx, y), new Point(x, y + r.Height / 4) });
            }

            Rectangle area = DayArea;
            string[] names = CultureInfo.CurrentCulture.DateTimeFormat.ShortestDayNames;
            for (int c = 0; c < 7; c++)
            {
                RectangleF cell = Cell(area, 0, c);
                g.DrawString(names[((int)FirstDay + c) % 7], Font, SystemBrushes.GrayText, new RectangleF(cell.X, TitleHeight, cell.Width, area.Top - TitleHeight), center);
            }
            g.DrawLine(SystemPens.ControlDark, area.Left, area.Top - 1, area.Right, area.Top - 1);
            if (m_WeekNumbers) g.DrawLine(SystemPens.ControlDark, area.Left - 2, area.Top, area.Left - 2, area.Bottom);

            System.Globalization.Calendar calendar = CultureInfo.CurrentCulture.Calendar;
            using (var bold = new Font(Font, FontStyle.Bold))
            {
                for (int row = 0; row < 6; row++)
                {
                    DateTime weekStart = GridStart.AddDays(row * 7);
                    if (m_WeekNumbers)
                    {
                        RectangleF first = Cell(area, row, 0);
                        g.DrawString(calendar.GetWeekOfYear(weekStart, WeekRule, FirstDay).ToString(), Font, SystemBrushes.GrayText,
                                     new RectangleF(0, first.Y, area.Left - 2, first.Height), center);
                    }
                    for (int c = 0; c < 7; c++)
                    {
                        DateTime day = weekStart.AddDays(c);
                        RectangleF cell = Cell(area, row, c);
                        Brush text = day.Month == m_FirstMonth.Month ? SystemBrushes.WindowText : SystemBrushes.GrayText;
                        if (day == m_Current)
                        {
                            g.FillRectangle(SystemBrushes.Highlight, cell);
                            text = SystemBrushes.HighlightText;
                        }
                        if (day == DateTime.Today) g.DrawRectangle(Pens.Red, cell.X, cell.Y, cell.Width - 1, cell.Height - 1);
                        g.DrawString(day.Day.ToString(), day == DateTime.Today ? bold : Font, text, cell, center);
                    }
                }
            }
        }
    }
}
