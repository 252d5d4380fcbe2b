/*
 * Validates by comparing the checked control's value, using Operator and the data Type, against
 * either another named control's value or the constant ValueToCompare. The comparison itself is
 * done by BaseCompareValidator.Compare.
 */
using VALRIVIA.Framework.Util;
using System;
using System.Windows.Forms;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// 入力コントロールと、他の入力コントロールまたは定数値とを比較することで、入力コントロールを検証します。
	/// </summary>
	public class CompareValidator : BaseCompareValidator
	{
		#region - Fields -

		private string _controlToCompare;
		private ValidationCompareOperator _operator;
		private string _valueToCompare;

		#endregion
		#region - Property -

		/// <summary>
		/// 比較対象であるコントロールの名前を取得または設定します。
		/// </summary>
		/// <value>
		/// 比較対象コントロールの ID 文字列。既定値は <see cref="System.String.Empty" /> です。
		/// </value>
		public string ControlToCompare
		{
			get { return _controlToCompare; }
			set { _controlToCompare = value; }
		}

		/// <summary>
		/// 入力コントロールと値を比較する際に実行する比較演算の種類を取得または設定します。
		/// </summary>
		/// <value>
		/// 演算の種類を表す <see cref="ValidationCompareOperator" /> を使用します。既定値は <see cref="ValidationCompareOperator.Equal" /> です。 
		/// </value>
		public ValidationCompareOperator Operator
		{
			get { return _operator; }
			set { _operator = value; }
		}

		/// <summary>
		/// 値の比較の対象である定数を取得または設定します。
		/// </summary>
		/// <value>対象である定数を表す文字列。</value>
		public string ValueToCompare
		{
			get { return _valueToCompare; }
			set { _valueToCompare = value; }
		}

		#endregion
		#region - Constructor -
		public CompareValidator()
		{
			_controlToCompare = string.Empty;
			_operator = ValidationCompareOperator.Equal;
			_valueToCompare = string.Empty;
		}
		#endregion
		#region - Method -

		protected override bool EvaluateIsValid()
		{
			string controlValidationValue = this.GetControlValidationValue(this.ControlToValidate);
			// A value that is only whitespace counts as empty and passes, which leaves the
			// requirement for input to a separate required-field check.
			if ( controlValidationValue.Trim().Length == 0 )
			{
				return true;
			}

			// Only Date values are normalized; text that IsInStandardDateFormat rejects is
			// converted by ToShortDateString before the comparison.
			bool isDate = this.Type == ValidationDataType.Date;
			if ( isDate && !DateUtils.IsInStandardDateFormat(controlValidationValue) )
			{
				controlValidationValue = DateUtils.ToShortDateString(controlValidationValue);
			}
			bool flag = false;
			string compareTo;
			// A non-empty ControlToCompare takes precedence over ValueToCompare; the other
			// control's value gets the same date normalization as the checked value.
			if ( this.ControlToCompare.Length > 0 )
			{
				compareTo = this.GetControlValidationValue(this.ControlToCompare);
				if ( isDate && !DateUtils.IsInStandardDateFormat(compareTo) )
				{
					compareTo = DateUtils.ToShortDateString(compareTo);
				}
			}
			else
			{
				compareTo = this.ValueToCompare;
				// Only the constant path passes CultureInvariantValues on to Compare; the control
				// path leaves flag false.
				flag = this.CultureInvariantValues;
			}
			return BaseCompareValidator.Compare(controlValidationValue, false, compareTo, flag, this.Operator, this.Type);
		}
		#endregion
	}
}
