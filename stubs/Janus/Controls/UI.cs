// Stand-in for Janus.Windows.UI (the Appearance enum and the Tab control UITab/UITabPage),
// built on WinForms' TabControl and TabPage.
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;

namespace Janus.Windows.UI
{
    public enum Appearance
    {
        Normal,
        FlatBorderless
    }
}

namespace Janus.Windows.UI.Tab
{
    public class UITabPage : TabPage
    {
    }

    /// <summary>Tab control; a page already added through Controls is not added twice by TabPages.AddRange.</summary>
    public class UITab : TabControl, ISupportInitialize
    {
        private readonly UITabPageCollection m_TabPages;

        public UITab()
        {
            m_TabPages = new UITabPageCollection(this);
        }

        public new UITabPageCollection TabPages { get { return m_TabPages; } }

        public void BeginInit() { }

        public void EndInit() { }

        public class UITabPageCollection : IEnumerable
        {
            private readonly UITab m_Owner;

            internal UITabPageCollection(UITab owner) { m_Owner = owner; }

            private TabControl.TabPageCollection Pages { get { return ((TabControl)m_Owner).TabPages; } }

            public int Count { get { return Pages.Count; } }

            public UITabPage this[int index] { get { return (UITabPage)Pages[index]; } }

            public void Add(UITabPage page)
            {
                if (!Pages.Contains(page)) Pages.Add(page);
            }

            public void AddRange(UITabPage[] pages)
            {
                foreach (UITabPage page in pages) Add(page);
            }

            public void Remove(UITabPage page) { Pages.Remove(page); }

            public bool Contains(UITabPage page) { return Pages.Contains(page); }

            public IEnumerator GetEnumerator() { return Pages.GetEnumerator(); }
        }
    }
}
