/*
 * Runs one file-transfer step of a flow by launching an external transfer client and recording the
 * outcome. SetFixedValues picks the success-code pattern by direction, and hasErrorAfterExecution
 * later relies on it through FaultAction.CheckValue. Execute first runs the pre-checks. If they
 * fail, it writes a single result row built from the stored XML settings. Otherwise it builds the
 * command line with buildArguments, starts and polls the process through StaticData, and maps the
 * exit code. It then runs the fault or no-receive-file action and appends one result row per entry
 * that StaticData.Zgns holds. StaticData is shared state across these steps: the process, the
 * abort flag, the receive type, the cycle number and the result lists.
 */
using System;
using Privano.Neo.Afp.DataAccess.Resources;
using System.IO;
using System.Xml.Linq;
using System.Text;
using Privano.Neo.Zgn.DataAccess;
using Privano.Neo.Base.DataAccesses;

namespace Privano.Neo.Afp.DataAccess.ClassesV1
{
    /// <summary>全銀ベーシック・TCP/IP手順プロトコルの制御クラス</summary>
    public class Zgn : Com
    {
        #region publicメソッド

        /// <summary>
        /// デフォルト値を設定します。
        /// </summary>
        public override void SetFixedValues()
        {
            // Base defaults are applied first, so the success-code pattern assigned below replaces
            // whatever the base set; if sendOrReceive matches neither name exactly
            // (case-sensitive), the base value is kept.
            base.SetFixedValues();

            // システム的に決定される値を設定します。
            ApplicationType = ApplicationTypes.Zgn;

            // 送信または受信に応じて成功コードのパターンを決定します。
            if (string.IsNullOrEmpty(sendOrReceive))
            {
                FaultAction.SuccessCodePattern = Index.DefaultSuccessCodePattern;
            }
            else if (sendOrReceive.Equals(Afp.DataAccess.SendOrReceive.Send.ToString()))
            {
                FaultAction.SuccessCodePattern = Index.DefaultSuccessCodePattern;
            }
            else if (sendOrReceive.Equals(Afp.DataAccess.SendOrReceive.Receive.ToString()))
            {
                FaultAction.SuccessCodePattern = Index.ReceiveSuccessCodePattern;

                // 受信を行うがファイルなしの場合
                if (NoReceiveFileType)
                {
                    // A receive step that treats "no file" as a normal outcome uses its own
                    // success pattern, replacing the receive pattern set just above.
                    FaultAction.SuccessCodePattern = Index.NoReceiveFileTrueSuccessCodePattern;
                }
            }
        }

        /// <summary>
        /// 入力値を補正します。
        /// </summary>
        public override void RepairValues()
        {
            // Only delegates; no protocol-specific correction is applied.
            base.RepairValues();
        }

        /// <summary>
        /// メディア変換機能を実行します。
        /// </summary>
        public override void Execute()
        {
            base.Execute();

            /* DebugBegan */
            Logging.DebugBegan();

            bool hasError = false;

            // Returning here skips everything below, including EndProcess, the result rows and the
            // finishing debug log.
            if (Parent.Parent.WithoutTransmission)
            {
                return;
            }

            doEvents();

            // メソッド実行前のエラーチェック
            hasError = hasErrorBeforeExecution(null);

            if (hasError)
            {
                // When the pre-check fails, the transfer client never runs. A result row is still
                // recorded, built from the stored settings instead of the client's output.
                // Code 5 marks a failed pre-check; it is set first so that the row carries it.
                ReturnCode = 5;
                using (RecentResult recent = new RecentResult())
                {
                    // プロトコル固有の処理結果を退避
                    ResultComProtocol result = new ResultComProtocol();

                    // zenginプロトコルのプロパティ設定ファイル
                    XDocument xdoc = ((XsdAccess)new Neo.Zgn.DataAccess.Settings(User)).Load();
                    ComSettings.SendOrReceiveValues sendOrReceive;
                    string directionName = string.Empty;

                    // 送信か受信の確認
                    if (this.SendOrReceive.ToLower().Equals(Common.SendOrReceive.Send.ToString().ToLower()))
                    {
                        sendOrReceive = ComSettings.SendOrReceiveValues.Send;
                        directionName = "SendDataFile";
                    }
                    else
                    {
                        sendOrReceive = ComSettings.SendOrReceiveValues.Receive;
                        directionName = "ReceiveDataFile";
                    }

                    // 動的タグで設定されたファイルの設定を読み込む
                    XElement element = Neo.Zgn.DataAccess.Settings.GetFile(xdoc, File, sendOrReceive);

                    // サイクル制御管理ファイルの設定を読み込む
                    Neo.Zgn.DataAccess.CycleControl com = new Neo.Zgn.DataAccess.CycleControl(User);

                    // サイクルNo値を格納する変数（文字列）
                    string cycleNo = string.Empty;

                    // サイクル制御が有効の場合
                    if (((XsdAccess)com).Exist())
                    {
                        // The stored previous cycle number plus one is turned into a string by
                        // Common.TryParseString.
                        XDocument cycleDoc = ((XsdAccess)com).Load();
                        // 前回処理時のサイクルNoの値に1を加算する
                        cycleNo = Common.TryParseString(
                            com.GetCycleNo(cycleDoc, File, this.SendOrReceive) + 1);
                    }

                    // Fixed slot layout of the protocol row: 0 file name, 1 access key, 2 data
                    // file path, 3 compression, 4 sub info, 5 record length, 6 no-receive flag, 7
                    // cycle number, 8 record id, 9 text length.
                    result.Items[0] = element.Element("ZenginFileName").Value;
                    result.Items[1] = element.Element("FileAccessKey").Value;
                    // Slot 2 also becomes the DataFileName of the process row below.
                    result.Items[2] = element.Element(directionName).Value;
                    result.Items[3] = element.Element("CompressID").Value;
                    result.Items[4] = element.Element("FileSubInfo").Value;
                    result.Items[5] = element.Element("RecordLength").Value;
                    if (this.SendOrReceive.ToLower().Equals(Common.SendOrReceive.Receive.ToString().ToLower()))
                    {
                        // Slot 6 is filled only for receive steps and left unset for send.
                        result.Items[6] = element.Element("IsNoReceiveFile").Value;
                    }
                    if (Common.TryParseBool(element.Element("IsCycleControl").Value))
                    {
                        // Slot 7 is filled only when the file entry enables cycle control, and can
                        // still be empty as explained above.
                        result.Items[7] = cycleNo;
                    }
                    result.Items[8] = element.Element("RecordID").Value;
                    result.Items[9] = element.Element("TextLength").Value;

                    // ExitCode carries the value 5 set above, since no client process ran.
                    ResultCom processResult = new ResultCom
                    {
                        Flow = Parent.Parent.Name,
                        InputDataFileName = DataFiles.GetInputDataFileName(),
                        Name = this.Name,
                        Protocol = Common.Protocol.Zenginbasic.ToString(),
                        User = User,
                        SendOrReceive = this.SendOrReceive,
                        File = File,
                        DataFileName = result.Items[2],
                        ExitCode = ReturnCode,
                        OutputDataFileName = DataFiles.GetOutputDataFileName()
                    };

                    // 異常処理分岐
                    ResultComFault faultResult = new ResultComFault
                    {
                        SuccessCodePattern = FaultAction.SuccessCodePattern,
                        ProgramPath = FaultAction.ProgramPath,
                        ProgramArguments = ResultExecution.GetProgramArguments(FaultAction.ProgramArguments),
                        ProgramExitCode = FaultAction.ProgramExitCode
                    };

                    // 「受信があるがファイルがない」分岐
                    ResultComNoReceiveFile noReceiveFileResult = new ResultComNoReceiveFile
                    {
                        SuccessCodePattern = NoReceiveFileAction.SuccessCodePattern,
                        ProgramPath = NoReceiveFileAction.ProgramPath,
                        ProgramArguments = ResultExecution.GetProgramArguments(NoReceiveFileAction.ProgramArguments),
                        ProgramExitCode = NoReceiveFileAction.ProgramExitCode
                    };

                    // All four parts go into one row; the using block disposes RecentResult once
                    // the row is appended.
                    recent.ResultAppendCom(processResult, faultResult, noReceiveFileResult, result);
                }
                // A failed pre-check always marks the step as not ended normally.
                EndedNormally = false;
            }
            else
            {
                doEvents();

                // 処理途中終了の択一
                if (!StaticData.RequestedAbort)
                {
                    // 起動情報を取得する
                    StaticData.GetProcessStartInfo(programPath, buildArguments(null, null));

                    bool aborted = false;

                    try
                    {
                        // テキスト通知情報を更新
                        StaticData.GetRealTimeInformation().Preset
                        (
                            Parent.Parent,
                            this,
                            string.Concat(Common.GetNeoRoot(), "\\", Index.ZcAssembly)
                        );
                        // A send shows the input data file in the progress and status; a receive
                        // has no file name yet, so empty strings are passed.
                        if (StaticData.ExecutionType == ApplicationFlowExecutionTypes.Send)
                        {
                            // プログレス文言を送信時に設定
                            StaticData.PutProgress(
                                ProgressMessageIds.Sending,
                                Parent.Parent.Name,
                                Name,
                                User,
                                File,
                                DataFiles.GetInputDataFileName()
                            );
                            StaticData.GetRealTimeInformation().SetStarted(DataFiles.GetInputDataFileName(), string.Empty);
                        }
                        else
                        {
                            // プログレス文言を受信時に設定
                            StaticData.PutProgress(ProgressMessageIds.Receiving, Parent.Parent.Name, Name, User, File);
                            StaticData.GetRealTimeInformation().SetStarted(string.Empty, string.Empty);
                        }
                        // Persists the started state set just above.
                        StaticData.GetRealTimeInformation().Write();

                        // 起動時のログ出力
                        Common.FormatDateTime(Common.StatementsType.Execution, StaticData.Log.OperationDatetime);

                        StaticData.ExecuteProcess();

                        // Polls instead of waiting once so that an abort request is noticed
                        // between intervals. Each WaitForExit returns after at most WATCH_INTERVAL
                        // milliseconds, and the loop ends when the process has exited or an abort
                        // is requested.
                        while (true)
                        {
                            // 処理途中終了
                            if (StaticData.RequestedAbort)
                            {
                                break;
                            }

                            // 規定時間指定付きのアプリケーションの処理完了待ち合せ
                            StaticData.GetProcess().WaitForExit(WATCH_INTERVAL);
                            if (StaticData.GetProcess().HasExited) break;

                            // プロセスの応答の監視
                            bool responded = StaticData.GetProcess().Responding;
                            doEvents();
                        }

                        // 処理状態にしたがって任意のプロパティを設定
                        if (StaticData.RequestedAbort)
                        {
                            // An abort maps to code 6. Otherwise the process has exited, so its
                            // ExitCode can be read.
                            ReturnCode = 6;
                        }
                        else
                        {
                            ReturnCode = StaticData.GetProcess().ExitCode;
                        }

                        if (StaticData.ExecutionType == ApplicationFlowExecutionTypes.Send)
                        {
                            // プログレス文言を送信完了に設定
                            StaticData.PutProgress(
                                ProgressMessageIds.Sent,
                                Parent.Parent.Name,
                                Name,
                                User,
                                File,
                                DataFiles.GetInputDataFileName(),
                                ReturnCode.ToString()
                            );

                            StaticData.GetRealTimeInformation().SetEnded(DataFiles.GetInputDataFileName(), string.Empty, ReturnCode);
                        }
                        else
                        {
                            // プログレス文言を受信完了に設定
                            if (StaticData.ReceiveType.ToLower().Equals("specified"))
                            {
                                StaticData.PutProgress(
                                    ProgressMessageIds.Received,
                                    Parent.Parent.Name,
                                    Name,
                                    User,
                                    File,
                                    ReturnCode.ToString()
                                );
                            }
                            else
                            {
                                StaticData.PutProgress(
                                    ProgressMessageIds.Received,
                                    Parent.Parent.Name,
                                    Name,
                                    User,
                                    ProgressMessage.ReceivingBoxName,
                                    ReturnCode.ToString()
                                );
                            }

                            StaticData.GetRealTimeInformation().SetEnded(string.Empty, string.Empty, ReturnCode);
                        }
                        StaticData.GetRealTimeInformation().Write();

                        // After an abort, the post-checks and both branch actions are skipped.
                        if (StaticData.RequestedAbort)
                        {
                            aborted = true;
                        }
                        // メソッド実行後のエラーチェック
                        else if (hasErrorAfterExecution())
                        {
                            // ファイルなしならば
                            if (ReturnCode == 7 && NoReceiveFileType)
                            {
                                // 以下の分岐設定があれば処理を実行する
                                if (!NoReceiveFileAction.ProgramPath.Equals(string.Empty) &&
                                    !StaticData.RequestedAbort)
                                {
                                    NoReceiveFileAction.Execute(this);
                                }
                                ReturnCode = 0;
                            }
                            else
                            {
                                // 以下の分岐設定があれば処理を実行する
                                if (!FaultAction.ProgramPath.Equals(string.Empty) &&
                                    !StaticData.RequestedAbort)
                                {
                                    FaultAction.Execute(this);
                                }
                                EndedNormally = false;
                            }
                        }
                    }
                    catch (ApplicationFlowException flowException)
                    {
                        /* Exception */
                        throw flowException;
                    }
                    catch (Exception exception)
                    {
                        /* Exception */
                        Logging.DebugException(exception);

                        StaticData.PutError("20201651", Parent.Parent.Name, Name, User, File, exception.Message);

                        // 以下の分岐設定があれば処理を実行する
                        if (!FaultAction.ProgramPath.Equals(string.Empty))
                        {
                            FaultAction.Execute(this);
                        }
                        EndedNormally = false;
                    }

                    // An abort skips this extra doEvents call; the normal path continues to
                    // EndProcess.
                    if (!aborted)
                    {
                        doEvents();
                    }
                }
            }

            // プロセス値のクリア
            StaticData.EndProcess();
            doEvents();

            // Rows are written from StaticData only when the pre-check passed, because a failed
            // pre-check already wrote its own row above.
            if (!hasError)
            {
                using (RecentResult recent = new RecentResult())
                {
                    // ZgnProtocols is read with the same index as Zgns, so it needs an entry for
                    // every index of Zgns.
                    for (int i = 0; i < StaticData.Zgns.Count; i++)
                    {
                        ResultComProtocol result = new ResultComProtocol();
                        result = StaticData.ZgnProtocols[i];

                        ResultCom processResult = new ResultCom();
                        processResult = StaticData.Zgns[i];
                        processResult.Flow = Parent.Parent.Name;
                        processResult.Name = Name;

                        // A send row takes the input data file name and a receive row the output
                        // name. Either one becomes DataFileName when the entry has none.
                        if (processResult.SendOrReceive.ToLower().Equals(Common.SendOrReceive.Send.ToString().ToLower()))
                        {
                            processResult.InputDataFileName = DataFiles.GetInputDataFileName();

                            if (string.IsNullOrEmpty(processResult.DataFileName))
                            {
                                processResult.DataFileName = processResult.InputDataFileName;
                            }
                        }
                        else
                        {
                            processResult.OutputDataFileName = DataFiles.GetOutputDataFileName();

                            if (string.IsNullOrEmpty(processResult.DataFileName))
                            {
                                processResult.DataFileName = processResult.OutputDataFileName;
                            }
                        }

                        // 異常処理分岐
                        ResultComFault faultResult = new ResultComFault
                        {
                            StartDateTime = FaultAction.StartDateTime,
                            SuccessCodePattern = FaultAction.SuccessCodePattern,
                            ProgramPath = FaultAction.ProgramPath,
                            ProgramArguments = ResultExecution.GetProgramArguments(FaultAction.ProgramArguments),
                            ProgramExitCode = FaultAction.ProgramExitCode,
                            EndDateTime = FaultAction.EndDateTime
                        };

                        // 「受信があるがファイルがない」分岐
                        ResultComNoReceiveFile noReceiveFileResult = new ResultComNoReceiveFile
                        {
                            StartDateTime = NoReceiveFileAction.StartDateTime,
                            SuccessCodePattern = NoReceiveFileAction.SuccessCodePattern,
                            ProgramPath = NoReceiveFileAction.ProgramPath,
                            ProgramArguments = ResultExecution.GetProgramArguments(NoReceiveFileAction.ProgramArguments),
                            ProgramExitCode = NoReceiveFileAction.ProgramExitCode,
                            EndDateTime = NoReceiveFileAction.EndDateTime
                        };

                        recent.ResultAppendCom(processResult, faultResult, noReceiveFileResult, result);
                    }
                }
            }

            /* DebugFinishing */
            Logging.DebugFinishing();
        }

        #endregion

        /// <summary>ファイル転送を実行する前のエラーチェック群</summary>
        protected override bool hasErrorBeforeExecution(object data)
        {
            /* DebugBegan */
            Logging.DebugBegan();

            // Every check runs even after an earlier one fails, so each problem is reported
            // separately; the result is true if any check failed.
            bool hasError = false;

            // The client executable must exist at programPath, which the constructor sets;
            // otherwise error 20201600 is reported.
            if (!System.IO.File.Exists(programPath))
            {
                StaticData.PutError(
                    "20201600",
                    Parent.Parent.Name,
                    ApplicationType,
                    Name,
                    programPath
                );
                hasError = true;
            }

            // 送信の時のみチェックする
            if (SendOrReceive.ToUpper().Equals("SEND"))
            {
                string inputDataFileName = DataFiles.GetInputDataFileName();
                // An empty input file name and a missing input file both report 20201601 with the
                // same arguments.
                if (inputDataFileName.Equals(string.Empty))
                {
                    StaticData.PutError(
                        "20201601",
                        Parent.Parent.Name,
                        ApplicationType,
                        Name,
                        inputDataFileName
                    );
                    hasError = true;
                }
                else if (!System.IO.File.Exists(inputDataFileName))
                {
                    StaticData.PutError(
                        "20201601",
                        Parent.Parent.Name,
                        ApplicationType,
                        Name,
                        inputDataFileName
                    );
                    hasError = true;
                }
            }
            return hasError;
        }

        /// <summary>ファイル転送を実行した後のエラーチェック群</summary>
        protected override bool hasErrorAfterExecution()
        {
            /* DebugBegan */
            Logging.DebugBegan();
            bool hasError = false;

            // A nonzero FaultAction.CheckValue result for ReturnCode counts as failure; the
            // success pattern it uses was chosen in SetFixedValues.
            if (FaultAction.CheckValue(ReturnCode) != 0)
            {
                StaticData.PutError(
                    "20201650",
                    Parent.Parent.Name,
                    Name,
                    User,
                    File,
                    ReturnCode.ToString()
                );
                hasError = true;
            }
            else if (StaticData.ExecutionType != ApplicationFlowExecutionTypes.Send)
            {
                // 読込直し状態の更新
                ReceiveInformationAccessor.Reread(ReceiveInformation, User);

                // 受信処理状態のカウント
                int cnt = ReceiveInformationAccessor.CountProcessing(
                    ReceiveInformation,
                    StaticData.Files
                );
                // Zero or fewer files means nothing was received, so ReturnCode becomes 7. When
                // "no file" is acceptable this is logged as info instead of error, but true is
                // returned either way, and Execute tells the two cases apart by ReturnCode and
                // NoReceiveFileType.
                if (cnt <= 0)
                {
                    ReturnCode = 7;
                    if (NoReceiveFileType)
                    {
                        StaticData.PutInfo(
                            "20201652",
                            Parent.Parent.Name,
                            Name,
                            User,
                            File
                        );
                    }
                    else
                    {
                        StaticData.PutError(
                            "20201652",
                            Parent.Parent.Name,
                            Name,
                            User,
                            File
                        );
                    }
                    hasError = true;
                }
            }
            return hasError;
        }

        /// <summary>プロトコル固有の引数を作成</summary>
        protected override string buildArguments(object user, object file)
        {
            /* DebugBegan */
            Logging.DebugBegan();

            // Builds a line such as -User "u" -File "f" -SendOrReceive "Send" -SendDataFileName
            // "in.dat" -CycleNo 3  -Starter afp  -RelationId "r". Values inside quotes go through
            // escapeArgument.
            StringBuilder arg = new StringBuilder();

            arg.Append(string.Format("{0} \"{1}\" ", "-User", escapeArgument(User)));
            arg.Append(string.Format("{0} \"{1}\" ", "-File", escapeArgument(File)));
            // If sendOrReceive is neither SEND nor RECEIVE in any casing, no direction or data
            // file arguments are added.
            if (sendOrReceive.ToUpper().Equals("SEND"))
            {
                // For a send, the value is passed with its own casing; a receive passes a fixed
                // literal instead.
                arg.Append(string.Format("{0} \"{1}\" ", "-SendOrReceive", escapeArgument(sendOrReceive)));
                arg.Append(string.Format("{0} \"{1}\" ", "-SendDataFileName", escapeArgument(DataFiles.GetInputDataFileName())));
            }
            else if (sendOrReceive.ToUpper().Equals("RECEIVE"))
            {
                // A ReceiveType of exactly "Restart" (case-sensitive) asks the client to receive
                // again.
                if (StaticData.ReceiveType.Equals("Restart"))
                {
                    arg.Append(string.Format("{0} \"{1}\" ", "-SendOrReceive", "Rereceive"));
                }
                else
                {
                    // 受信直し情報がなければ
                    arg.Append(string.Format("{0} \"{1}\" ", "-SendOrReceive", "Receive"));
                }
                // The output data file name is created at this point, from the flow and this
                // step's Position.
                arg.Append(string.Format("{0} \"{1}\" ", "-ReceiveDataFileName", escapeArgument(DataFiles.CreateOutputDataFileName(Parent.Parent, Position))));
            }
            // The cycle number comes from StaticData, not from the settings read in the pre-check
            // branch, and it is neither quoted nor escaped.
            arg.Append(string.Format("{0} {1} ", "-CycleNo", StaticData.CycleNo));
            arg.Append(string.Format(" {0} {1} ", "-Starter", "afp"));
            arg.Append(string.Format(" {0} \"{1}\" ", "-RelationId", escapeArgument(StaticData.Log.RelationID)));

            return arg.ToString();
        }

        /// <summary>二重引用符で囲む引数値をエスケープします。</summary>
        private static string escapeArgument(object value)
        {
            // Applies the usual Windows command-line quoting rules: backslashes are literal unless
            // they come before a quote. A null value gives an empty string.
            string text = Convert.ToString(value) ?? string.Empty;
            StringBuilder escaped = new StringBuilder();
            int backslashes = 0;

            foreach (char ch in text)
            {
                if (ch == '\\')
                {
                    // Backslashes are only counted here, because how many to write depends on the
                    // next character.
                    backslashes++;
                    continue;
                }
                if (ch == '"')
                {
                    // Before a quote, n backslashes become 2n+1, so the quote stays literal. For
                    // example, a\"b is traced as: 1 pending backslash, then 3 backslashes plus the
                    // quote, giving a\\\"b.
                    escaped.Append('\\', backslashes * 2 + 1);
                }
                else
                {
                    escaped.Append('\\', backslashes);
                }
                backslashes = 0;
                escaped.Append(ch);
            }
            // Trailing backslashes are doubled because the caller appends a closing quote. For
            // example, C:\dir\ becomes C:\dir\\, so the quote still ends the argument.
            escaped.Append('\\', backslashes * 2);

            return escaped.ToString();
        }

        /// <summary>コンストラクタ</summary>
        public Zgn() : base(typeof(Zgn))
        {
            // The client executable path is fixed at construction; hasErrorBeforeExecution checks
            // it and Execute launches it.
            programPath = string.Concat(Common.GetNeoRoot(), "\\", Index.ZcAssembly);
        }
    }
}
