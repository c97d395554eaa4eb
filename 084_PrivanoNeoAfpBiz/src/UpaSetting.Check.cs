/*
 * Validates one user-program setting: Check sets fixed values on the unit, creates a new error
 * list, then runs six checks in a fixed order, each adding to the shared errorList field. Each
 * check casts the inherited applicationUnit to UserProgram. Most fields are skipped when the unit
 * is inactive, but the application type is always checked. Each failure is recorded twice, as an
 * ErrorInfoAfp in the returned list and through StaticData.PutError with the same code and message
 * parameters. The private checks are called only from Check, which creates errorList before any of
 * them runs.
 */
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.DataAccess.ClassesV1;
using System;

namespace Privano.Neo.Afp.Biz
{
    /// <summary>
    /// Business-logic validator for one UserProgram unit within an application flow, with the flow
    /// and unit supplied through the base class.
    /// </summary>
    public class UpaSetting : BusinessLogics
    {
        /// <summary>
        /// Position tag given to every ErrorInfoAfp this class creates, so all errors from these
        /// checks share one origin label.
        /// </summary>
        private const string POSITION =
            "UserProgram";

        /// <summary>
        /// Passes the flow and unit to the base class, which exposes them as applicationFlow and
        /// applicationUnit; no checks run here.
        /// </summary>
        public UpaSetting(
            ApplicationFlow af,
            ApplicationUnit au) :
            base(af, au) { }

        /// <summary>
        /// Returns every error found, and an empty list means the setting passed. Errors appear in
        /// the order the checks run, so missing-value errors come before size errors.
        /// </summary>
        public ErrorList Check()
        {
            // Logging.DebugBegan is called at the start of each method here, including every
            // check, to trace entry.
            Logging.DebugBegan();

            ((UserProgram)applicationUnit).SetFixedValues();

            // A new list is created on each call, so errors from an earlier Check are not carried
            // over; the fixed values set just before are already in place for every check.
            errorList = createErrorList();

            // The checks do not stop at the first failure, so one field can collect errors from
            // several of them.
            checkIndispensability();
            checkSize();
            checkIllegalCharacters();
            checkIllegalFileName();
            checkIndexOfFile();
            checkFaultAction();

            return errorList;
        }

        /// <summary>
        /// Reports required fields left empty, all under code 10202300, with the field key as the
        /// third message parameter. Equals is called on each property, so the properties are
        /// expected to be non-null strings.
        /// </summary>
        private void checkIndispensability()
        {
            Logging.DebugBegan();

            // The cast assumes applicationUnit is a UserProgram; every check repeats it rather
            // than sharing a field.
            UserProgram up = (UserProgram)applicationUnit;

            string eid = "10202300";
            string msg = string.Empty;
            string param = string.Empty;

            if (up.ApplicationType.Equals(string.Empty))
            {
                param = "txtApplicationType";
                msg = getErrorMessages(eid, new string[] { applicationFlow.Name, up.Name, param });
                // The one-element array names the control the error belongs to, built from the
                // unit and the field key.
                errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                // The same code and parameters go to StaticData as well as to the returned list,
                // so both records match.
                StaticData.PutError(eid, new string[] { applicationFlow.Name, up.Name, param });
            }

            // Name and program path are required only for an active unit, so an inactive unit
            // passes with them empty.
            if (up.IsActive)
            {
                if (up.Name.Equals(string.Empty))
                {
                    param = "Name";
                    // The unit name is passed even though it is the field found empty, so this
                    // message carries an empty name.
                    msg = getErrorMessages(eid, new string[] { applicationFlow.Name, up.Name, param });
                    errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                    StaticData.PutError(eid, new string[] { applicationFlow.Name, up.Name, param });
                }

                if (up.ProgramPath.Equals(string.Empty))
                {
                    param = "ProgramPath";
                    msg = getErrorMessages(eid, new string[] { applicationFlow.Name, up.Name, param });
                    errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                    StaticData.PutError(eid, new string[] { applicationFlow.Name, up.Name, param });
                }
            }
        }

        /// <summary>
        /// Runs only for an active unit. The name is tested against prohibitedCharactersOnName and
        /// fails with code 10202303. Each path goes through a three-step chain where only the first
        /// failing test is reported: prohibited characters or a failed isFileNameCorrect give
        /// 10202304, and a failed isAbsoluteFileCorrect gives 10202307.
        /// </summary>
        private void checkIllegalCharacters()
        {
            Logging.DebugBegan();

            // ユーザプログラム設定設定
            UserProgram up = (UserProgram)applicationUnit;

            string eid = string.Empty;
            string msg = string.Empty;
            string param = string.Empty;

            if (up.IsActive)
            {
                // 対象名
                if (containsProhibitedCharacters(up.Name, prohibitedCharactersOnName))
                {
                    param = "Name";
                    eid = "10202303";
                    // Unlike checkIndispensability, this message gets only the flow and unit
                    // names, not the field key.
                    msg = getErrorMessages(eid, new string[] { applicationFlow.Name, up.Name });
                    errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                    StaticData.PutError(eid, new string[] { applicationFlow.Name, up.Name });
                }

                // Set before the chain so that every branch below reports against the program path
                // control.
                param = "ProgramPath";
                // プログラムファイル名
                if (containsProhibitedCharactersWithinFileName(up.ProgramPath))
                {
                    eid = "10202304";
                    msg = getErrorMessages(eid, new string[] { applicationFlow.Name, up.Name, up.ProgramPath });
                    errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                    StaticData.PutError(eid, new string[] { applicationFlow.Name, up.Name, up.ProgramPath });
                }
                else if (!isFileNameCorrect(up.ProgramPath))
                {
                    eid = "10202304";
                    msg = getErrorMessages(eid, new string[] { applicationFlow.Name, up.Name, up.ProgramPath });
                    errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                    StaticData.PutError(eid, new string[] { applicationFlow.Name, up.Name, up.ProgramPath });
                }
                else if (!isAbsoluteFileCorrect(up.ProgramPath))
                {
                    eid = "10202307";
                    msg = getErrorMessages(eid, new string[] { applicationFlow.Name, up.Name, up.ProgramPath });
                    errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                    StaticData.PutError(eid, new string[] { applicationFlow.Name, up.Name, up.ProgramPath });
                }

                // 失敗時処理のエラーパス
                if (up.FaultAction.IsActive)
                {
                    // Reassigned because param still holds the program path key from above.
                    param = "FaultActionProgramPath";
                    if (containsProhibitedCharactersWithinFileName(up.FaultActionProgramPath))
                    {
                        eid = "10202304";
                        msg = getErrorMessages(eid, new string[] { applicationFlow.Name, up.Name, up.FaultActionProgramPath });
                        errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                        StaticData.PutError(eid, new string[] { applicationFlow.Name, up.Name, up.FaultActionProgramPath });
                    }
                    else if (!isFileNameCorrect(up.FaultActionProgramPath))
                    {
                        eid = "10202304";
                        msg = getErrorMessages(eid, new string[] { applicationFlow.Name, up.Name, up.FaultActionProgramPath });
                        errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                        StaticData.PutError(eid, new string[] { applicationFlow.Name, up.Name, up.FaultActionProgramPath });
                    }
                    else if (!isAbsoluteFileCorrect(up.FaultActionProgramPath))
                    {
                        eid = "10202307";
                        msg = getErrorMessages(eid, new string[] { applicationFlow.Name, up.Name, up.FaultActionProgramPath });
                        errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                        StaticData.PutError(eid, new string[] { applicationFlow.Name, up.Name, up.FaultActionProgramPath });
                    }
                }
            }
        }

        /// <summary>
        /// プログラムパス, 失敗時処理のエラーパスについて、ファイルパス文字列の値が禁則文字として設定された値が存在しないかのチェックを行う。
        /// </summary>
        private void checkIllegalFileName()
        {
            Logging.DebugBegan();

            // ユーザプログラム設定設定
            UserProgram up = (UserProgram)applicationUnit;

            string eid = string.Empty;
            string msg = string.Empty;
            string param = string.Empty;

            // Runs only for an active unit. Each path flagged by containsIllegalFileName gets its
            // own 10202450 error, separate from any character errors raised earlier for the same
            // path.
            if (up.IsActive)
            {
                if (containsIllegalFileName(up.ProgramPath))
                {
                    param = "ProgramPath";
                    eid = "10202450";
                    msg = getErrorMessages(eid, new string[] { applicationFlow.Name, up.Name, up.ProgramPath });
                    errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                    StaticData.PutError(eid, new string[] { applicationFlow.Name, up.Name, up.ProgramPath });
                }

                // As in checkIllegalCharacters, the fault-action path is tested only when
                // FaultAction.IsActive is set.
                if (up.FaultAction.IsActive)
                {
                    if (containsIllegalFileName(up.FaultActionProgramPath))
                    {
                        param = "FaultActionProgramPath";
                        eid = "10202450";
                        msg = getErrorMessages(eid, new string[] { applicationFlow.Name, up.Name, up.FaultActionProgramPath });
                        errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                        StaticData.PutError(eid, new string[] { applicationFlow.Name, up.Name, up.FaultActionProgramPath });
                    }
                }
            }
        }

        /// <summary>
        /// 入出力ファイルの添え字が、プログラム引数の配列の添え字をオーバーしていないかどうかのエラー処理を行う
        /// </summary>
        private void checkIndexOfFile()
        {
            Logging.DebugBegan();

            UserProgram up = (UserProgram)applicationUnit;

            string eid = string.Empty;
            string msg = string.Empty;
            string param = string.Empty;

            // With no argument array there is nothing to compare against, so both index checks are
            // skipped, even for an active unit.
            if (up.ProgramArguments == null)
            {
                return;
            }

            // The accepted range is 0 to the argument count inclusive: with three arguments,
            // indexes 0 through 3 pass, while -1 or 4 raise an error.
            if (up.IsActive)
            {
                // プログラム引数の入力ファイルの添え字
                if (0 > up.IndexOfInput ||
                        up.IndexOfInput > up.ProgramArguments.Length)
                {
                    // The message parameters include the application type and the argument count,
                    // which is the bound the index broke.
                    eid = "10202451";
                    msg = getErrorMessages(eid, new string[] {
                        applicationFlow.Name, up.ApplicationType, up.Name,
                        up.IndexOfInput.ToString(), up.ProgramArguments.Length.ToString()});
                    // No control name is passed, so this error is not tied to a single input
                    // control.
                    errorList.Add(new ErrorInfoAfp(POSITION, msg, eid));
                    StaticData.PutError(eid, new string[] {
                        applicationFlow.Name, up.ApplicationType, up.Name,
                        up.IndexOfInput.ToString(), up.ProgramArguments.Length.ToString()});
                }

                // プログラム引数の出力ファイルの添え字
                if (0 > up.IndexOfOutput ||
                        up.IndexOfOutput > up.ProgramArguments.Length)
                {
                    // Same bounds as the input index, reported under its own code 10202452.
                    eid = "10202452";
                    msg = getErrorMessages(eid, new string[] {
                        applicationFlow.Name, up.ApplicationType, up.Name,
                        up.IndexOfOutput.ToString(), up.ProgramArguments.Length.ToString()});
                    errorList.Add(new ErrorInfoAfp(POSITION, msg, eid));
                    StaticData.PutError(eid, new string[] {
                        applicationFlow.Name, up.ApplicationType, up.Name,
                        up.IndexOfOutput.ToString(), up.ProgramArguments.Length.ToString()});
                }
            }
        }

        /// <summary>
        /// Compares lengths with limits from Resources.Sizes. Each limit is a string parsed with
        /// int.Parse where it is used, so a non-numeric resource throws FormatException. The
        /// comparison is strict: with a limit of 8, a length of 8 passes and 9 fails. Length
        /// overruns use 10202302 and argument-count overruns use 10202306.
        /// </summary>
        private void checkSize()
        {
            Logging.DebugBegan();

            // ユーザプログラム設定設定
            UserProgram up = (UserProgram)applicationUnit;

            string eid = string.Empty;
            string msg = string.Empty;
            string param = string.Empty;

            // The application type limit applies even to an inactive unit, as in
            // checkIndispensability.
            if (int.Parse(Resources.Sizes.ApplicationType) <
                    up.ApplicationType.Length)
            {
                eid = "10202302";
                param = "ApplicationType";
                msg = getErrorMessages(eid, new string[] {
                        applicationFlow.Name, up.Name, param, Resources.Sizes.ApplicationType});
                errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                StaticData.PutError(eid, new string[] {
                        applicationFlow.Name, up.Name, param, Resources.Sizes.ApplicationType});
            }

            if (up.IsActive)
            {
                if (int.Parse(Resources.Sizes.ApName) <
                        up.Name.Length)
                {
                    eid = "10202302";
                    param = "Name";
                    msg = getErrorMessages(eid, new string[] {
                        applicationFlow.Name, up.Name, param, Resources.Sizes.ApName});
                    errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                    StaticData.PutError(eid, new string[] {
                        applicationFlow.Name, up.Name, param, Resources.Sizes.ApName});
                }

                if (int.Parse(Resources.Sizes.Path) <
                        up.ProgramPath.Length)
                {
                    eid = "10202302";
                    param = "ProgramPath";
                    msg = getErrorMessages(eid, new string[] {
                        applicationFlow.Name, up.Name, param, Resources.Sizes.Path});
                    errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                    StaticData.PutError(eid, new string[] {
                        applicationFlow.Name, up.Name, param, Resources.Sizes.Path});
                }

                // Counts array elements, not characters. ProgramArguments must be non-null here,
                // because this method has no null test like the one in checkIndexOfFile.
                if (int.Parse(Resources.Sizes.Arguments) <
                        up.ProgramArguments.Length)
                {
                    eid = "10202306";
                    param = "ProgramArguments";
                    msg = getErrorMessages(eid, new string[] {
                        applicationFlow.Name, up.Name, param, Resources.Sizes.Arguments});
                    errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                    StaticData.PutError(eid, new string[] {
                        applicationFlow.Name, up.Name, param, Resources.Sizes.Arguments});
                }
                // Each overlong argument adds its own error with the same field key and control,
                // so two long arguments give two identical entries.
                foreach (string item in up.ProgramArguments)
                {
                    if (int.Parse(Resources.Sizes.Argument) <
                            item.Length)
                    {
                        eid = "10202302";
                        param = "ProgramArguments";
                        msg = getErrorMessages(eid, new string[] {
                            applicationFlow.Name, up.Name, param, Resources.Sizes.Argument});
                        errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                        StaticData.PutError(eid, new string[] {
                            applicationFlow.Name, up.Name, param, Resources.Sizes.Argument});
                    }
                }

                // The fault-action path and arguments get the same limits as the main program path
                // and arguments.
                if (up.FaultAction.IsActive)
                {
                    if (int.Parse(Resources.Sizes.Path) <
                            up.FaultActionProgramPath.Length)
                    {
                        eid = "10202302";
                        param = "FaultActionProgramPath";
                        msg = getErrorMessages(eid, new string[] {
                            applicationFlow.Name, up.Name, param, Resources.Sizes.Path});
                        errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                        StaticData.PutError(eid, new string[] {
                            applicationFlow.Name, up.Name, param, Resources.Sizes.Path});
                    }

                    if (int.Parse(Resources.Sizes.Arguments) <
                            up.FaultActionProgramArguments.Length)
                    {
                        eid = "10202306";
                        param = "FaultActionProgramArguments";
                        msg = getErrorMessages(eid, new string[] {
                            applicationFlow.Name, up.Name, param, Resources.Sizes.Arguments});
                        errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                        StaticData.PutError(eid, new string[] {
                            applicationFlow.Name, up.Name, param, Resources.Sizes.Arguments});
                    }
                    // As with the main arguments, each overlong fault-action argument is reported
                    // separately.
                    foreach (string item in up.FaultActionProgramArguments)
                    {
                        if (int.Parse(Resources.Sizes.Argument) <
                                item.Length)
                        {
                            eid = "10202302";
                            param = "FaultActionProgramArguments";
                            msg = getErrorMessages(eid, new string[] {
                                applicationFlow.Name, up.Name, param, Resources.Sizes.Argument});
                            errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                            StaticData.PutError(eid, new string[] {
                                applicationFlow.Name, up.Name, param, Resources.Sizes.Argument});
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Reports fault-action arguments that have no program to run them. It applies only when
        /// both the unit and its fault action are active, at least one fault-action argument is
        /// non-empty, and the fault-action path is empty, and then raises 10202305.
        /// </summary>
        private void checkFaultAction()
        {
            Logging.DebugBegan();

            UserProgram up = (UserProgram)applicationUnit;

            string eid = "10202305";
            string msg = string.Empty;
            string param = string.Empty;

            // 失敗時のプログラム失敗時引数がnull以外、かつ、失敗時のプログラムパスが空文字
            if (up.IsActive &&
                up.IsFaultActionActive)
            {
                // The loop stops at the first non-empty argument. For {"", "-v"} the flag turns
                // true on the second element, while {"", ""} or an empty array leaves it false and
                // raises no error.
                bool isFaultActionProgramArgumentsNotEmpty = false;
                foreach (var fapArg in up.FaultActionProgramArguments)
                {
                    if (!string.IsNullOrEmpty(fapArg))
                    {
                        isFaultActionProgramArgumentsNotEmpty = true;
                        break;
                    }
                }

                // Length == 0 treats only an empty path as missing, so a path of spaces counts as
                // set.
                if (isFaultActionProgramArgumentsNotEmpty &&
                    up.FaultActionProgramPath.Length == 0)
                {
                    param = "FaultActionProgramPath";
                    msg = getErrorMessages(eid, new string[] {
                        applicationFlow.Name, up.Name, param, Resources.Sizes.ApplicationType});
                    errorList.Add(new ErrorInfoAfp(POSITION, msg, eid, new string[] { getControlName(up, param) }));
                    StaticData.PutError(eid, new string[] {
                        applicationFlow.Name, up.Name, param, Resources.Sizes.ApplicationType});
                }
            }
        }
    }
}
