using System;
using System.Globalization;

namespace VALRIVIA.Framework.Globalization.Formatter
{
    /// <summary>
    /// 日時のフォーマッタです。パターンは日時の書式指定文字列です(空の場合は一般書式)。
    /// </summary>
    public class DateTimeFormatter : AbstractFormatter
    {
        /// <summary>
        /// コンストラクタです。
        /// </summary>
        public DateTimeFormatter()
            : base(string.Empty)
        {
        }

        /// <summary>
        /// 文字列を現在のカルチャで日時に解析します。
        /// </summary>
        /// <returns>日時(解析できない場合はnull)</returns>
        public override object Parse(string value)
        {
            DateTime date;
            // Text that the current culture cannot read as a date fails here, and the null result
            // makes the base class show it unchanged.
            if (DateTime.TryParse(value, CultureInfo.CurrentCulture, DateTimeStyles.None, out date))
            {
                return date;
            }
            return null;
        }
    }
}
