Partial Public Class ClsPRISATRO071
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()

        '
        'txtSeizoubi4
        '
        Me.txtSeizoubi4.AutoSize = False
        Me.txtSeizoubi4.HankakuOnly = True
        Me.txtSeizoubi4.HighlightText = True
        Me.txtSeizoubi4.Location = New System.Drawing.Point(5, 284)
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
        Me.txtSeizoubi3.Location = New System.Drawing.Point(5, 222)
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
        Me.txtSeizoubi2.Location = New System.Drawing.Point(5, 160)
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
        Me.txtSeizoubi1.Location = New System.Drawing.Point(5, 98)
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
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.PowderBlue
        Me.lblStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblStatus.Location = New System.Drawing.Point(677, 56)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(76, 19)
        Me.lblStatus.TabIndex = 15
        Me.lblStatus.Text = "状況"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.lblGenkinAF.Location = New System.Drawing.Point(754, 56)
        Me.lblGenkinAF.Name = "lblGenkinAF"
        Me.lblGenkinAF.Size = New System.Drawing.Size(105, 19)
        Me.lblGenkinAF.TabIndex = 369
        Me.lblGenkinAF.Text = "訂正後原価金額"
        Me.lblGenkinAF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblReason
        '
        Me.lblReason.BackColor = System.Drawing.Color.PowderBlue
        Me.lblReason.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblReason.Location = New System.Drawing.Point(860, 56)
        Me.lblReason.Name = "lblReason"
        Me.lblReason.Size = New System.Drawing.Size(90, 19)
        Me.lblReason.TabIndex = 17
        Me.lblReason.Text = "欠品理由"
        Me.lblReason.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShoNM
        '
        Me.lblShoNM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblShoNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShoNM.Location = New System.Drawing.Point(91, 56)
        Me.lblShoNM.Name = "lblShoNM"
        Me.lblShoNM.Size = New System.Drawing.Size(383, 19)
        Me.lblShoNM.TabIndex = 6
        Me.lblShoNM.Text = "商品名称"
        Me.lblShoNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNounyuCD7
        '
        Me.txtNounyuCD7.AllowLower = False
        Me.txtNounyuCD7.AllowNumber = False
        Me.txtNounyuCD7.AllowUpper = False
        Me.txtNounyuCD7.AutoSize = False
        Me.txtNounyuCD7.HankakuOnly = False
        Me.txtNounyuCD7.HighlightText = True
        Me.txtNounyuCD7.Location = New System.Drawing.Point(475, 470)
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
        Me.numSuryoAF7.Location = New System.Drawing.Point(860, 470)
        Me.numSuryoAF7.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoAF7.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoAF7.Name = "numSuryoAF7"
        Me.numSuryoAF7.ReadOnly = True
        Me.numSuryoAF7.Size = New System.Drawing.Size(91, 20)
        Me.numSuryoAF7.TabIndex = 174
        Me.numSuryoAF7.TabStop = False
        Me.numSuryoAF7.Text = ""
        Me.numSuryoAF7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu7
        '
        Me.numTanisu7.AutoSize = False
        Me.numTanisu7.DecimalPlace = 2
        Me.numTanisu7.FormatText = "#####"
        Me.numTanisu7.HighlightText = True
        Me.numTanisu7.Location = New System.Drawing.Point(860, 450)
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
        Me.numGenkinAF7.Location = New System.Drawing.Point(754, 490)
        Me.numGenkinAF7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinAF7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinAF7.Name = "numGenkinAF7"
        Me.numGenkinAF7.ReadOnly = True
        Me.numGenkinAF7.Size = New System.Drawing.Size(106, 20)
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
        Me.numGenkinBF7.Location = New System.Drawing.Point(754, 470)
        Me.numGenkinBF7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinBF7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinBF7.Name = "numGenkinBF7"
        Me.numGenkinBF7.ReadOnly = True
        Me.numGenkinBF7.Size = New System.Drawing.Size(106, 20)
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
        Me.numGentan7.Location = New System.Drawing.Point(754, 450)
        Me.numGentan7.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numGentan7.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan7.Name = "numGentan7"
        Me.numGentan7.ReadOnly = True
        Me.numGentan7.Size = New System.Drawing.Size(106, 20)
        Me.numGentan7.TabIndex = 172
        Me.numGentan7.TabStop = False
        Me.numGentan7.Text = ""
        Me.numGentan7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtStatus7
        '
        Me.txtStatus7.AllowLower = False
        Me.txtStatus7.AllowNumber = False
        Me.txtStatus7.AllowUpper = False
        Me.txtStatus7.AutoSize = False
        Me.txtStatus7.HankakuOnly = False
        Me.txtStatus7.HighlightText = True
        Me.txtStatus7.Location = New System.Drawing.Point(677, 490)
        Me.txtStatus7.MaxLength = 50
        Me.txtStatus7.Name = "txtStatus7"
        Me.txtStatus7.ReadOnly = True
        Me.txtStatus7.Size = New System.Drawing.Size(77, 20)
        Me.txtStatus7.TabIndex = 171
        Me.txtStatus7.TabStop = False
        Me.txtStatus7.Text = ""
        Me.txtStatus7.ZenkakuOnly = False
        '
        'numIrisu7
        '
        Me.numIrisu7.AutoSize = False
        Me.numIrisu7.DecimalPlace = 2
        Me.numIrisu7.FormatText = "#,###"
        Me.numIrisu7.HighlightText = True
        Me.numIrisu7.Location = New System.Drawing.Point(677, 450)
        Me.numIrisu7.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numIrisu7.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu7.Name = "numIrisu7"
        Me.numIrisu7.ReadOnly = True
        Me.numIrisu7.Size = New System.Drawing.Size(77, 20)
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
        Me.numSuryoBF7.Location = New System.Drawing.Point(576, 490)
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
        Me.txtKaiinjigyo7.Location = New System.Drawing.Point(576, 470)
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
        Me.txtMise7.Location = New System.Drawing.Point(576, 450)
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
        Me.numTanisuBF7.Location = New System.Drawing.Point(475, 490)
        Me.numTanisuBF7.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisuBF7.MinValue = New Decimal(New Integer() {99999, 0, 0, -2147483648})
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
        Me.txtKSeikyoCD7.Location = New System.Drawing.Point(475, 450)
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
        Me.txtNounyuNM7.Location = New System.Drawing.Point(315, 470)
        Me.txtNounyuNM7.MaxLength = 50
        Me.txtNounyuNM7.Name = "txtNounyuNM7"
        Me.txtNounyuNM7.ReadOnly = True
        Me.txtNounyuNM7.Size = New System.Drawing.Size(160, 20)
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
        Me.txtKSeikyoNM7.Location = New System.Drawing.Point(315, 450)
        Me.txtKSeikyoNM7.MaxLength = 50
        Me.txtKSeikyoNM7.Name = "txtKSeikyoNM7"
        Me.txtKSeikyoNM7.ReadOnly = True
        Me.txtKSeikyoNM7.Size = New System.Drawing.Size(160, 20)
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
        Me.txtShoNM7.Location = New System.Drawing.Point(93, 490)
        Me.txtShoNM7.MaxLength = 50
        Me.txtShoNM7.Name = "txtShoNM7"
        Me.txtShoNM7.ReadOnly = True
        Me.txtShoNM7.Size = New System.Drawing.Size(382, 20)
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
        Me.txtFreeA7.Location = New System.Drawing.Point(210, 470)
        Me.txtFreeA7.MaxLength = 50
        Me.txtFreeA7.Name = "txtFreeA7"
        Me.txtFreeA7.ReadOnly = True
        Me.txtFreeA7.Size = New System.Drawing.Size(105, 20)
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
        Me.txtNaibuCD7.Location = New System.Drawing.Point(210, 450)
        Me.txtNaibuCD7.MaxLength = 50
        Me.txtNaibuCD7.Name = "txtNaibuCD7"
        Me.txtNaibuCD7.ReadOnly = True
        Me.txtNaibuCD7.Size = New System.Drawing.Size(105, 20)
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
        Me.txtShoCD7.Location = New System.Drawing.Point(93, 470)
        Me.txtShoCD7.MaxLength = 50
        Me.txtShoCD7.Name = "txtShoCD7"
        Me.txtShoCD7.ReadOnly = True
        Me.txtShoCD7.Size = New System.Drawing.Size(117, 20)
        Me.txtShoCD7.TabIndex = 158
        Me.txtShoCD7.TabStop = False
        Me.txtShoCD7.Text = ""
        Me.txtShoCD7.ZenkakuOnly = False
        '
        'txtTani7
        '
        Me.txtTani7.AllowLower = False
        Me.txtTani7.AllowNumber = False
        Me.txtTani7.AllowUpper = False
        Me.txtTani7.AutoSize = False
        Me.txtTani7.HankakuOnly = False
        Me.txtTani7.HighlightText = True
        Me.txtTani7.Location = New System.Drawing.Point(677, 470)
        Me.txtTani7.MaxLength = 50
        Me.txtTani7.Name = "txtTani7"
        Me.txtTani7.ReadOnly = True
        Me.txtTani7.Size = New System.Drawing.Size(77, 20)
        Me.txtTani7.TabIndex = 171
        Me.txtTani7.TabStop = False
        Me.txtTani7.Text = ""
        Me.txtTani7.ZenkakuOnly = False
        '
        'txtFreeB7
        '
        Me.txtFreeB7.AllowLower = False
        Me.txtFreeB7.AllowNumber = False
        Me.txtFreeB7.AllowUpper = False
        Me.txtFreeB7.AutoSize = False
        Me.txtFreeB7.HankakuOnly = False
        Me.txtFreeB7.HighlightText = True
        Me.txtFreeB7.Location = New System.Drawing.Point(5, 490)
        Me.txtFreeB7.MaxLength = 50
        Me.txtFreeB7.Name = "txtFreeB7"
        Me.txtFreeB7.ReadOnly = True
        Me.txtFreeB7.Size = New System.Drawing.Size(88, 20)
        Me.txtFreeB7.TabIndex = 156
        Me.txtFreeB7.TabStop = False
        Me.txtFreeB7.Text = ""
        Me.txtFreeB7.ZenkakuOnly = False
        '
        'btnSeizoubi7
        '
        Me.btnSeizoubi7.BackColor = System.Drawing.Color.LightGray
        Me.btnSeizoubi7.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSeizoubi7.ForeColor = System.Drawing.Color.Blue
        Me.btnSeizoubi7.Location = New System.Drawing.Point(4, 450)
        Me.btnSeizoubi7.Name = "btnSeizoubi7"
        Me.btnSeizoubi7.Size = New System.Drawing.Size(87, 22)
        Me.btnSeizoubi7.TabIndex = 154
        Me.btnSeizoubi7.Text = "製造日(複数行)"
        '
        'btnSeizoubi3
        '
        Me.btnSeizoubi3.BackColor = System.Drawing.Color.LightGray
        Me.btnSeizoubi3.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSeizoubi3.ForeColor = System.Drawing.Color.Blue
        Me.btnSeizoubi3.Location = New System.Drawing.Point(4, 202)
        Me.btnSeizoubi3.Name = "btnSeizoubi3"
        Me.btnSeizoubi3.Size = New System.Drawing.Size(87, 22)
        Me.btnSeizoubi3.TabIndex = 56
        Me.btnSeizoubi3.Text = "製造日(複数行)"
        '
        'btnSeizoubi5
        '
        Me.btnSeizoubi5.BackColor = System.Drawing.Color.LightGray
        Me.btnSeizoubi5.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSeizoubi5.ForeColor = System.Drawing.Color.Blue
        Me.btnSeizoubi5.Location = New System.Drawing.Point(4, 326)
        Me.btnSeizoubi5.Name = "btnSeizoubi5"
        Me.btnSeizoubi5.Size = New System.Drawing.Size(87, 22)
        Me.btnSeizoubi5.TabIndex = 106
        Me.btnSeizoubi5.Text = "製造日(複数行)"
        '
        'numSuryoAF4
        '
        Me.numSuryoAF4.AutoSize = False
        Me.numSuryoAF4.DecimalPlace = 2
        Me.numSuryoAF4.FormatText = "#,###.##"
        Me.numSuryoAF4.HighlightText = True
        Me.numSuryoAF4.Location = New System.Drawing.Point(860, 284)
        Me.numSuryoAF4.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoAF4.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoAF4.Name = "numSuryoAF4"
        Me.numSuryoAF4.ReadOnly = True
        Me.numSuryoAF4.Size = New System.Drawing.Size(91, 20)
        Me.numSuryoAF4.TabIndex = 104
        Me.numSuryoAF4.TabStop = False
        Me.numSuryoAF4.Text = ""
        Me.numSuryoAF4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu4
        '
        Me.numTanisu4.AutoSize = False
        Me.numTanisu4.DecimalPlace = 2
        Me.numTanisu4.FormatText = "##,###"
        Me.numTanisu4.HighlightText = True
        Me.numTanisu4.Location = New System.Drawing.Point(860, 264)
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
        Me.numGenkinAF4.Location = New System.Drawing.Point(754, 304)
        Me.numGenkinAF4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinAF4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinAF4.Name = "numGenkinAF4"
        Me.numGenkinAF4.ReadOnly = True
        Me.numGenkinAF4.Size = New System.Drawing.Size(106, 20)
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
        Me.numGenkinBF4.Location = New System.Drawing.Point(754, 284)
        Me.numGenkinBF4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinBF4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinBF4.Name = "numGenkinBF4"
        Me.numGenkinBF4.ReadOnly = True
        Me.numGenkinBF4.Size = New System.Drawing.Size(106, 20)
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
        Me.numGentan4.Location = New System.Drawing.Point(754, 264)
        Me.numGentan4.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numGentan4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan4.Name = "numGentan4"
        Me.numGentan4.ReadOnly = True
        Me.numGentan4.Size = New System.Drawing.Size(106, 20)
        Me.numGentan4.TabIndex = 100
        Me.numGentan4.TabStop = False
        Me.numGentan4.Text = ""
        Me.numGentan4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtStatus4
        '
        Me.txtStatus4.AllowLower = False
        Me.txtStatus4.AllowNumber = False
        Me.txtStatus4.AllowUpper = False
        Me.txtStatus4.AutoSize = False
        Me.txtStatus4.HankakuOnly = False
        Me.txtStatus4.HighlightText = True
        Me.txtStatus4.Location = New System.Drawing.Point(677, 304)
        Me.txtStatus4.MaxLength = 50
        Me.txtStatus4.Name = "txtStatus4"
        Me.txtStatus4.ReadOnly = True
        Me.txtStatus4.Size = New System.Drawing.Size(77, 20)
        Me.txtStatus4.TabIndex = 99
        Me.txtStatus4.TabStop = False
        Me.txtStatus4.Text = ""
        Me.txtStatus4.ZenkakuOnly = False
        '
        'numIrisu4
        '
        Me.numIrisu4.AutoSize = False
        Me.numIrisu4.DecimalPlace = 2
        Me.numIrisu4.FormatText = "#,###"
        Me.numIrisu4.HighlightText = True
        Me.numIrisu4.Location = New System.Drawing.Point(677, 264)
        Me.numIrisu4.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numIrisu4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu4.Name = "numIrisu4"
        Me.numIrisu4.ReadOnly = True
        Me.numIrisu4.Size = New System.Drawing.Size(77, 20)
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
        Me.numTanisuBF4.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisuBF4.MinValue = New Decimal(New Integer() {99999, 0, 0, -2147483648})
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
        Me.txtNounyuNM4.Size = New System.Drawing.Size(160, 20)
        Me.txtNounyuNM4.TabIndex = 90
        Me.txtNounyuNM4.TabStop = False
        Me.txtNounyuNM4.Text = ""
        Me.txtNounyuNM4.ZenkakuOnly = False
        '
        'txtKSeikyoNM4
        '
        Me.txtKSeikyoNM4.AllowLower = False
        Me.txtKSeikyoNM4.AllowNumber = False
        Me.txtKSeikyoNM4.AllowUpper = False
        Me.txtKSeikyoNM4.AutoSize = False
        Me.txtKSeikyoNM4.HankakuOnly = False
        Me.txtKSeikyoNM4.HighlightText = True
        Me.txtKSeikyoNM4.Location = New System.Drawing.Point(315, 264)
        Me.txtKSeikyoNM4.MaxLength = 50
        Me.txtKSeikyoNM4.Name = "txtKSeikyoNM4"
        Me.txtKSeikyoNM4.ReadOnly = True
        Me.txtKSeikyoNM4.Size = New System.Drawing.Size(160, 20)
        Me.txtKSeikyoNM4.TabIndex = 89
        Me.txtKSeikyoNM4.TabStop = False
        Me.txtKSeikyoNM4.Text = ""
        Me.txtKSeikyoNM4.ZenkakuOnly = False
        '
        'txtShoNM4
        '
        Me.txtShoNM4.AllowLower = False
        Me.txtShoNM4.AllowNumber = False
        Me.txtShoNM4.AllowUpper = False
        Me.txtShoNM4.AutoSize = False
        Me.txtShoNM4.HankakuOnly = False
        Me.txtShoNM4.HighlightText = True
        Me.txtShoNM4.Location = New System.Drawing.Point(93, 304)
        Me.txtShoNM4.MaxLength = 50
        Me.txtShoNM4.Name = "txtShoNM4"
        Me.txtShoNM4.ReadOnly = True
        Me.txtShoNM4.Size = New System.Drawing.Size(382, 20)
        Me.txtShoNM4.TabIndex = 88
        Me.txtShoNM4.TabStop = False
        Me.txtShoNM4.Text = ""
        Me.txtShoNM4.ZenkakuOnly = False
        '
        'txtFreeA4
        '
        Me.txtFreeA4.AllowLower = False
        Me.txtFreeA4.AllowNumber = False
        Me.txtFreeA4.AllowUpper = False
        Me.txtFreeA4.AutoSize = False
        Me.txtFreeA4.HankakuOnly = False
        Me.txtFreeA4.HighlightText = True
        Me.txtFreeA4.Location = New System.Drawing.Point(210, 284)
        Me.txtFreeA4.MaxLength = 50
        Me.txtFreeA4.Name = "txtFreeA4"
        Me.txtFreeA4.ReadOnly = True
        Me.txtFreeA4.Size = New System.Drawing.Size(105, 20)
        Me.txtFreeA4.TabIndex = 87
        Me.txtFreeA4.TabStop = False
        Me.txtFreeA4.Text = ""
        Me.txtFreeA4.ZenkakuOnly = False
        '
        'txtNaibuCD4
        '
        Me.txtNaibuCD4.AllowLower = False
        Me.txtNaibuCD4.AllowNumber = False
        Me.txtNaibuCD4.AllowUpper = False
        Me.txtNaibuCD4.AutoSize = False
        Me.txtNaibuCD4.HankakuOnly = False
        Me.txtNaibuCD4.HighlightText = True
        Me.txtNaibuCD4.Location = New System.Drawing.Point(210, 264)
        Me.txtNaibuCD4.MaxLength = 50
        Me.txtNaibuCD4.Name = "txtNaibuCD4"
        Me.txtNaibuCD4.ReadOnly = True
        Me.txtNaibuCD4.Size = New System.Drawing.Size(105, 20)
        Me.txtNaibuCD4.TabIndex = 86
        Me.txtNaibuCD4.TabStop = False
        Me.txtNaibuCD4.Text = ""
        Me.txtNaibuCD4.ZenkakuOnly = False
        '
        'txtFreeB4
        '
        Me.txtFreeB4.AllowLower = False
        Me.txtFreeB4.AllowNumber = False
        Me.txtFreeB4.AllowUpper = False
        Me.txtFreeB4.AutoSize = False
        Me.txtFreeB4.HankakuOnly = False
        Me.txtFreeB4.HighlightText = True
        Me.txtFreeB4.Location = New System.Drawing.Point(5, 304)
        Me.txtFreeB4.MaxLength = 50
        Me.txtFreeB4.Name = "txtFreeB4"
        Me.txtFreeB4.ReadOnly = True
        Me.txtFreeB4.Size = New System.Drawing.Size(88, 20)
        Me.txtFreeB4.TabIndex = 83
        Me.txtFreeB4.TabStop = False
        Me.txtFreeB4.Text = ""
        Me.txtFreeB4.ZenkakuOnly = False
        '
        'btnSeizoubi4
        '
        Me.btnSeizoubi4.BackColor = System.Drawing.Color.LightGray
        Me.btnSeizoubi4.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSeizoubi4.ForeColor = System.Drawing.Color.Blue
        Me.btnSeizoubi4.Location = New System.Drawing.Point(4, 264)
        Me.btnSeizoubi4.Name = "btnSeizoubi4"
        Me.btnSeizoubi4.Size = New System.Drawing.Size(87, 22)
        Me.btnSeizoubi4.TabIndex = 81
        Me.btnSeizoubi4.Text = "製造日(複数行)"
        '
        'txtShoCD4
        '
        Me.txtShoCD4.AllowLower = False
        Me.txtShoCD4.AllowNumber = False
        Me.txtShoCD4.AllowUpper = False
        Me.txtShoCD4.AutoSize = False
        Me.txtShoCD4.HankakuOnly = False
        Me.txtShoCD4.HighlightText = True
        Me.txtShoCD4.Location = New System.Drawing.Point(93, 284)
        Me.txtShoCD4.MaxLength = 50
        Me.txtShoCD4.Name = "txtShoCD4"
        Me.txtShoCD4.ReadOnly = True
        Me.txtShoCD4.Size = New System.Drawing.Size(117, 20)
        Me.txtShoCD4.TabIndex = 85
        Me.txtShoCD4.TabStop = False
        Me.txtShoCD4.Text = ""
        Me.txtShoCD4.ZenkakuOnly = False
        '
        'txtTani4
        '
        Me.txtTani4.AllowLower = False
        Me.txtTani4.AllowNumber = False
        Me.txtTani4.AllowUpper = False
        Me.txtTani4.AutoSize = False
        Me.txtTani4.HankakuOnly = False
        Me.txtTani4.HighlightText = True
        Me.txtTani4.Location = New System.Drawing.Point(677, 284)
        Me.txtTani4.MaxLength = 50
        Me.txtTani4.Name = "txtTani4"
        Me.txtTani4.ReadOnly = True
        Me.txtTani4.Size = New System.Drawing.Size(77, 20)
        Me.txtTani4.TabIndex = 98
        Me.txtTani4.TabStop = False
        Me.txtTani4.Text = ""
        Me.txtTani4.ZenkakuOnly = False
        '
        'numSuryoAF6
        '
        Me.numSuryoAF6.AutoSize = False
        Me.numSuryoAF6.DecimalPlace = 2
        Me.numSuryoAF6.FormatText = "#,###.##"
        Me.numSuryoAF6.HighlightText = True
        Me.numSuryoAF6.Location = New System.Drawing.Point(860, 408)
        Me.numSuryoAF6.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoAF6.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoAF6.Name = "numSuryoAF6"
        Me.numSuryoAF6.ReadOnly = True
        Me.numSuryoAF6.Size = New System.Drawing.Size(91, 20)
        Me.numSuryoAF6.TabIndex = 152
        Me.numSuryoAF6.TabStop = False
        Me.numSuryoAF6.Text = ""
        Me.numSuryoAF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu6
        '
        Me.numTanisu6.AutoSize = False
        Me.numTanisu6.DecimalPlace = 2
        Me.numTanisu6.FormatText = "##,###"
        Me.numTanisu6.HighlightText = True
        Me.numTanisu6.Location = New System.Drawing.Point(860, 388)
        Me.numTanisu6.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu6.MinValue = New Decimal(New Integer() {99999, 0, 0, -2147483648})
        Me.numTanisu6.Name = "numTanisu6"
        Me.numTanisu6.ReadOnly = True
        Me.numTanisu6.Size = New System.Drawing.Size(91, 20)
        Me.numTanisu6.TabIndex = 151
        Me.numTanisu6.TabStop = False
        Me.numTanisu6.Text = ""
        Me.numTanisu6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkinAF6
        '
        Me.numGenkinAF6.AutoSize = False
        Me.numGenkinAF6.DecimalPlace = 2
        Me.numGenkinAF6.FormatText = "#,###.##"
        Me.numGenkinAF6.HighlightText = True
        Me.numGenkinAF6.Location = New System.Drawing.Point(754, 428)
        Me.numGenkinAF6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinAF6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinAF6.Name = "numGenkinAF6"
        Me.numGenkinAF6.ReadOnly = True
        Me.numGenkinAF6.Size = New System.Drawing.Size(106, 20)
        Me.numGenkinAF6.TabIndex = 150
        Me.numGenkinAF6.TabStop = False
        Me.numGenkinAF6.Text = ""
        Me.numGenkinAF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinAF6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkinBF6
        '
        Me.numGenkinBF6.AutoSize = False
        Me.numGenkinBF6.DecimalPlace = 2
        Me.numGenkinBF6.FormatText = "#,###.##"
        Me.numGenkinBF6.HighlightText = True
        Me.numGenkinBF6.Location = New System.Drawing.Point(754, 408)
        Me.numGenkinBF6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinBF6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinBF6.Name = "numGenkinBF6"
        Me.numGenkinBF6.ReadOnly = True
        Me.numGenkinBF6.Size = New System.Drawing.Size(106, 20)
        Me.numGenkinBF6.TabIndex = 149
        Me.numGenkinBF6.TabStop = False
        Me.numGenkinBF6.Text = ""
        Me.numGenkinBF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinBF6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan6
        '
        Me.numGentan6.AutoSize = False
        Me.numGentan6.DecimalPlace = 2
        Me.numGentan6.FormatText = "#,###.##"
        Me.numGentan6.HighlightText = True
        Me.numGentan6.Location = New System.Drawing.Point(754, 388)
        Me.numGentan6.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numGentan6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan6.Name = "numGentan6"
        Me.numGentan6.ReadOnly = True
        Me.numGentan6.Size = New System.Drawing.Size(106, 20)
        Me.numGentan6.TabIndex = 148
        Me.numGentan6.TabStop = False
        Me.numGentan6.Text = ""
        Me.numGentan6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtStatus6
        '
        Me.txtStatus6.AllowLower = False
        Me.txtStatus6.AllowNumber = False
        Me.txtStatus6.AllowUpper = False
        Me.txtStatus6.AutoSize = False
        Me.txtStatus6.HankakuOnly = False
        Me.txtStatus6.HighlightText = True
        Me.txtStatus6.Location = New System.Drawing.Point(677, 428)
        Me.txtStatus6.MaxLength = 50
        Me.txtStatus6.Name = "txtStatus6"
        Me.txtStatus6.ReadOnly = True
        Me.txtStatus6.Size = New System.Drawing.Size(77, 20)
        Me.txtStatus6.TabIndex = 148
        Me.txtStatus6.TabStop = False
        Me.txtStatus6.Text = ""
        Me.txtStatus6.ZenkakuOnly = False
        '
        'numIrisu6
        '
        Me.numIrisu6.AutoSize = False
        Me.numIrisu6.DecimalPlace = 2
        Me.numIrisu6.FormatText = "#,###"
        Me.numIrisu6.HighlightText = True
        Me.numIrisu6.Location = New System.Drawing.Point(677, 388)
        Me.numIrisu6.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numIrisu6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu6.Name = "numIrisu6"
        Me.numIrisu6.ReadOnly = True
        Me.numIrisu6.Size = New System.Drawing.Size(77, 20)
        Me.numIrisu6.TabIndex = 146
        Me.numIrisu6.TabStop = False
        Me.numIrisu6.Text = ""
        Me.numIrisu6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoBF6
        '
        Me.numSuryoBF6.AutoSize = False
        Me.numSuryoBF6.DecimalPlace = 2
        Me.numSuryoBF6.FormatText = "#,###.##"
        Me.numSuryoBF6.HighlightText = True
        Me.numSuryoBF6.Location = New System.Drawing.Point(576, 428)
        Me.numSuryoBF6.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoBF6.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoBF6.Name = "numSuryoBF6"
        Me.numSuryoBF6.ReadOnly = True
        Me.numSuryoBF6.Size = New System.Drawing.Size(101, 20)
        Me.numSuryoBF6.TabIndex = 145
        Me.numSuryoBF6.TabStop = False
        Me.numSuryoBF6.Text = ""
        Me.numSuryoBF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKaiinjigyo6
        '
        Me.txtKaiinjigyo6.AllowLower = False
        Me.txtKaiinjigyo6.AllowNumber = False
        Me.txtKaiinjigyo6.AllowUpper = False
        Me.txtKaiinjigyo6.AutoSize = False
        Me.txtKaiinjigyo6.HankakuOnly = False
        Me.txtKaiinjigyo6.HighlightText = True
        Me.txtKaiinjigyo6.Location = New System.Drawing.Point(576, 408)
        Me.txtKaiinjigyo6.MaxLength = 50
        Me.txtKaiinjigyo6.Name = "txtKaiinjigyo6"
        Me.txtKaiinjigyo6.ReadOnly = True
        Me.txtKaiinjigyo6.Size = New System.Drawing.Size(101, 20)
        Me.txtKaiinjigyo6.TabIndex = 143
        Me.txtKaiinjigyo6.TabStop = False
        Me.txtKaiinjigyo6.Text = ""
        Me.txtKaiinjigyo6.ZenkakuOnly = False
        '
        'txtMise6
        '
        Me.txtMise6.AllowLower = False
        Me.txtMise6.AllowNumber = False
        Me.txtMise6.AllowUpper = False
        Me.txtMise6.AutoSize = False
        Me.txtMise6.HankakuOnly = False
        Me.txtMise6.HighlightText = True
        Me.txtMise6.Location = New System.Drawing.Point(576, 388)
        Me.txtMise6.MaxLength = 50

    End Sub

End Class
