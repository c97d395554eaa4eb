Partial Public Class frmBaseDetails
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使用して変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBaseDetails))
        Me.cboDetailE6.SplitMode = UCTextBox.MODE.SpaceMode
        Me.cboDetailE6.TabIndex = 610
        Me.cboDetailE6.Tag = "cboDetailE"
        Me.cboDetailE6.Text = "0"
        Me.cboDetailE6.TextMode = UCTextBox.MODE.ByteDecimal
        Me.cboDetailE6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailE6.Visible = False
        Me.cboDetailE6.ZenkakuOnly = False
        '
        'cboDetailF6
        '
        Me.cboDetailF6.AllowLower = False
        Me.cboDetailF6.AllowNumber = False
        Me.cboDetailF6.AllowUpper = False
        Me.cboDetailF6.DecimalPlace = 0
        Me.cboDetailF6.FormatText = "###,###,###.##"
        Me.cboDetailF6.Fraction_Mode = False
        Me.cboDetailF6.FractionType = UCTextBox.FRACTIONTYPES.DEFAULT
        Me.cboDetailF6.HankakuOnly = False
        Me.cboDetailF6.HighlightText = True
        Me.cboDetailF6.Location = New System.Drawing.Point(360, 292)
        Me.cboDetailF6.MaxLength = 20
        Me.cboDetailF6.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailF6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailF6.MustBe = False
        Me.cboDetailF6.Name = "cboDetailF6"
        Me.cboDetailF6.ObjectJpName = ""
        Me.cboDetailF6.PressSearchMode = UCTextBox.SEARCHMODE.Disabled
        Me.cboDetailF6.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailF6.SplitChr = ":"
        Me.cboDetailF6.SplitMode = UCTextBox.MODE.SpaceMode
        Me.cboDetailF6.TabIndex = 612
        Me.cboDetailF6.Tag = "cboDetailF"
        Me.cboDetailF6.Text = "0"
        Me.cboDetailF6.TextMode = UCTextBox.MODE.ByteDecimal
        Me.cboDetailF6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailF6.Visible = False
        Me.cboDetailF6.ZenkakuOnly = False
        '
        'cboDetailH6
        '
        Me.cboDetailH6.AllowLower = False
        Me.cboDetailH6.AllowNumber = False
        Me.cboDetailH6.AllowUpper = False
        Me.cboDetailH6.DecimalPlace = 0
        Me.cboDetailH6.FormatText = "###,###,###.##"
        Me.cboDetailH6.Fraction_Mode = False
        Me.cboDetailH6.FractionType = UCTextBox.FRACTIONTYPES.DEFAULT
        Me.cboDetailH6.HankakuOnly = False
        Me.cboDetailH6.HighlightText = True
        Me.cboDetailH6.Location = New System.Drawing.Point(430, 292)
        Me.cboDetailH6.MaxLength = 20
        Me.cboDetailH6.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailH6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailH6.MustBe = False
        Me.cboDetailH6.Name = "cboDetailH6"
        Me.cboDetailH6.ObjectJpName = ""
        Me.cboDetailH6.PressSearchMode = UCTextBox.SEARCHMODE.Disabled
        Me.cboDetailH6.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailH6.SplitChr = ":"
        Me.cboDetailH6.SplitMode = UCTextBox.MODE.SpaceMode
        Me.cboDetailH6.TabIndex = 616
        Me.cboDetailH6.Tag = "cboDetailH"
        Me.cboDetailH6.Text = "0"
        Me.cboDetailH6.TextMode = UCTextBox.MODE.ByteDecimal
        Me.cboDetailH6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailH6.Visible = False
        Me.cboDetailH6.ZenkakuOnly = False
        '
        'cboDetailQ6
        '
        Me.cboDetailQ6.AllowLower = False
        Me.cboDetailQ6.AllowNumber = False
        Me.cboDetailQ6.AllowUpper = False
        Me.cboDetailQ6.DecimalPlace = 0
        Me.cboDetailQ6.FormatText = "###,###,###.##"
        Me.cboDetailQ6.Fraction_Mode = False
        Me.cboDetailQ6.FractionType = UCTextBox.FRACTIONTYPES.DEFAULT
        Me.cboDetailQ6.HankakuOnly = False
        Me.cboDetailQ6.HighlightText = True
        Me.cboDetailQ6.Location = New System.Drawing.Point(790, 272)
        Me.cboDetailQ6.MaxLength = 20
        Me.cboDetailQ6.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailQ6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailQ6.MustBe = False
        Me.cboDetailQ6.Name = "cboDetailQ6"
        Me.cboDetailQ6.ObjectJpName = ""
        Me.cboDetailQ6.PressSearchMode = UCTextBox.SEARCHMODE.Disabled
        Me.cboDetailQ6.Size = New System.Drawing.Size(80, 20)
        Me.cboDetailQ6.SplitChr = ":"
        Me.cboDetailQ6.SplitMode = UCTextBox.MODE.SpaceMode
        Me.cboDetailQ6.TabIndex = 634
        Me.cboDetailQ6.Tag = "cboDetailQ"
        Me.cboDetailQ6.Text = "0"
        Me.cboDetailQ6.TextMode = UCTextBox.MODE.ByteDecimal
        Me.cboDetailQ6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailQ6.Visible = False
        Me.cboDetailQ6.ZenkakuOnly = False
        '
        'cboDetailR6
        '
        Me.cboDetailR6.AllowLower = False
        Me.cboDetailR6.AllowNumber = False
        Me.cboDetailR6.AllowUpper = False
        Me.cboDetailR6.DecimalPlace = 0
        Me.cboDetailR6.FormatText = "###,###,###.##"
        Me.cboDetailR6.Fraction_Mode = False
        Me.cboDetailR6.FractionType = UCTextBox.FRACTIONTYPES.DEFAULT
        Me.cboDetailR6.HankakuOnly = False
        Me.cboDetailR6.HighlightText = True
        Me.cboDetailR6.Location = New System.Drawing.Point(790, 292)
        Me.cboDetailR6.MaxLength = 20
        Me.cboDetailR6.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailR6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailR6.MustBe = False
        Me.cboDetailR6.Name = "cboDetailR6"
        Me.cboDetailR6.ObjectJpName = ""
        Me.cboDetailR6.PressSearchMode = UCTextBox.SEARCHMODE.Disabled
        Me.cboDetailR6.Size = New System.Drawing.Size(80, 20)
        Me.cboDetailR6.SplitChr = ":"
        Me.cboDetailR6.SplitMode = UCTextBox.MODE.SpaceMode
        Me.cboDetailR6.TabIndex = 636
        Me.cboDetailR6.Tag = "cboDetailR"
        Me.cboDetailR6.Text = "0"
        Me.cboDetailR6.TextMode = UCTextBox.MODE.ByteDecimal
        Me.cboDetailR6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailR6.Visible = False
        Me.cboDetailR6.ZenkakuOnly = False
        '
        'cboDetailT6
        '
        Me.cboDetailT6.AllowLower = False
        Me.cboDetailT6.AllowNumber = False
        Me.cboDetailT6.AllowUpper = False
        Me.cboDetailT6.DecimalPlace = 0
        Me.cboDetailT6.FormatText = "###,###,###.##"
        Me.cboDetailT6.Fraction_Mode = False
        Me.cboDetailT6.FractionType = UCTextBox.FRACTIONTYPES.DEFAULT
        Me.cboDetailT6.HankakuOnly = False
        Me.cboDetailT6.HighlightText = True
        Me.cboDetailT6.Location = New System.Drawing.Point(870, 292)
        Me.cboDetailT6.MaxLength = 20
        Me.cboDetailT6.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailT6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailT6.MustBe = False
        Me.cboDetailT6.Name = "cboDetailT6"
        Me.cboDetailT6.ObjectJpName = ""
        Me.cboDetailT6.PressSearchMode = UCTextBox.SEARCHMODE.Disabled
        Me.cboDetailT6.Size = New System.Drawing.Size(90, 20)
        Me.cboDetailT6.SplitChr = ":"
        Me.cboDetailT6.SplitMode = UCTextBox.MODE.SpaceMode
        Me.cboDetailT6.TabIndex = 640
        Me.cboDetailT6.Tag = "cboDetailT"
        Me.cboDetailT6.Text = "0"
        Me.cboDetailT6.TextMode = UCTextBox.MODE.ByteDecimal
        Me.cboDetailT6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailT6.Visible = False
        Me.cboDetailT6.ZenkakuOnly = False
        '
        'cboDetailS6
        '
        Me.cboDetailS6.AllowLower = False
        Me.cboDetailS6.AllowNumber = False
        Me.cboDetailS6.AllowUpper = False
        Me.cboDetailS6.DecimalPlace = 0
        Me.cboDetailS6.FormatText = "###,###,###.##"
        Me.cboDetailS6.Fraction_Mode = False
        Me.cboDetailS6.FractionType = UCTextBox.FRACTIONTYPES.DEFAULT
        Me.cboDetailS6.HankakuOnly = False
        Me.cboDetailS6.HighlightText = True
        Me.cboDetailS6.Location = New System.Drawing.Point(870, 272)
        Me.cboDetailS6.MaxLength = 20
        Me.cboDetailS6.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailS6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailS6.MustBe = False
        Me.cboDetailS6.Name = "cboDetailS6"
        Me.cboDetailS6.ObjectJpName = ""
        Me.cboDetailS6.PressSearchMode = UCTextBox.SEARCHMODE.Disabled
        Me.cboDetailS6.Size = New System.Drawing.Size(90, 20)
        Me.cboDetailS6.SplitChr = ":"
        Me.cboDetailS6.SplitMode = UCTextBox.MODE.SpaceMode
        Me.cboDetailS6.TabIndex = 638
        Me.cboDetailS6.Tag = "cboDetailS"
        Me.cboDetailS6.Text = "0"
        Me.cboDetailS6.TextMode = UCTextBox.MODE.ByteDecimal
        Me.cboDetailS6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailS6.Visible = False
        Me.cboDetailS6.ZenkakuOnly = False
        '
        'Pfix6
        '
        Me.Pfix6.BackColor = System.Drawing.Color.Crimson
        Me.Pfix6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pfix6.Location = New System.Drawing.Point(10, 271)
        Me.Pfix6.Name = "Pfix6"
        Me.Pfix6.Size = New System.Drawing.Size(950, 44)
        Me.Pfix6.TabIndex = 810
        Me.Pfix6.TabStop = False
        Me.Pfix6.Visible = False
        '
        'txtDetailH2
        '
        Me.txtDetailH2.AllowLower = False
        Me.txtDetailH2.AllowNumber = False
        Me.txtDetailH2.AllowUpper = False
        Me.txtDetailH2.DecimalPlace = 0
        Me.txtDetailH2.FormatText = "###,###,###.##"
        Me.txtDetailH2.FractionMode = False
        Me.txtDetailH2.FractionType = UCTextBox.FRACTIONTYPES.DEFAULT
        Me.txtDetailH2.HankakuOnly = False
        Me.txtDetailH2.HighlightText = True
        Me.txtDetailH2.Location = New System.Drawing.Point(430, 124)
        Me.txtDetailH2.MaxLength = 20
        Me.txtDetailH2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH2.MustBe = False
        Me.txtDetailH2.Name = "txtDetailH2"
        Me.txtDetailH2.ObjectJpName = ""
        Me.txtDetailH2.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailH2.TabIndex = 215
        Me.txtDetailH2.Tag = "txtDetailH"
        Me.txtDetailH2.TextMode = UCTextBox.MODE.ByteDecimal
        Me.txtDetailH2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH2.ZenkakuOnly = False
        '
        'txtDetailG2
        '
        Me.txtDetailG2.AllowLower = False
        Me.txtDetailG2.AllowNumber = False
        Me.txtDetailG2.AllowUpper = False
        Me.txtDetailG2.DecimalPlace = 0
        Me.txtDetailG2.FormatText = "###,###,###.##"
        Me.txtDetailG2.FractionMode = False
        Me.txtDetailG2.FractionType = UCTextBox.FRACTIONTYPES.DEFAULT
        Me.txtDetailG2.HankakuOnly = False
        Me.txtDetailG2.HighlightText = True
        Me.txtDetailG2.Location = New System.Drawing.Point(430, 104)
        Me.txtDetailG2.MaxLength = 20
        Me.txtDetailG2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG2.MustBe = False
        Me.txtDetailG2.Name = "txtDetailG2"
        Me.txtDetailG2.ObjectJpName = ""
        Me.txtDetailG2.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailG2.TabIndex = 213
        Me.txtDetailG2.Tag = "txtDetailG"
        Me.txtDetailG2.TextMode = UCTextBox.MODE.ByteDecimal
        Me.txtDetailG2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG2.ZenkakuOnly = False
        '
        'txtDetailE2
        '
        Me.txtDetailE2.AllowLower = False
        Me.txtDetailE2.AllowNumber = False
        Me.txtDetailE2.AllowUpper = False
        Me.txtDetailE2.DecimalPlace = 0
        Me.txtDetailE2.FormatText = "###,###,###.##"
        Me.txtDetailE2.FractionMode = False
        Me.txtDetailE2.FractionType = UCTextBox.FRACTIONTYPES.DEFAULT
        Me.txtDetailE2.HankakuOnly = False
        Me.txtDetailE2.HighlightText = True
        Me.txtDetailE2.Location = New System.Drawing.Point(360, 104)
        Me.txtDetailE2.MaxLength = 20
        Me.txtDetailE2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE2.MustBe = False
        Me.txtDetailE2.Name = "txtDetailE2"
        Me.txtDetailE2.ObjectJpName = ""
        Me.txtDetailE2.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailE2.TabIndex = 209
        Me.txtDetailE2.Tag = "txtDetailE"
        Me.txtDetailE2.TextMode = UCTextBox.MODE.ByteDecimal
        Me.txtDetailE2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE2.ZenkakuOnly = False
        '
        'txtDetailF2
        '
        Me.txtDetailF2.AllowLower = False
        Me.txtDetailF2.AllowNumber = False
        Me.txtDetailF2.AllowUpper = False
        Me.txtDetailF2.DecimalPlace = 0
        Me.txtDetailF2.FormatText = "###,###,###.##"
        Me.txtDetailF2.FractionMode = False
        Me.txtDetailF2.FractionType = UCTextBox.FRACTIONTYPES.DEFAULT
        Me.txtDetailF2.HankakuOnly = False
        Me.txtDetailF2.HighlightText = True
        Me.txtDetailF2.Location = New System.Drawing.Point(360, 124)
        Me.txtDetailF2.MaxLength = 20
        Me.txtDetailF2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF2.MustBe = False
        Me.txtDetailF2.Name = "txtDetailF2"
        Me.txtDetailF2.ObjectJpName = ""
        Me.txtDetailF2.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailF2.TabIndex = 211
        Me.txtDetailF2.Tag = "txtDetailF"
        Me.txtDetailF2.TextMode = UCTextBox.MODE.ByteDecimal
        Me.txtDetailF2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF2.ZenkakuOnly = False
        '
        'txtDetailC2
        '
        Me.txtDetailC2.AllowLower = False
        Me.txtDetailC2.AllowNumber = False
        Me.txtDetailC2.AllowUpper = False
        Me.txtDetailC2.DecimalPlace = 0
        Me.txtDetailC2.FormatText = "###,###,###.##"
        Me.txtDetailC2.FractionMode = False
        Me.txtDetailC2.FractionType = UCTextBox.FRACTIONTYPES.DEFAULT
        Me.txtDetailC2.HankakuOnly = False
        Me.txtDetailC2.HighlightText = True
        Me.txtDetailC2.Location = New System.Drawing.Point(230, 104)
        Me.txtDetailC2.MaxLength = 20
        Me.txtDetailC2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC2.MustBe = False
        Me.txtDetailC2.Name = "txtDetailC2"
        Me.txtDetailC2.ObjectJpName = ""
        Me.txtDetailC2.Size = New System.Drawing.Size(110, 19)
        Me.txtDetailC2.TabIndex = 205
        Me.txtDetailC2.Tag = "txtDetailC"
        Me.txtDetailC2.TextMode = UCTextBox.MODE.ByteDecimal
        Me.txtDetailC2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC2.ZenkakuOnly = False
        '
        'txtDetailI2
        '
        Me.txtDetailI2.AllowLower = False
        Me.txtDetailI2.AllowNumber = False
        Me.txtDetailI2.AllowUpper = False
        Me.txtDetailI2.DecimalPlace = 0
        Me.txtDetailI2.FormatText = "###,###,###.##"
        Me.txtDetailI2.FractionMode = False
        Me.txtDetailI2.FractionType = UCTextBox.FRACTIONTYPES.DEFAULT
        Me.txtDetailI2.HankakuOnly = False
        Me.txtDetailI2.HighlightText = True
        Me.txtDetailI2.Location = New System.Drawing.Point(500, 104)
        Me.txtDetailI2.MaxLength = 20
        Me.txtDetailI2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI2.MustBe = False
        Me.txtDetailI2.Name = "txtDetailI2"
        Me.txtDetailI2.ObjectJpName = ""
        Me.txtDetailI2.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailI2.TabIndex = 217
        Me.txtDetailI2.Tag = "txtDetailI"
        Me.txtDetailI2.TextMode = UCTextBox.MODE.ByteDecimal
        Me.txtDetailI2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI2.ZenkakuOnly = False
        '
        'cboDetailH2
        '
        Me.cboDetailH2.AllowLower = False
        Me.cboDetailH2.AllowNumber = False
        Me.cboDetailH2.AllowUpper = False
        Me.cboDetailH2.DecimalPlace = 0
        Me.cboDetailH2.FormatText = "###,###,###.##"
        Me.cboDetailH2.Fraction_Mode = False
        Me.cboDetailH2.FractionType = UCTextBox.FRACTIONTYPES.DEFAULT
        Me.cboDetailH2.HankakuOnly = False
        Me.cboDetailH2.HighlightText = True
        Me.cboDetailH2.Location = New System.Drawing.Point(430, 124)
        Me.cboDetailH2.MaxLength = 20
        Me.cboDetailH2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailH2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailH2.MustBe = False
        Me.cboDetailH2.Name = "cboDetailH2"
        Me.cboDetailH2.ObjectJpName = ""
        Me.cboDetailH2.PressSearchMode = UCTextBox.SEARCHMODE.Disabled
        Me.cboDetailH2.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailH2.SplitChr = ":"
        Me.cboDetailH2.SplitMode = UCTextBox.MODE.SpaceMode
        Me.cboDetailH2.TabIndex = 216
        Me.cboDetailH2.Tag = "cboDetailH"
        Me.cboDetailH2.Text = "0"
        Me.cboDetailH2.TextMode = UCTextBox.MODE.ByteDecimal
        Me.cboDetailH2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailH2.Visible = False
        Me.cboDetailH2.ZenkakuOnly = False
        '
        'cboDetailG2
        '
        Me.cboDetailG2.AllowLower = False
        Me.cboDetailG2.AllowNumber = False
        Me.cboDetailG2.AllowUpper = False
        Me.cboDetailG2.DecimalPlace = 0
        Me.cboDetailG2.FormatText = "###,###,###.##"
        Me.cboDetailG2.Fraction_Mode = False
        Me.cboDetailG2.FractionType = UCTextBox.FRACTIONTYPES.DEFAULT
        Me.cboDetailG2.HankakuOnly = False
        Me.cboDetailG2.HighlightText = True
        Me.cboDetailG2.Location = New System.Drawing.Point(430, 104)
        Me.cboDetailG2.MaxLength = 20
        Me.cboDetailG2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailG2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailG2.MustBe = False
        Me.cboDetailG2.Name = "cboDetailG2"
        Me.cboDetailG2.ObjectJpName = ""
        Me.cboDetailG2.PressSearchMode = UCTextBox.SEARCHMODE.Disabled
        Me.cboDetailG2.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailG2.SplitChr = ":"
        Me.cboDetailG2.SplitMode = UCTextBox.MODE.SpaceMode
        Me.cboDetailG2.TabIndex = 214
        Me.cboDetailG2.Tag = "cboDetailG"
        Me.cboDetailG2.Text = "0"
        Me.cboDetailG2.TextMode = UCTextBox.MODE.ByteDecimal
        Me.cboDetailG2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailG2.Visible = False
        Me.cboDetailG2.ZenkakuOnly = False
        '
        'cboDetailF2
        '
        Me.cboDetailF2.AllowLower = False
        Me.cboDetailF2.AllowNumber = False
        Me.cboDetailF2.AllowUpper = False
        Me.cboDetailF2.DecimalPlace = 0
        Me.cboDetailF2.FormatText = "###,###,###.##"
        Me.cboDetailF2.Fraction_Mode = False
        Me.cboDetailF2.FractionType = UCTextBox.FRACTIONTYPES.DEFAULT
        Me.cboDetailF2.HankakuOnly = False
        Me.cboDetailF2.HighlightText = True
        Me.cboDetailF2.Location = New System.Drawing.Point(360, 124)
        Me.cboDetailF2.MaxLength = 20
        Me.cboDetailF2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailF2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailF2.MustBe = False
        Me.cboDetailF2.Name = "cboDetailF2"
        Me.cboDetailF2.ObjectJpName = ""
        Me.cboDetailF2.PressSearchMode = UCTextBox.SEARCHMODE.Disabled
        Me.cboDetailF2.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailF2.SplitChr = ":"
        Me.cboDetailF2.SplitMode = UCTextBox.MODE.SpaceMode
        Me.cboDetailF2.TabIndex = 212
        Me.cboDetailF2.Tag = "cboDetailF"
        Me.cboDetailF2.Text = "0"
        Me.cboDetailF2.TextMode = UCTextBox.MODE.ByteDecimal
        Me.cboDetailF2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailF2.Visible = False
        Me.cboDetailF2.ZenkakuOnly = False
        '
        'cboDetailE2
        '
        Me.cboDetailE2.AllowLower = False
        Me.cboDetailE2.AllowNumber = False
        Me.cboDetailE2.AllowUpper = False
        Me.cboDetailE2.DecimalPlace = 0
        Me.cboDetailE2.FormatText = "###,###,###.##"
        Me.cboDetailE2.Fraction_Mode = False
        Me.cboDetailE2.FractionType = UCTextBox.FRACTIONTYPES.DEFAULT
        Me.cboDetailE2.HankakuOnly = False
        Me.cboDetailE2.HighlightText = True
        Me.cboDetailE2.Location = New System.Drawing.Point(360, 104)
        Me.cboDetailE2.MaxLength = 20
        Me.cboDetailE2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailE2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailE2.MustBe = False
        Me.cboDetailE2.Name = "cboDetailE2"
        Me.cboDetailE2.ObjectJpName = ""
        Me.cboDetailE2.PressSearchMode = UCTextBox.SEARCHMODE.Disabled
        Me.cboDetailE2.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailE2.SplitChr = ":"
        Me.cboDetailE2.SplitMode = UCTextBox.MODE.SpaceMode
        Me.cboDetailE2.TabIndex = 210
        Me.cboDetailE2.Tag = "cboDetailE"
        Me.cboDetailE2.Text = "0"
        Me.cboDetailE2.TextMode = UCTextBox.MODE.ByteDecimal
        Me.cboDetailE2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailE2.Visible = False
        Me.cboDetailE2.ZenkakuOnly = False
        '
        'cboDetailC2
        '
        Me.cboDetailC2.AllowLower = False
        Me.cboDetailC2.AllowNumber = False
        Me.cboDetailC2.AllowUpper = False
        Me.cboDetailC2.DecimalPlace = 0
        Me.cboDetailC2.FormatText = "###,###,###.##"
        Me.cboDetailC2.Fraction_Mode = False
        Me.cboDetailC2.FractionType = UCTextBox.FRACTIONTYPES.DEFAULT
        Me.cboDetailC2.HankakuOnly = False
        Me.cboDetailC2.HighlightText = True
        Me.cboDetailC2.Location = New System.Drawing.Point(230, 104)
        Me.cboDetailC2.MaxLength = 20
        Me.cboDetailC2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailC2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailC2.MustBe = False
        Me.cboDetailC2.Name = "cboDetailC2"
        Me.cboDetailC2.ObjectJpName = ""
        Me.cboDetailC2.PressSearchMode = UCTextBox.SEARCHMODE.Disabled
        Me.cboDetailC2.Size = New System.Drawing.Size(109, 20)
        Me.cboDetailC2.SplitChr = ":"
        Me.cboDetailC2.SplitMode = UCTextBox.MODE.SpaceMode
        Me.cboDetailC2.TabIndex = 206
        Me.cboDetailC2.Tag = "cboDetailC"
        Me.cboDetailC2.Text = "0"
        Me.cboDetailC2.TextMode = UCTextBox.MODE.ByteDecimal
        Me.cboDetailC2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailC2.Visible = False
        Me.cboDetailC2.ZenkakuOnly = False
        '
        'Pfix2
        '
        Me.Pfix2.BackColor = System.Drawing.Color.Crimson
        Me.Pfix2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Pfix2.Location = New System.Drawing.Point(10, 104)
        Me.Pfix2.Name = "Pfix2"
        Me.Pfix2.Size = New System.Drawing.Size(950, 44)
        Me.Pfix2.TabIndex = 806
        Me.Pfix2.TabStop = False
        Me.Pfix2.Visible = False
        '
        'toolBtn1
        '
        Me.toolBtn1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.toolBtn1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.toolBtn1.ButtonSize = New System.Drawing.Size(32, 32)
        Me.toolBtn1.Divider = False
        Me.toolBtn1.Dock = System.Windows.Forms.DockStyle.None
        Me.toolBtn1.DropDownArrows = True
        Me.toolBtn1.ImageList = Me.ctlImageList
        Me.toolBtn1.Location = New System.Drawing.Point(952, 1)
        Me.toolBtn1.Name = "toolBtn1"
        Me.toolBtn1.ShowToolTips = True
        Me.toolBtn1.Size = New System.Drawing.Size(50, 55)
        Me.toolBtn1.TabIndex = 12
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 5
        Me.tbbExit.Name = "tbbExit"
        Me.tbbExit.Text = "閉じる"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'toolbtnB
        '
        Me.toolbtnB.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.toolbtnB.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.toolbtnBack, Me.toolbtnNext})
        Me.toolbtnB.ButtonSize = New System.Drawing.Size(32, 32)
        Me.toolbtnB.Divider = False
        Me.toolbtnB.Dock = System.Windows.Forms.DockStyle.None
        Me.toolbtnB.DropDownArrows = True
        Me.toolbtnB.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.toolbtnB.ImageList = Me.ctlImageList
        Me.toolbtnB.Location = New System.Drawing.Point(280, 1)
        Me.toolbtnB.Name = "toolbtnB"
        Me.toolbtnB.ShowToolTips = True
        Me.toolbtnB.Size = New System.Drawing.Size(112, 55)
        Me.toolbtnB.TabIndex = 13
        '
        'toolbtnBack
        '
        Me.toolbtnBack.ImageIndex = 7
        Me.toolbtnBack.Name = "toolbtnBack"
        Me.toolbtnBack.Text = "　前へ　"
        Me.toolbtnBack.ToolTipText = "1伝票前へ移動します"
        '
        'toolbtnNext
        '
        Me.toolbtnNext.ImageIndex = 8
        Me.toolbtnNext.Name = "toolbtnNext"
        Me.toolbtnNext.Text = "　次へ　"
        Me.toolbtnNext.ToolTipText = "1伝票次へ移動します"
        '
        'toolbtnRec
        '
        Me.toolbtnRec.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.toolbtnRec.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton2})
        Me.toolbtnRec.ButtonSize = New System.Drawing.Size(32, 32)
        Me.toolbtnRec.Divider = False
        Me.toolbtnRec.Dock = System.Windows.Forms.DockStyle.None
        Me.toolbtnRec.DropDownArrows = True
        Me.toolbtnRec.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.toolbtnRec.ImageList = Me.ctlImageList
        Me.toolbtnRec.Location = New System.Drawing.Point(10, 1)
        Me.toolbtnRec.Name = "toolbtnRec"
        Me.toolbtnRec.ShowToolTips = True
        Me.toolbtnRec.Size = New System.Drawing.Size(112, 55)
        Me.toolbtnRec.TabIndex = 14
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 2
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Text = "保存"
        '
        'oemImageList
        '
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.oemImageList.Images.SetKeyName(0, "")
        '
        'frmBaseDetails
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(1002, 704)
        Me.Controls.Add(Me.toolbtnRec)
        Me.Controls.Add(Me.toolbtnB)
        Me.Controls.Add(Me.toolBtn1)
        Me.Controls.Add(Me.ctlPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmBaseDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "オンライン受注訂正"
        Me.ctlPanel.ResumeLayout(False)
        Me.ctlPanel.PerformLayout()
        CType(Me.picBefore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNext, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpWhere.ResumeLayout(False)
        Me.grpList.ResumeLayout(False)
        Me.grpList.PerformLayout()
        Me.grpDetails.ResumeLayout(False)
        Me.grpDetails.PerformLayout()
        CType(Me.Pfix1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pfix3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pfix4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pfix5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pfix6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pfix2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
