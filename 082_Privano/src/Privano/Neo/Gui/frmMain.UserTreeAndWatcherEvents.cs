/*
 * Handles the main form's tree, menu, tab and file-watcher events. Most handlers pass the current
 * selection in _NeoCommon to shared helpers such as fileNew, editSettings, editCopy, editDelete,
 * connectionExecute and extractTreeFitler. Re-execute first finds a relation ID from the selected
 * job, then opens the matching daily execute log under NeoRoot\Log\Execute. It stops with a
 * warning if the log, the relation ID or the path entry is missing, or if the job already
 * succeeded. Otherwise it passes the split file and path lists to flowReExecute. The two watcher
 * handlers share a pattern: they keep a last-seen timestamp in _NextScheduleListUpdate or
 * _ReceiveInformationUpdate and repaint their pane only when a newer file write arrives.
 */
using Privano.Neo.FileMonitor.UI;
using Privano.Neo.Gui.Resources;
using Privano.Neo.UI;
using System;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;
using System.Xml.XPath;

namespace Privano.Neo.Gui
{
    /// <summary>
    /// メイン画面
    /// </summary>
    public partial class frmMain : Form
    {
        // 再実行メニュータブ用追加
        #region イベントプロセス

        /// <summary>
        /// 再実行クリック
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param> 
        /// <param name="e">イベント引数</param>
        private void neoTreeAfp_MenuReExecuteClick(object sender, EventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            #region ジョブ選択

            // ジョブ選択
            Common.FlowType flowType = _NeoCommon.NeoParentFlowType;
            // Each branch below either assigns relationId and oXDocument or returns, so the shared
            // code after the region can rely on both being set.
            string relationId = string.Empty;
            XDocument oXDocument;
            // Continuous-receive jobs find their relation ID through the send/receive information
            // of the selected file. Every other flow type finds it through the flow's result
            // status.
            if (flowType == Common.FlowType.ContinuousReceive)
            {
                #region 連続受信

                // The selection is copied into locals so the same protocol, user and file drive
                // the lookup and, on failure, the tree reset.
                var protocol = _NeoCommon.NeoSelectedProtocol;
                var user = _NeoCommon.NeoSelectedUser;
                var file = _NeoCommon.NeoSelectedFile;
                var executedatetime = string.Empty;

                // 送受信情報
                using (var dv = new Privano.Neo.Afp.Biz.ReceiveInformationBiz(protocol, user).GetSendProcessing(file))
                {
                    // No send/receive row for the file means there is nothing to re-execute. The
                    // handler warns, writes a warning operation log entry for the flow, resets the
                    // tree's job fields and repaints. Otherwise it takes the EndDate of the first
                    // row as the execution timestamp.
                    if (dv.Count <= 0)
                    {
                        // 表示する場合は、再実行失敗時の仕様を記載
                        _NeoCommon.MessageID = "10202160";
                        // The message text comes from MessageID, so the ID must be set before
                        // GetFixedMessage is called.
                        Common.ShowMessageWarn(_NeoCommon.GetFixedMessage(), this.Text);
                        // 操作ログ
                        _NeoLogger.OperationID = _NeoCommon.MessageID;
                        // The operation log reuses the same ID as the message just shown, so the
                        // log entry and the on-screen warning match.
                        _NeoLogger.OperationStatus = Privano.Neo.Logging.OperationStatusType.Warning;
                        _NeoLogger.OperationAppend(_NeoCommon.NeoSelectedFlow);

                        // ジョブ内容
                        neoTreeAfp.NeoProtocol = protocol;
                        // Here the raw protocol value is assigned, while the other branch passes
                        // it through Common.GetProtocolName.
                        neoTreeAfp.NeoUser = user;
                        neoTreeAfp.NeoFlow = _NeoCommon.NeoSelectedFlow;
                        neoTreeAfp.NeoSchedule = string.Empty;
                        neoTreeAfp.NeoFileMonitor = string.Empty;

                        // 再描画
                        neoTreeAfp.RePaint(this);
                        return;
                    }
                    else
                        executedatetime = dv[0][Afp.DataAccess.ReceiveInformationDa.Columns.EndDate.ToString()].ToString();
                }

                // 実行ログ
                string path = string.Format("{0}.xml", executedatetime.Substring(0, 8));
                // The log file is named from the first eight characters of the end date plus
                // ".xml", so the end date must have at least eight characters. The nested Combine
                // calls build NeoRoot\Log\Execute\<name>.xml.
                string pathexecute = System.IO.Path.Combine(Common.GetNeoRoot(), System.IO.Path.Combine("Log", System.IO.Path.Combine("Execute", path)));
                // A missing daily log shows warning 10201876 and stops, with no operation log
                // entry and no tree repaint.
                if (!System.IO.File.Exists(pathexecute))
                {
                    // 表示する場合は仕様を記載
                    _NeoCommon.MessageID = "10201876";
                    Common.ShowMessageWarn(_NeoCommon.GetFixedMessage(), this.Text);
                    return;
                }

                // Reads the log, then asks for the RelationID of the entry whose Extend1 equals
                // the execution timestamp taken from the send/receive row.
                oXDocument = xmlRead(pathexecute);
                relationId = getExecuteLogElementValueFromContinuousRecieveParent(oXDocument, "RelationID", "Extend1", executedatetime);
                // An empty or null result means no log entry matched the timestamp, and the
                // handler stops with the same warning as a missing log.
                if (string.IsNullOrEmpty(relationId))
                {
                    // 表示する場合は、再実行失敗時の仕様を記載
                    _NeoCommon.MessageID = "10201876";
                    Common.ShowMessageWarn(_NeoCommon.GetFixedMessage(), this.Text);
                    return;
                }

                #endregion
            }
            else
            {
                #region 通常処理

                // With no flow selected, the user's box is used instead. For example, user "U1"
                // gives the flow name "U1BOX".
                var flow = string.IsNullOrEmpty(_NeoCommon.NeoSelectedFlow) ? _NeoCommon.NeoSelectedUser + "BOX" : _NeoCommon.NeoSelectedFlow;
                Privano.Neo.Afp.DataAccess.ResultStatus oResultStatus = new Afp.DataAccess.ResultStatus();
                // oXDocument holds the result-status document only until the execute log replaces
                // it further down.
                oXDocument = oResultStatus.Read(flow);
                // An exit code of 0 takes the same warning, log and repaint path that a "Success"
                // status takes after the branches join.
                if (oResultStatus.GetExitCode(oXDocument) == 0)
                {
                    // 表示する場合は仕様を記載
                    _NeoCommon.MessageID = "10201875";
                    Common.ShowMessageWarn(_NeoCommon.GetFixedMessage(), this.Text);
                    // 操作ログ
                    _NeoLogger.OperationID = "10201875";
                    _NeoLogger.OperationStatus = Privano.Neo.Logging.OperationStatusType.Warning;
                    // When no flow is selected, the operation log records the Statements.JxBox
                    // label instead of an empty flow name.
                    _NeoLogger.OperationAppend(_NeoCommon.NeoSelectedUser, string.IsNullOrEmpty(_NeoCommon.NeoSelectedFlow) ? Statements.JxBox : _NeoCommon.NeoSelectedFlow);

                    // ジョブ内容
                    neoTreeAfp.NeoProtocol = Common.GetProtocolName(_NeoCommon.NeoSelectedProtocol);
                    neoTreeAfp.NeoUser = _NeoCommon.NeoSelectedUser;
                    neoTreeAfp.NeoFlow = _NeoCommon.NeoSelectedFlow;
                    neoTreeAfp.NeoSchedule = string.Empty;
                    neoTreeAfp.NeoFileMonitor = string.Empty;

                    // 再描画
                    neoTreeAfp.RePaint(this);
                    return;
                }

                // The first ten characters of the relation ID, with "/" removed, name the log
                // file. For example, "AAAA/BB/CC-x" becomes "AAAABBCC.xml". The relation ID
                // therefore needs at least ten characters.
                relationId = oResultStatus.GetRelationID(oXDocument);
                string path = string.Format("{0}.xml", relationId.Substring(0, 10).Replace("/", ""));
                string pathexecute = Path.Combine(Common.GetNeoRoot(), Path.Combine("Log", Path.Combine("Execute", path)));
                if (!System.IO.File.Exists(pathexecute))
                {
                    // 表示する場合は仕様を記載
                    _NeoCommon.MessageID = "10201876";
                    // As in the continuous branch, a missing log warns and stops without an
                    // operation log entry.
                    Common.ShowMessageWarn(_NeoCommon.GetFixedMessage(), this.Text);
                    return;
                }

                // From here on, oXDocument is the execute log. The same lookup helper is then used
                // for both flow types.
                oXDocument = xmlRead(pathexecute);

                #endregion
            }

            #endregion

            // Both branches meet here with the execute log and a relation ID. The Status of the
            // matching entry decides whether re-execution is refused. A "Success" entry is
            // answered with warning 10201875, an operation log entry and a tree reset.
            if (getExecuteLogElementValueFromContinuousRecieveParent(oXDocument, "Status", "RelationID", relationId).Equals("Success"))
            {
                // 表示する場合は、再実行失敗時の仕様を記載
                _NeoCommon.MessageID = "10201875";
                Common.ShowMessageWarn(_NeoCommon.GetFixedMessage(), this.Text);
                // 操作ログ
                _NeoLogger.OperationID = "10201875";
                _NeoLogger.OperationStatus = Privano.Neo.Logging.OperationStatusType.Warning;
                _NeoLogger.OperationAppend(_NeoCommon.NeoSelectedUser, string.IsNullOrEmpty(_NeoCommon.NeoSelectedFlow) ? Statements.JxBox : _NeoCommon.NeoSelectedFlow);

                // ジョブ内容
                neoTreeAfp.NeoProtocol = Common.GetProtocolName(_NeoCommon.NeoSelectedProtocol);
                // The tree's job fields are reset to the current selection, and schedule and
                // file-monitor are cleared before RePaint.
                neoTreeAfp.NeoUser = _NeoCommon.NeoSelectedUser;
                neoTreeAfp.NeoFlow = _NeoCommon.NeoSelectedFlow;
                neoTreeAfp.NeoSchedule = string.Empty;
                neoTreeAfp.NeoFileMonitor = string.Empty;

                // 再描画
                neoTreeAfp.RePaint(this);
                return;
            }
            // Extend1 of the matching entry holds the file list and Extend2 holds the path list.
            // Only the path list is checked for emptiness.
            string afpFile = getExecuteLogElementValueFromContinuousRecieveParent(oXDocument, "Extend1", "RelationID", relationId);
            string afpPath = getExecuteLogElementValueFromContinuousRecieveParent(oXDocument, "Extend2", "RelationID", relationId);
            if (string.IsNullOrEmpty(afpPath))
            {
                // 表示する場合は仕様を記載
                _NeoCommon.MessageID = "10201876";
                Common.ShowMessageWarn(_NeoCommon.GetFixedMessage(), this.Text);
                return;
            }

            // 再実行
            try
            {
                // Files are separated by commas. For example, "a,b" gives ["a","b"].
                var afpFiles = afpFile.Split(new[] { ',' });
                // Paths are separated by " -" and empty pieces are dropped. For example, "x -y -z"
                // gives ["x","y","z"]. The two arrays are not checked to have the same length.
                var afpPaths = afpPath.Split(new[] { " -" }, StringSplitOptions.RemoveEmptyEntries);
                // Any exception from re-execution is only written to the debug log, and no message
                // is shown.
                flowReExecute(afpFiles, afpPaths);
            }
            catch (Exception ex)
            {
                // ログ出力
                Logging.DebugException(ex);
            }
        }

        #endregion

        #region イベントプロセス

        /// <summary>
        /// フィルタＯＮクリック
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param> 
        /// <param name="e">イベント引数</param>
        private void neoTreeAfp_MenuTreeFilterOnClick(object sender, EventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            // The ON and OFF menu items share one helper and differ only in this flag.
            extractTreeFitler(true);
        }

        #endregion

        #region イベントプロセス


        /// <summary>
        /// フィルタＯＦＦクリック
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param> 
        /// <param name="e">イベント引数</param>
        private void neoTreeAfp_MenuTreeFilterOffClick(object sender, EventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            // Passes false to the same helper the ON item uses.
            extractTreeFitler(false);
        }

        #endregion

        #region イベントプロセス

        /// <summary>
        /// リサイズ処理
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void neoTreeUser_SizeChanged(object sender, EventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            try
            {
                // Marks the tree for repainting. Refresh in the finally block still forces a
                // repaint if this call throws.
                neoTreeUser.Invalidate();
            }
            catch (Exception ex)
            {
                // ログ出力
                Logging.DebugException(ex);
            }
            finally
            {
                // Invalidateは非同期メソッドの為、非同期処理用メソッドを実行
                neoTreeUser.Refresh();
            }
        }

        #endregion

        #region イベントプロセス

        /// <summary>
        /// ノードクリック
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param>
        /// <param name="e">イベント引数</param>
        private void neoTreeUser_NodeMouseClick(object sender, TreeNodeMouseClickEventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            // Menus are hidden, their enabled state is recomputed for the clicked node, then they
            // are shown again. The tab switch handler repeats the same three-step sequence.
            visibleMenuAndTool(false);
            enableMenuAndTool();
            visibleMenuAndTool(true);
        }

        #endregion

        #region イベントプロセス

        /// <summary>
        /// ノードダブルクリック
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param>
        /// <param name="e">イベント引数</param>
        private void neoTreeUser_NodeMouseDoubleClick(object sender, TreeNodeMouseClickEventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            // 選択アイコンの編集が可能である場合に限る
            if (editSettingsSToolStripMenuItem.Enabled)
                editSettings();
        }

        #endregion

        #region イベントプロセス

        /// <summary>
        /// 新規ユーザクリック
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param>
        /// <param name="e">イベント引数</param>
        private void neoTreeUser_MenuNewUserClick(object sender, EventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            // Only the two user icon types open the new-user screen, and each type picks its own
            // kind. Any other selected icon type does nothing.
            switch (_NeoCommon.NeoSelectedIconType)
            {
                // 国内ファイル転送用
                case Common.IconType.User:
                    fileNew(Common.IconType.User);
                    break;
                // 海外ファイル転送用
                case Common.IconType.UserZgn:
                    fileNew(Common.IconType.UserZgn);
                    break;
            }
        }

        #endregion

        #region イベントプロセス

        /// <summary>
        /// 新規ユーザクリック（国内）
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param>
        /// <param name="e">イベント引数</param>
        private void neoTreeUser_MenuNewJXUserClick(object sender, EventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            // Unlike the generic new-user item, this always creates the domestic kind, whatever
            // icon is selected.
            fileNew(Common.IconType.User);
        }

        #endregion

        #region イベントプロセス

        /// <summary>
        /// 新規ユーザクリック（海外）
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param>
        /// <param name="e">イベント引数</param>
        private void neoTreeUser_MenuNewZGNUserClick(object sender, EventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            // Always creates the overseas kind, whatever icon is selected.
            fileNew(Common.IconType.UserZgn);
        }

        #endregion

        #region イベントプロセス

        /// <summary>
        /// 新規送信クリック
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param> 
        /// <param name="e">イベント引数</param>
        private void neoTreeUser_MenuNewSendClick(object sender, EventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            // Passes the Send icon type to the same creation helper the user items use.
            fileNew(Common.IconType.Send);
        }

        #endregion

        #region イベントプロセス

        /// <summary>
        /// 新規受信クリック
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param> 
        /// <param name="e">イベント引数</param>
        private void neoTreeUser_MenuNewReceiveClick(object sender, EventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            // Passes the Receive icon type to the creation helper.
            fileNew(Common.IconType.Receive);
        }

        #endregion

        #region イベントプロセス

        /// <summary>
        /// 編集クリック
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param> 
        /// <param name="e">イベント引数</param>
        private void neoTreeUser_MenuEditClick(object sender, EventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            // 「プロパティ」画面の修正・復元にて編集
            editSettings();
        }

        #endregion

        #region イベントプロセス

        /// <summary>
        /// コピークリック
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param> 
        /// <param name="e">イベント引数</param>
        private void neoTreeUser_MenuCopyClick(object sender, EventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            // Copy works on the current selection held by the form.
            editCopy();
        }

        #endregion

        #region イベントプロセス

        /// <summary>
        /// 削除クリック
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param> 
        /// <param name="e">イベント引数</param>
        private void neoTreeUser_MenuDeleteClick(object sender, EventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            // Delete works on the current selection held by the form.
            editDelete();
        }

        #endregion

        #region イベントプロセス

        /// <summary>
        /// 実行クリック
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param> 
        /// <param name="e">イベント引数</param>
        private void neoTreeUser_MenuExecuteClick(object sender, EventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            // Runs the connection for the current selection.
            connectionExecute();
        }

        #endregion

        #region イベントプロセス（監視）

        /// <summary>
        /// 次のスケジュールを監視
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param>
        /// <param name="e">イベント引数</param>
        private void nextSchedule_Changed(object sender, FileSystemEventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            try
            {
                // A single write can raise several change events. The stored timestamp lets only
                // the first event that shows a newer write trigger a repaint.
                DateTime currentTime = DateTime.Now;

                // A stored time later than the current clock cannot be compared usefully with file
                // times. It is reset to now and the pane is repainted.
                if (_NextScheduleListUpdate > currentTime)
                {
                    _NextScheduleListUpdate = currentTime;
                    RepaintNextSchedulePane();
                }
                else
                {
                    DateTime lastWriteTime = Common.GetFileLastWriteTime(e.FullPath);
                    // Repaints only for a strictly newer write. With stored time T, an event whose
                    // file was written at T is skipped, while one written at T+2s repaints and
                    // stores T+2s.
                    if (_NextScheduleListUpdate < lastWriteTime)
                    {
                        _NextScheduleListUpdate = lastWriteTime;
                        RepaintNextSchedulePane();
                    }
                }
            }
            catch (Exception ex)
            {
                // ログ出力
                Logging.DebugException(ex);
            }
        }

        #endregion

        #region イベントプロセス（監視）

        /// <summary>
        /// 送受信情報を監視
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param>
        /// <param name="e">イベント引数</param>
        private void receiveInformation_Changed(object sender, FileSystemEventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            try
            {
                // Only changes to files sitting directly in NeoRoot\Data\JX or NeoRoot\Data\ZGN
                // are handled. Both sides are upper-cased so the folder match ignores case.
                // Subfolders and other folders return early.
                string path = Path.GetDirectoryName(e.FullPath).ToUpper();
                bool flag = false;
                // Uses the _NeoRoot field, where the re-execute code calls Common.GetNeoRoot().
                if (path.Equals(Path.Combine(_NeoRoot, Path.Combine("Data", "JX")).ToUpper()))
                {
                    flag = true;
                }
                else if (path.Equals(Path.Combine(_NeoRoot, Path.Combine("Data", "ZGN")).ToUpper()))
                {
                    flag = true;
                }
                if (!flag)
                {
                    return;
                }
                DateTime currentTime = DateTime.Now;
                // Same throttling as the schedule watcher, but with its own timestamp and the file
                // maintenance pane.
                if (_ReceiveInformationUpdate > currentTime)
                {
                    _ReceiveInformationUpdate = currentTime;
                    RepaintFileMaintenancePane();
                }
                else
                {
                    // The file's last write time, not the event time, decides whether this change
                    // is newer than the last one shown.
                    DateTime lastWriteTime = Common.GetFileLastWriteTime(e.FullPath);
                    if (_ReceiveInformationUpdate < lastWriteTime)
                    {
                        _ReceiveInformationUpdate = lastWriteTime;
                        RepaintFileMaintenancePane();
                    }
                }
            }
            catch (Exception ex)
            {
                // ログ出力
                Logging.DebugException(ex);
            }
        }

        #endregion

        #region イベントプロセス

        /// <summary>
        /// フローフォーム活性化
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param>
        /// <param name="e">イベント引数</param>
        private void tabPageFlow_Enter(object sender, EventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            // Help is pointed at the flow tree every time the tab is entered. Selection and menu
            // state are reset only when _IsLoad is false.
            setHelp(neoTreeAfp);
            if (this._IsLoad == false)
            {
                // Clears the selection state so the menus are recomputed below without a stale
                // node.
                isNotTreeSelect();
                enableMenuAndTool();
            }
        }

        #endregion

        #region イベントプロセス

        /// <summary>
        /// ユーザフォーム活性化
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param>
        /// <param name="e">イベント引数</param>
        private void tabPageUser_Enter(object sender, EventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            // Mirrors the flow tab handler, but for the user tree.
            setHelp(neoTreeUser);
            if (this._IsLoad == false)
            {
                isNotTreeSelect();
                enableMenuAndTool();
            }
        }

        #endregion

        #region イベントプロセス

        /// <summary>
        /// ツリータブ切り替わり
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param> 
        /// <param name="e">イベント引数</param> 
        private void tabTree_SelectedIndexChanged(object sender, EventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            try
            {
                // Both check marks are cleared first, so afterwards only the active tab's item is
                // checked. An index other than 0 or 1 leaves both unchecked and _TreeViewPattern
                // unchanged.
                visibleTreeUserUToolStripMenuItem.Checked = false;
                visibleTreeFlowLToolStripMenuItem.Checked = false;
                switch (this.tabTree.SelectedIndex)
                {
                    case 0:
                        // Tab 0 is the user tree. The "host" pattern records which tree is active.
                        _TreeViewPattern = @"host";
                        this.visibleTreeUserUToolStripMenuItem.Checked = true;
                        this.neoTreeUser.Focus();
                        this.neoTreeUser.NeoContextMenuVisible = true;
                        // Re-selects the icon at the selected node's position so the highlight
                        // returns after the switch. With no selected node, nothing is re-selected.
                        if (this.neoTreeUser.SelectedNode != null)
                            this.neoTreeUser.SelectedIcon(this.neoTreeUser.SelectedNode.Bounds.Location.X, this.neoTreeUser.SelectedNode.Bounds.Location.Y);
                        break;

                    case 1:
                        // Tab 1 is the flow tree and records the "flow" pattern.
                        _TreeViewPattern = @"flow";
                        this.visibleTreeFlowLToolStripMenuItem.Checked = true;
                        this.neoTreeAfp.Focus();
                        this.neoTreeAfp.NeoContextMenuVisible = true;
                        if (this.neoTreeAfp.SelectedNode != null)
                            this.neoTreeAfp.SelectedIcon(this.neoTreeAfp.SelectedNode.Bounds.Location.X, this.neoTreeAfp.SelectedNode.Bounds.Location.Y);
                        break;
                }
            }
            catch (Exception ex)
            {
                // ログ出力
                Logging.DebugException(ex);
            }

            // This runs outside the try block, so the menus are refreshed even when the tab switch
            // code threw.
            visibleMenuAndTool(false);
            enableMenuAndTool();
            visibleMenuAndTool(true);
        }

        #endregion

        #region イベントプロセス

        /// <summary>
        /// 「ツリー」画面をリサイズした場合「ステータスバー」画面もリサイズ
        /// </summary>
        /// <param name="sender">イベント発生オブジェクト</param> 
        /// <param name="e">イベント引数</param> 
        private void mainSplit_SplitterMoved(object sender, SplitterEventArgs e)
        {
            // Redraws the tree tabs after the splitter moves. Any failure is only written to the
            // debug log.
            try
            {
                // 親/メイン画面
                this.tabTree.Refresh();
            }
            catch (Exception ex)
            {
                // ログ出力
                Logging.DebugException(ex);
            }
        }

        #endregion


        /// <summary>
        /// 
        /// ユーザボタンクリック
        /// 
        /// </summary>
        private void userToolStripDropDownButton_Click(object sender, EventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            // Opens the same creation screens as the context menu. Icon types other than the two
            // user kinds do nothing.
            if (_NeoCommon.NeoSelectedIconType.Equals(Common.IconType.User))
                // ユーザ新規作成画面
                fileNew(Common.IconType.User);
            else if (_NeoCommon.NeoSelectedIconType.Equals(Common.IconType.UserZgn))
                // ユーザ新規作成画面
                fileNew(Common.IconType.UserZgn);
        }


        /// <summary>
        /// 
        /// 新規ユーザアイコンクリック
        /// 
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void newUserUToolStripMenuItem_Click(object sender, EventArgs e)
        {
            // ログ出力
            Logging.DebugBegan();

            // Same dispatch as the toolbar user button, reached from the menu item.
            if (_NeoCommon.NeoSelectedIconType.Equals(Common.IconType.User))
                // ユーザ新規作成画面
                fileNew(Common.IconType.User);
            else if (_NeoCommon.NeoSelectedIconType.Equals(Common.IconType.UserZgn))
                // ユーザ新規作成画面
                fileNew(Common.IconType.UserZgn);
        }

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースを破棄する場合は true</param>
        protected override void Dispose(bool disposing)
        {
            // Designer components are disposed only on an explicit Dispose call, not during
            // finalization.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            // The base Form always runs, whichever way disposing is set.
            base.Dispose(disposing);
        }
    }
}
