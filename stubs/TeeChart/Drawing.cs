// Stand-in for Steema TeeChart (commercial, not available): a small working replacement written from the project's calls.
// Pens, fonts and brushes of the chart parts. Most are only set by the designers; the chart reads the ones it draws with.
using System.Drawing;
using System.Drawing.Drawing2D;

namespace Steema.TeeChart.Drawing
{
    public enum BevelStyles { None }

    public enum TextShapeStyle { RoundRectangle }

    public class ChartPen
    {
        public bool Visible { get; set; } = true;
        public Color Color { get; set; } = Color.Black;
        public int Width { get; set; } = 1;
        public DashStyle Style { get; set; }
        public int Transparency { get; set; }

        internal Pen Create()
        {
            return new Pen(Color, Width) { DashStyle = Style };
        }
    }

    public class Gradient
    {
        public Color StartColor { get; set; }
        public Color MiddleColor { get; set; }
        public Color EndColor { get; set; }
        public float SigmaFocus { get; set; }
        public float SigmaScale { get; set; }
        public bool UseMiddle { get; set; }
        public bool Visible { get; set; }
    }

    public class ChartBrush
    {
        public Color Color { get; set; }
        public bool Visible { get; set; } = true;
        public bool Solid { get; set; } = true;
        public HatchStyle Style { get; set; }
        public Color ForegroundColor { get; set; }
        public Gradient Gradient { get; } = new Gradient();
    }

    public class ChartFont
    {
        internal float Size = 8.5f;
        private Font _font;
        private string _fontName;

        public string Name { get; set; }
        public ChartBrush Brush { get; } = new ChartBrush { Color = Color.Black };

        /// <summary>The font for Name, made again when Name changes; an empty name gives the sans-serif font.</summary>
        internal Font Get()
        {
            string name = string.IsNullOrEmpty(Name) ? FontFamily.GenericSansSerif.Name : Name;
            if (_font == null || _fontName != name)
            {
                _font = new Font(name, Size);
                _fontName = name;
            }
            return _font;
        }
    }

    public class Bevel
    {
        public BevelStyles Outer { get; set; }
    }

    public class Shadow
    {
        public bool Visible { get; set; }
    }
}
