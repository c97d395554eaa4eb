Partial Public Class ClsITOPIP011
	Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナによって生成されたコード "
	
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPIP011))
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.GrpSyoriSelect = New System.Windows.Forms.GroupBox
        Me.rboDelete = New System.Windows.Forms.RadioButton
        Me.rboUpdate = New System.Windows.Forms.RadioButton
        Me.rboNew = New System.Windows.Forms.RadioButton
        Me.GrpNouInfo = New System.Windows.Forms.GroupBox
        Me.lblHako_SU = New System.Windows.Forms.Label
        Me.lblSyuCase_SU = New System.Windows.Forms.Label
        Me.txtSyukkaTime = New ITYP.ClsITY011
        Me.txtNOU_TIME = New ITYP.ClsITY011
        Me.lblSyukkaTime = New System.Windows.Forms.Label
        Me.lblSYU_DT = New System.Windows.Forms.Label
        Me.numHako_SU = New ITYP.ClsITY012
        Me.numCase_SU = New ITYP.ClsITY012
        Me.lblNOU_TIME = New System.Windows.Forms.Label
        Me.dtpSyukkabi = New System.Windows.Forms.DateTimePicker
        Me.GrpHeadSelect = New System.Windows.Forms.GroupBox
        Me.cboBUMON = New System.Windows.Forms.ComboBox
        Me.lblBUMON = New System.Windows.Forms.Label
        Me.cboMSE = New System.Windows.Forms.ComboBox
        Me.lblMSE = New System.Windows.Forms.Label
        Me.lblNOU_DT = New System.Windows.Forms.Label
        Me.cboNOU_DT = New System.Windows.Forms.ComboBox
        Me.GrpKonInfo = New System.Windows.Forms.GroupBox
        Me.lblCase_Kg = New System.Windows.Forms.Label
        Me.numCase_JR = New ITYP.ClsITY012
        Me.lblCase_JR = New System.Windows.Forms.Label
        Me.lblHIGH_mm = New System.Windows.Forms.Label
        Me.lblYOKO_mm = New System.Windows.Forms.Label
        Me.lblTATE_mm = New System.Windows.Forms.Label
        Me.numHIGH = New ITYP.ClsITY012
        Me.numYOKO = New ITYP.ClsITY012
        Me.numTATE = New ITYP.ClsITY012
        Me.lblYOKO = New System.Windows.Forms.Label
        Me.lblHIGH = New System.Windows.Forms.Label
        Me.lblTATE = New System.Windows.Forms.Label
        Me.lblCase_SIZ = New System.Windows.Forms.Label
        Me.grpDetail = New System.Windows.Forms.GroupBox
        Me.txtKpnRiyu12 = New ITYP.ClsITY011
        Me.txtKpnRiyu11 = New ITYP.ClsITY011
        Me.txtKpnRiyu10 = New ITYP.ClsITY011
        Me.txtKpnRiyu9 = New ITYP.ClsITY011
        Me.txtKpnRiyu8 = New ITYP.ClsITY011
        Me.txtKpnRiyu7 = New ITYP.ClsITY011
        Me.txtKpnRiyu6 = New ITYP.ClsITY011
        Me.txtKpnRiyu5 = New ITYP.ClsITY011
        Me.txtKpnRiyu4 = New ITYP.ClsITY011
        Me.txtKpnRiyu3 = New ITYP.ClsITY011
        Me.txtKpnRiyu2 = New ITYP.ClsITY011
        Me.numKpnSu12 = New ITYP.ClsITY012
        Me.numKpnSu11 = New ITYP.ClsITY012
        Me.numKpnSu10 = New ITYP.ClsITY012
        Me.numKpnSu9 = New ITYP.ClsITY012
        Me.numKpnSu8 = New ITYP.ClsITY012
        Me.numKpnSu7 = New ITYP.ClsITY012
        Me.numKpnSu6 = New ITYP.ClsITY012
        Me.numKpnSu5 = New ITYP.ClsITY012
        Me.numKpnSu4 = New ITYP.ClsITY012
        Me.numKpnSu3 = New ITYP.ClsITY012
        Me.numKpnSu2 = New ITYP.ClsITY012
        Me.numBaiTan12 = New ITYP.ClsITY012
        Me.numBaiTan11 = New ITYP.ClsITY012
        Me.numBaiTan10 = New ITYP.ClsITY012
        Me.numBaiTan9 = New ITYP.ClsITY012
        Me.numBaiTan8 = New ITYP.ClsITY012
        Me.numBaiTan7 = New ITYP.ClsITY012
        Me.numBaiTan6 = New ITYP.ClsITY012
        Me.numBaiTan5 = New ITYP.ClsITY012
        Me.numBaiTan4 = New ITYP.ClsITY012
        Me.numBaiTan3 = New ITYP.ClsITY012
        Me.numBaiTan2 = New ITYP.ClsITY012
        Me.numSyk_SU12 = New ITYP.ClsITY012
        Me.numSyk_SU11 = New ITYP.ClsITY012
        Me.numSyk_SU10 = New ITYP.ClsITY012
        Me.numSyk_SU9 = New ITYP.ClsITY012
        Me.numSyk_SU8 = New ITYP.ClsITY012
        Me.numSyk_SU7 = New ITYP.ClsITY012
        Me.numSyk_SU6 = New ITYP.ClsITY012
        Me.numSyk_SU5 = New ITYP.ClsITY012
        Me.numSyk_SU4 = New ITYP.ClsITY012
        Me.numSyk_SU3 = New ITYP.ClsITY012
        Me.numSyk_SU2 = New ITYP.ClsITY012
        Me.numSU12 = New ITYP.ClsITY012
        Me.numSU11 = New ITYP.ClsITY012
        Me.numSU10 = New ITYP.ClsITY012
        Me.numSU9 = New ITYP.ClsITY012
        Me.numSU8 = New ITYP.ClsITY012
        Me.numSU7 = New ITYP.ClsITY012
        Me.numSU6 = New ITYP.ClsITY012
        Me.numSU5 = New ITYP.ClsITY012
        Me.numSU4 = New ITYP.ClsITY012
        Me.numSU3 = New ITYP.ClsITY012
        Me.numSU2 = New ITYP.ClsITY012
        Me.numHtnSU12 = New ITYP.ClsITY012
        Me.numHtnSU11 = New ITYP.ClsITY012
        Me.numHtnSU10 = New ITYP.ClsITY012
        Me.numHtnSU9 = New ITYP.ClsITY012
        Me.numHtnSU8 = New ITYP.ClsITY012
        Me.numHtnSU7 = New ITYP.ClsITY012
        Me.numHtnSU6 = New ITYP.ClsITY012
        Me.numHtnSU5 = New ITYP.ClsITY012
        Me.numHtnSU4 = New ITYP.ClsITY012
        Me.numHtnSU3 = New ITYP.ClsITY012
        Me.numHtnSU2 = New ITYP.ClsITY012
        Me.txtKpnRiyu1 = New ITYP.ClsITY011
        Me.numKpnSu1 = New ITYP.ClsITY012
        Me.numBaiTan1 = New ITYP.ClsITY012
        Me.numSyk_SU1 = New ITYP.ClsITY012
        Me.lblKpnRiyu = New System.Windows.Forms.Label
        Me.numSU1 = New ITYP.ClsITY012
        Me.numHtnSU1 = New ITYP.ClsITY012
        Me.lblKpnSu = New System.Windows.Forms.Label
        Me.lblBaiTan = New System.Windows.Forms.Label
        Me.lbl_SU = New System.Windows.Forms.Label
        Me.txtDenNO12 = New ITYP.ClsITY011
        Me.txtDenNO11 = New ITYP.ClsITY011
        Me.txtDenNO10 = New ITYP.ClsITY011
        Me.txtDenNO9 = New ITYP.ClsITY011
        Me.txtDenNO8 = New ITYP.ClsITY011
        Me.cboSeiKbn12 = New System.Windows.Forms.ComboBox
        Me.numGenTan12 = New ITYP.ClsITY012
        Me.txtJANCD12 = New ITYP.ClsITY011
        Me.txtGyoNo12 = New ITYP.ClsITY011
        Me.numHatTani12 = New ITYP.ClsITY012
        Me.numGenTan11 = New ITYP.ClsITY012
        Me.txtJANCD11 = New ITYP.ClsITY011
        Me.txtGyoNo11 = New ITYP.ClsITY011
        Me.numHatTani11 = New ITYP.ClsITY012
        Me.numGenTan10 = New ITYP.ClsITY012
        Me.txtJANCD10 = New ITYP.ClsITY011
        Me.txtGyoNo10 = New ITYP.ClsITY011
        Me.numHatTani10 = New ITYP.ClsITY012
        Me.numGenTan9 = New ITYP.ClsITY012
        Me.txtJANCD9 = New ITYP.ClsITY011
        Me.txtGyoNo9 = New ITYP.ClsITY011
        Me.numHatTani9 = New ITYP.ClsITY012
        Me.numGenTan8 = New ITYP.ClsITY012
        Me.txtJANCD8 = New ITYP.ClsITY011
        Me.txtGyoNo8 = New ITYP.ClsITY011
        Me.numHatTani8 = New ITYP.ClsITY012
        Me.numGenTan7 = New ITYP.ClsITY012
        Me.txtJANCD7 = New ITYP.ClsITY011
        Me.txtGyoNo7 = New ITYP.ClsITY011
        Me.txtDenNO7 = New ITYP.ClsITY011
        Me.numHatTani7 = New ITYP.ClsITY012
        Me.numGenTan6 = New ITYP.ClsITY012
        Me.txtJANCD6 = New ITYP.ClsITY011
        Me.txtGyoNo6 = New ITYP.ClsITY011
        Me.txtDenNO6 = New ITYP.ClsITY011
        Me.numHatTani6 = New ITYP.ClsITY012
        Me.numGenTan5 = New ITYP.ClsITY012
        Me.txtJANCD5 = New ITYP.ClsITY011
        Me.txtGyoNo5 = New ITYP.ClsITY011
        Me.txtDenNO5 = New ITYP.ClsITY011
        Me.numHatTani5 = New ITYP.ClsITY012
        Me.numGenTan4 = New ITYP.ClsITY012
        Me.txtJANCD4 = New ITYP.ClsITY011
        Me.txtGyoNo4 = New ITYP.ClsITY011
        Me.txtDenNO4 = New ITYP.ClsITY011
        Me.numHatTani4 = New ITYP.ClsITY012
        Me.numGenTan3 = New ITYP.ClsITY012
        Me.txtJANCD3 = New ITYP.ClsITY011
        Me.txtGyoNo3 = New ITYP.ClsITY011
        Me.txtDenNO3 = New ITYP.ClsITY011
        Me.numHatTani3 = New ITYP.ClsITY012
        Me.numGenTan2 = New ITYP.ClsITY012
        Me.txtJANCD2 = New ITYP.ClsITY011
        Me.txtGyoNo2 = New ITYP.ClsITY011
        Me.txtDenNO2 = New ITYP.ClsITY011
        Me.numHatTani2 = New ITYP.ClsITY012
        Me.numGenTan1 = New ITYP.ClsITY012
        Me.txtJANCD1 = New ITYP.ClsITY011
        Me.txtGyoNo1 = New ITYP.ClsITY011
        Me.txtDenNO1 = New ITYP.ClsITY011
        Me.ctlVScrollBar = New System.Windows.Forms.VScrollBar With {.Minimum = 1}
        Me.lblDenNO = New System.Windows.Forms.Label
        Me.lblGenTan = New System.Windows.Forms.Label
        Me.lblHtnSU = New System.Windows.Forms.Label
        Me.lblSyk_SU = New System.Windows.Forms.Label
        Me.lblGyoNo = New System.Windows.Forms.Label
        Me.numHatTani1 = New ITYP.ClsITY012
        Me.rboKPN_ONLY = New System.Windows.Forms.RadioButton
        Me.rboNOU_ONLY = New System.Windows.Forms.RadioButton
        Me.rboMEI_ALL = New System.Windows.Forms.RadioButton
        Me.lblHatTani = New System.Windows.Forms.Label
        Me.lblJANCD = New System.Windows.Forms.Label
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbclear = New System.Windows.Forms.ToolBarButton
        Me.tbbStart = New System.Windows.Forms.ToolBarButton
        Me.tbbDum2 = New System.Windows.Forms.ToolBarButton
        Me.tbbCommit = New System.Windows.Forms.ToolBarButton
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlPanel.SuspendLayout()
        Me.GrpSyoriSelect.SuspendLayout()
        Me.GrpNouInfo.SuspendLayout()
        Me.GrpHeadSelect.SuspendLayout()
        Me.GrpKonInfo.SuspendLayout()
        Me.grpDetail.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.Add(Me.GrpSyoriSelect)
        Me.ctlPanel.Controls.Add(Me.GrpNouInfo)
        Me.ctlPanel.Controls.Add(Me.GrpHeadSelect)
        Me.ctlPanel.Controls.Add(Me.GrpKonInfo)
        Me.ctlPanel.Controls.Add(Me.grpDetail)
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 55)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(914, 608)
        Me.ctlPanel.TabIndex = 1
        '
        'GrpSyoriSelect
        '
        Me.GrpSyoriSelect.Controls.Add(Me.rboDelete)
        Me.GrpSyoriSelect.Controls.Add(Me.rboUpdate)
        Me.GrpSyoriSelect.Controls.Add(Me.rboNew)
        Me.GrpSyoriSelect.Location = New System.Drawing.Point(16, 16)
        Me.GrpSyoriSelect.Name = "GrpSyoriSelect"
        Me.GrpSyoriSelect.Size = New System.Drawing.Size(880, 40)
        Me.GrpSyoriSelect.TabIndex = 5
        Me.GrpSyoriSelect.TabStop = False
        Me.GrpSyoriSelect.Text = "処理内容"
        '
        'rboDelete
        '
        Me.rboDelete.Location = New System.Drawing.Point(456, 16)
        Me.rboDelete.Name = "rboDelete"
        Me.rboDelete.Size = New System.Drawing.Size(176, 16)
        Me.rboDelete.TabIndex = 2
        Me.rboDelete.Text = "ASNデータ削除"
        '
        'rboUpdate
        '
        Me.rboUpdate.Location = New System.Drawing.Point(264, 16)
        Me.rboUpdate.Name = "rboUpdate"
        Me.rboUpdate.Size = New System.Drawing.Size(176, 16)
        Me.rboUpdate.TabIndex = 1
        Me.rboUpdate.Text = "ASNデータ修正（参照）"
        '
        'rboNew
        '
        Me.rboNew.Checked = True
        Me.rboNew.Location = New System.Drawing.Point(64, 16)
        Me.rboNew.Name = "rboNew"
        Me.rboNew.Size = New System.Drawing.Size(176, 16)
        Me.rboNew.TabIndex = 0
        Me.rboNew.TabStop = True
        Me.rboNew.Text = "ASNデータ作成（新規）"
        '
        'GrpNouInfo
        '
        Me.GrpNouInfo.Controls.Add(Me.lblHako_SU)
        Me.GrpNouInfo.Controls.Add(Me.lblSyuCase_SU)
        Me.GrpNouInfo.Controls.Add(Me.txtSyukkaTime)
        Me.GrpNouInfo.Controls.Add(Me.txtNOU_TIME)
        Me.GrpNouInfo.Controls.Add(Me.lblSyukkaTime)
        Me.GrpNouInfo.Controls.Add(Me.lblSYU_DT)
        Me.GrpNouInfo.Controls.Add(Me.numHako_SU)
        Me.GrpNouInfo.Controls.Add(Me.numCase_SU)
        Me.GrpNouInfo.Controls.Add(Me.lblNOU_TIME)
        Me.GrpNouInfo.Controls.Add(Me.dtpSyukkabi)
        Me.GrpNouInfo.Location = New System.Drawing.Point(16, 136)
        Me.GrpNouInfo.Name = "GrpNouInfo"
        Me.GrpNouInfo.Size = New System.Drawing.Size(880, 80)
        Me.GrpNouInfo.TabIndex = 4
        Me.GrpNouInfo.TabStop = False
        Me.GrpNouInfo.Text = "納品情報"
        '
        'lblHako_SU
        '
        Me.lblHako_SU.Location = New System.Drawing.Point(464, 48)
        Me.lblHako_SU.Name = "lblHako_SU"
        Me.lblHako_SU.Size = New System.Drawing.Size(112, 16)
        Me.lblHako_SU.TabIndex = 423
        Me.lblHako_SU.Text = "出荷バラ混載箱数"
        Me.lblHako_SU.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyuCase_SU
        '
        Me.lblSyuCase_SU.Location = New System.Drawing.Point(464, 24)
        Me.lblSyuCase_SU.Name = "lblSyuCase_SU"
        Me.lblSyuCase_SU.Size = New System.Drawing.Size(88, 16)
        Me.lblSyuCase_SU.TabIndex = 422
        Me.lblSyuCase_SU.Text = "出荷ケース数"
        Me.lblSyuCase_SU.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSyukkaTime
        '
        Me.txtSyukkaTime.AllowLower = False
        Me.txtSyukkaTime.AllowNumber = True
        Me.txtSyukkaTime.AllowUpper = False
        Me.txtSyukkaTime.AutoSize = False
        Me.txtSyukkaTime.HankakuOnly = True
        Me.txtSyukkaTime.HighlightText = True
        Me.txtSyukkaTime.Location = New System.Drawing.Point(336, 48)
        Me.txtSyukkaTime.MaxLength = 4
        Me.txtSyukkaTime.Name = "txtSyukkaTime"
        Me.txtSyukkaTime.Size = New System.Drawing.Size(104, 19)
        Me.txtSyukkaTime.TabIndex = 421
        Me.txtSyukkaTime.TabStop = False
        Me.txtSyukkaTime.Text = "0"
        Me.txtSyukkaTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSyukkaTime.ZenkakuOnly = False
        '
        'txtNOU_TIME
        '
        Me.txtNOU_TIME.AllowLower = False
        Me.txtNOU_TIME.AllowNumber = True
        Me.txtNOU_TIME.AllowUpper = False
        Me.txtNOU_TIME.AutoSize = False
        Me.txtNOU_TIME.HankakuOnly = True
        Me.txtNOU_TIME.HighlightText = True
        Me.txtNOU_TIME.Location = New System.Drawing.Point(112, 24)
        Me.txtNOU_TIME.MaxLength = 4
        Me.txtNOU_TIME.Name = "txtNOU_TIME"
        Me.txtNOU_TIME.Size = New System.Drawing.Size(96, 19)
        Me.txtNOU_TIME.TabIndex = 418
        Me.txtNOU_TIME.TabStop = False
        Me.txtNOU_TIME.Text = "0"
        Me.txtNOU_TIME.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNOU_TIME.ZenkakuOnly = False
        '
        'lblSyukkaTime
        '
        Me.lblSyukkaTime.Location = New System.Drawing.Point(248, 48)
        Me.lblSyukkaTime.Name = "lblSyukkaTime"
        Me.lblSyukkaTime.Size = New System.Drawing.Size(85, 16)
        Me.lblSyukkaTime.TabIndex = 11
        Me.lblSyukkaTime.Text = "出荷予定時刻"
        Me.lblSyukkaTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSYU_DT
        '
        Me.lblSYU_DT.Location = New System.Drawing.Point(248, 24)
        Me.lblSYU_DT.Name = "lblSYU_DT"
        Me.lblSYU_DT.Size = New System.Drawing.Size(56, 16)
        Me.lblSYU_DT.TabIndex = 10
        Me.lblSYU_DT.Text = "出荷日"
        Me.lblSYU_DT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numHako_SU
        '
        Me.numHako_SU.DecimalPlace = 0
        Me.numHako_SU.FormatText = "###,###,###,##0"
        Me.numHako_SU.HighlightText = True
        Me.numHako_SU.Location = New System.Drawing.Point(584, 48)
        Me.numHako_SU.MaxLength = 50
        Me.numHako_SU.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numHako_SU.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numHako_SU.Name = "numHako_SU"
        Me.numHako_SU.Size = New System.Drawing.Size(112, 19)
        Me.numHako_SU.TabIndex = 9
        Me.numHako_SU.TabStop = False
        Me.numHako_SU.Text = "0"
        Me.numHako_SU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHako_SU.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numCase_SU
        '
        Me.numCase_SU.DecimalPlace = 0
        Me.numCase_SU.FormatText = "###,###,###,##0"
        Me.numCase_SU.HighlightText = True
        Me.numCase_SU.Location = New System.Drawing.Point(584, 24)
        Me.numCase_SU.MaxLength = 50
        Me.numCase_SU.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numCase_SU.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numCase_SU.Name = "numCase_SU"
        Me.numCase_SU.Size = New System.Drawing.Size(112, 19)
        Me.numCase_SU.TabIndex = 8
        Me.numCase_SU.TabStop = False
        Me.numCase_SU.Text = "0"
        Me.numCase_SU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numCase_SU.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblNOU_TIME
        '
        Me.lblNOU_TIME.Location = New System.Drawing.Point(16, 24)
        Me.lblNOU_TIME.Name = "lblNOU_TIME"
        Me.lblNOU_TIME.Size = New System.Drawing.Size(80, 16)
        Me.lblNOU_TIME.TabIndex = 5
        Me.lblNOU_TIME.Text = "納入予定時刻"
        Me.lblNOU_TIME.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpSyukkabi
        '
        Me.dtpSyukkabi.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        ' Windows (日本語) の既定の短い日付。Mono は CustomFormat の無い Custom では Text を扱えない
        Me.dtpSyukkabi.CustomFormat = "yyyy/MM/dd"
        Me.dtpSyukkabi.Location = New System.Drawing.Point(336, 24)
        Me.dtpSyukkabi.Name = "dtpSyukkabi"
        Me.dtpSyukkabi.Size = New System.Drawing.Size(104, 19)
        Me.dtpSyukkabi.TabIndex = 420
        '
        'GrpHeadSelect
        '
        Me.GrpHeadSelect.Controls.Add(Me.cboBUMON)
        Me.GrpHeadSelect.Controls.Add(Me.lblBUMON)
        Me.GrpHeadSelect.Controls.Add(Me.cboMSE)
        Me.GrpHeadSelect.Controls.Add(Me.lblMSE)
        Me.GrpHeadSelect.Controls.Add(Me.lblNOU_DT)
        Me.GrpHeadSelect.Controls.Add(Me.cboNOU_DT)
        Me.GrpHeadSelect.Location = New System.Drawing.Point(16, 72)
        Me.GrpHeadSelect.Name = "GrpHeadSelect"
        Me.GrpHeadSelect.Size = New System.Drawing.Size(880, 56)
        Me.GrpHeadSelect.TabIndex = 3
        Me.GrpHeadSelect.TabStop = False
        Me.GrpHeadSelect.Text = "ASNデータ対象"
        '
        'cboBUMON
        '
        Me.cboBUMON.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBUMON.ItemHeight = c_INTMAXDETAIL
        Me.cboBUMON.Location = New System.Drawing.Point(584, 24)
        Me.cboBUMON.MaxDropDownItems = 10
        Me.cboBUMON.Name = "cboBUMON"
        Me.cboBUMON.Size = New System.Drawing.Size(112, 20)
        Me.cboBUMON.TabIndex = 10
        '
        'lblBUMON
        '
        Me.lblBUMON.Location = New System.Drawing.Point(472, 24)
        Me.lblBUMON.Name = "lblBUMON"
        Me.lblBUMON.Size = New System.Drawing.Size(80, 16)
        Me.lblBUMON.TabIndex = 9
        Me.lblBUMON.Text = "納品先（課）"
        Me.lblBUMON.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboMSE
        '
        Me.cboMSE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMSE.ItemHeight = c_INTMAXDETAIL
        Me.cboMSE.Location = New System.Drawing.Point(336, 24)
        Me.cboMSE.MaxDropDownItems = 10
        Me.cboMSE.Name = "cboMSE"
        Me.cboMSE.Size = New System.Drawing.Size(104, 20)
        Me.cboMSE.TabIndex = 8
        '
        'lblMSE
        '
        Me.lblMSE.Location = New System.Drawing.Point(240, 24)
        Me.lblMSE.Name = "lblMSE"
        Me.lblMSE.Size = New System.Drawing.Size(80, 16)
        Me.lblMSE.TabIndex = 7
        Me.lblMSE.Text = "納品先（店）"
        Me.lblMSE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNOU_DT
        '
        Me.lblNOU_DT.Location = New System.Drawing.Point(16, 24)
        Me.lblNOU_DT.Name = "lblNOU_DT"
        Me.lblNOU_DT.Size = New System.Drawing.Size(56, 16)
        Me.lblNOU_DT.TabIndex = 6
        Me.lblNOU_DT.Text = "納品日"
        Me.lblNOU_DT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboNOU_DT
        '
        Me.cboNOU_DT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNOU_DT.ItemHeight = c_INTMAXDETAIL
        Me.cboNOU_DT.Location = New System.Drawing.Point(80, 24)
        Me.cboNOU_DT.MaxDropDownItems = 10
        Me.cboNOU_DT.Name = "cboNOU_DT"
        Me.cboNOU_DT.Size = New System.Drawing.Size(129, 20)
        Me.cboNOU_DT.TabIndex = 0
        '
        'GrpKonInfo
        '
        Me.GrpKonInfo.Controls.Add(Me.lblCase_Kg)
        Me.GrpKonInfo.Controls.Add(Me.numCase_JR)
        Me.GrpKonInfo.Controls.Add(Me.lblCase_JR)
        Me.GrpKonInfo.Controls.Add(Me.lblHIGH_mm)
        Me.GrpKonInfo.Controls.Add(Me.lblYOKO_mm)
        Me.GrpKonInfo.Controls.Add(Me.lblTATE_mm)
        Me.GrpKonInfo.Controls.Add(Me.numHIGH)
        Me.GrpKonInfo.Controls.Add(Me.numYOKO)
        Me.GrpKonInfo.Controls.Add(Me.numTATE)
        Me.GrpKonInfo.Controls.Add(Me.lblYOKO)
        Me.GrpKonInfo.Controls.Add(Me.lblHIGH)
        Me.GrpKonInfo.Controls.Add(Me.lblTATE)
        Me.GrpKonInfo.Controls.Add(Me.lblCase_SIZ)
        Me.GrpKonInfo.Location = New System.Drawing.Point(16, 224)
        Me.GrpKonInfo.Name = "GrpKonInfo"
        Me.GrpKonInfo.Size = New System.Drawing.Size(880, 80)
        Me.GrpKonInfo.TabIndex = 0
        Me.GrpKonInfo.TabStop = False
        Me.GrpKonInfo.Text = "梱包情報"
        '
        'lblCase_Kg
        '
        Me.lblCase_Kg.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCase_Kg.Location = New System.Drawing.Point(576, 16)
        Me.lblCase_Kg.Name = "lblCase_Kg"
        Me.lblCase_Kg.Size = New System.Drawing.Size(32, 19)
        Me.lblCase_Kg.TabIndex = 32
        Me.lblCase_Kg.Text = "(Kg)"
        Me.lblCase_Kg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numCase_JR
        '
        Me.numCase_JR.DecimalPlace = 0
        Me.numCase_JR.FormatText = "###,###,###,##0"
        Me.numCase_JR.HighlightText = True
        Me.numCase_JR.Location = New System.Drawing.Point(448, 16)
        Me.numCase_JR.MaxLength = 50
        Me.numCase_JR.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numCase_JR.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numCase_JR.Name = "numCase_JR"
        Me.numCase_JR.Size = New System.Drawing.Size(120, 19)
        Me.numCase_JR.TabIndex = 31
        Me.numCase_JR.TabStop = False
        Me.numCase_JR.Text = "0"
        Me.numCase_JR.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numCase_JR.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblCase_JR
        '
        Me.lblCase_JR.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCase_JR.Location = New System.Drawing.Point(344, 16)
        Me.lblCase_JR.Name = "lblCase_JR"
        Me.lblCase_JR.Size = New System.Drawing.Size(96, 19)
        Me.lblCase_JR.TabIndex = 30
        Me.lblCase_JR.Text = "梱包ケース重量"
        Me.lblCase_JR.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHIGH_mm
        '
        Me.lblHIGH_mm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHIGH_mm.Location = New System.Drawing.Point(296, 48)
        Me.lblHIGH_mm.Name = "lblHIGH_mm"
        Me.lblHIGH_mm.Size = New System.Drawing.Size(32, 19)
        Me.lblHIGH_mm.TabIndex = 29
        Me.lblHIGH_mm.Text = "(mm)"
        Me.lblHIGH_mm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblYOKO_mm
        '
        Me.lblYOKO_mm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblYOKO_mm.Location = New System.Drawing.Point(296, 31)
        Me.lblYOKO_mm.Name = "lblYOKO_mm"
        Me.lblYOKO_mm.Size = New System.Drawing.Size(32, 19)
        Me.lblYOKO_mm.TabIndex = 28
        Me.lblYOKO_mm.Text = "(mm)"
        Me.lblYOKO_mm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTATE_mm
        '
        Me.lblTATE_mm.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTATE_mm.Location = New System.Drawing.Point(296, 16)
        Me.lblTATE_mm.Name = "lblTATE_mm"
        Me.lblTATE_mm.Size = New System.Drawing.Size(32, 19)
        Me.lblTATE_mm.TabIndex = 27
        Me.lblTATE_mm.Text = "(mm)"
        Me.lblTATE_mm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'numHIGH
        '
        Me.numHIGH.DecimalPlace = 0
        Me.numHIGH.FormatText = "###,###,###,##0"
        Me.numHIGH.HighlightText = True
        Me.numHIGH.Location = New System.Drawing.Point(168, 48)
        Me.numHIGH.MaxLength = 50
        Me.numHIGH.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numHIGH.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numHIGH.Name = "numHIGH"
        Me.numHIGH.Size = New System.Drawing.Size(120, 19)
        Me.numHIGH.TabIndex = 26
        Me.numHIGH.TabStop = False
        Me.numHIGH.Text = "0"
        Me.numHIGH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHIGH.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numYOKO
        '
        Me.numYOKO.DecimalPlace = 0
        Me.numYOKO.FormatText = "###,###,###,##0"
        Me.numYOKO.HighlightText = True
        Me.numYOKO.Location = New System.Drawing.Point(168, 32)
        Me.numYOKO.MaxLength = 50
        Me.numYOKO.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numYOKO.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numYOKO.Name = "numYOKO"
        Me.numYOKO.Size = New System.Drawing.Size(120, 19)
        Me.numYOKO.TabIndex = 25
        Me.numYOKO.TabStop = False
        Me.numYOKO.Text = "0"
        Me.numYOKO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numYOKO.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTATE
        '
        Me.numTATE.DecimalPlace = 0
        Me.numTATE.FormatText = "###,###,###,##0"
        Me.numTATE.HighlightText = True
        Me.numTATE.Location = New System.Drawing.Point(168, 16)
        Me.numTATE.MaxLength = 50
        Me.numTATE.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numTATE.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numTATE.Name = "numTATE"
        Me.numTATE.Size = New System.Drawing.Size(120, 19)
        Me.numTATE.TabIndex = 24
        Me.numTATE.TabStop = False
        Me.numTATE.Text = "0"
        Me.numTATE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTATE.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblYOKO
        '
        Me.lblYOKO.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblYOKO.Location = New System.Drawing.Point(136, 32)
        Me.lblYOKO.Name = "lblYOKO"
        Me.lblYOKO.Size = New System.Drawing.Size(32, 19)
        Me.lblYOKO.TabIndex = 23
        Me.lblYOKO.Text = "(横)"
        Me.lblYOKO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHIGH
        '
        Me.lblHIGH.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHIGH.Location = New System.Drawing.Point(136, 48)
        Me.lblHIGH.Name = "lblHIGH"
        Me.lblHIGH.Size = New System.Drawing.Size(32, 19)
        Me.lblHIGH.TabIndex = 22
        Me.lblHIGH.Text = "(高)"
        Me.lblHIGH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTATE
        '
        Me.lblTATE.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTATE.Location = New System.Drawing.Point(136, 16)
        Me.lblTATE.Name = "lblTATE"
        Me.lblTATE.Size = New System.Drawing.Size(32, 19)
        Me.lblTATE.TabIndex = 5
        Me.lblTATE.Text = "(縦)"
        Me.lblTATE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCase_SIZ
        '
        Me.lblCase_SIZ.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCase_SIZ.Location = New System.Drawing.Point(16, 16)
        Me.lblCase_SIZ.Name = "lblCase_SIZ"
        Me.lblCase_SIZ.Size = New System.Drawing.Size(120, 19)
        Me.lblCase_SIZ.TabIndex = 2
        Me.lblCase_SIZ.Text = "梱包ケースサイズ"
        Me.lblCase_SIZ.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpDetail
        '
        Me.grpDetail.Controls.Add(Me.txtKpnRiyu12)
        Me.grpDetail.Controls.Add(Me.txtKpnRiyu11)
        Me.grpDetail.Controls.Add(Me.txtKpnRiyu10)
        Me.grpDetail.Controls.Add(Me.txtKpnRiyu9)
        Me.grpDetail.Controls.Add(Me.txtKpnRiyu8)
        Me.grpDetail.Controls.Add(Me.txtKpnRiyu7)
        Me.grpDetail.Controls.Add(Me.txtKpnRiyu6)
        Me.grpDetail.Controls.Add(Me.txtKpnRiyu5)
        Me.grpDetail.Controls.Add(Me.txtKpnRiyu4)
        Me.grpDetail.Controls.Add(Me.txtKpnRiyu3)
        Me.grpDetail.Controls.Add(Me.txtKpnRiyu2)
        Me.grpDetail.Controls.Add(Me.numKpnSu12)
        Me.grpDetail.Controls.Add(Me.numKpnSu11)
        Me.grpDetail.Controls.Add(Me.numKpnSu10)
        Me.grpDetail.Controls.Add(Me.numKpnSu9)
        Me.grpDetail.Controls.Add(Me.numKpnSu8)
        Me.grpDetail.Controls.Add(Me.numKpnSu7)
        Me.grpDetail.Controls.Add(Me.numKpnSu6)
        Me.grpDetail.Controls.Add(Me.numKpnSu5)
        Me.grpDetail.Controls.Add(Me.numKpnSu4)
        Me.grpDetail.Controls.Add(Me.numKpnSu3)
        Me.grpDetail.Controls.Add(Me.numKpnSu2)
        Me.grpDetail.Controls.Add(Me.numBaiTan12)
        Me.grpDetail.Controls.Add(Me.numBaiTan11)
        Me.grpDetail.Controls.Add(Me.numBaiTan10)
        Me.grpDetail.Controls.Add(Me.numBaiTan9)
        Me.grpDetail.Controls.Add(Me.numBaiTan8)
        Me.grpDetail.Controls.Add(Me.numBaiTan7)
        Me.grpDetail.Controls.Add(Me.numBaiTan6)
        Me.grpDetail.Controls.Add(Me.numBaiTan5)
        Me.grpDetail.Controls.Add(Me.numBaiTan4)
        Me.grpDetail.Controls.Add(Me.numBaiTan3)
        Me.grpDetail.Controls.Add(Me.numBaiTan2)
        Me.grpDetail.Controls.Add(Me.numSyk_SU12)
        Me.grpDetail.Controls.Add(Me.numSyk_SU11)
        Me.grpDetail.Controls.Add(Me.numSyk_SU10)
        Me.grpDetail.Controls.Add(Me.numSyk_SU9)
        Me.grpDetail.Controls.Add(Me.numSyk_SU8)
        Me.grpDetail.Controls.Add(Me.numSyk_SU7)
        Me.grpDetail.Controls.Add(Me.numSyk_SU6)
        Me.grpDetail.Controls.Add(Me.numSyk_SU5)
        Me.grpDetail.Controls.Add(Me.numSyk_SU4)
        Me.grpDetail.Controls.Add(Me.numSyk_SU3)
        Me.grpDetail.Controls.Add(Me.numSyk_SU2)
        Me.grpDetail.Controls.Add(Me.numSU12)
        Me.grpDetail.Controls.Add(Me.numSU11)
        Me.grpDetail.Controls.Add(Me.numSU10)
        Me.grpDetail.Controls.Add(Me.numSU9)
        Me.grpDetail.Controls.Add(Me.numSU8)
        Me.grpDetail.Controls.Add(Me.numSU7)
        Me.grpDetail.Controls.Add(Me.numSU6)
        Me.grpDetail.Controls.Add(Me.numSU5)
        Me.grpDetail.Controls.Add(Me.numSU4)
        Me.grpDetail.Controls.Add(Me.numSU3)
        Me.grpDetail.Controls.Add(Me.numSU2)
        Me.grpDetail.Controls.Add(Me.numHtnSU12)
        Me.grpDetail.Controls.Add(Me.numHtnSU11)
        Me.grpDetail.Controls.Add(Me.numHtnSU10)
        Me.grpDetail.Controls.Add(Me.numHtnSU9)
        Me.grpDetail.Controls.Add(Me.numHtnSU8)
        Me.grpDetail.Controls.Add(Me.numHtnSU7)
        Me.grpDetail.Controls.Add(Me.numHtnSU6)
        Me.grpDetail.Controls.Add(Me.numHtnSU5)
        Me.grpDetail.Controls.Add(Me.numHtnSU4)
        Me.grpDetail.Controls.Add(Me.numHtnSU3)
        Me.grpDetail.Controls.Add(Me.numHtnSU2)
        Me.grpDetail.Controls.Add(Me.txtKpnRiyu1)
        Me.grpDetail.Controls.Add(Me.numKpnSu1)
        Me.grpDetail.Controls.Add(Me.numBaiTan1)
        Me.grpDetail.Controls.Add(Me.numSyk_SU1)
        Me.grpDetail.Controls.Add(Me.lblKpnRiyu)
        Me.grpDetail.Controls.Add(Me.numSU1)
        Me.grpDetail.Controls.Add(Me.numHtnSU1)
        Me.grpDetail.Controls.Add(Me.lblKpnSu)
        Me.grpDetail.Controls.Add(Me.lblBaiTan)
        Me.grpDetail.Controls.Add(Me.lbl_SU)
        Me.grpDetail.Controls.Add(Me.txtDenNO12)
        Me.grpDetail.Controls.Add(Me.txtDenNO11)
        Me.grpDetail.Controls.Add(Me.txtDenNO10)
        Me.grpDetail.Controls.Add(Me.txtDenNO9)
        Me.grpDetail.Controls.Add(Me.txtDenNO8)
        Me.grpDetail.Controls.Add(Me.cboSeiKbn12)
        Me.grpDetail.Controls.Add(Me.numGenTan12)
        Me.grpDetail.Controls.Add(Me.txtJANCD12)
        Me.grpDetail.Controls.Add(Me.txtGyoNo12)
        Me.grpDetail.Controls.Add(Me.numHatTani12)
        Me.grpDetail.Controls.Add(Me.numGenTan11)
        Me.grpDetail.Controls.Add(Me.txtJANCD11)
        Me.grpDetail.Controls.Add(Me.txtGyoNo11)
        Me.grpDetail.Controls.Add(Me.numHatTani11)
        Me.grpDetail.Controls.Add(Me.numGenTan10)
        Me.grpDetail.Controls.Add(Me.txtJANCD10)
        Me.grpDetail.Controls.Add(Me.txtGyoNo10)
        Me.grpDetail.Controls.Add(Me.numHatTani10)
        Me.grpDetail.Controls.Add(Me.numGenTan9)
        Me.grpDetail.Controls.Add(Me.txtJANCD9)
        Me.grpDetail.Controls.Add(Me.txtGyoNo9)
        Me.grpDetail.Controls.Add(Me.numHatTani9)
        Me.grpDetail.Controls.Add(Me.numGenTan8)
        Me.grpDetail.Controls.Add(Me.txtJANCD8)
        Me.grpDetail.Controls.Add(Me.txtGyoNo8)
        Me.grpDetail.Controls.Add(Me.numHatTani8)
        Me.grpDetail.Controls.Add(Me.numGenTan7)
        Me.grpDetail.Controls.Add(Me.txtJANCD7)
        Me.grpDetail.Controls.Add(Me.txtGyoNo7)
        Me.grpDetail.Controls.Add(Me.txtDenNO7)
        Me.grpDetail.Controls.Add(Me.numHatTani7)
        Me.grpDetail.Controls.Add(Me.numGenTan6)
        Me.grpDetail.Controls.Add(Me.txtJANCD6)
        Me.grpDetail.Controls.Add(Me.txtGyoNo6)
        Me.grpDetail.Controls.Add(Me.txtDenNO6)
        Me.grpDetail.Controls.Add(Me.numHatTani6)
        Me.grpDetail.Controls.Add(Me.numGenTan5)
        Me.grpDetail.Controls.Add(Me.txtJANCD5)
        Me.grpDetail.Controls.Add(Me.txtGyoNo5)
        Me.grpDetail.Controls.Add(Me.txtDenNO5)
        Me.grpDetail.Controls.Add(Me.numHatTani5)
        Me.grpDetail.Controls.Add(Me.numGenTan4)
        Me.grpDetail.Controls.Add(Me.txtJANCD4)
        Me.grpDetail.Controls.Add(Me.txtGyoNo4)
        Me.grpDetail.Controls.Add(Me.txtDenNO4)
        Me.grpDetail.Controls.Add(Me.numHatTani4)
        Me.grpDetail.Controls.Add(Me.numGenTan3)
        Me.grpDetail.Controls.Add(Me.txtJANCD3)
        Me.grpDetail.Controls.Add(Me.txtGyoNo3)
        Me.grpDetail.Controls.Add(Me.txtDenNO3)
        Me.grpDetail.Controls.Add(Me.numHatTani3)
        Me.grpDetail.Controls.Add(Me.numGenTan2)
        Me.grpDetail.Controls.Add(Me.txtJANCD2)
        Me.grpDetail.Controls.Add(Me.txtGyoNo2)
        Me.grpDetail.Controls.Add(Me.txtDenNO2)
        Me.grpDetail.Controls.Add(Me.numHatTani2)
        Me.grpDetail.Controls.Add(Me.numGenTan1)
        Me.grpDetail.Controls.Add(Me.txtJANCD1)
        Me.grpDetail.Controls.Add(Me.txtGyoNo1)
        Me.grpDetail.Controls.Add(Me.txtDenNO1)
        Me.grpDetail.Controls.Add(Me.ctlVScrollBar)
        Me.grpDetail.Controls.Add(Me.lblDenNO)
        Me.grpDetail.Controls.Add(Me.lblGenTan)
        Me.grpDetail.Controls.Add(Me.lblHtnSU)
        Me.grpDetail.Controls.Add(Me.lblSyk_SU)
        Me.grpDetail.Controls.Add(Me.lblGyoNo)
        Me.grpDetail.Controls.Add(Me.numHatTani1)
        Me.grpDetail.Controls.Add(Me.rboKPN_ONLY)
        Me.grpDetail.Controls.Add(Me.rboNOU_ONLY)
        Me.grpDetail.Controls.Add(Me.rboMEI_ALL)
        Me.grpDetail.Controls.Add(Me.lblHatTani)
        Me.grpDetail.Controls.Add(Me.lblJANCD)
        Me.grpDetail.Location = New System.Drawing.Point(16, 312)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Size = New System.Drawing.Size(880, 288)
        Me.grpDetail.TabIndex = 2
        Me.grpDetail.TabStop = False
        Me.grpDetail.Text = "明細情報"
        '
        'txtKpnRiyu12
        '
        Me.txtKpnRiyu12.AllowLower = False
        Me.txtKpnRiyu12.AllowNumber = False
        Me.txtKpnRiyu12.AllowUpper = False
        Me.txtKpnRiyu12.AutoSize = False
        Me.txtKpnRiyu12.HankakuOnly = False
        Me.txtKpnRiyu12.HighlightText = True
        Me.txtKpnRiyu12.Location = New System.Drawing.Point(752, 248)
        Me.txtKpnRiyu12.MaxLength = 50
        Me.txtKpnRiyu12.Name = "txtKpnRiyu12"
        Me.txtKpnRiyu12.ReadOnly = True
        Me.txtKpnRiyu12.Size = New System.Drawing.Size(104, 19)
        Me.txtKpnRiyu12.TabIndex = 601
        Me.txtKpnRiyu12.TabStop = False
        Me.txtKpnRiyu12.Text = ""
        Me.txtKpnRiyu12.ZenkakuOnly = False
        '
        'txtKpnRiyu11
        '
        Me.txtKpnRiyu11.AllowLower = False
        Me.txtKpnRiyu11.AllowNumber = False
        Me.txtKpnRiyu11.AllowUpper = False
        Me.txtKpnRiyu11.AutoSize = False
        Me.txtKpnRiyu11.HankakuOnly = False
        Me.txtKpnRiyu11.HighlightText = True
        Me.txtKpnRiyu11.Location = New System.Drawing.Point(752, 232)
        Me.txtKpnRiyu11.MaxLength = 50
        Me.txtKpnRiyu11.Name = "txtKpnRiyu11"
        Me.txtKpnRiyu11.ReadOnly = True
        Me.txtKpnRiyu11.Size = New System.Drawing.Size(104, 19)
        Me.txtKpnRiyu11.TabIndex = 600
        Me.txtKpnRiyu11.TabStop = False
        Me.txtKpnRiyu11.Text = ""
        Me.txtKpnRiyu11.ZenkakuOnly = False
        '
        'txtKpnRiyu10
        '
        Me.txtKpnRiyu10.AllowLower = False
        Me.txtKpnRiyu10.AllowNumber = False
        Me.txtKpnRiyu10.AllowUpper = False
        Me.txtKpnRiyu10.AutoSize = False
        Me.txtKpnRiyu10.HankakuOnly = False
        Me.txtKpnRiyu10.HighlightText = True
        Me.txtKpnRiyu10.Location = New System.Drawing.Point(752, 216)
        Me.txtKpnRiyu10.MaxLength = 50
        Me.txtKpnRiyu10.Name = "txtKpnRiyu10"
        Me.txtKpnRiyu10.ReadOnly = True
        Me.txtKpnRiyu10.Size = New System.Drawing.Size(104, 19)
        Me.txtKpnRiyu10.TabIndex = 599
        Me.txtKpnRiyu10.TabStop = False
        Me.txtKpnRiyu10.Text = ""
        Me.txtKpnRiyu10.ZenkakuOnly = False
        '
        'txtKpnRiyu9
        '
        Me.txtKpnRiyu9.AllowLower = False
        Me.txtKpnRiyu9.AllowNumber = False
        Me.txtKpnRiyu9.AllowUpper = False
        Me.txtKpnRiyu9.AutoSize = False
        Me.txtKpnRiyu9.HankakuOnly = False
        Me.txtKpnRiyu9.HighlightText = True
        Me.txtKpnRiyu9.Location = New System.Drawing.Point(752, 200)
        Me.txtKpnRiyu9.MaxLength = 50
        Me.txtKpnRiyu9.Name = "txtKpnRiyu9"
        Me.txtKpnRiyu9.ReadOnly = True
        Me.txtKpnRiyu9.Size = New System.Drawing.Size(104, 19)
        Me.txtKpnRiyu9.TabIndex = 598
        Me.txtKpnRiyu9.TabStop = False
        Me.txtKpnRiyu9.Text = ""
        Me.txtKpnRiyu9.ZenkakuOnly = False
        '
        'txtKpnRiyu8
        '
        Me.txtKpnRiyu8.AllowLower = False
        Me.txtKpnRiyu8.AllowNumber = False
        Me.txtKpnRiyu8.AllowUpper = False
        Me.txtKpnRiyu8.AutoSize = False
        Me.txtKpnRiyu8.HankakuOnly = False
        Me.txtKpnRiyu8.HighlightText = True
        Me.txtKpnRiyu8.Location = New System.Drawing.Point(752, 184)
        Me.txtKpnRiyu8.MaxLength = 50
        Me.txtKpnRiyu8.Name = "txtKpnRiyu8"
        Me.txtKpnRiyu8.ReadOnly = True
        Me.txtKpnRiyu8.Size = New System.Drawing.Size(104, 19)
        Me.txtKpnRiyu8.TabIndex = 597
        Me.txtKpnRiyu8.TabStop = False
        Me.txtKpnRiyu8.Text = ""
        Me.txtKpnRiyu8.ZenkakuOnly = False
        '
        'txtKpnRiyu7
        '
        Me.txtKpnRiyu7.AllowLower = False
        Me.txtKpnRiyu7.AllowNumber = False
        Me.txtKpnRiyu7.AllowUpper = False
        Me.txtKpnRiyu7.AutoSize = False
        Me.txtKpnRiyu7.HankakuOnly = False
        Me.txtKpnRiyu7.HighlightText = True
        Me.txtKpnRiyu7.Location = New System.Drawing.Point(752, 168)
        Me.txtKpnRiyu7.MaxLength = 50
        Me.txtKpnRiyu7.Name = "txtKpnRiyu7"
        Me.txtKpnRiyu7.ReadOnly = True
        Me.txtKpnRiyu7.Size = New System.Drawing.Size(104, 19)
        Me.txtKpnRiyu7.TabIndex = 596
        Me.txtKpnRiyu7.TabStop = False
        Me.txtKpnRiyu7.Text = ""
        Me.txtKpnRiyu7.ZenkakuOnly = False
        '
        'txtKpnRiyu6
        '
        Me.txtKpnRiyu6.AllowLower = False
        Me.txtKpnRiyu6.AllowNumber = False
        Me.txtKpnRiyu6.AllowUpper = False
        Me.txtKpnRiyu6.AutoSize = False
        Me.txtKpnRiyu6.HankakuOnly = False
        Me.txtKpnRiyu6.HighlightText = True
        Me.txtKpnRiyu6.Location = New System.Drawing.Point(752, 152)
        Me.txtKpnRiyu6.MaxLength = 50
        Me.txtKpnRiyu6.Name = "txtKpnRiyu6"
        Me.txtKpnRiyu6.ReadOnly = True
        Me.txtKpnRiyu6.Size = New System.Drawing.Size(104, 19)
        Me.txtKpnRiyu6.TabIndex = 595
        Me.txtKpnRiyu6.TabStop = False
        Me.txtKpnRiyu6.Text = ""
        Me.txtKpnRiyu6.ZenkakuOnly = False
        '
        'txtKpnRiyu5
        '
        Me.txtKpnRiyu5.AllowLower = False
        Me.txtKpnRiyu5.AllowNumber = False
        Me.txtKpnRiyu5.AllowUpper = False
        Me.txtKpnRiyu5.AutoSize = False
        Me.txtKpnRiyu5.HankakuOnly = False
        Me.txtKpnRiyu5.HighlightText = True
        Me.txtKpnRiyu5.Location = New System.Drawing.Point(752, 136)
        Me.txtKpnRiyu5.MaxLength = 50
        Me.txtKpnRiyu5.Name = "txtKpnRiyu5"
        Me.txtKpnRiyu5.ReadOnly = True
        Me.txtKpnRiyu5.Size = New System.Drawing.Size(104, 19)
        Me.txtKpnRiyu5.TabIndex = 594
        Me.txtKpnRiyu5.TabStop = False
        Me.txtKpnRiyu5.Text = ""
        Me.txtKpnRiyu5.ZenkakuOnly = False
        '
        'txtKpnRiyu4
        '
        Me.txtKpnRiyu4.AllowLower = False
        Me.txtKpnRiyu4.AllowNumber = False
        Me.txtKpnRiyu4.AllowUpper = False
        Me.txtKpnRiyu4.AutoSize = False
        Me.txtKpnRiyu4.HankakuOnly = False
        Me.txtKpnRiyu4.HighlightText = True
        Me.txtKpnRiyu4.Location = New System.Drawing.Point(752, 120)
        Me.txtKpnRiyu4.MaxLength = 50
        Me.txtKpnRiyu4.Name = "txtKpnRiyu4"
        Me.txtKpnRiyu4.ReadOnly = True
        Me.txtKpnRiyu4.Size = New System.Drawing.Size(104, 19)
        Me.txtKpnRiyu4.TabIndex = 593
        Me.txtKpnRiyu4.TabStop = False
        Me.txtKpnRiyu4.Text = ""
        Me.txtKpnRiyu4.ZenkakuOnly = False
        '
        'txtKpnRiyu3
        '
        Me.txtKpnRiyu3.AllowLower = False
        Me.txtKpnRiyu3.AllowNumber = False
        Me.txtKpnRiyu3.AllowUpper = False
        Me.txtKpnRiyu3.AutoSize = False
        Me.txtKpnRiyu3.HankakuOnly = False
        Me.txtKpnRiyu3.HighlightText = True
        Me.txtKpnRiyu3.Location = New System.Drawing.Point(752, 104)
        Me.txtKpnRiyu3.MaxLength = 50
        Me.txtKpnRiyu3.Name = "txtKpnRiyu3"
        Me.txtKpnRiyu3.ReadOnly = True
        Me.txtKpnRiyu3.Size = New System.Drawing.Size(104, 19)
        Me.txtKpnRiyu3.TabIndex = 592
        Me.txtKpnRiyu3.TabStop = False
        Me.txtKpnRiyu3.Text = ""
        Me.txtKpnRiyu3.ZenkakuOnly = False
        '
        'txtKpnRiyu2
        '
        Me.txtKpnRiyu2.AllowLower = False
        Me.txtKpnRiyu2.AllowNumber = False
        Me.txtKpnRiyu2.AllowUpper = False
        Me.txtKpnRiyu2.AutoSize = False
        Me.txtKpnRiyu2.HankakuOnly = False
        Me.txtKpnRiyu2.HighlightText = True
        Me.txtKpnRiyu2.Location = New System.Drawing.Point(752, 88)
        Me.txtKpnRiyu2.MaxLength = 50
        Me.txtKpnRiyu2.Name = "txtKpnRiyu2"
        Me.txtKpnRiyu2.ReadOnly = True
        Me.txtKpnRiyu2.Size = New System.Drawing.Size(104, 19)
        Me.txtKpnRiyu2.TabIndex = 591
        Me.txtKpnRiyu2.TabStop = False
        Me.txtKpnRiyu2.Text = ""
        Me.txtKpnRiyu2.ZenkakuOnly = False
        '
        'numKpnSu12
        '
        Me.numKpnSu12.DecimalPlace = 0
        Me.numKpnSu12.FormatText = "#,###,###,##0"
        Me.numKpnSu12.HighlightText = True
        Me.numKpnSu12.Location = New System.Drawing.Point(680, 248)
        Me.numKpnSu12.MaxLength = 50
        Me.numKpnSu12.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numKpnSu12.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numKpnSu12.Name = "numKpnSu12"
        Me.numKpnSu12.ReadOnly = True
        Me.numKpnSu12.Size = New System.Drawing.Size(72, 19)
        Me.numKpnSu12.TabIndex = 590
        Me.numKpnSu12.TabStop = False
        Me.numKpnSu12.Text = "0"
        Me.numKpnSu12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numKpnSu12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numKpnSu11
        '
        Me.numKpnSu11.DecimalPlace = 0
        Me.numKpnSu11.FormatText = "#,###,###,##0"
        Me.numKpnSu11.HighlightText = True
        Me.numKpnSu11.Location = New System.Drawing.Point(680, 232)
        Me.numKpnSu11.MaxLength = 50
        Me.numKpnSu11.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numKpnSu11.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numKpnSu11.Name = "numKpnSu11"
        Me.numKpnSu11.ReadOnly = True
        Me.numKpnSu11.Size = New System.Drawing.Size(72, 19)
        Me.numKpnSu11.TabIndex = 589
        Me.numKpnSu11.TabStop = False
        Me.numKpnSu11.Text = "0"
        Me.numKpnSu11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numKpnSu11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numKpnSu10
        '
        Me.numKpnSu10.DecimalPlace = 0
        Me.numKpnSu10.FormatText = "#,###,###,##0"
        Me.numKpnSu10.HighlightText = True
        Me.numKpnSu10.Location = New System.Drawing.Point(680, 216)
        Me.numKpnSu10.MaxLength = 50
        Me.numKpnSu10.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numKpnSu10.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numKpnSu10.Name = "numKpnSu10"
        Me.numKpnSu10.ReadOnly = True
        Me.numKpnSu10.Size = New System.Drawing.Size(72, 19)
        Me.numKpnSu10.TabIndex = 588
        Me.numKpnSu10.TabStop = False
        Me.numKpnSu10.Text = "0"
        Me.numKpnSu10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numKpnSu10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numKpnSu9
        '
        Me.numKpnSu9.DecimalPlace = 0
        Me.numKpnSu9.FormatText = "#,###,###,##0"
        Me.numKpnSu9.HighlightText = True
        Me.numKpnSu9.Location = New System.Drawing.Point(680, 200)
        Me.numKpnSu9.MaxLength = 50
        Me.numKpnSu9.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numKpnSu9.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numKpnSu9.Name = "numKpnSu9"
        Me.numKpnSu9.ReadOnly = True
        Me.numKpnSu9.Size = New System.Drawing.Size(72, 19)
        Me.numKpnSu9.TabIndex = 587
        Me.numKpnSu9.TabStop = False
        Me.numKpnSu9.Text = "0"
        Me.numKpnSu9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numKpnSu9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numKpnSu8
        '
        Me.numKpnSu8.DecimalPlace = 0
        Me.numKpnSu8.FormatText = "#,###,###,##0"
        Me.numKpnSu8.HighlightText = True
        Me.numKpnSu8.Location = New System.Drawing.Point(680, 184)
        Me.numKpnSu8.MaxLength = 50
        Me.numKpnSu8.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numKpnSu8.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numKpnSu8.Name = "numKpnSu8"
        Me.numKpnSu8.ReadOnly = True
        Me.numKpnSu8.Size = New System.Drawing.Size(72, 19)
        Me.numKpnSu8.TabIndex = 586
        Me.numKpnSu8.TabStop = False
        Me.numKpnSu8.Text = "0"
        Me.numKpnSu8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numKpnSu8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numKpnSu7
        '
        Me.numKpnSu7.DecimalPlace = 0
        Me.numKpnSu7.FormatText = "#,###,###,##0"
        Me.numKpnSu7.HighlightText = True
        Me.numKpnSu7.Location = New System.Drawing.Point(680, 168)
        Me.numKpnSu7.MaxLength = 50
        Me.numKpnSu7.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numKpnSu7.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numKpnSu7.Name = "numKpnSu7"
        Me.numKpnSu7.ReadOnly = True
        Me.numKpnSu7.Size = New System.Drawing.Size(72, 19)
        Me.numKpnSu7.TabIndex = 585
        Me.numKpnSu7.TabStop = False
        Me.numKpnSu7.Text = "0"
        Me.numKpnSu7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numKpnSu7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numKpnSu6
        '
        Me.numKpnSu6.DecimalPlace = 0
        Me.numKpnSu6.FormatText = "#,###,###,##0"
        Me.numKpnSu6.HighlightText = True
        Me.numKpnSu6.Location = New System.Drawing.Point(680, 152)
        Me.numKpnSu6.MaxLength = 50
        Me.numKpnSu6.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numKpnSu6.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numKpnSu6.Name = "numKpnSu6"
        Me.numKpnSu6.ReadOnly = True
        Me.numKpnSu6.Size = New System.Drawing.Size(72, 19)
        Me.numKpnSu6.TabIndex = 584
        Me.numKpnSu6.TabStop = False
        Me.numKpnSu6.Text = "0"
        Me.numKpnSu6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numKpnSu6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numKpnSu5
        '
        Me.numKpnSu5.DecimalPlace = 0
        Me.numKpnSu5.FormatText = "#,###,###,##0"
        Me.numKpnSu5.HighlightText = True
        Me.numKpnSu5.Location = New System.Drawing.Point(680, 136)
        Me.numKpnSu5.MaxLength = 50
        Me.numKpnSu5.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numKpnSu5.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numKpnSu5.Name = "numKpnSu5"
        Me.numKpnSu5.ReadOnly = True
        Me.numKpnSu5.Size = New System.Drawing.Size(72, 19)
        Me.numKpnSu5.TabIndex = 583
        Me.numKpnSu5.TabStop = False
        Me.numKpnSu5.Text = "0"
        Me.numKpnSu5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numKpnSu5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numKpnSu4
        '
        Me.numKpnSu4.DecimalPlace = 0
        Me.numKpnSu4.FormatText = "#,###,###,##0"
        Me.numKpnSu4.HighlightText = True
        Me.numKpnSu4.Location = New System.Drawing.Point(680, 120)
        Me.numKpnSu4.MaxLength = 50
        Me.numKpnSu4.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numKpnSu4.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numKpnSu4.Name = "numKpnSu4"
        Me.numKpnSu4.ReadOnly = True
        Me.numKpnSu4.Size = New System.Drawing.Size(72, 19)
        Me.numKpnSu4.TabIndex = 582
        Me.numKpnSu4.TabStop = False
        Me.numKpnSu4.Text = "0"
        Me.numKpnSu4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numKpnSu4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numKpnSu3
        '
        Me.numKpnSu3.DecimalPlace = 0
        Me.numKpnSu3.FormatText = "#,###,###,##0"
        Me.numKpnSu3.HighlightText = True
        Me.numKpnSu3.Location = New System.Drawing.Point(680, 104)
        Me.numKpnSu3.MaxLength = 50
        Me.numKpnSu3.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numKpnSu3.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numKpnSu3.Name = "numKpnSu3"
        Me.numKpnSu3.ReadOnly = True
        Me.numKpnSu3.Size = New System.Drawing.Size(72, 19)
        Me.numKpnSu3.TabIndex = 581
        Me.numKpnSu3.TabStop = False
        Me.numKpnSu3.Text = "0"
        Me.numKpnSu3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numKpnSu3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numKpnSu2
        '
        Me.numKpnSu2.DecimalPlace = 0
        Me.numKpnSu2.FormatText = "#,###,###,##0"
        Me.numKpnSu2.HighlightText = True
        Me.numKpnSu2.Location = New System.Drawing.Point(680, 88)
        Me.numKpnSu2.MaxLength = 50
        Me.numKpnSu2.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numKpnSu2.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numKpnSu2.Name = "numKpnSu2"
        Me.numKpnSu2.ReadOnly = True
        Me.numKpnSu2.Size = New System.Drawing.Size(72, 19)
        Me.numKpnSu2.TabIndex = 580
        Me.numKpnSu2.TabStop = False
        Me.numKpnSu2.Text = "0"
        Me.numKpnSu2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numKpnSu2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaiTan12
        '
        Me.numBaiTan12.DecimalPlace = 0
        Me.numBaiTan12.FormatText = "#,###,###,##0"
        Me.numBaiTan12.HighlightText = True
        Me.numBaiTan12.Location = New System.Drawing.Point(608, 248)
        Me.numBaiTan12.MaxLength = 50
        Me.numBaiTan12.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numBaiTan12.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numBaiTan12.Name = "numBaiTan12"
        Me.numBaiTan12.ReadOnly = True
        Me.numBaiTan12.Size = New System.Drawing.Size(72, 19)
        Me.numBaiTan12.TabIndex = 579
        Me.numBaiTan12.TabStop = False
        Me.numBaiTan12.Text = "0"
        Me.numBaiTan12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaiTan12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaiTan11
        '
        Me.numBaiTan11.DecimalPlace = 0
        Me.numBaiTan11.FormatText = "#,###,###,##0"
        Me.numBaiTan11.HighlightText = True
        Me.numBaiTan11.Location = New System.Drawing.Point(608, 232)
        Me.numBaiTan11.MaxLength = 50
        Me.numBaiTan11.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numBaiTan11.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numBaiTan11.Name = "numBaiTan11"
        Me.numBaiTan11.ReadOnly = True
        Me.numBaiTan11.Size = New System.Drawing.Size(72, 19)
        Me.numBaiTan11.TabIndex = 578
        Me.numBaiTan11.TabStop = False
        Me.numBaiTan11.Text = "0"
        Me.numBaiTan11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaiTan11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaiTan10
        '
        Me.numBaiTan10.DecimalPlace = 0
        Me.numBaiTan10.FormatText = "#,###,###,##0"
        Me.numBaiTan10.HighlightText = True
        Me.numBaiTan10.Location = New System.Drawing.Point(608, 216)
        Me.numBaiTan10.MaxLength = 50
        Me.numBaiTan10.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numBaiTan10.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numBaiTan10.Name = "numBaiTan10"
        Me.numBaiTan10.ReadOnly = True
        Me.numBaiTan10.Size = New System.Drawing.Size(72, 19)
        Me.numBaiTan10.TabIndex = 577
        Me.numBaiTan10.TabStop = False
        Me.numBaiTan10.Text = "0"
        Me.numBaiTan10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaiTan10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaiTan9
        '
        Me.numBaiTan9.DecimalPlace = 0
        Me.numBaiTan9.FormatText = "#,###,###,##0"
        Me.numBaiTan9.HighlightText = True
        Me.numBaiTan9.Location = New System.Drawing.Point(608, 200)
        Me.numBaiTan9.MaxLength = 50
        Me.numBaiTan9.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numBaiTan9.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numBaiTan9.Name = "numBaiTan9"
        Me.numBaiTan9.ReadOnly = True
        Me.numBaiTan9.Size = New System.Drawing.Size(72, 19)
        Me.numBaiTan9.TabIndex = 576
        Me.numBaiTan9.TabStop = False
        Me.numBaiTan9.Text = "0"
        Me.numBaiTan9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaiTan9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaiTan8
        '
        Me.numBaiTan8.DecimalPlace = 0
        Me.numBaiTan8.FormatText = "#,###,###,##0"
        Me.numBaiTan8.HighlightText = True
        Me.numBaiTan8.Location = New System.Drawing.Point(608, 184)
        Me.numBaiTan8.MaxLength = 50
        Me.numBaiTan8.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numBaiTan8.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numBaiTan8.Name = "numBaiTan8"
        Me.numBaiTan8.ReadOnly = True
        Me.numBaiTan8.Size = New System.Drawing.Size(72, 19)
        Me.numBaiTan8.TabIndex = 575
        Me.numBaiTan8.TabStop = False
        Me.numBaiTan8.Text = "0"
        Me.numBaiTan8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaiTan8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaiTan7
        '
        Me.numBaiTan7.DecimalPlace = 0
        Me.numBaiTan7.FormatText = "#,###,###,##0"
        Me.numBaiTan7.HighlightText = True
        Me.numBaiTan7.Location = New System.Drawing.Point(608, 168)
        Me.numBaiTan7.MaxLength = 50
        Me.numBaiTan7.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numBaiTan7.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numBaiTan7.Name = "numBaiTan7"
        Me.numBaiTan7.ReadOnly = True
        Me.numBaiTan7.Size = New System.Drawing.Size(72, 19)
        Me.numBaiTan7.TabIndex = 574
        Me.numBaiTan7.TabStop = False
        Me.numBaiTan7.Text = "0"
        Me.numBaiTan7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaiTan7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaiTan6
        '
        Me.numBaiTan6.DecimalPlace = 0
        Me.numBaiTan6.FormatText = "#,###,###,##0"
        Me.numBaiTan6.HighlightText = True
        Me.numBaiTan6.Location = New System.Drawing.Point(608, 152)
        Me.numBaiTan6.MaxLength = 50
        Me.numBaiTan6.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numBaiTan6.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numBaiTan6.Name = "numBaiTan6"
        Me.numBaiTan6.ReadOnly = True
        Me.numBaiTan6.Size = New System.Drawing.Size(72, 19)
        Me.numBaiTan6.TabIndex = 573
        Me.numBaiTan6.TabStop = False
        Me.numBaiTan6.Text = "0"
        Me.numBaiTan6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaiTan6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaiTan5
        '
        Me.numBaiTan5.DecimalPlace = 0
        Me.numBaiTan5.FormatText = "#,###,###,##0"
        Me.numBaiTan5.HighlightText = True
        Me.numBaiTan5.Location = New System.Drawing.Point(608, 136)
        Me.numBaiTan5.MaxLength = 50
        Me.numBaiTan5.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numBaiTan5.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numBaiTan5.Name = "numBaiTan5"
        Me.numBaiTan5.ReadOnly = True
        Me.numBaiTan5.Size = New System.Drawing.Size(72, 19)
        Me.numBaiTan5.TabIndex = 572
        Me.numBaiTan5.TabStop = False
        Me.numBaiTan5.Text = "0"
        Me.numBaiTan5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaiTan5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaiTan4
        '
        Me.numBaiTan4.DecimalPlace = 0
        Me.numBaiTan4.FormatText = "#,###,###,##0"
        Me.numBaiTan4.HighlightText = True
        Me.numBaiTan4.Location = New System.Drawing.Point(608, 120)
        Me.numBaiTan4.MaxLength = 50
        Me.numBaiTan4.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numBaiTan4.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numBaiTan4.Name = "numBaiTan4"
        Me.numBaiTan4.ReadOnly = True
        Me.numBaiTan4.Size = New System.Drawing.Size(72, 19)
        Me.numBaiTan4.TabIndex = 571
        Me.numBaiTan4.TabStop = False
        Me.numBaiTan4.Text = "0"
        Me.numBaiTan4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaiTan4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaiTan3
        '
        Me.numBaiTan3.DecimalPlace = 0
        Me.numBaiTan3.FormatText = "#,###,###,##0"
        Me.numBaiTan3.HighlightText = True
        Me.numBaiTan3.Location = New System.Drawing.Point(608, 104)
        Me.numBaiTan3.MaxLength = 50
        Me.numBaiTan3.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numBaiTan3.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numBaiTan3.Name = "numBaiTan3"
        Me.numBaiTan3.ReadOnly = True
        Me.numBaiTan3.Size = New System.Drawing.Size(72, 19)
        Me.numBaiTan3.TabIndex = 570
        Me.numBaiTan3.TabStop = False
        Me.numBaiTan3.Text = "0"
        Me.numBaiTan3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaiTan3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaiTan2
        '
        Me.numBaiTan2.DecimalPlace = 0
        Me.numBaiTan2.FormatText = "#,###,###,##0"
        Me.numBaiTan2.HighlightText = True
        Me.numBaiTan2.Location = New System.Drawing.Point(608, 88)
        Me.numBaiTan2.MaxLength = 50
        Me.numBaiTan2.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numBaiTan2.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numBaiTan2.Name = "numBaiTan2"
        Me.numBaiTan2.ReadOnly = True
        Me.numBaiTan2.Size = New System.Drawing.Size(72, 19)
        Me.numBaiTan2.TabIndex = 569
        Me.numBaiTan2.TabStop = False
        Me.numBaiTan2.Text = "0"
        Me.numBaiTan2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaiTan2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSyk_SU12
        '
        Me.numSyk_SU12.DecimalPlace = 0
        Me.numSyk_SU12.FormatText = "#,###,###,##0"
        Me.numSyk_SU12.HighlightText = True
        Me.numSyk_SU12.Location = New System.Drawing.Point(464, 248)
        Me.numSyk_SU12.MaxLength = 50
        Me.numSyk_SU12.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSyk_SU12.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSyk_SU12.Name = "numSyk_SU12"
        Me.numSyk_SU12.ReadOnly = True
        Me.numSyk_SU12.Size = New System.Drawing.Size(72, 19)
        Me.numSyk_SU12.TabIndex = 568
        Me.numSyk_SU12.TabStop = False
        Me.numSyk_SU12.Text = "0"
        Me.numSyk_SU12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSyk_SU12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSyk_SU11
        '
        Me.numSyk_SU11.DecimalPlace = 0
        Me.numSyk_SU11.FormatText = "#,###,###,##0"
        Me.numSyk_SU11.HighlightText = True
        Me.numSyk_SU11.Location = New System.Drawing.Point(464, 232)
        Me.numSyk_SU11.MaxLength = 50
        Me.numSyk_SU11.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSyk_SU11.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSyk_SU11.Name = "numSyk_SU11"
        Me.numSyk_SU11.ReadOnly = True
        Me.numSyk_SU11.Size = New System.Drawing.Size(72, 19)
        Me.numSyk_SU11.TabIndex = 567
        Me.numSyk_SU11.TabStop = False
        Me.numSyk_SU11.Text = "0"
        Me.numSyk_SU11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSyk_SU11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSyk_SU10
        '
        Me.numSyk_SU10.DecimalPlace = 0
        Me.numSyk_SU10.FormatText = "#,###,###,##0"
        Me.numSyk_SU10.HighlightText = True
        Me.numSyk_SU10.Location = New System.Drawing.Point(464, 216)
        Me.numSyk_SU10.MaxLength = 50
        Me.numSyk_SU10.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSyk_SU10.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSyk_SU10.Name = "numSyk_SU10"
        Me.numSyk_SU10.ReadOnly = True
        Me.numSyk_SU10.Size = New System.Drawing.Size(72, 19)
        Me.numSyk_SU10.TabIndex = 566
        Me.numSyk_SU10.TabStop = False
        Me.numSyk_SU10.Text = "0"
        Me.numSyk_SU10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSyk_SU10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSyk_SU9
        '
        Me.numSyk_SU9.DecimalPlace = 0
        Me.numSyk_SU9.FormatText = "#,###,###,##0"
        Me.numSyk_SU9.HighlightText = True
        Me.numSyk_SU9.Location = New System.Drawing.Point(464, 200)
        Me.numSyk_SU9.MaxLength = 50
        Me.numSyk_SU9.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSyk_SU9.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSyk_SU9.Name = "numSyk_SU9"
        Me.numSyk_SU9.ReadOnly = True
        Me.numSyk_SU9.Size = New System.Drawing.Size(72, 19)
        Me.numSyk_SU9.TabIndex = 565
        Me.numSyk_SU9.TabStop = False
        Me.numSyk_SU9.Text = "0"
        Me.numSyk_SU9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSyk_SU9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSyk_SU8
        '
        Me.numSyk_SU8.DecimalPlace = 0
        Me.numSyk_SU8.FormatText = "#,###,###,##0"
        Me.numSyk_SU8.HighlightText = True
        Me.numSyk_SU8.Location = New System.Drawing.Point(464, 184)
        Me.numSyk_SU8.MaxLength = 50
        Me.numSyk_SU8.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSyk_SU8.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSyk_SU8.Name = "numSyk_SU8"
        Me.numSyk_SU8.ReadOnly = True
        Me.numSyk_SU8.Size = New System.Drawing.Size(72, 19)
        Me.numSyk_SU8.TabIndex = 564
        Me.numSyk_SU8.TabStop = False
        Me.numSyk_SU8.Text = "0"
        Me.numSyk_SU8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSyk_SU8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSyk_SU7
        '
        Me.numSyk_SU7.DecimalPlace = 0
        Me.numSyk_SU7.FormatText = "#,###,###,##0"
        Me.numSyk_SU7.HighlightText = True
        Me.numSyk_SU7.Location = New System.Drawing.Point(464, 168)
        Me.numSyk_SU7.MaxLength = 50
        Me.numSyk_SU7.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSyk_SU7.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSyk_SU7.Name = "numSyk_SU7"
        Me.numSyk_SU7.ReadOnly = True
        Me.numSyk_SU7.Size = New System.Drawing.Size(72, 19)
        Me.numSyk_SU7.TabIndex = 563
        Me.numSyk_SU7.TabStop = False
        Me.numSyk_SU7.Text = "0"
        Me.numSyk_SU7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSyk_SU7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSyk_SU6
        '
        Me.numSyk_SU6.DecimalPlace = 0
        Me.numSyk_SU6.FormatText = "#,###,###,##0"
        Me.numSyk_SU6.HighlightText = True
        Me.numSyk_SU6.Location = New System.Drawing.Point(464, 152)
        Me.numSyk_SU6.MaxLength = 50
        Me.numSyk_SU6.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSyk_SU6.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSyk_SU6.Name = "numSyk_SU6"
        Me.numSyk_SU6.ReadOnly = True
        Me.numSyk_SU6.Size = New System.Drawing.Size(72, 19)
        Me.numSyk_SU6.TabIndex = 562
        Me.numSyk_SU6.TabStop = False
        Me.numSyk_SU6.Text = "0"
        Me.numSyk_SU6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSyk_SU6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSyk_SU5
        '
        Me.numSyk_SU5.DecimalPlace = 0
        Me.numSyk_SU5.FormatText = "#,###,###,##0"
        Me.numSyk_SU5.HighlightText = True
        Me.numSyk_SU5.Location = New System.Drawing.Point(464, 136)
        Me.numSyk_SU5.MaxLength = 50
        Me.numSyk_SU5.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSyk_SU5.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSyk_SU5.Name = "numSyk_SU5"
        Me.numSyk_SU5.ReadOnly = True
        Me.numSyk_SU5.Size = New System.Drawing.Size(72, 19)
        Me.numSyk_SU5.TabIndex = 561
        Me.numSyk_SU5.TabStop = False
        Me.numSyk_SU5.Text = "0"
        Me.numSyk_SU5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSyk_SU5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSyk_SU4
        '
        Me.numSyk_SU4.DecimalPlace = 0
        Me.numSyk_SU4.FormatText = "#,###,###,##0"
        Me.numSyk_SU4.HighlightText = True
        Me.numSyk_SU4.Location = New System.Drawing.Point(464, 120)
        Me.numSyk_SU4.MaxLength = 50
        Me.numSyk_SU4.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSyk_SU4.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSyk_SU4.Name = "numSyk_SU4"
        Me.numSyk_SU4.ReadOnly = True
        Me.numSyk_SU4.Size = New System.Drawing.Size(72, 19)
        Me.numSyk_SU4.TabIndex = 560
        Me.numSyk_SU4.TabStop = False
        Me.numSyk_SU4.Text = "0"
        Me.numSyk_SU4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSyk_SU4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSyk_SU3
        '
        Me.numSyk_SU3.DecimalPlace = 0
        Me.numSyk_SU3.FormatText = "#,###,###,##0"
        Me.numSyk_SU3.HighlightText = True
        Me.numSyk_SU3.Location = New System.Drawing.Point(464, 104)
        Me.numSyk_SU3.MaxLength = 50
        Me.numSyk_SU3.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSyk_SU3.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSyk_SU3.Name = "numSyk_SU3"
        Me.numSyk_SU3.ReadOnly = True
        Me.numSyk_SU3.Size = New System.Drawing.Size(72, 19)
        Me.numSyk_SU3.TabIndex = 559
        Me.numSyk_SU3.TabStop = False
        Me.numSyk_SU3.Text = "0"
        Me.numSyk_SU3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSyk_SU3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSyk_SU2
        '
        Me.numSyk_SU2.DecimalPlace = 0
        Me.numSyk_SU2.FormatText = "#,###,###,##0"
        Me.numSyk_SU2.HighlightText = True
        Me.numSyk_SU2.Location = New System.Drawing.Point(464, 88)
        Me.numSyk_SU2.MaxLength = 50
        Me.numSyk_SU2.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSyk_SU2.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSyk_SU2.Name = "numSyk_SU2"
        Me.numSyk_SU2.ReadOnly = True
        Me.numSyk_SU2.Size = New System.Drawing.Size(72, 19)
        Me.numSyk_SU2.TabIndex = 558
        Me.numSyk_SU2.TabStop = False
        Me.numSyk_SU2.Text = "0"
        Me.numSyk_SU2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSyk_SU2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSU12
        '
        Me.numSU12.DecimalPlace = 0
        Me.numSU12.FormatText = "#,###,###,##0"
        Me.numSU12.HighlightText = True
        Me.numSU12.Location = New System.Drawing.Point(392, 248)
        Me.numSU12.MaxLength = 50
        Me.numSU12.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSU12.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSU12.Name = "numSU12"
        Me.numSU12.ReadOnly = True
        Me.numSU12.Size = New System.Drawing.Size(72, 19)
        Me.numSU12.TabIndex = 557
        Me.numSU12.TabStop = False
        Me.numSU12.Text = "0"
        Me.numSU12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSU12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSU11
        '
        Me.numSU11.DecimalPlace = 0
        Me.numSU11.FormatText = "#,###,###,##0"
        Me.numSU11.HighlightText = True
        Me.numSU11.Location = New System.Drawing.Point(392, 232)
        Me.numSU11.MaxLength = 50
        Me.numSU11.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSU11.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSU11.Name = "numSU11"
        Me.numSU11.ReadOnly = True
        Me.numSU11.Size = New System.Drawing.Size(72, 19)
        Me.numSU11.TabIndex = 556
        Me.numSU11.TabStop = False
        Me.numSU11.Text = "0"
        Me.numSU11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSU11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSU10
        '
        Me.numSU10.DecimalPlace = 0
        Me.numSU10.FormatText = "#,###,###,##0"
        Me.numSU10.HighlightText = True
        Me.numSU10.Location = New System.Drawing.Point(392, 216)
        Me.numSU10.MaxLength = 50
        Me.numSU10.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSU10.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSU10.Name = "numSU10"
        Me.numSU10.ReadOnly = True
        Me.numSU10.Size = New System.Drawing.Size(72, 19)
        Me.numSU10.TabIndex = 555
        Me.numSU10.TabStop = False
        Me.numSU10.Text = "0"
        Me.numSU10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSU10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSU9
        '
        Me.numSU9.DecimalPlace = 0
        Me.numSU9.FormatText = "#,###,###,##0"
        Me.numSU9.HighlightText = True
        Me.numSU9.Location = New System.Drawing.Point(392, 200)
        Me.numSU9.MaxLength = 50
        Me.numSU9.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSU9.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSU9.Name = "numSU9"
        Me.numSU9.ReadOnly = True
        Me.numSU9.Size = New System.Drawing.Size(72, 19)
        Me.numSU9.TabIndex = 554
        Me.numSU9.TabStop = False
        Me.numSU9.Text = "0"
        Me.numSU9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSU9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSU8
        '
        Me.numSU8.DecimalPlace = 0
        Me.numSU8.FormatText = "#,###,###,##0"
        Me.numSU8.HighlightText = True
        Me.numSU8.Location = New System.Drawing.Point(392, 184)
        Me.numSU8.MaxLength = 50
        Me.numSU8.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSU8.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSU8.Name = "numSU8"
        Me.numSU8.ReadOnly = True
        Me.numSU8.Size = New System.Drawing.Size(72, 19)
        Me.numSU8.TabIndex = 553
        Me.numSU8.TabStop = False
        Me.numSU8.Text = "0"
        Me.numSU8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSU8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSU7
        '
        Me.numSU7.DecimalPlace = 0
        Me.numSU7.FormatText = "#,###,###,##0"
        Me.numSU7.HighlightText = True
        Me.numSU7.Location = New System.Drawing.Point(392, 168)
        Me.numSU7.MaxLength = 50
        Me.numSU7.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSU7.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSU7.Name = "numSU7"
        Me.numSU7.ReadOnly = True
        Me.numSU7.Size = New System.Drawing.Size(72, 19)
        Me.numSU7.TabIndex = 552
        Me.numSU7.TabStop = False
        Me.numSU7.Text = "0"
        Me.numSU7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSU7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSU6
        '
        Me.numSU6.DecimalPlace = 0
        Me.numSU6.FormatText = "#,###,###,##0"
        Me.numSU6.HighlightText = True
        Me.numSU6.Location = New System.Drawing.Point(392, 152)
        Me.numSU6.MaxLength = 50
        Me.numSU6.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSU6.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSU6.Name = "numSU6"
        Me.numSU6.ReadOnly = True
        Me.numSU6.Size = New System.Drawing.Size(72, 19)
        Me.numSU6.TabIndex = 551
        Me.numSU6.TabStop = False
        Me.numSU6.Text = "0"
        Me.numSU6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSU6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSU5
        '
        Me.numSU5.DecimalPlace = 0
        Me.numSU5.FormatText = "#,###,###,##0"
        Me.numSU5.HighlightText = True
        Me.numSU5.Location = New System.Drawing.Point(392, 136)
        Me.numSU5.MaxLength = 50
        Me.numSU5.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSU5.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSU5.Name = "numSU5"
        Me.numSU5.ReadOnly = True
        Me.numSU5.Size = New System.Drawing.Size(72, 19)
        Me.numSU5.TabIndex = 550
        Me.numSU5.TabStop = False
        Me.numSU5.Text = "0"
        Me.numSU5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSU5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSU4
        '
        Me.numSU4.DecimalPlace = 0
        Me.numSU4.FormatText = "#,###,###,##0"
        Me.numSU4.HighlightText = True
        Me.numSU4.Location = New System.Drawing.Point(392, 120)
        Me.numSU4.MaxLength = 50
        Me.numSU4.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSU4.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSU4.Name = "numSU4"
        Me.numSU4.ReadOnly = True
        Me.numSU4.Size = New System.Drawing.Size(72, 19)
        Me.numSU4.TabIndex = 549
        Me.numSU4.TabStop = False
        Me.numSU4.Text = "0"
        Me.numSU4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSU4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSU3
        '
        Me.numSU3.DecimalPlace = 0
        Me.numSU3.FormatText = "#,###,###,##0"
        Me.numSU3.HighlightText = True
        Me.numSU3.Location = New System.Drawing.Point(392, 104)
        Me.numSU3.MaxLength = 50
        Me.numSU3.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSU3.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSU3.Name = "numSU3"
        Me.numSU3.ReadOnly = True
        Me.numSU3.Size = New System.Drawing.Size(72, 19)
        Me.numSU3.TabIndex = 548
        Me.numSU3.TabStop = False
        Me.numSU3.Text = "0"
        Me.numSU3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSU3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSU2
        '
        Me.numSU2.DecimalPlace = 0
        Me.numSU2.FormatText = "#,###,###,##0"
        Me.numSU2.HighlightText = True
        Me.numSU2.Location = New System.Drawing.Point(392, 88)
        Me.numSU2.MaxLength = 50
        Me.numSU2.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSU2.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numSU2.Name = "numSU2"
        Me.numSU2.ReadOnly = True
        Me.numSU2.Size = New System.Drawing.Size(72, 19)
        Me.numSU2.TabIndex = 547
        Me.numSU2.TabStop = False
        Me.numSU2.Text = "0"
        Me.numSU2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSU2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numHtnSU12
        '
        Me.numHtnSU12.DecimalPlace = 0
        Me.numHtnSU12.FormatText = "###,###,###"
        Me.numHtnSU12.HighlightText = True
        Me.numHtnSU12.Location = New System.Drawing.Point(312, 248)
        Me.numHtnSU12.MaxLength = 50
        Me.numHtnSU12.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHtnSU12.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHtnSU12.Name = "numHtnSU12"
        Me.numHtnSU12.ReadOnly = True
        Me.numHtnSU12.Size = New System.Drawing.Size(80, 19)
        Me.numHtnSU12.TabIndex = 546
        Me.numHtnSU12.TabStop = False
        Me.numHtnSU12.Text = ""
        Me.numHtnSU12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHtnSU12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numHtnSU11
        '
        Me.numHtnSU11.DecimalPlace = 0
        Me.numHtnSU11.FormatText = "###,###,###"
        Me.numHtnSU11.HighlightText = True
        Me.numHtnSU11.Location = New System.Drawing.Point(312, 232)
        Me.numHtnSU11.MaxLength = 50
        Me.numHtnSU11.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHtnSU11.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHtnSU11.Name = "numHtnSU11"
        Me.numHtnSU11.ReadOnly = True
        Me.numHtnSU11.Size = New System.Drawing.Size(80, 19)
        Me.numHtnSU11.TabIndex = 545
        Me.numHtnSU11.TabStop = False
        Me.numHtnSU11.Text = ""
        Me.numHtnSU11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHtnSU11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numHtnSU10
        '
        Me.numHtnSU10.DecimalPlace = 0
        Me.numHtnSU10.FormatText = "###,###,###"
        Me.numHtnSU10.HighlightText = True
        Me.numHtnSU10.Location = New System.Drawing.Point(312, 216)
        Me.numHtnSU10.MaxLength = 50
        Me.numHtnSU10.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHtnSU10.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHtnSU10.Name = "numHtnSU10"
        Me.numHtnSU10.ReadOnly = True
        Me.numHtnSU10.Size = New System.Drawing.Size(80, 19)
        Me.numHtnSU10.TabIndex = 544
        Me.numHtnSU10.TabStop = False
        Me.numHtnSU10.Text = ""
        Me.numHtnSU10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHtnSU10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numHtnSU9
        '
        Me.numHtnSU9.DecimalPlace = 0
        Me.numHtnSU9.FormatText = "###,###,###"
        Me.numHtnSU9.HighlightText = True
        Me.numHtnSU9.Location = New System.Drawing.Point(312, 200)
        Me.numHtnSU9.MaxLength = 50
        Me.numHtnSU9.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHtnSU9.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHtnSU9.Name = "numHtnSU9"
        Me.numHtnSU9.ReadOnly = True
        Me.numHtnSU9.Size = New System.Drawing.Size(80, 19)
        Me.numHtnSU9.TabIndex = 543
        Me.numHtnSU9.TabStop = False
        Me.numHtnSU9.Text = ""
        Me.numHtnSU9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHtnSU9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numHtnSU8
        '
        Me.numHtnSU8.DecimalPlace = 0
        Me.numHtnSU8.FormatText = "###,###,###"
        Me.numHtnSU8.HighlightText = True
        Me.numHtnSU8.Location = New System.Drawing.Point(312, 184)
        Me.numHtnSU8.MaxLength = 50
        Me.numHtnSU8.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHtnSU8.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHtnSU8.Name = "numHtnSU8"
        Me.numHtnSU8.ReadOnly = True
        Me.numHtnSU8.Size = New System.Drawing.Size(80, 19)
        Me.numHtnSU8.TabIndex = 542
        Me.numHtnSU8.TabStop = False
        Me.numHtnSU8.Text = ""
        Me.numHtnSU8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHtnSU8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numHtnSU7
        '
        Me.numHtnSU7.DecimalPlace = 0
        Me.numHtnSU7.FormatText = "###,###,###"
        Me.numHtnSU7.HighlightText = True
        Me.numHtnSU7.Location = New System.Drawing.Point(312, 168)
        Me.numHtnSU7.MaxLength = 50
        Me.numHtnSU7.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHtnSU7.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHtnSU7.Name = "numHtnSU7"
        Me.numHtnSU7.ReadOnly = True
        Me.numHtnSU7.Size = New System.Drawing.Size(80, 19)
        Me.numHtnSU7.TabIndex = 541
        Me.numHtnSU7.TabStop = False
        Me.numHtnSU7.Text = ""
        Me.numHtnSU7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHtnSU7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numHtnSU6
        '
        Me.numHtnSU6.DecimalPlace = 0
        Me.numHtnSU6.FormatText = "###,###,###"
        Me.numHtnSU6.HighlightText = True
        Me.numHtnSU6.Location = New System.Drawing.Point(312, 152)
        Me.numHtnSU6.MaxLength = 50
        Me.numHtnSU6.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHtnSU6.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHtnSU6.Name = "numHtnSU6"
        Me.numHtnSU6.ReadOnly = True
        Me.numHtnSU6.Size = New System.Drawing.Size(80, 19)
        Me.numHtnSU6.TabIndex = 540
        Me.numHtnSU6.TabStop = False
        Me.numHtnSU6.Text = ""
        Me.numHtnSU6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHtnSU6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numHtnSU5
        '
        Me.numHtnSU5.DecimalPlace = 0
        Me.numHtnSU5.FormatText = "###,###,###"
        Me.numHtnSU5.HighlightText = True
        Me.numHtnSU5.Location = New System.Drawing.Point(312, 136)
        Me.numHtnSU5.MaxLength = 50
        Me.numHtnSU5.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHtnSU5.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHtnSU5.Name = "numHtnSU5"
        Me.numHtnSU5.ReadOnly = True
        Me.numHtnSU5.Size = New System.Drawing.Size(80, 19)
        Me.numHtnSU5.TabIndex = 539
        Me.numHtnSU5.TabStop = False
        Me.numHtnSU5.Text = ""
        Me.numHtnSU5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHtnSU5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numHtnSU4
        '
        Me.numHtnSU4.DecimalPlace = 0
        Me.numHtnSU4.FormatText = "###,###,###,##0"
        Me.numHtnSU4.HighlightText = True
        Me.numHtnSU4.Location = New System.Drawing.Point(312, 120)
        Me.numHtnSU4.MaxLength = 50
        Me.numHtnSU4.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHtnSU4.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHtnSU4.Name = "numHtnSU4"
        Me.numHtnSU4.ReadOnly = True
        Me.numHtnSU4.Size = New System.Drawing.Size(80, 19)
        Me.numHtnSU4.TabIndex = 538
        Me.numHtnSU4.TabStop = False
        Me.numHtnSU4.Text = "0"
        Me.numHtnSU4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHtnSU4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numHtnSU3
        '
        Me.numHtnSU3.DecimalPlace = 0
        Me.numHtnSU3.FormatText = "###,###,###,##0"
        Me.numHtnSU3.HighlightText = True
        Me.numHtnSU3.Location = New System.Drawing.Point(312, 104)
        Me.numHtnSU3.MaxLength = 50
        Me.numHtnSU3.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHtnSU3.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHtnSU3.Name = "numHtnSU3"
        Me.numHtnSU3.ReadOnly = True
        Me.numHtnSU3.Size = New System.Drawing.Size(80, 19)
        Me.numHtnSU3.TabIndex = 537
        Me.numHtnSU3.TabStop = False
        Me.numHtnSU3.Text = "0"
        Me.numHtnSU3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHtnSU3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numHtnSU2
        '
        Me.numHtnSU2.DecimalPlace = 0
        Me.numHtnSU2.FormatText = "###,###,###,##0"
        Me.numHtnSU2.HighlightText = True
        Me.numHtnSU2.Location = New System.Drawing.Point(312, 88)
        Me.numHtnSU2.MaxLength = 50
        Me.numHtnSU2.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHtnSU2.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHtnSU2.Name = "numHtnSU2"
        Me.numHtnSU2.ReadOnly = True
        Me.numHtnSU2.Size = New System.Drawing.Size(80, 19)
        Me.numHtnSU2.TabIndex = 536
        Me.numHtnSU2.TabStop = False
        Me.numHtnSU2.Text = "0"
        Me.numHtnSU2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHtnSU2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKpnRiyu1
        '
        Me.txtKpnRiyu1.AllowLower = False
        Me.txtKpnRiyu1.AllowNumber = False
        Me.txtKpnRiyu1.AllowUpper = False
        Me.txtKpnRiyu1.AutoSize = False
        Me.txtKpnRiyu1.HankakuOnly = False
        Me.txtKpnRiyu1.HighlightText = True
        Me.txtKpnRiyu1.Location = New System.Drawing.Point(752, 72)
        Me.txtKpnRiyu1.MaxLength = 50
        Me.txtKpnRiyu1.Name = "txtKpnRiyu1"
        Me.txtKpnRiyu1.ReadOnly = True
        Me.txtKpnRiyu1.Size = New System.Drawing.Size(104, 19)
        Me.txtKpnRiyu1.TabIndex = 535
        Me.txtKpnRiyu1.TabStop = False
        Me.txtKpnRiyu1.Text = ""
        Me.txtKpnRiyu1.ZenkakuOnly = False
        '
        'numKpnSu1
        '
        Me.numKpnSu1.DecimalPlace = 0
        Me.numKpnSu1.FormatText = "#,###,###,##0"
        Me.numKpnSu1.HighlightText = True
        Me.numKpnSu1.Location = New System.Drawing.Point(680, 72)
        Me.numKpnSu1.MaxLength = 50
        Me.numKpnSu1.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numKpnSu1.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numKpnSu1.Name = "numKpnSu1"
        Me.numKpnSu1.ReadOnly = True
        Me.numKpnSu1.Size = New System.Drawing.Size(72, 19)
        Me.numKpnSu1.TabIndex = 534
        Me.numKpnSu1.TabStop = False
        Me.numKpnSu1.Text = "9,999"
        Me.numKpnSu1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numKpnSu1.ValueText = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'numBaiTan1
        '
        Me.numBaiTan1.DecimalPlace = 2
        Me.numBaiTan1.FormatText = "#,###,###,##0.##"
        Me.numBaiTan1.HighlightText = True
        Me.numBaiTan1.Location = New System.Drawing.Point(608, 72)
        Me.numBaiTan1.MaxLength = 50
        Me.numBaiTan1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numBaiTan1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numBaiTan1.Name = "numBaiTan1"
        Me.numBaiTan1.ReadOnly = True
        Me.numBaiTan1.Size = New System.Drawing.Size(72, 19)
        Me.numBaiTan1.TabIndex = 533
        Me.numBaiTan1.TabStop = False
        Me.numBaiTan1.Text = "9,999,999"
        Me.numBaiTan1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaiTan1.ValueText = New Decimal(New Integer() {9999999, 0, 0, 0})
        '
        'numSyk_SU1
        '
        Me.numSyk_SU1.DecimalPlace = 0
        Me.numSyk_SU1.FormatText = "#,###,###,##0"
        Me.numSyk_SU1.HighlightText = True
        Me.numSyk_SU1.Location = New System.Drawing.Point(464, 72)
        Me.numSyk_SU1.MaxLength = 50
        Me.numSyk_SU1.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSyk_SU1.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numSyk_SU1.Name = "numSyk_SU1"
        Me.numSyk_SU1.ReadOnly = True
        Me.numSyk_SU1.Size = New System.Drawing.Size(72, 19)
        Me.numSyk_SU1.TabIndex = 532
        Me.numSyk_SU1.TabStop = False
        Me.numSyk_SU1.Text = "9,999"
        Me.numSyk_SU1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSyk_SU1.ValueText = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'lblKpnRiyu
        '
        Me.lblKpnRiyu.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKpnRiyu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKpnRiyu.Location = New System.Drawing.Point(752, 56)
        Me.lblKpnRiyu.Name = "lblKpnRiyu"
        Me.lblKpnRiyu.Size = New System.Drawing.Size(104, 19)
        Me.lblKpnRiyu.TabIndex = 531
        Me.lblKpnRiyu.Text = "欠品理由"
        Me.lblKpnRiyu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'numSU1
        '
        Me.numSU1.DecimalPlace = 0
        Me.numSU1.FormatText = "###,###,###,###"
        Me.numSU1.HighlightText = True
        Me.numSU1.Location = New System.Drawing.Point(392, 72)
        Me.numSU1.MaxLength = 50
        Me.numSU1.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numSU1.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numSU1.Name = "numSU1"
        Me.numSU1.ReadOnly = True
        Me.numSU1.Size = New System.Drawing.Size(72, 19)
        Me.numSU1.TabIndex = 530
        Me.numSU1.TabStop = False
        Me.numSU1.Text = "9,999"
        Me.numSU1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSU1.ValueText = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'numHtnSU1
        '
        Me.numHtnSU1.DecimalPlace = 0
        Me.numHtnSU1.FormatText = "###,###,###,##0"
        Me.numHtnSU1.HighlightText = True
        Me.numHtnSU1.Location = New System.Drawing.Point(312, 72)
        Me.numHtnSU1.MaxLength = 50
        Me.numHtnSU1.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHtnSU1.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHtnSU1.Name = "numHtnSU1"
        Me.numHtnSU1.ReadOnly = True
        Me.numHtnSU1.Size = New System.Drawing.Size(80, 19)
        Me.numHtnSU1.TabIndex = 529
        Me.numHtnSU1.TabStop = False
        Me.numHtnSU1.Text = "9,999"
        Me.numHtnSU1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHtnSU1.ValueText = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'lblKpnSu
        '
        Me.lblKpnSu.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKpnSu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKpnSu.Location = New System.Drawing.Point(680, 56)
        Me.lblKpnSu.Name = "lblKpnSu"
        Me.lblKpnSu.Size = New System.Drawing.Size(72, 19)
        Me.lblKpnSu.TabIndex = 528
        Me.lblKpnSu.Text = "欠品数量"
        Me.lblKpnSu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBaiTan
        '
        Me.lblBaiTan.BackColor = System.Drawing.Color.PowderBlue
        Me.lblBaiTan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBaiTan.Location = New System.Drawing.Point(608, 56)
        Me.lblBaiTan.Name = "lblBaiTan"
        Me.lblBaiTan.Size = New System.Drawing.Size(72, 19)
        Me.lblBaiTan.TabIndex = 527
        Me.lblBaiTan.Text = "売価単価"
        Me.lblBaiTan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_SU
        '
        Me.lbl_SU.BackColor = System.Drawing.Color.PowderBlue
        Me.lbl_SU.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl_SU.Location = New System.Drawing.Point(392, 56)
        Me.lbl_SU.Name = "lbl_SU"
        Me.lbl_SU.Size = New System.Drawing.Size(72, 19)
        Me.lbl_SU.TabIndex = 526
        Me.lbl_SU.Text = "発注数量"
        Me.lbl_SU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenNO12
        '
        Me.txtDenNO12.AllowLower = False
        Me.txtDenNO12.AllowNumber = False
        Me.txtDenNO12.AllowUpper = False
        Me.txtDenNO12.AutoSize = False
        Me.txtDenNO12.HankakuOnly = False
        Me.txtDenNO12.HighlightText = True
        Me.txtDenNO12.Location = New System.Drawing.Point(16, 248)
        Me.txtDenNO12.MaxLength = 50
        Me.txtDenNO12.Name = "txtDenNO12"
        Me.txtDenNO12.ReadOnly = True
        Me.txtDenNO12.Size = New System.Drawing.Size(88, 19)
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
        Me.txtDenNO11.Location = New System.Drawing.Point(16, 232)
        Me.txtDenNO11.MaxLength = 50
        Me.txtDenNO11.Name = "txtDenNO11"
        Me.txtDenNO11.ReadOnly = True
        Me.txtDenNO11.Size = New System.Drawing.Size(88, 19)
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
        Me.txtDenNO10.Location = New System.Drawing.Point(16, 216)
        Me.txtDenNO10.MaxLength = 50
        Me.txtDenNO10.Name = "txtDenNO10"
        Me.txtDenNO10.ReadOnly = True
        Me.txtDenNO10.Size = New System.Drawing.Size(88, 19)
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
        Me.txtDenNO9.Location = New System.Drawing.Point(16, 200)
        Me.txtDenNO9.MaxLength = 50
        Me.txtDenNO9.Name = "txtDenNO9"
        Me.txtDenNO9.ReadOnly = True
        Me.txtDenNO9.Size = New System.Drawing.Size(88, 19)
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
        Me.txtDenNO8.Location = New System.Drawing.Point(16, 184)
        Me.txtDenNO8.MaxLength = 50
        Me.txtDenNO8.Name = "txtDenNO8"
        Me.txtDenNO8.ReadOnly = True
        Me.txtDenNO8.Size = New System.Drawing.Size(88, 19)
        Me.txtDenNO8.TabIndex = 471
        Me.txtDenNO8.TabStop = False
        Me.txtDenNO8.Text = ""
        Me.txtDenNO8.ZenkakuOnly = False
        '
        'cboSeiKbn12
        '
        Me.cboSeiKbn12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSeiKbn12.Location = New System.Drawing.Point(688, 296)
        Me.cboSeiKbn12.MaxLength = 7
        Me.cboSeiKbn12.Name = "cboSeiKbn12"
        Me.cboSeiKbn12.Size = New System.Drawing.Size(32, 20)
        Me.cboSeiKbn12.Sorted = True
        Me.cboSeiKbn12.TabIndex = 503
        '
        'numGenTan12
        '
        Me.numGenTan12.DecimalPlace = 0
        Me.numGenTan12.FormatText = "#,###,###,##0"
        Me.numGenTan12.HighlightText = True
        Me.numGenTan12.Location = New System.Drawing.Point(536, 248)
        Me.numGenTan12.MaxLength = 50
        Me.numGenTan12.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numGenTan12.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numGenTan12.Name = "numGenTan12"
        Me.numGenTan12.ReadOnly = True
        Me.numGenTan12.Size = New System.Drawing.Size(72, 19)
        Me.numGenTan12.TabIndex = 502
        Me.numGenTan12.TabStop = False
        Me.numGenTan12.Text = "0"
        Me.numGenTan12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenTan12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtJANCD12
        '
        Me.txtJANCD12.AllowLower = False
        Me.txtJANCD12.AllowNumber = False
        Me.txtJANCD12.AllowUpper = False
        Me.txtJANCD12.AutoSize = False
        Me.txtJANCD12.HankakuOnly = False
        Me.txtJANCD12.HighlightText = True
        Me.txtJANCD12.Location = New System.Drawing.Point(148, 248)
        Me.txtJANCD12.MaxLength = 50
        Me.txtJANCD12.Name = "txtJANCD12"
        Me.txtJANCD12.ReadOnly = True
        Me.txtJANCD12.Size = New System.Drawing.Size(96, 19)
        Me.txtJANCD12.TabIndex = 501
        Me.txtJANCD12.TabStop = False
        Me.txtJANCD12.Text = ""
        Me.txtJANCD12.ZenkakuOnly = False
        '
        'txtGyoNo12
        '
        Me.txtGyoNo12.AllowLower = False
        Me.txtGyoNo12.AllowNumber = False
        Me.txtGyoNo12.AllowUpper = False
        Me.txtGyoNo12.AutoSize = False
        Me.txtGyoNo12.HankakuOnly = False
        Me.txtGyoNo12.HighlightText = True
        Me.txtGyoNo12.Location = New System.Drawing.Point(104, 248)
        Me.txtGyoNo12.MaxLength = 50
        Me.txtGyoNo12.Name = "txtGyoNo12"
        Me.txtGyoNo12.ReadOnly = True
        Me.txtGyoNo12.Size = New System.Drawing.Size(44, 19)
        Me.txtGyoNo12.TabIndex = 497
        Me.txtGyoNo12.TabStop = False
        Me.txtGyoNo12.Text = ""
        Me.txtGyoNo12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtGyoNo12.ZenkakuOnly = False
        '
        'numHatTani12
        '
        Me.numHatTani12.DecimalPlace = 0
        Me.numHatTani12.FormatText = "###,###,###"
        Me.numHatTani12.HighlightText = True
        Me.numHatTani12.Location = New System.Drawing.Point(244, 248)
        Me.numHatTani12.MaxLength = 50
        Me.numHatTani12.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHatTani12.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHatTani12.Name = "numHatTani12"
        Me.numHatTani12.ReadOnly = True
        Me.numHatTani12.Size = New System.Drawing.Size(68, 19)
        Me.numHatTani12.TabIndex = 498
        Me.numHatTani12.TabStop = False
        Me.numHatTani12.Text = ""
        Me.numHatTani12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHatTani12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenTan11
        '
        Me.numGenTan11.DecimalPlace = 0
        Me.numGenTan11.FormatText = "#,###,###,##0"
        Me.numGenTan11.HighlightText = True
        Me.numGenTan11.Location = New System.Drawing.Point(536, 232)
        Me.numGenTan11.MaxLength = 50
        Me.numGenTan11.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numGenTan11.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numGenTan11.Name = "numGenTan11"
        Me.numGenTan11.ReadOnly = True
        Me.numGenTan11.Size = New System.Drawing.Size(72, 19)
        Me.numGenTan11.TabIndex = 495
        Me.numGenTan11.TabStop = False
        Me.numGenTan11.Text = "0"
        Me.numGenTan11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenTan11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtJANCD11
        '
        Me.txtJANCD11.AllowLower = False
        Me.txtJANCD11.AllowNumber = False
        Me.txtJANCD11.AllowUpper = False
        Me.txtJANCD11.AutoSize = False
        Me.txtJANCD11.HankakuOnly = False
        Me.txtJANCD11.HighlightText = True
        Me.txtJANCD11.Location = New System.Drawing.Point(148, 232)
        Me.txtJANCD11.MaxLength = 50
        Me.txtJANCD11.Name = "txtJANCD11"
        Me.txtJANCD11.ReadOnly = True
        Me.txtJANCD11.Size = New System.Drawing.Size(96, 20)
        Me.txtJANCD11.TabIndex = 494
        Me.txtJANCD11.TabStop = False
        Me.txtJANCD11.Text = ""
        Me.txtJANCD11.ZenkakuOnly = False
        '
        'txtGyoNo11
        '
        Me.txtGyoNo11.AllowLower = False
        Me.txtGyoNo11.AllowNumber = False
        Me.txtGyoNo11.AllowUpper = False
        Me.txtGyoNo11.AutoSize = False
        Me.txtGyoNo11.HankakuOnly = False
        Me.txtGyoNo11.HighlightText = True
        Me.txtGyoNo11.Location = New System.Drawing.Point(104, 232)
        Me.txtGyoNo11.MaxLength = 50
        Me.txtGyoNo11.Name = "txtGyoNo11"
        Me.txtGyoNo11.ReadOnly = True
        Me.txtGyoNo11.Size = New System.Drawing.Size(44, 19)
        Me.txtGyoNo11.TabIndex = 490
        Me.txtGyoNo11.TabStop = False
        Me.txtGyoNo11.Text = ""
        Me.txtGyoNo11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtGyoNo11.ZenkakuOnly = False
        '
        'numHatTani11
        '
        Me.numHatTani11.DecimalPlace = 0
        Me.numHatTani11.FormatText = "###,###,###"
        Me.numHatTani11.HighlightText = True
        Me.numHatTani11.Location = New System.Drawing.Point(244, 232)
        Me.numHatTani11.MaxLength = 50
        Me.numHatTani11.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHatTani11.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHatTani11.Name = "numHatTani11"
        Me.numHatTani11.ReadOnly = True
        Me.numHatTani11.Size = New System.Drawing.Size(68, 19)
        Me.numHatTani11.TabIndex = 491
        Me.numHatTani11.TabStop = False
        Me.numHatTani11.Text = ""
        Me.numHatTani11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHatTani11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenTan10
        '
        Me.numGenTan10.DecimalPlace = 0
        Me.numGenTan10.FormatText = "#,###,###,##0"
        Me.numGenTan10.HighlightText = True
        Me.numGenTan10.Location = New System.Drawing.Point(536, 216)
        Me.numGenTan10.MaxLength = 50
        Me.numGenTan10.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numGenTan10.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numGenTan10.Name = "numGenTan10"
        Me.numGenTan10.ReadOnly = True
        Me.numGenTan10.Size = New System.Drawing.Size(72, 19)
        Me.numGenTan10.TabIndex = 488
        Me.numGenTan10.TabStop = False
        Me.numGenTan10.Text = "0"
        Me.numGenTan10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenTan10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtJANCD10
        '
        Me.txtJANCD10.AllowLower = False
        Me.txtJANCD10.AllowNumber = False
        Me.txtJANCD10.AllowUpper = False
        Me.txtJANCD10.AutoSize = False
        Me.txtJANCD10.HankakuOnly = False
        Me.txtJANCD10.HighlightText = True
        Me.txtJANCD10.Location = New System.Drawing.Point(148, 216)
        Me.txtJANCD10.MaxLength = 50
        Me.txtJANCD10.Name = "txtJANCD10"
        Me.txtJANCD10.ReadOnly = True
        Me.txtJANCD10.Size = New System.Drawing.Size(96, 19)
        Me.txtJANCD10.TabIndex = 487
        Me.txtJANCD10.TabStop = False
        Me.txtJANCD10.Text = ""
        Me.txtJANCD10.ZenkakuOnly = False
        '
        'txtGyoNo10
        '
        Me.txtGyoNo10.AllowLower = False
        Me.txtGyoNo10.AllowNumber = False
        Me.txtGyoNo10.AllowUpper = False
        Me.txtGyoNo10.AutoSize = False
        Me.txtGyoNo10.HankakuOnly = False
        Me.txtGyoNo10.HighlightText = True
        Me.txtGyoNo10.Location = New System.Drawing.Point(104, 216)
        Me.txtGyoNo10.MaxLength = 50
        Me.txtGyoNo10.Name = "txtGyoNo10"
        Me.txtGyoNo10.ReadOnly = True
        Me.txtGyoNo10.Size = New System.Drawing.Size(44, 19)
        Me.txtGyoNo10.TabIndex = 483
        Me.txtGyoNo10.TabStop = False
        Me.txtGyoNo10.Text = ""
        Me.txtGyoNo10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtGyoNo10.ZenkakuOnly = False
        '
        'numHatTani10
        '
        Me.numHatTani10.DecimalPlace = 0
        Me.numHatTani10.FormatText = "###,###,###"
        Me.numHatTani10.HighlightText = True
        Me.numHatTani10.Location = New System.Drawing.Point(244, 216)
        Me.numHatTani10.MaxLength = 50
        Me.numHatTani10.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHatTani10.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHatTani10.Name = "numHatTani10"
        Me.numHatTani10.ReadOnly = True
        Me.numHatTani10.Size = New System.Drawing.Size(68, 19)
        Me.numHatTani10.TabIndex = 484
        Me.numHatTani10.TabStop = False
        Me.numHatTani10.Text = ""
        Me.numHatTani10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHatTani10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenTan9
        '
        Me.numGenTan9.DecimalPlace = 0
        Me.numGenTan9.FormatText = "#,###,###,##0"
        Me.numGenTan9.HighlightText = True
        Me.numGenTan9.Location = New System.Drawing.Point(536, 200)
        Me.numGenTan9.MaxLength = 50
        Me.numGenTan9.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numGenTan9.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numGenTan9.Name = "numGenTan9"
        Me.numGenTan9.ReadOnly = True
        Me.numGenTan9.Size = New System.Drawing.Size(72, 19)
        Me.numGenTan9.TabIndex = 481
        Me.numGenTan9.TabStop = False
        Me.numGenTan9.Text = "0"
        Me.numGenTan9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenTan9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtJANCD9
        '
        Me.txtJANCD9.AllowLower = False
        Me.txtJANCD9.AllowNumber = False
        Me.txtJANCD9.AllowUpper = False
        Me.txtJANCD9.AutoSize = False
        Me.txtJANCD9.HankakuOnly = False
        Me.txtJANCD9.HighlightText = True
        Me.txtJANCD9.Location = New System.Drawing.Point(148, 200)
        Me.txtJANCD9.MaxLength = 50
        Me.txtJANCD9.Name = "txtJANCD9"
        Me.txtJANCD9.ReadOnly = True
        Me.txtJANCD9.Size = New System.Drawing.Size(96, 19)
        Me.txtJANCD9.TabIndex = 480
        Me.txtJANCD9.TabStop = False
        Me.txtJANCD9.Text = ""
        Me.txtJANCD9.ZenkakuOnly = False
        '
        'txtGyoNo9
        '
        Me.txtGyoNo9.AllowLower = False
        Me.txtGyoNo9.AllowNumber = False
        Me.txtGyoNo9.AllowUpper = False
        Me.txtGyoNo9.AutoSize = False
        Me.txtGyoNo9.HankakuOnly = False
        Me.txtGyoNo9.HighlightText = True
        Me.txtGyoNo9.Location = New System.Drawing.Point(104, 200)
        Me.txtGyoNo9.MaxLength = 50
        Me.txtGyoNo9.Name = "txtGyoNo9"
        Me.txtGyoNo9.ReadOnly = True
        Me.txtGyoNo9.Size = New System.Drawing.Size(44, 19)
        Me.txtGyoNo9.TabIndex = 476
        Me.txtGyoNo9.TabStop = False
        Me.txtGyoNo9.Text = ""
        Me.txtGyoNo9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtGyoNo9.ZenkakuOnly = False
        '
        'numHatTani9
        '
        Me.numHatTani9.DecimalPlace = 0
        Me.numHatTani9.FormatText = "###,###,###"
        Me.numHatTani9.HighlightText = True
        Me.numHatTani9.Location = New System.Drawing.Point(244, 200)
        Me.numHatTani9.MaxLength = 50
        Me.numHatTani9.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHatTani9.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHatTani9.Name = "numHatTani9"
        Me.numHatTani9.ReadOnly = True
        Me.numHatTani9.Size = New System.Drawing.Size(68, 19)
        Me.numHatTani9.TabIndex = 477
        Me.numHatTani9.TabStop = False
        Me.numHatTani9.Text = ""
        Me.numHatTani9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHatTani9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenTan8
        '
        Me.numGenTan8.DecimalPlace = 0
        Me.numGenTan8.FormatText = "#,###,###,##0"
        Me.numGenTan8.HighlightText = True
        Me.numGenTan8.Location = New System.Drawing.Point(536, 184)
        Me.numGenTan8.MaxLength = 50
        Me.numGenTan8.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numGenTan8.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numGenTan8.Name = "numGenTan8"
        Me.numGenTan8.ReadOnly = True
        Me.numGenTan8.Size = New System.Drawing.Size(72, 19)
        Me.numGenTan8.TabIndex = 474
        Me.numGenTan8.TabStop = False
        Me.numGenTan8.Text = "0"
        Me.numGenTan8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenTan8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtJANCD8
        '
        Me.txtJANCD8.AllowLower = False
        Me.txtJANCD8.AllowNumber = False
        Me.txtJANCD8.AllowUpper = False
        Me.txtJANCD8.AutoSize = False
        Me.txtJANCD8.HankakuOnly = False
        Me.txtJANCD8.HighlightText = True
        Me.txtJANCD8.Location = New System.Drawing.Point(148, 184)
        Me.txtJANCD8.MaxLength = 50
        Me.txtJANCD8.Name = "txtJANCD8"
        Me.txtJANCD8.ReadOnly = True
        Me.txtJANCD8.Size = New System.Drawing.Size(96, 19)
        Me.txtJANCD8.TabIndex = 473
        Me.txtJANCD8.TabStop = False
        Me.txtJANCD8.Text = ""
        Me.txtJANCD8.ZenkakuOnly = False
        '
        'txtGyoNo8
        '
        Me.txtGyoNo8.AllowLower = False
        Me.txtGyoNo8.AllowNumber = False
        Me.txtGyoNo8.AllowUpper = False
        Me.txtGyoNo8.AutoSize = False
        Me.txtGyoNo8.HankakuOnly = False
        Me.txtGyoNo8.HighlightText = True
        Me.txtGyoNo8.Location = New System.Drawing.Point(104, 184)
        Me.txtGyoNo8.MaxLength = 50
        Me.txtGyoNo8.Name = "txtGyoNo8"
        Me.txtGyoNo8.ReadOnly = True
        Me.txtGyoNo8.Size = New System.Drawing.Size(44, 19)
        Me.txtGyoNo8.TabIndex = 469
        Me.txtGyoNo8.TabStop = False
        Me.txtGyoNo8.Text = ""
        Me.txtGyoNo8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtGyoNo8.ZenkakuOnly = False
        '
        'numHatTani8
        '
        Me.numHatTani8.DecimalPlace = 0
        Me.numHatTani8.FormatText = "###,###,###"
        Me.numHatTani8.HighlightText = True
        Me.numHatTani8.Location = New System.Drawing.Point(244, 184)
        Me.numHatTani8.MaxLength = 50
        Me.numHatTani8.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHatTani8.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHatTani8.Name = "numHatTani8"
        Me.numHatTani8.ReadOnly = True
        Me.numHatTani8.Size = New System.Drawing.Size(68, 19)
        Me.numHatTani8.TabIndex = 470
        Me.numHatTani8.TabStop = False
        Me.numHatTani8.Text = ""
        Me.numHatTani8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHatTani8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenTan7
        '
        Me.numGenTan7.DecimalPlace = 0
        Me.numGenTan7.FormatText = "#,###,###,##0"
        Me.numGenTan7.HighlightText = True
        Me.numGenTan7.Location = New System.Drawing.Point(536, 168)
        Me.numGenTan7.MaxLength = 50
        Me.numGenTan7.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numGenTan7.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numGenTan7.Name = "numGenTan7"
        Me.numGenTan7.ReadOnly = True
        Me.numGenTan7.Size = New System.Drawing.Size(72, 19)
        Me.numGenTan7.TabIndex = 467
        Me.numGenTan7.TabStop = False
        Me.numGenTan7.Text = "0"
        Me.numGenTan7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenTan7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtJANCD7
        '
        Me.txtJANCD7.AllowLower = False
        Me.txtJANCD7.AllowNumber = False
        Me.txtJANCD7.AllowUpper = False
        Me.txtJANCD7.AutoSize = False
        Me.txtJANCD7.HankakuOnly = False
        Me.txtJANCD7.HighlightText = True
        Me.txtJANCD7.Location = New System.Drawing.Point(148, 168)
        Me.txtJANCD7.MaxLength = 50
        Me.txtJANCD7.Name = "txtJANCD7"
        Me.txtJANCD7.ReadOnly = True
        Me.txtJANCD7.Size = New System.Drawing.Size(96, 19)
        Me.txtJANCD7.TabIndex = 466
        Me.txtJANCD7.TabStop = False
        Me.txtJANCD7.Text = ""
        Me.txtJANCD7.ZenkakuOnly = False
        '
        'txtGyoNo7
        '
        Me.txtGyoNo7.AllowLower = False
        Me.txtGyoNo7.AllowNumber = False
        Me.txtGyoNo7.AllowUpper = False
        Me.txtGyoNo7.AutoSize = False
        Me.txtGyoNo7.HankakuOnly = False
        Me.txtGyoNo7.HighlightText = True
        Me.txtGyoNo7.Location = New System.Drawing.Point(104, 168)
        Me.txtGyoNo7.MaxLength = 50
        Me.txtGyoNo7.Name = "txtGyoNo7"
        Me.txtGyoNo7.ReadOnly = True
        Me.txtGyoNo7.Size = New System.Drawing.Size(44, 19)
        Me.txtGyoNo7.TabIndex = 462
        Me.txtGyoNo7.TabStop = False
        Me.txtGyoNo7.Text = ""
        Me.txtGyoNo7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtGyoNo7.ZenkakuOnly = False
        '
        'txtDenNO7
        '
        Me.txtDenNO7.AllowLower = False
        Me.txtDenNO7.AllowNumber = False
        Me.txtDenNO7.AllowUpper = False
        Me.txtDenNO7.AutoSize = False
        Me.txtDenNO7.HankakuOnly = False
        Me.txtDenNO7.HighlightText = True
        Me.txtDenNO7.Location = New System.Drawing.Point(16, 168)
        Me.txtDenNO7.MaxLength = 50
        Me.txtDenNO7.Name = "txtDenNO7"
        Me.txtDenNO7.ReadOnly = True
        Me.txtDenNO7.Size = New System.Drawing.Size(88, 19)
        Me.txtDenNO7.TabIndex = 464
        Me.txtDenNO7.TabStop = False
        Me.txtDenNO7.Text = ""
        Me.txtDenNO7.ZenkakuOnly = False
        '
        'numHatTani7
        '
        Me.numHatTani7.DecimalPlace = 0
        Me.numHatTani7.FormatText = "###,###,###"
        Me.numHatTani7.HighlightText = True
        Me.numHatTani7.Location = New System.Drawing.Point(244, 168)
        Me.numHatTani7.MaxLength = 50
        Me.numHatTani7.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHatTani7.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHatTani7.Name = "numHatTani7"
        Me.numHatTani7.ReadOnly = True
        Me.numHatTani7.Size = New System.Drawing.Size(68, 19)
        Me.numHatTani7.TabIndex = 463
        Me.numHatTani7.TabStop = False
        Me.numHatTani7.Text = ""
        Me.numHatTani7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHatTani7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenTan6
        '
        Me.numGenTan6.DecimalPlace = 0
        Me.numGenTan6.FormatText = "#,###,###,##0"
        Me.numGenTan6.HighlightText = True
        Me.numGenTan6.Location = New System.Drawing.Point(536, 152)
        Me.numGenTan6.MaxLength = 50
        Me.numGenTan6.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numGenTan6.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numGenTan6.Name = "numGenTan6"
        Me.numGenTan6.ReadOnly = True
        Me.numGenTan6.Size = New System.Drawing.Size(72, 19)
        Me.numGenTan6.TabIndex = 459
        Me.numGenTan6.TabStop = False
        Me.numGenTan6.Text = "0"
        Me.numGenTan6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenTan6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtJANCD6
        '
        Me.txtJANCD6.AllowLower = False
        Me.txtJANCD6.AllowNumber = False
        Me.txtJANCD6.AllowUpper = False
        Me.txtJANCD6.AutoSize = False
        Me.txtJANCD6.HankakuOnly = False
        Me.txtJANCD6.HighlightText = True
        Me.txtJANCD6.Location = New System.Drawing.Point(148, 152)
        Me.txtJANCD6.MaxLength = 50
        Me.txtJANCD6.Name = "txtJANCD6"
        Me.txtJANCD6.ReadOnly = True
        Me.txtJANCD6.Size = New System.Drawing.Size(96, 19)
        Me.txtJANCD6.TabIndex = 458
        Me.txtJANCD6.TabStop = False
        Me.txtJANCD6.Text = ""
        Me.txtJANCD6.ZenkakuOnly = False
        '
        'txtGyoNo6
        '
        Me.txtGyoNo6.AllowLower = False
        Me.txtGyoNo6.AllowNumber = False
        Me.txtGyoNo6.AllowUpper = False
        Me.txtGyoNo6.AutoSize = False
        Me.txtGyoNo6.HankakuOnly = False
        Me.txtGyoNo6.HighlightText = True
        Me.txtGyoNo6.Location = New System.Drawing.Point(104, 152)
        Me.txtGyoNo6.MaxLength = 50
        Me.txtGyoNo6.Name = "txtGyoNo6"
        Me.txtGyoNo6.ReadOnly = True
        Me.txtGyoNo6.Size = New System.Drawing.Size(44, 19)
        Me.txtGyoNo6.TabIndex = 454
        Me.txtGyoNo6.TabStop = False
        Me.txtGyoNo6.Text = ""
        Me.txtGyoNo6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtGyoNo6.ZenkakuOnly = False
        '
        'txtDenNO6
        '
        Me.txtDenNO6.AllowLower = False
        Me.txtDenNO6.AllowNumber = False
        Me.txtDenNO6.AllowUpper = False
        Me.txtDenNO6.AutoSize = False
        Me.txtDenNO6.HankakuOnly = False
        Me.txtDenNO6.HighlightText = True
        Me.txtDenNO6.Location = New System.Drawing.Point(16, 152)
        Me.txtDenNO6.MaxLength = 50
        Me.txtDenNO6.Name = "txtDenNO6"
        Me.txtDenNO6.ReadOnly = True
        Me.txtDenNO6.Size = New System.Drawing.Size(88, 19)
        Me.txtDenNO6.TabIndex = 456
        Me.txtDenNO6.TabStop = False
        Me.txtDenNO6.Text = ""
        Me.txtDenNO6.ZenkakuOnly = False
        '
        'numHatTani6
        '
        Me.numHatTani6.DecimalPlace = 0
        Me.numHatTani6.FormatText = "###,###,###"
        Me.numHatTani6.HighlightText = True
        Me.numHatTani6.Location = New System.Drawing.Point(244, 152)
        Me.numHatTani6.MaxLength = 50
        Me.numHatTani6.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHatTani6.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHatTani6.Name = "numHatTani6"
        Me.numHatTani6.ReadOnly = True
        Me.numHatTani6.Size = New System.Drawing.Size(68, 19)
        Me.numHatTani6.TabIndex = 455
        Me.numHatTani6.TabStop = False
        Me.numHatTani6.Text = ""
        Me.numHatTani6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHatTani6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenTan5
        '
        Me.numGenTan5.DecimalPlace = 0
        Me.numGenTan5.FormatText = "#,###,###,##0"
        Me.numGenTan5.HighlightText = True
        Me.numGenTan5.Location = New System.Drawing.Point(536, 136)
        Me.numGenTan5.MaxLength = 50
        Me.numGenTan5.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numGenTan5.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numGenTan5.Name = "numGenTan5"
        Me.numGenTan5.ReadOnly = True
        Me.numGenTan5.Size = New System.Drawing.Size(72, 19)
        Me.numGenTan5.TabIndex = 451
        Me.numGenTan5.TabStop = False
        Me.numGenTan5.Text = "0"
        Me.numGenTan5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenTan5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtJANCD5
        '
        Me.txtJANCD5.AllowLower = False
        Me.txtJANCD5.AllowNumber = False
        Me.txtJANCD5.AllowUpper = False
        Me.txtJANCD5.AutoSize = False
        Me.txtJANCD5.HankakuOnly = False
        Me.txtJANCD5.HighlightText = True
        Me.txtJANCD5.Location = New System.Drawing.Point(148, 136)
        Me.txtJANCD5.MaxLength = 50
        Me.txtJANCD5.Name = "txtJANCD5"
        Me.txtJANCD5.ReadOnly = True
        Me.txtJANCD5.Size = New System.Drawing.Size(96, 19)
        Me.txtJANCD5.TabIndex = 450
        Me.txtJANCD5.TabStop = False
        Me.txtJANCD5.Text = ""
        Me.txtJANCD5.ZenkakuOnly = False
        '
        'txtGyoNo5
        '
        Me.txtGyoNo5.AllowLower = False
        Me.txtGyoNo5.AllowNumber = False
        Me.txtGyoNo5.AllowUpper = False
        Me.txtGyoNo5.AutoSize = False
        Me.txtGyoNo5.HankakuOnly = False
        Me.txtGyoNo5.HighlightText = True
        Me.txtGyoNo5.Location = New System.Drawing.Point(104, 136)
        Me.txtGyoNo5.MaxLength = 50
        Me.txtGyoNo5.Name = "txtGyoNo5"
        Me.txtGyoNo5.ReadOnly = True
        Me.txtGyoNo5.Size = New System.Drawing.Size(44, 19)
        Me.txtGyoNo5.TabIndex = 446
        Me.txtGyoNo5.TabStop = False
        Me.txtGyoNo5.Text = ""
        Me.txtGyoNo5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtGyoNo5.ZenkakuOnly = False
        '
        'txtDenNO5
        '
        Me.txtDenNO5.AllowLower = False
        Me.txtDenNO5.AllowNumber = False
        Me.txtDenNO5.AllowUpper = False
        Me.txtDenNO5.AutoSize = False
        Me.txtDenNO5.HankakuOnly = False
        Me.txtDenNO5.HighlightText = True
        Me.txtDenNO5.Location = New System.Drawing.Point(16, 136)
        Me.txtDenNO5.MaxLength = 50
        Me.txtDenNO5.Name = "txtDenNO5"
        Me.txtDenNO5.ReadOnly = True
        Me.txtDenNO5.Size = New System.Drawing.Size(88, 19)
        Me.txtDenNO5.TabIndex = 448
        Me.txtDenNO5.TabStop = False
        Me.txtDenNO5.Text = ""
        Me.txtDenNO5.ZenkakuOnly = False
        '
        'numHatTani5
        '
        Me.numHatTani5.DecimalPlace = 0
        Me.numHatTani5.FormatText = "###,###,###"
        Me.numHatTani5.HighlightText = True
        Me.numHatTani5.Location = New System.Drawing.Point(244, 136)
        Me.numHatTani5.MaxLength = 50
        Me.numHatTani5.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHatTani5.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHatTani5.Name = "numHatTani5"
        Me.numHatTani5.ReadOnly = True
        Me.numHatTani5.Size = New System.Drawing.Size(68, 19)
        Me.numHatTani5.TabIndex = 447
        Me.numHatTani5.TabStop = False
        Me.numHatTani5.Text = ""
        Me.numHatTani5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHatTani5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenTan4
        '
        Me.numGenTan4.DecimalPlace = 0
        Me.numGenTan4.FormatText = "#,###,###,##0"
        Me.numGenTan4.HighlightText = True
        Me.numGenTan4.Location = New System.Drawing.Point(536, 120)
        Me.numGenTan4.MaxLength = 50
        Me.numGenTan4.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numGenTan4.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numGenTan4.Name = "numGenTan4"
        Me.numGenTan4.ReadOnly = True
        Me.numGenTan4.Size = New System.Drawing.Size(72, 19)
        Me.numGenTan4.TabIndex = 443
        Me.numGenTan4.TabStop = False
        Me.numGenTan4.Text = "0"
        Me.numGenTan4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenTan4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtJANCD4
        '
        Me.txtJANCD4.AllowLower = False
        Me.txtJANCD4.AllowNumber = False
        Me.txtJANCD4.AllowUpper = False
        Me.txtJANCD4.AutoSize = False
        Me.txtJANCD4.HankakuOnly = False
        Me.txtJANCD4.HighlightText = True
        Me.txtJANCD4.Location = New System.Drawing.Point(148, 120)
        Me.txtJANCD4.MaxLength = 50
        Me.txtJANCD4.Name = "txtJANCD4"
        Me.txtJANCD4.ReadOnly = True
        Me.txtJANCD4.Size = New System.Drawing.Size(96, 19)
        Me.txtJANCD4.TabIndex = 442
        Me.txtJANCD4.TabStop = False
        Me.txtJANCD4.Text = ""
        Me.txtJANCD4.ZenkakuOnly = False
        '
        'txtGyoNo4
        '
        Me.txtGyoNo4.AllowLower = False
        Me.txtGyoNo4.AllowNumber = False
        Me.txtGyoNo4.AllowUpper = False
        Me.txtGyoNo4.AutoSize = False
        Me.txtGyoNo4.HankakuOnly = False
        Me.txtGyoNo4.HighlightText = True
        Me.txtGyoNo4.Location = New System.Drawing.Point(104, 120)
        Me.txtGyoNo4.MaxLength = 50
        Me.txtGyoNo4.Name = "txtGyoNo4"
        Me.txtGyoNo4.ReadOnly = True
        Me.txtGyoNo4.Size = New System.Drawing.Size(44, 19)
        Me.txtGyoNo4.TabIndex = 438
        Me.txtGyoNo4.TabStop = False
        Me.txtGyoNo4.Text = ""
        Me.txtGyoNo4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtGyoNo4.ZenkakuOnly = False
        '
        'txtDenNO4
        '
        Me.txtDenNO4.AllowLower = False
        Me.txtDenNO4.AllowNumber = False
        Me.txtDenNO4.AllowUpper = False
        Me.txtDenNO4.AutoSize = False
        Me.txtDenNO4.HankakuOnly = False
        Me.txtDenNO4.HighlightText = True
        Me.txtDenNO4.Location = New System.Drawing.Point(16, 120)
        Me.txtDenNO4.MaxLength = 50
        Me.txtDenNO4.Name = "txtDenNO4"
        Me.txtDenNO4.ReadOnly = True
        Me.txtDenNO4.Size = New System.Drawing.Size(88, 19)
        Me.txtDenNO4.TabIndex = 440
        Me.txtDenNO4.TabStop = False
        Me.txtDenNO4.Text = ""
        Me.txtDenNO4.ZenkakuOnly = False
        '
        'numHatTani4
        '
        Me.numHatTani4.DecimalPlace = 0
        Me.numHatTani4.FormatText = "###,###,###"
        Me.numHatTani4.HighlightText = True
        Me.numHatTani4.Location = New System.Drawing.Point(244, 120)
        Me.numHatTani4.MaxLength = 50
        Me.numHatTani4.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHatTani4.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHatTani4.Name = "numHatTani4"
        Me.numHatTani4.ReadOnly = True
        Me.numHatTani4.Size = New System.Drawing.Size(68, 19)
        Me.numHatTani4.TabIndex = 439
        Me.numHatTani4.TabStop = False
        Me.numHatTani4.Text = ""
        Me.numHatTani4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHatTani4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenTan3
        '
        Me.numGenTan3.DecimalPlace = 0
        Me.numGenTan3.FormatText = "#,###,###,##0"
        Me.numGenTan3.HighlightText = True
        Me.numGenTan3.Location = New System.Drawing.Point(536, 104)
        Me.numGenTan3.MaxLength = 50
        Me.numGenTan3.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numGenTan3.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numGenTan3.Name = "numGenTan3"
        Me.numGenTan3.ReadOnly = True
        Me.numGenTan3.Size = New System.Drawing.Size(72, 19)
        Me.numGenTan3.TabIndex = 435
        Me.numGenTan3.TabStop = False
        Me.numGenTan3.Text = "0"
        Me.numGenTan3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenTan3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtJANCD3
        '
        Me.txtJANCD3.AllowLower = False
        Me.txtJANCD3.AllowNumber = False
        Me.txtJANCD3.AllowUpper = False
        Me.txtJANCD3.AutoSize = False
        Me.txtJANCD3.HankakuOnly = False
        Me.txtJANCD3.HighlightText = True
        Me.txtJANCD3.Location = New System.Drawing.Point(148, 104)
        Me.txtJANCD3.MaxLength = 50
        Me.txtJANCD3.Name = "txtJANCD3"
        Me.txtJANCD3.ReadOnly = True
        Me.txtJANCD3.Size = New System.Drawing.Size(96, 19)
        Me.txtJANCD3.TabIndex = 434
        Me.txtJANCD3.TabStop = False
        Me.txtJANCD3.Text = ""
        Me.txtJANCD3.ZenkakuOnly = False
        '
        'txtGyoNo3
        '
        Me.txtGyoNo3.AllowLower = False
        Me.txtGyoNo3.AllowNumber = False
        Me.txtGyoNo3.AllowUpper = False
        Me.txtGyoNo3.AutoSize = False
        Me.txtGyoNo3.HankakuOnly = False
        Me.txtGyoNo3.HighlightText = True
        Me.txtGyoNo3.Location = New System.Drawing.Point(104, 104)
        Me.txtGyoNo3.MaxLength = 50
        Me.txtGyoNo3.Name = "txtGyoNo3"
        Me.txtGyoNo3.ReadOnly = True
        Me.txtGyoNo3.Size = New System.Drawing.Size(44, 19)
        Me.txtGyoNo3.TabIndex = 430
        Me.txtGyoNo3.TabStop = False
        Me.txtGyoNo3.Text = ""
        Me.txtGyoNo3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtGyoNo3.ZenkakuOnly = False
        '
        'txtDenNO3
        '
        Me.txtDenNO3.AllowLower = False
        Me.txtDenNO3.AllowNumber = False
        Me.txtDenNO3.AllowUpper = False
        Me.txtDenNO3.AutoSize = False
        Me.txtDenNO3.HankakuOnly = False
        Me.txtDenNO3.HighlightText = True
        Me.txtDenNO3.Location = New System.Drawing.Point(16, 104)
        Me.txtDenNO3.MaxLength = 50
        Me.txtDenNO3.Name = "txtDenNO3"
        Me.txtDenNO3.ReadOnly = True
        Me.txtDenNO3.Size = New System.Drawing.Size(88, 19)
        Me.txtDenNO3.TabIndex = 432
        Me.txtDenNO3.TabStop = False
        Me.txtDenNO3.Text = ""
        Me.txtDenNO3.ZenkakuOnly = False
        '
        'numHatTani3
        '
        Me.numHatTani3.DecimalPlace = 0
        Me.numHatTani3.FormatText = "###,###,###"
        Me.numHatTani3.HighlightText = True
        Me.numHatTani3.Location = New System.Drawing.Point(244, 104)
        Me.numHatTani3.MaxLength = 50
        Me.numHatTani3.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHatTani3.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHatTani3.Name = "numHatTani3"
        Me.numHatTani3.ReadOnly = True
        Me.numHatTani3.Size = New System.Drawing.Size(68, 19)
        Me.numHatTani3.TabIndex = 431
        Me.numHatTani3.TabStop = False
        Me.numHatTani3.Text = ""
        Me.numHatTani3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHatTani3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenTan2
        '
        Me.numGenTan2.DecimalPlace = 0
        Me.numGenTan2.FormatText = "#,###,###,##0"
        Me.numGenTan2.HighlightText = True
        Me.numGenTan2.Location = New System.Drawing.Point(536, 88)
        Me.numGenTan2.MaxLength = 50
        Me.numGenTan2.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numGenTan2.MinValue = New Decimal(New Integer() {999999999, 0, 0, -2147483648})
        Me.numGenTan2.Name = "numGenTan2"
        Me.numGenTan2.ReadOnly = True
        Me.numGenTan2.Size = New System.Drawing.Size(72, 19)
        Me.numGenTan2.TabIndex = 427
        Me.numGenTan2.TabStop = False
        Me.numGenTan2.Text = "0"
        Me.numGenTan2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenTan2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtJANCD2
        '
        Me.txtJANCD2.AllowLower = False
        Me.txtJANCD2.AllowNumber = False
        Me.txtJANCD2.AllowUpper = False
        Me.txtJANCD2.AutoSize = False
        Me.txtJANCD2.HankakuOnly = False
        Me.txtJANCD2.HighlightText = True
        Me.txtJANCD2.Location = New System.Drawing.Point(148, 88)
        Me.txtJANCD2.MaxLength = 50
        Me.txtJANCD2.Name = "txtJANCD2"
        Me.txtJANCD2.ReadOnly = True
        Me.txtJANCD2.Size = New System.Drawing.Size(96, 19)
        Me.txtJANCD2.TabIndex = 426
        Me.txtJANCD2.TabStop = False
        Me.txtJANCD2.Text = ""
        Me.txtJANCD2.ZenkakuOnly = False
        '
        'txtGyoNo2
        '
        Me.txtGyoNo2.AllowLower = False
        Me.txtGyoNo2.AllowNumber = False
        Me.txtGyoNo2.AllowUpper = False
        Me.txtGyoNo2.AutoSize = False
        Me.txtGyoNo2.HankakuOnly = False
        Me.txtGyoNo2.HighlightText = True
        Me.txtGyoNo2.Location = New System.Drawing.Point(104, 88)
        Me.txtGyoNo2.MaxLength = 50
        Me.txtGyoNo2.Name = "txtGyoNo2"
        Me.txtGyoNo2.ReadOnly = True
        Me.txtGyoNo2.Size = New System.Drawing.Size(44, 19)
        Me.txtGyoNo2.TabIndex = 422
        Me.txtGyoNo2.TabStop = False
        Me.txtGyoNo2.Text = ""
        Me.txtGyoNo2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtGyoNo2.ZenkakuOnly = False
        '
        'txtDenNO2
        '
        Me.txtDenNO2.AllowLower = False
        Me.txtDenNO2.AllowNumber = False
        Me.txtDenNO2.AllowUpper = False
        Me.txtDenNO2.AutoSize = False
        Me.txtDenNO2.HankakuOnly = False
        Me.txtDenNO2.HighlightText = True
        Me.txtDenNO2.Location = New System.Drawing.Point(16, 88)
        Me.txtDenNO2.MaxLength = 50
        Me.txtDenNO2.Name = "txtDenNO2"
        Me.txtDenNO2.ReadOnly = True
        Me.txtDenNO2.Size = New System.Drawing.Size(88, 19)
        Me.txtDenNO2.TabIndex = 424
        Me.txtDenNO2.TabStop = False
        Me.txtDenNO2.Text = ""
        Me.txtDenNO2.ZenkakuOnly = False
        '
        'numHatTani2
        '
        Me.numHatTani2.DecimalPlace = 0
        Me.numHatTani2.FormatText = "###,###,###"
        Me.numHatTani2.HighlightText = True
        Me.numHatTani2.Location = New System.Drawing.Point(244, 88)
        Me.numHatTani2.MaxLength = 50
        Me.numHatTani2.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHatTani2.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHatTani2.Name = "numHatTani2"
        Me.numHatTani2.ReadOnly = True
        Me.numHatTani2.Size = New System.Drawing.Size(68, 19)
        Me.numHatTani2.TabIndex = 423
        Me.numHatTani2.TabStop = False
        Me.numHatTani2.Text = ""
        Me.numHatTani2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHatTani2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenTan1
        '
        Me.numGenTan1.DecimalPlace = 2
        Me.numGenTan1.FormatText = "#,###,###,##0.##"
        Me.numGenTan1.HighlightText = True
        Me.numGenTan1.Location = New System.Drawing.Point(536, 72)
        Me.numGenTan1.MaxLength = 50
        Me.numGenTan1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenTan1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenTan1.Name = "numGenTan1"
        Me.numGenTan1.ReadOnly = True
        Me.numGenTan1.Size = New System.Drawing.Size(72, 19)
        Me.numGenTan1.TabIndex = 419
        Me.numGenTan1.TabStop = False
        Me.numGenTan1.Text = "9,999,999.99"
        Me.numGenTan1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenTan1.ValueText = New Decimal(New Integer() {999999999, 0, 0, 131072})
        '
        'txtJANCD1
        '
        Me.txtJANCD1.AllowLower = False
        Me.txtJANCD1.AllowNumber = False
        Me.txtJANCD1.AllowUpper = False
        Me.txtJANCD1.AutoSize = False
        Me.txtJANCD1.HankakuOnly = False
        Me.txtJANCD1.HighlightText = True
        Me.txtJANCD1.Location = New System.Drawing.Point(148, 72)
        Me.txtJANCD1.MaxLength = 50
        Me.txtJANCD1.Name = "txtJANCD1"
        Me.txtJANCD1.ReadOnly = True
        Me.txtJANCD1.Size = New System.Drawing.Size(96, 19)
        Me.txtJANCD1.TabIndex = 417
        Me.txtJANCD1.TabStop = False
        Me.txtJANCD1.Text = "1234567890123"
        Me.txtJANCD1.ZenkakuOnly = False
        '
        'txtGyoNo1
        '
        Me.txtGyoNo1.AllowLower = False
        Me.txtGyoNo1.AllowNumber = False
        Me.txtGyoNo1.AllowUpper = False
        Me.txtGyoNo1.AutoSize = False
        Me.txtGyoNo1.HankakuOnly = False
        Me.txtGyoNo1.HighlightText = True
        Me.txtGyoNo1.Location = New System.Drawing.Point(104, 72)
        Me.txtGyoNo1.MaxLength = 50
        Me.txtGyoNo1.Name = "txtGyoNo1"
        Me.txtGyoNo1.ReadOnly = True
        Me.txtGyoNo1.Size = New System.Drawing.Size(44, 19)
        Me.txtGyoNo1.TabIndex = c_INTMAXDETAIL
        Me.txtGyoNo1.TabStop = False
        Me.txtGyoNo1.Text = "01"
        Me.txtGyoNo1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtGyoNo1.ZenkakuOnly = False
        '
        'txtDenNO1
        '
        Me.txtDenNO1.AllowLower = False
        Me.txtDenNO1.AllowNumber = False
        Me.txtDenNO1.AllowUpper = False
        Me.txtDenNO1.AutoSize = False
        Me.txtDenNO1.HankakuOnly = False
        Me.txtDenNO1.HighlightText = True
        Me.txtDenNO1.Location = New System.Drawing.Point(16, 72)
        Me.txtDenNO1.MaxLength = 50
        Me.txtDenNO1.Name = "txtDenNO1"
        Me.txtDenNO1.ReadOnly = True
        Me.txtDenNO1.Size = New System.Drawing.Size(88, 19)
        Me.txtDenNO1.TabIndex = 15
        Me.txtDenNO1.TabStop = False
        Me.txtDenNO1.Text = "123456789"
        Me.txtDenNO1.ZenkakuOnly = False
        '
        'ctlVScrollBar
        '
        Me.ctlVScrollBar.LargeChange = 6
        Me.ctlVScrollBar.Location = New System.Drawing.Point(856, 56)
        Me.ctlVScrollBar.Maximum = 6
        Me.ctlVScrollBar.Minimum = 1
        Me.ctlVScrollBar.Name = "ctlVScrollBar"
        Me.ctlVScrollBar.Size = New System.Drawing.Size(16, 224)
        Me.ctlVScrollBar.TabIndex = 358
        Me.ctlVScrollBar.Value = 1
        '
        'lblDenNO
        '
        Me.lblDenNO.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDenNO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenNO.Location = New System.Drawing.Point(16, 56)
        Me.lblDenNO.Name = "lblDenNO"
        Me.lblDenNO.Size = New System.Drawing.Size(88, 19)
        Me.lblDenNO.TabIndex = 10
        Me.lblDenNO.Text = "発注伝票No."
        Me.lblDenNO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGenTan
        '
        Me.lblGenTan.BackColor = System.Drawing.Color.PowderBlue
        Me.lblGenTan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGenTan.Location = New System.Drawing.Point(536, 56)
        Me.lblGenTan.Name = "lblGenTan"
        Me.lblGenTan.Size = New System.Drawing.Size(72, 19)
        Me.lblGenTan.TabIndex = 16
        Me.lblGenTan.Text = "原価単価"
        Me.lblGenTan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHtnSU
        '
        Me.lblHtnSU.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHtnSU.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHtnSU.Location = New System.Drawing.Point(312, 56)
        Me.lblHtnSU.Name = "lblHtnSU"
        Me.lblHtnSU.Size = New System.Drawing.Size(80, 19)
        Me.lblHtnSU.TabIndex = c_INTMAXDETAIL
        Me.lblHtnSU.Text = "発注単位数"
        Me.lblHtnSU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSyk_SU
        '
        Me.lblSyk_SU.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSyk_SU.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSyk_SU.Location = New System.Drawing.Point(464, 56)
        Me.lblSyk_SU.Name = "lblSyk_SU"
        Me.lblSyk_SU.Size = New System.Drawing.Size(72, 19)
        Me.lblSyk_SU.TabIndex = 14
        Me.lblSyk_SU.Text = "出荷数量"
        Me.lblSyk_SU.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGyoNo
        '
        Me.lblGyoNo.BackColor = System.Drawing.Color.PowderBlue
        Me.lblGyoNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGyoNo.Location = New System.Drawing.Point(104, 56)
        Me.lblGyoNo.Name = "lblGyoNo"
        Me.lblGyoNo.Size = New System.Drawing.Size(44, 19)
        Me.lblGyoNo.TabIndex = 1
        Me.lblGyoNo.Text = "行No."
        Me.lblGyoNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'numHatTani1
        '
        Me.numHatTani1.DecimalPlace = 0
        Me.numHatTani1.FormatText = "###,###,###,###"
        Me.numHatTani1.HighlightText = True
        Me.numHatTani1.Location = New System.Drawing.Point(244, 72)
        Me.numHatTani1.MaxLength = 50
        Me.numHatTani1.MaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.numHatTani1.MinValue = New Decimal(New Integer() {99999999, 0, 0, -2147483648})
        Me.numHatTani1.Name = "numHatTani1"
        Me.numHatTani1.ReadOnly = True
        Me.numHatTani1.Size = New System.Drawing.Size(68, 19)
        Me.numHatTani1.TabIndex = c_INTMAXDETAIL
        Me.numHatTani1.TabStop = False
        Me.numHatTani1.Text = "9,999"
        Me.numHatTani1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numHatTani1.ValueText = New Decimal(New Integer() {9999, 0, 0, 0})
        '
        'rboKPN_ONLY
        '
        Me.rboKPN_ONLY.Location = New System.Drawing.Point(312, 16)
        Me.rboKPN_ONLY.Name = "rboKPN_ONLY"
        Me.rboKPN_ONLY.Size = New System.Drawing.Size(128, 24)
        Me.rboKPN_ONLY.TabIndex = 525
        Me.rboKPN_ONLY.Text = "欠品明細のみ"
        '
        'rboNOU_ONLY
        '
        Me.rboNOU_ONLY.Location = New System.Drawing.Point(184, 16)
        Me.rboNOU_ONLY.Name = "rboNOU_ONLY"
        Me.rboNOU_ONLY.Size = New System.Drawing.Size(128, 24)
        Me.rboNOU_ONLY.TabIndex = 524
        Me.rboNOU_ONLY.Text = "納品明細のみ"
        '
        'rboMEI_ALL
        '
        Me.rboMEI_ALL.Checked = True
        Me.rboMEI_ALL.Location = New System.Drawing.Point(48, 16)
        Me.rboMEI_ALL.Name = "rboMEI_ALL"
        Me.rboMEI_ALL.Size = New System.Drawing.Size(128, 24)
        Me.rboMEI_ALL.TabIndex = 523
        Me.rboMEI_ALL.TabStop = True
        Me.rboMEI_ALL.Text = "対象明細すべて"
        '
        'lblHatTani
        '
        Me.lblHatTani.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHatTani.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHatTani.Location = New System.Drawing.Point(244, 56)
        Me.lblHatTani.Name = "lblHatTani"
        Me.lblHatTani.Size = New System.Drawing.Size(68, 19)
        Me.lblHatTani.TabIndex = 0
        Me.lblHatTani.Text = "発注単位"
        Me.lblHatTani.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJANCD
        '
        Me.lblJANCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblJANCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJANCD.Location = New System.Drawing.Point(148, 56)
        Me.lblJANCD.Name = "lblJANCD"
        Me.lblJANCD.Size = New System.Drawing.Size(96, 19)
        Me.lblJANCD.TabIndex = 418
        Me.lblJANCD.Text = "JANコード"
        Me.lblJANCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbclear, Me.tbbStart, Me.tbbDum2, Me.tbbCommit})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Location = New System.Drawing.Point(8, 0)
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(200, 55)
        Me.ctlToolBar.TabIndex = 10
        '
        'tbbclear
        '
        Me.tbbclear.ImageIndex = 1
        Me.tbbclear.Text = "戻る"
        '
        'tbbStart
        '
        Me.tbbStart.ImageIndex = 6
        Me.tbbStart.Text = "開始"
        Me.tbbStart.ToolTipText = "ASNデータの作成開始"
        '
        'tbbDum2
        '
        Me.tbbDum2.Enabled = False
        '
        'tbbCommit
        '
        Me.tbbCommit.ImageIndex = 3
        Me.tbbCommit.Text = "確定"
        Me.tbbCommit.ToolTipText = "データを確定します"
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
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(856, 0)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(45, 55)
        Me.ctlToolBar_Exit.TabIndex = 11
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Text = "閉じる"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'ClsITOPIP011
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, c_INTMAXDETAIL)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(914, 663)
        Me.Controls.Add(Me.ctlToolBar_Exit)
        Me.Controls.Add(Me.ctlPanel)
        Me.Controls.Add(Me.ctlToolBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClsITOPIP011"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ClsITOPIP011"
        Me.ctlPanel.ResumeLayout(False)
        Me.GrpSyoriSelect.ResumeLayout(False)
        Me.GrpNouInfo.ResumeLayout(False)
        Me.GrpHeadSelect.ResumeLayout(False)
        Me.GrpKonInfo.ResumeLayout(False)
        Me.grpDetail.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
