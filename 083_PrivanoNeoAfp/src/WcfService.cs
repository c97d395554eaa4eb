/*
 * A single shared service instance takes result flows from communication clients and appends them,
 * split by protocol, to static lists in StaticData. GetResultFlows always answers with empty
 * lists.
 */
using System;
using System.Collections.Generic;
using static Privano.Neo.Common;
using static Privano.Neo.Logging;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.DataAccess.ClassesV1;

namespace Privano.Neo.Afp
{
    /// <summary>結果フローを受け渡すWCFサービス</summary>
    [System.ServiceModel.ServiceBehavior(InstanceContextMode = System.ServiceModel.InstanceContextMode.Single)]
    public class WcfService : IWcfService
    {
        /// <summary>データを取得できる準備が完了しているか確認し、準備完了なら結果フローを取得する</summary>
        public ResultFlows GetResultFlows()
        {
            DebugBegan();
            return new ResultFlows {Coms = new List<ResultCom>(), Protocols = new List<ResultComProtocol>()};
        }

        /// <summary>結果フローを設定する</summary>
        public bool SetResultFlows(ResultFlows resultFlows, Protocol protocol)
        {
            DebugBegan();

            bool result = false;
            try
            {

                // Coms[i] is paired with Protocols[i], so Protocols needs at least as many entries
                // as Coms. Otherwise the index throws, the catch returns false, and pairs already
                // appended stay in StaticData.
                for (int i = 0; i < resultFlows.Coms.Count; i++)
                {
                    // Protocol values other than the four listed add nothing, yet the call still
                    // returns true.
                    switch (protocol)
                    {
                        case Protocol.JXC:
                        case Protocol.Jx:       // 098 JX クライアントが渡す名前
                            StaticData.Jxcs.Add(resultFlows.Coms[i]);
                            StaticData.JxcProtocols.Add(resultFlows.Protocols[i]);
                            break;
                        case Protocol.ZGN:
                        case Protocol.NEOZGN:   // 109 全銀クライアントが渡す名前
                            StaticData.Zgns.Add(resultFlows.Coms[i]);
                            StaticData.ZgnProtocols.Add(resultFlows.Protocols[i]);
                            break;
                    }
                }

                result = true;
            }
            catch (Exception e)
            {
                DebugException(e);
            }
            return result;
        }
    }
}
