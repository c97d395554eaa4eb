Partial Public Class ClsITOPF021
    Inherits System.Windows.Forms.Form

#Region "コンポーネントの初期化"
    '*********************************************************************************
    'process name   :ClsITOPF021Private Sub InitializeComponent()
    'outline        :コンポーネントの初期化
    '               : 
    'argument       :なし
    'return value   :なし
    'special notes  : なし
    '*********************************************************************************
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPF021))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.btnNewSei = New System.Windows.Forms.Button
        Me.btnAddSei = New System.Windows.Forms.Button
        Me.GrpSeiData = New System.Windows.Forms.GroupBox
        Me.lblTaxTTL = New System.Windows.Forms.Label
        Me.lblKinTTL = New System.Windows.Forms.Label
        Me.TTLTax = New ITYP.ClsITY012
        Me.TTLKin = New ITYP.ClsITY012
        Me.DenCount = New ITYP.ClsITY012
        Me.lblDenCount = New System.Windows.Forms.Label
        Me.lblDenList = New System.Windows.Forms.Label
        Me.cboDenList = New System.Windows.Forms.ComboBox
        Me.btnDel = New System.Windows.Forms.Button
        Me.GrpHeadSelect = New System.Windows.Forms.GroupBox
        Me.lblMse = New System.Windows.Forms.Label
        Me.cboMse = New System.Windows.Forms.ComboBox
        Me.lblKikanS = New System.Windows.Forms.Label
        Me.lblSime = New System.Windows.Forms.Label
        Me.lbnKikanE = New System.Windows.Forms.Label
        Me.DTPsime = New System.Windows.Forms.DateTimePicker
        Me.DTPKikanS = New System.Windows.Forms.DateTimePicker
        Me.DTPKikanE = New System.Windows.Forms.DateTimePicker
        Me.grpCriteria = New System.Windows.Forms.GroupBox
        Me.btnSearch = New System.Windows.Forms.Button
        Me.cboKenDTTo = New System.Windows.Forms.ComboBox
        Me.lblKara = New System.Windows.Forms.Label
        Me.cboSDenNo = New System.Windows.Forms.ComboBox
        Me.lblSDenNo = New System.Windows.Forms.Label
        Me.cboKenDTFrom = New System.Windows.Forms.ComboBox
        Me.lblSKenDT = New System.Windows.Forms.Label
        Me.grpDetail = New System.Windows.Forms.GroupBox
        Me.txtDenNO14 = New ITYP.ClsITY011
        Me.txtDenNO13 = New ITYP.ClsITY011
        Me.txtDenNO12 = New ITYP.ClsITY011
        Me.txtDenNO11 = New ITYP.ClsITY011
        Me.txtDenNO10 = New ITYP.ClsITY011
        Me.txtDenNO9 = New ITYP.ClsITY011
        Me.txtDenNO8 = New ITYP.ClsITY011
        Me.ChkPrint14 = New System.Windows.Forms.CheckBox
        Me.ChkPrint13 = New System.Windows.Forms.CheckBox
        Me.ChkPrint12 = New System.Windows.Forms.CheckBox
        Me.ChkPrint11 = New System.Windows.Forms.CheckBox
        Me.ChkPrint10 = New System.Windows.Forms.CheckBox
        Me.ChkPrint9 = New System.Windows.Forms.CheckBox
        Me.ChkPrint8 = New System.Windows.Forms.CheckBox
        Me.cboSeiKbn14 = New System.Windows.Forms.ComboBox
        Me.txtTax14 = New ITYP.ClsITY012
        Me.txtKenDT14 = New ITYP.ClsITY011
        Me.txtDenKbn14 = New ITYP.ClsITY011
        Me.txtKin14 = New ITYP.ClsITY012
        Me.cboSeiKbn13 = New System.Windows.Forms.ComboBox
        Me.txtTax13 = New ITYP.ClsITY012
        Me.txtKenDT13 = New ITYP.ClsITY011
        Me.txtDenKbn13 = New ITYP.ClsITY011
        Me.txtKin13 = New ITYP.ClsITY012
        Me.cboSeiKbn12 = New System.Windows.Forms.ComboBox
        Me.txtTax12 = New ITYP.ClsITY012
        Me.txtKenDT12 = New ITYP.ClsITY011
        Me.txtDenKbn12 = New ITYP.ClsITY011
        Me.txtKin12 = New ITYP.ClsITY012
        Me.cboSeiKbn11 = New System.Windows.Forms.ComboBox
        Me.txtTax11 = New ITYP.ClsITY012
        Me.txtKenDT11 = New ITYP.ClsITY011
        Me.txtDenKbn11 = New ITYP.ClsITY011
        Me.txtKin11 = New ITYP.ClsITY012
        Me.cboSeiKbn10 = New System.Windows.Forms.ComboBox
        Me.txtTax10 = New ITYP.ClsITY012
        Me.txtKenDT10 = New ITYP.ClsITY011
        Me.txtDenKbn10 = New ITYP.ClsITY011
        Me.txtKin10 = New ITYP.ClsITY012
        Me.cboSeiKbn9 = New System.Windows.Forms.ComboBox
        Me.txtTax9 = New ITYP.ClsITY012
        Me.txtKenDT9 = New ITYP.ClsITY011
        Me.txtDenKbn9 = New ITYP.ClsITY011
        Me.txtKin9 = New ITYP.ClsITY012
        Me.cboSeiKbn8 = New System.Windows.Forms.ComboBox
        Me.txtTax8 = New ITYP.ClsITY012
        Me.txtKenDT8 = New ITYP.ClsITY011
        Me.txtDenKbn8 = New ITYP.ClsITY011
        Me.txtKin8 = New ITYP.ClsITY012
        Me.cboSeiKbn7 = New System.Windows.Forms.ComboBox
        Me.txtTax7 = New ITYP.ClsITY012
        Me.txtKenDT7 = New ITYP.ClsITY011
        Me.txtDenKbn7 = New ITYP.ClsITY011
        Me.txtDenNO7 = New ITYP.ClsITY011
        Me.ChkPrint7 = New System.Windows.Forms.CheckBox
        Me.txtKin7 = New ITYP.ClsITY012
        Me.cboSeiKbn6 = New System.Windows.Forms.ComboBox
        Me.txtTax6 = New ITYP.ClsITY012
        Me.txtKenDT6 = New ITYP.ClsITY011
        Me.txtDenKbn6 = New ITYP.ClsITY011
        Me.txtDenNO6 = New ITYP.ClsITY011
        Me.ChkPrint6 = New System.Windows.Forms.CheckBox
        Me.txtKin6 = New ITYP.ClsITY012
        Me.cboSeiKbn5 = New System.Windows.Forms.ComboBox
        Me.txtTax5 = New ITYP.ClsITY012
        Me.txtKenDT5 = New ITYP.ClsITY011
        Me.txtDenKbn5 = New ITYP.ClsITY011
        Me.txtDenNO5 = New ITYP.ClsITY011
        Me.ChkPrint5 = New System.Windows.Forms.CheckBox
        Me.txtKin5 = New ITYP.ClsITY012
        Me.cboSeiKbn4 = New System.Windows.Forms.ComboBox
        Me.txtTax4 = New ITYP.ClsITY012
        Me.txtKenDT4 = New ITYP.ClsITY011
        Me.txtDenKbn4 = New ITYP.ClsITY011
        Me.txtDenNO4 = New ITYP.ClsITY011
        Me.ChkPrint4 = New System.Windows.Forms.CheckBox
        Me.txtKin4 = New ITYP.ClsITY012
        Me.cboSeiKbn3 = New System.Windows.Forms.ComboBox
        Me.txtTax3 = New ITYP.ClsITY012
        Me.txtKenDT3 = New ITYP.ClsITY011
        Me.txtDenKbn3 = New ITYP.ClsITY011
        Me.txtDenNO3 = New ITYP.ClsITY011
        Me.ChkPrint3 = New System.Windows.Forms.CheckBox
        Me.txtKin3 = New ITYP.ClsITY012
        Me.cboSeiKbn2 = New System.Windows.Forms.ComboBox
        Me.txtTax2 = New ITYP.ClsITY012
        Me.txtKenDT2 = New ITYP.ClsITY011
        Me.txtDenKbn2 = New ITYP.ClsITY011
        Me.txtDenNO2 = New ITYP.ClsITY011
        Me.ChkPrint2 = New System.Windows.Forms.CheckBox
        Me.txtKin2 = New ITYP.ClsITY012
        Me.cboSeiKbn1 = New System.Windows.Forms.ComboBox
        Me.txtTax1 = New ITYP.ClsITY012
        Me.lblKenDT = New System.Windows.Forms.Label
        Me.txtKenDT1 = New ITYP.ClsITY011
        Me.txtDenKbn1 = New ITYP.ClsITY011
        Me.txtDenNO1 = New ITYP.ClsITY011
        Me.ChkPrint1 = New System.Windows.Forms.CheckBox
        Me.ctlVScrollBar = New System.Windows.Forms.VScrollBar With {.Minimum = 1}
        Me.lblDenNO = New System.Windows.Forms.Label
        Me.lblSeiKbn = New System.Windows.Forms.Label
        Me.lblKingaku = New System.Windows.Forms.Label
        Me.lblSeiTax = New System.Windows.Forms.Label
        Me.lblDenKbn = New System.Windows.Forms.Label
        Me.lblMeisai = New System.Windows.Forms.Label
        Me.txtKin1 = New ITYP.ClsITY012
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbclear = New System.Windows.Forms.ToolBarButton
        Me.tbbDum1 = New System.Windows.Forms.ToolBarButton
        Me.tbbStart = New System.Windows.Forms.ToolBarButton
        Me.tbbDum2 = New System.Windows.Forms.ToolBarButton
        Me.tbbCommit = New System.Windows.Forms.ToolBarButton
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlToolBar2 = New System.Windows.Forms.ToolBar
        Me.tbbPreview = New System.Windows.Forms.ToolBarButton
        Me.ctlPanel.SuspendLayout()
        Me.GrpSeiData.SuspendLayout()
        Me.GrpHeadSelect.SuspendLayout()
        Me.grpCriteria.SuspendLayout()
        Me.grpDetail.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnNewSei, Me.btnAddSei, Me.GrpSeiData, Me.GrpHeadSelect, Me.grpCriteria, Me.grpDetail})
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 55)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(882, 648)
        Me.ctlPanel.TabIndex = 1
        '
        'btnNewSei
        '
        Me.btnNewSei.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnNewSei.Location = New System.Drawing.Point(344, 176)
        Me.btnNewSei.Name = "btnNewSei"
        Me.btnNewSei.Size = New System.Drawing.Size(184, 32)
        Me.btnNewSei.TabIndex = 6
        Me.btnNewSei.Text = "EDI外請求データ追加"
        '
        'btnAddSei
        '
        Me.btnAddSei.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnAddSei.Location = New System.Drawing.Point(72, 176)
        Me.btnAddSei.Name = "btnAddSei"
        Me.btnAddSei.Size = New System.Drawing.Size(216, 32)
        Me.btnAddSei.TabIndex = 5
        Me.btnAddSei.Text = "選択した仕入実績を請求に追加"
        '
        'GrpSeiData
        '
        Me.GrpSeiData.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblTaxTTL, Me.lblKinTTL, Me.TTLTax, Me.TTLKin, Me.DenCount, Me.lblDenCount, Me.lblDenList, Me.cboDenList, Me.btnDel})
        Me.GrpSeiData.Location = New System.Drawing.Point(16, 96)
        Me.GrpSeiData.Name = "GrpSeiData"
        Me.GrpSeiData.Size = New System.Drawing.Size(856, 72)
        Me.GrpSeiData.TabIndex = 4
        Me.GrpSeiData.TabStop = False
        Me.GrpSeiData.Text = "請求データ"
        '
        'lblTaxTTL
        '
        Me.lblTaxTTL.Location = New System.Drawing.Point(320, 45)
        Me.lblTaxTTL.Name = "lblTaxTTL"
        Me.lblTaxTTL.Size = New System.Drawing.Size(85, 16)
        Me.lblTaxTTL.TabIndex = 11
        Me.lblTaxTTL.Text = "請求消費税額"
        '
        'lblKinTTL
        '
        Me.lblKinTTL.Location = New System.Drawing.Point(320, 20)
        Me.lblKinTTL.Name = "lblKinTTL"
        Me.lblKinTTL.Size = New System.Drawing.Size(80, 16)
        Me.lblKinTTL.TabIndex = 10
        Me.lblKinTTL.Text = "請求合計金額"
        '
        'TTLTax
        '
        Me.TTLTax.DecimalPlace = 0
        Me.TTLTax.FormatText = "###,###,###,##0"
        Me.TTLTax.HighlightText = True
        Me.TTLTax.Location = New System.Drawing.Point(424, 40)
        Me.TTLTax.MaxLength = 50
        Me.TTLTax.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.TTLTax.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.TTLTax.Name = "TTLTax"
        Me.TTLTax.ReadOnly = True
        Me.TTLTax.Size = New System.Drawing.Size(152, 19)
        Me.TTLTax.TabIndex = 9
        Me.TTLTax.TabStop = False
        Me.TTLTax.Text = "0"
        Me.TTLTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTLTax.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'TTLKin
        '
        Me.TTLKin.DecimalPlace = 0
        Me.TTLKin.FormatText = "###,###,###,##0"
        Me.TTLKin.HighlightText = True
        Me.TTLKin.Location = New System.Drawing.Point(424, 16)
        Me.TTLKin.MaxLength = 50
        Me.TTLKin.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.TTLKin.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.TTLKin.Name = "TTLKin"
        Me.TTLKin.ReadOnly = True
        Me.TTLKin.Size = New System.Drawing.Size(152, 19)
        Me.TTLKin.TabIndex = 8
        Me.TTLKin.TabStop = False
        Me.TTLKin.Text = "0"
        Me.TTLKin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TTLKin.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'DenCount
        '
        Me.DenCount.DecimalPlace = 0
        Me.DenCount.FormatText = "###,###,###,##0"
        Me.DenCount.HighlightText = True
        Me.DenCount.Location = New System.Drawing.Point(192, 40)
        Me.DenCount.MaxLength = 50
        Me.DenCount.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.DenCount.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.DenCount.Name = "DenCount"
        Me.DenCount.ReadOnly = True
        Me.DenCount.Size = New System.Drawing.Size(112, 19)
        Me.DenCount.TabIndex = 7
        Me.DenCount.TabStop = False
        Me.DenCount.Text = "0"
        Me.DenCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.DenCount.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblDenCount
        '
        Me.lblDenCount.Location = New System.Drawing.Point(40, 48)
        Me.lblDenCount.Name = "lblDenCount"
        Me.lblDenCount.Size = New System.Drawing.Size(128, 16)
        Me.lblDenCount.TabIndex = 6
        Me.lblDenCount.Text = "請求対象伝票枚数"
        '
        'lblDenList
        '
        Me.lblDenList.Location = New System.Drawing.Point(40, 24)
        Me.lblDenList.Name = "lblDenList"
        Me.lblDenList.Size = New System.Drawing.Size(128, 16)
        Me.lblDenList.TabIndex = 5
        Me.lblDenList.Text = "請求対象仕入伝票番号"
        '
        'cboDenList
        '
        Me.cboDenList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDenList.Items.AddRange(New Object() {""})
        Me.cboDenList.Location = New System.Drawing.Point(192, 16)
        Me.cboDenList.MaxLength = 9
        Me.cboDenList.Name = "cboDenList"
        Me.cboDenList.Size = New System.Drawing.Size(112, 20)
        Me.cboDenList.Sorted = True
        Me.cboDenList.TabIndex = 4
        '
        'btnDel
        '
        Me.btnDel.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnDel.Location = New System.Drawing.Point(600, 24)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(240, 32)
        Me.btnDel.TabIndex = 7
        Me.btnDel.Text = "選択した仕入伝票番号を請求から削除"
        '
        'GrpHeadSelect
        '
        Me.GrpHeadSelect.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMse, Me.cboMse, Me.lblKikanS, Me.lblSime, Me.lbnKikanE, Me.DTPsime, Me.DTPKikanS, Me.DTPKikanE})
        Me.GrpHeadSelect.Location = New System.Drawing.Point(16, 16)
        Me.GrpHeadSelect.Name = "GrpHeadSelect"
        Me.GrpHeadSelect.Size = New System.Drawing.Size(856, 64)
        Me.GrpHeadSelect.TabIndex = 3
        Me.GrpHeadSelect.TabStop = False
        Me.GrpHeadSelect.Text = "請求データ作成店舗"
        '
        'lblMse
        '
        Me.lblMse.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMse.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMse.Location = New System.Drawing.Point(40, 16)
        Me.lblMse.Name = "lblMse"
        Me.lblMse.Size = New System.Drawing.Size(264, 19)
        Me.lblMse.TabIndex = 15
        Me.lblMse.Text = "店舗"
        Me.lblMse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboMse
        '
        Me.cboMse.Location = New System.Drawing.Point(40, 34)
        Me.cboMse.Name = "cboMse"
        Me.cboMse.Size = New System.Drawing.Size(264, 20)
        Me.cboMse.TabIndex = 0
        '
        'lblKikanS
        '
        Me.lblKikanS.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKikanS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKikanS.Location = New System.Drawing.Point(408, 16)
        Me.lblKikanS.Name = "lblKikanS"
        Me.lblKikanS.Size = New System.Drawing.Size(96, 19)
        Me.lblKikanS.TabIndex = 2
        Me.lblKikanS.Text = "対象期間・自"
        Me.lblKikanS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSime
        '
        Me.lblSime.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSime.Location = New System.Drawing.Point(304, 16)
        Me.lblSime.Name = "lblSime"
        Me.lblSime.Size = New System.Drawing.Size(104, 19)
        Me.lblSime.TabIndex = 1
        Me.lblSime.Text = "締年月日"
        Me.lblSime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbnKikanE
        '
        Me.lbnKikanE.BackColor = System.Drawing.Color.PowderBlue
        Me.lbnKikanE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbnKikanE.Location = New System.Drawing.Point(504, 16)
        Me.lbnKikanE.Name = "lbnKikanE"
        Me.lbnKikanE.Size = New System.Drawing.Size(96, 19)
        Me.lbnKikanE.TabIndex = 3
        Me.lbnKikanE.Text = "対象期間・至"
        Me.lbnKikanE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DTPsime
        '
        Me.DTPsime.CustomFormat = "yyyy/MM/20"
        Me.DTPsime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPsime.Location = New System.Drawing.Point(304, 34)
        Me.DTPsime.Name = "DTPsime"
        Me.DTPsime.Size = New System.Drawing.Size(104, 19)
        Me.DTPsime.TabIndex = c_INTMAXDETAIL
        Me.DTPsime.Value = New Date(2005, 11, 16, 0, 0, 0, 0)
        '
        'DTPKikanS
        '
        Me.DTPKikanS.CustomFormat = "yyyy/MM/21"
        Me.DTPKikanS.Enabled = False
        Me.DTPKikanS.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPKikanS.Location = New System.Drawing.Point(408, 34)
        Me.DTPKikanS.Name = "DTPKikanS"
        Me.DTPKikanS.Size = New System.Drawing.Size(96, 19)
        Me.DTPKikanS.TabIndex = c_INTENTKEY
        Me.DTPKikanS.TabStop = False
        Me.DTPKikanS.Value = New Date(2005, 11, 16, 0, 0, 0, 0)
        '
        'DTPKikanE
        '
        Me.DTPKikanE.CustomFormat = "yyyy/MM/20"
        Me.DTPKikanE.Enabled = False
        Me.DTPKikanE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DTPKikanE.Location = New System.Drawing.Point(504, 34)
        Me.DTPKikanE.Name = "DTPKikanE"
        Me.DTPKikanE.Size = New System.Drawing.Size(96, 19)
        Me.DTPKikanE.TabIndex = 12
        Me.DTPKikanE.TabStop = False
        Me.DTPKikanE.Value = New Date(2005, 11, 16, 0, 0, 0, 0)
        '
        'grpCriteria
        '
        Me.grpCriteria.Controls.AddRange(New System.Windows.Forms.Control() {Me.btnSearch, Me.cboKenDTTo, Me.lblKara, Me.cboSDenNo, Me.lblSDenNo, Me.cboKenDTFrom, Me.lblSKenDT})
        Me.grpCriteria.Location = New System.Drawing.Point(16, 224)
        Me.grpCriteria.Name = "grpCriteria"
        Me.grpCriteria.Size = New System.Drawing.Size(856, 80)
        Me.grpCriteria.TabIndex = 0
        Me.grpCriteria.TabStop = False
        Me.grpCriteria.Text = "仕入実績検索"
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnSearch.Location = New System.Drawing.Point(656, 32)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(152, 24)
        Me.btnSearch.TabIndex = 21
        Me.btnSearch.Text = "一覧表示"
        '
        'cboKenDTTo
        '
        Me.cboKenDTTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKenDTTo.Location = New System.Drawing.Point(312, 24)
        Me.cboKenDTTo.MaxLength = 9
        Me.cboKenDTTo.Name = "cboKenDTTo"
        Me.cboKenDTTo.Size = New System.Drawing.Size(133, 20)
        Me.cboKenDTTo.TabIndex = 4
        '
        'lblKara
        '
        Me.lblKara.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKara.Location = New System.Drawing.Point(280, 24)
        Me.lblKara.Name = "lblKara"
        Me.lblKara.Size = New System.Drawing.Size(24, 19)
        Me.lblKara.TabIndex = 18
        Me.lblKara.Text = "～"
        Me.lblKara.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboSDenNo
        '
        Me.cboSDenNo.DropDownWidth = 104
        Me.cboSDenNo.Location = New System.Drawing.Point(184, 48)
        Me.cboSDenNo.MaxLength = 9
        Me.cboSDenNo.Name = "cboSDenNo"
        Me.cboSDenNo.Size = New System.Drawing.Size(120, 20)
        Me.cboSDenNo.Sorted = True
        Me.cboSDenNo.TabIndex = 5
        '
        'lblSDenNo
        '
        Me.lblSDenNo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSDenNo.Location = New System.Drawing.Point(80, 48)
        Me.lblSDenNo.Name = "lblSDenNo"
        Me.lblSDenNo.Size = New System.Drawing.Size(80, 19)
        Me.lblSDenNo.TabIndex = 5
        Me.lblSDenNo.Text = "仕入伝票番号"
        Me.lblSDenNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboKenDTFrom
        '
        Me.cboKenDTFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKenDTFrom.Location = New System.Drawing.Point(136, 24)
        Me.cboKenDTFrom.MaxLength = 9
        Me.cboKenDTFrom.Name = "cboKenDTFrom"
        Me.cboKenDTFrom.Size = New System.Drawing.Size(133, 20)
        Me.cboKenDTFrom.TabIndex = 3
        '
        'lblSKenDT
        '
        Me.lblSKenDT.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSKenDT.Location = New System.Drawing.Point(80, 24)
        Me.lblSKenDT.Name = "lblSKenDT"
        Me.lblSKenDT.Size = New System.Drawing.Size(56, 19)
        Me.lblSKenDT.TabIndex = 2
        Me.lblSKenDT.Text = "検収日"
        Me.lblSKenDT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpDetail
        '
        Me.grpDetail.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtDenNO14, Me.txtDenNO13, Me.txtDenNO12, Me.txtDenNO11, Me.txtDenNO10, Me.txtDenNO9, Me.txtDenNO8, Me.ChkPrint14, Me.ChkPrint13, Me.ChkPrint12, Me.ChkPrint11, Me.ChkPrint10, Me.ChkPrint9, Me.ChkPrint8, Me.cboSeiKbn14, Me.txtTax14, Me.txtKenDT14, Me.txtDenKbn14, Me.txtKin14, Me.cboSeiKbn13, Me.txtTax13, Me.txtKenDT13, Me.txtDenKbn13, Me.txtKin13, Me.cboSeiKbn12, Me.txtTax12, Me.txtKenDT12, Me.txtDenKbn12, Me.txtKin12, Me.cboSeiKbn11, Me.txtTax11, Me.txtKenDT11, Me.txtDenKbn11, Me.txtKin11, Me.cboSeiKbn10, Me.txtTax10, Me.txtKenDT10, Me.txtDenKbn10, Me.txtKin10, Me.cboSeiKbn9, Me.txtTax9, Me.txtKenDT9, Me.txtDenKbn9, Me.txtKin9, Me.cboSeiKbn8, Me.txtTax8, Me.txtKenDT8, Me.txtDenKbn8, Me.txtKin8, Me.cboSeiKbn7, Me.txtTax7, Me.txtKenDT7, Me.txtDenKbn7, Me.txtDenNO7, Me.ChkPrint7, Me.txtKin7, Me.cboSeiKbn6, Me.txtTax6, Me.txtKenDT6, Me.txtDenKbn6, Me.txtDenNO6, Me.ChkPrint6, Me.txtKin6, Me.cboSeiKbn5, Me.txtTax5, Me.txtKenDT5, Me.txtDenKbn5, Me.txtDenNO5, Me.ChkPrint5, Me.txtKin5, Me.cboSeiKbn4, Me.txtTax4, Me.txtKenDT4, Me.txtDenKbn4, Me.txtDenNO4, Me.ChkPrint4, Me.txtKin4, Me.cboSeiKbn3, Me.txtTax3, Me.txtKenDT3, Me.txtDenKbn3, Me.txtDenNO3, Me.ChkPrint3, Me.txtKin3, Me.cboSeiKbn2, Me.txtTax2, Me.txtKenDT2, Me.txtDenKbn2, Me.txtDenNO2, Me.ChkPrint2, Me.txtKin2, Me.cboSeiKbn1, Me.txtTax1, Me.lblKenDT, Me.txtKenDT1, Me.txtDenKbn1, Me.txtDenNO1, Me.ChkPrint1, Me.ctlVScrollBar, Me.lblDenNO, Me.lblSeiKbn, Me.lblKingaku, Me.lblSeiTax, Me.lblDenKbn, Me.lblMeisai, Me.txtKin1})
        Me.grpDetail.Location = New System.Drawing.Point(16, 303)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Size = New System.Drawing.Size(856, 336)
        Me.grpDetail.TabIndex = 2
        Me.grpDetail.TabStop = False
        '
        'txtDenNO14
        '
        Me.txtDenNO14.AllowLower = False
        Me.txtDenNO14.AllowNumber = False
        Me.txtDenNO14.AllowUpper = False
        Me.txtDenNO14.AutoSize = False
        Me.txtDenNO14.HankakuOnly = False
        Me.txtDenNO14.HighlightText = True
        Me.txtDenNO14.Location = New System.Drawing.Point(55, 282)
        Me.txtDenNO14.MaxLength = 50
        Me.txtDenNO14.Name = "txtDenNO14"
        Me.txtDenNO14.ReadOnly = True
        Me.txtDenNO14.Size = New System.Drawing.Size(137, 19)
        Me.txtDenNO14.TabIndex = 513
        Me.txtDenNO14.TabStop = False
        Me.txtDenNO14.Text = ""
        Me.txtDenNO14.ZenkakuOnly = False
        '
        'txtDenNO13
        '
        Me.txtDenNO13.AllowLower = False
        Me.txtDenNO13.AllowNumber = False
        Me.txtDenNO13.AllowUpper = False
        Me.txtDenNO13.AutoSize = False
        Me.txtDenNO13.HankakuOnly = False
        Me.txtDenNO13.HighlightText = True
        Me.txtDenNO13.Location = New System.Drawing.Point(55, 263)
        Me.txtDenNO13.MaxLength = 50
        Me.txtDenNO13.Name = "txtDenNO13"
        Me.txtDenNO13.ReadOnly = True
        Me.txtDenNO13.Size = New System.Drawing.Size(137, 19)
        Me.txtDenNO13.TabIndex = 506
        Me.txtDenNO13.TabStop = False
        Me.txtDenNO13.Text = ""
        Me.txtDenNO13.ZenkakuOnly = False
        '
        'txtDenNO12
        '
        Me.txtDenNO12.AllowLower = False
        Me.txtDenNO12.AllowNumber = False
        Me.txtDenNO12.AllowUpper = False
        Me.txtDenNO12.AutoSize = False
        Me.txtDenNO12.HankakuOnly = False
        Me.txtDenNO12.HighlightText = True
        Me.txtDenNO12.Location = New System.Drawing.Point(55, 244)
        Me.txtDenNO12.MaxLength = 50
        Me.txtDenNO12.Name = "txtDenNO12"
        Me.txtDenNO12.ReadOnly = True
        Me.txtDenNO12.Size = New System.Drawing.Size(137, 19)
        Me.txtDenNO12.TabIndex = 499
        Me.txtDenNO12.TabStop = False
        Me.txtDenNO12.Text = ""
        Me.txtDenNO12.ZenkakuOnly = False
        '
        'txtDenNO11
        '
        Me.txtDenNO11.AllowLower = False
        Me.txtDenNO11.AllowNumber = False
        Me.txtDenNO11.AllowUpper = False
        Me.txtDenNO11.AutoSize = False
        Me.txtDenNO11.HankakuOnly = False
        Me.txtDenNO11.HighlightText = True
        Me.txtDenNO11.Location = New System.Drawing.Point(55, 225)
        Me.txtDenNO11.MaxLength = 50
        Me.txtDenNO11.Name = "txtDenNO11"
        Me.txtDenNO11.ReadOnly = True
        Me.txtDenNO11.Size = New System.Drawing.Size(137, 19)
        Me.txtDenNO11.TabIndex = 492
        Me.txtDenNO11.TabStop = False
        Me.txtDenNO11.Text = ""
        Me.txtDenNO11.ZenkakuOnly = False
        '
        'txtDenNO10
        '
        Me.txtDenNO10.AllowLower = False
        Me.txtDenNO10.AllowNumber = False
        Me.txtDenNO10.AllowUpper = False
        Me.txtDenNO10.AutoSize = False
        Me.txtDenNO10.HankakuOnly = False
        Me.txtDenNO10.HighlightText = True
        Me.txtDenNO10.Location = New System.Drawing.Point(55, 206)
        Me.txtDenNO10.MaxLength = 50
        Me.txtDenNO10.Name = "txtDenNO10"
        Me.txtDenNO10.ReadOnly = True
        Me.txtDenNO10.Size = New System.Drawing.Size(137, 19)
        Me.txtDenNO10.TabIndex = 485
        Me.txtDenNO10.TabStop = False
        Me.txtDenNO10.Text = ""
        Me.txtDenNO10.ZenkakuOnly = False
        '
        'txtDenNO9
        '
        Me.txtDenNO9.AllowLower = False
        Me.txtDenNO9.AllowNumber = False
        Me.txtDenNO9.AllowUpper = False
        Me.txtDenNO9.AutoSize = False
        Me.txtDenNO9.HankakuOnly = False
        Me.txtDenNO9.HighlightText = True
        Me.txtDenNO9.Location = New System.Drawing.Point(55, 187)
        Me.txtDenNO9.MaxLength = 50
        Me.txtDenNO9.Name = "txtDenNO9"
        Me.txtDenNO9.ReadOnly = True
        Me.txtDenNO9.Size = New System.Drawing.Size(137, 19)
        Me.txtDenNO9.TabIndex = 478
        Me.txtDenNO9.TabStop = False
        Me.txtDenNO9.Text = ""
        Me.txtDenNO9.ZenkakuOnly = False
        '
        'txtDenNO8
        '
        Me.txtDenNO8.AllowLower = False
        Me.txtDenNO8.AllowNumber = False
        Me.txtDenNO8.AllowUpper = False
        Me.txtDenNO8.AutoSize = False
        Me.txtDenNO8.HankakuOnly = False
        Me.txtDenNO8.HighlightText = True
        Me.txtDenNO8.Location = New System.Drawing.Point(55, 168)
        Me.txtDenNO8.MaxLength = 50
        Me.txtDenNO8.Name = "txtDenNO8"
        Me.txtDenNO8.ReadOnly = True
        Me.txtDenNO8.Size = New System.Drawing.Size(137, 19)
        Me.txtDenNO8.TabIndex = 471
        Me.txtDenNO8.TabStop = False
        Me.txtDenNO8.Text = ""
        Me.txtDenNO8.ZenkakuOnly = False
        '
        'ChkPrint14
        '
        Me.ChkPrint14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint14.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint14.Checked = True
        Me.ChkPrint14.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrint14.Location = New System.Drawing.Point(10, 283)
        Me.ChkPrint14.Name = "ChkPrint14"
        Me.ChkPrint14.Size = New System.Drawing.Size(46, 17)
        Me.ChkPrint14.TabIndex = 524
        '
        'ChkPrint13
        '
        Me.ChkPrint13.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint13.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint13.Checked = True
        Me.ChkPrint13.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrint13.Location = New System.Drawing.Point(10, 264)
        Me.ChkPrint13.Name = "ChkPrint13"
        Me.ChkPrint13.Size = New System.Drawing.Size(46, 17)
        Me.ChkPrint13.TabIndex = 523
        '
        'ChkPrint12
        '
        Me.ChkPrint12.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint12.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint12.Checked = True
        Me.ChkPrint12.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrint12.Location = New System.Drawing.Point(10, 245)
        Me.ChkPrint12.Name = "ChkPrint12"
        Me.ChkPrint12.Size = New System.Drawing.Size(46, 17)
        Me.ChkPrint12.TabIndex = 522
        '
        'ChkPrint11
        '
        Me.ChkPrint11.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint11.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint11.Checked = True
        Me.ChkPrint11.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrint11.Location = New System.Drawing.Point(10, 226)
        Me.ChkPrint11.Name = "ChkPrint11"
        Me.ChkPrint11.Size = New System.Drawing.Size(46, 17)
        Me.ChkPrint11.TabIndex = 521
        '
        'ChkPrint10
        '
        Me.ChkPrint10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint10.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint10.Checked = True
        Me.ChkPrint10.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrint10.Location = New System.Drawing.Point(10, 207)
        Me.ChkPrint10.Name = "ChkPrint10"
        Me.ChkPrint10.Size = New System.Drawing.Size(46, 17)
        Me.ChkPrint10.TabIndex = 520
        '
        'ChkPrint9
        '
        Me.ChkPrint9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint9.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint9.Checked = True
        Me.ChkPrint9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrint9.Location = New System.Drawing.Point(10, 188)
        Me.ChkPrint9.Name = "ChkPrint9"
        Me.ChkPrint9.Size = New System.Drawing.Size(46, 17)
        Me.ChkPrint9.TabIndex = 519
        '
        'ChkPrint8
        '
        Me.ChkPrint8.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint8.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint8.Checked = True
        Me.ChkPrint8.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrint8.Location = New System.Drawing.Point(10, 169)
        Me.ChkPrint8.Name = "ChkPrint8"
        Me.ChkPrint8.Size = New System.Drawing.Size(46, 17)
        Me.ChkPrint8.TabIndex = 518
        '
        'cboSeiKbn14
        '
        Me.cboSeiKbn14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeiKbn14.Location = New System.Drawing.Point(656, 282)
        Me.cboSeiKbn14.MaxLength = 7
        Me.cboSeiKbn14.Name = "cboSeiKbn14"
        Me.cboSeiKbn14.Size = New System.Drawing.Size(112, 20)
        Me.cboSeiKbn14.Sorted = True
        Me.cboSeiKbn14.TabIndex = 517
        '
        'txtTax14
        '
        Me.txtTax14.DecimalPlace = 0
        Me.txtTax14.FormatText = "#,###,###,##0"
        Me.txtTax14.HighlightText = True
        Me.txtTax14.Location = New System.Drawing.Point(520, 282)
        Me.txtTax14.MaxLength = 50
        Me.txtTax14.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtTax14.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtTax14.Name = "txtTax14"
        Me.txtTax14.ReadOnly = True
        Me.txtTax14.Size = New System.Drawing.Size(136, 19)
        Me.txtTax14.TabIndex = 516
        Me.txtTax14.TabStop = False
        Me.txtTax14.Text = "0"
        Me.txtTax14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTax14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKenDT14
        '
        Me.txtKenDT14.AllowLower = False
        Me.txtKenDT14.AllowNumber = False
        Me.txtKenDT14.AllowUpper = False
        Me.txtKenDT14.AutoSize = False
        Me.txtKenDT14.HankakuOnly = False
        Me.txtKenDT14.HighlightText = True
        Me.txtKenDT14.Location = New System.Drawing.Point(288, 282)
        Me.txtKenDT14.MaxLength = 50
        Me.txtKenDT14.Name = "txtKenDT14"
        Me.txtKenDT14.ReadOnly = True
        Me.txtKenDT14.Size = New System.Drawing.Size(96, 19)
        Me.txtKenDT14.TabIndex = 515
        Me.txtKenDT14.TabStop = False
        Me.txtKenDT14.Text = ""
        Me.txtKenDT14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtKenDT14.ZenkakuOnly = False
        '
        'txtDenKbn14
        '
        Me.txtDenKbn14.AllowLower = False
        Me.txtDenKbn14.AllowNumber = False
        Me.txtDenKbn14.AllowUpper = False
        Me.txtDenKbn14.AutoSize = False
        Me.txtDenKbn14.HankakuOnly = False
        Me.txtDenKbn14.HighlightText = True
        Me.txtDenKbn14.Location = New System.Drawing.Point(192, 282)
        Me.txtDenKbn14.MaxLength = 50
        Me.txtDenKbn14.Name = "txtDenKbn14"
        Me.txtDenKbn14.ReadOnly = True
        Me.txtDenKbn14.Size = New System.Drawing.Size(96, 19)
        Me.txtDenKbn14.TabIndex = 511
        Me.txtDenKbn14.TabStop = False
        Me.txtDenKbn14.Text = ""
        Me.txtDenKbn14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDenKbn14.ZenkakuOnly = False
        '
        'txtKin14
        '
        Me.txtKin14.DecimalPlace = 0
        Me.txtKin14.FormatText = "###,###,###"
        Me.txtKin14.HighlightText = True
        Me.txtKin14.Location = New System.Drawing.Point(384, 282)
        Me.txtKin14.MaxLength = 50
        Me.txtKin14.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtKin14.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.txtKin14.Name = "txtKin14"
        Me.txtKin14.Size = New System.Drawing.Size(136, 19)
        Me.txtKin14.TabIndex = 512
        Me.txtKin14.TabStop = False
        Me.txtKin14.Text = ""
        Me.txtKin14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKin14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cboSeiKbn13
        '
        Me.cboSeiKbn13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeiKbn13.Location = New System.Drawing.Point(656, 263)
        Me.cboSeiKbn13.MaxLength = 7
        Me.cboSeiKbn13.Name = "cboSeiKbn13"
        Me.cboSeiKbn13.Size = New System.Drawing.Size(112, 20)
        Me.cboSeiKbn13.Sorted = True
        Me.cboSeiKbn13.TabIndex = 510
        '
        'txtTax13
        '
        Me.txtTax13.DecimalPlace = 0
        Me.txtTax13.FormatText = "#,###,###,##0"
        Me.txtTax13.HighlightText = True
        Me.txtTax13.Location = New System.Drawing.Point(520, 263)
        Me.txtTax13.MaxLength = 50
        Me.txtTax13.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtTax13.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtTax13.Name = "txtTax13"
        Me.txtTax13.ReadOnly = True
        Me.txtTax13.Size = New System.Drawing.Size(136, 19)
        Me.txtTax13.TabIndex = 509
        Me.txtTax13.TabStop = False
        Me.txtTax13.Text = "0"
        Me.txtTax13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTax13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKenDT13
        '
        Me.txtKenDT13.AllowLower = False
        Me.txtKenDT13.AllowNumber = False
        Me.txtKenDT13.AllowUpper = False
        Me.txtKenDT13.AutoSize = False
        Me.txtKenDT13.HankakuOnly = False
        Me.txtKenDT13.HighlightText = True
        Me.txtKenDT13.Location = New System.Drawing.Point(288, 263)
        Me.txtKenDT13.MaxLength = 50
        Me.txtKenDT13.Name = "txtKenDT13"
        Me.txtKenDT13.ReadOnly = True
        Me.txtKenDT13.Size = New System.Drawing.Size(96, 19)
        Me.txtKenDT13.TabIndex = 508
        Me.txtKenDT13.TabStop = False
        Me.txtKenDT13.Text = ""
        Me.txtKenDT13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtKenDT13.ZenkakuOnly = False
        '
        'txtDenKbn13
        '
        Me.txtDenKbn13.AllowLower = False
        Me.txtDenKbn13.AllowNumber = False
        Me.txtDenKbn13.AllowUpper = False
        Me.txtDenKbn13.AutoSize = False
        Me.txtDenKbn13.HankakuOnly = False
        Me.txtDenKbn13.HighlightText = True
        Me.txtDenKbn13.Location = New System.Drawing.Point(192, 263)
        Me.txtDenKbn13.MaxLength = 50
        Me.txtDenKbn13.Name = "txtDenKbn13"
        Me.txtDenKbn13.ReadOnly = True
        Me.txtDenKbn13.Size = New System.Drawing.Size(96, 19)
        Me.txtDenKbn13.TabIndex = 504
        Me.txtDenKbn13.TabStop = False
        Me.txtDenKbn13.Text = ""
        Me.txtDenKbn13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDenKbn13.ZenkakuOnly = False
        '
        'txtKin13
        '
        Me.txtKin13.DecimalPlace = 0
        Me.txtKin13.FormatText = "###,###,###"
        Me.txtKin13.HighlightText = True
        Me.txtKin13.Location = New System.Drawing.Point(384, 263)
        Me.txtKin13.MaxLength = 50
        Me.txtKin13.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtKin13.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.txtKin13.Name = "txtKin13"
        Me.txtKin13.Size = New System.Drawing.Size(136, 19)
        Me.txtKin13.TabIndex = 505
        Me.txtKin13.TabStop = False
        Me.txtKin13.Text = ""
        Me.txtKin13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKin13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cboSeiKbn12
        '
        Me.cboSeiKbn12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeiKbn12.Location = New System.Drawing.Point(656, 244)
        Me.cboSeiKbn12.MaxLength = 7
        Me.cboSeiKbn12.Name = "cboSeiKbn12"
        Me.cboSeiKbn12.Size = New System.Drawing.Size(112, 20)
        Me.cboSeiKbn12.Sorted = True
        Me.cboSeiKbn12.TabIndex = 503
        '
        'txtTax12
        '
        Me.txtTax12.DecimalPlace = 0
        Me.txtTax12.FormatText = "#,###,###,##0"
        Me.txtTax12.HighlightText = True
        Me.txtTax12.Location = New System.Drawing.Point(520, 244)
        Me.txtTax12.MaxLength = 50
        Me.txtTax12.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtTax12.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtTax12.Name = "txtTax12"
        Me.txtTax12.ReadOnly = True
        Me.txtTax12.Size = New System.Drawing.Size(136, 19)
        Me.txtTax12.TabIndex = 502
        Me.txtTax12.TabStop = False
        Me.txtTax12.Text = "0"
        Me.txtTax12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTax12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKenDT12
        '
        Me.txtKenDT12.AllowLower = False
        Me.txtKenDT12.AllowNumber = False
        Me.txtKenDT12.AllowUpper = False
        Me.txtKenDT12.AutoSize = False
        Me.txtKenDT12.HankakuOnly = False
        Me.txtKenDT12.HighlightText = True
        Me.txtKenDT12.Location = New System.Drawing.Point(288, 244)
        Me.txtKenDT12.MaxLength = 50
        Me.txtKenDT12.Name = "txtKenDT12"
        Me.txtKenDT12.ReadOnly = True
        Me.txtKenDT12.Size = New System.Drawing.Size(96, 19)
        Me.txtKenDT12.TabIndex = 501
        Me.txtKenDT12.TabStop = False
        Me.txtKenDT12.Text = ""
        Me.txtKenDT12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtKenDT12.ZenkakuOnly = False
        '
        'txtDenKbn12
        '
        Me.txtDenKbn12.AllowLower = False
        Me.txtDenKbn12.AllowNumber = False
        Me.txtDenKbn12.AllowUpper = False
        Me.txtDenKbn12.AutoSize = False
        Me.txtDenKbn12.HankakuOnly = False
        Me.txtDenKbn12.HighlightText = True
        Me.txtDenKbn12.Location = New System.Drawing.Point(192, 244)
        Me.txtDenKbn12.MaxLength = 50
        Me.txtDenKbn12.Name = "txtDenKbn12"
        Me.txtDenKbn12.ReadOnly = True
        Me.txtDenKbn12.Size = New System.Drawing.Size(96, 19)
        Me.txtDenKbn12.TabIndex = 497
        Me.txtDenKbn12.TabStop = False
        Me.txtDenKbn12.Text = ""
        Me.txtDenKbn12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDenKbn12.ZenkakuOnly = False
        '
        'txtKin12
        '
        Me.txtKin12.DecimalPlace = 0
        Me.txtKin12.FormatText = "###,###,###"
        Me.txtKin12.HighlightText = True
        Me.txtKin12.Location = New System.Drawing.Point(384, 244)
        Me.txtKin12.MaxLength = 50
        Me.txtKin12.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtKin12.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.txtKin12.Name = "txtKin12"
        Me.txtKin12.Size = New System.Drawing.Size(136, 19)
        Me.txtKin12.TabIndex = 498
        Me.txtKin12.TabStop = False
        Me.txtKin12.Text = ""
        Me.txtKin12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKin12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cboSeiKbn11
        '
        Me.cboSeiKbn11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeiKbn11.Location = New System.Drawing.Point(656, 225)
        Me.cboSeiKbn11.MaxLength = 7
        Me.cboSeiKbn11.Name = "cboSeiKbn11"
        Me.cboSeiKbn11.Size = New System.Drawing.Size(112, 20)
        Me.cboSeiKbn11.Sorted = True
        Me.cboSeiKbn11.TabIndex = 496
        '
        'txtTax11
        '
        Me.txtTax11.DecimalPlace = 0
        Me.txtTax11.FormatText = "#,###,###,##0"
        Me.txtTax11.HighlightText = True
        Me.txtTax11.Location = New System.Drawing.Point(520, 225)
        Me.txtTax11.MaxLength = 50
        Me.txtTax11.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtTax11.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtTax11.Name = "txtTax11"
        Me.txtTax11.ReadOnly = True
        Me.txtTax11.Size = New System.Drawing.Size(136, 19)
        Me.txtTax11.TabIndex = 495
        Me.txtTax11.TabStop = False
        Me.txtTax11.Text = "0"
        Me.txtTax11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTax11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKenDT11
        '
        Me.txtKenDT11.AllowLower = False
        Me.txtKenDT11.AllowNumber = False
        Me.txtKenDT11.AllowUpper = False
        Me.txtKenDT11.AutoSize = False
        Me.txtKenDT11.HankakuOnly = False
        Me.txtKenDT11.HighlightText = True
        Me.txtKenDT11.Location = New System.Drawing.Point(288, 225)
        Me.txtKenDT11.MaxLength = 50
        Me.txtKenDT11.Name = "txtKenDT11"
        Me.txtKenDT11.ReadOnly = True
        Me.txtKenDT11.Size = New System.Drawing.Size(96, 20)
        Me.txtKenDT11.TabIndex = 494
        Me.txtKenDT11.TabStop = False
        Me.txtKenDT11.Text = ""
        Me.txtKenDT11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtKenDT11.ZenkakuOnly = False
        '
        'txtDenKbn11
        '
        Me.txtDenKbn11.AllowLower = False
        Me.txtDenKbn11.AllowNumber = False
        Me.txtDenKbn11.AllowUpper = False
        Me.txtDenKbn11.AutoSize = False
        Me.txtDenKbn11.HankakuOnly = False
        Me.txtDenKbn11.HighlightText = True
        Me.txtDenKbn11.Location = New System.Drawing.Point(192, 225)
        Me.txtDenKbn11.MaxLength = 50
        Me.txtDenKbn11.Name = "txtDenKbn11"
        Me.txtDenKbn11.ReadOnly = True
        Me.txtDenKbn11.Size = New System.Drawing.Size(96, 19)
        Me.txtDenKbn11.TabIndex = 490
        Me.txtDenKbn11.TabStop = False
        Me.txtDenKbn11.Text = ""
        Me.txtDenKbn11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDenKbn11.ZenkakuOnly = False
        '
        'txtKin11
        '
        Me.txtKin11.DecimalPlace = 0
        Me.txtKin11.FormatText = "###,###,###"
        Me.txtKin11.HighlightText = True
        Me.txtKin11.Location = New System.Drawing.Point(384, 225)
        Me.txtKin11.MaxLength = 50
        Me.txtKin11.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtKin11.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.txtKin11.Name = "txtKin11"
        Me.txtKin11.Size = New System.Drawing.Size(136, 19)
        Me.txtKin11.TabIndex = 491
        Me.txtKin11.TabStop = False
        Me.txtKin11.Text = ""
        Me.txtKin11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKin11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cboSeiKbn10
        '
        Me.cboSeiKbn10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeiKbn10.Location = New System.Drawing.Point(656, 206)
        Me.cboSeiKbn10.MaxLength = 7
        Me.cboSeiKbn10.Name = "cboSeiKbn10"
        Me.cboSeiKbn10.Size = New System.Drawing.Size(112, 20)
        Me.cboSeiKbn10.Sorted = True
        Me.cboSeiKbn10.TabIndex = 489
        '
        'txtTax10
        '
        Me.txtTax10.DecimalPlace = 0
        Me.txtTax10.FormatText = "#,###,###,##0"
        Me.txtTax10.HighlightText = True
        Me.txtTax10.Location = New System.Drawing.Point(520, 206)
        Me.txtTax10.MaxLength = 50
        Me.txtTax10.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtTax10.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtTax10.Name = "txtTax10"
        Me.txtTax10.ReadOnly = True
        Me.txtTax10.Size = New System.Drawing.Size(136, 19)
        Me.txtTax10.TabIndex = 488
        Me.txtTax10.TabStop = False
        Me.txtTax10.Text = "0"
        Me.txtTax10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTax10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKenDT10
        '
        Me.txtKenDT10.AllowLower = False
        Me.txtKenDT10.AllowNumber = False
        Me.txtKenDT10.AllowUpper = False
        Me.txtKenDT10.AutoSize = False
        Me.txtKenDT10.HankakuOnly = False
        Me.txtKenDT10.HighlightText = True
        Me.txtKenDT10.Location = New System.Drawing.Point(288, 206)
        Me.txtKenDT10.MaxLength = 50
        Me.txtKenDT10.Name = "txtKenDT10"
        Me.txtKenDT10.ReadOnly = True
        Me.txtKenDT10.Size = New System.Drawing.Size(96, 19)
        Me.txtKenDT10.TabIndex = 487
        Me.txtKenDT10.TabStop = False
        Me.txtKenDT10.Text = ""
        Me.txtKenDT10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtKenDT10.ZenkakuOnly = False
        '
        'txtDenKbn10
        '
        Me.txtDenKbn10.AllowLower = False
        Me.txtDenKbn10.AllowNumber = False
        Me.txtDenKbn10.AllowUpper = False
        Me.txtDenKbn10.AutoSize = False
        Me.txtDenKbn10.HankakuOnly = False
        Me.txtDenKbn10.HighlightText = True
        Me.txtDenKbn10.Location = New System.Drawing.Point(192, 206)
        Me.txtDenKbn10.MaxLength = 50
        Me.txtDenKbn10.Name = "txtDenKbn10"
        Me.txtDenKbn10.ReadOnly = True
        Me.txtDenKbn10.Size = New System.Drawing.Size(96, 19)
        Me.txtDenKbn10.TabIndex = 483
        Me.txtDenKbn10.TabStop = False
        Me.txtDenKbn10.Text = ""
        Me.txtDenKbn10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDenKbn10.ZenkakuOnly = False
        '
        'txtKin10
        '
        Me.txtKin10.DecimalPlace = 0
        Me.txtKin10.FormatText = "###,###,###"
        Me.txtKin10.HighlightText = True
        Me.txtKin10.Location = New System.Drawing.Point(384, 206)
        Me.txtKin10.MaxLength = 50
        Me.txtKin10.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtKin10.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.txtKin10.Name = "txtKin10"
        Me.txtKin10.Size = New System.Drawing.Size(136, 19)
        Me.txtKin10.TabIndex = 484
        Me.txtKin10.TabStop = False
        Me.txtKin10.Text = ""
        Me.txtKin10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKin10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cboSeiKbn9
        '
        Me.cboSeiKbn9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeiKbn9.Location = New System.Drawing.Point(656, 187)
        Me.cboSeiKbn9.MaxLength = 7
        Me.cboSeiKbn9.Name = "cboSeiKbn9"
        Me.cboSeiKbn9.Size = New System.Drawing.Size(112, 20)
        Me.cboSeiKbn9.Sorted = True
        Me.cboSeiKbn9.TabIndex = 482
        '
        'txtTax9
        '
        Me.txtTax9.DecimalPlace = 0
        Me.txtTax9.FormatText = "#,###,###,##0"
        Me.txtTax9.HighlightText = True
        Me.txtTax9.Location = New System.Drawing.Point(520, 187)
        Me.txtTax9.MaxLength = 50
        Me.txtTax9.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtTax9.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtTax9.Name = "txtTax9"
        Me.txtTax9.ReadOnly = True
        Me.txtTax9.Size = New System.Drawing.Size(136, 19)
        Me.txtTax9.TabIndex = 481
        Me.txtTax9.TabStop = False
        Me.txtTax9.Text = "0"
        Me.txtTax9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTax9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKenDT9
        '
        Me.txtKenDT9.AllowLower = False
        Me.txtKenDT9.AllowNumber = False
        Me.txtKenDT9.AllowUpper = False
        Me.txtKenDT9.AutoSize = False
        Me.txtKenDT9.HankakuOnly = False
        Me.txtKenDT9.HighlightText = True
        Me.txtKenDT9.Location = New System.Drawing.Point(288, 187)
        Me.txtKenDT9.MaxLength = 50
        Me.txtKenDT9.Name = "txtKenDT9"
        Me.txtKenDT9.ReadOnly = True
        Me.txtKenDT9.Size = New System.Drawing.Size(96, 19)
        Me.txtKenDT9.TabIndex = 480
        Me.txtKenDT9.TabStop = False
        Me.txtKenDT9.Text = ""
        Me.txtKenDT9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtKenDT9.ZenkakuOnly = False
        '
        'txtDenKbn9
        '
        Me.txtDenKbn9.AllowLower = False
        Me.txtDenKbn9.AllowNumber = False
        Me.txtDenKbn9.AllowUpper = False
        Me.txtDenKbn9.AutoSize = False
        Me.txtDenKbn9.HankakuOnly = False
        Me.txtDenKbn9.HighlightText = True
        Me.txtDenKbn9.Location = New System.Drawing.Point(192, 187)
        Me.txtDenKbn9.MaxLength = 50
        Me.txtDenKbn9.Name = "txtDenKbn9"
        Me.txtDenKbn9.ReadOnly = True
        Me.txtDenKbn9.Size = New System.Drawing.Size(96, 19)
        Me.txtDenKbn9.TabIndex = 476
        Me.txtDenKbn9.TabStop = False
        Me.txtDenKbn9.Text = ""
        Me.txtDenKbn9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDenKbn9.ZenkakuOnly = False
        '
        'txtKin9
        '
        Me.txtKin9.DecimalPlace = 0
        Me.txtKin9.FormatText = "###,###,###"
        Me.txtKin9.HighlightText = True
        Me.txtKin9.Location = New System.Drawing.Point(384, 187)
        Me.txtKin9.MaxLength = 50
        Me.txtKin9.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtKin9.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.txtKin9.Name = "txtKin9"
        Me.txtKin9.Size = New System.Drawing.Size(136, 19)
        Me.txtKin9.TabIndex = 477
        Me.txtKin9.TabStop = False
        Me.txtKin9.Text = ""
        Me.txtKin9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKin9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cboSeiKbn8
        '
        Me.cboSeiKbn8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeiKbn8.Location = New System.Drawing.Point(656, 168)
        Me.cboSeiKbn8.MaxLength = 7
        Me.cboSeiKbn8.Name = "cboSeiKbn8"
        Me.cboSeiKbn8.Size = New System.Drawing.Size(112, 20)
        Me.cboSeiKbn8.Sorted = True
        Me.cboSeiKbn8.TabIndex = 475
        '
        'txtTax8
        '
        Me.txtTax8.DecimalPlace = 0
        Me.txtTax8.FormatText = "#,###,###,##0"
        Me.txtTax8.HighlightText = True
        Me.txtTax8.Location = New System.Drawing.Point(520, 168)
        Me.txtTax8.MaxLength = 50
        Me.txtTax8.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtTax8.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtTax8.Name = "txtTax8"
        Me.txtTax8.ReadOnly = True
        Me.txtTax8.Size = New System.Drawing.Size(136, 19)
        Me.txtTax8.TabIndex = 474
        Me.txtTax8.TabStop = False
        Me.txtTax8.Text = "0"
        Me.txtTax8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTax8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKenDT8
        '
        Me.txtKenDT8.AllowLower = False
        Me.txtKenDT8.AllowNumber = False
        Me.txtKenDT8.AllowUpper = False
        Me.txtKenDT8.AutoSize = False
        Me.txtKenDT8.HankakuOnly = False
        Me.txtKenDT8.HighlightText = True
        Me.txtKenDT8.Location = New System.Drawing.Point(288, 168)
        Me.txtKenDT8.MaxLength = 50
        Me.txtKenDT8.Name = "txtKenDT8"
        Me.txtKenDT8.ReadOnly = True
        Me.txtKenDT8.Size = New System.Drawing.Size(96, 19)
        Me.txtKenDT8.TabIndex = 473
        Me.txtKenDT8.TabStop = False
        Me.txtKenDT8.Text = ""
        Me.txtKenDT8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtKenDT8.ZenkakuOnly = False
        '
        'txtDenKbn8
        '
        Me.txtDenKbn8.AllowLower = False
        Me.txtDenKbn8.AllowNumber = False
        Me.txtDenKbn8.AllowUpper = False
        Me.txtDenKbn8.AutoSize = False
        Me.txtDenKbn8.HankakuOnly = False
        Me.txtDenKbn8.HighlightText = True
        Me.txtDenKbn8.Location = New System.Drawing.Point(192, 168)
        Me.txtDenKbn8.MaxLength = 50
        Me.txtDenKbn8.Name = "txtDenKbn8"
        Me.txtDenKbn8.ReadOnly = True
        Me.txtDenKbn8.Size = New System.Drawing.Size(96, 19)
        Me.txtDenKbn8.TabIndex = 469
        Me.txtDenKbn8.TabStop = False
        Me.txtDenKbn8.Text = ""
        Me.txtDenKbn8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDenKbn8.ZenkakuOnly = False
        '
        'txtKin8
        '
        Me.txtKin8.DecimalPlace = 0
        Me.txtKin8.FormatText = "###,###,###"
        Me.txtKin8.HighlightText = True
        Me.txtKin8.Location = New System.Drawing.Point(384, 168)
        Me.txtKin8.MaxLength = 50
        Me.txtKin8.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtKin8.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.txtKin8.Name = "txtKin8"
        Me.txtKin8.Size = New System.Drawing.Size(136, 19)
        Me.txtKin8.TabIndex = 470
        Me.txtKin8.TabStop = False
        Me.txtKin8.Text = ""
        Me.txtKin8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKin8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cboSeiKbn7
        '
        Me.cboSeiKbn7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeiKbn7.Location = New System.Drawing.Point(656, 149)
        Me.cboSeiKbn7.MaxLength = 7
        Me.cboSeiKbn7.Name = "cboSeiKbn7"
        Me.cboSeiKbn7.Size = New System.Drawing.Size(112, 20)
        Me.cboSeiKbn7.Sorted = True
        Me.cboSeiKbn7.TabIndex = 468
        '
        'txtTax7
        '
        Me.txtTax7.DecimalPlace = 0
        Me.txtTax7.FormatText = "#,###,###,##0"
        Me.txtTax7.HighlightText = True
        Me.txtTax7.Location = New System.Drawing.Point(520, 149)
        Me.txtTax7.MaxLength = 50
        Me.txtTax7.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtTax7.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtTax7.Name = "txtTax7"
        Me.txtTax7.ReadOnly = True
        Me.txtTax7.Size = New System.Drawing.Size(136, 19)
        Me.txtTax7.TabIndex = 467
        Me.txtTax7.TabStop = False
        Me.txtTax7.Text = "0"
        Me.txtTax7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTax7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKenDT7
        '
        Me.txtKenDT7.AllowLower = False
        Me.txtKenDT7.AllowNumber = False
        Me.txtKenDT7.AllowUpper = False
        Me.txtKenDT7.AutoSize = False
        Me.txtKenDT7.HankakuOnly = False
        Me.txtKenDT7.HighlightText = True
        Me.txtKenDT7.Location = New System.Drawing.Point(288, 149)
        Me.txtKenDT7.MaxLength = 50
        Me.txtKenDT7.Name = "txtKenDT7"
        Me.txtKenDT7.ReadOnly = True
        Me.txtKenDT7.Size = New System.Drawing.Size(96, 19)
        Me.txtKenDT7.TabIndex = 466
        Me.txtKenDT7.TabStop = False
        Me.txtKenDT7.Text = ""
        Me.txtKenDT7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtKenDT7.ZenkakuOnly = False
        '
        'txtDenKbn7
        '
        Me.txtDenKbn7.AllowLower = False
        Me.txtDenKbn7.AllowNumber = False
        Me.txtDenKbn7.AllowUpper = False
        Me.txtDenKbn7.AutoSize = False
        Me.txtDenKbn7.HankakuOnly = False
        Me.txtDenKbn7.HighlightText = True
        Me.txtDenKbn7.Location = New System.Drawing.Point(192, 149)
        Me.txtDenKbn7.MaxLength = 50
        Me.txtDenKbn7.Name = "txtDenKbn7"
        Me.txtDenKbn7.ReadOnly = True
        Me.txtDenKbn7.Size = New System.Drawing.Size(96, 19)
        Me.txtDenKbn7.TabIndex = 462
        Me.txtDenKbn7.TabStop = False
        Me.txtDenKbn7.Text = ""
        Me.txtDenKbn7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDenKbn7.ZenkakuOnly = False
        '
        'txtDenNO7
        '
        Me.txtDenNO7.AllowLower = False
        Me.txtDenNO7.AllowNumber = False
        Me.txtDenNO7.AllowUpper = False
        Me.txtDenNO7.AutoSize = False
        Me.txtDenNO7.HankakuOnly = False
        Me.txtDenNO7.HighlightText = True
        Me.txtDenNO7.Location = New System.Drawing.Point(55, 149)
        Me.txtDenNO7.MaxLength = 50
        Me.txtDenNO7.Name = "txtDenNO7"
        Me.txtDenNO7.ReadOnly = True
        Me.txtDenNO7.Size = New System.Drawing.Size(137, 19)
        Me.txtDenNO7.TabIndex = 464
        Me.txtDenNO7.TabStop = False
        Me.txtDenNO7.Text = ""
        Me.txtDenNO7.ZenkakuOnly = False
        '
        'ChkPrint7
        '
        Me.ChkPrint7.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint7.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint7.Checked = True
        Me.ChkPrint7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrint7.Location = New System.Drawing.Point(10, 150)
        Me.ChkPrint7.Name = "ChkPrint7"
        Me.ChkPrint7.Size = New System.Drawing.Size(46, 17)
        Me.ChkPrint7.TabIndex = 461
        '
        'txtKin7
        '
        Me.txtKin7.DecimalPlace = 0
        Me.txtKin7.FormatText = "###,###,###"
        Me.txtKin7.HighlightText = True
        Me.txtKin7.Location = New System.Drawing.Point(384, 149)
        Me.txtKin7.MaxLength = 50
        Me.txtKin7.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtKin7.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.txtKin7.Name = "txtKin7"
        Me.txtKin7.Size = New System.Drawing.Size(136, 19)
        Me.txtKin7.TabIndex = 463
        Me.txtKin7.TabStop = False
        Me.txtKin7.Text = ""
        Me.txtKin7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKin7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cboSeiKbn6
        '
        Me.cboSeiKbn6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeiKbn6.Location = New System.Drawing.Point(656, 130)
        Me.cboSeiKbn6.MaxLength = 7
        Me.cboSeiKbn6.Name = "cboSeiKbn6"
        Me.cboSeiKbn6.Size = New System.Drawing.Size(112, 20)
        Me.cboSeiKbn6.Sorted = True
        Me.cboSeiKbn6.TabIndex = 460
        '
        'txtTax6
        '
        Me.txtTax6.DecimalPlace = 0
        Me.txtTax6.FormatText = "#,###,###,##0"
        Me.txtTax6.HighlightText = True
        Me.txtTax6.Location = New System.Drawing.Point(520, 130)
        Me.txtTax6.MaxLength = 50
        Me.txtTax6.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtTax6.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtTax6.Name = "txtTax6"
        Me.txtTax6.ReadOnly = True
        Me.txtTax6.Size = New System.Drawing.Size(136, 19)
        Me.txtTax6.TabIndex = 459
        Me.txtTax6.TabStop = False
        Me.txtTax6.Text = "0"
        Me.txtTax6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTax6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKenDT6
        '
        Me.txtKenDT6.AllowLower = False
        Me.txtKenDT6.AllowNumber = False
        Me.txtKenDT6.AllowUpper = False
        Me.txtKenDT6.AutoSize = False
        Me.txtKenDT6.HankakuOnly = False
        Me.txtKenDT6.HighlightText = True
        Me.txtKenDT6.Location = New System.Drawing.Point(288, 130)
        Me.txtKenDT6.MaxLength = 50
        Me.txtKenDT6.Name = "txtKenDT6"
        Me.txtKenDT6.ReadOnly = True
        Me.txtKenDT6.Size = New System.Drawing.Size(96, 19)
        Me.txtKenDT6.TabIndex = 458
        Me.txtKenDT6.TabStop = False
        Me.txtKenDT6.Text = ""
        Me.txtKenDT6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtKenDT6.ZenkakuOnly = False
        '
        'txtDenKbn6
        '
        Me.txtDenKbn6.AllowLower = False
        Me.txtDenKbn6.AllowNumber = False
        Me.txtDenKbn6.AllowUpper = False
        Me.txtDenKbn6.AutoSize = False
        Me.txtDenKbn6.HankakuOnly = False
        Me.txtDenKbn6.HighlightText = True
        Me.txtDenKbn6.Location = New System.Drawing.Point(192, 130)
        Me.txtDenKbn6.MaxLength = 50
        Me.txtDenKbn6.Name = "txtDenKbn6"
        Me.txtDenKbn6.ReadOnly = True
        Me.txtDenKbn6.Size = New System.Drawing.Size(96, 19)
        Me.txtDenKbn6.TabIndex = 454
        Me.txtDenKbn6.TabStop = False
        Me.txtDenKbn6.Text = ""
        Me.txtDenKbn6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDenKbn6.ZenkakuOnly = False
        '
        'txtDenNO6
        '
        Me.txtDenNO6.AllowLower = False
        Me.txtDenNO6.AllowNumber = False
        Me.txtDenNO6.AllowUpper = False
        Me.txtDenNO6.AutoSize = False
        Me.txtDenNO6.HankakuOnly = False
        Me.txtDenNO6.HighlightText = True
        Me.txtDenNO6.Location = New System.Drawing.Point(55, 130)
        Me.txtDenNO6.MaxLength = 50
        Me.txtDenNO6.Name = "txtDenNO6"
        Me.txtDenNO6.ReadOnly = True
        Me.txtDenNO6.Size = New System.Drawing.Size(137, 19)
        Me.txtDenNO6.TabIndex = 456
        Me.txtDenNO6.TabStop = False
        Me.txtDenNO6.Text = ""
        Me.txtDenNO6.ZenkakuOnly = False
        '
        'ChkPrint6
        '
        Me.ChkPrint6.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint6.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint6.Checked = True
        Me.ChkPrint6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrint6.Location = New System.Drawing.Point(10, 131)
        Me.ChkPrint6.Name = "ChkPrint6"
        Me.ChkPrint6.Size = New System.Drawing.Size(46, 17)
        Me.ChkPrint6.TabIndex = 453
        '
        'txtKin6
        '
        Me.txtKin6.DecimalPlace = 0
        Me.txtKin6.FormatText = "###,###,###"
        Me.txtKin6.HighlightText = True
        Me.txtKin6.Location = New System.Drawing.Point(384, 130)
        Me.txtKin6.MaxLength = 50
        Me.txtKin6.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtKin6.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.txtKin6.Name = "txtKin6"
        Me.txtKin6.Size = New System.Drawing.Size(136, 19)
        Me.txtKin6.TabIndex = 455
        Me.txtKin6.TabStop = False
        Me.txtKin6.Text = ""
        Me.txtKin6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKin6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cboSeiKbn5
        '
        Me.cboSeiKbn5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeiKbn5.Location = New System.Drawing.Point(656, 111)
        Me.cboSeiKbn5.MaxLength = 7
        Me.cboSeiKbn5.Name = "cboSeiKbn5"
        Me.cboSeiKbn5.Size = New System.Drawing.Size(112, 20)
        Me.cboSeiKbn5.Sorted = True
        Me.cboSeiKbn5.TabIndex = 452
        '
        'txtTax5
        '
        Me.txtTax5.DecimalPlace = 0
        Me.txtTax5.FormatText = "#,###,###,##0"
        Me.txtTax5.HighlightText = True
        Me.txtTax5.Location = New System.Drawing.Point(520, 111)
        Me.txtTax5.MaxLength = 50
        Me.txtTax5.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtTax5.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtTax5.Name = "txtTax5"
        Me.txtTax5.ReadOnly = True
        Me.txtTax5.Size = New System.Drawing.Size(136, 19)
        Me.txtTax5.TabIndex = 451
        Me.txtTax5.TabStop = False
        Me.txtTax5.Text = "0"
        Me.txtTax5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTax5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKenDT5
        '
        Me.txtKenDT5.AllowLower = False
        Me.txtKenDT5.AllowNumber = False
        Me.txtKenDT5.AllowUpper = False
        Me.txtKenDT5.AutoSize = False
        Me.txtKenDT5.HankakuOnly = False
        Me.txtKenDT5.HighlightText = True
        Me.txtKenDT5.Location = New System.Drawing.Point(288, 111)
        Me.txtKenDT5.MaxLength = 50
        Me.txtKenDT5.Name = "txtKenDT5"
        Me.txtKenDT5.ReadOnly = True
        Me.txtKenDT5.Size = New System.Drawing.Size(96, 19)
        Me.txtKenDT5.TabIndex = 450
        Me.txtKenDT5.TabStop = False
        Me.txtKenDT5.Text = ""
        Me.txtKenDT5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtKenDT5.ZenkakuOnly = False
        '
        'txtDenKbn5
        '
        Me.txtDenKbn5.AllowLower = False
        Me.txtDenKbn5.AllowNumber = False
        Me.txtDenKbn5.AllowUpper = False
        Me.txtDenKbn5.AutoSize = False
        Me.txtDenKbn5.HankakuOnly = False
        Me.txtDenKbn5.HighlightText = True
        Me.txtDenKbn5.Location = New System.Drawing.Point(192, 111)
        Me.txtDenKbn5.MaxLength = 50
        Me.txtDenKbn5.Name = "txtDenKbn5"
        Me.txtDenKbn5.ReadOnly = True
        Me.txtDenKbn5.Size = New System.Drawing.Size(96, 19)
        Me.txtDenKbn5.TabIndex = 446
        Me.txtDenKbn5.TabStop = False
        Me.txtDenKbn5.Text = ""
        Me.txtDenKbn5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDenKbn5.ZenkakuOnly = False
        '
        'txtDenNO5
        '
        Me.txtDenNO5.AllowLower = False
        Me.txtDenNO5.AllowNumber = False
        Me.txtDenNO5.AllowUpper = False
        Me.txtDenNO5.AutoSize = False
        Me.txtDenNO5.HankakuOnly = False
        Me.txtDenNO5.HighlightText = True
        Me.txtDenNO5.Location = New System.Drawing.Point(55, 111)
        Me.txtDenNO5.MaxLength = 50
        Me.txtDenNO5.Name = "txtDenNO5"
        Me.txtDenNO5.ReadOnly = True
        Me.txtDenNO5.Size = New System.Drawing.Size(137, 19)
        Me.txtDenNO5.TabIndex = 448
        Me.txtDenNO5.TabStop = False
        Me.txtDenNO5.Text = ""
        Me.txtDenNO5.ZenkakuOnly = False
        '
        'ChkPrint5
        '
        Me.ChkPrint5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint5.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint5.Checked = True
        Me.ChkPrint5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrint5.Location = New System.Drawing.Point(10, 112)
        Me.ChkPrint5.Name = "ChkPrint5"
        Me.ChkPrint5.Size = New System.Drawing.Size(46, 17)
        Me.ChkPrint5.TabIndex = 445
        '
        'txtKin5
        '
        Me.txtKin5.DecimalPlace = 0
        Me.txtKin5.FormatText = "###,###,###"
        Me.txtKin5.HighlightText = True
        Me.txtKin5.Location = New System.Drawing.Point(384, 111)
        Me.txtKin5.MaxLength = 50
        Me.txtKin5.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtKin5.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.txtKin5.Name = "txtKin5"
        Me.txtKin5.Size = New System.Drawing.Size(136, 19)
        Me.txtKin5.TabIndex = 447
        Me.txtKin5.TabStop = False
        Me.txtKin5.Text = ""
        Me.txtKin5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKin5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cboSeiKbn4
        '
        Me.cboSeiKbn4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeiKbn4.Location = New System.Drawing.Point(656, 92)
        Me.cboSeiKbn4.MaxLength = 7
        Me.cboSeiKbn4.Name = "cboSeiKbn4"
        Me.cboSeiKbn4.Size = New System.Drawing.Size(112, 20)
        Me.cboSeiKbn4.Sorted = True
        Me.cboSeiKbn4.TabIndex = 444
        '
        'txtTax4
        '
        Me.txtTax4.DecimalPlace = 0
        Me.txtTax4.FormatText = "#,###,###,##0"
        Me.txtTax4.HighlightText = True
        Me.txtTax4.Location = New System.Drawing.Point(520, 92)
        Me.txtTax4.MaxLength = 50
        Me.txtTax4.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtTax4.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtTax4.Name = "txtTax4"
        Me.txtTax4.ReadOnly = True
        Me.txtTax4.Size = New System.Drawing.Size(136, 19)
        Me.txtTax4.TabIndex = 443
        Me.txtTax4.TabStop = False
        Me.txtTax4.Text = "0"
        Me.txtTax4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTax4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKenDT4
        '
        Me.txtKenDT4.AllowLower = False
        Me.txtKenDT4.AllowNumber = False
        Me.txtKenDT4.AllowUpper = False
        Me.txtKenDT4.AutoSize = False
        Me.txtKenDT4.HankakuOnly = False
        Me.txtKenDT4.HighlightText = True
        Me.txtKenDT4.Location = New System.Drawing.Point(288, 92)
        Me.txtKenDT4.MaxLength = 50
        Me.txtKenDT4.Name = "txtKenDT4"
        Me.txtKenDT4.ReadOnly = True
        Me.txtKenDT4.Size = New System.Drawing.Size(96, 19)
        Me.txtKenDT4.TabIndex = 442
        Me.txtKenDT4.TabStop = False
        Me.txtKenDT4.Text = ""
        Me.txtKenDT4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtKenDT4.ZenkakuOnly = False
        '
        'txtDenKbn4
        '
        Me.txtDenKbn4.AllowLower = False
        Me.txtDenKbn4.AllowNumber = False
        Me.txtDenKbn4.AllowUpper = False
        Me.txtDenKbn4.AutoSize = False
        Me.txtDenKbn4.HankakuOnly = False
        Me.txtDenKbn4.HighlightText = True
        Me.txtDenKbn4.Location = New System.Drawing.Point(192, 92)
        Me.txtDenKbn4.MaxLength = 50
        Me.txtDenKbn4.Name = "txtDenKbn4"
        Me.txtDenKbn4.ReadOnly = True
        Me.txtDenKbn4.Size = New System.Drawing.Size(96, 19)
        Me.txtDenKbn4.TabIndex = 438
        Me.txtDenKbn4.TabStop = False
        Me.txtDenKbn4.Text = ""
        Me.txtDenKbn4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDenKbn4.ZenkakuOnly = False
        '
        'txtDenNO4
        '
        Me.txtDenNO4.AllowLower = False
        Me.txtDenNO4.AllowNumber = False
        Me.txtDenNO4.AllowUpper = False
        Me.txtDenNO4.AutoSize = False
        Me.txtDenNO4.HankakuOnly = False
        Me.txtDenNO4.HighlightText = True
        Me.txtDenNO4.Location = New System.Drawing.Point(55, 92)
        Me.txtDenNO4.MaxLength = 50
        Me.txtDenNO4.Name = "txtDenNO4"
        Me.txtDenNO4.ReadOnly = True
        Me.txtDenNO4.Size = New System.Drawing.Size(137, 19)
        Me.txtDenNO4.TabIndex = 440
        Me.txtDenNO4.TabStop = False
        Me.txtDenNO4.Text = ""
        Me.txtDenNO4.ZenkakuOnly = False
        '
        'ChkPrint4
        '
        Me.ChkPrint4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint4.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint4.Checked = True
        Me.ChkPrint4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrint4.Location = New System.Drawing.Point(10, 93)
        Me.ChkPrint4.Name = "ChkPrint4"
        Me.ChkPrint4.Size = New System.Drawing.Size(46, 17)
        Me.ChkPrint4.TabIndex = 437
        '
        'txtKin4
        '
        Me.txtKin4.DecimalPlace = 0
        Me.txtKin4.FormatText = "###,###,###"
        Me.txtKin4.HighlightText = True
        Me.txtKin4.Location = New System.Drawing.Point(384, 92)
        Me.txtKin4.MaxLength = 50
        Me.txtKin4.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtKin4.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.txtKin4.Name = "txtKin4"
        Me.txtKin4.Size = New System.Drawing.Size(136, 19)
        Me.txtKin4.TabIndex = 439
        Me.txtKin4.TabStop = False
        Me.txtKin4.Text = ""
        Me.txtKin4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKin4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cboSeiKbn3
        '
        Me.cboSeiKbn3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeiKbn3.Location = New System.Drawing.Point(656, 73)
        Me.cboSeiKbn3.MaxLength = 7
        Me.cboSeiKbn3.Name = "cboSeiKbn3"
        Me.cboSeiKbn3.Size = New System.Drawing.Size(112, 20)
        Me.cboSeiKbn3.Sorted = True
        Me.cboSeiKbn3.TabIndex = 436
        '
        'txtTax3
        '
        Me.txtTax3.DecimalPlace = 0
        Me.txtTax3.FormatText = "#,###,###,##0"
        Me.txtTax3.HighlightText = True
        Me.txtTax3.Location = New System.Drawing.Point(520, 73)
        Me.txtTax3.MaxLength = 50
        Me.txtTax3.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtTax3.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtTax3.Name = "txtTax3"
        Me.txtTax3.ReadOnly = True
        Me.txtTax3.Size = New System.Drawing.Size(136, 19)
        Me.txtTax3.TabIndex = 435
        Me.txtTax3.TabStop = False
        Me.txtTax3.Text = "0"
        Me.txtTax3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTax3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKenDT3
        '
        Me.txtKenDT3.AllowLower = False
        Me.txtKenDT3.AllowNumber = False
        Me.txtKenDT3.AllowUpper = False
        Me.txtKenDT3.AutoSize = False
        Me.txtKenDT3.HankakuOnly = False
        Me.txtKenDT3.HighlightText = True
        Me.txtKenDT3.Location = New System.Drawing.Point(288, 73)
        Me.txtKenDT3.MaxLength = 50
        Me.txtKenDT3.Name = "txtKenDT3"
        Me.txtKenDT3.ReadOnly = True
        Me.txtKenDT3.Size = New System.Drawing.Size(96, 19)
        Me.txtKenDT3.TabIndex = 434
        Me.txtKenDT3.TabStop = False
        Me.txtKenDT3.Text = ""
        Me.txtKenDT3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtKenDT3.ZenkakuOnly = False
        '
        'txtDenKbn3
        '
        Me.txtDenKbn3.AllowLower = False
        Me.txtDenKbn3.AllowNumber = False
        Me.txtDenKbn3.AllowUpper = False
        Me.txtDenKbn3.AutoSize = False
        Me.txtDenKbn3.HankakuOnly = False
        Me.txtDenKbn3.HighlightText = True
        Me.txtDenKbn3.Location = New System.Drawing.Point(192, 73)
        Me.txtDenKbn3.MaxLength = 50
        Me.txtDenKbn3.Name = "txtDenKbn3"
        Me.txtDenKbn3.ReadOnly = True
        Me.txtDenKbn3.Size = New System.Drawing.Size(96, 19)
        Me.txtDenKbn3.TabIndex = 430
        Me.txtDenKbn3.TabStop = False
        Me.txtDenKbn3.Text = ""
        Me.txtDenKbn3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDenKbn3.ZenkakuOnly = False
        '
        'txtDenNO3
        '
        Me.txtDenNO3.AllowLower = False
        Me.txtDenNO3.AllowNumber = False
        Me.txtDenNO3.AllowUpper = False
        Me.txtDenNO3.AutoSize = False
        Me.txtDenNO3.HankakuOnly = False
        Me.txtDenNO3.HighlightText = True
        Me.txtDenNO3.Location = New System.Drawing.Point(55, 73)
        Me.txtDenNO3.MaxLength = 50
        Me.txtDenNO3.Name = "txtDenNO3"
        Me.txtDenNO3.ReadOnly = True
        Me.txtDenNO3.Size = New System.Drawing.Size(137, 19)
        Me.txtDenNO3.TabIndex = 432
        Me.txtDenNO3.TabStop = False
        Me.txtDenNO3.Text = ""
        Me.txtDenNO3.ZenkakuOnly = False
        '
        'ChkPrint3
        '
        Me.ChkPrint3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint3.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint3.Checked = True
        Me.ChkPrint3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrint3.Location = New System.Drawing.Point(10, 74)
        Me.ChkPrint3.Name = "ChkPrint3"
        Me.ChkPrint3.Size = New System.Drawing.Size(46, 17)
        Me.ChkPrint3.TabIndex = 429
        '
        'txtKin3
        '
        Me.txtKin3.DecimalPlace = 0
        Me.txtKin3.FormatText = "###,###,###"
        Me.txtKin3.HighlightText = True
        Me.txtKin3.Location = New System.Drawing.Point(384, 73)
        Me.txtKin3.MaxLength = 50
        Me.txtKin3.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtKin3.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.txtKin3.Name = "txtKin3"
        Me.txtKin3.Size = New System.Drawing.Size(136, 19)
        Me.txtKin3.TabIndex = 431
        Me.txtKin3.TabStop = False
        Me.txtKin3.Text = ""
        Me.txtKin3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKin3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cboSeiKbn2
        '
        Me.cboSeiKbn2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeiKbn2.Location = New System.Drawing.Point(656, 54)
        Me.cboSeiKbn2.MaxLength = 7
        Me.cboSeiKbn2.Name = "cboSeiKbn2"
        Me.cboSeiKbn2.Size = New System.Drawing.Size(112, 20)
        Me.cboSeiKbn2.Sorted = True
        Me.cboSeiKbn2.TabIndex = 428
        '
        'txtTax2
        '
        Me.txtTax2.DecimalPlace = 0
        Me.txtTax2.FormatText = "#,###,###,##0"
        Me.txtTax2.HighlightText = True
        Me.txtTax2.Location = New System.Drawing.Point(520, 54)
        Me.txtTax2.MaxLength = 50
        Me.txtTax2.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtTax2.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtTax2.Name = "txtTax2"
        Me.txtTax2.ReadOnly = True
        Me.txtTax2.Size = New System.Drawing.Size(136, 19)
        Me.txtTax2.TabIndex = 427
        Me.txtTax2.TabStop = False
        Me.txtTax2.Text = "0"
        Me.txtTax2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTax2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKenDT2
        '
        Me.txtKenDT2.AllowLower = False
        Me.txtKenDT2.AllowNumber = False
        Me.txtKenDT2.AllowUpper = False
        Me.txtKenDT2.AutoSize = False
        Me.txtKenDT2.HankakuOnly = False
        Me.txtKenDT2.HighlightText = True
        Me.txtKenDT2.Location = New System.Drawing.Point(288, 54)
        Me.txtKenDT2.MaxLength = 50
        Me.txtKenDT2.Name = "txtKenDT2"
        Me.txtKenDT2.ReadOnly = True
        Me.txtKenDT2.Size = New System.Drawing.Size(96, 19)
        Me.txtKenDT2.TabIndex = 426
        Me.txtKenDT2.TabStop = False
        Me.txtKenDT2.Text = ""
        Me.txtKenDT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtKenDT2.ZenkakuOnly = False
        '
        'txtDenKbn2
        '
        Me.txtDenKbn2.AllowLower = False
        Me.txtDenKbn2.AllowNumber = False
        Me.txtDenKbn2.AllowUpper = False
        Me.txtDenKbn2.AutoSize = False
        Me.txtDenKbn2.HankakuOnly = False
        Me.txtDenKbn2.HighlightText = True
        Me.txtDenKbn2.Location = New System.Drawing.Point(192, 54)
        Me.txtDenKbn2.MaxLength = 50
        Me.txtDenKbn2.Name = "txtDenKbn2"
        Me.txtDenKbn2.ReadOnly = True
        Me.txtDenKbn2.Size = New System.Drawing.Size(96, 19)
        Me.txtDenKbn2.TabIndex = 422
        Me.txtDenKbn2.TabStop = False
        Me.txtDenKbn2.Text = ""
        Me.txtDenKbn2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDenKbn2.ZenkakuOnly = False
        '
        'txtDenNO2
        '
        Me.txtDenNO2.AllowLower = False
        Me.txtDenNO2.AllowNumber = False
        Me.txtDenNO2.AllowUpper = False
        Me.txtDenNO2.AutoSize = False
        Me.txtDenNO2.HankakuOnly = False
        Me.txtDenNO2.HighlightText = True
        Me.txtDenNO2.Location = New System.Drawing.Point(55, 54)
        Me.txtDenNO2.MaxLength = 50
        Me.txtDenNO2.Name = "txtDenNO2"
        Me.txtDenNO2.ReadOnly = True
        Me.txtDenNO2.Size = New System.Drawing.Size(137, 19)
        Me.txtDenNO2.TabIndex = 424
        Me.txtDenNO2.TabStop = False
        Me.txtDenNO2.Text = ""
        Me.txtDenNO2.ZenkakuOnly = False
        '
        'ChkPrint2
        '
        Me.ChkPrint2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint2.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint2.Checked = True
        Me.ChkPrint2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrint2.Location = New System.Drawing.Point(10, 55)
        Me.ChkPrint2.Name = "ChkPrint2"
        Me.ChkPrint2.Size = New System.Drawing.Size(46, 17)
        Me.ChkPrint2.TabIndex = 421
        '
        'txtKin2
        '
        Me.txtKin2.DecimalPlace = 0
        Me.txtKin2.FormatText = "###,###,###"
        Me.txtKin2.HighlightText = True
        Me.txtKin2.Location = New System.Drawing.Point(384, 54)
        Me.txtKin2.MaxLength = 50
        Me.txtKin2.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtKin2.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.txtKin2.Name = "txtKin2"
        Me.txtKin2.Size = New System.Drawing.Size(136, 19)
        Me.txtKin2.TabIndex = 423
        Me.txtKin2.TabStop = False
        Me.txtKin2.Text = ""
        Me.txtKin2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKin2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'cboSeiKbn1
        '
        Me.cboSeiKbn1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeiKbn1.Location = New System.Drawing.Point(656, 35)
        Me.cboSeiKbn1.MaxLength = 7
        Me.cboSeiKbn1.Name = "cboSeiKbn1"
        Me.cboSeiKbn1.Size = New System.Drawing.Size(112, 20)
        Me.cboSeiKbn1.Sorted = True
        Me.cboSeiKbn1.TabIndex = 420
        '
        'txtTax1
        '
        Me.txtTax1.DecimalPlace = 0
        Me.txtTax1.FormatText = "#,###,###,##0"
        Me.txtTax1.HighlightText = True
        Me.txtTax1.Location = New System.Drawing.Point(520, 35)
        Me.txtTax1.MaxLength = 50
        Me.txtTax1.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtTax1.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.txtTax1.Name = "txtTax1"
        Me.txtTax1.ReadOnly = True
        Me.txtTax1.Size = New System.Drawing.Size(136, 19)
        Me.txtTax1.TabIndex = 419
        Me.txtTax1.TabStop = False
        Me.txtTax1.Text = "0"
        Me.txtTax1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTax1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblKenDT
        '
        Me.lblKenDT.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKenDT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKenDT.Location = New System.Drawing.Point(288, 16)
        Me.lblKenDT.Name = "lblKenDT"
        Me.lblKenDT.Size = New System.Drawing.Size(96, 19)
        Me.lblKenDT.TabIndex = 418
        Me.lblKenDT.Text = "検収日"
        Me.lblKenDT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKenDT1
        '
        Me.txtKenDT1.AllowLower = False
        Me.txtKenDT1.AllowNumber = False
        Me.txtKenDT1.AllowUpper = False
        Me.txtKenDT1.AutoSize = False
        Me.txtKenDT1.HankakuOnly = False
        Me.txtKenDT1.HighlightText = True
        Me.txtKenDT1.Location = New System.Drawing.Point(288, 35)
        Me.txtKenDT1.MaxLength = 50
        Me.txtKenDT1.Name = "txtKenDT1"
        Me.txtKenDT1.ReadOnly = True
        Me.txtKenDT1.Size = New System.Drawing.Size(96, 19)
        Me.txtKenDT1.TabIndex = 417
        Me.txtKenDT1.TabStop = False
        Me.txtKenDT1.Text = ""
        Me.txtKenDT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtKenDT1.ZenkakuOnly = False
        '
        'txtDenKbn1
        '
        Me.txtDenKbn1.AllowLower = False
        Me.txtDenKbn1.AllowNumber = False
        Me.txtDenKbn1.AllowUpper = False
        Me.txtDenKbn1.AutoSize = False
        Me.txtDenKbn1.HankakuOnly = False
        Me.txtDenKbn1.HighlightText = True
        Me.txtDenKbn1.Location = New System.Drawing.Point(192, 35)
        Me.txtDenKbn1.MaxLength = 50
        Me.txtDenKbn1.Name = "txtDenKbn1"
        Me.txtDenKbn1.ReadOnly = True
        Me.txtDenKbn1.Size = New System.Drawing.Size(96, 19)
        Me.txtDenKbn1.TabIndex = 12
        Me.txtDenKbn1.TabStop = False
        Me.txtDenKbn1.Text = ""
        Me.txtDenKbn1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtDenKbn1.ZenkakuOnly = False
        '
        'txtDenNO1
        '
        Me.txtDenNO1.AllowLower = False
        Me.txtDenNO1.AllowNumber = False
        Me.txtDenNO1.AllowUpper = False
        Me.txtDenNO1.AutoSize = False
        Me.txtDenNO1.HankakuOnly = False
        Me.txtDenNO1.HighlightText = True
        Me.txtDenNO1.Location = New System.Drawing.Point(55, 35)
        Me.txtDenNO1.MaxLength = 50
        Me.txtDenNO1.Name = "txtDenNO1"
        Me.txtDenNO1.ReadOnly = True
        Me.txtDenNO1.Size = New System.Drawing.Size(137, 19)
        Me.txtDenNO1.TabIndex = 15
        Me.txtDenNO1.TabStop = False
        Me.txtDenNO1.Text = ""
        Me.txtDenNO1.ZenkakuOnly = False
        '
        'ChkPrint1
        '
        Me.ChkPrint1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ChkPrint1.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkPrint1.Checked = True
        Me.ChkPrint1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkPrint1.Location = New System.Drawing.Point(10, 36)
        Me.ChkPrint1.Name = "ChkPrint1"
        Me.ChkPrint1.Size = New System.Drawing.Size(46, 17)
        Me.ChkPrint1.TabIndex = 11
        '
        'ctlVScrollBar
        '
        Me.ctlVScrollBar.LargeChange = 6
        Me.ctlVScrollBar.Location = New System.Drawing.Point(768, 16)
        Me.ctlVScrollBar.Maximum = 6
        Me.ctlVScrollBar.Minimum = 1
        Me.ctlVScrollBar.Name = "ctlVScrollBar"
        Me.ctlVScrollBar.Size = New System.Drawing.Size(16, 304)
        Me.ctlVScrollBar.TabIndex = 358
        Me.ctlVScrollBar.Value = 1
        '
        'lblDenNO
        '
        Me.lblDenNO.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDenNO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO.Location = New System.Drawing.Point(56, 16)
        Me.lblDenNO.Name = "lblDenNO"
        Me.lblDenNO.Size = New System.Drawing.Size(136, 19)
        Me.lblDenNO.TabIndex = 10
        Me.lblDenNO.Text = "仕入伝票番号"
        Me.lblDenNO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSeiKbn
        '
        Me.lblSeiKbn.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSeiKbn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSeiKbn.Location = New System.Drawing.Point(656, 16)
        Me.lblSeiKbn.Name = "lblSeiKbn"
        Me.lblSeiKbn.Size = New System.Drawing.Size(112, 19)
        Me.lblSeiKbn.TabIndex = 16
        Me.lblSeiKbn.Text = "請求区分"
        Me.lblSeiKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKingaku
        '
        Me.lblKingaku.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKingaku.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKingaku.Location = New System.Drawing.Point(385, 16)
        Me.lblKingaku.Name = "lblKingaku"
        Me.lblKingaku.Size = New System.Drawing.Size(135, 19)
        Me.lblKingaku.TabIndex = 12
        Me.lblKingaku.Text = "請求金額"
        Me.lblKingaku.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSeiTax
        '
        Me.lblSeiTax.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSeiTax.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSeiTax.Location = New System.Drawing.Point(520, 16)
        Me.lblSeiTax.Name = "lblSeiTax"
        Me.lblSeiTax.Size = New System.Drawing.Size(136, 19)
        Me.lblSeiTax.TabIndex = c_INTMAXDETAIL
        Me.lblSeiTax.Text = "請求消費税額"
        Me.lblSeiTax.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenKbn
        '
        Me.lblDenKbn.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDenKbn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenKbn.Location = New System.Drawing.Point(192, 16)
        Me.lblDenKbn.Name = "lblDenKbn"
        Me.lblDenKbn.Size = New System.Drawing.Size(96, 19)
        Me.lblDenKbn.TabIndex = 1
        Me.lblDenKbn.Text = "伝票区分"
        Me.lblDenKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMeisai
        '
        Me.lblMeisai.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMeisai.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMeisai.Location = New System.Drawing.Point(10, 16)
        Me.lblMeisai.Name = "lblMeisai"
        Me.lblMeisai.Size = New System.Drawing.Size(46, 19)
        Me.lblMeisai.TabIndex = 0
        Me.lblMeisai.Text = "選択"
        Me.lblMeisai.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKin1
        '
        Me.txtKin1.DecimalPlace = 0
        Me.txtKin1.FormatText = "###,###,###,###"
        Me.txtKin1.HighlightText = True
        Me.txtKin1.Location = New System.Drawing.Point(384, 35)
        Me.txtKin1.MaxLength = 50
        Me.txtKin1.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtKin1.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.txtKin1.Name = "txtKin1"
        Me.txtKin1.Size = New System.Drawing.Size(136, 19)
        Me.txtKin1.TabIndex = 12
        Me.txtKin1.TabStop = False
        Me.txtKin1.Text = ""
        Me.txtKin1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKin1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbclear, Me.tbbDum1, Me.tbbStart, Me.tbbDum2, Me.tbbCommit})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Location = New System.Drawing.Point(8, 0)
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(200, 52)
        Me.ctlToolBar.TabIndex = 10
        '
        'tbbclear
        '
        Me.tbbclear.ImageIndex = 1
        Me.tbbclear.Text = "戻る"
        '
        'tbbDum1
        '
        Me.tbbDum1.Enabled = False
        '
        'tbbStart
        '
        Me.tbbStart.ImageIndex = 6
        Me.tbbStart.Text = "開始"
        Me.tbbStart.ToolTipText = "データの作成処理を開始します"
        '
        'tbbDum2
        '
        Me.tbbDum2.Enabled = False
        '
        'tbbCommit
        '
        Me.tbbCommit.ImageIndex = 3
        Me.tbbCommit.Text = "作成"
        Me.tbbCommit.ToolTipText = "データを作成します"
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar_Exit.Divider = False
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.DropDownArrows = True
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(824, 0)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(45, 52)
        Me.ctlToolBar_Exit.TabIndex = 11
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Text = "閉じる"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'ctlToolBar2
        '
        Me.ctlToolBar2.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar2.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbPreview})
        Me.ctlToolBar2.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar2.Divider = False
        Me.ctlToolBar2.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar2.DropDownArrows = True
        Me.ctlToolBar2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBar2.ImageList = Me.ctlImageList
        Me.ctlToolBar2.Location = New System.Drawing.Point(464, 0)
        Me.ctlToolBar2.Name = "ctlToolBar2"
        Me.ctlToolBar2.ShowToolTips = True
        Me.ctlToolBar2.Size = New System.Drawing.Size(80, 52)
        Me.ctlToolBar2.TabIndex = 12
        '
        'tbbPreview
        '
        Me.tbbPreview.ImageIndex = 6
        Me.tbbPreview.Text = "請求データ確認"
        Me.tbbPreview.ToolTipText = "請求データの確認プレビューを表示します"
        '
        'ClsITOPF021
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(882, 703)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar2, Me.ctlToolBar_Exit, Me.ctlPanel, Me.ctlToolBar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClsITOPF021"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ClsITOPF021"
        Me.ctlPanel.ResumeLayout(False)
        Me.GrpSeiData.ResumeLayout(False)
        Me.GrpHeadSelect.ResumeLayout(False)
        Me.grpCriteria.ResumeLayout(False)
        Me.grpDetail.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
