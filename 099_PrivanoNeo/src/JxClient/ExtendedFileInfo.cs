/*
 * Resolves a target path into the derived names that a save step needs, and manages that file and
 * its numbered siblings. Initialize must run first. It builds the FileInfo, the path and name
 * without extension, and the list of siblings named like "name.ext.NNN". It also works out the
 * next free numbered name and a timestamped temporary name under the Data\JX folder of the
 * application root. Delete and DeleteNumberedFiles then act on that captured state, and each
 * public operation resets LastResult before working. Failures are written as FATAL through the
 * shared Logging object, with Protocol, User, File and DataFiles placed in front of the message
 * text.
 */
using System;
using System.IO;

namespace Privano.Neo.JxClient
{
    /// <summary>
    /// ファイル情報を拡張した独自クラス
    /// </summary>
    /// <remarks>拡張子の#から始まる連番ファイル形式に対応している</remarks>
    public class ExtendedFileInfo
    {
        /// <summary>
        /// 処理結果コード
        /// </summary>
        public enum ResultCode
        {
            OK = 0,
            /// <summary>
            /// Set by Initialize when the highest numeric suffix found is exactly 999, so no next
            /// number is issued.
            /// </summary>
            OverflowedNumber = 1,
            /// <summary>
            /// Set whenever an exception is caught. Initialize swallows the exception, while the
            /// two delete methods rethrow it.
            /// </summary>
            Fatal = 2,
        };

        /// <summary>
        /// ログ情報を取得する
        /// </summary>
        /// <value>ログ情報</value>
        public Logging Logging { get; set; }
        /// <summary>
        /// プロトコル
        /// </summary>
        /// <value>プロトコル</value>
        public string Protocol { get; set; }
        /// <summary>
        /// ユーザID
        /// </summary>
        /// <value>ユーザID</value>
        public string User { get; set; }
        /// <summary>
        /// ファイル名
        /// </summary>
        /// <value>ファイル名</value>
        public string File { get; set; }
        /// <summary>
        /// データファイル名群
        /// </summary>
        /// <value>データファイル名群</value>
        public string DataFiles { get; set; }

        /// <summary>
        /// 最新の処理コードを取得する
        /// </summary>
        /// <value>処理コード</value>
        public ResultCode LastResult { get; protected set; }

        /// <summary>
        /// ファイル情報を取得する
        /// </summary>
        /// <value>System.IO.FileInfoオブジェクト</value>
        public FileInfo GetFileInfo
        {
            get
            {
                return fileInfo;
            }
        }

        /// <summary>
        /// 拡張子を除いたファイル名を取得する
        /// </summary>
        /// <value>Stringオブジェクト</value>
        public string NameWithoutExtension
        {
            get
            {
                return nameWithoutExtension;
            }
        }

        /// <summary>
        /// フルパス且つ拡張子を除いたフルファイル名を取得する
        /// </summary>
        /// <value>Stringオブジェクト</value>
        public string FullNameWithoutExtension
        {
            get
            {
                return fullNameWithoutExtension;
            }
        }

        /// <summary>
        /// #から始まる連番を付与したフルファイル名を取得する
        /// </summary>
        /// <value>Stringオブジェクト</value>
        public string SequentialFullName
        {
            get
            {
                // Empty after an overflow, and also empty if Initialize has not been called.
                return sequentialFullName;
            }
        }

        /// <summary>
        /// 採用されたファイル名を取得する（受信処理で使用）
        /// </summary>
        /// <value>Stringオブジェクト</value>
        public string AdoptedFileName { get; set; }

        /// <summary>
        /// 最新の例外を取得する
        /// </summary>
        /// <value>throw対象例外</value>
        public System.Exception LastException { get; protected set; }

        /// <summary>
        /// 一度保存するための一時ファイル名を取得する
        /// </summary>
        /// <value>Stringオブジェクト</value>
        public String TempFileName
        {
            get
            {
                // The name has millisecond precision, so two Initialize calls within the same
                // millisecond produce the same temporary name.
                return tempFileName;
            }
        }

        //追加情報格納用
        protected string[] numberedFiles;
        /// <summary>
        /// Null until Initialize constructs it. Delete and Initialize(string, mode) dereference it
        /// directly.
        /// </summary>
        protected FileInfo fileInfo;
        /// <summary>
        /// These strings start empty so their getters return "" rather than null before Initialize
        /// runs.
        /// </summary>
        protected string nameWithoutExtension = string.Empty;
        protected string fullNameWithoutExtension = string.Empty;
        protected string sequentialFullName = string.Empty;
        protected string tempFileName = string.Empty;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public ExtendedFileInfo(Logging logging)
        {
            // Protocol, User, File and DataFiles are left null here. PutOperation copies them into
            // the log line as they are.
            Neo.Logging.DebugBegan();

            this.Logging = logging;
            AdoptedFileName = string.Empty;
        }

        /// <summary>
        /// 削除処理
        /// </summary>
        public void Delete()
        {
            Neo.Logging.DebugBegan();

            LastResult = ResultCode.OK;
            // FileInfo caches existence on first read, possibly inside Initialize, so the value
            // can be stale. A missing file is not an error and leaves LastResult at OK.
            if (!fileInfo.Exists) return;
            try
            {
                fileInfo.Delete();
            }
            catch (Exception ex)
            {
                // The log line carries the path after the four fixed values. The exception is
                // rethrown after LastResult is set, so callers can check either one.
                PutOperationFatal("20101129", fileInfo.FullName, ex.Message);
                LastResult = ResultCode.Fatal;
                throw ex;
            }
        }

        /// <summary>
        /// 連番ファイルを削除する
        /// </summary>
        public void DeleteNumberedFiles()
        {
            Neo.Logging.DebugBegan();

            LastResult = ResultCode.OK;
            // Works on the list captured by Initialize, so siblings created after it are not
            // included. Existence is rechecked per file because one may already be gone.
            foreach (string numberedFile in numberedFiles)
            {
                if (!System.IO.File.Exists(numberedFile)) continue;
                try
                {
                    System.IO.File.Delete(numberedFile);
                }
                catch (Exception ex)
                {
                    // The loop stops at the first file that cannot be deleted; files later in the
                    // list remain.
                    PutOperationFatal("20101129", numberedFile, ex.Message);
                    LastResult = ResultCode.Fatal;
                    throw ex;
                }
            }
        }

        /// <summary>
        /// ファイル情報を初期化する
        /// </summary>
        /// <param name="fileName">フルファイル名</param>
        /// <param name="mode">作成モード</param>
        public void Initialize(string fileName, Common.MakeReceiveFileMode mode)
        {
            //初期化
            Initialize(fileName);

            //追番に関する設定
            if (mode == Common.MakeReceiveFileMode.GUI)
            {
                //ファイルを上書き
                AdoptedFileName = fileInfo.FullName;
            }
            else if (mode == Common.MakeReceiveFileMode.Console)
            {
                //#から始まる連番が付与されたファイル名
                AdoptedFileName = sequentialFullName;
            }
        }

        /// <summary>
        /// ファイル情報を初期化する
        /// </summary>
        /// <param name="fileName">フルファイル名</param>
        public void Initialize(string fileName)
        {
            // Initialize(string, mode) calls this first and then sets AdoptedFileName. GUI mode
            // uses the plain full name so the file is overwritten, and Console mode uses
            // sequentialFullName. Any other mode leaves AdoptedFileName unchanged.
            Neo.Logging.DebugBegan();

            LastResult = ResultCode.OK;

            try
            {
                fileInfo = new FileInfo(fileName);

                //拡張子を抜いたフルファイル名（絶対パス）
                fullNameWithoutExtension = string.Format("{0}\\{1}",
                    fileInfo.DirectoryName, System.IO.Path.GetFileNameWithoutExtension(fileInfo.FullName));
                nameWithoutExtension = System.IO.Path.GetFileNameWithoutExtension(fileInfo.Name);

                //連番ファイル
                string formatFile = string.Format("{0}.???", fileInfo.Name);
                if (System.IO.Directory.Exists(fileInfo.DirectoryName))
                {
                    // The pattern is the file name plus ".???", e.g. "a.txt.???", which lists
                    // siblings such as "a.txt.001" in the same folder. A missing folder yields an
                    // empty list instead of an exception.
                    numberedFiles = System.IO.Directory.GetFiles(fileInfo.DirectoryName, formatFile);
                }
                else
                {
                    numberedFiles = new String[0];
                }

                string entryTemp = string.Empty;
                int entryInt = 0;
                int maxNumber = 0;

                foreach (string entry in numberedFiles)
                {
                    // Removes the full path plus the dot, leaving only the suffix. Empty or
                    // non-numeric suffixes are skipped, and maxNumber keeps the largest value,
                    // starting from 0.
                    entryTemp = entry.Replace(string.Format("{0}.", fileInfo.FullName), string.Empty);
                    if (entryTemp.Equals(string.Empty)) continue;
                    if (!int.TryParse(entryTemp, out entryInt)) continue;
                    if (maxNumber <= entryInt) maxNumber = entryInt;
                }

                // Chooses the next name. With "a.txt.001" and "a.txt.005" present, maxNumber is 5
                // and the result is "a.txt.006". With no numbered sibling but "a.txt" present, it
                // is "a.txt.001". With neither, the name passed in is used as given.
                if (999 == maxNumber)
                {
                    // At 999 no name is produced: LastResult carries OverflowedNumber and
                    // sequentialFullName is left empty.
                    LastResult = ResultCode.OverflowedNumber;
                    sequentialFullName = string.Empty;
                }
                else if (0 < maxNumber)
                {
                    sequentialFullName = string.Format("{0}.{1:000}", fileInfo.FullName, maxNumber + 1);
                }
                else if (fileInfo.Exists)
                {
                    sequentialFullName = string.Format("{0}.{1:000}", fileInfo.FullName, 1);
                }
                else
                {
                    sequentialFullName = fileName;
                }

                // Not tied to fileName. The temporary file lives under the application root's
                // Data\JX folder with a yyyyMMddHHmmssfff name.
                tempFileName = string.Format(
                    "{0}\\{1}\\{2}\\{3:yyyyMMddHHmmssfff}", Common.GetNeoRoot(), "Data", "JX", DateTime.Now);
            }
            catch (Exception ex)
            {
                // Any failure is logged as FATAL with only the message and then swallowed. Fields
                // assigned before the failure keep their new values, so callers must check
                // LastResult.
                PutOperationFatal("20101126", ex.Message);
                LastResult = ResultCode.Fatal;
                return;
            }
        }

        /// <summary>
        /// ログに出力する
        /// </summary>
        /// <param name="logId">ログID</param>
        /// <param name="messages">メッセージ</param>
        protected void PutOperation(string logId, params string[] messages)
        {
            Logging.OperationDatetime = DateTime.Now;
            Logging.OperationID = logId;
            try
            {
                // Each log line starts with these four values. For example, a FATAL call with a
                // path and a message appends six strings.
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
            catch (Exception ex)
            {
                // Exceptions raised inside the try are swallowed here. The two assignments above
                // the try run outside it.
                ex.Message.Equals(string.Empty);
            }
        }

        /// <summary>
        /// ログ"ERROR"レベルに出力する
        /// </summary>
        /// <param name="logId">ログID</param>
        /// <param name="messages">メッセージ</param>
        protected void PutOperationError(string logId, params string[] messages)
        {
            // Each level wrapper sets OperationStatus on the shared Logging object before calling
            // PutOperation, so the status is already in place when OperationAppend runs.
            Logging.OperationStatus = Logging.OperationStatusType.ERROR;
            PutOperation(logId, messages);
        }

        /// <summary>
        /// ログ"WARN"レベルに出力する
        /// </summary>
        /// <param name="logId">ログID</param>
        /// <param name="messages">メッセージ</param>
        protected void PutOperationWarning(string logId, params string[] messages)
        {
            Logging.OperationStatus = Logging.OperationStatusType.WARN;
            PutOperation(logId, messages);
        }

        /// <summary>
        /// ログ"INFO"レベルに出力する
        /// </summary>
        /// <param name="logId">ログID</param>
        /// <param name="messages">メッセージ</param>
        protected void PutOperationInfo(string logId, params string[] messages)
        {
            Logging.OperationStatus = Logging.OperationStatusType.INFO;
            PutOperation(logId, messages);
        }

        /// <summary>
        /// ログ"FATAL"レベルに出力する
        /// </summary>
        /// <param name="logId">ログID</param>
        /// <param name="messages">メッセージ</param>
        protected void PutOperationFatal(string logId, params string[] messages)
        {
            Logging.OperationStatus = Logging.OperationStatusType.FATAL;
            PutOperation(logId, messages);
        }
    }
}
