namespace Privano.Neo.Base.BusinessLogics
{
    /// <summary>
    /// 業務ロジックの基底（084 AfpBiz / Parameters / ReceiveInformationBiz、108 の設定ロジックが継承）。
    /// 初版に無く、継承する側が基底のメンバーを使っていないため、基底の型だけを置きます。
    /// </summary>
    public class BusinessLogic
    {
        public BusinessLogic() { }
    }
}
