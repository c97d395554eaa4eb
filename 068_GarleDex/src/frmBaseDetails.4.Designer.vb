Partial Public Class frmBaseDetails
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        '
        'cboListCol8
        '
        cboListCol8.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListCol8.MustBe = False
        Me.cboListCol8.Name = "cboListCol8"
        cboListCol8.ObjectJpName = ""
        cboListCol8.PressSearchMode = 0
        Me.cboListCol8.Size = New System.Drawing.Size(350, 20)
        cboListCol8.SplitChr = ":"
        cboListCol8.SplitMode = 0
        Me.cboListCol8.TabIndex = 78
        cboListCol8.Text = "0"
        cboListCol8.TextMode = 0
        cboListCol8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol8.Visible = False
        cboListCol8.ZenkakuOnly = False
        cboListCol8.Text = ""
        '
        'cboListColW
        '
        cboListColW.AllowLower = False
        cboListColW.AllowNumber = False
        cboListColW.AllowUpper = False
        cboListColW.DecimalPlace = 0
        cboListColW.FormatText = "###,###,###.##"
        cboListColW.Fraction_Mode = False
        cboListColW.FractionType = 1
        cboListColW.HankakuOnly = False
        cboListColW.HighlightText = True
        Me.cboListColW.Location = New System.Drawing.Point(210, 140)
        cboListColW.MaxLength = 20
        cboListColW.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListColW.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListColW.MustBe = False
        Me.cboListColW.Name = "cboListColW"
        cboListColW.ObjectJpName = ""
        cboListColW.PressSearchMode = 0
        Me.cboListColW.Size = New System.Drawing.Size(100, 20)
        cboListColW.SplitChr = ":"
        cboListColW.SplitMode = 0
        Me.cboListColW.TabIndex = 56
        cboListColW.Text = "0"
        cboListColW.TextMode = 0
        cboListColW.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListColW.Visible = False
        cboListColW.ZenkakuOnly = False
        cboListColW.Text = ""
        '
        'cboListColX
        '
        cboListColX.AllowLower = False
        cboListColX.AllowNumber = False
        cboListColX.AllowUpper = False
        cboListColX.DecimalPlace = 0
        cboListColX.FormatText = "###,###,###.##"
        cboListColX.Fraction_Mode = False
        cboListColX.FractionType = 1
        cboListColX.HankakuOnly = False
        cboListColX.HighlightText = True
        Me.cboListColX.Location = New System.Drawing.Point(210, 160)
        cboListColX.MaxLength = 20
        cboListColX.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListColX.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListColX.MustBe = False
        Me.cboListColX.Name = "cboListColX"
        cboListColX.ObjectJpName = ""
        cboListColX.PressSearchMode = 0
        Me.cboListColX.Size = New System.Drawing.Size(100, 20)
        cboListColX.SplitChr = ":"
        cboListColX.SplitMode = 0
        Me.cboListColX.TabIndex = 58
        cboListColX.Text = "0"
        cboListColX.TextMode = 0
        cboListColX.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListColX.Visible = False
        cboListColX.ZenkakuOnly = False
        cboListColX.Text = ""
        '
        'cboListCol2
        '
        cboListCol2.AllowLower = False
        cboListCol2.AllowNumber = False
        cboListCol2.AllowUpper = False
        cboListCol2.DecimalPlace = 0
        cboListCol2.FormatText = "###,###,###.##"
        cboListCol2.Fraction_Mode = False
        cboListCol2.FractionType = 1
        cboListCol2.HankakuOnly = False
        cboListCol2.HighlightText = True
        Me.cboListCol2.Location = New System.Drawing.Point(410, 160)
        cboListCol2.MaxLength = 20
        cboListCol2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListCol2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListCol2.MustBe = False
        Me.cboListCol2.Name = "cboListCol2"
        cboListCol2.ObjectJpName = ""
        cboListCol2.PressSearchMode = 0
        Me.cboListCol2.Size = New System.Drawing.Size(100, 20)
        cboListCol2.SplitChr = ":"
        cboListCol2.SplitMode = 0
        Me.cboListCol2.TabIndex = 66
        cboListCol2.Text = "0"
        cboListCol2.TextMode = 0
        cboListCol2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol2.Visible = False
        cboListCol2.ZenkakuOnly = False
        cboListCol2.Text = ""
        '
        'cboListCol7
        '
        cboListCol7.AllowLower = False
        cboListCol7.AllowNumber = False
        cboListCol7.AllowUpper = False
        cboListCol7.DecimalPlace = 0
        cboListCol7.FormatText = "###,###,###.##"
        cboListCol7.Fraction_Mode = False
        cboListCol7.FractionType = 1
        cboListCol7.HankakuOnly = False
        cboListCol7.HighlightText = True
        Me.cboListCol7.Location = New System.Drawing.Point(850, 140)
        cboListCol7.MaxLength = 20
        cboListCol7.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListCol7.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListCol7.MustBe = False
        Me.cboListCol7.Name = "cboListCol7"
        cboListCol7.ObjectJpName = ""
        cboListCol7.PressSearchMode = 0
        Me.cboListCol7.Size = New System.Drawing.Size(110, 20)
        cboListCol7.SplitChr = ":"
        cboListCol7.SplitMode = 0
        Me.cboListCol7.TabIndex = 76
        cboListCol7.Text = "0"
        cboListCol7.TextMode = 0
        cboListCol7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol7.Visible = False
        cboListCol7.ZenkakuOnly = False
        cboListCol7.Text = ""
        '
        'cboListCol6
        '
        cboListCol6.AllowLower = False
        cboListCol6.AllowNumber = False
        cboListCol6.AllowUpper = False
        cboListCol6.DecimalPlace = 0
        cboListCol6.FormatText = "###,###,###.##"
        cboListCol6.Fraction_Mode = False
        cboListCol6.FractionType = 1
        cboListCol6.HankakuOnly = False
        cboListCol6.HighlightText = True
        Me.cboListCol6.Location = New System.Drawing.Point(730, 140)
        cboListCol6.MaxLength = 20
        cboListCol6.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListCol6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListCol6.MustBe = False
        Me.cboListCol6.Name = "cboListCol6"
        cboListCol6.ObjectJpName = ""
        cboListCol6.PressSearchMode = 0
        Me.cboListCol6.Size = New System.Drawing.Size(120, 20)
        cboListCol6.SplitChr = ":"
        cboListCol6.SplitMode = 0
        Me.cboListCol6.TabIndex = 74
        cboListCol6.Text = "0"
        cboListCol6.TextMode = 0
        cboListCol6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol6.Visible = False
        cboListCol6.ZenkakuOnly = False
        cboListCol6.Text = ""
        '
        'cboListCol5
        '
        cboListCol5.AllowLower = False
        cboListCol5.AllowNumber = False
        cboListCol5.AllowUpper = False
        cboListCol5.DecimalPlace = 0
        cboListCol5.FormatText = "###,###,###.##"
        cboListCol5.Fraction_Mode = False
        cboListCol5.FractionType = 1
        cboListCol5.HankakuOnly = False
        cboListCol5.HighlightText = True
        Me.cboListCol5.Location = New System.Drawing.Point(610, 140)
        cboListCol5.MaxLength = 20
        cboListCol5.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListCol5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListCol5.MustBe = False
        Me.cboListCol5.Name = "cboListCol5"
        cboListCol5.ObjectJpName = ""
        cboListCol5.PressSearchMode = 0
        Me.cboListCol5.Size = New System.Drawing.Size(120, 20)
        cboListCol5.SplitChr = ":"
        cboListCol5.SplitMode = 0
        Me.cboListCol5.TabIndex = 72
        cboListCol5.Text = "0"
        cboListCol5.TextMode = 0
        cboListCol5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol5.Visible = False
        cboListCol5.ZenkakuOnly = False
        cboListCol5.Text = ""
        '
        'cboListCol4
        '
        cboListCol4.AllowLower = False
        cboListCol4.AllowNumber = False
        cboListCol4.AllowUpper = False
        cboListCol4.DecimalPlace = 0
        cboListCol4.FormatText = "###,###,###.##"
        cboListCol4.Fraction_Mode = False
        cboListCol4.FractionType = 1
        cboListCol4.HankakuOnly = False
        cboListCol4.HighlightText = True
        Me.cboListCol4.Location = New System.Drawing.Point(510, 160)
        cboListCol4.MaxLength = 20
        cboListCol4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListCol4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListCol4.MustBe = False
        Me.cboListCol4.Name = "cboListCol4"
        cboListCol4.ObjectJpName = ""
        cboListCol4.PressSearchMode = 0
        Me.cboListCol4.Size = New System.Drawing.Size(100, 20)
        cboListCol4.SplitChr = ":"
        cboListCol4.SplitMode = 0
        Me.cboListCol4.TabIndex = 70
        cboListCol4.Text = "0"
        cboListCol4.TextMode = 0
        cboListCol4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol4.Visible = False
        cboListCol4.ZenkakuOnly = False
        cboListCol4.Text = ""
        '
        'cboListCol3
        '
        cboListCol3.AllowLower = False
        cboListCol3.AllowNumber = False
        cboListCol3.AllowUpper = False
        cboListCol3.DecimalPlace = 0
        cboListCol3.FormatText = "###,###,###.##"
        cboListCol3.Fraction_Mode = False
        cboListCol3.FractionType = 1
        cboListCol3.HankakuOnly = False
        cboListCol3.HighlightText = True
        Me.cboListCol3.Location = New System.Drawing.Point(510, 140)
        cboListCol3.MaxLength = 20
        cboListCol3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListCol3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListCol3.MustBe = False
        Me.cboListCol3.Name = "cboListCol3"
        cboListCol3.ObjectJpName = ""
        cboListCol3.PressSearchMode = 0
        Me.cboListCol3.Size = New System.Drawing.Size(100, 20)
        cboListCol3.SplitChr = ":"
        cboListCol3.SplitMode = 0
        Me.cboListCol3.TabIndex = 68
        cboListCol3.Text = "0"
        cboListCol3.TextMode = 0
        cboListCol3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol3.Visible = False
        cboListCol3.ZenkakuOnly = False
        cboListCol3.Text = ""
        '
        'cboListCol1
        '
        cboListCol1.AllowLower = False
        cboListCol1.AllowNumber = False
        cboListCol1.AllowUpper = False
        cboListCol1.DecimalPlace = 0
        cboListCol1.FormatText = "###,###,###.##"
        cboListCol1.Fraction_Mode = False
        cboListCol1.FractionType = 1
        cboListCol1.HankakuOnly = False
        cboListCol1.HighlightText = True
        Me.cboListCol1.Location = New System.Drawing.Point(410, 140)
        cboListCol1.MaxLength = 20
        cboListCol1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListCol1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListCol1.MustBe = False
        Me.cboListCol1.Name = "cboListCol1"
        cboListCol1.ObjectJpName = ""
        cboListCol1.PressSearchMode = 0
        Me.cboListCol1.Size = New System.Drawing.Size(100, 20)
        cboListCol1.SplitChr = ":"
        cboListCol1.SplitMode = 0
        Me.cboListCol1.TabIndex = 64
        cboListCol1.Text = "0"
        cboListCol1.TextMode = 0
        cboListCol1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListCol1.Visible = False
        cboListCol1.ZenkakuOnly = False
        cboListCol1.Text = ""
        '
        'cboListColZ
        '
        cboListColZ.AllowLower = False
        cboListColZ.AllowNumber = False
        cboListColZ.AllowUpper = False
        cboListColZ.DecimalPlace = 0
        cboListColZ.FormatText = "###,###,###.##"
        cboListColZ.Fraction_Mode = False
        cboListColZ.FractionType = 1
        cboListColZ.HankakuOnly = False
        cboListColZ.HighlightText = True
        Me.cboListColZ.Location = New System.Drawing.Point(310, 160)
        cboListColZ.MaxLength = 20
        cboListColZ.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListColZ.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListColZ.MustBe = False
        Me.cboListColZ.Name = "cboListColZ"
        cboListColZ.ObjectJpName = ""
        cboListColZ.PressSearchMode = 0
        Me.cboListColZ.Size = New System.Drawing.Size(100, 20)
        cboListColZ.SplitChr = ":"
        cboListColZ.SplitMode = 0
        Me.cboListColZ.TabIndex = 62
        cboListColZ.Text = "0"
        cboListColZ.TextMode = 0
        cboListColZ.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListColZ.Visible = False
        cboListColZ.ZenkakuOnly = False
        cboListColZ.Text = ""
        '
        'cboListColY
        '
        cboListColY.AllowLower = False
        cboListColY.AllowNumber = False
        cboListColY.AllowUpper = False
        cboListColY.DecimalPlace = 0
        cboListColY.FormatText = "###,###,###.##"
        cboListColY.Fraction_Mode = False
        cboListColY.FractionType = 1
        cboListColY.HankakuOnly = False
        cboListColY.HighlightText = True
        Me.cboListColY.Location = New System.Drawing.Point(310, 140)
        cboListColY.MaxLength = 20
        cboListColY.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListColY.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        cboListColY.MustBe = False
        Me.cboListColY.Name = "cboListColY"
        cboListColY.ObjectJpName = ""
        cboListColY.PressSearchMode = 0
        Me.cboListColY.Size = New System.Drawing.Size(100, 20)
        cboListColY.SplitChr = ":"
        cboListColY.SplitMode = 0
        Me.cboListColY.TabIndex = 60
        cboListColY.Text = "0"
        cboListColY.TextMode = 0
        cboListColY.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboListColY.Visible = False
        Me.cboListColY.ZenkakuOnly = False
        cboListColY.Text = ""
        '
        'txtListColB
        '
        txtListColB.AllowLower = False
        txtListColB.AllowNumber = False
        txtListColB.AllowUpper = False
        txtListColB.DecimalPlace = 0
        txtListColB.FormatText = "###,###,###.##"
        txtListColB.FractionMode = False
        txtListColB.FractionType = 1
        txtListColB.HankakuOnly = False
        txtListColB.HighlightText = True
        Me.txtListColB.Location = New System.Drawing.Point(10, 82)
        txtListColB.MaxLength = 20
        txtListColB.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColB.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColB.MustBe = False
        Me.txtListColB.Name = "txtListColB"
        txtListColB.ObjectJpName = ""
        Me.txtListColB.ReadOnly = True
        Me.txtListColB.Size = New System.Drawing.Size(100, 19)
        Me.txtListColB.TabIndex = 13
        txtListColB.TextMode = 0
        txtListColB.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColB.ZenkakuOnly = False
        '
        'txtListColC
        '
        txtListColC.AllowLower = False
        txtListColC.AllowNumber = False
        txtListColC.AllowUpper = False
        txtListColC.DecimalPlace = 0
        txtListColC.FormatText = "###,###,###.##"
        txtListColC.FractionMode = False
        txtListColC.FractionType = 1
        txtListColC.HankakuOnly = False
        txtListColC.HighlightText = True
        Me.txtListColC.Location = New System.Drawing.Point(110, 62)
        txtListColC.MaxLength = 20
        txtListColC.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColC.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColC.MustBe = False
        Me.txtListColC.Name = "txtListColC"
        txtListColC.ObjectJpName = ""
        Me.txtListColC.Size = New System.Drawing.Size(100, 19)
        Me.txtListColC.TabIndex = 15
        txtListColC.TextMode = 0
        txtListColC.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColC.ZenkakuOnly = False
        '
        'txtListColD
        '
        txtListColD.AllowLower = False
        txtListColD.AllowNumber = False
        txtListColD.AllowUpper = False
        txtListColD.DecimalPlace = 0
        txtListColD.FormatText = "###,###,###.##"
        txtListColD.FractionMode = False
        txtListColD.FractionType = 1
        txtListColD.HankakuOnly = False
        txtListColD.HighlightText = True
        Me.txtListColD.Location = New System.Drawing.Point(110, 82)
        txtListColD.MaxLength = 20
        txtListColD.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColD.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColD.MustBe = False
        Me.txtListColD.Name = "txtListColD"
        txtListColD.ObjectJpName = ""
        Me.txtListColD.Size = New System.Drawing.Size(100, 19)
        Me.txtListColD.TabIndex = 17
        txtListColD.TextMode = 0
        txtListColD.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColD.ZenkakuOnly = False
        '
        'txtListColA
        '
        txtListColA.AllowLower = False
        txtListColA.AllowNumber = False
        txtListColA.AllowUpper = False
        txtListColA.DecimalPlace = 0
        txtListColA.FormatText = "###,###,###.##"
        txtListColA.FractionMode = False
        txtListColA.FractionType = 1
        txtListColA.HankakuOnly = False
        txtListColA.HighlightText = True
        Me.txtListColA.Location = New System.Drawing.Point(10, 62)
        txtListColA.MaxLength = 20
        txtListColA.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColA.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColA.MustBe = False
        Me.txtListColA.Name = "txtListColA"
        txtListColA.ObjectJpName = ""
        Me.txtListColA.Size = New System.Drawing.Size(100, 19)
        Me.txtListColA.TabIndex = 11
        txtListColA.TextMode = 0
        txtListColA.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColA.ZenkakuOnly = False
        '
        'txtListColR
        '
        txtListColR.AllowLower = False
        txtListColR.AllowNumber = False
        txtListColR.AllowUpper = False
        txtListColR.DecimalPlace = 0
        txtListColR.FormatText = "###,###,###.##"
        txtListColR.FractionMode = False
        txtListColR.FractionType = 1
        txtListColR.HankakuOnly = False
        txtListColR.HighlightText = True
        Me.txtListColR.Location = New System.Drawing.Point(860, 82)
        txtListColR.MaxLength = 20
        txtListColR.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColR.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColR.MustBe = False
        Me.txtListColR.Name = "txtListColR"
        txtListColR.ObjectJpName = ""
        Me.txtListColR.Size = New System.Drawing.Size(100, 19)
        Me.txtListColR.TabIndex = 45
        txtListColR.TextMode = 0
        txtListColR.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColR.ZenkakuOnly = False
        '
        'txtListColQ
        '
        txtListColQ.AllowLower = False
        txtListColQ.AllowNumber = False
        txtListColQ.AllowUpper = False
        txtListColQ.DecimalPlace = 0
        txtListColQ.FormatText = "###,###,###.##"
        txtListColQ.FractionMode = False
        txtListColQ.FractionType = 1
        txtListColQ.HankakuOnly = False
        txtListColQ.HighlightText = True
        Me.txtListColQ.Location = New System.Drawing.Point(860, 62)
        txtListColQ.MaxLength = 20
        txtListColQ.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColQ.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColQ.MustBe = False
        Me.txtListColQ.Name = "txtListColQ"
        txtListColQ.ObjectJpName = ""
        Me.txtListColQ.Size = New System.Drawing.Size(100, 19)
        Me.txtListColQ.TabIndex = 43
        txtListColQ.Text = "8888888888888"
        txtListColQ.TextMode = 0
        txtListColQ.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColQ.ZenkakuOnly = False
        '
        'txtListColE
        '
        txtListColE.AllowLower = False
        txtListColE.AllowNumber = False
        txtListColE.AllowUpper = False
        txtListColE.DecimalPlace = 0
        txtListColE.FormatText = "###,###,###.##"
        txtListColE.FractionMode = False
        txtListColE.FractionType = 1
        txtListColE.HankakuOnly = False
        txtListColE.HighlightText = True
        Me.txtListColE.Location = New System.Drawing.Point(210, 62)
        txtListColE.MaxLength = 20
        txtListColE.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColE.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColE.MustBe = False
        Me.txtListColE.Name = "txtListColE"
        txtListColE.ObjectJpName = ""
        Me.txtListColE.Size = New System.Drawing.Size(100, 19)
        Me.txtListColE.TabIndex = 19
        txtListColE.TextMode = 0
        txtListColE.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColE.ZenkakuOnly = False
        '
        'txtListColF
        '
        txtListColF.AllowLower = False
        txtListColF.AllowNumber = False
        txtListColF.AllowUpper = False
        txtListColF.DecimalPlace = 0
        txtListColF.FormatText = "###,###,###.##"
        txtListColF.FractionMode = False
        txtListColF.FractionType = 1
        txtListColF.HankakuOnly = False
        txtListColF.HighlightText = True
        Me.txtListColF.Location = New System.Drawing.Point(210, 82)
        txtListColF.MaxLength = 20
        txtListColF.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColF.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColF.MustBe = False
        Me.txtListColF.Name = "txtListColF"
        txtListColF.ObjectJpName = ""
        Me.txtListColF.ReadOnly = True
        Me.txtListColF.Size = New System.Drawing.Size(100, 19)
        Me.txtListColF.TabIndex = 21
        txtListColF.TextMode = 0
        txtListColF.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColF.ZenkakuOnly = False
        '
        'txtListColG
        '
        txtListColG.AllowLower = False
        txtListColG.AllowNumber = False
        txtListColG.AllowUpper = False
        txtListColG.DecimalPlace = 0
        txtListColG.FormatText = "###,###,###.##"
        txtListColG.FractionMode = False
        txtListColG.FractionType = 1
        txtListColG.HankakuOnly = False
        txtListColG.HighlightText = True
        Me.txtListColG.Location = New System.Drawing.Point(310, 62)
        txtListColG.MaxLength = 20
        txtListColG.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColG.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColG.MustBe = False
        Me.txtListColG.Name = "txtListColG"
        txtListColG.ObjectJpName = ""
        Me.txtListColG.Size = New System.Drawing.Size(100, 19)
        Me.txtListColG.TabIndex = 23
        txtListColG.TextMode = 0
        txtListColG.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColG.ZenkakuOnly = False
        '
        'txtListColH
        '
        txtListColH.AllowLower = False
        txtListColH.AllowNumber = False
        txtListColH.AllowUpper = False
        txtListColH.DecimalPlace = 0
        txtListColH.FormatText = "###,###,###.##"
        txtListColH.FractionMode = False
        txtListColH.FractionType = 1
        txtListColH.HankakuOnly = False
        txtListColH.HighlightText = True
        Me.txtListColH.Location = New System.Drawing.Point(310, 82)
        txtListColH.MaxLength = 20
        txtListColH.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColH.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColH.MustBe = False
        Me.txtListColH.Name = "txtListColH"
        txtListColH.ObjectJpName = ""
        Me.txtListColH.Size = New System.Drawing.Size(100, 19)
        Me.txtListColH.TabIndex = 25
        txtListColH.TextMode = 0
        txtListColH.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColH.ZenkakuOnly = False
        '
        'txtListColP
        '
        txtListColP.AllowLower = False
        txtListColP.AllowNumber = False
        txtListColP.AllowUpper = False
        txtListColP.DecimalPlace = 0
        txtListColP.FormatText = "###,###,###.##"
        txtListColP.FractionMode = False
        txtListColP.FractionType = 1
        txtListColP.HankakuOnly = False
        txtListColP.HighlightText = True
        Me.txtListColP.Location = New System.Drawing.Point(750, 82)
        txtListColP.MaxLength = 20
        txtListColP.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColP.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColP.MustBe = False
        Me.txtListColP.Name = "txtListColP"
        txtListColP.ObjectJpName = ""
        Me.txtListColP.ReadOnly = True
        Me.txtListColP.Size = New System.Drawing.Size(110, 19)
        Me.txtListColP.TabIndex = 41
        txtListColP.TextMode = 0
        txtListColP.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColP.ZenkakuOnly = False
        '
        'txtListColN
        '
        txtListColN.AllowLower = False
        txtListColN.AllowNumber = False
        txtListColN.AllowUpper = False
        txtListColN.DecimalPlace = 0
        txtListColN.FormatText = "###,###,###.##"
        txtListColN.FractionMode = False
        txtListColN.FractionType = 1
        txtListColN.HankakuOnly = False
        txtListColN.HighlightText = True
        Me.txtListColN.Location = New System.Drawing.Point(630, 82)
        txtListColN.MaxLength = 20
        txtListColN.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColN.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColN.MustBe = False
        Me.txtListColN.Name = "txtListColN"
        txtListColN.ObjectJpName = ""
        Me.txtListColN.ReadOnly = True
        Me.txtListColN.Size = New System.Drawing.Size(120, 19)
        Me.txtListColN.TabIndex = 37
        txtListColN.TextMode = 0
        txtListColN.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColN.ZenkakuOnly = False
        '
        'txtListColL
        '
        txtListColL.AllowLower = False
        txtListColL.AllowNumber = False
        txtListColL.AllowUpper = False
        txtListColL.DecimalPlace = 0
        txtListColL.FormatText = "###,###,###.##"
        txtListColL.FractionMode = False
        txtListColL.FractionType = 1
        txtListColL.HankakuOnly = False
        txtListColL.HighlightText = True
        Me.txtListColL.Location = New System.Drawing.Point(510, 82)
        txtListColL.MaxLength = 20
        txtListColL.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColL.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColL.MustBe = False
        Me.txtListColL.Name = "txtListColL"
        txtListColL.ObjectJpName = ""
        Me.txtListColL.ReadOnly = True
        Me.txtListColL.Size = New System.Drawing.Size(120, 19)
        Me.txtListColL.TabIndex = 33
        txtListColL.TextMode = 0
        txtListColL.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColL.ZenkakuOnly = False
        '
        'txtListColI
        '
        txtListColI.AllowLower = False
        txtListColI.AllowNumber = False
        txtListColI.AllowUpper = False
        txtListColI.DecimalPlace = 0
        txtListColI.FormatText = "###,###,###.##"
        txtListColI.FractionMode = False
        txtListColI.FractionType = 1
        txtListColI.HankakuOnly = False
        txtListColI.HighlightText = True
        Me.txtListColI.Location = New System.Drawing.Point(410, 62)
        txtListColI.MaxLength = 20
        txtListColI.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColI.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColI.MustBe = False
        Me.txtListColI.Name = "txtListColI"
        txtListColI.ObjectJpName = ""
        Me.txtListColI.Size = New System.Drawing.Size(100, 19)
        Me.txtListColI.TabIndex = 27
        txtListColI.TextMode = 0
        txtListColI.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColI.ZenkakuOnly = False
        '
        'txtListColJ
        '
        txtListColJ.AllowLower = False
        txtListColJ.AllowNumber = False
        txtListColJ.AllowUpper = False
        txtListColJ.DecimalPlace = 0
        txtListColJ.FormatText = "###,###,###.##"
        txtListColJ.FractionMode = False
        txtListColJ.FractionType = 1
        txtListColJ.HankakuOnly = False
        txtListColJ.HighlightText = True
        Me.txtListColJ.Location = New System.Drawing.Point(410, 82)
        txtListColJ.MaxLength = 20
        txtListColJ.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColJ.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColJ.MustBe = False
        Me.txtListColJ.Name = "txtListColJ"
        txtListColJ.ObjectJpName = ""
        Me.txtListColJ.Size = New System.Drawing.Size(100, 19)
        Me.txtListColJ.TabIndex = 29
        txtListColJ.TextMode = 0
        txtListColJ.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColJ.ZenkakuOnly = False
        '
        'txtListColK
        '
        txtListColK.AllowLower = False
        txtListColK.AllowNumber = False
        txtListColK.AllowUpper = False
        txtListColK.DecimalPlace = 0
        txtListColK.FormatText = "###,###,###.##"
        txtListColK.FractionMode = False
        txtListColK.FractionType = 1
        txtListColK.HankakuOnly = False
        txtListColK.HighlightText = True
        Me.txtListColK.Location = New System.Drawing.Point(510, 62)
        txtListColK.MaxLength = 20
        txtListColK.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColK.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColK.MustBe = False
        Me.txtListColK.Name = "txtListColK"
        txtListColK.ObjectJpName = ""
        Me.txtListColK.Size = New System.Drawing.Size(120, 19)
        Me.txtListColK.TabIndex = 31
        txtListColK.TextMode = 0
        txtListColK.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColK.ZenkakuOnly = False
        '
        'txtListColM
        '
        txtListColM.AllowLower = False
        txtListColM.AllowNumber = False
        txtListColM.AllowUpper = False
        txtListColM.DecimalPlace = 0
        txtListColM.FormatText = "###,###,###.##"
        txtListColM.FractionMode = False
        txtListColM.FractionType = 1
        txtListColM.HankakuOnly = False
        txtListColM.HighlightText = True
        Me.txtListColM.Location = New System.Drawing.Point(630, 62)
        txtListColM.MaxLength = 20
        txtListColM.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColM.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColM.MustBe = False
        Me.txtListColM.Name = "txtListColM"
        txtListColM.ObjectJpName = ""
        Me.txtListColM.Size = New System.Drawing.Size(120, 19)
        Me.txtListColM.TabIndex = 35
        txtListColM.TextMode = 0
        txtListColM.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColM.ZenkakuOnly = False
        '
        'txtListColO
        '
        txtListColO.AllowLower = False
        txtListColO.AllowNumber = False
        txtListColO.AllowUpper = False
        txtListColO.DecimalPlace = 0
        txtListColO.FormatText = "###,###,###.##"
        txtListColO.FractionMode = False
        txtListColO.FractionType = 1
        txtListColO.HankakuOnly = False
        txtListColO.HighlightText = True
        Me.txtListColO.Location = New System.Drawing.Point(750, 62)
        txtListColO.MaxLength = 20
        txtListColO.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColO.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColO.MustBe = False
        Me.txtListColO.Name = "txtListColO"
        txtListColO.ObjectJpName = ""
        Me.txtListColO.Size = New System.Drawing.Size(110, 19)
        Me.txtListColO.TabIndex = 39
        txtListColO.TextMode = 0
        txtListColO.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColO.ZenkakuOnly = False
        '
        'txtListColS
        '
        txtListColS.AllowLower = False
        txtListColS.AllowNumber = False
        txtListColS.AllowUpper = False
        txtListColS.DecimalPlace = 0
        txtListColS.FormatText = "###,###,###.##"
        txtListColS.FractionMode = False
        txtListColS.FractionType = 1
        txtListColS.HankakuOnly = False
        txtListColS.HighlightText = True
        Me.txtListColS.Location = New System.Drawing.Point(10, 140)
        txtListColS.MaxLength = 20
        txtListColS.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColS.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColS.MustBe = False
        Me.txtListColS.Name = "txtListColS"
        txtListColS.ObjectJpName = ""
        Me.txtListColS.Size = New System.Drawing.Size(100, 19)
        Me.txtListColS.TabIndex = 47
        txtListColS.TextMode = 0
        txtListColS.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColS.ZenkakuOnly = False
        '
        'txtListColU
        '
        txtListColU.AllowLower = False
        txtListColU.AllowNumber = False
        txtListColU.AllowUpper = False
        txtListColU.DecimalPlace = 0
        txtListColU.FormatText = "###,###,###.##"
        txtListColU.FractionMode = False
        txtListColU.FractionType = 1
        txtListColU.HankakuOnly = False
        txtListColU.HighlightText = True
        Me.txtListColU.Location = New System.Drawing.Point(110, 140)
        txtListColU.MaxLength = 20
        txtListColU.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColU.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColU.MustBe = False
        Me.txtListColU.Name = "txtListColU"
        txtListColU.ObjectJpName = ""
        Me.txtListColU.Size = New System.Drawing.Size(100, 19)
        Me.txtListColU.TabIndex = 51
        txtListColU.Text = "20070515"
        txtListColU.TextMode = 0
        txtListColU.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColU.ZenkakuOnly = False
        '
        'txtListColT
        '
        txtListColT.AllowLower = False
        txtListColT.AllowNumber = False
        txtListColT.AllowUpper = False
        txtListColT.DecimalPlace = 0
        txtListColT.FormatText = "###,###,###.##"
        txtListColT.FractionMode = False
        txtListColT.FractionType = 1
        txtListColT.HankakuOnly = False
        txtListColT.HighlightText = True
        Me.txtListColT.Location = New System.Drawing.Point(10, 160)
        txtListColT.MaxLength = 20
        txtListColT.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColT.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColT.MustBe = False
        Me.txtListColT.Name = "txtListColT"
        txtListColT.ObjectJpName = ""
        Me.txtListColT.Size = New System.Drawing.Size(100, 19)
        Me.txtListColT.TabIndex = 49
        txtListColT.TextMode = 0
        txtListColT.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColT.ZenkakuOnly = False
        '
        'txtListColV
        '
        txtListColV.AllowLower = False
        txtListColV.AllowNumber = False
        txtListColV.AllowUpper = False
        txtListColV.DecimalPlace = 0
        txtListColV.FormatText = "###,###,###.##"
        txtListColV.FractionMode = False
        txtListColV.FractionType = 1
        txtListColV.HankakuOnly = False
        txtListColV.HighlightText = True
        Me.txtListColV.Location = New System.Drawing.Point(110, 160)
        txtListColV.MaxLength = 20
        txtListColV.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColV.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColV.MustBe = False
        Me.txtListColV.Name = "txtListColV"
        txtListColV.ObjectJpName = ""
        Me.txtListColV.Size = New System.Drawing.Size(100, 19)
        Me.txtListColV.TabIndex = 53
        txtListColV.TextMode = 0
        txtListColV.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColV.ZenkakuOnly = False
        '
        'txtListCol6
        '
        txtListCol6.AllowLower = False
        txtListCol6.AllowNumber = False
        txtListCol6.AllowUpper = False
        txtListCol6.DecimalPlace = 0
        txtListCol6.FormatText = "###,###,###.##"
        txtListCol6.FractionMode = False
        txtListCol6.FractionType = 1
        txtListCol6.HankakuOnly = False
        txtListCol6.HighlightText = True
        Me.txtListCol6.Location = New System.Drawing.Point(730, 140)
        txtListCol6.MaxLength = 20
        txtListCol6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListCol6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListCol6.MustBe = False
        Me.txtListCol6.Name = "txtListCol6"
        txtListCol6.ObjectJpName = ""
        Me.txtListCol6.Size = New System.Drawing.Size(120, 19)
        Me.txtListCol6.TabIndex = 73
        txtListCol6.TextMode = 0
        txtListCol6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListCol6.ZenkakuOnly = False
        '
        'txtListCol5
        '
        txtListCol5.AllowLower = False
        txtListCol5.AllowNumber = False
        txtListCol5.AllowUpper = False
        txtListCol5.DecimalPlace = 0
        txtListCol5.FormatText = "###,###,###.##"
        txtListCol5.FractionMode = False
        txtListCol5.FractionType = 1
        txtListCol5.HankakuOnly = False
        txtListCol5.HighlightText = True
        Me.txtListCol5.Location = New System.Drawing.Point(610, 140)
        txtListCol5.MaxLength = 20
        txtListCol5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListCol5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListCol5.MustBe = False
        Me.txtListCol5.Name = "txtListCol5"
        txtListCol5.ObjectJpName = ""
        Me.txtListCol5.Size = New System.Drawing.Size(120, 19)
        Me.txtListCol5.TabIndex = 71
        txtListCol5.TextMode = 0
        txtListCol5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListCol5.ZenkakuOnly = False
        '
        'txtListCol7
        '
        txtListCol7.AllowLower = False
        txtListCol7.AllowNumber = False
        txtListCol7.AllowUpper = False
        txtListCol7.DecimalPlace = 0
        txtListCol7.FormatText = "###,###,###.##"
        txtListCol7.FractionMode = False
        txtListCol7.FractionType = 1
        txtListCol7.HankakuOnly = False
        txtListCol7.HighlightText = True
        Me.txtListCol7.Location = New System.Drawing.Point(850, 140)
        txtListCol7.MaxLength = 20
        txtListCol7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListCol7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListCol7.MustBe = False
        Me.txtListCol7.Name = "txtListCol7"
        txtListCol7.ObjectJpName = ""
        Me.txtListCol7.Size = New System.Drawing.Size(110, 19)
        Me.txtListCol7.TabIndex = 75
        txtListCol7.TextMode = 0
        txtListCol7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListCol7.ZenkakuOnly = False
        '
        'txtListCol8
        '
        txtListCol8.AllowLower = False
        txtListCol8.AllowNumber = False
        txtListCol8.AllowUpper = False
        txtListCol8.DecimalPlace = 0
        txtListCol8.FormatText = "###,###,###.##"
        txtListCol8.FractionMode = False
        txtListCol8.FractionType = 1
        txtListCol8.HankakuOnly = False
        txtListCol8.HighlightText = True
        Me.txtListCol8.Location = New System.Drawing.Point(610, 160)
        txtListCol8.MaxLength = 20
        txtListCol8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListCol8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListCol8.MustBe = False
        Me.txtListCol8.Name = "txtListCol8"
        txtListCol8.ObjectJpName = ""
        Me.txtListCol8.Size = New System.Drawing.Size(350, 19)
        Me.txtListCol8.TabIndex = 77
        txtListCol8.TextMode = 0
        txtListCol8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListCol8.ZenkakuOnly = False
        '
        'txtListCol2
        '
        txtListCol2.AllowLower = False
        txtListCol2.AllowNumber = False
        txtListCol2.AllowUpper = False
        txtListCol2.DecimalPlace = 0
        txtListCol2.FormatText = "###,###,###.##"
        txtListCol2.FractionMode = False
        txtListCol2.FractionType = 1
        txtListCol2.HankakuOnly = False
        txtListCol2.HighlightText = True
        Me.txtListCol2.Location = New System.Drawing.Point(410, 160)
        txtListCol2.MaxLength = 20
        txtListCol2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListCol2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListCol2.MustBe = False
        Me.txtListCol2.Name = "txtListCol2"
        txtListCol2.ObjectJpName = ""
        Me.txtListCol2.Size = New System.Drawing.Size(100, 19)
        Me.txtListCol2.TabIndex = 65
        txtListCol2.TextMode = 0
        txtListCol2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListCol2.ZenkakuOnly = False
        '
        'txtListColW
        '
        txtListColW.AllowLower = False
        txtListColW.AllowNumber = False
        txtListColW.AllowUpper = False
        txtListColW.DecimalPlace = 0
        txtListColW.FormatText = "###,###,###.##"
        txtListColW.FractionMode = False
        txtListColW.FractionType = 1
        txtListColW.HankakuOnly = False
        txtListColW.HighlightText = True
        Me.txtListColW.Location = New System.Drawing.Point(210, 140)
        txtListColW.MaxLength = 20
        txtListColW.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColW.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColW.MustBe = False
        Me.txtListColW.Name = "txtListColW"
        txtListColW.ObjectJpName = ""
        Me.txtListColW.Size = New System.Drawing.Size(100, 19)
        Me.txtListColW.TabIndex = 55
        txtListColW.TextMode = 0
        txtListColW.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColW.ZenkakuOnly = False
        '
        'txtListColX
        '
        txtListColX.AllowLower = False
        txtListColX.AllowNumber = False
        txtListColX.AllowUpper = False
        txtListColX.DecimalPlace = 0
        txtListColX.FormatText = "###,###,###.##"
        txtListColX.FractionMode = False
        txtListColX.FractionType = 1
        txtListColX.HankakuOnly = False
        txtListColX.HighlightText = True
        Me.txtListColX.Location = New System.Drawing.Point(210, 160)
        txtListColX.MaxLength = 20
        txtListColX.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColX.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColX.MustBe = False
        Me.txtListColX.Name = "txtListColX"
        txtListColX.ObjectJpName = ""
        Me.txtListColX.Size = New System.Drawing.Size(100, 19)
        Me.txtListColX.TabIndex = 57
        txtListColX.TextMode = 0
        txtListColX.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColX.ZenkakuOnly = False
        '
        'txtListColZ
        '
        txtListColZ.AllowLower = False
        txtListColZ.AllowNumber = False
        txtListColZ.AllowUpper = False
        txtListColZ.DecimalPlace = 0
        txtListColZ.FormatText = "###,###,###.##"
        txtListColZ.FractionMode = False
        txtListColZ.FractionType = 1
        txtListColZ.HankakuOnly = False
        txtListColZ.HighlightText = True
        Me.txtListColZ.Location = New System.Drawing.Point(310, 160)
        txtListColZ.MaxLength = 20
        txtListColZ.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColZ.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColZ.MustBe = False
        Me.txtListColZ.Name = "txtListColZ"
        txtListColZ.ObjectJpName = ""
        Me.txtListColZ.Size = New System.Drawing.Size(100, 19)
        Me.txtListColZ.TabIndex = 61
        txtListColZ.TextMode = 0
        txtListColZ.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColZ.ZenkakuOnly = False
        '
        'txtListCol1
        '
        txtListCol1.AllowLower = False
        txtListCol1.AllowNumber = False
        txtListCol1.AllowUpper = False
        txtListCol1.DecimalPlace = 0
        txtListCol1.FormatText = "###,###,###.##"
        txtListCol1.FractionMode = False
        txtListCol1.FractionType = 1
        txtListCol1.HankakuOnly = False
        txtListCol1.HighlightText = True
        Me.txtListCol1.Location = New System.Drawing.Point(410, 140)
        txtListCol1.MaxLength = 20
        txtListCol1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListCol1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListCol1.MustBe = False
        Me.txtListCol1.Name = "txtListCol1"
        txtListCol1.ObjectJpName = ""
        Me.txtListCol1.Size = New System.Drawing.Size(100, 19)
        Me.txtListCol1.TabIndex = 63
        txtListCol1.TextMode = 0
        txtListCol1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListCol1.ZenkakuOnly = False
        '
        'txtListCol3
        '
        txtListCol3.AllowLower = False
        txtListCol3.AllowNumber = False
        txtListCol3.AllowUpper = False
        txtListCol3.DecimalPlace = 0
        txtListCol3.FormatText = "###,###,###.##"
        txtListCol3.FractionMode = False
        txtListCol3.FractionType = 1
        txtListCol3.HankakuOnly = False
        txtListCol3.HighlightText = True
        Me.txtListCol3.Location = New System.Drawing.Point(510, 140)
        txtListCol3.MaxLength = 20
        txtListCol3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListCol3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListCol3.MustBe = False
        Me.txtListCol3.Name = "txtListCol3"
        txtListCol3.ObjectJpName = ""
        Me.txtListCol3.Size = New System.Drawing.Size(100, 19)
        Me.txtListCol3.TabIndex = 67
        txtListCol3.TextMode = 0
        txtListCol3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListCol3.ZenkakuOnly = False
        '
        'txtListCol4
        '
        txtListCol4.AllowLower = False
        txtListCol4.AllowNumber = False
        txtListCol4.AllowUpper = False
        txtListCol4.DecimalPlace = 0
        txtListCol4.FormatText = "###,###,###.##"
        txtListCol4.FractionMode = False
        txtListCol4.FractionType = 1
        txtListCol4.HankakuOnly = False
        txtListCol4.HighlightText = True
        Me.txtListCol4.Location = New System.Drawing.Point(510, 160)
        txtListCol4.MaxLength = 20
        txtListCol4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListCol4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListCol4.MustBe = False
        Me.txtListCol4.Name = "txtListCol4"
        txtListCol4.ObjectJpName = ""
        Me.txtListCol4.Size = New System.Drawing.Size(100, 19)
        Me.txtListCol4.TabIndex = 69
        txtListCol4.TextMode = 0
        txtListCol4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListCol4.ZenkakuOnly = False
        '
        'txtListColY
        '
        txtListColY.AllowLower = False
        txtListColY.AllowNumber = False
        txtListColY.AllowUpper = False
        txtListColY.DecimalPlace = 0
        txtListColY.FormatText = "###,###,###.##"
        txtListColY.FractionMode = False
        txtListColY.FractionType = 1
        txtListColY.HankakuOnly = False
        txtListColY.HighlightText = True
        Me.txtListColY.Location = New System.Drawing.Point(310, 140)
        txtListColY.MaxLength = 20
        txtListColY.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtListColY.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtListColY.MustBe = False
        Me.txtListColY.Name = "txtListColY"
        txtListColY.ObjectJpName = ""
        Me.txtListColY.Size = New System.Drawing.Size(100, 19)
        Me.txtListColY.TabIndex = 59
        txtListColY.TextMode = 0
        txtListColY.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtListColY.ZenkakuOnly = False
        '
        'txtDetailKey
        '
        txtDetailKey.AllowLower = False
        txtDetailKey.AllowNumber = False
        txtDetailKey.AllowUpper = False
        txtDetailKey.DecimalPlace = 0
        txtDetailKey.FormatText = "###,###,###.##"
        txtDetailKey.FractionMode = False
        txtDetailKey.FractionType = 1
        txtDetailKey.HankakuOnly = False
        txtDetailKey.HighlightText = True
        Me.txtDetailKey.Location = New System.Drawing.Point(40, 32)
        txtDetailKey.MaxLength = 20
        txtDetailKey.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        txtDetailKey.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        txtDetailKey.MustBe = False
        Me.txtDetailKey.Name = "txtDetailKey"
        txtDetailKey.ObjectJpName = ""
        Me.txtDetailKey.Size = New System.Drawing.Size(32, 19)
        Me.txtDetailKey.TabIndex = 585
        txtDetailKey.TextMode = 0
        txtDetailKey.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        txtDetailKey.ZenkakuOnly = False
        '
        'grpDetails
        '
        Me.grpDetails.BackColor = System.Drawing.Color.Transparent
        Me.grpDetails.Controls.Add(Me.lblDetailN)
        Me.grpDetails.Controls.Add(Me.lblDetailM)
        Me.grpDetails.Controls.Add(Me.lblNo)
        Me.grpDetails.Controls.Add(Me.txtTotal3)
        Me.grpDetails.Controls.Add(Me.txtTotal2)
        Me.grpDetails.Controls.Add(Me.txtTotal1)
        Me.grpDetails.Controls.Add(Me.lblTotal3)
        Me.grpDetails.Controls.Add(Me.lblTotal2)
        Me.grpDetails.Controls.Add(Me.lblTotal1)
        Me.grpDetails.Controls.Add(Me.ScrollBar)
        Me.grpDetails.Controls.Add(Me.lblDetailL)
        Me.grpDetails.Controls.Add(Me.lblDetailJ)
        Me.grpDetails.Controls.Add(Me.lblDetailT)
        Me.grpDetails.Controls.Add(Me.lblDetailH)
        Me.grpDetails.Controls.Add(Me.lblDetailF)
        Me.grpDetails.Controls.Add(Me.lblDetailS)
        Me.grpDetails.Controls.Add(Me.lblDetailK)
        Me.grpDetails.Controls.Add(Me.lblDetailI)
        Me.grpDetails.Controls.Add(Me.lblDetailE)
        Me.grpDetails.Controls.Add(Me.lblDetailC)
        Me.grpDetails.Controls.Add(Me.lblDetailB)
        Me.grpDetails.Controls.Add(Me.lblDetailR)
        Me.grpDetails.Controls.Add(Me.lblDetailQ)
        Me.grpDetails.Controls.Add(Me.lblDetailP)
        Me.grpDetails.Controls.Add(Me.lblDetailO)
        Me.grpDetails.Controls.Add(Me.lblDetailG)
        Me.grpDetails.Controls.Add(Me.lblDetailD)
        Me.grpDetails.Controls.Add(Me.lblDetailA)
        Me.grpDetails.Controls.Add(Me.txtDetailP1)
        Me.grpDetails.Controls.Add(Me.txtDetailO1)
        Me.grpDetails.Controls.Add(Me.txtDetailL1)
        Me.grpDetails.Controls.Add(Me.txtDetailK1)
        Me.grpDetails.Controls.Add(Me.txtDetailJ1)
        Me.grpDetails.Controls.Add(Me.txtDetailI1)
        Me.grpDetails.Controls.Add(Me.txtDetailN1)
        Me.grpDetails.Controls.Add(Me.txtDetailM1)
        Me.grpDetails.Controls.Add(Me.txtDetailS1)
        Me.grpDetails.Controls.Add(Me.txtDetailR1)
        Me.grpDetails.Controls.Add(Me.txtDetailQ1)
        Me.grpDetails.Controls.Add(Me.txtDetailT1)
        Me.grpDetails.Controls.Add(Me.txtDetailD1)
        Me.grpDetails.Controls.Add(Me.txtDetailB1)
        Me.grpDetails.Controls.Add(Me.txtDetailC1)
        Me.grpDetails.Controls.Add(Me.txtDetailA1)
        Me.grpDetails.Controls.Add(Me.txtNo1)
        Me.grpDetails.Controls.Add(Me.txtDetailF1)
    End Sub

#End Region

End Class
