namespace Privano.Neo.Gui
{
    partial class frmUserJXClient
    {
        /// <summary>
        /// 必要なデザイナー変数です。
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

        #region Windows フォーム デザイナーで生成されたコード

        /// <summary>
        /// デザイナー サポートに必要なメソッドです。
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmUserJXClient));
            this.btnOK = new System.Windows.Forms.Button();
            this.btnCancel = new System.Windows.Forms.Button();
            this.textBox7 = new System.Windows.Forms.TextBox();
            this.label7 = new System.Windows.Forms.Label();
            this.txtNoFileRetryInterval = new System.Windows.Forms.TextBox();
            this.txtNoFileRetryCount = new System.Windows.Forms.TextBox();
            this.groupBox8 = new System.Windows.Forms.GroupBox();
            this.txtSelfSpecification = new System.Windows.Forms.TextBox();
            this.lblUser = new System.Windows.Forms.Label();
            this.txtSelfURI = new System.Windows.Forms.TextBox();
            this.txtUser = new System.Windows.Forms.TextBox();
            this.lblHostURL = new System.Windows.Forms.Label();
            this.lblSelfSpecification = new System.Windows.Forms.Label();
            this.txtHostURL = new System.Windows.Forms.TextBox();
            this.lblUserURI = new System.Windows.Forms.Label();
            this.lblSelfURI = new System.Windows.Forms.Label();
            this.txtUserSpecification = new System.Windows.Forms.TextBox();
            this.txtUserURI = new System.Windows.Forms.TextBox();
            this.lblUserSpecification = new System.Windows.Forms.Label();
            this.label9 = new System.Windows.Forms.Label();
            this.label10 = new System.Windows.Forms.Label();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.label6 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.txtErrorRetryInterval = new System.Windows.Forms.TextBox();
            this.label1 = new System.Windows.Forms.Label();
            this.txtErrorRetryCount = new System.Windows.Forms.TextBox();
            this.label11 = new System.Windows.Forms.Label();
            this.tabControl = new System.Windows.Forms.TabControl();
            this.tabPageComm = new System.Windows.Forms.TabPage();
            this.tabPageOption = new System.Windows.Forms.TabPage();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.panelClientCertificateType = new System.Windows.Forms.Panel();
            this.rboClientCertificateTypePKCS12File = new System.Windows.Forms.RadioButton();
            this.rboClientCertificateTypeUSBToken = new System.Windows.Forms.RadioButton();
            this.panelIsSSLCertification = new System.Windows.Forms.Panel();
            this.rboIsSSLCertificationTrue = new System.Windows.Forms.RadioButton();
            this.rboIsSSLCertificationFalse = new System.Windows.Forms.RadioButton();
            this.lblSSLCertificationType = new System.Windows.Forms.Label();
            this.txtSSLCertificationPassword = new System.Windows.Forms.TextBox();
            this.lblSSLCertificationPassword = new System.Windows.Forms.Label();
            this.txtSSLCertificationFileName = new System.Windows.Forms.TextBox();
            this.lblIsSSLCertification = new System.Windows.Forms.Label();
            this.lblSSLCertificationFileName = new System.Windows.Forms.Label();
            this.groupBox6 = new System.Windows.Forms.GroupBox();
            this.rboProxyModeFalse = new System.Windows.Forms.RadioButton();
            this.rboProxyModeIE = new System.Windows.Forms.RadioButton();
            this.rboProxyModeTrue = new System.Windows.Forms.RadioButton();
            this.txtProxyPassword = new System.Windows.Forms.TextBox();
            this.lblProxyPassword = new System.Windows.Forms.Label();
            this.txtProxyUser = new System.Windows.Forms.TextBox();
            this.lblProxyUser = new System.Windows.Forms.Label();
            this.txtProxyServer = new System.Windows.Forms.TextBox();
            this.lblProxyMode = new System.Windows.Forms.Label();
            this.lblProxyServer = new System.Windows.Forms.Label();
            this.groupBox7 = new System.Windows.Forms.GroupBox();
            this.rboIsHttpBasicCertificationFalse = new System.Windows.Forms.RadioButton();
            this.rboIsHttpBasicCertificationTrue = new System.Windows.Forms.RadioButton();
            this.txtHttpPassword = new System.Windows.Forms.TextBox();
            this.lblHttpPassword = new System.Windows.Forms.Label();
            this.txtHttpUser = new System.Windows.Forms.TextBox();
            this.lblrboIsHttpBasicCertification = new System.Windows.Forms.Label();
            this.lblHttpUser = new System.Windows.Forms.Label();
            this.tabPageEx = new System.Windows.Forms.TabPage();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.label2 = new System.Windows.Forms.Label();
            this.nxtComment = new Privano.Neo.UI.NeoMultilineTextBox();
            this.errorProvider = new System.Windows.Forms.ErrorProvider(this.components);
            this.groupBox8.SuspendLayout();
            this.groupBox1.SuspendLayout();
            this.tabControl.SuspendLayout();
            this.tabPageComm.SuspendLayout();
            this.tabPageOption.SuspendLayout();
            this.groupBox2.SuspendLayout();
            this.panelClientCertificateType.SuspendLayout();
            this.panelIsSSLCertification.SuspendLayout();
            this.groupBox6.SuspendLayout();
            this.groupBox7.SuspendLayout();
            this.tabPageEx.SuspendLayout();
            this.groupBox3.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider)).BeginInit();
            this.SuspendLayout();
            // 
            // btnOK
            // 
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK;
            this.btnOK.Name = "btnOK";
            this.btnOK.UseVisualStyleBackColor = true;
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // btnCancel
            // 
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // textBox7
            // 
            resources.ApplyResources(this.textBox7, "textBox7");
            this.textBox7.Name = "textBox7";
            // 
            // label7
            // 
            resources.ApplyResources(this.label7, "label7");
            this.label7.Name = "label7";
            // 
            // txtNoFileRetryInterval
            // 
            resources.ApplyResources(this.txtNoFileRetryInterval, "txtNoFileRetryInterval");
            this.txtNoFileRetryInterval.Name = "txtNoFileRetryInterval";
            // 
            // txtNoFileRetryCount
            // 
            resources.ApplyResources(this.txtNoFileRetryCount, "txtNoFileRetryCount");
            this.txtNoFileRetryCount.Name = "txtNoFileRetryCount";
            // 
            // groupBox8
            // 
            this.groupBox8.Controls.Add(this.txtSelfSpecification);
            this.groupBox8.Controls.Add(this.lblUser);
            this.groupBox8.Controls.Add(this.txtSelfURI);
            this.groupBox8.Controls.Add(this.txtUser);
            this.groupBox8.Controls.Add(this.lblHostURL);
            this.groupBox8.Controls.Add(this.lblSelfSpecification);
            this.groupBox8.Controls.Add(this.txtHostURL);
            this.groupBox8.Controls.Add(this.lblUserURI);
            this.groupBox8.Controls.Add(this.lblSelfURI);
            this.groupBox8.Controls.Add(this.txtUserSpecification);
            this.groupBox8.Controls.Add(this.txtUserURI);
            this.groupBox8.Controls.Add(this.lblUserSpecification);
            resources.ApplyResources(this.groupBox8, "groupBox8");
            this.groupBox8.Name = "groupBox8";
            this.groupBox8.TabStop = false;
            // 
            // txtSelfSpecification
            // 
            resources.ApplyResources(this.txtSelfSpecification, "txtSelfSpecification");
            this.txtSelfSpecification.Name = "txtSelfSpecification";
            // 
            // lblUser
            // 
            resources.ApplyResources(this.lblUser, "lblUser");
            this.lblUser.Name = "lblUser";
            // 
            // txtSelfURI
            // 
            resources.ApplyResources(this.txtSelfURI, "txtSelfURI");
            this.txtSelfURI.Name = "txtSelfURI";
            // 
            // txtUser
            // 
            resources.ApplyResources(this.txtUser, "txtUser");
            this.txtUser.Name = "txtUser";
            // 
            // lblHostURL
            // 
            resources.ApplyResources(this.lblHostURL, "lblHostURL");
            this.lblHostURL.Name = "lblHostURL";
            // 
            // lblSelfSpecification
            // 
            resources.ApplyResources(this.lblSelfSpecification, "lblSelfSpecification");
            this.lblSelfSpecification.Name = "lblSelfSpecification";
            // 
            // txtHostURL
            // 
            resources.ApplyResources(this.txtHostURL, "txtHostURL");
            this.txtHostURL.Name = "txtHostURL";
            // 
            // lblUserURI
            // 
            resources.ApplyResources(this.lblUserURI, "lblUserURI");
            this.lblUserURI.Name = "lblUserURI";
            // 
            // lblSelfURI
            // 
            resources.ApplyResources(this.lblSelfURI, "lblSelfURI");
            this.lblSelfURI.Name = "lblSelfURI";
            // 
            // txtUserSpecification
            // 
            resources.ApplyResources(this.txtUserSpecification, "txtUserSpecification");
            this.txtUserSpecification.Name = "txtUserSpecification";
            // 
            // txtUserURI
            // 
            resources.ApplyResources(this.txtUserURI, "txtUserURI");
            this.txtUserURI.Name = "txtUserURI";
            // 
            // lblUserSpecification
            // 
            resources.ApplyResources(this.lblUserSpecification, "lblUserSpecification");
            this.lblUserSpecification.Name = "lblUserSpecification";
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
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.label6);
            this.groupBox1.Controls.Add(this.label5);
            this.groupBox1.Controls.Add(this.label4);
            this.groupBox1.Controls.Add(this.label8);
            this.groupBox1.Controls.Add(this.label10);
            this.groupBox1.Controls.Add(this.txtErrorRetryInterval);
            this.groupBox1.Controls.Add(this.txtNoFileRetryInterval);
            this.groupBox1.Controls.Add(this.label1);
            this.groupBox1.Controls.Add(this.txtErrorRetryCount);
            this.groupBox1.Controls.Add(this.label11);
            this.groupBox1.Controls.Add(this.label9);
            this.groupBox1.Controls.Add(this.txtNoFileRetryCount);
            resources.ApplyResources(this.groupBox1, "groupBox1");
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.TabStop = false;
            // 
            // label6
            // 
            resources.ApplyResources(this.label6, "label6");
            this.label6.Name = "label6";
            // 
            // label5
            // 
            resources.ApplyResources(this.label5, "label5");
            this.label5.Name = "label5";
            // 
            // label4
            // 
            resources.ApplyResources(this.label4, "label4");
            this.label4.Name = "label4";
            // 
            // label8
            // 
            resources.ApplyResources(this.label8, "label8");
            this.label8.Name = "label8";
            // 
            // txtErrorRetryInterval
            // 
            resources.ApplyResources(this.txtErrorRetryInterval, "txtErrorRetryInterval");
            this.txtErrorRetryInterval.Name = "txtErrorRetryInterval";
            // 
            // label1
            // 
            resources.ApplyResources(this.label1, "label1");
            this.label1.Name = "label1";
            // 
            // txtErrorRetryCount
            // 
            resources.ApplyResources(this.txtErrorRetryCount, "txtErrorRetryCount");
            this.txtErrorRetryCount.Name = "txtErrorRetryCount";
            // 
            // label11
            // 
            resources.ApplyResources(this.label11, "label11");
            this.label11.Name = "label11";
            // 
            // tabControl
            // 
            resources.ApplyResources(this.tabControl, "tabControl");
            this.tabControl.Controls.Add(this.tabPageComm);
            this.tabControl.Controls.Add(this.tabPageOption);
            this.tabControl.Controls.Add(this.tabPageEx);
            this.tabControl.Name = "tabControl";
            this.tabControl.SelectedIndex = 0;
            // 
            // tabPageComm
            // 
            this.tabPageComm.Controls.Add(this.groupBox8);
            this.tabPageComm.Controls.Add(this.groupBox1);
            resources.ApplyResources(this.tabPageComm, "tabPageComm");
            this.tabPageComm.Name = "tabPageComm";
            this.tabPageComm.UseVisualStyleBackColor = true;
            // 
            // tabPageOption
            // 
            this.tabPageOption.Controls.Add(this.groupBox2);
            this.tabPageOption.Controls.Add(this.groupBox6);
            this.tabPageOption.Controls.Add(this.groupBox7);
            resources.ApplyResources(this.tabPageOption, "tabPageOption");
            this.tabPageOption.Name = "tabPageOption";
            this.tabPageOption.UseVisualStyleBackColor = true;
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.panelClientCertificateType);
            this.groupBox2.Controls.Add(this.panelIsSSLCertification);
            this.groupBox2.Controls.Add(this.lblSSLCertificationType);
            this.groupBox2.Controls.Add(this.txtSSLCertificationPassword);
            this.groupBox2.Controls.Add(this.lblSSLCertificationPassword);
            this.groupBox2.Controls.Add(this.txtSSLCertificationFileName);
            this.groupBox2.Controls.Add(this.lblIsSSLCertification);
            this.groupBox2.Controls.Add(this.lblSSLCertificationFileName);
            resources.ApplyResources(this.groupBox2, "groupBox2");
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.TabStop = false;
            // 
            // panelClientCertificateType
            // 
            this.panelClientCertificateType.Controls.Add(this.rboClientCertificateTypePKCS12File);
            this.panelClientCertificateType.Controls.Add(this.rboClientCertificateTypeUSBToken);
            resources.ApplyResources(this.panelClientCertificateType, "panelClientCertificateType");
            this.panelClientCertificateType.Name = "panelClientCertificateType";
            // 
            // rboClientCertificateTypePKCS12File
            // 
            resources.ApplyResources(this.rboClientCertificateTypePKCS12File, "rboClientCertificateTypePKCS12File");
            this.rboClientCertificateTypePKCS12File.Checked = true;
            this.rboClientCertificateTypePKCS12File.Name = "rboClientCertificateTypePKCS12File";
            this.rboClientCertificateTypePKCS12File.TabStop = true;
            this.rboClientCertificateTypePKCS12File.UseVisualStyleBackColor = true;
            this.rboClientCertificateTypePKCS12File.CheckedChanged += new System.EventHandler(this.rboClientCertificateTypePKCS12File_CheckedChanged);
            // 
            // rboClientCertificateTypeUSBToken
            // 
            resources.ApplyResources(this.rboClientCertificateTypeUSBToken, "rboClientCertificateTypeUSBToken");
            this.rboClientCertificateTypeUSBToken.Name = "rboClientCertificateTypeUSBToken";
            this.rboClientCertificateTypeUSBToken.UseVisualStyleBackColor = true;
            // 
            // panelIsSSLCertification
            // 
            this.panelIsSSLCertification.Controls.Add(this.rboIsSSLCertificationTrue);
            this.panelIsSSLCertification.Controls.Add(this.rboIsSSLCertificationFalse);
            resources.ApplyResources(this.panelIsSSLCertification, "panelIsSSLCertification");
            this.panelIsSSLCertification.Name = "panelIsSSLCertification";
            // 
            // rboIsSSLCertificationTrue
            // 
            resources.ApplyResources(this.rboIsSSLCertificationTrue, "rboIsSSLCertificationTrue");
            this.rboIsSSLCertificationTrue.Name = "rboIsSSLCertificationTrue";
            this.rboIsSSLCertificationTrue.UseVisualStyleBackColor = true;
            this.rboIsSSLCertificationTrue.CheckedChanged += new System.EventHandler(this.rboIsSSLCertificationTrue_CheckedChanged);
            // 
            // rboIsSSLCertificationFalse
            // 
            resources.ApplyResources(this.rboIsSSLCertificationFalse, "rboIsSSLCertificationFalse");
            this.rboIsSSLCertificationFalse.Checked = true;
            this.rboIsSSLCertificationFalse.Name = "rboIsSSLCertificationFalse";
            this.rboIsSSLCertificationFalse.TabStop = true;
            this.rboIsSSLCertificationFalse.UseVisualStyleBackColor = true;
            // 
            // lblSSLCertificationType
            // 
            resources.ApplyResources(this.lblSSLCertificationType, "lblSSLCertificationType");
            this.lblSSLCertificationType.Name = "lblSSLCertificationType";
            // 
            // txtSSLCertificationPassword
            // 
            resources.ApplyResources(this.txtSSLCertificationPassword, "txtSSLCertificationPassword");
            this.txtSSLCertificationPassword.Name = "txtSSLCertificationPassword";
            // 
            // lblSSLCertificationPassword
            // 
            resources.ApplyResources(this.lblSSLCertificationPassword, "lblSSLCertificationPassword");
            this.lblSSLCertificationPassword.Name = "lblSSLCertificationPassword";
            // 
            // txtSSLCertificationFileName
            // 
            resources.ApplyResources(this.txtSSLCertificationFileName, "txtSSLCertificationFileName");
            this.txtSSLCertificationFileName.Name = "txtSSLCertificationFileName";
            // 
            // lblIsSSLCertification
            // 
            resources.ApplyResources(this.lblIsSSLCertification, "lblIsSSLCertification");
            this.lblIsSSLCertification.Name = "lblIsSSLCertification";
            // 
            // lblSSLCertificationFileName
            // 
            resources.ApplyResources(this.lblSSLCertificationFileName, "lblSSLCertificationFileName");
            this.lblSSLCertificationFileName.Name = "lblSSLCertificationFileName";
            // 
            // groupBox6
            // 
            this.groupBox6.Controls.Add(this.rboProxyModeFalse);
            this.groupBox6.Controls.Add(this.rboProxyModeIE);
            this.groupBox6.Controls.Add(this.rboProxyModeTrue);
            this.groupBox6.Controls.Add(this.txtProxyPassword);
            this.groupBox6.Controls.Add(this.lblProxyPassword);
            this.groupBox6.Controls.Add(this.txtProxyUser);
            this.groupBox6.Controls.Add(this.lblProxyUser);
            this.groupBox6.Controls.Add(this.txtProxyServer);
            this.groupBox6.Controls.Add(this.lblProxyMode);
            this.groupBox6.Controls.Add(this.lblProxyServer);
            resources.ApplyResources(this.groupBox6, "groupBox6");
            this.groupBox6.Name = "groupBox6";
            this.groupBox6.TabStop = false;
            // 
            // rboProxyModeFalse
            // 
            resources.ApplyResources(this.rboProxyModeFalse, "rboProxyModeFalse");
            this.rboProxyModeFalse.Checked = true;
            this.rboProxyModeFalse.Name = "rboProxyModeFalse";
            this.rboProxyModeFalse.TabStop = true;
            this.rboProxyModeFalse.UseVisualStyleBackColor = true;
            this.rboProxyModeFalse.CheckedChanged += new System.EventHandler(this.rboProxyModeFalse_CheckedChanged);
            // 
            // rboProxyModeIE
            // 
            resources.ApplyResources(this.rboProxyModeIE, "rboProxyModeIE");
            this.rboProxyModeIE.Name = "rboProxyModeIE";
            this.rboProxyModeIE.UseVisualStyleBackColor = true;
            this.rboProxyModeIE.CheckedChanged += new System.EventHandler(this.rboProxyModeIE_CheckedChanged);
            // 
            // rboProxyModeTrue
            // 
            resources.ApplyResources(this.rboProxyModeTrue, "rboProxyModeTrue");
            this.rboProxyModeTrue.Name = "rboProxyModeTrue";
            this.rboProxyModeTrue.UseVisualStyleBackColor = true;
            this.rboProxyModeTrue.CheckedChanged += new System.EventHandler(this.rboProxyModeTrue_CheckedChanged);
            // 
            // txtProxyPassword
            // 
            resources.ApplyResources(this.txtProxyPassword, "txtProxyPassword");
            this.txtProxyPassword.Name = "txtProxyPassword";
            // 
            // lblProxyPassword
            // 
            resources.ApplyResources(this.lblProxyPassword, "lblProxyPassword");
            this.lblProxyPassword.Name = "lblProxyPassword";
            // 
            // txtProxyUser
            // 
            resources.ApplyResources(this.txtProxyUser, "txtProxyUser");
            this.txtProxyUser.Name = "txtProxyUser";
            // 
            // lblProxyUser
            // 
            resources.ApplyResources(this.lblProxyUser, "lblProxyUser");
            this.lblProxyUser.Name = "lblProxyUser";
            // 
            // txtProxyServer
            // 
            resources.ApplyResources(this.txtProxyServer, "txtProxyServer");
            this.txtProxyServer.Name = "txtProxyServer";
            // 
            // lblProxyMode
            // 
            resources.ApplyResources(this.lblProxyMode, "lblProxyMode");
            this.lblProxyMode.Name = "lblProxyMode";
            // 
            // lblProxyServer
            // 
            resources.ApplyResources(this.lblProxyServer, "lblProxyServer");
            this.lblProxyServer.Name = "lblProxyServer";
            // 
            // groupBox7
            // 
            this.groupBox7.Controls.Add(this.rboIsHttpBasicCertificationFalse);
            this.groupBox7.Controls.Add(this.rboIsHttpBasicCertificationTrue);
            this.groupBox7.Controls.Add(this.txtHttpPassword);
            this.groupBox7.Controls.Add(this.lblHttpPassword);
            this.groupBox7.Controls.Add(this.txtHttpUser);
            this.groupBox7.Controls.Add(this.lblrboIsHttpBasicCertification);
            this.groupBox7.Controls.Add(this.lblHttpUser);
            resources.ApplyResources(this.groupBox7, "groupBox7");
            this.groupBox7.Name = "groupBox7";
            this.groupBox7.TabStop = false;
            // 
            // rboIsHttpBasicCertificationFalse
            // 
            resources.ApplyResources(this.rboIsHttpBasicCertificationFalse, "rboIsHttpBasicCertificationFalse");
            this.rboIsHttpBasicCertificationFalse.Checked = true;
            this.rboIsHttpBasicCertificationFalse.Name = "rboIsHttpBasicCertificationFalse";
            this.rboIsHttpBasicCertificationFalse.TabStop = true;
            this.rboIsHttpBasicCertificationFalse.UseVisualStyleBackColor = true;
            // 
            // rboIsHttpBasicCertificationTrue
            // 
            resources.ApplyResources(this.rboIsHttpBasicCertificationTrue, "rboIsHttpBasicCertificationTrue");
            this.rboIsHttpBasicCertificationTrue.Name = "rboIsHttpBasicCertificationTrue";
            this.rboIsHttpBasicCertificationTrue.UseVisualStyleBackColor = true;
            this.rboIsHttpBasicCertificationTrue.CheckedChanged += new System.EventHandler(this.rboIsHttpBasicCertificationTrue_CheckedChanged);
            // 
            // txtHttpPassword
            // 
            resources.ApplyResources(this.txtHttpPassword, "txtHttpPassword");
            this.txtHttpPassword.Name = "txtHttpPassword";
            // 
            // lblHttpPassword
            // 
            resources.ApplyResources(this.lblHttpPassword, "lblHttpPassword");
            this.lblHttpPassword.Name = "lblHttpPassword";
            // 
            // txtHttpUser
            // 
            resources.ApplyResources(this.txtHttpUser, "txtHttpUser");
            this.txtHttpUser.Name = "txtHttpUser";
            // 
            // lblrboIsHttpBasicCertification
            // 
            resources.ApplyResources(this.lblrboIsHttpBasicCertification, "lblrboIsHttpBasicCertification");
            this.lblrboIsHttpBasicCertification.Name = "lblrboIsHttpBasicCertification";
            // 
            // lblHttpUser
            // 
            resources.ApplyResources(this.lblHttpUser, "lblHttpUser");
            this.lblHttpUser.Name = "lblHttpUser";
            // 
            // tabPageEx
            // 
            this.tabPageEx.Controls.Add(this.groupBox3);
            resources.ApplyResources(this.tabPageEx, "tabPageEx");
            this.tabPageEx.Name = "tabPageEx";
            this.tabPageEx.UseVisualStyleBackColor = true;
            // 
            // groupBox3
            // 
            this.groupBox3.Controls.Add(this.label2);
            this.groupBox3.Controls.Add(this.nxtComment);
            resources.ApplyResources(this.groupBox3, "groupBox3");
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.TabStop = false;
            // 
            // label2
            // 
            resources.ApplyResources(this.label2, "label2");
            this.label2.Name = "label2";
            // 
            // nxtComment
            // 
            resources.ApplyResources(this.nxtComment, "nxtComment");
            this.nxtComment.Name = "nxtComment";
            // 
            // errorProvider
            // 
            this.errorProvider.BlinkStyle = System.Windows.Forms.ErrorBlinkStyle.NeverBlink;
            this.errorProvider.ContainerControl = this;
            // 
            // frmUserJXClient
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.SystemColors.Control;
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.tabControl);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.HelpButton = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmUserJXClient";
            this.ShowInTaskbar = false;
            this.Load += new System.EventHandler(this.frmUserJXClient_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmUserJXClient_FormClosed);
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmUserJXClient_FormClosing);
            this.groupBox8.ResumeLayout(false);
            this.groupBox8.PerformLayout();
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            this.tabControl.ResumeLayout(false);
            this.tabPageComm.ResumeLayout(false);
            this.tabPageOption.ResumeLayout(false);
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            this.panelClientCertificateType.ResumeLayout(false);
            this.panelClientCertificateType.PerformLayout();
            this.panelIsSSLCertification.ResumeLayout(false);
            this.panelIsSSLCertification.PerformLayout();
            this.groupBox6.ResumeLayout(false);
            this.groupBox6.PerformLayout();
            this.groupBox7.ResumeLayout(false);
            this.groupBox7.PerformLayout();
            this.tabPageEx.ResumeLayout(false);
            this.groupBox3.ResumeLayout(false);
            this.groupBox3.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.Button btnOK;
        private System.Windows.Forms.Button btnCancel;
        private System.Windows.Forms.TextBox textBox7;
        private System.Windows.Forms.Label label7;
        private System.Windows.Forms.TextBox txtNoFileRetryInterval;
        private System.Windows.Forms.TextBox txtNoFileRetryCount;
        private System.Windows.Forms.GroupBox groupBox8;
        private System.Windows.Forms.Label lblUser;
        private System.Windows.Forms.TextBox txtUser;
        private System.Windows.Forms.TextBox txtSelfSpecification;
        private System.Windows.Forms.TextBox txtSelfURI;
        private System.Windows.Forms.Label lblHostURL;
        private System.Windows.Forms.Label lblSelfSpecification;
        private System.Windows.Forms.TextBox txtHostURL;
        private System.Windows.Forms.Label lblUserURI;
        private System.Windows.Forms.Label lblSelfURI;
        private System.Windows.Forms.TextBox txtUserSpecification;
        private System.Windows.Forms.TextBox txtUserURI;
        private System.Windows.Forms.Label lblUserSpecification;
        private System.Windows.Forms.Label label10;
        private System.Windows.Forms.Label label9;
        private System.Windows.Forms.GroupBox groupBox1;
        private System.Windows.Forms.Label label8;
        private System.Windows.Forms.TextBox txtErrorRetryInterval;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.TextBox txtErrorRetryCount;
        private System.Windows.Forms.TabControl tabControl;
        private System.Windows.Forms.TabPage tabPageComm;
        private System.Windows.Forms.TabPage tabPageOption;
        private System.Windows.Forms.TabPage tabPageEx;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.RadioButton rboIsSSLCertificationFalse;
        private System.Windows.Forms.RadioButton rboIsSSLCertificationTrue;
        private System.Windows.Forms.TextBox txtSSLCertificationPassword;
        private System.Windows.Forms.Label lblSSLCertificationPassword;
        private System.Windows.Forms.TextBox txtSSLCertificationFileName;
        private System.Windows.Forms.Label lblSSLCertificationFileName;
        private System.Windows.Forms.GroupBox groupBox6;
        private System.Windows.Forms.RadioButton rboProxyModeFalse;
        private System.Windows.Forms.RadioButton rboProxyModeIE;
        private System.Windows.Forms.RadioButton rboProxyModeTrue;
        private System.Windows.Forms.TextBox txtProxyPassword;
        private System.Windows.Forms.Label lblProxyPassword;
        private System.Windows.Forms.TextBox txtProxyUser;
        private System.Windows.Forms.Label lblProxyUser;
        private System.Windows.Forms.TextBox txtProxyServer;
        private System.Windows.Forms.Label lblProxyServer;
        private System.Windows.Forms.GroupBox groupBox7;
        private System.Windows.Forms.RadioButton rboIsHttpBasicCertificationFalse;
        private System.Windows.Forms.RadioButton rboIsHttpBasicCertificationTrue;
        private System.Windows.Forms.TextBox txtHttpPassword;
        private System.Windows.Forms.Label lblHttpPassword;
        private System.Windows.Forms.TextBox txtHttpUser;
        private System.Windows.Forms.Label lblHttpUser;
        private System.Windows.Forms.Label lblIsSSLCertification;
        private System.Windows.Forms.Label lblProxyMode;
        private System.Windows.Forms.Label lblrboIsHttpBasicCertification;
        private System.Windows.Forms.ErrorProvider errorProvider;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Label label6;
        private System.Windows.Forms.Label label5;
        private System.Windows.Forms.Label label11;
        private Privano.Neo.UI.NeoMultilineTextBox nxtComment;
        private System.Windows.Forms.GroupBox groupBox3;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.RadioButton rboClientCertificateTypeUSBToken;
        private System.Windows.Forms.RadioButton rboClientCertificateTypePKCS12File;
        private System.Windows.Forms.Label lblSSLCertificationType;
        private System.Windows.Forms.Panel panelIsSSLCertification;
        private System.Windows.Forms.Panel panelClientCertificateType;
    }
}
