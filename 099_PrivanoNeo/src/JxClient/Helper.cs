/*
 * Copies a sent or received file to a backup location and records copy failures in the operation
 * log. The three Backup overloads differ only in how the destination is built: given directly,
 * composed from folder, direction, user, file code and a millisecond timestamp, or derived by
 * replacing the extension of a data file name. The last two overloads call the first. LastResult
 * is reset to OK at each copy and set to OnException on failure, after which the exception is
 * rethrown. Protocol, User, File and DataFiles start empty and are prefixed to every log line.
 */
using System;
using System.IO;

namespace Privano.Neo.JxClient
{
    /// <summary>
    /// 司法データ交換ヘルパ
    /// </summary>
    public class Helper
    {
        /// <summary>
        /// 処理結果コード
        /// </summary>
        public enum Result
        {
            /// <summary>
            /// Of these values, the Backup methods here set only OK and OnException.
            /// </summary>
            OK = 0,
            FileIsNotExisting = 1,
            DirectoryIsNotExisting = 2,
            DisableOverwrite = 3,
            OnIOException = 4,
            OnException = 5,
        };

        /// <summary>
        /// Produces names like "S-u1-A-&lt;17-digit timestamp&gt;.zip". The NO_EXTENT form drops
        /// the dot and the extension.
        /// </summary>
        protected const string TYPEB_FILE_NAME_FORMAT =
            "{0}-{1}-{2}-{3:yyyyMMddHHmmssfff}.{4}";
        protected const string TYPEB_FILE_NAME_FORMAT_NO_EXTENT =
            "{0}-{1}-{2}-{3:yyyyMMddHHmmssfff}";

        protected Result lastResult;

        /// <summary>
        /// 処理結果コードを取得する
        /// </summary>
        /// <value>Resultオブジェクト</value>
        public Result LastResult
        {
            get { return lastResult; }
        }
        /// <summary>
        /// ログ情報を取得する
        /// </summary>
        /// <value>Loggingオブジェクト</value>
        public Logging Logging
        {
            get;
            set;
        }
        /// <summary>
        /// プロトコル
        /// </summary>
        /// <value>Stringオブジェクト</value>
        public string Protocol
        {
            get;
            set;
        }
        /// <summary>
        /// ユーザID
        /// </summary>
        /// <value>Stringオブジェクト</value>
        public string User
        {
            get;
            set;
        }
        /// <summary>
        /// ファイル
        /// </summary>
        /// <value>Stringオブジェクト</value>
        public string File
        {
            get;
            set;
        }
        /// <summary>
        /// データファイル
        /// </summary>
        /// <value>Stringオブジェクト</value>
        public string DataFiles
        {
            get;
            set;
        }

        #region Constructor
        /// <summary>
        /// constructor
        /// </summary>
        public Helper()
        {
            // The strings start empty rather than null, so log lines get empty text for them by
            // default. Logging stays null with this constructor, so logging needs the other
            // constructor or a later assignment.
            Neo.Logging.DebugBegan();

            Protocol = string.Empty;
            User = string.Empty;
            File = string.Empty;
            DataFiles = string.Empty;
        }

        /// <summary>
        /// constructor
        /// </summary>
        /// <param name="logging">ログ情報</param>
        public Helper(Logging logging)
            : this()
        {
            Neo.Logging.DebugBegan();

            this.Logging = logging;
        }
        #endregion

        #region Public Methods
        /// <summary>
        /// バックアップ処理
        /// </summary>
        /// <param name="source">送受信ファイル</param>
        /// <param name="destination">バックアップファイル</param>
        public void Backup(string source, string destination)
        {
            Neo.Logging.DebugBegan();

            lastResult = Result.OK;

            Neo.Logging.Debug(string.Format(
                "Backup Source FileName <{0}>, DsetFileName <{1}> .", source, destination));

            FileInfo sourceFileInfo = new FileInfo(destination);

            try
            {
                // The third argument allows an existing backup to be overwritten. The destination
                // folder must already exist, or File.Copy throws.
                System.IO.File.Copy(source, destination, true);
            }
            catch (Exception ex)
            {
                lastResult = Result.OnException;
                // Logs the message at ERROR level before rethrowing, so the caller receives the
                // same exception after the log line is written.
                putError("20101124", ex.Message);

                Neo.Logging.DebugException(ex);
                throw ex;
            }
        }

        /// <summary>
        /// バックアップ処理
        /// </summary>
        /// <param name="source">送受信ファイル</param>
        /// <param name="folder">バックアップフォルダ</param>
        /// <param name="sendOrReceive">送受信区分</param>
        /// <param name="user">ユーザ名</param>
        /// <param name="file">ファイル・データ区分</param>
        /// <param name="extension">拡張子</param>
        public void Backup(string source, string folder,
            Common.SendOrReceive sendOrReceive, string user, string file, string extension)
        {
            Neo.Logging.DebugBegan();

            // Only Send maps to "S"; every other value, including Unknow and BoxReceive, maps to
            // "R".
            string sendOrReceiveStr = sendOrReceive == Common.SendOrReceive.Send ? "S" : "R";
            string destination = string.Empty;

            //送受信区分 + '-' + ユーザ名 + '-' + ファイルデータ区分 +'-' + yyyyMMddHHmmssfff +'.' + 拡張子
            if (string.IsNullOrEmpty(extension))
            {
                // A null or empty extension gives a name with no trailing dot. The timestamp is in
                // milliseconds and the copy overwrites, so two calls with the same direction, user
                // and file in one millisecond write to one file.
                destination = string.Format("{0}\\{1}", folder,
                    string.Format(TYPEB_FILE_NAME_FORMAT_NO_EXTENT, sendOrReceiveStr, user, file, DateTime.Now));
            }
            else
            {
                destination = string.Format("{0}\\{1}", folder,
                    string.Format(TYPEB_FILE_NAME_FORMAT, sendOrReceiveStr, user, file, DateTime.Now, extension));
            }

            Backup(source, destination);
        }

        /// <summary>
        /// 拡張子を置き換えたファイル名を生成するバックアップ処理
        /// </summary>
        /// <param name="source">送受信ファイル</param>
        /// <param name="dataFileName">拡張子を置き換えたファイル名</param>
        /// <param name="extension">拡張子</param>
        public void Backup(string source, string dataFileName, string extension)
        {
            Neo.Logging.DebugBegan();

            string destination = string.Empty;

            // Without an extension, the new one is appended to the absolute path, so "out" with
            // "bak" becomes "<current directory>\out.bak". With an extension, it is replaced in
            // place, so "d\out.xml" becomes "d\out.bak", and a relative path stays relative.
            if (Path.GetExtension(dataFileName).Equals(string.Empty))
            {
                destination = string.Format("{0}.{1}", Path.GetFullPath(dataFileName), extension);
            }
            else
            {
                destination = Path.Combine(Path.GetDirectoryName(dataFileName),
                    string.Format("{0}.{1}", Path.GetFileNameWithoutExtension(dataFileName), extension));
            }

            Backup(source, destination);
        }

        #endregion

        #region Protected Method

        /// <summary>
        /// ログにエラーを出力する
        /// </summary>
        /// <param name="logId">ログID</param>
        /// <param name="messages">メッセージ</param>
        protected virtual void putError(string logId, params string[] messages)
        {
            // Builds the same line layout as PutOperationFatal, four fixed values then the
            // messages, but at ERROR level. It is virtual so derived helpers can change how errors
            // are recorded. There is no try/catch, so a failure inside Logging reaches the caller.
            Logging.OperationStatus = Logging.OperationStatusType.ERROR;
            Logging.OperationDatetime = DateTime.Now;
            Logging.OperationID = logId;

            string[] fixedVariables = new string[] { Protocol, User, File, DataFiles };
            string[] messageArray = new string[messages.Length + fixedVariables.Length];

            for (int i = 0; i < fixedVariables.Length; i++)
            {
                messageArray[i] = fixedVariables[i];
            }

            for (int i = 0; i < messages.Length; i++)
            {
                messageArray[i + fixedVariables.Length] = messages[i];
            }
            Logging.OperationAppend(messageArray);
        }

        /// <summary>
        /// ログに"FATAL"を出力する
        /// </summary>
        /// <param name="logId">ログID</param>
        /// <param name="messages">メッセージ</param>
        protected void PutOperationFatal(string logId, params string[] messages)
        {
            // Requires Logging to be set. The four fixed values are copied in front of the
            // messages, so two messages yield a six-element line.
            Logging.OperationStatus = Logging.OperationStatusType.FATAL;
            Logging.OperationDatetime = DateTime.Now;
            Logging.OperationID = logId;

            string[] fixedVariables = new string[] { Protocol, User, File, DataFiles };
            string[] messageArray = new string[messages.Length + fixedVariables.Length];

            for (int i = 0; i < fixedVariables.Length; i++)
            {
                messageArray[i] = fixedVariables[i];
            }

            for (int i = 0; i < messages.Length; i++)
            {
                messageArray[i + fixedVariables.Length] = messages[i];
            }
            Logging.OperationAppend(messageArray);
        }

        #endregion
    }
}
