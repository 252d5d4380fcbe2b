/*
 * Numeric-only text box whose formatting comes from a NumericFormatter, which the AbstractTextBox
 * constructor supplies through CreateFormatter.
 */
using System.ComponentModel;
using VALRIVIA.Framework.Globalization;
using VALRIVIA.Framework.Globalization.Formatter;
namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// 数値のみを受け取ることが出来るテキストボックスです。
	/// </summary>
	public class NumericTextBox : AbstractTextBox
	{
		#region - Filed -
		#endregion
		#region - Property -

		/// <summary>
		///  登録されている入力フォーマッタを取得します。
		/// </summary>
		/// <seealso cref="NumericFormatter"/>
		[Category("フレームワーク拡張"), Browsable(false)]
		public NumericFormatter NumericFormatter
		{
			get { return (NumericFormatter)this.Formatter; }
		}
		/// <summary>
		/// 初期化したフォーマッタを返します。
		/// </summary>
		/// <returns>フォーマッタ</returns>
		protected override IFormatter CreateFormatter()
		{
			// Runs during base construction, before this class's constructor body, so it builds
			// the formatter without touching instance state.
			return new NumericFormatter();
		}
		
		#endregion
		#region - Constructor -

		/// <summary>
		/// インスタンスを生成します。
		/// </summary>
		public NumericTextBox()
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
