Partial Class ClsITF013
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
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents tbbReset As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents lnk_APP_PATH As System.Windows.Forms.LinkLabel
    Friend WithEvents txt_APP_PATH As ITYP.ClsITY011
    Friend WithEvents lbl_APP_PATH As System.Windows.Forms.Label
    Friend WithEvents lbl_MY_ID As System.Windows.Forms.Label
    Friend WithEvents lbl_YOUR_ID As System.Windows.Forms.Label
    Friend WithEvents lbl_PASS_CODE As System.Windows.Forms.Label
    Friend WithEvents lbl_ZG_PASS As System.Windows.Forms.Label
    Friend WithEvents txt_ZG_PASS As ITYP.ClsITY011
    Friend WithEvents lbl_CONNECT As System.Windows.Forms.Label
    Friend WithEvents lbl_TOUT_CNT As System.Windows.Forms.Label
    Friend WithEvents lbl_PPP_NAME As System.Windows.Forms.Label
    Friend WithEvents lbl_IP_ADRS As System.Windows.Forms.Label
    Friend WithEvents lbl_NINSHO As System.Windows.Forms.Label
    Friend WithEvents lbl_NINSHO_PAS As System.Windows.Forms.Label
    Friend WithEvents lbl_CHK_HOST_NAME As System.Windows.Forms.Label
    Friend WithEvents lbl_HOST_NAME As System.Windows.Forms.Label
    Friend WithEvents lbl_PULSEDIAL As System.Windows.Forms.Label
    Friend WithEvents txt_PPP_NAME As ITYP.ClsITY011
    Friend WithEvents num_IP4 As ITYP.ClsITY012
    Friend WithEvents num_IP3 As ITYP.ClsITY012
    Friend WithEvents num_IP2 As ITYP.ClsITY012
    Friend WithEvents num_IP1 As ITYP.ClsITY012
    Friend WithEvents lblDot3 As System.Windows.Forms.Label
    Friend WithEvents lblDot2 As System.Windows.Forms.Label
    Friend WithEvents lblDot1 As System.Windows.Forms.Label
    Friend WithEvents txt_NINSHO As ITYP.ClsITY011
    Friend WithEvents txt_NINSHO_PAS As ITYP.ClsITY011
    Friend WithEvents txt_HOST_NAME As ITYP.ClsITY011
    Friend WithEvents grp_LINE_TYPE As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_LINE_TYPE As System.Windows.Forms.Label
    Friend WithEvents grp_PASS_CODE As System.Windows.Forms.GroupBox
    Friend WithEvents rdo_EBCDIC As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_JIS As System.Windows.Forms.RadioButton
    Friend WithEvents grp_PULSEDIAL As System.Windows.Forms.GroupBox
    Friend WithEvents rdo_DAIAL As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_LAN As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_PALS As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_TOON As System.Windows.Forms.RadioButton
    Friend WithEvents grp_CHK_HOST_NAME As System.Windows.Forms.GroupBox
    Friend WithEvents rdo_USED As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_NOT_USED As System.Windows.Forms.RadioButton
    Friend WithEvents grp_CONNECT As System.Windows.Forms.GroupBox
    Friend WithEvents rdo_PASOKON As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_HOST As System.Windows.Forms.RadioButton
    Friend WithEvents num_TOUT_CNT As ITYP.ClsITY012
    Friend WithEvents btnFILE As System.Windows.Forms.Button
    Friend WithEvents num_LOCAL_NO As ITYP.ClsITY012
    Friend WithEvents lbl_LOCAL_NO2 As System.Windows.Forms.Label
    Friend WithEvents lbl_LOCAL_NO1 As System.Windows.Forms.Label
    Friend WithEvents txt_YOUR_ID As ITYP.ClsITY011
    Friend WithEvents txt_MY_ID As ITYP.ClsITY011
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITF013))
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbReset = New System.Windows.Forms.ToolBarButton
        Me.tbbSave = New System.Windows.Forms.ToolBarButton
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.txt_MY_ID = New ITYP.ClsITY011
        Me.txt_YOUR_ID = New ITYP.ClsITY011
        Me.lbl_LOCAL_NO2 = New System.Windows.Forms.Label
        Me.lbl_LOCAL_NO1 = New System.Windows.Forms.Label
        Me.num_LOCAL_NO = New ITYP.ClsITY012
        Me.btnFILE = New System.Windows.Forms.Button
        Me.num_TOUT_CNT = New ITYP.ClsITY012
        Me.grp_CONNECT = New System.Windows.Forms.GroupBox
        Me.rdo_PASOKON = New System.Windows.Forms.RadioButton
        Me.rdo_HOST = New System.Windows.Forms.RadioButton
        Me.grp_CHK_HOST_NAME = New System.Windows.Forms.GroupBox
        Me.rdo_USED = New System.Windows.Forms.RadioButton
        Me.rdo_NOT_USED = New System.Windows.Forms.RadioButton
        Me.grp_PULSEDIAL = New System.Windows.Forms.GroupBox
        Me.rdo_PALS = New System.Windows.Forms.RadioButton
        Me.rdo_TOON = New System.Windows.Forms.RadioButton
        Me.grp_PASS_CODE = New System.Windows.Forms.GroupBox
        Me.rdo_EBCDIC = New System.Windows.Forms.RadioButton
        Me.rdo_JIS = New System.Windows.Forms.RadioButton
        Me.lbl_LINE_TYPE = New System.Windows.Forms.Label
        Me.grp_LINE_TYPE = New System.Windows.Forms.GroupBox
        Me.rdo_LAN = New System.Windows.Forms.RadioButton
        Me.rdo_DAIAL = New System.Windows.Forms.RadioButton
        Me.txt_HOST_NAME = New ITYP.ClsITY011
        Me.txt_NINSHO_PAS = New ITYP.ClsITY011
        Me.txt_NINSHO = New ITYP.ClsITY011
        Me.lblDot3 = New System.Windows.Forms.Label
        Me.lblDot2 = New System.Windows.Forms.Label
        Me.lblDot1 = New System.Windows.Forms.Label
        Me.num_IP4 = New ITYP.ClsITY012
        Me.num_IP3 = New ITYP.ClsITY012
        Me.num_IP2 = New ITYP.ClsITY012
        Me.num_IP1 = New ITYP.ClsITY012
        Me.txt_PPP_NAME = New ITYP.ClsITY011
        Me.lbl_PULSEDIAL = New System.Windows.Forms.Label
        Me.lbl_HOST_NAME = New System.Windows.Forms.Label
        Me.lbl_CHK_HOST_NAME = New System.Windows.Forms.Label
        Me.lbl_NINSHO_PAS = New System.Windows.Forms.Label
        Me.lbl_NINSHO = New System.Windows.Forms.Label
        Me.lbl_IP_ADRS = New System.Windows.Forms.Label
        Me.lbl_PPP_NAME = New System.Windows.Forms.Label
        Me.lbl_TOUT_CNT = New System.Windows.Forms.Label
        Me.lbl_CONNECT = New System.Windows.Forms.Label
        Me.txt_ZG_PASS = New ITYP.ClsITY011
        Me.lbl_ZG_PASS = New System.Windows.Forms.Label
        Me.lbl_PASS_CODE = New System.Windows.Forms.Label
        Me.lbl_MY_ID = New System.Windows.Forms.Label
        Me.lbl_YOUR_ID = New System.Windows.Forms.Label
        Me.lnk_APP_PATH = New System.Windows.Forms.LinkLabel
        Me.txt_APP_PATH = New ITYP.ClsITY011
        Me.lbl_APP_PATH = New System.Windows.Forms.Label
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlPanel.SuspendLayout()
        Me.grp_CONNECT.SuspendLayout()
        Me.grp_CHK_HOST_NAME.SuspendLayout()
        Me.grp_PULSEDIAL.SuspendLayout()
        Me.grp_PASS_CODE.SuspendLayout()
        Me.grp_LINE_TYPE.SuspendLayout()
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
        Me.ctlToolBar.TabIndex = 0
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
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.txt_MY_ID, Me.txt_YOUR_ID, Me.lbl_LOCAL_NO2, Me.lbl_LOCAL_NO1, Me.num_LOCAL_NO, Me.btnFILE, Me.num_TOUT_CNT, Me.grp_CONNECT, Me.grp_CHK_HOST_NAME, Me.grp_PULSEDIAL, Me.grp_PASS_CODE, Me.lbl_LINE_TYPE, Me.grp_LINE_TYPE, Me.txt_HOST_NAME, Me.txt_NINSHO_PAS, Me.txt_NINSHO, Me.lblDot3, Me.lblDot2, Me.lblDot1, Me.num_IP4, Me.num_IP3, Me.num_IP2, Me.num_IP1, Me.txt_PPP_NAME, Me.lbl_PULSEDIAL, Me.lbl_HOST_NAME, Me.lbl_CHK_HOST_NAME, Me.lbl_NINSHO_PAS, Me.lbl_NINSHO, Me.lbl_IP_ADRS, Me.lbl_PPP_NAME, Me.lbl_TOUT_CNT, Me.lbl_CONNECT, Me.txt_ZG_PASS, Me.lbl_ZG_PASS, Me.lbl_PASS_CODE, Me.lbl_MY_ID, Me.lbl_YOUR_ID, Me.lnk_APP_PATH, Me.txt_APP_PATH, Me.lbl_APP_PATH})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(634, 401)
        Me.ctlPanel.TabIndex = 1
        '
        'txt_MY_ID
        '
        Me.txt_MY_ID.AllowLower = True
        Me.txt_MY_ID.AllowNumber = True
        Me.txt_MY_ID.AllowUpper = True
        Me.txt_MY_ID.HankakuOnly = True
        Me.txt_MY_ID.HighlightText = True
        Me.txt_MY_ID.Location = New System.Drawing.Point(128, 142)
        Me.txt_MY_ID.MaxLength = 14
        Me.txt_MY_ID.Name = "txt_MY_ID"
        Me.txt_MY_ID.Size = New System.Drawing.Size(120, 20)
        Me.txt_MY_ID.TabIndex = 5
        Me.txt_MY_ID.Text = ""
        Me.txt_MY_ID.ZenkakuOnly = False
        '
        'txt_YOUR_ID
        '
        Me.txt_YOUR_ID.AllowLower = True
        Me.txt_YOUR_ID.AllowNumber = True
        Me.txt_YOUR_ID.AllowUpper = True
        Me.txt_YOUR_ID.HankakuOnly = True
        Me.txt_YOUR_ID.HighlightText = True
        Me.txt_YOUR_ID.Location = New System.Drawing.Point(128, 113)
        Me.txt_YOUR_ID.MaxLength = 14
        Me.txt_YOUR_ID.Name = "txt_YOUR_ID"
        Me.txt_YOUR_ID.Size = New System.Drawing.Size(120, 20)
        Me.txt_YOUR_ID.TabIndex = 4
        Me.txt_YOUR_ID.Text = ""
        Me.txt_YOUR_ID.ZenkakuOnly = False
        '
        'lbl_LOCAL_NO2
        '
        Me.lbl_LOCAL_NO2.Location = New System.Drawing.Point(472, 288)
        Me.lbl_LOCAL_NO2.Name = "lbl_LOCAL_NO2"
        Me.lbl_LOCAL_NO2.Size = New System.Drawing.Size(152, 40)
        Me.lbl_LOCAL_NO2.TabIndex = 89
        Me.lbl_LOCAL_NO2.Text = "iTeran付属以外の送受信アプリを使用する場合のみ入力"
        '
        'lbl_LOCAL_NO1
        '
        Me.lbl_LOCAL_NO1.BackColor = System.Drawing.Color.Beige
        Me.lbl_LOCAL_NO1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_LOCAL_NO1.Location = New System.Drawing.Point(320, 288)
        Me.lbl_LOCAL_NO1.Name = "lbl_LOCAL_NO1"
        Me.lbl_LOCAL_NO1.Size = New System.Drawing.Size(112, 20)
        Me.lbl_LOCAL_NO1.TabIndex = 88
        Me.lbl_LOCAL_NO1.Text = "送信先番号"
        '
        'num_LOCAL_NO
        '
        Me.num_LOCAL_NO.DecimalPlace = 0
        Me.num_LOCAL_NO.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_LOCAL_NO.FormatText = "000"
        Me.num_LOCAL_NO.HighlightText = True
        Me.num_LOCAL_NO.Location = New System.Drawing.Point(440, 288)
        Me.num_LOCAL_NO.MaxLength = 3
        Me.num_LOCAL_NO.MaxValue = New Decimal(New Integer() {999, 0, 0, 0})
        Me.num_LOCAL_NO.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_LOCAL_NO.Name = "num_LOCAL_NO"
        Me.num_LOCAL_NO.Size = New System.Drawing.Size(32, 20)
        Me.num_LOCAL_NO.TabIndex = 19
        Me.num_LOCAL_NO.Text = "000"
        Me.num_LOCAL_NO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_LOCAL_NO.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'btnFILE
        '
        Me.btnFILE.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnFILE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFILE.ForeColor = System.Drawing.Color.Blue
        Me.btnFILE.Location = New System.Drawing.Point(450, 340)
        Me.btnFILE.Name = "btnFILE"
        Me.btnFILE.Size = New System.Drawing.Size(120, 30)
        Me.btnFILE.TabIndex = 20
        Me.btnFILE.Text = "ファイル情報設定"
        '
        'num_TOUT_CNT
        '
        Me.num_TOUT_CNT.DecimalPlace = 0
        Me.num_TOUT_CNT.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_TOUT_CNT.FormatText = "0#"
        Me.num_TOUT_CNT.HighlightText = True
        Me.num_TOUT_CNT.Location = New System.Drawing.Point(128, 32)
        Me.num_TOUT_CNT.MaxLength = 2
        Me.num_TOUT_CNT.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
        Me.num_TOUT_CNT.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_TOUT_CNT.Name = "num_TOUT_CNT"
        Me.num_TOUT_CNT.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.num_TOUT_CNT.Size = New System.Drawing.Size(24, 20)
        Me.num_TOUT_CNT.TabIndex = 2
        Me.num_TOUT_CNT.Text = "01"
        Me.num_TOUT_CNT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_TOUT_CNT.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'grp_CONNECT
        '
        Me.grp_CONNECT.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdo_PASOKON, Me.rdo_HOST})
        Me.grp_CONNECT.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grp_CONNECT.Location = New System.Drawing.Point(128, 200)
        Me.grp_CONNECT.Name = "grp_CONNECT"
        Me.grp_CONNECT.Size = New System.Drawing.Size(160, 45)
        Me.grp_CONNECT.TabIndex = 7
        Me.grp_CONNECT.TabStop = False
        '
        'rdo_PASOKON
        '
        Me.rdo_PASOKON.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo_PASOKON.Location = New System.Drawing.Point(8, 26)
        Me.rdo_PASOKON.Name = "rdo_PASOKON"
        Me.rdo_PASOKON.Size = New System.Drawing.Size(150, 16)
        Me.rdo_PASOKON.TabIndex = 1
        Me.rdo_PASOKON.Text = "パソコン手順(デフォルト)"
        '
        'rdo_HOST
        '
        Me.rdo_HOST.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo_HOST.Location = New System.Drawing.Point(8, 8)
        Me.rdo_HOST.Name = "rdo_HOST"
        Me.rdo_HOST.Size = New System.Drawing.Size(150, 16)
        Me.rdo_HOST.TabIndex = 0
        Me.rdo_HOST.Text = "ホスト間手順"
        '
        'grp_CHK_HOST_NAME
        '
        Me.grp_CHK_HOST_NAME.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdo_USED, Me.rdo_NOT_USED})
        Me.grp_CHK_HOST_NAME.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grp_CHK_HOST_NAME.Location = New System.Drawing.Point(440, 176)
        Me.grp_CHK_HOST_NAME.Name = "grp_CHK_HOST_NAME"
        Me.grp_CHK_HOST_NAME.Size = New System.Drawing.Size(180, 45)
        Me.grp_CHK_HOST_NAME.TabIndex = 13
        Me.grp_CHK_HOST_NAME.TabStop = False
        '
        'rdo_USED
        '
        Me.rdo_USED.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo_USED.Location = New System.Drawing.Point(8, 26)
        Me.rdo_USED.Name = "rdo_USED"
        Me.rdo_USED.Size = New System.Drawing.Size(150, 16)
        Me.rdo_USED.TabIndex = 1
        Me.rdo_USED.Text = "使用する"
        '
        'rdo_NOT_USED
        '
        Me.rdo_NOT_USED.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo_NOT_USED.Location = New System.Drawing.Point(8, 8)
        Me.rdo_NOT_USED.Name = "rdo_NOT_USED"
        Me.rdo_NOT_USED.Size = New System.Drawing.Size(150, 16)
        Me.rdo_NOT_USED.TabIndex = 0
        Me.rdo_NOT_USED.Text = "使用しない(デフォルト)"
        '
        'grp_PULSEDIAL
        '
        Me.grp_PULSEDIAL.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdo_PALS, Me.rdo_TOON})
        Me.grp_PULSEDIAL.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grp_PULSEDIAL.Location = New System.Drawing.Point(440, 48)
        Me.grp_PULSEDIAL.Name = "grp_PULSEDIAL"
        Me.grp_PULSEDIAL.Size = New System.Drawing.Size(180, 45)
        Me.grp_PULSEDIAL.TabIndex = 9
        Me.grp_PULSEDIAL.TabStop = False
        '
        'rdo_PALS
        '
        Me.rdo_PALS.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo_PALS.Location = New System.Drawing.Point(8, 26)
        Me.rdo_PALS.Name = "rdo_PALS"
        Me.rdo_PALS.Size = New System.Drawing.Size(150, 16)
        Me.rdo_PALS.TabIndex = 1
        Me.rdo_PALS.Text = "パルス"
        '
        'rdo_TOON
        '
        Me.rdo_TOON.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo_TOON.Location = New System.Drawing.Point(8, 8)
        Me.rdo_TOON.Name = "rdo_TOON"
        Me.rdo_TOON.Size = New System.Drawing.Size(150, 16)
        Me.rdo_TOON.TabIndex = 0
        Me.rdo_TOON.Text = "トーン(デフォルト)"
        '
        'grp_PASS_CODE
        '
        Me.grp_PASS_CODE.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdo_EBCDIC, Me.rdo_JIS})
        Me.grp_PASS_CODE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grp_PASS_CODE.Location = New System.Drawing.Point(128, 56)
        Me.grp_PASS_CODE.Name = "grp_PASS_CODE"
        Me.grp_PASS_CODE.Size = New System.Drawing.Size(152, 45)
        Me.grp_PASS_CODE.TabIndex = 3
        Me.grp_PASS_CODE.TabStop = False
        '
        'rdo_EBCDIC
        '
        Me.rdo_EBCDIC.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo_EBCDIC.Location = New System.Drawing.Point(8, 26)
        Me.rdo_EBCDIC.Name = "rdo_EBCDIC"
        Me.rdo_EBCDIC.Size = New System.Drawing.Size(120, 16)
        Me.rdo_EBCDIC.TabIndex = 1
        Me.rdo_EBCDIC.Text = "ＥＢＣＤＩＣ接続"
        '
        'rdo_JIS
        '
        Me.rdo_JIS.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo_JIS.Location = New System.Drawing.Point(8, 8)
        Me.rdo_JIS.Name = "rdo_JIS"
        Me.rdo_JIS.Size = New System.Drawing.Size(120, 16)
        Me.rdo_JIS.TabIndex = 0
        Me.rdo_JIS.Text = "ＪＩＳ　接続"
        '
        'lbl_LINE_TYPE
        '
        Me.lbl_LINE_TYPE.BackColor = System.Drawing.Color.Beige
        Me.lbl_LINE_TYPE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_LINE_TYPE.Location = New System.Drawing.Point(320, 5)
        Me.lbl_LINE_TYPE.Name = "lbl_LINE_TYPE"
        Me.lbl_LINE_TYPE.Size = New System.Drawing.Size(120, 20)
        Me.lbl_LINE_TYPE.TabIndex = 63
        Me.lbl_LINE_TYPE.Text = "通信回線"
        '
        'grp_LINE_TYPE
        '
        Me.grp_LINE_TYPE.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdo_LAN, Me.rdo_DAIAL})
        Me.grp_LINE_TYPE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grp_LINE_TYPE.Location = New System.Drawing.Point(440, 1)
        Me.grp_LINE_TYPE.Name = "grp_LINE_TYPE"
        Me.grp_LINE_TYPE.Size = New System.Drawing.Size(180, 45)
        Me.grp_LINE_TYPE.TabIndex = 8
        Me.grp_LINE_TYPE.TabStop = False
        '
        'rdo_LAN
        '
        Me.rdo_LAN.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo_LAN.Location = New System.Drawing.Point(8, 26)
        Me.rdo_LAN.Name = "rdo_LAN"
        Me.rdo_LAN.Size = New System.Drawing.Size(170, 16)
        Me.rdo_LAN.TabIndex = 1
        Me.rdo_LAN.Text = "契約者回線(LAN/WAN）"
        '
        'rdo_DAIAL
        '
        Me.rdo_DAIAL.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdo_DAIAL.Location = New System.Drawing.Point(8, 8)
        Me.rdo_DAIAL.Name = "rdo_DAIAL"
        Me.rdo_DAIAL.Size = New System.Drawing.Size(170, 16)
        Me.rdo_DAIAL.TabIndex = 0
        Me.rdo_DAIAL.Text = "契約者回線(ダイヤルアップ)"
        '
        'txt_HOST_NAME
        '
        Me.txt_HOST_NAME.AllowLower = False
        Me.txt_HOST_NAME.AllowNumber = False
        Me.txt_HOST_NAME.AllowUpper = False
        Me.txt_HOST_NAME.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_HOST_NAME.HankakuOnly = False
        Me.txt_HOST_NAME.HighlightText = True
        Me.txt_HOST_NAME.Location = New System.Drawing.Point(440, 232)
        Me.txt_HOST_NAME.MaxLength = 30
        Me.txt_HOST_NAME.Name = "txt_HOST_NAME"
        Me.txt_HOST_NAME.Size = New System.Drawing.Size(180, 20)
        Me.txt_HOST_NAME.TabIndex = 14
        Me.txt_HOST_NAME.Text = "あああああああああああああああ"
        Me.txt_HOST_NAME.ZenkakuOnly = False
        '
        'txt_NINSHO_PAS
        '
        Me.txt_NINSHO_PAS.AllowLower = False
        Me.txt_NINSHO_PAS.AllowNumber = False
        Me.txt_NINSHO_PAS.AllowUpper = False
        Me.txt_NINSHO_PAS.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_NINSHO_PAS.HankakuOnly = False
        Me.txt_NINSHO_PAS.HighlightText = True
        Me.txt_NINSHO_PAS.Location = New System.Drawing.Point(440, 152)
        Me.txt_NINSHO_PAS.MaxLength = 10
        Me.txt_NINSHO_PAS.Name = "txt_NINSHO_PAS"
        Me.txt_NINSHO_PAS.Size = New System.Drawing.Size(72, 20)
        Me.txt_NINSHO_PAS.TabIndex = 12
        Me.txt_NINSHO_PAS.Text = "あああああ"
        Me.txt_NINSHO_PAS.ZenkakuOnly = False
        '
        'txt_NINSHO
        '
        Me.txt_NINSHO.AllowLower = False
        Me.txt_NINSHO.AllowNumber = False
        Me.txt_NINSHO.AllowUpper = False
        Me.txt_NINSHO.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_NINSHO.HankakuOnly = False
        Me.txt_NINSHO.HighlightText = True
        Me.txt_NINSHO.Location = New System.Drawing.Point(440, 128)
        Me.txt_NINSHO.MaxLength = 30
        Me.txt_NINSHO.Name = "txt_NINSHO"
        Me.txt_NINSHO.Size = New System.Drawing.Size(180, 20)
        Me.txt_NINSHO.TabIndex = 11
        Me.txt_NINSHO.Text = "あああああああああああああああ"
        Me.txt_NINSHO.ZenkakuOnly = False
        '
        'lblDot3
        '
        Me.lblDot3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDot3.Location = New System.Drawing.Point(552, 264)
        Me.lblDot3.Name = "lblDot3"
        Me.lblDot3.Size = New System.Drawing.Size(8, 16)
        Me.lblDot3.TabIndex = 56
        Me.lblDot3.Text = "."
        '
        'lblDot2
        '
        Me.lblDot2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDot2.Location = New System.Drawing.Point(512, 264)
        Me.lblDot2.Name = "lblDot2"
        Me.lblDot2.Size = New System.Drawing.Size(5, 16)
        Me.lblDot2.TabIndex = 55
        Me.lblDot2.Text = "."
        '
        'lblDot1
        '
        Me.lblDot1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDot1.Location = New System.Drawing.Point(472, 264)
        Me.lblDot1.Name = "lblDot1"
        Me.lblDot1.Size = New System.Drawing.Size(5, 16)
        Me.lblDot1.TabIndex = 54
        Me.lblDot1.Text = "."
        '
        'num_IP4
        '
        Me.num_IP4.DecimalPlace = 0
        Me.num_IP4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_IP4.FormatText = Nothing
        Me.num_IP4.HighlightText = True
        Me.num_IP4.Location = New System.Drawing.Point(560, 256)
        Me.num_IP4.MaxLength = 3
        Me.num_IP4.MaxValue = New Decimal(New Integer() {255, 0, 0, 0})
        Me.num_IP4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_IP4.Name = "num_IP4"
        Me.num_IP4.Size = New System.Drawing.Size(30, 20)
        Me.num_IP4.TabIndex = 18
        Me.num_IP4.Text = "0"
        Me.num_IP4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_IP4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'num_IP3
        '
        Me.num_IP3.DecimalPlace = 0
        Me.num_IP3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_IP3.FormatText = Nothing
        Me.num_IP3.HighlightText = True
        Me.num_IP3.Location = New System.Drawing.Point(520, 256)
        Me.num_IP3.MaxLength = 3
        Me.num_IP3.MaxValue = New Decimal(New Integer() {255, 0, 0, 0})
        Me.num_IP3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_IP3.Name = "num_IP3"
        Me.num_IP3.Size = New System.Drawing.Size(30, 20)
        Me.num_IP3.TabIndex = 17
        Me.num_IP3.Text = "0"
        Me.num_IP3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_IP3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'num_IP2
        '
        Me.num_IP2.DecimalPlace = 0
        Me.num_IP2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_IP2.FormatText = Nothing
        Me.num_IP2.HighlightText = True
        Me.num_IP2.Location = New System.Drawing.Point(480, 256)
        Me.num_IP2.MaxLength = 3
        Me.num_IP2.MaxValue = New Decimal(New Integer() {255, 0, 0, 0})
        Me.num_IP2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_IP2.Name = "num_IP2"
        Me.num_IP2.Size = New System.Drawing.Size(32, 20)
        Me.num_IP2.TabIndex = 16
        Me.num_IP2.Text = "0"
        Me.num_IP2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_IP2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'num_IP1
        '
        Me.num_IP1.DecimalPlace = 0
        Me.num_IP1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.num_IP1.FormatText = Nothing
        Me.num_IP1.HighlightText = True
        Me.num_IP1.Location = New System.Drawing.Point(440, 256)
        Me.num_IP1.MaxLength = 3
        Me.num_IP1.MaxValue = New Decimal(New Integer() {255, 0, 0, 0})
        Me.num_IP1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.num_IP1.Name = "num_IP1"
        Me.num_IP1.Size = New System.Drawing.Size(30, 20)
        Me.num_IP1.TabIndex = 15
        Me.num_IP1.Text = "0"
        Me.num_IP1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_IP1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txt_PPP_NAME
        '
        Me.txt_PPP_NAME.AllowLower = False
        Me.txt_PPP_NAME.AllowNumber = False
        Me.txt_PPP_NAME.AllowUpper = False
        Me.txt_PPP_NAME.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_PPP_NAME.HankakuOnly = False
        Me.txt_PPP_NAME.HighlightText = True
        Me.txt_PPP_NAME.Location = New System.Drawing.Point(440, 104)
        Me.txt_PPP_NAME.MaxLength = 20
        Me.txt_PPP_NAME.Name = "txt_PPP_NAME"
        Me.txt_PPP_NAME.Size = New System.Drawing.Size(128, 20)
        Me.txt_PPP_NAME.TabIndex = 10
        Me.txt_PPP_NAME.Text = ""
        Me.txt_PPP_NAME.ZenkakuOnly = False
        '
        'lbl_PULSEDIAL
        '
        Me.lbl_PULSEDIAL.BackColor = System.Drawing.Color.Beige
        Me.lbl_PULSEDIAL.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_PULSEDIAL.Location = New System.Drawing.Point(320, 48)
        Me.lbl_PULSEDIAL.Name = "lbl_PULSEDIAL"
        Me.lbl_PULSEDIAL.Size = New System.Drawing.Size(104, 20)
        Me.lbl_PULSEDIAL.TabIndex = 47
        Me.lbl_PULSEDIAL.Text = "ダイヤルタイプ"
        '
        'lbl_HOST_NAME
        '
        Me.lbl_HOST_NAME.BackColor = System.Drawing.Color.Beige
        Me.lbl_HOST_NAME.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_HOST_NAME.Location = New System.Drawing.Point(320, 232)
        Me.lbl_HOST_NAME.Name = "lbl_HOST_NAME"
        Me.lbl_HOST_NAME.Size = New System.Drawing.Size(130, 20)
        Me.lbl_HOST_NAME.TabIndex = 46
        Me.lbl_HOST_NAME.Text = "ホスト名"
        '
        'lbl_CHK_HOST_NAME
        '
        Me.lbl_CHK_HOST_NAME.BackColor = System.Drawing.Color.Beige
        Me.lbl_CHK_HOST_NAME.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_CHK_HOST_NAME.Location = New System.Drawing.Point(320, 184)
        Me.lbl_CHK_HOST_NAME.Name = "lbl_CHK_HOST_NAME"
        Me.lbl_CHK_HOST_NAME.Size = New System.Drawing.Size(107, 20)
        Me.lbl_CHK_HOST_NAME.TabIndex = 45
        Me.lbl_CHK_HOST_NAME.Text = "接続先ホスト指定"
        '
        'lbl_NINSHO_PAS
        '
        Me.lbl_NINSHO_PAS.BackColor = System.Drawing.Color.Beige
        Me.lbl_NINSHO_PAS.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_NINSHO_PAS.Location = New System.Drawing.Point(320, 152)
        Me.lbl_NINSHO_PAS.Name = "lbl_NINSHO_PAS"
        Me.lbl_NINSHO_PAS.Size = New System.Drawing.Size(130, 20)
        Me.lbl_NINSHO_PAS.TabIndex = 44
        Me.lbl_NINSHO_PAS.Text = "認証パスワード"
        '
        'lbl_NINSHO
        '
        Me.lbl_NINSHO.BackColor = System.Drawing.Color.Beige
        Me.lbl_NINSHO.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_NINSHO.Location = New System.Drawing.Point(320, 128)
        Me.lbl_NINSHO.Name = "lbl_NINSHO"
        Me.lbl_NINSHO.Size = New System.Drawing.Size(130, 20)
        Me.lbl_NINSHO.TabIndex = 43
        Me.lbl_NINSHO.Text = "認証ユーザ名"
        '
        'lbl_IP_ADRS
        '
        Me.lbl_IP_ADRS.BackColor = System.Drawing.Color.Beige
        Me.lbl_IP_ADRS.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_IP_ADRS.Location = New System.Drawing.Point(320, 256)
        Me.lbl_IP_ADRS.Name = "lbl_IP_ADRS"
        Me.lbl_IP_ADRS.Size = New System.Drawing.Size(130, 20)
        Me.lbl_IP_ADRS.TabIndex = 42
        Me.lbl_IP_ADRS.Text = "ホストIPアドレス"
        '
        'lbl_PPP_NAME
        '
        Me.lbl_PPP_NAME.BackColor = System.Drawing.Color.Beige
        Me.lbl_PPP_NAME.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_PPP_NAME.Location = New System.Drawing.Point(320, 104)
        Me.lbl_PPP_NAME.Name = "lbl_PPP_NAME"
        Me.lbl_PPP_NAME.Size = New System.Drawing.Size(130, 20)
        Me.lbl_PPP_NAME.TabIndex = 41
        Me.lbl_PPP_NAME.Text = "ダイヤルアップ名"
        '
        'lbl_TOUT_CNT
        '
        Me.lbl_TOUT_CNT.BackColor = System.Drawing.Color.Beige
        Me.lbl_TOUT_CNT.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_TOUT_CNT.Location = New System.Drawing.Point(0, 32)
        Me.lbl_TOUT_CNT.Name = "lbl_TOUT_CNT"
        Me.lbl_TOUT_CNT.Size = New System.Drawing.Size(112, 20)
        Me.lbl_TOUT_CNT.TabIndex = 40
        Me.lbl_TOUT_CNT.Text = "無通信タイマ値"
        '
        'lbl_CONNECT
        '
        Me.lbl_CONNECT.BackColor = System.Drawing.Color.Beige
        Me.lbl_CONNECT.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_CONNECT.Location = New System.Drawing.Point(0, 208)
        Me.lbl_CONNECT.Name = "lbl_CONNECT"
        Me.lbl_CONNECT.Size = New System.Drawing.Size(96, 20)
        Me.lbl_CONNECT.TabIndex = 38
        Me.lbl_CONNECT.Text = "接続形態"
        '
        'txt_ZG_PASS
        '
        Me.txt_ZG_PASS.AllowLower = False
        Me.txt_ZG_PASS.AllowNumber = False
        Me.txt_ZG_PASS.AllowUpper = False
        Me.txt_ZG_PASS.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_ZG_PASS.HankakuOnly = False
        Me.txt_ZG_PASS.HighlightText = True
        Me.txt_ZG_PASS.Location = New System.Drawing.Point(128, 176)
        Me.txt_ZG_PASS.MaxLength = 6
        Me.txt_ZG_PASS.Name = "txt_ZG_PASS"
        Me.txt_ZG_PASS.Size = New System.Drawing.Size(72, 20)
        Me.txt_ZG_PASS.TabIndex = 6
        Me.txt_ZG_PASS.Text = ""
        Me.txt_ZG_PASS.ZenkakuOnly = False
        '
        'lbl_ZG_PASS
        '
        Me.lbl_ZG_PASS.BackColor = System.Drawing.Color.Beige
        Me.lbl_ZG_PASS.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_ZG_PASS.Location = New System.Drawing.Point(0, 176)
        Me.lbl_ZG_PASS.Name = "lbl_ZG_PASS"
        Me.lbl_ZG_PASS.Size = New System.Drawing.Size(112, 20)
        Me.lbl_ZG_PASS.TabIndex = 36
        Me.lbl_ZG_PASS.Text = "全銀パスワード"
        '
        'lbl_PASS_CODE
        '
        Me.lbl_PASS_CODE.BackColor = System.Drawing.Color.Beige
        Me.lbl_PASS_CODE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_PASS_CODE.Location = New System.Drawing.Point(0, 64)
        Me.lbl_PASS_CODE.Name = "lbl_PASS_CODE"
        Me.lbl_PASS_CODE.Size = New System.Drawing.Size(104, 20)
        Me.lbl_PASS_CODE.TabIndex = 34
        Me.lbl_PASS_CODE.Text = "接続コード体系"
        '
        'lbl_MY_ID
        '
        Me.lbl_MY_ID.BackColor = System.Drawing.Color.Beige
        Me.lbl_MY_ID.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_MY_ID.Location = New System.Drawing.Point(0, 144)
        Me.lbl_MY_ID.Name = "lbl_MY_ID"
        Me.lbl_MY_ID.Size = New System.Drawing.Size(130, 20)
        Me.lbl_MY_ID.TabIndex = 31
        Me.lbl_MY_ID.Text = "当方センター確認コード"
        '
        'lbl_YOUR_ID
        '
        Me.lbl_YOUR_ID.BackColor = System.Drawing.Color.Beige
        Me.lbl_YOUR_ID.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_YOUR_ID.Location = New System.Drawing.Point(0, 112)
        Me.lbl_YOUR_ID.Name = "lbl_YOUR_ID"
        Me.lbl_YOUR_ID.Size = New System.Drawing.Size(130, 20)
        Me.lbl_YOUR_ID.TabIndex = 30
        Me.lbl_YOUR_ID.Text = "相手センター確認コード"
        '
        'lnk_APP_PATH
        '
        Me.lnk_APP_PATH.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnk_APP_PATH.Location = New System.Drawing.Point(280, 5)
        Me.lnk_APP_PATH.Name = "lnk_APP_PATH"
        Me.lnk_APP_PATH.Size = New System.Drawing.Size(32, 16)
        Me.lnk_APP_PATH.TabIndex = 27
        Me.lnk_APP_PATH.TabStop = True
        Me.lnk_APP_PATH.Text = "参照"
        '
        'txt_APP_PATH
        '
        Me.txt_APP_PATH.AllowLower = False
        Me.txt_APP_PATH.AllowNumber = False
        Me.txt_APP_PATH.AllowUpper = False
        Me.txt_APP_PATH.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_APP_PATH.HankakuOnly = False
        Me.txt_APP_PATH.HighlightText = True
        Me.txt_APP_PATH.Location = New System.Drawing.Point(128, 5)
        Me.txt_APP_PATH.MaxLength = 30
        Me.txt_APP_PATH.Name = "txt_APP_PATH"
        Me.txt_APP_PATH.Size = New System.Drawing.Size(150, 20)
        Me.txt_APP_PATH.TabIndex = 1
        Me.txt_APP_PATH.Text = ""
        Me.txt_APP_PATH.ZenkakuOnly = False
        '
        'lbl_APP_PATH
        '
        Me.lbl_APP_PATH.BackColor = System.Drawing.Color.Beige
        Me.lbl_APP_PATH.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_APP_PATH.Location = New System.Drawing.Point(0, 5)
        Me.lbl_APP_PATH.Name = "lbl_APP_PATH"
        Me.lbl_APP_PATH.Size = New System.Drawing.Size(100, 20)
        Me.lbl_APP_PATH.TabIndex = 25
        Me.lbl_APP_PATH.Text = "アプリ格納パス"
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
        Me.tbbExit.Tag = "画面の内容をリセットします"
        Me.tbbExit.Text = "閉じる"
        '
        'ClsITF013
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
        Me.Name = "ClsITF013"
        Me.ShowInTaskbar = False
        Me.Text = "ClsITF013"
        Me.ctlPanel.ResumeLayout(False)
        Me.grp_CONNECT.ResumeLayout(False)
        Me.grp_CHK_HOST_NAME.ResumeLayout(False)
        Me.grp_PULSEDIAL.ResumeLayout(False)
        Me.grp_PASS_CODE.ResumeLayout(False)
        Me.grp_LINE_TYPE.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
