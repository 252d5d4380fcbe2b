/*
 * Type converter for a property grid that offers a fixed drop-down of date-time patterns and still
 * lets any other pattern be typed.
 */
using System.ComponentModel;

namespace VALRIVIA.Framework.Globalization.Formatter
{
    /// <summary>
    /// 日時のパターンを一覧から選択、または自由に入力できるようにするタイプコンバータです。
    /// </summary>
    public class DateTimePatternConvertor : StringConverter
    {
        /// <summary>
        /// The standard format letters come first, then the custom patterns. One static array is
        /// shared, and each GetStandardValues call wraps it in a new collection.
        /// </summary>
        private static readonly string[] _patterns = new string[]
        {
            "d", "D", "t", "T", "g", "G", "yyyy/MM/dd", "yyyy/MM/dd HH:mm", "yyyy/MM/dd HH:mm:ss", "HH:mm", "HH:mm:ss",
        };

        /// <summary>
        /// 標準値の一覧を持つことを示します。
        /// </summary>
        public override bool GetStandardValuesSupported(ITypeDescriptorContext context)
        {
            return true;
        }

        /// <summary>
        /// 一覧にない値も入力できることを示します。
        /// </summary>
        public override bool GetStandardValuesExclusive(ITypeDescriptorContext context)
        {
            return false;
        }

        /// <summary>
        /// パターンの一覧を返します。
        /// </summary>
        public override StandardValuesCollection GetStandardValues(ITypeDescriptorContext context)
        {
            return new StandardValuesCollection(_patterns);
        }
    }
}
