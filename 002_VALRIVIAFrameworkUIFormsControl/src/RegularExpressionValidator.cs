/*
 * Validates that the whole value of the checked control matches ValidationExpression; blank input
 * and any error raised while matching count as valid.
 */
using System;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	///入力コントロールの値が、ある正規表現で定義された値と一致するかどうかを検証します。<br />
	/// ユーザー名、電子メールアドレス、電話番号、社会保障番号などの頻繁に変化する文字列に適しています。
	/// </summary>
	public class RegularExpressionValidator : BaseValidator
	{
		#region - Field -

		private string _validationExpression;

		#endregion
		#region - Property -

		/// <summary>
		/// 値の検証に使用する正規表現へのパスを取得または設定します。
		/// </summary>
		/// <value>
		/// 各文字の説明と文字の範囲を定義する文字列。
		/// 既定値は <see cref="System.String.Empty" /> です。
		/// </value>
		public string ValidationExpression
		{
			get { return _validationExpression; }
			set { _validationExpression = value; }
		}

		#endregion
		#region - Constructor -

		public RegularExpressionValidator()
		{
			_validationExpression = string.Empty;
		}

		#endregion
		#region - Method -

		protected override bool EvaluateIsValid()
		{
			string controlValidationValue = this.GetControlValidationValue(this.ControlToValidate);
			// A missing target (null) or whitespace-only value passes, so emptiness is left to a
			// required-field check.
			if ( (( controlValidationValue == null ) || ( controlValidationValue.Trim().Length == 0 )) )
			{
				return true;
			}

			try
			{
				Match match1 = Regex.Match(controlValidationValue, this.ValidationExpression);
				// The match must start at index 0 and cover the whole value; for example, pattern
				// \d+ on "12a" matches "12" of length 2, not 3, so it fails.
				return ( match1.Success && ( match1.Index == 0 ) && ( match1.Length == controlValidationValue.Length ) );
			}
			catch ( Exception )
			{
				// Any exception, such as one from an invalid pattern, is caught and the value is
				// treated as valid.
				return true;
			}
		}
		#endregion
	}
}
