Partial Public Class FrmBaseListIP
    Inherits System.Windows.Forms.Form



#Region " Windows フォーム デザイナで生成されたコード "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBaseListIP))
        '
        'txtColB9
        '
        Me.txtColB9.FractionMode = False
        Me.txtColB9.FractionType = 1
        Me.txtColB9.HankakuOnly = False
        Me.txtColB9.HighlightText = True
        Me.txtColB9.Location = New System.Drawing.Point(48, 189)
        Me.txtColB9.MaxLength = 20
        Me.txtColB9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB9.MustBe = False
        Me.txtColB9.Name = "txtColB9"
        Me.txtColB9.ObjectJpName = ""
        Me.txtColB9.Size = New System.Drawing.Size(93, 19)
        Me.txtColB9.TabIndex = 901
        Me.txtColB9.Tag = "txtColB"
        Me.txtColB9.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColB9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB9.ZenkakuOnly = False
        '
        'txtColB8
        '
        Me.txtColB8.AllowLower = False
        Me.txtColB8.AllowNumber = False
        Me.txtColB8.AllowUpper = False
        Me.txtColB8.DecimalPlace = 0
        Me.txtColB8.FormatText = "###,###,###.##"
        Me.txtColB8.FractionMode = False
        Me.txtColB8.FractionType = 1
        Me.txtColB8.HankakuOnly = False
        Me.txtColB8.HighlightText = True
        Me.txtColB8.Location = New System.Drawing.Point(48, 170)
        Me.txtColB8.MaxLength = 20
        Me.txtColB8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB8.MustBe = False
        Me.txtColB8.Name = "txtColB8"
        Me.txtColB8.ObjectJpName = ""
        Me.txtColB8.Size = New System.Drawing.Size(93, 19)
        Me.txtColB8.TabIndex = 801
        Me.txtColB8.Tag = "txtColB"
        Me.txtColB8.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColB8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB8.ZenkakuOnly = False
        '
        'txtColB7
        '
        Me.txtColB7.AllowLower = False
        Me.txtColB7.AllowNumber = False
        Me.txtColB7.AllowUpper = False
        Me.txtColB7.DecimalPlace = 0
        Me.txtColB7.FormatText = "###,###,###.##"
        Me.txtColB7.FractionMode = False
        Me.txtColB7.FractionType = 1
        Me.txtColB7.HankakuOnly = False
        Me.txtColB7.HighlightText = True
        Me.txtColB7.Location = New System.Drawing.Point(48, 151)
        Me.txtColB7.MaxLength = 20
        Me.txtColB7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB7.MustBe = False
        Me.txtColB7.Name = "txtColB7"
        Me.txtColB7.ObjectJpName = ""
        Me.txtColB7.Size = New System.Drawing.Size(93, 19)
        Me.txtColB7.TabIndex = 701
        Me.txtColB7.Tag = "txtColB"
        Me.txtColB7.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColB7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB7.ZenkakuOnly = False
        '
        'txtColB6
        '
        Me.txtColB6.AllowLower = False
        Me.txtColB6.AllowNumber = False
        Me.txtColB6.AllowUpper = False
        Me.txtColB6.DecimalPlace = 0
        Me.txtColB6.FormatText = "###,###,###.##"
        Me.txtColB6.FractionMode = False
        Me.txtColB6.FractionType = 1
        Me.txtColB6.HankakuOnly = False
        Me.txtColB6.HighlightText = True
        Me.txtColB6.Location = New System.Drawing.Point(48, 132)
        Me.txtColB6.MaxLength = 20
        Me.txtColB6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB6.MustBe = False
        Me.txtColB6.Name = "txtColB6"
        Me.txtColB6.ObjectJpName = ""
        Me.txtColB6.Size = New System.Drawing.Size(93, 19)
        Me.txtColB6.TabIndex = 601
        Me.txtColB6.Tag = "txtColB"
        Me.txtColB6.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColB6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB6.ZenkakuOnly = False
        '
        'txtColB5
        '
        Me.txtColB5.AllowLower = False
        Me.txtColB5.AllowNumber = False
        Me.txtColB5.AllowUpper = False
        Me.txtColB5.DecimalPlace = 0
        Me.txtColB5.FormatText = "###,###,###.##"
        Me.txtColB5.FractionMode = False
        Me.txtColB5.FractionType = 1
        Me.txtColB5.HankakuOnly = False
        Me.txtColB5.HighlightText = True
        Me.txtColB5.Location = New System.Drawing.Point(48, 113)
        Me.txtColB5.MaxLength = 20
        Me.txtColB5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB5.MustBe = False
        Me.txtColB5.Name = "txtColB5"
        Me.txtColB5.ObjectJpName = ""
        Me.txtColB5.Size = New System.Drawing.Size(93, 19)
        Me.txtColB5.TabIndex = 501
        Me.txtColB5.Tag = "txtColB"
        Me.txtColB5.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColB5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB5.ZenkakuOnly = False
        '
        'txtColB4
        '
        Me.txtColB4.AllowLower = False
        Me.txtColB4.AllowNumber = False
        Me.txtColB4.AllowUpper = False
        Me.txtColB4.DecimalPlace = 0
        Me.txtColB4.FormatText = "###,###,###.##"
        Me.txtColB4.FractionMode = False
        Me.txtColB4.FractionType = 1
        Me.txtColB4.HankakuOnly = False
        Me.txtColB4.HighlightText = True
        Me.txtColB4.Location = New System.Drawing.Point(48, 94)
        Me.txtColB4.MaxLength = 20
        Me.txtColB4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB4.MustBe = False
        Me.txtColB4.Name = "txtColB4"
        Me.txtColB4.ObjectJpName = ""
        Me.txtColB4.Size = New System.Drawing.Size(93, 19)
        Me.txtColB4.TabIndex = 401
        Me.txtColB4.Tag = "txtColB"
        Me.txtColB4.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColB4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB4.ZenkakuOnly = False
        '
        'txtColB2
        '
        Me.txtColB2.AllowLower = False
        Me.txtColB2.AllowNumber = False
        Me.txtColB2.AllowUpper = False
        Me.txtColB2.DecimalPlace = 0
        Me.txtColB2.FormatText = "###,###,###.##"
        Me.txtColB2.FractionMode = False
        Me.txtColB2.FractionType = 1
        Me.txtColB2.HankakuOnly = False
        Me.txtColB2.HighlightText = True
        Me.txtColB2.Location = New System.Drawing.Point(48, 56)
        Me.txtColB2.MaxLength = 20
        Me.txtColB2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB2.MustBe = False
        Me.txtColB2.Name = "txtColB2"
        Me.txtColB2.ObjectJpName = ""
        Me.txtColB2.Size = New System.Drawing.Size(93, 19)
        Me.txtColB2.TabIndex = 201
        Me.txtColB2.Tag = "txtColB"
        Me.txtColB2.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColB2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB2.ZenkakuOnly = False
        '
        'txtColB3
        '
        Me.txtColB3.AllowLower = False
        Me.txtColB3.AllowNumber = False
        Me.txtColB3.AllowUpper = False
        Me.txtColB3.DecimalPlace = 0
        Me.txtColB3.FormatText = "###,###,###.##"
        Me.txtColB3.FractionMode = False
        Me.txtColB3.FractionType = 1
        Me.txtColB3.HankakuOnly = False
        Me.txtColB3.HighlightText = True
        Me.txtColB3.Location = New System.Drawing.Point(48, 75)
        Me.txtColB3.MaxLength = 20
        Me.txtColB3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB3.MustBe = False
        Me.txtColB3.Name = "txtColB3"
        Me.txtColB3.ObjectJpName = ""
        Me.txtColB3.Size = New System.Drawing.Size(93, 19)
        Me.txtColB3.TabIndex = 301
        Me.txtColB3.Tag = "txtColB"
        Me.txtColB3.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColB3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB3.ZenkakuOnly = False
        '
        'txtColA1
        '
        Me.txtColA1.AllowLower = False
        Me.txtColA1.AllowNumber = False
        Me.txtColA1.AllowUpper = False
        Me.txtColA1.DecimalPlace = 0
        Me.txtColA1.Enabled = False
        Me.txtColA1.FormatText = "###,###,###.##"
        Me.txtColA1.FractionMode = False
        Me.txtColA1.FractionType = 1
        Me.txtColA1.HankakuOnly = False
        Me.txtColA1.HighlightText = True
        Me.txtColA1.Location = New System.Drawing.Point(48, 37)
        Me.txtColA1.MaxLength = 20
        Me.txtColA1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA1.MustBe = False
        Me.txtColA1.Name = "txtColA1"
        Me.txtColA1.ObjectJpName = ""
        Me.txtColA1.Size = New System.Drawing.Size(10, 19)
        Me.txtColA1.TabIndex = 534
        Me.txtColA1.TabStop = False
        Me.txtColA1.Tag = "txtColA"
        Me.txtColA1.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColA1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA1.ZenkakuOnly = False
        '
        'txtColA15
        '
        Me.txtColA15.AllowLower = False
        Me.txtColA15.AllowNumber = False
        Me.txtColA15.AllowUpper = False
        Me.txtColA15.DecimalPlace = 0
        Me.txtColA15.Enabled = False
        Me.txtColA15.FormatText = "###,###,###.##"
        Me.txtColA15.FractionMode = False
        Me.txtColA15.FractionType = 1
        Me.txtColA15.HankakuOnly = False
        Me.txtColA15.HighlightText = True
        Me.txtColA15.Location = New System.Drawing.Point(48, 302)
        Me.txtColA15.MaxLength = 20
        Me.txtColA15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA15.MustBe = False
        Me.txtColA15.Name = "txtColA15"
        Me.txtColA15.ObjectJpName = ""
        Me.txtColA15.Size = New System.Drawing.Size(10, 19)
        Me.txtColA15.TabIndex = 548
        Me.txtColA15.TabStop = False
        Me.txtColA15.Tag = "txtColA"
        Me.txtColA15.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColA15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA15.ZenkakuOnly = False
        '
        'txtColA14
        '
        Me.txtColA14.AllowLower = False
        Me.txtColA14.AllowNumber = False
        Me.txtColA14.AllowUpper = False
        Me.txtColA14.DecimalPlace = 0
        Me.txtColA14.Enabled = False
        Me.txtColA14.FormatText = "###,###,###.##"
        Me.txtColA14.FractionMode = False
        Me.txtColA14.FractionType = 1
        Me.txtColA14.HankakuOnly = False
        Me.txtColA14.HighlightText = True
        Me.txtColA14.Location = New System.Drawing.Point(48, 284)
        Me.txtColA14.MaxLength = 20
        Me.txtColA14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA14.MustBe = False
        Me.txtColA14.Name = "txtColA14"
        Me.txtColA14.ObjectJpName = ""
        Me.txtColA14.Size = New System.Drawing.Size(10, 19)
        Me.txtColA14.TabIndex = 547
        Me.txtColA14.TabStop = False
        Me.txtColA14.Tag = "txtColA"
        Me.txtColA14.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColA14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA14.ZenkakuOnly = False
        '
        'txtColA13
        '
        Me.txtColA13.AllowLower = False
        Me.txtColA13.AllowNumber = False
        Me.txtColA13.AllowUpper = False
        Me.txtColA13.DecimalPlace = 0
        Me.txtColA13.Enabled = False
        Me.txtColA13.FormatText = "###,###,###.##"
        Me.txtColA13.FractionMode = False
        Me.txtColA13.FractionType = 1
        Me.txtColA13.HankakuOnly = False
        Me.txtColA13.HighlightText = True
        Me.txtColA13.Location = New System.Drawing.Point(48, 265)
        Me.txtColA13.MaxLength = 20
        Me.txtColA13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA13.MustBe = False
        Me.txtColA13.Name = "txtColA13"
        Me.txtColA13.ObjectJpName = ""
        Me.txtColA13.Size = New System.Drawing.Size(10, 19)
        Me.txtColA13.TabIndex = 546
        Me.txtColA13.TabStop = False
        Me.txtColA13.Tag = "txtColA"
        Me.txtColA13.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColA13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA13.ZenkakuOnly = False
        '
        'txtColA12
        '
        Me.txtColA12.AllowLower = False
        Me.txtColA12.AllowNumber = False
        Me.txtColA12.AllowUpper = False
        Me.txtColA12.DecimalPlace = 0
        Me.txtColA12.Enabled = False
        Me.txtColA12.FormatText = "###,###,###.##"
        Me.txtColA12.FractionMode = False
        Me.txtColA12.FractionType = 1
        Me.txtColA12.HankakuOnly = False
        Me.txtColA12.HighlightText = True
        Me.txtColA12.Location = New System.Drawing.Point(48, 246)
        Me.txtColA12.MaxLength = 20
        Me.txtColA12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA12.MustBe = False
        Me.txtColA12.Name = "txtColA12"
        Me.txtColA12.ObjectJpName = ""
        Me.txtColA12.Size = New System.Drawing.Size(10, 19)
        Me.txtColA12.TabIndex = 545
        Me.txtColA12.TabStop = False
        Me.txtColA12.Tag = "txtColA"
        Me.txtColA12.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColA12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA12.ZenkakuOnly = False
        '
        'txtColA11
        '
        Me.txtColA11.AllowLower = False
        Me.txtColA11.AllowNumber = False
        Me.txtColA11.AllowUpper = False
        Me.txtColA11.DecimalPlace = 0
        Me.txtColA11.Enabled = False
        Me.txtColA11.FormatText = "###,###,###.##"
        Me.txtColA11.FractionMode = False
        Me.txtColA11.FractionType = 1
        Me.txtColA11.HankakuOnly = False
        Me.txtColA11.HighlightText = True
        Me.txtColA11.Location = New System.Drawing.Point(48, 227)
        Me.txtColA11.MaxLength = 20
        Me.txtColA11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA11.MustBe = False
        Me.txtColA11.Name = "txtColA11"
        Me.txtColA11.ObjectJpName = ""
        Me.txtColA11.Size = New System.Drawing.Size(10, 19)
        Me.txtColA11.TabIndex = 544
        Me.txtColA11.TabStop = False
        Me.txtColA11.Tag = "txtColA"
        Me.txtColA11.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColA11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA11.ZenkakuOnly = False
        '
        'txtColA10
        '
        Me.txtColA10.AllowLower = False
        Me.txtColA10.AllowNumber = False
        Me.txtColA10.AllowUpper = False
        Me.txtColA10.DecimalPlace = 0
        Me.txtColA10.Enabled = False
        Me.txtColA10.FormatText = "###,###,###.##"
        Me.txtColA10.FractionMode = False
        Me.txtColA10.FractionType = 1
        Me.txtColA10.HankakuOnly = False
        Me.txtColA10.HighlightText = True
        Me.txtColA10.Location = New System.Drawing.Point(48, 208)
        Me.txtColA10.MaxLength = 20
        Me.txtColA10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA10.MustBe = False
        Me.txtColA10.Name = "txtColA10"
        Me.txtColA10.ObjectJpName = ""
        Me.txtColA10.Size = New System.Drawing.Size(10, 19)
        Me.txtColA10.TabIndex = 543
        Me.txtColA10.TabStop = False
        Me.txtColA10.Tag = "txtColA"
        Me.txtColA10.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColA10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA10.ZenkakuOnly = False
        '
        'txtColA9
        '
        Me.txtColA9.AllowLower = False
        Me.txtColA9.AllowNumber = False
        Me.txtColA9.AllowUpper = False
        Me.txtColA9.DecimalPlace = 0
        Me.txtColA9.Enabled = False
        Me.txtColA9.FormatText = "###,###,###.##"
        Me.txtColA9.FractionMode = False
        Me.txtColA9.FractionType = 1
        Me.txtColA9.HankakuOnly = False
        Me.txtColA9.HighlightText = True
        Me.txtColA9.Location = New System.Drawing.Point(48, 189)
        Me.txtColA9.MaxLength = 20
        Me.txtColA9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA9.MustBe = False
        Me.txtColA9.Name = "txtColA9"
        Me.txtColA9.ObjectJpName = ""
        Me.txtColA9.Size = New System.Drawing.Size(10, 19)
        Me.txtColA9.TabIndex = 542
        Me.txtColA9.TabStop = False
        Me.txtColA9.Tag = "txtColA"
        Me.txtColA9.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColA9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA9.ZenkakuOnly = False
        '
        'txtColA8
        '
        Me.txtColA8.AllowLower = False
        Me.txtColA8.AllowNumber = False
        Me.txtColA8.AllowUpper = False
        Me.txtColA8.DecimalPlace = 0
        Me.txtColA8.Enabled = False
        Me.txtColA8.FormatText = "###,###,###.##"
        Me.txtColA8.FractionMode = False
        Me.txtColA8.FractionType = 1
        Me.txtColA8.HankakuOnly = False
        Me.txtColA8.HighlightText = True
        Me.txtColA8.Location = New System.Drawing.Point(48, 170)
        Me.txtColA8.MaxLength = 20
        Me.txtColA8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA8.MustBe = False
        Me.txtColA8.Name = "txtColA8"
        Me.txtColA8.ObjectJpName = ""
        Me.txtColA8.Size = New System.Drawing.Size(10, 19)
        Me.txtColA8.TabIndex = 541
        Me.txtColA8.TabStop = False
        Me.txtColA8.Tag = "txtColA"
        Me.txtColA8.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColA8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA8.ZenkakuOnly = False
        '
        'txtColA7
        '
        Me.txtColA7.AllowLower = False
        Me.txtColA7.AllowNumber = False
        Me.txtColA7.AllowUpper = False
        Me.txtColA7.DecimalPlace = 0
        Me.txtColA7.Enabled = False
        Me.txtColA7.FormatText = "###,###,###.##"
        Me.txtColA7.FractionMode = False
        Me.txtColA7.FractionType = 1
        Me.txtColA7.HankakuOnly = False
        Me.txtColA7.HighlightText = True
        Me.txtColA7.Location = New System.Drawing.Point(48, 151)
        Me.txtColA7.MaxLength = 20
        Me.txtColA7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA7.MustBe = False
        Me.txtColA7.Name = "txtColA7"
        Me.txtColA7.ObjectJpName = ""
        Me.txtColA7.Size = New System.Drawing.Size(10, 19)
        Me.txtColA7.TabIndex = 540
        Me.txtColA7.TabStop = False
        Me.txtColA7.Tag = "txtColA"
        Me.txtColA7.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColA7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA7.ZenkakuOnly = False
        '
        'txtColA6
        '
        Me.txtColA6.AllowLower = False
        Me.txtColA6.AllowNumber = False
        Me.txtColA6.AllowUpper = False
        Me.txtColA6.DecimalPlace = 0
        Me.txtColA6.Enabled = False
        Me.txtColA6.FormatText = "###,###,###.##"
        Me.txtColA6.FractionMode = False
        Me.txtColA6.FractionType = 1
        Me.txtColA6.HankakuOnly = False
        Me.txtColA6.HighlightText = True
        Me.txtColA6.Location = New System.Drawing.Point(48, 132)
        Me.txtColA6.MaxLength = 20
        Me.txtColA6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA6.MustBe = False
        Me.txtColA6.Name = "txtColA6"
        Me.txtColA6.ObjectJpName = ""
        Me.txtColA6.Size = New System.Drawing.Size(10, 19)
        Me.txtColA6.TabIndex = 539
        Me.txtColA6.TabStop = False
        Me.txtColA6.Tag = "txtColA"
        Me.txtColA6.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColA6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA6.ZenkakuOnly = False
        '
        'txtColA5
        '
        Me.txtColA5.AllowLower = False
        Me.txtColA5.AllowNumber = False
        Me.txtColA5.AllowUpper = False
        Me.txtColA5.DecimalPlace = 0
        Me.txtColA5.Enabled = False
        Me.txtColA5.FormatText = "###,###,###.##"
        Me.txtColA5.FractionMode = False
        Me.txtColA5.FractionType = 1
        Me.txtColA5.HankakuOnly = False
        Me.txtColA5.HighlightText = True
        Me.txtColA5.Location = New System.Drawing.Point(48, 113)
        Me.txtColA5.MaxLength = 20
        Me.txtColA5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA5.MustBe = False
        Me.txtColA5.Name = "txtColA5"
        Me.txtColA5.ObjectJpName = ""
        Me.txtColA5.Size = New System.Drawing.Size(10, 19)
        Me.txtColA5.TabIndex = 538
        Me.txtColA5.TabStop = False
        Me.txtColA5.Tag = "txtColA"
        Me.txtColA5.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColA5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA5.ZenkakuOnly = False
        '
        'txtColA4
        '
        Me.txtColA4.AllowLower = False
        Me.txtColA4.AllowNumber = False
        Me.txtColA4.AllowUpper = False
        Me.txtColA4.DecimalPlace = 0
        Me.txtColA4.Enabled = False
        Me.txtColA4.FormatText = "###,###,###.##"
        Me.txtColA4.FractionMode = False
        Me.txtColA4.FractionType = 1
        Me.txtColA4.HankakuOnly = False
        Me.txtColA4.HighlightText = True
        Me.txtColA4.Location = New System.Drawing.Point(48, 94)
        Me.txtColA4.MaxLength = 20
        Me.txtColA4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA4.MustBe = False
        Me.txtColA4.Name = "txtColA4"
        Me.txtColA4.ObjectJpName = ""
        Me.txtColA4.Size = New System.Drawing.Size(10, 19)
        Me.txtColA4.TabIndex = 537
        Me.txtColA4.TabStop = False
        Me.txtColA4.Tag = "txtColA"
        Me.txtColA4.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColA4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA4.ZenkakuOnly = False
        '
        'txtColA2
        '
        Me.txtColA2.AllowLower = False
        Me.txtColA2.AllowNumber = False
        Me.txtColA2.AllowUpper = False
        Me.txtColA2.DecimalPlace = 0
        Me.txtColA2.Enabled = False
        Me.txtColA2.FormatText = "###,###,###.##"
        Me.txtColA2.FractionMode = False
        Me.txtColA2.FractionType = 1
        Me.txtColA2.HankakuOnly = False
        Me.txtColA2.HighlightText = True
        Me.txtColA2.Location = New System.Drawing.Point(48, 56)
        Me.txtColA2.MaxLength = 20
        Me.txtColA2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA2.MustBe = False
        Me.txtColA2.Name = "txtColA2"
        Me.txtColA2.ObjectJpName = ""
        Me.txtColA2.Size = New System.Drawing.Size(10, 19)
        Me.txtColA2.TabIndex = 535
        Me.txtColA2.TabStop = False
        Me.txtColA2.Tag = "txtColA"
        Me.txtColA2.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColA2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA2.ZenkakuOnly = False
        '
        'txtColA3
        '
        Me.txtColA3.AllowLower = False
        Me.txtColA3.AllowNumber = False
        Me.txtColA3.AllowUpper = False
        Me.txtColA3.DecimalPlace = 0
        Me.txtColA3.Enabled = False
        Me.txtColA3.FormatText = "###,###,###.##"
        Me.txtColA3.FractionMode = False
        Me.txtColA3.FractionType = 1
        Me.txtColA3.HankakuOnly = False
        Me.txtColA3.HighlightText = True
        Me.txtColA3.Location = New System.Drawing.Point(48, 75)
        Me.txtColA3.MaxLength = 20
        Me.txtColA3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA3.MustBe = False
        Me.txtColA3.Name = "txtColA3"
        Me.txtColA3.ObjectJpName = ""
        Me.txtColA3.Size = New System.Drawing.Size(10, 19)
        Me.txtColA3.TabIndex = 536
        Me.txtColA3.TabStop = False
        Me.txtColA3.Tag = "txtColA"
        Me.txtColA3.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColA3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA3.ZenkakuOnly = False
        '
        'chkColI15
        '
        Me.chkColI15.Location = New System.Drawing.Point(935, 305)
        Me.chkColI15.Name = "chkColI15"
        Me.chkColI15.Size = New System.Drawing.Size(15, 15)
        Me.chkColI15.TabIndex = 1509
        Me.chkColI15.Tag = "chkColI"
        '
        'chkColI14
        '
        Me.chkColI14.Location = New System.Drawing.Point(935, 287)
        Me.chkColI14.Name = "chkColI14"
        Me.chkColI14.Size = New System.Drawing.Size(15, 15)
        Me.chkColI14.TabIndex = 1409
        Me.chkColI14.Tag = "chkColI"
        '
        'chkColI13
        '
        Me.chkColI13.Location = New System.Drawing.Point(935, 268)
        Me.chkColI13.Name = "chkColI13"
        Me.chkColI13.Size = New System.Drawing.Size(15, 15)
        Me.chkColI13.TabIndex = 1309
        Me.chkColI13.Tag = "chkColI"
        '
        'chkColI12
        '
        Me.chkColI12.Location = New System.Drawing.Point(935, 249)
        Me.chkColI12.Name = "chkColI12"
        Me.chkColI12.Size = New System.Drawing.Size(15, 15)
        Me.chkColI12.TabIndex = 1209
        Me.chkColI12.Tag = "chkColI"
        '
        'chkColI11
        '
        Me.chkColI11.Location = New System.Drawing.Point(935, 230)
        Me.chkColI11.Name = "chkColI11"
        Me.chkColI11.Size = New System.Drawing.Size(15, 15)
        Me.chkColI11.TabIndex = 1109
        Me.chkColI11.Tag = "chkColI"
        '
        'chkColI10
        '
        Me.chkColI10.Location = New System.Drawing.Point(935, 211)
        Me.chkColI10.Name = "chkColI10"
        Me.chkColI10.Size = New System.Drawing.Size(15, 15)
        Me.chkColI10.TabIndex = 1009
        Me.chkColI10.Tag = "chkColI"
        '
        'chkColI9
        '
        Me.chkColI9.Location = New System.Drawing.Point(935, 192)
        Me.chkColI9.Name = "chkColI9"
        Me.chkColI9.Size = New System.Drawing.Size(15, 15)
        Me.chkColI9.TabIndex = 909
        Me.chkColI9.Tag = "chkColI"
        '
        'chkColI8
        '
        Me.chkColI8.Location = New System.Drawing.Point(935, 173)
        Me.chkColI8.Name = "chkColI8"
        Me.chkColI8.Size = New System.Drawing.Size(15, 15)
        Me.chkColI8.TabIndex = 809
        Me.chkColI8.Tag = "chkColI"
        '
        'chkColI7
        '
        Me.chkColI7.Location = New System.Drawing.Point(935, 154)
        Me.chkColI7.Name = "chkColI7"
        Me.chkColI7.Size = New System.Drawing.Size(15, 15)
        Me.chkColI7.TabIndex = 709
        Me.chkColI7.Tag = "chkColI"
        '
        'chkColI6
        '
        Me.chkColI6.Location = New System.Drawing.Point(935, 135)
        Me.chkColI6.Name = "chkColI6"
        Me.chkColI6.Size = New System.Drawing.Size(15, 15)
        Me.chkColI6.TabIndex = 609
        Me.chkColI6.Tag = "chkColI"
        '
        'chkColI5
        '
        Me.chkColI5.Location = New System.Drawing.Point(935, 116)
        Me.chkColI5.Name = "chkColI5"
        Me.chkColI5.Size = New System.Drawing.Size(15, 15)
        Me.chkColI5.TabIndex = 509
        Me.chkColI5.Tag = "chkColI"
        '
        'chkColI4
        '
        Me.chkColI4.Location = New System.Drawing.Point(935, 97)
        Me.chkColI4.Name = "chkColI4"
        Me.chkColI4.Size = New System.Drawing.Size(15, 15)
        Me.chkColI4.TabIndex = 409
        Me.chkColI4.Tag = "chkColI"
        '
        'chkColI3
        '
        Me.chkColI3.Location = New System.Drawing.Point(935, 78)
        Me.chkColI3.Name = "chkColI3"
        Me.chkColI3.Size = New System.Drawing.Size(15, 15)
        Me.chkColI3.TabIndex = 309
        Me.chkColI3.Tag = "chkColI"
        '
        'chkColI2
        '
        Me.chkColI2.Location = New System.Drawing.Point(935, 59)
        Me.chkColI2.Name = "chkColI2"
        Me.chkColI2.Size = New System.Drawing.Size(15, 15)
        Me.chkColI2.TabIndex = 209
        Me.chkColI2.Tag = "chkColI"
        '
        'chkColI1
        '
        Me.chkColI1.Location = New System.Drawing.Point(935, 40)
        Me.chkColI1.Name = "chkColI1"
        Me.chkColI1.Size = New System.Drawing.Size(15, 15)
        Me.chkColI1.TabIndex = 109
        Me.chkColI1.Tag = "chkColI"
        '
        'txtColI15
        '
        Me.txtColI15.AllowLower = False
        Me.txtColI15.AllowNumber = False
        Me.txtColI15.AllowUpper = False
        Me.txtColI15.DecimalPlace = 0
        Me.txtColI15.FormatText = "###,###,###.##"
        Me.txtColI15.FractionMode = False
        Me.txtColI15.FractionType = 1
        Me.txtColI15.HankakuOnly = False
        Me.txtColI15.HighlightText = True
        Me.txtColI15.Location = New System.Drawing.Point(912, 302)
        Me.txtColI15.MaxLength = 20
        Me.txtColI15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI15.MustBe = False
        Me.txtColI15.Name = "txtColI15"
        Me.txtColI15.ObjectJpName = ""
        Me.txtColI15.Size = New System.Drawing.Size(56, 19)
        Me.txtColI15.TabIndex = 1508
        Me.txtColI15.Tag = "txtColI"
        Me.txtColI15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI15.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColI15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI15.ZenkakuOnly = False
        '
        'txtColI14
        '
        Me.txtColI14.AllowLower = False
        Me.txtColI14.AllowNumber = False
        Me.txtColI14.AllowUpper = False
        Me.txtColI14.DecimalPlace = 0
        Me.txtColI14.FormatText = "###,###,###.##"
        Me.txtColI14.FractionMode = False
        Me.txtColI14.FractionType = 1
        Me.txtColI14.HankakuOnly = False
        Me.txtColI14.HighlightText = True
        Me.txtColI14.Location = New System.Drawing.Point(912, 284)
        Me.txtColI14.MaxLength = 20
        Me.txtColI14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI14.MustBe = False
        Me.txtColI14.Name = "txtColI14"
        Me.txtColI14.ObjectJpName = ""
        Me.txtColI14.Size = New System.Drawing.Size(56, 19)
        Me.txtColI14.TabIndex = 1408
        Me.txtColI14.Tag = "txtColI"
        Me.txtColI14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI14.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColI14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI14.ZenkakuOnly = False
        '
        'txtColI13
        '
        Me.txtColI13.AllowLower = False
        Me.txtColI13.AllowNumber = False
        Me.txtColI13.AllowUpper = False
        Me.txtColI13.DecimalPlace = 0
        Me.txtColI13.FormatText = "###,###,###.##"
        Me.txtColI13.FractionMode = False
        Me.txtColI13.FractionType = 1
        Me.txtColI13.HankakuOnly = False
        Me.txtColI13.HighlightText = True
        Me.txtColI13.Location = New System.Drawing.Point(912, 265)
        Me.txtColI13.MaxLength = 20
        Me.txtColI13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI13.MustBe = False
        Me.txtColI13.Name = "txtColI13"
        Me.txtColI13.ObjectJpName = ""
        Me.txtColI13.Size = New System.Drawing.Size(56, 19)
        Me.txtColI13.TabIndex = 1308
        Me.txtColI13.Tag = "txtColI"
        Me.txtColI13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI13.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColI13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI13.ZenkakuOnly = False
        '
        'txtColI12
        '
        Me.txtColI12.AllowLower = False
        Me.txtColI12.AllowNumber = False
        Me.txtColI12.AllowUpper = False
        Me.txtColI12.DecimalPlace = 0
        Me.txtColI12.FormatText = "###,###,###.##"
        Me.txtColI12.FractionMode = False
        Me.txtColI12.FractionType = 1
        Me.txtColI12.HankakuOnly = False
        Me.txtColI12.HighlightText = True
        Me.txtColI12.Location = New System.Drawing.Point(912, 246)
        Me.txtColI12.MaxLength = 20
        Me.txtColI12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI12.MustBe = False
        Me.txtColI12.Name = "txtColI12"
        Me.txtColI12.ObjectJpName = ""
        Me.txtColI12.Size = New System.Drawing.Size(56, 19)
        Me.txtColI12.TabIndex = 1208
        Me.txtColI12.Tag = "txtColI"
        Me.txtColI12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI12.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColI12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI12.ZenkakuOnly = False
        '
        'txtColI11
        '
        Me.txtColI11.AllowLower = False
        Me.txtColI11.AllowNumber = False
        Me.txtColI11.AllowUpper = False
        Me.txtColI11.DecimalPlace = 0
        Me.txtColI11.FormatText = "###,###,###.##"
        Me.txtColI11.FractionMode = False
        Me.txtColI11.FractionType = 1
        Me.txtColI11.HankakuOnly = False
        Me.txtColI11.HighlightText = True
        Me.txtColI11.Location = New System.Drawing.Point(912, 227)
        Me.txtColI11.MaxLength = 20
        Me.txtColI11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI11.MustBe = False
        Me.txtColI11.Name = "txtColI11"
        Me.txtColI11.ObjectJpName = ""
        Me.txtColI11.Size = New System.Drawing.Size(56, 19)
        Me.txtColI11.TabIndex = 1108
        Me.txtColI11.Tag = "txtColI"
        Me.txtColI11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI11.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColI11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI11.ZenkakuOnly = False
        '
        'txtColI10
        '
        Me.txtColI10.AllowLower = False
        Me.txtColI10.AllowNumber = False
        Me.txtColI10.AllowUpper = False
        Me.txtColI10.DecimalPlace = 0
        Me.txtColI10.FormatText = "###,###,###.##"
        Me.txtColI10.FractionMode = False
        Me.txtColI10.FractionType = 1
        Me.txtColI10.HankakuOnly = False
        Me.txtColI10.HighlightText = True
        Me.txtColI10.Location = New System.Drawing.Point(912, 208)
        Me.txtColI10.MaxLength = 20
        Me.txtColI10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI10.MustBe = False
        Me.txtColI10.Name = "txtColI10"
        Me.txtColI10.ObjectJpName = ""
        Me.txtColI10.Size = New System.Drawing.Size(56, 19)
        Me.txtColI10.TabIndex = 1008
        Me.txtColI10.Tag = "txtColI"
        Me.txtColI10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI10.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColI10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI10.ZenkakuOnly = False
        '
        'txtColI9
        '
        Me.txtColI9.AllowLower = False
        Me.txtColI9.AllowNumber = False
        Me.txtColI9.AllowUpper = False
        Me.txtColI9.DecimalPlace = 0
        Me.txtColI9.FormatText = "###,###,###.##"
        Me.txtColI9.FractionMode = False
        Me.txtColI9.FractionType = 1
        Me.txtColI9.HankakuOnly = False
        Me.txtColI9.HighlightText = True
        Me.txtColI9.Location = New System.Drawing.Point(912, 189)
        Me.txtColI9.MaxLength = 20
        Me.txtColI9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI9.MustBe = False
        Me.txtColI9.Name = "txtColI9"
        Me.txtColI9.ObjectJpName = ""
        Me.txtColI9.Size = New System.Drawing.Size(56, 19)
        Me.txtColI9.TabIndex = 908
        Me.txtColI9.Tag = "txtColI"
        Me.txtColI9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI9.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColI9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI9.ZenkakuOnly = False
        '
        'txtColI8
        '
        Me.txtColI8.AllowLower = False
        Me.txtColI8.AllowNumber = False
        Me.txtColI8.AllowUpper = False
        Me.txtColI8.DecimalPlace = 0
        Me.txtColI8.FormatText = "###,###,###.##"
        Me.txtColI8.FractionMode = False
        Me.txtColI8.FractionType = 1
        Me.txtColI8.HankakuOnly = False
        Me.txtColI8.HighlightText = True
        Me.txtColI8.Location = New System.Drawing.Point(912, 170)
        Me.txtColI8.MaxLength = 20
        Me.txtColI8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI8.MustBe = False
        Me.txtColI8.Name = "txtColI8"
        Me.txtColI8.ObjectJpName = ""
        Me.txtColI8.Size = New System.Drawing.Size(56, 19)
        Me.txtColI8.TabIndex = 808
        Me.txtColI8.Tag = "txtColI"
        Me.txtColI8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI8.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColI8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI8.ZenkakuOnly = False
        '
        'txtColI7
        '
        Me.txtColI7.AllowLower = False
        Me.txtColI7.AllowNumber = False
        Me.txtColI7.AllowUpper = False
        Me.txtColI7.DecimalPlace = 0
        Me.txtColI7.FormatText = "###,###,###.##"
        Me.txtColI7.FractionMode = False
        Me.txtColI7.FractionType = 1
        Me.txtColI7.HankakuOnly = False
        Me.txtColI7.HighlightText = True
        Me.txtColI7.Location = New System.Drawing.Point(912, 151)
        Me.txtColI7.MaxLength = 20
        Me.txtColI7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI7.MustBe = False
        Me.txtColI7.Name = "txtColI7"
        Me.txtColI7.ObjectJpName = ""
        Me.txtColI7.Size = New System.Drawing.Size(56, 19)
        Me.txtColI7.TabIndex = 708
        Me.txtColI7.Tag = "txtColI"
        Me.txtColI7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI7.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColI7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI7.ZenkakuOnly = False
        '
        'txtColI6
        '
        Me.txtColI6.AllowLower = False
        Me.txtColI6.AllowNumber = False
        Me.txtColI6.AllowUpper = False
        Me.txtColI6.DecimalPlace = 0
        Me.txtColI6.FormatText = "###,###,###.##"
        Me.txtColI6.FractionMode = False
        Me.txtColI6.FractionType = 1
        Me.txtColI6.HankakuOnly = False
        Me.txtColI6.HighlightText = True
        Me.txtColI6.Location = New System.Drawing.Point(912, 132)
        Me.txtColI6.MaxLength = 20
        Me.txtColI6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI6.MustBe = False
        Me.txtColI6.Name = "txtColI6"
        Me.txtColI6.ObjectJpName = ""
        Me.txtColI6.Size = New System.Drawing.Size(56, 19)
        Me.txtColI6.TabIndex = 608
        Me.txtColI6.Tag = "txtColI"
        Me.txtColI6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI6.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColI6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI6.ZenkakuOnly = False
        '
        'txtColI5
        '
        Me.txtColI5.AllowLower = False
        Me.txtColI5.AllowNumber = False
        Me.txtColI5.AllowUpper = False
        Me.txtColI5.DecimalPlace = 0
        Me.txtColI5.FormatText = "###,###,###.##"
        Me.txtColI5.FractionMode = False
        Me.txtColI5.FractionType = 1
        Me.txtColI5.HankakuOnly = False
        Me.txtColI5.HighlightText = True
        Me.txtColI5.Location = New System.Drawing.Point(912, 113)
        Me.txtColI5.MaxLength = 20
        Me.txtColI5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI5.MustBe = False
        Me.txtColI5.Name = "txtColI5"
        Me.txtColI5.ObjectJpName = ""
        Me.txtColI5.Size = New System.Drawing.Size(56, 19)
        Me.txtColI5.TabIndex = 508
        Me.txtColI5.Tag = "txtColI"
        Me.txtColI5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI5.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColI5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI5.ZenkakuOnly = False
        '
        'txtColI4
        '
        Me.txtColI4.AllowLower = False
        Me.txtColI4.AllowNumber = False
        Me.txtColI4.AllowUpper = False
        Me.txtColI4.DecimalPlace = 0
        Me.txtColI4.FormatText = "###,###,###.##"
        Me.txtColI4.FractionMode = False
        Me.txtColI4.FractionType = 1
        Me.txtColI4.HankakuOnly = False
        Me.txtColI4.HighlightText = True
        Me.txtColI4.Location = New System.Drawing.Point(912, 94)
        Me.txtColI4.MaxLength = 20
        Me.txtColI4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI4.MustBe = False
        Me.txtColI4.Name = "txtColI4"
        Me.txtColI4.ObjectJpName = ""
        Me.txtColI4.Size = New System.Drawing.Size(56, 19)
        Me.txtColI4.TabIndex = 408
        Me.txtColI4.Tag = "txtColI"
        Me.txtColI4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI4.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColI4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI4.ZenkakuOnly = False
        '
        'txtColI3
        '
        Me.txtColI3.AllowLower = False
        Me.txtColI3.AllowNumber = False
        Me.txtColI3.AllowUpper = False
        Me.txtColI3.DecimalPlace = 0
        Me.txtColI3.FormatText = "###,###,###.##"
        Me.txtColI3.FractionMode = False
        Me.txtColI3.FractionType = 1
        Me.txtColI3.HankakuOnly = False
        Me.txtColI3.HighlightText = True
        Me.txtColI3.Location = New System.Drawing.Point(912, 75)
        Me.txtColI3.MaxLength = 20
        Me.txtColI3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI3.MustBe = False
        Me.txtColI3.Name = "txtColI3"
        Me.txtColI3.ObjectJpName = ""
        Me.txtColI3.Size = New System.Drawing.Size(56, 19)
        Me.txtColI3.TabIndex = 308
        Me.txtColI3.Tag = "txtColI"
        Me.txtColI3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI3.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColI3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI3.ZenkakuOnly = False
        '
        'txtColI2
        '
        Me.txtColI2.AllowLower = False
        Me.txtColI2.AllowNumber = False
        Me.txtColI2.AllowUpper = False
        Me.txtColI2.DecimalPlace = 0
        Me.txtColI2.FormatText = "###,###,###.##"
        Me.txtColI2.FractionMode = False
        Me.txtColI2.FractionType = 1
        Me.txtColI2.HankakuOnly = False
        Me.txtColI2.HighlightText = True
        Me.txtColI2.Location = New System.Drawing.Point(912, 56)
        Me.txtColI2.MaxLength = 20
        Me.txtColI2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI2.MustBe = False
        Me.txtColI2.Name = "txtColI2"
        Me.txtColI2.ObjectJpName = ""
        Me.txtColI2.Size = New System.Drawing.Size(56, 19)
        Me.txtColI2.TabIndex = 208
        Me.txtColI2.Tag = "txtColI"
        Me.txtColI2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI2.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColI2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI2.ZenkakuOnly = False
        '
        'txtColI1
        '
        Me.txtColI1.AllowLower = False
        Me.txtColI1.AllowNumber = False
        Me.txtColI1.AllowUpper = False
        Me.txtColI1.DecimalPlace = 0
        Me.txtColI1.FormatText = "###,###,###.##"
        Me.txtColI1.FractionMode = False
        Me.txtColI1.FractionType = 1
        Me.txtColI1.HankakuOnly = False
        Me.txtColI1.HighlightText = True
        Me.txtColI1.Location = New System.Drawing.Point(912, 37)
        Me.txtColI1.MaxLength = 20
        Me.txtColI1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI1.MustBe = False
        Me.txtColI1.Name = "txtColI1"
        Me.txtColI1.ObjectJpName = ""
        Me.txtColI1.Size = New System.Drawing.Size(56, 19)
        Me.txtColI1.TabIndex = 108
        Me.txtColI1.Tag = "txtColI"
        Me.txtColI1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI1.TextMode = GarleDex.NumericTextBox.enumMode.INTEGER
        Me.txtColI1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI1.ZenkakuOnly = False
        '
        'GrpTarget
        '
        Me.GrpTarget.Controls.Add(Me.lblPayerCd)
        Me.GrpTarget.Controls.Add(Me.btnSearch)
        Me.GrpTarget.Controls.Add(Me.cmbPayerCd)
        Me.GrpTarget.Controls.Add(Me.cmbStart)
        Me.GrpTarget.Controls.Add(Me.cmbEnd)
        Me.GrpTarget.Controls.Add(Me.lblStart)
        Me.GrpTarget.Controls.Add(Me.lblEnd)
        Me.GrpTarget.Location = New System.Drawing.Point(40, 16)
        Me.GrpTarget.Name = "GrpTarget"
        Me.GrpTarget.Size = New System.Drawing.Size(850, 90)
        Me.GrpTarget.TabIndex = 235
        Me.GrpTarget.TabStop = False
        Me.GrpTarget.Text = "対象"
        '
        'lblPayerCd
        '
        Me.lblPayerCd.Location = New System.Drawing.Point(70, 48)
        Me.lblPayerCd.Name = "lblPayerCd"
        Me.lblPayerCd.Size = New System.Drawing.Size(130, 23)
        Me.lblPayerCd.TabIndex = 388
        Me.lblPayerCd.Text = "支払法人コード"
        Me.lblPayerCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnSearch.Location = New System.Drawing.Point(680, 48)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(96, 23)
        Me.btnSearch.TabIndex = 4
        Me.btnSearch.Text = "検索"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'cmbPayerCd
        '
        Me.cmbPayerCd.AllowLower = False
        Me.cmbPayerCd.AllowNumber = False
        Me.cmbPayerCd.AllowUpper = False
        Me.cmbPayerCd.DecimalPlace = 0
        Me.cmbPayerCd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPayerCd.FormatText = "###,###,###.##"
        Me.cmbPayerCd.Fraction_Mode = False
        Me.cmbPayerCd.FractionType = 1
        Me.cmbPayerCd.HankakuOnly = False
        Me.cmbPayerCd.HighlightText = True
        Me.cmbPayerCd.Location = New System.Drawing.Point(200, 48)
        Me.cmbPayerCd.MaxLength = 20
        Me.cmbPayerCd.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cmbPayerCd.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cmbPayerCd.MustBe = False
        Me.cmbPayerCd.Name = "cmbPayerCd"
        Me.cmbPayerCd.ObjectJpName = ""
        Me.cmbPayerCd.PressSearchMode = GarleDex.NumericComboBox.enumMode.RANGE_SEARCH
        Me.cmbPayerCd.Size = New System.Drawing.Size(120, 20)
        Me.cmbPayerCd.SplitChr = ":"
        Me.cmbPayerCd.SplitMode = GarleDex.NumericComboBox.enumSplit.ID_ONLY
        Me.cmbPayerCd.TabIndex = 1
        Me.cmbPayerCd.TextMode = GarleDex.NumericComboBox.enumMode.INTEGER
        Me.cmbPayerCd.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbPayerCd.ZenkakuOnly = False
        '
        'cmbStart
        '
        Me.cmbStart.AllowLower = False
        Me.cmbStart.AllowNumber = False
        Me.cmbStart.AllowUpper = False
        Me.cmbStart.DecimalPlace = 0
        Me.cmbStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStart.FormatText = "###,###,###.##"
        Me.cmbStart.Fraction_Mode = False
        Me.cmbStart.FractionType = 1
        Me.cmbStart.HankakuOnly = False
        Me.cmbStart.HighlightText = True
        Me.cmbStart.Location = New System.Drawing.Point(520, 24)
        Me.cmbStart.MaxLength = 20
        Me.cmbStart.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cmbStart.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cmbStart.MustBe = False
        Me.cmbStart.Name = "cmbStart"
        Me.cmbStart.ObjectJpName = ""
        Me.cmbStart.PressSearchMode = GarleDex.NumericComboBox.enumMode.RANGE_SEARCH
        Me.cmbStart.Size = New System.Drawing.Size(120, 20)
        Me.cmbStart.SplitChr = ":"
        Me.cmbStart.SplitMode = GarleDex.NumericComboBox.enumSplit.ID_ONLY
        Me.cmbStart.TabIndex = 2
        Me.cmbStart.TextMode = GarleDex.NumericComboBox.enumMode.KANJI
        Me.cmbStart.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbStart.ZenkakuOnly = False
        '
        'cmbEnd
        '
        Me.cmbEnd.AllowLower = False
        Me.cmbEnd.AllowNumber = False
        Me.cmbEnd.AllowUpper = False
        Me.cmbEnd.DecimalPlace = 0
        Me.cmbEnd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEnd.FormatText = "###,###,###.##"
        Me.cmbEnd.Fraction_Mode = False
        Me.cmbEnd.FractionType = 1
        Me.cmbEnd.HankakuOnly = False
        Me.cmbEnd.HighlightText = True
        Me.cmbEnd.Location = New System.Drawing.Point(520, 48)
        Me.cmbEnd.MaxDropDownItems = 12
        Me.cmbEnd.MaxLength = 20
        Me.cmbEnd.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cmbEnd.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cmbEnd.MustBe = False
        Me.cmbEnd.Name = "cmbEnd"
        Me.cmbEnd.ObjectJpName = ""
        Me.cmbEnd.PressSearchMode = GarleDex.NumericComboBox.enumMode.RANGE_SEARCH
        Me.cmbEnd.Size = New System.Drawing.Size(120, 20)
        Me.cmbEnd.SplitChr = ":"
        Me.cmbEnd.SplitMode = GarleDex.NumericComboBox.enumSplit.ID_ONLY
        Me.cmbEnd.TabIndex = 3
        Me.cmbEnd.TextMode = GarleDex.NumericComboBox.enumMode.KANJI
        Me.cmbEnd.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbEnd.ZenkakuOnly = False
        '
        'lblStart
        '
        Me.lblStart.Location = New System.Drawing.Point(380, 24)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(130, 23)
        Me.lblStart.TabIndex = 1
        Me.lblStart.Text = "対象期間開始"
        Me.lblStart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEnd
        '
        Me.lblEnd.Location = New System.Drawing.Point(380, 48)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(130, 23)
        Me.lblEnd.TabIndex = 3
        Me.lblEnd.Text = "対象期間終了（締め日）"
        Me.lblEnd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolBar2
        '
        Me.ToolBar2.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar2.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBar2.Divider = False
        Me.ToolBar2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar2.DropDownArrows = True
        Me.ToolBar2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolBar2.ImageList = Me.ctlImageList
        Me.ToolBar2.Location = New System.Drawing.Point(720, 1)
        Me.ToolBar2.Name = "ToolBar2"
        Me.ToolBar2.ShowToolTips = True
        Me.ToolBar2.Size = New System.Drawing.Size(104, 36)
        Me.ToolBar2.TabIndex = 12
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
        Me.ToolBar3.Location = New System.Drawing.Point(10, 1)
        Me.ToolBar3.Name = "ToolBar3"
        Me.ToolBar3.ShowToolTips = True
        Me.ToolBar3.Size = New System.Drawing.Size(160, 36)
        Me.ToolBar3.TabIndex = 13
        '
        'oemImageList
        '
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.oemImageList.Images.SetKeyName(0, "")
        '
        'FrmBaseListIP
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(1006, 612)
        Me.Controls.Add(Me.ToolBar3)
        Me.Controls.Add(Me.ToolBar2)
        Me.Controls.Add(Me.ctlGamen)
        Me.Controls.Add(Me.ToolBar1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmBaseListIP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "一覧画面"
        Me.ctlGamen.ResumeLayout(False)
        Me.ctlGamen.PerformLayout()
        CType(Me.picBefore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpClaimList.ResumeLayout(False)
        Me.grpClaimList.PerformLayout()
        Me.GrpTarget.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
