Partial Public Class FrmBaseDetailsIP
    Inherits System.Windows.Forms.Form

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '
        'txtColL1
        '
        Me.txtColL1.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColL1.ValueText = CType(0, Decimal)
        Me.txtColL1.ZenkakuOnly = False
        '
        'lblColL
        '
        Me.lblColL.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColL.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColL.Location = New System.Drawing.Point(880, 16)
        Me.lblColL.Name = "lblColL"
        Me.lblColL.Size = New System.Drawing.Size(80, 21)
        Me.lblColL.TabIndex = 1542
        Me.lblColL.Text = "状況"
        Me.lblColL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtColK15
        '
        Me.txtColK15.AllowLower = False
        Me.txtColK15.AllowNumber = False
        Me.txtColK15.AllowUpper = False
        Me.txtColK15.DecimalPlace = 0
        Me.txtColK15.FormatText = "###,###,##0.##"
        Me.txtColK15.FractionMode = False
        Me.txtColK15.FractionType = 1
        Me.txtColK15.HankakuOnly = False
        Me.txtColK15.HighlightText = True
        Me.txtColK15.Location = New System.Drawing.Point(776, 302)
        Me.txtColK15.MaxLength = 20
        Me.txtColK15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK15.MustBe = False
        Me.txtColK15.Name = "txtColK15"
        Me.txtColK15.ObjectJpName = ""
        Me.txtColK15.Size = New System.Drawing.Size(104, 19)
        Me.txtColK15.TabIndex = 1510
        Me.txtColK15.Tag = "txtColK"
        Me.txtColK15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColK15.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColK15.ValueText = CType(0, Decimal)
        Me.txtColK15.ZenkakuOnly = False
        '
        'txtColK14
        '
        Me.txtColK14.AllowLower = False
        Me.txtColK14.AllowNumber = False
        Me.txtColK14.AllowUpper = False
        Me.txtColK14.DecimalPlace = 0
        Me.txtColK14.FormatText = "###,###,##0.##"
        Me.txtColK14.FractionMode = False
        Me.txtColK14.FractionType = 1
        Me.txtColK14.HankakuOnly = False
        Me.txtColK14.HighlightText = True
        Me.txtColK14.Location = New System.Drawing.Point(776, 284)
        Me.txtColK14.MaxLength = 20
        Me.txtColK14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK14.MustBe = False
        Me.txtColK14.Name = "txtColK14"
        Me.txtColK14.ObjectJpName = ""
        Me.txtColK14.Size = New System.Drawing.Size(104, 19)
        Me.txtColK14.TabIndex = 1410
        Me.txtColK14.Tag = "txtColK"
        Me.txtColK14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColK14.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColK14.ValueText = CType(0, Decimal)
        Me.txtColK14.ZenkakuOnly = False
        '
        'txtColK13
        '
        Me.txtColK13.AllowLower = False
        Me.txtColK13.AllowNumber = False
        Me.txtColK13.AllowUpper = False
        Me.txtColK13.DecimalPlace = 0
        Me.txtColK13.FormatText = "###,###,##0.##"
        Me.txtColK13.FractionMode = False
        Me.txtColK13.FractionType = 1
        Me.txtColK13.HankakuOnly = False
        Me.txtColK13.HighlightText = True
        Me.txtColK13.Location = New System.Drawing.Point(776, 265)
        Me.txtColK13.MaxLength = 20
        Me.txtColK13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK13.MustBe = False
        Me.txtColK13.Name = "txtColK13"
        Me.txtColK13.ObjectJpName = ""
        Me.txtColK13.Size = New System.Drawing.Size(104, 19)
        Me.txtColK13.TabIndex = 1310
        Me.txtColK13.Tag = "txtColK"
        Me.txtColK13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColK13.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColK13.ValueText = CType(0, Decimal)
        Me.txtColK13.ZenkakuOnly = False
        '
        'txtColK12
        '
        Me.txtColK12.AllowLower = False
        Me.txtColK12.AllowNumber = False
        Me.txtColK12.AllowUpper = False
        Me.txtColK12.DecimalPlace = 0
        Me.txtColK12.FormatText = "###,###,##0.##"
        Me.txtColK12.FractionMode = False
        Me.txtColK12.FractionType = 1
        Me.txtColK12.HankakuOnly = False
        Me.txtColK12.HighlightText = True
        Me.txtColK12.Location = New System.Drawing.Point(776, 246)
        Me.txtColK12.MaxLength = 20
        Me.txtColK12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK12.MustBe = False
        Me.txtColK12.Name = "txtColK12"
        Me.txtColK12.ObjectJpName = ""
        Me.txtColK12.Size = New System.Drawing.Size(104, 19)
        Me.txtColK12.TabIndex = 1210
        Me.txtColK12.Tag = "txtColK"
        Me.txtColK12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColK12.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColK12.ValueText = CType(0, Decimal)
        Me.txtColK12.ZenkakuOnly = False
        '
        'txtColK11
        '
        Me.txtColK11.AllowLower = False
        Me.txtColK11.AllowNumber = False
        Me.txtColK11.AllowUpper = False
        Me.txtColK11.DecimalPlace = 0
        Me.txtColK11.FormatText = "###,###,##0.##"
        Me.txtColK11.FractionMode = False
        Me.txtColK11.FractionType = 1
        Me.txtColK11.HankakuOnly = False
        Me.txtColK11.HighlightText = True
        Me.txtColK11.Location = New System.Drawing.Point(776, 227)
        Me.txtColK11.MaxLength = 20
        Me.txtColK11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK11.MustBe = False
        Me.txtColK11.Name = "txtColK11"
        Me.txtColK11.ObjectJpName = ""
        Me.txtColK11.Size = New System.Drawing.Size(104, 19)
        Me.txtColK11.TabIndex = 1110
        Me.txtColK11.Tag = "txtColK"
        Me.txtColK11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColK11.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColK11.ValueText = CType(0, Decimal)
        Me.txtColK11.ZenkakuOnly = False
        '
        'txtColK10
        '
        Me.txtColK10.AllowLower = False
        Me.txtColK10.AllowNumber = False
        Me.txtColK10.AllowUpper = False
        Me.txtColK10.DecimalPlace = 0
        Me.txtColK10.FormatText = "###,###,##0.##"
        Me.txtColK10.FractionMode = False
        Me.txtColK10.FractionType = 1
        Me.txtColK10.HankakuOnly = False
        Me.txtColK10.HighlightText = True
        Me.txtColK10.Location = New System.Drawing.Point(776, 208)
        Me.txtColK10.MaxLength = 20
        Me.txtColK10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK10.MustBe = False
        Me.txtColK10.Name = "txtColK10"
        Me.txtColK10.ObjectJpName = ""
        Me.txtColK10.Size = New System.Drawing.Size(104, 19)
        Me.txtColK10.TabIndex = 1010
        Me.txtColK10.Tag = "txtColK"
        Me.txtColK10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColK10.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColK10.ValueText = CType(0, Decimal)
        Me.txtColK10.ZenkakuOnly = False
        '
        'txtColK9
        '
        Me.txtColK9.AllowLower = False
        Me.txtColK9.AllowNumber = False
        Me.txtColK9.AllowUpper = False
        Me.txtColK9.DecimalPlace = 0
        Me.txtColK9.FormatText = "###,###,##0.##"
        Me.txtColK9.FractionMode = False
        Me.txtColK9.FractionType = 1
        Me.txtColK9.HankakuOnly = False
        Me.txtColK9.HighlightText = True
        Me.txtColK9.Location = New System.Drawing.Point(776, 189)
        Me.txtColK9.MaxLength = 20
        Me.txtColK9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK9.MustBe = False
        Me.txtColK9.Name = "txtColK9"
        Me.txtColK9.ObjectJpName = ""
        Me.txtColK9.Size = New System.Drawing.Size(104, 19)
        Me.txtColK9.TabIndex = 910
        Me.txtColK9.Tag = "txtColK"
        Me.txtColK9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColK9.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColK9.ValueText = CType(0, Decimal)
        Me.txtColK9.ZenkakuOnly = False
        '
        'txtColK8
        '
        Me.txtColK8.AllowLower = False
        Me.txtColK8.AllowNumber = False
        Me.txtColK8.AllowUpper = False
        Me.txtColK8.DecimalPlace = 0
        Me.txtColK8.FormatText = "###,###,##0.##"
        Me.txtColK8.FractionMode = False
        Me.txtColK8.FractionType = 1
        Me.txtColK8.HankakuOnly = False
        Me.txtColK8.HighlightText = True
        Me.txtColK8.Location = New System.Drawing.Point(776, 170)
        Me.txtColK8.MaxLength = 20
        Me.txtColK8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK8.MustBe = False
        Me.txtColK8.Name = "txtColK8"
        Me.txtColK8.ObjectJpName = ""
        Me.txtColK8.Size = New System.Drawing.Size(104, 19)
        Me.txtColK8.TabIndex = 810
        Me.txtColK8.Tag = "txtColK"
        Me.txtColK8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColK8.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColK8.ValueText = CType(0, Decimal)
        Me.txtColK8.ZenkakuOnly = False
        '
        'txtColK7
        '
        Me.txtColK7.AllowLower = False
        Me.txtColK7.AllowNumber = False
        Me.txtColK7.AllowUpper = False
        Me.txtColK7.DecimalPlace = 0
        Me.txtColK7.FormatText = "###,###,##0.##"
        Me.txtColK7.FractionMode = False
        Me.txtColK7.FractionType = 1
        Me.txtColK7.HankakuOnly = False
        Me.txtColK7.HighlightText = True
        Me.txtColK7.Location = New System.Drawing.Point(776, 151)
        Me.txtColK7.MaxLength = 20
        Me.txtColK7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK7.MustBe = False
        Me.txtColK7.Name = "txtColK7"
        Me.txtColK7.ObjectJpName = ""
        Me.txtColK7.Size = New System.Drawing.Size(104, 19)
        Me.txtColK7.TabIndex = 710
        Me.txtColK7.Tag = "txtColK"
        Me.txtColK7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColK7.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColK7.ValueText = CType(0, Decimal)
        Me.txtColK7.ZenkakuOnly = False
        '
        'txtColK6
        '
        Me.txtColK6.AllowLower = False
        Me.txtColK6.AllowNumber = False
        Me.txtColK6.AllowUpper = False
        Me.txtColK6.DecimalPlace = 0
        Me.txtColK6.FormatText = "###,###,##0.##"
        Me.txtColK6.FractionMode = False
        Me.txtColK6.FractionType = 1
        Me.txtColK6.HankakuOnly = False
        Me.txtColK6.HighlightText = True
        Me.txtColK6.Location = New System.Drawing.Point(776, 132)
        Me.txtColK6.MaxLength = 20
        Me.txtColK6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK6.MustBe = False
        Me.txtColK6.Name = "txtColK6"
        Me.txtColK6.ObjectJpName = ""
        Me.txtColK6.Size = New System.Drawing.Size(104, 19)
        Me.txtColK6.TabIndex = 610
        Me.txtColK6.Tag = "txtColK"
        Me.txtColK6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColK6.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColK6.ValueText = CType(0, Decimal)
        Me.txtColK6.ZenkakuOnly = False
        '
        'txtColK5
        '
        Me.txtColK5.AllowLower = False
        Me.txtColK5.AllowNumber = False
        Me.txtColK5.AllowUpper = False
        Me.txtColK5.DecimalPlace = 0
        Me.txtColK5.FormatText = "###,###,##0.##"
        Me.txtColK5.FractionMode = False
        Me.txtColK5.FractionType = 1
        Me.txtColK5.HankakuOnly = False
        Me.txtColK5.HighlightText = True
        Me.txtColK5.Location = New System.Drawing.Point(776, 113)
        Me.txtColK5.MaxLength = 20
        Me.txtColK5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK5.MustBe = False
        Me.txtColK5.Name = "txtColK5"
        Me.txtColK5.ObjectJpName = ""
        Me.txtColK5.Size = New System.Drawing.Size(104, 19)
        Me.txtColK5.TabIndex = 510
        Me.txtColK5.Tag = "txtColK"
        Me.txtColK5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColK5.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColK5.ValueText = CType(0, Decimal)
        Me.txtColK5.ZenkakuOnly = False
        '
        'txtColK4
        '
        Me.txtColK4.AllowLower = False
        Me.txtColK4.AllowNumber = False
        Me.txtColK4.AllowUpper = False
        Me.txtColK4.DecimalPlace = 0
        Me.txtColK4.FormatText = "###,###,##0.##"
        Me.txtColK4.FractionMode = False
        Me.txtColK4.FractionType = 1
        Me.txtColK4.HankakuOnly = False
        Me.txtColK4.HighlightText = True
        Me.txtColK4.Location = New System.Drawing.Point(776, 94)
        Me.txtColK4.MaxLength = 20
        Me.txtColK4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK4.MustBe = False
        Me.txtColK4.Name = "txtColK4"
        Me.txtColK4.ObjectJpName = ""
        Me.txtColK4.Size = New System.Drawing.Size(104, 19)
        Me.txtColK4.TabIndex = 410
        Me.txtColK4.Tag = "txtColK"
        Me.txtColK4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColK4.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColK4.ValueText = CType(0, Decimal)
        Me.txtColK4.ZenkakuOnly = False
        '
        'txtColK3
        '
        Me.txtColK3.AllowLower = False
        Me.txtColK3.AllowNumber = False
        Me.txtColK3.AllowUpper = False
        Me.txtColK3.DecimalPlace = 0
        Me.txtColK3.FormatText = "###,###,##0.##"
        Me.txtColK3.FractionMode = False
        Me.txtColK3.FractionType = 1
        Me.txtColK3.HankakuOnly = False
        Me.txtColK3.HighlightText = True
        Me.txtColK3.Location = New System.Drawing.Point(776, 75)
        Me.txtColK3.MaxLength = 20
        Me.txtColK3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK3.MustBe = False
        Me.txtColK3.Name = "txtColK3"
        Me.txtColK3.ObjectJpName = ""
        Me.txtColK3.Size = New System.Drawing.Size(104, 19)
        Me.txtColK3.TabIndex = 310
        Me.txtColK3.Tag = "txtColK"
        Me.txtColK3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColK3.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColK3.ValueText = CType(0, Decimal)
        Me.txtColK3.ZenkakuOnly = False
        '
        'txtColK2
        '
        Me.txtColK2.AllowLower = False
        Me.txtColK2.AllowNumber = False
        Me.txtColK2.AllowUpper = False
        Me.txtColK2.DecimalPlace = 0
        Me.txtColK2.FormatText = "###,###,##0.##"
        Me.txtColK2.FractionMode = False
        Me.txtColK2.FractionType = 1
        Me.txtColK2.HankakuOnly = False
        Me.txtColK2.HighlightText = True
        Me.txtColK2.Location = New System.Drawing.Point(776, 56)
        Me.txtColK2.MaxLength = 20
        Me.txtColK2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK2.MustBe = False
        Me.txtColK2.Name = "txtColK2"
        Me.txtColK2.ObjectJpName = ""
        Me.txtColK2.Size = New System.Drawing.Size(104, 19)
        Me.txtColK2.TabIndex = 210
        Me.txtColK2.Tag = "txtColK"
        Me.txtColK2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColK2.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColK2.ValueText = CType(0, Decimal)
        Me.txtColK2.ZenkakuOnly = False
        '
        'txtColK1
        '
        Me.txtColK1.AllowLower = False
        Me.txtColK1.AllowNumber = False
        Me.txtColK1.AllowUpper = False
        Me.txtColK1.DecimalPlace = 0
        Me.txtColK1.FormatText = "###,###,##0.##"
        Me.txtColK1.FractionMode = False
        Me.txtColK1.FractionType = 1
        Me.txtColK1.HankakuOnly = False
        Me.txtColK1.HighlightText = True
        Me.txtColK1.Location = New System.Drawing.Point(776, 37)
        Me.txtColK1.MaxLength = 20
        Me.txtColK1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK1.MustBe = False
        Me.txtColK1.Name = "txtColK1"
        Me.txtColK1.ObjectJpName = ""
        Me.txtColK1.Size = New System.Drawing.Size(104, 19)
        Me.txtColK1.TabIndex = 110
        Me.txtColK1.Tag = "txtColK"
        Me.txtColK1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColK1.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColK1.ValueText = CType(0, Decimal)
        Me.txtColK1.ZenkakuOnly = False
        '
        'lblColK
        '
        Me.lblColK.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColK.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColK.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColK.Location = New System.Drawing.Point(776, 16)
        Me.lblColK.Name = "lblColK"
        Me.lblColK.Size = New System.Drawing.Size(104, 21)
        Me.lblColK.TabIndex = 1526
        Me.lblColK.Text = "支払内容(名称)"
        Me.lblColK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColJ
        '
        Me.lblColJ.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColJ.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColJ.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColJ.Location = New System.Drawing.Point(680, 16)
        Me.lblColJ.Name = "lblColJ"
        Me.lblColJ.Size = New System.Drawing.Size(96, 21)
        Me.lblColJ.TabIndex = 1509
        Me.lblColJ.Text = "支払内容(個別)"
        Me.lblColJ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColG
        '
        Me.lblColG.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColG.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColG.Location = New System.Drawing.Point(432, 16)
        Me.lblColG.Name = "lblColG"
        Me.lblColG.Size = New System.Drawing.Size(88, 21)
        Me.lblColG.TabIndex = 502
        Me.lblColG.Text = "支払金額"
        Me.lblColG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.txtColC15.Location = New System.Drawing.Point(112, 302)
        Me.txtColC15.MaxLength = 20
        Me.txtColC15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC15.MustBe = False
        Me.txtColC15.Name = "txtColC15"
        Me.txtColC15.ObjectJpName = ""
        Me.txtColC15.Size = New System.Drawing.Size(72, 19)
        Me.txtColC15.TabIndex = 1502
        Me.txtColC15.Tag = "txtColC"
        Me.txtColC15.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColC15.ValueText = CType(0, Decimal)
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
        Me.txtColD15.Location = New System.Drawing.Point(184, 302)
        Me.txtColD15.MaxLength = 20
        Me.txtColD15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD15.MustBe = False
        Me.txtColD15.Name = "txtColD15"
        Me.txtColD15.ObjectJpName = ""
        Me.txtColD15.Size = New System.Drawing.Size(80, 19)
        Me.txtColD15.TabIndex = 1503
        Me.txtColD15.Tag = "txtColD"
        Me.txtColD15.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColD15.ValueText = CType(0, Decimal)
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
        Me.txtColE15.Location = New System.Drawing.Point(264, 302)
        Me.txtColE15.MaxLength = 20
        Me.txtColE15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE15.MustBe = False
        Me.txtColE15.Name = "txtColE15"
        Me.txtColE15.ObjectJpName = ""
        Me.txtColE15.Size = New System.Drawing.Size(80, 19)
        Me.txtColE15.TabIndex = 1504
        Me.txtColE15.Tag = "txtColE"
        Me.txtColE15.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColE15.ValueText = CType(0, Decimal)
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
        Me.txtColF15.Location = New System.Drawing.Point(344, 302)
        Me.txtColF15.MaxLength = 20
        Me.txtColF15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF15.MustBe = False
        Me.txtColF15.Name = "txtColF15"
        Me.txtColF15.ObjectJpName = ""
        Me.txtColF15.Size = New System.Drawing.Size(88, 19)
        Me.txtColF15.TabIndex = 1505
        Me.txtColF15.Tag = "txtColF"
        Me.txtColF15.Text = "0"
        Me.txtColF15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF15.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Numeric
        Me.txtColF15.ValueText = CType(0, Decimal)
        Me.txtColF15.ZenkakuOnly = False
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
        Me.txtColC14.Location = New System.Drawing.Point(112, 284)
        Me.txtColC14.MaxLength = 20
        Me.txtColC14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC14.MustBe = False
        Me.txtColC14.Name = "txtColC14"
        Me.txtColC14.ObjectJpName = ""
        Me.txtColC14.Size = New System.Drawing.Size(72, 19)
        Me.txtColC14.TabIndex = 1402
        Me.txtColC14.Tag = "txtColC"
        Me.txtColC14.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColC14.ValueText = CType(0, Decimal)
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
        Me.txtColD14.Location = New System.Drawing.Point(184, 284)
        Me.txtColD14.MaxLength = 20
        Me.txtColD14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD14.MustBe = False
        Me.txtColD14.Name = "txtColD14"
        Me.txtColD14.ObjectJpName = ""
        Me.txtColD14.Size = New System.Drawing.Size(80, 19)
        Me.txtColD14.TabIndex = 1403
        Me.txtColD14.Tag = "txtColD"
        Me.txtColD14.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColD14.ValueText = CType(0, Decimal)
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
        Me.txtColE14.Location = New System.Drawing.Point(264, 284)
        Me.txtColE14.MaxLength = 20
        Me.txtColE14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE14.MustBe = False
        Me.txtColE14.Name = "txtColE14"
        Me.txtColE14.ObjectJpName = ""
        Me.txtColE14.Size = New System.Drawing.Size(80, 19)
        Me.txtColE14.TabIndex = 1404
        Me.txtColE14.Tag = "txtColE"
        Me.txtColE14.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColE14.ValueText = CType(0, Decimal)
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
        Me.txtColF14.Location = New System.Drawing.Point(344, 284)
        Me.txtColF14.MaxLength = 20
        Me.txtColF14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF14.MustBe = False
        Me.txtColF14.Name = "txtColF14"
        Me.txtColF14.ObjectJpName = ""
        Me.txtColF14.Size = New System.Drawing.Size(88, 19)
        Me.txtColF14.TabIndex = 1405
        Me.txtColF14.Tag = "txtColF"
        Me.txtColF14.Text = "0"
        Me.txtColF14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF14.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Numeric
        Me.txtColF14.ValueText = CType(0, Decimal)
        Me.txtColF14.ZenkakuOnly = False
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
        Me.txtColC13.Location = New System.Drawing.Point(112, 265)
        Me.txtColC13.MaxLength = 20
        Me.txtColC13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC13.MustBe = False
        Me.txtColC13.Name = "txtColC13"
        Me.txtColC13.ObjectJpName = ""
        Me.txtColC13.Size = New System.Drawing.Size(72, 19)
        Me.txtColC13.TabIndex = 1302
        Me.txtColC13.Tag = "txtColC"
        Me.txtColC13.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColC13.ValueText = CType(0, Decimal)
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
        Me.txtColD13.Location = New System.Drawing.Point(184, 265)
        Me.txtColD13.MaxLength = 20
        Me.txtColD13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD13.MustBe = False
        Me.txtColD13.Name = "txtColD13"
        Me.txtColD13.ObjectJpName = ""
        Me.txtColD13.Size = New System.Drawing.Size(80, 19)
        Me.txtColD13.TabIndex = 1303
        Me.txtColD13.Tag = "txtColD"
        Me.txtColD13.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColD13.ValueText = CType(0, Decimal)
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
        Me.txtColE13.Location = New System.Drawing.Point(264, 265)
        Me.txtColE13.MaxLength = 20
        Me.txtColE13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE13.MustBe = False
        Me.txtColE13.Name = "txtColE13"
        Me.txtColE13.ObjectJpName = ""
        Me.txtColE13.Size = New System.Drawing.Size(80, 19)
        Me.txtColE13.TabIndex = 1304
        Me.txtColE13.Tag = "txtColE"
        Me.txtColE13.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColE13.ValueText = CType(0, Decimal)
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
        Me.txtColF13.Location = New System.Drawing.Point(344, 265)
        Me.txtColF13.MaxLength = 20
        Me.txtColF13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF13.MustBe = False
        Me.txtColF13.Name = "txtColF13"
        Me.txtColF13.ObjectJpName = ""
        Me.txtColF13.Size = New System.Drawing.Size(88, 19)
        Me.txtColF13.TabIndex = 1305
        Me.txtColF13.Tag = "txtColF"
        Me.txtColF13.Text = "0"
        Me.txtColF13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF13.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Numeric
        Me.txtColF13.ValueText = CType(0, Decimal)
        Me.txtColF13.ZenkakuOnly = False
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
        Me.txtColC12.Location = New System.Drawing.Point(112, 246)
        Me.txtColC12.MaxLength = 20
        Me.txtColC12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC12.MustBe = False
        Me.txtColC12.Name = "txtColC12"
        Me.txtColC12.ObjectJpName = ""
        Me.txtColC12.Size = New System.Drawing.Size(72, 19)
        Me.txtColC12.TabIndex = 1202
        Me.txtColC12.Tag = "txtColC"
        Me.txtColC12.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColC12.ValueText = CType(0, Decimal)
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
        Me.txtColD12.Location = New System.Drawing.Point(184, 246)
        Me.txtColD12.MaxLength = 20
        Me.txtColD12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD12.MustBe = False
        Me.txtColD12.Name = "txtColD12"
        Me.txtColD12.ObjectJpName = ""
        Me.txtColD12.Size = New System.Drawing.Size(80, 19)
        Me.txtColD12.TabIndex = 1203
        Me.txtColD12.Tag = "txtColD"
        Me.txtColD12.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColD12.ValueText = CType(0, Decimal)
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
        Me.txtColE12.Location = New System.Drawing.Point(264, 246)
        Me.txtColE12.MaxLength = 20
        Me.txtColE12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE12.MustBe = False
        Me.txtColE12.Name = "txtColE12"
        Me.txtColE12.ObjectJpName = ""
        Me.txtColE12.Size = New System.Drawing.Size(80, 19)
        Me.txtColE12.TabIndex = 1204
        Me.txtColE12.Tag = "txtColE"
        Me.txtColE12.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColE12.ValueText = CType(0, Decimal)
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
        Me.txtColF12.Location = New System.Drawing.Point(344, 246)
        Me.txtColF12.MaxLength = 20
        Me.txtColF12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF12.MustBe = False
        Me.txtColF12.Name = "txtColF12"
        Me.txtColF12.ObjectJpName = ""
        Me.txtColF12.Size = New System.Drawing.Size(88, 19)
        Me.txtColF12.TabIndex = 1205
        Me.txtColF12.Tag = "txtColF"
        Me.txtColF12.Text = "0"
        Me.txtColF12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF12.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Numeric
        Me.txtColF12.ValueText = CType(0, Decimal)
        Me.txtColF12.ZenkakuOnly = False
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
        Me.txtColC11.Location = New System.Drawing.Point(112, 227)
        Me.txtColC11.MaxLength = 20
        Me.txtColC11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC11.MustBe = False
        Me.txtColC11.Name = "txtColC11"
        Me.txtColC11.ObjectJpName = ""
        Me.txtColC11.Size = New System.Drawing.Size(72, 19)
        Me.txtColC11.TabIndex = 1102
        Me.txtColC11.Tag = "txtColC"
        Me.txtColC11.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColC11.ValueText = CType(0, Decimal)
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
        Me.txtColD11.Location = New System.Drawing.Point(184, 227)
        Me.txtColD11.MaxLength = 20
        Me.txtColD11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD11.MustBe = False
        Me.txtColD11.Name = "txtColD11"
        Me.txtColD11.ObjectJpName = ""
        Me.txtColD11.Size = New System.Drawing.Size(80, 19)
        Me.txtColD11.TabIndex = 1103
        Me.txtColD11.Tag = "txtColD"
        Me.txtColD11.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColD11.ValueText = CType(0, Decimal)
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
        Me.txtColE11.Location = New System.Drawing.Point(264, 227)
        Me.txtColE11.MaxLength = 20
        Me.txtColE11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE11.MustBe = False
        Me.txtColE11.Name = "txtColE11"
        Me.txtColE11.ObjectJpName = ""
        Me.txtColE11.Size = New System.Drawing.Size(80, 19)
        Me.txtColE11.TabIndex = 1104
        Me.txtColE11.Tag = "txtColE"
        Me.txtColE11.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColE11.ValueText = CType(0, Decimal)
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
        Me.txtColF11.Location = New System.Drawing.Point(344, 227)
        Me.txtColF11.MaxLength = 20
        Me.txtColF11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF11.MustBe = False
        Me.txtColF11.Name = "txtColF11"
        Me.txtColF11.ObjectJpName = ""
        Me.txtColF11.Size = New System.Drawing.Size(88, 19)
        Me.txtColF11.TabIndex = 1105
        Me.txtColF11.Tag = "txtColF"
        Me.txtColF11.Text = "0"
        Me.txtColF11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF11.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Numeric
        Me.txtColF11.ValueText = CType(0, Decimal)
        Me.txtColF11.ZenkakuOnly = False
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
        Me.txtColC10.Location = New System.Drawing.Point(112, 208)
        Me.txtColC10.MaxLength = 20
        Me.txtColC10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC10.MustBe = False
        Me.txtColC10.Name = "txtColC10"
        Me.txtColC10.ObjectJpName = ""
        Me.txtColC10.Size = New System.Drawing.Size(72, 19)
        Me.txtColC10.TabIndex = 1002
        Me.txtColC10.Tag = "txtColC"
        Me.txtColC10.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColC10.ValueText = CType(0, Decimal)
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
        Me.txtColD10.Location = New System.Drawing.Point(184, 208)
        Me.txtColD10.MaxLength = 20
        Me.txtColD10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD10.MustBe = False
        Me.txtColD10.Name = "txtColD10"
        Me.txtColD10.ObjectJpName = ""
        Me.txtColD10.Size = New System.Drawing.Size(80, 19)
        Me.txtColD10.TabIndex = 1003
        Me.txtColD10.Tag = "txtColD"
        Me.txtColD10.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColD10.ValueText = CType(0, Decimal)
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
        Me.txtColE10.Location = New System.Drawing.Point(264, 208)
        Me.txtColE10.MaxLength = 20
        Me.txtColE10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE10.MustBe = False
        Me.txtColE10.Name = "txtColE10"
        Me.txtColE10.ObjectJpName = ""
        Me.txtColE10.Size = New System.Drawing.Size(80, 19)
        Me.txtColE10.TabIndex = 1004
        Me.txtColE10.Tag = "txtColE"
        Me.txtColE10.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColE10.ValueText = CType(0, Decimal)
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
        Me.txtColF10.Location = New System.Drawing.Point(344, 208)
        Me.txtColF10.MaxLength = 20
        Me.txtColF10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF10.MustBe = False
        Me.txtColF10.Name = "txtColF10"
        Me.txtColF10.ObjectJpName = ""
        Me.txtColF10.Size = New System.Drawing.Size(88, 19)
        Me.txtColF10.TabIndex = 1005
        Me.txtColF10.Tag = "txtColF"
        Me.txtColF10.Text = "0"
        Me.txtColF10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF10.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Numeric
        Me.txtColF10.ValueText = CType(0, Decimal)
        Me.txtColF10.ZenkakuOnly = False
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
        Me.txtColC9.Location = New System.Drawing.Point(112, 189)
        Me.txtColC9.MaxLength = 20
        Me.txtColC9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC9.MustBe = False
        Me.txtColC9.Name = "txtColC9"
        Me.txtColC9.ObjectJpName = ""
        Me.txtColC9.Size = New System.Drawing.Size(72, 19)
        Me.txtColC9.TabIndex = 902
        Me.txtColC9.Tag = "txtColC"
        Me.txtColC9.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColC9.ValueText = CType(0, Decimal)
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
        Me.txtColD9.Location = New System.Drawing.Point(184, 189)
        Me.txtColD9.MaxLength = 20
        Me.txtColD9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD9.MustBe = False
        Me.txtColD9.Name = "txtColD9"
        Me.txtColD9.ObjectJpName = ""
        Me.txtColD9.Size = New System.Drawing.Size(80, 19)
        Me.txtColD9.TabIndex = 903
        Me.txtColD9.Tag = "txtColD"
        Me.txtColD9.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColD9.ValueText = CType(0, Decimal)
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
        Me.txtColE9.Location = New System.Drawing.Point(264, 189)
        Me.txtColE9.MaxLength = 20
        Me.txtColE9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE9.MustBe = False
        Me.txtColE9.Name = "txtColE9"
        Me.txtColE9.ObjectJpName = ""
        Me.txtColE9.Size = New System.Drawing.Size(80, 19)
        Me.txtColE9.TabIndex = 904
        Me.txtColE9.Tag = "txtColE"
        Me.txtColE9.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColE9.ValueText = CType(0, Decimal)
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
        Me.txtColF9.Location = New System.Drawing.Point(344, 189)
        Me.txtColF9.MaxLength = 20
        Me.txtColF9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF9.MustBe = False
        Me.txtColF9.Name = "txtColF9"
        Me.txtColF9.ObjectJpName = ""
        Me.txtColF9.Size = New System.Drawing.Size(88, 19)
        Me.txtColF9.TabIndex = 905
        Me.txtColF9.Tag = "txtColF"
        Me.txtColF9.Text = "0"
        Me.txtColF9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF9.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Numeric
        Me.txtColF9.ValueText = CType(0, Decimal)
        Me.txtColF9.ZenkakuOnly = False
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
        Me.txtColC8.Location = New System.Drawing.Point(112, 170)
        Me.txtColC8.MaxLength = 20
        Me.txtColC8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC8.MustBe = False
        Me.txtColC8.Name = "txtColC8"
        Me.txtColC8.ObjectJpName = ""
        Me.txtColC8.Size = New System.Drawing.Size(72, 19)
        Me.txtColC8.TabIndex = 802
        Me.txtColC8.Tag = "txtColC"
        Me.txtColC8.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColC8.ValueText = CType(0, Decimal)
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
        Me.txtColD8.Location = New System.Drawing.Point(184, 170)
        Me.txtColD8.MaxLength = 20
        Me.txtColD8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD8.MustBe = False
        Me.txtColD8.Name = "txtColD8"
        Me.txtColD8.ObjectJpName = ""
        Me.txtColD8.Size = New System.Drawing.Size(80, 19)
        Me.txtColD8.TabIndex = 803
        Me.txtColD8.Tag = "txtColD"
        Me.txtColD8.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColD8.ValueText = CType(0, Decimal)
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
        Me.txtColE8.Location = New System.Drawing.Point(264, 170)
        Me.txtColE8.MaxLength = 20
        Me.txtColE8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE8.MustBe = False
        Me.txtColE8.Name = "txtColE8"
        Me.txtColE8.ObjectJpName = ""
        Me.txtColE8.Size = New System.Drawing.Size(80, 19)
        Me.txtColE8.TabIndex = 804
        Me.txtColE8.Tag = "txtColE"
        Me.txtColE8.TextMode = WeldeVio.IT2TextBox.TextModeInfo.BLK_Alphanumeric
        Me.txtColE8.ValueText = CType(0, Decimal)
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
        Me.txtColF8.Location = New System.Drawing.Point(344, 170)
        Me.txtColF8.MaxLength = 20
        Me.txtColF8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF8.MustBe = False
        Me.txtColF8.Name = "txtColF8"
        Me.txtColF8.ObjectJpName = ""
    End Sub

End Class
