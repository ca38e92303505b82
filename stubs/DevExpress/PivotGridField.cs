// Stand-in for DevExpress.XtraPivotGrid's field types (PivotGridField, PivotArea, the field
// collection, the format info and PivotCellDisplayTextEventArgs), as AuslastungForm uses them.
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace DevExpress.XtraPivotGrid
{
    /// <summary>Where a field sits: its values head the rows or columns, are totalled as data, or
    /// filter the rows.</summary>
    public enum PivotArea
    {
        RowArea,
        ColumnArea,
        FilterArea,
        DataArea,
    }

    /// <summary>A format string applied to a field's values or cells.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class FormatInfo
    {
        private readonly PivotGridField m_Field;
        private string m_FormatString = "";

        internal FormatInfo(PivotGridField field) { m_Field = field; }

        public string FormatString
        {
            get { return m_FormatString; }
            set { m_FormatString = value ?? ""; m_Field.Changed(); }
        }

        internal string Format(object value)
        {
            if (value == null || value is DBNull) return "";
            var f = value as IFormattable;
            return f != null && m_FormatString != "" ? f.ToString(m_FormatString, null) : Convert.ToString(value);
        }
    }

    /// <summary>One column of the data source placed in an area of the pivot grid.</summary>
    public class PivotGridField
    {
        private PivotArea m_Area = PivotArea.FilterArea;
        private int m_AreaIndex;
        private string m_Caption = "";
        private string m_FieldName = "";
        private bool m_Visible = true;

        public PivotGridField()
        {
            ValueFormat = new FormatInfo(this);
            CellFormat = new FormatInfo(this);
        }

        internal PivotGridControl Owner { get; set; }

        /// <summary>The value picked in the filter area; null lets every row through.</summary>
        internal object FilterValue { get; set; }

        public string Name { get; set; } = "";

        public PivotArea Area { get { return m_Area; } set { m_Area = value; Changed(); } }

        /// <summary>The field's place among the visible fields of its area.</summary>
        public int AreaIndex { get { return m_AreaIndex; } set { m_AreaIndex = value; Changed(); } }

        public string Caption { get { return m_Caption; } set { m_Caption = value ?? ""; Changed(); } }

        /// <summary>The data source column the field reads.</summary>
        public string FieldName { get { return m_FieldName; } set { m_FieldName = value ?? ""; Changed(); } }

        public bool Visible { get { return m_Visible; } set { m_Visible = value; Changed(); } }

        /// <summary>Format of the row, column and filter values.</summary>
        public FormatInfo ValueFormat { get; }

        /// <summary>Format of the totals of a data field.</summary>
        public FormatInfo CellFormat { get; }

        internal string DisplayCaption { get { return m_Caption != "" ? m_Caption : m_FieldName; } }

        internal void Changed()
        {
            if (Owner != null) Owner.LayoutChanged();
        }

        public override string ToString() { return DisplayCaption; }
    }

    /// <summary>The fields of a pivot grid, found by index or by field name.</summary>
    public class PivotGridFieldCollection : System.Collections.ObjectModel.Collection<PivotGridField>
    {
        private readonly PivotGridControl m_Owner;

        internal PivotGridFieldCollection(PivotGridControl owner) { m_Owner = owner; }

        public void AddRange(PivotGridField[] fields)
        {
            foreach (var f in fields) Add(f);
        }

        /// <summary>The field that reads the column of that name (or, failing that, has that Name);
        /// null when there is none.</summary>
        public PivotGridField this[string fieldName]
        {
            get
            {
                foreach (var f in this)
                    if (string.Equals(f.FieldName, fieldName, StringComparison.OrdinalIgnoreCase)) return f;
                foreach (var f in this)
                    if (f.Name == fieldName) return f;
                return null;
            }
        }

        protected override void InsertItem(int index, PivotGridField item)
        {
            base.InsertItem(index, item);
            item.Owner = m_Owner;
            m_Owner.LayoutChanged();
        }

        protected override void RemoveItem(int index)
        {
            this[index].Owner = null;
            base.RemoveItem(index);
            m_Owner.LayoutChanged();
        }
    }

    /// <summary>Options of the data-field header; the stand-in keeps its position only.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class PivotGridOptionsDataField
    {
        public int AreaIndex { get; set; } = -1;
    }

    /// <summary>Lets the caller replace the text of one total cell.</summary>
    public class PivotCellDisplayTextEventArgs : EventArgs
    {
        private readonly PivotGridControl.CellInfo m_Cell;

        internal PivotCellDisplayTextEventArgs(PivotGridControl.CellInfo cell, object value, string displayText)
        {
            m_Cell = cell;
            Value = value;
            DisplayText = displayText;
        }

        /// <summary>The data field this cell totals.</summary>
        public PivotGridField DataField { get { return m_Cell.DataField; } }

        public object Value { get; }

        public string DisplayText { get; set; }

        /// <summary>For a row or column field, its value in this cell's row or column (null in a
        /// total, and for a data field).</summary>
        public object GetFieldValue(PivotGridField field)
        {
            return m_Cell.Grid.GetFieldValue(m_Cell, field);
        }

        /// <summary>A data field's total for this cell's row and column.</summary>
        public object GetCellValue(PivotGridField dataField)
        {
            return m_Cell.Grid.GetCellValue(m_Cell, dataField);
        }
    }

    public delegate void PivotCellDisplayTextEventHandler(object sender, PivotCellDisplayTextEventArgs e);
}
