Partial Class ClsITF041
    Inherits System.Windows.Forms.Form

#Region "ÉnÅ[ÉhçHÇÈ"
    '******************************************************************************
    '*//**
    '* @fn     InitializeComponent()
    '*
    '* ControlÉpÉâÉÅÅ[É^ê›íË
    '******************************************************************************
    '/**
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        '*< InitializeComponent
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITF041))
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbHome = New System.Windows.Forms.ToolBarButton
        Me.tbbItiran = New System.Windows.Forms.ToolBarButton
        Me.tbbReset = New System.Windows.Forms.ToolBarButton
        Me.tbbSave = New System.Windows.Forms.ToolBarButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.grpData = New System.Windows.Forms.GroupBox
        Me.lblFTMlt = New System.Windows.Forms.Label
        Me.lblDTMlt = New System.Windows.Forms.Label
        Me.lblMOMlt = New System.Windows.Forms.Label
        Me.numRLen = New ITYP.ClsITY012
        Me.lblRLen = New System.Windows.Forms.Label
        Me.numStrtPos = New ITYP.ClsITY012
        Me.lblStrtPos = New System.Windows.Forms.Label
        Me.numKihonRLen = New ITYP.ClsITY012
        Me.cboLine = New System.Windows.Forms.ComboBox
        Me.lnkFTRecset = New System.Windows.Forms.LinkLabel
        Me.lnkDTRecset = New System.Windows.Forms.LinkLabel
        Me.lnkMORecset = New System.Windows.Forms.LinkLabel
        Me.lnkDMRecset = New System.Windows.Forms.LinkLabel
        Me.lnkHORecset = New System.Windows.Forms.LinkLabel
        Me.lnkDHRecset = New System.Windows.Forms.LinkLabel
        Me.lnkFHRecset = New System.Windows.Forms.LinkLabel
        Me.lblHOMlt = New System.Windows.Forms.Label
        Me.lblDHMlt = New System.Windows.Forms.Label
        Me.lblFHMlt = New System.Windows.Forms.Label
        Me.chkDMMlt = New System.Windows.Forms.CheckBox
        Me.chkDMMix = New System.Windows.Forms.CheckBox
        Me.chkDHMix = New System.Windows.Forms.CheckBox
        Me.chkFTMix = New System.Windows.Forms.CheckBox
        Me.chkDTMix = New System.Windows.Forms.CheckBox
        Me.chkMOMix = New System.Windows.Forms.CheckBox
        Me.chkHOMix = New System.Windows.Forms.CheckBox
        Me.chkFHMix = New System.Windows.Forms.CheckBox
        Me.numFTRLen = New ITYP.ClsITY012
        Me.numDTRLen = New ITYP.ClsITY012
        Me.numMORLen = New ITYP.ClsITY012
        Me.numDMRLen = New ITYP.ClsITY012
        Me.numHORLen = New ITYP.ClsITY012
        Me.numDHRLen = New ITYP.ClsITY012
        Me.numFHRLen = New ITYP.ClsITY012
        Me.lblLine = New System.Windows.Forms.Label
        Me.chkFTUsg = New System.Windows.Forms.CheckBox
        Me.chkDTUsg = New System.Windows.Forms.CheckBox
        Me.chkMOUsg = New System.Windows.Forms.CheckBox
        Me.chkDMUsg = New System.Windows.Forms.CheckBox
        Me.chkHOUsg = New System.Windows.Forms.CheckBox
        Me.chkDHUsg = New System.Windows.Forms.CheckBox
        Me.chkFHUsg = New System.Windows.Forms.CheckBox
        Me.lblRecset = New System.Windows.Forms.Label
        Me.lblMixRec = New System.Windows.Forms.Label
        Me.lblMulti = New System.Windows.Forms.Label
        Me.lblRecLen = New System.Windows.Forms.Label
        Me.lblUsage = New System.Windows.Forms.Label
        Me.lblIdent = New System.Windows.Forms.Label
        Me.txtFTIdt = New ITYP.ClsITY011
        Me.txtDTIdt = New ITYP.ClsITY011
        Me.txtMOIdt = New ITYP.ClsITY011
        Me.txtDMIdt = New ITYP.ClsITY011
        Me.txtHOIdt = New ITYP.ClsITY011
        Me.txtDHIdt = New ITYP.ClsITY011
        Me.txtFHIdt = New ITYP.ClsITY011
        Me.lblFilTr = New System.Windows.Forms.Label
        Me.lblDenTr = New System.Windows.Forms.Label
        Me.lblMeisaiOpt = New System.Windows.Forms.Label
        Me.lblMeisai = New System.Windows.Forms.Label
        Me.lblHedOpt = New System.Windows.Forms.Label
        Me.lblDenHed = New System.Windows.Forms.Label
        Me.lblFilHed = New System.Windows.Forms.Label
        Me.lblKihonRdLen = New System.Windows.Forms.Label
        Me.grpKey = New System.Windows.Forms.GroupBox
        Me.grpSyori = New System.Windows.Forms.GroupBox
        Me.rdoOut = New System.Windows.Forms.RadioButton
        Me.rdoIn = New System.Windows.Forms.RadioButton
        Me.grpKeisiki = New System.Windows.Forms.GroupBox
        Me.rdoFix = New System.Windows.Forms.RadioButton
        Me.rdoCsv = New System.Windows.Forms.RadioButton
        Me.grpGyoumu = New System.Windows.Forms.GroupBox
        Me.rdoBuy = New System.Windows.Forms.RadioButton
        Me.rdoSnd = New System.Windows.Forms.RadioButton
        Me.rdoRcv = New System.Windows.Forms.RadioButton
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.CboDataKind = New System.Windows.Forms.ComboBox
        Me.Panel1.SuspendLayout()
        Me.grpData.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.grpSyori.SuspendLayout()
        Me.grpKeisiki.SuspendLayout()
        Me.grpGyoumu.SuspendLayout()
        Me.SuspendLayout()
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
        Me.ctlToolBar.BackColor = System.Drawing.Color.Beige
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbHome, Me.tbbItiran, Me.tbbReset, Me.tbbSave})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(180, 52)
        Me.ctlToolBar.TabIndex = 1
        '
        'tbbHome
        '
        Me.tbbHome.ImageIndex = 1
        Me.tbbHome.Text = "戻る"
        '
        'tbbItiran
        '
        Me.tbbItiran.ImageIndex = 2
        Me.tbbItiran.Text = "一覧"
        '
        'tbbReset
        '
        Me.tbbReset.ImageIndex = 3
        Me.tbbReset.Text = "リセット"
        '
        'tbbSave
        '
        Me.tbbSave.ImageIndex = 4
        Me.tbbSave.Text = "保存"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Beige
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpData, Me.grpKey})
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 54)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(632, 399)
        Me.Panel1.TabIndex = 2
        '
        'grpData
        '
        Me.grpData.BackColor = System.Drawing.Color.Beige
        Me.grpData.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblFTMlt, Me.lblDTMlt, Me.lblMOMlt, Me.numRLen, Me.lblRLen, Me.numStrtPos, Me.lblStrtPos, Me.numKihonRLen, Me.cboLine, Me.lnkFTRecset, Me.lnkDTRecset, Me.lnkMORecset, Me.lnkDMRecset, Me.lnkHORecset, Me.lnkDHRecset, Me.lnkFHRecset, Me.lblHOMlt, Me.lblDHMlt, Me.lblFHMlt, Me.chkDMMlt, Me.chkDMMix, Me.chkDHMix, Me.chkFTMix, Me.chkDTMix, Me.chkMOMix, Me.chkHOMix, Me.chkFHMix, Me.numFTRLen, Me.numDTRLen, Me.numMORLen, Me.numDMRLen, Me.numHORLen, Me.numDHRLen, Me.numFHRLen, Me.lblLine, Me.chkFTUsg, Me.chkDTUsg, Me.chkMOUsg, Me.chkDMUsg, Me.chkHOUsg, Me.chkDHUsg, Me.chkFHUsg, Me.lblRecset, Me.lblMixRec, Me.lblMulti, Me.lblRecLen, Me.lblUsage, Me.lblIdent, Me.txtFTIdt, Me.txtDTIdt, Me.txtMOIdt, Me.txtDMIdt, Me.txtHOIdt, Me.txtDHIdt, Me.txtFHIdt, Me.lblFilTr, Me.lblDenTr, Me.lblMeisaiOpt, Me.lblMeisai, Me.lblHedOpt, Me.lblDenHed, Me.lblFilHed, Me.lblKihonRdLen})
        Me.grpData.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpData.Location = New System.Drawing.Point(16, 120)
        Me.grpData.Name = "grpData"
        Me.grpData.Size = New System.Drawing.Size(600, 264)
        Me.grpData.TabIndex = 1
        Me.grpData.TabStop = False
        Me.grpData.Text = "詳細"
        '
        'lblFTMlt
        '
        Me.lblFTMlt.BackColor = System.Drawing.Color.Beige
        Me.lblFTMlt.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFTMlt.Location = New System.Drawing.Point(321, 232)
        Me.lblFTMlt.Name = "lblFTMlt"
        Me.lblFTMlt.Size = New System.Drawing.Size(31, 16)
        Me.lblFTMlt.TabIndex = 76
        Me.lblFTMlt.Text = "なし"
        '
        'lblDTMlt
        '
        Me.lblDTMlt.BackColor = System.Drawing.Color.Beige
        Me.lblDTMlt.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDTMlt.Location = New System.Drawing.Point(320, 209)
        Me.lblDTMlt.Name = "lblDTMlt"
        Me.lblDTMlt.Size = New System.Drawing.Size(31, 16)
        Me.lblDTMlt.TabIndex = 75
        Me.lblDTMlt.Text = "なし"
        '
        'lblMOMlt
        '
        Me.lblMOMlt.BackColor = System.Drawing.Color.Beige
        Me.lblMOMlt.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMOMlt.Location = New System.Drawing.Point(320, 189)
        Me.lblMOMlt.Name = "lblMOMlt"
        Me.lblMOMlt.Size = New System.Drawing.Size(31, 16)
        Me.lblMOMlt.TabIndex = 74
        Me.lblMOMlt.Text = "なし"
        '
        'numRLen
        '
        Me.numRLen.DecimalPlace = 0
        Me.numRLen.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numRLen.FormatText = Nothing
        Me.numRLen.HighlightText = True
        Me.numRLen.Location = New System.Drawing.Point(400, 40)
        Me.numRLen.MaxLength = 1
        Me.numRLen.MaxValue = New Decimal(New Integer() {8, 0, 0, 0})
        Me.numRLen.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numRLen.Name = "numRLen"
        Me.numRLen.Size = New System.Drawing.Size(30, 22)
        Me.numRLen.TabIndex = 5
        Me.numRLen.Text = "8"
        Me.numRLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numRLen.ValueText = New Decimal(New Integer() {8, 0, 0, 0})
        '
        'lblRLen
        '
        Me.lblRLen.BackColor = System.Drawing.Color.Beige
        Me.lblRLen.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRLen.Location = New System.Drawing.Point(216, 40)
        Me.lblRLen.Name = "lblRLen"
        Me.lblRLen.Size = New System.Drawing.Size(176, 20)
        Me.lblRLen.TabIndex = 72
        Me.lblRLen.Text = "レコード識別子項目長"
        '
        'numStrtPos
        '
        Me.numStrtPos.DecimalPlace = 0
        Me.numStrtPos.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numStrtPos.FormatText = Nothing
        Me.numStrtPos.HighlightText = True
        Me.numStrtPos.Location = New System.Drawing.Point(400, 16)
        Me.numStrtPos.MaxLength = 3
        Me.numStrtPos.MaxValue = New Decimal(New Integer() {999, 0, 0, 0})
        Me.numStrtPos.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numStrtPos.Name = "numStrtPos"
        Me.numStrtPos.Size = New System.Drawing.Size(30, 22)
        Me.numStrtPos.TabIndex = 4
        Me.numStrtPos.Text = "999"
        Me.numStrtPos.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numStrtPos.ValueText = New Decimal(New Integer() {999, 0, 0, 0})
        '
        'lblStrtPos
        '
        Me.lblStrtPos.BackColor = System.Drawing.Color.Beige
        Me.lblStrtPos.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblStrtPos.Location = New System.Drawing.Point(216, 16)
        Me.lblStrtPos.Name = "lblStrtPos"
        Me.lblStrtPos.Size = New System.Drawing.Size(180, 20)
        Me.lblStrtPos.TabIndex = 70
        Me.lblStrtPos.Text = "レコード識別子開始位置"
        '
        'numKihonRLen
        '
        Me.numKihonRLen.DecimalPlace = 0
        Me.numKihonRLen.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numKihonRLen.FormatText = Nothing
        Me.numKihonRLen.HighlightText = True
        Me.numKihonRLen.Location = New System.Drawing.Point(110, 16)
        Me.numKihonRLen.MaxLength = 4
        Me.numKihonRLen.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numKihonRLen.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numKihonRLen.Name = "numKihonRLen"
        Me.numKihonRLen.Size = New System.Drawing.Size(45, 22)
        Me.numKihonRLen.TabIndex = 2
        Me.numKihonRLen.Text = "9999"
        Me.numKihonRLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numKihonRLen.ValueText = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'cboLine
        '
        Me.cboLine.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboLine.Items.AddRange(New Object() {"", "CRLF", "CR", "LF", "TAB"})
        Me.cboLine.Location = New System.Drawing.Point(110, 40)
        Me.cboLine.Name = "cboLine"
        Me.cboLine.Size = New System.Drawing.Size(80, 21)
        Me.cboLine.TabIndex = 3
        '
        'lnkFTRecset
        '
        Me.lnkFTRecset.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkFTRecset.Location = New System.Drawing.Point(432, 229)
        Me.lnkFTRecset.Name = "lnkFTRecset"
        Me.lnkFTRecset.Size = New System.Drawing.Size(48, 16)
        Me.lnkFTRecset.TabIndex = 41
        Me.lnkFTRecset.TabStop = True
        Me.lnkFTRecset.Text = "編集"
        '
        'lnkDTRecset
        '
        Me.lnkDTRecset.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkDTRecset.Location = New System.Drawing.Point(432, 207)
        Me.lnkDTRecset.Name = "lnkDTRecset"
        Me.lnkDTRecset.Size = New System.Drawing.Size(48, 16)
        Me.lnkDTRecset.TabIndex = 36
        Me.lnkDTRecset.TabStop = True
        Me.lnkDTRecset.Text = "編集"
        '
        'lnkMORecset
        '
        Me.lnkMORecset.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkMORecset.Location = New System.Drawing.Point(432, 185)
        Me.lnkMORecset.Name = "lnkMORecset"
        Me.lnkMORecset.Size = New System.Drawing.Size(48, 16)
        Me.lnkMORecset.TabIndex = 31
        Me.lnkMORecset.TabStop = True
        Me.lnkMORecset.Text = "編集"
        '
        'lnkDMRecset
        '
        Me.lnkDMRecset.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkDMRecset.Location = New System.Drawing.Point(432, 163)
        Me.lnkDMRecset.Name = "lnkDMRecset"
        Me.lnkDMRecset.Size = New System.Drawing.Size(48, 16)
        Me.lnkDMRecset.TabIndex = 26
        Me.lnkDMRecset.TabStop = True
        Me.lnkDMRecset.Text = "編集"
        '
        'lnkHORecset
        '
        Me.lnkHORecset.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkHORecset.Location = New System.Drawing.Point(432, 141)
        Me.lnkHORecset.Name = "lnkHORecset"
        Me.lnkHORecset.Size = New System.Drawing.Size(48, 16)
        Me.lnkHORecset.TabIndex = 20
        Me.lnkHORecset.TabStop = True
        Me.lnkHORecset.Text = "編集"
        '
        'lnkDHRecset
        '
        Me.lnkDHRecset.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkDHRecset.Location = New System.Drawing.Point(432, 119)
        Me.lnkDHRecset.Name = "lnkDHRecset"
        Me.lnkDHRecset.Size = New System.Drawing.Size(48, 16)
        Me.lnkDHRecset.TabIndex = 15
        Me.lnkDHRecset.TabStop = True
        Me.lnkDHRecset.Text = "編集"
        '
        'lnkFHRecset
        '
        Me.lnkFHRecset.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lnkFHRecset.Location = New System.Drawing.Point(432, 97)
        Me.lnkFHRecset.Name = "lnkFHRecset"
        Me.lnkFHRecset.Size = New System.Drawing.Size(48, 16)
        Me.lnkFHRecset.TabIndex = 10
        Me.lnkFHRecset.TabStop = True
        Me.lnkFHRecset.Text = "編集"
        '
        'lblHOMlt
        '
        Me.lblHOMlt.BackColor = System.Drawing.Color.Beige
        Me.lblHOMlt.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHOMlt.Location = New System.Drawing.Point(320, 141)
        Me.lblHOMlt.Name = "lblHOMlt"
        Me.lblHOMlt.Size = New System.Drawing.Size(31, 16)
        Me.lblHOMlt.TabIndex = 54
        Me.lblHOMlt.Text = "なし"
        '
        'lblDHMlt
        '
        Me.lblDHMlt.BackColor = System.Drawing.Color.Beige
        Me.lblDHMlt.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDHMlt.Location = New System.Drawing.Point(320, 119)
        Me.lblDHMlt.Name = "lblDHMlt"
        Me.lblDHMlt.Size = New System.Drawing.Size(31, 16)
        Me.lblDHMlt.TabIndex = 53
        Me.lblDHMlt.Text = "なし"
        '
        'lblFHMlt
        '
        Me.lblFHMlt.BackColor = System.Drawing.Color.Beige
        Me.lblFHMlt.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFHMlt.Location = New System.Drawing.Point(320, 97)
        Me.lblFHMlt.Name = "lblFHMlt"
        Me.lblFHMlt.Size = New System.Drawing.Size(32, 16)
        Me.lblFHMlt.TabIndex = 52
        Me.lblFHMlt.Text = "なし"
        '
        'chkDMMlt
        '
        Me.chkDMMlt.BackColor = System.Drawing.Color.Beige
        Me.chkDMMlt.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkDMMlt.Location = New System.Drawing.Point(324, 163)
        Me.chkDMMlt.Name = "chkDMMlt"
        Me.chkDMMlt.Size = New System.Drawing.Size(16, 16)
        Me.chkDMMlt.TabIndex = 24
        Me.chkDMMlt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkDMMix
        '
        Me.chkDMMix.BackColor = System.Drawing.Color.Beige
        Me.chkDMMix.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkDMMix.Location = New System.Drawing.Point(384, 163)
        Me.chkDMMix.Name = "chkDMMix"
        Me.chkDMMix.Size = New System.Drawing.Size(16, 16)
        Me.chkDMMix.TabIndex = 25
        Me.chkDMMix.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkDHMix
        '
        Me.chkDHMix.BackColor = System.Drawing.Color.Beige
        Me.chkDHMix.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkDHMix.Location = New System.Drawing.Point(384, 119)
        Me.chkDHMix.Name = "chkDHMix"
        Me.chkDHMix.Size = New System.Drawing.Size(16, 16)
        Me.chkDHMix.TabIndex = 14
        Me.chkDHMix.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkFTMix
        '
        Me.chkFTMix.BackColor = System.Drawing.Color.Beige
        Me.chkFTMix.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkFTMix.Location = New System.Drawing.Point(384, 229)
        Me.chkFTMix.Name = "chkFTMix"
        Me.chkFTMix.Size = New System.Drawing.Size(16, 16)
        Me.chkFTMix.TabIndex = 40
        Me.chkFTMix.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkDTMix
        '
        Me.chkDTMix.BackColor = System.Drawing.Color.Beige
        Me.chkDTMix.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkDTMix.Location = New System.Drawing.Point(384, 207)
        Me.chkDTMix.Name = "chkDTMix"
        Me.chkDTMix.Size = New System.Drawing.Size(16, 16)
        Me.chkDTMix.TabIndex = 35
        Me.chkDTMix.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkMOMix
        '
        Me.chkMOMix.BackColor = System.Drawing.Color.Beige
        Me.chkMOMix.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkMOMix.Location = New System.Drawing.Point(384, 185)
        Me.chkMOMix.Name = "chkMOMix"
        Me.chkMOMix.Size = New System.Drawing.Size(16, 16)
        Me.chkMOMix.TabIndex = 30
        Me.chkMOMix.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkHOMix
        '
        Me.chkHOMix.BackColor = System.Drawing.Color.Beige
        Me.chkHOMix.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkHOMix.Location = New System.Drawing.Point(384, 141)
        Me.chkHOMix.Name = "chkHOMix"
        Me.chkHOMix.Size = New System.Drawing.Size(16, 16)
        Me.chkHOMix.TabIndex = 19
        Me.chkHOMix.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkFHMix
        '
        Me.chkFHMix.BackColor = System.Drawing.Color.Beige
        Me.chkFHMix.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkFHMix.Location = New System.Drawing.Point(384, 97)
        Me.chkFHMix.Name = "chkFHMix"
        Me.chkFHMix.Size = New System.Drawing.Size(16, 16)
        Me.chkFHMix.TabIndex = 9
        Me.chkFHMix.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'numFTRLen
        '
        Me.numFTRLen.DecimalPlace = 0
        Me.numFTRLen.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numFTRLen.FormatText = Nothing
        Me.numFTRLen.HighlightText = True
        Me.numFTRLen.Location = New System.Drawing.Point(256, 228)
        Me.numFTRLen.MaxLength = 4
        Me.numFTRLen.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numFTRLen.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFTRLen.Name = "numFTRLen"
        Me.numFTRLen.Size = New System.Drawing.Size(45, 22)
        Me.numFTRLen.TabIndex = 39
        Me.numFTRLen.Text = "9999"
        Me.numFTRLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFTRLen.ValueText = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'numDTRLen
        '
        Me.numDTRLen.DecimalPlace = 0
        Me.numDTRLen.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numDTRLen.FormatText = Nothing
        Me.numDTRLen.HighlightText = True
        Me.numDTRLen.Location = New System.Drawing.Point(256, 206)
        Me.numDTRLen.MaxLength = 4
        Me.numDTRLen.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numDTRLen.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numDTRLen.Name = "numDTRLen"
        Me.numDTRLen.Size = New System.Drawing.Size(45, 22)
        Me.numDTRLen.TabIndex = 34
        Me.numDTRLen.Text = "9999"
        Me.numDTRLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numDTRLen.ValueText = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'numMORLen
        '
        Me.numMORLen.DecimalPlace = 0
        Me.numMORLen.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numMORLen.FormatText = Nothing
        Me.numMORLen.HighlightText = True
        Me.numMORLen.Location = New System.Drawing.Point(256, 184)
        Me.numMORLen.MaxLength = 4
        Me.numMORLen.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numMORLen.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numMORLen.Name = "numMORLen"
        Me.numMORLen.Size = New System.Drawing.Size(45, 22)
        Me.numMORLen.TabIndex = 29
        Me.numMORLen.Text = "9999"
        Me.numMORLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numMORLen.ValueText = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'numDMRLen
        '
        Me.numDMRLen.DecimalPlace = 0
        Me.numDMRLen.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numDMRLen.FormatText = Nothing
        Me.numDMRLen.HighlightText = True
        Me.numDMRLen.Location = New System.Drawing.Point(256, 162)
        Me.numDMRLen.MaxLength = 4
        Me.numDMRLen.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numDMRLen.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numDMRLen.Name = "numDMRLen"
        Me.numDMRLen.Size = New System.Drawing.Size(45, 22)
        Me.numDMRLen.TabIndex = 23
        Me.numDMRLen.Text = "9999"
        Me.numDMRLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numDMRLen.ValueText = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'numHORLen
        '
        Me.numHORLen.DecimalPlace = 0
        Me.numHORLen.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numHORLen.FormatText = Nothing
        Me.numHORLen.HighlightText = True
        Me.numHORLen.Location = New System.Drawing.Point(256, 140)
        Me.numHORLen.MaxLength = 4
        Me.numHORLen.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numHORLen.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numHORLen.Name = "numHORLen"
        Me.numHORLen.Size = New System.Drawing.Size(45, 22)
        Me.numHORLen.TabIndex = 18
        Me.numHORLen.Text = "9999"
        Me.numHORLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHORLen.ValueText = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'numDHRLen
        '
        Me.numDHRLen.DecimalPlace = 0
        Me.numDHRLen.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numDHRLen.FormatText = Nothing
        Me.numDHRLen.HighlightText = True
        Me.numDHRLen.Location = New System.Drawing.Point(256, 118)
        Me.numDHRLen.MaxLength = 4
        Me.numDHRLen.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numDHRLen.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numDHRLen.Name = "numDHRLen"
        Me.numDHRLen.Size = New System.Drawing.Size(45, 22)
        Me.numDHRLen.TabIndex = 13
        Me.numDHRLen.Text = "9999"
        Me.numDHRLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numDHRLen.ValueText = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'numFHRLen
        '
        Me.numFHRLen.DecimalPlace = 0
        Me.numFHRLen.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.numFHRLen.FormatText = Nothing
        Me.numFHRLen.HighlightText = True
        Me.numFHRLen.Location = New System.Drawing.Point(256, 96)
        Me.numFHRLen.MaxLength = 4
        Me.numFHRLen.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numFHRLen.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numFHRLen.Name = "numFHRLen"
        Me.numFHRLen.Size = New System.Drawing.Size(45, 22)
        Me.numFHRLen.TabIndex = 8
        Me.numFHRLen.Text = "9999"
        Me.numFHRLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numFHRLen.ValueText = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'lblLine
        '
        Me.lblLine.BackColor = System.Drawing.Color.Beige
        Me.lblLine.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLine.Location = New System.Drawing.Point(8, 40)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(72, 20)
        Me.lblLine.TabIndex = 28
        Me.lblLine.Text = "改行コード"
        '
        'chkFTUsg
        '
        Me.chkFTUsg.BackColor = System.Drawing.Color.Beige
        Me.chkFTUsg.Checked = True
        Me.chkFTUsg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFTUsg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkFTUsg.Location = New System.Drawing.Point(216, 229)
        Me.chkFTUsg.Name = "chkFTUsg"
        Me.chkFTUsg.Size = New System.Drawing.Size(16, 16)
        Me.chkFTUsg.TabIndex = 38
        Me.chkFTUsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkDTUsg
        '
        Me.chkDTUsg.BackColor = System.Drawing.Color.Beige
        Me.chkDTUsg.Checked = True
        Me.chkDTUsg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDTUsg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkDTUsg.Location = New System.Drawing.Point(216, 207)
        Me.chkDTUsg.Name = "chkDTUsg"
        Me.chkDTUsg.Size = New System.Drawing.Size(16, 16)
        Me.chkDTUsg.TabIndex = 33
        Me.chkDTUsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkMOUsg
        '
        Me.chkMOUsg.BackColor = System.Drawing.Color.Beige
        Me.chkMOUsg.Checked = True
        Me.chkMOUsg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMOUsg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkMOUsg.Location = New System.Drawing.Point(216, 185)
        Me.chkMOUsg.Name = "chkMOUsg"
        Me.chkMOUsg.Size = New System.Drawing.Size(16, 16)
        Me.chkMOUsg.TabIndex = 28
        Me.chkMOUsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkDMUsg
        '
        Me.chkDMUsg.BackColor = System.Drawing.Color.Beige
        Me.chkDMUsg.Checked = True
        Me.chkDMUsg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDMUsg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkDMUsg.Location = New System.Drawing.Point(216, 163)
        Me.chkDMUsg.Name = "chkDMUsg"
        Me.chkDMUsg.Size = New System.Drawing.Size(16, 16)
        Me.chkDMUsg.TabIndex = 22
        Me.chkDMUsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkHOUsg
        '
        Me.chkHOUsg.BackColor = System.Drawing.Color.Beige
        Me.chkHOUsg.Checked = True
        Me.chkHOUsg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHOUsg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkHOUsg.Location = New System.Drawing.Point(216, 141)
        Me.chkHOUsg.Name = "chkHOUsg"
        Me.chkHOUsg.Size = New System.Drawing.Size(16, 16)
        Me.chkHOUsg.TabIndex = 17
        Me.chkHOUsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkDHUsg
        '
        Me.chkDHUsg.BackColor = System.Drawing.Color.Beige
        Me.chkDHUsg.Checked = True
        Me.chkDHUsg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDHUsg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkDHUsg.Location = New System.Drawing.Point(216, 119)
        Me.chkDHUsg.Name = "chkDHUsg"
        Me.chkDHUsg.Size = New System.Drawing.Size(16, 16)
        Me.chkDHUsg.TabIndex = 12
        Me.chkDHUsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkFHUsg
        '
        Me.chkFHUsg.BackColor = System.Drawing.Color.Beige
        Me.chkFHUsg.Checked = True
        Me.chkFHUsg.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFHUsg.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkFHUsg.Location = New System.Drawing.Point(216, 97)
        Me.chkFHUsg.Name = "chkFHUsg"
        Me.chkFHUsg.Size = New System.Drawing.Size(16, 16)
        Me.chkFHUsg.TabIndex = 7
        Me.chkFHUsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblRecset
        '
        Me.lblRecset.BackColor = System.Drawing.Color.PowderBlue
        Me.lblRecset.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRecset.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRecset.Location = New System.Drawing.Point(408, 72)
        Me.lblRecset.Name = "lblRecset"
        Me.lblRecset.Size = New System.Drawing.Size(90, 20)
        Me.lblRecset.TabIndex = 20
        Me.lblRecset.Text = "レコード設定"
        '
        'lblMixRec
        '
        Me.lblMixRec.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMixRec.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMixRec.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMixRec.Location = New System.Drawing.Point(368, 72)
        Me.lblMixRec.Name = "lblMixRec"
        Me.lblMixRec.Size = New System.Drawing.Size(40, 20)
        Me.lblMixRec.TabIndex = 19
        Me.lblMixRec.Text = "混在"
        '
        'lblMulti
        '
        Me.lblMulti.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMulti.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMulti.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMulti.Location = New System.Drawing.Point(312, 72)
        Me.lblMulti.Name = "lblMulti"
        Me.lblMulti.Size = New System.Drawing.Size(56, 20)
        Me.lblMulti.TabIndex = 18
        Me.lblMulti.Text = "繰返し"
        '
        'lblRecLen
        '
        Me.lblRecLen.BackColor = System.Drawing.Color.PowderBlue
        Me.lblRecLen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRecLen.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRecLen.Location = New System.Drawing.Point(242, 72)
        Me.lblRecLen.Name = "lblRecLen"
        Me.lblRecLen.Size = New System.Drawing.Size(70, 20)
        Me.lblRecLen.TabIndex = 17
        Me.lblRecLen.Text = "レコード長"
        '
        'lblUsage
        '
        Me.lblUsage.BackColor = System.Drawing.Color.PowderBlue
        Me.lblUsage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUsage.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUsage.Location = New System.Drawing.Point(202, 72)
        Me.lblUsage.Name = "lblUsage"
        Me.lblUsage.Size = New System.Drawing.Size(40, 20)
        Me.lblUsage.TabIndex = 16
        Me.lblUsage.Text = "有無"
        '
        'lblIdent
        '
        Me.lblIdent.BackColor = System.Drawing.Color.PowderBlue
        Me.lblIdent.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIdent.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblIdent.Location = New System.Drawing.Point(122, 72)
        Me.lblIdent.Name = "lblIdent"
        Me.lblIdent.Size = New System.Drawing.Size(80, 20)
        Me.lblIdent.TabIndex = 15
        Me.lblIdent.Text = "識別"
        '
        'txtFTIdt
        '
        Me.txtFTIdt.AllowLower = False
        Me.txtFTIdt.AllowNumber = False
        Me.txtFTIdt.AllowUpper = False
        Me.txtFTIdt.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFTIdt.HankakuOnly = False
        Me.txtFTIdt.HighlightText = True
        Me.txtFTIdt.Location = New System.Drawing.Point(122, 228)
        Me.txtFTIdt.MaxLength = 8
        Me.txtFTIdt.Name = "txtFTIdt"
        Me.txtFTIdt.Size = New System.Drawing.Size(80, 22)
        Me.txtFTIdt.TabIndex = 37
        Me.txtFTIdt.Text = "A7"
        Me.txtFTIdt.ZenkakuOnly = False
        '
        'txtDTIdt
        '
        Me.txtDTIdt.AllowLower = False
        Me.txtDTIdt.AllowNumber = False
        Me.txtDTIdt.AllowUpper = False
        Me.txtDTIdt.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDTIdt.HankakuOnly = False
        Me.txtDTIdt.HighlightText = True
        Me.txtDTIdt.Location = New System.Drawing.Point(122, 206)
        Me.txtDTIdt.MaxLength = 8
        Me.txtDTIdt.Name = "txtDTIdt"
        Me.txtDTIdt.Size = New System.Drawing.Size(80, 22)
        Me.txtDTIdt.TabIndex = 32
        Me.txtDTIdt.Text = "A6"
        Me.txtDTIdt.ZenkakuOnly = False
        '
        'txtMOIdt
        '
        Me.txtMOIdt.AllowLower = False
        Me.txtMOIdt.AllowNumber = False
        Me.txtMOIdt.AllowUpper = False
        Me.txtMOIdt.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMOIdt.HankakuOnly = False
        Me.txtMOIdt.HighlightText = True
        Me.txtMOIdt.Location = New System.Drawing.Point(122, 184)
        Me.txtMOIdt.MaxLength = 8
        Me.txtMOIdt.Name = "txtMOIdt"
        Me.txtMOIdt.Size = New System.Drawing.Size(80, 22)
        Me.txtMOIdt.TabIndex = 27
        Me.txtMOIdt.Text = "A5"
        Me.txtMOIdt.ZenkakuOnly = False
        '
        'txtDMIdt
        '
        Me.txtDMIdt.AllowLower = False
        Me.txtDMIdt.AllowNumber = False
        Me.txtDMIdt.AllowUpper = False
        Me.txtDMIdt.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDMIdt.HankakuOnly = False
        Me.txtDMIdt.HighlightText = True
        Me.txtDMIdt.Location = New System.Drawing.Point(122, 162)
        Me.txtDMIdt.MaxLength = 8
        Me.txtDMIdt.Name = "txtDMIdt"
        Me.txtDMIdt.Size = New System.Drawing.Size(80, 22)
        Me.txtDMIdt.TabIndex = 21
        Me.txtDMIdt.Text = "A4"
        Me.txtDMIdt.ZenkakuOnly = False
        '
        'txtHOIdt
        '
        Me.txtHOIdt.AllowLower = False
        Me.txtHOIdt.AllowNumber = False
        Me.txtHOIdt.AllowUpper = False
        Me.txtHOIdt.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtHOIdt.HankakuOnly = False
        Me.txtHOIdt.HighlightText = True
        Me.txtHOIdt.Location = New System.Drawing.Point(122, 140)
        Me.txtHOIdt.MaxLength = 8
        Me.txtHOIdt.Name = "txtHOIdt"
        Me.txtHOIdt.Size = New System.Drawing.Size(80, 22)
        Me.txtHOIdt.TabIndex = 16
        Me.txtHOIdt.Text = "A3"
        Me.txtHOIdt.ZenkakuOnly = False
        '
        'txtDHIdt
        '
        Me.txtDHIdt.AllowLower = False
        Me.txtDHIdt.AllowNumber = False
        Me.txtDHIdt.AllowUpper = False
        Me.txtDHIdt.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDHIdt.HankakuOnly = False
        Me.txtDHIdt.HighlightText = True
        Me.txtDHIdt.Location = New System.Drawing.Point(122, 118)
        Me.txtDHIdt.MaxLength = 8
        Me.txtDHIdt.Name = "txtDHIdt"
        Me.txtDHIdt.Size = New System.Drawing.Size(80, 22)
        Me.txtDHIdt.TabIndex = 11
        Me.txtDHIdt.Text = "A2"
        Me.txtDHIdt.ZenkakuOnly = False
        '
        'txtFHIdt
        '
        Me.txtFHIdt.AllowLower = False
        Me.txtFHIdt.AllowNumber = False
        Me.txtFHIdt.AllowUpper = False
        Me.txtFHIdt.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtFHIdt.HankakuOnly = False
        Me.txtFHIdt.HighlightText = True
        Me.txtFHIdt.Location = New System.Drawing.Point(122, 96)
        Me.txtFHIdt.MaxLength = 8
        Me.txtFHIdt.Name = "txtFHIdt"
        Me.txtFHIdt.Size = New System.Drawing.Size(80, 22)
        Me.txtFHIdt.TabIndex = 6
        Me.txtFHIdt.Text = "A1234567"
        Me.txtFHIdt.ZenkakuOnly = False
        '
        'lblFilTr
        '
        Me.lblFilTr.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFilTr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFilTr.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFilTr.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFilTr.Location = New System.Drawing.Point(8, 228)
        Me.lblFilTr.Name = "lblFilTr"
        Me.lblFilTr.Size = New System.Drawing.Size(100, 22)
        Me.lblFilTr.TabIndex = 7
        Me.lblFilTr.Text = "ファイルトレーラ"
        '
        'lblDenTr
        '
        Me.lblDenTr.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDenTr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenTr.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenTr.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDenTr.Location = New System.Drawing.Point(8, 206)
        Me.lblDenTr.Name = "lblDenTr"
        Me.lblDenTr.Size = New System.Drawing.Size(100, 22)
        Me.lblDenTr.TabIndex = 6
        Me.lblDenTr.Text = "伝票トレーラ"
        '
        'lblMeisaiOpt
        '
        Me.lblMeisaiOpt.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMeisaiOpt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMeisaiOpt.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMeisaiOpt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMeisaiOpt.Location = New System.Drawing.Point(8, 184)
        Me.lblMeisaiOpt.Name = "lblMeisaiOpt"
        Me.lblMeisaiOpt.Size = New System.Drawing.Size(100, 22)
        Me.lblMeisaiOpt.TabIndex = 5
        Me.lblMeisaiOpt.Text = "明細オプション"
        '
        'lblMeisai
        '
        Me.lblMeisai.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMeisai.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMeisai.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMeisai.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMeisai.Location = New System.Drawing.Point(8, 162)
        Me.lblMeisai.Name = "lblMeisai"
        Me.lblMeisai.Size = New System.Drawing.Size(100, 22)
        Me.lblMeisai.TabIndex = 4
        Me.lblMeisai.Text = "明細"
        '
        'lblHedOpt
        '
        Me.lblHedOpt.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHedOpt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHedOpt.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHedOpt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHedOpt.Location = New System.Drawing.Point(8, 140)
        Me.lblHedOpt.Name = "lblHedOpt"
        Me.lblHedOpt.Size = New System.Drawing.Size(100, 22)
        Me.lblHedOpt.TabIndex = 3
        Me.lblHedOpt.Text = "伝票オプション"
        '
        'lblDenHed
        '
        Me.lblDenHed.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDenHed.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenHed.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenHed.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDenHed.Location = New System.Drawing.Point(8, 118)
        Me.lblDenHed.Name = "lblDenHed"
        Me.lblDenHed.Size = New System.Drawing.Size(100, 22)
        Me.lblDenHed.TabIndex = 2
        Me.lblDenHed.Text = "伝票ヘッダ"
        '
        'lblFilHed
        '
        Me.lblFilHed.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFilHed.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFilHed.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFilHed.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFilHed.Location = New System.Drawing.Point(8, 96)
        Me.lblFilHed.Name = "lblFilHed"
        Me.lblFilHed.Size = New System.Drawing.Size(100, 22)
        Me.lblFilHed.TabIndex = 1
        Me.lblFilHed.Text = "ファイルヘッダ"
        '
        'lblKihonRdLen
        '
        Me.lblKihonRdLen.BackColor = System.Drawing.Color.Beige
        Me.lblKihonRdLen.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKihonRdLen.Location = New System.Drawing.Point(8, 16)
        Me.lblKihonRdLen.Name = "lblKihonRdLen"
        Me.lblKihonRdLen.Size = New System.Drawing.Size(104, 20)
        Me.lblKihonRdLen.TabIndex = 0
        Me.lblKihonRdLen.Text = "基本レコード長"
        '
        'grpKey
        '
        Me.grpKey.Controls.AddRange(New System.Windows.Forms.Control() {Me.grpSyori, Me.grpKeisiki, Me.grpGyoumu})
        Me.grpKey.Location = New System.Drawing.Point(16, 16)
        Me.grpKey.Name = "grpKey"
        Me.grpKey.Size = New System.Drawing.Size(600, 88)
        Me.grpKey.TabIndex = 0
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "条件"
        '
        'grpSyori
        '
        Me.grpSyori.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoOut, Me.rdoIn})
        Me.grpSyori.Location = New System.Drawing.Point(445, 24)
        Me.grpSyori.Name = "grpSyori"
        Me.grpSyori.Size = New System.Drawing.Size(140, 50)
        Me.grpSyori.TabIndex = 2
        Me.grpSyori.TabStop = False
        Me.grpSyori.Text = "処理"
        Me.grpSyori.Visible = False
        '
        'rdoOut
        '
        Me.rdoOut.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoOut.Location = New System.Drawing.Point(80, 16)
        Me.rdoOut.Name = "rdoOut"
        Me.rdoOut.Size = New System.Drawing.Size(55, 24)
        Me.rdoOut.TabIndex = 2
        Me.rdoOut.Text = "出力"
        '
        'rdoIn
        '
        Me.rdoIn.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoIn.Location = New System.Drawing.Point(10, 15)
        Me.rdoIn.Name = "rdoIn"
        Me.rdoIn.Size = New System.Drawing.Size(60, 24)
        Me.rdoIn.TabIndex = 1
        Me.rdoIn.Text = "入力"
        '
        'grpKeisiki
        '
        Me.grpKeisiki.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoFix, Me.rdoCsv})
        Me.grpKeisiki.Location = New System.Drawing.Point(270, 24)
        Me.grpKeisiki.Name = "grpKeisiki"
        Me.grpKeisiki.Size = New System.Drawing.Size(170, 50)
        Me.grpKeisiki.TabIndex = 1
        Me.grpKeisiki.TabStop = False
        Me.grpKeisiki.Text = "形式"
        '
        'rdoFix
        '
        Me.rdoFix.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoFix.Location = New System.Drawing.Point(85, 16)
        Me.rdoFix.Name = "rdoFix"
        Me.rdoFix.Size = New System.Drawing.Size(70, 24)
        Me.rdoFix.TabIndex = 2
        Me.rdoFix.Text = "固定長"
        '
        'rdoCsv
        '
        Me.rdoCsv.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoCsv.Location = New System.Drawing.Point(10, 15)
        Me.rdoCsv.Name = "rdoCsv"
        Me.rdoCsv.Size = New System.Drawing.Size(70, 24)
        Me.rdoCsv.TabIndex = 1
        Me.rdoCsv.Text = "CSV"
        '
        'grpGyoumu
        '
        Me.grpGyoumu.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdoBuy, Me.rdoSnd, Me.rdoRcv, Me.CboDataKind})
        Me.grpGyoumu.Location = New System.Drawing.Point(10, 24)
        Me.grpGyoumu.Name = "grpGyoumu"
        Me.grpGyoumu.Size = New System.Drawing.Size(255, 50)
        Me.grpGyoumu.TabIndex = 0
        Me.grpGyoumu.TabStop = False
        Me.grpGyoumu.Text = "業務"
        '
        'rdoBuy
        '
        Me.rdoBuy.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoBuy.Location = New System.Drawing.Point(158, 16)
        Me.rdoBuy.Name = "rdoBuy"
        Me.rdoBuy.Size = New System.Drawing.Size(90, 24)
        Me.rdoBuy.TabIndex = 2
        Me.rdoBuy.Text = "仕入計上"
        Me.rdoBuy.Visible = False
        '
        'rdoSnd
        '
        Me.rdoSnd.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoSnd.Location = New System.Drawing.Point(80, 16)
        Me.rdoSnd.Name = "rdoSnd"
        Me.rdoSnd.Size = New System.Drawing.Size(70, 24)
        Me.rdoSnd.TabIndex = 1
        Me.rdoSnd.Text = "出荷"
        '
        'rdoRcv
        '
        Me.rdoRcv.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoRcv.Location = New System.Drawing.Point(8, 15)
        Me.rdoRcv.Name = "rdoRcv"
        Me.rdoRcv.Size = New System.Drawing.Size(70, 24)
        Me.rdoRcv.TabIndex = 0
        Me.rdoRcv.Text = "受注"
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.BackColor = System.Drawing.Color.Beige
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
        Me.ctlToolBar_Exit.TabIndex = 3
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Text = "閉じる"
        '
        'CboDataKind
        '
        Me.CboDataKind.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CboDataKind.Location = New System.Drawing.Point(8, 16)
        Me.CboDataKind.Name = "CboDataKind"
        Me.CboDataKind.Size = New System.Drawing.Size(232, 20)
        Me.CboDataKind.TabIndex = 3
        Me.CboDataKind.Visible = False
        '
        'ClsITF041
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Bitmap)
        Me.ClientSize = New System.Drawing.Size(632, 453)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.Panel1, Me.ctlToolBar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClsITF041"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "入力レイアウト設定"
        Me.Panel1.ResumeLayout(False)
        Me.grpData.ResumeLayout(False)
        Me.grpKey.ResumeLayout(False)
        Me.grpSyori.ResumeLayout(False)
        Me.grpKeisiki.ResumeLayout(False)
        Me.grpGyoumu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
