Partial Class ClsITF021
  Inherits ITZP.ClsITZ013

  'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub


  ''Windows フォーム デザイナで必要です。
  Private components As System.ComponentModel.IContainer

  Friend WithEvents cmdSubmit As System.Windows.Forms.Button
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents numDATA_TERM As ITYP.ClsITY012
  Friend WithEvents numLOG_TERM As ITYP.ClsITY012
  Friend WithEvents cmbLOG_TANI As System.Windows.Forms.ComboBox
  Friend WithEvents numGEN_YEAR As ITYP.ClsITY012
  Friend WithEvents Label6 As System.Windows.Forms.Label
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents ctlTab As System.Windows.Forms.TabControl
  Friend WithEvents ｃｔｌPanel_Unyou As System.Windows.Forms.Panel
  Friend WithEvents ｃｔｌPanel_Saiban As System.Windows.Forms.Panel
  Friend WithEvents ｃｔｌPanel_Mst As System.Windows.Forms.Panel
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents Label12 As System.Windows.Forms.Label
  Friend WithEvents Label13 As System.Windows.Forms.Label
  Friend WithEvents Label14 As System.Windows.Forms.Label
  Friend WithEvents lblDATA_TERM As System.Windows.Forms.Label
  Friend WithEvents lblLOG_TERM As System.Windows.Forms.Label
  Friend WithEvents lblGEN_YEAR As System.Windows.Forms.Label
  Friend WithEvents numNextDEN_NO As ITYP.ClsITY012
  Friend WithEvents numDEN_MAX As ITYP.ClsITY012
  Friend WithEvents numDEN_MIN As ITYP.ClsITY012
  Friend WithEvents lblFormat As System.Windows.Forms.Label
  Friend WithEvents lblNextDEN_NO As System.Windows.Forms.Label
  Friend WithEvents lblDEN_MAX As System.Windows.Forms.Label
  Friend WithEvents lblDEN_MIN As System.Windows.Forms.Label
  Friend WithEvents chkUpdate As System.Windows.Forms.CheckBox
  Friend WithEvents chkInsert As System.Windows.Forms.CheckBox
  Friend WithEvents ｃｔｌTPUnyou As System.Windows.Forms.TabPage
  Friend WithEvents ｃｔｌTPSaiban As System.Windows.Forms.TabPage
  Friend WithEvents ｃｔｌTPMst As System.Windows.Forms.TabPage
  Friend WithEvents txtDEN_FMT As ITYP.ClsITY011
  Friend WithEvents txtFmtDEN_MIN As System.Windows.Forms.TextBox
  Friend WithEvents txtFmtDEN_MAX As System.Windows.Forms.TextBox
  Friend WithEvents txtFmtDEN_NO As System.Windows.Forms.TextBox
  Friend WithEvents ctlTPScheduler As System.Windows.Forms.TabPage
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Friend WithEvents Label9 As System.Windows.Forms.Label
  Friend WithEvents chkStartup As System.Windows.Forms.CheckBox
  Friend WithEvents btnShell As System.Windows.Forms.Button
  Friend WithEvents lblInfo_DISP As System.Windows.Forms.Label
  Friend WithEvents cmbINFO_Disp As System.Windows.Forms.ComboBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  'NOTE: 以下のプロシージャは Windows フォーム デザイナで必要です。
  'Windows フォーム デザイナを使用して変更できます。
  'コード エディタを使って変更しないでください。
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITF021))
    Me.cmdSubmit = New System.Windows.Forms.Button
    Me.ctlTab = New System.Windows.Forms.TabControl
    Me.ｃｔｌTPUnyou = New System.Windows.Forms.TabPage
    Me.ｃｔｌPanel_Unyou = New System.Windows.Forms.Panel
    Me.Label4 = New System.Windows.Forms.Label
    Me.numDATA_TERM = New ITYP.ClsITY012
    Me.lblDATA_TERM = New System.Windows.Forms.Label
    Me.numLOG_TERM = New ITYP.ClsITY012
    Me.cmbLOG_TANI = New System.Windows.Forms.ComboBox
    Me.numGEN_YEAR = New ITYP.ClsITY012
    Me.Label6 = New System.Windows.Forms.Label
    Me.Label5 = New System.Windows.Forms.Label
    Me.lblLOG_TERM = New System.Windows.Forms.Label
    Me.lblGEN_YEAR = New System.Windows.Forms.Label
    Me.ｃｔｌTPSaiban = New System.Windows.Forms.TabPage
    Me.ｃｔｌPanel_Saiban = New System.Windows.Forms.Panel
    Me.txtFmtDEN_NO = New System.Windows.Forms.TextBox
    Me.txtFmtDEN_MAX = New System.Windows.Forms.TextBox
    Me.txtFmtDEN_MIN = New System.Windows.Forms.TextBox
    Me.txtDEN_FMT = New ITYP.ClsITY011
    Me.numNextDEN_NO = New ITYP.ClsITY012
    Me.numDEN_MAX = New ITYP.ClsITY012
    Me.numDEN_MIN = New ITYP.ClsITY012
    Me.lblFormat = New System.Windows.Forms.Label
    Me.lblNextDEN_NO = New System.Windows.Forms.Label
    Me.lblDEN_MAX = New System.Windows.Forms.Label
    Me.lblDEN_MIN = New System.Windows.Forms.Label
    Me.Label7 = New System.Windows.Forms.Label
    Me.ｃｔｌTPMst = New System.Windows.Forms.TabPage
    Me.ｃｔｌPanel_Mst = New System.Windows.Forms.Panel
    Me.Label14 = New System.Windows.Forms.Label
    Me.Label13 = New System.Windows.Forms.Label
    Me.chkUpdate = New System.Windows.Forms.CheckBox
    Me.chkInsert = New System.Windows.Forms.CheckBox
    Me.Label12 = New System.Windows.Forms.Label
    Me.ctlTPScheduler = New System.Windows.Forms.TabPage
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.btnShell = New System.Windows.Forms.Button
    Me.chkStartup = New System.Windows.Forms.CheckBox
    Me.Label9 = New System.Windows.Forms.Label
    Me.lblInfo_DISP = New System.Windows.Forms.Label
    Me.cmbINFO_Disp = New System.Windows.Forms.ComboBox
    Me.Label1 = New System.Windows.Forms.Label
    Me.ctlTab.SuspendLayout()
    Me.ｃｔｌTPUnyou.SuspendLayout()
    Me.ｃｔｌPanel_Unyou.SuspendLayout()
    Me.ｃｔｌTPSaiban.SuspendLayout()
    Me.ｃｔｌPanel_Saiban.SuspendLayout()
    Me.ｃｔｌTPMst.SuspendLayout()
    Me.ｃｔｌPanel_Mst.SuspendLayout()
    Me.ctlTPScheduler.SuspendLayout()
    Me.Panel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'ctlImageList
    '
    Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
    '
    'ctlToolBar
    '
    Me.ctlToolBar.Size = New System.Drawing.Size(394, 52)
    Me.ctlToolBar.Visible = True
    '
    'ctlToolBar_Exit
    '
    Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(39, 51)
    Me.ctlToolBar_Exit.Visible = True
    '
    'cmdSubmit
    '
    Me.cmdSubmit.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
    Me.cmdSubmit.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.cmdSubmit.ForeColor = System.Drawing.Color.Blue
    Me.cmdSubmit.Location = New System.Drawing.Point(120, 240)
    Me.cmdSubmit.Name = "cmdSubmit"
    Me.cmdSubmit.Size = New System.Drawing.Size(136, 40)
    Me.cmdSubmit.TabIndex = 5
    Me.cmdSubmit.Text = "データ整理の実行"
    '
    'ctlTab
    '
    Me.ctlTab.Controls.AddRange(New System.Windows.Forms.Control() {Me.ｃｔｌTPUnyou, Me.ｃｔｌTPSaiban, Me.ｃｔｌTPMst, Me.ctlTPScheduler})
    Me.ctlTab.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.ctlTab.Location = New System.Drawing.Point(0, 55)
    Me.ctlTab.Name = "ctlTab"
    Me.ctlTab.SelectedIndex = 0
    Me.ctlTab.Size = New System.Drawing.Size(394, 320)
    Me.ctlTab.TabIndex = 40
    '
    'ｃｔｌTPUnyou
    '
    Me.ｃｔｌTPUnyou.Controls.AddRange(New System.Windows.Forms.Control() {Me.ｃｔｌPanel_Unyou})
    Me.ｃｔｌTPUnyou.Location = New System.Drawing.Point(4, 21)
    Me.ｃｔｌTPUnyou.Name = "ｃｔｌTPUnyou"
    Me.ｃｔｌTPUnyou.Size = New System.Drawing.Size(386, 295)
    Me.ｃｔｌTPUnyou.TabIndex = 0
    Me.ｃｔｌTPUnyou.Text = "運用条件　　　"
    '
    'ｃｔｌPanel_Unyou
    '
    Me.ｃｔｌPanel_Unyou.BackColor = System.Drawing.Color.Beige
    Me.ｃｔｌPanel_Unyou.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.ｃｔｌPanel_Unyou.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.cmbINFO_Disp, Me.lblInfo_DISP, Me.Label4, Me.numDATA_TERM, Me.lblDATA_TERM, Me.numLOG_TERM, Me.cmbLOG_TANI, Me.numGEN_YEAR, Me.Label6, Me.Label5, Me.lblLOG_TERM, Me.lblGEN_YEAR, Me.cmdSubmit})
    Me.ｃｔｌPanel_Unyou.Dock = System.Windows.Forms.DockStyle.Top
    Me.ｃｔｌPanel_Unyou.Name = "ｃｔｌPanel_Unyou"
    Me.ｃｔｌPanel_Unyou.Size = New System.Drawing.Size(386, 310)
    Me.ｃｔｌPanel_Unyou.TabIndex = 31
    '
    'Label4
    '
    Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label4.Location = New System.Drawing.Point(207, 23)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(153, 36)
    Me.Label4.TabIndex = 39
    Me.Label4.Text = "伝票データの保有期間を月数で入力して下さい。"
    '
    'numDATA_TERM
    '
    Me.numDATA_TERM.DecimalPlace = 0
    Me.numDATA_TERM.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.numDATA_TERM.FormatText = Nothing
    Me.numDATA_TERM.HighlightText = True
    Me.numDATA_TERM.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.numDATA_TERM.Location = New System.Drawing.Point(157, 23)
    Me.numDATA_TERM.MaxLength = 2
    Me.numDATA_TERM.MaxValue = New Decimal(New Integer() {30, 0, 0, 0})
    Me.numDATA_TERM.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.numDATA_TERM.Name = "numDATA_TERM"
    Me.numDATA_TERM.Size = New System.Drawing.Size(30, 23)
    Me.numDATA_TERM.TabIndex = 1
    Me.numDATA_TERM.Text = "0"
    Me.numDATA_TERM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.numDATA_TERM.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    '
    'lblDATA_TERM
    '
    Me.lblDATA_TERM.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblDATA_TERM.Location = New System.Drawing.Point(8, 23)
    Me.lblDATA_TERM.Name = "lblDATA_TERM"
    Me.lblDATA_TERM.Size = New System.Drawing.Size(97, 23)
    Me.lblDATA_TERM.TabIndex = 37
    Me.lblDATA_TERM.Text = "保有期間"
    Me.lblDATA_TERM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'numLOG_TERM
    '
    Me.numLOG_TERM.DecimalPlace = 0
    Me.numLOG_TERM.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.numLOG_TERM.FormatText = Nothing
    Me.numLOG_TERM.HighlightText = True
    Me.numLOG_TERM.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.numLOG_TERM.Location = New System.Drawing.Point(112, 135)
    Me.numLOG_TERM.MaxLength = 2
    Me.numLOG_TERM.MaxValue = New Decimal(New Integer() {99, 0, 0, 0})
    Me.numLOG_TERM.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.numLOG_TERM.Name = "numLOG_TERM"
    Me.numLOG_TERM.Size = New System.Drawing.Size(40, 23)
    Me.numLOG_TERM.TabIndex = 3
    Me.numLOG_TERM.Text = "0"
    Me.numLOG_TERM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.numLOG_TERM.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    '
    'cmbLOG_TANI
    '
    Me.cmbLOG_TANI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbLOG_TANI.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.cmbLOG_TANI.ItemHeight = 16
    Me.cmbLOG_TANI.Items.AddRange(New Object() {"", "日", "週", "月"})
    Me.cmbLOG_TANI.Location = New System.Drawing.Point(152, 135)
    Me.cmbLOG_TANI.Name = "cmbLOG_TANI"
    Me.cmbLOG_TANI.Size = New System.Drawing.Size(40, 24)
    Me.cmbLOG_TANI.TabIndex = 4
    '
    'numGEN_YEAR
    '
    Me.numGEN_YEAR.DecimalPlace = 0
    Me.numGEN_YEAR.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.numGEN_YEAR.FormatText = Nothing
    Me.numGEN_YEAR.HighlightText = True
    Me.numGEN_YEAR.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.numGEN_YEAR.Location = New System.Drawing.Point(128, 77)
    Me.numGEN_YEAR.MaxLength = 4
    Me.numGEN_YEAR.MaxValue = New Decimal(New Integer() {2999, 0, 0, 0})
    Me.numGEN_YEAR.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.numGEN_YEAR.Name = "numGEN_YEAR"
    Me.numGEN_YEAR.Size = New System.Drawing.Size(60, 23)
    Me.numGEN_YEAR.TabIndex = 2
    Me.numGEN_YEAR.Text = "0"
    Me.numGEN_YEAR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.numGEN_YEAR.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    '
    'Label6
    '
    Me.Label6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label6.Location = New System.Drawing.Point(208, 136)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(160, 32)
    Me.Label6.TabIndex = 33
    Me.Label6.Text = "ログ情報の保持期間を入力して下さい。"
    '
    'Label5
    '
    Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label5.Location = New System.Drawing.Point(207, 77)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(153, 40)
    Me.Label5.TabIndex = 32
    Me.Label5.Text = "元号の変更があった場合、新元号の元年-1年の西暦年を入力して下さい。"
    '
    'lblLOG_TERM
    '
    Me.lblLOG_TERM.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblLOG_TERM.Location = New System.Drawing.Point(8, 135)
    Me.lblLOG_TERM.Name = "lblLOG_TERM"
    Me.lblLOG_TERM.Size = New System.Drawing.Size(104, 23)
    Me.lblLOG_TERM.TabIndex = 31
    Me.lblLOG_TERM.Text = "ログ保有期間"
    Me.lblLOG_TERM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblGEN_YEAR
    '
    Me.lblGEN_YEAR.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblGEN_YEAR.Location = New System.Drawing.Point(8, 77)
    Me.lblGEN_YEAR.Name = "lblGEN_YEAR"
    Me.lblGEN_YEAR.Size = New System.Drawing.Size(96, 23)
    Me.lblGEN_YEAR.TabIndex = 30
    Me.lblGEN_YEAR.Text = "元号変換年"
    Me.lblGEN_YEAR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'ｃｔｌTPSaiban
    '
    Me.ｃｔｌTPSaiban.Controls.AddRange(New System.Windows.Forms.Control() {Me.ｃｔｌPanel_Saiban})
    Me.ｃｔｌTPSaiban.Location = New System.Drawing.Point(4, 21)
    Me.ｃｔｌTPSaiban.Name = "ｃｔｌTPSaiban"
    Me.ｃｔｌTPSaiban.Size = New System.Drawing.Size(386, 295)
    Me.ｃｔｌTPSaiban.TabIndex = 1
    Me.ｃｔｌTPSaiban.Text = "自動採番　　　"
    '
    'ｃｔｌPanel_Saiban
    '
    Me.ｃｔｌPanel_Saiban.BackColor = System.Drawing.Color.Beige
    Me.ｃｔｌPanel_Saiban.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.ｃｔｌPanel_Saiban.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtFmtDEN_NO, Me.txtFmtDEN_MAX, Me.txtFmtDEN_MIN, Me.txtDEN_FMT, Me.numNextDEN_NO, Me.numDEN_MAX, Me.numDEN_MIN, Me.lblFormat, Me.lblNextDEN_NO, Me.lblDEN_MAX, Me.lblDEN_MIN, Me.Label7})
    Me.ｃｔｌPanel_Saiban.Dock = System.Windows.Forms.DockStyle.Fill
    Me.ｃｔｌPanel_Saiban.Name = "ｃｔｌPanel_Saiban"
    Me.ｃｔｌPanel_Saiban.Size = New System.Drawing.Size(386, 295)
    Me.ｃｔｌPanel_Saiban.TabIndex = 0
    '
    'txtFmtDEN_NO
    '
    Me.txtFmtDEN_NO.BackColor = System.Drawing.Color.Beige
    Me.txtFmtDEN_NO.Location = New System.Drawing.Point(240, 160)
    Me.txtFmtDEN_NO.Name = "txtFmtDEN_NO"
    Me.txtFmtDEN_NO.Size = New System.Drawing.Size(88, 19)
    Me.txtFmtDEN_NO.TabIndex = 15
    Me.txtFmtDEN_NO.Text = ""
    Me.txtFmtDEN_NO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtFmtDEN_MAX
    '
    Me.txtFmtDEN_MAX.BackColor = System.Drawing.Color.Beige
    Me.txtFmtDEN_MAX.Location = New System.Drawing.Point(240, 112)
    Me.txtFmtDEN_MAX.Name = "txtFmtDEN_MAX"
    Me.txtFmtDEN_MAX.Size = New System.Drawing.Size(88, 19)
    Me.txtFmtDEN_MAX.TabIndex = 14
    Me.txtFmtDEN_MAX.Text = ""
    Me.txtFmtDEN_MAX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtFmtDEN_MIN
    '
    Me.txtFmtDEN_MIN.BackColor = System.Drawing.Color.Beige
    Me.txtFmtDEN_MIN.Location = New System.Drawing.Point(240, 64)
    Me.txtFmtDEN_MIN.Name = "txtFmtDEN_MIN"
    Me.txtFmtDEN_MIN.Size = New System.Drawing.Size(88, 19)
    Me.txtFmtDEN_MIN.TabIndex = 13
    Me.txtFmtDEN_MIN.Text = ""
    Me.txtFmtDEN_MIN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtDEN_FMT
    '
    Me.txtDEN_FMT.AllowLower = False
    Me.txtDEN_FMT.AllowNumber = False
    Me.txtDEN_FMT.AllowUpper = False
    Me.txtDEN_FMT.HankakuOnly = True
    Me.txtDEN_FMT.HighlightText = True
    Me.txtDEN_FMT.Location = New System.Drawing.Point(136, 208)
    Me.txtDEN_FMT.MaxLength = 9
    Me.txtDEN_FMT.Name = "txtDEN_FMT"
    Me.txtDEN_FMT.Size = New System.Drawing.Size(88, 19)
    Me.txtDEN_FMT.TabIndex = 12
    Me.txtDEN_FMT.Text = "000000000"
    Me.txtDEN_FMT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.txtDEN_FMT.ZenkakuOnly = False
    '
    'numNextDEN_NO
    '
    Me.numNextDEN_NO.DecimalPlace = 0
    Me.numNextDEN_NO.FormatText = Nothing
    Me.numNextDEN_NO.HighlightText = True
    Me.numNextDEN_NO.Location = New System.Drawing.Point(136, 160)
    Me.numNextDEN_NO.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
    Me.numNextDEN_NO.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.numNextDEN_NO.Name = "numNextDEN_NO"
    Me.numNextDEN_NO.Size = New System.Drawing.Size(88, 19)
    Me.numNextDEN_NO.TabIndex = 9
    Me.numNextDEN_NO.Text = "0"
    Me.numNextDEN_NO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.numNextDEN_NO.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    '
    'numDEN_MAX
    '
    Me.numDEN_MAX.DecimalPlace = 0
    Me.numDEN_MAX.FormatText = Nothing
    Me.numDEN_MAX.HighlightText = True
    Me.numDEN_MAX.Location = New System.Drawing.Point(136, 112)
    Me.numDEN_MAX.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
    Me.numDEN_MAX.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.numDEN_MAX.Name = "numDEN_MAX"
    Me.numDEN_MAX.Size = New System.Drawing.Size(88, 19)
    Me.numDEN_MAX.TabIndex = 7
    Me.numDEN_MAX.Text = "0"
    Me.numDEN_MAX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.numDEN_MAX.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    '
    'numDEN_MIN
    '
    Me.numDEN_MIN.DecimalPlace = 0
    Me.numDEN_MIN.FormatText = Nothing
    Me.numDEN_MIN.HighlightText = True
    Me.numDEN_MIN.Location = New System.Drawing.Point(136, 64)
    Me.numDEN_MIN.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
    Me.numDEN_MIN.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
    Me.numDEN_MIN.Name = "numDEN_MIN"
    Me.numDEN_MIN.Size = New System.Drawing.Size(88, 19)
    Me.numDEN_MIN.TabIndex = 5
    Me.numDEN_MIN.Text = "0"
    Me.numDEN_MIN.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.numDEN_MIN.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
    '
    'lblFormat
    '
    Me.lblFormat.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblFormat.Location = New System.Drawing.Point(16, 208)
    Me.lblFormat.Name = "lblFormat"
    Me.lblFormat.TabIndex = 4
    Me.lblFormat.Text = "フォーマット"
    '
    'lblNextDEN_NO
    '
    Me.lblNextDEN_NO.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblNextDEN_NO.Location = New System.Drawing.Point(16, 160)
    Me.lblNextDEN_NO.Name = "lblNextDEN_NO"
    Me.lblNextDEN_NO.Size = New System.Drawing.Size(112, 23)
    Me.lblNextDEN_NO.TabIndex = 3
    Me.lblNextDEN_NO.Text = "次回採番番号"
    '
    'lblDEN_MAX
    '
    Me.lblDEN_MAX.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblDEN_MAX.Location = New System.Drawing.Point(16, 112)
    Me.lblDEN_MAX.Name = "lblDEN_MAX"
    Me.lblDEN_MAX.TabIndex = 2
    Me.lblDEN_MAX.Text = "最大値"
    '
    'lblDEN_MIN
    '
    Me.lblDEN_MIN.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblDEN_MIN.Location = New System.Drawing.Point(16, 64)
    Me.lblDEN_MIN.Name = "lblDEN_MIN"
    Me.lblDEN_MIN.TabIndex = 1
    Me.lblDEN_MIN.Text = "最小値"
    '
    'Label7
    '
    Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label7.Location = New System.Drawing.Point(16, 24)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(208, 16)
    Me.Label7.TabIndex = 0
    Me.Label7.Text = "電話受注入力の自動採番の設定です。"
    '
    'ｃｔｌTPMst
    '
    Me.ｃｔｌTPMst.Controls.AddRange(New System.Windows.Forms.Control() {Me.ｃｔｌPanel_Mst})
    Me.ｃｔｌTPMst.Location = New System.Drawing.Point(4, 21)
    Me.ｃｔｌTPMst.Name = "ｃｔｌTPMst"
    Me.ｃｔｌTPMst.Size = New System.Drawing.Size(386, 295)
    Me.ｃｔｌTPMst.TabIndex = 2
    Me.ｃｔｌTPMst.Text = "マスタ自動登録"
    '
    'ｃｔｌPanel_Mst
    '
    Me.ｃｔｌPanel_Mst.BackColor = System.Drawing.Color.Beige
    Me.ｃｔｌPanel_Mst.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.ｃｔｌPanel_Mst.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label14, Me.Label13, Me.chkUpdate, Me.chkInsert, Me.Label12})
    Me.ｃｔｌPanel_Mst.Dock = System.Windows.Forms.DockStyle.Fill
    Me.ｃｔｌPanel_Mst.Name = "ｃｔｌPanel_Mst"
    Me.ｃｔｌPanel_Mst.Size = New System.Drawing.Size(386, 295)
    Me.ｃｔｌPanel_Mst.TabIndex = 0
    '
    'Label14
    '
    Me.Label14.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label14.Location = New System.Drawing.Point(160, 152)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(160, 40)
    Me.Label14.TabIndex = 4
    Me.Label14.Text = "商品マスタに存在する情報に修正更新を行います。"
    '
    'Label13
    '
    Me.Label13.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label13.Location = New System.Drawing.Point(160, 88)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(160, 40)
    Me.Label13.TabIndex = 3
    Me.Label13.Text = "商品マスタに存在しない情報を新規登録します。"
    '
    'chkUpdate
    '
    Me.chkUpdate.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.chkUpdate.Location = New System.Drawing.Point(40, 152)
    Me.chkUpdate.Name = "chkUpdate"
    Me.chkUpdate.Size = New System.Drawing.Size(96, 24)
    Me.chkUpdate.TabIndex = 2
    Me.chkUpdate.Text = "修正更新"
    '
    'chkInsert
    '
    Me.chkInsert.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.chkInsert.Location = New System.Drawing.Point(40, 88)
    Me.chkInsert.Name = "chkInsert"
    Me.chkInsert.Size = New System.Drawing.Size(96, 24)
    Me.chkInsert.TabIndex = 1
    Me.chkInsert.Text = "新規登録"
    '
    'Label12
    '
    Me.Label12.Location = New System.Drawing.Point(16, 24)
    Me.Label12.Name = "Label12"
    Me.Label12.Size = New System.Drawing.Size(264, 16)
    Me.Label12.TabIndex = 0
    Me.Label12.Text = "オンライン受注時の商品マスタ自動更新の設定です。"
    '
    'ctlTPScheduler
    '
    Me.ctlTPScheduler.Controls.AddRange(New System.Windows.Forms.Control() {Me.Panel1})
    Me.ctlTPScheduler.Location = New System.Drawing.Point(4, 21)
    Me.ctlTPScheduler.Name = "ctlTPScheduler"
    Me.ctlTPScheduler.Size = New System.Drawing.Size(386, 295)
    Me.ctlTPScheduler.TabIndex = 3
    Me.ctlTPScheduler.Text = "スケジューラ　　"
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.Color.Beige
    Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnShell, Me.chkStartup, Me.Label9})
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(386, 295)
    Me.Panel1.TabIndex = 1
    '
    'btnShell
    '
    Me.btnShell.BackColor = System.Drawing.Color.FromArgb(CType(224, Byte), CType(224, Byte), CType(224, Byte))
    Me.btnShell.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.btnShell.ForeColor = System.Drawing.Color.Blue
    Me.btnShell.Location = New System.Drawing.Point(80, 168)
    Me.btnShell.Name = "btnShell"
    Me.btnShell.Size = New System.Drawing.Size(208, 40)
    Me.btnShell.TabIndex = 6
    Me.btnShell.Text = "iTERANスケジューラを今すぐ起動"
    '
    'chkStartup
    '
    Me.chkStartup.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.chkStartup.Location = New System.Drawing.Point(48, 87)
    Me.chkStartup.Name = "chkStartup"
    Me.chkStartup.Size = New System.Drawing.Size(296, 40)
    Me.chkStartup.TabIndex = 2
    Me.chkStartup.Text = "スタートアップ時にiTERANスケジューラを起動する。"
    '
    'Label9
    '
    Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label9.Location = New System.Drawing.Point(16, 24)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(208, 16)
    Me.Label9.TabIndex = 0
    Me.Label9.Text = "データ送受信のスケジューラの設定です。"
    '
    'lblInfo_DISP
    '
    Me.lblInfo_DISP.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblInfo_DISP.Location = New System.Drawing.Point(8, 184)
    Me.lblInfo_DISP.Name = "lblInfo_DISP"
    Me.lblInfo_DISP.Size = New System.Drawing.Size(104, 23)
    Me.lblInfo_DISP.TabIndex = 41
    Me.lblInfo_DISP.Text = "お知らせ表示"
    Me.lblInfo_DISP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'cmbINFO_Disp
    '
    Me.cmbINFO_Disp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbINFO_Disp.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.cmbINFO_Disp.ItemHeight = 16
    Me.cmbINFO_Disp.Items.AddRange(New Object() {"する", "しない"})
    Me.cmbINFO_Disp.Location = New System.Drawing.Point(128, 184)
    Me.cmbINFO_Disp.Name = "cmbINFO_Disp"
    Me.cmbINFO_Disp.Size = New System.Drawing.Size(64, 24)
    Me.cmbINFO_Disp.TabIndex = 42
    '
    'Label1
    '
    Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.Label1.Location = New System.Drawing.Point(208, 184)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(160, 40)
    Me.Label1.TabIndex = 43
    Me.Label1.Text = "起動時に最新のお知らせがあるかを確認するか選択します。"
    '
    'ClsITF021
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
    Me.ClientSize = New System.Drawing.Size(394, 375)
    Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar, Me.ctlTab})
    Me.Name = "ClsITF021"
    Me.ctlTab.ResumeLayout(False)
    Me.ｃｔｌTPUnyou.ResumeLayout(False)
    Me.ｃｔｌPanel_Unyou.ResumeLayout(False)
    Me.ｃｔｌTPSaiban.ResumeLayout(False)
    Me.ｃｔｌPanel_Saiban.ResumeLayout(False)
    Me.ｃｔｌTPMst.ResumeLayout(False)
    Me.ｃｔｌPanel_Mst.ResumeLayout(False)
    Me.ctlTPScheduler.ResumeLayout(False)
    Me.Panel1.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
