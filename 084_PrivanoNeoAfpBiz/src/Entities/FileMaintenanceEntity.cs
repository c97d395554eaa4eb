/*
 * Feeds a DataSet to the grdListData grid as its source, with the fixed member name
 * "ReturnReceiveInformation" choosing which table it shows, and returns two AfpFmtState names as
 * strings.
 */
using System.Data;

using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Afp.Biz.Resources;

namespace Privano.Neo.Afp.Biz.Entities
{
   public class FileMaintenanceEntity : Entity
    {
        #region IsBinding
        [IsBinding(true)]
        [BindingTarget("grdListData", BindingTypes.DataMember)]
        public string FileMainttenanceListDataMember
        {
            get { return "ReturnReceiveInformation"; }
        }
        [IsBinding(true)]
        [BindingTarget("grdListData", BindingTypes.DataSource)]
        public DataSet FileMaintenanceListData
        {
            // The cast throws InvalidCastException if baseData holds something other than a
            // DataSet, and returns null when it is null.
            get { return (DataSet)baseData; }
            protected set { baseData = value; }
        }
        #endregion
        /// <summary>
        /// AFPエラーリトライ帳票中間ファイルメンテナンス
        /// トラブルファイルボタンのVisibleを制御するプロパティ
        /// </summary>
        public string AfpFmtTrouble
        {
            get { return Resources.AfpFmtState.AfpFmtTb.ToString(); }
        }

        /// <summary>
        /// AFPエラーリトライ帳票中間ファイルメンテナンス
        /// 再送信ボタンのVisibleを制御するプロパティ
        /// </summary>
        public string AfpFmtUnProcess
        {
            get { return Resources.AfpFmtState.AfpFmtUn.ToString(); }
        }
        #region ctor
        public FileMaintenanceEntity()
        {
        }

        public FileMaintenanceEntity(DataSet source) : base(source)
        {
        }
        #endregion
    }
}
