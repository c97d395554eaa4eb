Partial Public Class FrmBaseDetailsIP
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        '
        'cmbColG11
        '
        Me.cmbColG11.Tag = "cmbColG"
        Me.cmbColG11.Text = "0"
        Me.cmbColG11.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.cmbColG11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG11.ZenkakuOnly = False
        '
        'cmbColG12
        '
        Me.cmbColG12.AllowLower = False
        Me.cmbColG12.AllowNumber = False
        Me.cmbColG12.AllowUpper = False
        Me.cmbColG12.DecimalPlace = 0
        Me.cmbColG12.FormatText = ""
        Me.cmbColG12.Fraction_Mode = False
        Me.cmbColG12.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.cmbColG12.HankakuOnly = False
        Me.cmbColG12.HighlightText = True
        Me.cmbColG12.Location = New System.Drawing.Point(432, 245)
        Me.cmbColG12.MaxLength = 30
        Me.cmbColG12.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG12.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG12.MustBe = False
        Me.cmbColG12.Name = "cmbColG12"
        Me.cmbColG12.ObjectJpName = ""
        Me.cmbColG12.PressSearchMode = GrapeCity.Win.Editors.ButtonPressModeConstants.Normal
        Me.cmbColG12.Size = New System.Drawing.Size(88, 20)
        Me.cmbColG12.SplitChr = ":"
        Me.cmbColG12.SplitMode = GrapeCity.Win.Editors.SplitModeConstants.Split
        Me.cmbColG12.TabIndex = 1206
        Me.cmbColG12.Tag = "cmbColG"
        Me.cmbColG12.Text = "0"
        Me.cmbColG12.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.cmbColG12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG12.ZenkakuOnly = False
        '
        'cmbColG13
        '
        Me.cmbColG13.AllowLower = False
        Me.cmbColG13.AllowNumber = False
        Me.cmbColG13.AllowUpper = False
        Me.cmbColG13.DecimalPlace = 0
        Me.cmbColG13.FormatText = ""
        Me.cmbColG13.Fraction_Mode = False
        Me.cmbColG13.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.cmbColG13.HankakuOnly = False
        Me.cmbColG13.HighlightText = True
        Me.cmbColG13.Location = New System.Drawing.Point(432, 264)
        Me.cmbColG13.MaxLength = 30
        Me.cmbColG13.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG13.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG13.MustBe = False
        Me.cmbColG13.Name = "cmbColG13"
        Me.cmbColG13.ObjectJpName = ""
        Me.cmbColG13.PressSearchMode = GrapeCity.Win.Editors.ButtonPressModeConstants.Normal
        Me.cmbColG13.Size = New System.Drawing.Size(88, 20)
        Me.cmbColG13.SplitChr = ":"
        Me.cmbColG13.SplitMode = GrapeCity.Win.Editors.SplitModeConstants.Split
        Me.cmbColG13.TabIndex = 1306
        Me.cmbColG13.Tag = "cmbColG"
        Me.cmbColG13.Text = "0"
        Me.cmbColG13.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.cmbColG13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG13.ZenkakuOnly = False
        '
        'cmbColG14
        '
        Me.cmbColG14.AllowLower = False
        Me.cmbColG14.AllowNumber = False
        Me.cmbColG14.AllowUpper = False
        Me.cmbColG14.DecimalPlace = 0
        Me.cmbColG14.FormatText = ""
        Me.cmbColG14.Fraction_Mode = False
        Me.cmbColG14.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.cmbColG14.HankakuOnly = False
        Me.cmbColG14.HighlightText = True
        Me.cmbColG14.Location = New System.Drawing.Point(432, 283)
        Me.cmbColG14.MaxLength = 30
        Me.cmbColG14.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG14.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG14.MustBe = False
        Me.cmbColG14.Name = "cmbColG14"
        Me.cmbColG14.ObjectJpName = ""
        Me.cmbColG14.PressSearchMode = GrapeCity.Win.Editors.ButtonPressModeConstants.Normal
        Me.cmbColG14.Size = New System.Drawing.Size(88, 20)
        Me.cmbColG14.SplitChr = ":"
        Me.cmbColG14.SplitMode = GrapeCity.Win.Editors.SplitModeConstants.Split
        Me.cmbColG14.TabIndex = 1406
        Me.cmbColG14.Tag = "cmbColG"
        Me.cmbColG14.Text = "0"
        Me.cmbColG14.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.cmbColG14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG14.ZenkakuOnly = False
        '
        'cmbColG15
        '
        Me.cmbColG15.AllowLower = False
        Me.cmbColG15.AllowNumber = False
        Me.cmbColG15.AllowUpper = False
        Me.cmbColG15.DecimalPlace = 0
        Me.cmbColG15.FormatText = ""
        Me.cmbColG15.Fraction_Mode = False
        Me.cmbColG15.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.cmbColG15.HankakuOnly = False
        Me.cmbColG15.HighlightText = True
        Me.cmbColG15.Location = New System.Drawing.Point(432, 302)
        Me.cmbColG15.MaxLength = 30
        Me.cmbColG15.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG15.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG15.MustBe = False
        Me.cmbColG15.Name = "cmbColG15"
        Me.cmbColG15.ObjectJpName = ""
        Me.cmbColG15.PressSearchMode = GrapeCity.Win.Editors.ButtonPressModeConstants.Normal
        Me.cmbColG15.Size = New System.Drawing.Size(88, 20)
        Me.cmbColG15.SplitChr = ":"
        Me.cmbColG15.SplitMode = GrapeCity.Win.Editors.SplitModeConstants.Split
        Me.cmbColG15.TabIndex = 1506
        Me.cmbColG15.Tag = "cmbColG"
        Me.cmbColG15.Text = "0"
        Me.cmbColG15.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.cmbColG15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG15.ZenkakuOnly = False
        '
        'cmbColG2
        '
        Me.cmbColG2.AllowLower = False
        Me.cmbColG2.AllowNumber = False
        Me.cmbColG2.AllowUpper = False
        Me.cmbColG2.DecimalPlace = 0
        Me.cmbColG2.FormatText = ""
        Me.cmbColG2.Fraction_Mode = False
        Me.cmbColG2.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.cmbColG2.HankakuOnly = False
        Me.cmbColG2.HighlightText = True
        Me.cmbColG2.Location = New System.Drawing.Point(432, 55)
        Me.cmbColG2.MaxLength = 30
        Me.cmbColG2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG2.MustBe = False
        Me.cmbColG2.Name = "cmbColG2"
        Me.cmbColG2.ObjectJpName = ""
        Me.cmbColG2.PressSearchMode = GrapeCity.Win.Editors.ButtonPressModeConstants.Normal
        Me.cmbColG2.Size = New System.Drawing.Size(88, 20)
        Me.cmbColG2.SplitChr = ":"
        Me.cmbColG2.SplitMode = GrapeCity.Win.Editors.SplitModeConstants.Split
        Me.cmbColG2.TabIndex = 206
        Me.cmbColG2.Tag = "cmbColG"
        Me.cmbColG2.Text = "0"
        Me.cmbColG2.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.cmbColG2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG2.ZenkakuOnly = False
        '
        'cmbColG3
        '
        Me.cmbColG3.AllowLower = False
        Me.cmbColG3.AllowNumber = False
        Me.cmbColG3.AllowUpper = False
        Me.cmbColG3.DecimalPlace = 0
        Me.cmbColG3.FormatText = ""
        Me.cmbColG3.Fraction_Mode = False
        Me.cmbColG3.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.cmbColG3.HankakuOnly = False
        Me.cmbColG3.HighlightText = True
        Me.cmbColG3.Location = New System.Drawing.Point(432, 74)
        Me.cmbColG3.MaxLength = 30
        Me.cmbColG3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG3.MustBe = False
        Me.cmbColG3.Name = "cmbColG3"
        Me.cmbColG3.ObjectJpName = ""
        Me.cmbColG3.PressSearchMode = GrapeCity.Win.Editors.ButtonPressModeConstants.Normal
        Me.cmbColG3.Size = New System.Drawing.Size(88, 20)
        Me.cmbColG3.SplitChr = ":"
        Me.cmbColG3.SplitMode = GrapeCity.Win.Editors.SplitModeConstants.Split
        Me.cmbColG3.TabIndex = 306
        Me.cmbColG3.Tag = "cmbColG"
        Me.cmbColG3.Text = "0"
        Me.cmbColG3.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.cmbColG3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG3.ZenkakuOnly = False
        '
        'cmbColG4
        '
        Me.cmbColG4.AllowLower = False
        Me.cmbColG4.AllowNumber = False
        Me.cmbColG4.AllowUpper = False
        Me.cmbColG4.DecimalPlace = 0
        Me.cmbColG4.FormatText = ""
        Me.cmbColG4.Fraction_Mode = False
        Me.cmbColG4.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.cmbColG4.HankakuOnly = False
        Me.cmbColG4.HighlightText = True
        Me.cmbColG4.Location = New System.Drawing.Point(432, 93)
        Me.cmbColG4.MaxLength = 30
        Me.cmbColG4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG4.MustBe = False
        Me.cmbColG4.Name = "cmbColG4"
        Me.cmbColG4.ObjectJpName = ""
        Me.cmbColG4.PressSearchMode = GrapeCity.Win.Editors.ButtonPressModeConstants.Normal
        Me.cmbColG4.Size = New System.Drawing.Size(88, 20)
        Me.cmbColG4.SplitChr = ":"
        Me.cmbColG4.SplitMode = GrapeCity.Win.Editors.SplitModeConstants.Split
        Me.cmbColG4.TabIndex = 406
        Me.cmbColG4.Tag = "cmbColG"
        Me.cmbColG4.Text = "0"
        Me.cmbColG4.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.cmbColG4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG4.ZenkakuOnly = False
        '
        'cmbColG5
        '
        Me.cmbColG5.AllowLower = False
        Me.cmbColG5.AllowNumber = False
        Me.cmbColG5.AllowUpper = False
        Me.cmbColG5.DecimalPlace = 0
        Me.cmbColG5.FormatText = ""
        Me.cmbColG5.Fraction_Mode = False
        Me.cmbColG5.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.cmbColG5.HankakuOnly = False
        Me.cmbColG5.HighlightText = True
        Me.cmbColG5.Location = New System.Drawing.Point(432, 112)
        Me.cmbColG5.MaxLength = 30
        Me.cmbColG5.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG5.MustBe = False
        Me.cmbColG5.Name = "cmbColG5"
        Me.cmbColG5.ObjectJpName = ""
        Me.cmbColG5.PressSearchMode = GrapeCity.Win.Editors.ButtonPressModeConstants.Normal
        Me.cmbColG5.Size = New System.Drawing.Size(88, 20)
        Me.cmbColG5.SplitChr = ":"
        Me.cmbColG5.SplitMode = GrapeCity.Win.Editors.SplitModeConstants.Split
        Me.cmbColG5.TabIndex = 506
        Me.cmbColG5.Tag = "cmbColG"
        Me.cmbColG5.Text = "0"
        Me.cmbColG5.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.cmbColG5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG5.ZenkakuOnly = False
        '
        'cmbColG6
        '
        Me.cmbColG6.AllowLower = False
        Me.cmbColG6.AllowNumber = False
        Me.cmbColG6.AllowUpper = False
        Me.cmbColG6.DecimalPlace = 0
        Me.cmbColG6.FormatText = ""
        Me.cmbColG6.Fraction_Mode = False
        Me.cmbColG6.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.cmbColG6.HankakuOnly = False
        Me.cmbColG6.HighlightText = True
        Me.cmbColG6.Location = New System.Drawing.Point(432, 131)
        Me.cmbColG6.MaxLength = 30
        Me.cmbColG6.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG6.MustBe = False
        Me.cmbColG6.Name = "cmbColG6"
        Me.cmbColG6.ObjectJpName = ""
        Me.cmbColG6.PressSearchMode = GrapeCity.Win.Editors.ButtonPressModeConstants.Normal
        Me.cmbColG6.Size = New System.Drawing.Size(88, 20)
        Me.cmbColG6.SplitChr = ":"
        Me.cmbColG6.SplitMode = GrapeCity.Win.Editors.SplitModeConstants.Split
        Me.cmbColG6.TabIndex = 606
        Me.cmbColG6.Tag = "cmbColG"
        Me.cmbColG6.Text = "0"
        Me.cmbColG6.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.cmbColG6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG6.ZenkakuOnly = False
        '
        'cmbColG7
        '
        Me.cmbColG7.AllowLower = False
        Me.cmbColG7.AllowNumber = False
        Me.cmbColG7.AllowUpper = False
        Me.cmbColG7.DecimalPlace = 0
        Me.cmbColG7.FormatText = ""
        Me.cmbColG7.Fraction_Mode = False
        Me.cmbColG7.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.cmbColG7.HankakuOnly = False
        Me.cmbColG7.HighlightText = True
        Me.cmbColG7.Location = New System.Drawing.Point(432, 150)
        Me.cmbColG7.MaxLength = 30
        Me.cmbColG7.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG7.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG7.MustBe = False
        Me.cmbColG7.Name = "cmbColG7"
        Me.cmbColG7.ObjectJpName = ""
        Me.cmbColG7.PressSearchMode = GrapeCity.Win.Editors.ButtonPressModeConstants.Normal
        Me.cmbColG7.Size = New System.Drawing.Size(88, 20)
        Me.cmbColG7.SplitChr = ":"
        Me.cmbColG7.SplitMode = GrapeCity.Win.Editors.SplitModeConstants.Split
        Me.cmbColG7.TabIndex = 706
        Me.cmbColG7.Tag = "cmbColG"
        Me.cmbColG7.Text = "0"
        Me.cmbColG7.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.cmbColG7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG7.ZenkakuOnly = False
        '
        'cmbColG8
        '
        Me.cmbColG8.AllowLower = False
        Me.cmbColG8.AllowNumber = False
        Me.cmbColG8.AllowUpper = False
        Me.cmbColG8.DecimalPlace = 0
        Me.cmbColG8.FormatText = ""
        Me.cmbColG8.Fraction_Mode = False
        Me.cmbColG8.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.cmbColG8.HankakuOnly = False
        Me.cmbColG8.HighlightText = True
        Me.cmbColG8.Location = New System.Drawing.Point(432, 169)
        Me.cmbColG8.MaxLength = 30
        Me.cmbColG8.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG8.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG8.MustBe = False
        Me.cmbColG8.Name = "cmbColG8"
        Me.cmbColG8.ObjectJpName = ""
        Me.cmbColG8.PressSearchMode = GrapeCity.Win.Editors.ButtonPressModeConstants.Normal
        Me.cmbColG8.Size = New System.Drawing.Size(88, 20)
        Me.cmbColG8.SplitChr = ":"
        Me.cmbColG8.SplitMode = GrapeCity.Win.Editors.SplitModeConstants.Split
        Me.cmbColG8.TabIndex = 806
        Me.cmbColG8.Tag = "cmbColG"
        Me.cmbColG8.Text = "0"
        Me.cmbColG8.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.cmbColG8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG8.ZenkakuOnly = False
        '
        'cmbColG9
        '
        Me.cmbColG9.AllowLower = False
        Me.cmbColG9.AllowNumber = False
        Me.cmbColG9.AllowUpper = False
        Me.cmbColG9.DecimalPlace = 0
        Me.cmbColG9.FormatText = ""
        Me.cmbColG9.Fraction_Mode = False
        Me.cmbColG9.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.cmbColG9.HankakuOnly = False
        Me.cmbColG9.HighlightText = True
        Me.cmbColG9.Location = New System.Drawing.Point(432, 188)
        Me.cmbColG9.MaxLength = 30
        Me.cmbColG9.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG9.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG9.MustBe = False
        Me.cmbColG9.Name = "cmbColG9"
        Me.cmbColG9.ObjectJpName = ""
        Me.cmbColG9.PressSearchMode = GrapeCity.Win.Editors.ButtonPressModeConstants.Normal
        Me.cmbColG9.Size = New System.Drawing.Size(88, 20)
        Me.cmbColG9.SplitChr = ":"
        Me.cmbColG9.SplitMode = GrapeCity.Win.Editors.SplitModeConstants.Split
        Me.cmbColG9.TabIndex = 906
        Me.cmbColG9.Tag = "cmbColG"
        Me.cmbColG9.Text = "0"
        Me.cmbColG9.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.cmbColG9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG9.ZenkakuOnly = False
        '
        'txtColG15
        '
        Me.txtColG15.AllowLower = False
        Me.txtColG15.AllowNumber = False
        Me.txtColG15.AllowUpper = False
        Me.txtColG15.DecimalPlace = 0
        Me.txtColG15.FormatText = "###,###,##0.##"
        Me.txtColG15.FractionMode = False
        Me.txtColG15.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColG15.HankakuOnly = False
        Me.txtColG15.HighlightText = True
        Me.txtColG15.Location = New System.Drawing.Point(432, 302)
        Me.txtColG15.MaxLength = 20
        Me.txtColG15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG15.MustBe = False
        Me.txtColG15.Name = "txtColG15"
        Me.txtColG15.ObjectJpName = ""
        Me.txtColG15.Size = New System.Drawing.Size(88, 19)
        Me.txtColG15.TabIndex = 1506
        Me.txtColG15.Tag = "txtColG"
        Me.txtColG15.Text = "0"
        Me.txtColG15.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColG15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG15.ZenkakuOnly = False
        '
        'txtColG14
        '
        Me.txtColG14.AllowLower = False
        Me.txtColG14.AllowNumber = False
        Me.txtColG14.AllowUpper = False
        Me.txtColG14.DecimalPlace = 0
        Me.txtColG14.FormatText = "###,###,##0.##"
        Me.txtColG14.FractionMode = False
        Me.txtColG14.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColG14.HankakuOnly = False
        Me.txtColG14.HighlightText = True
        Me.txtColG14.Location = New System.Drawing.Point(432, 284)
        Me.txtColG14.MaxLength = 20
        Me.txtColG14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG14.MustBe = False
        Me.txtColG14.Name = "txtColG14"
        Me.txtColG14.ObjectJpName = ""
        Me.txtColG14.Size = New System.Drawing.Size(88, 19)
        Me.txtColG14.TabIndex = 1406
        Me.txtColG14.Tag = "txtColG"
        Me.txtColG14.Text = "0"
        Me.txtColG14.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColG14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG14.ZenkakuOnly = False
        '
        'txtColG13
        '
        Me.txtColG13.AllowLower = False
        Me.txtColG13.AllowNumber = False
        Me.txtColG13.AllowUpper = False
        Me.txtColG13.DecimalPlace = 0
        Me.txtColG13.FormatText = "###,###,##0.##"
        Me.txtColG13.FractionMode = False
        Me.txtColG13.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColG13.HankakuOnly = False
        Me.txtColG13.HighlightText = True
        Me.txtColG13.Location = New System.Drawing.Point(432, 265)
        Me.txtColG13.MaxLength = 20
        Me.txtColG13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG13.MustBe = False
        Me.txtColG13.Name = "txtColG13"
        Me.txtColG13.ObjectJpName = ""
        Me.txtColG13.Size = New System.Drawing.Size(88, 19)
        Me.txtColG13.TabIndex = 1306
        Me.txtColG13.Tag = "txtColG"
        Me.txtColG13.Text = "0"
        Me.txtColG13.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColG13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG13.ZenkakuOnly = False
        '
        'txtColG12
        '
        Me.txtColG12.AllowLower = False
        Me.txtColG12.AllowNumber = False
        Me.txtColG12.AllowUpper = False
        Me.txtColG12.DecimalPlace = 0
        Me.txtColG12.FormatText = "###,###,##0.##"
        Me.txtColG12.FractionMode = False
        Me.txtColG12.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColG12.HankakuOnly = False
        Me.txtColG12.HighlightText = True
        Me.txtColG12.Location = New System.Drawing.Point(432, 246)
        Me.txtColG12.MaxLength = 20
        Me.txtColG12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG12.MustBe = False
        Me.txtColG12.Name = "txtColG12"
        Me.txtColG12.ObjectJpName = ""
        Me.txtColG12.Size = New System.Drawing.Size(88, 19)
        Me.txtColG12.TabIndex = 1206
        Me.txtColG12.Tag = "txtColG"
        Me.txtColG12.Text = "0"
        Me.txtColG12.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColG12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG12.ZenkakuOnly = False
        '
        'txtColG11
        '
        Me.txtColG11.AllowLower = False
        Me.txtColG11.AllowNumber = False
        Me.txtColG11.AllowUpper = False
        Me.txtColG11.DecimalPlace = 0
        Me.txtColG11.FormatText = "###,###,##0.##"
        Me.txtColG11.FractionMode = False
        Me.txtColG11.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColG11.HankakuOnly = False
        Me.txtColG11.HighlightText = True
        Me.txtColG11.Location = New System.Drawing.Point(432, 227)
        Me.txtColG11.MaxLength = 20
        Me.txtColG11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG11.MustBe = False
        Me.txtColG11.Name = "txtColG11"
        Me.txtColG11.ObjectJpName = ""
        Me.txtColG11.Size = New System.Drawing.Size(88, 19)
        Me.txtColG11.TabIndex = 1106
        Me.txtColG11.Tag = "txtColG"
        Me.txtColG11.Text = "0"
        Me.txtColG11.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColG11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG11.ZenkakuOnly = False
        '
        'txtColG10
        '
        Me.txtColG10.AllowLower = False
        Me.txtColG10.AllowNumber = False
        Me.txtColG10.AllowUpper = False
        Me.txtColG10.DecimalPlace = 0
        Me.txtColG10.FormatText = "###,###,##0.##"
        Me.txtColG10.FractionMode = False
        Me.txtColG10.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColG10.HankakuOnly = False
        Me.txtColG10.HighlightText = True
        Me.txtColG10.Location = New System.Drawing.Point(432, 208)
        Me.txtColG10.MaxLength = 20
        Me.txtColG10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG10.MustBe = False
        Me.txtColG10.Name = "txtColG10"
        Me.txtColG10.ObjectJpName = ""
        Me.txtColG10.Size = New System.Drawing.Size(88, 19)
        Me.txtColG10.TabIndex = 1006
        Me.txtColG10.Tag = "txtColG"
        Me.txtColG10.Text = "0"
        Me.txtColG10.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColG10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG10.ZenkakuOnly = False
        '
        'txtColG9
        '
        Me.txtColG9.AllowLower = False
        Me.txtColG9.AllowNumber = False
        Me.txtColG9.AllowUpper = False
        Me.txtColG9.DecimalPlace = 0
        Me.txtColG9.FormatText = "###,###,##0.##"
        Me.txtColG9.FractionMode = False
        Me.txtColG9.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColG9.HankakuOnly = False
        Me.txtColG9.HighlightText = True
        Me.txtColG9.Location = New System.Drawing.Point(432, 189)
        Me.txtColG9.MaxLength = 20
        Me.txtColG9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG9.MustBe = False
        Me.txtColG9.Name = "txtColG9"
        Me.txtColG9.ObjectJpName = ""
        Me.txtColG9.Size = New System.Drawing.Size(88, 19)
        Me.txtColG9.TabIndex = 906
        Me.txtColG9.Tag = "txtColG"
        Me.txtColG9.Text = "0"
        Me.txtColG9.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColG9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG9.ZenkakuOnly = False
        '
        'txtColG8
        '
        Me.txtColG8.AllowLower = False
        Me.txtColG8.AllowNumber = False
        Me.txtColG8.AllowUpper = False
        Me.txtColG8.DecimalPlace = 0
        Me.txtColG8.FormatText = "###,###,##0.##"
        Me.txtColG8.FractionMode = False
        Me.txtColG8.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColG8.HankakuOnly = False
        Me.txtColG8.HighlightText = True
        Me.txtColG8.Location = New System.Drawing.Point(432, 170)
        Me.txtColG8.MaxLength = 20
        Me.txtColG8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG8.MustBe = False
        Me.txtColG8.Name = "txtColG8"
        Me.txtColG8.ObjectJpName = ""
        Me.txtColG8.Size = New System.Drawing.Size(88, 19)
        Me.txtColG8.TabIndex = 806
        Me.txtColG8.Tag = "txtColG"
        Me.txtColG8.Text = "0"
        Me.txtColG8.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColG8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG8.ZenkakuOnly = False
        '
        'txtColG7
        '
        Me.txtColG7.AllowLower = False
        Me.txtColG7.AllowNumber = False
        Me.txtColG7.AllowUpper = False
        Me.txtColG7.DecimalPlace = 0
        Me.txtColG7.FormatText = "###,###,##0.##"
        Me.txtColG7.FractionMode = False
        Me.txtColG7.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColG7.HankakuOnly = False
        Me.txtColG7.HighlightText = True
        Me.txtColG7.Location = New System.Drawing.Point(432, 151)
        Me.txtColG7.MaxLength = 20
        Me.txtColG7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG7.MustBe = False
        Me.txtColG7.Name = "txtColG7"
        Me.txtColG7.ObjectJpName = ""
        Me.txtColG7.Size = New System.Drawing.Size(88, 19)
        Me.txtColG7.TabIndex = 706
        Me.txtColG7.Tag = "txtColG"
        Me.txtColG7.Text = "0"
        Me.txtColG7.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColG7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG7.ZenkakuOnly = False
        '
        'txtColG6
        '
        Me.txtColG6.AllowLower = False
        Me.txtColG6.AllowNumber = False
        Me.txtColG6.AllowUpper = False
        Me.txtColG6.DecimalPlace = 0
        Me.txtColG6.FormatText = "###,###,##0.##"
        Me.txtColG6.FractionMode = False
        Me.txtColG6.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColG6.HankakuOnly = False
        Me.txtColG6.HighlightText = True
        Me.txtColG6.Location = New System.Drawing.Point(432, 132)
        Me.txtColG6.MaxLength = 20
        Me.txtColG6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG6.MustBe = False
        Me.txtColG6.Name = "txtColG6"
        Me.txtColG6.ObjectJpName = ""
        Me.txtColG6.Size = New System.Drawing.Size(88, 19)
        Me.txtColG6.TabIndex = 606
        Me.txtColG6.Tag = "txtColG"
        Me.txtColG6.Text = "0"
        Me.txtColG6.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColG6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG6.ZenkakuOnly = False
        '
        'txtColG5
        '
        Me.txtColG5.AllowLower = False
        Me.txtColG5.AllowNumber = False
        Me.txtColG5.AllowUpper = False
        Me.txtColG5.DecimalPlace = 0
        Me.txtColG5.FormatText = "###,###,##0.##"
        Me.txtColG5.FractionMode = False
        Me.txtColG5.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColG5.HankakuOnly = False
        Me.txtColG5.HighlightText = True
        Me.txtColG5.Location = New System.Drawing.Point(432, 113)
        Me.txtColG5.MaxLength = 20
        Me.txtColG5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG5.MustBe = False
        Me.txtColG5.Name = "txtColG5"
        Me.txtColG5.ObjectJpName = ""
        Me.txtColG5.Size = New System.Drawing.Size(88, 19)
        Me.txtColG5.TabIndex = 506
        Me.txtColG5.Tag = "txtColG"
        Me.txtColG5.Text = "0"
        Me.txtColG5.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColG5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG5.ZenkakuOnly = False
        '
        'txtColG4
        '
        Me.txtColG4.AllowLower = False
        Me.txtColG4.AllowNumber = False
        Me.txtColG4.AllowUpper = False
        Me.txtColG4.DecimalPlace = 0
        Me.txtColG4.FormatText = "###,###,##0.##"
        Me.txtColG4.FractionMode = False
        Me.txtColG4.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColG4.HankakuOnly = False
        Me.txtColG4.HighlightText = True
        Me.txtColG4.Location = New System.Drawing.Point(432, 94)
        Me.txtColG4.MaxLength = 20
        Me.txtColG4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG4.MustBe = False
        Me.txtColG4.Name = "txtColG4"
        Me.txtColG4.ObjectJpName = ""
        Me.txtColG4.Size = New System.Drawing.Size(88, 19)
        Me.txtColG4.TabIndex = 406
        Me.txtColG4.Tag = "txtColG"
        Me.txtColG4.Text = "0"
        Me.txtColG4.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColG4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG4.ZenkakuOnly = False
        '
        'txtColG3
        '
        Me.txtColG3.AllowLower = False
        Me.txtColG3.AllowNumber = False
        Me.txtColG3.AllowUpper = False
        Me.txtColG3.DecimalPlace = 0
        Me.txtColG3.FormatText = "###,###,##0.##"
        Me.txtColG3.FractionMode = False
        Me.txtColG3.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColG3.HankakuOnly = False
        Me.txtColG3.HighlightText = True
        Me.txtColG3.Location = New System.Drawing.Point(432, 75)
        Me.txtColG3.MaxLength = 20
        Me.txtColG3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG3.MustBe = False
        Me.txtColG3.Name = "txtColG3"
        Me.txtColG3.ObjectJpName = ""
        Me.txtColG3.Size = New System.Drawing.Size(88, 19)
        Me.txtColG3.TabIndex = 306
        Me.txtColG3.Tag = "txtColG"
        Me.txtColG3.Text = "0"
        Me.txtColG3.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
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
        Me.txtColG2.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColG2.HankakuOnly = False
        Me.txtColG2.HighlightText = True
        Me.txtColG2.Location = New System.Drawing.Point(432, 56)
        Me.txtColG2.MaxLength = 20
        Me.txtColG2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG2.MustBe = False
        Me.txtColG2.Name = "txtColG2"
        Me.txtColG2.ObjectJpName = ""
        Me.txtColG2.Size = New System.Drawing.Size(88, 19)
        Me.txtColG2.TabIndex = 206
        Me.txtColG2.Tag = "txtColG"
        Me.txtColG2.Text = "0"
        Me.txtColG2.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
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
        Me.txtColG1.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColG1.HankakuOnly = False
        Me.txtColG1.HighlightText = True
        Me.txtColG1.Location = New System.Drawing.Point(432, 37)
        Me.txtColG1.MaxLength = 20
        Me.txtColG1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG1.MustBe = False
        Me.txtColG1.Name = "txtColG1"
        Me.txtColG1.ObjectJpName = ""
        Me.txtColG1.Size = New System.Drawing.Size(88, 19)
        Me.txtColG1.TabIndex = 106
        Me.txtColG1.Tag = "txtColG"
        Me.txtColG1.Text = "0"
        Me.txtColG1.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColG1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG1.ZenkakuOnly = False
        '
        'lblColA
        '
        Me.lblColA.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColA.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColA.Location = New System.Drawing.Point(8, 16)
        Me.lblColA.Name = "lblColA"
        Me.lblColA.Size = New System.Drawing.Size(40, 21)
        Me.lblColA.TabIndex = 252
        Me.lblColA.Text = "対象"
        Me.lblColA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkColA15
        '
        Me.chkColA15.BackColor = System.Drawing.Color.Transparent
        Me.chkColA15.Location = New System.Drawing.Point(22, 305)
        Me.chkColA15.Name = "chkColA15"
        Me.chkColA15.Size = New System.Drawing.Size(16, 16)
        Me.chkColA15.TabIndex = 1500
        Me.chkColA15.Tag = "chkColA"
        Me.chkColA15.UseVisualStyleBackColor = False
        '
        'chkColA14
        '
        Me.chkColA14.BackColor = System.Drawing.Color.Transparent
        Me.chkColA14.Location = New System.Drawing.Point(22, 287)
        Me.chkColA14.Name = "chkColA14"
        Me.chkColA14.Size = New System.Drawing.Size(16, 16)
        Me.chkColA14.TabIndex = 1400
        Me.chkColA14.Tag = "chkColA"
        Me.chkColA14.UseVisualStyleBackColor = False
        '
        'chkColA13
        '
        Me.chkColA13.BackColor = System.Drawing.Color.Transparent
        Me.chkColA13.Location = New System.Drawing.Point(22, 268)
        Me.chkColA13.Name = "chkColA13"
        Me.chkColA13.Size = New System.Drawing.Size(16, 16)
        Me.chkColA13.TabIndex = 1300
        Me.chkColA13.Tag = "chkColA"
        Me.chkColA13.UseVisualStyleBackColor = False
        '
        'chkColA12
        '
        Me.chkColA12.BackColor = System.Drawing.Color.Transparent
        Me.chkColA12.Location = New System.Drawing.Point(22, 249)
        Me.chkColA12.Name = "chkColA12"
        Me.chkColA12.Size = New System.Drawing.Size(16, 16)
        Me.chkColA12.TabIndex = 1200
        Me.chkColA12.Tag = "chkColA"
        Me.chkColA12.UseVisualStyleBackColor = False
        '
        'chkColA11
        '
        Me.chkColA11.BackColor = System.Drawing.Color.Transparent
        Me.chkColA11.Location = New System.Drawing.Point(22, 230)
        Me.chkColA11.Name = "chkColA11"
        Me.chkColA11.Size = New System.Drawing.Size(16, 16)
        Me.chkColA11.TabIndex = 1100
        Me.chkColA11.Tag = "chkColA"
        Me.chkColA11.UseVisualStyleBackColor = False
        '
        'chkColA10
        '
        Me.chkColA10.BackColor = System.Drawing.Color.Transparent
        Me.chkColA10.Location = New System.Drawing.Point(22, 211)
        Me.chkColA10.Name = "chkColA10"
        Me.chkColA10.Size = New System.Drawing.Size(16, 16)
        Me.chkColA10.TabIndex = 1000
        Me.chkColA10.Tag = "chkColA"
        Me.chkColA10.UseVisualStyleBackColor = False
        '
        'chkColA9
        '
        Me.chkColA9.BackColor = System.Drawing.Color.Transparent
        Me.chkColA9.Location = New System.Drawing.Point(22, 192)
        Me.chkColA9.Name = "chkColA9"
        Me.chkColA9.Size = New System.Drawing.Size(16, 16)
        Me.chkColA9.TabIndex = 900
        Me.chkColA9.Tag = "chkColA"
        Me.chkColA9.UseVisualStyleBackColor = False
        '
        'chkColA8
        '
        Me.chkColA8.BackColor = System.Drawing.Color.Transparent
        Me.chkColA8.Location = New System.Drawing.Point(22, 173)
        Me.chkColA8.Name = "chkColA8"
        Me.chkColA8.Size = New System.Drawing.Size(16, 16)
        Me.chkColA8.TabIndex = 800
        Me.chkColA8.Tag = "chkColA"
        Me.chkColA8.UseVisualStyleBackColor = False
        '
        'chkColA7
        '
        Me.chkColA7.BackColor = System.Drawing.Color.Transparent
        Me.chkColA7.Location = New System.Drawing.Point(22, 154)
        Me.chkColA7.Name = "chkColA7"
        Me.chkColA7.Size = New System.Drawing.Size(16, 16)
        Me.chkColA7.TabIndex = 700
        Me.chkColA7.Tag = "chkColA"
        Me.chkColA7.UseVisualStyleBackColor = False
        '
        'chkColA6
        '
        Me.chkColA6.BackColor = System.Drawing.Color.Transparent
        Me.chkColA6.Location = New System.Drawing.Point(22, 135)
        Me.chkColA6.Name = "chkColA6"
        Me.chkColA6.Size = New System.Drawing.Size(16, 16)
        Me.chkColA6.TabIndex = 600
        Me.chkColA6.Tag = "chkColA"
        Me.chkColA6.UseVisualStyleBackColor = False
        '
        'chkColA5
        '
        Me.chkColA5.BackColor = System.Drawing.Color.Transparent
        Me.chkColA5.Location = New System.Drawing.Point(22, 116)
        Me.chkColA5.Name = "chkColA5"
        Me.chkColA5.Size = New System.Drawing.Size(16, 16)
        Me.chkColA5.TabIndex = 500
        Me.chkColA5.Tag = "chkColA"
        Me.chkColA5.UseVisualStyleBackColor = False
        '
        'chkColA4
        '
        Me.chkColA4.BackColor = System.Drawing.Color.Transparent
        Me.chkColA4.Location = New System.Drawing.Point(22, 97)
        Me.chkColA4.Name = "chkColA4"
        Me.chkColA4.Size = New System.Drawing.Size(16, 16)
        Me.chkColA4.TabIndex = 400
        Me.chkColA4.Tag = "chkColA"
        Me.chkColA4.UseVisualStyleBackColor = False
        '
        'chkColA3
        '
        Me.chkColA3.BackColor = System.Drawing.Color.Transparent
        Me.chkColA3.Location = New System.Drawing.Point(22, 78)
        Me.chkColA3.Name = "chkColA3"
        Me.chkColA3.Size = New System.Drawing.Size(16, 16)
        Me.chkColA3.TabIndex = 300
        Me.chkColA3.Tag = "chkColA"
        Me.chkColA3.UseVisualStyleBackColor = False
        '
        'chkColA2
        '
        Me.chkColA2.BackColor = System.Drawing.Color.Transparent
        Me.chkColA2.Location = New System.Drawing.Point(22, 59)
        Me.chkColA2.Name = "chkColA2"
        Me.chkColA2.Size = New System.Drawing.Size(16, 16)
        Me.chkColA2.TabIndex = 200
        Me.chkColA2.Tag = "chkColA"
        Me.chkColA2.UseVisualStyleBackColor = False
        '
        'chkColA1
        '
        Me.chkColA1.BackColor = System.Drawing.Color.Transparent
        Me.chkColA1.Location = New System.Drawing.Point(22, 40)
        Me.chkColA1.Name = "chkColA1"
        Me.chkColA1.Size = New System.Drawing.Size(16, 16)
        Me.chkColA1.TabIndex = 100
        Me.chkColA1.Tag = "chkColA"
        Me.chkColA1.UseVisualStyleBackColor = False
        '
        'txtTotal2
        '
        Me.txtTotal2.AllowLower = False
        Me.txtTotal2.AllowNumber = False
        Me.txtTotal2.AllowUpper = False
        Me.txtTotal2.DecimalPlace = 0
        Me.txtTotal2.FormatText = ""
        Me.txtTotal2.FractionMode = False
        Me.txtTotal2.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtTotal2.HankakuOnly = False
        Me.txtTotal2.HighlightText = True
        Me.txtTotal2.Location = New System.Drawing.Point(840, 345)
        Me.txtTotal2.MaxLength = 0
        Me.txtTotal2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTotal2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTotal2.MustBe = False
        Me.txtTotal2.Name = "txtTotal2"
        Me.txtTotal2.ObjectJpName = ""
        Me.txtTotal2.Size = New System.Drawing.Size(120, 19)
        Me.txtTotal2.TabIndex = 1601
        Me.txtTotal2.Text = "0"
        Me.txtTotal2.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtTotal2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTotal2.ZenkakuOnly = False
        '
        'txtTotal1
        '
        Me.txtTotal1.AllowLower = False
        Me.txtTotal1.AllowNumber = False
        Me.txtTotal1.AllowUpper = False
        Me.txtTotal1.DecimalPlace = 0
        Me.txtTotal1.FormatText = ""
        Me.txtTotal1.FractionMode = False
        Me.txtTotal1.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtTotal1.HankakuOnly = False
        Me.txtTotal1.HighlightText = True
        Me.txtTotal1.Location = New System.Drawing.Point(620, 345)
        Me.txtTotal1.MaxLength = 0
        Me.txtTotal1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTotal1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTotal1.MustBe = False
        Me.txtTotal1.Name = "txtTotal1"
        Me.txtTotal1.ObjectJpName = ""
        Me.txtTotal1.Size = New System.Drawing.Size(120, 19)
        Me.txtTotal1.TabIndex = 1600
        Me.txtTotal1.Text = "0"
        Me.txtTotal1.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtTotal1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTotal1.ZenkakuOnly = False
        '
        'lblTotal2
        '
        Me.lblTotal2.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTotal2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotal2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotal2.Location = New System.Drawing.Point(740, 345)
        Me.lblTotal2.Name = "lblTotal2"
        Me.lblTotal2.Size = New System.Drawing.Size(101, 19)
        Me.lblTotal2.TabIndex = 1563
        Me.lblTotal2.Text = "支払金額合計"
        Me.lblTotal2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTotal1
        '
        Me.lblTotal1.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTotal1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotal1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotal1.Location = New System.Drawing.Point(520, 345)
        Me.lblTotal1.Name = "lblTotal1"
        Me.lblTotal1.Size = New System.Drawing.Size(101, 19)
        Me.lblTotal1.TabIndex = 1562
        Me.lblTotal1.Text = "請求金額合計"
        Me.lblTotal1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtColL15
        '
        Me.txtColL15.AllowLower = False
        Me.txtColL15.AllowNumber = False
        Me.txtColL15.AllowUpper = False
        Me.txtColL15.DecimalPlace = 0
        Me.txtColL15.FormatText = "###,###,##0.##"
        Me.txtColL15.FractionMode = False
        Me.txtColL15.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColL15.HankakuOnly = False
        Me.txtColL15.HighlightText = True
        Me.txtColL15.Location = New System.Drawing.Point(880, 302)
        Me.txtColL15.MaxLength = 20
        Me.txtColL15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL15.MustBe = False
        Me.txtColL15.Name = "txtColL15"
        Me.txtColL15.ObjectJpName = ""
        Me.txtColL15.Size = New System.Drawing.Size(80, 19)
        Me.txtColL15.TabIndex = 1511
        Me.txtColL15.Tag = "txtColL"
        Me.txtColL15.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColL15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL15.ZenkakuOnly = False
        '
        'txtColL14
        '
        Me.txtColL14.AllowLower = False
        Me.txtColL14.AllowNumber = False
        Me.txtColL14.AllowUpper = False
        Me.txtColL14.DecimalPlace = 0
        Me.txtColL14.FormatText = "###,###,##0.##"
        Me.txtColL14.FractionMode = False
        Me.txtColL14.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColL14.HankakuOnly = False
        Me.txtColL14.HighlightText = True
        Me.txtColL14.Location = New System.Drawing.Point(880, 284)
        Me.txtColL14.MaxLength = 20
        Me.txtColL14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL14.MustBe = False
        Me.txtColL14.Name = "txtColL14"
        Me.txtColL14.ObjectJpName = ""
        Me.txtColL14.Size = New System.Drawing.Size(80, 19)
        Me.txtColL14.TabIndex = 1411
        Me.txtColL14.Tag = "txtColL"
        Me.txtColL14.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColL14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL14.ZenkakuOnly = False
        '
        'txtColL13
        '
        Me.txtColL13.AllowLower = False
        Me.txtColL13.AllowNumber = False
        Me.txtColL13.AllowUpper = False
        Me.txtColL13.DecimalPlace = 0
        Me.txtColL13.FormatText = "###,###,##0.##"
        Me.txtColL13.FractionMode = False
        Me.txtColL13.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColL13.HankakuOnly = False
        Me.txtColL13.HighlightText = True
        Me.txtColL13.Location = New System.Drawing.Point(880, 265)
        Me.txtColL13.MaxLength = 20
        Me.txtColL13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL13.MustBe = False
        Me.txtColL13.Name = "txtColL13"
        Me.txtColL13.ObjectJpName = ""
        Me.txtColL13.Size = New System.Drawing.Size(80, 19)
        Me.txtColL13.TabIndex = 1311
        Me.txtColL13.Tag = "txtColL"
        Me.txtColL13.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColL13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL13.ZenkakuOnly = False
        '
        'txtColL12
        '
        Me.txtColL12.AllowLower = False
        Me.txtColL12.AllowNumber = False
        Me.txtColL12.AllowUpper = False
        Me.txtColL12.DecimalPlace = 0
        Me.txtColL12.FormatText = "###,###,##0.##"
        Me.txtColL12.FractionMode = False
        Me.txtColL12.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColL12.HankakuOnly = False
        Me.txtColL12.HighlightText = True
        Me.txtColL12.Location = New System.Drawing.Point(880, 246)
        Me.txtColL12.MaxLength = 20
        Me.txtColL12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL12.MustBe = False
        Me.txtColL12.Name = "txtColL12"
        Me.txtColL12.ObjectJpName = ""
        Me.txtColL12.Size = New System.Drawing.Size(80, 19)
        Me.txtColL12.TabIndex = 1211
        Me.txtColL12.Tag = "txtColL"
        Me.txtColL12.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColL12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL12.ZenkakuOnly = False
        '
        'txtColL11
        '
        Me.txtColL11.AllowLower = False
        Me.txtColL11.AllowNumber = False
        Me.txtColL11.AllowUpper = False
        Me.txtColL11.DecimalPlace = 0
        Me.txtColL11.FormatText = "###,###,##0.##"
        Me.txtColL11.FractionMode = False
        Me.txtColL11.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColL11.HankakuOnly = False
        Me.txtColL11.HighlightText = True
        Me.txtColL11.Location = New System.Drawing.Point(880, 227)
        Me.txtColL11.MaxLength = 20
        Me.txtColL11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL11.MustBe = False
        Me.txtColL11.Name = "txtColL11"
        Me.txtColL11.ObjectJpName = ""
        Me.txtColL11.Size = New System.Drawing.Size(80, 19)
        Me.txtColL11.TabIndex = 1111
        Me.txtColL11.Tag = "txtColL"
        Me.txtColL11.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColL11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL11.ZenkakuOnly = False
        '
        'txtColL10
        '
        Me.txtColL10.AllowLower = False
        Me.txtColL10.AllowNumber = False
        Me.txtColL10.AllowUpper = False
        Me.txtColL10.DecimalPlace = 0
        Me.txtColL10.FormatText = "###,###,##0.##"
        Me.txtColL10.FractionMode = False
        Me.txtColL10.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColL10.HankakuOnly = False
        Me.txtColL10.HighlightText = True
        Me.txtColL10.Location = New System.Drawing.Point(880, 208)
        Me.txtColL10.MaxLength = 20
        Me.txtColL10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL10.MustBe = False
        Me.txtColL10.Name = "txtColL10"
        Me.txtColL10.ObjectJpName = ""
        Me.txtColL10.Size = New System.Drawing.Size(80, 19)
        Me.txtColL10.TabIndex = 1011
        Me.txtColL10.Tag = "txtColL"
        Me.txtColL10.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColL10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL10.ZenkakuOnly = False
        '
        'txtColL9
        '
        Me.txtColL9.AllowLower = False
        Me.txtColL9.AllowNumber = False
        Me.txtColL9.AllowUpper = False
        Me.txtColL9.DecimalPlace = 0
        Me.txtColL9.FormatText = "###,###,##0.##"
        Me.txtColL9.FractionMode = False
        Me.txtColL9.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColL9.HankakuOnly = False
        Me.txtColL9.HighlightText = True
        Me.txtColL9.Location = New System.Drawing.Point(880, 189)
        Me.txtColL9.MaxLength = 20
        Me.txtColL9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL9.MustBe = False
        Me.txtColL9.Name = "txtColL9"
        Me.txtColL9.ObjectJpName = ""
        Me.txtColL9.Size = New System.Drawing.Size(80, 19)
        Me.txtColL9.TabIndex = 911
        Me.txtColL9.Tag = "txtColL"
        Me.txtColL9.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColL9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL9.ZenkakuOnly = False
        '
        'txtColL8
        '
        Me.txtColL8.AllowLower = False
        Me.txtColL8.AllowNumber = False
        Me.txtColL8.AllowUpper = False
        Me.txtColL8.DecimalPlace = 0
        Me.txtColL8.FormatText = "###,###,##0.##"
        Me.txtColL8.FractionMode = False
        Me.txtColL8.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColL8.HankakuOnly = False
        Me.txtColL8.HighlightText = True
        Me.txtColL8.Location = New System.Drawing.Point(880, 170)
        Me.txtColL8.MaxLength = 20
        Me.txtColL8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL8.MustBe = False
        Me.txtColL8.Name = "txtColL8"
        Me.txtColL8.ObjectJpName = ""
        Me.txtColL8.Size = New System.Drawing.Size(80, 19)
        Me.txtColL8.TabIndex = 811
        Me.txtColL8.Tag = "txtColL"
        Me.txtColL8.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColL8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL8.ZenkakuOnly = False
        '
        'txtColL7
        '
        Me.txtColL7.AllowLower = False
        Me.txtColL7.AllowNumber = False
        Me.txtColL7.AllowUpper = False
        Me.txtColL7.DecimalPlace = 0
        Me.txtColL7.FormatText = "###,###,##0.##"
        Me.txtColL7.FractionMode = False
        Me.txtColL7.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColL7.HankakuOnly = False
        Me.txtColL7.HighlightText = True
        Me.txtColL7.Location = New System.Drawing.Point(880, 151)
        Me.txtColL7.MaxLength = 20
        Me.txtColL7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL7.MustBe = False
        Me.txtColL7.Name = "txtColL7"
        Me.txtColL7.ObjectJpName = ""
        Me.txtColL7.Size = New System.Drawing.Size(80, 19)
        Me.txtColL7.TabIndex = 711
        Me.txtColL7.Tag = "txtColL"
        Me.txtColL7.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColL7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL7.ZenkakuOnly = False
        '
        'txtColL6
        '
        Me.txtColL6.AllowLower = False
        Me.txtColL6.AllowNumber = False
        Me.txtColL6.AllowUpper = False
        Me.txtColL6.DecimalPlace = 0
        Me.txtColL6.FormatText = "###,###,##0.##"
        Me.txtColL6.FractionMode = False
        Me.txtColL6.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColL6.HankakuOnly = False
        Me.txtColL6.HighlightText = True
        Me.txtColL6.Location = New System.Drawing.Point(880, 132)
        Me.txtColL6.MaxLength = 20
        Me.txtColL6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL6.MustBe = False
        Me.txtColL6.Name = "txtColL6"
        Me.txtColL6.ObjectJpName = ""
        Me.txtColL6.Size = New System.Drawing.Size(80, 19)
        Me.txtColL6.TabIndex = 611
        Me.txtColL6.Tag = "txtColL"
        Me.txtColL6.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColL6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL6.ZenkakuOnly = False
        '
        'txtColL5
        '
        Me.txtColL5.AllowLower = False
        Me.txtColL5.AllowNumber = False
        Me.txtColL5.AllowUpper = False
        Me.txtColL5.DecimalPlace = 0
        Me.txtColL5.FormatText = "###,###,##0.##"
        Me.txtColL5.FractionMode = False
        Me.txtColL5.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColL5.HankakuOnly = False
        Me.txtColL5.HighlightText = True
        Me.txtColL5.Location = New System.Drawing.Point(880, 113)
        Me.txtColL5.MaxLength = 20
        Me.txtColL5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL5.MustBe = False
        Me.txtColL5.Name = "txtColL5"
        Me.txtColL5.ObjectJpName = ""
        Me.txtColL5.Size = New System.Drawing.Size(80, 19)
        Me.txtColL5.TabIndex = 511
        Me.txtColL5.Tag = "txtColL"
        Me.txtColL5.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColL5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL5.ZenkakuOnly = False
        '
        'txtColL4
        '
        Me.txtColL4.AllowLower = False
        Me.txtColL4.AllowNumber = False
        Me.txtColL4.AllowUpper = False
        Me.txtColL4.DecimalPlace = 0
        Me.txtColL4.FormatText = "###,###,##0.##"
        Me.txtColL4.FractionMode = False
        Me.txtColL4.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColL4.HankakuOnly = False
        Me.txtColL4.HighlightText = True
        Me.txtColL4.Location = New System.Drawing.Point(880, 94)
        Me.txtColL4.MaxLength = 20
        Me.txtColL4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL4.MustBe = False
        Me.txtColL4.Name = "txtColL4"
        Me.txtColL4.ObjectJpName = ""
        Me.txtColL4.Size = New System.Drawing.Size(80, 19)
        Me.txtColL4.TabIndex = 411
        Me.txtColL4.Tag = "txtColL"
        Me.txtColL4.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColL4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL4.ZenkakuOnly = False
        '
        'txtColL3
        '
        Me.txtColL3.AllowLower = False
        Me.txtColL3.AllowNumber = False
        Me.txtColL3.AllowUpper = False
        Me.txtColL3.DecimalPlace = 0
        Me.txtColL3.FormatText = "###,###,##0.##"
        Me.txtColL3.FractionMode = False
        Me.txtColL3.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColL3.HankakuOnly = False
        Me.txtColL3.HighlightText = True
        Me.txtColL3.Location = New System.Drawing.Point(880, 75)
        Me.txtColL3.MaxLength = 20
        Me.txtColL3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL3.MustBe = False
        Me.txtColL3.Name = "txtColL3"
        Me.txtColL3.ObjectJpName = ""
        Me.txtColL3.Size = New System.Drawing.Size(80, 19)
        Me.txtColL3.TabIndex = 311
        Me.txtColL3.Tag = "txtColL"
        Me.txtColL3.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColL3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL3.ZenkakuOnly = False
        '
        'txtColL2
        '
        Me.txtColL2.AllowLower = False
        Me.txtColL2.AllowNumber = False
        Me.txtColL2.AllowUpper = False
        Me.txtColL2.DecimalPlace = 0
        Me.txtColL2.FormatText = "###,###,##0.##"
        Me.txtColL2.FractionMode = False
        Me.txtColL2.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColL2.HankakuOnly = False
        Me.txtColL2.HighlightText = True
        Me.txtColL2.Location = New System.Drawing.Point(880, 56)
        Me.txtColL2.MaxLength = 20
        Me.txtColL2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL2.MustBe = False
        Me.txtColL2.Name = "txtColL2"
        Me.txtColL2.ObjectJpName = ""
        Me.txtColL2.Size = New System.Drawing.Size(80, 19)
        Me.txtColL2.TabIndex = 211
        Me.txtColL2.Tag = "txtColL"
        Me.txtColL2.TextMode = GrapeCity.Win.Editors.TextModeConstants.Normal
        Me.txtColL2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL2.ZenkakuOnly = False
        '
        'txtColL1
        '
        Me.txtColL1.AllowLower = False
        Me.txtColL1.AllowNumber = False
        Me.txtColL1.AllowUpper = False
        Me.txtColL1.DecimalPlace = 0
        Me.txtColL1.FormatText = "###,###,##0.##"
        Me.txtColL1.FractionMode = False
        Me.txtColL1.FractionType = GrapeCity.Win.Editors.FpFractionType.Round
        Me.txtColL1.HankakuOnly = False
        Me.txtColL1.HighlightText = True
        Me.txtColL1.Location = New System.Drawing.Point(880, 37)
        Me.txtColL1.MaxLength = 20
        Me.txtColL1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL1.MustBe = False
        Me.txtColL1.Name = "txtColL1"
        Me.txtColL1.ObjectJpName = ""
        Me.txtColL1.Size = New System.Drawing.Size(80, 19)
        Me.txtColL1.TabIndex = 111
        Me.txtColL1.Tag = "txtColL"

    End Sub
End Class
