// Stand-in for Janus.Windows.EditControls (UIButton, UICheckBox, UIRadioButton, UIGroupBox,
// UIComboBox), built on the WinForms controls of the same kind.
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.EditControls
{
    public enum ComboStyle
    {
        Combo,
        DropDownList
    }

    public class UIButton : Button
    {
        private Janus.Windows.UI.Appearance m_Appearance = Janus.Windows.UI.Appearance.Normal;

        public Janus.Windows.UI.Appearance Appearance
        {
            get { return m_Appearance; }
            set
            {
                m_Appearance = value;
                if (value == Janus.Windows.UI.Appearance.FlatBorderless)
                {
                    FlatStyle = FlatStyle.Flat;
                    FlatAppearance.BorderSize = 0;
                }
                else
                {
                    FlatStyle = FlatStyle.Standard;
                    FlatAppearance.BorderSize = 1;
                }
            }
        }

        public Color FlatBorderColor
        {
            get { return FlatAppearance.BorderColor; }
            set { FlatAppearance.BorderColor = value; }
        }
    }

    public class UICheckBox : CheckBox
    {
    }

    public class UIRadioButton : RadioButton
    {
    }

    public class UIGroupBox : GroupBox, ISupportInitialize
    {
        public void BeginInit() { }

        public void EndInit() { }
    }

    /// <summary>Entry of a UIComboBox; shows its text.</summary>
    public class UIComboBoxItem
    {
        public UIComboBoxItem(string text) { Text = text; }

        public string Text { get; set; }

        public override string ToString() { return Text; }
    }

    public class UIComboBox : ComboBox
    {
        public ComboStyle ComboStyle
        {
            get { return DropDownStyle == ComboBoxStyle.DropDownList ? ComboStyle.DropDownList : ComboStyle.Combo; }
            set { DropDownStyle = value == ComboStyle.DropDownList ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown; }
        }
    }
}
