namespace Privano.Neo.Gui
{
    partial class frmFilter
    {
        /// <summary>
        /// 必要なデザイナ変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースが破棄される場合 true、破棄されない場合は false です。</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows フォーム デザイナで生成されたコード

        /// <summary>
        /// デザイナ サポートに必要なメソッドです。このメソッドの内容を
        /// コード エディタで変更しないでください。
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmFilter));
            this.tabControl = new System.Windows.Forms.TabControl();
            this.tabPageDisplay = new System.Windows.Forms.TabPage();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.pnlUpdateOFF = new System.Windows.Forms.Panel();
            this.btnEndDateTime = new System.Windows.Forms.Button();
            this.txtEndTime = new System.Windows.Forms.TextBox();
            this.btnBeginDateTime = new System.Windows.Forms.Button();
            this.txtBeginTime = new System.Windows.Forms.TextBox();
            this.label3 = new System.Windows.Forms.Label();
            this.label12 = new System.Windows.Forms.Label();
            this.pkrEndDate = new System.Windows.Forms.DateTimePicker();
            this.pkrBeginDate = new System.Windows.Forms.DateTimePicker();
            this.rdoOff = new System.Windows.Forms.RadioButton();
            this.rdoOn = new System.Windows.Forms.RadioButton();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.label11 = new System.Windows.Forms.Label();
            this.cboDisplayCount = new System.Windows.Forms.ComboBox();
            this.btnRange = new System.Windows.Forms.Button();
            this.tabPageFilter = new System.Windows.Forms.TabPage();
            this.groupBox5 = new System.Windows.Forms.GroupBox();
            this.pnlNonDisplay = new System.Windows.Forms.Panel();
            this.label1 = new System.Windows.Forms.Label();
            this.lstNonDisplayLog = new System.Windows.Forms.ListBox();
            this.btnAddList = new System.Windows.Forms.Button();
            this.btnDeleteList = new System.Windows.Forms.Button();
            this.rdoNonDisplay = new System.Windows.Forms.RadioButton();
            this.rdoDisplay = new System.Windows.Forms.RadioButton();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.grpOperationLogFiltering = new System.Windows.Forms.GroupBox();
            this.chkOperationInfo = new System.Windows.Forms.CheckBox();
            this.chkOperationWarn = new System.Windows.Forms.CheckBox();
            this.chkOperationFatal = new System.Windows.Forms.CheckBox();
            this.chkOperationError = new System.Windows.Forms.CheckBox();
            this.grpExecuteLogFiltering = new System.Windows.Forms.GroupBox();
            this.chkExecuteFailure = new System.Windows.Forms.CheckBox();
            this.chkExecuteCancel = new System.Windows.Forms.CheckBox();
            this.chkExecuteSuccess = new System.Windows.Forms.CheckBox();
            this.rdoOperation = new System.Windows.Forms.RadioButton();
            this.rdoExecute = new System.Windows.Forms.RadioButton();
            this.rdoAll = new System.Windows.Forms.RadioButton();
            this.tabPageColor = new System.Windows.Forms.TabPage();
            this.groupBox7 = new System.Windows.Forms.GroupBox();
            this.btnColorSelectRow = new System.Windows.Forms.Button();
            this.btnColorRetryNg = new System.Windows.Forms.Button();
            this.btnColorRetryOk = new System.Windows.Forms.Button();
            this.btnColorLogEvenLine = new System.Windows.Forms.Button();
            this.label5 = new System.Windows.Forms.Label();
            this.btnColorLogOddLine = new System.Windows.Forms.Button();
            this.label10 = new System.Windows.Forms.Label();
            this.label9 = new System.Windows.Forms.Label();
            this.label7 = new System.Windows.Forms.Label();
            this.label6 = new System.Windows.Forms.Label();
            this.btnClose = new System.Windows.Forms.Button();
            this.btnInitialize = new System.Windows.Forms.Button();
            this.colorDialog = new System.Windows.Forms.ColorDialog();
            this.btnApply = new System.Windows.Forms.Button();
            this.tabControl.SuspendLayout();
            this.tabPageDisplay.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.pnlUpdateOFF.SuspendLayout();
            this.groupBox3.SuspendLayout();
            this.tabPageFilter.SuspendLayout();
            this.groupBox5.SuspendLayout();
            this.pnlNonDisplay.SuspendLayout();
            this.groupBox1.SuspendLayout();
            this.grpOperationLogFiltering.SuspendLayout();
            this.grpExecuteLogFiltering.SuspendLayout();
            this.tabPageColor.SuspendLayout();
            this.groupBox7.SuspendLayout();
            this.SuspendLayout();
            // 
            // tabControl
            // 
            this.tabControl.Controls.Add(this.tabPageDisplay);
            this.tabControl.Controls.Add(this.tabPageFilter);
            this.tabControl.Controls.Add(this.tabPageColor);
            resources.ApplyResources(this.tabControl, "tabControl");
            this.tabControl.Name = "tabControl";
            this.tabControl.SelectedIndex = 0;
            // 
            // tabPageDisplay
            // 
            this.tabPageDisplay.Controls.Add(this.groupBox2);
            this.tabPageDisplay.Controls.Add(this.groupBox3);
            this.tabPageDisplay.Controls.Add(this.btnRange);
            resources.ApplyResources(this.tabPageDisplay, "tabPageDisplay");
            this.tabPageDisplay.Name = "tabPageDisplay";
            this.tabPageDisplay.UseVisualStyleBackColor = true;
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.pnlUpdateOFF);
            this.groupBox2.Controls.Add(this.rdoOff);
            this.groupBox2.Controls.Add(this.rdoOn);
            resources.ApplyResources(this.groupBox2, "groupBox2");
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.TabStop = false;
            // 
            // pnlUpdateOFF
            // 
            this.pnlUpdateOFF.Controls.Add(this.btnEndDateTime);
            this.pnlUpdateOFF.Controls.Add(this.txtEndTime);
            this.pnlUpdateOFF.Controls.Add(this.btnBeginDateTime);
            this.pnlUpdateOFF.Controls.Add(this.txtBeginTime);
            this.pnlUpdateOFF.Controls.Add(this.label3);
            this.pnlUpdateOFF.Controls.Add(this.label12);
            this.pnlUpdateOFF.Controls.Add(this.pkrEndDate);
            this.pnlUpdateOFF.Controls.Add(this.pkrBeginDate);
            resources.ApplyResources(this.pnlUpdateOFF, "pnlUpdateOFF");
            this.pnlUpdateOFF.Name = "pnlUpdateOFF";
            // 
            // btnEndDateTime
            // 
            resources.ApplyResources(this.btnEndDateTime, "btnEndDateTime");
            this.btnEndDateTime.Name = "btnEndDateTime";
            this.btnEndDateTime.UseVisualStyleBackColor = true;
            this.btnEndDateTime.Click += new System.EventHandler(this.btnEndDateTime_Click);
            // 
            // txtEndTime
            // 
            resources.ApplyResources(this.txtEndTime, "txtEndTime");
            this.txtEndTime.Name = "txtEndTime";
            this.txtEndTime.Leave += new System.EventHandler(this.txtEndTime_Leave);
            // 
            // btnBeginDateTime
            // 
            resources.ApplyResources(this.btnBeginDateTime, "btnBeginDateTime");
            this.btnBeginDateTime.Name = "btnBeginDateTime";
            this.btnBeginDateTime.UseVisualStyleBackColor = true;
            this.btnBeginDateTime.Click += new System.EventHandler(this.btnBeginDateTime_Click);
            // 
            // txtBeginTime
            // 
            resources.ApplyResources(this.txtBeginTime, "txtBeginTime");
            this.txtBeginTime.Name = "txtBeginTime";
            this.txtBeginTime.Leave += new System.EventHandler(this.txtBeginTime_Leave);
            // 
            // label3
            // 
            resources.ApplyResources(this.label3, "label3");
            this.label3.Name = "label3";
            // 
            // label12
            // 
            resources.ApplyResources(this.label12, "label12");
            this.label12.Name = "label12";
            // 
            // pkrEndDate
            // 
            resources.ApplyResources(this.pkrEndDate, "pkrEndDate");
            this.pkrEndDate.Name = "pkrEndDate";
            this.pkrEndDate.ValueChanged += new System.EventHandler(this.pkrEndDate_ValueChanged);
            // 
            // pkrBeginDate
            // 
            resources.ApplyResources(this.pkrBeginDate, "pkrBeginDate");
            this.pkrBeginDate.Name = "pkrBeginDate";
            this.pkrBeginDate.ValueChanged += new System.EventHandler(this.pkrBeginDate_ValueChanged);
            // 
            // rdoOff
            // 
            resources.ApplyResources(this.rdoOff, "rdoOff");
            this.rdoOff.Name = "rdoOff";
            this.rdoOff.UseVisualStyleBackColor = true;
            // 
            // rdoOn
            // 
            resources.ApplyResources(this.rdoOn, "rdoOn");
            this.rdoOn.Checked = true;
            this.rdoOn.Name = "rdoOn";
            this.rdoOn.TabStop = true;
            this.rdoOn.UseVisualStyleBackColor = true;
            this.rdoOn.CheckedChanged += new System.EventHandler(this.rdoOn_CheckedChanged);
            // 
            // groupBox3
            // 
            this.groupBox3.Controls.Add(this.label11);
            this.groupBox3.Controls.Add(this.cboDisplayCount);
            resources.ApplyResources(this.groupBox3, "groupBox3");
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.TabStop = false;
            // 
            // label11
            // 
            resources.ApplyResources(this.label11, "label11");
            this.label11.Name = "label11";
            // 
            // cboDisplayCount
            // 
            this.cboDisplayCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboDisplayCount.FormattingEnabled = true;
            resources.ApplyResources(this.cboDisplayCount, "cboDisplayCount");
            this.cboDisplayCount.Name = "cboDisplayCount";
            this.cboDisplayCount.SelectedIndexChanged += new System.EventHandler(this.cboDisplayCount_SelectedIndexChanged);
            // 
            // btnRange
            // 
            resources.ApplyResources(this.btnRange, "btnRange");
            this.btnRange.Name = "btnRange";
            this.btnRange.UseVisualStyleBackColor = true;
            this.btnRange.Click += new System.EventHandler(this.btnRange_Click);
            // 
            // tabPageFilter
            // 
            this.tabPageFilter.Controls.Add(this.groupBox5);
            this.tabPageFilter.Controls.Add(this.groupBox1);
            resources.ApplyResources(this.tabPageFilter, "tabPageFilter");
            this.tabPageFilter.Name = "tabPageFilter";
            this.tabPageFilter.UseVisualStyleBackColor = true;
            // 
            // groupBox5
            // 
            this.groupBox5.Controls.Add(this.pnlNonDisplay);
            this.groupBox5.Controls.Add(this.rdoNonDisplay);
            this.groupBox5.Controls.Add(this.rdoDisplay);
            resources.ApplyResources(this.groupBox5, "groupBox5");
            this.groupBox5.Name = "groupBox5";
            this.groupBox5.TabStop = false;
            // 
            // pnlNonDisplay
            // 
            this.pnlNonDisplay.Controls.Add(this.label1);
            this.pnlNonDisplay.Controls.Add(this.lstNonDisplayLog);
            this.pnlNonDisplay.Controls.Add(this.btnAddList);
            this.pnlNonDisplay.Controls.Add(this.btnDeleteList);
            resources.ApplyResources(this.pnlNonDisplay, "pnlNonDisplay");
            this.pnlNonDisplay.Name = "pnlNonDisplay";
            // 
            // label1
            // 
            resources.ApplyResources(this.label1, "label1");
            this.label1.Name = "label1";
            // 
            // lstNonDisplayLog
            // 
            this.lstNonDisplayLog.FormattingEnabled = true;
            resources.ApplyResources(this.lstNonDisplayLog, "lstNonDisplayLog");
            this.lstNonDisplayLog.Name = "lstNonDisplayLog";
            this.lstNonDisplayLog.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended;
            this.lstNonDisplayLog.Sorted = true;
            this.lstNonDisplayLog.SelectedIndexChanged += new System.EventHandler(this.lstNonDisplayLog_SelectedIndexChanged);
            // 
            // btnAddList
            // 
            resources.ApplyResources(this.btnAddList, "btnAddList");
            this.btnAddList.Name = "btnAddList";
            this.btnAddList.UseVisualStyleBackColor = true;
            this.btnAddList.Click += new System.EventHandler(this.btnAddList_Click);
            // 
            // btnDeleteList
            // 
            resources.ApplyResources(this.btnDeleteList, "btnDeleteList");
            this.btnDeleteList.Name = "btnDeleteList";
            this.btnDeleteList.UseVisualStyleBackColor = true;
            this.btnDeleteList.Click += new System.EventHandler(this.btnDeleteList_Click);
            // 
            // rdoNonDisplay
            // 
            resources.ApplyResources(this.rdoNonDisplay, "rdoNonDisplay");
            this.rdoNonDisplay.Name = "rdoNonDisplay";
            this.rdoNonDisplay.UseVisualStyleBackColor = true;
            // 
            // rdoDisplay
            // 
            resources.ApplyResources(this.rdoDisplay, "rdoDisplay");
            this.rdoDisplay.Checked = true;
            this.rdoDisplay.Name = "rdoDisplay";
            this.rdoDisplay.TabStop = true;
            this.rdoDisplay.UseVisualStyleBackColor = true;
            this.rdoDisplay.CheckedChanged += new System.EventHandler(this.rdoDisplay_CheckedChanged);
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.grpOperationLogFiltering);
            this.groupBox1.Controls.Add(this.grpExecuteLogFiltering);
            this.groupBox1.Controls.Add(this.rdoOperation);
            this.groupBox1.Controls.Add(this.rdoExecute);
            this.groupBox1.Controls.Add(this.rdoAll);
            resources.ApplyResources(this.groupBox1, "groupBox1");
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.TabStop = false;
            // 
            // grpOperationLogFiltering
            // 
            this.grpOperationLogFiltering.Controls.Add(this.chkOperationInfo);
            this.grpOperationLogFiltering.Controls.Add(this.chkOperationWarn);
            this.grpOperationLogFiltering.Controls.Add(this.chkOperationFatal);
            this.grpOperationLogFiltering.Controls.Add(this.chkOperationError);
            resources.ApplyResources(this.grpOperationLogFiltering, "grpOperationLogFiltering");
            this.grpOperationLogFiltering.Name = "grpOperationLogFiltering";
            this.grpOperationLogFiltering.TabStop = false;
            // 
            // chkOperationInfo
            // 
            resources.ApplyResources(this.chkOperationInfo, "chkOperationInfo");
            this.chkOperationInfo.Checked = true;
            this.chkOperationInfo.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkOperationInfo.Name = "chkOperationInfo";
            this.chkOperationInfo.UseVisualStyleBackColor = true;
            this.chkOperationInfo.CheckedChanged += new System.EventHandler(this.chkOperationInfo_CheckedChanged);
            // 
            // chkOperationWarn
            // 
            resources.ApplyResources(this.chkOperationWarn, "chkOperationWarn");
            this.chkOperationWarn.Checked = true;
            this.chkOperationWarn.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkOperationWarn.Name = "chkOperationWarn";
            this.chkOperationWarn.UseVisualStyleBackColor = true;
            this.chkOperationWarn.CheckedChanged += new System.EventHandler(this.chkOperationWarn_CheckedChanged);
            // 
            // chkOperationFatal
            // 
            resources.ApplyResources(this.chkOperationFatal, "chkOperationFatal");
            this.chkOperationFatal.Checked = true;
            this.chkOperationFatal.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkOperationFatal.Name = "chkOperationFatal";
            this.chkOperationFatal.UseVisualStyleBackColor = true;
            this.chkOperationFatal.CheckedChanged += new System.EventHandler(this.chkOperationFatal_CheckedChanged);
            // 
            // chkOperationError
            // 
            resources.ApplyResources(this.chkOperationError, "chkOperationError");
            this.chkOperationError.Checked = true;
            this.chkOperationError.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkOperationError.Name = "chkOperationError";
            this.chkOperationError.UseVisualStyleBackColor = true;
            this.chkOperationError.CheckedChanged += new System.EventHandler(this.chkOperationError_CheckedChanged);
            // 
            // grpExecuteLogFiltering
            // 
            this.grpExecuteLogFiltering.Controls.Add(this.chkExecuteFailure);
            this.grpExecuteLogFiltering.Controls.Add(this.chkExecuteCancel);
            this.grpExecuteLogFiltering.Controls.Add(this.chkExecuteSuccess);
            resources.ApplyResources(this.grpExecuteLogFiltering, "grpExecuteLogFiltering");
            this.grpExecuteLogFiltering.Name = "grpExecuteLogFiltering";
            this.grpExecuteLogFiltering.TabStop = false;
            // 
            // chkExecuteFailure
            // 
            resources.ApplyResources(this.chkExecuteFailure, "chkExecuteFailure");
            this.chkExecuteFailure.Checked = true;
            this.chkExecuteFailure.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkExecuteFailure.Name = "chkExecuteFailure";
            this.chkExecuteFailure.UseVisualStyleBackColor = true;
            this.chkExecuteFailure.CheckedChanged += new System.EventHandler(this.chkExecuteFailure_CheckedChanged);
            // 
            // chkExecuteCancel
            // 
            resources.ApplyResources(this.chkExecuteCancel, "chkExecuteCancel");
            this.chkExecuteCancel.Checked = true;
            this.chkExecuteCancel.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkExecuteCancel.Name = "chkExecuteCancel";
            this.chkExecuteCancel.UseVisualStyleBackColor = true;
            this.chkExecuteCancel.CheckedChanged += new System.EventHandler(this.chkExecuteCancel_CheckedChanged);
            // 
            // chkExecuteSuccess
            // 
            resources.ApplyResources(this.chkExecuteSuccess, "chkExecuteSuccess");
            this.chkExecuteSuccess.Checked = true;
            this.chkExecuteSuccess.CheckState = System.Windows.Forms.CheckState.Checked;
            this.chkExecuteSuccess.Name = "chkExecuteSuccess";
            this.chkExecuteSuccess.UseVisualStyleBackColor = true;
            this.chkExecuteSuccess.CheckedChanged += new System.EventHandler(this.chkExecuteSuccess_CheckedChanged);
            // 
            // rdoOperation
            // 
            resources.ApplyResources(this.rdoOperation, "rdoOperation");
            this.rdoOperation.Name = "rdoOperation";
            this.rdoOperation.TabStop = true;
            this.rdoOperation.UseVisualStyleBackColor = true;
            this.rdoOperation.CheckedChanged += new System.EventHandler(this.rdoOperation_CheckedChanged);
            // 
            // rdoExecute
            // 
            resources.ApplyResources(this.rdoExecute, "rdoExecute");
            this.rdoExecute.Name = "rdoExecute";
            this.rdoExecute.TabStop = true;
            this.rdoExecute.UseVisualStyleBackColor = true;
            this.rdoExecute.CheckedChanged += new System.EventHandler(this.rdoExecute_CheckedChanged);
            // 
            // rdoAll
            // 
            this.rdoAll.Checked = true;
            resources.ApplyResources(this.rdoAll, "rdoAll");
            this.rdoAll.Name = "rdoAll";
            this.rdoAll.TabStop = true;
            this.rdoAll.UseVisualStyleBackColor = true;
            this.rdoAll.CheckedChanged += new System.EventHandler(this.rdoAll_CheckedChanged);
            // 
            // tabPageColor
            // 
            this.tabPageColor.Controls.Add(this.groupBox7);
            resources.ApplyResources(this.tabPageColor, "tabPageColor");
            this.tabPageColor.Name = "tabPageColor";
            this.tabPageColor.UseVisualStyleBackColor = true;
            // 
            // groupBox7
            // 
            this.groupBox7.Controls.Add(this.btnColorSelectRow);
            this.groupBox7.Controls.Add(this.btnColorRetryNg);
            this.groupBox7.Controls.Add(this.btnColorRetryOk);
            this.groupBox7.Controls.Add(this.btnColorLogEvenLine);
            this.groupBox7.Controls.Add(this.label5);
            this.groupBox7.Controls.Add(this.btnColorLogOddLine);
            this.groupBox7.Controls.Add(this.label10);
            this.groupBox7.Controls.Add(this.label9);
            this.groupBox7.Controls.Add(this.label7);
            this.groupBox7.Controls.Add(this.label6);
            resources.ApplyResources(this.groupBox7, "groupBox7");
            this.groupBox7.Name = "groupBox7";
            this.groupBox7.TabStop = false;
            // 
            // btnColorSelectRow
            // 
            this.btnColorSelectRow.BackColor = System.Drawing.Color.Blue;
            resources.ApplyResources(this.btnColorSelectRow, "btnColorSelectRow");
            this.btnColorSelectRow.Name = "btnColorSelectRow";
            this.btnColorSelectRow.UseVisualStyleBackColor = false;
            this.btnColorSelectRow.Click += new System.EventHandler(this.btnColorSelectRow_Click);
            // 
            // btnColorRetryNg
            // 
            this.btnColorRetryNg.BackColor = System.Drawing.Color.Red;
            resources.ApplyResources(this.btnColorRetryNg, "btnColorRetryNg");
            this.btnColorRetryNg.Name = "btnColorRetryNg";
            this.btnColorRetryNg.UseVisualStyleBackColor = false;
            this.btnColorRetryNg.Click += new System.EventHandler(this.btnColorRetryNg_Click);
            // 
            // btnColorRetryOk
            // 
            this.btnColorRetryOk.BackColor = System.Drawing.Color.Yellow;
            resources.ApplyResources(this.btnColorRetryOk, "btnColorRetryOk");
            this.btnColorRetryOk.Name = "btnColorRetryOk";
            this.btnColorRetryOk.UseVisualStyleBackColor = false;
            this.btnColorRetryOk.Click += new System.EventHandler(this.btnColorRetryOk_Click);
            // 
            // btnColorLogEvenLine
            // 
            this.btnColorLogEvenLine.BackColor = System.Drawing.Color.Silver;
            resources.ApplyResources(this.btnColorLogEvenLine, "btnColorLogEvenLine");
            this.btnColorLogEvenLine.Name = "btnColorLogEvenLine";
            this.btnColorLogEvenLine.UseVisualStyleBackColor = false;
            this.btnColorLogEvenLine.Click += new System.EventHandler(this.btnColorLogEvenLine_Click);
            // 
            // label5
            // 
            resources.ApplyResources(this.label5, "label5");
            this.label5.Name = "label5";
            // 
            // btnColorLogOddLine
            // 
            this.btnColorLogOddLine.BackColor = System.Drawing.Color.White;
            resources.ApplyResources(this.btnColorLogOddLine, "btnColorLogOddLine");
            this.btnColorLogOddLine.Name = "btnColorLogOddLine";
            this.btnColorLogOddLine.UseVisualStyleBackColor = false;
            this.btnColorLogOddLine.Click += new System.EventHandler(this.btnColorLogOddLine_Click);
            // 
            // label10
            // 
            resources.ApplyResources(this.label10, "label10");
            this.label10.Name = "label10";
            // 
            // label9
            // 
            resources.ApplyResources(this.label9, "label9");
            this.label9.Name = "label9";
            // 
            // label7
            // 
            resources.ApplyResources(this.label7, "label7");
            this.label7.Name = "label7";
            // 
            // label6
            // 
            resources.ApplyResources(this.label6, "label6");
            this.label6.Name = "label6";
            // 
            // btnClose
            // 
            this.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.btnClose, "btnClose");
            this.btnClose.Name = "btnClose";
            this.btnClose.UseVisualStyleBackColor = true;
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // btnInitialize
            // 
            resources.ApplyResources(this.btnInitialize, "btnInitialize");
            this.btnInitialize.Name = "btnInitialize";
            this.btnInitialize.UseVisualStyleBackColor = true;
            this.btnInitialize.Click += new System.EventHandler(this.btnInitialize_Click);
            // 
            // colorDialog
            // 
            this.colorDialog.Color = System.Drawing.Color.Red;
            // 
            // btnApply
            // 
            this.btnApply.DialogResult = System.Windows.Forms.DialogResult.OK;
            resources.ApplyResources(this.btnApply, "btnApply");
            this.btnApply.Name = "btnApply";
            this.btnApply.UseVisualStyleBackColor = true;
            this.btnApply.Click += new System.EventHandler(this.btnApply_Click);
            // 
            // frmFilter
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.btnApply);
            this.Controls.Add(this.tabControl);
            this.Controls.Add(this.btnClose);
            this.Controls.Add(this.btnInitialize);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.HelpButton = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmFilter";
            this.ShowInTaskbar = false;
            this.Load += new System.EventHandler(this.frmFilter_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmFilter_FormClosed);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmFilter_FormClosing);
            this.tabControl.ResumeLayout(false);
            this.tabPageDisplay.ResumeLayout(false);
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            this.pnlUpdateOFF.ResumeLayout(false);
            this.pnlUpdateOFF.PerformLayout();
            this.groupBox3.ResumeLayout(false);
            this.groupBox3.PerformLayout();
            this.tabPageFilter.ResumeLayout(false);
            this.groupBox5.ResumeLayout(false);
            this.groupBox5.PerformLayout();
            this.pnlNonDisplay.ResumeLayout(false);
            this.pnlNonDisplay.PerformLayout();
            this.groupBox1.ResumeLayout(false);
            this.grpOperationLogFiltering.ResumeLayout(false);
            this.grpOperationLogFiltering.PerformLayout();
            this.grpExecuteLogFiltering.ResumeLayout(false);
            this.grpExecuteLogFiltering.PerformLayout();
            this.tabPageColor.ResumeLayout(false);
            this.groupBox7.ResumeLayout(false);
            this.groupBox7.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TabControl tabControl;
        private System.Windows.Forms.TabPage tabPageFilter;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.TabPage tabPageColor;
        private System.Windows.Forms.GroupBox groupBox7;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Button btnClose;
        private System.Windows.Forms.Button btnInitialize;
        private System.Windows.Forms.ColorDialog colorDialog;
        private System.Windows.Forms.CheckBox chkExecuteFailure;
        private System.Windows.Forms.CheckBox chkExecuteCancel;
        private System.Windows.Forms.CheckBox chkExecuteSuccess;
        private System.Windows.Forms.CheckBox chkOperationFatal;
        private System.Windows.Forms.CheckBox chkOperationError;
        private System.Windows.Forms.CheckBox chkOperationWarn;
        private System.Windows.Forms.CheckBox chkOperationInfo;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Button btnColorLogOddLine;
        private System.Windows.Forms.Button btnColorRetryOk;
        private System.Windows.Forms.Button btnColorLogEvenLine;
        private System.Windows.Forms.Button btnColorSelectRow;
        private System.Windows.Forms.Button btnColorRetryNg;
        private System.Windows.Forms.Button btnApply;
        private System.Windows.Forms.TabPage tabPageDisplay;
        private System.Windows.Forms.GroupBox groupBox3;
        private System.Windows.Forms.Label label11;
        private System.Windows.Forms.ComboBox cboDisplayCount;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.Panel pnlUpdateOFF;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label12;
        private System.Windows.Forms.DateTimePicker pkrEndDate;
        private System.Windows.Forms.DateTimePicker pkrBeginDate;
        private System.Windows.Forms.Button btnRange;
        private System.Windows.Forms.RadioButton rdoOff;
        private System.Windows.Forms.RadioButton rdoOn;
        private System.Windows.Forms.GroupBox groupBox5;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.RadioButton rdoNonDisplay;
        private System.Windows.Forms.RadioButton rdoDisplay;
        private System.Windows.Forms.ListBox lstNonDisplayLog;
        private System.Windows.Forms.Button btnAddList;
        private System.Windows.Forms.Button btnDeleteList;
        private System.Windows.Forms.TextBox txtBeginTime;
        private System.Windows.Forms.Button btnBeginDateTime;
        private System.Windows.Forms.TextBox txtEndTime;
        private System.Windows.Forms.Button btnEndDateTime;
        private System.Windows.Forms.RadioButton rdoOperation;
        private System.Windows.Forms.RadioButton rdoExecute;
        private System.Windows.Forms.RadioButton rdoAll;
        private System.Windows.Forms.GroupBox grpExecuteLogFiltering;
        private System.Windows.Forms.GroupBox grpOperationLogFiltering;
        private System.Windows.Forms.Panel pnlNonDisplay;
    }
}
