/*
 * Provides a label base that either paints exactly like the standard Label or, when Compatible is
 * false, paints its own background, image and text using the extra colour and string-format
 * settings held here. Setters that affect text layout call Refresh, so the change shows at once.
 * The constructor asks the subclass for a formatter through CreateFormatter, and derived labels
 * use it to turn their typed value into the displayed text.
 */
using System;
using System.Drawing;
using VALRIVIA.Framework.Configuration;
using VALRIVIA.Framework.Globalization;
using VALRIVIA.Framework.UI.Forms.Layout;
using VALRIVIA.Framework.Util;
using System.ComponentModel;
using System.Windows.Forms;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// ラベル用の基底クラスです。
	/// </summary>
	[Serializable]
	[ToolboxBitmap(typeof(Label))]
	abstract public class AbstractLabel : Label, IControl
	{
		/// <summary>
		/// Defaults to true, so OnPaint and OnPaintBackground defer to Label, and the disabled
		/// colours, clipping, wrapping and trimming settings below have no visible effect until
		/// this is set to false.
		/// </summary>
		private bool _compatible = true;
		/// <summary>
		/// Used in place of BackColor and ForeColor only while the control is disabled and
		/// Compatible is false.
		/// </summary>
		private Color _disabledBackColor = SystemColors.Control;
		private Color _disabledForeColor = SystemColors.ControlText;
		private IFormatter _formatter;
		private bool _fitBlackBox = false;
		private bool _noClip = false;
		private bool _noWrap = true;
		private StringTrimming _trimming;

		/// <summary>
		/// コンストラクタです。
		/// </summary>
		protected AbstractLabel()
		{
			// CreateFormatter is a virtual call made from the base constructor, so it runs before
			// the derived constructor body; an override can rely on the derived field initializers
			// but not on anything the derived constructor sets.
			_formatter = CreateFormatter();
		}

		/// <summary>
		/// 標準コントロールと同様の動作をするかどうかを示す値を取得または設定します。
		/// </summary>
		[Category("フレームワーク拡張")]
		[Description("標準コントロールと同様の動作をするかどうかを示す値を取得または設定します。")]
		[DefaultValue(true)]
		public bool Compatible
		{
			get { return _compatible; }
			set
			{
				_compatible = value;
				// 再描画を行います
				Refresh();
			}
		}

		/// <summary>
		/// コントロールが無効の場合の背景色を取得または設定します。
		/// </summary>
		[Category("フレームワーク拡張")]
		[DefaultValue(typeof(Color), "Control")]
		[Description("コントロールが無効の場合の背景色を取得または設定します。")]
		virtual public Color DisabledBackColor
		{
			get { return _disabledBackColor; }
			set { _disabledBackColor = value; }
		}

		/// <summary>
		/// コントロールが無効の場合の文字色を取得または設定します。
		/// </summary>
		[Category("フレームワーク拡張")]
		[DefaultValue(typeof(Color), "ControlText")]
		[Description("コントロールが無効の場合の文字色を取得または設定します。")]
		virtual public Color DisabledForeColor
		{
			get { return _disabledForeColor; }
			set { _disabledForeColor = value; }
		}

		/// <summary>
		/// フォーマッタを取得または設定します。
		/// </summary>
		protected IFormatter Formatter
		{
			get { return _formatter; }
			set { _formatter = value; }
		}

		/// <summary>
		/// 文字の一部が文字列のレイアウト四角形からはみ出すことを許可するかどうかを示す値を取得または設定します。
		/// </summary>
		[Category("フレームワーク拡張")]
		[DefaultValue(false)]
		[Description("文字の一部が文字列のレイアウト四角形からはみ出すことを許可するかどうかを示す値を取得または設定します。")]
		public bool FitBlackBox
		{
			get { return _fitBlackBox; }
			set
			{
				_fitBlackBox = value;
				// 再描画を行います
				Refresh();
			}
		}

		/// <summary>
		/// 文字の一部が文字列のレイアウト四角形からはみ出すことを許可するかどうかを示す値を取得または設定します。
		/// </summary>
		[Category("フレームワーク拡張")]
		[DefaultValue(false)]
		[Description("文字の一部が文字列のレイアウト四角形からはみ出すことを許可するかどうかを示す値を取得または設定します。")]
		public bool NoClip
		{
			get { return _noClip; }
			set
			{
				_noClip = value;
				// 再描画を行います
				Refresh();
			}
		}

		/// <summary>
		/// 四角形内の書式を指定するときに、行のテキストの折り返しを無効にするかどうかを示す値を取得または設定します。
		/// </summary>
		[Category("フレームワーク拡張")]
		[DefaultValue(true)]
		[Description("四角形内の書式を指定するときに、行のテキストの折り返しを無効にするかどうかを示す値を取得または設定します。")]
		public bool NoWrap
		{
			get { return _noWrap; }
			set
			{
				_noWrap = value;
				// 再描画を行います
				Refresh();
			}
		}

		/// <summary>
		/// 四角形内の書式を指定するときに、行のテキストの折り返しを無効にするかどうかを示す値を取得または設定します。
		/// </summary>
		[Category("フレームワーク拡張")]
		[DefaultValue(typeof(StringTrimming), "None")]
		[Description("四角形内の書式を指定するときに、行のテキストの折り返しを無効にするかどうかを示す値を取得または設定します。")]
		public StringTrimming Trimming
		{
			get { return _trimming; }
			set
			{
				_trimming = value;
				// 再描画を行います
				Refresh();
			}
		}

		/// <summary>
		/// フォーマッタを作成します。
		/// </summary>
		/// <returns>フォーマッタのインスタンス</returns>
		protected abstract IFormatter CreateFormatter();

		/// <summary>
		/// 前景を描画します。
		/// </summary>
		/// <param name="e">イベント引数</param>
		protected override void OnPaint(PaintEventArgs e)
		{
			// 標準コントロールと同様の動作をする場合
			if (_compatible)
			{
				// This is the standard Label painting, so DisabledForeColor and the string-format
				// settings are not used on this path.
				base.OnPaint(e);
				return;
			}

			// クライアント領域に余白の領域分下駄を履かせる
			Rectangle rect = LayoutUtils.DeflateRect(ClientRectangle, Padding);

			// アニメーションイメージが設定してあったら次のを表示する
			ImageAnimator.UpdateFrames();

			// イメージが未定義でなかったらイメージを描画する
			if (Image != null)
			{
				// RtlTranslateAlignment mirrors left and right when RightToLeft is in effect, so a
				// TopLeft image is drawn at the top right in a right-to-left layout.
				DrawImage(e.Graphics, Image, rect, RtlTranslateAlignment(this.ImageAlign));
			}

			// 文字列形式を決める。
			StringFormat stringFormat = new StringFormat()
			{
				// 空白文字も測る。
				FormatFlags = StringFormatFlags.MeasureTrailingSpaces
			};

			// With UseMnemonic, an ampersand marks the next character as the access key: "&Save"
			// is drawn as "Save" with the S underlined.
			if (UseMnemonic)
			{
				stringFormat.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.Show;
			}
			else
			{
				stringFormat.HotkeyPrefix = System.Drawing.Text.HotkeyPrefix.None;
			}

			// 整形指定。
			switch (this.TextAlign)
			{
			// Alignment is the horizontal position and LineAlignment is the vertical one. For
			// example, MiddleRight becomes Far horizontally and Center vertically.
			case ContentAlignment.TopLeft:
				stringFormat.Alignment = StringAlignment.Near;
				stringFormat.LineAlignment = StringAlignment.Near;
				break;
			case ContentAlignment.TopCenter:
				stringFormat.Alignment = StringAlignment.Center;
				stringFormat.LineAlignment = StringAlignment.Near;
				break;
			case ContentAlignment.TopRight:
				stringFormat.Alignment = StringAlignment.Far;
				stringFormat.LineAlignment = StringAlignment.Near;
				break;
			case ContentAlignment.MiddleLeft:
				stringFormat.Alignment = StringAlignment.Near;
				stringFormat.LineAlignment = StringAlignment.Center;
				break;
			case ContentAlignment.MiddleCenter:
				stringFormat.Alignment = StringAlignment.Center;
				stringFormat.LineAlignment = StringAlignment.Center;
				break;
			case ContentAlignment.MiddleRight:
				stringFormat.Alignment = StringAlignment.Far;
				stringFormat.LineAlignment = StringAlignment.Center;
				break;
			case ContentAlignment.BottomLeft:
				stringFormat.Alignment = StringAlignment.Near;
				stringFormat.LineAlignment = StringAlignment.Far;
				break;
			case ContentAlignment.BottomCenter:
				stringFormat.Alignment = StringAlignment.Center;
				stringFormat.LineAlignment = StringAlignment.Far;
				break;
			case ContentAlignment.BottomRight:
				stringFormat.Alignment = StringAlignment.Far;
				stringFormat.LineAlignment = StringAlignment.Far;
				break;
			}

			// フラグを設定。
			if (_fitBlackBox)
			{
				// The format starts with only MeasureTrailingSpaces set, so each else branch in
				// this block just keeps its flag clear.
				stringFormat.FormatFlags |= StringFormatFlags.FitBlackBox;
			}
			else
			{
				stringFormat.FormatFlags &= ~StringFormatFlags.FitBlackBox;
			}

			if (_noClip)
			{
				stringFormat.FormatFlags |= StringFormatFlags.NoClip;
			}
			else
			{
				stringFormat.FormatFlags &= ~StringFormatFlags.NoClip;
			}

			if (_noWrap)
			{
				stringFormat.FormatFlags |= StringFormatFlags.NoWrap;
			}
			else
			{
				stringFormat.FormatFlags &= ~StringFormatFlags.NoWrap;
			}

			// 省略記号の表示を設定します
			stringFormat.Trimming = _trimming;

			// 色  
			Color foreColor = Enabled ? ForeColor : DisabledForeColor;

			// Text is laid out in the padding-deflated rectangle, the same one the image used, so
			// both honour Padding.
			e.Graphics.DrawString(Text, Font, new SolidBrush(foreColor), rect, stringFormat);
		}

		/// <summary>
		/// 背景を描画します。
		/// </summary>
		/// <param name="pevent">イベント引数</param>
		protected override void OnPaintBackground(PaintEventArgs pevent)
		{
			// 標準コントロールと同様の動作をする場合
			if (_compatible)
			{
				// Standard background painting ignores DisabledBackColor. The custom path below
				// swaps it in for a disabled control and fills the whole client area rather than
				// the padded one.
				base.OnPaintBackground(pevent);
				return;
			}

			// 色  
			Color backColor = Enabled ? BackColor : DisabledBackColor;

			// 背景色を塗り潰す
			pevent.Graphics.FillRectangle(new SolidBrush(backColor), ClientRectangle);
		}
	}
}
