// Stand-in for the DotNetWidgets toolbar items (button, label, text box, combo box), built on
// WinForms' ToolStrip items.
using System.Windows.Forms;

namespace DotNetWidgets
{
    /// <summary>Toolbar button. ImageIndex is kept as set, also when the image list holds fewer images,
    /// because the callers use it as the command number.</summary>
    public class DotNetToolbarButtonItem : ToolStripButton, IDotNetToolbarItem
    {
        private int m_ImageIndex = -1;
        private bool m_BeginGroup;

        public new int ImageIndex
        {
            get { return m_ImageIndex; }
            set { m_ImageIndex = value; base.ImageIndex = value; }
        }

        public bool BeginGroup
        {
            get { return m_BeginGroup; }
            set { m_BeginGroup = value; DotNetToolbar.SetGroupSeparator(this, value); }
        }

        /// <summary>The visibility set, not whether the toolbar is shown at the moment.</summary>
        public new bool Visible
        {
            get { return Available; }
            set { Available = value; }
        }
    }

    public class DotNetToolbarLabelItem : ToolStripLabel
    {
        public new bool Visible
        {
            get { return Available; }
            set { Available = value; }
        }
    }

    public class DotNetToolbarTextBoxItem : ToolStripTextBox
    {
        public int ControlWidth
        {
            get { return Width; }
            set { Width = value; }
        }

        public new bool Visible
        {
            get { return Available; }
            set { Available = value; }
        }
    }

    public class DotNetToolbarComboBoxItem : ToolStripComboBox, IDotNetToolbarItem
    {
        private bool m_BeginGroup;

        public int ControlWidth
        {
            get { return Width; }
            set { Width = value; }
        }

        public bool BeginGroup
        {
            get { return m_BeginGroup; }
            set { m_BeginGroup = value; DotNetToolbar.SetGroupSeparator(this, value); }
        }
    }
}
