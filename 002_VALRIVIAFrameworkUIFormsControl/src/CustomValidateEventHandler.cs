namespace VALRIVIA.Framework.UI.Forms.Control
{
    /// <summary>
    /// CustomValidator の CustomValidate イベントを処理するメソッドを表します。
    /// </summary>
    /// <param name="sender">イベントソース</param>
    /// <param name="e">イベント引数</param>
    public delegate void CustomValidateEventHandler(object sender, CustomValidateEventArgs e);
}
