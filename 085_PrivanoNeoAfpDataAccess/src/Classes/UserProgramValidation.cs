/*
 * Validates a UserProgram and collects the problems it finds in an ErrorList. The constructor
 * overloads all lead to the four-argument one, filling in false for the entry flag, a new Logging,
 * or a null instance with an empty label. Check does nothing for an inactive unit. For an active
 * one it checks the name, then the program path, then hands FaultAction to BranchActionValidation
 * with the same logger and entry flag. Each problem goes through setError, which adds an ErrorInfo
 * and, unless the validator was built for an entry point, also writes an operation log entry.
 */
using System;

using Privano.Neo.Base.DataAccesses;
using Privano.Neo.Base.Applications;
using Privano.Neo.Afp.DataAccess.Resources;

namespace Privano.Neo.Afp.DataAccess.Classes
{
    /// <summary>
    /// 指定フォルダにファイル作成プログラムアプリケーション情報クラスのバリデータです。
    /// </summary>
    public class UserProgramValidation : ValidationBase
    {
        #region メンバ変数

        /// <summary>
        /// Check dereferences this without a null check, so it must be supplied through a
        /// constructor that takes an instance.
        /// </summary>
        private UserProgram _o;
        /// <summary>
        /// Label passed first in every message's variables, naming the enclosing element.
        /// </summary>
        private string _parent;

        #endregion

        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public UserProgramValidation()
            : this(null, string.Empty)
        {
        } // UserProgramValidation()

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="log">ロギングクラス</param>
        public UserProgramValidation(Logging log)
            : this(log, null, string.Empty)
        {
        } // UserProgramValidation(Logging log)

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="instance">対象クロール情報のインスタンス</param>
        /// <param name="parent">エラー文に出力する、左辺の言葉</param>
        public UserProgramValidation(UserProgram instance, string parent)
            : this(false, instance, parent)
        {
        } // UserProgramValidation(UserProgram instance, string parent)

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="log">ロギングクラス</param>
        /// <param name="instance">対象クロール情報のインスタンス</param>
        /// <param name="parent">エラー文に出力する、左辺の言葉</param>
        public UserProgramValidation(Logging log, UserProgram instance, string parent)
            : this(log, false, instance, parent)
        {
        } // UserProgramValidation(Logging log, UserProgram instance, string parent)

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="entry">エントリーポイントからならばtrue</param>
        /// <param name="instance">対象クロール情報のインスタンス</param>
        /// <param name="parent">エラー文に出力する、左辺の言葉</param>
        public UserProgramValidation(bool entry, UserProgram instance, string parent)
            : this(new Logging(), entry, instance, parent)
        {
        } // UserProgramValidation(bool entry, UserProgram instance, string parent)

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="log">ロギングクラス</param>
        /// <param name="entry">エントリーポイントからならばtrue</param>
        /// <param name="instance">対象クロール情報のインスタンス</param>
        /// <param name="parent">エラー文に出力する、左辺の言葉</param>
        public UserProgramValidation(Logging log, bool entry, UserProgram instance, string parent)
            : base(entry, log)
        {
            // Keeps the reference, so changes made to the unit after construction are seen by
            // Check.
            this._o = instance;
            this._parent = parent;
        } // UserProgramValidation(Logging log, bool entry, UserProgram instance, string parent)

        #endregion

        #region メソッド

        /// <summary>
        /// チェック処理を行います。
        /// </summary>
        /// <param name="el">エラー情報管理インスタンス</param>
        public void Check(ErrorList el)
        {
            Logging.DebugBegan();
            // Inactive units are skipped entirely, leaving el unchanged.
            if (_o.IsActive)
            {
                // The checks run in this order and each adds its own errors, so one active unit
                // can produce several entries.
                checkName(el, _parent, _o.Name);
                checkProgramPath(el);

                // FaultAction
                BranchActionValidation bav2 = new BranchActionValidation(
                    logger, this.isEntry, _o.FaultAction, _parent, _o.Name, _o.ApplicationType);
                // The parent label, unit name and application type go along so the fault action's
                // messages name this unit; its errors join the same list.
                bav2.Check(el);
            } // if (_o.IsActive)

            Logging.DebugFinishing();
        } // Check(ErrorList el)

        /// <summary>
        /// チェック処理を行います。
        /// </summary>
        public ErrorList Check()
        {
            Logging.DebugBegan();
            // A fresh list per call, so the result holds only this unit's errors and is empty when
            // the unit is inactive or passes.
            ErrorList el = new ErrorList();
            this.Check(el);
            return el;
        } // Check()

        /// <summary>
        /// プログラムパスをチェック処理を行います。
        /// </summary>
        private void checkProgramPath(ErrorList el)
        {
            Logging.DebugBegan();

            // Control name attached to every ErrorInfo from this method, and the field name shown
            // in the empty-path message.
            string[] targets = new string[] { "ProgramPath" };

            // Exact empty match; trimming in RepairValues beforehand is what turns a blank path
            // into this case. A null path would throw here.
            if (this._o.ProgramPath.Equals(string.Empty))
            {
                // Same message id that checkName uses for an empty name, with the field name as
                // the third variable.
                this.setError(el, "10202300", targets, new string[] {
                    this._parent,
                    this._o.Name,
                    targets[0]
                });
            }
            else
            {
                // At most one error is added for a non-empty path: the first matching branch wins,
                // and OK adds none.
                FileCheckedResults result = Common.CheckAbsoluteFileName(this._o.ProgramPath);

                if (result == FileCheckedResults.NotAbsolutePath)
                {
                    // For a non-empty path the messages carry the path itself as the third
                    // variable instead of the field name.
                    this.setError(el, "10202307", targets, new string[] {
                        this._parent,
                        this._o.Name,
                        this._o.ProgramPath
                    });
                }
                else if (result == FileCheckedResults.NotFound)
                {
                    this.setError(el, "10202450", targets, new string[] {
                        this._parent,
                        this._o.Name,
                        this._o.ProgramPath
                    });
                }
                else if (result != FileCheckedResults.OK)
                {
                    // Any other non-OK result falls to this one general message id.
                    this.setError(el, "10202304", targets, new string[] {
                        this._parent,
                        this._o.Name,
                        this._o.ProgramPath
                    });
                }
            }
        } // checkProgramPath(ErrorList el)

        #endregion
    } // class UserProgramValidation
} // namespace Privano.Neo.Afp.DataAccess.Classes
