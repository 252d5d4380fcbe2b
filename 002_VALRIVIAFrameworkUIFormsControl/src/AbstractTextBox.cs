using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using VALRIVIA.Framework.Globalization;
namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// 全てのテキストボックスの機能を持った基底クラスです。
	/// </summary>
	[System.Drawing.ToolboxBitmap(typeof(TextBox)),
	ValidationProperty("Text")]
	public abstract class AbstractTextBox : TextBox, IControl
	{
		#region - Filed -

		/// <summary>
		/// When true, UserPaint stays off and the native TextBox draws itself. When false, the
		/// OnPaint and OnPaintBackground overrides below do the drawing.
		/// </summary>
		private bool _compatible = true;

		private AllowSpace _allowSpace = AllowSpace.None;

		private bool _countWrappedLine = false;

		private Color _disabledBackColor = SystemColors.Control;

		private Color _disabledForeColor = SystemColors.ControlText;

		private string _defaultValue = null;

		private EditMode _editMode = EditMode.Insert;

		private bool _exitOnLastChar = false;

		/// <summary>
		/// Set once by CreateFormatter in the constructor. Text's setter uses it on every runtime
		/// assignment, so it must be non-null outside design mode.
		/// </summary>
		private IFormatter _formatter;

		private bool _highlightText = false;

		private LengthUnit _maxLengthUnit = LengthUnit.Char;

		private bool _overWrite = false;
		
		/// <summary>
		/// Marks that the first mouse-down since focus has already selected all text. Later clicks
		/// can then place the caret. LostFocus clears it.
		/// </summary>
		private bool _onMouseDown;

		#endregion
		#region - Property -

		#region : abstract :

		/// <summary>
		/// フォーマッタを生成して返します。
		/// </summary>
		/// <returns>フォーマッタ</returns>
		protected abstract IFormatter CreateFormatter();

		#endregion
		#region : virtual :

		/// <summary>
		/// 標準コントロールと同様の動作をするかどうかを示す値を取得または設定します。
		/// trueの場合は標準コントロールと同様の動作で描画され、<br />
		/// falseの場合はEnableやColorの変更などで描画が崩れる箇所はシンプルな描画処理になります。
		/// </summary>
		/// <remarks>
		/// 標準コントロールで描画した方がきれいな場合は、標準コントロールと同様の動作になります。<br />
		/// falseの場合は、独自コントロールを使用して、描画を行っています。
		/// </remarks>
		[DefaultValue(true), Category("フレームワーク拡張"),
		Description("標準コントロールと同様の動作をするかどうかを示す値を取得または設定します。")]
		public bool Compatible
		{
			get { return _compatible; }
			set
			{
				_compatible = value;
				// UserPaint decides whether OnPaint and OnPaintBackground are called at all.
				// Refresh repaints at once so the switch shows immediately.
				if ( _compatible )
				{
					SetStyle(ControlStyles.UserPaint, false);
				}
				else
				{
					SetStyle(ControlStyles.UserPaint, true);
				}
				Refresh();
			}
		}

		/// <summary>
		/// 入力可能なスペースの種類を取得または設定します。
		/// </summary>
		/// <value>入力可能なスペースの種類</value>
		[DefaultValue(AllowSpace.None), Category("フレームワーク拡張"),
		Description("入力可能なスペースの種類を取得または設定します。")]
		public AllowSpace AllowSpace
		{
			get { return _allowSpace; }
			set { _allowSpace = value; }
		}

		/// <summary>
		/// 入力可能な行数を設定するときに、自動的に折り返した改行を含めるかどうかを示す値を取得または設定します。 
		/// </summary>
		/// <remarks>
		/// <dl>
		/// <dt>【補足】</dt>
		/// <dd><c>MaxRow</c>プロパティの設定値までの改行は、自動的に折り返した改行を含むかどうか設定します。</dd>
		/// </dl>
		/// </remarks>
		[DefaultValue(false), Category("フレームワーク拡張"),
		Description("入力可能な行数を設定するときに、自動的に折り返した改行を含めるかどうかを示す値を取得または設定します。 ")]
		public bool CountWrappedLine
		{
			get { return _countWrappedLine; }
			set { _countWrappedLine = value; }
		}

		/// <summary>
		/// コントロールの初期値を取得または設定します。
		/// </summary>
		/// <remarks>
		/// <dl>
		/// <dt>【補足】</dt>
		/// <dd><c>Clear</c>メソッド実行時に、設定した初期値を代入します。</dd>
		/// </dl>
		/// </remarks>
		[DefaultValue(null), Category("フレームワーク拡張"),
		Description("コントロールの初期値を取得または設定します。")]
		public virtual string DefaultValue
		{
			get { return _defaultValue; }
			set { _defaultValue = value; }
		}

		/// <summary>
		/// コントロールが無効の場合の背景色を取得または設定します。
		/// </summary>
		/// <remarks>
		/// <dl>
		/// <dt>【補足】</dt>
		/// <dd><c>Compatible</c>プロパティがfalseの場合に有効です。</dd>
		/// </dl>
		/// </remarks>
		[DefaultValue(typeof(Color), "Control"), Category("フレームワーク拡張"),
		Description("コントロールが無効の場合の背景色を取得または設定します。")]
		public virtual Color DisabledBackColor
		{
			get { return _disabledBackColor; }
			set { _disabledBackColor = value; }
		}

		/// <summary>
		/// コントロールが無効の場合の文字色を取得または設定します。
		/// </summary>
		/// <remarks>
		/// <dl>
		/// <dt>【補足】</dt>
		/// <dd><c>Compatible</c>プロパティがfalseの場合に有効です。</dd>
		/// </dl>
		/// </remarks>
		[DefaultValue(typeof(Color), "ControlText"), Category("フレームワーク拡張"),
		Description("コントロールが無効の場合の文字色を取得または設定します。")]
		public virtual Color DisabledForeColor
		{
			get { return _disabledForeColor; }
			set { _disabledForeColor = value; }
		}

		/// <summary>
		/// コントロールの編集モードを取得または設定します。
		/// </summary>
		[DefaultValue(typeof(EditMode), "Insert"), Category("フレームワーク拡張"),
		Description("コントロールの編集モードを取得または設定します。")]
		public EditMode EditMode
		{
			get { return _editMode; }
			set { _editMode = value; }
		}

		/// <summary>
		/// コントロールに設定された最大文字数分の入力が終了したときに、自動的に次のコントロールへフォーカスを移動するかどうかを取得または設定します。
		/// </summary>
		/// <value>終端文字で終了する場合はtrue、終端文字で終了しない場合はfalse</value>
		[Category("フレームワーク拡張"), DefaultValue(false),
		Description("コントロールに設定された最大文字数分の入力が終了したときに、自動的に次のコントロールへフォーカスを移動するかどうかを取得または設定します。")]
		public bool ExitOnLastChar
		{
			get { return _exitOnLastChar; }
			set { _exitOnLastChar = value; }
		}

		/// <summary>
		/// フォーマッタ
		/// </summary>
		protected IFormatter Formatter
		{
			get { return _formatter; }
			set { _formatter = value; }
		}

		/// <summary>
		/// コントロールの文字数のカウント方法を取得または設定します。
		/// </summary>
		[DefaultValue(typeof(LengthUnit), "Char"), Category("フレームワーク拡張"),
		Description("コントロールの文字数のカウント方法を取得または設定します。")]
		public LengthUnit MaxLengthUnit
		{
			get { return _maxLengthUnit; }
			set { _maxLengthUnit = value; }
		}

		/// <summary>
		/// コントロールがフォーカスを受け取ったときに、テキストを選択するかどうかを取得または設定します。
		/// </summary>
		/// <value>テキストを選択する場合はtrue、テキストを選択しない場合はfalse</value>
		[DefaultValue(false), Category("フレームワーク拡張"),
		Description("コントロールがフォーカスを受け取ったときに、テキストを選択するかどうかを取得または設定します。")]
		public bool HighlightText
		{
			get { return _highlightText; }
			set { _highlightText = value; }
		}

		/// <summary>
		/// 現在の編集モードが上書きに設定されているかどうかを取得します。
		/// </summary>
		/// <value>上書きに設定されている場合はtrue、そうでない場合はfalse</value>
		[DefaultValue(false), Category("フレームワーク拡張"),
		Description("現在の編集モードが上書きに設定されているかどうかを取得します。")]
		public bool OverWrite
		{
			get { return _overWrite; }
		}

		#endregion
		#region : override :

		/// <summary>
		/// コントロールに関連付けられているテキストを取得または設定します。
		/// </summary>
		/// <remarks>
		/// <dl>
		/// <dt>【補足】</dt>
		/// <dd>書式の取得をして返却しています。</dd>
		/// </dl>
		/// </remarks>
		public override string Text
		{
			get { return base.Text; }
			set
			{
				// Designer上では表示していたいので
				if ( DesignMode )
				{
					base.Text = value;
					return;
				}
				// Runtime assignments are stored in formatted form. The getter returns that stored
				// text as is.
				base.Text = _formatter.Format(value);
			}
		}

		#endregion
		
		#endregion
		
		#region - Constructor -

		/// <summary>
		/// インスタンスを生成します。
		/// </summary>
		public AbstractTextBox()
		{
			// This runs before any derived constructor body, so a CreateFormatter override must
			// not depend on fields that body sets.
			_formatter = this.CreateFormatter();
		}

		#endregion
		#region - Override -

		/// <summary>
		/// <c>Enter</c> イベントの発生時に <c>OnEnter</c> をオーバーライドします。
		/// </summary>
		/// <param name="e">
		/// イベント データを格納している <see cref="System.EventArgs" /> を含む <see cref="System.EventArgs"/>。
		/// </param>
		protected override void OnEnter(EventArgs e)
		{
			base.OnEnter(e);
			// This covers keyboard entry. A click can move the caret after Enter, so OnMouseDown
			// selects all once more.
			if ( this.HighlightText )
			{
				this.SelectAll();
			}
		}

		/// <summary>
		/// <c>LostFocus</c> イベントの発生時に <c>OnLostFocus</c> メソッドをオーバーライドします。
		/// </summary>
		/// <param name="e">
		/// イベント データを格納している <see cref="System.EventArgs" /> を含む
		/// <see cref="System.EventArgs"/>。
		/// </param>
		protected override void OnLostFocus(EventArgs e)
		{
			base.OnLostFocus (e);
			_onMouseDown = false;
		}

		/// <summary>
		/// <c>MouseDown</c> イベントの発生時に、 
		/// <c>OnMouseDown</c> メソッドをオーバーライドします。
		/// </summary>
		/// <param name="e">
		/// <see cref="System.Windows.Forms.MouseEventArgs" /> を含む
		/// <see cref="System.Windows.Forms.MouseEventArgs" />。
		/// </param>
		protected override void OnMouseDown(MouseEventArgs e)
		{
			base.OnMouseDown (e);
			
			// Only the first click after gaining focus selects everything. The flag stays set
			// until LostFocus.
			if ( this.HighlightText && !_onMouseDown )
			{
				this.SelectAll();
				_onMouseDown = true;
			}
		}

		/// <summary>
		/// コントロールを描画する場合に、<c>OnPaint</c> をオーバーライドします。
		/// </summary>
		/// <param name="e">
		/// イベントを格納している <see cref="System.Windows.Forms.PaintEventArgs" />。
		/// </param>
		protected override void OnPaint(PaintEventArgs e)
		{
			// 互換性・・・・・・レガシーありがとうサンクス。
			if ( _compatible )
			{
				base.OnPaint(e);
				return;
			}
			// Left alignment keeps the default flags.
			TextFormatFlags flags = TextFormatFlags.Default;
			switch( this.TextAlign )
			{
				case HorizontalAlignment.Center :
					flags |= TextFormatFlags.HorizontalCenter;
					break;
				case HorizontalAlignment.Left :
					break;
				case HorizontalAlignment.Right :
					flags |= TextFormatFlags.Right;
					break;
			}
			// Disabled state uses DisabledForeColor. This path runs only when Compatible is false.
			Color foreColor = this.Enabled ? base.ForeColor : this.DisabledForeColor;
			// Draws base.Text exactly as stored, in a rectangle offset by (-1, 1).
			TextRenderer.DrawText(e.Graphics, base.Text, base.Font, new Rectangle(-1, 1, this.Width-1, this.Height), foreColor, flags);
		}

		/// <summary>
		/// コントロールを描画する場合に、<c>OnPaintBackground</c> をオーバーライドします。
		/// </summary>
		/// <param name="pevent">
		/// イベントを格納している <see cref="System.Windows.Forms.PaintEventArgs" />。
		/// </param>
		protected override void OnPaintBackground(PaintEventArgs pevent)
		{
			// 互換性・・・・・・レガシーありがとうサンクス。
			if ( _compatible )
			{
				base.OnPaintBackground(pevent);
				return;
			}
			Color backColor = this.Enabled ? base.BackColor : this.DisabledBackColor;
			// The fill stops one pixel short of the right and bottom edges.
			pevent.Graphics.FillRectangle(new SolidBrush(backColor), 0, 0, this.Width-1, this.Height-1);
		}

		/// <summary>
		/// <c>TextChanged</c> イベントの発生時に <c>OnTextChanged</c> をオーバーライドします。
		/// </summary>
		/// <param name="e">
		/// イベント データを格納している <see cref="System.EventArgs" /> を含む <see cref="System.EventArgs"/>。
		/// </param>
		protected override void OnTextChanged(EventArgs e)
		{
			// 条件が揃ったら、終端文字で終了する場合
			// （フォーカスを次コントロールへ）
			base.OnTextChanged (e);
			// Length is counted in chars here, whatever MaxLengthUnit says. Empty text or
			// MaxLength 0 never moves focus. With MaxLength 4, the fourth character typed moves
			// focus on.
			if ( this.ExitOnLastChar &&
				!string.IsNullOrEmpty(this.Text) &&
				this.MaxLength > 0 &&
				this.Text.Length == this.MaxLength )
			{
				Form form = this.FindForm();
				if ( form != null )
				{
					// Moves forward from the active control, visiting tab stops only and entering
					// nested containers. It wraps from the last control to the first. Without a
					// form, nothing happens.
					form.SelectNextControl(form.ActiveControl, true, true, true, true);
				}
			}
		}

		#endregion
		#region - Public Method -

		/// <summary>
		/// コントロールから <c>Text</c> プロパティに関連付けられているすべての初期値を削除します。
		/// </summary>
		/// <remarks>
		/// <dl>
		/// <dt>【補足】</dt>
		/// <dd>デフォルト値が設定されていない場合は、空の文字列を挿入されます。</dd>
		/// </dl>
		/// </remarks>
		public new void Clear()
		{
			// Writes base.Text, so DefaultValue is shown as given and does not go through the
			// formatter.
			base.Text = this._defaultValue;
		}
		#endregion
	}
}
