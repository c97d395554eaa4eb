Partial Class ClsITF012
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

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

    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents tbbReset As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents lnk_APP_PATH As System.Windows.Forms.LinkLabel
    Friend WithEvents txt_APP_PATH As ITYP.ClsITY011
    Friend WithEvents lbl_APP_PATH As System.Windows.Forms.Label
    Friend WithEvents grp_RCV As System.Windows.Forms.GroupBox
    Friend WithEvents lbl_CENTERCODE_RCV As System.Windows.Forms.Label
    Friend WithEvents txt_CENTERCODE_RCV As ITYP.ClsITY011
    Friend WithEvents txt_CUSTOMERCODE_RCV As ITYP.ClsITY011
    Friend WithEvents lbl_CUSTOMERCODE_RCV As System.Windows.Forms.Label
    Friend WithEvents txt_PASSWORD_RCV As ITYP.ClsITY011
    Friend WithEvents lbl_PASSWORD_RCV As System.Windows.Forms.Label
    Friend WithEvents grp_SND As System.Windows.Forms.GroupBox
    Friend WithEvents txt_PASSWORD_SND As ITYP.ClsITY011
    Friend WithEvents lbl_PASSWORD_SND As System.Windows.Forms.Label
    Friend WithEvents txt_CUSTOMERCODE_SND As ITYP.ClsITY011
    Friend WithEvents lbl_CUSTOMERCODE_SND As System.Windows.Forms.Label
    Friend WithEvents txt_CENTERCODE_SND As ITYP.ClsITY011
    Friend WithEvents lbl_CENTERCODE_SND As System.Windows.Forms.Label
    Friend WithEvents grp_DAL_KBN As System.Windows.Forms.GroupBox
    Friend WithEvents rdo_DAL0 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_DAL1 As System.Windows.Forms.RadioButton
    Friend WithEvents grp_CON_DEV As System.Windows.Forms.GroupBox
    Friend WithEvents rdo_CON2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_CON1 As System.Windows.Forms.RadioButton
    Friend WithEvents grp_AUTO_DIAL As System.Windows.Forms.GroupBox
    Friend WithEvents grp_LINE_TYPE As System.Windows.Forms.GroupBox
    Friend WithEvents rdo_LINE1 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_LINE0 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_LINE3 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_LINE2 As System.Windows.Forms.RadioButton
    Friend WithEvents grp_COM_NO As System.Windows.Forms.GroupBox
    Friend WithEvents rdo_COM4 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_COM3 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_COM2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_COM1 As System.Windows.Forms.RadioButton
    Friend WithEvents grp_LINESPEED As System.Windows.Forms.GroupBox
    Friend WithEvents grp_PORT_NO As System.Windows.Forms.GroupBox
    Friend WithEvents rdo_PORT2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_PORT1 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_LINESPEED_3 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_LINESPEED_2 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_LINESPEED_0 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_AUTO_1 As System.Windows.Forms.RadioButton
    Friend WithEvents rdo_AUTO_0 As System.Windows.Forms.RadioButton
    Friend WithEvents btnFILE As System.Windows.Forms.Button
    Friend WithEvents rdo_LINESPEED_6 As System.Windows.Forms.RadioButton
    Friend WithEvents num_LOCAL_NO As ITYP.ClsITY012
    Friend WithEvents lbl_LOCAL_NO2 As System.Windows.Forms.Label
    Friend WithEvents lbl_LOCAL_NO1 As System.Windows.Forms.Label
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
#End Region

    '-- Windows フォーム デザイナが必要とするメソッドです。
    'このメソッドの内容は、コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITF012))
        Me.ctlToolBar = New System.Windows.Forms.ToolBar()
        Me.tbbReset = New System.Windows.Forms.ToolBarButton()
        Me.tbbSave = New System.Windows.Forms.ToolBarButton()
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlPanel = New System.Windows.Forms.Panel()
        Me.num_LOCAL_NO = New ITYP.ClsITY012()
        Me.lbl_LOCAL_NO2 = New System.Windows.Forms.Label()
        Me.lbl_LOCAL_NO1 = New System.Windows.Forms.Label()
        Me.btnFILE = New System.Windows.Forms.Button()
        Me.grp_PORT_NO = New System.Windows.Forms.GroupBox()
        Me.rdo_PORT2 = New System.Windows.Forms.RadioButton()
        Me.rdo_PORT1 = New System.Windows.Forms.RadioButton()
        Me.grp_LINESPEED = New System.Windows.Forms.GroupBox()
        Me.rdo_LINESPEED_6 = New System.Windows.Forms.RadioButton()
        Me.rdo_LINESPEED_3 = New System.Windows.Forms.RadioButton()
        Me.rdo_LINESPEED_2 = New System.Windows.Forms.RadioButton()
        Me.rdo_LINESPEED_0 = New System.Windows.Forms.RadioButton()
        Me.grp_COM_NO = New System.Windows.Forms.GroupBox()
        Me.rdo_COM4 = New System.Windows.Forms.RadioButton()
        Me.rdo_COM3 = New System.Windows.Forms.RadioButton()
        Me.rdo_COM2 = New System.Windows.Forms.RadioButton()
        Me.rdo_COM1 = New System.Windows.Forms.RadioButton()
        Me.grp_LINE_TYPE = New System.Windows.Forms.GroupBox()
        Me.rdo_LINE3 = New System.Windows.Forms.RadioButton()
        Me.rdo_LINE2 = New System.Windows.Forms.RadioButton()
        Me.rdo_LINE1 = New System.Windows.Forms.RadioButton()
        Me.rdo_LINE0 = New System.Windows.Forms.RadioButton()
        Me.grp_AUTO_DIAL = New System.Windows.Forms.GroupBox()
        Me.rdo_AUTO_1 = New System.Windows.Forms.RadioButton()
        Me.rdo_AUTO_0 = New System.Windows.Forms.RadioButton()
        Me.grp_CON_DEV = New System.Windows.Forms.GroupBox()
        Me.rdo_CON2 = New System.Windows.Forms.RadioButton()
        Me.rdo_CON1 = New System.Windows.Forms.RadioButton()
        Me.grp_DAL_KBN = New System.Windows.Forms.GroupBox()
        Me.rdo_DAL1 = New System.Windows.Forms.RadioButton()
        Me.rdo_DAL0 = New System.Windows.Forms.RadioButton()
        Me.grp_SND = New System.Windows.Forms.GroupBox()
        Me.txt_PASSWORD_SND = New ITYP.ClsITY011()
        Me.lbl_PASSWORD_SND = New System.Windows.Forms.Label()
        Me.txt_CUSTOMERCODE_SND = New ITYP.ClsITY011()
        Me.lbl_CUSTOMERCODE_SND = New System.Windows.Forms.Label()
        Me.txt_CENTERCODE_SND = New ITYP.ClsITY011()
        Me.lbl_CENTERCODE_SND = New System.Windows.Forms.Label()
        Me.grp_RCV = New System.Windows.Forms.GroupBox()
        Me.txt_PASSWORD_RCV = New ITYP.ClsITY011()
        Me.lbl_PASSWORD_RCV = New System.Windows.Forms.Label()
        Me.txt_CUSTOMERCODE_RCV = New ITYP.ClsITY011()
        Me.lbl_CUSTOMERCODE_RCV = New System.Windows.Forms.Label()
        Me.txt_CENTERCODE_RCV = New ITYP.ClsITY011()
        Me.lbl_CENTERCODE_RCV = New System.Windows.Forms.Label()
        Me.lnk_APP_PATH = New System.Windows.Forms.LinkLabel()
        Me.txt_APP_PATH = New ITYP.ClsITY011()
        Me.lbl_APP_PATH = New System.Windows.Forms.Label()
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar()
        Me.tbbExit = New System.Windows.Forms.ToolBarButton()
        Me.ctlPanel.SuspendLayout()
        Me.grp_PORT_NO.SuspendLayout()
        Me.grp_LINESPEED.SuspendLayout()
        Me.grp_COM_NO.SuspendLayout()
        Me.grp_LINE_TYPE.SuspendLayout()
        Me.grp_AUTO_DIAL.SuspendLayout()
        Me.grp_CON_DEV.SuspendLayout()
        Me.grp_DAL_KBN.SuspendLayout()
        Me.grp_SND.SuspendLayout()
        Me.grp_RCV.SuspendLayout()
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
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.num_LOCAL_NO, Me.lbl_LOCAL_NO2, Me.lbl_LOCAL_NO1, Me.btnFILE, Me.grp_PORT_NO, Me.grp_LINESPEED, Me.grp_COM_NO, Me.grp_LINE_TYPE, Me.grp_AUTO_DIAL, Me.grp_CON_DEV, Me.grp_DAL_KBN, Me.grp_SND, Me.grp_RCV, Me.lnk_APP_PATH, Me.txt_APP_PATH, Me.lbl_APP_PATH})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 54)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(632, 399)
        Me.ctlPanel.TabIndex = 1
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
        Me.num_LOCAL_NO.TabIndex = 18
        Me.num_LOCAL_NO.Text = "000"
        Me.num_LOCAL_NO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.num_LOCAL_NO.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lbl_LOCAL_NO2
        '
        Me.lbl_LOCAL_NO2.Location = New System.Drawing.Point(480, 288)
        Me.lbl_LOCAL_NO2.Name = "lbl_LOCAL_NO2"
        Me.lbl_LOCAL_NO2.Size = New System.Drawing.Size(136, 40)
        Me.lbl_LOCAL_NO2.TabIndex = 92
        Me.lbl_LOCAL_NO2.Text = "iTeran付属以外の送受信アプリを使用する場合のみ入力"
        '
        'lbl_LOCAL_NO1
        '
        Me.lbl_LOCAL_NO1.BackColor = System.Drawing.Color.Beige
        Me.lbl_LOCAL_NO1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_LOCAL_NO1.Location = New System.Drawing.Point(368, 288)
        Me.lbl_LOCAL_NO1.Name = "lbl_LOCAL_NO1"
        Me.lbl_LOCAL_NO1.Size = New System.Drawing.Size(112, 20)
        Me.lbl_LOCAL_NO1.TabIndex = 91
        Me.lbl_LOCAL_NO1.Text = "相手先番号"
        '
        'btnFILE
        '
        Me.btnFILE.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnFILE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFILE.ForeColor = System.Drawing.Color.Blue
        Me.btnFILE.Location = New System.Drawing.Point(450, 340)
        Me.btnFILE.Name = "btnFILE"
        Me.btnFILE.Size = New System.Drawing.Size(120, 30)
        Me.btnFILE.TabIndex = 19
        Me.btnFILE.Text = "ファイル情報設定"
        '
        'grp_PORT_NO
        '
        Me.grp_PORT_NO.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdo_PORT2, Me.rdo_PORT1})
        Me.grp_PORT_NO.Location = New System.Drawing.Point(368, 184)
        Me.grp_PORT_NO.Name = "grp_PORT_NO"
        Me.grp_PORT_NO.Size = New System.Drawing.Size(104, 35)
        Me.grp_PORT_NO.TabIndex = 16
        Me.grp_PORT_NO.TabStop = False
        Me.grp_PORT_NO.Text = "ポート番号"
        '
        'rdo_PORT2
        '
        Me.rdo_PORT2.Location = New System.Drawing.Point(56, 14)
        Me.rdo_PORT2.Name = "rdo_PORT2"
        Me.rdo_PORT2.Size = New System.Drawing.Size(40, 16)
        Me.rdo_PORT2.TabIndex = 1
        Me.rdo_PORT2.Text = "2"
        '
        'rdo_PORT1
        '
        Me.rdo_PORT1.Checked = True
        Me.rdo_PORT1.Location = New System.Drawing.Point(8, 14)
        Me.rdo_PORT1.Name = "rdo_PORT1"
        Me.rdo_PORT1.Size = New System.Drawing.Size(40, 16)
        Me.rdo_PORT1.TabIndex = 0
        Me.rdo_PORT1.TabStop = True
        Me.rdo_PORT1.Text = "1"
        '
        'grp_LINESPEED
        '
        Me.grp_LINESPEED.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdo_LINESPEED_6, Me.rdo_LINESPEED_3, Me.rdo_LINESPEED_2, Me.rdo_LINESPEED_0})
        Me.grp_LINESPEED.Location = New System.Drawing.Point(368, 224)
        Me.grp_LINESPEED.Name = "grp_LINESPEED"
        Me.grp_LINESPEED.Size = New System.Drawing.Size(200, 60)
        Me.grp_LINESPEED.TabIndex = 17
        Me.grp_LINESPEED.TabStop = False
        Me.grp_LINESPEED.Text = "ラインスピード"
        '
        'rdo_LINESPEED_6
        '
        Me.rdo_LINESPEED_6.Location = New System.Drawing.Point(15, 34)
        Me.rdo_LINESPEED_6.Name = "rdo_LINESPEED_6"
        Me.rdo_LINESPEED_6.Size = New System.Drawing.Size(56, 16)
        Me.rdo_LINESPEED_6.TabIndex = 3
        Me.rdo_LINESPEED_6.Text = "64K"
        '
        'rdo_LINESPEED_3
        '
        Me.rdo_LINESPEED_3.Location = New System.Drawing.Point(136, 14)
        Me.rdo_LINESPEED_3.Name = "rdo_LINESPEED_3"
        Me.rdo_LINESPEED_3.Size = New System.Drawing.Size(56, 16)
        Me.rdo_LINESPEED_3.TabIndex = 2
        Me.rdo_LINESPEED_3.Text = "19.2K"
        '
        'rdo_LINESPEED_2
        '
        Me.rdo_LINESPEED_2.Location = New System.Drawing.Point(72, 14)
        Me.rdo_LINESPEED_2.Name = "rdo_LINESPEED_2"
        Me.rdo_LINESPEED_2.Size = New System.Drawing.Size(48, 16)
        Me.rdo_LINESPEED_2.TabIndex = 1
        Me.rdo_LINESPEED_2.Text = "9600"
        '
        'rdo_LINESPEED_0
        '
        Me.rdo_LINESPEED_0.Checked = True
        Me.rdo_LINESPEED_0.Location = New System.Drawing.Point(15, 14)
        Me.rdo_LINESPEED_0.Name = "rdo_LINESPEED_0"
        Me.rdo_LINESPEED_0.Size = New System.Drawing.Size(60, 16)
        Me.rdo_LINESPEED_0.TabIndex = 0
        Me.rdo_LINESPEED_0.TabStop = True
        Me.rdo_LINESPEED_0.Text = "2400"
        '
        'grp_COM_NO
        '
        Me.grp_COM_NO.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdo_COM4, Me.rdo_COM3, Me.rdo_COM2, Me.rdo_COM1})
        Me.grp_COM_NO.Location = New System.Drawing.Point(21, 260)
        Me.grp_COM_NO.Name = "grp_COM_NO"
        Me.grp_COM_NO.Size = New System.Drawing.Size(330, 35)
        Me.grp_COM_NO.TabIndex = 11
        Me.grp_COM_NO.TabStop = False
        Me.grp_COM_NO.Text = "接続ポート"
        '
        'rdo_COM4
        '
        Me.rdo_COM4.Location = New System.Drawing.Point(256, 14)
        Me.rdo_COM4.Name = "rdo_COM4"
        Me.rdo_COM4.Size = New System.Drawing.Size(72, 16)
        Me.rdo_COM4.TabIndex = 3
        Me.rdo_COM4.Text = "COM4"
        '
        'rdo_COM3
        '
        Me.rdo_COM3.Location = New System.Drawing.Point(168, 14)
        Me.rdo_COM3.Name = "rdo_COM3"
        Me.rdo_COM3.Size = New System.Drawing.Size(60, 16)
        Me.rdo_COM3.TabIndex = 2
        Me.rdo_COM3.Text = "COM3"
        '
        'rdo_COM2
        '
        Me.rdo_COM2.Location = New System.Drawing.Point(88, 14)
        Me.rdo_COM2.Name = "rdo_COM2"
        Me.rdo_COM2.Size = New System.Drawing.Size(60, 16)
        Me.rdo_COM2.TabIndex = 1
        Me.rdo_COM2.Text = "COM2"
        '
        'rdo_COM1
        '
        Me.rdo_COM1.Checked = True
        Me.rdo_COM1.Location = New System.Drawing.Point(15, 14)
        Me.rdo_COM1.Name = "rdo_COM1"
        Me.rdo_COM1.Size = New System.Drawing.Size(60, 16)
        Me.rdo_COM1.TabIndex = 0
        Me.rdo_COM1.TabStop = True
        Me.rdo_COM1.Text = "COM1"
        '
        'grp_LINE_TYPE
        '
        Me.grp_LINE_TYPE.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdo_LINE3, Me.rdo_LINE2, Me.rdo_LINE1, Me.rdo_LINE0})
        Me.grp_LINE_TYPE.Location = New System.Drawing.Point(21, 310)
        Me.grp_LINE_TYPE.Name = "grp_LINE_TYPE"
        Me.grp_LINE_TYPE.Size = New System.Drawing.Size(330, 35)
        Me.grp_LINE_TYPE.TabIndex = 12
        Me.grp_LINE_TYPE.TabStop = False
        Me.grp_LINE_TYPE.Text = "回線種別"
        '
        'rdo_LINE3
        '
        Me.rdo_LINE3.Location = New System.Drawing.Point(256, 14)
        Me.rdo_LINE3.Name = "rdo_LINE3"
        Me.rdo_LINE3.Size = New System.Drawing.Size(72, 16)
        Me.rdo_LINE3.TabIndex = 3
        Me.rdo_LINE3.Text = "直結運転"
        '
        'rdo_LINE2
        '
        Me.rdo_LINE2.Location = New System.Drawing.Point(168, 14)
        Me.rdo_LINE2.Name = "rdo_LINE2"
        Me.rdo_LINE2.Size = New System.Drawing.Size(60, 16)
        Me.rdo_LINE2.TabIndex = 2
        Me.rdo_LINE2.Text = "専用線"
        '
        'rdo_LINE1
        '
        Me.rdo_LINE1.Location = New System.Drawing.Point(89, 14)
        Me.rdo_LINE1.Name = "rdo_LINE1"
        Me.rdo_LINE1.Size = New System.Drawing.Size(60, 16)
        Me.rdo_LINE1.TabIndex = 1
        Me.rdo_LINE1.Text = "INS"
        '
        'rdo_LINE0
        '
        Me.rdo_LINE0.Checked = True
        Me.rdo_LINE0.Location = New System.Drawing.Point(15, 14)
        Me.rdo_LINE0.Name = "rdo_LINE0"
        Me.rdo_LINE0.Size = New System.Drawing.Size(60, 16)
        Me.rdo_LINE0.TabIndex = 0
        Me.rdo_LINE0.TabStop = True
        Me.rdo_LINE0.Text = "公衆"
        '
        'grp_AUTO_DIAL
        '
        Me.grp_AUTO_DIAL.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdo_AUTO_1, Me.rdo_AUTO_0})
        Me.grp_AUTO_DIAL.Location = New System.Drawing.Point(368, 144)
        Me.grp_AUTO_DIAL.Name = "grp_AUTO_DIAL"
        Me.grp_AUTO_DIAL.Size = New System.Drawing.Size(200, 35)
        Me.grp_AUTO_DIAL.TabIndex = 15
        Me.grp_AUTO_DIAL.TabStop = False
        Me.grp_AUTO_DIAL.Text = "接続確認方式"
        '
        'rdo_AUTO_1
        '
        Me.rdo_AUTO_1.Location = New System.Drawing.Point(100, 14)
        Me.rdo_AUTO_1.Name = "rdo_AUTO_1"
        Me.rdo_AUTO_1.Size = New System.Drawing.Size(60, 16)
        Me.rdo_AUTO_1.TabIndex = 1
        Me.rdo_AUTO_1.Text = "持つ"
        '
        'rdo_AUTO_0
        '
        Me.rdo_AUTO_0.Checked = True
        Me.rdo_AUTO_0.Location = New System.Drawing.Point(15, 14)
        Me.rdo_AUTO_0.Name = "rdo_AUTO_0"
        Me.rdo_AUTO_0.Size = New System.Drawing.Size(65, 16)
        Me.rdo_AUTO_0.TabIndex = 0
        Me.rdo_AUTO_0.TabStop = True
        Me.rdo_AUTO_0.Text = "持たない"
        '
        'grp_CON_DEV
        '
        Me.grp_CON_DEV.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdo_CON2, Me.rdo_CON1})
        Me.grp_CON_DEV.Location = New System.Drawing.Point(368, 104)
        Me.grp_CON_DEV.Name = "grp_CON_DEV"
        Me.grp_CON_DEV.Size = New System.Drawing.Size(200, 35)
        Me.grp_CON_DEV.TabIndex = 14
        Me.grp_CON_DEV.TabStop = False
        Me.grp_CON_DEV.Text = "接続機器"
        '
        'rdo_CON2
        '
        Me.rdo_CON2.Location = New System.Drawing.Point(100, 14)
        Me.rdo_CON2.Name = "rdo_CON2"
        Me.rdo_CON2.Size = New System.Drawing.Size(60, 16)
        Me.rdo_CON2.TabIndex = 1
        Me.rdo_CON2.Text = "TA"
        '
        'rdo_CON1
        '
        Me.rdo_CON1.Checked = True
        Me.rdo_CON1.Location = New System.Drawing.Point(15, 14)
        Me.rdo_CON1.Name = "rdo_CON1"
        Me.rdo_CON1.Size = New System.Drawing.Size(60, 16)
        Me.rdo_CON1.TabIndex = 0
        Me.rdo_CON1.TabStop = True
        Me.rdo_CON1.Text = "モデム"
        '
        'grp_DAL_KBN
        '
        Me.grp_DAL_KBN.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdo_DAL1, Me.rdo_DAL0})
        Me.grp_DAL_KBN.Location = New System.Drawing.Point(368, 60)
        Me.grp_DAL_KBN.Name = "grp_DAL_KBN"
        Me.grp_DAL_KBN.Size = New System.Drawing.Size(200, 35)
        Me.grp_DAL_KBN.TabIndex = 13
        Me.grp_DAL_KBN.TabStop = False
        Me.grp_DAL_KBN.Text = "ダイヤル方式"
        '
        'rdo_DAL1
        '
        Me.rdo_DAL1.Location = New System.Drawing.Point(100, 14)
        Me.rdo_DAL1.Name = "rdo_DAL1"
        Me.rdo_DAL1.Size = New System.Drawing.Size(68, 16)
        Me.rdo_DAL1.TabIndex = 1
        Me.rdo_DAL1.Text = "ダイヤル"
        '
        'rdo_DAL0
        '
        Me.rdo_DAL0.Checked = True
        Me.rdo_DAL0.Location = New System.Drawing.Point(15, 14)
        Me.rdo_DAL0.Name = "rdo_DAL0"
        Me.rdo_DAL0.Size = New System.Drawing.Size(60, 16)
        Me.rdo_DAL0.TabIndex = 0
        Me.rdo_DAL0.TabStop = True
        Me.rdo_DAL0.Text = "プッシュ"
        '
        'grp_SND
        '
        Me.grp_SND.Controls.AddRange(New System.Windows.Forms.Control() {Me.txt_PASSWORD_SND, Me.lbl_PASSWORD_SND, Me.txt_CUSTOMERCODE_SND, Me.lbl_CUSTOMERCODE_SND, Me.txt_CENTERCODE_SND, Me.lbl_CENTERCODE_SND})
        Me.grp_SND.Location = New System.Drawing.Point(20, 160)
        Me.grp_SND.Name = "grp_SND"
        Me.grp_SND.Size = New System.Drawing.Size(330, 96)
        Me.grp_SND.TabIndex = 7
        Me.grp_SND.TabStop = False
        Me.grp_SND.Text = "送信情報"
        '
        'txt_PASSWORD_SND
        '
        Me.txt_PASSWORD_SND.AllowLower = False
        Me.txt_PASSWORD_SND.AllowNumber = False
        Me.txt_PASSWORD_SND.AllowUpper = False
        Me.txt_PASSWORD_SND.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_PASSWORD_SND.HankakuOnly = False
        Me.txt_PASSWORD_SND.HighlightText = True
        Me.txt_PASSWORD_SND.Location = New System.Drawing.Point(141, 64)
        Me.txt_PASSWORD_SND.MaxLength = 6
        Me.txt_PASSWORD_SND.Name = "txt_PASSWORD_SND"
        Me.txt_PASSWORD_SND.Size = New System.Drawing.Size(75, 20)
        Me.txt_PASSWORD_SND.TabIndex = 10
        Me.txt_PASSWORD_SND.Text = ""
        Me.txt_PASSWORD_SND.ZenkakuOnly = False
        '
        'lbl_PASSWORD_SND
        '
        Me.lbl_PASSWORD_SND.BackColor = System.Drawing.Color.Beige
        Me.lbl_PASSWORD_SND.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_PASSWORD_SND.Location = New System.Drawing.Point(16, 64)
        Me.lbl_PASSWORD_SND.Name = "lbl_PASSWORD_SND"
        Me.lbl_PASSWORD_SND.Size = New System.Drawing.Size(130, 20)
        Me.lbl_PASSWORD_SND.TabIndex = 37
        Me.lbl_PASSWORD_SND.Text = "送信識別子"
        '
        'txt_CUSTOMERCODE_SND
        '
        Me.txt_CUSTOMERCODE_SND.AllowLower = False
        Me.txt_CUSTOMERCODE_SND.AllowNumber = False
        Me.txt_CUSTOMERCODE_SND.AllowUpper = False
        Me.txt_CUSTOMERCODE_SND.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_CUSTOMERCODE_SND.HankakuOnly = False
        Me.txt_CUSTOMERCODE_SND.HighlightText = True
        Me.txt_CUSTOMERCODE_SND.Location = New System.Drawing.Point(141, 40)
        Me.txt_CUSTOMERCODE_SND.MaxLength = 8
        Me.txt_CUSTOMERCODE_SND.Name = "txt_CUSTOMERCODE_SND"
        Me.txt_CUSTOMERCODE_SND.Size = New System.Drawing.Size(91, 20)
        Me.txt_CUSTOMERCODE_SND.TabIndex = 9
        Me.txt_CUSTOMERCODE_SND.Text = ""
        Me.txt_CUSTOMERCODE_SND.ZenkakuOnly = False
        '
        'lbl_CUSTOMERCODE_SND
        '
        Me.lbl_CUSTOMERCODE_SND.BackColor = System.Drawing.Color.Beige
        Me.lbl_CUSTOMERCODE_SND.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_CUSTOMERCODE_SND.Location = New System.Drawing.Point(16, 40)
        Me.lbl_CUSTOMERCODE_SND.Name = "lbl_CUSTOMERCODE_SND"
        Me.lbl_CUSTOMERCODE_SND.Size = New System.Drawing.Size(130, 20)
        Me.lbl_CUSTOMERCODE_SND.TabIndex = 35
        Me.lbl_CUSTOMERCODE_SND.Text = "送信ステーションコード"
        '
        'txt_CENTERCODE_SND
        '
        Me.txt_CENTERCODE_SND.AllowLower = False
        Me.txt_CENTERCODE_SND.AllowNumber = False
        Me.txt_CENTERCODE_SND.AllowUpper = False
        Me.txt_CENTERCODE_SND.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_CENTERCODE_SND.HankakuOnly = False
        Me.txt_CENTERCODE_SND.HighlightText = True
        Me.txt_CENTERCODE_SND.Location = New System.Drawing.Point(141, 16)
        Me.txt_CENTERCODE_SND.MaxLength = 6
        Me.txt_CENTERCODE_SND.Name = "txt_CENTERCODE_SND"
        Me.txt_CENTERCODE_SND.Size = New System.Drawing.Size(75, 20)
        Me.txt_CENTERCODE_SND.TabIndex = 8
        Me.txt_CENTERCODE_SND.Text = ""
        Me.txt_CENTERCODE_SND.ZenkakuOnly = False
        '
        'lbl_CENTERCODE_SND
        '
        Me.lbl_CENTERCODE_SND.BackColor = System.Drawing.Color.Beige
        Me.lbl_CENTERCODE_SND.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_CENTERCODE_SND.Location = New System.Drawing.Point(16, 16)
        Me.lbl_CENTERCODE_SND.Name = "lbl_CENTERCODE_SND"
        Me.lbl_CENTERCODE_SND.Size = New System.Drawing.Size(130, 20)
        Me.lbl_CENTERCODE_SND.TabIndex = 33
        Me.lbl_CENTERCODE_SND.Text = "送信センターコード"
        '
        'grp_RCV
        '
        Me.grp_RCV.Controls.AddRange(New System.Windows.Forms.Control() {Me.txt_PASSWORD_RCV, Me.lbl_PASSWORD_RCV, Me.txt_CUSTOMERCODE_RCV, Me.lbl_CUSTOMERCODE_RCV, Me.txt_CENTERCODE_RCV, Me.lbl_CENTERCODE_RCV})
        Me.grp_RCV.Location = New System.Drawing.Point(20, 60)
        Me.grp_RCV.Name = "grp_RCV"
        Me.grp_RCV.Size = New System.Drawing.Size(330, 96)
        Me.grp_RCV.TabIndex = 3
        Me.grp_RCV.TabStop = False
        Me.grp_RCV.Text = "受信情報"
        '
        'txt_PASSWORD_RCV
        '
        Me.txt_PASSWORD_RCV.AllowLower = False
        Me.txt_PASSWORD_RCV.AllowNumber = False
        Me.txt_PASSWORD_RCV.AllowUpper = False
        Me.txt_PASSWORD_RCV.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_PASSWORD_RCV.HankakuOnly = False
        Me.txt_PASSWORD_RCV.HighlightText = True
        Me.txt_PASSWORD_RCV.Location = New System.Drawing.Point(141, 64)
        Me.txt_PASSWORD_RCV.MaxLength = 6
        Me.txt_PASSWORD_RCV.Name = "txt_PASSWORD_RCV"
        Me.txt_PASSWORD_RCV.Size = New System.Drawing.Size(75, 20)
        Me.txt_PASSWORD_RCV.TabIndex = 6
        Me.txt_PASSWORD_RCV.Text = ""
        Me.txt_PASSWORD_RCV.ZenkakuOnly = False
        '
        'lbl_PASSWORD_RCV
        '
        Me.lbl_PASSWORD_RCV.BackColor = System.Drawing.Color.Beige
        Me.lbl_PASSWORD_RCV.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_PASSWORD_RCV.Location = New System.Drawing.Point(16, 64)
        Me.lbl_PASSWORD_RCV.Name = "lbl_PASSWORD_RCV"
        Me.lbl_PASSWORD_RCV.Size = New System.Drawing.Size(130, 20)
        Me.lbl_PASSWORD_RCV.TabIndex = 37
        Me.lbl_PASSWORD_RCV.Text = "受信識別子"
        '
        'txt_CUSTOMERCODE_RCV
        '
        Me.txt_CUSTOMERCODE_RCV.AllowLower = False
        Me.txt_CUSTOMERCODE_RCV.AllowNumber = False
        Me.txt_CUSTOMERCODE_RCV.AllowUpper = False
        Me.txt_CUSTOMERCODE_RCV.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_CUSTOMERCODE_RCV.HankakuOnly = False
        Me.txt_CUSTOMERCODE_RCV.HighlightText = True
        Me.txt_CUSTOMERCODE_RCV.Location = New System.Drawing.Point(141, 40)
        Me.txt_CUSTOMERCODE_RCV.MaxLength = 8
        Me.txt_CUSTOMERCODE_RCV.Name = "txt_CUSTOMERCODE_RCV"
        Me.txt_CUSTOMERCODE_RCV.Size = New System.Drawing.Size(91, 20)
        Me.txt_CUSTOMERCODE_RCV.TabIndex = 5
        Me.txt_CUSTOMERCODE_RCV.Text = ""
        Me.txt_CUSTOMERCODE_RCV.ZenkakuOnly = False
        '
        'lbl_CUSTOMERCODE_RCV
        '
        Me.lbl_CUSTOMERCODE_RCV.BackColor = System.Drawing.Color.Beige
        Me.lbl_CUSTOMERCODE_RCV.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_CUSTOMERCODE_RCV.Location = New System.Drawing.Point(16, 40)
        Me.lbl_CUSTOMERCODE_RCV.Name = "lbl_CUSTOMERCODE_RCV"
        Me.lbl_CUSTOMERCODE_RCV.Size = New System.Drawing.Size(130, 20)
        Me.lbl_CUSTOMERCODE_RCV.TabIndex = 35
        Me.lbl_CUSTOMERCODE_RCV.Text = "受信ステーションコード"
        '
        'txt_CENTERCODE_RCV
        '
        Me.txt_CENTERCODE_RCV.AllowLower = False
        Me.txt_CENTERCODE_RCV.AllowNumber = False
        Me.txt_CENTERCODE_RCV.AllowUpper = False
        Me.txt_CENTERCODE_RCV.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt_CENTERCODE_RCV.HankakuOnly = False
        Me.txt_CENTERCODE_RCV.HighlightText = True
        Me.txt_CENTERCODE_RCV.Location = New System.Drawing.Point(141, 16)
        Me.txt_CENTERCODE_RCV.MaxLength = 6
        Me.txt_CENTERCODE_RCV.Name = "txt_CENTERCODE_RCV"
        Me.txt_CENTERCODE_RCV.Size = New System.Drawing.Size(75, 20)
        Me.txt_CENTERCODE_RCV.TabIndex = 4
        Me.txt_CENTERCODE_RCV.Text = ""
        Me.txt_CENTERCODE_RCV.ZenkakuOnly = False
        '
        'lbl_CENTERCODE_RCV
        '
        Me.lbl_CENTERCODE_RCV.BackColor = System.Drawing.Color.Beige
        Me.lbl_CENTERCODE_RCV.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_CENTERCODE_RCV.Location = New System.Drawing.Point(16, 16)
        Me.lbl_CENTERCODE_RCV.Name = "lbl_CENTERCODE_RCV"
        Me.lbl_CENTERCODE_RCV.Size = New System.Drawing.Size(130, 20)
        Me.lbl_CENTERCODE_RCV.TabIndex = 33
        Me.lbl_CENTERCODE_RCV.Text = "受信センターコード"
        '
        'lnk_APP_PATH
        '
        Me.lnk_APP_PATH.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnk_APP_PATH.Location = New System.Drawing.Point(270, 26)
        Me.lnk_APP_PATH.Name = "lnk_APP_PATH"
        Me.lnk_APP_PATH.Size = New System.Drawing.Size(32, 16)
        Me.lnk_APP_PATH.TabIndex = 2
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
        Me.txt_APP_PATH.Location = New System.Drawing.Point(125, 24)
        Me.txt_APP_PATH.MaxLength = 30
        Me.txt_APP_PATH.Name = "txt_APP_PATH"
        Me.txt_APP_PATH.Size = New System.Drawing.Size(144, 20)
        Me.txt_APP_PATH.TabIndex = 1
        Me.txt_APP_PATH.Text = ""
        Me.txt_APP_PATH.ZenkakuOnly = False
        '
        'lbl_APP_PATH
        '
        Me.lbl_APP_PATH.BackColor = System.Drawing.Color.Beige
        Me.lbl_APP_PATH.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl_APP_PATH.Location = New System.Drawing.Point(21, 24)
        Me.lbl_APP_PATH.Name = "lbl_APP_PATH"
        Me.lbl_APP_PATH.Size = New System.Drawing.Size(96, 20)
        Me.lbl_APP_PATH.TabIndex = 28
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
        Me.tbbExit.Tag = "画面を終了します"
        Me.tbbExit.Text = "閉じる"
        '
        'ClsITF012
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
        Me.Name = "ClsITF012"
        Me.ShowInTaskbar = False
        Me.Text = "ClsITF012"
        Me.ctlPanel.ResumeLayout(False)
        Me.grp_PORT_NO.ResumeLayout(False)
        Me.grp_LINESPEED.ResumeLayout(False)
        Me.grp_COM_NO.ResumeLayout(False)
        Me.grp_LINE_TYPE.ResumeLayout(False)
        Me.grp_AUTO_DIAL.ResumeLayout(False)
        Me.grp_CON_DEV.ResumeLayout(False)
        Me.grp_DAL_KBN.ResumeLayout(False)
        Me.grp_SND.ResumeLayout(False)
        Me.grp_RCV.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
