using System;

namespace Privano.Neo.Afp.DataAccess
{
    /// <summary>
    /// 応用プログラム実行制御処理の例外定義
    /// </summary>
    public class ApplicationFlowException : Exception
    {
        /// <summary>
        /// 原因
        /// </summary>
        public Causes Cause { get; protected set; }

        /// <summary>
        /// 例外タイプ
        /// </summary>
        public ExceptionTypes ExceptionType { get; protected set; }

        /// <summary>
        /// コンストラクター
        /// </summary>
        /// <param name="cause">原因</param>
        /// <param name="type">タイプ</param>
        /// <param name="message">例外メッセージ</param>
        /// <param name="ex">例外クラス</param>
        public ApplicationFlowException(Causes cause,ExceptionTypes type,string message,Exception ex)
            :base(message,ex)
        {
            // The setters are protected, so after construction only this type and its subclasses
            // can change Cause and ExceptionType.
            Cause = cause;
            ExceptionType = type;
        }

        /// <summary>
        /// コンストラクター
        /// </summary>
        /// <param name="cause">原因</param>
        /// <param name="type">タイプ</param>
        /// <param name="message">例外メッセージ</param>
        public ApplicationFlowException(Causes cause,ExceptionTypes type,string message)
            : base(message)
        {
            // With no inner exception InnerException stays null, so callers must use Cause and
            // ExceptionType to tell failures apart.
            Cause = cause;
            ExceptionType = type;
        }

        /// <summary>
        /// コンストラクター
        /// </summary>
        /// <param name="cause">原因</param>
        /// <param name="type">タイプ</param>
        /// <param name="ex">例外</param>
        public ApplicationFlowException(Causes cause, ExceptionTypes type, Exception ex)
            : this(cause,type,ex.Message, ex)
        {
            // ex must not be null, because its Message is read while the arguments for the chained
            // constructor are built, before this body runs.
            Cause = cause;
            ExceptionType = type;
        }
        /// <summary>
        /// コンストラクター
        /// </summary>
        /// <param name="message">例外メッセージ</param>
        public ApplicationFlowException(string message)
            : this(Causes.Unknown,ExceptionTypes.Unknown, message)
        {
        }
        /// <summary>
        /// コンストラクター
        /// </summary>
        /// <param name="ex">例外</param>
        public ApplicationFlowException(Exception ex) : this(Causes.Unknown,ExceptionTypes.Unknown,ex) { }

        /// <summary>
        /// コンストラクター
        /// </summary>
        /// <param name="cause">原因</param>
        /// <param name="message">例外メッセージ</param>
        public ApplicationFlowException(Causes cause, string message) : this(cause, ExceptionTypes.Unknown, message) { }

        /// <summary>
        /// コンストラクター
        /// </summary>
        /// <param name="cause">原因</param>
        /// <param name="ex">例外</param>
        public ApplicationFlowException(Causes cause, Exception ex) : this(cause,ExceptionTypes.Unknown, ex) { }

        /// <summary>
        /// コンストラクター
        /// </summary>
        /// <param name="cause">原因</param>
        /// <param name="message">例外メッセージ</param>
        /// <param name="ex">例外</param>
        public ApplicationFlowException(Causes cause, string message, Exception ex) : this(cause,ExceptionTypes.Unknown, message, ex) { }
        
        /// <summary>
        /// コンストラクター
        /// </summary>
        /// <param name="type">例外タイプ</param>
        /// <param name="message">例外メッセージ</param>
        public ApplicationFlowException(ExceptionTypes type, string message) : this(Causes.Unknown, type, message) { }

        /// <summary>
        /// コンストラクター
        /// </summary>
        /// <param name="type">例外タイプ</param>
        /// <param name="ex">例外</param>
        public ApplicationFlowException(ExceptionTypes type, Exception ex) : this(Causes.Unknown, type, ex.Message, ex) { }

        /// <summary>
        /// コンストラクター
        /// </summary>
        /// <param name="type">例外タイプ</param>
        /// <param name="message">例外メッセージ</param>
        /// <param name="ex">例外</param>
        public ApplicationFlowException(ExceptionTypes type, string message, Exception ex) : this(Causes.Unknown, type, message, ex) { }

    }




}
