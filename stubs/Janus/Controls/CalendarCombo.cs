// Stand-in for Janus.Windows.CalendarCombo.CalendarCombo (date/time input with a drop-down
// calendar), built on a WinForms TextBox, a drop-down MonthCalendar and a VScrollBar as spin button.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace Janus.Windows.CalendarCombo
{
    public enum DateFormat
    {
        Short = 0,
        Time = 3,
        Custom = 4,
        CustomFormat = Custom
    }

    /// <summary>Kept as set; the stand-in always offers typing, the drop-down and (ShowUpDown) the spin button.</summary>
    public enum EditStyle
    {
        Normal,
        Standard,
        Combo,
        DropDown,
        WithDropDown,
        TextBoxWithDropDown,
        DropDownCalendar,
        ShowDropDownOnly,
        DropDownList,
        DateTime,
        Free
    }

    public enum VisualStyle
    {
        Office2003,
        VS2005
    }

    /// <summary>The month calendar shown in the drop-down.</summary>
    public class DropDownCalendar : MonthCalendar
    {
        public DropDownCalendar()
        {
            MaxSelectionCount = 1;
        }

        /// <summary>First month shown; the drop-down opens on the month of the combo's date.</summary>
        public DateTime FirstMonth { get; set; }

        public VisualStyle VisualStyle { get; set; }
    }

    /// <summary>
    /// Date field. Value holds the date, IsNullDate marks it empty (only kept when Nullable).
    /// Typed text is taken over by EndEdit, on Enter and when the field is left; text that does not
    /// read as a date between MinDate and MaxDate gives the previous date back.
    /// </summary>
    public class CalendarCombo : UserControl
    {
        private readonly TextBox m_TextBox;
        private readonly Button m_DropButton;
        private readonly VScrollBar m_Spin;
        private readonly DropDownCalendar m_Calendar;
        private readonly Button m_TodayButton;
        private readonly Button m_NullButton;
        private readonly ToolStripDropDown m_DropDown;
        private readonly ToolStripControlHost m_DropDownHost;
        private readonly Panel m_DropDownPanel;
        private readonly FlowLayoutPanel m_DropDownButtons;

        private DateTime m_Value = DateTime.Today;
        private bool m_IsNullDate;
        private bool m_Nullable;
        private DateTime m_MinDate = new DateTime(1, 2, 1);
        private DateTime m_MaxDate = new DateTime(9998, 12, 31);
        private DateFormat m_DateFormat = DateFormat.Short;
        private string m_CustomFormat = "";
        private bool m_ShowDropDown = true;
        private bool m_ShowUpDown;
        private bool m_ShowNullButton;

        public CalendarCombo()
        {
            m_TextBox = new TextBox { BorderStyle = BorderStyle.None, Dock = DockStyle.Fill };
            m_DropButton = new Button { Dock = DockStyle.Right, Width = 17, Text = "▾", FlatStyle = FlatStyle.Flat, TabStop = false };
            m_DropButton.FlatAppearance.BorderSize = 0;
            m_Spin = new VScrollBar { Dock = DockStyle.Right, Width = 15, Minimum = 0, Maximum = 2, LargeChange = 1, SmallChange = 1, Value = 1, Visible = false, TabStop = false };
            Controls.Add(m_TextBox);
            Controls.Add(m_Spin);
            Controls.Add(m_DropButton);
            BorderStyle = BorderStyle.Fixed3D;
            BackColor = SystemColors.Window;
            Size = new Size(100, 20);

            m_Calendar = new DropDownCalendar { Location = new Point(0, 0) };
            m_TodayButton = new Button { Text = "Today", Width = 80 };
            m_NullButton = new Button { Text = "None", Width = 80 };
            m_DropDownPanel = new Panel();
            m_DropDownButtons = new FlowLayoutPanel { FlowDirection = FlowDirection.LeftToRight, Height = 30, Dock = DockStyle.Bottom };
            m_DropDownButtons.Controls.Add(m_TodayButton);
            m_DropDownButtons.Controls.Add(m_NullButton);
            m_DropDownPanel.Controls.Add(m_Calendar);
            m_DropDownPanel.Controls.Add(m_DropDownButtons);
            m_DropDown = new ToolStripDropDown { Padding = Padding.Empty };
            m_DropDownHost = new ToolStripControlHost(m_DropDownPanel) { Margin = Padding.Empty, Padding = Padding.Empty, AutoSize = false };
            m_DropDown.Items.Add(m_DropDownHost);

            m_TextBox.TextChanged += (s, e) => OnTextChanged(e);
            m_TextBox.KeyPress += (s, e) => OnKeyPress(e);
            m_TextBox.KeyDown += TextBoxKeyDown;
            m_DropButton.Click += (s, e) => ShowCalendar();
            m_Spin.Scroll += SpinScroll;
            m_Calendar.DateSelected += (s, e) => { m_DropDown.Close(); SetDate(e.Start.Date + (m_IsNullDate ? TimeSpan.Zero : m_Value.TimeOfDay)); m_TextBox.Focus(); };
            m_TodayButton.Click += (s, e) => { m_DropDown.Close(); SetDate(DateTime.Today + (m_IsNullDate ? TimeSpan.Zero : m_Value.TimeOfDay)); m_TextBox.Focus(); };
            m_NullButton.Click += (s, e) => { m_DropDown.Close(); IsNullDate = true; m_TextBox.Focus(); };

            RefreshText();
        }

        public event EventHandler ValueChanged;

        /// <summary>The text box the date is typed into.</summary>
        public TextBox TextBox { get { return m_TextBox; } }

        public DropDownCalendar DropDownCalendar { get { return m_Calendar; } }

        public override string Text
        {
            get { return m_TextBox == null ? base.Text : m_TextBox.Text; }
            set { if (m_TextBox == null) base.Text = value; else m_TextBox.Text = value; }
        }

        public DateTime Value
        {
            get { return m_Value; }
            set { SetDate(value); }
        }

        public bool IsNullDate
        {
            get { return m_IsNullDate; }
            set
            {
                bool changed = m_IsNullDate != value;
                m_IsNullDate = value;
                RefreshText();
                if (changed) OnValueChanged(EventArgs.Empty);
            }
        }

        public bool Nullable
        {
            get { return m_Nullable; }
            set { m_Nullable = value; m_NullButton.Visible = value || m_ShowNullButton; }
        }

        public string NullButtonText
        {
            get { return m_NullButton.Text; }
            set { m_NullButton.Text = value; }
        }

        public string TodayButtonText
        {
            get { return m_TodayButton.Text; }
            set { m_TodayButton.Text = value; }
        }

        public bool ShowNullButton
        {
            get { return m_ShowNullButton; }
            set { m_ShowNullButton = value; m_NullButton.Visible = value || m_Nullable; }
        }

        public DateTime MinDate
        {
            get { return m_MinDate; }
            set { m_MinDate = value; }
        }

        public DateTime MaxDate
        {
            get { return m_MaxDate; }
            set { m_MaxDate = value; }
        }

        public DateFormat DateFormat
        {
            get { return m_DateFormat; }
            set { m_DateFormat = value; RefreshText(); }
        }

        public string CustomFormat
        {
            get { return m_CustomFormat; }
            set { m_CustomFormat = value ?? ""; RefreshText(); }
        }

        public EditStyle EditStyle { get; set; }

        /// <summary>
        /// Only stored; nothing in this stub reads it, so the control looks the same whatever it is
        /// set to, unlike Janus, where the visual style sets how the control is drawn.
        /// </summary>
        public VisualStyle VisualStyle { get; set; }

        public bool ShowDropDown
        {
            get { return m_ShowDropDown; }
            set { m_ShowDropDown = value; m_DropButton.Visible = value; }
        }

        public bool ShowUpDown
        {
            get { return m_ShowUpDown; }
            set { m_ShowUpDown = value; m_Spin.Visible = value; }
        }

        /// <summary>Takes the typed text over as the date.</summary>
        public void EndEdit()
        {
            string text = m_TextBox.Text.Trim();
            if (text.Length == 0)
            {
                if (m_Nullable) IsNullDate = true;
                else RefreshText();
                return;
            }
            DateTime parsed;
            string format = DisplayFormat();
            if (DateTime.TryParseExact(text, format, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, out parsed))
            {
                // Parts the format does not show are kept from the current date.
                DateTime basis = m_IsNullDate ? DateTime.Today : m_Value;
                if (!HasDatePart(format)) parsed = basis.Date + parsed.TimeOfDay;
                else if (!HasTimePart(format)) parsed = parsed.Date + basis.TimeOfDay;
            }
            else if (!DateTime.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, out parsed))
            {
                RefreshText();
                return;
            }
            if (parsed < m_MinDate || parsed > m_MaxDate)
            {
                RefreshText();
                return;
            }
            SetDate(parsed);
        }

        protected virtual void OnValueChanged(EventArgs e)
        {
            ValueChanged?.Invoke(this, e);
        }

        protected override void OnLeave(EventArgs e)
        {
            base.OnLeave(e);
            EndEdit();
        }

        protected override void OnGotFocus(EventArgs e)
        {
            base.OnGotFocus(e);
            m_TextBox.Focus();
        }

        protected override void OnBackColorChanged(EventArgs e)
        {
            base.OnBackColorChanged(e);
            m_TextBox.BackColor = BackColor;
        }

        private void SetDate(DateTime value)
        {
            bool changed = m_IsNullDate || m_Value != value;
            m_Value = value;
            m_IsNullDate = false;
            if (changed) OnValueChanged(EventArgs.Empty);
            RefreshText();
        }

        private string DisplayFormat()
        {
            DateTimeFormatInfo info = CultureInfo.CurrentCulture.DateTimeFormat;
            switch (m_DateFormat)
            {
                case DateFormat.Time:
                    return info.ShortTimePattern;
                case DateFormat.Custom:
                    return m_CustomFormat.Length > 0 ? m_CustomFormat : info.ShortDatePattern;
                default:
                    return info.ShortDatePattern;
            }
        }

        private static bool HasDatePart(string format)
        {
            return format.IndexOfAny(new[] { 'd', 'M', 'y' }) >= 0;
        }

        private static bool HasTimePart(string format)
        {
            return format.IndexOfAny(new[] { 'H', 'h', 'm', 's' }) >= 0;
        }

        private void RefreshText()
        {
            string text = m_IsNullDate ? "" : m_Value.ToString(DisplayFormat(), CultureInfo.CurrentCulture);
            if (m_TextBox.Text != text) m_TextBox.Text = text;
        }

        private void ShowCalendar()
        {
            if (!Enabled) return;
            EndEdit();
            DateTime min = m_MinDate < DateTimePicker.MinimumDateTime ? DateTimePicker.MinimumDateTime : m_MinDate;
            DateTime max = m_MaxDate > DateTimePicker.MaximumDateTime ? DateTimePicker.MaximumDateTime : m_MaxDate;
            m_Calendar.MinDate = min <= max ? min : max;
            m_Calendar.MaxDate = max;
            DateTime shown = m_IsNullDate ? DateTime.Today : m_Value.Date;
            if (shown < m_Calendar.MinDate) shown = m_Calendar.MinDate;
            if (shown > m_Calendar.MaxDate) shown = m_Calendar.MaxDate;
            m_Calendar.SetDate(shown);
            m_Calendar.Location = new Point(0, 0);
            m_DropDownPanel.Size = new Size(Math.Max(m_Calendar.Width, 170), m_Calendar.Height + m_DropDownButtons.Height);
            m_DropDownHost.Size = m_DropDownPanel.Size;
            m_DropDown.Show(this, new Point(0, Height));
        }

        private void TextBoxKeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Enter)
            {
                EndEdit();
            }
            else if ((e.KeyCode == Keys.Down && e.Alt) || e.KeyCode == Keys.F4)
            {
                if (m_ShowDropDown) ShowCalendar();
                e.Handled = true;
            }
            else if (e.KeyCode == Keys.Up || e.KeyCode == Keys.Down)
            {
                Spin(e.KeyCode == Keys.Up ? 1 : -1);
                e.Handled = true;
            }
        }

        private void SpinScroll(object sender, ScrollEventArgs e)
        {
            if (e.Type == ScrollEventType.SmallDecrement) Spin(1);
            else if (e.Type == ScrollEventType.SmallIncrement) Spin(-1);
            m_Spin.Value = 1;
            e.NewValue = 1;
        }

        /// <summary>Steps the date part the caret stands in (the last part when it stands at the end).</summary>
        private void Spin(int step)
        {
            if (!Enabled || m_TextBox.ReadOnly) return;
            EndEdit();
            DateTime value = m_IsNullDate ? DateTime.Today : m_Value;
            string format = DisplayFormat();
            int caret = m_TextBox.SelectionStart;
            char part = ' ';
            for (int i = Math.Min(caret, format.Length - 1); i >= 0; i--)
            {
                if (char.IsLetter(format[i])) { part = format[i]; break; }
            }
            if (part == ' ' && format.Length > 0) part = format[format.Length - 1];
            switch (part)
            {
                case 'y': value = value.AddYears(step); break;
                case 'M': value = value.AddMonths(step); break;
                case 'H': case 'h': value = value.AddHours(step); break;
                case 'm': value = value.AddMinutes(step); break;
                case 's': value = value.AddSeconds(step); break;
                default: value = value.AddDays(step); break;
            }
            if (value < m_MinDate || value > m_MaxDate) return;
            SetDate(value);
            m_TextBox.SelectionStart = Math.Min(caret, m_TextBox.Text.Length);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) m_DropDown.Dispose();
            base.Dispose(disposing);
        }
    }
}
