// Stand-in for DataDynamics.ActiveReports.Document (Document, its pages and its Printer): the
// pages a report run lays out, as text, line and shape items in 1/100 inch, drawn with
// System.Drawing on screen and printed through System.Drawing.Printing.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Windows.Forms;

namespace DataDynamics.ActiveReports.Document
{
    /// <summary>One thing drawn on a page; coordinates in 1/100 inch from the paper's corner.</summary>
    public abstract class PageItem
    {
        public Color Color { get; set; } = Color.Black;

        internal abstract void Draw(Graphics g);
    }

    public sealed class TextItem : PageItem
    {
        public string Text { get; set; } = "";
        public Font Font { get; set; }
        public RectangleF Bounds { get; set; }
        public StringAlignment Alignment { get; set; } = StringAlignment.Near;
        public bool WordWrap { get; set; } = true;

        /// <summary>Text with {PageNumber}/{PageCount}, filled in once all pages are known.</summary>
        internal string PageTemplate { get; set; }

        internal override void Draw(Graphics g)
        {
            using (var brush = new SolidBrush(Color))
            using (var format = new StringFormat { Alignment = Alignment, Trimming = StringTrimming.Word })
            {
                if (!WordWrap) format.FormatFlags |= StringFormatFlags.NoWrap;
                // Sized in world units (1/100 inch), so the text scales with the page's transform.
                using (var font = new Font(Font.FontFamily, Font.SizeInPoints * 100f / 72f, Font.Style, GraphicsUnit.World))
                    g.DrawString(Text ?? "", font, brush, Bounds, format);
            }
        }
    }

    public sealed class LineItem : PageItem
    {
        public PointF Start { get; set; }
        public PointF End { get; set; }
        /// <summary>Pen width in points.</summary>
        public float Weight { get; set; } = 1f;

        internal override void Draw(Graphics g)
        {
            using (var pen = new Pen(Color, Weight * 100f / 72f)) g.DrawLine(pen, Start, End);
        }
    }

    public sealed class ShapeItem : PageItem
    {
        public RectangleF Bounds { get; set; }
        public bool Ellipse { get; set; }
        public Color BackColor { get; set; } = Color.Transparent;
        public float Weight { get; set; } = 1f;

        internal override void Draw(Graphics g)
        {
            if (BackColor.A > 0)
                using (var brush = new SolidBrush(BackColor))
                    if (Ellipse) g.FillEllipse(brush, Bounds); else g.FillRectangle(brush, Bounds);
            using (var pen = new Pen(Color, Weight * 100f / 72f))
                if (Ellipse) g.DrawEllipse(pen, Bounds); else g.DrawRectangle(pen, Bounds.X, Bounds.Y, Bounds.Width, Bounds.Height);
        }
    }

    /// <summary>One laid-out page.</summary>
    public class Page
    {
        public Page(float width, float height)
        {
            Width = width;
            Height = height;
        }

        /// <summary>Paper width and height in 1/100 inch.</summary>
        public float Width { get; }
        public float Height { get; }

        public List<PageItem> Items { get; } = new List<PageItem>();

        /// <summary>Draws the page with 1 world unit = 1/100 inch (the caller sets up the Graphics).</summary>
        public void Draw(Graphics g)
        {
            foreach (var item in Items) item.Draw(g);
        }

        /// <summary>The page as a picture at the given zoom (1 = actual size on a 96 dpi screen).</summary>
        public Bitmap Render(float zoom)
        {
            float dpi = 96f * zoom;
            var bmp = new Bitmap(Math.Max(1, (int)(Width * dpi / 100f)), Math.Max(1, (int)(Height * dpi / 100f)));
            using (var g = Graphics.FromImage(bmp))
            {
                g.Clear(Color.White);
                g.ScaleTransform(dpi / 100f, dpi / 100f);
                g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias;
                Draw(g);
            }
            return bmp;
        }
    }

    public class PagesCollection : System.Collections.ObjectModel.Collection<Page>
    {
    }

    /// <summary>The printer a document prints on: a PrintDocument that prints the document's pages.</summary>
    public class Printer : PrintDocument
    {
        private readonly Document m_Document;
        private int m_Next;

        internal Printer(Document document)
        {
            m_Document = document;
        }

        public string PrinterName
        {
            get { return PrinterSettings.PrinterName; }
            set { PrinterSettings.PrinterName = value; }
        }

        protected override void OnBeginPrint(PrintEventArgs e)
        {
            m_Next = PrinterSettings.PrintRange == PrintRange.SomePages ? Math.Max(PrinterSettings.FromPage - 1, 0) : 0;
            base.OnBeginPrint(e);
        }

        protected override void OnPrintPage(PrintPageEventArgs e)
        {
            base.OnPrintPage(e);
            int last = PrinterSettings.PrintRange == PrintRange.SomePages ? Math.Min(PrinterSettings.ToPage, m_Document.Pages.Count) : m_Document.Pages.Count;
            if (m_Next < last)
            {
                // libgdiplus places a printer page's text by the world transform alone, in points,
                // ignores PageScale and keeps the Graphics from page to page: in the printer's
                // points, 1/100 inch is a world scale of 0.72, set afresh on each page.
                e.Graphics.PageUnit = GraphicsUnit.Point;
                e.Graphics.ResetTransform();
                e.Graphics.ScaleTransform(0.72f, 0.72f);
                // The printer's origin is the corner of its printable area; pages are laid out
                // from the paper's corner.
                e.Graphics.TranslateTransform(-e.PageSettings.HardMarginX, -e.PageSettings.HardMarginY);
                m_Document.Pages[m_Next].Draw(e.Graphics);
                m_Next++;
            }
            e.HasMorePages = m_Next < last;
        }
    }

    /// <summary>The pages of a report run, with the printer they go to.</summary>
    public class Document : IDisposable
    {
        private Printer m_Printer;

        public Document() : this("") { }

        public Document(string name)
        {
            Name = name;
        }

        public string Name { get; set; }

        public PagesCollection Pages { get; } = new PagesCollection();

        public Printer Printer
        {
            get { return m_Printer ?? (m_Printer = new Printer(this)); }
        }

        /// <summary>Prints every page, after the print dialog when asked, with or without the
        /// progress window.</summary>
        public bool Print(bool showPrintDialog, bool showPrintProgressDialog)
        {
            if (Pages.Count == 0) return false;
            if (showPrintDialog)
                using (var dialog = new PrintDialog { Document = Printer, AllowSomePages = true, UseEXDialog = true })
                {
                    dialog.PrinterSettings.MinimumPage = 1;
                    dialog.PrinterSettings.MaximumPage = Pages.Count;
                    if (dialog.ShowDialog() != DialogResult.OK) return false;
                }
            Printer.PrintController = showPrintProgressDialog
                ? (PrintController)new PrintControllerWithStatusDialog(new StandardPrintController())
                : new StandardPrintController();
            Printer.Print();
            return true;
        }

        public void Dispose()
        {
            m_Printer?.Dispose();
        }
    }
}
