/*
 * Scrolls a vertical stack of text and image items through a custom-drawn control and lets the
 * user drag them up or down with the mouse. Size, font, padding and collection changes go through
 * RecalculateItems, which stacks each item's rectangle under the previous one. Timer ticks and
 * drag moves go through PositionItems, which shifts every rectangle by one pixel and moves items
 * that leave the view to the other end of the stack. OnPaint then draws the items whose rectangles
 * touch the area being repainted. The item rectangles are the state these three methods share.
 */
using System;
using System.Timers;
using System.Drawing;
using System.Windows.Forms;
using System.ComponentModel;
using System.ComponentModel.Design;

namespace VALRIVIA.Framework.UI.Forms.Control
{
    /// <summary>
    /// 縦方向へのスクロールをサポートするコントロールを表すクラスです。
    /// </summary>
    public class Marquee : System.Windows.Forms.Control
    {

        #region field
        /// <summary>
        /// Each item's Rectangle holds its current position: RecalculateItems sets it and
        /// PositionItems moves it.
        /// </summary>
        private MarqueeItemCollection _items;
        /// <summary>
        /// Drives automatic scrolling, and each Elapsed tick moves all items one pixel. The 25 ms
        /// default gives about 40 pixels per second.
        /// </summary>
        private System.Timers.Timer _timer;
        /// <summary>
        /// Mirrors whether BackgroundImage is non-null. OnBackgroundImageChanged sets it and
        /// OnPaint reads it.
        /// </summary>
        private bool _showBackgroundImage;
        /// <summary>
        /// True between OnMouseDown and OnMouseUp, and only then do mouse moves scroll the items.
        /// </summary>
        private bool _isMouseDown;
        /// <summary>
        /// Kept apart from _timer.Enabled, which a drag turns off for a while. OnMouseUp restores
        /// the timer from this value.
        /// </summary>
        private bool _scrollEnabled = true;
        #endregion

        #region property
        /// <summary>
        /// 縦方向へのスクロールをサポートするコントロールに含まれている項目を取得するか、または設定します
        /// </summary>
        /// <value>The MarqueeItemCollection</value>
        [Description(""), Category("フレームワーク拡張")]
        public MarqueeItemCollection Items
        {
            get { return _items; }
            set
            {
                // Detach from the old collection first so its later changes no longer relayout
                // this control.
                if (_items != null)
                {
                    _items.CollectionChanged -= new EventHandler(Items_OnCollectionChanged);
                }
                _items = value;
                if (_items != null)
                {
                    _items.CollectionChanged += new EventHandler(Items_OnCollectionChanged);
                    // Lays out the new items at once. Otherwise nothing would until a collection,
                    // size, font or padding change.
                    RecalculateItems();
                }
                Invalidate();
            }
        }


        [DefaultValue(true), Description(""), Category("フレームワーク拡張")]
        public bool ScrollEnabled
        {
            // This maps onto the timer. Pressing the mouse stops it and releasing it starts it
            // again only if scrolling is enabled here.
            get { return _scrollEnabled; }
            set
            {
                _scrollEnabled = value;
                _timer.Enabled = value;
            }
        }

        /// <summary>
        /// Passed straight to the timer in milliseconds. Each tick moves items one pixel, so a
        /// larger value scrolls more slowly. System.Timers.Timer rejects values of zero or less.
        /// </summary>
        [Description(""), Category("フレームワーク拡張"), DefaultValue(25)]
        public double ScrollInterval
        {
            get { return _timer.Interval; }
            set { _timer.Interval = value; }
        }

        /// <summary>
        /// Hidden from the property grid, because OnPaint draws only the items and never the
        /// control's own Text.
        /// </summary>
        [Browsable(false)]
        public override string Text
        {
            get { return base.Text; }
            set { base.Text = value; }
        }


        #endregion
        /// <summary>
        /// 現在のアイテムの上下移動方向
        /// </summary>
        private ArrowDirection _movingDirection = ArrowDirection.Up;
        /// <summary>
        /// 現在のMouse座標位置
        /// </summary>
        private Point _location = new Point();
        /// <summary>
        /// フラグ　最初に移動する時の判断
        /// </summary>
        private bool _first = true;
        /// <summary>
        /// 新しいインスタンスを初期化します
        /// </summary>
        public Marquee()
        {
            // OnPaint draws everything into an off-screen buffer. AllPaintingInWmPaint skips the
            // separate background-erase step, and OnPaintBackground is empty as well.
            SetStyle(ControlStyles.AllPaintingInWmPaint
                     | ControlStyles.OptimizedDoubleBuffer
                     | ControlStyles.UserPaint, true);

            // The collection is created here and subscribed to. A collection assigned later
            // through Items is subscribed to by the setter, so its changes trigger a relayout.
            _items = new MarqueeItemCollection();
            _items.CollectionChanged += new EventHandler(Items_OnCollectionChanged);
            // SynchronizingObject marshals Elapsed onto the UI thread, so PositionItems runs
            // there during automatic scrolling.
            _timer = new System.Timers.Timer();
            _timer.SynchronizingObject = this;
            _timer.Elapsed += new ElapsedEventHandler(Timer_Elapsed);
            _timer.Interval = 25;
            // Scrolling starts as soon as the control is created, matching the ScrollEnabled
            // default of true.
            _timer.Enabled = true;
        }

        /// <summary>
        /// 使用されているリソースを解放します。
        /// </summary>
        /// <param name="disposing">マネージ リソースを解放する場合は true</param>
        protected override void Dispose(bool disposing)
        {
            // The timer is stopped and its handler detached before disposal, so no later tick
            // calls PositionItems on a disposed control.
            if (disposing && _timer != null)
            {
                _timer.Stop();
                _timer.Elapsed -= new ElapsedEventHandler(Timer_Elapsed);
                _timer.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Any add, insert, remove, replace or clear relayouts all items. This handler does not
        /// call Invalidate, so the repaint comes from the next PositionItems call or another
        /// invalidation.
        /// </summary>
        private void Items_OnCollectionChanged(object sender, EventArgs e)
        {
            RecalculateItems();
        }

        /// <summary>
        /// Each tick steps items in the current direction, which OnMouseUp has reset to Up.
        /// </summary>
        private void Timer_Elapsed(object sender, System.Timers.ElapsedEventArgs e)
        {
            PositionItems();
        }

        #region event handler
        /// <summary>
        /// BackgroundImage プロパティが変更されたときに発生します
        /// </summary>
        /// <param name="e">イベントデータを格納しているイベント ハンドラ System.EventArgs</param>
        protected override void OnBackgroundImageChanged(EventArgs e)
        {
            base.OnBackgroundImageChanged(e);

            // Only null versus non-null matters here. OnPaint draws the image unscaled at the
            // top-left.
            if (this.BackgroundImage == null)
            {
                _showBackgroundImage = false;
            }
            else
            {
                _showBackgroundImage = true;
            }
        }
        /// <summary>
        /// Font プロパティが変更されたときに発生します
        /// </summary>
        /// <param name="e">イベント データを格納しているイベント ハンドラ System.EventArgs</param>
        protected override void OnFontChanged(EventArgs e)
        {
            base.OnFontChanged(e);
            RecalculateItems();
            Invalidate();
        }
        /// <summary>
        /// ユーザーがコントロール上でマウス ボタンを押すと発生します。
        /// </summary>
        /// <param name="e">イベント データを格納している System.Windows.Forms.MouseEventArgs</param>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            _isMouseDown = true;
            // Stopping the timer hands positioning over to mouse moves, so ticks and drag steps do
            // not both shift the items.
            _timer.Enabled = false;
            this.Cursor = Cursors.Hand;
        }
        /// <summary>
        /// ユーザーがコントロール上にマウス ポインタを乗せてマウスを動かすときに発生します
        /// </summary>
        /// <param name="e">イベント データを格納している System.Windows.Forms.MouseEventArgs</param>
        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            // Skipped in the designer, so dragging the control there does not scroll its items.
            if (!this.DesignMode)
            {
                if (_isMouseDown)
                {
                    // The pointer is compared with the previous move: going from Y 50 to 55 gives
                    // Down, and an equal Y counts as Up. Each move steps items by exactly one
                    // pixel, however far the pointer travelled.
                    if (_location.Y < e.Y)
                    {
                        _movingDirection = ArrowDirection.Down;
                    }
                    else
                    {
                        _movingDirection = ArrowDirection.Up;
                    }
                    _location = e.Location;
                    PositionItems();
                }

            }
        }
        /// <summary>
        /// マウス ポインタがコントロール上にあるときに、マウス ボタンが解放されると発生します。
        /// </summary>
        /// <param name="e">イベント データを格納している System.Windows.Forms.MouseEventArgs</param>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            _isMouseDown = false;
            // Automatic scrolling always moves up, whatever direction the last drag used.
            _movingDirection = ArrowDirection.Up;
            _timer.Enabled = _scrollEnabled;
            this.Cursor = Cursors.Default;

        }
        /// <summary>
        /// Padding プロパティが変更されたときに発生します
        /// </summary>
        /// <param name="e">イベント データを格納しているイベント ハンドラ System.EventArgs</param>
        protected override void OnPaddingChanged(EventArgs e)
        {
            base.OnPaddingChanged(e);
            RecalculateItems();
            Invalidate();
        }
        /// <summary>
        /// コントロールの表示を再描画するときに発生します
        /// </summary>
        /// <param name="e">System.Windows.Forms.PaintEventArgs。これにはイベント データが格納されています。</param>
        protected override void OnPaint(PaintEventArgs e)
        {
            Graphics g = e.Graphics;
            if (!_showBackgroundImage)
            {
                g.Clear(BackColor);
            }
            else
            {
                // Drawn once at its own size from the top-left corner, neither scaled nor tiled.
                // Any area it does not cover shows the background colour.
                g.Clear(BackColor);
                g.DrawImageUnscaled(this.BackgroundImage, 0, 0);
            }

            // The clip area is converted to floating point to test it against item rectangles.
            // Items wholly outside the area being repainted are skipped.
            RectangleF clipRect = new RectangleF(e.ClipRectangle.X, e.ClipRectangle.Y, e.ClipRectangle.Width, e.ClipRectangle.Height);
            foreach (MarqueeItem item in _items)
            {
                if (clipRect.IntersectsWith(item.Rectangle))
                {
                    // テキスト描画
                    if (!string.IsNullOrEmpty(item.Text))
                    {
                        using (SolidBrush brush = new SolidBrush(item.ForeColor))
                        {
                            // Text is laid out inside the item rectangle with the item's
                            // StringFormat, whose horizontal alignment follows the item's
                            // Alignment.
                            g.DrawString(item.Text, item.Font, brush, item.Rectangle, item.StringFormat);
                        }
                    }
                    // イメージ描画
                    if (item.Image != null)
                    {
                        // The image is drawn into the item rectangle. For image items
                        // RecalculateItems gave that rectangle the image's own size. When an item
                        // has both text and an image, the image is drawn over the text.
                        g.DrawImage(item.Image, item.Rectangle);
                    }
                }
            }
            // Drawn last so the border lies on top of items scrolling past the edges.
            ControlPaint.DrawBorder(g, ClientRectangle, ControlPaint.Dark(BackColor), ButtonBorderStyle.Solid);
        }
        /// <summary>
        /// 背景の描画を行いません
        /// </summary>
        /// <param name="pevent">System.Windows.Forms.PaintEventArgs。これにはイベント データが格納されています。</param>
        protected override void OnPaintBackground(PaintEventArgs pevent)
        {
        }
        /// <summary>
        /// Resize イベントを発生させます
        /// </summary>
        /// <param name="e">イベント データを格納しているイベント ハンドラ System.EventArgs</param>
        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            RecalculateItems();
            Invalidate();
        }
        #endregion

        # region method
        /// <summary>
        /// アイテムを再計算する
        /// </summary>
        private void RecalculateItems()
        {
            // This is the width between the paddings. Text wraps at it and images are centred
            // within it.
            int maxWidth = this.Width - Padding.Left - Padding.Right;
            SizeF size = new SizeF();
            for (int i = 0; i <= _items.Count - 1; i++)
            {
                MarqueeItem item = this._items[i];
                float x = this.Padding.Left;
                float width = maxWidth;

                // テキストのサイズ取得
                if (!string.IsNullOrEmpty(item.Text))
                {
                    // A short-lived Graphics measures the wrapped text height at maxWidth. The
                    // rectangle keeps the full maxWidth, so StringFormat alignment works inside
                    // it.
                    using (Graphics g = this.CreateGraphics())
                    {
                        size = g.MeasureString(item.Text, item.Font, maxWidth, item.StringFormat);
                    }
                }
                // イメージのサイズ取得
                if (item.Image != null)
                {
                    // An image overrides any text measurement, and the rectangle takes the image's
                    // size. Example: Width 200, padding 10 on each side and an image 40 wide give
                    // maxWidth 180. Center puts x at 90 - 20 + 10 = 80, spanning 80 to 120, and
                    // Right puts x at 200 - 40 - 10 = 150, ending at the right padding.
                    size = item.Image.Size;
                    width = size.Width;
                    switch (item.Alignment)
                    {
                        case HorizontalAlign.Left:
                            x = this.Padding.Left;
                            break;
                        case HorizontalAlign.Center:
                            x = maxWidth / 2f - size.Width / 2f + Padding.Left;
                            break;
                        case HorizontalAlign.Right:
                            x = Width - size.Width - Padding.Right;
                            break;
                    }
                }
                // 描画位置設定
                float y = item.Rectangle.Y;
                float height = size.Height;
                // Item 0 starts just below the bottom edge, at Y = Height, only on the first
                // layout. Later calls keep its scrolled Y, so a relayout does not restart the
                // scroll.
                if (i == 0)
                {
                    if (_first)
                    {
                        y = Height;
                        _first = false;
                    }
                }
                else
                {
                    // Each later item is stacked directly under the previous one, whose rectangle
                    // was just set in this loop. Example: item 0 at Y 100 with height 20 puts item
                    // 1 at Y 120.
                    y = _items[i - 1].Rectangle.Y + _items[i - 1].Rectangle.Height;
                }

                // 描画範囲設定
                item.Rectangle = new RectangleF(x, y, width, height);
            }

        }
        /// <summary>
        /// アイテムを位置を決める
        /// </summary>
        private void PositionItems()
        {
            // Items are handled in order. A wrapping item at index i can use index i - 1 already
            // moved in this call, while index i + 1 and the last item still hold their positions
            // from the previous call.
            for (int i = 0; i <= _items.Count - 1; i++)
            {
                MarqueeItem item = _items[i];
                float x = item.Rectangle.X;
                float y = item.Rectangle.Y;
                switch (_movingDirection)
                {
                    // An item wraps once its bottom edge is above the top (Y + Height < 0).
                    // Otherwise it moves up one pixel.
                    case ArrowDirection.Up:
                        // 最後の上移動判断
                        if (item.Rectangle.Y + item.Rectangle.Height < 0)
                        {
                            // 最初なら、最後から繋ぐ
                            if (i == 0) 
                            {
                                // Item 0 is placed a full control height below the last item.
                                // Example: Height 100, last item at Y 50 and item 0 of height 20
                                // give 50 + 100 + 20 = 170.
                                float lastY = this._items[_items.Count - 1].Rectangle.Y;
                                y = lastY + Height + item.Rectangle.Height;
                            }
                            else
                            {
                                // Other items reattach directly under the previous item, keeping
                                // the stack contiguous.
                                float prevY = this._items[i - 1].Rectangle.Y;
                                y = prevY + this._items[i-1].Rectangle.Height;
                            }
                        }
                        else
                        {
                            y = y - 1;
                        }
                        break;
                    // When dragging down, an item wraps once its top passes the bottom edge (Y >
                    // Height). Otherwise it moves down one pixel.
                    case ArrowDirection.Down:
                        // 最後の下移動判断
                        if (item.Rectangle.Y > Height)
                        {
                            //最後なら最初から繋ぐ
                            if (i == _items.Count - 1)
                            {
                                // The last item goes above item 0, which this loop has already
                                // moved. Example: item 0 at Y 10, Height 100 and a last item of
                                // height 20 give 10 - 100 - 20 = -110.
                                float firstY = this._items[0].Rectangle.Y;
                                y = firstY - Height - item.Rectangle.Height;
                            }
                            else
                            {
                                // Other items reattach directly above the next item, using its
                                // position from the previous call.
                                float nextY = this._items[i + 1].Rectangle.Y;
                                y = nextY - item.Rectangle.Height;
                            }
                        }
                        else
                        {
                            y = y + 1;
                        }
                        break;
                }
                // X, width and height are kept, and only Y changes.
                item.Rectangle = new RectangleF(x, y, item.Rectangle.Width, item.Rectangle.Height);
            }
            // A single Invalidate after the loop repaints all moved items together.
            Invalidate();
        }

        #endregion
    }
}
