Partial Public Class FrmBaseDetailList
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Me.txtColE2.MustBe = False
        Me.txtColE2.Name = "txtColE2"
        Me.txtColE2.ObjectJpName = ""
        Me.txtColE2.Size = New System.Drawing.Size(76, 19)
        Me.txtColE2.TabIndex = 31
        Me.txtColE2.Tag = "txtColE"
        Me.txtColE2.Text = ""
        Me.txtColE2.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColE2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE2.ZenkakuOnly = False
        '
        'txtColJ1
        '
        Me.txtColJ1.AllowLower = False
        Me.txtColJ1.AllowNumber = False
        Me.txtColJ1.AllowUpper = False
        Me.txtColJ1.DecimalPlace = 0
        Me.txtColJ1.FormatText = "###,###,###.##"
        Me.txtColJ1.FractionMode = False
        Me.txtColJ1.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColJ1.HankakuOnly = False
        Me.txtColJ1.HighlightText = True
        Me.txtColJ1.Location = New System.Drawing.Point(440, 68)
        Me.txtColJ1.MaxLength = 20
        Me.txtColJ1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ1.MustBe = False
        Me.txtColJ1.Name = "txtColJ1"
        Me.txtColJ1.ObjectJpName = ""
        Me.txtColJ1.Size = New System.Drawing.Size(84, 19)
        Me.txtColJ1.TabIndex = 19
        Me.txtColJ1.Tag = "txtColJ"
        Me.txtColJ1.Text = ""
        Me.txtColJ1.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColJ1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ1.ZenkakuOnly = False
        '
        'txtColH1
        '
        Me.txtColH1.AllowLower = False
        Me.txtColH1.AllowNumber = False
        Me.txtColH1.AllowUpper = False
        Me.txtColH1.DecimalPlace = 0
        Me.txtColH1.FormatText = "###,###,###.##"
        Me.txtColH1.FractionMode = False
        Me.txtColH1.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColH1.HankakuOnly = False
        Me.txtColH1.HighlightText = True
        Me.txtColH1.Location = New System.Drawing.Point(316, 68)
        Me.txtColH1.MaxLength = 20
        Me.txtColH1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH1.MustBe = False
        Me.txtColH1.Name = "txtColH1"
        Me.txtColH1.ObjectJpName = ""
        Me.txtColH1.Size = New System.Drawing.Size(124, 19)
        Me.txtColH1.TabIndex = 18
        Me.txtColH1.Tag = "txtColH"
        Me.txtColH1.Text = ""
        Me.txtColH1.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColH1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH1.ZenkakuOnly = False
        '
        'txtColE1
        '
        Me.txtColE1.AllowLower = False
        Me.txtColE1.AllowNumber = False
        Me.txtColE1.AllowUpper = False
        Me.txtColE1.DecimalPlace = 0
        Me.txtColE1.FormatText = "###,###,###.##"
        Me.txtColE1.FractionMode = False
        Me.txtColE1.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColE1.HankakuOnly = False
        Me.txtColE1.HighlightText = True
        Me.txtColE1.Location = New System.Drawing.Point(166, 68)
        Me.txtColE1.MaxLength = 20
        Me.txtColE1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE1.MustBe = False
        Me.txtColE1.Name = "txtColE1"
        Me.txtColE1.ObjectJpName = ""
        Me.txtColE1.Size = New System.Drawing.Size(76, 19)
        Me.txtColE1.TabIndex = 15
        Me.txtColE1.Tag = "txtColE"
        Me.txtColE1.Text = ""
        Me.txtColE1.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColE1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE1.ZenkakuOnly = False
        '
        'txtColF1
        '
        Me.txtColF1.AllowLower = False
        Me.txtColF1.AllowNumber = False
        Me.txtColF1.AllowUpper = False
        Me.txtColF1.DecimalPlace = 0
        Me.txtColF1.FormatText = "###,###,###.##"
        Me.txtColF1.FractionMode = False
        Me.txtColF1.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColF1.HankakuOnly = False
        Me.txtColF1.HighlightText = True
        Me.txtColF1.Location = New System.Drawing.Point(242, 68)
        Me.txtColF1.MaxLength = 20
        Me.txtColF1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF1.MustBe = False
        Me.txtColF1.Name = "txtColF1"
        Me.txtColF1.ObjectJpName = ""
        Me.txtColF1.Size = New System.Drawing.Size(74, 19)
        Me.txtColF1.TabIndex = 16
        Me.txtColF1.Tag = "txtColF"
        Me.txtColF1.Text = ""
        Me.txtColF1.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColF1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF1.ZenkakuOnly = False
        '
        'txtColB1
        '
        Me.txtColB1.AllowLower = False
        Me.txtColB1.AllowNumber = False
        Me.txtColB1.AllowUpper = False
        Me.txtColB1.DecimalPlace = 0
        Me.txtColB1.FormatText = "###,###,###.##"
        Me.txtColB1.FractionMode = False
        Me.txtColB1.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColB1.HankakuOnly = False
        Me.txtColB1.HighlightText = True
        Me.txtColB1.Location = New System.Drawing.Point(12, 68)
        Me.txtColB1.MaxLength = 20
        Me.txtColB1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB1.MustBe = False
        Me.txtColB1.Name = "txtColB1"
        Me.txtColB1.ObjectJpName = ""
        Me.txtColB1.Size = New System.Drawing.Size(54, 19)
        Me.txtColB1.TabIndex = 12
        Me.txtColB1.Tag = "txtColB"
        Me.txtColB1.Text = ""
        Me.txtColB1.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColB1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB1.ZenkakuOnly = False
        '
        'txtColA1
        '
        Me.txtColA1.AllowLower = False
        Me.txtColA1.AllowNumber = False
        Me.txtColA1.AllowUpper = False
        Me.txtColA1.DecimalPlace = 0
        Me.txtColA1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtColA1.FormatText = "###,###,###.##"
        Me.txtColA1.FractionMode = False
        Me.txtColA1.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColA1.HankakuOnly = False
        Me.txtColA1.HighlightText = True
        Me.txtColA1.Location = New System.Drawing.Point(12, 50)
        Me.txtColA1.MaxLength = 20
        Me.txtColA1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA1.MustBe = False
        Me.txtColA1.Name = "txtColA1"
        Me.txtColA1.ObjectJpName = ""
        Me.txtColA1.ReadOnly = True
        Me.txtColA1.Size = New System.Drawing.Size(54, 19)
        Me.txtColA1.TabIndex = 110
        Me.txtColA1.Tag = "txtColA"
        Me.txtColA1.Text = ""
        Me.txtColA1.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColA1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA1.ZenkakuOnly = False
        '
        'lblColA
        '
        Me.lblColA.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColA.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColA.Location = New System.Drawing.Point(12, 14)
        Me.lblColA.Name = "lblColA"
        Me.lblColA.Size = New System.Drawing.Size(54, 18)
        Me.lblColA.TabIndex = 253
        Me.lblColA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtColD1
        '
        Me.txtColD1.AllowLower = False
        Me.txtColD1.AllowNumber = False
        Me.txtColD1.AllowUpper = False
        Me.txtColD1.DecimalPlace = 0
        Me.txtColD1.FormatText = "###,###,###.##"
        Me.txtColD1.FractionMode = False
        Me.txtColD1.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColD1.HankakuOnly = False
        Me.txtColD1.HighlightText = True
        Me.txtColD1.Location = New System.Drawing.Point(66, 68)
        Me.txtColD1.MaxLength = 20
        Me.txtColD1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD1.MustBe = False
        Me.txtColD1.Name = "txtColD1"
        Me.txtColD1.ObjectJpName = ""
        Me.txtColD1.TabIndex = 14
        Me.txtColD1.Tag = "txtColD"
        Me.txtColD1.Text = ""
        Me.txtColD1.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColD1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD1.ZenkakuOnly = False
        '
        'txtColC1
        '
        Me.txtColC1.AllowLower = False
        Me.txtColC1.AllowNumber = False
        Me.txtColC1.AllowUpper = False
        Me.txtColC1.DecimalPlace = 0
        Me.txtColC1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtColC1.FormatText = "###,###,###.##"
        Me.txtColC1.FractionMode = False
        Me.txtColC1.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColC1.HankakuOnly = False
        Me.txtColC1.HighlightText = True
        Me.txtColC1.Location = New System.Drawing.Point(66, 50)
        Me.txtColC1.MaxLength = 20
        Me.txtColC1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC1.MustBe = False
        Me.txtColC1.Name = "txtColC1"
        Me.txtColC1.ObjectJpName = ""
        Me.txtColC1.Size = New System.Drawing.Size(250, 19)
        Me.txtColC1.TabIndex = 13
        Me.txtColC1.Tag = "txtColC"
        Me.txtColC1.Text = ""
        Me.txtColC1.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColC1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC1.ZenkakuOnly = False
        '
        'lblColB
        '
        Me.lblColB.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColB.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColB.Location = New System.Drawing.Point(12, 32)
        Me.lblColB.Name = "lblColB"
        Me.lblColB.Size = New System.Drawing.Size(54, 18)
        Me.lblColB.TabIndex = 253
        Me.lblColB.Text = "行番号"
        Me.lblColB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColC
        '
        Me.lblColC.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColC.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColC.Location = New System.Drawing.Point(66, 14)
        Me.lblColC.Name = "lblColC"
        Me.lblColC.Size = New System.Drawing.Size(250, 18)
        Me.lblColC.TabIndex = 253
        Me.lblColC.Text = "商品名"
        Me.lblColC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColD
        '
        Me.lblColD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColD.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColD.Location = New System.Drawing.Point(66, 32)
        Me.lblColD.Name = "lblColD"
        Me.lblColD.Size = New System.Drawing.Size(100, 18)
        Me.lblColD.TabIndex = 253
        Me.lblColD.Text = "品番"
        Me.lblColD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColE
        '
        Me.lblColE.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColE.Location = New System.Drawing.Point(166, 32)
        Me.lblColE.Name = "lblColE"
        Me.lblColE.Size = New System.Drawing.Size(76, 18)
        Me.lblColE.TabIndex = 253
        Me.lblColE.Text = "カラー"
        Me.lblColE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColF
        '
        Me.lblColF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColF.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColF.Location = New System.Drawing.Point(242, 32)
        Me.lblColF.Name = "lblColF"
        Me.lblColF.Size = New System.Drawing.Size(74, 18)
        Me.lblColF.TabIndex = 253
        Me.lblColF.Text = "カラー"
        Me.lblColF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColG
        '
        Me.lblColG.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColG.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColG.Location = New System.Drawing.Point(316, 14)
        Me.lblColG.Name = "lblColG"
        Me.lblColG.Size = New System.Drawing.Size(124, 18)
        Me.lblColG.TabIndex = 253
        Me.lblColG.Text = "商品コード"
        Me.lblColG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColH
        '
        Me.lblColH.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColH.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColH.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColH.Location = New System.Drawing.Point(316, 32)
        Me.lblColH.Name = "lblColH"
        Me.lblColH.Size = New System.Drawing.Size(124, 18)
        Me.lblColH.TabIndex = 253
        Me.lblColH.Text = "JANコード"
        Me.lblColH.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColJ
        '
        Me.lblColJ.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColJ.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColJ.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColJ.Location = New System.Drawing.Point(440, 32)
        Me.lblColJ.Name = "lblColJ"
        Me.lblColJ.Size = New System.Drawing.Size(84, 18)
        Me.lblColJ.TabIndex = 253
        Me.lblColJ.Text = "原単価"
        Me.lblColJ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColI
        '
        Me.lblColI.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColI.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColI.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColI.Location = New System.Drawing.Point(440, 14)
        Me.lblColI.Name = "lblColI"
        Me.lblColI.Size = New System.Drawing.Size(84, 18)
        Me.lblColI.TabIndex = 253
        Me.lblColI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColK
        '
        Me.lblColK.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColK.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColK.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColK.Location = New System.Drawing.Point(524, 14)
        Me.lblColK.Name = "lblColK"
        Me.lblColK.Size = New System.Drawing.Size(84, 18)
        Me.lblColK.TabIndex = 253
        Me.lblColK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColL
        '
        Me.lblColL.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColL.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColL.Location = New System.Drawing.Point(524, 32)
        Me.lblColL.Name = "lblColL"
        Me.lblColL.Size = New System.Drawing.Size(84, 18)
        Me.lblColL.TabIndex = 253
        Me.lblColL.Text = "ケース入数"
        Me.lblColL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColN
        '
        Me.lblColN.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColN.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColN.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColN.Location = New System.Drawing.Point(608, 32)
        Me.lblColN.Name = "lblColN"
        Me.lblColN.Size = New System.Drawing.Size(84, 18)
        Me.lblColN.TabIndex = 253
        Me.lblColN.Text = "変更"
        Me.lblColN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColM
        '
        Me.lblColM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColM.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColM.Location = New System.Drawing.Point(608, 14)
        Me.lblColM.Name = "lblColM"
        Me.lblColM.Size = New System.Drawing.Size(84, 18)
        Me.lblColM.TabIndex = 253
        Me.lblColM.Text = "発注数"
        Me.lblColM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColP
        '
        Me.lblColP.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColP.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColP.Location = New System.Drawing.Point(692, 32)
        Me.lblColP.Name = "lblColP"
        Me.lblColP.Size = New System.Drawing.Size(114, 18)
        Me.lblColP.TabIndex = 253
        Me.lblColP.Text = "変更"
        Me.lblColP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColO
        '
        Me.lblColO.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColO.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColO.Location = New System.Drawing.Point(692, 14)
        Me.lblColO.Name = "lblColO"
        Me.lblColO.Size = New System.Drawing.Size(114, 18)
        Me.lblColO.TabIndex = 253
        Me.lblColO.Text = "ピース発注数"
        Me.lblColO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColQ
        '
        Me.lblColQ.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColQ.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColQ.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColQ.Location = New System.Drawing.Point(806, 14)
        Me.lblColQ.Name = "lblColQ"
        Me.lblColQ.Size = New System.Drawing.Size(88, 18)
        Me.lblColQ.TabIndex = 253
        Me.lblColQ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColR
        '
        Me.lblColR.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColR.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColR.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColR.Location = New System.Drawing.Point(806, 32)
        Me.lblColR.Name = "lblColR"
        Me.lblColR.Size = New System.Drawing.Size(88, 18)
        Me.lblColR.TabIndex = 253
        Me.lblColR.Text = "変更理由"
        Me.lblColR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColS
        '
        Me.lblColS.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColS.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColS.Location = New System.Drawing.Point(894, 14)
        Me.lblColS.Name = "lblColS"
        Me.lblColS.Size = New System.Drawing.Size(84, 18)
        Me.lblColS.TabIndex = 253
        Me.lblColS.Text = "賞味期限"
        Me.lblColS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColT
        '
        Me.lblColT.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColT.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColT.Location = New System.Drawing.Point(894, 32)
        Me.lblColT.Name = "lblColT"
        Me.lblColT.Size = New System.Drawing.Size(84, 18)
        Me.lblColT.TabIndex = 253
        Me.lblColT.Text = "製造年月日"
        Me.lblColT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtColG1
        '
        Me.txtColG1.AllowLower = False
        Me.txtColG1.AllowNumber = False
        Me.txtColG1.AllowUpper = False
        Me.txtColG1.DecimalPlace = 0
        Me.txtColG1.FormatText = "###,###,###.##"
        Me.txtColG1.FractionMode = False
        Me.txtColG1.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColG1.HankakuOnly = False
        Me.txtColG1.HighlightText = True
        Me.txtColG1.Location = New System.Drawing.Point(316, 50)
        Me.txtColG1.MaxLength = 20
        Me.txtColG1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG1.MustBe = False
        Me.txtColG1.Name = "txtColG1"
        Me.txtColG1.ObjectJpName = ""
        Me.txtColG1.Size = New System.Drawing.Size(124, 19)
        Me.txtColG1.TabIndex = 17
        Me.txtColG1.Tag = "txtColG"
        Me.txtColG1.Text = ""
        Me.txtColG1.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColG1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG1.ZenkakuOnly = False
        '
        'txtColI1
        '
        Me.txtColI1.AllowLower = False
        Me.txtColI1.AllowNumber = False
        Me.txtColI1.AllowUpper = False
        Me.txtColI1.DecimalPlace = 0
        Me.txtColI1.FormatText = "###,###,###.##"
        Me.txtColI1.FractionMode = False
        Me.txtColI1.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColI1.HankakuOnly = False
        Me.txtColI1.HighlightText = True
        Me.txtColI1.Location = New System.Drawing.Point(440, 50)
        Me.txtColI1.MaxLength = 20
        Me.txtColI1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI1.MustBe = False
        Me.txtColI1.Name = "txtColI1"
        Me.txtColI1.ObjectJpName = ""
        Me.txtColI1.ReadOnly = True
        Me.txtColI1.Size = New System.Drawing.Size(84, 19)
        Me.txtColI1.TabIndex = 210
        Me.txtColI1.Tag = "txtColI"
        Me.txtColI1.Text = ""
        Me.txtColI1.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColI1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI1.ZenkakuOnly = False
        '
        'txtColL1
        '
        Me.txtColL1.AllowLower = False
        Me.txtColL1.AllowNumber = False
        Me.txtColL1.AllowUpper = False
        Me.txtColL1.DecimalPlace = 0
        Me.txtColL1.FormatText = "###,###,###.##"
        Me.txtColL1.FractionMode = False
        Me.txtColL1.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColL1.HankakuOnly = False
        Me.txtColL1.HighlightText = True
        Me.txtColL1.Location = New System.Drawing.Point(524, 68)
        Me.txtColL1.MaxLength = 20
        Me.txtColL1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL1.MustBe = False
        Me.txtColL1.Name = "txtColL1"
        Me.txtColL1.ObjectJpName = ""
        Me.txtColL1.Size = New System.Drawing.Size(84, 19)
        Me.txtColL1.TabIndex = 20
        Me.txtColL1.Tag = "txtColL"
        Me.txtColL1.Text = ""
        Me.txtColL1.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColL1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL1.ZenkakuOnly = False
        '
        'txtColK1
        '
        Me.txtColK1.AllowLower = False
        Me.txtColK1.AllowNumber = False
        Me.txtColK1.AllowUpper = False
        Me.txtColK1.DecimalPlace = 0
        Me.txtColK1.FormatText = "###,###,###.##"
        Me.txtColK1.FractionMode = False
        Me.txtColK1.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColK1.HankakuOnly = False
        Me.txtColK1.HighlightText = True
        Me.txtColK1.Location = New System.Drawing.Point(524, 50)
        Me.txtColK1.MaxLength = 20
        Me.txtColK1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK1.MustBe = False
        Me.txtColK1.Name = "txtColK1"
        Me.txtColK1.ObjectJpName = ""
        Me.txtColK1.ReadOnly = True
        Me.txtColK1.Size = New System.Drawing.Size(84, 19)
        Me.txtColK1.TabIndex = 210
        Me.txtColK1.Tag = "txtColK"
        Me.txtColK1.Text = ""
        Me.txtColK1.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColK1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColK1.ZenkakuOnly = False
        '
        'txtColN1
        '
        Me.txtColN1.AllowLower = False
        Me.txtColN1.AllowNumber = False
        Me.txtColN1.AllowUpper = False
        Me.txtColN1.DecimalPlace = 0
        Me.txtColN1.FormatText = "###,###,###.##"
        Me.txtColN1.FractionMode = False
        Me.txtColN1.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColN1.HankakuOnly = False
        Me.txtColN1.HighlightText = True
        Me.txtColN1.Location = New System.Drawing.Point(608, 68)
        Me.txtColN1.MaxLength = 20
        Me.txtColN1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColN1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColN1.MustBe = False
        Me.txtColN1.Name = "txtColN1"
        Me.txtColN1.ObjectJpName = ""
        Me.txtColN1.Size = New System.Drawing.Size(84, 19)
        Me.txtColN1.TabIndex = 22
        Me.txtColN1.Tag = "txtColN"
        Me.txtColN1.Text = ""
        Me.txtColN1.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColN1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColN1.ZenkakuOnly = False
        '
        'txtColM1
        '
        Me.txtColM1.AllowLower = False
        Me.txtColM1.AllowNumber = False
        Me.txtColM1.AllowUpper = False
        Me.txtColM1.DecimalPlace = 0
        Me.txtColM1.FormatText = "###,###,###.##"
        Me.txtColM1.FractionMode = False
        Me.txtColM1.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColM1.HankakuOnly = False
        Me.txtColM1.HighlightText = True
        Me.txtColM1.Location = New System.Drawing.Point(608, 50)
        Me.txtColM1.MaxLength = 20
        Me.txtColM1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColM1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColM1.MustBe = False
        Me.txtColM1.Name = "txtColM1"
        Me.txtColM1.ObjectJpName = ""
        Me.txtColM1.Size = New System.Drawing.Size(84, 19)
        Me.txtColM1.TabIndex = 21
        Me.txtColM1.Tag = "txtColM"
        Me.txtColM1.Text = ""
        Me.txtColM1.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColM1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColM1.ZenkakuOnly = False
        '
        'txtColP1
        '
        Me.txtColP1.AllowLower = False
        Me.txtColP1.AllowNumber = False
        Me.txtColP1.AllowUpper = False
        Me.txtColP1.DecimalPlace = 0
        Me.txtColP1.FormatText = "###,###,###.##"
        Me.txtColP1.FractionMode = False
        Me.txtColP1.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColP1.HankakuOnly = False
        Me.txtColP1.HighlightText = True
        Me.txtColP1.Location = New System.Drawing.Point(692, 68)
        Me.txtColP1.MaxLength = 20
        Me.txtColP1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColP1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColP1.MustBe = False
        Me.txtColP1.Name = "txtColP1"
        Me.txtColP1.ObjectJpName = ""
        Me.txtColP1.Size = New System.Drawing.Size(114, 19)
        Me.txtColP1.TabIndex = 24
        Me.txtColP1.Tag = "txtColP"
        Me.txtColP1.Text = ""
        Me.txtColP1.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColP1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColP1.ZenkakuOnly = False
        '
        'txtColO1
        '
        Me.txtColO1.AllowLower = False
        Me.txtColO1.AllowNumber = False
        Me.txtColO1.AllowUpper = False
        Me.txtColO1.DecimalPlace = 0
        Me.txtColO1.FormatText = "###,###,###.##"
        Me.txtColO1.FractionMode = False
        Me.txtColO1.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColO1.HankakuOnly = False
        Me.txtColO1.HighlightText = True
        Me.txtColO1.Location = New System.Drawing.Point(692, 50)
        Me.txtColO1.MaxLength = 20
        Me.txtColO1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColO1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColO1.MustBe = False
        Me.txtColO1.Name = "txtColO1"
        Me.txtColO1.ObjectJpName = ""
        Me.txtColO1.Size = New System.Drawing.Size(114, 19)
        Me.txtColO1.TabIndex = 23
        Me.txtColO1.Tag = "txtColO"
        Me.txtColO1.Text = ""
        Me.txtColO1.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColO1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColO1.ZenkakuOnly = False
        '
        'txtColQ1
        '
        Me.txtColQ1.AllowLower = False
        Me.txtColQ1.AllowNumber = False
        Me.txtColQ1.AllowUpper = False
        Me.txtColQ1.DecimalPlace = 0
        Me.txtColQ1.FormatText = "###,###,###.##"
        Me.txtColQ1.FractionMode = False
        Me.txtColQ1.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColQ1.HankakuOnly = False
        Me.txtColQ1.HighlightText = True
        Me.txtColQ1.Location = New System.Drawing.Point(806, 50)
        Me.txtColQ1.MaxLength = 20
        Me.txtColQ1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColQ1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColQ1.MustBe = False
        Me.txtColQ1.Name = "txtColQ1"
        Me.txtColQ1.ObjectJpName = ""
        Me.txtColQ1.ReadOnly = True
        Me.txtColQ1.Size = New System.Drawing.Size(88, 19)
        Me.txtColQ1.TabIndex = 210
        Me.txtColQ1.Tag = "txtColQ"
        Me.txtColQ1.Text = ""
        Me.txtColQ1.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColQ1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColQ1.ZenkakuOnly = False
        '
        'txtColT1
        '
        Me.txtColT1.AllowLower = False
        Me.txtColT1.AllowNumber = False
        Me.txtColT1.AllowUpper = False
        Me.txtColT1.DecimalPlace = 0
        Me.txtColT1.FormatText = "###,###,###.##"
        Me.txtColT1.FractionMode = False
        Me.txtColT1.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColT1.HankakuOnly = False
        Me.txtColT1.HighlightText = True
        Me.txtColT1.Location = New System.Drawing.Point(894, 68)
        Me.txtColT1.MaxLength = 20
        Me.txtColT1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColT1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColT1.MustBe = False
        Me.txtColT1.Name = "txtColT1"
        Me.txtColT1.ObjectJpName = ""
        Me.txtColT1.Size = New System.Drawing.Size(84, 19)
        Me.txtColT1.TabIndex = 27
        Me.txtColT1.Tag = "txtColT"
        Me.txtColT1.Text = ""
        Me.txtColT1.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColT1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColT1.ZenkakuOnly = False
        '
        'txtColS1
        '
        Me.txtColS1.AllowLower = False
        Me.txtColS1.AllowNumber = False
        Me.txtColS1.AllowUpper = False
        Me.txtColS1.DecimalPlace = 0
        Me.txtColS1.FormatText = "###,###,###.##"
        Me.txtColS1.FractionMode = False
        Me.txtColS1.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColS1.HankakuOnly = False
        Me.txtColS1.HighlightText = True
        Me.txtColS1.Location = New System.Drawing.Point(894, 50)
        Me.txtColS1.MaxLength = 20
        Me.txtColS1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColS1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColS1.MustBe = False
        Me.txtColS1.Name = "txtColS1"
        Me.txtColS1.ObjectJpName = ""
        Me.txtColS1.Size = New System.Drawing.Size(84, 19)
        Me.txtColS1.TabIndex = 26
        Me.txtColS1.Tag = "txtColS"
        Me.txtColS1.Text = ""
        Me.txtColS1.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColS1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColS1.ZenkakuOnly = False
        '
        'txtColK2
        '
        Me.txtColK2.AllowLower = False
        Me.txtColK2.AllowNumber = False
        Me.txtColK2.AllowUpper = False
        Me.txtColK2.DecimalPlace = 0
        Me.txtColK2.FormatText = "###,###,###.##"
        Me.txtColK2.FractionMode = False
        Me.txtColK2.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColK2.HankakuOnly = False
        Me.txtColK2.HighlightText = True
        Me.txtColK2.Location = New System.Drawing.Point(524, 92)
        Me.txtColK2.MaxLength = 20
        Me.txtColK2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColK2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColK2.MustBe = False
        Me.txtColK2.Name = "txtColK2"
        Me.txtColK2.ObjectJpName = ""
        Me.txtColK2.ReadOnly = True
        Me.txtColK2.Size = New System.Drawing.Size(84, 19)
        Me.txtColK2.TabIndex = 210
        Me.txtColK2.Tag = "txtColK"
        Me.txtColK2.Text = ""
        Me.txtColK2.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColK2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColK2.ZenkakuOnly = False
        '
        'txtColN2
        '
        Me.txtColN2.AllowLower = False
        Me.txtColN2.AllowNumber = False
        Me.txtColN2.AllowUpper = False
        Me.txtColN2.DecimalPlace = 0
        Me.txtColN2.FormatText = "###,###,###.##"
        Me.txtColN2.FractionMode = False
        Me.txtColN2.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColN2.HankakuOnly = False
        Me.txtColN2.HighlightText = True
        Me.txtColN2.Location = New System.Drawing.Point(608, 110)
        Me.txtColN2.MaxLength = 20
        Me.txtColN2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColN2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColN2.MustBe = False
        Me.txtColN2.Name = "txtColN2"
        Me.txtColN2.ObjectJpName = ""
        Me.txtColN2.Size = New System.Drawing.Size(84, 19)
        Me.txtColN2.TabIndex = 38
        Me.txtColN2.Tag = "txtColN"
        Me.txtColN2.Text = ""
        Me.txtColN2.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColN2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColN2.ZenkakuOnly = False
        '
        'txtColF2
        '
        Me.txtColF2.AllowLower = False
        Me.txtColF2.AllowNumber = False
        Me.txtColF2.AllowUpper = False
        Me.txtColF2.DecimalPlace = 0
        Me.txtColF2.FormatText = "###,###,###.##"
        Me.txtColF2.FractionMode = False
        Me.txtColF2.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColF2.HankakuOnly = False
        Me.txtColF2.HighlightText = True
        Me.txtColF2.Location = New System.Drawing.Point(242, 110)
        Me.txtColF2.MaxLength = 20
        Me.txtColF2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF2.MustBe = False
        Me.txtColF2.Name = "txtColF2"
        Me.txtColF2.ObjectJpName = ""
        Me.txtColF2.Size = New System.Drawing.Size(74, 19)
        Me.txtColF2.TabIndex = 32
        Me.txtColF2.Tag = "txtColF"
        Me.txtColF2.Text = ""
        Me.txtColF2.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColF2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF2.ZenkakuOnly = False
        '
        'txtColB2
        '
        Me.txtColB2.AllowLower = False
        Me.txtColB2.AllowNumber = False
        Me.txtColB2.AllowUpper = False
        Me.txtColB2.DecimalPlace = 0
        Me.txtColB2.FormatText = "###,###,###.##"
        Me.txtColB2.FractionMode = False
        Me.txtColB2.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColB2.HankakuOnly = False
        Me.txtColB2.HighlightText = True
        Me.txtColB2.Location = New System.Drawing.Point(12, 110)
        Me.txtColB2.MaxLength = 20
        Me.txtColB2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB2.MustBe = False
        Me.txtColB2.Name = "txtColB2"
        Me.txtColB2.ObjectJpName = ""
        Me.txtColB2.Size = New System.Drawing.Size(54, 19)
        Me.txtColB2.TabIndex = 28
        Me.txtColB2.Tag = "txtColB"
        Me.txtColB2.Text = ""
        Me.txtColB2.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColB2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB2.ZenkakuOnly = False
        '
        'txtColQ2
        '
        Me.txtColQ2.AllowLower = False
        Me.txtColQ2.AllowNumber = False
        Me.txtColQ2.AllowUpper = False
        Me.txtColQ2.DecimalPlace = 0
        Me.txtColQ2.FormatText = "###,###,###.##"
        Me.txtColQ2.FractionMode = False
        Me.txtColQ2.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColQ2.HankakuOnly = False
        Me.txtColQ2.HighlightText = True
        Me.txtColQ2.Location = New System.Drawing.Point(806, 92)
        Me.txtColQ2.MaxLength = 20
        Me.txtColQ2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColQ2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColQ2.MustBe = False
        Me.txtColQ2.Name = "txtColQ2"
        Me.txtColQ2.ObjectJpName = ""
        Me.txtColQ2.ReadOnly = True
        Me.txtColQ2.Size = New System.Drawing.Size(88, 19)
        Me.txtColQ2.TabIndex = 210
        Me.txtColQ2.Tag = "txtColQ"
        Me.txtColQ2.Text = ""
        Me.txtColQ2.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColQ2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColQ2.ZenkakuOnly = False
        '
        'txtColA2
        '
        Me.txtColA2.AllowLower = False
        Me.txtColA2.AllowNumber = False
        Me.txtColA2.AllowUpper = False
        Me.txtColA2.DecimalPlace = 0
        Me.txtColA2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtColA2.FormatText = "###,###,###.##"
        Me.txtColA2.FractionMode = False
        Me.txtColA2.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColA2.HankakuOnly = False
        Me.txtColA2.HighlightText = True
        Me.txtColA2.Location = New System.Drawing.Point(12, 92)
        Me.txtColA2.MaxLength = 20
        Me.txtColA2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA2.MustBe = False
        Me.txtColA2.Name = "txtColA2"
        Me.txtColA2.ObjectJpName = ""
        Me.txtColA2.ReadOnly = True
        Me.txtColA2.Size = New System.Drawing.Size(54, 19)
        Me.txtColA2.TabIndex = 110
        Me.txtColA2.Tag = "txtColA"
        Me.txtColA2.Text = ""
        Me.txtColA2.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColA2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA2.ZenkakuOnly = False
        '
        'txtColT2
        '
        Me.txtColT2.AllowLower = False
        Me.txtColT2.AllowNumber = False
        Me.txtColT2.AllowUpper = False
        Me.txtColT2.DecimalPlace = 0
        Me.txtColT2.FormatText = "###,###,###.##"
        Me.txtColT2.FractionMode = False
        Me.txtColT2.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColT2.HankakuOnly = False
        Me.txtColT2.HighlightText = True
        Me.txtColT2.Location = New System.Drawing.Point(894, 110)
        Me.txtColT2.MaxLength = 20
        Me.txtColT2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColT2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColT2.MustBe = False
        Me.txtColT2.Name = "txtColT2"
        Me.txtColT2.ObjectJpName = ""
        Me.txtColT2.Size = New System.Drawing.Size(84, 19)
        Me.txtColT2.TabIndex = 43
        Me.txtColT2.Tag = "txtColT"
        Me.txtColT2.Text = ""
        Me.txtColT2.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColT2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColT2.ZenkakuOnly = False
        '
        'txtColO2
        '
        Me.txtColO2.AllowLower = False
        Me.txtColO2.AllowNumber = False
        Me.txtColO2.AllowUpper = False
        Me.txtColO2.DecimalPlace = 0
        Me.txtColO2.FormatText = "###,###,###.##"
        Me.txtColO2.FractionMode = False
        Me.txtColO2.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColO2.HankakuOnly = False
        Me.txtColO2.HighlightText = True
        Me.txtColO2.Location = New System.Drawing.Point(692, 92)
        Me.txtColO2.MaxLength = 20
        Me.txtColO2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColO2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColO2.MustBe = False
        Me.txtColO2.Name = "txtColO2"
        Me.txtColO2.ObjectJpName = ""
        Me.txtColO2.Size = New System.Drawing.Size(114, 19)
        Me.txtColO2.TabIndex = 39
        Me.txtColO2.Tag = "txtColO"
        Me.txtColO2.Text = ""
        Me.txtColO2.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColO2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColO2.ZenkakuOnly = False
        '
        'txtColD2
        '
        Me.txtColD2.AllowLower = False
        Me.txtColD2.AllowNumber = False
        Me.txtColD2.AllowUpper = False
        Me.txtColD2.DecimalPlace = 0
        Me.txtColD2.FormatText = "###,###,###.##"
        Me.txtColD2.FractionMode = False
        Me.txtColD2.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColD2.HankakuOnly = False
        Me.txtColD2.HighlightText = True
        Me.txtColD2.Location = New System.Drawing.Point(66, 110)
        Me.txtColD2.MaxLength = 20
        Me.txtColD2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD2.MustBe = False
        Me.txtColD2.Name = "txtColD2"
        Me.txtColD2.ObjectJpName = ""
        Me.txtColD2.TabIndex = 30
        Me.txtColD2.Tag = "txtColD"
        Me.txtColD2.Text = ""
        Me.txtColD2.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColD2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD2.ZenkakuOnly = False
        '
        'txtColC2
        '
        Me.txtColC2.AllowLower = False
        Me.txtColC2.AllowNumber = False
        Me.txtColC2.AllowUpper = False
        Me.txtColC2.DecimalPlace = 0
        Me.txtColC2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtColC2.FormatText = "###,###,###.##"
        Me.txtColC2.FractionMode = False
        Me.txtColC2.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColC2.HankakuOnly = False
        Me.txtColC2.HighlightText = True
        Me.txtColC2.Location = New System.Drawing.Point(66, 92)
        Me.txtColC2.MaxLength = 20
        Me.txtColC2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC2.MustBe = False
        Me.txtColC2.Name = "txtColC2"
        Me.txtColC2.ObjectJpName = ""
        Me.txtColC2.Size = New System.Drawing.Size(250, 19)
        Me.txtColC2.TabIndex = 29
        Me.txtColC2.Tag = "txtColC"
        Me.txtColC2.Text = ""
        Me.txtColC2.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColC2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC2.ZenkakuOnly = False
        '
        'txtColS2
        '
        Me.txtColS2.AllowLower = False
        Me.txtColS2.AllowNumber = False
        Me.txtColS2.AllowUpper = False
        Me.txtColS2.DecimalPlace = 0
        Me.txtColS2.FormatText = "###,###,###.##"
        Me.txtColS2.FractionMode = False
        Me.txtColS2.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColS2.HankakuOnly = False
        Me.txtColS2.HighlightText = True
        Me.txtColS2.Location = New System.Drawing.Point(894, 92)
        Me.txtColS2.MaxLength = 20
        Me.txtColS2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColS2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColS2.MustBe = False
        Me.txtColS2.Name = "txtColS2"
        Me.txtColS2.ObjectJpName = ""
        Me.txtColS2.Size = New System.Drawing.Size(84, 19)
        Me.txtColS2.TabIndex = 42
        Me.txtColS2.Tag = "txtColS"
        Me.txtColS2.Text = ""
        Me.txtColS2.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColS2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColS2.ZenkakuOnly = False
        '
        'txtColH2
        '
        Me.txtColH2.AllowLower = False
        Me.txtColH2.AllowNumber = False
        Me.txtColH2.AllowUpper = False
        Me.txtColH2.DecimalPlace = 0
        Me.txtColH2.FormatText = "###,###,###.##"
        Me.txtColH2.FractionMode = False
        Me.txtColH2.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColH2.HankakuOnly = False
        Me.txtColH2.HighlightText = True
        Me.txtColH2.Location = New System.Drawing.Point(316, 110)
        Me.txtColH2.MaxLength = 20
        Me.txtColH2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColH2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColH2.MustBe = False
        Me.txtColH2.Name = "txtColH2"
        Me.txtColH2.ObjectJpName = ""
        Me.txtColH2.Size = New System.Drawing.Size(124, 19)
        Me.txtColH2.TabIndex = 34
        Me.txtColH2.Tag = "txtColH"
        Me.txtColH2.Text = ""
        Me.txtColH2.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColH2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColH2.ZenkakuOnly = False
        '
        'txtColG2
        '
        Me.txtColG2.AllowLower = False
        Me.txtColG2.AllowNumber = False
        Me.txtColG2.AllowUpper = False
        Me.txtColG2.DecimalPlace = 0
        Me.txtColG2.FormatText = "###,###,###.##"
        Me.txtColG2.FractionMode = False
        Me.txtColG2.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColG2.HankakuOnly = False
        Me.txtColG2.HighlightText = True
        Me.txtColG2.Location = New System.Drawing.Point(316, 92)
        Me.txtColG2.MaxLength = 20
        Me.txtColG2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG2.MustBe = False
        Me.txtColG2.Name = "txtColG2"
        Me.txtColG2.ObjectJpName = ""
        Me.txtColG2.Size = New System.Drawing.Size(124, 19)
        Me.txtColG2.TabIndex = 33
        Me.txtColG2.Tag = "txtColG"
        Me.txtColG2.Text = ""
        Me.txtColG2.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColG2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG2.ZenkakuOnly = False
        '
        'txtColM2
        '
        Me.txtColM2.AllowLower = False
        Me.txtColM2.AllowNumber = False
        Me.txtColM2.AllowUpper = False
        Me.txtColM2.DecimalPlace = 0
        Me.txtColM2.FormatText = "###,###,###.##"
        Me.txtColM2.FractionMode = False
        Me.txtColM2.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColM2.HankakuOnly = False
        Me.txtColM2.HighlightText = True
        Me.txtColM2.Location = New System.Drawing.Point(608, 92)
        Me.txtColM2.MaxLength = 20
        Me.txtColM2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColM2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColM2.MustBe = False
        Me.txtColM2.Name = "txtColM2"
        Me.txtColM2.ObjectJpName = ""
        Me.txtColM2.Size = New System.Drawing.Size(84, 19)
        Me.txtColM2.TabIndex = 37
        Me.txtColM2.Tag = "txtColM"
        Me.txtColM2.Text = ""
        Me.txtColM2.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColM2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColM2.ZenkakuOnly = False
        '
        'txtColI2
        '
        Me.txtColI2.AllowLower = False
        Me.txtColI2.AllowNumber = False
        Me.txtColI2.AllowUpper = False
        Me.txtColI2.DecimalPlace = 0
        Me.txtColI2.FormatText = "###,###,###.##"
        Me.txtColI2.FractionMode = False
        Me.txtColI2.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColI2.HankakuOnly = False
        Me.txtColI2.HighlightText = True
        Me.txtColI2.Location = New System.Drawing.Point(440, 92)
        Me.txtColI2.MaxLength = 20
        Me.txtColI2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI2.MustBe = False
        Me.txtColI2.Name = "txtColI2"
        Me.txtColI2.ObjectJpName = ""
        Me.txtColI2.ReadOnly = True
        Me.txtColI2.Size = New System.Drawing.Size(84, 19)
        Me.txtColI2.TabIndex = 210
        Me.txtColI2.Tag = "txtColI"
        Me.txtColI2.Text = ""
        Me.txtColI2.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColI2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI2.ZenkakuOnly = False
        '
        'txtColA3
        '
        Me.txtColA3.AllowLower = False
        Me.txtColA3.AllowNumber = False
        Me.txtColA3.AllowUpper = False
        Me.txtColA3.DecimalPlace = 0
        Me.txtColA3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtColA3.FormatText = "###,###,###.##"
        Me.txtColA3.FractionMode = False
        Me.txtColA3.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColA3.HankakuOnly = False
        Me.txtColA3.HighlightText = True
        Me.txtColA3.Location = New System.Drawing.Point(12, 134)
        Me.txtColA3.MaxLength = 20
        Me.txtColA3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA3.MustBe = False
        Me.txtColA3.Name = "txtColA3"
        Me.txtColA3.ObjectJpName = ""
        Me.txtColA3.ReadOnly = True
        Me.txtColA3.Size = New System.Drawing.Size(54, 19)
        Me.txtColA3.TabIndex = 110
        Me.txtColA3.Tag = "txtColA"
        Me.txtColA3.Text = ""
        Me.txtColA3.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColA3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA3.ZenkakuOnly = False
        '
        'txtColO3
        '
        Me.txtColO3.AllowLower = False
        Me.txtColO3.AllowNumber = False
        Me.txtColO3.AllowUpper = False
        Me.txtColO3.DecimalPlace = 0
        Me.txtColO3.FormatText = "###,###,###.##"
        Me.txtColO3.FractionMode = False
        Me.txtColO3.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColO3.HankakuOnly = False
        Me.txtColO3.HighlightText = True
        Me.txtColO3.Location = New System.Drawing.Point(692, 134)
        Me.txtColO3.MaxLength = 20
        Me.txtColO3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColO3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColO3.MustBe = False
        Me.txtColO3.Name = "txtColO3"
        Me.txtColO3.ObjectJpName = ""
        Me.txtColO3.Size = New System.Drawing.Size(114, 19)
        Me.txtColO3.TabIndex = 55
        Me.txtColO3.Tag = "txtColO"
        Me.txtColO3.Text = ""
        Me.txtColO3.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColO3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColO3.ZenkakuOnly = False
        '
        'txtColL3
        '
        Me.txtColL3.AllowLower = False
        Me.txtColL3.AllowNumber = False
        Me.txtColL3.AllowUpper = False
        Me.txtColL3.DecimalPlace = 0
        Me.txtColL3.FormatText = "###,###,###.##"
        Me.txtColL3.FractionMode = False
        Me.txtColL3.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColL3.HankakuOnly = False
        Me.txtColL3.HighlightText = True
        Me.txtColL3.Location = New System.Drawing.Point(524, 152)
        Me.txtColL3.MaxLength = 20
        Me.txtColL3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColL3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColL3.MustBe = False
        Me.txtColL3.Name = "txtColL3"
        Me.txtColL3.ObjectJpName = ""
        Me.txtColL3.Size = New System.Drawing.Size(84, 19)
        Me.txtColL3.TabIndex = 52
        Me.txtColL3.Tag = "txtColL"
        Me.txtColL3.Text = ""
        Me.txtColL3.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColL3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColL3.ZenkakuOnly = False
        '
        'txtColJ3
        '
        Me.txtColJ3.AllowLower = False
        Me.txtColJ3.AllowNumber = False
        Me.txtColJ3.AllowUpper = False
        Me.txtColJ3.DecimalPlace = 0
        Me.txtColJ3.FormatText = "###,###,###.##"
        Me.txtColJ3.FractionMode = False
        Me.txtColJ3.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColJ3.HankakuOnly = False
        Me.txtColJ3.HighlightText = True
        Me.txtColJ3.Location = New System.Drawing.Point(440, 152)
        Me.txtColJ3.MaxLength = 20
        Me.txtColJ3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ3.MustBe = False
        Me.txtColJ3.Name = "txtColJ3"
        Me.txtColJ3.ObjectJpName = ""
        Me.txtColJ3.Size = New System.Drawing.Size(84, 19)
        Me.txtColJ3.TabIndex = 51
        Me.txtColJ3.Tag = "txtColJ"
        Me.txtColJ3.Text = ""
        Me.txtColJ3.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColJ3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ3.ZenkakuOnly = False
        '
        'txtColI3
        '
        Me.txtColI3.AllowLower = False
        Me.txtColI3.AllowNumber = False
        Me.txtColI3.AllowUpper = False
        Me.txtColI3.DecimalPlace = 0
        Me.txtColI3.FormatText = "###,###,###.##"
        Me.txtColI3.FractionMode = False
        Me.txtColI3.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColI3.HankakuOnly = False
        Me.txtColI3.HighlightText = True
        Me.txtColI3.Location = New System.Drawing.Point(440, 134)
        Me.txtColI3.MaxLength = 20
        Me.txtColI3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColI3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColI3.MustBe = False
        Me.txtColI3.Name = "txtColI3"
        Me.txtColI3.ObjectJpName = ""
        Me.txtColI3.ReadOnly = True
        Me.txtColI3.Size = New System.Drawing.Size(84, 19)
        Me.txtColI3.TabIndex = 210
        Me.txtColI3.Tag = "txtColI"
        Me.txtColI3.Text = ""
        Me.txtColI3.TextMode = IT2CustomControls.CustomTextBox.TextModes.All
        Me.txtColI3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColI3.ZenkakuOnly = False
        '
        'txtColM3
        '
        Me.txtColM3.AllowLower = False
        Me.txtColM3.AllowNumber = False
        Me.txtColM3.AllowUpper = False
        Me.txtColM3.DecimalPlace = 0
        Me.txtColM3.FormatText = "###,###,###.##"
        Me.txtColM3.FractionMode = False
        Me.txtColM3.FractionType = IT2CustomControls.CustomMaskedEditBox.FractionTypes.Integer
        Me.txtColM3.HankakuOnly = False
        Me.txtColM3.HighlightText = True
        Me.txtColM3.Location = New System.Drawing.Point(608, 134)
        Me.txtColM3.MaxLength = 20
        Me.txtColM3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColM3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColM3.MustBe = False
    End Sub

End Class
