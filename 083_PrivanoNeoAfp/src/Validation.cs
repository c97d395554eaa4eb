/*
 * Decides whether an application flow may run and in which execution mode, keeping the outcome in
 * Result and reporting problems through StaticData.PutError. CheckSpecifiedBox collects every JXC
 * receive setting for the user into Assignments. CheckSpecifiedFlow uses the flow name already in
 * StaticData, and CheckSpecifiedUser finds the name in the index by protocol, user and file. Those
 * two share checkAfterDecidedName, which runs the expiration, flow, order, application and
 * sequence checks, each after the first only while Result is still Ok. State passes through static
 * StaticData members, so later steps read values that earlier ones overwrote.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.DataAccess.ClassesV1;
using Privano.Neo.Afp.Resources;
using static Privano.Neo.Common;
using static Privano.Neo.Logging;

namespace Privano.Neo.Afp
{
    /// <summary>検証を扱うクラス</summary>
    public class Validation
    {
        #region プロパティ

        /// <summary>パラメタ クラス</summary>
        Parameters _parameters;

        /// <summary>結果</summary>
        public Results Result { get; protected set; }

        /// <summary>アプリケーションフロー </summary>
        public Dictionary<string, ApplicationFlow> Assignments { get; protected set; }

        #endregion

        #region メソッド

        #region 検証
        /// <summary>アプリケーション フローの有効期限を検証する</summary>
        void checkExpiration()
        {
            DebugBegan();

            // The date from GetLastUpdate on the current data access is what IsLicenseExpired
            // judges. An expired flow sets NoSetting, which makes checkAfterDecidedName skip every
            // later stage.
            if (StaticData.IsLicenseExpired(StaticData.XDataAccess.GetLastUpdate()))
            {
                StaticData.PutError("10202156", StaticData.ApplicationFlowName);
                Result = Results.NoSetting;
            }
        }

        /// <summary>エラーと警告のメッセージを取得する</summary>
        /// <param name="line">行</param>
        /// <param name="position">列</param>
        /// <param name="path">エラーの発生したファイルのパス</param>
        /// <param name="message">メッセージ</param>
        protected void getSchemaValidationMessages(int line, int position, string path, string message)
        {
            DebugBegan();

            // XDataAccess.Check receives this method as its message callback. The logged error
            // carries only the file name without extension and the message text.
            StaticData.PutError("10202153", Path.GetFileNameWithoutExtension(path), message);

            DebugFinishing();
        }

        /// <summary>ApplicationFlow検証する</summary>
        void checkApplicationFlow()
        {
            DebugBegan();

            // アプリケーション フローを検証する
            string applicationFlowName = StaticData.ApplicationFlowName;
            // Schema messages come back through getSchemaValidationMessages, while the pass or
            // fail outcome is read separately from IsCorrectSchema. A failed schema returns before
            // any StaticData value is changed.
            StaticData.XDataAccess.Check(applicationFlowName, getSchemaValidationMessages);

            if (!StaticData.XDataAccess.IsCorrectSchema())
            {
                Result = Results.Schema;
                return;
            }

            // Protocol is always replaced by the flow's value. A non-empty protocol means both the
            // com and file settings must resolve, and then User, File and SendOrReceive are
            // overwritten from the flow. With an empty protocol, the StaticData values already set
            // are kept.
            StaticData.Protocol = StaticData.XDataAccess.GetProtocol();
            if (!StaticData.Protocol.Equals(string.Empty))
            {
                StaticData.ComSetting = StaticData.XDataAccess.GetComSetting();
                if (StaticData.ComSetting == null)
                {
                    StaticData.PutError("20201564", StaticData.ApplicationFlowName, StaticData.XDataAccess.GetUser());
                    Result = Results.Validation;
                    return;
                }

                StaticData.FileSetting = StaticData.XDataAccess.GetFileSetting();
                if (StaticData.FileSetting == null)
                {
                    StaticData.PutError("20201565", StaticData.ApplicationFlowName, StaticData.XDataAccess.GetUser(), StaticData.XDataAccess.GetFile());
                    Result = Results.Validation;
                    return;
                }

                StaticData.User = StaticData.XDataAccess.GetUser();
                StaticData.File = StaticData.XDataAccess.GetFile();
                StaticData.SendOrReceive = StaticData.XDataAccess.GetSendOrReceive();
            }

            // This is read after the possible overwrite above, so the checks below use the flow's
            // send/receive value whenever the flow names a protocol.
            string sendOrReceive = StaticData.SendOrReceive;

            // JXC is compared in upper case here, as in CheckSpecifiedUser, so "jxc" takes the
            // same branch as "JXC".
            if (StaticData.Protocol.ToUpper().Equals(ProtocolValues.JXC.ToString()))
            {
                // プロトコルがJXCの場合は、受信種別に"Start", "Restart"は指定できない
                if (StaticData.ReceiveType.Equals(ReceiveTypeValues.Start.ToString())
                    || StaticData.ReceiveType.Equals(ReceiveTypeValues.Restart.ToString()))
                {
                    // ReceiveType is compared exactly with the enum names, while Protocol is
                    // upper-cased, so a lower-case "start" is not caught by this test.
                    StaticData.PutError("20201512");
                    Result = Results.Param;
                    return;
                }
            }
            else if (StaticData.Protocol.ToUpper().Equals(ProtocolValues.ZGN.ToString()))
            {
                // プロトコルがZGNの場合は、受信種別に"Start", "Restart"以外は使用できない
                if (StaticData.ReceiveType.Equals(ReceiveTypeValues.All.ToString())
                    || StaticData.ReceiveType.Equals(ReceiveTypeValues.Specified.ToString()))
                {
                    StaticData.PutError("20201512");
                    Result = Results.Param;
                    return;
                }

                // プロトコルがZGNの場合は、メッセージIdを受け取れない
                // だから、引数のメッセージIdと空を比較するべき
                if (!StaticData.MessageId.Equals(string.Empty))
                {
                    StaticData.PutError("20201523");
                    Result = Results.Param;
                    return;
                }
            }
            else
            {
                // Any protocol other than JXC or ZGN, including an empty one, allows neither a
                // receive type nor a message id.
                if (!StaticData.ReceiveType.Equals(string.Empty))
                {
                    StaticData.PutError("20201526");
                    Result = Results.Param;
                    return;
                }

                // 送信もしくは、受信の場合、メッセージIdを受け取れない
                // だから、引数のメッセージIdと空を比較するべき
                if (!StaticData.MessageId.Equals(string.Empty))
                {
                    StaticData.PutError("20201523");
                    Result = Results.Param;
                    return;
                }
            }

            // Together with the protocol branch, a non-empty MessageId passes only for JXC with
            // SEND. For example, JXC with Receive, ReceiveType Specified and a MessageId passes
            // the JXC test but fails below with 20201523.
            if (sendOrReceive.ToUpper().Equals("SEND"))
            {
                // 送受信区分が送信の場合、受信種別は指定できない
                // ""(空文字)はOK
                if (!StaticData.ReceiveType.Equals(string.Empty))
                {
                    StaticData.PutError("20201526");
                    Result = Results.Param;
                    return;
                }
            }
            else
            {
                // 送受信区分が送信以外の場合、メッセージIdを受け取れない
                // 引数のメッセージIdと空を比較するべき
                if (!StaticData.MessageId.Equals(string.Empty))
                {
                    StaticData.PutError("20201523");
                    Result = Results.Param;
                    return;
                }
            }

            // The flow is deserialized before the branches because the receive cases read
            // Applications[4].IsActive. It becomes StaticData.ApplicationFlow only at the end, so
            // any early return above leaves the previous flow in place.
            ApplicationFlow applicationFlow = ApplicationFlow.Deserialize(typeof(ApplicationFlow), applicationFlowName) as ApplicationFlow;
            // The first match wins: box file value, then empty send/receive, then SEND, then ZGN,
            // then ReceiveType Specified. For example, ZGN with Receive and Start gives
            // ImportSpecified. JXC with Receive, All and Applications[4] inactive falls to the
            // last else and gives Import.
            if (StaticData.File.Equals(Statements.FileParameterBoxValue))
            {
                // ボックス指定を優先する
                StaticData.ExecutionType = ApplicationFlowExecutionTypes.BoxSpecified;
            }
            else if (sendOrReceive.Equals(string.Empty))
            {
                // ディレクトリ実行
                StaticData.ExecutionType = ApplicationFlowExecutionTypes.Directory;
            }
            else if (sendOrReceive.ToUpper().Equals("SEND"))
            {
                // ファイル一括送信
                StaticData.ExecutionType = ApplicationFlowExecutionTypes.Send;
            }
            else if (StaticData.Protocol.ToUpper().Equals(Common.Protocol.ZGN.ToString()))
            {
                // ファイル指定取込
                StaticData.ExecutionType = ApplicationFlowExecutionTypes.ImportSpecified;
            }
            else if (StaticData.ReceiveType.Equals(ReceiveTypeValues.Specified.ToString()))
            {
                if (applicationFlow.Sequence.Applications[4].IsActive)
                {
                    // ファイル指定受信
                    StaticData.ExecutionType = ApplicationFlowExecutionTypes.ReceiveSpecified;
                }
                else
                {
                    // ファイル指定取込
                    StaticData.ExecutionType = ApplicationFlowExecutionTypes.ImportSpecified;
                }
            }
            else
            {
                if (applicationFlow.Sequence.Applications[4].IsActive)
                {
                    // ファイル受信
                    StaticData.ExecutionType = ApplicationFlowExecutionTypes.Receive;
                }
                else
                {
                    // 取込（送信取消、送信要求等）
                    StaticData.ExecutionType = ApplicationFlowExecutionTypes.Import;
                }
            }
            StaticData.ApplicationFlow = applicationFlow;
        }

        /// <summary>アプリケーション有効設定ポインタ メッセージ デリゲート</summary>
        /// <param name="data">配列</param>
        void getInvalidSettingMessageDelegate(object[] data)
        {
            // data[0] is the message id and the remaining elements are its arguments. Array.Copy
            // into a string array needs those elements to be strings, or it throws
            // InvalidCastException. A one-element array gives an empty argument list.
            string messageId = data[0].ToString();
            string[] args = new string[data.Length - 1];
            Array.Copy(data, 1, args, 0, args.Length);
            StaticData.PutError(messageId, args);
        }

        /// <summary>アプリケーションを検証する</summary>
        /// <param name="da">AFP データ アクセス</param>
        void checkApplication(AfpDa da)
        {
            // The four checks have no early return, so each one runs and can report through
            // GetInvalidSettingMessage even after an earlier one failed. Any failure leaves Result
            // at Validation.
            DebugBegan();

            // ユーザーのアプリケーションを検証する
            if (!da.ValidUserApplication())
            {
                Result = Results.Validation;
            }

            // どの指定よりも優先するアプリケーションを検証する
            if (!da.ValidAnyApplication())
            {
                Result = Results.Validation;
            }

            // 通信するアプリケーションを検証する
            if (!da.ValidComApplication())
            {
                Result = Results.Validation;
            }

            // 変換統合アプリケーションを検証する
            if (!da.ValidMergeApplication())
            {
                Result = Results.Validation;
            }
        }

        /// <summary>アプリケーションの順序を検証する</summary>
        /// <param name="da">AFP データ アクセス</param>
        void checkApplicationsOrder(AfpDa da)
        {
            DebugBegan();

            // アプリケーションの順序を検証する
            if (!da.IsOrderValid())
            {
                Result = Results.Validation;
            }
        }

        /// <summary>シーケンスを検証する</summary>
        /// <param name="da">AFP データ アクセス</param>
        void checkSequence(AfpDa da)
        {
            DebugBegan();

            XDocument _index;
            // IsComDuplex inspects the document returned by CheckIndex(true). A duplicate, no
            // active application, or an invalid sequence each set Validation, and the first two
            // stop the remaining checks.
            _index = da.CheckIndex(true);

            // 複数起動抑止
            if (da.IsComDuplex(_index))
            {
                Result = Results.Validation;
                return;
            }

            // アプリケーションは、最低でも1つは有効（Activeが"On")である必要がある
            if (!da.ContainsActive())
            {
                Result = Results.Validation;
                return;
            }

            // シーケンスを検証する
            if (!da.IsSequenceValid())
            {
                Result = Results.Validation;
            }
        }

        void checkAll()
        {
            DebugBegan();

            // Settings are loaded without a user, unlike GetSettings(User) in
            // checkAfterDecidedName. The fixed name and a relation id are set before any error can
            // be logged.
            StaticData.GetSettings();
            Logging.Debug("ボックス指定のため、通信設定全取得");

            StaticData.ApplicationFlowName = "ApplicationFlows";
            StaticData.SetRelationId();

            // アプリケーション フローのリストを初期化する
            StaticData.ApplicationFlowList = new Dictionary<string, string>();

            AfpDa _da = new AfpDa();
            // Each Setting needs Protocol, User and SendOrReceive children, and matching ones also
            // need File and Name, because Value is read with no null check.
            XDocument index = _da.CheckIndex(true);

            // 設定が１つもないか
            if (index.Element("Settings").Elements("Setting").Count() <= 0)
            {
                StaticData.PutError("20201560", StaticData.User);
                Result = Results.Validation;
            }
            else
            {
                // Only JXC receive settings for StaticData.User are kept. Protocol is upper-cased,
                // but User and SendOrReceive must match exactly, so "receive" is left out.
                IEnumerable<XElement> items = 
                    index.Element("Settings")
                    .Elements("Setting")
                    .Where(x =>
                        x.Element("Protocol").Value.ToUpper().Equals(ProtocolValues.JXC.ToString())
                        && x.Element("User").Value.Equals(StaticData.User)
                        && x.Element("SendOrReceive").Value.Equals("Receive"));

                // キーが同じ場合の設定数
                if (items.Count() <= 0)
                {
                    StaticData.PutError("20201560", StaticData.User);
                    Result = Results.Validation;
                }
                else
                {
                    foreach (XElement item in items)
                    {
                        // The first setting for a File wins and later ones with the same File are
                        // skipped, which keeps Add from throwing on either dictionary. Each kept
                        // flow has Applications 0, 2 and 4 turned off before it goes into
                        // Assignments under the same key.
                        if (!StaticData.ApplicationFlowList.ContainsKey(item.Element("File").Value))
                        {
                            // 連動情報ファイル名ごとにアプリケーション フロー リストに追加する
                            StaticData.ApplicationFlowList.Add(item.Element("File").Value, item.Element("Name").Value);
                            ApplicationFlow applicationFlow = ApplicationFlow.Deserialize(typeof(ApplicationFlow), item.Element("Name").Value) as ApplicationFlow;
                            applicationFlow.Sequence.Applications[0].IsActive = false;
                            applicationFlow.Sequence.Applications[2].IsActive = false;
                            applicationFlow.Sequence.Applications[4].IsActive = false;
                            Assignments.Add(item.Element("File").Value, applicationFlow);
                        }
                    }
                }
            }

            // On an error, the execution type stays as it was. Otherwise it is forced to
            // BoxSpecified and the relation id is set again once the list is built.
            if (Result != Results.Ok)
            {
                return;
            }

            StaticData.ExecutionType = ApplicationFlowExecutionTypes.BoxSpecified;
            StaticData.SetRelationId();
        }

        #endregion

        #region コンストラクタ
        /// <summary>既定値インスタンスを構築する</summary>
        Validation()
        {
            // Every construction resets the shared StaticData.ExecutionType to Directory. Result
            // starts at Ok, and the check methods move it away from Ok on failure.
            StaticData.ExecutionType = ApplicationFlowExecutionTypes.Directory;
            Result = Results.Ok;

            Assignments = new Dictionary<string, ApplicationFlow>();
        }

        /// <summary>パラメタを指定して、新しいインスタンスを構築する</summary>
        /// <param name="param">パラメタ クラス</param>
        public Validation(Parameters param)
            : this()
        {
            _parameters = param;
        }
        #endregion

        /// <summary>全通信条件ボックスを検証する</summary>
        public void CheckSpecifiedBox()
        {
            DebugBegan();
            checkAll();
            DebugFinishing();
        }

        /// <summary>アプリケーション フローを検証する</summary>
        public void CheckSpecifiedFlow()
        {
            DebugBegan();
            // The data access is built for the flow name already in StaticData. It becomes
            // XDataAccess only after the file is found, because checkExpiration and
            // checkApplicationFlow both read XDataAccess.
            AfpDa _afpDa = new AfpDa(StaticData.ApplicationFlowName);
            StaticData.SetRelationId();

            // 指定されたアプリケーションフローファイルがあるか
            if (!_afpDa.Exist(StaticData.ApplicationFlowName))
            {
                StaticData.PutError("10202151", StaticData.ApplicationFlowName);
                Result = Results.NoSetting;
            }

            if (Result == Results.Ok)
            {
                StaticData.XDataAccess = _afpDa;
                checkAfterDecidedName();
            }
            DebugFinishing();
        }

        /// <summary>指定ユーザーに従い、アプリケーション フローを検証する</summary>
        public void CheckSpecifiedUser()
        {
            DebugBegan();
            AfpDa _afpDa = new AfpDa();

            // JXC looks up the index by user and file only, while ZGN also uses protocol and
            // send/receive. For any other protocol no lookup is made and Result is not changed
            // here.
            if (StaticData.Protocol.ToUpper().Equals("JXC"))
            {
                // プロトコルがJXCの場合は、従来どおりとする
                if (!_afpDa.ExistInIndex(StaticData.User, StaticData.File))
                {
                    // The relation id is set before the error is logged, so the error is written
                    // under it.
                    StaticData.SetRelationId();
                    StaticData.PutError("10202152", StaticData.User, StaticData.File);
                    Result = Results.NoSetting;
                }
            }
            else if (StaticData.Protocol.ToUpper().Equals("ZGN"))
            {
                if (!_afpDa.ExistInIndex(StaticData.Protocol, StaticData.User, StaticData.File, StaticData.SendOrReceive))
                {
                    StaticData.SetRelationId();
                    StaticData.PutError("10202152", StaticData.User, StaticData.File);
                    Result = Results.NoSetting;
                }
            }

            if (Result == Results.Ok)
            {
                // ExistingName is read from the instance that did the lookup. A fresh AfpDa for
                // that name becomes XDataAccess, and the relation id is refreshed before the
                // shared checks run.
                StaticData.ApplicationFlowName = _afpDa.ExistingName;
                StaticData.XDataAccess = new AfpDa(StaticData.ApplicationFlowName);
                StaticData.SetRelationId();
                checkAfterDecidedName();
            }
            DebugFinishing();
        }

        /// <summary>名前決定後に検証する</summary>
        protected void checkAfterDecidedName()
        {
            DebugBegan();

            Logging.Debug(string.Format("●●● {0} ●●●", StaticData.Log.RelationID));

            // アプリケーション フローの有効期限を検証する
            checkExpiration();

            // アプリケーション フローを検証する
            if (Result == Results.Ok)
            {
                // Each stage runs only while Result is still Ok, so the first failing stage
                // decides what callers see. For example, an expired flow gives NoSetting and no
                // schema check is made.
                checkApplicationFlow();

                // 名前付きで上書きされた連動情報
                if (Result == Results.Ok)
                {
                    // 入力元設定ファイル名
                    if (StaticData.InFile != string.Empty)
                    {
                        // Non-empty InFile and OutFile replace the file names in the flow object
                        // just stored by checkApplicationFlow. Empty strings keep the flow's own
                        // names.
                        StaticData.ApplicationFlow.Sequence.InputDataFileName = StaticData.InFile;
                    }
                    // 出力先設定ファイル名
                    if (StaticData.OutFile != string.Empty)
                    {
                        StaticData.ApplicationFlow.Sequence.OutputDataFileName = StaticData.OutFile;
                    }

                    // In directory mode no user settings are loaded. Every other mode loads those
                    // of StaticData.User, which checkApplicationFlow may have replaced from the
                    // flow.
                    if(StaticData.ExecutionType != ApplicationFlowExecutionTypes.Directory) StaticData.GetSettings(StaticData.User);

                    // Valid is compared with the string "On". Any other value skips the order,
                    // application and sequence checks and leaves Result at Ok.
                    if (StaticData.Valid.Equals(OnOffValues.On.ToString()))
                    {
                        AfpDa da = new AfpDa(StaticData.ApplicationFlowName);
                        // The delegate is attached before any check so that messages raised by the
                        // data access reach PutError as a message id plus arguments.
                        da.GetInvalidSettingMessage = getInvalidSettingMessageDelegate;

                        // アプリケーションの順序を検証する
                        checkApplicationsOrder(da);

                        // The order runs as order check, then application check, then sequence
                        // check, and each later one runs only if the earlier one left Result at
                        // Ok.
                        if (Result == Results.Ok)
                        {
                            // アプリケーションを検証する 
                            checkApplication(da);
                            if (Result == Results.Ok)
                            {
                                // シーケンスを検証する
                                checkSequence(da);
                            }
                        }
                    }
                }
            }

            DebugFinishing();
        }
        #endregion
    }
}
