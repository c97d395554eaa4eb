/*
 * Loads, validates, saves and lists flow definitions, and wraps each one in an entity for the
 * screens. Most public methods first assign a new list to the shared field el, then call data
 * access and private check helpers that append to it. getSchemaValidationMessages and the delegate
 * handed to AfpDa also append to that same field. The flag BusinessLogic.isEntryCheck selects
 * between field-by-field entry checks and AfpDa validation in Check(Entity); it is switched off
 * around putError calls and during Save, then set again. The parameterless Edit builds the tree
 * list by joining the settings index with the register document, send or result status, and the
 * schedule and file monitor launchers.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Xml.Linq;
using Privano.Neo.Afp.Biz.Entities;
using Privano.Neo.Afp.Biz.Resources;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.DataAccess.ClassesV1;
using Privano.Neo.Base.BusinessLogics;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Base.DataAccesses;
using Privano.Neo.FileMonitor.Biz;
using Privano.Neo.Schedule.Biz;
using Privano.Neo.Zgn.Biz;
using ClassesV1 = Privano.Neo.Afp.DataAccess.ClassesV1;

namespace Privano.Neo.Afp.Biz
{
    /// <summary>
    /// フロー定義のビジネスロジッククラスです。
    /// </summary>
    public class ApplicationFlowBiz : AfpBiz
    {
        /// <summary>
        /// JSC プロトコル名です。
        /// </summary>
        private const string PROTOCOL_JXC = "Jxc";

        /// <summary>
        /// 全銀 プロトコル名です。
        /// </summary>
        private const string PROTOCOL_ZGN = "Zgn";

        /// <summary>
        /// エラーリストです。
        /// </summary>
        protected ErrorList el;

        #region "コンストラクタ"

        /// <summary>
        /// ApplicationFlowBiz クラスの新しいインスタンスを初期化します。
        /// </summary>
        public ApplicationFlowBiz()
        {
            // The parameterless constructor leaves data access in liberation mode with entry
            // checking on. The bool constructor runs this one first and then overrides both
            // settings.
            da.SetLiberation();
            BusinessLogic.isEntryCheck = true;
        }

        /// <summary>
        /// ApplicationFlowBiz クラスの新しいインスタンスを初期化します。
        /// </summary>
        /// <param name="entry">true の場合、チェック有りをセットします、それ以外の場合チェック無しをセットします。</param>
        public ApplicationFlowBiz(bool entry)
            : this()
        {
            // true pairs entry checking with suppressing mode, and false pairs it with liberation
            // mode, so the two settings move together here. Save later forces entry checking on
            // and suppressing mode, whichever constructor ran.
            BusinessLogic.isEntryCheck = entry;
            if (BusinessLogic.isEntryCheck)
            {
                da.SetSuppressing();
            }
            else
            {
                da.SetLiberation();
            }
        }

        #endregion


        #region "Biz メソッド"

        /// <summary>
        /// Entity クラスのインスタンスを生成します。
        /// </summary>
        /// <returns>生成した Entity を返却します。</returns>
        public override Entity New()
        {
            // A new definition comes from da.Create and is wrapped in "New" mode with an empty
            // protocol string. No schema check or entry check runs at this point.
            Logging.DebugBegan();

            ApplicationFlow instance = da.Create();
            return new ApplicationFlowEntity(instance, "New", string.Empty);
        }

        /// <summary>
        /// フロー定義ファイルを読み込み、Entity クラスのインスタンスを生成します。
        /// </summary>
        /// <param name="protocol">プロトコルを指定します。</param>
        /// <param name="name">フロー定義名を指定します。</param>
        /// <param name="isSchemaCheck">true の場合、フロー定義の XML スキーマの検証します、
        /// false の場合、フロー定義の XML スキーマの検証を行いません。</param>
        /// <returns>生成した Entity を返却します。</returns>
        public Entity Edit(string protocol, string name, bool isSchemaCheck)
        {
            // Edit and Copy differ only in the mode string passed to ApplicationFlowEntity and in
            // how the failure text is built. Both assign a new el before da.Check, so this call's
            // list holds no earlier entries.
            Logging.DebugBegan();

            Entity result = null;
            el = new ErrorList();

            try
            {
                // With isSchemaCheck on, da.Check runs first. An invalid schema yields an
                // ErrorEntity instead of a flow entity, so the caller must test which kind of
                // entity it got back.
                if (isSchemaCheck)
                {
                    da.Check(name);
                    if (da.IsCorrectSchema())
                    {
                        // On a valid schema this reads the stored definition, as the unchecked
                        // branch does.
                        result = new ApplicationFlowEntity(da.Read(name), "Edit", protocol);
                    }
                    else
                    {
                        // The ErrorEntity carries el, so the caller receives whatever entries were
                        // added to el while da.Check ran, and no flow.
                        result = new ErrorEntity(el);
                    }
                }
                else
                {
                    result = new ApplicationFlowEntity(da.Read(name), "Edit", protocol);
                }

                return result;
            }
            catch (Exception ex)
            {
                // Any failure while checking or reading is rethrown as a plain Exception. Its text
                // is the 10202150 message, a line break, then the same message filled with the
                // flow name and the inner message. The original exception is not attached as
                // InnerException.
                throw new Exception(string.Format(
                    "{0}{1}{2}", getMessage("10202150"), Environment.NewLine, getVariableMessage("10202150", name, ex.Message)));
            }
        }

        /// <summary>
        /// フロー定義ファイルを読み込み、コピーしたフロー定義ファイルの名前を設定した Entity クラスのインスタンスを生成します。
        /// </summary>
        /// <param name="protocol">プロトコルを指定します。</param>
        /// <param name="name">コピー元のフロー定義名を指定します。</param>
        /// <param name="isSchemaCheck">true の場合、フロー定義の XML スキーマの検証します、
        /// false の場合、フロー定義の XML スキーマの検証を行いません。</param>
        /// <returns>生成した Entity を返却します。</returns>
        public Entity Copy(string protocol, string name, bool isSchemaCheck)
        {
            // Follows the same path as Edit(protocol, name, isSchemaCheck), but both entity
            // constructions use the mode "Copy".
            Logging.DebugBegan();

            Entity result = null;
            el = new ErrorList();

            try
            {
                if (isSchemaCheck)
                {
                    da.Check(name);
                    if (da.IsCorrectSchema())
                    {
                        result = new ApplicationFlowEntity(da.Read(name), "Copy", protocol);
                    }
                    else
                    {
                        result = new ErrorEntity(el);
                    }
                }
                else
                {
                    result = new ApplicationFlowEntity(da.Read(name), "Copy", protocol);
                }

                return result;
            }
            catch (Exception ex)
            {
                // Here the failure text is a single getMessage call with the flow name and the
                // inner message, without the header and line-break layout that Edit builds.
                throw new Exception(getMessage("10202150", name, ex.Message));
            }
        }

        /// <summary>
        /// フロー定義のチェックを行います。
        /// </summary>
        /// <param name="protocol">プロトコルを指定します。</param>
        /// <param name="name">フロー定義名を指定します。</param>
        /// <returns>false の場合、チェックエラーがないことを示します、
        /// true の場合、チェックエラーが１件以上あることを示します。</returns>
        public ErrorList Check(string protocol, string name)
        {
            // The entity check runs only when da.IsCorrectSchema reports the file valid. Otherwise
            // el is returned as it stands after da.Check, with no entity checks added.
            Logging.DebugBegan();

            el = new ErrorList();
            da.Check(name);
            if (da.IsCorrectSchema())
            {
                // The definition is read in "Edit" mode. Check(Entity) assigns a new list to el
                // while it runs, so the el returned below is the list that call built.
                ApplicationFlowEntity entity = new ApplicationFlowEntity(da.Read(name), "Edit", protocol);
                el.AddRange(this.Check(entity));
            }

            return el;
        }

        /// <summary>
        /// ライセンスのチェックを行います。
        /// </summary>
        /// <param name="entity">Entity クラスの参照を渡します。</param>
        /// <returns>false の場合、ライセンスが有効であることを示します、
        /// true の場合、ライセンスが無効であることを示します。</returns>
        public ErrorList CheckLicense(Entity entity)
        {
            // Only the Flow function of the license is tested. On failure, the message from the
            // license check is both logged with putError and added to el, so an empty list means
            // the function is active.
            Logging.DebugBegan();

            el = new ErrorList();
            ApplicationFlow instance = (ApplicationFlow)entity.GetSource();

            // ライセンス認証します。
            Neo.License license = new Neo.License();
            string function, message;

            if (!license.IsActivateFunctionCheck(Neo.License.FunctionMode.Flow, out function, out message))
            {
                BusinessLogic.putError("10202157", instance.Name, message);
                el.Add(new ErrorInfoEx(getMessage("10202157", instance.Name, message)));
            }

            return el;
        }

        /// <summary>
        /// 同一名称のフロー定義存在有無をチェックします。
        /// </summary>
        /// <param name="entity">Entity クラスの参照を渡します。</param>
        /// <returns>true の場合、同一名称のフロー定義が存在する事を示します、
        /// false の場合、同一名称のフロー定義が存在しない事を示します。</returns>
        public ErrorList CheckExistence(Entity entity)
        {
            // The name match is left to da.Exist. When a definition exists, the error carries the
            // control name mapped to Name on this entity.
            Logging.DebugBegan();

            el = new ErrorList();
            ApplicationFlow instance = (ApplicationFlow)entity.GetSource();

            // 同一名称のフロー定義の存在をチェックします。
            if (da.Exist(instance.Name))
            {
                el.Add(new ErrorInfoEx(
                    string.Empty, getMessage("10202250", instance.Name), this.getControlName(entity, "Name")));
            }

            return el;
        }

        /// <summary>
        /// フロー定義を検証するスキーマに誤りがある場合のメッセージを取得します。
        /// </summary>
        /// <param name="data">メッセージ関連データします。</param>
        private void getInvalidSettingMessageDelegate(object[] data)
        {
            // The first element of data is the message ID and the rest are its replacement
            // strings. For data {"ID", "a", "b"} this gives messageID "ID" and replaceStrings
            // {"a", "b"}; for a one-element array the copy is skipped. data needs at least one
            // element, and Array.Copy into a string array throws if a later element is not a
            // string.
            string messageID = data[0].ToString();
            string[] replaceStrings = new string[data.Length - 1];
            if (replaceStrings.Length > 0)
            {
                System.Array.Copy(data, 1, replaceStrings, 0, replaceStrings.Length);
            }

            // Each message adds one entry tagged "schema" with an empty text. el therefore counts
            // the schema messages, while their text goes only to putError.
            el.Add(new ErrorInfo("schema", string.Empty));
            BusinessLogic.putError(messageID, replaceStrings);
        }

        /// <summary>
        /// Entityのチェックを行います。
        /// </summary>
        /// <param name="entity">Entity クラスの参照を渡します。</param>
        /// <returns>false の場合、チェックエラーがないことを示します、
        /// true の場合、チェックエラーが１件以上あることを示します。</returns>
        public override ErrorList Check(Entity entity)
        {
            // Entry mode and validation mode exclude each other. With isEntryCheck on, field
            // checks run on the entity held in memory. With it off, an AfpDa built for the
            // entity's name is validated against StaticHelper.GetIndex().
            Logging.DebugBegan();

            el = new ErrorList();

            if (BusinessLogic.isEntryCheck)
            {
                // The flow type check runs first. The other three checks run only if it added
                // nothing, and then all three run and each can add entries.
                this.checkApplicationFlowType((ApplicationFlowEntity)entity);
                if (0 >= el.Count)
                {
                    this.checkIndispensability((ApplicationFlowEntity)entity);
                    this.checkIllegalCharacters((ApplicationFlowEntity)entity);
                    this.checkFileName((ApplicationFlowEntity)entity);
                }
            }
            else
            {
                // Validation errors reach el only through getInvalidSettingMessageDelegate, which
                // adds one "schema" entry per reported message.
                new AfpDa(((ApplicationFlow)entity.GetSource()).Name)
                {
                    GetInvalidSettingMessage = new GetInvalidMessage(this.getInvalidSettingMessageDelegate)
                }.Validate(StaticHelper.GetIndex());
            }

            return el;
        }

        /// <summary>
        /// フロー定義で制御するアプリケーションのチェックを行います。
        /// </summary>
        /// <param name="entity">Entity クラスの参照を渡します。</param>
        /// <returns>ErrorList クラスのインスタンスを返却します。</returns>
        public ErrorList CheckApplications(ApplicationFlowEntity entity)
        {
            // Each of the six slots is checked by its own setting class and reported against the
            // control IsFirstActive to IsSixthActive. Each failing slot adds one entry with that
            // sub-list's joined messages. Entries go into the field el without clearing it first,
            // so entries left by an earlier check call stay in the returned list.
            Logging.DebugBegan();

            // StaticData.IsEntryCheck is on for the span of this method and is set off again just
            // before the return.
            StaticData.IsEntryCheck = true;

            // This local el shadows the field. It holds each sub-check's result, while this.el
            // gathers what the method returns.
            ErrorList el;
            ClassesV1.ApplicationFlow applicationFlowV1;
            UserProgram userProgram;
            ClassesV1.Any anyConvert;
            ClassesV1.Com comConvert;
            ClassesV1.Merge mergeConvert;

            // Slots 1 to 4 are checked on the converted ClassesV1 copy, and slots 0 and 5 on the
            // original flow through UserProgramBiz. The casts need slots 0 and 5 to be
            // UserProgram, 1 and 3 Any, 2 Com and 4 Merge; any other type throws
            // InvalidCastException.
            applicationFlowV1 = BusinessLogics.Convert((ApplicationFlow)entity.GetSource());
            userProgram = (UserProgram)((ApplicationFlow)entity.GetSource()).Sequence.Applications[0];
            // UserProgramBiz gets the whole flow and the slot index 0. Its Edit builds the entity
            // that its Check then validates.
            UserProgramBiz userProgramBiz = new UserProgramBiz(((ApplicationFlow)entity.GetSource()), 0);
            UserProgramEntity userProgramEntity = userProgramBiz.Edit();
            el = userProgramBiz.Check(userProgramEntity);
            if (0 < el.Count)
            {
                // Only the joined messages of the sub-list are kept, in one entry tied to the
                // IsFirstActive control.
                this.el.Add(new ErrorInfoEx(string.Empty, el.GetMessages(), this.getControlName(entity, "IsFirstActive")));
            }

            anyConvert = (ClassesV1.Any)applicationFlowV1.Sequence.Applications[1];
            AnySetting anySetting1 = new AnySetting(applicationFlowV1, anyConvert);
            // AnySetting checks slot 1 of the converted flow, and its list becomes the entry for
            // IsSecondActive.
            el = anySetting1.Check();
            if (0 < el.Count)
            {
                this.el.Add(new ErrorInfoEx(string.Empty, el.GetMessages(), this.getControlName(entity, "IsSecondActive")));
            }

            comConvert = (ClassesV1.Com)applicationFlowV1.Sequence.Applications[2];
            // The exact runtime type picks the communication check. Because GetType is compared
            // for equality, a subclass of Jxc or Zgn would match neither branch. Both branches
            // pass the entity's protocol to Check.
            if (comConvert.GetType() == typeof(ClassesV1.Jxc))
            {
                el = new JxcSetting(applicationFlowV1, comConvert).Check(entity.Protocol);
            }
            else if (comConvert.GetType() == typeof(ClassesV1.Zgn))
            {
                el = new ZgnSetting(applicationFlowV1, comConvert).Check(entity.Protocol);
            }

            if (0 < el.Count)
            {
                this.el.Add(new ErrorInfoEx(string.Empty, el.GetMessages(), this.getControlName(entity, "IsThirdActive")));
            }

            anyConvert = (ClassesV1.Any)applicationFlowV1.Sequence.Applications[3];
            AnySetting anySetting2 = new AnySetting(applicationFlowV1, anyConvert);
            el = anySetting2.Check();
            if (0 < el.Count)
            {
                this.el.Add(new ErrorInfoEx(string.Empty, el.GetMessages(), this.getControlName(entity, "IsFourthActive")));
            }

            // Slot 4 is checked by MergeSetting and reported against IsFifthActive.
            mergeConvert = (ClassesV1.Merge)applicationFlowV1.Sequence.Applications[4];
            MergeSetting mergeSetting = new MergeSetting(applicationFlowV1, mergeConvert);
            el = mergeSetting.Check();
            if (0 < el.Count)
            {
                this.el.Add(new ErrorInfoEx(string.Empty, el.GetMessages(), this.getControlName(entity, "IsFifthActive")));
            }

            // Slot 5 repeats the slot 0 check with index 5 and reports against IsSixthActive.
            userProgram = (UserProgram)((ApplicationFlow)entity.GetSource()).Sequence.Applications[5];
            userProgramBiz = new UserProgramBiz(((ApplicationFlow)entity.GetSource()), 5);
            userProgramEntity = userProgramBiz.Edit();
            el = userProgramBiz.Check(userProgramEntity);
            if (0 < el.Count)
            {
                this.el.Add(new ErrorInfoEx(string.Empty, el.GetMessages(), this.getControlName(entity, "IsSixthActive")));
            }

            // For example, if slot 2 failed its Zgn check, this.el already has one entry, so
            // neither CheckSequence nor the active-slot test runs.
            if (0 >= this.el.Count)
            {
                // CheckSequence appends to this.el, so the second count test sees its entries and
                // skips the active-slot test when it found any.
                this.CheckSequence(entity);
                if (0 >= this.el.Count)
                {
                    bool activeApplication = false;
                    string[] names;

                    // The loop stops at the first active slot. When no slot in the sequence is
                    // active, one 10202262 error lists all six control names and the flow name.
                    foreach (ApplicationUnit unit in ((ApplicationFlow)entity.GetSource()).Sequence.Applications)
                    {
                        if (unit.IsActive)
                        {
                            activeApplication = true;
                            break;
                        }
                    }

                    if (!activeApplication)
                    {
                        names = new string[]
                        {
                            this.getControlName(entity, "IsFirstActive"),
                            this.getControlName(entity, "IsSecondActive"),
                            this.getControlName(entity, "IsThirdActive"),
                            this.getControlName(entity, "IsFourthActive"),
                            this.getControlName(entity, "IsFifthActive"),
                            this.getControlName(entity, "IsSixthActive")
                        };
                        this.el.Add(this.getError("10202262", names, ((ApplicationFlow)entity.GetSource()).Name));
                    }
                }
            }

            StaticData.IsEntryCheck = false;

            return this.el;
        }

        /// <summary>
        /// Entityバージョンチェックを行います。
        /// </summary>
        /// <param name="update">読み込んだフロー定義の Entity を渡します。</param>
        /// <param name="current">現在編集中の Entity を渡します。</param>
        /// <returns>true の場合、編集済である事を示します、
        /// false の場合、編集されていない事を示します。</returns>
        public override bool IsDifferent(Entity update, Entity current)
        {
            // Names are compared with string.Equals, so a difference in case counts as different.
            // A renamed flow is reported as changed without calling base.IsDifferent.
            Logging.DebugBegan();

            bool result = false;

            if (!((ApplicationFlow)update.GetSource()).Name.Equals(((ApplicationFlow)current.GetSource()).Name))
            {
                result = true;
            }
            else
            {
                result = base.IsDifferent(update, current);
            }

            return result;
        }

        /// <summary>
        /// フロー定義ファイルを保存します。
        /// </summary>
        /// <param name="entity">Entity クラスの参照を渡します。</param>
        /// <returns>フロー定義ファイルの保存で発生したエラーのリストを返します。</returns>
        public ErrorList Save(Entity entity)
        {
            // For the write, data access goes to liberation mode and entry checking goes off.
            // Afterwards both are set to suppressing mode and on, whatever they were before the
            // call. The catch blocks take any Exception from the try, so the restoring lines also
            // run after a failed write.
            Logging.DebugBegan();

            da.SetLiberation();
            BusinessLogic.isEntryCheck = false;
            el = new ErrorList();

            try
            {
                // A successful write logs info 10202100 with the flow name and leaves el empty.
                da.Write((ApplicationFlow)entity.GetSource());
                BusinessLogic.putInfo("10202100", ((ApplicationFlow)entity.GetSource()).Name);
            }
            catch (Neo.LicenseViolationException licenseViolationException)
            {
                // The three handlers differ only in the tag "License", "IO" or "Exception". Each
                // one adds the same header, line break and detail text and logs message 10202157
                // with putError. The license handler comes first so that type is tagged "License"
                // before the broader handlers can take it.
                ApplicationFlow instance = (ApplicationFlow)entity.GetSource();
                el.Add(new ErrorInfoEx("License", string.Format(
                    "{0}{1}{2}", getMessage("10202157"), Environment.NewLine, getVariableMessage("10202157", instance.Name, licenseViolationException.Message))));

                BusinessLogic.putError("10202157", instance.Name, licenseViolationException.Message);
            }
            catch (IOException ioException)
            {
                ApplicationFlow instance = (ApplicationFlow)entity.GetSource();
                el.Add(new ErrorInfoEx("IO", string.Format(
                    "{0}{1}{2}", getMessage("10202157"), Environment.NewLine, getVariableMessage("10202157", instance.Name, ioException.Message))));

                BusinessLogic.putError("10202157", instance.Name, ioException.Message);
            }
            catch (Exception ex)
            {
                ApplicationFlow instance = (ApplicationFlow)entity.GetSource();
                el.Add(new ErrorInfoEx("Exception", string.Format(
                    "{0}{1}{2}", getMessage("10202157"), Environment.NewLine, getVariableMessage("10202157", instance.Name, ex.Message))));

                BusinessLogic.putError("10202157", instance.Name, ex.Message);
            }

            da.SetSuppressing();
            BusinessLogic.isEntryCheck = true;
            return el;
        }

        /// <summary>
        /// フロー定義ツリーの編集を行います。
        /// </summary>
        /// <returns>FlowTreeEntity クラスのインスタンスを返却します。</returns>
        public override Entity Edit()
        {
            // Builds the tree list as a DataSet with the TreeNodeInlineList schema. It adds one
            // row per usable setting in the index, then one BOX row per Jxc receive user, then
            // copies of rows for each schedule and file monitor launcher. An exception outside the
            // per-setting try makes the whole method return null.
            Logging.DebugBegan();

            ResultStatus resultStatus = new ResultStatus();
            // An exitCode of 0 selects the base FileType index, and any other value, including
            // this int.MinValue default, shifts FileType by a fixed offset while Order keeps the
            // base index.
            int exitCode = int.MinValue;

            try
            {
                DataSet ds = new DataSet();
                da.Create(ds, XsdAccess.GetSchema("TreeNodeInlineList.xsd"));

                // アプリケーション取得して再開可能かどうか調べる為に必要
                Schedule.Biz.Watch scheduleWatch = new Schedule.Biz.Watch();
                // The schedule settings are passed to GetSettingList here, and their Setting table
                // drives the schedule launcher rows added after the main loop.
                DataSet scheduleSetting = scheduleWatch.InitialSetting();
                scheduleWatch.GetSettingList(scheduleSetting);

                Neo.FileMonitor.Biz.Watch fileMonitorWatch = new Neo.FileMonitor.Biz.Watch();
                // The file monitor settings are loaded the same way and used for the file monitor
                // launcher rows at the end.
                DataSet fileMonitorSetting = fileMonitorWatch.InitialSetting();
                fileMonitorWatch.GetSettingList(fileMonitorSetting);

                // 復旧対象であるかどうか調べる為に必要
                TreePane treePane = new TreePane() { IsPutLog = false };
                Entity register = treePane.Edit();
                treePane.IsPutLog = true;
                // The register document is expected to have an Index root whose User elements hold
                // File children. The Zgn lookup reads Name and SendOrReceive from them.
                XDocument document = (XDocument)register.GetSource();

                // 再開可能かどうか調べる為に必要
                foreach (XElement setting in StaticHelper.GetIndex().Element("Settings").Elements("Setting"))
                {
                    // A missing child element makes .Value throw. The empty catch at the end of
                    // this loop then drops that setting with no row and no log.
                    string flowName = setting.Element("Name").Value;
                    try
                    {
                        // Send is detected without regard to case through ToUpper, while the
                        // Protocol comparisons below use the exact strings Jxc and Zgn.
                        if (setting.Element("SendOrReceive").Value.ToUpper().Equals("SEND"))
                        {
                            // 送信設定の場合
                            string protocol = setting.Element("Protocol").Value.ToUpper();
                            string user = setting.Element("User").Value;
                            string fileName = setting.Element("File").Value;

                            // For a send setting, the exit code depends only on whether sends of
                            // this file are still being processed. A count above zero gives
                            // int.MinValue and zero gives 0.
                            ReceiveInformationBiz receiveInformationBiz = new ReceiveInformationBiz(protocol, user);
                            if (0 < receiveInformationBiz.CountSendProcessing(fileName))
                            {
                                exitCode = int.MinValue;
                            }
                            else
                            {
                                exitCode = 0;
                            }
                        }
                        else
                        {
                            //受信設定の場合
                            exitCode = resultStatus.GetExitCode(resultStatus.Read(flowName));
                        }

                        // The row is created before the branches. The continue statements below
                        // leave it unattached, so only settings that reach the Add at the end
                        // produce a row.
                        DataRow row = ds.Tables["TreeNodeInlineList"].NewRow();
                        row[InlineListColumns.Name.ToString()] = flowName;
                        // The setting's comment is copied for every kind of row.
                        row[InlineListColumns.Comment.ToString()] = setting.Element("Comment").Value;
                        
                        // ディレクトリがBOXの場合
                        if (setting.Element("User").Value.Equals(string.Empty))
                        {
                            // Settings with an empty User get the no-user type and user text. For
                            // example, a nonzero exit code gives a FileType equal to the no-file
                            // index plus 26, while Order stays at the plain index. Text is the
                            // flow name alone.
                            row[InlineListColumns.UserType.ToString()] = int.Parse(Statements.IndexOfNoUser);
                            row[InlineListColumns.User.ToString()] = Statements.NoUser;
                            int codeIndexOfNoFile = Common.TryParseInt(Statements.IndexOfNoFile);
                            row[InlineListColumns.FileType.ToString()] = exitCode == 0 ? codeIndexOfNoFile : codeIndexOfNoFile + 26;
                            row[InlineListColumns.Order.ToString()] = codeIndexOfNoFile;
                            row[InlineListColumns.File.ToString()] = string.Empty;
                            row[InlineListColumns.Text.ToString()] = flowName;
                        }
                        else
                        {
                            // Only Zgn settings are checked against the register. The setting is
                            // dropped when no File under the register User of the same name
                            // matches its file name and its direction, and direction is compared
                            // without regard to case. Jxc settings skip this lookup.
                            if (
                                setting.Element("Protocol").Value.Equals(PROTOCOL_ZGN) && document.Element("Index").Elements("User")
                                .Where(c => c.Element("Name").Value.Equals(setting.Element("User").Value))
                                .Elements("File").Where(c => c.Element("Name").Value.Equals(setting.Element("File").Value) && c.Element("SendOrReceive").Value.ToUpper().Equals(setting.Element("SendOrReceive").Value.ToUpper())).Count() == 0)
                            {
                                // ファイルディレクトリ定義書の登録がない場合
                                bool beforeIsEntryCheck = BusinessLogic.isEntryCheck;
                                // isEntryCheck is turned off just for this putError call and then
                                // restored, the same pattern used at the other logging points. The
                                // flow name is logged without its extension.
                                BusinessLogic.isEntryCheck = false;
                                BusinessLogic.putError(
                                    "10202153",
                                    Path.GetFileNameWithoutExtension(flowName),
                                    Statements.MessageNoSettingFile);
                                BusinessLogic.isEntryCheck = beforeIsEntryCheck;
                                continue;
                            }
                            else
                            {
                                // ファイルディレクトリ定義書の登録がある場合
                                if (setting.Element("Protocol").Value.Equals(PROTOCOL_JXC))
                                {
                                    // A protocol other than Jxc or Zgn leaves UserType unset but
                                    // still fills Protocol, User and File.
                                    row[InlineListColumns.UserType.ToString()] = int.Parse(Statements.IndexOfJxcUser);
                                }
                                else if (setting.Element("Protocol").Value.Equals(PROTOCOL_ZGN))
                                {
                                    row[InlineListColumns.UserType.ToString()] = int.Parse(Statements.IndexOfZgnUser);
                                }
                                row[InlineListColumns.Protocol.ToString()] = setting.Element("Protocol").Value;
                                row[InlineListColumns.User.ToString()] = setting.Element("User").Value;
                                row[InlineListColumns.File.ToString()] = setting.Element("File").Value;
                            }

                            // FileType and Order are set only for Jxc or Zgn with direction Send
                            // or Receive. Jxc adds 24 and Zgn adds 12 to the base index when
                            // exitCode is not 0. For example, a Zgn receive setting whose result
                            // status gives exit code 3 gets a FileType of the Zgn receive index
                            // plus 12.
                            if (setting.Element("SendOrReceive").Value.ToUpper().Equals("SEND"))
                            {
                                if (setting.Element("Protocol").Value.Equals(PROTOCOL_JXC))
                                {
                                    int codeIndexOfSend = Common.TryParseInt(Statements.IndexOfJxcSend);
                                    row[InlineListColumns.FileType.ToString()] = exitCode == 0 ? codeIndexOfSend : codeIndexOfSend + 24;
                                    row[InlineListColumns.Order.ToString()] = codeIndexOfSend;
                                }
                                else if (setting.Element("Protocol").Value.Equals(PROTOCOL_ZGN))
                                {
                                    int codeIndexOfSend = Common.TryParseInt(Statements.IndexOfZgnSend);
                                    row[InlineListColumns.FileType.ToString()] = exitCode == 0 ? codeIndexOfSend : codeIndexOfSend + 12;
                                    row[InlineListColumns.Order.ToString()] = codeIndexOfSend;
                                }
                            }
                            else if (setting.Element("SendOrReceive").Value.ToUpper().Equals("RECEIVE"))
                            {
                                if (setting.Element("Protocol").Value.Equals(PROTOCOL_JXC))
                                {
                                    int codeIndexOfReceive = Common.TryParseInt(Statements.IndexOfJxcReceive);
                                    row[InlineListColumns.FileType.ToString()] = exitCode == 0 ? codeIndexOfReceive : codeIndexOfReceive + 24;
                                    row[InlineListColumns.Order.ToString()] = codeIndexOfReceive;
                                }
                                else if (setting.Element("Protocol").Value.Equals(PROTOCOL_ZGN))
                                {
                                    int codeIndexOfReceive = Common.TryParseInt(Statements.IndexOfZgnReceive);
                                    row[InlineListColumns.FileType.ToString()] = exitCode == 0 ? codeIndexOfReceive : codeIndexOfReceive + 12;
                                    row[InlineListColumns.Order.ToString()] = codeIndexOfReceive;
                                }
                            }
                            else
                            {
                                // A direction other than Send or Receive is logged as 10202153,
                                // and the setting is skipped without a row.
                                bool beforeIsEntryCheck = BusinessLogic.isEntryCheck;
                                BusinessLogic.isEntryCheck = false;
                                BusinessLogic.putError("10202153", Path.GetFileNameWithoutExtension(flowName), Statements.MessageNoSettingFile);
                                BusinessLogic.isEntryCheck = beforeIsEntryCheck;
                                continue;
                            }

                            // Text joins the flow name and the file, so flow F1 with file a.dat
                            // shows as "F1 <a.dat>".
                            row[InlineListColumns.Text.ToString()] = string.Format("{0} <{1}>", flowName, setting.Element("File").Value);
                        }

                        ds.Tables["TreeNodeInlineList"].Rows.Add(row);

                    }
                    catch (Exception)
                    {
                    }

                }
                #region ガイドあり／なしで分ける処理
                //ソート用データビューを作成
                DataView dvFlowUserFile = new DataView(ds.Tables["TreeNodeInlineList"]);
                // Only Jxc receive rows, normal or error, are in this view. They are sorted by
                // User and File so that each user's rows sit together.
                dvFlowUserFile.RowFilter = Utility.QualifyWhereCondition("FileType = {0} Or FileType = {1}",
                    Statements.IndexOfJxcReceive,
                    Statements.IndexOfJxcReceiveError);
                dvFlowUserFile.Sort = string.Format("{0}, {1}", InlineListColumns.User, InlineListColumns.File);

                string currentUser = string.Empty;

                foreach (DataRowView ndRowView in dvFlowUserFile)
                {
                    // Because the view is sorted by user, comparing with the last handled user
                    // gives at most one BOX row per user.
                    if (currentUser.Equals(ndRowView[InlineListColumns.User.ToString()].ToString()))
                    {
                        continue;
                    }

                    if (ndRowView[InlineListColumns.Protocol.ToString()].ToString().Equals(PROTOCOL_ZGN))
                    {
                        continue;
                    }

                    currentUser = ndRowView[InlineListColumns.User.ToString()].ToString();

                    // The BOX status is read under the user name with BOX appended, so user U1 is
                    // looked up as U1BOX.
                    exitCode = resultStatus.GetExitCode(resultStatus.Read(string.Format("{0}BOX", currentUser)));

                    // The BOX row copies Protocol, UserType and User from the first row of that
                    // user. It takes JxBox as Name and Text and gets an empty File and Comment.
                    DataRow newRow = ds.Tables["TreeNodeInlineList"].NewRow();
                    newRow[InlineListColumns.Protocol.ToString()] = ndRowView[InlineListColumns.Protocol.ToString()];
                    newRow[InlineListColumns.UserType.ToString()] = ndRowView[InlineListColumns.UserType.ToString()];
                    newRow[InlineListColumns.User.ToString()] = ndRowView[InlineListColumns.User.ToString()];
                    newRow[InlineListColumns.Name.ToString()] = Statements.JxBox;
                    newRow[InlineListColumns.Comment.ToString()] = string.Empty;
                    int codeIndexOfBox = Common.TryParseInt(Statements.IndexOfJxcBox);
                    // FileType follows the same plus-24 rule as the other Jxc rows, based on the
                    // BOX exit code read above.
                    newRow[InlineListColumns.FileType.ToString()] = exitCode == 0 ? codeIndexOfBox : codeIndexOfBox + 24;
                    newRow[InlineListColumns.Order.ToString()] = codeIndexOfBox;
                    newRow[InlineListColumns.File.ToString()] = string.Empty;
                    newRow[InlineListColumns.Text.ToString()] = Statements.JxBox;

                    ds.Tables["TreeNodeInlineList"].Rows.Add(newRow);
                }

                dvFlowUserFile.RowFilter = string.Empty;
                #endregion

                #region タイマー起動
                // For each schedule setting, the first flow row whose User and Name equal the
                // schedule's User and Flow is copied and marked as a schedule launch. A schedule
                // with an empty Flow instead copies the user's BOX row.
                DataView dvSchedule = new DataView(scheduleSetting.Tables["Setting"]);

                foreach (DataRowView drvSchedule in dvSchedule)
                {
                    dvFlowUserFile.RowFilter = Utility.QualifyWhereCondition("User = '{0}' And Name = '{1}'",
                        drvSchedule["User"].ToString(),
                        drvSchedule["Flow"].ToString());

                    // At most one copy is added per schedule row, taken from the first row the
                    // filtered view yields.
                    if (dvFlowUserFile.Count > 0)
                    {
                        DataRowView drvFlowUserFile = dvFlowUserFile[0];
                        DataRow newRow = ds.Tables["TreeNodeInlineList"].NewRow();
                        foreach (DataColumn col in ds.Tables["TreeNodeInlineList"].Columns)
                        {
                            // Each column is copied by name, so the new row keeps the flow's
                            // protocol, types, order and file before the launcher fields are set.
                            newRow[col.ToString()] = drvFlowUserFile[col.ToString()];
                        }

                        newRow[InlineListColumns.LaunchingType.ToString()] = Statements.IndexOfSchedule;
                        newRow[InlineListColumns.LauncherName.ToString()] = drvSchedule["Schedule"]; ;
                        // Launcher rows show Name, File and User, for example "F1 <a.dat> U1".
                        // They take their comment from the schedule, not from the flow.
                        newRow[InlineListColumns.Text.ToString()] = string.Format("{0} <{1}> {2}",
                            newRow[InlineListColumns.Name.ToString()],
                            newRow[InlineListColumns.File.ToString()],
                            newRow[InlineListColumns.User.ToString()]);
                        newRow[InlineListColumns.Comment.ToString()] = drvSchedule["Comment"];

                        ds.Tables["TreeNodeInlineList"].Rows.Add(newRow);
                    }

                    //BOX（スケジュール）の場合
                    else if (drvSchedule["Flow"].ToString().Equals(string.Empty))
                    {
                        // When no flow row matched and Flow is empty, the schedule is tied to the
                        // user's BOX row and shows "box" in place of the file. If neither matches,
                        // the schedule adds nothing.
                        dvFlowUserFile.RowFilter = Utility.QualifyWhereCondition("User = '{0}' AND Name = '{1}'",
                            drvSchedule["User"].ToString(),
                            Statements.JxBox);

                        if (dvFlowUserFile.Count > 0)
                        {
                            DataRowView drvFlowUserFile = dvFlowUserFile[0];
                            DataRow newRow = ds.Tables["TreeNodeInlineList"].NewRow();
                            foreach (DataColumn col in ds.Tables["TreeNodeInlineList"].Columns)
                            {
                                newRow[col.ToString()] = drvFlowUserFile[col.ToString()];
                            }

                            newRow[InlineListColumns.LaunchingType.ToString()] = Statements.IndexOfSchedule;
                            newRow[InlineListColumns.LauncherName.ToString()] = drvSchedule["Schedule"]; ;
                            newRow[InlineListColumns.Text.ToString()] = string.Format(
                                "{0} <{1}> {2}",
                                newRow[InlineListColumns.Name.ToString()],
                                "box",
                                newRow[InlineListColumns.User.ToString()]);

                            newRow[InlineListColumns.Comment.ToString()] = drvSchedule["Comment"];

                            ds.Tables["TreeNodeInlineList"].Rows.Add(newRow);
                        }
                    }
                }

                // The schedule data is disposed once its rows are copied, and the view filter is
                // cleared before the file monitor pass.
                scheduleSetting.Dispose();
                if (scheduleWatch != null)
                {
                    scheduleWatch = null;
                }

                dvSchedule.Dispose();
                dvFlowUserFile.RowFilter = string.Empty;

                // The file monitor pass repeats the schedule pass, using the FileMonitor column as
                // launcher name and IndexOfFileWatch as launching type.
                DataView dvFileMonitor = new DataView(fileMonitorSetting.Tables["Setting"]);

                foreach (DataRowView drvFileMonitor in dvFileMonitor)
                {
                    dvFlowUserFile.RowFilter = Utility.QualifyWhereCondition("User = '{0}' And Name = '{1}'",
                        drvFileMonitor["User"].ToString(),
                        drvFileMonitor["Flow"].ToString());
                    if (dvFlowUserFile.Count > 0)
                    {
                        DataRowView drvFlowUserFile = dvFlowUserFile[0];
                        DataRow newRow = ds.Tables["TreeNodeInlineList"].NewRow();
                        foreach (DataColumn col in ds.Tables["TreeNodeInlineList"].Columns)
                        {
                            newRow[col.ToString()] = drvFlowUserFile[col.ToString()];
                        }

                        newRow[InlineListColumns.LaunchingType.ToString()] = Statements.IndexOfFileWatch;
                        newRow[InlineListColumns.LauncherName.ToString()] = drvFileMonitor["FileMonitor"]; ;
                        newRow[InlineListColumns.Text.ToString()] = string.Format(
                            "{0} <{1}> {2}",
                            newRow[InlineListColumns.Name.ToString()],
                            newRow[InlineListColumns.File.ToString()],
                            newRow[InlineListColumns.User.ToString()]);

                        newRow[InlineListColumns.Comment.ToString()] = drvFileMonitor["Comment"];


                        ds.Tables["TreeNodeInlineList"].Rows.Add(newRow);
                    }

                    //BOX（ファイル監視）の場合
                    else if (drvFileMonitor["Flow"].ToString().Equals(string.Empty))
                    {
                        // A file monitor with an empty Flow is tied to the user's BOX row in the
                        // same way as a BOX schedule.
                        dvFlowUserFile.RowFilter = Utility.QualifyWhereCondition("User = '{0}' AND Name = '{1}'",
                            drvFileMonitor["User"].ToString(),
                            Statements.JxBox);

                        if (dvFlowUserFile.Count > 0)
                        {
                            DataRowView drvFlowUserFile = dvFlowUserFile[0];
                            DataRow newRow = ds.Tables["TreeNodeInlineList"].NewRow();
                            foreach (DataColumn col in ds.Tables["TreeNodeInlineList"].Columns)
                            {
                                newRow[col.ToString()] = drvFlowUserFile[col.ToString()];
                            }

                            newRow[InlineListColumns.LaunchingType.ToString()] = Statements.IndexOfFileWatch;
                            newRow[InlineListColumns.LauncherName.ToString()] = drvFileMonitor["FileMonitor"]; ;
                            newRow[InlineListColumns.Text.ToString()] = string.Format(
                                "{0} <{1}> {2}",
                                newRow[InlineListColumns.Name.ToString()],
                                "box",
                                newRow[InlineListColumns.User.ToString()]);

                            newRow[InlineListColumns.Comment.ToString()] = drvFileMonitor["Comment"];

                            ds.Tables["TreeNodeInlineList"].Rows.Add(newRow);
                        }
                    }
                }

                // The file monitor data is disposed after its rows are copied.
                fileMonitorSetting.Dispose();
                if (fileMonitorWatch != null)
                {
                    fileMonitorWatch = null;
                }

                dvFileMonitor.Dispose();
                dvFlowUserFile.RowFilter = string.Empty;

                //最終ソート
                dvFlowUserFile.Sort = string.Format(
                    "{0}, {1}, {2}, {3}",
                    InlineListColumns.User, InlineListColumns.File,
                    InlineListColumns.LaunchingType, InlineListColumns.LauncherName);
                #endregion

                dvFlowUserFile.Dispose();

                // The entity wraps the whole DataSet. A DataView sort does not reorder the rows of
                // the underlying table.
                return new FlowTreeEntity(ds);
            }
            catch (Exception)
            {
                // Any failure at this level, such as a missing Setting table, yields null rather
                // than a partial list.
                return null;
            }
        }

        /// <summary>
        /// 列挙型の取得をします。
        /// </summary>
        /// <param name="type">enum の型を指定します。</param>
        /// <param name="source">列挙型から取得する文字列を指定します。</param>
        /// <returns>object 型で引数で指定した列挙型を返却します。</returns>
        private object getEnumValue(Type type, string source)
        {
            // Enum.Parse here is case-sensitive and also accepts numeric strings. A name it cannot
            // parse is logged at debug level and null is returned, so callers must test for null
            // before casting.
            try
            {
                return Enum.Parse(type, source);
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            return null;
        }

        /// <summary>
        /// フローで実行できるアプリケーションリストの編集を行います。
        /// </summary>
        /// <param name="instance">ApplicationFlow クラスのインスタンスを渡します。</param>
        /// <returns>ExecutionEntity クラスのインスタンスを返却します。</returns>
        public ExecutionEntity Edit(ClassesV1.ApplicationFlow instance)
        {
            // Fills an ExecutionEntity for the given flow from the values held in StaticData. Any
            // exception while reading them returns null instead.
            Logging.DebugBegan();

            try
            {
                ExecutionEntity entry = new ExecutionEntity(instance);
                // Each option falls back to its second value unless StaticData matches the first
                // name exactly. For example, "wait" in lowercase gives NotWait.
                entry.ExclusiveControl = StaticData.ExclusiveControl.Equals(Parameters.ExclusiveControlOptionValues.Wait.ToString()) ? Parameters.ExclusiveControlOptionValues.Wait : Parameters.ExclusiveControlOptionValues.NotWait;
                entry.File = StaticData.File;
                entry.Flow = StaticData.ApplicationFlowName;
                entry.InFile = StaticData.InFile;
                entry.MessageId = StaticData.MessageId;
                entry.Mode = StaticData.Mode.Equals(Parameters.ModeOptionValues.Force.ToString()) ? Parameters.ModeOptionValues.Force : Parameters.ModeOptionValues.Start;
                // ModeOnStarting keeps the chosen mode as its text, "Force" or "Start".
                entry.ModeOnStarting = entry.Mode.ToString();
                entry.OutFile = StaticData.OutFile;
                // Jxc reads ReceiveType as Restart or Start, and every other protocol reads it
                // as Specified or All.
                if (StaticData.Protocol.Equals(Common.Protocol.Jxc.ToString()))
                {
                    entry.ReceiveType = StaticData.ReceiveType.Equals(Parameters.ReceiveTypeOptionValues.Restart.ToString()) ? Parameters.ReceiveTypeOptionValues.Restart : Parameters.ReceiveTypeOptionValues.Start;
                }
                else
                {
                    entry.ReceiveType = StaticData.ReceiveType.Equals(Parameters.ReceiveTypeOptionValues.Specified.ToString()) ? Parameters.ReceiveTypeOptionValues.Specified : Parameters.ReceiveTypeOptionValues.All;
                }

                entry.RelationId = StaticData.RelationId;
                entry.Starter = StaticData.Starter.Equals(Parameters.StarterOptionValues.Gui.ToString()) ? Parameters.StarterOptionValues.Gui : Parameters.StarterOptionValues.Command;
                entry.User = StaticData.User;
                entry.Valid = StaticData.Valid.Equals(Parameters.ValidOptionValues.On) ? Parameters.ValidOptionValues.On : Parameters.ValidOptionValues.Off;
                return entry;
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// ファイルディレクトリ定義から項目を取得し Entity クラスのインスタンスを生成します。
        /// </summary>
        /// <param name="protocol">Jxc だと jxc, 全銀だと zgn を指定します。</param>
        /// <param name="user">ユーザ名を指定します。</param>
        /// <param name="sendOrReceive">送受信を指定します。送信だと Send, 受信だと Receive を指定します。</param>
        /// <returns>Entity クラスのインスタンスを返却します。</returns>
        public Entity Edit(string protocol, string user, string sendOrReceive)
        {
            // Lists the index settings for one protocol, user and direction. Protocol and
            // direction are matched without regard to case, and the user exactly. Each match whose
            // definition fails the schema check is removed from its parent element before the
            // result is built.
            Logging.DebugBegan();

            Entity result = null;

            try
            {
                el = new ErrorList();

                // targets is a deferred query, so the loop walks a ToList copy. Removing elements
                // while enumerating the live query would change the sequence being read.
                IEnumerable<XElement> targets = StaticHelper.GetIndex().Root.Elements("Setting").Where(
                    c => c.Element("Protocol").Value.ToUpper().Equals(protocol.ToUpper()) &&
                    c.Element("User").Value.Equals(user) &&
                    c.Element("SendOrReceive").Value.ToUpper().Equals(sendOrReceive.ToUpper()));

                foreach (XElement target in targets.ToList())
                {
                    // el is not added to anywhere in this method; getSchemaValidationMessages is
                    // the member here that appends schema messages to it.
                    da.Check(target.Element("Name").Value);
                    if (!da.IsCorrectSchema())
                    {
                        target.Remove();
                    }
                }

                if (el.Count <= 0)
                {
                    // The entity receives the same deferred query, which no longer yields the
                    // removed settings because they are no longer under the root.
                    result = new Entity(targets);
                }
                else
                {
                    result = new ErrorEntity(el);
                }
            }
            catch (Exception ex)
            {
                // The failure text uses the user name rather than a flow name, together with the
                // inner message.
                throw new Exception(getMessage("10202150", user, ex.Message));
            }

            return result;
        }

        /// <summary>
        /// 手順の並びの規則（085 AfpDa.IsSequenceValid と同じ）を画面のエンティティで確かめます：送信では後変換（4番目）と
        /// マージ（5番目）、受信では前変換（2番目）を使えず、全銀ではマージを使えません。誤りは el に加えます。
        /// </summary>
        private void CheckSequence(Entity entity)
        {
            // Slot 2 is read as Com. If it is not one, or its SendOrReceive is null, the direction
            // is empty and the send rules apply. Receive is matched case-sensitively.
            ApplicationFlow flow = (ApplicationFlow)entity.GetSource();
            ApplicationUnit[] units = flow.Sequence.Applications;
            Com com = units[2] as Com;
            string sendOrReceive = com == null ? string.Empty : (com.SendOrReceive ?? string.Empty);
            if (sendOrReceive.Equals("Receive"))
            {
                if (units[1].IsActive) this.el.Add(this.getError("10202257", new[] { this.getControlName(entity, "IsSecondActive") }, flow.Name));
            }
            else
            {
                if (units[3].IsActive) this.el.Add(this.getError("10202256", new[] { this.getControlName(entity, "IsFourthActive") }, flow.Name));
                if (units[4].IsActive) this.el.Add(this.getError("10202260", new[] { this.getControlName(entity, "IsFifthActive") }, flow.Name));
            }
            // The Zgn merge rule applies in either direction. For example, a Zgn send flow with
            // slot 4 active gets both 10202260 and 10202265.
            if (com is DataAccess.ClassesV1.Zgn && units[4].IsActive)
                this.el.Add(this.getError("10202265", new[] { this.getControlName(entity, "IsFifthActive") }, flow.Name));
        }

        /// <summary>
        /// フロー定義ファイルの読み込みに失敗したの場合
        /// スキーマ検証メッセージが設定されている場合のメッセージを取得します。
        /// キーマ検証メッセージが設定されていない場合は何もしません。
        /// </summary>
        /// <param name="line">読み込み行を指定します。</param>
        /// <param name="position">読み込み位置を指定します。</param>
        /// <param name="path">読み込みファイル名を指定します。</param>
        /// <param name="message">スキーマ検証メッセージを指定します。</param>
        protected override void getSchemaValidationMessages(int line, int position, string path, string message)
        {
            // After the base handling, this adds one entry to el and logs one error, both naming
            // the file without its extension, so a path ending in A.xml is reported as A.
            Logging.DebugBegan();

            base.getSchemaValidationMessages(line, position, path, message);

            // エラーメッセージを表示します
            el.Add(new ErrorInfoEx(this.catenateMessage("10202153", Path.GetFileNameWithoutExtension(path), message)));

            // isEntryCheck is off only for the putError call and is then put back.
            bool beforeIsEntryCheck = BusinessLogic.isEntryCheck;
            BusinessLogic.isEntryCheck = false;
            BusinessLogic.putError("10202153", Path.GetFileNameWithoutExtension(path), message);
            BusinessLogic.isEntryCheck = beforeIsEntryCheck;
        }

        #endregion


        #region "入力チェック メソッド"

        /// <summary>
        /// フロー定義のアプリケーションフロータイプごとにアプリケーションが適切に設定されているかチェックします。
        /// </summary>
        /// <param name="entity">ApplicationFlowEntity クラスの参照を渡します。</param>
        private void checkApplicationFlowType(ApplicationFlowEntity entity)
        {
            // Checks which slots may be active for the chosen flow type and reports every
            // offending slot in one 10202159 error. names has five places: place 0 holds the type
            // control, and places 1 to 4 are filled only for slots that break the rule. Slots 0
            // and 5 are not examined.
            Logging.DebugBegan();

            ApplicationFlow instance = (ApplicationFlow)entity.GetSource();

            string messageId = "10202159";
            string[] names = new string[] { this.getControlName(entity, "ApplicationFlowType"), string.Empty, string.Empty, string.Empty, string.Empty };
            bool error = false;

            // フローパターンマッチで確認するだけで良いので Convert は呼び出さず変換で実行
            ApplicationFlowTypes type = (ApplicationFlowTypes)Enum.Parse(typeof(ApplicationFlowTypes), entity.ApplicationFlowType);
            // The Enum.Parse above throws for a type string not in ApplicationFlowTypes, and that
            // exception leaves Check(Entity) uncaught. For Jxc, slots 2, 3 and 4 must all be
            // inactive.
            if (type == ApplicationFlowTypes.Jxc)
            {
                if (instance.Sequence.Applications[2].IsActive)
                {
                    names[2] = this.getControlName(entity, "IsThirdActive");
                    error = true;
                }

                if (instance.Sequence.Applications[3].IsActive)
                {
                    names[3] = this.getControlName(entity, "IsFourthActive");
                    error = true;
                }

                if (instance.Sequence.Applications[4].IsActive)
                {
                    names[4] = this.getControlName(entity, "IsFifthActive");
                    error = true;
                }
            }
            else if (type == ApplicationFlowTypes.Zgn)
            {
                // For Zgn, slot 2 must be active and slots 3 and 4 inactive.
                if (!instance.Sequence.Applications[2].IsActive)
                {
                    names[2] = this.getControlName(entity, "IsThirdActive");
                    error = true;
                }

                if (instance.Sequence.Applications[3].IsActive)
                {
                    names[3] = this.getControlName(entity, "IsFourthActive");
                    error = true;
                }

                if (instance.Sequence.Applications[4].IsActive)
                {
                    names[4] = this.getControlName(entity, "IsFifthActive");
                    error = true;
                }
            }
            else if (type == ApplicationFlowTypes.Any)
            {
                // For Any, slot 1 must be inactive and slot 2 active, and slots 3 and 4 are not
                // checked. For example, an Any flow with slot 1 active and slot 2 inactive yields
                // names {type, second, third, "", ""} in one error.
                if (instance.Sequence.Applications[1].IsActive)
                {
                    names[1] = this.getControlName(entity, "IsSecondActive");
                    error = true;
                }

                if (!instance.Sequence.Applications[2].IsActive)
                {
                    names[2] = this.getControlName(entity, "IsThirdActive");
                    error = true;
                }
            }

            // Flow types other than these three add no error.
            if (error)
            {
                el.Add(this.getError(messageId, names, instance.Name));
            }
        }

        /// <summary>
        /// フロー定義の入力チェックを行います。
        /// </summary>
        /// <param name="entity">ApplicationFlowEntity クラスの参照を渡します。</param>
        private void checkIndispensability(ApplicationFlowEntity entity)
        {
            // Only an exactly empty name fails here. The control name is used both as the error
            // target and as the replacement text.
            Logging.DebugBegan();

            ApplicationFlow instance = (ApplicationFlow)entity.GetSource();

            string messageId = "10202200";
            if (instance.Name.Equals(string.Empty))
            {
                string[] names = new string[] { this.getControlName(entity, "Name") };
                el.Add(this.getError(messageId, names, names[0]));
            }
        }


        /// <summary>
        /// 指定したフロー定義名の命名規約有無チェックします。
        /// </summary>
        /// <param name="flowName">フロー定義名を指定します。</param>
        /// <returns>エラー情報を返却します。</returns>
        public ErrorInfo CheckIllegalCharacters(string flowName)
        {
            // Returns one error tied to the fixed control txtName, or null when the name passes. A
            // name with leading or trailing whitespace fails even if the pattern accepts it, since
            // " A" is 2 characters long but trims to 1.
            Logging.DebugBegan();

            ErrorInfo result = null;

            // 命名規約のチェック
            if (!Common.IsNameCorrectPattern(flowName, Common.BoxType.Flow) ||
                flowName.Length != flowName.Trim().Length)
            {
                result = this.getError("10202251", new string[] { "txtName" }, flowName);
            }

            return result;
        }

        /// <summary>
        /// フロー定義に設定したフロー定義名の命名規約有無をチェックします。
        /// </summary>
        /// <param name="entity">ApplicationFlowEntity クラスの参照を渡します。</param>
        private void checkIllegalCharacters(ApplicationFlowEntity entity)
        {
            // Same rule as CheckIllegalCharacters, but the error goes into el and names the
            // control mapped to Name on the entity.
            Logging.DebugBegan();

            ApplicationFlow instance = (ApplicationFlow)entity.GetSource();

            string messageId = string.Empty;
            if (!Common.IsNameCorrectPattern(instance.Name, Common.BoxType.Flow) ||
                instance.Name.Length != instance.Name.Trim().Length)
            {
                messageId = "10202251";
                string[] names = new string[] { this.getControlName(entity, "Name") };
                el.Add(this.getError(messageId, names, instance.Name));
            }
        }

        /// <summary>
        /// フロー定義に設定した入出力データファイル名のフォルダ存在、ファイル名誤りチェックします。
        /// </summary>
        /// <param name="entity">ApplicationFlowEntity クラスの参照を渡します。</param>
        private void checkFileName(ApplicationFlowEntity entity)
        {
            // Input and output file names are checked the same way and independently, so one
            // entity can get two errors. An empty name is skipped entirely.
            Logging.DebugBegan();

            ApplicationFlow instance = (ApplicationFlow)entity.GetSource();

            string messageId = string.Empty;
            string[] names = new string[] { this.getControlName(entity, "InputDataFileName") };

            if (!instance.Sequence.InputDataFileName.Equals(string.Empty))
            {
                // An Empty result gets 10202263, and any result other than OK or Empty gets
                // 10202252.
                FileCheckedResults fileCheckedResults = Common.CheckAbsoluteFileName(instance.Sequence.InputDataFileName);
                if (fileCheckedResults == FileCheckedResults.Empty)
                {
                    messageId = "10202263";
                    el.Add(this.getError(messageId, names, instance.Name, instance.Sequence.InputDataFileName));
                }
                else if (fileCheckedResults != FileCheckedResults.OK)
                {
                    messageId = "10202252";
                    el.Add(this.getError(messageId, names, instance.Name, instance.Sequence.InputDataFileName));
                }
            }

            // names is rebuilt for the output control so that each error points at its own field.
            // Here Empty gives 10202264 and other failures give 10202253.
            names = new string[] { this.getControlName(entity, "OutputDataFileName") };
            if (!instance.Sequence.OutputDataFileName.Equals(string.Empty))
            {
                FileCheckedResults fileCheckedResults = Common.CheckAbsoluteFileName(instance.Sequence.OutputDataFileName);
                if (fileCheckedResults == FileCheckedResults.Empty)
                {
                    messageId = "10202264";
                    el.Add(this.getError(messageId, names, instance.Name, instance.Sequence.OutputDataFileName));
                }
                else if (fileCheckedResults != FileCheckedResults.OK)
                {
                    messageId = "10202253";
                    el.Add(this.getError(messageId, names, instance.Name, instance.Sequence.OutputDataFileName));
                }
            }
        }

        #endregion
    }
}
