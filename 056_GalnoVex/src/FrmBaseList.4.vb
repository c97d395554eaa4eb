Partial Public Class FrmBaseList
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
        Me.txtColJ5.AllowNumber = False
        Me.txtColJ5.AllowUpper = False
        Me.txtColJ5.DecimalPlace = 0
        Me.txtColJ5.FormatText = "###,###,##0.##"
        Me.txtColJ5.FractionMode = False
        Me.txtColJ5.FractionType = 1
        Me.txtColJ5.HankakuOnly = False
        Me.txtColJ5.HighlightText = True
        Me.txtColJ5.Location = New System.Drawing.Point(782, 113)
        Me.txtColJ5.MaxLength = 20
        Me.txtColJ5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ5.MustBe = False
        Me.txtColJ5.Name = "txtColJ5"
        Me.txtColJ5.ObjectJpName = ""
        Me.txtColJ5.Size = New System.Drawing.Size(56, 19)
        Me.txtColJ5.TabIndex = 64
        Me.txtColJ5.Tag = "txtColJ"
        Me.txtColJ5.Text = ""
        Me.txtColJ5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ5.TextMode = 0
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
        Me.txtColJ4.Location = New System.Drawing.Point(782, 94)
        Me.txtColJ4.MaxLength = 20
        Me.txtColJ4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ4.MustBe = False
        Me.txtColJ4.Name = "txtColJ4"
        Me.txtColJ4.ObjectJpName = ""
        Me.txtColJ4.Size = New System.Drawing.Size(56, 19)
        Me.txtColJ4.TabIndex = 52
        Me.txtColJ4.Tag = "txtColJ"
        Me.txtColJ4.Text = ""
        Me.txtColJ4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ4.TextMode = 0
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
        Me.txtColJ3.Location = New System.Drawing.Point(782, 75)
        Me.txtColJ3.MaxLength = 20
        Me.txtColJ3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ3.MustBe = False
        Me.txtColJ3.Name = "txtColJ3"
        Me.txtColJ3.ObjectJpName = ""
        Me.txtColJ3.Size = New System.Drawing.Size(56, 19)
        Me.txtColJ3.TabIndex = 40
        Me.txtColJ3.Tag = "txtColJ"
        Me.txtColJ3.Text = ""
        Me.txtColJ3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ3.TextMode = 0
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
        Me.txtColJ2.Location = New System.Drawing.Point(782, 56)
        Me.txtColJ2.MaxLength = 20
        Me.txtColJ2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ2.MustBe = False
        Me.txtColJ2.Name = "txtColJ2"
        Me.txtColJ2.ObjectJpName = ""
        Me.txtColJ2.Size = New System.Drawing.Size(56, 19)
        Me.txtColJ2.TabIndex = 28
        Me.txtColJ2.Tag = "txtColJ"
        Me.txtColJ2.Text = ""
        Me.txtColJ2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ2.TextMode = 0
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
        Me.txtColJ1.Location = New System.Drawing.Point(782, 37)
        Me.txtColJ1.MaxLength = 20
        Me.txtColJ1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ1.MustBe = False
        Me.txtColJ1.Name = "txtColJ1"
        Me.txtColJ1.ObjectJpName = ""
        Me.txtColJ1.Size = New System.Drawing.Size(56, 19)
        Me.txtColJ1.TabIndex = 16
        Me.txtColJ1.Tag = "txtColJ"
        Me.txtColJ1.Text = ""
        Me.txtColJ1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ1.TextMode = 0
        Me.txtColJ1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ1.ZenkakuOnly = False
        '
        'lblColJ
        '
        Me.lblColJ.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColJ.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColJ.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColJ.Location = New System.Drawing.Point(782, 16)
        Me.lblColJ.Name = "lblColJ"
        Me.lblColJ.Size = New System.Drawing.Size(56, 21)
        Me.lblColJ.TabIndex = 518
        Me.lblColJ.Text = "個口数"
        Me.lblColJ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtColG15
        '
        Me.txtColG15.AllowLower = False
        Me.txtColG15.AllowNumber = False
        Me.txtColG15.AllowUpper = False
        Me.txtColG15.DecimalPlace = 0
        Me.txtColG15.FormatText = "###,###,##0.##"
        Me.txtColG15.FractionMode = False
        Me.txtColG15.FractionType = 1
        Me.txtColG15.HankakuOnly = False
        Me.txtColG15.HighlightText = True
        Me.txtColG15.Location = New System.Drawing.Point(528, 302)
        Me.txtColG15.MaxLength = 20
        Me.txtColG15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG15.MustBe = False
        Me.txtColG15.Name = "txtColG15"
        Me.txtColG15.ObjectJpName = ""
        Me.txtColG15.Size = New System.Drawing.Size(104, 19)
        Me.txtColG15.TabIndex = 180
        Me.txtColG15.Tag = "txtColG"
        Me.txtColG15.Text = ""
        Me.txtColG15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG15.TextMode = 0
        Me.txtColG15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG15.ZenkakuOnly = False
        '
        'txtColG14
        '
        Me.txtColG14.AllowLower = False
        Me.txtColG14.AllowNumber = False
        Me.txtColG14.AllowUpper = False
        Me.txtColG14.DecimalPlace = 0
        Me.txtColG14.FormatText = "###,###,##0.##"
        Me.txtColG14.FractionMode = False
        Me.txtColG14.FractionType = 1
        Me.txtColG14.HankakuOnly = False
        Me.txtColG14.HighlightText = True
        Me.txtColG14.Location = New System.Drawing.Point(528, 284)
        Me.txtColG14.MaxLength = 20
        Me.txtColG14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG14.MustBe = False
        Me.txtColG14.Name = "txtColG14"
        Me.txtColG14.ObjectJpName = ""
        Me.txtColG14.Size = New System.Drawing.Size(104, 19)
        Me.txtColG14.TabIndex = 169
        Me.txtColG14.Tag = "txtColG"
        Me.txtColG14.Text = ""
        Me.txtColG14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG14.TextMode = 0
        Me.txtColG14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG14.ZenkakuOnly = False
        '
        'txtColG13
        '
        Me.txtColG13.AllowLower = False
        Me.txtColG13.AllowNumber = False
        Me.txtColG13.AllowUpper = False
        Me.txtColG13.DecimalPlace = 0
        Me.txtColG13.FormatText = "###,###,##0.##"
        Me.txtColG13.FractionMode = False
        Me.txtColG13.FractionType = 1
        Me.txtColG13.HankakuOnly = False
        Me.txtColG13.HighlightText = True
        Me.txtColG13.Location = New System.Drawing.Point(528, 265)
        Me.txtColG13.MaxLength = 20
        Me.txtColG13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG13.MustBe = False
        Me.txtColG13.Name = "txtColG13"
        Me.txtColG13.ObjectJpName = ""
        Me.txtColG13.Size = New System.Drawing.Size(104, 19)
        Me.txtColG13.TabIndex = 157
        Me.txtColG13.Tag = "txtColG"
        Me.txtColG13.Text = ""
        Me.txtColG13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG13.TextMode = 0
        Me.txtColG13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG13.ZenkakuOnly = False
        '
        'txtColG12
        '
        Me.txtColG12.AllowLower = False
        Me.txtColG12.AllowNumber = False
        Me.txtColG12.AllowUpper = False
        Me.txtColG12.DecimalPlace = 0
        Me.txtColG12.FormatText = "###,###,##0.##"
        Me.txtColG12.FractionMode = False
        Me.txtColG12.FractionType = 1
        Me.txtColG12.HankakuOnly = False
        Me.txtColG12.HighlightText = True
        Me.txtColG12.Location = New System.Drawing.Point(528, 246)
        Me.txtColG12.MaxLength = 20
        Me.txtColG12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG12.MustBe = False
        Me.txtColG12.Name = "txtColG12"
        Me.txtColG12.ObjectJpName = ""
        Me.txtColG12.Size = New System.Drawing.Size(104, 19)
        Me.txtColG12.TabIndex = 145
        Me.txtColG12.Tag = "txtColG"
        Me.txtColG12.Text = ""
        Me.txtColG12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG12.TextMode = 0
        Me.txtColG12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG12.ZenkakuOnly = False
        '
        'txtColG11
        '
        Me.txtColG11.AllowLower = False
        Me.txtColG11.AllowNumber = False
        Me.txtColG11.AllowUpper = False
        Me.txtColG11.DecimalPlace = 0
        Me.txtColG11.FormatText = "###,###,##0.##"
        Me.txtColG11.FractionMode = False
        Me.txtColG11.FractionType = 1
        Me.txtColG11.HankakuOnly = False
        Me.txtColG11.HighlightText = True
        Me.txtColG11.Location = New System.Drawing.Point(528, 227)
        Me.txtColG11.MaxLength = 20
        Me.txtColG11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG11.MustBe = False
        Me.txtColG11.Name = "txtColG11"
        Me.txtColG11.ObjectJpName = ""
        Me.txtColG11.Size = New System.Drawing.Size(104, 19)
        Me.txtColG11.TabIndex = 133
        Me.txtColG11.Tag = "txtColG"
        Me.txtColG11.Text = ""
        Me.txtColG11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG11.TextMode = 0
        Me.txtColG11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG11.ZenkakuOnly = False
        '
        'txtColG10
        '
        Me.txtColG10.AllowLower = False
        Me.txtColG10.AllowNumber = False
        Me.txtColG10.AllowUpper = False
        Me.txtColG10.DecimalPlace = 0
        Me.txtColG10.FormatText = "###,###,##0.##"
        Me.txtColG10.FractionMode = False
        Me.txtColG10.FractionType = 1
        Me.txtColG10.HankakuOnly = False
        Me.txtColG10.HighlightText = True
        Me.txtColG10.Location = New System.Drawing.Point(528, 208)
        Me.txtColG10.MaxLength = 20
        Me.txtColG10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG10.MustBe = False
        Me.txtColG10.Name = "txtColG10"
        Me.txtColG10.ObjectJpName = ""
        Me.txtColG10.Size = New System.Drawing.Size(104, 19)
        Me.txtColG10.TabIndex = 121
        Me.txtColG10.Tag = "txtColG"
        Me.txtColG10.Text = ""
        Me.txtColG10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG10.TextMode = 0
        Me.txtColG10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG10.ZenkakuOnly = False
        '
        'txtColG9
        '
        Me.txtColG9.AllowLower = False
        Me.txtColG9.AllowNumber = False
        Me.txtColG9.AllowUpper = False
        Me.txtColG9.DecimalPlace = 0
        Me.txtColG9.FormatText = "###,###,##0.##"
        Me.txtColG9.FractionMode = False
        Me.txtColG9.FractionType = 1
        Me.txtColG9.HankakuOnly = False
        Me.txtColG9.HighlightText = True
        Me.txtColG9.Location = New System.Drawing.Point(528, 189)
        Me.txtColG9.MaxLength = 20
        Me.txtColG9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG9.MustBe = False
        Me.txtColG9.Name = "txtColG9"
        Me.txtColG9.ObjectJpName = ""
        Me.txtColG9.Size = New System.Drawing.Size(104, 19)
        Me.txtColG9.TabIndex = 109
        Me.txtColG9.Tag = "txtColG"
        Me.txtColG9.Text = ""
        Me.txtColG9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG9.TextMode = 0
        Me.txtColG9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG9.ZenkakuOnly = False
        '
        'txtColG8
        '
        Me.txtColG8.AllowLower = False
        Me.txtColG8.AllowNumber = False
        Me.txtColG8.AllowUpper = False
        Me.txtColG8.DecimalPlace = 0
        Me.txtColG8.FormatText = "###,###,##0.##"
        Me.txtColG8.FractionMode = False
        Me.txtColG8.FractionType = 1
        Me.txtColG8.HankakuOnly = False
        Me.txtColG8.HighlightText = True
        Me.txtColG8.Location = New System.Drawing.Point(528, 170)
        Me.txtColG8.MaxLength = 20
        Me.txtColG8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG8.MustBe = False
        Me.txtColG8.Name = "txtColG8"
        Me.txtColG8.ObjectJpName = ""
        Me.txtColG8.Size = New System.Drawing.Size(104, 19)
        Me.txtColG8.TabIndex = 97
        Me.txtColG8.Tag = "txtColG"
        Me.txtColG8.Text = ""
        Me.txtColG8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG8.TextMode = 0
        Me.txtColG8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG8.ZenkakuOnly = False
        '
        'txtColG7
        '
        Me.txtColG7.AllowLower = False
        Me.txtColG7.AllowNumber = False
        Me.txtColG7.AllowUpper = False
        Me.txtColG7.DecimalPlace = 0
        Me.txtColG7.FormatText = "###,###,##0.##"
        Me.txtColG7.FractionMode = False
        Me.txtColG7.FractionType = 1
        Me.txtColG7.HankakuOnly = False
        Me.txtColG7.HighlightText = True
        Me.txtColG7.Location = New System.Drawing.Point(528, 151)
        Me.txtColG7.MaxLength = 20
        Me.txtColG7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG7.MustBe = False
        Me.txtColG7.Name = "txtColG7"
        Me.txtColG7.ObjectJpName = ""
        Me.txtColG7.Size = New System.Drawing.Size(104, 19)
        Me.txtColG7.TabIndex = 85
        Me.txtColG7.Tag = "txtColG"
        Me.txtColG7.Text = ""
        Me.txtColG7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG7.TextMode = 0
        Me.txtColG7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG7.ZenkakuOnly = False
        '
        'txtColG6
        '
        Me.txtColG6.AllowLower = False
        Me.txtColG6.AllowNumber = False
        Me.txtColG6.AllowUpper = False
        Me.txtColG6.DecimalPlace = 0
        Me.txtColG6.FormatText = "###,###,##0.##"
        Me.txtColG6.FractionMode = False
        Me.txtColG6.FractionType = 1
        Me.txtColG6.HankakuOnly = False
        Me.txtColG6.HighlightText = True
        Me.txtColG6.Location = New System.Drawing.Point(528, 132)
        Me.txtColG6.MaxLength = 20
        Me.txtColG6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG6.MustBe = False
        Me.txtColG6.Name = "txtColG6"
        Me.txtColG6.ObjectJpName = ""
        Me.txtColG6.Size = New System.Drawing.Size(104, 19)
        Me.txtColG6.TabIndex = 73
        Me.txtColG6.Tag = "txtColG"
        Me.txtColG6.Text = ""
        Me.txtColG6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG6.TextMode = 0
        Me.txtColG6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG6.ZenkakuOnly = False
        '
        'txtColG5
        '
        Me.txtColG5.AllowLower = False
        Me.txtColG5.AllowNumber = False
        Me.txtColG5.AllowUpper = False
        Me.txtColG5.DecimalPlace = 0
        Me.txtColG5.FormatText = "###,###,##0.##"
        Me.txtColG5.FractionMode = False
        Me.txtColG5.FractionType = 1
        Me.txtColG5.HankakuOnly = False
        Me.txtColG5.HighlightText = True
        Me.txtColG5.Location = New System.Drawing.Point(528, 113)
        Me.txtColG5.MaxLength = 20
        Me.txtColG5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG5.MustBe = False
        Me.txtColG5.Name = "txtColG5"
        Me.txtColG5.ObjectJpName = ""
        Me.txtColG5.Size = New System.Drawing.Size(104, 19)
        Me.txtColG5.TabIndex = 61
        Me.txtColG5.Tag = "txtColG"
        Me.txtColG5.Text = ""
        Me.txtColG5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG5.TextMode = 0
        Me.txtColG5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG5.ZenkakuOnly = False
        '
        'txtColG4
        '
        Me.txtColG4.AllowLower = False
        Me.txtColG4.AllowNumber = False
        Me.txtColG4.AllowUpper = False
        Me.txtColG4.DecimalPlace = 0
        Me.txtColG4.FormatText = "###,###,##0.##"
        Me.txtColG4.FractionMode = False
        Me.txtColG4.FractionType = 1
        Me.txtColG4.HankakuOnly = False
        Me.txtColG4.HighlightText = True
        Me.txtColG4.Location = New System.Drawing.Point(528, 94)
        Me.txtColG4.MaxLength = 20
        Me.txtColG4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG4.MustBe = False
        Me.txtColG4.Name = "txtColG4"
        Me.txtColG4.ObjectJpName = ""
        Me.txtColG4.Size = New System.Drawing.Size(104, 19)
        Me.txtColG4.TabIndex = 49
        Me.txtColG4.Tag = "txtColG"
        Me.txtColG4.Text = ""
        Me.txtColG4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG4.TextMode = 0
        Me.txtColG4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG4.ZenkakuOnly = False
        '
        'txtColG3
        '
        Me.txtColG3.AllowLower = False
        Me.txtColG3.AllowNumber = False
        Me.txtColG3.AllowUpper = False
        Me.txtColG3.DecimalPlace = 0
        Me.txtColG3.FormatText = "###,###,##0.##"
        Me.txtColG3.FractionMode = False
        Me.txtColG3.FractionType = 1
        Me.txtColG3.HankakuOnly = False
        Me.txtColG3.HighlightText = True
        Me.txtColG3.Location = New System.Drawing.Point(528, 75)
        Me.txtColG3.MaxLength = 20
        Me.txtColG3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG3.MustBe = False
        Me.txtColG3.Name = "txtColG3"
        Me.txtColG3.ObjectJpName = ""
        Me.txtColG3.Size = New System.Drawing.Size(104, 19)
        Me.txtColG3.TabIndex = 37
        Me.txtColG3.Tag = "txtColG"
        Me.txtColG3.Text = ""
        Me.txtColG3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG3.TextMode = 0
        Me.txtColG3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG3.ZenkakuOnly = False
        '
        'txtColG2
        '
        Me.txtColG2.AllowLower = False
        Me.txtColG2.AllowNumber = False
        Me.txtColG2.AllowUpper = False
        Me.txtColG2.DecimalPlace = 0
        Me.txtColG2.FormatText = "###,###,##0.##"
        Me.txtColG2.FractionMode = False
        Me.txtColG2.FractionType = 1
        Me.txtColG2.HankakuOnly = False
        Me.txtColG2.HighlightText = True
        Me.txtColG2.Location = New System.Drawing.Point(528, 56)
        Me.txtColG2.MaxLength = 20
        Me.txtColG2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG2.MustBe = False
        Me.txtColG2.Name = "txtColG2"
        Me.txtColG2.ObjectJpName = ""
        Me.txtColG2.Size = New System.Drawing.Size(104, 19)
        Me.txtColG2.TabIndex = 25
        Me.txtColG2.Tag = "txtColG"
        Me.txtColG2.Text = ""
        Me.txtColG2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG2.TextMode = 0
        Me.txtColG2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG2.ZenkakuOnly = False
        '
        'txtColG1
        '
        Me.txtColG1.AllowLower = False
        Me.txtColG1.AllowNumber = False
        Me.txtColG1.AllowUpper = False
        Me.txtColG1.DecimalPlace = 0
        Me.txtColG1.FormatText = "###,###,##0.##"
        Me.txtColG1.FractionMode = False
        Me.txtColG1.FractionType = 1
        Me.txtColG1.HankakuOnly = False
        Me.txtColG1.HighlightText = True
        Me.txtColG1.Location = New System.Drawing.Point(528, 37)
        Me.txtColG1.MaxLength = 20
        Me.txtColG1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG1.MustBe = False
        Me.txtColG1.Name = "txtColG1"
        Me.txtColG1.ObjectJpName = ""
        Me.txtColG1.Size = New System.Drawing.Size(104, 19)
        Me.txtColG1.TabIndex = 13
        Me.txtColG1.Tag = "txtColG"
        Me.txtColG1.Text = ""
        Me.txtColG1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG1.TextMode = 0
        Me.txtColG1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG1.ZenkakuOnly = False
        '
        'lblColG
        '
        Me.lblColG.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColG.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColG.Location = New System.Drawing.Point(528, 16)
        Me.lblColG.Name = "lblColG"
        Me.lblColG.Size = New System.Drawing.Size(104, 21)
        Me.lblColG.TabIndex = 502
        Me.lblColG.Text = "事業所名"
        Me.lblColG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnColA15
        '
        Me.btnColA15.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA15.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA15.ForeColor = System.Drawing.Color.Blue
        Me.btnColA15.Location = New System.Drawing.Point(8, 302)
        Me.btnColA15.Name = "btnColA15"
        Me.btnColA15.Size = New System.Drawing.Size(40, 19)
        Me.btnColA15.TabIndex = 175
        Me.btnColA15.Tag = "btnColA"
        Me.btnColA15.Text = "入力"
        '
        'btnColA14
        '
        Me.btnColA14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA14.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA14.ForeColor = System.Drawing.Color.Blue
        Me.btnColA14.Location = New System.Drawing.Point(8, 283)
        Me.btnColA14.Name = "btnColA14"
        Me.btnColA14.Size = New System.Drawing.Size(40, 19)
        Me.btnColA14.TabIndex = 163
        Me.btnColA14.Tag = "btnColA"
        Me.btnColA14.Text = "入力"
        '
        'btnColA13
        '
        Me.btnColA13.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA13.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA13.ForeColor = System.Drawing.Color.Blue
        Me.btnColA13.Location = New System.Drawing.Point(8, 264)
        Me.btnColA13.Name = "btnColA13"
        Me.btnColA13.Size = New System.Drawing.Size(40, 19)
        Me.btnColA13.TabIndex = 151
        Me.btnColA13.Tag = "btnColA"
        Me.btnColA13.Text = "入力"
        '
        'btnColA12
        '
        Me.btnColA12.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA12.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA12.ForeColor = System.Drawing.Color.Blue
        Me.btnColA12.Location = New System.Drawing.Point(8, 245)
        Me.btnColA12.Name = "btnColA12"
        Me.btnColA12.Size = New System.Drawing.Size(40, 19)
        Me.btnColA12.TabIndex = 139
        Me.btnColA12.Tag = "btnColA"
        Me.btnColA12.Text = "入力"
        '
        'btnColA11
        '
        Me.btnColA11.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA11.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA11.ForeColor = System.Drawing.Color.Blue
        Me.btnColA11.Location = New System.Drawing.Point(8, 226)
        Me.btnColA11.Name = "btnColA11"
        Me.btnColA11.Size = New System.Drawing.Size(40, 19)
        Me.btnColA11.TabIndex = 127
        Me.btnColA11.Tag = "btnColA"
        Me.btnColA11.Text = "入力"
        '
        'btnColA10
        '
        Me.btnColA10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA10.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA10.ForeColor = System.Drawing.Color.Blue
        Me.btnColA10.Location = New System.Drawing.Point(8, 207)
        Me.btnColA10.Name = "btnColA10"
        Me.btnColA10.Size = New System.Drawing.Size(40, 19)
        Me.btnColA10.TabIndex = 115
        Me.btnColA10.Tag = "btnColA"
        Me.btnColA10.Text = "入力"
        '
        'btnColA9
        '
        Me.btnColA9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA9.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA9.ForeColor = System.Drawing.Color.Blue
        Me.btnColA9.Location = New System.Drawing.Point(8, 188)
        Me.btnColA9.Name = "btnColA9"
        Me.btnColA9.Size = New System.Drawing.Size(40, 19)
        Me.btnColA9.TabIndex = 103
        Me.btnColA9.Tag = "btnColA"
        Me.btnColA9.Text = "入力"
        '
        'btnColA8
        '
        Me.btnColA8.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA8.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA8.ForeColor = System.Drawing.Color.Blue
        Me.btnColA8.Location = New System.Drawing.Point(8, 169)
        Me.btnColA8.Name = "btnColA8"
        Me.btnColA8.Size = New System.Drawing.Size(40, 19)
        Me.btnColA8.TabIndex = 91
        Me.btnColA8.Tag = "btnColA"
        Me.btnColA8.Text = "入力"
        '
        'btnColA7
        '
        Me.btnColA7.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA7.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA7.ForeColor = System.Drawing.Color.Blue
        Me.btnColA7.Location = New System.Drawing.Point(8, 150)
        Me.btnColA7.Name = "btnColA7"
        Me.btnColA7.Size = New System.Drawing.Size(40, 19)
        Me.btnColA7.TabIndex = 79
        Me.btnColA7.Tag = "btnColA"
        Me.btnColA7.Text = "入力"
        '
        'btnColA6
        '
        Me.btnColA6.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA6.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA6.ForeColor = System.Drawing.Color.Blue
        Me.btnColA6.Location = New System.Drawing.Point(8, 131)
        Me.btnColA6.Name = "btnColA6"
        Me.btnColA6.Size = New System.Drawing.Size(40, 19)
        Me.btnColA6.TabIndex = 67
        Me.btnColA6.Tag = "btnColA"
        Me.btnColA6.Text = "入力"
        '
        'btnColA5
        '
        Me.btnColA5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA5.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA5.ForeColor = System.Drawing.Color.Blue
        Me.btnColA5.Location = New System.Drawing.Point(8, 112)
        Me.btnColA5.Name = "btnColA5"
        Me.btnColA5.Size = New System.Drawing.Size(40, 19)
        Me.btnColA5.TabIndex = 55
        Me.btnColA5.Tag = "btnColA"
        Me.btnColA5.Text = "入力"
        '
        'btnColA4
        '
        Me.btnColA4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA4.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA4.ForeColor = System.Drawing.Color.Blue
        Me.btnColA4.Location = New System.Drawing.Point(8, 93)
        Me.btnColA4.Name = "btnColA4"
        Me.btnColA4.Size = New System.Drawing.Size(40, 19)
        Me.btnColA4.TabIndex = 43
        Me.btnColA4.Tag = "btnColA"
        Me.btnColA4.Text = "入力"
        '
        'btnColA3
        '
        Me.btnColA3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA3.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA3.ForeColor = System.Drawing.Color.Blue
        Me.btnColA3.Location = New System.Drawing.Point(8, 74)
        Me.btnColA3.Name = "btnColA3"
        Me.btnColA3.Size = New System.Drawing.Size(40, 19)
        Me.btnColA3.TabIndex = 31
        Me.btnColA3.Tag = "btnColA"
        Me.btnColA3.Text = "入力"
        '
        'btnColA2
        '
        Me.btnColA2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA2.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA2.ForeColor = System.Drawing.Color.Blue
        Me.btnColA2.Location = New System.Drawing.Point(8, 55)
        Me.btnColA2.Name = "btnColA2"
        Me.btnColA2.Size = New System.Drawing.Size(40, 19)
        Me.btnColA2.TabIndex = 19
        Me.btnColA2.Tag = "btnColA"
        Me.btnColA2.Text = "入力"
        '
        'txtColC15
        '
        Me.txtColC15.AllowLower = False
        Me.txtColC15.AllowNumber = False
        Me.txtColC15.AllowUpper = False
        Me.txtColC15.DecimalPlace = 0
        Me.txtColC15.FormatText = "###,###,###.##"
        Me.txtColC15.FractionMode = False
        Me.txtColC15.FractionType = 1
        Me.txtColC15.HankakuOnly = False
        Me.txtColC15.HighlightText = True
        Me.txtColC15.Location = New System.Drawing.Point(132, 302)
        Me.txtColC15.MaxLength = 20
        Me.txtColC15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC15.MustBe = False
        Me.txtColC15.Name = "txtColC15"
        Me.txtColC15.ObjectJpName = ""
        Me.txtColC15.Size = New System.Drawing.Size(84, 19)
        Me.txtColC15.TabIndex = 177
        Me.txtColC15.Tag = "txtColC"
        Me.txtColC15.Text = ""
        Me.txtColC15.TextMode = 0
        Me.txtColC15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC15.ZenkakuOnly = False
        '
        'txtColD15
        '
        Me.txtColD15.AllowLower = False
        Me.txtColD15.AllowNumber = False
        Me.txtColD15.AllowUpper = False
        Me.txtColD15.DecimalPlace = 0
        Me.txtColD15.FormatText = "###,###,###.##"
        Me.txtColD15.FractionMode = False
        Me.txtColD15.FractionType = 1
        Me.txtColD15.HankakuOnly = False
        Me.txtColD15.HighlightText = True
        Me.txtColD15.Location = New System.Drawing.Point(216, 302)
        Me.txtColD15.MaxLength = 20
        Me.txtColD15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD15.MustBe = False
        Me.txtColD15.Name = "txtColD15"
        Me.txtColD15.ObjectJpName = ""
        Me.txtColD15.Size = New System.Drawing.Size(110, 19)
        Me.txtColD15.TabIndex = 177
        Me.txtColD15.Tag = "txtColD"
        Me.txtColD15.Text = ""
        Me.txtColD15.TextMode = 0
        Me.txtColD15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD15.ZenkakuOnly = False
        '
        'txtColE15
        '
        Me.txtColE15.AllowLower = False
        Me.txtColE15.AllowNumber = False
        Me.txtColE15.AllowUpper = False
        Me.txtColE15.DecimalPlace = 0
        Me.txtColE15.FormatText = "###,###,##0.##"
        Me.txtColE15.FractionMode = False
        Me.txtColE15.FractionType = 1
        Me.txtColE15.HankakuOnly = False
        Me.txtColE15.HighlightText = True
        Me.txtColE15.Location = New System.Drawing.Point(326, 302)
        Me.txtColE15.MaxLength = 20
        Me.txtColE15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE15.MustBe = False
        Me.txtColE15.Name = "txtColE15"
        Me.txtColE15.ObjectJpName = ""
        Me.txtColE15.Size = New System.Drawing.Size(124, 19)
        Me.txtColE15.TabIndex = 178
        Me.txtColE15.Tag = "txtColE"
        Me.txtColE15.Text = ""
        Me.txtColE15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE15.TextMode = 0
        Me.txtColE15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE15.ZenkakuOnly = False
        '
        'txtColF15
        '
        Me.txtColF15.AllowLower = False
        Me.txtColF15.AllowNumber = False
        Me.txtColF15.AllowUpper = False
        Me.txtColF15.DecimalPlace = 0
        Me.txtColF15.FormatText = "###,###,##0.##"
        Me.txtColF15.FractionMode = False
        Me.txtColF15.FractionType = 1
        Me.txtColF15.HankakuOnly = False
        Me.txtColF15.HighlightText = True
        Me.txtColF15.Location = New System.Drawing.Point(450, 302)
        Me.txtColF15.MaxLength = 20
        Me.txtColF15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF15.MustBe = False
        Me.txtColF15.Name = "txtColF15"
        Me.txtColF15.ObjectJpName = ""
        Me.txtColF15.Size = New System.Drawing.Size(78, 19)
        Me.txtColF15.TabIndex = 179
        Me.txtColF15.Tag = "txtColF"
        Me.txtColF15.Text = ""
        Me.txtColF15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF15.TextMode = 0
        Me.txtColF15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF15.ZenkakuOnly = False
        '
        'txtColH15
        '
        Me.txtColH15.AllowLower = False
        Me.txtColH15.AllowNumber = False
        Me.txtColH15.AllowUpper = False
        Me.txtColH15.DecimalPlace = 0
        Me.txtColH15.FormatText = "###,###,##0.##"
        Me.txtColH15.FractionMode = False
        Me.txtColH15.FractionType = 1
        Me.txtColH15.HankakuOnly = False
        Me.txtColH15.HighlightText = True
        Me.txtColH15.Location = New System.Drawing.Point(632, 302)
        Me.txtColH15.MaxLength = 20
        Me.txtColH15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH15.MustBe = False
        Me.txtColH15.Name = "txtColH15"
        Me.txtColH15.ObjectJpName = ""
        Me.txtColH15.Size = New System.Drawing.Size(104, 19)
        Me.txtColH15.TabIndex = 181
        Me.txtColH15.Tag = "txtColH"
        Me.txtColH15.Text = ""
        Me.txtColH15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH15.TextMode = 0
        Me.txtColH15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH15.ZenkakuOnly = False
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
        Me.txtColI15.Location = New System.Drawing.Point(736, 302)
        Me.txtColI15.MaxLength = 20
        Me.txtColI15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI15.MustBe = False
        Me.txtColI15.Name = "txtColI15"
        Me.txtColI15.ObjectJpName = ""
        Me.txtColI15.Size = New System.Drawing.Size(46, 19)
        Me.txtColI15.TabIndex = 182
        Me.txtColI15.Tag = "txtColI"
        Me.txtColI15.Text = ""
        Me.txtColI15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI15.TextMode = 0
        Me.txtColI15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI15.ZenkakuOnly = False
        '
        'txtColK15
        '
        Me.txtColK15.AllowLower = False
        Me.txtColK15.AllowNumber = False
        Me.txtColK15.AllowUpper = False
        Me.txtColK15.DecimalPlace = 0
        Me.txtColK15.FormatText = "###,###,###.##"
        Me.txtColK15.FractionMode = False
        Me.txtColK15.FractionType = 1
        Me.txtColK15.HankakuOnly = False
        Me.txtColK15.HighlightText = True
        Me.txtColK15.Location = New System.Drawing.Point(838, 302)
        Me.txtColK15.MaxLength = 20
        Me.txtColK15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK15.MustBe = False
        Me.txtColK15.Name = "txtColK15"
        Me.txtColK15.ObjectJpName = ""
        Me.txtColK15.Size = New System.Drawing.Size(68, 19)
        Me.txtColK15.TabIndex = 184
        Me.txtColK15.Tag = "txtColK"
        Me.txtColK15.Text = ""
        Me.txtColK15.TextMode = 0
        Me.txtColK15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColK15.ZenkakuOnly = False
        '
        'txtColC14
        '
        Me.txtColC14.AllowLower = False
        Me.txtColC14.AllowNumber = False
        Me.txtColC14.AllowUpper = False
        Me.txtColC14.DecimalPlace = 0
        Me.txtColC14.FormatText = "###,###,###.##"
        Me.txtColC14.FractionMode = False
        Me.txtColC14.FractionType = 1
        Me.txtColC14.HankakuOnly = False
        Me.txtColC14.HighlightText = True
        Me.txtColC14.Location = New System.Drawing.Point(132, 284)
        Me.txtColC14.MaxLength = 20
        Me.txtColC14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC14.MustBe = False
        Me.txtColC14.Name = "txtColC14"
        Me.txtColC14.ObjectJpName = ""
        Me.txtColC14.Size = New System.Drawing.Size(84, 19)
        Me.txtColC14.TabIndex = 165
        Me.txtColC14.Tag = "txtColC"
        Me.txtColC14.Text = ""
        Me.txtColC14.TextMode = 0
        Me.txtColC14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC14.ZenkakuOnly = False
        '
        'txtColD14
        '
        Me.txtColD14.AllowLower = False
        Me.txtColD14.AllowNumber = False
        Me.txtColD14.AllowUpper = False
        Me.txtColD14.DecimalPlace = 0
        Me.txtColD14.FormatText = "###,###,###.##"
        Me.txtColD14.FractionMode = False
        Me.txtColD14.FractionType = 1
        Me.txtColD14.HankakuOnly = False
        Me.txtColD14.HighlightText = True
        Me.txtColD14.Location = New System.Drawing.Point(216, 284)
        Me.txtColD14.MaxLength = 20
        Me.txtColD14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD14.MustBe = False
        Me.txtColD14.Name = "txtColD14"
        Me.txtColD14.ObjectJpName = ""
        Me.txtColD14.Size = New System.Drawing.Size(110, 19)
        Me.txtColD14.TabIndex = 166
        Me.txtColD14.Tag = "txtColD"
        Me.txtColD14.Text = ""
        Me.txtColD14.TextMode = 0
        Me.txtColD14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD14.ZenkakuOnly = False
        '
        'txtColE14
        '
        Me.txtColE14.AllowLower = False
        Me.txtColE14.AllowNumber = False
        Me.txtColE14.AllowUpper = False
        Me.txtColE14.DecimalPlace = 0
        Me.txtColE14.FormatText = "###,###,##0.##"
        Me.txtColE14.FractionMode = False
        Me.txtColE14.FractionType = 1
        Me.txtColE14.HankakuOnly = False
        Me.txtColE14.HighlightText = True
        Me.txtColE14.Location = New System.Drawing.Point(326, 284)
        Me.txtColE14.MaxLength = 20
        Me.txtColE14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE14.MustBe = False
        Me.txtColE14.Name = "txtColE14"
        Me.txtColE14.ObjectJpName = ""
        Me.txtColE14.Size = New System.Drawing.Size(124, 19)
        Me.txtColE14.TabIndex = 167
        Me.txtColE14.Tag = "txtColE"
        Me.txtColE14.Text = ""
        Me.txtColE14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE14.TextMode = 0
        Me.txtColE14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE14.ZenkakuOnly = False
        '
        'txtColF14
        '
        Me.txtColF14.AllowLower = False
        Me.txtColF14.AllowNumber = False
        Me.txtColF14.AllowUpper = False
        Me.txtColF14.DecimalPlace = 0
        Me.txtColF14.FormatText = "###,###,##0.##"
        Me.txtColF14.FractionMode = False
        Me.txtColF14.FractionType = 1
        Me.txtColF14.HankakuOnly = False
        Me.txtColF14.HighlightText = True
        Me.txtColF14.Location = New System.Drawing.Point(450, 284)
        Me.txtColF14.MaxLength = 20
        Me.txtColF14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF14.MustBe = False
        Me.txtColF14.Name = "txtColF14"
        Me.txtColF14.ObjectJpName = ""
        Me.txtColF14.Size = New System.Drawing.Size(78, 19)
        Me.txtColF14.TabIndex = 168
        Me.txtColF14.Tag = "txtColF"
        Me.txtColF14.Text = ""
        Me.txtColF14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF14.TextMode = 0
        Me.txtColF14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF14.ZenkakuOnly = False
        '
        'txtColH14
        '
        Me.txtColH14.AllowLower = False
        Me.txtColH14.AllowNumber = False
        Me.txtColH14.AllowUpper = False
        Me.txtColH14.DecimalPlace = 0
        Me.txtColH14.FormatText = "###,###,##0.##"
        Me.txtColH14.FractionMode = False
        Me.txtColH14.FractionType = 1
        Me.txtColH14.HankakuOnly = False
        Me.txtColH14.HighlightText = True
        Me.txtColH14.Location = New System.Drawing.Point(632, 284)
        Me.txtColH14.MaxLength = 20
        Me.txtColH14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH14.MustBe = False
        Me.txtColH14.Name = "txtColH14"
        Me.txtColH14.ObjectJpName = ""
        Me.txtColH14.Size = New System.Drawing.Size(104, 19)
        Me.txtColH14.TabIndex = 170
        Me.txtColH14.Tag = "txtColH"
        Me.txtColH14.Text = ""
        Me.txtColH14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH14.TextMode = 0
        Me.txtColH14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH14.ZenkakuOnly = False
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
        Me.txtColI14.Location = New System.Drawing.Point(736, 284)
        Me.txtColI14.MaxLength = 20
        Me.txtColI14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI14.MustBe = False
        Me.txtColI14.Name = "txtColI14"
        Me.txtColI14.ObjectJpName = ""
        Me.txtColI14.Size = New System.Drawing.Size(46, 19)
        Me.txtColI14.TabIndex = 171
        Me.txtColI14.Tag = "txtColI"
        Me.txtColI14.Text = ""
        Me.txtColI14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI14.TextMode = 0
        Me.txtColI14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI14.ZenkakuOnly = False
        '
        'txtColK14
        '
        Me.txtColK14.AllowLower = False
        Me.txtColK14.AllowNumber = False
        Me.txtColK14.AllowUpper = False
        Me.txtColK14.DecimalPlace = 0
        Me.txtColK14.FormatText = "###,###,###.##"
        Me.txtColK14.FractionMode = False
        Me.txtColK14.FractionType = 1
        Me.txtColK14.HankakuOnly = False
        Me.txtColK14.HighlightText = True
        Me.txtColK14.Location = New System.Drawing.Point(838, 284)
        Me.txtColK14.MaxLength = 20
        Me.txtColK14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK14.MustBe = False
        Me.txtColK14.Name = "txtColK14"
        Me.txtColK14.ObjectJpName = ""
        Me.txtColK14.Size = New System.Drawing.Size(68, 19)
        Me.txtColK14.TabIndex = 173
        Me.txtColK14.Tag = "txtColK"
        Me.txtColK14.Text = ""
        Me.txtColK14.TextMode = 0
        Me.txtColK14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColK14.ZenkakuOnly = False
        '
        'txtColC13
        '
        Me.txtColC13.AllowLower = False
        Me.txtColC13.AllowNumber = False
        Me.txtColC13.AllowUpper = False
        Me.txtColC13.DecimalPlace = 0
        Me.txtColC13.FormatText = "###,###,###.##"
        Me.txtColC13.FractionMode = False
        Me.txtColC13.FractionType = 1
        Me.txtColC13.HankakuOnly = False
        Me.txtColC13.HighlightText = True
        Me.txtColC13.Location = New System.Drawing.Point(132, 265)
        Me.txtColC13.MaxLength = 20
        Me.txtColC13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC13.MustBe = False
        Me.txtColC13.Name = "txtColC13"
        Me.txtColC13.ObjectJpName = ""
        Me.txtColC13.Size = New System.Drawing.Size(84, 19)
        Me.txtColC13.TabIndex = 153
        Me.txtColC13.Tag = "txtColC"
        Me.txtColC13.Text = ""
        Me.txtColC13.TextMode = 0
        Me.txtColC13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC13.ZenkakuOnly = False
        '
        'txtColD13
        '
        Me.txtColD13.AllowLower = False
        Me.txtColD13.AllowNumber = False
        Me.txtColD13.AllowUpper = False
        Me.txtColD13.DecimalPlace = 0
        Me.txtColD13.FormatText = "###,###,###.##"
        Me.txtColD13.FractionMode = False
        Me.txtColD13.FractionType = 1
        Me.txtColD13.HankakuOnly = False
        Me.txtColD13.HighlightText = True
        Me.txtColD13.Location = New System.Drawing.Point(216, 265)
        Me.txtColD13.MaxLength = 20
        Me.txtColD13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD13.MustBe = False
        Me.txtColD13.Name = "txtColD13"
        Me.txtColD13.ObjectJpName = ""
        Me.txtColD13.Size = New System.Drawing.Size(110, 19)
        Me.txtColD13.TabIndex = 154
        Me.txtColD13.Tag = "txtColD"
        Me.txtColD13.Text = ""
        Me.txtColD13.TextMode = 0
        Me.txtColD13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD13.ZenkakuOnly = False
        '
        'txtColE13
        '
        Me.txtColE13.AllowLower = False
        Me.txtColE13.AllowNumber = False
        Me.txtColE13.AllowUpper = False
        Me.txtColE13.DecimalPlace = 0
        Me.txtColE13.FormatText = "###,###,##0.##"
        Me.txtColE13.FractionMode = False
        Me.txtColE13.FractionType = 1
        Me.txtColE13.HankakuOnly = False
        Me.txtColE13.HighlightText = True
        Me.txtColE13.Location = New System.Drawing.Point(326, 265)
        Me.txtColE13.MaxLength = 20
        Me.txtColE13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE13.MustBe = False
        Me.txtColE13.Name = "txtColE13"
        Me.txtColE13.ObjectJpName = ""
        Me.txtColE13.Size = New System.Drawing.Size(124, 19)
        Me.txtColE13.TabIndex = 155
        Me.txtColE13.Tag = "txtColE"
        Me.txtColE13.Text = ""
        Me.txtColE13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE13.TextMode = 0
        Me.txtColE13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE13.ZenkakuOnly = False
        '
        'txtColF13
        '
        Me.txtColF13.AllowLower = False
        Me.txtColF13.AllowNumber = False
        Me.txtColF13.AllowUpper = False
        Me.txtColF13.DecimalPlace = 0
        Me.txtColF13.FormatText = "###,###,##0.##"
        Me.txtColF13.FractionMode = False
        Me.txtColF13.FractionType = 1
        Me.txtColF13.HankakuOnly = False
        Me.txtColF13.HighlightText = True
        Me.txtColF13.Location = New System.Drawing.Point(450, 265)
        Me.txtColF13.MaxLength = 20
        Me.txtColF13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF13.MustBe = False
        Me.txtColF13.Name = "txtColF13"
        Me.txtColF13.ObjectJpName = ""
        Me.txtColF13.Size = New System.Drawing.Size(78, 19)
        Me.txtColF13.TabIndex = 156
        Me.txtColF13.Tag = "txtColF"
        Me.txtColF13.Text = ""
        Me.txtColF13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF13.TextMode = 0
        Me.txtColF13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF13.ZenkakuOnly = False
        '
        'txtColH13
        '
        Me.txtColH13.AllowLower = False
        Me.txtColH13.AllowNumber = False
        Me.txtColH13.AllowUpper = False
        Me.txtColH13.DecimalPlace = 0
        Me.txtColH13.FormatText = "###,###,##0.##"
        Me.txtColH13.FractionMode = False
        Me.txtColH13.FractionType = 1
        Me.txtColH13.HankakuOnly = False
        Me.txtColH13.HighlightText = True
        Me.txtColH13.Location = New System.Drawing.Point(632, 265)
        Me.txtColH13.MaxLength = 20
        Me.txtColH13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH13.MustBe = False
        Me.txtColH13.Name = "txtColH13"
        Me.txtColH13.ObjectJpName = ""
        Me.txtColH13.Size = New System.Drawing.Size(104, 19)
        Me.txtColH13.TabIndex = 158
        Me.txtColH13.Tag = "txtColH"
        Me.txtColH13.Text = ""
        Me.txtColH13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH13.TextMode = 0
        Me.txtColH13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH13.ZenkakuOnly = False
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
        Me.txtColI13.Location = New System.Drawing.Point(736, 265)
        Me.txtColI13.MaxLength = 20
        Me.txtColI13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI13.MustBe = False
        Me.txtColI13.Name = "txtColI13"
        Me.txtColI13.ObjectJpName = ""
        Me.txtColI13.Size = New System.Drawing.Size(46, 19)
        Me.txtColI13.TabIndex = 159
        Me.txtColI13.Tag = "txtColI"
        Me.txtColI13.Text = ""
        Me.txtColI13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColI13.TextMode = 0
        Me.txtColI13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI13.ZenkakuOnly = False
        '
        'txtColK13
        '
        Me.txtColK13.AllowLower = False
        Me.txtColK13.AllowNumber = False
        Me.txtColK13.AllowUpper = False
    End Sub

#End Region

End Class
