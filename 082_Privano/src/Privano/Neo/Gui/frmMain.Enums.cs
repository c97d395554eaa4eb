#region using
using Microsoft.Win32;
using System.ServiceModel;
using System.Windows.Forms;
#endregion

namespace Privano.Neo.Gui
{
    public partial class frmMain : Form
    {
        /// <summary>
        /// Kinds of menu resource; the set used is chosen by licence edition. The members have
        /// no numeric values, so they take their declaration order.
        /// </summary>
        private enum ResourceType
        {
            MenuProduct
            ,
            MenuTrial
            ,
            MenuBasic
            ,
            MenuJX
            ,
            MenuZengin
            ,
            MenuAny
            ,
            MenuInvalidity
            ,
            MenuNode
        }

        /// <summary>
        /// Kinds of item a user can select in the tree.
        /// </summary>
        private enum SelectedType
        {
            User
            ,
            ReceiveBox
            ,
            ReceiveFile
            ,
            SendFile
            ,
            Flow
            ,
            FlowBox
            ,
            Schedule
            ,
            FileMonitor
            ,
            // 呼び出し元の別の名前（利用者の受信データボックス・実行前の検査の対象）
            ReceiveDatabox = User
            ,
            FileSettings = SendFile
            ,
            FlowSettings = Flow
        }
    }
}
