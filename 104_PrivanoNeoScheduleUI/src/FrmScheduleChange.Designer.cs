namespace Privano.Neo.Schedule.UI
{
    /// <summary>
    /// 変更フォームクラスです。
    /// </summary>
    partial class frmScheduleChange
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
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmScheduleChange));
            this.label1 = new System.Windows.Forms.Label();
            this.btnCancel = new System.Windows.Forms.Button();
            this.label2 = new System.Windows.Forms.Label();
            this.dtpChangeDate = new System.Windows.Forms.DateTimePicker();
            this.label3 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.btnOK = new System.Windows.Forms.Button();
            this.lblChangePrevDate = new System.Windows.Forms.Label();
            this.lblChangePrevHour = new System.Windows.Forms.Label();
            this.label7 = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.label9 = new System.Windows.Forms.Label();
            this.label10 = new System.Windows.Forms.Label();
            this.lblStatus = new System.Windows.Forms.Label();
            this.lblSchedule = new System.Windows.Forms.Label();
            this.lblFlow = new System.Windows.Forms.Label();
            this.lblExecutedDateTime = new System.Windows.Forms.Label();
            this.label16 = new System.Windows.Forms.Label();
            this.lblExecutedResult = new System.Windows.Forms.Label();
            this.cboChangeMinute = new System.Windows.Forms.ComboBox();
            this.label19 = new System.Windows.Forms.Label();
            this.cboChangeHour = new System.Windows.Forms.ComboBox();
            this.label11 = new System.Windows.Forms.Label();
            this.lblUser = new System.Windows.Forms.Label();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.pnlTime = new System.Windows.Forms.Panel();
            this.errorProvider = new System.Windows.Forms.ErrorProvider(this.components);
            this.groupBox1.SuspendLayout();
            this.pnlTime.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider)).BeginInit();
            this.SuspendLayout();
            // 
            // label1
            // 
            resources.ApplyResources(this.label1, "label1");
            this.label1.Name = "label1";
            // 
            // btnCancel
            // 
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // label2
            // 
            resources.ApplyResources(this.label2, "label2");
            this.label2.Name = "label2";
            // 
            // dtpChangeDate
            // 
            this.dtpChangeDate.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            resources.ApplyResources(this.dtpChangeDate, "dtpChangeDate");
            this.dtpChangeDate.Name = "dtpChangeDate";
            this.dtpChangeDate.ValueChanged += new System.EventHandler(this.dtpChangeDate_ValueChanged);
            // 
            // label3
            // 
            resources.ApplyResources(this.label3, "label3");
            this.label3.Name = "label3";
            // 
            // label4
            // 
            resources.ApplyResources(this.label4, "label4");
            this.label4.Name = "label4";
            // 
            // btnOK
            // 
            this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.Name = "btnOK";
            this.btnOK.UseVisualStyleBackColor = true;
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // lblChangePrevDate
            // 
            resources.ApplyResources(this.lblChangePrevDate, "lblChangePrevDate");
            this.lblChangePrevDate.Name = "lblChangePrevDate";
            // 
            // lblChangePrevHour
            // 
            resources.ApplyResources(this.lblChangePrevHour, "lblChangePrevHour");
            this.lblChangePrevHour.Name = "lblChangePrevHour";
            // 
            // label7
            // 
            resources.ApplyResources(this.label7, "label7");
            this.label7.Name = "label7";
            // 
            // label8
            // 
            resources.ApplyResources(this.label8, "label8");
            this.label8.Name = "label8";
            // 
            // label9
            // 
            resources.ApplyResources(this.label9, "label9");
            this.label9.Name = "label9";
            // 
            // label10
            // 
            resources.ApplyResources(this.label10, "label10");
            this.label10.Name = "label10";
            // 
            // lblStatus
            // 
            resources.ApplyResources(this.lblStatus, "lblStatus");
            this.lblStatus.Name = "lblStatus";
            // 
            // lblSchedule
            // 
            resources.ApplyResources(this.lblSchedule, "lblSchedule");
            this.lblSchedule.Name = "lblSchedule";
            // 
            // lblFlow
            // 
            resources.ApplyResources(this.lblFlow, "lblFlow");
            this.lblFlow.Name = "lblFlow";
            // 
            // lblExecutedDateTime
            // 
            resources.ApplyResources(this.lblExecutedDateTime, "lblExecutedDateTime");
            this.lblExecutedDateTime.Name = "lblExecutedDateTime";
            // 
            // label16
            // 
            resources.ApplyResources(this.label16, "label16");
            this.label16.Name = "label16";
            // 
            // lblExecutedResult
            // 
            resources.ApplyResources(this.lblExecutedResult, "lblExecutedResult");
            this.lblExecutedResult.Name = "lblExecutedResult";
            // 
            // cboChangeMinute
            // 
            this.cboChangeMinute.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboChangeMinute.FormattingEnabled = true;
            this.cboChangeMinute.Items.AddRange(new object[] {
            resources.GetString("cboChangeMinute.Items"),
            resources.GetString("cboChangeMinute.Items1"),
            resources.GetString("cboChangeMinute.Items2"),
            resources.GetString("cboChangeMinute.Items3"),
            resources.GetString("cboChangeMinute.Items4"),
            resources.GetString("cboChangeMinute.Items5"),
            resources.GetString("cboChangeMinute.Items6"),
            resources.GetString("cboChangeMinute.Items7"),
            resources.GetString("cboChangeMinute.Items8"),
            resources.GetString("cboChangeMinute.Items9"),
            resources.GetString("cboChangeMinute.Items10"),
            resources.GetString("cboChangeMinute.Items11"),
            resources.GetString("cboChangeMinute.Items12"),
            resources.GetString("cboChangeMinute.Items13"),
            resources.GetString("cboChangeMinute.Items14"),
            resources.GetString("cboChangeMinute.Items15"),
            resources.GetString("cboChangeMinute.Items16"),
            resources.GetString("cboChangeMinute.Items17"),
            resources.GetString("cboChangeMinute.Items18"),
            resources.GetString("cboChangeMinute.Items19"),
            resources.GetString("cboChangeMinute.Items20"),
            resources.GetString("cboChangeMinute.Items21"),
            resources.GetString("cboChangeMinute.Items22"),
            resources.GetString("cboChangeMinute.Items23"),
            resources.GetString("cboChangeMinute.Items24"),
            resources.GetString("cboChangeMinute.Items25"),
            resources.GetString("cboChangeMinute.Items26"),
            resources.GetString("cboChangeMinute.Items27"),
            resources.GetString("cboChangeMinute.Items28"),
            resources.GetString("cboChangeMinute.Items29"),
            resources.GetString("cboChangeMinute.Items30"),
            resources.GetString("cboChangeMinute.Items31"),
            resources.GetString("cboChangeMinute.Items32"),
            resources.GetString("cboChangeMinute.Items33"),
            resources.GetString("cboChangeMinute.Items34"),
            resources.GetString("cboChangeMinute.Items35"),
            resources.GetString("cboChangeMinute.Items36"),
            resources.GetString("cboChangeMinute.Items37"),
            resources.GetString("cboChangeMinute.Items38"),
            resources.GetString("cboChangeMinute.Items39"),
            resources.GetString("cboChangeMinute.Items40"),
            resources.GetString("cboChangeMinute.Items41"),
            resources.GetString("cboChangeMinute.Items42"),
            resources.GetString("cboChangeMinute.Items43"),
            resources.GetString("cboChangeMinute.Items44"),
            resources.GetString("cboChangeMinute.Items45"),
            resources.GetString("cboChangeMinute.Items46"),
            resources.GetString("cboChangeMinute.Items47"),
            resources.GetString("cboChangeMinute.Items48"),
            resources.GetString("cboChangeMinute.Items49"),
            resources.GetString("cboChangeMinute.Items50"),
            resources.GetString("cboChangeMinute.Items51"),
            resources.GetString("cboChangeMinute.Items52"),
            resources.GetString("cboChangeMinute.Items53"),
            resources.GetString("cboChangeMinute.Items54"),
            resources.GetString("cboChangeMinute.Items55"),
            resources.GetString("cboChangeMinute.Items56"),
            resources.GetString("cboChangeMinute.Items57"),
            resources.GetString("cboChangeMinute.Items58"),
            resources.GetString("cboChangeMinute.Items59")});
            resources.ApplyResources(this.cboChangeMinute, "cboChangeMinute");
            this.cboChangeMinute.Name = "cboChangeMinute";
            this.cboChangeMinute.SelectedIndexChanged += new System.EventHandler(this.cboChangeMinute_SelectedIndexChanged);
            this.cboChangeMinute.TextChanged += new System.EventHandler(this.cboChangeMinute_TextChanged);
            // 
            // label19
            // 
            resources.ApplyResources(this.label19, "label19");
            this.label19.Name = "label19";
            // 
            // cboChangeHour
            // 
            this.cboChangeHour.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cboChangeHour.FormattingEnabled = true;
            resources.ApplyResources(this.cboChangeHour, "cboChangeHour");
            this.cboChangeHour.Items.AddRange(new object[] {
            resources.GetString("cboChangeHour.Items"),
            resources.GetString("cboChangeHour.Items1"),
            resources.GetString("cboChangeHour.Items2"),
            resources.GetString("cboChangeHour.Items3"),
            resources.GetString("cboChangeHour.Items4"),
            resources.GetString("cboChangeHour.Items5"),
            resources.GetString("cboChangeHour.Items6"),
            resources.GetString("cboChangeHour.Items7"),
            resources.GetString("cboChangeHour.Items8"),
            resources.GetString("cboChangeHour.Items9"),
            resources.GetString("cboChangeHour.Items10"),
            resources.GetString("cboChangeHour.Items11"),
            resources.GetString("cboChangeHour.Items12"),
            resources.GetString("cboChangeHour.Items13"),
            resources.GetString("cboChangeHour.Items14"),
            resources.GetString("cboChangeHour.Items15"),
            resources.GetString("cboChangeHour.Items16"),
            resources.GetString("cboChangeHour.Items17"),
            resources.GetString("cboChangeHour.Items18"),
            resources.GetString("cboChangeHour.Items19"),
            resources.GetString("cboChangeHour.Items20"),
            resources.GetString("cboChangeHour.Items21"),
            resources.GetString("cboChangeHour.Items22"),
            resources.GetString("cboChangeHour.Items23")});
            this.cboChangeHour.Name = "cboChangeHour";
            this.cboChangeHour.SelectedIndexChanged += new System.EventHandler(this.cboChangeHour_SelectedIndexChanged);
            this.cboChangeHour.TextChanged += new System.EventHandler(this.cboChangeHour_TextChanged);
            // 
            // label11
            // 
            resources.ApplyResources(this.label11, "label11");
            this.label11.Name = "label11";
            // 
            // lblUser
            // 
            resources.ApplyResources(this.lblUser, "lblUser");
            this.lblUser.Name = "lblUser";
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.pnlTime);
            this.groupBox1.Controls.Add(this.dtpChangeDate);
            this.groupBox1.Controls.Add(this.label16);
            this.groupBox1.Controls.Add(this.lblExecutedResult);
            this.groupBox1.Controls.Add(this.label11);
            this.groupBox1.Controls.Add(this.lblUser);
            this.groupBox1.Controls.Add(this.label10);
            this.groupBox1.Controls.Add(this.lblExecutedDateTime);
            this.groupBox1.Controls.Add(this.label1);
            this.groupBox1.Controls.Add(this.lblFlow);
            this.groupBox1.Controls.Add(this.label9);
            this.groupBox1.Controls.Add(this.label3);
            this.groupBox1.Controls.Add(this.lblSchedule);
            this.groupBox1.Controls.Add(this.lblChangePrevDate);
            this.groupBox1.Controls.Add(this.label7);
            this.groupBox1.Controls.Add(this.lblStatus);
            this.groupBox1.Controls.Add(this.label4);
            this.groupBox1.Controls.Add(this.label8);
            this.groupBox1.Controls.Add(this.lblChangePrevHour);
            this.groupBox1.Controls.Add(this.label2);
            resources.ApplyResources(this.groupBox1, "groupBox1");
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.TabStop = false;
            // 
            // pnlTime
            // 
            this.pnlTime.Controls.Add(this.cboChangeMinute);
            this.pnlTime.Controls.Add(this.label19);
            this.pnlTime.Controls.Add(this.cboChangeHour);
            resources.ApplyResources(this.pnlTime, "pnlTime");
            this.pnlTime.Name = "pnlTime";
            // 
            // errorProvider
            // 
            this.errorProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink;
            this.errorProvider.ContainerControl = this;
            // 
            // frmScheduleChange
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.groupBox1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmScheduleChange";
            this.ShowInTaskbar = false;
            this.Load += new System.EventHandler(this.frmScheduleChange_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmScheduleChange_FormClosed);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmScheduleChange_FormClosing);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.pnlTime.ResumeLayout(false);
            this.pnlTime.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Button btnCancel;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.DateTimePicker dtpChangeDate;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Button btnOK;
        private System.Windows.Forms.Label lblChangePrevDate;
        private System.Windows.Forms.Label lblChangePrevHour;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.Label lblStatus;
        private System.Windows.Forms.Label lblSchedule;
        private System.Windows.Forms.Label lblFlow;
        private System.Windows.Forms.Label lblExecutedDateTime;
        private System.Windows.Forms.Label label16;
        private System.Windows.Forms.Label lblExecutedResult;
        private System.Windows.Forms.ComboBox cboChangeMinute;
        private System.Windows.Forms.Label label19;
        private System.Windows.Forms.ComboBox cboChangeHour;
        private System.Windows.Forms.Label label11;
        private System.Windows.Forms.Label lblUser;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.ErrorProvider errorProvider;
		private System.Windows.Forms.Panel pnlTime;
    }
}
