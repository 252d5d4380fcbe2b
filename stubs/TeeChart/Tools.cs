// Stand-in for Steema TeeChart (commercial, not available): a small working replacement written from the project's calls.
// Chart tools, the polynomial fitting function and the image export.
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Windows.Forms;
using Steema.TeeChart.Styles;

namespace Steema.TeeChart.Tools
{
    public enum DragPointStyles { Both, X, Y }

    public delegate void DragPointEventHandler(DragPoint sender, int index);

    public class Tool
    {
        public object Tag { get; set; }
    }

    /// <summary>Lets the mouse move the points of Series; TChart does the dragging and raises Drag on each step.</summary>
    public class DragPoint : Tool
    {
        public Series Series { get; set; }
        public DragPointStyles Style { get; set; }
        public Cursor Cursor { get; set; } = Cursors.Hand;

        public event DragPointEventHandler Drag;

        internal void OnDrag(int index)
        {
            if (Drag != null) Drag(this, index);
        }
    }
}

namespace Steema.TeeChart.Functions
{
    /// <summary>Fills a series from its DataSource series when the chart is drawn.</summary>
    public abstract class Function
    {
        internal abstract void Calculate(Series source, Series target);
    }

    /// <summary>Least-squares polynomial of PolyDegree through the source points (Chebyshev basis on X scaled to -1..1).</summary>
    public class PolyFitting : Function
    {
        public int PolyDegree { get; set; } = 2;

        internal override void Calculate(Series source, Series target)
        {
            target.Clear();
            target.XValues.DateTime = source.XValues.DateTime;
            var xs = source.XValues.Items;
            var ys = source.YValues.Items;
            if (xs.Count == 0) return;
            double lo = double.MaxValue, hi = double.MinValue;
            foreach (var x in xs) { lo = Math.Min(lo, x); hi = Math.Max(hi, x); }
            int n = Math.Max(0, Math.Min(PolyDegree, xs.Count - 1)) + 1;
            var a = new double[n, n + 1];
            var t = new double[n];
            for (int i = 0; i < xs.Count; i++)
            {
                if (source.Nulls[i]) continue;
                Basis(Scale(xs[i], lo, hi), t);
                for (int r = 0; r < n; r++)
                {
                    for (int c = 0; c < n; c++) a[r, c] += t[r] * t[c];
                    a[r, n] += t[r] * ys[i];
                }
            }
            var coef = Solve(a, n);
            foreach (var x in xs)
            {
                Basis(Scale(x, lo, hi), t);
                double y = 0;
                for (int k = 0; k < n; k++) y += coef[k] * t[k];
                target.Append(x, y, null, Color.Empty);
            }
        }

        private static double Scale(double x, double lo, double hi)
        {
            return hi > lo ? (2 * x - lo - hi) / (hi - lo) : 0;
        }

        private static void Basis(double x, double[] t)
        {
            for (int k = 0; k < t.Length; k++) t[k] = k == 0 ? 1 : k == 1 ? x : 2 * x * t[k - 1] - t[k - 2];
        }

        /// <summary>Gaussian elimination with partial pivoting of the augmented n x (n+1) matrix.</summary>
        private static double[] Solve(double[,] a, int n)
        {
            for (int p = 0; p < n; p++)
            {
                int m = p;
                for (int r = p + 1; r < n; r++) if (Math.Abs(a[r, p]) > Math.Abs(a[m, p])) m = r;
                for (int c = 0; c <= n; c++) { var s = a[p, c]; a[p, c] = a[m, c]; a[m, c] = s; }
                if (a[p, p] == 0) continue;
                for (int r = 0; r < n; r++)
                {
                    if (r == p) continue;
                    double f = a[r, p] / a[p, p];
                    for (int c = p; c <= n; c++) a[r, c] -= f * a[p, c];
                }
            }
            var x = new double[n];
            for (int r = 0; r < n; r++) x[r] = a[r, r] == 0 ? 0 : a[r, n] / a[r, r];
            return x;
        }
    }
}

namespace Steema.TeeChart.Export
{
    public class ImageExport
    {
        public ImageExport(Chart chart)
        {
            Bitmap = new BitmapFormat(chart.Parent);
        }

        public BitmapFormat Bitmap { get; }
    }

    /// <summary>Draws the chart off-screen at Width x Height and saves it as a BMP image.</summary>
    public class BitmapFormat
    {
        private readonly TChart _chart;

        internal BitmapFormat(TChart chart)
        {
            _chart = chart;
            Width = chart.Width;
            Height = chart.Height;
        }

        public int Width { get; set; }
        public int Height { get; set; }

        public void Save(Stream stream)
        {
            using (var bmp = new Bitmap(Width, Height))
            {
                using (var g = Graphics.FromImage(bmp)) _chart.Draw(g, new Rectangle(0, 0, Width, Height), true);
                bmp.Save(stream, ImageFormat.Bmp);
            }
        }
    }
}
