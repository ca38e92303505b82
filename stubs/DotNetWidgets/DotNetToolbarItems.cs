// Stand-in for the DotNetWidgets toolbar items (button, label, text box, combo box), built on
// WinForms' ToolStrip items.
using System.Drawing;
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
        private int m_ControlWidth = 100;

        public int ControlWidth
        {
            get { return m_ControlWidth; }
            set { m_ControlWidth = value; Width = value; }
        }

        /// <summary>The box keeps its ControlWidth: Mono sizes a text box item to its text, none
        /// for an empty one, when it is laid out again after being hidden.</summary>
        public override Size GetPreferredSize(Size constrainingSize)
        {
            return new Size(m_ControlWidth, base.GetPreferredSize(constrainingSize).Height);
        }

        /// <summary>The visibility set. Mono lays the toolbar out again only for its buttons, so a
        /// text box shown again would stay off it.</summary>
        public new bool Visible
        {
            get { return Available; }
            set { Available = value; Owner?.PerformLayout(); }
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
