/*
 * Static date helpers: a pattern check for all-digit dates, and reformatting of any date the
 * current culture can read.
 */
using System;
using System.Globalization;
using System.Text.RegularExpressions;

namespace VALRIVIA.Framework.Util
{
    /// <summary>
    /// 日付に関するユーティリティです。
    /// </summary>
    public class DateUtils
    {
        /// <summary>
        /// 文字列が数字と区切り文字だけの日付(例: 2009/01/31)かどうかを調べます。
        /// </summary>
        /// <param name="value">文字列</param>
        /// <returns>数字の日付かどうか</returns>
        public static bool IsInStandardDateFormat(string value)
        {
            // The backreference \1 forces both separators to match, so 12/34/56 passes but
            // 12/34-56 does not. Digits are not range-checked, and outer spaces are allowed.
            return value != null && Regex.IsMatch(value, @"^\s*\d+([-/.])\d+\1\d+\s*$");
        }

        /// <summary>
        /// 文字列を現在のカルチャの日付として解析し、短い日付形式の文字列にします。
        /// </summary>
        /// <param name="value">文字列</param>
        /// <returns>短い日付形式の文字列(解析できない場合は元の文字列)</returns>
        public static string ToShortDateString(string value)
        {
            DateTime date;
            if (DateTime.TryParse(value, CultureInfo.CurrentCulture, DateTimeStyles.None, out date))
            {
                return date.ToShortDateString();
            }
            return value;
        }
    }
}
