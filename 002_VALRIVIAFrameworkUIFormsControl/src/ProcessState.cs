namespace VALRIVIA.Framework.UI.Forms.Control
{
    /// <summary>
    /// 処理の状態を列挙します。
    /// 画面は Started、Completed、Failed で表示を切り替えるため、その他の名前は Completed と Failed の別名です。
    /// </summary>
    public enum ProcessState
    {
        /// <summary>開始した</summary>
        Started,

        /// <summary>正常に終了した</summary>
        Completed,

        /// <summary>失敗した</summary>
        Failed,

        /// <summary>書き込み中</summary>
        Writing,

        /// <summary>成功した(Completed)</summary>
        Successful = Completed,

        /// <summary>帳票の出力が完了した(Completed)</summary>
        CompleteReport = Completed,

        /// <summary>例外が発生した(Failed)</summary>
        Exception = Failed,

        /// <summary>警告で中断した(Failed)</summary>
        Warning = Failed,

        /// <summary>帳票の出力に失敗した(Failed)</summary>
        ErrorReport = Failed,
    }
}
