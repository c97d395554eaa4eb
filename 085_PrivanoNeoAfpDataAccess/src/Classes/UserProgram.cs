/*
 * Holds the settings for launching an external program: its path, its argument array, the argument
 * positions of the input and output file names, and the branch action on failure. The constructor
 * gives every member a non-null default. SetFixedValues fixes the application type. RepairValues
 * trims the path before UserProgramValidation checks it.
 */
using Privano.Neo.Base.DataAccesses;

namespace Privano.Neo.Afp.DataAccess.Classes
{
    /// <summary>
    /// 画像フォーム表示プログラム連携アプリケーション情報クラス
    /// </summary>
    [System.Xml.Serialization.XmlInclude(typeof(BranchAction))]
    public class UserProgram : ApplicationUnit
    {
        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public UserProgram() : base(typeof(UserProgram))
        {
            // Empty array, not null; index 0 has no element until arguments are added.
            ProgramArguments = new string[] { };
            // Both indexes default to 0, the first argument slot, and this class does not
            // range-check them against ProgramArguments.
            IndexOfInput = 0;
            IndexOfOutput = 0;
            // An empty path is reported as a missing value by UserProgramValidation.
            ProgramPath = string.Empty;
            FaultAction = new BranchAction();
        } // UserProgram()

        #endregion

        #region プロパティ

        /// <summary>
        /// パラメータ配列の最大要素数
        /// </summary>
        [System.Xml.Serialization.XmlIgnore]
        public int ARGUMENT_MAX_SIZE = 50;

        /// <summary>
        /// プログラムパスを取得・設定します。
        /// </summary>
        [System.Xml.Serialization.XmlElement(Type = typeof(string), IsNullable = true)]
        public string ProgramPath { get; set; }

        /// <summary>
        /// パラメータ配列を取得・設定します。
        /// </summary>
        [System.Xml.Serialization.XmlElement(Type = typeof(string[]))]
        public string[] ProgramArguments { get; set; }

        /// <summary>
        /// パラメータ配列内の入力ファイル名の存在位置を取得・設定します。
        /// </summary>
        [System.Xml.Serialization.XmlElement(Type = typeof(int))]
        public int IndexOfInput { get; set; }

        /// <summary>
        /// パラメータ配列内の出力ファイル名の存在位置を取得・設定します。
        /// </summary>
        [System.Xml.Serialization.XmlElement(Type = typeof(int))]
        public int IndexOfOutput { get; set; }

        /// <summary>
        /// 異常時の分岐アクション
        /// </summary>
        [System.Xml.Serialization.XmlElement(Type = typeof(BranchAction))]
        public BranchAction FaultAction { get; set; } // flowControl

        #endregion

        #region メソッド

        /// <summary>
        /// 固定値を設定します。
        /// </summary>
        public override void SetFixedValues()
        {
            // The base runs first; ApplicationType is then fixed to UserProgram, whatever was
            // loaded.
            base.SetFixedValues();

            this.ApplicationType =
                Privano.Neo.Afp.DataAccess.Resources.ApplicationTypes.UserProgram;
        } // SetFixedValues()

        /// <summary>
        /// 前後の空白を削除し、Trimします。
        /// </summary>
        public override void RepairValues()
        {
            base.RepairValues();

            // ProgramPath must be non-null. A path made only of the trimmed characters becomes
            // empty and is then reported as missing. Arguments are not trimmed.
            ProgramPath = ProgramPath.Trim(XsdAccess.WhiteSpaceCollapse);
            FaultAction.RepairValues();
        } // RepairValues()
        
        #endregion
    } // class UserProgram
} // namespace Privano.Neo.Afp.DataAccess.Classes
