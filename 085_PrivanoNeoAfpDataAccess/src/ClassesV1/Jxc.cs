/*
 * Runs an external JXC program as a child process for one send or receive step of an application
 * flow. It also zips outgoing data files and unzips received ones with a separate archive tool.
 * Execute drives a run: it loads user and file settings from StaticData, checks them with
 * hasErrorBeforeExecution, builds the command line with buildArguments and polls the process until
 * it exits or an abort is requested. It then judges the outcome with hasErrorAfterExecution and
 * may start the fault or no-receive-file action. SetFixedValues chooses the success code pattern
 * that FaultAction carries into the result records. The process handle, execution type, abort
 * flag, message id and progress output all live in the shared StaticData, and outcomes are
 * appended to RecentResult.
 */
using System;
using System.IO;
using System.Data;
using System.Text;
using System.Threading;
using System.Xml.Serialization;
using System.Collections.Generic;
using JxcProtocols = Privano.Neo.Result.JxcItems;
using Privano.Neo.Afp.DataAccess.Resources;
using Privano.Neo.JxClient;

namespace Privano.Neo.Afp.DataAccess.ClassesV1
{
    /// <summary>
    /// JXCの実行単位オブジェクトを表します。
    /// </summary>
    [XmlInclude(typeof(BranchAction))]
    public class Jxc : Com
    {
        /// <summary>
        /// ZIP圧縮ファイルが作成されたのを監視するための時間間隔を表します。
        /// </summary>
        private const int ZIP_WATCHING_INTERVAL = 2000;

        /// <summary>
        /// ZIP圧縮ファイルが作成されたかどうかの監視を行う回数を表します。
        /// </summary>
        private const int ZIP_WATCHING_COUNT = 10;

        /// <summary>
        /// Checks the settings before launch and reports every problem it finds instead of stopping
        /// at the first. A missing program and an empty setting therefore give two error messages
        /// and one true result. The setting is the file view that Execute passes; a true result
        /// makes Execute skip the launch and set the return code to 5.
        /// </summary>
        protected override bool hasErrorBeforeExecution(Object setting)
        {
            Logging.DebugBegan();

            Boolean result = false;

            // programPath is built in the constructor from the Neo root and the JXC assembly name,
            // so this test fails when that executable is absent from the install root.
            if(!System.IO.File.Exists(this.programPath))
            {
                StaticData.PutError(
                    "20201600",
                    new string[]
                    {
                        Parent.Parent.Name,
                        this.ApplicationType,
                        this.Name,
                        this.programPath
                    }
                );
                result = true;
            }

            // The cast throws InvalidCastException for anything but a DataView; an empty view
            // means no file setting matched this user and file.
            DataView setDv = (DataView)setting;
            if(setDv.Count <= 0)
            {
                StaticData.PutError(
                    "10202351",
                    new string[]
                    {
                        Parent.Parent.Name,
                        this.ApplicationType,
                        this.Name
                    }
                );
                result = true;
            }
            else
            {
                // Only the first row decides the direction, and ToUpper makes the test
                // case-insensitive, so "send" and "Send" both take this branch.
                if(((string)setDv[0]["SendOrReceive"]).ToUpper().Equals("SEND"))
                {
                    string fname = DataFiles.GetInputDataFileName();
                    // An empty input data file name is reported with the same message id as a
                    // missing file, carrying the empty name as its argument.
                    if(fname.Equals(string.Empty))
                    {
                        StaticData.PutError(
                            "20201601",
                            new string[]
                            {
                                Parent.Parent.Name,
                                this.ApplicationType,
                                this.Name,
                                fname
                            }
                        );

                        result = true;
                    }
                    else
                    {
                        if(!System.IO.File.Exists(fname))
                        {
                            StaticData.PutError(
                                "20201601",
                                new string[]
                                {
                                    Parent.Parent.Name,
                                    this.ApplicationType,
                                    this.Name,
                                    fname
                                }
                            );

                            result = true;
                        }
                    }
                }
                else if(((string)setDv[0]["SendOrReceive"]).ToUpper().Equals("RECEIVE"))
                {
                }
            }

            return result;
        }

        /// <summary>
        /// Decides after the process ends whether the run failed. It looks first at the exit code,
        /// then, for receiving runs only, at whether any received entry is left to process. A true
        /// result sends Execute into its fault or no-receive-file handling.
        /// </summary>
        protected override bool hasErrorAfterExecution()
        {
            Logging.DebugBegan();

            Boolean result = false;

            // Execute treats any nonzero value that FaultAction.CheckValue gives for the exit code
            // as failure; the report carries the exit code as its last argument.
            if(((int)FaultAction.CheckValue(this.ReturnCode)) != 0)
            {
                StaticData.PutError(
                    "20201650",
                    new string[]
                    {
                        Parent.Parent.Name,
                        Name,
                        User,
                        File,
                        ReturnCode.ToString()
                    }
                );
                result = true;
            }
            else
            {
                // Sending runs stop after the exit code test; every other execution type rereads
                // the receive information for this user and counts its entries for the files in
                // StaticData.Files.
                if(StaticData.ExecutionType != ApplicationFlowExecutionTypes.Sending)
                {
                    ReceiveInformationAccessor.Reread(
                        this.ReceiveInformation,
                        User
                    );
                    // A count of zero or less means nothing is there to process for these files.
                    // The return code is then forced to 7, which Execute later tests against
                    // ExitStatus.NoReceiveFile together with NoReceiveFileType.
                    if(
                        ReceiveInformationAccessor.CountProcessing(
                            this.ReceiveInformation,
                            StaticData.Files
                        ) <= 0
                    )
                    {
                        this.ReturnCode = 7;
                        // Without NoReceiveFileType the empty receipt is an error. With it, the
                        // same message id is logged as information, yet the method still returns
                        // true so Execute reaches its no-receive-file handling.
                        if(!NoReceiveFileType)
                        {
                            StaticData.PutError(
                                "20201652",
                                new string[]
                                {
                                    Parent.Parent.Name,
                                    Name,
                                    User,
                                    File
                                }
                            );
                        }
                        else
                        {
                            StaticData.PutInfo(
                                "20201652",
                                new string[]
                                {
                                    Parent.Parent.Name,
                                    Name,
                                    User,
                                    File
                                }
                            );
                        }
                        result = true;
                    }
                }
            }
            return result;
        }

        /// <summary>
        /// Builds the JXC command line as a chain of -Option "value" pairs, each followed by a
        /// space. StaticData.ExecutionType picks one of three shapes: sending, receiving named
        /// files, or receiving a whole box. For user u1 the text starts with -User "u1" , and every
        /// shape ends with the optional trace switch, the starter and the relation id.
        /// </summary>
        protected override string buildArguments(object userSetting, object fileSetting)
        {
            Logging.DebugBegan();

            StringBuilder result = new StringBuilder();

            // Both settings arrive as object; Execute passes the user view from StaticData.GetUser
            // and the file view it chose by execution type.
            DataView userDv = (DataView)userSetting;
            DataView fileDv = (DataView)fileSetting;
            result.Append(
                string.Format(
                    "{0} \"{1}\" ",
                    "-User",
                    User
                )
            );
            // Sending takes the direction from the first file row and passes the input data file
            // as the file to send.
            if(StaticData.ExecutionType == ApplicationFlowExecutionTypes.Sending)
            {
                // "SendをするJXC","SendをするBox","ReceiveをするJXC","SendとReceiveをするJXC"
                DataRowView fileRow = fileDv[0];
                result.Append(
                    string.Format(
                        "{0} \"{1}\" ",
                        "-SendOrReceive",
                        (string)fileRow["SendOrReceive"]
                    )
                );
                result.Append(
                    string.Format(
                        "{0} \"{1}\" ",
                        "-File",
                        File
                    )
                );
                result.Append(
                    string.Format(
                        "{0} \"{1}\" ",
                        "-SendDataFileName",
                        DataFiles.GetInputDataFileName()
                    )
                );
                // A message id is created only when StaticData holds none yet, from the
                // JXC_SelfURI column of the first user row. It is written back at the end of this
                // branch, so later sends in the same run reuse it rather than creating another.
                string messageId = StaticData.MessageId;
                if(StaticData.MessageId.Equals(string.Empty))
                {
                    DataRowView userRow = userDv[0];
                    messageId = MessageIDFile.CreateMessageID(
                        (string)userRow["JXC_SelfURI"],
                        Common.SendOrReceive.Send,
                        string.Empty
                    );
                }
                result.Append(
                    string.Format(
                        "{0} \"{1}\" ",
                        "-MessageId",
                        messageId
                    )
                );
                StaticData.MessageId = messageId;
            }
            else
            {
                // Both specified-receive types name a single output file from
                // DataFiles.CreateOutputDataFileName for this flow and position, so the received
                // data goes to a path the flow can find again.
                if(
                    StaticData.ExecutionType == ApplicationFlowExecutionTypes.ReceivingSpecifiedToOne
                    || StaticData.ExecutionType == ApplicationFlowExecutionTypes.ReceivingSpecifiedAndMergingToOne
                )
                {
                    // "Receiveの個別設定のJXC", "SendとReceiveを同時実行するJXC"
                    DataRowView fileRow = fileDv[0];
                    result.Append(
                        string.Format(
                            "{0} \"{1}\" ",
                            "-SendOrReceive",
                            (string)fileRow["SendOrReceive"]
                        )
                    );
                    result.Append(
                        string.Format(
                            "{0} \"{1}\" ",
                            "-File",
                            File
                        )
                    );
                    result.Append(
                        string.Format(
                            "{0} \"{1}\" ",
                            "-ReceiveDataFileName",
                            DataFiles.CreateOutputDataFileName(
                                Parent.Parent,
                                Position
                            )
                        )
                    );
                }
                else
                {
                    // "Receiveの全受信のJXC", "SendとReceiveを同時実行するJXC"
                    result.Append(
                        string.Format(
                            "{0} \"{1}\" ",
                            "-SendOrReceive",
                            "BoxReceive"
                        )
                    );
                    // Every other receiving type asks for the whole box. The direction is fixed to
                    // BoxReceive, and this option carries one quoted list of file and path pairs
                    // covering all rows of the file view.
                    result.Append("-ReceiveDataFileName ");
                    // Received data goes under Data\JX below the Neo root; each pair's path is
                    // that folder plus a timestamp down to milliseconds.
                    string receiveDataDirectoryPath = string.Format(
                        "{0}\\{1}\\{2}",
                        Common.GetNeoRoot(),
                        "Data",
                        "JX"
                    );
                    result.Append("\"");
                    // Each row adds File,<root>\Data\JX\<yyyyMMddHHmmssfff>, so rows A and B give
                    // A,path1,B,path2, once the trailing comma is trimmed below.
                    foreach(DataRowView row in fileDv)
                    {
                        result.Append(
                            string.Format(
                                "{0},{1}\\{2:yyyyMMddHHmmssfff},",
                                (string)row["File"],
                                receiveDataDirectoryPath,
                                DateTime.Now
                            )
                        );
                        // The pause of WATCH_INTERVAL between rows lets the clock move on before
                        // the next row's timestamp is taken.
                        Thread.Sleep(WATCH_INTERVAL);
                    }
                    // Drops the comma after the last pair before the closing quote is added.
                    result.Remove(result.Length - 1, 1);
                    result.Append("\" ");
                }
            }
            // The trace switch and the starter value are written without quotes, unlike the
            // options above.
            if(StaticData.IsOutputNetworkTrace())
            {
                result.Append(
                    string.Format(
                        "{0} {1} ",
                        "-IsTraceOn",
                        "on"
                    )
                );
            }
            result.Append(
                string.Format(
                    " {0} {1} ",
                    "-Starter",
                    "afp"
                )
            );
            // Passes the relation id of the shared log, so the child process gets the same id as
            // this run's log.
            result.Append(
                string.Format(
                    " {0} \"{1}\" ",
                    "-RelationId",
                    StaticData.Log.RelationID
                )
            );

            // The text keeps its trailing space; Execute hands it as it is to
            // StaticData.GetProcessStartInfo.
            return result.ToString();
        }

        /// <summary>
        /// <see>JXCの新しいインスタンスを作成します。</see>
        /// </summary>
        public Jxc()
            : base(typeof(Jxc))
        {
            // The executable path is fixed here as the Neo root and the JXC assembly name joined
            // by a backslash. hasErrorBeforeExecution checks that it exists, and Execute launches
            // it.
            this.programPath = string.Format(
                "{0}\\{1}",
                Common.GetNeoRoot(),
                Privano.Neo.Afp.DataAccess.Resources.Index.JxcAssembly
            );
        }

        /// <summary>
        /// JXCの実行単位オブジェクトに対して、固定値を設定する機能です。
        /// </summary>
        /// <remarks>
        /// <para>「アプリケーション種類」にJXC固定を設定します。</para>
        /// </remarks>
        public override void SetFixedValues()
        {
            // The base values are set first, so the JXC type and success pattern chosen here
            // replace them. An empty direction or the exact text Send gets the default pattern.
            // The exact text Receive gets the receive pattern, swapped for the no-receive-file
            // pattern when NoReceiveFileType is set. Equals is case-sensitive, so a value such as
            // "send" or a box direction leaves the pattern unchanged here.
            base.SetFixedValues();
            ApplicationType = ApplicationTypes.Jxc;
            if(string.IsNullOrEmpty(sendOrReceive))
            {
                FaultAction.SuccessCodePattern = Privano.Neo.Afp.DataAccess.Resources.Index.DefaultSuccessCodePattern;
            }
            else
            {
                if(sendOrReceive.Equals(Privano.Neo.Afp.DataAccess.SendOrReceive.Send.ToString()))
                {
                    FaultAction.SuccessCodePattern = Privano.Neo.Afp.DataAccess.Resources.Index.DefaultSuccessCodePattern;
                }
                else if(sendOrReceive.Equals(Privano.Neo.Afp.DataAccess.SendOrReceive.Receive.ToString()))
                {
                    FaultAction.SuccessCodePattern = Privano.Neo.Afp.DataAccess.Resources.Index.ReceiveSuccessCodePattern;
                    if(NoReceiveFileType)
                    {
                        FaultAction.SuccessCodePattern = Privano.Neo.Afp.DataAccess.Resources.Index.NoReceiveFileTrueSuccessCodePattern;
                    }
                }
            }
        }

        /// <summary>
        /// JXCの実行単位オブジェクトに対して、値を補完する機能の機能です。
        /// </summary>
        public override void RepairValues()
        {
            // Only the base repair runs for this type.
            base.RepairValues();
        }

        /// <summary>
        /// JXCの実行単位オブジェクトを実行する機能です。
        /// </summary>
        public override void Execute()
        {
            // Starts with the base execution, then returns without launching, calling
            // StaticData.EndProcess or recording a result when the flow runs without transmission.
            base.Execute();

            Logging.DebugBegan();

            Boolean hasError = false;

            if(Parent.Parent.WithoutTransmission)
            {
                return;
            }

            doEvents();

            // The user and file views are disposed only after StaticData.EndProcess. The three
            // receive-all types load every receive file of the user; all other types load the
            // single file named by File.
            DataView userDv = StaticData.GetUser(User);
            DataView fileDv = null;
            if(
                StaticData.ExecutionType == ApplicationFlowExecutionTypes.ReceivingAllToAll
                    || StaticData.ExecutionType == ApplicationFlowExecutionTypes.ReceivingAllToOne
                    || StaticData.ExecutionType == ApplicationFlowExecutionTypes.ReceivingAllAndMergingToOne
            )
            {
                // "Receiveの全受信のJXC", "SendとReceiveを同時実行するJXC"
                fileDv = StaticData.GetFiles(User, "Receive");
            }
            else
            {
                // "SendをするJXC","SendをするBox","ReceiveをするJXC","Receiveの個別設定のJXC"
                fileDv = StaticData.GetFile(User, File);
            }

            doEvents();

            // A failed pre-check sets return code 5, records a result for each affected flow and
            // marks the unit failed without starting the JXC program.
            hasError = hasErrorBeforeExecution(fileDv);

            if(hasError)
            {
                ReturnCode = 5;
                using(RecentResult result = new RecentResult())
                {
                    List<string> lApplicationFlow = new List<string>();
                    // With no flow list, the result goes to the current flow name alone; otherwise
                    // there is one result per name in StaticData.Files, looked up in the flow
                    // list.
                    if(StaticData.ApplicationFlowList == null)
                    {
                        lApplicationFlow.Add(StaticData.ApplicationFlowName);
                    }
                    else
                    {
                        foreach(string fileName1 in StaticData.Files)
                        {
                            lApplicationFlow.Add(StaticData.ApplicationFlowList[fileName1]);
                        }
                    }

                    foreach(string flowName in lApplicationFlow)
                    {
                        // Each flow gets a fresh protocol record. The settings are read again into
                        // new datasets for this user and file, and the first file row supplies the
                        // protocol details.
                        ResultComProtocol resultComProtocol = new ResultComProtocol();
                        Settings settings = new Settings();
                        DataSet userDs = Settings.CreateUserList();
                        DataSet fileDs = Settings.CreateFileList();
                        ErrorList errors = new ErrorList();
                        settings.ReadFile(
                            User,
                            File,
                            userDs,
                            fileDs,
                            ref errors,
                            sendOrReceive
                        );
                        DataRow fileDr = fileDs.Tables[0].Rows[0];
                        resultComProtocol.Items[(int)JxcProtocols.FormatType] = Common.TryParseString(fileDr["JXC_FormatType"]);
                        resultComProtocol.Items[(int)JxcProtocols.DocumentType] = Common.TryParseString(fileDr["JXC_DocumentType"]);
                        resultComProtocol.Items[(int)JxcProtocols.DataFileName] = Common.TryParseString(fileDr["JXC_DataFileName"]);
                        // The direction is compared without regard to case. Send records the
                        // compression type; anything else records the receive columns, which start
                        // with JXCReceive for Receive and JXCBox for every other value. A
                        // direction of "box" reads JXCBox_ReceiveCount, for example.
                        if(
                            SendOrReceive.ToLower().Equals(Common.SendOrReceive.Send.ToString().ToLower())
                        )
                        {
                            resultComProtocol.Items[(int)JxcProtocols.CompressType] = Common.TryParseString(fileDr["JXCSend_CompressType"]);
                        }
                        else
                        {
                            string prefix = SendOrReceive.ToLower().Equals(Common.SendOrReceive.Receive.ToString().ToLower())
                                ? "JXCReceive" : "JXCBox";
                            resultComProtocol.Items[(int)JxcProtocols.ReceiveCount] = Common.TryParseString(fileDr[string.Format("{0}_ReceiveCount", prefix)]);
                            resultComProtocol.Items[(int)JxcProtocols.IsRetry] = Common.TryParseString(fileDr[string.Format("{0}_IsRetry", prefix)]);
                            resultComProtocol.Items[(int)JxcProtocols.IsNoReceiveFile] = Common.TryParseString(fileDr[string.Format("{0}_IsNoReceiveFile", prefix)]);
                            resultComProtocol.Items[(int)JxcProtocols.IsMakeZeroByteFile] = Common.TryParseString(fileDr[string.Format("{0}_IsMakeZeroByteFile", prefix)]);
                            resultComProtocol.Items[(int)JxcProtocols.ZeroByteFileName] = Common.TryParseString(fileDr[string.Format("{0}_ZeroByteFileName", prefix)]);
                            resultComProtocol.Items[(int)JxcProtocols.ReceiveInformationFileName] = Common.TryParseString(fileDr[string.Format("{0}_ReceiveInformationFileName", prefix)]);
                        }
                        // The datasets are disposed as soon as the protocol items have been copied
                        // out of the row.
                        fileDs.Dispose();
                        userDs.Dispose();

                        ResultCom resultCom = new ResultCom();
                        resultCom.Flow = flowName;
                        result.ResultConfirmApplicationFlow(resultCom.Flow);
                        resultCom.InputDataFileName = DataFiles.GetInputDataFileName();
                        resultCom.Name = ApplicationTypes.NameOfJxc;
                        resultCom.Protocol = Common.Protocol.SOAPCOM.ToString();
                        resultCom.User = User;
                        resultCom.SendOrReceive = this.SendOrReceive;
                        resultCom.File = File;
                        resultCom.DataFileName = resultComProtocol.Items[(int)JxcProtocols.DataFileName];
                        // The exit code recorded is the 5 set above. The fault and no-receive-file
                        // parts carry only their configuration, with no times, since neither
                        // action ran on this path.
                        resultCom.ExitCode = ReturnCode;
                        resultCom.OutputDataFileName = DataFiles.GetOutputDataFileName();
                        ResultComFault resultFault = new ResultComFault();
                        resultFault.SuccessCodePattern = FaultAction.SuccessCodePattern;
                        resultFault.ProgramPath = FaultAction.ProgramPath;
                        resultFault.ProgramArguments = ResultExecution.GetProgramArguments(FaultAction.ProgramArguments);
                        resultFault.ProgramExitCode = FaultAction.ProgramExitCode;
                        ResultComNoReceiveFile resultNoReceiveFile = new ResultComNoReceiveFile();
                        resultNoReceiveFile.SuccessCodePattern = NoReceiveFileAction.SuccessCodePattern;
                        resultNoReceiveFile.ProgramPath = NoReceiveFileAction.ProgramPath;
                        resultNoReceiveFile.ProgramArguments = ResultExecution.GetProgramArguments(NoReceiveFileAction.ProgramArguments);
                        resultNoReceiveFile.ProgramExitCode = NoReceiveFileAction.ProgramExitCode;
                        result.ResultAppendCom(
                            resultCom,
                            resultFault,
                            resultNoReceiveFile,
                            resultComProtocol
                        );
                    }
                }
                this.EndedNormally = false;
            }
            else
            {
                doEvents();

                // An abort requested before launch skips the JXC program and leaves the return
                // code as it was, but StaticData.EndProcess and the result recording below still
                // run.
                if(!StaticData.RequestedAbort)
                {
                    // The start info gets the arguments from buildArguments, which for sending may
                    // also set StaticData.MessageId.
                    StaticData.GetProcessStartInfo(
                        this.programPath,
                        buildArguments(
                            userDv,
                            fileDv
                        )
                    );
                    try
                    {
                        // Real-time information is preset for this flow and unit and marked
                        // started, with the input file for sending and empty names for receiving.
                        // It is written once before the launch and again after the process ends.
                        StaticData.GetRealTimeInformation().Preset(
                            Parent.Parent,
                            this,
                            string.Format(
                                "{0}\\{1}",
                                Common.GetNeoRoot(),
                                Index.JxcAssembly
                            )
                        );
                        if(StaticData.ExecutionType == ApplicationFlowExecutionTypes.Sending)
                        {
                            StaticData.PutProgress(
                                ProgressMessageIds.Sending,
                                new string[]
                                {
                                    Parent.Parent.Name,
                                    Name,
                                    User,
                                    File,
                                    DataFiles.GetInputDataFileName()
                                }
                            );
                            StaticData.GetRealTimeInformation().SetStarted(
                                DataFiles.GetInputDataFileName(),
                                string.Empty
                            );
                        }
                        else
                        {
                            // When ReceiveType is "specified", compared without regard to case,
                            // the progress message names the file; any other type shows the
                            // receiving box name instead.
                            if(
                                StaticData.ReceiveType.ToLower().Equals("specified")
                            )
                            {
                                StaticData.PutProgress(
                                    ProgressMessageIds.Receiving,
                                    new string[]
                                    {
                                        Parent.Parent.Name,
                                        Name,
                                        User,
                                        File
                                    }
                                );
                            }
                            else
                            {
                                StaticData.PutProgress(
                                    ProgressMessageIds.Receiving,
                                    new string[]
                                    {
                                        Parent.Parent.Name,
                                        Name,
                                        User,
                                        ProgressMessage.ReceivingBoxName
                                    }
                                );
                            }
                            StaticData.GetRealTimeInformation().SetStarted(
                                string.Empty,
                                string.Empty
                            );
                        }
                        StaticData.GetRealTimeInformation().Write();
                        Common.FormatDateTime(
                            Common.StatementsType.Operation,
                            StaticData.Log.OperationDatetime
                        );
                        // Launches the prepared process. The loop below waits up to WATCH_INTERVAL
                        // per pass and leaves when the process has exited or an abort is
                        // requested, so an abort ends the wait at the next pass.
                        StaticData.ExecuteProcess();

                        while(true)
                        {
                            if(StaticData.RequestedAbort)
                            {
                                break;
                            }
                            else
                            {
                                StaticData.GetProcess().WaitForExit(WATCH_INTERVAL);

                                if(StaticData.GetProcess().HasExited)
                                {
                                    break;
                                }
                                else
                                {
                                    Boolean isRespond = StaticData.GetProcess().Responding;
                                    doEvents();
                                }
                            }
                        }

                        // On abort the return code becomes HasRequestedAbort; otherwise it is the
                        // exit code of the process.
                        if(StaticData.RequestedAbort)
                        {
                            ReturnCode = (int)ApplicationUnitReturnCodes.HasRequestedAbort;
                        }
                        else
                        {
                            ReturnCode = StaticData.GetProcess().ExitCode;
                        }
                        // The ending progress and real-time messages mirror the starting ones, now
                        // carrying the return code.
                        if(StaticData.ExecutionType == ApplicationFlowExecutionTypes.Sending)
                        {
                            StaticData.PutProgress(
                                ProgressMessageIds.SendingEnded,
                                new string[]
                                {
                                    Parent.Parent.Name,
                                    Name,
                                    User,
                                    File,
                                    DataFiles.GetInputDataFileName(),
                                    ReturnCode.ToString()
                                }
                            );
                            StaticData.GetRealTimeInformation().SetEnded(
                                DataFiles.GetInputDataFileName(),
                                string.Empty,
                                this.ReturnCode
                            );
                        }
                        else
                        {
                            if(
                                StaticData.ReceiveType.ToLower().Equals("specified")
                            )
                            {
                                StaticData.PutProgress(
                                    ProgressMessageIds.ReceivingEnded,
                                    new string[]
                                    {
                                        Parent.Parent.Name,
                                        Name,
                                        User,
                                        File,
                                        ReturnCode.ToString()
                                    }
                                );
                            }
                            else
                            {
                                StaticData.PutProgress(
                                    ProgressMessageIds.ReceivingEnded,
                                    new string[]
                                    {
                                        Parent.Parent.Name,
                                        Name,
                                        User,
                                        ProgressMessage.ReceivingBoxName,
                                        ReturnCode.ToString()
                                    }
                                );
                            }
                            StaticData.GetRealTimeInformation().SetEnded(
                                string.Empty,
                                string.Empty,
                                this.ReturnCode
                            );
                        }
                        StaticData.GetRealTimeInformation().Write();
                        // The after-execution check runs only without an abort, so an aborted run
                        // neither starts an action nor is marked failed here.
                        if(!StaticData.RequestedAbort)
                        {
                            if(hasErrorAfterExecution())
                            {
                                // A no-receive-file outcome with NoReceiveFileType runs the
                                // no-receive-file action when a program path is set. It then
                                // clears the return code to 0 and leaves EndedNormally untouched,
                                // so the unit counts as a normal end.
                                if(ReturnCode == (int)ExitStatus.NoReceiveFile
                                    && NoReceiveFileType)
                                {
                                    if(!NoReceiveFileAction.ProgramPath.Equals(string.Empty)
                                        && !StaticData.RequestedAbort)
                                    {
                                        this.NoReceiveFileAction.Execute(this);
                                    }
                                    ReturnCode = 0;
                                }
                                else
                                {
                                    // Every other failure runs the fault action when a program
                                    // path is configured and no abort is pending, then marks the
                                    // unit failed.
                                    if(!FaultAction.ProgramPath.Equals(string.Empty)
                                        && (!StaticData.RequestedAbort))
                                    {
                                        this.FaultAction.Execute(this);
                                    }
                                    this.EndedNormally = false;
                                }
                            }
                        }
                    }
                    catch(ApplicationFlowException apfe)
                    {
                        // Flow exceptions leave the method at once, skipping
                        // StaticData.EndProcess, disposal of the views and the result recording
                        // below.
                        throw apfe;
                    }
                    catch(Exception ex)
                    {
                        // Any other exception is logged and reported with its message. The fault
                        // action then runs whenever its path is set, without the abort test used
                        // after a normal exit, and the unit is marked failed.
                        Logging.DebugException(ex);
                        StaticData.PutError(
                            "20201651",
                            new string[]
                            {
                                Parent.Parent.Name,
                                Name,
                                User,
                                File,
                                ex.Message
                            }
                        );
                        if(!FaultAction.ProgramPath.Equals(string.Empty))
                        {
                            FaultAction.Execute(this);
                        }
                        EndedNormally = false;
                    }
                    doEvents();
                }
            }
            // Runs on every path that reaches this point, including the failed pre-check, where no
            // process was started.
            StaticData.EndProcess();

            userDv.Dispose();
            fileDv.Dispose();

            doEvents();

            // Results are appended here only when the pre-check passed; a failed pre-check has
            // already recorded its own results above.
            if(!hasError)
            {
                using(RecentResult result = new RecentResult())
                {
                    // 最終送信失敗通知を除く
                    int cnt = StaticData.Jxcs.Count;
                    // Entries of StaticData.Jxcs and StaticData.JxcProtocols are paired by index,
                    // so JxcProtocols needs at least cnt entries. With 3 entries, positions 0 and
                    // 1 are recorded; a single entry is still recorded.
                    if(cnt > 1)
                    {
                        cnt--;
                    }

                    for(int pos=0; pos<cnt; pos++)
                    {
                        ResultComProtocol resultComProtocol = new ResultComProtocol();
                        resultComProtocol = StaticData.JxcProtocols[pos];

                        ResultCom resultCom = new ResultCom();
                        resultCom = StaticData.Jxcs[pos];

                        resultCom.Flow = Parent.Parent.Name;
                        resultCom.Name = ApplicationTypes.NameOfJxc;
                        // An entry without a file name gets one from the receive settings, matched
                        // on user, direction, format type and document type. getFile returns an
                        // empty string when nothing matches.
                        if(string.IsNullOrEmpty(resultCom.File))
                        {
                            resultCom.File = getFile(
                                resultCom.User,
                                resultCom.SendOrReceive,
                                resultComProtocol.Items[(int)JxcProtocols.FormatType],
                                resultComProtocol.Items[(int)JxcProtocols.DocumentType]
                            );
                        }
                        // An entry is a target when StaticData.File equals the receive-box value,
                        // which makes every entry a target, or when its own file equals
                        // StaticData.File.
                        resultCom.IsTarget = StaticData.File.Equals(Privano.Neo.Afp.DataAccess.Resources.Index.ReceiveBoxValue) || resultCom.File.Equals(StaticData.File);
                        // A sending entry takes the current input data file, or its own data file
                        // name when there is none, and an empty data file name is then filled from
                        // that input name. Receiving entries do the same with the output data
                        // file. With no current input and DataFileName "a.xml", both fields end up
                        // as "a.xml".
                        if(resultCom.SendOrReceive.ToLower().Equals(Common.SendOrReceive.Send.ToString().ToLower()))
                        {
                            resultCom.InputDataFileName = string.IsNullOrEmpty(DataFiles.GetInputDataFileName()) ? resultCom.DataFileName : DataFiles.GetInputDataFileName();
                            if(string.IsNullOrEmpty(resultCom.DataFileName))
                            {
                                resultCom.DataFileName = resultCom.InputDataFileName;
                            }
                        }
                        else
                        {
                            resultCom.OutputDataFileName = string.IsNullOrEmpty(DataFiles.GetOutputDataFileName()) ? resultCom.DataFileName : DataFiles.GetOutputDataFileName();
                            if(string.IsNullOrEmpty(resultCom.DataFileName))
                            {
                                resultCom.DataFileName = resultCom.OutputDataFileName;
                            }
                        }
                        // The fault and no-receive-file details, including start and end times,
                        // come from this unit's own actions, so every entry in the loop carries
                        // the same action details.
                        ResultComFault resultFault = new ResultComFault();
                        resultFault.StartDateTime = FaultAction.StartDateTime;
                        resultFault.SuccessCodePattern = FaultAction.SuccessCodePattern;
                        resultFault.ProgramPath = FaultAction.ProgramPath;
                        resultFault.ProgramArguments = ResultExecution.GetProgramArguments(FaultAction.ProgramArguments);
                        resultFault.ProgramExitCode = FaultAction.ProgramExitCode;
                        resultFault.EndDateTime = FaultAction.EndDateTime;
                        ResultComNoReceiveFile resultNoReceiveFile = new ResultComNoReceiveFile();
                        resultNoReceiveFile.StartDateTime = NoReceiveFileAction.StartDateTime;
                        resultNoReceiveFile.SuccessCodePattern = NoReceiveFileAction.SuccessCodePattern;
                        resultNoReceiveFile.ProgramPath = NoReceiveFileAction.ProgramPath;
                        resultNoReceiveFile.ProgramArguments = ResultExecution.GetProgramArguments(NoReceiveFileAction.ProgramArguments);
                        resultNoReceiveFile.ProgramExitCode = NoReceiveFileAction.ProgramExitCode;
                        resultNoReceiveFile.EndDateTime = NoReceiveFileAction.EndDateTime;

                        result.ResultAppendCom(
                            resultCom,
                            resultFault,
                            resultNoReceiveFile,
                            resultComProtocol
                        );
                    }
                }
            }
            Logging.DebugFinishing();
        }

        /// <summary>
        /// Runs the no-receive-file action outside Execute and records one result for it. Beyond
        /// the base execution nothing happens when NoReceiveFileType is off, no program path is set
        /// or an abort is pending.
        /// </summary>
        public void ExecuteNoReceiveFileAction()
        {
            base.Execute();

            Logging.DebugBegan();

            doEvents();

            if(NoReceiveFileType)
            {
                if(!NoReceiveFileAction.ProgramPath.Equals(string.Empty) && (!StaticData.RequestedAbort))
                {
                    this.NoReceiveFileAction.Execute(this);

                    using(RecentResult result = new RecentResult())
                    {
                        ResultComProtocol resultComProtocol = new ResultComProtocol();
                        Settings settings = new Settings();
                        DataSet userDs = Settings.CreateUserList();
                        DataSet fileDs = Settings.CreateFileList();
                        ErrorList errors = new ErrorList();
                        // As on Execute's pre-check failure path, the settings are read again, but
                        // only the receive columns are recorded: the prefix is JXCReceive for
                        // Receive and JXCBox for any other direction.
                        settings.ReadFile(
                            User,
                            File,
                            userDs,
                            fileDs,
                            ref errors,
                            sendOrReceive
                        );
                        DataRow fileDr = fileDs.Tables[0].Rows[0];
                        resultComProtocol.Items[(int)JxcProtocols.FormatType] = Common.TryParseString(fileDr["JXC_FormatType"]);
                        resultComProtocol.Items[(int)JxcProtocols.DocumentType] = Common.TryParseString(fileDr["JXC_DocumentType"]);
                        resultComProtocol.Items[(int)JxcProtocols.DataFileName] = Common.TryParseString(fileDr["JXC_DataFileName"]);
                        string prefix = SendOrReceive.ToLower().Equals(Common.SendOrReceive.Receive.ToString().ToLower())
                            ? "JXCReceive" : "JXCBox";
                        resultComProtocol.Items[(int)JxcProtocols.ReceiveCount] = Common.TryParseString(fileDr[string.Format("{0}_ReceiveCount", prefix)]);
                        resultComProtocol.Items[(int)JxcProtocols.IsRetry] = Common.TryParseString(fileDr[string.Format("{0}_IsRetry", prefix)]);
                        resultComProtocol.Items[(int)JxcProtocols.IsNoReceiveFile] = Common.TryParseString(fileDr[string.Format("{0}_IsNoReceiveFile", prefix)]);
                        resultComProtocol.Items[(int)JxcProtocols.IsMakeZeroByteFile] = Common.TryParseString(fileDr[string.Format("{0}_IsMakeZeroByteFile", prefix)]);
                        resultComProtocol.Items[(int)JxcProtocols.ZeroByteFileName] = Common.TryParseString(fileDr[string.Format("{0}_ZeroByteFileName", prefix)]);
                        resultComProtocol.Items[(int)JxcProtocols.ReceiveInformationFileName] = Common.TryParseString(fileDr[string.Format("{0}_ReceiveInformationFileName", prefix)]);
                        fileDs.Dispose();
                        userDs.Dispose();

                        ResultCom resultCom = new ResultCom();
                        resultCom.Flow = Parent.Parent.Name;
                        result.ResultConfirmApplicationFlow(resultCom.Flow);
                        resultCom.InputDataFileName = DataFiles.GetInputDataFileName();
                        resultCom.Name = ApplicationTypes.NameOfJxc;
                        resultCom.Protocol = Common.Protocol.SOAPCOM.ToString();
                        resultCom.User = User;
                        resultCom.SendOrReceive = this.SendOrReceive;
                        resultCom.File = File;
                        resultCom.DataFileName = resultComProtocol.Items[(int)JxcProtocols.DataFileName];
                        // The recorded exit code is the unit's current return code. Unlike the
                        // pre-check failure record, the no-receive-file part carries start and end
                        // times, since the action has just run.
                        resultCom.ExitCode = ReturnCode;
                        resultCom.OutputDataFileName = DataFiles.GetOutputDataFileName();
                        ResultComFault resultFault = new ResultComFault();
                        resultFault.SuccessCodePattern = FaultAction.SuccessCodePattern;
                        resultFault.ProgramPath = FaultAction.ProgramPath;
                        resultFault.ProgramArguments = ResultExecution.GetProgramArguments(FaultAction.ProgramArguments);
                        resultFault.ProgramExitCode = FaultAction.ProgramExitCode;
                        ResultComNoReceiveFile resultNoReceiveFile = new ResultComNoReceiveFile();
                        resultNoReceiveFile.StartDateTime = NoReceiveFileAction.StartDateTime;
                        resultNoReceiveFile.SuccessCodePattern = NoReceiveFileAction.SuccessCodePattern;
                        resultNoReceiveFile.ProgramPath = NoReceiveFileAction.ProgramPath;
                        resultNoReceiveFile.ProgramArguments = ResultExecution.GetProgramArguments(NoReceiveFileAction.ProgramArguments);
                        resultNoReceiveFile.ProgramExitCode = NoReceiveFileAction.ProgramExitCode;
                        resultNoReceiveFile.EndDateTime = NoReceiveFileAction.EndDateTime;
                        result.ResultAppendCom(
                            resultCom,
                            resultFault,
                            resultNoReceiveFile,
                            resultComProtocol
                        );
                    }
                }
            }
            Logging.DebugFinishing();
        }

        /// <summary>
        /// Returns the File column of the first receive setting whose user, direction, format type
        /// and document type all match. Any exception is logged and yields an empty string,
        /// including the one from reading dv[0] when nothing matches.
        /// </summary>
        private string getFile(
            string user,
            string sendOrReceive,
            string formatType,
            string documentType
        )
        {
            Logging.DebugBegan();

            string result = string.Empty;
            try
            {
                DataView dv = new DataView();
                dv = StaticData.GetFiles(user, Common.SendOrReceive.Receive.ToString());
                // Each value goes through escapeFilterValue because the RowFilter expression wraps
                // these values in single quotes.
                dv.RowFilter = string.Format(
                    "User = '{0}' and SendOrReceive = '{1}' and JXC_FormatType = '{2}' and JXC_DocumentType = '{3}'",
                    escapeFilterValue(user),
                    escapeFilterValue(sendOrReceive),
                    escapeFilterValue(formatType),
                    escapeFilterValue(documentType)
                );
                result = (string)dv[0]["File"];
                dv.Dispose();
            }
            catch(Exception e)
            {
                Logging.DebugException(e);
            }

            return result;
        }

        /// <summary>
        /// Doubles every single quote, so the value stays one quoted literal in a DataView
        /// RowFilter: a'b becomes a''b. Null is returned as null, which string.Format renders as an
        /// empty string.
        /// </summary>
        private static string escapeFilterValue(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        /// <summary>
        /// JXCの実行単位オブジェクトを圧縮実行する機能です。
        /// </summary>
        public void Compress()
        {
            Logging.DebugBegan();

            string stConvert = string.Empty;
            string fiConvert = string.Empty;
            Boolean hasConverted = false;

            // EndedNormally starts true, so an inactive unit or a setting that needs no
            // compression counts as a normal end; each failure below sets it false.
            this.EndedNormally = true;

            if(!this.IsActive)
            {
                return;
            }

            string inputFile = DataFiles.GetInputDataFileName();
            string outputFile = string.Empty;
            string message = string.Empty;
            DataView fileDv = StaticData.GetFile(User, File);
            // When no file setting matches, the unit is marked failed but no result is recorded,
            // because no tool was started.
            if(fileDv.Count <= 0)
            {
                this.EndedNormally = false;
            }
            else
            {
                if(!StaticData.RequestedAbort)
                {
                    DataRowView fileRow = fileDv[0];
                    if(((string)fileRow["SendOrReceive"]).ToUpper().Equals("SEND")
                        && ((string)fileRow["JXCSend_CompressType"]).Equals(Privano.Neo.Afp.DataAccess.Resources.Index.MimeTypeOfZip))
                    {
                        // A missing or unreadable input file is reported, stamps the start time,
                        // marks failure and jumps to End. hasConverted is still false, so no
                        // compression result is written. Return code 5 is set only when the file
                        // is missing, not when FileInfo throws.
                        try
                        {
                            FileInfo finfo = new FileInfo(inputFile);
                            if(!finfo.Exists)
                            {
                                this.ReturnCode = 5;
                                StaticData.PutError(
                                    "20201601",
                                    new string[]
                                    {
                                        Parent.Parent.Name,
                                        ApplicationType,
                                        Name,
                                        inputFile
                                    }
                                );
                                stConvert = Common.FormatDateTime(Common.StatementsType.Operation, StaticData.Log.OperationDatetime);
                                this.EndedNormally = false;
                                goto End;
                            }
                        }
                        catch(Exception e)
                        {
                            Logging.DebugException(e);
                            StaticData.PutError(
                                "20201601",
                                new string[]
                                {
                                    Parent.Parent.Name,
                                    ApplicationType,
                                    Name,
                                    inputFile
                                }
                            );
                            stConvert = Common.FormatDateTime(Common.StatementsType.Operation, StaticData.Log.OperationDatetime);
                            this.EndedNormally = false;
                            goto End;
                        }

                        if(!StaticData.RequestedAbort)
                        {
                            // The zip name comes from DataFiles for this flow and position with
                            // the zip extension, and its folder is created before the tool starts
                            // if missing.
                            outputFile = DataFiles.GetOutputDataFileName(
                                Parent.Parent,
                                Position,
                                "zip"
                            );

                            StaticData.PutProgress(
                                ProgressMessageIds.Compressing,
                                new string[]
                                {
                                    Parent.Parent.Name,
                                    inputFile,
                                    outputFile
                                }
                            );
                            stConvert = Common.FormatDateTime(Common.StatementsType.Operation, StaticData.Log.OperationDatetime);

                            StaticData.GetRealTimeInformation().Preset(
                                Parent.Parent,
                                this,
                                "ZIP"
                            );
                            StaticData.GetRealTimeInformation().SetStarted(
                                inputFile,
                                outputFile
                            );
                            StaticData.GetRealTimeInformation().Write();

                            try
                            {
                                if(!Directory.Exists(Path.GetDirectoryName(outputFile)))
                                {
                                    Directory.CreateDirectory(Path.GetDirectoryName(outputFile));
                                }
                                doEvents();
                                if(StaticData.RequestedAbort)
                                {
                                    goto End;
                                }
                                else
                                {
                                    // The archive tool is ZipAssembly under the Neo root;
                                    // ZippingArgumentsFormat receives the input file as {0} and
                                    // the zip file as {1}.
                                    string fileName = string.Format(
                                        "{0}\\{1}",
                                        Common.GetNeoRoot(),
                                        Privano.Neo.Afp.DataAccess.Resources.Index.ZipAssembly
                                    );
                                    string arguments = string.Format(
                                        Privano.Neo.Afp.DataAccess.Resources.Index.ZippingArgumentsFormat,
                                        inputFile,
                                        outputFile
                                    );
                                    StaticData.GetProcessStartInfo(
                                        fileName,
                                        arguments
                                    );
                                    StaticData.ExecuteProcess();
                                    // hasConverted is set as soon as the tool starts, so a result
                                    // is recorded even when the tool fails or an abort follows.
                                    hasConverted = true;

                                    while(true) {
                                        if(StaticData.RequestedAbort) {
                                            break;
                                        }
                                        else
                                        {
                                            StaticData.GetProcess().WaitForExit(WATCH_INTERVAL);

                                            if(StaticData.GetProcess().HasExited)
                                            {
                                                break;
                                            }
                                            else
                                            {
                                                Boolean isRespond = StaticData.GetProcess().Responding;
                                                doEvents();
                                            }
                                        }
                                    }

                                    if(StaticData.RequestedAbort)
                                    {
                                        ReturnCode = (int)ApplicationUnitReturnCodes.HasRequestedAbort;
                                    }
                                    else
                                    {
                                        ReturnCode = StaticData.GetProcess().ExitCode;
                                    }
                                    // An abort jumps straight to End, skipping the compressed
                                    // progress message, the real-time end and the child success or
                                    // failure message.
                                    if(StaticData.RequestedAbort)
                                    {
                                        goto End;
                                    }
                                    // A nonzero exit code is reported with that code and marks
                                    // failure; the return code keeps the tool's value.
                                    if(ReturnCode != 0)
                                    {
                                        StaticData.PutError(
                                            "20201750",
                                            new string[]
                                            {
                                                Parent.Parent.Name,
                                                Name,
                                                inputFile,
                                                ReturnCode.ToString()
                                            }
                                        );

                                        this.EndedNormally = false;
                                    }
                                }
                            }
                            catch(Exception e)
                            {
                                // Any exception while creating the folder or running the tool sets
                                // return code 5 and reports the exception message.
                                this.ReturnCode = 5;
                                Logging.DebugException(e);
                                message = e.Message;
                                StaticData.PutError(
                                    "20201751",
                                    new string[]
                                    {
                                        Parent.Parent.Name,
                                        Name,
                                        inputFile,
                                        message
                                    }
                                );

                                this.EndedNormally = false;
                            }
                            // The ending messages follow both success and failure; EndedNormally
                            // chooses between PutSuccessOfChild and PutFailureOfChild.
                            StaticData.PutProgress(
                                ProgressMessageIds.Compressed,
                                new string[]
                                {
                                    Parent.Parent.Name,
                                    inputFile,
                                    outputFile
                                }
                            );
                            StaticData.GetRealTimeInformation().SetEnded(
                                inputFile,
                                outputFile,
                                this.ReturnCode
                            );
                            StaticData.GetRealTimeInformation().Write();
                            if(this.EndedNormally)
                            {
                                StaticData.PutSuccessOfChild(
                                    "20201044",
                                    new string[]
                                    {
                                        Name,
                                        User,
                                        File
                                    }
                                );
                            }
                            else
                            {
                                StaticData.PutFailureOfChild(
                                    "20201045",
                                    this.ReturnCode,
                                    new string[]
                                    {
                                        Name,
                                        User,
                                        File,
                                        this.ReturnCode.ToString()
                                    }
                                );
                            }
                            // The end time comes from the log's ExecuteDateTime, while the start
                            // time used OperationDatetime.
                            fiConvert = Common.FormatDateTime(Common.StatementsType.Operation, StaticData.Log.ExecuteDateTime);
                        }
                    }
                }
            }
// Every jump lands here. A pending abort replaces whatever return code was set before.
End:
            if(StaticData.RequestedAbort)
            {
                this.ReturnCode = (int)ApplicationUnitReturnCodes.HasRequestedAbort;
            }

            fileDv.Dispose();

            // Without a started tool nothing is recorded. Otherwise one compression entry holds
            // the times, the input and zip names and the return code; the end time stays empty
            // when a jump skipped it.
            if(!hasConverted)
            {
                return;
            }

            using(RecentResult result = new RecentResult())
            {
                ResultCompress resultCompress = new ResultCompress();
                resultCompress.Flow = Parent.Parent.Name;
                resultCompress.StartDateTime = stConvert;
                resultCompress.InputDataFileName = inputFile;
                resultCompress.ExitCode = this.ReturnCode;
                resultCompress.OutputDataFileName = outputFile;
                resultCompress.EndDateTime = fiConvert;
                result.ResultAppendCompress(resultCompress);
            }
        }

        /// <summary>
        /// JXCの実行単位オブジェクトを伸長実行する機能です。
        /// </summary>
        public void Decompress(ReceiveInformationDa ri, DataSet ds, DataRowView row)
        {
            Logging.DebugBegan();

            string stConvert = string.Empty;
            string fiConvert = string.Empty;
            Boolean hasConverted = false;

            this.EndedNormally = true;

            if(!((string)row[5]).Equals(Privano.Neo.Afp.DataAccess.Resources.Index.MimeTypeOfZip))
            {
                return;
            }

            string inputFile;
            string message = string.Empty;

            inputFile = (string)row[6];

            string neoRoot = Common.GetNeoRoot();
            // Working files live in Temp\Zip under the Neo root. The copy is named after the
            // received file with every dot turned into an underscore, plus .zip: data.xml becomes
            // data_xml.zip.
            string tempDirectoryName = Path.Combine(Path.Combine(neoRoot, "Temp"), "Zip");
            string workFile = Path.GetFileName(inputFile);
            workFile = workFile.Replace(".", "_");
            string inputTempFile = string.Format(
                "{0}\\{1}.zip",
                tempDirectoryName,
                workFile
            );
            string outputTempFile = string.Empty;
            string outputDirectoryName = string.Empty;
            if(!StaticData.RequestedAbort)
            {
                // One millisecond timestamp names both the temporary output under Temp\Zip and the
                // final path under Data\JX, so the two share their last segment.
                outputTempFile = Path.Combine(
                    tempDirectoryName,
                    DateTime.Now.ToString("yyyyMMddHHmmssfff")
                );
                outputDirectoryName = Path.Combine(
                    Path.Combine(
                        Path.Combine(
                            neoRoot,
                            "Data"
                        ),
                        "JX"
                    ),
                    Path.GetFileName(outputTempFile)
                );

                // An abort requested before this block skips it entirely, but the ending progress
                // and real-time messages after End still run, with empty output names.
                StaticData.PutProgress(
                    ProgressMessageIds.Decompressing,
                    new string[]
                    {
                        Parent.Parent.Name,
                        inputFile,
                        outputDirectoryName
                    }
                );
                stConvert = Common.FormatDateTime(Common.StatementsType.Operation, StaticData.Log.OperationDatetime);

                StaticData.GetRealTimeInformation().Preset(
                    Parent.Parent,
                    this,
                    "UNZIP"
                );
                StaticData.GetRealTimeInformation().SetStarted(
                    inputFile,
                    outputTempFile
                );
                StaticData.GetRealTimeInformation().Write();

                try
                {
                    // A leftover copy with the same name is deleted first, because File.Copy
                    // without overwrite throws when the target exists.
                    if(System.IO.File.Exists(inputTempFile))
                    {
                        System.IO.File.Delete(inputTempFile);
                    }
                    System.IO.File.Copy(inputFile, inputTempFile);
                    Logging.Debug("Received file named '" + inputFile + "' has been copied '" + inputTempFile + "'.");
                    Logging.Debug("Is " + inputTempFile + " exists? " + (System.IO.File.Exists(inputTempFile)? "Yes": "No") + ".");
                    doEvents();
                    if(StaticData.RequestedAbort)
                    {
                        goto End;
                    }
                    string assemblyName = string.Format(
                        "{0}\\{1}",
                        Common.GetNeoRoot(),
                        Privano.Neo.Afp.DataAccess.Resources.Index.ZipAssembly
                    );

                    // A missing archive tool is reported and jumps to End before anything starts,
                    // so no result is recorded and ri is not marked suspended; the finally block
                    // still removes the copy.
                    if(!System.IO.File.Exists(assemblyName))
                    {
                        StaticData.PutError(
                            "10000013",
                            new string[]
                            {
                                assemblyName,
                                string.Empty
                            }
                        );
                        this.EndedNormally = false;
                        goto End;
                    }

                    // UnzippingArgumentsFormat receives the output path as {0} and the copy as
                    // {1}, the reverse of the order used for zipping.
                    string arguments = string.Format(
                        Privano.Neo.Afp.DataAccess.Resources.Index.UnzippingArgumentsFormat,
                        outputTempFile,
                        inputTempFile
                    );
                    StaticData.GetProcessStartInfo(
                        assemblyName,
                        arguments
                    );
                    Logging.Debug("Do unzipping.");
                    StaticData.ExecuteProcess();
                    hasConverted = true;

                    while(true) {
                        if(StaticData.RequestedAbort) {
                            break;
                        }
                        else
                        {
                            StaticData.GetProcess().WaitForExit(WATCH_INTERVAL);

                            if(StaticData.GetProcess().HasExited)
                            {
                                break;
                            }
                            else
                            {
                                Boolean isRespond = StaticData.GetProcess().Responding;
                                doEvents();
                            }
                        }
                    }

                    if(StaticData.RequestedAbort)
                    {
                        ReturnCode = (int)ApplicationUnitReturnCodes.HasRequestedAbort;
                    }
                    else
                    {
                        ReturnCode = StaticData.GetProcess().ExitCode;
                    }
                    if(!StaticData.RequestedAbort)
                    {
                        // On exit code 0, any file already at the destination is deleted, the
                        // temporary output is moved there and ri marks the received file as
                        // decompressed. If that fails, the file is marked suspended and the exit
                        // code is reported.
                        if(ReturnCode == 0)
                        {
                            try
                            {
                                if(System.IO.File.Exists(outputDirectoryName))
                                {
                                    System.IO.File.Delete(outputDirectoryName);
                                }
                                System.IO.File.Move(outputTempFile, outputDirectoryName);
                                ri.SetDecompressed(ds,
                                    inputFile,
                                    outputDirectoryName
                                );
                            }
                            catch(Exception)
                            {
                                ri.SetSuspended(
                                    ds,
                                    inputFile
                                );
                                StaticData.PutError(
                                    "20201752",
                                    new string[]
                                    {
                                        Parent.Parent.Name,
                                        Name,
                                        inputTempFile,
                                        ReturnCode.ToString()
                                    }
                                );
                                this.EndedNormally = false;
                            }
                        }
                        else
                        {
                            // A nonzero exit marks the received file suspended and reports the
                            // exit code against the temporary copy.
                            ri.SetSuspended(
                                ds,
                                inputFile
                            );
                            StaticData.PutError(
                                "20201752",
                                new string[]
                                {
                                    Parent.Parent.Name,
                                    Name,
                                    inputTempFile,
                                    ReturnCode.ToString()
                                }
                            );
                            this.EndedNormally = false;
                        }
                    }
                }
                catch(Exception e)
                {
                    // Any other exception sets return code 1, marks the file suspended and reports
                    // the exception message.
                    this.ReturnCode = 1;
                    ri.SetSuspended(
                        ds,
                        inputFile
                    );
                    this.EndedNormally = false;
                    Logging.DebugException(e);
                    message = e.Message;
                    StaticData.PutError(
                        "20201753",
                        new string[]
                        {
                            Parent.Parent.Name,
                            Name,
                            inputFile,
                            message
                        }
                    );
                }
                finally
                {
                    // The finally block removes the temporary copy and any temporary output still
                    // present, whether the unzip succeeded, failed or jumped to End; after a
                    // successful move only the copy is left to delete.
                    if(System.IO.File.Exists(inputTempFile))
                    {
                        System.IO.File.Delete(inputTempFile);
                    }
                    if(System.IO.File.Exists(outputTempFile))
                    {
                        System.IO.File.Delete(outputTempFile);
                    }
                }
            }
// The decompressed progress message and the real-time end run on every path that reached the block
// or jumped here, the abort case included.
End:
            StaticData.PutProgress(
                ProgressMessageIds.Decompressed,
                new string[]
                {
                    Parent.Parent.Name,
                    inputFile,
                    outputDirectoryName
                }
            );
            StaticData.GetRealTimeInformation().SetEnded(
                inputFile,
                outputTempFile,
                this.ReturnCode
            );
            StaticData.GetRealTimeInformation().Write();
            // An abort replaces the return code and skips writing ri. After a normal end, ri is
            // written for this user, and a failed write is reported and marks the unit failed.
            if(StaticData.RequestedAbort)
            {
                this.ReturnCode = (int)ApplicationUnitReturnCodes.HasRequestedAbort;
            }
            else if(this.EndedNormally)
            {
                try
                {
                    ri.Write(ds, User);
                }
                catch(Exception e)
                {
                    StaticData.PutError(
                        "20201585",
                        new string[]
                        {
                            User,
                            e.Message
                        }
                    );
                    this.EndedNormally = false;
                }
                StaticData.PutSuccessOfChild(
                    "20201046",
                    new string[]
                    {
                        Name,
                        User,
                        File
                    }
                );
            }
            else
            {
                StaticData.PutFailureOfChild(
                    "20201047",
                    this.ReturnCode,
                    new string[]
                    {
                        Name,
                        User,
                        File,
                        this.ReturnCode.ToString()
                    }
                );
            }
            // The end time comes from the log's ExecuteDateTime, matching Compress.
            fiConvert = Common.FormatDateTime(Common.StatementsType.Operation, StaticData.Log.ExecuteDateTime);

            // Only a started unzip is recorded, with the Data\JX destination as the output name.
            if(!hasConverted)
            {
                return;
            }

            using(RecentResult result = new RecentResult())
            {
                ResultDeCompress resultCompress = new ResultDeCompress();
                resultCompress.Flow = Parent.Parent.Name;
                resultCompress.StartDateTime = stConvert;
                resultCompress.InputDataFileName = inputFile;
                resultCompress.ExitCode = this.ReturnCode;
                resultCompress.OutputDataFileName = outputDirectoryName;
                resultCompress.EndDateTime = fiConvert;
                result.ResultAppendDeCompress(resultCompress);
            }
        }
    }
}
