/*
 * Keeps the state of one flow run in static members for the whole process: command-line values
 * stored as strings, the running flow, one child process, the abort request, licence checks,
 * cached JX user and file tables, and the operation and execution logs. The static constructor
 * creates the Log and resets every value. SetRelationId starts a new relation and empties the
 * message lists that GetFirstMessageOnRelationId and GetLastExecuteOnRelationId read. A child
 * process goes through GetProcessStartInfo, then ExecuteProcess, then EndProcess, and RequestAbort
 * can kill it in between.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Text;
using System.Xml.Linq;
using Privano.Neo.Afp.DataAccess.ClassesV1;

namespace Privano.Neo.Afp.DataAccess
{
    /// <summary>StaticData.Log の型（フロー実行の動作ログ・実行ログ）。</summary>
    public class Log : Logging
    {
    }

    /// <summary>
    /// フロー実行のプロセス内の状態（呼び出し側は 083/084/085/087）。
    /// コマンドラインの値（文字列のまま）、実行中のフロー、子プロセス、中止要求、動作ログ・実行ログへの記録、
    /// JX 利用者設定の表（GetSettings）を持ちます。
    /// </summary>
    public static class StaticData
    {
        /// <summary>
        /// Only one child process is tracked at a time. GetProcessStartInfo replaces it, and
        /// EndProcess disposes it and clears the field.
        /// </summary>
        private static Process _process;
        /// <summary>
        /// Created on first request by GetRealTimeInformation and reused after that.
        /// </summary>
        private static RealTimeInformation _realTimeInformation;
        /// <summary>
        /// Filled by GetSettings. GetUser and GetFile treat null as "not loaded yet" and load on
        /// demand.
        /// </summary>
        private static DataSet _users;
        private static DataSet _files;
        /// <summary>
        /// Text of each operation-log entry since the last SetRelationId. The first entry is what
        /// GetFirstMessageOnRelationId returns.
        /// </summary>
        private static readonly List<string> _messages = new List<string>();
        /// <summary>
        /// Text of each execution-log entry since the last SetRelationId. The last entry is used by
        /// GetLastExecuteOnRelationId.
        /// </summary>
        private static readonly List<string> _executes = new List<string>();

        /// <summary>
        /// Runs once, before any member is first used. It creates the Log and then calls clear, so
        /// every command-line value starts as an empty string and Files as an empty array.
        /// </summary>
        static StaticData()
        {
            Log = new Log();
            clear();
        }

        #region コマンドラインの値
        /// <summary>
        /// These hold the command-line text as given; nothing here converts or validates it.
        /// </summary>
        public static string ApplicationFlowName { get; set; }
        public static string User { get; set; }
        public static string File { get; set; }
        public static string[] Files { get; set; }
        public static string Protocol { get; set; }
        public static string SendOrReceive { get; set; }
        public static string ReceiveType { get; set; }
        public static string Mode { get; set; }
        public static string InFile { get; set; }
        public static string OutFile { get; set; }
        public static string InfoFile { get; set; }
        public static string Starter { get; set; }
        public static string ExclusiveControl { get; set; }
        public static string Valid { get; set; }
        public static string MessageId { get; set; }
        public static string RelationId { get; set; }
        public static string Clean { get; set; }
        public static string IsGetOutputError { get; set; }
        public static string IsOutputHistry { get; set; }
        public static string IsStockUntreatedFile { get; set; }
        public static string BaseArguments { get; set; }
        public static string Job { get; set; }
        #endregion

        #region 実行の状態
        public static Log Log { get; private set; }
        /// <summary>
        /// Null until a caller sets the running flow.
        /// </summary>
        public static ApplicationFlow ApplicationFlow { get; set; }
        public static Dictionary<string, string> ApplicationFlowList { get; set; }
        public static ApplicationFlowExecutionTypes ExecutionType { get; set; }
        public static AfpDa XDataAccess { get; set; }
        public static XDocument ComSetting { get; set; }
        public static XElement FileSetting { get; set; }
        public static int CycleNo { get; set; }
        public static bool IsEntryCheck { get; set; }
        public static bool IsErrorDeleteRecent { get; set; }
        public static bool IsExecute { get; set; }
        public static bool IsReexecution { get; set; }
        public static bool IsAbortPossible { get; set; }
        /// <summary>
        /// Only RequestAbort sets this to true. PrepareAbortion and clear set it back to false.
        /// </summary>
        public static bool RequestedAbort { get; private set; }
        /// <summary>
        /// clear starts these four codes at int.MinValue rather than 0.
        /// </summary>
        public static int OutputRecentCode { get; set; }
        public static int OutputHistoryCode { get; set; }
        public static int OutputStatusCode { get; set; }
        public static int CopyRecentCode { get; set; }
        /// <summary>名前の前後から除く空白。</summary>
        public static readonly char[] WhiteSpaceCollapse = { ' ', '\t', '\r', '\n', '\u3000' };
        /// <summary>JX / 全銀クライアントが WCF で返した通信結果（083 WcfService）。</summary>
        public static List<ResultCom> Jxcs { get; private set; }
        public static List<ResultComProtocol> JxcProtocols { get; private set; }
        public static List<ResultCom> Zgns { get; private set; }
        public static List<ResultComProtocol> ZgnProtocols { get; private set; }

        /// <summary>実行の関連ID（動作ログと実行ログを結びます）。</summary>
        public static string RelationID { get { return Log.RelationID; } }
        #endregion

        /// <summary>
        /// 083 Processor が起動引数とフローの検査の後に呼びます：指定の無かった起動元・モードを既定値（Command / Start）にします。
        /// 指定された値と検査で決まったフローはそのまま残します。
        /// </summary>
        public static void SetDefaultValues()
        {
            // An empty string counts as not given, the same as null. For example, Starter ""
            // becomes Command and Mode "" becomes Start.
            if (string.IsNullOrEmpty(Starter)) Starter = "Command";
            if (string.IsNullOrEmpty(Mode)) Mode = "Start";
        }

        /// <summary>値を実行前の既定にします。</summary>
        private static void clear()
        {
            // Strings are reset to empty rather than null, so reads right after a reset see empty
            // strings.
            ApplicationFlowName = User = File = Protocol = SendOrReceive = ReceiveType = Mode = string.Empty;
            InFile = OutFile = InfoFile = Starter = ExclusiveControl = Valid = MessageId = RelationId = string.Empty;
            Clean = IsGetOutputError = IsOutputHistry = IsStockUntreatedFile = BaseArguments = Job = string.Empty;
            Files = new string[0];
            ApplicationFlow = null;
            ApplicationFlowList = new Dictionary<string, string>();
            CycleNo = 0;
            IsEntryCheck = IsErrorDeleteRecent = IsExecute = IsReexecution = false;
            // Aborting is allowed by default. While IsAbortPossible is false, RequestAbort does
            // nothing.
            IsAbortPossible = true;
            RequestedAbort = false;
            // int.MinValue is the starting value for each output and copy code.
            OutputRecentCode = OutputHistoryCode = OutputStatusCode = CopyRecentCode = int.MinValue;
            Jxcs = new List<ResultCom>();
            JxcProtocols = new List<ResultComProtocol>();
            Zgns = new List<ResultCom>();
            ZgnProtocols = new List<ResultComProtocol>();
        }

        /// <summary>関連IDを決めます（-RelationId があればその値、無ければ新しい値）。</summary>
        public static void SetRelationId()
        {
            // A relation ID given with -RelationId is reused so this run's log entries carry the
            // same ID. Otherwise a new GUID string is made.
            Log.RelationID = string.IsNullOrEmpty(RelationId) ? Guid.NewGuid().ToString() : RelationId;
            // Both lists are cleared after the ID is set, so messages recorded before this call
            // are not reported for the new relation.
            _messages.Clear();
            _executes.Clear();
        }

        public static Common GetCommon() { return Common.GetInstance(); }

        #region ライセンス
        private static License _license;

        /// <summary>System.settings のライセンスキー。</summary>
        public static string GetLicenseKey() { return Common.GetSystemSettings("LicenseKey"); }

        /// <summary>ライセンス情報を読み込みます。</summary>
        public static void GetLicense()
        {
            _license = new License();
        }

        /// <summary>フロー機能のライセンスが有効なとき true。</summary>
        public static bool IsLicenseCorrect()
        {
            // The licence is loaded on first use, so this works without an earlier GetLicense
            // call.
            if (_license == null) GetLicense();
            string id, message;
            return _license.IsActivateFunctionCheck(License.FunctionMode.Flow, out id, out message);
        }

        /// <summary>ライセンスの期限より後に更新された設定のとき true。</summary>
        public static bool IsLicenseExpired(DateTime lastUpdated)
        {
            if (_license == null) GetLicense();
            int limitDate;
            // A non-zero result from GetLicenseInformation, or a limit of zero or less, is treated
            // as not expired.
            if (_license.GetLicenseInformation((int)License.FunctionMode.Flow, out limitDate) != 0 || limitDate <= 0) return false;
            DateTime limit;
            // The limit is an integer read as yyyyMMdd. A setting updated on the limit day itself
            // is not expired, because both sides compare by date only. An integer that is not a
            // valid date returns false.
            return DateTime.TryParseExact(limitDate.ToString(), "yyyyMMdd", null, System.Globalization.DateTimeStyles.None, out limit) && lastUpdated.Date > limit;
        }
        #endregion

        #region 設定
        /// <summary>ログの保存日数（System.settings LogStoragePeriod、無ければ 0 = 削除しない）。</summary>
        public static double GetLogStoragePeriod()
        {
            double period;
            // A value that does not parse as a number yields 0. For example, "30" returns 30 and
            // "abc" returns 0.
            return double.TryParse(Common.GetSystemSettings("LogStoragePeriod"), out period) ? period : 0;
        }

        /// <summary>通信のネットワークトレースを出すとき true（System.settings IsOutputNetworkTrace）。</summary>
        public static bool IsOutputNetworkTrace()
        {
            // Only the text true, in any letter case, turns tracing on. Any other text returns
            // false.
            return Common.GetSystemSettings("IsOutputNetworkTrace").Equals("true", StringComparison.OrdinalIgnoreCase);
        }

        /// <summary>JX 利用者設定（Settings\JX）を読み込みます。user を渡せばその利用者だけ。</summary>
        public static void GetSettings() { GetSettings(null); }
        public static void GetSettings(string user)
        {
            // New empty tables are created on every call, so each call discards the data read by
            // the one before.
            _users = Settings.CreateUserList();
            _files = Settings.CreateFileList();
            Settings settings = new Settings();
            ErrorList errors = new ErrorList();
            try
            {
                // A null or empty user reads every user. Otherwise only the named user's rows are
                // loaded.
                if (string.IsNullOrEmpty(user)) settings.ReadAllUser(_users, _files, ref errors);
                else settings.ReadUser(user, _users, _files, ref errors);
            }
            catch (Exception ex)
            {
                // Failures go to the debug log and are not rethrown, so callers get whatever rows
                // were read before the exception.
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// Loads every user on the first call. After a GetSettings(user) call the cached tables
        /// hold only that user, and these methods return them as they are.
        /// </summary>
        public static DataSet GetUser() { if (_users == null) GetSettings(); return _users; }
        public static DataSet GetFile() { if (_files == null) GetSettings(); return _files; }

        public static DataView GetUser(string user)
        {
            // Filters the first table of the cached set. The user name goes through
            // QualifyWhereCondition before it is placed inside the quotes of the row filter.
            return new DataView(GetUser().Tables[0], Utility.QualifyWhereCondition("User = '{0}'", user), string.Empty, DataViewRowState.CurrentRows);
        }

        public static DataView GetFile(string user, string file)
        {
            // Same filtering as GetUser(user), but on the file table and matching both user and
            // file name.
            return new DataView(GetFile().Tables[0], Utility.QualifyWhereCondition("User = '{0}' AND File = '{1}'", user, file), string.Empty, DataViewRowState.CurrentRows);
        }

        public static DataView GetFiles(string user, string sendOrReceive)
        {
            // Selects every file of one user in one direction. The sendOrReceive value is compared
            // as text with the table's SendOrReceive column.
            return new DataView(GetFile().Tables[0], Utility.QualifyWhereCondition("User = '{0}' AND SendOrReceive = '{1}'", user, sendOrReceive), string.Empty, DataViewRowState.CurrentRows);
        }

        /// <summary>実行中の状態ファイル（Data\Afp\RealTimeInformation）。</summary>
        public static RealTimeInformation GetRealTimeInformation()
        {
            if (_realTimeInformation == null)
            {
                _realTimeInformation = new RealTimeInformation();
                // Create runs only once per process, when the object is first requested.
                _realTimeInformation.Create();
            }
            return _realTimeInformation;
        }
        #endregion

        #region 子プロセス
        /// <summary>次に起動する子プロセスを用意します（画面なし、作業フォルダは NEO の設置フォルダ）。</summary>
        public static ProcessStartInfo GetProcessStartInfo(string fileName, string arguments)
        {
            // Each call creates a new Process and makes it the tracked one. The returned StartInfo
            // can still be changed before ExecuteProcess.
            _process = new Process();
            _process.StartInfo = new ProcessStartInfo(fileName, arguments)
            {
                UseShellExecute = false,
                CreateNoWindow = true,
                WorkingDirectory = Common.GetNeoRoot()
            };
            return _process.StartInfo;
        }

        /// <summary>用意した子プロセスを起動します。</summary>
        public static Process ExecuteProcess()
        {
            // GetProcessStartInfo must be called first. With no prepared process, _process is null
            // and this line throws.
            _process.Start();
            return _process;
        }

        public static Process GetProcess() { return _process; }

        /// <summary>子プロセスを片付けます。</summary>
        public static void EndProcess()
        {
            // Returns at once when no process is tracked, so a second call does nothing.
            if (_process == null) return;
            _process.Dispose();
            _process = null;
        }
        #endregion

        #region 中止
        /// <summary>中止要求を受け付ける前の状態にします。</summary>
        public static void PrepareAbortion()
        {
            RequestedAbort = false;
            IsAbortPossible = true;
        }

        /// <summary>実行中のフローに中止を求めます。子プロセスが動いていれば止めます。</summary>
        public static void RequestAbort()
        {
            // When aborting is not allowed, the request is dropped and RequestedAbort keeps its
            // value.
            if (!IsAbortPossible) return;
            RequestedAbort = true;
            try
            {
                // HasExited and Kill can throw, for example when the process was never started.
                // Such errors are only debug-logged, and RequestedAbort stays true.
                if (_process != null && !_process.HasExited) _process.Kill();
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }
        #endregion

        #region ログ
        /// <summary>
        /// Flattens log arguments. A string[] element is spread into its items, null becomes an
        /// empty string, and any other object uses ToString. For example, {"A", new[]{"B","C"},
        /// null, 5} gives {"A","B","C","","5"}. A null data array gives an empty result.
        /// </summary>
        private static string[] values(object[] data)
        {
            List<string> list = new List<string>();
            foreach (object o in data ?? new object[0])
            {
                string[] array = o as string[];
                if (array != null) list.AddRange(array);
                else list.Add(o == null ? string.Empty : o.ToString());
            }
            return list.ToArray();
        }

        private static Logging.StarterType starter()
        {
            // Matching ignores case and null counts as empty. gui and guir both map to gui, and
            // anything unrecognised, including an empty Starter, is logged as command.
            switch ((Starter ?? string.Empty).ToLower())
            {
                case "gui": case "guir": return Logging.StarterType.gui;
                case "sch": return Logging.StarterType.sch;
                case "fm": return Logging.StarterType.fm;
                default: return Logging.StarterType.command;
            }
        }

        /// <summary>動作ログに 1 件書き、関連IDのメッセージとして覚えます。</summary>
        private static void operation(string messageId, Logging.OperationStatusType status, object[] data)
        {
            string[] v = values(data);
            Common common = Common.GetInstance();
            common.MessageID = messageId;
            // The text is stored before the log write, so it is kept even if the write fails.
            // TrimEnd drops the trailing space when the variable part is empty, giving "[id]
            // fixed".
            _messages.Add(string.Format("[{0}] {1} {2}", messageId, common.GetFixedMessage(), common.GetVariableMessage(v)).TrimEnd());
            try
            {
                Log.OperationDatetime = DateTime.Now;
                Log.OperationID = messageId;
                Log.OperationStatus = status;
                // A failure inside this try block is only debug-logged and does not reach the
                // caller.
                Log.OperationAppend(starter(), v);
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>実行ログに 1 件書きます。</summary>
        private static void execute(string messageId, Logging.ExecuteStatusType status, Logging.ExecuteAttributeType attribute, object[] data)
        {
            string[] v = values(data);
            Common common = Common.GetInstance();
            common.MessageID = messageId;
            // Execution text goes to its own list, which GetLastExecuteOnRelationId prefers over
            // the operation messages.
            _executes.Add(string.Format("[{0}] {1} {2}", messageId, common.GetFixedMessage(), common.GetVariableMessage(v)).TrimEnd());
            try
            {
                Log.ExecuteMessageID = messageId;
                Log.ExecuteStatus = status;
                Log.ExecuteAttribute = attribute;
                // As in operation, a failure in the log write is only debug-logged.
                Log.ExecuteAppend(starter(), v);
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        public static void PutError(string messageId, params object[] data) { operation(messageId, Logging.OperationStatusType.Error, data); }
        public static void PutWarn(string messageId, params object[] data) { operation(messageId, Logging.OperationStatusType.Warn, data); }
        public static void PutInfo(string messageId, params object[] data) { operation(messageId, Logging.OperationStatusType.Info, data); }

        /// <summary>進捗のメッセージ（画面なしの実行ではコンソールに出します）。</summary>
        public static void PutProgress(ProgressMessageIds id, params object[] data)
        {
            // Progress is not added to _messages or written as a log entry. It goes only to the
            // debug log and, outside the GUI, to the console.
            Log.OperationDatetime = DateTime.Now;
            Common common = Common.GetInstance();
            // The numeric value of the ProgressMessageIds member is the message ID. For example, a
            // member with value 5 looks up message "5".
            common.MessageID = ((int)id).ToString();
            string text = (common.GetFixedMessage() + " " + common.GetVariableMessage(values(data))).TrimEnd();
            Logging.Debug(text);
            // Any starter other than gui or guir, including command, sch and fm, prints to the
            // console.
            if (starter() != Logging.StarterType.gui) Console.WriteLine(text);
        }

        public static void PutSuccessOfParent(string messageId, params object[] data) { execute(messageId, Logging.ExecuteStatusType.Success, Logging.ExecuteAttributeType.Non, data); }
        public static void PutPseudoSuccessOfParent(string messageId, params object[] data) { execute(messageId, Logging.ExecuteStatusType.Success, Logging.ExecuteAttributeType.Non, data); }
        /// <summary>
        /// Parent and child variants differ only in the attribute they write: Non for a parent and
        /// ContinuousRecieveChild for a child.
        /// </summary>
        public static void PutSuccessOfChild(string messageId, params object[] data) { execute(messageId, Logging.ExecuteStatusType.Success, Logging.ExecuteAttributeType.ContinuousRecieveChild, data); }
        public static void PutCancelOfParent(string messageId, params object[] data) { execute(messageId, Logging.ExecuteStatusType.Cancel, Logging.ExecuteAttributeType.Non, data); }
        public static void PutFailureOfParent(string messageId, int returnCode, params object[] data) { execute(messageId, Logging.ExecuteStatusType.Failure, Logging.ExecuteAttributeType.Non, data); }
        public static void PutFailureOfChild(string messageId, int returnCode, params object[] data) { execute(messageId, Logging.ExecuteStatusType.Failure, Logging.ExecuteAttributeType.ContinuousRecieveChild, data); }

        /// <summary>この関連IDで最初に記録したメッセージ（無いときは空）。</summary>
        public static string GetFirstMessageOnRelationId()
        {
            // Returns the first operation message since the last SetRelationId, formatted as "[id]
            // fixed variable", or an empty string if there is none.
            return _messages.Count == 0 ? string.Empty : _messages[0];
        }

        /// <summary>この関連IDで最後に記録した実行ログのメッセージと終了コード。</summary>
        public static string GetLastExecuteOnRelationId(int exitCode)
        {
            // Prefers the latest execution-log text. With no execution entries it falls back to
            // the latest operation message, then to an empty string. For example, last text "[X]
            // done" with exitCode 3 gives "[X] done (ExitCode=3)", and with nothing recorded Trim
            // leaves "(ExitCode=3)".
            string last = _executes.Count == 0 ? (_messages.Count == 0 ? string.Empty : _messages[_messages.Count - 1]) : _executes[_executes.Count - 1];
            return string.Format("{0} (ExitCode={1})", last, exitCode).Trim();
        }
        #endregion
    }
}
