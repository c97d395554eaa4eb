/*
 * An exception that carries a GuiExitCodes value and a message ID along with the message text, so
 * the handler that catches it can pick both the exit code and the message to show. The three
 * constructors differ only in which of message, ID and inner exception the caller supplies.
 */
using System;

namespace Privano.Neo
{
    /// <summary>
    /// コマンド（引数）で開いた設定画面の処理を終わらせる例外：終了コード、メッセージID、メッセージ。
    /// 082 Program / Parameters が使う。
    /// </summary>
    [Serializable]
    public class CommandException : Exception
    {
        /// <summary>
        /// The private setters mean only the constructors fill these two values.
        /// </summary>
        public Common.GuiExitCodes ResultCode { get; private set; }
        public string MessageID { get; private set; }

        /// <summary>
        /// The code-only form leaves both the message ID and the message as empty strings rather
        /// than null.
        /// </summary>
        public CommandException(Common.GuiExitCodes resultCode) : this(string.Empty, resultCode, string.Empty) { }

        public CommandException(string messageId, Common.GuiExitCodes resultCode, string message) : base(message)
        {
            MessageID = messageId;
            ResultCode = resultCode;
        }

        public CommandException(string messageId, Common.GuiExitCodes resultCode, string message, Exception innerException) : base(message, innerException)
        {
            MessageID = messageId;
            ResultCode = resultCode;
        }
    }
}
