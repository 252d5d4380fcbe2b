// Stand-in for Steema TeeChart (commercial, not available): a small working replacement written from the project's calls.
// The chart control: a 2D chart drawn with System.Drawing on screen and into bitmaps, with point dragging by the DragPoint tools.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Text;
using System.Windows.Forms;
using Steema.TeeChart.Drawing;
using Steema.TeeChart.Styles;
using Steema.TeeChart.Tools;

namespace Steema.TeeChart
{
    public enum LegendAlignments { Right, Top, Bottom }

    public enum AxisLabelStyle { Auto }

    public enum LegendStyles { Series }

    public enum ScrollModes { None }

    /// <summary>The handle that series and exports are given for a TChart.</summary>
    public class Chart
    {
        internal readonly TChart Parent;

        internal Chart(TChart parent)
        {
            Parent = parent;
        }
    }

    /// <summary>A text of the chart: header, footers, axis and legend titles.</summary>
    public class Title
    {
        private string _text = string.Empty;

        public string Text { get { return _text; } set { _text = value ?? string.Empty; } }
        public string Caption { get { return Text; } set { Text = value; } }
        public string[] Lines { get { return Text.Split('\n'); } set { Text = string.Join("\n", value); } }
        public ChartFont Font { get; } = new ChartFont();
        public ChartBrush Brush { get; } = new ChartBrush();
        public ChartPen Pen { get; } = new ChartPen();
        public bool Transparent { get; set; }
    }

    public class Legend
    {
        public bool Visible { get; set; } = true;
        public LegendAlignments Alignment { get; set; }
        public ChartFont Font { get; } = new ChartFont();
        public Title Title { get; } = new Title();
        public ChartBrush Brush { get; } = new ChartBrush();
        public LegendStyles LegendStyle { get; set; }
    }

    public class Aspect
    {
        public int ColorPaletteIndex { get; set; }
        /// <summary>
        /// View3D, Chart3DPercent, Orthogonal, ZOffset and the zoom values are only stored. The
        /// chart is always drawn flat, and series Depth is not used either, where TeeChart draws in
        /// 3D when View3D is true.
        /// </summary>
        public bool View3D { get; set; }
        public int Chart3DPercent { get; set; }
        public bool Orthogonal { get; set; }
        public SmoothingMode SmoothingMode { get; set; } = SmoothingMode.AntiAlias;
        public TextRenderingHint TextRenderingHint { get; set; } = TextRenderingHint.AntiAlias;
        public double ZOffset { get; set; }
        public int Zoom { get; set; }
        public double ZoomFloat { get; set; }
    }

    public class Wall
    {
        public ChartBrush Brush { get; } = new ChartBrush();
        public bool Transparent { get; set; }
        public bool Visible { get; set; } = true;
    }

    /// <summary>
    /// Walls are never painted, whatever their brushes or Visible say. TeeChart paints at least the
    /// back wall behind the plot.
    /// </summary>
    public class Walls
    {
        public Wall Back { get; } = new Wall();
        public Wall Bottom { get; } = new Wall();
        public Wall Left { get; } = new Wall();
        public Wall Right { get; } = new Wall();
        public bool Visible { get; set; } = true;
    }

    /// <summary>
    /// No member here is read while drawing. The chart always keeps 8 pixels from the control's
    /// edge, and no bevel, frame or panel fill is painted, whereas TeeChart applies the margins and
    /// draws the panel with its brush, pen and bevel.
    /// </summary>
    public class Panel
    {
        public Bevel Bevel { get; } = new Bevel();
        public ChartBrush Brush { get; } = new ChartBrush();
        public ChartPen Pen { get; } = new ChartPen();
        public double MarginBottom { get; set; }
        public double MarginLeft { get; set; }
        public double MarginRight { get; set; }
        public double MarginTop { get; set; }
    }

    public class Panning
    {
        public ScrollModes Allow { get; set; }
    }

    public class AxisLabels
    {
        public ChartFont Font { get; } = new ChartFont();
        public AxisLabelStyle Style { get; set; }
        public string ValueFormat { get; set; } = "#,##0.###";
        public string DateTimeFormat { get; set; } = string.Empty;
        public string Text { get; set; }
        public int Separation { get; set; }
    }

    public class AxisTicks : ChartPen
    {
        public int Length { get; set; } = 4;
    }

    public class Axes
    {
        internal Axes(TChart chart)
        {
            Left = new Axis(chart, false);
            Right = new Axis(chart, false);
            Top = new Axis(chart, true);
            Bottom = new Axis(chart, true);
            Depth = new Axis(chart, false);
            DepthTop = new Axis(chart, false);
        }

        public Axis Left { get; }
        public Axis Right { get; }
        public Axis Top { get; }
        public Axis Bottom { get; }
        public Axis Depth { get; }
        public Axis DepthTop { get; }
    }

    /// <summary>
    /// An axis of the chart. Only Left (Y) and Bottom (X) carry series. Drawing maps the range, automatic from the
    /// data or set, onto pixels, and keeps that mapping for the mouse.
    /// </summary>
    public class Axis
    {
        private readonly TChart _chart;
        private readonly bool _horizontal;
        private double _min, _max;
        private float _p0, _p1;

        internal Axis(TChart chart, bool horizontal)
        {
            _chart = chart;
            _horizontal = horizontal;
        }

        public bool Automatic
        {
            get { return AutomaticMaximum && AutomaticMinimum; }
            set { AutomaticMaximum = AutomaticMinimum = value; }
        }

        public bool AutomaticMaximum { get; set; } = true;
        public bool AutomaticMinimum { get; set; } = true;
        public double Maximum { get; set; }
        public double Minimum { get; set; }
        public int MaximumOffset { get; set; }
        public int MinimumOffset { get; set; }
        public double Increment { get; set; }
        public ChartPen MinorTicks { get; } = new ChartPen { Color = Color.Gray };
        public AxisLabels Labels { get; } = new AxisLabels();
        public Title Title { get; } = new Title();
        public ChartPen AxisPen { get; } = new ChartPen();
        public ChartPen Grid { get; } = new ChartPen { Color = Color.Silver, Style = DashStyle.Dot };
        public AxisTicks Ticks { get; } = new AxisTicks();
        public ChartPen TicksInner { get; } = new ChartPen();
        /// <summary>
        /// Visible is not read: the left and bottom axes are always drawn and the others never are,
        /// while TeeChart hides an axis whose Visible is false.
        /// </summary>
        public bool Visible { get; set; } = true;
        public double RelativePosition { get; set; }

        /// <summary>Largest value of the series on this axis (X for a horizontal axis; stacked bars add up).</summary>
        public double MaxYValue { get { return Data(true); } }

        public double MinYValue { get { return Data(false); } }

        public void SetMinMax(double min, double max)
        {
            Automatic = false;
            Minimum = min;
            Maximum = max;
            _chart.Changed();
        }

        private double Data(bool max)
        {
            double r = max ? double.MinValue : double.MaxValue;
            bool any = false;
            foreach (var s in _chart.Series)
                for (int i = 0; i < s.Count; i++)
                {
                    if (s.Nulls[i] && !_horizontal) continue;
                    double v = _horizontal ? s.XValues.Items[i] : s.Base(i) + s.YValues.Items[i];
                    r = max ? Math.Max(r, v) : Math.Min(r, v);
                    any = true;
                }
            return any ? r : 0;
        }

        internal bool IsDateTime
        {
            get
            {
                foreach (var s in _chart.Series)
                    if (s.Count > 0) return _horizontal && s.XValues.DateTime;
                return false;
            }
        }

        /// <summary>Fixes the range and maps it between pixel p0 (minimum) and p1 (maximum), less the offsets.</summary>
        internal void Layout(float p0, float p1)
        {
            double lo = AutomaticMinimum ? MinYValue : Minimum, hi = AutomaticMaximum ? MaxYValue : Maximum;
            // Bars stand on zero and take half a bar's room beside the first and last ones.
            double pad = -1;
            foreach (var s in _chart.Series)
            {
                var bar = s as CustomBar;
                if (bar != null && bar.Count > 0) pad = Math.Max(pad, _horizontal ? bar.Spacing() / 2 : 0);
            }
            if (pad >= 0 && AutomaticMinimum) lo = _horizontal ? lo - pad : Math.Min(lo, 0);
            if (pad >= 0 && AutomaticMaximum) hi = _horizontal ? hi + pad : Math.Max(hi, 0);
            if (lo > hi)
            {
                double t = lo;
                lo = hi;
                hi = t;
            }
            if (hi - lo < 1e-10)
            {
                lo -= 1;
                hi += 1;
            }
            _min = lo;
            _max = hi;
            _p0 = p0 + (_horizontal ? MinimumOffset : -MinimumOffset);
            _p1 = p1 + (_horizontal ? -MaximumOffset : MaximumOffset);
        }

        internal float Pos(double v)
        {
            return (float)(_p0 + (v - _min) / (_max - _min) * (_p1 - _p0));
        }

        internal double Value(float p)
        {
            return _p1 == _p0 ? _min : _min + (p - _p0) / (_p1 - _p0) * (_max - _min);
        }

        /// <summary>Label values: a 1-2-5 step that leaves each label its room, at least Increment.</summary>
        internal List<double> TickValues(float room)
        {
            int n = Math.Max(1, (int)(Math.Abs(_p1 - _p0) / room));
            double raw = (_max - _min) / n, mag = Math.Pow(10, Math.Floor(Math.Log10(raw))), step = 10 * mag;
            foreach (int m in new[] { 1, 2, 5 })
                if (m * mag >= raw)
                {
                    step = m * mag;
                    break;
                }
            if (IsDateTime && step > 0.5) step = Math.Ceiling(step);
            if (step < Increment) step = Increment;
            var list = new List<double>();
            double first = Math.Ceiling(_min / step - 1e-9);
            for (int k = 0; first + k <= _max / step + 1e-9; k++)
            {
                double v = (first + k) * step;
                list.Add(Math.Abs(v) < step * 1e-9 ? 0 : v);
            }
            return list;
        }

        internal string Format(double v)
        {
            return IsDateTime ? DateTime.FromOADate(v).ToString(Labels.DateTimeFormat) : v.ToString(Labels.ValueFormat);
        }
    }

    public class SeriesCollection : Collection<Series>
    {
        private readonly TChart _chart;

        internal SeriesCollection(TChart chart)
        {
            _chart = chart;
        }

        protected override void InsertItem(int index, Series item)
        {
            base.InsertItem(index, item);
            item.Owner = _chart;
            _chart.Changed();
        }

        protected override void RemoveItem(int index)
        {
            this[index].Owner = null;
            base.RemoveItem(index);
            _chart.Changed();
        }

        protected override void ClearItems()
        {
            foreach (var s in this) s.Owner = null;
            base.ClearItems();
            _chart.Changed();
        }
    }

    /// <summary>A plain 2D chart: header, legend, left and bottom axes with grid, and the series.</summary>
    public class TChart : Control
    {
        internal static readonly Color[] Palette =
        {
            Color.FromArgb(68, 102, 163), Color.FromArgb(243, 156, 53), Color.FromArgb(241, 76, 20), Color.FromArgb(78, 151, 168),
            Color.FromArgb(43, 64, 107), Color.FromArgb(29, 123, 99), Color.FromArgb(179, 8, 14), Color.FromArgb(244, 195, 0),
            Color.FromArgb(75, 173, 233), Color.FromArgb(120, 120, 120), Color.FromArgb(153, 102, 204), Color.FromArgb(102, 204, 102)
        };

        private bool _drawing;
        private DragPoint _drag;
        private int _dragIndex;
        private Cursor _cursor;

        public TChart()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor | ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint
                | ControlStyles.UserPaint | ControlStyles.ResizeRedraw, true);
            BackColor = Color.White;
            Chart = new Chart(this);
            Axes = new Axes(this);
            Series = new SeriesCollection(this);
            Header.Font.Size = 10;
        }

        public Chart Chart { get; }
        public Title Header { get; } = new Title();
        /// <summary>
        /// Footer, SubHeader and SubFooter keep their text but are never drawn; only Header is.
        /// TeeChart draws each of them that has text.
        /// </summary>
        public Title Footer { get; } = new Title();
        public Title SubHeader { get; } = new Title();
        public Title SubFooter { get; } = new Title();
        public Legend Legend { get; } = new Legend();
        public Axes Axes { get; }
        public SeriesCollection Series { get; }
        /// <summary>
        /// Only DragPoint tools here act, and only on the left mouse button, because Hit gives -1
        /// for every other kind. Other tools are kept without effect.
        /// </summary>
        public Collection<Tool> Tools { get; } = new Collection<Tool>();
        public Aspect Aspect { get; } = new Aspect();
        public Walls Walls { get; } = new Walls();
        public Panel Panel { get; } = new Panel();
        public Panning Panning { get; } = new Panning();

        protected override Size DefaultSize
        {
            get { return new Size(400, 250); }
        }

        internal void Changed()
        {
            if (!_drawing) Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Draw(e.Graphics, ClientRectangle, false);
        }

        /// <summary>Draws the whole chart into bounds; an export gets an opaque background.</summary>
        internal void Draw(Graphics g, Rectangle bounds, bool export)
        {
            _drawing = true;
            try
            {
                if (export)
                    using (var b = new SolidBrush(BackColor.A == 255 ? BackColor : Color.White)) g.FillRectangle(b, bounds);
                g.SmoothingMode = Aspect.SmoothingMode;
                g.TextRenderingHint = Aspect.TextRenderingHint;
                foreach (var s in Series)
                {
                    var source = s.DataSource as Series;
                    if (s.Function != null && source != null) s.Function.Calculate(source, s);
                }
                DrawChart(g, RectangleF.Inflate(bounds, -8, -8));
            }
            finally
            {
                _drawing = false;
            }
        }

        private void DrawChart(Graphics g, RectangleF r)
        {
            if (Header.Text.Length > 0)
            {
                var f = Header.Font.Get();
                var z = g.MeasureString(Header.Text, f);
                using (var b = new SolidBrush(Header.Font.Brush.Color)) g.DrawString(Header.Text, f, b, r.Left + (r.Width - z.Width) / 2, r.Top);
                r = RectangleF.FromLTRB(r.Left, r.Top + z.Height + 4, r.Right, r.Bottom);
            }

            // Legend: one entry per titled series shown in it; a column on the right, or rows at the top or bottom.
            var items = new List<Series>();
            if (Legend.Visible)
                foreach (var s in Series)
                    if (s.ShowInLegend && !string.IsNullOrEmpty(s.Title)) items.Add(s);
            var lf = Legend.Font.Get();
            float lh = lf.GetHeight(g) + 4, x = 0, y = 0, bw = 0;
            bool side = Legend.Alignment == LegendAlignments.Right;
            var at = new PointF[items.Count];
            for (int i = 0; i < items.Count; i++)
            {
                float w = g.MeasureString(items[i].Title, lf).Width + 30;
                if (i > 0 && (side || x + w > r.Width - 8))
                {
                    x = 0;
                    y += lh;
                }
                at[i] = new PointF(x, y);
                x += w;
                bw = Math.Max(bw, x);
            }
            var box = new RectangleF(0, 0, bw + 8, y + lh + 8);
            if (items.Count > 0)
            {
                if (side)
                {
                    box.Location = new PointF(r.Right - box.Width, r.Top);
                    r.Width -= box.Width + 8;
                }
                else
                {
                    box.Location = new PointF(r.Left + (r.Width - box.Width) / 2, Legend.Alignment == LegendAlignments.Top ? r.Top : r.Bottom - box.Height);
                    r = RectangleF.FromLTRB(r.Left, r.Top + (Legend.Alignment == LegendAlignments.Top ? box.Height + 4 : 0),
                        r.Right, r.Bottom - (Legend.Alignment == LegendAlignments.Top ? 0 : box.Height + 4));
                }
            }

            // Plot area: room for the rotated left title and labels, and for the bottom labels and title.
            Axis h = Axes.Bottom, v = Axes.Left;
            Font hf = h.Labels.Font.Get(), vf = v.Labels.Font.Get(), htf = h.Title.Font.Get(), vtf = v.Title.Font.Get();
            float hlh = hf.GetHeight(g), vlh = vf.GetHeight(g);
            float htH = h.Title.Text.Length > 0 ? htf.GetHeight(g) + 2 : 0, vtH = v.Title.Text.Length > 0 ? vtf.GetHeight(g) + 2 : 0;
            float bottom = r.Bottom - htH - hlh - h.Ticks.Length - 2;
            v.Layout(bottom, r.Top + vlh / 2);
            float vlw = 0;
            foreach (var t in v.TickValues(vlh + 8)) vlw = Math.Max(vlw, g.MeasureString(v.Format(t), vf).Width);
            var plot = RectangleF.FromLTRB(r.Left + vtH + vlw + v.Ticks.Length + 2, r.Top + vlh / 2, r.Right - 16, bottom);
            if (plot.Width < 1 || plot.Height < 1) return;
            h.Layout(plot.Left, plot.Right);
            v.Layout(plot.Bottom, plot.Top);

            using (var grid = v.Grid.Create())
            using (var tick = v.AxisPen.Create())
            using (var b = new SolidBrush(v.Labels.Font.Brush.Color))
                foreach (var t in v.TickValues(vlh + 8))
                {
                    float p = v.Pos(t);
                    if (p < plot.Top - 0.5f || p > plot.Bottom + 0.5f) continue;
                    if (v.Grid.Visible) g.DrawLine(grid, plot.Left, p, plot.Right, p);
                    g.DrawLine(tick, plot.Left - v.Ticks.Length, p, plot.Left, p);
                    string s = v.Format(t);
                    var z = g.MeasureString(s, vf);
                    g.DrawString(s, vf, b, plot.Left - v.Ticks.Length - z.Width, p - z.Height / 2);
                }

            // Bottom labels: the point labels of the first series that has any, else values (dates for DateTime X).
            Series named = null;
            foreach (var s in Series)
                if (named == null && s.Labels.Exists(l => !string.IsNullOrEmpty(l))) named = s;
            var marks = new List<KeyValuePair<double, string>>();
            if (named != null)
            {
                for (int i = 0; i < named.Count; i++)
                    if (!string.IsNullOrEmpty(named.Labels[i])) marks.Add(new KeyValuePair<double, string>(named.XValues.Items[i], named.Labels[i]));
            }
            else
            {
                float room = Math.Max(g.MeasureString(h.Format(h.Value(plot.Left)), hf).Width, g.MeasureString(h.Format(h.Value(plot.Right)), hf).Width) + 16;
                var ticks = h.TickValues(room);
                foreach (var t in ticks) marks.Add(new KeyValuePair<double, string>(t, h.Format(t)));
                if (h.MinorTicks.Visible && ticks.Count > 1)
                    using (var minor = h.MinorTicks.Create())
                    {
                        double step = ticks[1] - ticks[0];
                        for (double t = ticks[0] - step; t < ticks[ticks.Count - 1] + step; t += step / 4)
                        {
                            float p = h.Pos(t);
                            if (p >= plot.Left && p <= plot.Right) g.DrawLine(minor, p, plot.Bottom, p, plot.Bottom + 2);
                        }
                    }
            }
            float last = float.MinValue;
            using (var grid = h.Grid.Create())
            using (var tick = h.AxisPen.Create())
            using (var b = new SolidBrush(h.Labels.Font.Brush.Color))
                foreach (var m in marks)
                {
                    float p = h.Pos(m.Key);
                    if (p < plot.Left - 0.5f || p > plot.Right + 0.5f || p < last) continue;
                    var z = g.MeasureString(m.Value, hf);
                    if (p - z.Width / 2 < last) continue;
                    last = p + z.Width / 2 + 4;
                    if (h.Grid.Visible) g.DrawLine(grid, p, plot.Top, p, plot.Bottom);
                    g.DrawLine(tick, p, plot.Bottom, p, plot.Bottom + h.Ticks.Length);
                    g.DrawString(m.Value, hf, b, p - z.Width / 2, plot.Bottom + h.Ticks.Length);
                }

            using (var pen = v.AxisPen.Create()) g.DrawLine(pen, plot.Left, plot.Top, plot.Left, plot.Bottom);
            using (var pen = h.AxisPen.Create()) g.DrawLine(pen, plot.Left, plot.Bottom, plot.Right, plot.Bottom);
            if (htH > 0)
                using (var b = new SolidBrush(h.Title.Font.Brush.Color))
                {
                    var z = g.MeasureString(h.Title.Text, htf);
                    g.DrawString(h.Title.Text, htf, b, plot.Left + (plot.Width - z.Width) / 2, r.Bottom - htH);
                }
            if (vtH > 0)
                using (var b = new SolidBrush(v.Title.Font.Brush.Color))
                {
                    var state = g.Save();
                    g.TranslateTransform(r.Left, plot.Top + plot.Height / 2);
                    g.RotateTransform(-90);
                    g.DrawString(v.Title.Text, vtf, b, -g.MeasureString(v.Title.Text, vtf).Width / 2, 0);
                    g.Restore(state);
                }

            // Lines and bars stay inside the axes; pointers (the drag handles) and marks may stand on or beyond them.
            var clip = g.Save();
            g.SetClip(RectangleF.Inflate(plot, 1, 1), CombineMode.Intersect);
            foreach (var s in Series) s.Draw(g, h, v);
            g.Restore(clip);
            foreach (var s in Series) s.DrawPointers(g, h, v);
            foreach (var s in Series) s.DrawMarks(g, h, v);

            if (items.Count == 0) return;
            // The legend box is always white with a gray frame, and Legend.Title, Legend.Brush and
            // LegendStyle are not read. TeeChart fills the legend with its brush and shows its
            // title.
            g.FillRectangle(Brushes.White, box);
            g.DrawRectangle(Pens.Gray, box.X, box.Y, box.Width, box.Height);
            using (var b = new SolidBrush(Legend.Font.Brush.Color))
                for (int i = 0; i < items.Count; i++)
                {
                    float ix = box.X + 4 + at[i].X, iy = box.Y + 4 + at[i].Y;
                    items[i].DrawSymbol(g, Rectangle.Round(new RectangleF(ix, iy + 3, 20, lh - 6)));
                    g.DrawString(items[i].Title, lf, b, ix + 24, iy + 2);
                }
        }

        /// <summary>Index of the point of the tool's series under the mouse, or -1.</summary>
        private int Hit(Tool tool, Point p)
        {
            var d = tool as DragPoint;
            if (d == null || d.Series == null || d.Series.Owner != this) return -1;
            var s = d.Series;
            var line = s as Line;
            int rx = Math.Max(4, line == null ? 0 : line.Pointer.HorizSize) + 1, ry = Math.Max(4, line == null ? 0 : line.Pointer.VertSize) + 1;
            for (int i = s.Count - 1; i >= 0; i--)
                if (!s.Nulls[i] && Math.Abs(Axes.Bottom.Pos(s.XValues.Items[i]) - p.X) <= rx && Math.Abs(Axes.Left.Pos(s.YValues.Items[i]) - p.Y) <= ry) return i;
            return -1;
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Left)
                foreach (var t in Tools)
                {
                    int i = Hit(t, e.Location);
                    if (i < 0) continue;
                    _drag = (DragPoint)t;
                    _dragIndex = i;
                    break;
                }
            base.OnMouseDown(e);
        }

        /// <summary>While dragging, moves the point to the mouse (X, Y or both by Style) and raises Drag.</summary>
        protected override void OnMouseMove(MouseEventArgs e)
        {
            if (_drag != null && _dragIndex < _drag.Series.Count)
            {
                var s = _drag.Series;
                if (_drag.Style != DragPointStyles.Y) s.XValues.Items[_dragIndex] = Axes.Bottom.Value(e.X);
                if (_drag.Style != DragPointStyles.X) s.YValues.Items[_dragIndex] = Axes.Left.Value(e.Y);
                _drag.OnDrag(_dragIndex);
                Invalidate();
            }
            else
            {
                DragPoint over = null;
                foreach (var t in Tools)
                    if (over == null && Hit(t, e.Location) >= 0) over = (DragPoint)t;
                if (over != null && _cursor == null)
                {
                    _cursor = Cursor;
                    Cursor = over.Cursor;
                }
                else if (over == null && _cursor != null)
                {
                    Cursor = _cursor;
                    _cursor = null;
                }
            }
            base.OnMouseMove(e);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            _drag = null;
            base.OnMouseUp(e);
        }
    }
}
