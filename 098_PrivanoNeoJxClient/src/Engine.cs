/*
 * Runs one file transfer through a JxMethod and makes runs of the same executable wait their turn.
 * Each process appends an "id,name" line to a control file under the Neo root, and a Global named
 * mutex is held while that file is read or rewritten. The first line that still names a running
 * process of the same name that passes Common.IsResponding decides which process may go. Execute
 * sets up logging and state, waits in isExecutable, and only when that returns true starts
 * executeTransmission on a background thread. That thread's event handlers move the shared
 * processState field, which the main thread polls to show progress and choose the ending.
 * Afterwards the process removes its own line under the mutex and shows the outcome from the daily
 * XML logs, as WinForms dialogs when Starter is "GUI" in any case, or as Shift_JIS console
 * templates otherwise.
 */
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Resources;
using System.ServiceModel;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using System.Xml.Linq;

using Privano.Neo;
using Privano.Neo.Afp;
using static Privano.Neo.Common;
using Privano.Neo.Components.UI;
using Privano.Neo.JxClient.Components.CI;


namespace Privano.Neo.JxClient {
    /// <summary>
    /// このクラスは、NeoJxClientの共通エンジンスーパークラスです。
    /// </summary>
    public class Engine : JxLogging {


        #region 定数定義

        /// <summary>プロトコル略称 : NeoJxClientの場合は、"JXC"</summary>
        public const string PROTOCOL_SHORT = "JXC";

        /// <summary>プロセス排他実行制御ファイル名</summary>
        protected const string PROCESS_CONTROL_FILE_NAME = "~JxProcessExclusion";

        /// <summary>プロセス排他実行制御監視間隔</summary>
        protected const int PROCESS_WATCH_INTERVAL = 8000;

        /// <summary>カラム間区切り</summary>
        protected const string COLUMN_SEPARATER = ",";

        /// <summary>起動元タイプ : 画面</summary>
        protected const string STARTER_TYPE_GUI = "GUI";

        /// <summary>プロセス排他Mutex監視間隔</summary>
        protected const int MUTEX_WATCH_INTERVAL = 2000;

        /// <summary>実行スレッド状態確認間隔</summary>
        public const int WATCH_INTERVAL = 100;

        #endregion


        #region メンバ宣言

        /// <summary>通信スレッド</summary>
        protected Thread transmissionThread;

        /// <summary>キャンセル要求発生</summary>
        protected bool isRequestedCancel;

        /// <summary>プロセス排他制御オブジェクト</summary>
        protected Mutex mutex;

        /// <summary>通信情報ダイアログ</summary>
        protected TransferingDialog informationDialog;

        /// <summary>実行中ダイアログ表示済みフラグ</summary>
        protected bool displayed;

        /// <summary>排他実行確認ダイアログ</summary>
        protected TransferingDialog questionDialog;

        /// <summary>プロセス排他実行制御ファイルの絶対パス</summary>
        protected string processControlFileFullPath = string.Empty;

        /// <summary>経過表示警告メッセージダイアログダイアログ表示済みフラグ</summary>
        protected bool warned;

        /// <summary>プロセス処理状態</summary>
        protected ProcessState processState = ProcessState.None;

        /// <summary>チェックポイント文字列</summary>
        protected string checkPoint = string.Empty;

        /// <summary>コンソールメッセージはすべてこのエンコードで処理</summary>
        protected readonly Encoding ConsoleMessageEncoding = Encoding.GetEncoding("Shift_JIS");

        //コンソールメッセージ - リソース
        /// <summary>リソース保管パス</summary>
        public const string CONSOLE_MESSAGE_RESOURCES_PATH = "Privano.Neo.JxClient.Resources";

        /// <summary>リソース保管テーブル </summary>
        public const string CONSOLE_MESSAGE_RESOURCES_TABLE = "StringTableMultiLanguage";

        /// <summary>リソース名「ファイル送信中メッセージ」</summary>
        public const string CONSOLE_MESSAGE_NAME_WAITINGSEND_FILENAME = "ConsoleWaitingSendFileName";

        /// <summary>リソース名「ファイル受信中メッセージ」</summary>
        public const string CONSOLE_MESSAGE_NAME_WAITINGRECEIVE_FILENAME = "ConsoleWaitingReceiveFileName";

        /// <summary>リソース名「ファイル送信実行中メッセージ」</summary>
        public const string CONSOLE_MESSAGE_NAME_EXECUTIONSEND_FILENAME = "ConsoleExecutionSendFileName";

        /// <summary>リソース名「ファイル受信実行中メッセージ」</summary>
        public const string CONSOLE_MESSAGE_NAME_EXECUTIONRECEIVE_FILENAME = "ConsoleExecutionReceiveFileName";

        /// <summary>リソース名「ファイル転送結果メッセージ」</summary>
        public const string CONSOLE_MESSAGE_NAME_RESULT_FILENAME = "ConsoleResultFileName";

        /// <summary>リソース名「送受信Insertに置換え段落{0}行目:送信文字列」</summary>
        public const string CONSOLE_MESSAGE_NAME_SENDORRECEIVE_SEND = "SendOrReceiveValueIsSend";

        /// <summary>リソース名 「SendOrReceive Insertに置換え 段落{0}行目 : 受信文字列」</summary>
        public const string CONSOLE_MESSAGE_NAME_SENDORRECEIVE_RECEIVE = "SendOrReceiveValueIsReceive";

        /// <summary>リソース名 「SendOrReceive Insertに置換え 段落{0}行目 : 継続受信文字列」</summary>
        public const string CONSOLE_MESSAGE_NAME_SENDORRECEIVE_CONTINUOUSRECEIVE = "SendOrReceiveValueIsContinuousReceive";

        /// <summary>リソース名 : 結果（段落名）</summary>
        public const string CONSOLE_MESSAGE_NAME_TITLE_RESULT = "ResultTitleIsResult";

        /// <summary>リソース名 : キャンセル（段落名）</summary>
        public const string CONSOLE_MESSAGE_NAME_TITLE_CANCEL = "ResultTitleIsCancel";

        /// <summary>リソース名 : ステータス「正常」</summary>
        public const string CONSOLE_MESSAGE_NAME_STATUS_NORMAL = "StatusValueIsNormal";

        /// <summary>リソース名 : ステータス「異常」</summary>
        public const string CONSOLE_MESSAGE_NAME_STATUS_ABNORMAL = "StatusValueIsAbnormal";

        /// <summary>リソース名 : ステータス「取消」</summary>
        public const string CONSOLE_MESSAGE_NAME_STATUS_CANCEL = "StatusValueIsCancel";

        #endregion


        #region プロパティ宣言

        /// <summary>結果コードの参照・設定</summary>
        public ResultCode LastResultCode { get; protected set; }

        /// <summary>エラーレベルの参照・設定</summary>
        public ErrorLevel LastErrorLevel { get; protected set; }

        /// <summary>HTTPステータスの参照・設定</summary>
        public string LastHttpStatus { get; protected set; }

        /// <summary>戻り値の参照</summary>
        public ReturnCode ReturnCode { get; protected set; }

        /// <summary>排他制御の参照・設定</summary>
        public ExclusiveControl ExclusiveControl { get; set; }

        /// <summary>起動元の参照・設定</summary>
        public string Starter { get; set; }

        /// <summary>経過表示制御の参照・設定</summary>
        public VerboseControl Verbose { get; set; }

        /// <summary>処理重複起動抑止の参照・設定</summary>
        public IsDuplicateExitCode IsDuplicateExitCode { get; set; }

        /// <summary>JxMethod参照・設定</summary>
        public JxMethod JxMethodInstance { get; set; }

        /// <summary>Mutex処理名称の参照・設定</summary>
        public string MutexProcessName { get; set; }

        /// <summary>結果フローサービスのバインディング</summary>
        private NetNamedPipeBinding _binding;

        /// <summary>結果フローサービスのチャネルファクトリ</summary>
        private ChannelFactory<IWcfService> _factory;

        /// <summary>結果フローサービス</summary>
        private Privano.Neo.Afp.IWcfService _service;

        /// <summary>EventLog.ExecuteLogsに使用する結果フロー</summary>
        private Privano.Neo.Afp.ResultFlows _resultFlows;

        /// <summary>EventLog.ExecuteLogsに使用する結果フロー(コマンド)</summary>
        private Privano.Neo.ResultCom _com;

        #endregion


        #region コンストラクタ・デストラクタ

        /// <summary>
        /// デフォルトのコンストラクタです。
        /// </summary>
        public Engine() {

            Logging.DebugBegan();

            // This constructor leaves Verbose null and creates no result-flow channel. A console
            // run calls Verbose.IsUsually(), so Verbose must be assigned before Execute whenever
            // Starter is not GUI.
            this.Starter = string.Empty;
            this.ExclusiveControl = ExclusiveControl.NonControlled;
            this.Verbose = null;
            // The shared control file sits directly under the Neo root, e.g. a root of C:\Neo
            // gives C:\Neo\~JxProcessExclusion. Processes only exclude each other when they all
            // resolve the same root.
            this.processControlFileFullPath = String.Format("{0}\\{1}", Common.GetNeoRoot(), PROCESS_CONTROL_FILE_NAME);
        }

        /// <summary>
        /// Loggingクラスのインスタンスを引数に取るコンストラクタです。
        /// </summary>
        /// <param name="instance">Loggingクラスのインスタンス</param>
        public Engine(Logging instance)
            : base(instance) {

            Logging.DebugBegan();

            // Same defaults as the parameterless constructor, plus IsDuplicateExitCode False.
            // Verbose is not touched here, so callers still set it before a console run.
            this.Starter = string.Empty;
            this.ExclusiveControl = ExclusiveControl.NonControlled;
            this.processControlFileFullPath = String.Format("{0}\\{1}", Common.GetNeoRoot(), PROCESS_CONTROL_FILE_NAME);
            this.IsDuplicateExitCode = IsDuplicateExitCode.False;

            #region EventLog.ExecuteLogsに使用する結果フローサービスの設定

            // The pipe address is derived from the relation ID of the inherited SucceedingLog, so
            // the base(instance) call must already have prepared that log.
            string wcfEndPointAddress = Common.GetWcfEndPointAddress(WcfServices.ResultService, base.SucceedingLog.RelationID);
            // A failure while building the binding, factory or channel is only logged and the
            // fields stay null. setResultFlows wraps every use of them in a catch-all, so the
            // transfer itself still runs.
            try {
                this._binding = new NetNamedPipeBinding();
                this._factory = new ChannelFactory<IWcfService>(this._binding, wcfEndPointAddress);
                this._service = this._factory.CreateChannel();
                this._resultFlows = new ResultFlows();
                this._com = new ResultCom();
            }
            catch (Exception ex) { Logging.DebugException(ex); }

            #endregion
        }

        #endregion


        #region 公開メソッド定義

        /// <summary>
        /// 実行シーケンス
        /// </summary>
        public void Execute() {

            // ロギングインスタンス作成
            this.createLoggingInstance();

            // フィールド変数初期化
            this.clearVariables();

            // JxMethodが、他のプロセスによって実行中ではないことを確認して、他のプロセスのJxMethod実行を抑止する
            if (this.isExecutable()) {

                // this.JxMethodInstance.Startedイベント未到達
                this.transmissionThread = new Thread(new ThreadStart(this.executeTransmission));
                // Reached only after isExecutable returned true, i.e. this process heads the
                // control file. The thread runs executeTransmission, whose handlers move
                // processState to Executing and then to Ended or Cancelled.
                this.transmissionThread.Name = "JXMCTransfer";
                this.transmissionThread.Start();

                Logging.Debug("通信スレッド開始‡‡‡‡‡‡‡‡‡‡‡‡‡‡‡‡‡‡‡‡‡‡‡‡‡‡‡‡");

                Logging.Debug(string.Format("processState 1 is {0}", this.processState.ToString()));

                // Cleared so that closeDialog does nothing until showExecuting creates the
                // executing dialog.
                this.informationDialog = null;

                // 通信ダイアログ表示
                while (true) {

                    // 実行中情報ダイアログ表示
                    if (ProcessState.Executing == this.processState) {

                        // showExecuting sets displayed before showing anything, so the executing
                        // dialog or console text appears at most once. In GUI mode its ShowDialog
                        // blocks this loop until the dialog closes.
                        if (this.displayed == false) {
                            this.showExecuting();

                            Logging.Debug(string.Format("processState 2 is {0}", this.processState.ToString()));
                        }
                    }

                    // 通信終了またはキャンセルの場合
                    if ((ProcessState.Ended == this.processState) || ProcessState.Cancelled == this.processState) {
                        // Only Ended or Cancelled leave the loop. Executable (thread started but
                        // Started not yet raised) and Executing keep polling.
                        break;
                    }

                    // With WATCH_INTERVAL (100), sleepInterval computes count 0 and makes one
                    // pass. Because processState is no longer Waiting here, that pass returns
                    // after Application.DoEvents without sleeping.
                    sleepInterval(WATCH_INTERVAL);
                }
            }

            // Reached both after a finished transfer and when isExecutable refused the run. In the
            // latter case processState is Cancelled, Broken or Ended.
            Logging.Debug(string.Format("processState 3 is {0}", this.processState.ToString()));

            // プロセス排他ファイル削除のためのMutex取得
            if (ProcessState.Broken != this.processState) {
                // isExecuted true makes getMutex ignore a Cancelled state and retry until it owns
                // the mutex or mutex creation fails. This matters because this process's own
                // control-file line must still be removed after a cancel.
                this.getMutex(true);
            }

            // A failed getMutex above sets Broken, so the control file is not touched while the
            // mutex is not held.
            if (ProcessState.Broken != this.processState) {

                // プロセス排他ファイル削除
                this.deleteProcessFile();

                // プロセス排他ファイル削除終了のためのMutex解放
                this.endMutex();
            }

            // 中断の場合はここで終了し、キャンセル
            if (ProcessState.Cancelled == this.processState) {
                // A cancel takes precedence over the normal ending. ReturnCode becomes Cancelled
                // even when onCancelled copied a different code from the method.
                this.ReturnCode = ReturnCode.Cancelled;
                this.showCancel();

                // Returning here skips showExecute, so only the cancel summary is shown.
                return;
            }

            // 正常終了表示
            this.showExecute();
        }

        /// <summary>
        /// ログIDと戻り値より、電文が保持していたエラーメッセージと、フローログ記録情報より、コンソール表示用のエラーメッセージを作成します。
        /// </summary>
        /// <param name="relationId">ログID</param>
        /// <param name="returnCode">戻り値</param>
        /// <returns>コンソール表示用のエラーメッセージ</returns>
        public static string GetResultMessages(string relationId, int returnCode) {

            Logging.DebugBegan();

            // Collects every execute-log message for the relation ID. For return codes other than
            // 0 and 6, it also adds one Error or Fatal entry from the operation log. The result is
            // an empty string when neither file has a match.
            StringBuilder result = new StringBuilder();

            // フローログ正常終了記録取得
            string resultFile = String.Format("{0}\\{1}\\{2:yyyyMMdd}.xml"
                                            , Common.GetInstance().ApplicationPath
                                            , Common.GetSystemSettings("OutputExecuteLogFolder")
                                            , DateTime.Now);

            // The execute log is one XML file per local day, named yyyyMMdd.xml under the
            // OutputExecuteLogFolder setting, so only records in today's file are found. A run
            // that passes midnight therefore reads the new day's file.
            try {
                // A missing file simply leaves this part of the result empty.
                if (new FileInfo(resultFile).Exists) {
                    XElement localLogs = XElement.Load(resultFile);
                    // Records whose RelationID matches are ordered newest first by comparing
                    // LogDateTime as text, and each Message is appended. A record lacking
                    // RelationID or LogDateTime throws while the sort is built, before any append,
                    // so nothing from this file is added and the catch below logs the exception.
                    foreach (XElement fl in 
                        from message
                        in localLogs.Elements().Where(c => c.Element("RelationID").Value.Equals(relationId)).OrderByDescending(c => c.Element("LogDateTime").Value)
                        select new XElement("Log",
                                                new XElement("LogDateTime", (string)message.Element("LogDateTime")),
                                                new XElement("Message", (string)message.Element("Message")),
                                                new XElement("Guidance", ""))
                        ) {

                        // Stored messages hold the four characters \r\n as literal text. They are
                        // turned into real line breaks, and each message is followed by a blank
                        // line.
                        result.Append(fl.Element("Message").Value.Replace(@"\r\n", "\r\n"));
                        result.Append("\r\n");
                        result.Append("\r\n");
                    }
                }
            }
            catch (Exception ex) {
                Logging.DebugException(ex);
            }

            // Return code 0 (normal) and 6 (cancel, per the case labels) add nothing more. Any
            // other value is treated as abnormal and appends the latest matching operation-log
            // error.
            switch (returnCode) {
                // 正常・通信資源開設等対象外プロトコル
                case 0:
                    // ※※※ 何もしない ※※※
                    break;
                // 取消
                case 6:
                    // ※※※ 何もしない ※※※
                    break;
                // 上記以外（異常）
                default:

                    // The operation log uses the same per-day file naming as the execute log, but
                    // under the OutputOperationLogFolder setting.
                    string operationLogFile = string.Empty;

                    // フローログ異常終了記録取得
                    operationLogFile = String.Format("{0}\\{1}\\{2:yyyyMMdd}.xml"
                                                    , Common.GetInstance().ApplicationPath
                                                    , Common.GetSystemSettings("OutputOperationLogFolder")
                                                    , DateTime.Now);

                    try {
                        if (new FileInfo(operationLogFile).Exists) {
                            XElement localLogs = XElement.Load(operationLogFile);

                            // Keeps only this relation's records with Status Error or Fatal,
                            // excluding LogID 20101052. After sorting newest first, the loop body
                            // runs once because of the break.
                            foreach (XElement fl in 
                                from message
                                in localLogs.Elements().Where(c => c.Element("RelationID").Value.Equals(relationId)
                                                                   && (c.Element("Status").Value.Equals("Error") || c.Element("Status").Value.Equals("Fatal"))
                                                                   && !new string[] {
                                                                                     "20101052"
                                                                                    }.Contains(c.Element("LogID").Value)
                                                                    ).OrderByDescending(c => c.Element("LogDateTime").Value)
                                select new XElement("Log",
                                                        new XElement("LogDateTime", (string)message.Element("LogDateTime")),
                                                        new XElement("Message", (string)message.Element("Message")),
                                                        new XElement("Guidance", (string)message.Element("Guidance")))
                                ) {
                                // Guidance follows the message after a blank line, with the same
                                // literal \r\n conversion, so the block reads message, blank line,
                                // guidance.
                                result.Append(fl.Element("Message").Value.Replace(@"\r\n", "\r\n"));
                                result.Append("\r\n");
                                result.Append("\r\n");
                                result.Append(fl.Element("Guidance").Value.Replace(@"\r\n", "\r\n"));
                                result.Append("\r\n");

                                // Only the newest qualifying error is reported.
                                break;
                            }
                        }
                    }
                    catch (Exception ex) {
                        Logging.DebugException(ex);
                    }

                    break;
            }

            return result.ToString();
        }

        /// <summary>
        /// ログIDより、フローログ記録情報から最新の実行日時を取得します。
        /// </summary>
        /// <param name="relationId">ログID</param>
        /// <param name="returnCode">戻り値</param>
        /// <returns>実行日時</returns>
        public static string GetDateTimeOfExecute(string relationId, int returnCode) {

            Logging.DebugBegan();

            // Reads the same daily execute log as GetResultMessages. Returns the LogDateTime text
            // of the newest record for the relation ID, or an empty string when the file or a
            // matching record is missing.
            StringBuilder result = new StringBuilder();

            // フローログ正常終了記録取得
            string resultFile = String.Format("{0}\\{1}\\{2:yyyyMMdd}.xml"
                                            , Common.GetInstance().ApplicationPath
                                            , Common.GetSystemSettings("OutputExecuteLogFolder")
                                            , DateTime.Now);

            try {
                if (new FileInfo(resultFile).Exists) {
                    XElement localLogs = XElement.Load(resultFile);
                    foreach (XElement message in localLogs.Elements().Where(c => c.Element("RelationID").Value.Equals(relationId)).OrderByDescending(c => c.Element("LogDateTime").Value)) {
                        result.Append(message.Element("LogDateTime").Value);
                        // Only the first record of the descending text order, i.e. the newest, is
                        // used.
                        break;
                    }
                }
            }
            catch (Exception ex) {
                Logging.DebugException(ex);
            }

            return result.ToString();
        }

        #region Resources

        /// <summary>
        /// リソースから値を取得します。
        /// </summary>
        /// <param name="name">リソース名称</param>
        public static string GetResourceValue(string name) {

            Logging.DebugBegan();

            // A new ResourceManager over this assembly's StringTableMultiLanguage table is built
            // on every call. GetString returns null for a name the table lacks. The console
            // methods use the returned value either as an embedded file name or as a format
            // argument.
            Assembly asm = Assembly.GetExecutingAssembly();
            return new ResourceManager(CONSOLE_MESSAGE_RESOURCES_PATH + "." + CONSOLE_MESSAGE_RESOURCES_TABLE, asm).GetString(name);
        }

        /// <summary>
        /// リソースからストリームを取得します。
        /// </summary>
        /// <param name="name">リソース名</param>
        /// <returns>リソースファイルから取得したストリーム</returns>
        public static Stream GetStreamInResources(string name) {

            Logging.DebugBegan();

            // The embedded resource is looked up by manifest name, e.g. name "X.txt" becomes
            // Privano.Neo.JxClient.Resources.X.txt. GetManifestResourceStream returns null when no
            // such resource exists, and the callers dispose the returned stream.
            Assembly resourceAssembly = Assembly.GetExecutingAssembly();
            ResourceManager resourceManager = new ResourceManager(CONSOLE_MESSAGE_RESOURCES_PATH, resourceAssembly);

            // リソースToStreamに変換する
            return resourceAssembly.GetManifestResourceStream(CONSOLE_MESSAGE_RESOURCES_PATH + "." + name);
        }

        #endregion

        #endregion


        #region 非公開メソッド定義

        /// <summary>
        /// フィールド変数初期化
        /// </summary>
        protected void clearVariables() {

            Logging.DebugBegan();

            // Starter is compared after ToUpper, so "gui" or "Gui" also selects dialogs. Any other
            // value, including the empty default, means console mode with a Ctrl-C handler. A null
            // Starter throws here.
            if (this.Starter.ToUpper().Equals(STARTER_TYPE_GUI)) {
                Application.EnableVisualStyles();
            }
            else {
                // キャンセルキーのハンドラ追加
                Console.CancelKeyPress += new ConsoleCancelEventHandler(this.onPressedCancelKey);
            }

            // Results start as success and are overwritten later by onEnded, onCancelled, the
            // exclusion dialog or the failure branches of isExecutable.
            this.LastErrorLevel = ErrorLevel.Success;
            this.LastHttpStatus = string.Empty;
            this.LastResultCode = ResultCode.Success;
            // Waiting is the undecided state that isExecutable, getMutex and sleepInterval test
            // for, so each run must start from it.
            this.processState = ProcessState.Waiting;

            this.informationDialog = null;
        }

        /// <summary>
        /// プロセス排他実行抑止制御獲得コルーチン
        /// </summary>
        /// <param name="isExecuted">工程フロー判定以外で実行 : TRUE／工程フロー判定実行中 : FALSE</param>
        protected void getMutex(bool isExecuted) {

            Logging.DebugBegan();

            Logging.Debug("\n------------------------------\nGetMutex\n------------------------------");

            // The mutex name is Global\ followed by MutexProcessName and the process name with
            // ".vshost" removed, e.g. "A" and "JxClient" give Global\AJxClient. The Global prefix
            // places it in the machine-wide namespace. Only processes that build the same name
            // exclude each other.
            string mutexValue = string.Empty;

            // プロセス名を取得
            string processName = Process.GetCurrentProcess().ProcessName.Replace(".vshost", string.Empty);

            // ネームスペース変更はexe実行が出来なくなるため、廃止
            mutexValue = string.Format("{2}{0}{1}", this.MutexProcessName, processName, @"Global\");

            // プロセス排他制御（Mutex取得）
            while (true) {

                // During the pre-run check, a cancel ends the wait without owning the mutex. After
                // the run (isExecuted true) cancels are ignored so the file can still be updated.
                if (!isExecuted && ProcessState.Cancelled == this.processState) {
                    break;
                }

                // Mutexオブジェクトの作成
                try {
                    // Each attempt opens or creates the named mutex without requesting ownership.
                    // Ownership is tested separately below.
                    this.mutex = new Mutex(false, mutexValue);

                    Logging.Debug("Mutexのインスタンス作成に成功しました。");
                }
                catch (Exception appEx) {

                    Logging.Debug(string.Format("Mutex ApplicationException {0}", appEx.Message));

                    // A creation failure is logged as fatal 20101136 and marks the run Broken.
                    // Callers then skip endMutex or see a null mutex there.
                    this.putFatal("20101136", appEx);

                    this.processState = ProcessState.Broken;

                    break;
                }

                // Mutexオブジェクトの所得を待機
                if (this.mutex.WaitOne(0, false)) {
                    Logging.Debug("Mutexを独占しました。");
                    return;
                }
                else {
                    Logging.Debug("Mutexを独占できませんでした。");

                    // A busy mutex is closed and the loop retries immediately, with no pause
                    // between attempts. It stops once the mutex is free, the run is cancelled
                    // (pre-run only), or creation fails.
                    this.mutex.Close();
                    this.mutex = null;
                }
            }
        }

        /// <summary>
        /// プロセス排他実行抑止制御終了コルーチン
        /// </summary>
        protected void endMutex() {

            Logging.DebugBegan();

            Logging.Debug("\n------------------------------\nEndMutex\n------------------------------");

            // Null means getMutex did not obtain the mutex, through a cancel or a creation
            // failure, so there is nothing to release. ReleaseMutex below needs the owning thread;
            // getMutex and endMutex are both called from the thread running Execute.
            if (this.mutex == null)
                return;

            // Mutexオブジェクトを解放
            this.mutex.ReleaseMutex();

            // Mutexオブジェクトを解放
            this.mutex.Close();
            // Clearing the field lets the next getMutex/endMutex pair start from a known empty
            // state.
            this.mutex = null;

            Logging.Debug("Mutexを解放・終了しました。");
        }

        /// <summary>
        /// 実行可能の判定
        /// </summary>
        /// <returns>実行可能 : TRUE／実行可能ではない : FALSE</returns>
        protected bool isExecutable() {

            Logging.DebugBegan();

            // Mutex取得
            this.getMutex(false);

            // 実行中のプロセスなし
            if (ProcessState.Waiting == this.processState) {

                // プロセス排他ファイル新規作成
                this.writeProcessFile();

                // Mutex解放
                this.endMutex();
            }

            // This process's own line was appended once above. Each pass then takes the mutex,
            // lets watchProcesses prune the file and decide Executable or Waiting, and releases
            // the mutex. It then warns or sleeps PROCESS_WATCH_INTERVAL before trying again, and
            // exits as soon as processState leaves Waiting.
            while (true) {

                // 実行中のプロセスなし
                if (ProcessState.Waiting != this.processState) {
                    // Taken when the first getMutex or writeProcessFile already left a non-Waiting
                    // state (Cancelled or Broken), so no polling happens.
                    break;
                }

                // Mutex取得
                this.getMutex(false);

                // 実行可能な状態
                if (ProcessState.Waiting != this.processState) {
                    // getMutex leaves Waiting only on a cancel or Broken, and then the mutex is
                    // not held and must not be released.
                    break;
                }

                // プロセス排他実行制御ファイルの監視
                this.watchProcesses();

                // Mutex解放
                this.endMutex();

                // プロセス実行可能を確認
                if (ProcessState.Waiting != this.processState) {
                    // Executable means this process's line is the first live one. Broken means the
                    // control file could not be read or written.
                    break;
                }

                // 排他制御ではない
                if (ExclusiveControl.NonControlled == this.ExclusiveControl) {

                    // プロセスは終了
                    this.putError("20101146", Process.GetCurrentProcess().Id.ToString());

                    // 実行可能ではない状態
                    this.processState = ProcessState.Ended;

                    // Without exclusive control, a busy slot is not waited for. Error 20101146
                    // with this process ID is logged and the state becomes Ended, which falls into
                    // the SystemError branch below. Execute then removes this process's line and
                    // shows the normal result.
                    break;
                }

                // 未だ警告を発していない
                if (!this.warned) {

                    // 実行抑止警告
                    this.showExclusion();

                    // In GUI mode, showExclusion may have set Cancelled from the question dialog.
                    // In console mode it returns at once, the state is still Waiting, warning
                    // 20101100 is logged, and showWaiting prints the waiting text.
                    if (ProcessState.Waiting == this.processState) {
                        this.putWarn("20101100", Process.GetCurrentProcess().Id.ToString());
                    }
                    else {
                        // プロセスは終了
                        this.putError("20101146", Process.GetCurrentProcess().Id.ToString());

                        // After a cancel in the question dialog, error 20101146 is logged and the
                        // loop ends. The Cancelled branch below then writes the cancel record.
                        break;
                    }

                    // 待機状態表示
                    this.showWaiting();
                }

                // プロセス実行終了が決定した場合
                if (ProcessState.Waiting != this.processState) {
                    // Between passes, a Cancel on the waiting dialog (via callbackWaitingDialog)
                    // or Ctrl-C in the console can set Cancelled.
                    break;
                }

                // Pumps window messages so the modeless waiting dialog stays responsive.
                // sleepInterval(8000) then makes up to 81 passes of 100 ms and stops early once
                // the state leaves Waiting.
                Application.DoEvents();

                // 一定時間スリープ
                this.sleepInterval(PROCESS_WATCH_INTERVAL);
            }

            // 待機状態中の画面をクローズ
            this.closeDialog();

            // 実行可能
            if (ProcessState.Executable == this.processState) {
                // Only Executable lets Execute start the transfer thread. The waiting dialog has
                // been closed just above.
                return true;
            }
            else if (ProcessState.Cancelled == this.processState) {

                // putCancel logs the cancel using ReturnCode as already set to Cancelled by the
                // question dialog, the waiting-dialog callback or the Ctrl-C handler.
                this.putCancel();

                return false;
            }
            else if (ProcessState.Broken == this.processState) {

                // Broken means the mutex or the control file failed. It is reported as
                // SystemPending with failure 20101866, with the host URL as the message argument.
                this.ReturnCode = ReturnCode.SystemPending;

                this.putFailure("20101866", this.JxMethodInstance.HttpParameters.HostUrl);

                return false;
            }

            // 不測の事態
            this.ReturnCode = ReturnCode.SystemError;

            // Any other state, which in these paths is Ended from the NonControlled branch, is
            // reported as SystemError with the same failure ID.
            this.putFailure("20101866", this.JxMethodInstance.HttpParameters.HostUrl);

            return false;
        }

        /// <summary>
        /// プロセス排他実行制御ファイル記録
        /// </summary>
        protected void writeProcessFile() {

            Logging.DebugBegan();

            Logging.Debug("\n------------------------------\nWriteProcessFile\n------------------------------");

            // プロセス取得処理
            Process myProcess = System.Diagnostics.Process.GetCurrentProcess();

            // The .vshost suffix is dropped so a process started under the debugger host registers
            // under the name that watchProcesses compares.
            int processId = myProcess.Id;
            string processName = myProcess.ProcessName.Replace(".vshost", string.Empty);

            Logging.Debug(string.Format("このプロセスは{0} {1}です。", processId, processName));

            StringBuilder process = new StringBuilder();

            // The file is created when absent, then one line per registration is appended, e.g.
            // process 4321 named JxClient adds "4321,JxClient". isExecutable calls this while
            // holding the mutex, so appends from different processes do not interleave.
            try {
                // プロセス排他制御ファイルの存否チェック
                if (!File.Exists(this.processControlFileFullPath)) {
                    File.CreateText(this.processControlFileFullPath).Close();
                }

                // 取得プロセスをファイルに追記
                process.Append(string.Format("{0}{1}{2}", processId, COLUMN_SEPARATER, processName));

                using (StreamWriter sw = new StreamWriter(this.processControlFileFullPath, true, Encoding.UTF8)) {
                    sw.WriteLine(process.ToString());
                }
            }
            catch (IOException ioex) {
                // Any I/O or other failure is logged as fatal 20101136 and marks the run Broken,
                // so isExecutable skips polling.
                this.putFatal("20101136", ioex);

                this.processState = ProcessState.Broken;
            }
            catch (Exception ex) {
                this.putFatal("20101136", ex);

                this.processState = ProcessState.Broken;
            }
        }

        /// <summary>
        /// プロセス実行制御ファイル監視
        /// </summary>
        protected void watchProcesses() {

            Logging.DebugBegan();

            Logging.Debug("\n------------------------------\nWatchProcesses\n------------------------------");

            // プロセス取得処理
            Process myProcess = System.Diagnostics.Process.GetCurrentProcess();

            int processId = myProcess.Id;
            string processName = myProcess.ProcessName.Replace(".vshost", string.Empty);

            Logging.Debug(string.Format("このプロセスは{0} {1}です。", processId, processName));

            // Entries are keyed by line index 0, 1, 2, ... in file order, as filled by
            // setProcessDictionary.
            SortedDictionary<int, string[]> dictionary = new SortedDictionary<int, string[]>();

            // プロセス排他制御ファイルの読込み
            this.setProcessDictionary(dictionary);

            // 不測の事態
            if (ProcessState.Broken == this.processState) {
                // A read failure has already been logged and marked Broken, so the file is not
                // rewritten.
                return;
            }

            // Keys are exactly 0 to Count-1, so this copies them into an array in order. Iterating
            // the copy allows entries to be removed from the dictionary inside the loop below.
            int[] lineNo = new int[dictionary.Count];

            foreach (int line in dictionary.Keys) {
                lineNo[line] = line;
            }

            int id = 0;
            string name = string.Empty;

            // Lines are checked in file order. Malformed entries, entries for another executable
            // name, and entries whose process cannot be found or fails Common.IsResponding are
            // dropped. The first surviving entry decides the outcome and stops the scan, so later
            // lines are kept as they are.
            foreach (int no in lineNo) {

                // プロセスIDがINTに変換不可であれば、プロセス排他制御ファイルから削除
                if (!int.TryParse(dictionary[no][0], out id)) {
                    dictionary.Remove(no);
                    continue;
                }

                // プロセス名が空であれば、プロセス排他制御ファイルから削除
                if (dictionary[no][1].Equals(string.Empty)) {
                    dictionary.Remove(no);
                    continue;
                }

                // プロセス名が違っていれば、プロセス排他制御ファイルから削除
                if (!dictionary[no][1].Equals(processName)) {
                    dictionary.Remove(no);
                    continue;
                }

                // プロセス取得処理
                try {
                    // GetProcessById throws when no process has that ID. This is handled like a
                    // non-responding process: the line is removed.
                    Process process = Process.GetProcessById(id);
                    if (!Common.IsResponding(process)) {
                        dictionary.Remove(no);
                        continue;
                    }
                }
                catch (Exception ex) {
                    string exp = ex.Message;
                    dictionary.Remove(no);
                    continue;
                }

                // ここまできたらプロセスIDを比較
                Logging.Debug(string.Format("プロセスID比較までやってきました。{0} : {1}", processId, id));

                // 同じプロセスIDであれば、通信実行可能として、走査終了
                if (id == processId) {
                    // Example: lines "x,JxClient", "1200,Other", "4321,JxClient" with this process
                    // being 4321 drop the first two lines and end here as Executable. A live
                    // "3000,JxClient" placed earlier would make the state Waiting instead.
                    this.processState = ProcessState.Executable;
                    break;
                }

                // 違いプロセスIDが一つでもあれば、通信中で、走査終了
                this.processState = ProcessState.Waiting;
                // Another live process of the same name is ahead, so this one keeps waiting. If no
                // line survives at all, this method leaves processState unchanged. The pruned
                // dictionary is then written back for every process to see.
                break;
            }

            // プロセス排他制御ファイルの記録
            this.updateProcessFile(dictionary);
        }

        /// <summary>
        /// プロセス排他実行制御ファイル削除
        /// </summary>
        protected void deleteProcessFile() {

            Logging.DebugBegan();

            Logging.Debug("\n------------------------------\nDeleteProcessFile\n------------------------------");

            // プロセス取得処理
            Process myProcess = System.Diagnostics.Process.GetCurrentProcess();

            int processId = myProcess.Id;
            string processName = myProcess.ProcessName.Replace(".vshost", string.Empty);

            Logging.Debug(string.Format("このプロセスは{0} {1}です。", processId, processName));

            SortedDictionary<int, string[]> dictionary = new SortedDictionary<int, string[]>();

            // プロセス排他制御ファイルの読込み
            this.setProcessDictionary(dictionary);

            // 不測の事態
            if (ProcessState.Broken == this.processState) {
                return;
            }

            // Same index copy as in watchProcesses, so entries can be removed while iterating.
            int[] lineNo = new int[dictionary.Count];

            foreach (int line in dictionary.Keys) {
                lineNo[line] = line;
            }

            int id = 0;
            string name = string.Empty;

            // Only this process's own line is removed, and only when it is well formed, names this
            // process and passes Common.IsResponding. All other lines are written back unchanged,
            // and the file is deleted once the last line is gone.
            foreach (int no in lineNo) {

                // プロセス取得処理
                if (int.TryParse(dictionary[no][0], out id)
                    && !dictionary[no][1].Equals(string.Empty)
                    && dictionary[no][1].Equals(processName)) {

                    // プロセス取得処理
                    try {
                        Process process = Process.GetProcessById(id);
                        if (!Common.IsResponding(process)) {
                            continue;
                        }
                    }
                    catch (Exception ex) {
                        string exp = ex.Message;
                        continue;
                    }

                    // 同じプロセスIDであれば、プロセス排他制御ファイルから行削除
                    if (id == processId) {
                        // The scan stops at the first match, so a second line with the same ID
                        // would remain.
                        dictionary.Remove(no);
                        break;
                    }
                }
            }

            // プロセス排他制御ファイルの記録
            this.updateProcessFile(dictionary);
        }

        /// <summary>
        /// プロセス情報ディクショナリ読込み
        /// </summary>
        /// <param name="dictionary">プロセス情報ディクショナリ</param>
        protected void setProcessDictionary(SortedDictionary<int, string[]> dictionary) {

            Logging.DebugBegan();

            try {
                // プロセス排他制御ファイルの存否チェック
                using (StreamReader sr = new StreamReader(this.processControlFileFullPath, Encoding.UTF8)) {

                    string line = string.Empty;

                    while (!sr.EndOfStream) {
                        // Each line is split at every comma, keeping empty parts. A line without a
                        // comma has one part, so data[1] throws and the whole read is treated as
                        // Broken.
                        string[] data = sr.ReadLine().Split(new string[] { COLUMN_SEPARATER }
                                                            , StringSplitOptions.None);

                        // ".vshost" is stripped from stored names as well, so lines written from
                        // either host form compare equal to the current name.
                        data[1] = data[1].Replace(".vshost", string.Empty);

                        // dictionary.Count before the add is the next line index, giving
                        // consecutive keys from 0 when the passed dictionary starts empty.
                        // SortedDictionary then yields them in file order.
                        dictionary.Add(dictionary.Count, data);
                    }
                }
            }
            catch (Exception ex) {
                this.putFatal("20101136", ex);

                this.processState = ProcessState.Broken;
            }
        }

        /// <summary>
        /// プロセス情報ディクショナリ記入
        /// </summary>
        /// <param name="dictionary">プロセス情報ディクショナリ</param>
        protected void updateProcessFile(SortedDictionary<int, string[]> dictionary) {

            Logging.DebugBegan();

            try {

                // An empty dictionary deletes the file rather than leaving it empty, and the next
                // writeProcessFile recreates it. Otherwise the file is overwritten (append false)
                // with one "id,name" line per entry in key order.
                if (dictionary.Keys.Count <= 0) {
                    File.Delete(this.processControlFileFullPath);
                }
                else {
                    using (StreamWriter sw = new StreamWriter(this.processControlFileFullPath, false, Encoding.UTF8)) {
                        foreach (string[] line in dictionary.Values) {
                            sw.WriteLine(String.Format("{0}{1}{2}"
                                                        , line[0]
                                                        , COLUMN_SEPARATER
                                                        , line[1]));
                        }
                    }
                }
            }
            catch (Exception ex) {
                // A write or delete failure marks the run Broken, the same as a read failure.
                this.putFatal("20101136", ex);

                this.processState = ProcessState.Broken;
            }
        }

        /// <summary>
        /// 実行中スレッドの状態確認
        /// </summary>
        protected void sleepInterval(int milleseconds) {

            // 100ミリ秒分待つ回数
            int count = (milleseconds > WATCH_INTERVAL ? (milleseconds / WATCH_INTERVAL) : 0);

            // count is milliseconds/100 above 100 and 0 otherwise, and the loop runs count+1
            // passes, e.g. 8000 gives 81 passes of up to 100 ms. A pass that finds processState
            // other than Waiting returns before sleeping, so in any other state the call is one
            // DoEvents with no delay.
            for (int i = 0; i <= count; i++) {
                Application.DoEvents();

                // キャンセル要求発生
                if (ProcessState.Waiting != processState) {
                    break;
                }

                Thread.Sleep(WATCH_INTERVAL);
            }

        }

        /// <summary>
        /// 設定ファイルを取得する
        /// </summary>
        /// <returns>設定ファイル</returns>
        protected string getSettingFile() {

            Logging.DebugBegan();

            // Box receive (continuous receive) has no settings file to show, so dialogs and
            // console text receive an empty string; the other modes show JxMethodInstance.File.
            if (SendOrReceive.BoxReceive == this.JxMethodInstance.SendOrReceive) {
                return string.Empty;
            }

            return this.JxMethodInstance.File;
        }

        /// <summary>
        /// 待機状態ダイアログの終了
        /// </summary>
        protected void closeDialog() {

            Logging.DebugBegan();

            // Nothing to close until showWaiting, showExecuting or a result method has created a
            // dialog.
            if (this.informationDialog == null) {
                return;
            }

            try {

                //Marshalling
                if (this.informationDialog.InvokeRequired) {
                    // onEnded calls this from the transfer thread, so the call is re-sent through
                    // Invoke to the dialog's UI thread. There InvokeRequired is false and the code
                    // below closes the dialog.
                    SetCloseDialogCallback setCloseDialog = new SetCloseDialogCallback(this.closeDialog);
                    this.informationDialog.Invoke(setCloseDialog);

                    return;
                }
            }
            catch (Exception ex) {
                // Errors while marshalling, for example when the window no longer has a handle,
                // are only logged.
                Logging.DebugException(ex);

                return;
            }

            try {

                // Closing a dialog shown with ShowDialog ends that modal call. Closing the
                // executing dialog here lets showExecuting return on the main thread.
                this.informationDialog.Close();

                this.informationDialog.Dispose();
            }
            catch (Exception ex) {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// 待機中ダイアログコールバック関数
        /// </summary>
        /// <param name="result">待機中ダイアログ表示結果</param>
        protected void callbackWaitingDialog(TransferingDialog.Result result) {

            Logging.DebugBegan();

            // Once the state is Executable the dialog result is ignored, so a close reported after
            // the run was granted is not turned into a cancel. Otherwise Cancel ends the wait as
            // Cancelled and OK keeps waiting.
            if (ProcessState.Executable == this.processState) {
                return;
            }
            else if (TransferingDialog.Result.Cancelled == result) {
                this.processState = ProcessState.Cancelled;
                this.ReturnCode = ReturnCode.Cancelled;
            }
            else if (TransferingDialog.Result.OK == result) {
                this.processState = ProcessState.Waiting;
            }
        }

        /// <summary>
        /// 待機状態ダイアログ表示
        /// </summary>
        protected void showWaiting() {

            Logging.DebugBegan();

            if (this.Starter.ToUpper().Equals(STARTER_TYPE_GUI)) {

                // The waiting dialog is shown modeless (Show, not ShowDialog) so isExecutable
                // keeps polling. Its result reaches callbackWaitingDialog, and closeDialog
                // disposes it when the wait ends.
                this.informationDialog = new frmExecutionWaiting();

                this.informationDialog.Protocol = PROTOCOL_SHORT;
                this.informationDialog.User = this.JxMethodInstance.User;
                this.informationDialog.File = this.getSettingFile();
                this.informationDialog.SendOrReceive = this.JxMethodInstance.SendOrReceive;
                this.informationDialog.TransmissionDataFile = this.JxMethodInstance.GetTransmissionFiles();

                this.informationDialog.SetDialogClosedCallback(new TransferingDialog.DialogClosedCallback(this.callbackWaitingDialog));

                this.informationDialog.Show();
                this.informationDialog.Refresh();

            }
            else {

                // Console text is printed only at the usual verbosity. Verbose must be non-null
                // here.
                if (this.Verbose.IsUsually()) {

                    string resourceName = string.Empty;
                    string sendOrReceive = string.Empty;

                    // Jx転送サービス 送受信モード
                    if (SendOrReceive.Send == this.JxMethodInstance.SendOrReceive) {
                        // Each mode selects a resource whose value names an embedded text
                        // template, plus a localized mode label. Box receive reuses the receive
                        // template with the continuous-receive label.
                        resourceName = JxClient.Engine.CONSOLE_MESSAGE_NAME_WAITINGSEND_FILENAME;
                        sendOrReceive = JxClient.Engine.GetResourceValue(CONSOLE_MESSAGE_NAME_SENDORRECEIVE_SEND);
                    }

                    // Jx転送サービス 送受信モード
                    if (SendOrReceive.Receive == this.JxMethodInstance.SendOrReceive) {
                        resourceName = JxClient.Engine.CONSOLE_MESSAGE_NAME_WAITINGRECEIVE_FILENAME;
                        sendOrReceive = JxClient.Engine.GetResourceValue(CONSOLE_MESSAGE_NAME_SENDORRECEIVE_RECEIVE);
                    }

                    // Jx転送サービス 送受信モード
                    if (SendOrReceive.BoxReceive == this.JxMethodInstance.SendOrReceive) {
                        resourceName = JxClient.Engine.CONSOLE_MESSAGE_NAME_WAITINGRECEIVE_FILENAME;
                        sendOrReceive = JxClient.Engine.GetResourceValue(CONSOLE_MESSAGE_NAME_SENDORRECEIVE_CONTINUOUSRECEIVE);
                    }


                    // リソースファイルから取得した内容
                    string resourceValue = string.Empty;

                    // Two-step lookup: GetResourceValue turns the resource name into an embedded
                    // file name, and GetStreamInResources opens that file. The template text is
                    // decoded as Shift_JIS.
                    using(Stream resourceStream = JxClient.Engine.GetStreamInResources(JxClient.Engine.GetResourceValue(resourceName))) {
                        // ※ConsoleMessageEncodingは"Shift_JIS"です。
                        using(StreamReader reader = new StreamReader(resourceStream, this.ConsoleMessageEncoding)) {
                            resourceValue = reader.ReadToEnd();
                        }
                    }

                    // Waiting template placeholders: {0} protocol name, {1} user, {2} settings
                    // file, {3} mode label, {4} transmission files. A template using an index
                    // above {4} makes string.Format throw.
                    Console.Write(
                        string.Format(resourceValue
                            , Resources.StringTableMultiLanguage.ProtocolName
                            , this.JxMethodInstance.User
                            , this.getSettingFile()
                            , sendOrReceive
                            , this.JxMethodInstance.GetTransmissionFiles())
                    );

                }
            }
        }

        /// <summary>
        /// 抑止確認ダイアログ表示
        /// </summary>
        protected void showExclusion() {

            Logging.DebugBegan();

            // Set before the mode check, so isExecutable asks (or in console mode skips asking)
            // only once per run.
            this.warned = true;

            if (!this.Starter.ToUpper().Equals(STARTER_TYPE_GUI)) {
                return;
            }

            // Modal question dialog: ShowDialog blocks the polling thread until the user answers.
            this.questionDialog = new frmExecutionExclusion();

            this.questionDialog.Protocol = PROTOCOL_SHORT;
            this.questionDialog.User = this.JxMethodInstance.User;
            this.questionDialog.File = this.getSettingFile();
            this.questionDialog.SendOrReceive = this.JxMethodInstance.SendOrReceive;
            this.questionDialog.TransmissionDataFile = this.JxMethodInstance.GetTransmissionFiles();

            this.questionDialog.ShowDialog();

            // A cancel answer marks the run Cancelled with ReturnCode Cancelled, and records a
            // SystemWarning result code with Warning error level. Any other answer keeps the state
            // Waiting.
            if (this.questionDialog.LastResult == TransferingDialog.Result.Cancelled) {
                this.processState = ProcessState.Cancelled;
                this.ReturnCode = ReturnCode.Cancelled;

                this.LastResultCode = ResultCode.SystemWarning;
                this.LastErrorLevel = ErrorLevel.Warning;
            }

            this.questionDialog.Dispose();
        }

        /// <summary>
        /// 実行中ダイアログ表示
        /// </summary>
        protected void showExecuting() {

            Logging.DebugBegan();

            // Set first so that Execute's polling loop never calls this again for the run.
            this.displayed = true;

            if (this.Starter.ToUpper().Equals(STARTER_TYPE_GUI)) {

                this.informationDialog = new frmExecution();

                this.informationDialog.Protocol = PROTOCOL_SHORT;
                this.informationDialog.User = this.JxMethodInstance.User;
                this.informationDialog.File = this.getSettingFile();
                this.informationDialog.SendOrReceive = this.JxMethodInstance.SendOrReceive;
                this.informationDialog.TransmissionDataFile = this.JxMethodInstance.GetTransmissionFiles();

                var execution = (frmExecution)this.informationDialog;
                execution.Sending = this.JxMethodInstance.HttpParameters.HostUrl;
                // The dialog receives the host URL to display and isDeadThread, through which it
                // can ask whether the transfer thread has finished.
                execution.SetHasNecessityToClosseCallback(isDeadThread);

                try {
                    // ShowDialog blocks the main thread until the dialog closes, either by
                    // closeDialog from onEnded or by the user. Exceptions while showing are only
                    // logged.
                    this.informationDialog.ShowDialog();
                }
                catch (Exception ex) {
                    Logging.DebugException(ex);
                }
            }
            else {

                if (this.Verbose.IsUsually()) {

                    string resourceName = string.Empty;
                    string sendOrReceive = string.Empty;

                    // Jx転送サービス 送受信モード
                    if (SendOrReceive.Send == this.JxMethodInstance.SendOrReceive) {
                        resourceName = JxClient.Engine.CONSOLE_MESSAGE_NAME_EXECUTIONSEND_FILENAME;
                        sendOrReceive = JxClient.Engine.GetResourceValue(CONSOLE_MESSAGE_NAME_SENDORRECEIVE_SEND);
                    }

                    // Jx転送サービス 送受信モード
                    if (SendOrReceive.Receive == this.JxMethodInstance.SendOrReceive) {
                        resourceName = JxClient.Engine.CONSOLE_MESSAGE_NAME_EXECUTIONRECEIVE_FILENAME;
                        sendOrReceive = JxClient.Engine.GetResourceValue(CONSOLE_MESSAGE_NAME_SENDORRECEIVE_RECEIVE);
                    }

                    // Jx転送サービス 送受信モード
                    if (SendOrReceive.BoxReceive == this.JxMethodInstance.SendOrReceive) {
                        resourceName = JxClient.Engine.CONSOLE_MESSAGE_NAME_EXECUTIONRECEIVE_FILENAME;
                        sendOrReceive = JxClient.Engine.GetResourceValue(CONSOLE_MESSAGE_NAME_SENDORRECEIVE_CONTINUOUSRECEIVE);
                    }


                    // リソースファイルから取得した内容
                    string resourceValue = string.Empty;

                    using(Stream resourceStream = JxClient.Engine.GetStreamInResources(JxClient.Engine.GetResourceValue(resourceName))) {
                        // ※ConsoleMessageEncodingは"Shift_JIS"です。
                        using(StreamReader reader = new StreamReader(resourceStream, this.ConsoleMessageEncoding)) {
                            resourceValue = reader.ReadToEnd();
                        }
                    }

                    // Executing template placeholders: {0} protocol name, {1} user, {2} host URL,
                    // {3} settings file, {4} mode label, {5} transmission files.
                    Console.Write(
                        string.Format(resourceValue
                            , Resources.StringTableMultiLanguage.ProtocolName
                            , this.JxMethodInstance.User
                            , this.JxMethodInstance.HttpParameters.HostUrl
                            , this.getSettingFile()
                            , sendOrReceive
                            , this.JxMethodInstance.GetTransmissionFiles())
                    );

                }

                // Console mode returns right after printing; there, a cancel arrives through
                // onPressedCancelKey instead of a dialog button.
                return;
            }

            // 中断、または、通常終了をしていない場合
            if (ProcessState.Ended != this.processState && TransferingDialog.Result.Cancelled == this.informationDialog.LastResult) {
                // 中止命令実行
                this.JxMethodInstance.Abort();
            }

            // The abort check above needs both a Cancelled dialog result and a state other than
            // Ended, so a cancel pressed after onEnded has run does not abort a finished transfer.
            Logging.Debug(string.Format("processState is {0}", this.processState.ToString()));

        }

        /// <summary>
        /// 監視したいスレッドがまだ生きているか返します。
        /// </summary>
        /// <returns>監視したいスレッドが死んでいる場合はtrue</returns>
        protected bool isDeadThread() {

            Logging.DebugBegan();

            // transmissionThread is assigned before the dialog that calls this is shown. true
            // means executeTransmission has returned.
            if (this.transmissionThread.IsAlive) {
                Logging.Debug("スレッド検査中!。スレッドは生きています。");

                return false;
            } else {
                Logging.Debug("スレッド検査中!。スレッドは死んでいます。");

                return true;
            }

        }

        /// <summary>
        /// 通常終了ダイアログ表示
        /// </summary>
        protected void showExecute() {

            Logging.DebugBegan();

            // 未使用のメモリ領域を解放（アセンブリ読込み対策）
            System.GC.Collect();

            // The GUI result dialog appears when the IsConnectEndNotified setting parses as true
            // or when the run did not succeed, so failures are shown whatever the setting says.
            if (this.Starter.ToUpper().Equals(STARTER_TYPE_GUI)) {
                if (Common.TryParseBool(Common.GetSystemSettings("IsConnectEndNotified"))
                    || ReturnCode.Success != this.ReturnCode) {

                    this.informationDialog = new frmExecutionResult();

                    var result = (frmExecutionResult)this.informationDialog; // 正常終了表示ダイアログ
                    // Date, return code and message text come from the daily execute and operation
                    // logs under this run's relation ID.
                    result.TransferedDateTime = JxClient.Engine.GetDateTimeOfExecute(this.SucceedingLog.RelationID, (int)this.ReturnCode);
                    result.TransferedReturnCode = this.ReturnCode;
                    result.TransferedResultMessage = JxClient.Engine.GetResultMessages(this.SucceedingLog.RelationID, (int)this.ReturnCode);

                    // Modal. The closeDialog call afterwards disposes the result dialog once it
                    // has been dismissed.
                    this.informationDialog.ShowDialog();

                    // 結果ダイアログも不要な為終了
                    this.closeDialog();
                }
            }
            else {

                if (this.Verbose.IsUsually()) {

                    string resourceName = JxClient.Engine.CONSOLE_MESSAGE_NAME_RESULT_FILENAME;
                    string resultTitle = JxClient.Engine.GetResourceValue(CONSOLE_MESSAGE_NAME_TITLE_RESULT);
                    string status = string.Empty;
                    // Any ReturnCode other than Success prints the abnormal status label.
                    if (ReturnCode.Success == this.ReturnCode) {
                        status = JxClient.Engine.GetResourceValue(CONSOLE_MESSAGE_NAME_STATUS_NORMAL);
                    }
                    else {
                        status = JxClient.Engine.GetResourceValue(CONSOLE_MESSAGE_NAME_STATUS_ABNORMAL);
                    }

                    // リソースファイルから取得した内容
                    string resourceValue = string.Empty;

                    using(Stream resourceStream = JxClient.Engine.GetStreamInResources(JxClient.Engine.GetResourceValue(resourceName))) {
                        // ※ConsoleMessageEncodingは"Shift_JIS"です。
                        using(StreamReader reader = new StreamReader(resourceStream, this.ConsoleMessageEncoding)) {
                            resourceValue = reader.ReadToEnd();
                        }
                    }

                    // Result template placeholders: {0} title, {1} execute time, {2} status, {3}
                    // numeric return code, {4} collected messages. showCancel fills the same
                    // template with the cancel title and status.
                    Console.Write(
                        string.Format(resourceValue
                            , resultTitle
                            , JxClient.Engine.GetDateTimeOfExecute(this.SucceedingLog.RelationID, (int)this.ReturnCode)
                            , status
                            , ((int)this.ReturnCode).ToString()
                            , JxClient.Engine.GetResultMessages(this.SucceedingLog.RelationID, (int)this.ReturnCode))
                    );

                }
            }
        }
        
        /// <summary>
        /// 中止終了ダイアログ表示
        /// </summary>
        protected void showCancel() {

            Logging.DebugBegan();

            if (this.Starter.ToUpper().Equals(STARTER_TYPE_GUI)) {
                // Unlike showExecute, the cancel dialog appears only when IsConnectEndNotified is
                // true. Execute has set ReturnCode to Cancelled before calling this.
                if (Common.TryParseBool(Common.GetSystemSettings("IsConnectEndNotified"))) {

                    this.informationDialog = new frmExecutionCancel();

                    var result = (frmExecutionCancel)this.informationDialog; //中断終了表示ダイアログ
                    result.TransferedDateTime = JxClient.Engine.GetDateTimeOfExecute(this.SucceedingLog.RelationID, (int)this.ReturnCode);
                    result.TransferedReturnCode = this.ReturnCode;
                    result.TransferedResultMessage = JxClient.Engine.GetResultMessages(this.SucceedingLog.RelationID, (int)this.ReturnCode);

                    this.informationDialog.ShowDialog();

                    // 結果ダイアログも不要な為終了
                    this.closeDialog();
                }
            }
            else {

                if (this.Verbose.IsUsually()) {

                    string resourceName = JxClient.Engine.CONSOLE_MESSAGE_NAME_RESULT_FILENAME;
                    string cancelTitle = JxClient.Engine.GetResourceValue(CONSOLE_MESSAGE_NAME_TITLE_CANCEL);
                    // The cancel status label takes the place of the normal/abnormal choice made
                    // in showExecute.
                    string status = JxClient.Engine.GetResourceValue(CONSOLE_MESSAGE_NAME_STATUS_CANCEL);

                        // リソースファイルから取得した内容
                    string resourceValue = string.Empty;

                    using(Stream resourceStream = JxClient.Engine.GetStreamInResources(JxClient.Engine.GetResourceValue(resourceName))) {
                        // ※ConsoleMessageEncodingは"Shift_JIS"です。
                        using(StreamReader reader = new StreamReader(resourceStream, this.ConsoleMessageEncoding)) {
                            resourceValue = reader.ReadToEnd();
                        }
                    }

                    Console.Write(
                        string.Format(resourceValue
                            , cancelTitle
                            , JxClient.Engine.GetDateTimeOfExecute(this.SucceedingLog.RelationID, (int)this.ReturnCode)
                            , status
                            , ((int)this.ReturnCode).ToString()
                            , JxClient.Engine.GetResultMessages(this.SucceedingLog.RelationID, (int)this.ReturnCode))
                    );
                }
            }
        }

        /// <summary>
        /// Jxプロトコルの実行
        /// </summary>
        protected void executeTransmission() {

            Logging.DebugBegan();

            Logging.Debug("\n------------------------------\nExecuteTransmission\n------------------------------");

            // 実行開始
            this.JxMethodInstance.Started += new EventHandler(this.onStarted);

            // 通信資源障害終了
            this.JxMethodInstance.EndedAbnormally += new EventHandler(this.onEnded);

            // 通信資源正常終了
            this.JxMethodInstance.EndedNormally += new EventHandler(this.onEnded);

            // 中断
            this.JxMethodInstance.Terminated += new EventHandler(this.onCancelled);

            // Settings are copied onto the method before its Execute, which runs on this
            // background thread. The handlers subscribed above set processState, which the main
            // thread's loop in Execute watches.
            this.JxMethodInstance.TransmissionDataFiles = this.JxMethodInstance.GetTransmissionFiles();
            this.JxMethodInstance.IsDuplicateExitCode = this.IsDuplicateExitCode;
            this.JxMethodInstance.Starter = this.Starter;

            // メソッド実行
            this.JxMethodInstance.Execute();

            //全稼働中のプロトコルの結果フローログ保存
            for (int i = ResultData.Protocols.Count == 0 ? ResultData.Coms.Count : ResultData.Protocols.Count, j = 0; j < i; j++) {
                // The count comes from Protocols, or from Coms when Protocols is empty. A missing
                // protocol is filled with a blank ResultComProtocol, e.g. 2 Coms and 0 Protocols
                // add one blank protocol before each send, pairing Coms[j] with Protocols[j].
                if (ResultData.Protocols.Count == j) {
                    ResultData.SetResultProtocol(new ResultComProtocol());
                }
                // Each pair is sent separately through setResultFlows, which sends nothing while
                // the pipe service is not available.
                this.setResultFlows(ResultData.Coms[j], ResultData.Protocols[j]);
            }
        }

        #endregion


        #region イベントハンドラ

        /// <summary>
        /// Ctrl-Cが押されたときに実行されるイベントハンドラ
        /// </summary>
        /// <param name="sender">イベント発生元</param>
        /// <param name="e">イベント発生時の引数</param>
        protected void onPressedCancelKey(object sender, ConsoleCancelEventArgs e) {

            Logging.DebugBegan();

            Logging.Debug("\n------------------------------\nOnPressedCancelKey Event\n------------------------------");

            // Ctrl-B (Ctrl-Break ＝ プロセスを強制終了でもCancelさせる) は、処理を抜ける。
            if (ConsoleSpecialKey.ControlBreak == e.SpecialKey) {
                // Ctrl-Break: process termination is cancelled and nothing else happens, so the
                // run continues.
                e.Cancel = true;
                return;
            }
            // Ctrl-Cだった場合
            else if (ConsoleSpecialKey.ControlC == e.SpecialKey) {
                // Setting Cancel keeps the process alive so the cancel can go through the normal
                // Cancelled path instead of ending the process at once.
                e.Cancel = true;
            }
            else {
                // Any other special key is left to the default console handling.
                return;
            }

            // コンソールメッセージ出力
            Console.WriteLine("    ! Ctrl-C が押されました。処理をキャンセルします。");

            // 通常終了していない場合
            if (ProcessState.Ended != this.processState) {

                // 通信スレッドが生きているので、プロトコルを終了する。
                if (transmissionThread != null && transmissionThread.IsAlive) {
                    Logging.Debug("通信スレッドが生きているので、通信をAbortします。");

                    // While the transfer thread runs, the JxMethod is asked to abort; processState
                    // is not changed here.
                    this.JxMethodInstance.Abort();
                }
                // 通信スレッドが生きていなかった場合
                else {
                    // With no running transfer thread (for example while still waiting in
                    // isExecutable), the state is set directly. This ends the wait loop and
                    // sleepInterval.
                    Logging.Debug("通信スレッドが生きていないので、何気にキャンセルします。");

                    // キャンセル要求発生
                    this.processState = ProcessState.Cancelled;
                    this.ReturnCode = ReturnCode.Cancelled;
                }
            }

            Logging.Debug(string.Format("processState is {0}", this.processState.ToString()));
        }

        /// <summary>
        /// プロトコルの開始情報
        /// </summary>
        /// <param name="sender">イベント発生元</param>
        /// <param name="e">イベント発生時の引数</param>
        protected void onStarted(object sender, EventArgs e) {

            Logging.DebugBegan();

            Logging.Debug("\n------------------------------\nOnStarted Event\n------------------------------");

            // 実行中
            this.processState = ProcessState.Executing;

            // Executing makes Execute's loop show the executing dialog or console text once.
            Logging.Debug(string.Format("processState is {0}", this.processState.ToString()));
        }
        
        /// <summary>
        /// プロトコルの終了情報
        /// </summary>
        /// <param name="sender">イベント発生元</param>
        /// <param name="e">イベント発生時の引数</param>
        protected void onEnded(object sender, EventArgs e) {

            Logging.DebugBegan();

            Logging.Debug("\n------------------------------\nOnEnded Event\n------------------------------");

            // 通信終了
            this.processState = ProcessState.Ended;

            // sender must be the JxMethod that raised the event, or the cast throws.
            var method = (JxMethod)sender;

            this.LastResultCode = method.LastResultCode;
            this.LastErrorLevel = method.LastErrorLevel;
            this.LastHttpStatus = method.LastHttpStatus;
            // Results are copied before the dialog is closed, and processState is already Ended.
            // The abort check in showExecuting therefore sees Ended once ShowDialog returns.
            this.ReturnCode = method.ReturnCode;

            // 待機状態中の画面をクローズ
            this.closeDialog();

            Logging.Debug(string.Format("processState is {0}", this.processState.ToString()));
        }

        /// <summary>
        /// プロトコルの中止情報
        /// </summary>
        /// <param name="sender">イベント発生元</param>
        /// <param name="e">イベント発生時の引数</param>
        protected void onCancelled(object sender, EventArgs e) {

            Logging.DebugBegan();

            Logging.Debug("\n------------------------------\nOnCancelled Event\n------------------------------");

            // 通信中止
            this.processState = ProcessState.Cancelled;

            // Same copy as in onEnded, but no dialog is closed here. Execute later overwrites
            // ReturnCode with Cancelled.
            var method = (JxMethod)sender;

            this.LastResultCode = method.LastResultCode;
            this.LastErrorLevel = method.LastErrorLevel;
            this.LastHttpStatus = method.LastHttpStatus;
            this.ReturnCode = method.ReturnCode;

            Logging.Debug(string.Format("processState is {0}", this.processState.ToString()));
        }

        #endregion


        #region 基底クラスオーバーライドメソッド定義

        /// <summary>
        /// Logging基底クラスのインスタンスを獲得・設定する
        /// </summary>
        protected override void createLoggingInstance() {

            Logging.DebugBegan();

            // 基底処理
            base.createLoggingInstance();

            // Execute calls this first, so JxMethodInstance must already be assigned. The fixed
            // log values are user, file, mode and TransmissionDataFiles.
            this.JxMethodInstance.GetTransmissionFiles();

            // 共通固定項目
            this.setFixedVariables(this.JxMethodInstance.User
                                  , this.JxMethodInstance.File
                                  , this.JxMethodInstance.SendOrReceive
                                  , this.JxMethodInstance.TransmissionDataFiles);
        }

        #endregion


        #region 通信終了時のログ出力

        /// <summary>
        /// 通信終了時のログ出力（異常）
        /// </summary>
        /// <param name="logId">ログID</param>
        /// <param name="messages">メッセージ可変長配列</param>
        protected void putFailure(string logId, params string[] messages) {

            // Marks the log as a failure and delegates to putExecution, which places these
            // messages after its four standard headers.
            this.SucceedingLog.ExecuteStatus = Logging.ExecuteStatusType.Failure;

            this.putExecution(logId, string.Empty, messages);
        }

        /// <summary>
        /// 通信終了時のログ出力(中断)
        /// </summary>
        protected void putCancel() {

            // A cancel is logged with the Cancel status under the fixed ID 20101790.
            this.SucceedingLog.ExecuteStatus = Logging.ExecuteStatusType.Cancel;

            this.putExecution("20101790", string.Empty);
        }

        /// <summary>
        /// 通信終了時のログ出力
        /// </summary>
        /// <param name="logId">ログID</param>
        /// <param name="messageId">メッセージID</param>
        /// <param name="messages">出力文字配列</param>
        protected void putExecution(string logId, string messageId, params string[] messages) {

            // Every execute field of SucceedingLog is filled before ExecuteAppend, from the
            // current ReturnCode and method settings. Callers set ExecuteStatus beforehand.
            this.SucceedingLog.ExecuteAttribute = Logging.ExecuteAttributeType.Non;

            this.SucceedingLog.ExecuteDateTime = DateTime.Now;

            // ExecuteID is the numeric ReturnCode as text, e.g. a code whose value is 6 becomes
            // "6".
            this.SucceedingLog.ExecuteID = String.Format("{0}", (int)this.ReturnCode);

            this.SucceedingLog.ExecuteMessageID = logId;

            this.SucceedingLog.ExecuteTransaction = Logging.ExecuteTransactionType.Connect;

            this.SucceedingLog.ExecuteReExecute = true;

            // Extend1 is the protocol name, an empty column and then the transmission files, i.e.
            // "Jx,," followed by the files text.
            this.SucceedingLog.ExecuteExtend1 = String.Format("{0},,{1}", Protocol.Jx.ToString(), this.JxMethodInstance.GetTransmissionFiles());

            this.SucceedingLog.ExecuteExtend2 = this.JxMethodInstance.CommandLineString;

            try {
                // Four headers go first: the JxcName statement value, the user, either the
                // continuous-receive label for box receive or the settings file, and the
                // transmission files.
                var headers = new string [] { 
                                            Utility.GetValueOfStatements("JxcName")
                                            , this.JxMethodInstance.User
                                            , this.JxMethodInstance.SendOrReceive == SendOrReceive.BoxReceive
                                                ? JxClient.Engine.GetResourceValue(CONSOLE_MESSAGE_NAME_SENDORRECEIVE_CONTINUOUSRECEIVE)
                                                : this.JxMethodInstance.File
                                            , this.JxMethodInstance.GetTransmissionFiles() 
                                            };

                // Caller messages follow the headers, e.g. putFailure("20101866", url) yields five
                // entries with the URL at index 4. A failure while building them is only logged
                // and nothing is appended.
                var replacedMessages = new string[messages.Length + headers.Length];
                for (int i = 0; i < headers.Length; i++) {
                    replacedMessages[i] = headers[i];
                }
                for (int i = 0; i < messages.Length; i++) {
                    replacedMessages[i + headers.Length] = messages[i];
                }

                this.SucceedingLog.ExecuteAppend(replacedMessages);
            }
            catch (Exception ex) {
                Logging.DebugException(ex);
            }
        }

        #endregion


        #region EventLog.ExecuteLogsに使用する結果フロー

        /// <summary>結果フローを、エラーログ集約機能へ送信</summary>
        /// <param name="com">コマンドタイプごとの結果フロー</param>
        /// <param name="protocol">プロトコルタイプの結果フロー</param>
        private void setResultFlows(ResultCom com, ResultComProtocol protocol) {

            Logging.DebugBegan();

            try {
                // Sends only while the channel factory is in the Opened state; otherwise the flows
                // are dropped without notice.
                if (this._factory.State == CommunicationState.Opened) {
                    // Read-modify-write: the service's current flows are fetched, this com (tagged
                    // Jx) and its protocol are appended, and the whole set is sent back.
                    this._resultFlows = this._service.GetResultFlows();
                    // An empty Coms list is replaced with a fresh list before the add.
                    if (this._resultFlows.Coms.Count == 0) {
                        this._resultFlows.Coms = new List<ResultCom>();
                    }
                    com.Protocol = Protocol.Jx.ToString();
                    this._resultFlows.Coms.Add(com);
                    this._resultFlows.Protocols.Add(protocol);
                    this._service.SetResultFlows(this._resultFlows, Protocol.Jx);
                }
            }
            catch (EndpointNotFoundException) {
                // エラーログ集約機能が起動していない場合は、何もしない
            }
            catch (Exception ex) {
                Logging.DebugException(ex);
            }
        }

        #endregion


        #region イベント用デリゲート

        /// <summary>
        /// Matches closeDialog's signature so it can be passed to Control.Invoke and run on the
        /// dialog's UI thread.
        /// </summary>
        private delegate void SetCloseDialogCallback();
        
        #endregion


        #region プロセス処理状態

        /// <summary>プロセス処理状態</summary>
        protected enum ProcessState {

            /// <summary>待機状態</summary>
            Waiting = 0,

            /// <summary>実行可能</summary>
            Executable = 1,

            /// <summary>実行中</summary>
            Executing = 2,

            /// <summary>キャンセル要求発生</summary>
            Cancelled = 3,

            /// <summary>正常終了</summary>
            Ended = 4,

            /// <summary>不測の事態</summary>
            Broken = 5,

            /// <summary>処理状態取得</summary>
            None = 6,
        }

        #endregion

    }
}
