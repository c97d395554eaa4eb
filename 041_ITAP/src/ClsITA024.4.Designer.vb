Partial Public Class ClsITA024
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Me.txtKSeikyoNM4.AllowNumber = False
        Me.txtKSeikyoNM4.AllowUpper = False
        Me.txtKSeikyoNM4.AutoSize = False
        Me.txtKSeikyoNM4.HankakuOnly = False
        Me.txtKSeikyoNM4.HighlightText = True
        Me.txtKSeikyoNM4.Location = New System.Drawing.Point(315, 264)
        Me.txtKSeikyoNM4.MaxLength = 50
        Me.txtKSeikyoNM4.Name = "txtKSeikyoNM4"
        Me.txtKSeikyoNM4.ReadOnly = True
        Me.txtKSeikyoNM4.Size = New System.Drawing.Size(161, 20)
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
        Me.txtShoNM4.Location = New System.Drawing.Point(95, 304)
        Me.txtShoNM4.MaxLength = 50
        Me.txtShoNM4.Name = "txtShoNM4"
        Me.txtShoNM4.ReadOnly = True
        Me.txtShoNM4.Size = New System.Drawing.Size(220, 20)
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
        Me.txtFreeA4.Location = New System.Drawing.Point(211, 284)
        Me.txtFreeA4.MaxLength = 50
        Me.txtFreeA4.Name = "txtFreeA4"
        Me.txtFreeA4.ReadOnly = True
        Me.txtFreeA4.Size = New System.Drawing.Size(104, 20)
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
        Me.txtNaibuCD4.Location = New System.Drawing.Point(211, 264)
        Me.txtNaibuCD4.MaxLength = 50
        Me.txtNaibuCD4.Name = "txtNaibuCD4"
        Me.txtNaibuCD4.ReadOnly = True
        Me.txtNaibuCD4.Size = New System.Drawing.Size(104, 20)
        Me.txtNaibuCD4.TabIndex = 86
        Me.txtNaibuCD4.TabStop = False
        Me.txtNaibuCD4.Text = ""
        Me.txtNaibuCD4.ZenkakuOnly = False
        '
        'txtFreeC4
        '
        Me.txtFreeC4.AllowLower = False
        Me.txtFreeC4.AllowNumber = False
        Me.txtFreeC4.AllowUpper = False
        Me.txtFreeC4.AutoSize = False
        Me.txtFreeC4.HankakuOnly = False
        Me.txtFreeC4.HighlightText = True
        Me.txtFreeC4.Location = New System.Drawing.Point(7, 304)
        Me.txtFreeC4.MaxLength = 50
        Me.txtFreeC4.Name = "txtFreeC4"
        Me.txtFreeC4.ReadOnly = True
        Me.txtFreeC4.Size = New System.Drawing.Size(88, 20)
        Me.txtFreeC4.TabIndex = 83
        Me.txtFreeC4.TabStop = False
        Me.txtFreeC4.Text = ""
        Me.txtFreeC4.ZenkakuOnly = False
        '
        'btnSeizoubi4
        '
        Me.btnSeizoubi4.BackColor = System.Drawing.Color.LightGray
        Me.btnSeizoubi4.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSeizoubi4.ForeColor = System.Drawing.Color.Blue
        Me.btnSeizoubi4.Location = New System.Drawing.Point(8, 265)
        Me.btnSeizoubi4.Name = "btnSeizoubi4"
        Me.btnSeizoubi4.Size = New System.Drawing.Size(87, 21)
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
        Me.txtShoCD4.Location = New System.Drawing.Point(95, 284)
        Me.txtShoCD4.MaxLength = 50
        Me.txtShoCD4.Name = "txtShoCD4"
        Me.txtShoCD4.ReadOnly = True
        Me.txtShoCD4.Size = New System.Drawing.Size(116, 20)
        Me.txtShoCD4.TabIndex = 85
        Me.txtShoCD4.TabStop = False
        Me.txtShoCD4.Text = ""
        Me.txtShoCD4.ZenkakuOnly = False
        '
        'cboReason4
        '
        Me.cboReason4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReason4.ItemHeight = 12
        Me.cboReason4.Location = New System.Drawing.Point(844, 304)
        Me.cboReason4.Name = "cboReason4"
        Me.cboReason4.Size = New System.Drawing.Size(91, 20)
        Me.cboReason4.TabIndex = 105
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
        Me.txtTani4.Size = New System.Drawing.Size(68, 20)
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
        Me.numSuryoAF6.Location = New System.Drawing.Point(844, 410)
        Me.numSuryoAF6.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoAF6.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoAF6.Name = "numSuryoAF6"
        Me.numSuryoAF6.Size = New System.Drawing.Size(91, 20)
        Me.numSuryoAF6.TabIndex = 152
        Me.numSuryoAF6.Text = ""
        Me.numSuryoAF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu6
        '
        Me.numTanisu6.AutoSize = False
        Me.numTanisu6.DecimalPlace = 0
        Me.numTanisu6.FormatText = "#,###"
        Me.numTanisu6.HighlightText = True
        Me.numTanisu6.Location = New System.Drawing.Point(844, 390)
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
        Me.numGenkinAF6.Location = New System.Drawing.Point(745, 430)
        Me.numGenkinAF6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinAF6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinAF6.Name = "numGenkinAF6"
        Me.numGenkinAF6.ReadOnly = True
        Me.numGenkinAF6.Size = New System.Drawing.Size(99, 20)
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
        Me.numGenkinBF6.Location = New System.Drawing.Point(745, 410)
        Me.numGenkinBF6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinBF6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinBF6.Name = "numGenkinBF6"
        Me.numGenkinBF6.ReadOnly = True
        Me.numGenkinBF6.Size = New System.Drawing.Size(99, 20)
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
        Me.numGentan6.Location = New System.Drawing.Point(745, 390)
        Me.numGentan6.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numGentan6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan6.Name = "numGentan6"
        Me.numGentan6.ReadOnly = True
        Me.numGentan6.Size = New System.Drawing.Size(99, 20)
        Me.numGentan6.TabIndex = 148
        Me.numGentan6.TabStop = False
        Me.numGentan6.Text = ""
        Me.numGentan6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtNou6
        '
        Me.txtNou6.AllowLower = False
        Me.txtNou6.AllowNumber = False
        Me.txtNou6.AllowUpper = False
        Me.txtNou6.AutoSize = False
        Me.txtNou6.HankakuOnly = False
        Me.txtNou6.HighlightText = True
        Me.txtNou6.Location = New System.Drawing.Point(677, 430)
        Me.txtNou6.MaxLength = 50
        Me.txtNou6.Name = "txtNou6"
        Me.txtNou6.ReadOnly = True
        Me.txtNou6.Size = New System.Drawing.Size(68, 20)
        Me.txtNou6.TabIndex = 148
        Me.txtNou6.TabStop = False
        Me.txtNou6.Text = ""
        Me.txtNou6.ZenkakuOnly = False
        '
        'numIrisu6
        '
        Me.numIrisu6.AutoSize = False
        Me.numIrisu6.DecimalPlace = 2
        Me.numIrisu6.FormatText = "#,###.##"
        Me.numIrisu6.HighlightText = True
        Me.numIrisu6.Location = New System.Drawing.Point(677, 390)
        Me.numIrisu6.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numIrisu6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu6.Name = "numIrisu6"
        Me.numIrisu6.ReadOnly = True
        Me.numIrisu6.Size = New System.Drawing.Size(68, 20)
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
        Me.numSuryoBF6.Location = New System.Drawing.Point(576, 430)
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
        Me.txtKaiinjigyo6.Location = New System.Drawing.Point(576, 410)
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
        Me.txtMise6.Location = New System.Drawing.Point(576, 390)
        Me.txtMise6.MaxLength = 50
        Me.txtMise6.Name = "txtMise6"
        Me.txtMise6.ReadOnly = True
        Me.txtMise6.Size = New System.Drawing.Size(101, 20)
        Me.txtMise6.TabIndex = 142
        Me.txtMise6.TabStop = False
        Me.txtMise6.Text = ""
        Me.txtMise6.ZenkakuOnly = False
        '
        'numTanisuBF6
        '
        Me.numTanisuBF6.AutoSize = False
        Me.numTanisuBF6.DecimalPlace = 3
        Me.numTanisuBF6.FormatText = "#,###.###"
        Me.numTanisuBF6.HighlightText = True
        Me.numTanisuBF6.Location = New System.Drawing.Point(475, 430)
        Me.numTanisuBF6.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisuBF6.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisuBF6.Name = "numTanisuBF6"
        Me.numTanisuBF6.ReadOnly = True
        Me.numTanisuBF6.Size = New System.Drawing.Size(101, 20)
        Me.numTanisuBF6.TabIndex = 141
        Me.numTanisuBF6.TabStop = False
        Me.numTanisuBF6.Text = ""
        Me.numTanisuBF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisuBF6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtNounyuCD6
        '
        Me.txtNounyuCD6.AllowLower = False
        Me.txtNounyuCD6.AllowNumber = False
        Me.txtNounyuCD6.AllowUpper = False
        Me.txtNounyuCD6.AutoSize = False
        Me.txtNounyuCD6.HankakuOnly = False
        Me.txtNounyuCD6.HighlightText = True
        Me.txtNounyuCD6.Location = New System.Drawing.Point(475, 410)
        Me.txtNounyuCD6.MaxLength = 50
        Me.txtNounyuCD6.Name = "txtNounyuCD6"
        Me.txtNounyuCD6.ReadOnly = True
        Me.txtNounyuCD6.Size = New System.Drawing.Size(101, 20)
        Me.txtNounyuCD6.TabIndex = 140
        Me.txtNounyuCD6.TabStop = False
        Me.txtNounyuCD6.Text = ""
        Me.txtNounyuCD6.ZenkakuOnly = False
        '
        'txtKSeikyoCD6
        '
        Me.txtKSeikyoCD6.AllowLower = False
        Me.txtKSeikyoCD6.AllowNumber = False
        Me.txtKSeikyoCD6.AllowUpper = False
        Me.txtKSeikyoCD6.AutoSize = False
        Me.txtKSeikyoCD6.HankakuOnly = False
        Me.txtKSeikyoCD6.HighlightText = True
        Me.txtKSeikyoCD6.Location = New System.Drawing.Point(475, 390)
        Me.txtKSeikyoCD6.MaxLength = 50
        Me.txtKSeikyoCD6.Name = "txtKSeikyoCD6"
        Me.txtKSeikyoCD6.ReadOnly = True
        Me.txtKSeikyoCD6.Size = New System.Drawing.Size(101, 20)
        Me.txtKSeikyoCD6.TabIndex = 139
        Me.txtKSeikyoCD6.TabStop = False
        Me.txtKSeikyoCD6.Text = ""
        Me.txtKSeikyoCD6.ZenkakuOnly = False
        '
        'txtNounyuNM6
        '
        Me.txtNounyuNM6.AllowLower = False
        Me.txtNounyuNM6.AllowNumber = False
        Me.txtNounyuNM6.AllowUpper = False
        Me.txtNounyuNM6.AutoSize = False
        Me.txtNounyuNM6.HankakuOnly = False
        Me.txtNounyuNM6.HighlightText = True
        Me.txtNounyuNM6.Location = New System.Drawing.Point(315, 410)
        Me.txtNounyuNM6.MaxLength = 50
        Me.txtNounyuNM6.Name = "txtNounyuNM6"
        Me.txtNounyuNM6.ReadOnly = True
        Me.txtNounyuNM6.Size = New System.Drawing.Size(161, 20)
        Me.txtNounyuNM6.TabIndex = 138
        Me.txtNounyuNM6.TabStop = False
        Me.txtNounyuNM6.Text = ""
        Me.txtNounyuNM6.ZenkakuOnly = False
        '
        'txtKSeikyoNM6
        '
        Me.txtKSeikyoNM6.AllowLower = False
        Me.txtKSeikyoNM6.AllowNumber = False
        Me.txtKSeikyoNM6.AllowUpper = False
        Me.txtKSeikyoNM6.AutoSize = False
        Me.txtKSeikyoNM6.HankakuOnly = False
        Me.txtKSeikyoNM6.HighlightText = True
        Me.txtKSeikyoNM6.Location = New System.Drawing.Point(315, 390)
        Me.txtKSeikyoNM6.MaxLength = 50
        Me.txtKSeikyoNM6.Name = "txtKSeikyoNM6"
        Me.txtKSeikyoNM6.ReadOnly = True
        Me.txtKSeikyoNM6.Size = New System.Drawing.Size(161, 20)
        Me.txtKSeikyoNM6.TabIndex = 137
        Me.txtKSeikyoNM6.TabStop = False
        Me.txtKSeikyoNM6.Text = ""
        Me.txtKSeikyoNM6.ZenkakuOnly = False
        '
        'txtShoNM6
        '
        Me.txtShoNM6.AllowLower = False
        Me.txtShoNM6.AllowNumber = False
        Me.txtShoNM6.AllowUpper = False
        Me.txtShoNM6.AutoSize = False
        Me.txtShoNM6.HankakuOnly = False
        Me.txtShoNM6.HighlightText = True
        Me.txtShoNM6.Location = New System.Drawing.Point(95, 430)
        Me.txtShoNM6.MaxLength = 50
        Me.txtShoNM6.Name = "txtShoNM6"
        Me.txtShoNM6.ReadOnly = True
        Me.txtShoNM6.Size = New System.Drawing.Size(220, 20)
        Me.txtShoNM6.TabIndex = 136
        Me.txtShoNM6.TabStop = False
        Me.txtShoNM6.Text = ""
        Me.txtShoNM6.ZenkakuOnly = False
        '
        'txtFreeA6
        '
        Me.txtFreeA6.AllowLower = False
        Me.txtFreeA6.AllowNumber = False
        Me.txtFreeA6.AllowUpper = False
        Me.txtFreeA6.AutoSize = False
        Me.txtFreeA6.HankakuOnly = False
        Me.txtFreeA6.HighlightText = True
        Me.txtFreeA6.Location = New System.Drawing.Point(211, 410)
        Me.txtFreeA6.MaxLength = 50
        Me.txtFreeA6.Name = "txtFreeA6"
        Me.txtFreeA6.ReadOnly = True
        Me.txtFreeA6.Size = New System.Drawing.Size(104, 20)
        Me.txtFreeA6.TabIndex = 135
        Me.txtFreeA6.TabStop = False
        Me.txtFreeA6.Text = ""
        Me.txtFreeA6.ZenkakuOnly = False
        '
        'txtNaibuCD6
        '
        Me.txtNaibuCD6.AllowLower = False
        Me.txtNaibuCD6.AllowNumber = False
        Me.txtNaibuCD6.AllowUpper = False
        Me.txtNaibuCD6.AutoSize = False
        Me.txtNaibuCD6.HankakuOnly = False
        Me.txtNaibuCD6.HighlightText = True
        Me.txtNaibuCD6.Location = New System.Drawing.Point(211, 390)
        Me.txtNaibuCD6.MaxLength = 50
        Me.txtNaibuCD6.Name = "txtNaibuCD6"
        Me.txtNaibuCD6.ReadOnly = True
        Me.txtNaibuCD6.Size = New System.Drawing.Size(104, 20)
        Me.txtNaibuCD6.TabIndex = 134
        Me.txtNaibuCD6.TabStop = False
        Me.txtNaibuCD6.Text = ""
        Me.txtNaibuCD6.ZenkakuOnly = False
        '
        'txtFreeC6
        '
        Me.txtFreeC6.AllowLower = False
        Me.txtFreeC6.AllowNumber = False
        Me.txtFreeC6.AllowUpper = False
        Me.txtFreeC6.AutoSize = False
        Me.txtFreeC6.HankakuOnly = False
        Me.txtFreeC6.HighlightText = True
        Me.txtFreeC6.Location = New System.Drawing.Point(7, 430)
        Me.txtFreeC6.MaxLength = 50
        Me.txtFreeC6.Name = "txtFreeC6"
        Me.txtFreeC6.ReadOnly = True
        Me.txtFreeC6.Size = New System.Drawing.Size(88, 20)
        Me.txtFreeC6.TabIndex = 131
        Me.txtFreeC6.TabStop = False
        Me.txtFreeC6.Text = ""
        Me.txtFreeC6.ZenkakuOnly = False
        '
        'btnSeizoubi6
        '
        Me.btnSeizoubi6.BackColor = System.Drawing.Color.LightGray
        Me.btnSeizoubi6.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSeizoubi6.ForeColor = System.Drawing.Color.Blue
        Me.btnSeizoubi6.Location = New System.Drawing.Point(8, 391)
        Me.btnSeizoubi6.Name = "btnSeizoubi6"
        Me.btnSeizoubi6.Size = New System.Drawing.Size(87, 21)
        Me.btnSeizoubi6.TabIndex = 129
        Me.btnSeizoubi6.Text = "製造日(複数行)"
        '
        'txtShoCD6
        '
        Me.txtShoCD6.AllowLower = False
        Me.txtShoCD6.AllowNumber = False
        Me.txtShoCD6.AllowUpper = False
        Me.txtShoCD6.AutoSize = False
        Me.txtShoCD6.HankakuOnly = False
        Me.txtShoCD6.HighlightText = True
        Me.txtShoCD6.Location = New System.Drawing.Point(95, 410)
        Me.txtShoCD6.MaxLength = 50
        Me.txtShoCD6.Name = "txtShoCD6"
        Me.txtShoCD6.ReadOnly = True
        Me.txtShoCD6.Size = New System.Drawing.Size(116, 20)
        Me.txtShoCD6.TabIndex = 133
        Me.txtShoCD6.TabStop = False
        Me.txtShoCD6.Text = ""
        Me.txtShoCD6.ZenkakuOnly = False
        '
        'cboReason6
        '
        Me.cboReason6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReason6.ItemHeight = 12
        Me.cboReason6.Location = New System.Drawing.Point(844, 430)
        Me.cboReason6.Name = "cboReason6"
        Me.cboReason6.Size = New System.Drawing.Size(91, 20)
        Me.cboReason6.TabIndex = 153
        '
        'txtTani6
        '
        Me.txtTani6.AllowLower = False
        Me.txtTani6.AllowNumber = False
        Me.txtTani6.AllowUpper = False
        Me.txtTani6.AutoSize = False
        Me.txtTani6.HankakuOnly = False
        Me.txtTani6.HighlightText = True
        Me.txtTani6.Location = New System.Drawing.Point(677, 410)
        Me.txtTani6.MaxLength = 50
        Me.txtTani6.Name = "txtTani6"
        Me.txtTani6.ReadOnly = True
        Me.txtTani6.Size = New System.Drawing.Size(68, 20)
        Me.txtTani6.TabIndex = 147
        Me.txtTani6.TabStop = False
        Me.txtTani6.Text = ""
        Me.txtTani6.ZenkakuOnly = False
        '
        'ctlSyukkazumi6
        '
        Me.ctlSyukkazumi6.BackColor = System.Drawing.Color.Crimson
        Me.ctlSyukkazumi6.Location = New System.Drawing.Point(3, 388)
        Me.ctlSyukkazumi6.Name = "ctlSyukkazumi6"
        Me.ctlSyukkazumi6.Size = New System.Drawing.Size(937, 65)
        Me.ctlSyukkazumi6.TabIndex = 479
        Me.ctlSyukkazumi6.TabStop = False
        Me.ctlSyukkazumi6.Visible = False
        '
        'numSuryoAF3
        '
        Me.numSuryoAF3.AutoSize = False
        Me.numSuryoAF3.DecimalPlace = 2
        Me.numSuryoAF3.FormatText = "#,###.##"
        Me.numSuryoAF3.HighlightText = True
        Me.numSuryoAF3.Location = New System.Drawing.Point(844, 222)
        Me.numSuryoAF3.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoAF3.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoAF3.Name = "numSuryoAF3"
        Me.numSuryoAF3.Size = New System.Drawing.Size(91, 20)
        Me.numSuryoAF3.TabIndex = 79
        Me.numSuryoAF3.Text = ""
        Me.numSuryoAF3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu3
        '
        Me.numTanisu3.AutoSize = False
        Me.numTanisu3.DecimalPlace = 0
        Me.numTanisu3.FormatText = "#,###"
        Me.numTanisu3.HighlightText = True
        Me.numTanisu3.Location = New System.Drawing.Point(844, 202)
        Me.numTanisu3.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu3.MinValue = New Decimal(New Integer() {99999, 0, 0, -2147483648})
        Me.numTanisu3.Name = "numTanisu3"
        Me.numTanisu3.ReadOnly = True
        Me.numTanisu3.Size = New System.Drawing.Size(91, 20)
        Me.numTanisu3.TabIndex = 78
        Me.numTanisu3.TabStop = False
        Me.numTanisu3.Text = ""
        Me.numTanisu3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkinAF3
        '
        Me.numGenkinAF3.AutoSize = False
        Me.numGenkinAF3.DecimalPlace = 2
        Me.numGenkinAF3.FormatText = "#,###.##"
        Me.numGenkinAF3.HighlightText = True
        Me.numGenkinAF3.Location = New System.Drawing.Point(745, 242)
        Me.numGenkinAF3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinAF3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinAF3.Name = "numGenkinAF3"
        Me.numGenkinAF3.ReadOnly = True
        Me.numGenkinAF3.Size = New System.Drawing.Size(99, 20)
        Me.numGenkinAF3.TabIndex = 77
        Me.numGenkinAF3.TabStop = False
        Me.numGenkinAF3.Text = ""
        Me.numGenkinAF3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinAF3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkinBF3
        '
        Me.numGenkinBF3.AutoSize = False
        Me.numGenkinBF3.DecimalPlace = 2
        Me.numGenkinBF3.FormatText = "#,###.##"
        Me.numGenkinBF3.HighlightText = True
        Me.numGenkinBF3.Location = New System.Drawing.Point(745, 222)
        Me.numGenkinBF3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinBF3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinBF3.Name = "numGenkinBF3"
        Me.numGenkinBF3.ReadOnly = True
        Me.numGenkinBF3.Size = New System.Drawing.Size(99, 20)
        Me.numGenkinBF3.TabIndex = 76
        Me.numGenkinBF3.TabStop = False
        Me.numGenkinBF3.Text = ""
        Me.numGenkinBF3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinBF3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan3
        '
        Me.numGentan3.AutoSize = False
        Me.numGentan3.DecimalPlace = 2
        Me.numGentan3.FormatText = "#,###.##"
        Me.numGentan3.HighlightText = True
        Me.numGentan3.Location = New System.Drawing.Point(745, 202)
        Me.numGentan3.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numGentan3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan3.Name = "numGentan3"
        Me.numGentan3.ReadOnly = True
        Me.numGentan3.Size = New System.Drawing.Size(99, 20)
        Me.numGentan3.TabIndex = 75
        Me.numGentan3.TabStop = False
        Me.numGentan3.Text = ""
        Me.numGentan3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtNou3
        '
        Me.txtNou3.AllowLower = False
        Me.txtNou3.AllowNumber = False
        Me.txtNou3.AllowUpper = False
        Me.txtNou3.AutoSize = False
        Me.txtNou3.HankakuOnly = False
        Me.txtNou3.HighlightText = True
        Me.txtNou3.Location = New System.Drawing.Point(677, 242)
        Me.txtNou3.MaxLength = 50
        Me.txtNou3.Name = "txtNou3"
        Me.txtNou3.ReadOnly = True
        Me.txtNou3.Size = New System.Drawing.Size(68, 20)
        Me.txtNou3.TabIndex = 74
        Me.txtNou3.TabStop = False
        Me.txtNou3.Text = ""
        Me.txtNou3.ZenkakuOnly = False
        '
        'numIrisu3
        '
        Me.numIrisu3.AutoSize = False
        Me.numIrisu3.DecimalPlace = 2
        Me.numIrisu3.FormatText = "#,###.##"
        Me.numIrisu3.HighlightText = True
        Me.numIrisu3.Location = New System.Drawing.Point(677, 202)
        Me.numIrisu3.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numIrisu3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu3.Name = "numIrisu3"
        Me.numIrisu3.ReadOnly = True
        Me.numIrisu3.Size = New System.Drawing.Size(68, 20)
        Me.numIrisu3.TabIndex = 72
        Me.numIrisu3.TabStop = False
        Me.numIrisu3.Text = ""
        Me.numIrisu3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoBF3
        '
        Me.numSuryoBF3.AutoSize = False
        Me.numSuryoBF3.DecimalPlace = 2
        Me.numSuryoBF3.FormatText = "#,###.##"
        Me.numSuryoBF3.HighlightText = True
        Me.numSuryoBF3.Location = New System.Drawing.Point(576, 242)
        Me.numSuryoBF3.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoBF3.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoBF3.Name = "numSuryoBF3"
        Me.numSuryoBF3.ReadOnly = True
        Me.numSuryoBF3.Size = New System.Drawing.Size(101, 20)
        Me.numSuryoBF3.TabIndex = 71
        Me.numSuryoBF3.TabStop = False
        Me.numSuryoBF3.Text = ""
        Me.numSuryoBF3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKaiinjigyo3
        '
        Me.txtKaiinjigyo3.AllowLower = False
        Me.txtKaiinjigyo3.AllowNumber = False
        Me.txtKaiinjigyo3.AllowUpper = False
        Me.txtKaiinjigyo3.AutoSize = False
        Me.txtKaiinjigyo3.HankakuOnly = False
        Me.txtKaiinjigyo3.HighlightText = True
        Me.txtKaiinjigyo3.Location = New System.Drawing.Point(576, 222)
        Me.txtKaiinjigyo3.MaxLength = 50
        Me.txtKaiinjigyo3.Name = "txtKaiinjigyo3"
        Me.txtKaiinjigyo3.ReadOnly = True
        Me.txtKaiinjigyo3.Size = New System.Drawing.Size(101, 20)
        Me.txtKaiinjigyo3.TabIndex = 70
        Me.txtKaiinjigyo3.TabStop = False
        Me.txtKaiinjigyo3.Text = ""
        Me.txtKaiinjigyo3.ZenkakuOnly = False
        '
        'txtMise3
        '
        Me.txtMise3.AllowLower = False
        Me.txtMise3.AllowNumber = False
        Me.txtMise3.AllowUpper = False
        Me.txtMise3.AutoSize = False
        Me.txtMise3.HankakuOnly = False
        Me.txtMise3.HighlightText = True
        Me.txtMise3.Location = New System.Drawing.Point(576, 202)
        Me.txtMise3.MaxLength = 50
        Me.txtMise3.Name = "txtMise3"
        Me.txtMise3.ReadOnly = True
        Me.txtMise3.Size = New System.Drawing.Size(101, 20)
        Me.txtMise3.TabIndex = 69
        Me.txtMise3.TabStop = False
        Me.txtMise3.Text = ""
        Me.txtMise3.ZenkakuOnly = False
        '
        'numTanisuBF3
        '
        Me.numTanisuBF3.AutoSize = False
        Me.numTanisuBF3.DecimalPlace = 3
        Me.numTanisuBF3.FormatText = "#,###.###"
        Me.numTanisuBF3.HighlightText = True
        Me.numTanisuBF3.Location = New System.Drawing.Point(475, 242)
        Me.numTanisuBF3.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisuBF3.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisuBF3.Name = "numTanisuBF3"
        Me.numTanisuBF3.ReadOnly = True
        Me.numTanisuBF3.Size = New System.Drawing.Size(101, 20)
        Me.numTanisuBF3.TabIndex = 68
        Me.numTanisuBF3.TabStop = False
        Me.numTanisuBF3.Text = ""
        Me.numTanisuBF3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisuBF3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtNounyuCD3
        '
        Me.txtNounyuCD3.AllowLower = False
        Me.txtNounyuCD3.AllowNumber = False
        Me.txtNounyuCD3.AllowUpper = False
        Me.txtNounyuCD3.AutoSize = False
        Me.txtNounyuCD3.HankakuOnly = False
        Me.txtNounyuCD3.HighlightText = True
        Me.txtNounyuCD3.Location = New System.Drawing.Point(475, 222)
        Me.txtNounyuCD3.MaxLength = 50
        Me.txtNounyuCD3.Name = "txtNounyuCD3"
        Me.txtNounyuCD3.ReadOnly = True
        Me.txtNounyuCD3.Size = New System.Drawing.Size(101, 20)
        Me.txtNounyuCD3.TabIndex = 67
        Me.txtNounyuCD3.TabStop = False
        Me.txtNounyuCD3.Text = ""
        Me.txtNounyuCD3.ZenkakuOnly = False
        '
        'txtKSeikyoCD3
        '
        Me.txtKSeikyoCD3.AllowLower = False
        Me.txtKSeikyoCD3.AllowNumber = False
        Me.txtKSeikyoCD3.AllowUpper = False
        Me.txtKSeikyoCD3.AutoSize = False
        Me.txtKSeikyoCD3.HankakuOnly = False
        Me.txtKSeikyoCD3.HighlightText = True
        Me.txtKSeikyoCD3.Location = New System.Drawing.Point(475, 202)
        Me.txtKSeikyoCD3.MaxLength = 50
        Me.txtKSeikyoCD3.Name = "txtKSeikyoCD3"
        Me.txtKSeikyoCD3.ReadOnly = True
        Me.txtKSeikyoCD3.Size = New System.Drawing.Size(101, 20)
        Me.txtKSeikyoCD3.TabIndex = 66
        Me.txtKSeikyoCD3.TabStop = False
        Me.txtKSeikyoCD3.Text = ""
        Me.txtKSeikyoCD3.ZenkakuOnly = False
        '
        'txtNounyuNM3
        '
        Me.txtNounyuNM3.AllowLower = False
        Me.txtNounyuNM3.AllowNumber = False
        Me.txtNounyuNM3.AllowUpper = False
        Me.txtNounyuNM3.AutoSize = False
        Me.txtNounyuNM3.HankakuOnly = False
        Me.txtNounyuNM3.HighlightText = True
        Me.txtNounyuNM3.Location = New System.Drawing.Point(315, 222)
        Me.txtNounyuNM3.MaxLength = 50
        Me.txtNounyuNM3.Name = "txtNounyuNM3"
        Me.txtNounyuNM3.ReadOnly = True
        Me.txtNounyuNM3.Size = New System.Drawing.Size(161, 20)
        Me.txtNounyuNM3.TabIndex = 65
        Me.txtNounyuNM3.TabStop = False
        Me.txtNounyuNM3.Text = ""
        Me.txtNounyuNM3.ZenkakuOnly = False
        '
        'txtKSeikyoNM3
        '
        Me.txtKSeikyoNM3.AllowLower = False
        Me.txtKSeikyoNM3.AllowNumber = False
        Me.txtKSeikyoNM3.AllowUpper = False
        Me.txtKSeikyoNM3.AutoSize = False
        Me.txtKSeikyoNM3.HankakuOnly = False
        Me.txtKSeikyoNM3.HighlightText = True
        Me.txtKSeikyoNM3.Location = New System.Drawing.Point(315, 202)
        Me.txtKSeikyoNM3.MaxLength = 50
        Me.txtKSeikyoNM3.Name = "txtKSeikyoNM3"
        Me.txtKSeikyoNM3.ReadOnly = True
        Me.txtKSeikyoNM3.Size = New System.Drawing.Size(161, 20)
        Me.txtKSeikyoNM3.TabIndex = 64
        Me.txtKSeikyoNM3.TabStop = False
        Me.txtKSeikyoNM3.Text = ""
        Me.txtKSeikyoNM3.ZenkakuOnly = False
        '
        'txtShoNM3
        '
        Me.txtShoNM3.AllowLower = False
        Me.txtShoNM3.AllowNumber = False
        Me.txtShoNM3.AllowUpper = False
        Me.txtShoNM3.AutoSize = False
        Me.txtShoNM3.HankakuOnly = False
        Me.txtShoNM3.HighlightText = True
        Me.txtShoNM3.Location = New System.Drawing.Point(95, 242)
        Me.txtShoNM3.MaxLength = 50
        Me.txtShoNM3.Name = "txtShoNM3"
        Me.txtShoNM3.ReadOnly = True
        Me.txtShoNM3.Size = New System.Drawing.Size(220, 20)
        Me.txtShoNM3.TabIndex = 63
        Me.txtShoNM3.TabStop = False
        Me.txtShoNM3.Text = ""
        Me.txtShoNM3.ZenkakuOnly = False
        '
        'txtFreeA3
        '
        Me.txtFreeA3.AllowLower = False
        Me.txtFreeA3.AllowNumber = False
        Me.txtFreeA3.AllowUpper = False
        Me.txtFreeA3.AutoSize = False
        Me.txtFreeA3.HankakuOnly = False
        Me.txtFreeA3.HighlightText = True
        Me.txtFreeA3.Location = New System.Drawing.Point(211, 222)
        Me.txtFreeA3.MaxLength = 50
        Me.txtFreeA3.Name = "txtFreeA3"
        Me.txtFreeA3.ReadOnly = True
        Me.txtFreeA3.Size = New System.Drawing.Size(104, 20)
        Me.txtFreeA3.TabIndex = 62
        Me.txtFreeA3.TabStop = False
        Me.txtFreeA3.Text = ""
        Me.txtFreeA3.ZenkakuOnly = False
        '
        'txtNaibuCD3
        '
        Me.txtNaibuCD3.AllowLower = False
        Me.txtNaibuCD3.AllowNumber = False
        Me.txtNaibuCD3.AllowUpper = False
        Me.txtNaibuCD3.AutoSize = False
        Me.txtNaibuCD3.HankakuOnly = False
        Me.txtNaibuCD3.HighlightText = True
        Me.txtNaibuCD3.Location = New System.Drawing.Point(211, 202)
        Me.txtNaibuCD3.MaxLength = 50
        Me.txtNaibuCD3.Name = "txtNaibuCD3"
        Me.txtNaibuCD3.ReadOnly = True
        Me.txtNaibuCD3.Size = New System.Drawing.Size(104, 20)
        Me.txtNaibuCD3.TabIndex = 61
        Me.txtNaibuCD3.TabStop = False
        Me.txtNaibuCD3.Text = ""
        Me.txtNaibuCD3.ZenkakuOnly = False
        '
        'txtFreeC3
        '
        Me.txtFreeC3.AllowLower = False
        Me.txtFreeC3.AllowNumber = False
        Me.txtFreeC3.AllowUpper = False
        Me.txtFreeC3.AutoSize = False
        Me.txtFreeC3.HankakuOnly = False
        Me.txtFreeC3.HighlightText = True
        Me.txtFreeC3.Location = New System.Drawing.Point(7, 242)
        Me.txtFreeC3.MaxLength = 50
        Me.txtFreeC3.Name = "txtFreeC3"
        Me.txtFreeC3.ReadOnly = True
        Me.txtFreeC3.Size = New System.Drawing.Size(88, 20)
        Me.txtFreeC3.TabIndex = 58
        Me.txtFreeC3.TabStop = False
        Me.txtFreeC3.Text = ""
        Me.txtFreeC3.ZenkakuOnly = False
        '
        'txtShoCD3
        '
        Me.txtShoCD3.AllowLower = False
        Me.txtShoCD3.AllowNumber = False
        Me.txtShoCD3.AllowUpper = False
        Me.txtShoCD3.AutoSize = False
        Me.txtShoCD3.HankakuOnly = False
        Me.txtShoCD3.HighlightText = True
        Me.txtShoCD3.Location = New System.Drawing.Point(95, 222)
        Me.txtShoCD3.MaxLength = 50
        Me.txtShoCD3.Name = "txtShoCD3"
        Me.txtShoCD3.ReadOnly = True
        Me.txtShoCD3.Size = New System.Drawing.Size(116, 20)
        Me.txtShoCD3.TabIndex = 60
        Me.txtShoCD3.TabStop = False
        Me.txtShoCD3.Text = ""
        Me.txtShoCD3.ZenkakuOnly = False
        '
        'cboReason3
        '
        Me.cboReason3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReason3.ItemHeight = 12
        Me.cboReason3.Location = New System.Drawing.Point(844, 242)
        Me.cboReason3.Name = "cboReason3"
        Me.cboReason3.Size = New System.Drawing.Size(91, 20)
        Me.cboReason3.TabIndex = 80
        '
        'txtTani3
        '
        Me.txtTani3.AllowLower = False
        Me.txtTani3.AllowNumber = False
        Me.txtTani3.AllowUpper = False
        Me.txtTani3.AutoSize = False
        Me.txtTani3.HankakuOnly = False
        Me.txtTani3.HighlightText = True
        Me.txtTani3.Location = New System.Drawing.Point(677, 222)
        Me.txtTani3.MaxLength = 50
        Me.txtTani3.Name = "txtTani3"
        Me.txtTani3.ReadOnly = True
        Me.txtTani3.Size = New System.Drawing.Size(68, 20)
        Me.txtTani3.TabIndex = 73
        Me.txtTani3.TabStop = False
        Me.txtTani3.Text = ""
        Me.txtTani3.ZenkakuOnly = False
        '
        'ctlSyukkazumi3
        '
        Me.ctlSyukkazumi3.BackColor = System.Drawing.Color.Crimson
        Me.ctlSyukkazumi3.Location = New System.Drawing.Point(3, 201)
        Me.ctlSyukkazumi3.Name = "ctlSyukkazumi3"
        Me.ctlSyukkazumi3.Size = New System.Drawing.Size(937, 65)
        Me.ctlSyukkazumi3.TabIndex = 451
        Me.ctlSyukkazumi3.TabStop = False
        Me.ctlSyukkazumi3.Visible = False
        '
        'numSuryoAF2
        '
        Me.numSuryoAF2.AutoSize = False
        Me.numSuryoAF2.DecimalPlace = 2
        Me.numSuryoAF2.FormatText = "#,###.##"
        Me.numSuryoAF2.HighlightText = True
        Me.numSuryoAF2.Location = New System.Drawing.Point(844, 160)
        Me.numSuryoAF2.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoAF2.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoAF2.Name = "numSuryoAF2"
        Me.numSuryoAF2.Size = New System.Drawing.Size(91, 20)
        Me.numSuryoAF2.TabIndex = 54
        Me.numSuryoAF2.Text = ""
        Me.numSuryoAF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu2
        '
        Me.numTanisu2.AutoSize = False
        Me.numTanisu2.DecimalPlace = 0
        Me.numTanisu2.FormatText = "#,###"
        Me.numTanisu2.HighlightText = True
        Me.numTanisu2.Location = New System.Drawing.Point(844, 140)
        Me.numTanisu2.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu2.MinValue = New Decimal(New Integer() {99999, 0, 0, -2147483648})
        Me.numTanisu2.Name = "numTanisu2"
        Me.numTanisu2.ReadOnly = True
        Me.numTanisu2.Size = New System.Drawing.Size(91, 20)
        Me.numTanisu2.TabIndex = 53
        Me.numTanisu2.TabStop = False
        Me.numTanisu2.Text = ""
        Me.numTanisu2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkinAF2
        '
        Me.numGenkinAF2.AutoSize = False
        Me.numGenkinAF2.DecimalPlace = 2
        Me.numGenkinAF2.FormatText = "#,###.##"
        Me.numGenkinAF2.HighlightText = True
        Me.numGenkinAF2.Location = New System.Drawing.Point(745, 180)
        Me.numGenkinAF2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinAF2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinAF2.Name = "numGenkinAF2"
        Me.numGenkinAF2.ReadOnly = True
        Me.numGenkinAF2.Size = New System.Drawing.Size(99, 20)
        Me.numGenkinAF2.TabIndex = 52
        Me.numGenkinAF2.TabStop = False
        Me.numGenkinAF2.Text = ""
        Me.numGenkinAF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinAF2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkinBF2
        '
        Me.numGenkinBF2.AutoSize = False
        Me.numGenkinBF2.DecimalPlace = 2
        Me.numGenkinBF2.FormatText = "#,###.##"
        Me.numGenkinBF2.HighlightText = True
        Me.numGenkinBF2.Location = New System.Drawing.Point(745, 160)
        Me.numGenkinBF2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinBF2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinBF2.Name = "numGenkinBF2"
        Me.numGenkinBF2.ReadOnly = True
        Me.numGenkinBF2.Size = New System.Drawing.Size(99, 20)
        Me.numGenkinBF2.TabIndex = 51
        Me.numGenkinBF2.TabStop = False
        Me.numGenkinBF2.Text = ""
        Me.numGenkinBF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinBF2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan2
        '
        Me.numGentan2.AutoSize = False
        Me.numGentan2.DecimalPlace = 2
        Me.numGentan2.FormatText = "#,###.##"
        Me.numGentan2.HighlightText = True
        Me.numGentan2.Location = New System.Drawing.Point(745, 140)
        Me.numGentan2.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numGentan2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan2.Name = "numGentan2"
        Me.numGentan2.ReadOnly = True
        Me.numGentan2.Size = New System.Drawing.Size(99, 20)
        Me.numGentan2.TabIndex = 50
        Me.numGentan2.TabStop = False
        Me.numGentan2.Text = ""
        Me.numGentan2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtNou2
        '
        Me.txtNou2.AllowLower = False
        Me.txtNou2.AllowNumber = False
        Me.txtNou2.AllowUpper = False
        Me.txtNou2.AutoSize = False
        Me.txtNou2.HankakuOnly = False
        Me.txtNou2.HighlightText = True
        Me.txtNou2.Location = New System.Drawing.Point(677, 180)
        Me.txtNou2.MaxLength = 50
        Me.txtNou2.Name = "txtNou2"
        Me.txtNou2.ReadOnly = True
        Me.txtNou2.Size = New System.Drawing.Size(68, 20)
        Me.txtNou2.TabIndex = 49
        Me.txtNou2.TabStop = False
        Me.txtNou2.Text = ""
        Me.txtNou2.ZenkakuOnly = False
        '
        'numIrisu2
        '
        Me.numIrisu2.AutoSize = False
        Me.numIrisu2.DecimalPlace = 2
        Me.numIrisu2.FormatText = "#,###.##"
        Me.numIrisu2.HighlightText = True
        Me.numIrisu2.Location = New System.Drawing.Point(677, 140)
        Me.numIrisu2.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numIrisu2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu2.Name = "numIrisu2"
        Me.numIrisu2.ReadOnly = True
        Me.numIrisu2.Size = New System.Drawing.Size(68, 20)
        Me.numIrisu2.TabIndex = 47
        Me.numIrisu2.TabStop = False
        Me.numIrisu2.Text = ""
        Me.numIrisu2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoBF2
        '
        Me.numSuryoBF2.AutoSize = False
        Me.numSuryoBF2.DecimalPlace = 2
        Me.numSuryoBF2.FormatText = "#,###.##"
        Me.numSuryoBF2.HighlightText = True
        Me.numSuryoBF2.Location = New System.Drawing.Point(576, 180)
        Me.numSuryoBF2.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoBF2.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoBF2.Name = "numSuryoBF2"
        Me.numSuryoBF2.ReadOnly = True
        Me.numSuryoBF2.Size = New System.Drawing.Size(101, 20)
        Me.numSuryoBF2.TabIndex = 46
        Me.numSuryoBF2.TabStop = False
        Me.numSuryoBF2.Text = ""
        Me.numSuryoBF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtKaiinjigyo2
        '
        Me.txtKaiinjigyo2.AllowLower = False
        Me.txtKaiinjigyo2.AllowNumber = False
        Me.txtKaiinjigyo2.AllowUpper = False
        Me.txtKaiinjigyo2.AutoSize = False
        Me.txtKaiinjigyo2.HankakuOnly = False
        Me.txtKaiinjigyo2.HighlightText = True
        Me.txtKaiinjigyo2.Location = New System.Drawing.Point(576, 160)
        Me.txtKaiinjigyo2.MaxLength = 50
    End Sub

End Class
