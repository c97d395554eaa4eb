Partial Public Class ClsITA023
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        '
        'numSuryoBF23
        '
        Me.numSuryoBF23.Location = New System.Drawing.Point(255, 221)
        Me.numSuryoBF23.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF23.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF23.Name = "numSuryoBF23"
        Me.numSuryoBF23.ReadOnly = True
        Me.numSuryoBF23.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoBF23.TabIndex = 168
        Me.numSuryoBF23.TabStop = False
        Me.numSuryoBF23.Text = ""
        Me.numSuryoBF23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF23.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF23
        '
        Me.numSuryoAF23.AutoSize = False
        Me.numSuryoAF23.DecimalPlace = 3
        Me.numSuryoAF23.FormatText = "#,###.###"
        Me.numSuryoAF23.HighlightText = True
        Me.numSuryoAF23.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoAF23.Location = New System.Drawing.Point(255, 240)
        Me.numSuryoAF23.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF23.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF23.Name = "numSuryoAF23"
        Me.numSuryoAF23.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoAF23.TabIndex = 172
        Me.numSuryoAF23.Text = ""
        Me.numSuryoAF23.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF23.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtMiseCD23
        '
        Me.txtMiseCD23.AllowLower = False
        Me.txtMiseCD23.AllowNumber = False
        Me.txtMiseCD23.AllowUpper = False
        Me.txtMiseCD23.HankakuOnly = False
        Me.txtMiseCD23.HighlightText = True
        Me.txtMiseCD23.Location = New System.Drawing.Point(255, 202)
        Me.txtMiseCD23.MaxLength = 50
        Me.txtMiseCD23.Name = "txtMiseCD23"
        Me.txtMiseCD23.ReadOnly = True
        Me.txtMiseCD23.Size = New System.Drawing.Size(35, 19)
        Me.txtMiseCD23.TabIndex = 166
        Me.txtMiseCD23.TabStop = False
        Me.txtMiseCD23.Text = ""
        Me.txtMiseCD23.ZenkakuOnly = False
        '
        'txtMiseNM23
        '
        Me.txtMiseNM23.AllowLower = False
        Me.txtMiseNM23.AllowNumber = False
        Me.txtMiseNM23.AllowUpper = False
        Me.txtMiseNM23.HankakuOnly = False
        Me.txtMiseNM23.HighlightText = True
        Me.txtMiseNM23.Location = New System.Drawing.Point(290, 202)
        Me.txtMiseNM23.MaxLength = 50
        Me.txtMiseNM23.Name = "txtMiseNM23"
        Me.txtMiseNM23.ReadOnly = True
        Me.txtMiseNM23.Size = New System.Drawing.Size(60, 19)
        Me.txtMiseNM23.TabIndex = 167
        Me.txtMiseNM23.TabStop = False
        Me.txtMiseNM23.Text = ""
        Me.txtMiseNM23.ZenkakuOnly = False
        '
        'numSubTotal3
        '
        Me.numSubTotal3.DecimalPlace = 3
        Me.numSubTotal3.FormatText = "#,###.###"
        Me.numSubTotal3.HighlightText = True
        Me.numSubTotal3.Location = New System.Drawing.Point(11, 240)
        Me.numSubTotal3.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSubTotal3.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSubTotal3.Name = "numSubTotal3"
        Me.numSubTotal3.ReadOnly = True
        Me.numSubTotal3.Size = New System.Drawing.Size(145, 19)
        Me.numSubTotal3.TabIndex = 155
        Me.numSubTotal3.TabStop = False
        Me.numSubTotal3.Text = ""
        Me.numSubTotal3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSubTotal3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaikin13
        '
        Me.numBaikin13.AutoSize = False
        Me.numBaikin13.DecimalPlace = 3
        Me.numBaikin13.FormatText = "#,###.###"
        Me.numBaikin13.HighlightText = True
        Me.numBaikin13.Location = New System.Drawing.Point(178, 240)
        Me.numBaikin13.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin13.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin13.Name = "numBaikin13"
        Me.numBaikin13.ReadOnly = True
        Me.numBaikin13.Size = New System.Drawing.Size(20, 19)
        Me.numBaikin13.TabIndex = 164
        Me.numBaikin13.TabStop = False
        Me.numBaikin13.Text = ""
        Me.numBaikin13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin13.Visible = False
        '
        'numGenkin13
        '
        Me.numGenkin13.DecimalPlace = 3
        Me.numGenkin13.FormatText = "#,###.###"
        Me.numGenkin13.HighlightText = True
        Me.numGenkin13.Location = New System.Drawing.Point(178, 221)
        Me.numGenkin13.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin13.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin13.Name = "numGenkin13"
        Me.numGenkin13.ReadOnly = True
        Me.numGenkin13.Size = New System.Drawing.Size(20, 19)
        Me.numGenkin13.TabIndex = 160
        Me.numGenkin13.TabStop = False
        Me.numGenkin13.Text = ""
        Me.numGenkin13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGenkin13.Visible = False
        '
        'numTanisu13
        '
        Me.numTanisu13.AutoSize = False
        Me.numTanisu13.DecimalPlace = 3
        Me.numTanisu13.FormatText = "#,###.###"
        Me.numTanisu13.HighlightText = True
        Me.numTanisu13.Location = New System.Drawing.Point(158, 240)
        Me.numTanisu13.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisu13.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisu13.Name = "numTanisu13"
        Me.numTanisu13.ReadOnly = True
        Me.numTanisu13.Size = New System.Drawing.Size(20, 19)
        Me.numTanisu13.TabIndex = 163
        Me.numTanisu13.TabStop = False
        Me.numTanisu13.Text = ""
        Me.numTanisu13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu13.Visible = False
        '
        'numIrisu13
        '
        Me.numIrisu13.DecimalPlace = 3
        Me.numIrisu13.FormatText = "#,###.###"
        Me.numIrisu13.HighlightText = True
        Me.numIrisu13.Location = New System.Drawing.Point(158, 221)
        Me.numIrisu13.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numIrisu13.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numIrisu13.Name = "numIrisu13"
        Me.numIrisu13.ReadOnly = True
        Me.numIrisu13.Size = New System.Drawing.Size(20, 19)
        Me.numIrisu13.TabIndex = 159
        Me.numIrisu13.TabStop = False
        Me.numIrisu13.Text = ""
        Me.numIrisu13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu13.Visible = False
        '
        'numSuryoBF13
        '
        Me.numSuryoBF13.DecimalPlace = 3
        Me.numSuryoBF13.FormatText = "#,###.###"
        Me.numSuryoBF13.HighlightText = True
        Me.numSuryoBF13.Location = New System.Drawing.Point(158, 221)
        Me.numSuryoBF13.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF13.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF13.Name = "numSuryoBF13"
        Me.numSuryoBF13.ReadOnly = True
        Me.numSuryoBF13.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoBF13.TabIndex = 158
        Me.numSuryoBF13.TabStop = False
        Me.numSuryoBF13.Text = ""
        Me.numSuryoBF13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF13
        '
        Me.numSuryoAF13.AutoSize = False
        Me.numSuryoAF13.DecimalPlace = 3
        Me.numSuryoAF13.FormatText = "#,###.###"
        Me.numSuryoAF13.HighlightText = True
        Me.numSuryoAF13.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoAF13.Location = New System.Drawing.Point(158, 240)
        Me.numSuryoAF13.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF13.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF13.Name = "numSuryoAF13"
        Me.numSuryoAF13.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoAF13.TabIndex = 162
        Me.numSuryoAF13.Text = ""
        Me.numSuryoAF13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtShoNM3
        '
        Me.txtShoNM3.AllowLower = False
        Me.txtShoNM3.AllowNumber = False
        Me.txtShoNM3.AllowUpper = False
        Me.txtShoNM3.AutoSize = False
        Me.txtShoNM3.HankakuOnly = False
        Me.txtShoNM3.HighlightText = True
        Me.txtShoNM3.Location = New System.Drawing.Point(11, 221)
        Me.txtShoNM3.MaxLength = 50
        Me.txtShoNM3.Name = "txtShoNM3"
        Me.txtShoNM3.ReadOnly = True
        Me.txtShoNM3.Size = New System.Drawing.Size(145, 19)
        Me.txtShoNM3.TabIndex = 154
        Me.txtShoNM3.TabStop = False
        Me.txtShoNM3.Text = ""
        Me.txtShoNM3.ZenkakuOnly = False
        '
        'txtKKK3
        '
        Me.txtKKK3.AllowLower = False
        Me.txtKKK3.AllowNumber = False
        Me.txtKKK3.AllowUpper = False
        Me.txtKKK3.HankakuOnly = False
        Me.txtKKK3.HighlightText = True
        Me.txtKKK3.Location = New System.Drawing.Point(11, 202)
        Me.txtKKK3.MaxLength = 50
        Me.txtKKK3.Name = "txtKKK3"
        Me.txtKKK3.ReadOnly = True
        Me.txtKKK3.Size = New System.Drawing.Size(145, 19)
        Me.txtKKK3.TabIndex = 153
        Me.txtKKK3.TabStop = False
        Me.txtKKK3.Text = ""
        Me.txtKKK3.ZenkakuOnly = False
        '
        'txtMiseCD13
        '
        Me.txtMiseCD13.AllowLower = False
        Me.txtMiseCD13.AllowNumber = False
        Me.txtMiseCD13.AllowUpper = False
        Me.txtMiseCD13.HankakuOnly = False
        Me.txtMiseCD13.HighlightText = True
        Me.txtMiseCD13.Location = New System.Drawing.Point(158, 202)
        Me.txtMiseCD13.MaxLength = 50
        Me.txtMiseCD13.Name = "txtMiseCD13"
        Me.txtMiseCD13.ReadOnly = True
        Me.txtMiseCD13.Size = New System.Drawing.Size(35, 19)
        Me.txtMiseCD13.TabIndex = 156
        Me.txtMiseCD13.TabStop = False
        Me.txtMiseCD13.Text = ""
        Me.txtMiseCD13.ZenkakuOnly = False
        '
        'txtMiseNM13
        '
        Me.txtMiseNM13.AllowLower = False
        Me.txtMiseNM13.AllowNumber = False
        Me.txtMiseNM13.AllowUpper = False
        Me.txtMiseNM13.HankakuOnly = False
        Me.txtMiseNM13.HighlightText = True
        Me.txtMiseNM13.Location = New System.Drawing.Point(193, 202)
        Me.txtMiseNM13.MaxLength = 50
        Me.txtMiseNM13.Name = "txtMiseNM13"
        Me.txtMiseNM13.ReadOnly = True
        Me.txtMiseNM13.Size = New System.Drawing.Size(60, 19)
        Me.txtMiseNM13.TabIndex = 157
        Me.txtMiseNM13.TabStop = False
        Me.txtMiseNM13.Text = ""
        Me.txtMiseNM13.ZenkakuOnly = False
        '
        'numBaikin64
        '
        Me.numBaikin64.AutoSize = False
        Me.numBaikin64.DecimalPlace = 3
        Me.numBaikin64.FormatText = "#,###.###"
        Me.numBaikin64.HighlightText = True
        Me.numBaikin64.Location = New System.Drawing.Point(663, 299)
        Me.numBaikin64.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin64.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin64.Name = "numBaikin64"
        Me.numBaikin64.ReadOnly = True
        Me.numBaikin64.Size = New System.Drawing.Size(20, 19)
        Me.numBaikin64.TabIndex = 277
        Me.numBaikin64.TabStop = False
        Me.numBaikin64.Text = ""
        Me.numBaikin64.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin64.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin64.Visible = False
        '
        'numGenkin64
        '
        Me.numGenkin64.DecimalPlace = 3
        Me.numGenkin64.FormatText = "#,###.###"
        Me.numGenkin64.HighlightText = True
        Me.numGenkin64.Location = New System.Drawing.Point(663, 280)
        Me.numGenkin64.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin64.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin64.Name = "numGenkin64"
        Me.numGenkin64.ReadOnly = True
        Me.numGenkin64.Size = New System.Drawing.Size(20, 19)
        Me.numGenkin64.TabIndex = 273
        Me.numGenkin64.TabStop = False
        Me.numGenkin64.Text = ""
        Me.numGenkin64.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin64.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGenkin64.Visible = False
        '
        'numTanisu64
        '
        Me.numTanisu64.AutoSize = False
        Me.numTanisu64.DecimalPlace = 3
        Me.numTanisu64.FormatText = "#,###.###"
        Me.numTanisu64.HighlightText = True
        Me.numTanisu64.Location = New System.Drawing.Point(643, 299)
        Me.numTanisu64.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisu64.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisu64.Name = "numTanisu64"
        Me.numTanisu64.ReadOnly = True
        Me.numTanisu64.Size = New System.Drawing.Size(20, 19)
        Me.numTanisu64.TabIndex = 276
        Me.numTanisu64.TabStop = False
        Me.numTanisu64.Text = ""
        Me.numTanisu64.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu64.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu64.Visible = False
        '
        'numIrisu64
        '
        Me.numIrisu64.DecimalPlace = 3
        Me.numIrisu64.FormatText = "#,###.###"
        Me.numIrisu64.HighlightText = True
        Me.numIrisu64.Location = New System.Drawing.Point(643, 280)
        Me.numIrisu64.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numIrisu64.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numIrisu64.Name = "numIrisu64"
        Me.numIrisu64.ReadOnly = True
        Me.numIrisu64.Size = New System.Drawing.Size(20, 19)
        Me.numIrisu64.TabIndex = 272
        Me.numIrisu64.TabStop = False
        Me.numIrisu64.Text = ""
        Me.numIrisu64.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu64.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu64.Visible = False
        '
        'numSuryoBF64
        '
        Me.numSuryoBF64.DecimalPlace = 3
        Me.numSuryoBF64.FormatText = "#,###.###"
        Me.numSuryoBF64.HighlightText = True
        Me.numSuryoBF64.Location = New System.Drawing.Point(643, 280)
        Me.numSuryoBF64.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF64.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF64.Name = "numSuryoBF64"
        Me.numSuryoBF64.ReadOnly = True
        Me.numSuryoBF64.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoBF64.TabIndex = 271
        Me.numSuryoBF64.TabStop = False
        Me.numSuryoBF64.Text = ""
        Me.numSuryoBF64.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF64.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF64
        '
        Me.numSuryoAF64.AutoSize = False
        Me.numSuryoAF64.DecimalPlace = 3
        Me.numSuryoAF64.FormatText = "#,###.###"
        Me.numSuryoAF64.HighlightText = True
        Me.numSuryoAF64.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoAF64.Location = New System.Drawing.Point(643, 299)
        Me.numSuryoAF64.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF64.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF64.Name = "numSuryoAF64"
        Me.numSuryoAF64.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoAF64.TabIndex = 275
        Me.numSuryoAF64.Text = ""
        Me.numSuryoAF64.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF64.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtMiseCD64
        '
        Me.txtMiseCD64.AllowLower = False
        Me.txtMiseCD64.AllowNumber = False
        Me.txtMiseCD64.AllowUpper = False
        Me.txtMiseCD64.HankakuOnly = False
        Me.txtMiseCD64.HighlightText = True
        Me.txtMiseCD64.Location = New System.Drawing.Point(643, 261)
        Me.txtMiseCD64.MaxLength = 50
        Me.txtMiseCD64.Name = "txtMiseCD64"
        Me.txtMiseCD64.ReadOnly = True
        Me.txtMiseCD64.Size = New System.Drawing.Size(35, 19)
        Me.txtMiseCD64.TabIndex = 269
        Me.txtMiseCD64.TabStop = False
        Me.txtMiseCD64.Text = ""
        Me.txtMiseCD64.ZenkakuOnly = False
        '
        'txtMiseNM64
        '
        Me.txtMiseNM64.AllowLower = False
        Me.txtMiseNM64.AllowNumber = False
        Me.txtMiseNM64.AllowUpper = False
        Me.txtMiseNM64.HankakuOnly = False
        Me.txtMiseNM64.HighlightText = True
        Me.txtMiseNM64.Location = New System.Drawing.Point(678, 261)
        Me.txtMiseNM64.MaxLength = 50
        Me.txtMiseNM64.Name = "txtMiseNM64"
        Me.txtMiseNM64.ReadOnly = True
        Me.txtMiseNM64.Size = New System.Drawing.Size(60, 19)
        Me.txtMiseNM64.TabIndex = 270
        Me.txtMiseNM64.TabStop = False
        Me.txtMiseNM64.Text = ""
        Me.txtMiseNM64.ZenkakuOnly = False
        '
        'numBaikin54
        '
        Me.numBaikin54.AutoSize = False
        Me.numBaikin54.DecimalPlace = 3
        Me.numBaikin54.FormatText = "#,###.###"
        Me.numBaikin54.HighlightText = True
        Me.numBaikin54.Location = New System.Drawing.Point(566, 299)
        Me.numBaikin54.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin54.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin54.Name = "numBaikin54"
        Me.numBaikin54.ReadOnly = True
        Me.numBaikin54.Size = New System.Drawing.Size(20, 19)
        Me.numBaikin54.TabIndex = 267
        Me.numBaikin54.TabStop = False
        Me.numBaikin54.Text = ""
        Me.numBaikin54.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin54.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin54.Visible = False
        '
        'numGenkin54
        '
        Me.numGenkin54.DecimalPlace = 3
        Me.numGenkin54.FormatText = "#,###.###"
        Me.numGenkin54.HighlightText = True
        Me.numGenkin54.Location = New System.Drawing.Point(566, 280)
        Me.numGenkin54.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin54.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin54.Name = "numGenkin54"
        Me.numGenkin54.ReadOnly = True
        Me.numGenkin54.Size = New System.Drawing.Size(20, 19)
        Me.numGenkin54.TabIndex = 263
        Me.numGenkin54.TabStop = False
        Me.numGenkin54.Text = ""
        Me.numGenkin54.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin54.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGenkin54.Visible = False
        '
        'numTanisu54
        '
        Me.numTanisu54.AutoSize = False
        Me.numTanisu54.DecimalPlace = 3
        Me.numTanisu54.FormatText = "#,###.###"
        Me.numTanisu54.HighlightText = True
        Me.numTanisu54.Location = New System.Drawing.Point(546, 299)
        Me.numTanisu54.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisu54.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisu54.Name = "numTanisu54"
        Me.numTanisu54.ReadOnly = True
        Me.numTanisu54.Size = New System.Drawing.Size(20, 19)
        Me.numTanisu54.TabIndex = 266
        Me.numTanisu54.TabStop = False
        Me.numTanisu54.Text = ""
        Me.numTanisu54.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu54.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu54.Visible = False
        '
        'numIrisu54
        '
        Me.numIrisu54.DecimalPlace = 3
        Me.numIrisu54.FormatText = "#,###.###"
        Me.numIrisu54.HighlightText = True
        Me.numIrisu54.Location = New System.Drawing.Point(546, 280)
        Me.numIrisu54.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numIrisu54.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numIrisu54.Name = "numIrisu54"
        Me.numIrisu54.ReadOnly = True
        Me.numIrisu54.Size = New System.Drawing.Size(20, 19)
        Me.numIrisu54.TabIndex = 262
        Me.numIrisu54.TabStop = False
        Me.numIrisu54.Text = ""
        Me.numIrisu54.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu54.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu54.Visible = False
        '
        'numSuryoBF54
        '
        Me.numSuryoBF54.DecimalPlace = 3
        Me.numSuryoBF54.FormatText = "#,###.###"
        Me.numSuryoBF54.HighlightText = True
        Me.numSuryoBF54.Location = New System.Drawing.Point(546, 280)
        Me.numSuryoBF54.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF54.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF54.Name = "numSuryoBF54"
        Me.numSuryoBF54.ReadOnly = True
        Me.numSuryoBF54.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoBF54.TabIndex = 261
        Me.numSuryoBF54.TabStop = False
        Me.numSuryoBF54.Text = ""
        Me.numSuryoBF54.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF54.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF54
        '
        Me.numSuryoAF54.AutoSize = False
        Me.numSuryoAF54.DecimalPlace = 3
        Me.numSuryoAF54.FormatText = "#,###.###"
        Me.numSuryoAF54.HighlightText = True
        Me.numSuryoAF54.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoAF54.Location = New System.Drawing.Point(546, 299)
        Me.numSuryoAF54.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF54.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF54.Name = "numSuryoAF54"
        Me.numSuryoAF54.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoAF54.TabIndex = 265
        Me.numSuryoAF54.Text = ""
        Me.numSuryoAF54.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF54.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtMiseCD54
        '
        Me.txtMiseCD54.AllowLower = False
        Me.txtMiseCD54.AllowNumber = False
        Me.txtMiseCD54.AllowUpper = False
        Me.txtMiseCD54.HankakuOnly = False
        Me.txtMiseCD54.HighlightText = True
        Me.txtMiseCD54.Location = New System.Drawing.Point(546, 261)
        Me.txtMiseCD54.MaxLength = 50
        Me.txtMiseCD54.Name = "txtMiseCD54"
        Me.txtMiseCD54.ReadOnly = True
        Me.txtMiseCD54.Size = New System.Drawing.Size(35, 19)
        Me.txtMiseCD54.TabIndex = 259
        Me.txtMiseCD54.TabStop = False
        Me.txtMiseCD54.Text = ""
        Me.txtMiseCD54.ZenkakuOnly = False
        '
        'txtMiseNM54
        '
        Me.txtMiseNM54.AllowLower = False
        Me.txtMiseNM54.AllowNumber = False
        Me.txtMiseNM54.AllowUpper = False
        Me.txtMiseNM54.HankakuOnly = False
        Me.txtMiseNM54.HighlightText = True
        Me.txtMiseNM54.Location = New System.Drawing.Point(581, 261)
        Me.txtMiseNM54.MaxLength = 50
        Me.txtMiseNM54.Name = "txtMiseNM54"
        Me.txtMiseNM54.ReadOnly = True
        Me.txtMiseNM54.Size = New System.Drawing.Size(60, 19)
        Me.txtMiseNM54.TabIndex = 260
        Me.txtMiseNM54.TabStop = False
        Me.txtMiseNM54.Text = ""
        Me.txtMiseNM54.ZenkakuOnly = False
        '
        'numBaikin44
        '
        Me.numBaikin44.AutoSize = False
        Me.numBaikin44.DecimalPlace = 3
        Me.numBaikin44.FormatText = "#,###.###"
        Me.numBaikin44.HighlightText = True
        Me.numBaikin44.Location = New System.Drawing.Point(469, 299)
        Me.numBaikin44.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin44.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin44.Name = "numBaikin44"
        Me.numBaikin44.ReadOnly = True
        Me.numBaikin44.Size = New System.Drawing.Size(20, 19)
        Me.numBaikin44.TabIndex = 257
        Me.numBaikin44.TabStop = False
        Me.numBaikin44.Text = ""
        Me.numBaikin44.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin44.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin44.Visible = False
        '
        'numGenkin44
        '
        Me.numGenkin44.DecimalPlace = 3
        Me.numGenkin44.FormatText = "#,###.###"
        Me.numGenkin44.HighlightText = True
        Me.numGenkin44.Location = New System.Drawing.Point(469, 280)
        Me.numGenkin44.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin44.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin44.Name = "numGenkin44"
        Me.numGenkin44.ReadOnly = True
        Me.numGenkin44.Size = New System.Drawing.Size(20, 19)
        Me.numGenkin44.TabIndex = 253
        Me.numGenkin44.TabStop = False
        Me.numGenkin44.Text = ""
        Me.numGenkin44.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin44.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGenkin44.Visible = False
        '
        'numTanisu44
        '
        Me.numTanisu44.AutoSize = False
        Me.numTanisu44.DecimalPlace = 3
        Me.numTanisu44.FormatText = "#,###.###"
        Me.numTanisu44.HighlightText = True
        Me.numTanisu44.Location = New System.Drawing.Point(449, 299)
        Me.numTanisu44.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisu44.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisu44.Name = "numTanisu44"
        Me.numTanisu44.ReadOnly = True
        Me.numTanisu44.Size = New System.Drawing.Size(20, 19)
        Me.numTanisu44.TabIndex = 256
        Me.numTanisu44.TabStop = False
        Me.numTanisu44.Text = ""
        Me.numTanisu44.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu44.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu44.Visible = False
        '
        'numIrisu44
        '
        Me.numIrisu44.DecimalPlace = 3
        Me.numIrisu44.FormatText = "#,###.###"
        Me.numIrisu44.HighlightText = True
        Me.numIrisu44.Location = New System.Drawing.Point(449, 280)
        Me.numIrisu44.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numIrisu44.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numIrisu44.Name = "numIrisu44"
        Me.numIrisu44.ReadOnly = True
        Me.numIrisu44.Size = New System.Drawing.Size(20, 19)
        Me.numIrisu44.TabIndex = 252
        Me.numIrisu44.TabStop = False
        Me.numIrisu44.Text = ""
        Me.numIrisu44.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu44.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu44.Visible = False
        '
        'numSuryoBF44
        '
        Me.numSuryoBF44.DecimalPlace = 3
        Me.numSuryoBF44.FormatText = "#,###.###"
        Me.numSuryoBF44.HighlightText = True
        Me.numSuryoBF44.Location = New System.Drawing.Point(449, 280)
        Me.numSuryoBF44.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF44.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF44.Name = "numSuryoBF44"
        Me.numSuryoBF44.ReadOnly = True
        Me.numSuryoBF44.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoBF44.TabIndex = 251
        Me.numSuryoBF44.TabStop = False
        Me.numSuryoBF44.Text = ""
        Me.numSuryoBF44.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF44.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF44
        '
        Me.numSuryoAF44.AutoSize = False
        Me.numSuryoAF44.DecimalPlace = 3
        Me.numSuryoAF44.FormatText = "#,###.###"
        Me.numSuryoAF44.HighlightText = True
        Me.numSuryoAF44.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoAF44.Location = New System.Drawing.Point(449, 299)
        Me.numSuryoAF44.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF44.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF44.Name = "numSuryoAF44"
        Me.numSuryoAF44.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoAF44.TabIndex = 255
        Me.numSuryoAF44.Text = ""
        Me.numSuryoAF44.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF44.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtMiseCD44
        '
        Me.txtMiseCD44.AllowLower = False
        Me.txtMiseCD44.AllowNumber = False
        Me.txtMiseCD44.AllowUpper = False
        Me.txtMiseCD44.HankakuOnly = False
        Me.txtMiseCD44.HighlightText = True
        Me.txtMiseCD44.Location = New System.Drawing.Point(449, 261)
        Me.txtMiseCD44.MaxLength = 50
        Me.txtMiseCD44.Name = "txtMiseCD44"
        Me.txtMiseCD44.ReadOnly = True
        Me.txtMiseCD44.Size = New System.Drawing.Size(35, 19)
        Me.txtMiseCD44.TabIndex = 249
        Me.txtMiseCD44.TabStop = False
        Me.txtMiseCD44.Text = ""
        Me.txtMiseCD44.ZenkakuOnly = False
        '
        'txtMiseNM44
        '
        Me.txtMiseNM44.AllowLower = False
        Me.txtMiseNM44.AllowNumber = False
        Me.txtMiseNM44.AllowUpper = False
        Me.txtMiseNM44.HankakuOnly = False
        Me.txtMiseNM44.HighlightText = True
        Me.txtMiseNM44.Location = New System.Drawing.Point(484, 261)
        Me.txtMiseNM44.MaxLength = 50
        Me.txtMiseNM44.Name = "txtMiseNM44"
        Me.txtMiseNM44.ReadOnly = True
        Me.txtMiseNM44.Size = New System.Drawing.Size(60, 19)
        Me.txtMiseNM44.TabIndex = 250
        Me.txtMiseNM44.TabStop = False
        Me.txtMiseNM44.Text = ""
        Me.txtMiseNM44.ZenkakuOnly = False
        '
        'numBaikin34
        '
        Me.numBaikin34.AutoSize = False
        Me.numBaikin34.DecimalPlace = 3
        Me.numBaikin34.FormatText = "#,###.###"
        Me.numBaikin34.HighlightText = True
        Me.numBaikin34.Location = New System.Drawing.Point(372, 299)
        Me.numBaikin34.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin34.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin34.Name = "numBaikin34"
        Me.numBaikin34.ReadOnly = True
        Me.numBaikin34.Size = New System.Drawing.Size(20, 19)
        Me.numBaikin34.TabIndex = 247
        Me.numBaikin34.TabStop = False
        Me.numBaikin34.Text = ""
        Me.numBaikin34.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin34.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin34.Visible = False
        '
        'numGenkin34
        '
        Me.numGenkin34.DecimalPlace = 3
        Me.numGenkin34.FormatText = "#,###.###"
        Me.numGenkin34.HighlightText = True
        Me.numGenkin34.Location = New System.Drawing.Point(372, 280)
        Me.numGenkin34.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin34.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin34.Name = "numGenkin34"
        Me.numGenkin34.ReadOnly = True
        Me.numGenkin34.Size = New System.Drawing.Size(20, 19)
        Me.numGenkin34.TabIndex = 243
        Me.numGenkin34.TabStop = False
        Me.numGenkin34.Text = ""
        Me.numGenkin34.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin34.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGenkin34.Visible = False
        '
        'numTanisu34
        '
        Me.numTanisu34.AutoSize = False
        Me.numTanisu34.DecimalPlace = 3
        Me.numTanisu34.FormatText = "#,###.###"
        Me.numTanisu34.HighlightText = True
        Me.numTanisu34.Location = New System.Drawing.Point(352, 299)
        Me.numTanisu34.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisu34.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisu34.Name = "numTanisu34"
        Me.numTanisu34.ReadOnly = True
        Me.numTanisu34.Size = New System.Drawing.Size(20, 19)
        Me.numTanisu34.TabIndex = 246
        Me.numTanisu34.TabStop = False
        Me.numTanisu34.Text = ""
        Me.numTanisu34.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu34.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu34.Visible = False
        '
        'numIrisu34
        '
        Me.numIrisu34.DecimalPlace = 3
        Me.numIrisu34.FormatText = "#,###.###"
        Me.numIrisu34.HighlightText = True
        Me.numIrisu34.Location = New System.Drawing.Point(352, 280)
        Me.numIrisu34.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numIrisu34.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numIrisu34.Name = "numIrisu34"
        Me.numIrisu34.ReadOnly = True
        Me.numIrisu34.Size = New System.Drawing.Size(20, 19)
        Me.numIrisu34.TabIndex = 242
        Me.numIrisu34.TabStop = False
        Me.numIrisu34.Text = ""
        Me.numIrisu34.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu34.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu34.Visible = False
        '
        'numSuryoBF34
        '
        Me.numSuryoBF34.DecimalPlace = 3
        Me.numSuryoBF34.FormatText = "#,###.###"
        Me.numSuryoBF34.HighlightText = True
        Me.numSuryoBF34.Location = New System.Drawing.Point(352, 280)
        Me.numSuryoBF34.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF34.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF34.Name = "numSuryoBF34"
        Me.numSuryoBF34.ReadOnly = True
        Me.numSuryoBF34.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoBF34.TabIndex = 241
        Me.numSuryoBF34.TabStop = False
        Me.numSuryoBF34.Text = ""
        Me.numSuryoBF34.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF34.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF34
        '
        Me.numSuryoAF34.AutoSize = False
        Me.numSuryoAF34.DecimalPlace = 3
        Me.numSuryoAF34.FormatText = "#,###.###"
        Me.numSuryoAF34.HighlightText = True
        Me.numSuryoAF34.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoAF34.Location = New System.Drawing.Point(352, 299)
        Me.numSuryoAF34.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF34.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF34.Name = "numSuryoAF34"
        Me.numSuryoAF34.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoAF34.TabIndex = 245
        Me.numSuryoAF34.Text = ""
        Me.numSuryoAF34.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF34.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtMiseCD34
        '
        Me.txtMiseCD34.AllowLower = False
        Me.txtMiseCD34.AllowNumber = False
        Me.txtMiseCD34.AllowUpper = False
        Me.txtMiseCD34.HankakuOnly = False
        Me.txtMiseCD34.HighlightText = True
        Me.txtMiseCD34.Location = New System.Drawing.Point(352, 261)
        Me.txtMiseCD34.MaxLength = 50
        Me.txtMiseCD34.Name = "txtMiseCD34"
        Me.txtMiseCD34.ReadOnly = True
        Me.txtMiseCD34.Size = New System.Drawing.Size(35, 19)
        Me.txtMiseCD34.TabIndex = 239
        Me.txtMiseCD34.TabStop = False
        Me.txtMiseCD34.Text = ""
        Me.txtMiseCD34.ZenkakuOnly = False
        '
        'txtMiseNM34
        '
        Me.txtMiseNM34.AllowLower = False
        Me.txtMiseNM34.AllowNumber = False
        Me.txtMiseNM34.AllowUpper = False
        Me.txtMiseNM34.HankakuOnly = False
        Me.txtMiseNM34.HighlightText = True
        Me.txtMiseNM34.Location = New System.Drawing.Point(387, 261)
        Me.txtMiseNM34.MaxLength = 50
        Me.txtMiseNM34.Name = "txtMiseNM34"
        Me.txtMiseNM34.ReadOnly = True
        Me.txtMiseNM34.Size = New System.Drawing.Size(60, 19)
        Me.txtMiseNM34.TabIndex = 240
        Me.txtMiseNM34.TabStop = False
        Me.txtMiseNM34.Text = ""
        Me.txtMiseNM34.ZenkakuOnly = False
        '
        'numBaikin24
        '
        Me.numBaikin24.AutoSize = False
        Me.numBaikin24.DecimalPlace = 3
        Me.numBaikin24.FormatText = "#,###.###"
        Me.numBaikin24.HighlightText = True
        Me.numBaikin24.Location = New System.Drawing.Point(275, 299)
        Me.numBaikin24.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin24.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin24.Name = "numBaikin24"
        Me.numBaikin24.ReadOnly = True
        Me.numBaikin24.Size = New System.Drawing.Size(20, 19)
        Me.numBaikin24.TabIndex = 237
        Me.numBaikin24.TabStop = False
        Me.numBaikin24.Text = ""
        Me.numBaikin24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin24.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin24.Visible = False
        '
        'numGenkin24
        '
        Me.numGenkin24.DecimalPlace = 3
        Me.numGenkin24.FormatText = "#,###.###"
        Me.numGenkin24.HighlightText = True
        Me.numGenkin24.Location = New System.Drawing.Point(275, 280)
        Me.numGenkin24.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin24.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin24.Name = "numGenkin24"
        Me.numGenkin24.ReadOnly = True
        Me.numGenkin24.Size = New System.Drawing.Size(20, 19)
        Me.numGenkin24.TabIndex = 233
        Me.numGenkin24.TabStop = False
        Me.numGenkin24.Text = ""
        Me.numGenkin24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin24.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGenkin24.Visible = False
        '
        'numTanisu24
        '
        Me.numTanisu24.AutoSize = False
        Me.numTanisu24.DecimalPlace = 3
        Me.numTanisu24.FormatText = "#,###.###"
        Me.numTanisu24.HighlightText = True
        Me.numTanisu24.Location = New System.Drawing.Point(255, 299)
        Me.numTanisu24.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisu24.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisu24.Name = "numTanisu24"
        Me.numTanisu24.ReadOnly = True
        Me.numTanisu24.Size = New System.Drawing.Size(20, 19)
        Me.numTanisu24.TabIndex = 236
        Me.numTanisu24.TabStop = False
        Me.numTanisu24.Text = ""
        Me.numTanisu24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu24.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu24.Visible = False
        '
        'numIrisu24
        '
        Me.numIrisu24.DecimalPlace = 3
        Me.numIrisu24.FormatText = "#,###.###"
        Me.numIrisu24.HighlightText = True
        Me.numIrisu24.Location = New System.Drawing.Point(255, 280)
        Me.numIrisu24.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numIrisu24.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numIrisu24.Name = "numIrisu24"
        Me.numIrisu24.ReadOnly = True
        Me.numIrisu24.Size = New System.Drawing.Size(20, 19)
        Me.numIrisu24.TabIndex = 232
        Me.numIrisu24.TabStop = False
        Me.numIrisu24.Text = ""
        Me.numIrisu24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu24.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu24.Visible = False
        '
        'numSuryoBF24
        '
        Me.numSuryoBF24.DecimalPlace = 3
        Me.numSuryoBF24.FormatText = "#,###.###"
        Me.numSuryoBF24.HighlightText = True
        Me.numSuryoBF24.Location = New System.Drawing.Point(255, 280)
        Me.numSuryoBF24.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoBF24.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoBF24.Name = "numSuryoBF24"
        Me.numSuryoBF24.ReadOnly = True
        Me.numSuryoBF24.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoBF24.TabIndex = 231
        Me.numSuryoBF24.TabStop = False
        Me.numSuryoBF24.Text = ""
        Me.numSuryoBF24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF24.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoAF24
        '
        Me.numSuryoAF24.AutoSize = False
        Me.numSuryoAF24.DecimalPlace = 3
        Me.numSuryoAF24.FormatText = "#,###.###"
        Me.numSuryoAF24.HighlightText = True
        Me.numSuryoAF24.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.numSuryoAF24.Location = New System.Drawing.Point(255, 299)
        Me.numSuryoAF24.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSuryoAF24.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSuryoAF24.Name = "numSuryoAF24"
        Me.numSuryoAF24.Size = New System.Drawing.Size(95, 19)
        Me.numSuryoAF24.TabIndex = 235
        Me.numSuryoAF24.Text = ""
        Me.numSuryoAF24.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF24.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtMiseCD24
        '
        Me.txtMiseCD24.AllowLower = False
        Me.txtMiseCD24.AllowNumber = False
        Me.txtMiseCD24.AllowUpper = False
        Me.txtMiseCD24.HankakuOnly = False
        Me.txtMiseCD24.HighlightText = True
        Me.txtMiseCD24.Location = New System.Drawing.Point(255, 261)
        Me.txtMiseCD24.MaxLength = 50
        Me.txtMiseCD24.Name = "txtMiseCD24"
        Me.txtMiseCD24.ReadOnly = True
        Me.txtMiseCD24.Size = New System.Drawing.Size(35, 19)
        Me.txtMiseCD24.TabIndex = 229
        Me.txtMiseCD24.TabStop = False
        Me.txtMiseCD24.Text = ""
        Me.txtMiseCD24.ZenkakuOnly = False
        '
        'txtMiseNM24
        '
        Me.txtMiseNM24.AllowLower = False
        Me.txtMiseNM24.AllowNumber = False
        Me.txtMiseNM24.AllowUpper = False
        Me.txtMiseNM24.HankakuOnly = False
        Me.txtMiseNM24.HighlightText = True
        Me.txtMiseNM24.Location = New System.Drawing.Point(290, 261)
        Me.txtMiseNM24.MaxLength = 50
        Me.txtMiseNM24.Name = "txtMiseNM24"
        Me.txtMiseNM24.ReadOnly = True
        Me.txtMiseNM24.Size = New System.Drawing.Size(60, 19)
        Me.txtMiseNM24.TabIndex = 230
        Me.txtMiseNM24.TabStop = False
        Me.txtMiseNM24.Text = ""
        Me.txtMiseNM24.ZenkakuOnly = False
        '
        'numSubTotal4
        '
        Me.numSubTotal4.DecimalPlace = 3
        Me.numSubTotal4.FormatText = "#,###.###"
        Me.numSubTotal4.HighlightText = True
        Me.numSubTotal4.Location = New System.Drawing.Point(11, 299)
        Me.numSubTotal4.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numSubTotal4.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numSubTotal4.Name = "numSubTotal4"
        Me.numSubTotal4.ReadOnly = True
        Me.numSubTotal4.Size = New System.Drawing.Size(145, 19)
        Me.numSubTotal4.TabIndex = 218
        Me.numSubTotal4.TabStop = False
        Me.numSubTotal4.Text = ""
        Me.numSubTotal4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSubTotal4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numBaikin14
        '
        Me.numBaikin14.AutoSize = False
        Me.numBaikin14.DecimalPlace = 3
        Me.numBaikin14.FormatText = "#,###.###"
        Me.numBaikin14.HighlightText = True
        Me.numBaikin14.Location = New System.Drawing.Point(178, 299)
        Me.numBaikin14.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numBaikin14.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numBaikin14.Name = "numBaikin14"
        Me.numBaikin14.ReadOnly = True
        Me.numBaikin14.Size = New System.Drawing.Size(20, 19)
        Me.numBaikin14.TabIndex = 227
        Me.numBaikin14.TabStop = False
        Me.numBaikin14.Text = ""
        Me.numBaikin14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numBaikin14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numBaikin14.Visible = False
        '
        'numGenkin14
        '
        Me.numGenkin14.DecimalPlace = 3
        Me.numGenkin14.FormatText = "#,###.###"
        Me.numGenkin14.HighlightText = True
        Me.numGenkin14.Location = New System.Drawing.Point(178, 280)
        Me.numGenkin14.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numGenkin14.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numGenkin14.Name = "numGenkin14"
        Me.numGenkin14.ReadOnly = True
        Me.numGenkin14.Size = New System.Drawing.Size(20, 19)
        Me.numGenkin14.TabIndex = 223
        Me.numGenkin14.TabStop = False
        Me.numGenkin14.Text = ""
        Me.numGenkin14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkin14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGenkin14.Visible = False
        '
        'numTanisu14
        '
        Me.numTanisu14.AutoSize = False
        Me.numTanisu14.DecimalPlace = 3
        Me.numTanisu14.FormatText = "#,###.###"
        Me.numTanisu14.HighlightText = True
        Me.numTanisu14.Location = New System.Drawing.Point(158, 299)
        Me.numTanisu14.MaxValue = New Decimal(New Integer() {1410065408, 2, 0, 0})
        Me.numTanisu14.MinValue = New Decimal(New Integer() {1410065408, 2, 0, -2147483648})
        Me.numTanisu14.Name = "numTanisu14"
        Me.numTanisu14.ReadOnly = True
        Me.numTanisu14.Size = New System.Drawing.Size(20, 19)
        Me.numTanisu14.TabIndex = 226
        Me.numTanisu14.TabStop = False
        Me.numTanisu14.Text = ""
        Me.numTanisu14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numTanisu14.Visible = False
        '
        'numIrisu14
        '
        Me.numIrisu14.DecimalPlace = 3
        Me.numIrisu14.FormatText = "#,###.###"

    End Sub
End Class
