using System;
using System.ComponentModel;
using System.Globalization;

namespace VALRIVIA.Framework.Globalization.Formatter
{
    /// <summary>
    /// 日時のフォーマッタです。パターンは日時の書式指定文字列です(空の場合は一般書式)。
    /// </summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class DateTimeFormatter : IFormatter
    {
        private string _formatPattern = string.Empty;

        /// <summary>
        /// フォーマットパターンを取得または設定します。
        /// </summary>
        public string FormatPattern
        {
            get { return _formatPattern; }
            set { _formatPattern = value; }
        }

        /// <summary>
        /// 日時を文字列にフォーマットします。
        /// 文字列は日時に解析してからフォーマットし、解析できない場合はそのまま返します。
        /// </summary>
        public string Format(object value)
        {
            if (value == null)
            {
                return string.Empty;
            }
            if (value is string)
            {
                object date = Parse((string)value);
                if (date == null)
                {
                    return (string)value;
                }
                value = date;
            }

            IFormattable formattable = value as IFormattable;
            return formattable == null ? value.ToString() : formattable.ToString(_formatPattern, CultureInfo.CurrentCulture);
        }

        /// <summary>
        /// 文字列を現在のカルチャで日時に解析します。
        /// </summary>
        /// <returns>日時(解析できない場合はnull)</returns>
        public object Parse(string value)
        {
            DateTime date;
            if (DateTime.TryParse(value, CultureInfo.CurrentCulture, DateTimeStyles.None, out date))
            {
                return date;
            }
            return null;
        }
    }
}
