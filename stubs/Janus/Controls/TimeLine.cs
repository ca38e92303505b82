// Stand-in for Janus.Windows.TimeLine (a time line of items from a DataSource, grouped in rows,
// with selection, hit testing and printing), drawn on a WinForms Control with scroll bars and
// printed through System.Drawing.Printing.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.Globalization;
using System.IO;
using System.Windows.Forms;

namespace Janus.Windows.TimeLine
{
    /// <summary>
    /// Rebuild turns rows of a DataSet, DataTable or DataView into items, one group row per
    /// distinct GroupMember value or else one per item, whenever a binding property or the layout
    /// changes, except between BeginInit and EndInit. Each row's dated items are sorted by start
    /// and packed into the first free lane. Arrange lays out bands and expanded lanes from a first
    /// row index, placing bars at days times DayWidth, and stops at the first row past the bottom.
    /// The hit tests, painting and printing all use it, so they agree. Rebuilds prune the
    /// selection, and TimeLinePrintDocument resumes each page at the row Render returns.
    /// </summary>
    public enum ItemType
    {
        GroupRow = 0,
        TimeLineItem = 1
    }

    /// <summary>Parts of the time line a point can fall on.</summary>
    public enum TimeLineArea
    {
        None,
        GroupHeader,
        GroupRowArea,
        Item,
        ScrollableArea
    }

    public enum AllowItemDrag { None }

    public enum DayOfWeek { Monday }

    public enum GridLines { Both }

    public enum ItemSizeMode { None }

    public enum GroupMode { None }

    public enum TimeFormat { Loose }

    public enum TimeLineInterval
    {
        Day,
        Year
    }

    public interface ITimeLineObject
    {
        ItemType ItemType { get; }

        /// <summary>The item itself, or Nothing for a group row.</summary>
        TimeLineItem Item { get; }

        /// <summary>The group row itself, or the row an item is shown in.</summary>
        TimeLineGroupRow GroupRow { get; }
    }

    public class TimeLineFormatStyle
    {
        public Color BackColor { get; set; } = Color.Empty;
    }

    /// <summary>One band of the time scale above the rows.</summary>
    public class TimeLineTier
    {
        public TimeLineInterval Interval { get; set; }

        public string CustomFormat { get; set; }
    }

    /// <summary>
    /// Layout of the time line in plain text, one "Key=Value" a line. Key read: GroupMember, the
    /// DataSource column whose value puts items into one group row (without it each item gets a row).
    /// </summary>
    public class TimeLineLayout
    {
        public string LayoutString { get; set; }

        internal string GetValue(string key)
        {
            if (string.IsNullOrEmpty(LayoutString)) return null;
            using (var reader = new StringReader(LayoutString))
            {
                string line;
                while ((line = reader.ReadLine()) != null)
                {
                    int index = line.IndexOf('=');
                    if (index > 0 && string.Equals(line.Substring(0, index).Trim(), key, StringComparison.OrdinalIgnoreCase))
                        return line.Substring(index + 1).Trim();
                }
            }
            return null;
        }
    }

    public class TimeLineItem : ITimeLineObject
    {
        private readonly DataRowView m_Row;

        internal TimeLineItem(DataRowView row, TimeLineGroupRow groupRow)
        {
            m_Row = row;
            GroupRow = groupRow;
        }

        public ItemType ItemType { get { return ItemType.TimeLineItem; } }

        public TimeLineItem Item { get { return this; } }

        public TimeLineGroupRow GroupRow { get; }

        /// <summary>Colour of the item's bar (the name is the vendor's).</summary>
        public TimeLineFormatStyle ItemBarFomatStyle { get; } = new TimeLineFormatStyle();

        /// <summary>The value of the item's DataSource row in that column.</summary>
        public object GetValue(string column)
        {
            return m_Row[column];
        }

        internal string Text { get; set; }

        internal DateTime? StartTime { get; set; }

        internal DateTime? EndTime { get; set; }

        internal int Lane { get; set; }

        /// <summary>The end shown: a date without time counts as the whole day; no end is one day.</summary>
        internal DateTime ShownEnd
        {
            get
            {
                DateTime start = StartTime.Value;
                if (!EndTime.HasValue || EndTime.Value < start) return start.Date.AddDays(1);
                DateTime end = EndTime.Value;
                return end == end.Date ? end.AddDays(1) : end;
            }
        }
    }

    public class TimeLineGroupRow : ITimeLineObject
    {
        private readonly ArrayList m_Items = new ArrayList();
        private readonly TimeLine m_Owner;
        private bool m_Expanded = true;

        internal TimeLineGroupRow(TimeLine owner, string caption)
        {
            m_Owner = owner;
            Caption = caption;
        }

        public ItemType ItemType { get { return ItemType.GroupRow; } }

        public TimeLineItem Item { get { return null; } }

        public TimeLineGroupRow GroupRow { get { return this; } }

        public bool Expanded
        {
            get { return m_Expanded; }
            set { m_Expanded = value; m_Owner.RowsChanged(); }
        }

        /// <summary>The items shown in this row.</summary>
        public ArrayList GetTimeLineItems()
        {
            return new ArrayList(m_Items);
        }

        internal string Caption { get; }

        internal ArrayList Items { get { return m_Items; } }

        internal int LaneCount { get; set; }
    }

    public class TimeLineItemCollection : IEnumerable
    {
        private readonly List<TimeLineItem> m_Items;

        internal TimeLineItemCollection(List<TimeLineItem> items) { m_Items = items; }

        public int Count { get { return m_Items.Count; } }

        public TimeLineItem this[int index] { get { return m_Items[index]; } }

        public IEnumerator GetEnumerator() { return m_Items.GetEnumerator(); }
    }

    public class SelectedItemCollection : IEnumerable
    {
        private readonly List<ITimeLineObject> m_Items = new List<ITimeLineObject>();
        private readonly TimeLine m_Owner;

        internal SelectedItemCollection(TimeLine owner) { m_Owner = owner; }

        public int Count { get { return m_Items.Count; } }

        public ITimeLineObject this[int index] { get { return m_Items[index]; } }

        public void Add(ITimeLineObject item)
        {
            if (item == null || m_Items.Contains(item)) return;
            if (!m_Owner.MultiSelect) m_Items.Clear();
            m_Items.Add(item);
            m_Owner.Invalidate();
        }

        public void Clear()
        {
            m_Items.Clear();
            m_Owner.Invalidate();
        }

        public bool Contains(ITimeLineObject item) { return m_Items.Contains(item); }

        internal void Retain(ICollection<ITimeLineObject> valid)
        {
            m_Items.RemoveAll(o => !valid.Contains(o));
        }

        public IEnumerator GetEnumerator() { return m_Items.GetEnumerator(); }
    }

    /// <summary>
    /// Shows the rows of DataSource/DataMember as bars from StartTimeMember to EndTimeMember,
    /// labelled with TextMember, in group rows (see TimeLineLayout). Each group row is a band with its
    /// caption at the left (GroupHeader) and the rest of the band (GroupRowArea), followed by the lanes
    /// of its items (ScrollableArea, Item on a bar). The scale above shows TopTier and MiddleTier.
    /// </summary>
    public class TimeLine : Control, ISupportInitialize
    {
        internal const int TierHeight = 18;
        internal const int BandHeight = 20;
        internal const int LaneHeight = 18;
        internal const int CaptionWidth = 160;

        private readonly List<TimeLineItem> m_Items = new List<TimeLineItem>();
        private readonly List<TimeLineGroupRow> m_Groups = new List<TimeLineGroupRow>();
        private readonly SelectedItemCollection m_SelectedItems;
        private readonly HScrollBar m_HScroll;
        private readonly VScrollBar m_VScroll;
        private object m_DataSource;
        private string m_DataMember;
        private string m_StartTimeMember;
        private string m_EndTimeMember;
        private string m_TextMember;
        private TimeLineLayout m_Layout;
        private DateTime m_FirstDate = DateTime.Today;
        private DateTime m_ScrollStart = DateTime.Today;
        private int m_FirstRow;
        private bool m_Initializing;

        public TimeLine()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint | ControlStyles.Selectable, true);
            BackColor = SystemColors.Window;
            m_SelectedItems = new SelectedItemCollection(this);
            m_HScroll = new HScrollBar { Dock = DockStyle.Bottom };
            m_VScroll = new VScrollBar { Dock = DockStyle.Right };
            m_HScroll.Scroll += (s, e) => { m_FirstDate = m_ScrollStart.AddDays(e.NewValue); Invalidate(); };
            m_VScroll.Scroll += (s, e) => { m_FirstRow = e.NewValue; Invalidate(); };
            Controls.Add(m_HScroll);
            Controls.Add(m_VScroll);
            MiddleTier.Interval = TimeLineInterval.Day;
        }

        public object DataSource
        {
            get { return m_DataSource; }
            set { m_DataSource = value; Rebuild(); }
        }

        public string DataMember
        {
            get { return m_DataMember; }
            set { m_DataMember = value; Rebuild(); }
        }

        public string StartTimeMember
        {
            get { return m_StartTimeMember; }
            set { m_StartTimeMember = value; Rebuild(); }
        }

        public string EndTimeMember
        {
            get { return m_EndTimeMember; }
            set { m_EndTimeMember = value; Rebuild(); }
        }

        public string TextMember
        {
            get { return m_TextMember; }
            set { m_TextMember = value; Rebuild(); }
        }

        public TimeLineLayout DesignTimeLayout
        {
            get { return m_Layout; }
            set { m_Layout = value; Rebuild(); }
        }

        public TimeLineItemCollection Items { get { return new TimeLineItemCollection(m_Items); } }

        public SelectedItemCollection SelectedItems { get { return m_SelectedItems; } }

        /// <summary>The date at the left edge of the time area.</summary>
        public DateTime FirstDate
        {
            get { return m_FirstDate; }
            set { m_FirstDate = value.Date; UpdateScrollBars(); Invalidate(); }
        }

        /// <summary>The last date that can be seen in the time area.</summary>
        public DateTime LastDate
        {
            get { return m_FirstDate.AddDays(Math.Max(1, (int)(TimeArea.Width / DayWidth)) - 1); }
        }

        public TimeLineTier TopTier { get; } = new TimeLineTier();

        public TimeLineTier MiddleTier { get; } = new TimeLineTier();

        public TimeLineFormatStyle SelectedInactiveFormatStyle { get; } = new TimeLineFormatStyle();

        public Janus.Windows.CalendarCombo.DropDownCalendar DropDownCalendar { get; } = new Janus.Windows.CalendarCombo.DropDownCalendar();

        public bool AllowEdit { get; set; }

        public AllowItemDrag AllowItemDrag { get; set; }

        public DayOfWeek FirstDayOfWeek { get; set; }

        public bool ForceDropOnIntervals { get; set; }

        public GridLines GridLines { get; set; }

        public ItemSizeMode ItemSizeMode { get; set; }

        public bool MultiSelect { get; set; }

        public GroupMode RowHeaderGroupMode { get; set; }

        public TimeFormat TimeFormat { get; set; }

        public void BeginInit() { m_Initializing = true; }

        public void EndInit() { m_Initializing = false; Rebuild(); }

        public TimeLineArea HitTest(Point p) { return HitTest(p.X, p.Y); }

        public TimeLineArea HitTest(int x, int y)
        {
            Rectangle area = RowArea;
            if (!area.Contains(x, y)) return TimeLineArea.None;
            LayoutResult layout = Arrange(area, m_FirstDate, DayWidth, m_FirstRow);
            foreach (LayoutBar bar in layout.Bars)
            {
                if (bar.Bounds.Contains(x, y)) return TimeLineArea.Item;
            }
            foreach (LayoutRow row in layout.Rows)
            {
                if (row.Bounds.Top <= y && y < row.Bounds.Bottom)
                {
                    if (!row.IsBand) return TimeLineArea.ScrollableArea;
                    return x < area.Left + CaptionWidth ? TimeLineArea.GroupHeader : TimeLineArea.GroupRowArea;
                }
            }
            return TimeLineArea.ScrollableArea;
        }

        public TimeLineGroupRow GetGroupRowAt(Point p) { return GetGroupRowAt(p.X, p.Y); }

        /// <summary>The group row whose band or lanes lie at the point, or Nothing.</summary>
        public TimeLineGroupRow GetGroupRowAt(int x, int y)
        {
            Rectangle area = RowArea;
            if (!area.Contains(x, y)) return null;
            foreach (LayoutRow row in Arrange(area, m_FirstDate, DayWidth, m_FirstRow).Rows)
            {
                if (row.Bounds.Top <= y && y < row.Bounds.Bottom) return row.Group;
            }
            return null;
        }

        public TimeLineItem GetItemAt(Point p)
        {
            Rectangle area = RowArea;
            if (!area.Contains(p)) return null;
            foreach (LayoutBar bar in Arrange(area, m_FirstDate, DayWidth, m_FirstRow).Bars)
            {
                if (bar.Bounds.Contains(p)) return bar.Item;
            }
            return null;
        }

        /// <summary>The date and time under the point (client coordinates).</summary>
        public DateTime GetDateTimeAt(Point p)
        {
            return m_FirstDate.AddDays((p.X - TimeArea.Left) / DayWidth);
        }

        internal float DayWidth
        {
            get { return MiddleTier.Interval == TimeLineInterval.Year ? 1f : 22f; }
        }

        private int HeaderHeight
        {
            get { return 2 * TierHeight; }
        }

        /// <summary>Client area of the rows, below the scale and inside the scroll bars.</summary>
        private Rectangle RowArea
        {
            get
            {
                int width = ClientSize.Width - (m_VScroll.Visible ? m_VScroll.Width : 0);
                int height = ClientSize.Height - (m_HScroll.Visible ? m_HScroll.Height : 0) - HeaderHeight;
                return new Rectangle(0, HeaderHeight, Math.Max(0, width), Math.Max(0, height));
            }
        }

        private Rectangle TimeArea
        {
            get
            {
                Rectangle r = RowArea;
                return new Rectangle(r.Left, 0, r.Width, r.Bottom);
            }
        }

        internal void RowsChanged()
        {
            UpdateScrollBars();
            Invalidate();
        }

        private DataView GetView()
        {
            object source = m_DataSource;
            if (source is DataSet set)
            {
                if (!string.IsNullOrEmpty(m_DataMember) && set.Tables.Contains(m_DataMember)) return set.Tables[m_DataMember].DefaultView;
                return set.Tables.Count > 0 && string.IsNullOrEmpty(m_DataMember) ? set.Tables[0].DefaultView : null;
            }
            if (source is DataTable table) return table.DefaultView;
            return source as DataView;
        }

        private static DateTime? ReadDate(DataRowView row, string column)
        {
            if (string.IsNullOrEmpty(column) || !row.Row.Table.Columns.Contains(column)) return null;
            object value = row[column];
            if (value == null || value is DBNull) return null;
            return Convert.ToDateTime(value, CultureInfo.CurrentCulture);
        }

        /// <summary>Makes the items and group rows from the DataSource rows.</summary>
        private void Rebuild()
        {
            if (m_Initializing) return;
            m_Items.Clear();
            m_Groups.Clear();
            DataView view = GetView();
            if (view != null)
            {
                string groupMember = m_Layout?.GetValue("GroupMember");
                bool grouped = !string.IsNullOrEmpty(groupMember) && view.Table.Columns.Contains(groupMember);
                var groups = new Dictionary<string, TimeLineGroupRow>();
                foreach (DataRowView row in view)
                {
                    string text = !string.IsNullOrEmpty(m_TextMember) && view.Table.Columns.Contains(m_TextMember) ? Convert.ToString(row[m_TextMember], CultureInfo.CurrentCulture) : "";
                    TimeLineGroupRow group;
                    if (grouped)
                    {
                        string key = Convert.ToString(row[groupMember], CultureInfo.CurrentCulture);
                        if (!groups.TryGetValue(key, out group))
                        {
                            group = new TimeLineGroupRow(this, key);
                            groups.Add(key, group);
                            m_Groups.Add(group);
                        }
                    }
                    else
                    {
                        group = new TimeLineGroupRow(this, text);
                        m_Groups.Add(group);
                    }
                    var item = new TimeLineItem(row, group)
                    {
                        Text = text,
                        StartTime = ReadDate(row, m_StartTimeMember),
                        EndTime = ReadDate(row, m_EndTimeMember)
                    };
                    m_Items.Add(item);
                    group.Items.Add(item);
                }
            }
            foreach (TimeLineGroupRow group in m_Groups) AssignLanes(group);
            var valid = new HashSet<ITimeLineObject>();
            foreach (TimeLineItem item in m_Items) valid.Add(item);
            foreach (TimeLineGroupRow group in m_Groups) valid.Add(group);
            m_SelectedItems.Retain(valid);
            m_FirstRow = 0;
            UpdateScrollBars();
            Invalidate();
        }

        /// <summary>Puts each item of the row into the first lane where it overlaps no other.</summary>
        private static void AssignLanes(TimeLineGroupRow group)
        {
            var laneEnds = new List<DateTime>();
            var items = new List<TimeLineItem>();
            foreach (TimeLineItem item in group.Items)
            {
                if (item.StartTime.HasValue) items.Add(item);
            }
            items.Sort((a, b) => a.StartTime.Value.CompareTo(b.StartTime.Value));
            foreach (TimeLineItem item in items)
            {
                int lane = laneEnds.FindIndex(end => end <= item.StartTime.Value);
                if (lane < 0)
                {
                    lane = laneEnds.Count;
                    laneEnds.Add(item.ShownEnd);
                }
                else
                {
                    laneEnds[lane] = item.ShownEnd;
                }
                item.Lane = lane;
            }
            group.LaneCount = Math.Max(1, laneEnds.Count);
        }

        private int RowCount
        {
            get
            {
                int count = 0;
                foreach (TimeLineGroupRow group in m_Groups) count += 1 + (group.Expanded ? group.LaneCount : 0);
                return count;
            }
        }

        private void UpdateScrollBars()
        {
            if (m_HScroll == null) return;
            DateTime min = m_FirstDate, max = m_FirstDate;
            foreach (TimeLineItem item in m_Items)
            {
                if (!item.StartTime.HasValue) continue;
                if (item.StartTime.Value < min) min = item.StartTime.Value.Date;
                if (item.ShownEnd > max) max = item.ShownEnd.Date;
            }
            m_ScrollStart = min.AddDays(-31);
            int visibleDays = Math.Max(1, (int)(TimeArea.Width / DayWidth));
            m_HScroll.Minimum = 0;
            m_HScroll.LargeChange = visibleDays;
            m_HScroll.Maximum = (int)(max.AddDays(31) - m_ScrollStart).TotalDays + visibleDays;
            m_HScroll.Value = Math.Min(m_HScroll.Maximum, Math.Max(0, (int)(m_FirstDate - m_ScrollStart).TotalDays));
            int rows = RowCount;
            m_VScroll.Minimum = 0;
            m_VScroll.Maximum = Math.Max(0, rows - 1);
            m_VScroll.LargeChange = Math.Max(1, RowArea.Height / LaneHeight);
            m_FirstRow = Math.Min(m_FirstRow, Math.Max(0, rows - 1));
            m_VScroll.Value = m_FirstRow;
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            UpdateScrollBars();
        }

        internal sealed class LayoutRow
        {
            public TimeLineGroupRow Group;
            public bool IsBand;
            public Rectangle Bounds;
        }

        internal sealed class LayoutBar
        {
            public TimeLineItem Item;
            public Rectangle Bounds;
        }

        internal sealed class LayoutResult
        {
            public readonly List<LayoutRow> Rows = new List<LayoutRow>();
            public readonly List<LayoutBar> Bars = new List<LayoutBar>();
            public int NextRow = -1;
        }

        /// <summary>Places the rows from firstRow on (bands and lanes) and the bars of their items in the area.</summary>
        internal LayoutResult Arrange(Rectangle area, DateTime firstDate, float dayWidth, int firstRow)
        {
            var result = new LayoutResult();
            int index = 0;
            int y = area.Top;
            foreach (TimeLineGroupRow group in m_Groups)
            {
                int laneCount = group.Expanded ? group.LaneCount : 0;
                for (int lane = -1; lane < laneCount; lane++, index++)
                {
                    if (index < firstRow) continue;
                    int height = lane < 0 ? BandHeight : LaneHeight;
                    if (y + height > area.Bottom && result.Rows.Count > 0)
                    {
                        result.NextRow = index;
                        return result;
                    }
                    var row = new LayoutRow { Group = group, IsBand = lane < 0, Bounds = new Rectangle(area.Left, y, area.Width, height) };
                    result.Rows.Add(row);
                    if (lane >= 0)
                    {
                        foreach (TimeLineItem item in group.Items)
                        {
                            if (!item.StartTime.HasValue || item.Lane != lane) continue;
                            float left = area.Left + (float)(item.StartTime.Value - firstDate).TotalDays * dayWidth;
                            float right = area.Left + (float)(item.ShownEnd - firstDate).TotalDays * dayWidth;
                            if (right < area.Left || left > area.Right) continue;
                            left = Math.Max(left, area.Left);
                            right = Math.Min(right, area.Right);
                            result.Bars.Add(new LayoutBar { Item = item, Bounds = Rectangle.FromLTRB((int)left, y + 2, Math.Max((int)left + 2, (int)right), y + height - 2) });
                        }
                    }
                    y += height;
                }
            }
            return result;
        }

        /// <summary>Draws the scale and the rows from firstRow on into bounds; returns the first row not drawn, or -1.</summary>
        internal int Render(Graphics g, Rectangle bounds, DateTime firstDate, float dayWidth, int firstRow, bool showSelection)
        {
            var headerRect = new Rectangle(bounds.Left, bounds.Top, bounds.Width, 2 * TierHeight);
            var area = Rectangle.FromLTRB(bounds.Left, headerRect.Bottom, bounds.Right, bounds.Bottom);
            DrawScale(g, headerRect, firstDate, dayWidth);
            LayoutResult layout = Arrange(area, firstDate, dayWidth, firstRow);
            using (var gridPen = new Pen(SystemColors.ControlLight))
            using (var textBrush = new SolidBrush(ForeColor))
            using (var bandBrush = new SolidBrush(SystemColors.Control))
            using (var boldFont = new Font(Font, FontStyle.Bold))
            {
                for (float x = area.Left; x < area.Right; x += dayWidth)
                {
                    if (dayWidth >= 4) g.DrawLine(gridPen, x, area.Top, x, area.Bottom);
                }
                foreach (LayoutRow row in layout.Rows)
                {
                    if (row.IsBand)
                    {
                        g.FillRectangle(bandBrush, row.Bounds);
                        if (showSelection && m_SelectedItems.Contains(row.Group))
                        {
                            using (var selected = new SolidBrush(Focused ? SystemColors.Highlight : SelectionColor))
                                g.FillRectangle(selected, row.Bounds.Left, row.Bounds.Top, CaptionWidth, row.Bounds.Height);
                        }
                        string caption = (row.Group.Expanded ? "− " : "+ ") + row.Group.Caption;
                        g.DrawString(caption, boldFont, textBrush, new RectangleF(row.Bounds.Left + 2, row.Bounds.Top + 3, CaptionWidth - 4, row.Bounds.Height - 3));
                    }
                    g.DrawLine(gridPen, row.Bounds.Left, row.Bounds.Bottom - 1, row.Bounds.Right, row.Bounds.Bottom - 1);
                }
                var format = new StringFormat { FormatFlags = StringFormatFlags.NoWrap, Trimming = StringTrimming.EllipsisCharacter, LineAlignment = StringAlignment.Center };
                foreach (LayoutBar bar in layout.Bars)
                {
                    Color color = bar.Item.ItemBarFomatStyle.BackColor.IsEmpty ? Color.SteelBlue : bar.Item.ItemBarFomatStyle.BackColor;
                    using (var brush = new SolidBrush(color))
                        g.FillRectangle(brush, bar.Bounds);
                    g.DrawString(bar.Item.Text ?? "", Font, Brushes.White, bar.Bounds, format);
                    if (showSelection && m_SelectedItems.Contains(bar.Item))
                    {
                        using (var pen = new Pen(Focused ? SystemColors.Highlight : SelectionColor, 2))
                            g.DrawRectangle(pen, bar.Bounds);
                    }
                }
            }
            return layout.NextRow;
        }

        private Color SelectionColor
        {
            get { return SelectedInactiveFormatStyle.BackColor.IsEmpty ? SystemColors.ControlDark : SelectedInactiveFormatStyle.BackColor; }
        }

        private void DrawScale(Graphics g, Rectangle bounds, DateTime firstDate, float dayWidth)
        {
            g.FillRectangle(SystemBrushes.Control, bounds);
            var top = new Rectangle(bounds.Left, bounds.Top, bounds.Width, TierHeight);
            var middle = new Rectangle(bounds.Left, top.Bottom, bounds.Width, TierHeight);
            int days = (int)Math.Ceiling(bounds.Width / dayWidth);
            using (var pen = new Pen(SystemColors.ControlDark))
            using (var brush = new SolidBrush(SystemColors.ControlText))
            {
                var format = new StringFormat { FormatFlags = StringFormatFlags.NoWrap, Alignment = StringAlignment.Center, LineAlignment = StringAlignment.Center };
                // Top tier: one cell per year (or per month when the middle tier shows years).
                DateTime start = firstDate;
                while (start < firstDate.AddDays(days))
                {
                    DateTime next = TopTier.Interval == TimeLineInterval.Year ? new DateTime(start.Year, 1, 1).AddYears(1) : new DateTime(start.Year, start.Month, 1).AddMonths(1);
                    float left = bounds.Left + (float)(start - firstDate).TotalDays * dayWidth;
                    float right = Math.Min(bounds.Right, bounds.Left + (float)(next - firstDate).TotalDays * dayWidth);
                    string format1 = !string.IsNullOrEmpty(TopTier.CustomFormat) ? TopTier.CustomFormat : (TopTier.Interval == TimeLineInterval.Year ? "yyyy" : "MMMM yyyy");
                    g.DrawString(start.ToString(format1, CultureInfo.CurrentCulture), Font, brush, new RectangleF(left, top.Top, right - left, top.Height), format);
                    g.DrawLine(pen, right, top.Top, right, top.Bottom);
                    start = next;
                }
                g.DrawLine(pen, bounds.Left, top.Bottom, bounds.Right, top.Bottom);
                if (MiddleTier.Interval == TimeLineInterval.Day && dayWidth >= 12)
                {
                    for (int i = 0; i < days; i++)
                    {
                        DateTime day = firstDate.AddDays(i);
                        float left = bounds.Left + i * dayWidth;
                        string text = !string.IsNullOrEmpty(MiddleTier.CustomFormat) ? day.ToString(MiddleTier.CustomFormat, CultureInfo.CurrentCulture) : day.Day.ToString(CultureInfo.CurrentCulture);
                        g.DrawString(text, Font, brush, new RectangleF(left, middle.Top, dayWidth, middle.Height), format);
                        g.DrawLine(pen, left, middle.Top, left, middle.Bottom);
                    }
                }
                g.DrawLine(pen, bounds.Left, bounds.Bottom - 1, bounds.Right, bounds.Bottom - 1);
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Rectangle area = RowArea;
            Render(e.Graphics, new Rectangle(area.Left, 0, area.Width, area.Bottom), m_FirstDate, DayWidth, m_FirstRow, true);
        }

        protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); Invalidate(); }

        protected override void OnLostFocus(EventArgs e) { base.OnLostFocus(e); Invalidate(); }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            Focus();
            if (e.Button == MouseButtons.Left)
            {
                TimeLineArea area = HitTest(e.X, e.Y);
                if (!(MultiSelect && (ModifierKeys & Keys.Control) == Keys.Control)) m_SelectedItems.Clear();
                if (area == TimeLineArea.Item)
                {
                    m_SelectedItems.Add(GetItemAt(e.Location));
                }
                else if (area == TimeLineArea.GroupHeader || area == TimeLineArea.GroupRowArea)
                {
                    TimeLineGroupRow group = GetGroupRowAt(e.X, e.Y);
                    m_SelectedItems.Add(group);
                    if (area == TimeLineArea.GroupHeader && e.X < RowArea.Left + 14 && e.Clicks == 1) group.Expanded = !group.Expanded;
                }
            }
            base.OnMouseDown(e);
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            int value = Math.Max(m_VScroll.Minimum, Math.Min(m_VScroll.Maximum, m_VScroll.Value - Math.Sign(e.Delta) * 3));
            m_VScroll.Value = value;
            m_FirstRow = value;
            Invalidate();
        }
    }

    /// <summary>
    /// Prints the time line's rows from StartDate to EndDate, scaled to the page width; rows that do
    /// not fit go on further pages.
    /// </summary>
    public class TimeLinePrintDocument : PrintDocument
    {
        private int m_NextRow;

        public TimeLine TimeLine { get; set; }

        public DateTime StartDate { get; set; }

        public DateTime EndDate { get; set; }

        protected override void OnBeginPrint(PrintEventArgs e)
        {
            base.OnBeginPrint(e);
            m_NextRow = 0;
        }

        protected override void OnPrintPage(PrintPageEventArgs e)
        {
            base.OnPrintPage(e);
            if (TimeLine == null)
            {
                e.HasMorePages = false;
                return;
            }
            DateTime first = StartDate.Date;
            double days = Math.Max(1, (EndDate.Date.AddDays(1) - first).TotalDays);
            Rectangle bounds = e.MarginBounds;
            float dayWidth = (float)(bounds.Width / days);
            // libgdiplus places a printer page's text by the world transform alone, in points,
            // and ignores PageScale: 1/100 inch is the printer's point with a world scale of 0.72
            // (the Graphics stays from page to page: set afresh). A preview's page is in 1/100 inch.
            if (PrintController == null || !PrintController.IsPreview)
            {
                e.Graphics.PageUnit = GraphicsUnit.Point;
                e.Graphics.ResetTransform();
                e.Graphics.ScaleTransform(0.72f, 0.72f);
            }
            int next = TimeLine.Render(e.Graphics, bounds, first, dayWidth, m_NextRow, false);
            m_NextRow = next;
            e.HasMorePages = next >= 0;
        }
    }
}
