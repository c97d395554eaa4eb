Partial Public Class frmBaseDetails
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Me.cboDetailC3.Text = "0"
        Me.cboDetailC3.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.cboDetailC3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailC3.Visible = False
        Me.cboDetailC3.ZenkakuOnly = False
        '
        'cboDetailG3
        '
        Me.cboDetailG3.AllowLower = False
        Me.cboDetailG3.AllowNumber = False
        Me.cboDetailG3.AllowUpper = False
        Me.cboDetailG3.DecimalPlace = 0
        Me.cboDetailG3.FormatText = "###,###,###.##"
        Me.cboDetailG3.Fraction_Mode = False
        Me.cboDetailG3.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.cboDetailG3.HankakuOnly = False
        Me.cboDetailG3.HighlightText = True
        Me.cboDetailG3.Location = New System.Drawing.Point(430, 146)
        Me.cboDetailG3.MaxLength = 20
        Me.cboDetailG3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailG3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailG3.MustBe = False
        Me.cboDetailG3.Name = "cboDetailG3"
        Me.cboDetailG3.ObjectJpName = ""
        Me.cboDetailG3.PressSearchMode = CCLR004_02.CCEnums.PressSearchMode.ReturnTextData
        Me.cboDetailG3.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailG3.SplitChr = ":"
        Me.cboDetailG3.SplitMode = CCLR004_02.CCEnums.SplitMode.None
        Me.cboDetailG3.TabIndex = 314
        Me.cboDetailG3.Tag = "cboDetailG"
        Me.cboDetailG3.Text = "0"
        Me.cboDetailG3.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.cboDetailG3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailG3.Visible = False
        Me.cboDetailG3.ZenkakuOnly = False
        '
        'cboDetailE3
        '
        Me.cboDetailE3.AllowLower = False
        Me.cboDetailE3.AllowNumber = False
        Me.cboDetailE3.AllowUpper = False
        Me.cboDetailE3.DecimalPlace = 0
        Me.cboDetailE3.FormatText = "###,###,###.##"
        Me.cboDetailE3.Fraction_Mode = False
        Me.cboDetailE3.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.cboDetailE3.HankakuOnly = False
        Me.cboDetailE3.HighlightText = True
        Me.cboDetailE3.Location = New System.Drawing.Point(360, 146)
        Me.cboDetailE3.MaxLength = 20
        Me.cboDetailE3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailE3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailE3.MustBe = False
        Me.cboDetailE3.Name = "cboDetailE3"
        Me.cboDetailE3.ObjectJpName = ""
        Me.cboDetailE3.PressSearchMode = CCLR004_02.CCEnums.PressSearchMode.ReturnTextData
        Me.cboDetailE3.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailE3.SplitChr = ":"
        Me.cboDetailE3.SplitMode = CCLR004_02.CCEnums.SplitMode.None
        Me.cboDetailE3.TabIndex = 310
        Me.cboDetailE3.Tag = "cboDetailE"
        Me.cboDetailE3.Text = "0"
        Me.cboDetailE3.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.cboDetailE3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailE3.Visible = False
        Me.cboDetailE3.ZenkakuOnly = False
        '
        'cboDetailF3
        '
        Me.cboDetailF3.AllowLower = False
        Me.cboDetailF3.AllowNumber = False
        Me.cboDetailF3.AllowUpper = False
        Me.cboDetailF3.DecimalPlace = 0
        Me.cboDetailF3.FormatText = "###,###,###.##"
        Me.cboDetailF3.Fraction_Mode = False
        Me.cboDetailF3.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.cboDetailF3.HankakuOnly = False
        Me.cboDetailF3.HighlightText = True
        Me.cboDetailF3.Location = New System.Drawing.Point(360, 166)
        Me.cboDetailF3.MaxLength = 20
        Me.cboDetailF3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailF3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailF3.MustBe = False
        Me.cboDetailF3.Name = "cboDetailF3"
        Me.cboDetailF3.ObjectJpName = ""
        Me.cboDetailF3.PressSearchMode = CCLR004_02.CCEnums.PressSearchMode.ReturnTextData
        Me.cboDetailF3.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailF3.SplitChr = ":"
        Me.cboDetailF3.SplitMode = CCLR004_02.CCEnums.SplitMode.None
        Me.cboDetailF3.TabIndex = 312
        Me.cboDetailF3.Tag = "cboDetailF"
        Me.cboDetailF3.Text = "0"
        Me.cboDetailF3.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.cboDetailF3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailF3.Visible = False
        Me.cboDetailF3.ZenkakuOnly = False
        '
        'cboDetailH3
        '
        Me.cboDetailH3.AllowLower = False
        Me.cboDetailH3.AllowNumber = False
        Me.cboDetailH3.AllowUpper = False
        Me.cboDetailH3.DecimalPlace = 0
        Me.cboDetailH3.FormatText = "###,###,###.##"
        Me.cboDetailH3.Fraction_Mode = False
        Me.cboDetailH3.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.cboDetailH3.HankakuOnly = False
        Me.cboDetailH3.HighlightText = True
        Me.cboDetailH3.Location = New System.Drawing.Point(430, 166)
        Me.cboDetailH3.MaxLength = 20
        Me.cboDetailH3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailH3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailH3.MustBe = False
        Me.cboDetailH3.Name = "cboDetailH3"
        Me.cboDetailH3.ObjectJpName = ""
        Me.cboDetailH3.PressSearchMode = CCLR004_02.CCEnums.PressSearchMode.ReturnTextData
        Me.cboDetailH3.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailH3.SplitChr = ":"
        Me.cboDetailH3.SplitMode = CCLR004_02.CCEnums.SplitMode.None
        Me.cboDetailH3.TabIndex = 316
        Me.cboDetailH3.Tag = "cboDetailH"
        Me.cboDetailH3.Text = "0"
        Me.cboDetailH3.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.cboDetailH3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailH3.Visible = False
        Me.cboDetailH3.ZenkakuOnly = False
        '
        'cboDetailR3
        '
        Me.cboDetailR3.AllowLower = False
        Me.cboDetailR3.AllowNumber = False
        Me.cboDetailR3.AllowUpper = False
        Me.cboDetailR3.DecimalPlace = 0
        Me.cboDetailR3.FormatText = "###,###,###.##"
        Me.cboDetailR3.Fraction_Mode = False
        Me.cboDetailR3.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.cboDetailR3.HankakuOnly = False
        Me.cboDetailR3.HighlightText = True
        Me.cboDetailR3.Location = New System.Drawing.Point(790, 166)
        Me.cboDetailR3.MaxLength = 20
        Me.cboDetailR3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailR3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailR3.MustBe = False
        Me.cboDetailR3.Name = "cboDetailR3"
        Me.cboDetailR3.ObjectJpName = ""
        Me.cboDetailR3.PressSearchMode = CCLR004_02.CCEnums.PressSearchMode.ReturnTextData
        Me.cboDetailR3.Size = New System.Drawing.Size(80, 20)
        Me.cboDetailR3.SplitChr = ":"
        Me.cboDetailR3.SplitMode = CCLR004_02.CCEnums.SplitMode.None
        Me.cboDetailR3.TabIndex = 336
        Me.cboDetailR3.Tag = "cboDetailR"
        Me.cboDetailR3.Text = "0"
        Me.cboDetailR3.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.cboDetailR3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailR3.Visible = False
        Me.cboDetailR3.ZenkakuOnly = False
        '
        'cboDetailQ3
        '
        Me.cboDetailQ3.AllowLower = False
        Me.cboDetailQ3.AllowNumber = False
        Me.cboDetailQ3.AllowUpper = False
        Me.cboDetailQ3.DecimalPlace = 0
        Me.cboDetailQ3.FormatText = "###,###,###.##"
        Me.cboDetailQ3.Fraction_Mode = False
        Me.cboDetailQ3.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.cboDetailQ3.HankakuOnly = False
        Me.cboDetailQ3.HighlightText = True
        Me.cboDetailQ3.Location = New System.Drawing.Point(790, 146)
        Me.cboDetailQ3.MaxLength = 20
        Me.cboDetailQ3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailQ3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailQ3.MustBe = False
        Me.cboDetailQ3.Name = "cboDetailQ3"
        Me.cboDetailQ3.ObjectJpName = ""
        Me.cboDetailQ3.PressSearchMode = CCLR004_02.CCEnums.PressSearchMode.ReturnTextData
        Me.cboDetailQ3.Size = New System.Drawing.Size(80, 20)
        Me.cboDetailQ3.SplitChr = ":"
        Me.cboDetailQ3.SplitMode = CCLR004_02.CCEnums.SplitMode.None
        Me.cboDetailQ3.TabIndex = 334
        Me.cboDetailQ3.Tag = "cboDetailQ"
        Me.cboDetailQ3.Text = "0"
        Me.cboDetailQ3.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.cboDetailQ3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailQ3.Visible = False
        Me.cboDetailQ3.ZenkakuOnly = False
        '
        'cboDetailT3
        '
        Me.cboDetailT3.AllowLower = False
        Me.cboDetailT3.AllowNumber = False
        Me.cboDetailT3.AllowUpper = False
        Me.cboDetailT3.DecimalPlace = 0
        Me.cboDetailT3.FormatText = "###,###,###.##"
        Me.cboDetailT3.Fraction_Mode = False
        Me.cboDetailT3.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.cboDetailT3.HankakuOnly = False
        Me.cboDetailT3.HighlightText = True
        Me.cboDetailT3.Location = New System.Drawing.Point(870, 166)
        Me.cboDetailT3.MaxLength = 20
        Me.cboDetailT3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailT3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailT3.MustBe = False
        Me.cboDetailT3.Name = "cboDetailT3"
        Me.cboDetailT3.ObjectJpName = ""
        Me.cboDetailT3.PressSearchMode = CCLR004_02.CCEnums.PressSearchMode.ReturnTextData
        Me.cboDetailT3.Size = New System.Drawing.Size(90, 20)
        Me.cboDetailT3.SplitChr = ":"
        Me.cboDetailT3.SplitMode = CCLR004_02.CCEnums.SplitMode.None
        Me.cboDetailT3.TabIndex = 340
        Me.cboDetailT3.Tag = "cboDetailT"
        Me.cboDetailT3.Text = "0"
        Me.cboDetailT3.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.cboDetailT3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailT3.Visible = False
        Me.cboDetailT3.ZenkakuOnly = False
        '
        'cboDetailS3
        '
        Me.cboDetailS3.AllowLower = False
        Me.cboDetailS3.AllowNumber = False
        Me.cboDetailS3.AllowUpper = False
        Me.cboDetailS3.DecimalPlace = 0
        Me.cboDetailS3.FormatText = "###,###,###.##"
        Me.cboDetailS3.Fraction_Mode = False
        Me.cboDetailS3.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.cboDetailS3.HankakuOnly = False
        Me.cboDetailS3.HighlightText = True
        Me.cboDetailS3.Location = New System.Drawing.Point(870, 146)
        Me.cboDetailS3.MaxLength = 20
        Me.cboDetailS3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailS3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailS3.MustBe = False
        Me.cboDetailS3.Name = "cboDetailS3"
        Me.cboDetailS3.ObjectJpName = ""
        Me.cboDetailS3.PressSearchMode = CCLR004_02.CCEnums.PressSearchMode.ReturnTextData
        Me.cboDetailS3.Size = New System.Drawing.Size(90, 20)
        Me.cboDetailS3.SplitChr = ":"
        Me.cboDetailS3.SplitMode = CCLR004_02.CCEnums.SplitMode.None
        Me.cboDetailS3.TabIndex = 338
        Me.cboDetailS3.Tag = "cboDetailS"
        Me.cboDetailS3.Text = "0"
        Me.cboDetailS3.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.cboDetailS3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailS3.Visible = False
        Me.cboDetailS3.ZenkakuOnly = False
        '
        'Pfix3
        '
        Me.Pfix3.BackColor = System.Drawing.Color.Crimson
        Me.Pfix3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pfix3.Location = New System.Drawing.Point(10, 146)
        Me.Pfix3.Name = "Pfix3"
        Me.Pfix3.Size = New System.Drawing.Size(950, 44)
        Me.Pfix3.TabIndex = 807
        Me.Pfix3.TabStop = False
        Me.Pfix3.Visible = False
        '
        'txtDetailD4
        '
        Me.txtDetailD4.AllowLower = False
        Me.txtDetailD4.AllowNumber = False
        Me.txtDetailD4.AllowUpper = False
        Me.txtDetailD4.DecimalPlace = 0
        Me.txtDetailD4.FormatText = "###,###,###.##"
        Me.txtDetailD4.FractionMode = False
        Me.txtDetailD4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailD4.HankakuOnly = False
        Me.txtDetailD4.HighlightText = True
        Me.txtDetailD4.Location = New System.Drawing.Point(12, 208)
        Me.txtDetailD4.MaxLength = 20
        Me.txtDetailD4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailD4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailD4.MustBe = False
        Me.txtDetailD4.Name = "txtDetailD4"
        Me.txtDetailD4.ObjectJpName = ""
        Me.txtDetailD4.ReadOnly = True
        Me.txtDetailD4.Size = New System.Drawing.Size(328, 19)
        Me.txtDetailD4.TabIndex = 407
        Me.txtDetailD4.Tag = "txtDetailD"
        Me.txtDetailD4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailD4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailD4.ZenkakuOnly = False
        '
        'txtDetailB4
        '
        Me.txtDetailB4.AllowLower = False
        Me.txtDetailB4.AllowNumber = False
        Me.txtDetailB4.AllowUpper = False
        Me.txtDetailB4.DecimalPlace = 0
        Me.txtDetailB4.FormatText = "###,###,###.##"
        Me.txtDetailB4.FractionMode = False
        Me.txtDetailB4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailB4.HankakuOnly = False
        Me.txtDetailB4.HighlightText = True
        Me.txtDetailB4.Location = New System.Drawing.Point(121, 188)
        Me.txtDetailB4.MaxLength = 20
        Me.txtDetailB4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailB4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailB4.MustBe = False
        Me.txtDetailB4.Name = "txtDetailB4"
        Me.txtDetailB4.ObjectJpName = ""
        Me.txtDetailB4.Size = New System.Drawing.Size(109, 19)
        Me.txtDetailB4.TabIndex = 403
        Me.txtDetailB4.Tag = "txtDetailB"
        Me.txtDetailB4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailB4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailB4.ZenkakuOnly = False
        '
        'txtDetailC4
        '
        Me.txtDetailC4.AllowLower = False
        Me.txtDetailC4.AllowNumber = False
        Me.txtDetailC4.AllowUpper = False
        Me.txtDetailC4.DecimalPlace = 0
        Me.txtDetailC4.FormatText = "###,###,###.##"
        Me.txtDetailC4.FractionMode = False
        Me.txtDetailC4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailC4.HankakuOnly = False
        Me.txtDetailC4.HighlightText = True
        Me.txtDetailC4.Location = New System.Drawing.Point(230, 188)
        Me.txtDetailC4.MaxLength = 20
        Me.txtDetailC4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC4.MustBe = False
        Me.txtDetailC4.Name = "txtDetailC4"
        Me.txtDetailC4.ObjectJpName = ""
        Me.txtDetailC4.Size = New System.Drawing.Size(110, 19)
        Me.txtDetailC4.TabIndex = 405
        Me.txtDetailC4.Tag = "txtDetailC"
        Me.txtDetailC4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailC4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC4.ZenkakuOnly = False
        '
        'txtDetailA4
        '
        Me.txtDetailA4.AllowLower = False
        Me.txtDetailA4.AllowNumber = False
        Me.txtDetailA4.AllowUpper = False
        Me.txtDetailA4.DecimalPlace = 0
        Me.txtDetailA4.FormatText = "###,###,###.##"
        Me.txtDetailA4.FractionMode = False
        Me.txtDetailA4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailA4.HankakuOnly = False
        Me.txtDetailA4.HighlightText = True
        Me.txtDetailA4.Location = New System.Drawing.Point(12, 188)
        Me.txtDetailA4.MaxLength = 20
        Me.txtDetailA4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailA4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailA4.MustBe = False
        Me.txtDetailA4.Name = "txtDetailA4"
        Me.txtDetailA4.ObjectJpName = ""
        Me.txtDetailA4.Size = New System.Drawing.Size(109, 19)
        Me.txtDetailA4.TabIndex = 401
        Me.txtDetailA4.Tag = "txtDetailA"
        Me.txtDetailA4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailA4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailA4.ZenkakuOnly = False
        '
        'txtNo4
        '
        Me.txtNo4.AllowLower = False
        Me.txtNo4.AllowNumber = False
        Me.txtNo4.AllowUpper = False
        Me.txtNo4.DecimalPlace = 0
        Me.txtNo4.FormatText = "###,###,###.##"
        Me.txtNo4.FractionMode = False
        Me.txtNo4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtNo4.HankakuOnly = False
        Me.txtNo4.HighlightText = True
        Me.txtNo4.Location = New System.Drawing.Point(340, 188)
        Me.txtNo4.MaxLength = 20
        Me.txtNo4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtNo4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtNo4.Multiline = True
        Me.txtNo4.MustBe = False
        Me.txtNo4.Name = "txtNo4"
        Me.txtNo4.ObjectJpName = ""
        Me.txtNo4.ReadOnly = True
        Me.txtNo4.Size = New System.Drawing.Size(20, 40)
        Me.txtNo4.TabIndex = 777
        Me.txtNo4.Tag = "txtNo"
        Me.txtNo4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNo4.TextMode = CCLR004_02.CCEnums.TextMode.Normal
        Me.txtNo4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtNo4.ZenkakuOnly = False
        '
        'txtDetailF4
        '
        Me.txtDetailF4.AllowLower = False
        Me.txtDetailF4.AllowNumber = False
        Me.txtDetailF4.AllowUpper = False
        Me.txtDetailF4.DecimalPlace = 0
        Me.txtDetailF4.FormatText = "###,###,###.##"
        Me.txtDetailF4.FractionMode = False
        Me.txtDetailF4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailF4.HankakuOnly = False
        Me.txtDetailF4.HighlightText = True
        Me.txtDetailF4.Location = New System.Drawing.Point(360, 208)
        Me.txtDetailF4.MaxLength = 20
        Me.txtDetailF4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF4.MustBe = False
        Me.txtDetailF4.Name = "txtDetailF4"
        Me.txtDetailF4.ObjectJpName = ""
        Me.txtDetailF4.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailF4.TabIndex = 411
        Me.txtDetailF4.Tag = "txtDetailF"
        Me.txtDetailF4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailF4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF4.ZenkakuOnly = False
        '
        'txtDetailE4
        '
        Me.txtDetailE4.AllowLower = False
        Me.txtDetailE4.AllowNumber = False
        Me.txtDetailE4.AllowUpper = False
        Me.txtDetailE4.DecimalPlace = 0
        Me.txtDetailE4.FormatText = "###,###,###.##"
        Me.txtDetailE4.FractionMode = False
        Me.txtDetailE4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailE4.HankakuOnly = False
        Me.txtDetailE4.HighlightText = True
        Me.txtDetailE4.Location = New System.Drawing.Point(360, 188)
        Me.txtDetailE4.MaxLength = 20
        Me.txtDetailE4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE4.MustBe = False
        Me.txtDetailE4.Name = "txtDetailE4"
        Me.txtDetailE4.ObjectJpName = ""
        Me.txtDetailE4.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailE4.TabIndex = 409
        Me.txtDetailE4.Tag = "txtDetailE"
        Me.txtDetailE4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailE4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE4.ZenkakuOnly = False
        '
        'txtDetailG4
        '
        Me.txtDetailG4.AllowLower = False
        Me.txtDetailG4.AllowNumber = False
        Me.txtDetailG4.AllowUpper = False
        Me.txtDetailG4.DecimalPlace = 0
        Me.txtDetailG4.FormatText = "###,###,###.##"
        Me.txtDetailG4.FractionMode = False
        Me.txtDetailG4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailG4.HankakuOnly = False
        Me.txtDetailG4.HighlightText = True
        Me.txtDetailG4.Location = New System.Drawing.Point(430, 188)
        Me.txtDetailG4.MaxLength = 20
        Me.txtDetailG4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG4.MustBe = False
        Me.txtDetailG4.Name = "txtDetailG4"
        Me.txtDetailG4.ObjectJpName = ""
        Me.txtDetailG4.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailG4.TabIndex = 413
        Me.txtDetailG4.Tag = "txtDetailG"
        Me.txtDetailG4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailG4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG4.ZenkakuOnly = False
        '
        'txtDetailH4
        '
        Me.txtDetailH4.AllowLower = False
        Me.txtDetailH4.AllowNumber = False
        Me.txtDetailH4.AllowUpper = False
        Me.txtDetailH4.DecimalPlace = 0
        Me.txtDetailH4.FormatText = "###,###,###.##"
        Me.txtDetailH4.FractionMode = False
        Me.txtDetailH4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailH4.HankakuOnly = False
        Me.txtDetailH4.HighlightText = True
        Me.txtDetailH4.Location = New System.Drawing.Point(430, 208)
        Me.txtDetailH4.MaxLength = 20
        Me.txtDetailH4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH4.MustBe = False
        Me.txtDetailH4.Name = "txtDetailH4"
        Me.txtDetailH4.ObjectJpName = ""
        Me.txtDetailH4.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailH4.TabIndex = 415
        Me.txtDetailH4.Tag = "txtDetailH"
        Me.txtDetailH4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailH4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH4.ZenkakuOnly = False
        '
        'txtDetailP4
        '
        Me.txtDetailP4.AllowLower = False
        Me.txtDetailP4.AllowNumber = False
        Me.txtDetailP4.AllowUpper = False
        Me.txtDetailP4.DecimalPlace = 0
        Me.txtDetailP4.FormatText = "###,###,###.##"
        Me.txtDetailP4.FractionMode = False
        Me.txtDetailP4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailP4.HankakuOnly = False
        Me.txtDetailP4.HighlightText = True
        Me.txtDetailP4.Location = New System.Drawing.Point(710, 208)
        Me.txtDetailP4.MaxLength = 20
        Me.txtDetailP4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailP4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailP4.MustBe = False
        Me.txtDetailP4.Name = "txtDetailP4"
        Me.txtDetailP4.ObjectJpName = ""
        Me.txtDetailP4.Size = New System.Drawing.Size(80, 19)
        Me.txtDetailP4.TabIndex = 431
        Me.txtDetailP4.Tag = "txtDetailP"
        Me.txtDetailP4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailP4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailP4.ZenkakuOnly = False
        '
        'txtDetailO4
        '
        Me.txtDetailO4.AllowLower = False
        Me.txtDetailO4.AllowNumber = False
        Me.txtDetailO4.AllowUpper = False
        Me.txtDetailO4.DecimalPlace = 0
        Me.txtDetailO4.FormatText = "###,###,###.##"
        Me.txtDetailO4.FractionMode = False
        Me.txtDetailO4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailO4.HankakuOnly = False
        Me.txtDetailO4.HighlightText = True
        Me.txtDetailO4.Location = New System.Drawing.Point(710, 188)
        Me.txtDetailO4.MaxLength = 20
        Me.txtDetailO4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailO4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailO4.MustBe = False
        Me.txtDetailO4.Name = "txtDetailO4"
        Me.txtDetailO4.ObjectJpName = ""
        Me.txtDetailO4.Size = New System.Drawing.Size(80, 19)
        Me.txtDetailO4.TabIndex = 429
        Me.txtDetailO4.Tag = "txtDetailO"
        Me.txtDetailO4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailO4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailO4.ZenkakuOnly = False
        '
        'txtDetailL4
        '
        Me.txtDetailL4.AllowLower = False
        Me.txtDetailL4.AllowNumber = False
        Me.txtDetailL4.AllowUpper = False
        Me.txtDetailL4.DecimalPlace = 0
        Me.txtDetailL4.FormatText = "###,###,###.##"
        Me.txtDetailL4.FractionMode = False
        Me.txtDetailL4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailL4.HankakuOnly = False
        Me.txtDetailL4.HighlightText = True
        Me.txtDetailL4.Location = New System.Drawing.Point(570, 208)
        Me.txtDetailL4.MaxLength = 20
        Me.txtDetailL4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailL4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailL4.MustBe = False
        Me.txtDetailL4.Name = "txtDetailL4"
        Me.txtDetailL4.ObjectJpName = ""
        Me.txtDetailL4.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailL4.TabIndex = 423
        Me.txtDetailL4.Tag = "txtDetailL"
        Me.txtDetailL4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailL4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailL4.ZenkakuOnly = False
        '
        'txtDetailK4
        '
        Me.txtDetailK4.AllowLower = False
        Me.txtDetailK4.AllowNumber = False
        Me.txtDetailK4.AllowUpper = False
        Me.txtDetailK4.DecimalPlace = 0
        Me.txtDetailK4.FormatText = "###,###,###.##"
        Me.txtDetailK4.FractionMode = False
        Me.txtDetailK4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailK4.HankakuOnly = False
        Me.txtDetailK4.HighlightText = True
        Me.txtDetailK4.Location = New System.Drawing.Point(570, 188)
        Me.txtDetailK4.MaxLength = 20
        Me.txtDetailK4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailK4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailK4.MustBe = False
        Me.txtDetailK4.Name = "txtDetailK4"
        Me.txtDetailK4.ObjectJpName = ""
        Me.txtDetailK4.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailK4.TabIndex = 421
        Me.txtDetailK4.Tag = "txtDetailK"
        Me.txtDetailK4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailK4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailK4.ZenkakuOnly = False
        '
        'txtDetailI4
        '
        Me.txtDetailI4.AllowLower = False
        Me.txtDetailI4.AllowNumber = False
        Me.txtDetailI4.AllowUpper = False
        Me.txtDetailI4.DecimalPlace = 0
        Me.txtDetailI4.FormatText = "###,###,###.##"
        Me.txtDetailI4.FractionMode = False
        Me.txtDetailI4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailI4.HankakuOnly = False
        Me.txtDetailI4.HighlightText = True
        Me.txtDetailI4.Location = New System.Drawing.Point(500, 188)
        Me.txtDetailI4.MaxLength = 20
        Me.txtDetailI4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI4.MustBe = False
        Me.txtDetailI4.Name = "txtDetailI4"
        Me.txtDetailI4.ObjectJpName = ""
        Me.txtDetailI4.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailI4.TabIndex = 417
        Me.txtDetailI4.Tag = "txtDetailI"
        Me.txtDetailI4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailI4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI4.ZenkakuOnly = False
        '
        'txtDetailJ4
        '
        Me.txtDetailJ4.AllowLower = False
        Me.txtDetailJ4.AllowNumber = False
        Me.txtDetailJ4.AllowUpper = False
        Me.txtDetailJ4.DecimalPlace = 0
        Me.txtDetailJ4.FormatText = "###,###,###.##"
        Me.txtDetailJ4.FractionMode = False
        Me.txtDetailJ4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailJ4.HankakuOnly = False
        Me.txtDetailJ4.HighlightText = True
        Me.txtDetailJ4.Location = New System.Drawing.Point(500, 208)
        Me.txtDetailJ4.MaxLength = 20
        Me.txtDetailJ4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailJ4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailJ4.MustBe = False
        Me.txtDetailJ4.Name = "txtDetailJ4"
        Me.txtDetailJ4.ObjectJpName = ""
        Me.txtDetailJ4.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailJ4.TabIndex = 419
        Me.txtDetailJ4.Tag = "txtDetailJ"
        Me.txtDetailJ4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailJ4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailJ4.ZenkakuOnly = False
        '
        'txtDetailN4
        '
        Me.txtDetailN4.AllowLower = False
        Me.txtDetailN4.AllowNumber = False
        Me.txtDetailN4.AllowUpper = False
        Me.txtDetailN4.DecimalPlace = 0
        Me.txtDetailN4.FormatText = "###,###,###.##"
        Me.txtDetailN4.FractionMode = False
        Me.txtDetailN4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailN4.HankakuOnly = False
        Me.txtDetailN4.HighlightText = True
        Me.txtDetailN4.Location = New System.Drawing.Point(640, 208)
        Me.txtDetailN4.MaxLength = 20
        Me.txtDetailN4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailN4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailN4.MustBe = False
        Me.txtDetailN4.Name = "txtDetailN4"
        Me.txtDetailN4.ObjectJpName = ""
        Me.txtDetailN4.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailN4.TabIndex = 427
        Me.txtDetailN4.Tag = "txtDetailN"
        Me.txtDetailN4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailN4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailN4.ZenkakuOnly = False
        '
        'txtDetailM4
        '
        Me.txtDetailM4.AllowLower = False
        Me.txtDetailM4.AllowNumber = False
        Me.txtDetailM4.AllowUpper = False
        Me.txtDetailM4.DecimalPlace = 0
        Me.txtDetailM4.FormatText = "###,###,###.##"
        Me.txtDetailM4.FractionMode = False
        Me.txtDetailM4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailM4.HankakuOnly = False
        Me.txtDetailM4.HighlightText = True
        Me.txtDetailM4.Location = New System.Drawing.Point(640, 188)
        Me.txtDetailM4.MaxLength = 20
        Me.txtDetailM4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailM4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailM4.MustBe = False
        Me.txtDetailM4.Name = "txtDetailM4"
        Me.txtDetailM4.ObjectJpName = ""
        Me.txtDetailM4.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailM4.TabIndex = 425
        Me.txtDetailM4.Tag = "txtDetailM"
        Me.txtDetailM4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailM4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailM4.ZenkakuOnly = False
        '
        'txtDetailR4
        '
        Me.txtDetailR4.AllowLower = False
        Me.txtDetailR4.AllowNumber = False
        Me.txtDetailR4.AllowUpper = False
        Me.txtDetailR4.DecimalPlace = 0
        Me.txtDetailR4.FormatText = "###,###,###.##"
        Me.txtDetailR4.FractionMode = False
        Me.txtDetailR4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailR4.HankakuOnly = False
        Me.txtDetailR4.HighlightText = True
        Me.txtDetailR4.Location = New System.Drawing.Point(790, 208)
        Me.txtDetailR4.MaxLength = 20
        Me.txtDetailR4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailR4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailR4.MustBe = False
        Me.txtDetailR4.Name = "txtDetailR4"
        Me.txtDetailR4.ObjectJpName = ""
        Me.txtDetailR4.Size = New System.Drawing.Size(80, 19)
        Me.txtDetailR4.TabIndex = 435
        Me.txtDetailR4.Tag = "txtDetailR"
        Me.txtDetailR4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailR4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailR4.ZenkakuOnly = False
        '
        'txtDetailQ4
        '
        Me.txtDetailQ4.AllowLower = False
        Me.txtDetailQ4.AllowNumber = False
        Me.txtDetailQ4.AllowUpper = False
        Me.txtDetailQ4.DecimalPlace = 0
        Me.txtDetailQ4.FormatText = "###,###,###.##"
        Me.txtDetailQ4.FractionMode = False
        Me.txtDetailQ4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailQ4.HankakuOnly = False
        Me.txtDetailQ4.HighlightText = True
        Me.txtDetailQ4.Location = New System.Drawing.Point(790, 188)
        Me.txtDetailQ4.MaxLength = 20
        Me.txtDetailQ4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailQ4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailQ4.MustBe = False
        Me.txtDetailQ4.Name = "txtDetailQ4"
        Me.txtDetailQ4.ObjectJpName = ""
        Me.txtDetailQ4.Size = New System.Drawing.Size(80, 19)
        Me.txtDetailQ4.TabIndex = 433
        Me.txtDetailQ4.Tag = "txtDetailQ"
        Me.txtDetailQ4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailQ4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailQ4.ZenkakuOnly = False
        '
        'txtDetailT4
        '
        Me.txtDetailT4.AllowLower = False
        Me.txtDetailT4.AllowNumber = False
        Me.txtDetailT4.AllowUpper = False
        Me.txtDetailT4.DecimalPlace = 0
        Me.txtDetailT4.FormatText = "###,###,###.##"
        Me.txtDetailT4.FractionMode = False
        Me.txtDetailT4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailT4.HankakuOnly = False
        Me.txtDetailT4.HighlightText = True
        Me.txtDetailT4.Location = New System.Drawing.Point(870, 208)
        Me.txtDetailT4.MaxLength = 20
        Me.txtDetailT4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailT4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailT4.MustBe = False
        Me.txtDetailT4.Name = "txtDetailT4"
        Me.txtDetailT4.ObjectJpName = ""
        Me.txtDetailT4.Size = New System.Drawing.Size(90, 19)
        Me.txtDetailT4.TabIndex = 439
        Me.txtDetailT4.Tag = "txtDetailT"
        Me.txtDetailT4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailT4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailT4.ZenkakuOnly = False
        '
        'txtDetailS4
        '
        Me.txtDetailS4.AllowLower = False
        Me.txtDetailS4.AllowNumber = False
        Me.txtDetailS4.AllowUpper = False
        Me.txtDetailS4.DecimalPlace = 0
        Me.txtDetailS4.FormatText = "###,###,###.##"
        Me.txtDetailS4.FractionMode = False
        Me.txtDetailS4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailS4.HankakuOnly = False
        Me.txtDetailS4.HighlightText = True
        Me.txtDetailS4.Location = New System.Drawing.Point(870, 188)
        Me.txtDetailS4.MaxLength = 20
        Me.txtDetailS4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailS4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailS4.MustBe = False
        Me.txtDetailS4.Name = "txtDetailS4"
        Me.txtDetailS4.ObjectJpName = ""
        Me.txtDetailS4.Size = New System.Drawing.Size(90, 19)
        Me.txtDetailS4.TabIndex = 437
        Me.txtDetailS4.Tag = "txtDetailS"
        Me.txtDetailS4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailS4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailS4.ZenkakuOnly = False
        '
        'cboDetailC4
        '
        Me.cboDetailC4.AllowLower = False
        Me.cboDetailC4.AllowNumber = False
        Me.cboDetailC4.AllowUpper = False
        Me.cboDetailC4.DecimalPlace = 0
        Me.cboDetailC4.FormatText = "###,###,###.##"
        Me.cboDetailC4.Fraction_Mode = False
        Me.cboDetailC4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.cboDetailC4.HankakuOnly = False
        Me.cboDetailC4.HighlightText = True
        Me.cboDetailC4.Location = New System.Drawing.Point(230, 188)
        Me.cboDetailC4.MaxLength = 20
        Me.cboDetailC4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailC4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailC4.MustBe = False
        Me.cboDetailC4.Name = "cboDetailC4"
        Me.cboDetailC4.ObjectJpName = ""
        Me.cboDetailC4.PressSearchMode = CCLR004_02.CCEnums.PressSearchMode.ReturnTextData
        Me.cboDetailC4.Size = New System.Drawing.Size(109, 20)
        Me.cboDetailC4.SplitChr = ":"
        Me.cboDetailC4.SplitMode = CCLR004_02.CCEnums.SplitMode.None
        Me.cboDetailC4.TabIndex = 406
        Me.cboDetailC4.Tag = "cboDetailC"
        Me.cboDetailC4.Text = "0"
        Me.cboDetailC4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.cboDetailC4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailC4.Visible = False
        Me.cboDetailC4.ZenkakuOnly = False
        '
        'cboDetailG4
        '
        Me.cboDetailG4.AllowLower = False
        Me.cboDetailG4.AllowNumber = False
        Me.cboDetailG4.AllowUpper = False
        Me.cboDetailG4.DecimalPlace = 0
        Me.cboDetailG4.FormatText = "###,###,###.##"
        Me.cboDetailG4.Fraction_Mode = False
        Me.cboDetailG4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.cboDetailG4.HankakuOnly = False
        Me.cboDetailG4.HighlightText = True
        Me.cboDetailG4.Location = New System.Drawing.Point(430, 188)
        Me.cboDetailG4.MaxLength = 20
        Me.cboDetailG4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailG4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailG4.MustBe = False
        Me.cboDetailG4.Name = "cboDetailG4"
        Me.cboDetailG4.ObjectJpName = ""
        Me.cboDetailG4.PressSearchMode = CCLR004_02.CCEnums.PressSearchMode.ReturnTextData
        Me.cboDetailG4.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailG4.SplitChr = ":"
        Me.cboDetailG4.SplitMode = CCLR004_02.CCEnums.SplitMode.None
        Me.cboDetailG4.TabIndex = 414
        Me.cboDetailG4.Tag = "cboDetailG"
        Me.cboDetailG4.Text = "0"
        Me.cboDetailG4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.cboDetailG4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailG4.Visible = False
        Me.cboDetailG4.ZenkakuOnly = False
        '
        'cboDetailF4
        '
        Me.cboDetailF4.AllowLower = False
        Me.cboDetailF4.AllowNumber = False
        Me.cboDetailF4.AllowUpper = False
        Me.cboDetailF4.DecimalPlace = 0
        Me.cboDetailF4.FormatText = "###,###,###.##"
        Me.cboDetailF4.Fraction_Mode = False
        Me.cboDetailF4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.cboDetailF4.HankakuOnly = False
        Me.cboDetailF4.HighlightText = True
        Me.cboDetailF4.Location = New System.Drawing.Point(360, 208)
        Me.cboDetailF4.MaxLength = 20
        Me.cboDetailF4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailF4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailF4.MustBe = False
        Me.cboDetailF4.Name = "cboDetailF4"
        Me.cboDetailF4.ObjectJpName = ""
        Me.cboDetailF4.PressSearchMode = CCLR004_02.CCEnums.PressSearchMode.ReturnTextData
        Me.cboDetailF4.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailF4.SplitChr = ":"
        Me.cboDetailF4.SplitMode = CCLR004_02.CCEnums.SplitMode.None
        Me.cboDetailF4.TabIndex = 412
        Me.cboDetailF4.Tag = "cboDetailF"
        Me.cboDetailF4.Text = "0"
        Me.cboDetailF4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.cboDetailF4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailF4.Visible = False
        Me.cboDetailF4.ZenkakuOnly = False
        '
        'cboDetailE4
        '
        Me.cboDetailE4.AllowLower = False
        Me.cboDetailE4.AllowNumber = False
        Me.cboDetailE4.AllowUpper = False
        Me.cboDetailE4.DecimalPlace = 0
        Me.cboDetailE4.FormatText = "###,###,###.##"
        Me.cboDetailE4.Fraction_Mode = False
        Me.cboDetailE4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.cboDetailE4.HankakuOnly = False
        Me.cboDetailE4.HighlightText = True
        Me.cboDetailE4.Location = New System.Drawing.Point(360, 188)
        Me.cboDetailE4.MaxLength = 20
        Me.cboDetailE4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailE4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailE4.MustBe = False
        Me.cboDetailE4.Name = "cboDetailE4"
        Me.cboDetailE4.ObjectJpName = ""
        Me.cboDetailE4.PressSearchMode = CCLR004_02.CCEnums.PressSearchMode.ReturnTextData
        Me.cboDetailE4.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailE4.SplitChr = ":"
        Me.cboDetailE4.SplitMode = CCLR004_02.CCEnums.SplitMode.None
        Me.cboDetailE4.TabIndex = 410
        Me.cboDetailE4.Tag = "cboDetailE"
        Me.cboDetailE4.Text = "0"
        Me.cboDetailE4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.cboDetailE4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailE4.Visible = False
        Me.cboDetailE4.ZenkakuOnly = False
        '
        'cboDetailH4
        '
        Me.cboDetailH4.AllowLower = False
        Me.cboDetailH4.AllowNumber = False
        Me.cboDetailH4.AllowUpper = False
        Me.cboDetailH4.DecimalPlace = 0
        Me.cboDetailH4.FormatText = "###,###,###.##"
        Me.cboDetailH4.Fraction_Mode = False
        Me.cboDetailH4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.cboDetailH4.HankakuOnly = False
        Me.cboDetailH4.HighlightText = True
        Me.cboDetailH4.Location = New System.Drawing.Point(430, 208)
        Me.cboDetailH4.MaxLength = 20
        Me.cboDetailH4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailH4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailH4.MustBe = False
        Me.cboDetailH4.Name = "cboDetailH4"
        Me.cboDetailH4.ObjectJpName = ""
        Me.cboDetailH4.PressSearchMode = CCLR004_02.CCEnums.PressSearchMode.ReturnTextData
        Me.cboDetailH4.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailH4.SplitChr = ":"
        Me.cboDetailH4.SplitMode = CCLR004_02.CCEnums.SplitMode.None
        Me.cboDetailH4.TabIndex = 416
        Me.cboDetailH4.Tag = "cboDetailH"
        Me.cboDetailH4.Text = "0"
        Me.cboDetailH4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.cboDetailH4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailH4.Visible = False
        Me.cboDetailH4.ZenkakuOnly = False
        '
        'cboDetailR4
        '
        Me.cboDetailR4.AllowLower = False
        Me.cboDetailR4.AllowNumber = False
        Me.cboDetailR4.AllowUpper = False
        Me.cboDetailR4.DecimalPlace = 0
        Me.cboDetailR4.FormatText = "###,###,###.##"
        Me.cboDetailR4.Fraction_Mode = False
        Me.cboDetailR4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.cboDetailR4.HankakuOnly = False
        Me.cboDetailR4.HighlightText = True
        Me.cboDetailR4.Location = New System.Drawing.Point(790, 208)
        Me.cboDetailR4.MaxLength = 20
        Me.cboDetailR4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailR4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailR4.MustBe = False
        Me.cboDetailR4.Name = "cboDetailR4"
        Me.cboDetailR4.ObjectJpName = ""
        Me.cboDetailR4.PressSearchMode = CCLR004_02.CCEnums.PressSearchMode.ReturnTextData
        Me.cboDetailR4.Size = New System.Drawing.Size(80, 20)
        Me.cboDetailR4.SplitChr = ":"
        Me.cboDetailR4.SplitMode = CCLR004_02.CCEnums.SplitMode.None
        Me.cboDetailR4.TabIndex = 436
        Me.cboDetailR4.Tag = "cboDetailR"
        Me.cboDetailR4.Text = "0"
        Me.cboDetailR4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.cboDetailR4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailR4.Visible = False
        Me.cboDetailR4.ZenkakuOnly = False
        '
        'cboDetailQ4
        '
        Me.cboDetailQ4.AllowLower = False
        Me.cboDetailQ4.AllowNumber = False
        Me.cboDetailQ4.AllowUpper = False
        Me.cboDetailQ4.DecimalPlace = 0
        Me.cboDetailQ4.FormatText = "###,###,###.##"
        Me.cboDetailQ4.Fraction_Mode = False
        Me.cboDetailQ4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.cboDetailQ4.HankakuOnly = False
        Me.cboDetailQ4.HighlightText = True
        Me.cboDetailQ4.Location = New System.Drawing.Point(790, 188)
        Me.cboDetailQ4.MaxLength = 20
        Me.cboDetailQ4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailQ4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailQ4.MustBe = False
        Me.cboDetailQ4.Name = "cboDetailQ4"
        Me.cboDetailQ4.ObjectJpName = ""
        Me.cboDetailQ4.PressSearchMode = CCLR004_02.CCEnums.PressSearchMode.ReturnTextData
        Me.cboDetailQ4.Size = New System.Drawing.Size(80, 20)
        Me.cboDetailQ4.SplitChr = ":"
        Me.cboDetailQ4.SplitMode = CCLR004_02.CCEnums.SplitMode.None
        Me.cboDetailQ4.TabIndex = 434
        Me.cboDetailQ4.Tag = "cboDetailQ"
        Me.cboDetailQ4.Text = "0"
        Me.cboDetailQ4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.cboDetailQ4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailQ4.Visible = False
        Me.cboDetailQ4.ZenkakuOnly = False
        '
        'cboDetailT4
        '
        Me.cboDetailT4.AllowLower = False
        Me.cboDetailT4.AllowNumber = False
        Me.cboDetailT4.AllowUpper = False
        Me.cboDetailT4.DecimalPlace = 0
        Me.cboDetailT4.FormatText = "###,###,###.##"
        Me.cboDetailT4.Fraction_Mode = False
        Me.cboDetailT4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.cboDetailT4.HankakuOnly = False
        Me.cboDetailT4.HighlightText = True
        Me.cboDetailT4.Location = New System.Drawing.Point(870, 208)
        Me.cboDetailT4.MaxLength = 20
        Me.cboDetailT4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailT4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailT4.MustBe = False
        Me.cboDetailT4.Name = "cboDetailT4"
        Me.cboDetailT4.ObjectJpName = ""
        Me.cboDetailT4.PressSearchMode = CCLR004_02.CCEnums.PressSearchMode.ReturnTextData
        Me.cboDetailT4.Size = New System.Drawing.Size(90, 20)
        Me.cboDetailT4.SplitChr = ":"
        Me.cboDetailT4.SplitMode = CCLR004_02.CCEnums.SplitMode.None
        Me.cboDetailT4.TabIndex = 440
        Me.cboDetailT4.Tag = "cboDetailT"
        Me.cboDetailT4.Text = "0"
        Me.cboDetailT4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.cboDetailT4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailT4.Visible = False
        Me.cboDetailT4.ZenkakuOnly = False
        '
        'cboDetailS4
        '
        Me.cboDetailS4.AllowLower = False
        Me.cboDetailS4.AllowNumber = False
        Me.cboDetailS4.AllowUpper = False
        Me.cboDetailS4.DecimalPlace = 0
        Me.cboDetailS4.FormatText = "###,###,###.##"
        Me.cboDetailS4.Fraction_Mode = False
        Me.cboDetailS4.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.cboDetailS4.HankakuOnly = False
        Me.cboDetailS4.HighlightText = True
        Me.cboDetailS4.Location = New System.Drawing.Point(870, 188)
        Me.cboDetailS4.MaxLength = 20
        Me.cboDetailS4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailS4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailS4.MustBe = False
        Me.cboDetailS4.Name = "cboDetailS4"
        Me.cboDetailS4.ObjectJpName = ""
        Me.cboDetailS4.PressSearchMode = CCLR004_02.CCEnums.PressSearchMode.ReturnTextData
        Me.cboDetailS4.Size = New System.Drawing.Size(90, 20)
        Me.cboDetailS4.SplitChr = ":"
        Me.cboDetailS4.SplitMode = CCLR004_02.CCEnums.SplitMode.None
        Me.cboDetailS4.TabIndex = 438
        Me.cboDetailS4.Tag = "cboDetailS"
        Me.cboDetailS4.Text = "0"
        Me.cboDetailS4.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.cboDetailS4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailS4.Visible = False
        Me.cboDetailS4.ZenkakuOnly = False
        '
        'Pfix4
        '
        Me.Pfix4.BackColor = System.Drawing.Color.Crimson
        Me.Pfix4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pfix4.Location = New System.Drawing.Point(10, 188)
        Me.Pfix4.Name = "Pfix4"
        Me.Pfix4.Size = New System.Drawing.Size(950, 44)
        Me.Pfix4.TabIndex = 808
        Me.Pfix4.TabStop = False
        Me.Pfix4.Visible = False
        '
        'txtDetailD5
        '
        Me.txtDetailD5.AllowLower = False
        Me.txtDetailD5.AllowNumber = False
        Me.txtDetailD5.AllowUpper = False
        Me.txtDetailD5.DecimalPlace = 0
        Me.txtDetailD5.FormatText = "###,###,###.##"
        Me.txtDetailD5.FractionMode = False
        Me.txtDetailD5.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailD5.HankakuOnly = False
        Me.txtDetailD5.HighlightText = True
        Me.txtDetailD5.Location = New System.Drawing.Point(12, 250)
        Me.txtDetailD5.MaxLength = 20
        Me.txtDetailD5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailD5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailD5.MustBe = False
        Me.txtDetailD5.Name = "txtDetailD5"
        Me.txtDetailD5.ObjectJpName = ""
        Me.txtDetailD5.ReadOnly = True
        Me.txtDetailD5.Size = New System.Drawing.Size(328, 19)
        Me.txtDetailD5.TabIndex = 507
        Me.txtDetailD5.Tag = "txtDetailD"
        Me.txtDetailD5.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailD5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailD5.ZenkakuOnly = False
        '
        'txtDetailC5
        '
        Me.txtDetailC5.AllowLower = False
        Me.txtDetailC5.AllowNumber = False
        Me.txtDetailC5.AllowUpper = False
        Me.txtDetailC5.DecimalPlace = 0
        Me.txtDetailC5.FormatText = "###,###,###.##"
        Me.txtDetailC5.FractionMode = False
        Me.txtDetailC5.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailC5.HankakuOnly = False
        Me.txtDetailC5.HighlightText = True
        Me.txtDetailC5.Location = New System.Drawing.Point(230, 230)
        Me.txtDetailC5.MaxLength = 20
        Me.txtDetailC5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC5.MustBe = False
        Me.txtDetailC5.Name = "txtDetailC5"
        Me.txtDetailC5.ObjectJpName = ""
        Me.txtDetailC5.Size = New System.Drawing.Size(110, 19)
        Me.txtDetailC5.TabIndex = 505
        Me.txtDetailC5.Tag = "txtDetailC"
        Me.txtDetailC5.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailC5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC5.ZenkakuOnly = False
        '
        'txtDetailB5
        '
        Me.txtDetailB5.AllowLower = False
        Me.txtDetailB5.AllowNumber = False
        Me.txtDetailB5.AllowUpper = False
        Me.txtDetailB5.DecimalPlace = 0
        Me.txtDetailB5.FormatText = "###,###,###.##"
        Me.txtDetailB5.FractionMode = False
        Me.txtDetailB5.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailB5.HankakuOnly = False
        Me.txtDetailB5.HighlightText = True
        Me.txtDetailB5.Location = New System.Drawing.Point(121, 230)
        Me.txtDetailB5.MaxLength = 20
        Me.txtDetailB5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailB5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailB5.MustBe = False
        Me.txtDetailB5.Name = "txtDetailB5"
        Me.txtDetailB5.ObjectJpName = ""
        Me.txtDetailB5.Size = New System.Drawing.Size(109, 19)
        Me.txtDetailB5.TabIndex = 503
        Me.txtDetailB5.Tag = "txtDetailB"
        Me.txtDetailB5.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailB5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailB5.ZenkakuOnly = False
        '
        'txtDetailA5
        '
        Me.txtDetailA5.AllowLower = False
        Me.txtDetailA5.AllowNumber = False
        Me.txtDetailA5.AllowUpper = False
        Me.txtDetailA5.DecimalPlace = 0
        Me.txtDetailA5.FormatText = "###,###,###.##"
        Me.txtDetailA5.FractionMode = False
        Me.txtDetailA5.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailA5.HankakuOnly = False
        Me.txtDetailA5.HighlightText = True
        Me.txtDetailA5.Location = New System.Drawing.Point(12, 230)
        Me.txtDetailA5.MaxLength = 20
        Me.txtDetailA5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailA5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailA5.MustBe = False
        Me.txtDetailA5.Name = "txtDetailA5"
        Me.txtDetailA5.ObjectJpName = ""
        Me.txtDetailA5.Size = New System.Drawing.Size(109, 19)
        Me.txtDetailA5.TabIndex = 501
        Me.txtDetailA5.Tag = "txtDetailA"
        Me.txtDetailA5.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailA5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailA5.ZenkakuOnly = False
        '
        'txtNo5
        '
        Me.txtNo5.AllowLower = False
        Me.txtNo5.AllowNumber = False
        Me.txtNo5.AllowUpper = False
        Me.txtNo5.DecimalPlace = 0
        Me.txtNo5.FormatText = "###,###,###.##"
        Me.txtNo5.FractionMode = False
        Me.txtNo5.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtNo5.HankakuOnly = False
        Me.txtNo5.HighlightText = True
        Me.txtNo5.Location = New System.Drawing.Point(340, 230)
        Me.txtNo5.MaxLength = 20
        Me.txtNo5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtNo5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtNo5.Multiline = True
        Me.txtNo5.MustBe = False
        Me.txtNo5.Name = "txtNo5"
        Me.txtNo5.ObjectJpName = ""
        Me.txtNo5.ReadOnly = True
        Me.txtNo5.Size = New System.Drawing.Size(20, 40)
        Me.txtNo5.TabIndex = 778
        Me.txtNo5.Tag = "txtNo"
        Me.txtNo5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNo5.TextMode = CCLR004_02.CCEnums.TextMode.Normal
        Me.txtNo5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtNo5.ZenkakuOnly = False
        '
        'txtDetailE5
        '
        Me.txtDetailE5.AllowLower = False
        Me.txtDetailE5.AllowNumber = False
        Me.txtDetailE5.AllowUpper = False
        Me.txtDetailE5.DecimalPlace = 0
        Me.txtDetailE5.FormatText = "###,###,###.##"
        Me.txtDetailE5.FractionMode = False
        Me.txtDetailE5.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailE5.HankakuOnly = False
        Me.txtDetailE5.HighlightText = True
        Me.txtDetailE5.Location = New System.Drawing.Point(360, 230)
        Me.txtDetailE5.MaxLength = 20
        Me.txtDetailE5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE5.MustBe = False
        Me.txtDetailE5.Name = "txtDetailE5"
        Me.txtDetailE5.ObjectJpName = ""
        Me.txtDetailE5.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailE5.TabIndex = 509
        Me.txtDetailE5.Tag = "txtDetailE"
        Me.txtDetailE5.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailE5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE5.ZenkakuOnly = False
        '
        'txtDetailF5
        '
        Me.txtDetailF5.AllowLower = False
        Me.txtDetailF5.AllowNumber = False
        Me.txtDetailF5.AllowUpper = False
        Me.txtDetailF5.DecimalPlace = 0
        Me.txtDetailF5.FormatText = "###,###,###.##"
        Me.txtDetailF5.FractionMode = False
        Me.txtDetailF5.FractionType = CCLR004_02.CCEnums.FractionMode.round
        Me.txtDetailF5.HankakuOnly = False
        Me.txtDetailF5.HighlightText = True
        Me.txtDetailF5.Location = New System.Drawing.Point(360, 250)
        Me.txtDetailF5.MaxLength = 20
        Me.txtDetailF5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF5.MustBe = False
        Me.txtDetailF5.Name = "txtDetailF5"
        Me.txtDetailF5.ObjectJpName = ""
        Me.txtDetailF5.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailF5.TabIndex = 511
        Me.txtDetailF5.Tag = "txtDetailF"
        Me.txtDetailF5.TextMode = CCLR004_02.CCEnums.TextMode.Numeric
        Me.txtDetailF5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF5.ZenkakuOnly = False
        '
        'txtDetailG5
        '
        Me.txtDetailG5.AllowLower = False
        Me.txtDetailG5.AllowNumber = False
        Me.txtDetailG5.AllowUpper = False
        Me.txtDetailG5.DecimalPlace = 0
    End Sub

End Class
