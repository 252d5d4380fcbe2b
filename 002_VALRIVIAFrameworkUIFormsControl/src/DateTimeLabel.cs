/*
 * Displays a DateTime as text produced by a DateTimeFormatter. Value and FormatPattern both
 * reformat the stored date into Text, and TimerLabel derives from this class to feed it the
 * current time.
 */
using System.ComponentModel;
using System.Windows.Forms;
using VALRIVIA.Framework.Globalization;
using VALRIVIA.Framework.Globalization.Formatter;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// 日時表示用ラベルです。
	/// </summary>
	public class DateTimeLabel : AbstractLabel
	{
		/// <summary>
		/// Holds DateTime.MinValue until a value is assigned, so a pattern set before any Value
		/// formats MinValue.
		/// </summary>
		private System.DateTime _value = System.DateTime.MinValue;

		/// <summary>
		/// コンストラクタです。
		/// </summary>
		public DateTimeLabel()
		{
		}

		/// <summary>
		/// フォーマッタを取得します。
		/// </summary>
		[Category("フレームワーク拡張")]
		[Browsable(false)]
		public DateTimeFormatter DateTimeFormatter
		{
			get { return (DateTimeFormatter)Formatter; }
		}

		/// <summary>
		/// 値の形式パターンを取得または設定します。
		/// </summary>
		[Category("フレームワーク拡張")]
		[Description("値の形式パターンを取得または設定します。")]
		[TypeConverter(typeof(DateTimePatternConvertor))]
		public string FormatPattern
		{
			get { return Formatter.FormatPattern; }
			set 
			{
				Formatter.FormatPattern = value;
				// Reformats the stored date so a pattern change shows at once.
				Text = Formatter.Format(_value);
			}
		}

		/// <summary>
		/// 値を取得または設定します。
		/// </summary>
		[Category("フレームワーク拡張")]
		[Description("値を取得または設定します。")]
		public System.DateTime Value
		{
			get { return _value; }
			set 
			{ 
				_value = value;
				// Text is updated on every assignment, including from TimerLabel's timer once it
				// has been marshalled to the UI thread.
				Text = Formatter.Format(_value);
			}
		}

		/// <summary>
		/// フォーマッタを作成します。
		/// </summary>
		/// <returns>フォーマッタのインスタンス</returns>
		protected override IFormatter CreateFormatter()
		{
			return new DateTimeFormatter();
		}
	}
}
