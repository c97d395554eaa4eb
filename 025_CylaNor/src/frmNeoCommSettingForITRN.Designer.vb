Partial Class frmNeoCommSettingForITRN
#Region "Windows フォーム デザイナで生成されたコード "

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmNeoCommSettingForITRN))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.grpProxy = New System.Windows.Forms.GroupBox
        Me.rdoUserProxy = New System.Windows.Forms.RadioButton
        Me.rdoIEproxy = New System.Windows.Forms.RadioButton
        Me.grpUserProxy = New System.Windows.Forms.GroupBox
        Me.lblProxyPass = New System.Windows.Forms.Label
        Me.txtProxyPass = New System.Windows.Forms.TextBox
        Me.txtProxyUser = New System.Windows.Forms.TextBox
        Me.txtProxyServer = New System.Windows.Forms.TextBox
        Me.lblProxyUser = New System.Windows.Forms.Label
        Me.lblProxyServer = New System.Windows.Forms.Label
        Me.chkUserProxy = New System.Windows.Forms.CheckBox
        Me.gprClient = New System.Windows.Forms.GroupBox
        Me.lnkClientPath = New System.Windows.Forms.LinkLabel
        Me.txtClientPass = New System.Windows.Forms.TextBox
        Me.txtClientCertFile = New System.Windows.Forms.TextBox
        Me.lblClientPass = New System.Windows.Forms.Label
        Me.lblClientFilePath = New System.Windows.Forms.Label
        Me.chkClient = New System.Windows.Forms.CheckBox
        Me.grpBasic = New System.Windows.Forms.GroupBox
        Me.txtBasicPass = New System.Windows.Forms.TextBox
        Me.txtBasicUser = New System.Windows.Forms.TextBox
        Me.lblBasicPass = New System.Windows.Forms.Label
        Me.lblBasicUser = New System.Windows.Forms.Label
        Me.chkBasic = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtSelfSpec = New System.Windows.Forms.TextBox
        Me.txtSelfURI = New System.Windows.Forms.TextBox
        Me.txtUserSpec = New System.Windows.Forms.TextBox
        Me.txtUserURI = New System.Windows.Forms.TextBox
        Me.txtURL = New System.Windows.Forms.TextBox
        Me.lblSelfURI = New System.Windows.Forms.Label
        Me.lblSelfSpec = New System.Windows.Forms.Label
        Me.lblUserSpec = New System.Windows.Forms.Label
        Me.lblUserURI = New System.Windows.Forms.Label
        Me.lblURL = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ToolBar2 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.Panel1.SuspendLayout()
        Me.grpProxy.SuspendLayout()
        Me.grpUserProxy.SuspendLayout()
        Me.gprClient.SuspendLayout()
        Me.grpBasic.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Beige
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.grpProxy)
        Me.Panel1.Controls.Add(Me.gprClient)
        Me.Panel1.Controls.Add(Me.grpBasic)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(-32, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(848, 672)
        Me.Panel1.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Location = New System.Drawing.Point(592, 480)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(128, 23)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "データ種詳細設定"
        '
        'grpProxy
        '
        Me.grpProxy.BackColor = System.Drawing.Color.Transparent
        Me.grpProxy.Controls.Add(Me.rdoUserProxy)
        Me.grpProxy.Controls.Add(Me.rdoIEproxy)
        Me.grpProxy.Controls.Add(Me.grpUserProxy)
        Me.grpProxy.Location = New System.Drawing.Point(48, 336)
        Me.grpProxy.Name = "grpProxy"
        Me.grpProxy.Size = New System.Drawing.Size(672, 136)
        Me.grpProxy.TabIndex = 4
        Me.grpProxy.TabStop = False
        Me.grpProxy.Text = "プロキシサーバ"
        '
        'rdoUserProxy
        '
        Me.rdoUserProxy.Location = New System.Drawing.Point(32, 40)
        Me.rdoUserProxy.Name = "rdoUserProxy"
        Me.rdoUserProxy.TabIndex = 11
        Me.rdoUserProxy.Text = "個別に設定"
        '
        'rdoIEproxy
        '
        Me.rdoIEproxy.Checked = True
        Me.rdoIEproxy.Location = New System.Drawing.Point(32, 16)
        Me.rdoIEproxy.Name = "rdoIEproxy"
        Me.rdoIEproxy.Size = New System.Drawing.Size(136, 24)
        Me.rdoIEproxy.TabIndex = 10
        Me.rdoIEproxy.TabStop = True
        Me.rdoIEproxy.Text = "IEと同じ設定を利用"
        '
        'grpUserProxy
        '
        Me.grpUserProxy.Controls.Add(Me.lblProxyPass)
        Me.grpUserProxy.Controls.Add(Me.txtProxyPass)
        Me.grpUserProxy.Controls.Add(Me.txtProxyUser)
        Me.grpUserProxy.Controls.Add(Me.txtProxyServer)
        Me.grpUserProxy.Controls.Add(Me.lblProxyUser)
        Me.grpUserProxy.Controls.Add(Me.lblProxyServer)
        Me.grpUserProxy.Controls.Add(Me.chkUserProxy)
        Me.grpUserProxy.Enabled = False
        Me.grpUserProxy.Location = New System.Drawing.Point(176, 8)
        Me.grpUserProxy.Name = "grpUserProxy"
        Me.grpUserProxy.Size = New System.Drawing.Size(488, 120)
        Me.grpUserProxy.TabIndex = 9
        Me.grpUserProxy.TabStop = False
        '
        'lblProxyPass
        '
        Me.lblProxyPass.Location = New System.Drawing.Point(80, 91)
        Me.lblProxyPass.Name = "lblProxyPass"
        Me.lblProxyPass.Size = New System.Drawing.Size(128, 16)
        Me.lblProxyPass.TabIndex = 9
        Me.lblProxyPass.Text = "プロキシパスワード"
        '
        'txtProxyPass
        '
        Me.txtProxyPass.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtProxyPass.Location = New System.Drawing.Point(216, 88)
        Me.txtProxyPass.Name = "txtProxyPass"
        Me.txtProxyPass.Size = New System.Drawing.Size(192, 19)
        Me.txtProxyPass.TabIndex = 8
        Me.txtProxyPass.Text = ""
        '
        'txtProxyUser
        '
        Me.txtProxyUser.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtProxyUser.Location = New System.Drawing.Point(216, 64)
        Me.txtProxyUser.Name = "txtProxyUser"
        Me.txtProxyUser.Size = New System.Drawing.Size(192, 19)
        Me.txtProxyUser.TabIndex = 7
        Me.txtProxyUser.Text = ""
        '
        'txtProxyServer
        '
        Me.txtProxyServer.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtProxyServer.Location = New System.Drawing.Point(216, 40)
        Me.txtProxyServer.Name = "txtProxyServer"
        Me.txtProxyServer.Size = New System.Drawing.Size(256, 19)
        Me.txtProxyServer.TabIndex = 6
        Me.txtProxyServer.Text = ""
        '
        'lblProxyUser
        '
        Me.lblProxyUser.Location = New System.Drawing.Point(80, 66)
        Me.lblProxyUser.Name = "lblProxyUser"
        Me.lblProxyUser.Size = New System.Drawing.Size(88, 16)
        Me.lblProxyUser.TabIndex = 5
        Me.lblProxyUser.Text = "プロキシユーザ"
        '
        'lblProxyServer
        '
        Me.lblProxyServer.Location = New System.Drawing.Point(80, 43)
        Me.lblProxyServer.Name = "lblProxyServer"
        Me.lblProxyServer.Size = New System.Drawing.Size(136, 16)
        Me.lblProxyServer.TabIndex = 4
        Me.lblProxyServer.Text = "プロキシサーバ"
        '
        'chkUserProxy
        '
        Me.chkUserProxy.Location = New System.Drawing.Point(32, 16)
        Me.chkUserProxy.Name = "chkUserProxy"
        Me.chkUserProxy.Size = New System.Drawing.Size(176, 24)
        Me.chkUserProxy.TabIndex = 3
        Me.chkUserProxy.Text = "プロキシサーバを利用する"
        '
        'gprClient
        '
        Me.gprClient.BackColor = System.Drawing.Color.Transparent
        Me.gprClient.Controls.Add(Me.lnkClientPath)
        Me.gprClient.Controls.Add(Me.txtClientPass)
        Me.gprClient.Controls.Add(Me.txtClientCertFile)
        Me.gprClient.Controls.Add(Me.lblClientPass)
        Me.gprClient.Controls.Add(Me.lblClientFilePath)
        Me.gprClient.Controls.Add(Me.chkClient)
        Me.gprClient.Location = New System.Drawing.Point(48, 264)
        Me.gprClient.Name = "gprClient"
        Me.gprClient.Size = New System.Drawing.Size(672, 64)
        Me.gprClient.TabIndex = 3
        Me.gprClient.TabStop = False
        Me.gprClient.Text = "クライアント認証"
        '
        'lnkClientPath
        '
        Me.lnkClientPath.Location = New System.Drawing.Point(632, 16)
        Me.lnkClientPath.Name = "lnkClientPath"
        Me.lnkClientPath.Size = New System.Drawing.Size(32, 23)
        Me.lnkClientPath.TabIndex = 8
        Me.lnkClientPath.TabStop = True
        Me.lnkClientPath.Text = "参照"
        '
        'txtClientPass
        '
        Me.txtClientPass.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtClientPass.Location = New System.Drawing.Point(368, 36)
        Me.txtClientPass.Name = "txtClientPass"
        Me.txtClientPass.Size = New System.Drawing.Size(184, 19)
        Me.txtClientPass.TabIndex = 7
        Me.txtClientPass.Text = ""
        '
        'txtClientCertFile
        '
        Me.txtClientCertFile.Location = New System.Drawing.Point(368, 14)
        Me.txtClientCertFile.Name = "txtClientCertFile"
        Me.txtClientCertFile.Size = New System.Drawing.Size(256, 19)
        Me.txtClientCertFile.TabIndex = 6
        Me.txtClientCertFile.Text = ""
        '
        'lblClientPass
        '
        Me.lblClientPass.Location = New System.Drawing.Point(216, 40)
        Me.lblClientPass.Name = "lblClientPass"
        Me.lblClientPass.Size = New System.Drawing.Size(144, 16)
        Me.lblClientPass.TabIndex = 5
        Me.lblClientPass.Text = "クライアント証明書パスワード"
        '
        'lblClientFilePath
        '
        Me.lblClientFilePath.Location = New System.Drawing.Point(216, 16)
        Me.lblClientFilePath.Name = "lblClientFilePath"
        Me.lblClientFilePath.Size = New System.Drawing.Size(136, 16)
        Me.lblClientFilePath.TabIndex = 4
        Me.lblClientFilePath.Text = "クライアント証明書パス"
        '
        'chkClient
        '
        Me.chkClient.Checked = True
        Me.chkClient.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkClient.Location = New System.Drawing.Point(32, 16)
        Me.chkClient.Name = "chkClient"
        Me.chkClient.Size = New System.Drawing.Size(256, 24)
        Me.chkClient.TabIndex = 3
        Me.chkClient.Text = "クライアント認証を利用する"
        '
        'grpBasic
        '
        Me.grpBasic.BackColor = System.Drawing.Color.Transparent
        Me.grpBasic.Controls.Add(Me.txtBasicPass)
        Me.grpBasic.Controls.Add(Me.txtBasicUser)
        Me.grpBasic.Controls.Add(Me.lblBasicPass)
        Me.grpBasic.Controls.Add(Me.lblBasicUser)
        Me.grpBasic.Controls.Add(Me.chkBasic)
        Me.grpBasic.Location = New System.Drawing.Point(48, 192)
        Me.grpBasic.Name = "grpBasic"
        Me.grpBasic.Size = New System.Drawing.Size(672, 64)
        Me.grpBasic.TabIndex = 2
        Me.grpBasic.TabStop = False
        Me.grpBasic.Text = "ベーシック認証"
        '
        'txtBasicPass
        '
        Me.txtBasicPass.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBasicPass.Location = New System.Drawing.Point(368, 35)
        Me.txtBasicPass.Name = "txtBasicPass"
        Me.txtBasicPass.Size = New System.Drawing.Size(240, 19)
        Me.txtBasicPass.TabIndex = 7
        Me.txtBasicPass.Text = ""
        '
        'txtBasicUser
        '
        Me.txtBasicUser.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBasicUser.Location = New System.Drawing.Point(368, 14)
        Me.txtBasicUser.Name = "txtBasicUser"
        Me.txtBasicUser.Size = New System.Drawing.Size(240, 19)
        Me.txtBasicUser.TabIndex = 6
        Me.txtBasicUser.Text = ""
        '
        'lblBasicPass
        '
        Me.lblBasicPass.Location = New System.Drawing.Point(224, 40)
        Me.lblBasicPass.Name = "lblBasicPass"
        Me.lblBasicPass.Size = New System.Drawing.Size(144, 16)
        Me.lblBasicPass.TabIndex = 5
        Me.lblBasicPass.Text = "ベーシック認証パスワード"
        '
        'lblBasicUser
        '
        Me.lblBasicUser.Location = New System.Drawing.Point(224, 16)
        Me.lblBasicUser.Name = "lblBasicUser"
        Me.lblBasicUser.Size = New System.Drawing.Size(136, 16)
        Me.lblBasicUser.TabIndex = 4
        Me.lblBasicUser.Text = "ベーシック認証ID"
        '
        'chkBasic
        '
        Me.chkBasic.Checked = True
        Me.chkBasic.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBasic.Location = New System.Drawing.Point(32, 16)
        Me.chkBasic.Name = "chkBasic"
        Me.chkBasic.Size = New System.Drawing.Size(256, 24)
        Me.chkBasic.TabIndex = 3
        Me.chkBasic.Text = "ベーシック認証を利用する"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.txtSelfSpec)
        Me.GroupBox1.Controls.Add(Me.txtSelfURI)
        Me.GroupBox1.Controls.Add(Me.txtUserSpec)
        Me.GroupBox1.Controls.Add(Me.txtUserURI)
        Me.GroupBox1.Controls.Add(Me.txtURL)
        Me.GroupBox1.Controls.Add(Me.lblSelfURI)
        Me.GroupBox1.Controls.Add(Me.lblSelfSpec)
        Me.GroupBox1.Controls.Add(Me.lblUserSpec)
        Me.GroupBox1.Controls.Add(Me.lblUserURI)
        Me.GroupBox1.Controls.Add(Me.lblURL)
        Me.GroupBox1.Location = New System.Drawing.Point(48, 40)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(672, 144)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "通信基本情報"
        '
        'txtSelfSpec
        '
        Me.txtSelfSpec.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSelfSpec.Location = New System.Drawing.Point(136, 113)
        Me.txtSelfSpec.Name = "txtSelfSpec"
        Me.txtSelfSpec.Size = New System.Drawing.Size(304, 19)
        Me.txtSelfSpec.TabIndex = 9
        Me.txtSelfSpec.Text = ""
        '
        'txtSelfURI
        '
        Me.txtSelfURI.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSelfURI.Location = New System.Drawing.Point(136, 89)
        Me.txtSelfURI.Name = "txtSelfURI"
        Me.txtSelfURI.Size = New System.Drawing.Size(304, 19)
        Me.txtSelfURI.TabIndex = 8
        Me.txtSelfURI.Text = ""
        '
        'txtUserSpec
        '
        Me.txtUserSpec.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUserSpec.Location = New System.Drawing.Point(136, 65)
        Me.txtUserSpec.Name = "txtUserSpec"
        Me.txtUserSpec.Size = New System.Drawing.Size(304, 19)
        Me.txtUserSpec.TabIndex = 7
        Me.txtUserSpec.Text = ""
        '
        'txtUserURI
        '
        Me.txtUserURI.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUserURI.Location = New System.Drawing.Point(136, 43)
        Me.txtUserURI.Name = "txtUserURI"
        Me.txtUserURI.Size = New System.Drawing.Size(304, 19)
        Me.txtUserURI.TabIndex = 6
        Me.txtUserURI.Text = ""
        '
        'txtURL
        '
        Me.txtURL.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtURL.Location = New System.Drawing.Point(136, 20)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(520, 19)
        Me.txtURL.TabIndex = 5
        Me.txtURL.Text = ""
        '
        'lblSelfURI
        '
        Me.lblSelfURI.Location = New System.Drawing.Point(32, 96)
        Me.lblSelfURI.Name = "lblSelfURI"
        Me.lblSelfURI.Size = New System.Drawing.Size(100, 16)
        Me.lblSelfURI.TabIndex = 4
        Me.lblSelfURI.Text = "当方URI"
        '
        'lblSelfSpec
        '
        Me.lblSelfSpec.Location = New System.Drawing.Point(32, 120)
        Me.lblSelfSpec.Name = "lblSelfSpec"
        Me.lblSelfSpec.Size = New System.Drawing.Size(100, 16)
        Me.lblSelfSpec.TabIndex = 3
        Me.lblSelfSpec.Text = "当方識別子"
        '
        'lblUserSpec
        '
        Me.lblUserSpec.Location = New System.Drawing.Point(32, 72)
        Me.lblUserSpec.Name = "lblUserSpec"
        Me.lblUserSpec.Size = New System.Drawing.Size(100, 16)
        Me.lblUserSpec.TabIndex = 2
        Me.lblUserSpec.Text = "相手先識別子"
        '
        'lblUserURI
        '
        Me.lblUserURI.Location = New System.Drawing.Point(32, 48)
        Me.lblUserURI.Name = "lblUserURI"
        Me.lblUserURI.Size = New System.Drawing.Size(100, 16)
        Me.lblUserURI.TabIndex = 1
        Me.lblUserURI.Text = "相手先URI"
        '
        'lblURL
        '
        Me.lblURL.Location = New System.Drawing.Point(32, 24)
        Me.lblURL.Name = "lblURL"
        Me.lblURL.Size = New System.Drawing.Size(100, 16)
        Me.lblURL.TabIndex = 0
        Me.lblURL.Text = "接続先URL"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(40, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ACMSliteNeo通信アプリ設定"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(35, 40)
        Me.ToolBar1.Divider = False
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(648, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(56, 55)
        Me.ToolBar1.TabIndex = 1
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton1.Text = "閉じる"
        '
        'ToolBar2
        '
        Me.ToolBar2.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar2.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton2, Me.ToolBarButton3})
        Me.ToolBar2.ButtonSize = New System.Drawing.Size(35, 40)
        Me.ToolBar2.Divider = False
        Me.ToolBar2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar2.DropDownArrows = True
        Me.ToolBar2.ImageList = Me.ImageList1
        Me.ToolBar2.Location = New System.Drawing.Point(8, 0)
        Me.ToolBar2.Name = "ToolBar2"
        Me.ToolBar2.ShowToolTips = True
        Me.ToolBar2.Size = New System.Drawing.Size(128, 55)
        Me.ToolBar2.TabIndex = 2
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 1
        Me.ToolBarButton2.Text = "保存"
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.ImageIndex = 2
        Me.ToolBarButton3.Text = "キャンセル"
        '
        'frmNeoCommSettingForITRN
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.LightGreen
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(702, 572)
        Me.Controls.Add(Me.ToolBar2)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNeoCommSettingForITRN"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "JX手順【ACMSliteNeo】通信設定画面"
        Me.Panel1.ResumeLayout(False)
        Me.grpProxy.ResumeLayout(False)
        Me.grpUserProxy.ResumeLayout(False)
        Me.gprClient.ResumeLayout(False)
        Me.grpBasic.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblURL As System.Windows.Forms.Label
    Friend WithEvents lblUserURI As System.Windows.Forms.Label
    Friend WithEvents lblUserSpec As System.Windows.Forms.Label
    Friend WithEvents lblSelfSpec As System.Windows.Forms.Label
    Friend WithEvents lblSelfURI As System.Windows.Forms.Label
    Friend WithEvents txtURL As System.Windows.Forms.TextBox
    Friend WithEvents txtUserURI As System.Windows.Forms.TextBox
    Friend WithEvents txtUserSpec As System.Windows.Forms.TextBox
    Friend WithEvents txtSelfURI As System.Windows.Forms.TextBox
    Friend WithEvents txtSelfSpec As System.Windows.Forms.TextBox
    Friend WithEvents grpBasic As System.Windows.Forms.GroupBox
    Friend WithEvents chkBasic As System.Windows.Forms.CheckBox
    Friend WithEvents lblBasicUser As System.Windows.Forms.Label
    Friend WithEvents lblBasicPass As System.Windows.Forms.Label
    Friend WithEvents txtBasicUser As System.Windows.Forms.TextBox
    Friend WithEvents txtBasicPass As System.Windows.Forms.TextBox
    Friend WithEvents gprClient As System.Windows.Forms.GroupBox
    Friend WithEvents lblClientPass As System.Windows.Forms.Label
    Friend WithEvents lblClientFilePath As System.Windows.Forms.Label
    Friend WithEvents chkClient As System.Windows.Forms.CheckBox
    Friend WithEvents grpProxy As System.Windows.Forms.GroupBox
    Friend WithEvents grpUserProxy As System.Windows.Forms.GroupBox
    Friend WithEvents txtProxyUser As System.Windows.Forms.TextBox
    Friend WithEvents txtProxyServer As System.Windows.Forms.TextBox
    Friend WithEvents lblProxyServer As System.Windows.Forms.Label
    Friend WithEvents txtProxyPass As System.Windows.Forms.TextBox
    Friend WithEvents txtClientPass As System.Windows.Forms.TextBox
    Friend WithEvents txtClientCertFile As System.Windows.Forms.TextBox
    Friend WithEvents lblProxyUser As System.Windows.Forms.Label
    Friend WithEvents chkUserProxy As System.Windows.Forms.CheckBox
    Friend WithEvents rdoIEproxy As System.Windows.Forms.RadioButton
    Friend WithEvents rdoUserProxy As System.Windows.Forms.RadioButton
    Friend WithEvents lblProxyPass As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBar2 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents lnkClientPath As System.Windows.Forms.LinkLabel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
#End Region
End Class
