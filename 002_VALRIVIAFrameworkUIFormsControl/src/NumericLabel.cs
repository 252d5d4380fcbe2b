/*
 * Displays a double as text produced by a NumericFormatter. Value and FormatPattern both reformat
 * the stored number into Text.
 */
using System.ComponentModel;
using System.Windows.Forms;
using VALRIVIA.Framework.Globalization;
using VALRIVIA.Framework.Globalization.Formatter;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// 数字表示用ラベルです。
	/// </summary>
	public class NumericLabel : AbstractLabel
	{
		private double _value;

		/// <summary>
		/// コンストラクタです。
		/// </summary>
		public NumericLabel()
		{
		}

		/// <summary>
		/// フォーマッタを取得します。
		/// </summary>
		[Category("フレームワーク拡張")]
		[Browsable(false)]
		public NumericFormatter NumericFormatter
		{
			get { return (NumericFormatter)Formatter; }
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
				// Reformats the stored number so a pattern change shows immediately.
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
				// Stored before formatting so later pattern changes reformat the same number.
				_value = value;
				Text = Formatter.Format(_value);
			}
		}

		/// <summary>
		/// フォーマッタを作成します。
		/// </summary>
		/// <returns>フォーマッタのインスタンス</returns>
		protected override IFormatter CreateFormatter()
		{
			return new NumericFormatter();
		}
	}
}
