// Stand-in for Janus.Windows.ButtonBar (an Outlook-style shortcut bar with groups of items),
// drawn on a WinForms Control.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Janus.Windows.ButtonBar
{
    /// <summary>
    /// ItemAppearance and SelectionArea hold one value each here, only the one the callers set; the
    /// library's enums offer more.
    /// </summary>
    public enum ItemAppearance
    {
        Flat
    }

    public enum SelectionArea
    {
        Image
    }

    public class ButtonBarItem
    {
        public ButtonBarItem(string text, int imageIndex, int smallImageIndex)
        {
            Text = text;
            ImageIndex = imageIndex;
            SmallImageIndex = smallImageIndex;
        }

        public string Text { get; set; }

        public string Key { get; set; }

        public object Tag { get; set; }

        /// <summary>Index into the bar's LargeImageList.</summary>
        public int ImageIndex { get; set; }

        public int SmallImageIndex { get; set; }

        /// <summary>Where the item was last drawn, in the bar's client coordinates.</summary>
        public Rectangle Bounds { get; internal set; }
    }

    public class ButtonBarItemCollection : CollectionBase
    {
        private readonly ButtonBarGroup m_Group;

        internal ButtonBarItemCollection(ButtonBarGroup group) { m_Group = group; }

        public ButtonBarItem this[int index] { get { return (ButtonBarItem)List[index]; } }

        public int Add(ButtonBarItem item) { return List.Add(item); }

        public void Remove(ButtonBarItem item) { List.Remove(item); }

        public bool Contains(ButtonBarItem item) { return List.Contains(item); }

        protected override void OnClearComplete() { m_Group.Changed(); }

        protected override void OnInsertComplete(int index, object value) { m_Group.Changed(); }

        protected override void OnRemoveComplete(int index, object value) { m_Group.Changed(); }
    }

    public class ButtonBarGroup
    {
        public ButtonBarGroup(string text)
        {
            Text = text;
            Items = new ButtonBarItemCollection(this);
        }

        public string Text { get; set; }

        public string Key { get; set; }

        public ButtonBarItemCollection Items { get; }

        internal ButtonBar Owner { get; set; }

        internal Rectangle HeaderBounds { get; set; }

        internal void Changed() { Owner?.Invalidate(); }
    }

    public class ButtonBarGroupCollection : CollectionBase
    {
        private readonly ButtonBar m_Owner;

        internal ButtonBarGroupCollection(ButtonBar owner) { m_Owner = owner; }

        public ButtonBarGroup this[int index] { get { return (ButtonBarGroup)List[index]; } }

        public int Add(ButtonBarGroup group) { return List.Add(group); }

        public int IndexOf(ButtonBarGroup group) { return List.IndexOf(group); }

        protected override void OnInsertComplete(int index, object value)
        {
            ((ButtonBarGroup)value).Owner = m_Owner;
            m_Owner.GroupsChanged();
        }

        protected override void OnRemoveComplete(int index, object value)
        {
            ((ButtonBarGroup)value).Owner = null;
            m_Owner.GroupsChanged();
        }

        protected override void OnClear()
        {
            foreach (ButtonBarGroup group in InnerList) group.Owner = null;
        }

        protected override void OnClearComplete() { m_Owner.GroupsChanged(); }
    }

    public class ItemEventArgs : EventArgs
    {
        public ItemEventArgs(ButtonBarItem item) { Item = item; }

        public ButtonBarItem Item { get; }
    }

    /// <summary>
    /// Group headers stacked top to bottom; the items of the selected group are shown below its
    /// header with their large image and text. Clicking a header opens that group, clicking an item
    /// raises ItemClick; the mouse wheel scrolls long item lists.
    /// </summary>
    public class ButtonBar : Control, ISupportInitialize
    {
        private const int HeaderHeight = 22;
        private const int ImageSize = 32;

        private readonly ButtonBarGroupCollection m_Groups;
        private ButtonBarGroup m_SelectedGroup;
        private ButtonBarItem m_HoverItem;
        private int m_ScrollOffset;

        public ButtonBar()
        {
            m_Groups = new ButtonBarGroupCollection(this);
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
            BackColor = SystemColors.AppWorkspace;
        }

        public event EventHandler<ItemEventArgs> ItemClick;

        public ButtonBarGroupCollection Groups { get { return m_Groups; } }

        public ButtonBarGroup SelectedGroup
        {
            get { return m_SelectedGroup; }
            set
            {
                m_SelectedGroup = value;
                m_ScrollOffset = 0;
                Invalidate();
            }
        }

        public ImageList LargeImageList { get; set; }

        public ImageList SmallImageList { get; set; }

        /// <summary>
        /// DropLineColor, ItemAppearance, KeepSelection, SelectionArea and SmallImageList are only
        /// stored in this stub and nothing reads them, so drawing and clicking ignore them, whereas
        /// in the library's bar they take effect.
        /// </summary>
        public Color DropLineColor { get; set; } = Color.Black;

        public ItemAppearance ItemAppearance { get; set; }

        public bool KeepSelection { get; set; }

        public SelectionArea SelectionArea { get; set; }

        public bool ShadowOnHover { get; set; }

        /// <summary>The item of the selected group at the point, or Nothing.</summary>
        public ButtonBarItem GetItemFromPoint(int x, int y)
        {
            if (m_SelectedGroup == null) return null;
            LayoutBar();
            foreach (ButtonBarItem item in m_SelectedGroup.Items)
            {
                if (item.Bounds.Contains(x, y)) return item;
            }
            return null;
        }

        public void BeginInit() { }

        public void EndInit() { }

        internal void GroupsChanged()
        {
            if (m_SelectedGroup == null || m_Groups.IndexOf(m_SelectedGroup) < 0)
                m_SelectedGroup = m_Groups.Count > 0 ? m_Groups[0] : null;
            Invalidate();
        }

        protected virtual void OnItemClick(ItemEventArgs e)
        {
            ItemClick?.Invoke(this, e);
        }

        private int ItemHeight
        {
            get { return ImageSize + 3 + 2 * Font.Height + 6; }
        }

        /// <summary>Places group headers and the selected group's items.</summary>
        private void LayoutBar()
        {
            int count = m_Groups.Count;
            int selected = m_SelectedGroup == null ? -1 : m_Groups.IndexOf(m_SelectedGroup);
            int top = 0;
            for (int i = 0; i <= selected; i++)
            {
                m_Groups[i].HeaderBounds = new Rectangle(0, top, ClientSize.Width, HeaderHeight);
                top += HeaderHeight;
            }
            int bottom = ClientSize.Height - (count - selected - 1) * HeaderHeight;
            for (int i = selected + 1; i < count; i++)
            {
                m_Groups[i].HeaderBounds = new Rectangle(0, bottom + (i - selected - 1) * HeaderHeight, ClientSize.Width, HeaderHeight);
            }
            if (m_SelectedGroup == null) return;
            int y = top + 4 - m_ScrollOffset;
            foreach (ButtonBarItem item in m_SelectedGroup.Items)
            {
                item.Bounds = new Rectangle(0, y, ClientSize.Width, ItemHeight);
                y += ItemHeight;
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            LayoutBar();
            Graphics g = e.Graphics;
            using (var headerBrush = new SolidBrush(SystemColors.Control))
            using (var textBrush = new SolidBrush(ForeColor))
            {
                int itemsTop = 0;
                int itemsBottom = ClientSize.Height;
                foreach (ButtonBarGroup group in m_Groups)
                {
                    if (group == m_SelectedGroup) itemsTop = group.HeaderBounds.Bottom;
                }
                bool below = false;
                foreach (ButtonBarGroup group in m_Groups)
                {
                    if (below) { itemsBottom = Math.Min(itemsBottom, group.HeaderBounds.Top); }
                    if (group == m_SelectedGroup) below = true;
                }
                if (m_SelectedGroup != null)
                {
                    g.SetClip(new Rectangle(0, itemsTop, ClientSize.Width, Math.Max(0, itemsBottom - itemsTop)));
                    var format = new StringFormat { Alignment = StringAlignment.Center, Trimming = StringTrimming.EllipsisWord };
                    foreach (ButtonBarItem item in m_SelectedGroup.Items)
                    {
                        Rectangle r = item.Bounds;
                        var imageRect = new Rectangle(r.Left + (r.Width - ImageSize) / 2, r.Top + 2, ImageSize, ImageSize);
                        if (item == m_HoverItem && ShadowOnHover)
                        {
                            Rectangle hover = imageRect;
                            hover.Inflate(2, 2);
                            ControlPaint.DrawBorder3D(g, hover, Border3DStyle.RaisedInner);
                        }
                        if (LargeImageList != null && item.ImageIndex >= 0 && item.ImageIndex < LargeImageList.Images.Count)
                            g.DrawImage(LargeImageList.Images[item.ImageIndex], imageRect);
                        var textRect = new RectangleF(r.Left + 2, r.Top + ImageSize + 3, r.Width - 4, 2 * Font.Height);
                        g.DrawString(item.Text ?? "", Font, textBrush, textRect, format);
                    }
                    g.ResetClip();
                }
                foreach (ButtonBarGroup group in m_Groups)
                {
                    Rectangle r = group.HeaderBounds;
                    g.FillRectangle(headerBrush, r);
                    ControlPaint.DrawBorder3D(g, r, Border3DStyle.Raised);
                    TextRenderer.DrawText(g, group.Text ?? "", Font, r, SystemColors.ControlText, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
                }
            }
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            ButtonBarItem hover = GetItemFromPoint(e.X, e.Y);
            if (hover != m_HoverItem)
            {
                m_HoverItem = hover;
                Invalidate();
            }
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);
            m_HoverItem = null;
            Invalidate();
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            if (m_SelectedGroup == null) return;
            int total = m_SelectedGroup.Items.Count * ItemHeight;
            int visible = ClientSize.Height - m_Groups.Count * HeaderHeight;
            m_ScrollOffset = Math.Max(0, Math.Min(Math.Max(0, total - visible), m_ScrollOffset - Math.Sign(e.Delta) * ItemHeight));
            Invalidate();
        }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            base.OnMouseClick(e);
            if (e.Button != MouseButtons.Left) return;
            LayoutBar();
            foreach (ButtonBarGroup group in m_Groups)
            {
                if (group.HeaderBounds.Contains(e.Location))
                {
                    SelectedGroup = group;
                    return;
                }
            }
            ButtonBarItem item = GetItemFromPoint(e.X, e.Y);
            if (item != null) OnItemClick(new ItemEventArgs(item));
        }
    }
}
