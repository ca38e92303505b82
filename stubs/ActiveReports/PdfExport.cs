// Stand-in for DataDynamics.ActiveReports.Export.Pdf.PdfExport: writes a document's pages to a
// PDF file (text in the standard Helvetica/Courier fonts with WinAnsi encoding, lines, rectangles
// and ellipses), wrapping and aligning text as the page items do on screen.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Text;
using DataDynamics.ActiveReports.Document;

namespace DataDynamics.ActiveReports.Export.Pdf
{
    public class PdfExport
    {
        private static readonly Encoding WinAnsi = Encoding.GetEncoding(1252);

        public void Export(DataDynamics.ActiveReports.Document.Document document, string filePath)
        {
            using (var stream = File.Create(filePath)) Export(document, stream);
        }

        public void Export(DataDynamics.ActiveReports.Document.Document document, Stream stream)
        {
            var objects = new List<byte[]>();
            // 1 catalog, 2 pages, 3-10 fonts, then per page: page object and content stream.
            string[] fonts = { "Helvetica", "Helvetica-Bold", "Helvetica-Oblique", "Helvetica-BoldOblique",
                               "Courier", "Courier-Bold", "Courier-Oblique", "Courier-BoldOblique" };
            int firstPage = 3 + fonts.Length;
            var kids = new StringBuilder();
            for (int i = 0; i < document.Pages.Count; i++) kids.Append(firstPage + 2 * i).Append(" 0 R ");
            objects.Add(Ascii("<< /Type /Catalog /Pages 2 0 R >>"));
            objects.Add(Ascii("<< /Type /Pages /Kids [" + kids + "] /Count " + document.Pages.Count + " >>"));
            foreach (var f in fonts)
                objects.Add(Ascii("<< /Type /Font /Subtype /Type1 /BaseFont /" + f + " /Encoding /WinAnsiEncoding >>"));
            var fontRefs = new StringBuilder();
            for (int i = 0; i < fonts.Length; i++) fontRefs.Append("/F").Append(i).Append(' ').Append(3 + i).Append(" 0 R ");

            using (var bmp = new Bitmap(1, 1))
            using (var measure = Graphics.FromImage(bmp))
            {
                for (int i = 0; i < document.Pages.Count; i++)
                {
                    var page = document.Pages[i];
                    var content = Content(page, measure);
                    objects.Add(Ascii("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 " + N(page.Width * 0.72f) + " " + N(page.Height * 0.72f) + "] "
                                      + "/Resources << /Font << " + fontRefs + ">> >> /Contents " + (firstPage + 2 * i + 1) + " 0 R >>"));
                    var body = new MemoryStream();
                    var head = Ascii("<< /Length " + content.Length + " >>\nstream\n");
                    body.Write(head, 0, head.Length);
                    body.Write(content, 0, content.Length);
                    var tail = Ascii("\nendstream");
                    body.Write(tail, 0, tail.Length);
                    objects.Add(body.ToArray());
                }
            }

            var offsets = new List<long>();
            var output = new MemoryStream();
            Write(output, Ascii("%PDF-1.4\n"));
            for (int i = 0; i < objects.Count; i++)
            {
                offsets.Add(output.Position);
                Write(output, Ascii((i + 1) + " 0 obj\n"));
                Write(output, objects[i]);
                Write(output, Ascii("\nendobj\n"));
            }
            long xref = output.Position;
            var x = new StringBuilder("xref\n0 " + (objects.Count + 1) + "\n0000000000 65535 f \n");
            foreach (var o in offsets) x.Append(o.ToString("0000000000")).Append(" 00000 n \n");
            x.Append("trailer\n<< /Size " + (objects.Count + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
            Write(output, Ascii(x.ToString()));
            output.Position = 0;
            output.CopyTo(stream);
        }

        private static byte[] Content(Page page, Graphics measure)
        {
            var s = new StringBuilder();
            var bytes = new MemoryStream();
            Func<float, string> X = v => N(v * 0.72f);
            Func<float, string> Y = v => N((page.Height - v) * 0.72f);
            foreach (var item in page.Items)
            {
                var line = item as LineItem;
                if (line != null)
                {
                    s.Append(Rgb(line.Color, "RG")).Append(N(line.Weight)).Append(" w ")
                     .Append(X(line.Start.X)).Append(' ').Append(Y(line.Start.Y)).Append(" m ")
                     .Append(X(line.End.X)).Append(' ').Append(Y(line.End.Y)).Append(" l S\n");
                    continue;
                }
                var shape = item as ShapeItem;
                if (shape != null)
                {
                    var r = shape.Bounds;
                    bool fill = shape.BackColor.A > 0;
                    if (fill) s.Append(Rgb(shape.BackColor, "rg"));
                    s.Append(Rgb(shape.Color, "RG")).Append(N(shape.Weight)).Append(" w ");
                    if (shape.Ellipse)
                    {
                        float cx = r.X + r.Width / 2, cy = r.Y + r.Height / 2, rx = r.Width / 2, ry = r.Height / 2, k = 0.5523f;
                        s.Append(X(cx + rx)).Append(' ').Append(Y(cy)).Append(" m ");
                        s.Append(X(cx + rx)).Append(' ').Append(Y(cy - ry * k)).Append(' ').Append(X(cx + rx * k)).Append(' ').Append(Y(cy - ry)).Append(' ').Append(X(cx)).Append(' ').Append(Y(cy - ry)).Append(" c ");
                        s.Append(X(cx - rx * k)).Append(' ').Append(Y(cy - ry)).Append(' ').Append(X(cx - rx)).Append(' ').Append(Y(cy - ry * k)).Append(' ').Append(X(cx - rx)).Append(' ').Append(Y(cy)).Append(" c ");
                        s.Append(X(cx - rx)).Append(' ').Append(Y(cy + ry * k)).Append(' ').Append(X(cx - rx * k)).Append(' ').Append(Y(cy + ry)).Append(' ').Append(X(cx)).Append(' ').Append(Y(cy + ry)).Append(" c ");
                        s.Append(X(cx + rx * k)).Append(' ').Append(Y(cy + ry)).Append(' ').Append(X(cx + rx)).Append(' ').Append(Y(cy + ry * k)).Append(' ').Append(X(cx + rx)).Append(' ').Append(Y(cy)).Append(" c ");
                    }
                    else
                        s.Append(X(r.X)).Append(' ').Append(Y(r.Bottom)).Append(' ').Append(N(r.Width * 0.72f)).Append(' ').Append(N(r.Height * 0.72f)).Append(" re ");
                    s.Append(fill ? "B\n" : "S\n");
                    continue;
                }
                var text = item as TextItem;
                // Page items that are not lines, shapes or text are left out of the PDF here,
                // while the ActiveReports exporter also writes pictures.
                if (text == null || string.IsNullOrEmpty(text.Text)) continue;
                var font = text.Font;
                using (var world = WorldFont(font))
                {
                // Each font becomes one of the eight standard Type 1 faces, chosen only by bold,
                // italic and whether the family name begins with Courier; every other family is
                // drawn in Helvetica and no font is embedded. The ActiveReports exporter writes
                // the report's own TrueType fonts instead.
                int f = (font.Bold ? 1 : 0) + (font.Italic ? 2 : 0) + (font.FontFamily.Name.StartsWith("Courier", StringComparison.OrdinalIgnoreCase) ? 4 : 0);
                float size = font.SizeInPoints;
                float lineHeight = world.GetHeight(measure);
                float y = text.Bounds.Top;
                foreach (var row in Wrap(text, world, measure))
                {
                    if (y + lineHeight > text.Bounds.Bottom + 1 && y > text.Bounds.Top) break;
                    float w = measure.MeasureString(row, world, PointF.Empty, StringFormat.GenericTypographic).Width;
                    float x = text.Alignment == StringAlignment.Center ? text.Bounds.X + (text.Bounds.Width - w) / 2
                            : text.Alignment == StringAlignment.Far ? text.Bounds.Right - w : text.Bounds.X;
                    s.Append(Rgb(text.Color, "rg")).Append("BT /F").Append(f).Append(' ').Append(N(size)).Append(" Tf ")
                     .Append(X(x)).Append(' ').Append(Y(y + lineHeight * 0.8f)).Append(" Td (");
                    Flush(s, bytes);
                    // The Type 1 fonts use WinAnsiEncoding, so any character outside code page
                    // 1252 cannot be shown faithfully in this stub's PDF.
                    var encoded = WinAnsi.GetBytes(row);
                    foreach (var b in encoded)
                    {
                        if (b == '(' || b == ')' || b == '\\') bytes.WriteByte((byte)'\\');
                        bytes.WriteByte(b);
                    }
                    s.Append(") Tj ET\n");
                    y += lineHeight;
                }
                }
            }
            Flush(s, bytes);
            return bytes.ToArray();
        }

        /// <summary>Splits the text into the lines it takes within its width.</summary>
        private static IEnumerable<string> Wrap(TextItem text, Font font, Graphics measure)
        {
            foreach (var paragraph in text.Text.Replace("\r\n", "\n").Split('\n'))
            {
                if (!text.WordWrap)
                {
                    yield return paragraph;
                    continue;
                }
                var line = "";
                foreach (var word in paragraph.Split(' '))
                {
                    var candidate = line == "" ? word : line + " " + word;
                    if (line != "" && measure.MeasureString(candidate, font, PointF.Empty, StringFormat.GenericTypographic).Width > text.Bounds.Width)
                    {
                        yield return line;
                        line = word;
                    }
                    else
                        line = candidate;
                }
                yield return line;
            }
        }

        /// <summary>The font sized in 1/100 inch, the unit of the page items.</summary>
        private static Font WorldFont(Font font)
        {
            return new Font(font.FontFamily, font.SizeInPoints * 100f / 72f, font.Style, GraphicsUnit.World);
        }

        private static void Flush(StringBuilder s, MemoryStream bytes)
        {
            var b = Ascii(s.ToString());
            bytes.Write(b, 0, b.Length);
            s.Clear();
        }

        private static string Rgb(Color c, string op)
        {
            return N(c.R / 255f) + " " + N(c.G / 255f) + " " + N(c.B / 255f) + " " + op + " ";
        }

        private static string N(float v)
        {
            return v.ToString("0.###", CultureInfo.InvariantCulture);
        }

        private static byte[] Ascii(string s)
        {
            return Encoding.ASCII.GetBytes(s);
        }

        private static void Write(Stream s, byte[] b)
        {
            s.Write(b, 0, b.Length);
        }
    }
}
