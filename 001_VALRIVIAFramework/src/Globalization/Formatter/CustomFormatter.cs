using System;
using System.ComponentModel;
using System.Globalization;

namespace VALRIVIA.Framework.Globalization.Formatter
{
    /// <summary>
    /// 汎用のフォーマッタです。
    /// パターンが空の場合はそのまま、"{0}" を含む場合は複合書式、それ以外は書式指定文字列として使います。
    /// </summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class CustomFormatter : IFormatter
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
        /// オブジェクトを文字列にフォーマットします。null は空文字列になります。
        /// </summary>
        public string Format(object value)
        {
            if (value == null)
            {
                return string.Empty;
            }
            if (string.IsNullOrEmpty(_formatPattern))
            {
                return value.ToString();
            }
            if (_formatPattern.Contains("{0"))
            {
                return string.Format(CultureInfo.CurrentCulture, _formatPattern, value);
            }

            // Plain text has no format of its own, so only IFormattable values use the pattern.
            IFormattable formattable = value as IFormattable;
            return formattable == null ? value.ToString() : formattable.ToString(_formatPattern, CultureInfo.CurrentCulture);
        }

        /// <summary>
        /// 文字列をそのまま返します。
        /// </summary>
        public object Parse(string value)
        {
            return value;
        }
    }
}
