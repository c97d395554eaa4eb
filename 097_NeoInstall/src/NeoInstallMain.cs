/*
 * Runs one install-time command chosen by the command-line arguments and returns its outcome as
 * the process exit code. Main first checks the argument count and, when a fifth argument is given,
 * opens a debug log from it. It then validates the remaining arguments with CheckParameter and
 * dispatches on the second argument to event-log, settings, license, startup or element routines
 * in NeoInstallEventLog, NeoInstallSystem and NeoInstallLicense. The static writer sw is shared
 * state: debugNew opens it, debug writes each line to both the console and sw, and debugClose
 * closes it before Main returns. Failures are caught per command, turned into a numbered return
 * code, and appended to a per-command error log file under the folder given as the first argument.
 */
using System;
using System.IO;


namespace NeoInstall
{
    class NeoInstallMain
    {
        #region「処理戻り値」定数
        /// <summary>
        /// Exit codes returned from Main. Each command has an OK code at a multiple of ten and its
        /// error code one higher, for example Version 10/11 and startup creation 110/111. Code 42
        /// marks an event source that was not found. The license commands can also return whatever
        /// value the license routines produce.
        /// </summary>
        private const int RETURN_DEFAULT = 0;
        private const int RETURN_CMD_ERROR = -1;
        private const int RETURN_CMD_PARAMETER_ERROR = -2;
        private const int RETURN_VERSION_SET_OK = 10;
        private const int RETURN_VERSION_SET_ERROR = 11;
        private const int RETURN_NEONAME_SET_OK = 20;
        private const int RETURN_NEONAME_SET_ERROR = 21;
        private const int RETURN_EVENTLOG_CREATE_OK = 30;
        private const int RETURN_EVENTLOG_CREATE_ERROR = 31;
        private const int RETURN_EVENTLOG_DELETE_OK = 40;
        private const int RETURN_EVENTLOG_DELETE_ERROR = 41;
        private const int RETURN_EVENTLOG_DELETE_NO_EXIST = 42;
        private const int RETURN_LICENSE_SET_ERROR = 61;
        private const int RETURN_STARTTYPE_SET_OK = 100;
        private const int RETURN_STARTTYPE_SET_ERROR = 101;
        private const int RETURN_CREATE_STARTUP_SET_OK = 110;
        private const int RETURN_CREATE_STARTUP_SET_ERROR = 111;
        private const int RETURN_DELETE_STARTUP_SET_OK = 120;
        private const int RETURN_DELETE_STARTUP_SET_ERROR = 121;
        private const int RETURN_ELEMENT_INSERT_SET_OK = 130;
        private const int RETURN_ELEMENT_INSERT_SET_ERROR = 131;
        #endregion
        #region「OS区分」定数
        private const int OS_CLIENT = 0;
        private const int OS_SERVER = 1;
        private const int OS_UNSUPPORTED = -1;
        #endregion
        #region「インストールモード」定数
        private const bool INSTALL_MODE_INSTALL = false;
        private const bool INSTALL_MODE_MAINTENANCE = true;
        #endregion
        #region「ログ」定数
        /// <summary>
        /// Error log file names. Each one starts with a backslash, so it can be appended directly
        /// to the install folder path from args[0]. For example, a folder of C:\Work yields
        /// C:\Work\ followed by the name.
        /// </summary>
        private const string LOGNAME_CMD_ERR = "\\PRIVANOLiteNeoInstallError_Command.log";
        private const string LOGNAME_CMD_PARAM_ERR = "\\PRIVANOLiteNeoInstallError_CommandParameter.log";
        private const string LOGNAME_EVENT_CREATE_ERR = "\\PRIVANOLiteNeoInstallError_EventLogCreate.log";
        private const string LOGNAME_EVENT_DELETE_ERR = "\\PRIVANOLiteNeoInstallError_EventLogDelete.log";
        private const string LOGNAME_WRITE_NEONAME_ERROR = "\\PRIVANOLiteNeoInstallError_WriteNeoName.log";
        private const string LOGNAME_WRITE_VERSION_ERROR = "\\PRIVANOLiteNeoInstallError_WriteVersion.log";
        private const string LOGNAME_WRITE_LICENSE_ERROR = "\\PRIVANOLiteNeoInstallError_WriteLicense.log";
        private const string LOGNAME_WRITE_STARTTYPE_ERROR = "\\PRIVANOLiteNeoInstallError_WriteStartType.log";
        private const string LOGNAME_CREATE_STARTUP_ERROR = "\\PRIVANOLiteNeoInstallError_CreateStartUp.log";
        private const string LOGNAME_DELETE_STARTUP_ERROR = "\\PRIVANOLiteNeoInstallError_DeleteStartUp.log";
        private const string LOGNAME_ELEMENT_INSERT_ERROR = "\\PRIVANOLiteNeoInstallError_ElementInsert.log";
        #endregion

        /// <summary>
        /// Debug log writer shared by debug, debugNew and debugClose. It stays null unless a fifth
        /// argument was given and debugNew opened it successfully. While it is null, debug still
        /// prints to the console and silently skips the file.
        /// </summary>
        private static StreamWriter sw;

        /// <summary>
        /// 主処理
        /// </summary>
        /// <param name="args"></param>
        /// <returns></returns>
        static int Main(string[] args)
        {
            // Starts at RETURN_DEFAULT (0), and every recognised branch overwrites it. Zero is
            // returned only if a branch leaves it unchanged, such as Element with an option other
            // than Insert, which CheckParameter already rejects.
            int returncode = RETURN_DEFAULT;
            //パスはフルパスで指定すること。
            string install_folder_path = null; //インストールフォルダのフルパス2(インストール処理中はツール格納フォルダのフルパス)
            string command = null;//カスタムアクションから行うコマンド種別を指定
            string option = null;//予備1パラメータ
            string option2 = null;//予備2パラメータ


            try
            {
                #region 「処理開始とパラメータチェック処理」

                //パラメータ数チェック（呼び出しは4つ or 5つ）
                if (args.Length == 4 || args.Length == 5)
                {
                    // With exactly five arguments the last one is the debug log path. It is opened
                    // before any debug call, so the whole run is captured. Clearing args[4]
                    // afterwards does not affect CheckParameter, which reads only indices 1 to 3
                    // and the array length.
                    if (args.Length == 5)
                    {
                        debugNew(args[4]);//デバッグログ初期化
                        args[4] = null;
                    }
                }
                else
                {
                    // Any other count returns -2 at once. No debug log is open yet, and no error
                    // log file is written, because the install folder argument may be absent.
                    System.Console.WriteLine("パラメータの数が不正です。");
                    showHelp();
                    return RETURN_CMD_PARAMETER_ERROR;
                }

                debug("[NeoInstallMain]--Main");

                // Positional meaning: install folder, command, then two command-specific values.
                // For example, Event Create X puts Create in option and X in option2.
                install_folder_path = args[0];
                command = args[1];
                option = args[2];
                option2 = args[3];

                debug("[NeoInstallMain]args[0]" + install_folder_path);
                debug("[NeoInstallMain]args[1]" + command);
                debug("[NeoInstallMain]args[2]" + option);
                debug("[NeoInstallMain]args[3]" + option2);

                //エラー検出とエラー時の戻り値のセット
                debug("[NeoInstallMain]パラメータチェック処理");
                // Validation runs after the four values are copied, so a failure can still build
                // the error log path from install_folder_path. The debug log is closed before the
                // error file is written and -2 is returned.
                if (!CheckParameter(args))
                {
                    debug("[NeoInstallMain]パラメータチェックエラーのためコマンドを終了します。");
                    showHelp();
                    debugClose();
                    createErrorLogFile(install_folder_path + LOGNAME_CMD_PARAM_ERR, "[NeoInstallMain]パラメータエラー1");
                    return RETURN_CMD_PARAMETER_ERROR;
                }
                

                debug("[NeoInstallMain]パラメータチェック処理完了");
                #endregion

                #region 「イベントログ処理」
                // Command names are compared case-sensitively. This chain must stay in step with
                // the list in CheckParameter, because a name accepted there but missing here falls
                // into the final else and yields -2.
                if (command.Equals("Event"))
                {
                    //★create
                    if (option.Equals("Create"))
                    {
                        try
                        {
                            //sourceØ：イベントログのソース名を指定することで、Neoだけ反応するようにするための指定。
                            if (NeoInstallEventLog.CreateEventLog(option2) == true)
                            {
                                debug("[NeoInstallMain]イベントログ登録処理正常完了");
                                returncode = RETURN_EVENTLOG_CREATE_OK;
                            }
                            else
                            {
                                debug("[NeoInstallMain]イベントログ登録処理でfalseが返ったが正常完了");
                                returncode = RETURN_EVENTLOG_CREATE_OK;
                            }
                        }
                        catch (Exception e)
                        {
                            returncode = RETURN_EVENTLOG_CREATE_ERROR;
                            // The error log is appended under the install folder. If that folder
                            // does not exist, createErrorLogFile prints only to the console and
                            // the code 31 is still returned.
                            createErrorLogFile(install_folder_path + LOGNAME_EVENT_CREATE_ERR, "[NeoInstallMain]イベントログ登録処理 例外情報=" + e.ToString());
                            debug("[NeoInstallMain]イベントログ登録処理異常完了");
                        }
                    }
                    //★Delete
                    else if (option.Equals("Delete"))
                    {
                        try
                        {
                            // Unlike creation, a false result is reported separately as 42, the
                            // code for an event source that does not exist, rather than as 40 or
                            // 41.
                            if (NeoInstallEventLog.DeleteEventLog(option2) == true)
                            {
                                debug("[NeoInstallMain]イベントログ削除処理正常完了");
                                returncode = RETURN_EVENTLOG_DELETE_OK;
                            }
                            else
                            {
                                debug("[NeoInstallMain]イベントログ削除にてイベントログ・ソースが存在しないことを検知");
                                returncode = RETURN_EVENTLOG_DELETE_NO_EXIST;
                            }
                        }
                        catch (Exception e)
                        {
                            returncode = RETURN_EVENTLOG_DELETE_ERROR;
                            createErrorLogFile(install_folder_path + LOGNAME_EVENT_DELETE_ERR, "[NeoInstallMain]イベントログ削除処理 例外情報=" + e.ToString());
                            debug("[NeoInstallMain]イベントログ削除処理異常完了");
                        }
                    }
                    else
                    {
                        // Reached only if CheckParameter passed an option this branch does not
                        // handle. With the current checks, Create and Delete are the only values
                        // that pass.
                        debug("[NeoInstallMain]イベントログ処理パラメータチェックエラーのためコマンド異常終了");
                        returncode = RETURN_CMD_PARAMETER_ERROR;
                    }
                }
                #endregion

                #region 「Version or NeoName の設定」
                else if (command.Equals("SystemSet"))
                {
                    //★NeoName書き込み
                    if (option.Equals("NeoName"))
                    {
                        try
                        {
                            // NeoName and Version writes treat a false result as success. Only an
                            // exception produces the matching error code and an error log file.
                            if (NeoInstallSystem.WriteNeoName(option2) == true)
                            {
                                debug("[NeoInstallMain]NeoName設定処理正常終了");
                                returncode = RETURN_NEONAME_SET_OK;
                            }
                            else
                            {
                                debug("[NeoInstallMain]NeoName設定処理でfalseが返ったが正常完了");
                                returncode = RETURN_NEONAME_SET_OK;
                            }
                        }
                        catch (Exception e)
                        {
                            returncode = RETURN_NEONAME_SET_ERROR;
                            createErrorLogFile(install_folder_path + LOGNAME_WRITE_NEONAME_ERROR, "[NeoInstallMain]NeoName 例外情報=" + e.ToString());
                            debug("[NeoInstallMain]NeoName 設定処理異常終了");
                        }
                    }
                    //★Version書き込み
                    else if (option.Equals("Version"))
                    {
                        try
                        {
                            if (NeoInstallSystem.WriteVersion(option2) == true)
                            {
                                debug("[NeoInstallMain]バージョン設定処理正常終了");
                                returncode = RETURN_VERSION_SET_OK;
                            }
                            else
                            {
                                debug("[NeoInstallMain]バージョン設定処理でfalseが返ったが正常完了");
                                returncode = RETURN_VERSION_SET_OK;
                            }
                        }
                        catch (Exception e)
                        {
                            returncode = RETURN_VERSION_SET_ERROR;
                            createErrorLogFile(install_folder_path + LOGNAME_WRITE_VERSION_ERROR, "[NeoInstallMain]バージョン 例外情報=" + e.ToString());
                            debug("[NeoInstallMain]バージョン設定処理異常終了");
                        }
                    }
                    else
                    {
                        debug("[NeoInstallMain]SystemSet処理パラメータチェックエラーのためコマンド異常終了");
                        returncode = RETURN_CMD_PARAMETER_ERROR;
                    }
                }
                #endregion

                #region 「ライセンス情報書き込み」

                else if (command.Equals("LicenseNew") || command.Equals("LicenseUpgrade"))
                {
                    debug("[NeoInstallMain]ライセンス情報設定処理");

                    // The fourth argument has every hyphen removed before use; for example
                    // AB-12-CD becomes AB12CD. The result is passed as the third argument of
                    // WriteLicenseInfo, while option is passed unchanged.
                    string strSerialNo;
                    bool IsMaintenanceMode = true;

                    //ライセンスキーからはーを消去
                    strSerialNo = option2.Replace("-", "");

                    // LicenseNew runs WriteLicenseInfo with maintenance mode false, and
                    // LicenseUpgrade runs it with true. The initial value true is always
                    // overwritten.
                    if (command.Equals("LicenseNew"))
                    {
                        //新規モード
                        IsMaintenanceMode = false;//メンテナンスモードfalse
                    }
                    else
                    {
                        IsMaintenanceMode = true;//メンテナンスモードtrue
                    }

                    try
                    {
                        // The license routine's return value becomes the exit code unchanged, so
                        // its codes share the exit-code space with the constants above. The code
                        // 61 is used only when the routine throws.
                        returncode = NeoInstallLicense.WriteLicenseInfo(IsMaintenanceMode, option, strSerialNo);

                        debug("[NeoInstallMain]ライセンス情報設定処理終了 return_code=" + returncode);
                    }
                    catch (Exception e)
                    {
                        returncode = RETURN_LICENSE_SET_ERROR;
                        createErrorLogFile(install_folder_path + LOGNAME_WRITE_LICENSE_ERROR, "[NeoInstallMain]ライセンス情報設定処理 例外情報=" + e.ToString());
                        debug("[NeoInstallMain]ライセンス情報設定処理異常終了");
                    }

                }
                #endregion

                #region 「ライセンスチェック処理」
                else if (command.Equals("LicenseCheck"))
                {
                    string strSerialNo = null;
                    // Uses the same hyphen removal as the license write path. On an exception this
                    // branch returns -1 and logs only to the debug output; unlike the other
                    // commands, it writes no error log file.
                    try
                    {
                        strSerialNo = option2.Replace("-", "");
                        returncode = NeoInstallLicense.CheckSerialAndLicensekey(option, strSerialNo);

                        debug("[NeoInstallMain]ライセンスチェック処理完了");
                    }
                    catch (Exception e)
                    {
                        returncode = RETURN_CMD_ERROR;
                        debug("[NeoInstallMain]ライセンスチェック処理異常終了 例外情報=" + e.ToString());
                    }
                }
                #endregion

                #region 「StartType書き込み」
                else if (command.Equals("StartType"))
                {
                    try
                    {
                        // The first value is stored as the scheduler start flag and the second as
                        // the file-monitor flag, and CheckParameter allows only True or False for
                        // each. A false result still counts as success (100).
                        if (NeoInstallSystem.WriteStartType(option, option2) == true)
                        {
                            debug("[NeoInstallMain]自動運用制御起動種別書き込み処理正常終了");
                            returncode = RETURN_STARTTYPE_SET_OK;
                        }
                        else
                        {
                            debug("[NeoInstallMain]自動運用制御起動種別書き込み処理でfalseが返ったが正常完了");
                            returncode = RETURN_STARTTYPE_SET_OK;
                        }
                    }
                    catch (Exception e)
                    {
                        returncode = RETURN_STARTTYPE_SET_ERROR;
                        createErrorLogFile(install_folder_path + LOGNAME_WRITE_STARTTYPE_ERROR, "[NeoInstallMain]自動運用制御起動種別 例外情報=" + e.ToString());
                        debug("[NeoInstallMain]自動運用制御起動種別書き込み処理異常終了");
                    }
                }
                #endregion

                #region 「StartUpの作成削除設定」
                else if (command.Equals("StartUp"))
                {
                    //追加
                    if (option.Equals("Create"))
                    {
                        try
                        {
                            // For startup creation and deletion a false result is an error (111 or
                            // 121). This differs from the settings commands, where false still
                            // yields the OK code.
                            if (NeoInstallSystem.CreateStartUp() == true)
                            {
                                debug("[NeoInstallMain]スタートアップ追加処理正常終了");
                                returncode = RETURN_CREATE_STARTUP_SET_OK;
                            }
                            else
                            {
                                debug("[NeoInstallMain]スタートアップ追加処理でfalseが返ったので異常終了");
                                returncode = RETURN_CREATE_STARTUP_SET_ERROR;
                            }
                        }
                        catch (Exception e)
                        {
                            returncode = RETURN_CREATE_STARTUP_SET_ERROR;
                            createErrorLogFile(install_folder_path + LOGNAME_CREATE_STARTUP_ERROR, "[NeoInstallMain]スタートアップ追加 例外情報=" + e.ToString());
                            debug("[NeoInstallMain]スタートアップ追加処理異常終了");
                        }
                    }
                    //削除
                    else if (option.Equals("Delete"))
                    {
                        try
                        {
                            if (NeoInstallSystem.DeleteStartUp() == true)
                            {
                                debug("[NeoInstallMain]スタートアップ削除処理正常終了");
                                returncode = RETURN_DELETE_STARTUP_SET_OK;
                            }
                            else
                            {
                                debug("[NeoInstallMain]スタートアップ削除処理でfalseが返ったので異常終了");
                                returncode = RETURN_DELETE_STARTUP_SET_ERROR;
                            }
                        }
                        catch (Exception e)
                        {
                            returncode = RETURN_DELETE_STARTUP_SET_ERROR;
                            createErrorLogFile(install_folder_path + LOGNAME_DELETE_STARTUP_ERROR, "[NeoInstallMain]スタートアップ削除 例外情報=" + e.ToString());
                            debug("[NeoInstallMain]スタートアップ削除処理異常終了");
                        }
                    }
                    else
                    {
                        debug("[NeoInstallMain]SystemSet処理パラメータチェックエラーのためコマンド異常終了");
                        returncode = RETURN_CMD_PARAMETER_ERROR;
                    }
                }
                #endregion

                //element insert
                #region 「Element Insert」
                else if (command.Equals("Element"))
                {
                    // Only Insert is handled. CheckParameter rejects any other option for Element,
                    // so this branch has no else and returncode stays at its initial value for
                    // anything else.
                    if (option.Equals("Insert"))
                    {
                        try
                        {
                            if (NeoInstallSystem.ElementInsert() == true)
                            {
                                debug("[NeoInstallMain]System.settings追加(Upgrade)処理正常終了");
                                returncode = RETURN_ELEMENT_INSERT_SET_OK;
                            }
                            else
                            {
                                debug("[NeoInstallMain]System.settings追加(Upgrade)処理でfalseが返ったが正常完了");
                                returncode = RETURN_ELEMENT_INSERT_SET_OK;
                            }
                        }
                        catch (Exception e)
                        {
                            returncode = RETURN_ELEMENT_INSERT_SET_ERROR;
                            createErrorLogFile(install_folder_path + LOGNAME_ELEMENT_INSERT_ERROR, "[NeoInstallMain]System.settings追加(Upgrade) 例外情報=" + e.ToString());
                            debug("[NeoInstallMain]System.settings追加(Upgrade)処理異常終了");
                        }
                    }
                }
                #endregion

                #region 「JX手順クライアント機能ライセンスチェック処理」

                else if (command.Equals("JxcLicenseCheck"))
                {
                    try
                    {
                        // The three function license checks differ only in the fixed code passed
                        // first. Option and option2 go through unchanged, without the hyphen
                        // removal used by LicenseCheck. An exception yields -1 and an entry in the
                        // shared command error log.
                        returncode = NeoInstallLicense.CheckFunctionLicense("JXC", option, option2);

                        debug("[NeoInstallMain]JX手順クライアントライセンスチェック処理完了");
                    }
                    catch (Exception e)
                    {
                        returncode = RETURN_CMD_ERROR;
                        createErrorLogFile(install_folder_path + LOGNAME_CMD_ERR, "[NeoInstallMain]JX手順クライアントライセンスチェック処理 例外情報=" + e.ToString());
                        debug("[NeoInstallMain]JX手順クライアントライセンスチェック処理異常終了");
                    }
                }
                #endregion


                #region 「全銀TCP/IP手順ライセンスチェック処理」

                else if (command.Equals("ZgnLicenseCheck"))
                {
                    try
                    {
                        returncode = NeoInstallLicense.CheckFunctionLicense("ZGN", option, option2);

                        debug("[NeoInstallMain]全銀TCP/IP手順ライセンスチェック処理完了");
                    }
                    catch (Exception e)
                    {
                        returncode = RETURN_CMD_ERROR;
                        createErrorLogFile(install_folder_path + LOGNAME_CMD_ERR, "[NeoInstallMain]全銀TCP/IP手順ライセンスチェック処理 例外情報=" + e.ToString());
                        debug("[NeoInstallMain]全銀TCP/IP手順ライセンスチェック処理異常終了");
                    }
                }
                #endregion


                #region 「AnyTranライセンスチェック処理」

                else if (command.Equals("AnyLicenseCheck"))
                {
                    try
                    {
                        returncode = NeoInstallLicense.CheckFunctionLicense("ANY", option, option2);

                        debug("[NeoInstallMain]AnyTranライセンスチェック処理完了");
                    }
                    catch (Exception e)
                    {
                        returncode = RETURN_CMD_ERROR;
                        createErrorLogFile(install_folder_path + LOGNAME_CMD_ERR, "[NeoInstallMain]AnyTranライセンスチェック処理 例外情報=" + e.ToString());
                        debug("[NeoInstallMain]AnyTranライセンスチェック処理異常終了");
                    }
                }
                #endregion
                else
                {
                    debug("[NeoInstallMain]パラメータチェックエラーのためコマンド異常終了");
                    returncode = RETURN_CMD_PARAMETER_ERROR;
                }
            }
            catch (Exception e)
            {
                // Reached for exceptions not caught inside a branch, such as a failure while
                // reading arguments. If install_folder_path is still null, the concatenation
                // yields just the log name beginning with a backslash. Windows resolves such a
                // path against the root of the current drive, and the note appended to the message
                // describes that placement.
                debug("[NeoInstallMain]コマンドの主処理を行う前にエラー発生。例外情報=" + e.ToString());
                returncode = RETURN_CMD_ERROR;
                createErrorLogFile(install_folder_path + LOGNAME_CMD_ERR, "[NeoInstallMain]コマンドの主処理を行う前にエラー発生 例外情報=" + e.ToString()
                    + "\n\nこのファイルはACMS Lite Neoインストール処理における障害発生時に、\nインストールフォルダが未生成状態だったため、本場所に作成されました。\nPRIVANO Lite Neoがご不要な場合、または既に正常稼働状態であれば本ファイルは削除してください。");
            }

            // Branch-level parameter errors, such as -2 from an unhandled option, print the usage
            // here. The early -2 returns above print it themselves and never reach this point.
            if (returncode == RETURN_CMD_PARAMETER_ERROR)
            {
                showHelp();
            }

            debug("[NeoInstallMain]コマンド終了");
            debug("戻り値=" + returncode);

            // Closing here flushes and releases the debug file. Any debug call after this point
            // still reaches the console, but its file write fails and is ignored.
            debugClose();

            return returncode;

        }//Main


        /// <summary>
        /// パラメータチェック
        /// </summary>
        /// <param name="param_args"></param>
        /// <returns></returns>
        private static bool CheckParameter(string[] param_args)
        {
            //チェック処理
            bool returncode = true;
            // Every check runs even after one fails; each failure sets returncode to false and
            // logs its own debug line, so a single call reports all problems. Any exception during
            // the checks, for example Equals on a null value, is caught and turns the result into
            // false.
            try
            {
                string param_2_cmd = null;//パラメータ2から順に指定
                string param_3_value = null;
                string param_4_value = null;


                param_2_cmd = param_args[1];
                param_3_value = param_args[2];
                param_4_value = param_args[3];


                //主処理指定
                //★★★指定があるかどうあかの存在チェック
                if (!param_2_cmd.Equals("Event") &&
                    !param_2_cmd.Equals("SystemSet") &&
                    !param_2_cmd.Equals("LicenseNew") &&
                    !param_2_cmd.Equals("LicenseUpgrade") &&
                    !param_2_cmd.Equals("LicenseCheck") &&
                    !param_2_cmd.Equals("StartType") &&
                    !param_2_cmd.Equals("StartUp") &&
                    !param_2_cmd.Equals("Element") &&
                    !param_2_cmd.Equals("JxcLicenseCheck") &&
                    !param_2_cmd.Equals("ZgnLicenseCheck") &&
                    !param_2_cmd.Equals("AnyLicenseCheck")
                    )
                {
                    // The list above must contain every command Main dispatches on, with the same
                    // case-sensitive spelling.
                    debug("[NeoInstallMain]::[CheckParameter]::[param_1_cmd] 主処理指定エラー");
                    returncode = false;
                }


                //存在チェックだとSerialNo格納可能、パラメータ追加なしなので処理が抜ける借りで注意。
                if (param_2_cmd.Equals("LicenseCheck"))
                {
                    // Main calls this only after confirming four or five arguments, so each
                    // per-command count check below passes on that path.
                    if (param_args.Length != 4
                        && param_args.Length != 5
                        )
                    {
                        debug("[NeoInstallMain]::[CheckParameter]::[LicenseCheck] パラメータ数エラー");
                        returncode = false;
                    }
                }


                //★★★適正値
                if (param_2_cmd.Equals("Event"))
                {
                    //投入するパラメータは5つは超えない見込み。
                    if (param_args.Length != 4
                       && param_args.Length != 5
                       )
                    {
                        debug("[NeoInstallMain]::[CheckParameter]::[Event] パラメータ数エラー");
                        returncode = false;
                    }

                    // Option values are also case-sensitive, so only Create or Delete exactly as
                    // written are accepted.
                    if (!param_3_value.Equals("Create") &&
                        !param_3_value.Equals("Delete")
                        )
                    {
                        debug("[NeoInstallMain]::[CheckParameter]::[Event][param_2_value]");
                        returncode = false;
                    }
                }

                if (param_2_cmd.Equals("SystemSet"))
                {
                    //投入するパラメータは5つは超えない見込み。
                    if (param_args.Length != 4
                       && param_args.Length != 5
                       )
                    {
                        debug("[NeoInstallMain]::[CheckParameter]::[SystemSet] パラメータ数エラー");
                        returncode = false;
                    }

                    if (!param_3_value.Equals("NeoName") &&
                        !param_3_value.Equals("Version")
                        )
                    {
                        debug("[NeoInstallMain]::[CheckParameter]::[SystemSet]::[param_2_value]NeoNameかVersionだけ許容");
                        returncode = false;
                    }
                }


                if (param_2_cmd.Equals("LicenseNew") ||
                        param_2_cmd.Equals("LicenseUpgrade")
                        )
                {

                    // LicenseNew and LicenseUpgrade get a count check only; their two values are
                    // not validated here.
                    if (param_args.Length != 4
                            && param_args.Length != 5
                            )
                    {
                        debug("[NeoInstallMain]::[CheckParameter]::[LicenseNew LicenseUpgrade] パラメータ数エラー");
                        returncode = false;
                    }
                }

                if (param_2_cmd.Equals("StartType"))
                {
                    //投入するパラメータは5つは超えない見込み。
                    if (param_args.Length != 4
                       && param_args.Length != 5
                       )
                    {
                        debug("[NeoInstallMain]::[CheckParameter]::[StartType] パラメータ数エラー");
                        returncode = false;
                    }

                    // Both flags must be exactly True or False, because WriteStartType stores them
                    // unchanged. For example, true in lower case fails.
                    if (!param_3_value.Equals("True") &&
                        !param_3_value.Equals("False")
                        )
                    {
                        debug("[NeoInstallMain]::[CheckParameter]::[StartType]::[param_2_value]TrueかFalseだけ許容");
                        returncode = false;
                    }

                    if (!param_4_value.Equals("True") &&
                        !param_4_value.Equals("False")
                        )
                    {
                        debug("[NeoInstallMain]::[CheckParameter]::[StartType]::[param_3_value]TrueかFalseだけ許容");
                        returncode = false;
                    }
                }

                //★★★適正値
                if (param_2_cmd.Equals("StartUp"))
                {
                    //投入するパラメータは5つは超えない見込み。
                    if (param_args.Length != 4
                       && param_args.Length != 5
                       )
                    {
                        debug("[NeoInstallMain]::[CheckParameter]::[StartUp] パラメータ数エラー");
                        returncode = false;
                    }

                    if (!param_3_value.Equals("Create") &&
                        !param_3_value.Equals("Delete")
                        )
                    {
                        debug("[NeoInstallMain]::[CheckParameter]::[StartUp]::[param_2_value]CreateかDeleteだけ許容");
                        returncode = false;
                    }
                }



                //★★★適正値
                if (param_2_cmd.Equals("Element"))
                {
                    //投入するパラメータは5つは超えない見込み。
                    if (param_args.Length != 4
                       && param_args.Length != 5
                       )
                    {
                        debug("[NeoInstallMain]::[CheckParameter]::[Element] パラメータ数エラー");

                        returncode = false;
                    }

                    // Insert is the only option Main handles for Element, so any other value must
                    // fail here.
                    if (!param_3_value.Equals("Insert")
                        )
                    {
                        debug("[NeoInstallMain]::[CheckParameter]::[Element]::[param_2_value]Insertだけ許容");
                        returncode = false;
                    }
                }

                //JX手順クライアント機能ライセンスチェック
                if (param_2_cmd.Equals("JxcLicenseCheck"))
                {
                    //投入するパラメータは5つは超えない見込み。
                    if (param_args.Length != 4
                        && param_args.Length != 5
                        )
                    {
                        debug("[NeoInstallMain]::[CheckParameter]::[LicenseCheck] パラメータ数エラー");
                        returncode = false;
                    }
                }

                //全銀TCP/IP手順ライセンスチェック
                if (param_2_cmd.Equals("ZgnLicenseCheck"))
                {
                    //投入するパラメータは5つは超えない見込み。
                    if (param_args.Length != 4
                        && param_args.Length != 5
                        )
                    {
                        debug("[NeoInstallMain]::[CheckParameter]::[LicenseCheck] パラメータ数エラー");
                        returncode = false;
                    }
                }

                //AnyTranライセンスチェック
                if (param_2_cmd.Equals("AnyLicenseCheck"))
                {
                    //投入するパラメータは5つは超えない見込み。
                    if (param_args.Length != 4
                        && param_args.Length != 5
                        )
                    {
                        debug("[NeoInstallMain]::[CheckParameter]::[LicenseCheck] パラメータ数エラー");
                        returncode = false;
                    }
                }
            }

            catch (Exception e)
            {
                debug("[NeoInstallMain]::[CheckParameter]例外情報=" + e.ToString());
                returncode = false;
            }

            return returncode;

        }//CheckParameter


        /// <summary>
        /// 利用方法の表示
        /// </summary>
        private static void showHelp()
        {
            // The usage text goes to the console only, never to the debug or error log files.
            Console.WriteLine("");
            Console.WriteLine("");
            Console.WriteLine("NeoInstall.exeコマンド使用についてのヘルプ");
            Console.WriteLine("");
            Console.WriteLine("NeoInstall.exe [*1] [*2] [*3] [*4] [*5]");
            Console.WriteLine("");
            Console.WriteLine("*1：INSTALLDIR（任意）");
            Console.WriteLine("");
            Console.WriteLine("*2 *3 *4：コマンド主処理指定");
            Console.WriteLine("  SystemSet Version [ProductVersion]");
            Console.WriteLine("  SystemSet NeoName [NEONAME]");
            Console.WriteLine("  LicenseNew [NEOSERIALNO] [NEOLICENSEKEY]");
            Console.WriteLine("  LicenseUpgrade [NEOSERIALNO] [NEOLICENSEKEY]");
            Console.WriteLine("  Event [Create] [NEONAME]");
            Console.WriteLine("  Event [Delete] [NEONAME]");
            Console.WriteLine("  StartUp [Create] [NEONAME]");
            Console.WriteLine("  StartUp [Delete] [NEONAME]");
            Console.WriteLine("  StartType [True/False] [True/False]");
            Console.WriteLine("  Element [Insert] [NEONAME]");
            Console.WriteLine("  JxcLicenseCheck [NEOSERIALNO] [NEOLICENSEKEY]");
            Console.WriteLine("  ZgnLicenseCheck [NEOSERIALNO] [NEOLICENSEKEY]");
            Console.WriteLine("  AnyLicenseCheck [NEOSERIALNO] [NEOLICENSEKEY]");
            Console.WriteLine("");
            Console.WriteLine("*5：デバッグログファイル出力先（任意）");
            Console.WriteLine("");
            Console.WriteLine("");
        }//showHelp

        /// <summary>
        /// エラーログ
        /// </summary>
        /// <param name="exception_file_path"></param>
        /// <param name="value"></param>
        public static void createErrorLogFile(string exception_file_path, string value)
        {
            try
            {
                // FileInfo.AppendText creates the file if it is absent and appends to it
                // otherwise, so repeated failures accumulate in one file. A missing directory or
                // denied access is caught and reported only on the console, so callers never see a
                // failure from logging.
                System.IO.FileInfo fi = new System.IO.FileInfo(exception_file_path);
                StreamWriter errsw = fi.AppendText();
                errsw.WriteLine(value);
                errsw.Flush();
                errsw.Close();
            }
            catch (Exception e)
            {
                //例外情報が未設定ファイル出力できないときは無視して処理を継続する。
                System.Console.WriteLine("例外情報出力失敗 例外情報=" + e.ToString());
                System.Console.WriteLine("例外情報は出力せず処理を継続します。");
            }
        }

        /// <summary>
        /// デバッグ用の書き出し
        /// </summary>
        /// <param name="str"></param>
        public static void debug(string str)
        {
            try
            {
                // Console output comes first, so it is kept even when sw is null or closed. In
                // those cases the file write then throws, and the catch discards the exception.
                System.Console.WriteLine(str);
                sw.WriteLine(str);
                // Flushing after every line means the file holds each line written so far, even if
                // the process ends without reaching debugClose.
                sw.Flush();
            }
            catch (Exception)
            {
                //ø デバッグ処理では、例外エラーで処理を止めるべきではない。
                new System.Exception();
            }
        }//debug

        /// <summary>
        /// デバッグ閉じる
        /// </summary>
        public static void debugClose()
        {
            // sw is left assigned after Close. Later debug calls therefore hit a closed writer and
            // fall into the catch in debug.
            try
            {
                // sw is null when no debug log path was given or debugNew failed.
                if (sw != null) sw.Close();
            }
            catch (Exception e)
            {
                //ø デバッグ処理では、例外エラーで処理を止めるべきではない。
                System.Console.WriteLine("デバッグログクローズ失敗 例外情報=" + e.ToString());
                System.Console.WriteLine("デバッグログクローズせず、コマンドを終了します。");
            }
        }//debugClose

        /// <summary>
        /// デバッグ新規
        /// </summary>
        /// <param name="filename"></param>
        public static void debugNew(string filename)
        {
            //ログファイルが指定されていない場合はデバッグログなしとする
            try
            {
                // AppendText opens an existing log for appending or creates a new one, so runs
                // that share a path add to the same file. If the path is invalid or cannot be
                // written, sw stays unassigned and the command continues with console-only output.
                System.IO.FileInfo fi = new System.IO.FileInfo(filename);
                sw = fi.AppendText();
            }
            catch (Exception e)
            {
                //ø デバッグ処理では、例外エラーで処理を止めるべきではない。
                System.Console.WriteLine("デバッグログのnew失敗 例外情報=" + e.ToString());
                System.Console.WriteLine("デバッグログは出力せず、処理を継続します。");
            }
        }//debugNew



    }//NeoInstallMain
}
