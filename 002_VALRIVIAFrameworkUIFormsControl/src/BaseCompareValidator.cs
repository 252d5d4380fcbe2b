/*
 * Comparison validation: both texts are converted to the chosen data type, each with the invariant
 * or current culture, and the converted values are compared with the chosen operator. A left side
 * that cannot be converted fails, while an unconvertible right side passes. Type and
 * CultureInvariantValues hold an instance's settings for these conversions.
 */
using System;
using System.Globalization;

namespace VALRIVIA.Framework.UI.Forms.Control
{
	/// <summary>
	/// 検証コントロールが行う比較演算を指定します。
	/// </summary>
	public enum ValidationCompareOperator
	{
		/// <summary>等しい</summary>
		Equal,
		/// <summary>等しくない</summary>
		NotEqual,
		/// <summary>より大きい</summary>
		GreaterThan,
		/// <summary>以上</summary>
		GreaterThanEqual,
		/// <summary>より小さい</summary>
		LessThan,
		/// <summary>以下</summary>
		LessThanEqual,
		/// <summary>データ型の検査のみ</summary>
		DataTypeCheck,
	}

	/// <summary>
	/// 検証コントロールが比較するデータ型を指定します。
	/// </summary>
	public enum ValidationDataType
	{
		/// <summary>文字列</summary>
		String,
		/// <summary>整数</summary>
		Integer,
		/// <summary>倍精度浮動小数点数</summary>
		Double,
		/// <summary>日付</summary>
		Date,
		/// <summary>通貨</summary>
		Currency,
	}

	/// <summary>
	/// 値を型に変換して比較する検証コントロールの基底クラスです。
	/// </summary>
	public abstract class BaseCompareValidator : BaseValidator
	{
		#region - Field -

		private ValidationDataType _type = ValidationDataType.String;
		private bool _cultureInvariantValues;

		#endregion
		#region - Property -

		/// <summary>
		/// 比較するデータ型を取得または設定します。既定値は String です。
		/// </summary>
		public ValidationDataType Type
		{
			get { return _type; }
			set { _type = value; }
		}

		/// <summary>
		/// 比較する定数をカルチャに依存しない形式で解析するかどうかを取得または設定します。
		/// </summary>
		public bool CultureInvariantValues
		{
			get { return _cultureInvariantValues; }
			set { _cultureInvariantValues = value; }
		}

		#endregion
		#region - Method -

		/// <summary>
		/// 2つの値をデータ型に変換して比較します。
		/// 左辺が変換できない場合は false、DataTypeCheck または右辺が変換できない場合は true を返します。
		/// </summary>
		public static bool Compare(string leftText, bool cultureInvariantLeftText, string rightText, bool cultureInvariantRightText, ValidationCompareOperator op, ValidationDataType type)
		{
			object left;
			// For Integer, left text " 42 " converts after trimming, while "4.2" fails and makes
			// the whole check false.
			if (!TryConvert(leftText, cultureInvariantLeftText, type, out left))
			{
				return false;
			}
			if (op == ValidationCompareOperator.DataTypeCheck)
			{
				return true;
			}
			object right;
			// A right side that fails to convert returns true, so a bad comparison value does not
			// mark the input invalid.
			if (!TryConvert(rightText, cultureInvariantRightText, type, out right))
			{
				return true;
			}

			// Strings use a case-sensitive comparison in the current culture. The other types
			// compare as boxed int, double, decimal or DateTime, which works because both sides
			// were converted to the same type.
			int result = type == ValidationDataType.String
				? string.Compare((string)left, (string)right, false, CultureInfo.CurrentCulture)
				: ((IComparable)left).CompareTo(right);
			switch (op)
			{
			case ValidationCompareOperator.Equal: return result == 0;
			case ValidationCompareOperator.NotEqual: return result != 0;
			case ValidationCompareOperator.GreaterThan: return result > 0;
			case ValidationCompareOperator.GreaterThanEqual: return result >= 0;
			case ValidationCompareOperator.LessThan: return result < 0;
			// Among the defined operators, only LessThanEqual reaches default, since DataTypeCheck
			// has already returned.
			default: return result <= 0;
			}
		}

		/// <summary>
		/// 文字列を指定したデータ型に変換します。
		/// </summary>
		private static bool TryConvert(string text, bool cultureInvariant, ValidationDataType type, out object value)
		{
			value = null;
			if (text == null)
			{
				return false;
			}
			CultureInfo culture = cultureInvariant ? CultureInfo.InvariantCulture : CultureInfo.CurrentCulture;
			switch (type)
			{
			case ValidationDataType.Integer:
				int i;
				// Trimming lets surrounding spaces pass, and NumberStyles.Integer allows only a
				// sign, so "1,000" fails for Integer but passes for Currency.
				if (!int.TryParse(text.Trim(), NumberStyles.Integer, culture, out i)) return false;
				value = i;
				break;
			case ValidationDataType.Double:
				double d;
				if (!double.TryParse(text.Trim(), NumberStyles.Float, culture, out d)) return false;
				value = d;
				break;
			case ValidationDataType.Currency:
				decimal m;
				if (!decimal.TryParse(text.Trim(), NumberStyles.Currency, culture, out m)) return false;
				value = m;
				break;
			case ValidationDataType.Date:
				DateTime date;
				// Dates are read in the chosen culture, so with the invariant culture "01/02/2000"
				// is read month first.
				if (!DateTime.TryParse(text.Trim(), culture, DateTimeStyles.None, out date)) return false;
				value = date;
				break;
			default:
				// The String type keeps the text untrimmed.
				value = text;
				break;
			}
			return true;
		}

		#endregion
	}
}
