Imports IT2ShareInfo.Utility

Partial Public Class FrmBaseListIP
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        '
        'txtColG3
        '
        Me.txtColG3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG3.MustBe = False
        Me.txtColG3.Name = "txtColG3"
        Me.txtColG3.ObjectJpName = ""
        Me.txtColG3.Size = New System.Drawing.Size(120, 19)
        Me.txtColG3.TabIndex = 306
        Me.txtColG3.Tag = "txtColG"
        Me.txtColG3.Text = "0"
        Me.txtColG3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG3.TextMode = 1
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
        Me.txtColG2.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColG2.HankakuOnly = False
        Me.txtColG2.HighlightText = True
        Me.txtColG2.Location = New System.Drawing.Point(672, 56)
        Me.txtColG2.MaxLength = 20
        Me.txtColG2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG2.MustBe = False
        Me.txtColG2.Name = "txtColG2"
        Me.txtColG2.ObjectJpName = ""
        Me.txtColG2.Size = New System.Drawing.Size(120, 19)
        Me.txtColG2.TabIndex = 206
        Me.txtColG2.Tag = "txtColG"
        Me.txtColG2.Text = "0"
        Me.txtColG2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG2.TextMode = 1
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
        Me.txtColG1.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColG1.HankakuOnly = False
        Me.txtColG1.HighlightText = True
        Me.txtColG1.Location = New System.Drawing.Point(672, 37)
        Me.txtColG1.MaxLength = 20
        Me.txtColG1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG1.MustBe = False
        Me.txtColG1.Name = "txtColG1"
        Me.txtColG1.ObjectJpName = ""
        Me.txtColG1.Size = New System.Drawing.Size(120, 19)
        Me.txtColG1.TabIndex = 106
        Me.txtColG1.Tag = "txtColG"
        Me.txtColG1.Text = "0"
        Me.txtColG1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG1.TextMode = 1
        Me.txtColG1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG1.ZenkakuOnly = False
        '
        'lblColG
        '
        Me.lblColG.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColG.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColG.Location = New System.Drawing.Point(672, 16)
        Me.lblColG.Name = "lblColG"
        Me.lblColG.Size = New System.Drawing.Size(120, 21)
        Me.lblColG.TabIndex = 502
        Me.lblColG.Text = "EDI外請求金額計"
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
        Me.btnColA15.TabIndex = 1500
        Me.btnColA15.Tag = "btnColA"
        Me.btnColA15.Text = "表示"
        Me.btnColA15.UseVisualStyleBackColor = False
        '
        'btnColA14
        '
        Me.btnColA14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA14.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA14.ForeColor = System.Drawing.Color.Blue
        Me.btnColA14.Location = New System.Drawing.Point(8, 283)
        Me.btnColA14.Name = "btnColA14"
        Me.btnColA14.Size = New System.Drawing.Size(40, 19)
        Me.btnColA14.TabIndex = 1400
        Me.btnColA14.Tag = "btnColA"
        Me.btnColA14.Text = "表示"
        Me.btnColA14.UseVisualStyleBackColor = False
        '
        'btnColA13
        '
        Me.btnColA13.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA13.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA13.ForeColor = System.Drawing.Color.Blue
        Me.btnColA13.Location = New System.Drawing.Point(8, 264)
        Me.btnColA13.Name = "btnColA13"
        Me.btnColA13.Size = New System.Drawing.Size(40, 19)
        Me.btnColA13.TabIndex = 1300
        Me.btnColA13.Tag = "btnColA"
        Me.btnColA13.Text = "表示"
        Me.btnColA13.UseVisualStyleBackColor = False
        '
        'btnColA12
        '
        Me.btnColA12.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA12.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA12.ForeColor = System.Drawing.Color.Blue
        Me.btnColA12.Location = New System.Drawing.Point(8, 245)
        Me.btnColA12.Name = "btnColA12"
        Me.btnColA12.Size = New System.Drawing.Size(40, 19)
        Me.btnColA12.TabIndex = 1200
        Me.btnColA12.Tag = "btnColA"
        Me.btnColA12.Text = "表示"
        Me.btnColA12.UseVisualStyleBackColor = False
        '
        'btnColA11
        '
        Me.btnColA11.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA11.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA11.ForeColor = System.Drawing.Color.Blue
        Me.btnColA11.Location = New System.Drawing.Point(8, 226)
        Me.btnColA11.Name = "btnColA11"
        Me.btnColA11.Size = New System.Drawing.Size(40, 19)
        Me.btnColA11.TabIndex = 1100
        Me.btnColA11.Tag = "btnColA"
        Me.btnColA11.Text = "表示"
        Me.btnColA11.UseVisualStyleBackColor = False
        '
        'btnColA10
        '
        Me.btnColA10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA10.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA10.ForeColor = System.Drawing.Color.Blue
        Me.btnColA10.Location = New System.Drawing.Point(8, 207)
        Me.btnColA10.Name = "btnColA10"
        Me.btnColA10.Size = New System.Drawing.Size(40, 19)
        Me.btnColA10.TabIndex = 1000
        Me.btnColA10.Tag = "btnColA"
        Me.btnColA10.Text = "表示"
        Me.btnColA10.UseVisualStyleBackColor = False
        '
        'btnColA9
        '
        Me.btnColA9.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA9.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA9.ForeColor = System.Drawing.Color.Blue
        Me.btnColA9.Location = New System.Drawing.Point(8, 188)
        Me.btnColA9.Name = "btnColA9"
        Me.btnColA9.Size = New System.Drawing.Size(40, 19)
        Me.btnColA9.TabIndex = 900
        Me.btnColA9.Tag = "btnColA"
        Me.btnColA9.Text = "表示"
        Me.btnColA9.UseVisualStyleBackColor = False
        '
        'btnColA8
        '
        Me.btnColA8.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA8.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA8.ForeColor = System.Drawing.Color.Blue
        Me.btnColA8.Location = New System.Drawing.Point(8, 169)
        Me.btnColA8.Name = "btnColA8"
        Me.btnColA8.Size = New System.Drawing.Size(40, 19)
        Me.btnColA8.TabIndex = 800
        Me.btnColA8.Tag = "btnColA"
        Me.btnColA8.Text = "表示"
        Me.btnColA8.UseVisualStyleBackColor = False
        '
        'btnColA7
        '
        Me.btnColA7.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA7.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA7.ForeColor = System.Drawing.Color.Blue
        Me.btnColA7.Location = New System.Drawing.Point(8, 150)
        Me.btnColA7.Name = "btnColA7"
        Me.btnColA7.Size = New System.Drawing.Size(40, 19)
        Me.btnColA7.TabIndex = 700
        Me.btnColA7.Tag = "btnColA"
        Me.btnColA7.Text = "表示"
        Me.btnColA7.UseVisualStyleBackColor = False
        '
        'btnColA6
        '
        Me.btnColA6.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA6.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA6.ForeColor = System.Drawing.Color.Blue
        Me.btnColA6.Location = New System.Drawing.Point(8, 131)
        Me.btnColA6.Name = "btnColA6"
        Me.btnColA6.Size = New System.Drawing.Size(40, 19)
        Me.btnColA6.TabIndex = 600
        Me.btnColA6.Tag = "btnColA"
        Me.btnColA6.Text = "表示"
        Me.btnColA6.UseVisualStyleBackColor = False
        '
        'btnColA5
        '
        Me.btnColA5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA5.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA5.ForeColor = System.Drawing.Color.Blue
        Me.btnColA5.Location = New System.Drawing.Point(8, 112)
        Me.btnColA5.Name = "btnColA5"
        Me.btnColA5.Size = New System.Drawing.Size(40, 19)
        Me.btnColA5.TabIndex = 500
        Me.btnColA5.Tag = "btnColA"
        Me.btnColA5.Text = "表示"
        Me.btnColA5.UseVisualStyleBackColor = False
        '
        'btnColA4
        '
        Me.btnColA4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA4.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA4.ForeColor = System.Drawing.Color.Blue
        Me.btnColA4.Location = New System.Drawing.Point(8, 93)
        Me.btnColA4.Name = "btnColA4"
        Me.btnColA4.Size = New System.Drawing.Size(40, 19)
        Me.btnColA4.TabIndex = 400
        Me.btnColA4.Tag = "btnColA"
        Me.btnColA4.Text = "表示"
        Me.btnColA4.UseVisualStyleBackColor = False
        '
        'btnColA3
        '
        Me.btnColA3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA3.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA3.ForeColor = System.Drawing.Color.Blue
        Me.btnColA3.Location = New System.Drawing.Point(8, 74)
        Me.btnColA3.Name = "btnColA3"
        Me.btnColA3.Size = New System.Drawing.Size(40, 19)
        Me.btnColA3.TabIndex = 300
        Me.btnColA3.Tag = "btnColA"
        Me.btnColA3.Text = "表示"
        Me.btnColA3.UseVisualStyleBackColor = False
        '
        'btnColA2
        '
        Me.btnColA2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA2.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA2.ForeColor = System.Drawing.Color.Blue
        Me.btnColA2.Location = New System.Drawing.Point(8, 55)
        Me.btnColA2.Name = "btnColA2"
        Me.btnColA2.Size = New System.Drawing.Size(40, 19)
        Me.btnColA2.TabIndex = 200
        Me.btnColA2.Tag = "btnColA"
        Me.btnColA2.Text = "表示"
        Me.btnColA2.UseVisualStyleBackColor = False
        '
        'txtColC15
        '
        Me.txtColC15.AllowLower = False
        Me.txtColC15.AllowNumber = False
        Me.txtColC15.AllowUpper = False
        Me.txtColC15.DecimalPlace = 0
        Me.txtColC15.FormatText = "###,###,###.##"
        Me.txtColC15.FractionMode = False
        Me.txtColC15.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColC15.HankakuOnly = False
        Me.txtColC15.HighlightText = True
        Me.txtColC15.Location = New System.Drawing.Point(140, 302)
        Me.txtColC15.MaxLength = 20
        Me.txtColC15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC15.MustBe = False
        Me.txtColC15.Name = "txtColC15"
        Me.txtColC15.ObjectJpName = ""
        Me.txtColC15.Size = New System.Drawing.Size(172, 19)
        Me.txtColC15.TabIndex = 1502
        Me.txtColC15.Tag = "txtColC"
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
        Me.txtColD15.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColD15.HankakuOnly = False
        Me.txtColD15.HighlightText = True
        Me.txtColD15.Location = New System.Drawing.Point(312, 302)
        Me.txtColD15.MaxLength = 20
        Me.txtColD15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD15.MustBe = False
        Me.txtColD15.Name = "txtColD15"
        Me.txtColD15.ObjectJpName = ""
        Me.txtColD15.Size = New System.Drawing.Size(120, 19)
        Me.txtColD15.TabIndex = 1503
        Me.txtColD15.Tag = "txtColD"
        Me.txtColD15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColD15.TextMode = 1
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
        Me.txtColE15.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColE15.HankakuOnly = False
        Me.txtColE15.HighlightText = True
        Me.txtColE15.Location = New System.Drawing.Point(432, 302)
        Me.txtColE15.MaxLength = 20
        Me.txtColE15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE15.MustBe = False
        Me.txtColE15.Name = "txtColE15"
        Me.txtColE15.ObjectJpName = ""
        Me.txtColE15.Size = New System.Drawing.Size(120, 19)
        Me.txtColE15.TabIndex = 1504
        Me.txtColE15.Tag = "txtColE"
        Me.txtColE15.Text = "0"
        Me.txtColE15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE15.TextMode = 1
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
        Me.txtColF15.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColF15.HankakuOnly = False
        Me.txtColF15.HighlightText = True
        Me.txtColF15.Location = New System.Drawing.Point(552, 302)
        Me.txtColF15.MaxLength = 20
        Me.txtColF15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF15.MustBe = False
        Me.txtColF15.Name = "txtColF15"
        Me.txtColF15.ObjectJpName = ""
        Me.txtColF15.Size = New System.Drawing.Size(120, 19)
        Me.txtColF15.TabIndex = 1505
        Me.txtColF15.Tag = "txtColF"
        Me.txtColF15.Text = "0"
        Me.txtColF15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF15.TextMode = 1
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
        Me.txtColH15.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColH15.HankakuOnly = False
        Me.txtColH15.HighlightText = True
        Me.txtColH15.Location = New System.Drawing.Point(792, 302)
        Me.txtColH15.MaxLength = 20
        Me.txtColH15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH15.MustBe = False
        Me.txtColH15.Name = "txtColH15"
        Me.txtColH15.ObjectJpName = ""
        Me.txtColH15.Size = New System.Drawing.Size(120, 19)
        Me.txtColH15.TabIndex = 1507
        Me.txtColH15.Tag = "txtColH"
        Me.txtColH15.Text = "0"
        Me.txtColH15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH15.TextMode = 1
        Me.txtColH15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH15.ZenkakuOnly = False
        '
        'txtColC14
        '
        Me.txtColC14.AllowLower = False
        Me.txtColC14.AllowNumber = False
        Me.txtColC14.AllowUpper = False
        Me.txtColC14.DecimalPlace = 0
        Me.txtColC14.FormatText = "###,###,###.##"
        Me.txtColC14.FractionMode = False
        Me.txtColC14.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColC14.HankakuOnly = False
        Me.txtColC14.HighlightText = True
        Me.txtColC14.Location = New System.Drawing.Point(140, 284)
        Me.txtColC14.MaxLength = 20
        Me.txtColC14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC14.MustBe = False
        Me.txtColC14.Name = "txtColC14"
        Me.txtColC14.ObjectJpName = ""
        Me.txtColC14.Size = New System.Drawing.Size(172, 19)
        Me.txtColC14.TabIndex = 1402
        Me.txtColC14.Tag = "txtColC"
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
        Me.txtColD14.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColD14.HankakuOnly = False
        Me.txtColD14.HighlightText = True
        Me.txtColD14.Location = New System.Drawing.Point(312, 284)
        Me.txtColD14.MaxLength = 20
        Me.txtColD14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD14.MustBe = False
        Me.txtColD14.Name = "txtColD14"
        Me.txtColD14.ObjectJpName = ""
        Me.txtColD14.Size = New System.Drawing.Size(120, 19)
        Me.txtColD14.TabIndex = 1403
        Me.txtColD14.Tag = "txtColD"
        Me.txtColD14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColD14.TextMode = 1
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
        Me.txtColE14.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColE14.HankakuOnly = False
        Me.txtColE14.HighlightText = True
        Me.txtColE14.Location = New System.Drawing.Point(432, 284)
        Me.txtColE14.MaxLength = 20
        Me.txtColE14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE14.MustBe = False
        Me.txtColE14.Name = "txtColE14"
        Me.txtColE14.ObjectJpName = ""
        Me.txtColE14.Size = New System.Drawing.Size(120, 19)
        Me.txtColE14.TabIndex = 1404
        Me.txtColE14.Tag = "txtColE"
        Me.txtColE14.Text = "0"
        Me.txtColE14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE14.TextMode = 1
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
        Me.txtColF14.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColF14.HankakuOnly = False
        Me.txtColF14.HighlightText = True
        Me.txtColF14.Location = New System.Drawing.Point(552, 284)
        Me.txtColF14.MaxLength = 20
        Me.txtColF14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF14.MustBe = False
        Me.txtColF14.Name = "txtColF14"
        Me.txtColF14.ObjectJpName = ""
        Me.txtColF14.Size = New System.Drawing.Size(120, 19)
        Me.txtColF14.TabIndex = 1405
        Me.txtColF14.Tag = "txtColF"
        Me.txtColF14.Text = "0"
        Me.txtColF14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF14.TextMode = 1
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
        Me.txtColH14.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColH14.HankakuOnly = False
        Me.txtColH14.HighlightText = True
        Me.txtColH14.Location = New System.Drawing.Point(792, 284)
        Me.txtColH14.MaxLength = 20
        Me.txtColH14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH14.MustBe = False
        Me.txtColH14.Name = "txtColH14"
        Me.txtColH14.ObjectJpName = ""
        Me.txtColH14.Size = New System.Drawing.Size(120, 19)
        Me.txtColH14.TabIndex = 1407
        Me.txtColH14.Tag = "txtColH"
        Me.txtColH14.Text = "0"
        Me.txtColH14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH14.TextMode = 1
        Me.txtColH14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH14.ZenkakuOnly = False
        '
        'txtColC13
        '
        Me.txtColC13.AllowLower = False
        Me.txtColC13.AllowNumber = False
        Me.txtColC13.AllowUpper = False
        Me.txtColC13.DecimalPlace = 0
        Me.txtColC13.FormatText = "###,###,###.##"
        Me.txtColC13.FractionMode = False
        Me.txtColC13.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColC13.HankakuOnly = False
        Me.txtColC13.HighlightText = True
        Me.txtColC13.Location = New System.Drawing.Point(140, 265)
        Me.txtColC13.MaxLength = 20
        Me.txtColC13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC13.MustBe = False
        Me.txtColC13.Name = "txtColC13"
        Me.txtColC13.ObjectJpName = ""
        Me.txtColC13.Size = New System.Drawing.Size(172, 19)
        Me.txtColC13.TabIndex = 1302
        Me.txtColC13.Tag = "txtColC"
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
        Me.txtColD13.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColD13.HankakuOnly = False
        Me.txtColD13.HighlightText = True
        Me.txtColD13.Location = New System.Drawing.Point(312, 265)
        Me.txtColD13.MaxLength = 20
        Me.txtColD13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD13.MustBe = False
        Me.txtColD13.Name = "txtColD13"
        Me.txtColD13.ObjectJpName = ""
        Me.txtColD13.Size = New System.Drawing.Size(120, 19)
        Me.txtColD13.TabIndex = 1303
        Me.txtColD13.Tag = "txtColD"
        Me.txtColD13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColD13.TextMode = 1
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
        Me.txtColE13.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColE13.HankakuOnly = False
        Me.txtColE13.HighlightText = True
        Me.txtColE13.Location = New System.Drawing.Point(432, 265)
        Me.txtColE13.MaxLength = 20
        Me.txtColE13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE13.MustBe = False
        Me.txtColE13.Name = "txtColE13"
        Me.txtColE13.ObjectJpName = ""
        Me.txtColE13.Size = New System.Drawing.Size(120, 19)
        Me.txtColE13.TabIndex = 1304
        Me.txtColE13.Tag = "txtColE"
        Me.txtColE13.Text = "0"
        Me.txtColE13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE13.TextMode = 1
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
        Me.txtColF13.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColF13.HankakuOnly = False
        Me.txtColF13.HighlightText = True
        Me.txtColF13.Location = New System.Drawing.Point(552, 265)
        Me.txtColF13.MaxLength = 20
        Me.txtColF13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF13.MustBe = False
        Me.txtColF13.Name = "txtColF13"
        Me.txtColF13.ObjectJpName = ""
        Me.txtColF13.Size = New System.Drawing.Size(120, 19)
        Me.txtColF13.TabIndex = 1305
        Me.txtColF13.Tag = "txtColF"
        Me.txtColF13.Text = "0"
        Me.txtColF13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF13.TextMode = 1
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
        Me.txtColH13.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColH13.HankakuOnly = False
        Me.txtColH13.HighlightText = True
        Me.txtColH13.Location = New System.Drawing.Point(792, 265)
        Me.txtColH13.MaxLength = 20
        Me.txtColH13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH13.MustBe = False
        Me.txtColH13.Name = "txtColH13"
        Me.txtColH13.ObjectJpName = ""
        Me.txtColH13.Size = New System.Drawing.Size(120, 19)
        Me.txtColH13.TabIndex = 1307
        Me.txtColH13.Tag = "txtColH"
        Me.txtColH13.Text = "0"
        Me.txtColH13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH13.TextMode = 1
        Me.txtColH13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH13.ZenkakuOnly = False
        '
        'txtColC12
        '
        Me.txtColC12.AllowLower = False
        Me.txtColC12.AllowNumber = False
        Me.txtColC12.AllowUpper = False
        Me.txtColC12.DecimalPlace = 0
        Me.txtColC12.FormatText = "###,###,###.##"
        Me.txtColC12.FractionMode = False
        Me.txtColC12.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColC12.HankakuOnly = False
        Me.txtColC12.HighlightText = True
        Me.txtColC12.Location = New System.Drawing.Point(140, 246)
        Me.txtColC12.MaxLength = 20
        Me.txtColC12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC12.MustBe = False
        Me.txtColC12.Name = "txtColC12"
        Me.txtColC12.ObjectJpName = ""
        Me.txtColC12.Size = New System.Drawing.Size(172, 19)
        Me.txtColC12.TabIndex = 1202
        Me.txtColC12.Tag = "txtColC"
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
        Me.txtColD12.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColD12.HankakuOnly = False
        Me.txtColD12.HighlightText = True
        Me.txtColD12.Location = New System.Drawing.Point(312, 246)
        Me.txtColD12.MaxLength = 20
        Me.txtColD12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD12.MustBe = False
        Me.txtColD12.Name = "txtColD12"
        Me.txtColD12.ObjectJpName = ""
        Me.txtColD12.Size = New System.Drawing.Size(120, 19)
        Me.txtColD12.TabIndex = 1203
        Me.txtColD12.Tag = "txtColD"
        Me.txtColD12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColD12.TextMode = 1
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
        Me.txtColE12.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColE12.HankakuOnly = False
        Me.txtColE12.HighlightText = True
        Me.txtColE12.Location = New System.Drawing.Point(432, 246)
        Me.txtColE12.MaxLength = 20
        Me.txtColE12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE12.MustBe = False
        Me.txtColE12.Name = "txtColE12"
        Me.txtColE12.ObjectJpName = ""
        Me.txtColE12.Size = New System.Drawing.Size(120, 19)
        Me.txtColE12.TabIndex = 1204
        Me.txtColE12.Tag = "txtColE"
        Me.txtColE12.Text = "0"
        Me.txtColE12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE12.TextMode = 1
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
        Me.txtColF12.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColF12.HankakuOnly = False
        Me.txtColF12.HighlightText = True
        Me.txtColF12.Location = New System.Drawing.Point(552, 246)
        Me.txtColF12.MaxLength = 20
        Me.txtColF12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF12.MustBe = False
        Me.txtColF12.Name = "txtColF12"
        Me.txtColF12.ObjectJpName = ""
        Me.txtColF12.Size = New System.Drawing.Size(120, 19)
        Me.txtColF12.TabIndex = 1205
        Me.txtColF12.Tag = "txtColF"
        Me.txtColF12.Text = "0"
        Me.txtColF12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF12.TextMode = 1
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
        Me.txtColH12.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColH12.HankakuOnly = False
        Me.txtColH12.HighlightText = True
        Me.txtColH12.Location = New System.Drawing.Point(792, 246)
        Me.txtColH12.MaxLength = 20
        Me.txtColH12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH12.MustBe = False
        Me.txtColH12.Name = "txtColH12"
        Me.txtColH12.ObjectJpName = ""
        Me.txtColH12.Size = New System.Drawing.Size(120, 19)
        Me.txtColH12.TabIndex = 1207
        Me.txtColH12.Tag = "txtColH"
        Me.txtColH12.Text = "0"
        Me.txtColH12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH12.TextMode = 1
        Me.txtColH12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH12.ZenkakuOnly = False
        '
        'txtColC11
        '
        Me.txtColC11.AllowLower = False
        Me.txtColC11.AllowNumber = False
        Me.txtColC11.AllowUpper = False
        Me.txtColC11.DecimalPlace = 0
        Me.txtColC11.FormatText = "###,###,###.##"
        Me.txtColC11.FractionMode = False
        Me.txtColC11.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColC11.HankakuOnly = False
        Me.txtColC11.HighlightText = True
        Me.txtColC11.Location = New System.Drawing.Point(140, 227)
        Me.txtColC11.MaxLength = 20
        Me.txtColC11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC11.MustBe = False
        Me.txtColC11.Name = "txtColC11"
        Me.txtColC11.ObjectJpName = ""
        Me.txtColC11.Size = New System.Drawing.Size(172, 19)
        Me.txtColC11.TabIndex = 1102
        Me.txtColC11.Tag = "txtColC"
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
        Me.txtColD11.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColD11.HankakuOnly = False
        Me.txtColD11.HighlightText = True
        Me.txtColD11.Location = New System.Drawing.Point(312, 227)
        Me.txtColD11.MaxLength = 20
        Me.txtColD11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD11.MustBe = False
        Me.txtColD11.Name = "txtColD11"
        Me.txtColD11.ObjectJpName = ""
        Me.txtColD11.Size = New System.Drawing.Size(120, 19)
        Me.txtColD11.TabIndex = 1103
        Me.txtColD11.Tag = "txtColD"
        Me.txtColD11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColD11.TextMode = 1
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
        Me.txtColE11.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColE11.HankakuOnly = False
        Me.txtColE11.HighlightText = True
        Me.txtColE11.Location = New System.Drawing.Point(432, 227)
        Me.txtColE11.MaxLength = 20
        Me.txtColE11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE11.MustBe = False
        Me.txtColE11.Name = "txtColE11"
        Me.txtColE11.ObjectJpName = ""
        Me.txtColE11.Size = New System.Drawing.Size(120, 19)
        Me.txtColE11.TabIndex = 1104
        Me.txtColE11.Tag = "txtColE"
        Me.txtColE11.Text = "0"
        Me.txtColE11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE11.TextMode = 1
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
        Me.txtColF11.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColF11.HankakuOnly = False
        Me.txtColF11.HighlightText = True
        Me.txtColF11.Location = New System.Drawing.Point(552, 227)
        Me.txtColF11.MaxLength = 20
        Me.txtColF11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF11.MustBe = False
        Me.txtColF11.Name = "txtColF11"
        Me.txtColF11.ObjectJpName = ""
        Me.txtColF11.Size = New System.Drawing.Size(120, 19)
        Me.txtColF11.TabIndex = 1105
        Me.txtColF11.Tag = "txtColF"
        Me.txtColF11.Text = "0"
        Me.txtColF11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF11.TextMode = 1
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
        Me.txtColH11.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColH11.HankakuOnly = False
        Me.txtColH11.HighlightText = True
        Me.txtColH11.Location = New System.Drawing.Point(792, 227)
        Me.txtColH11.MaxLength = 20
        Me.txtColH11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH11.MustBe = False
        Me.txtColH11.Name = "txtColH11"
        Me.txtColH11.ObjectJpName = ""
        Me.txtColH11.Size = New System.Drawing.Size(120, 19)
        Me.txtColH11.TabIndex = 1107
        Me.txtColH11.Tag = "txtColH"
        Me.txtColH11.Text = "0"
        Me.txtColH11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH11.TextMode = 1
        Me.txtColH11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH11.ZenkakuOnly = False
        '
        'txtColC10
        '
        Me.txtColC10.AllowLower = False
        Me.txtColC10.AllowNumber = False
        Me.txtColC10.AllowUpper = False
        Me.txtColC10.DecimalPlace = 0
        Me.txtColC10.FormatText = "###,###,###.##"
        Me.txtColC10.FractionMode = False
        Me.txtColC10.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColC10.HankakuOnly = False
        Me.txtColC10.HighlightText = True
        Me.txtColC10.Location = New System.Drawing.Point(140, 208)
        Me.txtColC10.MaxLength = 20
        Me.txtColC10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC10.MustBe = False
        Me.txtColC10.Name = "txtColC10"
        Me.txtColC10.ObjectJpName = ""
        Me.txtColC10.Size = New System.Drawing.Size(172, 19)
        Me.txtColC10.TabIndex = 1002
        Me.txtColC10.Tag = "txtColC"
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
        Me.txtColD10.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColD10.HankakuOnly = False
        Me.txtColD10.HighlightText = True
        Me.txtColD10.Location = New System.Drawing.Point(312, 208)
        Me.txtColD10.MaxLength = 20
        Me.txtColD10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD10.MustBe = False
        Me.txtColD10.Name = "txtColD10"
        Me.txtColD10.ObjectJpName = ""
        Me.txtColD10.Size = New System.Drawing.Size(120, 19)
        Me.txtColD10.TabIndex = 1003
        Me.txtColD10.Tag = "txtColD"
        Me.txtColD10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColD10.TextMode = 1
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
        Me.txtColE10.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColE10.HankakuOnly = False
        Me.txtColE10.HighlightText = True
        Me.txtColE10.Location = New System.Drawing.Point(432, 208)
        Me.txtColE10.MaxLength = 20
        Me.txtColE10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE10.MustBe = False
        Me.txtColE10.Name = "txtColE10"
        Me.txtColE10.ObjectJpName = ""
        Me.txtColE10.Size = New System.Drawing.Size(120, 19)
        Me.txtColE10.TabIndex = 1004
        Me.txtColE10.Tag = "txtColE"
        Me.txtColE10.Text = "0"
        Me.txtColE10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE10.TextMode = 1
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
        Me.txtColF10.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColF10.HankakuOnly = False
        Me.txtColF10.HighlightText = True
        Me.txtColF10.Location = New System.Drawing.Point(552, 208)
        Me.txtColF10.MaxLength = 20
        Me.txtColF10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF10.MustBe = False
        Me.txtColF10.Name = "txtColF10"
        Me.txtColF10.ObjectJpName = ""
        Me.txtColF10.Size = New System.Drawing.Size(120, 19)
        Me.txtColF10.TabIndex = 1005
        Me.txtColF10.Tag = "txtColF"
        Me.txtColF10.Text = "0"
        Me.txtColF10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF10.TextMode = 1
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
        Me.txtColH10.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColH10.HankakuOnly = False
        Me.txtColH10.HighlightText = True
        Me.txtColH10.Location = New System.Drawing.Point(792, 208)
        Me.txtColH10.MaxLength = 20
        Me.txtColH10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH10.MustBe = False
        Me.txtColH10.Name = "txtColH10"
        Me.txtColH10.ObjectJpName = ""
        Me.txtColH10.Size = New System.Drawing.Size(120, 19)
        Me.txtColH10.TabIndex = 1007
        Me.txtColH10.Tag = "txtColH"
        Me.txtColH10.Text = "0"
        Me.txtColH10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH10.TextMode = 1
        Me.txtColH10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH10.ZenkakuOnly = False
        '
        'txtColC9
        '
        Me.txtColC9.AllowLower = False
        Me.txtColC9.AllowNumber = False
        Me.txtColC9.AllowUpper = False
        Me.txtColC9.DecimalPlace = 0
        Me.txtColC9.FormatText = "###,###,###.##"
        Me.txtColC9.FractionMode = False
        Me.txtColC9.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColC9.HankakuOnly = False
        Me.txtColC9.HighlightText = True
        Me.txtColC9.Location = New System.Drawing.Point(140, 189)
        Me.txtColC9.MaxLength = 20
        Me.txtColC9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC9.MustBe = False
        Me.txtColC9.Name = "txtColC9"
        Me.txtColC9.ObjectJpName = ""
        Me.txtColC9.Size = New System.Drawing.Size(172, 19)
        Me.txtColC9.TabIndex = 902
        Me.txtColC9.Tag = "txtColC"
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
        Me.txtColD9.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColD9.HankakuOnly = False
        Me.txtColD9.HighlightText = True
        Me.txtColD9.Location = New System.Drawing.Point(312, 189)
        Me.txtColD9.MaxLength = 20
        Me.txtColD9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD9.MustBe = False
        Me.txtColD9.Name = "txtColD9"
        Me.txtColD9.ObjectJpName = ""
        Me.txtColD9.Size = New System.Drawing.Size(120, 19)
        Me.txtColD9.TabIndex = 903
        Me.txtColD9.Tag = "txtColD"
        Me.txtColD9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColD9.TextMode = 1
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
        Me.txtColE9.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColE9.HankakuOnly = False
        Me.txtColE9.HighlightText = True
        Me.txtColE9.Location = New System.Drawing.Point(432, 189)
        Me.txtColE9.MaxLength = 20
        Me.txtColE9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE9.MustBe = False
        Me.txtColE9.Name = "txtColE9"
        Me.txtColE9.ObjectJpName = ""
        Me.txtColE9.Size = New System.Drawing.Size(120, 19)
        Me.txtColE9.TabIndex = 904
        Me.txtColE9.Tag = "txtColE"
        Me.txtColE9.Text = "0"
        Me.txtColE9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE9.TextMode = 1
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
        Me.txtColF9.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColF9.HankakuOnly = False
        Me.txtColF9.HighlightText = True
        Me.txtColF9.Location = New System.Drawing.Point(552, 189)
        Me.txtColF9.MaxLength = 20
        Me.txtColF9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF9.MustBe = False
        Me.txtColF9.Name = "txtColF9"
        Me.txtColF9.ObjectJpName = ""
        Me.txtColF9.Size = New System.Drawing.Size(120, 19)
        Me.txtColF9.TabIndex = 905
        Me.txtColF9.Tag = "txtColF"
        Me.txtColF9.Text = "0"
        Me.txtColF9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF9.TextMode = 1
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
        Me.txtColH9.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColH9.HankakuOnly = False
        Me.txtColH9.HighlightText = True
        Me.txtColH9.Location = New System.Drawing.Point(792, 189)
        Me.txtColH9.MaxLength = 20
        Me.txtColH9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH9.MustBe = False
        Me.txtColH9.Name = "txtColH9"
        Me.txtColH9.ObjectJpName = ""
        Me.txtColH9.Size = New System.Drawing.Size(120, 19)
        Me.txtColH9.TabIndex = 907
        Me.txtColH9.Tag = "txtColH"
        Me.txtColH9.Text = "0"
        Me.txtColH9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColH9.TextMode = 1
        Me.txtColH9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH9.ZenkakuOnly = False
        '
        'txtColC8
        '
        Me.txtColC8.AllowLower = False
        Me.txtColC8.AllowNumber = False
        Me.txtColC8.AllowUpper = False
        Me.txtColC8.DecimalPlace = 0
        Me.txtColC8.FormatText = "###,###,###.##"
        Me.txtColC8.FractionMode = False
        Me.txtColC8.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColC8.HankakuOnly = False
        Me.txtColC8.HighlightText = True
        Me.txtColC8.Location = New System.Drawing.Point(140, 170)
        Me.txtColC8.MaxLength = 20
        Me.txtColC8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC8.MustBe = False
        Me.txtColC8.Name = "txtColC8"
        Me.txtColC8.ObjectJpName = ""
        Me.txtColC8.Size = New System.Drawing.Size(172, 19)
        Me.txtColC8.TabIndex = 802
        Me.txtColC8.Tag = "txtColC"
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
        Me.txtColD8.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColD8.HankakuOnly = False
        Me.txtColD8.HighlightText = True
        Me.txtColD8.Location = New System.Drawing.Point(312, 170)
        Me.txtColD8.MaxLength = 20
        Me.txtColD8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD8.MustBe = False
        Me.txtColD8.Name = "txtColD8"
        Me.txtColD8.ObjectJpName = ""
        Me.txtColD8.Size = New System.Drawing.Size(120, 19)
        Me.txtColD8.TabIndex = 803
        Me.txtColD8.Tag = "txtColD"
        Me.txtColD8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColD8.TextMode = 1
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
        Me.txtColE8.FractionType = IT2ShareInfo.Utility.FractType.None
        Me.txtColE8.HankakuOnly = False
        Me.txtColE8.HighlightText = True
        Me.txtColE8.Location = New System.Drawing.Point(432, 170)
        Me.txtColE8.MaxLength = 20
        Me.txtColE8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE8.MustBe = False
        Me.txtColE8.Name = "txtColE8"

    End Sub

End Class
