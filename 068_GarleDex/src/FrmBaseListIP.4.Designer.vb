Partial Public Class FrmBaseListIP
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '
        'txtColE8
        '
        Me.txtColE8.ObjectJpName = ""
        Me.txtColE8.Size = New System.Drawing.Size(120, 19)
        Me.txtColE8.TabIndex = 804
        Me.txtColE8.Tag = "txtColE"
        Me.txtColE8.Text = "0"
        Me.txtColE8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE8.TextMode = GrapeCity.Win.Editors.TextMode.Number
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
        Me.txtColF8.Location = New System.Drawing.Point(552, 170)
        Me.txtColF8.MaxLength = 20
        Me.txtColF8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF8.MustBe = False
        Me.txtColF8.Name = "txtColF8"
        Me.txtColF8.ObjectJpName = ""
        Me.txtColF8.Size = New System.Drawing.Size(120, 19)
        Me.txtColF8.TabIndex = 805
        Me.txtColF8.Tag = "txtColF"
        Me.txtColF8.Text = "0"
        Me.txtColF8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF8.TextMode = GrapeCity.Win.Editors.TextMode.Number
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
        Me.txtColH8.Location = New System.Drawing.Point(792, 170)
        Me.txtColH8.MaxLength = 20
        Me.txtColH8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH8.MustBe = False
        Me.txtColH8.Name = "txtColH8"
        Me.txtColH8.ObjectJpName = ""
        Me.txtColH8.Size = New System.Drawing.Size(120, 19)
        Me.txtColH8.TabIndex = 807
        Me.txtColH8.Tag = "txtColH"
        Me.txtColH8.Text = "0"
        Me.txtColH8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH8.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColH8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH8.ZenkakuOnly = False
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
        Me.txtColC7.Location = New System.Drawing.Point(140, 151)
        Me.txtColC7.MaxLength = 20
        Me.txtColC7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC7.MustBe = False
        Me.txtColC7.Name = "txtColC7"
        Me.txtColC7.ObjectJpName = ""
        Me.txtColC7.Size = New System.Drawing.Size(172, 19)
        Me.txtColC7.TabIndex = 702
        Me.txtColC7.Tag = "txtColC"
        Me.txtColC7.TextMode = GrapeCity.Win.Editors.TextMode.String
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
        Me.txtColD7.Location = New System.Drawing.Point(312, 151)
        Me.txtColD7.MaxLength = 20
        Me.txtColD7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD7.MustBe = False
        Me.txtColD7.Name = "txtColD7"
        Me.txtColD7.ObjectJpName = ""
        Me.txtColD7.Size = New System.Drawing.Size(120, 19)
        Me.txtColD7.TabIndex = 703
        Me.txtColD7.Tag = "txtColD"
        Me.txtColD7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColD7.TextMode = GrapeCity.Win.Editors.TextMode.Number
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
        Me.txtColE7.Location = New System.Drawing.Point(432, 151)
        Me.txtColE7.MaxLength = 20
        Me.txtColE7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE7.MustBe = False
        Me.txtColE7.Name = "txtColE7"
        Me.txtColE7.ObjectJpName = ""
        Me.txtColE7.Size = New System.Drawing.Size(120, 19)
        Me.txtColE7.TabIndex = 704
        Me.txtColE7.Tag = "txtColE"
        Me.txtColE7.Text = "0"
        Me.txtColE7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE7.TextMode = GrapeCity.Win.Editors.TextMode.Number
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
        Me.txtColF7.Location = New System.Drawing.Point(552, 151)
        Me.txtColF7.MaxLength = 20
        Me.txtColF7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF7.MustBe = False
        Me.txtColF7.Name = "txtColF7"
        Me.txtColF7.ObjectJpName = ""
        Me.txtColF7.Size = New System.Drawing.Size(120, 19)
        Me.txtColF7.TabIndex = 705
        Me.txtColF7.Tag = "txtColF"
        Me.txtColF7.Text = "0"
        Me.txtColF7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF7.TextMode = GrapeCity.Win.Editors.TextMode.Number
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
        Me.txtColH7.Location = New System.Drawing.Point(792, 151)
        Me.txtColH7.MaxLength = 20
        Me.txtColH7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH7.MustBe = False
        Me.txtColH7.Name = "txtColH7"
        Me.txtColH7.ObjectJpName = ""
        Me.txtColH7.Size = New System.Drawing.Size(120, 19)
        Me.txtColH7.TabIndex = 707
        Me.txtColH7.Tag = "txtColH"
        Me.txtColH7.Text = "0"
        Me.txtColH7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH7.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColH7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH7.ZenkakuOnly = False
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
        Me.txtColC6.Location = New System.Drawing.Point(140, 132)
        Me.txtColC6.MaxLength = 20
        Me.txtColC6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC6.MustBe = False
        Me.txtColC6.Name = "txtColC6"
        Me.txtColC6.ObjectJpName = ""
        Me.txtColC6.Size = New System.Drawing.Size(172, 19)
        Me.txtColC6.TabIndex = 602
        Me.txtColC6.Tag = "txtColC"
        Me.txtColC6.TextMode = GrapeCity.Win.Editors.TextMode.String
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
        Me.txtColD6.Location = New System.Drawing.Point(312, 132)
        Me.txtColD6.MaxLength = 20
        Me.txtColD6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD6.MustBe = False
        Me.txtColD6.Name = "txtColD6"
        Me.txtColD6.ObjectJpName = ""
        Me.txtColD6.Size = New System.Drawing.Size(120, 19)
        Me.txtColD6.TabIndex = 603
        Me.txtColD6.Tag = "txtColD"
        Me.txtColD6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColD6.TextMode = GrapeCity.Win.Editors.TextMode.Number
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
        Me.txtColE6.Location = New System.Drawing.Point(432, 132)
        Me.txtColE6.MaxLength = 20
        Me.txtColE6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE6.MustBe = False
        Me.txtColE6.Name = "txtColE6"
        Me.txtColE6.ObjectJpName = ""
        Me.txtColE6.Size = New System.Drawing.Size(120, 19)
        Me.txtColE6.TabIndex = 604
        Me.txtColE6.Tag = "txtColE"
        Me.txtColE6.Text = "0"
        Me.txtColE6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE6.TextMode = GrapeCity.Win.Editors.TextMode.Number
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
        Me.txtColF6.Location = New System.Drawing.Point(552, 132)
        Me.txtColF6.MaxLength = 20
        Me.txtColF6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF6.MustBe = False
        Me.txtColF6.Name = "txtColF6"
        Me.txtColF6.ObjectJpName = ""
        Me.txtColF6.Size = New System.Drawing.Size(120, 19)
        Me.txtColF6.TabIndex = 605
        Me.txtColF6.Tag = "txtColF"
        Me.txtColF6.Text = "0"
        Me.txtColF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF6.TextMode = GrapeCity.Win.Editors.TextMode.Number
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
        Me.txtColH6.Location = New System.Drawing.Point(792, 132)
        Me.txtColH6.MaxLength = 20
        Me.txtColH6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH6.MustBe = False
        Me.txtColH6.Name = "txtColH6"
        Me.txtColH6.ObjectJpName = ""
        Me.txtColH6.Size = New System.Drawing.Size(120, 19)
        Me.txtColH6.TabIndex = 607
        Me.txtColH6.Tag = "txtColH"
        Me.txtColH6.Text = "0"
        Me.txtColH6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH6.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColH6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH6.ZenkakuOnly = False
        '
        'txtColC5
        '
        Me.txtColC5.AllowLower = False
        Me.txtColC5.AllowNumber = False
        Me.txtColC5.AllowUpper = False
        Me.txtColC5.DecimalPlace = 0
        Me.txtColC5.FormatText = "###,###,###.##"
        Me.txtColC5.FractionMode = False
        Me.txtColC5.FractionType = 1
        Me.txtColC5.HankakuOnly = False
        Me.txtColC5.HighlightText = True
        Me.txtColC5.Location = New System.Drawing.Point(140, 113)
        Me.txtColC5.MaxLength = 20
        Me.txtColC5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC5.MustBe = False
        Me.txtColC5.Name = "txtColC5"
        Me.txtColC5.ObjectJpName = ""
        Me.txtColC5.Size = New System.Drawing.Size(172, 19)
        Me.txtColC5.TabIndex = 502
        Me.txtColC5.Tag = "txtColC"
        Me.txtColC5.TextMode = GrapeCity.Win.Editors.TextMode.String
        Me.txtColC5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC5.ZenkakuOnly = False
        '
        'txtColD5
        '
        Me.txtColD5.AllowLower = False
        Me.txtColD5.AllowNumber = False
        Me.txtColD5.AllowUpper = False
        Me.txtColD5.DecimalPlace = 0
        Me.txtColD5.FormatText = "###,###,###.##"
        Me.txtColD5.FractionMode = False
        Me.txtColD5.FractionType = 1
        Me.txtColD5.HankakuOnly = False
        Me.txtColD5.HighlightText = True
        Me.txtColD5.Location = New System.Drawing.Point(312, 113)
        Me.txtColD5.MaxLength = 20
        Me.txtColD5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD5.MustBe = False
        Me.txtColD5.Name = "txtColD5"
        Me.txtColD5.ObjectJpName = ""
        Me.txtColD5.Size = New System.Drawing.Size(120, 19)
        Me.txtColD5.TabIndex = 503
        Me.txtColD5.Tag = "txtColD"
        Me.txtColD5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColD5.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColD5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD5.ZenkakuOnly = False
        '
        'txtColE5
        '
        Me.txtColE5.AllowLower = False
        Me.txtColE5.AllowNumber = False
        Me.txtColE5.AllowUpper = False
        Me.txtColE5.DecimalPlace = 0
        Me.txtColE5.FormatText = "###,###,##0.##"
        Me.txtColE5.FractionMode = False
        Me.txtColE5.FractionType = 1
        Me.txtColE5.HankakuOnly = False
        Me.txtColE5.HighlightText = True
        Me.txtColE5.Location = New System.Drawing.Point(432, 113)
        Me.txtColE5.MaxLength = 20
        Me.txtColE5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE5.MustBe = False
        Me.txtColE5.Name = "txtColE5"
        Me.txtColE5.ObjectJpName = ""
        Me.txtColE5.Size = New System.Drawing.Size(120, 19)
        Me.txtColE5.TabIndex = 504
        Me.txtColE5.Tag = "txtColE"
        Me.txtColE5.Text = "0"
        Me.txtColE5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE5.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColE5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE5.ZenkakuOnly = False
        '
        'txtColF5
        '
        Me.txtColF5.AllowLower = False
        Me.txtColF5.AllowNumber = False
        Me.txtColF5.AllowUpper = False
        Me.txtColF5.DecimalPlace = 0
        Me.txtColF5.FormatText = "###,###,##0.##"
        Me.txtColF5.FractionMode = False
        Me.txtColF5.FractionType = 1
        Me.txtColF5.HankakuOnly = False
        Me.txtColF5.HighlightText = True
        Me.txtColF5.Location = New System.Drawing.Point(552, 113)
        Me.txtColF5.MaxLength = 20
        Me.txtColF5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF5.MustBe = False
        Me.txtColF5.Name = "txtColF5"
        Me.txtColF5.ObjectJpName = ""
        Me.txtColF5.Size = New System.Drawing.Size(120, 19)
        Me.txtColF5.TabIndex = 505
        Me.txtColF5.Tag = "txtColF"
        Me.txtColF5.Text = "0"
        Me.txtColF5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF5.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColF5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF5.ZenkakuOnly = False
        '
        'txtColH5
        '
        Me.txtColH5.AllowLower = False
        Me.txtColH5.AllowNumber = False
        Me.txtColH5.AllowUpper = False
        Me.txtColH5.DecimalPlace = 0
        Me.txtColH5.FormatText = "###,###,##0.##"
        Me.txtColH5.FractionMode = False
        Me.txtColH5.FractionType = 1
        Me.txtColH5.HankakuOnly = False
        Me.txtColH5.HighlightText = True
        Me.txtColH5.Location = New System.Drawing.Point(792, 113)
        Me.txtColH5.MaxLength = 20
        Me.txtColH5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH5.MustBe = False
        Me.txtColH5.Name = "txtColH5"
        Me.txtColH5.ObjectJpName = ""
        Me.txtColH5.Size = New System.Drawing.Size(120, 19)
        Me.txtColH5.TabIndex = 507
        Me.txtColH5.Tag = "txtColH"
        Me.txtColH5.Text = "0"
        Me.txtColH5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH5.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColH5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH5.ZenkakuOnly = False
        '
        'txtColC4
        '
        Me.txtColC4.AllowLower = False
        Me.txtColC4.AllowNumber = False
        Me.txtColC4.AllowUpper = False
        Me.txtColC4.DecimalPlace = 0
        Me.txtColC4.FormatText = "###,###,###.##"
        Me.txtColC4.FractionMode = False
        Me.txtColC4.FractionType = 1
        Me.txtColC4.HankakuOnly = False
        Me.txtColC4.HighlightText = True
        Me.txtColC4.Location = New System.Drawing.Point(140, 94)
        Me.txtColC4.MaxLength = 20
        Me.txtColC4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC4.MustBe = False
        Me.txtColC4.Name = "txtColC4"
        Me.txtColC4.ObjectJpName = ""
        Me.txtColC4.Size = New System.Drawing.Size(172, 19)
        Me.txtColC4.TabIndex = 402
        Me.txtColC4.Tag = "txtColC"
        Me.txtColC4.TextMode = GrapeCity.Win.Editors.TextMode.String
        Me.txtColC4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC4.ZenkakuOnly = False
        '
        'txtColD4
        '
        Me.txtColD4.AllowLower = False
        Me.txtColD4.AllowNumber = False
        Me.txtColD4.AllowUpper = False
        Me.txtColD4.DecimalPlace = 0
        Me.txtColD4.FormatText = "###,###,###.##"
        Me.txtColD4.FractionMode = False
        Me.txtColD4.FractionType = 1
        Me.txtColD4.HankakuOnly = False
        Me.txtColD4.HighlightText = True
        Me.txtColD4.Location = New System.Drawing.Point(312, 94)
        Me.txtColD4.MaxLength = 20
        Me.txtColD4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD4.MustBe = False
        Me.txtColD4.Name = "txtColD4"
        Me.txtColD4.ObjectJpName = ""
        Me.txtColD4.Size = New System.Drawing.Size(120, 19)
        Me.txtColD4.TabIndex = 403
        Me.txtColD4.Tag = "txtColD"
        Me.txtColD4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColD4.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColD4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD4.ZenkakuOnly = False
        '
        'txtColE4
        '
        Me.txtColE4.AllowLower = False
        Me.txtColE4.AllowNumber = False
        Me.txtColE4.AllowUpper = False
        Me.txtColE4.DecimalPlace = 0
        Me.txtColE4.FormatText = "###,###,##0.##"
        Me.txtColE4.FractionMode = False
        Me.txtColE4.FractionType = 1
        Me.txtColE4.HankakuOnly = False
        Me.txtColE4.HighlightText = True
        Me.txtColE4.Location = New System.Drawing.Point(432, 94)
        Me.txtColE4.MaxLength = 20
        Me.txtColE4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE4.MustBe = False
        Me.txtColE4.Name = "txtColE4"
        Me.txtColE4.ObjectJpName = ""
        Me.txtColE4.Size = New System.Drawing.Size(120, 19)
        Me.txtColE4.TabIndex = 404
        Me.txtColE4.Tag = "txtColE"
        Me.txtColE4.Text = "0"
        Me.txtColE4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE4.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColE4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE4.ZenkakuOnly = False
        '
        'txtColF4
        '
        Me.txtColF4.AllowLower = False
        Me.txtColF4.AllowNumber = False
        Me.txtColF4.AllowUpper = False
        Me.txtColF4.DecimalPlace = 0
        Me.txtColF4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtColF4.FormatText = "###,###,##0.##"
        Me.txtColF4.FractionMode = False
        Me.txtColF4.FractionType = 1
        Me.txtColF4.HankakuOnly = False
        Me.txtColF4.HighlightText = True
        Me.txtColF4.Location = New System.Drawing.Point(552, 94)
        Me.txtColF4.MaxLength = 20
        Me.txtColF4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF4.MustBe = False
        Me.txtColF4.Name = "txtColF4"
        Me.txtColF4.ObjectJpName = ""
        Me.txtColF4.Size = New System.Drawing.Size(120, 19)
        Me.txtColF4.TabIndex = 405
        Me.txtColF4.Tag = "txtColF"
        Me.txtColF4.Text = "0"
        Me.txtColF4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF4.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColF4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF4.ZenkakuOnly = False
        '
        'txtColH4
        '
        Me.txtColH4.AllowLower = False
        Me.txtColH4.AllowNumber = False
        Me.txtColH4.AllowUpper = False
        Me.txtColH4.DecimalPlace = 0
        Me.txtColH4.FormatText = "###,###,##0.##"
        Me.txtColH4.FractionMode = False
        Me.txtColH4.FractionType = 1
        Me.txtColH4.HankakuOnly = False
        Me.txtColH4.HighlightText = True
        Me.txtColH4.Location = New System.Drawing.Point(792, 94)
        Me.txtColH4.MaxLength = 20
        Me.txtColH4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH4.MustBe = False
        Me.txtColH4.Name = "txtColH4"
        Me.txtColH4.ObjectJpName = ""
        Me.txtColH4.Size = New System.Drawing.Size(120, 19)
        Me.txtColH4.TabIndex = 407
        Me.txtColH4.Tag = "txtColH"
        Me.txtColH4.Text = "0"
        Me.txtColH4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH4.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColH4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH4.ZenkakuOnly = False
        '
        'txtColC3
        '
        Me.txtColC3.AllowLower = False
        Me.txtColC3.AllowNumber = False
        Me.txtColC3.AllowUpper = False
        Me.txtColC3.DecimalPlace = 0
        Me.txtColC3.FormatText = "###,###,###.##"
        Me.txtColC3.FractionMode = False
        Me.txtColC3.FractionType = 1
        Me.txtColC3.HankakuOnly = False
        Me.txtColC3.HighlightText = True
        Me.txtColC3.Location = New System.Drawing.Point(140, 75)
        Me.txtColC3.MaxLength = 20
        Me.txtColC3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC3.MustBe = False
        Me.txtColC3.Name = "txtColC3"
        Me.txtColC3.ObjectJpName = ""
        Me.txtColC3.Size = New System.Drawing.Size(172, 19)
        Me.txtColC3.TabIndex = 302
        Me.txtColC3.Tag = "txtColC"
        Me.txtColC3.TextMode = GrapeCity.Win.Editors.TextMode.String
        Me.txtColC3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC3.ZenkakuOnly = False
        '
        'txtColD3
        '
        Me.txtColD3.AllowLower = False
        Me.txtColD3.AllowNumber = False
        Me.txtColD3.AllowUpper = False
        Me.txtColD3.DecimalPlace = 0
        Me.txtColD3.FormatText = "###,###,###.##"
        Me.txtColD3.FractionMode = False
        Me.txtColD3.FractionType = 1
        Me.txtColD3.HankakuOnly = False
        Me.txtColD3.HighlightText = True
        Me.txtColD3.Location = New System.Drawing.Point(312, 75)
        Me.txtColD3.MaxLength = 20
        Me.txtColD3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD3.MustBe = False
        Me.txtColD3.Name = "txtColD3"
        Me.txtColD3.ObjectJpName = ""
        Me.txtColD3.Size = New System.Drawing.Size(120, 19)
        Me.txtColD3.TabIndex = 303
        Me.txtColD3.Tag = "txtColD"
        Me.txtColD3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColD3.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColD3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD3.ZenkakuOnly = False
        '
        'txtColE3
        '
        Me.txtColE3.AllowLower = False
        Me.txtColE3.AllowNumber = False
        Me.txtColE3.AllowUpper = False
        Me.txtColE3.DecimalPlace = 0
        Me.txtColE3.FormatText = "###,###,##0.##"
        Me.txtColE3.FractionMode = False
        Me.txtColE3.FractionType = 1
        Me.txtColE3.HankakuOnly = False
        Me.txtColE3.HighlightText = True
        Me.txtColE3.Location = New System.Drawing.Point(432, 75)
        Me.txtColE3.MaxLength = 20
        Me.txtColE3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE3.MustBe = False
        Me.txtColE3.Name = "txtColE3"
        Me.txtColE3.ObjectJpName = ""
        Me.txtColE3.Size = New System.Drawing.Size(120, 19)
        Me.txtColE3.TabIndex = 304
        Me.txtColE3.Tag = "txtColE"
        Me.txtColE3.Text = "0"
        Me.txtColE3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE3.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColE3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE3.ZenkakuOnly = False
        '
        'txtColF3
        '
        Me.txtColF3.AllowLower = False
        Me.txtColF3.AllowNumber = False
        Me.txtColF3.AllowUpper = False
        Me.txtColF3.DecimalPlace = 0
        Me.txtColF3.FormatText = "###,###,##0.##"
        Me.txtColF3.FractionMode = False
        Me.txtColF3.FractionType = 1
        Me.txtColF3.HankakuOnly = False
        Me.txtColF3.HighlightText = True
        Me.txtColF3.Location = New System.Drawing.Point(552, 75)
        Me.txtColF3.MaxLength = 20
        Me.txtColF3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF3.MustBe = False
        Me.txtColF3.Name = "txtColF3"
        Me.txtColF3.ObjectJpName = ""
        Me.txtColF3.Size = New System.Drawing.Size(120, 19)
        Me.txtColF3.TabIndex = 305
        Me.txtColF3.Tag = "txtColF"
        Me.txtColF3.Text = "0"
        Me.txtColF3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF3.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColF3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF3.ZenkakuOnly = False
        '
        'txtColH3
        '
        Me.txtColH3.AllowLower = False
        Me.txtColH3.AllowNumber = False
        Me.txtColH3.AllowUpper = False
        Me.txtColH3.DecimalPlace = 0
        Me.txtColH3.FormatText = "###,###,##0.##"
        Me.txtColH3.FractionMode = False
        Me.txtColH3.FractionType = 1
        Me.txtColH3.HankakuOnly = False
        Me.txtColH3.HighlightText = True
        Me.txtColH3.Location = New System.Drawing.Point(792, 75)
        Me.txtColH3.MaxLength = 20
        Me.txtColH3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH3.MustBe = False
        Me.txtColH3.Name = "txtColH3"
        Me.txtColH3.ObjectJpName = ""
        Me.txtColH3.Size = New System.Drawing.Size(120, 19)
        Me.txtColH3.TabIndex = 307
        Me.txtColH3.Tag = "txtColH"
        Me.txtColH3.Text = "0"
        Me.txtColH3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH3.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColH3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH3.ZenkakuOnly = False
        '
        'txtColC2
        '
        Me.txtColC2.AllowLower = False
        Me.txtColC2.AllowNumber = False
        Me.txtColC2.AllowUpper = False
        Me.txtColC2.DecimalPlace = 0
        Me.txtColC2.FormatText = "###,###,###.##"
        Me.txtColC2.FractionMode = False
        Me.txtColC2.FractionType = 1
        Me.txtColC2.HankakuOnly = False
        Me.txtColC2.HighlightText = True
        Me.txtColC2.Location = New System.Drawing.Point(140, 56)
        Me.txtColC2.MaxLength = 20
        Me.txtColC2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC2.MustBe = False
        Me.txtColC2.Name = "txtColC2"
        Me.txtColC2.ObjectJpName = ""
        Me.txtColC2.Size = New System.Drawing.Size(172, 19)
        Me.txtColC2.TabIndex = 202
        Me.txtColC2.Tag = "txtColC"
        Me.txtColC2.TextMode = GrapeCity.Win.Editors.TextMode.String
        Me.txtColC2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC2.ZenkakuOnly = False
        '
        'txtColD2
        '
        Me.txtColD2.AllowLower = False
        Me.txtColD2.AllowNumber = False
        Me.txtColD2.AllowUpper = False
        Me.txtColD2.DecimalPlace = 0
        Me.txtColD2.FormatText = "###,###,###.##"
        Me.txtColD2.FractionMode = False
        Me.txtColD2.FractionType = 1
        Me.txtColD2.HankakuOnly = False
        Me.txtColD2.HighlightText = True
        Me.txtColD2.Location = New System.Drawing.Point(312, 56)
        Me.txtColD2.MaxLength = 20
        Me.txtColD2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD2.MustBe = False
        Me.txtColD2.Name = "txtColD2"
        Me.txtColD2.ObjectJpName = ""
        Me.txtColD2.Size = New System.Drawing.Size(120, 19)
        Me.txtColD2.TabIndex = 203
        Me.txtColD2.Tag = "txtColD"
        Me.txtColD2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColD2.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColD2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD2.ZenkakuOnly = False
        '
        'txtColE2
        '
        Me.txtColE2.AllowLower = False
        Me.txtColE2.AllowNumber = False
        Me.txtColE2.AllowUpper = False
        Me.txtColE2.DecimalPlace = 0
        Me.txtColE2.FormatText = "###,###,##0.##"
        Me.txtColE2.FractionMode = False
        Me.txtColE2.FractionType = 1
        Me.txtColE2.HankakuOnly = False
        Me.txtColE2.HighlightText = True
        Me.txtColE2.Location = New System.Drawing.Point(432, 56)
        Me.txtColE2.MaxLength = 20
        Me.txtColE2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE2.MustBe = False
        Me.txtColE2.Name = "txtColE2"
        Me.txtColE2.ObjectJpName = ""
        Me.txtColE2.Size = New System.Drawing.Size(120, 19)
        Me.txtColE2.TabIndex = 204
        Me.txtColE2.Tag = "txtColE"
        Me.txtColE2.Text = "0"
        Me.txtColE2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE2.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColE2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE2.ZenkakuOnly = False
        '
        'txtColF2
        '
        Me.txtColF2.AllowLower = False
        Me.txtColF2.AllowNumber = False
        Me.txtColF2.AllowUpper = False
        Me.txtColF2.DecimalPlace = 0
        Me.txtColF2.FormatText = "###,###,##0.##"
        Me.txtColF2.FractionMode = False
        Me.txtColF2.FractionType = 1
        Me.txtColF2.HankakuOnly = False
        Me.txtColF2.HighlightText = True
        Me.txtColF2.Location = New System.Drawing.Point(552, 56)
        Me.txtColF2.MaxLength = 20
        Me.txtColF2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF2.MustBe = False
        Me.txtColF2.Name = "txtColF2"
        Me.txtColF2.ObjectJpName = ""
        Me.txtColF2.Size = New System.Drawing.Size(120, 19)
        Me.txtColF2.TabIndex = 205
        Me.txtColF2.Tag = "txtColF"
        Me.txtColF2.Text = "0"
        Me.txtColF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF2.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColF2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF2.ZenkakuOnly = False
        '
        'txtColH2
        '
        Me.txtColH2.AllowLower = False
        Me.txtColH2.AllowNumber = False
        Me.txtColH2.AllowUpper = False
        Me.txtColH2.DecimalPlace = 0
        Me.txtColH2.FormatText = "###,###,##0.##"
        Me.txtColH2.FractionMode = False
        Me.txtColH2.FractionType = 1
        Me.txtColH2.HankakuOnly = False
        Me.txtColH2.HighlightText = True
        Me.txtColH2.Location = New System.Drawing.Point(792, 56)
        Me.txtColH2.MaxLength = 20
        Me.txtColH2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH2.MustBe = False
        Me.txtColH2.Name = "txtColH2"
        Me.txtColH2.ObjectJpName = ""
        Me.txtColH2.Size = New System.Drawing.Size(120, 19)
        Me.txtColH2.TabIndex = 207
        Me.txtColH2.Tag = "txtColH"
        Me.txtColH2.Text = "0"
        Me.txtColH2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH2.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColH2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH2.ZenkakuOnly = False
        '
        'txtColH1
        '
        Me.txtColH1.AllowLower = False
        Me.txtColH1.AllowNumber = False
        Me.txtColH1.AllowUpper = False
        Me.txtColH1.DecimalPlace = 0
        Me.txtColH1.FormatText = "###,###,##0.##"
        Me.txtColH1.FractionMode = False
        Me.txtColH1.FractionType = 1
        Me.txtColH1.HankakuOnly = False
        Me.txtColH1.HighlightText = True
        Me.txtColH1.Location = New System.Drawing.Point(792, 37)
        Me.txtColH1.MaxLength = 20
        Me.txtColH1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH1.MustBe = False
        Me.txtColH1.Name = "txtColH1"
        Me.txtColH1.ObjectJpName = ""
        Me.txtColH1.Size = New System.Drawing.Size(120, 19)
        Me.txtColH1.TabIndex = 107
        Me.txtColH1.Tag = "txtColH"
        Me.txtColH1.Text = "0"
        Me.txtColH1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH1.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColH1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH1.ZenkakuOnly = False
        '
        'txtColF1
        '
        Me.txtColF1.AllowLower = False
        Me.txtColF1.AllowNumber = False
        Me.txtColF1.AllowUpper = False
        Me.txtColF1.DecimalPlace = 0
        Me.txtColF1.FormatText = "###,###,##0.##"
        Me.txtColF1.FractionMode = False
        Me.txtColF1.FractionType = 1
        Me.txtColF1.HankakuOnly = False
        Me.txtColF1.HighlightText = True
        Me.txtColF1.Location = New System.Drawing.Point(552, 37)
        Me.txtColF1.MaxLength = 20
        Me.txtColF1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF1.MustBe = False
        Me.txtColF1.Name = "txtColF1"
        Me.txtColF1.ObjectJpName = ""
        Me.txtColF1.Size = New System.Drawing.Size(120, 19)
        Me.txtColF1.TabIndex = 105
        Me.txtColF1.Tag = "txtColF"
        Me.txtColF1.Text = "0"
        Me.txtColF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF1.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColF1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF1.ZenkakuOnly = False
        '
        'txtColE1
        '
        Me.txtColE1.AllowLower = False
        Me.txtColE1.AllowNumber = False
        Me.txtColE1.AllowUpper = False
        Me.txtColE1.DecimalPlace = 0
        Me.txtColE1.FormatText = "###,###,##0.##"
        Me.txtColE1.FractionMode = False
        Me.txtColE1.FractionType = 1
        Me.txtColE1.HankakuOnly = False
        Me.txtColE1.HighlightText = True
        Me.txtColE1.Location = New System.Drawing.Point(432, 37)
        Me.txtColE1.MaxLength = 20
        Me.txtColE1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE1.MustBe = False
        Me.txtColE1.Name = "txtColE1"
        Me.txtColE1.ObjectJpName = ""
        Me.txtColE1.Size = New System.Drawing.Size(120, 19)
        Me.txtColE1.TabIndex = 104
        Me.txtColE1.Tag = "txtColE"
        Me.txtColE1.Text = "0"
        Me.txtColE1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE1.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColE1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE1.ZenkakuOnly = False
        '
        'txtColD1
        '
        Me.txtColD1.AllowLower = False
        Me.txtColD1.AllowNumber = False
        Me.txtColD1.AllowUpper = False
        Me.txtColD1.DecimalPlace = 0
        Me.txtColD1.FormatText = "###,###,###.##"
        Me.txtColD1.FractionMode = False
        Me.txtColD1.FractionType = 1
        Me.txtColD1.HankakuOnly = False
        Me.txtColD1.HighlightText = True
        Me.txtColD1.Location = New System.Drawing.Point(312, 37)
        Me.txtColD1.MaxLength = 20
        Me.txtColD1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD1.MustBe = False
        Me.txtColD1.Name = "txtColD1"
        Me.txtColD1.ObjectJpName = ""
        Me.txtColD1.Size = New System.Drawing.Size(120, 19)
        Me.txtColD1.TabIndex = 103
        Me.txtColD1.Tag = "txtColD"
        Me.txtColD1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColD1.TextMode = GrapeCity.Win.Editors.TextMode.Number
        Me.txtColD1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD1.ZenkakuOnly = False
        '
        'txtColC1
        '
        Me.txtColC1.AllowLower = False
        Me.txtColC1.AllowNumber = False
        Me.txtColC1.AllowUpper = False
        Me.txtColC1.DecimalPlace = 0
        Me.txtColC1.FormatText = "###,###,###.##"
        Me.txtColC1.FractionMode = False
        Me.txtColC1.FractionType = 1
        Me.txtColC1.HankakuOnly = False
        Me.txtColC1.HighlightText = True
        Me.txtColC1.Location = New System.Drawing.Point(140, 37)
        Me.txtColC1.MaxLength = 20
        Me.txtColC1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC1.MustBe = False
        Me.txtColC1.Name = "txtColC1"
        Me.txtColC1.ObjectJpName = ""
        Me.txtColC1.Size = New System.Drawing.Size(172, 19)
        Me.txtColC1.TabIndex = 102
        Me.txtColC1.Tag = "txtColC"
        Me.txtColC1.TextMode = GrapeCity.Win.Editors.TextMode.String
        Me.txtColC1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC1.ZenkakuOnly = False
        '
        'lblColH
        '
        Me.lblColH.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColH.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColH.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColH.Location = New System.Drawing.Point(792, 16)
        Me.lblColH.Name = "lblColH"
        Me.lblColH.Size = New System.Drawing.Size(120, 21)
        Me.lblColH.TabIndex = 366
        Me.lblColH.Text = "請求金額計"
        Me.lblColH.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColF
        '
        Me.lblColF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColF.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColF.Location = New System.Drawing.Point(552, 16)
        Me.lblColF.Name = "lblColF"
        Me.lblColF.Size = New System.Drawing.Size(120, 21)
        Me.lblColF.TabIndex = 365
        Me.lblColF.Text = "返品金額計"
        Me.lblColF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColI
        '
        Me.lblColI.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColI.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColI.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColI.Location = New System.Drawing.Point(912, 16)
        Me.lblColI.Name = "lblColI"
        Me.lblColI.Size = New System.Drawing.Size(56, 21)
        Me.lblColI.TabIndex = 257
        Me.lblColI.Text = "印刷"
        Me.lblColI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColE
        '
        Me.lblColE.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColE.Location = New System.Drawing.Point(432, 16)
        Me.lblColE.Name = "lblColE"
        Me.lblColE.Size = New System.Drawing.Size(120, 21)
        Me.lblColE.TabIndex = 256
        Me.lblColE.Text = "受領金額計"
        Me.lblColE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColD
        '
        Me.lblColD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColD.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColD.Location = New System.Drawing.Point(312, 16)
        Me.lblColD.Name = "lblColD"
        Me.lblColD.Size = New System.Drawing.Size(120, 21)
        Me.lblColD.TabIndex = 255
        Me.lblColD.Text = "取引件数（伝票件数）"
        Me.lblColD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColC
        '
        Me.lblColC.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColC.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColC.Location = New System.Drawing.Point(140, 16)
        Me.lblColC.Name = "lblColC"
        Me.lblColC.Size = New System.Drawing.Size(172, 21)
        Me.lblColC.TabIndex = 254
        Me.lblColC.Text = "計上部署名称"
        Me.lblColC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColB
        '
        Me.lblColB.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColB.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColB.Location = New System.Drawing.Point(48, 16)
        Me.lblColB.Name = "lblColB"
        Me.lblColB.Size = New System.Drawing.Size(92, 21)
        Me.lblColB.TabIndex = 253
        Me.lblColB.Text = "計上部署コード"
        Me.lblColB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColA
        '
        Me.lblColA.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColA.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColA.Location = New System.Drawing.Point(8, 16)
        Me.lblColA.Name = "lblColA"
        Me.lblColA.Size = New System.Drawing.Size(40, 21)
        Me.lblColA.TabIndex = 252
        Me.lblColA.Text = CDISPTXT
        Me.lblColA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtColB1
        '
        Me.txtColB1.AllowLower = False
        Me.txtColB1.AllowNumber = False
        Me.txtColB1.AllowUpper = False
        Me.txtColB1.DecimalPlace = 0
        Me.txtColB1.FormatText = "###,###,###.##"
        Me.txtColB1.FractionMode = False
        Me.txtColB1.FractionType = 1
        Me.txtColB1.HankakuOnly = False
        Me.txtColB1.HighlightText = True
        Me.txtColB1.Location = New System.Drawing.Point(48, 37)
        Me.txtColB1.MaxLength = 20
        Me.txtColB1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB1.MustBe = False
        Me.txtColB1.Name = "txtColB1"
        Me.txtColB1.ObjectJpName = ""
        Me.txtColB1.Size = New System.Drawing.Size(93, 19)
        Me.txtColB1.TabIndex = 101
        Me.txtColB1.Tag = "txtColB"
        Me.txtColB1.TextMode = GrapeCity.Win.Editors.TextMode.String
        Me.txtColB1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB1.ZenkakuOnly = False
        '
        'txtColB15
        '
        Me.txtColB15.AllowLower = False
        Me.txtColB15.AllowNumber = False
        Me.txtColB15.AllowUpper = False
        Me.txtColB15.DecimalPlace = 0
        Me.txtColB15.FormatText = "###,###,###.##"
        Me.txtColB15.FractionMode = False
        Me.txtColB15.FractionType = 1
        Me.txtColB15.HankakuOnly = False
        Me.txtColB15.HighlightText = True
        Me.txtColB15.Location = New System.Drawing.Point(48, 302)
        Me.txtColB15.MaxLength = 20
        Me.txtColB15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB15.MustBe = False
        Me.txtColB15.Name = "txtColB15"
        Me.txtColB15.ObjectJpName = ""
        Me.txtColB15.Size = New System.Drawing.Size(93, 19)
        Me.txtColB15.TabIndex = 1501
        Me.txtColB15.Tag = "txtColB"
        Me.txtColB15.TextMode = GrapeCity.Win.Editors.TextMode.String
        Me.txtColB15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB15.ZenkakuOnly = False
        '
        'txtColB14
        '
        Me.txtColB14.AllowLower = False
        Me.txtColB14.AllowNumber = False
        Me.txtColB14.AllowUpper = False
        Me.txtColB14.DecimalPlace = 0
        Me.txtColB14.FormatText = "###,###,###.##"
        Me.txtColB14.FractionMode = False
        Me.txtColB14.FractionType = 1
        Me.txtColB14.HankakuOnly = False
        Me.txtColB14.HighlightText = True
        Me.txtColB14.Location = New System.Drawing.Point(48, 284)
        Me.txtColB14.MaxLength = 20
        Me.txtColB14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB14.MustBe = False
        Me.txtColB14.Name = "txtColB14"
        Me.txtColB14.ObjectJpName = ""
        Me.txtColB14.Size = New System.Drawing.Size(93, 19)
        Me.txtColB14.TabIndex = 1401
        Me.txtColB14.Tag = "txtColB"
        Me.txtColB14.TextMode = GrapeCity.Win.Editors.TextMode.String
        Me.txtColB14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB14.ZenkakuOnly = False
        '
        'txtColB13
        '
        Me.txtColB13.AllowLower = False
        Me.txtColB13.AllowNumber = False
        Me.txtColB13.AllowUpper = False
        Me.txtColB13.DecimalPlace = 0
        Me.txtColB13.FormatText = "###,###,###.##"
        Me.txtColB13.FractionMode = False
        Me.txtColB13.FractionType = 1
        Me.txtColB13.HankakuOnly = False
        Me.txtColB13.HighlightText = True
        Me.txtColB13.Location = New System.Drawing.Point(48, 265)
        Me.txtColB13.MaxLength = 20
        Me.txtColB13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB13.MustBe = False
        Me.txtColB13.Name = "txtColB13"
        Me.txtColB13.ObjectJpName = ""
        Me.txtColB13.Size = New System.Drawing.Size(93, 19)
        Me.txtColB13.TabIndex = 1301
        Me.txtColB13.Tag = "txtColB"
        Me.txtColB13.TextMode = GrapeCity.Win.Editors.TextMode.String
        Me.txtColB13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB13.ZenkakuOnly = False
        '
        'txtColB12
        '
        Me.txtColB12.AllowLower = False
        Me.txtColB12.AllowNumber = False
        Me.txtColB12.AllowUpper = False
        Me.txtColB12.DecimalPlace = 0
        Me.txtColB12.FormatText = "###,###,###.##"
        Me.txtColB12.FractionMode = False
        Me.txtColB12.FractionType = 1
        Me.txtColB12.HankakuOnly = False
        Me.txtColB12.HighlightText = True
        Me.txtColB12.Location = New System.Drawing.Point(48, 246)
        Me.txtColB12.MaxLength = 20
        Me.txtColB12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB12.MustBe = False
        Me.txtColB12.Name = "txtColB12"
        Me.txtColB12.ObjectJpName = ""
        Me.txtColB12.Size = New System.Drawing.Size(93, 19)
        Me.txtColB12.TabIndex = 1201
        Me.txtColB12.Tag = "txtColB"
        Me.txtColB12.TextMode = GrapeCity.Win.Editors.TextMode.String
        Me.txtColB12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB12.ZenkakuOnly = False
        '
        'txtColB11
        '
        Me.txtColB11.AllowLower = False
        Me.txtColB11.AllowNumber = False
        Me.txtColB11.AllowUpper = False
        Me.txtColB11.DecimalPlace = 0
        Me.txtColB11.FormatText = "###,###,###.##"
        Me.txtColB11.FractionMode = False
        Me.txtColB11.FractionType = 1
        Me.txtColB11.HankakuOnly = False
        Me.txtColB11.HighlightText = True
        Me.txtColB11.Location = New System.Drawing.Point(48, 227)
        Me.txtColB11.MaxLength = 20
        Me.txtColB11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB11.MustBe = False
        Me.txtColB11.Name = "txtColB11"
        Me.txtColB11.ObjectJpName = ""
        Me.txtColB11.Size = New System.Drawing.Size(93, 19)
        Me.txtColB11.TabIndex = 1101
        Me.txtColB11.Tag = "txtColB"
        Me.txtColB11.TextMode = GrapeCity.Win.Editors.TextMode.String
        Me.txtColB11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB11.ZenkakuOnly = False
        '
        'txtColB10
        '
        Me.txtColB10.AllowLower = False
        Me.txtColB10.AllowNumber = False
        Me.txtColB10.AllowUpper = False
        Me.txtColB10.DecimalPlace = 0
        Me.txtColB10.FormatText = "###,###,###.##"
        Me.txtColB10.FractionMode = False
        Me.txtColB10.FractionType = 1
        Me.txtColB10.HankakuOnly = False
        Me.txtColB10.HighlightText = True
        Me.txtColB10.Location = New System.Drawing.Point(48, 208)
        Me.txtColB10.MaxLength = 20
        Me.txtColB10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB10.MustBe = False
        Me.txtColB10.Name = "txtColB10"
        Me.txtColB10.ObjectJpName = ""
        Me.txtColB10.Size = New System.Drawing.Size(93, 19)
        Me.txtColB10.TabIndex = 1001
        Me.txtColB10.Tag = "txtColB"
        Me.txtColB10.TextMode = GrapeCity.Win.Editors.TextMode.String
        Me.txtColB10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB10.ZenkakuOnly = False
        '
        'txtColB9
        '
        Me.txtColB9.AllowLower = False
        Me.txtColB9.AllowNumber = False
        Me.txtColB9.AllowUpper = False
        Me.txtColB9.DecimalPlace = 0
        Me.txtColB9.FormatText = "###,###,###.##"
    End Sub

End Class
