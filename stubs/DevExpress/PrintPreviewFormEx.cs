// Stand-in for DevExpress.XtraPrinting.Preview (PrintPreviewFormEx, PrintBarManager): a preview
// window that shows the link's pages (drawn with System.Drawing, so it needs no printer) with a
// tool bar of the printing system's visible commands, its texts taken from the active
// PreviewLocalizer and BarLocalizer.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;
using DevExpress.XtraBars.Localization;
using DevExpress.XtraPrinting.Localization;

namespace DevExpress.XtraPrinting.Preview
{
    /// <summary>Settings of the preview's tool bar.</summary>
    public class PrintBarManager
    {
        private readonly ToolStrip m_Bar;

        internal PrintBarManager(ToolStrip bar) { m_Bar = bar; }

        /// <summary>Whether the user may rearrange the tool bar's buttons (Alt+drag).</summary>
        public bool AllowCustomization
        {
            get { return m_Bar.AllowItemReorder; }
            set { m_Bar.AllowItemReorder = value; }
        }

        /// <summary>Whether the tool bar shows its grip.</summary>
        public bool AllowMoveBarOnToolbar
        {
            get { return m_Bar.GripStyle == ToolStripGripStyle.Visible; }
            set { m_Bar.GripStyle = value ? ToolStripGripStyle.Visible : ToolStripGripStyle.Hidden; }
        }

        /// <summary>Kept only: the stand-in's bar has no quick-customize menu.</summary>
        public bool AllowQuickCustomization { get; set; }

        /// <summary>Kept only: the stand-in saves no bar layout.</summary>
        public bool AutoSaveInRegistry { get; set; }
    }

    public class PrintPreviewFormEx : Form
    {
        private readonly PrintingSystem m_PrintingSystem;
        private readonly ToolStrip m_Bar = new ToolStrip();
        private readonly Panel m_View = new Panel();
        private readonly PictureBox m_Picture = new PictureBox();
        private readonly ToolStripLabel m_PageLabel = new ToolStripLabel();
        private PrintableComponentLink m_Link;
        private PrintDocument m_Document;
        private List<Bitmap> m_Pages = new List<Bitmap>();
        private int m_Page;
        private float m_Zoom = 1f;

        internal PrintPreviewFormEx(PrintingSystem printingSystem)
        {
            m_PrintingSystem = printingSystem;
            PrintBarManager = new PrintBarManager(m_Bar);
            Width = 800;
            Height = 700;
            StartPosition = FormStartPosition.CenterScreen;
            m_View.Dock = DockStyle.Fill;
            m_View.AutoScroll = true;
            m_View.BackColor = SystemColors.AppWorkspace;
            m_Picture.SizeMode = PictureBoxSizeMode.Zoom;
            m_Picture.Location = new Point(10, 10);
            m_View.Controls.Add(m_Picture);
            Controls.Add(m_View);
            Controls.Add(m_Bar);
        }

        public PrintBarManager PrintBarManager { get; }

        /// <summary>The link shown; set by the link before the window opens.</summary>
        internal PrintableComponentLink Link
        {
            get { return m_Link; }
            set
            {
                m_Link = value;
                m_Document = value.CreateDocument();
                LayoutPages();
            }
        }

        private void LayoutPages()
        {
            foreach (var page in m_Pages) page.Dispose();
            m_Pages = m_Link.RenderPages(m_Document);
            ShowPage(0);
        }

        private void ShowPage(int page)
        {
            m_Page = Math.Max(0, Math.Min(m_Pages.Count - 1, page));
            if (m_Pages.Count == 0) return;
            var bmp = m_Pages[m_Page];
            m_Picture.Image = bmp;
            // The pages are drawn at 100 dpi; zoom 1 shows them at actual size on a 96 dpi screen.
            m_Picture.Size = new Size((int)(bmp.Width * 0.96f * m_Zoom), (int)(bmp.Height * 0.96f * m_Zoom));
            m_PageLabel.Text = Loc(PreviewStringId.PageOfPages_PageLabel) + " " + (m_Page + 1)
                             + " " + Loc(PreviewStringId.PageOfPages_PagesLabel) + " " + m_Pages.Count;
        }

        private static string Loc(PreviewStringId id)
        {
            return PreviewLocalizer.Active.GetLocalizedString(id);
        }

        protected override void OnLoad(EventArgs e)
        {
            Text = Loc(PreviewStringId.PreviewForm_Caption);
            m_Bar.Text = BarLocalizer.Active.GetLocalizedString(BarString.Toolbar1);
            AddCommand(PrintingSystemCommand.Print, Loc(PreviewStringId.Menu_Print), Loc(PreviewStringId.Menu_File_PrintToolTip), () =>
            {
                using (var dialog = new PrintDialog { Document = m_Document, UseEXDialog = true })
                    if (dialog.ShowDialog(this) == DialogResult.OK) Print();
            });
            AddCommand(PrintingSystemCommand.PrintDirect, Loc(PreviewStringId.Menu_QuickPrint), Loc(PreviewStringId.Menu_File_QuickPrintToolTip), Print);
            AddCommand(PrintingSystemCommand.PageSetup, Loc(PreviewStringId.Menu_PageSetup), Loc(PreviewStringId.Menu_File_PageSetup_Ellipsis), () =>
            {
                try
                {
                    using (var dialog = new PageSetupDialog { Document = m_Document })
                        if (dialog.ShowDialog(this) == DialogResult.OK) LayoutPages();
                }
                catch (InvalidPrinterException)
                {
                    MessageBox.Show(this, Loc(PreviewStringId.Msg_InvalidPrinterName), Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
            });
            m_Bar.Items.Add(new ToolStripSeparator());
            AddCommand(PrintingSystemCommand.ZoomIn, "+", Loc(PreviewStringId.Menu_File_ZoomInToolTip), () => Zoom(1.25f));
            AddCommand(PrintingSystemCommand.ZoomOut, "-", Loc(PreviewStringId.Menu_File_ZoomOutToolTip), () => Zoom(0.8f));
            m_Bar.Items.Add(new ToolStripSeparator());
            AddCommand(PrintingSystemCommand.ShowFirstPage, "|<", Loc(PreviewStringId.Menu_File_FirstPageToolTip), () => ShowPage(0));
            AddCommand(PrintingSystemCommand.ShowPrevPage, "<", Loc(PreviewStringId.Menu_File_GoToPrevPageToolTip), () => ShowPage(m_Page - 1));
            AddCommand(PrintingSystemCommand.ShowNextPage, ">", Loc(PreviewStringId.Menu_File_GoToNextPageToolTip), () => ShowPage(m_Page + 1));
            AddCommand(PrintingSystemCommand.ShowLastPage, ">|", Loc(PreviewStringId.Menu_File_LastPageToolTip), () => ShowPage(m_Pages.Count - 1));
            m_Bar.Items.Add(m_PageLabel);
            m_Bar.Items.Add(new ToolStripSeparator());
            AddCommand(PrintingSystemCommand.ClosePreview, Loc(PreviewStringId.Menu_Close), Loc(PreviewStringId.Menu_File_CloseToolTip), Close);
            ShowPage(m_Page);
            // Load handlers (the caller's bar settings) run after the bar is filled.
            base.OnLoad(e);
        }

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            base.OnFormClosed(e);
            m_Picture.Image = null;
            foreach (var page in m_Pages) page.Dispose();
            m_Pages.Clear();
        }

        private void AddCommand(PrintingSystemCommand command, string text, string toolTip, Action action)
        {
            var item = new ToolStripButton(text) { ToolTipText = toolTip, Tag = command };
            // Any visibility other than None puts the button on the tool bar in this stub, which
            // has no menu, so a command set to show in the menu only still gets a button, unlike
            // DevExpress, which keeps such a command off the tool bar.
            item.Visible = m_PrintingSystem.GetCommandVisibility(command) != CommandVisibility.None;
            item.Click += (s, e) => action();
            m_Bar.Items.Add(item);
        }

        private void Print()
        {
            try
            {
                m_Document.Print();
            }
            catch (InvalidPrinterException)
            {
                MessageBox.Show(this, Loc(PreviewStringId.Msg_InvalidPrinterName), Text, MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }

        private void Zoom(float factor)
        {
            m_Zoom = Math.Max(0.1f, Math.Min(5f, m_Zoom * factor));
            ShowPage(m_Page);
        }
    }
}
