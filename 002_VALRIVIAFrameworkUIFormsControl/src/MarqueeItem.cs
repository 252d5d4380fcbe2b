/*
 * Holds the display settings for one marquee entry: text, image, font, text colour and horizontal
 * alignment. Marquee reads these to measure and draw the entry, and writes the internal Rectangle
 * during layout and scrolling. The Alignment setter keeps the item's own StringFormat in step, and
 * Marquee uses that format both to measure and to draw text.
 */
using System.Drawing;
using System.Windows.Forms;

namespace VALRIVIA.Framework.UI.Forms.Control
{
    /// <summary>
    /// 縦方向へのスクロールをサポートするコントロールの項目がテキストと絵柄を同時に表示する場合に有用な機能だけを提供します
    /// </summary>
    public class MarqueeItem
    {
        #region field
        private Color _foreColor;

        private Font _font;

        private string _text;

        private Image _image;

        private HorizontalAlign _alignment;

        /// <summary>
        /// Position and size in the control's client coordinates. It stays empty until Marquee lays
        /// the item out, and is then moved one pixel per scroll step.
        /// </summary>
        private RectangleF _rectangle;

        /// <summary>
        /// Created once per item and never replaced. The Alignment setter changes this instance in
        /// place, and Marquee passes it to MeasureString and DrawString.
        /// </summary>
        private StringFormat _stringFormat;
        #endregion

        #region property
        /// <summary>
        /// テキストの色を取得または設定します
        /// </summary>
        /// <value>The ForeColor</value>
        public Color ForeColor
        {
            get { return _foreColor; }
            set { _foreColor = value; }
        }
        /// <summary>
        /// テキストのフォントを取得または設定します
        /// </summary>
        /// <value>The Font</value>
        public Font Font
        {
            get { return _font; }
            set { _font = value; }
        }
        /// <summary>
        /// テキスト表示内容 
        /// </summary>
        /// <value>The Text</value>
        public string Text
        {
            get { return _text; }
            set { _text = value; }
        }

        /// <summary>
        /// イメージを取得または設定します
        /// </summary>
        /// <value>The Image</value>
        public Image Image
        {
            get { return _image; }
            set { _image = value; }
        }

        /// <summary>
        /// テキストやイメージの表示位置を取得または設定します
        /// </summary>
        /// <value>The Alignment</value>
        public HorizontalAlign Alignment
        {
            get { return this._alignment; }
            set
            {
                this._alignment = value;
                // Left maps to Near, Center to Center and Right to Far, while any other value
                // leaves the StringFormat unchanged. The constructor never sets Alignment, so text
                // keeps StringFormat's default Near alignment until this setter runs.
                switch (value)
                {
                    case HorizontalAlign.Left:
                        _stringFormat.Alignment = StringAlignment.Near;
                        break;
                    case HorizontalAlign.Center:
                        _stringFormat.Alignment = StringAlignment.Center;
                        break;
                    case HorizontalAlign.Right:
                        _stringFormat.Alignment = StringAlignment.Far;
                        break;
                }
            }
        }

        /// <summary>
        /// MarqueeItemの表示範囲の取得、設定
        /// </summary>
        internal RectangleF Rectangle
        {
            get { return _rectangle; }
            set { _rectangle = value; }
        }
        /// <summary>
        /// テキストのレイアウト情報を取得
        /// </summary>
        internal StringFormat StringFormat
        {
            // Read-only: text layout changes go through Alignment rather than by replacing the
            // format.
            get { return _stringFormat; }
        }
        #endregion

        #region Constructor
        /// <summary>
        /// 新しいインスタンスを初期化します
        /// </summary>
        public MarqueeItem()
            : this(null, null)
        {
        }

        /// <summary>
        /// 新しいインスタンスを初期化します
        /// </summary>
        /// <param name="text">テキスト表示内容</param>
        public MarqueeItem(string text)
            : this(text, null)
        {
        }
        /// <summary>
        /// 新しいインスタンスを初期化します
        /// </summary>
        /// <param name="image">イメージ</param>
        public MarqueeItem(Image image)
            : this(null, image)
        {
        }

        /// <summary>
        /// 新しいインスタンスを初期化します
        /// </summary>
        /// <param name="text">テキスト表示内容</param>
        /// <param name="image">イメージ</param>
        public MarqueeItem(string text, Image image)
        {
            // Defaults come from the WinForms Control defaults. Text and image may each be null,
            // and Marquee checks both before measuring or drawing.
            this._foreColor = System.Windows.Forms.Control.DefaultForeColor;
            this._font = System.Windows.Forms.Control.DefaultFont;
            this._text = text;
            this._image = image;
            // Zero-sized until Marquee's layout sets the real position and size.
            this._rectangle = new RectangleF(0, 0, 0, 0);
            this._stringFormat = new StringFormat();
        }
        #endregion
    }
}
