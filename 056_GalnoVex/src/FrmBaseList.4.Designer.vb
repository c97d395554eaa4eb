Partial Class FrmBaseList
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '
        'txtColK13
        '
        Me.txtColK13.DecimalPlace = 0
        Me.txtColK13.FormatText = "###,###,###.##"
        Me.txtColK13.FractionMode = False
        Me.txtColK13.FractionType = 1
        Me.txtColK13.HankakuOnly = False
        Me.txtColK13.HighlightText = True
        Me.txtColK13.Location = New System.Drawing.Point(838, 265)
        Me.txtColK13.MaxLength = 20
        Me.txtColK13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK13.MustBe = False
        Me.txtColK13.Name = "txtColK13"
        Me.txtColK13.ObjectJpName = ""
        Me.txtColK13.Size = New System.Drawing.Size(68, 19)
        Me.txtColK13.TabIndex = 161
        Me.txtColK13.Tag = "txtColK"
        Me.txtColK13.Text = ""
        Me.txtColK13.TextMode = 0
        Me.txtColK13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColK13.ZenkakuOnly = False
        '
        'txtColC12
        '
        Me.txtColC12.AllowLower = False
        Me.txtColC12.AllowNumber = False
        Me.txtColC12.AllowUpper = False
        Me.txtColC12.DecimalPlace = 0
        Me.txtColC12.FormatText = "###,###,###.##"
        Me.txtColC12.FractionMode = False
        Me.txtColC12.FractionType = 1
        Me.txtColC12.HankakuOnly = False
        Me.txtColC12.HighlightText = True
        Me.txtColC12.Location = New System.Drawing.Point(132, 246)
        Me.txtColC12.MaxLength = 20
        Me.txtColC12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC12.MustBe = False
        Me.txtColC12.Name = "txtColC12"
        Me.txtColC12.ObjectJpName = ""
        Me.txtColC12.Size = New System.Drawing.Size(84, 19)
        Me.txtColC12.TabIndex = 141
        Me.txtColC12.Tag = "txtColC"
        Me.txtColC12.Text = ""
        Me.txtColC12.TextMode = 0
        Me.txtColC12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC12.ZenkakuOnly = False
        '
        'txtColD12
        '
        Me.txtColD12.AllowLower = False
        Me.txtColD12.AllowNumber = False
        Me.txtColD12.AllowUpper = False
        Me.txtColD12.DecimalPlace = 0
        Me.txtColD12.FormatText = "###,###,###.##"
        Me.txtColD12.FractionMode = False
        Me.txtColD12.FractionType = 1
        Me.txtColD12.HankakuOnly = False
        Me.txtColD12.HighlightText = True
        Me.txtColD12.Location = New System.Drawing.Point(216, 246)
        Me.txtColD12.MaxLength = 20
        Me.txtColD12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD12.MustBe = False
        Me.txtColD12.Name = "txtColD12"
        Me.txtColD12.ObjectJpName = ""
        Me.txtColD12.Size = New System.Drawing.Size(110, 19)
        Me.txtColD12.TabIndex = 142
        Me.txtColD12.Tag = "txtColD"
        Me.txtColD12.Text = ""
        Me.txtColD12.TextMode = 0
        Me.txtColD12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD12.ZenkakuOnly = False
        '
        'txtColE12
        '
        Me.txtColE12.AllowLower = False
        Me.txtColE12.AllowNumber = False
        Me.txtColE12.AllowUpper = False
        Me.txtColE12.DecimalPlace = 0
        Me.txtColE12.FormatText = "###,###,##0.##"
        Me.txtColE12.FractionMode = False
        Me.txtColE12.FractionType = 1
        Me.txtColE12.HankakuOnly = False
        Me.txtColE12.HighlightText = True
        Me.txtColE12.Location = New System.Drawing.Point(326, 246)
        Me.txtColE12.MaxLength = 20
        Me.txtColE12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE12.MustBe = False
        Me.txtColE12.Name = "txtColE12"
        Me.txtColE12.ObjectJpName = ""
        Me.txtColE12.Size = New System.Drawing.Size(124, 19)
        Me.txtColE12.TabIndex = 143
        Me.txtColE12.Tag = "txtColE"
        Me.txtColE12.Text = ""
        Me.txtColE12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE12.TextMode = 0
        Me.txtColE12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE12.ZenkakuOnly = False
        '
        'txtColF12
        '
        Me.txtColF12.AllowLower = False
        Me.txtColF12.AllowNumber = False
        Me.txtColF12.AllowUpper = False
        Me.txtColF12.DecimalPlace = 0
        Me.txtColF12.FormatText = "###,###,##0.##"
        Me.txtColF12.FractionMode = False
        Me.txtColF12.FractionType = 1
        Me.txtColF12.HankakuOnly = False
        Me.txtColF12.HighlightText = True
        Me.txtColF12.Location = New System.Drawing.Point(450, 246)
        Me.txtColF12.MaxLength = 20
        Me.txtColF12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF12.MustBe = False
        Me.txtColF12.Name = "txtColF12"
        Me.txtColF12.ObjectJpName = ""
        Me.txtColF12.Size = New System.Drawing.Size(78, 19)
        Me.txtColF12.TabIndex = 144
        Me.txtColF12.Tag = "txtColF"
        Me.txtColF12.Text = ""
        Me.txtColF12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF12.TextMode = 0
        Me.txtColF12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF12.ZenkakuOnly = False
        '
        'txtColH12
        '
        Me.txtColH12.AllowLower = False
        Me.txtColH12.AllowNumber = False
        Me.txtColH12.AllowUpper = False
        Me.txtColH12.DecimalPlace = 0
        Me.txtColH12.FormatText = "###,###,##0.##"
        Me.txtColH12.FractionMode = False
        Me.txtColH12.FractionType = 1
        Me.txtColH12.HankakuOnly = False
        Me.txtColH12.HighlightText = True
        Me.txtColH12.Location = New System.Drawing.Point(632, 246)
        Me.txtColH12.MaxLength = 20
        Me.txtColH12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH12.MustBe = False
        Me.txtColH12.Name = "txtColH12"
        Me.txtColH12.ObjectJpName = ""
        Me.txtColH12.Size = New System.Drawing.Size(104, 19)
        Me.txtColH12.TabIndex = 146
        Me.txtColH12.Tag = "txtColH"
        Me.txtColH12.Text = ""
        Me.txtColH12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH12.TextMode = 0
        Me.txtColH12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH12.ZenkakuOnly = False
        '
        'txtColI12
        '
        Me.txtColI12.AllowLower = False
        Me.txtColI12.AllowNumber = False
        Me.txtColI12.AllowUpper = False
        Me.txtColI12.DecimalPlace = 0
        Me.txtColI12.FormatText = "###,###,##0.##"
        Me.txtColI12.FractionMode = False
        Me.txtColI12.FractionType = 1
        Me.txtColI12.HankakuOnly = False
        Me.txtColI12.HighlightText = True
        Me.txtColI12.Location = New System.Drawing.Point(736, 246)
        Me.txtColI12.MaxLength = 20
        Me.txtColI12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI12.MustBe = False
        Me.txtColI12.Name = "txtColI12"
        Me.txtColI12.ObjectJpName = ""
        Me.txtColI12.Size = New System.Drawing.Size(46, 19)
        Me.txtColI12.TabIndex = 147
        Me.txtColI12.Tag = "txtColI"
        Me.txtColI12.Text = ""
        Me.txtColI12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI12.TextMode = 0
        Me.txtColI12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI12.ZenkakuOnly = False
        '
        'txtColK12
        '
        Me.txtColK12.AllowLower = False
        Me.txtColK12.AllowNumber = False
        Me.txtColK12.AllowUpper = False
        Me.txtColK12.DecimalPlace = 0
        Me.txtColK12.FormatText = "###,###,###.##"
        Me.txtColK12.FractionMode = False
        Me.txtColK12.FractionType = 1
        Me.txtColK12.HankakuOnly = False
        Me.txtColK12.HighlightText = True
        Me.txtColK12.Location = New System.Drawing.Point(838, 246)
        Me.txtColK12.MaxLength = 20
        Me.txtColK12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK12.MustBe = False
        Me.txtColK12.Name = "txtColK12"
        Me.txtColK12.ObjectJpName = ""
        Me.txtColK12.Size = New System.Drawing.Size(68, 19)
        Me.txtColK12.TabIndex = 149
        Me.txtColK12.Tag = "txtColK"
        Me.txtColK12.Text = ""
        Me.txtColK12.TextMode = 0
        Me.txtColK12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColK12.ZenkakuOnly = False
        '
        'txtColC11
        '
        Me.txtColC11.AllowLower = False
        Me.txtColC11.AllowNumber = False
        Me.txtColC11.AllowUpper = False
        Me.txtColC11.DecimalPlace = 0
        Me.txtColC11.FormatText = "###,###,###.##"
        Me.txtColC11.FractionMode = False
        Me.txtColC11.FractionType = 1
        Me.txtColC11.HankakuOnly = False
        Me.txtColC11.HighlightText = True
        Me.txtColC11.Location = New System.Drawing.Point(132, 227)
        Me.txtColC11.MaxLength = 20
        Me.txtColC11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC11.MustBe = False
        Me.txtColC11.Name = "txtColC11"
        Me.txtColC11.ObjectJpName = ""
        Me.txtColC11.Size = New System.Drawing.Size(84, 19)
        Me.txtColC11.TabIndex = 129
        Me.txtColC11.Tag = "txtColC"
        Me.txtColC11.Text = ""
        Me.txtColC11.TextMode = 0
        Me.txtColC11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC11.ZenkakuOnly = False
        '
        'txtColD11
        '
        Me.txtColD11.AllowLower = False
        Me.txtColD11.AllowNumber = False
        Me.txtColD11.AllowUpper = False
        Me.txtColD11.DecimalPlace = 0
        Me.txtColD11.FormatText = "###,###,###.##"
        Me.txtColD11.FractionMode = False
        Me.txtColD11.FractionType = 1
        Me.txtColD11.HankakuOnly = False
        Me.txtColD11.HighlightText = True
        Me.txtColD11.Location = New System.Drawing.Point(216, 227)
        Me.txtColD11.MaxLength = 20
        Me.txtColD11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD11.MustBe = False
        Me.txtColD11.Name = "txtColD11"
        Me.txtColD11.ObjectJpName = ""
        Me.txtColD11.Size = New System.Drawing.Size(110, 19)
        Me.txtColD11.TabIndex = 130
        Me.txtColD11.Tag = "txtColD"
        Me.txtColD11.Text = ""
        Me.txtColD11.TextMode = 0
        Me.txtColD11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD11.ZenkakuOnly = False
        '
        'txtColE11
        '
        Me.txtColE11.AllowLower = False
        Me.txtColE11.AllowNumber = False
        Me.txtColE11.AllowUpper = False
        Me.txtColE11.DecimalPlace = 0
        Me.txtColE11.FormatText = "###,###,##0.##"
        Me.txtColE11.FractionMode = False
        Me.txtColE11.FractionType = 1
        Me.txtColE11.HankakuOnly = False
        Me.txtColE11.HighlightText = True
        Me.txtColE11.Location = New System.Drawing.Point(326, 227)
        Me.txtColE11.MaxLength = 20
        Me.txtColE11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE11.MustBe = False
        Me.txtColE11.Name = "txtColE11"
        Me.txtColE11.ObjectJpName = ""
        Me.txtColE11.Size = New System.Drawing.Size(124, 19)
        Me.txtColE11.TabIndex = 131
        Me.txtColE11.Tag = "txtColE"
        Me.txtColE11.Text = ""
        Me.txtColE11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE11.TextMode = 0
        Me.txtColE11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE11.ZenkakuOnly = False
        '
        'txtColF11
        '
        Me.txtColF11.AllowLower = False
        Me.txtColF11.AllowNumber = False
        Me.txtColF11.AllowUpper = False
        Me.txtColF11.DecimalPlace = 0
        Me.txtColF11.FormatText = "###,###,##0.##"
        Me.txtColF11.FractionMode = False
        Me.txtColF11.FractionType = 1
        Me.txtColF11.HankakuOnly = False
        Me.txtColF11.HighlightText = True
        Me.txtColF11.Location = New System.Drawing.Point(450, 227)
        Me.txtColF11.MaxLength = 20
        Me.txtColF11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF11.MustBe = False
        Me.txtColF11.Name = "txtColF11"
        Me.txtColF11.ObjectJpName = ""
        Me.txtColF11.Size = New System.Drawing.Size(78, 19)
        Me.txtColF11.TabIndex = 132
        Me.txtColF11.Tag = "txtColF"
        Me.txtColF11.Text = ""
        Me.txtColF11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF11.TextMode = 0
        Me.txtColF11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF11.ZenkakuOnly = False
        '
        'txtColH11
        '
        Me.txtColH11.AllowLower = False
        Me.txtColH11.AllowNumber = False
        Me.txtColH11.AllowUpper = False
        Me.txtColH11.DecimalPlace = 0
        Me.txtColH11.FormatText = "###,###,##0.##"
        Me.txtColH11.FractionMode = False
        Me.txtColH11.FractionType = 1
        Me.txtColH11.HankakuOnly = False
        Me.txtColH11.HighlightText = True
        Me.txtColH11.Location = New System.Drawing.Point(632, 227)
        Me.txtColH11.MaxLength = 20
        Me.txtColH11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH11.MustBe = False
        Me.txtColH11.Name = "txtColH11"
        Me.txtColH11.ObjectJpName = ""
        Me.txtColH11.Size = New System.Drawing.Size(104, 19)
        Me.txtColH11.TabIndex = 134
        Me.txtColH11.Tag = "txtColH"
        Me.txtColH11.Text = ""
        Me.txtColH11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH11.TextMode = 0
        Me.txtColH11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH11.ZenkakuOnly = False
        '
        'txtColI11
        '
        Me.txtColI11.AllowLower = False
        Me.txtColI11.AllowNumber = False
        Me.txtColI11.AllowUpper = False
        Me.txtColI11.DecimalPlace = 0
        Me.txtColI11.FormatText = "###,###,##0.##"
        Me.txtColI11.FractionMode = False
        Me.txtColI11.FractionType = 1
        Me.txtColI11.HankakuOnly = False
        Me.txtColI11.HighlightText = True
        Me.txtColI11.Location = New System.Drawing.Point(736, 227)
        Me.txtColI11.MaxLength = 20
        Me.txtColI11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI11.MustBe = False
        Me.txtColI11.Name = "txtColI11"
        Me.txtColI11.ObjectJpName = ""
        Me.txtColI11.Size = New System.Drawing.Size(46, 19)
        Me.txtColI11.TabIndex = 135
        Me.txtColI11.Tag = "txtColI"
        Me.txtColI11.Text = ""
        Me.txtColI11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI11.TextMode = 0
        Me.txtColI11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI11.ZenkakuOnly = False
        '
        'txtColK11
        '
        Me.txtColK11.AllowLower = False
        Me.txtColK11.AllowNumber = False
        Me.txtColK11.AllowUpper = False
        Me.txtColK11.DecimalPlace = 0
        Me.txtColK11.FormatText = "###,###,###.##"
        Me.txtColK11.FractionMode = False
        Me.txtColK11.FractionType = 1
        Me.txtColK11.HankakuOnly = False
        Me.txtColK11.HighlightText = True
        Me.txtColK11.Location = New System.Drawing.Point(838, 227)
        Me.txtColK11.MaxLength = 20
        Me.txtColK11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK11.MustBe = False
        Me.txtColK11.Name = "txtColK11"
        Me.txtColK11.ObjectJpName = ""
        Me.txtColK11.Size = New System.Drawing.Size(68, 19)
        Me.txtColK11.TabIndex = 137
        Me.txtColK11.Tag = "txtColK"
        Me.txtColK11.Text = ""
        Me.txtColK11.TextMode = 0
        Me.txtColK11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColK11.ZenkakuOnly = False
        '
        'txtColC10
        '
        Me.txtColC10.AllowLower = False
        Me.txtColC10.AllowNumber = False
        Me.txtColC10.AllowUpper = False
        Me.txtColC10.DecimalPlace = 0
        Me.txtColC10.FormatText = "###,###,###.##"
        Me.txtColC10.FractionMode = False
        Me.txtColC10.FractionType = 1
        Me.txtColC10.HankakuOnly = False
        Me.txtColC10.HighlightText = True
        Me.txtColC10.Location = New System.Drawing.Point(132, 208)
        Me.txtColC10.MaxLength = 20
        Me.txtColC10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC10.MustBe = False
        Me.txtColC10.Name = "txtColC10"
        Me.txtColC10.ObjectJpName = ""
        Me.txtColC10.Size = New System.Drawing.Size(84, 19)
        Me.txtColC10.TabIndex = 117
        Me.txtColC10.Tag = "txtColC"
        Me.txtColC10.Text = ""
        Me.txtColC10.TextMode = 0
        Me.txtColC10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC10.ZenkakuOnly = False
        '
        'txtColD10
        '
        Me.txtColD10.AllowLower = False
        Me.txtColD10.AllowNumber = False
        Me.txtColD10.AllowUpper = False
        Me.txtColD10.DecimalPlace = 0
        Me.txtColD10.FormatText = "###,###,###.##"
        Me.txtColD10.FractionMode = False
        Me.txtColD10.FractionType = 1
        Me.txtColD10.HankakuOnly = False
        Me.txtColD10.HighlightText = True
        Me.txtColD10.Location = New System.Drawing.Point(216, 208)
        Me.txtColD10.MaxLength = 20
        Me.txtColD10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD10.MustBe = False
        Me.txtColD10.Name = "txtColD10"
        Me.txtColD10.ObjectJpName = ""
        Me.txtColD10.Size = New System.Drawing.Size(110, 19)
        Me.txtColD10.TabIndex = 118
        Me.txtColD10.Tag = "txtColD"
        Me.txtColD10.Text = ""
        Me.txtColD10.TextMode = 0
        Me.txtColD10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD10.ZenkakuOnly = False
        '
        'txtColE10
        '
        Me.txtColE10.AllowLower = False
        Me.txtColE10.AllowNumber = False
        Me.txtColE10.AllowUpper = False
        Me.txtColE10.DecimalPlace = 0
        Me.txtColE10.FormatText = "###,###,##0.##"
        Me.txtColE10.FractionMode = False
        Me.txtColE10.FractionType = 1
        Me.txtColE10.HankakuOnly = False
        Me.txtColE10.HighlightText = True
        Me.txtColE10.Location = New System.Drawing.Point(326, 208)
        Me.txtColE10.MaxLength = 20
        Me.txtColE10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE10.MustBe = False
        Me.txtColE10.Name = "txtColE10"
        Me.txtColE10.ObjectJpName = ""
        Me.txtColE10.Size = New System.Drawing.Size(124, 19)
        Me.txtColE10.TabIndex = 119
        Me.txtColE10.Tag = "txtColE"
        Me.txtColE10.Text = ""
        Me.txtColE10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE10.TextMode = 0
        Me.txtColE10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE10.ZenkakuOnly = False
        '
        'txtColF10
        '
        Me.txtColF10.AllowLower = False
        Me.txtColF10.AllowNumber = False
        Me.txtColF10.AllowUpper = False
        Me.txtColF10.DecimalPlace = 0
        Me.txtColF10.FormatText = "###,###,##0.##"
        Me.txtColF10.FractionMode = False
        Me.txtColF10.FractionType = 1
        Me.txtColF10.HankakuOnly = False
        Me.txtColF10.HighlightText = True
        Me.txtColF10.Location = New System.Drawing.Point(450, 208)
        Me.txtColF10.MaxLength = 20
        Me.txtColF10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF10.MustBe = False
        Me.txtColF10.Name = "txtColF10"
        Me.txtColF10.ObjectJpName = ""
        Me.txtColF10.Size = New System.Drawing.Size(78, 19)
        Me.txtColF10.TabIndex = 120
        Me.txtColF10.Tag = "txtColF"
        Me.txtColF10.Text = ""
        Me.txtColF10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF10.TextMode = 0
        Me.txtColF10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF10.ZenkakuOnly = False
        '
        'txtColH10
        '
        Me.txtColH10.AllowLower = False
        Me.txtColH10.AllowNumber = False
        Me.txtColH10.AllowUpper = False
        Me.txtColH10.DecimalPlace = 0
        Me.txtColH10.FormatText = "###,###,##0.##"
        Me.txtColH10.FractionMode = False
        Me.txtColH10.FractionType = 1
        Me.txtColH10.HankakuOnly = False
        Me.txtColH10.HighlightText = True
        Me.txtColH10.Location = New System.Drawing.Point(632, 208)
        Me.txtColH10.MaxLength = 20
        Me.txtColH10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH10.MustBe = False
        Me.txtColH10.Name = "txtColH10"
        Me.txtColH10.ObjectJpName = ""
        Me.txtColH10.Size = New System.Drawing.Size(104, 19)
        Me.txtColH10.TabIndex = 122
        Me.txtColH10.Tag = "txtColH"
        Me.txtColH10.Text = ""
        Me.txtColH10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH10.TextMode = 0
        Me.txtColH10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH10.ZenkakuOnly = False
        '
        'txtColI10
        '
        Me.txtColI10.AllowLower = False
        Me.txtColI10.AllowNumber = False
        Me.txtColI10.AllowUpper = False
        Me.txtColI10.DecimalPlace = 0
        Me.txtColI10.FormatText = "###,###,##0.##"
        Me.txtColI10.FractionMode = False
        Me.txtColI10.FractionType = 1
        Me.txtColI10.HankakuOnly = False
        Me.txtColI10.HighlightText = True
        Me.txtColI10.Location = New System.Drawing.Point(736, 208)
        Me.txtColI10.MaxLength = 20
        Me.txtColI10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI10.MustBe = False
        Me.txtColI10.Name = "txtColI10"
        Me.txtColI10.ObjectJpName = ""
        Me.txtColI10.Size = New System.Drawing.Size(46, 19)
        Me.txtColI10.TabIndex = 123
        Me.txtColI10.Tag = "txtColI"
        Me.txtColI10.Text = ""
        Me.txtColI10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI10.TextMode = 0
        Me.txtColI10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI10.ZenkakuOnly = False
        '
        'txtColK10
        '
        Me.txtColK10.AllowLower = False
        Me.txtColK10.AllowNumber = False
        Me.txtColK10.AllowUpper = False
        Me.txtColK10.DecimalPlace = 0
        Me.txtColK10.FormatText = "###,###,###.##"
        Me.txtColK10.FractionMode = False
        Me.txtColK10.FractionType = 1
        Me.txtColK10.HankakuOnly = False
        Me.txtColK10.HighlightText = True
        Me.txtColK10.Location = New System.Drawing.Point(838, 208)
        Me.txtColK10.MaxLength = 20
        Me.txtColK10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK10.MustBe = False
        Me.txtColK10.Name = "txtColK10"
        Me.txtColK10.ObjectJpName = ""
        Me.txtColK10.Size = New System.Drawing.Size(68, 19)
        Me.txtColK10.TabIndex = 125
        Me.txtColK10.Tag = "txtColK"
        Me.txtColK10.Text = ""
        Me.txtColK10.TextMode = 0
        Me.txtColK10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColK10.ZenkakuOnly = False
        '
        'txtColC9
        '
        Me.txtColC9.AllowLower = False
        Me.txtColC9.AllowNumber = False
        Me.txtColC9.AllowUpper = False
        Me.txtColC9.DecimalPlace = 0
        Me.txtColC9.FormatText = "###,###,###.##"
        Me.txtColC9.FractionMode = False
        Me.txtColC9.FractionType = 1
        Me.txtColC9.HankakuOnly = False
        Me.txtColC9.HighlightText = True
        Me.txtColC9.Location = New System.Drawing.Point(132, 189)
        Me.txtColC9.MaxLength = 20
        Me.txtColC9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC9.MustBe = False
        Me.txtColC9.Name = "txtColC9"
        Me.txtColC9.ObjectJpName = ""
        Me.txtColC9.Size = New System.Drawing.Size(84, 19)
        Me.txtColC9.TabIndex = 105
        Me.txtColC9.Tag = "txtColC"
        Me.txtColC9.Text = ""
        Me.txtColC9.TextMode = 0
        Me.txtColC9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC9.ZenkakuOnly = False
        '
        'txtColD9
        '
        Me.txtColD9.AllowLower = False
        Me.txtColD9.AllowNumber = False
        Me.txtColD9.AllowUpper = False
        Me.txtColD9.DecimalPlace = 0
        Me.txtColD9.FormatText = "###,###,###.##"
        Me.txtColD9.FractionMode = False
        Me.txtColD9.FractionType = 1
        Me.txtColD9.HankakuOnly = False
        Me.txtColD9.HighlightText = True
        Me.txtColD9.Location = New System.Drawing.Point(216, 189)
        Me.txtColD9.MaxLength = 20
        Me.txtColD9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD9.MustBe = False
        Me.txtColD9.Name = "txtColD9"
        Me.txtColD9.ObjectJpName = ""
        Me.txtColD9.Size = New System.Drawing.Size(110, 19)
        Me.txtColD9.TabIndex = 106
        Me.txtColD9.Tag = "txtColD"
        Me.txtColD9.Text = ""
        Me.txtColD9.TextMode = 0
        Me.txtColD9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD9.ZenkakuOnly = False
        '
        'txtColE9
        '
        Me.txtColE9.AllowLower = False
        Me.txtColE9.AllowNumber = False
        Me.txtColE9.AllowUpper = False
        Me.txtColE9.DecimalPlace = 0
        Me.txtColE9.FormatText = "###,###,##0.##"
        Me.txtColE9.FractionMode = False
        Me.txtColE9.FractionType = 1
        Me.txtColE9.HankakuOnly = False
        Me.txtColE9.HighlightText = True
        Me.txtColE9.Location = New System.Drawing.Point(326, 189)
        Me.txtColE9.MaxLength = 20
        Me.txtColE9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE9.MustBe = False
        Me.txtColE9.Name = "txtColE9"
        Me.txtColE9.ObjectJpName = ""
        Me.txtColE9.Size = New System.Drawing.Size(124, 19)
        Me.txtColE9.TabIndex = 107
        Me.txtColE9.Tag = "txtColE"
        Me.txtColE9.Text = ""
        Me.txtColE9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE9.TextMode = 0
        Me.txtColE9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE9.ZenkakuOnly = False
        '
        'txtColF9
        '
        Me.txtColF9.AllowLower = False
        Me.txtColF9.AllowNumber = False
        Me.txtColF9.AllowUpper = False
        Me.txtColF9.DecimalPlace = 0
        Me.txtColF9.FormatText = "###,###,##0.##"
        Me.txtColF9.FractionMode = False
        Me.txtColF9.FractionType = 1
        Me.txtColF9.HankakuOnly = False
        Me.txtColF9.HighlightText = True
        Me.txtColF9.Location = New System.Drawing.Point(450, 189)
        Me.txtColF9.MaxLength = 20
        Me.txtColF9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF9.MustBe = False
        Me.txtColF9.Name = "txtColF9"
        Me.txtColF9.ObjectJpName = ""
        Me.txtColF9.Size = New System.Drawing.Size(78, 19)
        Me.txtColF9.TabIndex = 108
        Me.txtColF9.Tag = "txtColF"
        Me.txtColF9.Text = ""
        Me.txtColF9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF9.TextMode = 0
        Me.txtColF9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF9.ZenkakuOnly = False
        '
        'txtColH9
        '
        Me.txtColH9.AllowLower = False
        Me.txtColH9.AllowNumber = False
        Me.txtColH9.AllowUpper = False
        Me.txtColH9.DecimalPlace = 0
        Me.txtColH9.FormatText = "###,###,##0.##"
        Me.txtColH9.FractionMode = False
        Me.txtColH9.FractionType = 1
        Me.txtColH9.HankakuOnly = False
        Me.txtColH9.HighlightText = True
        Me.txtColH9.Location = New System.Drawing.Point(632, 189)
        Me.txtColH9.MaxLength = 20
        Me.txtColH9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH9.MustBe = False
        Me.txtColH9.Name = "txtColH9"
        Me.txtColH9.ObjectJpName = ""
        Me.txtColH9.Size = New System.Drawing.Size(104, 19)
        Me.txtColH9.TabIndex = 110
        Me.txtColH9.Tag = "txtColH"
        Me.txtColH9.Text = ""
        Me.txtColH9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH9.TextMode = 0
        Me.txtColH9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH9.ZenkakuOnly = False
        '
        'txtColI9
        '
        Me.txtColI9.AllowLower = False
        Me.txtColI9.AllowNumber = False
        Me.txtColI9.AllowUpper = False
        Me.txtColI9.DecimalPlace = 0
        Me.txtColI9.FormatText = "###,###,##0.##"
        Me.txtColI9.FractionMode = False
        Me.txtColI9.FractionType = 1
        Me.txtColI9.HankakuOnly = False
        Me.txtColI9.HighlightText = True
        Me.txtColI9.Location = New System.Drawing.Point(736, 189)
        Me.txtColI9.MaxLength = 20
        Me.txtColI9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI9.MustBe = False
        Me.txtColI9.Name = "txtColI9"
        Me.txtColI9.ObjectJpName = ""
        Me.txtColI9.Size = New System.Drawing.Size(46, 19)
        Me.txtColI9.TabIndex = 111
        Me.txtColI9.Tag = "txtColI"
        Me.txtColI9.Text = ""
        Me.txtColI9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI9.TextMode = 0
        Me.txtColI9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI9.ZenkakuOnly = False
        '
        'txtColK9
        '
        Me.txtColK9.AllowLower = False
        Me.txtColK9.AllowNumber = False
        Me.txtColK9.AllowUpper = False
        Me.txtColK9.DecimalPlace = 0
        Me.txtColK9.FormatText = "###,###,###.##"
        Me.txtColK9.FractionMode = False
        Me.txtColK9.FractionType = 1
        Me.txtColK9.HankakuOnly = False
        Me.txtColK9.HighlightText = True
        Me.txtColK9.Location = New System.Drawing.Point(838, 189)
        Me.txtColK9.MaxLength = 20
        Me.txtColK9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK9.MustBe = False
        Me.txtColK9.Name = "txtColK9"
        Me.txtColK9.ObjectJpName = ""
        Me.txtColK9.Size = New System.Drawing.Size(68, 19)
        Me.txtColK9.TabIndex = 113
        Me.txtColK9.Tag = "txtColK"
        Me.txtColK9.Text = ""
        Me.txtColK9.TextMode = 0
        Me.txtColK9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColK9.ZenkakuOnly = False
        '
        'txtColC8
        '
        Me.txtColC8.AllowLower = False
        Me.txtColC8.AllowNumber = False
        Me.txtColC8.AllowUpper = False
        Me.txtColC8.DecimalPlace = 0
        Me.txtColC8.FormatText = "###,###,###.##"
        Me.txtColC8.FractionMode = False
        Me.txtColC8.FractionType = 1
        Me.txtColC8.HankakuOnly = False
        Me.txtColC8.HighlightText = True
        Me.txtColC8.Location = New System.Drawing.Point(132, 170)
        Me.txtColC8.MaxLength = 20
        Me.txtColC8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC8.MustBe = False
        Me.txtColC8.Name = "txtColC8"
        Me.txtColC8.ObjectJpName = ""
        Me.txtColC8.Size = New System.Drawing.Size(84, 19)
        Me.txtColC8.TabIndex = 93
        Me.txtColC8.Tag = "txtColC"
        Me.txtColC8.Text = ""
        Me.txtColC8.TextMode = 0
        Me.txtColC8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC8.ZenkakuOnly = False
        '
        'txtColD8
        '
        Me.txtColD8.AllowLower = False
        Me.txtColD8.AllowNumber = False
        Me.txtColD8.AllowUpper = False
        Me.txtColD8.DecimalPlace = 0
        Me.txtColD8.FormatText = "###,###,###.##"
        Me.txtColD8.FractionMode = False
        Me.txtColD8.FractionType = 1
        Me.txtColD8.HankakuOnly = False
        Me.txtColD8.HighlightText = True
        Me.txtColD8.Location = New System.Drawing.Point(216, 170)
        Me.txtColD8.MaxLength = 20
        Me.txtColD8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD8.MustBe = False
        Me.txtColD8.Name = "txtColD8"
        Me.txtColD8.ObjectJpName = ""
        Me.txtColD8.Size = New System.Drawing.Size(110, 19)
        Me.txtColD8.TabIndex = 94
        Me.txtColD8.Tag = "txtColD"
        Me.txtColD8.Text = ""
        Me.txtColD8.TextMode = 0
        Me.txtColD8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD8.ZenkakuOnly = False
        '
        'txtColE8
        '
        Me.txtColE8.AllowLower = False
        Me.txtColE8.AllowNumber = False
        Me.txtColE8.AllowUpper = False
        Me.txtColE8.DecimalPlace = 0
        Me.txtColE8.FormatText = "###,###,##0.##"
        Me.txtColE8.FractionMode = False
        Me.txtColE8.FractionType = 1
        Me.txtColE8.HankakuOnly = False
        Me.txtColE8.HighlightText = True
        Me.txtColE8.Location = New System.Drawing.Point(326, 170)
        Me.txtColE8.MaxLength = 20
        Me.txtColE8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE8.MustBe = False
        Me.txtColE8.Name = "txtColE8"
        Me.txtColE8.ObjectJpName = ""
        Me.txtColE8.Size = New System.Drawing.Size(124, 19)
        Me.txtColE8.TabIndex = 95
        Me.txtColE8.Tag = "txtColE"
        Me.txtColE8.Text = ""
        Me.txtColE8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE8.TextMode = 0
        Me.txtColE8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE8.ZenkakuOnly = False
        '
        'txtColF8
        '
        Me.txtColF8.AllowLower = False
        Me.txtColF8.AllowNumber = False
        Me.txtColF8.AllowUpper = False
        Me.txtColF8.DecimalPlace = 0
        Me.txtColF8.FormatText = "###,###,##0.##"
        Me.txtColF8.FractionMode = False
        Me.txtColF8.FractionType = 1
        Me.txtColF8.HankakuOnly = False
        Me.txtColF8.HighlightText = True
        Me.txtColF8.Location = New System.Drawing.Point(450, 170)
        Me.txtColF8.MaxLength = 20
        Me.txtColF8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF8.MustBe = False
        Me.txtColF8.Name = "txtColF8"
        Me.txtColF8.ObjectJpName = ""
        Me.txtColF8.Size = New System.Drawing.Size(78, 19)
        Me.txtColF8.TabIndex = 96
        Me.txtColF8.Tag = "txtColF"
        Me.txtColF8.Text = ""
        Me.txtColF8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF8.TextMode = 0
        Me.txtColF8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF8.ZenkakuOnly = False
        '
        'txtColH8
        '
        Me.txtColH8.AllowLower = False
        Me.txtColH8.AllowNumber = False
        Me.txtColH8.AllowUpper = False
        Me.txtColH8.DecimalPlace = 0
        Me.txtColH8.FormatText = "###,###,##0.##"
        Me.txtColH8.FractionMode = False
        Me.txtColH8.FractionType = 1
        Me.txtColH8.HankakuOnly = False
        Me.txtColH8.HighlightText = True
        Me.txtColH8.Location = New System.Drawing.Point(632, 170)
        Me.txtColH8.MaxLength = 20
        Me.txtColH8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH8.MustBe = False
        Me.txtColH8.Name = "txtColH8"
        Me.txtColH8.ObjectJpName = ""
        Me.txtColH8.Size = New System.Drawing.Size(104, 19)
        Me.txtColH8.TabIndex = 98
        Me.txtColH8.Tag = "txtColH"
        Me.txtColH8.Text = ""
        Me.txtColH8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH8.TextMode = 0
        Me.txtColH8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH8.ZenkakuOnly = False
        '
        'txtColI8
        '
        Me.txtColI8.AllowLower = False
        Me.txtColI8.AllowNumber = False
        Me.txtColI8.AllowUpper = False
        Me.txtColI8.DecimalPlace = 0
        Me.txtColI8.FormatText = "###,###,##0.##"
        Me.txtColI8.FractionMode = False
        Me.txtColI8.FractionType = 1
        Me.txtColI8.HankakuOnly = False
        Me.txtColI8.HighlightText = True
        Me.txtColI8.Location = New System.Drawing.Point(736, 170)
        Me.txtColI8.MaxLength = 20
        Me.txtColI8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI8.MustBe = False
        Me.txtColI8.Name = "txtColI8"
        Me.txtColI8.ObjectJpName = ""
        Me.txtColI8.Size = New System.Drawing.Size(46, 19)
        Me.txtColI8.TabIndex = 99
        Me.txtColI8.Tag = "txtColI"
        Me.txtColI8.Text = ""
        Me.txtColI8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI8.TextMode = 0
        Me.txtColI8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI8.ZenkakuOnly = False
        '
        'txtColK8
        '
        Me.txtColK8.AllowLower = False
        Me.txtColK8.AllowNumber = False
        Me.txtColK8.AllowUpper = False
        Me.txtColK8.DecimalPlace = 0
        Me.txtColK8.FormatText = "###,###,###.##"
        Me.txtColK8.FractionMode = False
        Me.txtColK8.FractionType = 1
        Me.txtColK8.HankakuOnly = False
        Me.txtColK8.HighlightText = True
        Me.txtColK8.Location = New System.Drawing.Point(838, 170)
        Me.txtColK8.MaxLength = 20
        Me.txtColK8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK8.MustBe = False
        Me.txtColK8.Name = "txtColK8"
        Me.txtColK8.ObjectJpName = ""
        Me.txtColK8.Size = New System.Drawing.Size(68, 19)
        Me.txtColK8.TabIndex = 101
        Me.txtColK8.Tag = "txtColK"
        Me.txtColK8.Text = ""
        Me.txtColK8.TextMode = 0
        Me.txtColK8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColK8.ZenkakuOnly = False
        '
        'txtColC7
        '
        Me.txtColC7.AllowLower = False
        Me.txtColC7.AllowNumber = False
        Me.txtColC7.AllowUpper = False
        Me.txtColC7.DecimalPlace = 0
        Me.txtColC7.FormatText = "###,###,###.##"
        Me.txtColC7.FractionMode = False
        Me.txtColC7.FractionType = 1
        Me.txtColC7.HankakuOnly = False
        Me.txtColC7.HighlightText = True
        Me.txtColC7.Location = New System.Drawing.Point(132, 151)
        Me.txtColC7.MaxLength = 20
        Me.txtColC7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC7.MustBe = False
        Me.txtColC7.Name = "txtColC7"
        Me.txtColC7.ObjectJpName = ""
        Me.txtColC7.Size = New System.Drawing.Size(84, 19)
        Me.txtColC7.TabIndex = 81
        Me.txtColC7.Tag = "txtColC"
        Me.txtColC7.Text = ""
        Me.txtColC7.TextMode = 0
        Me.txtColC7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC7.ZenkakuOnly = False
        '
        'txtColD7
        '
        Me.txtColD7.AllowLower = False
        Me.txtColD7.AllowNumber = False
        Me.txtColD7.AllowUpper = False
        Me.txtColD7.DecimalPlace = 0
        Me.txtColD7.FormatText = "###,###,###.##"
        Me.txtColD7.FractionMode = False
        Me.txtColD7.FractionType = 1
        Me.txtColD7.HankakuOnly = False
        Me.txtColD7.HighlightText = True
        Me.txtColD7.Location = New System.Drawing.Point(216, 151)
        Me.txtColD7.MaxLength = 20
        Me.txtColD7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD7.MustBe = False
        Me.txtColD7.Name = "txtColD7"
        Me.txtColD7.ObjectJpName = ""
        Me.txtColD7.Size = New System.Drawing.Size(110, 19)
        Me.txtColD7.TabIndex = 82
        Me.txtColD7.Tag = "txtColD"
        Me.txtColD7.Text = ""
        Me.txtColD7.TextMode = 0
        Me.txtColD7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD7.ZenkakuOnly = False
        '
        'txtColE7
        '
        Me.txtColE7.AllowLower = False
        Me.txtColE7.AllowNumber = False
        Me.txtColE7.AllowUpper = False
        Me.txtColE7.DecimalPlace = 0
        Me.txtColE7.FormatText = "###,###,##0.##"
        Me.txtColE7.FractionMode = False
        Me.txtColE7.FractionType = 1
        Me.txtColE7.HankakuOnly = False
        Me.txtColE7.HighlightText = True
        Me.txtColE7.Location = New System.Drawing.Point(326, 151)
        Me.txtColE7.MaxLength = 20
        Me.txtColE7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE7.MustBe = False
        Me.txtColE7.Name = "txtColE7"
        Me.txtColE7.ObjectJpName = ""
        Me.txtColE7.Size = New System.Drawing.Size(124, 19)
        Me.txtColE7.TabIndex = 83
        Me.txtColE7.Tag = "txtColE"
        Me.txtColE7.Text = ""
        Me.txtColE7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE7.TextMode = 0
        Me.txtColE7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE7.ZenkakuOnly = False
        '
        'txtColF7
        '
        Me.txtColF7.AllowLower = False
        Me.txtColF7.AllowNumber = False
        Me.txtColF7.AllowUpper = False
        Me.txtColF7.DecimalPlace = 0
        Me.txtColF7.FormatText = "###,###,##0.##"
        Me.txtColF7.FractionMode = False
        Me.txtColF7.FractionType = 1
        Me.txtColF7.HankakuOnly = False
        Me.txtColF7.HighlightText = True
        Me.txtColF7.Location = New System.Drawing.Point(450, 151)
        Me.txtColF7.MaxLength = 20
        Me.txtColF7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF7.MustBe = False
        Me.txtColF7.Name = "txtColF7"
        Me.txtColF7.ObjectJpName = ""
        Me.txtColF7.Size = New System.Drawing.Size(78, 19)
        Me.txtColF7.TabIndex = 84
        Me.txtColF7.Tag = "txtColF"
        Me.txtColF7.Text = ""
        Me.txtColF7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF7.TextMode = 0
        Me.txtColF7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF7.ZenkakuOnly = False
        '
        'txtColH7
        '
        Me.txtColH7.AllowLower = False
        Me.txtColH7.AllowNumber = False
        Me.txtColH7.AllowUpper = False
        Me.txtColH7.DecimalPlace = 0
        Me.txtColH7.FormatText = "###,###,##0.##"
        Me.txtColH7.FractionMode = False
        Me.txtColH7.FractionType = 1
        Me.txtColH7.HankakuOnly = False
        Me.txtColH7.HighlightText = True
        Me.txtColH7.Location = New System.Drawing.Point(632, 151)
        Me.txtColH7.MaxLength = 20
        Me.txtColH7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH7.MustBe = False
        Me.txtColH7.Name = "txtColH7"
        Me.txtColH7.ObjectJpName = ""
        Me.txtColH7.Size = New System.Drawing.Size(104, 19)
        Me.txtColH7.TabIndex = 86
        Me.txtColH7.Tag = "txtColH"
        Me.txtColH7.Text = ""
        Me.txtColH7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH7.TextMode = 0
        Me.txtColH7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH7.ZenkakuOnly = False
        '
        'txtColI7
        '
        Me.txtColI7.AllowLower = False
        Me.txtColI7.AllowNumber = False
        Me.txtColI7.AllowUpper = False
        Me.txtColI7.DecimalPlace = 0
        Me.txtColI7.FormatText = "###,###,##0.##"
        Me.txtColI7.FractionMode = False
        Me.txtColI7.FractionType = 1
        Me.txtColI7.HankakuOnly = False
        Me.txtColI7.HighlightText = True
        Me.txtColI7.Location = New System.Drawing.Point(736, 151)
        Me.txtColI7.MaxLength = 20
        Me.txtColI7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI7.MustBe = False
        Me.txtColI7.Name = "txtColI7"
        Me.txtColI7.ObjectJpName = ""
        Me.txtColI7.Size = New System.Drawing.Size(46, 19)
        Me.txtColI7.TabIndex = 87
        Me.txtColI7.Tag = "txtColI"
        Me.txtColI7.Text = ""
        Me.txtColI7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI7.TextMode = 0
        Me.txtColI7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI7.ZenkakuOnly = False
        '
        'txtColK7
        '
        Me.txtColK7.AllowLower = False
        Me.txtColK7.AllowNumber = False
        Me.txtColK7.AllowUpper = False
        Me.txtColK7.DecimalPlace = 0
        Me.txtColK7.FormatText = "###,###,###.##"
        Me.txtColK7.FractionMode = False
        Me.txtColK7.FractionType = 1
        Me.txtColK7.HankakuOnly = False
        Me.txtColK7.HighlightText = True
        Me.txtColK7.Location = New System.Drawing.Point(838, 151)
        Me.txtColK7.MaxLength = 20
        Me.txtColK7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK7.MustBe = False
        Me.txtColK7.Name = "txtColK7"
        Me.txtColK7.ObjectJpName = ""
        Me.txtColK7.Size = New System.Drawing.Size(68, 19)
        Me.txtColK7.TabIndex = 89
        Me.txtColK7.Tag = "txtColK"
        Me.txtColK7.Text = ""
        Me.txtColK7.TextMode = 0
        Me.txtColK7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColK7.ZenkakuOnly = False
        '
        'txtColC6
        '
        Me.txtColC6.AllowLower = False
        Me.txtColC6.AllowNumber = False
        Me.txtColC6.AllowUpper = False
        Me.txtColC6.DecimalPlace = 0
        Me.txtColC6.FormatText = "###,###,###.##"
        Me.txtColC6.FractionMode = False
        Me.txtColC6.FractionType = 1
        Me.txtColC6.HankakuOnly = False
        Me.txtColC6.HighlightText = True
        Me.txtColC6.Location = New System.Drawing.Point(132, 132)
        Me.txtColC6.MaxLength = 20
        Me.txtColC6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC6.MustBe = False
        Me.txtColC6.Name = "txtColC6"
        Me.txtColC6.ObjectJpName = ""
        Me.txtColC6.Size = New System.Drawing.Size(84, 19)
        Me.txtColC6.TabIndex = 69
        Me.txtColC6.Tag = "txtColC"
        Me.txtColC6.Text = ""
        Me.txtColC6.TextMode = 0
        Me.txtColC6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC6.ZenkakuOnly = False
        '
        'txtColD6
        '
        Me.txtColD6.AllowLower = False
        Me.txtColD6.AllowNumber = False
        Me.txtColD6.AllowUpper = False
        Me.txtColD6.DecimalPlace = 0
        Me.txtColD6.FormatText = "###,###,###.##"
        Me.txtColD6.FractionMode = False
        Me.txtColD6.FractionType = 1
        Me.txtColD6.HankakuOnly = False
        Me.txtColD6.HighlightText = True
        Me.txtColD6.Location = New System.Drawing.Point(216, 132)
        Me.txtColD6.MaxLength = 20
        Me.txtColD6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD6.MustBe = False
        Me.txtColD6.Name = "txtColD6"
        Me.txtColD6.ObjectJpName = ""
        Me.txtColD6.Size = New System.Drawing.Size(110, 19)
        Me.txtColD6.TabIndex = 70
        Me.txtColD6.Tag = "txtColD"
        Me.txtColD6.Text = ""
        Me.txtColD6.TextMode = 0
        Me.txtColD6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD6.ZenkakuOnly = False
        '
        'txtColE6
        '
        Me.txtColE6.AllowLower = False
        Me.txtColE6.AllowNumber = False
        Me.txtColE6.AllowUpper = False
        Me.txtColE6.DecimalPlace = 0
        Me.txtColE6.FormatText = "###,###,##0.##"
        Me.txtColE6.FractionMode = False
        Me.txtColE6.FractionType = 1
        Me.txtColE6.HankakuOnly = False
        Me.txtColE6.HighlightText = True
        Me.txtColE6.Location = New System.Drawing.Point(326, 132)
        Me.txtColE6.MaxLength = 20
        Me.txtColE6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE6.MustBe = False
        Me.txtColE6.Name = "txtColE6"
        Me.txtColE6.ObjectJpName = ""
        Me.txtColE6.Size = New System.Drawing.Size(124, 19)
        Me.txtColE6.TabIndex = 71
        Me.txtColE6.Tag = "txtColE"
        Me.txtColE6.Text = ""
        Me.txtColE6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE6.TextMode = 0
        Me.txtColE6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE6.ZenkakuOnly = False
        '
        'txtColF6
        '
        Me.txtColF6.AllowLower = False
        Me.txtColF6.AllowNumber = False
        Me.txtColF6.AllowUpper = False
        Me.txtColF6.DecimalPlace = 0
        Me.txtColF6.FormatText = "###,###,##0.##"
        Me.txtColF6.FractionMode = False
        Me.txtColF6.FractionType = 1
        Me.txtColF6.HankakuOnly = False
        Me.txtColF6.HighlightText = True
        Me.txtColF6.Location = New System.Drawing.Point(450, 132)
        Me.txtColF6.MaxLength = 20
        Me.txtColF6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF6.MustBe = False
        Me.txtColF6.Name = "txtColF6"
        Me.txtColF6.ObjectJpName = ""
        Me.txtColF6.Size = New System.Drawing.Size(78, 19)
        Me.txtColF6.TabIndex = 72
        Me.txtColF6.Tag = "txtColF"
        Me.txtColF6.Text = ""
        Me.txtColF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF6.TextMode = 0
        Me.txtColF6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF6.ZenkakuOnly = False
        '
        'txtColH6
        '
        Me.txtColH6.AllowLower = False
        Me.txtColH6.AllowNumber = False
        Me.txtColH6.AllowUpper = False
        Me.txtColH6.DecimalPlace = 0
        Me.txtColH6.FormatText = "###,###,##0.##"
        Me.txtColH6.FractionMode = False
        Me.txtColH6.FractionType = 1
        Me.txtColH6.HankakuOnly = False
        Me.txtColH6.HighlightText = True
        Me.txtColH6.Location = New System.Drawing.Point(632, 132)
        Me.txtColH6.MaxLength = 20
        Me.txtColH6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH6.MustBe = False
        Me.txtColH6.Name = "txtColH6"
        Me.txtColH6.ObjectJpName = ""
        Me.txtColH6.Size = New System.Drawing.Size(104, 19)
        Me.txtColH6.TabIndex = 74
        Me.txtColH6.Tag = "txtColH"
        Me.txtColH6.Text = ""
        Me.txtColH6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH6.TextMode = 0
        Me.txtColH6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH6.ZenkakuOnly = False
        '
        'txtColI6
        '
        Me.txtColI6.AllowLower = False
        Me.txtColI6.AllowNumber = False
        Me.txtColI6.AllowUpper = False
        Me.txtColI6.DecimalPlace = 0
        Me.txtColI6.FormatText = "###,###,##0.##"
        Me.txtColI6.FractionMode = False
    End Sub

End Class
