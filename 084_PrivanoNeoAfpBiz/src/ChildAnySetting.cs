/*
 * Validates one "Any" child application setting and collects every problem it finds into an error
 * list. Check runs SetFixedValues on the setting, creates a fresh list, then runs five checks in a
 * fixed order: required fields, length and character/format rules, illegal file names,
 * fault-action consistency, and skip-action consistency. Each failure is recorded twice: once as
 * an ErrorInfoAfp in the returned list, tagged with POSITION and a control name, and once through
 * Da.StaticData.PutError. The checks share the inherited errorList field. The ApplicationType
 * length check runs for any setting; every other check runs only when the setting is active.
 */
using System;
using Biz = Privano.Neo.Afp.Biz;
using Da = Privano.Neo.Afp.DataAccess;

namespace Privano.Neo.Afp.Biz
{
    /// <summary>
    /// 任意アプリケーション設定クラスです。
    /// </summary>
    public class ChildAnySetting : BusinessLogics
    {
        /// <summary>
        /// Position label given as the first argument of every ErrorInfoAfp this class creates, so
        /// callers can tell these errors apart from those of other setting kinds.
        /// </summary>
        private const string POSITION = "Any";
        /// <summary>
        /// The setting under validation. It is assigned once in the constructor and passed to every
        /// check by Check.
        /// </summary>
        private Da.ClassesV1.ChildAnyType _anyChild;

        /// <summary>
        /// Stores the setting by reference and hands flowName to the base constructor. Nothing is
        /// validated until Check is called.
        /// </summary>
        public ChildAnySetting(Da.ClassesV1.ChildAnyType childAnyType, string flowName)
            : base(flowName)
        {
            _anyChild = childAnyType;
        }

        /// <summary>
        /// 確認処理
        /// </summary>
        public ErrorList Check()
        {
            Logging.DebugBegan();

            // Runs before any check, so every rule below sees the setting as it is after
            // SetFixedValues.
            _anyChild.SetFixedValues();

            // A new list is created on each call, so results from an earlier call are not carried
            // over. The private checks append to this field, so they depend on it being assigned
            // here first.
            errorList = this.createErrorList();

            // The order of these calls sets the order of entries in the returned list. One field
            // can collect entries from more than one check, for example a program path that fails
            // a format rule in checkIllegal and also fails checkIllegalFileName.
            checkIndispensability(_anyChild);
            checkIllegal(_anyChild);
            checkIllegalFileName(_anyChild);
            checkFaultAction(_anyChild);
            checkSkipAction(_anyChild);

            return errorList;
        }

        /// <summary>
        /// 必須チェック
        /// </summary>
        private void checkIndispensability(Da.ClassesV1.ChildAnyType up)
        {
            Logging.DebugBegan();
            // One code serves both required-field failures; the control name tells them apart.
            string depCode = "10202300";
            string eMsg = string.Empty;
            string controlName = string.Empty;

            // An inactive setting skips both required checks, so empty Name and SettingPath are
            // allowed then.
            if (up.IsActive)
            {
                // 名前の存在チェック
                if (up.Name.Equals(string.Empty))
                {
                    // Only an exactly empty Name fails here; a whitespace-only Name such as "  "
                    // passes, and is caught later by the Trim comparison in checkIllegal.
                    controlName = "Name";
                    eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, controlName);
                    errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                    Da.StaticData.PutError(depCode, applicationFlowName, up.Name, controlName);
                }

                // 設定パスの存在チェック
                if (up.SettingPath.Equals(string.Empty))
                {
                    controlName = "SettingPath";
                    eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, controlName);
                    errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                    Da.StaticData.PutError(depCode, applicationFlowName, up.Name, controlName);
                }
            }
        }

        /// <summary>
        /// 禁則チェック
        /// </summary>
        private void checkIllegal(Da.ClassesV1.ChildAnyType up)
        {
            Logging.DebugBegan();
            string depCode = string.Empty;
            string eMsg = string.Empty;
            string controlName = string.Empty;

            // アプリケーション種別の値数のチェックをする
            if (int.Parse(Biz.Resources.Sizes.ApplicationType) < up.ApplicationType.Length)
            {
                // This check sits outside the IsActive test, so it applies to inactive settings
                // too. The limit is inclusive: with a limit of 10, a length of 10 passes and 11
                // fails. The limit comes from a resource string parsed with int.Parse, which
                // throws FormatException if the text is not a number.
                depCode = "10202302";
                controlName = "ApplicationType";
                eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.ApplicationType);
                errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                Da.StaticData.PutError(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.ApplicationType);
            }

            if (up.IsActive)
            { 
                // Set once for both Name branches. Because they form an else-if chain, Name yields
                // at most one error, and an overlong Name is never checked for characters.
                controlName = "Name";
                // 名前の値数のチェックをする
                if (int.Parse(Biz.Resources.Sizes.ApName) < up.Name.Length)
                {
                    depCode = "10202302";
                    eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.ApName);
                    errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                    Da.StaticData.PutError(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.AfName);
                }
                // 名前の使用不可文字チェックをする
                else if (containsProhibitedCharacters(up.Name, prohibitedCharactersOnName) 
                    || up.Name.Length != up.Name.Trim().Length)
                {
                    // Leading or trailing whitespace counts as an illegal character: " abc" has
                    // length 4 but trims to 3, so it gets this code. The message gets no control
                    // name argument.
                    depCode = "10202303";
                    eMsg = getErrorMessages(depCode, applicationFlowName, up.Name);
                    errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                    Da.StaticData.PutError(depCode, applicationFlowName, up.Name);
                }

                // The SettingPath rules run as an else-if chain in the order length, prohibited
                // characters, format, absolute path. Only the first failure is reported, and each
                // later helper sees only paths that passed the earlier ones.
                controlName = "SettingPath";
                // パスの値数のチェックをする
                if (int.Parse(Biz.Resources.Sizes.Path) < up.SettingPath.Length)
                {
                    depCode = "10202302";
                    eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.Path);
                    errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                    Da.StaticData.PutError(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.Path);
                }
                // パスの使用不可文字チェックをする
                else if (containsProhibitedCharactersWithinFileName(up.SettingPath))
                {
                    // The same code is used for prohibited characters and for bad format, so both
                    // produce the same message. Unlike the Name errors, PutError here also
                    // receives ApplicationType.
                    depCode = "10202402";
                    eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, up.SettingPath);
                    errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                    Da.StaticData.PutError(depCode, applicationFlowName, up.ApplicationType, up.Name, up.SettingPath);
                }
                // パスのフォーマットチェックをする
                else if (!isFileNameCorrect(up.SettingPath))
                {
                    depCode = "10202402";
                    eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, up.SettingPath);
                    errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                    Da.StaticData.PutError(depCode, applicationFlowName, up.ApplicationType, up.Name, up.SettingPath);
                }
                // 絶対パスチェック
                else if (!isAbsoluteFileCorrect(up.SettingPath))
                {
                    // The absolute-path rule runs last in the chain and uses its own code.
                    depCode = "10202403";
                    eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, up.SettingPath);
                    errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                    Da.StaticData.PutError(depCode, applicationFlowName, up.ApplicationType, up.Name, up.SettingPath);
                }

                // オプションの値数のチェックをする
                if (int.Parse(Biz.Resources.Sizes.Path) < up.Parameters.Length)
                {
                    // Parameters is limited by the same Path size as the paths. The control name
                    // is set only inside this branch, because controlName is reassigned straight
                    // after.
                    depCode = "10202302";
                    controlName = "Parameters";
                    eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.Path);
                    errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                    Da.StaticData.PutError(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.Path);
                }
                
                // The fault program path is checked whenever the setting is active, whether or not
                // any fault arguments are set. Its chain mirrors SettingPath but uses different
                // codes.
                controlName = "FaultActionProgramPath";
                // プログラムパスの値数のチェックをする
                if (int.Parse(Biz.Resources.Sizes.Path) < up.FaultActionProgramPath.Length)
                {
                    depCode = "10202302";
                    eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.Path);
                    errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                    Da.StaticData.PutError(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.Path);
                }
                // プログラムパスの使用不可文字チェックをする
                else if (containsProhibitedCharactersWithinFileName(up.FaultActionProgramPath))
                {
                    // Prohibited characters and bad format share this code here as well.
                    depCode = "10202304";
                    eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, up.FaultActionProgramPath);
                    errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                    Da.StaticData.PutError(depCode, applicationFlowName, up.Name, up.FaultActionProgramPath);
                }
                // プログラムパスのフォーマットチェックをする
                else if (!isFileNameCorrect(up.FaultActionProgramPath))
                {
                    depCode = "10202304";
                    eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, up.FaultActionProgramPath);
                    errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                    Da.StaticData.PutError(depCode, applicationFlowName, up.Name, up.FaultActionProgramPath);
                }
                // プログラムパスの絶対パスチェック
                else if (!isAbsoluteFileCorrect(up.FaultActionProgramPath))
                {
                    // The absolute-path code for program paths differs from the SettingPath one.
                    depCode = "10202307";
                    eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, up.FaultActionProgramPath);
                    errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                    Da.StaticData.PutError(depCode, applicationFlowName, up.Name, up.FaultActionProgramPath);
                }

                // プログラムパラメーターの値数のチェックをする
                if (int.Parse(Biz.Resources.Sizes.Arguments) < up.FaultActionProgramArguments.Length)
                {
                    // The Length here is the number of argument entries, not text length. With a
                    // limit of 5, six entries give one error. This count check and the per-entry
                    // loop below are independent, so both can fire.
                    depCode = "10202306";
                    controlName = "FaultActionProgramArguments";
                    eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.Arguments);
                    errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                    Da.StaticData.PutError(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.Arguments);
                }

                // プログラムパラメーターの値数のチェックをする
                foreach (var arg in up.FaultActionProgramArguments)
                {
                    // Each overlong entry adds its own error. Two long arguments give two
                    // identical entries, both with control name FaultActionProgramArguments.
                    if (int.Parse(Biz.Resources.Sizes.Argument) < arg.Length)
                    {
                        depCode = "10202302";
                        controlName = "FaultActionProgramArguments";
                        eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.Argument);
                        errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                        Da.StaticData.PutError(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.Argument);
                    }
                }

                // The skip-action rules are gated by SkipAction.IsActive, whereas checkSkipAction
                // tests IsSkipActionActive.
                if (up.SkipAction.IsActive)
                {
                    // This chain mirrors the fault-path chain and uses the same codes, with a
                    // different control name.
                    controlName = "SkipActionProgramPath";
                    // スキップ時プログラムパスの値数のチェックをする
                    if (int.Parse(Biz.Resources.Sizes.Path) < up.SkipActionProgramPath.Length)
                    {
                        depCode = "10202302";
                        eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.Path);
                        errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                        Da.StaticData.PutError(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.Path);
                    }
                    // スキップ時プログラムパスの使用不可文字チェックをする
                    else if (containsProhibitedCharactersWithinFileName(up.SkipActionProgramPath))
                    {
                        depCode = "10202304";
                        eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, up.SkipActionProgramPath);
                        errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                        Da.StaticData.PutError(depCode, applicationFlowName, up.Name, up.SkipActionProgramPath);
                    }
                    // スキップ時プログラムパスのフォーマットチェックをする
                    else if (!isFileNameCorrect(up.SkipActionProgramPath))
                    {
                        depCode = "10202304";
                        eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, up.SkipActionProgramPath);
                        errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                        Da.StaticData.PutError(depCode, applicationFlowName, up.Name, up.SkipActionProgramPath);
                    }
                    // スキップ時プログラムパスの絶対パスチェック
                    else if (!isAbsoluteFileCorrect(up.SkipActionProgramPath))
                    {
                        depCode = "10202307";
                        eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, up.SkipActionProgramPath);
                        errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                        Da.StaticData.PutError(depCode, applicationFlowName, up.Name, up.SkipActionProgramPath);
                    }

                    // スキップ時プログラムパラメーターの値数のチェックをする
                    if (int.Parse(Biz.Resources.Sizes.Arguments) < up.SkipActionProgramArguments.Length)
                    {
                        // Mirrors the fault-argument count check, with the skip-argument control
                        // name.
                        depCode = "10202306";
                        controlName = "SkipActionProgramArguments";
                        eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.Arguments);
                        errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                        Da.StaticData.PutError(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.Arguments);
                    }

                    // プログラムパラメーターの値数のチェックをする
                    foreach (var arg in up.SkipActionProgramArguments)
                    {
                        // Per-entry length check for skip arguments, adding one error per overlong
                        // entry.
                        if (int.Parse(Biz.Resources.Sizes.Argument) < arg.Length)
                        {
                            depCode = "10202302";
                            controlName = "SkipActionProgramArguments";
                            eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.Argument);
                            errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                            Da.StaticData.PutError(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.Argument);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// 利用不可文字チェック(ファイル名)
        /// </summary>
        private void checkIllegalFileName(Da.ClassesV1.ChildAnyType up)
        {
            Logging.DebugBegan();
            string depCode = string.Empty;
            string eMsg = string.Empty;
            string controlName = string.Empty;

            if (up.IsActive)
            {
                // This runs after checkIllegal, so a fault path can be reported both there and
                // here. It is tested whenever the setting is active.
                if (containsIllegalFileName(up.FaultActionProgramPath))
                {
                    controlName = "FaultActionProgramPath";
                    depCode = "10202450";
                    eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, up.FaultActionProgramPath);
                    errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                    Da.StaticData.PutError(depCode, applicationFlowName, up.Name, up.FaultActionProgramPath);
                }

                // The skip path is tested only when the skip action is active. Both branches share
                // one code, and only the control name distinguishes them.
                if (up.SkipAction.IsActive &&
                    containsIllegalFileName(up.SkipActionProgramPath))
                {
                    controlName = "SkipActionProgramPath";
                    depCode = "10202450";
                    eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, up.SkipActionProgramPath);
                    errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                    Da.StaticData.PutError(depCode, applicationFlowName, up.Name, up.SkipActionProgramPath);
                }
            }
        }

        /// <summary>
        /// 動作チェック
        /// </summary>
        private void checkFaultAction(Da.ClassesV1.ChildAnyType up)
        {
            Logging.DebugBegan();
            // The shared code is also used in checkSkipAction for the matching skip-side rule.
            string depCode = "10202305";
            string eMsg = string.Empty;
            string controlName = string.Empty;

            if (up.IsActive)
            {
                // 異常時プログラムが存在しない場合
                bool hasFaultActionProgramArguments = false;
                // The scan stops at the first entry that is not null or empty. For example, {"",
                // null} leaves the flag false and gives no error, while {"", "-v"} sets it.
                foreach (var arg in up.FaultActionProgramArguments)
                {
                    if (!string.IsNullOrEmpty(arg))
                    {
                        hasFaultActionProgramArguments = true;
                        break;
                    }
                }
                // Only arguments without a program are an error. A path with no arguments, or
                // neither one, passes.
                if (hasFaultActionProgramArguments && up.FaultActionProgramPath.Length == 0)
                {
                    controlName = "FaultActionProgramPath";
                    // The message and PutError get the ApplicationType size string as their extra
                    // argument, as in checkSkipAction.
                    eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.ApplicationType);
                    errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                    Da.StaticData.PutError(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.ApplicationType);
                }
            }
        }

        /// <summary>
        /// 動作チェック
        /// </summary>
        private void checkSkipAction(Da.ClassesV1.ChildAnyType up)
        {
            Logging.DebugBegan();
            string depCode = string.Empty;
            string eMsg = string.Empty;
            string controlName = "SkipActionProgramPath";

            // Both the setting and its skip action must be active for either rule to run.
            if (up.IsActive && up.IsSkipActionActive)
            {
                // スキップ時プログラムが存在しない場合
                if (up.SkipActionProgramPath.Length == 0)
                {
                    // Unlike the fault side, an empty skip path is an error in itself here, even
                    // with no arguments.
                    depCode = "10202401";
                    eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.ApplicationType);
                    errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                    Da.StaticData.PutError(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.ApplicationType);
                }

                // Same scan as in checkFaultAction: null or empty entries do not count as
                // arguments.
                bool hasSkipActionProgramArguments = false;
                foreach (var arg in up.SkipActionProgramArguments)
                {
                    if (!string.IsNullOrEmpty(arg))
                    {
                        hasSkipActionProgramArguments = true;
                        break;
                    }
                }
                // Because of the check above, an empty path with arguments gets two errors. For
                // example, path "" with args {"-x"} adds 10202401 first and then 10202305, both
                // under SkipActionProgramPath.
                if (hasSkipActionProgramArguments && up.SkipActionProgramPath.Length == 0)
                {
                    depCode = "10202305";
                    eMsg = getErrorMessages(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.ApplicationType);
                    errorList.Add(new ErrorInfoAfp(POSITION, eMsg, depCode, getControlName(up, controlName)));
                    Da.StaticData.PutError(depCode, applicationFlowName, up.Name, controlName, Biz.Resources.Sizes.ApplicationType);
                }
            }
        }
    }
}
