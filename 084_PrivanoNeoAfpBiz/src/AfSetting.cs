/*
 * Validates one application flow's settings and collects every failure instead of stopping at the
 * first one. Check runs four private checks in a fixed order: empty name, name length, prohibited
 * characters in the name, then the input and output data file names. Each failure follows one
 * pattern: build a message from an error code and its arguments, add an ErrorInfoAfp to errorList
 * that is tagged with POSITION and the control name of the failing field, and record the same code
 * and arguments through StaticData.PutError. The constructor hands the flow to the base class, and
 * the checks read it through applicationFlow.
 */
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.DataAccess.ClassesV1;
using System;

namespace Privano.Neo.Afp.Biz
{
    /// <summary>
    /// アプリケーション・フロー設定情報ビジネスロジッククラスです。
    /// </summary>
    public class AfSetting : BusinessLogics
    {

        #region 定数

        /// <summary>表示位置。</summary>
        private const String POSITION = "ApplicationFlow";

        #endregion

        #region 独自メソッド

        /// <summary>
        /// 未入力チェックを行います。
        /// </summary>
        private void checkIndispensability()
        {
            Logging.DebugBegan();
            String l_ecd = "10202200"; // エラーコード
            String l_msg = String.Empty;
            String l_dsc = String.Empty;

            // アプリケーション・フロー名
            if (this.applicationFlow.Name.Equals(String.Empty))
            {
                // Only an exactly empty Name reaches this branch, so a name made of blanks passes.
                // Name must be non-null here, because Equals is called on it.
                l_dsc = "Name";
                l_msg = this.getErrorMessages(l_ecd, new[] { this.applicationFlow.Name, l_dsc });
                this.errorList.Add(new ErrorInfoAfp(POSITION, l_msg, l_ecd, new[] { this.getControlName(this.applicationFlow, l_dsc) }));
                StaticData.PutError(l_ecd, new[] { this.applicationFlow.Name, l_dsc });
            }
        }

        /// <summary>
        /// 不正文字チェックを行います。
        /// </summary>
        private void checkIllegalCharacters()
        {
            Logging.DebugBegan();
            // Unlike the other checks, the code is assigned inside the branch. The message takes
            // only the name, not the field label.
            String l_ecd = String.Empty; // エラーコード
            String l_msg = String.Empty;
            String l_dsc = String.Empty;

            // アプリケーション・フロー名
            if (this.containsProhibitedCharacters(this.applicationFlow.Name, this.prohibitedCharactersOnName))
            {
                l_dsc = "Name";
                l_ecd = "10202251";
                l_msg = this.getErrorMessages(l_ecd,
                    new[] { this.applicationFlow.Name });
                this.errorList.Add(new ErrorInfoAfp(POSITION, l_msg, l_ecd, new[] { this.getControlName(this.applicationFlow, l_dsc) }));
                StaticData.PutError(l_ecd, new[] { this.applicationFlow.Name });
            }
        }

        /// <summary>
        /// サイズチェックを行います。
        /// </summary>
        private void checkSize()
        {
            Logging.DebugBegan();
            String l_ecd = "10202202"; // エラーコード
            String l_msg = String.Empty;
            String l_dsc = String.Empty;

            // The limit comes from the Sizes.AfName resource string and is parsed on every call,
            // so a non-numeric value makes Int32.Parse throw FormatException. The comparison is
            // strict: with a limit of 10, an 11-character name fails and a 10-character name
            // passes.
            if (Int32.Parse(Privano.Neo.Afp.Biz.Resources.Sizes.AfName) < this.applicationFlow.Name.Length)
            {
                l_dsc = "Name";
                // Unlike the empty-name and character checks, the arguments include the limit
                // text, so the message can show the allowed size.
                l_msg = this.getErrorMessages(l_ecd, new[] { this.applicationFlow.Name, l_dsc, Privano.Neo.Afp.Biz.Resources.Sizes.AfName });
                this.errorList.Add(new ErrorInfoAfp(POSITION, l_msg, l_ecd, new[] { this.getControlName(this.applicationFlow, l_dsc) }));
                StaticData.PutError(l_ecd, new[] { this.applicationFlow.Name, l_dsc, Privano.Neo.Afp.Biz.Resources.Sizes.AfName });
            }
        }


        /// <summary>ファイル名一覧のファイル名欄のチェックを行います</summary>
        private void checkFileName()
        {
            Logging.DebugBegan();

            // 項目名
            String l_dsc = String.Empty;
            // エラーコード
            String l_ecd = String.Empty;
            // エラーメッセージ
            String l_msg = String.Empty;

            // インプットファイルのサイズのチェック
            l_dsc = "InputDataFileName";
            // For the input name, the length check guards the rest. Characters, name form and
            // absolute path are tested only when the length is within the Sizes.Path limit, and
            // the else-if chain reports at most one of those three.
            if (Int32.Parse(Privano.Neo.Afp.Biz.Resources.Sizes.Path) < this.applicationFlow.InputDataFileName.Length)
            {
                l_ecd = "10202202";
                l_dsc = "InputDataFileName";
                l_msg = this.getErrorMessages(l_ecd,
                    new[] { this.applicationFlow.Name, l_dsc, Privano.Neo.Afp.Biz.Resources.Sizes.Path });
                this.errorList.Add(new ErrorInfoAfp(POSITION, l_msg, l_ecd, new[] { this.getControlName(this.applicationFlow, l_dsc) }));
                StaticData.PutError(l_ecd, new[] { this.applicationFlow.Name, l_dsc, Privano.Neo.Afp.Biz.Resources.Sizes.Path });
            }
            else
            {
                // インプットファイルで不正な文字を含んでいないかチェック
                if (this.containsProhibitedCharactersWithinFileName(this.applicationFlow.InputDataFileName))
                {
                    // Prohibited characters and a failed isFileNameCorrect share code 10202252 and
                    // the same arguments, so the code alone does not tell the two cases apart.
                    l_ecd = "10202252";
                    l_msg = this.getErrorMessages(l_ecd,
                        new[] { this.applicationFlow.Name, this.applicationFlow.InputDataFileName });
                    this.errorList.Add(new ErrorInfoAfp(POSITION, l_msg, l_ecd, new[] { this.getControlName(this.applicationFlow, l_dsc) }));
                    StaticData.PutError(l_ecd, new[] { this.applicationFlow.Name, this.applicationFlow.InputDataFileName });
                }
                else if (!this.isFileNameCorrect(this.applicationFlow.InputDataFileName))
                {
                    l_ecd = "10202252";
                    l_msg = this.getErrorMessages(l_ecd,
                        new[] { this.applicationFlow.Name, this.applicationFlow.InputDataFileName });
                    this.errorList.Add(new ErrorInfoAfp(POSITION, l_msg, l_ecd, new[] { this.getControlName(this.applicationFlow, l_dsc) }));
                    StaticData.PutError(l_ecd, new[] { this.applicationFlow.Name, this.applicationFlow.InputDataFileName });
                }
                else if (!this.isAbsoluteFileCorrect(this.applicationFlow.InputDataFileName))
                {
                    // The separate code 10202263 marks a name that passed the two earlier tests
                    // but fails isAbsoluteFileCorrect.
                    l_ecd = "10202263";
                    l_msg = this.getErrorMessages(l_ecd,
                        new[] { this.applicationFlow.Name, this.applicationFlow.InputDataFileName });
                    this.errorList.Add(new ErrorInfoAfp(POSITION, l_msg, l_ecd, new[] { this.getControlName(this.applicationFlow, l_dsc) }));
                    StaticData.PutError(l_ecd, new[] { this.applicationFlow.Name, this.applicationFlow.InputDataFileName });
                }
            }

            // アウトプットファイルのサイズのチェック
            l_dsc = "OutputDataFileName";
            // Errors on the input name do not stop this block. The output name is checked the same
            // way with its own codes, so one call can add one input error and one output error.
            if (Int32.Parse(Privano.Neo.Afp.Biz.Resources.Sizes.Path) < this.applicationFlow.OutputDataFileName.Length)
            {
                l_ecd = "10202202";
                l_dsc = "OutputDataFileName";
                l_msg = this.getErrorMessages(l_ecd,
                    new[] { this.applicationFlow.Name, l_dsc, Privano.Neo.Afp.Biz.Resources.Sizes.Path });
                this.errorList.Add(new ErrorInfoAfp(POSITION, l_msg, l_ecd, new[] { this.getControlName(this.applicationFlow, l_dsc) }));
                StaticData.PutError(l_ecd, new[] { this.applicationFlow.Name, l_dsc, Privano.Neo.Afp.Biz.Resources.Sizes.Path });
                return;
            }
            // アウトプットファイルで不正な文字を含んでいないかチェック
            else if (this.containsProhibitedCharactersWithinFileName(this.applicationFlow.OutputDataFileName))
            {
                // The output codes 10202253 and 10202264 mirror the input codes 10202252 and
                // 10202263. The size failure above reuses 10202202 from checkSize.
                l_ecd = "10202253";
                l_msg = this.getErrorMessages(l_ecd,
                    new[] { this.applicationFlow.Name, this.applicationFlow.OutputDataFileName });
                this.errorList.Add(new ErrorInfoAfp(POSITION, l_msg, l_ecd, new[] { this.getControlName(this.applicationFlow, l_dsc) }));
                StaticData.PutError(l_ecd, new[] { this.applicationFlow.Name, this.applicationFlow.OutputDataFileName });
                return;
            }
            else if (!this.isFileNameCorrect(this.applicationFlow.OutputDataFileName))
            {
                l_ecd = "10202253";
                l_msg = this.getErrorMessages(l_ecd,
                    new[] { this.applicationFlow.Name, this.applicationFlow.OutputDataFileName });
                this.errorList.Add(new ErrorInfoAfp(POSITION, l_msg, l_ecd, new[] { this.getControlName(this.applicationFlow, l_dsc) }));
                StaticData.PutError(l_ecd, new[] { this.applicationFlow.Name, this.applicationFlow.OutputDataFileName });
                return;
            }
            else if (!this.isAbsoluteFileCorrect(this.applicationFlow.OutputDataFileName))
            {
                l_ecd = "10202264";
                l_msg = this.getErrorMessages(l_ecd,
                    new[] { this.applicationFlow.Name, this.applicationFlow.OutputDataFileName });
                this.errorList.Add(new ErrorInfoAfp(POSITION, l_msg, l_ecd, new[] { this.getControlName(this.applicationFlow, l_dsc) }));
                StaticData.PutError(l_ecd, new[] { this.applicationFlow.Name, this.applicationFlow.OutputDataFileName });
                return;
            }

        }

        #endregion

        #region コンストラクタ
        /// <summary>
        /// Only passes the flow to the base constructor.
        /// </summary>
        public AfSetting(ApplicationFlow applicationFlow)
            : base(applicationFlow)
        {
        }

        #endregion

        #region パブリック メソッド

        /// <summary>
        /// 入力チェックを行います。
        /// </summary>
        /// <returns>チェック結果(ErrorList)。</returns>
        public ErrorList Check()
        {
            Logging.DebugBegan();

            // createErrorList is called before any check runs, and its result is what Check
            // returns. The checks themselves add their entries to errorList.
            var l_errorList = this.createErrorList();

            // All four checks always run, so one flow can collect several errors at once.
            this.checkIndispensability();     // 未入力
            // Entries are added in call order, so an empty-name error always comes before any
            // file-name error.
            this.checkSize();                   // サイズ
            this.checkIllegalCharacters();              // 禁則文字
            this.checkFileName();               // ファイル名

            return l_errorList;
        }
        #endregion
    }
}
