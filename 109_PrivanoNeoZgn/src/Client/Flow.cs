/*
 * Runs one file transfer from the command line. Run checks the license and the start parameters,
 * sets the relation id, opens a named-pipe WCF channel, picks a console or graphical interface,
 * waits out other runs, transmits, and then does the post-transfer housekeeping. Before each phase
 * ReturnCode is set to that phase's failure code, and it is reset to 0 when the phase succeeds, so
 * a false result or an exception leaves the code of the phase that stopped. finalize turns that
 * code into log entries, an end record and an interface result. Run then pushes the collected
 * result flows and protocol settings to the service. The _canceled flag, set by quit, is shared by
 * the wait loop, transmit and finalize.
 */
using Privano.Neo.Afp;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Base.DataAccesses;
using Privano.Neo.Base.Presentation;
using Privano.Neo.Zgn.DataAccess;
using Privano.Neo.Zgn.Resx;
using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Runtime.CompilerServices;
using System.Collections.Generic;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Linq;
using System.Xml.Linq;
using System.Runtime.Versioning;
using Privano.Neo.Zgn.Client.UI;

namespace Privano.Neo.Zgn.Client
{
    using Settings = Privano.Neo.Zgn.DataAccess.Settings;
    public class Flow
    {
        /// <summary>
        /// Whether to stop transmitting in succeseion(キャンセルが出来なくなったか否か)
        /// </summary>
        private bool _impossibleToCancel;

        /// <summary>
        /// Control of user interface(ユーザ・インターフェース制御変数)
        /// </summary>
        private UserInterface _ui;

        /// <summary>
        /// Whether to be cancellations(キャンセルが入力されたか)
        /// </summary>
        private bool _canceled;

        /// <summary>
        /// License Control(ライセンス認証オブジェクト)
        /// </summary>
        private License _license;

        /// <summary>
        /// Command line arguments(コマンド・ライン引数配列)
        /// </summary>
        private string[] _commandLineArguments;

        /// <summary>
        /// Return Code(プログラムの戻り値)
        /// </summary>
        public int ReturnCode { get; private set; }

        /// <summary>
        /// Name from connection
        /// </summary>
        private NetNamedPipeBinding _binding;

        /// <summary>
        /// Instance of WCF connection
        /// </summary>
        private ChannelFactory<IWcfService> _factory;

        /// <summary>
        /// Object of WCF service
        /// </summary>
        private IWcfService _service;

        /// <summary>
        /// Results of a communication flow
        /// </summary>
        private ResultFlows _resultFlows;

        /// <summary>
        /// Results of a communication
        /// </summary>
        private ResultCom _com;

        /// <summary>
        /// Result information for the communication protocol
        /// </summary>
        private ResultComProtocol _protocol;

        /// <summary>
        /// Information received process of has been "NoReceive"
        /// </summary>
        private bool _IsNoRecept;

        /// <summary>
        /// 通信コンストラクタです。
        /// </summary>
        /// <param name="args">コマンド・ライン引数配列</param>
        public Flow(string[] args)
        {
            _impossibleToCancel = false;
            _canceled = false;
            _commandLineArguments = args;
            // The console interface is the default; Run swaps in a GraphicInterface once the
            // parameters show a GUI start. Both interfaces get quit and free as their callbacks
            // for cancel and release requests.
            _ui = new ConsoleInterface(quit, free);
            _license = null;
            ReturnCode = 0;
            // This provisional relation id, built from the start time and a fixed label, gives
            // early log entries an id; setRelationId replaces it once the parameters are parsed.
            Residence.SetRelationId(Residence.StartedDateTime, "N/A Zengin TCP/IP Transmission");
            _IsNoRecept = false;
        }

        /// <summary>
        /// 中断要求が届いたときにキックされます。
        /// </summary>
        private void quit()
        {
            Logging.DebugBegan();
            // transmit sets _impossibleToCancel after the ApiLink transfer call, so any later
            // cancel request changes nothing and the transfer result stands.
            if (_impossibleToCancel)
            {
                Logging.Debug("通信フェーズは完了しているので、キャンセルを無視する。");
                return;
            }

            Logging.Debug("Frames of a cancellation request printing ...");
            // Logs the namespace and method of each frame on the current call stack, to record the
            // path by which the cancel request arrived.
            foreach (StackFrame stackFrame in new StackTrace().GetFrames())
            {
                MethodBase methodBase = stackFrame.GetMethod();
                Logging.Debug("    ", methodBase.DeclaringType.Namespace, methodBase.Name);
            }

            // Only a flag is set here; the wait loop in isExecutable, the result handling in
            // transmit and finalize read it and turn it into return code 6.
            _canceled = true;

            // With a GUI starter no process is killed, and cancellation relies on the flag alone.
            if (StarterValues.Gui == Parameters.Starter)
            {
                return;
            }

            // ReturnCode is 2 only while transmit is in progress, because transmit sets it at its
            // start and changes it after ApiLink returns. Processes are therefore killed only
            // during the transfer phase. Every process with either name is killed, and a failure
            // to kill one is logged while the loop goes on.
            if (2 == ReturnCode)
            {
                foreach (Process process in Process.GetProcessesByName("ACMSHRAS"))
                {
                    Logging.Debug("Killing an PRIVANO/WS process.", process.Id.ToString());
                    try
                    {
                        process.Kill();
                    }
                    catch (Exception e)
                    {
                        Logging.DebugException(e);
                    }
                }

                foreach (Process process in Process.GetProcessesByName("ACMSHZEN"))
                {
                    Logging.Debug("Killing an PRIVANO/WS process.", process.Id.ToString());
                    try
                    {
                        process.Kill();
                    }
                    catch (Exception e)
                    {
                        Logging.DebugException(e);
                    }
                }

            }
        }

        /// <summary>
        /// 開放要求が届いたときにキックされます。
        /// </summary>
        private void free()
        {
            Logging.DebugBegan();
            // Drops the license object and forces a garbage collection so its memory can be
            // reclaimed while the process keeps running.
            _license = null;
            GC.Collect();
            Logging.DebugFinishing();
        }

        /// <summary>
        /// 認証できているかを判定します。
        /// </summary>
        /// <returns>認証できていれば、真</returns>
        private bool isCorrectLicense()
        {
            // Code 8 stays if the license check fails or throws; finalize reports it as a failure,
            // or as 5 after an exception.
            ReturnCode = 8;
            string message = string.Empty;
            string detail = string.Empty;
            _license = new License();
            _license.SetLicenseProperty();
            // Checks the license for the AFP function and copies the outcome, the install date and
            // the product mode into Parameters.
            Parameters.CorrectLicense = _license.IsActivateFunctionCheck(License.FunctionMode.AFP, out message, out detail);
            Parameters.InstalledDate = _license.InstallDate;
            Parameters.ProductMode = _license.ProductMode;
            bool result = Parameters.CorrectLicense;

            if (!result)
            {
                Residence.PutError(Residence.GetLogId(200));
            }

            return result;
        }

        /// <summary>
        /// 起動パラメータが正しいか判断します。
        /// </summary>
        /// <returns>起動パラメータが正しければ、真</returns>
        private bool isCorrectParameter()
        {
            Logging.DebugBegan();
            bool result = true;
            // Code 3 remains even when parsing succeeds; isExecutable overwrites it next. A
            // nonzero Parameters.Result becomes the return code. A help request returns false with
            // code 0, so Run skips the transfer and finalize prints the help text.
            ReturnCode = 3;

            //これ以降は、起動パラメータのチェックです。
            Parameters.Set(this._commandLineArguments);
            if (0 != Parameters.Result)
            {
                ReturnCode = Parameters.Result;
                result = false;
            }
            else if (Parameters.ShowHelp)
            {
                ReturnCode = 0;
                result = false;
            }

            return result;
        }

        /// <summary>
        /// 関連IDをセットします。
        /// </summary>
        private void setRelationId()
        {
            Logging.DebugBegan();
            // An AFP start reuses the relation id passed on the command line; any other start
            // builds one from the start time and the user.
            if (StarterValues.Afp == Parameters.Starter)
            {
                Residence.SetRelationId(Parameters.RelationId);
            }
            else
            {
                Residence.SetRelationId(Residence.StartedDateTime, Parameters.User);
            }
            Logging.DebugFinishing();
        }

        /// <summary>
        /// 多重起動でないかを判断します。
        /// </summary>
        private bool isExecutable()
        {
            Logging.DebugBegan();
            bool result = true;

            ReturnCode = 4;
            // Deferred is true while another registered run is active; Run calls
            // Exclusive.Register before this check.
            if (Exclusive.Deferred())
            {
                // If the user agrees to wait, a warning with the running id is logged and the
                // interface shows a waiting state. Declining logs an error and fails with code 4.
                if (_ui.Confirm())
                {
                    Residence.PutWarn(Residence.GetLogId(206), Parameters.User, Parameters.File, Parameters.DataFileName, Residence.GetLangSOR(Parameters.SendOrReceive.ToString()), Parameters.CycleNo.ToString("00"), Exclusive.RunningId.ToString());
                    _ui.Wait();

                    // Polls until the other run ends or a cancel arrives, with _ui.Sleep spacing
                    // the polls. Example: two polls see Deferred true and the third sees false, so
                    // the waiting display stops and the code becomes 0.
                    while (!_canceled)
                    {
                        if (!Exclusive.Deferred())
                        {
                            _ui.StopToWait();
                            ReturnCode = 0;
                            break;
                        }

                        Logging.Debug("Waiting...", "Running is ", Exclusive.RunningId.ToString());
                        _ui.Sleep();
                    }

                    // A cancel during the wait gives code 6 and stops the run before any transfer.
                    if (_canceled)
                    {
                        ReturnCode = 6;
                        result = false;
                    }
                }
                else
                {
                    Residence.PutError(Residence.GetLogId(207), Parameters.User, Parameters.File, Parameters.DataFileName, Residence.GetLangSOR(Parameters.SendOrReceive.ToString()), Parameters.CycleNo.ToString("00"), Exclusive.RunningId.ToString());
                    result = false;
                }
            }
            else
            {
                ReturnCode = 0;
            }

            return result;
        }

        /// <summary>
        /// 通信のexeを使う前提条件が、正しいか判断します。
        /// </summary>
        /// <returns>前提条件が正しければ、真</returns>
        private bool isCorrectBefore()
        {
            bool result = true;

            // Only sending has a precondition here: the send data file must exist. A missing file
            // logs an error and returns at once with code 5.
            ReturnCode = 5;

            if (SendOrReceiveValues.Send == Parameters.SendOrReceive)
            {
                if (!File.Exists(Parameters.SendDataFileName))
                {
                    Residence.PutError(Residence.GetLogId(301), Resx.Index.Protocol, Parameters.User, Parameters.File, Parameters.DataFileName, Parameters.CycleNo.ToString("00"));
                    result = false;
                    // エラーが発生しているのにシステム設定の仕様で次フェーズに進むことをしないので、ここで処理を抜ける
                    return result;
                }
            }
            else if (SendOrReceiveValues.Receive == Parameters.SendOrReceive)
            {
                // 特になし。
            }
            else if (SendOrReceiveValues.ReReceive == Parameters.SendOrReceive)
            {
                // 特になし。
            }

            // A cancel received by now fails the check but leaves code 0; finalize then sees
            // _canceled and sets 6.
            if (_canceled)
            {
                result = false;
            }

            ReturnCode = 0;

            return result;
        }

        private void putErrorByErrorType(PrivanoWsErrorType type, int rc, string message)
        {

            Logging.DebugBegan();

            string logId = string.Empty;

            // Chooses the log id from the kind of error ApiLink reported, then writes one error
            // entry with the transfer details, ApiLink's return code and its message.
            switch (type)
            {
                case PrivanoWsErrorType.None:
                    logId = Residence.GetLogId(701);
                    break;
                case PrivanoWsErrorType.COM:
                    logId = Residence.GetLogId(703);
                    break;
                case PrivanoWsErrorType.RAS:
                    logId = Residence.GetLogId(704);
                    break;
            }

            Residence.PutError(logId, Resx.Index.Protocol, Parameters.User, Parameters.File, Parameters.DataFileName, Parameters.CycleNo.ToString("00"), rc.ToString(), message);

        }

        /// <summary>
        /// 通信フェーズに遷移を図ります。
        /// </summary>
        private void transmit()
        {
            Logging.DebugBegan();

            // Code 2 marks the transfer phase. quit uses it to decide whether to kill processes,
            // and it stays the result when ApiLink ends with any code other than 0 or 3.
            ReturnCode = 2;

            Residence.PutInfo(Residence.GetLogId(11));

            // 通信開始処理の前に通信遷移地の情報をセットしておく

            setResultComBegin(Residence.StartDateTime, Parameters.User, Parameters.SendOrReceive.ToString(), Parameters.File);

            // The begin record has already been sent to the service. The interface stays in its
            // running state through the transfer and the optional disconnect, until StopToRun.
            _ui.Run();

            ApiLink apiLink = new ApiLink(Parameters.User, Parameters.File, Parameters.DataFileName, Parameters.CycleNo, Parameters.Starter);

            // One of Send, Receive or Rereceive runs, chosen by the mode from the parameters.
            if (SendOrReceiveValues.Send == Parameters.SendOrReceive)
            {
                apiLink.Send();
            }
            else if (SendOrReceiveValues.Receive == Parameters.SendOrReceive)
            {
                apiLink.Receive();
            }
            else if (SendOrReceiveValues.ReReceive == Parameters.SendOrReceive)
            {
                apiLink.Rereceive();
            }

            // From here on, quit ignores cancel requests, so the disconnect and the result
            // handling always complete.
            _impossibleToCancel = true;

            if (DisconnectValues.On == Parameters.Disconnect)
            {
                apiLink.Disconnect();
            }

            _ui.StopToRun();

            // A cancel seen by ApiLink or by this class takes priority over ApiLink's code and
            // gives 6. Code 0 means success. Code 3 gives 7, which finalize turns into success
            // when no-receive files are allowed. Any other code is logged and leaves ReturnCode at
            // 2.
            if (apiLink.Canceled)
            {
                _canceled = true;
                ReturnCode = 6;
            }
            else if (_canceled)
            {
                ReturnCode = 6;
            }
            else if (0 == apiLink.ReturnCode)
            {
                Residence.PutInfo(Residence.GetLogId(12));
                ReturnCode = 0;
            }
            else if (3 == apiLink.ReturnCode)
            {
                putErrorByErrorType(apiLink.ErrorType, apiLink.ReturnCode, apiLink.ErrorMessage);
                // With IsNoReceiveFile set, the normal-end info entry is written even though code
                // 7 follows.
                if (Parameters.IsNoReceiveFile)
                {
                    Residence.PutInfo(Residence.GetLogId(12));
                }
                else
                {
                    Residence.PutInfo(Residence.GetLogId(13));
                }
                ReturnCode = 7;
            }
            else
            {
                putErrorByErrorType(apiLink.ErrorType, apiLink.ReturnCode, apiLink.ErrorMessage);

                Residence.PutInfo(Residence.GetLogId(13));
            }
        }

        /// <summary>
        /// サイクル番号の制御データを更新します。
        /// </summary>
        private void setCycle()
        {

            Logging.DebugBegan();

            // Nothing is written unless cycle control is on and a positive cycle number was given;
            // for example, CycleNo 0 skips the update.
            if (false == Parameters.IsCycleControl)
            {
                return;
            }

            if (0 >= Parameters.CycleNo)
            {
                return;
            }

            // The control file is loaded if it exists, otherwise a new root is created, so the
            // first run creates it. The entry for this file and direction is then set to CycleNo
            // and saved.
            XDocument document = null;
            if (Parameters.CycleControlAccess.Exist())
            {
                document = Parameters.CycleControlAccess.Load();
            }
            else
            {
                document = Parameters.CycleControlAccess.CreateRoot();
            }

            Parameters.CycleControlAccess.UpdateFile(document, Parameters.File, Parameters.SendOrReceive.ToString(), Parameters.CycleNo);
            Parameters.CycleControlAccess.Save(document);
        }

        /// <summary>
        /// 送信ファイルを削除します。
        /// </summary>
        private void removeDataFile()
        {
            Logging.DebugBegan();
            // Called only after a successful send with IsDeleteSendFile set; an exception here
            // propagates to Run's handlers.
            File.Delete(Parameters.DataFileName);
        }

        /// <summary>
        /// 受信情報を変更します。
        /// </summary>
        private void setReceiveInformation()
        {

            Logging.DebugBegan();

            using (ReceiveInformation receiveInformation = new ReceiveInformation("ZGN"))
            {
                // Reads the user's receive information, marks this file and cycle as received, and
                // writes the data back. The using block disposes the object even if a step throws.
                receiveInformation.Read(Parameters.User);
                // Any mode other than Send is recorded as Receive, so a re-receive is stored the
                // same way as a receive.
                string sendOrRecv = (SendOrReceiveValues.Send == Parameters.SendOrReceive) ? SendOrReceiveValues.Send.ToString() : SendOrReceiveValues.Receive.ToString();
                receiveInformation.SetReceived(Parameters.User, Parameters.File, sendOrRecv, Parameters.ZenginFileName, Parameters.CycleNo.ToString(), "", Parameters.DataFileName);
                receiveInformation.Write(Parameters.User);
            }

            Logging.DebugFinishing();
        }

        /// <summary>
        /// 通信のexeを使った後の前提条件が、正しいか判断します。
        /// </summary>
        /// <returns>前提条件が正しければ、真</returns>
        private bool isCorrectAfter()
        {

            Logging.DebugBegan();

            bool result = true;

            // Code 1 stays if any step below throws. The exception reaches Run, and finalize
            // reports 1, because only 8, 3 and 4 are remapped to 5.
            ReturnCode = 1;

            // The cycle number is recorded for every mode. A send may then delete its data file,
            // and a receive or re-receive started from AFP updates the receive information.
            setCycle();

            if (SendOrReceiveValues.Send == Parameters.SendOrReceive)
            {
                if (Parameters.IsDeleteSendFile)
                {
                    removeDataFile();
                }
            }
            else if (SendOrReceiveValues.Receive == Parameters.SendOrReceive)
            {
                if (StarterValues.Afp == Parameters.Starter)
                {
                    setReceiveInformation();
                }
            }
            else if (SendOrReceiveValues.ReReceive == Parameters.SendOrReceive)
            {
                if (StarterValues.Afp == Parameters.Starter)
                {
                    setReceiveInformation();
                }
            }

            ReturnCode = 0;

            return result;
        }
       
        /// <summary>
        /// 通信開始時の結果情報を、WCF 経由で親プロセスにセットします。
        /// 通信遷移情報
        /// </summary>
        /// <param name="startDateTime">開始日時</param>
        /// <param name="user">利用者ファイル名</param>
        /// <param name="sendOrReceive">送受信区分 (SEND, RECV)</param>
        /// <param name="file">ファイル名</param>
        private void setResultComBegin(DateTime startDateTime, string user, string sendOrReceive, string file)
        {

            Logging.DebugBegan();

            try
            {
                // Proceeds only when the channel factory is Opened. It fetches the current result
                // flows from the service and fills this run's com record with start time,
                // protocol, user, mode and file. The start time is formatted from
                // Residence.StartDateTime.
                if (_factory.State == CommunicationState.Opened)
                {
                    _resultFlows = _service.GetResultFlows();

                    _com.StartDateTime = Common.FormatDateTime(Common.StatementsType.YMDHMS, Residence.StartDateTime);
                    _com.Protocol = Common.Protocol.NEOZGN.ToString();
                    _com.User = user;
                    _com.SendOrReceive = sendOrReceive;
                    _com.File = file;

                    // An empty Coms list is replaced by a fresh one before this run's record is
                    // appended.
                    if (_resultFlows.Coms.Count == 0)
                    {
                        _resultFlows.Coms = new List<ResultCom>();
                    }

                    _resultFlows.Coms.Add(_com);

                }
            }
            catch (EndpointNotFoundException)
            {
                // NEO 以外からの起動なので、何もしません。
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// 通信終了時の結果情報を、WCF 経由で親プロセスにセットします。
        /// 通信遷移情報
        /// </summary>
        /// <param name="dataFileName">データファイル名</param>
        /// <param name="exitCode">通信終了コード</param>
        /// <param name="endDateTime">終了日時</param>
        private void setResultComEnd(string dataFileName, int exitCode, DateTime endDateTime)
        {
            Logging.DebugBegan();

            try
            {
                if (_factory.State == CommunicationState.Opened)
                {
                    // Writes the end data into the same _com object that setResultComBegin
                    // appended, and stores it back as the last element of Coms. This relies on
                    // that begin call having added it.
                    _com.DataFileName = dataFileName;
                    _com.ExitCode = exitCode;
                    _com.EndDateTime = Common.FormatDateTime(Common.StatementsType.YMDHMS, endDateTime);

                    _resultFlows.Coms[_resultFlows.Coms.Count - 1] = _com;
                }
            }
            catch (EndpointNotFoundException)
            {
                // NEO 以外からの起動なので、何もしません。
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// 通信パートの最終処理です。
        /// </summary>
        /// <param name="hasException">エラーを検知したか否か</param>
        private void finalize(bool hasException)
        {
            Logging.DebugBegan();

            // A cancel overrides whatever code was reached: the code becomes 6, a cancel entry is
            // logged, and the end record carries no data file name.
            if (_canceled)
            {
                ReturnCode = 6;
                Residence.PutCancel(Resx.Index.Protocol, Parameters.User, Parameters.File, Parameters.DataFileName, Parameters.CycleNo.ToString("00"));
                setResultComEnd(string.Empty, ReturnCode, Residence.EndDateTime);
            }

            bool isConnectEndNotified = false;
            try
            {
                // Reads whether end results are also shown to GUI users. If the setting is missing
                // or cannot be read, the exception is swallowed and the value stays false.
                isConnectEndNotified = Common.TryParseBool(Common.GetSystemSettings("IsConnectEndNotified"));
            }
            catch (Exception)
            {
            }

            if (hasException)
            {
                // After an exception, codes from the license, parameter and exclusion phases
                // become 5. Example: an IOException while parsing parameters leaves 3, which is
                // reported as 5; one thrown in isCorrectAfter leaves 1, which is reported
                // unchanged.
                if (ReturnCode == 8 || ReturnCode == 3 || ReturnCode == 4)
                {
                    ReturnCode = 5;
                }
            }


            // Code 0 logs success and the end record unless only help was requested. Success and
            // cancel results are always shown on the console, and in the GUI only when
            // IsConnectEndNotified is true; failures are always shown.
            if (0 == ReturnCode)
            {
                if (!Parameters.ShowHelp)
                {
                    Residence.PutSuccess((SendOrReceiveValues.Send == Parameters.SendOrReceive) ? ExecId.SendEnd : ExecId.ReceiveEnd, ReturnCode, Resx.Index.Protocol, Parameters.User, Parameters.File, Parameters.DataFileName, Parameters.CycleNo.ToString("00"));
                    setResultComEnd(Parameters.DataFileName, ReturnCode, Residence.EndDateTime);
                }

                if (isConnectEndNotified || !Parameters.Starter.Equals(StarterValues.Gui))
                {
                    _ui.ShowResult(ResultTypeValues.Success, ReturnCode);
                }
            }
            else if (6 == ReturnCode)
            {
                if (isConnectEndNotified || !Parameters.Starter.Equals(StarterValues.Gui))
                {
                    _ui.ShowResult(ResultTypeValues.Cancel, ReturnCode);
                }
            }
            else if (7 == ReturnCode)
            {
                // Code 7 means ApiLink returned 3. If no-receive is allowed, the code becomes 0, a
                // normal-end entry is logged, _IsNoRecept makes Run skip the protocol items, and
                // success is shown. Otherwise it is a failure with no data file name.
                if (Parameters.IsNoReceiveFile)
                {
                    this._IsNoRecept = true;
                    ReturnCode = 0;
                    Residence.PutSuccess(ExecId.NoReceptButNormally, ReturnCode, Resx.Index.Protocol, Parameters.User, Parameters.File, Parameters.DataFileName, Parameters.CycleNo.ToString("00"));
                    setResultComEnd(Parameters.DataFileName, ReturnCode, Residence.EndDateTime);
                    if (isConnectEndNotified || !Parameters.Starter.Equals(StarterValues.Gui))
                    {
                        _ui.ShowResult(ResultTypeValues.Success, ReturnCode);
                    }
                }
                else
                {
                    Residence.PutFailure(ExecId.NoRecept, ReturnCode, Resx.Index.Protocol, Parameters.User, Parameters.File, Parameters.DataFileName, Parameters.CycleNo.ToString("00"));
                    setResultComEnd(string.Empty, ReturnCode, Residence.EndDateTime);
                    _ui.ShowResult(ResultTypeValues.Failure, ReturnCode);
                }
            }
            else
            {
                Residence.PutFailure(ExecId.Failure, ReturnCode, Resx.Index.Protocol, Parameters.User, Parameters.File, Parameters.DataFileName, Parameters.CycleNo.ToString("00"));
                setResultComEnd(string.Empty, ReturnCode, Residence.EndDateTime);
                _ui.ShowResult(ResultTypeValues.Failure, ReturnCode);
            }

            // Help text is printed after the result handling, whatever the code.
            if (Parameters.ShowHelp)
            {
                Console.WriteLine(Parameters.GetHelp());
            }

            Logging.DebugFinishing();
        }

        /// <summary>
        /// ファイル送受信を制御します。
        /// </summary>
        public int Run()
        {
            Logging.DebugBegan();
            bool hasException = false;

            try
            {
                // The parameters are parsed only when the license passes, so a failed license
                // leaves code 8 and no transfer.
                if (isCorrectLicense() && isCorrectParameter())
                {
                    setRelationId();

                    #region 通信結果を格納する変数の準備

                    // The pipe endpoint address depends on the relation id taken from the
                    // parameters.
                    string Endpoint = Common.GetWcfEndPointAddress(Common.WcfServices.NEOZGN_SERVER, Parameters.RelationId);

                    try
                    {
                        // Channel setup errors are only logged and the run continues. Failures of
                        // later service calls are caught inside setResultComBegin, setResultComEnd
                        // and the final push.
                        this._binding = new NetNamedPipeBinding();
                        this._factory = new ChannelFactory<IWcfService>(_binding,Endpoint);
                        this._service = this._factory.CreateChannel();
                        this._resultFlows = new ResultFlows();
                        this._com = new ResultCom();
                        this._protocol = new ResultComProtocol();
                    }
                    catch (Exception ex)
                    {
                        Logging.DebugException(ex);
                    }

                    #endregion

                    // プロセス起動後にUIを決定する。
                    if (StarterValues.Gui == Parameters.Starter)
                    {
                        // The interface is replaced once the starter is known, so later prompts,
                        // waits and results go to the GUI.
                        _ui = null;
                        _ui = new GraphicInterface(quit, free);
                    }

                    // Registers this run for exclusion before checking for others; Erase below
                    // removes the registration once the transfer logic has finished.
                    Exclusive.Register();

                    // transmit runs only if no other run blocks it and the preconditions hold.
                    // isCorrectAfter runs only after a transfer that ended with code 0.
                    if (isExecutable() && isCorrectBefore())
                    {
                        transmit();

                        if (0 == ReturnCode && isCorrectAfter())
                        {
                            ReturnCode = 0;
                        }
                    }
                }
                Exclusive.Erase();
            }
            catch (System.IO.IOException ex)
            {
                // Each exception type gets its own log id. All of them set hasException, so
                // finalize can remap codes left by the early phases.
                Logging.DebugException(ex);
                Residence.PutError(Residence.GetLogId(212), Resx.Index.Protocol, Parameters.User, Parameters.File, Residence.GetLangSOR(Parameters.SendOrReceive.ToString()), ex.Message);
                hasException = true;
            }
            catch (System.UnauthorizedAccessException ex)
            {
                Logging.DebugException(ex);
                Residence.PutError(Residence.GetLogId(213), Resx.Index.Protocol, Parameters.User, Parameters.File, Residence.GetLangSOR(Parameters.SendOrReceive.ToString()), ex.Message);
                hasException = true;
            }
            catch (System.OutOfMemoryException ex)
            {
                Logging.DebugException(ex);
                Residence.PutError(Residence.GetLogId(214), Resx.Index.Protocol, Parameters.User, Parameters.File, Residence.GetLangSOR(Parameters.SendOrReceive.ToString()), ex.Message);
                hasException = true;
            }
            catch (System.DllNotFoundException ex)
            {
                Logging.DebugException(ex);
                Residence.PutError(Residence.GetLogId(215), Resx.Index.Protocol, Parameters.User, Parameters.File, Residence.GetLangSOR(Parameters.SendOrReceive.ToString()), ex.Message);
                hasException = true;
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                Residence.PutError(Residence.GetLogId(211), Resx.Index.Protocol, Parameters.User, Parameters.File, Residence.GetLangSOR(Parameters.SendOrReceive.ToString()), ex.GetType().Name, ex.Message);
                hasException = true;
            }

            try
            {
                // finalize always runs. The service is then updated only if the channel factory is
                // Opened, and a missing endpoint is ignored.
                this.finalize(hasException);

                if (this._factory.State == CommunicationState.Opened)
                {

                    // Protocol items are read from the user's settings only on success; otherwise
                    // a protocol record without these items is added.
                    if (ReturnCode == 0)
                    {

                        #region 通信結果を格納する変数の準備

                        // Setting.xml からプロトコル設定値を抽出
                        XDocument settings = new Settings(Parameters.User).Load();
                        Base.DataAccesses.ComSettings.SendOrReceiveValues sendRecv;
                        string FileReceiveDataFile = string.Empty;
                        // The mode names are compared case-insensitively. Anything other than
                        // SEND, re-receive included, reads the receive entry and its
                        // ReceiveDataFile element.
                        if (Parameters.SendOrReceive.ToString().ToLower().Equals(Common.SendOrReceive.SEND.ToString().ToLower()))
                        {
                            sendRecv = Base.DataAccesses.ComSettings.SendOrReceiveValues.Send;
                            FileReceiveDataFile = "SendDataFile";
                        }
                        else
                        {
                            sendRecv = Base.DataAccesses.ComSettings.SendOrReceiveValues.Receive;
                            FileReceiveDataFile = "ReceiveDataFile";
                        }
                        // Gets the settings element for this file and direction; its child values
                        // fill Items below.
                        XElement setting = Settings.GetFile(settings, Parameters.File, sendRecv);

                        // サイクル制御データから通信サイクルを抽出
                        CycleControl protocol = new CycleControl(Parameters.User);
                        string cycleNo = string.Empty;
                        if (protocol.Exist())
                        {
                            XDocument cyclecontrol = protocol.Load();
                            // setCycle has already stored this run's cycle number, so the stored
                            // value plus one is reported; for example, a stored 4 yields "5".
                            // Without a control file, cycleNo stays empty.
                            cycleNo = Common.TryParseString(protocol.GetCycleNo(cyclecontrol, Parameters.File, Parameters.SendOrReceive.ToString()) + 1);
                        }

                        #region 結果情報・通信プロトコルセット

                        // 送信時ファイル送受信失敗ファイル名
                        // 受信時ファイル送受信成功ファイル名

                        if (!_IsNoRecept)
                        {
                            // Skipped when finalize accepted a no-receive result. Items 6 and 7
                            // are filled only for the RECV mode and under cycle control
                            // respectively.
                            this._protocol.Items[0] = setting.Element("ZenginFileName").Value;

                            // ファイルアクセスキー
                            this._protocol.Items[1] = setting.Element("FileAccessKey").Value;

                            // ファイル送受信失敗ファイル名
                            // ファイル送受信成功ファイル名
                            this._protocol.Items[2] = string.IsNullOrEmpty(FileReceiveDataFile) ? string.Empty : setting.Element(FileReceiveDataFile).Value;

                            // 圧縮機能使用の有無
                            this._protocol.Items[3] = setting.Element("CompressID").Value;

                            // ファイルサブ情報
                            this._protocol.Items[4] = setting.Element("FileSubInfo").Value;

                            // レコード長
                            this._protocol.Items[5] = setting.Element("RecordLength").Value;

                            // NO受信
                            if (Parameters.SendOrReceive.ToString().ToLower().Equals(Common.SendOrReceive.RECV.ToString().ToLower()))
                            {
                                this._protocol.Items[6] = setting.Element("IsNoReceiveFile").Value;
                            }

                            // サイクル番号制御
                            if (Common.TryParseBool(setting.Element("IsCycleControl").Value))
                            {
                                this._protocol.Items[7] = cycleNo;
                            }

                            // レコード作成識別
                            this._protocol.Items[8] = setting.Element("RecordID").Value;

                            // テキスト情報
                            this._protocol.Items[9] = setting.Element("TextLength").Value;
                        }

                        #endregion
                    }





                    // A null or empty Protocols list is replaced, so this run's protocol becomes
                    // its only entry; otherwise the protocol is appended.
                    if (this._resultFlows.Protocols == null)
                    {
                        // 通信遷移情報にプロト情報が設定されていない異常発生時の対応
                        this._resultFlows.Protocols = new List<ResultComProtocol>();
                    }
                    else
                    {
                        if (this._resultFlows.Protocols.Count == 0)
                        {
                            this._resultFlows.Protocols = new List<ResultComProtocol>();
                        }
                    }

                    this._resultFlows.Protocols.Add(this._protocol);
                    // Sends the whole result flows, including this run's com and protocol records,
                    // to the service, tagged with the protocol.
                    this._service.SetResultFlows(this._resultFlows, Common.Protocol.NEOZGN);
                    #endregion
                }
            }
            catch (EndpointNotFoundException)
            {
                // NEO 以外からの起動なので、何もしません。
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            // The code left by finalize is returned, including any remap of 7 to 0 or of early
            // codes to 5.
            return ReturnCode;
        }
    }
}
