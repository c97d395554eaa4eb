/*
 * Event handlers for the main form's schedule list grid, operation log grid, log file watcher and
 * selection tree. The schedule handlers read the selected schedule from the _Ns* fields, which
 * getNextScheduleListSelectedRow fills for a clicked row. A click on an operation log cell copies
 * that row's columns into the _Row* fields, and the double-click, detail, re-execute and
 * filter-date handlers later read those fields, so they depend on that click having happened
 * first. Each sortable column in both grids keeps its own ascending flag, and every header click
 * flips that flag so the next click reverses the order. The re-execute handler splits the stored
 * Extend1 and Extend2 strings into protocol and argument values, checks them, and opens a modal
 * re-send or execution dialog.
 */
using System;
using System.Collections;
using System.Data;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Xml.Linq;
using Privano.Neo;
using Privano.Neo.Base;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.UI;
using Privano.Neo.Afp.Biz;
using Privano.Neo.Zgn.Biz;
using Privano.Neo.Zgn.UI;
using Privano.Neo.Schedule.Biz;
using Privano.Neo.Schedule.UI;
using Privano.Neo.FileMonitor.Biz;
using Privano.Neo.FileMonitor.UI;

namespace Privano.Neo.Gui
{
    public partial class frmMain : Form
    {
        /// <summary>
        /// 次回予定表ペインのdoubleclick
        /// </summary>
        private void dgvScheduleList_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            Logging.DebugBegan();

            // The wait cursor is set before the guard checks, so each early return below has to
            // reset it to Default or the form would stay busy.
            this.Cursor = Cursors.WaitCursor;
            // Row index -1 is the column header row, so a double-click on a header changes no
            // schedule.
            if (e.RowIndex == -1)
            {
                this.Cursor = Cursors.Default;
                return;
            }

            //ダブルクリックで2個でないように
            if (_IsDoubleClickNextSchedule)
            {
                this.Cursor = Cursors.Default;
                return;
            }

            // The guard flag is cleared in the finally block below even if the change throws, so a
            // failure cannot leave double-clicks blocked for good.
            _IsDoubleClickNextSchedule = true;
            Privano.Neo.Schedule.UI.Utility _ScheduleUtility = new Privano.Neo.Schedule.UI.Utility();

            if (e.RowIndex != -1)
            {
                try
                {
                    // Loads the clicked row into the _Ns* fields, which the status check and the
                    // change call below read, as do the schedule context menu handlers.
                    getNextScheduleListSelectedRow(e.RowIndex);

                    // Only schedules still in the "Wait" status open the date/time change; a
                    // double-click on a row in any other status does nothing after the row is
                    // loaded.
                    if (_NsStatusValue.Equals("Wait"))
                    {
                        //プロトコルスケジュール変更
                        _ScheduleUtility.ChangeScheduleDateTime(_NsProtocolValue,
                                                                 _NsFlowValue,
                                                                 _NsUserValue,
                                                                 _NsFileValue,
                                                                 _NsScheduleValue,
                                                                 _NsScheduleDateTimeValue,
                                                                 _NsStatusValue,
                                                                 _NsPrevDateTimeValue);
                    }
                }
                catch (Exception ex)
                {
                    // Failures are only logged, not shown to the user; the finally block still
                    // releases the guard flag and restores the cursor.
                    Logging.DebugException(ex);
                }
                finally
                {
                    _ScheduleUtility = null;
                    _IsDoubleClickNextSchedule = false;
                    this.Cursor = Cursors.Default;
                }
            }
        }

        /// <summary>
        /// 予定表の列ヘッダクリック時のソート
        /// </summary>
        private void dgvScheduleList_ColumnHeaderMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            Logging.DebugBegan();

            try
            {
                // Clears the sort glyphs on every column so that only the clicked column shows a
                // direction once this handler is done.
                dgvScheduleList.Invalidate();
                Utilitiy.InitializeSortGlyph(dgvScheduleList);

                //条件ごとに昇順と降順の判定用フラグを設ける
                //（dgv.Sortを使用時に異常が起きるため、DataView.Sortを使用した。）
                DataSet _ScheduleTables = new DataSet();
                DataTable _ScheduleTable = new DataTable();
                DataView _SortScheduleDataView = new DataView();
                // Before the first sort the grid is bound to a DataSet, and its "Display" table's
                // DefaultView is sorted. After that the DataView itself becomes the DataSource and
                // the flag is cleared, so later clicks cast the DataSource directly.
                if (_IsSchedulePaneBinded)
                {
                    _SortScheduleDataView = ((DataSet)dgvScheduleList.DataSource).Tables["Display"].DefaultView;
                }
                else
                {
                    _SortScheduleDataView = (DataView)dgvScheduleList.DataSource;
                }

                // Sort takes the column's current flag, and the flag is then inverted, so clicking
                // the same column again flips the order. Each column keeps its own flag.
                bool Sort = false;
                StringBuilder _SortString = new StringBuilder();

                // Each case names the DataView column used as the primary key. Case 3 and the
                // cases for columns 11 and 12 add no key, and neither does any other index, so
                // those columns sort on ExecutedDateTime alone.
                switch (e.ColumnIndex)
                {
                    case 0://予定表日時
                        {
                            _SortString.Append("ScheduleDateTime");
                            Sort = _IsSchedulePaneScheduleDateTimeAscending;
                            _IsSchedulePaneScheduleDateTimeAscending = !Sort;
                            break;
                        }
                    case 1://状態
                        {
                            _SortString.Append("Status");
                            Sort = _IsSchedulePaneStatusAscending;
                            _IsSchedulePaneStatusAscending = !Sort;
                            break;
                        }
                    case 3://実施日時
                        {
                            Sort = _IsSchedulePaneExecuteDateTimeAscending;
                            _IsSchedulePaneExecuteDateTimeAscending = !Sort;
                            break;
                        }
                    case 4://実施結果
                        {
                            _SortString.Append("ExecutedResult");
                            Sort = _IsSchedulePaneExecuteResultAscending;
                            _IsSchedulePaneExecuteResultAscending = !Sort;
                            break;
                        }
                    case 6://スケジュール
                        {
                            _SortString.Append("Schedule");
                            Sort = _IsSchedulePaneScheduleNameAscending;
                            _IsSchedulePaneScheduleNameAscending = !Sort;
                            break;
                        }
                    case 7://ユーザー
                        {
                            _SortString.Append("User");
                            Sort = _IsScheudlePaneUserNameAscending;
                            _IsScheudlePaneUserNameAscending = !Sort;
                            break;
                        }
                    case 8://フロー
                        {
                            _SortString.Append("Flow");
                            Sort = _IsScheudlePaneFlowNameAscending;
                            _IsScheudlePaneFlowNameAscending = !Sort;
                            break;
                        }
                    case 9://間隔分
                        {
                            _SortString.Append("IntervalCode");
                            Sort = _IsScheudlePaneScheduleIntervalAscending;
                            _IsScheudlePaneScheduleIntervalAscending = !Sort;
                            break;
                        }
                    case 10://前回実施日時
                        {
                            _SortString.Append("PrevDateTime");
                            Sort = _IsScheudlePanePrevDateTimeAscending;
                            _IsScheudlePanePrevDateTimeAscending = !Sort;
                            break;
                        }
                    case 11://ステータス
                        {
                            break;
                        }
                    case 12://ファイル
                        {
                            break;
                        }
                }

                // Sort true builds an ascending string and false a descending one, with
                // ExecutedDateTime always added as the final key. For example, a Status click with
                // its flag false gives "Status DESC, ExecutedDateTime DESC" and sets the flag
                // true, so the next click gives "Status ASC, ExecutedDateTime ASC".
                if (Sort)
                {
                    if (_SortString.Length > 0)
                    {
                        _SortString.Append(" ASC, ");
                    }

                    _SortString.Append("ExecutedDateTime ASC");
                }
                else
                {
                    if (_SortString.Length > 0)
                    {
                        _SortString.Append(" DESC, ");
                    }

                    _SortString.Append("ExecutedDateTime DESC");
                }

                // Setting Sort on the DataView reorders the rows the grid shows, and the view is
                // then set again as the grid's DataSource.
                _SortScheduleDataView.Sort = _SortString.ToString();
                dgvScheduleList.DataBindings.DefaultDataSourceUpdateMode =
                    DataSourceUpdateMode.OnPropertyChanged;
                dgvScheduleList.DataSource = _SortScheduleDataView;
                dgvScheduleList.Refresh();
                // From here on the DataSource is the DataView, so the next header click takes the
                // direct-cast branch above.
                _IsSchedulePaneBinded = false;

                dgvScheduleList.Columns[e.ColumnIndex].HeaderCell.SortGlyphDirection =
                    Sort ? SortOrder.Descending : SortOrder.Ascending;

                // Sorting reorders the rows, so the row icons and back colors are applied again to
                // the newly ordered rows.
                setIconAndBackColorOfNextSchedule();
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// 右クリック⇒「実行」押下
        /// </summary>
        private void schedulePaneExecuteToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // Sets the schedule named by the _Ns* fields to Execute. The Wait and Cancel handlers
            // below make the same call and differ only in the StatusType they pass.
            _NeoScheduleWatch.ChangeStatus(Privano.Neo.Schedule.Biz.Watch.StatusType.Execute,
                _NsProtocolValue,
                _NsFlowValue,
                _NsUserValue,
                _NsFileValue,
                _NsScheduleValue,
                _NsScheduleDateTimeValue,
                _NsPrevDateTimeValue);
        }

        /// <summary>
        /// 右クリック⇒「変更」押下
        /// </summary>
        private void schedulePaneModifyToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            //プロトコルスケジュール変更
            Privano.Neo.Schedule.UI.Utility _ScheduleUtility = new Privano.Neo.Schedule.UI.Utility();
            // Unlike the double-click handler, this path opens the date/time change without the
            // "Wait" status check and without the double-click guard flag.
            _ScheduleUtility.ChangeScheduleDateTime(_NsProtocolValue,
                                                                _NsFlowValue,
                                                                _NsUserValue,
                                                                _NsFileValue,
                                                                _NsScheduleValue,
                                                                _NsScheduleDateTimeValue,
                                                                _NsStatusValue,
                                                                _NsPrevDateTimeValue);
        }

        /// <summary>
        /// 右クリック⇒「待機」押下
        /// </summary>
        private void schedulePaneWaitToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            _NeoScheduleWatch.ChangeStatus(Privano.Neo.Schedule.Biz.Watch.StatusType.Wait,
                _NsProtocolValue,
                _NsFlowValue,
                _NsUserValue,
                _NsFileValue,
                _NsScheduleValue,
                _NsScheduleDateTimeValue,
                _NsPrevDateTimeValue);
        }

        /// <summary>
        /// 右クリック⇒「取消」押下
        /// </summary>
        private void schedulePaneCancelToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            _NeoScheduleWatch.ChangeStatus(Privano.Neo.Schedule.Biz.Watch.StatusType.Cancel,
                _NsProtocolValue,
                _NsFlowValue,
                _NsUserValue,
                _NsFileValue,
                _NsScheduleValue,
                _NsScheduleDateTimeValue,
                _NsPrevDateTimeValue);
        }

        /// <summary>
        /// 予定表までフォーカスが来ると発生
        /// </summary>
        private void dgvScheduleList_Enter(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // Shows help for the grid, clears the tree-selection state, and then recomputes menu
            // and toolbar enablement in that order, so the enablement is worked out after the tree
            // state has been updated.
            setHelp(dgvScheduleList);
            isNotTreeSelect();
            enableMenuAndTool();
        }

        /// <summary>
        /// 予定表のサイズが変わったら列幅調整
        /// </summary>
        private void dgvScheduleList_SizeChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // Column widths are recalculated on every resize of the grid.
            adjustNextSchedulePaneColumnWidth(false);
        }

        /// <summary>
        /// 操作ログ表示ペインCellクリック⇒右クリック時右クリックメニュー表示
        /// 注意！：予定状態（Wait）については最新の処理結果しか表示していない。
        /// </summary>
        private void dgvOperation_CellMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            Logging.DebugBegan();

            bool _IsRowReExecute = false;
            bool _IsColumnDate = false;
            bool _IsDateEnablec= false;

            try
            {
                // Clicks on header cells (index -1) are ignored, so the _Row* fields keep the
                // values of the last data row that was clicked.
                if (e.ColumnIndex >= 0 && e.RowIndex >= 0)
                {
                    // Every column of the row is captured on any mouse button, not only the right
                    // one. The double-click handler, the re-execute handler and the filter-date
                    // handlers later read these fields.
                    _RowLogDateTime = Common.TryParseString(dgvOperation["LogDateTime", e.RowIndex].Value);
                    _RowStatus = Common.TryParseString(dgvOperation["StatusValue", e.RowIndex].Value);
                    _RowExtend1 = Common.TryParseString(dgvOperation["Extend1", e.RowIndex].Value);
                    _RowExtend2 = Common.TryParseString(dgvOperation["Extend2", e.RowIndex].Value);
                    _RowTransaction = Common.TryParseString(dgvOperation["Transaction", e.RowIndex].Value);
                    _RowRelationID = Common.TryParseString(dgvOperation["RelationID", e.RowIndex].Value);
                    _RowProtocol = Common.TryParseString(dgvOperation["Protocol", e.RowIndex].Value);
                    _RowUser = Common.TryParseString(dgvOperation["User", e.RowIndex].Value);
                    _RowSendOrReceive = Common.TryParseString(dgvOperation["SendOrReceive", e.RowIndex].Value);
                    _RowFile = Common.TryParseString(dgvOperation["File", e.RowIndex].Value);
                    _RowFlow = Common.TryParseString(dgvOperation["Flow", e.RowIndex].Value);
                    _RowMessage = Common.TryParseString(dgvOperation["Message", e.RowIndex].Value);
                    _RowGuidance = Common.TryParseString(dgvOperation["Guidance", e.RowIndex].Value);
                    _RowReExecute = Common.TryParseString(dgvOperation["ReExecute", e.RowIndex].Value);
                    _RowLogID = Common.TryParseString(dgvOperation["LogID", e.RowIndex].Value);

                    //［ポイント］右クリックメニューメニュー表示
                    if(e.Button == MouseButtons.Right)
                    {
                        // All three items are hidden first and then shown according to the row's
                        // status, so none stays visible from a previous row.
                        paneDetailToolStripMenuItem.Visible = false;
                        paneReExecuteToolStripMenuItem.Visible = false;
                        paneOperationLogViewToolStripMenuItem.Visible = false;

                        // Finished rows (Success, Failure or Cancel) offer the execution log
                        // viewer, and any other status offers the detail item instead.
                        if (_RowStatus.Equals("Success") ||
                            _RowStatus.Equals("Failure") ||
                            _RowStatus.Equals("Cancel"))
                        {
                            //再実行可否判断(引数チェック)
                            paneReExecuteToolStripMenuItem.Visible = false;
                            paneOperationLogViewToolStripMenuItem.Visible = true;
                            // Re-execution is offered only for Failure or Cancel rows whose
                            // ReExecute text, lowercased, is "true". For example, "True" on a
                            // Failure row shows the item, while the same value on a Success row
                            // does not.
                            if ((_RowStatus.Equals("Failure") ||
                                 _RowStatus.Equals("Cancel")) &&
                                 "true".Equals(_RowReExecute.ToLower()))
                            {
                                paneReExecuteToolStripMenuItem.Visible = true;
                                _IsRowReExecute = true;
                            }    
                        }
                        else
                        {
                            paneDetailToolStripMenuItem.Visible = true;
                        }

                        paneSetBeginDateTimeToolStripMenuItem.Visible = false;
                        paneSetEndDateTimeToolStripMenuItem.Visible = false;
                        
                        // The set-begin and set-end date items appear only while the filter window
                        // exists and is visible, which lets their handlers use _Filter without a
                        // null check.
                        if (_Filter != null && _Filter.Visible)
                        {
                            paneSetBeginDateTimeToolStripMenuItem.Visible = true;
                            paneSetEndDateTimeToolStripMenuItem.Visible = true;

                            _IsColumnDate = true;
                            _IsDateEnablec = true;
                        }

                        // The transaction type and the three flags worked out above are passed on
                        // to set up the rest of the context menu.
                        visibleLogPaneContextMenu(_RowTransaction,_IsRowReExecute,_IsColumnDate,_IsDateEnablec);

                        // Selecting the clicked cell before the menu opens keeps the grid's
                        // selection on the row whose values were just captured.
                        dgvOperation[e.ColumnIndex, e.RowIndex].Selected = true;

                        //右クリックメニュー表示
                        operationPaneMenuStrip.Show(System.Windows.Forms.Control.MousePosition);
                    }
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// 操作ログ表示ペインCell二回クリックすると明細表示
        /// </summary>
        private void dgvOperation_CellDoubleClick(object sender, DataGridViewCellEventArgs e)
        {
            Logging.DebugBegan();

            // Uses _RowStatus, which the cell click handler captured for this row, to choose the
            // log viewer for finished rows. For other rows the detail values are read from the
            // grid's first selected row.
            if (e.RowIndex != -1)
            {
                //状態が成功、失敗、中止の場合はログファイルを表示する
                if (_RowStatus.Equals("Success") ||
                    _RowStatus.Equals("Failure") ||
                    _RowStatus.Equals("Cancel"))
                {
                    //デフォルト処理_初期設定タグがEnableの場合は専用画面、Disableの場合はテキストエディタ(メモ帳）
                    showOperationLogViewer();
                }
                else
                {
                    ShowLogDetail(Common.TryParseString(dgvOperation["LogDateTime", dgvOperation.SelectedRows[0].Index].Value),
                                       Common.TryParseString(dgvOperation["StatusValue", dgvOperation.SelectedRows[0].Index].Value),
                                       Common.TryParseString(dgvOperation["LogID", dgvOperation.SelectedRows[0].Index].Value),
                                       Common.TryParseString(dgvOperation["Message", dgvOperation.SelectedRows[0].Index].Value),
                                       Common.TryParseString(dgvOperation["Guidance", dgvOperation.SelectedRows[0].Index].Value));
                }
            }
        }

        /// <summary>
        /// 操作ペインColumnヘッダをクリック、ソート
        /// </summary>
        private void dgvOperation_ColumnHeaderMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            Logging.DebugBegan();

            try
            {
                // Header clicks sort only while this menu option is checked; otherwise they do
                // nothing.
                if (visibleSortOrderDateDToolStripMenuItem.Checked)
                {
                    dgvOperation.Invalidate();
                    Utilitiy.InitializeSortGlyph(dgvOperation);

                    //条件ごとに昇順と降順の判定用フラグを設ける
                    //（dgv.Sortを使用時に異常が起きるため、DataView.Sortを使用した。）
                    bool Sort = false;
                    StringBuilder _SortString = new StringBuilder();

                    // Columns after index 5 leave the key empty, and an empty key is passed to the
                    // comparer as it is.
                    switch (e.ColumnIndex)
                    {
                        case 0://予定表日時
                            {
                                _SortString.Append("ScheduleDateTime");
                                Sort = _IsOperationPaneScheduleDateTimeAscending;
                                _IsOperationPaneScheduleDateTimeAscending = !Sort;
                                break;
                            }
                        case 1://操作日時
                            {
                                _SortString.Append("LogDateTime");
                                Sort = _IsOperationPaneLogDateTimeAscending;
                                _IsOperationPaneLogDateTimeAscending = !Sort;
                                break;
                            }
                        case 2://状態
                            {
                                _SortString.Append("StatusValue");
                                Sort = _IsOperationPaneStatusAscending;
                                _IsOperationPaneStatusAscending = !Sort;
                                break;
                            }
                        case 3://ログID
                            {
                                _SortString.Append("LogID");
                                Sort = _IsOperationPaneLogIDAscending;
                                _IsOperationPaneLogIDAscending = !Sort;
                                break;
                            }
                        case 4://起動元
                            {
                                _SortString.Append("StarterValue");
                                Sort = _IsOperationPaneStarterAscending;
                                _IsOperationPaneStarterAscending = !Sort;
                                break;
                            }
                        case 5://メッセージ
                            {
                                _SortString.Append("Message");
                                Sort = _IsOperationPaneMessageAscending;
                                _IsOperationPaneMessageAscending = !Sort;
                                break;
                            }
                    }

                    // The grid is sorted through a custom comparer given the clicked column's key
                    // and LogDateTime as its second key. With a column flag false the first click
                    // sorts Ascending, and the next click sorts Descending.
                    if (Sort)
                    {
                        dgvOperation.Sort(new NeoDataGridViewCustomComparer(
                            SortOrder.Descending, _SortString.ToString(), "LogDateTime"));
                        dgvOperation.Columns[e.ColumnIndex].HeaderCell.SortGlyphDirection = SortOrder.Ascending;
                    }
                    else
                    {
                        dgvOperation.Sort(new NeoDataGridViewCustomComparer(
                            SortOrder.Ascending, _SortString.ToString(), "LogDateTime"));
                        dgvOperation.Columns[e.ColumnIndex].HeaderCell.SortGlyphDirection = SortOrder.Descending;
                    }
                    dgvOperation.Refresh();
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// 右クリックメニュー => 「処理内容詳細」
        /// </summary>
        private void paneDetailToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            ShowLogDetail(Common.TryParseString(dgvOperation["LogDateTime", dgvOperation.SelectedRows[0].Index].Value),
                          Common.TryParseString(dgvOperation["StatusValue", dgvOperation.SelectedRows[0].Index].Value),
                          Common.TryParseString(dgvOperation["LogID", dgvOperation.SelectedRows[0].Index].Value),
                          Common.TryParseString(dgvOperation["Message", dgvOperation.SelectedRows[0].Index].Value),
                          Common.TryParseString(dgvOperation["Guidance", dgvOperation.SelectedRows[0].Index].Value));
        }

        /// <summary>
        /// 右クリックメニュー => 「最初から再実行」
        /// </summary>
        private void paneReExecuteToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            //Extend1 : 再実行の値
            //Extend2 : 実行プログラムのフルパス
            string[] Extend1 = _RowExtend1.Split(',');
            // Splitting on " -" removes the leading dash from each option, so "x -User A -File B"
            // gives "x", "User A" and "File B". This is why some prefixes below are matched
            // without a dash.
            string[] Extend2 = _RowExtend2.Split(new string[] { " -" }, StringSplitOptions.RemoveEmptyEntries);

            // Protocol transactions are re-executed here. Flow transactions are passed to
            // flowReExecute at the end.
            if (_RowTransaction.Equals(Common.TransactionType.Protocol.ToString()))
            {
                //-SendReceiveフラグ
                bool isSendFlag = false;
                bool isFlag = true;
                // isFlag turns false if any Extend1 item is empty. For "Afp,,d" this leaves unit
                // empty, so a send re-execution stops with message 10000017.
                foreach (string protocol in Extend1)
                {
                    if (string.IsNullOrEmpty(protocol))
                    {
                        isFlag = false;
                    }
                }

                string protocolType = string.Empty;
                //プロトコル:AFPorZGN
                if (!string.IsNullOrEmpty(Extend1[0]))
                {
                    protocolType = protocolType + Extend1[0];
                }
                //電文情報
                string unit = string.Empty;
                if (isFlag)
                {
                    //AFP
                    if (protocolType.Equals(Common.Protocol.Afp.ToString()))
                    {
                        unit = unit + Extend1[1];
                    }
                }
                //実行プログラムの起動引数
                ArrayList argumentList = new ArrayList();
                string user = string.Empty;
                string file = string.Empty;
                string sendOrReceive = string.Empty;
                //AFP用プロトコルからの実行
                if (protocolType.Equals(Common.Protocol.Afp.ToString()))
                {
                    //argumentList  -User user -File file -SendOrReceive Send|Receive
                    argumentList = Common.GetExtend2Paramaters(Extend2, false);
                    // Each argument is matched by its prefix at position 0, and the text after the
                    // prefix is appended to the matching variable.
                    for (int i = 0; i < argumentList.Count; i++)
                    {
                        if (argumentList[i].ToString().IndexOf("-User ") == 0)
                        {
                            user = user + Common.ReplaceString(argumentList[i].ToString(), "-User ");
                        }
                        else if (argumentList[i].ToString().IndexOf("File ") == 0)
                        {
                            file = file + Common.ReplaceString(argumentList[i].ToString(), "File ");
                        }
                        else if (argumentList[i].ToString().IndexOf("SendOrReceive ") == 0)
                        {
                            sendOrReceive = sendOrReceive + Common.ReplaceString(argumentList[i].ToString(), "SendOrReceive ");
                        }
                    }

                    // The row is treated as a send re-execution only when every Extend1 part is
                    // present and the direction is "Send"; in every other case the receive path is
                    // taken.
                    if (isFlag && sendOrReceive.Equals("Send"))
                    {
                        isSendFlag = true;
                    }

                    // Both extend strings are checked only after parsing. An empty one stops the
                    // re-execution with a fixed error message and no dialog.
                    if (string.IsNullOrEmpty(_RowExtend1))
                    {
                        _NeoCommon.MessageID = "10000016";
                        Common.ShowMessageError(_NeoCommon.GetFixedMessage(), this.Text);
                        return;
                    }
                    if (string.IsNullOrEmpty(_RowExtend2))
                    {
                        _NeoCommon.MessageID = "10000019";
                        Common.ShowMessageError(_NeoCommon.GetFixedMessage(), this.Text);
                        return;
                    }

                    //スキーマチェック
                    if (!isSendFlag)
                    {
                        //ファイル送受信再実行
                        if (!checkSchema("Edit", (file.ToUpper().Equals("BOX")) ? SelectedType.ReceiveBox : SelectedType.ReceiveFile, protocolType, user, file, string.Empty))
                        {
                            return;
                        }
                        // The dialog runs modally and is disposed as soon as it closes; for a
                        // receive it is given only the protocol and the raw Extend2 string.
                        frmReSendBegin _FormReExecutionBegin = new frmReSendBegin();
                        _FormReExecutionBegin.StartPosition = FormStartPosition.CenterParent;
                        _FormReExecutionBegin.Protocol = Common.Protocol.Afp.ToString();
                        _FormReExecutionBegin.Paramater = _RowExtend2;
                        _FormReExecutionBegin.ShowDialog();
                        _FormReExecutionBegin.Dispose();
                    }
                    else
                    {
                        //電文伝送再実行
                        if (string.IsNullOrEmpty(unit))
                        {
                            _NeoCommon.MessageID = "10000017";
                            Common.ShowMessageError(_NeoCommon.GetFixedMessage(), this.Text);
                            return;
                        }

                        string dataFile = string.Empty;
                        dataFile = Extend1[2];

                        if (string.IsNullOrEmpty(dataFile))
                        {
                            _NeoCommon.MessageID = "10000018";
                            Common.ShowMessageError(_NeoCommon.GetFixedMessage(), this.Text);
                            return;
                        }

                        if (!checkSchema("Edit", SelectedType.SendFile, protocolType, user, file, string.Empty))
                        {
                            return;
                        }
                        frmReSendBegin _FormReSendBegin = new frmReSendBegin();
                        _FormReSendBegin.StartPosition = FormStartPosition.CenterParent;
                        _FormReSendBegin.Protocol = Common.Protocol.Afp.ToString();
                        _FormReSendBegin.MessageID = unit;
                        _FormReSendBegin.DataFile = dataFile;
                        _FormReSendBegin.Paramater = _RowExtend2;
                        _FormReSendBegin.ShowDialog();
                        _FormReSendBegin.Dispose();
                    }
                }
                //全銀用プロトコルからの実行
                else if (protocolType.Equals(Common.Protocol.Zgn.ToString()))
                {
                    // The Zengin argument list is parsed by a separate helper and matched on
                    // different prefixes.
                    argumentList = Common.GetExtend2ZgnParameters(Extend2);

                    string sendOrReceiveValue = string.Empty;
                    string fileValue = string.Empty;
                    int cycleNoValue = 0;
                    string dataFile = string.Empty;
                    for (int i = 0; i < argumentList.Count; i++)
                    {
                        if (argumentList[i].ToString().IndexOf("User ") == 0)
                        {
                            // The value after "User " is stored in sendOrReceiveValue with all
                            // spaces removed, and is later passed as the dialog's User and to the
                            // settings lookup.
                            sendOrReceiveValue = sendOrReceiveValue + Common.ReplaceString(argumentList[i].ToString(), "User ");
                            sendOrReceiveValue = sendOrReceiveValue.Replace(" ", "");
                        }
                        else if (argumentList[i].ToString().IndexOf("File ") == 0)
                        {
                            fileValue = fileValue + Common.ReplaceString(argumentList[i].ToString(), "File ");
                        }
                        else if (argumentList[i].ToString().IndexOf("SendOrReceive ") == 0)
                        {
                            sendOrReceive = sendOrReceive + Common.ReplaceString(argumentList[i].ToString(), "SendOrReceive ");
                        }
                        else if (argumentList[i].ToString().IndexOf("-CycleNo ") == 0)
                        {
                            // The CycleNo text is parsed and added to 0, so a single CycleNo
                            // argument gives its own value.
                            cycleNoValue = cycleNoValue + Common.TryParseInt(Common.ReplaceString(argumentList[i].ToString(), "-CycleNo "));
                        }
                    }
                    dataFile = Extend1[2];

                    if (string.IsNullOrEmpty(_RowExtend1))
                    {
                        _NeoCommon.MessageID = "10000016";
                        Common.ShowMessageError(_NeoCommon.GetFixedMessage(), this.Text);
                        return;
                    }
                    if (string.IsNullOrEmpty(_RowExtend2))
                    {
                        _NeoCommon.MessageID = "10000019";
                        Common.ShowMessageError(_NeoCommon.GetFixedMessage(), this.Text);
                        return;
                    }

                    frmExecutionBegin _FormZgnReExecutionBegin = new frmExecutionBegin();
                    _FormZgnReExecutionBegin.StartPosition = FormStartPosition.CenterParent;
                    _FormZgnReExecutionBegin.User = sendOrReceiveValue;
                    _FormZgnReExecutionBegin.File = fileValue;
                    _FormZgnReExecutionBegin.CycleNo = cycleNoValue.ToString();
                    _FormZgnReExecutionBegin.DataFileName = dataFile;
                    // Receive and ReReceive rows both start as "ReReceive", a Send row stays
                    // "Send", and any other direction gives an empty value.
                    if (sendOrReceive.Equals("Receive") || sendOrReceive.Equals("ReReceive"))
                    {
                        _FormZgnReExecutionBegin.SendOrReceive = "ReReceive";
                    }
                    else if (sendOrReceive.Equals("Send"))
                    {
                        _FormZgnReExecutionBegin.SendOrReceive = "Send";
                    }
                    else
                    {
                        _FormZgnReExecutionBegin.SendOrReceive = string.Empty;
                    }

                    // Send rows load the send-file settings. Any other direction, including an
                    // empty one, loads the receive-file settings for the same user and file.
                    Entity _EntityZgn = null;
                    /*送信ファイル設定*/
                    if (sendOrReceive.Equals("Send"))
                    {
                        _EntityZgn = new SendFileSetting().Edit(sendOrReceiveValue, fileValue, false);
                    }
                    /*受信ファイル設定*/
                    else
                    {
                        _EntityZgn = new ReceiveFileSetting().Edit(sendOrReceiveValue, fileValue, false);
                    }
                    // Looks in the settings XML under Config/FileType for the ZenginFileType
                    // entries whose SendOrReceive matches this row. The first match sets
                    // IsCycleControl, and with no match the dialog keeps its own value.
                    foreach (XElement _ZenginFiletype in (from _ZenginFileType in ((XDocument)_EntityZgn.GetSource())
                                                                        .Element("Config").Element("FileType").Elements("ZenginFileType")
                                                          where _ZenginFileType.Element("SendOrReceive").Value == sendOrReceive
                                                          select _ZenginFileType))
                    {
                        if (_ZenginFiletype.Element("SendOrReceive").Value.Equals(sendOrReceive))
                        {
                            _FormZgnReExecutionBegin.IsCycleControl = Common.TryParseBool(_ZenginFiletype.Element("IsCycleControl").Value);
                            break;
                        }
                    }

                    _FormZgnReExecutionBegin.ShowDialog();
                    _FormZgnReExecutionBegin.Dispose();
                }
            }
            else if (_RowTransaction.Equals(Common.TransactionType.Flow.ToString()))
            {
                // Flow rows pass both split arrays unchanged to the flow re-execution.
                flowReExecute(Extend1, Extend2);
            }
        }

        /// <summary>
        /// 右クリックメニュー => 「開始日時に設定」
        /// </summary>
        private void paneSetBeginDateTimeToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Sets the filter's begin date from the LogDateTime captured on the last cell click.
            _Filter.SetBeginDate(Common.TryParseDateTime(_RowLogDateTime));
        }

        /// <summary>
        /// 右クリックメニュー => 「終了日時に設定」
        /// </summary>
        private void paneSetEndDateTimeToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Sets the filter's end date from the same captured LogDateTime, so the begin and end
            // items can take their dates from different rows.
            _Filter.SetEndDate(Common.TryParseDateTime(_RowLogDateTime));
        }

        /// <summary>
        /// 右クリックメニュー => 「実行ログを表示」
        /// </summary>
        private void paneOperationLogViewToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Opens the same viewer that a double-click on a finished row opens.
            showOperationLogViewer();
        }

        /// <summary>
        /// 操作ペインのサイズが変わったらColumnWidth調整
        /// </summary>
        private void dgvOperation_SizeChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            
            // Column widths are recalculated on every resize of the operation grid.
            adjustOperationLogPaneColumnWidth(false);
        }

        /// <summary>
        /// 操作ペインのソート対象列の並べ替え
        /// </summary>
        private void dgvOperation_SortCompare(object sender, DataGridViewSortCompareEventArgs e)
        {
            Logging.DebugBegan();

            try
            {
                //ログID列の並び変え
                if (e.Column.Name.Equals("LogID"))
                {
                    string strX = e.CellValue1.ToString();
                    string strY = e.CellValue2.ToString();

                    int intX = 0;
                    int intY = 0;
                    if (!string.IsNullOrEmpty(strX))
                    {
                        intX = Common.TryParseInt(strX);
                    }
                    if (!string.IsNullOrEmpty(strY))
                    {
                        intY = Common.TryParseInt(strY);
                    }
                    e.SortResult = intX - intY;
                    // Handled is set only for LogID, so every other column keeps the grid's
                    // default comparison.
                    e.Handled = true;
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }
       
        /// <summary>
        /// Log変更イベント
        /// </summary>
        private void log_Changed(object sender, FileSystemEventArgs e)
        {
            Logging.DebugBegan();

            bool _IsRepaint = false;
            try
            {
                DateTime _DateTimeNow = DateTime.Now;
                // A stored update time later than now means the system clock was moved back. Both
                // times are reset to now and the pane is repainted without looking at the changed
                // file.
                if (_OperationLogUpdate > _DateTimeNow || _ExecuteLogUpdate > _DateTimeNow)
                {
                    //システムの日付が遡って変更された場合は
                    //操作ログ表示の最終更新日、実行ログ表示の最終更新日を
                    //システム日付に戻し、ログの情報をリフレッシュさせる。
                    _OperationLogUpdate = _DateTimeNow;
                    _ExecuteLogUpdate = _DateTimeNow;
                    _IsRepaint = true;

                }
                else
                {
                    string _FilePath = e.FullPath;
                    //フォルダ名から操作ログか実行ログか判別する
                    if (_FilePath.IndexOf(_OperationLogFolder) > -1)
                    {//操作ログの場合
                        DateTime _Update = Common.GetFileLastWriteTime(_FilePath);
                        // The pane is repainted only when the file's last write time is newer than
                        // the stored one, so extra change events for the same write do not repaint
                        // it again.
                        if (_OperationLogUpdate < _Update)
                        {
                            _OperationLogUpdate = _Update;
                            _IsRepaint = true;
                        }
                    }
                    else
                    {//実行ログの場合
                        DateTime _Update = Common.GetFileLastWriteTime(_FilePath);
                        if (_ExecuteLogUpdate < _Update)
                        {
                            _ExecuteLogUpdate = _Update;
                            _IsRepaint = true;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
            finally
            {
                // The repaint runs in finally, so it still happens when the flag was set before an
                // exception was thrown.
                if (_IsRepaint)
                {
                    repaintOperationLogPane();
                }
            }
        }

        #region SelectionTree Event

        #region ContextMenu Event
        /// <summary>
        /// コンテキストメニュー新規<プロトコルフロー>を起動
        /// </summary>
        private void neoTreeAfp_MenuNewFlowClick(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // Each "new" menu item calls the same fileNew routine and differs only in the icon
            // type it passes.
            fileNew(Common.IconType.FlowF);
        }

        /// <summary>
        /// コンテキストメニュー新規<プロトコルスケジュール>を起動
        /// </summary>
        private void neoTreeAfp_MenuNewScheduleClick(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            fileNew(Common.IconType.ScheduleC);
        }
        
        /// <summary>
        /// コンテキストメニュー新規<ファイル監視>を起動
        /// </summary>
        private void neoTreeAfp_MenuNewFileMonitorClick(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            fileNew(Common.IconType.FileMonitor);
        }

        /// <summary>
        /// コンテキストメニュー編集<設定>を起動
        /// </summary>
        private void neoTreeAfp_MenuEditClick(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            editSettings();
        }

        /// <summary>
        /// コンテキストメニュー編集<複製>を実行
        /// </summary>
        private void neoTreeAfp_MenuCopyClick(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            editCopy();
        }

        /// <summary>
        /// コンテキストメニュー編集<削除>を実行
        /// </summary>
        private void neoTreeAfp_MenuDeleteClick(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            editDelete();
        }

        /// <summary>
        /// コンテキストメニュー実行<実行>を起動
        /// </summary>
        private void neoTreeAfp_MenuExecuteClick(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            // Runs the flow, user and file currently selected in the tree, with false and empty
            // strings for the other arguments.
            flowExecute(string.Empty, false,
                _NeoCommon.NeoSelectedFlow,
                _NeoCommon.NeoSelectedUser,
                _NeoCommon.NeoSelectedFile,
                string.Empty,
                string.Empty,
                string.Empty);
        }
        #endregion

        /// <summary>
        /// メニューにフォーカスが起きた時メニューヘルプ表示
        /// </summary>
        private void menuStrip_MenuActivate(object sender, System.EventArgs e)
        {
            setHelp(this);
        }

        /// <summary>
        /// コンテのサイズが変わったら再描画
        /// </summary>
        private void neoTreeAfp_SizeChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();

            try
            {
                // Invalidate marks the tree for repainting, and Refresh in the finally block
                // redraws it even if the invalidate throws.
                neoTreeAfp.Invalidate();
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
            finally
            {
                neoTreeAfp.Refresh();
            }
        }

        /// <summary>
        /// コンテのノードクリックした時
        /// </summary>
        private void neoTreeAfp_NodeMouseClick(object sender, TreeNodeMouseClickEventArgs e)
        {
            Logging.DebugBegan();

            // A node click recomputes menu and toolbar enablement for the new selection.
            enableMenuAndTool();
        }

        /// <summary>
        /// コンテのノードがダブルクリックされた時⇒編集を呼ぶ
        /// </summary>
        private void neoTreeAfp_NodeMouseDoubleClick(object sender, TreeNodeMouseClickEventArgs e)
        {
            Logging.DebugBegan();

            // A double-click edits only when the selected node is not of the DependenceF icon type
            // and the edit menu item is enabled, so it follows the same enablement as the menu.
            if (_NeoCommon.NeoSelectedIconType != Common.IconType.DependenceF
                &&
                editSettingsSToolStripMenuItem.Enabled)
            {
                editSettings();
            }
        }

        #endregion

        /// <summary>
        /// 操作ペインにフォーカスが来ると発生
        /// </summary>
        private void dgvOperation_Enter(object sender, EventArgs e)
        {
            Logging.Debug();

            // Same sequence as the schedule grid's Enter handler, but with the help set for the
            // operation grid.
            setHelp(dgvOperation);
            isNotTreeSelect();
            enableMenuAndTool();
        }
    }
}
