Partial Public Class ClsITA023
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        '
        'numIrisu14
        '
        Me.numIrisu14.HighlightText = True
        Me.numIrisu14.Location = New System.Drawing.Point(158, 280)
        Me.numIrisu14.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numIrisu14.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numIrisu14.Name = "numIrisu14"
        Me.numIrisu14.ReadOnly = True
        Me.numIrisu14.Size = New System.Drawing.Size(20, 19)
        Me.numIrisu14.TabIndex = 222
        Me.numIrisu14.TabStop = False
        Me.numIrisu14.Text = ""
        Me.numIrisu14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu14.Visible = False
        '
        'numSuryoBF14
        '
        Me.numSuryoBF14.DecimalPlace = 3
        Me.numSuryoBF14.FormatText = "#,###.###"
        Me.numSuryoBF14.HighlightText = True
        Me.numSuryoBF14.Location = New System.Drawing.Point(158, 280)
        Me.numSuryoBF14.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF14.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF14.Name = "numSuryoBF14"
        Me.numSuryoBF14.ReadOnly = True
        Me.numSuryoBF14.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoBF14.TabIndex = 221
        Me.numSuryoBF14.TabStop = False
        Me.numSuryoBF14.Text = ""
        Me.numSuryoBF14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF14
        '
        Me.numSuryoAF14.AutoSize = False
        Me.numSuryoAF14.DecimalPlace = 3
        Me.numSuryoAF14.FormatText = "#,###.###"
        Me.numSuryoAF14.HighlightText = True
        Me.numSuryoAF14.ImeMode = System.Windows.Forms.ImeMode.[Off]
        Me.numSuryoAF14.Location = New System.Drawing.Point(158, 299)
        Me.numSuryoAF14.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF14.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF14.Name = "numSuryoAF14"
        Me.numSuryoAF14.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoAF14.TabIndex = 225
        Me.numSuryoAF14.Text = ""
        Me.numSuryoAF14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtShoNM4
        '
        Me.txtShoNM4.AllowLower = False
        Me.txtShoNM4.AllowNumber = False
        Me.txtShoNM4.AllowUpper = False
        Me.txtShoNM4.AutoSize = False
        Me.txtShoNM4.HankakuOnly = False
        Me.txtShoNM4.HighlightText = True
        Me.txtShoNM4.Location = New System.Drawing.Point(11, 280)
        Me.txtShoNM4.MaxLength = 50
        Me.txtShoNM4.Name = "txtShoNM4"
        Me.txtShoNM4.ReadOnly = True
        Me.txtShoNM4.Size = New System.Drawing.Size(145, 19)
        Me.txtShoNM4.TabIndex = 217
        Me.txtShoNM4.TabStop = False
        Me.txtShoNM4.Text = ""
        Me.txtShoNM4.ZenkakuOnly = False
        '
        'txtKKK4
        '
        Me.txtKKK4.AllowLower = False
        Me.txtKKK4.AllowNumber = False
        Me.txtKKK4.AllowUpper = False
        Me.txtKKK4.HankakuOnly = False
        Me.txtKKK4.HighlightText = True
        Me.txtKKK4.Location = New System.Drawing.Point(11, 261)
        Me.txtKKK4.MaxLength = 50
        Me.txtKKK4.Name = "txtKKK4"
        Me.txtKKK4.ReadOnly = True
        Me.txtKKK4.Size = New System.Drawing.Size(145, 19)
        Me.txtKKK4.TabIndex = 216
        Me.txtKKK4.TabStop = False
        Me.txtKKK4.Text = ""
        Me.txtKKK4.ZenkakuOnly = False
        '
        'txtMiseCD14
        '
        Me.txtMiseCD14.AllowLower = False
        Me.txtMiseCD14.AllowNumber = False
        Me.txtMiseCD14.AllowUpper = False
        Me.txtMiseCD14.HankakuOnly = False
        Me.txtMiseCD14.HighlightText = True
        Me.txtMiseCD14.Location = New System.Drawing.Point(158, 261)
        Me.txtMiseCD14.MaxLength = 50
        Me.txtMiseCD14.Name = "txtMiseCD14"
        Me.txtMiseCD14.ReadOnly = True
        Me.txtMiseCD14.Size = New System.Drawing.Size(35, 19)
        Me.txtMiseCD14.TabIndex = 219
        Me.txtMiseCD14.TabStop = False
        Me.txtMiseCD14.Text = ""
        Me.txtMiseCD14.ZenkakuOnly = False
        '
        'txtMiseNM14
        '
        Me.txtMiseNM14.AllowLower = False
        Me.txtMiseNM14.AllowNumber = False
        Me.txtMiseNM14.AllowUpper = False
        Me.txtMiseNM14.HankakuOnly = False
        Me.txtMiseNM14.HighlightText = True
        Me.txtMiseNM14.Location = New System.Drawing.Point(193, 261)
        Me.txtMiseNM14.MaxLength = 50
        Me.txtMiseNM14.Name = "txtMiseNM14"
        Me.txtMiseNM14.ReadOnly = True
        Me.txtMiseNM14.Size = New System.Drawing.Size(60, 19)
        Me.txtMiseNM14.TabIndex = 220
        Me.txtMiseNM14.TabStop = False
        Me.txtMiseNM14.Text = ""
        Me.txtMiseNM14.ZenkakuOnly = False
        '
        'numBaikin62
        '
        Me.numBaikin62.AutoSize = False
        Me.numBaikin62.DecimalPlace = 3
        Me.numBaikin62.FormatText = "#,###.###"
        Me.numBaikin62.HighlightText = True
        Me.numBaikin62.Location = New System.Drawing.Point(663, 181)
        Me.numBaikin62.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin62.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin62.Name = "numBaikin62"
        Me.numBaikin62.ReadOnly = True
        Me.numBaikin62.Size = New System.Drawing.Size(20, 19)
        Me.numBaikin62.TabIndex = 151
        Me.numBaikin62.TabStop = False
        Me.numBaikin62.Text = ""
        Me.numBaikin62.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin62.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin62.Visible = False
        '
        'numGenkin62
        '
        Me.numGenkin62.DecimalPlace = 3
        Me.numGenkin62.FormatText = "#,###.###"
        Me.numGenkin62.HighlightText = True
        Me.numGenkin62.Location = New System.Drawing.Point(663, 162)
        Me.numGenkin62.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin62.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin62.Name = "numGenkin62"
        Me.numGenkin62.ReadOnly = True
        Me.numGenkin62.Size = New System.Drawing.Size(20, 19)
        Me.numGenkin62.TabIndex = 147
        Me.numGenkin62.TabStop = False
        Me.numGenkin62.Text = ""
        Me.numGenkin62.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin62.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGenkin62.Visible = False
        '
        'numTanisu62
        '
        Me.numTanisu62.AutoSize = False
        Me.numTanisu62.DecimalPlace = 3
        Me.numTanisu62.FormatText = "#,###.###"
        Me.numTanisu62.HighlightText = True
        Me.numTanisu62.Location = New System.Drawing.Point(643, 181)
        Me.numTanisu62.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisu62.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisu62.Name = "numTanisu62"
        Me.numTanisu62.ReadOnly = True
        Me.numTanisu62.Size = New System.Drawing.Size(20, 19)
        Me.numTanisu62.TabIndex = 150
        Me.numTanisu62.TabStop = False
        Me.numTanisu62.Text = ""
        Me.numTanisu62.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu62.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu62.Visible = False
        '
        'numIrisu62
        '
        Me.numIrisu62.DecimalPlace = 3
        Me.numIrisu62.FormatText = "#,###.###"
        Me.numIrisu62.HighlightText = True
        Me.numIrisu62.Location = New System.Drawing.Point(643, 162)
        Me.numIrisu62.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numIrisu62.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numIrisu62.Name = "numIrisu62"
        Me.numIrisu62.ReadOnly = True
        Me.numIrisu62.Size = New System.Drawing.Size(20, 19)
        Me.numIrisu62.TabIndex = 146
        Me.numIrisu62.TabStop = False
        Me.numIrisu62.Text = ""
        Me.numIrisu62.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu62.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu62.Visible = False
        '
        'numSuryoBF62
        '
        Me.numSuryoBF62.DecimalPlace = 3
        Me.numSuryoBF62.FormatText = "#,###.###"
        Me.numSuryoBF62.HighlightText = True
        Me.numSuryoBF62.Location = New System.Drawing.Point(643, 162)
        Me.numSuryoBF62.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF62.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF62.Name = "numSuryoBF62"
        Me.numSuryoBF62.ReadOnly = True
        Me.numSuryoBF62.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoBF62.TabIndex = 145
        Me.numSuryoBF62.TabStop = False
        Me.numSuryoBF62.Text = ""
        Me.numSuryoBF62.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF62.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF62
        '
        Me.numSuryoAF62.AutoSize = False
        Me.numSuryoAF62.DecimalPlace = 3
        Me.numSuryoAF62.FormatText = "#,###.###"
        Me.numSuryoAF62.HighlightText = True
        Me.numSuryoAF62.ImeMode = System.Windows.Forms.ImeMode.[Off]
        Me.numSuryoAF62.Location = New System.Drawing.Point(643, 181)
        Me.numSuryoAF62.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF62.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF62.Name = "numSuryoAF62"
        Me.numSuryoAF62.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoAF62.TabIndex = 149
        Me.numSuryoAF62.Text = ""
        Me.numSuryoAF62.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF62.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtMiseCD62
        '
        Me.txtMiseCD62.AllowLower = False
        Me.txtMiseCD62.AllowNumber = False
        Me.txtMiseCD62.AllowUpper = False
        Me.txtMiseCD62.HankakuOnly = False
        Me.txtMiseCD62.HighlightText = True
        Me.txtMiseCD62.Location = New System.Drawing.Point(643, 143)
        Me.txtMiseCD62.MaxLength = 50
        Me.txtMiseCD62.Name = "txtMiseCD62"
        Me.txtMiseCD62.ReadOnly = True
        Me.txtMiseCD62.Size = New System.Drawing.Size(35, 19)
        Me.txtMiseCD62.TabIndex = 143
        Me.txtMiseCD62.TabStop = False
        Me.txtMiseCD62.Text = ""
        Me.txtMiseCD62.ZenkakuOnly = False
        '
        'txtMiseNM62
        '
        Me.txtMiseNM62.AllowLower = False
        Me.txtMiseNM62.AllowNumber = False
        Me.txtMiseNM62.AllowUpper = False
        Me.txtMiseNM62.HankakuOnly = False
        Me.txtMiseNM62.HighlightText = True
        Me.txtMiseNM62.Location = New System.Drawing.Point(678, 143)
        Me.txtMiseNM62.MaxLength = 50
        Me.txtMiseNM62.Name = "txtMiseNM62"
        Me.txtMiseNM62.ReadOnly = True
        Me.txtMiseNM62.Size = New System.Drawing.Size(60, 19)
        Me.txtMiseNM62.TabIndex = 144
        Me.txtMiseNM62.TabStop = False
        Me.txtMiseNM62.Text = ""
        Me.txtMiseNM62.ZenkakuOnly = False
        '
        'numBaikin52
        '
        Me.numBaikin52.AutoSize = False
        Me.numBaikin52.DecimalPlace = 3
        Me.numBaikin52.FormatText = "#,###.###"
        Me.numBaikin52.HighlightText = True
        Me.numBaikin52.Location = New System.Drawing.Point(566, 181)
        Me.numBaikin52.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin52.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin52.Name = "numBaikin52"
        Me.numBaikin52.ReadOnly = True
        Me.numBaikin52.Size = New System.Drawing.Size(20, 19)
        Me.numBaikin52.TabIndex = 141
        Me.numBaikin52.TabStop = False
        Me.numBaikin52.Text = ""
        Me.numBaikin52.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin52.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin52.Visible = False
        '
        'numGenkin52
        '
        Me.numGenkin52.DecimalPlace = 3
        Me.numGenkin52.FormatText = "#,###.###"
        Me.numGenkin52.HighlightText = True
        Me.numGenkin52.Location = New System.Drawing.Point(566, 162)
        Me.numGenkin52.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin52.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin52.Name = "numGenkin52"
        Me.numGenkin52.ReadOnly = True
        Me.numGenkin52.Size = New System.Drawing.Size(20, 19)
        Me.numGenkin52.TabIndex = 137
        Me.numGenkin52.TabStop = False
        Me.numGenkin52.Text = ""
        Me.numGenkin52.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin52.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGenkin52.Visible = False
        '
        'numTanisu52
        '
        Me.numTanisu52.AutoSize = False
        Me.numTanisu52.DecimalPlace = 3
        Me.numTanisu52.FormatText = "#,###.###"
        Me.numTanisu52.HighlightText = True
        Me.numTanisu52.Location = New System.Drawing.Point(546, 181)
        Me.numTanisu52.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisu52.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisu52.Name = "numTanisu52"
        Me.numTanisu52.ReadOnly = True
        Me.numTanisu52.Size = New System.Drawing.Size(20, 19)
        Me.numTanisu52.TabIndex = 140
        Me.numTanisu52.TabStop = False
        Me.numTanisu52.Text = ""
        Me.numTanisu52.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu52.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu52.Visible = False
        '
        'numIrisu52
        '
        Me.numIrisu52.DecimalPlace = 3
        Me.numIrisu52.FormatText = "#,###.###"
        Me.numIrisu52.HighlightText = True
        Me.numIrisu52.Location = New System.Drawing.Point(546, 162)
        Me.numIrisu52.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numIrisu52.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numIrisu52.Name = "numIrisu52"
        Me.numIrisu52.ReadOnly = True
        Me.numIrisu52.Size = New System.Drawing.Size(20, 19)
        Me.numIrisu52.TabIndex = 136
        Me.numIrisu52.TabStop = False
        Me.numIrisu52.Text = ""
        Me.numIrisu52.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu52.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu52.Visible = False
        '
        'numSuryoBF52
        '
        Me.numSuryoBF52.DecimalPlace = 3
        Me.numSuryoBF52.FormatText = "#,###.###"
        Me.numSuryoBF52.HighlightText = True
        Me.numSuryoBF52.Location = New System.Drawing.Point(546, 162)
        Me.numSuryoBF52.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF52.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF52.Name = "numSuryoBF52"
        Me.numSuryoBF52.ReadOnly = True
        Me.numSuryoBF52.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoBF52.TabIndex = 135
        Me.numSuryoBF52.TabStop = False
        Me.numSuryoBF52.Text = ""
        Me.numSuryoBF52.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF52.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF52
        '
        Me.numSuryoAF52.AutoSize = False
        Me.numSuryoAF52.DecimalPlace = 3
        Me.numSuryoAF52.FormatText = "#,###.###"
        Me.numSuryoAF52.HighlightText = True
        Me.numSuryoAF52.ImeMode = System.Windows.Forms.ImeMode.[Off]
        Me.numSuryoAF52.Location = New System.Drawing.Point(546, 181)
        Me.numSuryoAF52.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF52.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF52.Name = "numSuryoAF52"
        Me.numSuryoAF52.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoAF52.TabIndex = 139
        Me.numSuryoAF52.Text = ""
        Me.numSuryoAF52.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF52.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtMiseCD52
        '
        Me.txtMiseCD52.AllowLower = False
        Me.txtMiseCD52.AllowNumber = False
        Me.txtMiseCD52.AllowUpper = False
        Me.txtMiseCD52.HankakuOnly = False
        Me.txtMiseCD52.HighlightText = True
        Me.txtMiseCD52.Location = New System.Drawing.Point(546, 143)
        Me.txtMiseCD52.MaxLength = 50
        Me.txtMiseCD52.Name = "txtMiseCD52"
        Me.txtMiseCD52.ReadOnly = True
        Me.txtMiseCD52.Size = New System.Drawing.Size(35, 19)
        Me.txtMiseCD52.TabIndex = 133
        Me.txtMiseCD52.TabStop = False
        Me.txtMiseCD52.Text = ""
        Me.txtMiseCD52.ZenkakuOnly = False
        '
        'txtMiseNM52
        '
        Me.txtMiseNM52.AllowLower = False
        Me.txtMiseNM52.AllowNumber = False
        Me.txtMiseNM52.AllowUpper = False
        Me.txtMiseNM52.HankakuOnly = False
        Me.txtMiseNM52.HighlightText = True
        Me.txtMiseNM52.Location = New System.Drawing.Point(581, 143)
        Me.txtMiseNM52.MaxLength = 50
        Me.txtMiseNM52.Name = "txtMiseNM52"
        Me.txtMiseNM52.ReadOnly = True
        Me.txtMiseNM52.Size = New System.Drawing.Size(60, 19)
        Me.txtMiseNM52.TabIndex = 134
        Me.txtMiseNM52.TabStop = False
        Me.txtMiseNM52.Text = ""
        Me.txtMiseNM52.ZenkakuOnly = False
        '
        'numBaikin42
        '
        Me.numBaikin42.AutoSize = False
        Me.numBaikin42.DecimalPlace = 3
        Me.numBaikin42.FormatText = "#,###.###"
        Me.numBaikin42.HighlightText = True
        Me.numBaikin42.Location = New System.Drawing.Point(469, 181)
        Me.numBaikin42.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin42.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin42.Name = "numBaikin42"
        Me.numBaikin42.ReadOnly = True
        Me.numBaikin42.Size = New System.Drawing.Size(20, 19)
        Me.numBaikin42.TabIndex = 131
        Me.numBaikin42.TabStop = False
        Me.numBaikin42.Text = ""
        Me.numBaikin42.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin42.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin42.Visible = False
        '
        'numGenkin42
        '
        Me.numGenkin42.DecimalPlace = 3
        Me.numGenkin42.FormatText = "#,###.###"
        Me.numGenkin42.HighlightText = True
        Me.numGenkin42.Location = New System.Drawing.Point(469, 162)
        Me.numGenkin42.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin42.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin42.Name = "numGenkin42"
        Me.numGenkin42.ReadOnly = True
        Me.numGenkin42.Size = New System.Drawing.Size(20, 19)
        Me.numGenkin42.TabIndex = 127
        Me.numGenkin42.TabStop = False
        Me.numGenkin42.Text = ""
        Me.numGenkin42.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin42.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGenkin42.Visible = False
        '
        'numTanisu42
        '
        Me.numTanisu42.AutoSize = False
        Me.numTanisu42.DecimalPlace = 3
        Me.numTanisu42.FormatText = "#,###.###"
        Me.numTanisu42.HighlightText = True
        Me.numTanisu42.Location = New System.Drawing.Point(449, 181)
        Me.numTanisu42.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisu42.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisu42.Name = "numTanisu42"
        Me.numTanisu42.ReadOnly = True
        Me.numTanisu42.Size = New System.Drawing.Size(20, 19)
        Me.numTanisu42.TabIndex = 130
        Me.numTanisu42.TabStop = False
        Me.numTanisu42.Text = ""
        Me.numTanisu42.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu42.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu42.Visible = False
        '
        'numIrisu42
        '
        Me.numIrisu42.DecimalPlace = 3
        Me.numIrisu42.FormatText = "#,###.###"
        Me.numIrisu42.HighlightText = True
        Me.numIrisu42.Location = New System.Drawing.Point(449, 162)
        Me.numIrisu42.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numIrisu42.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numIrisu42.Name = "numIrisu42"
        Me.numIrisu42.ReadOnly = True
        Me.numIrisu42.Size = New System.Drawing.Size(20, 19)
        Me.numIrisu42.TabIndex = 126
        Me.numIrisu42.TabStop = False
        Me.numIrisu42.Text = ""
        Me.numIrisu42.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu42.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu42.Visible = False
        '
        'numSuryoBF42
        '
        Me.numSuryoBF42.DecimalPlace = 3
        Me.numSuryoBF42.FormatText = "#,###.###"
        Me.numSuryoBF42.HighlightText = True
        Me.numSuryoBF42.Location = New System.Drawing.Point(449, 162)
        Me.numSuryoBF42.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF42.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF42.Name = "numSuryoBF42"
        Me.numSuryoBF42.ReadOnly = True
        Me.numSuryoBF42.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoBF42.TabIndex = 125
        Me.numSuryoBF42.TabStop = False
        Me.numSuryoBF42.Text = ""
        Me.numSuryoBF42.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF42.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF42
        '
        Me.numSuryoAF42.AutoSize = False
        Me.numSuryoAF42.DecimalPlace = 3
        Me.numSuryoAF42.FormatText = "#,###.###"
        Me.numSuryoAF42.HighlightText = True
        Me.numSuryoAF42.ImeMode = System.Windows.Forms.ImeMode.[Off]
        Me.numSuryoAF42.Location = New System.Drawing.Point(449, 181)
        Me.numSuryoAF42.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF42.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF42.Name = "numSuryoAF42"
        Me.numSuryoAF42.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoAF42.TabIndex = 129
        Me.numSuryoAF42.Text = ""
        Me.numSuryoAF42.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF42.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtMiseCD42
        '
        Me.txtMiseCD42.AllowLower = False
        Me.txtMiseCD42.AllowNumber = False
        Me.txtMiseCD42.AllowUpper = False
        Me.txtMiseCD42.HankakuOnly = False
        Me.txtMiseCD42.HighlightText = True
        Me.txtMiseCD42.Location = New System.Drawing.Point(449, 143)
        Me.txtMiseCD42.MaxLength = 50
        Me.txtMiseCD42.Name = "txtMiseCD42"
        Me.txtMiseCD42.ReadOnly = True
        Me.txtMiseCD42.Size = New System.Drawing.Size(35, 19)
        Me.txtMiseCD42.TabIndex = 123
        Me.txtMiseCD42.TabStop = False
        Me.txtMiseCD42.Text = ""
        Me.txtMiseCD42.ZenkakuOnly = False
        '
        'txtMiseNM42
        '
        Me.txtMiseNM42.AllowLower = False
        Me.txtMiseNM42.AllowNumber = False
        Me.txtMiseNM42.AllowUpper = False
        Me.txtMiseNM42.HankakuOnly = False
        Me.txtMiseNM42.HighlightText = True
        Me.txtMiseNM42.Location = New System.Drawing.Point(484, 143)
        Me.txtMiseNM42.MaxLength = 50
        Me.txtMiseNM42.Name = "txtMiseNM42"
        Me.txtMiseNM42.ReadOnly = True
        Me.txtMiseNM42.Size = New System.Drawing.Size(60, 19)
        Me.txtMiseNM42.TabIndex = 124
        Me.txtMiseNM42.TabStop = False
        Me.txtMiseNM42.Text = ""
        Me.txtMiseNM42.ZenkakuOnly = False
        '
        'numBaikin32
        '
        Me.numBaikin32.AutoSize = False
        Me.numBaikin32.DecimalPlace = 3
        Me.numBaikin32.FormatText = "#,###.###"
        Me.numBaikin32.HighlightText = True
        Me.numBaikin32.Location = New System.Drawing.Point(372, 181)
        Me.numBaikin32.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin32.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin32.Name = "numBaikin32"
        Me.numBaikin32.ReadOnly = True
        Me.numBaikin32.Size = New System.Drawing.Size(20, 19)
        Me.numBaikin32.TabIndex = 121
        Me.numBaikin32.TabStop = False
        Me.numBaikin32.Text = ""
        Me.numBaikin32.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin32.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin32.Visible = False
        '
        'numGenkin32
        '
        Me.numGenkin32.DecimalPlace = 3
        Me.numGenkin32.FormatText = "#,###.###"
        Me.numGenkin32.HighlightText = True
        Me.numGenkin32.Location = New System.Drawing.Point(372, 162)
        Me.numGenkin32.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin32.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin32.Name = "numGenkin32"
        Me.numGenkin32.ReadOnly = True
        Me.numGenkin32.Size = New System.Drawing.Size(20, 19)
        Me.numGenkin32.TabIndex = 117
        Me.numGenkin32.TabStop = False
        Me.numGenkin32.Text = ""
        Me.numGenkin32.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin32.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGenkin32.Visible = False
        '
        'numTanisu32
        '
        Me.numTanisu32.AutoSize = False
        Me.numTanisu32.DecimalPlace = 3
        Me.numTanisu32.FormatText = "#,###.###"
        Me.numTanisu32.HighlightText = True
        Me.numTanisu32.Location = New System.Drawing.Point(352, 181)
        Me.numTanisu32.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisu32.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisu32.Name = "numTanisu32"
        Me.numTanisu32.ReadOnly = True
        Me.numTanisu32.Size = New System.Drawing.Size(20, 19)
        Me.numTanisu32.TabIndex = 120
        Me.numTanisu32.TabStop = False
        Me.numTanisu32.Text = ""
        Me.numTanisu32.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu32.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu32.Visible = False
        '
        'numIrisu32
        '
        Me.numIrisu32.DecimalPlace = 3
        Me.numIrisu32.FormatText = "#,###.###"
        Me.numIrisu32.HighlightText = True
        Me.numIrisu32.Location = New System.Drawing.Point(352, 162)
        Me.numIrisu32.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numIrisu32.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numIrisu32.Name = "numIrisu32"
        Me.numIrisu32.ReadOnly = True
        Me.numIrisu32.Size = New System.Drawing.Size(20, 19)
        Me.numIrisu32.TabIndex = 116
        Me.numIrisu32.TabStop = False
        Me.numIrisu32.Text = ""
        Me.numIrisu32.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu32.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu32.Visible = False
        '
        'numSuryoBF32
        '
        Me.numSuryoBF32.DecimalPlace = 3
        Me.numSuryoBF32.FormatText = "#,###.###"
        Me.numSuryoBF32.HighlightText = True
        Me.numSuryoBF32.Location = New System.Drawing.Point(352, 162)
        Me.numSuryoBF32.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF32.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF32.Name = "numSuryoBF32"
        Me.numSuryoBF32.ReadOnly = True
        Me.numSuryoBF32.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoBF32.TabIndex = 115
        Me.numSuryoBF32.TabStop = False
        Me.numSuryoBF32.Text = ""
        Me.numSuryoBF32.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF32.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF32
        '
        Me.numSuryoAF32.AutoSize = False
        Me.numSuryoAF32.DecimalPlace = 3
        Me.numSuryoAF32.FormatText = "#,###.###"
        Me.numSuryoAF32.HighlightText = True
        Me.numSuryoAF32.ImeMode = System.Windows.Forms.ImeMode.[Off]
        Me.numSuryoAF32.Location = New System.Drawing.Point(352, 181)
        Me.numSuryoAF32.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF32.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF32.Name = "numSuryoAF32"
        Me.numSuryoAF32.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoAF32.TabIndex = 119
        Me.numSuryoAF32.Text = ""
        Me.numSuryoAF32.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF32.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtMiseCD32
        '
        Me.txtMiseCD32.AllowLower = False
        Me.txtMiseCD32.AllowNumber = False
        Me.txtMiseCD32.AllowUpper = False
        Me.txtMiseCD32.HankakuOnly = False
        Me.txtMiseCD32.HighlightText = True
        Me.txtMiseCD32.Location = New System.Drawing.Point(352, 143)
        Me.txtMiseCD32.MaxLength = 50
        Me.txtMiseCD32.Name = "txtMiseCD32"
        Me.txtMiseCD32.ReadOnly = True
        Me.txtMiseCD32.Size = New System.Drawing.Size(35, 19)
        Me.txtMiseCD32.TabIndex = 113
        Me.txtMiseCD32.TabStop = False
        Me.txtMiseCD32.Text = ""
        Me.txtMiseCD32.ZenkakuOnly = False
        '
        'txtMiseNM32
        '
        Me.txtMiseNM32.AllowLower = False
        Me.txtMiseNM32.AllowNumber = False
        Me.txtMiseNM32.AllowUpper = False
        Me.txtMiseNM32.HankakuOnly = False
        Me.txtMiseNM32.HighlightText = True
        Me.txtMiseNM32.Location = New System.Drawing.Point(387, 143)
        Me.txtMiseNM32.MaxLength = 50
        Me.txtMiseNM32.Name = "txtMiseNM32"
        Me.txtMiseNM32.ReadOnly = True
        Me.txtMiseNM32.Size = New System.Drawing.Size(60, 19)
        Me.txtMiseNM32.TabIndex = 114
        Me.txtMiseNM32.TabStop = False
        Me.txtMiseNM32.Text = ""
        Me.txtMiseNM32.ZenkakuOnly = False
        '
        'numBaikin22
        '
        Me.numBaikin22.AutoSize = False
        Me.numBaikin22.DecimalPlace = 3
        Me.numBaikin22.FormatText = "#,###.###"
        Me.numBaikin22.HighlightText = True
        Me.numBaikin22.Location = New System.Drawing.Point(275, 181)
        Me.numBaikin22.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin22.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin22.Name = "numBaikin22"
        Me.numBaikin22.ReadOnly = True
        Me.numBaikin22.Size = New System.Drawing.Size(20, 19)
        Me.numBaikin22.TabIndex = 111
        Me.numBaikin22.TabStop = False
        Me.numBaikin22.Text = ""
        Me.numBaikin22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin22.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin22.Visible = False
        '
        'numGenkin22
        '
        Me.numGenkin22.DecimalPlace = 3
        Me.numGenkin22.FormatText = "#,###.###"
        Me.numGenkin22.HighlightText = True
        Me.numGenkin22.Location = New System.Drawing.Point(275, 162)
        Me.numGenkin22.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin22.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin22.Name = "numGenkin22"
        Me.numGenkin22.ReadOnly = True
        Me.numGenkin22.Size = New System.Drawing.Size(20, 19)
        Me.numGenkin22.TabIndex = 107
        Me.numGenkin22.TabStop = False
        Me.numGenkin22.Text = ""
        Me.numGenkin22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin22.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGenkin22.Visible = False
        '
        'numTanisu22
        '
        Me.numTanisu22.AutoSize = False
        Me.numTanisu22.DecimalPlace = 3
        Me.numTanisu22.FormatText = "#,###.###"
        Me.numTanisu22.HighlightText = True
        Me.numTanisu22.Location = New System.Drawing.Point(255, 181)
        Me.numTanisu22.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisu22.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisu22.Name = "numTanisu22"
        Me.numTanisu22.ReadOnly = True
        Me.numTanisu22.Size = New System.Drawing.Size(20, 19)
        Me.numTanisu22.TabIndex = 110
        Me.numTanisu22.TabStop = False
        Me.numTanisu22.Text = ""
        Me.numTanisu22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu22.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu22.Visible = False
        '
        'numIrisu22
        '
        Me.numIrisu22.DecimalPlace = 3
        Me.numIrisu22.FormatText = "#,###.###"
        Me.numIrisu22.HighlightText = True
        Me.numIrisu22.Location = New System.Drawing.Point(255, 162)
        Me.numIrisu22.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numIrisu22.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numIrisu22.Name = "numIrisu22"
        Me.numIrisu22.ReadOnly = True
        Me.numIrisu22.Size = New System.Drawing.Size(20, 19)
        Me.numIrisu22.TabIndex = 106
        Me.numIrisu22.TabStop = False
        Me.numIrisu22.Text = ""
        Me.numIrisu22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu22.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu22.Visible = False
        '
        'numSuryoBF22
        '
        Me.numSuryoBF22.DecimalPlace = 3
        Me.numSuryoBF22.FormatText = "#,###.###"
        Me.numSuryoBF22.HighlightText = True
        Me.numSuryoBF22.Location = New System.Drawing.Point(255, 162)
        Me.numSuryoBF22.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF22.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF22.Name = "numSuryoBF22"
        Me.numSuryoBF22.ReadOnly = True
        Me.numSuryoBF22.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoBF22.TabIndex = 105
        Me.numSuryoBF22.TabStop = False
        Me.numSuryoBF22.Text = ""
        Me.numSuryoBF22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF22.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF22
        '
        Me.numSuryoAF22.AutoSize = False
        Me.numSuryoAF22.DecimalPlace = 3
        Me.numSuryoAF22.FormatText = "#,###.###"
        Me.numSuryoAF22.HighlightText = True
        Me.numSuryoAF22.ImeMode = System.Windows.Forms.ImeMode.[Off]
        Me.numSuryoAF22.Location = New System.Drawing.Point(255, 181)
        Me.numSuryoAF22.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF22.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF22.Name = "numSuryoAF22"
        Me.numSuryoAF22.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoAF22.TabIndex = 109
        Me.numSuryoAF22.Text = ""
        Me.numSuryoAF22.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF22.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtMiseCD22
        '
        Me.txtMiseCD22.AllowLower = False
        Me.txtMiseCD22.AllowNumber = False
        Me.txtMiseCD22.AllowUpper = False
        Me.txtMiseCD22.HankakuOnly = False
        Me.txtMiseCD22.HighlightText = True
        Me.txtMiseCD22.Location = New System.Drawing.Point(255, 143)
        Me.txtMiseCD22.MaxLength = 50
        Me.txtMiseCD22.Name = "txtMiseCD22"
        Me.txtMiseCD22.ReadOnly = True
        Me.txtMiseCD22.Size = New System.Drawing.Size(35, 19)
        Me.txtMiseCD22.TabIndex = 103
        Me.txtMiseCD22.TabStop = False
        Me.txtMiseCD22.Text = ""
        Me.txtMiseCD22.ZenkakuOnly = False
        '
        'txtMiseNM22
        '
        Me.txtMiseNM22.AllowLower = False
        Me.txtMiseNM22.AllowNumber = False
        Me.txtMiseNM22.AllowUpper = False
        Me.txtMiseNM22.HankakuOnly = False
        Me.txtMiseNM22.HighlightText = True
        Me.txtMiseNM22.Location = New System.Drawing.Point(290, 143)
        Me.txtMiseNM22.MaxLength = 50
        Me.txtMiseNM22.Name = "txtMiseNM22"
        Me.txtMiseNM22.ReadOnly = True
        Me.txtMiseNM22.Size = New System.Drawing.Size(60, 19)
        Me.txtMiseNM22.TabIndex = 104
        Me.txtMiseNM22.TabStop = False
        Me.txtMiseNM22.Text = ""
        Me.txtMiseNM22.ZenkakuOnly = False
        '
        'numSubTotal2
        '
        Me.numSubTotal2.DecimalPlace = 3
        Me.numSubTotal2.FormatText = "#,###.###"
        Me.numSubTotal2.HighlightText = True
        Me.numSubTotal2.Location = New System.Drawing.Point(11, 181)
        Me.numSubTotal2.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSubTotal2.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSubTotal2.Name = "numSubTotal2"
        Me.numSubTotal2.ReadOnly = True
        Me.numSubTotal2.Size = New System.Drawing.Size(145, 19)
        Me.numSubTotal2.TabIndex = 92
        Me.numSubTotal2.TabStop = False
        Me.numSubTotal2.Text = ""
        Me.numSubTotal2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSubTotal2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaikin12
        '
        Me.numBaikin12.AutoSize = False
        Me.numBaikin12.DecimalPlace = 3
        Me.numBaikin12.FormatText = "#,###.###"
        Me.numBaikin12.HighlightText = True
        Me.numBaikin12.Location = New System.Drawing.Point(178, 181)
        Me.numBaikin12.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin12.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin12.Name = "numBaikin12"
        Me.numBaikin12.ReadOnly = True
        Me.numBaikin12.Size = New System.Drawing.Size(20, 19)
        Me.numBaikin12.TabIndex = 101
        Me.numBaikin12.TabStop = False
        Me.numBaikin12.Text = ""
        Me.numBaikin12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin12.Visible = False
        '
        'numGenkin12
        '
        Me.numGenkin12.DecimalPlace = 3
        Me.numGenkin12.FormatText = "#,###.###"
        Me.numGenkin12.HighlightText = True
        Me.numGenkin12.Location = New System.Drawing.Point(178, 162)
        Me.numGenkin12.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin12.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin12.Name = "numGenkin12"
        Me.numGenkin12.ReadOnly = True
        Me.numGenkin12.Size = New System.Drawing.Size(20, 19)
        Me.numGenkin12.TabIndex = 97
        Me.numGenkin12.TabStop = False
        Me.numGenkin12.Text = ""
        Me.numGenkin12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGenkin12.Visible = False
        '
        'numTanisu12
        '
        Me.numTanisu12.AutoSize = False
        Me.numTanisu12.DecimalPlace = 3
        Me.numTanisu12.FormatText = "#,###.###"
        Me.numTanisu12.HighlightText = True
        Me.numTanisu12.Location = New System.Drawing.Point(158, 181)
        Me.numTanisu12.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisu12.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisu12.Name = "numTanisu12"
        Me.numTanisu12.ReadOnly = True
        Me.numTanisu12.Size = New System.Drawing.Size(20, 19)
        Me.numTanisu12.TabIndex = 100
        Me.numTanisu12.TabStop = False
        Me.numTanisu12.Text = ""
        Me.numTanisu12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu12.Visible = False
        '
        'numIrisu12
        '
        Me.numIrisu12.DecimalPlace = 3
        Me.numIrisu12.FormatText = "#,###.###"
        Me.numIrisu12.HighlightText = True
        Me.numIrisu12.Location = New System.Drawing.Point(158, 162)
        Me.numIrisu12.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numIrisu12.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numIrisu12.Name = "numIrisu12"
        Me.numIrisu12.ReadOnly = True
        Me.numIrisu12.Size = New System.Drawing.Size(20, 19)
        Me.numIrisu12.TabIndex = 96
        Me.numIrisu12.TabStop = False
        Me.numIrisu12.Text = ""
        Me.numIrisu12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu12.Visible = False
        '
        'numSuryoBF12
        '
        Me.numSuryoBF12.DecimalPlace = 3
        Me.numSuryoBF12.FormatText = "#,###.###"
        Me.numSuryoBF12.HighlightText = True
        Me.numSuryoBF12.Location = New System.Drawing.Point(158, 162)
        Me.numSuryoBF12.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF12.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF12.Name = "numSuryoBF12"
        Me.numSuryoBF12.ReadOnly = True
        Me.numSuryoBF12.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoBF12.TabIndex = 95
        Me.numSuryoBF12.TabStop = False
        Me.numSuryoBF12.Text = ""
        Me.numSuryoBF12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF12
        '
        Me.numSuryoAF12.AutoSize = False
        Me.numSuryoAF12.DecimalPlace = 3
        Me.numSuryoAF12.FormatText = "#,###.###"
        Me.numSuryoAF12.HighlightText = True
        Me.numSuryoAF12.ImeMode = System.Windows.Forms.ImeMode.[Off]
        Me.numSuryoAF12.Location = New System.Drawing.Point(158, 181)
        Me.numSuryoAF12.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF12.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF12.Name = "numSuryoAF12"
        Me.numSuryoAF12.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoAF12.TabIndex = 99
        Me.numSuryoAF12.Text = ""
        Me.numSuryoAF12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtShoNM2
        '
        Me.txtShoNM2.AllowLower = False
        Me.txtShoNM2.AllowNumber = False
        Me.txtShoNM2.AllowUpper = False
        Me.txtShoNM2.AutoSize = False
        Me.txtShoNM2.HankakuOnly = False
        Me.txtShoNM2.HighlightText = True
        Me.txtShoNM2.Location = New System.Drawing.Point(11, 162)
        Me.txtShoNM2.MaxLength = 50
        Me.txtShoNM2.Name = "txtShoNM2"
        Me.txtShoNM2.ReadOnly = True
        Me.txtShoNM2.Size = New System.Drawing.Size(145, 19)
        Me.txtShoNM2.TabIndex = 91
        Me.txtShoNM2.TabStop = False
        Me.txtShoNM2.Text = ""
        Me.txtShoNM2.ZenkakuOnly = False
        '
        'txtKKK2
        '
        Me.txtKKK2.AllowLower = False
        Me.txtKKK2.AllowNumber = False
        Me.txtKKK2.AllowUpper = False
        Me.txtKKK2.HankakuOnly = False
        Me.txtKKK2.HighlightText = True
        Me.txtKKK2.Location = New System.Drawing.Point(11, 143)
        Me.txtKKK2.MaxLength = 50
        Me.txtKKK2.Name = "txtKKK2"
        Me.txtKKK2.ReadOnly = True
        Me.txtKKK2.Size = New System.Drawing.Size(145, 19)
        Me.txtKKK2.TabIndex = 90
        Me.txtKKK2.TabStop = False
        Me.txtKKK2.Text = ""
        Me.txtKKK2.ZenkakuOnly = False
        '
        'txtMiseCD12
        '
        Me.txtMiseCD12.AllowLower = False
        Me.txtMiseCD12.AllowNumber = False
        Me.txtMiseCD12.AllowUpper = False
        Me.txtMiseCD12.HankakuOnly = False
        Me.txtMiseCD12.HighlightText = True
        Me.txtMiseCD12.Location = New System.Drawing.Point(158, 143)
        Me.txtMiseCD12.MaxLength = 50
        Me.txtMiseCD12.Name = "txtMiseCD12"
        Me.txtMiseCD12.ReadOnly = True
        Me.txtMiseCD12.Size = New System.Drawing.Size(35, 19)
        Me.txtMiseCD12.TabIndex = 93
        Me.txtMiseCD12.TabStop = False
        Me.txtMiseCD12.Text = ""
        Me.txtMiseCD12.ZenkakuOnly = False
        '
        'txtMiseNM12
        '
        Me.txtMiseNM12.AllowLower = False
        Me.txtMiseNM12.AllowNumber = False
        Me.txtMiseNM12.AllowUpper = False
        Me.txtMiseNM12.HankakuOnly = False
        Me.txtMiseNM12.HighlightText = True
        Me.txtMiseNM12.Location = New System.Drawing.Point(193, 143)
        Me.txtMiseNM12.MaxLength = 50
        Me.txtMiseNM12.Name = "txtMiseNM12"
        Me.txtMiseNM12.ReadOnly = True
        Me.txtMiseNM12.Size = New System.Drawing.Size(60, 19)
        Me.txtMiseNM12.TabIndex = 94
        Me.txtMiseNM12.TabStop = False
        Me.txtMiseNM12.Text = ""
        Me.txtMiseNM12.ZenkakuOnly = False
        '
        'numBaikin61
        '
        Me.numBaikin61.AutoSize = False
        Me.numBaikin61.DecimalPlace = 3
        Me.numBaikin61.FormatText = "#,###.###"
        Me.numBaikin61.HighlightText = True
        Me.numBaikin61.Location = New System.Drawing.Point(663, 122)
        Me.numBaikin61.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin61.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin61.Name = "numBaikin61"
        Me.numBaikin61.ReadOnly = True
        Me.numBaikin61.Size = New System.Drawing.Size(20, 19)
        Me.numBaikin61.TabIndex = 88
        Me.numBaikin61.TabStop = False
        Me.numBaikin61.Text = ""
        Me.numBaikin61.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin61.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin61.Visible = False
        '
        'numGenkin61
        '
        Me.numGenkin61.DecimalPlace = 3
        Me.numGenkin61.FormatText = "#,###.###"
        Me.numGenkin61.HighlightText = True
        Me.numGenkin61.Location = New System.Drawing.Point(663, 103)
        Me.numGenkin61.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin61.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin61.Name = "numGenkin61"
        Me.numGenkin61.ReadOnly = True

    End Sub

#End Region


End Class
