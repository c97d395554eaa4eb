/*
 * Declares a WCF service contract whose single operation takes an AfpTreeData for a tree refresh.
 */
using System.ServiceModel;

namespace Privano.Neo.Gui
{
    [ServiceContract]
    public interface IWcfService
    {
        [OperationContract]
        void RefreshAfpTree(AfpTreeData afpTreeData);
    }
}
