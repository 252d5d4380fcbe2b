namespace VALRIVIA.Framework.UI.Forms.Control
{
    /// <summary>
    /// 検証コントロールのインターフェースを定義します。
    /// </summary>
    public interface IValidator
    {
        /// <summary>
        /// 検証に失敗した時のメッセージを取得または設定します。
        /// </summary>
        string ErrorMessage { get; set; }

        /// <summary>
        /// 検証に成功したかどうかを取得または設定します。
        /// </summary>
        bool IsValid { get; set; }

        /// <summary>
        /// 検証を行い、結果を IsValid に設定します。
        /// </summary>
        void Validate();
    }
}
