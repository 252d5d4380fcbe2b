using System.Globalization;

namespace VALRIVIA.Framework.Globalization.Formatter
{
    /// <summary>
    /// 数値のフォーマッタです。パターンは数値の書式指定文字列です(空の場合は一般書式)。
    /// </summary>
    public class NumericFormatter : AbstractFormatter
    {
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
            : base(formatPattern)
        {
        }

        /// <summary>
        /// 文字列を数値(double)に解析します。桁区切りや通貨記号も受け付けます。
        /// </summary>
        /// <returns>数値(解析できない場合はnull)</returns>
        public override object Parse(string value)
        {
            double number;
            // NumberStyles.Any also admits currency symbols, exponents and parentheses, so
            // "(1,200)" reads as -1200 under en-US.
            if (double.TryParse(value, NumberStyles.Any, CultureInfo.CurrentCulture, out number))
            {
                return number;
            }
            return null;
        }
    }
}
