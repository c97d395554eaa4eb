Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.ComponentModel
Imports Microsoft.Win32
Imports IT2Compress

Partial Public Class FrmV7Support
    Inherits System.Windows.Forms.Form

#Region "デザイナで生成されたコード"

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmV7Support))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblSupportTop = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.cboChainForURL = New System.Windows.Forms.ComboBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.lblURL = New System.Windows.Forms.Label
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.lblNeoVersion = New System.Windows.Forms.Label
        Me.lblFrameworkVersion = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.btnOpenInstallDir = New System.Windows.Forms.Button
        Me.Label34 = New System.Windows.Forms.Label
        Me.lblInstallDir = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lblErrBaseInfo = New System.Windows.Forms.Label
        Me.btnOpenSupport_Dir = New System.Windows.Forms.Button
        Me.lbliTERANVer = New System.Windows.Forms.Label
        Me.lblSupportPath = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblErrRegInfo = New System.Windows.Forms.Label
        Me.btnOpeniTERAN_Dir = New System.Windows.Forms.Button
        Me.lblInstallVer = New System.Windows.Forms.Label
        Me.lblInstallPath = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblErrUsrInfo = New System.Windows.Forms.Label
        Me.lblRole = New System.Windows.Forms.Label
        Me.lblUsr = New System.Windows.Forms.Label
        Me.lblMem = New System.Windows.Forms.Label
        Me.lblOS = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.btnCombineMDB = New System.Windows.Forms.Button
        Me.txtMDBFileInPath = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lblErrPathInfo = New System.Windows.Forms.Label
        Me.lblErrMDBInfo = New System.Windows.Forms.Label
        Me.btnGetMDB = New System.Windows.Forms.Button
        Me.chkDivi = New System.Windows.Forms.CheckBox
        Me.cboMDBFileList = New System.Windows.Forms.ComboBox
        Me.txtMDBFileOutPath = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.btnNeoLogTool = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.lblLogStatus = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.btnStopLog = New System.Windows.Forms.Button
        Me.lblErrLog = New System.Windows.Forms.Label
        Me.btnStartLog = New System.Windows.Forms.Button
        Me.txtLogFileOutPath = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.Label39 = New System.Windows.Forms.Label
        Me.GrpReSendSetting = New System.Windows.Forms.GroupBox
        Me.cboSendUser = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.cboSendDate = New System.Windows.Forms.ComboBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.cboSendDataID = New System.Windows.Forms.ComboBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.cboSendChain = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.btnSendEdit = New System.Windows.Forms.Button
        Me.btnAEONSet = New System.Windows.Forms.Button
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.txtPassWord = New System.Windows.Forms.TextBox
        Me.btnPassword = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.btnDownLoad = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.btnLogDirOpen = New System.Windows.Forms.Button
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.btnChainUnVisibleTool = New System.Windows.Forms.Button
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.btnModeChange = New System.Windows.Forms.Button
        Me.Label28 = New System.Windows.Forms.Label
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.btnDataDeleteTool = New System.Windows.Forms.Button
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.lblOEM4 = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.lblOEM3 = New System.Windows.Forms.Label
        Me.lblOEM2 = New System.Windows.Forms.Label
        Me.lblOEM1 = New System.Windows.Forms.Label
        Me.lblMsg8 = New System.Windows.Forms.Label
        Me.lblMsg1 = New System.Windows.Forms.Label
        Me.lblMsg7 = New System.Windows.Forms.Label
        Me.lblMsg6 = New System.Windows.Forms.Label
        Me.lblMsg3 = New System.Windows.Forms.Label
        Me.lblMsg5 = New System.Windows.Forms.Label
        Me.lblMsg4 = New System.Windows.Forms.Label
        Me.lblMsg2 = New System.Windows.Forms.Label
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.ToolBar_Exit = New System.Windows.Forms.ToolBarButton
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.oemImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.GrpReSendSetting.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblSupportTop)
        Me.Panel1.Controls.Add(Me.TabControl1)
        Me.Panel1.Location = New System.Drawing.Point(0, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(648, 502)
        Me.Panel1.TabIndex = 0
        '
        'lblSupportTop
        '
        Me.lblSupportTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.lblSupportTop.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSupportTop.ForeColor = System.Drawing.Color.Blue
        Me.lblSupportTop.Location = New System.Drawing.Point(16, 8)
        Me.lblSupportTop.Name = "lblSupportTop"
        Me.lblSupportTop.Size = New System.Drawing.Size(424, 16)
        Me.lblSupportTop.TabIndex = 1
        Me.lblSupportTop.Text = "システムサポート"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TabControl1.Location = New System.Drawing.Point(8, 32)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(592, 400)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackgroundImage = CType(resources.GetObject("TabPage1.BackgroundImage"), System.Drawing.Image)
        Me.TabPage1.Controls.Add(Me.GroupBox16)
        Me.TabPage1.Controls.Add(Me.GroupBox15)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(584, 374)
        Me.TabPage1.TabIndex = 5
        Me.TabPage1.Text = "基本情報"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox16
        '
        Me.GroupBox16.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox16.Controls.Add(Me.Label47)
        Me.GroupBox16.Controls.Add(Me.cboChainForURL)
        Me.GroupBox16.Controls.Add(Me.Label46)
        Me.GroupBox16.Controls.Add(Me.lblURL)
        Me.GroupBox16.Location = New System.Drawing.Point(16, 264)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(552, 96)
        Me.GroupBox16.TabIndex = 15
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "基本情報/接続先URL"
        '
        'Label47
        '
        Me.Label47.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label47.Location = New System.Drawing.Point(22, 56)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(82, 37)
        Me.Label47.TabIndex = 12
        Me.Label47.Text = "接続先URL"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboChainForURL
        '
        Me.cboChainForURL.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cboChainForURL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboChainForURL.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.cboChainForURL.Location = New System.Drawing.Point(110, 23)
        Me.cboChainForURL.MaxLength = 256
        Me.cboChainForURL.Name = "cboChainForURL"
        Me.cboChainForURL.Size = New System.Drawing.Size(346, 23)
        Me.cboChainForURL.TabIndex = 11
        '
        'Label46
        '
        Me.Label46.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label46.Location = New System.Drawing.Point(22, 22)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(82, 23)
        Me.Label46.TabIndex = 10
        Me.Label46.Text = "チェーン"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblURL
        '
        Me.lblURL.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblURL.Location = New System.Drawing.Point(107, 56)
        Me.lblURL.Name = "lblURL"
        Me.lblURL.Size = New System.Drawing.Size(436, 37)
        Me.lblURL.TabIndex = 9
        Me.lblURL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox15
        '
        Me.GroupBox15.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox15.Controls.Add(Me.lblNeoVersion)
        Me.GroupBox15.Controls.Add(Me.lblFrameworkVersion)
        Me.GroupBox15.Controls.Add(Me.Label42)
        Me.GroupBox15.Controls.Add(Me.Label41)
        Me.GroupBox15.Controls.Add(Me.Label33)
        Me.GroupBox15.Controls.Add(Me.btnOpenInstallDir)
        Me.GroupBox15.Controls.Add(Me.Label34)
        Me.GroupBox15.Controls.Add(Me.lblInstallDir)
        Me.GroupBox15.Controls.Add(Me.Label37)
        Me.GroupBox15.Controls.Add(Me.Label38)
        Me.GroupBox15.Controls.Add(Me.Label40)
        Me.GroupBox15.Location = New System.Drawing.Point(16, 151)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(552, 96)
        Me.GroupBox15.TabIndex = 15
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "基本情報"
        '
        'lblNeoVersion
        '
        Me.lblNeoVersion.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNeoVersion.Location = New System.Drawing.Point(217, 66)
        Me.lblNeoVersion.Name = "lblNeoVersion"
        Me.lblNeoVersion.Size = New System.Drawing.Size(268, 23)
        Me.lblNeoVersion.TabIndex = 16
        Me.lblNeoVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFrameworkVersion
        '
        Me.lblFrameworkVersion.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFrameworkVersion.Location = New System.Drawing.Point(217, 41)
        Me.lblFrameworkVersion.Name = "lblFrameworkVersion"
        Me.lblFrameworkVersion.Size = New System.Drawing.Size(268, 23)
        Me.lblFrameworkVersion.TabIndex = 15
        Me.lblFrameworkVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label42
        '
        Me.Label42.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label42.Location = New System.Drawing.Point(197, 64)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(14, 23)
        Me.Label42.TabIndex = 14
        Me.Label42.Text = "："
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label41
        '
        Me.Label41.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label41.Location = New System.Drawing.Point(19, 40)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(172, 23)
        Me.Label41.TabIndex = 13
        Me.Label41.Text = ".NET Frameworkバージョン"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label33.Location = New System.Drawing.Point(197, 17)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(14, 23)
        Me.Label33.TabIndex = 12
        Me.Label33.Text = "："
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOpenInstallDir
        '
        Me.btnOpenInstallDir.BackgroundImage = CType(resources.GetObject("btnOpenInstallDir.BackgroundImage"), System.Drawing.Image)
        Me.btnOpenInstallDir.Enabled = False
        Me.btnOpenInstallDir.Location = New System.Drawing.Point(491, 16)
        Me.btnOpenInstallDir.Name = "btnOpenInstallDir"
        Me.btnOpenInstallDir.Size = New System.Drawing.Size(52, 24)
        Me.btnOpenInstallDir.TabIndex = 11
        Me.btnOpenInstallDir.Text = "開く"
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label34.Location = New System.Drawing.Point(240, 64)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(100, 23)
        Me.Label34.TabIndex = 10
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInstallDir
        '
        Me.lblInstallDir.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInstallDir.Location = New System.Drawing.Point(217, 16)
        Me.lblInstallDir.Name = "lblInstallDir"
        Me.lblInstallDir.Size = New System.Drawing.Size(268, 23)
        Me.lblInstallDir.TabIndex = 9
        Me.lblInstallDir.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label37
        '
        Me.Label37.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label37.Location = New System.Drawing.Point(197, 41)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(14, 23)
        Me.Label37.TabIndex = 6
        Me.Label37.Text = "："
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label38
        '
        Me.Label38.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label38.Location = New System.Drawing.Point(16, 66)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(175, 23)
        Me.Label38.TabIndex = 2
        Me.Label38.Text = "PRIVANOLiteNeoバージョン"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label40.Location = New System.Drawing.Point(16, 16)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(175, 23)
        Me.Label40.TabIndex = 0
        Me.Label40.Text = "インストールディレクトリ"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.lblErrBaseInfo)
        Me.GroupBox3.Controls.Add(Me.btnOpenSupport_Dir)
        Me.GroupBox3.Controls.Add(Me.lbliTERANVer)
        Me.GroupBox3.Controls.Add(Me.lblSupportPath)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Location = New System.Drawing.Point(16, 264)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(552, 96)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "基本情報/サポートツール起動ディレクトリ情報"
        '
        'lblErrBaseInfo
        '
        Me.lblErrBaseInfo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblErrBaseInfo.ForeColor = System.Drawing.Color.Red
        Me.lblErrBaseInfo.Location = New System.Drawing.Point(352, 8)
        Me.lblErrBaseInfo.Name = "lblErrBaseInfo"
        Me.lblErrBaseInfo.Size = New System.Drawing.Size(192, 80)
        Me.lblErrBaseInfo.TabIndex = 14
        Me.lblErrBaseInfo.Text = "基本情報取得エラー"
        Me.lblErrBaseInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblErrBaseInfo.Visible = False
        '
        'btnOpenSupport_Dir
        '
        Me.btnOpenSupport_Dir.BackgroundImage = CType(resources.GetObject("btnOpenSupport_Dir.BackgroundImage"), System.Drawing.Image)
        Me.btnOpenSupport_Dir.Enabled = False
        Me.btnOpenSupport_Dir.Location = New System.Drawing.Point(232, 16)
        Me.btnOpenSupport_Dir.Name = "btnOpenSupport_Dir"
        Me.btnOpenSupport_Dir.Size = New System.Drawing.Size(72, 23)
        Me.btnOpenSupport_Dir.TabIndex = 11
        Me.btnOpenSupport_Dir.Text = "開く"
        '
        'lbliTERANVer
        '
        Me.lbliTERANVer.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbliTERANVer.Location = New System.Drawing.Point(240, 70)
        Me.lbliTERANVer.Name = "lbliTERANVer"
        Me.lbliTERANVer.Size = New System.Drawing.Size(100, 23)
        Me.lbliTERANVer.TabIndex = 10
        Me.lbliTERANVer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSupportPath
        '
        Me.lblSupportPath.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSupportPath.Location = New System.Drawing.Point(56, 40)
        Me.lblSupportPath.Name = "lblSupportPath"
        Me.lblSupportPath.Size = New System.Drawing.Size(400, 23)
        Me.lblSupportPath.TabIndex = 9
        Me.lblSupportPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.Location = New System.Drawing.Point(216, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(14, 23)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "："
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.Location = New System.Drawing.Point(16, 64)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(192, 23)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "現行バージョン"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.Location = New System.Drawing.Point(16, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(200, 23)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "サポートツール起動ディレクトリ"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.lblErrRegInfo)
        Me.GroupBox2.Controls.Add(Me.btnOpeniTERAN_Dir)
        Me.GroupBox2.Controls.Add(Me.lblInstallVer)
        Me.GroupBox2.Controls.Add(Me.lblInstallPath)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 151)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(552, 97)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "インストール情報"
        '
        'lblErrRegInfo
        '
        Me.lblErrRegInfo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblErrRegInfo.ForeColor = System.Drawing.Color.Red
        Me.lblErrRegInfo.Location = New System.Drawing.Point(352, 8)
        Me.lblErrRegInfo.Name = "lblErrRegInfo"
        Me.lblErrRegInfo.Size = New System.Drawing.Size(168, 80)
        Me.lblErrRegInfo.TabIndex = 12
        Me.lblErrRegInfo.Text = "ver4.0.0以前のversionでインストールされています"
        Me.lblErrRegInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblErrRegInfo.Visible = False
        '
        'btnOpeniTERAN_Dir
        '
        Me.btnOpeniTERAN_Dir.BackgroundImage = CType(resources.GetObject("btnOpeniTERAN_Dir.BackgroundImage"), System.Drawing.Image)
        Me.btnOpeniTERAN_Dir.Enabled = False
        Me.btnOpeniTERAN_Dir.Location = New System.Drawing.Point(232, 16)
        Me.btnOpeniTERAN_Dir.Name = "btnOpeniTERAN_Dir"
        Me.btnOpeniTERAN_Dir.Size = New System.Drawing.Size(72, 23)
        Me.btnOpeniTERAN_Dir.TabIndex = 11
        Me.btnOpeniTERAN_Dir.Text = "開く"
        '
        'lblInstallVer
        '
        Me.lblInstallVer.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInstallVer.Location = New System.Drawing.Point(240, 64)
        Me.lblInstallVer.Name = "lblInstallVer"
        Me.lblInstallVer.Size = New System.Drawing.Size(100, 23)
        Me.lblInstallVer.TabIndex = 10
        Me.lblInstallVer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInstallPath
        '
        Me.lblInstallPath.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblInstallPath.Location = New System.Drawing.Point(56, 40)
        Me.lblInstallPath.Name = "lblInstallPath"
        Me.lblInstallPath.Size = New System.Drawing.Size(400, 23)
        Me.lblInstallPath.TabIndex = 9
        Me.lblInstallPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.Location = New System.Drawing.Point(216, 64)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(14, 23)
        Me.Label21.TabIndex = 6
        Me.Label21.Text = "："
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label25.Location = New System.Drawing.Point(16, 64)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(192, 23)
        Me.Label25.TabIndex = 2
        Me.Label25.Text = "インストールバージョン"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label27.Location = New System.Drawing.Point(16, 16)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(200, 23)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "インストールディレクトリ"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.lblErrUsrInfo)
        Me.GroupBox1.Controls.Add(Me.lblRole)
        Me.GroupBox1.Controls.Add(Me.lblUsr)
        Me.GroupBox1.Controls.Add(Me.lblMem)
        Me.GroupBox1.Controls.Add(Me.lblOS)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(552, 120)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ユーザ情報"
        '
        'lblErrUsrInfo
        '
        Me.lblErrUsrInfo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblErrUsrInfo.ForeColor = System.Drawing.Color.Red
        Me.lblErrUsrInfo.Location = New System.Drawing.Point(352, 8)
        Me.lblErrUsrInfo.Name = "lblErrUsrInfo"
        Me.lblErrUsrInfo.Size = New System.Drawing.Size(168, 104)
        Me.lblErrUsrInfo.TabIndex = 13
        Me.lblErrUsrInfo.Text = "ユーザ情報取得エラー"
        Me.lblErrUsrInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblErrUsrInfo.Visible = False
        '
        'lblRole
        '
        Me.lblRole.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRole.Location = New System.Drawing.Point(168, 88)
        Me.lblRole.Name = "lblRole"
        Me.lblRole.Size = New System.Drawing.Size(280, 23)
        Me.lblRole.TabIndex = 11
        Me.lblRole.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUsr
        '
        Me.lblUsr.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUsr.Location = New System.Drawing.Point(168, 64)
        Me.lblUsr.Name = "lblUsr"
        Me.lblUsr.Size = New System.Drawing.Size(280, 23)
        Me.lblUsr.TabIndex = 10
        Me.lblUsr.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMem
        '
        Me.lblMem.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMem.Location = New System.Drawing.Point(168, 40)
        Me.lblMem.Name = "lblMem"
        Me.lblMem.Size = New System.Drawing.Size(280, 23)
        Me.lblMem.TabIndex = 9
        Me.lblMem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOS
        '
        Me.lblOS.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOS.Location = New System.Drawing.Point(168, 16)
        Me.lblOS.Name = "lblOS"
        Me.lblOS.Size = New System.Drawing.Size(280, 23)
        Me.lblOS.TabIndex = 8
        Me.lblOS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.Location = New System.Drawing.Point(136, 88)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(14, 23)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "："
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.Location = New System.Drawing.Point(136, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(14, 23)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "："
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.Location = New System.Drawing.Point(136, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(14, 23)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "："
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(136, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(14, 23)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "："
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 23)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "管理者権限"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 23)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "ログインユーザ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "メモリ"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "OS"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage2
        '
        Me.TabPage2.BackgroundImage = CType(resources.GetObject("TabPage2.BackgroundImage"), System.Drawing.Image)
        Me.TabPage2.Controls.Add(Me.Label31)
        Me.TabPage2.Controls.Add(Me.Label44)
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(584, 374)
        Me.TabPage2.TabIndex = 6
        Me.TabPage2.Text = "データ調査ツール"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.Transparent
        Me.Label31.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Red
        Me.Label31.Location = New System.Drawing.Point(48, 56)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(472, 32)
        Me.Label31.TabIndex = 15
        Me.Label31.Text = "サポートデスクの指示以外では、ご利用頂かないようお願い致します"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.Transparent
        Me.Label44.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Black
        Me.Label44.Location = New System.Drawing.Point(48, 16)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(472, 48)
        Me.Label44.TabIndex = 14
        Me.Label44.Text = "データ調査ツールは、不具合、データ内容調査等を行う場合に、お客様のデータを頂くために用意されたツールです"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.LinkLabel2)
        Me.GroupBox5.Controls.Add(Me.btnCombineMDB)
        Me.GroupBox5.Controls.Add(Me.txtMDBFileInPath)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.GroupBox5.Location = New System.Drawing.Point(16, 264)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(552, 96)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "データ結合"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(16, 56)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(416, 24)
        Me.Label12.TabIndex = 16
        Me.Label12.Text = "※分割ファイルの何れか一つを選択してください"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.LinkLabel2.Location = New System.Drawing.Point(488, 24)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(40, 23)
        Me.LinkLabel2.TabIndex = 8
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "参照"
        Me.LinkLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnCombineMDB
        '
        Me.btnCombineMDB.BackgroundImage = CType(resources.GetObject("btnCombineMDB.BackgroundImage"), System.Drawing.Image)
        Me.btnCombineMDB.Location = New System.Drawing.Point(456, 56)
        Me.btnCombineMDB.Name = "btnCombineMDB"
        Me.btnCombineMDB.Size = New System.Drawing.Size(72, 23)
        Me.btnCombineMDB.TabIndex = 9
        Me.btnCombineMDB.Text = "結合開始"
        '
        'txtMDBFileInPath
        '
        Me.txtMDBFileInPath.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.txtMDBFileInPath.Location = New System.Drawing.Point(136, 24)
        Me.txtMDBFileInPath.Name = "txtMDBFileInPath"
        Me.txtMDBFileInPath.Size = New System.Drawing.Size(352, 22)
        Me.txtMDBFileInPath.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(152, 23)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "分割ファイル場所"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.lblErrPathInfo)
        Me.GroupBox4.Controls.Add(Me.lblErrMDBInfo)
        Me.GroupBox4.Controls.Add(Me.btnGetMDB)
        Me.GroupBox4.Controls.Add(Me.chkDivi)
        Me.GroupBox4.Controls.Add(Me.cboMDBFileList)
        Me.GroupBox4.Controls.Add(Me.txtMDBFileOutPath)
        Me.GroupBox4.Controls.Add(Me.Label29)
        Me.GroupBox4.Controls.Add(Me.Label30)
        Me.GroupBox4.Location = New System.Drawing.Point(16, 96)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(552, 152)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "データ取得"
        '
        'lblErrPathInfo
        '
        Me.lblErrPathInfo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblErrPathInfo.ForeColor = System.Drawing.Color.Red
        Me.lblErrPathInfo.Location = New System.Drawing.Point(16, 120)
        Me.lblErrPathInfo.Name = "lblErrPathInfo"
        Me.lblErrPathInfo.Size = New System.Drawing.Size(416, 24)
        Me.lblErrPathInfo.TabIndex = 15
        Me.lblErrPathInfo.Text = "指定したファイル出力場所は存在しません"
        Me.lblErrPathInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblErrPathInfo.Visible = False
        '
        'lblErrMDBInfo
        '
        Me.lblErrMDBInfo.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblErrMDBInfo.ForeColor = System.Drawing.Color.Red
        Me.lblErrMDBInfo.Location = New System.Drawing.Point(352, 24)
        Me.lblErrMDBInfo.Name = "lblErrMDBInfo"
        Me.lblErrMDBInfo.Size = New System.Drawing.Size(168, 24)
        Me.lblErrMDBInfo.TabIndex = 14
        Me.lblErrMDBInfo.Text = "MDB情報取得エラー"
        Me.lblErrMDBInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblErrMDBInfo.Visible = False
        '
        'btnGetMDB
        '
        Me.btnGetMDB.BackgroundImage = CType(resources.GetObject("btnGetMDB.BackgroundImage"), System.Drawing.Image)
        Me.btnGetMDB.Location = New System.Drawing.Point(456, 112)
        Me.btnGetMDB.Name = "btnGetMDB"
        Me.btnGetMDB.Size = New System.Drawing.Size(72, 23)
        Me.btnGetMDB.TabIndex = 6
        Me.btnGetMDB.Text = "取得開始"
        '
        'chkDivi
        '
        Me.chkDivi.Checked = True
        Me.chkDivi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDivi.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.chkDivi.Location = New System.Drawing.Point(16, 88)
        Me.chkDivi.Name = "chkDivi"
        Me.chkDivi.Size = New System.Drawing.Size(480, 23)
        Me.chkDivi.TabIndex = 5
        Me.chkDivi.Text = "出力ファイルを、メールに添付可能なサイズに自動分割する（約３MB）"
        '
        'cboMDBFileList
        '
        Me.cboMDBFileList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMDBFileList.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.cboMDBFileList.Location = New System.Drawing.Point(136, 24)
        Me.cboMDBFileList.Name = "cboMDBFileList"
        Me.cboMDBFileList.Size = New System.Drawing.Size(200, 23)
        Me.cboMDBFileList.TabIndex = 3
        '
        'txtMDBFileOutPath
        '
        Me.txtMDBFileOutPath.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.txtMDBFileOutPath.Location = New System.Drawing.Point(136, 56)
        Me.txtMDBFileOutPath.Name = "txtMDBFileOutPath"
        Me.txtMDBFileOutPath.ReadOnly = True
        Me.txtMDBFileOutPath.Size = New System.Drawing.Size(352, 22)
        Me.txtMDBFileOutPath.TabIndex = 4
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label29.Location = New System.Drawing.Point(16, 56)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(152, 23)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "ファイル出力場所"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label30.Location = New System.Drawing.Point(16, 24)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(152, 23)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "出力データベース"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage3
        '
        Me.TabPage3.BackgroundImage = CType(resources.GetObject("TabPage3.BackgroundImage"), System.Drawing.Image)
        Me.TabPage3.Controls.Add(Me.GroupBox12)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.Label17)
        Me.TabPage3.Controls.Add(Me.GroupBox7)
        Me.TabPage3.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(584, 374)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "ログ調査ツール"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox12.Controls.Add(Me.btnNeoLogTool)
        Me.GroupBox12.Location = New System.Drawing.Point(16, 290)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(552, 73)
        Me.GroupBox12.TabIndex = 20
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "PRIVANOLiteNeoログ取得"
        '
        'btnNeoLogTool
        '
        Me.btnNeoLogTool.BackgroundImage = CType(resources.GetObject("btnNeoLogTool.BackgroundImage"), System.Drawing.Image)
        Me.btnNeoLogTool.Location = New System.Drawing.Point(160, 18)
        Me.btnNeoLogTool.Name = "btnNeoLogTool"
        Me.btnNeoLogTool.Size = New System.Drawing.Size(221, 40)
        Me.btnNeoLogTool.TabIndex = 13
        Me.btnNeoLogTool.Text = "PRIVANOLiteNeoログ取得ツールを開く"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Red
        Me.Label10.Location = New System.Drawing.Point(48, 55)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(472, 32)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "サポートデスクの指示以外では、ご利用頂かないようお願い致します"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(48, 15)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(472, 48)
        Me.Label17.TabIndex = 18
        Me.Label17.Text = "ログ調査ツールは、不具合等の調査を行う際に必要となるログを出力するために用意されたツールです"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox7
        '
        Me.GroupBox7.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox7.Controls.Add(Me.lblLogStatus)
        Me.GroupBox7.Controls.Add(Me.Label23)
        Me.GroupBox7.Controls.Add(Me.btnStopLog)
        Me.GroupBox7.Controls.Add(Me.lblErrLog)
        Me.GroupBox7.Controls.Add(Me.btnStartLog)
        Me.GroupBox7.Controls.Add(Me.txtLogFileOutPath)
        Me.GroupBox7.Controls.Add(Me.Label20)
        Me.GroupBox7.Controls.Add(Me.Label22)
        Me.GroupBox7.Location = New System.Drawing.Point(16, 96)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(552, 161)
        Me.GroupBox7.TabIndex = 16
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "ログ取得"
        '
        'lblLogStatus
        '
        Me.lblLogStatus.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLogStatus.Location = New System.Drawing.Point(136, 88)
        Me.lblLogStatus.Name = "lblLogStatus"
        Me.lblLogStatus.Size = New System.Drawing.Size(280, 23)
        Me.lblLogStatus.TabIndex = 17
        Me.lblLogStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label23.Location = New System.Drawing.Point(112, 88)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(14, 23)
        Me.Label23.TabIndex = 16
        Me.Label23.Text = "："
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnStopLog
        '
        Me.btnStopLog.BackgroundImage = CType(resources.GetObject("btnStopLog.BackgroundImage"), System.Drawing.Image)
        Me.btnStopLog.Enabled = False
        Me.btnStopLog.Location = New System.Drawing.Point(324, 124)
        Me.btnStopLog.Name = "btnStopLog"
        Me.btnStopLog.Size = New System.Drawing.Size(88, 23)
        Me.btnStopLog.TabIndex = 15
        Me.btnStopLog.Text = "ログ取得終了"
        '
        'lblErrLog
        '
        Me.lblErrLog.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblErrLog.ForeColor = System.Drawing.Color.Red
        Me.lblErrLog.Location = New System.Drawing.Point(16, 18)
        Me.lblErrLog.Name = "lblErrLog"
        Me.lblErrLog.Size = New System.Drawing.Size(520, 24)
        Me.lblErrLog.TabIndex = 14
        Me.lblErrLog.Text = "現在の環境では、当ツールを使用することは出来ません"
        Me.lblErrLog.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblErrLog.Visible = False
        '
        'btnStartLog
        '
        Me.btnStartLog.BackgroundImage = CType(resources.GetObject("btnStartLog.BackgroundImage"), System.Drawing.Image)
        Me.btnStartLog.Enabled = False
        Me.btnStartLog.Location = New System.Drawing.Point(132, 124)
        Me.btnStartLog.Name = "btnStartLog"
        Me.btnStartLog.Size = New System.Drawing.Size(88, 23)
        Me.btnStartLog.TabIndex = 13
        Me.btnStartLog.Text = "ログ取得開始"
        '
        'txtLogFileOutPath
        '
        Me.txtLogFileOutPath.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.txtLogFileOutPath.Location = New System.Drawing.Point(136, 52)
        Me.txtLogFileOutPath.Name = "txtLogFileOutPath"
        Me.txtLogFileOutPath.ReadOnly = True
        Me.txtLogFileOutPath.Size = New System.Drawing.Size(368, 22)
        Me.txtLogFileOutPath.TabIndex = 2
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.Location = New System.Drawing.Point(16, 52)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(112, 23)
        Me.Label20.TabIndex = 1
        Me.Label20.Text = "ログ出力場所"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.Location = New System.Drawing.Point(16, 88)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(112, 23)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "ログ出力状況"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage6
        '
        Me.TabPage6.BackgroundImage = CType(resources.GetObject("TabPage6.BackgroundImage"), System.Drawing.Image)
        Me.TabPage6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.TabPage6.Controls.Add(Me.Label39)
        Me.TabPage6.Controls.Add(Me.GrpReSendSetting)
        Me.TabPage6.Controls.Add(Me.GroupBox10)
        Me.TabPage6.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(584, 374)
        Me.TabPage6.TabIndex = 7
        Me.TabPage6.Text = "再送信設定"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.BackColor = System.Drawing.Color.Transparent
        Me.Label39.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Red
        Me.Label39.Location = New System.Drawing.Point(20, 13)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(472, 32)
        Me.Label39.TabIndex = 20
        Me.Label39.Text = "サポートデスクの指示以外では、ご利用頂かないようお願い致します"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GrpReSendSetting
        '
        Me.GrpReSendSetting.BackColor = System.Drawing.Color.Transparent
        Me.GrpReSendSetting.Controls.Add(Me.cboSendUser)
        Me.GrpReSendSetting.Controls.Add(Me.Label19)
        Me.GrpReSendSetting.Controls.Add(Me.cboSendDate)
        Me.GrpReSendSetting.Controls.Add(Me.Label26)
        Me.GrpReSendSetting.Controls.Add(Me.cboSendDataID)
        Me.GrpReSendSetting.Controls.Add(Me.Label18)
        Me.GrpReSendSetting.Controls.Add(Me.cboSendChain)
        Me.GrpReSendSetting.Controls.Add(Me.Label14)
        Me.GrpReSendSetting.Controls.Add(Me.btnSendEdit)
        Me.GrpReSendSetting.Controls.Add(Me.btnAEONSet)
        Me.GrpReSendSetting.Enabled = False
        Me.GrpReSendSetting.Location = New System.Drawing.Point(7, 127)
        Me.GrpReSendSetting.Name = "GrpReSendSetting"
        Me.GrpReSendSetting.Size = New System.Drawing.Size(557, 230)
        Me.GrpReSendSetting.TabIndex = 7
        Me.GrpReSendSetting.TabStop = False
        Me.GrpReSendSetting.Text = "再送信設定"
        '
        'cboSendUser
        '
        Me.cboSendUser.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cboSendUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSendUser.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.cboSendUser.Location = New System.Drawing.Point(174, 75)
        Me.cboSendUser.Name = "cboSendUser"
        Me.cboSendUser.Size = New System.Drawing.Size(280, 23)
        Me.cboSendUser.TabIndex = 13
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.Location = New System.Drawing.Point(35, 74)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(115, 23)
        Me.Label19.TabIndex = 12
        Me.Label19.Text = "利用会社"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboSendDate
        '
        Me.cboSendDate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cboSendDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSendDate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.cboSendDate.Location = New System.Drawing.Point(174, 148)
        Me.cboSendDate.Name = "cboSendDate"
        Me.cboSendDate.Size = New System.Drawing.Size(280, 23)
        Me.cboSendDate.TabIndex = 11
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label26.Location = New System.Drawing.Point(35, 148)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(115, 23)
        Me.Label26.TabIndex = 10
        Me.Label26.Text = "送信日"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboSendDataID
        '
        Me.cboSendDataID.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cboSendDataID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSendDataID.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.cboSendDataID.Location = New System.Drawing.Point(174, 112)
        Me.cboSendDataID.Name = "cboSendDataID"
        Me.cboSendDataID.Size = New System.Drawing.Size(280, 23)
        Me.cboSendDataID.TabIndex = 9
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.Location = New System.Drawing.Point(35, 112)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(115, 23)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "データ種"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboSendChain
        '
        Me.cboSendChain.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cboSendChain.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSendChain.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.cboSendChain.Location = New System.Drawing.Point(174, 38)
        Me.cboSendChain.Name = "cboSendChain"
        Me.cboSendChain.Size = New System.Drawing.Size(280, 23)
        Me.cboSendChain.TabIndex = 7
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.Location = New System.Drawing.Point(35, 37)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(115, 23)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "チェーン"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSendEdit
        '
        Me.btnSendEdit.BackgroundImage = CType(resources.GetObject("btnSendEdit.BackgroundImage"), System.Drawing.Image)
        Me.btnSendEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSendEdit.Enabled = False
        Me.btnSendEdit.Location = New System.Drawing.Point(298, 184)
        Me.btnSendEdit.Name = "btnSendEdit"
        Me.btnSendEdit.Size = New System.Drawing.Size(156, 35)
        Me.btnSendEdit.TabIndex = 6
        Me.btnSendEdit.Text = "未送信に修正する"
        '
        'btnAEONSet
        '
        Me.btnAEONSet.BackgroundImage = CType(resources.GetObject("btnAEONSet.BackgroundImage"), System.Drawing.Image)
        Me.btnAEONSet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAEONSet.Enabled = False
        Me.btnAEONSet.Location = New System.Drawing.Point(298, 184)
        Me.btnAEONSet.Name = "btnAEONSet"
        Me.btnAEONSet.Size = New System.Drawing.Size(156, 35)
        Me.btnAEONSet.TabIndex = 14
        Me.btnAEONSet.Text = "設定"
        '
        'GroupBox10
        '
        Me.GroupBox10.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox10.Controls.Add(Me.txtPassWord)
        Me.GroupBox10.Controls.Add(Me.btnPassword)
        Me.GroupBox10.Controls.Add(Me.Label13)
        Me.GroupBox10.Location = New System.Drawing.Point(7, 58)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(557, 49)
        Me.GroupBox10.TabIndex = 5
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "パスワード"
        '
        'txtPassWord
        '
        Me.txtPassWord.Font = New System.Drawing.Font("MS UI Gothic", 11.25!)
        Me.txtPassWord.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPassWord.Location = New System.Drawing.Point(174, 16)
        Me.txtPassWord.MaxLength = 4
        Me.txtPassWord.Name = "txtPassWord"
        Me.txtPassWord.Size = New System.Drawing.Size(190, 22)
        Me.txtPassWord.TabIndex = 5
        '
        'btnPassword
        '
        Me.btnPassword.BackgroundImage = CType(resources.GetObject("btnPassword.BackgroundImage"), System.Drawing.Image)
        Me.btnPassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPassword.Location = New System.Drawing.Point(382, 15)
        Me.btnPassword.Name = "btnPassword"
        Me.btnPassword.Size = New System.Drawing.Size(72, 23)
        Me.btnPassword.TabIndex = 6
        Me.btnPassword.Text = "ＯＫ"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.Location = New System.Drawing.Point(35, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(115, 23)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "パスワード入力"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage4
        '
        Me.TabPage4.BackgroundImage = CType(resources.GetObject("TabPage4.BackgroundImage"), System.Drawing.Image)
        Me.TabPage4.Controls.Add(Me.GroupBox9)
        Me.TabPage4.Controls.Add(Me.GroupBox6)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(584, 374)
        Me.TabPage4.TabIndex = 8
        Me.TabPage4.Text = "エラーログ"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox9.Controls.Add(Me.btnDownLoad)
        Me.GroupBox9.Location = New System.Drawing.Point(7, 158)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(552, 80)
        Me.GroupBox9.TabIndex = 3
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "受領データ重複エラー対応手順書ダウンロード"
        '
        'btnDownLoad
        '
        Me.btnDownLoad.BackgroundImage = CType(resources.GetObject("btnDownLoad.BackgroundImage"), System.Drawing.Image)
        Me.btnDownLoad.Location = New System.Drawing.Point(131, 27)
        Me.btnDownLoad.Name = "btnDownLoad"
        Me.btnDownLoad.Size = New System.Drawing.Size(249, 36)
        Me.btnDownLoad.TabIndex = 11
        Me.btnDownLoad.Text = "マニュアルダウンロードページを開く"
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox6.Controls.Add(Me.btnLogDirOpen)
        Me.GroupBox6.Controls.Add(Me.Label32)
        Me.GroupBox6.Controls.Add(Me.Label35)
        Me.GroupBox6.Location = New System.Drawing.Point(7, 28)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(552, 97)
        Me.GroupBox6.TabIndex = 2
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "エラーログフォルダ情報"
        '
        'btnLogDirOpen
        '
        Me.btnLogDirOpen.BackgroundImage = CType(resources.GetObject("btnLogDirOpen.BackgroundImage"), System.Drawing.Image)
        Me.btnLogDirOpen.Enabled = False
        Me.btnLogDirOpen.Location = New System.Drawing.Point(232, 29)
        Me.btnLogDirOpen.Name = "btnLogDirOpen"
        Me.btnLogDirOpen.Size = New System.Drawing.Size(72, 23)
        Me.btnLogDirOpen.TabIndex = 11
        Me.btnLogDirOpen.Text = "開く"
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label32.Location = New System.Drawing.Point(16, 57)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(400, 23)
        Me.Label32.TabIndex = 9
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label35.Location = New System.Drawing.Point(16, 29)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(200, 23)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "エラーログフォルダ"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage7
        '
        Me.TabPage7.BackgroundImage = CType(resources.GetObject("TabPage7.BackgroundImage"), System.Drawing.Image)
        Me.TabPage7.Controls.Add(Me.GroupBox14)
        Me.TabPage7.Controls.Add(Me.GroupBox11)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(584, 374)
        Me.TabPage7.TabIndex = 9
        Me.TabPage7.Text = "モード切替"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox14.Controls.Add(Me.btnChainUnVisibleTool)
        Me.GroupBox14.Location = New System.Drawing.Point(12, 136)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(552, 97)
        Me.GroupBox14.TabIndex = 12
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "チェーン非表示／再表示化ツール"
        '
        'btnChainUnVisibleTool
        '
        Me.btnChainUnVisibleTool.BackgroundImage = CType(resources.GetObject("btnChainUnVisibleTool.BackgroundImage"), System.Drawing.Image)
        Me.btnChainUnVisibleTool.Location = New System.Drawing.Point(139, 31)
        Me.btnChainUnVisibleTool.Name = "btnChainUnVisibleTool"
        Me.btnChainUnVisibleTool.Size = New System.Drawing.Size(250, 34)
        Me.btnChainUnVisibleTool.TabIndex = 11
        Me.btnChainUnVisibleTool.Text = "チェーン非表示／再表示化ツールを開く"
        '
        'GroupBox11
        '
        Me.GroupBox11.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox11.Controls.Add(Me.btnModeChange)
        Me.GroupBox11.Controls.Add(Me.Label28)
        Me.GroupBox11.Location = New System.Drawing.Point(12, 33)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(552, 97)
        Me.GroupBox11.TabIndex = 3
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "モード切替"
        '
        'btnModeChange
        '
        Me.btnModeChange.BackgroundImage = CType(resources.GetObject("btnModeChange.BackgroundImage"), System.Drawing.Image)
        Me.btnModeChange.Location = New System.Drawing.Point(166, 32)
        Me.btnModeChange.Name = "btnModeChange"
        Me.btnModeChange.Size = New System.Drawing.Size(199, 34)
        Me.btnModeChange.TabIndex = 11
        Me.btnModeChange.Text = "モード切替ツールを開く"
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label28.Location = New System.Drawing.Point(16, 57)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(400, 23)
        Me.Label28.TabIndex = 9
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage8
        '
        Me.TabPage8.BackgroundImage = CType(resources.GetObject("TabPage8.BackgroundImage"), System.Drawing.Image)
        Me.TabPage8.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TabPage8.Controls.Add(Me.GroupBox13)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(584, 374)
        Me.TabPage8.TabIndex = 10
        Me.TabPage8.Text = "データ削除"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox13.Controls.Add(Me.btnDataDeleteTool)
        Me.GroupBox13.Location = New System.Drawing.Point(16, 23)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(552, 97)
        Me.GroupBox13.TabIndex = 4
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "データ削除ツール"
        '
        'btnDataDeleteTool
        '
        Me.btnDataDeleteTool.BackgroundImage = CType(resources.GetObject("btnDataDeleteTool.BackgroundImage"), System.Drawing.Image)
        Me.btnDataDeleteTool.Location = New System.Drawing.Point(166, 32)
        Me.btnDataDeleteTool.Name = "btnDataDeleteTool"
        Me.btnDataDeleteTool.Size = New System.Drawing.Size(199, 34)
        Me.btnDataDeleteTool.TabIndex = 11
        Me.btnDataDeleteTool.Text = "データ削除ツールを開く"
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.Transparent
        Me.TabPage5.BackgroundImage = CType(resources.GetObject("TabPage5.BackgroundImage"), System.Drawing.Image)
        Me.TabPage5.Controls.Add(Me.GroupBox8)
        Me.TabPage5.Controls.Add(Me.lblOEM4)
        Me.TabPage5.Controls.Add(Me.LinkLabel1)
        Me.TabPage5.Controls.Add(Me.lblOEM3)
        Me.TabPage5.Controls.Add(Me.lblOEM2)
        Me.TabPage5.Controls.Add(Me.lblOEM1)
        Me.TabPage5.Controls.Add(Me.lblMsg8)
        Me.TabPage5.Controls.Add(Me.lblMsg1)
        Me.TabPage5.Controls.Add(Me.lblMsg7)
        Me.TabPage5.Controls.Add(Me.lblMsg6)
        Me.TabPage5.Controls.Add(Me.lblMsg3)
        Me.TabPage5.Controls.Add(Me.lblMsg5)
        Me.TabPage5.Controls.Add(Me.lblMsg4)
        Me.TabPage5.Controls.Add(Me.lblMsg2)
        Me.TabPage5.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(584, 374)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "サポート情報"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox8.Controls.Add(Me.Label24)
        Me.GroupBox8.Controls.Add(Me.Button2)
        Me.GroupBox8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox8.ForeColor = System.Drawing.Color.Black
        Me.GroupBox8.Location = New System.Drawing.Point(19, 220)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(535, 130)
        Me.GroupBox8.TabIndex = 29
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "退避/復元"
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(21, 30)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(443, 31)
        Me.Label24.TabIndex = 12
        Me.Label24.Text = "業務データ、設定データの退避/復元を行います" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "退避/復元を行う場合は、『退避/復元画面を開く』ボタンを押してくだ" & _
                            "さい"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.White
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.ForeColor = System.Drawing.Color.Black
        Me.Button2.Location = New System.Drawing.Point(311, 82)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(153, 24)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "退避/復元画面を開く"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'lblOEM4
        '
        Me.lblOEM4.BackColor = System.Drawing.Color.Transparent
        Me.lblOEM4.Location = New System.Drawing.Point(408, 208)
        Me.lblOEM4.Name = "lblOEM4"
        Me.lblOEM4.Size = New System.Drawing.Size(152, 32)
        Me.lblOEM4.TabIndex = 28
        Me.lblOEM4.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Location = New System.Drawing.Point(80, 208)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(336, 24)
        Me.LinkLabel1.TabIndex = 27
        Me.LinkLabel1.Visible = False
        '
        'lblOEM3
        '
        Me.lblOEM3.BackColor = System.Drawing.Color.Transparent
        Me.lblOEM3.Location = New System.Drawing.Point(16, 208)
        Me.lblOEM3.Name = "lblOEM3"
        Me.lblOEM3.Size = New System.Drawing.Size(72, 32)
        Me.lblOEM3.TabIndex = 26
        Me.lblOEM3.Visible = False
        '
        'lblOEM2
        '
        Me.lblOEM2.BackColor = System.Drawing.Color.Transparent
        Me.lblOEM2.Location = New System.Drawing.Point(16, 160)
        Me.lblOEM2.Name = "lblOEM2"
        Me.lblOEM2.Size = New System.Drawing.Size(552, 56)
        Me.lblOEM2.TabIndex = 25
        Me.lblOEM2.Visible = False
        '
        'lblOEM1
        '
        Me.lblOEM1.BackColor = System.Drawing.Color.Transparent
        Me.lblOEM1.Location = New System.Drawing.Point(16, 24)
        Me.lblOEM1.Name = "lblOEM1"
        Me.lblOEM1.Size = New System.Drawing.Size(552, 128)
        Me.lblOEM1.TabIndex = 24
        Me.lblOEM1.Visible = False
        '
        'lblMsg8
        '
        Me.lblMsg8.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg8.Location = New System.Drawing.Point(52, 308)
        Me.lblMsg8.Name = "lblMsg8"
        Me.lblMsg8.Size = New System.Drawing.Size(450, 24)
        Me.lblMsg8.TabIndex = 23
        '
        'lblMsg1
        '
        Me.lblMsg1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg1.Location = New System.Drawing.Point(52, 28)
        Me.lblMsg1.Name = "lblMsg1"
        Me.lblMsg1.Size = New System.Drawing.Size(450, 24)
        Me.lblMsg1.TabIndex = 22
        '
        'lblMsg7
        '
        Me.lblMsg7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg7.Location = New System.Drawing.Point(52, 268)
        Me.lblMsg7.Name = "lblMsg7"
        Me.lblMsg7.Size = New System.Drawing.Size(450, 24)
        Me.lblMsg7.TabIndex = 21
        '
        'lblMsg6
        '
        Me.lblMsg6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg6.Location = New System.Drawing.Point(52, 228)
        Me.lblMsg6.Name = "lblMsg6"
        Me.lblMsg6.Size = New System.Drawing.Size(450, 24)
        Me.lblMsg6.TabIndex = 20
        '
        'lblMsg3
        '
        Me.lblMsg3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg3.Location = New System.Drawing.Point(52, 108)
        Me.lblMsg3.Name = "lblMsg3"
        Me.lblMsg3.Size = New System.Drawing.Size(450, 24)
        Me.lblMsg3.TabIndex = 19
        '
        'lblMsg5
        '
        Me.lblMsg5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg5.Location = New System.Drawing.Point(52, 188)
        Me.lblMsg5.Name = "lblMsg5"
        Me.lblMsg5.Size = New System.Drawing.Size(450, 24)
        Me.lblMsg5.TabIndex = 18
        '
        'lblMsg4
        '
        Me.lblMsg4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg4.Location = New System.Drawing.Point(52, 148)
        Me.lblMsg4.Name = "lblMsg4"
        Me.lblMsg4.Size = New System.Drawing.Size(450, 24)
        Me.lblMsg4.TabIndex = 16
        '
        'lblMsg2
        '
        Me.lblMsg2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg2.Location = New System.Drawing.Point(52, 68)
        Me.lblMsg2.Name = "lblMsg2"
        Me.lblMsg2.Size = New System.Drawing.Size(450, 24)
        Me.lblMsg2.TabIndex = 14
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBar_Exit})
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar_Exit.Divider = False
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.DropDownArrows = True
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(553, 1)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(60, 55)
        Me.ctlToolBar_Exit.TabIndex = 1
        '
        'ToolBar_Exit
        '
        Me.ToolBar_Exit.ImageIndex = 0
        Me.ToolBar_Exit.Name = "ToolBar_Exit"
        Me.ToolBar_Exit.Text = "閉じる(F12)"
        Me.ToolBar_Exit.ToolTipText = "画面を終了します"
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        Me.ctlImageList.Images.SetKeyName(0, "")
        Me.ctlImageList.Images.SetKeyName(1, "")
        '
        'oemImageList
        '
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.oemImageList.Images.SetKeyName(0, "")
        '
        'FrmV7Support
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.PaleTurquoise
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(614, 500)
        Me.Controls.Add(Me.ctlToolBar_Exit)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmV7Support"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "サポートツール"
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.GrpReSendSetting.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
