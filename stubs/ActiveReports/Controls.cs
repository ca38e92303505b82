// Stand-in for the ActiveReports report controls (ARControl, TextBox, Label, CheckBox, Line,
// Shape, PageBreak, ReportInfo) and sections (Section, ReportHeader, PageHeader, Detail,
// PageFooter, ReportFooter): each control reads and writes its part of the stand-in's plain
// layout XML and puts itself on a page as text, line and shape items. Sizes are in inches.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Xml.Linq;
using DataDynamics.ActiveReports.Document;

namespace DataDynamics.ActiveReports
{
    /// <summary>
    /// Justify is stored and written back, but MakeText maps it to StringAlignment.Near, so this
    /// stub draws justified text left-aligned, unlike ActiveReports, which justifies it.
    /// </summary>
    public enum TextAlignment
    {
        Left,
        Center,
        Right,
        Justify,
    }

    /// <summary>
    /// This stub has only Rectangle and Ellipse, unlike ActiveReports, whose ShapeType also has
    /// RoundRect. A layout naming RoundRect makes Enum.Parse in Shape.ReadXml throw.
    /// </summary>
    public enum ShapeType
    {
        Rectangle,
        Ellipse,
    }

    /// <summary>What a control shows for the current row: a data column, a report parameter or
    /// an entry of the report's UserData, or its own text.</summary>
    internal sealed class RenderContext
    {
        public ActiveReport Report;
        public System.Data.DataRow Row;
        public bool Design;

        public object Lookup(string name)
        {
            if (string.IsNullOrEmpty(name)) return null;
            if (Row != null && Row.Table.Columns.Contains(name)) return Row[name];
            var userData = Report.UserData as IDictionary;
            if (userData != null && userData.Contains(name)) return userData[name];
            var parameter = Report.Parameters[name];
            return parameter?.Value;
        }
    }

    internal static class Xml
    {
        public static float F(XElement e, string name, float fallback = 0f)
        {
            var a = e.Attribute(name);
            return a == null ? fallback : float.Parse(a.Value, CultureInfo.InvariantCulture);
        }

        public static string S(XElement e, string name, string fallback = "")
        {
            return (string)e.Attribute(name) ?? fallback;
        }

        public static string F(float value)
        {
            return value.ToString("0.####", CultureInfo.InvariantCulture);
        }

        public static Font Font(string text)
        {
            return (Font)TypeDescriptor.GetConverter(typeof(Font)).ConvertFromInvariantString(text);
        }

        public static string Font(Font font)
        {
            return TypeDescriptor.GetConverter(typeof(Font)).ConvertToInvariantString(font);
        }

        public static Color Color(string text)
        {
            return (Color)TypeDescriptor.GetConverter(typeof(Color)).ConvertFromInvariantString(text);
        }

        public static string Color(Color color)
        {
            return TypeDescriptor.GetConverter(typeof(Color)).ConvertToInvariantString(color);
        }
    }

    /// <summary>Base of every report control.</summary>
    public abstract class ARControl
    {
        [Browsable(false)]
        public Section Parent { get; internal set; }

        public string Name { get; set; } = "";
        public float Left { get; set; }
        public float Top { get; set; }
        public float Width { get; set; } = 1f;
        public float Height { get; set; } = 0.2f;
        public bool Visible { get; set; } = true;

        [Browsable(false)]
        public RectangleF Bounds
        {
            get { return new RectangleF(Left, Top, Width, Height); }
        }

        internal static ARControl Create(string type)
        {
            switch (type)
            {
                case "TextBox": return new TextBox();
                case "Label": return new Label();
                case "CheckBox": return new CheckBox();
                case "Line": return new Line();
                case "Shape": return new Shape();
                case "PageBreak": return new PageBreak();
                case "ReportInfo": return new ReportInfo();
                // Any other type name, including controls ActiveReports has such as Picture,
                // RichTextBox or SubReport, gives null here. The designer then places nothing.
                default: return null;
            }
        }

        internal virtual void ReadXml(XElement e)
        {
            Name = Xml.S(e, "Name");
            Left = Xml.F(e, "Left");
            Top = Xml.F(e, "Top");
            Width = Xml.F(e, "Width", Width);
            Height = Xml.F(e, "Height", Height);
            Visible = Xml.S(e, "Visible", "True") != "False";
        }

        internal virtual XElement WriteXml()
        {
            var e = new XElement("Control", new XAttribute("Type", GetType().Name), new XAttribute("Name", Name),
                new XAttribute("Left", Xml.F(Left)), new XAttribute("Top", Xml.F(Top)),
                new XAttribute("Width", Xml.F(Width)), new XAttribute("Height", Xml.F(Height)));
            if (!Visible) e.Add(new XAttribute("Visible", "False"));
            return e;
        }

        /// <summary>Puts the control on a page; origin is the section's corner in 1/100 inch.</summary>
        internal abstract void Render(List<PageItem> items, PointF origin, RenderContext context);

        internal RectangleF PageBounds(PointF origin)
        {
            return new RectangleF(origin.X + Left * 100f, origin.Y + Top * 100f, Width * 100f, Height * 100f);
        }

        public override string ToString() { return Name; }
    }

    /// <summary>Base of the controls that show text in a font.</summary>
    public abstract class TextControl : ARControl
    {
        private Font m_Font;

        /// <summary>The control's own font, or else that of its style (ClassName).</summary>
        public Font Font
        {
            get
            {
                if (m_Font != null) return m_Font;
                var style = Parent?.Report?.StyleSheet[ClassName];
                return style?.Font ?? StyleSheet.DefaultFont;
            }
            set { m_Font = value; }
        }

        public string ClassName { get; set; } = "Normal";
        public TextAlignment Alignment { get; set; } = TextAlignment.Left;
        public Color ForeColor { get; set; } = Color.Black;
        public string Text { get; set; } = "";

        internal override void ReadXml(XElement e)
        {
            base.ReadXml(e);
            ClassName = Xml.S(e, "ClassName", "Normal");
            Text = Xml.S(e, "Text");
            var font = Xml.S(e, "Font", null);
            m_Font = font == null ? null : Xml.Font(font);
            Alignment = (TextAlignment)Enum.Parse(typeof(TextAlignment), Xml.S(e, "Alignment", "Left"));
            var color = Xml.S(e, "ForeColor", null);
            if (color != null) ForeColor = Xml.Color(color);
        }

        internal override XElement WriteXml()
        {
            var e = base.WriteXml();
            e.Add(new XAttribute("ClassName", ClassName), new XAttribute("Text", Text ?? ""), new XAttribute("Alignment", Alignment));
            if (m_Font != null) e.Add(new XAttribute("Font", Xml.Font(m_Font)));
            if (ForeColor != Color.Black) e.Add(new XAttribute("ForeColor", Xml.Color(ForeColor)));
            return e;
        }

        internal TextItem MakeText(string text, RectangleF bounds)
        {
            return new TextItem
            {
                Text = text,
                Font = Font,
                Color = ForeColor,
                Bounds = bounds,
                Alignment = Alignment == TextAlignment.Center ? StringAlignment.Center
                          : Alignment == TextAlignment.Right ? StringAlignment.Far : StringAlignment.Near,
            };
        }
    }

    /// <summary>Shows the value of its DataField (a column, parameter or UserData entry) in
    /// OutputFormat, or its Text.</summary>
    public class TextBox : TextControl
    {
        public string DataField { get; set; } = "";
        public string OutputFormat { get; set; } = "";

        internal override void ReadXml(XElement e)
        {
            base.ReadXml(e);
            DataField = Xml.S(e, "DataField");
            OutputFormat = Xml.S(e, "OutputFormat");
        }

        internal override XElement WriteXml()
        {
            var e = base.WriteXml();
            e.Add(new XAttribute("DataField", DataField ?? ""), new XAttribute("OutputFormat", OutputFormat ?? ""));
            return e;
        }

        internal override void Render(List<PageItem> items, PointF origin, RenderContext context)
        {
            string text = Text;
            if (context.Design)
                text = string.IsNullOrEmpty(DataField) ? Text : DataField;
            else if (!string.IsNullOrEmpty(DataField))
            {
                var value = context.Lookup(DataField);
                var formattable = value as IFormattable;
                text = value == null || value is DBNull ? ""
                     : formattable != null && !string.IsNullOrEmpty(OutputFormat) ? formattable.ToString(OutputFormat, CultureInfo.CurrentCulture)
                     : Convert.ToString(value, CultureInfo.CurrentCulture);
            }
            items.Add(MakeText(text, PageBounds(origin)));
        }
    }

    public class Label : TextControl
    {
        internal override void Render(List<PageItem> items, PointF origin, RenderContext context)
        {
            items.Add(MakeText(Text, PageBounds(origin)));
        }
    }

    /// <summary>A box, ticked when its DataField's value is true (or non-zero), with its Text beside it.</summary>
    public class CheckBox : TextControl
    {
        public string DataField { get; set; } = "";
        public bool Checked { get; set; }

        internal override void ReadXml(XElement e)
        {
            base.ReadXml(e);
            DataField = Xml.S(e, "DataField");
            Checked = Xml.S(e, "Checked", "False") == "True";
        }

        internal override XElement WriteXml()
        {
            var e = base.WriteXml();
            e.Add(new XAttribute("DataField", DataField ?? ""), new XAttribute("Checked", Checked ? "True" : "False"));
            return e;
        }

        internal override void Render(List<PageItem> items, PointF origin, RenderContext context)
        {
            bool ticked = Checked;
            if (!context.Design && !string.IsNullOrEmpty(DataField))
            {
                var value = context.Lookup(DataField);
                ticked = value != null && !(value is DBNull) && (value is string ? ((string)value).Trim() != "" && (string)value != "0" && !"false".Equals(((string)value).Trim(), StringComparison.OrdinalIgnoreCase) : Convert.ToBoolean(value));
            }
            var r = PageBounds(origin);
            float box = Math.Min(12f, r.Height);
            var b = new RectangleF(r.X, r.Y + (r.Height - box) / 2, box, box);
            items.Add(new ShapeItem { Bounds = b, Color = ForeColor });
            if (ticked)
            {
                items.Add(new LineItem { Start = new PointF(b.Left + 2, b.Top + 2), End = new PointF(b.Right - 2, b.Bottom - 2), Color = ForeColor });
                items.Add(new LineItem { Start = new PointF(b.Right - 2, b.Top + 2), End = new PointF(b.Left + 2, b.Bottom - 2), Color = ForeColor });
            }
            items.Add(MakeText(Text, new RectangleF(r.X + box + 4, r.Y, Math.Max(0, r.Width - box - 4), r.Height)));
        }
    }

    /// <summary>A line from (X1, Y1) to (X2, Y2) within its section.</summary>
    public class Line : ARControl
    {
        public Line() { Height = 0f; }

        public float X1 { get { return Left; } set { Width += Left - value; Left = value; } }
        public float Y1 { get { return Top; } set { Height += Top - value; Top = value; } }
        public float X2 { get { return Left + Width; } set { Width = value - Left; } }
        public float Y2 { get { return Top + Height; } set { Height = value - Top; } }
        public float LineWeight { get; set; } = 1f;
        public Color LineColor { get; set; } = Color.Black;

        internal override void ReadXml(XElement e)
        {
            base.ReadXml(e);
            LineWeight = Xml.F(e, "LineWeight", 1f);
            var color = Xml.S(e, "LineColor", null);
            if (color != null) LineColor = Xml.Color(color);
        }

        internal override XElement WriteXml()
        {
            var e = base.WriteXml();
            e.Add(new XAttribute("LineWeight", Xml.F(LineWeight)));
            if (LineColor != Color.Black) e.Add(new XAttribute("LineColor", Xml.Color(LineColor)));
            return e;
        }

        internal override void Render(List<PageItem> items, PointF origin, RenderContext context)
        {
            items.Add(new LineItem
            {
                Start = new PointF(origin.X + X1 * 100f, origin.Y + Y1 * 100f),
                End = new PointF(origin.X + X2 * 100f, origin.Y + Y2 * 100f),
                Weight = LineWeight,
                Color = LineColor,
            });
        }
    }

    public class Shape : ARControl
    {
        public ShapeType Style { get; set; } = ShapeType.Rectangle;
        public float LineWeight { get; set; } = 1f;
        public Color LineColor { get; set; } = Color.Black;
        public Color BackColor { get; set; } = Color.Transparent;

        internal override void ReadXml(XElement e)
        {
            base.ReadXml(e);
            Style = (ShapeType)Enum.Parse(typeof(ShapeType), Xml.S(e, "Style", "Rectangle"));
            LineWeight = Xml.F(e, "LineWeight", 1f);
            var color = Xml.S(e, "LineColor", null);
            if (color != null) LineColor = Xml.Color(color);
            color = Xml.S(e, "BackColor", null);
            if (color != null) BackColor = Xml.Color(color);
        }

        internal override XElement WriteXml()
        {
            var e = base.WriteXml();
            e.Add(new XAttribute("Style", Style), new XAttribute("LineWeight", Xml.F(LineWeight)));
            if (LineColor != Color.Black) e.Add(new XAttribute("LineColor", Xml.Color(LineColor)));
            if (BackColor != Color.Transparent) e.Add(new XAttribute("BackColor", Xml.Color(BackColor)));
            return e;
        }

        internal override void Render(List<PageItem> items, PointF origin, RenderContext context)
        {
            items.Add(new ShapeItem { Bounds = PageBounds(origin), Ellipse = Style == ShapeType.Ellipse, Color = LineColor, BackColor = BackColor, Weight = LineWeight });
        }
    }

    /// <summary>Starts a new page after the section that holds it.</summary>
    public class PageBreak : ARControl
    {
        public PageBreak() { Height = 0f; }

        internal override void Render(List<PageItem> items, PointF origin, RenderContext context)
        {
            if (context.Design)
            {
                var r = PageBounds(origin);
                items.Add(new LineItem { Start = new PointF(r.Left, r.Top), End = new PointF(r.Left + 600f, r.Top), Color = Color.Gray });
            }
        }
    }

    /// <summary>Shows its FormatString with {PageNumber}, {PageCount} and {RunDateTime} filled in.</summary>
    public class ReportInfo : TextControl
    {
        public string FormatString { get; set; } = "{PageNumber} / {PageCount}";

        internal override void ReadXml(XElement e)
        {
            base.ReadXml(e);
            FormatString = Xml.S(e, "FormatString", FormatString);
        }

        internal override XElement WriteXml()
        {
            var e = base.WriteXml();
            e.Add(new XAttribute("FormatString", FormatString ?? ""));
            return e;
        }

        internal override void Render(List<PageItem> items, PointF origin, RenderContext context)
        {
            var text = (FormatString ?? "").Replace("{RunDateTime}", DateTime.Now.ToString("g", CultureInfo.CurrentCulture));
            var item = MakeText(text, PageBounds(origin));
            if (!context.Design) item.PageTemplate = text;
            items.Add(item);
        }
    }

    /// <summary>A component some report designer files declare a field of; nothing in the
    /// project calls a member of it.</summary>
    public class DataInitialize
    {
    }

    public class ControlCollection : System.Collections.ObjectModel.Collection<ARControl>
    {
        private readonly Section m_Owner;

        internal ControlCollection(Section owner) { m_Owner = owner; }

        protected override void InsertItem(int index, ARControl item)
        {
            base.InsertItem(index, item);
            item.Parent = m_Owner;
        }
    }

    /// <summary>A band of the report: printed once, once per page or once per row.</summary>
    public abstract class Section
    {
        protected Section()
        {
            Controls = new ControlCollection(this);
        }

        [Browsable(false)]
        public ActiveReport Report { get; internal set; }

        public string Name { get; set; } = "";
        public float Height { get; set; } = 0.5f;
        public bool Visible { get; set; } = true;
        public Color BackColor { get; set; } = Color.Transparent;

        [Browsable(false)]
        public ControlCollection Controls { get; }

        internal static Section Create(string type)
        {
            switch (type)
            {
                case "ReportHeader": return new ReportHeader();
                case "PageHeader": return new PageHeader();
                case "Detail": return new Detail();
                case "PageFooter": return new PageFooter();
                case "ReportFooter": return new ReportFooter();
                // ActiveReports also has GroupHeader and GroupFooter sections; in this stub a
                // layout containing them throws this FormatException.
                default: throw new FormatException("Unbekannter Bereich: " + type);
            }
        }

        internal bool HasPageBreak
        {
            get
            {
                foreach (var c in Controls) if (c is PageBreak && c.Visible) return true;
                return false;
            }
        }

        /// <summary>Puts the section and its visible controls on a page at the given corner.</summary>
        internal void Render(List<PageItem> items, PointF origin, float width, RenderContext context)
        {
            if (BackColor.A > 0)
                items.Add(new ShapeItem { Bounds = new RectangleF(origin.X, origin.Y, width, Height * 100f), BackColor = BackColor, Color = BackColor });
            foreach (var c in Controls)
                if (c.Visible) c.Render(items, origin, context);
        }

        public override string ToString() { return Name; }
    }

    public class ReportHeader : Section { }
    public class PageHeader : Section { }
    public class Detail : Section { }
    public class PageFooter : Section { }
    public class ReportFooter : Section { }
}
