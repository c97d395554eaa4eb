' Sets the remaining detail, label, scroll bar, toolbar and form properties, fills the status
' list, and switches the screen between search and edit modes. LPsubChangeMode calls LPsubInitForm
' on entering search mode, so the detail is cleared while the criteria stay.
Option Strict Off
Option Explicit On

' ClsPRISATRO071 の画面構成の残り: InitializeComponentPart4 (Part2 / Part3 が名前・位置を与えていない
' コントロール、スクロールバー、ツールバー、フォーム自身) と、OnLoad / LPblnReadDB が呼ぶ LPsubSetcboStatus,
' LPsubChangeMode, LPsubInitForm。明細 1・5 行目は同じ列の隣の行から 1 行 62 ドットずらして写し、見出しラベルは
' 1 行目の上 (ClsPRISATRO072 の見出しと同じ文字)。ツールバーとフォームの設定は ITAP ClsITA024.13 と同じ形。
' 状況リストは ITAP ClsITA025.7 の LPsubSetcboStatus (同じ照会画面の近い写し) と同じ読み方で cboJyoukyo に。
Partial Public Class ClsPRISATRO071

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        '
        'btnSeizoubi1
        '
        Me.btnSeizoubi1.BackColor = System.Drawing.Color.LightGray
        Me.btnSeizoubi1.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSeizoubi1.ForeColor = System.Drawing.Color.Blue
        Me.btnSeizoubi1.Location = New System.Drawing.Point(4, 78)
        Me.btnSeizoubi1.Name = "btnSeizoubi1"
        Me.btnSeizoubi1.Size = New System.Drawing.Size(87, 22)
        Me.btnSeizoubi1.Text = "製造日(複数行)"
        '
        'txtShoCD1
        '
        Me.txtShoCD1.AllowLower = False
        Me.txtShoCD1.AllowNumber = False
        Me.txtShoCD1.AllowUpper = False
        Me.txtShoCD1.AutoSize = False
        Me.txtShoCD1.HankakuOnly = False
        Me.txtShoCD1.HighlightText = True
        Me.txtShoCD1.Location = New System.Drawing.Point(92, 98)
        Me.txtShoCD1.MaxLength = 50
        Me.txtShoCD1.Name = "txtShoCD1"
        Me.txtShoCD1.ReadOnly = True
        Me.txtShoCD1.Size = New System.Drawing.Size(117, 20)
        Me.txtShoCD1.TabStop = False
        Me.txtShoCD1.Text = ""
        Me.txtShoCD1.ZenkakuOnly = False
        '
        'txtShoCD5
        '
        Me.txtShoCD5.AllowLower = False
        Me.txtShoCD5.AllowNumber = False
        Me.txtShoCD5.AllowUpper = False
        Me.txtShoCD5.AutoSize = False
        Me.txtShoCD5.HankakuOnly = False
        Me.txtShoCD5.HighlightText = True
        Me.txtShoCD5.Location = New System.Drawing.Point(93, 346)
        Me.txtShoCD5.MaxLength = 50
        Me.txtShoCD5.Name = "txtShoCD5"
        Me.txtShoCD5.ReadOnly = True
        Me.txtShoCD5.Size = New System.Drawing.Size(117, 20)
        Me.txtShoCD5.TabStop = False
        Me.txtShoCD5.Text = ""
        Me.txtShoCD5.ZenkakuOnly = False
        '
        'txtStatus5
        '
        Me.txtStatus5.AllowLower = False
        Me.txtStatus5.AllowNumber = False
        Me.txtStatus5.AllowUpper = False
        Me.txtStatus5.AutoSize = False
        Me.txtStatus5.HankakuOnly = False
        Me.txtStatus5.HighlightText = True
        Me.txtStatus5.Location = New System.Drawing.Point(677, 366)
        Me.txtStatus5.MaxLength = 50
        Me.txtStatus5.Name = "txtStatus5"
        Me.txtStatus5.ReadOnly = True
        Me.txtStatus5.Size = New System.Drawing.Size(77, 20)
        Me.txtStatus5.TabStop = False
        Me.txtStatus5.Text = ""
        Me.txtStatus5.ZenkakuOnly = False
        '
        'txtFreeB1
        '
        Me.txtFreeB1.AllowLower = False
        Me.txtFreeB1.AllowNumber = False
        Me.txtFreeB1.AllowUpper = False
        Me.txtFreeB1.AutoSize = False
        Me.txtFreeB1.HankakuOnly = False
        Me.txtFreeB1.HighlightText = True
        Me.txtFreeB1.Location = New System.Drawing.Point(5, 118)
        Me.txtFreeB1.MaxLength = 50
        Me.txtFreeB1.Name = "txtFreeB1"
        Me.txtFreeB1.ReadOnly = True
        Me.txtFreeB1.Size = New System.Drawing.Size(88, 20)
        Me.txtFreeB1.TabStop = False
        Me.txtFreeB1.Text = ""
        Me.txtFreeB1.ZenkakuOnly = False
        '
        'txtFreeB5
        '
        Me.txtFreeB5.AllowLower = False
        Me.txtFreeB5.AllowNumber = False
        Me.txtFreeB5.AllowUpper = False
        Me.txtFreeB5.AutoSize = False
        Me.txtFreeB5.HankakuOnly = False
        Me.txtFreeB5.HighlightText = True
        Me.txtFreeB5.Location = New System.Drawing.Point(5, 366)
        Me.txtFreeB5.MaxLength = 50
        Me.txtFreeB5.Name = "txtFreeB5"
        Me.txtFreeB5.ReadOnly = True
        Me.txtFreeB5.Size = New System.Drawing.Size(88, 20)
        Me.txtFreeB5.TabStop = False
        Me.txtFreeB5.Text = ""
        Me.txtFreeB5.ZenkakuOnly = False
        '
        'numGenkinAF5
        '
        Me.numGenkinAF5.AutoSize = False
        Me.numGenkinAF5.DecimalPlace = 2
        Me.numGenkinAF5.FormatText = "#,###.##"
        Me.numGenkinAF5.HighlightText = True
        Me.numGenkinAF5.Location = New System.Drawing.Point(754, 366)
        Me.numGenkinAF5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinAF5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinAF5.Name = "numGenkinAF5"
        Me.numGenkinAF5.ReadOnly = True
        Me.numGenkinAF5.Size = New System.Drawing.Size(106, 20)
        Me.numGenkinAF5.TabStop = False
        Me.numGenkinAF5.Text = ""
        Me.numGenkinAF5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinAF5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGenkinBF5
        '
        Me.numGenkinBF5.AutoSize = False
        Me.numGenkinBF5.DecimalPlace = 2
        Me.numGenkinBF5.FormatText = "#,###.##"
        Me.numGenkinBF5.HighlightText = True
        Me.numGenkinBF5.Location = New System.Drawing.Point(754, 346)
        Me.numGenkinBF5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.numGenkinBF5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.numGenkinBF5.Name = "numGenkinBF5"
        Me.numGenkinBF5.ReadOnly = True
        Me.numGenkinBF5.Size = New System.Drawing.Size(106, 20)
        Me.numGenkinBF5.TabStop = False
        Me.numGenkinBF5.Text = ""
        Me.numGenkinBF5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGenkinBF5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numGentan5
        '
        Me.numGentan5.AutoSize = False
        Me.numGentan5.DecimalPlace = 2
        Me.numGentan5.FormatText = "#,###.##"
        Me.numGentan5.HighlightText = True
        Me.numGentan5.Location = New System.Drawing.Point(754, 326)
        Me.numGentan5.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numGentan5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numGentan5.Name = "numGentan5"
        Me.numGentan5.ReadOnly = True
        Me.numGentan5.Size = New System.Drawing.Size(106, 20)
        Me.numGentan5.TabStop = False
        Me.numGentan5.Text = ""
        Me.numGentan5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numGentan5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisuBF1
        '
        Me.numTanisuBF1.AutoSize = False
        Me.numTanisuBF1.DecimalPlace = 3
        Me.numTanisuBF1.FormatText = "#,###.###"
        Me.numTanisuBF1.HighlightText = True
        Me.numTanisuBF1.Location = New System.Drawing.Point(475, 118)
        Me.numTanisuBF1.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisuBF1.MinValue = New Decimal(New Integer() {99999, 0, 0, -2147483648})
        Me.numTanisuBF1.Name = "numTanisuBF1"
        Me.numTanisuBF1.ReadOnly = True
        Me.numTanisuBF1.Size = New System.Drawing.Size(101, 20)
        Me.numTanisuBF1.TabStop = False
        Me.numTanisuBF1.Text = ""
        Me.numTanisuBF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisuBF1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisuBF5
        '
        Me.numTanisuBF5.AutoSize = False
        Me.numTanisuBF5.DecimalPlace = 3
        Me.numTanisuBF5.FormatText = "#,###.###"
        Me.numTanisuBF5.HighlightText = True
        Me.numTanisuBF5.Location = New System.Drawing.Point(475, 366)
        Me.numTanisuBF5.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisuBF5.MinValue = New Decimal(New Integer() {99999, 0, 0, -2147483648})
        Me.numTanisuBF5.Name = "numTanisuBF5"
        Me.numTanisuBF5.ReadOnly = True
        Me.numTanisuBF5.Size = New System.Drawing.Size(101, 20)
        Me.numTanisuBF5.TabStop = False
        Me.numTanisuBF5.Text = ""
        Me.numTanisuBF5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisuBF5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoBF1
        '
        Me.numSuryoBF1.AutoSize = False
        Me.numSuryoBF1.DecimalPlace = 2
        Me.numSuryoBF1.FormatText = "#,###.##"
        Me.numSuryoBF1.HighlightText = True
        Me.numSuryoBF1.Location = New System.Drawing.Point(576, 118)
        Me.numSuryoBF1.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoBF1.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoBF1.Name = "numSuryoBF1"
        Me.numSuryoBF1.ReadOnly = True
        Me.numSuryoBF1.Size = New System.Drawing.Size(101, 20)
        Me.numSuryoBF1.TabStop = False
        Me.numSuryoBF1.Text = ""
        Me.numSuryoBF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numSuryoBF5
        '
        Me.numSuryoBF5.AutoSize = False
        Me.numSuryoBF5.DecimalPlace = 2
        Me.numSuryoBF5.FormatText = "#,###.##"
        Me.numSuryoBF5.HighlightText = True
        Me.numSuryoBF5.Location = New System.Drawing.Point(576, 366)
        Me.numSuryoBF5.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoBF5.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoBF5.Name = "numSuryoBF5"
        Me.numSuryoBF5.ReadOnly = True
        Me.numSuryoBF5.Size = New System.Drawing.Size(101, 20)
        Me.numSuryoBF5.TabStop = False
        Me.numSuryoBF5.Text = ""
        Me.numSuryoBF5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoBF5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtNounyuNM1
        '
        Me.txtNounyuNM1.AllowLower = False
        Me.txtNounyuNM1.AllowNumber = False
        Me.txtNounyuNM1.AllowUpper = False
        Me.txtNounyuNM1.AutoSize = False
        Me.txtNounyuNM1.HankakuOnly = False
        Me.txtNounyuNM1.HighlightText = True
        Me.txtNounyuNM1.Location = New System.Drawing.Point(315, 98)
        Me.txtNounyuNM1.MaxLength = 50
        Me.txtNounyuNM1.Name = "txtNounyuNM1"
        Me.txtNounyuNM1.ReadOnly = True
        Me.txtNounyuNM1.Size = New System.Drawing.Size(160, 20)
        Me.txtNounyuNM1.TabStop = False
        Me.txtNounyuNM1.Text = ""
        Me.txtNounyuNM1.ZenkakuOnly = False
        '
        'txtKSeikyoNM1
        '
        Me.txtKSeikyoNM1.AllowLower = False
        Me.txtKSeikyoNM1.AllowNumber = False
        Me.txtKSeikyoNM1.AllowUpper = False
        Me.txtKSeikyoNM1.AutoSize = False
        Me.txtKSeikyoNM1.HankakuOnly = False
        Me.txtKSeikyoNM1.HighlightText = True
        Me.txtKSeikyoNM1.Location = New System.Drawing.Point(315, 78)
        Me.txtKSeikyoNM1.MaxLength = 50
        Me.txtKSeikyoNM1.Name = "txtKSeikyoNM1"
        Me.txtKSeikyoNM1.ReadOnly = True
        Me.txtKSeikyoNM1.Size = New System.Drawing.Size(160, 20)
        Me.txtKSeikyoNM1.TabStop = False
        Me.txtKSeikyoNM1.Text = ""
        Me.txtKSeikyoNM1.ZenkakuOnly = False
        '
        'txtShoNM1
        '
        Me.txtShoNM1.AllowLower = False
        Me.txtShoNM1.AllowNumber = False
        Me.txtShoNM1.AllowUpper = False
        Me.txtShoNM1.AutoSize = False
        Me.txtShoNM1.HankakuOnly = False
        Me.txtShoNM1.HighlightText = True
        Me.txtShoNM1.Location = New System.Drawing.Point(93, 118)
        Me.txtShoNM1.MaxLength = 50
        Me.txtShoNM1.Name = "txtShoNM1"
        Me.txtShoNM1.ReadOnly = True
        Me.txtShoNM1.Size = New System.Drawing.Size(382, 20)
        Me.txtShoNM1.TabStop = False
        Me.txtShoNM1.Text = ""
        Me.txtShoNM1.ZenkakuOnly = False
        '
        'txtFreeA1
        '
        Me.txtFreeA1.AllowLower = False
        Me.txtFreeA1.AllowNumber = False
        Me.txtFreeA1.AllowUpper = False
        Me.txtFreeA1.AutoSize = False
        Me.txtFreeA1.HankakuOnly = False
        Me.txtFreeA1.HighlightText = True
        Me.txtFreeA1.Location = New System.Drawing.Point(210, 98)
        Me.txtFreeA1.MaxLength = 50
        Me.txtFreeA1.Name = "txtFreeA1"
        Me.txtFreeA1.ReadOnly = True
        Me.txtFreeA1.Size = New System.Drawing.Size(105, 20)
        Me.txtFreeA1.TabStop = False
        Me.txtFreeA1.Text = ""
        Me.txtFreeA1.ZenkakuOnly = False
        '
        'txtNaibuCD1
        '
        Me.txtNaibuCD1.AllowLower = False
        Me.txtNaibuCD1.AllowNumber = False
        Me.txtNaibuCD1.AllowUpper = False
        Me.txtNaibuCD1.AutoSize = False
        Me.txtNaibuCD1.HankakuOnly = False
        Me.txtNaibuCD1.HighlightText = True
        Me.txtNaibuCD1.Location = New System.Drawing.Point(210, 78)
        Me.txtNaibuCD1.MaxLength = 50
        Me.txtNaibuCD1.Name = "txtNaibuCD1"
        Me.txtNaibuCD1.ReadOnly = True
        Me.txtNaibuCD1.Size = New System.Drawing.Size(105, 20)
        Me.txtNaibuCD1.TabStop = False
        Me.txtNaibuCD1.Text = ""
        Me.txtNaibuCD1.ZenkakuOnly = False
        '
        'txtNounyuNM5
        '
        Me.txtNounyuNM5.AllowLower = False
        Me.txtNounyuNM5.AllowNumber = False
        Me.txtNounyuNM5.AllowUpper = False
        Me.txtNounyuNM5.AutoSize = False
        Me.txtNounyuNM5.HankakuOnly = False
        Me.txtNounyuNM5.HighlightText = True
        Me.txtNounyuNM5.Location = New System.Drawing.Point(315, 346)
        Me.txtNounyuNM5.MaxLength = 50
        Me.txtNounyuNM5.Name = "txtNounyuNM5"
        Me.txtNounyuNM5.ReadOnly = True
        Me.txtNounyuNM5.Size = New System.Drawing.Size(160, 20)
        Me.txtNounyuNM5.TabStop = False
        Me.txtNounyuNM5.Text = ""
        Me.txtNounyuNM5.ZenkakuOnly = False
        '
        'txtKSeikyoNM5
        '
        Me.txtKSeikyoNM5.AllowLower = False
        Me.txtKSeikyoNM5.AllowNumber = False
        Me.txtKSeikyoNM5.AllowUpper = False
        Me.txtKSeikyoNM5.AutoSize = False
        Me.txtKSeikyoNM5.HankakuOnly = False
        Me.txtKSeikyoNM5.HighlightText = True
        Me.txtKSeikyoNM5.Location = New System.Drawing.Point(315, 326)
        Me.txtKSeikyoNM5.MaxLength = 50
        Me.txtKSeikyoNM5.Name = "txtKSeikyoNM5"
        Me.txtKSeikyoNM5.ReadOnly = True
        Me.txtKSeikyoNM5.Size = New System.Drawing.Size(160, 20)
        Me.txtKSeikyoNM5.TabStop = False
        Me.txtKSeikyoNM5.Text = ""
        Me.txtKSeikyoNM5.ZenkakuOnly = False
        '
        'txtShoNM5
        '
        Me.txtShoNM5.AllowLower = False
        Me.txtShoNM5.AllowNumber = False
        Me.txtShoNM5.AllowUpper = False
        Me.txtShoNM5.AutoSize = False
        Me.txtShoNM5.HankakuOnly = False
        Me.txtShoNM5.HighlightText = True
        Me.txtShoNM5.Location = New System.Drawing.Point(93, 366)
        Me.txtShoNM5.MaxLength = 50
        Me.txtShoNM5.Name = "txtShoNM5"
        Me.txtShoNM5.ReadOnly = True
        Me.txtShoNM5.Size = New System.Drawing.Size(382, 20)
        Me.txtShoNM5.TabStop = False
        Me.txtShoNM5.Text = ""
        Me.txtShoNM5.ZenkakuOnly = False
        '
        'txtFreeA5
        '
        Me.txtFreeA5.AllowLower = False
        Me.txtFreeA5.AllowNumber = False
        Me.txtFreeA5.AllowUpper = False
        Me.txtFreeA5.AutoSize = False
        Me.txtFreeA5.HankakuOnly = False
        Me.txtFreeA5.HighlightText = True
        Me.txtFreeA5.Location = New System.Drawing.Point(210, 346)
        Me.txtFreeA5.MaxLength = 50
        Me.txtFreeA5.Name = "txtFreeA5"
        Me.txtFreeA5.ReadOnly = True
        Me.txtFreeA5.Size = New System.Drawing.Size(105, 20)
        Me.txtFreeA5.TabStop = False
        Me.txtFreeA5.Text = ""
        Me.txtFreeA5.ZenkakuOnly = False
        '
        'txtNaibuCD5
        '
        Me.txtNaibuCD5.AllowLower = False
        Me.txtNaibuCD5.AllowNumber = False
        Me.txtNaibuCD5.AllowUpper = False
        Me.txtNaibuCD5.AutoSize = False
        Me.txtNaibuCD5.HankakuOnly = False
        Me.txtNaibuCD5.HighlightText = True
        Me.txtNaibuCD5.Location = New System.Drawing.Point(210, 326)
        Me.txtNaibuCD5.MaxLength = 50
        Me.txtNaibuCD5.Name = "txtNaibuCD5"
        Me.txtNaibuCD5.ReadOnly = True
        Me.txtNaibuCD5.Size = New System.Drawing.Size(105, 20)
        Me.txtNaibuCD5.TabStop = False
        Me.txtNaibuCD5.Text = ""
        Me.txtNaibuCD5.ZenkakuOnly = False
        '
        'txtKSeikyoCD1
        '
        Me.txtKSeikyoCD1.AllowLower = False
        Me.txtKSeikyoCD1.AllowNumber = False
        Me.txtKSeikyoCD1.AllowUpper = False
        Me.txtKSeikyoCD1.AutoSize = False
        Me.txtKSeikyoCD1.HankakuOnly = False
        Me.txtKSeikyoCD1.HighlightText = True
        Me.txtKSeikyoCD1.Location = New System.Drawing.Point(475, 78)
        Me.txtKSeikyoCD1.MaxLength = 50
        Me.txtKSeikyoCD1.Name = "txtKSeikyoCD1"
        Me.txtKSeikyoCD1.ReadOnly = True
        Me.txtKSeikyoCD1.Size = New System.Drawing.Size(101, 20)
        Me.txtKSeikyoCD1.TabStop = False
        Me.txtKSeikyoCD1.Text = ""
        Me.txtKSeikyoCD1.ZenkakuOnly = False
        '
        'txtKSeikyoCD5
        '
        Me.txtKSeikyoCD5.AllowLower = False
        Me.txtKSeikyoCD5.AllowNumber = False
        Me.txtKSeikyoCD5.AllowUpper = False
        Me.txtKSeikyoCD5.AutoSize = False
        Me.txtKSeikyoCD5.HankakuOnly = False
        Me.txtKSeikyoCD5.HighlightText = True
        Me.txtKSeikyoCD5.Location = New System.Drawing.Point(475, 326)
        Me.txtKSeikyoCD5.MaxLength = 50
        Me.txtKSeikyoCD5.Name = "txtKSeikyoCD5"
        Me.txtKSeikyoCD5.ReadOnly = True
        Me.txtKSeikyoCD5.Size = New System.Drawing.Size(101, 20)
        Me.txtKSeikyoCD5.TabStop = False
        Me.txtKSeikyoCD5.Text = ""
        Me.txtKSeikyoCD5.ZenkakuOnly = False
        '
        'txtMise1
        '
        Me.txtMise1.AllowLower = False
        Me.txtMise1.AllowNumber = False
        Me.txtMise1.AllowUpper = False
        Me.txtMise1.AutoSize = False
        Me.txtMise1.HankakuOnly = False
        Me.txtMise1.HighlightText = True
        Me.txtMise1.Location = New System.Drawing.Point(576, 78)
        Me.txtMise1.MaxLength = 50
        Me.txtMise1.Name = "txtMise1"
        Me.txtMise1.ReadOnly = True
        Me.txtMise1.Size = New System.Drawing.Size(101, 20)
        Me.txtMise1.TabStop = False
        Me.txtMise1.Text = ""
        Me.txtMise1.ZenkakuOnly = False
        '
        'txtMise5
        '
        Me.txtMise5.AllowLower = False
        Me.txtMise5.AllowNumber = False
        Me.txtMise5.AllowUpper = False
        Me.txtMise5.AutoSize = False
        Me.txtMise5.HankakuOnly = False
        Me.txtMise5.HighlightText = True
        Me.txtMise5.Location = New System.Drawing.Point(576, 326)
        Me.txtMise5.MaxLength = 50
        Me.txtMise5.Name = "txtMise5"
        Me.txtMise5.ReadOnly = True
        Me.txtMise5.Size = New System.Drawing.Size(101, 20)
        Me.txtMise5.TabStop = False
        Me.txtMise5.Text = ""
        Me.txtMise5.ZenkakuOnly = False
        '
        'txtKaiinjigyo1
        '
        Me.txtKaiinjigyo1.AllowLower = False
        Me.txtKaiinjigyo1.AllowNumber = False
        Me.txtKaiinjigyo1.AllowUpper = False
        Me.txtKaiinjigyo1.AutoSize = False
        Me.txtKaiinjigyo1.HankakuOnly = False
        Me.txtKaiinjigyo1.HighlightText = True
        Me.txtKaiinjigyo1.Location = New System.Drawing.Point(576, 98)
        Me.txtKaiinjigyo1.MaxLength = 50
        Me.txtKaiinjigyo1.Name = "txtKaiinjigyo1"
        Me.txtKaiinjigyo1.ReadOnly = True
        Me.txtKaiinjigyo1.Size = New System.Drawing.Size(101, 20)
        Me.txtKaiinjigyo1.TabStop = False
        Me.txtKaiinjigyo1.Text = ""
        Me.txtKaiinjigyo1.ZenkakuOnly = False
        '
        'txtNounyuCD1
        '
        Me.txtNounyuCD1.AllowLower = False
        Me.txtNounyuCD1.AllowNumber = False
        Me.txtNounyuCD1.AllowUpper = False
        Me.txtNounyuCD1.AutoSize = False
        Me.txtNounyuCD1.HankakuOnly = False
        Me.txtNounyuCD1.HighlightText = True
        Me.txtNounyuCD1.Location = New System.Drawing.Point(475, 98)
        Me.txtNounyuCD1.MaxLength = 50
        Me.txtNounyuCD1.Name = "txtNounyuCD1"
        Me.txtNounyuCD1.ReadOnly = True
        Me.txtNounyuCD1.Size = New System.Drawing.Size(101, 20)
        Me.txtNounyuCD1.TabStop = False
        Me.txtNounyuCD1.Text = ""
        Me.txtNounyuCD1.ZenkakuOnly = False
        '
        'txtKaiinjigyo5
        '
        Me.txtKaiinjigyo5.AllowLower = False
        Me.txtKaiinjigyo5.AllowNumber = False
        Me.txtKaiinjigyo5.AllowUpper = False
        Me.txtKaiinjigyo5.AutoSize = False
        Me.txtKaiinjigyo5.HankakuOnly = False
        Me.txtKaiinjigyo5.HighlightText = True
        Me.txtKaiinjigyo5.Location = New System.Drawing.Point(576, 346)
        Me.txtKaiinjigyo5.MaxLength = 50
        Me.txtKaiinjigyo5.Name = "txtKaiinjigyo5"
        Me.txtKaiinjigyo5.ReadOnly = True
        Me.txtKaiinjigyo5.Size = New System.Drawing.Size(101, 20)
        Me.txtKaiinjigyo5.TabStop = False
        Me.txtKaiinjigyo5.Text = ""
        Me.txtKaiinjigyo5.ZenkakuOnly = False
        '
        'txtNounyuCD5
        '
        Me.txtNounyuCD5.AllowLower = False
        Me.txtNounyuCD5.AllowNumber = False
        Me.txtNounyuCD5.AllowUpper = False
        Me.txtNounyuCD5.AutoSize = False
        Me.txtNounyuCD5.HankakuOnly = False
        Me.txtNounyuCD5.HighlightText = True
        Me.txtNounyuCD5.Location = New System.Drawing.Point(475, 346)
        Me.txtNounyuCD5.MaxLength = 50
        Me.txtNounyuCD5.Name = "txtNounyuCD5"
        Me.txtNounyuCD5.ReadOnly = True
        Me.txtNounyuCD5.Size = New System.Drawing.Size(101, 20)
        Me.txtNounyuCD5.TabStop = False
        Me.txtNounyuCD5.Text = ""
        Me.txtNounyuCD5.ZenkakuOnly = False
        '
        'numIrisu1
        '
        Me.numIrisu1.AutoSize = False
        Me.numIrisu1.DecimalPlace = 2
        Me.numIrisu1.FormatText = "#,###"
        Me.numIrisu1.HighlightText = True
        Me.numIrisu1.Location = New System.Drawing.Point(677, 78)
        Me.numIrisu1.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numIrisu1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu1.Name = "numIrisu1"
        Me.numIrisu1.ReadOnly = True
        Me.numIrisu1.Size = New System.Drawing.Size(77, 20)
        Me.numIrisu1.TabStop = False
        Me.numIrisu1.Text = ""
        Me.numIrisu1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtTani1
        '
        Me.txtTani1.AllowLower = False
        Me.txtTani1.AllowNumber = False
        Me.txtTani1.AllowUpper = False
        Me.txtTani1.AutoSize = False
        Me.txtTani1.HankakuOnly = False
        Me.txtTani1.HighlightText = True
        Me.txtTani1.Location = New System.Drawing.Point(677, 98)
        Me.txtTani1.MaxLength = 50
        Me.txtTani1.Name = "txtTani1"
        Me.txtTani1.ReadOnly = True
        Me.txtTani1.Size = New System.Drawing.Size(77, 20)
        Me.txtTani1.TabStop = False
        Me.txtTani1.Text = ""
        Me.txtTani1.ZenkakuOnly = False
        '
        'numIrisu5
        '
        Me.numIrisu5.AutoSize = False
        Me.numIrisu5.DecimalPlace = 2
        Me.numIrisu5.FormatText = "#,###"
        Me.numIrisu5.HighlightText = True
        Me.numIrisu5.Location = New System.Drawing.Point(677, 326)
        Me.numIrisu5.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numIrisu5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.numIrisu5.Name = "numIrisu5"
        Me.numIrisu5.ReadOnly = True
        Me.numIrisu5.Size = New System.Drawing.Size(77, 20)
        Me.numIrisu5.TabStop = False
        Me.numIrisu5.Text = ""
        Me.numIrisu5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numIrisu5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtTani5
        '
        Me.txtTani5.AllowLower = False
        Me.txtTani5.AllowNumber = False
        Me.txtTani5.AllowUpper = False
        Me.txtTani5.AutoSize = False
        Me.txtTani5.HankakuOnly = False
        Me.txtTani5.HighlightText = True
        Me.txtTani5.Location = New System.Drawing.Point(677, 346)
        Me.txtTani5.MaxLength = 50
        Me.txtTani5.Name = "txtTani5"
        Me.txtTani5.ReadOnly = True
        Me.txtTani5.Size = New System.Drawing.Size(77, 20)
        Me.txtTani5.TabStop = False
        Me.txtTani5.Text = ""
        Me.txtTani5.ZenkakuOnly = False
        '
        'numSuryoAF5
        '
        Me.numSuryoAF5.AutoSize = False
        Me.numSuryoAF5.DecimalPlace = 2
        Me.numSuryoAF5.FormatText = "#,###.##"
        Me.numSuryoAF5.HighlightText = True
        Me.numSuryoAF5.Location = New System.Drawing.Point(860, 346)
        Me.numSuryoAF5.MaxValue = New Decimal(New Integer() {1215752191, 23, 0, 131072})
        Me.numSuryoAF5.MinValue = New Decimal(New Integer() {1215752191, 23, 0, -2147352576})
        Me.numSuryoAF5.Name = "numSuryoAF5"
        Me.numSuryoAF5.ReadOnly = True
        Me.numSuryoAF5.Size = New System.Drawing.Size(91, 20)
        Me.numSuryoAF5.TabStop = False
        Me.numSuryoAF5.Text = ""
        Me.numSuryoAF5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numSuryoAF5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'numTanisu5
        '
        Me.numTanisu5.AutoSize = False
        Me.numTanisu5.DecimalPlace = 2
        Me.numTanisu5.FormatText = "##,###"
        Me.numTanisu5.HighlightText = True
        Me.numTanisu5.Location = New System.Drawing.Point(860, 326)
        Me.numTanisu5.MaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numTanisu5.MinValue = New Decimal(New Integer() {99999, 0, 0, -2147483648})
        Me.numTanisu5.Name = "numTanisu5"
        Me.numTanisu5.ReadOnly = True
        Me.numTanisu5.Size = New System.Drawing.Size(91, 20)
        Me.numTanisu5.TabStop = False
        Me.numTanisu5.Text = ""
        Me.numTanisu5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.numTanisu5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'lblSuryoAF
        '
        Me.lblSuryoAF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSuryoAF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSuryoAF.Location = New System.Drawing.Point(860, 36)
        Me.lblSuryoAF.Name = "lblSuryoAF"
        Me.lblSuryoAF.Size = New System.Drawing.Size(91, 19)
        Me.lblSuryoAF.Text = "訂正後数量"
        Me.lblSuryoAF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGentan
        '
        Me.lblGentan.BackColor = System.Drawing.Color.PowderBlue
        Me.lblGentan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGentan.Location = New System.Drawing.Point(754, 16)
        Me.lblGentan.Name = "lblGentan"
        Me.lblGentan.Size = New System.Drawing.Size(106, 19)
        Me.lblGentan.Text = "日生協原単価"
        Me.lblGentan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIrisu
        '
        Me.lblIrisu.BackColor = System.Drawing.Color.PowderBlue
        Me.lblIrisu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIrisu.Location = New System.Drawing.Point(677, 16)
        Me.lblIrisu.Name = "lblIrisu"
        Me.lblIrisu.Size = New System.Drawing.Size(77, 19)
        Me.lblIrisu.Text = "入数"
        Me.lblIrisu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblFreeA
        '
        Me.lblFreeA.BackColor = System.Drawing.Color.PowderBlue
        Me.lblFreeA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFreeA.Location = New System.Drawing.Point(210, 36)
        Me.lblFreeA.Name = "lblFreeA"
        Me.lblFreeA.Size = New System.Drawing.Size(105, 19)
        Me.lblFreeA.Text = "FreeA"
        Me.lblFreeA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJanCD
        '
        Me.lblJanCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblJanCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblJanCD.Location = New System.Drawing.Point(93, 16)
        Me.lblJanCD.Name = "lblJanCD"
        Me.lblJanCD.Size = New System.Drawing.Size(117, 19)
        Me.lblJanCD.Text = "商品(JAN)ｺｰﾄﾞ"
        Me.lblJanCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNaibuCD
        '
        Me.lblNaibuCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNaibuCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNaibuCD.Location = New System.Drawing.Point(210, 16)
        Me.lblNaibuCD.Name = "lblNaibuCD"
        Me.lblNaibuCD.Size = New System.Drawing.Size(105, 19)
        Me.lblNaibuCD.Text = "内部商品ｺｰﾄﾞ"
        Me.lblNaibuCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShoCD
        '
        Me.lblShoCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblShoCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblShoCD.Location = New System.Drawing.Point(92, 36)
        Me.lblShoCD.Name = "lblShoCD"
        Me.lblShoCD.Size = New System.Drawing.Size(117, 19)
        Me.lblShoCD.Text = "日生協商品ｺｰﾄﾞ"
        Me.lblShoCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKSeikyoNM
        '
        Me.lblKSeikyoNM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKSeikyoNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKSeikyoNM.Location = New System.Drawing.Point(315, 16)
        Me.lblKSeikyoNM.Name = "lblKSeikyoNM"
        Me.lblKSeikyoNM.Size = New System.Drawing.Size(160, 19)
        Me.lblKSeikyoNM.Text = "会員生協名"
        Me.lblKSeikyoNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKSeikyoCD
        '
        Me.lblKSeikyoCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKSeikyoCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKSeikyoCD.Location = New System.Drawing.Point(475, 16)
        Me.lblKSeikyoCD.Name = "lblKSeikyoCD"
        Me.lblKSeikyoCD.Size = New System.Drawing.Size(101, 19)
        Me.lblKSeikyoCD.Text = "発注生協ｺｰﾄﾞ"
        Me.lblKSeikyoCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNounyuCD
        '
        Me.lblNounyuCD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNounyuCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyuCD.Location = New System.Drawing.Point(475, 36)
        Me.lblNounyuCD.Name = "lblNounyuCD"
        Me.lblNounyuCD.Size = New System.Drawing.Size(101, 19)
        Me.lblNounyuCD.Text = "納入先ｺｰﾄﾞ"
        Me.lblNounyuCD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKaiinjigyo
        '
        Me.lblKaiinjigyo.BackColor = System.Drawing.Color.PowderBlue
        Me.lblKaiinjigyo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKaiinjigyo.Location = New System.Drawing.Point(576, 36)
        Me.lblKaiinjigyo.Name = "lblKaiinjigyo"
        Me.lblKaiinjigyo.Size = New System.Drawing.Size(101, 19)
        Me.lblKaiinjigyo.Text = "会員事業所ｺｰﾄﾞ"
        Me.lblKaiinjigyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMise
        '
        Me.lblMise.BackColor = System.Drawing.Color.PowderBlue
        Me.lblMise.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMise.Location = New System.Drawing.Point(576, 16)
        Me.lblMise.Name = "lblMise"
        Me.lblMise.Size = New System.Drawing.Size(101, 19)
        Me.lblMise.Text = "発注事業所ｺｰﾄﾞ"
        Me.lblMise.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTani
        '
        Me.lblTani.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTani.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTani.Location = New System.Drawing.Point(677, 36)
        Me.lblTani.Name = "lblTani"
        Me.lblTani.Size = New System.Drawing.Size(77, 19)
        Me.lblTani.Text = "単位区分"
        Me.lblTani.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanisu
        '
        Me.lblTanisu.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTanisu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTanisu.Location = New System.Drawing.Point(860, 16)
        Me.lblTanisu.Name = "lblTanisu"
        Me.lblTanisu.Size = New System.Drawing.Size(91, 19)
        Me.lblTanisu.Text = "訂正後単位数"
        Me.lblTanisu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblGenkinBF
        '
        Me.lblGenkinBF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblGenkinBF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGenkinBF.Location = New System.Drawing.Point(754, 36)
        Me.lblGenkinBF.Name = "lblGenkinBF"
        Me.lblGenkinBF.Size = New System.Drawing.Size(106, 19)
        Me.lblGenkinBF.Text = "日生協原価金額"
        Me.lblGenkinBF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNounyuNM
        '
        Me.lblNounyuNM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNounyuNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNounyuNM.Location = New System.Drawing.Point(315, 36)
        Me.lblNounyuNM.Name = "lblNounyuNM"
        Me.lblNounyuNM.Size = New System.Drawing.Size(160, 19)
        Me.lblNounyuNM.Text = "納入先名"
        Me.lblNounyuNM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSeizoubi
        '
        Me.lblSeizoubi.BackColor = System.Drawing.Color.PowderBlue
        Me.lblSeizoubi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSeizoubi.Location = New System.Drawing.Point(4, 16)
        Me.lblSeizoubi.Name = "lblSeizoubi"
        Me.lblSeizoubi.Size = New System.Drawing.Size(87, 19)
        Me.lblSeizoubi.Text = "製造日"
        Me.lblSeizoubi.TextAlign = System.Drawing.ContentAlignment.MiddleCenter

        '
        'ctlVScrollBar
        '
        Me.ctlVScrollBar.Location = New System.Drawing.Point(948, 78)
        Me.ctlVScrollBar.Name = "ctlVScrollBar"
        Me.ctlVScrollBar.Size = New System.Drawing.Size(17, 434)
        Me.ctlVScrollBar.Visible = False
        '
        'ctlToolBar / ctlToolBar_Exit
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.tbbCommit.ImageIndex = 2
        Me.tbbCommit.Text = "更新"
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbCommit})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.Size = New System.Drawing.Size(64, 52)
        Me.tbbExit.ImageIndex = 3
        Me.tbbExit.Text = "閉じる"
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(936, 0)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(48, 52)
        '
        'ClsPRISATRO071
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(992, 723)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlPanel, Me.ctlToolBar})
        Me.MaximizeBox = False
        Me.Name = c_STRMODCONF
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = c_STRMODCONF
        Me.ctlPanel.ResumeLayout(False)
        Me.grpCriteria.ResumeLayout(False)
        Me.grpDetail.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    '状況コンボ (空白 = すべて、以降は設定 COMBSET / JYOUKYO の値) と StatusList (KEY2 順: LPblnReadDB が 0 / 1 番目で絞る)
    Private Sub LPsubSetcboStatus()
        Dim drRows() As DataRow

        StatusList.Clear()
        cboJyoukyo.Items.Clear()
        ' The leading blank entry means no status filter, and sorting on key2 keeps the combo
        ' items and StatusList in the same order.
        cboJyoukyo.Items.Add(Space(10))
        drRows = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'COMBSET' and Key1 = 'JYOUKYO'", "key2 ASC")
        For Each dr As DataRow In drRows
            cboJyoukyo.Items.Add(dr.Item("Value"))
            StatusList.Add(dr.Item("Key2"), dr.Item("Value"))
        Next
        cboJyoukyo.SelectedIndex = 0
    End Sub

    '画面モード: c_INTKENSAKU (照会: 条件のみ入力、明細は読むだけ) / c_INTSYUSEI (修正: 明細と更新ボタンが有効)
    Private Sub LPsubChangeMode(ByVal intNextGamenMode As Integer, ByVal intNextStartRow As Integer)
        Select Case intNextGamenMode
            Case c_INTKENSAKU
                grpCriteria.Enabled = True
                grpDetail.Enabled = False
                tbbCommit.Enabled = False
                LPsubInitForm()
                blnChange = False
            ' Edit mode leaves grpCriteria and blnChange as they are.
            Case c_INTSYUSEI
                grpDetail.Enabled = True
                tbbCommit.Enabled = True
        End Select
        intGamenMode = intNextGamenMode
        intStartRow = intNextStartRow
    End Sub

    '明細の表示を消す (検索条件は残す)
    Private Sub LPsubInitForm()
        For Each ctl As Control In grpDetail.Controls
            ' Only ClsITY011 and ClsITY012 controls are reset, and other controls in grpDetail
            ' keep their state.
            If TypeOf ctl Is ITYP.ClsITY011 Then
                ctl.Text = String.Empty
            ElseIf TypeOf ctl Is ITYP.ClsITY012 Then
                CType(ctl, ITYP.ClsITY012).ValueText = 0
            End If
        Next
        ctlVScrollBar.Visible = False
    End Sub

End Class
