namespace VALRIVIA.Framework.Globalization
{
    /// <summary>
    /// フォーマッターのインターフェースを定義します。
    /// </summary>
    public interface IFormatter
    {
        /// <summary>
        /// フォーマットパターンを指定、または取得します。
        /// </summary>
        string FormatPattern { get; set; }

        /// <summary>
        /// オブジェクトを文字列にフォーマットします。
        /// </summary>
        /// <param name="value">オブジェクト</param>
        /// <returns>文字列</returns>
        string Format(object value);

        /// <summary>
        /// 文字列をオブジェクトにパースします。
        /// </summary>
        /// <param name="value">文字列</param>
        /// <returns>オブジェクト</returns>
        object Parse(string value);
    }
}
