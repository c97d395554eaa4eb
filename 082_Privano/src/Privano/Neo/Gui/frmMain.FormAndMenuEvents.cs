/*
 * Handles the main window's lifecycle events and routes its menus, toolbar and grid clicks to
 * shared helpers. Load shows a splash form, advances its progress text between setup steps, and
 * builds the window's state from the stored system settings: license, tree view, log pane,
 * schedule and file maintenance panes, window bounds and the WCF service. Shown restores the
 * splitter positions, logs the start, closes the splash and clears the _IsLoad flag set during
 * Load. FormClosing saves window geometry and view choices, and FormClosed stops the service and
 * disposes the logger, datasets and file watchers. Most menu items and toolbar buttons call the
 * same helper methods.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using System.Windows.Forms;
using System.IO;
using System.Xml.Linq;
using System.ServiceModel;
using System.ServiceModel.Description;
using System.Diagnostics;
using static Privano.Neo.Common;
using Privano.Neo.Support;
using Privano.Neo.UI;
using Privano.Neo.Gui.Resources;

namespace Privano.Neo.Gui
{
    public partial class frmMain : Form
    {
        private void frmMain_Load(object sender, EventArgs e)
        {
            // Builds the form's state in a fixed order while a splash form reports progress.
            // Settings must be read first, because the later steps depend on the fields they fill
            // (tree pattern, sort mode, window bounds, storage period).
            Logging.DebugBegan();
            // The wait cursor stays until the end of Load. Setting the form's Cursor also fires
            // frmMain_CursorChanged, which copies it to the three grids.
            this.Cursor = Cursors.WaitCursor;

            /// システム設定情報取得
            getSystemSettings();
            _AssemblyCopyright = assemblyCopyright;
            _AssemblyProduct = assemblyProduct;
            
            /// スプラッシュ
            _Splash = new frmSplash();
            _Splash.AssemblyCopyright = _AssemblyCopyright;
            _Splash.VersionNumber = _VersionNumber;
            _Splash.Show();
            _Splash.Refresh();

            _Splash.ProgressMsg = Splash.StatusSystemSettings;
            // Each DoEvents plus a 10 ms sleep lets the splash repaint its new ProgressMsg before
            // the next, possibly slow, step blocks the UI thread.
            Application.DoEvents();
            System.Threading.Thread.Sleep(10);

            /// コンソールにエントリを追加
            _Splash.ProgressMsg = Splash.StatusConsoleIME;
            Application.DoEvents();
            System.Threading.Thread.Sleep(10);

            // _IsLoad stays true until frmMain_Shown finishes, so code that checks it can tell
            // that startup is still in progress.
            _IsLoad = true;
            this.ShowInTaskbar = true;
            conimeExecute();

            /// ツールバーのアイコン取得
            setToolBarIcon();

            _Splash.ProgressMsg = Splash.StatusLicense;
            Application.DoEvents();
            System.Threading.Thread.Sleep(10);
            // The root path and window title are set before getLicense runs.
            _NeoRoot = Common.GetNeoRoot();
            this.Text = _AppName;
            getLicense();

            _Splash.ProgressMsg = Splash.StatusAutoRefresh;
            Application.DoEvents();
            System.Threading.Thread.Sleep(10);
            checkToolBar();
            // This early tab choice follows the stored tree pattern ("host" gives tab 0). The same
            // choice is made again after the tree is loaded, and then the matching tree also gets
            // focus.
            tabTree.SelectedIndex = (_TreeViewPattern.Equals("host")) ? 0 : 1;
            _DisplayCount = 50;
            // The log pane sort mode is kept in one flag, the Checked state of the date sort item.
            // The value "date" checks it, and any other stored value means execution order.
            visibleSortOrderDateDToolStripMenuItem.Checked = (_LogPaneSort.Equals("date")) ? true : false;

            // Each fixed-message lookup is done by setting MessageID and then calling
            // GetFixedMessage, so the two calls must stay paired. The two results become header
            // texts read by checkedSortOrder below.
            _NeoCommon.MessageID = "10000029";
            _ColumnHeaderLogDate = _NeoCommon.GetFixedMessage();
            _NeoCommon.MessageID = "10000030";
            _ColumnHeaderExecute = _NeoCommon.GetFixedMessage();
            // true marks this call as the initial one. The menu and toolbar sort handlers pass
            // false.
            checkedSortOrder(true);

            /// 検索開始日時、検索終了日時初期値セット
            _BeginDate = _OperationDate.AddDays(-1 * _LogStoragePeriod);
            _BeginTime = "0:00:00.000";
            _BeginDateTime = String.Format("{0}", _BeginDate.ToString("yyyy/MM/dd")) + " " + _BeginTime;
            _EndDate = System.DateTime.Now;
            _EndTime = "23:59:59.999";
            _EndDateTime = String.Format("{0}", _EndDate.ToString("yyyy/MM/dd")) + " " + _EndTime;

            // A DataGridViewImageColumn draws a placeholder image for null cells by default.
            // Setting NullValue to null leaves those cells blank instead.
            SetDefaultCellColor();

            ((DataGridViewImageColumn)dgvOperation.Columns["Starter"]).DefaultCellStyle.NullValue = null;

            // Applies the stored auto-update choice before the schedule and file panes are set up.
            ChangedIsAuto(_IsAutoUpdate);

            // スケジュールペイン設定
            _Splash.ProgressMsg = Splash.StatusSchedulePane;
            Application.DoEvents();
            System.Threading.Thread.Sleep(10);

            // With automatic column generation off, the grid shows only the columns defined in the
            // designer, whatever extra fields its data source has.
            dgvScheduleList.AutoGenerateColumns = false;
            ((DataGridViewImageColumn)dgvScheduleList.Columns["nsStatus"]).DefaultCellStyle.NullValue = null;
            ((DataGridViewImageColumn)dgvScheduleList.Columns["nsExecuteResult"]).DefaultCellStyle.NullValue = null;

            // 次回実行スケジュールリストの作成、ペインから監視用XMLファイルの監視
            _NeoScheduleWatch.CreateScheduleNextList();
            nextScheduleListWatch();

            // 次回実行スケジュールのペインに表示
            RepaintNextSchedulePane();
            
            // 次回実行スケジュールのペインの列幅調整
            adjustNextSchedulePaneColumnWidth(true);

            // ファイル保守ペイン設定
            _Splash.ProgressMsg = Splash.StatusFileMaintenancePane;
            Application.DoEvents();
            System.Threading.Thread.Sleep(10);
            // The file maintenance pane follows the same pattern: fixed columns, then the file
            // watch, then painting, then the initial column widths.
            dgvMaintenanse.AutoGenerateColumns = false;

            receiveInformationFileWatch();
            RepaintFileMaintenancePane();
            adjustFileMaintenancePaneColumnWidth(true);

            _Splash.ProgressMsg = Splash.StatusSettingsData;
            Application.DoEvents();
            System.Threading.Thread.Sleep(10);

            // The trees are loaded before the window bounds are applied and before a tree is
            // focused below.
            loadTreeView();

            _Splash.ProgressMsg = Splash.StatusSetDesktopBounds;
            Application.DoEvents();
            System.Threading.Thread.Sleep(10);
            // Restores the saved location and size, using the Statements minimums as lower bounds.
            // These are the same minimums that frmMain_FormClosing saves when the window is
            // minimized.
            Utilitiy.SetDesktopBounds(this, _DesktopLocationX, _DesktopLocationY, _FormSizeWidth, _FormSizeHeight,
                                              Common.TryParseInt(Statements.MinDesktopLocationX),
                                              Common.TryParseInt(Statements.MinDesktopLocationY),
                                              Common.TryParseInt(Statements.MinFormSizeWidth),
                                              Common.TryParseInt(Statements.MinFormSizeHeight));
            // Only Maximized is restored. A stored Minimized or any other value opens the window
            // Normal.
            if (_FormWindowState == (int)FormWindowState.Maximized)
            {
                WindowState = FormWindowState.Maximized;
            }
            else
            {
                WindowState = FormWindowState.Normal;
            }

            _Splash.ProgressMsg = Splash.StatusTreeView;
            Application.DoEvents();
            System.Threading.Thread.Sleep(10);
            // Selecting the tab again after loadTreeView makes sure the visible tree is the one
            // that gets keyboard focus: the user tree for "host", the flow tree otherwise.
            if (_TreeViewPattern.Equals("host")) 
            {
                tabTree.SelectedIndex = 0;
                neoTreeUser.Focus();
            }
            else 
            {
                tabTree.SelectedIndex = 1;
                neoTreeAfp.Focus();
            }

            _Splash.ProgressMsg = Splash.StatusWcfService;            
            Application.DoEvents();
            System.Threading.Thread.Sleep(10);
            // The WCF service starts as the last setup step. frmMain_FormClosed stops it with
            // wcfEnd.
            wcfStart();

            this.Activate();
            // Switching TopMost on and then off brings the window in front of other windows
            // without keeping it on top.
            this.TopMost = true;
            this.Cursor = Cursors.Default;
            this.TopMost = false;

            Logging.DebugFinishing();
        }

        private void frmMain_Shown(object sender, EventArgs e)
        {
            // Runs once the window is first displayed. The splitters need real control sizes,
            // which exist only then, and the splash is closed here rather than in Load.
            Logging.DebugBegan();
            try
            {
                // Each FixedPanel is set after its distance, so when the window is resized the
                // restored panel keeps its size and the other panel absorbs the change. For the
                // schedule split, the second panel is the one held.
                setSplitterDistance(mainSplit, _TreeSizeWidth);
                mainSplit.FixedPanel = FixedPanel.Panel1;
                setSplitterDistance(operationPaneSplit, _OperationLogPaneSizeHeight);
                operationPaneSplit.FixedPanel = FixedPanel.Panel1;
                setSplitterDistance(schedulePaneSplit, _SchedulePaneSizeHeight);
                schedulePaneSplit.FixedPanel = FixedPanel.Panel2;

                _Splash.ProgressMsg = Splash.StatusRolling;
                Application.DoEvents();
                System.Threading.Thread.Sleep(10);
                // The startup is recorded as an Info entry under operation ID "10000011", with the
                // Windows user name and the process's session ID as arguments. OperationID and
                // OperationStatus must be set before OperationAppend.
                int winSession = Process.GetCurrentProcess().SessionId;
                _NeoLogger.OperationID = "10000011";
                _NeoLogger.OperationStatus = Logging.OperationStatusType.Info;
                _NeoLogger.OperationAppend(Environment.UserName, winSession.ToString());

                // The splash is closed and disposed after its last progress message. The DoEvents
                // call lets the screen repaint the area it covered.
                _Splash.Close();
                _Splash.Dispose();
                Application.DoEvents();

                // dgvOperationを最終行に表示する。
                if (dgvOperation.Rows.Count > 0)
                {
                    dgvOperation.FirstDisplayedScrollingRowIndex = dgvOperation.Rows.Count - 1;
                }
                // Startup ends here. If an exception is thrown above, it is only logged and
                // _IsLoad stays true.
                _IsLoad = false;
            }
            catch (Exception ex) { Logging.DebugException(ex); }
        }

        private void frmMain_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Gathers the window geometry and view choices into key/value pairs and saves them in
            // a single SetSetting call. The key strings are used exactly as written. Changing one
            // changes the name under which the value is stored.
            Logging.DebugBegan();
            Dictionary<string, string> dicSetting = new Dictionary<string, string>();

            _FormWindowState = (int)WindowState;
            dicSetting.Add("FormWindowState", _FormWindowState.ToString());

            // A minimized window's location and size do not describe its normal layout. In that
            // case every geometry value is replaced by the Statements minimums, which Load's
            // SetDesktopBounds also accepts.
            if (_FormWindowState == (int)FormWindowState.Minimized)
            {
                _DesktopLocationX = Common.TryParseInt(Statements.MinDesktopLocationX);
                _DesktopLocationY = Common.TryParseInt(Statements.MinDesktopLocationY);
                _FormSizeWidth = Common.TryParseInt(Statements.MinFormSizeWidth);
                _FormSizeHeight = Common.TryParseInt(Statements.MinFormSizeHeight);
                _TreeSizeWidth = Common.TryParseInt(Statements.MinTreeSizeWidth);
                _OperationLogPaneSizeHeight = Common.TryParseInt(Statements.MinOperationLogPaneHeight);
                _SchedulePaneSizeHeight = Common.TryParseInt(Statements.MinSchedulePaneHeight);
            }
            else
            {
                _DesktopLocationX = DesktopLocation.X;
                _DesktopLocationY = DesktopLocation.Y;
                _FormSizeWidth = this.Width;
                _FormSizeHeight = this.Height;
                _TreeSizeWidth = mainSplit.SplitterDistance;
                _OperationLogPaneSizeHeight = operationPaneSplit.SplitterDistance;
                _SchedulePaneSizeHeight = schedulePaneSplit.SplitterDistance;

                // A normal or maximized window saves its live size and splitter positions, with
                // width and height raised to at least the configured minimums. Location and
                // splitter values are not clamped.
                if (_FormSizeWidth < Common.TryParseInt(Statements.MinFormSizeWidth))
                {
                    _FormSizeWidth = Common.TryParseInt(Statements.MinFormSizeWidth);
                }
                if (_FormSizeHeight < Common.TryParseInt(Statements.MinFormSizeHeight))
                {
                    _FormSizeHeight = Common.TryParseInt(Statements.MinFormSizeHeight);
                }
            }

            dicSetting.Add("DesktopLocationX", Common.TryParseString(_DesktopLocationX));
            dicSetting.Add("DesktopLocationY", Common.TryParseString(_DesktopLocationY));
            dicSetting.Add("FormSizeWidth", Common.TryParseString(_FormSizeWidth));
            dicSetting.Add("FormSizeHeight", Common.TryParseString(_FormSizeHeight));
            dicSetting.Add("TreeSizeWidth", Common.TryParseString(_TreeSizeWidth));

            // _TreeViewPattern is saved as the value read at startup. No handler in this file
            // changes it.
            dicSetting.Add("TreeViewPattern", _TreeViewPattern);
            dicSetting.Add("OperationLogPainSizeHeight", Common.TryParseString(_OperationLogPaneSizeHeight));
            dicSetting.Add("SchedulePainSizeHeight", Common.TryParseString(_SchedulePaneSizeHeight));
            dicSetting.Add("IsShowToolBar", Common.TryParseString(_IsShowToolBar));
            dicSetting.Add("LogPainSort", _LogPaneSort);

            // The two message IDs are passed on to SetSetting together with the common helper and
            // the logger.
            Utilitiy.SetSetting(_NeoCommon, _NeoLogger, dicSetting, "10000038", "10000039");

            Logging.DebugFinishing();
        }

        private void frmMain_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Stops the WCF service first, then releases the remaining resources. Each one is
            // null-checked, so a partly failed startup does not throw here.
            Logging.DebugBegan();
            wcfEnd();

            if (_NeoLogger != null)
            {
                _NeoLogger.Dispose();
            }
            if (_DsUser != null)
            {
                _DsUser.Dispose();
            }
            if (_DsFile != null)
            {
                _DsFile.Dispose();
            }

            if (_LogWatcher != null)
            {
                // Raising of events is switched off before Dispose, so no change notification
                // reaches a handler while the watcher is being torn down. The field is then nulled
                // so later code sees the watcher as gone.
                _LogWatcher.EnableRaisingEvents = false;
                _LogWatcher.Dispose();
                _LogWatcher = null;
            }

            if (_ScheduleWatcher != null)
            {
                _ScheduleWatcher.EnableRaisingEvents = false;
                _ScheduleWatcher.Dispose();
                _ScheduleWatcher = null;
            }

            if (_ReceiveInfoWatcher != null)
            {
                _ReceiveInfoWatcher.EnableRaisingEvents = false;
                _ReceiveInfoWatcher.Dispose();
                _ReceiveInfoWatcher = null;
            }

            // The schedule watch, the file monitor watch and the _FMEntity object are only dropped
            // by nulling their fields. Nothing is disposed for them here.
            if (_NeoScheduleWatch != null)
            {
                _NeoScheduleWatch = null;
            }
            if (_NeoFileMonitorWatch != null)
            {
                _NeoFileMonitorWatch = null;
            }
            if (_FMEntity != null)
            {
                _FMEntity = null;
            }
        }

        #region Form関連メソッド

        private void frmMain_CursorChanged(object sender, EventArgs e)
        {
            // A DataGridView keeps its own cursor. Copying the form's cursor to the three grids
            // makes the wait cursor show over them too.
            Logging.DebugBegan();
            dgvOperation.Cursor = this.Cursor;
            dgvScheduleList.Cursor = this.Cursor;
            dgvMaintenanse.Cursor = this.Cursor;
        }

        private void frmFilter_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Runs when the filter dialog closes. It enables the filter toolbar button and the
            // customize menu item again, brings the main form to the front with the TopMost
            // toggle, and restores the normal cursor.
            filterToolStripButton.Enabled = true;
            visibleFilterCustomizeToolStripMenuItem.Enabled = true;
            this.TopMost = true;
            this.TopMost = false;
            this.Cursor = Cursors.Default;
        }
        #endregion

        #region メニュー内での各メソッド

        private void newUserJXClentJToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Each New menu item calls fileNew with the IconType of the item to create. The
            // toolbar handlers further down make the same calls, so the two sets should be changed
            // together.
            fileNew(Common.IconType.NeoUser);
        }

        private void newUserZenginClientJToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            fileNew(Common.IconType.NeoZengin);
        }

        private void newFileSendSToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            fileNew(Common.IconType.FileSendRequest);
        }

        private void newFileReceiveRToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            fileNew(Common.IconType.FileReceiveRequest);
        }

        private void newFlowLToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            fileNew(Common.IconType.Flow);
        }

        private void newScheduleSToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            fileNew(Common.IconType.ScheduleSetting);
        }

        private void newFileMonitorMToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            fileNew(Common.IconType.FileMonitor);
        }

        private void editSettingsSToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            editSettings();
        }

        private void editCopyCToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            editCopy();
        }

        private void editDeleteDToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            editDelete();
        }

        private void visibleToolBarTToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Flips the stored toolbar flag, and checkToolBar then applies it. The flag is saved
            // on close as IsShowToolBar.
            if (_IsShowToolBar == true)
            {
                _IsShowToolBar = false;
            }
            else
            {
                _IsShowToolBar = true;
            }
            checkToolBar();
        }

        private void visibleOperationSituationFilterOToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            showFilter();
        }

        private void visibleTreeUserUToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // The Checked state of the user-tree item is the only input to checkedTreeViewType.
            // Choosing the flow tree clears that state rather than setting a separate flag.
            visibleTreeUserUToolStripMenuItem.Checked = true;
            checkedTreeViewType();
        }

        private void visibleTreeFlowLToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            visibleTreeUserUToolStripMenuItem.Checked = false;
            checkedTreeViewType();
        }

        private void visibleSortOrderDateDToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Selecting date order checks the date item, and selecting execution order clears it.
            // checkedSortOrder(false) then applies the choice. The toolbar order buttons do the
            // same.
            visibleSortOrderDateDToolStripMenuItem.Checked = true;
            checkedSortOrder(false);
        }

        private void visibleSortOrderExecuteEToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            visibleSortOrderDateDToolStripMenuItem.Checked = false;
            checkedSortOrder(false);
        }

        private void visibleScheduleListLToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            showScheduleList();
        }

        private void visibleFilterOnToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // true turns the tree filter on and false turns it off.
            extractTreeFitler(true);
        }

        private void visibleFilterOffToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            extractTreeFitler(false);
        }

        private void visibleFilterCustomizeToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            showFilter();
        }

        private void executeExecuteEToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            connectionOrFlowExecute();
        }
    
        private void toolDataDToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Opens the data dialog modally, centered on the main form. It is disposed as soon as
            // ShowDialog returns, and the wait cursor covers its creation.
            this.Cursor = Cursors.WaitCursor;
            frmGetData frmGetData = new frmGetData();
            frmGetData.StartPosition = FormStartPosition.CenterParent;
            frmGetData.ShowDialog();
            frmGetData.Dispose();
            this.Cursor = Cursors.Default;
        }

        private void settingsSettingsSToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            showSystemSettings();
        }

        private void helpOnlineHelpOToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            showHelp();
        }

        private void helpVersionVToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            this.Cursor = Cursors.WaitCursor;
            frmVersion frmVersion = new frmVersion();
            frmVersion.StartPosition = FormStartPosition.CenterParent;
            frmVersion.VersionNumber = _VersionNumber;
            frmVersion.AssemblyCopyright = _AssemblyCopyright;
            frmVersion.AssemblyProduct= _AssemblyProduct;
            frmVersion.ShowDialog();
            frmVersion.Dispose();
            this.Cursor = Cursors.Default;
        }

        private void helpLicenseLToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            this.Cursor = Cursors.WaitCursor;
            // The license dialog receives the application name that Load used as the window title.
            frmLicense frmLicense = new frmLicense();
            frmLicense.StartPosition = FormStartPosition.CenterParent;
            frmLicense.NeoName = _AppName;
            frmLicense.ShowDialog();
            frmLicense.Dispose();
            this.Cursor = Cursors.Default;
        }

        #endregion 

        #region ツールバー内での各メソッド

        private void userJXClientToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            fileNew(Common.IconType.NeoUser);
        }

        private void userZenginClientToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            fileNew(Common.IconType.NeoZengin);
        }

        private void fileSendToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            fileNew(Common.IconType.FileSendRequest);
        }

        private void fileReceiveToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            fileNew(Common.IconType.FileReceiveRequest);
        }

        private void flowToolStripButton_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            fileNew(Common.IconType.Flow);
        }

        private void scheduleToolStripButton_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            fileNew(Common.IconType.ScheduleSetting);
        }

        private void fileMonitorToolSTripButton_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            fileNew(Common.IconType.FileMonitor);
        }

        private void editSettingsToolStripButton_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            editSettings();
        }

        private void editCopyToolStripButton_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            editCopy();
        }

        private void editDeleteToolStripButton_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            editDelete();
        }

        private void executeToolStripButton_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            connectionOrFlowExecute();
        }

        private void orderByDateToolStripButton_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            visibleSortOrderDateDToolStripMenuItem.Checked = true;
            checkedSortOrder(false);
        }

        private void orderByExecuteToolStripButton_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            visibleSortOrderDateDToolStripMenuItem.Checked = false;
            checkedSortOrder(false);
        }

        private void scheduleListToolStripButton_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            showScheduleList();
        }

        private void settingsToolStripButton_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            showSystemSettings();
        }

        private void filterOnToolStripButton_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            extractTreeFitler(true);
        }

        private void filterOffToolStripButton_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            extractTreeFitler(false);
        }

        private void filterToolStripButton_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            showFilter();
        }

        private void prevToolStripButton_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Moves back one page, then rebuilds the log view in this order: read logs, filter,
            // rank into TopLogs, fill the grid, release the shared log collections. Any page
            // bounds are left to the calls that read _PageIndex.
            _PageIndex -= 1;
            this.Cursor = Cursors.WaitCursor;
            xmlToLogs(_IsAutoUpdate);
            // The LogShowSelect value picks the log kinds. "Execute" forces all four operation
            // levels to false. "Operation" forces all three execution results to false. Any other
            // value passes every filter flag through. For example, with "Operation" and
            // ExecuteSuccess true, false is still passed for success.
            logsToSelectedLogs(
                   (!_Filter.LogShowSelect.Equals("Execute")) ? _Filter.OperationInfo : false,
                   (!_Filter.LogShowSelect.Equals("Execute")) ? _Filter.OperationWarn: false,
                   (!_Filter.LogShowSelect.Equals("Execute")) ? _Filter.OperationError: false,
                   (!_Filter.LogShowSelect.Equals("Execute")) ? _Filter.OperationFatal: false,
                   (!_Filter.LogShowSelect.Equals("Operation")) ? _Filter.ExecuteSuccess: false,
                   (!_Filter.LogShowSelect.Equals("Operation")) ? _Filter.ExecuteFailure: false,
                   (!_Filter.LogShowSelect.Equals("Operation")) ? _Filter.ExecuteCancel: false);

            // TopLogs is reset to an empty sequence so createTopLogs starts without the previous
            // page's entries.
            _NeoCommon.TopLogs = XElement.EmptySequence;
            createTopLogs(_FirstOrder, _SecondOrder, _HiddenLogIDs, _IsHiddenLogID);
            showDgvOperation(_HiddenLogIDs, _IsHiddenLogID);
            setNullCommonLogs();
            // After setNullCommonLogs drops the shared collections, a full garbage collection is
            // forced before the cursor is restored.
            GC.Collect();
            this.Cursor = Cursors.Default;
        }

        private void nextToolStripButton_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // Same rebuild as the previous-page handler, one page forward. The two handlers differ
            // only in the direction of the _PageIndex change.
            _PageIndex += 1;

            this.Cursor = Cursors.WaitCursor;
            xmlToLogs(_IsAutoUpdate);
            logsToSelectedLogs(
                   (!_Filter.LogShowSelect.Equals("Execute")) ? _Filter.OperationInfo : false,
                   (!_Filter.LogShowSelect.Equals("Execute")) ? _Filter.OperationWarn : false,
                   (!_Filter.LogShowSelect.Equals("Execute")) ? _Filter.OperationError : false,
                   (!_Filter.LogShowSelect.Equals("Execute")) ? _Filter.OperationFatal : false,
                   (!_Filter.LogShowSelect.Equals("Operation")) ? _Filter.ExecuteSuccess : false,
                   (!_Filter.LogShowSelect.Equals("Operation")) ? _Filter.ExecuteFailure : false,
                   (!_Filter.LogShowSelect.Equals("Operation")) ? _Filter.ExecuteCancel : false);

            _NeoCommon.TopLogs = XElement.EmptySequence;
            createTopLogs(_FirstOrder, _SecondOrder, _HiddenLogIDs, _IsHiddenLogID);
            showDgvOperation(_HiddenLogIDs, _IsHiddenLogID);
            setNullCommonLogs();
            GC.Collect();
            this.Cursor = Cursors.Default;
        }

        private void helpToolStripButton_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // The main form is set as the help target before showHelp, so the toolbar help button
            // opens help for the form rather than for the control that last set it.
            setHelp(this);
            showHelp();
        }

        #endregion 

        #region ファイル保守ペイン関連メソッド

        private void dgvMaintenanse_CellMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            // Clicks on headers report index -1 and are ignored. For a data cell, the row's user,
            // received file, protocol and input file are stored in fields that the pane's menu
            // actions read, and a right-click opens the context menu.
            Logging.DebugBegan();
            try
            {
                if (e.ColumnIndex >= 0 && e.RowIndex >= 0)
                {
                    _MaintentanceUser = Common.TryParseString(dgvMaintenanse["fmUserName", e.RowIndex].Value);
                    _MaintenanceReceveDataFile = Common.TryParseString(dgvMaintenanse["fmReceiveDataFileName", e.RowIndex].Value);
                    _MaintenanceProtocol = Common.TryParseString(dgvMaintenanse["fmProtocol", e.RowIndex].Value);
                    _MaintenanceInputDataFile = Common.TryParseString(dgvMaintenanse["fmInputDataFileName", e.RowIndex].Value);
                    if (e.Button == MouseButtons.Right)
                    {
                        // ステータスによって取消ボタンの表示非表示
                        fileMaintenancePaneCancellToolStripMenuItem.Visible = false;
                        // The cancel item is hidden first and shown only when the row's status
                        // code equals _AfpFmtTrouble or _AfpFmtUnProcess. For any other status,
                        // the menu opens without it.
                        string status = Common.TryParseString(dgvMaintenanse["fmStatusCode", e.RowIndex].Value);
                        if (status.Equals(_AfpFmtTrouble)) 
                        {
                            fileMaintenancePaneCancellToolStripMenuItem.Visible = true;
                        } 
                        else if (status.Equals(_AfpFmtUnProcess)) 
                        {
                            fileMaintenancePaneCancellToolStripMenuItem.Visible = true;
                        }
                        // The clicked cell is selected before the menu opens, so the menu acts on
                        // the row under the pointer rather than an earlier selection.
                        dgvMaintenanse[e.ColumnIndex, e.RowIndex].Selected = true;
                        maintenancePaneMenuStrip.Show(MousePosition);
                    }
                }
            }
            catch (Exception ex) { Logging.DebugException(ex); }
        }

        /// <summary>
        /// ファイル保守ペイン　カラムヘッダー　マウスクリックイベント
        /// </summary>
        /// <param name="sender">入力パラメータ</param>
        /// <param name="e">入力パラメータ</param>
        private void dgvMaintenanse_ColumnHeaderMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            Logging.DebugBegan();
            try
            {
                // The sort glyphs are cleared on every header click, before a new one is set.
                dgvMaintenanse.Invalidate();
                Utilitiy.InitializeSortGlyph(dgvMaintenanse);
                DataView dvTemp = new DataView();

                // Before the first header sort, the grid is bound to a DataSet, and the view comes
                // from its "ReturnReceiveInformation" table. After that the grid is bound directly
                // to a DataView, and _IsMaintenancePaneBinded is cleared to show this.
                if (_IsMaintenancePaneBinded == true)
                {
                    dvTemp = ((DataSet)dgvMaintenanse.DataSource).Tables["ReturnReceiveInformation"].DefaultView;
                }
                else
                {
                    dvTemp = (DataView)dgvMaintenanse.DataSource;
                }

                // Each column has its own direction flag. flg takes the flag's previous value, and
                // the flag is inverted for the next click, so repeated clicks on a column
                // alternate its direction.
                bool flg = false;
                StringBuilder sortkey = new StringBuilder();

                switch (e.ColumnIndex)
                {
                    case 0:
                        sortkey.Append("State");
                        flg = _IsMaintenancePaneStatusAscending;
                        _IsMaintenancePaneStatusAscending = !flg;
                        break;
                    case 1:
                        sortkey.Append("SendOrReceive");
                        flg = _IsMaintenancePaneSendOrReceiveAscending;
                        _IsMaintenancePaneSendOrReceiveAscending = !flg;
                        break;
                    case 2:
                        /// 日付時刻
                        flg = _IsMaintenancePaneReceiveDateTimeAscending;
                        _IsMaintenancePaneReceiveDateTimeAscending = !flg;
                        break;
                    case 3:
                        sortkey.Append("ProtocolName");
                        flg = _IsMaintenancePaneProtocolAscending;
                        _IsMaintenancePaneProtocolAscending = !flg;
                        break;
                    case 4:
                        sortkey.Append("User");
                        flg = _IsMaintenancePaneUserAscending;
                        _IsMaintenancePaneUserAscending = !flg;
                        break;
                    case 5:
                        sortkey.Append("Flow");
                        flg = _IsMaintenancePaneFlowAscending;
                        _IsMaintenancePaneFlowAscending = !flg;
                        break;
                    case 6:
                        sortkey.Append("File");
                        flg = _IsMaintenancePaneFileAscending;
                        _IsMaintenancePaneFileAscending = !flg;
                        break;
                    case 7:
                        sortkey.Append("InputDataFileName");
                        flg = _IsMaintenancePaneInputDataFileNameAscending;
                        _IsMaintenancePaneInputDataFileNameAscending = !flg;
                        break;
                }

                // ReceivedDateTime is always the last sort key and follows the same direction. For
                // example, column 4 with its flag false gives "User DESC, ReceivedDateTime DESC"
                // and sets the flag to true. A column index above 7 adds no key and gives
                // "ReceivedDateTime DESC".
                if (flg == true)
                {
                    if (sortkey.Length > 0)
                    {
                        sortkey.Append(" ASC, ");
                    }
                    sortkey.Append("ReceivedDateTime ASC");
                }

                else
                {
                    if (sortkey.Length > 0)
                    {
                        sortkey.Append(" DESC, ");
                    }
                    sortkey.Append("ReceivedDateTime DESC");
                }

                // The sorted view is bound back to the grid, which is why the DataView branch
                // above applies from the second click on.
                dvTemp.Sort = sortkey.ToString();
                this.dgvMaintenanse.DataBindings.DefaultDataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged;
                dgvMaintenanse.DataSource = dvTemp;
                this.dgvMaintenanse.Refresh();
                _IsMaintenancePaneBinded = false;

                // The glyph is set on the clicked column only, after the glyphs were cleared
                // above. Its direction is computed from flg.
                dgvMaintenanse.Columns[e.ColumnIndex].HeaderCell.SortGlyphDirection =
                            (!flg) ? SortOrder.Ascending : SortOrder.Descending;
            }
            catch (Exception ex) { Logging.DebugException(ex); }
        }

        private void fileMaintenancePaneCancellToolStripMenuItem_Click(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // The cancel action relies on the row fields that dgvMaintenanse_CellMouseClick
            // stored.
            maintentanceCancel();
        }

        private void dgvMaintenanse_Enter(object sender, EventArgs e)
        {
            // Entering the pane makes it the help target, clears the tree selection state, and
            // then updates which menu and toolbar commands are enabled.
            setHelp(dgvMaintenanse);
            isNotTreeSelect();
            enableMenuAndTool();
        }

        private void dgvMaintenanse_SizeChanged(object sender, EventArgs e)
        {
            Logging.DebugBegan();
            // false marks this as a resize adjustment. Load made the initial adjustment with true.
            adjustFileMaintenancePaneColumnWidth(false);
        }

        #endregion ファイル保守ペイン関連メソッド

        #region スケジュールペイン関連メソッド

        private void dgvScheduleList_CellMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            // Clicks on headers report index -1 and are ignored. For a data cell,
            // getNextScheduleListSelectedRow runs first, and the right-click menu then bases its
            // item visibility on _NsStatusValue.
            Logging.DebugBegan();
            try
            {
                if (e.ColumnIndex >= 0 && e.RowIndex >= 0)
                {
                    getNextScheduleListSelectedRow(e.RowIndex);
                    if (e.Button == MouseButtons.Right)
                    {
                        // All four items are hidden, then some are shown by status. "Executing"
                        // shows none. "Cancel" shows only Wait. "Wait" shows Execute, Modify and
                        // Cancel. Any other status shows none. The menu is opened even when every
                        // item is hidden.
                        schedulePaneExecuteToolStripMenuItem.Visible = false;
                        schedulePaneModifyToolStripMenuItem.Visible = false;
                        schedulePaneWaitToolStripMenuItem.Visible = false;
                        schedulePaneCancelToolStripMenuItem.Visible = false;

                        // ステータスが実行中以外の状態のスケジュールの場合
                        if (!_NsStatusValue.Equals("Executing"))
                        {
                            // ステータスが"中止"の場合
                            if (_NsStatusValue.Equals("Cancel"))
                            {
                                schedulePaneWaitToolStripMenuItem.Visible = true;
                            }
                            // ステータスが"待機中"の場合
                            else if (_NsStatusValue.Equals("Wait"))
                            {
                                schedulePaneExecuteToolStripMenuItem.Visible = true;
                                schedulePaneModifyToolStripMenuItem.Visible = true;
                                schedulePaneCancelToolStripMenuItem.Visible = true;
                            }
                        }
                        // Selects the clicked cell so the menu action targets this row, then opens
                        // the menu at the mouse position.
                        dgvScheduleList[e.ColumnIndex, e.RowIndex].Selected = true;
                        schedulePaneMenuStrip.Show(MousePosition);
                    }
                }
            }
            catch (Exception ex) { Logging.DebugException(ex); }
        }

        #endregion
    }

}
