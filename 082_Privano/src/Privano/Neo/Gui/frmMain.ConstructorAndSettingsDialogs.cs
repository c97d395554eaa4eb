/*
 * Sets up the main window's starting state and wraps the modal settings dialogs, menu visibility,
 * the named-pipe WCF host and XML log loading. Every dialog helper follows one path: it shows a
 * wait cursor, raises the shared _NeoCommon.IsProcessing flag and opens a dialog centered on this
 * form. On OK it rebuilds the affected tree, calling readSettings before handing _DsUser and
 * _DsFile to neoTreeUser. The flag and cursor are reset in finally. Menu and context-menu
 * visibility are derived from the selected tab, the selected icon type, the license fields and the
 * Enabled state of the main menu items.
 */
using System;
using System.Collections;
using System.ComponentModel;
using System.Diagnostics;
using System.Drawing.Drawing2D;
using System.IO;
using System.ServiceModel;
using System.Text;
using System.Windows.Forms;
using System.Xml.Linq;
using System.Data.SqlClient;

namespace Privano.Neo.Gui
{
    /// <summary>
    /// Neoのメイン画面
    /// </summary>
    /// <remarks>
    /// Neoのメイン画面
    /// </remarks>
    public partial class frmMain : Form
    {
        #region Constructor

        /// <summary>
        /// コンストラクタ
        /// </summary>
        private frmMain()
        {
            // InitializeComponent creates the designer controls (trees, grids, tabs, menu items)
            // that the other methods in this class read and change, so it runs before any of them
            // can be used.
            Logging.DebugBegan();
            InitializeComponent();
            _Instance = null;
            // The common object comes from GetInstance rather than being constructed here. Its
            // IsProcessing flag, Logs sequence and settings document are what the methods below
            // set and read.
            _NeoCommon = Common.GetInstance();
            _NeoLogger = new Logging();
            _NeoSettings = new Settings();
            _ErrorInfoList = new ErrorList();
            _NeoLicense = new License();
            _NeoScheduleWatch = new Schedule.Biz.Watch();
            _NeoFileMonitorWatch = new FileMonitor.Biz.Watch();
            _IsAutoUpdate = true;
            // DateTime.Now is read once so the begin and end dates fall on the same day. With the
            // two time strings, the default range covers that whole day from 0:00:00.000 to
            // 23:59:59.999.
            var now = DateTime.Now;
            _BeginDate = now;
            _BeginTime = "0:00:00.000";
            _EndDate = now;
            _EndTime = "23:59:59.999";
            _IsHiddenLogID = false;
            _HiddenLogIDs = new ArrayList();
            _IsApply = false;
            // The user and file datasets start from the Settings factory methods. The dialog
            // helpers pass _DsUser and _DsFile to neoTreeUser as DstUser and DstFile after each
            // readSettings call.
            _DsUser = Settings.CreateUserList();
            _DsFile = Settings.CreateFileList();
            Afp.DataAccess.StaticData.SetDefaultValues();
            // License values start at 0. visibleMenuAndTool shows a client type's user menu items
            // when its value is 0 or 1, so with these defaults both the JX and the Zengin items
            // are visible until other code sets different values.
            _LicenseBasic = 0;
            _LicenseJX = 0;
            _LicenseZgn = 0;
            _LicenseAny = 0;
            _VersionNumber = string.Empty;
            _AssemblyCopyright = string.Empty;
            _AssemblyProduct = string.Empty;
            // Sort flags: every operation pane column starts ascending (true), while the schedule
            // and maintenance pane columns start not ascending (false).
            _IsOperationPaneScheduleDateTimeAscending = true;
            _IsOperationPaneLogDateTimeAscending = true;
            _IsOperationPaneStatusAscending = true;
            _IsOperationPaneLogIDAscending = true;
            _IsOperationPaneStarterAscending = true;
            _IsOperationPaneMessageAscending = true;
            _IsSchedulePaneBinded = false;
            _IsSchedulePaneScheduleDateTimeAscending = false;
            _IsSchedulePaneStatusAscending = false;
            _IsSchedulePaneExecuteDateTimeAscending = false;
            _IsSchedulePaneExecuteResultAscending = false;
            _IsSchedulePaneScheduleNameAscending = false;
            _IsScheudlePaneUserNameAscending = false;
            _IsScheudlePaneFlowNameAscending = false;
            _IsScheudlePaneScheduleIntervalAscending = false;
            _IsScheudlePanePrevDateTimeAscending = false;
            _IsMaintenancePaneBinded = false;
            _IsMaintenancePaneStatusAscending = false;
            _IsMaintenancePaneSendOrReceiveAscending = false;
            _IsMaintenancePaneReceiveDateTimeAscending = false;
            _IsMaintenancePaneUserAscending = false;
            _IsMaintenancePaneFlowAscending = false;
            _IsMaintenancePaneFileAscending = false;
            _IsMaintenancePaneInputDataFileNameAscending = false;
            _IsMaintenancePaneProtocolAscending = false;
            _MaintentanceUser = string.Empty;
            _MaintenanceReceveDataFile = string.Empty;
            _MaintenanceProtocol = string.Empty;
            _MaintenanceInputDataFile = string.Empty;
            _LogWatcher = null;
            _ScheduleWatcher = null;
            _ReceiveInfoWatcher = null;
            _AfpFmtTrouble = string.Empty;
            _AfpFmtUnProcess = string.Empty;
            _NsProtocolValue = string.Empty;
            _NsFlowValue = string.Empty;
            _NsScheduleValue = string.Empty;
            // DateTime.MinValue marks these timestamps as not yet set; any real timestamp compares
            // later than it.
            _NsScheduleDateTimeValue = DateTime.MinValue;
            _NsStatusValue = string.Empty;
            _NsPrevDateTimeValue = DateTime.MinValue;
            _OperationLogUpdate = DateTime.MinValue;
            _ExecuteLogUpdate = DateTime.MinValue;
            _NextScheduleListUpdate = DateTime.MinValue;
            _ReceiveInformationUpdate = DateTime.MinValue;
            _NeoRoot = string.Empty;
            _OperationLogFolder = string.Empty;
            _ExecuteLogFolder = string.Empty;
            // _ScheduleList starts null. showScheduleList builds the window on first use and
            // builds it again whenever the previous one has been disposed.
            _ScheduleList = null;
            _IsLoad = false;
            _ScheduleListClickDateTime = DateTime.MinValue;
            _IsFirstDisplayOperationPane = false;
            _IsDoubleClickNextSchedule = false;
            _IsOutOfMemory = false;
            _TreeFilterProtocol = string.Empty;
            _TreeFilterUser = string.Empty;
            _TreeFilterSendOrReceive = string.Empty;
            _TreeFilterFile = string.Empty;
            _TreeFilterFlow = string.Empty;
            // _Host is assigned by wcfStart when the named-pipe service is opened, and closed by
            // wcfEnd.
            _Host = null;
        }

        #endregion

        #region Debug Show

        /// <summary>
        /// Show OperationLogViewer
        /// </summary>
        private void showOperationLogViewer()
        {
            Logging.DebugBegan();
            // Copies the colors, the sort settings and the cached _Row* values of the current
            // operation-log row into a new viewer, so the _Row* fields must already describe the
            // selected row. LogDateTime is parsed from the cached string, and the header text is
            // taken from the grid so the viewer uses the same column label.
            var operationLogViewer = new frmOperationLogViewer
            {
                StartPosition = FormStartPosition.CenterParent,
                ColorSelectRow = _ColorSelectRow,
                ColorLogOddLine = _ColorLogOddLine,
                ColorLogEvenLine = _ColorLogEvenLine,
                ApplicationPath = _NeoCommon.ApplicationPath,
                OutPutOperationLogFolder = _NeoLogger.OutputOperationLogFolder,
                LogPaneSort = _LogPaneSort,
                FirstOrder = _FirstOrder,
                SecondOrder = _SecondOrder,
                RelationID = _RowRelationID,
                LogDateTime = Common.TryParseDateTime(_RowLogDateTime),
                Extend1 = _RowExtend1,
                Protocol = _RowProtocol,
                User = _RowUser,
                SendOrReceive = _RowSendOrReceive,
                File = _RowFile,
                Flow = _RowFlow,
                Message = _RowMessage,
                Guidance = _RowGuidance,
                Status = _RowStatus,
                StatusIcon = GetStatusIcon(_RowStatus),
                Transaction = _RowTransaction,
                ReExecute = _RowReExecute,
                LogID = _RowLogID,
                HeaderLogDateTime = dgvOperation.Columns["LogDateTime"].HeaderText
            };
            // ShowDialog blocks until the viewer closes. Dispose is then called explicitly,
            // because a form shown with ShowDialog is not disposed when it is closed.
            operationLogViewer.ShowDialog();
            operationLogViewer.Dispose();
        }

        #endregion

        #region FileSettings

        /// <summary>
        /// FileReceiveの設定画面を表示する
        /// </summary>
        /// <param name="mode">New, Edit, Copyのいずれか</param>
        /// <param name="user">対象ユーザ名</param>
        /// <param name="file">対象ファイル名</param>
        /// <returns>
        /// True:正常終了 False:エラー
        /// </returns>
        private bool showReceiveSettings(string mode, string user, string file)
        {
            Logging.DebugBegan();

            // result stays false on Cancel, when the dialog reports IsIOError, and on any caught
            // exception. The caller gets true only after an OK without IsIOError and a completed
            // tree refresh.
            var result = false;
            try
            {
                Cursor = Cursors.WaitCursor;
                // IsProcessing is raised for the whole time the dialog is open and lowered in
                // finally, so it drops again even when the dialog or the refresh throws.
                _NeoCommon.IsProcessing = true;
                var receiveDialog = new frmFileReceive
                {
                    StartPosition = FormStartPosition.CenterParent,
                    User = user,
                    File = file,
                    Mode = mode
                };

                if (receiveDialog.ShowDialog() == DialogResult.OK)
                {
                    if (!receiveDialog.IsIOError)
                    {
                        Cursor = Cursors.WaitCursor;
                        // Refresh order: the schedule tree is repainted, readSettings runs, and
                        // only then are _DsUser and _DsFile handed to neoTreeUser, followed by the
                        // user and file the dialog ended with, all before neoTreeUser.RePaint.
                        neoTreeAfp.RePaint(this);
                        readSettings();
                        neoTreeUser.DstUser = _DsUser;
                        neoTreeUser.DstFile = _DsFile;
                        // User and File are read back from the dialog rather than taken from the
                        // arguments, so if the dialog changed them (for example in Copy or New
                        // mode) the tree receives the values it ended with.
                        neoTreeUser.NeoUser = receiveDialog.User;
                        neoTreeUser.NeoFile = receiveDialog.File;
                        neoTreeUser.RePaint(this);
                        neoTreeUser.Focus();
                        result = true;
                    }
                }
                receiveDialog.Dispose();
            }
            catch (Exception e)
            {
                // Exceptions are written to the debug log and swallowed; the caller only sees the
                // false result.
                Logging.DebugException(e);
            }
            finally
            {
                _NeoCommon.IsProcessing = false;
                Cursor = Cursors.Default;
            }
            return result;
        }

        #endregion

        #region ScheduleList

        /// <summary>
        /// ScheduleListを表示する
        /// </summary>
        /// <returns/>
        private bool showScheduleList()
        {
            // Returns true when the list window is created, when an existing one is activated, or
            // when it is still loading. It returns false only when an exception is caught.
            Logging.DebugBegan();
            var rtn = false;

          
            Logging.DebugBegan();

            try
            {
                Cursor = Cursors.WaitCursor;
                // The schedule list is modeless and kept in _ScheduleList, so only one is open at
                // a time. A new one is built when none exists or the previous one is disposed; a
                // form shown with Show is disposed when the user closes it.
                if (_ScheduleList == null || _ScheduleList.IsDisposed)
                {
                    _ScheduleList = new Schedule.UI.frmScheduleList();
                    // The system settings document is loaded first, and the three row colors are
                    // then read through Common.GetSystemSettings by key.
                    _NeoCommon.GetSystemSettingsDocument();
                    _ScheduleList.ColorSelectRow = Common.GetSystemSettings("ColorSelectRow");
                    _ScheduleList.ColorLogOddLine = Common.GetSystemSettings("ColorLogOddLine");
                    _ScheduleList.ColorLogEvenLine = Common.GetSystemSettings("ColorLogEvenLine");
                    _ScheduleList.StartPosition = FormStartPosition.CenterParent;
                    _ScheduleList.Show();
                }
                else
                {
                    // While the existing window is still loading, it is neither activated nor
                    // rebuilt, and the method reports success. The early return still runs the
                    // finally block, which restores the cursor.
                    if (_ScheduleList.IsLoading)
                    {
                        rtn = true;
                        return rtn;
                    }
                    // An existing, fully loaded list is brought to the front instead of opening a
                    // second copy.
                    _ScheduleList.Activate();
                }
                rtn = true;
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
                //セットアップに失敗しました。
                _NeoLogger.OperationID = "30001201";
                // On failure, an error entry is written to the operation log under the fixed
                // operation ID with the exception message appended, and the method returns false.
                _NeoLogger.OperationStatus = Logging.OperationStatusType.Error;
                _NeoLogger.OperationAppend(ex.Message);
            }
            finally
            {
                Cursor = Cursors.Default;
            }

            return rtn;
        }

        #endregion

        #region ZGN FileSettings

        /// <summary>
        /// ZGN FileReceiveの設定画面を表示する
        /// </summary>
        /// <param name="mode">New, Edit, Copyのいずれか</param>
        /// <param name="user">対象ユーザ名</param>
        /// <param name="file">対象ファイル名</param>
        /// <returns>
        /// True:正常終了 False:エラー
        /// </returns>
        private bool showZgnReceiveSettings(string mode, string user, string file)
        {
            Logging.DebugBegan();

            var result = false;
            try
            {
                // Unlike the plain receive dialog, the Zgn dialog receives a new Logging instance
                // and an entity from Zgn.Biz.TreePane().Edit() through its constructor. It reports
                // its outcome through EditedUser and EditedFile.
                var fileLogger = new Logging();
                Cursor = Cursors.WaitCursor;
                _NeoCommon.IsProcessing = true;
                var entity = new Zgn.Biz.TreePane().Edit();
                var receiveDialog = new Zgn.UI.frmReceiveFileSettings(mode, user, file, fileLogger, entity)
                {
                    StartPosition = FormStartPosition.CenterParent
                };

                // There is no IsIOError check on this path: an OK result alone triggers the
                // refresh and a true return.
                if (receiveDialog.ShowDialog() == DialogResult.OK)
                {
                    Cursor = Cursors.WaitCursor;
                    neoTreeAfp.RePaint(this);
                    readSettings();
                    neoTreeUser.DstUser = _DsUser;
                    neoTreeUser.DstFile = _DsFile;
                    neoTreeUser.NeoUser = receiveDialog.EditedUser;
                    neoTreeUser.NeoFile = receiveDialog.EditedFile;
                    // Only the Zgn file dialogs set NeoImageIndex. This one passes
                    // ZGN_FILEOFRECEIVE, while showZgnSendSettings passes ZGN_FILEOFSEND.
                    neoTreeUser.NeoImageIndex = ZGN_FILEOFRECEIVE;  // ZGN受信ファイル
                    neoTreeUser.RePaint(this);
                    neoTreeUser.Focus();
                    result = true;
                }
                receiveDialog.Dispose();
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }
            finally
            {
                _NeoCommon.IsProcessing = false;
                Cursor = Cursors.Default;
            }
            return result;
        }

        #endregion

        #region ScheduleSettings

        /// <summary>
        /// ScheduleSettingsを表示する
        /// </summary>
        /// <param name="mode">実行するModeDigType</param>
        /// <param name="protocol">対象プロトコル名</param>
        /// <param name="userName">対象ユーザ名</param>
        /// <param name="fileName">対象ファイル名</param>
        /// <param name="flowName">対象フロー名</param>
        /// <param name="flowType">対象フロー種別</param>
        /// <param name="scheduleName">対象スケジュール名</param>
        /// <returns>
        /// True:正常終了 False:エラー
        /// </returns>
        private bool showScheduleSettings(string mode, string protocol, string userName, string fileName, string flowName, Common.FlowType flowType, string scheduleName)
        {
            Logging.DebugBegan();

            var result = false;

            try
            {
                Cursor = Cursors.WaitCursor;
                _NeoCommon.IsProcessing = true;
                // All seven arguments go straight to the frmScheduleSettings constructor. mode
                // selects what the dialog does, and flowType carries the Common.FlowType of the
                // target flow.
                var scheduleSettings = new Schedule.UI.frmScheduleSettings(mode, protocol, userName, fileName, flowName, flowType, scheduleName)
                {
                    StartPosition = FormStartPosition.CenterParent
                };
                // On OK only the schedule tree is refreshed: readSettings is not called and
                // neoTreeUser is left unchanged.
                if (scheduleSettings.ShowDialog() == DialogResult.OK)
                {
                    Cursor = Cursors.WaitCursor;
                    // The user, flow and schedule returned by the dialog are handed to neoTreeAfp
                    // before RePaint. NeoFileMonitor is set to empty so no earlier file monitor
                    // value is carried into that repaint.
                    neoTreeAfp.NeoUser = scheduleSettings.User;
                    neoTreeAfp.NeoFlow = scheduleSettings.Flow;
                    neoTreeAfp.NeoSchedule = scheduleSettings.Schedule;
                    neoTreeAfp.NeoFileMonitor = string.Empty;
                    neoTreeAfp.RePaint(this);
                    neoTreeAfp.Focus();
                    result = true;
                }
                scheduleSettings.Dispose();
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }
            finally
            {
                _NeoCommon.IsProcessing = false;
                Cursor = Cursors.Default;
            }
            return result;
        }

        #endregion

        #region FileSettings

        /// <summary>
        /// FileSendの設定画面を表示する
        /// </summary>
        /// <param name="mode">New, Edit, Copyのいずれか</param>
        /// <param name="user">対象ユーザ名</param>
        /// <param name="file">対象ファイル名</param>
        /// <returns>
        /// True:正常終了 False:エラー
        /// </returns>
        private bool showSendSettings(string mode, string user, string file)
        {
            Logging.DebugBegan();

            var result = false;
            try
            {
                Cursor = Cursors.WaitCursor;
                _NeoCommon.IsProcessing = true;
                var sendDialog = new frmFileSend
                {
                    StartPosition = FormStartPosition.CenterParent,
                    User = user,
                    File = file,
                    Mode = mode
                };

                // Same path as showReceiveSettings, with frmFileSend. An OK without IsIOError
                // rereads settings and refreshes both trees; any other outcome leaves result
                // false.
                if (sendDialog.ShowDialog() == DialogResult.OK)
                {
                    if (!sendDialog.IsIOError)
                    {
                        Cursor = Cursors.WaitCursor;
                        neoTreeAfp.RePaint(this);
                        readSettings();
                        neoTreeUser.DstUser = _DsUser;
                        neoTreeUser.DstFile = _DsFile;
                        neoTreeUser.NeoUser = sendDialog.User;
                        neoTreeUser.NeoFile = sendDialog.File;
                        neoTreeUser.RePaint(this);
                        neoTreeUser.Focus();
                        result = true;
                    }
                }
                sendDialog.Dispose();
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }
            finally
            {
                _NeoCommon.IsProcessing = false;
                Cursor = Cursors.Default;
            }
            return result;
        }

        #endregion

        #region ZGN FileSettings

        /// <summary>
        /// ZGN FileSendの設定画面を表示する
        /// </summary>
        /// <param name="mode">New, Edit, Copyのいずれか</param>
        /// <param name="user">対象ユーザ名</param>
        /// <param name="file">対象ファイル名</param>
        /// <returns>
        /// True:正常終了 False:エラー
        /// </returns>
        private bool showZgnSendSettings(string mode, string user, string file)
        {
            Logging.DebugBegan();

            var result = false;
            try
            {
                var fileLogger = new Logging();
                Cursor = Cursors.WaitCursor;
                _NeoCommon.IsProcessing = true;
                // Each call creates a fresh Logging instance and TreePane entity for the dialog.
                // Neither is shared with the form's _NeoLogger or with other calls.
                var entity = new Zgn.Biz.TreePane().Edit();
                var sendDialog = new Zgn.UI.frmSendFileSettings(mode, user, file, fileLogger, entity)
                {
                    StartPosition = FormStartPosition.CenterParent
                };
                // As with the Zgn receive dialog, OK alone is enough; no IsIOError property is
                // consulted.
                if (sendDialog.ShowDialog() == DialogResult.OK)
                {
                    Cursor = Cursors.WaitCursor;
                    neoTreeAfp.RePaint(this);
                    readSettings();
                    neoTreeUser.DstUser = _DsUser;
                    neoTreeUser.DstFile = _DsFile;
                    neoTreeUser.NeoUser = sendDialog.EditedUser;
                    neoTreeUser.NeoFile = sendDialog.EditedFile;
                    // The send-file image index lets the user tree show the entry with the Zgn
                    // send-file icon type, matching ZGN_FILEOFRECEIVE on the receive side.
                    neoTreeUser.NeoImageIndex = ZGN_FILEOFSEND;     // ZGN送信ファイル
                    neoTreeUser.RePaint(this);
                    neoTreeUser.Focus();
                    result = true;
                }
                sendDialog.Dispose();
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }
            finally
            {
                _NeoCommon.IsProcessing = false;
                Cursor = Cursors.Default;
            }
            return result;
        }

        #endregion

        #region SystemSettings

        /// <summary>
        /// SystemSettingsを表示する
        /// </summary>
        private void showSystemSettings()
        {
            Logging.DebugBegan();
            Cursor = Cursors.WaitCursor;
            // Only pushes the four license values into the dialog. Nothing is read back and no
            // tree is refreshed after the dialog closes.
            var systemSettings = new frmSystemSettings
            {
                StartPosition = FormStartPosition.CenterParent,
                LicenseBasic = _LicenseBasic,
                LicenseJX = _LicenseJX,
                LicenseZGN = _LicenseZgn,
                LicenseAny = _LicenseAny
            };
            systemSettings.ShowDialog();
            systemSettings.Dispose();
            Cursor = Cursors.Default;
        }

        #endregion

        #region UserJXClientSettings

        /// <summary>
        /// UserJXClientの設定画面を表示する
        /// </summary>
        /// <param name="mode">New, Edit, Copyのいずれか</param>
        /// <param name="user">対象ユーザ名</param>
        /// <returns>
        /// True:正常終了 False:エラー
        /// </returns>
        private bool showUserJXClientSettings(string mode, string user)
        {
            Logging.DebugBegan();

            var result = false;
            try
            {
                Cursor = Cursors.WaitCursor;
                _NeoCommon.IsProcessing = true;
                var userJXClientDialog = new frmUserJXClient
                {
                    StartPosition = FormStartPosition.CenterParent,
                    User = user,
                    Mode = mode
                };
                // Refresh runs only for an OK result when the dialog reports no IsIOError, as in
                // the file dialogs.
                if (userJXClientDialog.ShowDialog() == DialogResult.OK)
                {
                    if (!userJXClientDialog.IsIOError)
                    {
                        neoTreeAfp.RePaint(this);
                        readSettings();
                        neoTreeUser.DstUser = _DsUser;
                        neoTreeUser.DstFile = _DsFile;
                        neoTreeUser.NeoUser = userJXClientDialog.User;
                        // NeoFile is set to empty because the edited entry is a user, not a file,
                        // so no file value is carried into the repaint.
                        neoTreeUser.NeoFile = string.Empty;
                        // When the tree has no protocol yet, one is filled in from a fixed
                        // message. MessageID must be set before GetFixedMessage is called, because
                        // the text is looked up by that ID.
                        if (string.IsNullOrEmpty(neoTreeUser.NeoProtocol))
                        {
                            _NeoCommon.MessageID = "10201952";
                            neoTreeUser.NeoProtocol = _NeoCommon.GetFixedMessage();
                        }
                        neoTreeUser.RePaint(this);
                        neoTreeUser.Focus();
                        result = true;
                    }
                }
                userJXClientDialog.Dispose();
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }
            finally
            {
                _NeoCommon.IsProcessing = false;
                Cursor = Cursors.Default;
            }
            return result;
        }

        #endregion

        #region UserZGNClientSettings

        /// <summary>
        /// UserZGNClientの設定画面を表示する
        /// </summary>
        /// <param name="mode">New, Edit, Copyのいずれか</param>
        /// <param name="user">対象ユーザ名</param>
        /// <returns>
        /// True:正常終了 False:エラー
        /// </returns>
        private bool showUserZGNClientSettings(string mode, string user)
        {
            Logging.DebugBegan();

            var result = false;
            try
            {
                Cursor = Cursors.WaitCursor;
                _NeoCommon.IsProcessing = true;
                var fileLogger = new Logging();
                var entity = new Zgn.Biz.TreePane().Edit();
                var userZenginClientDialog = new Zgn.UI.frmUserSettings(mode, user, fileLogger, entity)
                {
                    StartPosition = FormStartPosition.CenterParent
                };

                // Like the other Zgn dialogs, the result is read from EditedUser, and an OK alone
                // triggers the refresh without any IsIOError check.
                if (userZenginClientDialog.ShowDialog() == DialogResult.OK)
                {
                    neoTreeAfp.RePaint(this);
                    readSettings();
                    neoTreeUser.DstUser = _DsUser;
                    neoTreeUser.DstFile = _DsFile;
                    neoTreeUser.NeoUser = userZenginClientDialog.EditedUser;
                    neoTreeUser.NeoFile = string.Empty;
                    if (string.IsNullOrEmpty(neoTreeUser.NeoProtocol))
                    {
                        // Same protocol fallback as the JX client path, but with this method's own
                        // message ID, so the two client types can supply different protocol text.
                        _NeoCommon.MessageID = "10201954";
                        neoTreeUser.NeoProtocol = _NeoCommon.GetFixedMessage();
                    }
                    neoTreeUser.RePaint(this);
                    neoTreeUser.Focus();
                    result = true;
                }
                userZenginClientDialog.Dispose();
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }
            finally
            {
                _NeoCommon.IsProcessing = false;
                Cursor = Cursors.Default;
            }
            return result;
        }

        #endregion

        #region Tree

        /// <summary>
        /// ツリーの選択時のフィルタリング処理を行う
        /// </summary>
        /// <param name="isLoading">ロード時の場合True</param>
        private void treeSelectedFiltering(bool isLoading)
        {
            // With isLoading true nothing happens at all. Otherwise the wait cursor brackets
            // repaintOperationLogPane and is reset to the default afterwards.
            if (!isLoading)
            {
                Cursor = Cursors.WaitCursor;
            }
            //オペレーションログ   
            if (!isLoading)
            {
                repaintOperationLogPane();
                Cursor = Cursors.Default;
            }
        }

        #endregion

        #region VisibleMenu

        /// <summary>
        /// メニューを設定する
        /// </summary>
        /// <param name="isChanged">変更時にTrue</param>
        private void visibleMenuAndTool(bool isChanged)
        {
            Logging.DebugBegan();
            // Only tab indexes 0 and 1 are handled; for any other selected tab the menu items keep
            // their current visibility.
            switch (tabTree.SelectedIndex)
            {
                case 0:
                    //ユーザペインがフォーカス中かつロード時以外はdefaultName以外を弾かないため、ここで処理
                    if (isChanged)
                    {
                        // On tab 0, when isChanged is true and the selected icon is
                        // UserJXClientRoot or Afp, all four user menu items are hidden and the
                        // drop-down arrow is removed. The break then skips the license checks
                        // below.
                        if (_NeoCommon.NeoSelectedIconType.Equals(Common.IconType.UserJXClientRoot)
                            || _NeoCommon.NeoSelectedIconType.Equals(Common.IconType.Afp))
                        {
                            newUserJXClentJToolStripMenuItem.Visible = false;
                            newUserZenginClientJToolStripMenuItem.Visible = false;
                            userJXClientToolStripMenuItem.Visible = false;
                            userZenginClientToolStripMenuItem.Visible = false;
                            userToolStripDropDownButton.ShowDropDownArrow = false;
                            break;
                        }
                    }
                    // License rule, the same on both tabs: a value of 0 or 1 shows that client
                    // type's new-user and user menu items, and any other value hides them. For
                    // example, _LicenseJX = 2 hides both JX items, while _LicenseZgn = 0 keeps
                    // both Zengin items visible.
                    if (_LicenseJX == 0 || _LicenseJX == 1)
                    {
                        newUserJXClentJToolStripMenuItem.Visible = true;
                        userJXClientToolStripMenuItem.Visible = true;
                    }
                    else
                    {
                        newUserJXClentJToolStripMenuItem.Visible = false;
                        userJXClientToolStripMenuItem.Visible = false;
                    }
                    if (_LicenseZgn == 0 || _LicenseZgn == 1)
                    {
                        newUserZenginClientJToolStripMenuItem.Visible = true;
                        userZenginClientToolStripMenuItem.Visible = true;
                    }
                    else
                    {
                        newUserZenginClientJToolStripMenuItem.Visible = false;
                        userZenginClientToolStripMenuItem.Visible = false;
                    }
                    // The drop-down arrow is turned back on here, reversing the hide done in the
                    // icon-type branch on an earlier call.
                    userToolStripDropDownButton.ShowDropDownArrow = true;
                    break;
                case 1:
                    //スケジュールのみ
                    if (_LicenseJX == 0 || _LicenseJX == 1)
                    {
                        newUserJXClentJToolStripMenuItem.Visible = true;
                        userJXClientToolStripMenuItem.Visible = true;
                    }
                    else
                    {
                        newUserJXClentJToolStripMenuItem.Visible = false;
                        userJXClientToolStripMenuItem.Visible = false;
                    }
                    if (_LicenseZgn == 0 || _LicenseZgn == 1)
                    {
                        newUserZenginClientJToolStripMenuItem.Visible = true;
                        userZenginClientToolStripMenuItem.Visible = true;
                    }
                    else
                    {
                        newUserZenginClientJToolStripMenuItem.Visible = false;
                        userZenginClientToolStripMenuItem.Visible = false;
                    }
                    userToolStripDropDownButton.ShowDropDownArrow = true;
                    break;
            }
        }

        #endregion

        #region VisibleContextMenu

        /// <summary>
        /// ツリーのコンテキストメニューを表示する
        /// </summary>
        private void visibleTreeContextMenu()
        {
            Logging.DebugBegan();
            // The checked state of visibleTreeUserUToolStripMenuItem picks which tree's context
            // menu is configured. Each context entry copies the Enabled state of the matching main
            // menu item, so the main menus must already be enabled or disabled before this runs.
            if (visibleTreeUserUToolStripMenuItem.Checked)
            {
                //user
                neoTreeUser.NeoContextMenuVisible = true;


                // The tree's new-user entry is shown when either the JX or the Zengin new-user
                // menu item is enabled.
                neoTreeUser.NewUserMenuVisible = (newUserJXClentJToolStripMenuItem.Enabled || newUserZenginClientJToolStripMenuItem.Enabled);
                neoTreeUser.NewSendFileMenuVisible = newFileSendSToolStripMenuItem.Enabled;
                neoTreeUser.NewReceiveFileMenuVisible = newFileReceiveRToolStripMenuItem.Enabled;
                neoTreeUser.EditSettingMenuVisible = editSettingsSToolStripMenuItem.Enabled;
                neoTreeUser.EditCopyMenuVisible = editCopyCToolStripMenuItem.Enabled;
                neoTreeUser.EditDeleteMenuVisible = editDeleteDToolStripMenuItem.Enabled;
                neoTreeUser.ExecuteMenuVisible = executeExecuteEToolStripMenuItem.Enabled;
            }
            else
            {
                //schedule
                neoTreeAfp.NeoContextMenuVisible = true;
                // The schedule tree gets flow, schedule, file-monitor and filter entries instead
                // of the user tree's new-user and new-file entries. Settings, copy, delete and
                // execute come from the same main menu items on both trees.
                neoTreeAfp.NewFlowMenuVisible = newFlowLToolStripMenuItem.Enabled;
                neoTreeAfp.NewScheduleVisible = newScheduleSToolStripMenuItem.Enabled;
                neoTreeAfp.NewFileMonitorVisible = newFileMonitorMToolStripMenuItem.Enabled;
                neoTreeAfp.EditSettingMenuVisible = editSettingsSToolStripMenuItem.Enabled;
                neoTreeAfp.EditCopyMenuVisible = editCopyCToolStripMenuItem.Enabled;
                neoTreeAfp.EditDeleteMenuVisible = editDeleteDToolStripMenuItem.Enabled;
                neoTreeAfp.ExecuteMenuVisible = executeExecuteEToolStripMenuItem.Enabled;
                neoTreeAfp.FilterOnVisible = visibleFilterOnToolStripMenuItem.Enabled;
                neoTreeAfp.FilterOffVisible = visibleFilterOffToolStripMenuItem.Enabled;
            }
        }

        #endregion

        #region LogPane

        /// <summary>
        /// LogPaneのコンテキストメニューを非表示にする
        /// </summary>
        /// <param name="transaction">対象トランザクション</param>
        /// <param name="isReExecuteVisible">再実行ボタンの表示/非表示フラグ</param>
        /// <param name="isSetBeginVisible">先頭から再開ボタンの表示/非表示フラグ</param>
        /// <param name="isSetEndVisible">最終から再開ボタンの表示/非表示フラグ</param>
        private void visibleLogPaneContextMenu(string transaction, bool isReExecuteVisible, bool isSetBeginVisible, bool isSetEndVisible)
        {
            // This method only ever hides items and never makes one visible. A visible item is
            // hidden when its flag is true and the token it needs is missing from the resolved
            // menu values.
            Logging.DebugBegan();

            try
            {
                //Gui.xml
                //menu:対象メニューのNameを記述する
                var menuNode = new StringBuilder();
                // The transaction name chooses the menu node read from Gui.xml: USendFile and
                // LSendFileOfFlow have their own nodes, and every other transaction falls back to
                // the None node.
                if (transaction.Equals(Common.TransactionType.USendFile.ToString()))
                {
                    menuNode.Append("USendFile");
                }
                else if (transaction.Equals(Common.TransactionType.LSendFileOfFlow.ToString()))
                {
                    menuNode.Append("LSendFileOfFlow");
                }
                else
                {
                    menuNode.Append("None");
                }

                //value="ReExecute,SetBeginDateTime,SetEndDateTime"
                var menuValue = getMenuResourceValue(ResourceType.MenuNode, menuNode.ToString()).Split(',');
                //→"X,XX,XXX" に変換する
                var valueList = getMenuLicenseValue(menuValue, transaction).Split(',');

                //見えるべきメニューを見えないようにする
                var enableMenu = new StringBuilder();
                // The license-adjusted values are joined with ", " so each check below can search
                // one string. For example, the values A and B become "A, B".
                foreach (var value in valueList)
                {
                    if (enableMenu.Length > 0)
                    {
                        enableMenu.Append(", ");
                    }
                    enableMenu.Append(value);
                }
                //再実行ボタン
                if (isReExecuteVisible && enableMenu.ToString().IndexOf("XX") == -1)
                {
                    // The test is a plain substring search over the joined string, so a matching
                    // token anywhere in any value keeps the item visible.
                    paneReExecuteToolStripMenuItem.Visible = false;
                }
                //先頭から再開ボタン
                if (isSetBeginVisible && enableMenu.ToString().IndexOf("VO") == -1)
                {
                    // The begin and end resume items test for the same token. When both flags are
                    // true they are therefore hidden or kept together.
                    paneSetBeginDateTimeToolStripMenuItem.Visible = false;
                }
                //最終から再開ボタン
                if (isSetEndVisible && enableMenu.ToString().IndexOf("VO") == -1)
                {
                    paneSetEndDateTimeToolStripMenuItem.Visible = false;
                }
            }
            catch (Exception e)
            {
                // Exceptions are logged and swallowed, and any item hidden before the failure
                // stays hidden.
                Logging.DebugException(e);
            }
        }

        #endregion

        #region WCF

        /// <summary>
        /// システムホストのWCFを起動する
        /// </summary>
        private void wcfStart()
        {
            Logging.DebugBegan();
            try
            {
                // Passing an object to ServiceHost makes WCF serve every call with that single
                // WcfService instance. The endpoint uses a named-pipe binding, which accepts
                // callers on the local machine only, at the address Common.GetWcfEndPointAddress
                // returns for the Info service.
                var service = new WcfService();
                _Host = new ServiceHost(service);
                var bind = new NetNamedPipeBinding();
                _Host.AddServiceEndpoint(typeof(IWcfService), bind, Common.GetWcfEndPointAddress(Common.WcfServices.Info));
                _Host.Open();
            }
            catch (Exception e)
            {
                // If creating or opening the host fails, the error is only logged and the form
                // carries on without the endpoint.
                Logging.DebugException(e);
            }
        }

        /// <summary>
        /// システムホストのWCFを終了する
        /// </summary>
        private void wcfEnd()
        {
            Logging.DebugBegan();
            try
            {
                // Close shuts the host down gracefully within its default timeout. Any exception
                // it throws is logged and swallowed.
                _Host.Close();
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }
        }

        #endregion

        #region Xml

        /// <summary>
        /// Xmlにより設定ファイルを読み込む
        /// </summary>
        /// <param name="filePath">設定ファイルパス</param>
        /// <returns>
        /// Xmlドキュメント
        /// </returns>
        private XDocument xmlRead(string filePath)
        {
            Logging.DebugBegan();

            // Starting from an empty XDocument means a missing or unreadable file returns an empty
            // document rather than null.
            var document = new XDocument();

            //ファイルデータストリームで開く
            try
            {
                // FileShare.ReadWrite lets the file be opened even while another process holds it
                // open for reading or writing.
                using (var fs = new FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                {
                    // The text is decoded as UTF-8. This StreamReader constructor still detects a
                    // byte-order mark, so a marked file in another Unicode encoding is read
                    // correctly.
                    using (var sr = new StreamReader(fs, Encoding.UTF8))
                    {
                        document = XDocument.Load(sr);
                    }
                }
            }
            //エラー発生時
            catch (Exception e)
            {
                Logging.DebugException(e);
            }
            return document;
        }

        /// <summary>
        /// XmlからLogを出力する
        /// </summary>
        /// <param name="isAuto">自動表示フラグ [True:自動 False:手動]</param>
        private void xmlToLogs(bool isAuto)
        {
            Logging.DebugBegan();
            // Common.Logs is set to an empty sequence before the two createLogs calls, so nothing
            // from an earlier load remains when they start.
            _NeoCommon.Logs = XElement.EmptySequence;
            // Execute logs are processed first, then operation logs, each with the same range. The
            // begin and end strings are parsed with Common.TryParseDateTime and cut down to
            // eight-digit yyyyMMdd day values, so the time part plays no role in choosing the
            // days.
            createLogs(Path.Combine(_NeoCommon.ApplicationPath, _NeoLogger.OutputExecuteLogFolder), Common.TryParseDateTime(_BeginDateTime).ToString("yyyyMMdd"), Common.TryParseDateTime(_EndDateTime).ToString("yyyyMMdd"));
            createLogs(Path.Combine(_NeoCommon.ApplicationPath, _NeoLogger.OutputOperationLogFolder), Common.TryParseDateTime(_BeginDateTime).ToString("yyyyMMdd"), Common.TryParseDateTime(_EndDateTime).ToString("yyyyMMdd"));
        }

        #endregion
    }
}
