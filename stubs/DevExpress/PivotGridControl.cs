// Stand-in for DevExpress.XtraPivotGrid.PivotGridControl: groups the rows of its DataSource by
// the row and column fields, totals the data fields per group (with subtotals and grand totals),
// filters by the values picked for the filter fields and shows the result in a DataGridView.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraPivotGrid.Localization;

namespace DevExpress.XtraPivotGrid
{
    public class PivotGridControl : UserControl, ISupportInitialize
    {
        /// <summary>One total cell: a data field for a row group (a prefix of the row values,
        /// shorter for subtotals) and a column group (null for the grand total column).</summary>
        internal sealed class CellInfo
        {
            public PivotGridControl Grid;
            public PivotGridField DataField;
            public int DataIndex;
            public object[] RowKey;
            public object[] ColKey;
        }

        private sealed class KeyComparer : IEqualityComparer<object[]>, IComparer<object[]>
        {
            public static readonly KeyComparer Instance = new KeyComparer();

            public bool Equals(object[] a, object[] b)
            {
                if (a == null || b == null) return a == b;
                if (a.Length != b.Length) return false;
                for (int i = 0; i < a.Length; i++)
                    if (!object.Equals(a[i], b[i])) return false;
                return true;
            }

            public int GetHashCode(object[] key)
            {
                if (key == null) return 0;
                int h = key.Length;
                foreach (var v in key) h = h * 31 + (v == null ? 0 : v.GetHashCode());
                return h;
            }

            public int Compare(object[] a, object[] b)
            {
                for (int i = 0; i < Math.Min(a.Length, b.Length); i++)
                {
                    int c = CompareValues(a[i], b[i]);
                    if (c != 0) return c;
                }
                return a.Length.CompareTo(b.Length);
            }

            public static int CompareValues(object x, object y)
            {
                bool xn = x == null || x is DBNull, yn = y == null || y is DBNull;
                if (xn || yn) return xn == yn ? 0 : (xn ? -1 : 1);
                if (x.GetType() == y.GetType() && x is IComparable) return ((IComparable)x).CompareTo(y);
                return string.Compare(Convert.ToString(x), Convert.ToString(y), StringComparison.CurrentCulture);
            }
        }

        private sealed class CellKey
        {
            public readonly object[] Row, Col;
            public CellKey(object[] row, object[] col) { Row = row; Col = col; }
            public override bool Equals(object obj)
            {
                var o = obj as CellKey;
                return o != null && KeyComparer.Instance.Equals(Row, o.Row) && KeyComparer.Instance.Equals(Col, o.Col);
            }
            public override int GetHashCode()
            {
                return KeyComparer.Instance.GetHashCode(Row) * 17 + KeyComparer.Instance.GetHashCode(Col);
            }
        }

        private sealed class FilterItem
        {
            public object Value;
            public string Text;
            public override string ToString() { return Text; }
        }

        private readonly FlowLayoutPanel m_FilterBar = new FlowLayoutPanel();
        private readonly DataGridView m_Grid = new DataGridView();
        private object m_DataSource;
        private string m_DataMember = "";
        private bool m_Initializing;
        private List<PivotGridField> m_RowFields = new List<PivotGridField>();
        private List<PivotGridField> m_ColFields = new List<PivotGridField>();
        private List<PivotGridField> m_DataFields = new List<PivotGridField>();
        private List<PivotGridField> m_FilterFields = new List<PivotGridField>();
        private readonly Dictionary<CellKey, decimal?[]> m_Sums = new Dictionary<CellKey, decimal?[]>();

        /// <summary>Raised for each total cell before it is shown or printed.</summary>
        public event PivotCellDisplayTextEventHandler CustomCellDisplayText;

        public PivotGridControl()
        {
            Fields = new PivotGridFieldCollection(this);
            OptionsDataField = new PivotGridOptionsDataField();

            m_Grid.Dock = DockStyle.Fill;
            m_Grid.ReadOnly = true;
            m_Grid.AllowUserToAddRows = false;
            m_Grid.AllowUserToDeleteRows = false;
            m_Grid.AllowUserToResizeRows = false;
            m_Grid.RowHeadersVisible = false;
            m_Grid.BackgroundColor = SystemColors.Window;
            m_Grid.SelectionMode = DataGridViewSelectionMode.CellSelect;
            m_Grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells;
            m_Grid.CellFormatting += GridCellFormatting;

            m_FilterBar.Dock = DockStyle.Top;
            m_FilterBar.AutoSize = true;
            m_FilterBar.AutoSizeMode = AutoSizeMode.GrowAndShrink;
            m_FilterBar.Visible = false;

            Controls.Add(m_Grid);
            Controls.Add(m_FilterBar);
        }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public PivotGridFieldCollection Fields { get; }

        public PivotGridOptionsDataField OptionsDataField { get; }

        /// <summary>A DataSet (its DataMember table), DataTable or DataView. Setting it regroups.</summary>
        public object DataSource
        {
            get { return m_DataSource; }
            set { m_DataSource = value; RefreshData(); }
        }

        public string DataMember
        {
            get { return m_DataMember; }
            set { m_DataMember = value ?? ""; RefreshData(); }
        }

        /// <summary>Reads the data source again and regroups it.</summary>
        public void RefreshData()
        {
            LayoutChanged();
        }

        public void BeginInit() { m_Initializing = true; }

        public void EndInit()
        {
            m_Initializing = false;
            LayoutChanged();
        }

        internal void LayoutChanged()
        {
            if (m_Initializing) return;
            Func<PivotArea, List<PivotGridField>> area = a =>
                Fields.Where(f => f.Visible && f.Area == a).Select((f, i) => new { f, i })
                      .OrderBy(x => x.f.AreaIndex).ThenBy(x => x.i).Select(x => x.f).ToList();
            m_RowFields = area(PivotArea.RowArea);
            m_ColFields = area(PivotArea.ColumnArea);
            m_DataFields = area(PivotArea.DataArea);
            m_FilterFields = area(PivotArea.FilterArea);
            // A field that is hidden or moved out of the filter area no longer filters.
            foreach (var f in Fields)
                if (!m_FilterFields.Contains(f)) f.FilterValue = null;
            BuildFilterBar();
            BuildGrid();
        }

        private static string Loc(PivotGridStringId id)
        {
            return PivotGridLocalizer.Active.GetLocalizedString(id);
        }

        /// <summary>
        /// Only a DataSet, DataTable or DataView yields data here, and any other source leaves the
        /// grid empty; the DevExpress grid also binds to other IList and IListSource objects.
        /// </summary>
        private DataColumnCollection SourceColumns(out IEnumerable<DataRow> rows)
        {
            rows = Enumerable.Empty<DataRow>();
            DataTable table = null;
            var ds = m_DataSource as DataSet;
            if (ds != null)
                table = ds.Tables.Contains(m_DataMember) ? ds.Tables[m_DataMember] : (ds.Tables.Count > 0 ? ds.Tables[0] : null);
            else if (m_DataSource is DataTable)
                table = (DataTable)m_DataSource;
            else if (m_DataSource is DataView)
            {
                var view = (DataView)m_DataSource;
                rows = view.Cast<DataRowView>().Select(v => v.Row).ToList();
                return view.Table.Columns;
            }
            if (table == null) return null;
            rows = table.Rows.Cast<DataRow>().Where(r => r.RowState != DataRowState.Deleted).ToList();
            return table.Columns;
        }

        private static object Value(DataRow row, DataColumnCollection columns, PivotGridField field)
        {
            return columns.Contains(field.FieldName) ? row[field.FieldName] : DBNull.Value;
        }

        private void BuildFilterBar()
        {
            m_FilterBar.SuspendLayout();
            foreach (Control c in m_FilterBar.Controls.Cast<Control>().ToList()) c.Dispose();
            m_FilterBar.Controls.Clear();
            IEnumerable<DataRow> rows;
            var columns = SourceColumns(out rows);
            foreach (var field in m_FilterFields)
            {
                // Each filter field offers a single value or all values in a drop-down list; the
                // DevExpress grid lets the user check any set of values in its filter pop-up.
                var combo = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Width = 120, Tag = field };
                combo.Items.Add(new FilterItem { Value = null, Text = Loc(PivotGridStringId.FilterShowAll) });
                if (columns != null)
                {
                    var values = rows.Select(r => Value(r, columns, field)).Distinct().ToList();
                    values.Sort(KeyComparer.CompareValues);
                    foreach (var v in values)
                        combo.Items.Add(new FilterItem
                        {
                            Value = v,
                            Text = v is DBNull ? Loc(PivotGridStringId.FilterShowBlanks) : field.ValueFormat.Format(v)
                        });
                }
                var selected = combo.Items.Cast<FilterItem>().FirstOrDefault(i => i.Value != null && object.Equals(i.Value, field.FilterValue));
                if (selected == null) field.FilterValue = null;
                combo.SelectedItem = selected ?? combo.Items[0];
                combo.SelectedIndexChanged += (s, e) =>
                {
                    field.FilterValue = ((FilterItem)combo.SelectedItem).Value;
                    BuildGrid();
                };
                m_FilterBar.Controls.Add(new Label { Text = field.DisplayCaption + ":", AutoSize = true, Margin = new Padding(3, 7, 0, 0) });
                m_FilterBar.Controls.Add(combo);
            }
            m_FilterBar.Visible = m_FilterFields.Count > 0;
            m_FilterBar.ResumeLayout();
        }

        private void Add(object[] row, object[] col, decimal?[] values)
        {
            var key = new CellKey(row, col);
            decimal?[] sums;
            if (!m_Sums.TryGetValue(key, out sums)) m_Sums[key] = sums = new decimal?[values.Length];
            for (int i = 0; i < values.Length; i++)
                if (values[i].HasValue) sums[i] = (sums[i] ?? 0m) + values[i].Value;
        }

        private decimal? Sum(object[] row, object[] col, int dataIndex)
        {
            decimal?[] sums;
            return m_Sums.TryGetValue(new CellKey(row, col), out sums) ? sums[dataIndex] : null;
        }

        private static decimal? ToDecimal(object value)
        {
            if (value == null || value is DBNull) return null;
            try { return Convert.ToDecimal(value); }
            catch (FormatException) { return null; }
            catch (InvalidCastException) { return null; }
        }

        private void BuildGrid()
        {
            m_Grid.SuspendLayout();
            m_Grid.Rows.Clear();
            m_Grid.Columns.Clear();
            m_Sums.Clear();
            IEnumerable<DataRow> rows;
            var columns = SourceColumns(out rows);
            if (columns == null)
            {
                m_Grid.ResumeLayout();
                return;
            }

            var rowKeys = new HashSet<object[]>(KeyComparer.Instance);
            var colKeys = new HashSet<object[]>(KeyComparer.Instance);
            foreach (var row in rows)
            {
                if (m_FilterFields.Any(f => f.FilterValue != null && !object.Equals(Value(row, columns, f), f.FilterValue))) continue;
                var rk = m_RowFields.Select(f => Value(row, columns, f)).ToArray();
                var ck = m_ColFields.Select(f => Value(row, columns, f)).ToArray();
                // Each data field is converted to decimal and summed, whatever its summary type;
                // the DevExpress grid applies each field's summary type (Sum by default), so
                // counts, averages, minimums and maximums come out as sums in this stub.
                var values = m_DataFields.Select(f => ToDecimal(Value(row, columns, f))).ToArray();
                rowKeys.Add(rk);
                colKeys.Add(ck);
                // Each row counts in its own group, in every enclosing row group (subtotals down
                // to the grand total) and in the grand total column (col = null).
                for (int p = rk.Length; p >= 0; p--)
                {
                    var prefix = rk.Take(p).ToArray();
                    Add(prefix, ck, values);
                    Add(prefix, null, values);
                }
            }

            // Groups are always sorted ascending by their values; a field's sort order, which the
            // DevExpress grid honours, plays no part here.
            var sortedCols = colKeys.ToList();
            sortedCols.Sort(KeyComparer.Instance);
            var sortedRows = rowKeys.ToList();
            sortedRows.Sort(KeyComparer.Instance);

            // Columns: the row fields, then each column group's data fields, then the grand totals.
            int headerCount = Math.Max(m_RowFields.Count, 1);
            for (int i = 0; i < headerCount; i++)
                m_Grid.Columns.Add("row" + i, i < m_RowFields.Count ? m_RowFields[i].DisplayCaption : "");
            var dataColumns = new List<Tuple<object[], int>>();
            foreach (var ck in sortedCols)
                for (int d = 0; d < m_DataFields.Count; d++)
                {
                    string caption = m_ColFields.Count == 0 ? m_DataFields[d].DisplayCaption
                        : string.Join(" / ", ck.Select((v, i) => m_ColFields[i].ValueFormat.Format(v)))
                          + (m_DataFields.Count > 1 ? " - " + m_DataFields[d].DisplayCaption : "");
                    dataColumns.Add(Tuple.Create(ck, d));
                    AddDataColumn(caption);
                }
            if (m_ColFields.Count > 0)
                for (int d = 0; d < m_DataFields.Count; d++)
                {
                    dataColumns.Add(Tuple.Create((object[])null, d));
                    AddDataColumn(Loc(PivotGridStringId.GrandTotal) + (m_DataFields.Count > 1 ? " - " + m_DataFields[d].DisplayCaption : ""));
                }

            Font bold = new Font(m_Grid.Font, FontStyle.Bold);
            object[] previous = null;
            int n = m_RowFields.Count;
            foreach (var rk in sortedRows)
            {
                int diff = 0;
                if (previous != null)
                {
                    while (diff < n && object.Equals(previous[diff], rk[diff])) diff++;
                    for (int p = n - 1; p > diff; p--) AddTotalRow(previous.Take(p).ToArray(), dataColumns, bold);
                }
                var labels = new string[headerCount];
                for (int i = 0; i < n; i++)
                    labels[i] = previous == null || i >= diff ? m_RowFields[i].ValueFormat.Format(rk[i]) : "";
                AddRow(labels, rk, dataColumns, null);
                previous = rk;
            }
            if (previous != null)
                for (int p = n - 1; p > 0; p--) AddTotalRow(previous.Take(p).ToArray(), dataColumns, bold);
            // Subtotal and grand total rows are always added here, while the DevExpress grid can
            // hide them through its view options.
            if (n > 0 || sortedRows.Count > 0) AddTotalRow(new object[0], dataColumns, bold);
            m_Grid.ResumeLayout();
        }

        private void AddDataColumn(string caption)
        {
            int i = m_Grid.Columns.Add("data" + m_Grid.Columns.Count, caption);
            m_Grid.Columns[i].DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
        }

        private void AddTotalRow(object[] prefix, List<Tuple<object[], int>> dataColumns, Font bold)
        {
            var labels = new string[Math.Max(m_RowFields.Count, 1)];
            if (prefix.Length == 0)
                labels[0] = Loc(PivotGridStringId.GrandTotal);
            else
                labels[prefix.Length - 1] = string.Format(Loc(PivotGridStringId.TotalFormat),
                    m_RowFields[prefix.Length - 1].ValueFormat.Format(prefix[prefix.Length - 1]));
            AddRow(labels, prefix, dataColumns, bold);
        }

        private void AddRow(string[] labels, object[] rowKey, List<Tuple<object[], int>> dataColumns, Font font)
        {
            var cells = new object[labels.Length + dataColumns.Count];
            labels.CopyTo(cells, 0);
            int index = m_Grid.Rows.Add(cells);
            var row = m_Grid.Rows[index];
            if (font != null) row.DefaultCellStyle.Font = font;
            for (int c = 0; c < dataColumns.Count; c++)
            {
                var cell = row.Cells[labels.Length + c];
                int d = dataColumns[c].Item2;
                cell.Value = Sum(rowKey, dataColumns[c].Item1, d);
                cell.Tag = new CellInfo { Grid = this, DataField = m_DataFields[d], DataIndex = d, RowKey = rowKey, ColKey = dataColumns[c].Item1 };
            }
        }

        internal object GetFieldValue(CellInfo cell, PivotGridField field)
        {
            int i = m_RowFields.IndexOf(field);
            if (i >= 0) return i < cell.RowKey.Length ? cell.RowKey[i] : null;
            i = m_ColFields.IndexOf(field);
            if (i >= 0) return cell.ColKey != null ? cell.ColKey[i] : null;
            return null;
        }

        internal object GetCellValue(CellInfo cell, PivotGridField dataField)
        {
            int i = m_DataFields.IndexOf(dataField);
            return i >= 0 ? Sum(cell.RowKey, cell.ColKey, i) : null;
        }

        /// <summary>The text a cell shows: its own text, or for a total the field's cell format
        /// as changed by CustomCellDisplayText.</summary>
        private string CellText(DataGridViewCell cell)
        {
            var info = cell.Tag as CellInfo;
            if (info == null) return Convert.ToString(cell.Value);
            var e = new PivotCellDisplayTextEventArgs(info, cell.Value, info.DataField.CellFormat.Format(cell.Value));
            CustomCellDisplayText?.Invoke(this, e);
            return e.DisplayText;
        }

        private void GridCellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0) return;
            var cell = m_Grid.Rows[e.RowIndex].Cells[e.ColumnIndex];
            if (!(cell.Tag is CellInfo)) return;
            e.Value = CellText(cell);
            e.FormattingApplied = true;
        }

        /// <summary>The grid as the printing link lays it out: header texts, then each row's
        /// shown texts, with the total rows marked.</summary>
        internal List<string[]> GetPrintRows(out List<bool> totals, out List<bool> rightAligned)
        {
            var result = new List<string[]>();
            totals = new List<bool> { true };
            rightAligned = m_Grid.Columns.Cast<DataGridViewColumn>()
                .Select(c => c.DefaultCellStyle.Alignment == DataGridViewContentAlignment.MiddleRight).ToList();
            result.Add(m_Grid.Columns.Cast<DataGridViewColumn>().Select(c => c.HeaderText).ToArray());
            foreach (DataGridViewRow row in m_Grid.Rows)
            {
                result.Add(row.Cells.Cast<DataGridViewCell>().Select(CellText).ToArray());
                totals.Add(row.DefaultCellStyle.Font != null);
            }
            return result;
        }
    }
}
