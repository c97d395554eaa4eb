Partial Class ClsITF014
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    'フォームは type をオーバーライドしてコンポーネント一覧をクリーンアップします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタは使わないでください。
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents tbbReset As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents btnFILE As System.Windows.Forms.Button
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_ROS3_PATH As ITYP.ClsITY011
    Friend WithEvents txt_USER_ID As ITYP.ClsITY011
    Friend WithEvents txt_GROUP_ID As ITYP.ClsITY011
    Friend WithEvents num_TCP_TIME As ITYP.ClsITY012
    Friend WithEvents cbo_debug As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_browser As System.Windows.Forms.ComboBox
    Friend WithEvents txt_ROS3_teigi As ITYP.ClsITY011
    Friend WithEvents lnk_ROS3_APP_PATH As System.Windows.Forms.LinkLabel
    Friend WithEvents lnk_ROS3_teigi_PATH As System.Windows.Forms.LinkLabel
    Friend WithEvents ctlDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txt_MyIP As ITYP.ClsITY011
    Friend WithEvents txt_AgentPort As ITYP.ClsITY011
    Friend WithEvents txt_AgentIP As ITYP.ClsITY011
    Friend WithEvents lbl_debug As System.Windows.Forms.Label
    Friend WithEvents lbl_AgentIP As System.Windows.Forms.Label
    Friend WithEvents lbl_MyIP As System.Windows.Forms.Label
    Friend WithEvents lbl_TCP_TIME As System.Windows.Forms.Label
    Friend WithEvents txt_URL As ITYP.ClsITY011
    Friend WithEvents lbl_URL As System.Windows.Forms.Label
    Friend WithEvents lbl_ROS3_teigi As System.Windows.Forms.Label
    Friend WithEvents lbl_AgentPort As System.Windows.Forms.Label
    Friend WithEvents lbl_browser As System.Windows.Forms.Label
    Friend WithEvents lbl_PASS As System.Windows.Forms.Label
    Friend WithEvents lbl_USER_ID As System.Windows.Forms.Label
    Friend WithEvents lbl_GROUP_ID As System.Windows.Forms.Label
    Friend WithEvents lbl_ROS3APP_PATH As System.Windows.Forms.Label
    Friend WithEvents txt_ROS_PASS As ITYP.ClsITY011
#End Region

#Region " Windows フォーム デザイナで生成されたコード "

    'メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタは使わないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITF014))
        Me.ctlToolBar = New System.Windows.Forms.ToolBar()
        Me.tbbReset = New System.Windows.Forms.ToolBarButton()
        Me.tbbSave = New System.Windows.Forms.ToolBarButton()
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlPanel = New System.Windows.Forms.Panel()
        Me.cbo_browser = New System.Windows.Forms.ComboBox()
        Me.cbo_debug = New System.Windows.Forms.ComboBox()
        Me.lnk_ROS3_teigi_PATH = New System.Windows.Forms.LinkLabel()
        Me.txt_MyIP = New ITYP.ClsITY011()
        Me.txt_AgentPort = New ITYP.ClsITY011()
        Me.txt_AgentIP = New ITYP.ClsITY011()
        Me.lbl_debug = New System.Windows.Forms.Label()
        Me.lbl_AgentIP = New System.Windows.Forms.Label()
        Me.lbl_MyIP = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lbl_TCP_TIME = New System.Windows.Forms.Label()
        Me.txt_URL = New ITYP.ClsITY011()
        Me.lbl_URL = New System.Windows.Forms.Label()
        Me.txt_ROS3_teigi = New ITYP.ClsITY011()
        Me.lbl_ROS3_teigi = New System.Windows.Forms.Label()
        Me.txt_USER_ID = New ITYP.ClsITY011()
        Me.txt_GROUP_ID = New ITYP.ClsITY011()
        Me.btnFILE = New System.Windows.Forms.Button()
        Me.num_TCP_TIME = New ITYP.ClsITY012()
        Me.lbl_AgentPort = New System.Windows.Forms.Label()
        Me.lbl_browser = New System.Windows.Forms.Label()
        Me.txt_ROS_PASS = New ITYP.ClsITY011()
        Me.lbl_PASS = New System.Windows.Forms.Label()
        Me.lbl_USER_ID = New System.Windows.Forms.Label()
        Me.lbl_GROUP_ID = New System.Windows.Forms.Label()
        Me.lnk_ROS3_APP_PATH = New System.Windows.Forms.LinkLabel()
        Me.txt_ROS3_PATH = New ITYP.ClsITY011()
        Me.lbl_ROS3APP_PATH = New System.Windows.Forms.Label()
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar()
        Me.tbbExit = New System.Windows.Forms.ToolBarButton()
        Me.ctlDlg = New System.Windows.Forms.OpenFileDialog()
        Me.ctlPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbReset, Me.tbbSave})
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(100, 52)
        Me.ctlToolBar.TabIndex = 55
        '
        'tbbReset
        '
        Me.tbbReset.ImageIndex = 1
        Me.tbbReset.Tag = "画面の内容をリセットします"
        Me.tbbReset.Text = "リセット"
        '
        'tbbSave
        '
        Me.tbbSave.ImageIndex = 2
        Me.tbbSave.Tag = "画面の内容を保存します"
        Me.tbbSave.Text = "保存"
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.cbo_browser, Me.cbo_debug, Me.lnk_ROS3_teigi_PATH, Me.txt_MyIP, Me.txt_AgentPort, Me.txt_AgentIP, Me.lbl_debug, Me.lbl_AgentIP, Me.lbl_MyIP, Me.Label4, Me.lbl_TCP_TIME, Me.txt_URL, Me.lbl_URL, Me.txt_ROS3_teigi, Me.lbl_ROS3_teigi, Me.txt_USER_ID, Me.txt_GROUP_ID, Me.btnFILE, Me.num_TCP_TIME, Me.lbl_AgentPort, Me.lbl_browser, Me.txt_ROS_PASS, Me.lbl_PASS, Me.lbl_USER_ID, Me.lbl_GROUP_ID, Me.lnk_ROS3_APP_PATH, Me.txt_ROS3_PATH, Me.lbl_ROS3APP_PATH})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(634, 401)
        Me.ctlPanel.TabIndex = 1
        '
        'cbo_browser
        '
        Me.cbo_browser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_browser.DropDownWidth = 100
        Me.cbo_browser.Location = New System.Drawing.Point(136, 192)
        Me.cbo_browser.Name = "cbo_browser"
        Me.cbo_browser.Size = New System.Drawing.Size(56, 21)
        Me.cbo_browser.TabIndex = 8
        '
        'cbo_debug
        '
        Me.cbo_debug.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_debug.Location = New System.Drawing.Point(136, 248)
        Me.cbo_debug.Name = "cbo_debug"
        Me.cbo_debug.Size = New System.Drawing.Size(104, 21)
        Me.cbo_debug.TabIndex = 10
        '
        'lnk_ROS3_teigi_PATH
        '
        Me.lnk_ROS3_teigi_PATH.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnk_ROS3_teigi_PATH.Location = New System.Drawing.Point(520, 48)
        Me.lnk_ROS3_teigi_PATH.Name = "lnk_ROS3_teigi_PATH"
        Me.lnk_ROS3_teigi_PATH.Size = New System.Drawing.Size(32, 16)
        Me.lnk_ROS3_teigi_PATH.TabIndex = 4
        Me.lnk_ROS3_teigi_PATH.TabStop = True
        Me.lnk_ROS3_teigi_PATH.Text = "参照"
        '
        'txt_MyIP
        '
        Me.txt_MyIP.AllowLower = False
        Me.txt_MyIP.AllowNumber = False
        Me.txt_MyIP.AllowUpper = False
        Me.txt_MyIP.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_MyIP.HankakuOnly = False
        Me.txt_MyIP.HighlightText = True
        Me.txt_MyIP.Location = New System.Drawing.Point(88, 312)
        Me.txt_MyIP.MaxLength = 0
        Me.txt_MyIP.Name = "txt_MyIP"
        Me.txt_MyIP.ReadOnly = True
        Me.txt_MyIP.Size = New System.Drawing.Size(192, 20)
        Me.txt_MyIP.TabIndex = 58
        Me.txt_MyIP.TabStop = False
        Me.txt_MyIP.Text = ""
        Me.txt_MyIP.ZenkakuOnly = False
        '
        'txt_AgentPort
        '
        Me.txt_AgentPort.AllowLower = False
        Me.txt_AgentPort.AllowNumber = False
        Me.txt_AgentPort.AllowUpper = False
        Me.txt_AgentPort.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_AgentPort.HankakuOnly = False
        Me.txt_AgentPort.HighlightText = True
        Me.txt_AgentPort.Location = New System.Drawing.Point(368, 280)
        Me.txt_AgentPort.MaxLength = 0
        Me.txt_AgentPort.Name = "txt_AgentPort"
        Me.txt_AgentPort.ReadOnly = True
        Me.txt_AgentPort.Size = New System.Drawing.Size(192, 20)
        Me.txt_AgentPort.TabIndex = 57
        Me.txt_AgentPort.TabStop = False
        Me.txt_AgentPort.Text = ""
        Me.txt_AgentPort.ZenkakuOnly = False
        '
        'txt_AgentIP
        '
        Me.txt_AgentIP.AllowLower = False
        Me.txt_AgentIP.AllowNumber = False
        Me.txt_AgentIP.AllowUpper = False
        Me.txt_AgentIP.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_AgentIP.HankakuOnly = False
        Me.txt_AgentIP.HighlightText = True
        Me.txt_AgentIP.Location = New System.Drawing.Point(88, 280)
        Me.txt_AgentIP.MaxLength = 0
        Me.txt_AgentIP.Name = "txt_AgentIP"
        Me.txt_AgentIP.ReadOnly = True
        Me.txt_AgentIP.Size = New System.Drawing.Size(192, 20)
        Me.txt_AgentIP.TabIndex = 56
        Me.txt_AgentIP.TabStop = False
        Me.txt_AgentIP.Text = ""
        Me.txt_AgentIP.ZenkakuOnly = False
        '
        'lbl_debug
        '
        Me.lbl_debug.BackColor = System.Drawing.Color.Beige
        Me.lbl_debug.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_debug.Location = New System.Drawing.Point(16, 248)
        Me.lbl_debug.Name = "lbl_debug"
        Me.lbl_debug.Size = New System.Drawing.Size(88, 20)
        Me.lbl_debug.TabIndex = 55
        Me.lbl_debug.Text = "デバッグフラグ"
        Me.lbl_debug.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_AgentIP
        '
        Me.lbl_AgentIP.BackColor = System.Drawing.Color.Beige
        Me.lbl_AgentIP.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_AgentIP.Location = New System.Drawing.Point(16, 280)
        Me.lbl_AgentIP.Name = "lbl_AgentIP"
        Me.lbl_AgentIP.Size = New System.Drawing.Size(112, 20)
        Me.lbl_AgentIP.TabIndex = 54
        Me.lbl_AgentIP.Text = "AgentIP"
        Me.lbl_AgentIP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_MyIP
        '
        Me.lbl_MyIP.BackColor = System.Drawing.Color.Beige
        Me.lbl_MyIP.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_MyIP.Location = New System.Drawing.Point(16, 312)
        Me.lbl_MyIP.Name = "lbl_MyIP"
        Me.lbl_MyIP.Size = New System.Drawing.Size(112, 20)
        Me.lbl_MyIP.TabIndex = 53
        Me.lbl_MyIP.Text = "MyIP"
        Me.lbl_MyIP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Beige
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(16, 256)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 20)
        Me.Label4.TabIndex = 52
        '
        'lbl_TCP_TIME
        '
        Me.lbl_TCP_TIME.BackColor = System.Drawing.Color.Beige
        Me.lbl_TCP_TIME.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_TCP_TIME.Location = New System.Drawing.Point(16, 224)
        Me.lbl_TCP_TIME.Name = "lbl_TCP_TIME"
        Me.lbl_TCP_TIME.Size = New System.Drawing.Size(144, 20)
        Me.lbl_TCP_TIME.TabIndex = 51
        Me.lbl_TCP_TIME.Text = "TCPソケット監視タイマー"
        Me.lbl_TCP_TIME.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_URL
        '
        Me.txt_URL.AllowLower = False
        Me.txt_URL.AllowNumber = False
        Me.txt_URL.AllowUpper = False
        Me.txt_URL.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_URL.HankakuOnly = False
        Me.txt_URL.HighlightText = True
        Me.txt_URL.Location = New System.Drawing.Point(120, 80)
        Me.txt_URL.MaxLength = 0
        Me.txt_URL.Name = "txt_URL"
        Me.txt_URL.ReadOnly = True
        Me.txt_URL.Size = New System.Drawing.Size(440, 20)
        Me.txt_URL.TabIndex = 50
        Me.txt_URL.TabStop = False
        Me.txt_URL.Text = ""
        Me.txt_URL.ZenkakuOnly = False
        '
        'lbl_URL
        '
        Me.lbl_URL.BackColor = System.Drawing.Color.Beige
        Me.lbl_URL.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_URL.Location = New System.Drawing.Point(16, 80)
        Me.lbl_URL.Name = "lbl_URL"
        Me.lbl_URL.Size = New System.Drawing.Size(56, 20)
        Me.lbl_URL.TabIndex = 49
        Me.lbl_URL.Text = "URL"
        Me.lbl_URL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_ROS3_teigi
        '
        Me.txt_ROS3_teigi.AllowLower = False
        Me.txt_ROS3_teigi.AllowNumber = False
        Me.txt_ROS3_teigi.AllowUpper = False
        Me.txt_ROS3_teigi.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_ROS3_teigi.HankakuOnly = False
        Me.txt_ROS3_teigi.HighlightText = True
        Me.txt_ROS3_teigi.Location = New System.Drawing.Point(208, 48)
        Me.txt_ROS3_teigi.MaxLength = 80
        Me.txt_ROS3_teigi.Name = "txt_ROS3_teigi"
        Me.txt_ROS3_teigi.Size = New System.Drawing.Size(304, 20)
        Me.txt_ROS3_teigi.TabIndex = 3
        Me.txt_ROS3_teigi.Text = ""
        Me.txt_ROS3_teigi.ZenkakuOnly = False
        '
        'lbl_ROS3_teigi
        '
        Me.lbl_ROS3_teigi.BackColor = System.Drawing.Color.Beige
        Me.lbl_ROS3_teigi.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_ROS3_teigi.Location = New System.Drawing.Point(16, 48)
        Me.lbl_ROS3_teigi.Name = "lbl_ROS3_teigi"
        Me.lbl_ROS3_teigi.Size = New System.Drawing.Size(200, 20)
        Me.lbl_ROS3_teigi.TabIndex = 47
        Me.lbl_ROS3_teigi.Text = "ROS3クライアント定義ファイルパス"
        '
        'txt_USER_ID
        '
        Me.txt_USER_ID.AllowLower = False
        Me.txt_USER_ID.AllowNumber = False
        Me.txt_USER_ID.AllowUpper = False
        Me.txt_USER_ID.HankakuOnly = True
        Me.txt_USER_ID.HighlightText = True
        Me.txt_USER_ID.Location = New System.Drawing.Point(136, 136)
        Me.txt_USER_ID.MaxLength = 30
        Me.txt_USER_ID.Name = "txt_USER_ID"
        Me.txt_USER_ID.Size = New System.Drawing.Size(224, 20)
        Me.txt_USER_ID.TabIndex = 6
        Me.txt_USER_ID.Text = ""
        Me.txt_USER_ID.ZenkakuOnly = False
        '
        'txt_GROUP_ID
        '
        Me.txt_GROUP_ID.AllowLower = False
        Me.txt_GROUP_ID.AllowNumber = False
        Me.txt_GROUP_ID.AllowUpper = False
        Me.txt_GROUP_ID.HankakuOnly = True
        Me.txt_GROUP_ID.HighlightText = True
        Me.txt_GROUP_ID.Location = New System.Drawing.Point(136, 112)
        Me.txt_GROUP_ID.MaxLength = 30
        Me.txt_GROUP_ID.Name = "txt_GROUP_ID"
        Me.txt_GROUP_ID.Size = New System.Drawing.Size(224, 20)
        Me.txt_GROUP_ID.TabIndex = 5
        Me.txt_GROUP_ID.Text = ""
        Me.txt_GROUP_ID.ZenkakuOnly = False
        '
        'btnFILE
        '
        Me.btnFILE.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnFILE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFILE.ForeColor = System.Drawing.Color.Blue
        Me.btnFILE.Location = New System.Drawing.Point(450, 340)
        Me.btnFILE.Name = "btnFILE"
        Me.btnFILE.Size = New System.Drawing.Size(120, 30)
        Me.btnFILE.TabIndex = 11
        Me.btnFILE.Text = "ファイル情報設定"
        '
        'num_TCP_TIME
        '
        Me.num_TCP_TIME.DecimalPlace = 0
        Me.num_TCP_TIME.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_TCP_TIME.FormatText = "0#"
        Me.num_TCP_TIME.HighlightText = True
        Me.num_TCP_TIME.Location = New System.Drawing.Point(176, 224)
        Me.num_TCP_TIME.MaxLength = 2
        Me.num_TCP_TIME.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.num_TCP_TIME.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_TCP_TIME.Name = "num_TCP_TIME"
        Me.num_TCP_TIME.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.num_TCP_TIME.Size = New System.Drawing.Size(64, 20)
        Me.num_TCP_TIME.TabIndex = 9
        Me.num_TCP_TIME.Text = "00"
        Me.num_TCP_TIME.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_TCP_TIME.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lbl_AgentPort
        '
        Me.lbl_AgentPort.BackColor = System.Drawing.Color.Beige
        Me.lbl_AgentPort.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_AgentPort.Location = New System.Drawing.Point(296, 280)
        Me.lbl_AgentPort.Name = "lbl_AgentPort"
        Me.lbl_AgentPort.Size = New System.Drawing.Size(80, 20)
        Me.lbl_AgentPort.TabIndex = 46
        Me.lbl_AgentPort.Text = "AgentPort"
        Me.lbl_AgentPort.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_browser
        '
        Me.lbl_browser.BackColor = System.Drawing.Color.Beige
        Me.lbl_browser.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_browser.Location = New System.Drawing.Point(16, 200)
        Me.lbl_browser.Name = "lbl_browser"
        Me.lbl_browser.Size = New System.Drawing.Size(112, 20)
        Me.lbl_browser.TabIndex = 40
        Me.lbl_browser.Text = "使用するブラウザ"
        '
        'txt_ROS_PASS
        '
        Me.txt_ROS_PASS.AllowLower = False
        Me.txt_ROS_PASS.AllowNumber = False
        Me.txt_ROS_PASS.AllowUpper = False
        Me.txt_ROS_PASS.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_ROS_PASS.HankakuOnly = True
        Me.txt_ROS_PASS.HighlightText = True
        Me.txt_ROS_PASS.Location = New System.Drawing.Point(136, 160)
        Me.txt_ROS_PASS.MaxLength = 30
        Me.txt_ROS_PASS.Name = "txt_ROS_PASS"
        Me.txt_ROS_PASS.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_ROS_PASS.Size = New System.Drawing.Size(224, 20)
        Me.txt_ROS_PASS.TabIndex = 7
        Me.txt_ROS_PASS.Text = ""
        Me.txt_ROS_PASS.ZenkakuOnly = False
        '
        'lbl_PASS
        '
        Me.lbl_PASS.BackColor = System.Drawing.Color.Beige
        Me.lbl_PASS.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_PASS.Location = New System.Drawing.Point(16, 160)
        Me.lbl_PASS.Name = "lbl_PASS"
        Me.lbl_PASS.Size = New System.Drawing.Size(112, 20)
        Me.lbl_PASS.TabIndex = 36
        Me.lbl_PASS.Text = "パスワード"
        Me.lbl_PASS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_USER_ID
        '
        Me.lbl_USER_ID.BackColor = System.Drawing.Color.Beige
        Me.lbl_USER_ID.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_USER_ID.Location = New System.Drawing.Point(16, 136)
        Me.lbl_USER_ID.Name = "lbl_USER_ID"
        Me.lbl_USER_ID.Size = New System.Drawing.Size(104, 20)
        Me.lbl_USER_ID.TabIndex = 31
        Me.lbl_USER_ID.Text = "ユーザID"
        Me.lbl_USER_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl_GROUP_ID
        '
        Me.lbl_GROUP_ID.BackColor = System.Drawing.Color.Beige
        Me.lbl_GROUP_ID.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_GROUP_ID.Location = New System.Drawing.Point(16, 112)
        Me.lbl_GROUP_ID.Name = "lbl_GROUP_ID"
        Me.lbl_GROUP_ID.Size = New System.Drawing.Size(104, 20)
        Me.lbl_GROUP_ID.TabIndex = 30
        Me.lbl_GROUP_ID.Text = "グループID"
        Me.lbl_GROUP_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lnk_ROS3_APP_PATH
        '
        Me.lnk_ROS3_APP_PATH.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnk_ROS3_APP_PATH.Location = New System.Drawing.Point(520, 24)
        Me.lnk_ROS3_APP_PATH.Name = "lnk_ROS3_APP_PATH"
        Me.lnk_ROS3_APP_PATH.Size = New System.Drawing.Size(32, 16)
        Me.lnk_ROS3_APP_PATH.TabIndex = 2
        Me.lnk_ROS3_APP_PATH.TabStop = True
        Me.lnk_ROS3_APP_PATH.Text = "参照"
        '
        'txt_ROS3_PATH
        '
        Me.txt_ROS3_PATH.AllowLower = False
        Me.txt_ROS3_PATH.AllowNumber = False
        Me.txt_ROS3_PATH.AllowUpper = False
        Me.txt_ROS3_PATH.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_ROS3_PATH.HankakuOnly = False
        Me.txt_ROS3_PATH.HighlightText = True
        Me.txt_ROS3_PATH.Location = New System.Drawing.Point(208, 16)
        Me.txt_ROS3_PATH.MaxLength = 80
        Me.txt_ROS3_PATH.Name = "txt_ROS3_PATH"
        Me.txt_ROS3_PATH.Size = New System.Drawing.Size(304, 20)
        Me.txt_ROS3_PATH.TabIndex = 1
        Me.txt_ROS3_PATH.Text = ""
        Me.txt_ROS3_PATH.ZenkakuOnly = False
        '
        'lbl_ROS3APP_PATH
        '
        Me.lbl_ROS3APP_PATH.BackColor = System.Drawing.Color.Beige
        Me.lbl_ROS3APP_PATH.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_ROS3APP_PATH.Location = New System.Drawing.Point(16, 16)
        Me.lbl_ROS3APP_PATH.Name = "lbl_ROS3APP_PATH"
        Me.lbl_ROS3APP_PATH.Size = New System.Drawing.Size(200, 20)
        Me.lbl_ROS3APP_PATH.TabIndex = 25
        Me.lbl_ROS3APP_PATH.Text = "ROS3アプリインストールパス"
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBar_Exit.Divider = False
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.DropDownArrows = True
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(580, 0)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(50, 52)
        Me.ctlToolBar_Exit.TabIndex = 2
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Tag = "画面の閉じます"
        Me.tbbExit.Text = "閉じる"
        '
        'ctlDlg
        '
        Me.ctlDlg.CheckFileExists = False
        Me.ctlDlg.FileName = "AboutCFile.conf"
        '
        'ClsITF014
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(634, 455)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlPanel, Me.ctlToolBar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClsITF014"
        Me.ShowInTaskbar = False
        Me.Text = "ClsITF014"
        Me.ctlPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
