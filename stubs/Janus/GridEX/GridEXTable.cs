// Stand-in for Janus GridEX: table layout objects (table, columns, groups, sort keys, format
// styles, filter conditions) that the grid below shows through a DataGridView.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;

namespace Janus.Windows.GridEX
{
    /// <summary>One level of the grid: its columns, groups, sort keys and child tables.</summary>
    public class GridEXTable
    {
        public GridEXTable()
        {
            Columns = new GridEXColumnCollection(this);
            Groups = new GridEXGroupCollection(this);
            SortKeys = new GridEXSortKeyCollection(this);
            ChildTables = new List<GridEXTable>();
            RowHeight = 20;
        }

        internal GridEX Owner;
        internal GridEXTable ParentTable;
        internal List<GridEXTable> ChildTables;
        internal readonly List<FormatCondition> FormatConditions = new List<FormatCondition>();

        public GridEXColumnCollection Columns { get; private set; }
        public GridEXGroupCollection Groups { get; private set; }
        public GridEXSortKeyCollection SortKeys { get; private set; }
        public string DataMember { get; set; }
        public string Key { get; set; }
        /// <summary>The layout's own edit setting; Default takes the grid's AllowEdit.</summary>
        internal InheritableBoolean AllowEdit;
        internal GridEXFilterCondition FilterCondition;

        /// <summary>Shows only the records matching the condition; Nothing shows all again.</summary>
        public void ApplyFilter(GridEXFilterCondition condition)
        {
            FilterCondition = condition;
            Changed();
        }
        public bool ColumnHeaders { get; set; } = true;

        private int rowHeight;
        public int RowHeight
        {
            get { return rowHeight; }
            set { rowHeight = value; Changed(); }
        }

        internal void Changed()
        {
            if (Owner != null) Owner.LayoutChanged();
        }
    }

    /// <summary>A condition from the layout that gives matching rows a format style.</summary>
    internal class FormatCondition
    {
        public GridEXFilterCondition Condition;
        public GridEXFormatStyle Style;
    }

    public class GridEXColumn
    {
        private string caption;
        private string dataMember;
        private bool visible = true;
        private int width = 100;
        private string formatString;
        private ColumnType columnType;
        private TextAlignment textAlignment;

        public GridEXColumn() { }

        public GridEXColumn(string key) { Key = key; DataMember = key; }

        internal GridEXTable Table;
        internal int Position;

        public string Key { get; set; }
        public string Caption { get { return caption; } set { caption = value; Changed(); } }
        public string DataMember { get { return dataMember; } set { dataMember = value; Changed(); } }
        public bool Visible { get { return visible; } set { visible = value; Changed(); } }
        public int Width { get { return width; } set { width = value; Changed(); } }
        public string FormatString { get { return formatString; } set { formatString = value; Changed(); } }
        public ColumnType ColumnType { get { return columnType; } set { columnType = value; Changed(); } }
        public TextAlignment TextAlignment { get { return textAlignment; } set { textAlignment = value; Changed(); } }
        public EditType EditType { get; set; }
        public GridEXDropDown DropDown { get; set; }
        public string DefaultGroupPrefix { get; set; }
        public string GroupEmptyString { get; set; }
        public bool HideWhenGrouped { get; set; }

        private GridEXValueListItemCollection valueList;
        /// <summary>Value-to-text entries; cells of the column show the text of their value.</summary>
        public GridEXValueListItemCollection ValueList
        {
            get
            {
                if (valueList == null) valueList = new GridEXValueListItemCollection(null);
                return valueList;
            }
        }

        internal object DisplayValue(object value)
        {
            if (valueList == null || valueList.Count == 0) return value;
            foreach (GridEXValueListItem item in valueList)
                if (GridEXFilterCondition.Compare(item.Value, value) == 0) return item.Text;
            return value;
        }

        /// <summary>Type of the bound data column; Object until the column is bound.</summary>
        public Type Type { get; internal set; } = typeof(object);

        public int Index
        {
            get { return Table == null ? -1 : Table.Columns.IndexOf(this); }
        }

        internal void WidthQuiet(int value) { width = value; }

        private void Changed()
        {
            if (Table != null) Table.Changed();
        }
    }

    public class GridEXColumnCollection : IEnumerable
    {
        private readonly List<GridEXColumn> items = new List<GridEXColumn>();
        private readonly GridEXTable table;

        internal GridEXColumnCollection(GridEXTable table) { this.table = table; }

        public int Count { get { return items.Count; } }

        public GridEXColumn this[int index] { get { return items[index]; } }

        /// <summary>The column with that key, or Nothing.</summary>
        public GridEXColumn this[string key]
        {
            get
            {
                foreach (GridEXColumn column in items)
                    if (string.Equals(column.Key, key, StringComparison.OrdinalIgnoreCase)) return column;
                return null;
            }
        }

        public GridEXColumn Add(GridEXColumn column)
        {
            column.Table = table;
            items.Add(column);
            table.Changed();
            return column;
        }

        public GridEXColumn Add(string key) { return Add(new GridEXColumn(key)); }

        public void Clear() { items.Clear(); table.Changed(); }

        internal void AddQuiet(GridEXColumn column) { column.Table = table; items.Add(column); }

        public int IndexOf(GridEXColumn column) { return items.IndexOf(column); }

        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }

    public class GridEXGroup
    {
        public GridEXGroup() { }
        public GridEXGroup(GridEXColumn column) { Column = column; }
        public GridEXGroup(GridEXColumn column, SortOrder sortOrder) { Column = column; SortOrder = sortOrder; }
        public GridEXColumn Column { get; set; }
        public SortOrder SortOrder { get; set; }
        private string headerCaption;
        /// <summary>Caption of the group; the column's caption unless set.</summary>
        public string HeaderCaption
        {
            get { return headerCaption ?? (Column == null ? null : Column.Caption); }
            set { headerCaption = value; }
        }
    }

    public class GridEXGroupCollection : IEnumerable
    {
        private readonly List<GridEXGroup> items = new List<GridEXGroup>();
        private readonly GridEXTable table;

        internal GridEXGroupCollection(GridEXTable table) { this.table = table; }

        public int Count { get { return items.Count; } }
        public GridEXGroup this[int index] { get { return items[index]; } }

        public int Add(GridEXGroup group) { items.Add(group); Changed(); return items.Count - 1; }
        public void Remove(GridEXGroup group) { items.Remove(group); Changed(); }
        public void RemoveAt(int index) { items.RemoveAt(index); Changed(); }
        public void Clear() { if (items.Count == 0) return; items.Clear(); Changed(); }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }

        private void Changed()
        {
            table.Changed();
            if (table.Owner != null) table.Owner.RaiseGroupsChanged();
        }
    }

    public class GridEXSortKey
    {
        public GridEXSortKey() { }
        public GridEXSortKey(GridEXColumn column) { Column = column; }
        public GridEXSortKey(GridEXColumn column, SortOrder sortOrder) { Column = column; SortOrder = sortOrder; }
        public GridEXColumn Column { get; set; }
        public SortOrder SortOrder { get; set; }
    }

    public class GridEXSortKeyCollection : IEnumerable
    {
        private readonly List<GridEXSortKey> items = new List<GridEXSortKey>();
        private readonly GridEXTable table;

        internal GridEXSortKeyCollection(GridEXTable table) { this.table = table; }

        public int Count { get { return items.Count; } }
        public GridEXSortKey this[int index] { get { return items[index]; } }

        public int Add(GridEXSortKey key) { items.Add(key); table.Changed(); return items.Count - 1; }
        public void Remove(GridEXSortKey key) { items.Remove(key); table.Changed(); }
        public void Clear() { items.Clear(); table.Changed(); }
        internal void ClearQuiet() { items.Clear(); }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }

    /// <summary>Colours and font flags for a row or cell; empty members leave the grid's own.</summary>
    public class GridEXFormatStyle
    {
        public Color BackColor { get; set; } = Color.Empty;
        public Color ForeColor { get; set; } = Color.Empty;
        public TriState FontBold { get; set; }
        public TriState FontItalic { get; set; }
        public TriState FontStrikeout { get; set; }
        public TriState FontUnderline { get; set; }
        public AlphaMode BackColorAlphaMode { get; set; }
        public AlphaMode ForeColorAlphaMode { get; set; }

        internal Font Apply(Font font)
        {
            FontStyle style = font.Style;
            style = Flag(style, FontStyle.Bold, FontBold);
            style = Flag(style, FontStyle.Italic, FontItalic);
            style = Flag(style, FontStyle.Strikeout, FontStrikeout);
            style = Flag(style, FontStyle.Underline, FontUnderline);
            return style == font.Style ? font : new Font(font, style);
        }

        private static FontStyle Flag(FontStyle style, FontStyle flag, TriState state)
        {
            if (state == TriState.True) return style | flag;
            if (state == TriState.False) return style & ~flag;
            return style;
        }
    }

    /// <summary>Compares a column's value with Value1: equal, not equal, at least, or Like (prefix); AddCondition joins more.</summary>
    public class GridEXFilterCondition
    {
        public GridEXFilterCondition() { }

        public GridEXFilterCondition(GridEXColumn column, ConditionOperator conditionOperator, object value1)
        {
            Column = column;
            ConditionOperator = conditionOperator;
            Value1 = value1;
        }

        public GridEXColumn Column { get; set; }
        public ConditionOperator ConditionOperator { get; set; }
        public object Value1 { get; set; }

        /// <summary>Layout conditions may name operators the project never sets (e.g. BeginsWith).</summary>
        internal string OperatorName;

        private readonly List<KeyValuePair<LogicalOperator, GridEXFilterCondition>> conditions = new List<KeyValuePair<LogicalOperator, GridEXFilterCondition>>();

        /// <summary>Joins a condition on another column; they combine from left to right.</summary>
        public void AddCondition(LogicalOperator logicalOperator, GridEXFilterCondition condition)
        {
            conditions.Add(new KeyValuePair<LogicalOperator, GridEXFilterCondition>(logicalOperator, condition));
        }

        internal bool Matches(GridEXRow row)
        {
            bool result = Matches(row.ValueOf(Column));
            foreach (KeyValuePair<LogicalOperator, GridEXFilterCondition> c in conditions)
                result = c.Key == LogicalOperator.And ? result && c.Value.Matches(row) : result || c.Value.Matches(row);
            return result;
        }

        internal bool Matches(object value)
        {
            string op = OperatorName ?? ConditionOperator.ToString();
            switch (op)
            {
                case "Like":
                case "BeginsWith":
                    // Like takes the text as typed, "%" or "*" as wildcards, case-insensitive.
                    return LikeMatch(Text(value), Text(Value1));
                case "NotEqual":
                    return Compare(value, Value1) != 0;
                case "GreaterThanOrEqualTo":
                    return Compare(value, Value1) >= 0;
                // Any operator not named above, whether set through ConditionOperator or given by
                // name in OperatorName, is tested as plain equality in this stub, unlike GridEX,
                // which evaluates each of its condition operators by its own meaning.
                default:
                    return Compare(value, Value1) == 0;
            }
        }

        private static string Text(object value)
        {
            return value == null || value is DBNull ? "" : Convert.ToString(value);
        }

        private static bool LikeMatch(string text, string pattern)
        {
            string regex = "^" + System.Text.RegularExpressions.Regex.Escape(pattern)
                .Replace("%", ".*").Replace("\\*", ".*");
            if (!pattern.EndsWith("%") && !pattern.EndsWith("*")) regex += ".*";
            return System.Text.RegularExpressions.Regex.IsMatch(text, regex,
                System.Text.RegularExpressions.RegexOptions.IgnoreCase | System.Text.RegularExpressions.RegexOptions.Singleline);
        }

        internal static int Compare(object a, object b)
        {
            bool aNull = a == null || a is DBNull, bNull = b == null || b is DBNull;
            if (aNull || bNull) return aNull == bNull ? 0 : (aNull ? -1 : 1);
            if (a.GetType() != b.GetType())
            {
                try { b = Convert.ChangeType(b, a.GetType()); }
                catch { return string.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCultureIgnoreCase); }
            }
            if (a is string) return string.Compare((string)a, (string)b, StringComparison.CurrentCultureIgnoreCase);
            if (a is IComparable) return ((IComparable)a).CompareTo(b);
            return string.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCulture);
        }
    }
}
