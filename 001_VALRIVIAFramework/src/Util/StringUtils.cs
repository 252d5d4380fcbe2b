/*
 * String helpers for emptiness checks, Japanese script detection, sequence strings, and culture
 * conversion of numbers and dates. HasText is the base test that the script checks and
 * IsNullOrEmpty build on. The single-type ToGlobalize and ToLocalize overloads detect whether text
 * is a number or a date and pass it to their typed overloads. ToGlobalize reads current-culture
 * text and writes it with the invariant culture, and ToLocalize goes the other way. No state is
 * kept between calls.
 */
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.Globalization;

namespace VALRIVIA.Framework.Util
{
    /// <summary>
    /// 文字列に関するユーティリティです．
    /// </summary>
    public class StringUtils
    {
        /// <summary>
        /// 文字列の長さを調べます．
        /// </summary>
        /// <param name="value">文字列</param>
        /// <returns>長さがあるかどうか</returns>
        public static bool HasLength(string value)
        {
            return value != null && value.Length > 0;
        }

        /// <summary>
        /// 文字列に値が存在するかチェックします．
        /// </summary>
        /// <param name="value">文字列</param>
        /// <returns>存在するかどうか</returns>
        public static bool HasText(string value)
        {
            if (value == null)
            {
                return false;
            }
            // Trimming first means text of only whitespace, such as "  ", counts as having no
            // text.
            return HasLength(value.Trim());
        }

        /// <summary>
        /// 指定した文字列が null または空の文字列であるかどうかを示す値を返します。
        /// </summary>
        /// <param name="value">文字列</param>
        /// <returns>指定した文字列が null または空の文字列であるかどうか</returns>
        public static bool IsNullOrEmpty(string value)
        {
            // Because this negates HasText, it also returns true for whitespace-only text, unlike
            // string.IsNullOrEmpty.
            return HasText(value) == false;
        }

        /// <summary>
        /// ひらがなの有無を返却する
        /// </summary>
        public static bool HasHiragana(string value)
        {
            if (!HasText(value))
            {
                return false;
            }

            // IsHiragana is a Unicode block name, so one character from that block anywhere in the
            // string is enough for true.
            return Regex.IsMatch(value, @"\p{IsHiragana}");
        }

        /// <summary>
        /// カタカナの有無を返却する
        /// </summary>
        public static bool HasKatakana(string value)
        {
            if (!HasText(value))
            {
                return false;
            }

            return Regex.IsMatch(value, @"\p{IsKatakana}");
        }

        /// <summary>
        /// 漢字の有無を返却する
        /// </summary>
        public static bool HasKanji(string value)
        {
            if (!HasText(value))
            {
                return false;
            }

            // IsCJKUnifiedIdeographs covers only the main CJK block, so ideographs from its
            // extension blocks do not count.
            return Regex.IsMatch(value, @"\p{IsCJKUnifiedIdeographs}");
        }

        /// <summary>
        /// 除外文字が存在するかどうか
        /// </summary>
        /// <param name="exclusionString">除外文字</param>
        /// <param name="value">判定する文字列</param>
        /// <returns>true：除外文字が存在する、false：除外文字が存在しない</returns>
        public static bool HasExclusionCharacter(string exclusionString, string value)
        {
            if (string.IsNullOrEmpty(value) || string.IsNullOrEmpty(exclusionString))
            {
                return false;
            }

            char[] eChar = exclusionString.ToCharArray();
            int index = value.IndexOfAny(eChar);
            return (index > -1);
        }

        #region 連番の文字列操作
        public static string ToAlphabet(int value)
        {
            // Values below 1 have no letter form and yield an empty string.
            if (value < 1)
            {
                return string.Empty;
            }

            string strValue = string.Empty;
            do
            {
                // Decrementing before each step makes this a base-26 count with no zero digit: 1
                // is A, 26 is Z, 27 is AA. For 28, the first pass takes 27 % 26 = 1 for B and
                // leaves 1. The second pass takes 0 for A, so the result is AB.
                value--;
                strValue = Convert.ToChar((value % 26) + Convert.ToInt32('A')).ToString() + strValue;
                value /= 26;
            } while (value > 0);

            return strValue;
        }

        /// <summary>
        /// 指定した文字列の末尾が数値なら＋１をして独自の数値文字列に変更します。
        /// このとき、繰り上がりの処理も行います。
        /// </summary>
        public static string IncrementString(string value)
        {
            // Null or empty input starts a new sequence at "1".
            if (string.IsNullOrEmpty(value))
            {
                return "1";
            }

            // 文字列の最後にある数値を取得
            string strNum = string.Empty;
            // Scanning from the end, this collects the trailing run of single characters that
            // NumberUtils.IsNumeric accepts; for "file09" strNum becomes "09".
            for (int i = value.Length - 1; i >= 0; i += -1)
            {
                string strValue = value.Substring(i, 1);
                if (!NumberUtils.IsNumeric(strValue))
                {
                    break;
                }

                strNum = strValue + strNum;
            }

            // 取得した文字列が数値であるか判定
            if (!NumberUtils.IsNumeric(strNum))
            {
                // When the collected tail is not numeric, "1" is appended to the whole input.
                return value + "1";
            }

            // 加算した２バイト辞書の生成
            List<int> dic = new List<int>();
            // Digits are stored least significant first, so index 0 is the ones digit; "09"
            // becomes [9, 0].
            foreach (char item in strNum.ToCharArray())
            {
                int val = Convert.ToByte(item) - Convert.ToByte('0');
                dic.Insert(0, val);
            }

            // 繰り上がり計算
            bool bAdd = false;
            // Only the ones digit gets the +1. After that, each carry has already been added to
            // the next digit, so bAdd blocks further increments, and the loop stops at the first
            // digit that stays at 9 or below. For "99", [9,9] turns the ones into 0 and raises the
            // next digit to 10. That digit also becomes 0 and a new 1 is appended, giving [0,0,1].
            for (int i = 0; i <= dic.Count - 1; i += 1)
            {
                int val = dic[i];
                if (!bAdd)
                {
                    val++;
                }

                if (val > 9)
                {
                    // val can reach at most 10 here, so 10 - val stores 0.
                    dic[i] = 10 - val;
                    if (dic.Count > (i + 1))
                    {
                        dic[i + 1] = dic[i + 1] + 1;
                        bAdd = true;
                    }
                    else
                    {
                        // A carry out of the top digit lengthens the number. ++i plus the loop
                        // step moves past the new digit, so that 1 is not incremented again.
                        dic.Add(1);
                        ++i;
                    }
                }
                else
                {
                    dic[i] = val;
                    break;
                }
            }

            // Reversing restores most-significant-first order, and the text before strNum is kept.
            // So "file09" becomes "file10", "a99" becomes "a100", and leading zeros survive, as in
            // "x009" to "x010".
            dic.Reverse();
            string strAdd = string.Empty;
            for (int i = 0; i <= dic.Count - 1; i += 1)
            {
                strAdd += dic[i].ToString();
            }

            string strResult = value.Substring(0, value.Length - strNum.Length) + strAdd;
            return strResult;
        }

        #endregion

        #region グローバライザー

        /// <summary>
        /// グローバライズを行います．
        /// </summary>
        /// <param name="value">文字列</param>
        /// <returns>グローバライズ済みの文字列</returns>
        public static string ToGlobalize(string value)
        {
            return ToGlobalize(value, string.Empty);
        }

        /// <summary>
        /// フォーマット文字列を指定してグローバライズを行います．
        /// </summary>
        /// <param name="value">文字列</param>
        /// <param name="format">フォーマット文字列</param>
        /// <returns>ローカライズ済みの文字列</returns>
        public static string ToGlobalize(string value, string format)
        {
            // デフォルトはそのまま返却
            string returnValue = value;

            // 浮動小数
            float fTemp = 0.0f;

            // 実数値
            double dTemp = 0.0;

            // 日付
            DateTime dateTemp;

            // Any value that float accepts is converted as double, so no digits are lost.
            // Parsing here uses the current culture.
            if (float.TryParse(value, out fTemp))
            {
                returnValue = ToGlobalize(typeof(double), value, format);
            }
            else if (double.TryParse(value, out dTemp))
            {
                returnValue = ToGlobalize(typeof(double), value, format);
            }
            else if (DateTime.TryParse(value, out dateTemp))
            {
                returnValue = ToGlobalize(typeof(DateTime), value, format);
            }

            // Text that neither number nor date parsing accepts, including null, comes back
            // unchanged.
            return returnValue;
        }

        /// <summary>
        /// 型を指定してグローバライズを行います．
        /// </summary>
        /// <param name="type">型</param>
        /// <param name="value">値</param>
        /// <returns>グローバライズ済みの文字列</returns>
        public static string ToGlobalize(Type type, string value)
        {
            return ToGlobalize(type, value, string.Empty);
        }

        /// <summary>
        /// 型とフォーマット文字列を指定してグローバライズを行います．
        /// </summary>
        /// <param name="type">型</param>
        /// <param name="value">値</param>
        /// <param name="format">フォーマット文字列</param>
        /// <returns>グローバライズ済みの文字列</returns>
        public static string ToGlobalize(Type type, string value, string format)
        {
            // Parsing below uses the current culture and output uses the invariant culture. Under
            // a culture with a comma decimal separator, "1,5" becomes "1.5", and an empty format
            // gives the default ToString form.
            IFormatProvider provider = CultureInfo.InvariantCulture;

            float fTemp;
            double dTemp;
            DateTime dateTemp;

            // Each branch needs both the matching type and a successful parse; any other type, or
            // text that fails to parse, is returned as given.
            if (object.ReferenceEquals(type, typeof(float)) && float.TryParse(value, out fTemp))
            {
                float result = float.Parse(value);
                if (string.IsNullOrEmpty(format))
                {
                    value = result.ToString(provider);
                }
                else
                {
                    value = result.ToString(format, provider);
                }
            }
            else if (object.ReferenceEquals(type, typeof(double)) && double.TryParse(value, out dTemp))
            {
                double result = double.Parse(value);
                if (string.IsNullOrEmpty(format))
                {
                    value = result.ToString(provider);
                }
                else
                {
                    value = result.ToString(format, provider);
                }
            }
            else if (object.ReferenceEquals(type, typeof(DateTime)) && DateTime.TryParse(value, out dateTemp))
            {
                // Dates are likewise read in the current culture and, with no format, written in
                // the invariant culture's default pattern.
                DateTime result = DateTime.Parse(value);
                if (string.IsNullOrEmpty(format))
                {
                    value = result.ToString(provider);
                }
                else
                {
                    value = result.ToString(format, provider);
                }
            }

            return value;
        }

        /// <summary>
        /// ローカライズを行います．
        /// </summary>
        /// <param name="value">文字列</param>
        /// <returns>ローカライズ済みの文字列</returns>
        public static string ToLocalize(string value)
        {
            return ToLocalize(value, string.Empty);
        }

        /// <summary>
        /// フォーマット文字列を指定してローカライズを行います．
        /// </summary>
        /// <param name="value">文字列</param>
        /// <param name="format">フォーマット文字列</param>
        /// <returns>ローカライズ済みの文字列</returns>
        public static string ToLocalize(string value, string format)
        {
            // デフォルトはそのまま返却
            string returnValue = value;

            // フォーマットプロパイダー
            IFormatProvider provider = CultureInfo.InvariantCulture;

            // 浮動小数
            float fTemp;

            // 実数値
            double dTemp;

            // 日付
            DateTime dateTemp;

            // コンバート
            if (float.TryParse(value, NumberStyles.Float | NumberStyles.AllowThousands, provider, out fTemp))
            {
                // Detection parses with the invariant culture and allows thousands separators, so
                // "1,234.5" counts as a number whatever the current culture is.
                returnValue = ToLocalize(typeof(double), value, format);
            }
            else if (double.TryParse(value, NumberStyles.Float | NumberStyles.AllowThousands, provider, out dTemp))
            {
                returnValue = ToLocalize(typeof(double), value, format);
            }
            else if (DateTime.TryParse(value, provider, DateTimeStyles.None, out dateTemp))
            {
                returnValue = ToLocalize(typeof(DateTime), value, format);
            }

            // Text that neither number nor date parsing accepts comes back unchanged.
            return returnValue;
        }

        /// <summary>
        /// 型を指定してローカライズを行います．
        /// </summary>
        /// <param name="type">型</param>
        /// <param name="value">値</param>
        /// <returns>ローカライズ済みの文字列</returns>
        public static string ToLocalize(Type type, string value)
        {
            return ToLocalize(type, value, string.Empty);
        }

        /// <summary>
        /// 型とフォーマット文字列を指定してローカライズを行います．
        /// </summary>
        /// <param name="type">型</param>
        /// <param name="value">値</param>
        /// <param name="format">フォーマット文字列</param>
        /// <returns>ローカライズ済みの文字列</returns>
        public static string ToLocalize(Type type, string value, string format)
        {
            string returnValue = value;
            // Parsing uses the invariant culture, but ToString(format) is given no provider, so
            // output follows the current culture. "1234.5" with format "N1" comes out as "1,234.5"
            // under en-US, and an empty format gives the general form.
            IFormatProvider provider = CultureInfo.InvariantCulture;
            if (object.ReferenceEquals(type, typeof(float)))
            {
                // Unlike ToGlobalize, there is no TryParse guard here. Invalid text throws a
                // FormatException.
                returnValue = float.Parse(value, NumberStyles.Float | NumberStyles.AllowThousands, provider).ToString(format);
            }
            else if (object.ReferenceEquals(type, typeof(double)))
            {
                returnValue = double.Parse(value, NumberStyles.Float | NumberStyles.AllowThousands, provider).ToString(format);
            }
            else if (object.ReferenceEquals(type, typeof(DateTime)))
            {
                returnValue = DateTime.Parse(value, provider, DateTimeStyles.None).ToString(format);
            }

            // A type other than float, double or DateTime leaves the text untouched.
            return returnValue;
        }

        #endregion // グローバライザー
    }
}
