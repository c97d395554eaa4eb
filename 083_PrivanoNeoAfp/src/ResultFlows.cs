/*
 * Data contract holding lists of ResultCom and ResultComProtocol values for serialization.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Privano.Neo.Afp {
  [DataContract]
  public class ResultFlows {
    [DataMember]
    public List<ResultCom> Coms;
    [DataMember]
    public List<ResultComProtocol> Protocols;
  }
}
