using Privano.Neo.Base;
using System.Xml.Linq;


namespace Privano.Neo.Zgn.Biz.Entities
{
    using Base.BusinessLogics.Entities;
    using Zgn.DataAccess;

    /// <summary>
    /// ツリーペインエンティティクラス
    /// </summary>
    public class TreePaneEntity : Base.BusinessLogics.Entities.Entity
    {
        #region コンストラクタ
        /// <summary>
        /// フォレストビュー用コンストラクタ
        /// </summary>
        /// <param name="data">フォレストビューデータ</param>
        public TreePaneEntity(XDocument data) : base(data)
        {
        }
        #endregion
    }
}
