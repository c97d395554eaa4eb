Partial Class FrmBaseDetailList
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        '
        'cboColR7
        '
        Me.cboColR7.Location = New System.Drawing.Point(806, 320)
        Me.cboColR7.MaxLength = 20
        Me.cboColR7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboColR7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboColR7.MustBe = False
        Me.cboColR7.Name = "cboColR7"
        Me.cboColR7.ObjectJpName = ""
        Me.cboColR7.PressSearchMode = CType(0, Short)
        Me.cboColR7.Size = New System.Drawing.Size(88, 20)
        Me.cboColR7.SplitChr = ":"
        Me.cboColR7.SplitMode = CType(0, Short)
        Me.cboColR7.TabIndex = 121
        Me.cboColR7.Tag = "cboColR"
        Me.cboColR7.TextMode = CType(0, Short)
        Me.cboColR7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboColR7.ZenkakuOnly = False
        '
        'cboColR6
        '
        Me.cboColR6.AllowLower = False
        Me.cboColR6.AllowNumber = False
        Me.cboColR6.AllowUpper = False
        Me.cboColR6.DecimalPlace = 0
        Me.cboColR6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColR6.FormatText = "###,###,###.##"
        Me.cboColR6.Fraction_Mode = False
        Me.cboColR6.FractionType = 1
        Me.cboColR6.HankakuOnly = False
        Me.cboColR6.HighlightText = True
        Me.cboColR6.Items.AddRange(New Object() {"変更なし", "発注取消", "該当商品なし", "終売", "品切れ", "その他"})
        Me.cboColR6.Location = New System.Drawing.Point(806, 278)
        Me.cboColR6.MaxLength = 20
        Me.cboColR6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboColR6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboColR6.MustBe = False
        Me.cboColR6.Name = "cboColR6"
        Me.cboColR6.ObjectJpName = ""
        Me.cboColR6.PressSearchMode = CType(0, Short)
        Me.cboColR6.Size = New System.Drawing.Size(88, 20)
        Me.cboColR6.SplitChr = ":"
        Me.cboColR6.SplitMode = CType(0, Short)
        Me.cboColR6.TabIndex = 105
        Me.cboColR6.Tag = "cboColR"
        Me.cboColR6.TextMode = CType(0, Short)
        Me.cboColR6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboColR6.ZenkakuOnly = False
        '
        'cboColR5
        '
        Me.cboColR5.AllowLower = False
        Me.cboColR5.AllowNumber = False
        Me.cboColR5.AllowUpper = False
        Me.cboColR5.DecimalPlace = 0
        Me.cboColR5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColR5.FormatText = "###,###,###.##"
        Me.cboColR5.Fraction_Mode = False
        Me.cboColR5.FractionType = 1
        Me.cboColR5.HankakuOnly = False
        Me.cboColR5.HighlightText = True
        Me.cboColR5.Items.AddRange(New Object() {"変更なし", "発注取消", "該当商品なし", "終売", "品切れ", "その他"})
        Me.cboColR5.Location = New System.Drawing.Point(806, 236)
        Me.cboColR5.MaxLength = 20
        Me.cboColR5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboColR5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboColR5.MustBe = False
        Me.cboColR5.Name = "cboColR5"
        Me.cboColR5.ObjectJpName = ""
        Me.cboColR5.PressSearchMode = CType(0, Short)
        Me.cboColR5.Size = New System.Drawing.Size(88, 20)
        Me.cboColR5.SplitChr = ":"
        Me.cboColR5.SplitMode = CType(0, Short)
        Me.cboColR5.TabIndex = 89
        Me.cboColR5.Tag = "cboColR"
        Me.cboColR5.TextMode = CType(0, Short)
        Me.cboColR5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboColR5.ZenkakuOnly = False
        '
        'cboColR4
        '
        Me.cboColR4.AllowLower = False
        Me.cboColR4.AllowNumber = False
        Me.cboColR4.AllowUpper = False
        Me.cboColR4.DecimalPlace = 0
        Me.cboColR4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColR4.FormatText = "###,###,###.##"
        Me.cboColR4.Fraction_Mode = False
        Me.cboColR4.FractionType = 1
        Me.cboColR4.HankakuOnly = False
        Me.cboColR4.HighlightText = True
        Me.cboColR4.Items.AddRange(New Object() {"変更なし", "発注取消", "該当商品なし", "終売", "品切れ", "その他"})
        Me.cboColR4.Location = New System.Drawing.Point(806, 194)
        Me.cboColR4.MaxLength = 20
        Me.cboColR4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboColR4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboColR4.MustBe = False
        Me.cboColR4.Name = "cboColR4"
        Me.cboColR4.ObjectJpName = ""
        Me.cboColR4.PressSearchMode = CType(0, Short)
        Me.cboColR4.Size = New System.Drawing.Size(88, 20)
        Me.cboColR4.SplitChr = ":"
        Me.cboColR4.SplitMode = CType(0, Short)
        Me.cboColR4.TabIndex = 73
        Me.cboColR4.Tag = "cboColR"
        Me.cboColR4.TextMode = CType(0, Short)
        Me.cboColR4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboColR4.ZenkakuOnly = False
        '
        'cboColR3
        '
        Me.cboColR3.AllowLower = False
        Me.cboColR3.AllowNumber = False
        Me.cboColR3.AllowUpper = False
        Me.cboColR3.DecimalPlace = 0
        Me.cboColR3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColR3.FormatText = "###,###,###.##"
        Me.cboColR3.Fraction_Mode = False
        Me.cboColR3.FractionType = 1
        Me.cboColR3.HankakuOnly = False
        Me.cboColR3.HighlightText = True
        Me.cboColR3.Items.AddRange(New Object() {"変更なし", "発注取消", "該当商品なし", "終売", "品切れ", "その他"})
        Me.cboColR3.Location = New System.Drawing.Point(806, 152)
        Me.cboColR3.MaxLength = 20
        Me.cboColR3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboColR3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboColR3.MustBe = False
        Me.cboColR3.Name = "cboColR3"
        Me.cboColR3.ObjectJpName = ""
        Me.cboColR3.PressSearchMode = CType(0, Short)
        Me.cboColR3.Size = New System.Drawing.Size(88, 20)
        Me.cboColR3.SplitChr = ":"
        Me.cboColR3.SplitMode = CType(0, Short)
        Me.cboColR3.TabIndex = 57
        Me.cboColR3.Tag = "cboColR"
        Me.cboColR3.TextMode = CType(0, Short)
        Me.cboColR3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboColR3.ZenkakuOnly = False
        '
        'cboColR2
        '
        Me.cboColR2.AllowLower = False
        Me.cboColR2.AllowNumber = False
        Me.cboColR2.AllowUpper = False
        Me.cboColR2.DecimalPlace = 0
        Me.cboColR2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColR2.FormatText = "###,###,###.##"
        Me.cboColR2.Fraction_Mode = False
        Me.cboColR2.FractionType = 1
        Me.cboColR2.HankakuOnly = False
        Me.cboColR2.HighlightText = True
        Me.cboColR2.Items.AddRange(New Object() {"変更なし", "発注取消", "該当商品なし", "終売", "品切れ", "その他"})
        Me.cboColR2.Location = New System.Drawing.Point(806, 110)
        Me.cboColR2.MaxLength = 20
        Me.cboColR2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboColR2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboColR2.MustBe = False
        Me.cboColR2.Name = "cboColR2"
        Me.cboColR2.ObjectJpName = ""
        Me.cboColR2.PressSearchMode = CType(0, Short)
        Me.cboColR2.Size = New System.Drawing.Size(88, 20)
        Me.cboColR2.SplitChr = ":"
        Me.cboColR2.SplitMode = CType(0, Short)
        Me.cboColR2.TabIndex = 41
        Me.cboColR2.Tag = "cboColR"
        Me.cboColR2.TextMode = CType(0, Short)
        Me.cboColR2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboColR2.ZenkakuOnly = False
        '
        'cboColR1
        '
        Me.cboColR1.AllowLower = False
        Me.cboColR1.AllowNumber = False
        Me.cboColR1.AllowUpper = False
        Me.cboColR1.DecimalPlace = 0
        Me.cboColR1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColR1.FormatText = "###,###,###.##"
        Me.cboColR1.Fraction_Mode = False
        Me.cboColR1.FractionType = 1
        Me.cboColR1.HankakuOnly = False
        Me.cboColR1.HighlightText = True
        Me.cboColR1.Items.AddRange(New Object() {"変更なし", "発注取消", "該当商品なし", "終売", "品切れ", "その他"})
        Me.cboColR1.Location = New System.Drawing.Point(806, 68)
        Me.cboColR1.MaxLength = 20
        Me.cboColR1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboColR1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboColR1.MustBe = False
        Me.cboColR1.Name = "cboColR1"
        Me.cboColR1.ObjectJpName = ""
        Me.cboColR1.PressSearchMode = CType(0, Short)
        Me.cboColR1.Size = New System.Drawing.Size(88, 20)
        Me.cboColR1.SplitChr = ":"
        Me.cboColR1.SplitMode = CType(0, Short)
        Me.cboColR1.TabIndex = 25
        Me.cboColR1.Tag = "cboColR"
        Me.cboColR1.TextMode = CType(0, Short)
        Me.cboColR1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboColR1.ZenkakuOnly = False
        '
        'txtColR6
        '
        Me.txtColR6.AllowLower = False
        Me.txtColR6.AllowNumber = False
        Me.txtColR6.AllowUpper = False
        Me.txtColR6.DecimalPlace = 0
        Me.txtColR6.FormatText = "###,###,###.##"
        Me.txtColR6.FractionMode = False
        Me.txtColR6.FractionType = 1
        Me.txtColR6.HankakuOnly = False
        Me.txtColR6.HighlightText = True
        Me.txtColR6.Location = New System.Drawing.Point(806, 278)
        Me.txtColR6.MaxLength = 20
        Me.txtColR6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColR6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColR6.MustBe = False
        Me.txtColR6.Name = "txtColR6"
        Me.txtColR6.ObjectJpName = ""
        Me.txtColR6.Size = New System.Drawing.Size(88, 19)
        Me.txtColR6.TabIndex = 210
        Me.txtColR6.Tag = "txtColR"
        Me.txtColR6.Text = ""
        Me.txtColR6.TextMode = CType(0, Short)
        Me.txtColR6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColR6.ZenkakuOnly = False
        '
        'txtColR8
        '
        Me.txtColR8.AllowLower = False
        Me.txtColR8.AllowNumber = False
        Me.txtColR8.AllowUpper = False
        Me.txtColR8.DecimalPlace = 0
        Me.txtColR8.FormatText = "###,###,###.##"
        Me.txtColR8.FractionMode = False
        Me.txtColR8.FractionType = 1
        Me.txtColR8.HankakuOnly = False
        Me.txtColR8.HighlightText = True
        Me.txtColR8.Location = New System.Drawing.Point(806, 362)
        Me.txtColR8.MaxLength = 20
        Me.txtColR8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColR8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColR8.MustBe = False
        Me.txtColR8.Name = "txtColR8"
        Me.txtColR8.ObjectJpName = ""
        Me.txtColR8.Size = New System.Drawing.Size(88, 19)
        Me.txtColR8.TabIndex = 210
        Me.txtColR8.Tag = "txtColR"
        Me.txtColR8.Text = ""
        Me.txtColR8.TextMode = CType(0, Short)
        Me.txtColR8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColR8.ZenkakuOnly = False
        '
        'txtColR7
        '
        Me.txtColR7.AllowLower = False
        Me.txtColR7.AllowNumber = False
        Me.txtColR7.AllowUpper = False
        Me.txtColR7.DecimalPlace = 0
        Me.txtColR7.FormatText = "###,###,###.##"
        Me.txtColR7.FractionMode = False
        Me.txtColR7.FractionType = 1
        Me.txtColR7.HankakuOnly = False
        Me.txtColR7.HighlightText = True
        Me.txtColR7.Location = New System.Drawing.Point(806, 320)
        Me.txtColR7.MaxLength = 20
        Me.txtColR7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColR7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColR7.MustBe = False
        Me.txtColR7.Name = "txtColR7"
        Me.txtColR7.ObjectJpName = ""
        Me.txtColR7.Size = New System.Drawing.Size(88, 19)
        Me.txtColR7.TabIndex = 210
        Me.txtColR7.Tag = "txtColR"
        Me.txtColR7.Text = ""
        Me.txtColR7.TextMode = CType(0, Short)
        Me.txtColR7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColR7.ZenkakuOnly = False
        '
        'txtColR5
        '
        Me.txtColR5.AllowLower = False
        Me.txtColR5.AllowNumber = False
        Me.txtColR5.AllowUpper = False
        Me.txtColR5.DecimalPlace = 0
        Me.txtColR5.FormatText = "###,###,###.##"
        Me.txtColR5.FractionMode = False
        Me.txtColR5.FractionType = 1
        Me.txtColR5.HankakuOnly = False
        Me.txtColR5.HighlightText = True
        Me.txtColR5.Location = New System.Drawing.Point(806, 236)
        Me.txtColR5.MaxLength = 20
        Me.txtColR5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColR5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColR5.MustBe = False
        Me.txtColR5.Name = "txtColR5"
        Me.txtColR5.ObjectJpName = ""
        Me.txtColR5.Size = New System.Drawing.Size(88, 19)
        Me.txtColR5.TabIndex = 210
        Me.txtColR5.Tag = "txtColR"
        Me.txtColR5.Text = ""
        Me.txtColR5.TextMode = CType(0, Short)
        Me.txtColR5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColR5.ZenkakuOnly = False
        '
        'txtColR4
        '
        Me.txtColR4.AllowLower = False
        Me.txtColR4.AllowNumber = False
        Me.txtColR4.AllowUpper = False
        Me.txtColR4.DecimalPlace = 0
        Me.txtColR4.FormatText = "###,###,###.##"
        Me.txtColR4.FractionMode = False
        Me.txtColR4.FractionType = 1
        Me.txtColR4.HankakuOnly = False
        Me.txtColR4.HighlightText = True
        Me.txtColR4.Location = New System.Drawing.Point(806, 194)
        Me.txtColR4.MaxLength = 20
        Me.txtColR4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColR4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColR4.MustBe = False
        Me.txtColR4.Name = "txtColR4"
        Me.txtColR4.ObjectJpName = ""
        Me.txtColR4.Size = New System.Drawing.Size(88, 19)
        Me.txtColR4.TabIndex = 210
        Me.txtColR4.Tag = "txtColR"
        Me.txtColR4.Text = ""
        Me.txtColR4.TextMode = CType(0, Short)
        Me.txtColR4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColR4.ZenkakuOnly = False
        '
        'txtColR3
        '
        Me.txtColR3.AllowLower = False
        Me.txtColR3.AllowNumber = False
        Me.txtColR3.AllowUpper = False
        Me.txtColR3.DecimalPlace = 0
        Me.txtColR3.FormatText = "###,###,###.##"
        Me.txtColR3.FractionMode = False
        Me.txtColR3.FractionType = 1
        Me.txtColR3.HankakuOnly = False
        Me.txtColR3.HighlightText = True
        Me.txtColR3.Location = New System.Drawing.Point(806, 152)
        Me.txtColR3.MaxLength = 20
        Me.txtColR3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColR3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColR3.MustBe = False
        Me.txtColR3.Name = "txtColR3"
        Me.txtColR3.ObjectJpName = ""
        Me.txtColR3.Size = New System.Drawing.Size(88, 19)
        Me.txtColR3.TabIndex = 210
        Me.txtColR3.Tag = "txtColR"
        Me.txtColR3.Text = ""
        Me.txtColR3.TextMode = CType(0, Short)
        Me.txtColR3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColR3.ZenkakuOnly = False
        '
        'txtColR2
        '
        Me.txtColR2.AllowLower = False
        Me.txtColR2.AllowNumber = False
        Me.txtColR2.AllowUpper = False
        Me.txtColR2.DecimalPlace = 0
        Me.txtColR2.FormatText = "###,###,###.##"
        Me.txtColR2.FractionMode = False
        Me.txtColR2.FractionType = 1
        Me.txtColR2.HankakuOnly = False
        Me.txtColR2.HighlightText = True
        Me.txtColR2.Location = New System.Drawing.Point(806, 110)
        Me.txtColR2.MaxLength = 20
        Me.txtColR2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColR2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColR2.MustBe = False
        Me.txtColR2.Name = "txtColR2"
        Me.txtColR2.ObjectJpName = ""
        Me.txtColR2.Size = New System.Drawing.Size(88, 19)
        Me.txtColR2.TabIndex = 210
        Me.txtColR2.Tag = "txtColR"
        Me.txtColR2.Text = ""
        Me.txtColR2.TextMode = CType(0, Short)
        Me.txtColR2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColR2.ZenkakuOnly = False
        '
        'txtColR1
        '
        Me.txtColR1.AllowLower = False
        Me.txtColR1.AllowNumber = False
        Me.txtColR1.AllowUpper = False
        Me.txtColR1.DecimalPlace = 0
        Me.txtColR1.FormatText = "###,###,###.##"
        Me.txtColR1.FractionMode = False
        Me.txtColR1.FractionType = 1
        Me.txtColR1.HankakuOnly = False
        Me.txtColR1.HighlightText = True
        Me.txtColR1.Location = New System.Drawing.Point(806, 68)
        Me.txtColR1.MaxLength = 20
        Me.txtColR1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColR1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColR1.MustBe = False
        Me.txtColR1.Name = "txtColR1"
        Me.txtColR1.ObjectJpName = ""
        Me.txtColR1.Size = New System.Drawing.Size(88, 19)
        Me.txtColR1.TabIndex = 210
        Me.txtColR1.Tag = "txtColR"
        Me.txtColR1.Text = ""
        Me.txtColR1.TextMode = CType(0, Short)
        Me.txtColR1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColR1.ZenkakuOnly = False
        '
        'txtColB3
        '
        Me.txtColB3.AllowLower = False
        Me.txtColB3.AllowNumber = False
        Me.txtColB3.AllowUpper = False
        Me.txtColB3.DecimalPlace = 0
        Me.txtColB3.FormatText = "###,###,###.##"
        Me.txtColB3.FractionMode = False
        Me.txtColB3.FractionType = 1
        Me.txtColB3.HankakuOnly = False
        Me.txtColB3.HighlightText = True
        Me.txtColB3.Location = New System.Drawing.Point(12, 152)
        Me.txtColB3.MaxLength = 20
        Me.txtColB3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB3.MustBe = False
        Me.txtColB3.Name = "txtColB3"
        Me.txtColB3.ObjectJpName = ""
        Me.txtColB3.Size = New System.Drawing.Size(54, 19)
        Me.txtColB3.TabIndex = 44
        Me.txtColB3.Tag = "txtColB"
        Me.txtColB3.Text = ""
        Me.txtColB3.TextMode = CType(0, Short)
        Me.txtColB3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB3.ZenkakuOnly = False
        '
        'txtColT8
        '
        Me.txtColT8.AllowLower = False
        Me.txtColT8.AllowNumber = False
        Me.txtColT8.AllowUpper = False
        Me.txtColT8.DecimalPlace = 0
        Me.txtColT8.FormatText = "###,###,###.##"
        Me.txtColT8.FractionMode = False
        Me.txtColT8.FractionType = 1
        Me.txtColT8.HankakuOnly = False
        Me.txtColT8.HighlightText = True
        Me.txtColT8.Location = New System.Drawing.Point(894, 362)
        Me.txtColT8.MaxLength = 20
        Me.txtColT8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColT8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColT8.MustBe = False
        Me.txtColT8.Name = "txtColT8"
        Me.txtColT8.ObjectJpName = ""
        Me.txtColT8.Size = New System.Drawing.Size(84, 19)
        Me.txtColT8.TabIndex = 139
        Me.txtColT8.Tag = "txtColT"
        Me.txtColT8.Text = ""
        Me.txtColT8.TextMode = CType(0, Short)
        Me.txtColT8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColT8.ZenkakuOnly = False
        '
        'txtColB6
        '
        Me.txtColB6.AllowLower = False
        Me.txtColB6.AllowNumber = False
        Me.txtColB6.AllowUpper = False
        Me.txtColB6.DecimalPlace = 0
        Me.txtColB6.FormatText = "###,###,###.##"
        Me.txtColB6.FractionMode = False
        Me.txtColB6.FractionType = 1
        Me.txtColB6.HankakuOnly = False
        Me.txtColB6.HighlightText = True
        Me.txtColB6.Location = New System.Drawing.Point(12, 278)
        Me.txtColB6.MaxLength = 20
        Me.txtColB6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB6.MustBe = False
        Me.txtColB6.Name = "txtColB6"
        Me.txtColB6.ObjectJpName = ""
        Me.txtColB6.Size = New System.Drawing.Size(54, 19)
        Me.txtColB6.TabIndex = 92
        Me.txtColB6.Tag = "txtColB"
        Me.txtColB6.Text = ""
        Me.txtColB6.TextMode = CType(0, Short)
        Me.txtColB6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB6.ZenkakuOnly = False
        '
        'txtColD8
        '
        Me.txtColD8.AllowLower = False
        Me.txtColD8.AllowNumber = False
        Me.txtColD8.AllowUpper = False
        Me.txtColD8.DecimalPlace = 0
        Me.txtColD8.FormatText = "###,###,###.##"
        Me.txtColD8.FractionMode = False
        Me.txtColD8.FractionType = 1
        Me.txtColD8.HankakuOnly = False
        Me.txtColD8.HighlightText = True
        Me.txtColD8.Location = New System.Drawing.Point(66, 362)
        Me.txtColD8.MaxLength = 20
        Me.txtColD8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD8.MustBe = False
        Me.txtColD8.Name = "txtColD8"
        Me.txtColD8.ObjectJpName = ""
        Me.txtColD8.TabIndex = 126
        Me.txtColD8.Tag = "txtColD"
        Me.txtColD8.Text = ""
        Me.txtColD8.TextMode = CType(0, Short)
        Me.txtColD8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD8.ZenkakuOnly = False
        '
        'txtColB8
        '
        Me.txtColB8.AllowLower = False
        Me.txtColB8.AllowNumber = False
        Me.txtColB8.AllowUpper = False
        Me.txtColB8.DecimalPlace = 0
        Me.txtColB8.FormatText = "###,###,###.##"
        Me.txtColB8.FractionMode = False
        Me.txtColB8.FractionType = 1
        Me.txtColB8.HankakuOnly = False
        Me.txtColB8.HighlightText = True
        Me.txtColB8.Location = New System.Drawing.Point(12, 362)
        Me.txtColB8.MaxLength = 20
        Me.txtColB8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB8.MustBe = False
        Me.txtColB8.Name = "txtColB8"
        Me.txtColB8.ObjectJpName = ""
        Me.txtColB8.Size = New System.Drawing.Size(54, 19)
        Me.txtColB8.TabIndex = 124
        Me.txtColB8.Tag = "txtColB"
        Me.txtColB8.Text = ""
        Me.txtColB8.TextMode = CType(0, Short)
        Me.txtColB8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB8.ZenkakuOnly = False
        '
        'txtColE8
        '
        Me.txtColE8.AllowLower = False
        Me.txtColE8.AllowNumber = False
        Me.txtColE8.AllowUpper = False
        Me.txtColE8.DecimalPlace = 0
        Me.txtColE8.FormatText = "###,###,###.##"
        Me.txtColE8.FractionMode = False
        Me.txtColE8.FractionType = 1
        Me.txtColE8.HankakuOnly = False
        Me.txtColE8.HighlightText = True
        Me.txtColE8.Location = New System.Drawing.Point(166, 362)
        Me.txtColE8.MaxLength = 20
        Me.txtColE8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE8.MustBe = False
        Me.txtColE8.Name = "txtColE8"
        Me.txtColE8.ObjectJpName = ""
        Me.txtColE8.Size = New System.Drawing.Size(76, 19)
        Me.txtColE8.TabIndex = 127
        Me.txtColE8.Tag = "txtColE"
        Me.txtColE8.Text = ""
        Me.txtColE8.TextMode = CType(0, Short)
        Me.txtColE8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE8.ZenkakuOnly = False
        '
        'txtColJ8
        '
        Me.txtColJ8.AllowLower = False
        Me.txtColJ8.AllowNumber = False
        Me.txtColJ8.AllowUpper = False
        Me.txtColJ8.DecimalPlace = 0
        Me.txtColJ8.FormatText = "###,###,###.##"
        Me.txtColJ8.FractionMode = False
        Me.txtColJ8.FractionType = 1
        Me.txtColJ8.HankakuOnly = False
        Me.txtColJ8.HighlightText = True
        Me.txtColJ8.Location = New System.Drawing.Point(440, 362)
        Me.txtColJ8.MaxLength = 20
        Me.txtColJ8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ8.MustBe = False
        Me.txtColJ8.Name = "txtColJ8"
        Me.txtColJ8.ObjectJpName = ""
        Me.txtColJ8.Size = New System.Drawing.Size(84, 19)
        Me.txtColJ8.TabIndex = 131
        Me.txtColJ8.Tag = "txtColJ"
        Me.txtColJ8.Text = ""
        Me.txtColJ8.TextMode = CType(0, Short)
        Me.txtColJ8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ8.ZenkakuOnly = False
        '
        'txtColL8
        '
        Me.txtColL8.AllowLower = False
        Me.txtColL8.AllowNumber = False
        Me.txtColL8.AllowUpper = False
        Me.txtColL8.DecimalPlace = 0
        Me.txtColL8.FormatText = "###,###,###.##"
        Me.txtColL8.FractionMode = False
        Me.txtColL8.FractionType = 1
        Me.txtColL8.HankakuOnly = False
        Me.txtColL8.HighlightText = True
        Me.txtColL8.Location = New System.Drawing.Point(524, 362)
        Me.txtColL8.MaxLength = 20
        Me.txtColL8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL8.MustBe = False
        Me.txtColL8.Name = "txtColL8"
        Me.txtColL8.ObjectJpName = ""
        Me.txtColL8.Size = New System.Drawing.Size(84, 19)
        Me.txtColL8.TabIndex = 132
        Me.txtColL8.Tag = "txtColL"
        Me.txtColL8.Text = ""
        Me.txtColL8.TextMode = CType(0, Short)
        Me.txtColL8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL8.ZenkakuOnly = False
        '
        'txtColN7
        '
        Me.txtColN7.AllowLower = False
        Me.txtColN7.AllowNumber = False
        Me.txtColN7.AllowUpper = False
        Me.txtColN7.DecimalPlace = 0
        Me.txtColN7.FormatText = "###,###,###.##"
        Me.txtColN7.FractionMode = False
        Me.txtColN7.FractionType = 1
        Me.txtColN7.HankakuOnly = False
        Me.txtColN7.HighlightText = True
        Me.txtColN7.Location = New System.Drawing.Point(608, 320)
        Me.txtColN7.MaxLength = 20
        Me.txtColN7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColN7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColN7.MustBe = False
        Me.txtColN7.Name = "txtColN7"
        Me.txtColN7.ObjectJpName = ""
        Me.txtColN7.Size = New System.Drawing.Size(84, 19)
        Me.txtColN7.TabIndex = 118
        Me.txtColN7.Tag = "txtColN"
        Me.txtColN7.Text = ""
        Me.txtColN7.TextMode = CType(0, Short)
        Me.txtColN7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColN7.ZenkakuOnly = False
        '
        'txtColH7
        '
        Me.txtColH7.AllowLower = False
        Me.txtColH7.AllowNumber = False
        Me.txtColH7.AllowUpper = False
        Me.txtColH7.DecimalPlace = 0
        Me.txtColH7.FormatText = "###,###,###.##"
        Me.txtColH7.FractionMode = False
        Me.txtColH7.FractionType = 1
        Me.txtColH7.HankakuOnly = False
        Me.txtColH7.HighlightText = True
        Me.txtColH7.Location = New System.Drawing.Point(316, 320)
        Me.txtColH7.MaxLength = 20
        Me.txtColH7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH7.MustBe = False
        Me.txtColH7.Name = "txtColH7"
        Me.txtColH7.ObjectJpName = ""
        Me.txtColH7.Size = New System.Drawing.Size(124, 19)
        Me.txtColH7.TabIndex = 114
        Me.txtColH7.Tag = "txtColH"
        Me.txtColH7.Text = ""
        Me.txtColH7.TextMode = CType(0, Short)
        Me.txtColH7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH7.ZenkakuOnly = False
        '
        'txtColP7
        '
        Me.txtColP7.AllowLower = False
        Me.txtColP7.AllowNumber = False
        Me.txtColP7.AllowUpper = False
        Me.txtColP7.DecimalPlace = 0
        Me.txtColP7.FormatText = "###,###,###.##"
        Me.txtColP7.FractionMode = False
        Me.txtColP7.FractionType = 1
        Me.txtColP7.HankakuOnly = False
        Me.txtColP7.HighlightText = True
        Me.txtColP7.Location = New System.Drawing.Point(692, 320)
        Me.txtColP7.MaxLength = 20
        Me.txtColP7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColP7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColP7.MustBe = False
        Me.txtColP7.Name = "txtColP7"
        Me.txtColP7.ObjectJpName = ""
        Me.txtColP7.Size = New System.Drawing.Size(114, 19)
        Me.txtColP7.TabIndex = 120
        Me.txtColP7.Tag = "txtColP"
        Me.txtColP7.Text = ""
        Me.txtColP7.TextMode = CType(0, Short)
        Me.txtColP7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColP7.ZenkakuOnly = False
        '
        'txtColF7
        '
        Me.txtColF7.AllowLower = False
        Me.txtColF7.AllowNumber = False
        Me.txtColF7.AllowUpper = False
        Me.txtColF7.DecimalPlace = 0
        Me.txtColF7.FormatText = "###,###,###.##"
        Me.txtColF7.FractionMode = False
        Me.txtColF7.FractionType = 1
        Me.txtColF7.HankakuOnly = False
        Me.txtColF7.HighlightText = True
        Me.txtColF7.Location = New System.Drawing.Point(242, 320)
        Me.txtColF7.MaxLength = 20
        Me.txtColF7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF7.MustBe = False
        Me.txtColF7.Name = "txtColF7"
        Me.txtColF7.ObjectJpName = ""
        Me.txtColF7.Size = New System.Drawing.Size(74, 19)
        Me.txtColF7.TabIndex = 112
        Me.txtColF7.Tag = "txtColF"
        Me.txtColF7.Text = ""
        Me.txtColF7.TextMode = CType(0, Short)
        Me.txtColF7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF7.ZenkakuOnly = False
        '
        'txtColP5
        '
        Me.txtColP5.AllowLower = False
        Me.txtColP5.AllowNumber = False
        Me.txtColP5.AllowUpper = False
        Me.txtColP5.DecimalPlace = 0
        Me.txtColP5.FormatText = "###,###,###.##"
        Me.txtColP5.FractionMode = False
        Me.txtColP5.FractionType = 1
        Me.txtColP5.HankakuOnly = False
        Me.txtColP5.HighlightText = True
        Me.txtColP5.Location = New System.Drawing.Point(692, 236)
        Me.txtColP5.MaxLength = 20
        Me.txtColP5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColP5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColP5.MustBe = False
        Me.txtColP5.Name = "txtColP5"
        Me.txtColP5.ObjectJpName = ""
        Me.txtColP5.Size = New System.Drawing.Size(114, 19)
        Me.txtColP5.TabIndex = 88
        Me.txtColP5.Tag = "txtColP"
        Me.txtColP5.Text = ""
        Me.txtColP5.TextMode = CType(0, Short)
        Me.txtColP5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColP5.ZenkakuOnly = False
        '
        'txtColH5
        '
        Me.txtColH5.AllowLower = False
        Me.txtColH5.AllowNumber = False
        Me.txtColH5.AllowUpper = False
        Me.txtColH5.DecimalPlace = 0
        Me.txtColH5.FormatText = "###,###,###.##"
        Me.txtColH5.FractionMode = False
        Me.txtColH5.FractionType = 1
        Me.txtColH5.HankakuOnly = False
        Me.txtColH5.HighlightText = True
        Me.txtColH5.Location = New System.Drawing.Point(316, 236)
        Me.txtColH5.MaxLength = 20
        Me.txtColH5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH5.MustBe = False
        Me.txtColH5.Name = "txtColH5"
        Me.txtColH5.ObjectJpName = ""
        Me.txtColH5.Size = New System.Drawing.Size(124, 19)
        Me.txtColH5.TabIndex = 82
        Me.txtColH5.Tag = "txtColH"
        Me.txtColH5.Text = ""
        Me.txtColH5.TextMode = CType(0, Short)
        Me.txtColH5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH5.ZenkakuOnly = False
        '
        'txtColF5
        '
        Me.txtColF5.AllowLower = False
        Me.txtColF5.AllowNumber = False
        Me.txtColF5.AllowUpper = False
        Me.txtColF5.DecimalPlace = 0
        Me.txtColF5.FormatText = "###,###,###.##"
        Me.txtColF5.FractionMode = False
        Me.txtColF5.FractionType = 1
        Me.txtColF5.HankakuOnly = False
        Me.txtColF5.HighlightText = True
        Me.txtColF5.Location = New System.Drawing.Point(242, 236)
        Me.txtColF5.MaxLength = 20
        Me.txtColF5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF5.MustBe = False
        Me.txtColF5.Name = "txtColF5"
        Me.txtColF5.ObjectJpName = ""
        Me.txtColF5.Size = New System.Drawing.Size(74, 19)
        Me.txtColF5.TabIndex = 80
        Me.txtColF5.Tag = "txtColF"
        Me.txtColF5.Text = ""
        Me.txtColF5.TextMode = CType(0, Short)
        Me.txtColF5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF5.ZenkakuOnly = False
        '
        'txtColN5
        '
        Me.txtColN5.AllowLower = False
        Me.txtColN5.AllowNumber = False
        Me.txtColN5.AllowUpper = False
        Me.txtColN5.DecimalPlace = 0
        Me.txtColN5.FormatText = "###,###,###.##"
        Me.txtColN5.FractionMode = False
        Me.txtColN5.FractionType = 1
        Me.txtColN5.HankakuOnly = False
        Me.txtColN5.HighlightText = True
        Me.txtColN5.Location = New System.Drawing.Point(608, 236)
        Me.txtColN5.MaxLength = 20
        Me.txtColN5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColN5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColN5.MustBe = False
        Me.txtColN5.Name = "txtColN5"
        Me.txtColN5.ObjectJpName = ""
        Me.txtColN5.Size = New System.Drawing.Size(84, 19)
        Me.txtColN5.TabIndex = 86
        Me.txtColN5.Tag = "txtColN"
        Me.txtColN5.Text = ""
        Me.txtColN5.TextMode = CType(0, Short)
        Me.txtColN5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColN5.ZenkakuOnly = False
        '
        'txtColD5
        '
        Me.txtColD5.AllowLower = False
        Me.txtColD5.AllowNumber = False
        Me.txtColD5.AllowUpper = False
        Me.txtColD5.DecimalPlace = 0
        Me.txtColD5.FormatText = "###,###,###.##"
        Me.txtColD5.FractionMode = False
        Me.txtColD5.FractionType = 1
        Me.txtColD5.HankakuOnly = False
        Me.txtColD5.HighlightText = True
        Me.txtColD5.Location = New System.Drawing.Point(66, 236)
        Me.txtColD5.MaxLength = 20
        Me.txtColD5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD5.MustBe = False
        Me.txtColD5.Name = "txtColD5"
        Me.txtColD5.ObjectJpName = ""
        Me.txtColD5.TabIndex = 78
        Me.txtColD5.Tag = "txtColD"
        Me.txtColD5.Text = ""
        Me.txtColD5.TextMode = CType(0, Short)
        Me.txtColD5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD5.ZenkakuOnly = False
        '
        'txtColB5
        '
        Me.txtColB5.AllowLower = False
        Me.txtColB5.AllowNumber = False
        Me.txtColB5.AllowUpper = False
        Me.txtColB5.DecimalPlace = 0
        Me.txtColB5.FormatText = "###,###,###.##"
        Me.txtColB5.FractionMode = False
        Me.txtColB5.FractionType = 1
        Me.txtColB5.HankakuOnly = False
        Me.txtColB5.HighlightText = True
        Me.txtColB5.Location = New System.Drawing.Point(12, 236)
        Me.txtColB5.MaxLength = 20
        Me.txtColB5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB5.MustBe = False
        Me.txtColB5.Name = "txtColB5"
        Me.txtColB5.ObjectJpName = ""
        Me.txtColB5.Size = New System.Drawing.Size(54, 19)
        Me.txtColB5.TabIndex = 76
        Me.txtColB5.Tag = "txtColB"
        Me.txtColB5.Text = ""
        Me.txtColB5.TextMode = CType(0, Short)
        Me.txtColB5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB5.ZenkakuOnly = False
        '
        'txtColJ6
        '
        Me.txtColJ6.AllowLower = False
        Me.txtColJ6.AllowNumber = False
        Me.txtColJ6.AllowUpper = False
        Me.txtColJ6.DecimalPlace = 0
        Me.txtColJ6.FormatText = "###,###,###.##"
        Me.txtColJ6.FractionMode = False
        Me.txtColJ6.FractionType = 1
        Me.txtColJ6.HankakuOnly = False
        Me.txtColJ6.HighlightText = True
        Me.txtColJ6.Location = New System.Drawing.Point(440, 278)
        Me.txtColJ6.MaxLength = 20
        Me.txtColJ6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ6.MustBe = False
        Me.txtColJ6.Name = "txtColJ6"
        Me.txtColJ6.ObjectJpName = ""
        Me.txtColJ6.Size = New System.Drawing.Size(84, 19)
        Me.txtColJ6.TabIndex = 99
        Me.txtColJ6.Tag = "txtColJ"
        Me.txtColJ6.Text = ""
        Me.txtColJ6.TextMode = CType(0, Short)
        Me.txtColJ6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ6.ZenkakuOnly = False
        '
        'txtColL6
        '
        Me.txtColL6.AllowLower = False
        Me.txtColL6.AllowNumber = False
        Me.txtColL6.AllowUpper = False
        Me.txtColL6.DecimalPlace = 0
        Me.txtColL6.FormatText = "###,###,###.##"
        Me.txtColL6.FractionMode = False
        Me.txtColL6.FractionType = 1
        Me.txtColL6.HankakuOnly = False
        Me.txtColL6.HighlightText = True
        Me.txtColL6.Location = New System.Drawing.Point(524, 278)
        Me.txtColL6.MaxLength = 20
        Me.txtColL6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL6.MustBe = False
        Me.txtColL6.Name = "txtColL6"
        Me.txtColL6.ObjectJpName = ""
        Me.txtColL6.Size = New System.Drawing.Size(84, 19)
        Me.txtColL6.TabIndex = 100
        Me.txtColL6.Tag = "txtColL"
        Me.txtColL6.Text = ""
        Me.txtColL6.TextMode = CType(0, Short)
        Me.txtColL6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL6.ZenkakuOnly = False
        '
        'txtColH6
        '
        Me.txtColH6.AllowLower = False
        Me.txtColH6.AllowNumber = False
        Me.txtColH6.AllowUpper = False
        Me.txtColH6.DecimalPlace = 0
        Me.txtColH6.FormatText = "###,###,###.##"
        Me.txtColH6.FractionMode = False
        Me.txtColH6.FractionType = 1
        Me.txtColH6.HankakuOnly = False
        Me.txtColH6.HighlightText = True
        Me.txtColH6.Location = New System.Drawing.Point(316, 278)
        Me.txtColH6.MaxLength = 20
        Me.txtColH6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH6.MustBe = False
        Me.txtColH6.Name = "txtColH6"
        Me.txtColH6.ObjectJpName = ""
        Me.txtColH6.Size = New System.Drawing.Size(124, 19)
        Me.txtColH6.TabIndex = 98
        Me.txtColH6.Tag = "txtColH"
        Me.txtColH6.Text = ""
        Me.txtColH6.TextMode = CType(0, Short)
        Me.txtColH6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH6.ZenkakuOnly = False
        '
        'txtColD6
        '
        Me.txtColD6.AllowLower = False
        Me.txtColD6.AllowNumber = False
        Me.txtColD6.AllowUpper = False
        Me.txtColD6.DecimalPlace = 0
        Me.txtColD6.FormatText = "###,###,###.##"
        Me.txtColD6.FractionMode = False
        Me.txtColD6.FractionType = 1
        Me.txtColD6.HankakuOnly = False
        Me.txtColD6.HighlightText = True
        Me.txtColD6.Location = New System.Drawing.Point(66, 278)
        Me.txtColD6.MaxLength = 20
        Me.txtColD6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD6.MustBe = False
        Me.txtColD6.Name = "txtColD6"
        Me.txtColD6.ObjectJpName = ""
        Me.txtColD6.TabIndex = 94
        Me.txtColD6.Tag = "txtColD"
        Me.txtColD6.Text = ""
        Me.txtColD6.TextMode = CType(0, Short)
        Me.txtColD6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD6.ZenkakuOnly = False
        '
        'txtColJ4
        '
        Me.txtColJ4.AllowLower = False
        Me.txtColJ4.AllowNumber = False
        Me.txtColJ4.AllowUpper = False
        Me.txtColJ4.DecimalPlace = 0
        Me.txtColJ4.FormatText = "###,###,###.##"
        Me.txtColJ4.FractionMode = False
        Me.txtColJ4.FractionType = 1
        Me.txtColJ4.HankakuOnly = False
        Me.txtColJ4.HighlightText = True
        Me.txtColJ4.Location = New System.Drawing.Point(440, 194)
        Me.txtColJ4.MaxLength = 20
        Me.txtColJ4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ4.MustBe = False
        Me.txtColJ4.Name = "txtColJ4"
        Me.txtColJ4.ObjectJpName = ""
        Me.txtColJ4.Size = New System.Drawing.Size(84, 19)
        Me.txtColJ4.TabIndex = 67
        Me.txtColJ4.Tag = "txtColJ"
        Me.txtColJ4.Text = ""
        Me.txtColJ4.TextMode = CType(0, Short)
        Me.txtColJ4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ4.ZenkakuOnly = False
        '
        'txtColL4
        '
        Me.txtColL4.AllowLower = False
        Me.txtColL4.AllowNumber = False
        Me.txtColL4.AllowUpper = False
        Me.txtColL4.DecimalPlace = 0
        Me.txtColL4.FormatText = "###,###,###.##"
        Me.txtColL4.FractionMode = False
        Me.txtColL4.FractionType = 1
        Me.txtColL4.HankakuOnly = False
        Me.txtColL4.HighlightText = True
        Me.txtColL4.Location = New System.Drawing.Point(524, 194)
        Me.txtColL4.MaxLength = 20
        Me.txtColL4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL4.MustBe = False
        Me.txtColL4.Name = "txtColL4"
        Me.txtColL4.ObjectJpName = ""
        Me.txtColL4.Size = New System.Drawing.Size(84, 19)
        Me.txtColL4.TabIndex = 68
        Me.txtColL4.Tag = "txtColL"
        Me.txtColL4.Text = ""
        Me.txtColL4.TextMode = CType(0, Short)
        Me.txtColL4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL4.ZenkakuOnly = False
        '
        'txtColD4
        '
        Me.txtColD4.AllowLower = False
        Me.txtColD4.AllowNumber = False
        Me.txtColD4.AllowUpper = False
        Me.txtColD4.DecimalPlace = 0
        Me.txtColD4.FormatText = "###,###,###.##"
        Me.txtColD4.FractionMode = False
        Me.txtColD4.FractionType = 1
        Me.txtColD4.HankakuOnly = False
        Me.txtColD4.HighlightText = True
        Me.txtColD4.Location = New System.Drawing.Point(66, 194)
        Me.txtColD4.MaxLength = 20
        Me.txtColD4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD4.MustBe = False
        Me.txtColD4.Name = "txtColD4"
        Me.txtColD4.ObjectJpName = ""
        Me.txtColD4.TabIndex = 62
        Me.txtColD4.Tag = "txtColD"
        Me.txtColD4.Text = ""
        Me.txtColD4.TextMode = CType(0, Short)
        Me.txtColD4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD4.ZenkakuOnly = False
        '
        'txtColT3
        '
        Me.txtColT3.AllowLower = False
        Me.txtColT3.AllowNumber = False
        Me.txtColT3.AllowUpper = False
        Me.txtColT3.DecimalPlace = 0
        Me.txtColT3.FormatText = "###,###,###.##"
        Me.txtColT3.FractionMode = False
        Me.txtColT3.FractionType = 1
        Me.txtColT3.HankakuOnly = False
        Me.txtColT3.HighlightText = True
        Me.txtColT3.Location = New System.Drawing.Point(894, 152)
        Me.txtColT3.MaxLength = 20
        Me.txtColT3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColT3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColT3.MustBe = False
        Me.txtColT3.Name = "txtColT3"
        Me.txtColT3.ObjectJpName = ""
        Me.txtColT3.Size = New System.Drawing.Size(84, 19)
        Me.txtColT3.TabIndex = 59
        Me.txtColT3.Tag = "txtColT"
        Me.txtColT3.Text = ""
        Me.txtColT3.TextMode = CType(0, Short)
        Me.txtColT3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColT3.ZenkakuOnly = False
        '
        'txtColP3
        '
        Me.txtColP3.AllowLower = False
        Me.txtColP3.AllowNumber = False
        Me.txtColP3.AllowUpper = False
        Me.txtColP3.DecimalPlace = 0
        Me.txtColP3.FormatText = "###,###,###.##"
        Me.txtColP3.FractionMode = False
        Me.txtColP3.FractionType = 1
        Me.txtColP3.HankakuOnly = False
        Me.txtColP3.HighlightText = True
        Me.txtColP3.Location = New System.Drawing.Point(692, 152)
        Me.txtColP3.MaxLength = 20
        Me.txtColP3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColP3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColP3.MustBe = False
        Me.txtColP3.Name = "txtColP3"
        Me.txtColP3.ObjectJpName = ""
        Me.txtColP3.Size = New System.Drawing.Size(114, 19)
        Me.txtColP3.TabIndex = 56
        Me.txtColP3.Tag = "txtColP"
        Me.txtColP3.Text = ""
        Me.txtColP3.TextMode = CType(0, Short)
        Me.txtColP3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColP3.ZenkakuOnly = False
        '
        'txtColN3
        '
        Me.txtColN3.AllowLower = False
        Me.txtColN3.AllowNumber = False
        Me.txtColN3.AllowUpper = False
        Me.txtColN3.DecimalPlace = 0
        Me.txtColN3.FormatText = "###,###,###.##"
        Me.txtColN3.FractionMode = False
        Me.txtColN3.FractionType = 1
        Me.txtColN3.HankakuOnly = False
        Me.txtColN3.HighlightText = True
        Me.txtColN3.Location = New System.Drawing.Point(608, 152)
        Me.txtColN3.MaxLength = 20
        Me.txtColN3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColN3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColN3.MustBe = False
        Me.txtColN3.Name = "txtColN3"
        Me.txtColN3.ObjectJpName = ""
        Me.txtColN3.Size = New System.Drawing.Size(84, 19)
        Me.txtColN3.TabIndex = 54
        Me.txtColN3.Tag = "txtColN"
        Me.txtColN3.Text = ""
        Me.txtColN3.TextMode = CType(0, Short)
        Me.txtColN3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColN3.ZenkakuOnly = False
        '
        'txtColH3
        '
        Me.txtColH3.AllowLower = False
        Me.txtColH3.AllowNumber = False
        Me.txtColH3.AllowUpper = False
        Me.txtColH3.DecimalPlace = 0
        Me.txtColH3.FormatText = "###,###,###.##"
        Me.txtColH3.FractionMode = False
        Me.txtColH3.FractionType = 1
        Me.txtColH3.HankakuOnly = False
        Me.txtColH3.HighlightText = True
        Me.txtColH3.Location = New System.Drawing.Point(316, 152)
        Me.txtColH3.MaxLength = 20
        Me.txtColH3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH3.MustBe = False
        Me.txtColH3.Name = "txtColH3"
        Me.txtColH3.ObjectJpName = ""
        Me.txtColH3.Size = New System.Drawing.Size(124, 19)
        Me.txtColH3.TabIndex = 50
        Me.txtColH3.Tag = "txtColH"
        Me.txtColH3.Text = ""
        Me.txtColH3.TextMode = CType(0, Short)
        Me.txtColH3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH3.ZenkakuOnly = False
        '
        'txtColF3
        '
        Me.txtColF3.AllowLower = False
        Me.txtColF3.AllowNumber = False
        Me.txtColF3.AllowUpper = False
        Me.txtColF3.DecimalPlace = 0
        Me.txtColF3.FormatText = "###,###,###.##"
        Me.txtColF3.FractionMode = False
        Me.txtColF3.FractionType = 1
        Me.txtColF3.HankakuOnly = False
        Me.txtColF3.HighlightText = True
        Me.txtColF3.Location = New System.Drawing.Point(242, 152)
        Me.txtColF3.MaxLength = 20
        Me.txtColF3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF3.MustBe = False
        Me.txtColF3.Name = "txtColF3"
        Me.txtColF3.ObjectJpName = ""
        Me.txtColF3.Size = New System.Drawing.Size(74, 19)
        Me.txtColF3.TabIndex = 48
        Me.txtColF3.Tag = "txtColF"
        Me.txtColF3.Text = ""
        Me.txtColF3.TextMode = CType(0, Short)
        Me.txtColF3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF3.ZenkakuOnly = False
        '
        'txtColD3
        '
        Me.txtColD3.AllowLower = False
        Me.txtColD3.AllowNumber = False
        Me.txtColD3.AllowUpper = False
        Me.txtColD3.DecimalPlace = 0
        Me.txtColD3.FormatText = "###,###,###.##"
        Me.txtColD3.FractionMode = False
        Me.txtColD3.FractionType = 1
        Me.txtColD3.HankakuOnly = False
        Me.txtColD3.HighlightText = True
        Me.txtColD3.Location = New System.Drawing.Point(66, 152)
        Me.txtColD3.MaxLength = 20
        Me.txtColD3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD3.MustBe = False
        Me.txtColD3.Name = "txtColD3"
        Me.txtColD3.ObjectJpName = ""
        Me.txtColD3.TabIndex = 46
        Me.txtColD3.Tag = "txtColD"
        Me.txtColD3.Text = ""
        Me.txtColD3.TextMode = CType(0, Short)
        Me.txtColD3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD3.ZenkakuOnly = False
        '
        'txtColP2
        '
        Me.txtColP2.AllowLower = False
        Me.txtColP2.AllowNumber = False
        Me.txtColP2.AllowUpper = False
        Me.txtColP2.DecimalPlace = 0
        Me.txtColP2.FormatText = "###,###,###.##"
        Me.txtColP2.FractionMode = False
        Me.txtColP2.FractionType = 1
        Me.txtColP2.HankakuOnly = False
        Me.txtColP2.HighlightText = True
        Me.txtColP2.Location = New System.Drawing.Point(692, 110)
        Me.txtColP2.MaxLength = 20
        Me.txtColP2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColP2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColP2.MustBe = False
        Me.txtColP2.Name = "txtColP2"
        Me.txtColP2.ObjectJpName = ""
        Me.txtColP2.Size = New System.Drawing.Size(114, 19)
        Me.txtColP2.TabIndex = 40
        Me.txtColP2.Tag = "txtColP"
        Me.txtColP2.Text = ""
        Me.txtColP2.TextMode = CType(0, Short)
        Me.txtColP2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColP2.ZenkakuOnly = False
        '
        'txtColJ2
        '
        Me.txtColJ2.AllowLower = False
        Me.txtColJ2.AllowNumber = False
        Me.txtColJ2.AllowUpper = False
        Me.txtColJ2.DecimalPlace = 0
        Me.txtColJ2.FormatText = "###,###,###.##"
        Me.txtColJ2.FractionMode = False
        Me.txtColJ2.FractionType = 1
        Me.txtColJ2.HankakuOnly = False
        Me.txtColJ2.HighlightText = True
        Me.txtColJ2.Location = New System.Drawing.Point(440, 110)
        Me.txtColJ2.MaxLength = 20
        Me.txtColJ2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ2.MustBe = False
        Me.txtColJ2.Name = "txtColJ2"
        Me.txtColJ2.ObjectJpName = ""
        Me.txtColJ2.Size = New System.Drawing.Size(84, 19)
        Me.txtColJ2.TabIndex = 35
        Me.txtColJ2.Tag = "txtColJ"
        Me.txtColJ2.Text = ""
        Me.txtColJ2.TextMode = CType(0, Short)
        Me.txtColJ2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ2.ZenkakuOnly = False
        '
        'txtColL2
        '
        Me.txtColL2.AllowLower = False
        Me.txtColL2.AllowNumber = False
        Me.txtColL2.AllowUpper = False
        Me.txtColL2.DecimalPlace = 0
        Me.txtColL2.FormatText = "###,###,###.##"
        Me.txtColL2.FractionMode = False
        Me.txtColL2.FractionType = 1
        Me.txtColL2.HankakuOnly = False
        Me.txtColL2.HighlightText = True
        Me.txtColL2.Location = New System.Drawing.Point(524, 110)
        Me.txtColL2.MaxLength = 20
        Me.txtColL2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL2.MustBe = False
        Me.txtColL2.Name = "txtColL2"
        Me.txtColL2.ObjectJpName = ""
        Me.txtColL2.Size = New System.Drawing.Size(84, 19)
        Me.txtColL2.TabIndex = 36
        Me.txtColL2.Tag = "txtColL"
        Me.txtColL2.Text = ""
        Me.txtColL2.TextMode = CType(0, Short)
        Me.txtColL2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL2.ZenkakuOnly = False
        '
        'txtColE2
        '
        Me.txtColE2.AllowLower = False
        Me.txtColE2.AllowNumber = False
        Me.txtColE2.AllowUpper = False
        Me.txtColE2.DecimalPlace = 0
        Me.txtColE2.FormatText = "###,###,###.##"
        Me.txtColE2.FractionMode = False
        Me.txtColE2.FractionType = 1
        Me.txtColE2.HankakuOnly = False
        Me.txtColE2.HighlightText = True
        Me.txtColE2.Location = New System.Drawing.Point(166, 110)
        Me.txtColE2.MaxLength = 20
        Me.txtColE2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
    End Sub

End Class
