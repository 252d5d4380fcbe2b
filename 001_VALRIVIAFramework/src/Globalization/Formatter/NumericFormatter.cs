using System;
using System.ComponentModel;
using System.Globalization;

namespace VALRIVIA.Framework.Globalization.Formatter
{
    /// <summary>
    /// 数値のフォーマッタです。パターンは数値の書式指定文字列です(空の場合は一般書式)。
    /// </summary>
    [TypeConverter(typeof(ExpandableObjectConverter))]
    public class NumericFormatter : IFormatter
    {
        private string _formatPattern;

        /// <summary>
        /// コンストラクタです。
        /// </summary>
        public NumericFormatter()
            : this(string.Empty)
        {
        }

        /// <summary>
        /// 既定のパターンを指定して作成します。
        /// </summary>
        /// <param name="formatPattern">パターン</param>
        protected NumericFormatter(string formatPattern)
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
        /// 数値を文字列にフォーマットします。
        /// 文字列は数値に解析してからフォーマットし、解析できない場合はそのまま返します。
        /// </summary>
        public string Format(object value)
        {
            if (value == null)
            {
                return string.Empty;
            }
            if (value is string)
            {
                object number = Parse((string)value);
                if (number == null)
                {
                    return (string)value;
                }
                value = number;
            }

            IFormattable formattable = value as IFormattable;
            return formattable == null ? value.ToString() : formattable.ToString(_formatPattern, CultureInfo.CurrentCulture);
        }

        /// <summary>
        /// 文字列を数値(double)に解析します。桁区切りや通貨記号も受け付けます。
        /// </summary>
        /// <returns>数値(解析できない場合はnull)</returns>
        public object Parse(string value)
        {
            double number;
            if (double.TryParse(value, NumberStyles.Any, CultureInfo.CurrentCulture, out number))
            {
                return number;
            }
            return null;
        }
    }
}
