namespace Privano.Neo.Gui
{
    partial class frmFileReceive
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

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmFileReceive));
            this.grpIndispensability = new System.Windows.Forms.GroupBox();
            this.rdoReceiveCountNot0 = new System.Windows.Forms.RadioButton();
            this.rdoReceiveCount0 = new System.Windows.Forms.RadioButton();
            this.label5 = new System.Windows.Forms.Label();
            this.btnDataFileName = new System.Windows.Forms.Button();
            this.cboDocumentType = new System.Windows.Forms.ComboBox();
            this.txtDataFileName = new System.Windows.Forms.TextBox();
            this.cboFormatType = new System.Windows.Forms.ComboBox();
            this.label6 = new System.Windows.Forms.Label();
            this.lblUser = new System.Windows.Forms.Label();
            this.lblSendOrReceive = new System.Windows.Forms.Label();
            this.label3 = new System.Windows.Forms.Label();
            this.label16 = new System.Windows.Forms.Label();
            this.txtFile = new System.Windows.Forms.TextBox();
            this.label7 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.btnCancel = new System.Windows.Forms.Button();
            this.btnOK = new System.Windows.Forms.Button();
            this.tabControl = new System.Windows.Forms.TabControl();
            this.tabPageComm = new System.Windows.Forms.TabPage();
            this.grpBackupSettings = new System.Windows.Forms.GroupBox();
            this.lblBackupExplain = new System.Windows.Forms.Label();
            this.txtExtension = new System.Windows.Forms.TextBox();
            this.btnSaveFolderName = new System.Windows.Forms.Button();
            this.lblBackupFileName = new System.Windows.Forms.Label();
            this.label11 = new System.Windows.Forms.Label();
            this.label15 = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.txtSaveFolderName = new System.Windows.Forms.TextBox();
            this.rdoIsDataBackupFalse = new System.Windows.Forms.RadioButton();
            this.rdoIsDataBackupTrue = new System.Windows.Forms.RadioButton();
            this.label17 = new System.Windows.Forms.Label();
            this.grpOption = new System.Windows.Forms.GroupBox();
            this.btnReceiveInformationFileName = new System.Windows.Forms.Button();
            this.txtReceiveInformationFileName = new System.Windows.Forms.TextBox();
            this.label14 = new System.Windows.Forms.Label();
            this.grpNoReceiveFileType = new System.Windows.Forms.GroupBox();
            this.btnZeroByteFileName = new System.Windows.Forms.Button();
            this.txtZeroByteFileName = new System.Windows.Forms.TextBox();
            this.label12 = new System.Windows.Forms.Label();
            this.panel3 = new System.Windows.Forms.Panel();
            this.rdoIsNoReceiveFileTrue = new System.Windows.Forms.RadioButton();
            this.rdoIsNoReceiveFileFalse = new System.Windows.Forms.RadioButton();
            this.panel2 = new System.Windows.Forms.Panel();
            this.rdoIsMakeZeroByteFileTrue = new System.Windows.Forms.RadioButton();
            this.rdoIsMakeZeroByteFileFalse = new System.Windows.Forms.RadioButton();
            this.panel1 = new System.Windows.Forms.Panel();
            this.rdoIsRetryTrue = new System.Windows.Forms.RadioButton();
            this.rdoIsRetryFalse = new System.Windows.Forms.RadioButton();
            this.label13 = new System.Windows.Forms.Label();
            this.label10 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.tabPageEx = new System.Windows.Forms.TabPage();
            this.grpAnnotation = new System.Windows.Forms.GroupBox();
            this.lblComment = new System.Windows.Forms.Label();
            this.nxtComment = new Privano.Neo.UI.NeoMultilineTextBox();
            this.openFileDialog = new System.Windows.Forms.OpenFileDialog();
            this.errorProvider = new System.Windows.Forms.ErrorProvider(this.components);
            this.openFolderDialog = new System.Windows.Forms.FolderBrowserDialog();
            this.grpIndispensability.SuspendLayout();
            this.tabControl.SuspendLayout();
            this.tabPageComm.SuspendLayout();
            this.grpBackupSettings.SuspendLayout();
            this.grpOption.SuspendLayout();
            this.grpNoReceiveFileType.SuspendLayout();
            this.panel3.SuspendLayout();
            this.panel2.SuspendLayout();
            this.panel1.SuspendLayout();
            this.tabPageEx.SuspendLayout();
            this.grpAnnotation.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider)).BeginInit();
            this.SuspendLayout();
            // 
            // grpIndispensability
            // 
            this.grpIndispensability.Controls.Add(this.rdoReceiveCountNot0);
            this.grpIndispensability.Controls.Add(this.rdoReceiveCount0);
            this.grpIndispensability.Controls.Add(this.label5);
            this.grpIndispensability.Controls.Add(this.btnDataFileName);
            this.grpIndispensability.Controls.Add(this.cboDocumentType);
            this.grpIndispensability.Controls.Add(this.txtDataFileName);
            this.grpIndispensability.Controls.Add(this.cboFormatType);
            this.grpIndispensability.Controls.Add(this.label6);
            this.grpIndispensability.Controls.Add(this.lblUser);
            this.grpIndispensability.Controls.Add(this.lblSendOrReceive);
            this.grpIndispensability.Controls.Add(this.label3);
            this.grpIndispensability.Controls.Add(this.label16);
            this.grpIndispensability.Controls.Add(this.txtFile);
            this.grpIndispensability.Controls.Add(this.label7);
            this.grpIndispensability.Controls.Add(this.label2);
            this.grpIndispensability.Controls.Add(this.label1);
            resources.ApplyResources(this.grpIndispensability, "grpIndispensability");
            this.grpIndispensability.Name = "grpIndispensability";
            this.grpIndispensability.TabStop = false;
            // 
            // rdoReceiveCountNot0
            // 
            resources.ApplyResources(this.rdoReceiveCountNot0, "rdoReceiveCountNot0");
            this.rdoReceiveCountNot0.Name = "rdoReceiveCountNot0";
            this.rdoReceiveCountNot0.UseVisualStyleBackColor = true;
            // 
            // rdoReceiveCount0
            // 
            this.rdoReceiveCount0.Checked = true;
            resources.ApplyResources(this.rdoReceiveCount0, "rdoReceiveCount0");
            this.rdoReceiveCount0.Name = "rdoReceiveCount0";
            this.rdoReceiveCount0.TabStop = true;
            this.rdoReceiveCount0.UseVisualStyleBackColor = true;
            // 
            // label5
            // 
            resources.ApplyResources(this.label5, "label5");
            this.label5.Name = "label5";
            // 
            // btnDataFileName
            // 
            resources.ApplyResources(this.btnDataFileName, "btnDataFileName");
            this.btnDataFileName.Name = "btnDataFileName";
            this.btnDataFileName.UseVisualStyleBackColor = true;
            this.btnDataFileName.Click += new System.EventHandler(this.btnDataFileName_Click);
            // 
            // cboDocumentType
            // 
            this.cboDocumentType.FormattingEnabled = true;
            resources.ApplyResources(this.cboDocumentType, "cboDocumentType");
            this.cboDocumentType.Items.AddRange(new object[] {
            resources.GetString("cboDocumentType.Items"),
            resources.GetString("cboDocumentType.Items1"),
            resources.GetString("cboDocumentType.Items2"),
            resources.GetString("cboDocumentType.Items3"),
            resources.GetString("cboDocumentType.Items4"),
            resources.GetString("cboDocumentType.Items5"),
            resources.GetString("cboDocumentType.Items6"),
            resources.GetString("cboDocumentType.Items7"),
            resources.GetString("cboDocumentType.Items8"),
            resources.GetString("cboDocumentType.Items9"),
            resources.GetString("cboDocumentType.Items10"),
            resources.GetString("cboDocumentType.Items11"),
            resources.GetString("cboDocumentType.Items12"),
            resources.GetString("cboDocumentType.Items13"),
            resources.GetString("cboDocumentType.Items14"),
            resources.GetString("cboDocumentType.Items15"),
            resources.GetString("cboDocumentType.Items16"),
            resources.GetString("cboDocumentType.Items17"),
            resources.GetString("cboDocumentType.Items18"),
            resources.GetString("cboDocumentType.Items19")});
            this.cboDocumentType.Name = "cboDocumentType";
            // 
            // txtDataFileName
            // 
            resources.ApplyResources(this.txtDataFileName, "txtDataFileName");
            this.txtDataFileName.Name = "txtDataFileName";
            // 
            // cboFormatType
            // 
            this.cboFormatType.FormattingEnabled = true;
            resources.ApplyResources(this.cboFormatType, "cboFormatType");
            this.cboFormatType.Items.AddRange(new object[] {
            resources.GetString("cboFormatType.Items"),
            resources.GetString("cboFormatType.Items1"),
            resources.GetString("cboFormatType.Items2"),
            resources.GetString("cboFormatType.Items3"),
            resources.GetString("cboFormatType.Items4")});
            this.cboFormatType.Name = "cboFormatType";
            // 
            // label6
            // 
            resources.ApplyResources(this.label6, "label6");
            this.label6.Name = "label6";
            // 
            // lblUser
            // 
            resources.ApplyResources(this.lblUser, "lblUser");
            this.lblUser.Name = "lblUser";
            // 
            // lblSendOrReceive
            // 
            resources.ApplyResources(this.lblSendOrReceive, "lblSendOrReceive");
            this.lblSendOrReceive.Name = "lblSendOrReceive";
            // 
            // label3
            // 
            resources.ApplyResources(this.label3, "label3");
            this.label3.Name = "label3";
            // 
            // label16
            // 
            resources.ApplyResources(this.label16, "label16");
            this.label16.Name = "label16";
            // 
            // txtFile
            // 
            resources.ApplyResources(this.txtFile, "txtFile");
            this.txtFile.Name = "txtFile";
            // 
            // label7
            // 
            resources.ApplyResources(this.label7, "label7");
            this.label7.Name = "label7";
            // 
            // label2
            // 
            resources.ApplyResources(this.label2, "label2");
            this.label2.Name = "label2";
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
            // btnOK
            // 
            this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.Name = "btnOK";
            this.btnOK.UseVisualStyleBackColor = true;
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // tabControl
            // 
            this.tabControl.Controls.Add(this.tabPageComm);
            this.tabControl.Controls.Add(this.tabPageEx);
            resources.ApplyResources(this.tabControl, "tabControl");
            this.tabControl.Name = "tabControl";
            this.tabControl.SelectedIndex = 0;
            // 
            // tabPageComm
            // 
            this.tabPageComm.Controls.Add(this.grpBackupSettings);
            this.tabPageComm.Controls.Add(this.grpOption);
            this.tabPageComm.Controls.Add(this.grpNoReceiveFileType);
            this.tabPageComm.Controls.Add(this.grpIndispensability);
            resources.ApplyResources(this.tabPageComm, "tabPageComm");
            this.tabPageComm.Name = "tabPageComm";
            this.tabPageComm.UseVisualStyleBackColor = true;
            // 
            // grpBackupSettings
            // 
            this.grpBackupSettings.Controls.Add(this.lblBackupExplain);
            this.grpBackupSettings.Controls.Add(this.txtExtension);
            this.grpBackupSettings.Controls.Add(this.btnSaveFolderName);
            this.grpBackupSettings.Controls.Add(this.lblBackupFileName);
            this.grpBackupSettings.Controls.Add(this.label11);
            this.grpBackupSettings.Controls.Add(this.label15);
            this.grpBackupSettings.Controls.Add(this.label8);
            this.grpBackupSettings.Controls.Add(this.txtSaveFolderName);
            this.grpBackupSettings.Controls.Add(this.rdoIsDataBackupFalse);
            this.grpBackupSettings.Controls.Add(this.rdoIsDataBackupTrue);
            this.grpBackupSettings.Controls.Add(this.label17);
            resources.ApplyResources(this.grpBackupSettings, "grpBackupSettings");
            this.grpBackupSettings.Name = "grpBackupSettings";
            this.grpBackupSettings.TabStop = false;
            // 
            // lblBackupExplain
            // 
            resources.ApplyResources(this.lblBackupExplain, "lblBackupExplain");
            this.lblBackupExplain.Name = "lblBackupExplain";
            // 
            // txtExtension
            // 
            resources.ApplyResources(this.txtExtension, "txtExtension");
            this.txtExtension.Name = "txtExtension";
            // 
            // btnSaveFolderName
            // 
            resources.ApplyResources(this.btnSaveFolderName, "btnSaveFolderName");
            this.btnSaveFolderName.Name = "btnSaveFolderName";
            this.btnSaveFolderName.UseVisualStyleBackColor = true;
            this.btnSaveFolderName.Click += new System.EventHandler(this.btnSaveFolderName_Click);
            // 
            // lblBackupFileName
            // 
            resources.ApplyResources(this.lblBackupFileName, "lblBackupFileName");
            this.lblBackupFileName.Name = "lblBackupFileName";
            // 
            // label11
            // 
            resources.ApplyResources(this.label11, "label11");
            this.label11.Name = "label11";
            // 
            // label15
            // 
            resources.ApplyResources(this.label15, "label15");
            this.label15.Name = "label15";
            // 
            // label8
            // 
            resources.ApplyResources(this.label8, "label8");
            this.label8.Name = "label8";
            // 
            // txtSaveFolderName
            // 
            resources.ApplyResources(this.txtSaveFolderName, "txtSaveFolderName");
            this.txtSaveFolderName.Name = "txtSaveFolderName";
            // 
            // rdoIsDataBackupFalse
            // 
            resources.ApplyResources(this.rdoIsDataBackupFalse, "rdoIsDataBackupFalse");
            this.rdoIsDataBackupFalse.Checked = true;
            this.rdoIsDataBackupFalse.Name = "rdoIsDataBackupFalse";
            this.rdoIsDataBackupFalse.TabStop = true;
            this.rdoIsDataBackupFalse.UseVisualStyleBackColor = true;
            // 
            // rdoIsDataBackupTrue
            // 
            resources.ApplyResources(this.rdoIsDataBackupTrue, "rdoIsDataBackupTrue");
            this.rdoIsDataBackupTrue.Name = "rdoIsDataBackupTrue";
            this.rdoIsDataBackupTrue.UseVisualStyleBackColor = true;
            this.rdoIsDataBackupTrue.CheckedChanged += new System.EventHandler(this.rdoIsDataBackupTrue_CheckedChanged);
            // 
            // label17
            // 
            resources.ApplyResources(this.label17, "label17");
            this.label17.Name = "label17";
            // 
            // grpOption
            // 
            this.grpOption.Controls.Add(this.btnReceiveInformationFileName);
            this.grpOption.Controls.Add(this.txtReceiveInformationFileName);
            this.grpOption.Controls.Add(this.label14);
            resources.ApplyResources(this.grpOption, "grpOption");
            this.grpOption.Name = "grpOption";
            this.grpOption.TabStop = false;
            // 
            // btnReceiveInformationFileName
            // 
            resources.ApplyResources(this.btnReceiveInformationFileName, "btnReceiveInformationFileName");
            this.btnReceiveInformationFileName.Name = "btnReceiveInformationFileName";
            this.btnReceiveInformationFileName.UseVisualStyleBackColor = true;
            this.btnReceiveInformationFileName.Click += new System.EventHandler(this.btnReceiveInformationFileName_Click);
            // 
            // txtReceiveInformationFileName
            // 
            resources.ApplyResources(this.txtReceiveInformationFileName, "txtReceiveInformationFileName");
            this.txtReceiveInformationFileName.Name = "txtReceiveInformationFileName";
            // 
            // label14
            // 
            resources.ApplyResources(this.label14, "label14");
            this.label14.Name = "label14";
            // 
            // grpNoReceiveFileType
            // 
            this.grpNoReceiveFileType.Controls.Add(this.btnZeroByteFileName);
            this.grpNoReceiveFileType.Controls.Add(this.txtZeroByteFileName);
            this.grpNoReceiveFileType.Controls.Add(this.label12);
            this.grpNoReceiveFileType.Controls.Add(this.panel3);
            this.grpNoReceiveFileType.Controls.Add(this.panel2);
            this.grpNoReceiveFileType.Controls.Add(this.panel1);
            this.grpNoReceiveFileType.Controls.Add(this.label13);
            this.grpNoReceiveFileType.Controls.Add(this.label10);
            this.grpNoReceiveFileType.Controls.Add(this.label4);
            resources.ApplyResources(this.grpNoReceiveFileType, "grpNoReceiveFileType");
            this.grpNoReceiveFileType.Name = "grpNoReceiveFileType";
            this.grpNoReceiveFileType.TabStop = false;
            // 
            // btnZeroByteFileName
            // 
            resources.ApplyResources(this.btnZeroByteFileName, "btnZeroByteFileName");
            this.btnZeroByteFileName.Name = "btnZeroByteFileName";
            this.btnZeroByteFileName.UseVisualStyleBackColor = true;
            this.btnZeroByteFileName.Click += new System.EventHandler(this.btnZeroByteFileName_Click);
            // 
            // txtZeroByteFileName
            // 
            resources.ApplyResources(this.txtZeroByteFileName, "txtZeroByteFileName");
            this.txtZeroByteFileName.Name = "txtZeroByteFileName";
            // 
            // label12
            // 
            resources.ApplyResources(this.label12, "label12");
            this.label12.Name = "label12";
            // 
            // panel3
            // 
            this.panel3.Controls.Add(this.rdoIsNoReceiveFileTrue);
            this.panel3.Controls.Add(this.rdoIsNoReceiveFileFalse);
            resources.ApplyResources(this.panel3, "panel3");
            this.panel3.Name = "panel3";
            // 
            // rdoIsNoReceiveFileTrue
            // 
            resources.ApplyResources(this.rdoIsNoReceiveFileTrue, "rdoIsNoReceiveFileTrue");
            this.rdoIsNoReceiveFileTrue.Name = "rdoIsNoReceiveFileTrue";
            this.rdoIsNoReceiveFileTrue.UseVisualStyleBackColor = true;
            // 
            // rdoIsNoReceiveFileFalse
            // 
            resources.ApplyResources(this.rdoIsNoReceiveFileFalse, "rdoIsNoReceiveFileFalse");
            this.rdoIsNoReceiveFileFalse.Checked = true;
            this.rdoIsNoReceiveFileFalse.Name = "rdoIsNoReceiveFileFalse";
            this.rdoIsNoReceiveFileFalse.TabStop = true;
            this.rdoIsNoReceiveFileFalse.UseVisualStyleBackColor = true;
            // 
            // panel2
            // 
            this.panel2.Controls.Add(this.rdoIsMakeZeroByteFileTrue);
            this.panel2.Controls.Add(this.rdoIsMakeZeroByteFileFalse);
            resources.ApplyResources(this.panel2, "panel2");
            this.panel2.Name = "panel2";
            // 
            // rdoIsMakeZeroByteFileTrue
            // 
            resources.ApplyResources(this.rdoIsMakeZeroByteFileTrue, "rdoIsMakeZeroByteFileTrue");
            this.rdoIsMakeZeroByteFileTrue.Name = "rdoIsMakeZeroByteFileTrue";
            this.rdoIsMakeZeroByteFileTrue.UseVisualStyleBackColor = true;
            this.rdoIsMakeZeroByteFileTrue.CheckedChanged += new System.EventHandler(this.rdoIsMakeZeroByteFileTrue_CheckedChanged);
            // 
            // rdoIsMakeZeroByteFileFalse
            // 
            resources.ApplyResources(this.rdoIsMakeZeroByteFileFalse, "rdoIsMakeZeroByteFileFalse");
            this.rdoIsMakeZeroByteFileFalse.Checked = true;
            this.rdoIsMakeZeroByteFileFalse.Name = "rdoIsMakeZeroByteFileFalse";
            this.rdoIsMakeZeroByteFileFalse.TabStop = true;
            this.rdoIsMakeZeroByteFileFalse.UseVisualStyleBackColor = true;
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.rdoIsRetryTrue);
            this.panel1.Controls.Add(this.rdoIsRetryFalse);
            resources.ApplyResources(this.panel1, "panel1");
            this.panel1.Name = "panel1";
            // 
            // rdoIsRetryTrue
            // 
            resources.ApplyResources(this.rdoIsRetryTrue, "rdoIsRetryTrue");
            this.rdoIsRetryTrue.Name = "rdoIsRetryTrue";
            this.rdoIsRetryTrue.UseVisualStyleBackColor = true;
            // 
            // rdoIsRetryFalse
            // 
            resources.ApplyResources(this.rdoIsRetryFalse, "rdoIsRetryFalse");
            this.rdoIsRetryFalse.Checked = true;
            this.rdoIsRetryFalse.Name = "rdoIsRetryFalse";
            this.rdoIsRetryFalse.TabStop = true;
            this.rdoIsRetryFalse.UseVisualStyleBackColor = true;
            // 
            // label13
            // 
            resources.ApplyResources(this.label13, "label13");
            this.label13.Name = "label13";
            // 
            // label10
            // 
            resources.ApplyResources(this.label10, "label10");
            this.label10.Name = "label10";
            // 
            // label4
            // 
            resources.ApplyResources(this.label4, "label4");
            this.label4.Name = "label4";
            // 
            // tabPageEx
            // 
            this.tabPageEx.Controls.Add(this.grpAnnotation);
            resources.ApplyResources(this.tabPageEx, "tabPageEx");
            this.tabPageEx.Name = "tabPageEx";
            this.tabPageEx.UseVisualStyleBackColor = true;
            // 
            // grpAnnotation
            // 
            this.grpAnnotation.Controls.Add(this.lblComment);
            this.grpAnnotation.Controls.Add(this.nxtComment);
            resources.ApplyResources(this.grpAnnotation, "grpAnnotation");
            this.grpAnnotation.Name = "grpAnnotation";
            this.grpAnnotation.TabStop = false;
            // 
            // lblComment
            // 
            resources.ApplyResources(this.lblComment, "lblComment");
            this.lblComment.Name = "lblComment";
            // 
            // nxtComment
            // 
            resources.ApplyResources(this.nxtComment, "nxtComment");
            this.nxtComment.Name = "nxtComment";
            // 
            // openFileDialog
            // 
            this.openFileDialog.FileName = "openFileDialog";
            // 
            // errorProvider
            // 
            this.errorProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink;
            this.errorProvider.ContainerControl = this;
            // 
            // frmFileReceive
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.tabControl);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.HelpButton = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmFileReceive";
            this.ShowInTaskbar = false;
            this.Load += new System.EventHandler(this.frmFileReceive_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmFileReceive_FormClosed);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmFileReceive_FormClosing);
            this.grpIndispensability.ResumeLayout(false);
            this.grpIndispensability.PerformLayout();
            this.tabControl.ResumeLayout(false);
            this.tabPageComm.ResumeLayout(false);
            this.grpBackupSettings.ResumeLayout(false);
            this.grpBackupSettings.PerformLayout();
            this.grpOption.ResumeLayout(false);
            this.grpOption.PerformLayout();
            this.grpNoReceiveFileType.ResumeLayout(false);
            this.grpNoReceiveFileType.PerformLayout();
            this.panel3.ResumeLayout(false);
            this.panel3.PerformLayout();
            this.panel2.ResumeLayout(false);
            this.panel2.PerformLayout();
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            this.tabPageEx.ResumeLayout(false);
            this.grpAnnotation.ResumeLayout(false);
            this.grpAnnotation.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.GroupBox grpIndispensability;
        private System.Windows.Forms.Label lblUser;
        private System.Windows.Forms.Label lblSendOrReceive;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label16;
        private System.Windows.Forms.TextBox txtFile;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.TextBox txtDataFileName;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.ComboBox cboFormatType;
        private System.Windows.Forms.Button btnCancel;
        private System.Windows.Forms.Button btnOK;
        private System.Windows.Forms.ComboBox cboDocumentType;
        private System.Windows.Forms.TabControl tabControl;
        private System.Windows.Forms.TabPage tabPageComm;
        private System.Windows.Forms.Button btnDataFileName;
        private System.Windows.Forms.TabPage tabPageEx;
        private System.Windows.Forms.OpenFileDialog openFileDialog;
        private System.Windows.Forms.ErrorProvider errorProvider;
        private System.Windows.Forms.GroupBox grpAnnotation;
        private System.Windows.Forms.Label lblComment;
        private Privano.Neo.UI.NeoMultilineTextBox nxtComment;
        private System.Windows.Forms.GroupBox grpNoReceiveFileType;
        private System.Windows.Forms.Button btnZeroByteFileName;
        private System.Windows.Forms.TextBox txtZeroByteFileName;
        private System.Windows.Forms.Label label12;
        private System.Windows.Forms.Panel panel3;
        private System.Windows.Forms.RadioButton rdoIsNoReceiveFileTrue;
        private System.Windows.Forms.RadioButton rdoIsNoReceiveFileFalse;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.RadioButton rdoIsMakeZeroByteFileTrue;
        private System.Windows.Forms.RadioButton rdoIsMakeZeroByteFileFalse;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.RadioButton rdoIsRetryTrue;
        private System.Windows.Forms.RadioButton rdoIsRetryFalse;
        private System.Windows.Forms.Label label13;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.RadioButton rdoReceiveCountNot0;
        private System.Windows.Forms.RadioButton rdoReceiveCount0;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.GroupBox grpOption;
        private System.Windows.Forms.Button btnReceiveInformationFileName;
        private System.Windows.Forms.TextBox txtReceiveInformationFileName;
        private System.Windows.Forms.Label label14;
        private System.Windows.Forms.GroupBox grpBackupSettings;
        private System.Windows.Forms.Label lblBackupExplain;
        private System.Windows.Forms.TextBox txtExtension;
        private System.Windows.Forms.Button btnSaveFolderName;
        private System.Windows.Forms.Label lblBackupFileName;
        private System.Windows.Forms.Label label11;
        private System.Windows.Forms.Label label15;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.TextBox txtSaveFolderName;
        private System.Windows.Forms.RadioButton rdoIsDataBackupFalse;
        private System.Windows.Forms.RadioButton rdoIsDataBackupTrue;
        private System.Windows.Forms.Label label17;
        private System.Windows.Forms.FolderBrowserDialog openFolderDialog;
    }
}
