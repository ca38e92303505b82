// Stand-in for Janus GridEX: rows, cells and selected items of the grid below, and its event
// arguments.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;

namespace Janus.Windows.GridEX
{
    /// <summary>A record (its DataRow is the bound item, e.g. a DataRowView) or a group header.</summary>
    public class GridEXRow
    {
        internal GridEX Grid;
        internal GridEXRow Parent;
        internal readonly List<GridEXRow> ChildRows = new List<GridEXRow>();
        internal int Level;
        private GridEXCellCollection cells;
        private bool expanded = true;

        internal GridEXRow(GridEX grid, GridEXTable table, RowType rowType, object dataRow)
        {
            Grid = grid;
            Table = table;
            RowType = rowType;
            DataRow = dataRow;
        }

        public RowType RowType { get; private set; }
        public object DataRow { get; private set; }
        public GridEXTable Table { get; private set; }
        public string GroupCaption { get; set; }
        /// <summary>For a group header: the group and the value its records share.</summary>
        public GridEXGroup Group { get; internal set; }
        public object GroupValue { get; internal set; }
        /// <summary>Number of child rows (records of a group, child records of a record).</summary>
        public int Children { get { return ChildRows.Count; } }

        public void BeginEdit() { DataRowView view = DataRow as DataRowView; if (view != null) view.BeginEdit(); }
        public void EndEdit()
        {
            DataRowView view = DataRow as DataRowView;
            if (view != null) view.EndEdit();
            Grid.RowChangedPublic(this);
        }
        public GridEXFormatStyle RowStyle { get; set; }

        /// <summary>Index among the rows the grid shows now, -1 while hidden in a collapsed parent.</summary>
        public int Position { get { return Grid.VisibleIndexOf(this); } }

        public int RowIndex { get { return Position; } }

        public bool Expanded
        {
            get { return expanded; }
            set { if (expanded != value) Grid.SetExpanded(this, value, false); }
        }

        internal bool ExpandedState { get { return expanded; } set { expanded = value; } }

        public GridEXCellCollection Cells
        {
            get
            {
                if (cells == null) cells = new GridEXCellCollection(this);
                return cells;
            }
        }

        internal bool HasCells { get { return cells != null; } }

        /// <summary>Value of a column of this record, DBNull when the item has no such member.</summary>
        internal object ValueOf(GridEXColumn column)
        {
            if (DataRow == null || column == null || string.IsNullOrEmpty(column.DataMember)) return null;
            DataRowView view = DataRow as DataRowView;
            if (view != null)
            {
                if (view.Row.Table.Columns.Contains(column.DataMember)) return view[column.DataMember];
                return null;
            }
            PropertyDescriptor property = TypeDescriptor.GetProperties(DataRow).Find(column.DataMember, true);
            return property == null ? null : property.GetValue(DataRow);
        }

        internal void SetValueOf(GridEXColumn column, object value)
        {
            DataRowView view = DataRow as DataRowView;
            if (view != null)
            {
                view.Row[column.DataMember] = value ?? DBNull.Value;
                return;
            }
            PropertyDescriptor property = TypeDescriptor.GetProperties(DataRow).Find(column.DataMember, true);
            if (property != null) property.SetValue(DataRow, value);
        }

        public object GetValue(string columnKey) { return ValueOf(Table.Columns[columnKey]); }
        public object GetValue(int columnIndex) { return ValueOf(Table.Columns[columnIndex]); }
    }

    public class GridEXCell
    {
        private readonly GridEXRow row;

        internal GridEXCell(GridEXRow row, GridEXColumn column)
        {
            this.row = row;
            Column = column;
        }

        public GridEXColumn Column { get; private set; }
        public GridEXRow Row { get { return row; } }
        public Image Image { get; set; }
        public GridEXFormatStyle FormatStyle { get; set; }
        public object Value
        {
            get { return row.ValueOf(Column); }
            set { row.SetValueOf(Column, value); }
        }
        public string Text
        {
            get
            {
                object value = Value;
                if (value == null || value is DBNull) return "";
                if (!string.IsNullOrEmpty(Column.FormatString) && value is IFormattable)
                    return ((IFormattable)value).ToString(Column.FormatString, null);
                return value.ToString();
            }
        }
    }

    public class GridEXCellCollection : IEnumerable
    {
        private readonly List<GridEXCell> items = new List<GridEXCell>();

        internal GridEXCellCollection(GridEXRow row)
        {
            foreach (GridEXColumn column in row.Table.Columns) items.Add(new GridEXCell(row, column));
        }

        public int Count { get { return items.Count; } }
        public GridEXCell this[int index] { get { return items[index]; } }
        public GridEXCell this[string key]
        {
            get
            {
                foreach (GridEXCell cell in items)
                    if (string.Equals(cell.Column.Key, key, StringComparison.OrdinalIgnoreCase)) return cell;
                return null;
            }
        }
        public GridEXCell this[GridEXColumn column]
        {
            get
            {
                foreach (GridEXCell cell in items) if (cell.Column == column) return cell;
                return null;
            }
        }
        public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
    }

    public class GridEXSelectedItem
    {
        private readonly GridEXRow row;

        internal GridEXSelectedItem(GridEXRow row) { this.row = row; }

        public RowType RowType { get { return row.RowType; } }
        public int Position { get { return row.Position; } }
        public GridEXTable Table { get { return row.Table; } }
        public GridEXRow GetRow() { return row; }
    }

    /// <summary>The selected rows in grid order; Add and Clear change the grid's selection.</summary>
    public class GridEXSelectedItemCollection : IEnumerable
    {
        private readonly GridEX grid;

        internal GridEXSelectedItemCollection(GridEX grid) { this.grid = grid; }

        private List<GridEXRow> Rows { get { return grid.SelectedRowList(); } }

        public int Count { get { return Rows.Count; } }
        public GridEXSelectedItem this[int index] { get { return new GridEXSelectedItem(Rows[index]); } }
        public void Clear() { grid.ClearSelection(); }
        public void Add(int rowIndex) { grid.AddSelection(rowIndex); }
        public IEnumerator GetEnumerator()
        {
            foreach (GridEXRow row in Rows) yield return new GridEXSelectedItem(row);
        }
    }

    public class RowActionEventArgs : EventArgs
    {
        public RowActionEventArgs(GridEXRow row) { Row = row; }
        public GridEXRow Row { get; private set; }
    }

    public class RowActionCancelEventArgs : CancelEventArgs
    {
        public RowActionCancelEventArgs(GridEXRow row) { Row = row; }
        public GridEXRow Row { get; private set; }
    }

    public class RowLoadEventArgs : EventArgs
    {
        public RowLoadEventArgs(GridEXRow row) { Row = row; }
        public GridEXRow Row { get; private set; }
    }

    public class ColumnActionEventArgs : EventArgs
    {
        public ColumnActionEventArgs(GridEXColumn column) { Column = column; }
        public GridEXColumn Column { get; private set; }
    }

    public class ColumnActionCancelEventArgs : CancelEventArgs
    {
        public ColumnActionCancelEventArgs(GridEXColumn column) { Column = column; }
        public GridEXColumn Column { get; private set; }
    }

    public class EditingCellEventArgs : CancelEventArgs
    {
        public EditingCellEventArgs(GridEXColumn column, object value) { Column = column; Value = value; }
        public GridEXColumn Column { get; private set; }
        public object Value { get; private set; }
    }

    public class GroupsChangedEventArgs : EventArgs
    {
    }

    public delegate void RowActionEventHandler(object sender, RowActionEventArgs e);
    public delegate void RowActionCancelEventHandler(object sender, RowActionCancelEventArgs e);
    public delegate void RowLoadEventHandler(object sender, RowLoadEventArgs e);
    public delegate void ColumnActionEventHandler(object sender, ColumnActionEventArgs e);
    public delegate void ColumnActionCancelEventHandler(object sender, ColumnActionCancelEventArgs e);
    public delegate void EditingCellEventHandler(object sender, EditingCellEventArgs e);
    public delegate void GroupsChangedEventHandler(object sender, GroupsChangedEventArgs e);
}
