// Stand-in for DevExpress.XtraPrinting.Preview (PrintPreviewFormEx, PrintBarManager): a preview
// window on WinForms' PrintPreviewControl with a tool bar of the printing system's visible
// commands, its texts taken from the active PreviewLocalizer and BarLocalizer.
using System;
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
        private readonly PrintPreviewControl m_Preview = new PrintPreviewControl();
        private readonly ToolStripLabel m_PageLabel = new ToolStripLabel();
        private PrintDocument m_Document;
        private int m_PageCount;

        internal PrintPreviewFormEx(PrintingSystem printingSystem)
        {
            m_PrintingSystem = printingSystem;
            PrintBarManager = new PrintBarManager(m_Bar);
            Width = 800;
            Height = 700;
            StartPosition = FormStartPosition.CenterScreen;
            m_Preview.Dock = DockStyle.Fill;
            m_Preview.UseAntiAlias = true;
            m_Preview.StartPageChanged += (s, e) => ShowPageNumber();
            Controls.Add(m_Preview);
            Controls.Add(m_Bar);
        }

        public PrintBarManager PrintBarManager { get; }

        /// <summary>The pages shown; set by the link before the window opens.</summary>
        internal PrintDocument Document
        {
            get { return m_Document; }
            set
            {
                m_Document = value;
                m_Document.BeginPrint += (s, e) => m_Printed = 0;
                m_Document.PrintPage += (s, e) => m_Printed++;
                m_Document.EndPrint += (s, e) => { m_PageCount = m_Printed; ShowPageNumber(); };
                m_Preview.Document = value;
            }
        }

        /// <summary>Pages laid out by the running printout.</summary>
        private int m_Printed;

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
                using (var dialog = new PageSetupDialog { Document = m_Document })
                    if (dialog.ShowDialog(this) == DialogResult.OK) m_Preview.InvalidatePreview();
            });
            m_Bar.Items.Add(new ToolStripSeparator());
            AddCommand(PrintingSystemCommand.ZoomIn, "+", Loc(PreviewStringId.Menu_File_ZoomInToolTip), () => Zoom(1.25));
            AddCommand(PrintingSystemCommand.ZoomOut, "-", Loc(PreviewStringId.Menu_File_ZoomOutToolTip), () => Zoom(0.8));
            m_Bar.Items.Add(new ToolStripSeparator());
            AddCommand(PrintingSystemCommand.ShowFirstPage, "|<", Loc(PreviewStringId.Menu_File_FirstPageToolTip), () => m_Preview.StartPage = 0);
            AddCommand(PrintingSystemCommand.ShowPrevPage, "<", Loc(PreviewStringId.Menu_File_GoToPrevPageToolTip), () => m_Preview.StartPage = Math.Max(0, m_Preview.StartPage - 1));
            AddCommand(PrintingSystemCommand.ShowNextPage, ">", Loc(PreviewStringId.Menu_File_GoToNextPageToolTip), () => m_Preview.StartPage = Math.Min(Math.Max(m_PageCount - 1, 0), m_Preview.StartPage + 1));
            AddCommand(PrintingSystemCommand.ShowLastPage, ">|", Loc(PreviewStringId.Menu_File_LastPageToolTip), () => m_Preview.StartPage = Math.Max(m_PageCount - 1, 0));
            m_Bar.Items.Add(m_PageLabel);
            m_Bar.Items.Add(new ToolStripSeparator());
            AddCommand(PrintingSystemCommand.ClosePreview, Loc(PreviewStringId.Menu_Close), Loc(PreviewStringId.Menu_File_CloseToolTip), Close);
            // Load handlers (the caller's bar settings) run after the bar is filled.
            base.OnLoad(e);
        }

        private void AddCommand(PrintingSystemCommand command, string text, string toolTip, Action action)
        {
            var item = new ToolStripButton(text) { ToolTipText = toolTip, Tag = command };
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

        private void Zoom(double factor)
        {
            m_Preview.AutoZoom = false;
            m_Preview.Zoom = Math.Max(0.1, Math.Min(5.0, m_Preview.Zoom * factor));
        }

        private void ShowPageNumber()
        {
            m_PageLabel.Text = Loc(PreviewStringId.PageOfPages_PageLabel) + " " + (m_Preview.StartPage + 1)
                             + " " + Loc(PreviewStringId.PageOfPages_PagesLabel) + " " + m_PageCount;
        }
    }
}
