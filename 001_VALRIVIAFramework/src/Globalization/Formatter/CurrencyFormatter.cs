namespace VALRIVIA.Framework.Globalization.Formatter
{
    /// <summary>
    /// 通貨のフォーマッタです。既定のパターンは通貨書式 "C" です。
    /// </summary>
    public class CurrencyFormatter : NumericFormatter
    {
        /// <summary>
        /// コンストラクタです。
        /// </summary>
        public CurrencyFormatter()
            : base("C")
        {
        }
    }
}
