namespace Privano.Neo.Afp.UI
{
	partial class frmExecution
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
		/// Required method for Designer support.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmExecution));
			this.grpFlow = new System.Windows.Forms.GroupBox();
			this.lblName = new System.Windows.Forms.Label();
			this.lblSendDataFileName = new System.Windows.Forms.Label();
			this.txtInputDataFileName = new System.Windows.Forms.TextBox();
			this.label1 = new System.Windows.Forms.Label();
			this.btnOutputDataFileName = new System.Windows.Forms.Button();
			this.txtOutputDataFileName = new System.Windows.Forms.TextBox();
			this.btnInputDataFileName = new System.Windows.Forms.Button();
			this.lblFile = new System.Windows.Forms.Label();
			this.btnClose = new System.Windows.Forms.Button();
			this.grpApplication = new System.Windows.Forms.GroupBox();
			this.lblSixth = new System.Windows.Forms.Label();
			this.lblFifth = new System.Windows.Forms.Label();
			this.lblFourth = new System.Windows.Forms.Label();
			this.lblThird = new System.Windows.Forms.Label();
			this.lblSecond = new System.Windows.Forms.Label();
			this.lblFirst = new System.Windows.Forms.Label();
			this.chkSixth = new System.Windows.Forms.CheckBox();
			this.imgStatusIcons = new System.Windows.Forms.ImageList(this.components);
			this.chkFifth = new System.Windows.Forms.CheckBox();
			this.label7 = new System.Windows.Forms.Label();
			this.chkFourth = new System.Windows.Forms.CheckBox();
			this.label6 = new System.Windows.Forms.Label();
			this.chkThird = new System.Windows.Forms.CheckBox();
			this.label5 = new System.Windows.Forms.Label();
			this.chkSecond = new System.Windows.Forms.CheckBox();
			this.label4 = new System.Windows.Forms.Label();
			this.chkFirst = new System.Windows.Forms.CheckBox();
			this.label3 = new System.Windows.Forms.Label();
			this.btnAbort = new System.Windows.Forms.Button();
			this.btnOK = new System.Windows.Forms.Button();
			this.bgwExecution = new System.ComponentModel.BackgroundWorker();
			this.grpReceiveType = new Privano.Neo.Base.Presentation.Controls.EnumGroupBox();
			this.rdoSpecified = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
			this.rdoAll = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
			this.grpMode = new Privano.Neo.Base.Presentation.Controls.EnumGroupBox();
			this.rdoForce = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
			this.rdoStart = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
			this.chkIsConnectEndNotified = new System.Windows.Forms.CheckBox();
			((System.ComponentModel.ISupportInitialize)(this.errorProvider)).BeginInit();
			this.grpFlow.SuspendLayout();
			this.grpApplication.SuspendLayout();
			this.grpReceiveType.SuspendLayout();
			this.grpMode.SuspendLayout();
			this.SuspendLayout();
			// 
			// grpFlow
			// 
			this.grpFlow.Controls.Add(this.lblName);
			this.grpFlow.Controls.Add(this.lblSendDataFileName);
			this.grpFlow.Controls.Add(this.txtInputDataFileName);
			this.grpFlow.Controls.Add(this.label1);
			this.grpFlow.Controls.Add(this.btnOutputDataFileName);
			this.grpFlow.Controls.Add(this.txtOutputDataFileName);
			this.grpFlow.Controls.Add(this.btnInputDataFileName);
			this.grpFlow.Controls.Add(this.lblFile);
			resources.ApplyResources(this.grpFlow, "grpFlow");
			this.grpFlow.Name = "grpFlow";
			this.grpFlow.TabStop = false;
			// 
			// lblName
			// 
			resources.ApplyResources(this.lblName, "lblName");
			this.lblName.Name = "lblName";
			// 
			// lblSendDataFileName
			// 
			resources.ApplyResources(this.lblSendDataFileName, "lblSendDataFileName");
			this.lblSendDataFileName.Name = "lblSendDataFileName";
			// 
			// txtInputDataFileName
			// 
			resources.ApplyResources(this.txtInputDataFileName, "txtInputDataFileName");
			this.txtInputDataFileName.Name = "txtInputDataFileName";
			// 
			// label1
			// 
			resources.ApplyResources(this.label1, "label1");
			this.label1.Name = "label1";
			// 
			// btnOutputDataFileName
			// 
			resources.ApplyResources(this.btnOutputDataFileName, "btnOutputDataFileName");
			this.btnOutputDataFileName.Name = "btnOutputDataFileName";
			this.btnOutputDataFileName.UseVisualStyleBackColor = true;
			this.btnOutputDataFileName.Click += new System.EventHandler(this.btnOutputDataFileName_Click);
			// 
			// txtOutputDataFileName
			// 
			resources.ApplyResources(this.txtOutputDataFileName, "txtOutputDataFileName");
			this.txtOutputDataFileName.Name = "txtOutputDataFileName";
			// 
			// btnInputDataFileName
			// 
			resources.ApplyResources(this.btnInputDataFileName, "btnInputDataFileName");
			this.btnInputDataFileName.Name = "btnInputDataFileName";
			this.btnInputDataFileName.UseVisualStyleBackColor = true;
			this.btnInputDataFileName.Click += new System.EventHandler(this.btnInputDataFileName_Click);
			// 
			// lblFile
			// 
			resources.ApplyResources(this.lblFile, "lblFile");
			this.lblFile.Name = "lblFile";
			// 
			// btnClose
			// 
			resources.ApplyResources(this.btnClose, "btnClose");
			this.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnClose.Name = "btnClose";
			this.btnClose.UseVisualStyleBackColor = true;
			this.btnClose.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.btnClose_HelpRequested);
			this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
			// 
			// grpApplication
			// 
			this.grpApplication.BackColor = System.Drawing.SystemColors.Control;
			this.grpApplication.Controls.Add(this.lblSixth);
			this.grpApplication.Controls.Add(this.lblFifth);
			this.grpApplication.Controls.Add(this.lblFourth);
			this.grpApplication.Controls.Add(this.lblThird);
			this.grpApplication.Controls.Add(this.lblSecond);
			this.grpApplication.Controls.Add(this.lblFirst);
			this.grpApplication.Controls.Add(this.chkSixth);
			this.grpApplication.Controls.Add(this.chkFifth);
			this.grpApplication.Controls.Add(this.label7);
			this.grpApplication.Controls.Add(this.chkFourth);
			this.grpApplication.Controls.Add(this.label6);
			this.grpApplication.Controls.Add(this.chkThird);
			this.grpApplication.Controls.Add(this.label5);
			this.grpApplication.Controls.Add(this.chkSecond);
			this.grpApplication.Controls.Add(this.label4);
			this.grpApplication.Controls.Add(this.chkFirst);
			this.grpApplication.Controls.Add(this.label3);
			resources.ApplyResources(this.grpApplication, "grpApplication");
			this.grpApplication.Name = "grpApplication";
			this.grpApplication.TabStop = false;
			// 
			// lblSixth
			// 
			resources.ApplyResources(this.lblSixth, "lblSixth");
			this.lblSixth.Name = "lblSixth";
			// 
			// lblFifth
			// 
			resources.ApplyResources(this.lblFifth, "lblFifth");
			this.lblFifth.Name = "lblFifth";
			// 
			// lblFourth
			// 
			resources.ApplyResources(this.lblFourth, "lblFourth");
			this.lblFourth.Name = "lblFourth";
			// 
			// lblThird
			// 
			resources.ApplyResources(this.lblThird, "lblThird");
			this.lblThird.Name = "lblThird";
			// 
			// lblSecond
			// 
			resources.ApplyResources(this.lblSecond, "lblSecond");
			this.lblSecond.Name = "lblSecond";
			// 
			// lblFirst
			// 
			resources.ApplyResources(this.lblFirst, "lblFirst");
			this.lblFirst.Name = "lblFirst";
			// 
			// chkSixth
			// 
			resources.ApplyResources(this.chkSixth, "chkSixth");
			this.chkSixth.AutoCheck = false;
			this.chkSixth.ImageList = this.imgStatusIcons;
			this.chkSixth.Name = "chkSixth";
			this.chkSixth.TabStop = false;
			this.chkSixth.UseVisualStyleBackColor = true;
			this.chkSixth.Enter += new System.EventHandler(this.chk_Enter);
			// 
			// imgStatusIcons
			// 
			this.imgStatusIcons.ImageStream = ((System.Windows.Forms.ImageListStreamer)(resources.GetObject("imgStatusIcons.ImageStream")));
			this.imgStatusIcons.TransparentColor = System.Drawing.Color.Transparent;
			this.imgStatusIcons.Images.SetKeyName(0, "Success");
			this.imgStatusIcons.Images.SetKeyName(1, "Failure");
			this.imgStatusIcons.Images.SetKeyName(2, "Running");
			this.imgStatusIcons.Images.SetKeyName(3, "Cancelled");
			// 
			// chkFifth
			// 
			resources.ApplyResources(this.chkFifth, "chkFifth");
			this.chkFifth.AutoCheck = false;
			this.chkFifth.ImageList = this.imgStatusIcons;
			this.chkFifth.Name = "chkFifth";
			this.chkFifth.TabStop = false;
			this.chkFifth.UseVisualStyleBackColor = true;
			this.chkFifth.Enter += new System.EventHandler(this.chk_Enter);
			// 
			// label7
			// 
			resources.ApplyResources(this.label7, "label7");
			this.label7.ForeColor = System.Drawing.SystemColors.ActiveCaption;
			this.label7.Name = "label7";
			// 
			// chkFourth
			// 
			resources.ApplyResources(this.chkFourth, "chkFourth");
			this.chkFourth.AutoCheck = false;
			this.chkFourth.ImageList = this.imgStatusIcons;
			this.chkFourth.Name = "chkFourth";
			this.chkFourth.TabStop = false;
			this.chkFourth.UseVisualStyleBackColor = true;
			this.chkFourth.Enter += new System.EventHandler(this.chk_Enter);
			// 
			// label6
			// 
			resources.ApplyResources(this.label6, "label6");
			this.label6.ForeColor = System.Drawing.SystemColors.ActiveCaption;
			this.label6.Name = "label6";
			// 
			// chkThird
			// 
			resources.ApplyResources(this.chkThird, "chkThird");
			this.chkThird.AutoCheck = false;
			this.chkThird.ImageList = this.imgStatusIcons;
			this.chkThird.Name = "chkThird";
			this.chkThird.TabStop = false;
			this.chkThird.UseVisualStyleBackColor = true;
			this.chkThird.Enter += new System.EventHandler(this.chk_Enter);
			// 
			// label5
			// 
			resources.ApplyResources(this.label5, "label5");
			this.label5.ForeColor = System.Drawing.SystemColors.ActiveCaption;
			this.label5.Name = "label5";
			// 
			// chkSecond
			// 
			resources.ApplyResources(this.chkSecond, "chkSecond");
			this.chkSecond.AutoCheck = false;
			this.chkSecond.ImageList = this.imgStatusIcons;
			this.chkSecond.Name = "chkSecond";
			this.chkSecond.TabStop = false;
			this.chkSecond.UseVisualStyleBackColor = true;
			this.chkSecond.Enter += new System.EventHandler(this.chk_Enter);
			// 
			// label4
			// 
			resources.ApplyResources(this.label4, "label4");
			this.label4.ForeColor = System.Drawing.SystemColors.ActiveCaption;
			this.label4.Name = "label4";
			// 
			// chkFirst
			// 
			resources.ApplyResources(this.chkFirst, "chkFirst");
			this.chkFirst.AutoCheck = false;
			this.chkFirst.ImageList = this.imgStatusIcons;
			this.chkFirst.Name = "chkFirst";
			this.chkFirst.TabStop = false;
			this.chkFirst.UseVisualStyleBackColor = true;
			this.chkFirst.Enter += new System.EventHandler(this.chk_Enter);
			// 
			// label3
			// 
			resources.ApplyResources(this.label3, "label3");
			this.label3.ForeColor = System.Drawing.SystemColors.ActiveCaption;
			this.label3.Name = "label3";
			// 
			// btnAbort
			// 
			resources.ApplyResources(this.btnAbort, "btnAbort");
			this.btnAbort.Name = "btnAbort";
			this.btnAbort.UseVisualStyleBackColor = true;
			this.btnAbort.MouseLeave += new System.EventHandler(this.enableControlWhileRunning_MouseLeave);
			this.btnAbort.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.btnAbort_HelpRequested);
			this.btnAbort.Click += new System.EventHandler(this.btnAbort_Click);
			this.btnAbort.MouseEnter += new System.EventHandler(this.enableControlWhileRunning_MouseEnter);
			// 
			// btnOK
			// 
			resources.ApplyResources(this.btnOK, "btnOK");
			this.btnOK.Name = "btnOK";
			this.btnOK.UseVisualStyleBackColor = true;
			this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
			// 
			// bgwExecution
			// 
			this.bgwExecution.DoWork += new System.ComponentModel.DoWorkEventHandler(this.bgwExecution_DoWork);
			this.bgwExecution.RunWorkerCompleted += new System.ComponentModel.RunWorkerCompletedEventHandler(this.bgwExecution_RunWorkerCompleted);
			this.bgwExecution.ProgressChanged += new System.ComponentModel.ProgressChangedEventHandler(this.bgwExecution_ProgressChanged);
			// 
			// grpReceiveType
			// 
			this.grpReceiveType.Controls.Add(this.rdoSpecified);
			this.grpReceiveType.Controls.Add(this.rdoAll);
			resources.ApplyResources(this.grpReceiveType, "grpReceiveType");
			this.grpReceiveType.Name = "grpReceiveType";
			this.grpReceiveType.SelectedCheckedValue = null;
			this.grpReceiveType.TabStop = false;
			// 
			// rdoSpecified
			// 
			resources.ApplyResources(this.rdoSpecified, "rdoSpecified");
			this.rdoSpecified.CheckedValue = null;
			this.rdoSpecified.Name = "rdoSpecified";
			this.rdoSpecified.TabStop = true;
			this.rdoSpecified.UseVisualStyleBackColor = true;
			// 
			// rdoAll
			// 
			resources.ApplyResources(this.rdoAll, "rdoAll");
			this.rdoAll.CheckedValue = null;
			this.rdoAll.Name = "rdoAll";
			this.rdoAll.TabStop = true;
			this.rdoAll.UseVisualStyleBackColor = true;
			// 
			// grpMode
			// 
			this.grpMode.Controls.Add(this.rdoForce);
			this.grpMode.Controls.Add(this.rdoStart);
			resources.ApplyResources(this.grpMode, "grpMode");
			this.grpMode.Name = "grpMode";
			this.grpMode.SelectedCheckedValue = null;
			this.grpMode.TabStop = false;
			// 
			// rdoForce
			// 
			resources.ApplyResources(this.rdoForce, "rdoForce");
			this.rdoForce.CheckedValue = null;
			this.rdoForce.Name = "rdoForce";
			this.rdoForce.TabStop = true;
			this.rdoForce.UseVisualStyleBackColor = true;
			// 
			// rdoStart
			// 
			resources.ApplyResources(this.rdoStart, "rdoStart");
			this.rdoStart.CheckedValue = null;
			this.rdoStart.Name = "rdoStart";
			this.rdoStart.TabStop = true;
			this.rdoStart.UseVisualStyleBackColor = true;
			// 
			// chkIsConnectEndNotified
			// 
			resources.ApplyResources(this.chkIsConnectEndNotified, "chkIsConnectEndNotified");
			this.chkIsConnectEndNotified.Name = "chkIsConnectEndNotified";
			this.chkIsConnectEndNotified.UseVisualStyleBackColor = true;
			this.chkIsConnectEndNotified.MouseLeave += new System.EventHandler(this.enableControlWhileRunning_MouseLeave);
			this.chkIsConnectEndNotified.MouseEnter += new System.EventHandler(this.enableControlWhileRunning_MouseEnter);
			// 
			// frmExecution
			// 
			resources.ApplyResources(this, "$this");
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.CancelButton = this.btnClose;
			this.Controls.Add(this.chkIsConnectEndNotified);
			this.Controls.Add(this.grpMode);
			this.Controls.Add(this.grpReceiveType);
			this.Controls.Add(this.grpFlow);
			this.Controls.Add(this.btnClose);
			this.Controls.Add(this.grpApplication);
			this.Controls.Add(this.btnAbort);
			this.Controls.Add(this.btnOK);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
			this.HelpButton = true;
			this.KeyPreview = true;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "frmExecution";
			this.Load += new System.EventHandler(this.frmExecution_Load);
			this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmExecution_FormClosed);
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmExecution_FormClosing);
			this.HelpRequested += new System.Windows.Forms.HelpEventHandler(this.frmExecution_HelpRequested);
			((System.ComponentModel.ISupportInitialize)(this.errorProvider)).EndInit();
			this.grpFlow.ResumeLayout(false);
			this.grpFlow.PerformLayout();
			this.grpApplication.ResumeLayout(false);
			this.grpApplication.PerformLayout();
			this.grpReceiveType.ResumeLayout(false);
			this.grpReceiveType.PerformLayout();
			this.grpMode.ResumeLayout(false);
			this.grpMode.PerformLayout();
			this.ResumeLayout(false);
			this.PerformLayout();
		}

		#endregion

		private System.Windows.Forms.GroupBox grpFlow;
		private System.Windows.Forms.Label lblName;
		private System.Windows.Forms.Label lblSendDataFileName;
		private System.Windows.Forms.TextBox txtInputDataFileName;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Button btnOutputDataFileName;
		private System.Windows.Forms.TextBox txtOutputDataFileName;
		private System.Windows.Forms.Button btnInputDataFileName;
		private System.Windows.Forms.Label lblFile;
		private System.Windows.Forms.Button btnClose;
		private System.Windows.Forms.GroupBox grpApplication;
		private System.Windows.Forms.Button btnAbort;
		private System.Windows.Forms.Button btnOK;
		private System.ComponentModel.BackgroundWorker bgwExecution;
		private System.Windows.Forms.Label lblSixth;
		private System.Windows.Forms.Label lblFifth;
		private System.Windows.Forms.Label lblFourth;
		private System.Windows.Forms.Label lblThird;
		private System.Windows.Forms.Label lblSecond;
		private System.Windows.Forms.Label lblFirst;
		private System.Windows.Forms.CheckBox chkSixth;
		private System.Windows.Forms.CheckBox chkFifth;
		private System.Windows.Forms.Label label7;
		private System.Windows.Forms.CheckBox chkFourth;
		private System.Windows.Forms.Label label6;
		private System.Windows.Forms.CheckBox chkThird;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.CheckBox chkSecond;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.CheckBox chkFirst;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.ImageList imgStatusIcons;
		private Privano.Neo.Base.Presentation.Controls.EnumGroupBox grpReceiveType;
		private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoSpecified;
		private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoAll;
		private Privano.Neo.Base.Presentation.Controls.EnumGroupBox grpMode;
		private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoStart;
		private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoForce;
		private System.Windows.Forms.CheckBox chkIsConnectEndNotified;
	}
}
