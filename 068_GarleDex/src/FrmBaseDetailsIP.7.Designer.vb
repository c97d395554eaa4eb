Partial Class FrmBaseDetailsIP
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Me.cmbColH12.MustBe = False
        Me.cmbColH12.Name = "cmbColH12"
        Me.cmbColH12.ObjectJpName = ""
        Me.cmbColH12.PressSearchMode = 0
        Me.cmbColH12.Size = New System.Drawing.Size(80, 20)
        Me.cmbColH12.SplitChr = ":"
        Me.cmbColH12.SplitMode = 0
        Me.cmbColH12.TabIndex = 1207
        Me.cmbColH12.Tag = "cmbColH"
        Me.cmbColH12.Text = "0"
        Me.cmbColH12.TextMode = 0
        Me.cmbColH12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH12.ZenkakuOnly = False
        '
        'cmbColH13
        '
        Me.cmbColH13.AllowLower = False
        Me.cmbColH13.AllowNumber = False
        Me.cmbColH13.AllowUpper = False
        Me.cmbColH13.DecimalPlace = 0
        Me.cmbColH13.FormatText = ""
        Me.cmbColH13.Fraction_Mode = False
        Me.cmbColH13.FractionType = 1
        Me.cmbColH13.HankakuOnly = False
        Me.cmbColH13.HighlightText = True
        Me.cmbColH13.Location = New System.Drawing.Point(520, 264)
        Me.cmbColH13.MaxLength = 30
        Me.cmbColH13.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH13.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH13.MustBe = False
        Me.cmbColH13.Name = "cmbColH13"
        Me.cmbColH13.ObjectJpName = ""
        Me.cmbColH13.PressSearchMode = 0
        Me.cmbColH13.Size = New System.Drawing.Size(80, 20)
        Me.cmbColH13.SplitChr = ":"
        Me.cmbColH13.SplitMode = 0
        Me.cmbColH13.TabIndex = 1307
        Me.cmbColH13.Tag = "cmbColH"
        Me.cmbColH13.Text = "0"
        Me.cmbColH13.TextMode = 0
        Me.cmbColH13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH13.ZenkakuOnly = False
        '
        'cmbColH14
        '
        Me.cmbColH14.AllowLower = False
        Me.cmbColH14.AllowNumber = False
        Me.cmbColH14.AllowUpper = False
        Me.cmbColH14.DecimalPlace = 0
        Me.cmbColH14.FormatText = ""
        Me.cmbColH14.Fraction_Mode = False
        Me.cmbColH14.FractionType = 1
        Me.cmbColH14.HankakuOnly = False
        Me.cmbColH14.HighlightText = True
        Me.cmbColH14.Location = New System.Drawing.Point(520, 283)
        Me.cmbColH14.MaxLength = 30
        Me.cmbColH14.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH14.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH14.MustBe = False
        Me.cmbColH14.Name = "cmbColH14"
        Me.cmbColH14.ObjectJpName = ""
        Me.cmbColH14.PressSearchMode = 0
        Me.cmbColH14.Size = New System.Drawing.Size(80, 20)
        Me.cmbColH14.SplitChr = ":"
        Me.cmbColH14.SplitMode = 0
        Me.cmbColH14.TabIndex = 1407
        Me.cmbColH14.Tag = "cmbColH"
        Me.cmbColH14.Text = "0"
        Me.cmbColH14.TextMode = 0
        Me.cmbColH14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH14.ZenkakuOnly = False
        '
        'cmbColH15
        '
        Me.cmbColH15.AllowLower = False
        Me.cmbColH15.AllowNumber = False
        Me.cmbColH15.AllowUpper = False
        Me.cmbColH15.DecimalPlace = 0
        Me.cmbColH15.FormatText = ""
        Me.cmbColH15.Fraction_Mode = False
        Me.cmbColH15.FractionType = 1
        Me.cmbColH15.HankakuOnly = False
        Me.cmbColH15.HighlightText = True
        Me.cmbColH15.Location = New System.Drawing.Point(520, 302)
        Me.cmbColH15.MaxLength = 30
        Me.cmbColH15.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH15.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH15.MustBe = False
        Me.cmbColH15.Name = "cmbColH15"
        Me.cmbColH15.ObjectJpName = ""
        Me.cmbColH15.PressSearchMode = 0
        Me.cmbColH15.Size = New System.Drawing.Size(80, 20)
        Me.cmbColH15.SplitChr = ":"
        Me.cmbColH15.SplitMode = 0
        Me.cmbColH15.TabIndex = 1507
        Me.cmbColH15.Tag = "cmbColH"
        Me.cmbColH15.Text = "0"
        Me.cmbColH15.TextMode = 0
        Me.cmbColH15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH15.ZenkakuOnly = False
        '
        'cmbColH2
        '
        Me.cmbColH2.AllowLower = False
        Me.cmbColH2.AllowNumber = False
        Me.cmbColH2.AllowUpper = False
        Me.cmbColH2.DecimalPlace = 0
        Me.cmbColH2.FormatText = ""
        Me.cmbColH2.Fraction_Mode = False
        Me.cmbColH2.FractionType = 1
        Me.cmbColH2.HankakuOnly = False
        Me.cmbColH2.HighlightText = True
        Me.cmbColH2.Location = New System.Drawing.Point(520, 55)
        Me.cmbColH2.MaxLength = 30
        Me.cmbColH2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH2.MustBe = False
        Me.cmbColH2.Name = "cmbColH2"
        Me.cmbColH2.ObjectJpName = ""
        Me.cmbColH2.PressSearchMode = 0
        Me.cmbColH2.Size = New System.Drawing.Size(80, 20)
        Me.cmbColH2.SplitChr = ":"
        Me.cmbColH2.SplitMode = 0
        Me.cmbColH2.TabIndex = 207
        Me.cmbColH2.Tag = "cmbColH"
        Me.cmbColH2.Text = "0"
        Me.cmbColH2.TextMode = 0
        Me.cmbColH2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH2.ZenkakuOnly = False
        '
        'cmbColH3
        '
        Me.cmbColH3.AllowLower = False
        Me.cmbColH3.AllowNumber = False
        Me.cmbColH3.AllowUpper = False
        Me.cmbColH3.DecimalPlace = 0
        Me.cmbColH3.FormatText = ""
        Me.cmbColH3.Fraction_Mode = False
        Me.cmbColH3.FractionType = 1
        Me.cmbColH3.HankakuOnly = False
        Me.cmbColH3.HighlightText = True
        Me.cmbColH3.Location = New System.Drawing.Point(520, 74)
        Me.cmbColH3.MaxLength = 30
        Me.cmbColH3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH3.MustBe = False
        Me.cmbColH3.Name = "cmbColH3"
        Me.cmbColH3.ObjectJpName = ""
        Me.cmbColH3.PressSearchMode = 0
        Me.cmbColH3.Size = New System.Drawing.Size(80, 20)
        Me.cmbColH3.SplitChr = ":"
        Me.cmbColH3.SplitMode = 0
        Me.cmbColH3.TabIndex = 307
        Me.cmbColH3.Tag = "cmbColH"
        Me.cmbColH3.Text = "0"
        Me.cmbColH3.TextMode = 0
        Me.cmbColH3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH3.ZenkakuOnly = False
        '
        'cmbColH4
        '
        Me.cmbColH4.AllowLower = False
        Me.cmbColH4.AllowNumber = False
        Me.cmbColH4.AllowUpper = False
        Me.cmbColH4.DecimalPlace = 0
        Me.cmbColH4.FormatText = ""
        Me.cmbColH4.Fraction_Mode = False
        Me.cmbColH4.FractionType = 1
        Me.cmbColH4.HankakuOnly = False
        Me.cmbColH4.HighlightText = True
        Me.cmbColH4.Location = New System.Drawing.Point(520, 93)
        Me.cmbColH4.MaxLength = 30
        Me.cmbColH4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH4.MustBe = False
        Me.cmbColH4.Name = "cmbColH4"
        Me.cmbColH4.ObjectJpName = ""
        Me.cmbColH4.PressSearchMode = 0
        Me.cmbColH4.Size = New System.Drawing.Size(80, 20)
        Me.cmbColH4.SplitChr = ":"
        Me.cmbColH4.SplitMode = 0
        Me.cmbColH4.TabIndex = 407
        Me.cmbColH4.Tag = "cmbColH"
        Me.cmbColH4.Text = "0"
        Me.cmbColH4.TextMode = 0
        Me.cmbColH4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH4.ZenkakuOnly = False
        '
        'cmbColH5
        '
        Me.cmbColH5.AllowLower = False
        Me.cmbColH5.AllowNumber = False
        Me.cmbColH5.AllowUpper = False
        Me.cmbColH5.DecimalPlace = 0
        Me.cmbColH5.FormatText = ""
        Me.cmbColH5.Fraction_Mode = False
        Me.cmbColH5.FractionType = 1
        Me.cmbColH5.HankakuOnly = False
        Me.cmbColH5.HighlightText = True
        Me.cmbColH5.Location = New System.Drawing.Point(520, 112)
        Me.cmbColH5.MaxLength = 30
        Me.cmbColH5.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH5.MustBe = False
        Me.cmbColH5.Name = "cmbColH5"
        Me.cmbColH5.ObjectJpName = ""
        Me.cmbColH5.PressSearchMode = 0
        Me.cmbColH5.Size = New System.Drawing.Size(80, 20)
        Me.cmbColH5.SplitChr = ":"
        Me.cmbColH5.SplitMode = 0
        Me.cmbColH5.TabIndex = 507
        Me.cmbColH5.Tag = "cmbColH"
        Me.cmbColH5.Text = "0"
        Me.cmbColH5.TextMode = 0
        Me.cmbColH5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH5.ZenkakuOnly = False
        '
        'cmbColH6
        '
        Me.cmbColH6.AllowLower = False
        Me.cmbColH6.AllowNumber = False
        Me.cmbColH6.AllowUpper = False
        Me.cmbColH6.DecimalPlace = 0
        Me.cmbColH6.FormatText = ""
        Me.cmbColH6.Fraction_Mode = False
        Me.cmbColH6.FractionType = 1
        Me.cmbColH6.HankakuOnly = False
        Me.cmbColH6.HighlightText = True
        Me.cmbColH6.Location = New System.Drawing.Point(520, 131)
        Me.cmbColH6.MaxLength = 30
        Me.cmbColH6.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH6.MustBe = False
        Me.cmbColH6.Name = "cmbColH6"
        Me.cmbColH6.ObjectJpName = ""
        Me.cmbColH6.PressSearchMode = 0
        Me.cmbColH6.Size = New System.Drawing.Size(80, 20)
        Me.cmbColH6.SplitChr = ":"
        Me.cmbColH6.SplitMode = 0
        Me.cmbColH6.TabIndex = 607
        Me.cmbColH6.Tag = "cmbColH"
        Me.cmbColH6.Text = "0"
        Me.cmbColH6.TextMode = 0
        Me.cmbColH6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH6.ZenkakuOnly = False
        '
        'cmbColH7
        '
        Me.cmbColH7.AllowLower = False
        Me.cmbColH7.AllowNumber = False
        Me.cmbColH7.AllowUpper = False
        Me.cmbColH7.DecimalPlace = 0
        Me.cmbColH7.FormatText = ""
        Me.cmbColH7.Fraction_Mode = False
        Me.cmbColH7.FractionType = 1
        Me.cmbColH7.HankakuOnly = False
        Me.cmbColH7.HighlightText = True
        Me.cmbColH7.Location = New System.Drawing.Point(520, 150)
        Me.cmbColH7.MaxLength = 30
        Me.cmbColH7.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH7.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH7.MustBe = False
        Me.cmbColH7.Name = "cmbColH7"
        Me.cmbColH7.ObjectJpName = ""
        Me.cmbColH7.PressSearchMode = 0
        Me.cmbColH7.Size = New System.Drawing.Size(80, 20)
        Me.cmbColH7.SplitChr = ":"
        Me.cmbColH7.SplitMode = 0
        Me.cmbColH7.TabIndex = 707
        Me.cmbColH7.Tag = "cmbColH"
        Me.cmbColH7.Text = "0"
        Me.cmbColH7.TextMode = 0
        Me.cmbColH7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH7.ZenkakuOnly = False
        '
        'cmbColH8
        '
        Me.cmbColH8.AllowLower = False
        Me.cmbColH8.AllowNumber = False
        Me.cmbColH8.AllowUpper = False
        Me.cmbColH8.DecimalPlace = 0
        Me.cmbColH8.FormatText = ""
        Me.cmbColH8.Fraction_Mode = False
        Me.cmbColH8.FractionType = 1
        Me.cmbColH8.HankakuOnly = False
        Me.cmbColH8.HighlightText = True
        Me.cmbColH8.Location = New System.Drawing.Point(520, 169)
        Me.cmbColH8.MaxLength = 30
        Me.cmbColH8.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH8.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH8.MustBe = False
        Me.cmbColH8.Name = "cmbColH8"
        Me.cmbColH8.ObjectJpName = ""
        Me.cmbColH8.PressSearchMode = 0
        Me.cmbColH8.Size = New System.Drawing.Size(80, 20)
        Me.cmbColH8.SplitChr = ":"
        Me.cmbColH8.SplitMode = 0
        Me.cmbColH8.TabIndex = 807
        Me.cmbColH8.Tag = "cmbColH"
        Me.cmbColH8.Text = "0"
        Me.cmbColH8.TextMode = 0
        Me.cmbColH8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH8.ZenkakuOnly = False
        '
        'cmbColH9
        '
        Me.cmbColH9.AllowLower = False
        Me.cmbColH9.AllowNumber = False
        Me.cmbColH9.AllowUpper = False
        Me.cmbColH9.DecimalPlace = 0
        Me.cmbColH9.FormatText = ""
        Me.cmbColH9.Fraction_Mode = False
        Me.cmbColH9.FractionType = 1
        Me.cmbColH9.HankakuOnly = False
        Me.cmbColH9.HighlightText = True
        Me.cmbColH9.Location = New System.Drawing.Point(520, 188)
        Me.cmbColH9.MaxLength = 30
        Me.cmbColH9.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH9.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH9.MustBe = False
        Me.cmbColH9.Name = "cmbColH9"
        Me.cmbColH9.ObjectJpName = ""
        Me.cmbColH9.PressSearchMode = 0
        Me.cmbColH9.Size = New System.Drawing.Size(80, 20)
        Me.cmbColH9.SplitChr = ":"
        Me.cmbColH9.SplitMode = 0
        Me.cmbColH9.TabIndex = 907
        Me.cmbColH9.Tag = "cmbColH"
        Me.cmbColH9.Text = "0"
        Me.cmbColH9.TextMode = 0
        Me.cmbColH9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColH9.ZenkakuOnly = False
        '
        'cmbColI1
        '
        Me.cmbColI1.AllowLower = False
        Me.cmbColI1.AllowNumber = False
        Me.cmbColI1.AllowUpper = False
        Me.cmbColI1.DecimalPlace = 0
        Me.cmbColI1.FormatText = ""
        Me.cmbColI1.Fraction_Mode = False
        Me.cmbColI1.FractionType = 1
        Me.cmbColI1.HankakuOnly = False
        Me.cmbColI1.HighlightText = True
        Me.cmbColI1.Location = New System.Drawing.Point(600, 36)
        Me.cmbColI1.MaxLength = 30
        Me.cmbColI1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI1.MustBe = False
        Me.cmbColI1.Name = "cmbColI1"
        Me.cmbColI1.ObjectJpName = ""
        Me.cmbColI1.PressSearchMode = 0
        Me.cmbColI1.Size = New System.Drawing.Size(80, 20)
        Me.cmbColI1.SplitChr = ":"
        Me.cmbColI1.SplitMode = 0
        Me.cmbColI1.TabIndex = 108
        Me.cmbColI1.Tag = "cmbColI"
        Me.cmbColI1.Text = "0"
        Me.cmbColI1.TextMode = 0
        Me.cmbColI1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI1.ZenkakuOnly = False
        '
        'cmbColI10
        '
        Me.cmbColI10.AllowLower = False
        Me.cmbColI10.AllowNumber = False
        Me.cmbColI10.AllowUpper = False
        Me.cmbColI10.DecimalPlace = 0
        Me.cmbColI10.FormatText = ""
        Me.cmbColI10.Fraction_Mode = False
        Me.cmbColI10.FractionType = 1
        Me.cmbColI10.HankakuOnly = False
        Me.cmbColI10.HighlightText = True
        Me.cmbColI10.Location = New System.Drawing.Point(600, 207)
        Me.cmbColI10.MaxLength = 30
        Me.cmbColI10.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI10.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI10.MustBe = False
        Me.cmbColI10.Name = "cmbColI10"
        Me.cmbColI10.ObjectJpName = ""
        Me.cmbColI10.PressSearchMode = 0
        Me.cmbColI10.Size = New System.Drawing.Size(80, 20)
        Me.cmbColI10.SplitChr = ":"
        Me.cmbColI10.SplitMode = 0
        Me.cmbColI10.TabIndex = 1008
        Me.cmbColI10.Tag = "cmbColI"
        Me.cmbColI10.Text = "0"
        Me.cmbColI10.TextMode = 0
        Me.cmbColI10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI10.ZenkakuOnly = False
        '
        'cmbColI11
        '
        Me.cmbColI11.AllowLower = False
        Me.cmbColI11.AllowNumber = False
        Me.cmbColI11.AllowUpper = False
        Me.cmbColI11.DecimalPlace = 0
        Me.cmbColI11.FormatText = ""
        Me.cmbColI11.Fraction_Mode = False
        Me.cmbColI11.FractionType = 1
        Me.cmbColI11.HankakuOnly = False
        Me.cmbColI11.HighlightText = True
        Me.cmbColI11.Location = New System.Drawing.Point(600, 226)
        Me.cmbColI11.MaxLength = 30
        Me.cmbColI11.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI11.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI11.MustBe = False
        Me.cmbColI11.Name = "cmbColI11"
        Me.cmbColI11.ObjectJpName = ""
        Me.cmbColI11.PressSearchMode = 0
        Me.cmbColI11.Size = New System.Drawing.Size(80, 20)
        Me.cmbColI11.SplitChr = ":"
        Me.cmbColI11.SplitMode = 0
        Me.cmbColI11.TabIndex = 1108
        Me.cmbColI11.Tag = "cmbColI"
        Me.cmbColI11.Text = "0"
        Me.cmbColI11.TextMode = 0
        Me.cmbColI11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI11.ZenkakuOnly = False
        '
        'cmbColI12
        '
        Me.cmbColI12.AllowLower = False
        Me.cmbColI12.AllowNumber = False
        Me.cmbColI12.AllowUpper = False
        Me.cmbColI12.DecimalPlace = 0
        Me.cmbColI12.FormatText = ""
        Me.cmbColI12.Fraction_Mode = False
        Me.cmbColI12.FractionType = 1
        Me.cmbColI12.HankakuOnly = False
        Me.cmbColI12.HighlightText = True
        Me.cmbColI12.Location = New System.Drawing.Point(600, 245)
        Me.cmbColI12.MaxLength = 30
        Me.cmbColI12.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI12.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI12.MustBe = False
        Me.cmbColI12.Name = "cmbColI12"
        Me.cmbColI12.ObjectJpName = ""
        Me.cmbColI12.PressSearchMode = 0
        Me.cmbColI12.Size = New System.Drawing.Size(80, 20)
        Me.cmbColI12.SplitChr = ":"
        Me.cmbColI12.SplitMode = 0
        Me.cmbColI12.TabIndex = 1208
        Me.cmbColI12.Tag = "cmbColI"
        Me.cmbColI12.Text = "0"
        Me.cmbColI12.TextMode = 0
        Me.cmbColI12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI12.ZenkakuOnly = False
        '
        'cmbColI13
        '
        Me.cmbColI13.AllowLower = False
        Me.cmbColI13.AllowNumber = False
        Me.cmbColI13.AllowUpper = False
        Me.cmbColI13.DecimalPlace = 0
        Me.cmbColI13.FormatText = ""
        Me.cmbColI13.Fraction_Mode = False
        Me.cmbColI13.FractionType = 1
        Me.cmbColI13.HankakuOnly = False
        Me.cmbColI13.HighlightText = True
        Me.cmbColI13.Location = New System.Drawing.Point(600, 264)
        Me.cmbColI13.MaxLength = 30
        Me.cmbColI13.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI13.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI13.MustBe = False
        Me.cmbColI13.Name = "cmbColI13"
        Me.cmbColI13.ObjectJpName = ""
        Me.cmbColI13.PressSearchMode = 0
        Me.cmbColI13.Size = New System.Drawing.Size(80, 20)
        Me.cmbColI13.SplitChr = ":"
        Me.cmbColI13.SplitMode = 0
        Me.cmbColI13.TabIndex = 1308
        Me.cmbColI13.Tag = "cmbColI"
        Me.cmbColI13.Text = "0"
        Me.cmbColI13.TextMode = 0
        Me.cmbColI13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI13.ZenkakuOnly = False
        '
        'cmbColI14
        '
        Me.cmbColI14.AllowLower = False
        Me.cmbColI14.AllowNumber = False
        Me.cmbColI14.AllowUpper = False
        Me.cmbColI14.DecimalPlace = 0
        Me.cmbColI14.FormatText = ""
        Me.cmbColI14.Fraction_Mode = False
        Me.cmbColI14.FractionType = 1
        Me.cmbColI14.HankakuOnly = False
        Me.cmbColI14.HighlightText = True
        Me.cmbColI14.Location = New System.Drawing.Point(600, 283)
        Me.cmbColI14.MaxLength = 30
        Me.cmbColI14.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI14.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI14.MustBe = False
        Me.cmbColI14.Name = "cmbColI14"
        Me.cmbColI14.ObjectJpName = ""
        Me.cmbColI14.PressSearchMode = 0
        Me.cmbColI14.Size = New System.Drawing.Size(80, 20)
        Me.cmbColI14.SplitChr = ":"
        Me.cmbColI14.SplitMode = 0
        Me.cmbColI14.TabIndex = 1408
        Me.cmbColI14.Tag = "cmbColI"
        Me.cmbColI14.Text = "0"
        Me.cmbColI14.TextMode = 0
        Me.cmbColI14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI14.ZenkakuOnly = False
        '
        'cmbColI15
        '
        Me.cmbColI15.AllowLower = False
        Me.cmbColI15.AllowNumber = False
        Me.cmbColI15.AllowUpper = False
        Me.cmbColI15.DecimalPlace = 0
        Me.cmbColI15.FormatText = ""
        Me.cmbColI15.Fraction_Mode = False
        Me.cmbColI15.FractionType = 1
        Me.cmbColI15.HankakuOnly = False
        Me.cmbColI15.HighlightText = True
        Me.cmbColI15.Location = New System.Drawing.Point(600, 302)
        Me.cmbColI15.MaxLength = 30
        Me.cmbColI15.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI15.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI15.MustBe = False
        Me.cmbColI15.Name = "cmbColI15"
        Me.cmbColI15.ObjectJpName = ""
        Me.cmbColI15.PressSearchMode = 0
        Me.cmbColI15.Size = New System.Drawing.Size(80, 20)
        Me.cmbColI15.SplitChr = ":"
        Me.cmbColI15.SplitMode = 0
        Me.cmbColI15.TabIndex = 1508
        Me.cmbColI15.Tag = "cmbColI"
        Me.cmbColI15.Text = "0"
        Me.cmbColI15.TextMode = 0
        Me.cmbColI15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI15.ZenkakuOnly = False
        '
        'cmbColI2
        '
        Me.cmbColI2.AllowLower = False
        Me.cmbColI2.AllowNumber = False
        Me.cmbColI2.AllowUpper = False
        Me.cmbColI2.DecimalPlace = 0
        Me.cmbColI2.FormatText = ""
        Me.cmbColI2.Fraction_Mode = False
        Me.cmbColI2.FractionType = 1
        Me.cmbColI2.HankakuOnly = False
        Me.cmbColI2.HighlightText = True
        Me.cmbColI2.Location = New System.Drawing.Point(600, 55)
        Me.cmbColI2.MaxLength = 30
        Me.cmbColI2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI2.MustBe = False
        Me.cmbColI2.Name = "cmbColI2"
        Me.cmbColI2.ObjectJpName = ""
        Me.cmbColI2.PressSearchMode = 0
        Me.cmbColI2.Size = New System.Drawing.Size(80, 20)
        Me.cmbColI2.SplitChr = ":"
        Me.cmbColI2.SplitMode = 0
        Me.cmbColI2.TabIndex = 208
        Me.cmbColI2.Tag = "cmbColI"
        Me.cmbColI2.Text = "0"
        Me.cmbColI2.TextMode = 0
        Me.cmbColI2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI2.ZenkakuOnly = False
        '
        'cmbColI3
        '
        Me.cmbColI3.AllowLower = False
        Me.cmbColI3.AllowNumber = False
        Me.cmbColI3.AllowUpper = False
        Me.cmbColI3.DecimalPlace = 0
        Me.cmbColI3.FormatText = ""
        Me.cmbColI3.Fraction_Mode = False
        Me.cmbColI3.FractionType = 1
        Me.cmbColI3.HankakuOnly = False
        Me.cmbColI3.HighlightText = True
        Me.cmbColI3.Location = New System.Drawing.Point(600, 74)
        Me.cmbColI3.MaxLength = 30
        Me.cmbColI3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI3.MustBe = False
        Me.cmbColI3.Name = "cmbColI3"
        Me.cmbColI3.ObjectJpName = ""
        Me.cmbColI3.PressSearchMode = 0
        Me.cmbColI3.Size = New System.Drawing.Size(80, 20)
        Me.cmbColI3.SplitChr = ":"
        Me.cmbColI3.SplitMode = 0
        Me.cmbColI3.TabIndex = 308
        Me.cmbColI3.Tag = "cmbColI"
        Me.cmbColI3.Text = "0"
        Me.cmbColI3.TextMode = 0
        Me.cmbColI3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI3.ZenkakuOnly = False
        '
        'cmbColI4
        '
        Me.cmbColI4.AllowLower = False
        Me.cmbColI4.AllowNumber = False
        Me.cmbColI4.AllowUpper = False
        Me.cmbColI4.DecimalPlace = 0
        Me.cmbColI4.FormatText = ""
        Me.cmbColI4.Fraction_Mode = False
        Me.cmbColI4.FractionType = 1
        Me.cmbColI4.HankakuOnly = False
        Me.cmbColI4.HighlightText = True
        Me.cmbColI4.Location = New System.Drawing.Point(600, 93)
        Me.cmbColI4.MaxLength = 30
        Me.cmbColI4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI4.MustBe = False
        Me.cmbColI4.Name = "cmbColI4"
        Me.cmbColI4.ObjectJpName = ""
        Me.cmbColI4.PressSearchMode = 0
        Me.cmbColI4.Size = New System.Drawing.Size(80, 20)
        Me.cmbColI4.SplitChr = ":"
        Me.cmbColI4.SplitMode = 0
        Me.cmbColI4.TabIndex = 408
        Me.cmbColI4.Tag = "cmbColI"
        Me.cmbColI4.Text = "0"
        Me.cmbColI4.TextMode = 0
        Me.cmbColI4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI4.ZenkakuOnly = False
        '
        'cmbColI5
        '
        Me.cmbColI5.AllowLower = False
        Me.cmbColI5.AllowNumber = False
        Me.cmbColI5.AllowUpper = False
        Me.cmbColI5.DecimalPlace = 0
        Me.cmbColI5.FormatText = ""
        Me.cmbColI5.Fraction_Mode = False
        Me.cmbColI5.FractionType = 1
        Me.cmbColI5.HankakuOnly = False
        Me.cmbColI5.HighlightText = True
        Me.cmbColI5.Location = New System.Drawing.Point(600, 112)
        Me.cmbColI5.MaxLength = 30
        Me.cmbColI5.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI5.MustBe = False
        Me.cmbColI5.Name = "cmbColI5"
        Me.cmbColI5.ObjectJpName = ""
        Me.cmbColI5.PressSearchMode = 0
        Me.cmbColI5.Size = New System.Drawing.Size(80, 20)
        Me.cmbColI5.SplitChr = ":"
        Me.cmbColI5.SplitMode = 0
        Me.cmbColI5.TabIndex = 508
        Me.cmbColI5.Tag = "cmbColI"
        Me.cmbColI5.Text = "0"
        Me.cmbColI5.TextMode = 0
        Me.cmbColI5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI5.ZenkakuOnly = False
        '
        'cmbColI6
        '
        Me.cmbColI6.AllowLower = False
        Me.cmbColI6.AllowNumber = False
        Me.cmbColI6.AllowUpper = False
        Me.cmbColI6.DecimalPlace = 0
        Me.cmbColI6.FormatText = ""
        Me.cmbColI6.Fraction_Mode = False
        Me.cmbColI6.FractionType = 1
        Me.cmbColI6.HankakuOnly = False
        Me.cmbColI6.HighlightText = True
        Me.cmbColI6.Location = New System.Drawing.Point(600, 131)
        Me.cmbColI6.MaxLength = 30
        Me.cmbColI6.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI6.MustBe = False
        Me.cmbColI6.Name = "cmbColI6"
        Me.cmbColI6.ObjectJpName = ""
        Me.cmbColI6.PressSearchMode = 0
        Me.cmbColI6.Size = New System.Drawing.Size(80, 20)
        Me.cmbColI6.SplitChr = ":"
        Me.cmbColI6.SplitMode = 0
        Me.cmbColI6.TabIndex = 608
        Me.cmbColI6.Tag = "cmbColI"
        Me.cmbColI6.Text = "0"
        Me.cmbColI6.TextMode = 0
        Me.cmbColI6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI6.ZenkakuOnly = False
        '
        'cmbColI7
        '
        Me.cmbColI7.AllowLower = False
        Me.cmbColI7.AllowNumber = False
        Me.cmbColI7.AllowUpper = False
        Me.cmbColI7.DecimalPlace = 0
        Me.cmbColI7.FormatText = ""
        Me.cmbColI7.Fraction_Mode = False
        Me.cmbColI7.FractionType = 1
        Me.cmbColI7.HankakuOnly = False
        Me.cmbColI7.HighlightText = True
        Me.cmbColI7.Location = New System.Drawing.Point(600, 150)
        Me.cmbColI7.MaxLength = 30
        Me.cmbColI7.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI7.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI7.MustBe = False
        Me.cmbColI7.Name = "cmbColI7"
        Me.cmbColI7.ObjectJpName = ""
        Me.cmbColI7.PressSearchMode = 0
        Me.cmbColI7.Size = New System.Drawing.Size(80, 20)
        Me.cmbColI7.SplitChr = ":"
        Me.cmbColI7.SplitMode = 0
        Me.cmbColI7.TabIndex = 708
        Me.cmbColI7.Tag = "cmbColI"
        Me.cmbColI7.Text = "0"
        Me.cmbColI7.TextMode = 0
        Me.cmbColI7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI7.ZenkakuOnly = False
        '
        'cmbColI8
        '
        Me.cmbColI8.AllowLower = False
        Me.cmbColI8.AllowNumber = False
        Me.cmbColI8.AllowUpper = False
        Me.cmbColI8.DecimalPlace = 0
        Me.cmbColI8.FormatText = ""
        Me.cmbColI8.Fraction_Mode = False
        Me.cmbColI8.FractionType = 1
        Me.cmbColI8.HankakuOnly = False
        Me.cmbColI8.HighlightText = True
        Me.cmbColI8.Location = New System.Drawing.Point(600, 169)
        Me.cmbColI8.MaxLength = 30
        Me.cmbColI8.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI8.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI8.MustBe = False
        Me.cmbColI8.Name = "cmbColI8"
        Me.cmbColI8.ObjectJpName = ""
        Me.cmbColI8.PressSearchMode = 0
        Me.cmbColI8.Size = New System.Drawing.Size(80, 20)
        Me.cmbColI8.SplitChr = ":"
        Me.cmbColI8.SplitMode = 0
        Me.cmbColI8.TabIndex = 808
        Me.cmbColI8.Tag = "cmbColI"
        Me.cmbColI8.Text = "0"
        Me.cmbColI8.TextMode = 0
        Me.cmbColI8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI8.ZenkakuOnly = False
        '
        'cmbColI9
        '
        Me.cmbColI9.AllowLower = False
        Me.cmbColI9.AllowNumber = False
        Me.cmbColI9.AllowUpper = False
        Me.cmbColI9.DecimalPlace = 0
        Me.cmbColI9.FormatText = ""
        Me.cmbColI9.Fraction_Mode = False
        Me.cmbColI9.FractionType = 1
        Me.cmbColI9.HankakuOnly = False
        Me.cmbColI9.HighlightText = True
        Me.cmbColI9.Location = New System.Drawing.Point(600, 188)
        Me.cmbColI9.MaxLength = 30
        Me.cmbColI9.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI9.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI9.MustBe = False
        Me.cmbColI9.Name = "cmbColI9"
        Me.cmbColI9.ObjectJpName = ""
        Me.cmbColI9.PressSearchMode = 0
        Me.cmbColI9.Size = New System.Drawing.Size(80, 20)
        Me.cmbColI9.SplitChr = ":"
        Me.cmbColI9.SplitMode = 0
        Me.cmbColI9.TabIndex = 908
        Me.cmbColI9.Tag = "cmbColI"
        Me.cmbColI9.Text = "0"
        Me.cmbColI9.TextMode = 0
        Me.cmbColI9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColI9.ZenkakuOnly = False
        '
        'cmbColJ1
        '
        Me.cmbColJ1.AllowLower = False
        Me.cmbColJ1.AllowNumber = False
        Me.cmbColJ1.AllowUpper = False
        Me.cmbColJ1.DecimalPlace = 0
        Me.cmbColJ1.FormatText = ""
        Me.cmbColJ1.Fraction_Mode = False
        Me.cmbColJ1.FractionType = 1
        Me.cmbColJ1.HankakuOnly = False
        Me.cmbColJ1.HighlightText = True
        Me.cmbColJ1.Location = New System.Drawing.Point(680, 36)
        Me.cmbColJ1.MaxLength = 30
        Me.cmbColJ1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ1.MustBe = False
        Me.cmbColJ1.Name = "cmbColJ1"
        Me.cmbColJ1.ObjectJpName = ""
        Me.cmbColJ1.PressSearchMode = 0
        Me.cmbColJ1.Size = New System.Drawing.Size(96, 20)
        Me.cmbColJ1.SplitChr = ":"
        Me.cmbColJ1.SplitMode = 0
        Me.cmbColJ1.TabIndex = 109
        Me.cmbColJ1.Tag = "cmbColJ"
        Me.cmbColJ1.Text = "0"
        Me.cmbColJ1.TextMode = 0
        Me.cmbColJ1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ1.ZenkakuOnly = False
        '
        'cmbColJ10
        '
        Me.cmbColJ10.AllowLower = False
        Me.cmbColJ10.AllowNumber = False
        Me.cmbColJ10.AllowUpper = False
        Me.cmbColJ10.DecimalPlace = 0
        Me.cmbColJ10.FormatText = ""
        Me.cmbColJ10.Fraction_Mode = False
        Me.cmbColJ10.FractionType = 1
        Me.cmbColJ10.HankakuOnly = False
        Me.cmbColJ10.HighlightText = True
        Me.cmbColJ10.Location = New System.Drawing.Point(680, 207)
        Me.cmbColJ10.MaxLength = 30
        Me.cmbColJ10.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ10.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ10.MustBe = False
        Me.cmbColJ10.Name = "cmbColJ10"
        Me.cmbColJ10.ObjectJpName = ""
        Me.cmbColJ10.PressSearchMode = 0
        Me.cmbColJ10.Size = New System.Drawing.Size(96, 20)
        Me.cmbColJ10.SplitChr = ":"
        Me.cmbColJ10.SplitMode = 0
        Me.cmbColJ10.TabIndex = 1009
        Me.cmbColJ10.Tag = "cmbColJ"
        Me.cmbColJ10.Text = "0"
        Me.cmbColJ10.TextMode = 0
        Me.cmbColJ10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ10.ZenkakuOnly = False
        '
        'cmbColJ11
        '
        Me.cmbColJ11.AllowLower = False
        Me.cmbColJ11.AllowNumber = False
        Me.cmbColJ11.AllowUpper = False
        Me.cmbColJ11.DecimalPlace = 0
        Me.cmbColJ11.FormatText = ""
        Me.cmbColJ11.Fraction_Mode = False
        Me.cmbColJ11.FractionType = 1
        Me.cmbColJ11.HankakuOnly = False
        Me.cmbColJ11.HighlightText = True
        Me.cmbColJ11.Location = New System.Drawing.Point(680, 226)
        Me.cmbColJ11.MaxLength = 30
        Me.cmbColJ11.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ11.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ11.MustBe = False
        Me.cmbColJ11.Name = "cmbColJ11"
        Me.cmbColJ11.ObjectJpName = ""
        Me.cmbColJ11.PressSearchMode = 0
        Me.cmbColJ11.Size = New System.Drawing.Size(96, 20)
        Me.cmbColJ11.SplitChr = ":"
        Me.cmbColJ11.SplitMode = 0
        Me.cmbColJ11.TabIndex = 1109
        Me.cmbColJ11.Tag = "cmbColJ"
        Me.cmbColJ11.Text = "0"
        Me.cmbColJ11.TextMode = 0
        Me.cmbColJ11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ11.ZenkakuOnly = False
        '
        'cmbColJ12
        '
        Me.cmbColJ12.AllowLower = False
        Me.cmbColJ12.AllowNumber = False
        Me.cmbColJ12.AllowUpper = False
        Me.cmbColJ12.DecimalPlace = 0
        Me.cmbColJ12.FormatText = ""
        Me.cmbColJ12.Fraction_Mode = False
        Me.cmbColJ12.FractionType = 1
        Me.cmbColJ12.HankakuOnly = False
        Me.cmbColJ12.HighlightText = True
        Me.cmbColJ12.Location = New System.Drawing.Point(680, 245)
        Me.cmbColJ12.MaxLength = 30
        Me.cmbColJ12.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ12.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ12.MustBe = False
        Me.cmbColJ12.Name = "cmbColJ12"
        Me.cmbColJ12.ObjectJpName = ""
        Me.cmbColJ12.PressSearchMode = 0
        Me.cmbColJ12.Size = New System.Drawing.Size(96, 20)
        Me.cmbColJ12.SplitChr = ":"
        Me.cmbColJ12.SplitMode = 0
        Me.cmbColJ12.TabIndex = 1209
        Me.cmbColJ12.Tag = "cmbColJ"
        Me.cmbColJ12.Text = "0"
        Me.cmbColJ12.TextMode = 0
        Me.cmbColJ12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ12.ZenkakuOnly = False
        '
        'cmbColJ13
        '
        Me.cmbColJ13.AllowLower = False
        Me.cmbColJ13.AllowNumber = False
        Me.cmbColJ13.AllowUpper = False
        Me.cmbColJ13.DecimalPlace = 0
        Me.cmbColJ13.FormatText = ""
        Me.cmbColJ13.Fraction_Mode = False
        Me.cmbColJ13.FractionType = 1
        Me.cmbColJ13.HankakuOnly = False
        Me.cmbColJ13.HighlightText = True
        Me.cmbColJ13.Location = New System.Drawing.Point(680, 264)
        Me.cmbColJ13.MaxLength = 30
        Me.cmbColJ13.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ13.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ13.MustBe = False
        Me.cmbColJ13.Name = "cmbColJ13"
        Me.cmbColJ13.ObjectJpName = ""
        Me.cmbColJ13.PressSearchMode = 0
        Me.cmbColJ13.Size = New System.Drawing.Size(96, 20)
        Me.cmbColJ13.SplitChr = ":"
        Me.cmbColJ13.SplitMode = 0
        Me.cmbColJ13.TabIndex = 1309
        Me.cmbColJ13.Tag = "cmbColJ"
        Me.cmbColJ13.Text = "0"
        Me.cmbColJ13.TextMode = 0
        Me.cmbColJ13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ13.ZenkakuOnly = False
        '
        'cmbColJ14
        '
        Me.cmbColJ14.AllowLower = False
        Me.cmbColJ14.AllowNumber = False
        Me.cmbColJ14.AllowUpper = False
        Me.cmbColJ14.DecimalPlace = 0
        Me.cmbColJ14.FormatText = ""
        Me.cmbColJ14.Fraction_Mode = False
        Me.cmbColJ14.FractionType = 1
        Me.cmbColJ14.HankakuOnly = False
        Me.cmbColJ14.HighlightText = True
        Me.cmbColJ14.Location = New System.Drawing.Point(680, 283)
        Me.cmbColJ14.MaxLength = 30
        Me.cmbColJ14.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ14.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ14.MustBe = False
        Me.cmbColJ14.Name = "cmbColJ14"
        Me.cmbColJ14.ObjectJpName = ""
        Me.cmbColJ14.PressSearchMode = 0
        Me.cmbColJ14.Size = New System.Drawing.Size(96, 20)
        Me.cmbColJ14.SplitChr = ":"
        Me.cmbColJ14.SplitMode = 0
        Me.cmbColJ14.TabIndex = 1409
        Me.cmbColJ14.Tag = "cmbColJ"
        Me.cmbColJ14.Text = "0"
        Me.cmbColJ14.TextMode = 0
        Me.cmbColJ14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ14.ZenkakuOnly = False
        '
        'cmbColJ15
        '
        Me.cmbColJ15.AllowLower = False
        Me.cmbColJ15.AllowNumber = False
        Me.cmbColJ15.AllowUpper = False
        Me.cmbColJ15.DecimalPlace = 0
        Me.cmbColJ15.FormatText = ""
        Me.cmbColJ15.Fraction_Mode = False
        Me.cmbColJ15.FractionType = 1
        Me.cmbColJ15.HankakuOnly = False
        Me.cmbColJ15.HighlightText = True
        Me.cmbColJ15.Location = New System.Drawing.Point(680, 302)
        Me.cmbColJ15.MaxLength = 30
        Me.cmbColJ15.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ15.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ15.MustBe = False
        Me.cmbColJ15.Name = "cmbColJ15"
        Me.cmbColJ15.ObjectJpName = ""
        Me.cmbColJ15.PressSearchMode = 0
        Me.cmbColJ15.Size = New System.Drawing.Size(96, 20)
        Me.cmbColJ15.SplitChr = ":"
        Me.cmbColJ15.SplitMode = 0
        Me.cmbColJ15.TabIndex = 1509
        Me.cmbColJ15.Tag = "cmbColJ"
        Me.cmbColJ15.Text = "0"
        Me.cmbColJ15.TextMode = 0
        Me.cmbColJ15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ15.ZenkakuOnly = False
        '
        'cmbColJ2
        '
        Me.cmbColJ2.AllowLower = False
        Me.cmbColJ2.AllowNumber = False
        Me.cmbColJ2.AllowUpper = False
        Me.cmbColJ2.DecimalPlace = 0
        Me.cmbColJ2.FormatText = ""
        Me.cmbColJ2.Fraction_Mode = False
        Me.cmbColJ2.FractionType = 1
        Me.cmbColJ2.HankakuOnly = False
        Me.cmbColJ2.HighlightText = True
        Me.cmbColJ2.Location = New System.Drawing.Point(680, 55)
        Me.cmbColJ2.MaxLength = 30
        Me.cmbColJ2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ2.MustBe = False
        Me.cmbColJ2.Name = "cmbColJ2"
        Me.cmbColJ2.ObjectJpName = ""
        Me.cmbColJ2.PressSearchMode = 0
        Me.cmbColJ2.Size = New System.Drawing.Size(96, 20)
        Me.cmbColJ2.SplitChr = ":"
        Me.cmbColJ2.SplitMode = 0
        Me.cmbColJ2.TabIndex = 209
        Me.cmbColJ2.Tag = "cmbColJ"
        Me.cmbColJ2.Text = "0"
        Me.cmbColJ2.TextMode = 0
        Me.cmbColJ2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ2.ZenkakuOnly = False
        '
        'cmbColJ3
        '
        Me.cmbColJ3.AllowLower = False
        Me.cmbColJ3.AllowNumber = False
        Me.cmbColJ3.AllowUpper = False
        Me.cmbColJ3.DecimalPlace = 0
        Me.cmbColJ3.FormatText = ""
        Me.cmbColJ3.Fraction_Mode = False
        Me.cmbColJ3.FractionType = 1
        Me.cmbColJ3.HankakuOnly = False
        Me.cmbColJ3.HighlightText = True
        Me.cmbColJ3.Location = New System.Drawing.Point(680, 74)
        Me.cmbColJ3.MaxLength = 30
        Me.cmbColJ3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ3.MustBe = False
        Me.cmbColJ3.Name = "cmbColJ3"
        Me.cmbColJ3.ObjectJpName = ""
        Me.cmbColJ3.PressSearchMode = 0
        Me.cmbColJ3.Size = New System.Drawing.Size(96, 20)
        Me.cmbColJ3.SplitChr = ":"
        Me.cmbColJ3.SplitMode = 0
        Me.cmbColJ3.TabIndex = 309
        Me.cmbColJ3.Tag = "cmbColJ"
        Me.cmbColJ3.Text = "0"
        Me.cmbColJ3.TextMode = 0
        Me.cmbColJ3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ3.ZenkakuOnly = False
        '
        'cmbColJ4
        '
        Me.cmbColJ4.AllowLower = False
        Me.cmbColJ4.AllowNumber = False
        Me.cmbColJ4.AllowUpper = False
        Me.cmbColJ4.DecimalPlace = 0
        Me.cmbColJ4.FormatText = ""
        Me.cmbColJ4.Fraction_Mode = False
        Me.cmbColJ4.FractionType = 1
        Me.cmbColJ4.HankakuOnly = False
        Me.cmbColJ4.HighlightText = True
        Me.cmbColJ4.Location = New System.Drawing.Point(680, 93)
        Me.cmbColJ4.MaxLength = 30
        Me.cmbColJ4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ4.MustBe = False
        Me.cmbColJ4.Name = "cmbColJ4"
        Me.cmbColJ4.ObjectJpName = ""
        Me.cmbColJ4.PressSearchMode = 0
        Me.cmbColJ4.Size = New System.Drawing.Size(96, 20)
        Me.cmbColJ4.SplitChr = ":"
        Me.cmbColJ4.SplitMode = 0
        Me.cmbColJ4.TabIndex = 409
        Me.cmbColJ4.Tag = "cmbColJ"
        Me.cmbColJ4.Text = "0"
        Me.cmbColJ4.TextMode = 0
        Me.cmbColJ4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ4.ZenkakuOnly = False
        '
        'cmbColJ5
        '
        Me.cmbColJ5.AllowLower = False
        Me.cmbColJ5.AllowNumber = False
        Me.cmbColJ5.AllowUpper = False
        Me.cmbColJ5.DecimalPlace = 0
        Me.cmbColJ5.FormatText = ""
        Me.cmbColJ5.Fraction_Mode = False
        Me.cmbColJ5.FractionType = 1
        Me.cmbColJ5.HankakuOnly = False
        Me.cmbColJ5.HighlightText = True
        Me.cmbColJ5.Location = New System.Drawing.Point(680, 112)
        Me.cmbColJ5.MaxLength = 30
        Me.cmbColJ5.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ5.MustBe = False
        Me.cmbColJ5.Name = "cmbColJ5"
        Me.cmbColJ5.ObjectJpName = ""
        Me.cmbColJ5.PressSearchMode = 0
        Me.cmbColJ5.Size = New System.Drawing.Size(96, 20)
        Me.cmbColJ5.SplitChr = ":"
        Me.cmbColJ5.SplitMode = 0
        Me.cmbColJ5.TabIndex = 509
        Me.cmbColJ5.Tag = "cmbColJ"
        Me.cmbColJ5.Text = "0"
        Me.cmbColJ5.TextMode = 0
        Me.cmbColJ5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ5.ZenkakuOnly = False
        '
        'cmbColJ6
        '
        Me.cmbColJ6.AllowLower = False
        Me.cmbColJ6.AllowNumber = False
        Me.cmbColJ6.AllowUpper = False
        Me.cmbColJ6.DecimalPlace = 0
        Me.cmbColJ6.FormatText = ""
        Me.cmbColJ6.Fraction_Mode = False
        Me.cmbColJ6.FractionType = 1
        Me.cmbColJ6.HankakuOnly = False
        Me.cmbColJ6.HighlightText = True
        Me.cmbColJ6.Location = New System.Drawing.Point(680, 131)
        Me.cmbColJ6.MaxLength = 30
        Me.cmbColJ6.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ6.MustBe = False
        Me.cmbColJ6.Name = "cmbColJ6"
        Me.cmbColJ6.ObjectJpName = ""
        Me.cmbColJ6.PressSearchMode = 0
        Me.cmbColJ6.Size = New System.Drawing.Size(96, 20)
        Me.cmbColJ6.SplitChr = ":"
        Me.cmbColJ6.SplitMode = 0
        Me.cmbColJ6.TabIndex = 609
        Me.cmbColJ6.Tag = "cmbColJ"
        Me.cmbColJ6.Text = "0"
        Me.cmbColJ6.TextMode = 0
        Me.cmbColJ6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ6.ZenkakuOnly = False
        '
        'cmbColJ7
        '
        Me.cmbColJ7.AllowLower = False
        Me.cmbColJ7.AllowNumber = False
        Me.cmbColJ7.AllowUpper = False
        Me.cmbColJ7.DecimalPlace = 0
        Me.cmbColJ7.FormatText = ""
        Me.cmbColJ7.Fraction_Mode = False
        Me.cmbColJ7.FractionType = 1
        Me.cmbColJ7.HankakuOnly = False
        Me.cmbColJ7.HighlightText = True
        Me.cmbColJ7.Location = New System.Drawing.Point(680, 150)
        Me.cmbColJ7.MaxLength = 30
        Me.cmbColJ7.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ7.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ7.MustBe = False
        Me.cmbColJ7.Name = "cmbColJ7"
        Me.cmbColJ7.ObjectJpName = ""
        Me.cmbColJ7.PressSearchMode = 0
        Me.cmbColJ7.Size = New System.Drawing.Size(96, 20)
        Me.cmbColJ7.SplitChr = ":"
        Me.cmbColJ7.SplitMode = 0
        Me.cmbColJ7.TabIndex = 709
        Me.cmbColJ7.Tag = "cmbColJ"
        Me.cmbColJ7.Text = "0"
        Me.cmbColJ7.TextMode = 0
        Me.cmbColJ7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ7.ZenkakuOnly = False
        '
        'cmbColJ8
        '
        Me.cmbColJ8.AllowLower = False
        Me.cmbColJ8.AllowNumber = False
        Me.cmbColJ8.AllowUpper = False
        Me.cmbColJ8.DecimalPlace = 0
        Me.cmbColJ8.FormatText = ""
        Me.cmbColJ8.Fraction_Mode = False
        Me.cmbColJ8.FractionType = 1
        Me.cmbColJ8.HankakuOnly = False
        Me.cmbColJ8.HighlightText = True
        Me.cmbColJ8.Location = New System.Drawing.Point(680, 169)
        Me.cmbColJ8.MaxLength = 30
        Me.cmbColJ8.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ8.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ8.MustBe = False
        Me.cmbColJ8.Name = "cmbColJ8"
        Me.cmbColJ8.ObjectJpName = ""
        Me.cmbColJ8.PressSearchMode = 0
        Me.cmbColJ8.Size = New System.Drawing.Size(96, 20)
        Me.cmbColJ8.SplitChr = ":"
        Me.cmbColJ8.SplitMode = 0
        Me.cmbColJ8.TabIndex = 809
        Me.cmbColJ8.Tag = "cmbColJ"
        Me.cmbColJ8.Text = "0"
        Me.cmbColJ8.TextMode = 0
        Me.cmbColJ8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ8.ZenkakuOnly = False
        '
        'cmbColJ9
        '
        Me.cmbColJ9.AllowLower = False
        Me.cmbColJ9.AllowNumber = False
        Me.cmbColJ9.AllowUpper = False
        Me.cmbColJ9.DecimalPlace = 0
        Me.cmbColJ9.FormatText = ""
        Me.cmbColJ9.Fraction_Mode = False
        Me.cmbColJ9.FractionType = 1
        Me.cmbColJ9.HankakuOnly = False
        Me.cmbColJ9.HighlightText = True
        Me.cmbColJ9.Location = New System.Drawing.Point(680, 188)
        Me.cmbColJ9.MaxLength = 30
        Me.cmbColJ9.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ9.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ9.MustBe = False
        Me.cmbColJ9.Name = "cmbColJ9"
        Me.cmbColJ9.ObjectJpName = ""
        Me.cmbColJ9.PressSearchMode = 0
        Me.cmbColJ9.Size = New System.Drawing.Size(96, 20)
        Me.cmbColJ9.SplitChr = ":"
        Me.cmbColJ9.SplitMode = 0
        Me.cmbColJ9.TabIndex = 909
        Me.cmbColJ9.Tag = "cmbColJ"
        Me.cmbColJ9.Text = "0"
        Me.cmbColJ9.TextMode = 0
        Me.cmbColJ9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColJ9.ZenkakuOnly = False
        '
        'txtColH15
        '
        Me.txtColH15.AllowLower = False
        Me.txtColH15.AllowNumber = False
        Me.txtColH15.AllowUpper = False
        Me.txtColH15.DecimalPlace = 0
        Me.txtColH15.FormatText = "###,###,##0.##"
        Me.txtColH15.FractionMode = False
        Me.txtColH15.FractionType = 1
        Me.txtColH15.HankakuOnly = False
        Me.txtColH15.HighlightText = True
        Me.txtColH15.Location = New System.Drawing.Point(520, 302)
        Me.txtColH15.MaxLength = 20
        Me.txtColH15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH15.MustBe = False
        Me.txtColH15.Name = "txtColH15"
        Me.txtColH15.ObjectJpName = ""
        Me.txtColH15.Size = New System.Drawing.Size(80, 19)
        Me.txtColH15.TabIndex = 1507
        Me.txtColH15.Tag = "txtColH"
        Me.txtColH15.Text = "0"
        Me.txtColH15.TextMode = 0
        Me.txtColH15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH15.ZenkakuOnly = False
        '
        'txtColH14
        '
        Me.txtColH14.AllowLower = False
        Me.txtColH14.AllowNumber = False
        Me.txtColH14.AllowUpper = False
        Me.txtColH14.DecimalPlace = 0
        Me.txtColH14.FormatText = "###,###,##0.##"
        Me.txtColH14.FractionMode = False
        Me.txtColH14.FractionType = 1
        Me.txtColH14.HankakuOnly = False
        Me.txtColH14.HighlightText = True
        Me.txtColH14.Location = New System.Drawing.Point(520, 284)
        Me.txtColH14.MaxLength = 20
        Me.txtColH14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH14.MustBe = False
        Me.txtColH14.Name = "txtColH14"
        Me.txtColH14.ObjectJpName = ""
        Me.txtColH14.Size = New System.Drawing.Size(80, 19)
        Me.txtColH14.TabIndex = 1407
        Me.txtColH14.Tag = "txtColH"
        Me.txtColH14.Text = "0"
        Me.txtColH14.TextMode = 0
        Me.txtColH14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH14.ZenkakuOnly = False
        '
        'txtColH13
        '
        Me.txtColH13.AllowLower = False
        Me.txtColH13.AllowNumber = False
        Me.txtColH13.AllowUpper = False
        Me.txtColH13.DecimalPlace = 0
        Me.txtColH13.FormatText = "###,###,##0.##"
        Me.txtColH13.FractionMode = False
        Me.txtColH13.FractionType = 1
        Me.txtColH13.HankakuOnly = False
        Me.txtColH13.HighlightText = True
        Me.txtColH13.Location = New System.Drawing.Point(520, 265)
        Me.txtColH13.MaxLength = 20
        Me.txtColH13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH13.MustBe = False
        Me.txtColH13.Name = "txtColH13"
        Me.txtColH13.ObjectJpName = ""
        Me.txtColH13.Size = New System.Drawing.Size(80, 19)
        Me.txtColH13.TabIndex = 1307
        Me.txtColH13.Tag = "txtColH"
        Me.txtColH13.Text = "0"
        Me.txtColH13.TextMode = 0
        Me.txtColH13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH13.ZenkakuOnly = False
        '
        'txtColH12
        '
        Me.txtColH12.AllowLower = False
        Me.txtColH12.AllowNumber = False
        Me.txtColH12.AllowUpper = False
        Me.txtColH12.DecimalPlace = 0
        Me.txtColH12.FormatText = "###,###,##0.##"
        Me.txtColH12.FractionMode = False
        Me.txtColH12.FractionType = 1
        Me.txtColH12.HankakuOnly = False
        Me.txtColH12.HighlightText = True
        Me.txtColH12.Location = New System.Drawing.Point(520, 246)
        Me.txtColH12.MaxLength = 20
        Me.txtColH12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH12.MustBe = False
        Me.txtColH12.Name = "txtColH12"
        Me.txtColH12.ObjectJpName = ""
        Me.txtColH12.Size = New System.Drawing.Size(80, 19)
        Me.txtColH12.TabIndex = 1207
        Me.txtColH12.Tag = "txtColH"
        Me.txtColH12.Text = "0"
        Me.txtColH12.TextMode = 0
        Me.txtColH12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH12.ZenkakuOnly = False
        '
        'txtColH11
        '
        Me.txtColH11.AllowLower = False
        Me.txtColH11.AllowNumber = False
        Me.txtColH11.AllowUpper = False
        Me.txtColH11.DecimalPlace = 0
        Me.txtColH11.FormatText = "###,###,##0.##"
        Me.txtColH11.FractionMode = False
        Me.txtColH11.FractionType = 1
        Me.txtColH11.HankakuOnly = False
        Me.txtColH11.HighlightText = True
        Me.txtColH11.Location = New System.Drawing.Point(520, 227)
        Me.txtColH11.MaxLength = 20
        Me.txtColH11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH11.MustBe = False
        Me.txtColH11.Name = "txtColH11"
        Me.txtColH11.ObjectJpName = ""
        Me.txtColH11.Size = New System.Drawing.Size(80, 19)
        Me.txtColH11.TabIndex = 1107
        Me.txtColH11.Tag = "txtColH"
        Me.txtColH11.Text = "0"
        Me.txtColH11.TextMode = 0
        Me.txtColH11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH11.ZenkakuOnly = False
        '
        'txtColH10
        '
        Me.txtColH10.AllowLower = False
        Me.txtColH10.AllowNumber = False
        Me.txtColH10.AllowUpper = False
        Me.txtColH10.DecimalPlace = 0
        Me.txtColH10.FormatText = "###,###,##0.##"
        Me.txtColH10.FractionMode = False
        Me.txtColH10.FractionType = 1
        Me.txtColH10.HankakuOnly = False
        Me.txtColH10.HighlightText = True
        Me.txtColH10.Location = New System.Drawing.Point(520, 208)
        Me.txtColH10.MaxLength = 20
        Me.txtColH10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH10.MustBe = False
        Me.txtColH10.Name = "txtColH10"
        Me.txtColH10.ObjectJpName = ""
        Me.txtColH10.Size = New System.Drawing.Size(80, 19)
        Me.txtColH10.TabIndex = 1007
        Me.txtColH10.Tag = "txtColH"
        Me.txtColH10.Text = "0"
        Me.txtColH10.TextMode = 0
        Me.txtColH10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH10.ZenkakuOnly = False
        '
        'txtColH9
        '
        Me.txtColH9.AllowLower = False
        Me.txtColH9.AllowNumber = False
        Me.txtColH9.AllowUpper = False
        Me.txtColH9.DecimalPlace = 0
        Me.txtColH9.FormatText = "###,###,##0.##"
        Me.txtColH9.FractionMode = False
        Me.txtColH9.FractionType = 1
        Me.txtColH9.HankakuOnly = False
        Me.txtColH9.HighlightText = True
        Me.txtColH9.Location = New System.Drawing.Point(520, 189)
        Me.txtColH9.MaxLength = 20
        Me.txtColH9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH9.MustBe = False
        Me.txtColH9.Name = "txtColH9"
        Me.txtColH9.ObjectJpName = ""
    End Sub

End Class
