Partial Class FrmInspectDetails
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '
        'txtDetailG6
        '
        Me.txtDetailG6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG6.MustBe = False
        Me.txtDetailG6.Name = "txtDetailG6"
        Me.txtDetailG6.ObjectJpName = ""
        Me.txtDetailG6.ReadOnly = True
        Me.txtDetailG6.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailG6.TabIndex = 613
        Me.txtDetailG6.Tag = "txtDetailG"
        Me.txtDetailG6.Text = "0"
        Me.txtDetailG6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailG6.TextMode = PrivoLia.IT2TextBox.InputMode.NumberDecimalMode
        Me.txtDetailG6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG6.ZenkakuOnly = False
        '
        'txtDetailG7
        '
        Me.txtDetailG7.AllowLower = False
        Me.txtDetailG7.AllowNumber = False
        Me.txtDetailG7.AllowUpper = False
        Me.txtDetailG7.DecimalPlace = 0
        Me.txtDetailG7.FormatText = "###,###,##0.##"
        Me.txtDetailG7.FractionMode = False
        Me.txtDetailG7.FractionType = 1
        Me.txtDetailG7.HankakuOnly = False
        Me.txtDetailG7.HighlightText = True
        Me.txtDetailG7.Location = New System.Drawing.Point(590, 170)
        Me.txtDetailG7.MaxLength = 20
        Me.txtDetailG7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG7.MustBe = False
        Me.txtDetailG7.Name = "txtDetailG7"
        Me.txtDetailG7.ObjectJpName = ""
        Me.txtDetailG7.ReadOnly = True
        Me.txtDetailG7.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailG7.TabIndex = 787
        Me.txtDetailG7.Tag = "txtDetailG"
        Me.txtDetailG7.Text = "0"
        Me.txtDetailG7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailG7.TextMode = PrivoLia.IT2TextBox.InputMode.NumberDecimalMode
        Me.txtDetailG7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG7.ZenkakuOnly = False
        '
        'txtDetailG8
        '
        Me.txtDetailG8.AllowLower = False
        Me.txtDetailG8.AllowNumber = False
        Me.txtDetailG8.AllowUpper = False
        Me.txtDetailG8.DecimalPlace = 0
        Me.txtDetailG8.FormatText = "###,###,##0.##"
        Me.txtDetailG8.FractionMode = False
        Me.txtDetailG8.FractionType = 1
        Me.txtDetailG8.HankakuOnly = False
        Me.txtDetailG8.HighlightText = True
        Me.txtDetailG8.Location = New System.Drawing.Point(590, 188)
        Me.txtDetailG8.MaxLength = 20
        Me.txtDetailG8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG8.MustBe = False
        Me.txtDetailG8.Name = "txtDetailG8"
        Me.txtDetailG8.ObjectJpName = ""
        Me.txtDetailG8.ReadOnly = True
        Me.txtDetailG8.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailG8.TabIndex = 796
        Me.txtDetailG8.Tag = "txtDetailG"
        Me.txtDetailG8.Text = "0"
        Me.txtDetailG8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailG8.TextMode = PrivoLia.IT2TextBox.InputMode.NumberDecimalMode
        Me.txtDetailG8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG8.ZenkakuOnly = False
        '
        'txtDetailH1
        '
        Me.txtDetailH1.AllowLower = False
        Me.txtDetailH1.AllowNumber = False
        Me.txtDetailH1.AllowUpper = False
        Me.txtDetailH1.DecimalPlace = 0
        Me.txtDetailH1.FormatText = "###,###,###.##"
        Me.txtDetailH1.FractionMode = False
        Me.txtDetailH1.FractionType = 1
        Me.txtDetailH1.HankakuOnly = False
        Me.txtDetailH1.HighlightText = True
        Me.txtDetailH1.Location = New System.Drawing.Point(646, 62)
        Me.txtDetailH1.MaxLength = 20
        Me.txtDetailH1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH1.MustBe = False
        Me.txtDetailH1.Name = "txtDetailH1"
        Me.txtDetailH1.ObjectJpName = ""
        Me.txtDetailH1.ReadOnly = True
        Me.txtDetailH1.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailH1.TabIndex = 115
        Me.txtDetailH1.Tag = "txtDetailH"
        Me.txtDetailH1.Text = ""
        Me.txtDetailH1.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailH1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH1.ZenkakuOnly = False
        '
        'txtDetailH2
        '
        Me.txtDetailH2.AllowLower = False
        Me.txtDetailH2.AllowNumber = False
        Me.txtDetailH2.AllowUpper = False
        Me.txtDetailH2.DecimalPlace = 0
        Me.txtDetailH2.FormatText = "###,###,###.##"
        Me.txtDetailH2.FractionMode = False
        Me.txtDetailH2.FractionType = 1
        Me.txtDetailH2.HankakuOnly = False
        Me.txtDetailH2.HighlightText = True
        Me.txtDetailH2.Location = New System.Drawing.Point(646, 80)
        Me.txtDetailH2.MaxLength = 20
        Me.txtDetailH2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH2.MustBe = False
        Me.txtDetailH2.Name = "txtDetailH2"
        Me.txtDetailH2.ObjectJpName = ""
        Me.txtDetailH2.ReadOnly = True
        Me.txtDetailH2.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailH2.TabIndex = 215
        Me.txtDetailH2.Tag = "txtDetailH"
        Me.txtDetailH2.Text = ""
        Me.txtDetailH2.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailH2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH2.ZenkakuOnly = False
        '
        'txtDetailH3
        '
        Me.txtDetailH3.AllowLower = False
        Me.txtDetailH3.AllowNumber = False
        Me.txtDetailH3.AllowUpper = False
        Me.txtDetailH3.DecimalPlace = 0
        Me.txtDetailH3.FormatText = "###,###,###.##"
        Me.txtDetailH3.FractionMode = False
        Me.txtDetailH3.FractionType = 1
        Me.txtDetailH3.HankakuOnly = False
        Me.txtDetailH3.HighlightText = True
        Me.txtDetailH3.Location = New System.Drawing.Point(646, 98)
        Me.txtDetailH3.MaxLength = 20
        Me.txtDetailH3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH3.MustBe = False
        Me.txtDetailH3.Name = "txtDetailH3"
        Me.txtDetailH3.ObjectJpName = ""
        Me.txtDetailH3.ReadOnly = True
        Me.txtDetailH3.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailH3.TabIndex = 315
        Me.txtDetailH3.Tag = "txtDetailH"
        Me.txtDetailH3.Text = ""
        Me.txtDetailH3.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailH3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH3.ZenkakuOnly = False
        '
        'txtDetailH4
        '
        Me.txtDetailH4.AllowLower = False
        Me.txtDetailH4.AllowNumber = False
        Me.txtDetailH4.AllowUpper = False
        Me.txtDetailH4.DecimalPlace = 0
        Me.txtDetailH4.FormatText = "###,###,###.##"
        Me.txtDetailH4.FractionMode = False
        Me.txtDetailH4.FractionType = 1
        Me.txtDetailH4.HankakuOnly = False
        Me.txtDetailH4.HighlightText = True
        Me.txtDetailH4.Location = New System.Drawing.Point(646, 116)
        Me.txtDetailH4.MaxLength = 20
        Me.txtDetailH4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH4.MustBe = False
        Me.txtDetailH4.Name = "txtDetailH4"
        Me.txtDetailH4.ObjectJpName = ""
        Me.txtDetailH4.ReadOnly = True
        Me.txtDetailH4.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailH4.TabIndex = 415
        Me.txtDetailH4.Tag = "txtDetailH"
        Me.txtDetailH4.Text = ""
        Me.txtDetailH4.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailH4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH4.ZenkakuOnly = False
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
        Me.txtDetailH5.Location = New System.Drawing.Point(646, 134)
        Me.txtDetailH5.MaxLength = 20
        Me.txtDetailH5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH5.MustBe = False
        Me.txtDetailH5.Name = "txtDetailH5"
        Me.txtDetailH5.ObjectJpName = ""
        Me.txtDetailH5.ReadOnly = True
        Me.txtDetailH5.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailH5.TabIndex = 515
        Me.txtDetailH5.Tag = "txtDetailH"
        Me.txtDetailH5.Text = ""
        Me.txtDetailH5.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailH5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH5.ZenkakuOnly = False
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
        Me.txtDetailH6.Location = New System.Drawing.Point(646, 152)
        Me.txtDetailH6.MaxLength = 20
        Me.txtDetailH6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH6.MustBe = False
        Me.txtDetailH6.Name = "txtDetailH6"
        Me.txtDetailH6.ObjectJpName = ""
        Me.txtDetailH6.ReadOnly = True
        Me.txtDetailH6.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailH6.TabIndex = 615
        Me.txtDetailH6.Tag = "txtDetailH"
        Me.txtDetailH6.Text = ""
        Me.txtDetailH6.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailH6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH6.ZenkakuOnly = False
        '
        'txtDetailH7
        '
        Me.txtDetailH7.AllowLower = False
        Me.txtDetailH7.AllowNumber = False
        Me.txtDetailH7.AllowUpper = False
        Me.txtDetailH7.DecimalPlace = 0
        Me.txtDetailH7.FormatText = "###,###,###.##"
        Me.txtDetailH7.FractionMode = False
        Me.txtDetailH7.FractionType = 1
        Me.txtDetailH7.HankakuOnly = False
        Me.txtDetailH7.HighlightText = True
        Me.txtDetailH7.Location = New System.Drawing.Point(646, 170)
        Me.txtDetailH7.MaxLength = 20
        Me.txtDetailH7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH7.MustBe = False
        Me.txtDetailH7.Name = "txtDetailH7"
        Me.txtDetailH7.ObjectJpName = ""
        Me.txtDetailH7.ReadOnly = True
        Me.txtDetailH7.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailH7.TabIndex = 788
        Me.txtDetailH7.Tag = "txtDetailH"
        Me.txtDetailH7.Text = ""
        Me.txtDetailH7.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailH7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH7.ZenkakuOnly = False
        '
        'txtDetailH8
        '
        Me.txtDetailH8.AllowLower = False
        Me.txtDetailH8.AllowNumber = False
        Me.txtDetailH8.AllowUpper = False
        Me.txtDetailH8.DecimalPlace = 0
        Me.txtDetailH8.FormatText = "###,###,###.##"
        Me.txtDetailH8.FractionMode = False
        Me.txtDetailH8.FractionType = 1
        Me.txtDetailH8.HankakuOnly = False
        Me.txtDetailH8.HighlightText = True
        Me.txtDetailH8.Location = New System.Drawing.Point(646, 188)
        Me.txtDetailH8.MaxLength = 20
        Me.txtDetailH8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH8.MustBe = False
        Me.txtDetailH8.Name = "txtDetailH8"
        Me.txtDetailH8.ObjectJpName = ""
        Me.txtDetailH8.ReadOnly = True
        Me.txtDetailH8.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailH8.TabIndex = 797
        Me.txtDetailH8.Tag = "txtDetailH"
        Me.txtDetailH8.Text = ""
        Me.txtDetailH8.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailH8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH8.ZenkakuOnly = False
        '
        'txtDetailI1
        '
        Me.txtDetailI1.AllowLower = False
        Me.txtDetailI1.AllowNumber = False
        Me.txtDetailI1.AllowUpper = False
        Me.txtDetailI1.DecimalPlace = 0
        Me.txtDetailI1.FormatText = "###,###,###.##"
        Me.txtDetailI1.FractionMode = False
        Me.txtDetailI1.FractionType = 1
        Me.txtDetailI1.HankakuOnly = False
        Me.txtDetailI1.HighlightText = True
        Me.txtDetailI1.Location = New System.Drawing.Point(734, 62)
        Me.txtDetailI1.MaxLength = 20
        Me.txtDetailI1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI1.MustBe = False
        Me.txtDetailI1.Name = "txtDetailI1"
        Me.txtDetailI1.ObjectJpName = ""
        Me.txtDetailI1.ReadOnly = True
        Me.txtDetailI1.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailI1.TabIndex = 117
        Me.txtDetailI1.Tag = "txtDetailI"
        Me.txtDetailI1.Text = ""
        Me.txtDetailI1.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailI1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI1.ZenkakuOnly = False
        '
        'txtDetailI2
        '
        Me.txtDetailI2.AllowLower = False
        Me.txtDetailI2.AllowNumber = False
        Me.txtDetailI2.AllowUpper = False
        Me.txtDetailI2.DecimalPlace = 0
        Me.txtDetailI2.FormatText = "###,###,###.##"
        Me.txtDetailI2.FractionMode = False
        Me.txtDetailI2.FractionType = 1
        Me.txtDetailI2.HankakuOnly = False
        Me.txtDetailI2.HighlightText = True
        Me.txtDetailI2.Location = New System.Drawing.Point(734, 80)
        Me.txtDetailI2.MaxLength = 20
        Me.txtDetailI2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI2.MustBe = False
        Me.txtDetailI2.Name = "txtDetailI2"
        Me.txtDetailI2.ObjectJpName = ""
        Me.txtDetailI2.ReadOnly = True
        Me.txtDetailI2.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailI2.TabIndex = 780
        Me.txtDetailI2.Tag = "txtDetailI"
        Me.txtDetailI2.Text = ""
        Me.txtDetailI2.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailI2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI2.ZenkakuOnly = False
        '
        'txtDetailI3
        '
        Me.txtDetailI3.AllowLower = False
        Me.txtDetailI3.AllowNumber = False
        Me.txtDetailI3.AllowUpper = False
        Me.txtDetailI3.DecimalPlace = 0
        Me.txtDetailI3.FormatText = "###,###,###.##"
        Me.txtDetailI3.FractionMode = False
        Me.txtDetailI3.FractionType = 1
        Me.txtDetailI3.HankakuOnly = False
        Me.txtDetailI3.HighlightText = True
        Me.txtDetailI3.Location = New System.Drawing.Point(734, 98)
        Me.txtDetailI3.MaxLength = 20
        Me.txtDetailI3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI3.MustBe = False
        Me.txtDetailI3.Name = "txtDetailI3"
        Me.txtDetailI3.ObjectJpName = ""
        Me.txtDetailI3.ReadOnly = True
        Me.txtDetailI3.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailI3.TabIndex = 317
        Me.txtDetailI3.Tag = "txtDetailI"
        Me.txtDetailI3.Text = ""
        Me.txtDetailI3.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailI3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI3.ZenkakuOnly = False
        '
        'txtDetailI4
        '
        Me.txtDetailI4.AllowLower = False
        Me.txtDetailI4.AllowNumber = False
        Me.txtDetailI4.AllowUpper = False
        Me.txtDetailI4.DecimalPlace = 0
        Me.txtDetailI4.FormatText = "###,###,###.##"
        Me.txtDetailI4.FractionMode = False
        Me.txtDetailI4.FractionType = 1
        Me.txtDetailI4.HankakuOnly = False
        Me.txtDetailI4.HighlightText = True
        Me.txtDetailI4.Location = New System.Drawing.Point(734, 116)
        Me.txtDetailI4.MaxLength = 20
        Me.txtDetailI4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI4.MustBe = False
        Me.txtDetailI4.Name = "txtDetailI4"
        Me.txtDetailI4.ObjectJpName = ""
        Me.txtDetailI4.ReadOnly = True
        Me.txtDetailI4.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailI4.TabIndex = 417
        Me.txtDetailI4.Tag = "txtDetailI"
        Me.txtDetailI4.Text = ""
        Me.txtDetailI4.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailI4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI4.ZenkakuOnly = False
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
        Me.txtDetailI5.Location = New System.Drawing.Point(734, 134)
        Me.txtDetailI5.MaxLength = 20
        Me.txtDetailI5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI5.MustBe = False
        Me.txtDetailI5.Name = "txtDetailI5"
        Me.txtDetailI5.ObjectJpName = ""
        Me.txtDetailI5.ReadOnly = True
        Me.txtDetailI5.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailI5.TabIndex = 517
        Me.txtDetailI5.Tag = "txtDetailI"
        Me.txtDetailI5.Text = ""
        Me.txtDetailI5.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailI5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI5.ZenkakuOnly = False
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
        Me.txtDetailI6.Location = New System.Drawing.Point(734, 152)
        Me.txtDetailI6.MaxLength = 20
        Me.txtDetailI6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI6.MustBe = False
        Me.txtDetailI6.Name = "txtDetailI6"
        Me.txtDetailI6.ObjectJpName = ""
        Me.txtDetailI6.ReadOnly = True
        Me.txtDetailI6.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailI6.TabIndex = 617
        Me.txtDetailI6.Tag = "txtDetailI"
        Me.txtDetailI6.Text = ""
        Me.txtDetailI6.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailI6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI6.ZenkakuOnly = False
        '
        'txtDetailI7
        '
        Me.txtDetailI7.AllowLower = False
        Me.txtDetailI7.AllowNumber = False
        Me.txtDetailI7.AllowUpper = False
        Me.txtDetailI7.DecimalPlace = 0
        Me.txtDetailI7.FormatText = "###,###,###.##"
        Me.txtDetailI7.FractionMode = False
        Me.txtDetailI7.FractionType = 1
        Me.txtDetailI7.HankakuOnly = False
        Me.txtDetailI7.HighlightText = True
        Me.txtDetailI7.Location = New System.Drawing.Point(734, 170)
        Me.txtDetailI7.MaxLength = 20
        Me.txtDetailI7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI7.MustBe = False
        Me.txtDetailI7.Name = "txtDetailI7"
        Me.txtDetailI7.ObjectJpName = ""
        Me.txtDetailI7.ReadOnly = True
        Me.txtDetailI7.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailI7.TabIndex = 789
        Me.txtDetailI7.Tag = "txtDetailI"
        Me.txtDetailI7.Text = ""
        Me.txtDetailI7.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailI7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI7.ZenkakuOnly = False
        '
        'txtDetailI8
        '
        Me.txtDetailI8.AllowLower = False
        Me.txtDetailI8.AllowNumber = False
        Me.txtDetailI8.AllowUpper = False
        Me.txtDetailI8.DecimalPlace = 0
        Me.txtDetailI8.FormatText = "###,###,###.##"
        Me.txtDetailI8.FractionMode = False
        Me.txtDetailI8.FractionType = 1
        Me.txtDetailI8.HankakuOnly = False
        Me.txtDetailI8.HighlightText = True
        Me.txtDetailI8.Location = New System.Drawing.Point(734, 188)
        Me.txtDetailI8.MaxLength = 20
        Me.txtDetailI8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI8.MustBe = False
        Me.txtDetailI8.Name = "txtDetailI8"
        Me.txtDetailI8.ObjectJpName = ""
        Me.txtDetailI8.ReadOnly = True
        Me.txtDetailI8.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailI8.TabIndex = 834
        Me.txtDetailI8.Tag = "txtDetailI"
        Me.txtDetailI8.Text = ""
        Me.txtDetailI8.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailI8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI8.ZenkakuOnly = False
        '
        'txtDetailA9
        '
        Me.txtDetailA9.AllowLower = False
        Me.txtDetailA9.AllowNumber = False
        Me.txtDetailA9.AllowUpper = False
        Me.txtDetailA9.DecimalPlace = 0
        Me.txtDetailA9.FormatText = "###,###,##0.##"
        Me.txtDetailA9.FractionMode = False
        Me.txtDetailA9.FractionType = 1
        Me.txtDetailA9.HankakuOnly = False
        Me.txtDetailA9.HighlightText = True
        Me.txtDetailA9.Location = New System.Drawing.Point(24, 206)
        Me.txtDetailA9.MaxLength = 20
        Me.txtDetailA9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailA9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailA9.MustBe = False
        Me.txtDetailA9.Name = "txtDetailA9"
        Me.txtDetailA9.ObjectJpName = ""
        Me.txtDetailA9.ReadOnly = True
        Me.txtDetailA9.Size = New System.Drawing.Size(46, 19)
        Me.txtDetailA9.TabIndex = 798
        Me.txtDetailA9.Tag = "txtDetailA"
        Me.txtDetailA9.Text = "0"
        Me.txtDetailA9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailA9.TextMode = PrivoLia.IT2TextBox.InputMode.NumberDecimalMode
        Me.txtDetailA9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailA9.ZenkakuOnly = False
        '
        'txtDetailB9
        '
        Me.txtDetailB9.AllowLower = False
        Me.txtDetailB9.AllowNumber = False
        Me.txtDetailB9.AllowUpper = False
        Me.txtDetailB9.DecimalPlace = 0
        Me.txtDetailB9.FormatText = "###,###,###.##"
        Me.txtDetailB9.FractionMode = False
        Me.txtDetailB9.FractionType = 1
        Me.txtDetailB9.HankakuOnly = False
        Me.txtDetailB9.HighlightText = True
        Me.txtDetailB9.Location = New System.Drawing.Point(70, 206)
        Me.txtDetailB9.MaxLength = 20
        Me.txtDetailB9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailB9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailB9.MustBe = False
        Me.txtDetailB9.Name = "txtDetailB9"
        Me.txtDetailB9.ObjectJpName = ""
        Me.txtDetailB9.ReadOnly = True
        Me.txtDetailB9.Size = New System.Drawing.Size(170, 19)
        Me.txtDetailB9.TabIndex = 799
        Me.txtDetailB9.Tag = "txtDetailB"
        Me.txtDetailB9.Text = ""
        Me.txtDetailB9.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailB9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailB9.ZenkakuOnly = False
        '
        'txtDetailC9
        '
        Me.txtDetailC9.AllowLower = False
        Me.txtDetailC9.AllowNumber = False
        Me.txtDetailC9.AllowUpper = False
        Me.txtDetailC9.DecimalPlace = 0
        Me.txtDetailC9.FormatText = "###,###,###.##"
        Me.txtDetailC9.FractionMode = False
        Me.txtDetailC9.FractionType = 1
        Me.txtDetailC9.HankakuOnly = False
        Me.txtDetailC9.HighlightText = True
        Me.txtDetailC9.Location = New System.Drawing.Point(240, 206)
        Me.txtDetailC9.MaxLength = 20
        Me.txtDetailC9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC9.MustBe = False
        Me.txtDetailC9.Name = "txtDetailC9"
        Me.txtDetailC9.ObjectJpName = ""
        Me.txtDetailC9.ReadOnly = True
        Me.txtDetailC9.Size = New System.Drawing.Size(182, 19)
        Me.txtDetailC9.TabIndex = 800
        Me.txtDetailC9.Tag = "txtDetailC"
        Me.txtDetailC9.Text = ""
        Me.txtDetailC9.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailC9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC9.ZenkakuOnly = False
        '
        'txtDetailD9
        '
        Me.txtDetailD9.AllowLower = False
        Me.txtDetailD9.AllowNumber = False
        Me.txtDetailD9.AllowUpper = False
        Me.txtDetailD9.DecimalPlace = 0
        Me.txtDetailD9.FormatText = "###,###,##0.##"
        Me.txtDetailD9.FractionMode = False
        Me.txtDetailD9.FractionType = 1
        Me.txtDetailD9.HankakuOnly = False
        Me.txtDetailD9.HighlightText = True
        Me.txtDetailD9.Location = New System.Drawing.Point(422, 206)
        Me.txtDetailD9.MaxLength = 20
        Me.txtDetailD9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailD9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailD9.MustBe = False
        Me.txtDetailD9.Name = "txtDetailD9"
        Me.txtDetailD9.ObjectJpName = ""
        Me.txtDetailD9.ReadOnly = True
        Me.txtDetailD9.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailD9.TabIndex = 801
        Me.txtDetailD9.Tag = "txtDetailD"
        Me.txtDetailD9.Text = "0"
        Me.txtDetailD9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailD9.TextMode = PrivoLia.IT2TextBox.InputMode.NumberDecimalMode
        Me.txtDetailD9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailD9.ZenkakuOnly = False
        '
        'txtDetailE9
        '
        Me.txtDetailE9.AllowLower = False
        Me.txtDetailE9.AllowNumber = False
        Me.txtDetailE9.AllowUpper = False
        Me.txtDetailE9.DecimalPlace = 0
        Me.txtDetailE9.FormatText = "###,###,##0.##"
        Me.txtDetailE9.FractionMode = False
        Me.txtDetailE9.FractionType = 1
        Me.txtDetailE9.HankakuOnly = False
        Me.txtDetailE9.HighlightText = True
        Me.txtDetailE9.Location = New System.Drawing.Point(478, 206)
        Me.txtDetailE9.MaxLength = 20
        Me.txtDetailE9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE9.MustBe = False
        Me.txtDetailE9.Name = "txtDetailE9"
        Me.txtDetailE9.ObjectJpName = ""
        Me.txtDetailE9.ReadOnly = True
        Me.txtDetailE9.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailE9.TabIndex = 802
        Me.txtDetailE9.Tag = "txtDetailE"
        Me.txtDetailE9.Text = "0"
        Me.txtDetailE9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailE9.TextMode = PrivoLia.IT2TextBox.InputMode.NumberDecimalMode
        Me.txtDetailE9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE9.ZenkakuOnly = False
        '
        'txtDetailF9
        '
        Me.txtDetailF9.AllowLower = False
        Me.txtDetailF9.AllowNumber = False
        Me.txtDetailF9.AllowUpper = False
        Me.txtDetailF9.DecimalPlace = 0
        Me.txtDetailF9.FormatText = "###,###,##0.##"
        Me.txtDetailF9.FractionMode = False
        Me.txtDetailF9.FractionType = 1
        Me.txtDetailF9.HankakuOnly = False
        Me.txtDetailF9.HighlightText = True
        Me.txtDetailF9.Location = New System.Drawing.Point(534, 206)
        Me.txtDetailF9.MaxLength = 20
        Me.txtDetailF9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF9.MustBe = False
        Me.txtDetailF9.Name = "txtDetailF9"
        Me.txtDetailF9.ObjectJpName = ""
        Me.txtDetailF9.ReadOnly = True
        Me.txtDetailF9.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailF9.TabIndex = 803
        Me.txtDetailF9.Tag = "txtDetailF"
        Me.txtDetailF9.Text = "0"
        Me.txtDetailF9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailF9.TextMode = PrivoLia.IT2TextBox.InputMode.NumberDecimalMode
        Me.txtDetailF9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF9.ZenkakuOnly = False
        '
        'txtDetailG9
        '
        Me.txtDetailG9.AllowLower = False
        Me.txtDetailG9.AllowNumber = False
        Me.txtDetailG9.AllowUpper = False
        Me.txtDetailG9.DecimalPlace = 0
        Me.txtDetailG9.FormatText = "###,###,##0.##"
        Me.txtDetailG9.FractionMode = False
        Me.txtDetailG9.FractionType = 1
        Me.txtDetailG9.HankakuOnly = False
        Me.txtDetailG9.HighlightText = True
        Me.txtDetailG9.Location = New System.Drawing.Point(590, 206)
        Me.txtDetailG9.MaxLength = 20
        Me.txtDetailG9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG9.MustBe = False
        Me.txtDetailG9.Name = "txtDetailG9"
        Me.txtDetailG9.ObjectJpName = ""
        Me.txtDetailG9.ReadOnly = True
        Me.txtDetailG9.Size = New System.Drawing.Size(56, 19)
        Me.txtDetailG9.TabIndex = 804
        Me.txtDetailG9.Tag = "txtDetailG"
        Me.txtDetailG9.Text = "0"
        Me.txtDetailG9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailG9.TextMode = PrivoLia.IT2TextBox.InputMode.NumberDecimalMode
        Me.txtDetailG9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG9.ZenkakuOnly = False
        '
        'txtDetailH9
        '
        Me.txtDetailH9.AllowLower = False
        Me.txtDetailH9.AllowNumber = False
        Me.txtDetailH9.AllowUpper = False
        Me.txtDetailH9.DecimalPlace = 0
        Me.txtDetailH9.FormatText = "###,###,###.##"
        Me.txtDetailH9.FractionMode = False
        Me.txtDetailH9.FractionType = 1
        Me.txtDetailH9.HankakuOnly = False
        Me.txtDetailH9.HighlightText = True
        Me.txtDetailH9.Location = New System.Drawing.Point(646, 206)
        Me.txtDetailH9.MaxLength = 20
        Me.txtDetailH9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH9.MustBe = False
        Me.txtDetailH9.Name = "txtDetailH9"
        Me.txtDetailH9.ObjectJpName = ""
        Me.txtDetailH9.ReadOnly = True
        Me.txtDetailH9.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailH9.TabIndex = 805
        Me.txtDetailH9.Tag = "txtDetailH"
        Me.txtDetailH9.Text = ""
        Me.txtDetailH9.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailH9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH9.ZenkakuOnly = False
        '
        'txtDetailI9
        '
        Me.txtDetailI9.AllowLower = False
        Me.txtDetailI9.AllowNumber = False
        Me.txtDetailI9.AllowUpper = False
        Me.txtDetailI9.DecimalPlace = 0
        Me.txtDetailI9.FormatText = "###,###,###.##"
        Me.txtDetailI9.FractionMode = False
        Me.txtDetailI9.FractionType = 1
        Me.txtDetailI9.HankakuOnly = False
        Me.txtDetailI9.HighlightText = True
        Me.txtDetailI9.Location = New System.Drawing.Point(734, 206)
        Me.txtDetailI9.MaxLength = 20
        Me.txtDetailI9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI9.MustBe = False
        Me.txtDetailI9.Name = "txtDetailI9"
        Me.txtDetailI9.ObjectJpName = ""
        Me.txtDetailI9.ReadOnly = True
        Me.txtDetailI9.Size = New System.Drawing.Size(88, 19)
        Me.txtDetailI9.TabIndex = 806
        Me.txtDetailI9.Tag = "txtDetailI"
        Me.txtDetailI9.Text = ""
        Me.txtDetailI9.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailI9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI9.ZenkakuOnly = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.PowderBlue
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(422, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 19)
        Me.Label2.TabIndex = 880
        Me.Label2.Text = "ケース発注"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.PowderBlue
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(534, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(112, 19)
        Me.Label3.TabIndex = 881
        Me.Label3.Text = "ピース発注"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailA
        '
        Me.lblDetailA.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailA.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDetailA.Location = New System.Drawing.Point(24, 26)
        Me.lblDetailA.Name = "lblDetailA"
        Me.lblDetailA.Size = New System.Drawing.Size(46, 36)
        Me.lblDetailA.TabIndex = 377
        Me.lblDetailA.Text = "行番号"
        Me.lblDetailA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailB
        '
        Me.lblDetailB.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailB.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDetailB.Location = New System.Drawing.Point(70, 26)
        Me.lblDetailB.Name = "lblDetailB"
        Me.lblDetailB.Size = New System.Drawing.Size(170, 36)
        Me.lblDetailB.TabIndex = 384
        Me.lblDetailB.Text = "商品コード"
        Me.lblDetailB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailC
        '
        Me.lblDetailC.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailC.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDetailC.Location = New System.Drawing.Point(240, 26)
        Me.lblDetailC.Name = "lblDetailC"
        Me.lblDetailC.Size = New System.Drawing.Size(182, 36)
        Me.lblDetailC.TabIndex = 385
        Me.lblDetailC.Text = "JANコード"
        Me.lblDetailC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailD
        '
        Me.lblDetailD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailD.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDetailD.Location = New System.Drawing.Point(422, 44)
        Me.lblDetailD.Name = "lblDetailD"
        Me.lblDetailD.Size = New System.Drawing.Size(56, 19)
        Me.lblDetailD.TabIndex = 378
        Me.lblDetailD.Text = "出荷"
        Me.lblDetailD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailE
        '
        Me.lblDetailE.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailE.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDetailE.Location = New System.Drawing.Point(478, 44)
        Me.lblDetailE.Name = "lblDetailE"
        Me.lblDetailE.Size = New System.Drawing.Size(56, 19)
        Me.lblDetailE.TabIndex = 386
        Me.lblDetailE.Text = "受領"
        Me.lblDetailE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailF
        '
        Me.lblDetailF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailF.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDetailF.Location = New System.Drawing.Point(534, 44)
        Me.lblDetailF.Name = "lblDetailF"
        Me.lblDetailF.Size = New System.Drawing.Size(56, 19)
        Me.lblDetailF.TabIndex = 392
        Me.lblDetailF.Text = "出荷"
        Me.lblDetailF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailG
        '
        Me.lblDetailG.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailG.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDetailG.Location = New System.Drawing.Point(590, 44)
        Me.lblDetailG.Name = "lblDetailG"
        Me.lblDetailG.Size = New System.Drawing.Size(56, 19)
        Me.lblDetailG.TabIndex = 379
        Me.lblDetailG.Text = "受領"
        Me.lblDetailG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailH
        '
        Me.lblDetailH.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailH.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailH.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDetailH.Location = New System.Drawing.Point(646, 26)
        Me.lblDetailH.Name = "lblDetailH"
        Me.lblDetailH.Size = New System.Drawing.Size(88, 36)
        Me.lblDetailH.TabIndex = 393
        Me.lblDetailH.Text = "特売"
        Me.lblDetailH.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailI
        '
        Me.lblDetailI.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailI.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailI.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDetailI.Location = New System.Drawing.Point(734, 26)
        Me.lblDetailI.Name = "lblDetailI"
        Me.lblDetailI.Size = New System.Drawing.Size(88, 36)
        Me.lblDetailI.TabIndex = 387
        Me.lblDetailI.Text = "状態"
        Me.lblDetailI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDetailA10
        '
        Me.txtDetailA10.AllowLower = False
        Me.txtDetailA10.AllowNumber = False
        Me.txtDetailA10.AllowUpper = False
        Me.txtDetailA10.DecimalPlace = 0
        Me.txtDetailA10.FormatText = "###,###,##0.##"
        Me.txtDetailA10.FractionMode = False
        Me.txtDetailA10.FractionType = 1
        Me.txtDetailA10.HankakuOnly = False
        Me.txtDetailA10.HighlightText = True
        Me.txtDetailA10.Location = New System.Drawing.Point(24, 224)
        Me.txtDetailA10.MaxLength = 20
        Me.txtDetailA10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailA10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailA10.MustBe = False
        Me.txtDetailA10.Name = "txtDetailA10"
        Me.txtDetailA10.ObjectJpName = ""
        Me.txtDetailA10.ReadOnly = True
        Me.txtDetailA10.Size = New System.Drawing.Size(46, 19)
        Me.txtDetailA10.TabIndex = 807
        Me.txtDetailA10.Tag = "txtDetailA"
        Me.txtDetailA10.Text = "0"
        Me.txtDetailA10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailA10.TextMode = PrivoLia.IT2TextBox.InputMode.NumberDecimalMode
        Me.txtDetailA10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailA10.ZenkakuOnly = False
        '
        'txtDetailA11
        '
        Me.txtDetailA11.AllowLower = False
        Me.txtDetailA11.AllowNumber = False
        Me.txtDetailA11.AllowUpper = False
        Me.txtDetailA11.DecimalPlace = 0
        Me.txtDetailA11.FormatText = "###,###,##0.##"
        Me.txtDetailA11.FractionMode = False
        Me.txtDetailA11.FractionType = 1
        Me.txtDetailA11.HankakuOnly = False
        Me.txtDetailA11.HighlightText = True
        Me.txtDetailA11.Location = New System.Drawing.Point(24, 242)
        Me.txtDetailA11.MaxLength = 20
        Me.txtDetailA11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailA11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailA11.MustBe = False
        Me.txtDetailA11.Name = "txtDetailA11"
        Me.txtDetailA11.ObjectJpName = ""
        Me.txtDetailA11.ReadOnly = True
        Me.txtDetailA11.Size = New System.Drawing.Size(46, 19)
        Me.txtDetailA11.TabIndex = 835
        Me.txtDetailA11.Tag = "txtDetailA"
        Me.txtDetailA11.Text = "0"
        Me.txtDetailA11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailA11.TextMode = PrivoLia.IT2TextBox.InputMode.NumberDecimalMode
        Me.txtDetailA11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailA11.ZenkakuOnly = False
        '
        'txtDetailA12
        '
        Me.txtDetailA12.AllowLower = False
        Me.txtDetailA12.AllowNumber = False
        Me.txtDetailA12.AllowUpper = False
        Me.txtDetailA12.DecimalPlace = 0
        Me.txtDetailA12.FormatText = "###,###,##0.##"
        Me.txtDetailA12.FractionMode = False
        Me.txtDetailA12.FractionType = 1
        Me.txtDetailA12.HankakuOnly = False
        Me.txtDetailA12.HighlightText = True
        Me.txtDetailA12.Location = New System.Drawing.Point(24, 260)
        Me.txtDetailA12.MaxLength = 20
        Me.txtDetailA12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailA12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailA12.MustBe = False
        Me.txtDetailA12.Name = "txtDetailA12"
        Me.txtDetailA12.ObjectJpName = ""
        Me.txtDetailA12.ReadOnly = True
        Me.txtDetailA12.Size = New System.Drawing.Size(46, 19)
        Me.txtDetailA12.TabIndex = 844
        Me.txtDetailA12.Tag = "txtDetailA"
        Me.txtDetailA12.Text = "0"
        Me.txtDetailA12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailA12.TextMode = PrivoLia.IT2TextBox.InputMode.NumberDecimalMode
        Me.txtDetailA12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailA12.ZenkakuOnly = False
        '
        'txtDetailA13
        '
        Me.txtDetailA13.AllowLower = False
        Me.txtDetailA13.AllowNumber = False
        Me.txtDetailA13.AllowUpper = False
        Me.txtDetailA13.DecimalPlace = 0
        Me.txtDetailA13.FormatText = "###,###,##0.##"
        Me.txtDetailA13.FractionMode = False
        Me.txtDetailA13.FractionType = 1
        Me.txtDetailA13.HankakuOnly = False
        Me.txtDetailA13.HighlightText = True
        Me.txtDetailA13.Location = New System.Drawing.Point(24, 278)
        Me.txtDetailA13.MaxLength = 20
        Me.txtDetailA13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailA13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailA13.MustBe = False
        Me.txtDetailA13.Name = "txtDetailA13"
        Me.txtDetailA13.ObjectJpName = ""
        Me.txtDetailA13.ReadOnly = True
        Me.txtDetailA13.Size = New System.Drawing.Size(46, 19)
        Me.txtDetailA13.TabIndex = 853
        Me.txtDetailA13.Tag = "txtDetailA"
        Me.txtDetailA13.Text = "0"
        Me.txtDetailA13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailA13.TextMode = PrivoLia.IT2TextBox.InputMode.NumberDecimalMode
        Me.txtDetailA13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailA13.ZenkakuOnly = False
        '
        'txtDetailA14
        '
        Me.txtDetailA14.AllowLower = False
        Me.txtDetailA14.AllowNumber = False
        Me.txtDetailA14.AllowUpper = False
        Me.txtDetailA14.DecimalPlace = 0
        Me.txtDetailA14.FormatText = "###,###,##0.##"
        Me.txtDetailA14.FractionMode = False
        Me.txtDetailA14.FractionType = 1
        Me.txtDetailA14.HankakuOnly = False
        Me.txtDetailA14.HighlightText = True
        Me.txtDetailA14.Location = New System.Drawing.Point(24, 296)
        Me.txtDetailA14.MaxLength = 20
        Me.txtDetailA14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailA14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailA14.MustBe = False
        Me.txtDetailA14.Name = "txtDetailA14"
        Me.txtDetailA14.ObjectJpName = ""
        Me.txtDetailA14.ReadOnly = True
        Me.txtDetailA14.Size = New System.Drawing.Size(46, 19)
        Me.txtDetailA14.TabIndex = 861
        Me.txtDetailA14.Tag = "txtDetailA"
        Me.txtDetailA14.Text = "0"
        Me.txtDetailA14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailA14.TextMode = PrivoLia.IT2TextBox.InputMode.NumberDecimalMode
        Me.txtDetailA14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailA14.ZenkakuOnly = False
        '
        'txtDetailA15
        '
        Me.txtDetailA15.AllowLower = False
        Me.txtDetailA15.AllowNumber = False
        Me.txtDetailA15.AllowUpper = False
        Me.txtDetailA15.DecimalPlace = 0
        Me.txtDetailA15.FormatText = "###,###,##0.##"
        Me.txtDetailA15.FractionMode = False
        Me.txtDetailA15.FractionType = 1
        Me.txtDetailA15.HankakuOnly = False
        Me.txtDetailA15.HighlightText = True
        Me.txtDetailA15.Location = New System.Drawing.Point(24, 314)
        Me.txtDetailA15.MaxLength = 20
        Me.txtDetailA15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailA15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailA15.MustBe = False
        Me.txtDetailA15.Name = "txtDetailA15"
        Me.txtDetailA15.ObjectJpName = ""
        Me.txtDetailA15.ReadOnly = True
        Me.txtDetailA15.Size = New System.Drawing.Size(46, 19)
        Me.txtDetailA15.TabIndex = 870
        Me.txtDetailA15.Tag = "txtDetailA"
        Me.txtDetailA15.Text = "0"
        Me.txtDetailA15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailA15.TextMode = PrivoLia.IT2TextBox.InputMode.NumberDecimalMode
        Me.txtDetailA15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailA15.ZenkakuOnly = False
        '
        'txtDetailB10
        '
        Me.txtDetailB10.AllowLower = False
        Me.txtDetailB10.AllowNumber = False
        Me.txtDetailB10.AllowUpper = False
        Me.txtDetailB10.DecimalPlace = 0
        Me.txtDetailB10.FormatText = "###,###,###.##"
        Me.txtDetailB10.FractionMode = False
        Me.txtDetailB10.FractionType = 1
        Me.txtDetailB10.HankakuOnly = False
        Me.txtDetailB10.HighlightText = True
        Me.txtDetailB10.Location = New System.Drawing.Point(70, 224)
        Me.txtDetailB10.MaxLength = 20
        Me.txtDetailB10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailB10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailB10.MustBe = False
        Me.txtDetailB10.Name = "txtDetailB10"
        Me.txtDetailB10.ObjectJpName = ""
        Me.txtDetailB10.ReadOnly = True
        Me.txtDetailB10.Size = New System.Drawing.Size(170, 19)
        Me.txtDetailB10.TabIndex = 808
        Me.txtDetailB10.Tag = "txtDetailB"
        Me.txtDetailB10.Text = ""
        Me.txtDetailB10.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailB10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailB10.ZenkakuOnly = False
        '
        'txtDetailB11
        '
        Me.txtDetailB11.AllowLower = False
        Me.txtDetailB11.AllowNumber = False
        Me.txtDetailB11.AllowUpper = False
        Me.txtDetailB11.DecimalPlace = 0
        Me.txtDetailB11.FormatText = "###,###,###.##"
        Me.txtDetailB11.FractionMode = False
        Me.txtDetailB11.FractionType = 1
        Me.txtDetailB11.HankakuOnly = False
        Me.txtDetailB11.HighlightText = True
        Me.txtDetailB11.Location = New System.Drawing.Point(70, 242)
        Me.txtDetailB11.MaxLength = 20
        Me.txtDetailB11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailB11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailB11.MustBe = False
        Me.txtDetailB11.Name = "txtDetailB11"
        Me.txtDetailB11.ObjectJpName = ""
        Me.txtDetailB11.ReadOnly = True
        Me.txtDetailB11.Size = New System.Drawing.Size(170, 19)
        Me.txtDetailB11.TabIndex = 836
        Me.txtDetailB11.Tag = "txtDetailB"
        Me.txtDetailB11.Text = ""
        Me.txtDetailB11.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailB11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailB11.ZenkakuOnly = False
        '
        'txtDetailB12
        '
        Me.txtDetailB12.AllowLower = False
        Me.txtDetailB12.AllowNumber = False
        Me.txtDetailB12.AllowUpper = False
        Me.txtDetailB12.DecimalPlace = 0
        Me.txtDetailB12.FormatText = "###,###,###.##"
        Me.txtDetailB12.FractionMode = False
        Me.txtDetailB12.FractionType = 1
        Me.txtDetailB12.HankakuOnly = False
        Me.txtDetailB12.HighlightText = True
        Me.txtDetailB12.Location = New System.Drawing.Point(70, 260)
        Me.txtDetailB12.MaxLength = 20
        Me.txtDetailB12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailB12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailB12.MustBe = False
        Me.txtDetailB12.Name = "txtDetailB12"
        Me.txtDetailB12.ObjectJpName = ""
        Me.txtDetailB12.ReadOnly = True
        Me.txtDetailB12.Size = New System.Drawing.Size(170, 19)
        Me.txtDetailB12.TabIndex = 845
        Me.txtDetailB12.Tag = "txtDetailB"
        Me.txtDetailB12.Text = ""
        Me.txtDetailB12.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailB12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailB12.ZenkakuOnly = False
        '
        'txtDetailB13
        '
        Me.txtDetailB13.AllowLower = False
        Me.txtDetailB13.AllowNumber = False
        Me.txtDetailB13.AllowUpper = False
        Me.txtDetailB13.DecimalPlace = 0
        Me.txtDetailB13.FormatText = "###,###,###.##"
        Me.txtDetailB13.FractionMode = False
        Me.txtDetailB13.FractionType = 1
        Me.txtDetailB13.HankakuOnly = False
        Me.txtDetailB13.HighlightText = True
        Me.txtDetailB13.Location = New System.Drawing.Point(70, 278)
        Me.txtDetailB13.MaxLength = 20
        Me.txtDetailB13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailB13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailB13.MustBe = False
        Me.txtDetailB13.Name = "txtDetailB13"
        Me.txtDetailB13.ObjectJpName = ""
        Me.txtDetailB13.ReadOnly = True
        Me.txtDetailB13.Size = New System.Drawing.Size(170, 19)
        Me.txtDetailB13.TabIndex = 854
        Me.txtDetailB13.Tag = "txtDetailB"
        Me.txtDetailB13.Text = ""
        Me.txtDetailB13.TextMode = PrivoLia.IT2TextBox.InputMode.StringMode
        Me.txtDetailB13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailB13.ZenkakuOnly = False
        '
        'txtDetailB14
        '
        Me.txtDetailB14.AllowLower = False
        Me.txtDetailB14.AllowNumber = False
        Me.txtDetailB14.AllowUpper = False
        Me.txtDetailB14.DecimalPlace = 0
        Me.txtDetailB14.FormatText = "###,###,###.##"
        Me.txtDetailB14.FractionMode = False
        Me.txtDetailB14.FractionType = 1
        Me.txtDetailB14.HankakuOnly = False
        Me.txtDetailB14.HighlightText = True
        Me.txtDetailB14.Location = New System.Drawing.Point(70, 296)
        Me.txtDetailB14.MaxLength = 20
        Me.txtDetailB14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailB14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailB14.MustBe = False
    End Sub

End Class
