Imports System.Windows.Forms
Imports ITBP.Com.Base
Imports ITBP.Com.Con
Imports ITZP.Com

Partial Public Class ClsPRISATRO071
    Inherits System.Windows.Forms.Form

#Region "フォーム初期処理"
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()

        '
        'txtMise6
        '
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
        Me.numTanisuBF6.Location = New System.Drawing.Point(475, 428)
        Me.numTanisuBF6.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisuBF6.MinValue = New Decimal(New Integer() {99999, 0, 0, -2147483648})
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
        Me.txtNounyuCD6.Location = New System.Drawing.Point(475, 408)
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
        Me.txtKSeikyoCD6.Location = New System.Drawing.Point(475, 388)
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
        Me.txtNounyuNM6.Location = New System.Drawing.Point(315, 408)
        Me.txtNounyuNM6.MaxLength = 50
        Me.txtNounyuNM6.Name = "txtNounyuNM6"
        Me.txtNounyuNM6.ReadOnly = True
        Me.txtNounyuNM6.Size = New System.Drawing.Size(160, 20)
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
        Me.txtKSeikyoNM6.Location = New System.Drawing.Point(315, 388)
        Me.txtKSeikyoNM6.MaxLength = 50
        Me.txtKSeikyoNM6.Name = "txtKSeikyoNM6"
        Me.txtKSeikyoNM6.ReadOnly = True
        Me.txtKSeikyoNM6.Size = New System.Drawing.Size(160, 20)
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
        Me.txtShoNM6.Location = New System.Drawing.Point(93, 428)
        Me.txtShoNM6.MaxLength = 50
        Me.txtShoNM6.Name = "txtShoNM6"
        Me.txtShoNM6.ReadOnly = True
        Me.txtShoNM6.Size = New System.Drawing.Size(382, 20)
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
        Me.txtFreeA6.Location = New System.Drawing.Point(210, 408)
        Me.txtFreeA6.MaxLength = 50
        Me.txtFreeA6.Name = "txtFreeA6"
        Me.txtFreeA6.ReadOnly = True
        Me.txtFreeA6.Size = New System.Drawing.Size(105, 20)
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
        Me.txtNaibuCD6.Location = New System.Drawing.Point(210, 388)
        Me.txtNaibuCD6.MaxLength = 50
        Me.txtNaibuCD6.Name = "txtNaibuCD6"
        Me.txtNaibuCD6.ReadOnly = True
        Me.txtNaibuCD6.Size = New System.Drawing.Size(105, 20)
        Me.txtNaibuCD6.TabIndex = 134
        Me.txtNaibuCD6.TabStop = False
        Me.txtNaibuCD6.Text = ""
        Me.txtNaibuCD6.ZenkakuOnly = False
        '
        'txtFreeB6
        '
        Me.txtFreeB6.AllowLower = False
        Me.txtFreeB6.AllowNumber = False
        Me.txtFreeB6.AllowUpper = False
        Me.txtFreeB6.AutoSize = False
        Me.txtFreeB6.HankakuOnly = False
        Me.txtFreeB6.HighlightText = True
        Me.txtFreeB6.Location = New System.Drawing.Point(5, 428)
        Me.txtFreeB6.MaxLength = 50
        Me.txtFreeB6.Name = "txtFreeB6"
        Me.txtFreeB6.ReadOnly = True
        Me.txtFreeB6.Size = New System.Drawing.Size(88, 20)
        Me.txtFreeB6.TabIndex = 131
        Me.txtFreeB6.TabStop = False
        Me.txtFreeB6.Text = ""
        Me.txtFreeB6.ZenkakuOnly = False
        '
        'btnSeizoubi6
        '
        Me.btnSeizoubi6.BackColor = System.Drawing.Color.LightGray
        Me.btnSeizoubi6.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSeizoubi6.ForeColor = System.Drawing.Color.Blue
        Me.btnSeizoubi6.Location = New System.Drawing.Point(4, 388)
        Me.btnSeizoubi6.Name = "btnSeizoubi6"
        Me.btnSeizoubi6.Size = New System.Drawing.Size(87, 22)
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
        Me.txtShoCD6.Location = New System.Drawing.Point(93, 408)
        Me.txtShoCD6.MaxLength = 50
        Me.txtShoCD6.Name = "txtShoCD6"
        Me.txtShoCD6.ReadOnly = True
        Me.txtShoCD6.Size = New System.Drawing.Size(117, 20)
        Me.txtShoCD6.TabIndex = 133
        Me.txtShoCD6.TabStop = False
        Me.txtShoCD6.Text = ""
        Me.txtShoCD6.ZenkakuOnly = False
        '
        'txtTani6
        '
        Me.txtTani6.AllowLower = False
        Me.txtTani6.AllowNumber = False
        Me.txtTani6.AllowUpper = False
        Me.txtTani6.AutoSize = False
        Me.txtTani6.HankakuOnly = False
        Me.txtTani6.HighlightText = True
        Me.txtTani6.Location = New System.Drawing.Point(677, 408)
        Me.txtTani6.MaxLength = 50
        Me.txtTani6.Name = "txtTani6"
        Me.txtTani6.ReadOnly = True
        Me.txtTani6.Size = New System.Drawing.Size(77, 20)
        Me.txtTani6.TabIndex = 147
        Me.txtTani6.TabStop = False
        Me.txtTani6.Text = ""
        Me.txtTani6.ZenkakuOnly = False
        '
        'numSuryoAF3
        '
        Me.numSuryoAF3.AutoSize = False
        Me.numSuryoAF3.DecimalPlace = 2
        Me.numSuryoAF3.FormatText = "#,###.##"
        Me.numSuryoAF3.HighlightText = True
        Me.numSuryoAF3.Location = New System.Drawing.Point(860, 222)
        Me.numSuryoAF3.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoAF3.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoAF3.Name = "numSuryoAF3"
        Me.numSuryoAF3.ReadOnly = True
        Me.numSuryoAF3.Size = New System.Drawing.Size(91, 20)
        Me.numSuryoAF3.TabIndex = 79
        Me.numSuryoAF3.TabStop = False
        Me.numSuryoAF3.Text = ""
        Me.numSuryoAF3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu3
        '
        Me.numTanisu3.AutoSize = False
        Me.numTanisu3.DecimalPlace = 2
        Me.numTanisu3.FormatText = "##,###"
        Me.numTanisu3.HighlightText = True
        Me.numTanisu3.Location = New System.Drawing.Point(860, 202)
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
        Me.numGenkinAF3.Location = New System.Drawing.Point(754, 242)
        Me.numGenkinAF3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinAF3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinAF3.Name = "numGenkinAF3"
        Me.numGenkinAF3.ReadOnly = True
        Me.numGenkinAF3.Size = New System.Drawing.Size(106, 20)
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
        Me.numGenkinBF3.Location = New System.Drawing.Point(754, 222)
        Me.numGenkinBF3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinBF3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinBF3.Name = "numGenkinBF3"
        Me.numGenkinBF3.ReadOnly = True
        Me.numGenkinBF3.Size = New System.Drawing.Size(106, 20)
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
        Me.numGentan3.Location = New System.Drawing.Point(754, 202)
        Me.numGentan3.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numGentan3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan3.Name = "numGentan3"
        Me.numGentan3.ReadOnly = True
        Me.numGentan3.Size = New System.Drawing.Size(106, 20)
        Me.numGentan3.TabIndex = 75
        Me.numGentan3.TabStop = False
        Me.numGentan3.Text = ""
        Me.numGentan3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtStatus3
        '
        Me.txtStatus3.AllowLower = False
        Me.txtStatus3.AllowNumber = False
        Me.txtStatus3.AllowUpper = False
        Me.txtStatus3.AutoSize = False
        Me.txtStatus3.HankakuOnly = False
        Me.txtStatus3.HighlightText = True
        Me.txtStatus3.Location = New System.Drawing.Point(677, 242)
        Me.txtStatus3.MaxLength = 50
        Me.txtStatus3.Name = "txtStatus3"
        Me.txtStatus3.ReadOnly = True
        Me.txtStatus3.Size = New System.Drawing.Size(77, 20)
        Me.txtStatus3.TabIndex = 74
        Me.txtStatus3.TabStop = False
        Me.txtStatus3.Text = ""
        Me.txtStatus3.ZenkakuOnly = False
        '
        'numIrisu3
        '
        Me.numIrisu3.AutoSize = False
        Me.numIrisu3.DecimalPlace = 2
        Me.numIrisu3.FormatText = "#,###"
        Me.numIrisu3.HighlightText = True
        Me.numIrisu3.Location = New System.Drawing.Point(677, 202)
        Me.numIrisu3.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numIrisu3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu3.Name = "numIrisu3"
        Me.numIrisu3.ReadOnly = True
        Me.numIrisu3.Size = New System.Drawing.Size(77, 20)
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
        Me.numTanisuBF3.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisuBF3.MinValue = New Decimal(New Integer() {99999, 0, 0, -2147483648})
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
        Me.txtNounyuNM3.Size = New System.Drawing.Size(160, 20)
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
        Me.txtKSeikyoNM3.Size = New System.Drawing.Size(160, 20)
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
        Me.txtShoNM3.Location = New System.Drawing.Point(93, 242)
        Me.txtShoNM3.MaxLength = 50
        Me.txtShoNM3.Name = "txtShoNM3"
        Me.txtShoNM3.ReadOnly = True
        Me.txtShoNM3.Size = New System.Drawing.Size(382, 20)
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
        Me.txtFreeA3.Location = New System.Drawing.Point(210, 222)
        Me.txtFreeA3.MaxLength = 50
        Me.txtFreeA3.Name = "txtFreeA3"
        Me.txtFreeA3.ReadOnly = True
        Me.txtFreeA3.Size = New System.Drawing.Size(105, 20)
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
        Me.txtNaibuCD3.Location = New System.Drawing.Point(210, 202)
        Me.txtNaibuCD3.MaxLength = 50
        Me.txtNaibuCD3.Name = "txtNaibuCD3"
        Me.txtNaibuCD3.ReadOnly = True
        Me.txtNaibuCD3.Size = New System.Drawing.Size(105, 20)
        Me.txtNaibuCD3.TabIndex = 61
        Me.txtNaibuCD3.TabStop = False
        Me.txtNaibuCD3.Text = ""
        Me.txtNaibuCD3.ZenkakuOnly = False
        '
        'txtFreeB3
        '
        Me.txtFreeB3.AllowLower = False
        Me.txtFreeB3.AllowNumber = False
        Me.txtFreeB3.AllowUpper = False
        Me.txtFreeB3.AutoSize = False
        Me.txtFreeB3.HankakuOnly = False
        Me.txtFreeB3.HighlightText = True
        Me.txtFreeB3.Location = New System.Drawing.Point(5, 242)
        Me.txtFreeB3.MaxLength = 50
        Me.txtFreeB3.Name = "txtFreeB3"
        Me.txtFreeB3.ReadOnly = True
        Me.txtFreeB3.Size = New System.Drawing.Size(88, 20)
        Me.txtFreeB3.TabIndex = 58
        Me.txtFreeB3.TabStop = False
        Me.txtFreeB3.Text = ""
        Me.txtFreeB3.ZenkakuOnly = False
        '
        'txtShoCD3
        '
        Me.txtShoCD3.AllowLower = False
        Me.txtShoCD3.AllowNumber = False
        Me.txtShoCD3.AllowUpper = False
        Me.txtShoCD3.AutoSize = False
        Me.txtShoCD3.HankakuOnly = False
        Me.txtShoCD3.HighlightText = True
        Me.txtShoCD3.Location = New System.Drawing.Point(93, 222)
        Me.txtShoCD3.MaxLength = 50
        Me.txtShoCD3.Name = "txtShoCD3"
        Me.txtShoCD3.ReadOnly = True
        Me.txtShoCD3.Size = New System.Drawing.Size(117, 20)
        Me.txtShoCD3.TabIndex = 60
        Me.txtShoCD3.TabStop = False
        Me.txtShoCD3.Text = ""
        Me.txtShoCD3.ZenkakuOnly = False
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
        Me.txtTani3.Size = New System.Drawing.Size(77, 20)
        Me.txtTani3.TabIndex = 73
        Me.txtTani3.TabStop = False
        Me.txtTani3.Text = ""
        Me.txtTani3.ZenkakuOnly = False
        '
        'numSuryoAF2
        '
        Me.numSuryoAF2.AutoSize = False
        Me.numSuryoAF2.DecimalPlace = 2
        Me.numSuryoAF2.FormatText = "#,###.##"
        Me.numSuryoAF2.HighlightText = True
        Me.numSuryoAF2.Location = New System.Drawing.Point(860, 160)
        Me.numSuryoAF2.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoAF2.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoAF2.Name = "numSuryoAF2"
        Me.numSuryoAF2.ReadOnly = True
        Me.numSuryoAF2.Size = New System.Drawing.Size(91, 20)
        Me.numSuryoAF2.TabIndex = 54
        Me.numSuryoAF2.TabStop = False
        Me.numSuryoAF2.Text = ""
        Me.numSuryoAF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu2
        '
        Me.numTanisu2.AutoSize = False
        Me.numTanisu2.DecimalPlace = 2
        Me.numTanisu2.FormatText = "##,###"
        Me.numTanisu2.HighlightText = True
        Me.numTanisu2.Location = New System.Drawing.Point(860, 140)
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
        Me.numGenkinAF2.Location = New System.Drawing.Point(754, 180)
        Me.numGenkinAF2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinAF2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinAF2.Name = "numGenkinAF2"
        Me.numGenkinAF2.ReadOnly = True
        Me.numGenkinAF2.Size = New System.Drawing.Size(106, 20)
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
        Me.numGenkinBF2.Location = New System.Drawing.Point(754, 160)
        Me.numGenkinBF2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinBF2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinBF2.Name = "numGenkinBF2"
        Me.numGenkinBF2.ReadOnly = True
        Me.numGenkinBF2.Size = New System.Drawing.Size(106, 20)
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
        Me.numGentan2.Location = New System.Drawing.Point(754, 140)
        Me.numGentan2.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numGentan2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan2.Name = "numGentan2"
        Me.numGentan2.ReadOnly = True
        Me.numGentan2.Size = New System.Drawing.Size(106, 20)
        Me.numGentan2.TabIndex = 50
        Me.numGentan2.TabStop = False
        Me.numGentan2.Text = ""
        Me.numGentan2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtStatus2
        '
        Me.txtStatus2.AllowLower = False
        Me.txtStatus2.AllowNumber = False
        Me.txtStatus2.AllowUpper = False
        Me.txtStatus2.AutoSize = False
        Me.txtStatus2.HankakuOnly = False
        Me.txtStatus2.HighlightText = True
        Me.txtStatus2.Location = New System.Drawing.Point(677, 180)
        Me.txtStatus2.MaxLength = 50
        Me.txtStatus2.Name = "txtStatus2"
        Me.txtStatus2.ReadOnly = True
        Me.txtStatus2.Size = New System.Drawing.Size(77, 20)
        Me.txtStatus2.TabIndex = 49
        Me.txtStatus2.TabStop = False
        Me.txtStatus2.Text = ""
        Me.txtStatus2.ZenkakuOnly = False
        '
        'numIrisu2
        '
        Me.numIrisu2.AutoSize = False
        Me.numIrisu2.DecimalPlace = 2
        Me.numIrisu2.FormatText = "#,###"
        Me.numIrisu2.HighlightText = True
        Me.numIrisu2.Location = New System.Drawing.Point(677, 140)
        Me.numIrisu2.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numIrisu2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu2.Name = "numIrisu2"
        Me.numIrisu2.ReadOnly = True
        Me.numIrisu2.Size = New System.Drawing.Size(77, 20)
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
        Me.txtKaiinjigyo2.Name = "txtKaiinjigyo2"
        Me.txtKaiinjigyo2.ReadOnly = True
        Me.txtKaiinjigyo2.Size = New System.Drawing.Size(101, 20)
        Me.txtKaiinjigyo2.TabIndex = 45
        Me.txtKaiinjigyo2.TabStop = False
        Me.txtKaiinjigyo2.Text = ""
        Me.txtKaiinjigyo2.ZenkakuOnly = False
        '
        'txtMise2
        '
        Me.txtMise2.AllowLower = False
        Me.txtMise2.AllowNumber = False
        Me.txtMise2.AllowUpper = False
        Me.txtMise2.AutoSize = False
        Me.txtMise2.HankakuOnly = False
        Me.txtMise2.HighlightText = True
        Me.txtMise2.Location = New System.Drawing.Point(576, 140)
        Me.txtMise2.MaxLength = 50
        Me.txtMise2.Name = "txtMise2"
        Me.txtMise2.ReadOnly = True
        Me.txtMise2.Size = New System.Drawing.Size(101, 20)
        Me.txtMise2.TabIndex = 44
        Me.txtMise2.TabStop = False
        Me.txtMise2.Text = ""
        Me.txtMise2.ZenkakuOnly = False
        '
        'numTanisuBF2
        '
        Me.numTanisuBF2.AutoSize = False
        Me.numTanisuBF2.DecimalPlace = 3
        Me.numTanisuBF2.FormatText = "#,###.###"
        Me.numTanisuBF2.HighlightText = True
        Me.numTanisuBF2.Location = New System.Drawing.Point(475, 180)
        Me.numTanisuBF2.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisuBF2.MinValue = New Decimal(New Integer() {99999, 0, 0, -2147483648})
        Me.numTanisuBF2.Name = "numTanisuBF2"
        Me.numTanisuBF2.ReadOnly = True
        Me.numTanisuBF2.Size = New System.Drawing.Size(101, 20)
        Me.numTanisuBF2.TabIndex = 43
        Me.numTanisuBF2.TabStop = False
        Me.numTanisuBF2.Text = ""
        Me.numTanisuBF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisuBF2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtNounyuCD2
        '
        Me.txtNounyuCD2.AllowLower = False
        Me.txtNounyuCD2.AllowNumber = False
        Me.txtNounyuCD2.AllowUpper = False
        Me.txtNounyuCD2.AutoSize = False
        Me.txtNounyuCD2.HankakuOnly = False
        Me.txtNounyuCD2.HighlightText = True
        Me.txtNounyuCD2.Location = New System.Drawing.Point(475, 160)
        Me.txtNounyuCD2.MaxLength = 50
        Me.txtNounyuCD2.Name = "txtNounyuCD2"
        Me.txtNounyuCD2.ReadOnly = True
        Me.txtNounyuCD2.Size = New System.Drawing.Size(101, 20)
        Me.txtNounyuCD2.TabIndex = 42
        Me.txtNounyuCD2.TabStop = False
        Me.txtNounyuCD2.Text = ""
        Me.txtNounyuCD2.ZenkakuOnly = False
        '
        'txtKSeikyoCD2
        '
        Me.txtKSeikyoCD2.AllowLower = False
        Me.txtKSeikyoCD2.AllowNumber = False
        Me.txtKSeikyoCD2.AllowUpper = False
        Me.txtKSeikyoCD2.AutoSize = False
        Me.txtKSeikyoCD2.HankakuOnly = False
        Me.txtKSeikyoCD2.HighlightText = True
        Me.txtKSeikyoCD2.Location = New System.Drawing.Point(475, 140)
        Me.txtKSeikyoCD2.MaxLength = 50
        Me.txtKSeikyoCD2.Name = "txtKSeikyoCD2"
        Me.txtKSeikyoCD2.ReadOnly = True
        Me.txtKSeikyoCD2.Size = New System.Drawing.Size(101, 20)
        Me.txtKSeikyoCD2.TabIndex = 41
        Me.txtKSeikyoCD2.TabStop = False
        Me.txtKSeikyoCD2.Text = ""
        Me.txtKSeikyoCD2.ZenkakuOnly = False
        '
        'txtNounyuNM2
        '
        Me.txtNounyuNM2.AllowLower = False
        Me.txtNounyuNM2.AllowNumber = False
        Me.txtNounyuNM2.AllowUpper = False
        Me.txtNounyuNM2.AutoSize = False
        Me.txtNounyuNM2.HankakuOnly = False
        Me.txtNounyuNM2.HighlightText = True
        Me.txtNounyuNM2.Location = New System.Drawing.Point(315, 160)
        Me.txtNounyuNM2.MaxLength = 50
        Me.txtNounyuNM2.Name = "txtNounyuNM2"
        Me.txtNounyuNM2.ReadOnly = True
        Me.txtNounyuNM2.Size = New System.Drawing.Size(160, 20)
        Me.txtNounyuNM2.TabIndex = 40
        Me.txtNounyuNM2.TabStop = False
        Me.txtNounyuNM2.Text = ""
        Me.txtNounyuNM2.ZenkakuOnly = False
        '
        'txtKSeikyoNM2
        '
        Me.txtKSeikyoNM2.AllowLower = False
        Me.txtKSeikyoNM2.AllowNumber = False
        Me.txtKSeikyoNM2.AllowUpper = False
        Me.txtKSeikyoNM2.AutoSize = False
        Me.txtKSeikyoNM2.HankakuOnly = False
        Me.txtKSeikyoNM2.HighlightText = True
        Me.txtKSeikyoNM2.Location = New System.Drawing.Point(315, 140)
        Me.txtKSeikyoNM2.MaxLength = 50
        Me.txtKSeikyoNM2.Name = "txtKSeikyoNM2"
        Me.txtKSeikyoNM2.ReadOnly = True
        Me.txtKSeikyoNM2.Size = New System.Drawing.Size(160, 20)
        Me.txtKSeikyoNM2.TabIndex = 39
        Me.txtKSeikyoNM2.TabStop = False
        Me.txtKSeikyoNM2.Text = ""
        Me.txtKSeikyoNM2.ZenkakuOnly = False
        '
        'txtShoNM2
        '
        Me.txtShoNM2.AllowLower = False
        Me.txtShoNM2.AllowNumber = False
        Me.txtShoNM2.AllowUpper = False
        Me.txtShoNM2.AutoSize = False
        Me.txtShoNM2.HankakuOnly = False
        Me.txtShoNM2.HighlightText = True
        Me.txtShoNM2.Location = New System.Drawing.Point(93, 180)
        Me.txtShoNM2.MaxLength = 50
        Me.txtShoNM2.Name = "txtShoNM2"
        Me.txtShoNM2.ReadOnly = True
        Me.txtShoNM2.Size = New System.Drawing.Size(382, 20)
        Me.txtShoNM2.TabIndex = 38
        Me.txtShoNM2.TabStop = False
        Me.txtShoNM2.Text = ""
        Me.txtShoNM2.ZenkakuOnly = False
        '
        'txtFreeA2
        '
        Me.txtFreeA2.AllowLower = False
        Me.txtFreeA2.AllowNumber = False
        Me.txtFreeA2.AllowUpper = False
        Me.txtFreeA2.AutoSize = False
        Me.txtFreeA2.HankakuOnly = False
        Me.txtFreeA2.HighlightText = True
        Me.txtFreeA2.Location = New System.Drawing.Point(210, 160)
        Me.txtFreeA2.MaxLength = 50
        Me.txtFreeA2.Name = "txtFreeA2"
        Me.txtFreeA2.ReadOnly = True
        Me.txtFreeA2.Size = New System.Drawing.Size(105, 20)
        Me.txtFreeA2.TabIndex = 37
        Me.txtFreeA2.TabStop = False
        Me.txtFreeA2.Text = ""
        Me.txtFreeA2.ZenkakuOnly = False
        '
        'txtNaibuCD2
        '
        Me.txtNaibuCD2.AllowLower = False
        Me.txtNaibuCD2.AllowNumber = False
        Me.txtNaibuCD2.AllowUpper = False
        Me.txtNaibuCD2.AutoSize = False
        Me.txtNaibuCD2.HankakuOnly = False
        Me.txtNaibuCD2.HighlightText = True
        Me.txtNaibuCD2.Location = New System.Drawing.Point(210, 140)
        Me.txtNaibuCD2.MaxLength = 50
        Me.txtNaibuCD2.Name = "txtNaibuCD2"
        Me.txtNaibuCD2.ReadOnly = True
        Me.txtNaibuCD2.Size = New System.Drawing.Size(105, 20)
        Me.txtNaibuCD2.TabIndex = 35
        Me.txtNaibuCD2.TabStop = False
        Me.txtNaibuCD2.Text = ""
        Me.txtNaibuCD2.ZenkakuOnly = False
        '
        'txtFreeB2
        '
        Me.txtFreeB2.AllowLower = False
        Me.txtFreeB2.AllowNumber = False
        Me.txtFreeB2.AllowUpper = False
        Me.txtFreeB2.AutoSize = False
        Me.txtFreeB2.HankakuOnly = False
        Me.txtFreeB2.HighlightText = True
        Me.txtFreeB2.Location = New System.Drawing.Point(5, 180)
        Me.txtFreeB2.MaxLength = 50
        Me.txtFreeB2.Name = "txtFreeB2"
        Me.txtFreeB2.ReadOnly = True
        Me.txtFreeB2.Size = New System.Drawing.Size(88, 20)
        Me.txtFreeB2.TabIndex = 33
        Me.txtFreeB2.TabStop = False
        Me.txtFreeB2.Text = ""
        Me.txtFreeB2.ZenkakuOnly = False
        '
        'btnSeizoubi2
        '
        Me.btnSeizoubi2.BackColor = System.Drawing.Color.LightGray
        Me.btnSeizoubi2.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSeizoubi2.ForeColor = System.Drawing.Color.Blue
        Me.btnSeizoubi2.Location = New System.Drawing.Point(4, 140)
        Me.btnSeizoubi2.Name = "btnSeizoubi2"
        Me.btnSeizoubi2.Size = New System.Drawing.Size(87, 22)
        Me.btnSeizoubi2.TabIndex = 31
        Me.btnSeizoubi2.Text = "製造日(複数行)"
        '
        'txtShoCD2
        '
        Me.txtShoCD2.AllowLower = False
        Me.txtShoCD2.AllowNumber = False
        Me.txtShoCD2.AllowUpper = False
        Me.txtShoCD2.AutoSize = False
        Me.txtShoCD2.HankakuOnly = False
        Me.txtShoCD2.HighlightText = True
        Me.txtShoCD2.Location = New System.Drawing.Point(92, 160)
        Me.txtShoCD2.MaxLength = 50
        Me.txtShoCD2.Name = "txtShoCD2"
        Me.txtShoCD2.ReadOnly = True
        Me.txtShoCD2.Size = New System.Drawing.Size(117, 20)
        Me.txtShoCD2.TabIndex = 36
        Me.txtShoCD2.TabStop = False
        Me.txtShoCD2.Text = ""
        Me.txtShoCD2.ZenkakuOnly = False
        '
        'txtTani2
        '
        Me.txtTani2.AllowLower = False
        Me.txtTani2.AllowNumber = False
        Me.txtTani2.AllowUpper = False
        Me.txtTani2.AutoSize = False
        Me.txtTani2.HankakuOnly = False
        Me.txtTani2.HighlightText = True
        Me.txtTani2.Location = New System.Drawing.Point(677, 160)
        Me.txtTani2.MaxLength = 50
        Me.txtTani2.Name = "txtTani2"
        Me.txtTani2.ReadOnly = True
        Me.txtTani2.Size = New System.Drawing.Size(77, 20)
        Me.txtTani2.TabIndex = 48
        Me.txtTani2.TabStop = False
        Me.txtTani2.Text = ""
        Me.txtTani2.ZenkakuOnly = False
        '
        'numSuryoAF1
        '
        Me.numSuryoAF1.AutoSize = False
        Me.numSuryoAF1.DecimalPlace = 2
        Me.numSuryoAF1.FormatText = "#,###.##"
        Me.numSuryoAF1.HighlightText = True
        Me.numSuryoAF1.Location = New System.Drawing.Point(860, 98)
        Me.numSuryoAF1.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoAF1.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoAF1.Name = "numSuryoAF1"
        Me.numSuryoAF1.ReadOnly = True
        Me.numSuryoAF1.Size = New System.Drawing.Size(91, 20)
        Me.numSuryoAF1.TabIndex = 30
        Me.numSuryoAF1.TabStop = False
        Me.numSuryoAF1.Text = ""
        Me.numSuryoAF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu1
        '
        Me.numTanisu1.AutoSize = False
        Me.numTanisu1.DecimalPlace = 0
        Me.numTanisu1.FormatText = "#,####"
        Me.numTanisu1.HighlightText = True
        Me.numTanisu1.Location = New System.Drawing.Point(860, 78)
        Me.numTanisu1.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu1.MinValue = New Decimal(New Integer() {99999, 0, 0, -2147483648})
        Me.numTanisu1.Name = "numTanisu1"
        Me.numTanisu1.ReadOnly = True
        Me.numTanisu1.Size = New System.Drawing.Size(91, 20)
        Me.numTanisu1.TabIndex = 2
        Me.numTanisu1.TabStop = False
        Me.numTanisu1.Text = ""
        Me.numTanisu1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkinAF1
        '
        Me.numGenkinAF1.AutoSize = False
        Me.numGenkinAF1.DecimalPlace = 2
        Me.numGenkinAF1.FormatText = "#,###.##"
        Me.numGenkinAF1.HighlightText = True
        Me.numGenkinAF1.Location = New System.Drawing.Point(754, 118)
        Me.numGenkinAF1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinAF1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinAF1.Name = "numGenkinAF1"
        Me.numGenkinAF1.ReadOnly = True
        Me.numGenkinAF1.Size = New System.Drawing.Size(106, 20)
        Me.numGenkinAF1.TabIndex = 28
        Me.numGenkinAF1.TabStop = False
        Me.numGenkinAF1.Text = ""
        Me.numGenkinAF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinAF1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkinBF1
        '
        Me.numGenkinBF1.AutoSize = False
        Me.numGenkinBF1.DecimalPlace = 2
        Me.numGenkinBF1.FormatText = "#,###.##"
        Me.numGenkinBF1.HighlightText = True
        Me.numGenkinBF1.Location = New System.Drawing.Point(754, 98)
        Me.numGenkinBF1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinBF1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinBF1.Name = "numGenkinBF1"
        Me.numGenkinBF1.ReadOnly = True
        Me.numGenkinBF1.Size = New System.Drawing.Size(106, 20)
        Me.numGenkinBF1.TabIndex = 27
        Me.numGenkinBF1.TabStop = False
        Me.numGenkinBF1.Text = ""
        Me.numGenkinBF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinBF1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan1
        '
        Me.numGentan1.AutoSize = False
        Me.numGentan1.DecimalPlace = 2
        Me.numGentan1.FormatText = "#,###.##"
        Me.numGentan1.HighlightText = True
        Me.numGentan1.Location = New System.Drawing.Point(754, 78)
        Me.numGentan1.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numGentan1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan1.Name = "numGentan1"
        Me.numGentan1.ReadOnly = True
        Me.numGentan1.Size = New System.Drawing.Size(106, 20)
        Me.numGentan1.TabIndex = 26
        Me.numGentan1.TabStop = False
        Me.numGentan1.Text = ""
        Me.numGentan1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtStatus1
        '
        Me.txtStatus1.AllowLower = False
        Me.txtStatus1.AllowNumber = False
        Me.txtStatus1.AllowUpper = False
        Me.txtStatus1.AutoSize = False
        Me.txtStatus1.HankakuOnly = False
        Me.txtStatus1.HighlightText = True
        Me.txtStatus1.Location = New System.Drawing.Point(677, 118)
        Me.txtStatus1.MaxLength = 50
        Me.txtStatus1.Name = "txtStatus1"
        Me.txtStatus1.ReadOnly = True
        Me.txtStatus1.Size = New System.Drawing.Size(77, 20)

    End Sub

#End Region

End Class
