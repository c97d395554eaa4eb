using System;
using System.Text;

using Privano.Neo.Base.Applications;
using Privano.Neo.Afp.DataAccess.Resources;

namespace Privano.Neo.Afp.DataAccess.Classes
{
    /// <summary>
    /// コンポーネント定義情報バリデーションの基底クラスです。
    /// </summary>
    public class ValidationBase
    {
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public ValidationBase()
            : this(false, new Logging())
        {
        } // ValidationBase()

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="entry">エントリーポイントからならばtrue</param>
        public ValidationBase(bool entry)
            : this(entry, new Logging())
        {
        } // ValidationBase()

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="entry">エントリーポイントからならばtrue</param>
        /// <param name="instance">ロギングインスタンス</param>
        public ValidationBase(bool entry, Logging instance)
        {
            // When entry is true, errors are still added to the ErrorList, but nothing is written
            // to the operation log.
            this.isEntry = entry;
            this.logger = instance;
        } // ValidationBase()

        /// <summary>
        /// エントリーポイントからならばtrue
        /// </summary>
        protected bool isEntry;

        /// <summary>
        /// ロギングインスタンス
        /// </summary>
        protected Logging logger;

        /// <summary>
        /// 名前をチェック処理を行います。
        /// </summary>
        /// <param name="el">エラー情報管理インスタンス</param>
        /// <param name="parent">エラー文に出力する、左辺の言葉</param>
        /// <param name="name">チェック対象の文字列</param>
        protected void checkName(ErrorList el, string parent, string name)
        {
            Logging.DebugBegan();
            // A null name throws here rather than being reported, so callers must pass a non-null
            // string.
            if (name.Equals(string.Empty))
            {
                // The second message variable is the empty name itself, so the message shows a
                // blank where the unit name would appear.
                string[] targets = new string[] { "Name" };
                setError(el, "10202300", targets, new string[] {
                    parent,
                    name,
                    targets[0]
                });
            }
        } // checkName(ErrorList el, string parent, string name)

        /// <summary>
        /// エラー情報を取得処理を行います。
        /// </summary>
        /// <param name="instance">エラー情報管理インスタンス</param>
        /// <param name="id">メッセージID</param>
        /// <param name="variables">コンポーネントID</param>
        protected void setError(
            ErrorList instance, string id, string[] controlNames,
            params string[] variables)
        {
            Logging.DebugBegan();

            // The message is built before the list entry is added and the log is written, so both
            // carry the same ID and variables.
            string message = getMessage(id, variables);
            ErrorInfo ei = new ErrorInfo(string.Empty, message, id,
                string.Empty, string.Empty, controlNames);

            instance.Add(ei);

            // Logging happens after the error is added to the list, so a logging failure still
            // leaves the error recorded.
            putError(id, variables);
        } // setError(ErrorList instance, string id, params string[] variables)

        /// <summary>
        /// エラーメッセージ用のメッセージを取得します。
        /// </summary>
        /// <param name="id">メッセージID</param>
        /// <param name="variables">コンポーネントID</param> 
        /// <returns>ロギング用の出力メッセージ</returns>
        protected string getMessage(string id, params string[] variables)
        {
            Logging.DebugBegan();
            StringBuilder sb = new StringBuilder();
            // Common is a shared instance and MessageID is set on it before the message is read,
            // so concurrent callers could interleave these two steps.
            Common constant = Common.GetInstance();
            constant.MessageID = id;

            // メッセージ(メッセージ辞書部) 
            sb.Append(constant.GetFixedMessage());

            // 変数部 
            sb.Append(constant.GetVariableMessage(variables));

            return sb.ToString();
        } // getMessage(string id, params string[] variables)

        /// <summary>
        /// エラー情報を取得処理を行います。
        /// </summary>
        /// <param name="id">メッセージID</param>
        /// <param name="variables">コンポーネントID</param> 
        protected void putInfo(string id, params string[] variables)
        {
            Logging.DebugBegan();
            // These helpers set the logger's status first, then share one write path; the status
            // stays on the logger after the call.
            this.logger.OperationStatus = Logging.OperationStatusType.情報;

            putOperation(id, variables);
        } // putInfo(string id, params string[] variables)

        /// <summary>
        /// 警告ログ情報を取得処理を行います。
        /// </summary>
        /// <param name="id">メッセージID</param>
        /// <param name="variables">コンポーネントID</param> 
        protected void putWarn(string id, params string[] variables)
        {
            Logging.DebugBegan();
            this.logger.OperationStatus = Logging.OperationStatusType.警告;

            putOperation(id, variables);
        } // putWarn(string id, params string[] variables)

        /// <summary>
        /// エラーログ情報を取得処理を行います。
        /// </summary>
        /// <param name="id">メッセージID</param>
        /// <param name="variables">コンポーネントID</param> 
        protected void putError(string id, params string[] variables)
        {
            Logging.DebugBegan();
            this.logger.OperationStatus = Logging.OperationStatusType.エラー;

            putOperation(id, variables);
        } // putError(string id, params string[] variables)

        /// <summary>
        /// ロギング情報を取得処理を行います。
        /// </summary>
        /// <param name="id">メッセージID</param>
        /// <param name="variables">コンポーネントID</param> 
        private void putOperation(string id, params string[] variables)
        {
            Logging.DebugBegan();
            // Log writes are skipped when the call comes from the entry point.
            if(!this.isEntry)
            {
                this.logger.OperationDatetime = DateTime.Now;
                this.logger.OperationID = id;
                try
                {
                    this.logger.OperationAppend(variables);
                }
                catch (Exception ex)
                {
                    Logging.DebugException(ex);
                    // throw ex resets the stack trace to this line, so the trace shows this method
                    // rather than where OperationAppend failed.
                    throw ex;
                }
            }
        } // putOperation(string id, params string[] variables)
    } // class ValidationBase
} // namespace Privano.Neo.Afp.DataAccess.Classes
