/*
 * Holds the settings of a child Any step as an XML-serialisable ApplicationUnit: the child's
 * setting file path, its parameter string, two continuation flags and two branch actions. The
 * constructor gives every member a non-null default. SetFixedValues then fixes the fault pattern
 * and the application type. RepairValues normalises the loaded path and delegates to both branch
 * actions.
 */
namespace Privano.Neo.Afp.DataAccess.Classes
{
    /// <summary>
    /// 子Anyタイプ
    /// </summary>
    public class ChildAnyType : ApplicationUnit
    {
        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public ChildAnyType() : base(typeof(Any))
        {
            // Empty rather than null, so RepairValues can trim it without a null check.
            SettingPath = string.Empty;
            Parameters = string.Empty;
            IsProcessContinuedWhenNoDataTransferred = false;
            IsProcessContinuedWhenAnyDataTransferred = false;
            // No success pattern is chosen for FaultAction here; SetFixedValues assigns it, so
            // call that before relying on the pattern.
            FaultAction = new BranchAction();

            // Unlike FaultAction, SkipAction gets its success pattern at construction, the
            // inactive pattern, and SetFixedValues never overwrites it.
            SkipAction = new BranchAction {
                SuccessCodePattern =
                    Privano.Neo.Afp.DataAccess.Resources.Index.InactiveSuccessCodePattern
            };
        } // ChildAnyType()

        #endregion

        #region プロパティ

        /// <summary>
        /// 子Anyの設定ファイル
        /// </summary>
        [System.Xml.Serialization.XmlElement(Type = typeof(string), IsNullable = true)]
        public string SettingPath { get; set; } // flowControl

        /// <summary>
        /// 子Anyのパラメータ値
        /// </summary>
        [System.Xml.Serialization.XmlElement(Type = typeof(string), IsNullable = true)]
        public string Parameters { get; set; } // flowControl

        /// <summary>
        /// データ転送0件時も処理を継続するかの設定
        /// </summary>
        [System.Xml.Serialization.XmlElement(Type = typeof(bool))]
        public bool IsProcessContinuedWhenNoDataTransferred { get; set; } // flowControl

        /// <summary>
        /// いずれかのデータ転送が正常終了すれば成功扱いとするかの設定
        /// </summary>
        [System.Xml.Serialization.XmlElement(Type = typeof(bool))]
        public bool IsProcessContinuedWhenAnyDataTransferred { get; set; } // flowControl

        /// <summary>
        /// 異常時の分岐アクション
        /// </summary>
        [System.Xml.Serialization.XmlElement(Type = typeof(BranchAction))]
        public BranchAction FaultAction { get; set; } // flowControl

        /// <summary>
        /// スキップ時の分岐アクション
        /// </summary>
        [System.Xml.Serialization.XmlElement(Type = typeof(BranchAction))]
        public BranchAction SkipAction { get; set; } // flowControl

        #endregion

        #region メソッド

        /// <summary>
        /// 固定値を設定します。
        /// </summary>
        public override void SetFixedValues()
        {
            // The base runs first, so the values written below win over anything the base assigns.
            base.SetFixedValues();

            // Every ChildAnyType gets the default pattern, whatever its continuation flags say.
            FaultAction.SuccessCodePattern =
                Privano.Neo.Afp.DataAccess.Resources.Index.DefaultSuccessCodePattern;

            this.ApplicationType =
                Privano.Neo.Afp.DataAccess.Resources.ApplicationTypes.Any;
        } // SetFixedValues()

        /// <summary>
        /// 前後の空白を削除し、Trimします。
        /// </summary>
        public override void RepairValues()
        {
            base.RepairValues();

            // Trim throws on null, so SettingPath must be non-null here; the constructor's empty
            // default ensures that for new instances. Parameters is left as entered.
            SettingPath = SettingPath.Trim(
                Privano.Neo.Base.DataAccesses.XsdAccess.WhiteSpaceCollapse);
            // Both actions must be non-null; the constructor creates them.
            FaultAction.RepairValues();
            SkipAction.RepairValues();
        } // RepairValues()

        #endregion
    } // class ChildAnyType
} // namespace Privano.Neo.Afp.DataAccess.Classes
