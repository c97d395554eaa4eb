Partial Public Class frmBaseDetails
    Inherits System.Windows.Forms.Form

    <DebuggerStepThrough()>
    Private Sub InitializeComponentPart6()
        Me.txtDetailG5.FormatText = "###,###,###.##"
        Me.txtDetailG5.FractionMode = False
        Me.txtDetailG5.FractionType = 1
        Me.txtDetailG5.HankakuOnly = False
        Me.txtDetailG5.HighlightText = True
        Me.txtDetailG5.Location = New System.Drawing.Point(430, 230)
        Me.txtDetailG5.MaxLength = 20
        Me.txtDetailG5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG5.MustBe = False
        Me.txtDetailG5.Name = "txtDetailG5"
        Me.txtDetailG5.ObjectJpName = ""
        Me.txtDetailG5.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailG5.TabIndex = 513
        Me.txtDetailG5.Tag = "txtDetailG"
        Me.txtDetailG5.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailG5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG5.ZenkakuOnly = False
        '
        'txtDetailH5
        '
        Me.txtDetailH5.AllowLower = False
        Me.txtDetailH5.AllowNumber = False
        Me.txtDetailH5.AllowUpper = False
        Me.txtDetailH5.DecimalPlace = 0
        Me.txtDetailH5.FormatText = "###,###,###.##"
        Me.txtDetailH5.FractionMode = False
        Me.txtDetailH5.FractionType = 1
        Me.txtDetailH5.HankakuOnly = False
        Me.txtDetailH5.HighlightText = True
        Me.txtDetailH5.Location = New System.Drawing.Point(430, 250)
        Me.txtDetailH5.MaxLength = 20
        Me.txtDetailH5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH5.MustBe = False
        Me.txtDetailH5.Name = "txtDetailH5"
        Me.txtDetailH5.ObjectJpName = ""
        Me.txtDetailH5.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailH5.TabIndex = 515
        Me.txtDetailH5.Tag = "txtDetailH"
        Me.txtDetailH5.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailH5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH5.ZenkakuOnly = False
        '
        'txtDetailP5
        '
        Me.txtDetailP5.AllowLower = False
        Me.txtDetailP5.AllowNumber = False
        Me.txtDetailP5.AllowUpper = False
        Me.txtDetailP5.DecimalPlace = 0
        Me.txtDetailP5.FormatText = "###,###,###.##"
        Me.txtDetailP5.FractionMode = False
        Me.txtDetailP5.FractionType = 1
        Me.txtDetailP5.HankakuOnly = False
        Me.txtDetailP5.HighlightText = True
        Me.txtDetailP5.Location = New System.Drawing.Point(710, 250)
        Me.txtDetailP5.MaxLength = 20
        Me.txtDetailP5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailP5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailP5.MustBe = False
        Me.txtDetailP5.Name = "txtDetailP5"
        Me.txtDetailP5.ObjectJpName = ""
        Me.txtDetailP5.Size = New System.Drawing.Size(80, 19)
        Me.txtDetailP5.TabIndex = 531
        Me.txtDetailP5.Tag = "txtDetailP"
        Me.txtDetailP5.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailP5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailP5.ZenkakuOnly = False
        '
        'txtDetailO5
        '
        Me.txtDetailO5.AllowLower = False
        Me.txtDetailO5.AllowNumber = False
        Me.txtDetailO5.AllowUpper = False
        Me.txtDetailO5.DecimalPlace = 0
        Me.txtDetailO5.FormatText = "###,###,###.##"
        Me.txtDetailO5.FractionMode = False
        Me.txtDetailO5.FractionType = 1
        Me.txtDetailO5.HankakuOnly = False
        Me.txtDetailO5.HighlightText = True
        Me.txtDetailO5.Location = New System.Drawing.Point(710, 230)
        Me.txtDetailO5.MaxLength = 20
        Me.txtDetailO5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailO5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailO5.MustBe = False
        Me.txtDetailO5.Name = "txtDetailO5"
        Me.txtDetailO5.ObjectJpName = ""
        Me.txtDetailO5.Size = New System.Drawing.Size(80, 19)
        Me.txtDetailO5.TabIndex = 529
        Me.txtDetailO5.Tag = "txtDetailO"
        Me.txtDetailO5.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailO5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailO5.ZenkakuOnly = False
        '
        'txtDetailL5
        '
        Me.txtDetailL5.AllowLower = False
        Me.txtDetailL5.AllowNumber = False
        Me.txtDetailL5.AllowUpper = False
        Me.txtDetailL5.DecimalPlace = 0
        Me.txtDetailL5.FormatText = "###,###,###.##"
        Me.txtDetailL5.FractionMode = False
        Me.txtDetailL5.FractionType = 1
        Me.txtDetailL5.HankakuOnly = False
        Me.txtDetailL5.HighlightText = True
        Me.txtDetailL5.Location = New System.Drawing.Point(570, 250)
        Me.txtDetailL5.MaxLength = 20
        Me.txtDetailL5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailL5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailL5.MustBe = False
        Me.txtDetailL5.Name = "txtDetailL5"
        Me.txtDetailL5.ObjectJpName = ""
        Me.txtDetailL5.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailL5.TabIndex = 523
        Me.txtDetailL5.Tag = "txtDetailL"
        Me.txtDetailL5.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailL5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailL5.ZenkakuOnly = False
        '
        'txtDetailK5
        '
        Me.txtDetailK5.AllowLower = False
        Me.txtDetailK5.AllowNumber = False
        Me.txtDetailK5.AllowUpper = False
        Me.txtDetailK5.DecimalPlace = 0
        Me.txtDetailK5.FormatText = "###,###,###.##"
        Me.txtDetailK5.FractionMode = False
        Me.txtDetailK5.FractionType = 1
        Me.txtDetailK5.HankakuOnly = False
        Me.txtDetailK5.HighlightText = True
        Me.txtDetailK5.Location = New System.Drawing.Point(570, 230)
        Me.txtDetailK5.MaxLength = 20
        Me.txtDetailK5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailK5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailK5.MustBe = False
        Me.txtDetailK5.Name = "txtDetailK5"
        Me.txtDetailK5.ObjectJpName = ""
        Me.txtDetailK5.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailK5.TabIndex = 521
        Me.txtDetailK5.Tag = "txtDetailK"
        Me.txtDetailK5.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailK5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailK5.ZenkakuOnly = False
        '
        'txtDetailJ5
        '
        Me.txtDetailJ5.AllowLower = False
        Me.txtDetailJ5.AllowNumber = False
        Me.txtDetailJ5.AllowUpper = False
        Me.txtDetailJ5.DecimalPlace = 0
        Me.txtDetailJ5.FormatText = "###,###,###.##"
        Me.txtDetailJ5.FractionMode = False
        Me.txtDetailJ5.FractionType = 1
        Me.txtDetailJ5.HankakuOnly = False
        Me.txtDetailJ5.HighlightText = True
        Me.txtDetailJ5.Location = New System.Drawing.Point(500, 250)
        Me.txtDetailJ5.MaxLength = 20
        Me.txtDetailJ5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailJ5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailJ5.MustBe = False
        Me.txtDetailJ5.Name = "txtDetailJ5"
        Me.txtDetailJ5.ObjectJpName = ""
        Me.txtDetailJ5.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailJ5.TabIndex = 519
        Me.txtDetailJ5.Tag = "txtDetailJ"
        Me.txtDetailJ5.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailJ5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailJ5.ZenkakuOnly = False
        '
        'txtDetailI5
        '
        Me.txtDetailI5.AllowLower = False
        Me.txtDetailI5.AllowNumber = False
        Me.txtDetailI5.AllowUpper = False
        Me.txtDetailI5.DecimalPlace = 0
        Me.txtDetailI5.FormatText = "###,###,###.##"
        Me.txtDetailI5.FractionMode = False
        Me.txtDetailI5.FractionType = 1
        Me.txtDetailI5.HankakuOnly = False
        Me.txtDetailI5.HighlightText = True
        Me.txtDetailI5.Location = New System.Drawing.Point(500, 230)
        Me.txtDetailI5.MaxLength = 20
        Me.txtDetailI5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI5.MustBe = False
        Me.txtDetailI5.Name = "txtDetailI5"
        Me.txtDetailI5.ObjectJpName = ""
        Me.txtDetailI5.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailI5.TabIndex = 517
        Me.txtDetailI5.Tag = "txtDetailI"
        Me.txtDetailI5.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailI5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI5.ZenkakuOnly = False
        '
        'txtDetailN5
        '
        Me.txtDetailN5.AllowLower = False
        Me.txtDetailN5.AllowNumber = False
        Me.txtDetailN5.AllowUpper = False
        Me.txtDetailN5.DecimalPlace = 0
        Me.txtDetailN5.FormatText = "###,###,###.##"
        Me.txtDetailN5.FractionMode = False
        Me.txtDetailN5.FractionType = 1
        Me.txtDetailN5.HankakuOnly = False
        Me.txtDetailN5.HighlightText = True
        Me.txtDetailN5.Location = New System.Drawing.Point(640, 250)
        Me.txtDetailN5.MaxLength = 20
        Me.txtDetailN5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailN5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailN5.MustBe = False
        Me.txtDetailN5.Name = "txtDetailN5"
        Me.txtDetailN5.ObjectJpName = ""
        Me.txtDetailN5.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailN5.TabIndex = 527
        Me.txtDetailN5.Tag = "txtDetailN"
        Me.txtDetailN5.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailN5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailN5.ZenkakuOnly = False
        '
        'txtDetailM5
        '
        Me.txtDetailM5.AllowLower = False
        Me.txtDetailM5.AllowNumber = False
        Me.txtDetailM5.AllowUpper = False
        Me.txtDetailM5.DecimalPlace = 0
        Me.txtDetailM5.FormatText = "###,###,###.##"
        Me.txtDetailM5.FractionMode = False
        Me.txtDetailM5.FractionType = 1
        Me.txtDetailM5.HankakuOnly = False
        Me.txtDetailM5.HighlightText = True
        Me.txtDetailM5.Location = New System.Drawing.Point(640, 230)
        Me.txtDetailM5.MaxLength = 20
        Me.txtDetailM5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailM5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailM5.MustBe = False
        Me.txtDetailM5.Name = "txtDetailM5"
        Me.txtDetailM5.ObjectJpName = ""
        Me.txtDetailM5.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailM5.TabIndex = 525
        Me.txtDetailM5.Tag = "txtDetailM"
        Me.txtDetailM5.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailM5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailM5.ZenkakuOnly = False
        '
        'txtDetailR5
        '
        Me.txtDetailR5.AllowLower = False
        Me.txtDetailR5.AllowNumber = False
        Me.txtDetailR5.AllowUpper = False
        Me.txtDetailR5.DecimalPlace = 0
        Me.txtDetailR5.FormatText = "###,###,###.##"
        Me.txtDetailR5.FractionMode = False
        Me.txtDetailR5.FractionType = 1
        Me.txtDetailR5.HankakuOnly = False
        Me.txtDetailR5.HighlightText = True
        Me.txtDetailR5.Location = New System.Drawing.Point(790, 250)
        Me.txtDetailR5.MaxLength = 20
        Me.txtDetailR5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailR5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailR5.MustBe = False
        Me.txtDetailR5.Name = "txtDetailR5"
        Me.txtDetailR5.ObjectJpName = ""
        Me.txtDetailR5.Size = New System.Drawing.Size(80, 19)
        Me.txtDetailR5.TabIndex = 535
        Me.txtDetailR5.Tag = "txtDetailR"
        Me.txtDetailR5.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailR5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailR5.ZenkakuOnly = False
        '
        'txtDetailQ5
        '
        Me.txtDetailQ5.AllowLower = False
        Me.txtDetailQ5.AllowNumber = False
        Me.txtDetailQ5.AllowUpper = False
        Me.txtDetailQ5.DecimalPlace = 0
        Me.txtDetailQ5.FormatText = "###,###,###.##"
        Me.txtDetailQ5.FractionMode = False
        Me.txtDetailQ5.FractionType = 1
        Me.txtDetailQ5.HankakuOnly = False
        Me.txtDetailQ5.HighlightText = True
        Me.txtDetailQ5.Location = New System.Drawing.Point(790, 230)
        Me.txtDetailQ5.MaxLength = 20
        Me.txtDetailQ5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailQ5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailQ5.MustBe = False
        Me.txtDetailQ5.Name = "txtDetailQ5"
        Me.txtDetailQ5.ObjectJpName = ""
        Me.txtDetailQ5.Size = New System.Drawing.Size(80, 19)
        Me.txtDetailQ5.TabIndex = 533
        Me.txtDetailQ5.Tag = "txtDetailQ"
        Me.txtDetailQ5.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailQ5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailQ5.ZenkakuOnly = False
        '
        'txtDetailT5
        '
        Me.txtDetailT5.AllowLower = False
        Me.txtDetailT5.AllowNumber = False
        Me.txtDetailT5.AllowUpper = False
        Me.txtDetailT5.DecimalPlace = 0
        Me.txtDetailT5.FormatText = "###,###,###.##"
        Me.txtDetailT5.FractionMode = False
        Me.txtDetailT5.FractionType = 1
        Me.txtDetailT5.HankakuOnly = False
        Me.txtDetailT5.HighlightText = True
        Me.txtDetailT5.Location = New System.Drawing.Point(870, 250)
        Me.txtDetailT5.MaxLength = 20
        Me.txtDetailT5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailT5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailT5.MustBe = False
        Me.txtDetailT5.Name = "txtDetailT5"
        Me.txtDetailT5.ObjectJpName = ""
        Me.txtDetailT5.Size = New System.Drawing.Size(90, 19)
        Me.txtDetailT5.TabIndex = 539
        Me.txtDetailT5.Tag = "txtDetailT"
        Me.txtDetailT5.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailT5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailT5.ZenkakuOnly = False
        '
        'txtDetailS5
        '
        Me.txtDetailS5.AllowLower = False
        Me.txtDetailS5.AllowNumber = False
        Me.txtDetailS5.AllowUpper = False
        Me.txtDetailS5.DecimalPlace = 0
        Me.txtDetailS5.FormatText = "###,###,###.##"
        Me.txtDetailS5.FractionMode = False
        Me.txtDetailS5.FractionType = 1
        Me.txtDetailS5.HankakuOnly = False
        Me.txtDetailS5.HighlightText = True
        Me.txtDetailS5.Location = New System.Drawing.Point(870, 230)
        Me.txtDetailS5.MaxLength = 20
        Me.txtDetailS5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailS5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailS5.MustBe = False
        Me.txtDetailS5.Name = "txtDetailS5"
        Me.txtDetailS5.ObjectJpName = ""
        Me.txtDetailS5.Size = New System.Drawing.Size(90, 19)
        Me.txtDetailS5.TabIndex = 537
        Me.txtDetailS5.Tag = "txtDetailS"
        Me.txtDetailS5.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailS5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailS5.ZenkakuOnly = False
        '
        'cboDetailC5
        '
        Me.cboDetailC5.AllowLower = False
        Me.cboDetailC5.AllowNumber = False
        Me.cboDetailC5.AllowUpper = False
        Me.cboDetailC5.DecimalPlace = 0
        Me.cboDetailC5.FormatText = "###,###,###.##"
        Me.cboDetailC5.Fraction_Mode = False
        Me.cboDetailC5.FractionType = 1
        Me.cboDetailC5.HankakuOnly = False
        Me.cboDetailC5.HighlightText = True
        Me.cboDetailC5.Location = New System.Drawing.Point(230, 230)
        Me.cboDetailC5.MaxLength = 20
        Me.cboDetailC5.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailC5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailC5.MustBe = False
        Me.cboDetailC5.Name = "cboDetailC5"
        Me.cboDetailC5.ObjectJpName = ""
        Me.cboDetailC5.PressSearchMode = WPCtl.PressSearchModeConstants.Invisible
        Me.cboDetailC5.Size = New System.Drawing.Size(109, 20)
        Me.cboDetailC5.SplitChr = ":"
        Me.cboDetailC5.SplitMode = WPCtl.SplitModeConstants.Invisible
        Me.cboDetailC5.TabIndex = 506
        Me.cboDetailC5.Tag = "cboDetailC"
        Me.cboDetailC5.Text = "0"
        Me.cboDetailC5.TextMode = WPCtl.TextMode.Normal
        Me.cboDetailC5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailC5.Visible = False
        Me.cboDetailC5.ZenkakuOnly = False
        '
        'cboDetailG5
        '
        Me.cboDetailG5.AllowLower = False
        Me.cboDetailG5.AllowNumber = False
        Me.cboDetailG5.AllowUpper = False
        Me.cboDetailG5.DecimalPlace = 0
        Me.cboDetailG5.FormatText = "###,###,###.##"
        Me.cboDetailG5.Fraction_Mode = False
        Me.cboDetailG5.FractionType = 1
        Me.cboDetailG5.HankakuOnly = False
        Me.cboDetailG5.HighlightText = True
        Me.cboDetailG5.Location = New System.Drawing.Point(430, 230)
        Me.cboDetailG5.MaxLength = 20
        Me.cboDetailG5.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailG5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailG5.MustBe = False
        Me.cboDetailG5.Name = "cboDetailG5"
        Me.cboDetailG5.ObjectJpName = ""
        Me.cboDetailG5.PressSearchMode = WPCtl.PressSearchModeConstants.Invisible
        Me.cboDetailG5.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailG5.SplitChr = ":"
        Me.cboDetailG5.SplitMode = WPCtl.SplitModeConstants.Invisible
        Me.cboDetailG5.TabIndex = 514
        Me.cboDetailG5.Tag = "cboDetailG"
        Me.cboDetailG5.Text = "0"
        Me.cboDetailG5.TextMode = WPCtl.TextMode.Normal
        Me.cboDetailG5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailG5.Visible = False
        Me.cboDetailG5.ZenkakuOnly = False
        '
        'cboDetailE5
        '
        Me.cboDetailE5.AllowLower = False
        Me.cboDetailE5.AllowNumber = False
        Me.cboDetailE5.AllowUpper = False
        Me.cboDetailE5.DecimalPlace = 0
        Me.cboDetailE5.FormatText = "###,###,###.##"
        Me.cboDetailE5.Fraction_Mode = False
        Me.cboDetailE5.FractionType = 1
        Me.cboDetailE5.HankakuOnly = False
        Me.cboDetailE5.HighlightText = True
        Me.cboDetailE5.Location = New System.Drawing.Point(360, 230)
        Me.cboDetailE5.MaxLength = 20
        Me.cboDetailE5.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailE5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailE5.MustBe = False
        Me.cboDetailE5.Name = "cboDetailE5"
        Me.cboDetailE5.ObjectJpName = ""
        Me.cboDetailE5.PressSearchMode = WPCtl.PressSearchModeConstants.Invisible
        Me.cboDetailE5.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailE5.SplitChr = ":"
        Me.cboDetailE5.SplitMode = WPCtl.SplitModeConstants.Invisible
        Me.cboDetailE5.TabIndex = 510
        Me.cboDetailE5.Tag = "cboDetailE"
        Me.cboDetailE5.Text = "0"
        Me.cboDetailE5.TextMode = WPCtl.TextMode.Normal
        Me.cboDetailE5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailE5.Visible = False
        Me.cboDetailE5.ZenkakuOnly = False
        '
        'cboDetailF5
        '
        Me.cboDetailF5.AllowLower = False
        Me.cboDetailF5.AllowNumber = False
        Me.cboDetailF5.AllowUpper = False
        Me.cboDetailF5.DecimalPlace = 0
        Me.cboDetailF5.FormatText = "###,###,###.##"
        Me.cboDetailF5.Fraction_Mode = False
        Me.cboDetailF5.FractionType = 1
        Me.cboDetailF5.HankakuOnly = False
        Me.cboDetailF5.HighlightText = True
        Me.cboDetailF5.Location = New System.Drawing.Point(360, 250)
        Me.cboDetailF5.MaxLength = 20
        Me.cboDetailF5.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailF5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailF5.MustBe = False
        Me.cboDetailF5.Name = "cboDetailF5"
        Me.cboDetailF5.ObjectJpName = ""
        Me.cboDetailF5.PressSearchMode = WPCtl.PressSearchModeConstants.Invisible
        Me.cboDetailF5.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailF5.SplitChr = ":"
        Me.cboDetailF5.SplitMode = WPCtl.SplitModeConstants.Invisible
        Me.cboDetailF5.TabIndex = 512
        Me.cboDetailF5.Tag = "cboDetailF"
        Me.cboDetailF5.Text = "0"
        Me.cboDetailF5.TextMode = WPCtl.TextMode.Normal
        Me.cboDetailF5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailF5.Visible = False
        Me.cboDetailF5.ZenkakuOnly = False
        '
        'cboDetailH5
        '
        Me.cboDetailH5.AllowLower = False
        Me.cboDetailH5.AllowNumber = False
        Me.cboDetailH5.AllowUpper = False
        Me.cboDetailH5.DecimalPlace = 0
        Me.cboDetailH5.FormatText = "###,###,###.##"
        Me.cboDetailH5.Fraction_Mode = False
        Me.cboDetailH5.FractionType = 1
        Me.cboDetailH5.HankakuOnly = False
        Me.cboDetailH5.HighlightText = True
        Me.cboDetailH5.Location = New System.Drawing.Point(430, 250)
        Me.cboDetailH5.MaxLength = 20
        Me.cboDetailH5.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailH5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailH5.MustBe = False
        Me.cboDetailH5.Name = "cboDetailH5"
        Me.cboDetailH5.ObjectJpName = ""
        Me.cboDetailH5.PressSearchMode = WPCtl.PressSearchModeConstants.Invisible
        Me.cboDetailH5.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailH5.SplitChr = ":"
        Me.cboDetailH5.SplitMode = WPCtl.SplitModeConstants.Invisible
        Me.cboDetailH5.TabIndex = 516
        Me.cboDetailH5.Tag = "cboDetailH"
        Me.cboDetailH5.Text = "0"
        Me.cboDetailH5.TextMode = WPCtl.TextMode.Normal
        Me.cboDetailH5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailH5.Visible = False
        Me.cboDetailH5.ZenkakuOnly = False
        '
        'cboDetailQ5
        '
        Me.cboDetailQ5.AllowLower = False
        Me.cboDetailQ5.AllowNumber = False
        Me.cboDetailQ5.AllowUpper = False
        Me.cboDetailQ5.DecimalPlace = 0
        Me.cboDetailQ5.FormatText = "###,###,###.##"
        Me.cboDetailQ5.Fraction_Mode = False
        Me.cboDetailQ5.FractionType = 1
        Me.cboDetailQ5.HankakuOnly = False
        Me.cboDetailQ5.HighlightText = True
        Me.cboDetailQ5.Location = New System.Drawing.Point(790, 230)
        Me.cboDetailQ5.MaxLength = 20
        Me.cboDetailQ5.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailQ5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailQ5.MustBe = False
        Me.cboDetailQ5.Name = "cboDetailQ5"
        Me.cboDetailQ5.ObjectJpName = ""
        Me.cboDetailQ5.PressSearchMode = WPCtl.PressSearchModeConstants.Invisible
        Me.cboDetailQ5.Size = New System.Drawing.Size(80, 20)
        Me.cboDetailQ5.SplitChr = ":"
        Me.cboDetailQ5.SplitMode = WPCtl.SplitModeConstants.Invisible
        Me.cboDetailQ5.TabIndex = 534
        Me.cboDetailQ5.Tag = "cboDetailQ"
        Me.cboDetailQ5.Text = "0"
        Me.cboDetailQ5.TextMode = WPCtl.TextMode.Normal
        Me.cboDetailQ5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailQ5.Visible = False
        Me.cboDetailQ5.ZenkakuOnly = False
        '
        'cboDetailR5
        '
        Me.cboDetailR5.AllowLower = False
        Me.cboDetailR5.AllowNumber = False
        Me.cboDetailR5.AllowUpper = False
        Me.cboDetailR5.DecimalPlace = 0
        Me.cboDetailR5.FormatText = "###,###,###.##"
        Me.cboDetailR5.Fraction_Mode = False
        Me.cboDetailR5.FractionType = 1
        Me.cboDetailR5.HankakuOnly = False
        Me.cboDetailR5.HighlightText = True
        Me.cboDetailR5.Location = New System.Drawing.Point(790, 250)
        Me.cboDetailR5.MaxLength = 20
        Me.cboDetailR5.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailR5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailR5.MustBe = False
        Me.cboDetailR5.Name = "cboDetailR5"
        Me.cboDetailR5.ObjectJpName = ""
        Me.cboDetailR5.PressSearchMode = WPCtl.PressSearchModeConstants.Invisible
        Me.cboDetailR5.Size = New System.Drawing.Size(80, 20)
        Me.cboDetailR5.SplitChr = ":"
        Me.cboDetailR5.SplitMode = WPCtl.SplitModeConstants.Invisible
        Me.cboDetailR5.TabIndex = 536
        Me.cboDetailR5.Tag = "cboDetailR"
        Me.cboDetailR5.Text = "0"
        Me.cboDetailR5.TextMode = WPCtl.TextMode.Normal
        Me.cboDetailR5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailR5.Visible = False
        Me.cboDetailR5.ZenkakuOnly = False
        '
        'cboDetailT5
        '
        Me.cboDetailT5.AllowLower = False
        Me.cboDetailT5.AllowNumber = False
        Me.cboDetailT5.AllowUpper = False
        Me.cboDetailT5.DecimalPlace = 0
        Me.cboDetailT5.FormatText = "###,###,###.##"
        Me.cboDetailT5.Fraction_Mode = False
        Me.cboDetailT5.FractionType = 1
        Me.cboDetailT5.HankakuOnly = False
        Me.cboDetailT5.HighlightText = True
        Me.cboDetailT5.Location = New System.Drawing.Point(870, 250)
        Me.cboDetailT5.MaxLength = 20
        Me.cboDetailT5.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailT5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailT5.MustBe = False
        Me.cboDetailT5.Name = "cboDetailT5"
        Me.cboDetailT5.ObjectJpName = ""
        Me.cboDetailT5.PressSearchMode = WPCtl.PressSearchModeConstants.Invisible
        Me.cboDetailT5.Size = New System.Drawing.Size(90, 20)
        Me.cboDetailT5.SplitChr = ":"
        Me.cboDetailT5.SplitMode = WPCtl.SplitModeConstants.Invisible
        Me.cboDetailT5.TabIndex = 540
        Me.cboDetailT5.Tag = "cboDetailT"
        Me.cboDetailT5.Text = "0"
        Me.cboDetailT5.TextMode = WPCtl.TextMode.Normal
        Me.cboDetailT5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailT5.Visible = False
        Me.cboDetailT5.ZenkakuOnly = False
        '
        'cboDetailS5
        '
        Me.cboDetailS5.AllowLower = False
        Me.cboDetailS5.AllowNumber = False
        Me.cboDetailS5.AllowUpper = False
        Me.cboDetailS5.DecimalPlace = 0
        Me.cboDetailS5.FormatText = "###,###,###.##"
        Me.cboDetailS5.Fraction_Mode = False
        Me.cboDetailS5.FractionType = 1
        Me.cboDetailS5.HankakuOnly = False
        Me.cboDetailS5.HighlightText = True
        Me.cboDetailS5.Location = New System.Drawing.Point(870, 230)
        Me.cboDetailS5.MaxLength = 20
        Me.cboDetailS5.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailS5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailS5.MustBe = False
        Me.cboDetailS5.Name = "cboDetailS5"
        Me.cboDetailS5.ObjectJpName = ""
        Me.cboDetailS5.PressSearchMode = WPCtl.PressSearchModeConstants.Invisible
        Me.cboDetailS5.Size = New System.Drawing.Size(90, 20)
        Me.cboDetailS5.SplitChr = ":"
        Me.cboDetailS5.SplitMode = WPCtl.SplitModeConstants.Invisible
        Me.cboDetailS5.TabIndex = 538
        Me.cboDetailS5.Tag = "cboDetailS"
        Me.cboDetailS5.Text = "0"
        Me.cboDetailS5.TextMode = WPCtl.TextMode.Normal
        Me.cboDetailS5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailS5.Visible = False
        Me.cboDetailS5.ZenkakuOnly = False
        '
        'Pfix5
        '
        Me.Pfix5.BackColor = System.Drawing.Color.Crimson
        Me.Pfix5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pfix5.Location = New System.Drawing.Point(10, 230)
        Me.Pfix5.Name = "Pfix5"
        Me.Pfix5.Size = New System.Drawing.Size(950, 44)
        Me.Pfix5.TabIndex = 809
        Me.Pfix5.TabStop = False
        Me.Pfix5.Visible = False
        '
        'txtDetailC6
        '
        Me.txtDetailC6.AllowLower = False
        Me.txtDetailC6.AllowNumber = False
        Me.txtDetailC6.AllowUpper = False
        Me.txtDetailC6.DecimalPlace = 0
        Me.txtDetailC6.FormatText = "###,###,###.##"
        Me.txtDetailC6.FractionMode = False
        Me.txtDetailC6.FractionType = 1
        Me.txtDetailC6.HankakuOnly = False
        Me.txtDetailC6.HighlightText = True
        Me.txtDetailC6.Location = New System.Drawing.Point(230, 272)
        Me.txtDetailC6.MaxLength = 20
        Me.txtDetailC6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC6.MustBe = False
        Me.txtDetailC6.Name = "txtDetailC6"
        Me.txtDetailC6.ObjectJpName = ""
        Me.txtDetailC6.Size = New System.Drawing.Size(110, 19)
        Me.txtDetailC6.TabIndex = 605
        Me.txtDetailC6.Tag = "txtDetailC"
        Me.txtDetailC6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailC6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC6.ZenkakuOnly = False
        '
        'txtDetailB6
        '
        Me.txtDetailB6.AllowLower = False
        Me.txtDetailB6.AllowNumber = False
        Me.txtDetailB6.AllowUpper = False
        Me.txtDetailB6.DecimalPlace = 0
        Me.txtDetailB6.FormatText = "###,###,###.##"
        Me.txtDetailB6.FractionMode = False
        Me.txtDetailB6.FractionType = 1
        Me.txtDetailB6.HankakuOnly = False
        Me.txtDetailB6.HighlightText = True
        Me.txtDetailB6.Location = New System.Drawing.Point(121, 272)
        Me.txtDetailB6.MaxLength = 20
        Me.txtDetailB6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailB6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailB6.MustBe = False
        Me.txtDetailB6.Name = "txtDetailB6"
        Me.txtDetailB6.ObjectJpName = ""
        Me.txtDetailB6.Size = New System.Drawing.Size(109, 19)
        Me.txtDetailB6.TabIndex = 603
        Me.txtDetailB6.Tag = "txtDetailB"
        Me.txtDetailB6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailB6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailB6.ZenkakuOnly = False
        '
        'txtDetailD6
        '
        Me.txtDetailD6.AllowLower = False
        Me.txtDetailD6.AllowNumber = False
        Me.txtDetailD6.AllowUpper = False
        Me.txtDetailD6.DecimalPlace = 0
        Me.txtDetailD6.FormatText = "###,###,###.##"
        Me.txtDetailD6.FractionMode = False
        Me.txtDetailD6.FractionType = 1
        Me.txtDetailD6.HankakuOnly = False
        Me.txtDetailD6.HighlightText = True
        Me.txtDetailD6.Location = New System.Drawing.Point(12, 292)
        Me.txtDetailD6.MaxLength = 20
        Me.txtDetailD6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailD6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailD6.MustBe = False
        Me.txtDetailD6.Name = "txtDetailD6"
        Me.txtDetailD6.ObjectJpName = ""
        Me.txtDetailD6.ReadOnly = True
        Me.txtDetailD6.Size = New System.Drawing.Size(328, 19)
        Me.txtDetailD6.TabIndex = 607
        Me.txtDetailD6.Tag = "txtDetailD"
        Me.txtDetailD6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailD6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailD6.ZenkakuOnly = False
        '
        'txtDetailA6
        '
        Me.txtDetailA6.AllowLower = False
        Me.txtDetailA6.AllowNumber = False
        Me.txtDetailA6.AllowUpper = False
        Me.txtDetailA6.DecimalPlace = 0
        Me.txtDetailA6.FormatText = "###,###,###.##"
        Me.txtDetailA6.FractionMode = False
        Me.txtDetailA6.FractionType = 1
        Me.txtDetailA6.HankakuOnly = False
        Me.txtDetailA6.HighlightText = True
        Me.txtDetailA6.Location = New System.Drawing.Point(12, 272)
        Me.txtDetailA6.MaxLength = 20
        Me.txtDetailA6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailA6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailA6.MustBe = False
        Me.txtDetailA6.Name = "txtDetailA6"
        Me.txtDetailA6.ObjectJpName = ""
        Me.txtDetailA6.Size = New System.Drawing.Size(109, 19)
        Me.txtDetailA6.TabIndex = 601
        Me.txtDetailA6.Tag = "txtDetailA"
        Me.txtDetailA6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailA6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailA6.ZenkakuOnly = False
        '
        'txtNo6
        '
        Me.txtNo6.AllowLower = False
        Me.txtNo6.AllowNumber = False
        Me.txtNo6.AllowUpper = False
        Me.txtNo6.DecimalPlace = 0
        Me.txtNo6.FormatText = "###,###,###.##"
        Me.txtNo6.FractionMode = False
        Me.txtNo6.FractionType = 1
        Me.txtNo6.HankakuOnly = False
        Me.txtNo6.HighlightText = True
        Me.txtNo6.Location = New System.Drawing.Point(340, 272)
        Me.txtNo6.MaxLength = 20
        Me.txtNo6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtNo6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtNo6.Multiline = True
        Me.txtNo6.MustBe = False
        Me.txtNo6.Name = "txtNo6"
        Me.txtNo6.ObjectJpName = ""
        Me.txtNo6.ReadOnly = True
        Me.txtNo6.Size = New System.Drawing.Size(20, 40)
        Me.txtNo6.TabIndex = 779
        Me.txtNo6.Tag = "txtNo"
        Me.txtNo6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNo6.TextMode = WPCtl.TextMode.MultiLine
        Me.txtNo6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtNo6.ZenkakuOnly = False
        '
        'txtDetailE6
        '
        Me.txtDetailE6.AllowLower = False
        Me.txtDetailE6.AllowNumber = False
        Me.txtDetailE6.AllowUpper = False
        Me.txtDetailE6.DecimalPlace = 0
        Me.txtDetailE6.FormatText = "###,###,###.##"
        Me.txtDetailE6.FractionMode = False
        Me.txtDetailE6.FractionType = 1
        Me.txtDetailE6.HankakuOnly = False
        Me.txtDetailE6.HighlightText = True
        Me.txtDetailE6.Location = New System.Drawing.Point(360, 272)
        Me.txtDetailE6.MaxLength = 20
        Me.txtDetailE6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE6.MustBe = False
        Me.txtDetailE6.Name = "txtDetailE6"
        Me.txtDetailE6.ObjectJpName = ""
        Me.txtDetailE6.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailE6.TabIndex = 609
        Me.txtDetailE6.Tag = "txtDetailE"
        Me.txtDetailE6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailE6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE6.ZenkakuOnly = False
        '
        'txtDetailF6
        '
        Me.txtDetailF6.AllowLower = False
        Me.txtDetailF6.AllowNumber = False
        Me.txtDetailF6.AllowUpper = False
        Me.txtDetailF6.DecimalPlace = 0
        Me.txtDetailF6.FormatText = "###,###,###.##"
        Me.txtDetailF6.FractionMode = False
        Me.txtDetailF6.FractionType = 1
        Me.txtDetailF6.HankakuOnly = False
        Me.txtDetailF6.HighlightText = True
        Me.txtDetailF6.Location = New System.Drawing.Point(360, 292)
        Me.txtDetailF6.MaxLength = 20
        Me.txtDetailF6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF6.MustBe = False
        Me.txtDetailF6.Name = "txtDetailF6"
        Me.txtDetailF6.ObjectJpName = ""
        Me.txtDetailF6.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailF6.TabIndex = 611
        Me.txtDetailF6.Tag = "txtDetailF"
        Me.txtDetailF6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailF6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF6.ZenkakuOnly = False
        '
        'txtDetailG6
        '
        Me.txtDetailG6.AllowLower = False
        Me.txtDetailG6.AllowNumber = False
        Me.txtDetailG6.AllowUpper = False
        Me.txtDetailG6.DecimalPlace = 0
        Me.txtDetailG6.FormatText = "###,###,###.##"
        Me.txtDetailG6.FractionMode = False
        Me.txtDetailG6.FractionType = 1
        Me.txtDetailG6.HankakuOnly = False
        Me.txtDetailG6.HighlightText = True
        Me.txtDetailG6.Location = New System.Drawing.Point(430, 272)
        Me.txtDetailG6.MaxLength = 20
        Me.txtDetailG6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG6.MustBe = False
        Me.txtDetailG6.Name = "txtDetailG6"
        Me.txtDetailG6.ObjectJpName = ""
        Me.txtDetailG6.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailG6.TabIndex = 613
        Me.txtDetailG6.Tag = "txtDetailG"
        Me.txtDetailG6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailG6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG6.ZenkakuOnly = False
        '
        'txtDetailH6
        '
        Me.txtDetailH6.AllowLower = False
        Me.txtDetailH6.AllowNumber = False
        Me.txtDetailH6.AllowUpper = False
        Me.txtDetailH6.DecimalPlace = 0
        Me.txtDetailH6.FormatText = "###,###,###.##"
        Me.txtDetailH6.FractionMode = False
        Me.txtDetailH6.FractionType = 1
        Me.txtDetailH6.HankakuOnly = False
        Me.txtDetailH6.HighlightText = True
        Me.txtDetailH6.Location = New System.Drawing.Point(430, 292)
        Me.txtDetailH6.MaxLength = 20
        Me.txtDetailH6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH6.MustBe = False
        Me.txtDetailH6.Name = "txtDetailH6"
        Me.txtDetailH6.ObjectJpName = ""
        Me.txtDetailH6.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailH6.TabIndex = 615
        Me.txtDetailH6.Tag = "txtDetailH"
        Me.txtDetailH6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailH6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH6.ZenkakuOnly = False
        '
        'txtDetailO6
        '
        Me.txtDetailO6.AllowLower = False
        Me.txtDetailO6.AllowNumber = False
        Me.txtDetailO6.AllowUpper = False
        Me.txtDetailO6.DecimalPlace = 0
        Me.txtDetailO6.FormatText = "###,###,###.##"
        Me.txtDetailO6.FractionMode = False
        Me.txtDetailO6.FractionType = 1
        Me.txtDetailO6.HankakuOnly = False
        Me.txtDetailO6.HighlightText = True
        Me.txtDetailO6.Location = New System.Drawing.Point(710, 272)
        Me.txtDetailO6.MaxLength = 20
        Me.txtDetailO6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailO6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailO6.MustBe = False
        Me.txtDetailO6.Name = "txtDetailO6"
        Me.txtDetailO6.ObjectJpName = ""
        Me.txtDetailO6.Size = New System.Drawing.Size(80, 19)
        Me.txtDetailO6.TabIndex = 629
        Me.txtDetailO6.Tag = "txtDetailO"
        Me.txtDetailO6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailO6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailO6.ZenkakuOnly = False
        '
        'txtDetailP6
        '
        Me.txtDetailP6.AllowLower = False
        Me.txtDetailP6.AllowNumber = False
        Me.txtDetailP6.AllowUpper = False
        Me.txtDetailP6.DecimalPlace = 0
        Me.txtDetailP6.FormatText = "###,###,###.##"
        Me.txtDetailP6.FractionMode = False
        Me.txtDetailP6.FractionType = 1
        Me.txtDetailP6.HankakuOnly = False
        Me.txtDetailP6.HighlightText = True
        Me.txtDetailP6.Location = New System.Drawing.Point(710, 292)
        Me.txtDetailP6.MaxLength = 20
        Me.txtDetailP6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailP6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailP6.MustBe = False
        Me.txtDetailP6.Name = "txtDetailP6"
        Me.txtDetailP6.ObjectJpName = ""
        Me.txtDetailP6.Size = New System.Drawing.Size(80, 19)
        Me.txtDetailP6.TabIndex = 631
        Me.txtDetailP6.Tag = "txtDetailP"
        Me.txtDetailP6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailP6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailP6.ZenkakuOnly = False
        '
        'txtDetailK6
        '
        Me.txtDetailK6.AllowLower = False
        Me.txtDetailK6.AllowNumber = False
        Me.txtDetailK6.AllowUpper = False
        Me.txtDetailK6.DecimalPlace = 0
        Me.txtDetailK6.FormatText = "###,###,###.##"
        Me.txtDetailK6.FractionMode = False
        Me.txtDetailK6.FractionType = 1
        Me.txtDetailK6.HankakuOnly = False
        Me.txtDetailK6.HighlightText = True
        Me.txtDetailK6.Location = New System.Drawing.Point(570, 272)
        Me.txtDetailK6.MaxLength = 20
        Me.txtDetailK6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailK6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailK6.MustBe = False
        Me.txtDetailK6.Name = "txtDetailK6"
        Me.txtDetailK6.ObjectJpName = ""
        Me.txtDetailK6.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailK6.TabIndex = 621
        Me.txtDetailK6.Tag = "txtDetailK"
        Me.txtDetailK6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailK6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailK6.ZenkakuOnly = False
        '
        'txtDetailL6
        '
        Me.txtDetailL6.AllowLower = False
        Me.txtDetailL6.AllowNumber = False
        Me.txtDetailL6.AllowUpper = False
        Me.txtDetailL6.DecimalPlace = 0
        Me.txtDetailL6.FormatText = "###,###,###.##"
        Me.txtDetailL6.FractionMode = False
        Me.txtDetailL6.FractionType = 1
        Me.txtDetailL6.HankakuOnly = False
        Me.txtDetailL6.HighlightText = True
        Me.txtDetailL6.Location = New System.Drawing.Point(570, 292)
        Me.txtDetailL6.MaxLength = 20
        Me.txtDetailL6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailL6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailL6.MustBe = False
        Me.txtDetailL6.Name = "txtDetailL6"
        Me.txtDetailL6.ObjectJpName = ""
        Me.txtDetailL6.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailL6.TabIndex = 623
        Me.txtDetailL6.Tag = "txtDetailL"
        Me.txtDetailL6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailL6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailL6.ZenkakuOnly = False
        '
        'txtDetailI6
        '
        Me.txtDetailI6.AllowLower = False
        Me.txtDetailI6.AllowNumber = False
        Me.txtDetailI6.AllowUpper = False
        Me.txtDetailI6.DecimalPlace = 0
        Me.txtDetailI6.FormatText = "###,###,###.##"
        Me.txtDetailI6.FractionMode = False
        Me.txtDetailI6.FractionType = 1
        Me.txtDetailI6.HankakuOnly = False
        Me.txtDetailI6.HighlightText = True
        Me.txtDetailI6.Location = New System.Drawing.Point(500, 272)
        Me.txtDetailI6.MaxLength = 20
        Me.txtDetailI6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI6.MustBe = False
        Me.txtDetailI6.Name = "txtDetailI6"
        Me.txtDetailI6.ObjectJpName = ""
        Me.txtDetailI6.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailI6.TabIndex = 617
        Me.txtDetailI6.Tag = "txtDetailI"
        Me.txtDetailI6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailI6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI6.ZenkakuOnly = False
        '
        'txtDetailJ6
        '
        Me.txtDetailJ6.AllowLower = False
        Me.txtDetailJ6.AllowNumber = False
        Me.txtDetailJ6.AllowUpper = False
        Me.txtDetailJ6.DecimalPlace = 0
        Me.txtDetailJ6.FormatText = "###,###,###.##"
        Me.txtDetailJ6.FractionMode = False
        Me.txtDetailJ6.FractionType = 1
        Me.txtDetailJ6.HankakuOnly = False
        Me.txtDetailJ6.HighlightText = True
        Me.txtDetailJ6.Location = New System.Drawing.Point(500, 292)
        Me.txtDetailJ6.MaxLength = 20
        Me.txtDetailJ6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailJ6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailJ6.MustBe = False
        Me.txtDetailJ6.Name = "txtDetailJ6"
        Me.txtDetailJ6.ObjectJpName = ""
        Me.txtDetailJ6.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailJ6.TabIndex = 619
        Me.txtDetailJ6.Tag = "txtDetailJ"
        Me.txtDetailJ6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailJ6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailJ6.ZenkakuOnly = False
        '
        'txtDetailM6
        '
        Me.txtDetailM6.AllowLower = False
        Me.txtDetailM6.AllowNumber = False
        Me.txtDetailM6.AllowUpper = False
        Me.txtDetailM6.DecimalPlace = 0
        Me.txtDetailM6.FormatText = "###,###,###.##"
        Me.txtDetailM6.FractionMode = False
        Me.txtDetailM6.FractionType = 1
        Me.txtDetailM6.HankakuOnly = False
        Me.txtDetailM6.HighlightText = True
        Me.txtDetailM6.Location = New System.Drawing.Point(640, 272)
        Me.txtDetailM6.MaxLength = 20
        Me.txtDetailM6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailM6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailM6.MustBe = False
        Me.txtDetailM6.Name = "txtDetailM6"
        Me.txtDetailM6.ObjectJpName = ""
        Me.txtDetailM6.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailM6.TabIndex = 625
        Me.txtDetailM6.Tag = "txtDetailM"
        Me.txtDetailM6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailM6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailM6.ZenkakuOnly = False
        '
        'txtDetailN6
        '
        Me.txtDetailN6.AllowLower = False
        Me.txtDetailN6.AllowNumber = False
        Me.txtDetailN6.AllowUpper = False
        Me.txtDetailN6.DecimalPlace = 0
        Me.txtDetailN6.FormatText = "###,###,###.##"
        Me.txtDetailN6.FractionMode = False
        Me.txtDetailN6.FractionType = 1
        Me.txtDetailN6.HankakuOnly = False
        Me.txtDetailN6.HighlightText = True
        Me.txtDetailN6.Location = New System.Drawing.Point(640, 292)
        Me.txtDetailN6.MaxLength = 20
        Me.txtDetailN6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailN6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailN6.MustBe = False
        Me.txtDetailN6.Name = "txtDetailN6"
        Me.txtDetailN6.ObjectJpName = ""
        Me.txtDetailN6.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailN6.TabIndex = 627
        Me.txtDetailN6.Tag = "txtDetailN"
        Me.txtDetailN6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailN6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailN6.ZenkakuOnly = False
        '
        'txtDetailQ6
        '
        Me.txtDetailQ6.AllowLower = False
        Me.txtDetailQ6.AllowNumber = False
        Me.txtDetailQ6.AllowUpper = False
        Me.txtDetailQ6.DecimalPlace = 0
        Me.txtDetailQ6.FormatText = "###,###,###.##"
        Me.txtDetailQ6.FractionMode = False
        Me.txtDetailQ6.FractionType = 1
        Me.txtDetailQ6.HankakuOnly = False
        Me.txtDetailQ6.HighlightText = True
        Me.txtDetailQ6.Location = New System.Drawing.Point(790, 272)
        Me.txtDetailQ6.MaxLength = 20
        Me.txtDetailQ6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailQ6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailQ6.MustBe = False
        Me.txtDetailQ6.Name = "txtDetailQ6"
        Me.txtDetailQ6.ObjectJpName = ""
        Me.txtDetailQ6.Size = New System.Drawing.Size(80, 19)
        Me.txtDetailQ6.TabIndex = 633
        Me.txtDetailQ6.Tag = "txtDetailQ"
        Me.txtDetailQ6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailQ6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailQ6.ZenkakuOnly = False
        '
        'txtDetailR6
        '
        Me.txtDetailR6.AllowLower = False
        Me.txtDetailR6.AllowNumber = False
        Me.txtDetailR6.AllowUpper = False
        Me.txtDetailR6.DecimalPlace = 0
        Me.txtDetailR6.FormatText = "###,###,###.##"
        Me.txtDetailR6.FractionMode = False
        Me.txtDetailR6.FractionType = 1
        Me.txtDetailR6.HankakuOnly = False
        Me.txtDetailR6.HighlightText = True
        Me.txtDetailR6.Location = New System.Drawing.Point(790, 292)
        Me.txtDetailR6.MaxLength = 20
        Me.txtDetailR6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailR6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailR6.MustBe = False
        Me.txtDetailR6.Name = "txtDetailR6"
        Me.txtDetailR6.ObjectJpName = ""
        Me.txtDetailR6.Size = New System.Drawing.Size(80, 19)
        Me.txtDetailR6.TabIndex = 635
        Me.txtDetailR6.Tag = "txtDetailR"
        Me.txtDetailR6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailR6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailR6.ZenkakuOnly = False
        '
        'txtDetailS6
        '
        Me.txtDetailS6.AllowLower = False
        Me.txtDetailS6.AllowNumber = False
        Me.txtDetailS6.AllowUpper = False
        Me.txtDetailS6.DecimalPlace = 0
        Me.txtDetailS6.FormatText = "###,###,###.##"
        Me.txtDetailS6.FractionMode = False
        Me.txtDetailS6.FractionType = 1
        Me.txtDetailS6.HankakuOnly = False
        Me.txtDetailS6.HighlightText = True
        Me.txtDetailS6.Location = New System.Drawing.Point(870, 272)
        Me.txtDetailS6.MaxLength = 20
        Me.txtDetailS6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailS6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailS6.MustBe = False
        Me.txtDetailS6.Name = "txtDetailS6"
        Me.txtDetailS6.ObjectJpName = ""
        Me.txtDetailS6.Size = New System.Drawing.Size(90, 19)
        Me.txtDetailS6.TabIndex = 637
        Me.txtDetailS6.Tag = "txtDetailS"
        Me.txtDetailS6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailS6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailS6.ZenkakuOnly = False
        '
        'txtDetailT6
        '
        Me.txtDetailT6.AllowLower = False
        Me.txtDetailT6.AllowNumber = False
        Me.txtDetailT6.AllowUpper = False
        Me.txtDetailT6.DecimalPlace = 0
        Me.txtDetailT6.FormatText = "###,###,###.##"
        Me.txtDetailT6.FractionMode = False
        Me.txtDetailT6.FractionType = 1
        Me.txtDetailT6.HankakuOnly = False
        Me.txtDetailT6.HighlightText = True
        Me.txtDetailT6.Location = New System.Drawing.Point(870, 292)
        Me.txtDetailT6.MaxLength = 20
        Me.txtDetailT6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailT6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailT6.MustBe = False
        Me.txtDetailT6.Name = "txtDetailT6"
        Me.txtDetailT6.ObjectJpName = ""
        Me.txtDetailT6.Size = New System.Drawing.Size(90, 19)
        Me.txtDetailT6.TabIndex = 639
        Me.txtDetailT6.Tag = "txtDetailT"
        Me.txtDetailT6.TextMode = WPCtl.TextMode.Normal
        Me.txtDetailT6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailT6.ZenkakuOnly = False
        '
        'cboDetailC6
        '
        Me.cboDetailC6.AllowLower = False
        Me.cboDetailC6.AllowNumber = False
        Me.cboDetailC6.AllowUpper = False
        Me.cboDetailC6.DecimalPlace = 0
        Me.cboDetailC6.FormatText = "###,###,###.##"
        Me.cboDetailC6.Fraction_Mode = False
        Me.cboDetailC6.FractionType = 1
        Me.cboDetailC6.HankakuOnly = False
        Me.cboDetailC6.HighlightText = True
        Me.cboDetailC6.Location = New System.Drawing.Point(230, 272)
        Me.cboDetailC6.MaxLength = 20
        Me.cboDetailC6.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailC6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailC6.MustBe = False
        Me.cboDetailC6.Name = "cboDetailC6"
        Me.cboDetailC6.ObjectJpName = ""
        Me.cboDetailC6.PressSearchMode = WPCtl.PressSearchModeConstants.Invisible
        Me.cboDetailC6.Size = New System.Drawing.Size(109, 20)
        Me.cboDetailC6.SplitChr = ":"
        Me.cboDetailC6.SplitMode = WPCtl.SplitModeConstants.Invisible
        Me.cboDetailC6.TabIndex = 606
        Me.cboDetailC6.Tag = "cboDetailC"
        Me.cboDetailC6.Text = "0"
        Me.cboDetailC6.TextMode = WPCtl.TextMode.Normal
        Me.cboDetailC6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailC6.Visible = False
        Me.cboDetailC6.ZenkakuOnly = False
        '
        'cboDetailG6
        '
        Me.cboDetailG6.AllowLower = False
        Me.cboDetailG6.AllowNumber = False
        Me.cboDetailG6.AllowUpper = False
        Me.cboDetailG6.DecimalPlace = 0
        Me.cboDetailG6.FormatText = "###,###,###.##"
        Me.cboDetailG6.Fraction_Mode = False
        Me.cboDetailG6.FractionType = 1
        Me.cboDetailG6.HankakuOnly = False
        Me.cboDetailG6.HighlightText = True
        Me.cboDetailG6.Location = New System.Drawing.Point(430, 272)
        Me.cboDetailG6.MaxLength = 20
        Me.cboDetailG6.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailG6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailG6.MustBe = False
        Me.cboDetailG6.Name = "cboDetailG6"
        Me.cboDetailG6.ObjectJpName = ""
        Me.cboDetailG6.PressSearchMode = WPCtl.PressSearchModeConstants.Invisible
        Me.cboDetailG6.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailG6.SplitChr = ":"
        Me.cboDetailG6.SplitMode = WPCtl.SplitModeConstants.Invisible
        Me.cboDetailG6.TabIndex = 614
        Me.cboDetailG6.Tag = "cboDetailG"
        Me.cboDetailG6.Text = "0"
        Me.cboDetailG6.TextMode = WPCtl.TextMode.Normal
        Me.cboDetailG6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailG6.Visible = False
        Me.cboDetailG6.ZenkakuOnly = False
        '
        'cboDetailE6
        '
        Me.cboDetailE6.AllowLower = False
        Me.cboDetailE6.AllowNumber = False
        Me.cboDetailE6.AllowUpper = False
        Me.cboDetailE6.DecimalPlace = 0
        Me.cboDetailE6.FormatText = "###,###,###.##"
        Me.cboDetailE6.Fraction_Mode = False
        Me.cboDetailE6.FractionType = 1
        Me.cboDetailE6.HankakuOnly = False
        Me.cboDetailE6.HighlightText = True
        Me.cboDetailE6.Location = New System.Drawing.Point(360, 272)
        Me.cboDetailE6.MaxLength = 20
        Me.cboDetailE6.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailE6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailE6.MustBe = False
        Me.cboDetailE6.Name = "cboDetailE6"
        Me.cboDetailE6.ObjectJpName = ""
        Me.cboDetailE6.PressSearchMode = WPCtl.PressSearchModeConstants.Invisible
        Me.cboDetailE6.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailE6.SplitChr = ":"
    End Sub

End Class
