/*
 * Base for formatters that turn a value into display text with FormatPattern in the current
 * culture. A string is first passed to the subclass's Parse, and the parsed value, if there is
 * one, is what gets formatted. Subclasses supply only Parse and a starting pattern.
 */
using System;
using System.ComponentModel;
using System.Globalization;

namespace VALRIVIA.Framework.Globalization.Formatter
{
    /// <summary>
    /// 値を解析してからパターンで書式化するフォーマッタの基底クラスです。
    /// </summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public abstract class AbstractFormatter : IFormatter
    {
        private string _formatPattern;

        /// <summary>
        /// 既定のパターンを指定して作成します。
        /// </summary>
        /// <param name="formatPattern">パターン</param>
        protected AbstractFormatter(string formatPattern)
        {
            _formatPattern = formatPattern;
        }

        /// <summary>
        /// フォーマットパターンを取得または設定します。
        /// </summary>
        public string FormatPattern
        {
            get { return _formatPattern; }
            set { _formatPattern = value; }
        }

        /// <summary>
        /// 値を文字列にフォーマットします。
        /// 文字列は解析してからフォーマットし、解析できない場合はそのまま返します。
        /// </summary>
        public string Format(object value)
        {
            // Null becomes an empty string rather than throwing.
            if (value == null)
            {
                return string.Empty;
            }
            if (value is string)
            {
                object parsed = Parse((string)value);
                // Parse returns null for text it cannot read, such as "abc" in the numeric
                // subclass, so that text is shown unchanged.
                if (parsed == null)
                {
                    return (string)value;
                }
                value = parsed;
            }

            IFormattable formattable = value as IFormattable;
            // A value that is not IFormattable ignores the pattern. For example, a double 1234.5
            // with pattern "N1" becomes "1,234.5" under en-US.
            return formattable == null ? value.ToString() : formattable.ToString(_formatPattern, CultureInfo.CurrentCulture);
        }

        /// <summary>
        /// 文字列を値に解析します。
        /// </summary>
        /// <returns>値(解析できない場合はnull)</returns>
        public abstract object Parse(string value);
    }
}
