/*
 * Holds validation errors as ErrorInfo records collected in an ErrorList, which can join their
 * messages into one text. Both types are serializable, and every ErrorInfo constructor funnels
 * into the seven-argument one, so no field starts out null.
 */
using System;
using System.Collections.Generic;

namespace Privano.Neo
{
    /// <summary>
    /// 検証エラー1件。
    /// 位置、メッセージ、メッセージID、利用者名、利用者設定ファイル名、ファイル名、画面要素名を持ちます。
    /// </summary>
    [Serializable]
    public class ErrorInfo
    {
        public string Position { get; set; }
        public string ErrorMessage { get; set; }
        public string ErrorCode { get; set; }
        public string UserName { get; set; }
        public string UserXmlName { get; set; }
        public string FileName { get; set; }
        public string[] ElementNames { get; set; }

        /// <summary>
        /// Only the exception's message is kept, with an empty position; a null exception throws
        /// NullReferenceException.
        /// </summary>
        public ErrorInfo(Exception ex) : this(string.Empty, ex.Message) { }
        public ErrorInfo(string position, string message) : this(position, message, string.Empty) { }
        public ErrorInfo(string position, string message, string code) : this(position, message, code, string.Empty) { }
        public ErrorInfo(string position, string message, string code, string userName) : this(position, message, code, userName, string.Empty) { }
        public ErrorInfo(string position, string message, string code, string userName, string userXmlName)
            : this(position, message, code, userName, userXmlName, string.Empty, new string[0]) { }
        public ErrorInfo(string position, string message, string code, string userName, string userXmlName, string fileName)
            : this(position, message, code, userName, userXmlName, fileName, new string[0]) { }
        public ErrorInfo(string position, string message, string code, string userName, string userXmlName, string[] elementNames)
            : this(position, message, code, userName, userXmlName, string.Empty, elementNames) { }
        /// <summary>
        /// Each null argument becomes an empty string or an empty array, so readers can use the
        /// values without null checks; the public setters can still store null later.
        /// </summary>
        public ErrorInfo(string position, string message, string code, string userName, string userXmlName, string fileName, string[] elementNames)
        {
            Position = position ?? string.Empty;
            ErrorMessage = message ?? string.Empty;
            ErrorCode = code ?? string.Empty;
            UserName = userName ?? string.Empty;
            UserXmlName = userXmlName ?? string.Empty;
            FileName = fileName ?? string.Empty;
            ElementNames = elementNames ?? new string[0];
        }
    }

    /// <summary>検証エラーの一覧。</summary>
    [Serializable]
    public class ErrorList : List<ErrorInfo>
    {
        /// <summary>全エラーのメッセージを改行でつなぎます。</summary>
        public string GetMessages()
        {
            // Messages appear in list order, one per line; an empty list gives an empty string,
            // and an empty message still adds its own blank line, so "a", "", "b" gives three
            // lines.
            return string.Join(Environment.NewLine, this.ConvertAll(e => e.ErrorMessage).ToArray());
        }
    }
}
