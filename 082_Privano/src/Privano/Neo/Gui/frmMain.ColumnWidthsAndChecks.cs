/*
 * Main-form helpers that size the columns of the file maintenance, schedule and operation log
 * grids, and keep menu items, toolbar buttons and tabs in step with the chosen log sort order,
 * tree view and toolbar visibility. checkSchema sends each selected setting type and protocol to
 * its own validator and passes the collected errors to showErrorMessage, which shows them in one
 * dialog and returns whether there were none. conimeExecute runs a helper executable and ends the
 * process if it fails. ShowLog rebuilds the operation log view and its page counters from the
 * filter flags and the shared _NeoCommon log sequences, then releases those sequences.
 */
namespace Privano.Neo.Gui
{
    using Privano.Neo.Afp.Biz;
    using Privano.Neo.Gui.Resources;
    using Privano.Neo.UI;
    using Privano.Neo.Zgn.Biz;
    using System;
    using System.Collections;
    using System.Diagnostics;
    using System.Linq;
    using System.Reflection;
    using System.Runtime.CompilerServices;
    using System.Text;
    using System.Windows.Forms;
    using System.Xml.Linq;

    public partial class frmMain : Form
    {
        /// <summary>
        /// Gives every column a width and lets fmInputDataFileName take the space left in the
        /// visible area. For example, a 800 px grid with a 17 px scrollbar leaves 783; if the other
        /// seven columns sum to 600 and the content-fit input column is 100, it becomes 783 - 600 -
        /// 3 = 180, then is raised to the configured minimum if that is larger.
        /// </summary>
        private void adjustFileMaintenancePaneColumnWidth(bool isLoad)
        {
            Logging.DebugBegan();
            try
            {
                // The usable width excludes the vertical scrollbar when it is shown, so the filler
                // column does not run under it.
                int width = this.dgvMaintenanse.Width;
                if (this.dgvMaintenanse.VerticalSchroolBar.Visible)
                {
                    width -= this.dgvMaintenanse.VerticalSchroolBarWidth;
                }
                // AllCells makes the grid fit each column to its content, so the widths read next
                // are content widths. Setting the mode back to None afterwards keeps the explicit
                // widths assigned below from being overridden by auto sizing.
                this.dgvMaintenanse.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells;
                int statusColumnWidth = this.dgvMaintenanse.Columns["fmStatusCode"].Width;
                int receiveDateTimeColumnWidth = this.dgvMaintenanse.Columns["fmReceiveDateTime"].Width;
                int sendOrReceiveTypeColumnWidth = this.dgvMaintenanse.Columns["fmSendOrReceiveType"].Width;
                int userColumnWidth = this.dgvMaintenanse.Columns["fmUserName"].Width;
                int flowColumnWidth = this.dgvMaintenanse.Columns["fmFlowName"].Width;
                int fileColumnWidth = this.dgvMaintenanse.Columns["fmFileName"].Width;
                int inputDataFileNameColumnWidth = this.dgvMaintenanse.Columns["fmInputDataFileName"].Width;
                int protocolColumnWidth = this.dgvMaintenanse.Columns["fmProtocolName"].Width;
                this.dgvMaintenanse.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None;

                // Configured widths are applied only on load. On later calls, such as resizes, the
                // seven fixed columns keep their current widths and only the filler column is
                // recomputed. Each content width is passed to SetColumnWidth together with the
                // configured value.
                if(isLoad) {
                	this.dgvMaintenanse.Columns["fmStatusCode"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(FileMaintenancePane.StatusColumnWidth), statusColumnWidth);
                	this.dgvMaintenanse.Columns["fmSendOrReceiveType"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(FileMaintenancePane.SendOrReceiveTypeColumnWidth), sendOrReceiveTypeColumnWidth);
                	this.dgvMaintenanse.Columns["fmReceiveDateTime"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(FileMaintenancePane.ReceiveDateTimeColumnWidth), receiveDateTimeColumnWidth);
                	this.dgvMaintenanse.Columns["fmUserName"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(FileMaintenancePane.UserColumnWidth), userColumnWidth);
                	this.dgvMaintenanse.Columns["fmFlowName"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(FileMaintenancePane.FlowColumnWidth), flowColumnWidth);
                	this.dgvMaintenanse.Columns["fmFileName"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(FileMaintenancePane.FileColumnWidth), fileColumnWidth);
                	this.dgvMaintenanse.Columns["fmProtocolName"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(FileMaintenancePane.ProtocolColumnWidth), protocolColumnWidth);
                }

                // Sum of the seven fixed columns after any load-time widths were set.
                // fmInputDataFileName is left out because it receives the remainder.
                int otherColumnWidth = ((((this.dgvMaintenanse.Columns["fmStatusCode"].Width + this.dgvMaintenanse.Columns["fmSendOrReceiveType"].Width) + this.dgvMaintenanse.Columns["fmReceiveDateTime"].Width) + this.dgvMaintenanse.Columns["fmUserName"].Width) + this.dgvMaintenanse.Columns["fmFlowName"].Width) + this.dgvMaintenanse.Columns["fmFileName"].Width + this.dgvMaintenanse.Columns["fmProtocolName"].Width;
                // The filler column grows into the free space only when its content width is
                // smaller than that space. Otherwise it keeps its content width, and the grid can
                // scroll horizontally.
                if (inputDataFileNameColumnWidth < (width - otherColumnWidth))
                {
                    this.dgvMaintenanse.Columns["fmInputDataFileName"].Width = (width - otherColumnWidth) - 3;
                }
                else
                {
                    this.dgvMaintenanse.Columns["fmInputDataFileName"].Width = inputDataFileNameColumnWidth;
                }
                // Applies a floor from the pane settings, so a narrow window or a crowded row
                // still leaves the filler column at least that wide.
                if (this.dgvMaintenanse.Columns["fmInputDataFileName"].Width < Common.TryParseInt(FileMaintenancePane.InputDateFileNameColumnWidth))
                {
                    this.dgvMaintenanse.Columns["fmInputDataFileName"].Width = Common.TryParseInt(FileMaintenancePane.InputDateFileNameColumnWidth);
                }
            }
            catch (Exception exception)
            {
                Logging.DebugException(exception);
            }
        }

        /// <summary>
        /// Same sizing scheme as the file maintenance grid. Eight fixed columns take configured or
        /// current widths, and nsPrevDateTime fills the remaining width, less 3, with a configured
        /// minimum.
        /// </summary>
        private void adjustNextSchedulePaneColumnWidth(bool isLoad)
        {
            Logging.DebugBegan();
            try
            {
                int width = this.dgvScheduleList.Width;
                if (this.dgvScheduleList.VerticalSchroolBar.Visible)
                {
                    width -= this.dgvScheduleList.VerticalSchroolBarWidth;
                }
                this.dgvScheduleList.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells;
                // These content-fit widths are captured while AllCells is in effect.
                // prevDateTimeColumnWidth is used as the fallback width of the filler column.
                int scheduleDateTimeColumnWidth = this.dgvScheduleList.Columns["nsScheduleDateTime"].Width;
                int statusColumnWidth = this.dgvScheduleList.Columns["nsStatus"].Width;
                int executeDateTimeColumnWidth = this.dgvScheduleList.Columns["nsExecuteDateTime"].Width;
                int executeResultColumnWidth = this.dgvScheduleList.Columns["nsExecuteResult"].Width;
                int scheduleNameColumnWidth = this.dgvScheduleList.Columns["nsScheduleName"].Width;
                int userColumnWidth = this.dgvScheduleList.Columns["nsUser"].Width;
                int flowColumnWidth = this.dgvScheduleList.Columns["nsFlowName"].Width;
                int scheduleIntervalColumnWidth = this.dgvScheduleList.Columns["nsScheduleInterval"].Width;
                int prevDateTimeColumnWidth = this.dgvScheduleList.Columns["nsPrevDateTime"].Width;
                this.dgvScheduleList.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None;

                // nsPrevDateTime has no load-time width of its own. Its only configured value is
                // the minimum applied after the remainder is computed.
                if(isLoad) {
                	this.dgvScheduleList.Columns["nsScheduleDateTime"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(NextSchedulePane.ScheduleDateTimeColumnWidth), scheduleDateTimeColumnWidth);
                	this.dgvScheduleList.Columns["nsStatus"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(NextSchedulePane.StatusColumnWidth), statusColumnWidth);
                	this.dgvScheduleList.Columns["nsExecuteDateTime"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(NextSchedulePane.ExecuteDateTimeColumnWidth), executeDateTimeColumnWidth);
                	this.dgvScheduleList.Columns["nsExecuteResult"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(NextSchedulePane.ExecuteResultColumnWidth), executeResultColumnWidth);
                	this.dgvScheduleList.Columns["nsScheduleName"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(NextSchedulePane.ScheduleNameColumnWidth), scheduleNameColumnWidth);
                	this.dgvScheduleList.Columns["nsUser"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(NextSchedulePane.UserColumnWidth), userColumnWidth);
                	this.dgvScheduleList.Columns["nsFlowName"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(NextSchedulePane.FlowColumnWidth), flowColumnWidth);
                	this.dgvScheduleList.Columns["nsScheduleInterval"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(NextSchedulePane.ScheduleIntervalColumnWidth), scheduleIntervalColumnWidth);
                }

                // Total of the eight fixed columns, whose remainder from the usable width is
                // offered to nsPrevDateTime.
                int otherColumnWidth = ((((((this.dgvScheduleList.Columns["nsScheduleDateTime"].Width + this.dgvScheduleList.Columns["nsStatus"].Width) + this.dgvScheduleList.Columns["nsExecuteDateTime"].Width) + this.dgvScheduleList.Columns["nsExecuteResult"].Width) + this.dgvScheduleList.Columns["nsScheduleName"].Width) + this.dgvScheduleList.Columns["nsUser"].Width) + this.dgvScheduleList.Columns["nsFlowName"].Width) + this.dgvScheduleList.Columns["nsScheduleInterval"].Width;
                if (prevDateTimeColumnWidth < (width - otherColumnWidth))
                {
                    this.dgvScheduleList.Columns["nsPrevDateTime"].Width = (width - otherColumnWidth) - 3;
                }
                else
                {
                    this.dgvScheduleList.Columns["nsPrevDateTime"].Width = prevDateTimeColumnWidth;
                }
                // Keeps nsPrevDateTime at least as wide as
                // NextSchedulePane.PrevDateTimeColumnWidth, even if this makes the row wider than
                // the grid.
                if (this.dgvScheduleList.Columns["nsPrevDateTime"].Width < Common.TryParseInt(NextSchedulePane.PrevDateTimeColumnWidth))
                {
                    this.dgvScheduleList.Columns["nsPrevDateTime"].Width = Common.TryParseInt(NextSchedulePane.PrevDateTimeColumnWidth);
                }
            }
            catch (Exception exception)
            {
                Logging.DebugException(exception);
            }
        }

        /// <summary>
        /// Same scheme for the operation log grid. Five fixed columns, and Message takes the full
        /// remainder. Unlike the other two grids, nothing is subtracted from the remainder and no
        /// minimum is applied afterwards.
        /// </summary>
        private void adjustOperationLogPaneColumnWidth(bool isLoad)
        {
            Logging.DebugBegan();
            try
            {
                int width = this.dgvOperation.Width;
                if (this.dgvOperation.VerticalSchroolBar.Visible)
                {
                    width -= this.dgvOperation.VerticalSchroolBarWidth;
                }
                this.dgvOperation.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells;
                int scheduleDateTimeColumnWidth = this.dgvOperation.Columns["ScheduleDateTime"].Width;
                int logDateTimeColumnWidth = this.dgvOperation.Columns["LogDateTime"].Width;
                int statusColumnWidth = this.dgvOperation.Columns["Status"].Width;
                int logIDColumnWidth = this.dgvOperation.Columns["LogID"].Width;
                int starterColumnWidth = this.dgvOperation.Columns["Starter"].Width;
                int messageColumnWidth = this.dgvOperation.Columns["Message"].Width;
                // Returning to None keeps the widths assigned below, including Message, from being
                // replaced by content sizing.
                this.dgvOperation.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None;

                if(isLoad) {
                	this.dgvOperation.Columns["ScheduleDateTime"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(OperationLogPane.ScheduleDateTimeColumnWidth), scheduleDateTimeColumnWidth);
                	this.dgvOperation.Columns["LogDateTime"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(OperationLogPane.LogDateTimeColumnWidth), logDateTimeColumnWidth);
                	this.dgvOperation.Columns["Status"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(OperationLogPane.StatusColumnWidth), statusColumnWidth);
                	this.dgvOperation.Columns["LogID"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(OperationLogPane.LogIDColumnWidth), logIDColumnWidth);
                	this.dgvOperation.Columns["Starter"].Width = UI.Utilitiy.SetColumnWidth(Common.TryParseInt(OperationLogPane.StarterColumnWidth), starterColumnWidth);
                }

                int otherColumnWidth = ((((this.dgvOperation.Columns["ScheduleDateTime"].Width + this.dgvOperation.Columns["LogDateTime"].Width) + this.dgvOperation.Columns["Status"].Width) + this.dgvOperation.Columns["LogID"].Width) + this.dgvOperation.Columns["Starter"].Width);
                // Example: usable width 900 and fixed columns totalling 700 give Message 200 if
                // its content width was under 200. Otherwise it keeps its content width.
                if (messageColumnWidth < (width - otherColumnWidth))
                {
                    this.dgvOperation.Columns["Message"].Width = width - otherColumnWidth;
                }
                else
                {
                    this.dgvOperation.Columns["Message"].Width = messageColumnWidth;
                }
            }
            catch (Exception exception)
            {
                Logging.DebugException(exception);
            }
        }

        /// <summary>
        /// Product name from the executing assembly's AssemblyProductAttribute, read without
        /// inherited attributes. Gives an empty string when the attribute is absent.
        /// </summary>
        private static string assemblyProduct
        {
            get
            {
                object[] customAttributes = Assembly.GetExecutingAssembly().GetCustomAttributes(typeof(AssemblyProductAttribute), false);
                if (customAttributes.Length == 0)
                {
                    return "";
                }
                return ((AssemblyProductAttribute)customAttributes[0]).Product;
            }
        }

        private static string assemblyCopyright
        {
            get
            {
                object[] customAttributes = Assembly.GetExecutingAssembly().GetCustomAttributes(typeof(AssemblyCopyrightAttribute), false);
                if (customAttributes.Length == 0)
                {
                    return "";
                }
                return ((AssemblyCopyrightAttribute)customAttributes[0]).Copyright;
            }
        }

        /// <summary>
        /// Reads the date-order menu item as the source of truth and mirrors it onto the
        /// execute-order menu item and both toolbar buttons. It then sets the primary and secondary
        /// log ordering keys, the header sort mode, the _LogPaneSort value and the LogDateTime
        /// header text. When isLoading is true, the wait cursor and the repaint are skipped, so
        /// other setup can finish first.
        /// </summary>
        private void checkedSortOrder(bool isLoading)
        {
            Logging.DebugBegan();
            if(!isLoading) {
                this.Cursor = Cursors.WaitCursor;
            }
            // Only visibleSortOrderDateDToolStripMenuItem is read. The other three controls are
            // forced to agree with it, so they can never show both orders at once.
            bool isDateOrder = this.visibleSortOrderDateDToolStripMenuItem.Checked;
            this.visibleSortOrderExecuteEToolStripMenuItem.Checked = !isDateOrder;
            this.orderByDateToolStripButton.Checked = isDateOrder;
            this.orderByExecuteToolStripButton.Checked = !isDateOrder;
            string headerText = string.Empty;
            if (isDateOrder)
            {
                // Date order sorts by LogDateTime first and RelationID second. These keys are what
                // ShowLog passes to createTopLogs.
                this._FirstOrder = "LogDateTime";
                this._SecondOrder = "RelationID";
                // The loop stops one short of ColumnCount, so the last column's sort mode is not
                // changed by either branch.
                for (int i = 0; i < (this.dgvOperation.ColumnCount - 1); i++)
                {
                    this.dgvOperation.Columns[i].SortMode = DataGridViewColumnSortMode.Automatic;
                }
                this._LogPaneSort = "date";
                headerText = headerText + this._ColumnHeaderLogDate;
            }
            else
            {
                // Execute order swaps the keys and turns off header-click sorting, so rows stay in
                // RelationID order.
                this._FirstOrder = "RelationID";
                this._SecondOrder = "LogDateTime";
                for (int j = 0; j < (this.dgvOperation.ColumnCount - 1); j++)
                {
                    this.dgvOperation.Columns[j].SortMode = DataGridViewColumnSortMode.NotSortable;
                }
                this._LogPaneSort = "execute";
                headerText = headerText + this._ColumnHeaderExecute;
            }
            // The LogDateTime column header and tooltip name the active order, taken from
            // _ColumnHeaderLogDate or _ColumnHeaderExecute.
            this.dgvOperation.Columns["LogDateTime"].HeaderText = headerText;
            this.dgvOperation.Columns["LogDateTime"].ToolTipText = headerText;

            if(!isLoading)
            {
				// The repaint rebuilds the pane with the new ordering keys, and the cursor is
				// reset only after the repaint returns.
				this.repaintOperationLogPane();
				this.Cursor = Cursors.Default;
			}
        }

        /// <summary>
        /// The user-tree menu item decides the view. The flow-tree item is set to its opposite, and
        /// the matching tab is selected with its tree's root node chosen. Menu and toolbar
        /// enablement is then refreshed for the new selection, and focus moves to the tab control.
        /// </summary>
        private void checkedTreeViewType()
        {
            Logging.DebugBegan();
            bool isUserTree = this.visibleTreeUserUToolStripMenuItem.Checked;
            this.visibleTreeFlowLToolStripMenuItem.Checked = !isUserTree;
            if (this.visibleTreeUserUToolStripMenuItem.Checked)
            {
                this.tabTree.SelectedTab = this.tabPageUser;
                this.neoTreeUser.SelectedRoot();
            }
            else
            {
                this.tabTree.SelectedTab = this.tabPageFlow;
                this.neoTreeAfp.SelectedRoot();
            }
            this.enableMenuAndTool();
            this.tabTree.Focus();
        }

        /// <summary>
        /// Returns true when errList is empty. Otherwise it joins every ErrorMessage, each followed
        /// by a newline, into one error dialog titled with the form's caption and returns false.
        /// For two errors the dialog text is "A", newline, "B", newline.
        /// </summary>
        private bool showErrorMessage(ErrorList errList)
        {
            Logging.DebugBegan();
            bool hasNoError = true;
            if (errList.Count > 0)
            {
                hasNoError = false;
                StringBuilder builder = new StringBuilder();
                foreach (ErrorInfo info in errList)
                {
                    builder.Append(info.ErrorMessage);
                    builder.Append(Environment.NewLine);
                }
                Common.ShowMessageError(builder.ToString(), this.Text);
            }
            return hasNoError;
        }

        /// <summary>
        /// Validates the settings behind the selected tree item before it is edited or copied, and
        /// shows any errors. It returns true only when a matching validator ran and reported no
        /// errors. A selected type or protocol with no branch here returns false without any
        /// message.
        /// </summary>
        private bool checkSchema(string mode, SelectedType selectedType, string protocol, string user, string file, string flow)
        {
            bool isValid = false;
            try
            {
                // Two lists are used. errorList is filled by CheckXmlSchema through ref, and
                // errList holds the result of errorsOf for the ZGN and flow validators.
                ErrorList errList = null;
                ErrorList errorList = new ErrorList();
                if (selectedType == SelectedType.ReceiveDatabox)
                {
                    // TML settings are validated per user through _NeoSettings.CheckXmlSchema, and
                    // the same call is used in each selected-type branch below.
                    if (protocol.Equals(Common.Protocol.TML.ToString()))
                    {
                        this._NeoSettings.CheckXmlSchema(user, ref errorList);
                        isValid = this.showErrorMessage(errorList);
                    }
                    else if (protocol.Equals(Common.Protocol.ZGN.ToString()))
                    {
                        Privano.Neo.Zgn.Biz.UserSetting userSetting = new Privano.Neo.Zgn.Biz.UserSetting();
                        // Only the exact string "Edit" selects Edit. Any other mode, including
                        // differing case, selects Copy.
                        if (mode.Equals("Edit"))
                        {
                            errList = errorsOf(userSetting.Edit(user, true));
                        }
                        else
                        {
                            errList = errorsOf(userSetting.Copy(user, true));
                        }
                        isValid = this.showErrorMessage(errList);
                    }
                }
                else if (selectedType == SelectedType.ReceiveBox)
                {
                    // For ReceiveBox only TML has a check. Any other protocol leaves isValid
                    // false.
                    if (protocol.Equals(Common.Protocol.TML.ToString()))
                    {
                        this._NeoSettings.CheckXmlSchema(user, ref errorList);
                        isValid = this.showErrorMessage(errorList);
                    }
                }
                else if (selectedType == SelectedType.ReceiveFile)
                {
                    if (protocol.Equals(Common.Protocol.TML.ToString()))
                    {
                        this._NeoSettings.CheckXmlSchema(user, ref errorList);
                        isValid = this.showErrorMessage(errorList);
                    }
                    else if (protocol.Equals(Common.Protocol.ZGN.ToString()))
                    {
                        Privano.Neo.Zgn.Biz.ReceiveFileSetting receiveFileSetting = new Privano.Neo.Zgn.Biz.ReceiveFileSetting();
                        if (mode.Equals("Edit"))
                        {
                            // The ZGN receive-file and send-file checks take both user and file,
                            // while the user-setting check above takes only user.
                            errList = errorsOf(receiveFileSetting.Edit(user, file, true));
                        }
                        else
                        {
                            errList = errorsOf(receiveFileSetting.Copy(user, file, true));
                        }
                        isValid = this.showErrorMessage(errList);
                    }
                }
                else if (selectedType == SelectedType.SendFile)
                {
                    if (protocol.Equals(Common.Protocol.TML.ToString()))
                    {
                        this._NeoSettings.CheckXmlSchema(user, ref errorList);
                        isValid = this.showErrorMessage(errorList);
                    }
                    else if (protocol.Equals(Common.Protocol.ZGN.ToString()))
                    {
                        Privano.Neo.Zgn.Biz.SendFileSetting sendFileSetting = new Privano.Neo.Zgn.Biz.SendFileSetting();
                        if (mode.Equals("Edit"))
                        {
                            errList = errorsOf(sendFileSetting.Edit(user, file, true));
                        }
                        else
                        {
                            errList = errorsOf(sendFileSetting.Copy(user, file, true));
                        }
                        isValid = this.showErrorMessage(errList);
                    }
                }
                else if (selectedType == SelectedType.Flow)
                {
                    // Flow checks pass protocol and flow name instead of user, with the same
                    // Edit-or-Copy choice by mode.
                    ApplicationFlowBiz applicationFlowBiz = new ApplicationFlowBiz();
                    if (mode.Equals("Edit"))
                    {
                        errList = errorsOf(applicationFlowBiz.Edit(protocol, flow, true));
                    }
                    else
                    {
                        errList = errorsOf(applicationFlowBiz.Copy(protocol, flow, true));
                    }
                    isValid = this.showErrorMessage(errList);
                }
                else if (selectedType == SelectedType.FlowBox)
                {
                    // FlowBox always uses Edit, whatever the mode, passing user as the second
                    // argument together with the fixed string "Receive".
                    errList = errorsOf(new ApplicationFlowBiz().Edit(protocol, user, "Receive"));
                    isValid = this.showErrorMessage(errList);
                }
                else if (selectedType == SelectedType.Schedule)
                {
                    // Schedule and file monitor checks ignore mode, protocol, user, file and flow.
                    // Their CheckSchema result goes straight to showErrorMessage.
                    Privano.Neo.Schedule.Biz.Setting scheduleSetting = new Privano.Neo.Schedule.Biz.Setting();
                    isValid = this.showErrorMessage(scheduleSetting.CheckSchema());
                }
                else if (selectedType == SelectedType.FileMonitor)
                {
                    Privano.Neo.FileMonitor.Biz.Setting fileMonitorSetting = new Privano.Neo.FileMonitor.Biz.Setting();
                    isValid = this.showErrorMessage(fileMonitorSetting.CheckSchema());
                }
            }
            catch (Exception exception)
            {
                // An exception is only logged. The method then returns whatever isValid held,
                // which is false unless a check had already finished.
                Logging.DebugException(exception);
            }
            return isValid;
        }

        private void checkToolBar()
        {
            Logging.DebugBegan();
            // _IsShowToolBar drives both the toolbar's visibility and the check mark of its menu
            // item, so the two stay in agreement.
            this.toolStrip.Visible = this._IsShowToolBar;
            this.visibleToolBarTToolStripMenuItem.Checked = this._IsShowToolBar;
        }

        /// <summary>
        /// Runs NeoChkConime.exe hidden and waits for it to exit. A non-zero exit code, or any
        /// exception while starting or waiting, ends the whole application after a fatal operation
        /// log entry and an error dialog.
        /// </summary>
        private void conimeExecute()
        {
            Logging.DebugBegan();
            int exitCode = 0;
            try
            {
                ProcessStartInfo startInfo = new ProcessStartInfo
                {
                    FileName = Common.GetAssembly("NeoChkConime.exe"),
                    CreateNoWindow = true,
                    WindowStyle = ProcessWindowStyle.Hidden,
                    UseShellExecute = true
                };
                Process process = Process.Start(startInfo);
                process.WaitForExit();
                exitCode = process.ExitCode;
            }
            catch (Exception exception)
            {
                // An exception is turned into a non-zero code, so the finally block handles it the
                // same way as a failing run.
                exitCode = 2;
                Logging.DebugException(exception);
            }
            finally
            {
                // The operation log entry and the message both use ID 10000040. The dialog shows
                // the fixed message, a blank line, then the guidance text.
                if (exitCode != 0)
                {
                    this._NeoLogger.OperationID = "10000040";
                    this._NeoLogger.OperationStatus = Logging.OperationStatusType.Fatal;
                    this._NeoLogger.OperationAppend(new string[] { this.Text });
                    this._NeoCommon.MessageID = "10000040";
                    Common.ShowMessageError(this._NeoCommon.GetFixedMessage() + Environment.NewLine + Environment.NewLine + this._NeoCommon.GetGuidance(), this.Text);
                    // Environment.Exit ends the process here with exit code 0, so nothing after a
                    // failed check runs.
                    Environment.Exit(0);
                }
            }
        }

        /// <summary>
        /// Rebuilds the operation log grid in fixed order: load logs from XML, filter them by the
        /// status flags, rebuild the top-log page with the current ordering keys and hidden log
        /// IDs, then show it. Afterwards it sets the page counters and releases the shared log
        /// sequences.
        /// </summary>
        public void ShowLog(bool onInfo, bool onWarn, bool onError, bool onFatal, bool onSuccess, bool onFailure, bool onCancel, ArrayList hiddenLogIDs, bool isHiddenLogID)
        {
            Logging.DebugBegan();
            // The wait cursor is set here. It is restored in the finally block only when no other
            // processing is flagged on _NeoCommon.
            this.Cursor = Cursors.WaitCursor;
            this.xmlToLogs(this._IsAutoUpdate);
            this.logsToSelectedLogs(onInfo, onWarn, onError, onFatal, onSuccess, onFailure, onCancel);
            // TopLogs is emptied before createTopLogs, so the page built next does not include
            // entries from an earlier call.
            this._NeoCommon.TopLogs = XElement.EmptySequence;
            this.createTopLogs(this._FirstOrder, this._SecondOrder, hiddenLogIDs, isHiddenLogID);
            this.showDgvOperation(hiddenLogIDs, isHiddenLogID);
            try
            {
                // When _IsOutOfMemory is true, the page counters and the prev/next state are left
                // unchanged.
                if (!this._IsOutOfMemory)
                {
                    // Both counts are taken as decimals, so the division below keeps its fraction
                    // and Math.Ceiling can round it up.
                    decimal selectedLogCount = this._NeoCommon.SelectedLogs.Count<XElement>();
                    decimal topLogCount = this._NeoCommon.TopLogs.Count<XElement>();
                    if ((topLogCount > 0M) && (selectedLogCount > 0M))
                    {
                        // Page count is the ceiling of selected logs over logs per page. For
                        // example, 250 selected with 100 on the page gives 2.5, then 3. Both the
                        // current index and the maximum are set to this value.
                        this._PageIndex = Common.TryParseInt(Math.Ceiling(selectedLogCount / topLogCount).ToString());
                        this._PageIndexMax = this._PageIndex;
                    }
                    else
                    {
                        // If either count is zero, paging falls back to a single page.
                        this._PageIndex = 1;
                        this._PageIndexMax = 1;
                    }
                    this.enablePrevAndNext();
                }
            }
            catch (Exception exception)
            {
                Logging.DebugException(exception);
            }
            finally
            {
                // This cleanup runs even when showing or paging failed. It releases the shared log
                // sequences and asks for a garbage collection.
                this.setNullCommonLogs();
                GC.Collect();
                if (!this._NeoCommon.IsProcessing)
                {
                    this.Cursor = Cursors.Default;
                }
            }
        }
    }
}
