// Stand-in for Janus.Windows.Schedule.Calendar (the month navigator), built on WinForms'
// MonthCalendar.
using System;
using System.ComponentModel;
using System.Globalization;
using System.Windows.Forms;

namespace Janus.Windows.Schedule
{
    public enum HideSelection
    {
        Empty
    }

    /// <summary>Month navigator: CurrentDate is the selected day, FirstMonth the first month shown.
    /// Dates outside MinDate..MaxDate are ignored. No events are raised between BeginInit and EndInit.</summary>
    public class Calendar : MonthCalendar, ISupportInitialize
    {
        private bool m_Initializing;
        private bool m_Moving;

        public Calendar()
        {
            MaxSelectionCount = 1;
        }

        public event EventHandler CurrentDateChanged;

        public DateTime CurrentDate
        {
            get { return SelectionStart.Date; }
            set
            {
                if (value < MinDate || value > MaxDate) return;
                SetDate(value.Date);
            }
        }

        public DateTime FirstMonth
        {
            get { return GetDisplayRange(true).Start; }
            set
            {
                if (value < MinDate || value > MaxDate) return;
                // Selecting the month's day scrolls it into view; the selection is put back after.
                DateTime current = SelectionStart;
                m_Moving = true;
                try
                {
                    SetDate(value.Date);
                    SetDate(current);
                }
                finally
                {
                    m_Moving = false;
                }
            }
        }

        public HideSelection HideSelection { get; set; }

        public bool WeekNumbers
        {
            get { return ShowWeekNumbers; }
            set { ShowWeekNumbers = value; }
        }

        public CalendarWeekRule WeekRule { get; set; } = CalendarWeekRule.FirstFourDayWeek;

        /// <summary>The day under the mouse pointer, or Nothing (DateTime.MinValue) when it is over no day.</summary>
        public DateTime GetDateAt()
        {
            HitTestInfo info = HitTest(PointToClient(MousePosition));
            if (info.HitArea == HitArea.Date || info.HitArea == HitArea.PrevMonthDate || info.HitArea == HitArea.NextMonthDate)
                return info.Time.Date;
            return DateTime.MinValue;
        }

        protected override void OnDateChanged(DateRangeEventArgs drevent)
        {
            base.OnDateChanged(drevent);
            if (!m_Initializing && !m_Moving) CurrentDateChanged?.Invoke(this, EventArgs.Empty);
        }

        public void BeginInit() { m_Initializing = true; }

        public void EndInit() { m_Initializing = false; }
    }
}
