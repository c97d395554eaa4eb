/*
 * Data-contract record carrying protocol, user and flow strings.
 */
using System.Runtime.Serialization;

namespace Privano.Neo.Gui
{
	[DataContract]
	public class AfpTreeData
	{
		[DataMember]
		public string Protocol;
		[DataMember]
		public string User;
		[DataMember]
		public string Flow;
	}
}
