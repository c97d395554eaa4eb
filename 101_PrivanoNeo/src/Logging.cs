/*
 * Writes two kinds of daily XML log files, operation records and execute records, and can copy
 * each record to the Windows event log. It also prunes old logs and data folders when the day or
 * the configured storage period changes. Callers set the public properties that describe a record,
 * then call OperationAppend or ExecuteAppend. These call rolling, fetch message texts through the
 * shared Common instance, and hand them to xmlAppend and eventAppend. A separate static debug
 * logger writes caller-tagged text lines to one file per process, and decides once whether debug
 * output is on.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Security.Principal;
using System.Text;
using System.Windows.Forms;
using System.Xml.Linq;
using Privano.Neo.Resources;

namespace Privano.Neo
{
    /// <summary>
    /// NEO用のログ機能ライブラリです。
    /// すべてのソース（アプリケーション）で共通利用します。
    /// </summary>
    /// <since>
    /// Ver.9.5.0
    /// </since>
    public class Logging : IDisposable
    {
        #region Fields

        /// <summary>
        /// Pause in milliseconds between attempts in xmlAppend when the log file cannot be opened
        /// or written. With 20 attempts, a record that never gets written costs about 20 × 500 ms =
        /// 10 seconds of sleeping before the loop gives up.
        /// </summary>
        private const int RETRY_INTERVAL_OTHER_PROCESS_USING = 500;
        /// <summary>
        /// Number of open-and-write attempts xmlAppend makes. At the last index, 19, only an
        /// execute log failure is rethrown; an operation log failure ends with xmlAppend returning
        /// false.
        /// </summary>
        private const int RETRY_COUNT_OTHER_PROCESS_USING = 20;

        /// <summary>
        /// 共通クラスのインスタンスを参照します。
        /// </summary>
        private Common _NeoCommon;

        /// <summary>
        /// ログの保存期間を保持します。
        /// </summary>
        private int _LogStoragePeriod;

        /// <summary>
        /// 動作日付を保持します。
        /// </summary>
        private DateTime _OperationDate;

        /// <summary>
        /// 実行ログ出力時にイベントログ出力有無を保持します。
        /// </summary>
        private bool _IsOutputExecuteLogToEventLog;

        /// <summary>
        /// 動作ログ出力時にイベントログ出力有無を保持します。
        /// </summary>
        private bool _IsOutputOperationLogToEventLog;

        /// <summary>
        /// 動作ログ出力レベルを保持します。
        /// </summary>
        private string _OutputOperationLogLevel;

        /// <summary>
        /// デバッグログ出力可否フラグを保持します。
        /// </summary>
        private bool _IsOutPutDebugLog;

        /// <summary>
        /// 現在出力しているログファイル名を保持します。
        /// </summary>
        private string _NowFileName;

        /// <summary>
        /// ログ日時を保持します。
        /// </summary>
        private string _LogDateTime;

        /// <summary>
        /// 動作ログの絶対パス名を保持します。
        /// </summary>
        private string _OperationLogPath;

        /// <summary>
        /// 実行ログの絶対パス名を保持します。
        /// </summary>
        private string _ExecuteLogPath;

        /// <summary>
        /// 付帯するデバッグメッセージを保持します。
        /// </summary>
        /// <since>
        /// Ver.9.5.0
        /// </since>
        private string _DebugMessage;

        /// <summary>
        /// 名称を保持します。
        /// </summary>
        private static string _NeoName;

        /// <summary>
        /// ログの定義バージョンを保持します。
        /// </summary>
        private string _LogVersion;

        /// <summary>
        /// メッセージを保持します。
        /// </summary>
        private static string _MessageDiskFull;

        /// <summary>
        /// 実行属性を保持します。
        /// </summary>
        private ExecuteAttributeType _ExecuteAttribute;

        /// <summary>
        /// 日付を保持します。
        /// </summary>
        private DateTime _ExecuteDateTime;

        /// <summary>
        /// Extend1を保持します。
        /// </summary>
        private string _ExecuteExtend1;

        /// <summary>
        /// Extend2を保持します。
        /// </summary>
        private string _ExecuteExtend2;

        /// <summary>
        /// 実行IDを保持します。
        /// </summary>
        private string _ExecuteID;

        /// <summary>
        /// メッセージIDを保持します。
        /// </summary>
        private string _ExecuteMessageID;

        /// <summary>
        /// 再実行フラグを保持します。
        /// </summary>
        private bool _ExecuteReExecute;

        /// <summary>
        /// 実行状態を保持します。
        /// </summary>
        private ExecuteStatusType _ExecuteStatus;

        /// <summary>
        /// 実行リソースを保持します。
        /// </summary>
        private ExecuteTransactionType _ExecuteTransaction;

        /// <summary>
        /// 日付を保持します。
        /// </summary>
        private DateTime _OperationDatetime;

        /// <summary>
        /// 動作IDを保持します。
        /// </summary>
        private string _OperationID;

        /// <summary>
        /// 動作状態を保持します。
        /// </summary>
        private OperationStatusType _OperationStatus;

        /// <summary>
        /// 出力先の実行ログ用フォルダ名を保持します。
        /// </summary>
        private string _OutputExecuteLogFolder;

        /// <summary>
        /// 出力先の動作ログ用フォルダ名を保持します。
        /// </summary>
        private string _OutputOperationLogFolder;

        /// <summary>
        /// プロトコルまたは機能名称を保持します。
        /// </summary>
        private string _ProtcolOrFunction;

        /// <summary>
        /// 動作IDと実行IDを関連付けるためのIDです。例：yyyy/MM/dd HH:mm:ss.nnn-[User]-[Protocol]
        /// </summary>
        private string _RelationID;

        /// <summary>
        /// プロトコルを保持します。
        /// </summary>
        private string _Protocol;

        /// <summary>
        /// ユーザー名を保持します。
        /// </summary>
        private string _UserName;

        /// <summary>
        /// ユーザーを保持します。
        /// </summary>
        private string _User;

        /// <summary>
        /// 送受信区分を保持します。
        /// </summary>
        private string _SendOrReceive;

        /// <summary>
        /// ファイル名を保持します。
        /// </summary>
        private string _FileName;

        /// <summary>
        /// フロー名を保持します。
        /// </summary>
        private string _FlowName;

        /// <summary>
        /// デバッグログファイルを出力するフォルダパスの既定値を保持します。
        /// </summary>
        private const string DEFAULT_DEBUG_DIRECTORY = @"Log\Debug";

        /// <summary>
        /// デバッグログに出力するカラム文字列の区切り文字を表します。
        /// </summary>
        /// <since>Ver.8.2.0</since>
        private const string DEBUG_COLUMNS_DELIMITER = ",";

        /// <summary>
        /// システム環境設定ファイル名を表します。
        /// </summary>
        private const string SYSTEM_SETTINGS_NAME = "System.settings";

        /// <summary>
        /// システム環境設定のタグ名を表します。
        /// </summary>
        private const string SYSTEM_SETTINGS_TAG = "setting";

        /// <summary>
        /// システム環境設定の名前属性を表します。
        /// </summary>
        private const string SYSTEM_SETTINGS_ATTRIBUTE_NAME = "name";

        /// <summary>
        /// プロトコル未割当時の名称を表します。
        /// </summary>
        public const string NO_ASSIGNED_PROTOCOL = "N/A Protocol";

        /// <summary>
        /// ユーザー未割当時の名称を表します。
        /// </summary>
        public const string NO_ASSIGNED_USER = "N/A User";

        /// <summary>
        /// デバッグログレベルを表します。
        /// </summary>
        /// <since>Ver.8.2.0</since>
        private enum DebugLogTypeSwitch
        {
            /// <summary>
            /// デバッグログレベル 'E' を表します。
            /// </summary>
            E,
            /// <summary>
            /// デバッグログレベル 'O' を表します。
            /// </summary>
            O,
            /// <summary>
            /// デバッグログレベル 'D' を表します。
            /// </summary>
            D,
            /// <summary>
            /// デバッグログレベル 'X' を表します。
            /// </summary>
            X,
            /// <summary>
            /// デバッグログレベル 'B' を表します。
            /// </summary>
            B,
            /// <summary>
            /// デバッグログレベル 'F' を表します。
            /// </summary>
            F
        }

        /// <summary>
        /// デバッグログレベル名の文字配列を保持します。
        /// </summary>
        /// <since>Ver.8.2.0</since>
        private static readonly string[] debugLogTypeSwitchNames = new string[] { "**E", " *O", "  D", "  X", "  B", "  F" };

        /// <summary>
        /// デバッグログに出力するカラムを表します。
        /// </summary>
        /// <since>Ver.8.2.0</since>
        private enum DebugLogColumns
        {
            /// <summary>
            /// [日付,]="yyyy/MM/dd HH:mm:ss.fff"
            /// </summary>
            DateTime=0,
            /// <summary>
            /// "[**E]","[ *O]","[  D]","[  X]","[  B]","[  F]" のデバッグログレベル名を表します。
            /// </summary>
            DebugLogType=1,
            /// <summary>
            /// [NameSpace名.Class名,]="NameSpace名.Class名"（C#クラスのみ）
            /// </summary>
            NameSpaceAndClass=2,
            /// <summary>
            /// [メソッド名=]"メソッド名"（C#クラスのみ）
            /// </summary>
            MethodName=3,
            /// <summary>
            /// デバッグログとして表示する文字列
            /// </summary>
            Message=4
        }

        /// <summary>
        /// 実行属性の種類を表します。
        /// </summary>
        public enum ExecuteAttributeType
        {
            /// <summary>
            /// 属性なしを表します。
            /// </summary>
            Non,
            /// <summary>
            /// 連続受信（親）を表します。
            /// </summary>
            ContinuousRecieveParent,
            /// <summary>
            /// 連続受信（子）を表します。
            /// </summary>
            ContinuousRecieveChild
        }

        /// <summary>
        /// 実行状態の種類を表します。
        /// </summary>
        public enum ExecuteStatusType
        {
            /// <summary>
            /// 成功を表します。
            /// </summary>
            Success,
            /// <summary>
            /// 失敗を表します。
            /// </summary>
            Failure,
            /// <summary>
            /// 中止を表します。
            /// </summary>
            Cancel,
            // 102 が使う名前（同じ状態を指す）
            Normal = Success, Error = Failure
        }

        /// <summary>
        /// 実行リソースの種類を表します。
        /// </summary>
        public enum ExecuteTransactionType
        {
            /// <summary>
            /// Written by name into the Transaction element and the event text through ToString.
            /// CloseTrans shares the value of Schedule, so ToString is not guaranteed to print
            /// CloseTrans for such a record.
            /// </summary>
            Flow,
            Connect,
            UserAP,
            Transform,
            Schedule,
            FileMonitor,
            // 102 のスケジュール実行終了
            CloseTrans = Schedule
        }

        /// <summary>終了コードの種類（108 Zgn の設定ロジックが Common.ExitCode に渡します）。</summary>
        public enum ExitCodeType { SUCCESS, FAILED, ERROR, WRITE_ERROR }

        /// <summary>
        /// 動作状態の種類を表します。
        /// </summary>
        public enum OperationStatusType
        {
            /// <summary>
            /// Only these four values are distinct, and every alias below equals one of them. So
            /// the level filter in OperationAppend and the switch in eventAppend treat Failed
            /// exactly like Error. Where the name is written, statusName must be used instead of
            /// ToString.
            /// </summary>
            Info,
            Warn,
            Error,
            Fatal,
            // 他の部が使う名前（同じ状態を指す）
            INFO = Info, Information = Info, LogStatusInfo = Info, OK = Info, Normal = Info, START = Info, 情報 = Info,
            WARN = Warn, Warning = Warn, LogStatusWarn = Warn, Abort = Warn, 警告 = Warn,
            ERROR = Error, Failed = Error, Failure = Error, FAIL = Error, NG = Error, Exception = Error,
            OperationFail = Error, OperationFailed = Error, NotPermitted = Error, LogStatusError = Error, 失敗 = Error, エラー = Error,
            FATAL = Fatal, LogStatusFatal = Fatal
        }

        /// <summary>
        /// プロトコルの種類を表します。
        /// </summary>
        public enum ProtocolType
        {
            None,
            Undefine,
            JXC,
            ZGN
        }

        /// <summary>
        /// 送受信区分の種類を表します。
        /// </summary>
        public enum SendOrReceiveType
        {
            None,
            Undefine,
            Send,
            Receive
        }

        /// <summary>
        /// 起動元の種類を表します。
        /// </summary>
        public enum StarterType
        {
            /// <summary>
            /// Written by ToString into the Starter element and the event text, so the lower-case
            /// member names appear verbatim in the logs. PrivateLog shares the value of sch, and
            /// ToString may print either name.
            /// </summary>
            command,
            fm,
            gui,
            sch,
            // 102 のスケジュール起動
            PrivateLog = sch
        }

        /// <summary>
        /// デバッグログの出力ファイル名を表します。
        /// </summary>
        /// <since>Ver.9.5.0</since>
        private static string debugLogFileName = string.Empty;

        /// <summary>
        /// デバッグログの出力可否を表します。true : 出力可能、false : 出力不可
        /// </summary>
        /// <since>Ver.9.5.0</since>
        private static bool isOutputDebug = false;

        /// <summary>
        /// 動作ログと実行ログを関連付けるためのIDです。
        /// [yyyy/MM/dd HH:mm:ss.nnn]-[User]-[Protocol]
        /// </summary>
        /// <since>Ver.8.7.0</since>
        private static string debugRelationId = string.Empty;

        /// <summary>
        /// デバッグログ出力可否を初期化済みかを表します。
        /// </summary>
        /// <since>Ver.10.0.0</since>
        private static bool hasDebugLogState = false;
        #endregion

        #region Properties
        /// <summary>
        /// 実行属性を設定、または取得します。
        /// </summary>
        /// <value>実行属性です。</value>
        public ExecuteAttributeType ExecuteAttribute
        {
            get { return this._ExecuteAttribute; }
            set { this._ExecuteAttribute = value; }
        }

        /// <summary>
        /// 日付を設定、または取得します。
        /// </summary>
        /// <value>日付です。</value>
        public DateTime ExecuteDateTime
        {
            get { return this._ExecuteDateTime; }
            set { this._ExecuteDateTime = value; }
        }

        /// <summary>
        /// Extend1を設定、または取得します。
        /// </summary>
        /// <value>
        /// Extend1です。
        /// </value>
        public string ExecuteExtend1
        {
            get { return this._ExecuteExtend1; }
            set { this._ExecuteExtend1 = value; }
        }

        /// <summary>
        /// Extend2を設定、または取得します。
        /// </summary>
        /// <value>
        /// Extend2です。
        /// </value>
        public string ExecuteExtend2
        {
            get { return this._ExecuteExtend2; }
            set { this._ExecuteExtend2 = value; }
        }

        /// <summary>
        /// 実行IDを設定、または取得します。
        /// </summary>
        /// <value>実行IDです。</value>
        public string ExecuteID
        {
            get { return this._ExecuteID; }
            set { this._ExecuteID = value; }
        }

        /// <summary>
        /// メッセージIDを設定、または取得します。
        /// </summary>
        /// <value>メッセージIDです。</value>
        public string ExecuteMessageID
        {
            get { return this._ExecuteMessageID; }
            set { this._ExecuteMessageID = value; }
        }

        /// <summary>
        /// 再実行フラグを設定、または取得します。
        /// </summary>
        /// <value>再実行フラグです。</value>
        public bool ExecuteReExecute
        {
            get { return this._ExecuteReExecute; }
            set { this._ExecuteReExecute = value; }
        }

        /// <summary>
        /// 実行状態を設定、または取得します。
        /// </summary>
        /// <value>実行状態です</value>
        public ExecuteStatusType ExecuteStatus
        {
            get { return this._ExecuteStatus; }
            set { this._ExecuteStatus = value; }
        }
    
        /// <summary>
        /// 実行リソースを設定、または取得します。
        /// </summary>
        /// <value>実行リソースです。</value>
        public ExecuteTransactionType ExecuteTransaction
        {
            get { return this._ExecuteTransaction; }
            set { this._ExecuteTransaction = value; }
        }

        /// <summary>
        /// 日時を設定、または取得します。
        /// </summary>
        /// <value>日時です。</value>
        public DateTime OperationDatetime
        {
            get { return this._OperationDatetime; }
            set { this._OperationDatetime = value; }
        }

        /// <summary>
        /// 動作IDを設定、または取得します。
        /// </summary>
        /// <value>動作IDです。</value>
        public string OperationID
        {
            get { return this._OperationID; }
            set { this._OperationID = value; }
        }

        /// <summary>
        /// 動作状態を設定、または取得します。
        /// </summary>
        /// <value>動作状態です。</value>
        public OperationStatusType OperationStatus
        {
            get { return this._OperationStatus; }
            set { this._OperationStatus = value; }
        }

        /// <summary>
        /// 出力先の実行ログ用フォルダ名を設定、または取得します。
        /// </summary>
        /// <value>出力先の実行ログ用フォルダ名です。</value>
        public string OutputExecuteLogFolder
        {
            get { return this._OutputExecuteLogFolder; }
            set { this._OutputExecuteLogFolder = value; }
        }

        /// <summary>
        /// 出力先の動作ログ用フォルダ名を設定、または取得します。
        /// </summary>
        /// <value>出力先の動作ログ用フォルダ名です。</value>
        public string OutputOperationLogFolder
        {
            get { return this._OutputOperationLogFolder; }
            set { this._OutputOperationLogFolder = value; }
        }

        /// <summary>
        /// プロトコルまたは機能名称を設定、または取得します。
        /// </summary>
        /// <value>プロトコルまたは機能名称です。</value>
        public string ProtcolOrFunction
        {
            get { return this._ProtcolOrFunction; }
            set { this._ProtcolOrFunction = value; }
        }

        /// <summary>
        /// 動作IDと実行IDを関連付けるためのIDを設定、または取得します。
        /// </summary>
        /// <value>動作IDと実行IDを関連付けるためのID例：yyyy/MM/dd HH:mm:ss.nnn-[User]-[Protocol]</value>
        public string RelationID
        {
            get { return this._RelationID; }
            // The setter also copies the value into the static debugRelationId, so every later
            // debug line in the process starts with this ID, whichever instance writes it.
            set { this._RelationID = value; debugRelationId = this._RelationID; }
        }

        /// <summary>
        /// プロトコルを設定、または取得します。
        /// </summary>
        /// <value>プロトコルです。</value>
        public string Protocol
        {
            get { return this._Protocol; }
            set { this._Protocol = value; }
        }

        /// <summary>
        /// ユーザー名を設定、または取得します。
        /// </summary>
        /// <value>ユーザー名です。</value>
        public string UserName
        {
            get { return this._UserName; }
            set { this._UserName = value; }
        }
        
        /// <summary>
        /// ユーザーを設定、または取得します。
        /// </summary>
        /// <value>ユーザーです。</value>
        public string User
        {
            get { return this._User; }
            set { this._User = value; }
        }

        /// <summary>
        /// 送受信区分を設定、または取得します。
        /// </summary>
        /// <value>送受信区分です。</value>
        public string SendOrReceive
        {
            get { return this._SendOrReceive; }
            set { this._SendOrReceive = value; }
        }

        /// <summary>
        /// ファイル名を設定、または取得します。
        /// </summary>
        /// <value>ファイル名です。</value>
        public string FileName
        {
            get { return this._FileName; }
            set { this._FileName = value; }
        }

        /// <summary>
        /// フロー名を設定、または取得します。
        /// </summary>
        /// <value>フロー名です。</value>
        public string FlowName
        {
            get { return this._FlowName; }
            set { this._FlowName = value; }
        }
        #endregion

        #region Methods
        /// <summary>
        /// 初期化処理を行います。
        /// </summary>
        /// <exception cref="System.Exception">予期せぬ例外が発生したときにスローされます。</exception>
        public Logging()
        {
            // Every string field starts empty rather than null, so the record builders append
            // empty text for properties a caller never sets. The settings-based fields are
            // replaced by the reads further down.
            this._OperationID = string.Empty;
            this._RelationID = string.Empty;
            this._ProtcolOrFunction = string.Empty;
            this._OperationLogPath = string.Empty;
            this._ExecuteID = string.Empty;
            this._ExecuteReExecute = false;
            this._ExecuteMessageID = string.Empty;
            this._ExecuteExtend1 = string.Empty;
            this._ExecuteExtend2 = string.Empty;
            this._ExecuteLogPath = string.Empty;
            // The shared helper supplies folder checks, message texts, settings and paths. Its
            // MessageID is shared state that this class overwrites before each message lookup.
            this._NeoCommon = Common.GetInstance();
            this._LogStoragePeriod = 0;
            this._OutputExecuteLogFolder = string.Empty;
            this._IsOutputExecuteLogToEventLog = false;
            this._OutputOperationLogFolder = string.Empty;
            this._IsOutputOperationLogToEventLog = false;
            this._OutputOperationLogLevel = string.Empty;
            this._IsOutPutDebugLog = false;
            this._NowFileName = string.Empty;
            this._DebugMessage = string.Empty;
            this._LogDateTime = string.Empty;
            this._Protocol = string.Empty;
            this._UserName = string.Empty;
            this._User = string.Empty;
            this._SendOrReceive = string.Empty;
            this._FileName = string.Empty;
            this._FlowName = string.Empty;
            // The log definition version is read once here. createXMLHeader later writes it into
            // the Version attribute of the root element of every new log file.
            this._LogVersion = Privano.Neo.Common.GetLogVersion();
            // Seeds the static debug relation ID with the current time and the N/A user and
            // protocol names. Debug lines written before any RelationID is known still carry a
            // relation column this way.
            SetDefaultDebugRelationId();

            string message = string.Empty;

            // Log, then Log\Execute and Log\Operation under the assembly folder are checked in
            // that order. Any failed check ends the whole process through Environment.Exit(0), so
            // a caller never receives a partly built instance. _NeoName is static and is only
            // assigned further down, so these checks receive the value left by an earlier
            // instance, or null for the first one in the process.
            if (!this._NeoCommon.CheckFolder(Path.Combine(Common.GetAssembly(string.Empty), "Log"), Logging._NeoName, ref message))
            {
                Environment.Exit(0);
            }
            else
            {
                if (!this._NeoCommon.CheckFolder(
                    Path.Combine(Path.Combine(Common.GetAssembly(string.Empty), "Log"), "Execute"),
                    Logging._NeoName,
                    ref message))
                {
                    Environment.Exit(0);
                }

                if (!this._NeoCommon.CheckFolder(
                    Path.Combine(Path.Combine(Common.GetAssembly(string.Empty), "Log"), "Operation"),
                    Logging._NeoName,
                    ref message))
                {
                    Environment.Exit(0);
                }
            }

            // The system settings file must exist as well. Without it the process also exits with
            // code 0 before any setting is read.
            if (!this._NeoCommon.CheckFile(this._NeoCommon.SystemSettingPath, Logging._NeoName))
            {
                Environment.Exit(0);
            }

            //_MessageDiskFull は、ディスク容量不足時のメッセージになります
            this._NeoCommon.MessageID = "10000033";

            // The static text is the fixed message for the ID set just above, a newline, then the
            // variable message filled with a single space. Because the field is static, each new
            // instance rebuilds it.
            _MessageDiskFull = this._NeoCommon.GetFixedMessage() + Environment.NewLine;
            _MessageDiskFull += this._NeoCommon.GetVariableMessage(" ");

            // Loads the system settings document before the GetSystemSettings reads that follow.
            this._NeoCommon.GetSystemSettingsDocument();
            // The stored operation date is pinned to midnight of the date from
            // Common.GetOperationDate. rolling compares only its short date text with today's to
            // detect a new day.
            this._OperationDate = Common.TryParseDateTime(string.Format("{0} {1}"
                , Common.GetOperationDate()
                , "0:00:00.000"));
            // _NeoName is set here, after the folder and file checks above. From then on it serves
            // as the event log name and as the title of message boxes.
            Logging._NeoName = Common.GetNeoName();

            // Storage period in days. rolling reloads this setting on every write and treats a
            // changed value as a reason to run the cleanup.
            this._LogStoragePeriod = Common.TryParseInt(Common.GetSystemSettings(SystemSettings.LogStoragePeriod));

            // The folder names are relative to ApplicationPath; both append methods combine them
            // with it on every call. These settings therefore decide where rolling creates today's
            // file and which folders it prunes.
            this._OutputExecuteLogFolder = Common.GetSystemSettings(SystemSettings.OutputExecuteLogFolder);
            this._IsOutputExecuteLogToEventLog = Common.TryParseBool(Common.GetSystemSettings(SystemSettings.IsOutputExecuteLogToEventLog));
            this._OutputOperationLogFolder = Common.GetSystemSettings(SystemSettings.OutputOperationLogFolder);
            this._IsOutputOperationLogToEventLog = Common.TryParseBool(Common.GetSystemSettings(SystemSettings.IsOutputOperationLogToEventLog));
            this._OutputOperationLogLevel = Common.GetSystemSettings(SystemSettings.OutputOperationLogLevel);
            // _IsOutPutDebugLog is read here, but the static debug logger decides separately in
            // SetDebugLogActionState.
            this._IsOutPutDebugLog = Common.TryParseBool(Common.GetSystemSettings(SystemSettings.IsOutPutDebugLog));
        }

        /// <summary>
        /// 動作状態の名前（Info / Warn / Error / Fatal）。別名（INFO, Failed ...）は同じ値のため ToString では名前が定まりません。
        /// </summary>
        private static string statusName(OperationStatusType status)
        {
            // Example: OperationStatusType.Failed equals Error, so it lands on the Error case and
            // the log shows Error. Any value outside the four, such as a cast integer, becomes
            // Info.
            switch (status)
            {
                case OperationStatusType.Warn: return "Warn";
                case OperationStatusType.Error: return "Error";
                case OperationStatusType.Fatal: return "Fatal";
                default: return "Info";
            }
        }

        /// <summary>
        /// デストラクタです。
        /// </summary>
        ~Logging()
        {
        }

        /// <summary>
        /// インスタンスを破棄します。
        /// </summary>
        /// <since>Ver.8.5.0</since>
        public void Dispose()
        {
            // No handle is held between calls: every file, reader, writer and event log object in
            // this class is opened and closed within a single method call.
            GC.Collect();
            return;
        }

        /// <summary>
        /// 実行ログ出力処理を行います。
        /// </summary>
        /// <param name="variableMessageParams">可変長メッセージです。
        /// 複数可変メッセージを登録するときは順番に変数を登録してください。</param>
        /// <returns>
        /// 書き出しに成功したときのみtrueを返します。
        /// それ以外はfalseを返します。
        /// </returns>
        public bool ExecuteAppend(params string[] variableMessageParams)
        {
            //起動元にはguiを設定します
            return this.ExecuteAppend(StarterType.gui, variableMessageParams);
        }

        /// <summary>
        /// 実行ログ出力処理を行います。
        /// </summary>
        /// <param name="starter">起動元を格納します。ログ出力情報のStarter属性に、起動元に応じた起動子が出力されます。</param>
        /// <param name="variableMessageParams">可変長メッセージです。
        /// 複数可変メッセージを登録するときは順番に変数を登録してください。</param>
        /// <returns>
        /// 書き出しに成功したときのみtrueを返します。
        /// それ以外はfalseを返します。
        /// </returns>
        public bool ExecuteAppend(StarterType starter, params string[] variableMessageParams)
        {
             // Passes an empty schedule date, which formatScheduleDateTime turns into an empty
             // ScheduleDateTime element and event line.
             return this.ExecuteAppend(starter, string.Empty, variableMessageParams);
        }

        /// <summary>
        /// 実行ログ出力処理を行います。
        /// </summary>
        /// <param name="starter">起動元を格納します。ログ出力情報のStarter属性に、起動元に応じた起動子が出力されます。</param>
        /// <param name="scheduleDatetime"> スケジュール日時を表します。％日時により％指示子を使用した場合の、指示子に対する日時情報が設定されます。</param>
        /// <param name="variableMessageParams">可変長メッセージです。
        /// 複数可変メッセージを登録するときは順番に変数を登録してください。</param>
        /// <returns>
        /// 書き出しに成功したときのみtrueを返します。
        /// それ以外はfalseを返します。
        /// </returns>
        public bool ExecuteAppend(StarterType starter, string scheduleDatetime, params string[] variableMessageParams)
        {
            // The timestamp taken here feeds LogDateTime in xmlAppend and the RelationID line of
            // eventAppend, so both outputs of one call show the same instant.
            this._ExecuteDateTime = DateTime.Now;
            this._ExecuteLogPath = Path.Combine(this._NeoCommon.ApplicationPath
                                                , this._OutputExecuteLogFolder);

            // rolling must run before the write, because it sets _NowFileName, creates today's
            // file if absent and may run the retention cleanup. Its false result on failure is not
            // checked, so xmlAppend still attempts the file.
            this.rolling(this._ExecuteLogPath, Statements.LogTypeExecute);

            // MessageID on the shared Common instance selects which texts the three lookups below
            // return. eventAppend later overwrites it to build the event source name, so these
            // lookups must come first.
            this._NeoCommon.MessageID = this._ExecuteMessageID;
            string fixedMessage = this._NeoCommon.GetFixedMessage();
            string variableMessage = this._NeoCommon.GetVariableMessage(variableMessageParams);
            string guidance = this._NeoCommon.GetGuidance();
            string scheduleDatetimeString = this.formatScheduleDateTime(scheduleDatetime);

            // The debug line carries the raw scheduleDatetime as well as its formatted form.
            // Through PutDebug it is prefixed with the static debug relation ID.
            DebugExecute(new string[] {
                this._ExecuteID
                ,this._ExecuteAttribute.ToString()
                ,this._ExecuteStatus.ToString()
                ,this._ExecuteTransaction.ToString()
                ,this._ExecuteReExecute.ToString()
                ,starter.ToString()
                ,scheduleDatetimeString
                ,fixedMessage
                ,variableMessage
                ,scheduleDatetime
                ,this._ExecuteExtend1
                ,this._ExecuteExtend2
            });
            
            // A failed XML write is held rather than thrown at once, so the event log copy below
            // is still attempted. The held exception is rethrown afterwards, so the caller sees
            // the XML failure even when the event entry succeeded.
            Exception exceptionMessage = null;
            try
            {
                this.xmlAppend(fixedMessage
                                , variableMessage
                                , guidance
                                , Statements.LogTypeExecute
                                , starter
                                , scheduleDatetimeString);
            }
            catch (Exception exception)
            {
                exceptionMessage = exception;
            }

            if (this._IsOutputExecuteLogToEventLog)
            {
                this.eventAppend(fixedMessage
                                , variableMessage
                                , guidance
                                , this._NeoCommon.MachineName
                                , Statements.LogTypeExecute
                                , starter
                                , scheduleDatetimeString);
            }

            if (exceptionMessage != null)
            {
                throw exceptionMessage;
            }

            // Every path that reaches here returns true. Failures surface only as exceptions from
            // xmlAppend, since the results of rolling and eventAppend are not used.
            return true;
        }

        /// <summary>
        /// 動作ログ出力処理を行います。
        /// </summary>
        /// <param name="variableMessageParams">可変長メッセージです。
        /// 複数可変メッセージを登録するときは順番に変数を登録してください。</param>
        /// <returns>
        /// 書き出しに成功したときのみtrueを返します。
        /// それ以外はfalseを返します。
        /// </returns>
        public bool OperationAppend(params string[] variableMessageParams)
        {
            //起動元にはguiを設定します
            return this.OperationAppend(StarterType.gui, variableMessageParams);
        }
        
        /// <summary>
        /// 動作ログ出力処理を行います。
        /// </summary>
        /// <param name="starter">起動元を格納します。ログ出力情報のStarter属性に、起動元に応じた起動子が出力されます。</param>
        /// <param name="variableMessageParams">可変長メッセージです。
        /// 複数可変メッセージを登録するときは順番に変数を登録してください。</param>
        /// <returns>
        /// 書き出しに成功したときのみtrueを返します。
        /// それ以外はfalseを返します。
        /// </returns>
        public bool OperationAppend(StarterType starter, params string[] variableMessageParams)
        {
            // Like the ExecuteAppend overloads, the shorter forms default the starter to gui and
            // the schedule date to empty.
            return this.OperationAppend(starter, string.Empty, variableMessageParams);
        }

        /// <summary>
        /// 動作ログ出力処理を行います。
        /// </summary>
        /// <param name="starter">起動元を格納します。ログ出力情報のStarter属性に、起動元に応じた起動子が出力されます。</param>
        /// <param name="scheduleDatetime"> スケジュール日時を表します。％日時により％指示子を使用した場合の、指示子に対する日時情報が設定されます。</param>
        /// <param name="variableMessageParams">可変長メッセージです。
        /// 複数可変メッセージを登録するときは順番に変数を登録してください。</param>
        /// <returns>
        /// 書き出しに成功したときのみtrueを返します。
        /// それ以外はfalseを返します。
        /// </returns>
        public bool OperationAppend(StarterType starter, string scheduleDatetime, params string[] variableMessageParams)
        {
            // The setting value is matched case-sensitively against Fatal, Error and Warn; any
            // other value, including empty or Info, writes every status. Example: with level Error
            // and status Warn, isReturn is set and the method returns true without touching any
            // file. A true result therefore does not mean a record was written.
            bool isReturn = false;
            switch (this._OutputOperationLogLevel)
            {
                case "Fatal":
                    if (this._OperationStatus != OperationStatusType.Fatal)    //OperationStatusType.Fatalはレベルは一番高いため、Fatal下は処理しない
                    {
                        isReturn = true;
                    }
                    break;
                case "Error":
                    if ((this._OperationStatus == OperationStatusType.Warn    //OperationStatusType.Warnまではレベル低いため、Error下は処理しない
                         || this._OperationStatus == OperationStatusType.Info))//OperationStatusType.Infoはレベルは一番低いため、Error下は処理しない
                    {
                        isReturn = true;
                    }
                    break;
                case "Warn":
                    if (this._OperationStatus == OperationStatusType.Info)    //OperationStatusType.Infoレベルは一番低いため、Warn下は処理しない
                    {
                        isReturn = true;
                    }
                    break;
            }

            if (isReturn)// 設定のログ出力より低い場合は処理しない
            {
                return isReturn;
            }

            // rolling runs only for records that pass the filter, so filtered calls never trigger
            // the day-change cleanup.
            this._OperationDatetime = DateTime.Now;
            this._OperationLogPath = Path.Combine(this._NeoCommon.ApplicationPath, this._OutputOperationLogFolder);
            this.rolling(this._OperationLogPath, Statements.LogTypeOperation);
            this._NeoCommon.MessageID = this._OperationID;
            string fixedMessage = this._NeoCommon.GetFixedMessage();
            string variableMessage = this._NeoCommon.GetVariableMessage(variableMessageParams);
            string guidance = this._NeoCommon.GetGuidance();
            string scheduleDatetimeString = this.formatScheduleDateTime(scheduleDatetime);

            // RelationIDが設定されていない場合は生成し、メンバ変数とデバッグ情報用変数に設定する
            if (string.IsNullOrEmpty(this._RelationID) && !string.IsNullOrEmpty(this._UserName) && !string.IsNullOrEmpty(this._ProtcolOrFunction))
            {
                // The ID is built only when none is set and both the user name and the
                // protocol-or-function name are present. It then stays on this instance for later
                // records. The guard tests _UserName, while createRelationID appends _User.
                this._RelationID = this.createRelationID();
                debugRelationId = this._RelationID;
            }

            // statusName keeps aliases such as Failed out of the debug text.
            DebugOperation(new string[] {
                this._OperationID
                ,statusName(this._OperationStatus)
                ,starter.ToString()
                ,scheduleDatetimeString
                ,fixedMessage
                ,variableMessage
                ,guidance
            });

            // xmlAppend rethrows after its retries only for execute logs. An operation write that
            // keeps failing ends with a false result that is ignored here, and the event log copy
            // still follows.
            this.xmlAppend(fixedMessage
                            , variableMessage
                            , guidance
                            , Statements.LogTypeOperation
                            , starter
                            , scheduleDatetimeString);

            if (this._IsOutputOperationLogToEventLog == true)
            {
                this.eventAppend(fixedMessage
                                , variableMessage
                                , guidance
                                , this._NeoCommon.MachineName
                                , Statements.LogTypeOperation
                                , starter
                                , scheduleDatetimeString);
            }

            isReturn = true;
            return isReturn;
        }
        
        /*==========================================================================
        * 
        * 関数名 ： formatScheduleDateTime
        * 概  要 ： スケジュール日時をフォーマットした文字列を返す
        * 引  数 ： string scheduleDatetime スケジュール日時
        * 戻り値 ： string フォーマットしたスケジュール日時
        * 
        * ==========================================================================*/
        private string formatScheduleDateTime(string scheduleDatetime)
        {
            // Null or empty input yields an empty string. Otherwise the text goes through
            // Common.TryParseDateTime and is rewritten as yyyy/MM/dd HH:mm, dropping seconds, so
            // both outputs show minute precision.
            string returnValue = string.Empty;

            if (!string.IsNullOrEmpty(scheduleDatetime))
            {
                returnValue = Common.TryParseDateTime(scheduleDatetime).ToString("yyyy/MM/dd HH:mm");
            }

            return returnValue;
        }

        /*==========================================================================
         * 
         * 関数名 ： createRelationID
         * 概  要 ： 動作IDと実行IDを関連付けるためのIDを作る
         * 引  数 ： なし
         * 戻り値 ： RelationID
         * 
         * ==========================================================================*/
        private string createRelationID()
        {
            // The result is the operation timestamp formatted through Statements.FormatDateTime,
            // with milliseconds as the second argument, followed by -User-ProtocolOrFunction.
            // _OperationDatetime was set at the start of the current OperationAppend call, so the
            // ID matches the LogDateTime of the record that first creates it.
            var sb = new StringBuilder();
            sb.AppendFormat(Statements.FormatDateTime, this._OperationDatetime, this._OperationDatetime.Millisecond);
            sb.Append("-").Append(this._User);
            sb.Append("-").Append(this._ProtcolOrFunction);

            return sb.ToString();
        }

        /*==========================================================================
         * 
         * 関数名 ： createXMLFile
         * 概  要 ： XMLファイルを新規作成します。
         * 引  数 ： string targetFilePath 対象ファイルパス
         *            string logType ログタイプ
         * 戻り値 ： true 常に成功
         * 
         * ==========================================================================*/
        private bool createXMLFile(string targetFilePath, string logType)
        {
            // FileMode.Create truncates any existing file, and FileShare.None keeps others out
            // while the header and footer are written. A new file thus holds only an empty root
            // element, which xmlAppend later reopens and extends.
            using (FileStream outputStream = new FileStream(targetFilePath, FileMode.Create, FileAccess.ReadWrite, FileShare.None))
            {
                using (StreamWriter streamWriter = new StreamWriter(outputStream, Encoding.UTF8))
                {
                    // ログファイルに記載するヘッダを書込む
                    streamWriter.WriteLine(this.createXMLHeader(logType));

                    // ログファイルに記載するフッタを書込む
                    streamWriter.WriteLine(this.createXMLFooter(logType));

                    streamWriter.Close();
                }
            }

            // Returns true on every completed path. An I/O failure surfaces as an exception to
            // rolling, which logs it.
            return true;
        }

        /*==========================================================================
         * 
         * 関数名 ： createXMLFooter
         * 概  要 ： XMLファイルのフッタを作成
         * 
         * 引  数 ： string logType ログタイプ
         * 戻り値 ： フッタ
         * 
         * =========================================================================*/
        private string createXMLFooter(string logType)
        {
            // xmlAppend removes exactly this text followed by Environment.NewLine before adding a
            // record. The footer must therefore stay identical to the line createXMLFile writes
            // with WriteLine.
            return string.Format("</{0}>", logType);
        }

        /*==========================================================================
         * 
         * 関数名 ： createXMLHeader
         * 概  要 ： XMLファイルのヘッダを作成
         * 
         * 引  数 ： string logType ログタイプ
         * 戻り値 ： ヘッダ
         * 
         * =========================================================================*/
        private string createXMLHeader(string logType)
        {
            // Produces the declaration line from Statements.XmlHeaderLog and then the opening root
            // tag with the log type and a Version attribute. xmlAppend searches for the part up to
            // Version=" to decide whether a header is present, so that prefix must not change.
            var stringBuilder = new StringBuilder();
            stringBuilder.Append(Statements.XmlHeaderLog).Append(Environment.NewLine);
            stringBuilder.Append("<").Append(logType).Append(" Version=\"").Append(this._LogVersion).Append("\">");

            return stringBuilder.ToString();
        }

        /*==========================================================================
         * 
         * 関数名 ： deleteAnyData
         * 概  要 ： 保存期日外のData/anyフォルダを削除
         * 引  数 ： long logStoragePeriod 指定保存期日
         * 戻り値 ： true：成功　false：エラー
         * 
         * =========================================================================*/
        private bool deleteAnyData(long logStoragePeriod)
        {
            // Only the length of this pattern is used. Folder names of exactly 14 digits are
            // treated as timestamps and compared as numbers with the cutoff.
            string dataPattern = "99991231235959";
            string targetFolderPath = Path.Combine(this._NeoCommon.ApplicationPath
                                                        , Path.Combine("Data", "any"));
            if (!Directory.Exists(targetFolderPath))
            {
                return true;
            }

            // Only immediate subfolders of Data\any are examined. Names that are not exactly 14
            // digits are left alone.
            string[] directoryList = Directory.GetDirectories(targetFolderPath);
            foreach (string directoryPath in directoryList)
            {
                var tempDirectoryInfo = new DirectoryInfo(directoryPath);

                if (tempDirectoryInfo.Name.Length == dataPattern.Length && Common.IsNumeric(tempDirectoryInfo.Name))
                {
                    // The last 14 characters of the full path are the folder name itself. The
                    // cutoff is eight date digits followed by 000000. Any name whose first eight
                    // digits are smaller is below it and removed; a name starting with the
                    // cutoff's own eight digits is never smaller, so it is kept.
                    int lengthOfName = directoryPath.Length - dataPattern.Length;
                    if (Common.TryParseInt64(directoryPath.Substring(lengthOfName, dataPattern.Length))
                        < logStoragePeriod)
                    {
                        // Common.RemoveReadonlyAttribute runs before the recursive delete. Any
                        // exception from either is swallowed, leaving the folder for a later
                        // cleanup run.
                        try
                        {
                            Common.RemoveReadonlyAttribute(tempDirectoryInfo);
                            tempDirectoryInfo.Delete(true);
                        }
                        catch
                        {
                        }
                    }
                }
            }

            return true;
        }

        /*==========================================================================
         * 
         * 関数名 ： deleteAnyLog
         * 概  要 ： 保存期日外のLog/any_logフォルダを削除
         * 引  数 ： long logStoragePeriod 指定保存期日
         * 戻り値 ： true：成功　false：エラー
         * 
         * =========================================================================*/
        private bool deleteAnyLog(long logStoragePeriod)
        {
            // Same 14-digit rule as deleteAnyData, applied to the subfolders of Log\any_log.
            string dataPattern = "99991231235959";
            
            string tergetFolderPath = Path.Combine(this._NeoCommon.ApplicationPath
                                                        , Path.Combine("Log", "any_log"));
            if (!Directory.Exists(tergetFolderPath))
            {
                return true;
            }

            int lengthOfName = dataPattern.Length;
            string[] directoryList = Directory.GetDirectories(tergetFolderPath);
            foreach (string directoryPath in directoryList)
            {
                var tempDirectoryInfo = new DirectoryInfo(directoryPath);

                if (tempDirectoryInfo.Name.Length == dataPattern.Length && Common.IsNumeric(tempDirectoryInfo.Name))
                {
                    int lengthPath = directoryPath.Length - lengthOfName;
                    if (Common.TryParseInt64(directoryPath.Substring(lengthPath, lengthOfName)) 
                        < logStoragePeriod)
                    {
                        try
                        {
                            Common.RemoveReadonlyAttribute(tempDirectoryInfo);
                            tempDirectoryInfo.Delete(true);
                        }
                        catch
                        {
                        }
                    }
                }
            }

            return true;
        }

        /*==========================================================================
         * 
         * 関数名 ： deleteDebugLog
         * 概  要 ： デバッグログを削除
         * 引  数 ： int logStoragePeriod 指定保存期日
         * 戻り値 ： true：成功　false：エラー
         * 
         * =========================================================================*/
        private bool deleteDebugLog(int logStoragePeriod)
        {

            // Only the default Log\Debug folder under ApplicationPath is cleaned. A folder chosen
            // through the forced debug setting in CreateDebugLogFileName is not touched here.
            string tergetFolderPath = Path.Combine(this._NeoCommon.ApplicationPath
                                                        , Path.Combine("Log", "Debug"));
            if (!Directory.Exists(tergetFolderPath))
            {
                return true;
            }

            // The first eight characters of each .log name are parsed and compared with the
            // eight-digit cutoff. Debug files from CreateDebugLogFileName begin with those date
            // digits, so a file from an earlier day gives a smaller number and is deleted. Names
            // shorter than eight characters are skipped.
            string[] fileNameList = Directory.GetFiles(tergetFolderPath, "*.log");
            foreach (string fileName in fileNameList)
            {
                var tempFileInfo = new FileInfo(fileName);

                //隠しファイルおよびシステムファイル以外のとき
                if ((tempFileInfo.Attributes & FileAttributes.Hidden) == 0 && (tempFileInfo.Attributes & FileAttributes.System) == 0)
                {
                    string baseFileName = Path.GetFileNameWithoutExtension(fileName);
                    if (baseFileName.Length < 8)
                    {
                        continue;
                    }
                    int anyLogFileDate = Common.TryParseInt(baseFileName.Substring(0, 8));
                    if (anyLogFileDate < logStoragePeriod)
                    {
                        try
                        {
                            tempFileInfo.Delete();
                        }
                        catch
                        {
                        }
                    }
                }
            }

            return true;
        }

        /*==========================================================================
        * 
        * 関数名 ： deleteFileMonitorBackupFolder
        * 概  要 ： ファイル監視バックアップフォルダを削除
        * 引  数 ： long logStoragePeriod 指定保存期日
        * 戻り値 ： true：成功　false：エラー
        * 
        * =========================================================================*/
        private bool deleteFileMonitorBackupFolder(long logStoragePeriod)
        {
            DebugBegan();

            // Same 14-digit folder rule as deleteAnyData, applied to Data\FileMonitor. The literal
            // 14 in the Substring below is that pattern length.
            string dataPattern = "99991231235959";
            
            string tergetFolderPath = Path.Combine(this._NeoCommon.ApplicationPath
                , Path.Combine("Data", "FileMonitor"));
            if (!Directory.Exists(tergetFolderPath))
            {
                return true;
            }

            string[] directoryList = Directory.GetDirectories(tergetFolderPath);
            foreach (string directoryPath in directoryList)
            {
                var tempDirectoryInfo = new DirectoryInfo(directoryPath);
                
                if (tempDirectoryInfo.Name.Length == dataPattern.Length && Common.IsNumeric(tempDirectoryInfo.Name))
                {
                    int lengthOfName = directoryPath.Length - dataPattern.Length;
                    if (Common.TryParseInt64(directoryPath.Substring(lengthOfName, 14)) 
                        < logStoragePeriod)
                    {
                        try
                        {
                            Common.RemoveReadonlyAttribute(tempDirectoryInfo);
                            tempDirectoryInfo.Delete(true);
                        }
                        catch
                        {
                        }
                    }
                }
            }

            return true;
        }

        /*==========================================================================
        * 
        * 関数名 ： deleteOperationOrExecute
        * 概  要 ： 保存期日外の動作ログまたは実行ログを削除
        * 引  数 ： string targetFolder 対象フォルダパス
        *            int logStoragePeriod 指定保存期日
        * 戻り値 ： true：成功　false：エラー
        * 
        * =========================================================================*/
        private bool deleteOperationOrExecute(string targetFolder, int logStoragePeriod)
        {
            if (!Directory.Exists(targetFolder))
            {
                return true;
            }

            // Only .xml files directly in the folder are considered, and hidden or system files
            // are skipped.
            string[] fileNameList = Directory.GetFiles(targetFolder, "*.xml");
            foreach (string fileName in fileNameList)
            {
                var tempFileInfo = new FileInfo(fileName);

                //隠しファイルおよびシステムファイル以外のとき
                if ((tempFileInfo.Attributes & FileAttributes.Hidden) == 0 && (tempFileInfo.Attributes & FileAttributes.System) == 0)
                {
                    // The offset is the path length minus the length of an eight-character name
                    // plus .xml, so the eight characters just before the extension are parsed. A
                    // file whose eight digits are smaller than the cutoff from rolling is deleted.
                    // A file named otherwise is judged by whatever characters sit in those
                    // positions.
                    int lengthFilename = fileName.Length - "99991231.xml".Length;
                    if (Common.TryParseInt(fileName.Substring(lengthFilename, 8)) < logStoragePeriod)
                    {
                        try
                        {
                            tempFileInfo.Delete();
                        }
                        catch
                        {
                        }
                    }
                }
            }

            return true;
        }

        /// <summary>
        /// スケジュール変更リストから期日より前のレコードを削除
        /// </summary>
        /// <param name="periodDate">削除対象期日</param>
        private bool deleteScheduleChangeList(DateTime periodDate)
        {
            DebugBegan();

            bool isDeleteFlag = false;

            // The whole list is read into a DataSet and only the first table is examined. A row
            // goes only when both its ScheduleDateTime and ChangeDateTime are earlier than
            // periodDate.
            var tempDataSet = new DataSet();

            string tergetFilePath = Path.Combine(this._NeoCommon.ApplicationPath
                                                        , "Settings"
                                                        , "Schedule"
                                                        , Statements.FileNameScheduleChangeList);
            if (!File.Exists(tergetFilePath))
            {
                return true;
            }

            using (var tempStreamReader = new StreamReader(tergetFilePath, System.Text.Encoding.UTF8))
            {
                tempDataSet.ReadXml(tempStreamReader);
            }

            if (tempDataSet.Tables.Count > 0)
            {
                DataTable tempDataTable = tempDataSet.Tables[0];

                int rowMaxCount = tempDataTable.Rows.Count;
                for (int i = 0; i < rowMaxCount; i++)
                {
                    DataRow tempDataRow = tempDataTable.Rows[i];
                    if(
                        Common.TryParseDateTime(Common.TryParseString(tempDataRow["ScheduleDateTime"])) < periodDate
                    && Common.TryParseDateTime(Common.TryParseString(tempDataRow["ChangeDateTime"])) < periodDate
                        )
                    {
                        try
                        {
                            tempDataRow.Delete();
                            isDeleteFlag = true;
                            continue;
                        }
                        catch
                        {
                            continue;
                        }
                        finally
                        {
                            // finally runs after both the success continue and the catch continue.
                            // Every matched row thus moves the index back by one and lowers the
                            // bound by one.
                            rowMaxCount--;
                            i--;
                        }

                    }
                }
            }

            // The file is rewritten only when at least one row was deleted. It gets
            // Statements.XmlHeaderScheduleChangeList and a newline first, then the XML of the
            // DataSet, replacing the old content.
            if (isDeleteFlag)
            {
                using (var tempStreamWriter = new StreamWriter(tergetFilePath, false, System.Text.Encoding.UTF8))
                {
                    tempStreamWriter.Write(string.Format("{0}{1}", Statements.XmlHeaderScheduleChangeList, Environment.NewLine));
                    tempDataSet.WriteXml(tempStreamWriter);
                }
            }

            bool returnValue = true;
            tempDataSet.Dispose();
            return returnValue;
        }

        /*==========================================================================
        * 
        * 関数名 ： deleteTraceLog
        * 概  要 ： Traceログを削除
        * 引  数 ： int logStoragePeriod 指定保存期日
        * 戻り値 ： true：成功　false：エラー
        * 
        * =========================================================================*/
        private bool deleteTraceLog(int logStoragePeriod)
        {
            // The int cutoff is split into four digits of year, two of month and two of day, so it
            // must have exactly eight digits. A shorter value makes Substring throw, and the
            // exception escapes to rolling. Trace files are judged by creation time against
            // midnight of that day, not by name.
            string year = logStoragePeriod.ToString().Substring(0, 4);
            string mouse = logStoragePeriod.ToString().Substring(4, 2);
            string day = logStoragePeriod.ToString().Substring(6, 2);
            DateTime periodDate = Common.TryParseDateTime(string.Format("{0}/{1}/{2} ", year, mouse, day) + "0:00:00.000");

            string tergetFolderPath = Path.Combine(this._NeoCommon.ApplicationPath, "Trace");
            if (!Directory.Exists(tergetFolderPath))
            {
                return true;
            }

            string[] fileNameList = Directory.GetFiles(tergetFolderPath);
            foreach (string fileName in fileNameList)
            {
                var tempFileInfo = new FileInfo(fileName);

                //隠しファイルおよびシステムファイル以外のとき
                if ((tempFileInfo.Attributes & FileAttributes.Hidden) == 0 && (tempFileInfo.Attributes & FileAttributes.System) == 0)
                {
                    if (tempFileInfo.CreationTime < periodDate)
                    {
                        try
                        {
                            tempFileInfo.Delete();
                        }
                        catch
                        {
                        }
                    }
                }
            }

            return true;
        }

        /// <summary>
        /// AFPの状況ファイルを削除
        /// </summary>
        /// <param name="logStoragePeriod">削除日時</param>
        /// <returns>処理結果フラグ</returns>
        private bool deleteAfpStatus(int logStoragePeriod)
        {
            //年月日を結合し、日付型に変換
            var builder = new StringBuilder();
            // Same eight-digit split as deleteTraceLog into midnight of the cutoff day.
            // Data\Afp\Status files created before it are deleted, hidden and system files are
            // kept, and failed deletes are ignored.
            builder.Append(logStoragePeriod.ToString().Substring(0, 4)).Append("/");
            builder.Append(logStoragePeriod.ToString().Substring(4, 2)).Append("/");
            builder.Append(logStoragePeriod.ToString().Substring(6, 2)).Append(" ").Append("0:00:00.000");
            DateTime periodDate = Common.TryParseDateTime(builder.ToString());

            //対象フォルダが存在しない場合は何もしない
            string tergetFolderPath = Path.Combine(this._NeoCommon.ApplicationPath, "Data", "Afp", "Status");
            if (!Directory.Exists(tergetFolderPath))
            {
                return true;
            }

            //対象フォルダ配下のファイルに対し、削除条件を満たす場合は削除
            foreach (var fileName in Directory.GetFiles(tergetFolderPath))
            {
                var tempFileInfo = new FileInfo(fileName);
                if ((tempFileInfo.Attributes & FileAttributes.Hidden) == 0 && (tempFileInfo.Attributes & FileAttributes.System) == 0)
                {
                    if (tempFileInfo.CreationTime < periodDate)
                    {
                        try
                        {
                            tempFileInfo.Delete();
                        }
                        catch
                        {
                        }
                    }
                }
            }

            return true;
        }

        /// <summary>
        /// AFPの実行履歴ファイルから指定日付より前のレコードを削除
        /// </summary>
        /// <param name="logStoragePeriod">削除日付</param>
        /// <returns>処理結果フラグ</returns>
        private bool deleteAfpHistory(int logStoragePeriod)
        {
            //年月日を結合し、日付型に変換
            var builder = new StringBuilder();
            builder.Append(logStoragePeriod.ToString().Substring(0, 4)).Append("/");
            builder.Append(logStoragePeriod.ToString().Substring(4, 2)).Append("/");
            builder.Append(logStoragePeriod.ToString().Substring(6, 2)).Append(" ").Append("0:00:00.000");
            // Midnight of the cutoff day, built the same way as in deleteAfpStatus.
            DateTime logStoragePeriodDate = Common.TryParseDateTime(builder.ToString());
            //対象ファイルが存在しない場合は何もしない
            string tergetFilePath = Path.Combine(this._NeoCommon.ApplicationPath, "History", "Afp", "ResultHistory.xml");
            if (!File.Exists(tergetFilePath))
            {
                return true;
            }

            var blnReturn = false;

            try
            {
                // Executions are kept when EndDateTime parses to a value on or after the cutoff.
                // They are written back sorted by EndDateTime and then StartDateTime, both
                // compared as strings. Any exception is written to the debug log and gives false.
                IEnumerable<XElement> dataset;

                //対象ファイルを開き、<Execution>タグの一覧を取得
                using (var fileStream = new FileStream(tergetFilePath, FileMode.Open, FileAccess.ReadWrite, FileShare.Read))
                {
                    using (var streamReader = new StreamReader(fileStream, System.Text.Encoding.UTF8))
                    {
                        // XElement.Load reads the whole document into memory. The Execution
                        // elements therefore stay usable after the stream closes, and Save can
                        // rewrite the same path.
                        dataset = XElement.Load(streamReader).Elements("Execution");
                    }
                }

                //終了時刻、開始時刻の順でソートし、終了時刻が指定日時以降のデータを対象とする
                var recordSet = from data in dataset
                                .OrderBy(data => (string)data.Attribute("EndDateTime"))
                                .ThenBy(data => (string)data.Attribute("StartDateTime"))
                                where Common.TryParseDateTime((string)data.Attribute("EndDateTime")) >= logStoragePeriodDate
                                select data;

                //ルートタグを作成し、ドキュメント作成
                var document = new XDocument(
                            new XDeclaration("1.0", "utf-8", "yes"));
                // recordSet is a deferred query, evaluated again by Count and by Add. When nothing
                // is kept, the root gets a newline as text so it is saved as an open and close tag
                // pair rather than a self-closing element. Both branches take the Version
                // attribute from Common.GetAfpResultHistoryVersion.
                XElement mainData = null;
                // レコードが存在しない場合は、ルートタグのみのドキュメントを作成
                if (recordSet.Count() == 0)
                {
                    mainData = new XElement("ApplicationFlows",
                                new XAttribute("Version", Common.GetAfpResultHistoryVersion()),
                                Environment.NewLine);
                }
                else
                {
                    mainData = new XElement("ApplicationFlows",
                                new XAttribute("Version", Common.GetAfpResultHistoryVersion()));
                }


                //ルートタグに前ステップで抽出したタグを追加
                mainData.Add(recordSet);

                //ドキュメントに作成したタグを追加
                document.Add(mainData);

                //削除内容を反映したドキュメントを対象ファイルに保存
                document.Save(tergetFilePath);

                blnReturn = true;
            }
            catch (Exception ex)
            {
                DebugException(ex);
            }

            return blnReturn;
        }

        /*==========================================================================
        * 
        * 関数名 ： deleteZgnClientCycleFile
        * 概  要 ： ZGN/Client/Cycleのファイルを削除
        * 引 数 ： logStoragePeriod：保存期間
        * 戻値 ：
        * 
        * =========================================================================*/
        private bool deleteZgnClientCycleFile(long logStoragePeriod)
        {
            string tergetFolderPath = Path.Combine(this._NeoCommon.ApplicationPath
                                                        , Path.Combine(
                                                                        "Data"
                                                                        , Path.Combine("ZGN"
                                                                                        , Path.Combine("Client", "Cycle")
                                                        )));
            if (!Directory.Exists(tergetFolderPath))
            {
                return true;
            }

            string[] fileNameList = Directory.GetFiles(tergetFolderPath, "*.xml");
            foreach (string fileName in fileNameList)
            {
                var tempFileInfo = new FileInfo(fileName);

                //隠しファイルおよびシステムファイル以外のとき
                if ((tempFileInfo.Attributes & FileAttributes.Hidden) == 0 && (tempFileInfo.Attributes & FileAttributes.System) == 0)
                {
                    // The first eight characters of the file name are compared with the
                    // eight-digit cutoff. A name shorter than eight characters makes Substring
                    // throw; that exception is not caught here and reaches the catch in rolling.
                    if (Common.TryParseInt(tempFileInfo.Name.Substring(0, 8)) < logStoragePeriod)
                    {
                        try
                        {
                            tempFileInfo.Delete();
                        }
                        catch
                        {
                        }
                    }
                }
            }

            return true;
        }

        /*==========================================================================
        * 
        * 関数名 ： deleteZgnClientStatusFile
        * 概  要 ： ZGN/Client/Statusのファイルを削除
        * 引  数 ： long logStoragePeriod 指定保存期日
        * 戻り値 ： なし
        * 
        * =========================================================================*/
        private bool deleteZgnClientStatusFile(long logStoragePeriod)
        {
            DebugBegan();

            // Same eight-digit split into midnight as deleteTraceLog. It is applied by creation
            // time to the .xml files of Data\ZGN\Client\Status.
            string year = logStoragePeriod.ToString().Substring(0, 4);
            string mouse = logStoragePeriod.ToString().Substring(4, 2);
            string day = logStoragePeriod.ToString().Substring(6, 2);
            DateTime periodDate = Common.TryParseDateTime(string.Format("{0}/{1}/{2} ", year, mouse, day) + "0:00:00.000");

            string tergetFolderPath = Path.Combine(this._NeoCommon.ApplicationPath
                                                        , Path.Combine(
                                                                        "Data"
                                                                        , Path.Combine("ZGN"
                                                                                            , Path.Combine("Client", "Status")
                                                        )));
            if (!Directory.Exists(tergetFolderPath))
            {
                return true;
            }

            string[] fileNameList = Directory.GetFiles(tergetFolderPath, "*.xml");
            foreach (string fileName in fileNameList)
            {
                var tempFileInfo = new FileInfo(fileName);

                //隠しファイルおよびシステムファイル以外のとき
                if ((tempFileInfo.Attributes & FileAttributes.Hidden) == 0 && (tempFileInfo.Attributes & FileAttributes.System) == 0)
                {
                    if (tempFileInfo.CreationTime < periodDate)
                    {
                        try
                        {
                            tempFileInfo.Delete();
                        }
                        catch
                        {
                        }
                    }
                }
            }

            return true;
        }

        /*==========================================================================
         * 
         * 関数名 ： eventAppend
         * 概  要 ： イベントログへログ出力
         * 
         * 引  数 ： string fixedMessage 固定メッセージ
         * ： string variableMessage 可変メッセージ
         * ： string guidance ガイダンス
         * ： string machineName 出力マシン名
         * ： string logType ログタイプ
         * 戻り値 ： true：成功　false：エラー
         * 
         * =============================================================================*/
        private bool eventAppend(string fixedMessage, string variableMessage, string guidance, string machineName, string logType, StarterType starter, string scheduleDatetime)
        {
            bool isReturn = false;
            StringBuilder logEventMessage = new StringBuilder();

            // Each line is a label, a colon, tabs and a value. The RelationID line carries the
            // formatted record timestamp, not the RelationID property, and the LogID line carries
            // the operation or execute ID.
            if (logType.Equals(Statements.LogTypeOperation))
            {
                logEventMessage.Append("RelationID").Append(":\t\t").Append(string.Format(Statements.FormatDateTime, this._OperationDatetime, this._OperationDatetime.Millisecond)).Append(Environment.NewLine);
                logEventMessage.Append("LogID").Append(":\t\t\t").Append(this.OperationID).Append(Environment.NewLine);
            }
            else
            {
                logEventMessage.Append("RelationID").Append(":\t\t").Append(string.Format(Statements.FormatDateTime, this._ExecuteDateTime, this._ExecuteDateTime.Millisecond)).Append(Environment.NewLine);
                logEventMessage.Append("LogID").Append(":\t\t\t").Append(this.ExecuteID).Append(Environment.NewLine);
                logEventMessage.Append("Transaction").Append(":\t\t").Append(this._ExecuteTransaction.ToString()).Append(Environment.NewLine);

                // For execute records, the continuous-receive attribute becomes
                // Statements.AttributeReceive with the parent or child word. Non writes the label
                // with an empty value.
                switch (this._ExecuteAttribute)
                {
                    case ExecuteAttributeType.ContinuousRecieveParent:
                        logEventMessage.Append(Statements.AttributeReceive).Append(":\t").Append(Statements.AttributeParent).Append(Environment.NewLine);
                        break;
                    case ExecuteAttributeType.ContinuousRecieveChild:
                        logEventMessage.Append(Statements.AttributeReceive).Append(":\t").Append(Statements.AttributeChild).Append(Environment.NewLine);
                        break;
                    default:
                        logEventMessage.Append(Statements.AttributeReceive).Append(":\t").Append(string.Empty).Append(Environment.NewLine);
                        break;
                }
            }

            // Fixed and variable messages are joined without a separator, as in the XML Message
            // element.
            logEventMessage.Append("Message").Append(":\t\t\t").Append(fixedMessage).Append(variableMessage).Append(Environment.NewLine);
            logEventMessage.Append("Guidance").Append(":\t\t").Append(guidance).Append(Environment.NewLine);

            if (logType.Equals(Statements.LogTypeExecute))
            {
                logEventMessage.Append("Extend1").Append(":\t\t\t").Append(this._ExecuteExtend1).Append(Environment.NewLine);
                logEventMessage.Append("Extend2").Append(":\t\t\t").Append(this._ExecuteExtend2).Append(Environment.NewLine);
            }
            logEventMessage.Append("ScheduleDateTime").Append(":\t").Append(scheduleDatetime).Append(Environment.NewLine);
            logEventMessage.Append("Starter").Append(":\t\t\t").Append(starter.ToString()).Append(Environment.NewLine);

            // These five lines use the raw property values, while xmlAppend escapes the same
            // values for XML.
            logEventMessage.Append("Protocol").Append(":\t\t\t").Append(this._Protocol).Append(Environment.NewLine);
            logEventMessage.Append("User").Append(":\t\t\t").Append(this._UserName).Append(Environment.NewLine);
            logEventMessage.Append("SendOrReceive").Append(":\t\t\t").Append(this._SendOrReceive).Append(Environment.NewLine);
            logEventMessage.Append("File").Append(":\t\t\t").Append(this._FileName).Append(Environment.NewLine);
            logEventMessage.Append("Flow").Append(":\t\t\t").Append(this._FlowName).Append(Environment.NewLine);
            

            string strLogEventMessage = logEventMessage.ToString();

            try
            {
                using (EventLog eventLog = new EventLog())
                {
                    eventLog.MachineName = machineName;
                    eventLog.Log = Logging._NeoName;
                    // Overwrites the shared MessageID to fetch the text used in the source name
                    // for this log type. The callers have already read their message, guidance and
                    // variable texts, so only later lookups see this change.
                    this._NeoCommon.MessageID = logType.Equals(Statements.LogTypeOperation) ? "10201959" : "10201960";
                    eventLog.Source = string.Format("{0} {1}", Logging._NeoName, this._NeoCommon.GetFixedMessage());
                    // A missing source is registered on the target machine under the log named
                    // _NeoName, which normally needs administrator rights. Any failure here or in
                    // WriteEntry is shown as a warning box and written to the debug log, and the
                    // method returns false.
                    if (!EventLog.SourceExists(eventLog.Source))
                    {
                        EventSourceCreationData sourceData = new EventSourceCreationData(eventLog.Source, eventLog.Log);
                        sourceData.MachineName = eventLog.MachineName;
                        EventLog.CreateEventSource(sourceData);
                    }

                    if (logType.Equals(Statements.LogTypeOperation))
                    {
                        // Fatal has no event type of its own and is written as Error, and Cancel
                        // becomes Warning. A status outside the listed values writes no entry but
                        // still returns true.
                        switch (this._OperationStatus)
                        {
                            case OperationStatusType.Info: eventLog.WriteEntry(strLogEventMessage, EventLogEntryType.Information); break;
                            case OperationStatusType.Warn: eventLog.WriteEntry(strLogEventMessage, EventLogEntryType.Warning); break;
                            case OperationStatusType.Error: eventLog.WriteEntry(strLogEventMessage, EventLogEntryType.Error); break;
                            case OperationStatusType.Fatal: eventLog.WriteEntry(strLogEventMessage, EventLogEntryType.Error); break;
                        }
                    }
                    else
                    {
                        switch (this._ExecuteStatus)
                        {
                            case ExecuteStatusType.Success: eventLog.WriteEntry(strLogEventMessage, EventLogEntryType.Information); break;
                            case ExecuteStatusType.Cancel: eventLog.WriteEntry(strLogEventMessage, EventLogEntryType.Warning); break;
                            case ExecuteStatusType.Failure: eventLog.WriteEntry(strLogEventMessage, EventLogEntryType.Error); break;
                        }
                    }
                }

                isReturn = true;
            }
            catch (Exception ex)
            {
                Common.ShowMessageWarn(ex.Message, Logging._NeoName);
                Logging.DebugException(ex);
            }

            return isReturn;
        }

        /*==========================================================================
         * 
         * 関数名 ： getRootAbsolutePath
         * 概  要 ： プロジェクトのあるフォルダをrootとした絶対パスを取得
         * 引  数 ： なし
         * 戻り値 ： 絶対パス
         * 
         * =============================================================================*/
        private static string getRootAbsolutePath()
        {
            // Folder of the assembly that contains this class. removeExpiredData uses it, while
            // the other cleanup steps use _NeoCommon.ApplicationPath.
            return Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
        }

        private bool isAdmin()
        {
            // Checks the current Windows identity against the BUILTIN\Administrators group. Under
            // UAC, a filtered token reports false until the process runs elevated.
            return new WindowsPrincipal(WindowsIdentity.GetCurrent()).IsInRole("BUILTIN\\Administrators");
        }

        /// <summary>
        /// メッセージ文字列を成型します
        /// </summary>
        /// <param name="targetMessage">メッセージ文字列(null不可)</param>
        /// <returns>整形後のメッセージ文字列</returns>
        private string joinMessage(string targetMessage)
        {
            // Example: "abc" gives ":abc", while null or empty gives an empty string. The result
            // can thus be appended after other text without a dangling colon.
            var messageBuilder = new StringBuilder();

            if (!string.IsNullOrEmpty(targetMessage))
            {
                messageBuilder.Append(":").Append(targetMessage);
            }
            return messageBuilder.ToString();
        }

        /// <summary>
        /// 指定したフォルダ以下のファイルとフォルダを削除します.
        /// </summary>
        /// <param name="info">削除を行うフォルダ </param>
        /// <param name="expiration">削除を行う時刻</param>
        private static void removeFiles(DirectoryInfo info, DateTime expiration)
        {
            DebugBegan();
            try
            {
                // Subfolders are handled first, depth first. Nested files are judged before this
                // level's path is written to the debug log and its own files are checked.
                foreach (var di in info.GetDirectories())
                {
                    //再帰的に見る
                    removeFiles(di, expiration);

                    var currentDirectoryInfo = new DirectoryInfo(di.FullName);
                    if (currentDirectoryInfo.GetFiles().Length == 0)
                    {
                        try
                        {
                            info.Delete(false);
                        }
                        catch
                        {
                            //ディレクトリが空でない場合はフォルダ削除しない
                        }
                    }
                }

                Debug(string.Format("'{0}'", info.FullName));

                foreach (var fileInfo in info.GetFiles())
                {
                    DateTime currentTime = DateTime.MaxValue;
                    var timestamp = string.Empty;

                    try
                    {
                        // The timestamp is read from the first 17 characters of the name as year,
                        // month, day, hour, minute, second and milliseconds. A shorter name throws
                        // in Substring and is skipped, so only files with a timestamped name can
                        // be deleted.
                        timestamp = string.Format("{0}/{1}/{2} {3}:{4}:{5}.{6}",
                            fileInfo.Name.Substring(0, 4),
                            fileInfo.Name.Substring(4, 2),
                            fileInfo.Name.Substring(6, 2),
                            fileInfo.Name.Substring(8, 2),
                            fileInfo.Name.Substring(10, 2),
                            fileInfo.Name.Substring(12, 2),
                            fileInfo.Name.Substring(14, 3)
                        );
                    }
                    catch
                    {
                        continue;
                    }

                    // Parsing follows the current culture. A composed text that does not parse
                    // leaves the file in place.
                    if (!DateTime.TryParse(timestamp, out currentTime))
                    {
                        continue;
                    }

                    if (currentTime < expiration)
                    {
                        try
                        {
                            fileInfo.Delete();
                        }
                        catch
                        {
                            //削除できないファイル…ファイルが開かれている
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            DebugFinishing();
        }

        /*==========================================================================
        * 
        * 関数名 ： removeExpiredData
        * 概  要 ： 保存期間以前のデータを削除します。
        * 引  数 ： long logStoragePeriod 指定保存期日
        * 戻り値 ： なし
        * 
        * =========================================================================*/
        private static void removeExpiredData(long logStoragePeriod)
        {
            DebugBegan();

            // Receives the eight-digit cutoff that rolling passes as an int. It is split into
            // midnight of that day for the Afp and JX passes through removeFiles.
            string year = logStoragePeriod.ToString().Substring(0, 4);
            string mouse = logStoragePeriod.ToString().Substring(4, 2);
            string day = logStoragePeriod.ToString().Substring(6, 2);
            DateTime periodDate = Common.TryParseDateTime(string.Format("{0}/{1}/{2} ", year, mouse, day) + "0:00:00.000");

            //保存期間前のデータを削除する
            //JX共通データ
            try
            {
                // Each .xml file in Data\JX goes through Read, Arrange and Write by base name, in
                // that order, with one LoggingReceiveInformation instance reused across files. A
                // failing file is skipped and the next one is tried.
                var jxTargetFolderInfo = new DirectoryInfo(string.Format(@"{0}\Data\JX", getRootAbsolutePath()));
                if (jxTargetFolderInfo.Exists)
                {
                    FileInfo[] jxFileInfo = jxTargetFolderInfo.GetFiles("*.xml");

                    if (jxFileInfo.Count() > 0)
                    {
                        var receiveInfo = new LoggingReceiveInformation();
                        string targetFileName = string.Empty;
                        foreach (var fileInfo in jxFileInfo)
                        {
                            try
                            {
                                targetFileName = Path.GetFileNameWithoutExtension(fileInfo.FullName);
                                receiveInfo.Read(targetFileName, jxTargetFolderInfo.ToString());
                                receiveInfo.Arrange();
                                receiveInfo.Write(targetFileName, jxTargetFolderInfo.ToString());
                            }
                            catch
                            {
                                continue;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }

            //ZGN共通データ
            try
            {
                // Same per-file Read, Arrange and Write pass for the .xml files of Data\ZGN.
                var zgnTargetFolderInfo = new DirectoryInfo(string.Format(@"{0}\Data\ZGN", getRootAbsolutePath()));
                if (zgnTargetFolderInfo.Exists)
                {
                    FileInfo[] zgnFileInfo = zgnTargetFolderInfo.GetFiles("*.xml");

                    if (zgnFileInfo.Count() > 0)
                    {
                        var receiveInfo = new LoggingReceiveInformation();
                        string targetFileName = string.Empty;
                        foreach (var fileInfo in zgnFileInfo)
                        {
                            try
                            {
                                targetFileName = Path.GetFileNameWithoutExtension(fileInfo.FullName);
                                receiveInfo.Read(targetFileName, zgnTargetFolderInfo.ToString());
                                receiveInfo.Arrange();
                                receiveInfo.Write(targetFileName, zgnTargetFolderInfo.ToString());
                            }
                            catch
                            {
                                continue;
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }

            //AFP
            try
            {
                // Data\Afp and then Data\JX are pruned through removeFiles by the timestamp in
                // each file name. The JX files rewritten above are checked by age here afterwards.
                var dirInfo = new DirectoryInfo(string.Format(@"{0}\Data\Afp", getRootAbsolutePath()));
                if (dirInfo.Exists)
                {
                    removeFiles(dirInfo, periodDate);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }

            //JX
            try
            {
                var dirInfo = new DirectoryInfo(string.Format(@"{0}\Data\JX", getRootAbsolutePath()));
                if (dirInfo.Exists)
                {
                    removeFiles(dirInfo, periodDate);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /*==========================================================================
         * 
         * 関数名 ： restartApplication
         * 概  要 ： 管理者権限で起動する設定にして、
         *           アプリケーションを再起動します。
         * 引  数 ： なし
         * 戻り値 ： なし
         * 
         * =============================================================================*/
        private void restartApplication()
        {
            // Relaunches the current executable with the runas verb, which asks the shell to start
            // it elevated. UseShellExecute must be true for a verb to apply.
            ProcessStartInfo procInfo = new ProcessStartInfo();
            procInfo.UseShellExecute = true;
            procInfo.WorkingDirectory = Environment.CurrentDirectory;
            procInfo.FileName = Application.ExecutablePath;
            procInfo.Verb = "runas";
            try
            {
                // If the start fails, for example when the elevation prompt is declined, the error
                // goes to the debug log and this process keeps running. Only after a successful
                // start does Application.Exit close the current one.
                Process.Start(procInfo);
            }
            catch (Exception ex)
            {
                DebugException(ex);
                return;
            }

            Application.Exit();
        }
        
        /*==========================================================================
         * 
         * 関数名 ： rolling
         * 概  要 ： 日別ログファイル作成および保存期間外データの削除処理
         * 
         * 引  数 ： string targetFolder ログファイルを格納するフォルダパス
         *            string logType ログタイプ
         * 戻り値 ： true：成功　false：エラー
         * 
         * =============================================================================*/
        private bool rolling(string targetFolder, string logType)
        {
            bool isReturn = false;
            try
            {
                //削除処理を行うかどうか
                bool isRollingChanged = false;

                DateTime now = DateTime.Now;
                // Today's file name comes from the current time formatted with
                // Statements.FormatFileName, plus .xml. It is stored on the instance, so xmlAppend
                // writes into the file chosen here, and the first call after midnight moves to the
                // new day's file.
                this._NowFileName = now.ToString(Statements.FormatFileName) + ".xml";

                //////// operationdate変化待機 ////////
                if (!this._OperationDate.ToString("d").Equals(now.ToString("d")))
                {
                    // Reached when the short date of the stored operation date differs from
                    // today's. The date is kept in memory, written back to the OperationDate
                    // setting, and cleanup is requested. Each instance keeps its own date, so each
                    // one runs this once on the first write of a new day.
                    this._OperationDate = now;
                    var pairs = new Dictionary<string, string>();
                    pairs.Add(SystemSettings.OperationDate, now.ToString("d"));
                    this._NeoCommon.SetSetting(pairs);
                    isRollingChanged =  true;
                }

                // Creates the empty file only when it does not exist, so records already written
                // today are kept.
                if (!File.Exists(Path.Combine(targetFolder, this._NowFileName)))
                {
                    this.createXMLFile(Path.Combine(targetFolder, this._NowFileName), logType);

                }

                // The period is read before and after the settings document is reloaded. A
                // different value means the setting changed since the last load, and that also
                // triggers cleanup.
                int logStoragePeriod = Common.TryParseInt(Common.GetSystemSettings(SystemSettings.LogStoragePeriod));   // ログ保存期間の初期値を設定する

                //////// LogStoragePeriod変化待機 ////////
                this._NeoCommon.GetSystemSettingsDocument();    // システム環境設定を再度読み込む
                this._LogStoragePeriod = Common.TryParseInt(Common.GetSystemSettings(SystemSettings.LogStoragePeriod));

                if (logStoragePeriod != this._LogStoragePeriod)
                {
                    isRollingChanged = true;
                }

                if (isRollingChanged)
                {
                    // The cutoff is now minus (period − 1) days. Example: period 7 gives today
                    // minus 6 days, so today and the six days before it are kept and anything
                    // dated earlier is removed. Period 0 gives tomorrow, so everything dated today
                    // or earlier qualifies.
                    DateTime logStoragePeriodDate = now.AddDays((this._LogStoragePeriod - 1) * -1);
                    // From the same date come an int of the FormatFileName text, used for name and
                    // creation-time checks, and a long with 000000 appended, used for the 14-digit
                    // folder names.
                    int logStoragePeriodInt = Common.TryParseInt(logStoragePeriodDate.ToString(Statements.FormatFileName));
                    long logStoragePeriodLong = Common.TryParseInt64(logStoragePeriodDate.ToString(Statements.FormatFileName) + "000000");

                    // The steps run in this order inside one try. An exception in any step skips
                    // the rest, goes to the debug log through the catch below, and makes rolling
                    // return false.
                    this.deleteOperationOrExecute(Path.Combine(this._NeoCommon.ApplicationPath, this._OutputOperationLogFolder)
                                                    , logStoragePeriodInt);
                    this.deleteOperationOrExecute(Path.Combine(this._NeoCommon.ApplicationPath, this._OutputExecuteLogFolder)
                                                    , logStoragePeriodInt);
                    this.deleteDebugLog(logStoragePeriodInt);
                    this.deleteTraceLog(logStoragePeriodInt);

                    this.deleteAnyLog(logStoragePeriodLong);
                    this.deleteAnyData(logStoragePeriodLong);

                    removeExpiredData(logStoragePeriodInt);
                    this.deleteAfpStatus(logStoragePeriodInt);
                    this.deleteAfpHistory(logStoragePeriodInt);
                    this.deleteScheduleChangeList(Common.TryParseDateTime(string.Format("{0} {1}", logStoragePeriodDate.ToString("yyyy/MM/dd"), "00:00:00")));
                    this.deleteFileMonitorBackupFolder(logStoragePeriodLong);
                    this.deleteZgnClientCycleFile(logStoragePeriodInt);
                }

                isReturn = true;
            }
            catch (Exception ex)
            {
                DebugException(ex);
            }

            return isReturn;
        }

        /*==========================================================================
         * 
         * 関数名 ： xmlAppend
         * 概  要 ： ログファイルにメッセージを出力します。
         * 
         * 引  数 ： string fixedMessage 固定メッセージ
         *            string variableMessage 可変メッセージ
         *            string guidance ガイダンス
         *            string logType ログタイプ
         * 戻り値 ： true：成功　false：エラー
         * 
         * =============================================================================*/
        private bool xmlAppend(string fixedMessage, string variableMessage, string guidance, string logType, StarterType starter, string scheduleDatetime)
        {
            bool isReturn = false;
            if (logType.Equals(Statements.LogTypeOperation))
            {
                // The record time text uses the same FormatDateTime, with milliseconds as a second
                // argument, as createRelationID and eventAppend.
                this._LogDateTime = string.Format(Statements.FormatDateTime, this._OperationDatetime, this._OperationDatetime.Millisecond);
            }
            else
            {
                this._LogDateTime = string.Format(Statements.FormatDateTime, this._ExecuteDateTime, this._ExecuteDateTime.Millisecond);
            }
            
            // The path comes from fields set by the append method and by rolling, so xmlAppend
            // must run after rolling within the same call.
            string targetFilePath = logType.Equals(Statements.LogTypeOperation) ? Path.Combine(this._OperationLogPath, this._NowFileName) : Path.Combine(this._ExecuteLogPath, this._NowFileName);
            var strMessage = new StringBuilder();

            // A successful write breaks out before the sleep. Every failed attempt sleeps 500 ms,
            // including the last one, before the loop ends.
            for (int i = 0; i < RETRY_COUNT_OTHER_PROCESS_USING; i++)
            {
                try
                {
                    //他プロセスからは読み取りのみ許可してファイルを開く
                    using (FileStream outputStream = new FileStream(targetFilePath, FileMode.OpenOrCreate, FileAccess.ReadWrite, FileShare.Read))
                    {
                        //テキストファイルに書込む
                        using (StreamReader read_sr = new StreamReader(outputStream, System.Text.Encoding.UTF8))
                        {
                            // The whole existing file is read into memory. Because of
                            // OpenOrCreate, a file deleted since rolling ran is recreated empty
                            // here, and a header is then inserted below.
                            var tempString = new StringBuilder();
                            tempString.Append(read_sr.ReadToEnd());

                            // Only the declaration and the opening tag up to Version=" are
                            // searched for, so a file whose root carries any version still counts
                            // as having a header.
                            var tempStringbuilder = new StringBuilder();
                            tempStringbuilder.Append(Statements.XmlHeaderLog).Append(Environment.NewLine);
                            tempStringbuilder.Append("<").Append(logType).Append(" Version=\"");

                            //ログに初期化ヘッダが書き込まれていない場合
                            if (tempString.ToString().IndexOf(tempStringbuilder.ToString()) == -1)
                            {
                                tempString.Insert(0, createXMLHeader(logType) + Environment.NewLine);
                            }

                            // 末尾の「</xxxxxx>」タグを削除する
                            strMessage.Append(tempString.Replace("</" + logType + ">" + Environment.NewLine, "").ToString());

                            // 現在のストリーム位置を先頭に設定
                            outputStream.Seek(0, SeekOrigin.Begin);

                            // After the seek, the entire text is written back from offset 0 with
                            // the new record and a closing tag added. The new text is longer than
                            // what was read, so no old bytes remain past its end and no truncation
                            // is needed.
                            using (StreamWriter streamWriter = new StreamWriter(outputStream, System.Text.Encoding.UTF8))
                            {
                                if (logType.Equals(Statements.LogTypeOperation))
                                {
                                    strMessage.Append("\t<Log>").Append(Environment.NewLine);
                                    strMessage.Append("\t\t<").Append("LogDateTime").Append(">").Append(this._LogDateTime).Append("</").Append("LogDateTime").Append(">").Append(Environment.NewLine);
                                    strMessage.Append("\t\t<").Append("LogID").Append(">").Append(this._OperationID).Append("</").Append("LogID").Append(">").Append(Environment.NewLine);
                                    strMessage.Append("\t\t<").Append("Status").Append(">").Append(statusName(this._OperationStatus)).Append("</").Append("Status").Append(">").Append(Environment.NewLine);
                                    // Only Message, Guidance and, for execute records, Extend1 and
                                    // Extend2 are wrapped in CDATA. IDs go into the XML without
                                    // escaping, while protocol, user, send/receive, file and flow
                                    // names are escaped as element text.
                                    strMessage.Append("\t\t<").Append("Message").Append(">").Append("<![CDATA[").Append(this._DebugMessage).Append(fixedMessage).Append(variableMessage).Append("]]></").Append("Message").Append(">").Append(Environment.NewLine);
                                    strMessage.Append("\t\t<").Append("Guidance").Append(">").Append("<![CDATA[").Append(guidance).Append("]]></").Append("Guidance").Append(">").Append(Environment.NewLine);
                                }
                                else
                                {
                                    // Execute records carry the attribute on the Log element and
                                    // add Transaction, ReExecute as lower-case true or false, and
                                    // the two Extend values.
                                    strMessage.Append("\t<Log Attribute=\"").Append(this._ExecuteAttribute.ToString()).Append("\"").Append(">").Append(Environment.NewLine);
                                    strMessage.Append("\t\t<").Append("LogDateTime").Append(">").Append(this._LogDateTime).Append("</").Append("LogDateTime").Append(">").Append(Environment.NewLine);
                                    strMessage.Append("\t\t<").Append("LogID").Append(">").Append(this._ExecuteID).Append("</").Append("LogID").Append(">").Append(Environment.NewLine);
                                    strMessage.Append("\t\t<").Append("Status").Append(">").Append(this._ExecuteStatus.ToString()).Append("</").Append("Status").Append(">").Append(Environment.NewLine);
                                    strMessage.Append("\t\t<").Append("Transaction").Append(">").Append(this._ExecuteTransaction.ToString()).Append("</").Append("Transaction").Append(">").Append(Environment.NewLine);
                                    strMessage.Append("\t\t<").Append("ReExecute").Append(">").Append(this._ExecuteReExecute.ToString().ToLower()).Append("</").Append("ReExecute").Append(">").Append(Environment.NewLine);
                                    strMessage.Append("\t\t<").Append("Message").Append(">").Append("<![CDATA[").Append(fixedMessage + variableMessage).Append("]]></").Append("Message").Append(">").Append(Environment.NewLine);
                                    strMessage.Append("\t\t<").Append("Guidance").Append(">").Append("<![CDATA[").Append(guidance).Append("]]></").Append("Guidance").Append(">").Append(Environment.NewLine);
                                    strMessage.Append("\t\t<").Append("Extend1").Append(">").Append("<![CDATA[").Append(this._ExecuteExtend1).Append("]]></").Append("Extend1").Append(">").Append(Environment.NewLine);
                                    strMessage.Append("\t\t<").Append("Extend2").Append(">").Append("<![CDATA[").Append(this._ExecuteExtend2).Append("]]></").Append("Extend2").Append(">").Append(Environment.NewLine);
                                }

                                // RelationID, ScheduleDateTime and Starter are written for both
                                // record kinds. For execute records, RelationID is empty unless a
                                // caller has set it.
                                strMessage.Append("\t\t<").Append("RelationID").Append(">").Append(this._RelationID).Append("</").Append("RelationID").Append(">").Append(Environment.NewLine);
                                strMessage.Append("\t\t<").Append("ScheduleDateTime").Append(">").Append(scheduleDatetime).Append("</").Append("ScheduleDateTime").Append(">").Append(Environment.NewLine);
                                strMessage.Append("\t\t<").Append("Starter").Append(">").Append(starter.ToString()).Append("</").Append("Starter").Append(">").Append(Environment.NewLine);

                                strMessage.Append("\t\t<").Append("Protocol").Append(">").Append(System.Security.SecurityElement.Escape(this._Protocol)).Append("</").Append("Protocol").Append(">").Append(Environment.NewLine);
                                strMessage.Append("\t\t<").Append("User").Append(">").Append(System.Security.SecurityElement.Escape(this._UserName)).Append("</").Append("User").Append(">").Append(Environment.NewLine);
                                strMessage.Append("\t\t<").Append("SendOrReceive").Append(">").Append(System.Security.SecurityElement.Escape(this._SendOrReceive)).Append("</").Append("SendOrReceive").Append(">").Append(Environment.NewLine);
                                strMessage.Append("\t\t<").Append("File").Append(">").Append(System.Security.SecurityElement.Escape(this._FileName)).Append("</").Append("File").Append(">").Append(Environment.NewLine);
                                strMessage.Append("\t\t<").Append("Flow").Append(">").Append(System.Security.SecurityElement.Escape(this._FlowName)).Append("</").Append("Flow").Append(">").Append(Environment.NewLine);
                                
                                strMessage.Append("\t</Log>").Append(Environment.NewLine);
                                strMessage.Append("</").Append(logType).Append(">").Append(Environment.NewLine);

                                streamWriter.Write(strMessage.ToString());

                                streamWriter.Close();
                            }
                        }

                        isReturn = true;
                        break;
                    }
                }
                catch (IOException ex)
                {
                    // Only a disk-full IOException ends the loop early: the message is shown and
                    // the whole process exits with code 0. Any other IOException is logged and,
                    // on the last attempt, rethrown for execute logs like other failures.
                    if (this._NeoCommon.CheckDiskFull(ex))
                    {
                        this._NeoCommon.MessageID = "10000033";
                        Common.ShowMessageError(this._NeoCommon.GetFixedMessage() + this._NeoCommon.GetVariableMessage(ex.Message), Logging._NeoName);
                        ex.Data.Clear();
                        Environment.Exit(0);
                    }

                    // Other IOExceptions, such as a sharing violation while another process holds
                    // the file, are written to the debug log and the attempt is repeated.
                    Debug(string.Format("{0} をオープンしようとしました", targetFilePath));
                    DebugException(ex);
                    if (i == (RETRY_COUNT_OTHER_PROCESS_USING - 1))
                    {
                        Debug(string.Format("リトライオーバーで、{0} 出力は行われませんでした。", logType));
                        if (logType.Equals(Statements.LogTypeExecute))
                        {
                            throw;
                        }
                    }
                }
                catch (Exception ex)
                {
                    Debug(string.Format("{0} をオープンしようとしました", targetFilePath));
                    DebugException(ex);

                    if (i == (RETRY_COUNT_OTHER_PROCESS_USING - 1))
                    {
                        Debug(string.Format("リトライオーバーで、{0} 出力は行われませんでした。", logType));
                        if (logType.Equals(Statements.LogTypeExecute))
                        {
                            throw ex;
                        }
                    }
                }
                finally
                {
                    // The builder is emptied after every attempt, successful or not, so a retry
                    // never carries text from a half-built record.
                    strMessage.Length = 0;
                }

                // Reached only after a failed attempt. The debug line numbers the retries from 1.
                System.Threading.Thread.Sleep(RETRY_INTERVAL_OTHER_PROCESS_USING);
                Debug(string.Format("{0} 出力をリトライします。", logType), string.Format("{0} 回目", i + 1));
            }

            // False only when every attempt for an operation log failed; execute log failures end
            // in the rethrow above instead.
            return isReturn;
        }
        #endregion

        #region DebugLogger

        /// <summary>
        /// 開始、終了、例外の戻り値に関するデバッグ文字列出力処理を行います。
        /// </summary>
        /// <param name="assembly">呼び出し元のアセンブリを表すインスタンス</param>
        /// <since>Ver.8.6.0</since>
        public static void DebugEnvironment(Assembly assembly)
        {
            // isOutputDebug is only set by InitializeDebagLog, which runs inside PutDebug. If no
            // other debug call has happened yet in the process, this check sees false and writes
            // nothing.
            if (!isOutputDebug)
            {
                return;
            }

            // Frame 0 is PutDebug and frame 1 is this method. Level 2 therefore puts the code that
            // called DebugEnvironment into the class and method columns.
            int frameLevel = 2;

            PutDebug(frameLevel, DebugLogTypeSwitch.D, "--------------------  The information of this process starting environment  --------------------");
            try
            {
                PutDebug(frameLevel, DebugLogTypeSwitch.D, string.Format("  Netbios name      {0}", Environment.MachineName));
                PutDebug(frameLevel, DebugLogTypeSwitch.D, string.Format("  Operating system  {0}", Environment.OSVersion.VersionString));
                PutDebug(frameLevel, DebugLogTypeSwitch.D, string.Format("  User name         {0}", Environment.UserName));
                PutDebug(frameLevel, DebugLogTypeSwitch.D, string.Format("  Assembly name     {0}", assembly.FullName));
                PutDebug(frameLevel, DebugLogTypeSwitch.D, string.Format("  Assembly path     {0}", assembly.Location));
                // Any exception from these environment and version lookups is swallowed, so the
                // closing separator line is still written.
                System.Diagnostics.FileVersionInfo fileVersion = System.Diagnostics.FileVersionInfo.GetVersionInfo(assembly.Location);
                PutDebug(frameLevel, DebugLogTypeSwitch.D, string.Format("  Product version   {0}", fileVersion.ProductVersion));
                PutDebug(frameLevel, DebugLogTypeSwitch.D, string.Format("  File version      {0}", fileVersion.FileVersion));
                PutDebug(frameLevel, DebugLogTypeSwitch.D, string.Format("  Current directory {0}", Environment.CurrentDirectory));
                PutDebug(frameLevel, DebugLogTypeSwitch.D, string.Format("  Command line      {0}", Environment.CommandLine));
            }
            catch
            {
            }
            PutDebug(frameLevel, DebugLogTypeSwitch.D, "----------------------------------------------------------------------------------------------");
        }

        /// <summary>
        /// 開始、終了、例外の戻り値に関するデバッグ文字列出力処理を行います。
        /// </summary>
        /// <since>Ver.8.2.0</since>
        public static void DebugBegan()
        {
            // B and F lines carry no message of their own. After the relation ID, only the
            // caller's class and method columns tell them apart.
            PutDebug(2, DebugLogTypeSwitch.B);
        }

        /// <summary>
        /// 開始、終了、例外の戻り値に関するデバッグ文字列出力処理を行います。
        /// </summary>
        /// <since>Ver.8.2.0</since>
        public static void DebugFinishing()
        {
            PutDebug(2, DebugLogTypeSwitch.F);
        }

        /// <summary>
        /// デバッグ文字列の表示を行います。
        /// </summary>
        /// <param name="messages">ログ文字列</param>
        /// <since>Ver.8.2.0</since>
        public static void Debug(params string[] messages)
        {
            PutDebug(2, DebugLogTypeSwitch.D, messages);
        }

        /// <summary>
        /// デバッグ文字列の表示を行います。
        /// </summary>
        /// <param name="ex">例外情報</param>
        public static void DebugException(Exception ex) 
        {
            // The exception and then each inner exception produce one X entry apiece, holding the
            // message, a newline and the stack trace.
            PutDebug(2, DebugLogTypeSwitch.X, string.Format("{0}\n{1}", ex.Message, ex.StackTrace));
            if (ex.InnerException != null)
            {
                DebugException(ex.InnerException);
            }
        }

        /// <summary>
        /// デバッグ文字列の表示を行います。
        /// </summary>
        /// <param name="variables">ログ文字列</param>
        /// <since>8.10.0</since>
        private static void DebugOperation(params string[] variables)
        {
            // Level 3 skips PutDebug, this method and the three-argument OperationAppend. The
            // columns thus name whoever called that overload, which is another OperationAppend
            // overload when a shorter form was used.
            PutDebug(3, DebugLogTypeSwitch.O, variables);
        }

        /// <summary>
        /// デバッグ文字列の表示を行います。
        /// </summary>
        /// <param name="variables">ログ文字列</param>
        /// <since>8.10.0</since>
        private static void DebugExecute(params string[] variables)
        {
            PutDebug(3, DebugLogTypeSwitch.E, variables);
        }

        private static void SetDefaultDebugRelationId()
        {
            // Time to milliseconds, then the N/A user and N/A protocol constants, joined by
            // hyphens.
            debugRelationId = string.Format("{0:yyyy/MM/dd HH:mm:ss.fff}-{1}-{2}", DateTime.Now, NO_ASSIGNED_USER, NO_ASSIGNED_PROTOCOL);
        }

        /// <summary>
        /// 呼出し元のクラス名、メソッド名、受け取ったデバッグ文字列を整形してデバッグログフォルダに出力します。
        /// </summary>
        /// <param name="frameLevel">呼出し元フレームレベルを表します。</param>
        /// <param name="sw">デバッグログレベルを表します。</param>
        /// <param name="messages">可変のデバッグ文字列を表します。</param>
        /// <since>Ver.8.2.0</since>
        private static void PutDebug(int frameLevel, DebugLogTypeSwitch sw, params string[] messages)
        {
            // Decides, once per process, whether debug output is on and which file receives it.
            InitializeDebagLog();
            if (!isOutputDebug)
            {
                return;
            }
            
            // An empty relation ID is replaced by the default one, so every debug line keeps its
            // first column.
            if (debugRelationId.Equals(string.Empty))
            {
                SetDefaultDebugRelationId();
            }

            var stackframe = (new StackTrace()).GetFrame(frameLevel);

            var message = new StringBuilder();

            // Example: relation R with messages "a" and "b" gives R,a,b. With no messages the text
            // is R alone, because the trailing comma is removed below.
            message.Append(debugRelationId);
            message.Append(DEBUG_COLUMNS_DELIMITER);

            for (int iMessages = 0; iMessages < messages.Length; iMessages++)
            {
                message.Append(messages[iMessages]);
                message.Append(DEBUG_COLUMNS_DELIMITER);
            }

            if (message.Length > 0)
            {
                message.Remove(message.Length - DEBUG_COLUMNS_DELIMITER.Length, DEBUG_COLUMNS_DELIMITER.Length);
            }

            try
            {
                // Each call opens the file in append mode, writes one line with Encoding.Default
                // and closes it. Any failure is ignored, so debug output never stops the caller.
                using (var stream = new StreamWriter(debugLogFileName, true, System.Text.Encoding.Default))
                {
                    stream.WriteLine(FormatDebugMessage(stackframe, sw, message.ToString()));
                }
            }
            catch
            {
            }
        }
        #endregion

        #region DebugLogFileName
        /// <summary>
        /// デバッグログ初期化処理を行います。
        /// </summary>
        /// <since>Ver.10.0.0</since>
        private static void InitializeDebagLog()
        {
            // hasDebugLogState is set before the work below. Initialization is therefore attempted
            // only once per process, even when it ends with debug output switched off.
            if (hasDebugLogState)
            {
                return;
            }

            hasDebugLogState = true;

            // The folder of the running program, which can differ from this assembly's folder. Under Mono the
            // process module is mono itself, so the entry assembly names the program (this assembly when there is none).
            string parent = Path.GetDirectoryName((Assembly.GetEntryAssembly() ?? typeof(Logging).Assembly).Location);
            // Debug output is decided from the settings file in that folder. The file name is only
            // built when output is on.
            SetDebugLogActionState(parent);
            if (!isOutputDebug)
            {
                return;
            }
            CreateDebugLogFileName(parent);
        }

        /// <summary>
        /// デバッグログにデバッグ文字列を出力するファイル名を決定します。
        /// </summary>
        /// <param name="parent">デバッグログ出力先フォルダの親フォルダ</param>
        /// <since>Ver.8.2.0</since>
        private static void CreateDebugLogFileName(string parent)
        {
            // デバッグログ出力先フォルダ(決められた階層フォルダ)
            string debugLogFolder = DEFAULT_DEBUG_DIRECTORY;

            // 環境設定に強制デバッグログ出力先フォルダの設定がされてるかをチェックする
            try
            {
                // A non-empty forced folder replaces both the parent and the Log\Debug part.
                // Constructing DirectoryInfo throws for a malformed path, and the catch then keeps
                // the default location because parent is not yet reassigned.
                string forcedDebugFolder = Common.GetSystemSettings(Statements.ForcedDebugFolder);
                if (!string.IsNullOrEmpty(forcedDebugFolder))
                {
                    DirectoryInfo di = new DirectoryInfo(forcedDebugFolder); // パスの妥当性チェック
                    parent = forcedDebugFolder;
                    debugLogFolder = string.Empty;
                }
            }
            catch
            {
            }
            // The name is the parent folder, the debug folder, then the current time as
            // yyyyMMddHHmmssfffff with .log. Its first eight digits are the date that
            // deleteDebugLog reads when pruning. The name is static and set once, so all debug
            // lines of a process go to one file.
            debugLogFileName = string.Format(@"{0}\{1}\{2:yyyyMMddHHmmssfffff}.log", parent, debugLogFolder, DateTime.Now);
            FileInfo fi = new FileInfo(debugLogFileName);
            // Output is switched off only when the folder is missing and cannot be created; an
            // existing folder is used as is.
            if (!fi.Directory.Exists)
            {
                try
                {
                    fi.Directory.Create();
                }
                catch
                {
                    isOutputDebug = false; // デバッグログファイルを作成できないのでデバッグログのフラグをfalseにして、本処理を終了する
                }
            }
        }

        /// <summary>
        /// デバッグログ出力可否を決定します。
        /// </summary>
        /// <param name="parent">アプリケーション設置フォルダ</param>
        /// <since>Ver.8.2.0</since>
        private static void SetDebugLogActionState(string parent)
        {
            isOutputDebug = false;
            // With no System.settings beside the program, debug output is on. Otherwise it is on
            // only when IsOutPutDebugLog reads as true in any letter case, and an error while
            // reading leaves it off.
            if (new FileInfo(string.Format(@"{0}\{1}", parent, SYSTEM_SETTINGS_NAME)).Exists == false)
            {
                isOutputDebug = true;
                return;
            }

            try
            {
                string val = Common.GetSystemSettings(SystemSettings.IsOutPutDebugLog);
                if ((val != null) && (val.Equals(string.Empty) == false) && (val.ToLower().Equals(bool.TrueString.ToLower())))
                {
                    isOutputDebug = true;
                }
            }
            catch
            {
            }
        }
        #endregion

        #region DebugMessageの作成
        /// <summary>
        /// 行バッファに情報を付加します。
        /// </summary>
        /// <param name="stackframe">スタックフレームオブジェクトを表します。</param>
        /// <param name="sw">デバッグログレベルを表します。</param>
        /// <param name="message">デバッグメッセージを表します。</param>
        /// <since>Ver.8.2.0</since>
        private static string FormatDebugMessage(StackFrame stackframe, DebugLogTypeSwitch sw, string message)
        {
            // Line layout is [level], time, [process id], namespace-qualified class, method, then
            // the joined message. The level name is picked by the enum's position, so
            // debugLogTypeSwitchNames must list E, O, D, X, B and F in the same order.
            var debugString = new StringBuilder();

            // debugLogTypeSwitchNames[(int)sw]からデバッグログレベル名を取得する
            debugString.Append(string.Format("[{0}]{1}", debugLogTypeSwitchNames[(int)sw], DEBUG_COLUMNS_DELIMITER));
            debugString.Append(string.Format("{0:yyyy/MM/dd HH:mm:ss.fff}{1}", DateTime.Now, DEBUG_COLUMNS_DELIMITER));

            System.Diagnostics.Process proc = System.Diagnostics.Process.GetCurrentProcess(); // 呼び出し元アプリケーションのプロセスを取得
            debugString.Append(string.Format("[{0}]{1}", proc.Id, DEBUG_COLUMNS_DELIMITER));

            // The declaring type and method come from the frame chosen by frameLevel in PutDebug.
            // The frame level must match the number of calls between PutDebug and the code to be
            // named.
            debugString.Append(string.Format("{0}{1}{2}", stackframe.GetMethod().DeclaringType.FullName
                                                        , DEBUG_COLUMNS_DELIMITER
                                                        , stackframe.GetMethod().Name));

            if (message.Length > 0)
            {
                debugString.Append(DEBUG_COLUMNS_DELIMITER);
                debugString.Append(message);
                // Trailing commas are stripped one at a time. Example: R,a,, ends as R,a. PutDebug
                // always puts the relation ID first, so the message part is never empty here.
                while (true)
                {
                    if (!debugString.ToString().Substring(debugString.ToString().Length - DEBUG_COLUMNS_DELIMITER.Length).Equals(DEBUG_COLUMNS_DELIMITER))
                    {
                        break;
                    }
                    debugString.Remove(debugString.ToString().Length - DEBUG_COLUMNS_DELIMITER.Length, DEBUG_COLUMNS_DELIMITER.Length);
                }
            }
            return debugString.ToString();
        }
        #endregion
    }
}
