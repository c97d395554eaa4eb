/*
 * Startup entry point for a Windows Forms tool that can run either as an interactive window or as
 * a one-shot command. It checks or creates a fixed folder tree under the assembly folder and loads
 * the system settings file. It then takes a machine-wide named mutex keyed by the license key, so
 * only one instance runs at a time. With no arguments it opens the main window. With arguments,
 * DoParameters parses and validates them into the static fields, getForm picks a settings dialog
 * from them, and the outcome is written to the parent console before the process exits with a
 * result code.
 */
using System;
using System.Text;
using System.Windows.Forms;
using System.Reflection;
using System.Threading;
using System.IO;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Afp.Biz;
using Privano.Neo.Zgn.Biz;

namespace Privano.Neo.Gui
{
    /// <summary>
    /// このアプリケーションのメインクラス
    /// </summary>
    static class Program
    {
        /// <summary>
        /// Shared static state for the command-line path: DoParameters fills the first five from
        /// the parsed arguments, getForm reads them to choose and set up a dialog, and Main uses
        /// them and the last four to build the console message and the process exit code.
        /// </summary>
        private static string _Mode;
        private static string _User;
        private static string _SendOrReceive;
        private static string _File;
        private static string _EditMode;
        private static int _ExitCode;
        private static string _FixedMessage;
        private static string _VariableMessage;
        private static string _Guidance;

        /// <summary>
        /// アプリケーションのメイン エントリ ポイントです。
        /// </summary>
        [STAThread]
        static void Main(string[] args)
        {
            Logging.DebugBegan();

            // Only one message is ever built here, because the license branch exits before the
            // mutex branch can append to it.
            StringBuilder builder = new StringBuilder();
            Common com = Common.GetInstance();
            string productName = AssemblyProduct;
            string message = string.Empty;
            // Base folder for every relative folder below; all checks are joined onto it with
            // Path.Combine.
            string neoFolder = Common.GetAssembly(string.Empty);
            StringBuilder sbLog = new StringBuilder();
            StringBuilder sbFolder = new StringBuilder();

            // ログフォルダの存在チェック
            sbLog.Append(System.IO.Path.Combine(neoFolder, "Log"));
            // Each folder check that returns false is only logged as fatal with ID 10000012;
            // startup carries on, and the same message variable is passed by ref to every check,
            // so the log gets whatever text the latest call left in it.
            if (com.CheckFolder(sbLog.ToString(), productName, ref message))
            {
                // 配下が無ければ作成
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "any_log"));
                if (!com.CheckFolder(sbFolder.ToString(), productName, ref message))
                {
                    PutFatal("10000012", sbFolder.ToString(), message);
                }

                sbFolder.Length = 0;
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "Execute"));
                if (!com.CheckFolder(sbFolder.ToString(), productName, ref message))
                {
                    // 配下が無ければ作成
                    PutFatal("10000012", sbFolder.ToString(), message);
                }

                sbFolder.Length = 0;
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "Operation"));
                if (!com.CheckFolder(sbFolder.ToString(), productName, ref message))
                {
                    // 配下が無ければ作成
                    PutFatal("10000012", sbFolder.ToString(), message);
                }

                sbFolder.Length = 0;
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "ZGN"));
                // sbLog is switched to Log\ZGN here, so the next check builds Log\ZGN\Client
                // rather than Log\Client.
                sbLog.Length = 0;
                sbLog.Append(sbFolder.ToString());
                if (!com.CheckFolder(sbLog.ToString(), productName, ref message))
                {
                    // フォルダが無ければ作成
                    PutFatal("10000012", sbLog.ToString(), message);
                }

                sbFolder.Length = 0;
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "Client"));
                if (!com.CheckFolder(sbFolder.ToString(), productName, ref message))
                {
                    // 配下が無ければ作成
                    PutFatal("10000012", sbFolder.ToString(), message);
                }
            }
            else
            {
                PutFatal("10000012", "Log", message);
            }

            // 設定フォルダの存在チェック
            sbLog.Length = 0;
            // Settings gets five direct children (Afp, FileMonitor, JX, Schedule, ZGN); sbLog
            // stays on Settings for the whole block.
            sbLog.Append(System.IO.Path.Combine(neoFolder, "Settings"));
            if (com.CheckFolder(sbLog.ToString(), productName, ref message))
            {
                sbFolder.Length = 0;
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "Afp"));
                if (!com.CheckFolder(sbFolder.ToString(), productName, ref message))
                {
                    // 配下が無ければ作成
                    PutFatal("10000012", sbFolder.ToString(), message);
                }

                sbFolder.Length = 0;
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "FileMonitor"));
                if (!com.CheckFolder(sbFolder.ToString(), productName, ref message))
                {
                    // 配下が無ければ作成
                    PutFatal("10000012", sbFolder.ToString(), message);
                }

                sbFolder.Length = 0;
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "JX"));
                if (!com.CheckFolder(sbFolder.ToString(), productName, ref message))
                {
                    // 配下が無ければ作成
                    PutFatal("10000012", sbFolder.ToString(), message);
                }

                sbFolder.Length = 0;
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "Schedule"));
                if (!com.CheckFolder(sbFolder.ToString(), productName, ref message))
                {
                    // 配下が無ければ作成
                    PutFatal("10000012", sbFolder.ToString(), message);
                }

                sbFolder.Length = 0;
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "ZGN"));
                if (!com.CheckFolder(sbFolder.ToString(), productName, ref message))
                {
                    // 配下が無ければ作成
                    PutFatal("10000012", sbFolder.ToString(), message);
                }
            }
            else
            {
                // Unlike the Log branch, this logs the full Settings path.
                PutFatal("10000012", sbLog.ToString(), message);
            }

            // 環境フォルダの存在チェック
            sbLog.Length = 0;
            sbLog.Append(System.IO.Path.Combine(neoFolder, "Trace"));
            // Trace has no subfolders, so a single check covers it.
            if (!com.CheckFolder(sbLog.ToString(), productName, ref message))
            {
                // フォルダが無ければ作成
                PutFatal("10000012", sbLog.ToString(), message);
            }

            // データフォルダの存在チェック
            sbLog.Length = 0;
            sbLog.Append(System.IO.Path.Combine(neoFolder, "Data"));
            if (com.CheckFolder(sbLog.ToString(), productName, ref message))
            {
                sbFolder.Length = 0;
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "Afp"));
                // sbLog moves down to Data\Afp, so the Status check that follows yields
                // Data\Afp\Status.
                sbLog.Length = 0;
                sbLog.Append(sbFolder.ToString());
                if (!com.CheckFolder(sbLog.ToString(), productName, ref message))
                {
                    // フォルダが無ければ作成
                    PutFatal("10000012", sbLog.ToString(), message);
                }

                sbFolder.Length = 0;
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "Status"));
                if (!com.CheckFolder(sbFolder.ToString(), productName, ref message))
                {
                    // 配下が無ければ作成
                    PutFatal("10000012", sbFolder.ToString(), message);
                }

                sbLog.Length = 0;
                // sbLog is rebuilt as Data so the any, FileMonitor, JX and ZGN checks sit directly
                // under Data.
                sbLog.Append(System.IO.Path.Combine(neoFolder, "Data"));

                sbFolder.Length = 0;
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "any"));
                if (!com.CheckFolder(sbFolder.ToString(), productName, ref message))
                {
                    // 配下が無ければ作成
                    PutFatal("10000012", sbFolder.ToString(), message);
                }

                sbFolder.Length = 0;
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "FileMonitor"));
                if (!com.CheckFolder(sbFolder.ToString(), productName, ref message))
                {
                    // 配下が無ければ作成
                    PutFatal("10000012", sbFolder.ToString(), message);
                }

                sbFolder.Length = 0;
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "JX"));
                if (!com.CheckFolder(sbFolder.ToString(), productName, ref message))
                {
                    // 配下が無ければ作成
                    PutFatal("10000012", sbFolder.ToString(), message);
                }

                sbFolder.Length = 0;
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "ZGN"));
                // From here sbLog walks down a level at a time: Data\ZGN, then Data\ZGN\Client,
                // which becomes the parent of Cycle and Status below.
                sbLog.Length = 0;
                sbLog.Append(sbFolder.ToString());
                if (!com.CheckFolder(sbLog.ToString(), productName, ref message))
                {
                    // フォルダが無ければ作成
                    PutFatal("10000012", sbLog.ToString(), message);
                }

                sbFolder.Length = 0;
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "Client"));
                sbLog.Length = 0;
                sbLog.Append(sbFolder.ToString());
                if (!com.CheckFolder(sbLog.ToString(), productName, ref message))
                {
                    // フォルダが無ければ作成
                    PutFatal("10000012", sbLog.ToString(), message);
                }

                sbFolder.Length = 0;
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "Cycle"));
                if (!com.CheckFolder(sbFolder.ToString(), productName, ref message))
                {
                    // 配下が無ければ作成
                    PutFatal("10000012", sbFolder.ToString(), message);
                }

                sbFolder.Length = 0;
                // This Status is Data\ZGN\Client\Status, distinct from the Data\Afp\Status checked
                // earlier.
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "Status"));
                if (!com.CheckFolder(sbFolder.ToString(), productName, ref message))
                {
                    // 配下が無ければ作成
                    PutFatal("10000012", sbFolder.ToString(), message);
                }
            }
            else
            {
                PutFatal("10000012", sbLog.ToString(), message);
            }

            // 一時フォルダの存在チェック
            sbLog.Length = 0;
            sbLog.Append(System.IO.Path.Combine(neoFolder, "Temp"));
            if (com.CheckFolder(sbLog.ToString(), productName, ref message))
            {
                sbFolder.Length = 0;
                // Temp gets a single Zip subfolder.
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "Zip"));
                if (!com.CheckFolder(sbFolder.ToString(), productName, ref message))
                {
                    // 配下が無ければ作成
                    PutFatal("10000012", sbFolder.ToString(), message);
                }
            }
            else
            {
                PutFatal("10000012", sbLog.ToString(), message);
            }

            // 履歴フォルダの存在チェック
            sbLog.Length = 0;
            sbLog.Append(System.IO.Path.Combine(neoFolder, "History"));
            if (com.CheckFolder(sbLog.ToString(), productName, ref message))
            {
                sbFolder.Length = 0;
                // History gets a single Afp subfolder.
                sbFolder.Append(System.IO.Path.Combine(sbLog.ToString(), "Afp"));
                if (!com.CheckFolder(sbFolder.ToString(), productName, ref message))
                {
                    // フォルダが無ければ作成
                    PutFatal("10000012", sbFolder.ToString(), message);
                }
            }
            else
            {
                PutFatal("10000012", sbLog.ToString(), message);
            }

            // システム設定ファイルの存在チェック
            if (!com.CheckFile(com.SystemSettingPath, productName))
            {
                // CheckFile takes no message argument, so the text logged here is whatever the
                // last folder check left in message.
                PutFatal("10000013", com.SystemSettingPath, message);

                // システム設定ファイルがなければ処理を終了する
                Environment.Exit(0);
            }
            // The file can exist but still fail to load; both cases end the process with exit code
            // 0.
            if (!com.GetSystemSettingsDocument())
            {
                PutFatal("10201601", com.SystemSettingPath, message);

                // システム設定ファイルが読み込めなければ処理を終了する
                Environment.Exit(0);
            }

            // 多重起動不可制御、端末制限
            // ライセンスの表示名を取得し設定
            string licName = Common.GetSystemSettings("LicenseKey");
            // Display name used as the message argument and dialog title when a second instance is
            // refused.
            string neoName = Common.GetNeoName();

            // ライセンスがない場合、例外メッセージを表示後終了する
            if (string.IsNullOrEmpty(licName))
            {
                // An empty or missing LicenseKey setting stops startup here, before any mutex is
                // created.
                com.MessageID = "10201900";
                builder.Append(com.GetFixedMessage()).Append(Environment.NewLine).Append(com.GetGuidance());
                Common.ShowMessageStop(builder.ToString(), Path.GetFileName(Application.ExecutablePath));
                PutFatal("10201900", com.SystemSettingPath, message);
                // 処理を終了する
                Environment.Exit(0);
            }

            // The Global\ prefix puts the mutex in the machine-wide namespace, so instances in
            // different user sessions that share the license key still exclude each other.
            Mutex hMutex = new Mutex(false, string.Format(@"Global\{0}", licName));
            // WaitOne with a zero timeout returns at once; false means another process already
            // owns the mutex.
            if (!hMutex.WaitOne(0, false))
            {
                com.MessageID = "10000020";
                builder.Append(com.GetVariableMessage(neoName))
                    .Append(Environment.NewLine).Append(com.GetGuidance());
                Common.ShowMessageStop(builder.ToString(), neoName);
                // Only a command-line launch logs the refusal and sets the Duplicate exit code; an
                // interactive second launch just shows the message box.
                if (args.Length != 0)
                {
                    putError(com.MessageID, neoName);
                    Environment.ExitCode = (int)Common.GuiExitCodes.Duplicate;
                }
                // Returning instead of calling Environment.Exit lets the Duplicate code set above
                // become the process exit code.
                return;
            }

            // Windows フォームの既定値プロパティの設定で起動する
            Application.EnableVisualStyles();
            // Both visual-style calls must run before the first window is created.
            Application.SetCompatibleTextRenderingDefault(false);

            // 処理方式
            if (args.Length == 0)
            {
                // 起動種別判定
                // 通常起動
                Application.Run(frmMain.GetInstance());
            }
            else
            {
                // 外部起動
                clear(com);
                try
                {
                    // Any CommandException, including the help request, ends the process inside
                    // the catch below, so the dialog is reached only when every check passed.
                    DoParameters(com, args);
                }
                catch (CommandException ex)
                {
                    // The exception's result code becomes the exit code, and the switch below only
                    // chooses how much text goes to the console.
                    _ExitCode = (int)ex.ResultCode;
                    switch (ex.ResultCode)
                    {
                        // None marks a plain help request: usage text only, with no message and no
                        // exit-code line.
                        case Common.GuiExitCodes.None:
                            // ヘルプの表示
                            consoleWriteUsage();
                            break;
                        // Warning prints the error and its guidance followed by the full usage
                        // text.
                        case Common.GuiExitCodes.Warning:
                            // ヘルプの表示
                            com.MessageID = ex.MessageID;
                            _Guidance = com.GetGuidance();
                            consoleWriteUsage(ex.Message, _Guidance, _ExitCode);
                            break;
                        // Every other result code prints just the message, guidance and exit code.
                        default:
                            // メッセージの表示
                            com.MessageID = ex.MessageID;
                            _Guidance = com.GetGuidance();
                            consoleWrite(ex.Message, _Guidance, _ExitCode);
                            break;
                    }
                    // コマンドの場合、 ExitCode を返すために Exit を呼ぶ
                    Environment.Exit(_ExitCode);
                }
                catch (Exception ex)
                {
                    Logging.DebugException(ex);

                    // The ID depends on whether a file was parsed: 20401901 reports protocol and
                    // user, 20401902 adds the send/receive kind and file name; the fields hold
                    // empty strings from clear if Analyze failed before setting them.
                    if (string.IsNullOrEmpty(_File))
                    {
                        com.MessageID = "20401901";
                        _FixedMessage = com.GetFixedMessage();
                        _VariableMessage = com.GetVariableMessage(new String[] { Common.GetProtocolName(_Mode), _User, ex.Message });
                        _Guidance = com.Guidance;
                        putError(com.MessageID, Common.GetProtocolName(_Mode), _User, ex.Message);
                    }
                    else
                    {
                        com.MessageID = "20401902";
                        _FixedMessage = com.GetFixedMessage();
                        _VariableMessage = com.GetVariableMessage(new String[] { Common.GetProtocolName(_Mode), _User, _SendOrReceive, _File, ex.Message });
                        _Guidance = com.Guidance;
                        putError(com.MessageID, Common.GetProtocolName(_Mode), _User, _SendOrReceive, _File, ex.Message);
                    }
                    // Unexpected exceptions always exit with the Unknown code.
                    _ExitCode = (int)Common.GuiExitCodes.Unknown;
                    // メッセージの表示
                    consoleWrite(string.Concat(_FixedMessage, _VariableMessage), _Guidance, _ExitCode);
                    // コマンドの場合、 ExitCode を返すために Exit を呼ぶ
                    Environment.Exit(_ExitCode);
                }

                // 処理実行
                Form form = getForm();
                // The dialog runs modally with no main window; the run's result is read back from
                // the shared Common instance once it closes.
                form.StartPosition = FormStartPosition.CenterScreen;
                form.ShowDialog();

                // 終了処理
                _ExitCode = com.ExitCode;
                // clear preset com.ExitCode to Argument, so a dialog that leaves no fixed message
                // would otherwise exit with that code.
                _FixedMessage = com.FixedMessage;
                _VariableMessage = com.VariableMessage;
                _Guidance = com.Guidance;
                // An empty fixed message is treated as success, and the exit code is forced to
                // Success, with a warning-level log under 20401051 (no file) or 20401052 (with
                // file).
                if (string.IsNullOrEmpty(com.FixedMessage))
                {
                    _ExitCode = (int)Common.GuiExitCodes.Success;
                    if (string.IsNullOrEmpty(_File))
                    {
                        com.MessageID = "20401051";
                        _FixedMessage = com.GetFixedMessage();
                        _VariableMessage = com.GetVariableMessage(new string[] { Common.GetProtocolName(_Mode), _User });
                        _Guidance = com.Guidance;
                        putWarning(com.MessageID, Common.GetProtocolName(_Mode), _User);
                    }
                    else
                    {
                        com.MessageID = "20401052";
                        _FixedMessage = com.GetFixedMessage();
                        _VariableMessage = com.GetVariableMessage(new string[] { Common.GetProtocolName(_Mode), _User, _SendOrReceive, _File });
                        _Guidance = com.Guidance;
                        putWarning(com.MessageID, Common.GetProtocolName(_Mode), _User, _SendOrReceive, _File);
                    }
                }

                // The form is disposed before the console write so its window is gone before the
                // parent console gets the result.
                form.Dispose();

                // メッセージの表示
                consoleWrite(string.Concat(_FixedMessage, _VariableMessage), _Guidance, _ExitCode);
                // コマンドの場合、 ExitCode を返すために Exit を呼ぶ
                Environment.Exit(_ExitCode);
            }

            // Keeps the mutex reachable until the end of Main; without it the garbage collector
            // could collect and release the mutex while Application.Run is still running.
            GC.KeepAlive(hMutex);
        }

        /// <summary>
        /// メインメソッドで使用する変数クリアー
        /// </summary>
        private static void clear(Common common)
        {
            Logging.DebugBegan();

            // Argument is the preset result, which stays in place if the dialog never records an
            // outcome.
            common.ExitCode = (int)Common.GuiExitCodes.Argument;
            common.FixedMessage = string.Empty;
            common.VariableMessage = string.Empty;
            common.Guidance = string.Empty;

            _Mode = string.Empty;
            _User = string.Empty;
            _SendOrReceive = string.Empty;
            _File = string.Empty;
            _EditMode = string.Empty;

            // _ExitCode starts as Unknown and is overwritten on every path that reaches
            // Environment.Exit.
            _ExitCode = (int)Common.GuiExitCodes.Unknown;;
            _FixedMessage = string.Empty;
            _VariableMessage = string.Empty;
            _Guidance = string.Empty;
        }

        /// <summary>
        /// 画面ごとに必要な整合性チェックを実施
        /// </summary>
        private static void DoParameters(Common cmn, string[] args)
        {
            Logging.DebugBegan();

            // Help is checked before Analyze, so a help option works even when the other arguments
            // would not parse.
            Parameters parameters = new Parameters();

            // ヘルプの表示
            if (parameters.HasHelpOption(args))
            {
                throw new CommandException(Common.GuiExitCodes.None);
            }

            try
            {
                // The parsed values are copied into the static fields before the checks run, so if
                // a check throws, Main's catch can still name the protocol, user and file in its
                // message.
                parameters.Analyze(cmn, args);

                // 処理方式
                _Mode = parameters.Mode.ToString();
                _SendOrReceive = parameters.SendOrReceive.ToString();
                _EditMode = parameters.EditMode.ToString();
                _File = parameters.File;
                _User = parameters.User;

                // 整合性チェック
                parameters.CheckLicense(cmn);
                // Checks run in a fixed order (license, values, combination, existence); the first
                // failure throws and skips the rest.
                parameters.CheckValues(cmn);
                parameters.CheckCombination(cmn);
                parameters.CheckExist(cmn);

            }
            catch (CommandException ex)
            {
                throw ex;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }


        /// <summary>
        /// モードによって返却されるフォームを判断
        /// </summary>
        private static Form getForm()
        {
            Logging.DebugBegan();

            // Mode is compared in upper case to the Protocol enum names and the send/receive kind
            // in lower case, so both arguments match without regard to case.
            Form form = null;

            // AFP
            if (_Mode.ToUpper().Equals(Common.Protocol.JXC.ToString()))
            {
                // A JXC send opens the send dialog, passing the user, the file and the edit mode.
                if (_SendOrReceive.ToLower().Equals(Common.SendOrReceive.Send.ToString().ToLower()))
                {
                    form = new frmFileSend();
                    ((frmFileSend)form).User = _User;
                    ((frmFileSend)form).File = _File;
                    ((frmFileSend)form).Mode = _EditMode;
                }
                else if (_SendOrReceive.ToLower().Equals(Common.SendOrReceive.Receive.ToString().ToLower()))
                {
                    form = new frmFileReceive();
                    ((frmFileReceive)form).User = _User;
                    ((frmFileReceive)form).File = _File;
                    ((frmFileReceive)form).Mode = _EditMode;
                }
                else if (_SendOrReceive.ToLower().Equals(Common.SendOrReceive.BoxReceive.ToString().ToLower()))
                {
                    // The box-receive dialog gets the enum name BoxReceive as its file instead of
                    // the parsed file argument.
                    form = new frmFileBoxReceive();
                    ((frmFileBoxReceive)form).User = _User;
                    ((frmFileBoxReceive)form).File = Common.SendOrReceive.BoxReceive.ToString();
                    ((frmFileBoxReceive)form).Mode = _EditMode;
                }
                else
                {
                    // Any other send/receive value, including empty, opens the JX client user
                    // dialog, which takes no file.
                    form = new frmUserJXClient();
                    ((frmUserJXClient)form).User = _User;
                    ((frmUserJXClient)form).Mode = _EditMode;
                }
            }
            // 全銀協手順
            else if (_Mode.ToUpper().Equals(Common.Protocol.ZGN.ToString()))
            {
                // NEO1.0 処理
                Logging log = new Logging();

                // ConfigFile
                Entity entity = (new TreePane()).Edit();

                if (_SendOrReceive.ToLower().Equals(Common.SendOrReceive.Send.ToString().ToLower()))
                {
                    // The ZGN dialogs take the edit mode, user, file, a new Logging instance and
                    // the entity from TreePane().Edit() through their constructors instead of
                    // properties.
                    form = new Privano.Neo.Zgn.UI.frmSendFileSettings(_EditMode, _User, _File, log, entity);
                }
                else if (_SendOrReceive.ToLower().Equals(Common.SendOrReceive.Receive.ToString().ToLower()))
                {
                    form = new Privano.Neo.Zgn.UI.frmReceiveFileSettings(_EditMode, _User, _File, log, entity);
                }
                else
                {
                    // With no send or receive kind, ZGN opens the user settings dialog, which
                    // takes no file.
                    form = new Privano.Neo.Zgn.UI.frmUserSettings(_EditMode, _User, log, entity);
                }
            }

            // A mode matching neither JXC nor ZGN leaves form null.
            return form;
        }

        /// <summary>
        /// コンソールにメッセージを表示して終了
        /// </summary>
        private static void consoleWrite(string message, string guidance, int exitCode)
        {
            Logging.DebugBegan();

            try
            {
                // A Windows Forms process has no console of its own; this attaches to the console
                // of the launching process, and if there is none, nothing is written and the
                // method returns quietly.
                if (Win32.AttachConsole(Win32.ATTACH_PARENT_PROCESS))
                {
                    // Console.Out is rebuilt over the newly attached standard output with
                    // AutoFlush on, so each line appears at once in the parent's window.
                    Console.SetOut(new StreamWriter(Console.OpenStandardOutput(), Console.Out.Encoding) { AutoFlush = true });
                    // The two blank lines move the output off the line holding the shell prompt.
                    Console.WriteLine();
                    Console.WriteLine();

                    if (!string.IsNullOrEmpty(message))
                    {
                        Console.WriteLine(message);
                    }

                    if (!string.IsNullOrEmpty(guidance))
                    {
                        Console.WriteLine(guidance);
                    }

                    // Ends with a line such as "<ConsoleExitCode label> = 3" when exitCode is 3.
                    Console.WriteLine(string.Format("{0} = {1}",
                        Privano.Neo.Gui.Resources.Statements.ConsoleExitCode,
                        exitCode.ToString()));

                    Win32.FreeConsole();
                    // After detaching, an Enter keystroke is sent to the active window so the
                    // parent console shows a fresh prompt, since it is not waiting for this
                    // process.
                    System.Windows.Forms.SendKeys.SendWait("{ENTER}");
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// コンソールにメッセージを表示して終了
        /// </summary>
        private static void consoleWriteUsage(string message, string guidance, int exitCode)
        {
            Logging.DebugBegan();

            try
            {
                if (Win32.AttachConsole(Win32.ATTACH_PARENT_PROCESS))
                {
                    Console.SetOut(new StreamWriter(Console.OpenStandardOutput(), Console.Out.Encoding) { AutoFlush = true });
                    Console.WriteLine();
                    Console.WriteLine();

                    if (!string.IsNullOrEmpty(message))
                    {
                        Console.WriteLine(message);
                    }

                    if (!string.IsNullOrEmpty(guidance))
                    {
                        Console.WriteLine(guidance);
                    }

                    // -1 is the marker for help-only output; any code of 0 or more is printed.
                    if (exitCode > -1)
                    {
                        Console.WriteLine(string.Format("{0} = {1}",
                            Privano.Neo.Gui.Resources.Statements.ConsoleExitCode,
                            exitCode.ToString()));
                    }

                    Console.WriteLine();

                    // The help text is an embedded resource whose name comes from the HelpFilePath
                    // string in the Statements resources; see getStreamOfResources for the full
                    // name.
                    using (Stream Stream = getStreamOfResources(getStatementsValue("HelpFilePath")))
                    {
                        using (StreamReader Reader = new StreamReader(Stream))
                        {
                            Console.Write(Reader.ReadToEnd());
                        }
                    }

                    Win32.FreeConsole();
                    System.Windows.Forms.SendKeys.SendWait("{ENTER}");
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// ヘルプファイルの表示
        /// </summary>
        private static void consoleWriteUsage()
        {
            Logging.DebugBegan();

            try
            {
                // Passing -1 suppresses the exit-code line, leaving two blank lines, one more
                // blank line and the help text.
                consoleWriteUsage(string.Empty, string.Empty, -1);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// 呼び出し名前空間の取得
        /// </summary>
        /// <returns>名前空間</returns>
        private static string getNamespace()
        {
            // Frame 0 is this method itself, so the result is always the namespace of Program,
            // whoever calls it.
            return new System.Diagnostics.StackTrace().GetFrame(0).GetMethod().DeclaringType.Namespace;
        }

        /// <summary>
        /// Resourcesに記載された文言の取得
        /// </summary>
        /// <param name="name">フィールド名称</param>
        /// <returns>文言</returns>
        private static string getStatementsValue(string name)
        {
            return Privano.Neo.Gui.Resources.Statements.ResourceManager.GetString(name);
        }

        /// <summary>
        /// 指定した名称に一致するリソースストリームの返却
        /// </summary>
        /// <param name="name">名称</param>
        /// <returns>リソースストリーム</returns>
        private static Stream getStreamOfResources(string name)
        {
            // The manifest name is "Neo.Resources." plus the given name, so a HelpFilePath value
            // of Help.txt looks up Neo.Resources.Help.txt.
            string path = string.Format("Neo.Resources.{0}", name);

            return Assembly.GetExecutingAssembly().GetManifestResourceStream(path);
        }

        /// <summary>
        /// ログファイルに出力
        /// </summary>
        private static void putError(string messageID, params string[] variables)
        {
            Logging.DebugBegan();

            try
            {
                // Each entry gets a new Logging instance; any exception while logging is sent to
                // the debug log and swallowed, so a logging failure cannot stop the exit path.
                Logging log = new Logging();
                log.OperationID = messageID;
                log.OperationStatus = Logging.OperationStatusType.Error;
                log.OperationAppend(variables);

            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// Same as putError but recorded with Warning status; Main uses it for a run that ends in
        /// success.
        /// </summary>
        private static void putWarning(string messageID, params string[] variables)
        {
            Logging.DebugBegan();

            try
            {
                Logging log = new Logging();
                log.OperationID = messageID;
                log.OperationStatus = Logging.OperationStatusType.Warning;
                log.OperationAppend(variables);
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// ログファイルに出力
        /// </summary>
        private static void PutFatal(string messageID, string folderName, string message)
        {
            Logging.DebugBegan();

            try
            {
                Logging log = new Logging();
                log.OperationID = messageID;
                log.OperationStatus = Logging.OperationStatusType.Fatal;
                // Logs the folder or file name and the check's message text at Fatal status;
                // failures are swallowed so folder checks can go on.
                log.OperationAppend(folderName, message);

            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// アセンブリの製品名
        /// </summary>
        private static string AssemblyProduct
        {
            get
            {
                object[] attributes = Assembly.GetExecutingAssembly().GetCustomAttributes(typeof(AssemblyProductAttribute), false);
                // Returns an empty string when the assembly has no product attribute; the value is
                // passed to every folder and file check in Main.
                if (attributes.Length == 0)
                {
                    return "";
                }
                return ((AssemblyProductAttribute)attributes[0]).Product;
            }
        }
    }
}
