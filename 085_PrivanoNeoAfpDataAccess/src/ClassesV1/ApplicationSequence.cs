/*
 * Runs a fixed six-slot chain of application units (forward user program, forward Any, a Jxc or
 * Zgn communication unit, backward Any, Merge, backward user program) and reports progress,
 * per-unit results and the overall flow result through StaticData. CreateApplications or XML
 * deserialization fills Applications, whose indexes match OrderOfApplications. The public Execute
 * overloads reset EndedNormally and ReturnCode to success and then pick one private path: a plain
 * sequence, a Jx or Zt send, a receive with or without merging, or a single-record receive. Units
 * mostly run through executeApplication, which raises ApplicationStarted and ApplicationEnded and
 * logs a child result. The send and receive paths keep ReceiveInformationDa records in the DataSet
 * in step and write them back, and StaticData.RequestedAbort is polled between steps so a cancel
 * request ends the chain as Cancelled.
 */
using Privano.Neo.Afp.DataAccess.Resources;
using System;
using System.Data;
using System.Xml.Serialization;

namespace Privano.Neo.Afp.DataAccess.ClassesV1
{
    /// <summary>
    /// アプリケーションシーケンスのためのクラスです。
    /// </summary> 
    [XmlInclude(typeof(ApplicationUnit))]
    [XmlInclude(typeof(Any))]
    [XmlInclude(typeof(UserProgram))]
    [XmlInclude(typeof(Com))]
    [XmlInclude(typeof(Jxc))]
    [XmlInclude(typeof(Zgn))]
    [XmlInclude(typeof(Merge))]
    [XmlInclude(typeof(UserProgram))]
    [XmlInclude(typeof(BranchAction))]
    public class ApplicationSequence
    {
        protected delegate void AborCallback();
        /// <summary>
        /// "アプリケーションの種類"を表現する列挙子です。
        /// </summary>
        public enum OrderOfApplications
        {
            /// <summary>前捨てユーザープログラム</summary>
            ForwardUserProgram      = 0,
            /// <summary>前捨て汎用アプリケーション</summary>
            ForwardAny              = 1,
            /// <summary>情報交換</summary>
            Jxc                     = 2,
            /// <summary>後捨て汎用アプリケーション</summary>
            BackwardAny             = 3,
            /// <summary>マージ</summary>
            Merge                   = 4,
            /// <summary>後捨てユーザープログラム</summary>
            BackwardUserProgram     = 5,
            // 084 の画面側が使う位置の名前
            First = ForwardUserProgram, Second = ForwardAny, Third = Jxc, Fourth = BackwardAny, Fifth = Merge, Sixth = BackwardUserProgram
        }

        /// <summary>
        /// アプリケーションの数です。
        /// </summary>
        public const int APPLICATIONS_COUNT = 6;

        protected bool _isAborted;
        protected string _inputDataFileName;
        protected string _outputDataFileName;

        /// <summary>
        /// Table handed out by GetApplicationsList; a table returned by an earlier call is cleared
        /// and disposed by the next call, so an old reference must not be reused.
        /// </summary>
        protected System.Data.DataTable _applicationList;

        protected AborCallback _abortCallback;

        /// <summary>
        /// コンストラクタです。
        /// </summary>
        public ApplicationSequence()
        {
            // Applications is not set here; CreateApplications or XML deserialization has to fill
            // it before Execute, RepairValues or the list methods run, because they index it
            // directly.
            _isAborted = false;
            _applicationList = null;
            _abortCallback = null;
            _inputDataFileName = string.Empty;
            _outputDataFileName = string.Empty;
            EndedNormally = false;
            ReturnCode = 0;
            Parent = null;
            // Defaults to the base Com type; CreateApplications, SetApplicationType and
            // RepairValues replace it with a concrete communication unit type.
            CommunicationClassType = typeof(Com);
        }

        /// <summary>
        /// コンストラクタです。
        /// </summary>
        /// <param name="applicationFlow">アプリケーションフロー</param>
        public ApplicationSequence(ApplicationFlow applicationFlow) : this()
        {
            // Runs after the parameterless constructor has reset every field, so the given flow
            // replaces the null Parent set there.
            Parent = applicationFlow;
        }

        /// <summary>
        /// getter
        /// 入力データファイル名を取得します。
        /// setter
        /// 入力データファイル名をセットします。
        /// </summary>
        [XmlElement(Type = typeof(string), IsNullable = true)]
        public string InputDataFileName
        {
            // Serialized as a nullable XML element; RepairValues later trims the value and needs
            // it to be non-null.
            get { return _inputDataFileName; }
            set { _inputDataFileName = value; }
        }

        /// <summary>
        /// getter
        /// 出力データファイル名を取得します。
        /// setter
        /// 出力データファイル名をセットします。
        /// </summary>
        [XmlElement(Type = typeof(string), IsNullable = true)]
        public string OutputDataFileName
        {
            get { return _outputDataFileName; }
            set { _outputDataFileName = value; }
        }

        /// <summary>
        /// getter
        /// アプリケーションの配列を取得します。
        /// setter
        /// アプリケーションの配列をセットします。
        /// </summary>
        [XmlElement(Type = typeof(ApplicationUnit[]))]
        public ApplicationUnit[] Applications { get; set; }

        /// <summary>
        /// getter
        /// 正常に終了したかどうかを取得します。
        /// setter
        /// 正常に終了したかどうかをセットします。
        /// </summary>
        [XmlIgnore]
        public bool EndedNormally { get; protected set; }

        /// <summary>
        /// getter
        /// 戻りコードを取得します。
        /// setter
        /// 戻りコードをセットします。
        /// </summary>
        [XmlIgnore]
        public int ReturnCode { get; protected set; }

        /// <summary>
        /// getter
        /// アプリケーションフローインスタンスを取得します。
        /// setter
        /// アプリケーションフローインスタンスをセットします。
        /// </summary>
        [XmlIgnore]
        public ApplicationFlow Parent { get; set; }

        /// <summary>
        /// getter
        /// 通信手順のタイプを取得します。
        /// setter
        /// 通信手順のタイプをセットします。
        /// </summary>
        [XmlIgnore]
        public Type CommunicationClassType { get; set; }

        /// <summary>
        /// アプリケーションが開始されたときに発生するイベントです。
        /// </summary>
        public event EventHandler<ApplicationEventArgs> ApplicationStarted;

        /// <summary>
        /// アプリケーションが終了したときに発生するイベントです。
        /// </summary>
        public event EventHandler<ApplicationEventArgs> ApplicationEnded;

        /// <summary>
        /// アプリケーションシーケンスが繰り返されたときに発生するイベントを表します。
        /// </summary>
        public event EventHandler<ApplicationFlowEventArgs> ApplicationSequenceRepeated;

        /// <summary>
        /// アプリケーションを実行します。
        /// </summary> 
        /// <param name="app">実行するアプリケーション</param>
        private void executeApplication(ApplicationUnit app)
        {
            // Passes an empty file name, which only reaches the ApplicationStarted and
            // ApplicationEnded event arguments.
            this.executeApplication(app, string.Empty);
        }

        /// <summary>
        /// アプリケーションを実行します。
        /// </summary> 
        /// <param name="app">実行するアプリケーション</param>
        /// <param name="fileName">ファイル名</param>
        private void executeApplication(ApplicationUnit app, string fileName)
        {
            Logging.DebugBegan();
            // The statement starts as the cancelled message and changes to the ended message only
            // when a recognised unit finishes with no abort requested. An unrecognised unit type,
            // or an abort during the run, is therefore reported to ApplicationEnded as cancelled.
            string statement = ProgressMessage.ApplicationCancelled;

            // An inactive unit is skipped entirely: no events, no log entry and no end time. This
            // method does not touch its EndedNormally, but the callers still read that flag
            // afterwards.
            if (app.IsActive)
            {
                string successId   = string.Empty;
                string failureId   = string.Empty;

                // The exact runtime type picks the message ID pair. Because this is a GetType
                // equality test, a subclass of these types matches no branch, leaves both IDs
                // empty and gets no child result logged. Jxc and Zgn share one pair.
                if (app.GetType() == typeof(Any))
                {
                    successId      = "20201034";
                    failureId      = "20201035";
                }
                else if (app.GetType() == typeof(Jxc))
                {
                    successId      = "20201030";
                    failureId      = "20201031";
                }
                else if (app.GetType() == typeof(Zgn))
                {
                    successId      = "20201030";
                    failureId      = "20201031";
                }
                else if (app.GetType() == typeof(Merge))
                {
                    successId      = "20201038";
                    failureId      = "20201039";
                }
                else if (app.GetType() == typeof(UserProgram))
                {
                    successId      = "20201042";
                    failureId      = "20201043";
                }

                // An abort requested before the unit starts skips the whole run, including both
                // events.
                if (!StaticData.RequestedAbort)
                {
                    if (this.ApplicationStarted != null)
                    {
                        this.ApplicationStarted(
						    this, 
                            new ApplicationEventArgs(
								app.Position, 
								app.Name, 
								fileName, 
                                app.ReturnCode,
                                ProgressMessage.ApplicationStarted,
                                app
							)
						);
                    }

				    Logging.Debug(string.Format("アプリケーションの実行 {0}", app.Name));

                    // The unit's EndedNormally and ReturnCode are read right after this call to
                    // choose between the success and the failure log.
                    app.Execute();

                    if (StaticData.RequestedAbort)
                    {
                        statement = ProgressMessage.ApplicationCancelled;
                    }
                    else
                    {

                        // Any, UserProgram and Merge share this branch. Success logs the unit name
                        // with the current output data file name from DataFiles. Failure logs the
                        // unit's return code both as a value and as text.
                        if (successId.Equals("20201034") ||
                            successId.Equals("20201042") ||
                            successId.Equals("20201038"))
                        {
                            statement = ProgressMessage.ApplicationEnded;

                            if (app.EndedNormally)
                            {
                                StaticData.PutSuccessOfChild(
                                    successId,
                                    app.Name,
                                    DataFiles.GetOutputDataFileName()
                                );
                            }
                            else
                            {
                                StaticData.PutFailureOfChild(
                                    failureId,
                                    app.ReturnCode,
                                    app.Name,
                                    app.ReturnCode.ToString()
                                );
                            }
                        }
                        else if (successId.Equals("20201030"))
                        {
                            statement = ProgressMessage.ApplicationEnded;
                           
                            // Only Jxc and Zgn reach this branch, and the cast to Com is what lets
                            // the User and File of either unit be logged.
                            Com com   = (Com) app;

                            if (app.EndedNormally)
                            {
                                StaticData.PutSuccessOfChild(
                                   successId,
                                   app.Name,
                                   com.User,
                                   com.File
                                );
                            }
                            else
                            {
                                StaticData.PutFailureOfChild(
                                    failureId,
                                    app.ReturnCode,
                                    app.Name,
                                    com.User,
                                    com.File,
                                    app.ReturnCode.ToString()
                                );
                            }
                        }
                    }

                    // The end time is formatted for CSV from StaticData.Log.ExecuteDateTime, not
                    // from the current clock. It is written even when an abort happened during the
                    // run, because this block sits outside the abort test above.
                    string endDateTime = Common.FormatDateTime(Common.StatementsType.CSV, StaticData.Log.ExecuteDateTime);

                    // Result records are updated inside a RecentResult scope. Only UserProgram,
                    // Any and Merge units get an end time, and a record that the getter returns as
                    // null is skipped.
                    using (new Privano.Neo.Afp.DataAccess.RecentResult())
                    {
                        if (app.GetType() == typeof(UserProgram))                   // 完了時刻のみを設定する
                        {
                            var prog = ResultExecution.GetUserProgram();
                            if (prog != null)
                            {
                                prog.EndDateTime = endDateTime;
                            }
                        }
                        else if (app.GetType() == typeof(Any))
                        {
                            var any  = ResultExecution.GetAnyTran();
                            if (any != null)
                            {
                                any.EndDateTime = endDateTime;
                            }
                        }
                        else if (app.GetType() == typeof(Merge))
                        {
                            var mrg  = ResultExecution.GetMerge();
                            if (mrg != null)
                            {
                                mrg.EndDateTime = endDateTime;
                            }
                        }
                    }

                    // The ended event carries the statement chosen above and the unit's return
                    // code as it stands after Execute.
                    if (this.ApplicationEnded != null)
                    {
                        this.ApplicationEnded(
						    this,
                            new ApplicationEventArgs(
								app.Position,
                                app.Name, 
                                fileName,
                                app.ReturnCode,
                                statement,
                                app
							)
						);
                    }
                }
            }

            Logging.DebugFinishing();
        }

        /// <summary>
        /// アプリケーションシーケンスを実行します。
        /// </summary>
        protected virtual void executeSequence()
        {
            Logging.DebugBegan();

            // This is the plain path with no ReceiveInformationDa bookkeeping. It reports the flow
            // start with the parent name and this sequence's data file names, then runs every slot
            // in array order.
            StaticData.PutProgress(
                ProgressMessageIds.StartedFlowWithoutTransmitting,
                Parent.Name, InputDataFileName, OutputDataFileName
            );

            // Slots run strictly in Applications order. An inactive slot is skipped inside
            // executeApplication, but its EndedNormally is still read below.
            foreach (ApplicationUnit app in this.Applications)
            {
                executeApplication(app);

                // An abort leaves the loop before the failure check, so ReturnCode and
                // EndedNormally keep their values until the abort branch below sets Cancelled.
                if (StaticData.RequestedAbort)
                {
                    break;
                }

                if (!app.EndedNormally)
                {
                    // The slot position picks the flow return code. Positions 0 and 1 (forward
                    // user program and forward Any) give UserProgramTimeout, positions 3 to 5 give
                    // UnhandledError, and position 2, the communication unit, passes its own
                    // ReturnCode through. For example, a failing Merge at position 4 yields
                    // UnhandledError.
                    if (app.Position < 2)
                    {
                        this.ReturnCode = (int) Common.ReturnCode.UserProgramTimeout;
                    }
                    else if (2 < app.Position)
                    {
                        this.ReturnCode = (int) Common.ReturnCode.UnhandledError;
                    }
                    else
                    {
                        this.ReturnCode = app.ReturnCode;
                    }
                    this.EndedNormally = false;

                    break;
                }
            }

            // The copy runs only if the chain is still normal and not aborted. If the copy fails,
            // the flow becomes UnhandledError before the end reports are written.
            copyLastOutputDatafile();

            StaticData.IsAbortPossible = false;

            // The end progress line is written with ReturnCode before an abort rewrites it to
            // Cancelled below, so on abort this line and the cancel log can show different codes.
            StaticData.PutProgress(
                ProgressMessageIds.EndedFlowWithoutTransmitting,
                Parent.Name, InputDataFileName, OutputDataFileName, ReturnCode.ToString()
            );

            // Exactly one parent result is logged, and cancel takes precedence over success and
            // failure. Success depends on EndedNormally, which Execute set to true before this
            // method ran.
            if (StaticData.RequestedAbort)
            {
                this.ReturnCode = (int) Common.ReturnCode.Cancelled;
                StaticData.PutCancelOfParent(
                   "20201019",
                   StaticData.User,
                   Parent.Name,
                   ReturnCode.ToString()
                );
            }
            else if (this.EndedNormally)
            {
                StaticData.PutSuccessOfParent(
                    "20201004",
                    Parent.Name
                );
            }
            else
            {
                StaticData.PutFailureOfParent(
                    "20201005",
                    ReturnCode,
                    Parent.Name,
                    ReturnCode.ToString()
                );
            }

            Logging.DebugFinishing();
        }

        /// <summary>
        /// 未到達ファイルを登録します。
        /// </summary>
        /// <param name="ri">受信ファイル情報</param>
        /// <param name="ds">受信ファイル情報テーブル</param>
        private bool addUntreatedFile(ReceiveInformationDa ri, DataSet ds, string userName, string fileName, string formatType, string documentType, string compressType)
        {
            // Returns true when the file is parked as untreated, which tells the send paths to
            // stop at once. That needs the stock setting to read "on" in any letter case and at
            // least one send-processing record for the file. Otherwise nothing is changed and
            // false is returned.
            bool rtn = false;
            // 受信データ送信遅延有効がonかつ順番受信中ファイルに存在する場合
            if (StaticData.IsStockUntreatedFile.ToLower().Equals("on")
                && 0 < ri.CountSendProcessing(ds, fileName))
            {
                // 情報交換"受信無"の戻りコード
                this.ReturnCode = 5;
                // ReturnCode is set before the parent failure log below, which passes it both as a
                // value and as text.
                this.EndedNormally = false;

                // 未到達ファイルに「利用者名・ファイル名・情報交換の受信時のフォーマット種別（文字・バイナリ）
                // ・情報交換の受信時の書類種別（情報通知書・委託者情報等）・情報交換の受信時の圧縮形式（有り・無し）
                // ・情報交換の受信時の入力データファイル名・メッセージ識別子」にレコードを作成し、未到達状態にセットする。
                ri.addUntreated(ds, userName, fileName, formatType, documentType, compressType, DataFiles.GetInputDataFileName(), StaticData.MessageId);
                // The failure is logged before the write, so a failed write keeps this entry and
                // only adds an error entry after it.
                StaticData.PutFailureOfParent(
                    "20201008",
                    this.ReturnCode,
                    StaticData.ApplicationFlowName,
                    DataFiles.GetInputDataFileName(),
                    Parent.Name,
                    ReturnCode.ToString()
                );
                // A write failure is logged but not rethrown, and the method still returns true,
                // so the caller stops either way.
                try
                {
                    ri.Write(ds, userName);
                }
                catch (Exception expt)
                {

                    StaticData.PutError(
                    "20201567",
                    userName, expt.Message
                    );
                }
                rtn = true;
            }
            return rtn;
        }

        /// <summary>
        /// 情報交換処理を実行（送信処理）します。(Jx用)
        /// </summary>
        /// <param name="ri">受信ファイル情報</param>
        /// <param name="ds">受信ファイル情報テーブル</param>
        private void executeJxSending(ReceiveInformationDa ri, System.Data.DataSet ds)
        {
            // Sends one file over Jx in three phases, each gated by ReceiveInformationDa records
            // keyed by the file name and StaticData.MessageId. Preparation (forward user program,
            // forward Any, compression) runs only when the file has neither a ready nor a sent
            // record. Transmission runs only while there is no sent record. The backward user
            // program runs only when everything before it succeeded. A repeated run therefore
            // skips finished phases: a file with a ready record is resent without being prepared
            // again, and a file with a sent record goes straight to the backward user program.
            Logging.DebugBegan();

            StaticData.PutProgress(
            ProgressMessageIds.StartedFlowWithTransmitting,
                Parent.User, Parent.File, Parent.Name, InputDataFileName, OutputDataFileName
            );

            // The communication slot is cast to Jxc, so this path needs a Jxc there; any other
            // unit type makes the cast throw.
            Jxc jxc = (Jxc) this.Applications[(int)OrderOfApplications.Jxc];
            // Set before both Compress and the communication run below, which act on this same
            // unit.
            jxc.SendOrReceive = "Send";

            int i = 0;
            string formatType = "";
            string documentType = "";
            string compressType = "";
            // Only the first row of the file query is read, and an empty result throws here before
            // any record is touched. The three values are kept for any ready record created later
            // in this method.
            using (DataView fileQueryResult = StaticData.GetFile(jxc.User, jxc.File))
            {
                // 受信文書ファイル情報管理テーブルの各属性に、フォーマットの種別、書類の種類、圧縮形式をセットする。
                formatType = fileQueryResult[0]["JXC_FormatType"].ToString();
                documentType = fileQueryResult[0]["JXC_DocumentType"].ToString();
                compressType = fileQueryResult[0]["JXCSend_CompressType"].ToString();
            }
            // Returning here skips the end progress and parent result reports below;
            // addUntreatedFile has already logged its own parent failure.
            if(addUntreatedFile(ri, ds, jxc.User, jxc.File, formatType,documentType,compressType))
                return;

            // Preparation runs only for a file with no ready and no sent record, that is, one not
            // yet prepared by an earlier run.
            if (0 >= ri.CountReady(ds, jxc.File, StaticData.MessageId) &&
                0 >= ri.CountSent (ds, jxc.File, StaticData.MessageId))
            {
                //
                // ユーザープログラムを実行する。
                //
                i = (int) OrderOfApplications.ForwardUserProgram;
                // Each preparation step checks for an abort first and then the unit's own
                // EndedNormally. A failure in any of these steps, compression included, sets
                // UserProgramTimeout.
                executeApplication(this.Applications[i]);
                if (!StaticData.RequestedAbort)
                {
                    if (!this.Applications[i].EndedNormally)
                    {
                        this.ReturnCode = (int) Common.ReturnCode.UserProgramTimeout;
                        this.EndedNormally = false;
                    }
                    else
                    {
                        //
                        // 汎用アプリケーションを実行する。
                        //
                        i = (int) OrderOfApplications.ForwardAny;
                        executeApplication(this.Applications[i]);
                        if (!StaticData.RequestedAbort)
                        {
                            if (!this.Applications[i].EndedNormally)
                            {
                                this.ReturnCode = (int) Common.ReturnCode.UserProgramTimeout;
                                this.EndedNormally = false;
                            }
                            else
                            {
                                //
                                // 圧縮を実行する。
                                //
                                if (!StaticData.RequestedAbort)
                                {
                                    i = (int) OrderOfApplications.Jxc;

                                    // Compression is called on the unit directly rather than
                                    // through executeApplication, so it raises no events and logs
                                    // no child result. Its outcome is read from the same
                                    // EndedNormally flag via slot i.
                                    jxc.Compress();
                                    if (!StaticData.RequestedAbort && !this.Applications[i].EndedNormally)
                                    {
                                        this.ReturnCode = (int) Common.ReturnCode.UserProgramTimeout;
                                        this.EndedNormally = false;
                                    }
                                }
                            }
                        }
                    }
                }
            }

            // Transmission needs a normal, unaborted state and no sent record. After a fresh
            // preparation the ready count is 0 and the input file stays as prepared. On a run that
            // finds a ready record, the input file is switched to that record's decompressed data
            // file name.
            if (!StaticData.RequestedAbort && this.EndedNormally
                && 0 >= ri.CountSent(ds, jxc.File, StaticData.MessageId))
            {
                //
                // Jx受信・送信用の情報交換（PC間通信を実施）を実行する。
                //
                if (0 < ri.CountReady(ds, jxc.File, StaticData.MessageId))
                {
                    using (DataView tmpDataView = ri.GetReady(ds, jxc.File, StaticData.MessageId))
                    {
                        DataFiles.SetInputDataFileName(
                            tmpDataView[0][ReceiveInformationDa.Columns.DecompressedDataFileName.ToString()].ToString()
                        );
                    }
                }
                i = (int) OrderOfApplications.Jxc;
                // The Jxc unit runs through executeApplication, so it gets events and a child
                // result under the shared communication message IDs.
                executeApplication(this.Applications[i]);

                if (!StaticData.RequestedAbort)
                {
                    // On success a ready record is created if the file lacks one, using the values
                    // read at the start and the current output data file. The record is then
                    // marked sent and written.
                    if (jxc.EndedNormally)
                    {
                        // 未到達ファイルを作成していない場合は、レコードを作成し、未到達状態にセットする。
                        if (ri.CountReady(ds, jxc.File, StaticData.MessageId) == 0)
                        {
                            ri.SetReady(ds, jxc.User, jxc.File,
                              formatType,documentType,compressType,
                              DataFiles.GetOutputDataFileName(), StaticData.MessageId
                            );
                        }

                        // 情報交換の送信実行・送信初期化完了のため、未送信情報交換ファイルに送信初期化済であることを示す「0」をセットする。
                        ri.SetSent(ds, jxc.File, StaticData.MessageId);

                        ri.Write(ds, jxc.User);
                    }
                    else
                    {
                        // ReadOutRetryOverFileNotFound only makes sure a ready record exists, so a
                        // later run can retry transmission without preparing again. That record is
                        // stored by the Write near the end of the method.
                        if (jxc.ReturnCode == (int)Common.ReturnCode.ReadOutRetryOverFileNotFound)
                        {
                            // 未送信情報交換ファイルを作成していない場合は、レコードを作成し、未送信状態にセットする。
                            if (ri.CountReady(ds, jxc.File, StaticData.MessageId) == 0)
                            {
                                //ここでレコードを作成する(ready状態)
                                ri.SetReady(ds, jxc.User, jxc.File,
                                    formatType, documentType, compressType,
                                    DataFiles.GetOutputDataFileName(),
                                    StaticData.MessageId
                                );
                            }
                        }
                        else if (jxc.ReturnCode == (int)Common.ReturnCode.ErrorWithDetailOfPCCommunication)
                        {

                            // 未送信情報交換ファイルを作成していない場合は、レコードを作成し、未送信状態にセットする。
                            if (ri.CountReady(ds, jxc.File, StaticData.MessageId) == 0)
                            {
                                // ここでレコードを作成する(ready状態)
                                ri.SetReady(ds, jxc.User, jxc.File,
                                  formatType, documentType, compressType,
                                  DataFiles.GetOutputDataFileName(), StaticData.MessageId
                                );
                            }
                            // With ErrorWithDetailOfPCCommunication the file is also marked sent,
                            // so a later run skips both preparation and transmission.
                            ri.SetSent(ds, jxc.File, StaticData.MessageId);
                            try
                            {
                                ri.Write(ds, jxc.User);
                            }
                            catch (Exception expt)
                            {
                                StaticData.PutError(
                                "20201585",
                                StaticData.User, expt.Message
                                );
                                this.EndedNormally = false;
                                // The jump skips the two assignments below, so ReturnCode keeps
                                // the value it had before transmission while EndedNormally is
                                // false.
                                goto afterWrite;
                            }
                        }
                        // Every transmission failure that does not jump lands here. The flow takes
                        // the Jxc unit's return code, because i still points at the communication
                        // slot.
                        this.ReturnCode = this.Applications[i].ReturnCode;
                        this.EndedNormally = false;
                    }
                }
            }
            // ReadyからSendに修正するためのGoto文
            afterWrite:

            if (this.EndedNormally && !StaticData.RequestedAbort)
            {
                //
                // ユーザープログラムを実行する。(後捨て)
                //
                i = (int) OrderOfApplications.BackwardUserProgram;
                // The backward user program runs after a successful transmission, or when a sent
                // record made transmission unnecessary. If it fails, the flow gets UnhandledError;
                // if it succeeds, the file's processed records are removed.
                executeApplication(this.Applications[i]);

                if (!StaticData.RequestedAbort)
                {
                    if (!this.Applications[i].EndedNormally)
                    {
                        this.ReturnCode = (int) Common.ReturnCode.UnhandledError;
                        this.EndedNormally = false;
                    }
                    else
                    {
                        // 残骸を削除する。
                        ri.RemoveProcessed(ds, jxc.File);
                    }
                }
            }

            // copyLastOutputDatafile checks EndedNormally itself, so on every failure path above
            // it does nothing.
            copyLastOutputDatafile();

            try
            {
                // This Write runs on every outcome. It stores the ready records created after a
                // ReadOutRetryOverFileNotFound failure and the removal done after the backward
                // user program. A failure here marks the flow not normal without changing
                // ReturnCode.
                ri.Write(ds, jxc.User);
            }
            catch (Exception expt)
            {
                StaticData.PutError(
                    "20201585",
                    StaticData.User, expt.Message
                );
                this.EndedNormally = false;
            }

            StaticData.IsAbortPossible = false;

            // As in executeSequence, the progress line shows ReturnCode before an abort rewrites
            // it to Cancelled.
            StaticData.PutProgress(
                ProgressMessageIds.EndedFlowWithTransmitting,
                Parent.User, Parent.File, Parent.Name, 
                InputDataFileName, OutputDataFileName, 
                ReturnCode.ToString()
            );

            if (StaticData.RequestedAbort)
            {
                this.ReturnCode = (int) Common.ReturnCode.Cancelled;
                StaticData.PutCancelOfParent(
                    "20201019",
                    StaticData.User, 
                    Parent.Name, 
                    ReturnCode.ToString()
                );
            }
            else if (this.EndedNormally)
            {
                // Success and failure are logged with the parent's user, file and name, whereas
                // executeSequence logs only the flow name.
                StaticData.PutSuccessOfParent(
                    "20201000",
                    Parent.User, Parent.File, Parent.Name
                );
            }
            else
            {
                StaticData.PutFailureOfParent(
                    "20201001",
                    ReturnCode,
                    Parent.User, Parent.File, Parent.Name, ReturnCode.ToString()
                );
            }

            Logging.DebugFinishing();
        }

        /// <summary>
        /// 情報交換処理を実行（送信処理）します。(Zt用)
        /// </summary>
        /// <param name="ri">受信ファイル情報</param>
        /// <param name="ds">受信ファイル情報テーブル</param>
        private void executeZtSending(ReceiveInformationDa ri, System.Data.DataSet ds)
        {
            // Runs the same three-phase flow as executeJxSending for Zt, with two differences.
            // There is no compression step. The values stored on a ready record come from the
            // ZenginFileName setting element and StaticData.CycleNo instead of a file query, with
            // an empty compression type.
            Logging.DebugBegan();

            StaticData.PutProgress(
				ProgressMessageIds.StartedFlowWithTransmitting,
                Parent.User, Parent.File, Parent.Name, InputDataFileName, OutputDataFileName
            );

            // The communication slot is cast to Zgn; the member named Jxc only gives its position,
            // 2.
            var zgn = (Zgn) this.Applications[(int) OrderOfApplications.Jxc];
            var i   = 0;

            // Element(...).Value throws if the setting has no ZenginFileName element, before any
            // record or unit is touched.
            string formatType = StaticData.FileSetting.Element("ZenginFileName").Value;
            string documentType = StaticData.CycleNo.ToString();
            string compressType = string.Empty;

            // As in the Jx path, an untreated file ends the method here without the end reports
            // below.
            if (addUntreatedFile(ri, ds, zgn.User, zgn.File, formatType, documentType, compressType))
                return;

            if (0 >= ri.CountReady(ds, zgn.File, StaticData.MessageId) && 
                0 >= ri.CountSent (ds, zgn.File, StaticData.MessageId))
            {
                //
                // ユーザープログラムを実行する。
                //
                i = (int) OrderOfApplications.ForwardUserProgram;
                executeApplication(this.Applications[i]);
                if (!StaticData.RequestedAbort)
                {
                    if (!this.Applications[i].EndedNormally)
                    {
                        this.ReturnCode = (int) Common.ReturnCode.UserProgramTimeout;
                        this.EndedNormally = false;
                    }
                    else
                    {
                        //
                        // 汎用アプリケーションを実行する。
                        //
                        i = (int) OrderOfApplications.ForwardAny;
                        executeApplication(this.Applications[i]);
                        if (!StaticData.RequestedAbort)
                        {
                            if (!this.Applications[i].EndedNormally)
                            {
                                this.ReturnCode = (int) Common.ReturnCode.UserProgramTimeout;
                                this.EndedNormally = false;
                            }
                            else
                            {
                                // Zt送信の前ですでに圧縮済み
                                if (!StaticData.RequestedAbort)
                                {
                                    // This only moves i to slot 2; no unit runs in this branch.
                                    i = (int) OrderOfApplications.Jxc;
                                }
                            }
                        }
                    }
                }
            }

            // From here on the logic follows executeJxSending: conditional resend from a ready
            // record, state marks after transmission, the goto on a failed write, and the final
            // Write on every outcome.
            if (!StaticData.RequestedAbort && this.EndedNormally
                && 0 >= ri.CountSent(ds, zgn.File, StaticData.MessageId))
            {
                //
                // Jx受信・送信用の情報交換（PC間通信を実施）を実行する。
                //
                if (0 < ri.CountReady(ds, zgn.File, StaticData.MessageId))
                {
                    using (DataView tmpDataView = ri.GetReady(ds, zgn.File, StaticData.MessageId))
                    {
                        DataFiles.SetInputDataFileName(
                            tmpDataView[0][ReceiveInformationDa.Columns.DecompressedDataFileName.ToString()].ToString()
                        );
                    }
                }
                i = (int) OrderOfApplications.Jxc;
                executeApplication(this.Applications[i]);

                if (!StaticData.RequestedAbort)
                {
                    if (zgn.EndedNormally)
                    {
                        // 未到達ファイルを作成していない場合は、レコードを作成し、未到達状態にセットする。
                        if (ri.CountReady(ds, zgn.File, StaticData.MessageId) == 0)
                        {
                            ri.SetReady(ds, zgn.User, zgn.File,
                              formatType, documentType, compressType,
                              DataFiles.GetOutputDataFileName(), StaticData.MessageId
                            );
                        }
                        // 送信実行・送信初期化完了を示す「0」をセットする 
                        ri.SetSent(ds, zgn.File, StaticData.MessageId);

                        ri.Write(ds, zgn.User);
                    }
                    else
                    {
                        // These failure codes get the same handling as in the Jx path: a ready
                        // record for a retry, and additionally a sent mark for the
                        // communication-detail error.
                        if (zgn.ReturnCode == (int)Common.ReturnCode.ReadOutRetryOverFileNotFound)
                        {
                            // 未到達ファイルを作成していない場合は、レコードを作成し、未到達状態にセットする。
                            if (ri.CountReady(ds, zgn.File, StaticData.MessageId) == 0)
                            {
                                ri.SetReady(ds, zgn.User, zgn.File,
                                  formatType, documentType, compressType,
                                  DataFiles.GetOutputDataFileName(), StaticData.MessageId
                                );
                            }
                        }
                        else if (zgn.ReturnCode == (int)Common.ReturnCode.ErrorWithDetailOfPCCommunication)
                        {
                            if (ri.CountReady(ds, zgn.File, StaticData.MessageId) == 0)
                            {
                                ri.SetReady(ds, zgn.User, zgn.File,
                                  formatType, documentType, compressType,
                                  DataFiles.GetOutputDataFileName(), StaticData.MessageId
                                );
                            }
                            ri.SetSent(ds, zgn.File, StaticData.MessageId);
                            try
                            {
                                ri.Write(ds, zgn.User);
                            }
                            catch (Exception expt)
                            {
                                StaticData.PutError(
                                "20201585",
                                 StaticData.User, expt.Message
                                 );
                                this.EndedNormally = false;
                                goto afterWrite;
                            }
                        }
                        // i always points at the communication slot here, because it was set just
                        // before transmission.
                        this.ReturnCode = this.Applications[i].ReturnCode;
                        this.EndedNormally = false;
                    }
                }
            }
            // ReadyからSendに修正するためのGoto文
            afterWrite:

            if (this.EndedNormally && !StaticData.RequestedAbort)
            {
                //
                // ユーザープログラムを実行する。(後捨て)
                //
                i = (int) OrderOfApplications.BackwardUserProgram;
                // Runs only while the flow is normal and not aborted. If it succeeds, the file's
                // processed records are removed; if it fails, the flow gets UnhandledError.
                executeApplication(this.Applications[i]);

                if (!StaticData.RequestedAbort)
                {
                    if (!this.Applications[i].EndedNormally)
                    {
                        this.ReturnCode = (int) Common.ReturnCode.UnhandledError;
                        this.EndedNormally = false;
                    }
                    else
                    {
                        // 残骸を削除する。
                        ri.RemoveProcessed(ds, zgn.File);
                    }
                }
            }

            copyLastOutputDatafile();

            try
            {
                // This Write runs on every outcome and stores whatever ready, sent or removed
                // state the steps above left in the DataSet.
                ri.Write(ds, zgn.User);
            }
            catch (Exception expt)
            {
                StaticData.PutError(
                    "20201585", 
                    StaticData.User, expt.Message
                );
                this.EndedNormally = false;
            }

            StaticData.IsAbortPossible = false;

			StaticData.PutProgress(
                ProgressMessageIds.EndedFlowWithTransmitting,
                Parent.User, Parent.File, Parent.Name, 
                InputDataFileName, OutputDataFileName, 
                ReturnCode.ToString()
                );

            if (StaticData.RequestedAbort)
            {
                this.ReturnCode = (int) Common.ReturnCode.Cancelled;
                StaticData.PutCancelOfParent(
                    "20201019", 
                    StaticData.User, 
                    Parent.Name,
                    ReturnCode.ToString()
					);
            }
            else if (this.EndedNormally)
            {
                StaticData.PutSuccessOfParent(
                    "20201000",
                    Parent.User, Parent.File, Parent.Name
                );
            }
            else
            {
                StaticData.PutFailureOfParent(
                    "20201001",
                    ReturnCode,
                    Parent.User, Parent.File, Parent.Name, ReturnCode.ToString()
                );
            }

            Logging.DebugFinishing();
        }

        /// <summary>
        /// 情報交換処理を実行（受信前）します。(共用)
        /// </summary>
        /// <param name="ri">受信ファイル情報</param>
        /// <param name="ds">受信ファイル情報テーブル</param>
        /// <param name="com">情報交換の実体</param>
        private void executeForwardReceiving(ReceiveInformationDa ri, DataSet ds, Com com)
        {
            // Shared first half of every receiving path. When no suspended record exists for
            // StaticData.Files, it runs the forward user program, calls Preexecute on the
            // communication unit, runs that unit and rereads the records. When it runs nothing,
            // EndedNormally stays true, so callers go on to handle the processing records already
            // present. The forward Any slot is not run on receive.
            Logging.DebugBegan();

            // The matching end progress message is written by executeBackwardReceiving.
            StaticData.PutProgress(
				ProgressMessageIds.StartedFlowWithTransmitting, 
                Parent.User, Parent.File, Parent.Name, InputDataFileName, OutputDataFileName
            );

            // Any suspended record skips the fetch completely, but EndedNormally stays true, so
            // the caller still works through existing processing records.
            if (!StaticData.RequestedAbort && 0 >= ri.CountSuspending(ds, StaticData.Files))
            {
                //
                // ユーザープログラムを実行する。
                //
                int i = (int) OrderOfApplications.ForwardUserProgram;
                executeApplication(this.Applications[i]);

                if (!StaticData.RequestedAbort)
                {
                    if (!this.Applications[i].EndedNormally)
                    {
                        this.ReturnCode = (int) Common.ReturnCode.UserProgramTimeout;
                        this.EndedNormally = false;
                    }
                    else
                    {
                        // 情報交換実行前の処理
                        com.Preexecute(ri, ds);

                        //
                        // 情報交換（PC間通信）を実行する。
                        //
                        i = (int) OrderOfApplications.Jxc;
                        // The communication unit runs only after the forward user program
                        // succeeded and Preexecute has been called with the same records and
                        // DataSet. If it fails, its own return code becomes the flow's.
                        executeApplication(this.Applications[i]);

                        if (!StaticData.RequestedAbort)
                        {
                            if (!com.EndedNormally)
                            {
                                this.ReturnCode = com.ReturnCode;
                                this.EndedNormally = false;
                            }
                            else
                            {
                                // On success the records are reread for the unit's user before the
                                // caller counts the processing records.
                                ri.Reread(ds, com.User);
                            }
                        }
                    }
                }
            }

            Logging.DebugFinishing();
        }

        /// <summary>
        /// 情報交換処理を実行（受信後）します。(共用)
        /// </summary>
        /// <param name="ri">受信ファイル情報</param>
        /// <param name="ds">受信ファイル情報テーブル</param>
        /// <param name="com">情報交換の実体</param>
        private void executeBackwardReceiving(ReceiveInformationDa ri, DataSet ds, Com com)
        {
            // Shared second half of every receiving path. It either copies the output or writes
            // the records, turns the no-file case into success when the communication unit allows
            // it, and writes the end progress and exactly one parent result.
            Logging.DebugBegan();

            // On success only the output copy runs, because the receiving loops write records as
            // they go; the Write below runs only after a failure.
            if (this.EndedNormally)
            {
                copyLastOutputDatafile();
            }
            else
            {
                // A receive that found no processing records arrives here as
                // NormalTerminationWithUntreated. When the communication slot's NoReceiveFileType
                // is set, this becomes normal termination. For example, zero received files with
                // NoReceiveFileType true ends as NormalTermination with a success log, but without
                // an output copy, because the copy branch has already been passed.
                if (this.ReturnCode == (int) Common.ReturnCode.NormalTerminationWithUntreated 
                    && ((Com) (this.Applications[(int) OrderOfApplications.Jxc])).NoReceiveFileType)
                {
                    this.ReturnCode    = (int) Common.ReturnCode.NormalTermination;
                    this.EndedNormally = true;
                }

                try
                {
                    // A write failure overrides any earlier result, including the conversion just
                    // above, with UnhandledError.
                    ri.Write(ds, com.User);
                }
                catch (Exception expt)
                {
                    this.ReturnCode    = (int) Common.ReturnCode.UnhandledError;
                    this.EndedNormally = false;

                    StaticData.PutError(
                        "20201585",
                        StaticData.User, expt.Message
                    );
                }
            }

            StaticData.IsAbortPossible = false;

            StaticData.PutProgress(
                ProgressMessageIds.EndedFlowWithTransmitting,
                Parent.User, Parent.File, Parent.Name, 
                InputDataFileName, OutputDataFileName, 
                ReturnCode.ToString()
                );

            // Cancel is checked last, so an abort overrides both the conversion and the write
            // result above.
            if (StaticData.RequestedAbort)
            {
                this.ReturnCode = (int) Common.ReturnCode.Cancelled;
                StaticData.PutCancelOfParent(
                   "20201019", 
                   StaticData.User, 
                   Parent.Name,
                   ReturnCode.ToString()
                );
            }
            else if (this.EndedNormally)
            {
                StaticData.PutSuccessOfParent(
                    "20201000", 
                    Parent.User, Parent.File, Parent.Name
                );
            }
            else
            {
                StaticData.PutFailureOfParent(
                   "20201001", 
                   ReturnCode,
                   Parent.User, Parent.File, Parent.Name, ReturnCode.ToString()
                );
            }

            Logging.DebugFinishing();
        }

        /// <summary>
        /// 情報交換処理を実行（受信）します。(Jx用)
        /// </summary>
        /// <param name="ri">受信ファイル情報</param>
        /// <param name="ds">受信ファイル情報テーブル</param>
        private void executeJxReceivingWithoutMerging(ReceiveInformationDa ri, DataSet ds)
        {
            // Receives over Jx, then handles each processing record in turn: decompress, backward
            // Any, transferred mark, backward user program, processed mark, with a write after
            // each mark. The first failure or abort stops the loop, and a unit failure also
            // suspends the current file. executeBackwardReceiving always runs afterwards to report
            // the result.
            Logging.DebugBegan();

            Jxc com = (Jxc) this.Applications[(int) OrderOfApplications.Jxc];
            // Set before executeForwardReceiving runs this unit.
            com.SendOrReceive = "Receive";

            executeForwardReceiving(ri, ds, com);

            if (!StaticData.RequestedAbort && this.EndedNormally)
            {
                // A successful receive with no processing record is recorded as
                // NormalTerminationWithUntreated, which executeBackwardReceiving may turn into
                // normal termination.
                if (ri.CountProcessing(ds, com.File) <= 0)
                {
                    this.ReturnCode = (int) Common.ReturnCode.NormalTerminationWithUntreated;
                    this.EndedNormally = false;
                }
                else
                {
                    // Typed references to the backward slots let their EndedNormally be read after
                    // executeApplication, which takes them as ApplicationUnit.
                    Any aCom         = (Any) (this.Applications[(int) OrderOfApplications.BackwardAny]);
                    UserProgram user = (UserProgram) (this.Applications[(int) OrderOfApplications.BackwardUserProgram]);

                    string fileName;

                    using (DataView files = ri.GetProcessing(ds, com.File))
                    {
                        foreach (DataRowView row in files)
                        {
                            if (StaticData.RequestedAbort)
                            {
                                break;
                            }

                            // Raised once per record, before any work on it, with position 3, the
                            // backward Any slot.
                            if (this.ApplicationSequenceRepeated != null)
                            {
                                this.ApplicationSequenceRepeated(
                                    this,
                                    new ApplicationFlowEventArgs(
										Parent.Name, 
										ReturnCode, 
										(int) OrderOfApplications.BackwardAny
									)
                                );
                            }

                            // This receive data file name keys the events, the suspension and the
                            // transferred and processed marks for this record.
                            fileName = (string) row[(int)ReceiveInformationDa.Columns.ReceiveDataFileName];

                            // Any, UserProgram実行直後に、その実行結果を保持する
                            ReceiveInformation.ClearItemsAfterReceiving(row);
                            // The real-time information is preset with the parent, the
                            // communication unit and this file before any unit runs for the
                            // record.
                            StaticData.GetRealTimeInformation().Preset(
                                Parent, 
                                com, 
                                string.Empty, 
                                fileName
                            );

                            // Decompression goes through the unit directly, without events or a
                            // child result. A failure ends the loop with UnhandledError but does
                            // not suspend the file.
                            com.Decompress(ri, ds, row);

                            if (StaticData.RequestedAbort)
                            {
                                break;
                            }

                            if (!com.EndedNormally)
                            {
                                this.ReturnCode = (int) Common.ReturnCode.UnhandledError;
                                this.EndedNormally = false;

                                break;
                            }

                            // The input data file is set from the row after decompression and
                            // before backward Any runs.
                            DataFiles.SetInputDataFileName(row);
                            executeApplication(
                                this.Applications[(int) OrderOfApplications.BackwardAny], 
                                fileName
                            );

                            if (StaticData.RequestedAbort)
                            {
                                break;
                            }

                            // A failed backward Any suspends this file by name and stops the loop
                            // with UnhandledError.
                            if (!aCom.EndedNormally)
                            {
                                ri.SetSuspended(ds, fileName);
                                this.ReturnCode = (int) Common.ReturnCode.UnhandledError;
                                this.EndedNormally = false;

                                break;
                            }

                            // The transferred mark, with the current input data file name, is
                            // stored only for an active backward Any. With an inactive Any the
                            // record goes straight to the user program. A failed write stops the
                            // loop without changing ReturnCode.
                            if (this.Applications[(int) OrderOfApplications.BackwardAny].IsActive)
                            {
                                ri.SetTransferred(ds, fileName, DataFiles.GetInputDataFileName());
                                try 
                                {  ri.Write(ds, com.User); }
                                catch(Exception expt)
                                {
                                    StaticData.PutError( 
                                        "20201585", 
                                        StaticData.User, expt.Message
                                    );
                                    this.EndedNormally = false;

                                    break;
                                }
                            }

                            // Runs the backward user program for this one record; if it fails, the
                            // file is suspended and the loop stops with UnhandledError.
                            executeApplication(
                                this.Applications[(int) OrderOfApplications.BackwardUserProgram], 
                                fileName
                            );

                            if (StaticData.RequestedAbort)
                            {
                                break;
                            }

                            if (!user.EndedNormally)
                            {
                                ri.SetSuspended(ds, fileName);
                                this.ReturnCode = (int) Common.ReturnCode.UnhandledError;
                                this.EndedNormally = false;

                                break;
                            }

                            // A fully handled record is marked processed and written before the
                            // next row is taken; a failed write stops the loop without changing
                            // ReturnCode.
                            ri.SetProcessed(ds, fileName);
                            try 
                            {  ri.Write(ds, com.User); }
                            catch(Exception expt)
                            {
                                StaticData.PutError( 
                                    "20201585",
                                    StaticData.User, expt.Message
                                );
                                this.EndedNormally = false;

                                break;
                            }
                        }
                    }
                }
            }

            // Runs on every outcome of the loop, including an abort, so the end reports are always
            // written.
            executeBackwardReceiving(ri, ds, com);

            Logging.DebugFinishing();
        }

        /// <summary>
        /// 情報交換処理を実行（受信）します。(Zt用)
        /// </summary>
        /// <param name="ri">受信ファイル情報</param>
        /// <param name="ds">受信ファイル情報テーブル</param>
        private void executeZtReceivingWithoutMerging(ReceiveInformationDa ri, DataSet ds)
        {
            // Zt counterpart of executeJxReceivingWithoutMerging, with a Zgn unit in the
            // communication slot and no decompression step. Processing records go through backward
            // Any and the backward user program with the same suspended, transferred and processed
            // marks and writes.
            Logging.DebugBegan();

            // The communication slot is cast to Zgn, so this path needs a Zgn unit there.
            Zgn zgn = (Zgn) this.Applications[(int) OrderOfApplications.Jxc];
            zgn.SendOrReceive = "Receive";

			executeForwardReceiving(ri, ds, zgn);

			if (!StaticData.RequestedAbort && this.EndedNormally)
			{
				if (ri.CountProcessing(ds, zgn.File) <= 0)
				{
					this.ReturnCode = (int) Common.ReturnCode.NormalTerminationWithUntreated;
					this.EndedNormally = false;
				}
				else
				{
                    Any aZgn         = (Any) (this.Applications[(int) OrderOfApplications.BackwardAny]);
                    UserProgram user = (UserProgram) (this.Applications[(int) OrderOfApplications.BackwardUserProgram]);

                    string fileName;

				    using (DataView files = ri.GetProcessing(ds, zgn.File))
				    {
                        foreach (DataRowView row in files)
                        {
                            if (StaticData.RequestedAbort)
                            {
                                break;
                            }

                            if (this.ApplicationSequenceRepeated != null)
                            {
                                this.ApplicationSequenceRepeated(
                                    this,
                                    new ApplicationFlowEventArgs(
                                        Parent.Name,
                                        ReturnCode,
                                        (int) OrderOfApplications.BackwardAny
                                    )
                                );
                            }

                            fileName = (string) row[(int)ReceiveInformationDa.Columns.ReceiveDataFileName];

                            // Any, UserProgram 実行直後に、その実行結果を保持する
                            ReceiveInformation.ClearItemsAfterReceiving(row);
                            StaticData.GetRealTimeInformation().Preset(
                                Parent,
                                zgn,
                                string.Empty,
                                fileName
                            );

                            // With no decompression step, the input data file is taken from the
                            // row directly.
                            DataFiles.SetInputDataFileName(row);
                            executeApplication(
                                this.Applications[(int) OrderOfApplications.BackwardAny], 
                                fileName
                            );

                            if (StaticData.RequestedAbort)
                            {
                                break;
                            }

                            // A failed backward Any suspends the file by name and stops the loop
                            // with UnhandledError.
                            if (!aZgn.EndedNormally)
                            {
                                ri.SetSuspended(ds, fileName);
                                this.ReturnCode = (int) Common.ReturnCode.UnhandledError;
                                this.EndedNormally = false;

                                break;
                            }

                            if (this.Applications[(int) OrderOfApplications.BackwardAny].IsActive)
                            {
                                ri.SetTransferred(ds, fileName, DataFiles.GetInputDataFileName());
                                try 
                                {  ri.Write(ds, zgn.User); }
                                catch(Exception expt)
                                {
                                    StaticData.PutError( 
                                        "20201585", 
                                        StaticData.User, expt.Message
                                    );
                                    this.EndedNormally = false;

                                    break;
                                }
                            }

                            executeApplication(
                                this.Applications[(int) OrderOfApplications.BackwardUserProgram], 
                                fileName
                            );

                            if (StaticData.RequestedAbort)
                            {
                                break;
                            }

                            if (!user.EndedNormally)
                            {
                                // A failed backward user program suspends the file and stops the
                                // loop with UnhandledError.
                                ri.SetSuspended(ds, fileName);
                                this.ReturnCode = (int) Common.ReturnCode.UnhandledError;
                                this.EndedNormally = false;

                                break;
                            }

                            ri.SetProcessed(ds, fileName);
                            try 
                            {
                                ri.Write(ds, zgn.User);
                                break;
                            }
                            catch(Exception expt)
                            {
                                StaticData.PutError( 
                                    "20201585", 
                                    StaticData.User, expt.Message
                                );
                                this.EndedNormally = false;

                                break;
                            }
                        }
				    }
				}
			}

			// Runs after the loop on every outcome, as in the Jx path.
			executeBackwardReceiving(ri, ds, zgn);

			Logging.DebugFinishing();
		}

        /// <summary>
        /// 情報交換処理を実行（受信）します。(Jx用)
        /// </summary>
        /// <param name="ri">受信ファイル情報</param>
        /// <param name="ds">受信ファイル情報テーブル</param>
        private void executeWithMerging(ReceiveInformationDa ri, DataSet ds)
        {
            // Jx receive that merges the received files. Each processing record is decompressed,
            // run through backward Any and marked transferred. One Merge run then works on the
            // whole DataSet, and the backward user program runs once on the merged result. The
            // records are marked merged and then processed under the merged input data file name.
            // The protocol is not checked here, so the communication slot has to hold a Jxc.
            Logging.DebugBegan();
			
            Jxc com = (Jxc) this.Applications[(int) OrderOfApplications.Jxc];
            com.SendOrReceive = "Receive";

            executeForwardReceiving(ri, ds, com);

            if (!StaticData.RequestedAbort && this.EndedNormally)
            {
                if (ri.CountProcessing(ds, com.File) <= 0)
                {
                    this.ReturnCode = (int) Common.ReturnCode.NormalTerminationWithUntreated;
                    this.EndedNormally = false;
                }
                else
                {
                    Any aCom         = (Any) (this.Applications[(int) OrderOfApplications.BackwardAny]);
                    UserProgram user = (UserProgram) (this.Applications[(int) OrderOfApplications.BackwardUserProgram]);
					
                    string fileName;

                    // Unlike the non-merging path, this loop stops after the transferred mark; the
                    // backward user program does not run per record.
                    using (DataView files = ri.GetProcessing(ds, com.File))
                    {
                        foreach (DataRowView row in files)
                        {
                            if (StaticData.RequestedAbort)
                            {
                                break;
                            }

                            if (this.ApplicationSequenceRepeated != null)
                            {
                                this.ApplicationSequenceRepeated(
                                    this,
                                    new ApplicationFlowEventArgs(
                                        Parent.Name, 
                                        ReturnCode, 
                                        (int) OrderOfApplications.BackwardAny
                                    )
                                );
                            }

                            fileName = (string) row[(int)ReceiveInformationDa.Columns.ReceiveDataFileName];

                            // Any, UserProgram 実行直後に、その実行結果を保持する
                            ReceiveInformation.ClearItemsAfterReceiving(row);
                            StaticData.GetRealTimeInformation().Preset(
                                Parent, 
                                com, 
                                string.Empty, 
                                fileName
                            );

                            com.Decompress(ri, ds, row);

                            if (StaticData.RequestedAbort)
                            {
                                break;
                            }

                            if (!com.EndedNormally)
                            {
                                ReturnCode = (int) Common.ReturnCode.UnhandledError;
                                EndedNormally = false;

                                break;
                            }

                            DataFiles.SetInputDataFileName(row);

                            // Any実行
                            executeApplication(
                                this.Applications[(int)OrderOfApplications.BackwardAny], 
                                fileName
                            );

                            if (StaticData.RequestedAbort)
                            {
                                break;
                            }

                            if (!aCom.EndedNormally)
                            {
                                ri.SetSuspended(ds, fileName);
                                this.ReturnCode = (int) Common.ReturnCode.UnhandledError;
                                this.EndedNormally = false;

                                break;
                            }
							
                            if (this.Applications[(int) OrderOfApplications.BackwardAny].IsActive)
                            {
                                ri.SetTransferred(ds, fileName, DataFiles.GetInputDataFileName());
                                try 
                                {  ri.Write(ds, com.User); }
                                catch(Exception expt)
                                {
                                    StaticData.PutError( 
                                        "20201585", 
                                        StaticData.User, expt.Message
                                    );
                                    this.EndedNormally = false;

                                    break;
                                }
                            }
                        }
                        
                        // Merge runs only when every record got through the loop. A break sets
                        // EndedNormally false or comes with RequestedAbort set, and either one
                        // skips the merge.
                        if (EndedNormally && !StaticData.RequestedAbort)
                        {
                            Merge mrg = (Merge) (this.Applications[(int) OrderOfApplications.Merge]);

                            // The Merge unit receives the whole DataSet; which records it combines
                            // is decided inside that unit.
                            mrg.MergingFiles = ds;
                            executeApplication(this.Applications[(int) OrderOfApplications.Merge]);
                            
                            // The input data file name right after the merge is saved, so the
                            // suspension or processed mark that follows the user program uses the
                            // merged file name.
                            string mergedInputDataFileName = DataFiles.GetInputDataFileName();
                            if (!StaticData.RequestedAbort)
                            {
                                if (!mrg.EndedNormally)
                                {
                                    // A failed merge suspends the file that the Merge unit reports
                                    // in CauseFileName.
                                    ri.SetSuspended(ds, mrg.CauseFileName);
                                    this.ReturnCode = (int) Common.ReturnCode.UnhandledError;
                                    this.EndedNormally = false;
                                }
                                else
                                {
                                    // The merged mark must be written before the user program
                                    // runs. If the write fails, the goto skips straight to
                                    // executeBackwardReceiving.
                                    ri.SetMerged(ds, com.File, DataFiles.GetInputDataFileName());
                                    try 
                                    {  ri.Write(ds, com.User); }
                                    catch(Exception expt)
                                    {
                                        StaticData.PutError(
                                            "20201585",
                                            StaticData.User, expt.Message
                                        );
                                        this.EndedNormally = false;

                                        goto afterWrite;
                                    }

                                    if (!StaticData.RequestedAbort)
                                    {
										// マージファイル受信後用ユーザープログラム実行
										user = (UserProgram) (this.Applications[(int) OrderOfApplications.BackwardUserProgram]);

										executeApplication(this.Applications[(int) OrderOfApplications.BackwardUserProgram]);

										if (!StaticData.RequestedAbort)
										{
										    if (!user.EndedNormally)
										    {
												// A failed user program suspends the merged record,
												// which is found by its Merged state and the saved
												// merged file name.
												ri.SetSuspended(ds, ReceiveInformationDa.States.Merged, mergedInputDataFileName);
												this.ReturnCode = (int) Common.ReturnCode.UnhandledError;
												this.EndedNormally = false;
										    }
										    else
										    {
												// On success the communication unit's file is marked
												// processed under the saved merged file name; a
												// failed write marks the flow not normal.
												ri.SetProcessed(ds, com.File, mergedInputDataFileName);
												try 
												{  ri.Write(ds, com.User); }
												catch(Exception expt)
												{
												    StaticData.PutError( 
													    "20201585", 
													    StaticData.User, expt.Message
												    );
												    this.EndedNormally = false;
												}
                                    
												files.Dispose();
										    }
										}
									}
                                }
                            }
                        }
                    }
                }
            }
            // Both the normal end and the write-failure jump land here, so the end reports are
            // always written.
            afterWrite:
            executeBackwardReceiving(ri, ds, com);

            Logging.DebugFinishing();
        }

        /// <summary>
        /// 情報交換処理を実行（送受信）します。(Jx用)
        /// </summary>
        /// <param name="ri">受信ファイル情報</param>
        /// <param name="ds">受信ファイル情報テーブル</param>
        /// <param name="row">一件の受信ファイル情報</param>
        private void executeEachOneOfAll(ReceiveInformationDa ri, DataSet ds, DataRowView row)
        {
            // Handles one receive step chosen by the caller. With an active communication unit it
            // only prepares and runs that unit. With an inactive unit it runs the no-file action
            // when row is null, and otherwise takes that one record through decompression,
            // backward Any and the backward user program. Unlike the other receiving paths, write
            // failures throw ApplicationFlowException, and the outcome is logged as a child result
            // rather than a parent one.
            Logging.DebugBegan();

            Jxc com = (Jxc) this.Applications[(int) OrderOfApplications.Jxc];
            com.SendOrReceive = "Receive";

            // The progress line uses the communication unit's user and file rather than the
            // parent's.
            StaticData.PutProgress(
                ProgressMessageIds.StartedFlowWithTransmitting,
                 com.User, com.File, Parent.Name, InputDataFileName, OutputDataFileName
            );

            // With an active unit no record is processed here, even when a row is passed.
            if (com.IsActive)
            {
                com.Preexecute(ri, ds);
                executeApplication(com);

                if (!StaticData.RequestedAbort && !com.EndedNormally)
                {
                    this.ReturnCode    = com.ReturnCode;
                    this.EndedNormally = false;
                }
            }
            else if(row == null)
			{
				// A null row with an inactive unit means there is no record to handle, so only the
				// no-file action runs.
				executeJxNoReceiveFileAction();
			}
			else
			{
				string fileName = (string) row[(int)ReceiveInformationDa.Columns.ReceiveDataFileName];
				
				ri.ClearItemsAfterReceiving(row);
				// The input file is set from the row here and set again after decompression, just
				// before backward Any runs.
				DataFiles.SetInputDataFileName(row);

				com.Decompress(ri, ds, row);

				if (!StaticData.RequestedAbort)
				{
					if (!com.EndedNormally)
					{
						// A failure in this branch leaves ReturnCode at NormalTermination; the end
						// block turns it into UnhandledError because the unit is inactive on this
						// path.
						this.EndedNormally = false;
					}
					else
					{
						DataFiles.SetInputDataFileName(row);
						Any aCom = (Any) (this.Applications[(int) OrderOfApplications.BackwardAny]);
						executeApplication(this.Applications[(int) OrderOfApplications.BackwardAny], fileName);
                                    
						if (!StaticData.RequestedAbort)
						{
							if (!aCom.EndedNormally)
							{
								ri.SetSuspended(ds, fileName);
								this.EndedNormally = false;
							}
							else
							{

								if (aCom.IsActive)
								{
									ri.SetTransferred(ds, fileName, DataFiles.GetInputDataFileName());
									try 
									{  ri.Write(ds, ((Jxc) (this.Applications[(int) OrderOfApplications.Jxc])).User); }
									catch(Exception expt)
									{
										StaticData.PutError( 
											"20201585", 
											StaticData.User, expt.Message
										);

										// The error is logged and then rethrown as
										// ApplicationFlowException, which ends the method without
										// the end progress or a child result.
										throw new ApplicationFlowException(
											Causes.FileSystem,
											ExceptionTypes.ReceiveInformation, 
											expt
										);
									}
								}

								UserProgram user = (UserProgram) (this.Applications[(int) OrderOfApplications.BackwardUserProgram]);
                                    
								executeApplication(this.Applications[(int) OrderOfApplications.BackwardUserProgram], fileName);

								if (!StaticData.RequestedAbort)
								{
									if (!user.EndedNormally)
									{
										ri.SetSuspended(ds, fileName);
										this.EndedNormally = false;
									}
									else
									{

										ri.SetProcessed(ds, fileName);
										try 
										{  ri.Write(ds, ((Jxc) (this.Applications[(int) OrderOfApplications.Jxc])).User); }
										catch(Exception expt)
										{
											StaticData.PutError( 
												"20201585", 
												StaticData.User, expt.Message
											);

											throw new ApplicationFlowException(
												Causes.FileSystem,
												ExceptionTypes.ReceiveInformation, 
												expt
											);
										}
                                            
										// The output copy runs only here, after the record is
										// marked processed and written successfully.
										copyLastOutputDatafile();
									}
								}
							}
						}
					}
				}
			}

            // End progress is written before the outcome is decided, so it shows ReturnCode as it
            // stood then.
            StaticData.PutProgress(
                ProgressMessageIds.EndedFlowWithTransmitting,
                com.User, com.File, Parent.Name, 
                InputDataFileName, OutputDataFileName, 
                ReturnCode.ToString()
                );
         
            // An abort only sets Cancelled; no child or parent result is logged.
            if (StaticData.RequestedAbort) 
            {
                this.ReturnCode = (int) Common.ReturnCode.Cancelled; 
            }
            else if (this.EndedNormally)
            {
                // Success forces NormalTermination and logs a child success with the parent's file
                // and name.
                this.ReturnCode = (int) Common.ReturnCode.NormalTermination;
                StaticData.PutSuccessOfChild(
                    "20201020",
                    Parent.File, 
                    Parent.Name
                );
            }
            else
            {
                // On failure the records are written first, so suspension marks set above are
                // stored before the failure is logged; a failed write throws.
                try 
                {  ri.Write(ds, ((Jxc) (this.Applications[(int) OrderOfApplications.Jxc])).User); }
                catch(Exception expt)
                {
                    StaticData.PutError(
                        "20201585", 
                        StaticData.User, expt.Message
                    );

                    throw new ApplicationFlowException(
                        Causes.FileSystem,
                        ExceptionTypes.ReceiveInformation, 
                        expt
					);
                }
                    
                // With an active unit the failure keeps the communication unit's return code; with
                // an inactive one it becomes UnhandledError. For example, a failed backward Any on
                // a row logs UnhandledError.
                if (!com.IsActive)
                {
                    this.ReturnCode = (int) Common.ReturnCode.UnhandledError;
                }

                StaticData.PutFailureOfChild(
                    "20201021",
                    this.ReturnCode,
                    Parent.File,
                    Parent.Name,
                    this.ReturnCode.ToString()
                );
            }

            Logging.DebugFinishing();
        }
		
        /// <summary>
        /// 情報交換処理を実行（受信ファイルがない場合）します。(Jx用)
        /// </summary>
		private void executeJxNoReceiveFileAction()
		{
			// Runs the Jxc unit's no-file action with the same start and end events as
			// executeApplication. Unlike executeApplication, there is no IsActive check, no child
			// result log and no end time on a result record. The statement becomes the ended
			// message only if no abort was requested during the action.
			Logging.DebugBegan();

			string statement = ProgressMessage.ApplicationCancelled;
			
			if (!StaticData.RequestedAbort)
			{
				Jxc com = (Jxc) this.Applications[(int) OrderOfApplications.Jxc];

				if (this.ApplicationStarted != null)
				{
					this.ApplicationStarted(
						this, 
						new ApplicationEventArgs(
							com.Position, 
							com.Name, 
							string.Empty, 
							com.ReturnCode, 
							ProgressMessage.ApplicationStarted,
							com
						)
					);
				}
                    
				com.ExecuteNoReceiveFileAction();

				if (!StaticData.RequestedAbort)
				{
					statement = ProgressMessage.ApplicationEnded;
				}

				if (this.ApplicationEnded != null)
				{
					this.ApplicationEnded(
						this,
						new ApplicationEventArgs(
							com.Position, 
							com.Name, 
							string.Empty, 
							com.ReturnCode, 
							statement,
							com
						)
					);
				}
			}


			Logging.DebugFinishing();
		}

        /// <summary>
        /// 最後の出力データファイルを複製します。
        /// </summary>
        protected void copyLastOutputDatafile()
        {
            // Every path uses this as its output step. It does nothing after a failure or an
            // abort, and a copy error downgrades a successful flow to UnhandledError with
            // EndedNormally false.
            Logging.DebugBegan();

            if (this.EndedNormally && !StaticData.RequestedAbort)
            {
                try
                {
                    DataFiles.CopyAtEnding();
                }
                catch (Exception exp)
                {
                    StaticData.PutError(
                        "20201587",
                        StaticData.ApplicationFlowName, exp.Message
                    );

                    this.ReturnCode    = (int) Common.ReturnCode.UnhandledError;
                    this.EndedNormally = false;
                }
            }

            Logging.DebugFinishing();
        }

        /// <summary>
        /// アプリケーションの配列を生成します。六つです。
        /// </summary>
        public virtual void CreateApplications(Type communicationClassType)
        {
            // Builds six units in the order fixed by OrderOfApplications, so the enum values work
            // as array indexes everywhere else.
            Logging.DebugBegan();

            this.CommunicationClassType = communicationClassType;

            Com com = null;
            // Only Zgn yields a Zgn unit; Jxc and any other type, including the default Com, yield
            // a Jxc. CommunicationClassType still keeps the argument exactly as passed.
            if (communicationClassType == typeof(Jxc))
            {
                com = new Jxc();
            }
            else if (communicationClassType == typeof(Zgn))
            {
                com = new Zgn();
            }
            else
            {
                com = new Jxc();
            }

            // The two Any slots and the two UserProgram slots are separate instances, so forward
            // and backward slots keep their own settings and results.
            this.Applications = new ApplicationUnit[]
            {
                new UserProgram(),
                new Any(),
                com,
                new Any(),
                new Merge(),
                new UserProgram()
            };
			
            // Parent and Position are assigned before SetFixedValues runs on each unit. Position
            // equals the array index, and executeSequence uses it to choose the flow return code.
            for (int i = 0; i < this.Applications.Length; i++)
            {
                this.Applications[i].Parent        = this;
                this.Applications[i].Position      = i;
                this.Applications[i].SetFixedValues();
            }
			
            // Names are assigned last, after SetFixedValues has run for every unit.
            this.Applications[0].Name = ApplicationTypes.NameOfForwardUserProgram;
            this.Applications[1].Name = ApplicationTypes.NameOfForwardAny;
            this.Applications[2].Name = ApplicationTypes.NameOfJxc;
            this.Applications[3].Name = ApplicationTypes.NameOfBackwardAny;
            this.Applications[4].Name = ApplicationTypes.Merge;
            this.Applications[5].Name = ApplicationTypes.NameOfBackwardUserProgram;

            Logging.DebugFinishing();
        }

        /// <summary>
        /// アプリケーションの配列を生成します。六つです。
        /// </summary>
        public virtual void CreateApplications()
        {
            Logging.DebugBegan();

            // The parameterless form always builds a Jxc communication unit.
            CreateApplications(typeof(Jxc));

            Logging.DebugFinishing();
        }

        /// <summary>
        /// アプリケーションの種別を設定します。
        /// </summary>
        public virtual void SetApplicationType()
        {
            // Sets ApplicationType from each unit's exact runtime type, for example after
            // deserialization. The communication unit also sets CommunicationClassType, so an
            // array holding a Zgn ends with typeof(Zgn). A unit whose type matches no branch keeps
            // its ApplicationType.
            foreach (ApplicationUnit app in this.Applications)
            {
                if (app.GetType() == typeof(Any))
                {
                    app.ApplicationType = ApplicationTypes.Any;
                }
                else if (app.GetType() == typeof(Jxc))
                {
                    app.ApplicationType    = ApplicationTypes.Jxc;
                    this.CommunicationClassType = typeof(Jxc);
                }
                else if (app.GetType() == typeof(Zgn))
                {
                    app.ApplicationType    = ApplicationTypes.Zgn;
                    this.CommunicationClassType = typeof(Zgn);
                }
                else if (app.GetType() == typeof(Merge))
                {
                    app.ApplicationType = ApplicationTypes.Merge;
                }
                else if  (app.GetType() == typeof(UserProgram))
                {
                    app.ApplicationType = ApplicationTypes.UserProgram;
                }
            }
        }

        /// <summary>
        /// 値を修正します。
        /// </summary>
        public virtual void RepairValues()
        {
            // Trims both file names by the StaticData.WhiteSpaceCollapse characters; Trim is
            // called on the fields directly, so both must be non-null here.
            _inputDataFileName = _inputDataFileName.Trim(StaticData.WhiteSpaceCollapse);
            _outputDataFileName = _outputDataFileName.Trim(StaticData.WhiteSpaceCollapse);

            // The communication type is read from slot 2, so Applications must hold at least three
            // units. The type follows the unit actually present rather than any earlier setting.
            CommunicationClassType = Applications[2].GetType();

            foreach (ApplicationUnit app in this.Applications)
            {
                // Each unit's own values are repaired after the sequence-level ones.
                app.RepairValues();
            }
        }

        /// <summary>
        /// アプリケーションシーケンスを実行します。
        /// </summary>
        public virtual void Execute()
        {
            Logging.DebugBegan();

            // Every Execute overload starts from success. The paths only ever clear EndedNormally,
            // apart from the no-file conversion in executeBackwardReceiving, so a run with no
            // failure ends normally.
            this.EndedNormally = true;
            this.ReturnCode    = (int) Common.ReturnCode.NormalTermination;

            executeSequence();

            Logging.DebugFinishing();
        }

        /// <summary>
        /// アプリケーションシーケンスを実行します。
        /// </summary>
        public virtual void Execute(ApplicationFlowTypes type, ReceiveInformationDa ri, DataSet ds)
        {
            Logging.DebugBegan();

            this.EndedNormally = true;
            this.ReturnCode    = (int) Common.ReturnCode.NormalTermination;

            // Sending is tested by equality, while the receiving types are tested as flags. A
            // protocol other than Jx or Zt runs nothing, and the sequence keeps the success state
            // set above.
            if (type == ApplicationFlowTypes.Sending)
            {
                if (StaticData.Protocol.Equals(Common.Protocol.Jx.ToString()))
                {
                    executeJxSending(ri, ds);
                }
                else if (StaticData.Protocol.Equals(Common.Protocol.Zt.ToString()))
                {
                    executeZtSending(ri, ds);
                }
            }
            else if ((type & ApplicationFlowTypes.ReceivingWithMerge) 
                == ApplicationFlowTypes.ReceivingWithMerge)
            {
                // The merge test comes before the plain Receiving test, so a type carrying the
                // merge bits goes here even if it also carries the Receiving bits; this path does
                // not check the protocol.
                executeWithMerging(ri, ds);
            }
            else if ((type & ApplicationFlowTypes.Receiving)
                == ApplicationFlowTypes.Receiving)
            {
                if (StaticData.Protocol.Equals(Common.Protocol.Jx.ToString()))
                {
                    executeJxReceivingWithoutMerging(ri, ds);
                }
                else if (StaticData.Protocol.Equals(Common.Protocol.Zt.ToString()))
                {
                    executeZtReceivingWithoutMerging(ri, ds);
                }
            }
        }

        /// <summary>
        /// アプリケーションシーケンスを実行します。
        /// </summary>
        /// <param name="ri">受信待ちファイル情報</param>
        /// <param name="ds">受信待ちデータセット</param>
        /// <param name="row">受信待ちファイルの一行</param>
        public virtual void Execute(ReceiveInformationDa ri, DataSet ds, DataRowView row)
        {
            Logging.DebugBegan();

            this.EndedNormally = true;
            this.ReturnCode    = (int) Common.ReturnCode.NormalTermination;

            // Success is reset first, so the end block of executeEachOneOfAll reflects only this
            // record's outcome.
            executeEachOneOfAll(ri, ds, row);

            Logging.DebugFinishing();
        }

        /// <summary>
        /// ユーザー編集処理用アプリケーションリストを取得します。
        /// </summary> 
        public virtual DataTable GetApplicationsList()
        {
            Logging.DebugBegan();

            // A table from an earlier call is cleared and disposed before a new one is built.
            if (_applicationList != null)
            {
                _applicationList.Clear();
                _applicationList.Dispose();
                _applicationList = null;
            }
            _applicationList = new DataTable();

            try
            {
                // The column layout comes from a schema in the resources. If that cannot be read,
                // the method returns null and _applicationList is left as an empty table with no
                // columns.
                using (System.IO.Stream schemaStream = Utility.GetResourceStream("ApplicationsListPath"))
                {
                    _applicationList.ReadXmlSchema(schemaStream);
                }
            }
            catch (Exception exp)
            {
                Logging.DebugException(exp);
                return null;
            }

            DataRow dr = null;
            // Adds one row per unit in array order, filled by column index: active flag,
            // application type, name and an empty fourth column. SetApplicationList relies on this
            // row order.
            foreach (ApplicationUnit app in Applications)
            {
                dr = _applicationList.NewRow();
                dr[0] = app.IsActive;
                dr[1] = app.ApplicationType;
                dr[2] = app.Name;
                dr[3] = string.Empty;

                _applicationList.Rows.Add(dr);
            }

            return _applicationList;
        }

        /// <summary>
        /// ユーザー編集処理用アプリケーションリストをセットします。
        /// </summary> 
        /// <param name="dt">ユーザー編集処理用アプリケーションリスト</param>
        public virtual void SetApplicationList(DataTable dt)
        {
            Logging.DebugBegan();

            // Rows are matched to units by index, so the table must keep the order from
            // GetApplicationsList and have no more rows than Applications. Only the active flag is
            // read back, parsed from its text by bool.Parse, so any text other than True or False
            // in some letter case throws FormatException.
            for (int i = 0; i < dt.Rows.Count; i++)
            {
                Applications[i].IsActive = bool.Parse(dt.Rows[i].ItemArray[0].ToString());
            }

            Logging.DebugFinishing();
        }
    }
}
