Partial Class FrmInspectDetails
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.txtDetailB14.Name = "txtDetailB14"
        Me.txtDetailB14.ObjectJpName = ""
        Me.txtDetailB14.ReadOnly = True
        Me.txtDetailB14.Size = New System.Drawing.Size(170, 19)
        Me.txtDetailB14.TabIndex = 862
        Me.txtDetailB14.Tag = "txtDetailB"
        Me.txtDetailB14.Text = ""
        Me.txtDetailB14.TextMode = GarleDex.TPKTextBoxMode.NONE
        Me.txtDetailB14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailB14.ZenkakuOnly = False
        '
        'txtDetailB15
        '
        Me.txtDetailB15.AllowLower = False
        Me.txtDetailB15.AllowNumber = False
        Me.txtDetailB15.AllowUpper = False
        Me.txtDetailB15.DecimalPlace = 0
        Me.txtDetailB15.FormatText = "###,###,###.##"
        Me.txtDetailB15.FractionMode = False
        Me.txtDetailB15.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailB15.HankakuOnly = False
        Me.txtDetailB15.HighlightText = True
        Me.txtDetailB15.Location = New System.Drawing.Point(70, 314)
        Me.txtDetailB15.MaxLength = 20
        Me.txtDetailB15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailB15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailB15.MustBe = False
        Me.txtDetailB15.Name = "txtDetailB15"
        Me.txtDetailB15.ObjectJpName = ""
        Me.txtDetailB15.ReadOnly = True
        Me.txtDetailB15.Size = New System.Drawing.Size(170, 19)
        Me.txtDetailB15.TabIndex = 871
        Me.txtDetailB15.Tag = "txtDetailB"
        Me.txtDetailB15.Text = ""
        Me.txtDetailB15.TextMode = GarleDex.TPKTextBoxMode.NONE
        Me.txtDetailB15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailB15.ZenkakuOnly = False
        '
        'txtDetailC10
        '
        Me.txtDetailC10.AllowLower = False
        Me.txtDetailC10.AllowNumber = False
        Me.txtDetailC10.AllowUpper = False
        Me.txtDetailC10.DecimalPlace = 0
        Me.txtDetailC10.FormatText = "###,###,###.##"
        Me.txtDetailC10.FractionMode = False
        Me.txtDetailC10.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailC10.HankakuOnly = False
        Me.txtDetailC10.HighlightText = True
        Me.txtDetailC10.Location = New System.Drawing.Point(240, 224)
        Me.txtDetailC10.MaxLength = 20
        Me.txtDetailC10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC10.MustBe = False
        Me.txtDetailC10.Name = "txtDetailC10"
        Me.txtDetailC10.ObjectJpName = ""
        Me.txtDetailC10.ReadOnly = True
        Me.txtDetailC10.Size = New System.Drawing.Size(182, 19)
        Me.txtDetailC10.TabIndex = 809
        Me.txtDetailC10.Tag = "txtDetailC"
        Me.txtDetailC10.Text = ""
        Me.txtDetailC10.TextMode = GarleDex.TPKTextBoxMode.NONE
        Me.txtDetailC10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC10.ZenkakuOnly = False
        '
        'txtDetailC11
        '
        Me.txtDetailC11.AllowLower = False
        Me.txtDetailC11.AllowNumber = False
        Me.txtDetailC11.AllowUpper = False
        Me.txtDetailC11.DecimalPlace = 0
        Me.txtDetailC11.FormatText = "###,###,###.##"
        Me.txtDetailC11.FractionMode = False
        Me.txtDetailC11.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailC11.HankakuOnly = False
        Me.txtDetailC11.HighlightText = True
        Me.txtDetailC11.Location = New System.Drawing.Point(240, 242)
        Me.txtDetailC11.MaxLength = 20
        Me.txtDetailC11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC11.MustBe = False
        Me.txtDetailC11.Name = "txtDetailC11"
        Me.txtDetailC11.ObjectJpName = ""
        Me.txtDetailC11.ReadOnly = True
        Me.txtDetailC11.Size = New System.Drawing.Size(182, 19)
        Me.txtDetailC11.TabIndex = 837
        Me.txtDetailC11.Tag = "txtDetailC"
        Me.txtDetailC11.Text = ""
        Me.txtDetailC11.TextMode = GarleDex.TPKTextBoxMode.NONE
        Me.txtDetailC11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC11.ZenkakuOnly = False
        '
        'txtDetailC12
        '
        Me.txtDetailC12.AllowLower = False
        Me.txtDetailC12.AllowNumber = False
        Me.txtDetailC12.AllowUpper = False
        Me.txtDetailC12.DecimalPlace = 0
        Me.txtDetailC12.FormatText = "###,###,###.##"
        Me.txtDetailC12.FractionMode = False
        Me.txtDetailC12.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailC12.HankakuOnly = False
        Me.txtDetailC12.HighlightText = True
        Me.txtDetailC12.Location = New System.Drawing.Point(240, 260)
        Me.txtDetailC12.MaxLength = 20
        Me.txtDetailC12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC12.MustBe = False
        Me.txtDetailC12.Name = "txtDetailC12"
        Me.txtDetailC12.ObjectJpName = ""
        Me.txtDetailC12.ReadOnly = True
        Me.txtDetailC12.Size = New System.Drawing.Size(182, 19)
        Me.txtDetailC12.TabIndex = 846
        Me.txtDetailC12.Tag = "txtDetailC"
        Me.txtDetailC12.Text = ""
        Me.txtDetailC12.TextMode = GarleDex.TPKTextBoxMode.NONE
        Me.txtDetailC12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC12.ZenkakuOnly = False
        '
        'txtDetailC13
        '
        Me.txtDetailC13.AllowLower = False
        Me.txtDetailC13.AllowNumber = False
        Me.txtDetailC13.AllowUpper = False
        Me.txtDetailC13.DecimalPlace = 0
        Me.txtDetailC13.FormatText = "###,###,###.##"
        Me.txtDetailC13.FractionMode = False
        Me.txtDetailC13.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailC13.HankakuOnly = False
        Me.txtDetailC13.HighlightText = True
        Me.txtDetailC13.Location = New System.Drawing.Point(240, 278)
        Me.txtDetailC13.MaxLength = 20
        Me.txtDetailC13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC13.MustBe = False
        Me.txtDetailC13.Name = "txtDetailC13"
        Me.txtDetailC13.ObjectJpName = ""
        Me.txtDetailC13.ReadOnly = True
        Me.txtDetailC13.Size = New System.Drawing.Size(182, 19)
        Me.txtDetailC13.TabIndex = 855
        Me.txtDetailC13.Tag = "txtDetailC"
        Me.txtDetailC13.Text = ""
        Me.txtDetailC13.TextMode = GarleDex.TPKTextBoxMode.NONE
        Me.txtDetailC13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC13.ZenkakuOnly = False
        '
        'txtDetailC14
        '
        Me.txtDetailC14.AllowLower = False
        Me.txtDetailC14.AllowNumber = False
        Me.txtDetailC14.AllowUpper = False
        Me.txtDetailC14.DecimalPlace = 0
        Me.txtDetailC14.FormatText = "###,###,###.##"
        Me.txtDetailC14.FractionMode = False
        Me.txtDetailC14.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailC14.HankakuOnly = False
        Me.txtDetailC14.HighlightText = True
        Me.txtDetailC14.Location = New System.Drawing.Point(240, 296)
        Me.txtDetailC14.MaxLength = 20
        Me.txtDetailC14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC14.MustBe = False
        Me.txtDetailC14.Name = "txtDetailC14"
        Me.txtDetailC14.ObjectJpName = ""
        Me.txtDetailC14.ReadOnly = True
        Me.txtDetailC14.Size = New System.Drawing.Size(182, 19)
        Me.txtDetailC14.TabIndex = 863
        Me.txtDetailC14.Tag = "txtDetailC"
        Me.txtDetailC14.Text = ""
        Me.txtDetailC14.TextMode = GarleDex.TPKTextBoxMode.NONE
        Me.txtDetailC14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC14.ZenkakuOnly = False
        '
        'txtDetailC15
        '
        Me.txtDetailC15.AllowLower = False
        Me.txtDetailC15.AllowNumber = False
        Me.txtDetailC15.AllowUpper = False
        Me.txtDetailC15.DecimalPlace = 0
        Me.txtDetailC15.FormatText = "###,###,###.##"
        Me.txtDetailC15.FractionMode = False
        Me.txtDetailC15.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailC15.HankakuOnly = False
        Me.txtDetailC15.HighlightText = True
        Me.txtDetailC15.Location = New System.Drawing.Point(240, 314)
        Me.txtDetailC15.MaxLength = 20
        Me.txtDetailC15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC15.MustBe = False
        Me.txtDetailC15.Name = "txtDetailC15"
        Me.txtDetailC15.ObjectJpName = ""
        Me.txtDetailC15.ReadOnly = True
        Me.txtDetailC15.Size = New System.Drawing.Size(182, 19)
        Me.txtDetailC15.TabIndex = 872
        Me.txtDetailC15.Tag = "txtDetailC"
        Me.txtDetailC15.Text = ""
        Me.txtDetailC15.TextMode = GarleDex.TPKTextBoxMode.NONE
        Me.txtDetailC15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC15.ZenkakuOnly = False
        '
        'txtDetailD10
        '
        Me.txtDetailD10.AllowLower = False
        Me.txtDetailD10.AllowNumber = False
        Me.txtDetailD10.AllowUpper = False
        Me.txtDetailD10.DecimalPlace = 0
        Me.txtDetailD10.FormatText = "###,###,##0.##"
        Me.txtDetailD10.FractionMode = False
        Me.txtDetailD10.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailD10.HankakuOnly = False
        Me.txtDetailD10.HighlightText = True
        Me.txtDetailD10.Location = New System.Drawing.Point(422, 224)
        Me.txtDetailD10.MaxLength = 20
        Me.txtDetailD10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailD10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailD10.MustBe = False
        Me.txtDetailD10.Name = "txtDetailD10"
        Me.txtDetailD10.ObjectJpName = ""
        Me.txtDetailD10.ReadOnly = True
        Me.txtDetailD10.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailD10.TabIndex = 810
        Me.txtDetailD10.Tag = "txtDetailD"
        Me.txtDetailD10.Text = "0"
        Me.txtDetailD10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailD10.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailD10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailD10.ZenkakuOnly = False
        '
        'txtDetailD11
        '
        Me.txtDetailD11.AllowLower = False
        Me.txtDetailD11.AllowNumber = False
        Me.txtDetailD11.AllowUpper = False
        Me.txtDetailD11.DecimalPlace = 0
        Me.txtDetailD11.FormatText = "###,###,##0.##"
        Me.txtDetailD11.FractionMode = False
        Me.txtDetailD11.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailD11.HankakuOnly = False
        Me.txtDetailD11.HighlightText = True
        Me.txtDetailD11.Location = New System.Drawing.Point(422, 242)
        Me.txtDetailD11.MaxLength = 20
        Me.txtDetailD11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailD11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailD11.MustBe = False
        Me.txtDetailD11.Name = "txtDetailD11"
        Me.txtDetailD11.ObjectJpName = ""
        Me.txtDetailD11.ReadOnly = True
        Me.txtDetailD11.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailD11.TabIndex = 838
        Me.txtDetailD11.Tag = "txtDetailD"
        Me.txtDetailD11.Text = "0"
        Me.txtDetailD11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailD11.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailD11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailD11.ZenkakuOnly = False
        '
        'txtDetailD12
        '
        Me.txtDetailD12.AllowLower = False
        Me.txtDetailD12.AllowNumber = False
        Me.txtDetailD12.AllowUpper = False
        Me.txtDetailD12.DecimalPlace = 0
        Me.txtDetailD12.FormatText = "###,###,##0.##"
        Me.txtDetailD12.FractionMode = False
        Me.txtDetailD12.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailD12.HankakuOnly = False
        Me.txtDetailD12.HighlightText = True
        Me.txtDetailD12.Location = New System.Drawing.Point(422, 260)
        Me.txtDetailD12.MaxLength = 20
        Me.txtDetailD12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailD12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailD12.MustBe = False
        Me.txtDetailD12.Name = "txtDetailD12"
        Me.txtDetailD12.ObjectJpName = ""
        Me.txtDetailD12.ReadOnly = True
        Me.txtDetailD12.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailD12.TabIndex = 847
        Me.txtDetailD12.Tag = "txtDetailD"
        Me.txtDetailD12.Text = "0"
        Me.txtDetailD12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailD12.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailD12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailD12.ZenkakuOnly = False
        '
        'txtDetailD13
        '
        Me.txtDetailD13.AllowLower = False
        Me.txtDetailD13.AllowNumber = False
        Me.txtDetailD13.AllowUpper = False
        Me.txtDetailD13.DecimalPlace = 0
        Me.txtDetailD13.FormatText = "###,###,##0.##"
        Me.txtDetailD13.FractionMode = False
        Me.txtDetailD13.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailD13.HankakuOnly = False
        Me.txtDetailD13.HighlightText = True
        Me.txtDetailD13.Location = New System.Drawing.Point(422, 278)
        Me.txtDetailD13.MaxLength = 20
        Me.txtDetailD13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailD13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailD13.MustBe = False
        Me.txtDetailD13.Name = "txtDetailD13"
        Me.txtDetailD13.ObjectJpName = ""
        Me.txtDetailD13.ReadOnly = True
        Me.txtDetailD13.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailD13.TabIndex = 856
        Me.txtDetailD13.Tag = "txtDetailD"
        Me.txtDetailD13.Text = "0"
        Me.txtDetailD13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailD13.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailD13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailD13.ZenkakuOnly = False
        '
        'txtDetailD14
        '
        Me.txtDetailD14.AllowLower = False
        Me.txtDetailD14.AllowNumber = False
        Me.txtDetailD14.AllowUpper = False
        Me.txtDetailD14.DecimalPlace = 0
        Me.txtDetailD14.FormatText = "###,###,##0.##"
        Me.txtDetailD14.FractionMode = False
        Me.txtDetailD14.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailD14.HankakuOnly = False
        Me.txtDetailD14.HighlightText = True
        Me.txtDetailD14.Location = New System.Drawing.Point(422, 296)
        Me.txtDetailD14.MaxLength = 20
        Me.txtDetailD14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailD14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailD14.MustBe = False
        Me.txtDetailD14.Name = "txtDetailD14"
        Me.txtDetailD14.ObjectJpName = ""
        Me.txtDetailD14.ReadOnly = True
        Me.txtDetailD14.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailD14.TabIndex = 864
        Me.txtDetailD14.Tag = "txtDetailD"
        Me.txtDetailD14.Text = "0"
        Me.txtDetailD14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailD14.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailD14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailD14.ZenkakuOnly = False
        '
        'txtDetailD15
        '
        Me.txtDetailD15.AllowLower = False
        Me.txtDetailD15.AllowNumber = False
        Me.txtDetailD15.AllowUpper = False
        Me.txtDetailD15.DecimalPlace = 0
        Me.txtDetailD15.FormatText = "###,###,##0.##"
        Me.txtDetailD15.FractionMode = False
        Me.txtDetailD15.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailD15.HankakuOnly = False
        Me.txtDetailD15.HighlightText = True
        Me.txtDetailD15.Location = New System.Drawing.Point(422, 314)
        Me.txtDetailD15.MaxLength = 20
        Me.txtDetailD15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailD15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailD15.MustBe = False
        Me.txtDetailD15.Name = "txtDetailD15"
        Me.txtDetailD15.ObjectJpName = ""
        Me.txtDetailD15.ReadOnly = True
        Me.txtDetailD15.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailD15.TabIndex = 873
        Me.txtDetailD15.Tag = "txtDetailD"
        Me.txtDetailD15.Text = "0"
        Me.txtDetailD15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailD15.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailD15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailD15.ZenkakuOnly = False
        '
        'txtDetailE10
        '
        Me.txtDetailE10.AllowLower = False
        Me.txtDetailE10.AllowNumber = False
        Me.txtDetailE10.AllowUpper = False
        Me.txtDetailE10.DecimalPlace = 0
        Me.txtDetailE10.FormatText = "###,###,##0.##"
        Me.txtDetailE10.FractionMode = False
        Me.txtDetailE10.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailE10.HankakuOnly = False
        Me.txtDetailE10.HighlightText = True
        Me.txtDetailE10.Location = New System.Drawing.Point(478, 224)
        Me.txtDetailE10.MaxLength = 20
        Me.txtDetailE10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE10.MustBe = False
        Me.txtDetailE10.Name = "txtDetailE10"
        Me.txtDetailE10.ObjectJpName = ""
        Me.txtDetailE10.ReadOnly = True
        Me.txtDetailE10.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailE10.TabIndex = 811
        Me.txtDetailE10.Tag = "txtDetailE"
        Me.txtDetailE10.Text = "0"
        Me.txtDetailE10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailE10.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailE10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE10.ZenkakuOnly = False
        '
        'txtDetailE11
        '
        Me.txtDetailE11.AllowLower = False
        Me.txtDetailE11.AllowNumber = False
        Me.txtDetailE11.AllowUpper = False
        Me.txtDetailE11.DecimalPlace = 0
        Me.txtDetailE11.FormatText = "###,###,##0.##"
        Me.txtDetailE11.FractionMode = False
        Me.txtDetailE11.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailE11.HankakuOnly = False
        Me.txtDetailE11.HighlightText = True
        Me.txtDetailE11.Location = New System.Drawing.Point(478, 242)
        Me.txtDetailE11.MaxLength = 20
        Me.txtDetailE11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE11.MustBe = False
        Me.txtDetailE11.Name = "txtDetailE11"
        Me.txtDetailE11.ObjectJpName = ""
        Me.txtDetailE11.ReadOnly = True
        Me.txtDetailE11.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailE11.TabIndex = 839
        Me.txtDetailE11.Tag = "txtDetailE"
        Me.txtDetailE11.Text = "0"
        Me.txtDetailE11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailE11.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailE11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE11.ZenkakuOnly = False
        '
        'txtDetailE12
        '
        Me.txtDetailE12.AllowLower = False
        Me.txtDetailE12.AllowNumber = False
        Me.txtDetailE12.AllowUpper = False
        Me.txtDetailE12.DecimalPlace = 0
        Me.txtDetailE12.FormatText = "###,###,##0.##"
        Me.txtDetailE12.FractionMode = False
        Me.txtDetailE12.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailE12.HankakuOnly = False
        Me.txtDetailE12.HighlightText = True
        Me.txtDetailE12.Location = New System.Drawing.Point(478, 260)
        Me.txtDetailE12.MaxLength = 20
        Me.txtDetailE12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE12.MustBe = False
        Me.txtDetailE12.Name = "txtDetailE12"
        Me.txtDetailE12.ObjectJpName = ""
        Me.txtDetailE12.ReadOnly = True
        Me.txtDetailE12.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailE12.TabIndex = 848
        Me.txtDetailE12.Tag = "txtDetailE"
        Me.txtDetailE12.Text = "0"
        Me.txtDetailE12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailE12.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailE12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE12.ZenkakuOnly = False
        '
        'txtDetailE13
        '
        Me.txtDetailE13.AllowLower = False
        Me.txtDetailE13.AllowNumber = False
        Me.txtDetailE13.AllowUpper = False
        Me.txtDetailE13.DecimalPlace = 0
        Me.txtDetailE13.FormatText = "###,###,##0.##"
        Me.txtDetailE13.FractionMode = False
        Me.txtDetailE13.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailE13.HankakuOnly = False
        Me.txtDetailE13.HighlightText = True
        Me.txtDetailE13.Location = New System.Drawing.Point(478, 278)
        Me.txtDetailE13.MaxLength = 20
        Me.txtDetailE13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE13.MustBe = False
        Me.txtDetailE13.Name = "txtDetailE13"
        Me.txtDetailE13.ObjectJpName = ""
        Me.txtDetailE13.ReadOnly = True
        Me.txtDetailE13.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailE13.TabIndex = 857
        Me.txtDetailE13.Tag = "txtDetailE"
        Me.txtDetailE13.Text = "0"
        Me.txtDetailE13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailE13.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailE13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE13.ZenkakuOnly = False
        '
        'txtDetailE14
        '
        Me.txtDetailE14.AllowLower = False
        Me.txtDetailE14.AllowNumber = False
        Me.txtDetailE14.AllowUpper = False
        Me.txtDetailE14.DecimalPlace = 0
        Me.txtDetailE14.FormatText = "###,###,##0.##"
        Me.txtDetailE14.FractionMode = False
        Me.txtDetailE14.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailE14.HankakuOnly = False
        Me.txtDetailE14.HighlightText = True
        Me.txtDetailE14.Location = New System.Drawing.Point(478, 296)
        Me.txtDetailE14.MaxLength = 20
        Me.txtDetailE14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE14.MustBe = False
        Me.txtDetailE14.Name = "txtDetailE14"
        Me.txtDetailE14.ObjectJpName = ""
        Me.txtDetailE14.ReadOnly = True
        Me.txtDetailE14.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailE14.TabIndex = 865
        Me.txtDetailE14.Tag = "txtDetailE"
        Me.txtDetailE14.Text = "0"
        Me.txtDetailE14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailE14.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailE14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE14.ZenkakuOnly = False
        '
        'txtDetailE15
        '
        Me.txtDetailE15.AllowLower = False
        Me.txtDetailE15.AllowNumber = False
        Me.txtDetailE15.AllowUpper = False
        Me.txtDetailE15.DecimalPlace = 0
        Me.txtDetailE15.FormatText = "###,###,##0.##"
        Me.txtDetailE15.FractionMode = False
        Me.txtDetailE15.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailE15.HankakuOnly = False
        Me.txtDetailE15.HighlightText = True
        Me.txtDetailE15.Location = New System.Drawing.Point(478, 314)
        Me.txtDetailE15.MaxLength = 20
        Me.txtDetailE15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE15.MustBe = False
        Me.txtDetailE15.Name = "txtDetailE15"
        Me.txtDetailE15.ObjectJpName = ""
        Me.txtDetailE15.ReadOnly = True
        Me.txtDetailE15.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailE15.TabIndex = 874
        Me.txtDetailE15.Tag = "txtDetailE"
        Me.txtDetailE15.Text = "0"
        Me.txtDetailE15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailE15.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailE15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE15.ZenkakuOnly = False
        '
        'txtDetailF10
        '
        Me.txtDetailF10.AllowLower = False
        Me.txtDetailF10.AllowNumber = False
        Me.txtDetailF10.AllowUpper = False
        Me.txtDetailF10.DecimalPlace = 0
        Me.txtDetailF10.FormatText = "###,###,##0.##"
        Me.txtDetailF10.FractionMode = False
        Me.txtDetailF10.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailF10.HankakuOnly = False
        Me.txtDetailF10.HighlightText = True
        Me.txtDetailF10.Location = New System.Drawing.Point(534, 224)
        Me.txtDetailF10.MaxLength = 20
        Me.txtDetailF10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF10.MustBe = False
        Me.txtDetailF10.Name = "txtDetailF10"
        Me.txtDetailF10.ObjectJpName = ""
        Me.txtDetailF10.ReadOnly = True
        Me.txtDetailF10.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailF10.TabIndex = 812
        Me.txtDetailF10.Tag = "txtDetailF"
        Me.txtDetailF10.Text = "0"
        Me.txtDetailF10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailF10.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailF10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF10.ZenkakuOnly = False
        '
        'txtDetailF11
        '
        Me.txtDetailF11.AllowLower = False
        Me.txtDetailF11.AllowNumber = False
        Me.txtDetailF11.AllowUpper = False
        Me.txtDetailF11.DecimalPlace = 0
        Me.txtDetailF11.FormatText = "###,###,##0.##"
        Me.txtDetailF11.FractionMode = False
        Me.txtDetailF11.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailF11.HankakuOnly = False
        Me.txtDetailF11.HighlightText = True
        Me.txtDetailF11.Location = New System.Drawing.Point(534, 242)
        Me.txtDetailF11.MaxLength = 20
        Me.txtDetailF11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF11.MustBe = False
        Me.txtDetailF11.Name = "txtDetailF11"
        Me.txtDetailF11.ObjectJpName = ""
        Me.txtDetailF11.ReadOnly = True
        Me.txtDetailF11.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailF11.TabIndex = 840
        Me.txtDetailF11.Tag = "txtDetailF"
        Me.txtDetailF11.Text = "0"
        Me.txtDetailF11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailF11.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailF11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF11.ZenkakuOnly = False
        '
        'txtDetailF12
        '
        Me.txtDetailF12.AllowLower = False
        Me.txtDetailF12.AllowNumber = False
        Me.txtDetailF12.AllowUpper = False
        Me.txtDetailF12.DecimalPlace = 0
        Me.txtDetailF12.FormatText = "###,###,##0.##"
        Me.txtDetailF12.FractionMode = False
        Me.txtDetailF12.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailF12.HankakuOnly = False
        Me.txtDetailF12.HighlightText = True
        Me.txtDetailF12.Location = New System.Drawing.Point(534, 260)
        Me.txtDetailF12.MaxLength = 20
        Me.txtDetailF12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF12.MustBe = False
        Me.txtDetailF12.Name = "txtDetailF12"
        Me.txtDetailF12.ObjectJpName = ""
        Me.txtDetailF12.ReadOnly = True
        Me.txtDetailF12.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailF12.TabIndex = 849
        Me.txtDetailF12.Tag = "txtDetailF"
        Me.txtDetailF12.Text = "0"
        Me.txtDetailF12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailF12.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailF12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF12.ZenkakuOnly = False
        '
        'txtDetailF13
        '
        Me.txtDetailF13.AllowLower = False
        Me.txtDetailF13.AllowNumber = False
        Me.txtDetailF13.AllowUpper = False
        Me.txtDetailF13.DecimalPlace = 0
        Me.txtDetailF13.FormatText = "###,###,##0.##"
        Me.txtDetailF13.FractionMode = False
        Me.txtDetailF13.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailF13.HankakuOnly = False
        Me.txtDetailF13.HighlightText = True
        Me.txtDetailF13.Location = New System.Drawing.Point(534, 278)
        Me.txtDetailF13.MaxLength = 20
        Me.txtDetailF13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF13.MustBe = False
        Me.txtDetailF13.Name = "txtDetailF13"
        Me.txtDetailF13.ObjectJpName = ""
        Me.txtDetailF13.ReadOnly = True
        Me.txtDetailF13.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailF13.TabIndex = 858
        Me.txtDetailF13.Tag = "txtDetailF"
        Me.txtDetailF13.Text = "0"
        Me.txtDetailF13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailF13.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailF13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF13.ZenkakuOnly = False
        '
        'txtDetailF14
        '
        Me.txtDetailF14.AllowLower = False
        Me.txtDetailF14.AllowNumber = False
        Me.txtDetailF14.AllowUpper = False
        Me.txtDetailF14.DecimalPlace = 0
        Me.txtDetailF14.FormatText = "###,###,##0.##"
        Me.txtDetailF14.FractionMode = False
        Me.txtDetailF14.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailF14.HankakuOnly = False
        Me.txtDetailF14.HighlightText = True
        Me.txtDetailF14.Location = New System.Drawing.Point(534, 296)
        Me.txtDetailF14.MaxLength = 20
        Me.txtDetailF14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF14.MustBe = False
        Me.txtDetailF14.Name = "txtDetailF14"
        Me.txtDetailF14.ObjectJpName = ""
        Me.txtDetailF14.ReadOnly = True
        Me.txtDetailF14.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailF14.TabIndex = 866
        Me.txtDetailF14.Tag = "txtDetailF"
        Me.txtDetailF14.Text = "0"
        Me.txtDetailF14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailF14.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailF14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF14.ZenkakuOnly = False
        '
        'txtDetailF15
        '
        Me.txtDetailF15.AllowLower = False
        Me.txtDetailF15.AllowNumber = False
        Me.txtDetailF15.AllowUpper = False
        Me.txtDetailF15.DecimalPlace = 0
        Me.txtDetailF15.FormatText = "###,###,##0.##"
        Me.txtDetailF15.FractionMode = False
        Me.txtDetailF15.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailF15.HankakuOnly = False
        Me.txtDetailF15.HighlightText = True
        Me.txtDetailF15.Location = New System.Drawing.Point(534, 314)
        Me.txtDetailF15.MaxLength = 20
        Me.txtDetailF15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF15.MustBe = False
        Me.txtDetailF15.Name = "txtDetailF15"
        Me.txtDetailF15.ObjectJpName = ""
        Me.txtDetailF15.ReadOnly = True
        Me.txtDetailF15.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailF15.TabIndex = 875
        Me.txtDetailF15.Tag = "txtDetailF"
        Me.txtDetailF15.Text = "0"
        Me.txtDetailF15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailF15.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailF15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF15.ZenkakuOnly = False
        '
        'txtDetailG10
        '
        Me.txtDetailG10.AllowLower = False
        Me.txtDetailG10.AllowNumber = False
        Me.txtDetailG10.AllowUpper = False
        Me.txtDetailG10.DecimalPlace = 0
        Me.txtDetailG10.FormatText = "###,###,##0.##"
        Me.txtDetailG10.FractionMode = False
        Me.txtDetailG10.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailG10.HankakuOnly = False
        Me.txtDetailG10.HighlightText = True
        Me.txtDetailG10.Location = New System.Drawing.Point(590, 224)
        Me.txtDetailG10.MaxLength = 20
        Me.txtDetailG10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG10.MustBe = False
        Me.txtDetailG10.Name = "txtDetailG10"
        Me.txtDetailG10.ObjectJpName = ""
        Me.txtDetailG10.ReadOnly = True
        Me.txtDetailG10.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailG10.TabIndex = 813
        Me.txtDetailG10.Tag = "txtDetailG"
        Me.txtDetailG10.Text = "0"
        Me.txtDetailG10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailG10.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailG10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG10.ZenkakuOnly = False
        '
        'txtDetailG11
        '
        Me.txtDetailG11.AllowLower = False
        Me.txtDetailG11.AllowNumber = False
        Me.txtDetailG11.AllowUpper = False
        Me.txtDetailG11.DecimalPlace = 0
        Me.txtDetailG11.FormatText = "###,###,##0.##"
        Me.txtDetailG11.FractionMode = False
        Me.txtDetailG11.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailG11.HankakuOnly = False
        Me.txtDetailG11.HighlightText = True
        Me.txtDetailG11.Location = New System.Drawing.Point(590, 242)
        Me.txtDetailG11.MaxLength = 20
        Me.txtDetailG11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG11.MustBe = False
        Me.txtDetailG11.Name = "txtDetailG11"
        Me.txtDetailG11.ObjectJpName = ""
        Me.txtDetailG11.ReadOnly = True
        Me.txtDetailG11.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailG11.TabIndex = 841
        Me.txtDetailG11.Tag = "txtDetailG"
        Me.txtDetailG11.Text = "0"
        Me.txtDetailG11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailG11.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailG11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG11.ZenkakuOnly = False
        '
        'txtDetailG12
        '
        Me.txtDetailG12.AllowLower = False
        Me.txtDetailG12.AllowNumber = False
        Me.txtDetailG12.AllowUpper = False
        Me.txtDetailG12.DecimalPlace = 0
        Me.txtDetailG12.FormatText = "###,###,##0.##"
        Me.txtDetailG12.FractionMode = False
        Me.txtDetailG12.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailG12.HankakuOnly = False
        Me.txtDetailG12.HighlightText = True
        Me.txtDetailG12.Location = New System.Drawing.Point(590, 260)
        Me.txtDetailG12.MaxLength = 20
        Me.txtDetailG12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG12.MustBe = False
        Me.txtDetailG12.Name = "txtDetailG12"
        Me.txtDetailG12.ObjectJpName = ""
        Me.txtDetailG12.ReadOnly = True
        Me.txtDetailG12.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailG12.TabIndex = 850
        Me.txtDetailG12.Tag = "txtDetailG"
        Me.txtDetailG12.Text = "0"
        Me.txtDetailG12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailG12.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailG12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG12.ZenkakuOnly = False
        '
        'txtDetailG13
        '
        Me.txtDetailG13.AllowLower = False
        Me.txtDetailG13.AllowNumber = False
        Me.txtDetailG13.AllowUpper = False
        Me.txtDetailG13.DecimalPlace = 0
        Me.txtDetailG13.FormatText = "###,###,##0.##"
        Me.txtDetailG13.FractionMode = False
        Me.txtDetailG13.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailG13.HankakuOnly = False
        Me.txtDetailG13.HighlightText = True
        Me.txtDetailG13.Location = New System.Drawing.Point(590, 278)
        Me.txtDetailG13.MaxLength = 20
        Me.txtDetailG13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG13.MustBe = False
        Me.txtDetailG13.Name = "txtDetailG13"
        Me.txtDetailG13.ObjectJpName = ""
        Me.txtDetailG13.ReadOnly = True
        Me.txtDetailG13.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailG13.TabIndex = 859
        Me.txtDetailG13.Tag = "txtDetailG"
        Me.txtDetailG13.Text = "0"
        Me.txtDetailG13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailG13.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailG13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG13.ZenkakuOnly = False
        '
        'txtDetailG14
        '
        Me.txtDetailG14.AllowLower = False
        Me.txtDetailG14.AllowNumber = False
        Me.txtDetailG14.AllowUpper = False
        Me.txtDetailG14.DecimalPlace = 0
        Me.txtDetailG14.FormatText = "###,###,##0.##"
        Me.txtDetailG14.FractionMode = False
        Me.txtDetailG14.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailG14.HankakuOnly = False
        Me.txtDetailG14.HighlightText = True
        Me.txtDetailG14.Location = New System.Drawing.Point(590, 296)
        Me.txtDetailG14.MaxLength = 20
        Me.txtDetailG14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG14.MustBe = False
        Me.txtDetailG14.Name = "txtDetailG14"
        Me.txtDetailG14.ObjectJpName = ""
        Me.txtDetailG14.ReadOnly = True
        Me.txtDetailG14.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailG14.TabIndex = 867
        Me.txtDetailG14.Tag = "txtDetailG"
        Me.txtDetailG14.Text = "0"
        Me.txtDetailG14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailG14.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailG14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG14.ZenkakuOnly = False
        '
        'txtDetailG15
        '
        Me.txtDetailG15.AllowLower = False
        Me.txtDetailG15.AllowNumber = False
        Me.txtDetailG15.AllowUpper = False
        Me.txtDetailG15.DecimalPlace = 0
        Me.txtDetailG15.FormatText = "###,###,##0.##"
        Me.txtDetailG15.FractionMode = False
        Me.txtDetailG15.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailG15.HankakuOnly = False
        Me.txtDetailG15.HighlightText = True
        Me.txtDetailG15.Location = New System.Drawing.Point(590, 314)
        Me.txtDetailG15.MaxLength = 20
        Me.txtDetailG15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG15.MustBe = False
        Me.txtDetailG15.Name = "txtDetailG15"
        Me.txtDetailG15.ObjectJpName = ""
        Me.txtDetailG15.ReadOnly = True
        Me.txtDetailG15.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailG15.TabIndex = 876
        Me.txtDetailG15.Tag = "txtDetailG"
        Me.txtDetailG15.Text = "0"
        Me.txtDetailG15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailG15.TextMode = GarleDex.TPKTextBoxMode.PERIOD
        Me.txtDetailG15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG15.ZenkakuOnly = False
        '
        'txtDetailH10
        '
        Me.txtDetailH10.AllowLower = False
        Me.txtDetailH10.AllowNumber = False
        Me.txtDetailH10.AllowUpper = False
        Me.txtDetailH10.DecimalPlace = 0
        Me.txtDetailH10.FormatText = "###,###,###.##"
        Me.txtDetailH10.FractionMode = False
        Me.txtDetailH10.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailH10.HankakuOnly = False
        Me.txtDetailH10.HighlightText = True
        Me.txtDetailH10.Location = New System.Drawing.Point(646, 224)
        Me.txtDetailH10.MaxLength = 20
        Me.txtDetailH10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH10.MustBe = False
        Me.txtDetailH10.Name = "txtDetailH10"
        Me.txtDetailH10.ObjectJpName = ""
        Me.txtDetailH10.ReadOnly = True
        Me.txtDetailH10.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailH10.TabIndex = 814
        Me.txtDetailH10.Tag = "txtDetailH"
        Me.txtDetailH10.Text = ""
        Me.txtDetailH10.TextMode = GarleDex.TPKTextBoxMode.NONE
        Me.txtDetailH10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH10.ZenkakuOnly = False
        '
        'txtDetailH11
        '
        Me.txtDetailH11.AllowLower = False
        Me.txtDetailH11.AllowNumber = False
        Me.txtDetailH11.AllowUpper = False
        Me.txtDetailH11.DecimalPlace = 0
        Me.txtDetailH11.FormatText = "###,###,###.##"
        Me.txtDetailH11.FractionMode = False
        Me.txtDetailH11.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailH11.HankakuOnly = False
        Me.txtDetailH11.HighlightText = True
        Me.txtDetailH11.Location = New System.Drawing.Point(646, 242)
        Me.txtDetailH11.MaxLength = 20
        Me.txtDetailH11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH11.MustBe = False
        Me.txtDetailH11.Name = "txtDetailH11"
        Me.txtDetailH11.ObjectJpName = ""
        Me.txtDetailH11.ReadOnly = True
        Me.txtDetailH11.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailH11.TabIndex = 842
        Me.txtDetailH11.Tag = "txtDetailH"
        Me.txtDetailH11.Text = ""
        Me.txtDetailH11.TextMode = GarleDex.TPKTextBoxMode.NONE
        Me.txtDetailH11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH11.ZenkakuOnly = False
        '
        'txtDetailH12
        '
        Me.txtDetailH12.AllowLower = False
        Me.txtDetailH12.AllowNumber = False
        Me.txtDetailH12.AllowUpper = False
        Me.txtDetailH12.DecimalPlace = 0
        Me.txtDetailH12.FormatText = "###,###,###.##"
        Me.txtDetailH12.FractionMode = False
        Me.txtDetailH12.FractionType = GarleDex.TPKFraction.F5
        Me.txtDetailH12.HankakuOnly = False
    End Sub

#End Region

End Class
