Option Strict Off
Option Explicit On

Imports ITYP
Imports ITBP.Com.Base
Imports ITZP.Com

Partial Public Class ClsITOPF121
    Inherits System.Windows.Forms.Form

	''=========================================
	''==     画面設定
	''=========================================
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

		components = New System.ComponentModel.Container()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPF121))
		ctlPanel = New System.Windows.Forms.Panel
		GrpTL = New System.Windows.Forms.GroupBox
		txtT_SHRALL = New ITYP.ClsITY012
		lblT_SHRALL = New System.Windows.Forms.Label
		txtT_ShrTax = New ITYP.ClsITY012
		lblT_ShrTax = New System.Windows.Forms.Label
		txtT_SeiTax = New ITYP.ClsITY012
		lblT_SeiTax = New System.Windows.Forms.Label
		txtT_ShrTTL = New ITYP.ClsITY012
		lblT_ShrTTL = New System.Windows.Forms.Label
		txtT_SeiTTL = New ITYP.ClsITY012
		lblT_SeiTTL = New System.Windows.Forms.Label
		txtT_Mden = New ITYP.ClsITY012
		lblT_Mden = New System.Windows.Forms.Label
		txtT_Tden = New ITYP.ClsITY012
		lblT_Tden = New System.Windows.Forms.Label
		txtT_Sden = New ITYP.ClsITY012
		lblT_Sden = New System.Windows.Forms.Label
		txtT_den = New ITYP.ClsITY012
		lblT_Den = New System.Windows.Forms.Label
		grpCriteria = New System.Windows.Forms.GroupBox
		cboMse = New System.Windows.Forms.ComboBox
		lblH_Mse = New System.Windows.Forms.Label
		cboSimeDT = New System.Windows.Forms.ComboBox
		lblH_Sime = New System.Windows.Forms.Label
		cboKikanFrom = New System.Windows.Forms.ComboBox
		lblH_Kikan = New System.Windows.Forms.Label
		grpDetail = New System.Windows.Forms.GroupBox
		txtShrKbn13 = New ITYP.ClsITY011
		txtShrH13 = New ITYP.ClsITY011
		txtShrK13 = New ITYP.ClsITY012
		txtSeiKbn13 = New ITYP.ClsITY011
		txtSeiT13 = New ITYP.ClsITY012
		txtSeiK13 = New ITYP.ClsITY012
		txtKenDT13 = New ITYP.ClsITY011
		txtTokuK13 = New ITYP.ClsITY011
		txtDenKbn13 = New ITYP.ClsITY011
		txtMse13 = New ITYP.ClsITY011
		txtDenNO13 = New ITYP.ClsITY011
		txtShrKbn12 = New ITYP.ClsITY011
		txtShrH12 = New ITYP.ClsITY011
		txtShrK12 = New ITYP.ClsITY012
		txtSeiKbn12 = New ITYP.ClsITY011
		txtSeiT12 = New ITYP.ClsITY012
		txtSeiK12 = New ITYP.ClsITY012
		txtKenDT12 = New ITYP.ClsITY011
		txtTokuK12 = New ITYP.ClsITY011
		txtDenKbn12 = New ITYP.ClsITY011
		txtMse12 = New ITYP.ClsITY011
		txtDenNO12 = New ITYP.ClsITY011
		txtShrKbn11 = New ITYP.ClsITY011
		txtShrH11 = New ITYP.ClsITY011
		txtShrK11 = New ITYP.ClsITY012
		txtSeiKbn11 = New ITYP.ClsITY011
		txtSeiT11 = New ITYP.ClsITY012
		txtSeiK11 = New ITYP.ClsITY012
		txtKenDT11 = New ITYP.ClsITY011
		txtTokuK11 = New ITYP.ClsITY011
		txtDenKbn11 = New ITYP.ClsITY011
		txtMse11 = New ITYP.ClsITY011
		txtDenNO11 = New ITYP.ClsITY011
		txtShrKbn10 = New ITYP.ClsITY011
		txtShrH10 = New ITYP.ClsITY011
		txtShrK10 = New ITYP.ClsITY012
		txtSeiKbn10 = New ITYP.ClsITY011
		txtSeiT10 = New ITYP.ClsITY012
		txtSeiK10 = New ITYP.ClsITY012
		txtKenDT10 = New ITYP.ClsITY011
		txtTokuK10 = New ITYP.ClsITY011
		txtDenKbn10 = New ITYP.ClsITY011
		txtMse10 = New ITYP.ClsITY011
		txtDenNO10 = New ITYP.ClsITY011
		txtShrKbn9 = New ITYP.ClsITY011
		txtShrH9 = New ITYP.ClsITY011
		txtShrK9 = New ITYP.ClsITY012
		txtSeiKbn9 = New ITYP.ClsITY011
		txtSeiT9 = New ITYP.ClsITY012
		txtSeiK9 = New ITYP.ClsITY012
		txtKenDT9 = New ITYP.ClsITY011
		txtTokuK9 = New ITYP.ClsITY011
		txtDenKbn9 = New ITYP.ClsITY011
		txtMse9 = New ITYP.ClsITY011
		txtDenNO9 = New ITYP.ClsITY011
		txtShrKbn8 = New ITYP.ClsITY011
		txtShrH8 = New ITYP.ClsITY011
		txtShrK8 = New ITYP.ClsITY012
		txtSeiKbn8 = New ITYP.ClsITY011
		txtSeiT8 = New ITYP.ClsITY012
		txtSeiK8 = New ITYP.ClsITY012
		txtKenDT8 = New ITYP.ClsITY011
		txtTokuK8 = New ITYP.ClsITY011
		txtDenKbn8 = New ITYP.ClsITY011
		txtMse8 = New ITYP.ClsITY011
		txtDenNO8 = New ITYP.ClsITY011
		txtShrKbn7 = New ITYP.ClsITY011
		txtShrH7 = New ITYP.ClsITY011
		txtShrK7 = New ITYP.ClsITY012
		txtSeiKbn7 = New ITYP.ClsITY011
		txtSeiT7 = New ITYP.ClsITY012
		txtSeiK7 = New ITYP.ClsITY012
		txtKenDT7 = New ITYP.ClsITY011
		txtTokuK7 = New ITYP.ClsITY011
		txtDenKbn7 = New ITYP.ClsITY011
		txtMse7 = New ITYP.ClsITY011
		txtDenNO7 = New ITYP.ClsITY011
		txtShrKbn6 = New ITYP.ClsITY011
		txtShrH6 = New ITYP.ClsITY011
		txtShrK6 = New ITYP.ClsITY012
		txtSeiKbn6 = New ITYP.ClsITY011
		txtSeiT6 = New ITYP.ClsITY012
		txtSeiK6 = New ITYP.ClsITY012
		txtKenDT6 = New ITYP.ClsITY011
		txtTokuK6 = New ITYP.ClsITY011
		txtDenKbn6 = New ITYP.ClsITY011
		txtMse6 = New ITYP.ClsITY011
		txtDenNO6 = New ITYP.ClsITY011
		txtShrKbn5 = New ITYP.ClsITY011
		txtShrH5 = New ITYP.ClsITY011
		txtShrK5 = New ITYP.ClsITY012
		txtSeiKbn5 = New ITYP.ClsITY011
		txtSeiT5 = New ITYP.ClsITY012
		txtSeiK5 = New ITYP.ClsITY012
		txtKenDT5 = New ITYP.ClsITY011
		txtTokuK5 = New ITYP.ClsITY011
		txtDenKbn5 = New ITYP.ClsITY011
		txtMse5 = New ITYP.ClsITY011
		txtDenNO5 = New ITYP.ClsITY011
		txtShrKbn4 = New ITYP.ClsITY011
		txtShrH4 = New ITYP.ClsITY011
		txtShrK4 = New ITYP.ClsITY012
		txtSeiKbn4 = New ITYP.ClsITY011
		txtSeiT4 = New ITYP.ClsITY012
		txtSeiK4 = New ITYP.ClsITY012
		txtKenDT4 = New ITYP.ClsITY011
		txtTokuK4 = New ITYP.ClsITY011
		txtDenKbn4 = New ITYP.ClsITY011
		txtMse4 = New ITYP.ClsITY011
		txtDenNO4 = New ITYP.ClsITY011
		txtShrKbn3 = New ITYP.ClsITY011
		txtShrH3 = New ITYP.ClsITY011
		txtShrK3 = New ITYP.ClsITY012
		txtSeiKbn3 = New ITYP.ClsITY011
		txtSeiT3 = New ITYP.ClsITY012
		txtSeiK3 = New ITYP.ClsITY012
		txtKenDT3 = New ITYP.ClsITY011
		txtTokuK3 = New ITYP.ClsITY011
		txtDenKbn3 = New ITYP.ClsITY011
		txtMse3 = New ITYP.ClsITY011
		txtDenNO3 = New ITYP.ClsITY011
		txtShrKbn2 = New ITYP.ClsITY011
		txtShrH2 = New ITYP.ClsITY011
		txtShrK2 = New ITYP.ClsITY012
		txtSeiKbn2 = New ITYP.ClsITY011
		txtSeiT2 = New ITYP.ClsITY012
		txtSeiK2 = New ITYP.ClsITY012
		txtKenDT2 = New ITYP.ClsITY011
		txtTokuK2 = New ITYP.ClsITY011
		txtDenKbn2 = New ITYP.ClsITY011
		txtMse2 = New ITYP.ClsITY011
		txtDenNO2 = New ITYP.ClsITY011
		txtShrKbn1 = New ITYP.ClsITY011
		txtShrH1 = New ITYP.ClsITY011
		txtShrK1 = New ITYP.ClsITY012
		txtSeiKbn1 = New ITYP.ClsITY011
		txtSeiT1 = New ITYP.ClsITY012
		txtSeiK1 = New ITYP.ClsITY012
		txtKenDT1 = New ITYP.ClsITY011
		txtTokuK1 = New ITYP.ClsITY011
		txtDenKbn1 = New ITYP.ClsITY011
		lblSeiKbn = New System.Windows.Forms.Label
		txtMse1 = New ITYP.ClsITY011
		lblShrKbn = New System.Windows.Forms.Label
		lblShrKin = New System.Windows.Forms.Label
		ctlVScrollBar = New System.Windows.Forms.VScrollBar With {.Minimum = 1}
		lblTokuKbn = New System.Windows.Forms.Label
		lblSeiTax = New System.Windows.Forms.Label
		lblKenDT = New System.Windows.Forms.Label
		lblSeiKin = New System.Windows.Forms.Label
		txtDenNO1 = New ITYP.ClsITY011
		lblDenKbn = New System.Windows.Forms.Label
		lblDenNo = New System.Windows.Forms.Label
		lblShrHou = New System.Windows.Forms.Label
		lblMse = New System.Windows.Forms.Label
		ctlImageList = New System.Windows.Forms.ImageList(components)
		ctlToolBar = New System.Windows.Forms.ToolBar
		BtnReset = New System.Windows.Forms.ToolBarButton
		tbbCommit = New System.Windows.Forms.ToolBarButton
		ctlToolBar_Exit = New System.Windows.Forms.ToolBar
		tbbExit = New System.Windows.Forms.ToolBarButton
		ctlPanel.SuspendLayout()
		GrpTL.SuspendLayout()
		grpCriteria.SuspendLayout()
		grpDetail.SuspendLayout()
		Me.SuspendLayout()
		'
		'ctlPanel
		'
		ctlPanel.BackColor = System.Drawing.Color.Beige
		ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		ctlPanel.Controls.AddRange(New System.Windows.Forms.Control() {GrpTL, grpCriteria, grpDetail})
		ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
		ctlPanel.Location = New System.Drawing.Point(0, 56)
		ctlPanel.Name = "ctlPanel"
		ctlPanel.Size = New System.Drawing.Size(992, 592)
		ctlPanel.TabIndex = 1
		'
		'GrpTL
		'
		GrpTL.Controls.AddRange(New System.Windows.Forms.Control() {txtT_SHRALL, lblT_SHRALL, txtT_ShrTax, lblT_ShrTax, txtT_SeiTax, lblT_SeiTax, txtT_ShrTTL, lblT_ShrTTL, txtT_SeiTTL, lblT_SeiTTL, txtT_Mden, lblT_Mden, txtT_Tden, lblT_Tden, txtT_Sden, lblT_Sden, txtT_den, lblT_Den})
		GrpTL.Location = New System.Drawing.Point(8, 432)
		GrpTL.Name = "GrpTL"
		GrpTL.Size = New System.Drawing.Size(960, 136)
		GrpTL.TabIndex = 3
		GrpTL.TabStop = False
		GrpTL.Text = "全店/店舗合計"
		'
		'txtT_SHRALL
		'
		txtT_SHRALL.DecimalPlace = 0
		txtT_SHRALL.FormatText = "#,###,###,##0"
		txtT_SHRALL.HighlightText = True
		txtT_SHRALL.Location = New System.Drawing.Point(736, 104)
		txtT_SHRALL.MaxLength = 50
		txtT_SHRALL.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtT_SHRALL.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtT_SHRALL.Name = "txtT_SHRALL"
		txtT_SHRALL.ReadOnly = True
		txtT_SHRALL.Size = New System.Drawing.Size(144, 19)
		txtT_SHRALL.TabIndex = 574
		txtT_SHRALL.TabStop = False
		txtT_SHRALL.Text = "0"
		txtT_SHRALL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtT_SHRALL.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'lblT_SHRALL
		'
		lblT_SHRALL.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		lblT_SHRALL.Location = New System.Drawing.Point(616, 104)
		lblT_SHRALL.Name = "lblT_SHRALL"
		lblT_SHRALL.Size = New System.Drawing.Size(112, 19)
		lblT_SHRALL.TabIndex = 573
		lblT_SHRALL.Text = "税込支払合計金額"
		lblT_SHRALL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtT_ShrTax
		'
		txtT_ShrTax.DecimalPlace = 0
		txtT_ShrTax.FormatText = "#,###,###,##0"
		txtT_ShrTax.HighlightText = True
		txtT_ShrTax.Location = New System.Drawing.Point(736, 72)
		txtT_ShrTax.MaxLength = 50
		txtT_ShrTax.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtT_ShrTax.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtT_ShrTax.Name = "txtT_ShrTax"
		txtT_ShrTax.ReadOnly = True
		txtT_ShrTax.Size = New System.Drawing.Size(112, 19)
		txtT_ShrTax.TabIndex = 572
		txtT_ShrTax.TabStop = False
		txtT_ShrTax.Text = "0"
		txtT_ShrTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtT_ShrTax.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'lblT_ShrTax
		'
		lblT_ShrTax.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		lblT_ShrTax.Location = New System.Drawing.Point(632, 72)
		lblT_ShrTax.Name = "lblT_ShrTax"
		lblT_ShrTax.Size = New System.Drawing.Size(88, 19)
		lblT_ShrTax.TabIndex = 571
		lblT_ShrTax.Text = "支払消費税額 "
		lblT_ShrTax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtT_SeiTax
		'
		txtT_SeiTax.DecimalPlace = 0
		txtT_SeiTax.FormatText = "#,###,###,##0"
		txtT_SeiTax.HighlightText = True
		txtT_SeiTax.Location = New System.Drawing.Point(736, 24)
		txtT_SeiTax.MaxLength = 50
		txtT_SeiTax.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtT_SeiTax.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtT_SeiTax.Name = "txtT_SeiTax"
		txtT_SeiTax.ReadOnly = True
		txtT_SeiTax.Size = New System.Drawing.Size(112, 19)
		txtT_SeiTax.TabIndex = 570
		txtT_SeiTax.TabStop = False
		txtT_SeiTax.Text = "0"
		txtT_SeiTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtT_SeiTax.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'lblT_SeiTax
		'
		lblT_SeiTax.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		lblT_SeiTax.Location = New System.Drawing.Point(632, 24)
		lblT_SeiTax.Name = "lblT_SeiTax"
		lblT_SeiTax.Size = New System.Drawing.Size(88, 19)
		lblT_SeiTax.TabIndex = 569
		lblT_SeiTax.Text = "請求消費税額 "
		lblT_SeiTax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtT_ShrTTL
		'
		txtT_ShrTTL.DecimalPlace = 0
		txtT_ShrTTL.FormatText = "#,###,###,##0"
		txtT_ShrTTL.HighlightText = True
		txtT_ShrTTL.Location = New System.Drawing.Point(456, 72)
		txtT_ShrTTL.MaxLength = 50
		txtT_ShrTTL.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtT_ShrTTL.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtT_ShrTTL.Name = "txtT_ShrTTL"
		txtT_ShrTTL.ReadOnly = True
		txtT_ShrTTL.Size = New System.Drawing.Size(112, 19)
		txtT_ShrTTL.TabIndex = 568
		txtT_ShrTTL.TabStop = False
		txtT_ShrTTL.Text = "0"
		txtT_ShrTTL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtT_ShrTTL.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'lblT_ShrTTL
		'
		lblT_ShrTTL.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		lblT_ShrTTL.Location = New System.Drawing.Point(352, 72)
		lblT_ShrTTL.Name = "lblT_ShrTTL"
		lblT_ShrTTL.Size = New System.Drawing.Size(88, 19)
		lblT_ShrTTL.TabIndex = 567
		lblT_ShrTTL.Text = "支払合計金額 "
		lblT_ShrTTL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtT_SeiTTL
		'
		txtT_SeiTTL.DecimalPlace = 0
		txtT_SeiTTL.FormatText = "#,###,###,##0"
		txtT_SeiTTL.HighlightText = True
		txtT_SeiTTL.Location = New System.Drawing.Point(456, 24)
		txtT_SeiTTL.MaxLength = 50
		txtT_SeiTTL.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtT_SeiTTL.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtT_SeiTTL.Name = "txtT_SeiTTL"
		txtT_SeiTTL.ReadOnly = True
		txtT_SeiTTL.Size = New System.Drawing.Size(112, 19)
		txtT_SeiTTL.TabIndex = 566
		txtT_SeiTTL.TabStop = False
		txtT_SeiTTL.Text = "0"
		txtT_SeiTTL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtT_SeiTTL.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'lblT_SeiTTL
		'
		lblT_SeiTTL.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		lblT_SeiTTL.Location = New System.Drawing.Point(352, 24)
		lblT_SeiTTL.Name = "lblT_SeiTTL"
		lblT_SeiTTL.Size = New System.Drawing.Size(88, 19)
		lblT_SeiTTL.TabIndex = 565
		lblT_SeiTTL.Text = "請求合計金額 "
		lblT_SeiTTL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtT_Mden
		'
		txtT_Mden.DecimalPlace = 0
		txtT_Mden.FormatText = "#,###,###,##0"
		txtT_Mden.HighlightText = True
		txtT_Mden.Location = New System.Drawing.Point(184, 96)
		txtT_Mden.MaxLength = 50
		txtT_Mden.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtT_Mden.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		txtT_Mden.Name = "txtT_Mden"
		txtT_Mden.ReadOnly = True
		txtT_Mden.Size = New System.Drawing.Size(112, 19)
		txtT_Mden.TabIndex = 564
		txtT_Mden.TabStop = False
		txtT_Mden.Text = "0"
		txtT_Mden.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtT_Mden.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'lblT_Mden
		'
		lblT_Mden.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		lblT_Mden.Location = New System.Drawing.Point(80, 96)
		lblT_Mden.Name = "lblT_Mden"
		lblT_Mden.Size = New System.Drawing.Size(96, 19)
		lblT_Mden.TabIndex = 563
		lblT_Mden.Text = "未検収伝票枚数"
		lblT_Mden.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtT_Tden
		'
		txtT_Tden.DecimalPlace = 0
		txtT_Tden.FormatText = "#,###,###,##0"
		txtT_Tden.HighlightText = True
		txtT_Tden.Location = New System.Drawing.Point(184, 72)
		txtT_Tden.MaxLength = 50
		txtT_Tden.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtT_Tden.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		txtT_Tden.Name = "txtT_Tden"
		txtT_Tden.ReadOnly = True
		txtT_Tden.Size = New System.Drawing.Size(112, 19)
		txtT_Tden.TabIndex = 562
		txtT_Tden.TabStop = False
		txtT_Tden.Text = "0"
		txtT_Tden.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtT_Tden.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'lblT_Tden
		'
		lblT_Tden.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		lblT_Tden.Location = New System.Drawing.Point(80, 72)
		lblT_Tden.Name = "lblT_Tden"
		lblT_Tden.Size = New System.Drawing.Size(88, 19)
		lblT_Tden.TabIndex = 561
		lblT_Tden.Text = "訂正伝票枚数"
		lblT_Tden.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtT_Sden
		'
		txtT_Sden.DecimalPlace = 0
		txtT_Sden.FormatText = "#,###,###,##0"
		txtT_Sden.HighlightText = True
		txtT_Sden.Location = New System.Drawing.Point(184, 48)
		txtT_Sden.MaxLength = 50
		txtT_Sden.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtT_Sden.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		txtT_Sden.Name = "txtT_Sden"
		txtT_Sden.ReadOnly = True
		txtT_Sden.Size = New System.Drawing.Size(112, 19)
		txtT_Sden.TabIndex = 560
		txtT_Sden.TabStop = False
		txtT_Sden.Text = "0"
		txtT_Sden.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtT_Sden.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'lblT_Sden
		'
		lblT_Sden.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		lblT_Sden.Location = New System.Drawing.Point(80, 48)
		lblT_Sden.Name = "lblT_Sden"
		lblT_Sden.Size = New System.Drawing.Size(88, 19)
		lblT_Sden.TabIndex = 559
		lblT_Sden.Text = "支払伝票枚数"
		lblT_Sden.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtT_den
		'
		txtT_den.DecimalPlace = 0
		txtT_den.FormatText = "#,###,###,##0"
		txtT_den.HighlightText = True
		txtT_den.Location = New System.Drawing.Point(184, 24)
		txtT_den.MaxLength = 50
		txtT_den.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtT_den.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		txtT_den.Name = "txtT_den"
		txtT_den.ReadOnly = True
		txtT_den.Size = New System.Drawing.Size(112, 19)
		txtT_den.TabIndex = 558
		txtT_den.TabStop = False
		txtT_den.Text = "0"
		txtT_den.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtT_den.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'lblT_Den
		'
		lblT_Den.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		lblT_Den.Location = New System.Drawing.Point(80, 24)
		lblT_Den.Name = "lblT_Den"
		lblT_Den.Size = New System.Drawing.Size(72, 19)
		lblT_Den.TabIndex = 19
		lblT_Den.Text = "伝票枚数"
		lblT_Den.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'grpCriteria
		'
		grpCriteria.Controls.AddRange(New System.Windows.Forms.Control() {cboMse, lblH_Mse, cboSimeDT, lblH_Sime, cboKikanFrom, lblH_Kikan})
		grpCriteria.Location = New System.Drawing.Point(10, 16)
		grpCriteria.Name = "grpCriteria"
		grpCriteria.Size = New System.Drawing.Size(958, 64)
		grpCriteria.TabIndex = 0
		grpCriteria.TabStop = False
		grpCriteria.Text = "検索条件"
		'
		'cboMse
		'
		cboMse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		cboMse.DropDownWidth = 240
		cboMse.Location = New System.Drawing.Point(88, 24)
		cboMse.MaxLength = 9
		cboMse.Name = "cboMse"
		cboMse.Size = New System.Drawing.Size(200, 20)
		cboMse.TabIndex = 2
		'
		'lblH_Mse
		'
		lblH_Mse.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		lblH_Mse.Location = New System.Drawing.Point(16, 24)
		lblH_Mse.Name = "lblH_Mse"
		lblH_Mse.Size = New System.Drawing.Size(72, 19)
		lblH_Mse.TabIndex = 10
		lblH_Mse.Text = "店舗"
		lblH_Mse.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'cboSimeDT
		'
		cboSimeDT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		cboSimeDT.DropDownWidth = 104
		cboSimeDT.Location = New System.Drawing.Point(408, 24)
		cboSimeDT.MaxLength = 9
		cboSimeDT.Name = "cboSimeDT"
		cboSimeDT.Size = New System.Drawing.Size(104, 20)
		cboSimeDT.TabIndex = 1
		'
		'lblH_Sime
		'
		lblH_Sime.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		lblH_Sime.Location = New System.Drawing.Point(320, 24)
		lblH_Sime.Name = "lblH_Sime"
		lblH_Sime.Size = New System.Drawing.Size(72, 19)
		lblH_Sime.TabIndex = 4
		lblH_Sime.Text = "締年月日"
		lblH_Sime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'cboKikanFrom
		'
		cboKikanFrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		cboKikanFrom.Location = New System.Drawing.Point(624, 24)
		cboKikanFrom.MaxLength = 9
		cboKikanFrom.Name = "cboKikanFrom"
		cboKikanFrom.Size = New System.Drawing.Size(264, 20)
		cboKikanFrom.TabIndex = 3
		'
		'lblH_Kikan
		'
		lblH_Kikan.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		lblH_Kikan.Location = New System.Drawing.Point(544, 24)
		lblH_Kikan.Name = "lblH_Kikan"
		lblH_Kikan.Size = New System.Drawing.Size(56, 19)
		lblH_Kikan.TabIndex = 2
		lblH_Kikan.Text = "対象期間"
		lblH_Kikan.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'grpDetail
		'
		grpDetail.Controls.AddRange(New System.Windows.Forms.Control() {txtShrKbn13, txtShrH13, txtShrK13, txtSeiKbn13, txtSeiT13, txtSeiK13, txtKenDT13, txtTokuK13, txtDenKbn13, txtMse13, txtDenNO13, txtShrKbn12, txtShrH12, txtShrK12, txtSeiKbn12, txtSeiT12, txtSeiK12, txtKenDT12, txtTokuK12, txtDenKbn12, txtMse12, txtDenNO12, txtShrKbn11, txtShrH11, txtShrK11, txtSeiKbn11, txtSeiT11, txtSeiK11, txtKenDT11, txtTokuK11, txtDenKbn11, txtMse11, txtDenNO11, txtShrKbn10, txtShrH10, txtShrK10, txtSeiKbn10, txtSeiT10, txtSeiK10, txtKenDT10, txtTokuK10, txtDenKbn10, txtMse10, txtDenNO10, txtShrKbn9, txtShrH9, txtShrK9, txtSeiKbn9, txtSeiT9, txtSeiK9, txtKenDT9, txtTokuK9, txtDenKbn9, txtMse9, txtDenNO9, txtShrKbn8, txtShrH8, txtShrK8, txtSeiKbn8, txtSeiT8, txtSeiK8, txtKenDT8, txtTokuK8, txtDenKbn8, txtMse8, txtDenNO8, txtShrKbn7, txtShrH7, txtShrK7, txtSeiKbn7, txtSeiT7, txtSeiK7, txtKenDT7, txtTokuK7, txtDenKbn7, txtMse7, txtDenNO7, txtShrKbn6, txtShrH6, txtShrK6, txtSeiKbn6, txtSeiT6, txtSeiK6, txtKenDT6, txtTokuK6, txtDenKbn6, txtMse6, txtDenNO6, txtShrKbn5, txtShrH5, txtShrK5, txtSeiKbn5, txtSeiT5, txtSeiK5, txtKenDT5, txtTokuK5, txtDenKbn5, txtMse5, txtDenNO5, txtShrKbn4, txtShrH4, txtShrK4, txtSeiKbn4, txtSeiT4, txtSeiK4, txtKenDT4, txtTokuK4, txtDenKbn4, txtMse4, txtDenNO4, txtShrKbn3, txtShrH3, txtShrK3, txtSeiKbn3, txtSeiT3, txtSeiK3, txtKenDT3, txtTokuK3, txtDenKbn3, txtMse3, txtDenNO3, txtShrKbn2, txtShrH2, txtShrK2, txtSeiKbn2, txtSeiT2, txtSeiK2, txtKenDT2, txtTokuK2, txtDenKbn2, txtMse2, txtDenNO2, txtShrKbn1, txtShrH1, txtShrK1, txtSeiKbn1, txtSeiT1, txtSeiK1, txtKenDT1, txtTokuK1, txtDenKbn1, lblSeiKbn, txtMse1, lblShrKbn, lblShrKin, ctlVScrollBar, lblTokuKbn, lblSeiTax, lblKenDT, lblSeiKin, txtDenNO1, lblDenKbn, lblDenNo, lblShrHou, lblMse})
		grpDetail.Location = New System.Drawing.Point(10, 88)
		grpDetail.Name = "grpDetail"
		grpDetail.Size = New System.Drawing.Size(958, 328)
		grpDetail.TabIndex = 2
		grpDetail.TabStop = False
		grpDetail.Text = "明細情報"
		'
		'txtShrKbn13
		'
		txtShrKbn13.AllowLower = False
		txtShrKbn13.AllowNumber = False
		txtShrKbn13.AllowUpper = False
		txtShrKbn13.AutoSize = False
		txtShrKbn13.HankakuOnly = False
		txtShrKbn13.HighlightText = True
		txtShrKbn13.Location = New System.Drawing.Point(864, 284)
		txtShrKbn13.MaxLength = 50
		txtShrKbn13.Name = "txtShrKbn13"
		txtShrKbn13.ReadOnly = True
		txtShrKbn13.Size = New System.Drawing.Size(64, 19)
		txtShrKbn13.TabIndex = 557
		txtShrKbn13.TabStop = False
		txtShrKbn13.Text = ""
		txtShrKbn13.ZenkakuOnly = False
		'
		'txtShrH13
		'
		txtShrH13.AllowLower = False
		txtShrH13.AllowNumber = False
		txtShrH13.AllowUpper = False
		txtShrH13.AutoSize = False
		txtShrH13.HankakuOnly = False
		txtShrH13.HighlightText = True
		txtShrH13.Location = New System.Drawing.Point(800, 284)
		txtShrH13.MaxLength = 50
		txtShrH13.Name = "txtShrH13"
		txtShrH13.ReadOnly = True
		txtShrH13.Size = New System.Drawing.Size(64, 19)
		txtShrH13.TabIndex = 556
		txtShrH13.TabStop = False
		txtShrH13.Text = ""
		txtShrH13.ZenkakuOnly = False
		'
		'txtShrK13
		'
		txtShrK13.DecimalPlace = 0
		txtShrK13.FormatText = "##,###,###,##0"
		txtShrK13.HighlightText = True
		txtShrK13.Location = New System.Drawing.Point(704, 284)
		txtShrK13.MaxLength = 50
		txtShrK13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtShrK13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtShrK13.Name = "txtShrK13"
		txtShrK13.ReadOnly = True
		txtShrK13.Size = New System.Drawing.Size(96, 19)
		txtShrK13.TabIndex = 555
		txtShrK13.TabStop = False
		txtShrK13.Text = "0"
		txtShrK13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtShrK13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiKbn13
		'
		txtSeiKbn13.AllowLower = False
		txtSeiKbn13.AllowNumber = False
		txtSeiKbn13.AllowUpper = False
		txtSeiKbn13.AutoSize = False
		txtSeiKbn13.HankakuOnly = False
		txtSeiKbn13.HighlightText = True
		txtSeiKbn13.Location = New System.Drawing.Point(632, 284)
		txtSeiKbn13.MaxLength = 50
		txtSeiKbn13.Name = "txtSeiKbn13"
		txtSeiKbn13.ReadOnly = True
		txtSeiKbn13.Size = New System.Drawing.Size(72, 19)
		txtSeiKbn13.TabIndex = 554
		txtSeiKbn13.TabStop = False
		txtSeiKbn13.Text = ""
		txtSeiKbn13.ZenkakuOnly = False
		'
		'txtSeiT13
		'
		txtSeiT13.DecimalPlace = 0
		txtSeiT13.FormatText = "##,###,###,##0"
		txtSeiT13.HighlightText = True
		txtSeiT13.Location = New System.Drawing.Point(544, 284)
		txtSeiT13.MaxLength = 50
		txtSeiT13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiT13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiT13.Name = "txtSeiT13"
		txtSeiT13.ReadOnly = True
		txtSeiT13.Size = New System.Drawing.Size(88, 19)
		txtSeiT13.TabIndex = 553
		txtSeiT13.TabStop = False
		txtSeiT13.Text = "0"
		txtSeiT13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiT13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiK13
		'
		txtSeiK13.DecimalPlace = 0
		txtSeiK13.FormatText = "##,###,###,##0"
		txtSeiK13.HighlightText = True
		txtSeiK13.Location = New System.Drawing.Point(448, 284)
		txtSeiK13.MaxLength = 50
		txtSeiK13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiK13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiK13.Name = "txtSeiK13"
		txtSeiK13.ReadOnly = True
		txtSeiK13.Size = New System.Drawing.Size(96, 19)
		txtSeiK13.TabIndex = 552
		txtSeiK13.TabStop = False
		txtSeiK13.Text = "0"
		txtSeiK13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiK13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtKenDT13
		'
		txtKenDT13.AllowLower = False
		txtKenDT13.AllowNumber = False
		txtKenDT13.AllowUpper = False
		txtKenDT13.AutoSize = False
		txtKenDT13.HankakuOnly = False
		txtKenDT13.HighlightText = True
		txtKenDT13.Location = New System.Drawing.Point(368, 284)
		txtKenDT13.MaxLength = 50
		txtKenDT13.Name = "txtKenDT13"
		txtKenDT13.ReadOnly = True
		txtKenDT13.Size = New System.Drawing.Size(80, 19)
		txtKenDT13.TabIndex = 551
		txtKenDT13.TabStop = False
		txtKenDT13.Text = ""
		txtKenDT13.ZenkakuOnly = False
		'
		'txtTokuK13
		'
		txtTokuK13.AllowLower = False
		txtTokuK13.AllowNumber = False
		txtTokuK13.AllowUpper = False
		txtTokuK13.AutoSize = False
		txtTokuK13.HankakuOnly = False
		txtTokuK13.HighlightText = True
		txtTokuK13.Location = New System.Drawing.Point(304, 284)
		txtTokuK13.MaxLength = 50
		txtTokuK13.Name = "txtTokuK13"
		txtTokuK13.ReadOnly = True
		txtTokuK13.Size = New System.Drawing.Size(64, 19)
		txtTokuK13.TabIndex = 550
		txtTokuK13.TabStop = False
		txtTokuK13.Text = ""
		txtTokuK13.ZenkakuOnly = False
		'
		'txtDenKbn13
		'
		txtDenKbn13.AllowLower = False
		txtDenKbn13.AllowNumber = False
		txtDenKbn13.AllowUpper = False
		txtDenKbn13.AutoSize = False
		txtDenKbn13.HankakuOnly = False
		txtDenKbn13.HighlightText = True
		txtDenKbn13.Location = New System.Drawing.Point(240, 284)
		txtDenKbn13.MaxLength = 50
		txtDenKbn13.Name = "txtDenKbn13"
		txtDenKbn13.ReadOnly = True
		txtDenKbn13.Size = New System.Drawing.Size(64, 19)
		txtDenKbn13.TabIndex = 549
		txtDenKbn13.TabStop = False
		txtDenKbn13.Text = ""
		txtDenKbn13.ZenkakuOnly = False
		'
		'txtMse13
		'
		txtMse13.AllowLower = False
		txtMse13.AllowNumber = False
		txtMse13.AllowUpper = False
		txtMse13.AutoSize = False
		txtMse13.HankakuOnly = False
		txtMse13.HighlightText = True
		txtMse13.Location = New System.Drawing.Point(10, 284)
		txtMse13.MaxLength = 50
		txtMse13.Name = "txtMse13"
		txtMse13.ReadOnly = True
		txtMse13.Size = New System.Drawing.Size(126, 19)
		txtMse13.TabIndex = 547
		txtMse13.TabStop = False
		txtMse13.Text = ""
		txtMse13.ZenkakuOnly = False
		'
		'txtDenNO13
		'
		txtDenNO13.AllowLower = False
		txtDenNO13.AllowNumber = False
		txtDenNO13.AllowUpper = False
		txtDenNO13.AutoSize = False
		txtDenNO13.HankakuOnly = False
		txtDenNO13.HighlightText = True
		txtDenNO13.Location = New System.Drawing.Point(136, 284)
		txtDenNO13.MaxLength = 50
		txtDenNO13.Name = "txtDenNO13"
		txtDenNO13.ReadOnly = True
		txtDenNO13.Size = New System.Drawing.Size(104, 19)
		txtDenNO13.TabIndex = 548
		txtDenNO13.TabStop = False
		txtDenNO13.Text = ""
		txtDenNO13.ZenkakuOnly = False
		'
		'txtShrKbn12
		'
		txtShrKbn12.AllowLower = False
		txtShrKbn12.AllowNumber = False
		txtShrKbn12.AllowUpper = False
		txtShrKbn12.AutoSize = False
		txtShrKbn12.HankakuOnly = False
		txtShrKbn12.HighlightText = True
		txtShrKbn12.Location = New System.Drawing.Point(864, 264)
		txtShrKbn12.MaxLength = 50
		txtShrKbn12.Name = "txtShrKbn12"
		txtShrKbn12.ReadOnly = True
		txtShrKbn12.Size = New System.Drawing.Size(64, 19)
		txtShrKbn12.TabIndex = 546
		txtShrKbn12.TabStop = False
		txtShrKbn12.Text = ""
		txtShrKbn12.ZenkakuOnly = False
		'
		'txtShrH12
		'
		txtShrH12.AllowLower = False
		txtShrH12.AllowNumber = False
		txtShrH12.AllowUpper = False
		txtShrH12.AutoSize = False
		txtShrH12.HankakuOnly = False
		txtShrH12.HighlightText = True
		txtShrH12.Location = New System.Drawing.Point(800, 264)
		txtShrH12.MaxLength = 50
		txtShrH12.Name = "txtShrH12"
		txtShrH12.ReadOnly = True
		txtShrH12.Size = New System.Drawing.Size(64, 19)
		txtShrH12.TabIndex = 545
		txtShrH12.TabStop = False
		txtShrH12.Text = ""
		txtShrH12.ZenkakuOnly = False
		'
		'txtShrK12
		'
		txtShrK12.DecimalPlace = 0
		txtShrK12.FormatText = "##,###,###,##0"
		txtShrK12.HighlightText = True
		txtShrK12.Location = New System.Drawing.Point(704, 264)
		txtShrK12.MaxLength = 50
		txtShrK12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtShrK12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtShrK12.Name = "txtShrK12"
		txtShrK12.ReadOnly = True
		txtShrK12.Size = New System.Drawing.Size(96, 19)
		txtShrK12.TabIndex = 544
		txtShrK12.TabStop = False
		txtShrK12.Text = "0"
		txtShrK12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtShrK12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiKbn12
		'
		txtSeiKbn12.AllowLower = False
		txtSeiKbn12.AllowNumber = False
		txtSeiKbn12.AllowUpper = False
		txtSeiKbn12.AutoSize = False
		txtSeiKbn12.HankakuOnly = False
		txtSeiKbn12.HighlightText = True
		txtSeiKbn12.Location = New System.Drawing.Point(632, 264)
		txtSeiKbn12.MaxLength = 50
		txtSeiKbn12.Name = "txtSeiKbn12"
		txtSeiKbn12.ReadOnly = True
		txtSeiKbn12.Size = New System.Drawing.Size(72, 19)
		txtSeiKbn12.TabIndex = 543
		txtSeiKbn12.TabStop = False
		txtSeiKbn12.Text = ""
		txtSeiKbn12.ZenkakuOnly = False
		'
		'txtSeiT12
		'
		txtSeiT12.DecimalPlace = 0
		txtSeiT12.FormatText = "##,###,###,##0"
		txtSeiT12.HighlightText = True
		txtSeiT12.Location = New System.Drawing.Point(544, 264)
		txtSeiT12.MaxLength = 50
		txtSeiT12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiT12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiT12.Name = "txtSeiT12"
		txtSeiT12.ReadOnly = True
		txtSeiT12.Size = New System.Drawing.Size(88, 19)
		txtSeiT12.TabIndex = 542
		txtSeiT12.TabStop = False
		txtSeiT12.Text = "0"
		txtSeiT12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiT12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiK12
		'
		txtSeiK12.DecimalPlace = 0
		txtSeiK12.FormatText = "##,###,###,##0"
		txtSeiK12.HighlightText = True
		txtSeiK12.Location = New System.Drawing.Point(448, 264)
		txtSeiK12.MaxLength = 50
		txtSeiK12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiK12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiK12.Name = "txtSeiK12"
		txtSeiK12.ReadOnly = True
		txtSeiK12.Size = New System.Drawing.Size(96, 19)
		txtSeiK12.TabIndex = 541
		txtSeiK12.TabStop = False
		txtSeiK12.Text = "0"
		txtSeiK12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiK12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtKenDT12
		'
		txtKenDT12.AllowLower = False
		txtKenDT12.AllowNumber = False
		txtKenDT12.AllowUpper = False
		txtKenDT12.AutoSize = False
		txtKenDT12.HankakuOnly = False
		txtKenDT12.HighlightText = True
		txtKenDT12.Location = New System.Drawing.Point(368, 264)
		txtKenDT12.MaxLength = 50
		txtKenDT12.Name = "txtKenDT12"
		txtKenDT12.ReadOnly = True
		txtKenDT12.Size = New System.Drawing.Size(80, 19)
		txtKenDT12.TabIndex = 540
		txtKenDT12.TabStop = False
		txtKenDT12.Text = ""
		txtKenDT12.ZenkakuOnly = False
		'
		'txtTokuK12
		'
		txtTokuK12.AllowLower = False
		txtTokuK12.AllowNumber = False
		txtTokuK12.AllowUpper = False
		txtTokuK12.AutoSize = False
		txtTokuK12.HankakuOnly = False
		txtTokuK12.HighlightText = True
		txtTokuK12.Location = New System.Drawing.Point(304, 264)
		txtTokuK12.MaxLength = 50
		txtTokuK12.Name = "txtTokuK12"
		txtTokuK12.ReadOnly = True
		txtTokuK12.Size = New System.Drawing.Size(64, 19)
		txtTokuK12.TabIndex = 539
		txtTokuK12.TabStop = False
		txtTokuK12.Text = ""
		txtTokuK12.ZenkakuOnly = False
		'
		'txtDenKbn12
		'
		txtDenKbn12.AllowLower = False
		txtDenKbn12.AllowNumber = False
		txtDenKbn12.AllowUpper = False
		txtDenKbn12.AutoSize = False
		txtDenKbn12.HankakuOnly = False
		txtDenKbn12.HighlightText = True
		txtDenKbn12.Location = New System.Drawing.Point(240, 264)
		txtDenKbn12.MaxLength = 50
		txtDenKbn12.Name = "txtDenKbn12"
		txtDenKbn12.ReadOnly = True
		txtDenKbn12.Size = New System.Drawing.Size(64, 19)
		txtDenKbn12.TabIndex = 538
		txtDenKbn12.TabStop = False
		txtDenKbn12.Text = ""
		txtDenKbn12.ZenkakuOnly = False
		'
		'txtMse12
		'
		txtMse12.AllowLower = False
		txtMse12.AllowNumber = False
		txtMse12.AllowUpper = False
		txtMse12.AutoSize = False
		txtMse12.HankakuOnly = False
		txtMse12.HighlightText = True
		txtMse12.Location = New System.Drawing.Point(10, 264)
		txtMse12.MaxLength = 50
		txtMse12.Name = "txtMse12"
		txtMse12.ReadOnly = True
		txtMse12.Size = New System.Drawing.Size(126, 19)
		txtMse12.TabIndex = 536
		txtMse12.TabStop = False
		txtMse12.Text = ""
		txtMse12.ZenkakuOnly = False
		'
		'txtDenNO12
		'
		txtDenNO12.AllowLower = False
		txtDenNO12.AllowNumber = False
		txtDenNO12.AllowUpper = False
		txtDenNO12.AutoSize = False
		txtDenNO12.HankakuOnly = False
		txtDenNO12.HighlightText = True
		txtDenNO12.Location = New System.Drawing.Point(136, 264)
		txtDenNO12.MaxLength = 50
		txtDenNO12.Name = "txtDenNO12"
		txtDenNO12.ReadOnly = True
		txtDenNO12.Size = New System.Drawing.Size(104, 19)
		txtDenNO12.TabIndex = 537
		txtDenNO12.TabStop = False
		txtDenNO12.Text = ""
		txtDenNO12.ZenkakuOnly = False
		'
		'txtShrKbn11
		'
		txtShrKbn11.AllowLower = False
		txtShrKbn11.AllowNumber = False
		txtShrKbn11.AllowUpper = False
		txtShrKbn11.AutoSize = False
		txtShrKbn11.HankakuOnly = False
		txtShrKbn11.HighlightText = True
		txtShrKbn11.Location = New System.Drawing.Point(864, 244)
		txtShrKbn11.MaxLength = 50
		txtShrKbn11.Name = "txtShrKbn11"
		txtShrKbn11.ReadOnly = True
		txtShrKbn11.Size = New System.Drawing.Size(64, 19)
		txtShrKbn11.TabIndex = 535
		txtShrKbn11.TabStop = False
		txtShrKbn11.Text = ""
		txtShrKbn11.ZenkakuOnly = False
		'
		'txtShrH11
		'
		txtShrH11.AllowLower = False
		txtShrH11.AllowNumber = False
		txtShrH11.AllowUpper = False
		txtShrH11.AutoSize = False
		txtShrH11.HankakuOnly = False
		txtShrH11.HighlightText = True
		txtShrH11.Location = New System.Drawing.Point(800, 244)
		txtShrH11.MaxLength = 50
		txtShrH11.Name = "txtShrH11"
		txtShrH11.ReadOnly = True
		txtShrH11.Size = New System.Drawing.Size(64, 19)
		txtShrH11.TabIndex = 534
		txtShrH11.TabStop = False
		txtShrH11.Text = ""
		txtShrH11.ZenkakuOnly = False
		'
		'txtShrK11
		'
		txtShrK11.DecimalPlace = 0
		txtShrK11.FormatText = "##,###,###,##0"
		txtShrK11.HighlightText = True
		txtShrK11.Location = New System.Drawing.Point(704, 244)
		txtShrK11.MaxLength = 50
		txtShrK11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtShrK11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtShrK11.Name = "txtShrK11"
		txtShrK11.ReadOnly = True
		txtShrK11.Size = New System.Drawing.Size(96, 19)
		txtShrK11.TabIndex = 533
		txtShrK11.TabStop = False
		txtShrK11.Text = "0"
		txtShrK11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtShrK11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiKbn11
		'
		txtSeiKbn11.AllowLower = False
		txtSeiKbn11.AllowNumber = False
		txtSeiKbn11.AllowUpper = False
		txtSeiKbn11.AutoSize = False
		txtSeiKbn11.HankakuOnly = False
		txtSeiKbn11.HighlightText = True
		txtSeiKbn11.Location = New System.Drawing.Point(632, 244)
		txtSeiKbn11.MaxLength = 50
		txtSeiKbn11.Name = "txtSeiKbn11"
		txtSeiKbn11.ReadOnly = True
		txtSeiKbn11.Size = New System.Drawing.Size(72, 19)
		txtSeiKbn11.TabIndex = 532
		txtSeiKbn11.TabStop = False
		txtSeiKbn11.Text = ""
		txtSeiKbn11.ZenkakuOnly = False
		'
		'txtSeiT11
		'
		txtSeiT11.DecimalPlace = 0
		txtSeiT11.FormatText = "##,###,###,##0"
		txtSeiT11.HighlightText = True
		txtSeiT11.Location = New System.Drawing.Point(544, 244)
		txtSeiT11.MaxLength = 50
		txtSeiT11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiT11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiT11.Name = "txtSeiT11"
		txtSeiT11.ReadOnly = True
		txtSeiT11.Size = New System.Drawing.Size(88, 19)
		txtSeiT11.TabIndex = 531
		txtSeiT11.TabStop = False
		txtSeiT11.Text = "0"
		txtSeiT11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiT11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiK11
		'
		txtSeiK11.DecimalPlace = 0
		txtSeiK11.FormatText = "##,###,###,##0"
		txtSeiK11.HighlightText = True
		txtSeiK11.Location = New System.Drawing.Point(448, 244)
		txtSeiK11.MaxLength = 50
		txtSeiK11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiK11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiK11.Name = "txtSeiK11"
		txtSeiK11.ReadOnly = True
		txtSeiK11.Size = New System.Drawing.Size(96, 19)
		txtSeiK11.TabIndex = 530
		txtSeiK11.TabStop = False
		txtSeiK11.Text = "0"
		txtSeiK11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiK11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtKenDT11
		'
		txtKenDT11.AllowLower = False
		txtKenDT11.AllowNumber = False
		txtKenDT11.AllowUpper = False
		txtKenDT11.AutoSize = False
		txtKenDT11.HankakuOnly = False
		txtKenDT11.HighlightText = True
		txtKenDT11.Location = New System.Drawing.Point(368, 244)
		txtKenDT11.MaxLength = 50
		txtKenDT11.Name = "txtKenDT11"
		txtKenDT11.ReadOnly = True
		txtKenDT11.Size = New System.Drawing.Size(80, 19)
		txtKenDT11.TabIndex = 529
		txtKenDT11.TabStop = False
		txtKenDT11.Text = ""
		txtKenDT11.ZenkakuOnly = False
		'
		'txtTokuK11
		'
		txtTokuK11.AllowLower = False
		txtTokuK11.AllowNumber = False
		txtTokuK11.AllowUpper = False
		txtTokuK11.AutoSize = False
		txtTokuK11.HankakuOnly = False
		txtTokuK11.HighlightText = True
		txtTokuK11.Location = New System.Drawing.Point(304, 244)
		txtTokuK11.MaxLength = 50
		txtTokuK11.Name = "txtTokuK11"
		txtTokuK11.ReadOnly = True
		txtTokuK11.Size = New System.Drawing.Size(64, 19)
		txtTokuK11.TabIndex = 528
		txtTokuK11.TabStop = False
		txtTokuK11.Text = ""
		txtTokuK11.ZenkakuOnly = False
		'
		'txtDenKbn11
		'
		txtDenKbn11.AllowLower = False
		txtDenKbn11.AllowNumber = False
		txtDenKbn11.AllowUpper = False
		txtDenKbn11.AutoSize = False
		txtDenKbn11.HankakuOnly = False
		txtDenKbn11.HighlightText = True
		txtDenKbn11.Location = New System.Drawing.Point(240, 244)
		txtDenKbn11.MaxLength = 50
		txtDenKbn11.Name = "txtDenKbn11"
		txtDenKbn11.ReadOnly = True
		txtDenKbn11.Size = New System.Drawing.Size(64, 19)
		txtDenKbn11.TabIndex = 527
		txtDenKbn11.TabStop = False
		txtDenKbn11.Text = ""
		txtDenKbn11.ZenkakuOnly = False
		'
		'txtMse11
		'
		txtMse11.AllowLower = False
		txtMse11.AllowNumber = False
		txtMse11.AllowUpper = False
		txtMse11.AutoSize = False
		txtMse11.HankakuOnly = False
		txtMse11.HighlightText = True
		txtMse11.Location = New System.Drawing.Point(10, 244)
		txtMse11.MaxLength = 50
		txtMse11.Name = "txtMse11"
		txtMse11.ReadOnly = True
		txtMse11.Size = New System.Drawing.Size(126, 19)
		txtMse11.TabIndex = 525
		txtMse11.TabStop = False
		txtMse11.Text = ""
		txtMse11.ZenkakuOnly = False
		'
		'txtDenNO11
		'
		txtDenNO11.AllowLower = False
		txtDenNO11.AllowNumber = False
		txtDenNO11.AllowUpper = False
		txtDenNO11.AutoSize = False
		txtDenNO11.HankakuOnly = False
		txtDenNO11.HighlightText = True
		txtDenNO11.Location = New System.Drawing.Point(136, 244)
		txtDenNO11.MaxLength = 50
		txtDenNO11.Name = "txtDenNO11"
		txtDenNO11.ReadOnly = True
		txtDenNO11.Size = New System.Drawing.Size(104, 19)
		txtDenNO11.TabIndex = 526
		txtDenNO11.TabStop = False
		txtDenNO11.Text = ""
		txtDenNO11.ZenkakuOnly = False
		'
		'txtShrKbn10
		'
		txtShrKbn10.AllowLower = False
		txtShrKbn10.AllowNumber = False
		txtShrKbn10.AllowUpper = False
		txtShrKbn10.AutoSize = False
		txtShrKbn10.HankakuOnly = False
		txtShrKbn10.HighlightText = True
		txtShrKbn10.Location = New System.Drawing.Point(864, 224)
		txtShrKbn10.MaxLength = 50
		txtShrKbn10.Name = "txtShrKbn10"
		txtShrKbn10.ReadOnly = True
		txtShrKbn10.Size = New System.Drawing.Size(64, 19)
		txtShrKbn10.TabIndex = 524
		txtShrKbn10.TabStop = False
		txtShrKbn10.Text = ""
		txtShrKbn10.ZenkakuOnly = False
		'
		'txtShrH10
		'
		txtShrH10.AllowLower = False
		txtShrH10.AllowNumber = False
		txtShrH10.AllowUpper = False
		txtShrH10.AutoSize = False
		txtShrH10.HankakuOnly = False
		txtShrH10.HighlightText = True
		txtShrH10.Location = New System.Drawing.Point(800, 224)
		txtShrH10.MaxLength = 50
		txtShrH10.Name = "txtShrH10"
		txtShrH10.ReadOnly = True
		txtShrH10.Size = New System.Drawing.Size(64, 19)
		txtShrH10.TabIndex = 523
		txtShrH10.TabStop = False
		txtShrH10.Text = ""
		txtShrH10.ZenkakuOnly = False
		'
		'txtShrK10
		'
		txtShrK10.DecimalPlace = 0
		txtShrK10.FormatText = "##,###,###,##0"
		txtShrK10.HighlightText = True
		txtShrK10.Location = New System.Drawing.Point(704, 224)
		txtShrK10.MaxLength = 50
		txtShrK10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtShrK10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtShrK10.Name = "txtShrK10"
		txtShrK10.ReadOnly = True
		txtShrK10.Size = New System.Drawing.Size(96, 19)
		txtShrK10.TabIndex = 522
		txtShrK10.TabStop = False
		txtShrK10.Text = "0"
		txtShrK10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtShrK10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiKbn10
		'
		txtSeiKbn10.AllowLower = False
		txtSeiKbn10.AllowNumber = False
		txtSeiKbn10.AllowUpper = False
		txtSeiKbn10.AutoSize = False
		txtSeiKbn10.HankakuOnly = False
		txtSeiKbn10.HighlightText = True
		txtSeiKbn10.Location = New System.Drawing.Point(632, 224)
		txtSeiKbn10.MaxLength = 50
		txtSeiKbn10.Name = "txtSeiKbn10"
		txtSeiKbn10.ReadOnly = True
		txtSeiKbn10.Size = New System.Drawing.Size(72, 19)
		txtSeiKbn10.TabIndex = 521
		txtSeiKbn10.TabStop = False
		txtSeiKbn10.Text = ""
		txtSeiKbn10.ZenkakuOnly = False
		'
		'txtSeiT10
		'
		txtSeiT10.DecimalPlace = 0
		txtSeiT10.FormatText = "##,###,###,##0"
		txtSeiT10.HighlightText = True
		txtSeiT10.Location = New System.Drawing.Point(544, 224)
		txtSeiT10.MaxLength = 50
		txtSeiT10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiT10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiT10.Name = "txtSeiT10"
		txtSeiT10.ReadOnly = True
		txtSeiT10.Size = New System.Drawing.Size(88, 19)
		txtSeiT10.TabIndex = 520
		txtSeiT10.TabStop = False
		txtSeiT10.Text = "0"
		txtSeiT10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiT10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiK10
		'
		txtSeiK10.DecimalPlace = 0
		txtSeiK10.FormatText = "##,###,###,##0"
		txtSeiK10.HighlightText = True
		txtSeiK10.Location = New System.Drawing.Point(448, 224)
		txtSeiK10.MaxLength = 50
		txtSeiK10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiK10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiK10.Name = "txtSeiK10"
		txtSeiK10.ReadOnly = True
		txtSeiK10.Size = New System.Drawing.Size(96, 19)
		txtSeiK10.TabIndex = 519
		txtSeiK10.TabStop = False
		txtSeiK10.Text = "0"
		txtSeiK10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiK10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtKenDT10
		'
		txtKenDT10.AllowLower = False
		txtKenDT10.AllowNumber = False
		txtKenDT10.AllowUpper = False
		txtKenDT10.AutoSize = False
		txtKenDT10.HankakuOnly = False
		txtKenDT10.HighlightText = True
		txtKenDT10.Location = New System.Drawing.Point(368, 224)
		txtKenDT10.MaxLength = 50
		txtKenDT10.Name = "txtKenDT10"
		txtKenDT10.ReadOnly = True
		txtKenDT10.Size = New System.Drawing.Size(80, 19)
		txtKenDT10.TabIndex = 518
		txtKenDT10.TabStop = False
		txtKenDT10.Text = ""
		txtKenDT10.ZenkakuOnly = False
		'
		'txtTokuK10
		'
		txtTokuK10.AllowLower = False
		txtTokuK10.AllowNumber = False
		txtTokuK10.AllowUpper = False
		txtTokuK10.AutoSize = False
		txtTokuK10.HankakuOnly = False
		txtTokuK10.HighlightText = True
		txtTokuK10.Location = New System.Drawing.Point(304, 224)
		txtTokuK10.MaxLength = 50
		txtTokuK10.Name = "txtTokuK10"
		txtTokuK10.ReadOnly = True
		txtTokuK10.Size = New System.Drawing.Size(64, 19)
		txtTokuK10.TabIndex = 517
		txtTokuK10.TabStop = False
		txtTokuK10.Text = ""
		txtTokuK10.ZenkakuOnly = False
		'
		'txtDenKbn10
		'
		txtDenKbn10.AllowLower = False
		txtDenKbn10.AllowNumber = False
		txtDenKbn10.AllowUpper = False
		txtDenKbn10.AutoSize = False
		txtDenKbn10.HankakuOnly = False
		txtDenKbn10.HighlightText = True
		txtDenKbn10.Location = New System.Drawing.Point(240, 224)
		txtDenKbn10.MaxLength = 50
		txtDenKbn10.Name = "txtDenKbn10"
		txtDenKbn10.ReadOnly = True
		txtDenKbn10.Size = New System.Drawing.Size(64, 19)
		txtDenKbn10.TabIndex = 516
		txtDenKbn10.TabStop = False
		txtDenKbn10.Text = ""
		txtDenKbn10.ZenkakuOnly = False
		'
		'txtMse10
		'
		txtMse10.AllowLower = False
		txtMse10.AllowNumber = False
		txtMse10.AllowUpper = False
		txtMse10.AutoSize = False
		txtMse10.HankakuOnly = False
		txtMse10.HighlightText = True
		txtMse10.Location = New System.Drawing.Point(10, 224)
		txtMse10.MaxLength = 50
		txtMse10.Name = "txtMse10"
		txtMse10.ReadOnly = True
		txtMse10.Size = New System.Drawing.Size(126, 19)
		txtMse10.TabIndex = 514
		txtMse10.TabStop = False
		txtMse10.Text = ""
		txtMse10.ZenkakuOnly = False
		'
		'txtDenNO10
		'
		txtDenNO10.AllowLower = False
		txtDenNO10.AllowNumber = False
		txtDenNO10.AllowUpper = False
		txtDenNO10.AutoSize = False
		txtDenNO10.HankakuOnly = False
		txtDenNO10.HighlightText = True
		txtDenNO10.Location = New System.Drawing.Point(136, 224)
		txtDenNO10.MaxLength = 50
		txtDenNO10.Name = "txtDenNO10"
		txtDenNO10.ReadOnly = True
		txtDenNO10.Size = New System.Drawing.Size(104, 19)
		txtDenNO10.TabIndex = 515
		txtDenNO10.TabStop = False
		txtDenNO10.Text = ""
		txtDenNO10.ZenkakuOnly = False
		'
		'txtShrKbn9
		'
		txtShrKbn9.AllowLower = False
		txtShrKbn9.AllowNumber = False
		txtShrKbn9.AllowUpper = False
		txtShrKbn9.AutoSize = False
		txtShrKbn9.HankakuOnly = False
		txtShrKbn9.HighlightText = True
		txtShrKbn9.Location = New System.Drawing.Point(864, 204)
		txtShrKbn9.MaxLength = 50
		txtShrKbn9.Name = "txtShrKbn9"
		txtShrKbn9.ReadOnly = True
		txtShrKbn9.Size = New System.Drawing.Size(64, 19)
		txtShrKbn9.TabIndex = 513
		txtShrKbn9.TabStop = False
		txtShrKbn9.Text = ""
		txtShrKbn9.ZenkakuOnly = False
		'
		'txtShrH9
		'
		txtShrH9.AllowLower = False
		txtShrH9.AllowNumber = False
		txtShrH9.AllowUpper = False
		txtShrH9.AutoSize = False
		txtShrH9.HankakuOnly = False
		txtShrH9.HighlightText = True
		txtShrH9.Location = New System.Drawing.Point(800, 204)
		txtShrH9.MaxLength = 50
		txtShrH9.Name = "txtShrH9"
		txtShrH9.ReadOnly = True
		txtShrH9.Size = New System.Drawing.Size(64, 19)
		txtShrH9.TabIndex = 512
		txtShrH9.TabStop = False
		txtShrH9.Text = ""
		txtShrH9.ZenkakuOnly = False
		'
		'txtShrK9
		'
		txtShrK9.DecimalPlace = 0
		txtShrK9.FormatText = "##,###,###,##0"
		txtShrK9.HighlightText = True
		txtShrK9.Location = New System.Drawing.Point(704, 204)
		txtShrK9.MaxLength = 50
		txtShrK9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtShrK9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtShrK9.Name = "txtShrK9"
		txtShrK9.ReadOnly = True
		txtShrK9.Size = New System.Drawing.Size(96, 19)
		txtShrK9.TabIndex = 511
		txtShrK9.TabStop = False
		txtShrK9.Text = "0"
		txtShrK9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtShrK9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiKbn9
		'
		txtSeiKbn9.AllowLower = False
		txtSeiKbn9.AllowNumber = False
		txtSeiKbn9.AllowUpper = False
		txtSeiKbn9.AutoSize = False
		txtSeiKbn9.HankakuOnly = False
		txtSeiKbn9.HighlightText = True
		txtSeiKbn9.Location = New System.Drawing.Point(632, 204)
		txtSeiKbn9.MaxLength = 50
		txtSeiKbn9.Name = "txtSeiKbn9"
		txtSeiKbn9.ReadOnly = True
		txtSeiKbn9.Size = New System.Drawing.Size(72, 19)
		txtSeiKbn9.TabIndex = 510
		txtSeiKbn9.TabStop = False
		txtSeiKbn9.Text = ""
		txtSeiKbn9.ZenkakuOnly = False
		'
		'txtSeiT9
		'
		txtSeiT9.DecimalPlace = 0
		txtSeiT9.FormatText = "##,###,###,##0"
		txtSeiT9.HighlightText = True
		txtSeiT9.Location = New System.Drawing.Point(544, 204)
		txtSeiT9.MaxLength = 50
		txtSeiT9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiT9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiT9.Name = "txtSeiT9"
		txtSeiT9.ReadOnly = True
		txtSeiT9.Size = New System.Drawing.Size(88, 19)
		txtSeiT9.TabIndex = 509
		txtSeiT9.TabStop = False
		txtSeiT9.Text = "0"
		txtSeiT9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiT9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiK9
		'
		txtSeiK9.DecimalPlace = 0
		txtSeiK9.FormatText = "##,###,###,##0"
		txtSeiK9.HighlightText = True
		txtSeiK9.Location = New System.Drawing.Point(448, 204)
		txtSeiK9.MaxLength = 50
		txtSeiK9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiK9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiK9.Name = "txtSeiK9"
		txtSeiK9.ReadOnly = True
		txtSeiK9.Size = New System.Drawing.Size(96, 19)
		txtSeiK9.TabIndex = 508
		txtSeiK9.TabStop = False
		txtSeiK9.Text = "0"
		txtSeiK9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiK9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtKenDT9
		'
		txtKenDT9.AllowLower = False
		txtKenDT9.AllowNumber = False
		txtKenDT9.AllowUpper = False
		txtKenDT9.AutoSize = False
		txtKenDT9.HankakuOnly = False
		txtKenDT9.HighlightText = True
		txtKenDT9.Location = New System.Drawing.Point(368, 204)
		txtKenDT9.MaxLength = 50
		txtKenDT9.Name = "txtKenDT9"
		txtKenDT9.ReadOnly = True
		txtKenDT9.Size = New System.Drawing.Size(80, 19)
		txtKenDT9.TabIndex = 507
		txtKenDT9.TabStop = False
		txtKenDT9.Text = ""
		txtKenDT9.ZenkakuOnly = False
		'
		'txtTokuK9
		'
		txtTokuK9.AllowLower = False
		txtTokuK9.AllowNumber = False
		txtTokuK9.AllowUpper = False
		txtTokuK9.AutoSize = False
		txtTokuK9.HankakuOnly = False
		txtTokuK9.HighlightText = True
		txtTokuK9.Location = New System.Drawing.Point(304, 204)
		txtTokuK9.MaxLength = 50
		txtTokuK9.Name = "txtTokuK9"
		txtTokuK9.ReadOnly = True
		txtTokuK9.Size = New System.Drawing.Size(64, 19)
		txtTokuK9.TabIndex = 506
		txtTokuK9.TabStop = False
		txtTokuK9.Text = ""
		txtTokuK9.ZenkakuOnly = False
		'
		'txtDenKbn9
		'
		txtDenKbn9.AllowLower = False
		txtDenKbn9.AllowNumber = False
		txtDenKbn9.AllowUpper = False
		txtDenKbn9.AutoSize = False
		txtDenKbn9.HankakuOnly = False
		txtDenKbn9.HighlightText = True
		txtDenKbn9.Location = New System.Drawing.Point(240, 204)
		txtDenKbn9.MaxLength = 50
		txtDenKbn9.Name = "txtDenKbn9"
		txtDenKbn9.ReadOnly = True
		txtDenKbn9.Size = New System.Drawing.Size(64, 19)
		txtDenKbn9.TabIndex = 505
		txtDenKbn9.TabStop = False
		txtDenKbn9.Text = ""
		txtDenKbn9.ZenkakuOnly = False
		'
		'txtMse9
		'
		txtMse9.AllowLower = False
		txtMse9.AllowNumber = False
		txtMse9.AllowUpper = False
		txtMse9.AutoSize = False
		txtMse9.HankakuOnly = False
		txtMse9.HighlightText = True
		txtMse9.Location = New System.Drawing.Point(10, 204)
		txtMse9.MaxLength = 50
		txtMse9.Name = "txtMse9"
		txtMse9.ReadOnly = True
		txtMse9.Size = New System.Drawing.Size(126, 19)
		txtMse9.TabIndex = 503
		txtMse9.TabStop = False
		txtMse9.Text = ""
		txtMse9.ZenkakuOnly = False
		'
		'txtDenNO9
		'
		txtDenNO9.AllowLower = False
		txtDenNO9.AllowNumber = False
		txtDenNO9.AllowUpper = False
		txtDenNO9.AutoSize = False
		txtDenNO9.HankakuOnly = False
		txtDenNO9.HighlightText = True
		txtDenNO9.Location = New System.Drawing.Point(136, 204)
		txtDenNO9.MaxLength = 50
		txtDenNO9.Name = "txtDenNO9"
		txtDenNO9.ReadOnly = True
		txtDenNO9.Size = New System.Drawing.Size(104, 19)
		txtDenNO9.TabIndex = 504
		txtDenNO9.TabStop = False
		txtDenNO9.Text = ""
		txtDenNO9.ZenkakuOnly = False
		'
		'txtShrKbn8
		'
		txtShrKbn8.AllowLower = False
		txtShrKbn8.AllowNumber = False
		txtShrKbn8.AllowUpper = False
		txtShrKbn8.AutoSize = False
		txtShrKbn8.HankakuOnly = False
		txtShrKbn8.HighlightText = True
		txtShrKbn8.Location = New System.Drawing.Point(864, 184)
		txtShrKbn8.MaxLength = 50
		txtShrKbn8.Name = "txtShrKbn8"
		txtShrKbn8.ReadOnly = True
		txtShrKbn8.Size = New System.Drawing.Size(64, 19)
		txtShrKbn8.TabIndex = 502
		txtShrKbn8.TabStop = False
		txtShrKbn8.Text = ""
		txtShrKbn8.ZenkakuOnly = False
		'
		'txtShrH8
		'
		txtShrH8.AllowLower = False
		txtShrH8.AllowNumber = False
		txtShrH8.AllowUpper = False
		txtShrH8.AutoSize = False
		txtShrH8.HankakuOnly = False
		txtShrH8.HighlightText = True
		txtShrH8.Location = New System.Drawing.Point(800, 184)
		txtShrH8.MaxLength = 50
		txtShrH8.Name = "txtShrH8"
		txtShrH8.ReadOnly = True
		txtShrH8.Size = New System.Drawing.Size(64, 19)
		txtShrH8.TabIndex = 501
		txtShrH8.TabStop = False
		txtShrH8.Text = ""
		txtShrH8.ZenkakuOnly = False
		'
		'txtShrK8
		'
		txtShrK8.DecimalPlace = 0
		txtShrK8.FormatText = "##,###,###,##0"
		txtShrK8.HighlightText = True
		txtShrK8.Location = New System.Drawing.Point(704, 184)
		txtShrK8.MaxLength = 50
		txtShrK8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtShrK8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtShrK8.Name = "txtShrK8"
		txtShrK8.ReadOnly = True
		txtShrK8.Size = New System.Drawing.Size(96, 19)
		txtShrK8.TabIndex = 500
		txtShrK8.TabStop = False
		txtShrK8.Text = "0"
		txtShrK8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtShrK8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiKbn8
		'
		txtSeiKbn8.AllowLower = False
		txtSeiKbn8.AllowNumber = False
		txtSeiKbn8.AllowUpper = False
		txtSeiKbn8.AutoSize = False
		txtSeiKbn8.HankakuOnly = False
		txtSeiKbn8.HighlightText = True
		txtSeiKbn8.Location = New System.Drawing.Point(632, 184)
		txtSeiKbn8.MaxLength = 50
		txtSeiKbn8.Name = "txtSeiKbn8"
		txtSeiKbn8.ReadOnly = True
		txtSeiKbn8.Size = New System.Drawing.Size(72, 19)
		txtSeiKbn8.TabIndex = 499
		txtSeiKbn8.TabStop = False
		txtSeiKbn8.Text = ""
		txtSeiKbn8.ZenkakuOnly = False
		'
		'txtSeiT8
		'
		txtSeiT8.DecimalPlace = 0
		txtSeiT8.FormatText = "##,###,###,##0"
		txtSeiT8.HighlightText = True
		txtSeiT8.Location = New System.Drawing.Point(544, 184)
		txtSeiT8.MaxLength = 50
		txtSeiT8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiT8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiT8.Name = "txtSeiT8"
		txtSeiT8.ReadOnly = True
		txtSeiT8.Size = New System.Drawing.Size(88, 19)
		txtSeiT8.TabIndex = 498
		txtSeiT8.TabStop = False
		txtSeiT8.Text = "0"
		txtSeiT8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiT8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiK8
		'
		txtSeiK8.DecimalPlace = 0
		txtSeiK8.FormatText = "##,###,###,##0"
		txtSeiK8.HighlightText = True
		txtSeiK8.Location = New System.Drawing.Point(448, 184)
		txtSeiK8.MaxLength = 50
		txtSeiK8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiK8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiK8.Name = "txtSeiK8"
		txtSeiK8.ReadOnly = True
		txtSeiK8.Size = New System.Drawing.Size(96, 19)
		txtSeiK8.TabIndex = 497
		txtSeiK8.TabStop = False
		txtSeiK8.Text = "0"
		txtSeiK8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiK8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtKenDT8
		'
		txtKenDT8.AllowLower = False
		txtKenDT8.AllowNumber = False
		txtKenDT8.AllowUpper = False
		txtKenDT8.AutoSize = False
		txtKenDT8.HankakuOnly = False
		txtKenDT8.HighlightText = True
		txtKenDT8.Location = New System.Drawing.Point(368, 184)
		txtKenDT8.MaxLength = 50
		txtKenDT8.Name = "txtKenDT8"
		txtKenDT8.ReadOnly = True
		txtKenDT8.Size = New System.Drawing.Size(80, 19)
		txtKenDT8.TabIndex = 496
		txtKenDT8.TabStop = False
		txtKenDT8.Text = ""
		txtKenDT8.ZenkakuOnly = False
		'
		'txtTokuK8
		'
		txtTokuK8.AllowLower = False
		txtTokuK8.AllowNumber = False
		txtTokuK8.AllowUpper = False
		txtTokuK8.AutoSize = False
		txtTokuK8.HankakuOnly = False
		txtTokuK8.HighlightText = True
		txtTokuK8.Location = New System.Drawing.Point(304, 184)
		txtTokuK8.MaxLength = 50
		txtTokuK8.Name = "txtTokuK8"
		txtTokuK8.ReadOnly = True
		txtTokuK8.Size = New System.Drawing.Size(64, 19)
		txtTokuK8.TabIndex = 495
		txtTokuK8.TabStop = False
		txtTokuK8.Text = ""
		txtTokuK8.ZenkakuOnly = False
		'
		'txtDenKbn8
		'
		txtDenKbn8.AllowLower = False
		txtDenKbn8.AllowNumber = False
		txtDenKbn8.AllowUpper = False
		txtDenKbn8.AutoSize = False
		txtDenKbn8.HankakuOnly = False
		txtDenKbn8.HighlightText = True
		txtDenKbn8.Location = New System.Drawing.Point(240, 184)
		txtDenKbn8.MaxLength = 50
		txtDenKbn8.Name = "txtDenKbn8"
		txtDenKbn8.ReadOnly = True
		txtDenKbn8.Size = New System.Drawing.Size(64, 19)
		txtDenKbn8.TabIndex = 494
		txtDenKbn8.TabStop = False
		txtDenKbn8.Text = ""
		txtDenKbn8.ZenkakuOnly = False
		'
		'txtMse8
		'
		txtMse8.AllowLower = False
		txtMse8.AllowNumber = False
		txtMse8.AllowUpper = False
		txtMse8.AutoSize = False
		txtMse8.HankakuOnly = False
		txtMse8.HighlightText = True
		txtMse8.Location = New System.Drawing.Point(10, 184)
		txtMse8.MaxLength = 50
		txtMse8.Name = "txtMse8"
		txtMse8.ReadOnly = True
		txtMse8.Size = New System.Drawing.Size(126, 19)
		txtMse8.TabIndex = 492
		txtMse8.TabStop = False
		txtMse8.Text = ""
		txtMse8.ZenkakuOnly = False
		'
		'txtDenNO8
		'
		txtDenNO8.AllowLower = False
		txtDenNO8.AllowNumber = False
		txtDenNO8.AllowUpper = False
		txtDenNO8.AutoSize = False
		txtDenNO8.HankakuOnly = False
		txtDenNO8.HighlightText = True
		txtDenNO8.Location = New System.Drawing.Point(136, 184)
		txtDenNO8.MaxLength = 50
		txtDenNO8.Name = "txtDenNO8"
		txtDenNO8.ReadOnly = True
		txtDenNO8.Size = New System.Drawing.Size(104, 19)
		txtDenNO8.TabIndex = 493
		txtDenNO8.TabStop = False
		txtDenNO8.Text = ""
		txtDenNO8.ZenkakuOnly = False
		'
		'txtShrKbn7
		'
		txtShrKbn7.AllowLower = False
		txtShrKbn7.AllowNumber = False
		txtShrKbn7.AllowUpper = False
		txtShrKbn7.AutoSize = False
		txtShrKbn7.HankakuOnly = False
		txtShrKbn7.HighlightText = True
		txtShrKbn7.Location = New System.Drawing.Point(864, 164)
		txtShrKbn7.MaxLength = 50
		txtShrKbn7.Name = "txtShrKbn7"
		txtShrKbn7.ReadOnly = True
		txtShrKbn7.Size = New System.Drawing.Size(64, 19)
		txtShrKbn7.TabIndex = 491
		txtShrKbn7.TabStop = False
		txtShrKbn7.Text = ""
		txtShrKbn7.ZenkakuOnly = False
		'
		'txtShrH7
		'
		txtShrH7.AllowLower = False
		txtShrH7.AllowNumber = False
		txtShrH7.AllowUpper = False
		txtShrH7.AutoSize = False
		txtShrH7.HankakuOnly = False
		txtShrH7.HighlightText = True
		txtShrH7.Location = New System.Drawing.Point(800, 164)
		txtShrH7.MaxLength = 50
		txtShrH7.Name = "txtShrH7"
		txtShrH7.ReadOnly = True
		txtShrH7.Size = New System.Drawing.Size(64, 19)
		txtShrH7.TabIndex = 490
		txtShrH7.TabStop = False
		txtShrH7.Text = ""
		txtShrH7.ZenkakuOnly = False
		'
		'txtShrK7
		'
		txtShrK7.DecimalPlace = 0
		txtShrK7.FormatText = "##,###,###,##0"
		txtShrK7.HighlightText = True
		txtShrK7.Location = New System.Drawing.Point(704, 164)
		txtShrK7.MaxLength = 50
		txtShrK7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtShrK7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtShrK7.Name = "txtShrK7"
		txtShrK7.ReadOnly = True
		txtShrK7.Size = New System.Drawing.Size(96, 19)
		txtShrK7.TabIndex = 489
		txtShrK7.TabStop = False
		txtShrK7.Text = "0"
		txtShrK7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtShrK7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiKbn7
		'
		txtSeiKbn7.AllowLower = False
		txtSeiKbn7.AllowNumber = False
		txtSeiKbn7.AllowUpper = False
		txtSeiKbn7.AutoSize = False
		txtSeiKbn7.HankakuOnly = False
		txtSeiKbn7.HighlightText = True
		txtSeiKbn7.Location = New System.Drawing.Point(632, 164)
		txtSeiKbn7.MaxLength = 50
		txtSeiKbn7.Name = "txtSeiKbn7"
		txtSeiKbn7.ReadOnly = True
		txtSeiKbn7.Size = New System.Drawing.Size(72, 19)
		txtSeiKbn7.TabIndex = 488
		txtSeiKbn7.TabStop = False
		txtSeiKbn7.Text = ""
		txtSeiKbn7.ZenkakuOnly = False
		'
		'txtSeiT7
		'
		txtSeiT7.DecimalPlace = 0
		txtSeiT7.FormatText = "##,###,###,##0"
		txtSeiT7.HighlightText = True
		txtSeiT7.Location = New System.Drawing.Point(544, 164)
		txtSeiT7.MaxLength = 50
		txtSeiT7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiT7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiT7.Name = "txtSeiT7"
		txtSeiT7.ReadOnly = True
		txtSeiT7.Size = New System.Drawing.Size(88, 19)
		txtSeiT7.TabIndex = 487
		txtSeiT7.TabStop = False
		txtSeiT7.Text = "0"
		txtSeiT7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiT7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiK7
		'
		txtSeiK7.DecimalPlace = 0
		txtSeiK7.FormatText = "##,###,###,##0"
		txtSeiK7.HighlightText = True
		txtSeiK7.Location = New System.Drawing.Point(448, 164)
		txtSeiK7.MaxLength = 50
		txtSeiK7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiK7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiK7.Name = "txtSeiK7"
		txtSeiK7.ReadOnly = True
		txtSeiK7.Size = New System.Drawing.Size(96, 19)
		txtSeiK7.TabIndex = 486
		txtSeiK7.TabStop = False
		txtSeiK7.Text = "0"
		txtSeiK7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiK7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtKenDT7
		'
		txtKenDT7.AllowLower = False
		txtKenDT7.AllowNumber = False
		txtKenDT7.AllowUpper = False
		txtKenDT7.AutoSize = False
		txtKenDT7.HankakuOnly = False
		txtKenDT7.HighlightText = True
		txtKenDT7.Location = New System.Drawing.Point(368, 164)
		txtKenDT7.MaxLength = 50
		txtKenDT7.Name = "txtKenDT7"
		txtKenDT7.ReadOnly = True
		txtKenDT7.Size = New System.Drawing.Size(80, 19)
		txtKenDT7.TabIndex = 485
		txtKenDT7.TabStop = False
		txtKenDT7.Text = ""
		txtKenDT7.ZenkakuOnly = False
		'
		'txtTokuK7
		'
		txtTokuK7.AllowLower = False
		txtTokuK7.AllowNumber = False
		txtTokuK7.AllowUpper = False
		txtTokuK7.AutoSize = False
		txtTokuK7.HankakuOnly = False
		txtTokuK7.HighlightText = True
		txtTokuK7.Location = New System.Drawing.Point(304, 164)
		txtTokuK7.MaxLength = 50
		txtTokuK7.Name = "txtTokuK7"
		txtTokuK7.ReadOnly = True
		txtTokuK7.Size = New System.Drawing.Size(64, 19)
		txtTokuK7.TabIndex = 484
		txtTokuK7.TabStop = False
		txtTokuK7.Text = ""
		txtTokuK7.ZenkakuOnly = False
		'
		'txtDenKbn7
		'
		txtDenKbn7.AllowLower = False
		txtDenKbn7.AllowNumber = False
		txtDenKbn7.AllowUpper = False
		txtDenKbn7.AutoSize = False
		txtDenKbn7.HankakuOnly = False
		txtDenKbn7.HighlightText = True
		txtDenKbn7.Location = New System.Drawing.Point(240, 164)
		txtDenKbn7.MaxLength = 50
		txtDenKbn7.Name = "txtDenKbn7"
		txtDenKbn7.ReadOnly = True
		txtDenKbn7.Size = New System.Drawing.Size(64, 19)
		txtDenKbn7.TabIndex = 483
		txtDenKbn7.TabStop = False
		txtDenKbn7.Text = ""
		txtDenKbn7.ZenkakuOnly = False
		'
		'txtMse7
		'
		txtMse7.AllowLower = False
		txtMse7.AllowNumber = False
		txtMse7.AllowUpper = False
		txtMse7.AutoSize = False
		txtMse7.HankakuOnly = False
		txtMse7.HighlightText = True
		txtMse7.Location = New System.Drawing.Point(10, 164)
		txtMse7.MaxLength = 50
		txtMse7.Name = "txtMse7"
		txtMse7.ReadOnly = True
		txtMse7.Size = New System.Drawing.Size(126, 19)
		txtMse7.TabIndex = 481
		txtMse7.TabStop = False
		txtMse7.Text = ""
		txtMse7.ZenkakuOnly = False
		'
		'txtDenNO7
		'
		txtDenNO7.AllowLower = False
		txtDenNO7.AllowNumber = False
		txtDenNO7.AllowUpper = False
		txtDenNO7.AutoSize = False
		txtDenNO7.HankakuOnly = False
		txtDenNO7.HighlightText = True
		txtDenNO7.Location = New System.Drawing.Point(136, 164)
		txtDenNO7.MaxLength = 50
		txtDenNO7.Name = "txtDenNO7"
		txtDenNO7.ReadOnly = True
		txtDenNO7.Size = New System.Drawing.Size(104, 19)
		txtDenNO7.TabIndex = 482
		txtDenNO7.TabStop = False
		txtDenNO7.Text = ""
		txtDenNO7.ZenkakuOnly = False
		'
		'txtShrKbn6
		'
		txtShrKbn6.AllowLower = False
		txtShrKbn6.AllowNumber = False
		txtShrKbn6.AllowUpper = False
		txtShrKbn6.AutoSize = False
		txtShrKbn6.HankakuOnly = False
		txtShrKbn6.HighlightText = True
		txtShrKbn6.Location = New System.Drawing.Point(864, 144)
		txtShrKbn6.MaxLength = 50
		txtShrKbn6.Name = "txtShrKbn6"
		txtShrKbn6.ReadOnly = True
		txtShrKbn6.Size = New System.Drawing.Size(64, 19)
		txtShrKbn6.TabIndex = 480
		txtShrKbn6.TabStop = False
		txtShrKbn6.Text = ""
		txtShrKbn6.ZenkakuOnly = False
		'
		'txtShrH6
		'
		txtShrH6.AllowLower = False
		txtShrH6.AllowNumber = False
		txtShrH6.AllowUpper = False
		txtShrH6.AutoSize = False
		txtShrH6.HankakuOnly = False
		txtShrH6.HighlightText = True
		txtShrH6.Location = New System.Drawing.Point(800, 144)
		txtShrH6.MaxLength = 50
		txtShrH6.Name = "txtShrH6"
		txtShrH6.ReadOnly = True
		txtShrH6.Size = New System.Drawing.Size(64, 19)
		txtShrH6.TabIndex = 479
		txtShrH6.TabStop = False
		txtShrH6.Text = ""
		txtShrH6.ZenkakuOnly = False
		'
		'txtShrK6
		'
		txtShrK6.DecimalPlace = 0
		txtShrK6.FormatText = "##,###,###,##0"
		txtShrK6.HighlightText = True
		txtShrK6.Location = New System.Drawing.Point(704, 144)
		txtShrK6.MaxLength = 50
		txtShrK6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtShrK6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtShrK6.Name = "txtShrK6"
		txtShrK6.ReadOnly = True
		txtShrK6.Size = New System.Drawing.Size(96, 19)
		txtShrK6.TabIndex = 478
		txtShrK6.TabStop = False
		txtShrK6.Text = "0"
		txtShrK6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtShrK6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiKbn6
		'
		txtSeiKbn6.AllowLower = False
		txtSeiKbn6.AllowNumber = False
		txtSeiKbn6.AllowUpper = False
		txtSeiKbn6.AutoSize = False
		txtSeiKbn6.HankakuOnly = False
		txtSeiKbn6.HighlightText = True
		txtSeiKbn6.Location = New System.Drawing.Point(632, 144)
		txtSeiKbn6.MaxLength = 50
		txtSeiKbn6.Name = "txtSeiKbn6"
		txtSeiKbn6.ReadOnly = True
		txtSeiKbn6.Size = New System.Drawing.Size(72, 19)
		txtSeiKbn6.TabIndex = 477
		txtSeiKbn6.TabStop = False
		txtSeiKbn6.Text = ""
		txtSeiKbn6.ZenkakuOnly = False
		'
		'txtSeiT6
		'
		txtSeiT6.DecimalPlace = 0
		txtSeiT6.FormatText = "##,###,###,##0"
		txtSeiT6.HighlightText = True
		txtSeiT6.Location = New System.Drawing.Point(544, 144)
		txtSeiT6.MaxLength = 50
		txtSeiT6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiT6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiT6.Name = "txtSeiT6"
		txtSeiT6.ReadOnly = True
		txtSeiT6.Size = New System.Drawing.Size(88, 19)
		txtSeiT6.TabIndex = 476
		txtSeiT6.TabStop = False
		txtSeiT6.Text = "0"
		txtSeiT6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiT6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiK6
		'
		txtSeiK6.DecimalPlace = 0
		txtSeiK6.FormatText = "##,###,###,##0"
		txtSeiK6.HighlightText = True
		txtSeiK6.Location = New System.Drawing.Point(448, 144)
		txtSeiK6.MaxLength = 50
		txtSeiK6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiK6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiK6.Name = "txtSeiK6"
		txtSeiK6.ReadOnly = True
		txtSeiK6.Size = New System.Drawing.Size(96, 19)
		txtSeiK6.TabIndex = 475
		txtSeiK6.TabStop = False
		txtSeiK6.Text = "0"
		txtSeiK6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiK6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtKenDT6
		'
		txtKenDT6.AllowLower = False
		txtKenDT6.AllowNumber = False
		txtKenDT6.AllowUpper = False
		txtKenDT6.AutoSize = False
		txtKenDT6.HankakuOnly = False
		txtKenDT6.HighlightText = True
		txtKenDT6.Location = New System.Drawing.Point(368, 144)
		txtKenDT6.MaxLength = 50
		txtKenDT6.Name = "txtKenDT6"
		txtKenDT6.ReadOnly = True
		txtKenDT6.Size = New System.Drawing.Size(80, 19)
		txtKenDT6.TabIndex = 474
		txtKenDT6.TabStop = False
		txtKenDT6.Text = ""
		txtKenDT6.ZenkakuOnly = False
		'
		'txtTokuK6
		'
		txtTokuK6.AllowLower = False
		txtTokuK6.AllowNumber = False
		txtTokuK6.AllowUpper = False
		txtTokuK6.AutoSize = False
		txtTokuK6.HankakuOnly = False
		txtTokuK6.HighlightText = True
		txtTokuK6.Location = New System.Drawing.Point(304, 144)
		txtTokuK6.MaxLength = 50
		txtTokuK6.Name = "txtTokuK6"
		txtTokuK6.ReadOnly = True
		txtTokuK6.Size = New System.Drawing.Size(64, 19)
		txtTokuK6.TabIndex = 473
		txtTokuK6.TabStop = False
		txtTokuK6.Text = ""
		txtTokuK6.ZenkakuOnly = False
		'
		'txtDenKbn6
		'
		txtDenKbn6.AllowLower = False
		txtDenKbn6.AllowNumber = False
		txtDenKbn6.AllowUpper = False
		txtDenKbn6.AutoSize = False
		txtDenKbn6.HankakuOnly = False
		txtDenKbn6.HighlightText = True
		txtDenKbn6.Location = New System.Drawing.Point(240, 144)
		txtDenKbn6.MaxLength = 50
		txtDenKbn6.Name = "txtDenKbn6"
		txtDenKbn6.ReadOnly = True
		txtDenKbn6.Size = New System.Drawing.Size(64, 19)
		txtDenKbn6.TabIndex = 472
		txtDenKbn6.TabStop = False
		txtDenKbn6.Text = ""
		txtDenKbn6.ZenkakuOnly = False
		'
		'txtMse6
		'
		txtMse6.AllowLower = False
		txtMse6.AllowNumber = False
		txtMse6.AllowUpper = False
		txtMse6.AutoSize = False
		txtMse6.HankakuOnly = False
		txtMse6.HighlightText = True
		txtMse6.Location = New System.Drawing.Point(10, 144)
		txtMse6.MaxLength = 50
		txtMse6.Name = "txtMse6"
		txtMse6.ReadOnly = True
		txtMse6.Size = New System.Drawing.Size(126, 19)
		txtMse6.TabIndex = 470
		txtMse6.TabStop = False
		txtMse6.Text = ""
		txtMse6.ZenkakuOnly = False
		'
		'txtDenNO6
		'
		txtDenNO6.AllowLower = False
		txtDenNO6.AllowNumber = False
		txtDenNO6.AllowUpper = False
		txtDenNO6.AutoSize = False
		txtDenNO6.HankakuOnly = False
		txtDenNO6.HighlightText = True
		txtDenNO6.Location = New System.Drawing.Point(136, 144)
		txtDenNO6.MaxLength = 50
		txtDenNO6.Name = "txtDenNO6"
		txtDenNO6.ReadOnly = True
		txtDenNO6.Size = New System.Drawing.Size(104, 19)
		txtDenNO6.TabIndex = 471
		txtDenNO6.TabStop = False
		txtDenNO6.Text = ""
		txtDenNO6.ZenkakuOnly = False
		'
		'txtShrKbn5
		'
		txtShrKbn5.AllowLower = False
		txtShrKbn5.AllowNumber = False
		txtShrKbn5.AllowUpper = False
		txtShrKbn5.AutoSize = False
		txtShrKbn5.HankakuOnly = False
		txtShrKbn5.HighlightText = True
		txtShrKbn5.Location = New System.Drawing.Point(864, 124)
		txtShrKbn5.MaxLength = 50
		txtShrKbn5.Name = "txtShrKbn5"
		txtShrKbn5.ReadOnly = True
		txtShrKbn5.Size = New System.Drawing.Size(64, 19)
		txtShrKbn5.TabIndex = 469
		txtShrKbn5.TabStop = False
		txtShrKbn5.Text = ""
		txtShrKbn5.ZenkakuOnly = False
		'
		'txtShrH5
		'
		txtShrH5.AllowLower = False
		txtShrH5.AllowNumber = False
		txtShrH5.AllowUpper = False
		txtShrH5.AutoSize = False
		txtShrH5.HankakuOnly = False
		txtShrH5.HighlightText = True
		txtShrH5.Location = New System.Drawing.Point(800, 124)
		txtShrH5.MaxLength = 50
		txtShrH5.Name = "txtShrH5"
		txtShrH5.ReadOnly = True
		txtShrH5.Size = New System.Drawing.Size(64, 19)
		txtShrH5.TabIndex = 468
		txtShrH5.TabStop = False
		txtShrH5.Text = ""
		txtShrH5.ZenkakuOnly = False
		'
		'txtShrK5
		'
		txtShrK5.DecimalPlace = 0
		txtShrK5.FormatText = "##,###,###,##0"
		txtShrK5.HighlightText = True
		txtShrK5.Location = New System.Drawing.Point(704, 124)
		txtShrK5.MaxLength = 50
		txtShrK5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtShrK5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtShrK5.Name = "txtShrK5"
		txtShrK5.ReadOnly = True
		txtShrK5.Size = New System.Drawing.Size(96, 19)
		txtShrK5.TabIndex = 467
		txtShrK5.TabStop = False
		txtShrK5.Text = "0"
		txtShrK5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtShrK5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiKbn5
		'
		txtSeiKbn5.AllowLower = False
		txtSeiKbn5.AllowNumber = False
		txtSeiKbn5.AllowUpper = False
		txtSeiKbn5.AutoSize = False
		txtSeiKbn5.HankakuOnly = False
		txtSeiKbn5.HighlightText = True
		txtSeiKbn5.Location = New System.Drawing.Point(632, 124)
		txtSeiKbn5.MaxLength = 50
		txtSeiKbn5.Name = "txtSeiKbn5"
		txtSeiKbn5.ReadOnly = True
		txtSeiKbn5.Size = New System.Drawing.Size(72, 19)
		txtSeiKbn5.TabIndex = 466
		txtSeiKbn5.TabStop = False
		txtSeiKbn5.Text = ""
		txtSeiKbn5.ZenkakuOnly = False
		'
		'txtSeiT5
		'
		txtSeiT5.DecimalPlace = 0
		txtSeiT5.FormatText = "##,###,###,##0"
		txtSeiT5.HighlightText = True
		txtSeiT5.Location = New System.Drawing.Point(544, 124)
		txtSeiT5.MaxLength = 50
		txtSeiT5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiT5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiT5.Name = "txtSeiT5"
		txtSeiT5.ReadOnly = True
		txtSeiT5.Size = New System.Drawing.Size(88, 19)
		txtSeiT5.TabIndex = 465
		txtSeiT5.TabStop = False
		txtSeiT5.Text = "0"
		txtSeiT5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiT5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiK5
		'
		txtSeiK5.DecimalPlace = 0
		txtSeiK5.FormatText = "##,###,###,##0"
		txtSeiK5.HighlightText = True
		txtSeiK5.Location = New System.Drawing.Point(448, 124)
		txtSeiK5.MaxLength = 50
		txtSeiK5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiK5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiK5.Name = "txtSeiK5"
		txtSeiK5.ReadOnly = True
		txtSeiK5.Size = New System.Drawing.Size(96, 19)
		txtSeiK5.TabIndex = 464
		txtSeiK5.TabStop = False
		txtSeiK5.Text = "0"
		txtSeiK5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiK5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtKenDT5
		'
		txtKenDT5.AllowLower = False
		txtKenDT5.AllowNumber = False
		txtKenDT5.AllowUpper = False
		txtKenDT5.AutoSize = False
		txtKenDT5.HankakuOnly = False
		txtKenDT5.HighlightText = True
		txtKenDT5.Location = New System.Drawing.Point(368, 124)
		txtKenDT5.MaxLength = 50
		txtKenDT5.Name = "txtKenDT5"
		txtKenDT5.ReadOnly = True
		txtKenDT5.Size = New System.Drawing.Size(80, 19)
		txtKenDT5.TabIndex = 463
		txtKenDT5.TabStop = False
		txtKenDT5.Text = ""
		txtKenDT5.ZenkakuOnly = False
		'
		'txtTokuK5
		'
		txtTokuK5.AllowLower = False
		txtTokuK5.AllowNumber = False
		txtTokuK5.AllowUpper = False
		txtTokuK5.AutoSize = False
		txtTokuK5.HankakuOnly = False
		txtTokuK5.HighlightText = True
		txtTokuK5.Location = New System.Drawing.Point(304, 124)
		txtTokuK5.MaxLength = 50
		txtTokuK5.Name = "txtTokuK5"
		txtTokuK5.ReadOnly = True
		txtTokuK5.Size = New System.Drawing.Size(64, 19)
		txtTokuK5.TabIndex = 462
		txtTokuK5.TabStop = False
		txtTokuK5.Text = ""
		txtTokuK5.ZenkakuOnly = False
		'
		'txtDenKbn5
		'
		txtDenKbn5.AllowLower = False
		txtDenKbn5.AllowNumber = False
		txtDenKbn5.AllowUpper = False
		txtDenKbn5.AutoSize = False
		txtDenKbn5.HankakuOnly = False
		txtDenKbn5.HighlightText = True
		txtDenKbn5.Location = New System.Drawing.Point(240, 124)
		txtDenKbn5.MaxLength = 50
		txtDenKbn5.Name = "txtDenKbn5"
		txtDenKbn5.ReadOnly = True
		txtDenKbn5.Size = New System.Drawing.Size(64, 19)
		txtDenKbn5.TabIndex = 461
		txtDenKbn5.TabStop = False
		txtDenKbn5.Text = ""
		txtDenKbn5.ZenkakuOnly = False
		'
		'txtMse5
		'
		txtMse5.AllowLower = False
		txtMse5.AllowNumber = False
		txtMse5.AllowUpper = False
		txtMse5.AutoSize = False
		txtMse5.HankakuOnly = False
		txtMse5.HighlightText = True
		txtMse5.Location = New System.Drawing.Point(10, 124)
		txtMse5.MaxLength = 50
		txtMse5.Name = "txtMse5"
		txtMse5.ReadOnly = True
		txtMse5.Size = New System.Drawing.Size(126, 19)
		txtMse5.TabIndex = 459
		txtMse5.TabStop = False
		txtMse5.Text = ""
		txtMse5.ZenkakuOnly = False
		'
		'txtDenNO5
		'
		txtDenNO5.AllowLower = False
		txtDenNO5.AllowNumber = False
		txtDenNO5.AllowUpper = False
		txtDenNO5.AutoSize = False
		txtDenNO5.HankakuOnly = False
		txtDenNO5.HighlightText = True
		txtDenNO5.Location = New System.Drawing.Point(136, 124)
		txtDenNO5.MaxLength = 50
		txtDenNO5.Name = "txtDenNO5"
		txtDenNO5.ReadOnly = True
		txtDenNO5.Size = New System.Drawing.Size(104, 19)
		txtDenNO5.TabIndex = 460
		txtDenNO5.TabStop = False
		txtDenNO5.Text = ""
		txtDenNO5.ZenkakuOnly = False
		'
		'txtShrKbn4
		'
		txtShrKbn4.AllowLower = False
		txtShrKbn4.AllowNumber = False
		txtShrKbn4.AllowUpper = False
		txtShrKbn4.AutoSize = False
		txtShrKbn4.HankakuOnly = False
		txtShrKbn4.HighlightText = True
		txtShrKbn4.Location = New System.Drawing.Point(864, 104)
		txtShrKbn4.MaxLength = 50
		txtShrKbn4.Name = "txtShrKbn4"
		txtShrKbn4.ReadOnly = True
		txtShrKbn4.Size = New System.Drawing.Size(64, 19)
		txtShrKbn4.TabIndex = 458
		txtShrKbn4.TabStop = False
		txtShrKbn4.Text = ""
		txtShrKbn4.ZenkakuOnly = False
		'
		'txtShrH4
		'
		txtShrH4.AllowLower = False
		txtShrH4.AllowNumber = False
		txtShrH4.AllowUpper = False
		txtShrH4.AutoSize = False
		txtShrH4.HankakuOnly = False
		txtShrH4.HighlightText = True
		txtShrH4.Location = New System.Drawing.Point(800, 104)
		txtShrH4.MaxLength = 50
		txtShrH4.Name = "txtShrH4"
		txtShrH4.ReadOnly = True
		txtShrH4.Size = New System.Drawing.Size(64, 19)
		txtShrH4.TabIndex = 457
		txtShrH4.TabStop = False
		txtShrH4.Text = ""
		txtShrH4.ZenkakuOnly = False
		'
		'txtShrK4
		'
		txtShrK4.DecimalPlace = 0
		txtShrK4.FormatText = "##,###,###,##0"
		txtShrK4.HighlightText = True
		txtShrK4.Location = New System.Drawing.Point(704, 104)
		txtShrK4.MaxLength = 50
		txtShrK4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtShrK4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtShrK4.Name = "txtShrK4"
		txtShrK4.ReadOnly = True
		txtShrK4.Size = New System.Drawing.Size(96, 19)
		txtShrK4.TabIndex = 456
		txtShrK4.TabStop = False
		txtShrK4.Text = "0"
		txtShrK4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtShrK4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiKbn4
		'
		txtSeiKbn4.AllowLower = False
		txtSeiKbn4.AllowNumber = False
		txtSeiKbn4.AllowUpper = False
		txtSeiKbn4.AutoSize = False
		txtSeiKbn4.HankakuOnly = False
		txtSeiKbn4.HighlightText = True
		txtSeiKbn4.Location = New System.Drawing.Point(632, 104)
		txtSeiKbn4.MaxLength = 50
		txtSeiKbn4.Name = "txtSeiKbn4"
		txtSeiKbn4.ReadOnly = True
		txtSeiKbn4.Size = New System.Drawing.Size(72, 19)
		txtSeiKbn4.TabIndex = 455
		txtSeiKbn4.TabStop = False
		txtSeiKbn4.Text = ""
		txtSeiKbn4.ZenkakuOnly = False
		'
		'txtSeiT4
		'
		txtSeiT4.DecimalPlace = 0
		txtSeiT4.FormatText = "##,###,###,##0"
		txtSeiT4.HighlightText = True
		txtSeiT4.Location = New System.Drawing.Point(544, 104)
		txtSeiT4.MaxLength = 50
		txtSeiT4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiT4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiT4.Name = "txtSeiT4"
		txtSeiT4.ReadOnly = True
		txtSeiT4.Size = New System.Drawing.Size(88, 19)
		txtSeiT4.TabIndex = 454
		txtSeiT4.TabStop = False
		txtSeiT4.Text = "0"
		txtSeiT4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiT4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiK4
		'
		txtSeiK4.DecimalPlace = 0
		txtSeiK4.FormatText = "##,###,###,##0"
		txtSeiK4.HighlightText = True
		txtSeiK4.Location = New System.Drawing.Point(448, 104)
		txtSeiK4.MaxLength = 50
		txtSeiK4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiK4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiK4.Name = "txtSeiK4"
		txtSeiK4.ReadOnly = True
		txtSeiK4.Size = New System.Drawing.Size(96, 19)
		txtSeiK4.TabIndex = 453
		txtSeiK4.TabStop = False
		txtSeiK4.Text = "0"
		txtSeiK4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiK4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtKenDT4
		'
		txtKenDT4.AllowLower = False
		txtKenDT4.AllowNumber = False
		txtKenDT4.AllowUpper = False
		txtKenDT4.AutoSize = False
		txtKenDT4.HankakuOnly = False
		txtKenDT4.HighlightText = True
		txtKenDT4.Location = New System.Drawing.Point(368, 104)
		txtKenDT4.MaxLength = 50
		txtKenDT4.Name = "txtKenDT4"
		txtKenDT4.ReadOnly = True
		txtKenDT4.Size = New System.Drawing.Size(80, 19)
		txtKenDT4.TabIndex = 452
		txtKenDT4.TabStop = False
		txtKenDT4.Text = ""
		txtKenDT4.ZenkakuOnly = False
		'
		'txtTokuK4
		'
		txtTokuK4.AllowLower = False
		txtTokuK4.AllowNumber = False
		txtTokuK4.AllowUpper = False
		txtTokuK4.AutoSize = False
		txtTokuK4.HankakuOnly = False
		txtTokuK4.HighlightText = True
		txtTokuK4.Location = New System.Drawing.Point(304, 104)
		txtTokuK4.MaxLength = 50
		txtTokuK4.Name = "txtTokuK4"
		txtTokuK4.ReadOnly = True
		txtTokuK4.Size = New System.Drawing.Size(64, 19)
		txtTokuK4.TabIndex = 451
		txtTokuK4.TabStop = False
		txtTokuK4.Text = ""
		txtTokuK4.ZenkakuOnly = False
		'
		'txtDenKbn4
		'
		txtDenKbn4.AllowLower = False
		txtDenKbn4.AllowNumber = False
		txtDenKbn4.AllowUpper = False
		txtDenKbn4.AutoSize = False
		txtDenKbn4.HankakuOnly = False
		txtDenKbn4.HighlightText = True
		txtDenKbn4.Location = New System.Drawing.Point(240, 104)
		txtDenKbn4.MaxLength = 50
		txtDenKbn4.Name = "txtDenKbn4"
		txtDenKbn4.ReadOnly = True
		txtDenKbn4.Size = New System.Drawing.Size(64, 19)
		txtDenKbn4.TabIndex = 450
		txtDenKbn4.TabStop = False
		txtDenKbn4.Text = ""
		txtDenKbn4.ZenkakuOnly = False
		'
		'txtMse4
		'
		txtMse4.AllowLower = False
		txtMse4.AllowNumber = False
		txtMse4.AllowUpper = False
		txtMse4.AutoSize = False
		txtMse4.HankakuOnly = False
		txtMse4.HighlightText = True
		txtMse4.Location = New System.Drawing.Point(10, 104)
		txtMse4.MaxLength = 50
		txtMse4.Name = "txtMse4"
		txtMse4.ReadOnly = True
		txtMse4.Size = New System.Drawing.Size(126, 19)
		txtMse4.TabIndex = 448
		txtMse4.TabStop = False
		txtMse4.Text = ""
		txtMse4.ZenkakuOnly = False
		'
		'txtDenNO4
		'
		txtDenNO4.AllowLower = False
		txtDenNO4.AllowNumber = False
		txtDenNO4.AllowUpper = False
		txtDenNO4.AutoSize = False
		txtDenNO4.HankakuOnly = False
		txtDenNO4.HighlightText = True
		txtDenNO4.Location = New System.Drawing.Point(136, 104)
		txtDenNO4.MaxLength = 50
		txtDenNO4.Name = "txtDenNO4"
		txtDenNO4.ReadOnly = True
		txtDenNO4.Size = New System.Drawing.Size(104, 19)
		txtDenNO4.TabIndex = 449
		txtDenNO4.TabStop = False
		txtDenNO4.Text = ""
		txtDenNO4.ZenkakuOnly = False
		'
		'txtShrKbn3
		'
		txtShrKbn3.AllowLower = False
		txtShrKbn3.AllowNumber = False
		txtShrKbn3.AllowUpper = False
		txtShrKbn3.AutoSize = False
		txtShrKbn3.HankakuOnly = False
		txtShrKbn3.HighlightText = True
		txtShrKbn3.Location = New System.Drawing.Point(864, 84)
		txtShrKbn3.MaxLength = 50
		txtShrKbn3.Name = "txtShrKbn3"
		txtShrKbn3.ReadOnly = True
		txtShrKbn3.Size = New System.Drawing.Size(64, 19)
		txtShrKbn3.TabIndex = 447
		txtShrKbn3.TabStop = False
		txtShrKbn3.Text = ""
		txtShrKbn3.ZenkakuOnly = False
		'
		'txtShrH3
		'
		txtShrH3.AllowLower = False
		txtShrH3.AllowNumber = False
		txtShrH3.AllowUpper = False
		txtShrH3.AutoSize = False
		txtShrH3.HankakuOnly = False
		txtShrH3.HighlightText = True
		txtShrH3.Location = New System.Drawing.Point(800, 84)
		txtShrH3.MaxLength = 50
		txtShrH3.Name = "txtShrH3"
		txtShrH3.ReadOnly = True
		txtShrH3.Size = New System.Drawing.Size(64, 19)
		txtShrH3.TabIndex = 446
		txtShrH3.TabStop = False
		txtShrH3.Text = ""
		txtShrH3.ZenkakuOnly = False
		'
		'txtShrK3
		'
		txtShrK3.DecimalPlace = 0
		txtShrK3.FormatText = "##,###,###,##0"
		txtShrK3.HighlightText = True
		txtShrK3.Location = New System.Drawing.Point(704, 84)
		txtShrK3.MaxLength = 50
		txtShrK3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtShrK3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtShrK3.Name = "txtShrK3"
		txtShrK3.ReadOnly = True
		txtShrK3.Size = New System.Drawing.Size(96, 19)
		txtShrK3.TabIndex = 445
		txtShrK3.TabStop = False
		txtShrK3.Text = "0"
		txtShrK3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtShrK3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiKbn3
		'
		txtSeiKbn3.AllowLower = False
		txtSeiKbn3.AllowNumber = False
		txtSeiKbn3.AllowUpper = False
		txtSeiKbn3.AutoSize = False
		txtSeiKbn3.HankakuOnly = False
		txtSeiKbn3.HighlightText = True
		txtSeiKbn3.Location = New System.Drawing.Point(632, 84)
		txtSeiKbn3.MaxLength = 50
		txtSeiKbn3.Name = "txtSeiKbn3"
		txtSeiKbn3.ReadOnly = True
		txtSeiKbn3.Size = New System.Drawing.Size(72, 19)
		txtSeiKbn3.TabIndex = 444
		txtSeiKbn3.TabStop = False
		txtSeiKbn3.Text = ""
		txtSeiKbn3.ZenkakuOnly = False
		'
		'txtSeiT3
		'
		txtSeiT3.DecimalPlace = 0
		txtSeiT3.FormatText = "##,###,###,##0"
		txtSeiT3.HighlightText = True
		txtSeiT3.Location = New System.Drawing.Point(544, 84)
		txtSeiT3.MaxLength = 50
		txtSeiT3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiT3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiT3.Name = "txtSeiT3"
		txtSeiT3.ReadOnly = True
		txtSeiT3.Size = New System.Drawing.Size(88, 19)
		txtSeiT3.TabIndex = 443
		txtSeiT3.TabStop = False
		txtSeiT3.Text = "0"
		txtSeiT3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiT3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiK3
		'
		txtSeiK3.DecimalPlace = 0
		txtSeiK3.FormatText = "##,###,###,##0"
		txtSeiK3.HighlightText = True
		txtSeiK3.Location = New System.Drawing.Point(448, 84)
		txtSeiK3.MaxLength = 50
		txtSeiK3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiK3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiK3.Name = "txtSeiK3"
		txtSeiK3.ReadOnly = True
		txtSeiK3.Size = New System.Drawing.Size(96, 19)
		txtSeiK3.TabIndex = 442
		txtSeiK3.TabStop = False
		txtSeiK3.Text = "0"
		txtSeiK3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiK3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtKenDT3
		'
		txtKenDT3.AllowLower = False
		txtKenDT3.AllowNumber = False
		txtKenDT3.AllowUpper = False
		txtKenDT3.AutoSize = False
		txtKenDT3.HankakuOnly = False
		txtKenDT3.HighlightText = True
		txtKenDT3.Location = New System.Drawing.Point(368, 84)
		txtKenDT3.MaxLength = 50
		txtKenDT3.Name = "txtKenDT3"
		txtKenDT3.ReadOnly = True
		txtKenDT3.Size = New System.Drawing.Size(80, 19)
		txtKenDT3.TabIndex = 441
		txtKenDT3.TabStop = False
		txtKenDT3.Text = ""
		txtKenDT3.ZenkakuOnly = False
		'
		'txtTokuK3
		'
		txtTokuK3.AllowLower = False
		txtTokuK3.AllowNumber = False
		txtTokuK3.AllowUpper = False
		txtTokuK3.AutoSize = False
		txtTokuK3.HankakuOnly = False
		txtTokuK3.HighlightText = True
		txtTokuK3.Location = New System.Drawing.Point(304, 84)
		txtTokuK3.MaxLength = 50
		txtTokuK3.Name = "txtTokuK3"
		txtTokuK3.ReadOnly = True
		txtTokuK3.Size = New System.Drawing.Size(64, 19)
		txtTokuK3.TabIndex = 440
		txtTokuK3.TabStop = False
		txtTokuK3.Text = ""
		txtTokuK3.ZenkakuOnly = False
		'
		'txtDenKbn3
		'
		txtDenKbn3.AllowLower = False
		txtDenKbn3.AllowNumber = False
		txtDenKbn3.AllowUpper = False
		txtDenKbn3.AutoSize = False
		txtDenKbn3.HankakuOnly = False
		txtDenKbn3.HighlightText = True
		txtDenKbn3.Location = New System.Drawing.Point(240, 84)
		txtDenKbn3.MaxLength = 50
		txtDenKbn3.Name = "txtDenKbn3"
		txtDenKbn3.ReadOnly = True
		txtDenKbn3.Size = New System.Drawing.Size(64, 19)
		txtDenKbn3.TabIndex = 439
		txtDenKbn3.TabStop = False
		txtDenKbn3.Text = ""
		txtDenKbn3.ZenkakuOnly = False
		'
		'txtMse3
		'
		txtMse3.AllowLower = False
		txtMse3.AllowNumber = False
		txtMse3.AllowUpper = False
		txtMse3.AutoSize = False
		txtMse3.HankakuOnly = False
		txtMse3.HighlightText = True
		txtMse3.Location = New System.Drawing.Point(10, 84)
		txtMse3.MaxLength = 50
		txtMse3.Name = "txtMse3"
		txtMse3.ReadOnly = True
		txtMse3.Size = New System.Drawing.Size(126, 19)
		txtMse3.TabIndex = 437
		txtMse3.TabStop = False
		txtMse3.Text = ""
		txtMse3.ZenkakuOnly = False
		'
		'txtDenNO3
		'
		txtDenNO3.AllowLower = False
		txtDenNO3.AllowNumber = False
		txtDenNO3.AllowUpper = False
		txtDenNO3.AutoSize = False
		txtDenNO3.HankakuOnly = False
		txtDenNO3.HighlightText = True
		txtDenNO3.Location = New System.Drawing.Point(136, 84)
		txtDenNO3.MaxLength = 50
		txtDenNO3.Name = "txtDenNO3"
		txtDenNO3.ReadOnly = True
		txtDenNO3.Size = New System.Drawing.Size(104, 19)
		txtDenNO3.TabIndex = 438
		txtDenNO3.TabStop = False
		txtDenNO3.Text = ""
		txtDenNO3.ZenkakuOnly = False
		'
		'txtShrKbn2
		'
		txtShrKbn2.AllowLower = False
		txtShrKbn2.AllowNumber = False
		txtShrKbn2.AllowUpper = False
		txtShrKbn2.AutoSize = False
		txtShrKbn2.HankakuOnly = False
		txtShrKbn2.HighlightText = True
		txtShrKbn2.Location = New System.Drawing.Point(864, 64)
		txtShrKbn2.MaxLength = 50
		txtShrKbn2.Name = "txtShrKbn2"
		txtShrKbn2.ReadOnly = True
		txtShrKbn2.Size = New System.Drawing.Size(64, 19)
		txtShrKbn2.TabIndex = 436
		txtShrKbn2.TabStop = False
		txtShrKbn2.Text = ""
		txtShrKbn2.ZenkakuOnly = False
		'
		'txtShrH2
		'
		txtShrH2.AllowLower = False
		txtShrH2.AllowNumber = False
		txtShrH2.AllowUpper = False
		txtShrH2.AutoSize = False
		txtShrH2.HankakuOnly = False
		txtShrH2.HighlightText = True
		txtShrH2.Location = New System.Drawing.Point(800, 64)
		txtShrH2.MaxLength = 50
		txtShrH2.Name = "txtShrH2"
		txtShrH2.ReadOnly = True
		txtShrH2.Size = New System.Drawing.Size(64, 19)
		txtShrH2.TabIndex = 435
		txtShrH2.TabStop = False
		txtShrH2.Text = ""
		txtShrH2.ZenkakuOnly = False
		'
		'txtShrK2
		'
		txtShrK2.DecimalPlace = 0
		txtShrK2.FormatText = "##,###,###,##0"
		txtShrK2.HighlightText = True
		txtShrK2.Location = New System.Drawing.Point(704, 64)
		txtShrK2.MaxLength = 50
		txtShrK2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtShrK2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtShrK2.Name = "txtShrK2"
		txtShrK2.ReadOnly = True
		txtShrK2.Size = New System.Drawing.Size(96, 19)
		txtShrK2.TabIndex = 434
		txtShrK2.TabStop = False
		txtShrK2.Text = "0"
		txtShrK2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtShrK2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiKbn2
		'
		txtSeiKbn2.AllowLower = False
		txtSeiKbn2.AllowNumber = False
		txtSeiKbn2.AllowUpper = False
		txtSeiKbn2.AutoSize = False
		txtSeiKbn2.HankakuOnly = False
		txtSeiKbn2.HighlightText = True
		txtSeiKbn2.Location = New System.Drawing.Point(632, 64)
		txtSeiKbn2.MaxLength = 50
		txtSeiKbn2.Name = "txtSeiKbn2"
		txtSeiKbn2.ReadOnly = True
		txtSeiKbn2.Size = New System.Drawing.Size(72, 19)
		txtSeiKbn2.TabIndex = 433
		txtSeiKbn2.TabStop = False
		txtSeiKbn2.Text = ""
		txtSeiKbn2.ZenkakuOnly = False
		'
		'txtSeiT2
		'
		txtSeiT2.DecimalPlace = 0
		txtSeiT2.FormatText = "##,###,###,##0"
		txtSeiT2.HighlightText = True
		txtSeiT2.Location = New System.Drawing.Point(544, 64)
		txtSeiT2.MaxLength = 50
		txtSeiT2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiT2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiT2.Name = "txtSeiT2"
		txtSeiT2.ReadOnly = True
		txtSeiT2.Size = New System.Drawing.Size(88, 19)
		txtSeiT2.TabIndex = 432
		txtSeiT2.TabStop = False
		txtSeiT2.Text = "0"
		txtSeiT2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiT2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiK2
		'
		txtSeiK2.DecimalPlace = 0
		txtSeiK2.FormatText = "##,###,###,##0"
		txtSeiK2.HighlightText = True
		txtSeiK2.Location = New System.Drawing.Point(448, 64)
		txtSeiK2.MaxLength = 50
		txtSeiK2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiK2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiK2.Name = "txtSeiK2"
		txtSeiK2.ReadOnly = True
		txtSeiK2.Size = New System.Drawing.Size(96, 19)
		txtSeiK2.TabIndex = 431
		txtSeiK2.TabStop = False
		txtSeiK2.Text = "0"
		txtSeiK2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiK2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtKenDT2
		'
		txtKenDT2.AllowLower = False
		txtKenDT2.AllowNumber = False
		txtKenDT2.AllowUpper = False
		txtKenDT2.AutoSize = False
		txtKenDT2.HankakuOnly = False
		txtKenDT2.HighlightText = True
		txtKenDT2.Location = New System.Drawing.Point(368, 64)
		txtKenDT2.MaxLength = 50
		txtKenDT2.Name = "txtKenDT2"
		txtKenDT2.ReadOnly = True
		txtKenDT2.Size = New System.Drawing.Size(80, 19)
		txtKenDT2.TabIndex = 430
		txtKenDT2.TabStop = False
		txtKenDT2.Text = ""
		txtKenDT2.ZenkakuOnly = False
		'
		'txtTokuK2
		'
		txtTokuK2.AllowLower = False
		txtTokuK2.AllowNumber = False
		txtTokuK2.AllowUpper = False
		txtTokuK2.AutoSize = False
		txtTokuK2.HankakuOnly = False
		txtTokuK2.HighlightText = True
		txtTokuK2.Location = New System.Drawing.Point(304, 64)
		txtTokuK2.MaxLength = 50
		txtTokuK2.Name = "txtTokuK2"
		txtTokuK2.ReadOnly = True
		txtTokuK2.Size = New System.Drawing.Size(64, 19)
		txtTokuK2.TabIndex = 429
		txtTokuK2.TabStop = False
		txtTokuK2.Text = ""
		txtTokuK2.ZenkakuOnly = False
		'
		'txtDenKbn2
		'
		txtDenKbn2.AllowLower = False
		txtDenKbn2.AllowNumber = False
		txtDenKbn2.AllowUpper = False
		txtDenKbn2.AutoSize = False
		txtDenKbn2.HankakuOnly = False
		txtDenKbn2.HighlightText = True
		txtDenKbn2.Location = New System.Drawing.Point(240, 64)
		txtDenKbn2.MaxLength = 50
		txtDenKbn2.Name = "txtDenKbn2"
		txtDenKbn2.ReadOnly = True
		txtDenKbn2.Size = New System.Drawing.Size(64, 19)
		txtDenKbn2.TabIndex = 428
		txtDenKbn2.TabStop = False
		txtDenKbn2.Text = ""
		txtDenKbn2.ZenkakuOnly = False
		'
		'txtMse2
		'
		txtMse2.AllowLower = False
		txtMse2.AllowNumber = False
		txtMse2.AllowUpper = False
		txtMse2.AutoSize = False
		txtMse2.HankakuOnly = False
		txtMse2.HighlightText = True
		txtMse2.Location = New System.Drawing.Point(10, 64)
		txtMse2.MaxLength = 50
		txtMse2.Name = "txtMse2"
		txtMse2.ReadOnly = True
		txtMse2.Size = New System.Drawing.Size(126, 19)
		txtMse2.TabIndex = 426
		txtMse2.TabStop = False
		txtMse2.Text = ""
		txtMse2.ZenkakuOnly = False
		'
		'txtDenNO2
		'
		txtDenNO2.AllowLower = False
		txtDenNO2.AllowNumber = False
		txtDenNO2.AllowUpper = False
		txtDenNO2.AutoSize = False
		txtDenNO2.HankakuOnly = False
		txtDenNO2.HighlightText = True
		txtDenNO2.Location = New System.Drawing.Point(136, 64)
		txtDenNO2.MaxLength = 50
		txtDenNO2.Name = "txtDenNO2"
		txtDenNO2.ReadOnly = True
		txtDenNO2.Size = New System.Drawing.Size(104, 19)
		txtDenNO2.TabIndex = 427
		txtDenNO2.TabStop = False
		txtDenNO2.Text = ""
		txtDenNO2.ZenkakuOnly = False
		'
		'txtShrKbn1
		'
		txtShrKbn1.AllowLower = False
		txtShrKbn1.AllowNumber = False
		txtShrKbn1.AllowUpper = False
		txtShrKbn1.AutoSize = False
		txtShrKbn1.HankakuOnly = False
		txtShrKbn1.HighlightText = True
		txtShrKbn1.Location = New System.Drawing.Point(864, 44)
		txtShrKbn1.MaxLength = 50
		txtShrKbn1.Name = "txtShrKbn1"
		txtShrKbn1.ReadOnly = True
		txtShrKbn1.Size = New System.Drawing.Size(64, 19)
		txtShrKbn1.TabIndex = 425
		txtShrKbn1.TabStop = False
		txtShrKbn1.Text = ""
		txtShrKbn1.ZenkakuOnly = False
		'
		'txtShrH1
		'
		txtShrH1.AllowLower = False
		txtShrH1.AllowNumber = False
		txtShrH1.AllowUpper = False
		txtShrH1.AutoSize = False
		txtShrH1.HankakuOnly = False
		txtShrH1.HighlightText = True
		txtShrH1.Location = New System.Drawing.Point(800, 44)
		txtShrH1.MaxLength = 50
		txtShrH1.Name = "txtShrH1"
		txtShrH1.ReadOnly = True
		txtShrH1.Size = New System.Drawing.Size(64, 19)
		txtShrH1.TabIndex = 424
		txtShrH1.TabStop = False
		txtShrH1.Text = ""
		txtShrH1.ZenkakuOnly = False
		'
		'txtShrK1
		'
		txtShrK1.DecimalPlace = 0
		txtShrK1.FormatText = "##,###,###,##0"
		txtShrK1.HighlightText = True
		txtShrK1.Location = New System.Drawing.Point(704, 44)
		txtShrK1.MaxLength = 50
		txtShrK1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtShrK1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtShrK1.Name = "txtShrK1"
		txtShrK1.ReadOnly = True
		txtShrK1.Size = New System.Drawing.Size(96, 19)
		txtShrK1.TabIndex = 423
		txtShrK1.TabStop = False
		txtShrK1.Text = "0"
		txtShrK1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtShrK1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiKbn1
		'
		txtSeiKbn1.AllowLower = False
		txtSeiKbn1.AllowNumber = False
		txtSeiKbn1.AllowUpper = False
		txtSeiKbn1.AutoSize = False
		txtSeiKbn1.HankakuOnly = False
		txtSeiKbn1.HighlightText = True
		txtSeiKbn1.Location = New System.Drawing.Point(632, 44)
		txtSeiKbn1.MaxLength = 50
		txtSeiKbn1.Name = "txtSeiKbn1"
		txtSeiKbn1.ReadOnly = True
		txtSeiKbn1.Size = New System.Drawing.Size(72, 19)
		txtSeiKbn1.TabIndex = 422
		txtSeiKbn1.TabStop = False
		txtSeiKbn1.Text = ""
		txtSeiKbn1.ZenkakuOnly = False
		'
		'txtSeiT1
		'
		txtSeiT1.DecimalPlace = 0
		txtSeiT1.FormatText = "##,###,###,##0"
		txtSeiT1.HighlightText = True
		txtSeiT1.Location = New System.Drawing.Point(544, 44)
		txtSeiT1.MaxLength = 50
		txtSeiT1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiT1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiT1.Name = "txtSeiT1"
		txtSeiT1.ReadOnly = True
		txtSeiT1.Size = New System.Drawing.Size(88, 19)
		txtSeiT1.TabIndex = 421
		txtSeiT1.TabStop = False
		txtSeiT1.Text = "0"
		txtSeiT1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiT1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtSeiK1
		'
		txtSeiK1.DecimalPlace = 0
		txtSeiK1.FormatText = "##,###,###,##0"
		txtSeiK1.HighlightText = True
		txtSeiK1.Location = New System.Drawing.Point(448, 44)
		txtSeiK1.MaxLength = 50
		txtSeiK1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		txtSeiK1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		txtSeiK1.Name = "txtSeiK1"
		txtSeiK1.ReadOnly = True
		txtSeiK1.Size = New System.Drawing.Size(96, 19)
		txtSeiK1.TabIndex = 420
		txtSeiK1.TabStop = False
		txtSeiK1.Text = "0"
		txtSeiK1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		txtSeiK1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		'
		'txtKenDT1
		'
		txtKenDT1.AllowLower = False
		txtKenDT1.AllowNumber = False
		txtKenDT1.AllowUpper = False
		txtKenDT1.AutoSize = False
		txtKenDT1.HankakuOnly = False
		txtKenDT1.HighlightText = True
		txtKenDT1.Location = New System.Drawing.Point(368, 44)
		txtKenDT1.MaxLength = 50
		txtKenDT1.Name = "txtKenDT1"
		txtKenDT1.ReadOnly = True
		txtKenDT1.Size = New System.Drawing.Size(80, 19)
		txtKenDT1.TabIndex = 373
		txtKenDT1.TabStop = False
		txtKenDT1.Text = ""
		txtKenDT1.ZenkakuOnly = False
		'
		'txtTokuK1
		'
		txtTokuK1.AllowLower = False
		txtTokuK1.AllowNumber = False
		txtTokuK1.AllowUpper = False
		txtTokuK1.AutoSize = False
		txtTokuK1.HankakuOnly = False
		txtTokuK1.HighlightText = True
		txtTokuK1.Location = New System.Drawing.Point(304, 44)
		txtTokuK1.MaxLength = 50
		txtTokuK1.Name = "txtTokuK1"
		txtTokuK1.ReadOnly = True
		txtTokuK1.Size = New System.Drawing.Size(64, 19)
		txtTokuK1.TabIndex = 372
		txtTokuK1.TabStop = False
		txtTokuK1.Text = ""
		txtTokuK1.ZenkakuOnly = False
		'
		'txtDenKbn1
		'
		txtDenKbn1.AllowLower = False
		txtDenKbn1.AllowNumber = False
		txtDenKbn1.AllowUpper = False
		txtDenKbn1.AutoSize = False
		txtDenKbn1.HankakuOnly = False
		txtDenKbn1.HighlightText = True
		txtDenKbn1.Location = New System.Drawing.Point(240, 44)
		txtDenKbn1.MaxLength = 50
		txtDenKbn1.Name = "txtDenKbn1"
		txtDenKbn1.ReadOnly = True
		txtDenKbn1.Size = New System.Drawing.Size(64, 19)
		txtDenKbn1.TabIndex = 371
		txtDenKbn1.TabStop = False
		txtDenKbn1.Text = ""
		txtDenKbn1.ZenkakuOnly = False
		'
		'lblSeiKbn
		'
		lblSeiKbn.BackColor = System.Drawing.Color.PowderBlue
		lblSeiKbn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		lblSeiKbn.Location = New System.Drawing.Point(632, 25)
		lblSeiKbn.Name = "lblSeiKbn"
		lblSeiKbn.Size = New System.Drawing.Size(72, 19)
		lblSeiKbn.TabIndex = 370
		lblSeiKbn.Text = "請求区分"
		lblSeiKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'txtMse1
		'
		txtMse1.AllowLower = False
		txtMse1.AllowNumber = False
		txtMse1.AllowUpper = False
		txtMse1.AutoSize = False
		txtMse1.HankakuOnly = False
		txtMse1.HighlightText = True
		txtMse1.Location = New System.Drawing.Point(10, 44)
		txtMse1.MaxLength = 50
		txtMse1.Name = "txtMse1"
		txtMse1.ReadOnly = True
		txtMse1.Size = New System.Drawing.Size(126, 19)
		txtMse1.TabIndex = 2
		txtMse1.TabStop = False
		txtMse1.Text = ""
		txtMse1.ZenkakuOnly = False
		'
		'lblShrKbn
		'
		lblShrKbn.BackColor = System.Drawing.Color.PowderBlue
		lblShrKbn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		lblShrKbn.Location = New System.Drawing.Point(864, 25)
		lblShrKbn.Name = "lblShrKbn"
		lblShrKbn.Size = New System.Drawing.Size(64, 19)
		lblShrKbn.TabIndex = 361
		lblShrKbn.Text = "支払区分"
		lblShrKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblShrKin
		'
		lblShrKin.BackColor = System.Drawing.Color.PowderBlue
		lblShrKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		lblShrKin.Location = New System.Drawing.Point(704, 25)
		lblShrKin.Name = "lblShrKin"
		lblShrKin.Size = New System.Drawing.Size(96, 19)
		lblShrKin.TabIndex = 360
		lblShrKin.Text = "支払金額"
		lblShrKin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'ctlVScrollBar
		'
		ctlVScrollBar.LargeChange = 6
		ctlVScrollBar.Location = New System.Drawing.Point(928, 24)
		ctlVScrollBar.Maximum = 6
		ctlVScrollBar.Minimum = 1
		ctlVScrollBar.Name = "ctlVScrollBar"
		ctlVScrollBar.Size = New System.Drawing.Size(16, 296)
		ctlVScrollBar.TabIndex = 358
		ctlVScrollBar.Value = 1
		'
		'lblTokuKbn
		'
		lblTokuKbn.BackColor = System.Drawing.Color.PowderBlue
		lblTokuKbn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		lblTokuKbn.Location = New System.Drawing.Point(304, 25)
		lblTokuKbn.Name = "lblTokuKbn"
		lblTokuKbn.Size = New System.Drawing.Size(64, 19)
		lblTokuKbn.TabIndex = 10
		lblTokuKbn.Text = "特売区分"
		lblTokuKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblSeiTax
		'
		lblSeiTax.BackColor = System.Drawing.Color.PowderBlue
		lblSeiTax.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		lblSeiTax.Location = New System.Drawing.Point(544, 25)
		lblSeiTax.Name = "lblSeiTax"
		lblSeiTax.Size = New System.Drawing.Size(88, 19)
		lblSeiTax.TabIndex = 16
		lblSeiTax.Text = "請求消費税"
		lblSeiTax.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblKenDT
		'
		lblKenDT.BackColor = System.Drawing.Color.PowderBlue
		lblKenDT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		lblKenDT.Location = New System.Drawing.Point(368, 25)
		lblKenDT.Name = "lblKenDT"
		lblKenDT.Size = New System.Drawing.Size(80, 19)
		lblKenDT.TabIndex = 12
		lblKenDT.Text = "検収日"
		lblKenDT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblSeiKin
		'
		lblSeiKin.BackColor = System.Drawing.Color.PowderBlue
		lblSeiKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		lblSeiKin.Location = New System.Drawing.Point(448, 25)
		lblSeiKin.Name = "lblSeiKin"
		lblSeiKin.Size = New System.Drawing.Size(96, 19)
		lblSeiKin.TabIndex = 14
		lblSeiKin.Text = "請求金額"
		lblSeiKin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'txtDenNO1
		'
		txtDenNO1.AllowLower = False
		txtDenNO1.AllowNumber = False
		txtDenNO1.AllowUpper = False
		txtDenNO1.AutoSize = False
		txtDenNO1.HankakuOnly = False
		txtDenNO1.HighlightText = True
		txtDenNO1.Location = New System.Drawing.Point(136, 44)
		txtDenNO1.MaxLength = 50
		txtDenNO1.Name = "txtDenNO1"
		txtDenNO1.ReadOnly = True
		txtDenNO1.Size = New System.Drawing.Size(104, 19)
		txtDenNO1.TabIndex = 5
		txtDenNO1.TabStop = False
		txtDenNO1.Text = ""
		txtDenNO1.ZenkakuOnly = False
		'
		'lblDenKbn
		'
		lblDenKbn.BackColor = System.Drawing.Color.PowderBlue
		lblDenKbn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		lblDenKbn.Location = New System.Drawing.Point(240, 25)
		lblDenKbn.Name = "lblDenKbn"
		lblDenKbn.Size = New System.Drawing.Size(64, 19)
		lblDenKbn.TabIndex = 6
		lblDenKbn.Text = "伝票区分"
		lblDenKbn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblDenNo
		'
		lblDenNo.BackColor = System.Drawing.Color.PowderBlue
		lblDenNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		lblDenNo.Location = New System.Drawing.Point(136, 25)
		lblDenNo.Name = "lblDenNo"
		lblDenNo.Size = New System.Drawing.Size(104, 19)
		lblDenNo.TabIndex = 5
		lblDenNo.Text = "仕入伝票番号"
		lblDenNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblShrHou
		'
		lblShrHou.BackColor = System.Drawing.Color.PowderBlue
		lblShrHou.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		lblShrHou.Location = New System.Drawing.Point(800, 25)
		lblShrHou.Name = "lblShrHou"
		lblShrHou.Size = New System.Drawing.Size(64, 19)
		lblShrHou.TabIndex = 1
		lblShrHou.Text = "支払方法"
		lblShrHou.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblMse
		'
		lblMse.BackColor = System.Drawing.Color.PowderBlue
		lblMse.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		lblMse.Location = New System.Drawing.Point(10, 25)
		lblMse.Name = "lblMse"
		lblMse.Size = New System.Drawing.Size(126, 19)
		lblMse.TabIndex = 0
		lblMse.Text = "店舗"
		lblMse.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'ctlImageList
		'
		ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
		ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
		ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
		ctlImageList.TransparentColor = System.Drawing.Color.Green
		'
		'ctlToolBar
		'
		ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
		ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {BtnReset, tbbCommit})
		ctlToolBar.ButtonSize = New System.Drawing.Size(32, 32)
		ctlToolBar.Divider = False
		ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
		ctlToolBar.DropDownArrows = True
		ctlToolBar.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		ctlToolBar.ImageList = ctlImageList
		ctlToolBar.Location = New System.Drawing.Point(8, 0)
		ctlToolBar.Name = "ctlToolBar"
		ctlToolBar.ShowToolTips = True
		ctlToolBar.Size = New System.Drawing.Size(104, 52)
		ctlToolBar.TabIndex = 10
		'
		'BtnReset
		'
		BtnReset.ImageIndex = 1
		BtnReset.Text = "戻る"
		'
		'tbbCommit
		'
		tbbCommit.ImageIndex = 2
		tbbCommit.Text = "一覧"
		tbbCommit.ToolTipText = "指定した条件で一覧を表示します"
		'
		'ctlToolBar_Exit
		'
		ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
		ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {tbbExit})
		ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(32, 32)
		ctlToolBar_Exit.Divider = False
		ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
		ctlToolBar_Exit.DropDownArrows = True
		ctlToolBar_Exit.ImageList = ctlImageList
		ctlToolBar_Exit.Location = New System.Drawing.Point(940, 0)
		ctlToolBar_Exit.Name = "ctlToolBar_Exit"
		ctlToolBar_Exit.ShowToolTips = True
		ctlToolBar_Exit.Size = New System.Drawing.Size(45, 52)
		ctlToolBar_Exit.TabIndex = 11
		'
		'tbbExit
		'
		tbbExit.ImageIndex = 0
		tbbExit.Text = "閉じる"
		tbbExit.ToolTipText = "画面を終了します"
		'
		'ClsITOPF121
		'
		AutoScaleBaseSize = New System.Drawing.Size(5, 12)
		BackColor = System.Drawing.SystemColors.ActiveBorder
		Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Bitmap)
		ClientSize = New System.Drawing.Size(992, 648)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {ctlToolBar_Exit, ctlPanel, ctlToolBar})
		FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		MaximizeBox = False
		MinimizeBox = False
		Me.Name = "ClsITOPF121"
		ShowInTaskbar = False
		StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Text = "ClsITOPF121"
		ctlPanel.ResumeLayout(False)
		GrpTL.ResumeLayout(False)
		grpCriteria.ResumeLayout(False)
		grpDetail.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
End Class
