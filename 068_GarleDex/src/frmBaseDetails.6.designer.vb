Partial Public Class frmBaseDetails
  Inherits System.Windows.Forms.Form

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponentPart4()
		Me.cboDetailF1.HighlightText = True
		Me.cboDetailF1.Location = New System.Drawing.Point(360, 82)
		Me.cboDetailF1.MaxLength = 20
		Me.cboDetailF1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailF1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailF1.MustBe = False
		Me.cboDetailF1.Name = "cboDetailF1"
		Me.cboDetailF1.ObjectJpName = ""
		Me.cboDetailF1.PressSearchMode = 0
		Me.cboDetailF1.Size = New System.Drawing.Size(70, 20)
		Me.cboDetailF1.SplitChr = ":"
		Me.cboDetailF1.SplitMode = 0
		Me.cboDetailF1.TabIndex = 112
		Me.cboDetailF1.Tag = "cboDetailF"
		Me.cboDetailF1.Text = "0"
		Me.cboDetailF1.TextMode = 0
		Me.cboDetailF1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailF1.Visible = False
		Me.cboDetailF1.ZenkakuOnly = False
		'
		'cboDetailH1
		'
		Me.cboDetailH1.AllowLower = False
		Me.cboDetailH1.AllowNumber = False
		Me.cboDetailH1.AllowUpper = False
		Me.cboDetailH1.DecimalPlace = 0
		Me.cboDetailH1.FormatText = "###,###,###.##"
		Me.cboDetailH1.Fraction_Mode = False
		Me.cboDetailH1.FractionType = 1
		Me.cboDetailH1.HankakuOnly = False
		Me.cboDetailH1.HighlightText = True
		Me.cboDetailH1.Location = New System.Drawing.Point(430, 82)
		Me.cboDetailH1.MaxLength = 20
		Me.cboDetailH1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailH1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailH1.MustBe = False
		Me.cboDetailH1.Name = "cboDetailH1"
		Me.cboDetailH1.ObjectJpName = ""
		Me.cboDetailH1.PressSearchMode = 0
		Me.cboDetailH1.Size = New System.Drawing.Size(70, 20)
		Me.cboDetailH1.SplitChr = ":"
		Me.cboDetailH1.SplitMode = 0
		Me.cboDetailH1.TabIndex = 116
		Me.cboDetailH1.Tag = "cboDetailH"
		Me.cboDetailH1.Text = "0"
		Me.cboDetailH1.TextMode = 0
		Me.cboDetailH1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailH1.Visible = False
		Me.cboDetailH1.ZenkakuOnly = False
		'
		'cboDetailQ1
		'
		Me.cboDetailQ1.AllowLower = False
		Me.cboDetailQ1.AllowNumber = False
		Me.cboDetailQ1.AllowUpper = False
		Me.cboDetailQ1.DecimalPlace = 0
		Me.cboDetailQ1.FormatText = "###,###,###.##"
		Me.cboDetailQ1.Fraction_Mode = False
		Me.cboDetailQ1.FractionType = 1
		Me.cboDetailQ1.HankakuOnly = False
		Me.cboDetailQ1.HighlightText = True
		Me.cboDetailQ1.Location = New System.Drawing.Point(790, 62)
		Me.cboDetailQ1.MaxLength = 20
		Me.cboDetailQ1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailQ1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailQ1.MustBe = False
		Me.cboDetailQ1.Name = "cboDetailQ1"
		Me.cboDetailQ1.ObjectJpName = ""
		Me.cboDetailQ1.PressSearchMode = 0
		Me.cboDetailQ1.Size = New System.Drawing.Size(80, 20)
		Me.cboDetailQ1.SplitChr = ":"
		Me.cboDetailQ1.SplitMode = 0
		Me.cboDetailQ1.TabIndex = 134
		Me.cboDetailQ1.Tag = "cboDetailQ"
		Me.cboDetailQ1.Text = "0"
		Me.cboDetailQ1.TextMode = 0
		Me.cboDetailQ1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailQ1.Visible = False
		Me.cboDetailQ1.ZenkakuOnly = False
		'
		'cboDetailR1
		'
		Me.cboDetailR1.AllowLower = False
		Me.cboDetailR1.AllowNumber = False
		Me.cboDetailR1.AllowUpper = False
		Me.cboDetailR1.DecimalPlace = 0
		Me.cboDetailR1.FormatText = "###,###,###.##"
		Me.cboDetailR1.Fraction_Mode = False
		Me.cboDetailR1.FractionType = 1
		Me.cboDetailR1.HankakuOnly = False
		Me.cboDetailR1.HighlightText = True
		Me.cboDetailR1.Location = New System.Drawing.Point(790, 82)
		Me.cboDetailR1.MaxLength = 20
		Me.cboDetailR1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailR1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailR1.MustBe = False
		Me.cboDetailR1.Name = "cboDetailR1"
		Me.cboDetailR1.ObjectJpName = ""
		Me.cboDetailR1.PressSearchMode = 0
		Me.cboDetailR1.Size = New System.Drawing.Size(80, 20)
		Me.cboDetailR1.SplitChr = ":"
		Me.cboDetailR1.SplitMode = 0
		Me.cboDetailR1.TabIndex = 136
		Me.cboDetailR1.Tag = "cboDetailR"
		Me.cboDetailR1.Text = "0"
		Me.cboDetailR1.TextMode = 0
		Me.cboDetailR1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailR1.Visible = False
		Me.cboDetailR1.ZenkakuOnly = False
		'
		'cboDetailS1
		'
		Me.cboDetailS1.AllowLower = False
		Me.cboDetailS1.AllowNumber = False
		Me.cboDetailS1.AllowUpper = False
		Me.cboDetailS1.DecimalPlace = 0
		Me.cboDetailS1.FormatText = "###,###,###.##"
		Me.cboDetailS1.Fraction_Mode = False
		Me.cboDetailS1.FractionType = 1
		Me.cboDetailS1.HankakuOnly = False
		Me.cboDetailS1.HighlightText = True
		Me.cboDetailS1.Location = New System.Drawing.Point(870, 62)
		Me.cboDetailS1.MaxLength = 20
		Me.cboDetailS1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailS1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailS1.MustBe = False
		Me.cboDetailS1.Name = "cboDetailS1"
		Me.cboDetailS1.ObjectJpName = ""
		Me.cboDetailS1.PressSearchMode = 0
		Me.cboDetailS1.Size = New System.Drawing.Size(90, 20)
		Me.cboDetailS1.SplitChr = ":"
		Me.cboDetailS1.SplitMode = 0
		Me.cboDetailS1.TabIndex = 138
		Me.cboDetailS1.Tag = "cboDetailS"
		Me.cboDetailS1.Text = "0"
		Me.cboDetailS1.TextMode = 0
		Me.cboDetailS1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailS1.Visible = False
		Me.cboDetailS1.ZenkakuOnly = False
		'
		'cboDetailT1
		'
		Me.cboDetailT1.AllowLower = False
		Me.cboDetailT1.AllowNumber = False
		Me.cboDetailT1.AllowUpper = False
		Me.cboDetailT1.DecimalPlace = 0
		Me.cboDetailT1.FormatText = "###,###,###.##"
		Me.cboDetailT1.Fraction_Mode = False
		Me.cboDetailT1.FractionType = 1
		Me.cboDetailT1.HankakuOnly = False
		Me.cboDetailT1.HighlightText = True
		Me.cboDetailT1.Location = New System.Drawing.Point(870, 82)
		Me.cboDetailT1.MaxLength = 20
		Me.cboDetailT1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailT1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailT1.MustBe = False
		Me.cboDetailT1.Name = "cboDetailT1"
		Me.cboDetailT1.ObjectJpName = ""
		Me.cboDetailT1.PressSearchMode = 0
		Me.cboDetailT1.Size = New System.Drawing.Size(90, 20)
		Me.cboDetailT1.SplitChr = ":"
		Me.cboDetailT1.SplitMode = 0
		Me.cboDetailT1.TabIndex = 140
		Me.cboDetailT1.Tag = "cboDetailT"
		Me.cboDetailT1.Text = "0"
		Me.cboDetailT1.TextMode = 0
		Me.cboDetailT1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailT1.Visible = False
		Me.cboDetailT1.ZenkakuOnly = False
		'
		'txtDetailD2
		'
		Me.txtDetailD2.AllowLower = False
		Me.txtDetailD2.AllowNumber = False
		Me.txtDetailD2.AllowUpper = False
		Me.txtDetailD2.DecimalPlace = 0
		Me.txtDetailD2.FormatText = "###,###,###.##"
		Me.txtDetailD2.FractionMode = False
		Me.txtDetailD2.FractionType = 1
		Me.txtDetailD2.HankakuOnly = False
		Me.txtDetailD2.HighlightText = True
		Me.txtDetailD2.Location = New System.Drawing.Point(12, 124)
		Me.txtDetailD2.MaxLength = 20
		Me.txtDetailD2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailD2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailD2.MustBe = False
		Me.txtDetailD2.Name = "txtDetailD2"
		Me.txtDetailD2.ObjectJpName = ""
		Me.txtDetailD2.ReadOnly = True
		Me.txtDetailD2.Size = New System.Drawing.Size(328, 19)
		Me.txtDetailD2.TabIndex = 207
		Me.txtDetailD2.Tag = "txtDetailD"
		Me.txtDetailD2.TextMode = 0
		Me.txtDetailD2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailD2.ZenkakuOnly = False
		'
		'txtDetailB2
		'
		Me.txtDetailB2.AllowLower = False
		Me.txtDetailB2.AllowNumber = False
		Me.txtDetailB2.AllowUpper = False
		Me.txtDetailB2.DecimalPlace = 0
		Me.txtDetailB2.FormatText = "###,###,###.##"
		Me.txtDetailB2.FractionMode = False
		Me.txtDetailB2.FractionType = 1
		Me.txtDetailB2.HankakuOnly = False
		Me.txtDetailB2.HighlightText = True
		Me.txtDetailB2.Location = New System.Drawing.Point(121, 104)
		Me.txtDetailB2.MaxLength = 20
		Me.txtDetailB2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailB2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailB2.MustBe = False
		Me.txtDetailB2.Name = "txtDetailB2"
		Me.txtDetailB2.ObjectJpName = ""
		Me.txtDetailB2.Size = New System.Drawing.Size(109, 19)
		Me.txtDetailB2.TabIndex = 203
		Me.txtDetailB2.Tag = "txtDetailB"
		Me.txtDetailB2.TextMode = 0
		Me.txtDetailB2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailB2.ZenkakuOnly = False
		'
		'txtDetailA2
		'
		Me.txtDetailA2.AllowLower = False
		Me.txtDetailA2.AllowNumber = False
		Me.txtDetailA2.AllowUpper = False
		Me.txtDetailA2.DecimalPlace = 0
		Me.txtDetailA2.FormatText = "###,###,###.##"
		Me.txtDetailA2.FractionMode = False
		Me.txtDetailA2.FractionType = 1
		Me.txtDetailA2.HankakuOnly = False
		Me.txtDetailA2.HighlightText = True
		Me.txtDetailA2.Location = New System.Drawing.Point(12, 104)
		Me.txtDetailA2.MaxLength = 20
		Me.txtDetailA2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailA2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailA2.MustBe = False
		Me.txtDetailA2.Name = "txtDetailA2"
		Me.txtDetailA2.ObjectJpName = ""
		Me.txtDetailA2.Size = New System.Drawing.Size(109, 19)
		Me.txtDetailA2.TabIndex = 201
		Me.txtDetailA2.Tag = "txtDetailA"
		Me.txtDetailA2.TextMode = 0
		Me.txtDetailA2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailA2.ZenkakuOnly = False
		'
		'txtNo2
		'
		Me.txtNo2.AllowLower = False
		Me.txtNo2.AllowNumber = False
		Me.txtNo2.AllowUpper = False
		Me.txtNo2.DecimalPlace = 0
		Me.txtNo2.FormatText = "###,###,###.##"
		Me.txtNo2.FractionMode = False
		Me.txtNo2.FractionType = 1
		Me.txtNo2.HankakuOnly = False
		Me.txtNo2.HighlightText = True
		Me.txtNo2.Location = New System.Drawing.Point(340, 104)
		Me.txtNo2.MaxLength = 20
		Me.txtNo2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtNo2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtNo2.Multiline = True
		Me.txtNo2.MustBe = False
		Me.txtNo2.Name = "txtNo2"
		Me.txtNo2.ObjectJpName = ""
		Me.txtNo2.ReadOnly = True
		Me.txtNo2.Size = New System.Drawing.Size(20, 40)
		Me.txtNo2.TabIndex = 775
		Me.txtNo2.Tag = "txtNo"
		Me.txtNo2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtNo2.TextMode = 1
		Me.txtNo2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtNo2.ZenkakuOnly = False
		'
		'txtDetailP2
		'
		Me.txtDetailP2.AllowLower = False
		Me.txtDetailP2.AllowNumber = False
		Me.txtDetailP2.AllowUpper = False
		Me.txtDetailP2.DecimalPlace = 0
		Me.txtDetailP2.FormatText = "###,###,###.##"
		Me.txtDetailP2.FractionMode = False
		Me.txtDetailP2.FractionType = 1
		Me.txtDetailP2.HankakuOnly = False
		Me.txtDetailP2.HighlightText = True
		Me.txtDetailP2.Location = New System.Drawing.Point(710, 124)
		Me.txtDetailP2.MaxLength = 20
		Me.txtDetailP2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailP2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailP2.MustBe = False
		Me.txtDetailP2.Name = "txtDetailP2"
		Me.txtDetailP2.ObjectJpName = ""
		Me.txtDetailP2.Size = New System.Drawing.Size(80, 19)
		Me.txtDetailP2.TabIndex = 231
		Me.txtDetailP2.Tag = "txtDetailP"
		Me.txtDetailP2.TextMode = 0
		Me.txtDetailP2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailP2.ZenkakuOnly = False
		'
		'txtDetailO2
		'
		Me.txtDetailO2.AllowLower = False
		Me.txtDetailO2.AllowNumber = False
		Me.txtDetailO2.AllowUpper = False
		Me.txtDetailO2.DecimalPlace = 0
		Me.txtDetailO2.FormatText = "###,###,###.##"
		Me.txtDetailO2.FractionMode = False
		Me.txtDetailO2.FractionType = 1
		Me.txtDetailO2.HankakuOnly = False
		Me.txtDetailO2.HighlightText = True
		Me.txtDetailO2.Location = New System.Drawing.Point(710, 104)
		Me.txtDetailO2.MaxLength = 20
		Me.txtDetailO2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailO2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailO2.MustBe = False
		Me.txtDetailO2.Name = "txtDetailO2"
		Me.txtDetailO2.ObjectJpName = ""
		Me.txtDetailO2.Size = New System.Drawing.Size(80, 19)
		Me.txtDetailO2.TabIndex = 229
		Me.txtDetailO2.Tag = "txtDetailO"
		Me.txtDetailO2.TextMode = 0
		Me.txtDetailO2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailO2.ZenkakuOnly = False
		'
		'txtDetailL2
		'
		Me.txtDetailL2.AllowLower = False
		Me.txtDetailL2.AllowNumber = False
		Me.txtDetailL2.AllowUpper = False
		Me.txtDetailL2.DecimalPlace = 0
		Me.txtDetailL2.FormatText = "###,###,###.##"
		Me.txtDetailL2.FractionMode = False
		Me.txtDetailL2.FractionType = 1
		Me.txtDetailL2.HankakuOnly = False
		Me.txtDetailL2.HighlightText = True
		Me.txtDetailL2.Location = New System.Drawing.Point(570, 124)
		Me.txtDetailL2.MaxLength = 20
		Me.txtDetailL2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailL2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailL2.MustBe = False
		Me.txtDetailL2.Name = "txtDetailL2"
		Me.txtDetailL2.ObjectJpName = ""
		Me.txtDetailL2.Size = New System.Drawing.Size(70, 19)
		Me.txtDetailL2.TabIndex = 223
		Me.txtDetailL2.Tag = "txtDetailL"
		Me.txtDetailL2.TextMode = 0
		Me.txtDetailL2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailL2.ZenkakuOnly = False
		'
		'txtDetailK2
		'
		Me.txtDetailK2.AllowLower = False
		Me.txtDetailK2.AllowNumber = False
		Me.txtDetailK2.AllowUpper = False
		Me.txtDetailK2.DecimalPlace = 0
		Me.txtDetailK2.FormatText = "###,###,###.##"
		Me.txtDetailK2.FractionMode = False
		Me.txtDetailK2.FractionType = 1
		Me.txtDetailK2.HankakuOnly = False
		Me.txtDetailK2.HighlightText = True
		Me.txtDetailK2.Location = New System.Drawing.Point(570, 104)
		Me.txtDetailK2.MaxLength = 20
		Me.txtDetailK2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailK2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailK2.MustBe = False
		Me.txtDetailK2.Name = "txtDetailK2"
		Me.txtDetailK2.ObjectJpName = ""
		Me.txtDetailK2.Size = New System.Drawing.Size(70, 19)
		Me.txtDetailK2.TabIndex = 221
		Me.txtDetailK2.Tag = "txtDetailK"
		Me.txtDetailK2.TextMode = 0
		Me.txtDetailK2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailK2.ZenkakuOnly = False
		'
		'txtDetailJ2
		'
		Me.txtDetailJ2.AllowLower = False
		Me.txtDetailJ2.AllowNumber = False
		Me.txtDetailJ2.AllowUpper = False
		Me.txtDetailJ2.DecimalPlace = 0
		Me.txtDetailJ2.FormatText = "###,###,###.##"
		Me.txtDetailJ2.FractionMode = False
		Me.txtDetailJ2.FractionType = 1
		Me.txtDetailJ2.HankakuOnly = False
		Me.txtDetailJ2.HighlightText = True
		Me.txtDetailJ2.Location = New System.Drawing.Point(500, 124)
		Me.txtDetailJ2.MaxLength = 20
		Me.txtDetailJ2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailJ2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailJ2.MustBe = False
		Me.txtDetailJ2.Name = "txtDetailJ2"
		Me.txtDetailJ2.ObjectJpName = ""
		Me.txtDetailJ2.Size = New System.Drawing.Size(70, 19)
		Me.txtDetailJ2.TabIndex = 219
		Me.txtDetailJ2.Tag = "txtDetailJ"
		Me.txtDetailJ2.TextMode = 0
		Me.txtDetailJ2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailJ2.ZenkakuOnly = False
		'
		'txtDetailM2
		'
		Me.txtDetailM2.AllowLower = False
		Me.txtDetailM2.AllowNumber = False
		Me.txtDetailM2.AllowUpper = False
		Me.txtDetailM2.DecimalPlace = 0
		Me.txtDetailM2.FormatText = "###,###,###.##"
		Me.txtDetailM2.FractionMode = False
		Me.txtDetailM2.FractionType = 1
		Me.txtDetailM2.HankakuOnly = False
		Me.txtDetailM2.HighlightText = True
		Me.txtDetailM2.Location = New System.Drawing.Point(640, 104)
		Me.txtDetailM2.MaxLength = 20
		Me.txtDetailM2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailM2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailM2.MustBe = False
		Me.txtDetailM2.Name = "txtDetailM2"
		Me.txtDetailM2.ObjectJpName = ""
		Me.txtDetailM2.Size = New System.Drawing.Size(70, 19)
		Me.txtDetailM2.TabIndex = 225
		Me.txtDetailM2.Tag = "txtDetailM"
		Me.txtDetailM2.TextMode = 0
		Me.txtDetailM2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailM2.ZenkakuOnly = False
		'
		'txtDetailN2
		'
		Me.txtDetailN2.AllowLower = False
		Me.txtDetailN2.AllowNumber = False
		Me.txtDetailN2.AllowUpper = False
		Me.txtDetailN2.DecimalPlace = 0
		Me.txtDetailN2.FormatText = "###,###,###.##"
		Me.txtDetailN2.FractionMode = False
		Me.txtDetailN2.FractionType = 1
		Me.txtDetailN2.HankakuOnly = False
		Me.txtDetailN2.HighlightText = True
		Me.txtDetailN2.Location = New System.Drawing.Point(640, 124)
		Me.txtDetailN2.MaxLength = 20
		Me.txtDetailN2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailN2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailN2.MustBe = False
		Me.txtDetailN2.Name = "txtDetailN2"
		Me.txtDetailN2.ObjectJpName = ""
		Me.txtDetailN2.Size = New System.Drawing.Size(70, 19)
		Me.txtDetailN2.TabIndex = 227
		Me.txtDetailN2.Tag = "txtDetailN"
		Me.txtDetailN2.TextMode = 0
		Me.txtDetailN2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailN2.ZenkakuOnly = False
		'
		'txtDetailR2
		'
		Me.txtDetailR2.AllowLower = False
		Me.txtDetailR2.AllowNumber = False
		Me.txtDetailR2.AllowUpper = False
		Me.txtDetailR2.DecimalPlace = 0
		Me.txtDetailR2.FormatText = "###,###,###.##"
		Me.txtDetailR2.FractionMode = False
		Me.txtDetailR2.FractionType = 1
		Me.txtDetailR2.HankakuOnly = False
		Me.txtDetailR2.HighlightText = True
		Me.txtDetailR2.Location = New System.Drawing.Point(790, 124)
		Me.txtDetailR2.MaxLength = 20
		Me.txtDetailR2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailR2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailR2.MustBe = False
		Me.txtDetailR2.Name = "txtDetailR2"
		Me.txtDetailR2.ObjectJpName = ""
		Me.txtDetailR2.Size = New System.Drawing.Size(80, 19)
		Me.txtDetailR2.TabIndex = 235
		Me.txtDetailR2.Tag = "txtDetailR"
		Me.txtDetailR2.TextMode = 0
		Me.txtDetailR2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailR2.ZenkakuOnly = False
		'
		'txtDetailQ2
		'
		Me.txtDetailQ2.AllowLower = False
		Me.txtDetailQ2.AllowNumber = False
		Me.txtDetailQ2.AllowUpper = False
		Me.txtDetailQ2.DecimalPlace = 0
		Me.txtDetailQ2.FormatText = "###,###,###.##"
		Me.txtDetailQ2.FractionMode = False
		Me.txtDetailQ2.FractionType = 1
		Me.txtDetailQ2.HankakuOnly = False
		Me.txtDetailQ2.HighlightText = True
		Me.txtDetailQ2.Location = New System.Drawing.Point(790, 104)
		Me.txtDetailQ2.MaxLength = 20
		Me.txtDetailQ2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailQ2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailQ2.MustBe = False
		Me.txtDetailQ2.Name = "txtDetailQ2"
		Me.txtDetailQ2.ObjectJpName = ""
		Me.txtDetailQ2.Size = New System.Drawing.Size(80, 19)
		Me.txtDetailQ2.TabIndex = 233
		Me.txtDetailQ2.Tag = "txtDetailQ"
		Me.txtDetailQ2.TextMode = 0
		Me.txtDetailQ2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailQ2.ZenkakuOnly = False
		'
		'txtDetailT2
		'
		Me.txtDetailT2.AllowLower = False
		Me.txtDetailT2.AllowNumber = False
		Me.txtDetailT2.AllowUpper = False
		Me.txtDetailT2.DecimalPlace = 0
		Me.txtDetailT2.FormatText = "###,###,###.##"
		Me.txtDetailT2.FractionMode = False
		Me.txtDetailT2.FractionType = 1
		Me.txtDetailT2.HankakuOnly = False
		Me.txtDetailT2.HighlightText = True
		Me.txtDetailT2.Location = New System.Drawing.Point(870, 124)
		Me.txtDetailT2.MaxLength = 20
		Me.txtDetailT2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailT2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailT2.MustBe = False
		Me.txtDetailT2.Name = "txtDetailT2"
		Me.txtDetailT2.ObjectJpName = ""
		Me.txtDetailT2.Size = New System.Drawing.Size(90, 19)
		Me.txtDetailT2.TabIndex = 239
		Me.txtDetailT2.Tag = "txtDetailT"
		Me.txtDetailT2.TextMode = 0
		Me.txtDetailT2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailT2.ZenkakuOnly = False
		'
		'txtDetailS2
		'
		Me.txtDetailS2.AllowLower = False
		Me.txtDetailS2.AllowNumber = False
		Me.txtDetailS2.AllowUpper = False
		Me.txtDetailS2.DecimalPlace = 0
		Me.txtDetailS2.FormatText = "###,###,###.##"
		Me.txtDetailS2.FractionMode = False
		Me.txtDetailS2.FractionType = 1
		Me.txtDetailS2.HankakuOnly = False
		Me.txtDetailS2.HighlightText = True
		Me.txtDetailS2.Location = New System.Drawing.Point(870, 104)
		Me.txtDetailS2.MaxLength = 20
		Me.txtDetailS2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailS2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailS2.MustBe = False
		Me.txtDetailS2.Name = "txtDetailS2"
		Me.txtDetailS2.ObjectJpName = ""
		Me.txtDetailS2.Size = New System.Drawing.Size(90, 19)
		Me.txtDetailS2.TabIndex = 237
		Me.txtDetailS2.Tag = "txtDetailS"
		Me.txtDetailS2.TextMode = 0
		Me.txtDetailS2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailS2.ZenkakuOnly = False
		'
		'Pfix1
		'
		Me.Pfix1.BackColor = System.Drawing.Color.Crimson
		Me.Pfix1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Pfix1.Location = New System.Drawing.Point(10, 60)
		Me.Pfix1.Name = "Pfix1"
		Me.Pfix1.Size = New System.Drawing.Size(950, 44)
		Me.Pfix1.TabIndex = 421
		Me.Pfix1.TabStop = False
		Me.Pfix1.Visible = False
		'
		'cboDetailR2
		'
		Me.cboDetailR2.AllowLower = False
		Me.cboDetailR2.AllowNumber = False
		Me.cboDetailR2.AllowUpper = False
		Me.cboDetailR2.DecimalPlace = 0
		Me.cboDetailR2.FormatText = "###,###,###.##"
		Me.cboDetailR2.Fraction_Mode = False
		Me.cboDetailR2.FractionType = 1
		Me.cboDetailR2.HankakuOnly = False
		Me.cboDetailR2.HighlightText = True
		Me.cboDetailR2.Location = New System.Drawing.Point(790, 124)
		Me.cboDetailR2.MaxLength = 20
		Me.cboDetailR2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailR2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailR2.MustBe = False
		Me.cboDetailR2.Name = "cboDetailR2"
		Me.cboDetailR2.ObjectJpName = ""
		Me.cboDetailR2.PressSearchMode = 0
		Me.cboDetailR2.Size = New System.Drawing.Size(80, 20)
		Me.cboDetailR2.SplitChr = ":"
		Me.cboDetailR2.SplitMode = 0
		Me.cboDetailR2.TabIndex = 236
		Me.cboDetailR2.Tag = "cboDetailR"
		Me.cboDetailR2.Text = "0"
		Me.cboDetailR2.TextMode = 0
		Me.cboDetailR2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailR2.Visible = False
		Me.cboDetailR2.ZenkakuOnly = False
		'
		'cboDetailQ2
		'
		Me.cboDetailQ2.AllowLower = False
		Me.cboDetailQ2.AllowNumber = False
		Me.cboDetailQ2.AllowUpper = False
		Me.cboDetailQ2.DecimalPlace = 0
		Me.cboDetailQ2.FormatText = "###,###,###.##"
		Me.cboDetailQ2.Fraction_Mode = False
		Me.cboDetailQ2.FractionType = 1
		Me.cboDetailQ2.HankakuOnly = False
		Me.cboDetailQ2.HighlightText = True
		Me.cboDetailQ2.Location = New System.Drawing.Point(790, 104)
		Me.cboDetailQ2.MaxLength = 20
		Me.cboDetailQ2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailQ2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailQ2.MustBe = False
		Me.cboDetailQ2.Name = "cboDetailQ2"
		Me.cboDetailQ2.ObjectJpName = ""
		Me.cboDetailQ2.PressSearchMode = 0
		Me.cboDetailQ2.Size = New System.Drawing.Size(80, 20)
		Me.cboDetailQ2.SplitChr = ":"
		Me.cboDetailQ2.SplitMode = 0
		Me.cboDetailQ2.TabIndex = 234
		Me.cboDetailQ2.Tag = "cboDetailQ"
		Me.cboDetailQ2.Text = "0"
		Me.cboDetailQ2.TextMode = 0
		Me.cboDetailQ2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailQ2.Visible = False
		Me.cboDetailQ2.ZenkakuOnly = False
		'
		'cboDetailT2
		'
		Me.cboDetailT2.AllowLower = False
		Me.cboDetailT2.AllowNumber = False
		Me.cboDetailT2.AllowUpper = False
		Me.cboDetailT2.DecimalPlace = 0
		Me.cboDetailT2.FormatText = "###,###,###.##"
		Me.cboDetailT2.Fraction_Mode = False
		Me.cboDetailT2.FractionType = 1
		Me.cboDetailT2.HankakuOnly = False
		Me.cboDetailT2.HighlightText = True
		Me.cboDetailT2.Location = New System.Drawing.Point(870, 124)
		Me.cboDetailT2.MaxLength = 20
		Me.cboDetailT2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailT2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailT2.MustBe = False
		Me.cboDetailT2.Name = "cboDetailT2"
		Me.cboDetailT2.ObjectJpName = ""
		Me.cboDetailT2.PressSearchMode = 0
		Me.cboDetailT2.Size = New System.Drawing.Size(90, 20)
		Me.cboDetailT2.SplitChr = ":"
		Me.cboDetailT2.SplitMode = 0
		Me.cboDetailT2.TabIndex = 240
		Me.cboDetailT2.Tag = "cboDetailT"
		Me.cboDetailT2.Text = "0"
		Me.cboDetailT2.TextMode = 0
		Me.cboDetailT2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailT2.Visible = False
		Me.cboDetailT2.ZenkakuOnly = False
		'
		'cboDetailS2
		'
		Me.cboDetailS2.AllowLower = False
		Me.cboDetailS2.AllowNumber = False
		Me.cboDetailS2.AllowUpper = False
		Me.cboDetailS2.DecimalPlace = 0
		Me.cboDetailS2.FormatText = "###,###,###.##"
		Me.cboDetailS2.Fraction_Mode = False
		Me.cboDetailS2.FractionType = 1
		Me.cboDetailS2.HankakuOnly = False
		Me.cboDetailS2.HighlightText = True
		Me.cboDetailS2.Location = New System.Drawing.Point(870, 104)
		Me.cboDetailS2.MaxLength = 20
		Me.cboDetailS2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailS2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailS2.MustBe = False
		Me.cboDetailS2.Name = "cboDetailS2"
		Me.cboDetailS2.ObjectJpName = ""
		Me.cboDetailS2.PressSearchMode = 0
		Me.cboDetailS2.Size = New System.Drawing.Size(90, 20)
		Me.cboDetailS2.SplitChr = ":"
		Me.cboDetailS2.SplitMode = 0
		Me.cboDetailS2.TabIndex = 238
		Me.cboDetailS2.Tag = "cboDetailS"
		Me.cboDetailS2.Text = "0"
		Me.cboDetailS2.TextMode = 0
		Me.cboDetailS2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailS2.Visible = False
		Me.cboDetailS2.ZenkakuOnly = False
		'
		'txtDetailD3
		'
		Me.txtDetailD3.AllowLower = False
		Me.txtDetailD3.AllowNumber = False
		Me.txtDetailD3.AllowUpper = False
		Me.txtDetailD3.DecimalPlace = 0
		Me.txtDetailD3.FormatText = "###,###,###.##"
		Me.txtDetailD3.FractionMode = False
		Me.txtDetailD3.FractionType = 1
		Me.txtDetailD3.HankakuOnly = False
		Me.txtDetailD3.HighlightText = True
		Me.txtDetailD3.Location = New System.Drawing.Point(12, 166)
		Me.txtDetailD3.MaxLength = 20
		Me.txtDetailD3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailD3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailD3.MustBe = False
		Me.txtDetailD3.Name = "txtDetailD3"
		Me.txtDetailD3.ObjectJpName = ""
		Me.txtDetailD3.ReadOnly = True
		Me.txtDetailD3.Size = New System.Drawing.Size(328, 19)
		Me.txtDetailD3.TabIndex = 307
		Me.txtDetailD3.Tag = "txtDetailD"
		Me.txtDetailD3.TextMode = 0
		Me.txtDetailD3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailD3.ZenkakuOnly = False
		'
		'txtDetailB3
		'
		Me.txtDetailB3.AllowLower = False
		Me.txtDetailB3.AllowNumber = False
		Me.txtDetailB3.AllowUpper = False
		Me.txtDetailB3.DecimalPlace = 0
		Me.txtDetailB3.FormatText = "###,###,###.##"
		Me.txtDetailB3.FractionMode = False
		Me.txtDetailB3.FractionType = 1
		Me.txtDetailB3.HankakuOnly = False
		Me.txtDetailB3.HighlightText = True
		Me.txtDetailB3.Location = New System.Drawing.Point(121, 146)
		Me.txtDetailB3.MaxLength = 20
		Me.txtDetailB3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailB3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailB3.MustBe = False
		Me.txtDetailB3.Name = "txtDetailB3"
		Me.txtDetailB3.ObjectJpName = ""
		Me.txtDetailB3.Size = New System.Drawing.Size(109, 19)
		Me.txtDetailB3.TabIndex = 303
		Me.txtDetailB3.Tag = "txtDetailB"
		Me.txtDetailB3.TextMode = 0
		Me.txtDetailB3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailB3.ZenkakuOnly = False
		'
		'txtDetailC3
		'
		Me.txtDetailC3.AllowLower = False
		Me.txtDetailC3.AllowNumber = False
		Me.txtDetailC3.AllowUpper = False
		Me.txtDetailC3.DecimalPlace = 0
		Me.txtDetailC3.FormatText = "###,###,###.##"
		Me.txtDetailC3.FractionMode = False
		Me.txtDetailC3.FractionType = 1
		Me.txtDetailC3.HankakuOnly = False
		Me.txtDetailC3.HighlightText = True
		Me.txtDetailC3.Location = New System.Drawing.Point(230, 146)
		Me.txtDetailC3.MaxLength = 20
		Me.txtDetailC3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailC3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailC3.MustBe = False
		Me.txtDetailC3.Name = "txtDetailC3"
		Me.txtDetailC3.ObjectJpName = ""
		Me.txtDetailC3.Size = New System.Drawing.Size(110, 19)
		Me.txtDetailC3.TabIndex = 305
		Me.txtDetailC3.Tag = "txtDetailC"
		Me.txtDetailC3.TextMode = 0
		Me.txtDetailC3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailC3.ZenkakuOnly = False
		'
		'txtDetailA3
		'
		Me.txtDetailA3.AllowLower = False
		Me.txtDetailA3.AllowNumber = False
		Me.txtDetailA3.AllowUpper = False
		Me.txtDetailA3.DecimalPlace = 0
		Me.txtDetailA3.FormatText = "###,###,###.##"
		Me.txtDetailA3.FractionMode = False
		Me.txtDetailA3.FractionType = 1
		Me.txtDetailA3.HankakuOnly = False
		Me.txtDetailA3.HighlightText = True
		Me.txtDetailA3.Location = New System.Drawing.Point(12, 146)
		Me.txtDetailA3.MaxLength = 20
		Me.txtDetailA3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailA3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailA3.MustBe = False
		Me.txtDetailA3.Name = "txtDetailA3"
		Me.txtDetailA3.ObjectJpName = ""
		Me.txtDetailA3.Size = New System.Drawing.Size(109, 19)
		Me.txtDetailA3.TabIndex = 301
		Me.txtDetailA3.Tag = "txtDetailA"
		Me.txtDetailA3.TextMode = 0
		Me.txtDetailA3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailA3.ZenkakuOnly = False
		'
		'txtNo3
		'
		Me.txtNo3.AllowLower = False
		Me.txtNo3.AllowNumber = False
		Me.txtNo3.AllowUpper = False
		Me.txtNo3.DecimalPlace = 0
		Me.txtNo3.FormatText = "###,###,###.##"
		Me.txtNo3.FractionMode = False
		Me.txtNo3.FractionType = 1
		Me.txtNo3.HankakuOnly = False
		Me.txtNo3.HighlightText = True
		Me.txtNo3.Location = New System.Drawing.Point(340, 146)
		Me.txtNo3.MaxLength = 20
		Me.txtNo3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtNo3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtNo3.Multiline = True
		Me.txtNo3.MustBe = False
		Me.txtNo3.Name = "txtNo3"
		Me.txtNo3.ObjectJpName = ""
		Me.txtNo3.ReadOnly = True
		Me.txtNo3.Size = New System.Drawing.Size(20, 40)
		Me.txtNo3.TabIndex = 776
		Me.txtNo3.Tag = "txtNo"
		Me.txtNo3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.txtNo3.TextMode = 1
		Me.txtNo3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtNo3.ZenkakuOnly = False
		'
		'txtDetailF3
		'
		Me.txtDetailF3.AllowLower = False
		Me.txtDetailF3.AllowNumber = False
		Me.txtDetailF3.AllowUpper = False
		Me.txtDetailF3.DecimalPlace = 0
		Me.txtDetailF3.FormatText = "###,###,###.##"
		Me.txtDetailF3.FractionMode = False
		Me.txtDetailF3.FractionType = 1
		Me.txtDetailF3.HankakuOnly = False
		Me.txtDetailF3.HighlightText = True
		Me.txtDetailF3.Location = New System.Drawing.Point(360, 166)
		Me.txtDetailF3.MaxLength = 20
		Me.txtDetailF3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailF3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailF3.MustBe = False
		Me.txtDetailF3.Name = "txtDetailF3"
		Me.txtDetailF3.ObjectJpName = ""
		Me.txtDetailF3.Size = New System.Drawing.Size(70, 19)
		Me.txtDetailF3.TabIndex = 311
		Me.txtDetailF3.Tag = "txtDetailF"
		Me.txtDetailF3.TextMode = 0
		Me.txtDetailF3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailF3.ZenkakuOnly = False
		'
		'txtDetailE3
		'
		Me.txtDetailE3.AllowLower = False
		Me.txtDetailE3.AllowNumber = False
		Me.txtDetailE3.AllowUpper = False
		Me.txtDetailE3.DecimalPlace = 0
		Me.txtDetailE3.FormatText = "###,###,###.##"
		Me.txtDetailE3.FractionMode = False
		Me.txtDetailE3.FractionType = 1
		Me.txtDetailE3.HankakuOnly = False
		Me.txtDetailE3.HighlightText = True
		Me.txtDetailE3.Location = New System.Drawing.Point(360, 146)
		Me.txtDetailE3.MaxLength = 20
		Me.txtDetailE3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailE3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailE3.MustBe = False
		Me.txtDetailE3.Name = "txtDetailE3"
		Me.txtDetailE3.ObjectJpName = ""
		Me.txtDetailE3.Size = New System.Drawing.Size(70, 19)
		Me.txtDetailE3.TabIndex = 309
		Me.txtDetailE3.Tag = "txtDetailE"
		Me.txtDetailE3.TextMode = 0
		Me.txtDetailE3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailE3.ZenkakuOnly = False
		'
		'txtDetailG3
		'
		Me.txtDetailG3.AllowLower = False
		Me.txtDetailG3.AllowNumber = False
		Me.txtDetailG3.AllowUpper = False
		Me.txtDetailG3.DecimalPlace = 0
		Me.txtDetailG3.FormatText = "###,###,###.##"
		Me.txtDetailG3.FractionMode = False
		Me.txtDetailG3.FractionType = 1
		Me.txtDetailG3.HankakuOnly = False
		Me.txtDetailG3.HighlightText = True
		Me.txtDetailG3.Location = New System.Drawing.Point(430, 146)
		Me.txtDetailG3.MaxLength = 20
		Me.txtDetailG3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailG3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailG3.MustBe = False
		Me.txtDetailG3.Name = "txtDetailG3"
		Me.txtDetailG3.ObjectJpName = ""
		Me.txtDetailG3.Size = New System.Drawing.Size(70, 19)
		Me.txtDetailG3.TabIndex = 313
		Me.txtDetailG3.Tag = "txtDetailG"
		Me.txtDetailG3.TextMode = 0
		Me.txtDetailG3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailG3.ZenkakuOnly = False
		'
		'txtDetailH3
		'
		Me.txtDetailH3.AllowLower = False
		Me.txtDetailH3.AllowNumber = False
		Me.txtDetailH3.AllowUpper = False
		Me.txtDetailH3.DecimalPlace = 0
		Me.txtDetailH3.FormatText = "###,###,###.##"
		Me.txtDetailH3.FractionMode = False
		Me.txtDetailH3.FractionType = 1
		Me.txtDetailH3.HankakuOnly = False
		Me.txtDetailH3.HighlightText = True
		Me.txtDetailH3.Location = New System.Drawing.Point(430, 166)
		Me.txtDetailH3.MaxLength = 20
		Me.txtDetailH3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailH3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailH3.MustBe = False
		Me.txtDetailH3.Name = "txtDetailH3"
		Me.txtDetailH3.ObjectJpName = ""
		Me.txtDetailH3.Size = New System.Drawing.Size(70, 19)
		Me.txtDetailH3.TabIndex = 315
		Me.txtDetailH3.Tag = "txtDetailH"
		Me.txtDetailH3.TextMode = 0
		Me.txtDetailH3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailH3.ZenkakuOnly = False
		'
		'txtDetailP3
		'
		Me.txtDetailP3.AllowLower = False
		Me.txtDetailP3.AllowNumber = False
		Me.txtDetailP3.AllowUpper = False
		Me.txtDetailP3.DecimalPlace = 0
		Me.txtDetailP3.FormatText = "###,###,###.##"
		Me.txtDetailP3.FractionMode = False
		Me.txtDetailP3.FractionType = 1
		Me.txtDetailP3.HankakuOnly = False
		Me.txtDetailP3.HighlightText = True
		Me.txtDetailP3.Location = New System.Drawing.Point(710, 166)
		Me.txtDetailP3.MaxLength = 20
		Me.txtDetailP3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailP3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailP3.MustBe = False
		Me.txtDetailP3.Name = "txtDetailP3"
		Me.txtDetailP3.ObjectJpName = ""
		Me.txtDetailP3.Size = New System.Drawing.Size(80, 19)
		Me.txtDetailP3.TabIndex = 331
		Me.txtDetailP3.Tag = "txtDetailP"
		Me.txtDetailP3.TextMode = 0
		Me.txtDetailP3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailP3.ZenkakuOnly = False
		'
		'txtDetailO3
		'
		Me.txtDetailO3.AllowLower = False
		Me.txtDetailO3.AllowNumber = False
		Me.txtDetailO3.AllowUpper = False
		Me.txtDetailO3.DecimalPlace = 0
		Me.txtDetailO3.FormatText = "###,###,###.##"
		Me.txtDetailO3.FractionMode = False
		Me.txtDetailO3.FractionType = 1
		Me.txtDetailO3.HankakuOnly = False
		Me.txtDetailO3.HighlightText = True
		Me.txtDetailO3.Location = New System.Drawing.Point(710, 146)
		Me.txtDetailO3.MaxLength = 20
		Me.txtDetailO3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailO3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailO3.MustBe = False
		Me.txtDetailO3.Name = "txtDetailO3"
		Me.txtDetailO3.ObjectJpName = ""
		Me.txtDetailO3.Size = New System.Drawing.Size(80, 19)
		Me.txtDetailO3.TabIndex = 329
		Me.txtDetailO3.Tag = "txtDetailO"
		Me.txtDetailO3.TextMode = 0
		Me.txtDetailO3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailO3.ZenkakuOnly = False
		'
		'txtDetailL3
		'
		Me.txtDetailL3.AllowLower = False
		Me.txtDetailL3.AllowNumber = False
		Me.txtDetailL3.AllowUpper = False
		Me.txtDetailL3.DecimalPlace = 0
		Me.txtDetailL3.FormatText = "###,###,###.##"
		Me.txtDetailL3.FractionMode = False
		Me.txtDetailL3.FractionType = 1
		Me.txtDetailL3.HankakuOnly = False
		Me.txtDetailL3.HighlightText = True
		Me.txtDetailL3.Location = New System.Drawing.Point(570, 166)
		Me.txtDetailL3.MaxLength = 20
		Me.txtDetailL3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailL3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailL3.MustBe = False
		Me.txtDetailL3.Name = "txtDetailL3"
		Me.txtDetailL3.ObjectJpName = ""
		Me.txtDetailL3.Size = New System.Drawing.Size(70, 19)
		Me.txtDetailL3.TabIndex = 323
		Me.txtDetailL3.Tag = "txtDetailL"
		Me.txtDetailL3.TextMode = 0
		Me.txtDetailL3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailL3.ZenkakuOnly = False
		'
		'txtDetailK3
		'
		Me.txtDetailK3.AllowLower = False
		Me.txtDetailK3.AllowNumber = False
		Me.txtDetailK3.AllowUpper = False
		Me.txtDetailK3.DecimalPlace = 0
		Me.txtDetailK3.FormatText = "###,###,###.##"
		Me.txtDetailK3.FractionMode = False
		Me.txtDetailK3.FractionType = 1
		Me.txtDetailK3.HankakuOnly = False
		Me.txtDetailK3.HighlightText = True
		Me.txtDetailK3.Location = New System.Drawing.Point(570, 146)
		Me.txtDetailK3.MaxLength = 20
		Me.txtDetailK3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailK3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailK3.MustBe = False
		Me.txtDetailK3.Name = "txtDetailK3"
		Me.txtDetailK3.ObjectJpName = ""
		Me.txtDetailK3.Size = New System.Drawing.Size(70, 19)
		Me.txtDetailK3.TabIndex = 321
		Me.txtDetailK3.Tag = "txtDetailK"
		Me.txtDetailK3.TextMode = 0
		Me.txtDetailK3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailK3.ZenkakuOnly = False
		'
		'txtDetailJ3
		'
		Me.txtDetailJ3.AllowLower = False
		Me.txtDetailJ3.AllowNumber = False
		Me.txtDetailJ3.AllowUpper = False
		Me.txtDetailJ3.DecimalPlace = 0
		Me.txtDetailJ3.FormatText = "###,###,###.##"
		Me.txtDetailJ3.FractionMode = False
		Me.txtDetailJ3.FractionType = 1
		Me.txtDetailJ3.HankakuOnly = False
		Me.txtDetailJ3.HighlightText = True
		Me.txtDetailJ3.Location = New System.Drawing.Point(500, 166)
		Me.txtDetailJ3.MaxLength = 20
		Me.txtDetailJ3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailJ3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailJ3.MustBe = False
		Me.txtDetailJ3.Name = "txtDetailJ3"
		Me.txtDetailJ3.ObjectJpName = ""
		Me.txtDetailJ3.Size = New System.Drawing.Size(70, 19)
		Me.txtDetailJ3.TabIndex = 319
		Me.txtDetailJ3.Tag = "txtDetailJ"
		Me.txtDetailJ3.TextMode = 0
		Me.txtDetailJ3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailJ3.ZenkakuOnly = False
		'
		'txtDetailI3
		'
		Me.txtDetailI3.AllowLower = False
		Me.txtDetailI3.AllowNumber = False
		Me.txtDetailI3.AllowUpper = False
		Me.txtDetailI3.DecimalPlace = 0
		Me.txtDetailI3.FormatText = "###,###,###.##"
		Me.txtDetailI3.FractionMode = False
		Me.txtDetailI3.FractionType = 1
		Me.txtDetailI3.HankakuOnly = False
		Me.txtDetailI3.HighlightText = True
		Me.txtDetailI3.Location = New System.Drawing.Point(500, 146)
		Me.txtDetailI3.MaxLength = 20
		Me.txtDetailI3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailI3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailI3.MustBe = False
		Me.txtDetailI3.Name = "txtDetailI3"
		Me.txtDetailI3.ObjectJpName = ""
		Me.txtDetailI3.Size = New System.Drawing.Size(70, 19)
		Me.txtDetailI3.TabIndex = 317
		Me.txtDetailI3.Tag = "txtDetailI"
		Me.txtDetailI3.TextMode = 0
		Me.txtDetailI3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailI3.ZenkakuOnly = False
		'
		'txtDetailN3
		'
		Me.txtDetailN3.AllowLower = False
		Me.txtDetailN3.AllowNumber = False
		Me.txtDetailN3.AllowUpper = False
		Me.txtDetailN3.DecimalPlace = 0
		Me.txtDetailN3.FormatText = "###,###,###.##"
		Me.txtDetailN3.FractionMode = False
		Me.txtDetailN3.FractionType = 1
		Me.txtDetailN3.HankakuOnly = False
		Me.txtDetailN3.HighlightText = True
		Me.txtDetailN3.Location = New System.Drawing.Point(640, 166)
		Me.txtDetailN3.MaxLength = 20
		Me.txtDetailN3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailN3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailN3.MustBe = False
		Me.txtDetailN3.Name = "txtDetailN3"
		Me.txtDetailN3.ObjectJpName = ""
		Me.txtDetailN3.Size = New System.Drawing.Size(70, 19)
		Me.txtDetailN3.TabIndex = 327
		Me.txtDetailN3.Tag = "txtDetailN"
		Me.txtDetailN3.TextMode = 0
		Me.txtDetailN3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailN3.ZenkakuOnly = False
		'
		'txtDetailM3
		'
		Me.txtDetailM3.AllowLower = False
		Me.txtDetailM3.AllowNumber = False
		Me.txtDetailM3.AllowUpper = False
		Me.txtDetailM3.DecimalPlace = 0
		Me.txtDetailM3.FormatText = "###,###,###.##"
		Me.txtDetailM3.FractionMode = False
		Me.txtDetailM3.FractionType = 1
		Me.txtDetailM3.HankakuOnly = False
		Me.txtDetailM3.HighlightText = True
		Me.txtDetailM3.Location = New System.Drawing.Point(640, 146)
		Me.txtDetailM3.MaxLength = 20
		Me.txtDetailM3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailM3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailM3.MustBe = False
		Me.txtDetailM3.Name = "txtDetailM3"
		Me.txtDetailM3.ObjectJpName = ""
		Me.txtDetailM3.Size = New System.Drawing.Size(70, 19)
		Me.txtDetailM3.TabIndex = 325
		Me.txtDetailM3.Tag = "txtDetailM"
		Me.txtDetailM3.TextMode = 0
		Me.txtDetailM3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailM3.ZenkakuOnly = False
		'
		'txtDetailR3
		'
		Me.txtDetailR3.AllowLower = False
		Me.txtDetailR3.AllowNumber = False
		Me.txtDetailR3.AllowUpper = False
		Me.txtDetailR3.DecimalPlace = 0
		Me.txtDetailR3.FormatText = "###,###,###.##"
		Me.txtDetailR3.FractionMode = False
		Me.txtDetailR3.FractionType = 1
		Me.txtDetailR3.HankakuOnly = False
		Me.txtDetailR3.HighlightText = True
		Me.txtDetailR3.Location = New System.Drawing.Point(790, 166)
		Me.txtDetailR3.MaxLength = 20
		Me.txtDetailR3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailR3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailR3.MustBe = False
		Me.txtDetailR3.Name = "txtDetailR3"
		Me.txtDetailR3.ObjectJpName = ""
		Me.txtDetailR3.Size = New System.Drawing.Size(80, 19)
		Me.txtDetailR3.TabIndex = 335
		Me.txtDetailR3.Tag = "txtDetailR"
		Me.txtDetailR3.TextMode = 0
		Me.txtDetailR3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailR3.ZenkakuOnly = False
		'
		'txtDetailQ3
		'
		Me.txtDetailQ3.AllowLower = False
		Me.txtDetailQ3.AllowNumber = False
		Me.txtDetailQ3.AllowUpper = False
		Me.txtDetailQ3.DecimalPlace = 0
		Me.txtDetailQ3.FormatText = "###,###,###.##"
		Me.txtDetailQ3.FractionMode = False
		Me.txtDetailQ3.FractionType = 1
		Me.txtDetailQ3.HankakuOnly = False
		Me.txtDetailQ3.HighlightText = True
		Me.txtDetailQ3.Location = New System.Drawing.Point(790, 146)
		Me.txtDetailQ3.MaxLength = 20
		Me.txtDetailQ3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailQ3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailQ3.MustBe = False
		Me.txtDetailQ3.Name = "txtDetailQ3"
		Me.txtDetailQ3.ObjectJpName = ""
		Me.txtDetailQ3.Size = New System.Drawing.Size(80, 19)
		Me.txtDetailQ3.TabIndex = 333
		Me.txtDetailQ3.Tag = "txtDetailQ"
		Me.txtDetailQ3.TextMode = 0
		Me.txtDetailQ3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailQ3.ZenkakuOnly = False
		'
		'txtDetailT3
		'
		Me.txtDetailT3.AllowLower = False
		Me.txtDetailT3.AllowNumber = False
		Me.txtDetailT3.AllowUpper = False
		Me.txtDetailT3.DecimalPlace = 0
		Me.txtDetailT3.FormatText = "###,###,###.##"
		Me.txtDetailT3.FractionMode = False
		Me.txtDetailT3.FractionType = 1
		Me.txtDetailT3.HankakuOnly = False
		Me.txtDetailT3.HighlightText = True
		Me.txtDetailT3.Location = New System.Drawing.Point(870, 166)
		Me.txtDetailT3.MaxLength = 20
		Me.txtDetailT3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailT3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailT3.MustBe = False
		Me.txtDetailT3.Name = "txtDetailT3"
		Me.txtDetailT3.ObjectJpName = ""
		Me.txtDetailT3.Size = New System.Drawing.Size(90, 19)
		Me.txtDetailT3.TabIndex = 339
		Me.txtDetailT3.Tag = "txtDetailT"
		Me.txtDetailT3.TextMode = 0
		Me.txtDetailT3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailT3.ZenkakuOnly = False
		'
		'txtDetailS3
		'
		Me.txtDetailS3.AllowLower = False
		Me.txtDetailS3.AllowNumber = False
		Me.txtDetailS3.AllowUpper = False
		Me.txtDetailS3.DecimalPlace = 0
		Me.txtDetailS3.FormatText = "###,###,###.##"
		Me.txtDetailS3.FractionMode = False
		Me.txtDetailS3.FractionType = 1
		Me.txtDetailS3.HankakuOnly = False
		Me.txtDetailS3.HighlightText = True
		Me.txtDetailS3.Location = New System.Drawing.Point(870, 146)
		Me.txtDetailS3.MaxLength = 20
		Me.txtDetailS3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
		Me.txtDetailS3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
		Me.txtDetailS3.MustBe = False
		Me.txtDetailS3.Name = "txtDetailS3"
		Me.txtDetailS3.ObjectJpName = ""
		Me.txtDetailS3.Size = New System.Drawing.Size(90, 19)
		Me.txtDetailS3.TabIndex = 337
		Me.txtDetailS3.Tag = "txtDetailS"
		Me.txtDetailS3.TextMode = 0
		Me.txtDetailS3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
		Me.txtDetailS3.ZenkakuOnly = False
		'
		'cboDetailC3
		'
		Me.cboDetailC3.AllowLower = False
		Me.cboDetailC3.AllowNumber = False
		Me.cboDetailC3.AllowUpper = False
		Me.cboDetailC3.DecimalPlace = 0
		Me.cboDetailC3.FormatText = "###,###,###.##"
		Me.cboDetailC3.Fraction_Mode = False
		Me.cboDetailC3.FractionType = 1
		Me.cboDetailC3.HankakuOnly = False
		Me.cboDetailC3.HighlightText = True
		Me.cboDetailC3.Location = New System.Drawing.Point(230, 146)
		Me.cboDetailC3.MaxLength = 20
		Me.cboDetailC3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailC3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
		Me.cboDetailC3.MustBe = False
		Me.cboDetailC3.Name = "cboDetailC3"
		Me.cboDetailC3.ObjectJpName = ""
		Me.cboDetailC3.PressSearchMode = 0
		Me.cboDetailC3.Size = New System.Drawing.Size(109, 20)
		Me.cboDetailC3.SplitChr = ":"
		Me.cboDetailC3.SplitMode = 0
		Me.cboDetailC3.TabIndex = 306
		Me.cboDetailC3.Tag = "cboDetailC"
	End Sub
End Class
