Partial Public Class FrmBaseDetailsIP
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart6()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBaseDetailsIP))
        Me.txtColH9.Size = New System.Drawing.Size(80, 19)
        Me.txtColH9.TabIndex = 907
        Me.txtColH9.Tag = "txtColH"
        Me.txtColH9.Text = "0"
        Me.txtColH9.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColH9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH9.ZenkakuOnly = False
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
        Me.txtColH8.Location = New System.Drawing.Point(520, 170)
        Me.txtColH8.MaxLength = 20
        Me.txtColH8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH8.MustBe = False
        Me.txtColH8.Name = "txtColH8"
        Me.txtColH8.ObjectJpName = ""
        Me.txtColH8.Size = New System.Drawing.Size(80, 19)
        Me.txtColH8.TabIndex = 807
        Me.txtColH8.Tag = "txtColH"
        Me.txtColH8.Text = "0"
        Me.txtColH8.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColH8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH8.ZenkakuOnly = False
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
        Me.txtColH7.Location = New System.Drawing.Point(520, 151)
        Me.txtColH7.MaxLength = 20
        Me.txtColH7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH7.MustBe = False
        Me.txtColH7.Name = "txtColH7"
        Me.txtColH7.ObjectJpName = ""
        Me.txtColH7.Size = New System.Drawing.Size(80, 19)
        Me.txtColH7.TabIndex = 707
        Me.txtColH7.Tag = "txtColH"
        Me.txtColH7.Text = "0"
        Me.txtColH7.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColH7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH7.ZenkakuOnly = False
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
        Me.txtColH6.Location = New System.Drawing.Point(520, 132)
        Me.txtColH6.MaxLength = 20
        Me.txtColH6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH6.MustBe = False
        Me.txtColH6.Name = "txtColH6"
        Me.txtColH6.ObjectJpName = ""
        Me.txtColH6.Size = New System.Drawing.Size(80, 19)
        Me.txtColH6.TabIndex = 607
        Me.txtColH6.Tag = "txtColH"
        Me.txtColH6.Text = "0"
        Me.txtColH6.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColH6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH6.ZenkakuOnly = False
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
        Me.txtColH5.Location = New System.Drawing.Point(520, 113)
        Me.txtColH5.MaxLength = 20
        Me.txtColH5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH5.MustBe = False
        Me.txtColH5.Name = "txtColH5"
        Me.txtColH5.ObjectJpName = ""
        Me.txtColH5.Size = New System.Drawing.Size(80, 19)
        Me.txtColH5.TabIndex = 507
        Me.txtColH5.Tag = "txtColH"
        Me.txtColH5.Text = "0"
        Me.txtColH5.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColH5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH5.ZenkakuOnly = False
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
        Me.txtColH4.Location = New System.Drawing.Point(520, 94)
        Me.txtColH4.MaxLength = 20
        Me.txtColH4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH4.MustBe = False
        Me.txtColH4.Name = "txtColH4"
        Me.txtColH4.ObjectJpName = ""
        Me.txtColH4.Size = New System.Drawing.Size(80, 19)
        Me.txtColH4.TabIndex = 407
        Me.txtColH4.Tag = "txtColH"
        Me.txtColH4.Text = "0"
        Me.txtColH4.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColH4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH4.ZenkakuOnly = False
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
        Me.txtColH3.Location = New System.Drawing.Point(520, 75)
        Me.txtColH3.MaxLength = 20
        Me.txtColH3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH3.MustBe = False
        Me.txtColH3.Name = "txtColH3"
        Me.txtColH3.ObjectJpName = ""
        Me.txtColH3.Size = New System.Drawing.Size(80, 19)
        Me.txtColH3.TabIndex = 307
        Me.txtColH3.Tag = "txtColH"
        Me.txtColH3.Text = "0"
        Me.txtColH3.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColH3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH3.ZenkakuOnly = False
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
        Me.txtColH2.Location = New System.Drawing.Point(520, 56)
        Me.txtColH2.MaxLength = 20
        Me.txtColH2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH2.MustBe = False
        Me.txtColH2.Name = "txtColH2"
        Me.txtColH2.ObjectJpName = ""
        Me.txtColH2.Size = New System.Drawing.Size(80, 19)
        Me.txtColH2.TabIndex = 207
        Me.txtColH2.Tag = "txtColH"
        Me.txtColH2.Text = "0"
        Me.txtColH2.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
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
        Me.txtColH1.Location = New System.Drawing.Point(520, 37)
        Me.txtColH1.MaxLength = 20
        Me.txtColH1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH1.MustBe = False
        Me.txtColH1.Name = "txtColH1"
        Me.txtColH1.ObjectJpName = ""
        Me.txtColH1.Size = New System.Drawing.Size(80, 19)
        Me.txtColH1.TabIndex = 107
        Me.txtColH1.Tag = "txtColH"
        Me.txtColH1.Text = "0"
        Me.txtColH1.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColH1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH1.ZenkakuOnly = False
        '
        'txtColJ15
        '
        Me.txtColJ15.AllowLower = False
        Me.txtColJ15.AllowNumber = False
        Me.txtColJ15.AllowUpper = False
        Me.txtColJ15.DecimalPlace = 0
        Me.txtColJ15.FormatText = "###,###,##0.##"
        Me.txtColJ15.FractionMode = False
        Me.txtColJ15.FractionType = 1
        Me.txtColJ15.HankakuOnly = False
        Me.txtColJ15.HighlightText = True
        Me.txtColJ15.Location = New System.Drawing.Point(680, 302)
        Me.txtColJ15.MaxLength = 20
        Me.txtColJ15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ15.MustBe = False
        Me.txtColJ15.Name = "txtColJ15"
        Me.txtColJ15.ObjectJpName = ""
        Me.txtColJ15.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ15.TabIndex = 1509
        Me.txtColJ15.Tag = "txtColJ"
        Me.txtColJ15.Text = "0"
        Me.txtColJ15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ15.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColJ15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ15.ZenkakuOnly = False
        '
        'txtColJ14
        '
        Me.txtColJ14.AllowLower = False
        Me.txtColJ14.AllowNumber = False
        Me.txtColJ14.AllowUpper = False
        Me.txtColJ14.DecimalPlace = 0
        Me.txtColJ14.FormatText = "###,###,##0.##"
        Me.txtColJ14.FractionMode = False
        Me.txtColJ14.FractionType = 1
        Me.txtColJ14.HankakuOnly = False
        Me.txtColJ14.HighlightText = True
        Me.txtColJ14.Location = New System.Drawing.Point(680, 284)
        Me.txtColJ14.MaxLength = 20
        Me.txtColJ14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ14.MustBe = False
        Me.txtColJ14.Name = "txtColJ14"
        Me.txtColJ14.ObjectJpName = ""
        Me.txtColJ14.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ14.TabIndex = 1409
        Me.txtColJ14.Tag = "txtColJ"
        Me.txtColJ14.Text = "0"
        Me.txtColJ14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ14.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColJ14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ14.ZenkakuOnly = False
        '
        'txtColJ13
        '
        Me.txtColJ13.AllowLower = False
        Me.txtColJ13.AllowNumber = False
        Me.txtColJ13.AllowUpper = False
        Me.txtColJ13.DecimalPlace = 0
        Me.txtColJ13.FormatText = "###,###,##0.##"
        Me.txtColJ13.FractionMode = False
        Me.txtColJ13.FractionType = 1
        Me.txtColJ13.HankakuOnly = False
        Me.txtColJ13.HighlightText = True
        Me.txtColJ13.Location = New System.Drawing.Point(680, 265)
        Me.txtColJ13.MaxLength = 20
        Me.txtColJ13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ13.MustBe = False
        Me.txtColJ13.Name = "txtColJ13"
        Me.txtColJ13.ObjectJpName = ""
        Me.txtColJ13.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ13.TabIndex = 1309
        Me.txtColJ13.Tag = "txtColJ"
        Me.txtColJ13.Text = "0"
        Me.txtColJ13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ13.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColJ13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ13.ZenkakuOnly = False
        '
        'txtColJ12
        '
        Me.txtColJ12.AllowLower = False
        Me.txtColJ12.AllowNumber = False
        Me.txtColJ12.AllowUpper = False
        Me.txtColJ12.DecimalPlace = 0
        Me.txtColJ12.FormatText = "###,###,##0.##"
        Me.txtColJ12.FractionMode = False
        Me.txtColJ12.FractionType = 1
        Me.txtColJ12.HankakuOnly = False
        Me.txtColJ12.HighlightText = True
        Me.txtColJ12.Location = New System.Drawing.Point(680, 246)
        Me.txtColJ12.MaxLength = 20
        Me.txtColJ12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ12.MustBe = False
        Me.txtColJ12.Name = "txtColJ12"
        Me.txtColJ12.ObjectJpName = ""
        Me.txtColJ12.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ12.TabIndex = 1209
        Me.txtColJ12.Tag = "txtColJ"
        Me.txtColJ12.Text = "0"
        Me.txtColJ12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ12.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColJ12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ12.ZenkakuOnly = False
        '
        'txtColJ11
        '
        Me.txtColJ11.AllowLower = False
        Me.txtColJ11.AllowNumber = False
        Me.txtColJ11.AllowUpper = False
        Me.txtColJ11.DecimalPlace = 0
        Me.txtColJ11.FormatText = "###,###,##0.##"
        Me.txtColJ11.FractionMode = False
        Me.txtColJ11.FractionType = 1
        Me.txtColJ11.HankakuOnly = False
        Me.txtColJ11.HighlightText = True
        Me.txtColJ11.Location = New System.Drawing.Point(680, 227)
        Me.txtColJ11.MaxLength = 20
        Me.txtColJ11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ11.MustBe = False
        Me.txtColJ11.Name = "txtColJ11"
        Me.txtColJ11.ObjectJpName = ""
        Me.txtColJ11.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ11.TabIndex = 1109
        Me.txtColJ11.Tag = "txtColJ"
        Me.txtColJ11.Text = "0"
        Me.txtColJ11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ11.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColJ11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ11.ZenkakuOnly = False
        '
        'txtColJ10
        '
        Me.txtColJ10.AllowLower = False
        Me.txtColJ10.AllowNumber = False
        Me.txtColJ10.AllowUpper = False
        Me.txtColJ10.DecimalPlace = 0
        Me.txtColJ10.FormatText = "###,###,##0.##"
        Me.txtColJ10.FractionMode = False
        Me.txtColJ10.FractionType = 1
        Me.txtColJ10.HankakuOnly = False
        Me.txtColJ10.HighlightText = True
        Me.txtColJ10.Location = New System.Drawing.Point(680, 208)
        Me.txtColJ10.MaxLength = 20
        Me.txtColJ10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ10.MustBe = False
        Me.txtColJ10.Name = "txtColJ10"
        Me.txtColJ10.ObjectJpName = ""
        Me.txtColJ10.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ10.TabIndex = 1009
        Me.txtColJ10.Tag = "txtColJ"
        Me.txtColJ10.Text = "0"
        Me.txtColJ10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ10.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColJ10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ10.ZenkakuOnly = False
        '
        'txtColJ9
        '
        Me.txtColJ9.AllowLower = False
        Me.txtColJ9.AllowNumber = False
        Me.txtColJ9.AllowUpper = False
        Me.txtColJ9.DecimalPlace = 0
        Me.txtColJ9.FormatText = "###,###,##0.##"
        Me.txtColJ9.FractionMode = False
        Me.txtColJ9.FractionType = 1
        Me.txtColJ9.HankakuOnly = False
        Me.txtColJ9.HighlightText = True
        Me.txtColJ9.Location = New System.Drawing.Point(680, 189)
        Me.txtColJ9.MaxLength = 20
        Me.txtColJ9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ9.MustBe = False
        Me.txtColJ9.Name = "txtColJ9"
        Me.txtColJ9.ObjectJpName = ""
        Me.txtColJ9.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ9.TabIndex = 909
        Me.txtColJ9.Tag = "txtColJ"
        Me.txtColJ9.Text = "0"
        Me.txtColJ9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ9.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColJ9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ9.ZenkakuOnly = False
        '
        'txtColJ8
        '
        Me.txtColJ8.AllowLower = False
        Me.txtColJ8.AllowNumber = False
        Me.txtColJ8.AllowUpper = False
        Me.txtColJ8.DecimalPlace = 0
        Me.txtColJ8.FormatText = "###,###,##0.##"
        Me.txtColJ8.FractionMode = False
        Me.txtColJ8.FractionType = 1
        Me.txtColJ8.HankakuOnly = False
        Me.txtColJ8.HighlightText = True
        Me.txtColJ8.Location = New System.Drawing.Point(680, 170)
        Me.txtColJ8.MaxLength = 20
        Me.txtColJ8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ8.MustBe = False
        Me.txtColJ8.Name = "txtColJ8"
        Me.txtColJ8.ObjectJpName = ""
        Me.txtColJ8.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ8.TabIndex = 809
        Me.txtColJ8.Tag = "txtColJ"
        Me.txtColJ8.Text = "0"
        Me.txtColJ8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ8.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColJ8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ8.ZenkakuOnly = False
        '
        'txtColJ7
        '
        Me.txtColJ7.AllowLower = False
        Me.txtColJ7.AllowNumber = False
        Me.txtColJ7.AllowUpper = False
        Me.txtColJ7.DecimalPlace = 0
        Me.txtColJ7.FormatText = "###,###,##0.##"
        Me.txtColJ7.FractionMode = False
        Me.txtColJ7.FractionType = 1
        Me.txtColJ7.HankakuOnly = False
        Me.txtColJ7.HighlightText = True
        Me.txtColJ7.Location = New System.Drawing.Point(680, 151)
        Me.txtColJ7.MaxLength = 20
        Me.txtColJ7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ7.MustBe = False
        Me.txtColJ7.Name = "txtColJ7"
        Me.txtColJ7.ObjectJpName = ""
        Me.txtColJ7.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ7.TabIndex = 709
        Me.txtColJ7.Tag = "txtColJ"
        Me.txtColJ7.Text = "0"
        Me.txtColJ7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ7.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColJ7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ7.ZenkakuOnly = False
        '
        'txtColJ6
        '
        Me.txtColJ6.AllowLower = False
        Me.txtColJ6.AllowNumber = False
        Me.txtColJ6.AllowUpper = False
        Me.txtColJ6.DecimalPlace = 0
        Me.txtColJ6.FormatText = "###,###,##0.##"
        Me.txtColJ6.FractionMode = False
        Me.txtColJ6.FractionType = 1
        Me.txtColJ6.HankakuOnly = False
        Me.txtColJ6.HighlightText = True
        Me.txtColJ6.Location = New System.Drawing.Point(680, 132)
        Me.txtColJ6.MaxLength = 20
        Me.txtColJ6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ6.MustBe = False
        Me.txtColJ6.Name = "txtColJ6"
        Me.txtColJ6.ObjectJpName = ""
        Me.txtColJ6.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ6.TabIndex = 609
        Me.txtColJ6.Tag = "txtColJ"
        Me.txtColJ6.Text = "0"
        Me.txtColJ6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ6.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColJ6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ6.ZenkakuOnly = False
        '
        'txtColJ5
        '
        Me.txtColJ5.AllowLower = False
        Me.txtColJ5.AllowNumber = False
        Me.txtColJ5.AllowUpper = False
        Me.txtColJ5.DecimalPlace = 0
        Me.txtColJ5.FormatText = "###,###,##0.##"
        Me.txtColJ5.FractionMode = False
        Me.txtColJ5.FractionType = 1
        Me.txtColJ5.HankakuOnly = False
        Me.txtColJ5.HighlightText = True
        Me.txtColJ5.Location = New System.Drawing.Point(680, 113)
        Me.txtColJ5.MaxLength = 20
        Me.txtColJ5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ5.MustBe = False
        Me.txtColJ5.Name = "txtColJ5"
        Me.txtColJ5.ObjectJpName = ""
        Me.txtColJ5.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ5.TabIndex = 509
        Me.txtColJ5.Tag = "txtColJ"
        Me.txtColJ5.Text = "0"
        Me.txtColJ5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ5.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColJ5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ5.ZenkakuOnly = False
        '
        'txtColJ4
        '
        Me.txtColJ4.AllowLower = False
        Me.txtColJ4.AllowNumber = False
        Me.txtColJ4.AllowUpper = False
        Me.txtColJ4.DecimalPlace = 0
        Me.txtColJ4.FormatText = "###,###,##0.##"
        Me.txtColJ4.FractionMode = False
        Me.txtColJ4.FractionType = 1
        Me.txtColJ4.HankakuOnly = False
        Me.txtColJ4.HighlightText = True
        Me.txtColJ4.Location = New System.Drawing.Point(680, 94)
        Me.txtColJ4.MaxLength = 20
        Me.txtColJ4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ4.MustBe = False
        Me.txtColJ4.Name = "txtColJ4"
        Me.txtColJ4.ObjectJpName = ""
        Me.txtColJ4.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ4.TabIndex = 409
        Me.txtColJ4.Tag = "txtColJ"
        Me.txtColJ4.Text = "0"
        Me.txtColJ4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ4.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColJ4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ4.ZenkakuOnly = False
        '
        'txtColJ3
        '
        Me.txtColJ3.AllowLower = False
        Me.txtColJ3.AllowNumber = False
        Me.txtColJ3.AllowUpper = False
        Me.txtColJ3.DecimalPlace = 0
        Me.txtColJ3.FormatText = "###,###,##0.##"
        Me.txtColJ3.FractionMode = False
        Me.txtColJ3.FractionType = 1
        Me.txtColJ3.HankakuOnly = False
        Me.txtColJ3.HighlightText = True
        Me.txtColJ3.Location = New System.Drawing.Point(680, 75)
        Me.txtColJ3.MaxLength = 20
        Me.txtColJ3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ3.MustBe = False
        Me.txtColJ3.Name = "txtColJ3"
        Me.txtColJ3.ObjectJpName = ""
        Me.txtColJ3.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ3.TabIndex = 309
        Me.txtColJ3.Tag = "txtColJ"
        Me.txtColJ3.Text = "0"
        Me.txtColJ3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ3.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColJ3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ3.ZenkakuOnly = False
        '
        'txtColJ2
        '
        Me.txtColJ2.AllowLower = False
        Me.txtColJ2.AllowNumber = False
        Me.txtColJ2.AllowUpper = False
        Me.txtColJ2.DecimalPlace = 0
        Me.txtColJ2.FormatText = "###,###,##0.##"
        Me.txtColJ2.FractionMode = False
        Me.txtColJ2.FractionType = 1
        Me.txtColJ2.HankakuOnly = False
        Me.txtColJ2.HighlightText = True
        Me.txtColJ2.Location = New System.Drawing.Point(680, 56)
        Me.txtColJ2.MaxLength = 20
        Me.txtColJ2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ2.MustBe = False
        Me.txtColJ2.Name = "txtColJ2"
        Me.txtColJ2.ObjectJpName = ""
        Me.txtColJ2.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ2.TabIndex = 209
        Me.txtColJ2.Tag = "txtColJ"
        Me.txtColJ2.Text = "0"
        Me.txtColJ2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ2.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColJ2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ2.ZenkakuOnly = False
        '
        'txtColJ1
        '
        Me.txtColJ1.AllowLower = False
        Me.txtColJ1.AllowNumber = False
        Me.txtColJ1.AllowUpper = False
        Me.txtColJ1.DecimalPlace = 0
        Me.txtColJ1.FormatText = "###,###,##0.##"
        Me.txtColJ1.FractionMode = False
        Me.txtColJ1.FractionType = 1
        Me.txtColJ1.HankakuOnly = False
        Me.txtColJ1.HighlightText = True
        Me.txtColJ1.Location = New System.Drawing.Point(680, 37)
        Me.txtColJ1.MaxLength = 20
        Me.txtColJ1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ1.MustBe = False
        Me.txtColJ1.Name = "txtColJ1"
        Me.txtColJ1.ObjectJpName = ""
        Me.txtColJ1.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ1.TabIndex = 109
        Me.txtColJ1.Tag = "txtColJ"
        Me.txtColJ1.Text = "0"
        Me.txtColJ1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ1.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColJ1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ1.ZenkakuOnly = False
        '
        'txtColI15
        '
        Me.txtColI15.AllowLower = False
        Me.txtColI15.AllowNumber = False
        Me.txtColI15.AllowUpper = False
        Me.txtColI15.DecimalPlace = 0
        Me.txtColI15.FormatText = "###,###,##0.##"
        Me.txtColI15.FractionMode = False
        Me.txtColI15.FractionType = 1
        Me.txtColI15.HankakuOnly = False
        Me.txtColI15.HighlightText = True
        Me.txtColI15.Location = New System.Drawing.Point(600, 302)
        Me.txtColI15.MaxLength = 20
        Me.txtColI15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI15.MustBe = False
        Me.txtColI15.Name = "txtColI15"
        Me.txtColI15.ObjectJpName = ""
        Me.txtColI15.Size = New System.Drawing.Size(80, 19)
        Me.txtColI15.TabIndex = 1508
        Me.txtColI15.Tag = "txtColI"
        Me.txtColI15.Text = "0"
        Me.txtColI15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI15.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColI15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI15.ZenkakuOnly = False
        '
        'txtColI14
        '
        Me.txtColI14.AllowLower = False
        Me.txtColI14.AllowNumber = False
        Me.txtColI14.AllowUpper = False
        Me.txtColI14.DecimalPlace = 0
        Me.txtColI14.FormatText = "###,###,##0.##"
        Me.txtColI14.FractionMode = False
        Me.txtColI14.FractionType = 1
        Me.txtColI14.HankakuOnly = False
        Me.txtColI14.HighlightText = True
        Me.txtColI14.Location = New System.Drawing.Point(600, 284)
        Me.txtColI14.MaxLength = 20
        Me.txtColI14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI14.MustBe = False
        Me.txtColI14.Name = "txtColI14"
        Me.txtColI14.ObjectJpName = ""
        Me.txtColI14.Size = New System.Drawing.Size(80, 19)
        Me.txtColI14.TabIndex = 1408
        Me.txtColI14.Tag = "txtColI"
        Me.txtColI14.Text = "0"
        Me.txtColI14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI14.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColI14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI14.ZenkakuOnly = False
        '
        'txtColI13
        '
        Me.txtColI13.AllowLower = False
        Me.txtColI13.AllowNumber = False
        Me.txtColI13.AllowUpper = False
        Me.txtColI13.DecimalPlace = 0
        Me.txtColI13.FormatText = "###,###,##0.##"
        Me.txtColI13.FractionMode = False
        Me.txtColI13.FractionType = 1
        Me.txtColI13.HankakuOnly = False
        Me.txtColI13.HighlightText = True
        Me.txtColI13.Location = New System.Drawing.Point(600, 265)
        Me.txtColI13.MaxLength = 20
        Me.txtColI13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI13.MustBe = False
        Me.txtColI13.Name = "txtColI13"
        Me.txtColI13.ObjectJpName = ""
        Me.txtColI13.Size = New System.Drawing.Size(80, 19)
        Me.txtColI13.TabIndex = 1308
        Me.txtColI13.Tag = "txtColI"
        Me.txtColI13.Text = "0"
        Me.txtColI13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI13.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColI13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI13.ZenkakuOnly = False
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
        Me.txtColI12.Location = New System.Drawing.Point(600, 246)
        Me.txtColI12.MaxLength = 20
        Me.txtColI12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI12.MustBe = False
        Me.txtColI12.Name = "txtColI12"
        Me.txtColI12.ObjectJpName = ""
        Me.txtColI12.Size = New System.Drawing.Size(80, 19)
        Me.txtColI12.TabIndex = 1208
        Me.txtColI12.Tag = "txtColI"
        Me.txtColI12.Text = "0"
        Me.txtColI12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI12.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColI12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI12.ZenkakuOnly = False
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
        Me.txtColI11.Location = New System.Drawing.Point(600, 227)
        Me.txtColI11.MaxLength = 20
        Me.txtColI11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI11.MustBe = False
        Me.txtColI11.Name = "txtColI11"
        Me.txtColI11.ObjectJpName = ""
        Me.txtColI11.Size = New System.Drawing.Size(80, 19)
        Me.txtColI11.TabIndex = 1108
        Me.txtColI11.Tag = "txtColI"
        Me.txtColI11.Text = "0"
        Me.txtColI11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI11.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColI11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI11.ZenkakuOnly = False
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
        Me.txtColI10.Location = New System.Drawing.Point(600, 208)
        Me.txtColI10.MaxLength = 20
        Me.txtColI10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI10.MustBe = False
        Me.txtColI10.Name = "txtColI10"
        Me.txtColI10.ObjectJpName = ""
        Me.txtColI10.Size = New System.Drawing.Size(80, 19)
        Me.txtColI10.TabIndex = 1008
        Me.txtColI10.Tag = "txtColI"
        Me.txtColI10.Text = "0"
        Me.txtColI10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI10.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColI10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI10.ZenkakuOnly = False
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
        Me.txtColI9.Location = New System.Drawing.Point(600, 189)
        Me.txtColI9.MaxLength = 20
        Me.txtColI9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI9.MustBe = False
        Me.txtColI9.Name = "txtColI9"
        Me.txtColI9.ObjectJpName = ""
        Me.txtColI9.Size = New System.Drawing.Size(80, 19)
        Me.txtColI9.TabIndex = 908
        Me.txtColI9.Tag = "txtColI"
        Me.txtColI9.Text = "0"
        Me.txtColI9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI9.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColI9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI9.ZenkakuOnly = False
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
        Me.txtColI8.Location = New System.Drawing.Point(600, 170)
        Me.txtColI8.MaxLength = 20
        Me.txtColI8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI8.MustBe = False
        Me.txtColI8.Name = "txtColI8"
        Me.txtColI8.ObjectJpName = ""
        Me.txtColI8.Size = New System.Drawing.Size(80, 19)
        Me.txtColI8.TabIndex = 808
        Me.txtColI8.Tag = "txtColI"
        Me.txtColI8.Text = "0"
        Me.txtColI8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI8.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColI8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI8.ZenkakuOnly = False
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
        Me.txtColI7.Location = New System.Drawing.Point(600, 151)
        Me.txtColI7.MaxLength = 20
        Me.txtColI7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI7.MustBe = False
        Me.txtColI7.Name = "txtColI7"
        Me.txtColI7.ObjectJpName = ""
        Me.txtColI7.Size = New System.Drawing.Size(80, 19)
        Me.txtColI7.TabIndex = 708
        Me.txtColI7.Tag = "txtColI"
        Me.txtColI7.Text = "0"
        Me.txtColI7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI7.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColI7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI7.ZenkakuOnly = False
        '
        'txtColI6
        '
        Me.txtColI6.AllowLower = False
        Me.txtColI6.AllowNumber = False
        Me.txtColI6.AllowUpper = False
        Me.txtColI6.DecimalPlace = 0
        Me.txtColI6.FormatText = "###,###,##0.##"
        Me.txtColI6.FractionMode = False
        Me.txtColI6.FractionType = 1
        Me.txtColI6.HankakuOnly = False
        Me.txtColI6.HighlightText = True
        Me.txtColI6.Location = New System.Drawing.Point(600, 132)
        Me.txtColI6.MaxLength = 20
        Me.txtColI6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI6.MustBe = False
        Me.txtColI6.Name = "txtColI6"
        Me.txtColI6.ObjectJpName = ""
        Me.txtColI6.Size = New System.Drawing.Size(80, 19)
        Me.txtColI6.TabIndex = 608
        Me.txtColI6.Tag = "txtColI"
        Me.txtColI6.Text = "0"
        Me.txtColI6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI6.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColI6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI6.ZenkakuOnly = False
        '
        'txtColI5
        '
        Me.txtColI5.AllowLower = False
        Me.txtColI5.AllowNumber = False
        Me.txtColI5.AllowUpper = False
        Me.txtColI5.DecimalPlace = 0
        Me.txtColI5.FormatText = "###,###,##0.##"
        Me.txtColI5.FractionMode = False
        Me.txtColI5.FractionType = 1
        Me.txtColI5.HankakuOnly = False
        Me.txtColI5.HighlightText = True
        Me.txtColI5.Location = New System.Drawing.Point(600, 113)
        Me.txtColI5.MaxLength = 20
        Me.txtColI5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI5.MustBe = False
        Me.txtColI5.Name = "txtColI5"
        Me.txtColI5.ObjectJpName = ""
        Me.txtColI5.Size = New System.Drawing.Size(80, 19)
        Me.txtColI5.TabIndex = 508
        Me.txtColI5.Tag = "txtColI"
        Me.txtColI5.Text = "0"
        Me.txtColI5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI5.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColI5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI5.ZenkakuOnly = False
        '
        'txtColI4
        '
        Me.txtColI4.AllowLower = False
        Me.txtColI4.AllowNumber = False
        Me.txtColI4.AllowUpper = False
        Me.txtColI4.DecimalPlace = 0
        Me.txtColI4.FormatText = "###,###,##0.##"
        Me.txtColI4.FractionMode = False
        Me.txtColI4.FractionType = 1
        Me.txtColI4.HankakuOnly = False
        Me.txtColI4.HighlightText = True
        Me.txtColI4.Location = New System.Drawing.Point(600, 94)
        Me.txtColI4.MaxLength = 20
        Me.txtColI4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI4.MustBe = False
        Me.txtColI4.Name = "txtColI4"
        Me.txtColI4.ObjectJpName = ""
        Me.txtColI4.Size = New System.Drawing.Size(80, 19)
        Me.txtColI4.TabIndex = 408
        Me.txtColI4.Tag = "txtColI"
        Me.txtColI4.Text = "0"
        Me.txtColI4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI4.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColI4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI4.ZenkakuOnly = False
        '
        'txtColI3
        '
        Me.txtColI3.AllowLower = False
        Me.txtColI3.AllowNumber = False
        Me.txtColI3.AllowUpper = False
        Me.txtColI3.DecimalPlace = 0
        Me.txtColI3.FormatText = "###,###,##0.##"
        Me.txtColI3.FractionMode = False
        Me.txtColI3.FractionType = 1
        Me.txtColI3.HankakuOnly = False
        Me.txtColI3.HighlightText = True
        Me.txtColI3.Location = New System.Drawing.Point(600, 75)
        Me.txtColI3.MaxLength = 20
        Me.txtColI3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI3.MustBe = False
        Me.txtColI3.Name = "txtColI3"
        Me.txtColI3.ObjectJpName = ""
        Me.txtColI3.Size = New System.Drawing.Size(80, 19)
        Me.txtColI3.TabIndex = 308
        Me.txtColI3.Tag = "txtColI"
        Me.txtColI3.Text = "0"
        Me.txtColI3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI3.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColI3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI3.ZenkakuOnly = False
        '
        'txtColI2
        '
        Me.txtColI2.AllowLower = False
        Me.txtColI2.AllowNumber = False
        Me.txtColI2.AllowUpper = False
        Me.txtColI2.DecimalPlace = 0
        Me.txtColI2.FormatText = "###,###,##0.##"
        Me.txtColI2.FractionMode = False
        Me.txtColI2.FractionType = 1
        Me.txtColI2.HankakuOnly = False
        Me.txtColI2.HighlightText = True
        Me.txtColI2.Location = New System.Drawing.Point(600, 56)
        Me.txtColI2.MaxLength = 20
        Me.txtColI2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI2.MustBe = False
        Me.txtColI2.Name = "txtColI2"
        Me.txtColI2.ObjectJpName = ""
        Me.txtColI2.Size = New System.Drawing.Size(80, 19)
        Me.txtColI2.TabIndex = 208
        Me.txtColI2.Tag = "txtColI"
        Me.txtColI2.Text = "0"
        Me.txtColI2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI2.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColI2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI2.ZenkakuOnly = False
        '
        'txtColI1
        '
        Me.txtColI1.AllowLower = False
        Me.txtColI1.AllowNumber = False
        Me.txtColI1.AllowUpper = False
        Me.txtColI1.DecimalPlace = 0
        Me.txtColI1.FormatText = "###,###,##0.##"
        Me.txtColI1.FractionMode = False
        Me.txtColI1.FractionType = 1
        Me.txtColI1.HankakuOnly = False
        Me.txtColI1.HighlightText = True
        Me.txtColI1.Location = New System.Drawing.Point(600, 37)
        Me.txtColI1.MaxLength = 20
        Me.txtColI1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI1.MustBe = False
        Me.txtColI1.Name = "txtColI1"
        Me.txtColI1.ObjectJpName = ""
        Me.txtColI1.Size = New System.Drawing.Size(80, 19)
        Me.txtColI1.TabIndex = 108
        Me.txtColI1.Tag = "txtColI"
        Me.txtColI1.Text = "0"
        Me.txtColI1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI1.TextMode = GrapeCity.Win.Editors.Fields.TextMode.None
        Me.txtColI1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI1.ZenkakuOnly = False
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBar1.Divider = False
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ctlImageList
        Me.ToolBar1.Location = New System.Drawing.Point(952, 1)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(50, 55)
        Me.ToolBar1.TabIndex = 12
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Name = "tbbExit"
        Me.tbbExit.Text = "閉じる"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'ToolBar3
        '
        Me.ToolBar3.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar3.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBar3.Divider = False
        Me.ToolBar3.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar3.DropDownArrows = True
        Me.ToolBar3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolBar3.ImageList = Me.ctlImageList
        Me.ToolBar3.Location = New System.Drawing.Point(280, 1)
        Me.ToolBar3.Name = "ToolBar3"
        Me.ToolBar3.ShowToolTips = True
        Me.ToolBar3.Size = New System.Drawing.Size(112, 36)
        Me.ToolBar3.TabIndex = 13
        '
        'ToolBar4
        '
        Me.ToolBar4.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar4.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBar4.Divider = False
        Me.ToolBar4.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar4.DropDownArrows = True
        Me.ToolBar4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolBar4.ImageList = Me.ctlImageList
        Me.ToolBar4.Location = New System.Drawing.Point(10, 1)
        Me.ToolBar4.Name = "ToolBar4"
        Me.ToolBar4.ShowToolTips = True
        Me.ToolBar4.Size = New System.Drawing.Size(112, 36)
        Me.ToolBar4.TabIndex = 14
        '
        'ToolBar2
        '
        Me.ToolBar2.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar2.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBar2.Divider = False
        Me.ToolBar2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar2.DropDownArrows = True
        Me.ToolBar2.ImageList = Me.ctlImageList
        Me.ToolBar2.Location = New System.Drawing.Point(600, 1)
        Me.ToolBar2.Name = "ToolBar2"
        Me.ToolBar2.ShowToolTips = True
        Me.ToolBar2.Size = New System.Drawing.Size(112, 36)
        Me.ToolBar2.TabIndex = 15
        '
        'oemImageList
        '
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.oemImageList.Images.SetKeyName(0, "")
        '
        'FrmBaseDetailsIP
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(1002, 704)
        Me.Controls.Add(Me.ToolBar2)
        Me.Controls.Add(Me.ToolBar4)
        Me.Controls.Add(Me.ToolBar3)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.ctlPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmBaseDetailsIP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "明細画面"
        Me.ctlPanel.ResumeLayout(False)
        Me.ctlPanel.PerformLayout()
        CType(Me.picBefore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpSellerInfo.ResumeLayout(False)
        Me.grpSellerInfo.PerformLayout()
        Me.grpSearch.ResumeLayout(False)
        Me.grpDetail.ResumeLayout(False)
        Me.grpDetail.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
