/*
 * Validates the settings of one Any application unit within its application flow and gathers every
 * broken rule into a single error list. Check is the only public entry point. It adjusts the
 * unit's values, starts a fresh error list, then runs five private checks in a fixed order, each
 * reading the same unit and appending to the shared errorList field. Every failed rule is recorded
 * twice: as an ErrorInfoAfp in the returned list, tagged with POSITION and a control name, and
 * through StaticData.PutError with the same error ID and message arguments. Most rules apply only
 * to an active unit, and the skip-action rules also need a skip-action flag to be set.
 */
using System;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.DataAccess.ClassesV1;
using Privano.Neo.Afp.Biz.Resources;

namespace Privano.Neo.Afp.Biz
{
    /// <summary>
    /// 任意ユニットの設定に関するビジネスロジッククラスです。
    /// </summary>
    public class AnySetting : BusinessLogics
    {
        #region  variable declarations

        /// <summary>定義ファイルで定義している値</summary>
        private const string POSITION = "Any";
        #endregion

        #region  constructor
        /// <summary>
        /// 任意ユニットの設定に関するビジネスロジッククラスのインスタンスを初期化します。
        /// </summary>
        /// <param name="af">アプリケーションフロー情報</param>
        /// <param name="au">アプリケーションユニット情報</param>
        public AnySetting( ApplicationFlow af, ApplicationUnit au ) : base( af, au ) { }
        #endregion

        #region  method

        /// <summary>
        /// データをチェックするメソッドです。
        /// </summary>
        /// <returns>エラーリスト</returns>
        public ErrorList Check()
        {
            // Check returns the errorList field that every private check appends to. No check
            // stops on a failure, so one call can report several errors, possibly several for the
            // same field from different rules.
            Logging.DebugBegan();
            
            ((Any)applicationUnit).SetFixedValues();
            
            // SetFixedValues runs on the unit just before this, so every check below sees the
            // adjusted values. errorList is reassigned here and must be in place before any check
            // runs, because each check calls errorList.Add on it.
            errorList = createErrorList();

            // Required fields come first. An empty ApplicationType adds error 10202300, and so
            // does an empty Name or SettingPath when the unit is active.
            checkIndispensability();

            // Length limits and character rules on the name, paths and argument lists. These run
            // even when the required-field check has already failed, so an empty field still goes
            // through the path rules.
            checkIllegal();

            //非正常な文字列
            checkIllegalFileName();

            // Reports arguments that are given for the fault action while no program path is set.
            checkFaultAction();

            // When the skip action is on, reports a missing skip-action program path, and
            // skip-action arguments given without a path.
            checkSkipAction();

            return errorList;
        }

        /// <summary>
        /// 必須項目のチェックを行います。
        /// </summary>
        private void checkIndispensability()
        {
            // Each of the three rules is tested on its own. A unit with all three fields empty
            // yields three entries under the same error ID that differ only in controlKind.
            Logging.DebugBegan();

            // The cast assumes that the unit passed to the constructor is an Any; any other
            // ApplicationUnit makes this line throw InvalidCastException.
            Any anyAu = (Any)applicationUnit;
            // All required-field failures in this method share this one error ID.
            string errorID = "10202300";
            string messageID = string.Empty;
            string controlKind = string.Empty;
            
            // ApplicationType属性のチェック
            if ( anyAu.ApplicationType.Equals( string.Empty ) )
            {
                // This rule passes txtApplicationType as the control key. The key is used as a
                // message argument and also to look up the control name.
                controlKind = "txtApplicationType";
                // The message arguments are the flow name, the unit name and the control key, in
                // that order. The same values go to StaticData.PutError, so the two records match.
                messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                    anyAu.Name, controlKind } );
                // The entry carries POSITION, the resolved message, the error ID and a one-element
                // array with the control name that getControlName returns for this unit and key.
                errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                   new string[]{ getControlName( anyAu, controlKind ) } ) );

                // Besides the returned list, each error is also handed to StaticData.PutError with
                // the same ID and arguments.
                StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                            anyAu.Name, controlKind } );
            }

            // Name属性のチェック
            if ( anyAu.IsActive )
            {
                // Name and SettingPath are required only for an active unit. As with
                // ApplicationType, calling Equals needs these properties to be non-null; a null
                // value throws NullReferenceException rather than counting as empty.
                if ( anyAu.Name.Equals( string.Empty ) )
                {
                    // In this branch anyAu.Name is empty, so the unit-name argument in the message
                    // is the empty string.
                    controlKind = "Name";
                    messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                        anyAu.Name, controlKind } );
                    errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                       new string[]{ getControlName( anyAu, controlKind ) } ) );

                    StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name, controlKind } );
                }

                // SettingPath属性のチェック
                if ( anyAu.SettingPath.Equals( string.Empty ) )
                {
                    // SettingPath follows the same pattern. An empty path reported here still goes
                    // through the path rules in checkIllegal afterwards.
                    controlKind = "SettingPath";
                    messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                        anyAu.Name, controlKind } );
                    errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                       new string[]{ getControlName( anyAu, controlKind ) } ) );

                    StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name, controlKind } );
                }
            }
        }

        /// <summary>
        /// 非正常な文字列のチェックを行います。
        /// </summary>
        private void checkIllegal()
        {
            // For each path field, an if/else-if chain reports only the first rule that fails. The
            // order is: the length limit, then prohibited characters after the folder separator,
            // then whether a file name is present, then whether the absolute path is valid.
            // Different fields are tested independently, so one unit can yield several errors.
            Logging.DebugBegan();

            Any anyAu = (Any)applicationUnit;
            // errorID and controlKind are reassigned before each report. A branch that does not
            // set controlKind reuses the value set for its field above it.
            string errorID = string.Empty;
            string messageID = string.Empty;
            string controlKind = string.Empty;

            // ApplicationType属性のチェック
            if ( int.Parse( Sizes.ApplicationType ) < anyAu.ApplicationType.Length )
            {
                // ApplicationType's limit comes from Sizes.ApplicationType and is checked whether
                // or not the unit is active. int.Parse needs the Sizes value to be a decimal
                // integer string, or it throws FormatException. Example: with a limit of 20, a
                // 21-character type gives 20 < 21 and error 10202302, while exactly 20 characters
                // passes.
                errorID = "10202302";
                // The limit string is the fourth message argument, so the message can show the
                // allowed length.
                controlKind = "ApplicationType";
                messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                    anyAu.Name, controlKind,
                                                                    Sizes.ApplicationType } );
                errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                   new string[]{ getControlName( anyAu, controlKind ) } ) );

                StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                            anyAu.Name, controlKind,
                                                            Sizes.ApplicationType } );
            }

            // Every rule from here to the end of the method applies only to active units.
            if ( anyAu.IsActive )
            {
                // controlKind is set once here and serves both Name rules below.
                controlKind = "Name";
                // Name属性のチェック
                if ( int.Parse( Sizes.ApName ) < anyAu.Name.Length )
                {
                    // A name that is too long is reported here, and the character rule is then
                    // skipped for it.
                    errorID = "10202302";
                    messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                        anyAu.Name, controlKind,
                                                                        Sizes.ApName } );
                    errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                       new string[]{ getControlName( anyAu, controlKind ) } ) );

                    StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name, controlKind,
                                                                Sizes.ApName } );
                }
                // プロパティ情報「Name」が正常な値かをチェックし、
                // 非正常な値が検出された場合、「エラー現象発生可能性一覧」に基づいて、対応した処理を行う。
                else if ( containsProhibitedCharacters( anyAu.Name, prohibitedCharactersOnName ) ||
                        ( anyAu.Name.Length != anyAu.Name.Trim().Length ) )
                {
                    // Reached when the name fits the limit but contains a character from
                    // prohibitedCharactersOnName or has leading or trailing white space. For
                    // example, " job1" has Length 5 but Trim().Length 4, so it fails. The message
                    // and PutError get only the flow and unit names, without the control key.
                    errorID = "10202303";
                    messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                            anyAu.Name } );
                    errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                    new string[]{ getControlName( anyAu, controlKind ) } ) );

                    StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name } );
                }

                // SettingPath uses the shared Sizes.Path limit, the same limit applied to
                // Parameters and to both program paths.
                controlKind = "SettingPath";
                // SettingPath属性のチェック
                if ( int.Parse( Sizes.Path ) < anyAu.SettingPath.Length )
                {
                    errorID = "10202302";
                    messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                        anyAu.Name, controlKind,
                                                                        Sizes.Path } );
                    errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                    new string[]{ getControlName( anyAu, controlKind ) } ) );

                    StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name, controlKind,
                                                                Sizes.Path } );
                }
                // プロパティ情報「SettingPath」にフォルダ区切り文字が存在し、
                // なお、フォルダ区切り文字より後にファイル名以外の禁則文字が存在しないかをチェックし、検出された場合、
                // 処理を行う。
                else if ( containsProhibitedCharactersWithinFileName( anyAu.SettingPath ) )
                {
                    // 10202402 is used for both the prohibited-character rule and the
                    // missing-file-name rule, so the ID alone does not show which rule failed. For
                    // these SettingPath errors PutError receives four values including
                    // ApplicationType, while the message gets three.
                    errorID = "10202402";
                    messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                        anyAu.Name, anyAu.SettingPath } );
                    errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                   new string[]{ getControlName( anyAu, controlKind ) } ) );

                    StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.ApplicationType, anyAu.Name, anyAu.SettingPath } );
                }
                // プロパティ情報「SettingPath」を検査して、プロパティにファイル名の存在をチェックする。
                else if ( !isFileNameCorrect( anyAu.SettingPath ) )
                {
                    // Reached only when the path fits the limit and passes the character rule. A
                    // false result from isFileNameCorrect reports the same ID as the branch above.
                    errorID = "10202402";
                    messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                        anyAu.Name, anyAu.SettingPath } );
                    errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                   new string[]{ getControlName( anyAu, controlKind ) } ) );

                    StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.ApplicationType, anyAu.Name, anyAu.SettingPath } );
                }
                // プロパティ情報「SettingPath」の絶対パス情報をチェック
                else if ( !isAbsoluteFileCorrect( anyAu.SettingPath ) )
                {
                    // This is the last rule in the chain, tested only when the earlier three have
                    // passed. A failure here has its own ID, 10202403.
                    errorID = "10202403";
                    messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                        anyAu.Name, anyAu.SettingPath } );
                    errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                   new string[]{ getControlName( anyAu, controlKind ) } ) );

                    StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.ApplicationType, anyAu.Name, anyAu.SettingPath } );
                }

                // Parameters属性のチェック
                if ( int.Parse( Sizes.Path ) < anyAu.Parameters.Length )
                {
                    // Parameters has only this length rule against Sizes.Path, with no character
                    // rules.
                    errorID = "10202302";
                    controlKind = "Parameters";
                    messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                        anyAu.Name, controlKind,
                                                                        Sizes.Path } );
                    errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                    new string[]{ getControlName( anyAu, controlKind ) } ) );

                    StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name, controlKind,
                                                                Sizes.Path } );
                }

                // FaultActionProgramPath属性のチェック
                controlKind = "FaultActionProgramPath";
                // FaultActionProgramPath goes through the same four-step chain as SettingPath but
                // with its own IDs: 10202302 for length, 10202304 for prohibited characters or a
                // missing file name, and 10202307 for the absolute-path rule. Its PutError
                // arguments leave out ApplicationType.
                if ( int.Parse( Sizes.Path ) < anyAu.FaultActionProgramPath.Length )
                {
                    errorID = "10202302";
                    messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                        anyAu.Name, controlKind,
                                                                        Sizes.Path } );
                    errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                    new string[]{ getControlName( anyAu, controlKind ) } ) );

                    StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name, controlKind,
                                                                Sizes.Path } );
                }
                // プロパティ情報「FaultActionProgramPath」にフォルダ区切り文字が存在し、
                // なお、フォルダ区切り文字より後にファイル名以外の禁則文字が存在しないかをチェックし、検出された場合、
                // 処理を行う。
                else if ( containsProhibitedCharactersWithinFileName( anyAu.FaultActionProgramPath ) )
                {
                    errorID = "10202304";
                    messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                        anyAu.Name, anyAu.FaultActionProgramPath } );
                    errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                    new string[]{ getControlName( anyAu, controlKind ) } ) );

                    StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name, anyAu.FaultActionProgramPath } );
                }
                // プロパティ情報「FaultActionProgramPath」を検査して、プロパティにファイル名の存在をチェックする。
                else if ( !isFileNameCorrect( anyAu.FaultActionProgramPath ) )
                {
                    errorID = "10202304";
                    messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                        anyAu.Name, anyAu.FaultActionProgramPath } );
                    errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                    new string[]{ getControlName( anyAu, controlKind ) } ) );

                    StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name, anyAu.FaultActionProgramPath } );
                }
                // プロパティ情報「FaultActionProgramPath」の絶対パス情報をチェック
                else if ( !isAbsoluteFileCorrect( anyAu.FaultActionProgramPath ) )
                {
                    // Tested only after the length, character and file-name rules have passed for
                    // this path.
                    errorID = "10202307";
                    messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                        anyAu.Name, anyAu.FaultActionProgramPath } );
                    errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                   new string[]{ getControlName( anyAu, controlKind ) } ) );

                    StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name, anyAu.FaultActionProgramPath } );
                }

                // FaultActionProgramArguments属性のチェック
                controlKind = "FaultActionProgramArguments";
                // Two limits apply to the argument list. Sizes.Arguments caps the number of
                // entries (error 10202306), and Sizes.Argument caps the length of each entry.
                // Example: with caps of 2 entries and 10 characters, three arguments give one
                // 10202306 error, and each argument longer than 10 characters adds its own
                // 10202302 error.
                if ( int.Parse( Sizes.Arguments ) < anyAu.FaultActionProgramArguments.Length )
                {
                    errorID = "10202306";
                    messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                        anyAu.Name, controlKind,
                                                                        Sizes.Arguments } );
                    errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                    new string[]{ getControlName( anyAu, controlKind ) } ) );

                    StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name, controlKind,
                                                                Sizes.Arguments } );
                }

                // Every entry is tested, so each over-long argument adds a separate error with the
                // same controlKind, and the message carries no argument index. Entries must be
                // non-null, since arg.Length on null throws NullReferenceException.
                foreach ( String arg in anyAu.FaultActionProgramArguments )
                {
                    if ( int.Parse( Sizes.Argument ) < arg.Length )
                    {
                        errorID = "10202302";
                        messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                            anyAu.Name, controlKind,
                                                                            Sizes.Argument } );
                        errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                       new string[]{ getControlName( anyAu, controlKind ) } ) );

                        StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name, controlKind,
                                                                Sizes.Argument } );
                    }
                }

                //スキップアクションがオンのときのみの情報チェック
                if ( anyAu.SkipAction.IsActive )
                {
                    // The skip-action program path and arguments are validated only when
                    // SkipAction.IsActive is true. They use the same rules and IDs as the
                    // fault-action ones above.
                    controlKind = "SkipActionProgramPath";
                    // SkipActionProgramPath属性のチェック
                    if ( int.Parse( Sizes.Path ) < anyAu.SkipActionProgramPath.Length )
                    {
                        errorID = "10202302";
                        messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                            anyAu.Name, controlKind,
                                                                            Sizes.Path } );
                        errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                        new string[]{ getControlName( anyAu, controlKind ) } ) );

                        StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name, controlKind,
                                                                Sizes.Path } );
                    }
                    // プロパティ情報「SkipActionProgramPath」にフォルダ区切り文字が存在し、
                    // なお、フォルダ区切り文字より後にファイル名以外の禁則文字が存在しないかをチェックし、検出された場合、
                    // 処理を行う。
                    else if ( containsProhibitedCharactersWithinFileName( anyAu.SkipActionProgramPath ) )
                    {
                        errorID = "10202304";
                        messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                            anyAu.Name, anyAu.SkipActionProgramPath } );
                        errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                        new string[]{ getControlName( anyAu, controlKind ) } ) );

                        StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name, anyAu.SkipActionProgramPath } );
                    }
                    // プロパティ情報「SkipActionProgramPath」を検査して、プロパティにファイル名の存在をチェックする。
                    else if ( !isFileNameCorrect( anyAu.SkipActionProgramPath ) )
                    {
                        errorID = "10202304";
                        messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                            anyAu.Name, anyAu.SkipActionProgramPath } );
                        errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                        new string[]{ getControlName( anyAu, controlKind ) } ) );

                        StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name, anyAu.SkipActionProgramPath } );
                    }
                    // プロパティ情報「SkipActionProgramPath」の絶対パス情報をチェック
                    else if ( !isAbsoluteFileCorrect( anyAu.SkipActionProgramPath ) )
                    {
                        errorID = "10202307";
                        messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                            anyAu.Name, anyAu.SkipActionProgramPath } );
                        errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                       new string[]{ getControlName( anyAu, controlKind ) } ) );

                        StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name, anyAu.SkipActionProgramPath } );
                    }

                    // SkipActionProgramArguments属性のチェック
                    controlKind = "SkipActionProgramArguments";
                    // The same entry-count limit as for the fault-action arguments, reported with
                    // 10202306.
                    if ( int.Parse( Sizes.Arguments ) < anyAu.SkipActionProgramArguments.Length )
                    {
                        errorID = "10202306";
                        messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                            anyAu.Name, controlKind,
                                                                            Sizes.Arguments } );
                        errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                        new string[]{ getControlName( anyAu, controlKind ) } ) );

                        StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name, controlKind,
                                                                Sizes.Arguments } );
                    }

                    // Checks the length of each skip-action argument, with one error for each
                    // over-long entry.
                    foreach ( String arg in anyAu.SkipActionProgramArguments )
                    {
                        if ( int.Parse( Sizes.Argument ) < arg.Length )
                        {
                            errorID = "10202302";
                            messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                           anyAu.Name, controlKind,
                                                                           Sizes.Argument } );
                            errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                           new string[]{ getControlName( anyAu, controlKind ) } ) );

                            StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name, controlKind,
                                                                Sizes.Argument } );
                        }
                    }
                }
            }
        }

        /// <summary>
        /// ファイル名利用不可文字のチェックを行います。
        /// </summary>
        private void checkIllegalFileName()
        {
            // This pass is separate from checkIllegal. Each program path is tested with
            // containsIllegalFileName, and a hit adds 10202450 even if checkIllegal already
            // reported that path, so one path can appear twice in the list. SettingPath is not
            // part of this pass.
            Logging.DebugBegan();

            Any anyAu = (Any)applicationUnit;
            string errorID = string.Empty;
            string messageID = string.Empty;
            string controlKind = string.Empty;
            
            // Inactive units skip this pass entirely.
            if ( anyAu.IsActive )
            {
                // FaultActionProgramPath属性のチェック
                if ( containsIllegalFileName( anyAu.FaultActionProgramPath ) )
                {
                    controlKind = "FaultActionProgramPath";
                    errorID = "10202450";
                    messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                        anyAu.Name, anyAu.FaultActionProgramPath } );
                    errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                    new string[]{ getControlName( anyAu, controlKind ) } ) );
                    
                    StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name, anyAu.FaultActionProgramPath } );
                }

                // スキップアクションがオンのときのみのチェック
                if ( anyAu.SkipAction.IsActive && containsIllegalFileName( anyAu.SkipActionProgramPath ) )
                {
                    // The && short-circuits, so containsIllegalFileName is not called on the
                    // skip-action path when the skip action is off.
                    controlKind = "SkipActionProgramPath";
                    errorID = "10202450";
                    messageID = getErrorMessages( errorID, new string[]{ applicationFlow.Name,
                                                                        anyAu.Name, anyAu.SkipActionProgramPath } );
                    errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID,
                                                    new string[]{ getControlName( anyAu, controlKind ) } ) );

                    StaticData.PutError( errorID, new string[]{ applicationFlow.Name,
                                                                anyAu.Name, anyAu.SkipActionProgramPath } );
                }
            }
        }

        /// <summary>
        /// エラー発生時処理設定情報のチェックを行います。
        /// </summary>
        private void checkFaultAction()
        {
            // Flags a fault-action setup that has arguments but no program to receive them. Only
            // arguments that are non-null and non-empty count, so a list made only of empty
            // strings is treated as having no arguments.
            Logging.DebugBegan();

            Any anyAu = (Any)applicationUnit;
            string errorID = "10202305";
            string messageID = string.Empty;
            string controlKind = string.Empty;

            if ( anyAu.IsActive )
            {
                // Set when the first non-empty argument is found, and the loop breaks there
                // because one is enough. Example: {"", "-v"} sets the flag on the second entry,
                // and with an empty path error 10202305 is reported; {"", ""} leaves the flag
                // false, so no error is raised.
                bool argsExistFlg = false;
                // FaultActionProgramArguments属性のチェック
                foreach ( String arg in anyAu.FaultActionProgramArguments )
                {
                    if( !string.IsNullOrEmpty( arg ) ){
                        argsExistFlg = true;
                        break;
                    }
                }

                // 引数はあるのにパスが指定されていない.
                if( argsExistFlg && anyAu.FaultActionProgramPath.Length == 0 ){
                    // The error points at the path control, since the missing value is the path,
                    // not the arguments.
                    controlKind = "FaultActionProgramPath";
                    messageID = getErrorMessages( errorID,
                                    new string[]{   applicationFlow.Name,
                                                    anyAu.Name,
                                                    controlKind,
                                                    Sizes.ApplicationType } );
                    errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID, 
                                                    new string[]{ getControlName( anyAu, controlKind ) } ) );

                    StaticData.PutError( errorID,
                        new string[]{   applicationFlow.Name,
                                        anyAu.Name,
                                        controlKind,
                                        Sizes.ApplicationType } );
                }
            }
        }

        /// <summary>
        /// スキップアクション時処理設定情報のチェックを行います。
        /// </summary>
        private void checkSkipAction()
        {
            // Runs only when the unit is active and IsSkipActionActive is true. Two rules can fire
            // for the same empty path: an empty SkipActionProgramPath alone gives 10202401, and
            // 10202305 is added as well if non-empty arguments are present.
            Logging.DebugBegan();

            Any anyAu = (Any)applicationUnit;
            string errorID = string.Empty;
            string messageID = string.Empty;
            // Both errors concern the path, so controlKind is set once for the whole method.
            string controlKind = "SkipActionProgramPath";
            
            if ( anyAu.IsActive && anyAu.IsSkipActionActive )
            {
                // SkipActionProgramPath属性のチェック
                if ( anyAu.SkipActionProgramPath.Length == 0 )
                {
                    // Unlike the fault-action path, an empty skip-action path is an error on its
                    // own, with or without arguments.
                    errorID = "10202401";
                    messageID = getErrorMessages( errorID,
                                    new string[]{   applicationFlow.Name,
                                                    anyAu.Name,
                                                    controlKind,
                                                    Sizes.ApplicationType } );
                    errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID, 
                                                     new string[]{ getControlName( anyAu, controlKind ) } ) );

                    StaticData.PutError( errorID,
                        new string[]{   applicationFlow.Name,
                                        anyAu.Name, 
                                        controlKind,
                                        Sizes.ApplicationType } );
                }

                // Same scan as in checkFaultAction: the first non-null, non-empty argument sets
                // the flag. Example: path "" with arguments {"x"} produces both 10202401 above and
                // 10202305 below.
                bool argsExistFlg = false;
                // SkipActionProgramArguments属性のチェック
                foreach ( String arg in anyAu.SkipActionProgramArguments )
                {
                    if( !string.IsNullOrEmpty( arg ) ){
                        argsExistFlg = true;
                        break;
                    }
                }
                
                // 引数はあるのにパスが指定されていない.
                if( argsExistFlg && anyAu.SkipActionProgramPath.Length == 0 ){
                    // Shares the error ID that checkFaultAction uses for the same condition on the
                    // fault-action path.
                    errorID = "10202305";
                    messageID = getErrorMessages( errorID,
                                    new string[]{   applicationFlow.Name,
                                                    anyAu.Name,
                                                    controlKind,
                                                    Sizes.ApplicationType } );
                    errorList.Add( new ErrorInfoAfp( POSITION, messageID, errorID, 
                                                    new string[]{ getControlName( anyAu, controlKind ) } ) );

                    StaticData.PutError( errorID,
                                 new string[]{  applicationFlow.Name,
                                                anyAu.Name,
                                                controlKind,
                                                Sizes.ApplicationType } );
                }
            }
        }
        #endregion
    }
}
