// Stand-in for DotNetWidgets.DotNetToolbar (DotNetWidgets toolbar), built on WinForms' ToolStrip.
using System;
using System.Collections;
using System.Windows.Forms;

namespace DotNetWidgets
{
    /// <summary>Toolbar whose items are added through Buttons; any item clicked raises ButtonClick with that item.</summary>
    public class DotNetToolbar : ToolStrip
    {
        private readonly DotNetToolbarItemCollection m_Buttons;

        public DotNetToolbar()
        {
            m_Buttons = new DotNetToolbarItemCollection(this);
            GripStyle = ToolStripGripStyle.Hidden;
            // In the font of the other controls: Mono's tool strips take a larger one, in which a
            // toolbar's items no longer fit its window.
            Font = Control.DefaultFont;
        }

        public DotNetToolbarItemCollection Buttons { get { return m_Buttons; } }

        /// <summary>Context menu source of the original; the callers only set it to Nothing.</summary>
        public object MenuProvider { get; set; }

        public event EventHandler<DotNetToolbarItemClickEventArgs> ButtonClick;

        internal void OnButtonClick(object sender, EventArgs e)
        {
            ButtonClick?.Invoke(this, new DotNetToolbarItemClickEventArgs((ToolStripItem)sender));
        }

        /// <summary>Puts a separator before an item that begins a group, or takes it away.</summary>
        internal static void SetGroupSeparator(ToolStripItem item, bool beginGroup)
        {
            ToolStrip owner = item.Owner;
            if (owner == null) return;
            int index = owner.Items.IndexOf(item);
            if (index < 0) return;
            bool hasSeparator = index > 0 && owner.Items[index - 1] is GroupSeparator;
            if (beginGroup && !hasSeparator)
                owner.Items.Insert(index, new GroupSeparator());
            else if (!beginGroup && hasSeparator)
                owner.Items.RemoveAt(index - 1);
        }

        internal sealed class GroupSeparator : ToolStripSeparator { }
    }

    /// <summary>The toolbar's Buttons: adds each item to the ToolStrip's Items and takes it out again.</summary>
    public class DotNetToolbarItemCollection : IEnumerable
    {
        private readonly DotNetToolbar m_Owner;
        private readonly ArrayList m_Items = new ArrayList();

        internal DotNetToolbarItemCollection(DotNetToolbar owner) { m_Owner = owner; }

        public int Count { get { return m_Items.Count; } }

        public ToolStripItem this[int index] { get { return (ToolStripItem)m_Items[index]; } }

        public void Add(ToolStripItem item)
        {
            m_Items.Add(item);
            m_Owner.Items.Add(item);
            item.Click += m_Owner.OnButtonClick;
            if (item is IDotNetToolbarItem grouped && grouped.BeginGroup)
                DotNetToolbar.SetGroupSeparator(item, true);
        }

        public void Remove(ToolStripItem item)
        {
            if (item is IDotNetToolbarItem grouped && grouped.BeginGroup)
                DotNetToolbar.SetGroupSeparator(item, false);
            m_Items.Remove(item);
            m_Owner.Items.Remove(item);
            item.Click -= m_Owner.OnButtonClick;
        }

        public IEnumerator GetEnumerator() { return m_Items.GetEnumerator(); }
    }

    internal interface IDotNetToolbarItem
    {
        bool BeginGroup { get; }
    }

    /// <summary>Arguments of DotNetToolbar.ButtonClick: the item clicked.</summary>
    public class DotNetToolbarItemClickEventArgs : EventArgs
    {
        public DotNetToolbarItemClickEventArgs(ToolStripItem button) { Button = button; }

        public ToolStripItem Button { get; }
    }
}
