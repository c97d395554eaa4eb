Partial Class frmArgJXClientSetting
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtEndPoint As System.Windows.Forms.TextBox
    Friend WithEvents chkProxy As System.Windows.Forms.CheckBox
    Friend WithEvents txtProxyInfo As System.Windows.Forms.TextBox
    Friend WithEvents txtProxyUser As System.Windows.Forms.TextBox
    Friend WithEvents txtProxyPass As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtUserURI As System.Windows.Forms.TextBox
    Friend WithEvents txtUserSpec As System.Windows.Forms.TextBox
    Friend WithEvents txtSelfURI As System.Windows.Forms.TextBox
    Friend WithEvents txtSelfSpec As System.Windows.Forms.TextBox
    Friend WithEvents txtHttpUser As System.Windows.Forms.TextBox
    Friend WithEvents txtHttpPass As System.Windows.Forms.TextBox
    Friend WithEvents grpProxy As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtUserNo As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents txtInstallPath As System.Windows.Forms.TextBox
    Friend WithEvents lblInstall As System.Windows.Forms.Label
    Friend WithEvents lblHttpPass As System.Windows.Forms.Label
    Friend WithEvents lblHttpUser As System.Windows.Forms.Label
    Friend WithEvents lblMySpec As System.Windows.Forms.Label
    Friend WithEvents lblMyURI As System.Windows.Forms.Label
    Friend WithEvents lblserverSpec As System.Windows.Forms.Label
    Friend WithEvents lblserverURI As System.Windows.Forms.Label
    Friend WithEvents lblURL As System.Windows.Forms.Label
    Friend WithEvents lblProxyPass As System.Windows.Forms.Label
    Friend WithEvents lblProxyUser As System.Windows.Forms.Label
    Friend WithEvents lblProxy As System.Windows.Forms.Label
    Friend WithEvents txtProxyPort As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents oemImageList As System.Windows.Forms.ImageList


    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmArgJXClientSetting))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.txtInstallPath = New System.Windows.Forms.TextBox
        Me.lblInstall = New System.Windows.Forms.Label
        Me.txtUserNo = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtHttpPass = New System.Windows.Forms.TextBox
        Me.txtHttpUser = New System.Windows.Forms.TextBox
        Me.txtSelfSpec = New System.Windows.Forms.TextBox
        Me.txtSelfURI = New System.Windows.Forms.TextBox
        Me.txtUserSpec = New System.Windows.Forms.TextBox
        Me.lblHttpPass = New System.Windows.Forms.Label
        Me.lblHttpUser = New System.Windows.Forms.Label
        Me.lblMySpec = New System.Windows.Forms.Label
        Me.lblMyURI = New System.Windows.Forms.Label
        Me.lblserverSpec = New System.Windows.Forms.Label
        Me.lblserverURI = New System.Windows.Forms.Label
        Me.txtUserURI = New System.Windows.Forms.TextBox
        Me.lblURL = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.chkProxy = New System.Windows.Forms.CheckBox
        Me.grpProxy = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtProxyPort = New System.Windows.Forms.TextBox
        Me.lblProxyPass = New System.Windows.Forms.Label
        Me.lblProxyUser = New System.Windows.Forms.Label
        Me.txtProxyPass = New System.Windows.Forms.TextBox
        Me.txtProxyUser = New System.Windows.Forms.TextBox
        Me.lblProxy = New System.Windows.Forms.Label
        Me.txtProxyInfo = New System.Windows.Forms.TextBox
        Me.txtEndPoint = New System.Windows.Forms.TextBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.oemImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpProxy.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.LinkLabel1)
        Me.Panel1.Controls.Add(Me.txtInstallPath)
        Me.Panel1.Controls.Add(Me.lblInstall)
        Me.Panel1.Controls.Add(Me.txtUserNo)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Location = New System.Drawing.Point(0, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(880, 528)
        Me.Panel1.TabIndex = 0
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Location = New System.Drawing.Point(488, 40)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(40, 24)
        Me.LinkLabel1.TabIndex = 14
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "参照"
        '
        'txtInstallPath
        '
        Me.txtInstallPath.BackColor = System.Drawing.Color.Pink
        Me.txtInstallPath.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtInstallPath.Location = New System.Drawing.Point(56, 40)
        Me.txtInstallPath.MaxLength = 256
        Me.txtInstallPath.Name = "txtInstallPath"
        Me.txtInstallPath.Size = New System.Drawing.Size(424, 19)
        Me.txtInstallPath.TabIndex = 13
        Me.txtInstallPath.Text = ""
        '
        'lblInstall
        '
        Me.lblInstall.BackColor = System.Drawing.Color.Transparent
        Me.lblInstall.Location = New System.Drawing.Point(32, 16)
        Me.lblInstall.Name = "lblInstall"
        Me.lblInstall.Size = New System.Drawing.Size(200, 24)
        Me.lblInstall.TabIndex = 12
        Me.lblInstall.Text = "JXClientインストールフォルダ"
        '
        'txtUserNo
        '
        Me.txtUserNo.BackColor = System.Drawing.Color.Beige
        Me.txtUserNo.Location = New System.Drawing.Point(88, 488)
        Me.txtUserNo.Name = "txtUserNo"
        Me.txtUserNo.ReadOnly = True
        Me.txtUserNo.Size = New System.Drawing.Size(50, 19)
        Me.txtUserNo.TabIndex = 6
        Me.txtUserNo.TabStop = False
        Me.txtUserNo.Text = "001"
        Me.txtUserNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(24, 488)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(56, 16)
        Me.Label13.TabIndex = 5
        Me.Label13.Text = "管理番号"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.Location = New System.Drawing.Point(392, 480)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 32)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "登　録"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.txtHttpPass)
        Me.GroupBox1.Controls.Add(Me.txtHttpUser)
        Me.GroupBox1.Controls.Add(Me.txtSelfSpec)
        Me.GroupBox1.Controls.Add(Me.txtSelfURI)
        Me.GroupBox1.Controls.Add(Me.txtUserSpec)
        Me.GroupBox1.Controls.Add(Me.lblHttpPass)
        Me.GroupBox1.Controls.Add(Me.lblHttpUser)
        Me.GroupBox1.Controls.Add(Me.lblMySpec)
        Me.GroupBox1.Controls.Add(Me.lblMyURI)
        Me.GroupBox1.Controls.Add(Me.lblserverSpec)
        Me.GroupBox1.Controls.Add(Me.lblserverURI)
        Me.GroupBox1.Controls.Add(Me.txtUserURI)
        Me.GroupBox1.Controls.Add(Me.lblURL)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.chkProxy)
        Me.GroupBox1.Controls.Add(Me.grpProxy)
        Me.GroupBox1.Controls.Add(Me.txtEndPoint)
        Me.GroupBox1.Location = New System.Drawing.Point(24, 80)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(504, 376)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "登録情報"
        '
        'txtHttpPass
        '
        Me.txtHttpPass.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHttpPass.Location = New System.Drawing.Point(184, 208)
        Me.txtHttpPass.MaxLength = 200
        Me.txtHttpPass.Name = "txtHttpPass"
        Me.txtHttpPass.Size = New System.Drawing.Size(296, 19)
        Me.txtHttpPass.TabIndex = 6
        Me.txtHttpPass.Text = ""
        '
        'txtHttpUser
        '
        Me.txtHttpUser.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHttpUser.Location = New System.Drawing.Point(184, 184)
        Me.txtHttpUser.MaxLength = 200
        Me.txtHttpUser.Name = "txtHttpUser"
        Me.txtHttpUser.Size = New System.Drawing.Size(296, 19)
        Me.txtHttpUser.TabIndex = 5
        Me.txtHttpUser.Text = ""
        '
        'txtSelfSpec
        '
        Me.txtSelfSpec.BackColor = System.Drawing.Color.Pink
        Me.txtSelfSpec.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSelfSpec.Location = New System.Drawing.Point(184, 160)
        Me.txtSelfSpec.MaxLength = 200
        Me.txtSelfSpec.Name = "txtSelfSpec"
        Me.txtSelfSpec.Size = New System.Drawing.Size(296, 19)
        Me.txtSelfSpec.TabIndex = 4
        Me.txtSelfSpec.Text = ""
        '
        'txtSelfURI
        '
        Me.txtSelfURI.BackColor = System.Drawing.Color.Pink
        Me.txtSelfURI.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSelfURI.Location = New System.Drawing.Point(184, 136)
        Me.txtSelfURI.MaxLength = 200
        Me.txtSelfURI.Name = "txtSelfURI"
        Me.txtSelfURI.Size = New System.Drawing.Size(296, 19)
        Me.txtSelfURI.TabIndex = 3
        Me.txtSelfURI.Text = ""
        '
        'txtUserSpec
        '
        Me.txtUserSpec.BackColor = System.Drawing.Color.Pink
        Me.txtUserSpec.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUserSpec.Location = New System.Drawing.Point(184, 112)
        Me.txtUserSpec.MaxLength = 200
        Me.txtUserSpec.Name = "txtUserSpec"
        Me.txtUserSpec.Size = New System.Drawing.Size(296, 19)
        Me.txtUserSpec.TabIndex = 2
        Me.txtUserSpec.Text = ""
        '
        'lblHttpPass
        '
        Me.lblHttpPass.Location = New System.Drawing.Point(24, 208)
        Me.lblHttpPass.Name = "lblHttpPass"
        Me.lblHttpPass.Size = New System.Drawing.Size(140, 16)
        Me.lblHttpPass.TabIndex = 11
        Me.lblHttpPass.Text = "ベーシック認証　パスワード"
        '
        'lblHttpUser
        '
        Me.lblHttpUser.Location = New System.Drawing.Point(24, 184)
        Me.lblHttpUser.Name = "lblHttpUser"
        Me.lblHttpUser.Size = New System.Drawing.Size(140, 16)
        Me.lblHttpUser.TabIndex = 10
        Me.lblHttpUser.Text = "ベーシック認証　ユーザID"
        '
        'lblMySpec
        '
        Me.lblMySpec.Location = New System.Drawing.Point(24, 160)
        Me.lblMySpec.Name = "lblMySpec"
        Me.lblMySpec.Size = New System.Drawing.Size(140, 16)
        Me.lblMySpec.TabIndex = 9
        Me.lblMySpec.Text = "自社企業識別コード"
        '
        'lblMyURI
        '
        Me.lblMyURI.Location = New System.Drawing.Point(24, 136)
        Me.lblMyURI.Name = "lblMyURI"
        Me.lblMyURI.Size = New System.Drawing.Size(140, 16)
        Me.lblMyURI.TabIndex = 8
        Me.lblMyURI.Text = "自社メッセージURI"
        '
        'lblserverSpec
        '
        Me.lblserverSpec.Location = New System.Drawing.Point(24, 112)
        Me.lblserverSpec.Name = "lblserverSpec"
        Me.lblserverSpec.Size = New System.Drawing.Size(140, 16)
        Me.lblserverSpec.TabIndex = 7
        Me.lblserverSpec.Text = "相手先企業識別コード"
        '
        'lblserverURI
        '
        Me.lblserverURI.Location = New System.Drawing.Point(24, 88)
        Me.lblserverURI.Name = "lblserverURI"
        Me.lblserverURI.Size = New System.Drawing.Size(140, 16)
        Me.lblserverURI.TabIndex = 6
        Me.lblserverURI.Text = "接続サーバメッセージURI"
        '
        'txtUserURI
        '
        Me.txtUserURI.BackColor = System.Drawing.Color.Pink
        Me.txtUserURI.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUserURI.Location = New System.Drawing.Point(184, 88)
        Me.txtUserURI.MaxLength = 200
        Me.txtUserURI.Name = "txtUserURI"
        Me.txtUserURI.Size = New System.Drawing.Size(296, 19)
        Me.txtUserURI.TabIndex = 1
        Me.txtUserURI.Text = ""
        '
        'lblURL
        '
        Me.lblURL.Location = New System.Drawing.Point(24, 64)
        Me.lblURL.Name = "lblURL"
        Me.lblURL.Size = New System.Drawing.Size(140, 16)
        Me.lblURL.TabIndex = 4
        Me.lblURL.Text = "エンドポイントURI"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(24, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(304, 16)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "通信設定情報を入力してください"
        '
        'chkProxy
        '
        Me.chkProxy.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkProxy.Location = New System.Drawing.Point(24, 248)
        Me.chkProxy.Name = "chkProxy"
        Me.chkProxy.Size = New System.Drawing.Size(192, 24)
        Me.chkProxy.TabIndex = 7
        Me.chkProxy.Text = "プロキシサーバ経由で接続する"
        '
        'grpProxy
        '
        Me.grpProxy.Controls.Add(Me.Label1)
        Me.grpProxy.Controls.Add(Me.txtProxyPort)
        Me.grpProxy.Controls.Add(Me.lblProxyPass)
        Me.grpProxy.Controls.Add(Me.lblProxyUser)
        Me.grpProxy.Controls.Add(Me.txtProxyPass)
        Me.grpProxy.Controls.Add(Me.txtProxyUser)
        Me.grpProxy.Controls.Add(Me.lblProxy)
        Me.grpProxy.Controls.Add(Me.txtProxyInfo)
        Me.grpProxy.Enabled = False
        Me.grpProxy.Location = New System.Drawing.Point(24, 256)
        Me.grpProxy.Name = "grpProxy"
        Me.grpProxy.Size = New System.Drawing.Size(464, 112)
        Me.grpProxy.TabIndex = 50
        Me.grpProxy.TabStop = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(376, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(8, 16)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "："
        '
        'txtProxyPort
        '
        Me.txtProxyPort.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtProxyPort.Location = New System.Drawing.Point(392, 32)
        Me.txtProxyPort.MaxLength = 200
        Me.txtProxyPort.Name = "txtProxyPort"
        Me.txtProxyPort.Size = New System.Drawing.Size(56, 19)
        Me.txtProxyPort.TabIndex = 9
        Me.txtProxyPort.Text = ""
        '
        'lblProxyPass
        '
        Me.lblProxyPass.Location = New System.Drawing.Point(24, 80)
        Me.lblProxyPass.Name = "lblProxyPass"
        Me.lblProxyPass.Size = New System.Drawing.Size(120, 16)
        Me.lblProxyPass.TabIndex = 5
        Me.lblProxyPass.Text = "パスワード"
        '
        'lblProxyUser
        '
        Me.lblProxyUser.Location = New System.Drawing.Point(24, 56)
        Me.lblProxyUser.Name = "lblProxyUser"
        Me.lblProxyUser.Size = New System.Drawing.Size(120, 16)
        Me.lblProxyUser.TabIndex = 4
        Me.lblProxyUser.Text = "ユーザID"
        '
        'txtProxyPass
        '
        Me.txtProxyPass.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtProxyPass.Location = New System.Drawing.Point(160, 80)
        Me.txtProxyPass.MaxLength = 200
        Me.txtProxyPass.Name = "txtProxyPass"
        Me.txtProxyPass.Size = New System.Drawing.Size(288, 19)
        Me.txtProxyPass.TabIndex = 11
        Me.txtProxyPass.Text = ""
        '
        'txtProxyUser
        '
        Me.txtProxyUser.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtProxyUser.Location = New System.Drawing.Point(160, 56)
        Me.txtProxyUser.MaxLength = 200
        Me.txtProxyUser.Name = "txtProxyUser"
        Me.txtProxyUser.Size = New System.Drawing.Size(288, 19)
        Me.txtProxyUser.TabIndex = 10
        Me.txtProxyUser.Text = ""
        '
        'lblProxy
        '
        Me.lblProxy.Location = New System.Drawing.Point(24, 32)
        Me.lblProxy.Name = "lblProxy"
        Me.lblProxy.Size = New System.Drawing.Size(120, 16)
        Me.lblProxy.TabIndex = 1
        Me.lblProxy.Text = "サーバアドレス ： ポート"
        '
        'txtProxyInfo
        '
        Me.txtProxyInfo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtProxyInfo.Location = New System.Drawing.Point(160, 32)
        Me.txtProxyInfo.MaxLength = 200
        Me.txtProxyInfo.Name = "txtProxyInfo"
        Me.txtProxyInfo.Size = New System.Drawing.Size(208, 19)
        Me.txtProxyInfo.TabIndex = 8
        Me.txtProxyInfo.Text = ""
        '
        'txtEndPoint
        '
        Me.txtEndPoint.BackColor = System.Drawing.Color.Pink
        Me.txtEndPoint.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEndPoint.Location = New System.Drawing.Point(184, 64)
        Me.txtEndPoint.MaxLength = 256
        Me.txtEndPoint.Name = "txtEndPoint"
        Me.txtEndPoint.Size = New System.Drawing.Size(296, 19)
        Me.txtEndPoint.TabIndex = 0
        Me.txtEndPoint.Text = ""
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Green
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBar1.Divider = False
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(488, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(50, 55)
        Me.ToolBar1.TabIndex = 7
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton1.Text = "閉じる"
        '
        'oemImageList
        '
        Me.oemImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.oemImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmArgJXClientSetting
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.Beige
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(542, 580)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ToolBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmArgJXClientSetting"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "JXClient設定"
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.grpProxy.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
