/*
 * Keeps the main form's panes and dialogs in step with settings and log data. The operation-log
 * grid is rebuilt from the XElements in `_NeoCommon.TopLogs`. The selection and the color fields
 * (`_ColorSelectRow`, `_ColorLogOddLine` and others) carry over. The schedule-list and
 * file-history grids get the same row colors. The toolbar icons and per-control help keywords are
 * set up here as well. The settings dialogs (box receive, file monitor, flow) share one pattern:
 * set `_NeoCommon.IsProcessing` and a wait cursor, show the dialog modally, repaint the user and
 * flow trees only when it returns OK, then clear the flag in a finally block. The filter dialog is
 * different: it is shown modeless, kept in `_Filter`, and handed a copy of every filter and color
 * field before it is shown.
 */
using System;
using System.Collections;
using System.Drawing;
using System.IO;
using System.Security.Principal;
using System.Text;
using System.Windows.Forms;
using System.Xml.Linq;
using Privano.Neo.FileMonitor;
using Privano.Neo.FileMonitor.UI;
using Privano.Neo.UI;
using Privano.Neo.Afp;
using Privano.Neo.Afp.Biz;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.UI;
using Privano.Neo.Properties;
using Privano.Neo.Schedule.UI;



namespace Privano.Neo.Gui
{
    /// <summary>
    /// NEO GUIメイン画面を表します。
    /// </summary>
    public partial class frmMain : Form
    {
        /// <summary>
        /// 受信情報ファイルの変更通知を監視を開始します。
        /// </summary>
        private void receiveInformationFileWatch()
        {
            Logging.DebugBegan();

            try
            {
                // A new watcher is created on each call and stored in `_ReceiveInfoWatcher`, so
                // only the latest instance is referenced from the form.
                _ReceiveInfoWatcher = new FileSystemWatcher();
                string dataPath = Path.Combine(_NeoRoot, "Data");
                // If the Data folder under `_NeoRoot` does not exist, assigning `Path` throws. The
                // catch then logs it, and no change events are ever raised.
                _ReceiveInfoWatcher.Path = dataPath;

                _ReceiveInfoWatcher.IncludeSubdirectories = true;
                // Both last-write and creation-time changes raise the Changed event. The event is
                // only subscribed for Changed, so created, deleted or renamed XML files reach
                // `receiveInformation_Changed` only through their write notifications.
                _ReceiveInfoWatcher.NotifyFilter = (NotifyFilters.LastWrite | NotifyFilters.CreationTime);
                _ReceiveInfoWatcher.Filter = "*.xml";

                // Setting `SynchronizingObject` to the form marshals each event onto the UI
                // thread, so the handler may touch controls directly.
                _ReceiveInfoWatcher.SynchronizingObject = this;
                _ReceiveInfoWatcher.Changed += new FileSystemEventHandler(receiveInformation_Changed);

                // Raising starts only after path, filter and handler are all set, so no event can
                // arrive half-configured.
                _ReceiveInfoWatcher.EnableRaisingEvents = true;
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// 動作履歴ペインを再描画します。
        /// </summary>
        private void repaintOperationLogPane()
        {
            Logging.DebugBegan();

            try
            {
                _NeoCommon.GetSystemSettingsDocument();

                // The operation date is parsed with an explicit midnight time, so `_OperationDate`
                // always sits at the start of that day.
                _OperationDate = Common.TryParseDateTime(string.Format("{0} {1}", Common.GetOperationDate(), "0:00:00.000"));
                // The start of the window goes back `_LogStoragePeriod` days from the operation
                // date. With a period of 7, `_BeginDate` is midnight seven days before the
                // operation date, and `_BeginDateTime` becomes that day formatted as yyyy/MM/dd
                // followed by " 0:00:00.000".
                _BeginDate = _OperationDate.AddDays(-1 * _LogStoragePeriod);
                _BeginTime = "0:00:00.000";
                _BeginDateTime = _BeginDate.ToString("yyyy/MM/dd") + " " + _BeginTime;

                // The end of the window uses the current clock's date rather than the operation
                // date, closed at 23:59:59.999 of that day.
                _EndDate = DateTime.Now;
                _EndTime = "23:59:59.999";
                _EndDateTime = _EndDate.ToString("yyyy/MM/dd") + " " + _EndTime;

                // Only a filter window that is open gets the refreshed operation date; a hidden or
                // never-created one picks it up in showFilter instead.
                if (_Filter != null && _Filter.Visible is true)
                {
                    _Filter.OperationDate = _OperationDate;
                    _Filter.setDateTime();
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            // This step runs even if the date calculation above threw, because that failure is
            // only logged. `ShowLog` then uses whatever range fields were last set.
            if (_LogShowSelect.Equals("All"))
            {
                ShowLog(_OperationInfo, _OperationWarn, _OperationError, _OperationFatal,
                           _ExecuteSuccess, _ExecuteFailure, _ExecuteCancel,
                           _HiddenLogIDs,
                           _IsHiddenLogID);
            }
            else if (_LogShowSelect.Equals("Execute"))
            {
                // In "Execute" mode the four operation-level flags are forced to false, so only
                // success, failure and cancel execution logs can pass.
                ShowLog(false, false, false, false,
                           _ExecuteSuccess, _ExecuteFailure, _ExecuteCancel,
                           _HiddenLogIDs,
                           _IsHiddenLogID);
            }
            else
            {
                // Any value other than "All" or "Execute" falls here. The three execution flags
                // are forced off, leaving only info, warning, error and fatal operation logs.
                ShowLog(_OperationInfo, _OperationWarn, _OperationError, _OperationFatal,
                           false, false, false,
                           _HiddenLogIDs,
                           _IsHiddenLogID);
            }

            // The scroll bar is adjusted after the rows have been replaced, since the row count
            // may have changed.
            Utilitiy.VisibleVerticalSchroolBar(dgvOperation);
        }

        /// <summary>
        /// エラーメッセージの改行を削除します。
        /// </summary>
        /// <param name="oldMessage">改行の入った文字列を指定します。</param>
        /// <returns>改行文字を半角スペースに置き換えた文字列</returns>
        private string replaceMessage(string oldMessage)
        {
            // A null message builds an empty `StringBuilder`, so a log without a Message element
            // shows an empty cell rather than failing.
            StringBuilder sb = new StringBuilder(oldMessage);
            return sb.Replace(@"\r\n", " ").ToString();
        }

        /// <summary>
        /// メンテナスペインの背景色を設定します。
        /// </summary>
        private void setBackColorOfMaintenancePane()
        {
            Logging.DebugBegan();

            try
            {
                // Settings store colors as bare hex digits, and "0x" is prepended before
                // conversion. If one value is malformed, the catch logs it, and the lines before
                // it have already been applied.
                this.dgvMaintenanse.DefaultCellStyle.SelectionBackColor = ColorTranslator.FromHtml("0x" + _ColorSelectRow);
                this.dgvMaintenanse.DefaultCellStyle.BackColor = ColorTranslator.FromHtml("0x" + _ColorLogOddLine);
                this.dgvMaintenanse.AlternatingRowsDefaultCellStyle.BackColor = ColorTranslator.FromHtml("0x" + _ColorLogEvenLine);
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// 動作履歴ペインのフォーカスを設定します。
        /// </summary>
        /// <param name="selectedOutputLogDate">選択された出力日時</param>
        /// <param name="selectedLogID">選択されたログID</param>
        private void setFocusOperationLogPane(string selectedOutputLogDate, string selectedLogID)
        {
            Logging.DebugBegan();

            bool isSetFocus = false;

            try
            {
                // The row is matched on both timestamp and log ID, because neither alone is unique
                // in the grid. The first row matching both wins.
                foreach (DataGridViewRow row in dgvOperation.Rows)
                {
                    if (row.Cells["LogDateTime"].Value.ToString().Equals(selectedOutputLogDate) == true &&
                        row.Cells["LogID"].Value.ToString().Equals(selectedLogID) == true)
                    {
                        row.Selected = true;
                        isSetFocus = true;
                        break;
                    }
                }

                if (isSetFocus == false)
                {
                    // When the saved row is gone, the first row is selected instead. On an empty
                    // grid `Rows[0]` throws, and the catch logs it, leaving nothing selected.
                    dgvOperation.Rows[0].Selected = true;
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// メンテナスペインのフォーカスを設定します。
        /// </summary>
        /// <param name="status">選択されたステータス</param>
        /// <param name="sendOrReceive">選択された送受信区分</param>
        /// <param name="inputfile">選択ファイル名</param>
        private void setFocusFileMaintenancePane(string status, string sendOrReceive, string inputfile)
        {
            Logging.DebugBegan();

            bool setFocusedRow = false;

            try
            {
                foreach (DataGridViewRow row in dgvMaintenanse.Rows)
                {
                    // A file-history row is identified by three columns together: status code,
                    // send/receive type and received data file name. All three must match the
                    // saved values.
                    if (row.Cells["fmStatusCode"].Value.ToString().Equals(status) == true &&
                        row.Cells["fmSendOrReceiveType"].Value.ToString().Equals(sendOrReceive) == true &&
                        row.Cells["fmReceiveDataFileName"].Value.ToString().Equals(inputfile) == true)
                    {
                        row.Selected = true;
                        setFocusedRow = true;
                        break;
                    }
                }

                if (setFocusedRow is false)
                {
                    // Falls back to the first row as in the operation-log pane; an empty grid ends
                    // in the logged exception.
                    dgvMaintenanse.Rows[0].Selected = true;
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// スケジュールリストペインのフォーカスを設定します。
        /// </summary>
        /// <param name="user">選択されたユーザ</param>
        /// <param name="flow">選択されたフロー名</param>
        /// <param name="schedule">選択されたスケジュールＩＤ</param>
        private void setFocusNextSchedulePane(string user, string flow, string schedule)
        {
            Logging.DebugBegan();

            bool isSetFocus = false;

            try
            {
                foreach (DataGridViewRow row in dgvScheduleList.Rows)
                {
                    // A schedule row is identified by user, flow name and schedule name together.
                    if (row.Cells["nsUser"].Value.ToString().Equals(user) == true &&
                        row.Cells["nsFlowName"].Value.ToString().Equals(flow) == true &&
                        row.Cells["nsScheduleName"].Value.ToString().Equals(schedule) == true)
                    {
                        row.Selected = true;
                        isSetFocus = true;
                        break;
                    }
                }

                if (isSetFocus == false)
                {
                    // Same first-row fallback as the other panes, with the same logged exception
                    // when the grid is empty.
                    dgvScheduleList.Rows[0].Selected = true;
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        ///　ヘルプを設定します。
        /// </summary>
        /// <param name="targetControl">現在表示されているサブウィンドウ</param>
        private void setHelp(Control targetControl)
        {
            Logging.DebugBegan();

            // The help file is looked up under the product root each time, so every control shares
            // one CHM path.
            helpProvider.HelpNamespace = System.IO.Path.Combine(Common.GetNeoRoot(), "NeoHelp.chm");
            // Enables F1 help for this control; the keyword chosen below decides which page opens.
            helpProvider.SetShowHelp(targetControl, true);
            string topic = string.Empty;
            // The control's `Name` picks the page inside the CHM. For example, "dgvScheduleList"
            // yields "_271.htm", and any other name falls back to "acmsliteneo.htm".
            switch (targetControl.Name)
            {
                case "neoTreeUser":    // ファイル送受信
                    topic += "_4.htm";
                    break;
                case "neoTreeAfp":    // フロー監視・定周期起動
                    topic += "_6.htm";
                    break;
                case "dgvOperation":    // 動作履歴
                    topic += "_9.htm";
                    break;
                case "dgvScheduleList":    // スケジュールリスト
                    topic += "_271.htm";
                    break;
                case "dgvMaintenanse":    // ファイル送受信履歴
                    topic += "_274.htm";
                    break;
                default:
                    topic += "acmsliteneo.htm";
                    break;
            }
            helpProvider.SetHelpKeyword(targetControl, topic);
            // `HelpNavigator.Topic` makes the keyword be read as a page path inside the CHM rather
            // than as an index entry.
            helpProvider.SetHelpNavigator(targetControl, HelpNavigator.Topic);
        }

        /// <summary>
        /// 次回処理予定のアイコンと背景色を設定します。
        /// </summary>
        private void setIconAndBackColorOfNextSchedule()
        {
            Logging.DebugBegan();

            try
            {
                // Applies the same selection and odd/even row colors as the file-history pane,
                // read from the same fields.
                this.dgvScheduleList.DefaultCellStyle.SelectionBackColor = ColorTranslator.FromHtml("0x" + _ColorSelectRow);
                this.dgvScheduleList.DefaultCellStyle.BackColor = ColorTranslator.FromHtml("0x" + _ColorLogOddLine);
                this.dgvScheduleList.AlternatingRowsDefaultCellStyle.BackColor = ColorTranslator.FromHtml("0x" + _ColorLogEvenLine);


                string NextStatus = string.Empty;
                // Each row's icons are derived again from its hidden code columns, so this must
                // run after the grid has been filled.
                for (int row = 0; row < this.dgvScheduleList.Rows.Count; row++)
                {
                    // `NextStatus` is the raw status code of the row. It drives both the status
                    // icon and the yellow highlight below.
                    NextStatus = Common.TryParseString(dgvScheduleList["nsStatusCode", row].Value);
                    // the image columns take bitmaps (as the log pane hands its icons over); an empty one where there is
                    // no icon (a schedule that has not run), as Mono paints its error image for null whatever the NullValue
                    Icon status = Utilitiy.CreateNextScheduleStatus(NextStatus);
                    Icon result = Utilitiy.CreateNextScheduleExecuteResult(Common.TryParseString(dgvScheduleList["nsExecuteResultCode", row].Value));
                    dgvScheduleList["nsStatus", row].Value = status == null ? new Bitmap(1, 1) : status.ToBitmap();
                    dgvScheduleList["nsExecuteResult", row].Value = result == null ? new Bitmap(1, 1) : result.ToBitmap();
                    // Only the exact code "Executing" turns a row yellow. The row-level style
                    // overrides the odd/even back colors set above.
                    if (NextStatus.Equals("Executing"))
                    {
                        this.dgvScheduleList.Rows[row].DefaultCellStyle.BackColor = Color.Yellow;
                    }
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        ///　スプリッタの位置を設定します。
        /// </summary>
        /// <param name="targetSplit">左右・上下データの遷移図</param>
        /// <param name="splitterDistance">スプリッタの位置</param>
        private void setSplitterDistance(SplitContainer targetSplit, int splitterDistance)
        {
            Logging.DebugBegan();

            try
            {
                // The `SplitterDistance` setter throws for a value outside the container's allowed
                // range. The catch logs it, and the splitter keeps its previous position.
                targetSplit.SplitterDistance = splitterDistance;
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// ツールバーにアイコンを設定します。
        /// </summary>
        private void setToolBarIcon()
        {
            Logging.DebugBegan();

            try
            {
                // One size from the resource statements is used for every toolbar icon, so all
                // buttons share the same dimensions.
                int iconSize = Common.TryParseInt(Resources.Statements.ToolBarIconSize);
                // Each icon resource is loaded at that size and copied to a bitmap for the button,
                // and the `using` disposes the icon. If one load fails, the catch ends the method,
                // and the buttons after it keep their earlier images.
                using (Icon icon = new Icon(Privano.Neo.Properties.Resources.TB1, iconSize, iconSize))
                {
                    userToolStripDropDownButton.Image = icon.ToBitmap();
                }
                using (Icon icon = new Icon(Privano.Neo.Properties.Resources.TB2, iconSize, iconSize))
                {
                    fileToolStripDropDownButton.Image = icon.ToBitmap();
                }
                using (Icon icon = new Icon(Privano.Neo.Properties.Resources.TB17, iconSize, iconSize))
                {
                    flowToolStripButton.Image = icon.ToBitmap();
                }
                using (Icon icon = new Icon(Privano.Neo.Properties.Resources.TB9, iconSize, iconSize))
                {
                    scheduleToolStripButton.Image = icon.ToBitmap();
                }
                using (Icon icon = new Icon(Privano.Neo.Properties.Resources.TB10, iconSize, iconSize))
                {
                    fileMonitorToolSTripButton.Image = icon.ToBitmap();
                }
                using (Icon icon = new Icon(Privano.Neo.Properties.Resources.TB3, iconSize, iconSize))
                {
                    editSettingsToolStripButton.Image = icon.ToBitmap();
                }
                using (Icon icon = new Icon(Privano.Neo.Properties.Resources.TB4, iconSize, iconSize))
                {
                    editCopyToolStripButton.Image = icon.ToBitmap();
                }
                using (Icon icon = new Icon(Privano.Neo.Properties.Resources.TB5, iconSize, iconSize))
                {
                    editDeleteToolStripButton.Image = icon.ToBitmap();
                }
                using (Icon icon = new Icon(Privano.Neo.Properties.Resources.TB7, iconSize, iconSize))
                {
                    executeToolStripButton.Image = icon.ToBitmap();
                }
                using (Icon icon = new Icon(Privano.Neo.Properties.Resources.TB13, iconSize, iconSize))
                {
                    orderByDateToolStripButton.Image = icon.ToBitmap();
                }
                using (Icon icon = new Icon(Privano.Neo.Properties.Resources.TB14, iconSize, iconSize))
                {
                    orderByExecuteToolStripButton.Image = icon.ToBitmap();
                }
                using (Icon icon = new Icon(Privano.Neo.Properties.Resources.TB18, iconSize, iconSize))
                {
                    scheduleListToolStripButton.Image = icon.ToBitmap();
                }
                using (Icon icon = new Icon(Privano.Neo.Properties.Resources.TB8, iconSize, iconSize))
                {
                    settingsToolStripButton.Image = icon.ToBitmap();
                }
                using (Icon icon = new Icon(Privano.Neo.Properties.Resources.TB19, iconSize, iconSize))
                {
                    filterOnToolStripButton.Image = icon.ToBitmap();
                }
                using (Icon icon = new Icon(Privano.Neo.Properties.Resources.TB20, iconSize, iconSize))
                {
                    filterOffToolStripButton.Image = icon.ToBitmap();
                }
                using (Icon icon = new Icon(Privano.Neo.Properties.Resources.TB6, iconSize, iconSize))
                {
                    filterToolStripButton.Image = icon.ToBitmap();
                }
                using (Icon icon = new Icon(Privano.Neo.Properties.Resources.TB15, iconSize, iconSize))
                {
                    prevToolStripButton.Image = icon.ToBitmap();
                }
                using (Icon icon = new Icon(Privano.Neo.Properties.Resources.TB16, iconSize, iconSize))
                {
                    nextToolStripButton.Image = icon.ToBitmap();
                }
                using (Icon icon = new Icon(Privano.Neo.Properties.Resources.TB12, iconSize, iconSize))
                {
                    helpToolStripButton.Image = icon.ToBitmap();
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// 共通クラスのログを解放します。
        /// </summary>
        private void setNullCommonLogs()
        {
            try
            {
                // Drops the form's references to the three log collections held by the common
                // object. Unlike the other methods here, this one writes no begin-debug entry.
                if (_NeoCommon.Logs != null)
                {
                    _NeoCommon.Logs = null;
                }
                if (_NeoCommon.SelectedLogs != null)
                {
                    _NeoCommon.SelectedLogs = null;
                }
                if (_NeoCommon.TopLogs != null)
                {
                    _NeoCommon.TopLogs = null;
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// ボックス受信設定を表示します。
        /// </summary>
        /// <param name="mode">モード</param>
        /// <param name="user">ユーザ</param>
        private bool showBoxReceiveSettings(string mode, string user)
        {
            Logging.DebugBegan();

            // Stays false unless the dialog returns OK without an I/O error, so callers can tell
            // whether anything changed.
            bool isEditDone = false;

            try
            {
                Cursor = Cursors.WaitCursor;
                // `IsProcessing` stays true for the whole time the dialog is open, and the finally
                // block clears it even when an exception is logged.
                _NeoCommon.IsProcessing = true;

                frmFileBoxReceive box = new frmFileBoxReceive();
                box.StartPosition = FormStartPosition.CenterParent;
                box.User = user;
                // The dialog is opened on the fixed file name "BoxReceive" for the given user;
                // `mode` decides how the dialog behaves.
                box.File = "BoxReceive";
                box.Mode = mode;
                // An OK result with an I/O error counts as no edit, so the trees are not repainted
                // from a failed save.
                if (box.ShowDialog(this) == DialogResult.OK && box.IsIOError is false)
                {
                    Cursor = Cursors.WaitCursor;

                    // The flow tree is repainted before `readSettings`, while the user tree is
                    // repainted after `readSettings`, using the `_DsUser` and `_DsFile` values set
                    // at that point.
                    neoTreeAfp.RePaint(this);
                    readSettings();

                    neoTreeUser.DstUser = _DsUser;
                    neoTreeUser.DstFile = _DsFile;
                    // The user tree is pointed at the user and file the dialog ended on, so the
                    // edited entry is the one shown after the repaint.
                    neoTreeUser.NeoUser = box.User;
                    neoTreeUser.NeoFile = box.File;
                    neoTreeUser.RePaint(this);

                    this.neoTreeUser.Focus();
                    isEditDone = true;
                }
                box.Dispose();
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
            finally
            {
                _NeoCommon.IsProcessing = false;
                Cursor = Cursors.Default;
            }

            return isEditDone;
        }

        /// <summary>
        /// 動作履歴ペインを表示します。
        /// </summary>
        /// <param name="hiddenLogIDs">非表示とするログＩＤと時刻のリスト</param>
        /// <param name="isHiddenLogID">非表示する場合はtrue、表示とする場合はfalseを指定します。</param>
        private void showDgvOperation(ArrayList hiddenLogIDs, bool isHiddenLogID)
        {
            Logging.DebugBegan();

            // The out-of-memory flag is reset on each rebuild, so it reflects only the latest
            // attempt.
            _IsOutOfMemory = false;

            try
            {
                string selectedOutputLogDate = string.Empty;
                string selectedLogID = string.Empty;
                bool isSetFocus = false;

                System.Drawing.Color colRetryOk = ColorTranslator.FromHtml("0x" + _ColorRetryOk);
                System.Drawing.Color colRetryNg = ColorTranslator.FromHtml("0x" + _ColorRetryNg);
                System.Drawing.Color colSelectRow = ColorTranslator.FromHtml("0x" + _ColorSelectRow);

                // The selected row's timestamp and log ID are saved before the rows are cleared.
                // Without this, the selection would be lost on every refresh.
                if (dgvOperation != null && dgvOperation.SelectedRows.Count > 0)
                {
                    selectedOutputLogDate = dgvOperation.SelectedRows[0].Cells["LogDateTime"].Value.ToString();
                    selectedLogID = dgvOperation.SelectedRows[0].Cells["LogID"].Value.ToString();
                    isSetFocus = true;
                }
                dgvOperation.Invalidate();
                Utilitiy.InitializeSortGlyph(dgvOperation);

                int nRow = 0;
                // Setting `RowCount` to zero empties the grid before the rows are added back from
                // `TopLogs`.
                dgvOperation.RowCount = nRow;

                string starter = string.Empty;
                string flow = string.Empty;
                // Each XElement in `TopLogs` becomes one grid row in enumeration order, and `nRow`
                // tracks the index of the row just added.
                foreach (XElement log in _NeoCommon.TopLogs)
                {
                    dgvOperation.Rows.Add();

                    starter = (string)log.Element("Starter");
                    flow = (string)log.Element("Flow");
                    bool isExecutedText = false;
                    // A Status of Success, Failure or Cancel marks an execution log; anything else
                    // is treated as an operation log. Each log is expected to carry a Status
                    // element: a missing one gives null here, and the exception ends the rebuild
                    // through the generic catch.
                    if (((string)log.Element("Status")).Equals("Success") == true ||
                        ((string)log.Element("Status")).Equals("Failure") == true ||
                        ((string)log.Element("Status")).Equals("Cancel") == true)
                    {
                        isExecutedText = true;
                    }

                    dgvOperation["ScheduleDateTime", nRow].Value = (string)log.Element("ScheduleDateTime");
                    dgvOperation["LogDateTime", nRow].Value = (string)log.Element("LogDateTime");
                    // Execution logs and operation logs get their status display from different
                    // builders. The raw status string is kept separately in the StatusValue
                    // column.
                    dgvOperation["Status", nRow].Value = isExecutedText == true ? createExecuteLogStatus((string)log.Element("Status")) : CreateOperationLogStatus((string)log.Element("Status"));
                    dgvOperation["LogID", nRow].Value = (string)log.Element("LogID");
                    dgvOperation["Starter", nRow].Value = CreateStarter(starter);
                    dgvOperation["Message", nRow].Value = replaceMessage((string)log.Element("Message"));
                    dgvOperation["RelationID", nRow].Value = (string)log.Element("RelationID");
                    // Only execution logs get a re-execute value. It is built from the ReExecute
                    // element and whether the element has any attributes.
                    dgvOperation["ReExecute", nRow].Value = isExecutedText == true ? createReExecute((string)log.Element("ReExecute"), log.HasAttributes) : string.Empty;
                    dgvOperation["StatusValue", nRow].Value = (string)log.Element("Status");

                    dgvOperation["Guidance", nRow].Value = (string)log.Element("Guidance");
                    // Extend1, Extend2 and Transaction are shown only for execution logs;
                    // operation logs get empty strings even if the elements exist.
                    dgvOperation["Extend1", nRow].Value = isExecutedText == true ? (string)log.Element("Extend1") : string.Empty;
                    dgvOperation["Extend2", nRow].Value = isExecutedText == true ? (string)log.Element("Extend2") : string.Empty;
                    dgvOperation["Transaction", nRow].Value = isExecutedText == true ? (string)log.Element("Transaction") : string.Empty;

                    // The raw starter is kept in StarterValue next to the display form from
                    // `CreateStarter`, so code can read either one.
                    dgvOperation["StarterValue", nRow].Value = starter;

                    dgvOperation["Protocol", nRow].Value = Common.GetProtocolName((string)log.Element("Protocol"));
                    dgvOperation["User", nRow].Value = (string)log.Element("User");
                    dgvOperation["SendOrReceive", nRow].Value = Common.GetSendOrReceive((string)log.Element("SendOrReceive"));
                    dgvOperation["File", nRow].Value = (string)log.Element("File");
                    dgvOperation["Flow", nRow].Value = flow;

                    if (isExecutedText == true)
                    {
                        string status = (string)log.Element("Status");
                        // Success clears the row color back to `Color.Empty`, so the grid's
                        // default and alternating colors show through.
                        if (status == "Success")
                        {
                            dgvOperation.Rows[nRow].DefaultCellStyle.BackColor = Color.Empty;
                        }
                        else
                        {
                            // 再実行（自動・または待合せ可）はオレンジ
                            // 再実行不可は赤
                            if ("true".Equals(log.Element("ReExecute").Value.ToLower()))
                            {
                                dgvOperation.Rows[nRow].DefaultCellStyle.BackColor = colRetryOk;
                            }
                            else if ("false".Equals(log.Element("ReExecute").Value.ToLower()))
                            {
                                dgvOperation.Rows[nRow].DefaultCellStyle.BackColor = colRetryNg;
                            }
                        }
                    }

                    // The selection color is set per row, since a row-level style would otherwise
                    // take over from the grid's selection color.
                    dgvOperation.Rows[nRow].DefaultCellStyle.SelectionBackColor = colSelectRow;

                    nRow++;
                }

                if (nRow > 0)
                {
                    // `nRow` is now the row count, so it is decremented to the last index before
                    // scrolling. With 5 logs it becomes 4, and the grid scrolls so the newest row
                    // at the bottom is visible.
                    nRow--;
                    dgvOperation.FirstDisplayedScrollingRowIndex = nRow;
                }
                enablePrevAndNext();

                // The saved row is restored only if one was selected before and the grid is not
                // empty. Otherwise no row is chosen here.
                if (isSetFocus == true && dgvOperation.Rows.Count > 0)
                {
                    dgvOperation.CurrentCell = null;
                    setFocusOperationLogPane(selectedOutputLogDate, selectedLogID);
                }

                dgvOperation.Refresh();

                if (_IsFirstDisplayOperationPane == false)
                {
                    // 初めて表示する場合は操作者の利便性を考慮してカラム幅を自動調整する。
                    adjustOperationLogPaneColumnWidth(true);
                    _IsFirstDisplayOperationPane = true;
                }
                else
                {
                    // 2回目以降は概ね表示できる状態（カラム）になっているため、最小化状態から復元して時だけは自動調整する。
                    // そうでないときは、操作者の任意設定を優先する。
                    adjustOperationLogPaneColumnWidth(false);
                }
            }
            catch (OutOfMemoryException)
            {
                // Callers can check `_IsOutOfMemory` after this method to see that the grid was
                // not fully built.
                _IsOutOfMemory = true;

                // Message ID "10000037" selects the warning text and guidance that `_NeoCommon`
                // returns for display.
                _NeoCommon.MessageID = "10000037";
                Common.ShowMessageWarn(_NeoCommon.GetFixedMessage() + Environment.NewLine +
                                       _NeoCommon.GetGuidance(), this.Text);
                Cursor = Cursors.Default;
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }

        /// <summary>
        /// ファイル監視設定を表示します。
        /// </summary>
        /// <param name="mode">モード</param>
        /// <param name="protocol">プロトコル</param>
        /// <param name="userName">ユーザ名</param>
        /// <param name="fileName">ファイル名</param>
        /// <param name="flowName">フロー名</param>
        /// <param name="flowType">フロー種別</param>
        /// <param name="fileMonitorName">ファイル監視名</param>
        private bool showFileMonitorSettings(string mode, string protocol, string userName, string fileName,
            string flowName, Common.FlowType flowType, string fileMonitorName)
        {
            Logging.DebugBegan();

            bool isEditDone = false;

            try
            {
                Cursor = Cursors.WaitCursor;
                _NeoCommon.IsProcessing = true;
                frmFileMonitorSettings settings = new frmFileMonitorSettings(mode, protocol, userName, fileName, flowName,
                                                                             flowType, fileMonitorName);
                settings.StartPosition = FormStartPosition.CenterParent;
                if (settings.ShowDialog() == DialogResult.OK)
                {
                    Cursor = Cursors.WaitCursor;
                    neoTreeAfp.NeoUser = settings.User;
                    neoTreeAfp.NeoFlow = settings.Flow;
                    neoTreeAfp.NeoSchedule = string.Empty;
                    neoTreeAfp.NeoFileMonitor = settings.FileMonitor;
                    neoTreeAfp.RePaint(this);

                    this.neoTreeAfp.Focus();
                    isEditDone = true;
                }
                settings.Dispose();
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
            finally
            {
                _NeoCommon.IsProcessing = false;
                Cursor = Cursors.Default;
            }
            return isEditDone;
        }

        /// <summary>
        /// フィルタ　ダイアログを表示します。
        /// </summary>
        private void showFilter()
        {
            Logging.DebugBegan();

            // The wait cursor covers the whole setup, and it is reset at the end without a finally
            // block.
            Cursor = Cursors.WaitCursor;

            ChangedIsAuto(_IsAutoUpdate);

            // The window state is stored as an int in `_FormWindowState` before the filter is
            // opened.
            _FormWindowState = (int)WindowState;

            // The first call creates the filter, and later calls reuse it only while it is still
            // visible. Each new instance gets the close handler, owner and start position again.
            if (_Filter is null)
            {
                _Filter = new frmFilter();
                _Filter.FormClosed += new FormClosedEventHandler(frmFilter_FormClosed);
                _Filter.Owner = this;
                _Filter.StartPosition = FormStartPosition.CenterParent;
            }
            else
            {
                // ダイアログを閉じる際（timer.Disposeしたとき）にデッドロックが発生する事象の対策として
                // 一旦破棄して、再度インスタンスを生成するように暫定対応する
                // こうすることによりデッドロックは発生しない
                if (_Filter.Visible is false)
                {
                    _Filter = new frmFilter();
                    _Filter.FormClosed += new FormClosedEventHandler(frmFilter_FormClosed);
                    _Filter.Owner = this;
                    _Filter.StartPosition = FormStartPosition.CenterParent;
                }
            }

            // Every filter, date-range, color and display setting is copied into the dialog each
            // time. An already-visible filter is therefore overwritten with the form's current
            // values.
            _Filter.DisplayCount = _DisplayCount;
            _Filter.IsAutoUpdate = _IsAutoUpdate;

            _Filter.BeginDateTime = _BeginDateTime;
            _Filter.BeginDate = _BeginDate;
            _Filter.BeginTime = _BeginTime;
            _Filter.EndDateTime = _EndDateTime;
            _Filter.EndDate = _EndDate;
            _Filter.EndTime = _EndTime;

            _Filter.LogShowSelect = _LogShowSelect;
            _Filter.ExecuteSuccess = _ExecuteSuccess;
            _Filter.ExecuteFailure = _ExecuteFailure;
            _Filter.ExecuteCancel = _ExecuteCancel;
            _Filter.OperationInfo = _OperationInfo;
            _Filter.OperationWarn = _OperationWarn;
            _Filter.OperationError = _OperationError;
            _Filter.OperationFatal = _OperationFatal;

            _Filter.IsHiddenLogID = _IsHiddenLogID;
            _Filter.HiddenLogIDs = _HiddenLogIDs;

            _Filter.ColorLogOddLine = _ColorLogOddLine;
            _Filter.ColorLogEvenLine = _ColorLogEvenLine;
            _Filter.ColorRetryOk = _ColorRetryOk;
            _Filter.ColorRetryNg = _ColorRetryNg;
            _Filter.ColorSelectRow = _ColorSelectRow;

            _Filter.OperationDate = _OperationDate;
            _Filter.LogStragePeriod = _LogStoragePeriod;

            _Filter.IsApply = _IsApply;

            // The filter button and the matching menu item are disabled while the dialog is open,
            // which keeps a second filter from being requested through them.
            filterToolStripButton.Enabled = false;
            visibleFilterCustomizeToolStripMenuItem.Enabled = false;



            // `Manual` replaces the earlier `CenterParent`, so the saved FilterLocationX and
            // FilterLocationY settings place the dialog. The resource minimums are passed as the
            // lower bounds.
            _Filter.StartPosition = FormStartPosition.Manual;
            Utilitiy.SetDesktopLocation(
                _Filter,
                Common.TryParseInt(Common.GetSystemSettings("FilterLocationX")),
                Common.TryParseInt(Common.GetSystemSettings("FilterLocationY")),
                Common.TryParseInt(Resources.Statements.MinDesktopLocationX),
                Common.TryParseInt(Resources.Statements.MinDesktopLocationY));


            // The filter is raised to the top just for `Show` and then released, so it appears in
            // front without staying above other windows. `Show` is modeless, so this method
            // returns while the filter is still open.
            _Filter.TopMost = true;
            _Filter.Show();

            _Filter.TopMost = false;

            Cursor = Cursors.Default;
        }

        /// <summary>
        /// フロー設定を表示します。
        /// </summary>
        /// <param name="mode">モード</param>
        /// <param name="protocol">プロトコル</param>
        /// <param name="user">ユーザ</param>
        /// <param name="flow">フロー名</param>
        private bool showFlowSettings(string mode, string protocol, string user, string flow)
        {
            Logging.DebugBegan();

            bool isEditDone = false;

            try
            {
                Cursor = Cursors.WaitCursor;
                // Same busy pattern as the box-receive dialog: the flag and cursor are restored in
                // finally whatever happens.
                _NeoCommon.IsProcessing = true;

                // The `user` parameter is not passed to the dialog; only `mode`, `protocol` and
                // `flow` are.
                frmSettings settings = new frmSettings(mode, protocol, flow);
                settings.StartPosition = FormStartPosition.CenterParent;
                if (settings.ShowDialog() == DialogResult.OK)
                {
                    Cursor = Cursors.WaitCursor;
                    if (mode.Equals("New"))
                    {
                        // 新規登録の場合は登録した項目の送受信履歴（集約データ）を削除する。
                        // 送受信履歴を削除することで、登録した項目に対して不整合な送受信詳細の情報が画面に残ることを防ぐ。
                        using (ResultStatus resultStatus = new ResultStatus())
                        {
                            resultStatus.Delete(settings.EditedName);

                            // ボックスユーザの受信フローが1件だけの場合は、ユーザのボックス受信の送受信履歴も削除する。
                            if (Privano.Neo.Afp.Biz.BusinessLogics.FlowCount(settings.EditedUser, Privano.Neo.Afp.Biz.BusinessLogics.FlowType.Box, _DsFile) is 1)
                            {
                                resultStatus.Delete(settings.EditedUser, "box");
                            }
                        }
                    }

                    // The static helper is reloaded, then `readSettings` runs, and only after that
                    // are `_DsUser` and `_DsFile` handed to the user tree for repaint.
                    Privano.Neo.Afp.Biz.StaticHelper.Reload();
                    readSettings();
                    neoTreeUser.DstUser = _DsUser;
                    neoTreeUser.DstFile = _DsFile;
                    neoTreeUser.RePaint(this);

                    // The flow tree is pointed at the user, flow and protocol the dialog saved.
                    // Schedule and file monitor are cleared, so the flow itself is what the
                    // repaint targets.
                    neoTreeAfp.NeoUser = settings.EditedUser;
                    neoTreeAfp.NeoFlow = settings.EditedName;
                    neoTreeAfp.NeoProtocol = settings.EditedProtocol;
                    neoTreeAfp.NeoSchedule = string.Empty;
                    neoTreeAfp.NeoFileMonitor = string.Empty;
                    neoTreeAfp.RePaint(this);

                    this.neoTreeAfp.Focus();
                    isEditDone = true;
                }
                settings.Dispose();
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
            finally
            {
                _NeoCommon.IsProcessing = false;
                Cursor = Cursors.Default;
            }

            return isEditDone;
        }

        /// <summary>
        /// ヘルプを表示します。
        /// </summary>
        private void showHelp()
        {
            Logging.DebugBegan();
            // Opens the CHM set by `setHelp` at its default topic. If `setHelp` has not run yet,
            // `HelpNamespace` has not been given a path by this code.
            Help.ShowHelp(this, helpProvider.HelpNamespace, HelpNavigator.Topic);
        }

        /// <summary>
        /// ログ詳細ダイアログを表示します。
        /// </summary>
        /// <param name="logDateTime">ログ日時</param>
        /// <param name="status">ステータス</param>
        /// <param name="id">ログＩＤ</param>
        /// <param name="message">概要メッセージ</param>
        /// <param name="guidance">ガイダンスメッセージ</param>
        public void ShowLogDetail(string logDateTime, string status, string id, string message, string guidance)
        {
            Logging.DebugBegan();

            // The dialog opens only while some operation-log row is selected. The values shown
            // come from the parameters, not from that row.
            if (dgvOperation.SelectedRows.Count < 1) { return; }

            // The detail form is created with all fields in an object initializer, and the `using`
            // disposes it after the modal dialog closes.
            using (frmLogDetail frm = new frmLogDetail()
            {
                StartPosition = FormStartPosition.CenterParent,
                LogDateTime = logDateTime,
                LogStatus = status,
                StatusIcon = GetStatusIcon(status),
                LogID = id,
                LogMessage = message,
                LogGuidance = guidance
            })
            {
                frm.ShowDialog();
            }
        }
    }
}
