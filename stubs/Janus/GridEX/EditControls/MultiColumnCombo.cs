// Stand-in for Janus GridEX MultiColumnCombo (Janus.Windows.GridEX.EditControls): a text box
// with a drop-down button whose list is a GridEX bound to the combo's DataSource/DataMember.
// Value is the ValueMember of the chosen row, Text its DisplayMember.
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.GridEX.EditControls
{
    public class MultiColumnCombo : EditControlBase
    {
        private readonly TextBox box = new TextBox { Dock = DockStyle.Fill };
        private readonly Button button = new Button { Dock = DockStyle.Right, Width = 18, Text = "▾", TabStop = false, FlatStyle = FlatStyle.Flat };
        private readonly GridEXDropDown list = new GridEXDropDown();
        private readonly Popup popup = new Popup { AutoSize = false, Padding = Padding.Empty };
        private object dataSource;
        private string dataMember = "";
        private string displayMember;
        private string valueMember;
        private object value;
        private int selectedIndex = -1;
        private ComboStyle comboStyle;
        private TextAlignment alignment;
        private bool settingText;
        private bool binding;
        private bool unannounced;  // a row a new list chose before the window existed, its ValueChanged not raised

        public MultiColumnCombo()
        {
            Controls.Add(box);
            Controls.Add(button);
            list.AllowEdit = InheritableBoolean.False;
            ToolStripControlHost host = new ToolStripControlHost(list) { AutoSize = false, Margin = Padding.Empty, Padding = Padding.Empty };
            popup.Items.Add(host);
            popup.Closed += (s, e) => button.Invalidate();
            button.Click += (s, e) => DroppedDown = !DroppedDown;
            // A click on a row takes it, as do the arrow keys and Enter.
            list.View.CellClick += (s, e) =>
            {
                if (e.RowIndex < 0) return;
                list.Row = e.RowIndex;
                PickCurrent();
            };
            popup.Key = ListKey;
            box.Click += (s, e) => OnClick(e);
            box.KeyDown += (s, e) =>
            {
                if (e.KeyCode == Keys.Down && e.Alt || e.KeyCode == Keys.F4) DroppedDown = true;
                OnKeyDown(e);
            };
            box.KeyPress += (s, e) => OnKeyPress(e);
            box.TextChanged += (s, e) => { if (!settingText) OnTextChanged(e); };
            box.Leave += (s, e) => { if (comboStyle == ComboStyle.Combo) MatchText(); OnLeave(e); };
        }

        /// <summary>The grid shown when the combo drops down.</summary>
        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public GridEXDropDown DropDownList { get { return list; } }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public GridEXControlStyle ControlStyle { get; } = new GridEXControlStyle();

        public GridEXLayout DesignTimeLayout
        {
            get { return list.DesignTimeLayout; }
            set { list.DesignTimeLayout = value; }
        }

        public bool AutoComplete { get; set; }

        public ComboStyle ComboStyle
        {
            get { return comboStyle; }
            set { comboStyle = value; box.ReadOnly = value == ComboStyle.DropDownList; box.BackColor = BackColor; }
        }

        public TextAlignment TextAlignment { get { return alignment; } set { alignment = value; box.TextAlign = Align(value); } }

        public override Color BackColor { get { return box.BackColor; } set { box.BackColor = value; base.BackColor = value; } }

        public object DataSource
        {
            get { return dataSource; }
            set
            {
                dataSource = value;
                list.DataMember = dataMember;
                list.DataSource = value;
                Reselect();
            }
        }

        public string DataMember
        {
            get { return dataMember; }
            set { dataMember = value ?? ""; list.DataMember = dataMember; Reselect(); }
        }

        public string DisplayMember { get { return displayMember; } set { displayMember = value; Reselect(); } }
        public string ValueMember { get { return valueMember; } set { valueMember = value; Reselect(); } }

        /// <summary>Index of the chosen row in the list, -1 for none.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public int SelectedIndex
        {
            get { return selectedIndex; }
            set
            {
                GridEXRow row = list.GetRow(value);
                if (row == null || row.RowType != RowType.Record) { selectedIndex = -1; SetText(""); SetValue(null); return; }
                Choose(value);
            }
        }

        /// <summary>The bound item of the chosen row (a DataRowView for tables).</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public object SelectedItem
        {
            get
            {
                GridEXRow row = list.GetRow(selectedIndex);
                return row == null ? null : row.DataRow;
            }
            set
            {
                if (value == null) { SelectedIndex = -1; return; }
                for (int i = 0; i < list.RowCount; i++)
                    if (Equals(list.GetRow(i).DataRow, value)) { SelectedIndex = i; return; }
            }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public object Value
        {
            get { return value; }
            set
            {
                int index = IndexOfValue(value);
                if (index >= 0) { Choose(index); return; }
                selectedIndex = -1;
                SetText(value == null || value is DBNull || comboStyle == ComboStyle.DropDownList ? "" : Convert.ToString(value));
                SetValue(value);
            }
        }

        [Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        public override string Text { get { return box.Text; } set { box.Text = value; MatchText(); } }

        /// <summary>Nothing until the window exists: while a form is being built its combos choose
        /// no first row (013's SelectFirst skips them then), as their handlers may read combos
        /// that are filled after them.</summary>
        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public override BindingContext BindingContext
        {
            get { return IsHandleCreated ? base.BindingContext : null; }
            set { base.BindingContext = value; }
        }

        [Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
        public bool DroppedDown
        {
            get { return popup.Visible; }
            set
            {
                if (value == popup.Visible) return;
                if (!value) { popup.Close(); return; }
                int height = Math.Min(220, 24 + Math.Max(list.RowCount, 3) * (list.RootTable.RowHeight + 2));
                int width = Math.Max(Width, 40 + TotalWidth());
                list.Size = new Size(width, height);
                popup.Items[0].Size = list.Size;
                popup.Size = list.Size;
                if (selectedIndex >= 0) list.Row = selectedIndex;
                popup.Show(this, new Point(0, Height));
                list.Focus();
            }
        }

        public event EventHandler ValueChanged;

        protected virtual void OnValueChanged(EventArgs e) { if (ValueChanged != null) ValueChanged(this, e); }

        private int TotalWidth()
        {
            int width = 0;
            foreach (GridEXColumn c in list.RootTable.Columns) if (c.Visible) width += c.Width;
            return width;
        }

        private object RowValue(GridEXRow row, string member)
        {
            if (row == null || row.DataRow == null) return null;
            GridEXColumn column = !string.IsNullOrEmpty(member) ? list.RootTable.Columns[member] : (list.RootTable.Columns.Count > 0 ? list.RootTable.Columns[0] : null);
            if (column != null) return row.ValueOf(column);
            DataRowView item = row.DataRow as DataRowView;
            return item != null && member != null && item.Row.Table.Columns.Contains(member) ? item[member] : null;
        }

        private int IndexOfValue(object v)
        {
            if (v == null) return -1;
            for (int i = 0; i < list.RowCount; i++)
            {
                GridEXRow row = list.GetRow(i);
                if (row.RowType != RowType.Record) continue;
                object candidate = RowValue(row, valueMember);
                if (GridEXFilterCondition.Compare(candidate, v) == 0 && (candidate is DBNull) == (v is DBNull)) return i;
            }
            return -1;
        }

        private void Choose(int index)
        {
            GridEXRow row = list.GetRow(index);
            selectedIndex = index;
            object display = RowValue(row, string.IsNullOrEmpty(displayMember) ? valueMember : displayMember);
            SetText(display == null || display is DBNull ? "" : Convert.ToString(display));
            SetValue(RowValue(row, valueMember));
        }

        private void PickCurrent()
        {
            GridEXRow row = list.GetRow();
            if (row != null && row.RowType == RowType.Record) Choose(list.Row);
            DroppedDown = false;
            box.Focus();
        }

        /// <summary>A key pressed while the list is open: Mono hands it to the drop-down, not to
        /// the list.</summary>
        private bool ListKey(Keys key)
        {
            switch (key)
            {
                case Keys.Enter: PickCurrent(); return true;
                case Keys.Escape: DroppedDown = false; return true;
                case Keys.Up:
                case Keys.Down:
                    int row = list.Row + (key == Keys.Up ? -1 : 1);
                    if (row >= 0 && row < list.RowCount) list.Row = row;
                    return true;
            }
            return false;
        }

        private sealed class Popup : ToolStripDropDown
        {
            internal Func<Keys, bool> Key;

            protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
            {
                return Key(keyData) || base.ProcessCmdKey(ref msg, keyData);
            }
        }

        /// <summary>A text typed (in Combo style) or set chooses the row whose display text it is.</summary>
        private void MatchText()
        {
            for (int i = 0; i < list.RowCount; i++)
            {
                object display = RowValue(list.GetRow(i), string.IsNullOrEmpty(displayMember) ? valueMember : displayMember);
                if (display != null && string.Equals(Convert.ToString(display), box.Text, StringComparison.CurrentCultureIgnoreCase))
                {
                    if (i != selectedIndex) Choose(i);
                    return;
                }
            }
            if (selectedIndex >= 0 && box.Text == "") { selectedIndex = -1; SetValue(null); }
        }

        /// <summary>After the list or members change, the value chooses its row again. A drop-down
        /// list without a matching value shows its first row, as a bound WinForms ComboBox does.</summary>
        private void Reselect()
        {
            binding = true;
            try
            {
                int index = IndexOfValue(value);
                if (index < 0 && comboStyle == ComboStyle.DropDownList) index = FirstRecord();
                if (index >= 0) Choose(index); else if (value != null) selectedIndex = -1;
            }
            finally
            {
                binding = false;
            }
        }

        private int FirstRecord()
        {
            for (int i = 0; i < list.RowCount; i++) if (list.GetRow(i).RowType == RowType.Record) return i;
            return -1;
        }

        private void SetText(string text)
        {
            settingText = true;
            try { box.Text = text; } finally { settingText = false; }
            OnTextChanged(EventArgs.Empty);
        }

        /// <summary>A value the caller or the user sets raises ValueChanged at once, also before
        /// the window exists (a dialog's properties load its data so), and so does the caller's
        /// setting the row a new list chose before then. One that follows from a new list or new
        /// members raises it only once the window exists.</summary>
        private void SetValue(object v)
        {
            bool changed = !Equals(value, v);
            value = v;
            if (binding && !IsHandleCreated) unannounced |= changed;
            else if (changed || unannounced && !binding) { unannounced = false; OnValueChanged(EventArgs.Empty); }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) popup.Dispose();
            base.Dispose(disposing);
        }
    }
}
