/*
 * Shows a string value through a CustomFormatter. The raw string is kept in a field while the
 * visible text is its formatted form, and assigning Text goes through Value so the two stay in
 * step.
 */
using System.ComponentModel;
using System.Windows.Forms;
using VALRIVIA.Framework.Globalization;
using VALRIVIA.Framework.Globalization.Formatter;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// ユーザー定義表示ラベルです。
	/// </summary>
	public class BasicLabel : AbstractLabel
	{
		private string _value = string.Empty;

		/// <summary>
		/// コンストラクタです。
		/// </summary>
		public BasicLabel()
		{
		}

		/// <summary>
		/// フォーマッタを取得または設定します。
		/// </summary>
		public CustomFormatter CustomFormatter
		{
			get { return (CustomFormatter)Formatter; }
			set 
			{ 
				// Swapping the formatter reformats the stored raw value at once, so the new format
				// shows without setting Value again.
				Formatter = value;
				// フォーマッタを反映させる
				base.Text = Formatter.Format(_value);
			}
		}
		
		/// <summary>
		/// 値を取得または設定します。
		/// </summary>
		[Category("フレームワーク拡張")]
		[Description("値を取得または設定します。")]
		public string Value
		{
			get { return _value; }
			set 
			{
				// デザインモードの場合
				if (DesignMode)
				{
					// In the designer the raw value is shown unformatted.
					base.Text = value;
				}
				else
				{
					base.Text = Formatter.Format(value);
				}

				// _value keeps the unformatted string, so Value can differ from Text, which
				// returns the formatted form.
				_value = value;
			}
		}

		/// <summary>
		/// テキストを取得または設定します。
		/// </summary>
		public override string Text
		{
			get { return base.Text; }
			set { Value = value; }
		}

		/// <summary>
		/// フォーマッタを作成します。
		/// </summary>
		/// <returns>フォーマッタのインスタンス</returns>
		protected override IFormatter CreateFormatter()
		{
			return new CustomFormatter();
		}
	}
}
