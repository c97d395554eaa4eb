Partial Public Class ClsITA024
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        '
        'numBaikin3
        '
        Me.numBaikin3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin3.Visible = False
        '
        'numBaikin2
        '
        Me.numBaikin2.AutoSize = False
        Me.numBaikin2.DecimalPlace = 3
        Me.numBaikin2.Enabled = False
        Me.numBaikin2.FormatText = "#,###.###"
        Me.numBaikin2.HighlightText = True
        Me.numBaikin2.Location = New System.Drawing.Point(928, 160)
        Me.numBaikin2.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin2.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin2.Name = "numBaikin2"
        Me.numBaikin2.ReadOnly = True
        Me.numBaikin2.Size = New System.Drawing.Size(10, 20)
        Me.numBaikin2.TabIndex = 556
        Me.numBaikin2.TabStop = False
        Me.numBaikin2.Text = ""
        Me.numBaikin2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin2.Visible = False
        '
        'numBaikin1
        '
        Me.numBaikin1.AutoSize = False
        Me.numBaikin1.DecimalPlace = 3
        Me.numBaikin1.Enabled = False
        Me.numBaikin1.FormatText = "#,###.###"
        Me.numBaikin1.HighlightText = True
        Me.numBaikin1.Location = New System.Drawing.Point(929, 97)
        Me.numBaikin1.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin1.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin1.Name = "numBaikin1"
        Me.numBaikin1.ReadOnly = True
        Me.numBaikin1.Size = New System.Drawing.Size(10, 20)
        Me.numBaikin1.TabIndex = 555
        Me.numBaikin1.TabStop = False
        Me.numBaikin1.Text = ""
        Me.numBaikin1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin1.Visible = False
        '
        'numBaitan7
        '
        Me.numBaitan7.AutoSize = False
        Me.numBaitan7.DecimalPlace = 3
        Me.numBaitan7.Enabled = False
        Me.numBaitan7.FormatText = "#,###.###"
        Me.numBaitan7.HighlightText = True
        Me.numBaitan7.Location = New System.Drawing.Point(928, 452)
        Me.numBaitan7.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan7.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan7.Name = "numBaitan7"
        Me.numBaitan7.ReadOnly = True
        Me.numBaitan7.Size = New System.Drawing.Size(10, 20)
        Me.numBaitan7.TabIndex = 554
        Me.numBaitan7.TabStop = False
        Me.numBaitan7.Text = ""
        Me.numBaitan7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan7.Visible = False
        '
        'numBaitan6
        '
        Me.numBaitan6.AutoSize = False
        Me.numBaitan6.DecimalPlace = 3
        Me.numBaitan6.Enabled = False
        Me.numBaitan6.FormatText = "#,###.###"
        Me.numBaitan6.HighlightText = True
        Me.numBaitan6.Location = New System.Drawing.Point(930, 390)
        Me.numBaitan6.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan6.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan6.Name = "numBaitan6"
        Me.numBaitan6.ReadOnly = True
        Me.numBaitan6.Size = New System.Drawing.Size(10, 20)
        Me.numBaitan6.TabIndex = 553
        Me.numBaitan6.TabStop = False
        Me.numBaitan6.Text = ""
        Me.numBaitan6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan6.Visible = False
        '
        'numBaitan5
        '
        Me.numBaitan5.AutoSize = False
        Me.numBaitan5.DecimalPlace = 3
        Me.numBaitan5.Enabled = False
        Me.numBaitan5.FormatText = "#,###.###"
        Me.numBaitan5.HighlightText = True
        Me.numBaitan5.Location = New System.Drawing.Point(928, 326)
        Me.numBaitan5.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan5.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan5.Name = "numBaitan5"
        Me.numBaitan5.ReadOnly = True
        Me.numBaitan5.Size = New System.Drawing.Size(10, 20)
        Me.numBaitan5.TabIndex = 552
        Me.numBaitan5.TabStop = False
        Me.numBaitan5.Text = ""
        Me.numBaitan5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan5.Visible = False
        '
        'numBaitan4
        '
        Me.numBaitan4.AutoSize = False
        Me.numBaitan4.DecimalPlace = 3
        Me.numBaitan4.Enabled = False
        Me.numBaitan4.FormatText = "#,###.###"
        Me.numBaitan4.HighlightText = True
        Me.numBaitan4.Location = New System.Drawing.Point(928, 264)
        Me.numBaitan4.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan4.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan4.Name = "numBaitan4"
        Me.numBaitan4.ReadOnly = True
        Me.numBaitan4.Size = New System.Drawing.Size(10, 20)
        Me.numBaitan4.TabIndex = 551
        Me.numBaitan4.TabStop = False
        Me.numBaitan4.Text = ""
        Me.numBaitan4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan4.Visible = False
        '
        'numBaitan3
        '
        Me.numBaitan3.AutoSize = False
        Me.numBaitan3.DecimalPlace = 3
        Me.numBaitan3.Enabled = False
        Me.numBaitan3.FormatText = "#,###.###"
        Me.numBaitan3.HighlightText = True
        Me.numBaitan3.Location = New System.Drawing.Point(928, 202)
        Me.numBaitan3.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan3.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan3.Name = "numBaitan3"
        Me.numBaitan3.ReadOnly = True
        Me.numBaitan3.Size = New System.Drawing.Size(10, 20)
        Me.numBaitan3.TabIndex = 550
        Me.numBaitan3.TabStop = False
        Me.numBaitan3.Text = ""
        Me.numBaitan3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan3.Visible = False
        '
        'numBaitan2
        '
        Me.numBaitan2.AutoSize = False
        Me.numBaitan2.DecimalPlace = 3
        Me.numBaitan2.Enabled = False
        Me.numBaitan2.FormatText = "#,###.###"
        Me.numBaitan2.HighlightText = True
        Me.numBaitan2.Location = New System.Drawing.Point(928, 140)
        Me.numBaitan2.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan2.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan2.Name = "numBaitan2"
        Me.numBaitan2.ReadOnly = True
        Me.numBaitan2.Size = New System.Drawing.Size(10, 20)
        Me.numBaitan2.TabIndex = 549
        Me.numBaitan2.TabStop = False
        Me.numBaitan2.Text = ""
        Me.numBaitan2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan2.Visible = False
        '
        'numBaitan1
        '
        Me.numBaitan1.AutoSize = False
        Me.numBaitan1.DecimalPlace = 3
        Me.numBaitan1.Enabled = False
        Me.numBaitan1.FormatText = "#,###.###"
        Me.numBaitan1.HighlightText = True
        Me.numBaitan1.Location = New System.Drawing.Point(929, 78)
        Me.numBaitan1.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaitan1.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaitan1.Name = "numBaitan1"
        Me.numBaitan1.ReadOnly = True
        Me.numBaitan1.Size = New System.Drawing.Size(10, 20)
        Me.numBaitan1.TabIndex = 548
        Me.numBaitan1.TabStop = False
        Me.numBaitan1.Text = ""
        Me.numBaitan1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaitan1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaitan1.Visible = False
        '
        'lblJanCD7
        '
        Me.lblJanCD7.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblJanCD7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD7.Location = New System.Drawing.Point(95, 452)
        Me.lblJanCD7.Name = "lblJanCD7"
        Me.lblJanCD7.Size = New System.Drawing.Size(116, 20)
        Me.lblJanCD7.TabIndex = 547
        Me.lblJanCD7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJanCD6
        '
        Me.lblJanCD6.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblJanCD6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD6.Location = New System.Drawing.Point(95, 390)
        Me.lblJanCD6.Name = "lblJanCD6"
        Me.lblJanCD6.Size = New System.Drawing.Size(116, 20)
        Me.lblJanCD6.TabIndex = 546
        Me.lblJanCD6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJanCD5
        '
        Me.lblJanCD5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblJanCD5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD5.Location = New System.Drawing.Point(95, 326)
        Me.lblJanCD5.Name = "lblJanCD5"
        Me.lblJanCD5.Size = New System.Drawing.Size(116, 20)
        Me.lblJanCD5.TabIndex = 545
        Me.lblJanCD5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJanCD4
        '
        Me.lblJanCD4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblJanCD4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD4.Location = New System.Drawing.Point(95, 264)
        Me.lblJanCD4.Name = "lblJanCD4"
        Me.lblJanCD4.Size = New System.Drawing.Size(116, 20)
        Me.lblJanCD4.TabIndex = 544
        Me.lblJanCD4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJanCD3
        '
        Me.lblJanCD3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblJanCD3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD3.Location = New System.Drawing.Point(95, 202)
        Me.lblJanCD3.Name = "lblJanCD3"
        Me.lblJanCD3.Size = New System.Drawing.Size(116, 20)
        Me.lblJanCD3.TabIndex = 543
        Me.lblJanCD3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJanCD2
        '
        Me.lblJanCD2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblJanCD2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD2.Location = New System.Drawing.Point(95, 140)
        Me.lblJanCD2.Name = "lblJanCD2"
        Me.lblJanCD2.Size = New System.Drawing.Size(116, 20)
        Me.lblJanCD2.TabIndex = 542
        Me.lblJanCD2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJanCD1
        '
        Me.lblJanCD1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.lblJanCD1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD1.Location = New System.Drawing.Point(95, 78)
        Me.lblJanCD1.Name = "lblJanCD1"
        Me.lblJanCD1.Size = New System.Drawing.Size(116, 20)
        Me.lblJanCD1.TabIndex = 541
        Me.lblJanCD1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSeizoubi7
        '
        Me.txtSeizoubi7.AllowLower = False
        Me.txtSeizoubi7.AllowNumber = False
        Me.txtSeizoubi7.AllowUpper = False
        Me.txtSeizoubi7.AutoSize = False
        Me.txtSeizoubi7.HankakuOnly = True
        Me.txtSeizoubi7.HighlightText = True
        Me.txtSeizoubi7.Location = New System.Drawing.Point(7, 472)
        Me.txtSeizoubi7.MaxLength = 8
        Me.txtSeizoubi7.Name = "txtSeizoubi7"
        Me.txtSeizoubi7.Size = New System.Drawing.Size(88, 20)
        Me.txtSeizoubi7.TabIndex = 155
        Me.txtSeizoubi7.Text = ""
        Me.txtSeizoubi7.ZenkakuOnly = False
        '
        'txtSeizoubi6
        '
        Me.txtSeizoubi6.AllowLower = False
        Me.txtSeizoubi6.AllowNumber = False
        Me.txtSeizoubi6.AllowUpper = False
        Me.txtSeizoubi6.AutoSize = False
        Me.txtSeizoubi6.HankakuOnly = True
        Me.txtSeizoubi6.HighlightText = True
        Me.txtSeizoubi6.Location = New System.Drawing.Point(7, 410)
        Me.txtSeizoubi6.MaxLength = 8
        Me.txtSeizoubi6.Name = "txtSeizoubi6"
        Me.txtSeizoubi6.Size = New System.Drawing.Size(88, 20)
        Me.txtSeizoubi6.TabIndex = 130
        Me.txtSeizoubi6.Text = ""
        Me.txtSeizoubi6.ZenkakuOnly = False
        '
        'txtSeizoubi5
        '
        Me.txtSeizoubi5.AllowLower = False
        Me.txtSeizoubi5.AllowNumber = False
        Me.txtSeizoubi5.AllowUpper = False
        Me.txtSeizoubi5.AutoSize = False
        Me.txtSeizoubi5.HankakuOnly = True
        Me.txtSeizoubi5.HighlightText = True
        Me.txtSeizoubi5.Location = New System.Drawing.Point(7, 346)
        Me.txtSeizoubi5.MaxLength = 8
        Me.txtSeizoubi5.Name = "txtSeizoubi5"
        Me.txtSeizoubi5.Size = New System.Drawing.Size(88, 20)
        Me.txtSeizoubi5.TabIndex = 107
        Me.txtSeizoubi5.Text = ""
        Me.txtSeizoubi5.ZenkakuOnly = False
        '
        'txtSeizoubi4
        '
        Me.txtSeizoubi4.AllowLower = False
        Me.txtSeizoubi4.AllowNumber = False
        Me.txtSeizoubi4.AllowUpper = False
        Me.txtSeizoubi4.AutoSize = False
        Me.txtSeizoubi4.HankakuOnly = True
        Me.txtSeizoubi4.HighlightText = True
        Me.txtSeizoubi4.Location = New System.Drawing.Point(7, 284)
        Me.txtSeizoubi4.MaxLength = 8
        Me.txtSeizoubi4.Name = "txtSeizoubi4"
        Me.txtSeizoubi4.Size = New System.Drawing.Size(88, 20)
        Me.txtSeizoubi4.TabIndex = 82
        Me.txtSeizoubi4.Text = ""
        Me.txtSeizoubi4.ZenkakuOnly = False
        '
        'txtSeizoubi3
        '
        Me.txtSeizoubi3.AllowLower = False
        Me.txtSeizoubi3.AllowNumber = False
        Me.txtSeizoubi3.AllowUpper = False
        Me.txtSeizoubi3.AutoSize = False
        Me.txtSeizoubi3.HankakuOnly = True
        Me.txtSeizoubi3.HighlightText = True
        Me.txtSeizoubi3.Location = New System.Drawing.Point(7, 222)
        Me.txtSeizoubi3.MaxLength = 8
        Me.txtSeizoubi3.Name = "txtSeizoubi3"
        Me.txtSeizoubi3.Size = New System.Drawing.Size(88, 20)
        Me.txtSeizoubi3.TabIndex = 57
        Me.txtSeizoubi3.Text = ""
        Me.txtSeizoubi3.ZenkakuOnly = False
        '
        'txtSeizoubi2
        '
        Me.txtSeizoubi2.AllowLower = False
        Me.txtSeizoubi2.AllowNumber = False
        Me.txtSeizoubi2.AllowUpper = False
        Me.txtSeizoubi2.AutoSize = False
        Me.txtSeizoubi2.HankakuOnly = True
        Me.txtSeizoubi2.HighlightText = True
        Me.txtSeizoubi2.Location = New System.Drawing.Point(7, 160)
        Me.txtSeizoubi2.MaxLength = 8
        Me.txtSeizoubi2.Name = "txtSeizoubi2"
        Me.txtSeizoubi2.Size = New System.Drawing.Size(88, 20)
        Me.txtSeizoubi2.TabIndex = 32
        Me.txtSeizoubi2.Text = ""
        Me.txtSeizoubi2.ZenkakuOnly = False
        '
        'txtSeizoubi1
        '
        Me.txtSeizoubi1.AllowLower = False
        Me.txtSeizoubi1.AllowNumber = False
        Me.txtSeizoubi1.AllowUpper = False
        Me.txtSeizoubi1.AutoSize = False
        Me.txtSeizoubi1.HankakuOnly = True
        Me.txtSeizoubi1.HighlightText = True
        Me.txtSeizoubi1.Location = New System.Drawing.Point(7, 98)
        Me.txtSeizoubi1.MaxLength = 8
        Me.txtSeizoubi1.Name = "txtSeizoubi1"
        Me.txtSeizoubi1.Size = New System.Drawing.Size(88, 20)
        Me.txtSeizoubi1.TabIndex = 8
        Me.txtSeizoubi1.Text = ""
        Me.txtSeizoubi1.ZenkakuOnly = False
        '
        'lblTanisuBF
        '
        Me.lblTanisuBF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTanisuBF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTanisuBF.Location = New System.Drawing.Point(475, 56)
        Me.lblTanisuBF.Name = "lblTanisuBF"
        Me.lblTanisuBF.Size = New System.Drawing.Size(100, 19)
        Me.lblTanisuBF.TabIndex = 11
        Me.lblTanisuBF.Text = "発注単位数"
        Me.lblTanisuBF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNou
        '
        Me.lblNou.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNou.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNou.Location = New System.Drawing.Point(677, 56)
        Me.lblNou.Name = "lblNou"
        Me.lblNou.Size = New System.Drawing.Size(68, 19)
        Me.lblNou.TabIndex = 15
        Me.lblNou.Text = "指定納品日"
        Me.lblNou.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSuryoBF
        '
        Me.lblSuryoBF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSuryoBF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSuryoBF.Location = New System.Drawing.Point(576, 56)
        Me.lblSuryoBF.Name = "lblSuryoBF"
        Me.lblSuryoBF.Size = New System.Drawing.Size(100, 19)
        Me.lblSuryoBF.TabIndex = 12
        Me.lblSuryoBF.Text = "発注数量"
        Me.lblSuryoBF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGenkinAF
        '
        Me.lblGenkinAF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblGenkinAF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGenkinAF.Location = New System.Drawing.Point(746, 56)
        Me.lblGenkinAF.Name = "lblGenkinAF"
        Me.lblGenkinAF.Size = New System.Drawing.Size(97, 19)
        Me.lblGenkinAF.TabIndex = 369
        Me.lblGenkinAF.Text = "訂正後原価金額"
        Me.lblGenkinAF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblReason
        '
        Me.lblReason.BackColor = System.Drawing.Color.PowderBlue
        Me.lblReason.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReason.Location = New System.Drawing.Point(844, 56)
        Me.lblReason.Name = "lblReason"
        Me.lblReason.Size = New System.Drawing.Size(90, 19)
        Me.lblReason.TabIndex = 17
        Me.lblReason.Text = "欠品理由"
        Me.lblReason.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNounyuCD7
        '
        Me.txtNounyuCD7.AllowLower = False
        Me.txtNounyuCD7.AllowNumber = False
        Me.txtNounyuCD7.AllowUpper = False
        Me.txtNounyuCD7.AutoSize = False
        Me.txtNounyuCD7.HankakuOnly = False
        Me.txtNounyuCD7.HighlightText = True
        Me.txtNounyuCD7.Location = New System.Drawing.Point(475, 472)
        Me.txtNounyuCD7.MaxLength = 50
        Me.txtNounyuCD7.Name = "txtNounyuCD7"
        Me.txtNounyuCD7.ReadOnly = True
        Me.txtNounyuCD7.Size = New System.Drawing.Size(101, 20)
        Me.txtNounyuCD7.TabIndex = 165
        Me.txtNounyuCD7.TabStop = False
        Me.txtNounyuCD7.Text = ""
        Me.txtNounyuCD7.ZenkakuOnly = False
        '
        'numSuryoAF7
        '
        Me.numSuryoAF7.AutoSize = False
        Me.numSuryoAF7.DecimalPlace = 2
        Me.numSuryoAF7.FormatText = "#,###.##"
        Me.numSuryoAF7.HighlightText = True
        Me.numSuryoAF7.Location = New System.Drawing.Point(844, 472)
        Me.numSuryoAF7.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoAF7.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoAF7.Name = "numSuryoAF7"
        Me.numSuryoAF7.Size = New System.Drawing.Size(91, 20)
        Me.numSuryoAF7.TabIndex = 174
        Me.numSuryoAF7.Text = ""
        Me.numSuryoAF7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu7
        '
        Me.numTanisu7.AutoSize = False
        Me.numTanisu7.DecimalPlace = 0
        Me.numTanisu7.FormatText = "#,###"
        Me.numTanisu7.HighlightText = True
        Me.numTanisu7.Location = New System.Drawing.Point(844, 452)
        Me.numTanisu7.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu7.MinValue = New Decimal(New Integer() {99999, 0, 0, -2147483648})
        Me.numTanisu7.Name = "numTanisu7"
        Me.numTanisu7.ReadOnly = True
        Me.numTanisu7.Size = New System.Drawing.Size(91, 20)
        Me.numTanisu7.TabIndex = 173
        Me.numTanisu7.TabStop = False
        Me.numTanisu7.Text = ""
        Me.numTanisu7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkinAF7
        '
        Me.numGenkinAF7.AutoSize = False
        Me.numGenkinAF7.DecimalPlace = 2
        Me.numGenkinAF7.FormatText = "#,###.##"
        Me.numGenkinAF7.HighlightText = True
        Me.numGenkinAF7.Location = New System.Drawing.Point(745, 492)
        Me.numGenkinAF7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinAF7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinAF7.Name = "numGenkinAF7"
        Me.numGenkinAF7.ReadOnly = True
        Me.numGenkinAF7.Size = New System.Drawing.Size(99, 20)
        Me.numGenkinAF7.TabIndex = 173
        Me.numGenkinAF7.TabStop = False
        Me.numGenkinAF7.Text = ""
        Me.numGenkinAF7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinAF7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkinBF7
        '
        Me.numGenkinBF7.AutoSize = False
        Me.numGenkinBF7.DecimalPlace = 2
        Me.numGenkinBF7.FormatText = "#,###.##"
        Me.numGenkinBF7.HighlightText = True
        Me.numGenkinBF7.Location = New System.Drawing.Point(745, 472)
        Me.numGenkinBF7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinBF7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinBF7.Name = "numGenkinBF7"
        Me.numGenkinBF7.ReadOnly = True
        Me.numGenkinBF7.Size = New System.Drawing.Size(99, 20)
        Me.numGenkinBF7.TabIndex = 173
        Me.numGenkinBF7.TabStop = False
        Me.numGenkinBF7.Text = ""
        Me.numGenkinBF7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinBF7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan7
        '
        Me.numGentan7.AutoSize = False
        Me.numGentan7.DecimalPlace = 2
        Me.numGentan7.FormatText = "#,###.##"
        Me.numGentan7.HighlightText = True
        Me.numGentan7.Location = New System.Drawing.Point(745, 452)
        Me.numGentan7.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numGentan7.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan7.Name = "numGentan7"
        Me.numGentan7.ReadOnly = True
        Me.numGentan7.Size = New System.Drawing.Size(99, 20)
        Me.numGentan7.TabIndex = 172
        Me.numGentan7.TabStop = False
        Me.numGentan7.Text = ""
        Me.numGentan7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtNou7
        '
        Me.txtNou7.AllowLower = False
        Me.txtNou7.AllowNumber = False
        Me.txtNou7.AllowUpper = False
        Me.txtNou7.AutoSize = False
        Me.txtNou7.HankakuOnly = False
        Me.txtNou7.HighlightText = True
        Me.txtNou7.Location = New System.Drawing.Point(677, 492)
        Me.txtNou7.MaxLength = 50
        Me.txtNou7.Name = "txtNou7"
        Me.txtNou7.ReadOnly = True
        Me.txtNou7.Size = New System.Drawing.Size(68, 20)
        Me.txtNou7.TabIndex = 171
        Me.txtNou7.TabStop = False
        Me.txtNou7.Text = ""
        Me.txtNou7.ZenkakuOnly = False
        '
        'numIrisu7
        '
        Me.numIrisu7.AutoSize = False
        Me.numIrisu7.DecimalPlace = 2
        Me.numIrisu7.FormatText = "#,###.##"
        Me.numIrisu7.HighlightText = True
        Me.numIrisu7.Location = New System.Drawing.Point(677, 452)
        Me.numIrisu7.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numIrisu7.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu7.Name = "numIrisu7"
        Me.numIrisu7.ReadOnly = True
        Me.numIrisu7.Size = New System.Drawing.Size(68, 20)
        Me.numIrisu7.TabIndex = 170
        Me.numIrisu7.TabStop = False
        Me.numIrisu7.Text = ""
        Me.numIrisu7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoBF7
        '
        Me.numSuryoBF7.AutoSize = False
        Me.numSuryoBF7.DecimalPlace = 2
        Me.numSuryoBF7.FormatText = "#,###.##"
        Me.numSuryoBF7.HighlightText = True
        Me.numSuryoBF7.Location = New System.Drawing.Point(576, 492)
        Me.numSuryoBF7.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoBF7.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoBF7.Name = "numSuryoBF7"
        Me.numSuryoBF7.ReadOnly = True
        Me.numSuryoBF7.Size = New System.Drawing.Size(101, 20)
        Me.numSuryoBF7.TabIndex = 169
        Me.numSuryoBF7.TabStop = False
        Me.numSuryoBF7.Text = ""
        Me.numSuryoBF7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKaiinjigyo7
        '
        Me.txtKaiinjigyo7.AllowLower = False
        Me.txtKaiinjigyo7.AllowNumber = False
        Me.txtKaiinjigyo7.AllowUpper = False
        Me.txtKaiinjigyo7.AutoSize = False
        Me.txtKaiinjigyo7.HankakuOnly = False
        Me.txtKaiinjigyo7.HighlightText = True
        Me.txtKaiinjigyo7.Location = New System.Drawing.Point(576, 472)
        Me.txtKaiinjigyo7.MaxLength = 50
        Me.txtKaiinjigyo7.Name = "txtKaiinjigyo7"
        Me.txtKaiinjigyo7.ReadOnly = True
        Me.txtKaiinjigyo7.Size = New System.Drawing.Size(101, 20)
        Me.txtKaiinjigyo7.TabIndex = 168
        Me.txtKaiinjigyo7.TabStop = False
        Me.txtKaiinjigyo7.Text = ""
        Me.txtKaiinjigyo7.ZenkakuOnly = False
        '
        'txtMise7
        '
        Me.txtMise7.AllowLower = False
        Me.txtMise7.AllowNumber = False
        Me.txtMise7.AllowUpper = False
        Me.txtMise7.AutoSize = False
        Me.txtMise7.HankakuOnly = False
        Me.txtMise7.HighlightText = True
        Me.txtMise7.Location = New System.Drawing.Point(576, 452)
        Me.txtMise7.MaxLength = 50
        Me.txtMise7.Name = "txtMise7"
        Me.txtMise7.ReadOnly = True
        Me.txtMise7.Size = New System.Drawing.Size(101, 20)
        Me.txtMise7.TabIndex = 167
        Me.txtMise7.TabStop = False
        Me.txtMise7.Text = ""
        Me.txtMise7.ZenkakuOnly = False
        '
        'numTanisuBF7
        '
        Me.numTanisuBF7.AutoSize = False
        Me.numTanisuBF7.DecimalPlace = 3
        Me.numTanisuBF7.FormatText = "#,###.###"
        Me.numTanisuBF7.HighlightText = True
        Me.numTanisuBF7.Location = New System.Drawing.Point(475, 492)
        Me.numTanisuBF7.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisuBF7.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisuBF7.Name = "numTanisuBF7"
        Me.numTanisuBF7.ReadOnly = True
        Me.numTanisuBF7.Size = New System.Drawing.Size(101, 20)
        Me.numTanisuBF7.TabIndex = 166
        Me.numTanisuBF7.TabStop = False
        Me.numTanisuBF7.Text = ""
        Me.numTanisuBF7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisuBF7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKSeikyoCD7
        '
        Me.txtKSeikyoCD7.AllowLower = False
        Me.txtKSeikyoCD7.AllowNumber = False
        Me.txtKSeikyoCD7.AllowUpper = False
        Me.txtKSeikyoCD7.AutoSize = False
        Me.txtKSeikyoCD7.HankakuOnly = False
        Me.txtKSeikyoCD7.HighlightText = True
        Me.txtKSeikyoCD7.Location = New System.Drawing.Point(475, 452)
        Me.txtKSeikyoCD7.MaxLength = 50
        Me.txtKSeikyoCD7.Name = "txtKSeikyoCD7"
        Me.txtKSeikyoCD7.ReadOnly = True
        Me.txtKSeikyoCD7.Size = New System.Drawing.Size(101, 20)
        Me.txtKSeikyoCD7.TabIndex = 164
        Me.txtKSeikyoCD7.TabStop = False
        Me.txtKSeikyoCD7.Text = ""
        Me.txtKSeikyoCD7.ZenkakuOnly = False
        '
        'txtNounyuNM7
        '
        Me.txtNounyuNM7.AllowLower = False
        Me.txtNounyuNM7.AllowNumber = False
        Me.txtNounyuNM7.AllowUpper = False
        Me.txtNounyuNM7.AutoSize = False
        Me.txtNounyuNM7.HankakuOnly = False
        Me.txtNounyuNM7.HighlightText = True
        Me.txtNounyuNM7.Location = New System.Drawing.Point(315, 472)
        Me.txtNounyuNM7.MaxLength = 50
        Me.txtNounyuNM7.Name = "txtNounyuNM7"
        Me.txtNounyuNM7.ReadOnly = True
        Me.txtNounyuNM7.Size = New System.Drawing.Size(161, 20)
        Me.txtNounyuNM7.TabIndex = 163
        Me.txtNounyuNM7.TabStop = False
        Me.txtNounyuNM7.Text = ""
        Me.txtNounyuNM7.ZenkakuOnly = False
        '
        'txtKSeikyoNM7
        '
        Me.txtKSeikyoNM7.AllowLower = False
        Me.txtKSeikyoNM7.AllowNumber = False
        Me.txtKSeikyoNM7.AllowUpper = False
        Me.txtKSeikyoNM7.AutoSize = False
        Me.txtKSeikyoNM7.HankakuOnly = False
        Me.txtKSeikyoNM7.HighlightText = True
        Me.txtKSeikyoNM7.Location = New System.Drawing.Point(315, 452)
        Me.txtKSeikyoNM7.MaxLength = 50
        Me.txtKSeikyoNM7.Name = "txtKSeikyoNM7"
        Me.txtKSeikyoNM7.ReadOnly = True
        Me.txtKSeikyoNM7.Size = New System.Drawing.Size(161, 20)
        Me.txtKSeikyoNM7.TabIndex = 162
        Me.txtKSeikyoNM7.TabStop = False
        Me.txtKSeikyoNM7.Text = ""
        Me.txtKSeikyoNM7.ZenkakuOnly = False
        '
        'txtShoNM7
        '
        Me.txtShoNM7.AllowLower = False
        Me.txtShoNM7.AllowNumber = False
        Me.txtShoNM7.AllowUpper = False
        Me.txtShoNM7.AutoSize = False
        Me.txtShoNM7.HankakuOnly = False
        Me.txtShoNM7.HighlightText = True
        Me.txtShoNM7.Location = New System.Drawing.Point(95, 492)
        Me.txtShoNM7.MaxLength = 50
        Me.txtShoNM7.Name = "txtShoNM7"
        Me.txtShoNM7.ReadOnly = True
        Me.txtShoNM7.Size = New System.Drawing.Size(220, 20)
        Me.txtShoNM7.TabIndex = 161
        Me.txtShoNM7.TabStop = False
        Me.txtShoNM7.Text = ""
        Me.txtShoNM7.ZenkakuOnly = False
        '
        'txtFreeA7
        '
        Me.txtFreeA7.AllowLower = False
        Me.txtFreeA7.AllowNumber = False
        Me.txtFreeA7.AllowUpper = False
        Me.txtFreeA7.AutoSize = False
        Me.txtFreeA7.HankakuOnly = False
        Me.txtFreeA7.HighlightText = True
        Me.txtFreeA7.Location = New System.Drawing.Point(211, 472)
        Me.txtFreeA7.MaxLength = 50
        Me.txtFreeA7.Name = "txtFreeA7"
        Me.txtFreeA7.ReadOnly = True
        Me.txtFreeA7.Size = New System.Drawing.Size(104, 20)
        Me.txtFreeA7.TabIndex = 160
        Me.txtFreeA7.TabStop = False
        Me.txtFreeA7.Text = ""
        Me.txtFreeA7.ZenkakuOnly = False
        '
        'txtNaibuCD7
        '
        Me.txtNaibuCD7.AllowLower = False
        Me.txtNaibuCD7.AllowNumber = False
        Me.txtNaibuCD7.AllowUpper = False
        Me.txtNaibuCD7.AutoSize = False
        Me.txtNaibuCD7.HankakuOnly = False
        Me.txtNaibuCD7.HighlightText = True
        Me.txtNaibuCD7.Location = New System.Drawing.Point(211, 452)
        Me.txtNaibuCD7.MaxLength = 50
        Me.txtNaibuCD7.Name = "txtNaibuCD7"
        Me.txtNaibuCD7.ReadOnly = True
        Me.txtNaibuCD7.Size = New System.Drawing.Size(104, 20)
        Me.txtNaibuCD7.TabIndex = 159
        Me.txtNaibuCD7.TabStop = False
        Me.txtNaibuCD7.Text = ""
        Me.txtNaibuCD7.ZenkakuOnly = False
        '
        'txtShoCD7
        '
        Me.txtShoCD7.AllowLower = False
        Me.txtShoCD7.AllowNumber = False
        Me.txtShoCD7.AllowUpper = False
        Me.txtShoCD7.AutoSize = False
        Me.txtShoCD7.HankakuOnly = False
        Me.txtShoCD7.HighlightText = True
        Me.txtShoCD7.Location = New System.Drawing.Point(95, 472)
        Me.txtShoCD7.MaxLength = 50
        Me.txtShoCD7.Name = "txtShoCD7"
        Me.txtShoCD7.ReadOnly = True
        Me.txtShoCD7.Size = New System.Drawing.Size(116, 20)
        Me.txtShoCD7.TabIndex = 158
        Me.txtShoCD7.TabStop = False
        Me.txtShoCD7.Text = ""
        Me.txtShoCD7.ZenkakuOnly = False
        '
        'cboReason7
        '
        Me.cboReason7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReason7.ItemHeight = 12
        Me.cboReason7.Location = New System.Drawing.Point(844, 492)
        Me.cboReason7.Name = "cboReason7"
        Me.cboReason7.Size = New System.Drawing.Size(91, 20)
        Me.cboReason7.TabIndex = 175
        '
        'txtTani7
        '
        Me.txtTani7.AllowLower = False
        Me.txtTani7.AllowNumber = False
        Me.txtTani7.AllowUpper = False
        Me.txtTani7.AutoSize = False
        Me.txtTani7.HankakuOnly = False
        Me.txtTani7.HighlightText = True
        Me.txtTani7.Location = New System.Drawing.Point(677, 472)
        Me.txtTani7.MaxLength = 50
        Me.txtTani7.Name = "txtTani7"
        Me.txtTani7.ReadOnly = True
        Me.txtTani7.Size = New System.Drawing.Size(68, 20)
        Me.txtTani7.TabIndex = 171
        Me.txtTani7.TabStop = False
        Me.txtTani7.Text = ""
        Me.txtTani7.ZenkakuOnly = False
        '
        'txtFreeC7
        '
        Me.txtFreeC7.AllowLower = False
        Me.txtFreeC7.AllowNumber = False
        Me.txtFreeC7.AllowUpper = False
        Me.txtFreeC7.AutoSize = False
        Me.txtFreeC7.HankakuOnly = False
        Me.txtFreeC7.HighlightText = True
        Me.txtFreeC7.Location = New System.Drawing.Point(7, 492)
        Me.txtFreeC7.MaxLength = 50
        Me.txtFreeC7.Name = "txtFreeC7"
        Me.txtFreeC7.ReadOnly = True
        Me.txtFreeC7.Size = New System.Drawing.Size(88, 20)
        Me.txtFreeC7.TabIndex = 156
        Me.txtFreeC7.TabStop = False
        Me.txtFreeC7.Text = ""
        Me.txtFreeC7.ZenkakuOnly = False
        '
        'btnSeizoubi7
        '
        Me.btnSeizoubi7.BackColor = System.Drawing.Color.LightGray
        Me.btnSeizoubi7.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSeizoubi7.ForeColor = System.Drawing.Color.Blue
        Me.btnSeizoubi7.Location = New System.Drawing.Point(8, 453)
        Me.btnSeizoubi7.Name = "btnSeizoubi7"
        Me.btnSeizoubi7.Size = New System.Drawing.Size(87, 21)
        Me.btnSeizoubi7.TabIndex = 154
        Me.btnSeizoubi7.Text = "製造日(複数行)"
        '
        'btnSeizoubi3
        '
        Me.btnSeizoubi3.BackColor = System.Drawing.Color.LightGray
        Me.btnSeizoubi3.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSeizoubi3.ForeColor = System.Drawing.Color.Blue
        Me.btnSeizoubi3.Location = New System.Drawing.Point(8, 203)
        Me.btnSeizoubi3.Name = "btnSeizoubi3"
        Me.btnSeizoubi3.Size = New System.Drawing.Size(87, 21)
        Me.btnSeizoubi3.TabIndex = 56
        Me.btnSeizoubi3.Text = "製造日(複数行)"
        '
        'btnSeizoubi5
        '
        Me.btnSeizoubi5.BackColor = System.Drawing.Color.LightGray
        Me.btnSeizoubi5.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSeizoubi5.ForeColor = System.Drawing.Color.Blue
        Me.btnSeizoubi5.Location = New System.Drawing.Point(8, 327)
        Me.btnSeizoubi5.Name = "btnSeizoubi5"
        Me.btnSeizoubi5.Size = New System.Drawing.Size(87, 21)
        Me.btnSeizoubi5.TabIndex = 106
        Me.btnSeizoubi5.Text = "製造日(複数行)"
        '
        'numSuryoAF4
        '
        Me.numSuryoAF4.AutoSize = False
        Me.numSuryoAF4.DecimalPlace = 2
        Me.numSuryoAF4.FormatText = "#,###.##"
        Me.numSuryoAF4.HighlightText = True
        Me.numSuryoAF4.Location = New System.Drawing.Point(844, 284)
        Me.numSuryoAF4.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoAF4.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoAF4.Name = "numSuryoAF4"
        Me.numSuryoAF4.Size = New System.Drawing.Size(91, 20)
        Me.numSuryoAF4.TabIndex = 104
        Me.numSuryoAF4.Text = ""
        Me.numSuryoAF4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu4
        '
        Me.numTanisu4.AutoSize = False
        Me.numTanisu4.DecimalPlace = 0
        Me.numTanisu4.FormatText = "#,###"
        Me.numTanisu4.HighlightText = True
        Me.numTanisu4.Location = New System.Drawing.Point(844, 264)
        Me.numTanisu4.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu4.MinValue = New Decimal(New Integer() {99999, 0, 0, -2147483648})
        Me.numTanisu4.Name = "numTanisu4"
        Me.numTanisu4.ReadOnly = True
        Me.numTanisu4.Size = New System.Drawing.Size(91, 20)
        Me.numTanisu4.TabIndex = 103
        Me.numTanisu4.TabStop = False
        Me.numTanisu4.Text = ""
        Me.numTanisu4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkinAF4
        '
        Me.numGenkinAF4.AutoSize = False
        Me.numGenkinAF4.DecimalPlace = 2
        Me.numGenkinAF4.FormatText = "#,###.##"
        Me.numGenkinAF4.HighlightText = True
        Me.numGenkinAF4.Location = New System.Drawing.Point(745, 304)
        Me.numGenkinAF4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinAF4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinAF4.Name = "numGenkinAF4"
        Me.numGenkinAF4.ReadOnly = True
        Me.numGenkinAF4.Size = New System.Drawing.Size(99, 20)
        Me.numGenkinAF4.TabIndex = 102
        Me.numGenkinAF4.TabStop = False
        Me.numGenkinAF4.Text = ""
        Me.numGenkinAF4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinAF4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkinBF4
        '
        Me.numGenkinBF4.AutoSize = False
        Me.numGenkinBF4.DecimalPlace = 2
        Me.numGenkinBF4.FormatText = "#,###.##"
        Me.numGenkinBF4.HighlightText = True
        Me.numGenkinBF4.Location = New System.Drawing.Point(745, 284)
        Me.numGenkinBF4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinBF4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinBF4.Name = "numGenkinBF4"
        Me.numGenkinBF4.ReadOnly = True
        Me.numGenkinBF4.Size = New System.Drawing.Size(99, 20)
        Me.numGenkinBF4.TabIndex = 101
        Me.numGenkinBF4.TabStop = False
        Me.numGenkinBF4.Text = ""
        Me.numGenkinBF4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinBF4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan4
        '
        Me.numGentan4.AutoSize = False
        Me.numGentan4.DecimalPlace = 2
        Me.numGentan4.FormatText = "#,###.##"
        Me.numGentan4.HighlightText = True
        Me.numGentan4.Location = New System.Drawing.Point(745, 264)
        Me.numGentan4.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numGentan4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan4.Name = "numGentan4"
        Me.numGentan4.ReadOnly = True
        Me.numGentan4.Size = New System.Drawing.Size(99, 20)
        Me.numGentan4.TabIndex = 100
        Me.numGentan4.TabStop = False
        Me.numGentan4.Text = ""
        Me.numGentan4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtNou4
        '
        Me.txtNou4.AllowLower = False
        Me.txtNou4.AllowNumber = False
        Me.txtNou4.AllowUpper = False
        Me.txtNou4.AutoSize = False
        Me.txtNou4.HankakuOnly = False
        Me.txtNou4.HighlightText = True
        Me.txtNou4.Location = New System.Drawing.Point(677, 304)
        Me.txtNou4.MaxLength = 50
        Me.txtNou4.Name = "txtNou4"
        Me.txtNou4.ReadOnly = True
        Me.txtNou4.Size = New System.Drawing.Size(68, 20)
        Me.txtNou4.TabIndex = 99
        Me.txtNou4.TabStop = False
        Me.txtNou4.Text = ""
        Me.txtNou4.ZenkakuOnly = False
        '
        'numIrisu4
        '
        Me.numIrisu4.AutoSize = False
        Me.numIrisu4.DecimalPlace = 2
        Me.numIrisu4.FormatText = "#,###.##"
        Me.numIrisu4.HighlightText = True
        Me.numIrisu4.Location = New System.Drawing.Point(677, 264)
        Me.numIrisu4.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numIrisu4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu4.Name = "numIrisu4"
        Me.numIrisu4.ReadOnly = True
        Me.numIrisu4.Size = New System.Drawing.Size(68, 20)
        Me.numIrisu4.TabIndex = 97
        Me.numIrisu4.TabStop = False
        Me.numIrisu4.Text = ""
        Me.numIrisu4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoBF4
        '
        Me.numSuryoBF4.AutoSize = False
        Me.numSuryoBF4.DecimalPlace = 2
        Me.numSuryoBF4.FormatText = "#,###.##"
        Me.numSuryoBF4.HighlightText = True
        Me.numSuryoBF4.Location = New System.Drawing.Point(576, 304)
        Me.numSuryoBF4.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoBF4.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoBF4.Name = "numSuryoBF4"
        Me.numSuryoBF4.ReadOnly = True
        Me.numSuryoBF4.Size = New System.Drawing.Size(101, 20)
        Me.numSuryoBF4.TabIndex = 96
        Me.numSuryoBF4.TabStop = False
        Me.numSuryoBF4.Text = ""
        Me.numSuryoBF4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKaiinjigyo4
        '
        Me.txtKaiinjigyo4.AllowLower = False
        Me.txtKaiinjigyo4.AllowNumber = False
        Me.txtKaiinjigyo4.AllowUpper = False
        Me.txtKaiinjigyo4.AutoSize = False
        Me.txtKaiinjigyo4.HankakuOnly = False
        Me.txtKaiinjigyo4.HighlightText = True
        Me.txtKaiinjigyo4.Location = New System.Drawing.Point(576, 284)
        Me.txtKaiinjigyo4.MaxLength = 50
        Me.txtKaiinjigyo4.Name = "txtKaiinjigyo4"
        Me.txtKaiinjigyo4.ReadOnly = True
        Me.txtKaiinjigyo4.Size = New System.Drawing.Size(101, 20)
        Me.txtKaiinjigyo4.TabIndex = 95
        Me.txtKaiinjigyo4.TabStop = False
        Me.txtKaiinjigyo4.Text = ""
        Me.txtKaiinjigyo4.ZenkakuOnly = False
        '
        'txtMise4
        '
        Me.txtMise4.AllowLower = False
        Me.txtMise4.AllowNumber = False
        Me.txtMise4.AllowUpper = False
        Me.txtMise4.AutoSize = False
        Me.txtMise4.HankakuOnly = False
        Me.txtMise4.HighlightText = True
        Me.txtMise4.Location = New System.Drawing.Point(576, 264)
        Me.txtMise4.MaxLength = 50
        Me.txtMise4.Name = "txtMise4"
        Me.txtMise4.ReadOnly = True
        Me.txtMise4.Size = New System.Drawing.Size(101, 20)
        Me.txtMise4.TabIndex = 94
        Me.txtMise4.TabStop = False
        Me.txtMise4.Text = ""
        Me.txtMise4.ZenkakuOnly = False
        '
        'numTanisuBF4
        '
        Me.numTanisuBF4.AutoSize = False
        Me.numTanisuBF4.DecimalPlace = 3
        Me.numTanisuBF4.FormatText = "#,###.###"
        Me.numTanisuBF4.HighlightText = True
        Me.numTanisuBF4.Location = New System.Drawing.Point(475, 304)
        Me.numTanisuBF4.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisuBF4.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisuBF4.Name = "numTanisuBF4"
        Me.numTanisuBF4.ReadOnly = True
        Me.numTanisuBF4.Size = New System.Drawing.Size(101, 20)
        Me.numTanisuBF4.TabIndex = 93
        Me.numTanisuBF4.TabStop = False
        Me.numTanisuBF4.Text = ""
        Me.numTanisuBF4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisuBF4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtNounyuCD4
        '
        Me.txtNounyuCD4.AllowLower = False
        Me.txtNounyuCD4.AllowNumber = False
        Me.txtNounyuCD4.AllowUpper = False
        Me.txtNounyuCD4.AutoSize = False
        Me.txtNounyuCD4.HankakuOnly = False
        Me.txtNounyuCD4.HighlightText = True
        Me.txtNounyuCD4.Location = New System.Drawing.Point(475, 284)
        Me.txtNounyuCD4.MaxLength = 50
        Me.txtNounyuCD4.Name = "txtNounyuCD4"
        Me.txtNounyuCD4.ReadOnly = True
        Me.txtNounyuCD4.Size = New System.Drawing.Size(101, 20)
        Me.txtNounyuCD4.TabIndex = 92
        Me.txtNounyuCD4.TabStop = False
        Me.txtNounyuCD4.Text = ""
        Me.txtNounyuCD4.ZenkakuOnly = False
        '
        'txtKSeikyoCD4
        '
        Me.txtKSeikyoCD4.AllowLower = False
        Me.txtKSeikyoCD4.AllowNumber = False
        Me.txtKSeikyoCD4.AllowUpper = False
        Me.txtKSeikyoCD4.AutoSize = False
        Me.txtKSeikyoCD4.HankakuOnly = False
        Me.txtKSeikyoCD4.HighlightText = True
        Me.txtKSeikyoCD4.Location = New System.Drawing.Point(475, 264)
        Me.txtKSeikyoCD4.MaxLength = 50
        Me.txtKSeikyoCD4.Name = "txtKSeikyoCD4"
        Me.txtKSeikyoCD4.ReadOnly = True
        Me.txtKSeikyoCD4.Size = New System.Drawing.Size(101, 20)
        Me.txtKSeikyoCD4.TabIndex = 91
        Me.txtKSeikyoCD4.TabStop = False
        Me.txtKSeikyoCD4.Text = ""
        Me.txtKSeikyoCD4.ZenkakuOnly = False
        '
        'txtNounyuNM4
        '
        Me.txtNounyuNM4.AllowLower = False
        Me.txtNounyuNM4.AllowNumber = False
        Me.txtNounyuNM4.AllowUpper = False
        Me.txtNounyuNM4.AutoSize = False
        Me.txtNounyuNM4.HankakuOnly = False
        Me.txtNounyuNM4.HighlightText = True
        Me.txtNounyuNM4.Location = New System.Drawing.Point(315, 284)
        Me.txtNounyuNM4.MaxLength = 50
        Me.txtNounyuNM4.Name = "txtNounyuNM4"
        Me.txtNounyuNM4.ReadOnly = True
        Me.txtNounyuNM4.Size = New System.Drawing.Size(161, 20)
        Me.txtNounyuNM4.TabIndex = 90
        Me.txtNounyuNM4.TabStop = False
        Me.txtNounyuNM4.Text = ""
        Me.txtNounyuNM4.ZenkakuOnly = False
        '
        'txtKSeikyoNM4
        '
        Me.txtKSeikyoNM4.AllowLower = False
    End Sub

End Class
