/*
 * Drives the main form's actions and menu state. It turns the current tree selection into filters
 * and "New" dialogs, and it builds command lines that start NeoAfp.exe as a hidden child process
 * for runs and reruns. It also works out which menu items are enabled, using the license fields
 * and per-tier menu resources. The methods share state through _NeoCommon's selection fields and
 * the form's license and settings fields, so getSystemSettings, getLicense and readSettings need
 * to run before loadTreeView and the menu lookups read those fields. Several methods catch
 * exceptions and only log them, so a failure leaves earlier assignments in place.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Net.Sockets;

using System.Collections;
using System.IO;
using System.Diagnostics;
using System.Xml.Linq;
using System.ServiceModel;

using Privano.Neo.Afp.Biz;
using Privano.Neo.Zgn.Biz;
using System.Text.RegularExpressions;
using Privano.Neo.Schedule.Biz;
using Privano.Neo.FileMonitor.Biz;

namespace Privano.Neo.Gui
{
    public partial class frmMain : Form
    {
        #region mainForm - process

        /// <summary>
        /// Applies or clears the tree filter. With filterOn, it copies the current selection from
        /// _NeoCommon into the five _TreeFilter fields. Without it, it empties those fields and the
        /// status text. treeSelectedFiltering then reapplies the filter. An empty string in a
        /// filter field is what "no filter" looks like.
        /// </summary>
        private void extractTreeFitler(bool filterOn)
        {
            Logging.DebugBegan();

            if (filterOn)
            {
                _TreeFilterProtocol = _NeoCommon.NeoSelectedProtocol;
                _TreeFilterUser = _NeoCommon.NeoSelectedUser;
                // The direction comes from the selected icon type, not from a stored field. A node
                // that is not a send or receive node gives an empty string, so the direction is
                // left unfiltered.
                _TreeFilterSendOrReceive = getSendOrReceive(_NeoCommon.NeoSelectedIconType);
                _TreeFilterFile = _NeoCommon.NeoSelectedFile;
                _TreeFilterFlow = _NeoCommon.NeoSelectedFlow;
                setStatusLabel();
            }
            else
            {
                _TreeFilterProtocol = string.Empty;
                _TreeFilterUser = string.Empty;
                _TreeFilterSendOrReceive = string.Empty;
                _TreeFilterFile = string.Empty;
                _TreeFilterFlow = string.Empty;
                toolStripStatusLabel.Text = string.Empty;
            }

            treeSelectedFiltering(false);
			
			// Runs after filtering, so the row count reflects the filter just applied. When
			// nothing matches, fixed message 10201879 is appended to whatever status text
			// setStatusLabel or the clearing branch left behind.
			if (dgvOperation.RowCount == 0)
			{
				_NeoCommon.MessageID = "10201879";
				StringBuilder returnValue = new StringBuilder(toolStripStatusLabel.Text);
				returnValue.Append(_NeoCommon.GetFixedMessage());
				toolStripStatusLabel.Text = returnValue.ToString();
			}
        }

        /// <summary>
        /// Opens the "New" settings dialog that matches the clicked icon type. It uses the selected
        /// user, file and flow from _NeoCommon. The protocol is decided once up front and drives
        /// the send, receive, schedule and file-monitor branches. Exceptions are only logged, so a
        /// failing dialog leaves the form as it was.
        /// </summary>
        private void fileNew(Common.IconType iconType)
        {
            Logging.DebugBegan();

            string flowType = string.Empty;

            bool isAfp = false;
            bool isZgn = false;

            try
            {
                // Only Afp and Zgn are recognised. For any other protocol both flags stay false,
                // so the send and receive cases open nothing, and schedule or file-monitor get an
                // empty flowType unless the parent flow type is Any.
                if (_NeoCommon.NeoSelectedProtocol.Equals(Common.Protocol.Afp.ToString()))
                {
                    isAfp = true;
                }
                else if (_NeoCommon.NeoSelectedProtocol.Equals(Common.Protocol.Zgn.ToString()))
                {
                    isZgn = true;
                }

                switch (iconType)
                {
                    // [ユーザ設定]をダブルクリック、右クリック->[新規ユーザ]
                    case Common.IconType.JXUser:
                        showUserJXClientSettings("New", _NeoCommon.NeoSelectedUser);
                        break;
                    // [送信ファイル設定]をダブルクリック、右クリック->[新規送信ファイル]
                    case Common.IconType.UserSendFile:
                        if (isAfp)
                        {
                            showSendSettings("New", _NeoCommon.NeoSelectedUser, string.Empty);
                        }
                        else if (isZgn)
                        {
                            showZgnSendSettings("New", _NeoCommon.NeoSelectedUser, string.Empty);
                        }
                        break;
                    // [受信ファイル設定]をダブルクリック、右クリック->[新規受信ファイル]
                    case Common.IconType.UserReceiveFile:
                        if (isAfp)
                        {
                            showReceiveSettings("New", _NeoCommon.NeoSelectedUser, string.Empty);
                        }
                        else if (isZgn)
                        {
                            showZgnReceiveSettings("New", _NeoCommon.NeoSelectedUser, string.Empty);
                        }
                        break;
                    case Common.IconType.ZGNUser:
                        showUserZGNClientSettings("New", _NeoCommon.NeoSelectedUser);
                        break;
                    // The schedule and file-monitor cases build flowType the same way. A parent
                    // flow of type Any gives "None"; otherwise the protocol name is used, for
                    // example "Afp". That value is passed on together with the raw parent flow
                    // type.
                    case Common.IconType.Schedule:
                        {
                            if (_NeoCommon.NeoParentFlowType == Common.FlowType.Any)
                            {
                                flowType = "None";
                            }
                            else if (isAfp)
                            {
                                //Anyでない場合
                                flowType = Common.Protocol.Afp.ToString();
                            }
                            else if (isZgn)
                            {
                                //Anyでない場合
                                flowType = Common.Protocol.Zgn.ToString();
                            }


                            showScheduleSettings("New", flowType, _NeoCommon.NeoSelectedUser, _NeoCommon.NeoSelectedFile, _NeoCommon.NeoSelectedFlow, _NeoCommon.NeoParentFlowType, string.Empty);
                            break;
                        }
                    case Common.IconType.FileMonitor:
                        {
                            if (_NeoCommon.NeoParentFlowType == Common.FlowType.Any)
                            {
                                flowType = "None";
                            }
                            else if (isAfp)
                            {
                                //Anyでない場合
                                flowType = Common.Protocol.Afp.ToString();
                            }
                            else if (isZgn)
                            {
                                //Anyでない場合
                                flowType = Common.Protocol.Zgn.ToString();
                            }

                            showFileMonitorSettings("New", flowType, _NeoCommon.NeoSelectedUser, _NeoCommon.NeoSelectedFile, _NeoCommon.NeoSelectedFlow, _NeoCommon.NeoParentFlowType, string.Empty);
                            break;
                        }
                    // Every icon type not listed above falls through to the flow dialog. This
                    // covers the flow root and the JX, Zengin and Any flow folders.
                    default:
                        // [業務設定]をダブルクリック、右クリック->[新規業務]
                        // [JX業務設定]を選択し、右クリック->[新規業務]
                        // [全銀業務設定]を選択し、右クリック->[新規業務]
                        // [任意業務設定]を選択し、右クリック->[新規業務]
                        showFlowSettings("New", string.Empty, _NeoCommon.NeoSelectedUser, string.Empty);
                        break;
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// Starts NeoAfp.exe in the background for a first run or a rerun. It first validates the
        /// settings through checkSchema and stops silently if that fails. The process is started
        /// and not awaited, and the Process object is not kept. On any exception, operation
        /// 10000031 is logged as an error, the cursor is reset and an error box is shown.
        /// </summary>
        private void flowExecute(string messageID, bool isReExecute, string flow, string user, string file, string other, string protocol, string sendOrReceive)
        {
            Logging.DebugBegan();

            try
            {
                // An empty flow means the run targets a single user/file pair, so the file
                // settings are checked; otherwise the flow settings are checked.
                if (!checkSchema("Edit", string.IsNullOrEmpty(flow) ? SelectedType.FileSettings : SelectedType.FlowSettings, string.Empty, user, file, flow))
                {
                    return;
                }

                System.Diagnostics.ProcessStartInfo info = new System.Diagnostics.ProcessStartInfo(Common.GetAssembly("NeoAfp.exe"));

                #region Arguments
                // The argument string is built in a fixed order. Example for a first run with no
                // flow, user U1 and file F1: ` -Starter gui -User "U1" -File "F1"  -Mode state`.
                // When a flow is given, protocol, user, file and direction are all omitted, so a
                // flow takes precedence over the user/file pair.
                string arguments = string.Empty;
                if (!isReExecute)
                {
                    arguments += " -Starter gui ";
                }
                else
                {
                    arguments += " -Starter guir ";
                    // MessageId is sent only on reruns, and only when it is non-empty.
                    if (!string.IsNullOrEmpty(messageID))
                    {
                        arguments += string.Format("-{0} \"{1}\" ", "MessageId", escapeArgument(messageID));
                    }
                }
                if (!string.IsNullOrEmpty(flow))
                {
                    arguments += string.Format("-{0} \"{1}\" ", "Flow", escapeArgument(flow));
                }
                else
                {
                    if (!string.IsNullOrEmpty(protocol))
                    {
                        arguments += string.Format("-{0} \"{1}\" ", "Protocol", escapeArgument(protocol));
                    }
                    arguments += string.Format("-{0} \"{1}\" ", "User", escapeArgument(user));
                    arguments += string.Format("-{0} \"{1}\" ", "File", escapeArgument(file));
                    if (!string.IsNullOrEmpty(sendOrReceive))
                    {
                        arguments += string.Format("-{0} \"{1}\" ", "SendOrReceive", escapeArgument(sendOrReceive));
                    }
                }
                // Reruns always add `-Clean "off"` after the target arguments.
                if (isReExecute)
                {
                    arguments += string.Format("-{0} \"{1}\" ", "Clean", "off");
                }
                // `other` is appended as is, without escapeArgument. It is expected to already
                // hold " -Name value" fragments, like those flowReExecute builds.
                if (!string.IsNullOrEmpty(other))
                {
                    arguments += other;
                }
                #endregion
                // UseShellExecute must be false for CreateNoWindow to take effect. Together with
                // the hidden window style, this keeps the child console from appearing.
                info.CreateNoWindow = true;
                info.WindowStyle = ProcessWindowStyle.Hidden;
                info.UseShellExecute = false;
                arguments += " -Mode state";
                info.Arguments = arguments;
                Process p = Process.Start(info);
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);

                _NeoLogger.OperationID = "10000031";
                _NeoLogger.OperationStatus = Logging.OperationStatusType.Error;
                _NeoLogger.OperationAppend(this.Text);
                this.Cursor = Cursors.Default;
                _NeoCommon.MessageID = "10000031";
                Common.ShowMessageError(_NeoCommon.GetFixedMessage(), this.Text);
            }
        }

        /// <summary>
        /// Escapes a value so that, once wrapped in double quotes, it survives the standard Windows
        /// command-line parsing rules unchanged. Null or empty values are returned untouched and
        /// end up as an empty quoted argument.
        /// </summary>
        private static string escapeArgument(string value)
        {
            if (string.IsNullOrEmpty(value))
            {
                return value;
            }

            // 引用符と直前の円記号をエスケープし、末尾の円記号を二重化する
            string escaped = Regex.Replace(value, @"(\\*)""", @"$1$1\""");
            // Trailing backslashes are doubled so they do not escape the closing quote added by
            // the caller. For example, C:\dir\ becomes C:\dir\\, so "C:\dir\\" parses back to
            // C:\dir\.
            return Regex.Replace(escaped, @"(\\+)$", @"$1$1");
        }

        /// <summary>
        /// Rebuilds a run from two stored argument arrays and hands it to flowExecute as a rerun.
        /// The first array supplies the protocol and possibly a user. The second array is split
        /// into the named fields, and anything unrecognised is passed through.
        /// </summary>
        private void flowReExecute(string[] exnted1, string[] extend2)
        {
            Logging.DebugBegan();

            #region Set extend1
            // flag stays true only when every element of the first array is non-empty. A user is
            // read from it only in that case.
            bool flag = true;
            string user;
            string protocol;
            foreach (string s in exnted1)
            {
                if (s == null || s == string.Empty)
                {
                    flag = false;
                    break;
                }
            }
            user = string.Empty;
            protocol = string.Empty;
            // Element 0 is read outside any try block, so the first array must have at least one
            // element. When flag is true and the protocol is Afp, it must also have an element 1.
            if (!string.IsNullOrEmpty(exnted1[0]))
            {
                protocol += exnted1[0];
            }
            if (flag)
            {
                if (protocol.Equals(Common.Protocol.Afp.ToString()))
                {
                    user += exnted1[1];
                }
            }
            #endregion

            #region Set extend2
            ArrayList arrayList;
            arrayList = Common.GetExtend2Paramaters(extend2, true);

            string isUser = string.Empty;
            string isFile = string.Empty;
            string isSendOrReceive = string.Empty;
            string isFlow = string.Empty;
            string other = string.Empty;
            string protocolValue = string.Empty;

            try
            {
                // Each entry is matched by prefix at position 0, and the match is case-sensitive.
                // The first matching prefix wins, and the value kept is that entry passed through
                // Common.ReplaceString with the prefix. Because the results use +=, repeated
                // entries of one kind are concatenated.
                for (int j = 0; j < arrayList.Count; j++)
                {
                    if (arrayList[j].ToString().IndexOf("-Flow ") == 0)
                    {
                        isFlow += Common.ReplaceString(arrayList[j].ToString(), "-Flow ");
                    }
                    else if (arrayList[j].ToString().IndexOf("-File ") == 0)
                    {
                        isFile += Common.ReplaceString(arrayList[j].ToString(), "-File ");
                    }
                    else if (arrayList[j].ToString().IndexOf("User ") == 0)
                    {
                        isUser += Common.ReplaceString(arrayList[j].ToString(), "User ");
                    }
                    else if (arrayList[j].ToString().IndexOf("Protocol ") == 0)
                    {
                        protocolValue += Common.ReplaceString(arrayList[j].ToString(), "Protocol ");
                    }
                    else if (arrayList[j].ToString().IndexOf("Sendorreceive ") == 0)
                    {
                        isSendOrReceive += Common.ReplaceString(arrayList[j].ToString(), "Sendorreceive ");
                    }
                    else
                    {
                        // An unmatched entry is passed on as an extra switch. For example, "X y"
                        // becomes " -X y" in other, which flowExecute appends verbatim.
                        other += string.Format(" -{0}", arrayList[j].ToString());
                    }
                }
            }
            catch (Exception ex)
            {
                // A failure while parsing is only logged. The fields gathered so far are still
                // passed to flowExecute below.
                Logging.DebugException(ex);
            }
            #endregion
            flowExecute(user, true, isFlow, isUser, isFile, other, protocolValue, isSendOrReceive);
        }

        /// <summary>
        /// Returns the text to append for one menu name to an already built comma list. That text
        /// is a leading comma when the list is non-empty, plus the name when IndexOf does not find
        /// it in the list. Example: "" and "Edit" give "Edit"; "Edit" and "Copy" give ",Copy".
        /// </summary>
        private string getEnableMenuName(string enableMenuNames, string nodeMenuName)
        {
            StringBuilder sb = new StringBuilder();

            if (enableMenuNames.Length > 0)
            {
                sb.Append(",");
            }
            if (enableMenuNames.IndexOf(nodeMenuName) == -1)
            {
                sb.Append(nodeMenuName);
            }

            return sb.ToString();
        }


        /// <summary>
        /// Collects the menu names that the resource set for resourceType enables under the given
        /// transaction type. Each name's resource value decides: "flow" counts only for Flow
        /// transactions, "jx" and "zengin" only for Normal ones, and any other value counts when it
        /// parses as true. beforeValue tracks the running result so each name is checked against
        /// what is already collected.
        /// </summary>
        private StringBuilder getEnableMenuNames(string[] nodeMenuNames, ResourceType resourceType, string transaction, string enableMenuNames)
        {
            StringBuilder enableNames = new StringBuilder();
            string beforeValue = string.Empty;
            foreach (string s in nodeMenuNames)
            {
                string value = getMenuResourceValue(resourceType, s);
                switch (value)
                {
                    // メニュー項目に対するフロー切替の場合（フロー固有）
                    case "flow":
                        if (transaction.Equals(Common.TransactionType.Flow.ToString()))
                        {
                            enableNames.Append(getEnableMenuName(beforeValue, s));
                        }
                        break;
                    // メニュー項目に対するトランザクション毎のプロトコル切替
                    case "jx":
                        if (transaction.Equals(Common.TransactionType.Normal.ToString()))
                        {
                            enableNames.Append(getEnableMenuName(beforeValue, s));
                        }
                        break;
                    case "zengin":
                        if (transaction.Equals(Common.TransactionType.Normal.ToString()))
                        {
                            enableNames.Append(getEnableMenuName(beforeValue, s));
                        }
                        break;
                    default:
                        if (Common.TryParseBool(value))
                        {
                            enableNames.Append(getEnableMenuName(beforeValue, s));
                        }
                        break;
                }
                beforeValue = enableNames.ToString();
            }

            return enableNames;
        }

        /// <summary>
        /// Loads the license file and sets up the license fields and the logo label.
        /// ReadSettingInformation gates everything: when it returns false, nothing here is changed,
        /// including the _License fields that loadTreeView and getMenuLicenseValue read.
        /// </summary>
        private void getLicense()
        {
            _NeoLicense.SetLicenseProperty();

            //XMLファイルを開けるか？また、ライセンス情報が読み込めるか？
            if (_NeoLicense.ReadSettingInformation())
            {
                //ライセンス既存不正のため、メニュー、ツールバー、コンテキストメニューを無効にする
                disableMenuAndToolAndContext();

                // The four calls use the arguments 1, 2, 4 and 8 to fill the four license fields.
                // The date out-values are received but not used here.
                int licenseBasicDate;
                _LicenseBasic = _NeoLicense.GetLicenseInformation(1, out licenseBasicDate);//基本機能
                int licenseJXDate;
                _LicenseJX = _NeoLicense.GetLicenseInformation(2, out licenseJXDate);//接続先 JX
                int licenseZgnDate;
                _LicenseZgn = _NeoLicense.GetLicenseInformation(4, out licenseZgnDate);//接続先 全銀
                int licenseAnyDate;
                _LicenseAny = _NeoLicense.GetLicenseInformation(8, out licenseAnyDate);//その他機能
                string licenseTypeName = string.Empty;
                licenseTypeName += _NeoLicense.GetLicenseTypeName(_LicenseBasic, _LicenseJX, _LicenseAny, this.Text, true);
                // The logo is hidden first and shown again only when a non-empty license type name
                // comes back, so an empty name leaves it hidden.
                lblLogo.Visible = false;
                if (!(string.IsNullOrEmpty(licenseTypeName)))
                {
                    lblLogo.Text = licenseTypeName;
                    lblLogo.Visible = true;
                    lblLogo.BringToFront();
                }
            }
        }

        /// <summary>
        /// Builds the comma list of enabled menu names from the four license values. If all four
        /// are 0, the MenuProduct set is used; if all four are 1, MenuTrial is used. Otherwise each
        /// license that is 0 or 1 adds its own set, each prefixed with a comma. Example: Basic=0,
        /// JX=1, Zgn=2, Any=2 gives ",&lt;Basic names&gt;,&lt;JX names&gt;". When none is 0 or 1,
        /// MenuInvalidity is used.
        /// </summary>
        private string getMenuLicenseValue(string[] nodeMenuNames, string transaction)
        {
            Logging.DebugBegan();

            StringBuilder returnValue = new StringBuilder();
            if (_LicenseBasic == 0 && _LicenseJX == 0 && _LicenseZgn == 0 && _LicenseAny == 0)
            {
                returnValue.Append(getEnableMenuNames(nodeMenuNames, ResourceType.MenuProduct, transaction, returnValue.ToString()));
            }
            else if (_LicenseBasic == 1 && _LicenseJX == 1 && _LicenseZgn == 1 && _LicenseAny == 1)
            {
                returnValue.Append(getEnableMenuNames(nodeMenuNames, ResourceType.MenuTrial, transaction, returnValue.ToString()));
            }
            else
            {
                bool isValue = false;
                if (_LicenseBasic == 0 || _LicenseBasic == 1)
                {
                    isValue = true;
                    returnValue.AppendFormat(",{0}", getEnableMenuNames(nodeMenuNames, ResourceType.MenuBasic, transaction, returnValue.ToString()));
                }
                if (_LicenseJX == 0 || _LicenseJX == 1)
                {
                    isValue = true;
                    returnValue.AppendFormat(",{0}", getEnableMenuNames(nodeMenuNames, ResourceType.MenuJX, transaction, returnValue.ToString()));
                }
                if (_LicenseZgn == 0 || _LicenseZgn == 1)
                {
                    isValue = true;
                    returnValue.AppendFormat(",{0}", getEnableMenuNames(nodeMenuNames, ResourceType.MenuZengin, transaction, returnValue.ToString()));
                }
                if (_LicenseAny == 0 || _LicenseAny == 1)
                {
                    isValue = true;
                    returnValue.AppendFormat(",{0}", getEnableMenuNames(nodeMenuNames, ResourceType.MenuAny, transaction, returnValue.ToString()));
                }

                if (!isValue)
                {
                    returnValue.AppendFormat(",{0}", getEnableMenuNames(nodeMenuNames, ResourceType.MenuInvalidity, transaction, returnValue.ToString()));
                }
            }
            return returnValue.ToString();
        }

        /// <summary>
        /// Builds a resource key from the visible tree and the selected icon type, then returns
        /// that key's value from the MenuNode resources. The user tree uses the prefix "U", for
        /// example "UJX"; the other tree uses "L", for example "LJX". An icon type without a case
        /// in the active tree leaves the key empty.
        /// </summary>
        private string getMenuNodeValue()
        {
            Logging.DebugBegan();

            StringBuilder nodeValue = new StringBuilder();
            StringBuilder returnValue = new StringBuilder();

            if (visibleTreeUserUToolStripMenuItem.Checked)
            {
                //ユーザツリー
                switch (_NeoCommon.NeoSelectedIconType)
                {
                    //ルート
                    case Common.IconType.Root:
                        nodeValue.Append("URoot");
                        break;

                    //JXユーザ
                    case Common.IconType.JXUser:
                        nodeValue.Append("UJX");
                        break;

                    //ZGNユーザ
                    case Common.IconType.ZGNUser:
                        nodeValue.Append("UZgn");
                        break;

                    //[利用者] 右クリック
                    case Common.IconType.UserUnit:
                        nodeValue.Append("UUser");
                        break;

                    //[送信ファイル設定] 右クリック
                    case Common.IconType.UserSendFile:
                        nodeValue.Append("USendFile");
                        break;

                    //[受信ボックス] 右クリック
                    case Common.IconType.UserReceiveBox:
                        nodeValue.Append("UReceiveBox");
                        break;

                    //[受信ファイル設定] 右クリック
                    case Common.IconType.UserReceiveFile:
                        nodeValue.Append("UReceiveFile");
                        break;
                }
            }
            else
            {
                //業務ツリー
                switch (_NeoCommon.NeoSelectedIconType)
                {
                    //ルート
                    case Common.IconType.Root:
                        nodeValue.Append("LRoot");
                        break;

                    //JX業務
                    case Common.IconType.JXUser:
                        nodeValue.Append("LJX");
                        break;

                    //ZGN業務
                    case Common.IconType.ZGNUser:
                        nodeValue.Append("LZgn");
                        break;

                    //[利用者] 右クリック
                    case Common.IconType.UserUnit:
                        nodeValue.Append("LUser");
                        break;

                    //[送信ファイル] 右クリック
                    case Common.IconType.FlowSendFile:
                        nodeValue.Append("LSendFileOfFlow");
                        break;

                    //[業務フォルダ] 右クリック
                    case Common.IconType.FlowBox:
                        nodeValue.Append("LFlowBox");
                        break;

                    //[受信ファイル] 右クリック
                    case Common.IconType.FlowReceiveFile:
                        nodeValue.Append("LReceiveFileOfFlow");
                        break;

                    //[利用者無し] 右クリック
                    case Common.IconType.NoUser:
                        nodeValue.Append("LNoUserOfFlow");
                        break;

                    //[ファイル無し] 右クリック
                    case Common.IconType.NoFile:
                        nodeValue.Append("LNoFileOfFlow");
                        break;

                    //[業務実行スケジュール設定] 右クリック
                    case Common.IconType.Schedule:
                        nodeValue.Append("LSchedule");
                        break;

                    //[ファイル監視スケジュール設定] 右クリック
                    case Common.IconType.FileMonitor:
                        nodeValue.Append("LFileMonitor");
                        break;
                }
            }

            // None has no case in either switch, so for None the key is exactly "None" whichever
            // tree is shown.
            if (_NeoCommon.NeoSelectedIconType == Common.IconType.None)
            {
                nodeValue.Append("None");
            }
            returnValue.Append(getMenuResourceValue(ResourceType.MenuNode, nodeValue.ToString()));
            return returnValue.ToString();
        }

        /// <summary>
        /// Maps the resource type to an embedded resource base name and reads targetName from it. A
        /// new ResourceManager is created on every call. ResourceManager.GetString returns null
        /// when the key is missing, so callers can receive null as well as a value string.
        /// </summary>
        private string getMenuResourceValue(ResourceType resourceType, string targetName)
        {
            Logging.DebugBegan();

            StringBuilder returnValue = new StringBuilder();
            switch (resourceType)
            {
                case ResourceType.MenuProduct:
                    returnValue.Append("Neo.Resources.MenuProduct");
                    break;
                case ResourceType.MenuTrial:
                    returnValue.Append("Neo.Resources.MenuTrial");
                    break;
                case ResourceType.MenuBasic:
                    returnValue.Append("Neo.Resources.MenuBasic");
                    break;
                case ResourceType.MenuJX:
                    returnValue.Append("Neo.Resources.MenuJX");
                    break;
                case ResourceType.MenuZengin:
                    returnValue.Append("Neo.Resources.MenuZengin");
                    break;
                case ResourceType.MenuAny:
                    returnValue.Append("Neo.Resources.MenuAny");
                    break;
                case ResourceType.MenuInvalidity:
                    returnValue.Append("Neo.Resources.MenuInvalidity");
                    break;
                case ResourceType.MenuNode:
                    returnValue.Append("Neo.Resources.MenuNode");
                    break;
            }
            System.Reflection.Assembly assembly = System.Reflection.Assembly.GetExecutingAssembly();
            System.Resources.ResourceManager manager = new System.Resources.ResourceManager(returnValue.ToString(), assembly);
            return manager.GetString(targetName);
        }

        /// <summary>
        /// Copies the cells of one schedule-list row into the _Ns fields. The date columns go
        /// through TryParseString and then TryParseDateTime. If a column name or index fails, the
        /// exception is only logged: fields assigned before the failure hold the new row's values,
        /// and the rest keep their old ones.
        /// </summary>
        private void getNextScheduleListSelectedRow(int index)
        {
            Logging.DebugBegan();

            try
            {
                _NsProtocolValue = Common.TryParseString(dgvScheduleList["nsProtocol", index].Value);
                _NsFlowValue = Common.TryParseString(dgvScheduleList["nsFlowName", index].Value);
                _NsUserValue = Common.TryParseString(dgvScheduleList["nsUser", index].Value);
                _NsFileValue = Common.TryParseString(dgvScheduleList["nsFile", index].Value);
                _NsScheduleValue = Common.TryParseString(dgvScheduleList["nsScheduleName", index].Value);
                _NsScheduleDateTimeValue = Common.TryParseDateTime(Common.TryParseString(dgvScheduleList["nsScheduleDateTime", index].Value));
                _NsStatusValue = Common.TryParseString(dgvScheduleList["nsStatusCode", index].Value);
                _NsPrevDateTimeValue = Common.TryParseDateTime(Common.TryParseString(dgvScheduleList["nsPrevDateTime", index].Value));
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// Maps a flow-tree icon to a direction name. A send-file node gives "send". A receive-file
        /// node or a flow box gives "receive". Anything else gives an empty string.
        /// </summary>
        private string getSendOrReceive(Common.IconType iconType)
        {
            string returnValue = string.Empty;
            if (iconType == Common.IconType.FlowSendFile)
            {
                returnValue = Common.SendOrReceive.send.ToString();
            }
            else if (iconType == Common.IconType.FlowReceiveFile || iconType == Common.IconType.FlowBox)
            {
                returnValue = Common.SendOrReceive.receive.ToString();
            }

            return returnValue;
        }

        /// <summary>
        /// Normalises a starter value from the execute log. The value is trimmed before comparing,
        /// so starter must not be null. A blank starter with a flow gives "Flow", while "gui" or
        /// "command" with a flow gives lower-case "flow". Either case without a flow gives an empty
        /// string. Any other value is returned unchanged and untrimmed.
        /// </summary>
        private string getStarterCode(string starter, string flowName)
        {
            string ret = string.Empty;

            if (string.IsNullOrEmpty(starter.Trim()))
            {
                // FileMonitorまたはScheduler経由で実行
                if (!string.IsNullOrEmpty(flowName))
                {
                    ret = "Flow";
                }
            }
            else if (starter.Trim().Equals("gui") | starter.Trim().Equals("command"))
            {
                // GUI経由（新規送信業務、既存業務一括）で実行
                if (!string.IsNullOrEmpty(flowName))
                {
                    ret = "flow";
                }
            }
            else
            {
                // リトライ
                ret = starter;
            }

            return ret;
        }

        /// <summary>
        /// Loads the system settings document, then copies each setting into a form field. The
        /// document load comes first, before any of the reads below. The Try-parse helpers turn
        /// each string into an int, bool or DateTime. The key strings must match the settings file
        /// exactly.
        /// </summary>
        private void getSystemSettings()
        {
            Logging.DebugBegan();

            _NeoCommon.GetSystemSettingsDocument();
			// The operation date is joined with "0:00:00.000", so _OperationDate holds midnight at
			// the start of that day.
			_OperationDate = Common.TryParseDateTime(string.Format("{0} {1}",Common.GetOperationDate(), "0:00:00.000"));
            _AppName = Common.GetNeoName();
            _VersionNumber = Common.GetSystemSettingsVersion();

            _LogStoragePeriod = Common.TryParseInt(Common.GetSystemSettings("LogStoragePeriod"));
            _FormWindowState = Common.TryParseInt(Common.GetSystemSettings("FormWindowState"));

            _DesktopLocationX = Common.TryParseInt(Common.GetSystemSettings("DesktopLocationX"));
            _DesktopLocationY = Common.TryParseInt(Common.GetSystemSettings("DesktopLocationY"));
            _FormSizeWidth = Common.TryParseInt(Common.GetSystemSettings("FormSizeWidth"));
            _FormSizeHeight = Common.TryParseInt(Common.GetSystemSettings("FormSizeHeight"));
            _TreeSizeWidth = Common.TryParseInt(Common.GetSystemSettings("TreeSizeWidth"));
            _TreeViewPattern = Common.GetSystemSettings("TreeViewPattern");
            _OperationLogPaneSizeHeight = Common.TryParseInt(Common.GetSystemSettings("OperationLogPainSizeHeight"));
            _SchedulePaneSizeHeight = Common.TryParseInt(Common.GetSystemSettings("SchedulePainSizeHeight"));
            _IsShowToolBar = Common.TryParseBool(Common.GetSystemSettings("IsShowToolBar"));

            _LogShowSelect = Common.GetSystemSettings("LogShowSelect");
            _ExecuteSuccess = Common.TryParseBool(Common.GetSystemSettings("ExecuteSuccess"));
            _ExecuteFailure = Common.TryParseBool(Common.GetSystemSettings("ExecuteFailure"));
            _ExecuteCancel = Common.TryParseBool(Common.GetSystemSettings("ExecuteCancel"));
            _OperationInfo = Common.TryParseBool(Common.GetSystemSettings("OperationInfo"));
            _OperationWarn = Common.TryParseBool(Common.GetSystemSettings("OperationWarn"));
            _OperationError = Common.TryParseBool(Common.GetSystemSettings("OperationError"));
            _OperationFatal = Common.TryParseBool(Common.GetSystemSettings("OperationFatal"));

            _ColorLogOddLine = Common.GetSystemSettings("ColorLogOddLine");
            _ColorLogEvenLine = Common.GetSystemSettings("ColorLogEvenLine");
            _ColorRetryOk = Common.GetSystemSettings("ColorRetryOk");
            _ColorRetryNg = Common.GetSystemSettings("ColorRetryNg");
            _ColorSelectRow = Common.GetSystemSettings("ColorSelectRow");
            _IsHiddenLogID = Common.TryParseBool(Common.GetSystemSettings("IsHiddenLogID"));
            _HiddenLogIDs = Common.GetHiddenLogIDs();

            _LogPaneSort = Common.GetSystemSettings("LogPainSort");
            _OperationLogFolder = Common.GetSystemSettings("OutputOperationLogFolder");
            _ExecuteLogFolder = Common.GetSystemSettings("OutputExecuteLogFolder");
        }

        /// <summary>
        /// Returns one element's text from the newest matching Log entry in an execute-log
        /// document. Entries are kept when their whereName child equals whereValue, sorted by
        /// ExecuteStartDate descending, and only the first is read. The dates are compared as
        /// strings, so "newest" holds only when the stored format sorts chronologically. No match,
        /// or a missing element that throws and is caught, gives an empty string.
        /// </summary>
        private string getExecuteLogElementValueFromContinuousRecieveParent(XDocument xDoc, string elementName, string whereName, string whereValue)
        {
            Logging.DebugBegan();

            string returnValue = string.Empty;
            try
            {
                foreach (var element in xDoc.Element("ExecuteLog")
                    .Elements("Log")
                    .Where(x => x.Element(whereName).Value == whereValue)
                    .OrderByDescending(w => w.Element("ExecuteStartDate").Value)
                    .Select(x => x.Element(elementName)))
                {
                    returnValue = element.Value;
                    break;
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
            return returnValue;
        }

        /// <summary>
        /// Hides the context menu and each of its items on both trees. This covers the new, edit,
        /// delete and execute items on both, plus the filter items on neoTreeAfp.
        /// </summary>
        private void hiddenTreeContextMenu()
        {
            Logging.DebugBegan();

            neoTreeUser.NeoContextMenuVisible = false;
            neoTreeUser.NewUserMenuVisible = false;
            neoTreeUser.NewSendFileMenuVisible = false;
            neoTreeUser.NewReceiveFileMenuVisible = false;
            neoTreeUser.EditSettingMenuVisible = false;
            neoTreeUser.EditCopyMenuVisible = false;
            neoTreeUser.EditDeleteMenuVisible = false;
            neoTreeUser.ExecuteMenuVisible = false;

            neoTreeAfp.NeoContextMenuVisible = false;
            neoTreeAfp.NewFlowMenuVisible = false;
            neoTreeAfp.EditSettingMenuVisible = false;
            neoTreeAfp.EditDeleteMenuVisible = false;
            neoTreeAfp.ExecuteMenuVisible = false;
            neoTreeAfp.FilterOnVisible = false;
            neoTreeAfp.FilterOffVisible = false;
        }

        /// <summary>
        /// Resets the shared selection to nothing selected: the user, file, flow, schedule and
        /// file-monitor names become empty, and the icon type becomes None. The selected protocol
        /// is left as it is.
        /// </summary>
        private void isNotTreeSelect()
        {
            Logging.DebugBegan();

            _NeoCommon.NeoSelectedUser = string.Empty;
            _NeoCommon.NeoSelectedFile = string.Empty;
            _NeoCommon.NeoSelectedFlow = string.Empty;
            _NeoCommon.NeoSelectedSchedule = string.Empty;
            _NeoCommon.NeoSelectedFileMonitor = string.Empty;
            _NeoCommon.NeoSelectedIconType = Common.IconType.None;

        }
        /// <summary>
        /// Reads the user and file data, then pushes it, together with the app name and license
        /// values, into both trees and repaints them. The two branches set the same properties. The
        /// only difference is the repaint order, which depends on the "host" pattern. Any exception
        /// is only logged, and the trees keep whatever was already set.
        /// </summary>
        private void loadTreeView()
        {
            Logging.DebugBegan();

            try
            {
                // Runs first because it fills _DsUser and _DsFile, which both branches hand to
                // neoTreeUser.
                readSettings();

                //ツリービュータイプがホストツリービュー表示タイプ
                if (_TreeViewPattern.Equals("host"))
                {
                    neoTreeAfp.NeoProtocol = string.Empty;
                    neoTreeAfp.NeoUser = string.Empty;
                    neoTreeAfp.NeoFlow = string.Empty;
                    neoTreeAfp.NeoSchedule = string.Empty;
                    neoTreeAfp.NeoFileMonitor = string.Empty;

                    neoTreeAfp.NeoRootTreeName = _AppName;
                    neoTreeAfp.LicenseJX = _LicenseJX;
                    neoTreeAfp.LicenseZgn = _LicenseZgn;
                    neoTreeAfp.LicenseBasic = _LicenseBasic;
                    neoTreeAfp.RePaint(this);

                    neoTreeUser.NeoProtocol = string.Empty;
                    neoTreeUser.NeoUser = string.Empty;
                    neoTreeUser.NeoFile = string.Empty;
                    neoTreeUser.NeoSendOrReceive = string.Empty;

                    neoTreeUser.DstUser = _DsUser;
                    neoTreeUser.DstFile = _DsFile;

                    neoTreeUser.NeoRootTreeName = _AppName;
                    neoTreeUser.LicenseJX = _LicenseJX;
                    neoTreeUser.LicenseZgn = _LicenseZgn;
                    neoTreeUser.RePaint(this);
                }
                else
                {
                    neoTreeUser.NeoProtocol = string.Empty;
                    neoTreeUser.NeoUser = string.Empty;
                    neoTreeUser.NeoFile = string.Empty;
                    neoTreeUser.NeoSendOrReceive = string.Empty;

                    neoTreeUser.DstUser = _DsUser;
                    neoTreeUser.DstFile = _DsFile;

                    neoTreeUser.NeoRootTreeName = _AppName;
                    neoTreeUser.LicenseJX = _LicenseJX;
                    neoTreeUser.LicenseZgn = _LicenseZgn;
                    neoTreeUser.RePaint(this);

                    neoTreeAfp.NeoProtocol = string.Empty;
                    neoTreeAfp.NeoUser = string.Empty;
                    neoTreeAfp.NeoFlow = string.Empty;
                    neoTreeAfp.NeoSchedule = string.Empty;
                    neoTreeAfp.NeoFileMonitor = string.Empty;
                    neoTreeAfp.NeoRootTreeName = _AppName;
                    neoTreeAfp.LicenseJX = _LicenseJX;
                    neoTreeAfp.LicenseZgn = _LicenseZgn;
                    neoTreeAfp.LicenseBasic = _LicenseBasic;
                    neoTreeAfp.RePaint(this);
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// Rebuilds _NeoCommon.SelectedLogs from scratch. It empties the collection, then calls
        /// createSelectedLogs once per enabled flag, in the fixed order Info, Warn, Error, Fatal,
        /// Success, Failure, Cancel, passing the current sort orders. With all flags false, the
        /// selection stays empty.
        /// </summary>
        private void logsToSelectedLogs(bool onInfo, bool onWarn, bool onError, bool onFatal, bool onSuccess, bool onFailure, bool onCancel)
        {
            Logging.DebugBegan();

            _NeoCommon.SelectedLogs = XElement.EmptySequence;
            if (onInfo)
            {
                createSelectedLogs("Info", _FirstOrder, _SecondOrder);
            }
            if (onWarn)
            {
                createSelectedLogs("Warn", _FirstOrder, _SecondOrder);
            }
            if (onError)
            {
                createSelectedLogs("Error", _FirstOrder, _SecondOrder);
            }
            if (onFatal)
            {
                createSelectedLogs("Fatal", _FirstOrder, _SecondOrder);
            }
            if (onSuccess)
            {
                createSelectedLogs("Success", _FirstOrder, _SecondOrder);
            }
            if (onFailure)
            {
                createSelectedLogs("Failure", _FirstOrder, _SecondOrder);
            }
            if (onCancel)
            {
                createSelectedLogs("Cancel", _FirstOrder, _SecondOrder);
            }
        }

        /// <summary>
        /// Saves the maintenance entity and file settings through FileMaintenanceBiz and shows each
        /// returned error in its own error box. Any exception from Save is only logged, and in that
        /// case _ErrorInfoList stays cleared.
        /// </summary>
        private void maintentanceCancel()
        {
            Logging.DebugBegan();

            FileMaintenanceBiz business = new FileMaintenanceBiz();
            try
            {
                _ErrorInfoList.Clear();
                _ErrorInfoList = business.Save(_FMEntity, _MaintentanceUser, _MaintenanceReceveDataFile, _MaintenanceInputDataFile, _MaintenanceProtocol);

                //エラー一覧表示
                for (int i = 0; i < _ErrorInfoList.Count; i++)
                {
                    Common.ShowMessageError(_ErrorInfoList[i].ErrorMessage, this.Text);
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
            finally
            {
                if (business != null)
                {
                    business = null;
                }
            }
        }

        /// <summary>
        /// Starts watching NextSchedule.xml in _NeoRoot for writes or creation-time changes,
        /// ignoring subfolders. Setting SynchronizingObject to the form makes FileSystemWatcher
        /// raise Changed on the UI thread, so nextSchedule_Changed can touch controls directly.
        /// Only the Changed event is subscribed.
        /// </summary>
        private void nextScheduleListWatch()
        {
            Logging.DebugBegan();

            try
            {
                _ScheduleWatcher = new FileSystemWatcher();
                _ScheduleWatcher.Path = _NeoRoot;
                _ScheduleWatcher.IncludeSubdirectories = false;
                _ScheduleWatcher.NotifyFilter = (NotifyFilters.LastWrite | NotifyFilters.CreationTime);
                _ScheduleWatcher.Filter = "NextSchedule.xml";
                _ScheduleWatcher.SynchronizingObject = this;
                _ScheduleWatcher.Changed += new FileSystemEventHandler(nextSchedule_Changed);
                _ScheduleWatcher.EnableRaisingEvents = true;
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// Loads all user and file settings into _DsUser and _DsFile. ReadAllUser also fills
        /// _ErrorInfoList by ref. Every error that comes back is written to the operation log at
        /// Fatal level.
        /// </summary>
        private void readSettings()
        {
            Logging.DebugBegan();

            try
            {
                _NeoSettings.ReadAllUser(_DsUser, _DsFile, ref _ErrorInfoList);

                for (int i = 0; i < _ErrorInfoList.Count; i++)
                {
                    string message = string.Empty;
                    message += _ErrorInfoList[i].ErrorMessage;

                    // The checks run in order, and the error code is tested before the position.
                    // So code 10201915 is logged under its own ID even when its position is
                    // "License". The remaining license errors use 10000034. Everything else uses
                    // 10000002, together with the user name.
                    if (_ErrorInfoList[i].ErrorCode.Equals("10201915"))
                    {
                        _NeoLogger.OperationID = "10201915";
                        _NeoLogger.OperationStatus = Logging.OperationStatusType.Fatal;
                        _NeoLogger.OperationAppend(message);
                    }
                    else if (_ErrorInfoList[i].Position.Equals("License"))
                    {
                        _NeoLogger.OperationID = "10000034";
                        _NeoLogger.OperationStatus = Logging.OperationStatusType.Fatal;
                        _NeoLogger.OperationAppend(message);
                    }
                    else
                    {
                        _NeoLogger.OperationID = "10000002";
                        _NeoLogger.OperationStatus = Logging.OperationStatusType.Fatal;
                        _NeoLogger.OperationAppend(_ErrorInfoList[i].UserName, message);
                    }
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        #endregion
    }
}
