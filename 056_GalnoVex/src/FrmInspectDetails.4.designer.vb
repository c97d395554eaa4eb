Partial Public Class FrmInspectDetails
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        '
        'txtDetailB4
        '
        Me.txtDetailB4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailB4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailB4.MustBe = False
        Me.txtDetailB4.Name = "txtDetailB4"
        Me.txtDetailB4.ObjectJpName = ""
        Me.txtDetailB4.ReadOnly = True
        Me.txtDetailB4.Size = New System.Drawing.Size(170, 19)
        Me.txtDetailB4.TabIndex = 403
        Me.txtDetailB4.Tag = "txtDetailB"
        Me.txtDetailB4.Text = ""
        Me.txtDetailB4.TextMode = ValControl.TextValidate.TextMode.String
        Me.txtDetailB4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailB4.ZenkakuOnly = False
        '
        'txtDetailB5
        '
        Me.txtDetailB5.AllowLower = False
        Me.txtDetailB5.AllowNumber = False
        Me.txtDetailB5.AllowUpper = False
        Me.txtDetailB5.DecimalPlace = 0
        Me.txtDetailB5.FormatText = "###,###,###.##"
        Me.txtDetailB5.FractionMode = False
        Me.txtDetailB5.FractionType = 1
        Me.txtDetailB5.HankakuOnly = False
        Me.txtDetailB5.HighlightText = True
        Me.txtDetailB5.Location = New System.Drawing.Point(70, 134)
        Me.txtDetailB5.MaxLength = 20
        Me.txtDetailB5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailB5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailB5.MustBe = False
        Me.txtDetailB5.Name = "txtDetailB5"
        Me.txtDetailB5.ObjectJpName = ""
        Me.txtDetailB5.ReadOnly = True
        Me.txtDetailB5.Size = New System.Drawing.Size(170, 19)
        Me.txtDetailB5.TabIndex = 503
        Me.txtDetailB5.Tag = "txtDetailB"
        Me.txtDetailB5.Text = ""
        Me.txtDetailB5.TextMode = ValControl.TextValidate.TextMode.String
        Me.txtDetailB5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailB5.ZenkakuOnly = False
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
        Me.txtDetailB6.Location = New System.Drawing.Point(70, 152)
        Me.txtDetailB6.MaxLength = 20
        Me.txtDetailB6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailB6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailB6.MustBe = False
        Me.txtDetailB6.Name = "txtDetailB6"
        Me.txtDetailB6.ObjectJpName = ""
        Me.txtDetailB6.ReadOnly = True
        Me.txtDetailB6.Size = New System.Drawing.Size(170, 19)
        Me.txtDetailB6.TabIndex = 603
        Me.txtDetailB6.Tag = "txtDetailB"
        Me.txtDetailB6.Text = ""
        Me.txtDetailB6.TextMode = ValControl.TextValidate.TextMode.String
        Me.txtDetailB6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailB6.ZenkakuOnly = False
        '
        'txtDetailB7
        '
        Me.txtDetailB7.AllowLower = False
        Me.txtDetailB7.AllowNumber = False
        Me.txtDetailB7.AllowUpper = False
        Me.txtDetailB7.DecimalPlace = 0
        Me.txtDetailB7.FormatText = "###,###,###.##"
        Me.txtDetailB7.FractionMode = False
        Me.txtDetailB7.FractionType = 1
        Me.txtDetailB7.HankakuOnly = False
        Me.txtDetailB7.HighlightText = True
        Me.txtDetailB7.Location = New System.Drawing.Point(70, 170)
        Me.txtDetailB7.MaxLength = 20
        Me.txtDetailB7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailB7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailB7.MustBe = False
        Me.txtDetailB7.Name = "txtDetailB7"
        Me.txtDetailB7.ObjectJpName = ""
        Me.txtDetailB7.ReadOnly = True
        Me.txtDetailB7.Size = New System.Drawing.Size(170, 19)
        Me.txtDetailB7.TabIndex = 782
        Me.txtDetailB7.Tag = "txtDetailB"
        Me.txtDetailB7.Text = ""
        Me.txtDetailB7.TextMode = ValControl.TextValidate.TextMode.String
        Me.txtDetailB7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailB7.ZenkakuOnly = False
        '
        'txtDetailB8
        '
        Me.txtDetailB8.AllowLower = False
        Me.txtDetailB8.AllowNumber = False
        Me.txtDetailB8.AllowUpper = False
        Me.txtDetailB8.DecimalPlace = 0
        Me.txtDetailB8.FormatText = "###,###,###.##"
        Me.txtDetailB8.FractionMode = False
        Me.txtDetailB8.FractionType = 1
        Me.txtDetailB8.HankakuOnly = False
        Me.txtDetailB8.HighlightText = True
        Me.txtDetailB8.Location = New System.Drawing.Point(70, 188)
        Me.txtDetailB8.MaxLength = 20
        Me.txtDetailB8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailB8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailB8.MustBe = False
        Me.txtDetailB8.Name = "txtDetailB8"
        Me.txtDetailB8.ObjectJpName = ""
        Me.txtDetailB8.ReadOnly = True
        Me.txtDetailB8.Size = New System.Drawing.Size(170, 19)
        Me.txtDetailB8.TabIndex = 791
        Me.txtDetailB8.Tag = "txtDetailB"
        Me.txtDetailB8.Text = ""
        Me.txtDetailB8.TextMode = ValControl.TextValidate.TextMode.String
        Me.txtDetailB8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailB8.ZenkakuOnly = False
        '
        'txtDetailC1
        '
        Me.txtDetailC1.AllowLower = False
        Me.txtDetailC1.AllowNumber = False
        Me.txtDetailC1.AllowUpper = False
        Me.txtDetailC1.DecimalPlace = 0
        Me.txtDetailC1.FormatText = "###,###,###.##"
        Me.txtDetailC1.FractionMode = False
        Me.txtDetailC1.FractionType = 1
        Me.txtDetailC1.HankakuOnly = False
        Me.txtDetailC1.HighlightText = True
        Me.txtDetailC1.Location = New System.Drawing.Point(240, 62)
        Me.txtDetailC1.MaxLength = 20
        Me.txtDetailC1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC1.MustBe = False
        Me.txtDetailC1.Name = "txtDetailC1"
        Me.txtDetailC1.ObjectJpName = ""
        Me.txtDetailC1.ReadOnly = True
        Me.txtDetailC1.Size = New System.Drawing.Size(182, 19)
        Me.txtDetailC1.TabIndex = 105
        Me.txtDetailC1.Tag = "txtDetailC"
        Me.txtDetailC1.Text = ""
        Me.txtDetailC1.TextMode = ValControl.TextValidate.TextMode.String
        Me.txtDetailC1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC1.ZenkakuOnly = False
        '
        'txtDetailC2
        '
        Me.txtDetailC2.AllowLower = False
        Me.txtDetailC2.AllowNumber = False
        Me.txtDetailC2.AllowUpper = False
        Me.txtDetailC2.DecimalPlace = 0
        Me.txtDetailC2.FormatText = "###,###,###.##"
        Me.txtDetailC2.FractionMode = False
        Me.txtDetailC2.FractionType = 1
        Me.txtDetailC2.HankakuOnly = False
        Me.txtDetailC2.HighlightText = True
        Me.txtDetailC2.Location = New System.Drawing.Point(240, 80)
        Me.txtDetailC2.MaxLength = 20
        Me.txtDetailC2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC2.MustBe = False
        Me.txtDetailC2.Name = "txtDetailC2"
        Me.txtDetailC2.ObjectJpName = ""
        Me.txtDetailC2.ReadOnly = True
        Me.txtDetailC2.Size = New System.Drawing.Size(182, 19)
        Me.txtDetailC2.TabIndex = 205
        Me.txtDetailC2.Tag = "txtDetailC"
        Me.txtDetailC2.Text = ""
        Me.txtDetailC2.TextMode = ValControl.TextValidate.TextMode.String
        Me.txtDetailC2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC2.ZenkakuOnly = False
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
        Me.txtDetailC3.Location = New System.Drawing.Point(240, 98)
        Me.txtDetailC3.MaxLength = 20
        Me.txtDetailC3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC3.MustBe = False
        Me.txtDetailC3.Name = "txtDetailC3"
        Me.txtDetailC3.ObjectJpName = ""
        Me.txtDetailC3.ReadOnly = True
        Me.txtDetailC3.Size = New System.Drawing.Size(182, 19)
        Me.txtDetailC3.TabIndex = 305
        Me.txtDetailC3.Tag = "txtDetailC"
        Me.txtDetailC3.Text = ""
        Me.txtDetailC3.TextMode = ValControl.TextValidate.TextMode.String
        Me.txtDetailC3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC3.ZenkakuOnly = False
        '
        'txtDetailC4
        '
        Me.txtDetailC4.AllowLower = False
        Me.txtDetailC4.AllowNumber = False
        Me.txtDetailC4.AllowUpper = False
        Me.txtDetailC4.DecimalPlace = 0
        Me.txtDetailC4.FormatText = "###,###,###.##"
        Me.txtDetailC4.FractionMode = False
        Me.txtDetailC4.FractionType = 1
        Me.txtDetailC4.HankakuOnly = False
        Me.txtDetailC4.HighlightText = True
        Me.txtDetailC4.Location = New System.Drawing.Point(240, 116)
        Me.txtDetailC4.MaxLength = 20
        Me.txtDetailC4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC4.MustBe = False
        Me.txtDetailC4.Name = "txtDetailC4"
        Me.txtDetailC4.ObjectJpName = ""
        Me.txtDetailC4.ReadOnly = True
        Me.txtDetailC4.Size = New System.Drawing.Size(182, 19)
        Me.txtDetailC4.TabIndex = 405
        Me.txtDetailC4.Tag = "txtDetailC"
        Me.txtDetailC4.Text = ""
        Me.txtDetailC4.TextMode = ValControl.TextValidate.TextMode.String
        Me.txtDetailC4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC4.ZenkakuOnly = False
        '
        'txtDetailC5
        '
        Me.txtDetailC5.AllowLower = False
        Me.txtDetailC5.AllowNumber = False
        Me.txtDetailC5.AllowUpper = False
        Me.txtDetailC5.DecimalPlace = 0
        Me.txtDetailC5.FormatText = "###,###,###.##"
        Me.txtDetailC5.FractionMode = False
        Me.txtDetailC5.FractionType = 1
        Me.txtDetailC5.HankakuOnly = False
        Me.txtDetailC5.HighlightText = True
        Me.txtDetailC5.Location = New System.Drawing.Point(240, 134)
        Me.txtDetailC5.MaxLength = 20
        Me.txtDetailC5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC5.MustBe = False
        Me.txtDetailC5.Name = "txtDetailC5"
        Me.txtDetailC5.ObjectJpName = ""
        Me.txtDetailC5.ReadOnly = True
        Me.txtDetailC5.Size = New System.Drawing.Size(182, 19)
        Me.txtDetailC5.TabIndex = 505
        Me.txtDetailC5.Tag = "txtDetailC"
        Me.txtDetailC5.Text = ""
        Me.txtDetailC5.TextMode = ValControl.TextValidate.TextMode.String
        Me.txtDetailC5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC5.ZenkakuOnly = False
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
        Me.txtDetailC6.Location = New System.Drawing.Point(240, 152)
        Me.txtDetailC6.MaxLength = 20
        Me.txtDetailC6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC6.MustBe = False
        Me.txtDetailC6.Name = "txtDetailC6"
        Me.txtDetailC6.ObjectJpName = ""
        Me.txtDetailC6.ReadOnly = True
        Me.txtDetailC6.Size = New System.Drawing.Size(182, 19)
        Me.txtDetailC6.TabIndex = 605
        Me.txtDetailC6.Tag = "txtDetailC"
        Me.txtDetailC6.Text = ""
        Me.txtDetailC6.TextMode = ValControl.TextValidate.TextMode.String
        Me.txtDetailC6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC6.ZenkakuOnly = False
        '
        'txtDetailC7
        '
        Me.txtDetailC7.AllowLower = False
        Me.txtDetailC7.AllowNumber = False
        Me.txtDetailC7.AllowUpper = False
        Me.txtDetailC7.DecimalPlace = 0
        Me.txtDetailC7.FormatText = "###,###,###.##"
        Me.txtDetailC7.FractionMode = False
        Me.txtDetailC7.FractionType = 1
        Me.txtDetailC7.HankakuOnly = False
        Me.txtDetailC7.HighlightText = True
        Me.txtDetailC7.Location = New System.Drawing.Point(240, 170)
        Me.txtDetailC7.MaxLength = 20
        Me.txtDetailC7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC7.MustBe = False
        Me.txtDetailC7.Name = "txtDetailC7"
        Me.txtDetailC7.ObjectJpName = ""
        Me.txtDetailC7.ReadOnly = True
        Me.txtDetailC7.Size = New System.Drawing.Size(182, 19)
        Me.txtDetailC7.TabIndex = 783
        Me.txtDetailC7.Tag = "txtDetailC"
        Me.txtDetailC7.Text = ""
        Me.txtDetailC7.TextMode = ValControl.TextValidate.TextMode.String
        Me.txtDetailC7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC7.ZenkakuOnly = False
        '
        'txtDetailC8
        '
        Me.txtDetailC8.AllowLower = False
        Me.txtDetailC8.AllowNumber = False
        Me.txtDetailC8.AllowUpper = False
        Me.txtDetailC8.DecimalPlace = 0
        Me.txtDetailC8.FormatText = "###,###,###.##"
        Me.txtDetailC8.FractionMode = False
        Me.txtDetailC8.FractionType = 1
        Me.txtDetailC8.HankakuOnly = False
        Me.txtDetailC8.HighlightText = True
        Me.txtDetailC8.Location = New System.Drawing.Point(240, 188)
        Me.txtDetailC8.MaxLength = 20
        Me.txtDetailC8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC8.MustBe = False
        Me.txtDetailC8.Name = "txtDetailC8"
        Me.txtDetailC8.ObjectJpName = ""
        Me.txtDetailC8.ReadOnly = True
        Me.txtDetailC8.Size = New System.Drawing.Size(182, 19)
        Me.txtDetailC8.TabIndex = 792
        Me.txtDetailC8.Tag = "txtDetailC"
        Me.txtDetailC8.Text = ""
        Me.txtDetailC8.TextMode = ValControl.TextValidate.TextMode.String
        Me.txtDetailC8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC8.ZenkakuOnly = False
        '
        'txtDetailD1
        '
        Me.txtDetailD1.AllowLower = False
        Me.txtDetailD1.AllowNumber = False
        Me.txtDetailD1.AllowUpper = False
        Me.txtDetailD1.DecimalPlace = 0
        Me.txtDetailD1.FormatText = "###,###,##0.##"
        Me.txtDetailD1.FractionMode = False
        Me.txtDetailD1.FractionType = 1
        Me.txtDetailD1.HankakuOnly = False
        Me.txtDetailD1.HighlightText = True
        Me.txtDetailD1.Location = New System.Drawing.Point(422, 62)
        Me.txtDetailD1.MaxLength = 20
        Me.txtDetailD1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailD1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailD1.MustBe = False
        Me.txtDetailD1.Name = "txtDetailD1"
        Me.txtDetailD1.ObjectJpName = ""
        Me.txtDetailD1.ReadOnly = True
        Me.txtDetailD1.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailD1.TabIndex = 107
        Me.txtDetailD1.Tag = "txtDetailD"
        Me.txtDetailD1.Text = "0"
        Me.txtDetailD1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailD1.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailD1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailD1.ZenkakuOnly = False
        '
        'txtDetailD2
        '
        Me.txtDetailD2.AllowLower = False
        Me.txtDetailD2.AllowNumber = False
        Me.txtDetailD2.AllowUpper = False
        Me.txtDetailD2.DecimalPlace = 0
        Me.txtDetailD2.FormatText = "###,###,##0.##"
        Me.txtDetailD2.FractionMode = False
        Me.txtDetailD2.FractionType = 1
        Me.txtDetailD2.HankakuOnly = False
        Me.txtDetailD2.HighlightText = True
        Me.txtDetailD2.Location = New System.Drawing.Point(422, 80)
        Me.txtDetailD2.MaxLength = 20
        Me.txtDetailD2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailD2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailD2.MustBe = False
        Me.txtDetailD2.Name = "txtDetailD2"
        Me.txtDetailD2.ObjectJpName = ""
        Me.txtDetailD2.ReadOnly = True
        Me.txtDetailD2.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailD2.TabIndex = 207
        Me.txtDetailD2.Tag = "txtDetailD"
        Me.txtDetailD2.Text = "0"
        Me.txtDetailD2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailD2.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailD2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailD2.ZenkakuOnly = False
        '
        'txtDetailD3
        '
        Me.txtDetailD3.AllowLower = False
        Me.txtDetailD3.AllowNumber = False
        Me.txtDetailD3.AllowUpper = False
        Me.txtDetailD3.DecimalPlace = 0
        Me.txtDetailD3.FormatText = "###,###,##0.##"
        Me.txtDetailD3.FractionMode = False
        Me.txtDetailD3.FractionType = 1
        Me.txtDetailD3.HankakuOnly = False
        Me.txtDetailD3.HighlightText = True
        Me.txtDetailD3.Location = New System.Drawing.Point(422, 98)
        Me.txtDetailD3.MaxLength = 20
        Me.txtDetailD3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailD3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailD3.MustBe = False
        Me.txtDetailD3.Name = "txtDetailD3"
        Me.txtDetailD3.ObjectJpName = ""
        Me.txtDetailD3.ReadOnly = True
        Me.txtDetailD3.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailD3.TabIndex = 307
        Me.txtDetailD3.Tag = "txtDetailD"
        Me.txtDetailD3.Text = "0"
        Me.txtDetailD3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailD3.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailD3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailD3.ZenkakuOnly = False
        '
        'txtDetailD4
        '
        Me.txtDetailD4.AllowLower = False
        Me.txtDetailD4.AllowNumber = False
        Me.txtDetailD4.AllowUpper = False
        Me.txtDetailD4.DecimalPlace = 0
        Me.txtDetailD4.FormatText = "###,###,##0.##"
        Me.txtDetailD4.FractionMode = False
        Me.txtDetailD4.FractionType = 1
        Me.txtDetailD4.HankakuOnly = False
        Me.txtDetailD4.HighlightText = True
        Me.txtDetailD4.Location = New System.Drawing.Point(422, 116)
        Me.txtDetailD4.MaxLength = 20
        Me.txtDetailD4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailD4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailD4.MustBe = False
        Me.txtDetailD4.Name = "txtDetailD4"
        Me.txtDetailD4.ObjectJpName = ""
        Me.txtDetailD4.ReadOnly = True
        Me.txtDetailD4.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailD4.TabIndex = 407
        Me.txtDetailD4.Tag = "txtDetailD"
        Me.txtDetailD4.Text = "0"
        Me.txtDetailD4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailD4.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailD4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailD4.ZenkakuOnly = False
        '
        'txtDetailD5
        '
        Me.txtDetailD5.AllowLower = False
        Me.txtDetailD5.AllowNumber = False
        Me.txtDetailD5.AllowUpper = False
        Me.txtDetailD5.DecimalPlace = 0
        Me.txtDetailD5.FormatText = "###,###,##0.##"
        Me.txtDetailD5.FractionMode = False
        Me.txtDetailD5.FractionType = 1
        Me.txtDetailD5.HankakuOnly = False
        Me.txtDetailD5.HighlightText = True
        Me.txtDetailD5.Location = New System.Drawing.Point(422, 134)
        Me.txtDetailD5.MaxLength = 20
        Me.txtDetailD5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailD5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailD5.MustBe = False
        Me.txtDetailD5.Name = "txtDetailD5"
        Me.txtDetailD5.ObjectJpName = ""
        Me.txtDetailD5.ReadOnly = True
        Me.txtDetailD5.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailD5.TabIndex = 507
        Me.txtDetailD5.Tag = "txtDetailD"
        Me.txtDetailD5.Text = "0"
        Me.txtDetailD5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailD5.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailD5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailD5.ZenkakuOnly = False
        '
        'txtDetailD6
        '
        Me.txtDetailD6.AllowLower = False
        Me.txtDetailD6.AllowNumber = False
        Me.txtDetailD6.AllowUpper = False
        Me.txtDetailD6.DecimalPlace = 0
        Me.txtDetailD6.FormatText = "###,###,##0.##"
        Me.txtDetailD6.FractionMode = False
        Me.txtDetailD6.FractionType = 1
        Me.txtDetailD6.HankakuOnly = False
        Me.txtDetailD6.HighlightText = True
        Me.txtDetailD6.Location = New System.Drawing.Point(422, 152)
        Me.txtDetailD6.MaxLength = 20
        Me.txtDetailD6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailD6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailD6.MustBe = False
        Me.txtDetailD6.Name = "txtDetailD6"
        Me.txtDetailD6.ObjectJpName = ""
        Me.txtDetailD6.ReadOnly = True
        Me.txtDetailD6.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailD6.TabIndex = 607
        Me.txtDetailD6.Tag = "txtDetailD"
        Me.txtDetailD6.Text = "0"
        Me.txtDetailD6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailD6.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailD6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailD6.ZenkakuOnly = False
        '
        'txtDetailD7
        '
        Me.txtDetailD7.AllowLower = False
        Me.txtDetailD7.AllowNumber = False
        Me.txtDetailD7.AllowUpper = False
        Me.txtDetailD7.DecimalPlace = 0
        Me.txtDetailD7.FormatText = "###,###,##0.##"
        Me.txtDetailD7.FractionMode = False
        Me.txtDetailD7.FractionType = 1
        Me.txtDetailD7.HankakuOnly = False
        Me.txtDetailD7.HighlightText = True
        Me.txtDetailD7.Location = New System.Drawing.Point(422, 170)
        Me.txtDetailD7.MaxLength = 20
        Me.txtDetailD7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailD7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailD7.MustBe = False
        Me.txtDetailD7.Name = "txtDetailD7"
        Me.txtDetailD7.ObjectJpName = ""
        Me.txtDetailD7.ReadOnly = True
        Me.txtDetailD7.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailD7.TabIndex = 784
        Me.txtDetailD7.Tag = "txtDetailD"
        Me.txtDetailD7.Text = "0"
        Me.txtDetailD7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailD7.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailD7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailD7.ZenkakuOnly = False
        '
        'txtDetailD8
        '
        Me.txtDetailD8.AllowLower = False
        Me.txtDetailD8.AllowNumber = False
        Me.txtDetailD8.AllowUpper = False
        Me.txtDetailD8.DecimalPlace = 0
        Me.txtDetailD8.FormatText = "###,###,##0.##"
        Me.txtDetailD8.FractionMode = False
        Me.txtDetailD8.FractionType = 1
        Me.txtDetailD8.HankakuOnly = False
        Me.txtDetailD8.HighlightText = True
        Me.txtDetailD8.Location = New System.Drawing.Point(422, 188)
        Me.txtDetailD8.MaxLength = 20
        Me.txtDetailD8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailD8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailD8.MustBe = False
        Me.txtDetailD8.Name = "txtDetailD8"
        Me.txtDetailD8.ObjectJpName = ""
        Me.txtDetailD8.ReadOnly = True
        Me.txtDetailD8.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailD8.TabIndex = 793
        Me.txtDetailD8.Tag = "txtDetailD"
        Me.txtDetailD8.Text = "0"
        Me.txtDetailD8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailD8.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailD8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailD8.ZenkakuOnly = False
        '
        'txtDetailE1
        '
        Me.txtDetailE1.AllowLower = False
        Me.txtDetailE1.AllowNumber = False
        Me.txtDetailE1.AllowUpper = False
        Me.txtDetailE1.DecimalPlace = 0
        Me.txtDetailE1.FormatText = "###,###,##0.##"
        Me.txtDetailE1.FractionMode = False
        Me.txtDetailE1.FractionType = 1
        Me.txtDetailE1.HankakuOnly = False
        Me.txtDetailE1.HighlightText = True
        Me.txtDetailE1.Location = New System.Drawing.Point(478, 62)
        Me.txtDetailE1.MaxLength = 20
        Me.txtDetailE1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE1.MustBe = False
        Me.txtDetailE1.Name = "txtDetailE1"
        Me.txtDetailE1.ObjectJpName = ""
        Me.txtDetailE1.ReadOnly = True
        Me.txtDetailE1.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailE1.TabIndex = 109
        Me.txtDetailE1.Tag = "txtDetailE"
        Me.txtDetailE1.Text = "0"
        Me.txtDetailE1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailE1.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailE1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE1.ZenkakuOnly = False
        '
        'txtDetailE2
        '
        Me.txtDetailE2.AllowLower = False
        Me.txtDetailE2.AllowNumber = False
        Me.txtDetailE2.AllowUpper = False
        Me.txtDetailE2.DecimalPlace = 0
        Me.txtDetailE2.FormatText = "###,###,##0.##"
        Me.txtDetailE2.FractionMode = False
        Me.txtDetailE2.FractionType = 1
        Me.txtDetailE2.HankakuOnly = False
        Me.txtDetailE2.HighlightText = True
        Me.txtDetailE2.Location = New System.Drawing.Point(478, 80)
        Me.txtDetailE2.MaxLength = 20
        Me.txtDetailE2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE2.MustBe = False
        Me.txtDetailE2.Name = "txtDetailE2"
        Me.txtDetailE2.ObjectJpName = ""
        Me.txtDetailE2.ReadOnly = True
        Me.txtDetailE2.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailE2.TabIndex = 209
        Me.txtDetailE2.Tag = "txtDetailE"
        Me.txtDetailE2.Text = "0"
        Me.txtDetailE2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailE2.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailE2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE2.ZenkakuOnly = False
        '
        'txtDetailE3
        '
        Me.txtDetailE3.AllowLower = False
        Me.txtDetailE3.AllowNumber = False
        Me.txtDetailE3.AllowUpper = False
        Me.txtDetailE3.DecimalPlace = 0
        Me.txtDetailE3.FormatText = "###,###,##0.##"
        Me.txtDetailE3.FractionMode = False
        Me.txtDetailE3.FractionType = 1
        Me.txtDetailE3.HankakuOnly = False
        Me.txtDetailE3.HighlightText = True
        Me.txtDetailE3.Location = New System.Drawing.Point(478, 98)
        Me.txtDetailE3.MaxLength = 20
        Me.txtDetailE3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE3.MustBe = False
        Me.txtDetailE3.Name = "txtDetailE3"
        Me.txtDetailE3.ObjectJpName = ""
        Me.txtDetailE3.ReadOnly = True
        Me.txtDetailE3.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailE3.TabIndex = 309
        Me.txtDetailE3.Tag = "txtDetailE"
        Me.txtDetailE3.Text = "0"
        Me.txtDetailE3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailE3.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailE3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE3.ZenkakuOnly = False
        '
        'txtDetailE4
        '
        Me.txtDetailE4.AllowLower = False
        Me.txtDetailE4.AllowNumber = False
        Me.txtDetailE4.AllowUpper = False
        Me.txtDetailE4.DecimalPlace = 0
        Me.txtDetailE4.FormatText = "###,###,##0.##"
        Me.txtDetailE4.FractionMode = False
        Me.txtDetailE4.FractionType = 1
        Me.txtDetailE4.HankakuOnly = False
        Me.txtDetailE4.HighlightText = True
        Me.txtDetailE4.Location = New System.Drawing.Point(478, 116)
        Me.txtDetailE4.MaxLength = 20
        Me.txtDetailE4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE4.MustBe = False
        Me.txtDetailE4.Name = "txtDetailE4"
        Me.txtDetailE4.ObjectJpName = ""
        Me.txtDetailE4.ReadOnly = True
        Me.txtDetailE4.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailE4.TabIndex = 409
        Me.txtDetailE4.Tag = "txtDetailE"
        Me.txtDetailE4.Text = "0"
        Me.txtDetailE4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailE4.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailE4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE4.ZenkakuOnly = False
        '
        'txtDetailE5
        '
        Me.txtDetailE5.AllowLower = False
        Me.txtDetailE5.AllowNumber = False
        Me.txtDetailE5.AllowUpper = False
        Me.txtDetailE5.DecimalPlace = 0
        Me.txtDetailE5.FormatText = "###,###,##0.##"
        Me.txtDetailE5.FractionMode = False
        Me.txtDetailE5.FractionType = 1
        Me.txtDetailE5.HankakuOnly = False
        Me.txtDetailE5.HighlightText = True
        Me.txtDetailE5.Location = New System.Drawing.Point(478, 134)
        Me.txtDetailE5.MaxLength = 20
        Me.txtDetailE5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE5.MustBe = False
        Me.txtDetailE5.Name = "txtDetailE5"
        Me.txtDetailE5.ObjectJpName = ""
        Me.txtDetailE5.ReadOnly = True
        Me.txtDetailE5.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailE5.TabIndex = 509
        Me.txtDetailE5.Tag = "txtDetailE"
        Me.txtDetailE5.Text = "0"
        Me.txtDetailE5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailE5.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailE5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE5.ZenkakuOnly = False
        '
        'txtDetailE6
        '
        Me.txtDetailE6.AllowLower = False
        Me.txtDetailE6.AllowNumber = False
        Me.txtDetailE6.AllowUpper = False
        Me.txtDetailE6.DecimalPlace = 0
        Me.txtDetailE6.FormatText = "###,###,##0.##"
        Me.txtDetailE6.FractionMode = False
        Me.txtDetailE6.FractionType = 1
        Me.txtDetailE6.HankakuOnly = False
        Me.txtDetailE6.HighlightText = True
        Me.txtDetailE6.Location = New System.Drawing.Point(478, 152)
        Me.txtDetailE6.MaxLength = 20
        Me.txtDetailE6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE6.MustBe = False
        Me.txtDetailE6.Name = "txtDetailE6"
        Me.txtDetailE6.ObjectJpName = ""
        Me.txtDetailE6.ReadOnly = True
        Me.txtDetailE6.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailE6.TabIndex = 609
        Me.txtDetailE6.Tag = "txtDetailE"
        Me.txtDetailE6.Text = "0"
        Me.txtDetailE6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailE6.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailE6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE6.ZenkakuOnly = False
        '
        'txtDetailE7
        '
        Me.txtDetailE7.AllowLower = False
        Me.txtDetailE7.AllowNumber = False
        Me.txtDetailE7.AllowUpper = False
        Me.txtDetailE7.DecimalPlace = 0
        Me.txtDetailE7.FormatText = "###,###,##0.##"
        Me.txtDetailE7.FractionMode = False
        Me.txtDetailE7.FractionType = 1
        Me.txtDetailE7.HankakuOnly = False
        Me.txtDetailE7.HighlightText = True
        Me.txtDetailE7.Location = New System.Drawing.Point(478, 170)
        Me.txtDetailE7.MaxLength = 20
        Me.txtDetailE7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE7.MustBe = False
        Me.txtDetailE7.Name = "txtDetailE7"
        Me.txtDetailE7.ObjectJpName = ""
        Me.txtDetailE7.ReadOnly = True
        Me.txtDetailE7.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailE7.TabIndex = 785
        Me.txtDetailE7.Tag = "txtDetailE"
        Me.txtDetailE7.Text = "0"
        Me.txtDetailE7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailE7.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailE7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE7.ZenkakuOnly = False
        '
        'txtDetailE8
        '
        Me.txtDetailE8.AllowLower = False
        Me.txtDetailE8.AllowNumber = False
        Me.txtDetailE8.AllowUpper = False
        Me.txtDetailE8.DecimalPlace = 0
        Me.txtDetailE8.FormatText = "###,###,##0.##"
        Me.txtDetailE8.FractionMode = False
        Me.txtDetailE8.FractionType = 1
        Me.txtDetailE8.HankakuOnly = False
        Me.txtDetailE8.HighlightText = True
        Me.txtDetailE8.Location = New System.Drawing.Point(478, 188)
        Me.txtDetailE8.MaxLength = 20
        Me.txtDetailE8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE8.MustBe = False
        Me.txtDetailE8.Name = "txtDetailE8"
        Me.txtDetailE8.ObjectJpName = ""
        Me.txtDetailE8.ReadOnly = True
        Me.txtDetailE8.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailE8.TabIndex = 794
        Me.txtDetailE8.Tag = "txtDetailE"
        Me.txtDetailE8.Text = "0"
        Me.txtDetailE8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailE8.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailE8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE8.ZenkakuOnly = False
        '
        'txtDetailF1
        '
        Me.txtDetailF1.AllowLower = False
        Me.txtDetailF1.AllowNumber = False
        Me.txtDetailF1.AllowUpper = False
        Me.txtDetailF1.DecimalPlace = 0
        Me.txtDetailF1.FormatText = "###,###,##0.##"
        Me.txtDetailF1.FractionMode = False
        Me.txtDetailF1.FractionType = 1
        Me.txtDetailF1.HankakuOnly = False
        Me.txtDetailF1.HighlightText = True
        Me.txtDetailF1.Location = New System.Drawing.Point(534, 62)
        Me.txtDetailF1.MaxLength = 20
        Me.txtDetailF1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF1.MustBe = False
        Me.txtDetailF1.Name = "txtDetailF1"
        Me.txtDetailF1.ObjectJpName = ""
        Me.txtDetailF1.ReadOnly = True
        Me.txtDetailF1.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailF1.TabIndex = 111
        Me.txtDetailF1.Tag = "txtDetailF"
        Me.txtDetailF1.Text = "0"
        Me.txtDetailF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailF1.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailF1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF1.ZenkakuOnly = False
        '
        'txtDetailF2
        '
        Me.txtDetailF2.AllowLower = False
        Me.txtDetailF2.AllowNumber = False
        Me.txtDetailF2.AllowUpper = False
        Me.txtDetailF2.DecimalPlace = 0
        Me.txtDetailF2.FormatText = "###,###,##0.##"
        Me.txtDetailF2.FractionMode = False
        Me.txtDetailF2.FractionType = 1
        Me.txtDetailF2.HankakuOnly = False
        Me.txtDetailF2.HighlightText = True
        Me.txtDetailF2.Location = New System.Drawing.Point(534, 80)
        Me.txtDetailF2.MaxLength = 20
        Me.txtDetailF2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF2.MustBe = False
        Me.txtDetailF2.Name = "txtDetailF2"
        Me.txtDetailF2.ObjectJpName = ""
        Me.txtDetailF2.ReadOnly = True
        Me.txtDetailF2.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailF2.TabIndex = 211
        Me.txtDetailF2.Tag = "txtDetailF"
        Me.txtDetailF2.Text = "0"
        Me.txtDetailF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailF2.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailF2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF2.ZenkakuOnly = False
        '
        'txtDetailF3
        '
        Me.txtDetailF3.AllowLower = False
        Me.txtDetailF3.AllowNumber = False
        Me.txtDetailF3.AllowUpper = False
        Me.txtDetailF3.DecimalPlace = 0
        Me.txtDetailF3.FormatText = "###,###,##0.##"
        Me.txtDetailF3.FractionMode = False
        Me.txtDetailF3.FractionType = 1
        Me.txtDetailF3.HankakuOnly = False
        Me.txtDetailF3.HighlightText = True
        Me.txtDetailF3.Location = New System.Drawing.Point(534, 98)
        Me.txtDetailF3.MaxLength = 20
        Me.txtDetailF3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF3.MustBe = False
        Me.txtDetailF3.Name = "txtDetailF3"
        Me.txtDetailF3.ObjectJpName = ""
        Me.txtDetailF3.ReadOnly = True
        Me.txtDetailF3.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailF3.TabIndex = 311
        Me.txtDetailF3.Tag = "txtDetailF"
        Me.txtDetailF3.Text = "0"
        Me.txtDetailF3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailF3.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailF3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF3.ZenkakuOnly = False
        '
        'txtDetailF4
        '
        Me.txtDetailF4.AllowLower = False
        Me.txtDetailF4.AllowNumber = False
        Me.txtDetailF4.AllowUpper = False
        Me.txtDetailF4.DecimalPlace = 0
        Me.txtDetailF4.FormatText = "###,###,##0.##"
        Me.txtDetailF4.FractionMode = False
        Me.txtDetailF4.FractionType = 1
        Me.txtDetailF4.HankakuOnly = False
        Me.txtDetailF4.HighlightText = True
        Me.txtDetailF4.Location = New System.Drawing.Point(534, 116)
        Me.txtDetailF4.MaxLength = 20
        Me.txtDetailF4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF4.MustBe = False
        Me.txtDetailF4.Name = "txtDetailF4"
        Me.txtDetailF4.ObjectJpName = ""
        Me.txtDetailF4.ReadOnly = True
        Me.txtDetailF4.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailF4.TabIndex = 411
        Me.txtDetailF4.Tag = "txtDetailF"
        Me.txtDetailF4.Text = "0"
        Me.txtDetailF4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailF4.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailF4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF4.ZenkakuOnly = False
        '
        'txtDetailF5
        '
        Me.txtDetailF5.AllowLower = False
        Me.txtDetailF5.AllowNumber = False
        Me.txtDetailF5.AllowUpper = False
        Me.txtDetailF5.DecimalPlace = 0
        Me.txtDetailF5.FormatText = "###,###,##0.##"
        Me.txtDetailF5.FractionMode = False
        Me.txtDetailF5.FractionType = 1
        Me.txtDetailF5.HankakuOnly = False
        Me.txtDetailF5.HighlightText = True
        Me.txtDetailF5.Location = New System.Drawing.Point(534, 134)
        Me.txtDetailF5.MaxLength = 20
        Me.txtDetailF5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF5.MustBe = False
        Me.txtDetailF5.Name = "txtDetailF5"
        Me.txtDetailF5.ObjectJpName = ""
        Me.txtDetailF5.ReadOnly = True
        Me.txtDetailF5.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailF5.TabIndex = 511
        Me.txtDetailF5.Tag = "txtDetailF"
        Me.txtDetailF5.Text = "0"
        Me.txtDetailF5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailF5.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailF5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF5.ZenkakuOnly = False
        '
        'txtDetailF6
        '
        Me.txtDetailF6.AllowLower = False
        Me.txtDetailF6.AllowNumber = False
        Me.txtDetailF6.AllowUpper = False
        Me.txtDetailF6.DecimalPlace = 0
        Me.txtDetailF6.FormatText = "###,###,##0.##"
        Me.txtDetailF6.FractionMode = False
        Me.txtDetailF6.FractionType = 1
        Me.txtDetailF6.HankakuOnly = False
        Me.txtDetailF6.HighlightText = True
        Me.txtDetailF6.Location = New System.Drawing.Point(534, 152)
        Me.txtDetailF6.MaxLength = 20
        Me.txtDetailF6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF6.MustBe = False
        Me.txtDetailF6.Name = "txtDetailF6"
        Me.txtDetailF6.ObjectJpName = ""
        Me.txtDetailF6.ReadOnly = True
        Me.txtDetailF6.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailF6.TabIndex = 611
        Me.txtDetailF6.Tag = "txtDetailF"
        Me.txtDetailF6.Text = "0"
        Me.txtDetailF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailF6.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailF6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF6.ZenkakuOnly = False
        '
        'txtDetailF7
        '
        Me.txtDetailF7.AllowLower = False
        Me.txtDetailF7.AllowNumber = False
        Me.txtDetailF7.AllowUpper = False
        Me.txtDetailF7.DecimalPlace = 0
        Me.txtDetailF7.FormatText = "###,###,##0.##"
        Me.txtDetailF7.FractionMode = False
        Me.txtDetailF7.FractionType = 1
        Me.txtDetailF7.HankakuOnly = False
        Me.txtDetailF7.HighlightText = True
        Me.txtDetailF7.Location = New System.Drawing.Point(534, 170)
        Me.txtDetailF7.MaxLength = 20
        Me.txtDetailF7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF7.MustBe = False
        Me.txtDetailF7.Name = "txtDetailF7"
        Me.txtDetailF7.ObjectJpName = ""
        Me.txtDetailF7.ReadOnly = True
        Me.txtDetailF7.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailF7.TabIndex = 786
        Me.txtDetailF7.Tag = "txtDetailF"
        Me.txtDetailF7.Text = "0"
        Me.txtDetailF7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailF7.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailF7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF7.ZenkakuOnly = False
        '
        'txtDetailF8
        '
        Me.txtDetailF8.AllowLower = False
        Me.txtDetailF8.AllowNumber = False
        Me.txtDetailF8.AllowUpper = False
        Me.txtDetailF8.DecimalPlace = 0
        Me.txtDetailF8.FormatText = "###,###,##0.##"
        Me.txtDetailF8.FractionMode = False
        Me.txtDetailF8.FractionType = 1
        Me.txtDetailF8.HankakuOnly = False
        Me.txtDetailF8.HighlightText = True
        Me.txtDetailF8.Location = New System.Drawing.Point(534, 188)
        Me.txtDetailF8.MaxLength = 20
        Me.txtDetailF8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF8.MustBe = False
        Me.txtDetailF8.Name = "txtDetailF8"
        Me.txtDetailF8.ObjectJpName = ""
        Me.txtDetailF8.ReadOnly = True
        Me.txtDetailF8.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailF8.TabIndex = 795
        Me.txtDetailF8.Tag = "txtDetailF"
        Me.txtDetailF8.Text = "0"
        Me.txtDetailF8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailF8.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailF8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF8.ZenkakuOnly = False
        '
        'txtDetailG1
        '
        Me.txtDetailG1.AllowLower = False
        Me.txtDetailG1.AllowNumber = False
        Me.txtDetailG1.AllowUpper = False
        Me.txtDetailG1.DecimalPlace = 0
        Me.txtDetailG1.FormatText = "###,###,##0.##"
        Me.txtDetailG1.FractionMode = False
        Me.txtDetailG1.FractionType = 1
        Me.txtDetailG1.HankakuOnly = False
        Me.txtDetailG1.HighlightText = True
        Me.txtDetailG1.Location = New System.Drawing.Point(590, 62)
        Me.txtDetailG1.MaxLength = 20
        Me.txtDetailG1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG1.MustBe = False
        Me.txtDetailG1.Name = "txtDetailG1"
        Me.txtDetailG1.ObjectJpName = ""
        Me.txtDetailG1.ReadOnly = True
        Me.txtDetailG1.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailG1.TabIndex = 113
        Me.txtDetailG1.Tag = "txtDetailG"
        Me.txtDetailG1.Text = "0"
        Me.txtDetailG1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailG1.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailG1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG1.ZenkakuOnly = False
        '
        'txtDetailG2
        '
        Me.txtDetailG2.AllowLower = False
        Me.txtDetailG2.AllowNumber = False
        Me.txtDetailG2.AllowUpper = False
        Me.txtDetailG2.DecimalPlace = 0
        Me.txtDetailG2.FormatText = "###,###,##0.##"
        Me.txtDetailG2.FractionMode = False
        Me.txtDetailG2.FractionType = 1
        Me.txtDetailG2.HankakuOnly = False
        Me.txtDetailG2.HighlightText = True
        Me.txtDetailG2.Location = New System.Drawing.Point(590, 80)
        Me.txtDetailG2.MaxLength = 20
        Me.txtDetailG2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG2.MustBe = False
        Me.txtDetailG2.Name = "txtDetailG2"
        Me.txtDetailG2.ObjectJpName = ""
        Me.txtDetailG2.ReadOnly = True
        Me.txtDetailG2.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailG2.TabIndex = 213
        Me.txtDetailG2.Tag = "txtDetailG"
        Me.txtDetailG2.Text = "0"
        Me.txtDetailG2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailG2.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailG2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG2.ZenkakuOnly = False
        '
        'txtDetailG3
        '
        Me.txtDetailG3.AllowLower = False
        Me.txtDetailG3.AllowNumber = False
        Me.txtDetailG3.AllowUpper = False
        Me.txtDetailG3.DecimalPlace = 0
        Me.txtDetailG3.FormatText = "###,###,##0.##"
        Me.txtDetailG3.FractionMode = False
        Me.txtDetailG3.FractionType = 1
        Me.txtDetailG3.HankakuOnly = False
        Me.txtDetailG3.HighlightText = True
        Me.txtDetailG3.Location = New System.Drawing.Point(590, 98)
        Me.txtDetailG3.MaxLength = 20
        Me.txtDetailG3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG3.MustBe = False
        Me.txtDetailG3.Name = "txtDetailG3"
        Me.txtDetailG3.ObjectJpName = ""
        Me.txtDetailG3.ReadOnly = True
        Me.txtDetailG3.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailG3.TabIndex = 313
        Me.txtDetailG3.Tag = "txtDetailG"
        Me.txtDetailG3.Text = "0"
        Me.txtDetailG3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailG3.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailG3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG3.ZenkakuOnly = False
        '
        'txtDetailG4
        '
        Me.txtDetailG4.AllowLower = False
        Me.txtDetailG4.AllowNumber = False
        Me.txtDetailG4.AllowUpper = False
        Me.txtDetailG4.DecimalPlace = 0
        Me.txtDetailG4.FormatText = "###,###,##0.##"
        Me.txtDetailG4.FractionMode = False
        Me.txtDetailG4.FractionType = 1
        Me.txtDetailG4.HankakuOnly = False
        Me.txtDetailG4.HighlightText = True
        Me.txtDetailG4.Location = New System.Drawing.Point(590, 116)
        Me.txtDetailG4.MaxLength = 20
        Me.txtDetailG4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG4.MustBe = False
        Me.txtDetailG4.Name = "txtDetailG4"
        Me.txtDetailG4.ObjectJpName = ""
        Me.txtDetailG4.ReadOnly = True
        Me.txtDetailG4.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailG4.TabIndex = 413
        Me.txtDetailG4.Tag = "txtDetailG"
        Me.txtDetailG4.Text = "0"
        Me.txtDetailG4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailG4.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailG4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG4.ZenkakuOnly = False
        '
        'txtDetailG5
        '
        Me.txtDetailG5.AllowLower = False
        Me.txtDetailG5.AllowNumber = False
        Me.txtDetailG5.AllowUpper = False
        Me.txtDetailG5.DecimalPlace = 0
        Me.txtDetailG5.FormatText = "###,###,##0.##"
        Me.txtDetailG5.FractionMode = False
        Me.txtDetailG5.FractionType = 1
        Me.txtDetailG5.HankakuOnly = False
        Me.txtDetailG5.HighlightText = True
        Me.txtDetailG5.Location = New System.Drawing.Point(590, 134)
        Me.txtDetailG5.MaxLength = 20
        Me.txtDetailG5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG5.MustBe = False
        Me.txtDetailG5.Name = "txtDetailG5"
        Me.txtDetailG5.ObjectJpName = ""
        Me.txtDetailG5.ReadOnly = True
        Me.txtDetailG5.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailG5.TabIndex = 513
        Me.txtDetailG5.Tag = "txtDetailG"
        Me.txtDetailG5.Text = "0"
        Me.txtDetailG5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailG5.TextMode = ValControl.TextValidate.TextMode.NumaricComma
        Me.txtDetailG5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG5.ZenkakuOnly = False
        '
        'txtDetailG6
        '
        Me.txtDetailG6.AllowLower = False
        Me.txtDetailG6.AllowNumber = False
        Me.txtDetailG6.AllowUpper = False
        Me.txtDetailG6.DecimalPlace = 0
        Me.txtDetailG6.FormatText = "###,###,##0.##"
        Me.txtDetailG6.FractionMode = False
        Me.txtDetailG6.FractionType = 1
        Me.txtDetailG6.HankakuOnly = False
        Me.txtDetailG6.HighlightText = True
        Me.txtDetailG6.Location = New System.Drawing.Point(590, 152)
        Me.txtDetailG6.MaxLength = 20

    End Sub

End Class
