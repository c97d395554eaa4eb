Partial Class ClsITF011
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナーで生成されたコード "

    'Form は、コンポーネント一覧に後処理を実行するために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer


    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents tbbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlDlg As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblCon As System.Windows.Forms.Label
    Friend WithEvents lblUid As System.Windows.Forms.Label
    Friend WithEvents chkBASFlg As System.Windows.Forms.CheckBox
    Friend WithEvents chkPRXFlg As System.Windows.Forms.CheckBox
    Friend WithEvents lblCaFlg1 As System.Windows.Forms.Label
    Friend WithEvents lblPrxFlg1 As System.Windows.Forms.Label
    Friend WithEvents lblCaFlg2 As System.Windows.Forms.Label
    Friend WithEvents lblBasFlg2 As System.Windows.Forms.Label
    Friend WithEvents lblBasFlg1 As System.Windows.Forms.Label
    Friend WithEvents lblPrxFlg2 As System.Windows.Forms.Label
    Friend WithEvents lblLogLvl As System.Windows.Forms.Label
    Friend WithEvents numLogLvl As ITYP.ClsITY012
    Friend WithEvents tbbReset As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtUId As ITYP.ClsITY011
    Friend WithEvents btnFILE As System.Windows.Forms.Button
    Friend WithEvents grpBasGrp As System.Windows.Forms.GroupBox
    Friend WithEvents txtBasPwd As ITYP.ClsITY011
    Friend WithEvents txtBasUid As ITYP.ClsITY011
    Friend WithEvents lblBasPwd As System.Windows.Forms.Label
    Friend WithEvents lblBasUid As System.Windows.Forms.Label
    Friend WithEvents grpCaGrp As System.Windows.Forms.GroupBox
    Friend WithEvents lnkCaPath As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkCaName As System.Windows.Forms.LinkLabel
    Friend WithEvents lblCaPwd As System.Windows.Forms.Label
    Friend WithEvents txtCaPwd As ITYP.ClsITY011
    Friend WithEvents txtCaName As ITYP.ClsITY011
    Friend WithEvents txtCaPath As ITYP.ClsITY011
    Friend WithEvents lblCaName As System.Windows.Forms.Label
    Friend WithEvents lblCaPath As System.Windows.Forms.Label
    Friend WithEvents grpPrxGrp As System.Windows.Forms.GroupBox
    Friend WithEvents numPrxPrt As ITYP.ClsITY012
    Friend WithEvents lblDot3 As System.Windows.Forms.Label
    Friend WithEvents lblDot2 As System.Windows.Forms.Label
    Friend WithEvents lblDot1 As System.Windows.Forms.Label
    Friend WithEvents numPrxIp4 As ITYP.ClsITY012
    Friend WithEvents numPrxIp3 As ITYP.ClsITY012
    Friend WithEvents numPrxIp2 As ITYP.ClsITY012
    Friend WithEvents numPrxIp1 As ITYP.ClsITY012
    Friend WithEvents lblPrxPrt As System.Windows.Forms.Label
    Friend WithEvents lblPrxIp As System.Windows.Forms.Label
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents lblPswd As System.Windows.Forms.Label
    Friend WithEvents lblDelimit As System.Windows.Forms.Label
    Friend WithEvents txtPswd As ITYP.ClsITY011
    Friend WithEvents cboDelimit As System.Windows.Forms.ComboBox
    Friend WithEvents lblLogpath As System.Windows.Forms.Label
    Friend WithEvents txtLogpath As ITYP.ClsITY011
    Friend WithEvents lnkLogpath As System.Windows.Forms.LinkLabel
    Friend WithEvents txtMID As ITYP.ClsITY011
    Friend WithEvents txtYID As ITYP.ClsITY011
    Friend WithEvents lblMID As System.Windows.Forms.Label
    Friend WithEvents lblYID As System.Windows.Forms.Label
    Friend WithEvents chkCAFlg As System.Windows.Forms.CheckBox
    Friend WithEvents txtConIp As ITYP.ClsITY011
    Friend WithEvents cboGetEncodNM As System.Windows.Forms.ComboBox
    Friend WithEvents lblGetEncodNM As System.Windows.Forms.Label
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar

    'Windows フォーム デザイナーで必要です。
    '<System.Diagnostics.DebuggerStepThrough()> を使用して変更できます。
    '----------------------------------------------------------------------
    'メソッド名：InitializeComponent()
    'Windows Form デザインナを使用て作成された関数
    '*****************************************************************************************}
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITF011))
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbReset = New System.Windows.Forms.ToolBarButton
        Me.tbbSave = New System.Windows.Forms.ToolBarButton
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.lblCon = New System.Windows.Forms.Label
        Me.lblUid = New System.Windows.Forms.Label
        Me.lblCaFlg1 = New System.Windows.Forms.Label
        Me.lblPrxFlg1 = New System.Windows.Forms.Label
        Me.chkCAFlg = New System.Windows.Forms.CheckBox
        Me.lblCaFlg2 = New System.Windows.Forms.Label
        Me.lblBasFlg2 = New System.Windows.Forms.Label
        Me.chkBASFlg = New System.Windows.Forms.CheckBox
        Me.lblBasFlg1 = New System.Windows.Forms.Label
        Me.lblPrxFlg2 = New System.Windows.Forms.Label
        Me.chkPRXFlg = New System.Windows.Forms.CheckBox
        Me.lblLogLvl = New System.Windows.Forms.Label
        Me.numLogLvl = New ITYP.ClsITY012
        Me.ctlDlg = New System.Windows.Forms.OpenFileDialog
        Me.txtUId = New ITYP.ClsITY011
        Me.btnFILE = New System.Windows.Forms.Button
        Me.grpBasGrp = New System.Windows.Forms.GroupBox
        Me.txtBasPwd = New ITYP.ClsITY011
        Me.txtBasUid = New ITYP.ClsITY011
        Me.lblBasPwd = New System.Windows.Forms.Label
        Me.lblBasUid = New System.Windows.Forms.Label
        Me.grpCaGrp = New System.Windows.Forms.GroupBox
        Me.lnkCaPath = New System.Windows.Forms.LinkLabel
        Me.lnkCaName = New System.Windows.Forms.LinkLabel
        Me.lblCaPwd = New System.Windows.Forms.Label
        Me.txtCaPwd = New ITYP.ClsITY011
        Me.txtCaName = New ITYP.ClsITY011
        Me.txtCaPath = New ITYP.ClsITY011
        Me.lblCaName = New System.Windows.Forms.Label
        Me.lblCaPath = New System.Windows.Forms.Label
        Me.grpPrxGrp = New System.Windows.Forms.GroupBox
        Me.numPrxPrt = New ITYP.ClsITY012
        Me.lblDot3 = New System.Windows.Forms.Label
        Me.lblDot2 = New System.Windows.Forms.Label
        Me.lblDot1 = New System.Windows.Forms.Label
        Me.numPrxIp4 = New ITYP.ClsITY012
        Me.numPrxIp3 = New ITYP.ClsITY012
        Me.numPrxIp2 = New ITYP.ClsITY012
        Me.numPrxIp1 = New ITYP.ClsITY012
        Me.lblPrxPrt = New System.Windows.Forms.Label
        Me.lblPrxIp = New System.Windows.Forms.Label
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.cboGetEncodNM = New System.Windows.Forms.ComboBox
        Me.lblGetEncodNM = New System.Windows.Forms.Label
        Me.txtConIp = New ITYP.ClsITY011
        Me.lnkLogpath = New System.Windows.Forms.LinkLabel
        Me.txtLogpath = New ITYP.ClsITY011
        Me.lblLogpath = New System.Windows.Forms.Label
        Me.cboDelimit = New System.Windows.Forms.ComboBox
        Me.txtPswd = New ITYP.ClsITY011
        Me.lblDelimit = New System.Windows.Forms.Label
        Me.lblPswd = New System.Windows.Forms.Label
        Me.txtMID = New ITYP.ClsITY011
        Me.txtYID = New ITYP.ClsITY011
        Me.lblMID = New System.Windows.Forms.Label
        Me.lblYID = New System.Windows.Forms.Label
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.grpBasGrp.SuspendLayout()
        Me.grpCaGrp.SuspendLayout()
        Me.grpPrxGrp.SuspendLayout()
        Me.ctlPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbReset, Me.tbbSave})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(100, 52)
        Me.ctlToolBar.TabIndex = 0
        '
        'tbbReset
        '
        Me.tbbReset.ImageIndex = 1
        Me.tbbReset.Text = "リセット"
        '
        'tbbSave
        '
        Me.tbbSave.ImageIndex = 2
        Me.tbbSave.Text = "保存"
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'lblCon
        '
        Me.lblCon.BackColor = System.Drawing.Color.Beige
        Me.lblCon.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCon.Location = New System.Drawing.Point(10, 18)
        Me.lblCon.Name = "lblCon"
        Me.lblCon.Size = New System.Drawing.Size(100, 20)
        Me.lblCon.TabIndex = 1
        Me.lblCon.Text = "接続先／認証先"
        '
        'lblUid
        '
        Me.lblUid.BackColor = System.Drawing.Color.Beige
        Me.lblUid.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUid.Location = New System.Drawing.Point(10, 42)
        Me.lblUid.Name = "lblUid"
        Me.lblUid.Size = New System.Drawing.Size(100, 20)
        Me.lblUid.TabIndex = 2
        Me.lblUid.Text = "ユーザーID"
        '
        'lblCaFlg1
        '
        Me.lblCaFlg1.BackColor = System.Drawing.Color.Beige
        Me.lblCaFlg1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCaFlg1.Location = New System.Drawing.Point(20, 88)
        Me.lblCaFlg1.Name = "lblCaFlg1"
        Me.lblCaFlg1.Size = New System.Drawing.Size(100, 20)
        Me.lblCaFlg1.TabIndex = 3
        Me.lblCaFlg1.Text = "証明書の使用"
        '
        'lblPrxFlg1
        '
        Me.lblPrxFlg1.BackColor = System.Drawing.Color.Beige
        Me.lblPrxFlg1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrxFlg1.Location = New System.Drawing.Point(328, 88)
        Me.lblPrxFlg1.Name = "lblPrxFlg1"
        Me.lblPrxFlg1.Size = New System.Drawing.Size(130, 20)
        Me.lblPrxFlg1.TabIndex = 4
        Me.lblPrxFlg1.Text = "プロキシサーバーの使用"
        '
        'chkCAFlg
        '
        Me.chkCAFlg.BackColor = System.Drawing.Color.Beige
        Me.chkCAFlg.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkCAFlg.Location = New System.Drawing.Point(128, 88)
        Me.chkCAFlg.Name = "chkCAFlg"
        Me.chkCAFlg.Size = New System.Drawing.Size(16, 17)
        Me.chkCAFlg.TabIndex = 7
        '
        'lblCaFlg2
        '
        Me.lblCaFlg2.BackColor = System.Drawing.Color.Beige
        Me.lblCaFlg2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCaFlg2.Location = New System.Drawing.Point(150, 88)
        Me.lblCaFlg2.Name = "lblCaFlg2"
        Me.lblCaFlg2.Size = New System.Drawing.Size(168, 20)
        Me.lblCaFlg2.TabIndex = 8
        Me.lblCaFlg2.Text = "使用する/しない"
        '
        'lblBasFlg2
        '
        Me.lblBasFlg2.BackColor = System.Drawing.Color.Beige
        Me.lblBasFlg2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBasFlg2.Location = New System.Drawing.Point(150, 248)
        Me.lblBasFlg2.Name = "lblBasFlg2"
        Me.lblBasFlg2.Size = New System.Drawing.Size(168, 20)
        Me.lblBasFlg2.TabIndex = 12
        Me.lblBasFlg2.Text = "使用する/しない"
        '
        'chkBASFlg
        '
        Me.chkBASFlg.BackColor = System.Drawing.Color.Beige
        Me.chkBASFlg.Location = New System.Drawing.Point(128, 248)
        Me.chkBASFlg.Name = "chkBASFlg"
        Me.chkBASFlg.Size = New System.Drawing.Size(16, 16)
        Me.chkBASFlg.TabIndex = 22
        '
        'lblBasFlg1
        '
        Me.lblBasFlg1.BackColor = System.Drawing.Color.Beige
        Me.lblBasFlg1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBasFlg1.Location = New System.Drawing.Point(20, 248)
        Me.lblBasFlg1.Name = "lblBasFlg1"
        Me.lblBasFlg1.Size = New System.Drawing.Size(100, 20)
        Me.lblBasFlg1.TabIndex = 10
        Me.lblBasFlg1.Text = "BASIC認証"
        '
        'lblPrxFlg2
        '
        Me.lblPrxFlg2.BackColor = System.Drawing.Color.Beige
        Me.lblPrxFlg2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrxFlg2.Location = New System.Drawing.Point(494, 88)
        Me.lblPrxFlg2.Name = "lblPrxFlg2"
        Me.lblPrxFlg2.Size = New System.Drawing.Size(120, 20)
        Me.lblPrxFlg2.TabIndex = 15
        Me.lblPrxFlg2.Text = "使用する/しない"
        '
        'chkPRXFlg
        '
        Me.chkPRXFlg.BackColor = System.Drawing.Color.Beige
        Me.chkPRXFlg.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkPRXFlg.Location = New System.Drawing.Point(472, 88)
        Me.chkPRXFlg.Name = "chkPRXFlg"
        Me.chkPRXFlg.Size = New System.Drawing.Size(16, 17)
        Me.chkPRXFlg.TabIndex = 14
        Me.chkPRXFlg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblLogLvl
        '
        Me.lblLogLvl.BackColor = System.Drawing.Color.Beige
        Me.lblLogLvl.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLogLvl.Location = New System.Drawing.Point(328, 280)
        Me.lblLogLvl.Name = "lblLogLvl"
        Me.lblLogLvl.Size = New System.Drawing.Size(85, 20)
        Me.lblLogLvl.TabIndex = 23
        Me.lblLogLvl.Text = "ログ出力レベル"
        '
        'numLogLvl
        '
        Me.numLogLvl.DecimalPlace = 0
        Me.numLogLvl.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numLogLvl.FormatText = Nothing
        Me.numLogLvl.HighlightText = True
        Me.numLogLvl.Location = New System.Drawing.Point(416, 280)
        Me.numLogLvl.MaxLength = 1
        Me.numLogLvl.MaxValue = New Decimal(New Integer() {2, 0, 0, 0})
        Me.numLogLvl.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numLogLvl.Name = "numLogLvl"
        Me.numLogLvl.Size = New System.Drawing.Size(24, 20)
        Me.numLogLvl.TabIndex = 27
        Me.numLogLvl.Text = "0"
        Me.numLogLvl.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numLogLvl.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'ctlDlg
        '
        Me.ctlDlg.CheckFileExists = False
        Me.ctlDlg.RestoreDirectory = True
        '
        'txtUId
        '
        Me.txtUId.AllowLower = False
        Me.txtUId.AllowNumber = False
        Me.txtUId.AllowUpper = False
        Me.txtUId.BackColor = System.Drawing.SystemColors.Window
        Me.txtUId.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtUId.HankakuOnly = False
        Me.txtUId.HighlightText = True
        Me.txtUId.Location = New System.Drawing.Point(110, 40)
        Me.txtUId.MaxLength = 20
        Me.txtUId.Name = "txtUId"
        Me.txtUId.Size = New System.Drawing.Size(140, 20)
        Me.txtUId.TabIndex = 2
        Me.txtUId.Text = ""
        Me.txtUId.ZenkakuOnly = False
        '
        'btnFILE
        '
        Me.btnFILE.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnFILE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFILE.ForeColor = System.Drawing.Color.Blue
        Me.btnFILE.Location = New System.Drawing.Point(430, 340)
        Me.btnFILE.Name = "btnFILE"
        Me.btnFILE.Size = New System.Drawing.Size(120, 30)
        Me.btnFILE.TabIndex = 30
        Me.btnFILE.Text = "ファイル情報設定"
        '
        'grpBasGrp
        '
        Me.grpBasGrp.BackColor = System.Drawing.Color.Beige
        Me.grpBasGrp.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtBasPwd, Me.txtBasUid, Me.lblBasPwd, Me.lblBasUid})
        Me.grpBasGrp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpBasGrp.Location = New System.Drawing.Point(8, 268)
        Me.grpBasGrp.Name = "grpBasGrp"
        Me.grpBasGrp.Size = New System.Drawing.Size(300, 90)
        Me.grpBasGrp.TabIndex = 23
        Me.grpBasGrp.TabStop = False
        '
        'txtBasPwd
        '
        Me.txtBasPwd.AllowLower = False
        Me.txtBasPwd.AllowNumber = False
        Me.txtBasPwd.AllowUpper = False
        Me.txtBasPwd.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBasPwd.HankakuOnly = False
        Me.txtBasPwd.HighlightText = True
        Me.txtBasPwd.Location = New System.Drawing.Point(100, 50)
        Me.txtBasPwd.MaxLength = 20
        Me.txtBasPwd.Name = "txtBasPwd"
        Me.txtBasPwd.Size = New System.Drawing.Size(185, 20)
        Me.txtBasPwd.TabIndex = 25
        Me.txtBasPwd.Text = ""
        Me.txtBasPwd.ZenkakuOnly = False
        '
        'txtBasUid
        '
        Me.txtBasUid.AllowLower = False
        Me.txtBasUid.AllowNumber = False
        Me.txtBasUid.AllowUpper = False
        Me.txtBasUid.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBasUid.HankakuOnly = False
        Me.txtBasUid.HighlightText = True
        Me.txtBasUid.Location = New System.Drawing.Point(100, 18)
        Me.txtBasUid.MaxLength = 20
        Me.txtBasUid.Name = "txtBasUid"
        Me.txtBasUid.Size = New System.Drawing.Size(185, 20)
        Me.txtBasUid.TabIndex = 24
        Me.txtBasUid.Text = ""
        Me.txtBasUid.ZenkakuOnly = False
        '
        'lblBasPwd
        '
        Me.lblBasPwd.BackColor = System.Drawing.Color.Beige
        Me.lblBasPwd.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBasPwd.Location = New System.Drawing.Point(8, 50)
        Me.lblBasPwd.Name = "lblBasPwd"
        Me.lblBasPwd.Size = New System.Drawing.Size(96, 20)
        Me.lblBasPwd.TabIndex = 11
        Me.lblBasPwd.Text = "パスワード"
        '
        'lblBasUid
        '
        Me.lblBasUid.BackColor = System.Drawing.Color.Beige
        Me.lblBasUid.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBasUid.Location = New System.Drawing.Point(8, 18)
        Me.lblBasUid.Name = "lblBasUid"
        Me.lblBasUid.Size = New System.Drawing.Size(96, 20)
        Me.lblBasUid.TabIndex = 10
        Me.lblBasUid.Text = "ユーザ名"
        '
        'grpCaGrp
        '
        Me.grpCaGrp.BackColor = System.Drawing.Color.Beige
        Me.grpCaGrp.Controls.AddRange(New System.Windows.Forms.Control() {Me.lnkCaPath, Me.lnkCaName, Me.lblCaPwd, Me.txtCaPwd, Me.txtCaName, Me.txtCaPath, Me.lblCaName, Me.lblCaPath})
        Me.grpCaGrp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpCaGrp.Location = New System.Drawing.Point(8, 110)
        Me.grpCaGrp.Name = "grpCaGrp"
        Me.grpCaGrp.Size = New System.Drawing.Size(310, 120)
        Me.grpCaGrp.TabIndex = 8
        Me.grpCaGrp.TabStop = False
        '
        'lnkCaPath
        '
        Me.lnkCaPath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkCaPath.Location = New System.Drawing.Point(273, 24)
        Me.lnkCaPath.Name = "lnkCaPath"
        Me.lnkCaPath.Size = New System.Drawing.Size(32, 16)
        Me.lnkCaPath.TabIndex = 10
        Me.lnkCaPath.TabStop = True
        Me.lnkCaPath.Text = "参照"
        '
        'lnkCaName
        '
        Me.lnkCaName.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkCaName.Location = New System.Drawing.Point(273, 56)
        Me.lnkCaName.Name = "lnkCaName"
        Me.lnkCaName.Size = New System.Drawing.Size(32, 16)
        Me.lnkCaName.TabIndex = 12
        Me.lnkCaName.TabStop = True
        Me.lnkCaName.Text = "参照"
        '
        'lblCaPwd
        '
        Me.lblCaPwd.BackColor = System.Drawing.Color.Beige
        Me.lblCaPwd.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCaPwd.Location = New System.Drawing.Point(6, 86)
        Me.lblCaPwd.Name = "lblCaPwd"
        Me.lblCaPwd.Size = New System.Drawing.Size(82, 22)
        Me.lblCaPwd.TabIndex = 20
        Me.lblCaPwd.Text = "パスワード"
        '
        'txtCaPwd
        '
        Me.txtCaPwd.AllowLower = False
        Me.txtCaPwd.AllowNumber = False
        Me.txtCaPwd.AllowUpper = False
        Me.txtCaPwd.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCaPwd.HankakuOnly = False
        Me.txtCaPwd.HighlightText = True
        Me.txtCaPwd.Location = New System.Drawing.Point(88, 86)
        Me.txtCaPwd.MaxLength = 20
        Me.txtCaPwd.Name = "txtCaPwd"
        Me.txtCaPwd.Size = New System.Drawing.Size(185, 20)
        Me.txtCaPwd.TabIndex = 13
        Me.txtCaPwd.Text = ""
        Me.txtCaPwd.ZenkakuOnly = False
        '
        'txtCaName
        '
        Me.txtCaName.AllowLower = False
        Me.txtCaName.AllowNumber = False
        Me.txtCaName.AllowUpper = False
        Me.txtCaName.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCaName.HankakuOnly = False
        Me.txtCaName.HighlightText = True
        Me.txtCaName.Location = New System.Drawing.Point(88, 52)
        Me.txtCaName.MaxLength = 20
        Me.txtCaName.Name = "txtCaName"
        Me.txtCaName.Size = New System.Drawing.Size(185, 20)
        Me.txtCaName.TabIndex = 11
        Me.txtCaName.Text = ""
        Me.txtCaName.ZenkakuOnly = False
        '
        'txtCaPath
        '
        Me.txtCaPath.AllowLower = False
        Me.txtCaPath.AllowNumber = False
        Me.txtCaPath.AllowUpper = False
        Me.txtCaPath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtCaPath.HankakuOnly = False
        Me.txtCaPath.HighlightText = True
        Me.txtCaPath.Location = New System.Drawing.Point(88, 20)
        Me.txtCaPath.MaxLength = 30
        Me.txtCaPath.Name = "txtCaPath"
        Me.txtCaPath.Size = New System.Drawing.Size(185, 20)
        Me.txtCaPath.TabIndex = 9
        Me.txtCaPath.Text = ""
        Me.txtCaPath.ZenkakuOnly = False
        '
        'lblCaName
        '
        Me.lblCaName.BackColor = System.Drawing.Color.Beige
        Me.lblCaName.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCaName.Location = New System.Drawing.Point(6, 44)
        Me.lblCaName.Name = "lblCaName"
        Me.lblCaName.Size = New System.Drawing.Size(70, 36)
        Me.lblCaName.TabIndex = 14
        Me.lblCaName.Text = "CA証明書ファイル名"
        '
        'lblCaPath
        '
        Me.lblCaPath.BackColor = System.Drawing.Color.Beige
        Me.lblCaPath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCaPath.Location = New System.Drawing.Point(6, 20)
        Me.lblCaPath.Name = "lblCaPath"
        Me.lblCaPath.Size = New System.Drawing.Size(100, 20)
        Me.lblCaPath.TabIndex = 13
        Me.lblCaPath.Text = "CA証明書パス"
        '
        'grpPrxGrp
        '
        Me.grpPrxGrp.BackColor = System.Drawing.Color.Beige
        Me.grpPrxGrp.Controls.AddRange(New System.Windows.Forms.Control() {Me.numPrxPrt, Me.lblDot3, Me.lblDot2, Me.lblDot1, Me.numPrxIp4, Me.numPrxIp3, Me.numPrxIp2, Me.numPrxIp1, Me.lblPrxPrt, Me.lblPrxIp})
        Me.grpPrxGrp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpPrxGrp.Location = New System.Drawing.Point(324, 110)
        Me.grpPrxGrp.Name = "grpPrxGrp"
        Me.grpPrxGrp.Size = New System.Drawing.Size(280, 120)
        Me.grpPrxGrp.TabIndex = 16
        Me.grpPrxGrp.TabStop = False
        '
        'numPrxPrt
        '
        Me.numPrxPrt.DecimalPlace = 0
        Me.numPrxPrt.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numPrxPrt.FormatText = Nothing
        Me.numPrxPrt.HighlightText = True
        Me.numPrxPrt.Location = New System.Drawing.Point(120, 48)
        Me.numPrxPrt.MaxLength = 5
        Me.numPrxPrt.MaxValue = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.numPrxPrt.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numPrxPrt.Name = "numPrxPrt"
        Me.numPrxPrt.Size = New System.Drawing.Size(50, 20)
        Me.numPrxPrt.TabIndex = 21
        Me.numPrxPrt.Text = "0"
        Me.numPrxPrt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numPrxPrt.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblDot3
        '
        Me.lblDot3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDot3.Location = New System.Drawing.Point(233, 20)
        Me.lblDot3.Name = "lblDot3"
        Me.lblDot3.Size = New System.Drawing.Size(8, 20)
        Me.lblDot3.TabIndex = 20
        Me.lblDot3.Text = "."
        '
        'lblDot2
        '
        Me.lblDot2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDot2.Location = New System.Drawing.Point(193, 20)
        Me.lblDot2.Name = "lblDot2"
        Me.lblDot2.Size = New System.Drawing.Size(5, 20)
        Me.lblDot2.TabIndex = 19
        Me.lblDot2.Text = "."
        '
        'lblDot1
        '
        Me.lblDot1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDot1.Location = New System.Drawing.Point(151, 20)
        Me.lblDot1.Name = "lblDot1"
        Me.lblDot1.Size = New System.Drawing.Size(5, 20)
        Me.lblDot1.TabIndex = 18
        Me.lblDot1.Text = "."
        '
        'numPrxIp4
        '
        Me.numPrxIp4.DecimalPlace = 0
        Me.numPrxIp4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numPrxIp4.FormatText = Nothing
        Me.numPrxIp4.HighlightText = True
        Me.numPrxIp4.Location = New System.Drawing.Point(241, 16)
        Me.numPrxIp4.MaxLength = 3
        Me.numPrxIp4.MaxValue = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numPrxIp4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numPrxIp4.Name = "numPrxIp4"
        Me.numPrxIp4.Size = New System.Drawing.Size(30, 20)
        Me.numPrxIp4.TabIndex = 20
        Me.numPrxIp4.Text = "0"
        Me.numPrxIp4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numPrxIp4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numPrxIp3
        '
        Me.numPrxIp3.DecimalPlace = 0
        Me.numPrxIp3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numPrxIp3.FormatText = Nothing
        Me.numPrxIp3.HighlightText = True
        Me.numPrxIp3.Location = New System.Drawing.Point(202, 16)
        Me.numPrxIp3.MaxLength = 3
        Me.numPrxIp3.MaxValue = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numPrxIp3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numPrxIp3.Name = "numPrxIp3"
        Me.numPrxIp3.Size = New System.Drawing.Size(30, 20)
        Me.numPrxIp3.TabIndex = 19
        Me.numPrxIp3.Text = "0"
        Me.numPrxIp3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numPrxIp3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numPrxIp2
        '
        Me.numPrxIp2.DecimalPlace = 0
        Me.numPrxIp2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numPrxIp2.FormatText = Nothing
        Me.numPrxIp2.HighlightText = True
        Me.numPrxIp2.Location = New System.Drawing.Point(160, 16)
        Me.numPrxIp2.MaxLength = 3
        Me.numPrxIp2.MaxValue = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numPrxIp2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numPrxIp2.Name = "numPrxIp2"
        Me.numPrxIp2.Size = New System.Drawing.Size(32, 20)
        Me.numPrxIp2.TabIndex = 18
        Me.numPrxIp2.Text = "0"
        Me.numPrxIp2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numPrxIp2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numPrxIp1
        '
        Me.numPrxIp1.DecimalPlace = 0
        Me.numPrxIp1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numPrxIp1.FormatText = Nothing
        Me.numPrxIp1.HighlightText = True
        Me.numPrxIp1.Location = New System.Drawing.Point(120, 16)
        Me.numPrxIp1.MaxLength = 3
        Me.numPrxIp1.MaxValue = New Decimal(New Integer() {255, 0, 0, 0})
        Me.numPrxIp1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numPrxIp1.Name = "numPrxIp1"
        Me.numPrxIp1.Size = New System.Drawing.Size(30, 20)
        Me.numPrxIp1.TabIndex = 17
        Me.numPrxIp1.Text = "0"
        Me.numPrxIp1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numPrxIp1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblPrxPrt
        '
        Me.lblPrxPrt.BackColor = System.Drawing.Color.Beige
        Me.lblPrxPrt.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrxPrt.Location = New System.Drawing.Point(7, 48)
        Me.lblPrxPrt.Name = "lblPrxPrt"
        Me.lblPrxPrt.Size = New System.Drawing.Size(88, 20)
        Me.lblPrxPrt.TabIndex = 11
        Me.lblPrxPrt.Text = "ポート番号"
        '
        'lblPrxIp
        '
        Me.lblPrxIp.BackColor = System.Drawing.Color.Beige
        Me.lblPrxIp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrxIp.Location = New System.Drawing.Point(4, 16)
        Me.lblPrxIp.Name = "lblPrxIp"
        Me.lblPrxIp.Size = New System.Drawing.Size(108, 20)
        Me.lblPrxIp.TabIndex = 10
        Me.lblPrxIp.Text = "プロキシサーバー"
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboGetEncodNM, Me.lblGetEncodNM, Me.txtConIp, Me.lnkLogpath, Me.lblBasFlg2, Me.chkCAFlg, Me.lblPrxFlg1, Me.lblCaFlg1, Me.chkBASFlg, Me.chkPRXFlg, Me.lblPrxFlg2, Me.lblBasFlg1, Me.lblCaFlg2, Me.txtLogpath, Me.lblLogpath, Me.cboDelimit, Me.txtPswd, Me.lblDelimit, Me.lblPswd, Me.txtMID, Me.txtYID, Me.lblMID, Me.lblYID, Me.txtUId, Me.btnFILE, Me.grpBasGrp, Me.grpCaGrp, Me.grpPrxGrp, Me.lblUid, Me.lblCon, Me.lblLogLvl, Me.numLogLvl})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(632, 399)
        Me.ctlPanel.TabIndex = 30
        '
        'cboGetEncodNM
        '
        Me.cboGetEncodNM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGetEncodNM.DropDownWidth = 280
        Me.cboGetEncodNM.Location = New System.Drawing.Point(416, 240)
        Me.cboGetEncodNM.Name = "cboGetEncodNM"
        Me.cboGetEncodNM.Size = New System.Drawing.Size(184, 21)
        Me.cboGetEncodNM.TabIndex = 26
        '
        'lblGetEncodNM
        '
        Me.lblGetEncodNM.BackColor = System.Drawing.Color.Beige
        Me.lblGetEncodNM.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGetEncodNM.Location = New System.Drawing.Point(328, 240)
        Me.lblGetEncodNM.Name = "lblGetEncodNM"
        Me.lblGetEncodNM.Size = New System.Drawing.Size(80, 32)
        Me.lblGetEncodNM.TabIndex = 100
        Me.lblGetEncodNM.Text = "データ部変換文字コード"
        '
        'txtConIp
        '
        Me.txtConIp.AllowLower = False
        Me.txtConIp.AllowNumber = False
        Me.txtConIp.AllowUpper = False
        Me.txtConIp.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtConIp.HankakuOnly = False
        Me.txtConIp.HighlightText = True
        Me.txtConIp.Location = New System.Drawing.Point(110, 16)
        Me.txtConIp.MaxLength = 0
        Me.txtConIp.Name = "txtConIp"
        Me.txtConIp.ReadOnly = True
        Me.txtConIp.Size = New System.Drawing.Size(140, 20)
        Me.txtConIp.TabIndex = 1
        Me.txtConIp.Text = ""
        Me.txtConIp.ZenkakuOnly = False
        '
        'lnkLogpath
        '
        Me.lnkLogpath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkLogpath.Location = New System.Drawing.Point(584, 312)
        Me.lnkLogpath.Name = "lnkLogpath"
        Me.lnkLogpath.Size = New System.Drawing.Size(32, 16)
        Me.lnkLogpath.TabIndex = 29
        Me.lnkLogpath.TabStop = True
        Me.lnkLogpath.Text = "参照"
        '
        'txtLogpath
        '
        Me.txtLogpath.AllowLower = False
        Me.txtLogpath.AllowNumber = False
        Me.txtLogpath.AllowUpper = False
        Me.txtLogpath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtLogpath.HankakuOnly = False
        Me.txtLogpath.HighlightText = True
        Me.txtLogpath.Location = New System.Drawing.Point(416, 312)
        Me.txtLogpath.MaxLength = 50
        Me.txtLogpath.Name = "txtLogpath"
        Me.txtLogpath.Size = New System.Drawing.Size(170, 20)
        Me.txtLogpath.TabIndex = 28
        Me.txtLogpath.Text = ""
        Me.txtLogpath.ZenkakuOnly = False
        '
        'lblLogpath
        '
        Me.lblLogpath.BackColor = System.Drawing.Color.Beige
        Me.lblLogpath.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLogpath.Location = New System.Drawing.Point(328, 312)
        Me.lblLogpath.Name = "lblLogpath"
        Me.lblLogpath.Size = New System.Drawing.Size(85, 32)
        Me.lblLogpath.TabIndex = 97
        Me.lblLogpath.Text = "ログ出力レベル(フルパス)"
        '
        'cboDelimit
        '
        Me.cboDelimit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDelimit.Items.AddRange(New Object() {"区切無", "CRLF", "CR", "LF", "TAB"})
        Me.cboDelimit.Location = New System.Drawing.Point(536, 40)
        Me.cboDelimit.Name = "cboDelimit"
        Me.cboDelimit.Size = New System.Drawing.Size(60, 21)
        Me.cboDelimit.TabIndex = 6
        '
        'txtPswd
        '
        Me.txtPswd.AllowLower = False
        Me.txtPswd.AllowNumber = False
        Me.txtPswd.AllowUpper = False
        Me.txtPswd.BackColor = System.Drawing.SystemColors.Window
        Me.txtPswd.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtPswd.HankakuOnly = True
        Me.txtPswd.HighlightText = True
        Me.txtPswd.Location = New System.Drawing.Point(535, 16)
        Me.txtPswd.MaxLength = 10
        Me.txtPswd.Name = "txtPswd"
        Me.txtPswd.Size = New System.Drawing.Size(90, 20)
        Me.txtPswd.TabIndex = 5
        Me.txtPswd.Text = ""
        Me.txtPswd.ZenkakuOnly = False
        '
        'lblDelimit
        '
        Me.lblDelimit.BackColor = System.Drawing.Color.Beige
        Me.lblDelimit.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDelimit.Location = New System.Drawing.Point(446, 40)
        Me.lblDelimit.Name = "lblDelimit"
        Me.lblDelimit.Size = New System.Drawing.Size(90, 32)
        Me.lblDelimit.TabIndex = 94
        Me.lblDelimit.Text = "複数データ受信時の区切記号"
        '
        'lblPswd
        '
        Me.lblPswd.BackColor = System.Drawing.Color.Beige
        Me.lblPswd.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPswd.Location = New System.Drawing.Point(446, 16)
        Me.lblPswd.Name = "lblPswd"
        Me.lblPswd.Size = New System.Drawing.Size(90, 20)
        Me.lblPswd.TabIndex = 93
        Me.lblPswd.Text = "開局パスワード"
        '
        'txtMID
        '
        Me.txtMID.AllowLower = False
        Me.txtMID.AllowNumber = False
        Me.txtMID.AllowUpper = False
        Me.txtMID.BackColor = System.Drawing.SystemColors.Window
        Me.txtMID.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMID.HankakuOnly = True
        Me.txtMID.HighlightText = True
        Me.txtMID.Location = New System.Drawing.Point(344, 40)
        Me.txtMID.MaxLength = 10
        Me.txtMID.Name = "txtMID"
        Me.txtMID.Size = New System.Drawing.Size(90, 20)
        Me.txtMID.TabIndex = 4
        Me.txtMID.Text = ""
        Me.txtMID.ZenkakuOnly = False
        '
        'txtYID
        '
        Me.txtYID.AllowLower = False
        Me.txtYID.AllowNumber = False
        Me.txtYID.AllowUpper = False
        Me.txtYID.BackColor = System.Drawing.SystemColors.Window
        Me.txtYID.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtYID.HankakuOnly = True
        Me.txtYID.HighlightText = True
        Me.txtYID.Location = New System.Drawing.Point(344, 16)
        Me.txtYID.MaxLength = 10
        Me.txtYID.Name = "txtYID"
        Me.txtYID.Size = New System.Drawing.Size(90, 20)
        Me.txtYID.TabIndex = 3
        Me.txtYID.Text = ""
        Me.txtYID.ZenkakuOnly = False
        '
        'lblMID
        '
        Me.lblMID.BackColor = System.Drawing.Color.Beige
        Me.lblMID.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMID.Location = New System.Drawing.Point(256, 40)
        Me.lblMID.Name = "lblMID"
        Me.lblMID.Size = New System.Drawing.Size(90, 20)
        Me.lblMID.TabIndex = 90
        Me.lblMID.Text = "自社企業コード"
        '
        'lblYID
        '
        Me.lblYID.BackColor = System.Drawing.Color.Beige
        Me.lblYID.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblYID.Location = New System.Drawing.Point(256, 16)
        Me.lblYID.Name = "lblYID"
        Me.lblYID.Size = New System.Drawing.Size(90, 20)
        Me.lblYID.TabIndex = 89
        Me.lblYID.Text = "相手企業コード"
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBar_Exit.Divider = False
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.DropDownArrows = True
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(580, 0)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(50, 52)
        Me.ctlToolBar_Exit.TabIndex = 31
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Text = "閉じる"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'ClsITF011
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(632, 453)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlPanel, Me.ctlToolBar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClsITF011"
        Me.ShowInTaskbar = False
        Me.Text = "接続先マスタメンテ"
        Me.grpBasGrp.ResumeLayout(False)
        Me.grpCaGrp.ResumeLayout(False)
        Me.grpPrxGrp.ResumeLayout(False)
        Me.ctlPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
