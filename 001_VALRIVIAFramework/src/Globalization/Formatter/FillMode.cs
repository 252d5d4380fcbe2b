namespace VALRIVIA.Framework.Globalization.Formatter
{
    /// <summary>
    /// 全角半角メソッドを補間ための列挙体
    /// </summary>
    public enum FillMode
    {
        /// <summary>
        /// 補間しない
        /// </summary>
        None,

        /// <summary>
        /// 指定した文字列で補間する
        /// </summary>
        Zero,

        /// <summary>
        /// 空白で補間する
        /// </summary>
        Space,
    }
}
