/*
 * Wraps a shared Logging instance for the client. It keeps four fixed values (protocol, user, file
 * or box-receive label, and data file names) that are put in front of every message. A caller
 * supplies the Logging instance or calls createLoggingInstance, which creates one if needed and
 * fills its protocol, user and relation ID once. The level methods set OperationStatus, and then
 * putOperation stamps the time and ID and appends the line. putOperation also records that time in
 * the static StartDateTime shared by all instances.
 */
using System;

namespace Privano.Neo.JxClient
{
    /// <summary>
    /// システムログを取り扱う
    /// </summary>
    public class JxLogging
    {
        /// <summary>プロトコル</summary>
        public const string PROTOCOL = "JXC";

        /// <summary>
        /// Static, so one value is shared by every JxLogging instance. Each constructor resets it
        /// to DateTime.MinValue, and each successful putOperation overwrites it with that
        /// operation's time.
        /// </summary>
        private static DateTime _StartDateTime;    //★処理開始日時★

        /// <summary>
        /// エグゼキュータで使用する継承されたシステムログインスタンス
        /// </summary>
        /// <value>Loggingオブジェクト</value>
        public Logging SucceedingLog
        {
            get;
            set;
        }
        /// <summary>
        /// ★処理開始日時★
        /// </summary>
        /// <value>DataTimeオブジェクト</value>
        public static DateTime StartDateTime
        {
            get { return _StartDateTime; }
            set { _StartDateTime = value; }
        }

        //固定変数
        protected string[] fixedVariables;

        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public JxLogging() :
            this(Resources.Statements.JxcName, string.Empty, string.Empty, Common.SendOrReceive.Unknow, string.Empty)
        {
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="instance">システムログ</param>
        public JxLogging(Logging instance) :
            this(Resources.Statements.JxcName, string.Empty, string.Empty, Common.SendOrReceive.Unknow, string.Empty)
        {
            // The chained constructor runs first, so the fixed values are the JxcName resource as
            // protocol, an empty user, file and names, and Unknow as the direction.
            this.SucceedingLog = instance;
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="protocol">プロトコル</param>
        /// <param name="user">ユーザID</param>
        /// <param name="file">ファイル名</param>
        /// <param name="sor">処理区分</param>
        /// <param name="filenames">データファイル名</param>
        public JxLogging(string protocol, string user, string file, Common.SendOrReceive sor, string filenames)
        {
            // setFixedVariables is virtual and runs from the constructor, so an override runs
            // before the derived class's constructor body.
            setFixedVariables(protocol, user, file, sor, filenames);

            // Constructing any instance resets the shared value, even while another instance is in
            // use.
            JxLogging.StartDateTime = DateTime.MinValue;    //★処理開始日時★ 
        }
        #endregion

        #region メソッド

        /// <summary>
        /// ログ用固定メッセージを設定する
        /// </summary>
        /// <param name="protocol">プロトコル</param>
        /// <param name="user">ユーザID</param>
        /// <param name="file">ファイル名</param>
        /// <param name="sor">処理区分</param>
        /// <param name="filenames">データファイル名</param>
        protected virtual void setFixedVariables(
            string protocol, string user, string file, Common.SendOrReceive sor, string filenames)
        {
            // A fresh four-slot array is created on each call. Slot 0 holds the protocol, and
            // slots 1 to 3 are filled by the shorter overload.
            fixedVariables = new string[4];
            fixedVariables[0] = protocol;
            setFixedVariables(user, file, sor, filenames);
        }

        /// <summary>
        /// ログ用固定メッセージを再設定する
        /// </summary>
        /// <param name="user">ユーザID</param>
        /// <param name="file">ファイル名</param>
        /// <param name="sor">処理区分</param>
        /// <param name="filenames">データファイル名</param>
        protected virtual void setFixedVariables(string user, string file, Common.SendOrReceive sor, string filenames)
        {
            //ユーザID
            fixedVariables[1] = user;

            // The shorter overload can be called on its own later to change user, file and names
            // while keeping the protocol. For BoxReceive, the file slot holds the BoxReceiveName
            // resource text instead of the file code; any other direction stores file as given.
            // The direction itself is not kept.
            if (sor == Common.SendOrReceive.BoxReceive)
            {
                fixedVariables[2] = Resources.Statements.BoxReceiveName;
            }
            else
            {
                //ファイル・データ区分コード
                fixedVariables[2] = file;
            }

            //データファイル名群
            fixedVariables[3] = filenames;
        }

        /// <summary>
        /// ロギングインスタンスを生成する
        /// </summary>
        protected virtual void createLoggingInstance()
        {
            // A Logging object is created only when none was given; an instance passed to the
            // constructor is reused.
            if (null == this.SucceedingLog)
            {
                this.SucceedingLog = new Logging();
            }

            // An empty RelationID marks an instance that is not yet set up. A non-empty one is
            // kept, so a Logging handed over by the caller keeps its relation, user and protocol.
            // The new ID has the form "yyyy/MM/dd HH:mm:ss-<user>-<protocol>".
            if (this.SucceedingLog.RelationID.Equals(string.Empty))
            {
                //プロトコル又はファンクション ブランク以外
                SucceedingLog.ProtcolOrFunction = fixedVariables[0];

                //ユーザID　ブランク以外
                SucceedingLog.User = fixedVariables[1];
                
                //関連ID （yyyy/MM/dd HH:mm:ss-ユーザID-プロトコル名）
                SucceedingLog.RelationID = string.Format("{0:yyyy/MM/dd HH:mm:ss}-{1}-{2}",
                    DateTime.Now, fixedVariables[1], fixedVariables[0]);
            }
        }

        /// <summary>
        /// ロギングを実行する
        /// </summary>
        /// <param name="logId">ログID</param>
        /// <param name="messages">メッセージ</param>
        protected virtual void putOperation(string logId, params string[] messages)
        {
            // Requires SucceedingLog to be set, either through the constructor or through
            // createLoggingInstance.
            Logging.DebugBegan();

            SucceedingLog.OperationDatetime = DateTime.Now;
            SucceedingLog.OperationID = logId;
            try
            {
                // The line is the four fixed values followed by the messages. For example,
                // putFatal yields five strings: protocol, user, file, names and the exception
                // message.
                string[] messageArray = new string[messages.Length + fixedVariables.Length];
                fixedVariables.CopyTo(messageArray, 0);
                Array.Copy(messages, 0, messageArray, fixedVariables.Length, messages.Length);
                SucceedingLog.OperationAppend(messageArray);

                // Reached only after a successful append. A failure is written to the debug log
                // and swallowed, leaving StartDateTime unchanged.
                JxLogging.StartDateTime = SucceedingLog.OperationDatetime;    //★処理開始日時★ 
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// ログを出力する
        /// </summary>
        /// <param name="logId">ログID</param>
        /// <param name="messages">メッセージ</param>
        protected virtual void putInfo(string logId, params string[] messages)
        {
            // Each level method sets the status first, so it is already on SucceedingLog when
            // putOperation appends the line.
            SucceedingLog.OperationStatus = Logging.OperationStatusType.INFO;
            putOperation(logId, messages);
        }

        /// <summary>
        /// ログ"WARN"レベルでログ出力する
        /// </summary>
        /// <param name="logId">ログID</param>
        /// <param name="messages">メッセージ</param>
        protected virtual void putWarn(string logId, params string[] messages)
        {
            SucceedingLog.OperationStatus = Logging.OperationStatusType.WARN;
            putOperation(logId, messages);
        }

        /// <summary>
        /// ログ"ERROR"レベルでログ出力する
        /// </summary>
        /// <param name="logId">ログID</param>
        /// <param name="messages">メッセージ</param>
        protected virtual void putError(string logId, params string[] messages)
        {
            SucceedingLog.OperationStatus = Logging.OperationStatusType.ERROR;
            putOperation(logId, messages);
        }

        /// <summary>
        /// ログ"FATAL"レベルでログ出力する
        /// </summary>
        /// <param name="logId">ログID</param>
        /// <param name="ex">例外</param>
        protected void putFatal(string logId, Exception ex)
        {
            SucceedingLog.OperationStatus = Logging.OperationStatusType.FATAL;
            // Only the exception message is logged, not its type or stack trace. This method is
            // not virtual, unlike the other level methods.
            putOperation(logId, ex.Message);
        }

        #endregion
    }
}
