/*
 * Requires the checked control's value to differ from InitialValue after both are trimmed.
 */
using System;
using System.Windows.Forms;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// 入力コントロールが入力必須コントロールであることを強制します。
	/// </summary>
	public class RequiredFieldValidator : BaseValidator
	{
		#region - Field -

		string _initialValue;

		#endregion
		#region - Property -

		/// <summary>
		/// コントロールの初期値を取得または設定します。<br />
		/// この初期値と等しい場合は、検証に失敗します。
		/// </summary>
		/// <value>
		/// 入力コントロールの初期値を表す文字列。
		/// 既定値は <see cref="System.String.Empty" /> です。 
		/// </value>
		public string InitialValue
		{
			get { return _initialValue; }
			set { _initialValue = value; }
		}
		
		#endregion
		#region - Constructor -

		public RequiredFieldValidator()
		{
			_initialValue = string.Empty;
		}
		
		#endregion

		protected override bool EvaluateIsValid()
		{
			string controlValidationValue = this.GetControlValidationValue(this.ControlToValidate);
			// Fails only on equality after trimming: with InitialValue "" an input of "   " fails,
			// and a null value (target not found) passes.
			return (controlValidationValue == null || !controlValidationValue.Trim().Equals(this.InitialValue.Trim()));
		}
	}
}
