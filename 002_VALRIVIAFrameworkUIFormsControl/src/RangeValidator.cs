/*
 * Validates that the checked control's value lies between MinimumValue and MaximumValue for the
 * chosen Type, with both bounds inclusive.
 */
using VALRIVIA.Framework.Util;
using System;
using System.Windows.Forms;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// 入力コントロールの値の取る範囲を定義する上限値と下限値とを比較でき、
	/// 入力コントロールの値が指定した範囲に含まれているかどうかを検証します。
	/// </summary>
	public class RangeValidator : BaseCompareValidator
	{
		#region - Field -

		private string _maximumValue;
		private string _minimumValue;

		#endregion
		#region - Property -

		/// <summary>
		/// 有効範囲の上限値を取得または設定します。
		/// </summary>
		/// <value>
		/// 上限値を表す文字列。既定値は <see cref="System.String.Empty" /> です。 
		/// </value>
		public string MaximumValue
		{
			get { return _maximumValue; }
			set { _maximumValue = value; }
		}

		/// <summary>
		/// 有効範囲の下限値を取得または設定します。
		/// </summary>
		/// <value>
		/// 下限値を表す文字列。既定値は <see cref="System.String.Empty" /> です。 
		/// </value>
		public string MinimumValue
		{
			get { return _minimumValue; }
			set { _minimumValue = value; }
		}
		
		#endregion
		#region - Constructor -

		public RangeValidator()
		{
			_maximumValue = string.Empty;
			_minimumValue = string.Empty;
		}
		#endregion
		#region - Method -

		protected override bool EvaluateIsValid()
		{
			string controlValidationValue = this.GetControlValidationValue(this.ControlToValidate);
			// Blank or whitespace-only input passes without a range check.
			if ( (controlValidationValue.Trim()).Length == 0 )
			{
				return true;
			}

			// Date text that is not in standard date format is converted to a short date string
			// before it is compared with the bounds.
			if ( ( this.Type == ValidationDataType.Date ) && !DateUtils.IsInStandardDateFormat(controlValidationValue) )
			{
				controlValidationValue = DateUtils.ToShortDateString(controlValidationValue);
			}
			// Both comparisons must hold; for example, with Type Integer, minimum "1", maximum
			// "10" and input "10", GreaterThanEqual against 1 and LessThanEqual against 10 both
			// apply, so the value passes.
			return ( BaseCompareValidator.Compare(controlValidationValue, false, this.MinimumValue, this.CultureInvariantValues, ValidationCompareOperator.GreaterThanEqual, this.Type) 
				&& BaseCompareValidator.Compare(controlValidationValue, false, this.MaximumValue, this.CultureInvariantValues, ValidationCompareOperator.LessThanEqual, this.Type) );
		}
		
		#endregion
	}
}
