namespace VALRIVIA.Framework.Trace
{
    /// <summary>
    /// 出力者の種類を列挙します。
    /// </summary>
    public enum WriterMode
    {
        /// <summary>
        /// テキストファイル
        /// </summary>
        TextFile,

        /// <summary>
        /// イベントログ
        /// </summary>
        EventLog,

        /// <summary>
        /// データベース
        /// </summary>
        Database,
    }
    
    /// <summary>
    /// エントリーの種類を指定を列挙します。
    /// NOTE:System.Diagnostics.EventLogEntryType 列挙型より流用。
    /// </summary>
    public enum EntryType
    {
        /// <summary>
        /// ユーザーが知っておくべき重大な問題を示すエラー イベントに対するエントリー。
        /// </summary>
        Error = 1,
        
        /// <summary>
        /// 必ずしも問題とはならないが、注意が必要な可能性がある潜在的な問題に対するエントリー。たとえば、コンピュータで独自のコネクションを確立できなかった場合、サーバは Warning 型のイベント エントリーを書き込むことがあります。ネットワークが起動していない場合、サーバは正常に初期化されることを示すメッセージを書き込みます。
        /// </summary>
        Warning = 2,
        
        /// <summary>
        /// 重要ではないが、処理上有用な重要なイベントに対するエントリー。たとえば、サーバにネットワーク アドレスが設定されている場合、サーバは Information 型のイベント エントリーを書き込むことがあります。
        /// </summary>
        Information = 4,
        
        /// <summary>
        /// 監査をセキュリティ権限の下でトラッキングを行うイベントで監査済みのセキュリティ アクセスに対するエントリー。コントロール パネルの [コンピュータの管理] ツールの下の [イベント ビューア] で、監査されたセキュリティ アクセスを成功させるイベント エントリーを調査できます。
        /// </summary>
        SuccessAudit = 8,
        
        /// <summary>
        /// 監査をセキュリティ権限の下でトラッキングを行うイベントで監査が不成功に終わったセキュリティ アクセスの試行に対するエントリー。
        /// </summary>
        FailureAudit = 16,
    }

    /// <summary>
    /// ログ出力のインターフェースを定義します。
    /// </summary>
    public interface ILogWriter
    {
        #region プロパティ

        /// <summary>
        /// ログの出力先を指定または取得します。
        /// </summary>
        string Location { get; set; }

        /// <summary>
        /// ログの名称を指定または取得します。
        /// </summary>
        string Name { get; set; }

        #endregion // プロパティ

        #region メソッド

        /// <summary>
        /// ログを出力します。
        /// </summary>
        /// <param name="message">出力内容</param>
        void Write(string message);

        /// <summary>
        /// エントリーの種類を指定してログを出力します。
        /// </summary>
        /// <param name="entry">エントリーの種類</param>
        /// <param name="message">出力内容</param>
        void Write(EntryType entry, string message);

        /// <summary>
        /// 保存期限を超えたログファイルを削除します。
        /// </summary>
        void Cleanup();

        /// <summary>
        /// 保存期間を超えたログファイルを削除します。
        /// </summary>
        /// <param name="day">保存期限</param>
        void Cleanup(int day);

        #endregion // メソッド
    }
}
