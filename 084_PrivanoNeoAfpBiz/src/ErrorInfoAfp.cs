/*
 * Holds error details for AFP print processing on top of ErrorInfo, exposing the base element
 * names and message through read-only aliases. Its constructors form a chain: each longer overload
 * first runs a shorter one, then sets only its extra fields.
 */
using System;

namespace Privano.Neo.Afp.Biz
{
    public class ErrorInfoAfp : ErrorInfo
    {
        /// <summary>
        /// エラー対象項目の配列
        /// </summary>
        public string[] ControlNames
        {
            get { return base.ElementNames; }
        }
        /// <summary>
        /// エラーメッセージ
        /// </summary>
        public string Message
        {
            get { return base.ErrorMessage; }
        }
        /// <summary>
        /// 印刷処理対象のAFP格納フォルダ
        /// </summary>
        public string Afp { get; protected set; }

        /// <summary>
        /// Gives the base six empty strings and an empty array; every other overload reaches this
        /// first through the chain.
        /// </summary>
        public ErrorInfoAfp()
            : base(string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, string.Empty, new string[] { })
        {
        }
        public ErrorInfoAfp(Exception ex)
            : this()
        {
            // Uses the exception's source as the error position, so ex must not be null.
            base.Position = ex.Source;
            base.ErrorMessage = ex.Message;
            base.ErrorCode = string.Empty;
        }

        public ErrorInfoAfp(string position, string message)
            : this()
        {
            base.Position = position;
            base.ErrorMessage = message;
            base.ErrorCode = string.Empty;
        }

        public ErrorInfoAfp(string position, string message, string code)
            : this(position, message)
        {
            base.ErrorCode = code;
        }

        /// <summary>
        /// Because of params, callers can list control names inline; passing none gives an empty
        /// array.
        /// </summary>
        public ErrorInfoAfp(string position, string message, string code, params string[] controls)
            : this(position, message, code)
        {
            base.ElementNames = controls;
        }

        public ErrorInfoAfp(string position, string message, string code, string user, string file, string[] controls)
            : this(position, message, code)
        {
            base.UserName = user;
            base.FileName = file;
            base.ElementNames = controls;
        }

        public ErrorInfoAfp(string position, string message, string code, string user, string file, string afp, string[] controls)
            : this(position, message, code, user, file, controls)
        {
            // Only this overload and the one chaining through it set Afp; every other overload
            // leaves it null.
            this.Afp = afp;
        }

        public ErrorInfoAfp(string position, string message, string code, string user, string file, string afp, string xml, string[] controls)
            : this(position, message, code, user, file, afp, controls)
        {
            base.UserXmlName = xml;
        }

    }
}
