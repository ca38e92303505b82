// Stand-in for Janus GridEX edit controls (Janus.Windows.GridEX.EditControls): text box,
// numeric box, integer and value-list up-downs, built on WinForms' TextBox and NumericUpDown.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.GridEX.EditControls
{
    /// <summary>Base of the edit controls: a bordered panel holding one WinForms editor.</summary>
    public class EditControlBase : UserControl
    {
        public EditControlBase()
        {
            Size = new Size(100, 20);
        }

        internal static HorizontalAlignment Align(TextAlignment alignment)
        {
            return alignment == TextAlignment.Center ? HorizontalAlignment.Center
                : alignment == TextAlignment.Far ? HorizontalAlignment.Right : HorizontalAlignment.Left;
        }

        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);
            if (Controls.Count > 0) Controls[0].Focus();
        }
    }

    public class EditBox : EditControlBase
    {
        private readonly TextBox box = new TextBox { Dock = DockStyle.Fill };

        public EditBox()
        {
            Controls.Add(box);
            box.TextChanged += (s, e) => OnTextChanged(e);
            box.KeyDown += (s, e) => OnKeyDown(e);
            box.KeyPress += (s, e) => OnKeyPress(e);
            box.Leave += (s, e) => OnLeave(e);
        }

        [Browsable(true), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        public override string Text { get { return box.Text; } set { box.Text = value; } }
        public bool ReadOnly { get { return box.ReadOnly; } set { box.ReadOnly = value; } }
        public bool Multiline { get { return box.Multiline; } set { box.Multiline = value; } }
        public TextAlignment TextAlignment { get { return (TextAlignment)box.Tag.GetHashCode(); } set { box.Tag = value; box.TextAlign = Align(value); } }
        public override Color BackColor { get { return box.BackColor; } set { box.BackColor = value; base.BackColor = value; } }
    }

    /// <summary>A number box; Value is Decimal, empty text counts as zero.</summary>
    public class NumericEditBox : EditControlBase
    {
        private readonly TextBox box = new TextBox { Dock = DockStyle.Fill, TextAlign = HorizontalAlignment.Right };
        private TextAlignment alignment = TextAlignment.Far;

        public NumericEditBox()
        {
            Controls.Add(box);
            box.Leave += (s, e) => { box.Text = Format(Value); OnLeave(e); };
            box.TextChanged += (s, e) => { OnTextChanged(e); OnValueChanged(e); };
        }

        public event EventHandler ValueChanged;
        protected virtual void OnValueChanged(EventArgs e) { if (ValueChanged != null) ValueChanged(this, e); }

        public int DecimalDigits { get; set; } = 2;
        /// <summary>
        /// Only stored and never read; Value gives 0 for empty text whatever this holds, unlike
        /// Janus, where this setting decides whether an empty box gives a null value.
        /// </summary>
        public NumericEditNullBehavior NullBehavior { get; set; }
        public TextAlignment TextAlignment { get { return alignment; } set { alignment = value; box.TextAlign = Align(value); } }

        [Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        public override string Text { get { return box.Text; } set { box.Text = value; } }

        public object Value
        {
            get
            {
                decimal value;
                return decimal.TryParse(box.Text, out value) ? value : 0m;
            }
            set { box.Text = Format(value == null || value is DBNull ? 0m : Convert.ToDecimal(value)); }
        }

        private string Format(object value)
        {
            return Convert.ToDecimal(value).ToString("N" + DecimalDigits);
        }
    }

    /// <summary>Up-down for whole numbers between Minimum and Maximum.</summary>
    public class IntegerUpDown : EditControlBase
    {
        private readonly NumericUpDown box = new UpDown { Dock = DockStyle.Fill, Minimum = int.MinValue, Maximum = int.MaxValue };
        private TextAlignment alignment;

        /// <summary>Mono lays the up-down's text box under its buttons, which then hide
        /// right-aligned digits: the text box ends where the buttons begin.</summary>
        private sealed class UpDown : NumericUpDown
        {
            protected override void OnLayout(LayoutEventArgs e)
            {
                base.OnLayout(e);
                if (Controls.Count == 2 && Controls[1] is TextBox) Controls[1].Width = Math.Min(Controls[1].Width, Controls[0].Left);
            }

            /// <summary>Mono keeps ChangingText set when the text it writes is the one shown, and then
            /// takes the next typed text for its own, which Value never reads: .NET clears it.</summary>
            public override string Text { get { return base.Text; } set { base.Text = value; ChangingText = false; } }
        }

        public IntegerUpDown()
        {
            Controls.Add(box);
            box.Minimum = 0;
            box.Maximum = 100;
            box.ValueChanged += (s, e) => OnValueChanged(e);
            box.Leave += (s, e) => OnLeave(e);
        }

        public event EventHandler ValueChanged;
        protected virtual void OnValueChanged(EventArgs e) { if (ValueChanged != null) ValueChanged(this, e); }

        public int Value
        {
            get { return (int)box.Value; }
            set { box.Value = Math.Max(box.Minimum, Math.Min(box.Maximum, value)); }
        }
        public int Minimum { get { return (int)box.Minimum; } set { box.Minimum = value; } }
        public int Increment { get { return (int)box.Increment; } set { box.Increment = value; } }
        /// <summary>Kept only: the box always holds a number.</summary>
        public NumericEditNullBehavior NullBehavior { get; set; }
        public int Maximum { get { return (int)box.Maximum; } set { box.Maximum = value; } }
        public TextAlignment TextAlignment { get { return alignment; } set { alignment = value; box.TextAlign = Align(value); } }
        public override Color BackColor { get { return box.BackColor; } set { box.BackColor = value; base.BackColor = value; } }
        [Browsable(true), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)]
        public override string Text { get { return box.Text; } set { box.Text = value; } }
    }

    /// <summary>
    /// Up-down that steps through the entries of ValueItems; Value is the chosen entry's value.
    /// Without entries it holds the value it is given, or typed, as text (013 CalendarPrinterDialog's hours).
    /// </summary>
    public class ValueListUpDown : EditControlBase
    {
        private readonly DomainUpDown box = new DomainUpDown { Dock = DockStyle.Fill };
        private readonly GridEXValueListItemCollection items;
        private TextAlignment alignment;

        public ValueListUpDown()
        {
            items = new GridEXValueListItemCollection(this);
            Controls.Add(box);
            box.SelectedItemChanged += (s, e) => OnValueChanged(e);
        }

        public event EventHandler ValueChanged;
        protected virtual void OnValueChanged(EventArgs e) { if (ValueChanged != null) ValueChanged(this, e); }

        [DesignerSerializationVisibility(DesignerSerializationVisibility.Content)]
        public GridEXValueListItemCollection ValueItems { get { return items; } }

        public object Value
        {
            get
            {
                int index = box.SelectedIndex;
                if (items.Count == 0) return box.Text == "" ? null : box.Text;
                return index >= 0 && index < items.Count ? items[index].Value : null;
            }
            set
            {
                for (int i = 0; i < items.Count; i++)
                    if (Equals(items[i].Value, value) || (value != null && items[i].Value != null && items[i].Value.ToString() == value.ToString()))
                    {
                        box.SelectedIndex = i;
                        return;
                    }
                box.SelectedIndex = -1;
                if (items.Count == 0) box.Text = Convert.ToString(value);
            }
        }

        public TextAlignment TextAlignment { get { return alignment; } set { alignment = value; box.TextAlign = Align(value); } }

        internal void ItemsChanged()
        {
            object value = Value;
            box.Items.Clear();
            foreach (GridEXValueListItem item in items) box.Items.Add(item.Text ?? Convert.ToString(item.Value));
            box.ReadOnly = items.Count > 0;
            Value = value;
        }
    }
}

namespace Janus.Windows.GridEX
{
    public class GridEXValueListItem
    {
        public GridEXValueListItem() { }
        public GridEXValueListItem(object value, string text) { Value = value; Text = text; }
        public object Value { get; set; }
        public string Text { get; set; }
    }

    public class GridEXValueListItemCollection : System.Collections.CollectionBase
    {
        private readonly EditControls.ValueListUpDown owner;

        internal GridEXValueListItemCollection(EditControls.ValueListUpDown owner) { this.owner = owner; }

        public GridEXValueListItem this[int index] { get { return (GridEXValueListItem)List[index]; } }
        public int Add(GridEXValueListItem item) { return List.Add(item); }
        public GridEXValueListItem Add(object value, string text) { GridEXValueListItem item = new GridEXValueListItem(value, text); List.Add(item); return item; }
        public void AddRange(GridEXValueListItem[] items) { foreach (GridEXValueListItem item in items) List.Add(item); }
        protected override void OnInsertComplete(int index, object value) { if (owner != null) owner.ItemsChanged(); }
        protected override void OnRemoveComplete(int index, object value) { if (owner != null) owner.ItemsChanged(); }
        protected override void OnClearComplete() { if (owner != null) owner.ItemsChanged(); }
    }
}
