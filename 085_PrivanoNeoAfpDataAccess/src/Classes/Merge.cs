/*
 * Describes a merge step as an ApplicationUnit with no settings of its own. It starts inactive.
 * SetFixedValues replaces the name given by the constructor with the fixed display name and fixes
 * the application type.
 */
using AnyConnector;
using Privano.Neo.Base.Applications;
using Privano.Neo.Base.DataAccesses;

namespace Privano.Neo.Afp.DataAccess.Classes
{
    /// <summary>
    /// Merge.cs
    /// </summary>
    [System.Xml.Serialization.XmlInclude(typeof(BranchAction))]
    public class Merge : ApplicationUnit
    {
        #region 定数

        private const int IO_BUFFER = 1000;

        #endregion

        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public Merge()
            : base(typeof(Merge))
        {
            // Provisional name; SetFixedValues overwrites it with NameOfMerge.
            Name = Privano.Neo.Afp.DataAccess.Resources.ApplicationTypes.Merge;
            // New merge units stay disabled until IsActive is set.
            IsActive = false;
        } // Merge()

        #endregion

        #region メソッド

        /// <summary>
        /// 固定値を設定します。
        /// </summary>
        public override void SetFixedValues()
        {
            // The base runs first, so the name and type below win.
            base.SetFixedValues();
            Name = Privano.Neo.Afp.DataAccess.Resources.ApplicationTypes.NameOfMerge;

            ApplicationType =
                Privano.Neo.Afp.DataAccess.Resources.ApplicationTypes.Merge;
        } // SetFixedValues()

        #endregion
    } // class Merge
} // namespace Privano.Neo.Afp.DataAccess.Classes
