namespace Privano.Neo.Schedule.UI
{
    partial class frmScheduleList
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmScheduleList));
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle1 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle2 = new System.Windows.Forms.DataGridViewCellStyle();
            System.Windows.Forms.DataGridViewCellStyle dataGridViewCellStyle3 = new System.Windows.Forms.DataGridViewCellStyle();
            this.splitContainer = new System.Windows.Forms.SplitContainer();
            this.calSchedule = new System.Windows.Forms.MonthCalendar();
            this.lstMonthly = new System.Windows.Forms.ListBox();
            this.rdoMonthly = new System.Windows.Forms.RadioButton();
            this.rdoDaily = new System.Windows.Forms.RadioButton();
            this.LeftToolStripPanel = new System.Windows.Forms.ToolStripPanel();
            this.BottomToolStripPanel = new System.Windows.Forms.ToolStripPanel();
            this.RightToolStripPanel = new System.Windows.Forms.ToolStripPanel();
            this.TopToolStripPanel = new System.Windows.Forms.ToolStripPanel();
            this.scheduleContextMenuStrip = new System.Windows.Forms.ContextMenuStrip(this.components);
            this.schedulePainModifyToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.schedulePainWaitToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.schedulePainCancelToolStripMenuItem = new System.Windows.Forms.ToolStripMenuItem();
            this.dgvSchedule = new Privano.Neo.UI.NeoDataGridView();
            this.slScheduleDateTime = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.slStatus = new System.Windows.Forms.DataGridViewImageColumn();
            this.slStatusCode = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.slScheduleName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.slUser = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.slFlowName = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.slInterval = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.slIntervalCode = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.slPrevDateTime = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.slProtocol = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.slFile = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.slExecutedDateTime = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.slExecutedResult = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.slPrevScheduleDateTime = new System.Windows.Forms.DataGridViewTextBoxColumn();
            this.splitContainer.Panel1.SuspendLayout();
            this.splitContainer.Panel2.SuspendLayout();
            this.splitContainer.SuspendLayout();
            this.scheduleContextMenuStrip.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.dgvSchedule)).BeginInit();
            this.SuspendLayout();
            // 
            // splitContainer
            // 
            resources.ApplyResources(this.splitContainer, "splitContainer");
            this.splitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1;
            this.splitContainer.Name = "splitContainer";
            // 
            // splitContainer.Panel1
            // 
            resources.ApplyResources(this.splitContainer.Panel1, "splitContainer.Panel1");
            this.splitContainer.Panel1.Controls.Add(this.calSchedule);
            this.splitContainer.Panel1.Controls.Add(this.lstMonthly);
            this.splitContainer.Panel1.Controls.Add(this.rdoMonthly);
            this.splitContainer.Panel1.Controls.Add(this.rdoDaily);
            // 
            // splitContainer.Panel2
            // 
            this.splitContainer.Panel2.Controls.Add(this.dgvSchedule);
            // 
            // calSchedule
            // 
            this.calSchedule.BackColor = System.Drawing.SystemColors.Window;
            resources.ApplyResources(this.calSchedule, "calSchedule");
            this.calSchedule.ForeColor = System.Drawing.SystemColors.WindowText;
            this.calSchedule.MaxSelectionCount = 1;
            this.calSchedule.Name = "calSchedule";
            this.calSchedule.DateSelected += new System.Windows.Forms.DateRangeEventHandler(this.calSchedule_DateSelected);
            this.calSchedule.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.calSchedule_KeyPress);
            // 
            // lstMonthly
            // 
            resources.ApplyResources(this.lstMonthly, "lstMonthly");
            this.lstMonthly.FormattingEnabled = true;
            this.lstMonthly.Name = "lstMonthly";
            this.lstMonthly.SelectedIndexChanged += new System.EventHandler(this.lstMonthly_SelectedIndexChanged);
            // 
            // rdoMonthly
            // 
            resources.ApplyResources(this.rdoMonthly, "rdoMonthly");
            this.rdoMonthly.Name = "rdoMonthly";
            this.rdoMonthly.UseVisualStyleBackColor = true;
            // 
            // rdoDaily
            // 
            resources.ApplyResources(this.rdoDaily, "rdoDaily");
            this.rdoDaily.Checked = true;
            this.rdoDaily.Name = "rdoDaily";
            this.rdoDaily.TabStop = true;
            this.rdoDaily.UseVisualStyleBackColor = true;
            this.rdoDaily.CheckedChanged += new System.EventHandler(this.rdoDaily_CheckedChanged);
            // 
            // LeftToolStripPanel
            // 
            resources.ApplyResources(this.LeftToolStripPanel, "LeftToolStripPanel");
            this.LeftToolStripPanel.Name = "LeftToolStripPanel";
            this.LeftToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.LeftToolStripPanel.RowMargin = new System.Windows.Forms.Padding(3, 0, 0, 0);
            // 
            // BottomToolStripPanel
            // 
            resources.ApplyResources(this.BottomToolStripPanel, "BottomToolStripPanel");
            this.BottomToolStripPanel.Name = "BottomToolStripPanel";
            this.BottomToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.BottomToolStripPanel.RowMargin = new System.Windows.Forms.Padding(3, 0, 0, 0);
            // 
            // RightToolStripPanel
            // 
            resources.ApplyResources(this.RightToolStripPanel, "RightToolStripPanel");
            this.RightToolStripPanel.Name = "RightToolStripPanel";
            this.RightToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.RightToolStripPanel.RowMargin = new System.Windows.Forms.Padding(3, 0, 0, 0);
            // 
            // TopToolStripPanel
            // 
            resources.ApplyResources(this.TopToolStripPanel, "TopToolStripPanel");
            this.TopToolStripPanel.Name = "TopToolStripPanel";
            this.TopToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal;
            this.TopToolStripPanel.RowMargin = new System.Windows.Forms.Padding(3, 0, 0, 0);
            // 
            // scheduleContextMenuStrip
            // 
            this.scheduleContextMenuStrip.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.schedulePainModifyToolStripMenuItem,
            this.schedulePainWaitToolStripMenuItem,
            this.schedulePainCancelToolStripMenuItem});
            this.scheduleContextMenuStrip.Name = "scheduleContextMenuStrip";
            resources.ApplyResources(this.scheduleContextMenuStrip, "scheduleContextMenuStrip");
            // 
            // schedulePainModifyToolStripMenuItem
            // 
            this.schedulePainModifyToolStripMenuItem.Name = "schedulePainModifyToolStripMenuItem";
            resources.ApplyResources(this.schedulePainModifyToolStripMenuItem, "schedulePainModifyToolStripMenuItem");
            this.schedulePainModifyToolStripMenuItem.Click += new System.EventHandler(this.schedulePainModifyToolStripMenuItem_Click);
            // 
            // schedulePainWaitToolStripMenuItem
            // 
            this.schedulePainWaitToolStripMenuItem.Name = "schedulePainWaitToolStripMenuItem";
            resources.ApplyResources(this.schedulePainWaitToolStripMenuItem, "schedulePainWaitToolStripMenuItem");
            this.schedulePainWaitToolStripMenuItem.Click += new System.EventHandler(this.schedulePainWaitToolStripMenuItem_Click);
            // 
            // schedulePainCancelToolStripMenuItem
            // 
            this.schedulePainCancelToolStripMenuItem.Name = "schedulePainCancelToolStripMenuItem";
            resources.ApplyResources(this.schedulePainCancelToolStripMenuItem, "schedulePainCancelToolStripMenuItem");
            this.schedulePainCancelToolStripMenuItem.Click += new System.EventHandler(this.schedulePainCancelToolStripMenuItem_Click);
            // 
            // dgvSchedule
            // 
            this.dgvSchedule.AllowUserToAddRows = false;
            this.dgvSchedule.AllowUserToDeleteRows = false;
            this.dgvSchedule.AllowUserToResizeRows = false;
            dataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle1.Font = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            dataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvSchedule.ColumnHeadersDefaultCellStyle = dataGridViewCellStyle1;
            this.dgvSchedule.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            this.dgvSchedule.Columns.AddRange(new System.Windows.Forms.DataGridViewColumn[] {
            this.slScheduleDateTime,
            this.slStatus,
            this.slStatusCode,
            this.slScheduleName,
            this.slUser,
            this.slFlowName,
            this.slInterval,
            this.slIntervalCode,
            this.slPrevDateTime,
            this.slProtocol,
            this.slFile,
            this.slExecutedDateTime,
            this.slExecutedResult,
            this.slPrevScheduleDateTime});
            dataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window;
            dataGridViewCellStyle2.Font = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            dataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText;
            dataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.False;
            this.dgvSchedule.DefaultCellStyle = dataGridViewCellStyle2;
            resources.ApplyResources(this.dgvSchedule, "dgvSchedule");
            this.dgvSchedule.MultiSelect = false;
            this.dgvSchedule.Name = "dgvSchedule";
            dataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft;
            dataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control;
            dataGridViewCellStyle3.Font = new System.Drawing.Font("MS UI Gothic", 9F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(128)));
            dataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText;
            dataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight;
            dataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText;
            dataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.True;
            this.dgvSchedule.RowHeadersDefaultCellStyle = dataGridViewCellStyle3;
            this.dgvSchedule.RowHeadersVisible = false;
            this.dgvSchedule.RowTemplate.Height = 21;
            this.dgvSchedule.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect;
            this.dgvSchedule.VerticalSchroolBarWidth = 20;
            this.dgvSchedule.CellMouseClick += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.dgvSchedule_CellMouseClick);
            this.dgvSchedule.ColumnHeaderMouseClick += new System.Windows.Forms.DataGridViewCellMouseEventHandler(this.dgvSchedule_ColumnHeaderMouseClick);
            this.dgvSchedule.SizeChanged += new System.EventHandler(this.dgvSchedule_SizeChanged);
            // 
            // slScheduleDateTime
            // 
            this.slScheduleDateTime.DataPropertyName = "ScheduleDateTime";
            resources.ApplyResources(this.slScheduleDateTime, "slScheduleDateTime");
            this.slScheduleDateTime.Name = "slScheduleDateTime";
            this.slScheduleDateTime.ReadOnly = true;
            // 
            // slStatus
            // 
            resources.ApplyResources(this.slStatus, "slStatus");
            this.slStatus.Name = "slStatus";
            this.slStatus.ReadOnly = true;
            this.slStatus.Resizable = System.Windows.Forms.DataGridViewTriState.True;
            this.slStatus.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic;
            // 
            // slStatusCode
            // 
            this.slStatusCode.DataPropertyName = "Status";
            resources.ApplyResources(this.slStatusCode, "slStatusCode");
            this.slStatusCode.Name = "slStatusCode";
            this.slStatusCode.ReadOnly = true;
            // 
            // slScheduleName
            // 
            this.slScheduleName.DataPropertyName = "Schedule";
            resources.ApplyResources(this.slScheduleName, "slScheduleName");
            this.slScheduleName.Name = "slScheduleName";
            this.slScheduleName.ReadOnly = true;
            // 
            // slUser
            // 
            this.slUser.DataPropertyName = "User";
            resources.ApplyResources(this.slUser, "slUser");
            this.slUser.Name = "slUser";
            this.slUser.ReadOnly = true;
            // 
            // slFlowName
            // 
            this.slFlowName.DataPropertyName = "Flow";
            resources.ApplyResources(this.slFlowName, "slFlowName");
            this.slFlowName.Name = "slFlowName";
            this.slFlowName.ReadOnly = true;
            // 
            // slInterval
            // 
            this.slInterval.DataPropertyName = "Interval";
            resources.ApplyResources(this.slInterval, "slInterval");
            this.slInterval.Name = "slInterval";
            this.slInterval.ReadOnly = true;
            // 
            // slIntervalCode
            // 
            this.slIntervalCode.DataPropertyName = "IntervalCode";
            resources.ApplyResources(this.slIntervalCode, "slIntervalCode");
            this.slIntervalCode.Name = "slIntervalCode";
            // 
            // slPrevDateTime
            // 
            this.slPrevDateTime.DataPropertyName = "PrevDateTime";
            resources.ApplyResources(this.slPrevDateTime, "slPrevDateTime");
            this.slPrevDateTime.Name = "slPrevDateTime";
            this.slPrevDateTime.ReadOnly = true;
            // 
            // slProtocol
            // 
            this.slProtocol.DataPropertyName = "Protocol";
            resources.ApplyResources(this.slProtocol, "slProtocol");
            this.slProtocol.Name = "slProtocol";
            this.slProtocol.ReadOnly = true;
            // 
            // slFile
            // 
            this.slFile.DataPropertyName = "File";
            resources.ApplyResources(this.slFile, "slFile");
            this.slFile.Name = "slFile";
            this.slFile.ReadOnly = true;
            // 
            // slExecutedDateTime
            // 
            this.slExecutedDateTime.DataPropertyName = "ExecutedDateTime";
            resources.ApplyResources(this.slExecutedDateTime, "slExecutedDateTime");
            this.slExecutedDateTime.Name = "slExecutedDateTime";
            this.slExecutedDateTime.ReadOnly = true;
            // 
            // slExecutedResult
            // 
            this.slExecutedResult.DataPropertyName = "ExecutedResult";
            resources.ApplyResources(this.slExecutedResult, "slExecutedResult");
            this.slExecutedResult.Name = "slExecutedResult";
            this.slExecutedResult.ReadOnly = true;
            // 
            // slPrevScheduleDateTime
            // 
            this.slPrevScheduleDateTime.DataPropertyName = "PrevScheduleDateTime";
            resources.ApplyResources(this.slPrevScheduleDateTime, "slPrevScheduleDateTime");
            this.slPrevScheduleDateTime.Name = "slPrevScheduleDateTime";
            this.slPrevScheduleDateTime.ReadOnly = true;
            // 
            // frmScheduleList
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.splitContainer);
            this.Controls.Add(this.LeftToolStripPanel);
            this.Controls.Add(this.BottomToolStripPanel);
            this.Controls.Add(this.RightToolStripPanel);
            this.Controls.Add(this.TopToolStripPanel);
            this.HelpButton = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmScheduleList";
            this.ShowInTaskbar = false;
            this.Load += new System.EventHandler(this.frmScheduleList_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmScheduleList_FormClosed);
            this.splitContainer.Panel1.ResumeLayout(false);
            this.splitContainer.Panel1.PerformLayout();
            this.splitContainer.Panel2.ResumeLayout(false);
            this.splitContainer.ResumeLayout(false);
            this.scheduleContextMenuStrip.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.dgvSchedule)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.SplitContainer splitContainer;
        private System.Windows.Forms.MonthCalendar calSchedule;
        private System.Windows.Forms.ListBox lstMonthly;
        private System.Windows.Forms.RadioButton rdoMonthly;
        private System.Windows.Forms.RadioButton rdoDaily;
        private Privano.Neo.UI.NeoDataGridView dgvSchedule;
        private System.Windows.Forms.ToolStripPanel LeftToolStripPanel;
        private System.Windows.Forms.ToolStripPanel BottomToolStripPanel;
        private System.Windows.Forms.ToolStripPanel RightToolStripPanel;
        private System.Windows.Forms.ToolStripPanel TopToolStripPanel;
        private System.Windows.Forms.ContextMenuStrip scheduleContextMenuStrip;
        private System.Windows.Forms.ToolStripMenuItem schedulePainModifyToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem schedulePainWaitToolStripMenuItem;
        private System.Windows.Forms.ToolStripMenuItem schedulePainCancelToolStripMenuItem;
        private System.Windows.Forms.DataGridViewTextBoxColumn slScheduleDateTime;
        private System.Windows.Forms.DataGridViewImageColumn slStatus;
        private System.Windows.Forms.DataGridViewTextBoxColumn slStatusCode;
        private System.Windows.Forms.DataGridViewTextBoxColumn slScheduleName;
        private System.Windows.Forms.DataGridViewTextBoxColumn slUser;
        private System.Windows.Forms.DataGridViewTextBoxColumn slFlowName;
        private System.Windows.Forms.DataGridViewTextBoxColumn slInterval;
        private System.Windows.Forms.DataGridViewTextBoxColumn slIntervalCode;
        private System.Windows.Forms.DataGridViewTextBoxColumn slPrevDateTime;
        private System.Windows.Forms.DataGridViewTextBoxColumn slProtocol;
        private System.Windows.Forms.DataGridViewTextBoxColumn slFile;
        private System.Windows.Forms.DataGridViewTextBoxColumn slExecutedDateTime;
        private System.Windows.Forms.DataGridViewTextBoxColumn slExecutedResult;
        private System.Windows.Forms.DataGridViewTextBoxColumn slPrevScheduleDateTime;
    }
}
