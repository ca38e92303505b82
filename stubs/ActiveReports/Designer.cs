// Stand-in for DataDynamics.ActiveReports.Design (Designer, ReportExplorer, DesignerAction):
// a design surface that draws a report's sections and controls, lets the user select, move,
// resize, add (from ToolBoxItem) and delete controls, runs the layout and text actions of the
// designer tool bars on the selection, and loads, saves and sets up the page of the layout.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Linq;
using System.Windows.Forms;
using DataDynamics.ActiveReports.Document;

namespace DataDynamics.ActiveReports.Design
{
    /// <summary>
    /// This stub's enum lists only the actions its Designer handles or reports as disabled, unlike
    /// ActiveReports, whose DesignerAction also has edit actions such as cut, copy and paste.
    /// </summary>
    public enum DesignerAction
    {
        Bold,
        Italic,
        Underline,
        Bullets,
        IncreaseIndent,
        DecreaseIndent,
        EditScript,
        ReorderGroups,
        ViewGrid,
        AlignLeft,
        Center,
        AlignRight,
        Justify,
        BringToFront,
        SendToBack,
        MakeSameHeight,
        MakeSameWidth,
        MakeSameSize,
        AlignTops,
        AlignBottoms,
        AlignLefts,
        AlignRights,
        AlignMiddles,
        AlignCenters,
        SizeToGrid,
        MakeHorizSpaceEqual,
        IncreaseHorizSpace,
        DecreaseHorizSpace,
        MakeVertSpaceEqual,
        IncreaseVertSpace,
        DecreaseVertSpace,
        CenterHoriz,
        CenterVert,
        RemoveHorizSpace,
        RemoveVertSpace,
        FileSave,
        FileOpen,
        PageSetup,
    }

    /// <summary>The selected sections and controls; the first is the one others align to.</summary>
    public class Selection
    {
        internal readonly List<object> Items = new List<object>();

        public int Count { get { return Items.Count; } }

        public object this[int index] { get { return Items[index]; } }
    }

    public class Designer : UserControl
    {
        private const int TitleHeight = 18, LeftEdge = 10;
        private const float GridSize = 0.125f;

        private ActiveReport m_Report = new ActiveReport();
        private bool m_ShowGrid = true;
        private float m_Dpi = 96f;
        private enum Mode { None, Move, Resize, SectionResize }
        private Mode m_Mode;
        private PointF m_DragStart;
        private Section m_DragSection;
        private List<RectangleF> m_Original = new List<RectangleF>();
        private float m_OriginalHeight;
        private bool m_Moved;

        public Designer()
        {
            DoubleBuffered = true;
            AutoScroll = true;
            BackColor = SystemColors.AppWorkspace;
            using (var g = CreateGraphics()) m_Dpi = g.DpiX;
            UpdateScrollSize();
        }

        public event EventHandler SelectionChanged;
        public event EventHandler StatusChanged;

        /// <summary>Raised when sections or controls are added, removed or reloaded.</summary>
        internal event EventHandler LayoutChanged;

        public ActiveReport Report { get { return m_Report; } }

        public Selection Selection { get; } = new Selection();

        public bool IsDirty { get; set; }

        /// <summary>Controls can be selected but not moved or resized.</summary>
        public bool LockControls { get; set; }

        /// <summary>When set, it shows the selection.</summary>
        public PropertyGrid PropertyGrid { get; set; }

        /// <summary>Kept only: the stand-in has no report tabs or data source icon.</summary>
        public bool ReportTabsVisible { get; set; }
        public bool ShowDataSourceIcon { get; set; }
        public object Toolbox { get; set; }

        /// <summary>The name of the control type the next click places ("TextBox", "Label",
        /// "CheckBox", "Line", "Shape", "PageBreak"); Nothing selects.</summary>
        public object ToolBoxItem { get; set; }

        public void LoadReport(string fileName)
        {
            var report = new ActiveReport();
            report.LoadLayout(fileName);
            m_Report = report;
            Selection.Items.Clear();
            IsDirty = false;
            UpdateScrollSize();
            LayoutChanged?.Invoke(this, EventArgs.Empty);
            OnSelectionChanged();
        }

        #region Geometry

        /// <summary>The printed width: PrintWidth, or A4 less the margins.</summary>
        private float ReportWidth
        {
            get { return m_Report.PrintWidth > 0 ? m_Report.PrintWidth : 8.27f - m_Report.PageSettings.LeftMargin - m_Report.PageSettings.RightMargin; }
        }

        /// <summary>Top of each section's body in surface pixels (unscrolled).</summary>
        private IEnumerable<Tuple<Section, float>> SectionTops()
        {
            float y = 10;
            foreach (var s in m_Report.Sections)
            {
                yield return Tuple.Create(s, y + TitleHeight);
                y += TitleHeight + s.Height * m_Dpi;
            }
        }

        private void UpdateScrollSize()
        {
            float height = 20 + m_Report.Sections.Sum(s => TitleHeight + s.Height * m_Dpi);
            AutoScrollMinSize = new Size((int)(LeftEdge * 2 + ReportWidth * m_Dpi), (int)height);
            Invalidate();
        }

        /// <summary>The section under a point and the point in inches from that section's corner.</summary>
        private Section HitSection(Point p, out PointF local, out bool inTitle)
        {
            local = PointF.Empty;
            inTitle = false;
            float x = p.X - AutoScrollPosition.X, y = p.Y - AutoScrollPosition.Y;
            foreach (var t in SectionTops())
            {
                float bottom = t.Item2 + t.Item1.Height * m_Dpi;
                if (y >= t.Item2 - TitleHeight && y < bottom + 3)
                {
                    inTitle = y < t.Item2;
                    local = new PointF((x - LeftEdge) / m_Dpi, (y - t.Item2) / m_Dpi);
                    return t.Item1;
                }
            }
            return null;
        }

        private ARControl HitControl(Section section, PointF local)
        {
            float slack = 3f / m_Dpi;
            for (int i = section.Controls.Count - 1; i >= 0; i--)
            {
                var c = section.Controls[i];
                var r = RectangleF.FromLTRB(Math.Min(c.Left, c.Left + c.Width), Math.Min(c.Top, c.Top + c.Height),
                                            Math.Max(c.Left, c.Left + c.Width), Math.Max(c.Top, c.Top + c.Height));
                r.Inflate(slack, slack);
                if (r.Contains(local)) return c;
            }
            return null;
        }

        private float Snap(float v)
        {
            return m_ShowGrid ? (float)Math.Round(v / GridSize) * GridSize : v;
        }

        #endregion

        #region Painting

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            float ox = AutoScrollPosition.X + LeftEdge, oy = AutoScrollPosition.Y;
            float width = ReportWidth * m_Dpi;
            var context = new RenderContext { Report = m_Report, Design = true };
            foreach (var t in SectionTops())
            {
                var s = t.Item1;
                float top = oy + t.Item2;
                var title = new RectangleF(ox, top - TitleHeight, width, TitleHeight);
                g.FillRectangle(Selection.Items.Contains(s) ? SystemBrushes.Highlight : SystemBrushes.Control, title);
                g.DrawString(s.Name, Font, Selection.Items.Contains(s) ? SystemBrushes.HighlightText : SystemBrushes.ControlText, title.X + 4, title.Y + 2);
                var body = new RectangleF(ox, top, width, s.Height * m_Dpi);
                g.FillRectangle(Brushes.White, body);
                if (m_ShowGrid)
                    for (float gx = 0; gx < ReportWidth; gx += GridSize * 2)
                        for (float gy = 0; gy < s.Height; gy += GridSize * 2)
                            g.FillRectangle(Brushes.Silver, body.X + gx * m_Dpi, body.Y + gy * m_Dpi, 1, 1);

                var items = new List<PageItem>();
                s.Render(items, new PointF(body.X * 100f / m_Dpi, body.Y * 100f / m_Dpi), width * 100f / m_Dpi, context);
                var state = g.Save();
                g.SetClip(body);
                g.ScaleTransform(m_Dpi / 100f, m_Dpi / 100f);
                foreach (var item in items) item.Draw(g);
                g.Restore(state);

                foreach (var c in s.Controls)
                {
                    var r = new RectangleF(body.X + Math.Min(c.Left, c.Left + c.Width) * m_Dpi, body.Y + Math.Min(c.Top, c.Top + c.Height) * m_Dpi,
                                           Math.Abs(c.Width) * m_Dpi, Math.Abs(c.Height) * m_Dpi);
                    if (Selection.Items.Contains(c))
                    {
                        using (var pen = new Pen(SystemColors.Highlight, 2)) g.DrawRectangle(pen, r.X - 1, r.Y - 1, r.Width + 2, r.Height + 2);
                        g.FillRectangle(SystemBrushes.Highlight, body.X + (c.Left + c.Width) * m_Dpi - 3, body.Y + (c.Top + c.Height) * m_Dpi - 3, 6, 6);
                    }
                    else if (!(c is Line))
                        using (var pen = new Pen(Color.LightGray) { DashStyle = System.Drawing.Drawing2D.DashStyle.Dot })
                            g.DrawRectangle(pen, r.X, r.Y, r.Width, r.Height);
                }
            }
        }

        protected override void OnMouseEnter(EventArgs e)
        {
            // Properties may have been changed in a property grid meanwhile.
            base.OnMouseEnter(e);
            UpdateScrollSize();
        }

        #endregion

        #region Mouse and keys

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            Focus();
            if (e.Button != MouseButtons.Left) return;
            PointF local;
            bool inTitle;
            var section = HitSection(e.Location, out local, out inTitle);
            if (section == null) return;

            var type = ToolBoxItem as string;
            if (type != null)
            {
                ToolBoxItem = null;
                var created = ARControl.Create(type);
                if (created == null || inTitle) return;
                created.Left = created is PageBreak ? 0 : Snap(local.X);
                created.Top = Snap(local.Y);
                if (created is PageBreak) created.Width = ReportWidth;
                int n = 1;
                while (m_Report.Sections.SelectMany(s => s.Controls).Any(c => c.Name == type + n)) n++;
                created.Name = type + n;
                var label = created as Label;
                if (label != null) label.Text = created.Name;
                section.Controls.Add(created);
                Changed(true);
                LayoutChanged?.Invoke(this, EventArgs.Empty);
                Select(created, false);
                return;
            }

            m_DragSection = section;
            m_DragStart = local;
            m_Moved = false;
            var hit = inTitle ? null : HitControl(section, local);
            var single = Selection.Count == 1 ? Selection[0] as ARControl : null;
            if (single != null && single.Parent == section && !LockControls
                && Math.Abs(local.X - (single.Left + single.Width)) * m_Dpi <= 4 && Math.Abs(local.Y - (single.Top + single.Height)) * m_Dpi <= 4)
            {
                m_Mode = Mode.Resize;
                m_Original = new List<RectangleF> { single.Bounds };
                return;
            }
            if (hit == null)
            {
                m_Mode = !inTitle && Math.Abs(local.Y - section.Height) * m_Dpi <= 3 ? Mode.SectionResize : Mode.None;
                m_OriginalHeight = section.Height;
                Select(section, false);
                return;
            }
            if ((ModifierKeys & Keys.Control) != 0)
            {
                Select(hit, true);
                m_Mode = Mode.None;
                return;
            }
            if (!Selection.Items.Contains(hit)) Select(hit, false);
            m_Mode = LockControls ? Mode.None : Mode.Move;
            m_Original = Selection.Items.OfType<ARControl>().Select(c => c.Bounds).ToList();
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (m_Mode == Mode.None || e.Button != MouseButtons.Left) return;
            float dx = (e.X - AutoScrollPosition.X - LeftEdge) / m_Dpi - m_DragStart.X;
            float top = SectionTops().First(t => t.Item1 == m_DragSection).Item2;
            float dy = (e.Y - AutoScrollPosition.Y - top) / m_Dpi - m_DragStart.Y;
            var controls = Selection.Items.OfType<ARControl>().ToList();
            switch (m_Mode)
            {
                case Mode.Move:
                    for (int i = 0; i < controls.Count && i < m_Original.Count; i++)
                    {
                        controls[i].Left = Snap(m_Original[i].X + dx);
                        controls[i].Top = Snap(m_Original[i].Y + dy);
                    }
                    break;
                case Mode.Resize:
                    controls[0].Width = Snap(m_Original[0].Width + dx);
                    controls[0].Height = Snap(m_Original[0].Height + dy);
                    break;
                case Mode.SectionResize:
                    m_DragSection.Height = Math.Max(0, Snap(m_OriginalHeight + dy));
                    UpdateScrollSize();
                    break;
            }
            m_Moved = true;
            Invalidate();
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (m_Moved) Changed(true);
            m_Mode = Mode.None;
            m_Moved = false;
        }

        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            if (keyData == Keys.Delete && Selection.Items.OfType<ARControl>().Any())
            {
                foreach (var c in Selection.Items.OfType<ARControl>().ToList()) c.Parent.Controls.Remove(c);
                Selection.Items.Clear();
                Changed(true);
                LayoutChanged?.Invoke(this, EventArgs.Empty);
                OnSelectionChanged();
                return true;
            }
            return base.ProcessCmdKey(ref msg, keyData);
        }

        /// <summary>Selects a section or control, alone or (toggled) with the others.</summary>
        internal void Select(object item, bool add)
        {
            // Sections are selected alone; a control added with Ctrl is toggled.
            if (!add || item is Section || Selection.Items.Any(o => o is Section)) Selection.Items.Clear();
            else if (Selection.Items.Remove(item)) item = null;
            if (item != null) Selection.Items.Add(item);
            OnSelectionChanged();
        }

        private void OnSelectionChanged()
        {
            if (PropertyGrid != null) PropertyGrid.SelectedObjects = Selection.Items.ToArray();
            Invalidate();
            SelectionChanged?.Invoke(this, EventArgs.Empty);
            StatusChanged?.Invoke(this, EventArgs.Empty);
        }

        private void Changed(bool dirty)
        {
            if (dirty) IsDirty = true;
            UpdateScrollSize();
            PropertyGrid?.Refresh();
            StatusChanged?.Invoke(this, EventArgs.Empty);
        }

        #endregion

        #region Actions

        private List<ARControl> SelectedControls { get { return Selection.Items.OfType<ARControl>().ToList(); } }

        private List<TextControl> TextControls { get { return Selection.Items.OfType<TextControl>().ToList(); } }

        public bool QueryActionEnabled(DesignerAction action)
        {
            int controls = SelectedControls.Count;
            switch (action)
            {
                case DesignerAction.Bold:
                case DesignerAction.Italic:
                case DesignerAction.Underline:
                case DesignerAction.AlignLeft:
                case DesignerAction.Center:
                case DesignerAction.AlignRight:
                case DesignerAction.Justify:
                    return TextControls.Count > 0;
                case DesignerAction.Bullets:
                case DesignerAction.IncreaseIndent:
                case DesignerAction.DecreaseIndent:
                    return false; // rich text only; the stand-in has no rich text control
                case DesignerAction.ReorderGroups:
                    return false; // the stand-in's layouts have no group sections
                case DesignerAction.EditScript:
                case DesignerAction.ViewGrid:
                case DesignerAction.FileSave:
                case DesignerAction.FileOpen:
                case DesignerAction.PageSetup:
                    return true;
                case DesignerAction.BringToFront:
                case DesignerAction.SendToBack:
                case DesignerAction.SizeToGrid:
                case DesignerAction.CenterHoriz:
                case DesignerAction.CenterVert:
                    return controls >= 1 && !LockControls;
                case DesignerAction.MakeHorizSpaceEqual:
                case DesignerAction.MakeVertSpaceEqual:
                    return controls >= 3 && !LockControls;
                default:
                    return controls >= 2 && !LockControls;
            }
        }

        public bool QueryActionChecked(DesignerAction action)
        {
            var text = TextControls;
            switch (action)
            {
                case DesignerAction.Bold: return text.Count > 0 && text.All(t => t.Font.Bold);
                case DesignerAction.Italic: return text.Count > 0 && text.All(t => t.Font.Italic);
                case DesignerAction.Underline: return text.Count > 0 && text.All(t => t.Font.Underline);
                case DesignerAction.AlignLeft: return text.Count > 0 && text.All(t => t.Alignment == TextAlignment.Left);
                case DesignerAction.Center: return text.Count > 0 && text.All(t => t.Alignment == TextAlignment.Center);
                case DesignerAction.AlignRight: return text.Count > 0 && text.All(t => t.Alignment == TextAlignment.Right);
                case DesignerAction.Justify: return text.Count > 0 && text.All(t => t.Alignment == TextAlignment.Justify);
                case DesignerAction.ViewGrid: return m_ShowGrid;
                default: return false;
            }
        }

        public void ExecuteAction(DesignerAction action)
        {
            if (!QueryActionEnabled(action)) return;
            var controls = SelectedControls;
            var first = controls.FirstOrDefault();
            switch (action)
            {
                case DesignerAction.Bold: ToggleStyle(FontStyle.Bold, QueryActionChecked(action)); break;
                case DesignerAction.Italic: ToggleStyle(FontStyle.Italic, QueryActionChecked(action)); break;
                case DesignerAction.Underline: ToggleStyle(FontStyle.Underline, QueryActionChecked(action)); break;
                case DesignerAction.AlignLeft: TextControls.ForEach(t => t.Alignment = TextAlignment.Left); break;
                case DesignerAction.Center: TextControls.ForEach(t => t.Alignment = TextAlignment.Center); break;
                case DesignerAction.AlignRight: TextControls.ForEach(t => t.Alignment = TextAlignment.Right); break;
                case DesignerAction.Justify: TextControls.ForEach(t => t.Alignment = TextAlignment.Justify); break;
                case DesignerAction.ViewGrid: m_ShowGrid = !m_ShowGrid; Changed(false); return;
                case DesignerAction.EditScript: EditScript(); return;
                case DesignerAction.FileSave: FileSave(); return;
                case DesignerAction.FileOpen: FileOpen(); return;
                case DesignerAction.PageSetup: PageSetup(); return;
                case DesignerAction.BringToFront:
                    foreach (var c in controls) { var s = c.Parent; s.Controls.Remove(c); s.Controls.Add(c); }
                    break;
                case DesignerAction.SendToBack:
                    foreach (var c in Enumerable.Reverse(controls)) { var s = c.Parent; s.Controls.Remove(c); s.Controls.Insert(0, c); }
                    break;
                case DesignerAction.MakeSameHeight: controls.ForEach(c => c.Height = first.Height); break;
                case DesignerAction.MakeSameWidth: controls.ForEach(c => c.Width = first.Width); break;
                case DesignerAction.MakeSameSize: controls.ForEach(c => { c.Width = first.Width; c.Height = first.Height; }); break;
                case DesignerAction.AlignTops: controls.ForEach(c => c.Top = first.Top); break;
                case DesignerAction.AlignBottoms: controls.ForEach(c => c.Top = first.Top + first.Height - c.Height); break;
                case DesignerAction.AlignLefts: controls.ForEach(c => c.Left = first.Left); break;
                case DesignerAction.AlignRights: controls.ForEach(c => c.Left = first.Left + first.Width - c.Width); break;
                case DesignerAction.AlignMiddles: controls.ForEach(c => c.Top = first.Top + (first.Height - c.Height) / 2); break;
                case DesignerAction.AlignCenters: controls.ForEach(c => c.Left = first.Left + (first.Width - c.Width) / 2); break;
                case DesignerAction.SizeToGrid:
                    controls.ForEach(c =>
                    {
                        c.Left = Round(c.Left); c.Top = Round(c.Top);
                        c.Width = Round(c.Width); c.Height = Round(c.Height);
                    });
                    break;
                case DesignerAction.MakeHorizSpaceEqual: Space(controls, true, null); break;
                case DesignerAction.IncreaseHorizSpace: Space(controls, true, +GridSize); break;
                case DesignerAction.DecreaseHorizSpace: Space(controls, true, -GridSize); break;
                case DesignerAction.RemoveHorizSpace: Space(controls, true, 0f); break;
                case DesignerAction.MakeVertSpaceEqual: Space(controls, false, null); break;
                case DesignerAction.IncreaseVertSpace: Space(controls, false, +GridSize); break;
                case DesignerAction.DecreaseVertSpace: Space(controls, false, -GridSize); break;
                case DesignerAction.RemoveVertSpace: Space(controls, false, 0f); break;
                case DesignerAction.CenterHoriz:
                    {
                        float l = controls.Min(c => c.Left), r = controls.Max(c => c.Left + c.Width);
                        float d = (ReportWidth - (r - l)) / 2 - l;
                        controls.ForEach(c => c.Left += d);
                    }
                    break;
                case DesignerAction.CenterVert:
                    {
                        float t = controls.Min(c => c.Top), b = controls.Max(c => c.Top + c.Height);
                        float d = (first.Parent.Height - (b - t)) / 2 - t;
                        controls.ForEach(c => c.Top += d);
                    }
                    break;
            }
            Changed(true);
        }

        private static float Round(float v)
        {
            return (float)Math.Round(v / GridSize) * GridSize;
        }

        private void ToggleStyle(FontStyle style, bool isSet)
        {
            foreach (var t in TextControls)
                t.Font = new Font(t.Font, isSet ? t.Font.Style & ~style : t.Font.Style | style);
        }

        /// <summary>Spaces the controls along one axis, in order of position: evenly between the
        /// outer ones (step null), or each gap changed by step (0 removes the gaps).</summary>
        private static void Space(List<ARControl> controls, bool horizontal, float? step)
        {
            Func<ARControl, float> pos = c => horizontal ? c.Left : c.Top;
            Func<ARControl, float> size = c => horizontal ? c.Width : c.Height;
            Action<ARControl, float> set = (c, v) => { if (horizontal) c.Left = v; else c.Top = v; };
            var sorted = controls.OrderBy(pos).ToList();
            if (step == null)
            {
                float total = pos(sorted.Last()) + size(sorted.Last()) - pos(sorted[0]);
                float gap = (total - sorted.Sum(size)) / (sorted.Count - 1);
                float at = pos(sorted[0]);
                foreach (var c in sorted) { set(c, at); at += size(c) + gap; }
            }
            else if (step.Value == 0f)
            {
                float at = pos(sorted[0]);
                foreach (var c in sorted) { set(c, at); at += size(c); }
            }
            else
                for (int i = 1; i < sorted.Count; i++)
                    set(sorted[i], Math.Max(pos(sorted[i]) + i * step.Value, pos(sorted[i - 1]) + size(sorted[i - 1])));
        }

        private void EditScript()
        {
            using (var form = new Form { Text = "Skript", Width = 600, Height = 400, StartPosition = FormStartPosition.CenterParent })
            {
                var text = new System.Windows.Forms.TextBox { Multiline = true, Dock = DockStyle.Fill, ScrollBars = ScrollBars.Both, AcceptsTab = true, AcceptsReturn = true, Text = m_Report.Script, Font = new Font(FontFamily.GenericMonospace, 9f) };
                var ok = new System.Windows.Forms.Button { Text = "OK", DialogResult = DialogResult.OK, Dock = DockStyle.Bottom };
                form.Controls.Add(text);
                form.Controls.Add(ok);
                form.AcceptButton = null;
                if (form.ShowDialog(this) == DialogResult.OK && text.Text != m_Report.Script)
                {
                    m_Report.Script = text.Text;
                    Changed(true);
                }
            }
        }

        private void FileSave()
        {
            using (var dialog = new SaveFileDialog { Filter = "ActiveReports-Druckvorlage|*.rpx", DefaultExt = "rpx" })
                if (dialog.ShowDialog(this) == DialogResult.OK) m_Report.SaveLayout(dialog.FileName);
        }

        private void FileOpen()
        {
            using (var dialog = new OpenFileDialog { Filter = "ActiveReports-Druckvorlage|*.rpx" })
                if (dialog.ShowDialog(this) == DialogResult.OK)
                {
                    LoadReport(dialog.FileName);
                    IsDirty = true;
                }
        }

        private void PageSetup()
        {
            var printer = m_Report.Document.Printer;
            var page = m_Report.PageSettings;
            try
            {
                printer.DefaultPageSettings.Margins = new Margins((int)(page.LeftMargin * 100), (int)(page.RightMargin * 100), (int)(page.TopMargin * 100), (int)(page.BottomMargin * 100));
                printer.DefaultPageSettings.Landscape = page.Landscape;
                using (var dialog = new PageSetupDialog { Document = printer })
                    if (dialog.ShowDialog(this) == DialogResult.OK)
                    {
                        var m = printer.DefaultPageSettings.Margins;
                        page.LeftMargin = m.Left / 100f;
                        page.RightMargin = m.Right / 100f;
                        page.TopMargin = m.Top / 100f;
                        page.BottomMargin = m.Bottom / 100f;
                        page.Landscape = printer.DefaultPageSettings.Landscape;
                        Changed(true);
                    }
            }
            catch (InvalidPrinterException ex)
            {
                MessageBox.Show(this, ex.Message, "Seite einrichten", MessageBoxButtons.OK, MessageBoxIcon.Information);
            }
        }

        #endregion
    }

    /// <summary>A tree of the designer's report: its sections and their controls. Picking a node
    /// selects it in the designer.</summary>
    public class ReportExplorer : UserControl
    {
        private readonly TreeView m_Tree = new TreeView();
        private Designer m_Designer;
        private bool m_Updating;

        public ReportExplorer()
        {
            m_Tree.Dock = DockStyle.Fill;
            m_Tree.HideSelection = false;
            m_Tree.AfterSelect += (s, e) =>
            {
                if (!m_Updating && m_Designer != null && e.Node?.Tag != null) m_Designer.Select(e.Node.Tag, false);
            };
            Controls.Add(m_Tree);
        }

        public Designer ReportDesigner
        {
            get { return m_Designer; }
            set
            {
                if (m_Designer != null)
                {
                    m_Designer.LayoutChanged -= DesignerLayoutChanged;
                    m_Designer.SelectionChanged -= DesignerSelectionChanged;
                }
                m_Designer = value;
                if (value != null)
                {
                    value.LayoutChanged += DesignerLayoutChanged;
                    value.SelectionChanged += DesignerSelectionChanged;
                }
                Fill();
            }
        }

        private void DesignerLayoutChanged(object sender, EventArgs e) { Fill(); }

        private void DesignerSelectionChanged(object sender, EventArgs e)
        {
            if (m_Designer.Selection.Count == 0) return;
            var item = m_Designer.Selection[0];
            m_Updating = true;
            foreach (TreeNode root in m_Tree.Nodes)
                foreach (TreeNode section in root.Nodes)
                {
                    if (section.Tag == item) m_Tree.SelectedNode = section;
                    foreach (TreeNode control in section.Nodes)
                        if (control.Tag == item) m_Tree.SelectedNode = control;
                }
            m_Updating = false;
        }

        private void Fill()
        {
            m_Tree.BeginUpdate();
            m_Tree.Nodes.Clear();
            if (m_Designer != null)
            {
                var report = m_Designer.Report;
                var root = m_Tree.Nodes.Add(report.Name);
                foreach (var s in report.Sections)
                {
                    var node = root.Nodes.Add(s.Name);
                    node.Tag = s;
                    foreach (var c in s.Controls)
                        node.Nodes.Add(new TreeNode(c.Name + " (" + c.GetType().Name + ")") { Tag = c });
                }
                m_Tree.ExpandAll();
            }
            m_Tree.EndUpdate();
        }
    }
}
