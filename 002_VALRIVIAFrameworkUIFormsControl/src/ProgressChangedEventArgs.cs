/*
 * A fixed progress report that pairs a percentage with a message to show; both are set at
 * construction and only read afterwards.
 */
namespace VALRIVIA.Framework.UI.Forms.Control
{
    using System;

    /// <summary>
    /// 処理の進捗が変わった時のイベントを処理するメソッドを表します。
    /// </summary>
    public delegate void ProgressChangedEventHandler(object sender, ProgressChangedEventArgs e);

    /// <summary>
    /// 処理の進捗が変わった時のイベント引数です。
    /// </summary>
    public class ProgressChangedEventArgs : EventArgs
    {
        private readonly int _percentage;
        private readonly string _message;

        /// <summary>
        /// The percentage is stored as given, with no check that it lies between 0 and 100.
        /// </summary>
        public ProgressChangedEventArgs(int percentage, string message)
        {
            _percentage = percentage;
            _message = message;
        }

        /// <summary>進捗を取得します。</summary>
        public int Percentage
        {
            get { return _percentage; }
        }

        /// <summary>表示するメッセージを取得します。</summary>
        public string Message
        {
            get { return _message; }
        }
    }
}
