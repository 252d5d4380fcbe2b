/*
 * Carries a fixed record of a process state change: the state, a message to show and an optional
 * exception. All three constructors end in the three-argument one, and the values are only read
 * afterwards.
 */
namespace VALRIVIA.Framework.UI.Forms.Control
{
    using System;

    /// <summary>
    /// 処理の状態が変わった時のイベントを処理するメソッドを表します。
    /// </summary>
    public delegate void ProcessStateChangedEventHandler(object sender, ProcessStateChangedEventArgs e);

    /// <summary>
    /// 処理の状態が変わった時のイベント引数です。
    /// </summary>
    public class ProcessStateChangedEventArgs : EventArgs
    {
        private readonly ProcessState _state;
        private readonly string _message;
        private readonly Exception _exception;

        /// <summary>
        /// The exception stays null here, so handlers must check it before using it.
        /// </summary>
        public ProcessStateChangedEventArgs(ProcessState state, string message)
            : this(state, message, null)
        {
        }

        /// <summary>
        /// The exception form sets the message to an empty string rather than null, so a handler
        /// can show it directly.
        /// </summary>
        public ProcessStateChangedEventArgs(ProcessState state, Exception exception)
            : this(state, string.Empty, exception)
        {
        }

        public ProcessStateChangedEventArgs(ProcessState state, string message, Exception exception)
        {
            _state = state;
            _message = message;
            _exception = exception;
        }

        /// <summary>状態を取得します。</summary>
        public ProcessState State
        {
            get { return _state; }
        }

        /// <summary>表示するメッセージを取得します。</summary>
        public string Message
        {
            get { return _message; }
        }

        /// <summary>発生した例外を取得します。</summary>
        public Exception Exception
        {
            get { return _exception; }
        }
    }
}
