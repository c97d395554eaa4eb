using System.ServiceModel;


namespace Privano.Neo.Afp
{
    /// <summary>結果フローを受け渡すWCFの契約</summary>
    [ServiceContract]
    public interface IWcfService
    {
        /// <summary>データを取得できる準備が完了しているか確認し、準備完了なら結果フローを取得する</summary>
        [OperationContract]
        ResultFlows GetResultFlows();

        ///<summary>結果フローを設定する</summary>
        [OperationContract]
        bool SetResultFlows(ResultFlows resultFlows, Common.Protocol protocol);
    }
}
