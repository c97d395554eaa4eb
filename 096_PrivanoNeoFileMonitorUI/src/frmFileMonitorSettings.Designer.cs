namespace Privano.Neo.FileMonitor.UI
{
    partial class frmFileMonitorSettings
    {
        /// <summary>
        /// 必要なデザイナ変数です。
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// 使用中のリソースをすべてクリーンアップします。
        /// </summary>
        /// <param name="disposing">マネージ リソースを破棄する場合は true、破棄しない場合は false です。</param>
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmFileMonitorSettings));
            this.tabControl = new System.Windows.Forms.TabControl();
            this.tabPageFileWatcher = new System.Windows.Forms.TabPage();
            this.grpIndispensability = new Privano.Neo.Base.Presentation.Controls.EnumGroupBox();
            this.txtFolder = new System.Windows.Forms.TextBox();
            this.pnlIsInputFile = new Privano.Neo.Base.Presentation.Controls.EnumPanel();
            this.rdoIsInputFileTrue = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.rdoIsInputFileFalse = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.btnFile = new System.Windows.Forms.Button();
            this.btnFolder = new System.Windows.Forms.Button();
            this.lblIsInputFile = new System.Windows.Forms.Label();
            this.txtFile = new System.Windows.Forms.TextBox();
            this.rdoTargetFile = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.rdoTargetFolder = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.pnlIsEffective = new Privano.Neo.Base.Presentation.Controls.EnumPanel();
            this.rdoIsActiveTrue = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.rdoIsActiveFalse = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.lblMoniterObjects = new System.Windows.Forms.Label();
            this.txtFileMonitor = new System.Windows.Forms.TextBox();
            this.lblFileMoniter = new System.Windows.Forms.Label();
            this.lblIsEffective = new System.Windows.Forms.Label();
            this.tabPageOption = new System.Windows.Forms.TabPage();
            this.grpReceiveServer = new Privano.Neo.Base.Presentation.Controls.EnumGroupBox();
            this.rdoReceiveTypeAll = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.rdoReceiveTypeSpecified = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.grpError = new Privano.Neo.Base.Presentation.Controls.EnumGroupBox();
            this.rdoErrorSettingsForce = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.rdoErrorSettingsStart = new Privano.Neo.Base.Presentation.Controls.EnumRadioButton();
            this.tabPageEx = new System.Windows.Forms.TabPage();
            this.groupBox5 = new System.Windows.Forms.GroupBox();
            this.nxtComment = new Privano.Neo.UI.NeoMultilineTextBox();
            this.lblComment = new System.Windows.Forms.Label();
            this.btnCancel = new System.Windows.Forms.Button();
            this.btnOK = new System.Windows.Forms.Button();
            this.openFileDialog = new System.Windows.Forms.OpenFileDialog();
            this.folderBrowserDialog = new System.Windows.Forms.FolderBrowserDialog();
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider)).BeginInit();
            this.tabControl.SuspendLayout();
            this.tabPageFileWatcher.SuspendLayout();
            this.grpIndispensability.SuspendLayout();
            this.pnlIsInputFile.SuspendLayout();
            this.pnlIsEffective.SuspendLayout();
            this.tabPageOption.SuspendLayout();
            this.grpReceiveServer.SuspendLayout();
            this.grpError.SuspendLayout();
            this.tabPageEx.SuspendLayout();
            this.groupBox5.SuspendLayout();
            this.SuspendLayout();
            // 
            // errorProvider
            // 
            resources.ApplyResources(this.errorProvider, "errorProvider");
            // 
            // tabControl
            // 
            this.tabControl.AccessibleDescription = null;
            this.tabControl.AccessibleName = null;
            resources.ApplyResources(this.tabControl, "tabControl");
            this.tabControl.BackgroundImage = null;
            this.tabControl.Controls.Add(this.tabPageFileWatcher);
            this.tabControl.Controls.Add(this.tabPageOption);
            this.tabControl.Controls.Add(this.tabPageEx);
            this.errorProvider.SetError(this.tabControl, resources.GetString("tabControl.Error"));
            this.tabControl.Font = null;
            this.errorProvider.SetIconAlignment(this.tabControl, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("tabControl.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.tabControl, ((int)(resources.GetObject("tabControl.IconPadding"))));
            this.tabControl.Name = "tabControl";
            this.tabControl.SelectedIndex = 0;
            // 
            // tabPageFileWatcher
            // 
            this.tabPageFileWatcher.AccessibleDescription = null;
            this.tabPageFileWatcher.AccessibleName = null;
            resources.ApplyResources(this.tabPageFileWatcher, "tabPageFileWatcher");
            this.tabPageFileWatcher.BackgroundImage = null;
            this.tabPageFileWatcher.Controls.Add(this.grpIndispensability);
            this.errorProvider.SetError(this.tabPageFileWatcher, resources.GetString("tabPageFileWatcher.Error"));
            this.tabPageFileWatcher.Font = null;
            this.errorProvider.SetIconAlignment(this.tabPageFileWatcher, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("tabPageFileWatcher.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.tabPageFileWatcher, ((int)(resources.GetObject("tabPageFileWatcher.IconPadding"))));
            this.tabPageFileWatcher.Name = "tabPageFileWatcher";
            this.tabPageFileWatcher.UseVisualStyleBackColor = true;
            // 
            // grpIndispensability
            // 
            this.grpIndispensability.AccessibleDescription = null;
            this.grpIndispensability.AccessibleName = null;
            resources.ApplyResources(this.grpIndispensability, "grpIndispensability");
            this.grpIndispensability.BackColor = System.Drawing.Color.Transparent;
            this.grpIndispensability.BackgroundImage = null;
            this.grpIndispensability.Controls.Add(this.txtFolder);
            this.grpIndispensability.Controls.Add(this.pnlIsInputFile);
            this.grpIndispensability.Controls.Add(this.btnFile);
            this.grpIndispensability.Controls.Add(this.btnFolder);
            this.grpIndispensability.Controls.Add(this.lblIsInputFile);
            this.grpIndispensability.Controls.Add(this.txtFile);
            this.grpIndispensability.Controls.Add(this.rdoTargetFile);
            this.grpIndispensability.Controls.Add(this.rdoTargetFolder);
            this.grpIndispensability.Controls.Add(this.pnlIsEffective);
            this.grpIndispensability.Controls.Add(this.lblMoniterObjects);
            this.grpIndispensability.Controls.Add(this.txtFileMonitor);
            this.grpIndispensability.Controls.Add(this.lblFileMoniter);
            this.grpIndispensability.Controls.Add(this.lblIsEffective);
            this.errorProvider.SetError(this.grpIndispensability, resources.GetString("grpIndispensability.Error"));
            this.grpIndispensability.Font = null;
            this.errorProvider.SetIconAlignment(this.grpIndispensability, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("grpIndispensability.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.grpIndispensability, ((int)(resources.GetObject("grpIndispensability.IconPadding"))));
            this.grpIndispensability.Name = "grpIndispensability";
            this.grpIndispensability.SelectedCheckedValue = "Target";
            this.grpIndispensability.TabStop = false;
            // 
            // txtFolder
            // 
            this.txtFolder.AccessibleDescription = null;
            this.txtFolder.AccessibleName = null;
            resources.ApplyResources(this.txtFolder, "txtFolder");
            this.txtFolder.BackgroundImage = null;
            this.errorProvider.SetError(this.txtFolder, resources.GetString("txtFolder.Error"));
            this.txtFolder.Font = null;
            this.errorProvider.SetIconAlignment(this.txtFolder, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("txtFolder.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.txtFolder, ((int)(resources.GetObject("txtFolder.IconPadding"))));
            this.txtFolder.Name = "txtFolder";
            // 
            // pnlIsInputFile
            // 
            this.pnlIsInputFile.AccessibleDescription = null;
            this.pnlIsInputFile.AccessibleName = null;
            resources.ApplyResources(this.pnlIsInputFile, "pnlIsInputFile");
            this.pnlIsInputFile.BackgroundImage = null;
            this.pnlIsInputFile.Controls.Add(this.rdoIsInputFileTrue);
            this.pnlIsInputFile.Controls.Add(this.rdoIsInputFileFalse);
            this.errorProvider.SetError(this.pnlIsInputFile, resources.GetString("pnlIsInputFile.Error"));
            this.pnlIsInputFile.Font = null;
            this.errorProvider.SetIconAlignment(this.pnlIsInputFile, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("pnlIsInputFile.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.pnlIsInputFile, ((int)(resources.GetObject("pnlIsInputFile.IconPadding"))));
            this.pnlIsInputFile.Name = "pnlIsInputFile";
            this.pnlIsInputFile.SelectedCheckedValue = "IsInputFile";
            // 
            // rdoIsInputFileTrue
            // 
            this.rdoIsInputFileTrue.AccessibleDescription = null;
            this.rdoIsInputFileTrue.AccessibleName = null;
            resources.ApplyResources(this.rdoIsInputFileTrue, "rdoIsInputFileTrue");
            this.rdoIsInputFileTrue.BackgroundImage = null;
            this.rdoIsInputFileTrue.Checked = true;
            this.rdoIsInputFileTrue.CheckedValue = "true";
            this.errorProvider.SetError(this.rdoIsInputFileTrue, resources.GetString("rdoIsInputFileTrue.Error"));
            this.rdoIsInputFileTrue.Font = null;
            this.errorProvider.SetIconAlignment(this.rdoIsInputFileTrue, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("rdoIsInputFileTrue.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.rdoIsInputFileTrue, ((int)(resources.GetObject("rdoIsInputFileTrue.IconPadding"))));
            this.rdoIsInputFileTrue.Name = "rdoIsInputFileTrue";
            this.rdoIsInputFileTrue.TabStop = true;
            this.rdoIsInputFileTrue.UseVisualStyleBackColor = true;
            // 
            // rdoIsInputFileFalse
            // 
            this.rdoIsInputFileFalse.AccessibleDescription = null;
            this.rdoIsInputFileFalse.AccessibleName = null;
            resources.ApplyResources(this.rdoIsInputFileFalse, "rdoIsInputFileFalse");
            this.rdoIsInputFileFalse.BackgroundImage = null;
            this.rdoIsInputFileFalse.CheckedValue = "false";
            this.errorProvider.SetError(this.rdoIsInputFileFalse, resources.GetString("rdoIsInputFileFalse.Error"));
            this.rdoIsInputFileFalse.Font = null;
            this.errorProvider.SetIconAlignment(this.rdoIsInputFileFalse, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("rdoIsInputFileFalse.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.rdoIsInputFileFalse, ((int)(resources.GetObject("rdoIsInputFileFalse.IconPadding"))));
            this.rdoIsInputFileFalse.Name = "rdoIsInputFileFalse";
            this.rdoIsInputFileFalse.UseVisualStyleBackColor = true;
            // 
            // btnFile
            // 
            this.btnFile.AccessibleDescription = null;
            this.btnFile.AccessibleName = null;
            resources.ApplyResources(this.btnFile, "btnFile");
            this.btnFile.BackgroundImage = null;
            this.errorProvider.SetError(this.btnFile, resources.GetString("btnFile.Error"));
            this.btnFile.Font = null;
            this.errorProvider.SetIconAlignment(this.btnFile, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("btnFile.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.btnFile, ((int)(resources.GetObject("btnFile.IconPadding"))));
            this.btnFile.Name = "btnFile";
            this.btnFile.UseVisualStyleBackColor = true;
            this.btnFile.Click += new System.EventHandler(this.btnFile_Click);
            // 
            // btnFolder
            // 
            this.btnFolder.AccessibleDescription = null;
            this.btnFolder.AccessibleName = null;
            resources.ApplyResources(this.btnFolder, "btnFolder");
            this.btnFolder.BackgroundImage = null;
            this.errorProvider.SetError(this.btnFolder, resources.GetString("btnFolder.Error"));
            this.btnFolder.Font = null;
            this.errorProvider.SetIconAlignment(this.btnFolder, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("btnFolder.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.btnFolder, ((int)(resources.GetObject("btnFolder.IconPadding"))));
            this.btnFolder.Name = "btnFolder";
            this.btnFolder.UseVisualStyleBackColor = true;
            this.btnFolder.Click += new System.EventHandler(this.btnFolder_Click);
            // 
            // lblIsInputFile
            // 
            this.lblIsInputFile.AccessibleDescription = null;
            this.lblIsInputFile.AccessibleName = null;
            resources.ApplyResources(this.lblIsInputFile, "lblIsInputFile");
            this.errorProvider.SetError(this.lblIsInputFile, resources.GetString("lblIsInputFile.Error"));
            this.lblIsInputFile.Font = null;
            this.errorProvider.SetIconAlignment(this.lblIsInputFile, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("lblIsInputFile.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.lblIsInputFile, ((int)(resources.GetObject("lblIsInputFile.IconPadding"))));
            this.lblIsInputFile.Name = "lblIsInputFile";
            // 
            // txtFile
            // 
            this.txtFile.AccessibleDescription = null;
            this.txtFile.AccessibleName = null;
            resources.ApplyResources(this.txtFile, "txtFile");
            this.txtFile.BackgroundImage = null;
            this.errorProvider.SetError(this.txtFile, resources.GetString("txtFile.Error"));
            this.txtFile.Font = null;
            this.errorProvider.SetIconAlignment(this.txtFile, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("txtFile.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.txtFile, ((int)(resources.GetObject("txtFile.IconPadding"))));
            this.txtFile.Name = "txtFile";
            // 
            // rdoTargetFile
            // 
            this.rdoTargetFile.AccessibleDescription = null;
            this.rdoTargetFile.AccessibleName = null;
            resources.ApplyResources(this.rdoTargetFile, "rdoTargetFile");
            this.rdoTargetFile.BackgroundImage = null;
            this.rdoTargetFile.Checked = true;
            this.rdoTargetFile.CheckedValue = "File";
            this.errorProvider.SetError(this.rdoTargetFile, resources.GetString("rdoTargetFile.Error"));
            this.rdoTargetFile.Font = null;
            this.errorProvider.SetIconAlignment(this.rdoTargetFile, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("rdoTargetFile.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.rdoTargetFile, ((int)(resources.GetObject("rdoTargetFile.IconPadding"))));
            this.rdoTargetFile.Name = "rdoTargetFile";
            this.rdoTargetFile.TabStop = true;
            this.rdoTargetFile.UseVisualStyleBackColor = true;
            // 
            // rdoTargetFolder
            // 
            this.rdoTargetFolder.AccessibleDescription = null;
            this.rdoTargetFolder.AccessibleName = null;
            resources.ApplyResources(this.rdoTargetFolder, "rdoTargetFolder");
            this.rdoTargetFolder.BackgroundImage = null;
            this.rdoTargetFolder.CheckedValue = "Folder";
            this.errorProvider.SetError(this.rdoTargetFolder, resources.GetString("rdoTargetFolder.Error"));
            this.rdoTargetFolder.Font = null;
            this.errorProvider.SetIconAlignment(this.rdoTargetFolder, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("rdoTargetFolder.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.rdoTargetFolder, ((int)(resources.GetObject("rdoTargetFolder.IconPadding"))));
            this.rdoTargetFolder.Name = "rdoTargetFolder";
            this.rdoTargetFolder.UseVisualStyleBackColor = true;
            this.rdoTargetFolder.CheckedChanged += new System.EventHandler(this.rdoFolder_CheckedChanged);
            // 
            // pnlIsEffective
            // 
            this.pnlIsEffective.AccessibleDescription = null;
            this.pnlIsEffective.AccessibleName = null;
            resources.ApplyResources(this.pnlIsEffective, "pnlIsEffective");
            this.pnlIsEffective.BackgroundImage = null;
            this.pnlIsEffective.Controls.Add(this.rdoIsActiveTrue);
            this.pnlIsEffective.Controls.Add(this.rdoIsActiveFalse);
            this.errorProvider.SetError(this.pnlIsEffective, resources.GetString("pnlIsEffective.Error"));
            this.pnlIsEffective.Font = null;
            this.errorProvider.SetIconAlignment(this.pnlIsEffective, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("pnlIsEffective.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.pnlIsEffective, ((int)(resources.GetObject("pnlIsEffective.IconPadding"))));
            this.pnlIsEffective.Name = "pnlIsEffective";
            this.pnlIsEffective.SelectedCheckedValue = "IsActive";
            // 
            // rdoIsActiveTrue
            // 
            this.rdoIsActiveTrue.AccessibleDescription = null;
            this.rdoIsActiveTrue.AccessibleName = null;
            resources.ApplyResources(this.rdoIsActiveTrue, "rdoIsActiveTrue");
            this.rdoIsActiveTrue.BackgroundImage = null;
            this.rdoIsActiveTrue.Checked = true;
            this.rdoIsActiveTrue.CheckedValue = "true";
            this.errorProvider.SetError(this.rdoIsActiveTrue, resources.GetString("rdoIsActiveTrue.Error"));
            this.rdoIsActiveTrue.Font = null;
            this.errorProvider.SetIconAlignment(this.rdoIsActiveTrue, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("rdoIsActiveTrue.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.rdoIsActiveTrue, ((int)(resources.GetObject("rdoIsActiveTrue.IconPadding"))));
            this.rdoIsActiveTrue.Name = "rdoIsActiveTrue";
            this.rdoIsActiveTrue.TabStop = true;
            this.rdoIsActiveTrue.UseVisualStyleBackColor = true;
            // 
            // rdoIsActiveFalse
            // 
            this.rdoIsActiveFalse.AccessibleDescription = null;
            this.rdoIsActiveFalse.AccessibleName = null;
            resources.ApplyResources(this.rdoIsActiveFalse, "rdoIsActiveFalse");
            this.rdoIsActiveFalse.BackgroundImage = null;
            this.rdoIsActiveFalse.CheckedValue = "false";
            this.errorProvider.SetError(this.rdoIsActiveFalse, resources.GetString("rdoIsActiveFalse.Error"));
            this.rdoIsActiveFalse.Font = null;
            this.errorProvider.SetIconAlignment(this.rdoIsActiveFalse, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("rdoIsActiveFalse.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.rdoIsActiveFalse, ((int)(resources.GetObject("rdoIsActiveFalse.IconPadding"))));
            this.rdoIsActiveFalse.Name = "rdoIsActiveFalse";
            this.rdoIsActiveFalse.UseVisualStyleBackColor = true;
            // 
            // lblMoniterObjects
            // 
            this.lblMoniterObjects.AccessibleDescription = null;
            this.lblMoniterObjects.AccessibleName = null;
            resources.ApplyResources(this.lblMoniterObjects, "lblMoniterObjects");
            this.errorProvider.SetError(this.lblMoniterObjects, resources.GetString("lblMoniterObjects.Error"));
            this.lblMoniterObjects.Font = null;
            this.errorProvider.SetIconAlignment(this.lblMoniterObjects, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("lblMoniterObjects.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.lblMoniterObjects, ((int)(resources.GetObject("lblMoniterObjects.IconPadding"))));
            this.lblMoniterObjects.Name = "lblMoniterObjects";
            // 
            // txtFileMonitor
            // 
            this.txtFileMonitor.AccessibleDescription = null;
            this.txtFileMonitor.AccessibleName = null;
            resources.ApplyResources(this.txtFileMonitor, "txtFileMonitor");
            this.txtFileMonitor.BackgroundImage = null;
            this.errorProvider.SetError(this.txtFileMonitor, resources.GetString("txtFileMonitor.Error"));
            this.txtFileMonitor.Font = null;
            this.errorProvider.SetIconAlignment(this.txtFileMonitor, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("txtFileMonitor.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.txtFileMonitor, ((int)(resources.GetObject("txtFileMonitor.IconPadding"))));
            this.txtFileMonitor.Name = "txtFileMonitor";
            // 
            // lblFileMoniter
            // 
            this.lblFileMoniter.AccessibleDescription = null;
            this.lblFileMoniter.AccessibleName = null;
            resources.ApplyResources(this.lblFileMoniter, "lblFileMoniter");
            this.errorProvider.SetError(this.lblFileMoniter, resources.GetString("lblFileMoniter.Error"));
            this.lblFileMoniter.Font = null;
            this.errorProvider.SetIconAlignment(this.lblFileMoniter, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("lblFileMoniter.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.lblFileMoniter, ((int)(resources.GetObject("lblFileMoniter.IconPadding"))));
            this.lblFileMoniter.Name = "lblFileMoniter";
            // 
            // lblIsEffective
            // 
            this.lblIsEffective.AccessibleDescription = null;
            this.lblIsEffective.AccessibleName = null;
            resources.ApplyResources(this.lblIsEffective, "lblIsEffective");
            this.errorProvider.SetError(this.lblIsEffective, resources.GetString("lblIsEffective.Error"));
            this.lblIsEffective.Font = null;
            this.errorProvider.SetIconAlignment(this.lblIsEffective, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("lblIsEffective.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.lblIsEffective, ((int)(resources.GetObject("lblIsEffective.IconPadding"))));
            this.lblIsEffective.Name = "lblIsEffective";
            // 
            // tabPageOption
            // 
            this.tabPageOption.AccessibleDescription = null;
            this.tabPageOption.AccessibleName = null;
            resources.ApplyResources(this.tabPageOption, "tabPageOption");
            this.tabPageOption.BackgroundImage = null;
            this.tabPageOption.Controls.Add(this.grpReceiveServer);
            this.tabPageOption.Controls.Add(this.grpError);
            this.errorProvider.SetError(this.tabPageOption, resources.GetString("tabPageOption.Error"));
            this.tabPageOption.Font = null;
            this.errorProvider.SetIconAlignment(this.tabPageOption, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("tabPageOption.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.tabPageOption, ((int)(resources.GetObject("tabPageOption.IconPadding"))));
            this.tabPageOption.Name = "tabPageOption";
            this.tabPageOption.UseVisualStyleBackColor = true;
            // 
            // grpReceiveServer
            // 
            this.grpReceiveServer.AccessibleDescription = null;
            this.grpReceiveServer.AccessibleName = null;
            resources.ApplyResources(this.grpReceiveServer, "grpReceiveServer");
            this.grpReceiveServer.BackgroundImage = null;
            this.grpReceiveServer.Controls.Add(this.rdoReceiveTypeAll);
            this.grpReceiveServer.Controls.Add(this.rdoReceiveTypeSpecified);
            this.errorProvider.SetError(this.grpReceiveServer, resources.GetString("grpReceiveServer.Error"));
            this.grpReceiveServer.Font = null;
            this.errorProvider.SetIconAlignment(this.grpReceiveServer, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("grpReceiveServer.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.grpReceiveServer, ((int)(resources.GetObject("grpReceiveServer.IconPadding"))));
            this.grpReceiveServer.Name = "grpReceiveServer";
            this.grpReceiveServer.SelectedCheckedValue = "ReceiveType";
            this.grpReceiveServer.TabStop = false;
            // 
            // rdoReceiveTypeAll
            // 
            this.rdoReceiveTypeAll.AccessibleDescription = null;
            this.rdoReceiveTypeAll.AccessibleName = null;
            resources.ApplyResources(this.rdoReceiveTypeAll, "rdoReceiveTypeAll");
            this.rdoReceiveTypeAll.BackgroundImage = null;
            this.rdoReceiveTypeAll.Checked = true;
            this.rdoReceiveTypeAll.CheckedValue = "All";
            this.errorProvider.SetError(this.rdoReceiveTypeAll, resources.GetString("rdoReceiveTypeAll.Error"));
            this.rdoReceiveTypeAll.Font = null;
            this.errorProvider.SetIconAlignment(this.rdoReceiveTypeAll, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("rdoReceiveTypeAll.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.rdoReceiveTypeAll, ((int)(resources.GetObject("rdoReceiveTypeAll.IconPadding"))));
            this.rdoReceiveTypeAll.Name = "rdoReceiveTypeAll";
            this.rdoReceiveTypeAll.TabStop = true;
            this.rdoReceiveTypeAll.UseVisualStyleBackColor = true;
            // 
            // rdoReceiveTypeSpecified
            // 
            this.rdoReceiveTypeSpecified.AccessibleDescription = null;
            this.rdoReceiveTypeSpecified.AccessibleName = null;
            resources.ApplyResources(this.rdoReceiveTypeSpecified, "rdoReceiveTypeSpecified");
            this.rdoReceiveTypeSpecified.BackgroundImage = null;
            this.rdoReceiveTypeSpecified.CheckedValue = "Specified";
            this.errorProvider.SetError(this.rdoReceiveTypeSpecified, resources.GetString("rdoReceiveTypeSpecified.Error"));
            this.rdoReceiveTypeSpecified.Font = null;
            this.errorProvider.SetIconAlignment(this.rdoReceiveTypeSpecified, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("rdoReceiveTypeSpecified.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.rdoReceiveTypeSpecified, ((int)(resources.GetObject("rdoReceiveTypeSpecified.IconPadding"))));
            this.rdoReceiveTypeSpecified.Name = "rdoReceiveTypeSpecified";
            this.rdoReceiveTypeSpecified.UseVisualStyleBackColor = true;
            // 
            // grpError
            // 
            this.grpError.AccessibleDescription = null;
            this.grpError.AccessibleName = null;
            resources.ApplyResources(this.grpError, "grpError");
            this.grpError.BackgroundImage = null;
            this.grpError.Controls.Add(this.rdoErrorSettingsForce);
            this.grpError.Controls.Add(this.rdoErrorSettingsStart);
            this.errorProvider.SetError(this.grpError, resources.GetString("grpError.Error"));
            this.grpError.Font = null;
            this.errorProvider.SetIconAlignment(this.grpError, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("grpError.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.grpError, ((int)(resources.GetObject("grpError.IconPadding"))));
            this.grpError.Name = "grpError";
            this.grpError.SelectedCheckedValue = "ErrorSettings";
            this.grpError.TabStop = false;
            // 
            // rdoErrorSettingsForce
            // 
            this.rdoErrorSettingsForce.AccessibleDescription = null;
            this.rdoErrorSettingsForce.AccessibleName = null;
            resources.ApplyResources(this.rdoErrorSettingsForce, "rdoErrorSettingsForce");
            this.rdoErrorSettingsForce.BackgroundImage = null;
            this.rdoErrorSettingsForce.CheckedValue = "force";
            this.errorProvider.SetError(this.rdoErrorSettingsForce, resources.GetString("rdoErrorSettingsForce.Error"));
            this.rdoErrorSettingsForce.Font = null;
            this.errorProvider.SetIconAlignment(this.rdoErrorSettingsForce, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("rdoErrorSettingsForce.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.rdoErrorSettingsForce, ((int)(resources.GetObject("rdoErrorSettingsForce.IconPadding"))));
            this.rdoErrorSettingsForce.Name = "rdoErrorSettingsForce";
            this.rdoErrorSettingsForce.UseVisualStyleBackColor = true;
            // 
            // rdoErrorSettingsStart
            // 
            this.rdoErrorSettingsStart.AccessibleDescription = null;
            this.rdoErrorSettingsStart.AccessibleName = null;
            resources.ApplyResources(this.rdoErrorSettingsStart, "rdoErrorSettingsStart");
            this.rdoErrorSettingsStart.BackgroundImage = null;
            this.rdoErrorSettingsStart.Checked = true;
            this.rdoErrorSettingsStart.CheckedValue = "start";
            this.errorProvider.SetError(this.rdoErrorSettingsStart, resources.GetString("rdoErrorSettingsStart.Error"));
            this.rdoErrorSettingsStart.Font = null;
            this.errorProvider.SetIconAlignment(this.rdoErrorSettingsStart, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("rdoErrorSettingsStart.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.rdoErrorSettingsStart, ((int)(resources.GetObject("rdoErrorSettingsStart.IconPadding"))));
            this.rdoErrorSettingsStart.Name = "rdoErrorSettingsStart";
            this.rdoErrorSettingsStart.TabStop = true;
            this.rdoErrorSettingsStart.UseVisualStyleBackColor = true;
            // 
            // tabPageEx
            // 
            this.tabPageEx.AccessibleDescription = null;
            this.tabPageEx.AccessibleName = null;
            resources.ApplyResources(this.tabPageEx, "tabPageEx");
            this.tabPageEx.BackgroundImage = null;
            this.tabPageEx.Controls.Add(this.groupBox5);
            this.errorProvider.SetError(this.tabPageEx, resources.GetString("tabPageEx.Error"));
            this.tabPageEx.Font = null;
            this.errorProvider.SetIconAlignment(this.tabPageEx, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("tabPageEx.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.tabPageEx, ((int)(resources.GetObject("tabPageEx.IconPadding"))));
            this.tabPageEx.Name = "tabPageEx";
            this.tabPageEx.UseVisualStyleBackColor = true;
            // 
            // groupBox5
            // 
            this.groupBox5.AccessibleDescription = null;
            this.groupBox5.AccessibleName = null;
            resources.ApplyResources(this.groupBox5, "groupBox5");
            this.groupBox5.BackgroundImage = null;
            this.groupBox5.Controls.Add(this.nxtComment);
            this.groupBox5.Controls.Add(this.lblComment);
            this.errorProvider.SetError(this.groupBox5, resources.GetString("groupBox5.Error"));
            this.groupBox5.Font = null;
            this.errorProvider.SetIconAlignment(this.groupBox5, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("groupBox5.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.groupBox5, ((int)(resources.GetObject("groupBox5.IconPadding"))));
            this.groupBox5.Name = "groupBox5";
            this.groupBox5.TabStop = false;
            // 
            // nxtComment
            // 
            this.nxtComment.AccessibleDescription = null;
            this.nxtComment.AccessibleName = null;
            resources.ApplyResources(this.nxtComment, "nxtComment");
            this.nxtComment.BackgroundImage = null;
            this.errorProvider.SetError(this.nxtComment, resources.GetString("nxtComment.Error"));
            this.nxtComment.Font = null;
            this.errorProvider.SetIconAlignment(this.nxtComment, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("nxtComment.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.nxtComment, ((int)(resources.GetObject("nxtComment.IconPadding"))));
            this.nxtComment.Name = "nxtComment";
            // 
            // lblComment
            // 
            this.lblComment.AccessibleDescription = null;
            this.lblComment.AccessibleName = null;
            resources.ApplyResources(this.lblComment, "lblComment");
            this.errorProvider.SetError(this.lblComment, resources.GetString("lblComment.Error"));
            this.lblComment.Font = null;
            this.errorProvider.SetIconAlignment(this.lblComment, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("lblComment.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.lblComment, ((int)(resources.GetObject("lblComment.IconPadding"))));
            this.lblComment.Name = "lblComment";
            // 
            // btnCancel
            // 
            this.btnCancel.AccessibleDescription = null;
            this.btnCancel.AccessibleName = null;
            resources.ApplyResources(this.btnCancel, "btnCancel");
            this.btnCancel.BackgroundImage = null;
            this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.errorProvider.SetError(this.btnCancel, resources.GetString("btnCancel.Error"));
            this.btnCancel.Font = null;
            this.errorProvider.SetIconAlignment(this.btnCancel, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("btnCancel.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.btnCancel, ((int)(resources.GetObject("btnCancel.IconPadding"))));
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.UseVisualStyleBackColor = true;
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // btnOK
            // 
            this.btnOK.AccessibleDescription = null;
            this.btnOK.AccessibleName = null;
            resources.ApplyResources(this.btnOK, "btnOK");
            this.btnOK.BackgroundImage = null;
            this.errorProvider.SetError(this.btnOK, resources.GetString("btnOK.Error"));
            this.btnOK.Font = null;
            this.errorProvider.SetIconAlignment(this.btnOK, ((System.Windows.Forms.ErrorIconAlignment)(resources.GetObject("btnOK.IconAlignment"))));
            this.errorProvider.SetIconPadding(this.btnOK, ((int)(resources.GetObject("btnOK.IconPadding"))));
            this.btnOK.Name = "btnOK";
            this.btnOK.UseVisualStyleBackColor = true;
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            // 
            // openFileDialog
            // 
            this.openFileDialog.FileName = "openFileDialog1";
            resources.ApplyResources(this.openFileDialog, "openFileDialog");
            // 
            // folderBrowserDialog
            // 
            resources.ApplyResources(this.folderBrowserDialog, "folderBrowserDialog");
            // 
            // frmFileMonitorSettings
            // 
            this.AccessibleDescription = null;
            this.AccessibleName = null;
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackgroundImage = null;
            this.ConfirmClosing = true;
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.tabControl);
            this.Font = null;
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle;
            this.HelpButton = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmFileMonitorSettings";
            this.ShowInTaskbar = false;
            this.UseAlternativeDifferenceInspection = true;
            this.Load += new System.EventHandler(this.frmFileMonitorSettings_Load);
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmFileMonitorSettings_FormClosed);
            ((System.ComponentModel.ISupportInitialize)(this.errorProvider)).EndInit();
            this.tabControl.ResumeLayout(false);
            this.tabPageFileWatcher.ResumeLayout(false);
            this.grpIndispensability.ResumeLayout(false);
            this.grpIndispensability.PerformLayout();
            this.pnlIsInputFile.ResumeLayout(false);
            this.pnlIsInputFile.PerformLayout();
            this.pnlIsEffective.ResumeLayout(false);
            this.pnlIsEffective.PerformLayout();
            this.tabPageOption.ResumeLayout(false);
            this.grpReceiveServer.ResumeLayout(false);
            this.grpReceiveServer.PerformLayout();
            this.grpError.ResumeLayout(false);
            this.grpError.PerformLayout();
            this.tabPageEx.ResumeLayout(false);
            this.groupBox5.ResumeLayout(false);
            this.groupBox5.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.TabControl tabControl;
        private System.Windows.Forms.TabPage tabPageFileWatcher;
        private Privano.Neo.Base.Presentation.Controls.EnumGroupBox grpIndispensability;
        private Privano.Neo.Base.Presentation.Controls.EnumPanel pnlIsInputFile;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoIsInputFileTrue;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoIsInputFileFalse;
        private System.Windows.Forms.Button btnFile;
        private System.Windows.Forms.Button btnFolder;
        private System.Windows.Forms.Label lblIsInputFile;
        private System.Windows.Forms.TextBox txtFile;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoTargetFile;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoTargetFolder;
        private Privano.Neo.Base.Presentation.Controls.EnumPanel pnlIsEffective;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoIsActiveTrue;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoIsActiveFalse;
        private System.Windows.Forms.Label lblMoniterObjects;
        private System.Windows.Forms.TextBox txtFileMonitor;
        private System.Windows.Forms.Label lblFileMoniter;
        private System.Windows.Forms.Label lblIsEffective;
        private System.Windows.Forms.TabPage tabPageOption;
        private Privano.Neo.Base.Presentation.Controls.EnumGroupBox grpReceiveServer;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoReceiveTypeAll;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoReceiveTypeSpecified;
        private Privano.Neo.Base.Presentation.Controls.EnumGroupBox grpError;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoErrorSettingsForce;
        private Privano.Neo.Base.Presentation.Controls.EnumRadioButton rdoErrorSettingsStart;
        private System.Windows.Forms.TabPage tabPageEx;
        private System.Windows.Forms.GroupBox groupBox5;
        private System.Windows.Forms.Label lblComment;
        private System.Windows.Forms.Button btnCancel;
        private System.Windows.Forms.Button btnOK;
        private Privano.Neo.UI.NeoMultilineTextBox nxtComment;
        private System.Windows.Forms.OpenFileDialog openFileDialog;
        private System.Windows.Forms.FolderBrowserDialog folderBrowserDialog;
        private System.Windows.Forms.TextBox txtFolder;
    }
}
