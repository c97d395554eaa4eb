/*
 * Implements the WCF contract as one shared service instance that passes each request's protocol,
 * user and flow to the main form's singleton for a tree refresh.
 */
using System.ServiceModel;

namespace Privano.Neo.Gui
{
    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single)]
    public class WcfService : IWcfService
    {
        public void RefreshAfpTree(AfpTreeData afpTreeData)
        {
            frmMain.GetInstance().RefreshAfpTree(afpTreeData.Protocol,
                                                 afpTreeData.User,
                                                 afpTreeData.Flow);
        }
    }
}
