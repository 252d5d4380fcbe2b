// Stand-in for Steema TeeChart (commercial, not available): a small working replacement written from the project's calls.
// Series kinds and their point data. Each series draws itself on the chart's left and bottom axes.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Globalization;
using System.Xml;
using Steema.TeeChart.Drawing;

namespace Steema.TeeChart.Styles
{
    public enum PointerStyles { Rectangle, Circle, Triangle, Down, Cross, Star, Diamond, Square, Dot, Sphere, RoundRect, Up, Horizontal, Vertical, Nothing }

    public enum MultiBars { None, Stacked }

    public enum MarksStyles { Label, Value, XValue }

    public enum ArrowHeadStyles { None }

    public enum TreatNullsStyle { DoNotPaint, Ignore }

    public enum ValueListOrder { None, Ascending }

    /// <summary>X or Y values of a series. Writing a value redraws the chart.</summary>
    public class ValueList
    {
        internal readonly List<double> Items = new List<double>();
        private readonly Series _series;
        internal bool DateTime;

        internal ValueList(Series series)
        {
            _series = series;
        }

        public string DataMember { get; set; }
        public ValueListOrder Order { get; set; }
        public double First { get { return Items[0]; } }
        public double Last { get { return Items[Items.Count - 1]; } }

        public double this[int index]
        {
            get { return Items[index]; }
            set { Items[index] = value; _series.Invalidate(); }
        }
    }

    /// <summary>One point of a series, read and written through to the series.</summary>
    public class SeriesPoint
    {
        protected readonly Series Series;
        protected readonly int Index;

        internal SeriesPoint(Series series, int index)
        {
            Series = series;
            Index = index;
        }

        public string Label
        {
            get { return Series.Labels[Index]; }
            set { Series.Labels[Index] = value; Series.Invalidate(); }
        }

        public Color Color
        {
            get { return Series.PointColor(Index); }
            set { Series.Colors[Index] = value; Series.Invalidate(); }
        }

        public double X
        {
            get { return Series.XValues[Index]; }
            set { Series.XValues[Index] = value; }
        }

        public double Y
        {
            get { return Series.YValues[Index]; }
            set { Series.Nulls[Index] = false; Series.YValues[Index] = value; }
        }
    }

    public class SeriesXYPoint : SeriesPoint
    {
        internal SeriesXYPoint(Series series, int index) : base(series, index) { }
    }

    public class SeriesPointer
    {
        public bool Visible { get; set; }
        public PointerStyles Style { get; set; }
        public Color Color { get; set; }
        public int HorizSize { get; set; } = 4;
        public int VertSize { get; set; } = 4;
        public Series Series { get; set; }
        public ChartBrush Brush { get; } = new ChartBrush();
        public bool Dark3D { get; set; }
        public bool Draw3D { get; set; }

        /// <summary>
        /// Draw3D and Dark3D are stored but not read, so a Sphere or any other style is always
        /// drawn flat with a black outline, where TeeChart shades 3D pointers.
        /// </summary>
        internal void Draw(Graphics g, float x, float y, Color color)
        {
            float w = HorizSize, h = VertSize;
            if (!Color.IsEmpty) color = Color;
            if (Style == PointerStyles.Nothing || color.A == 0 && !Brush.Gradient.Visible) return;
            var r = new RectangleF(x - w, y - h, 2 * w, 2 * h);
            PointF[] p;
            switch (Style)
            {
                case PointerStyles.Triangle:
                case PointerStyles.Up: p = new[] { new PointF(x - w, y + h), new PointF(x, y - h), new PointF(x + w, y + h) }; break;
                case PointerStyles.Down: p = new[] { new PointF(x - w, y - h), new PointF(x, y + h), new PointF(x + w, y - h) }; break;
                case PointerStyles.Diamond: p = new[] { new PointF(x - w, y), new PointF(x, y - h), new PointF(x + w, y), new PointF(x, y + h) }; break;
                default: p = null; break;
            }
            using (var pen = new Pen(Color.FromArgb(color.A, Color.Black)))
            {
                switch (Style)
                {
                    case PointerStyles.Cross: g.DrawLine(pen, x - w, y, x + w, y); g.DrawLine(pen, x, y - h, x, y + h); return;
                    case PointerStyles.Star: g.DrawLine(pen, x - w, y - h, x + w, y + h); g.DrawLine(pen, x - w, y + h, x + w, y - h); return;
                    case PointerStyles.Horizontal: g.DrawLine(pen, x - w, y, x + w, y); return;
                    case PointerStyles.Vertical: g.DrawLine(pen, x, y - h, x, y + h); return;
                }
                // Only StartColor and EndColor of the gradient are used, always top to bottom.
                // MiddleColor, UseMiddle and the sigma values are ignored, where TeeChart blends
                // through them.
                using (Brush b = Brush.Gradient.Visible
                    ? new LinearGradientBrush(r, Brush.Gradient.StartColor, Brush.Gradient.EndColor, LinearGradientMode.Vertical)
                    : (Brush)new SolidBrush(color))
                {
                    var path = new GraphicsPath();
                    if (p != null) path.AddPolygon(p);
                    else if (Style == PointerStyles.Circle || Style == PointerStyles.Dot || Style == PointerStyles.Sphere) path.AddEllipse(r);
                    else path.AddRectangle(r);
                    g.FillPath(b, path);
                    g.DrawPath(pen, path);
                }
            }
        }
    }

    public class MarksCallout : SeriesPointer
    {
        public int Distance { get; set; }
        public ArrowHeadStyles ArrowHead { get; set; }
        public int ArrowHeadSize { get; set; }
        public int Length { get; set; }
    }

    public class MarkItem
    {
        public bool Visible { get; set; } = true;
    }

    public class MarkItems
    {
        private readonly Dictionary<int, MarkItem> _items = new Dictionary<int, MarkItem>();

        public MarkItem this[int index]
        {
            get
            {
                MarkItem item;
                if (!_items.TryGetValue(index, out item)) _items[index] = item = new MarkItem();
                return item;
            }
        }
    }

    /// <summary>Value texts drawn next to the points.</summary>
    public class Marks
    {
        public bool Visible { get; set; }
        public ChartFont Font { get; } = new ChartFont();
        public int ArrowLength { get; set; } = 8;
        public MarksCallout Callout { get; } = new MarksCallout();
        public MarkItems Items { get; } = new MarkItems();
        public MarksStyles Style { get; set; }
        public TextShapeStyle ShapeStyle { get; set; }
        public ChartPen Arrow { get; } = new ChartPen();
        public Series Series { get; set; }
        public Shadow Shadow { get; } = new Shadow();

        /// <summary>
        /// Callout, Arrow, ShapeStyle and Shadow are stored but not drawn. Each mark is a plain
        /// light-yellow box with a gray frame, above the point, or below it when ArrowLength is
        /// negative, with no line joining it to the point. TeeChart draws that arrow and the chosen
        /// shape.
        /// </summary>
        internal void Draw(Graphics g, Series s, int i, float x, float y)
        {
            if (!Visible || !Items[i].Visible) return;
            string text = Style == MarksStyles.XValue ? s.XValues[i].ToString("0.##")
                : Style == MarksStyles.Label && !string.IsNullOrEmpty(s.Labels[i]) ? s.Labels[i] : s.YValues[i].ToString("#,##0.###");
            var f = Font.Get();
            var z = g.MeasureString(text, f);
            var r = new RectangleF(x - z.Width / 2, ArrowLength < 0 ? y - ArrowLength : y - ArrowLength - z.Height, z.Width, z.Height);
            g.FillRectangle(Brushes.LightYellow, r);
            g.DrawRectangle(Pens.Gray, r.X, r.Y, r.Width, r.Height);
            g.DrawString(text, f, Brushes.Black, r.X, r.Y);
        }
    }

    /// <summary>Base of all series: points with X, Y, a null flag, a label and a colour.</summary>
    public class Series
    {
        internal TChart Owner;
        internal readonly List<string> Labels = new List<string>();
        internal readonly List<Color> Colors = new List<Color>();
        internal readonly List<bool> Nulls = new List<bool>();
        private Color _color;
        private string _seriesData;

        public Series()
        {
            XValues = new ValueList(this);
            YValues = new ValueList(this);
            Marks.Series = this;
        }

        public Series(Chart chart) : this()
        {
            chart.Parent.Series.Add(this);
        }

        public string Title { get; set; }
        public bool ShowInLegend { get; set; } = true;
        public bool ColorEach { get; set; }
        public object Tag { get; set; }
        public ValueList XValues { get; }
        public ValueList YValues { get; }
        public Marks Marks { get; } = new Marks();
        public object DataSource { get; set; }
        public Functions.Function Function { get; set; }
        public TreatNullsStyle TreatNulls { get; set; }
        public int Depth { get; set; }
        public int Count { get { return XValues.Items.Count; } }
        public SeriesXYPoint this[int index] { get { return new SeriesXYPoint(this, index); } }

        /// <summary>The set colour, or the palette colour of the series' place in the chart.</summary>
        public virtual Color Color
        {
            get { return !_color.IsEmpty || Owner == null ? _color : TChart.Palette[Owner.Series.IndexOf(this) % TChart.Palette.Length]; }
            set { _color = value; Invalidate(); }
        }

        /// <summary>Designer data: base64 of &lt;TeeDataSet&gt;&lt;TeeDataTable&gt;&lt;X/&gt;&lt;Y/&gt;... rows, read into points.</summary>
        public string SeriesData
        {
            get { return _seriesData; }
            set
            {
                _seriesData = value;
                if (string.IsNullOrEmpty(value)) return;
                var doc = new XmlDocument();
                doc.LoadXml(System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(value)));
                Clear();
                foreach (XmlNode row in doc.DocumentElement.ChildNodes)
                    Append(double.Parse(row["X"].InnerText, CultureInfo.InvariantCulture), double.Parse(row["Y"].InnerText, CultureInfo.InvariantCulture), null, Color.Empty);
            }
        }

        public int Add(double y) { return Append(Count, y, null, Color.Empty); }
        public int Add(double y, Color color) { return Append(Count, y, null, color); }
        public int Add(double y, string label) { return Append(Count, y, label, Color.Empty); }
        public int Add(double x, double y) { return Append(x, y, null, Color.Empty); }
        public int Add(double x, double? y) { return Append(x, y, null, Color.Empty); }
        public int Add(double x, double y, string label) { return Append(x, y, label, Color.Empty); }
        public int Add(DateTime x, double y) { XValues.DateTime = true; return Append(x.ToOADate(), y, null, Color.Empty); }
        public int Add(DateTime x, double? y) { XValues.DateTime = true; return Append(x.ToOADate(), y, null, Color.Empty); }

        public void Clear()
        {
            XValues.Items.Clear();
            YValues.Items.Clear();
            Labels.Clear();
            Colors.Clear();
            Nulls.Clear();
            Invalidate();
        }

        internal int Append(double x, double? y, string label, Color color)
        {
            XValues.Items.Add(x);
            YValues.Items.Add(y ?? 0);
            Nulls.Add(!y.HasValue);
            Labels.Add(label);
            Colors.Add(color);
            Invalidate();
            return Count - 1;
        }

        internal void Invalidate()
        {
            if (Owner != null) Owner.Changed();
        }

        internal Color PointColor(int i)
        {
            return !Colors[i].IsEmpty ? Colors[i] : ColorEach ? TChart.Palette[i % TChart.Palette.Length] : Color;
        }

        /// <summary>Sum of the earlier stacked bars at point i; 0 for other series.</summary>
        internal virtual double Base(int i) { return 0; }

        internal virtual void Draw(Graphics g, Axis h, Axis v) { }

        internal virtual void DrawPointers(Graphics g, Axis h, Axis v) { }

        internal virtual void DrawMarks(Graphics g, Axis h, Axis v)
        {
            for (int i = 0; i < Count; i++)
                if (!Nulls[i]) Marks.Draw(g, this, i, h.Pos(XValues.Items[i]), v.Pos(YValues.Items[i]));
        }

        internal virtual void DrawSymbol(Graphics g, Rectangle r)
        {
            using (var b = new SolidBrush(Color)) g.FillRectangle(b, r);
        }
    }

    public class Line : Series
    {
        public Line() { }
        public Line(Chart chart) : base(chart) { }

        public ChartPen LinePen { get; } = new ChartPen { Color = Color.Empty };
        public SeriesPointer Pointer { get; } = new SeriesPointer();

        public override Color Color
        {
            get { return base.Color; }
            set { base.Color = value; LinePen.Color = value; }
        }

        internal virtual bool DrawsLine { get { return true; } }

        internal override void Draw(Graphics g, Axis h, Axis v)
        {
            var x = XValues.Items;
            var y = YValues.Items;
            Color c = LinePen.Color.IsEmpty ? Color : LinePen.Color;
            if (DrawsLine && c.A > 0)
                using (var pen = new Pen(c, LinePen.Width) { DashStyle = LinePen.Style })
                {
                    var run = new List<PointF>();
                    // Nulls always break the line into separate runs, whatever TreatNulls says. In
                    // TeeChart, TreatNullsStyle.Ignore joins the points on either side of a null
                    // instead.
                    for (int i = 0; i <= Count; i++)
                    {
                        if (i < Count && !Nulls[i]) { run.Add(new PointF(h.Pos(x[i]), v.Pos(y[i]))); continue; }
                        if (run.Count > 1) g.DrawLines(pen, run.ToArray());
                        run.Clear();
                    }
                }
        }

        internal override void DrawPointers(Graphics g, Axis h, Axis v)
        {
            if (!Pointer.Visible) return;
            for (int i = 0; i < Count; i++)
                if (!Nulls[i]) DrawPoint(g, i, h.Pos(XValues.Items[i]), v.Pos(YValues.Items[i]));
        }

        internal virtual void DrawPoint(Graphics g, int i, float x, float y)
        {
            Pointer.Draw(g, x, y, PointColor(i));
        }

        internal override void DrawSymbol(Graphics g, Rectangle r)
        {
            Color c = LinePen.Color.IsEmpty ? Color : LinePen.Color;
            using (var pen = new Pen(c, LinePen.Width)) g.DrawLine(pen, r.Left, r.Top + r.Height / 2, r.Right, r.Top + r.Height / 2);
            if (Pointer.Visible) Pointer.Draw(g, r.Left + r.Width / 2, r.Top + r.Height / 2, Color);
        }
    }

    public class FastLine : Line
    {
    }

    public class Points : Line
    {
        public Points() { Pointer.Visible = true; }
        public Points(Chart chart) : base(chart) { Pointer.Visible = true; }

        internal override bool DrawsLine { get { return false; } }
    }

    /// <summary>Points drawn as an image, or as the pointer while no image is set.</summary>
    public class ImagePoint : Points
    {
        public Image PointImage { get; set; }
        public bool Transparent { get; set; }

        internal override void DrawPoint(Graphics g, int i, float x, float y)
        {
            if (PointImage == null) base.DrawPoint(g, i, x, y);
            else g.DrawImage(PointImage, x - Pointer.HorizSize, y - Pointer.VertSize, 2 * Pointer.HorizSize, 2 * Pointer.VertSize);
        }
    }

    public class CustomBar : Series
    {
        public CustomBar(Chart chart) : base(chart) { Marks.Visible = true; }

        public MultiBars MultiBar { get; set; }

        internal override double Base(int i)
        {
            double sum = 0;
            if (MultiBar == MultiBars.Stacked && Owner != null)
                foreach (var s in Owner.Series)
                {
                    if (s == this) break;
                    var b = s as CustomBar;
                    if (b != null && b.MultiBar == MultiBars.Stacked && i < b.Count && !b.Nulls[i]) sum += b.YValues.Items[i];
                }
            return sum;
        }

        /// <summary>Smallest gap between X values, the room one bar may take.</summary>
        internal double Spacing()
        {
            var x = new List<double>(XValues.Items);
            x.Sort();
            double d = double.MaxValue;
            for (int i = 1; i < x.Count; i++)
                if (x[i] > x[i - 1]) d = Math.Min(d, x[i] - x[i - 1]);
            return d == double.MaxValue ? 1 : d;
        }

        internal override void Draw(Graphics g, Axis h, Axis v)
        {
            float w = Math.Max(1, Math.Abs(h.Pos(Spacing()) - h.Pos(0)) * 0.35f);
            for (int i = 0; i < Count; i++)
            {
                if (Nulls[i]) continue;
                Color c = PointColor(i);
                if (c.A == 0) continue;
                double b = Base(i);
                float x = h.Pos(XValues.Items[i]), y0 = v.Pos(b), y1 = v.Pos(b + YValues.Items[i]);
                var r = new RectangleF(x - w, Math.Min(y0, y1), 2 * w, Math.Abs(y1 - y0));
                using (var br = new SolidBrush(c)) g.FillRectangle(br, r);
                g.DrawRectangle(Pens.Black, r.X, r.Y, r.Width, r.Height);
            }
        }

        internal override void DrawMarks(Graphics g, Axis h, Axis v)
        {
            for (int i = 0; i < Count; i++)
                if (!Nulls[i]) Marks.Draw(g, this, i, h.Pos(XValues.Items[i]), v.Pos(Base(i) + YValues.Items[i]));
        }
    }

    public class Bar : CustomBar
    {
        public Bar(Chart chart) : base(chart) { }
    }
}
