/*
 * Serves as the base for file-transfer units whose partner, file mask and direction are read from
 * and written to XML. Assigning SendOrReceive at once rewrites FaultAction's success code pattern.
 * Receive gets the receive pattern, replaced by the no-file pattern when NoReceiveFileType is
 * already true; any other value gets the default pattern. That choice reads FaultAction and the
 * flag at the moment of assignment, so subclasses recompute it in SetFixedValues. RepairValues
 * trims the user and file names and repairs both branch actions.
 */
using Privano.Neo.Base.DataAccesses;

namespace Privano.Neo.Afp.DataAccess.Classes
{
    /// <summary>
    /// Com.cs
    /// </summary>
    [System.Xml.Serialization.XmlInclude(typeof(BranchAction))]
    public class Com : ApplicationUnit
    {
        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="type">型</param>
        public Com(System.Type type) : base(type)
        {
            // Every string starts empty so RepairValues can trim without null checks.
            this.Name = string.Empty;
            this.User = string.Empty;
            this.File = string.Empty;
            // FaultAction must exist before SendOrReceive is assigned, because the setter writes
            // into it.
            this.FaultAction = new BranchAction();
            this.NoReceiveFileType = false;
            this.NoReceiveFileAction = new BranchAction();
        } // Com(System.Type type)

        #endregion

        #region プロパティ

        /// <summary>
        /// 転送相手
        /// </summary>
        [System.Xml.Serialization.XmlElement(Type = typeof(string), IsNullable = true)]
        public string User { get; set; } // flowControl

        /// <summary>
        /// ファイル (同じファイル名がない場合は *.* を使用。要素がないか、中の文字列がなければ、転送される全てのファイル (当該フォルダ内の *.* すべて) 対象となります。)
        /// </summary>
        [System.Xml.Serialization.XmlElement(Type = typeof(string), IsNullable = true)]
        public string File { get; set; } // flowControl

        /// <summary>
        /// サーバへの送信／受信
        /// </summary>
        protected string sendOrReceive;

        /// <summary>
        /// サーバへの送信／受信 (受信はREC、送信はSENDがタスク定義設定画面用のフォームに表示される)
        /// </summary>
        [System.Xml.Serialization.XmlElement(Type = typeof(string), IsNullable = true)]
        public string SendOrReceive
        {
            get
            {
                // Subclasses can write the field directly, so a null is replaced by an empty
                // string and stored, and readers never get null.
                if (this.sendOrReceive == null)
                {
                    this.sendOrReceive = string.Empty;
                }
                return sendOrReceive;
            }
            set
            {
                // The value must not be null: Equals is called on it next and would throw.
                this.sendOrReceive = value;
                // Ordinal, case-sensitive match against the enum member name, "Receive"; "receive"
                // falls to the else branch.
                if (sendOrReceive.Equals(
                    Privano.Neo.Afp.DataAccess.SendOrReceive.Receive.ToString()))
                {
                    FaultAction.SuccessCodePattern =
                        Privano.Neo.Afp.DataAccess.Resources.Index.ReceiveSuccessCodePattern;

                    // Example: value "Receive" with NoReceiveFileType already true ends on
                    // NoReceiveFileTrueSuccessCodePattern; setting the flag later does not
                    // recompute it.
                    if (this.NoReceiveFileType)
                    {
                        FaultAction.SuccessCodePattern =
                            Privano.Neo.Afp.DataAccess.Resources.Index.NoReceiveFileTrueSuccessCodePattern;
                    }
                }
                else
                {
                    // Covers "Send", the empty string and any unrecognised value alike.
                    FaultAction.SuccessCodePattern =
                        Privano.Neo.Afp.DataAccess.Resources.Index.DefaultSuccessCodePattern;
                }
            }
        } // SendOrReceive

        /// <summary>
        /// 対象データなし時正常終了にするかを判定するフラグ。
        /// </summary>
        [System.Xml.Serialization.XmlElement(Type = typeof(bool))]
        public bool NoReceiveFileType { get; set; }

        /// <summary>
        /// 異常時の分岐アクション
        /// </summary>
        [System.Xml.Serialization.XmlElement(Type = typeof(BranchAction))]
        public BranchAction FaultAction { get; set; } // flowControl

        /// <summary>
        /// データが受信できなかった場合の動作
        /// </summary>
        [System.Xml.Serialization.XmlElement(Type = typeof(BranchAction))]
        public BranchAction NoReceiveFileAction { get; set; } // flowControl

        #endregion

        #region メソッド

        /// <summary>
        /// 固定値を設定します。
        /// </summary>
        public override void SetFixedValues()
        {
            // Only logs and defers to the base; ApplicationType and the fault pattern are left to
            // subclasses.
            Logging.DebugBegan();
            base.SetFixedValues();
        } // SetFixedValues()

        /// <summary>
        /// 前後の空白を削除し、Trimします。
        /// </summary>
        public override void RepairValues()
        {
            Logging.DebugBegan();
            base.RepairValues();

            // User and File must be non-null; only the XsdAccess.WhiteSpaceCollapse characters at
            // either end are removed.
            User = User.Trim(XsdAccess.WhiteSpaceCollapse);
            File = File.Trim(XsdAccess.WhiteSpaceCollapse);
            FaultAction.RepairValues();
            // Both actions are assumed non-null, as the constructor leaves them.
            NoReceiveFileAction.RepairValues();
        } // RepairValues()
        
        #endregion
    } // class Com
} // namespace Privano.Neo.Afp.DataAccess.Classes
