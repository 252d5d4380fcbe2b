/*
 * Text box that shows currency amounts and uses a CurrencyFormatter, which the AbstractTextBox
 * constructor obtains through CreateFormatter.
 */
using System.ComponentModel;
using VALRIVIA.Framework.Globalization;
using VALRIVIA.Framework.Globalization.Formatter;
namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// 数値で通貨を表現するテキストボックスです。
	/// </summary>
	public class CurrencyTextBox : AbstractTextBox
	{
		#region - Filed -
		#endregion
		#region - Property -

		/// <summary>
		///  登録されている入力フォーマッタを取得します。
		/// </summary>
		/// <seealso cref="CurrencyFormatter"/>
		[Category("フレームワーク拡張"), Browsable(false),
		Description("フォーマッタを取得します。")]
		public CurrencyFormatter CurrencyFormatter
		{
			// Read-only and hidden from the property grid; the cast assumes that Formatter still
			// holds the CurrencyFormatter created at construction.
			get { return (CurrencyFormatter)this.Formatter; }
		}
		
		/// <summary>
		/// 初期化したフォーマッタを返します。
		/// </summary>
		/// <returns>フォーマッタ</returns>
		protected override IFormatter CreateFormatter()
		{
			return new CurrencyFormatter();
		}
		
		#endregion
		#region - Constructor -

		/// <summary>
		/// インスタンスを生成します。
		/// </summary>
		public CurrencyTextBox()
		{
		}

		#endregion
		#region - Override -
		#endregion
		#region - Protected Method -
		#endregion
		#region - Public Method -
		#endregion
	}
}
