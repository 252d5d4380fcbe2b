/*
 * Displays a double as text produced by a CurrencyFormatter. Setting either Value or FormatPattern
 * reformats the stored number and writes the result into Text.
 */
using System.ComponentModel;
using System.Windows.Forms;
using VALRIVIA.Framework.Globalization;
using VALRIVIA.Framework.Globalization.Formatter;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// 通貨表示用ラベルです。
	/// </summary>
	public class CurrencyLabel : AbstractLabel
	{
		/// <summary>
		/// Starts at 0, but Text is not filled from it until Value or FormatPattern is first set.
		/// </summary>
		private double _value;

		/// <summary>
		/// コンストラクタです。
		/// </summary>
		public CurrencyLabel()
		{
		}

		/// <summary>
		/// フォーマッタを取得します。
		/// </summary>
		[Category("フレームワーク拡張")]
		[Description("フォーマッタを取得します。")]
		[Browsable(false)]
		public CurrencyFormatter CurrencyFormatter
		{
			get { return (CurrencyFormatter)Formatter; }
		}

		/// <summary>
		/// 値の形式パターンを取得または設定します。
		/// </summary>
		[Category("フレームワーク拡張")]
		[Description("値の形式パターンを取得または設定します。")]
		[TypeConverter(typeof(StringConverter))]
		public string FormatPattern
		{
			get { return Formatter.FormatPattern; }
			set 
			{
				Formatter.FormatPattern = value;
				// Reformats the stored value so a new pattern shows immediately without setting
				// Value again.
				Text = Formatter.Format(_value);
			}
		}
		
		/// <summary>
		/// 値を取得または設定します。
		/// </summary>
		[Category("フレームワーク拡張")]
		[Description("値を取得または設定します。")]
		public double Value
		{
			get { return _value; }
			set 
			{ 
				_value = value;
				// The field is set before formatting, so FormatPattern can later reformat this
				// same number.
				Text = Formatter.Format(_value);
			}
		}

		/// <summary>
		/// フォーマッタを作成します。
		/// </summary>
		/// <returns>フォーマッタのインスタンス</returns>
		protected override IFormatter CreateFormatter()
		{
			// Supplies the formatter that the base constructor stores and that the
			// CurrencyFormatter property casts back.
			return new CurrencyFormatter();
		}
	}
}
