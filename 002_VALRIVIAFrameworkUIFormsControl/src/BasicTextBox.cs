/*
 * Text box whose formatter is a CustomFormatter, which the AbstractTextBox constructor gets
 * through CreateFormatter and which this class exposes for reading and replacing.
 */
using VALRIVIA.Framework.Globalization;
using VALRIVIA.Framework.Globalization.Formatter;
namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// あらゆる文字の入力を受け取ることが出来るテキストボックスです。
	/// </summary>
	/// <remarks>
	/// フォーマットは設定できません。
	/// </remarks>
	public class BasicTextBox : AbstractTextBox
	{
		#region - Filed -
		#endregion
		#region - Property -

		/// <summary>
		///  登録されている入力フォーマッタを取得･設定します。
		/// </summary>
		/// <seealso cref="CustomFormatter"/>
		public CustomFormatter CustomFormatter
		{
			// The cast throws InvalidCastException if a subclass stores another IFormatter type
			// through the protected Formatter setter.
			get { return (CustomFormatter)this.Formatter; }
			set { this.Formatter = value; }
		}

		/// <summary>
		/// 生成したフォーマッタを返します。
		/// </summary>
		/// <returns>フォーマッタ</returns>
		protected override IFormatter CreateFormatter()
		{
			return new CustomFormatter();
		}
		
		#endregion
		#region - Constructor -

		/// <summary>
		/// インスタンスを生成します。
		/// </summary>
		public BasicTextBox()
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
