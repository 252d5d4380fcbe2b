// Stand-in for BTIS MetaDraw (commercial, not available): a small working replacement written
// from the project's calls. Picture and text objects are kept in a list and painted with
// System.Drawing; the object properties below act on the Current object.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Windows.Forms;

namespace BTIS.MetaDraw
{
    public enum ScaleUnits { UseUnits }
    [Flags] public enum PictureFlags { IgnorePrintClr = 1, UseBorderColor = 2 }
    public enum HotSpot { State_Away, State_Over }
    [Flags] public enum EventMasks { None }
    [Flags] public enum EditMode { EditNone, Edit_Pic = 1, EnableRotate = 2 }
    public enum ScrollType { None }
    public enum PictureSource { FromFile }
    public enum ObjectTypes { PicObject, TextObject }
    public enum AutoScaleMode { Redraw, EditOnly }
    public enum BackStyle { Opaque, Transparent }
    public enum ObjHotSpot { NoConnection }
    public enum TextVAlign { Top }
    public enum LineStyle { Lines }
    public enum FillStyle { Solid }
    public enum ScrollBarStyle { None }

    public class HotSpotEventArgs : EventArgs
    {
        public HotSpotEventArgs(HotSpot state, int x, int y) { State = state; X = x; Y = y; }
        public HotSpot State { get; }
        public int X { get; }
        public int Y { get; }
    }

    public class MetaDraw : Control, ISupportInitialize
    {
        class Obj
        {
            public int H, HAlign, Style;
            public Image Pic;
            public Rectangle R;
            public bool Visible = true, Bold;
            public string Text = "";
            public Color Key, TextColor = Color.Black;
            public BackStyle Back;
            public TextVAlign VAlign;
            public float Size = 9;
            public Dictionary<string, object> Tags = new Dictionary<string, object>();
        }

        readonly List<Obj> _objs = new List<Obj>();
        readonly Obj _none = new Obj();
        Image _pic;
        int _last, _hot;
        bool _redraw = true;

        public MetaDraw()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
        }

        public event EventHandler<HotSpotEventArgs> OnHotSpot;

        Obj O => _objs.Find(o => o.H == Current) ?? _none;
        float Z => ZoomFactor > 0 ? ZoomFactor : 1;
        // The picture is drawn zoomed and centred in the client area.
        PointF Origin => new PointF((ClientWidth - PicXSize * Z) / 2, (ClientHeight - PicYSize * Z) / 2);

        public int ClientWidth => ClientSize.Width;
        public int ClientHeight => ClientSize.Height;
        public ScaleUnits ScaleUnits { get; set; }
        public PictureFlags PictureOptions { get; set; }
        public Color PicBorderColor { get; set; }
        public Color PicBackColor { get; set; } = Color.White;
        public bool HotSpots { get; set; }
        public EventMasks EventMask { get; set; } = ~EventMasks.None;
        public EditMode EditMode { get; set; }
        public ScrollType ScrollMouse { get; set; }
        public float OrigHeight { get; set; }
        public float OrigWidth { get; set; }
        public float PicXSize { get; set; }
        public float PicYSize { get; set; }
        public int PicHeight { get; set; }
        public int PicWidth { get; set; }
        public float PicXOfs { get; set; }
        public float PicYOfs { get; set; }
        public float ZoomFactor { get; set; } = 1;
        public AutoScaleMode AutoScale { get; set; }
        public int PictureType { get; set; }
        public ObjHotSpot ObjHotSpot { get; set; }
        public LineStyle LineStyle { get; set; }
        public int LineWidth { get; set; }
        public FillStyle FillStyle { get; set; }
        public ScrollBarStyle ScrollBars { get; set; }
        public bool ScrollCheck { get; set; }
        public bool ScrollKeyboard { get; set; }
        public bool WarningForUnsupportedOperatingSystem { get; set; }

        public bool Redraw
        {
            get => _redraw;
            set { _redraw = value; if (value) Invalidate(); }
        }

        public int Current { get; set; }
        public bool ObjVisible { get => O.Visible; set => O.Visible = value; }
        public Dictionary<string, object> ObjTags => O.Tags;
        public BackStyle BackStyle { get => O.Back; set => O.Back = value; }
        public int TextHAlign { get => O.HAlign; set => O.HAlign = value; }
        public TextVAlign TextVAlign { get => O.VAlign; set => O.VAlign = value; }
        public int TextStyle { get => O.Style; set => O.Style = value; }
        public bool FontBold { get => O.Bold; set => O.Bold = value; }
        public float FontSize { get => O.Size; set => O.Size = value; }
        public Color TextColor { get => O.TextColor; set => O.TextColor = value; }

        // With a current object, Text is its text and BackColor its transparent colour.
        public override string Text
        {
            get => O != _none ? O.Text : base.Text;
            set { if (O != _none) O.Text = value; else base.Text = value; }
        }

        public override Color BackColor
        {
            get => O != _none ? O.Key : base.BackColor;
            set { if (O != _none) O.Key = value; else base.BackColor = value; }
        }

        public void BeginInit() { }
        public void EndInit() { }

        public void LoadPicture(Image picture, PictureSource source) => _pic = picture;

        public void AddObject(ObjectTypes type, Rectangle rect)
        {
            var o = new Obj { H = ++_last, R = rect };
            if (type == ObjectTypes.PicObject) { o.Pic = _pic; _pic = null; }
            _objs.Add(o);
            Current = o.H;
        }

        public void RemoveObject(int handle)
        {
            _objs.RemoveAll(o => o.H == handle);
            if (Current == handle) Current = 0;
        }

        // Makes the topmost visible object at the client point current; returns its handle or 0.
        public int ObjectsHitTest(int x, int y)
        {
            int h = HitAt(x, y);
            if (h > 0) Current = h;
            return h;
        }

        public void SavePicture(string path)
        {
            using (var s = File.Create(path)) SavePicture(s);
        }

        // Writes the visible objects at picture size as a BMP; the stream is left at the image start.
        public void SavePicture(Stream stream)
        {
            long p = stream.CanSeek ? stream.Position : 0;
            using (var bmp = new Bitmap(Math.Max(PicWidth, 1), Math.Max(PicHeight, 1)))
            {
                using (var g = Graphics.FromImage(bmp)) { g.Clear(PicBackColor); Render(g); }
                bmp.Save(stream, ImageFormat.Bmp);
            }
            if (stream.CanSeek) stream.Position = p;
        }

        int HitAt(int x, int y)
        {
            var p = Origin;
            var pt = new PointF((x - p.X) / Z, (y - p.Y) / Z);
            var o = _objs.FindLast(a => a.Visible && ((RectangleF)a.R).Contains(pt));
            return o == null ? 0 : o.H;
        }

        void Render(Graphics g)
        {
            foreach (var o in _objs)
            {
                if (!o.Visible) continue;
                if (o.Pic != null)
                    using (var ia = new ImageAttributes())
                    {
                        if (o.Back == BackStyle.Transparent) ia.SetColorKey(o.Key, o.Key);
                        g.DrawImage(o.Pic, o.R, 0, 0, o.Pic.Width, o.Pic.Height, GraphicsUnit.Pixel, ia);
                    }
                else
                    using (var f = new Font(Font.FontFamily, o.Size, o.Bold ? FontStyle.Bold : FontStyle.Regular))
                    using (var b = new SolidBrush(o.TextColor))
                    using (var sf = new StringFormat { Alignment = (StringAlignment)o.HAlign, LineAlignment = (StringAlignment)o.VAlign })
                    {
                        sf.FormatFlags = StringFormatFlags.NoClip | ((o.Style & 16) != 0 ? StringFormatFlags.NoWrap : 0);
                        g.DrawString(o.Text, f, b, o.R, sf);
                    }
            }
        }

        protected override void OnPaintBackground(PaintEventArgs e) { }

        protected override void OnPaint(PaintEventArgs e)
        {
            var g = e.Graphics;
            g.Clear(base.BackColor);
            var p = Origin;
            g.TranslateTransform(p.X, p.Y);
            g.ScaleTransform(Z, Z);
            using (var b = new SolidBrush(PicBackColor)) g.FillRectangle(b, 0, 0, PicXSize, PicYSize);
            Render(g);
            g.ResetTransform();
            base.OnPaint(e);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (!HotSpots || EventMask == EventMasks.None) return;
            int h = HitAt(e.X, e.Y);
            if (h == _hot) return;
            if (_hot != 0) OnHotSpot?.Invoke(this, new HotSpotEventArgs(HotSpot.State_Away, e.X, e.Y));
            _hot = h;
            if (h != 0) OnHotSpot?.Invoke(this, new HotSpotEventArgs(HotSpot.State_Over, e.X, e.Y));
        }

        protected override void OnMouseLeave(EventArgs e)
        {
            base.OnMouseLeave(e);
            if (_hot == 0) return;
            _hot = 0;
            OnHotSpot?.Invoke(this, new HotSpotEventArgs(HotSpot.State_Away, 0, 0));
        }
    }
}
