// Stand-in for Janus GridEX: prints the rows of a GridEX through System.Drawing.Printing, column
// headers on every page when RepeatHeaders is set, group headers as caption lines.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;

namespace Janus.Windows.GridEX
{
    public class GridEXPrintDocument : PrintDocument
    {
        private List<GridEXRow> rows;
        private int next;

        public GridEX GridEX { get; set; }
        /// <summary>
        /// CardColumnsPerPage and PrintBackgroundImage are only stored here, because OnPrintPage
        /// never reads them. Setting them changes nothing on the printed page in this stub, unlike
        /// Janus GridEX, where they control the card layout and the printing of the background
        /// image.
        /// </summary>
        public int CardColumnsPerPage { get; set; }
        public bool ExpandFarColumn { get; set; }
        public FitColumnsMode FitColumns { get; set; }
        public bool PrintBackgroundImage { get; set; }
        public bool PrintCellBackground { get; set; }
        public bool PrintCollapsedRows { get; set; }
        public bool PrintHierarchical { get; set; }
        public bool RepeatHeaders { get; set; }

        protected override void OnBeginPrint(PrintEventArgs e)
        {
            base.OnBeginPrint(e);
            rows = new List<GridEXRow>();
            if (GridEX != null)
            {
                if (PrintCollapsedRows)
                {
                    foreach (GridEXRow row in GridEX.AllRows(GridEX.RootRows))
                        if (PrintHierarchical || row.Table == GridEX.RootTable) rows.Add(row);
                }
                else
                {
                    foreach (GridEXRow row in GridEX.VisibleRows)
                        if (PrintHierarchical || row.Table == GridEX.RootTable) rows.Add(row);
                }
            }
            next = 0;
        }

        protected override void OnPrintPage(PrintPageEventArgs e)
        {
            base.OnPrintPage(e);
            if (GridEX == null) return;
            Graphics g = e.Graphics;
            // libgdiplus places a printer page's text by the world transform alone, in points,
            // and ignores PageScale: 1/100 inch is the printer's point with a world scale of 0.72
            // (the Graphics stays from page to page: set afresh). A preview's page is in 1/100 inch.
            if (PrintController == null || !PrintController.IsPreview)
            {
                g.PageUnit = GraphicsUnit.Point;
                g.ResetTransform();
                g.ScaleTransform(0.72f, 0.72f);
            }
            Rectangle area = e.MarginBounds;
            List<GridEXColumn> columns = GridEX.ShownColumns;
            float total = 0;
            foreach (GridEXColumn c in columns) total += c.Width;
            // SizingColumns shrinks the columns to the page width; ExpandFarColumn widens the last.
            float scale = FitColumns == FitColumnsMode.SizingColumns && total > area.Width ? area.Width / total : 1f;
            float[] widths = new float[columns.Count];
            for (int i = 0; i < columns.Count; i++) widths[i] = columns[i].Width * scale;
            if (ExpandFarColumn && widths.Length > 0 && total * scale < area.Width) widths[widths.Length - 1] += area.Width - total * scale;

            using (Font font = new Font(GridEX.Font.FontFamily, GridEX.Font.Size))
            using (Font bold = new Font(font, FontStyle.Bold))
            {
                float lineHeight = font.GetHeight(100f) + 4;
                float y = area.Top;
                StringFormat format = new StringFormat(StringFormatFlags.NoWrap) { Trimming = StringTrimming.EllipsisCharacter };
                if (next == 0 || RepeatHeaders)
                {
                    float x = area.Left;
                    for (int i = 0; i < columns.Count; i++)
                    {
                        g.DrawString(columns[i].Caption ?? "", bold, Brushes.Black, new RectangleF(x, y, widths[i], lineHeight), format);
                        x += widths[i];
                    }
                    y += lineHeight;
                    g.DrawLine(Pens.Black, area.Left, y - 2, area.Right, y - 2);
                }
                while (next < rows.Count && y + lineHeight <= area.Bottom)
                {
                    GridEXRow row = rows[next++];
                    if (row.RowType == RowType.GroupHeader)
                    {
                        g.DrawString(new string(' ', row.Level * 4) + row.GroupCaption, bold, Brushes.Black,
                            new RectangleF(area.Left, y, area.Width, lineHeight), format);
                    }
                    else
                    {
                        GridEX.EnsureFormatted(row);
                        float x = area.Left;
                        for (int i = 0; i < columns.Count; i++)
                        {
                            GridEXColumn column = GridEX.ColumnFor(row, i);
                            RectangleF cell = new RectangleF(x, y, widths[i], lineHeight);
                            x += widths[i];
                            if (column == null) continue;
                            GridEXFormatStyle style = row.HasCells && row.Cells[column] != null && row.Cells[column].FormatStyle != null
                                ? row.Cells[column].FormatStyle : row.RowStyle;
                            if (PrintCellBackground && style != null && !style.BackColor.IsEmpty)
                                using (Brush back = new SolidBrush(style.BackColor)) g.FillRectangle(back, cell);
                            if (column.ColumnType == ColumnType.Image)
                            {
                                Image image = row.HasCells ? row.Cells[column].Image : null;
                                if (image != null) g.DrawImage(image, cell.X, cell.Y, Math.Min(cell.Width, image.Width), Math.Min(cell.Height, image.Height));
                                continue;
                            }
                            Font cellFont = style == null ? font : style.Apply(font);
                            Color color = style == null || style.ForeColor.IsEmpty ? Color.Black : style.ForeColor;
                            using (Brush brush = new SolidBrush(color))
                                g.DrawString(row.Cells[column].Text, cellFont, brush, cell, format);
                        }
                    }
                    y += lineHeight;
                }
            }
            e.HasMorePages = next < rows.Count;
        }
    }
}
