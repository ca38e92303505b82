// Stand-in for DataDynamics.ActiveReports.Viewer (Viewer, its view settings, DisplayUnits,
// ViewType) and DataDynamics.ActiveReports.Toolbar (Toolbar, Tool, Button, Separator,
// ButtonStyle, ToolClickEventArgs): a control that shows a document's pages one at a time,
// with a tool bar (contents, print, page and zoom tools, plus the caller's own tools), and a
// contents list of the pages.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DataDynamics.ActiveReports.Toolbar;

namespace DataDynamics.ActiveReports.Toolbar
{
    public enum ButtonStyle
    {
        Text,
        Icon,
        TextAndIcon,
    }

    /// <summary>One entry of the viewer's tool bar; Id tells the tools apart in ToolClick.</summary>
    public abstract class Tool
    {
        private string m_Caption = "";
        private bool m_Visible = true;
        private bool m_Enabled = true;
        private string m_ToolTip = "";

        internal ToolsCollection Owner { get; set; }

        public int Id { get; set; }

        public string Caption { get { return m_Caption; } set { m_Caption = value ?? ""; Changed(); } }
        public string ToolTip { get { return m_ToolTip; } set { m_ToolTip = value ?? ""; Changed(); } }
        public bool Visible { get { return m_Visible; } set { m_Visible = value; Changed(); } }
        public bool Enabled { get { return m_Enabled; } set { m_Enabled = value; Changed(); } }

        private void Changed()
        {
            Owner?.Changed();
        }

        internal abstract ToolStripItem CreateItem();
    }

    public class Button : Tool
    {
        /// <summary>
        /// The style is stored only: every button of this stub's tool bar shows its caption,
        /// whatever style is set.
        /// </summary>
        public ButtonStyle ButtonStyle { get; set; } = ButtonStyle.Text;

        /// <summary>Kept only: the stand-in's tool bar shows captions, no icons.</summary>
        public int ImageIndex { get; set; } = -1;

        internal override ToolStripItem CreateItem()
        {
            return new ToolStripButton(Caption) { ToolTipText = ToolTip, Enabled = Enabled };
        }
    }

    public class Separator : Tool
    {
        internal override ToolStripItem CreateItem()
        {
            return new ToolStripSeparator();
        }
    }

    public class ToolsCollection : System.Collections.ObjectModel.Collection<Tool>
    {
        internal event EventHandler ToolsChanged;

        internal void Changed()
        {
            ToolsChanged?.Invoke(this, EventArgs.Empty);
        }

        protected override void InsertItem(int index, Tool item)
        {
            base.InsertItem(index, item);
            item.Owner = this;
            Changed();
        }

        protected override void RemoveItem(int index)
        {
            this[index].Owner = null;
            base.RemoveItem(index);
            Changed();
        }

        protected override void SetItem(int index, Tool item)
        {
            base.SetItem(index, item);
            item.Owner = this;
            Changed();
        }
    }

    public class ToolClickEventArgs : EventArgs
    {
        public ToolClickEventArgs(Tool tool) { Tool = tool; }

        public Tool Tool { get; }
    }

    public delegate void ToolClickEventHandler(object sender, ToolClickEventArgs e);

    /// <summary>The viewer's tool bar: its tools and its font.</summary>
    public class Toolbar
    {
        private readonly ToolStrip m_Strip;

        internal Toolbar(ToolStrip strip)
        {
            m_Strip = strip;
        }

        public ToolsCollection Tools { get; } = new ToolsCollection();

        public Font Font
        {
            get { return m_Strip.Font; }
            set { m_Strip.Font = value; }
        }

        public bool Visible
        {
            get { return m_Strip.Visible; }
            set { m_Strip.Visible = value; }
        }
    }
}

namespace DataDynamics.ActiveReports.Viewer
{
    public enum DisplayUnits
    {
        Classic = 0,
        Metric = 1,
    }

    public enum ViewType
    {
        Normal = 0,
    }

    /// <summary>What the viewer shows: the current page and the zoom.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class ReportView
    {
        private readonly Viewer m_Viewer;
        private int m_CurrentPage;
        private float m_Zoom = 1f;

        internal ReportView(Viewer viewer) { m_Viewer = viewer; }

        /// <summary>The page shown, counted from 0.</summary>
        public int CurrentPage
        {
            get { return m_CurrentPage; }
            set { m_CurrentPage = value; m_Viewer.ShowPage(); }
        }

        public float Zoom
        {
            get { return m_Zoom; }
            set { m_Zoom = Math.Max(0.1f, Math.Min(4f, value)); m_Viewer.ShowPage(); }
        }

        /// <summary>Kept only: the stand-in's viewer has no ruler.</summary>
        public DisplayUnits DisplayUnits { get; set; } = DisplayUnits.Metric;

        /// <summary>Kept only: the stand-in shows one page at a time.</summary>
        public int MultiplePageCols { get; set; } = 3;
        public int MultiplePageRows { get; set; } = 2;
        /// <summary>
        /// Stored only: whatever view type is set, the page view stays at one page at a time.
        /// </summary>
        public ViewType ViewType { get; set; } = ViewType.Normal;
    }

    /// <summary>The list of pages beside the page view.</summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class TableOfContents
    {
        private readonly Viewer m_Viewer;

        internal TableOfContents(Viewer viewer) { m_Viewer = viewer; }

        public string Text { get; set; } = "";

        public int Width
        {
            get { return m_Viewer.ContentsPanel.Width; }
            set { m_Viewer.ContentsPanel.Width = value; }
        }

        public bool Visible
        {
            get { return m_Viewer.ContentsPanel.Visible; }
            set { m_Viewer.ContentsPanel.Visible = value; }
        }
    }

    public class Viewer : UserControl
    {
        private const int ContentsId = 1, PrintId = 2, PreviousId = 3, NextId = 4, ZoomInId = 5, ZoomOutId = 6;

        private readonly ToolStrip m_Strip = new ToolStrip();
        private readonly Panel m_PagePanel = new Panel();
        private readonly PictureBox m_Picture = new PictureBox();
        private readonly ListBox m_Contents = new ListBox();
        private readonly ToolStripLabel m_PageLabel = new ToolStripLabel();
        private DataDynamics.ActiveReports.Document.Document m_Document;

        public Viewer()
        {
            m_PagePanel.Dock = DockStyle.Fill;
            m_PagePanel.AutoScroll = true;
            m_PagePanel.BackColor = SystemColors.AppWorkspace;
            m_Picture.SizeMode = PictureBoxSizeMode.AutoSize;
            m_Picture.Location = new Point(10, 10);
            m_PagePanel.Controls.Add(m_Picture);
            m_Contents.Dock = DockStyle.Left;
            m_Contents.Width = 200;
            m_Contents.Visible = false;
            m_Contents.SelectedIndexChanged += (s, e) =>
            {
                if (m_Contents.SelectedIndex >= 0 && m_Contents.SelectedIndex != ReportViewer.CurrentPage)
                    ReportViewer.CurrentPage = m_Contents.SelectedIndex;
            };
            Controls.Add(m_PagePanel);
            Controls.Add(m_Contents);
            Controls.Add(m_Strip);

            ReportViewer = new ReportView(this);
            TableOfContents = new TableOfContents(this);
            Toolbar = new DataDynamics.ActiveReports.Toolbar.Toolbar(m_Strip);
            var tools = Toolbar.Tools;
            tools.Add(new DataDynamics.ActiveReports.Toolbar.Button { Id = ContentsId, Caption = "Inhalt", ToolTip = "Inhaltsverzeichnis ein-/ausblenden" });
            tools.Add(new Separator());
            tools.Add(new DataDynamics.ActiveReports.Toolbar.Button { Id = PrintId, Caption = "Drucken...", ToolTip = "Drucken" });
            tools.Add(new Separator());
            tools.Add(new DataDynamics.ActiveReports.Toolbar.Button { Id = PreviousId, Caption = "<", ToolTip = "Vorherige Seite" });
            tools.Add(new DataDynamics.ActiveReports.Toolbar.Button { Id = NextId, Caption = ">", ToolTip = "Nächste Seite" });
            tools.Add(new Separator());
            tools.Add(new DataDynamics.ActiveReports.Toolbar.Button { Id = ZoomInId, Caption = "+", ToolTip = "Vergrößern" });
            tools.Add(new DataDynamics.ActiveReports.Toolbar.Button { Id = ZoomOutId, Caption = "-", ToolTip = "Verkleinern" });
            tools.ToolsChanged += (s, e) => BuildToolbar();
            BuildToolbar();
        }

        /// <summary>Raised for every tool clicked, after the viewer's own action for its tools.</summary>
        public event ToolClickEventHandler ToolClick;

        public DataDynamics.ActiveReports.Toolbar.Toolbar Toolbar { get; }

        public ReportView ReportViewer { get; }

        public TableOfContents TableOfContents { get; }

        /// <summary>Kept only: the stand-in shows no document tabs.</summary>
        public int TabTitleLength { get; set; }

        internal ListBox ContentsPanel { get { return m_Contents; } }

        /// <summary>The document whose pages are shown; setting it shows the first page.</summary>
        public DataDynamics.ActiveReports.Document.Document Document
        {
            get { return m_Document; }
            set
            {
                m_Document = value;
                m_Contents.Items.Clear();
                if (value != null)
                    for (int i = 0; i < value.Pages.Count; i++) m_Contents.Items.Add("Seite " + (i + 1));
                ReportViewer.CurrentPage = 0;
            }
        }

        private void BuildToolbar()
        {
            m_Strip.Items.Clear();
            foreach (var tool in Toolbar.Tools)
            {
                if (!tool.Visible) continue;
                var item = tool.CreateItem();
                var clicked = tool;
                item.Click += (s, e) => OnToolClick(clicked);
                m_Strip.Items.Add(item);
            }
            m_Strip.Items.Add(m_PageLabel);
        }

        private void OnToolClick(Tool tool)
        {
            switch (tool.Id)
            {
                case ContentsId: m_Contents.Visible = !m_Contents.Visible; break;
                case PrintId: if (m_Document != null) m_Document.Print(true, true); break;
                case PreviousId: ReportViewer.CurrentPage--; break;
                case NextId: ReportViewer.CurrentPage++; break;
                case ZoomInId: ReportViewer.Zoom *= 1.25f; break;
                case ZoomOutId: ReportViewer.Zoom /= 1.25f; break;
            }
            ToolClick?.Invoke(this, new ToolClickEventArgs(tool));
        }

        internal void ShowPage()
        {
            if (ReportViewer == null) return;
            int count = m_Document == null ? 0 : m_Document.Pages.Count;
            var old = m_Picture.Image;
            if (count == 0)
            {
                m_Picture.Image = null;
                m_PageLabel.Text = "";
            }
            else
            {
                int page = Math.Max(0, Math.Min(count - 1, ReportViewer.CurrentPage));
                if (page != ReportViewer.CurrentPage)
                {
                    ReportViewer.CurrentPage = page;
                    return;
                }
                m_Picture.Image = m_Document.Pages[page].Render(ReportViewer.Zoom);
                m_PageLabel.Text = "Seite " + (page + 1) + " von " + count;
                if (m_Contents.SelectedIndex != page) m_Contents.SelectedIndex = page;
            }
            old?.Dispose();
        }
    }
}
