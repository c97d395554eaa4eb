/*
 * Validates the settings of one Com application unit within a flow and collects every problem
 * found. Check applies the unit's fixed values, creates a fresh errorList field, and then runs the
 * checks in a fixed order. Each failed check does two things with the same error id and message
 * arguments: it appends an ErrorInfoAfp to the shared errorList and records the error through
 * StaticData.PutError. Failures therefore accumulate rather than stopping the run. The protocol
 * and the application type are checked for every unit, while the other fields are checked only
 * when IsActive is set. Apart from checkProtocol, the checks are protected virtual so that derived
 * settings can replace them, and checkUserFile does nothing here. A separate static method decides
 * whether a protocol, user, file and direction combination already belongs to another setting.
 */
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.DataAccess.ClassesV1;

namespace Privano.Neo.Afp.Biz
{
    /// <summary>
    /// Com設定のビジネスロジッククラス
    /// </summary>
    public class ComSetting : BusinessLogics
    {
        /// <summary>
        /// Position tag passed as the first argument of every ErrorInfoAfp this class creates.
        /// </summary>
        private const string POSITION = "Com";

        #region "コンストラクタ"

        /// <summary>
        /// 初期化
        /// </summary>
        /// <param name="af">業務フロー情報</param>
        /// <param name="au">業務ユニット情報</param>
        public ComSetting(ApplicationFlow af, ApplicationUnit au) : base(af, au)
        {
        }
        #endregion

        #region "チェック"

        /// <summary>
        /// チェック
        /// </summary>
        /// <returns>エラーリスト</returns>
        public virtual ErrorList Check(string protocol)
        {
            // The protocol argument is not read from the unit; it is used only by checkProtocol,
            // so callers must supply it on each call.
            Logging.DebugBegan();

            ((Com)applicationUnit).SetFixedValues();
            // SetFixedValues on the line above must run before any check so that the checks read
            // the unit with its fixed values applied. createErrorList must run before the first
            // check because every check appends to errorList. Without it, a second call would add
            // to the list returned by the previous call.
            errorList = createErrorList();
            // The checks run in this order, and the entries in the returned list follow that
            // order. None of them returns early, so a single call reports every failure, and one
            // field can appear several times. For example, an over-long name containing a
            // prohibited character is reported by both checkIllegalCharacters and checkSize.
            checkProtocol(protocol);
            checkIndispensability();
            checkIllegalCharacters();
            checkIllegalFileName();
            checkSize();
            checkUserFile();
            checkFaultAction();
            checkNoReceiveFileAction();

            return errorList;
        }

        #endregion

        #region "チェック処理"

        /// <summary>        
        /// 転送手順のチェック
        /// </summary>
        private void checkProtocol(string protocol)
        {
            Logging.DebugBegan();
            // Both null and an empty string fail. This check ignores IsActive, so an inactive unit
            // still needs a protocol. The error points at the txtProtocol control, and its message
            // names the flow, the application type and the unit.
            if (string.IsNullOrEmpty(protocol))
            {
                string errorId = "10202356";
                // 転送手順が未指定です
                string errorMessage = getErrorMessages(
                                                    errorId,
                                                    new string[] { applicationFlow.Name, ((Com)applicationUnit).ApplicationType, ((Com)applicationUnit).Name });
                errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { "txtProtocol" }));
                StaticData.PutError(errorId, new string[] { applicationFlow.Name, ((Com)applicationUnit).ApplicationType, ((Com)applicationUnit).Name });
            }
        }



        /// <summary>
        /// 入力必須の項目に入力があるかを確認
        /// </summary>
        protected virtual void checkIndispensability()
        {
            Logging.DebugBegan();
            // ApplicationType is required for every unit; Name, User and File are required only
            // when the unit is active. Each field is tested by calling Equals on it, so each must
            // be non-null when this runs. A null value would throw instead of being reported.
            Com com = (Com)applicationUnit;

            // errorId starts as the generic missing-value id shared by ApplicationType and Name.
            // User and File later overwrite it with their own ids, so the Name test must stay
            // ahead of them or Name would be reported under the wrong id.
            string errorId = "10202300";
            string errorMessage = string.Empty;
            string controlName = string.Empty;

            if (com.ApplicationType.Equals(string.Empty))
            {
                // The message and StaticData receive this raw control name. The error entry
                // instead receives whatever getControlName returns for the unit and this name.
                controlName = "txtApplicationType";
                // 入力必須の項目に値が不足しています
                errorMessage = getErrorMessages(
                                                errorId,
                                                new string[] { applicationFlow.Name, com.Name, controlName });
                errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, controlName });
            }
            // チェックボックスがアクティブの場合チェック実施
            if (com.IsActive)
            {
                if (com.Name.Equals(string.Empty))
                {
                    controlName = "Name";
                    // 入力必須の項目に値が不足しています
                    errorMessage = getErrorMessages(
                                                    errorId,
                                                    new string[] { applicationFlow.Name, com.Name, controlName });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, controlName });
                }
                if (com.User.Equals(string.Empty))
                {
                    controlName = "User";
                    // The User and File errors have their own ids, and their message arguments are
                    // the application type and unit name instead of a control name.
                    errorId = "10202352";
                    // 入力必須の項目に値が不足しています
                    errorMessage = getErrorMessages(
                                                    errorId,
                                                    new string[] { applicationFlow.Name, com.ApplicationType, com.Name });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.ApplicationType, com.Name });
                }
                if (com.File.Equals(string.Empty))
                {
                    controlName = "File";
                    errorId = "10202353";
                    // 入力必須の項目に値が不足しています
                    errorMessage = getErrorMessages(
                                                    errorId,
                                                    new string[] { applicationFlow.Name, com.ApplicationType, com.Name });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.ApplicationType, com.Name });
                }
            }
        }



        /// <summary>
        ///  適切な種類の文字以外が含まれていないか確認
        /// </summary>
        protected virtual void checkIllegalCharacters()
        {
            Logging.DebugBegan();

            Com com = (Com)applicationUnit;
            string errorId = string.Empty;
            string errorMessage = string.Empty;
            string controlName = string.Empty;

            // チェックボックスがアクティブの場合チェック実施
            if (com.IsActive)
            {
                if (containsProhibitedCharacters(com.Name, prohibitedCharactersOnName) || (com.Name.Length != com.Name.Trim().Length))
                {
                    controlName = "Name";
                    errorId = "10202303";
                    // 入力内容に許可されていない文字が使われているか、全角スペースが先頭または終端にあります
                    errorMessage = getErrorMessages(
                                                    errorId,
                                                    new string[] { applicationFlow.Name, com.Name });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name });
                }
                // User and File use the same prohibited set as Name but skip the
                // surrounding-whitespace test.
                if (containsProhibitedCharacters(com.User, prohibitedCharactersOnName))
                {
                    controlName = "User";
                    errorId = "10202354";
                    // 入力内容に許可されていない文字が使われています
                    errorMessage = getErrorMessages(
                                                    errorId,
                                                    new string[] { applicationFlow.Name, com.Name, com.User });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, com.User });
                }
                if (containsProhibitedCharacters(com.File, prohibitedCharactersOnName))
                {
                    controlName = "File";
                    errorId = "10202355";
                    // 入力内容に許可されていない文字が使われています
                    errorMessage = getErrorMessages(
                                                    errorId,
                                                    new string[] { applicationFlow.Name, com.Name, com.File });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, com.File });
                }
                //副処理パスの文字チェック
                controlName = "FaultActionProgramPath";
                // controlName is set once before this chain because all three branches share it.
                // The else-if chain reports at most one error per path. Prohibited characters are
                // tested first and an incorrect file name second, both under 10202304; a failed
                // absolute-file test comes last under 10202307. Each later test runs only when the
                // earlier ones pass.
                if (containsProhibitedCharactersWithinFileName(com.FaultActionProgramPath))
                {
                    errorId = "10202304";
                    errorMessage = getErrorMessages(
                                                    errorId,
                                                    new string[] { applicationFlow.Name, com.Name, com.FaultActionProgramPath });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, com.FaultActionProgramPath });
                }
                else if (!isFileNameCorrect(com.FaultActionProgramPath))
                {
                    errorId = "10202304";
                    errorMessage = getErrorMessages(
                                                    errorId,
                                                    new string[] { applicationFlow.Name, com.Name, com.FaultActionProgramPath });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, com.FaultActionProgramPath });
                }
                else if (!isAbsoluteFileCorrect(com.FaultActionProgramPath))
                {
                    errorId = "10202307";
                    errorMessage = getErrorMessages(
                                                    errorId,
                                                    new string[] { applicationFlow.Name, com.Name, com.FaultActionProgramPath });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, com.FaultActionProgramPath });
                }
                //未受信処理パスの文字チェック
                controlName = "NoReceiveFileActionProgramPath";
                // The same three-step chain and ids as the fault-action path, applied to the
                // no-receive path. At most one of these three errors is reported for it.
                if (containsProhibitedCharactersWithinFileName(com.NoReceiveFileActionProgramPath))
                {
                    errorId = "10202304";
                    errorMessage = getErrorMessages(
                                                    errorId, 
                                                    new string[] { applicationFlow.Name, com.Name, com.NoReceiveFileActionProgramPath });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, com.NoReceiveFileActionProgramPath });
                }
                else if (!isFileNameCorrect(com.NoReceiveFileActionProgramPath))
                {
                    errorId = "10202304";
                    errorMessage = getErrorMessages(errorId, new string[] { applicationFlow.Name, com.Name, com.NoReceiveFileActionProgramPath });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, com.NoReceiveFileActionProgramPath });
                }
                else if (!isAbsoluteFileCorrect(com.NoReceiveFileActionProgramPath))
                {
                    errorId = "10202307";
                    errorMessage = getErrorMessages(errorId, new string[] { applicationFlow.Name, com.Name, com.NoReceiveFileActionProgramPath });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, com.NoReceiveFileActionProgramPath });
                }
            }
        }


        /// <summary>
        /// ファイル名内に不正な文字が含まれないか確認
        /// </summary>
        protected virtual void checkIllegalFileName()
        {
            Logging.DebugBegan();

            Com com = (Com)applicationUnit;
            string errorId = string.Empty;
            string errorMessage = string.Empty;
            string controlName = string.Empty;

            // チェックボックスがアクティブの場合チェック実施
            if (com.IsActive)
            {
                // This runs after checkIllegalCharacters and independently of it. A path that
                // fails both methods yields two entries, and both paths here share id 10202450.
                if (containsIllegalFileName(com.FaultActionProgramPath))
                {
                    controlName = "FaultActionProgramPath";
                    errorId = "10202450";    //ファイル名自体に不正文字列が含まれています。
                    errorMessage = getErrorMessages(
                                                    errorId,
                                                    new string[] { applicationFlow.Name, com.Name, com.FaultActionProgramPath });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, com.FaultActionProgramPath });
                }
                if (containsIllegalFileName(com.NoReceiveFileActionProgramPath))
                {
                    controlName = "NoReceiveFileActionProgramPath";
                    errorId = "10202450";    //ファイル名自体に不正文字列が含まれています。
                    errorMessage = getErrorMessages(
                                                    errorId,
                                                    new string[] { applicationFlow.Name, com.Name, com.NoReceiveFileActionProgramPath });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, com.NoReceiveFileActionProgramPath });
                }
            }
        }


        /// <summary>
        /// ユーザーファイルのチェック
        /// </summary>
        /// <remarks>
        /// 処理なし
        /// </remarks>
        protected virtual void checkUserFile()
        {
        }



        /// <summary>
        /// 全入力項目の文字数が適切か確認
        /// </summary>
        protected virtual void checkSize()
        {
            Logging.DebugBegan();

            Com com = (Com)applicationUnit;
            string errorId = string.Empty;
            string errorMessage = string.Empty;
            string controlName = string.Empty;

            // Each limit comes from Resources.Sizes as a string and is parsed at every comparison,
            // so a non-numeric resource makes int.Parse throw out of Check. A length equal to the
            // limit passes: with a limit of 8, eight characters are accepted and nine are
            // rejected. ApplicationType is checked whether or not the unit is active, and the
            // limit string is passed into the message.
            if (int.Parse(Resources.Sizes.ApplicationType) < com.ApplicationType.Length)
            {
                errorId = "10202302";
                controlName = "ApplicationType";
                // 入力内容の文字数がオーバーしています
                errorMessage = getErrorMessages(
                                                errorId,
                                                new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.ApplicationType });
                errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.ApplicationType });
            }
            // チェックボックスがアクティブの場合チェック実施
            if (com.IsActive)
            {
                if (int.Parse(Resources.Sizes.ApName) < com.Name.Length)
                {
                    errorId = "10202302";
                    controlName = "Name";
                    // 入力内容の文字数がオーバーしています
                    errorMessage = getErrorMessages(
                                                    errorId,
                                                    new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.ApName });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.ApName });
                }
                if (int.Parse(Resources.Sizes.UserName) < com.User.Length)
                {
                    errorId = "10202302";
                    controlName = "User";
                    // 入力内容の文字数がオーバーしています
                    errorMessage = getErrorMessages(
                                                    errorId,
                                                    new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.UserName });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.UserName });
                }
                // File is measured against the ApName limit, the same limit used for Name, and the
                // message reports that limit.
                if (int.Parse(Resources.Sizes.ApName) < com.File.Length)
                {
                    errorId = "10202302";
                    controlName = "File";
                    // 入力内容の文字数がオーバーしています
                    errorMessage = getErrorMessages(
                                                errorId,
                                                new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.ApName });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.ApName });
                }
                // Both program paths share the Path limit.
                if (int.Parse(Resources.Sizes.Path) < com.FaultActionProgramPath.Length)
                {
                    errorId = "10202302";
                    controlName = "FaultActionProgramPath";
                    // 入力内容の文字数がオーバーしています
                    errorMessage = getErrorMessages(
                                                    errorId,
                                                    new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.Path });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.Path });
                }
                // Here Length counts the argument entries, not characters, so exceeding the
                // Arguments count gives id 10202306. The loop below separately checks the
                // characters of each entry against the Argument limit under id 10202302.
                if (int.Parse(Resources.Sizes.Arguments) < com.FaultActionProgramArguments.Length)
                {
                    errorId = "10202306";
                    controlName = "FaultActionProgramArguments";
                    // 入力内容の文字数がオーバーしています
                    errorMessage = getErrorMessages(
                                                    errorId,
                                                    new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.Arguments });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.Arguments });
                }
                // Each over-long entry adds its own error, and all of them carry the same id,
                // control and arguments. Three long arguments therefore yield three identical
                // entries.
                foreach (string str in com.FaultActionProgramArguments)
                {
                    if (int.Parse(Resources.Sizes.Argument) < str.Length)
                    {
                        errorId = "10202302";
                        controlName = "FaultActionProgramArguments";
                        // 入力内容の文字数がオーバーしています
                        errorMessage = getErrorMessages(
                                                        errorId,
                                                        new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.Argument });
                        errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                        StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.Argument });
                    }
                }
                if (int.Parse(Resources.Sizes.Path) < com.NoReceiveFileActionProgramPath.Length)
                {
                    errorId = "10202302";
                    controlName = "NoReceiveFileActionProgramPath";
                    // 入力内容の文字数がオーバーしています
                    errorMessage = getErrorMessages(
                                                    errorId,
                                                    new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.Path });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.Path });
                }
                // Same count rule and id as for the fault-action arguments, applied to the
                // no-receive arguments.
                if (int.Parse(Resources.Sizes.Arguments) < com.NoReceiveFileActionProgramArguments.Length)
                {
                    errorId = "10202306";
                    controlName = "NoReceiveFileActionProgramArguments";
                    // 入力内容の文字数がオーバーしています
                    errorMessage = getErrorMessages(
                                                    errorId,
                                                    new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.Arguments });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.Arguments });
                }
                // Same per-entry length rule as above, giving one entry for each over-long
                // no-receive argument.
                foreach (string str in com.NoReceiveFileActionProgramArguments)
                {
                    if (int.Parse(Resources.Sizes.Argument) < str.Length)
                    {
                        errorId = "10202302";
                        controlName = "NoReceiveFileActionProgramArguments";
                        // 入力内容の文字数がオーバーしています
                        errorMessage = getErrorMessages(
                                                        errorId,
                                                        new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.Argument });
                        errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                        StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.Argument });
                    }
                }
            }
        }



        /// <summary>
        /// 副処理情報のチェック
        /// </summary>
        protected virtual void checkFaultAction()
        {
            Logging.DebugBegan();
            Com com = (Com)applicationUnit;
            // A single id is used because this method reports at most one error per call.
            string errorId = "10202305";
            string errorMessage = string.Empty;
            string controlName = string.Empty;
            if (com.IsActive)
            {
                // putArg becomes true at the first argument that is neither null nor empty. The
                // loop breaks there because one such argument settles the result.
                bool putArg = false;
                /*引数内チェック */
                foreach (string str in com.FaultActionProgramArguments)
                {
                    if (!string.IsNullOrEmpty(str))
                    {
                        putArg = true;
                        break;
                    }
                }
                // 引数があるのにパスがない場合はエラー
                if (putArg && (com.FaultActionProgramPath.Length == 0))
                {
                    controlName = "FaultActionProgramPath";
                    errorMessage = getErrorMessages(
                                                errorId,
                                                new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.ApplicationType });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.ApplicationType });
                }
            }
        }



        /// <summary>
        /// 未受信時処理情報のチェック
        /// </summary>
        protected virtual void checkNoReceiveFileAction()
        {
            Logging.DebugBegan();
            Com com = (Com)applicationUnit;
            // Mirrors checkFaultAction for the no-receive program, but uses its own id.
            string errorId = "10202357";
            string errorMessage = string.Empty;
            string controlName = string.Empty;
            if (com.IsActive)
            {
                bool putArg = false;
                /* 引数内チェック */
                foreach (string str in com.NoReceiveFileActionProgramArguments)
                {
                    if (!string.IsNullOrEmpty(str))
                    {
                        putArg = true;
                        break;
                    }
                }
                // 引数があるのにパスがない場合はエラー
                if (putArg && (com.NoReceiveFileActionProgramPath.Length == 0))
                {
                    controlName = "NoReceiveFileActionProgramPath";
                    errorMessage = getErrorMessages(
                                                errorId,
                                                new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.ApplicationType });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(com, controlName) }));
                    StaticData.PutError(errorId, new string[] { applicationFlow.Name, com.Name, controlName, Resources.Sizes.ApplicationType });
                }
            }
        }


        #endregion

        #region "形態管理判定"

        /// <summary>
        /// ユーザーファイル情報の重複チェック
        /// </summary>
        public static bool IsUserFileRepetition(string name, string protocol, string user, string file, string sendOrReceive)
        {
            // This method is static, so it needs no flow or unit. It adds nothing to errorList or
            // StaticData; the caller decides what to do with the result.
            Logging.DebugBegan();

            bool repetition = false;
            // When StaticData.IsEntryCheck is set, StaticHelper is reloaded before the lookup.
            // Otherwise the lookup uses whatever StaticHelper already holds.
            if (StaticData.IsEntryCheck)
            {
                StaticHelper.Reload();
            }
            // The four values together form the lookup key. An empty result is treated as meaning
            // that no setting matches them.
            string settingName = StaticHelper.GetName(protocol, user, file, sendOrReceive);
            // A match counts as a repetition only when it belongs to a different setting. If
            // GetName gives "A", a name of "B" returns true and a name of "A" returns false,
            // because the setting found is the one being checked. An empty result returns false.
            // The comparison is ordinal and case-sensitive, and name must be non-null.
            if (!(settingName.Equals(string.Empty)) && (!(name.Equals(settingName))))
            {
                repetition = true;
            }
            return repetition;
        }

        #endregion

    }
}
