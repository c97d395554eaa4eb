Partial Class frmBaseDetails
    Inherits System.Windows.Forms.Form


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()

        Me.grpDetails.Controls.Add(Me.txtDetailE1)
        Me.grpDetails.Controls.Add(Me.txtDetailG1)
        Me.grpDetails.Controls.Add(Me.txtDetailH1)
        Me.grpDetails.Controls.Add(Me.cboDetailC1)
        Me.grpDetails.Controls.Add(Me.cboDetailG1)
        Me.grpDetails.Controls.Add(Me.cboDetailE1)
        Me.grpDetails.Controls.Add(Me.cboDetailF1)
        Me.grpDetails.Controls.Add(Me.cboDetailH1)
        Me.grpDetails.Controls.Add(Me.cboDetailQ1)
        Me.grpDetails.Controls.Add(Me.cboDetailR1)
        Me.grpDetails.Controls.Add(Me.cboDetailS1)
        Me.grpDetails.Controls.Add(Me.cboDetailT1)
        Me.grpDetails.Controls.Add(Me.txtDetailD2)
        Me.grpDetails.Controls.Add(Me.txtDetailB2)
        Me.grpDetails.Controls.Add(Me.txtDetailA2)
        Me.grpDetails.Controls.Add(Me.txtNo2)
        Me.grpDetails.Controls.Add(Me.txtDetailP2)
        Me.grpDetails.Controls.Add(Me.txtDetailO2)
        Me.grpDetails.Controls.Add(Me.txtDetailL2)
        Me.grpDetails.Controls.Add(Me.txtDetailK2)
        Me.grpDetails.Controls.Add(Me.txtDetailJ2)
        Me.grpDetails.Controls.Add(Me.txtDetailM2)
        Me.grpDetails.Controls.Add(Me.txtDetailN2)
        Me.grpDetails.Controls.Add(Me.txtDetailR2)
        Me.grpDetails.Controls.Add(Me.txtDetailQ2)
        Me.grpDetails.Controls.Add(Me.txtDetailT2)
        Me.grpDetails.Controls.Add(Me.txtDetailS2)
        Me.grpDetails.Controls.Add(Me.Pfix1)
        Me.grpDetails.Controls.Add(Me.cboDetailR2)
        Me.grpDetails.Controls.Add(Me.cboDetailQ2)
        Me.grpDetails.Controls.Add(Me.cboDetailT2)
        Me.grpDetails.Controls.Add(Me.cboDetailS2)
        Me.grpDetails.Controls.Add(Me.txtDetailD3)
        Me.grpDetails.Controls.Add(Me.txtDetailB3)
        Me.grpDetails.Controls.Add(Me.txtDetailC3)
        Me.grpDetails.Controls.Add(Me.txtDetailA3)
        Me.grpDetails.Controls.Add(Me.txtNo3)
        Me.grpDetails.Controls.Add(Me.txtDetailF3)
        Me.grpDetails.Controls.Add(Me.txtDetailE3)
        Me.grpDetails.Controls.Add(Me.txtDetailG3)
        Me.grpDetails.Controls.Add(Me.txtDetailH3)
        Me.grpDetails.Controls.Add(Me.txtDetailP3)
        Me.grpDetails.Controls.Add(Me.txtDetailO3)
        Me.grpDetails.Controls.Add(Me.txtDetailL3)
        Me.grpDetails.Controls.Add(Me.txtDetailK3)
        Me.grpDetails.Controls.Add(Me.txtDetailJ3)
        Me.grpDetails.Controls.Add(Me.txtDetailI3)
        Me.grpDetails.Controls.Add(Me.txtDetailN3)
        Me.grpDetails.Controls.Add(Me.txtDetailM3)
        Me.grpDetails.Controls.Add(Me.txtDetailR3)
        Me.grpDetails.Controls.Add(Me.txtDetailQ3)
        Me.grpDetails.Controls.Add(Me.txtDetailT3)
        Me.grpDetails.Controls.Add(Me.txtDetailS3)
        Me.grpDetails.Controls.Add(Me.cboDetailC3)
        Me.grpDetails.Controls.Add(Me.cboDetailG3)
        Me.grpDetails.Controls.Add(Me.cboDetailE3)
        Me.grpDetails.Controls.Add(Me.cboDetailF3)
        Me.grpDetails.Controls.Add(Me.cboDetailH3)
        Me.grpDetails.Controls.Add(Me.cboDetailR3)
        Me.grpDetails.Controls.Add(Me.cboDetailQ3)
        Me.grpDetails.Controls.Add(Me.cboDetailT3)
        Me.grpDetails.Controls.Add(Me.cboDetailS3)
        Me.grpDetails.Controls.Add(Me.Pfix3)
        Me.grpDetails.Controls.Add(Me.txtDetailD4)
        Me.grpDetails.Controls.Add(Me.txtDetailB4)
        Me.grpDetails.Controls.Add(Me.txtDetailC4)
        Me.grpDetails.Controls.Add(Me.txtDetailA4)
        Me.grpDetails.Controls.Add(Me.txtNo4)
        Me.grpDetails.Controls.Add(Me.txtDetailF4)
        Me.grpDetails.Controls.Add(Me.txtDetailE4)
        Me.grpDetails.Controls.Add(Me.txtDetailG4)
        Me.grpDetails.Controls.Add(Me.txtDetailH4)
        Me.grpDetails.Controls.Add(Me.txtDetailP4)
        Me.grpDetails.Controls.Add(Me.txtDetailO4)
        Me.grpDetails.Controls.Add(Me.txtDetailL4)
        Me.grpDetails.Controls.Add(Me.txtDetailK4)
        Me.grpDetails.Controls.Add(Me.txtDetailI4)
        Me.grpDetails.Controls.Add(Me.txtDetailJ4)
        Me.grpDetails.Controls.Add(Me.txtDetailN4)
        Me.grpDetails.Controls.Add(Me.txtDetailM4)
        Me.grpDetails.Controls.Add(Me.txtDetailR4)
        Me.grpDetails.Controls.Add(Me.txtDetailQ4)
        Me.grpDetails.Controls.Add(Me.txtDetailT4)
        Me.grpDetails.Controls.Add(Me.txtDetailS4)
        Me.grpDetails.Controls.Add(Me.cboDetailC4)
        Me.grpDetails.Controls.Add(Me.cboDetailG4)
        Me.grpDetails.Controls.Add(Me.cboDetailF4)
        Me.grpDetails.Controls.Add(Me.cboDetailE4)
        Me.grpDetails.Controls.Add(Me.cboDetailH4)
        Me.grpDetails.Controls.Add(Me.cboDetailR4)
        Me.grpDetails.Controls.Add(Me.cboDetailQ4)
        Me.grpDetails.Controls.Add(Me.cboDetailT4)
        Me.grpDetails.Controls.Add(Me.cboDetailS4)
        Me.grpDetails.Controls.Add(Me.Pfix4)
        Me.grpDetails.Controls.Add(Me.txtDetailD5)
        Me.grpDetails.Controls.Add(Me.txtDetailC5)
        Me.grpDetails.Controls.Add(Me.txtDetailB5)
        Me.grpDetails.Controls.Add(Me.txtDetailA5)
        Me.grpDetails.Controls.Add(Me.txtNo5)
        Me.grpDetails.Controls.Add(Me.txtDetailE5)
        Me.grpDetails.Controls.Add(Me.txtDetailF5)
        Me.grpDetails.Controls.Add(Me.txtDetailG5)
        Me.grpDetails.Controls.Add(Me.txtDetailH5)
        Me.grpDetails.Controls.Add(Me.txtDetailP5)
        Me.grpDetails.Controls.Add(Me.txtDetailO5)
        Me.grpDetails.Controls.Add(Me.txtDetailL5)
        Me.grpDetails.Controls.Add(Me.txtDetailK5)
        Me.grpDetails.Controls.Add(Me.txtDetailJ5)
        Me.grpDetails.Controls.Add(Me.txtDetailI5)
        Me.grpDetails.Controls.Add(Me.txtDetailN5)
        Me.grpDetails.Controls.Add(Me.txtDetailM5)
        Me.grpDetails.Controls.Add(Me.txtDetailR5)
        Me.grpDetails.Controls.Add(Me.txtDetailQ5)
        Me.grpDetails.Controls.Add(Me.txtDetailT5)
        Me.grpDetails.Controls.Add(Me.txtDetailS5)
        Me.grpDetails.Controls.Add(Me.cboDetailC5)
        Me.grpDetails.Controls.Add(Me.cboDetailG5)
        Me.grpDetails.Controls.Add(Me.cboDetailE5)
        Me.grpDetails.Controls.Add(Me.cboDetailF5)
        Me.grpDetails.Controls.Add(Me.cboDetailH5)
        Me.grpDetails.Controls.Add(Me.cboDetailQ5)
        Me.grpDetails.Controls.Add(Me.cboDetailR5)
        Me.grpDetails.Controls.Add(Me.cboDetailT5)
        Me.grpDetails.Controls.Add(Me.cboDetailS5)
        Me.grpDetails.Controls.Add(Me.Pfix5)
        Me.grpDetails.Controls.Add(Me.txtDetailC6)
        Me.grpDetails.Controls.Add(Me.txtDetailB6)
        Me.grpDetails.Controls.Add(Me.txtDetailD6)
        Me.grpDetails.Controls.Add(Me.txtDetailA6)
        Me.grpDetails.Controls.Add(Me.txtNo6)
        Me.grpDetails.Controls.Add(Me.txtDetailE6)
        Me.grpDetails.Controls.Add(Me.txtDetailF6)
        Me.grpDetails.Controls.Add(Me.txtDetailG6)
        Me.grpDetails.Controls.Add(Me.txtDetailH6)
        Me.grpDetails.Controls.Add(Me.txtDetailO6)
        Me.grpDetails.Controls.Add(Me.txtDetailP6)
        Me.grpDetails.Controls.Add(Me.txtDetailK6)
        Me.grpDetails.Controls.Add(Me.txtDetailL6)
        Me.grpDetails.Controls.Add(Me.txtDetailI6)
        Me.grpDetails.Controls.Add(Me.txtDetailJ6)
        Me.grpDetails.Controls.Add(Me.txtDetailM6)
        Me.grpDetails.Controls.Add(Me.txtDetailN6)
        Me.grpDetails.Controls.Add(Me.txtDetailQ6)
        Me.grpDetails.Controls.Add(Me.txtDetailR6)
        Me.grpDetails.Controls.Add(Me.txtDetailS6)
        Me.grpDetails.Controls.Add(Me.txtDetailT6)
        Me.grpDetails.Controls.Add(Me.cboDetailC6)
        Me.grpDetails.Controls.Add(Me.cboDetailG6)
        Me.grpDetails.Controls.Add(Me.cboDetailE6)
        Me.grpDetails.Controls.Add(Me.cboDetailF6)
        Me.grpDetails.Controls.Add(Me.cboDetailH6)
        Me.grpDetails.Controls.Add(Me.cboDetailQ6)
        Me.grpDetails.Controls.Add(Me.cboDetailR6)
        Me.grpDetails.Controls.Add(Me.cboDetailT6)
        Me.grpDetails.Controls.Add(Me.cboDetailS6)
        Me.grpDetails.Controls.Add(Me.Pfix6)
        Me.grpDetails.Controls.Add(Me.txtDetailH2)
        Me.grpDetails.Controls.Add(Me.txtDetailG2)
        Me.grpDetails.Controls.Add(Me.txtDetailE2)
        Me.grpDetails.Controls.Add(Me.txtDetailF2)
        Me.grpDetails.Controls.Add(Me.txtDetailC2)
        Me.grpDetails.Controls.Add(Me.txtDetailI2)
        Me.grpDetails.Controls.Add(Me.cboDetailH2)
        Me.grpDetails.Controls.Add(Me.cboDetailG2)
        Me.grpDetails.Controls.Add(Me.cboDetailF2)
        Me.grpDetails.Controls.Add(Me.cboDetailE2)
        Me.grpDetails.Controls.Add(Me.cboDetailC2)
        Me.grpDetails.Controls.Add(Me.Pfix2)
        Me.grpDetails.Location = New System.Drawing.Point(7, 289)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(975, 352)
        Me.grpDetails.TabIndex = 2
        Me.grpDetails.TabStop = False
        Me.grpDetails.Tag = "txtDetailC"
        Me.grpDetails.Text = "取引明細情報"
        '
        'lblDetailN
        '
        Me.lblDetailN.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailN.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailN.Location = New System.Drawing.Point(640, 43)
        Me.lblDetailN.Name = "lblDetailN"
        Me.lblDetailN.Size = New System.Drawing.Size(70, 19)
        Me.lblDetailN.TabIndex = 781
        Me.lblDetailN.Text = "売単価"
        Me.lblDetailN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailM
        '
        Me.lblDetailM.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailM.Location = New System.Drawing.Point(640, 24)
        Me.lblDetailM.Name = "lblDetailM"
        Me.lblDetailM.Size = New System.Drawing.Size(70, 19)
        Me.lblDetailM.TabIndex = 780
        Me.lblDetailM.Text = "原単価"
        Me.lblDetailM.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNo
        '
        Me.lblNo.BackColor = System.Drawing.Color.PowderBlue
        Me.lblNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNo.Location = New System.Drawing.Point(340, 24)
        Me.lblNo.Name = "lblNo"
        Me.lblNo.Size = New System.Drawing.Size(20, 38)
        Me.lblNo.TabIndex = 773
        Me.lblNo.Text = "行"
        Me.lblNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTotal3
        '
        Me.txtTotal3.AllowLower = False
        Me.txtTotal3.AllowNumber = False
        Me.txtTotal3.AllowUpper = False
        Me.txtTotal3.DecimalPlace = 0
        Me.txtTotal3.FormatText = "###,###,###,##0"
        Me.txtTotal3.FractionMode = False
        Me.txtTotal3.FractionType = 1
        Me.txtTotal3.HankakuOnly = False
        Me.txtTotal3.HighlightText = True
        Me.txtTotal3.Location = New System.Drawing.Point(816, 320)
        Me.txtTotal3.MaxLength = 20
        Me.txtTotal3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtTotal3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtTotal3.MustBe = False
        Me.txtTotal3.Name = "txtTotal3"
        Me.txtTotal3.ObjectJpName = ""
        Me.txtTotal3.ReadOnly = True
        Me.txtTotal3.Size = New System.Drawing.Size(80, 19)
        Me.txtTotal3.TabIndex = 528
        Me.txtTotal3.TabStop = False
        Me.txtTotal3.Text = "123,456,789"
        Me.txtTotal3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotal3.TextMode = 1
        Me.txtTotal3.ValueText = New Decimal(New Integer() {123456789, 0, 0, 0})
        Me.txtTotal3.ZenkakuOnly = False
        '
        'txtTotal2
        '
        Me.txtTotal2.AllowLower = False
        Me.txtTotal2.AllowNumber = False
        Me.txtTotal2.AllowUpper = False
        Me.txtTotal2.DecimalPlace = 0
        Me.txtTotal2.FormatText = "###,###,##0"
        Me.txtTotal2.FractionMode = False
        Me.txtTotal2.FractionType = 1
        Me.txtTotal2.HankakuOnly = False
        Me.txtTotal2.HighlightText = True
        Me.txtTotal2.Location = New System.Drawing.Point(640, 320)
        Me.txtTotal2.MaxLength = 20
        Me.txtTotal2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtTotal2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtTotal2.MustBe = False
        Me.txtTotal2.Name = "txtTotal2"
        Me.txtTotal2.ObjectJpName = ""
        Me.txtTotal2.ReadOnly = True
        Me.txtTotal2.Size = New System.Drawing.Size(80, 19)
        Me.txtTotal2.TabIndex = 527
        Me.txtTotal2.TabStop = False
        Me.txtTotal2.Text = "8,877,665,544"
        Me.txtTotal2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotal2.TextMode = 1
        Me.txtTotal2.ValueText = New Decimal(New Integer() {287730952, 2, 0, 0})
        Me.txtTotal2.ZenkakuOnly = False
        '
        'txtTotal1
        '
        Me.txtTotal1.AllowLower = False
        Me.txtTotal1.AllowNumber = False
        Me.txtTotal1.AllowUpper = False
        Me.txtTotal1.DecimalPlace = 0
        Me.txtTotal1.FormatText = "###,###,##0"
        Me.txtTotal1.FractionMode = False
        Me.txtTotal1.FractionType = 1
        Me.txtTotal1.HankakuOnly = False
        Me.txtTotal1.HighlightText = True
        Me.txtTotal1.Location = New System.Drawing.Point(456, 320)
        Me.txtTotal1.MaxLength = 20
        Me.txtTotal1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtTotal1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtTotal1.MustBe = False
        Me.txtTotal1.Name = "txtTotal1"
        Me.txtTotal1.ObjectJpName = ""
        Me.txtTotal1.ReadOnly = True
        Me.txtTotal1.Size = New System.Drawing.Size(80, 19)
        Me.txtTotal1.TabIndex = 526
        Me.txtTotal1.TabStop = False
        Me.txtTotal1.Text = "543,210"
        Me.txtTotal1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotal1.TextMode = 1
        Me.txtTotal1.ValueText = New Decimal(New Integer() {543210, 0, 0, 0})
        Me.txtTotal1.ZenkakuOnly = False
        '
        'lblTotal3
        '
        Me.lblTotal3.BackColor = System.Drawing.Color.Transparent
        Me.lblTotal3.Location = New System.Drawing.Point(728, 320)
        Me.lblTotal3.Name = "lblTotal3"
        Me.lblTotal3.Size = New System.Drawing.Size(100, 23)
        Me.lblTotal3.TabIndex = 525
        Me.lblTotal3.Text = "売価金額合計"
        Me.lblTotal3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotal2
        '
        Me.lblTotal2.BackColor = System.Drawing.Color.Transparent
        Me.lblTotal2.Location = New System.Drawing.Point(552, 320)
        Me.lblTotal2.Name = "lblTotal2"
        Me.lblTotal2.Size = New System.Drawing.Size(100, 23)
        Me.lblTotal2.TabIndex = 524
        Me.lblTotal2.Text = "原価金額合計"
        Me.lblTotal2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotal1
        '
        Me.lblTotal1.BackColor = System.Drawing.Color.Transparent
        Me.lblTotal1.Location = New System.Drawing.Point(384, 320)
        Me.lblTotal1.Name = "lblTotal1"
        Me.lblTotal1.Size = New System.Drawing.Size(100, 23)
        Me.lblTotal1.TabIndex = 523
        Me.lblTotal1.Text = "数量合計"
        Me.lblTotal1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ScrollBar
        '
        Me.ScrollBar.BackColor = System.Drawing.SystemColors.Control
        Me.ScrollBar.LargeChange = 6
        Me.ScrollBar.Location = New System.Drawing.Point(960, 63)
        Me.ScrollBar.Maximum = 6
        Me.ScrollBar.Minimum = 1
        Me.ScrollBar.Name = "ScrollBar"
        Me.ScrollBar.Size = New System.Drawing.Size(16, 254)
        Me.ScrollBar.TabIndex = 422
        Me.ScrollBar.Value = 1
        '
        'lblDetailL
        '
        Me.lblDetailL.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailL.Location = New System.Drawing.Point(570, 43)
        Me.lblDetailL.Name = "lblDetailL"
        Me.lblDetailL.Size = New System.Drawing.Size(70, 19)
        Me.lblDetailL.TabIndex = 398
        Me.lblDetailL.Text = "出荷数量"
        Me.lblDetailL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailJ
        '
        Me.lblDetailJ.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailJ.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailJ.Location = New System.Drawing.Point(500, 43)
        Me.lblDetailJ.Name = "lblDetailJ"
        Me.lblDetailJ.Size = New System.Drawing.Size(70, 19)
        Me.lblDetailJ.TabIndex = 397
        Me.lblDetailJ.Text = "発注単位数"
        Me.lblDetailJ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailT
        '
        Me.lblDetailT.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailT.Location = New System.Drawing.Point(870, 43)
        Me.lblDetailT.Name = "lblDetailT"
        Me.lblDetailT.Size = New System.Drawing.Size(90, 19)
        Me.lblDetailT.TabIndex = 394
        Me.lblDetailT.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailH
        '
        Me.lblDetailH.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailH.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailH.Location = New System.Drawing.Point(430, 43)
        Me.lblDetailH.Name = "lblDetailH"
        Me.lblDetailH.Size = New System.Drawing.Size(70, 19)
        Me.lblDetailH.TabIndex = 393
        Me.lblDetailH.Text = "ｺｰﾄﾞ区分"
        Me.lblDetailH.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailF
        '
        Me.lblDetailF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailF.Location = New System.Drawing.Point(360, 43)
        Me.lblDetailF.Name = "lblDetailF"
        Me.lblDetailF.Size = New System.Drawing.Size(70, 19)
        Me.lblDetailF.TabIndex = 392
        Me.lblDetailF.Text = "カラー"
        Me.lblDetailF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailS
        '
        Me.lblDetailS.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailS.Location = New System.Drawing.Point(870, 24)
        Me.lblDetailS.Name = "lblDetailS"
        Me.lblDetailS.Size = New System.Drawing.Size(90, 19)
        Me.lblDetailS.TabIndex = 389
        Me.lblDetailS.Text = "欠品区分"
        Me.lblDetailS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailK
        '
        Me.lblDetailK.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailK.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailK.Location = New System.Drawing.Point(570, 24)
        Me.lblDetailK.Name = "lblDetailK"
        Me.lblDetailK.Size = New System.Drawing.Size(70, 19)
        Me.lblDetailK.TabIndex = 388
        Me.lblDetailK.Text = "発注数量"
        Me.lblDetailK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailI
        '
        Me.lblDetailI.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailI.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailI.Location = New System.Drawing.Point(500, 24)
        Me.lblDetailI.Name = "lblDetailI"
        Me.lblDetailI.Size = New System.Drawing.Size(70, 19)
        Me.lblDetailI.TabIndex = 387
        Me.lblDetailI.Text = "発注単位"
        Me.lblDetailI.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailE
        '
        Me.lblDetailE.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailE.Location = New System.Drawing.Point(360, 24)
        Me.lblDetailE.Name = "lblDetailE"
        Me.lblDetailE.Size = New System.Drawing.Size(70, 19)
        Me.lblDetailE.TabIndex = 386
        Me.lblDetailE.Text = "サイズ"
        Me.lblDetailE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailC
        '
        Me.lblDetailC.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailC.Location = New System.Drawing.Point(230, 24)
        Me.lblDetailC.Name = "lblDetailC"
        Me.lblDetailC.Size = New System.Drawing.Size(110, 19)
        Me.lblDetailC.TabIndex = 385
        Me.lblDetailC.Text = "規格"
        Me.lblDetailC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailB
        '
        Me.lblDetailB.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailB.Location = New System.Drawing.Point(121, 24)
        Me.lblDetailB.Name = "lblDetailB"
        Me.lblDetailB.Size = New System.Drawing.Size(109, 19)
        Me.lblDetailB.TabIndex = 384
        Me.lblDetailB.Text = "発注者商品コード"
        Me.lblDetailB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailR
        '
        Me.lblDetailR.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailR.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailR.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDetailR.Location = New System.Drawing.Point(790, 43)
        Me.lblDetailR.Name = "lblDetailR"
        Me.lblDetailR.Size = New System.Drawing.Size(80, 19)
        Me.lblDetailR.TabIndex = 383
        Me.lblDetailR.Text = "発注売価金額"
        Me.lblDetailR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailQ
        '
        Me.lblDetailQ.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailQ.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailQ.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDetailQ.Location = New System.Drawing.Point(790, 24)
        Me.lblDetailQ.Name = "lblDetailQ"
        Me.lblDetailQ.Size = New System.Drawing.Size(80, 19)
        Me.lblDetailQ.TabIndex = 382
        Me.lblDetailQ.Text = "発注原価金額"
        Me.lblDetailQ.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailP
        '
        Me.lblDetailP.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailP.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDetailP.Location = New System.Drawing.Point(710, 43)
        Me.lblDetailP.Name = "lblDetailP"
        Me.lblDetailP.Size = New System.Drawing.Size(80, 19)
        Me.lblDetailP.TabIndex = 381
        Me.lblDetailP.Text = "出荷売価金額"
        Me.lblDetailP.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailO
        '
        Me.lblDetailO.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailO.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailO.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDetailO.Location = New System.Drawing.Point(710, 24)
        Me.lblDetailO.Name = "lblDetailO"
        Me.lblDetailO.Size = New System.Drawing.Size(80, 19)
        Me.lblDetailO.TabIndex = 380
        Me.lblDetailO.Text = "出荷原価金額"
        Me.lblDetailO.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailG
        '
        Me.lblDetailG.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailG.Location = New System.Drawing.Point(430, 24)
        Me.lblDetailG.Name = "lblDetailG"
        Me.lblDetailG.Size = New System.Drawing.Size(70, 19)
        Me.lblDetailG.TabIndex = 379
        Me.lblDetailG.Text = "単位"
        Me.lblDetailG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailD
        '
        Me.lblDetailD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailD.Location = New System.Drawing.Point(12, 43)
        Me.lblDetailD.Name = "lblDetailD"
        Me.lblDetailD.Size = New System.Drawing.Size(328, 19)
        Me.lblDetailD.TabIndex = 378
        Me.lblDetailD.Text = "商品名（漢字）"
        Me.lblDetailD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDetailA
        '
        Me.lblDetailA.BackColor = System.Drawing.Color.PowderBlue
        Me.lblDetailA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDetailA.Location = New System.Drawing.Point(12, 24)
        Me.lblDetailA.Name = "lblDetailA"
        Me.lblDetailA.Size = New System.Drawing.Size(109, 19)
        Me.lblDetailA.TabIndex = 377
        Me.lblDetailA.Text = "商品コード（GTIN）"
        Me.lblDetailA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDetailP1
        '
        Me.txtDetailP1.AllowLower = False
        Me.txtDetailP1.AllowNumber = False
        Me.txtDetailP1.AllowUpper = False
        Me.txtDetailP1.DecimalPlace = 0
        Me.txtDetailP1.FormatText = "###,###,###.##"
        Me.txtDetailP1.FractionMode = False
        Me.txtDetailP1.FractionType = 1
        Me.txtDetailP1.HankakuOnly = False
        Me.txtDetailP1.HighlightText = True
        Me.txtDetailP1.Location = New System.Drawing.Point(710, 82)
        Me.txtDetailP1.MaxLength = 20
        Me.txtDetailP1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailP1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailP1.MustBe = False
        Me.txtDetailP1.Name = "txtDetailP1"
        Me.txtDetailP1.ObjectJpName = ""
        Me.txtDetailP1.Size = New System.Drawing.Size(80, 19)
        Me.txtDetailP1.TabIndex = 131
        Me.txtDetailP1.Tag = "txtDetailP"
        Me.txtDetailP1.TextMode = 0
        Me.txtDetailP1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailP1.ZenkakuOnly = False
        '
        'txtDetailO1
        '
        Me.txtDetailO1.AllowLower = False
        Me.txtDetailO1.AllowNumber = False
        Me.txtDetailO1.AllowUpper = False
        Me.txtDetailO1.DecimalPlace = 0
        Me.txtDetailO1.FormatText = "###,###,###.##"
        Me.txtDetailO1.FractionMode = False
        Me.txtDetailO1.FractionType = 1
        Me.txtDetailO1.HankakuOnly = False
        Me.txtDetailO1.HighlightText = True
        Me.txtDetailO1.Location = New System.Drawing.Point(710, 62)
        Me.txtDetailO1.MaxLength = 20
        Me.txtDetailO1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailO1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailO1.MustBe = False
        Me.txtDetailO1.Name = "txtDetailO1"
        Me.txtDetailO1.ObjectJpName = ""
        Me.txtDetailO1.Size = New System.Drawing.Size(80, 19)
        Me.txtDetailO1.TabIndex = 129
        Me.txtDetailO1.Tag = "txtDetailO"
        Me.txtDetailO1.TextMode = 0
        Me.txtDetailO1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailO1.ZenkakuOnly = False
        '
        'txtDetailL1
        '
        Me.txtDetailL1.AllowLower = False
        Me.txtDetailL1.AllowNumber = False
        Me.txtDetailL1.AllowUpper = False
        Me.txtDetailL1.DecimalPlace = 0
        Me.txtDetailL1.FormatText = "###,###,###.##"
        Me.txtDetailL1.FractionMode = False
        Me.txtDetailL1.FractionType = 1
        Me.txtDetailL1.HankakuOnly = False
        Me.txtDetailL1.HighlightText = True
        Me.txtDetailL1.Location = New System.Drawing.Point(570, 82)
        Me.txtDetailL1.MaxLength = 20
        Me.txtDetailL1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailL1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailL1.MustBe = False
        Me.txtDetailL1.Name = "txtDetailL1"
        Me.txtDetailL1.ObjectJpName = ""
        Me.txtDetailL1.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailL1.TabIndex = 123
        Me.txtDetailL1.Tag = "txtDetailL"
        Me.txtDetailL1.TextMode = 0
        Me.txtDetailL1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailL1.ZenkakuOnly = False
        '
        'txtDetailK1
        '
        Me.txtDetailK1.AllowLower = False
        Me.txtDetailK1.AllowNumber = False
        Me.txtDetailK1.AllowUpper = False
        Me.txtDetailK1.DecimalPlace = 0
        Me.txtDetailK1.FormatText = "###,###,###.##"
        Me.txtDetailK1.FractionMode = False
        Me.txtDetailK1.FractionType = 1
        Me.txtDetailK1.HankakuOnly = False
        Me.txtDetailK1.HighlightText = True
        Me.txtDetailK1.Location = New System.Drawing.Point(570, 62)
        Me.txtDetailK1.MaxLength = 20
        Me.txtDetailK1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailK1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailK1.MustBe = False
        Me.txtDetailK1.Name = "txtDetailK1"
        Me.txtDetailK1.ObjectJpName = ""
        Me.txtDetailK1.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailK1.TabIndex = 121
        Me.txtDetailK1.Tag = "txtDetailK"
        Me.txtDetailK1.TextMode = 0
        Me.txtDetailK1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailK1.ZenkakuOnly = False
        '
        'txtDetailJ1
        '
        Me.txtDetailJ1.AllowLower = False
        Me.txtDetailJ1.AllowNumber = False
        Me.txtDetailJ1.AllowUpper = False
        Me.txtDetailJ1.DecimalPlace = 0
        Me.txtDetailJ1.FormatText = "###,###,###.##"
        Me.txtDetailJ1.FractionMode = False
        Me.txtDetailJ1.FractionType = 1
        Me.txtDetailJ1.HankakuOnly = False
        Me.txtDetailJ1.HighlightText = True
        Me.txtDetailJ1.Location = New System.Drawing.Point(500, 82)
        Me.txtDetailJ1.MaxLength = 20
        Me.txtDetailJ1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailJ1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailJ1.MustBe = False
        Me.txtDetailJ1.Name = "txtDetailJ1"
        Me.txtDetailJ1.ObjectJpName = ""
        Me.txtDetailJ1.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailJ1.TabIndex = 119
        Me.txtDetailJ1.Tag = "txtDetailJ"
        Me.txtDetailJ1.TextMode = 0
        Me.txtDetailJ1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailJ1.ZenkakuOnly = False
        '
        'txtDetailI1
        '
        Me.txtDetailI1.AllowLower = False
        Me.txtDetailI1.AllowNumber = False
        Me.txtDetailI1.AllowUpper = False
        Me.txtDetailI1.DecimalPlace = 0
        Me.txtDetailI1.FormatText = "###,###,###.##"
        Me.txtDetailI1.FractionMode = False
        Me.txtDetailI1.FractionType = 1
        Me.txtDetailI1.HankakuOnly = False
        Me.txtDetailI1.HighlightText = True
        Me.txtDetailI1.Location = New System.Drawing.Point(500, 62)
        Me.txtDetailI1.MaxLength = 20
        Me.txtDetailI1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailI1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailI1.MustBe = False
        Me.txtDetailI1.Name = "txtDetailI1"
        Me.txtDetailI1.ObjectJpName = ""
        Me.txtDetailI1.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailI1.TabIndex = 117
        Me.txtDetailI1.Tag = "txtDetailI"
        Me.txtDetailI1.TextMode = 0
        Me.txtDetailI1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailI1.ZenkakuOnly = False
        '
        'txtDetailN1
        '
        Me.txtDetailN1.AllowLower = False
        Me.txtDetailN1.AllowNumber = False
        Me.txtDetailN1.AllowUpper = False
        Me.txtDetailN1.DecimalPlace = 0
        Me.txtDetailN1.FormatText = "###,###,###.##"
        Me.txtDetailN1.FractionMode = False
        Me.txtDetailN1.FractionType = 1
        Me.txtDetailN1.HankakuOnly = False
        Me.txtDetailN1.HighlightText = True
        Me.txtDetailN1.Location = New System.Drawing.Point(640, 82)
        Me.txtDetailN1.MaxLength = 20
        Me.txtDetailN1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailN1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailN1.MustBe = False
        Me.txtDetailN1.Name = "txtDetailN1"
        Me.txtDetailN1.ObjectJpName = ""
        Me.txtDetailN1.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailN1.TabIndex = 127
        Me.txtDetailN1.Tag = "txtDetailN"
        Me.txtDetailN1.TextMode = 0
        Me.txtDetailN1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailN1.ZenkakuOnly = False
        '
        'txtDetailM1
        '
        Me.txtDetailM1.AllowLower = False
        Me.txtDetailM1.AllowNumber = False
        Me.txtDetailM1.AllowUpper = False
        Me.txtDetailM1.DecimalPlace = 0
        Me.txtDetailM1.FormatText = "###,###,###.##"
        Me.txtDetailM1.FractionMode = False
        Me.txtDetailM1.FractionType = 1
        Me.txtDetailM1.HankakuOnly = False
        Me.txtDetailM1.HighlightText = True
        Me.txtDetailM1.Location = New System.Drawing.Point(640, 62)
        Me.txtDetailM1.MaxLength = 20
        Me.txtDetailM1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailM1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailM1.MustBe = False
        Me.txtDetailM1.Name = "txtDetailM1"
        Me.txtDetailM1.ObjectJpName = ""
        Me.txtDetailM1.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailM1.TabIndex = 125
        Me.txtDetailM1.Tag = "txtDetailM"
        Me.txtDetailM1.TextMode = 0
        Me.txtDetailM1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailM1.ZenkakuOnly = False
        '
        'txtDetailS1
        '
        Me.txtDetailS1.AllowLower = False
        Me.txtDetailS1.AllowNumber = False
        Me.txtDetailS1.AllowUpper = False
        Me.txtDetailS1.DecimalPlace = 0
        Me.txtDetailS1.FormatText = "###,###,###.##"
        Me.txtDetailS1.FractionMode = False
        Me.txtDetailS1.FractionType = 1
        Me.txtDetailS1.HankakuOnly = False
        Me.txtDetailS1.HighlightText = True
        Me.txtDetailS1.Location = New System.Drawing.Point(870, 62)
        Me.txtDetailS1.MaxLength = 20
        Me.txtDetailS1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailS1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailS1.MustBe = False
        Me.txtDetailS1.Name = "txtDetailS1"
        Me.txtDetailS1.ObjectJpName = ""
        Me.txtDetailS1.Size = New System.Drawing.Size(90, 19)
        Me.txtDetailS1.TabIndex = 137
        Me.txtDetailS1.Tag = "txtDetailS"
        Me.txtDetailS1.TextMode = 0
        Me.txtDetailS1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailS1.ZenkakuOnly = False
        '
        'txtDetailR1
        '
        Me.txtDetailR1.AllowLower = False
        Me.txtDetailR1.AllowNumber = False
        Me.txtDetailR1.AllowUpper = False
        Me.txtDetailR1.DecimalPlace = 0
        Me.txtDetailR1.FormatText = "###,###,###.##"
        Me.txtDetailR1.FractionMode = False
        Me.txtDetailR1.FractionType = 1
        Me.txtDetailR1.HankakuOnly = False
        Me.txtDetailR1.HighlightText = True
        Me.txtDetailR1.Location = New System.Drawing.Point(790, 82)
        Me.txtDetailR1.MaxLength = 20
        Me.txtDetailR1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailR1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailR1.MustBe = False
        Me.txtDetailR1.Name = "txtDetailR1"
        Me.txtDetailR1.ObjectJpName = ""
        Me.txtDetailR1.Size = New System.Drawing.Size(80, 19)
        Me.txtDetailR1.TabIndex = 135
        Me.txtDetailR1.Tag = "txtDetailR"
        Me.txtDetailR1.TextMode = 0
        Me.txtDetailR1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailR1.ZenkakuOnly = False
        '
        'txtDetailQ1
        '
        Me.txtDetailQ1.AllowLower = False
        Me.txtDetailQ1.AllowNumber = False
        Me.txtDetailQ1.AllowUpper = False
        Me.txtDetailQ1.DecimalPlace = 0
        Me.txtDetailQ1.FormatText = "###,###,###.##"
        Me.txtDetailQ1.FractionMode = False
        Me.txtDetailQ1.FractionType = 1
        Me.txtDetailQ1.HankakuOnly = False
        Me.txtDetailQ1.HighlightText = True
        Me.txtDetailQ1.Location = New System.Drawing.Point(790, 62)
        Me.txtDetailQ1.MaxLength = 20
        Me.txtDetailQ1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailQ1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailQ1.MustBe = False
        Me.txtDetailQ1.Name = "txtDetailQ1"
        Me.txtDetailQ1.ObjectJpName = ""
        Me.txtDetailQ1.Size = New System.Drawing.Size(80, 19)
        Me.txtDetailQ1.TabIndex = 133
        Me.txtDetailQ1.Tag = "txtDetailQ"
        Me.txtDetailQ1.Text = "8888888888"
        Me.txtDetailQ1.TextMode = 0
        Me.txtDetailQ1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailQ1.ZenkakuOnly = False
        '
        'txtDetailT1
        '
        Me.txtDetailT1.AllowLower = False
        Me.txtDetailT1.AllowNumber = False
        Me.txtDetailT1.AllowUpper = False
        Me.txtDetailT1.DecimalPlace = 0
        Me.txtDetailT1.FormatText = "###,###,###.##"
        Me.txtDetailT1.FractionMode = False
        Me.txtDetailT1.FractionType = 1
        Me.txtDetailT1.HankakuOnly = False
        Me.txtDetailT1.HighlightText = True
        Me.txtDetailT1.Location = New System.Drawing.Point(870, 82)
        Me.txtDetailT1.MaxLength = 20
        Me.txtDetailT1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailT1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailT1.MustBe = False
        Me.txtDetailT1.Name = "txtDetailT1"
        Me.txtDetailT1.ObjectJpName = ""
        Me.txtDetailT1.Size = New System.Drawing.Size(90, 19)
        Me.txtDetailT1.TabIndex = 139
        Me.txtDetailT1.Tag = "txtDetailT"
        Me.txtDetailT1.TextMode = 0
        Me.txtDetailT1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailT1.ZenkakuOnly = False
        '
        'txtDetailD1
        '
        Me.txtDetailD1.AllowLower = False
        Me.txtDetailD1.AllowNumber = False
        Me.txtDetailD1.AllowUpper = False
        Me.txtDetailD1.DecimalPlace = 0
        Me.txtDetailD1.FormatText = "###,###,###.##"
        Me.txtDetailD1.FractionMode = False
        Me.txtDetailD1.FractionType = 1
        Me.txtDetailD1.HankakuOnly = False
        Me.txtDetailD1.HighlightText = True
        Me.txtDetailD1.Location = New System.Drawing.Point(12, 82)
        Me.txtDetailD1.MaxLength = 20
        Me.txtDetailD1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailD1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailD1.MustBe = False
        Me.txtDetailD1.Name = "txtDetailD1"
        Me.txtDetailD1.ObjectJpName = ""
        Me.txtDetailD1.ReadOnly = True
        Me.txtDetailD1.Size = New System.Drawing.Size(328, 19)
        Me.txtDetailD1.TabIndex = 107
        Me.txtDetailD1.Tag = "txtDetailD"
        Me.txtDetailD1.TextMode = 0
        Me.txtDetailD1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailD1.ZenkakuOnly = False
        '
        'txtDetailB1
        '
        Me.txtDetailB1.AllowLower = False
        Me.txtDetailB1.AllowNumber = False
        Me.txtDetailB1.AllowUpper = False
        Me.txtDetailB1.DecimalPlace = 0
        Me.txtDetailB1.FormatText = "###,###,###.##"
        Me.txtDetailB1.FractionMode = False
        Me.txtDetailB1.FractionType = 1
        Me.txtDetailB1.HankakuOnly = False
        Me.txtDetailB1.HighlightText = True
        Me.txtDetailB1.Location = New System.Drawing.Point(121, 62)
        Me.txtDetailB1.MaxLength = 20
        Me.txtDetailB1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailB1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailB1.MustBe = False
        Me.txtDetailB1.Name = "txtDetailB1"
        Me.txtDetailB1.ObjectJpName = ""
        Me.txtDetailB1.Size = New System.Drawing.Size(109, 19)
        Me.txtDetailB1.TabIndex = 103
        Me.txtDetailB1.Tag = "txtDetailB"
        Me.txtDetailB1.TextMode = 0
        Me.txtDetailB1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailB1.ZenkakuOnly = False
        '
        'txtDetailC1
        '
        Me.txtDetailC1.AllowLower = False
        Me.txtDetailC1.AllowNumber = False
        Me.txtDetailC1.AllowUpper = False
        Me.txtDetailC1.DecimalPlace = 0
        Me.txtDetailC1.FormatText = "###,###,###.##"
        Me.txtDetailC1.FractionMode = False
        Me.txtDetailC1.FractionType = 1
        Me.txtDetailC1.HankakuOnly = False
        Me.txtDetailC1.HighlightText = True
        Me.txtDetailC1.Location = New System.Drawing.Point(230, 62)
        Me.txtDetailC1.MaxLength = 20
        Me.txtDetailC1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailC1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailC1.MustBe = False
        Me.txtDetailC1.Name = "txtDetailC1"
        Me.txtDetailC1.ObjectJpName = ""
        Me.txtDetailC1.Size = New System.Drawing.Size(110, 19)
        Me.txtDetailC1.TabIndex = 105
        Me.txtDetailC1.Tag = "txtDetailC"
        Me.txtDetailC1.TextMode = 0
        Me.txtDetailC1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailC1.ZenkakuOnly = False
        '
        'txtDetailA1
        '
        Me.txtDetailA1.AllowLower = False
        Me.txtDetailA1.AllowNumber = False
        Me.txtDetailA1.AllowUpper = False
        Me.txtDetailA1.DecimalPlace = 0
        Me.txtDetailA1.FormatText = "###,###,###.##"
        Me.txtDetailA1.FractionMode = False
        Me.txtDetailA1.FractionType = 1
        Me.txtDetailA1.HankakuOnly = False
        Me.txtDetailA1.HighlightText = True
        Me.txtDetailA1.Location = New System.Drawing.Point(12, 62)
        Me.txtDetailA1.MaxLength = 20
        Me.txtDetailA1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailA1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailA1.MustBe = False
        Me.txtDetailA1.Name = "txtDetailA1"
        Me.txtDetailA1.ObjectJpName = ""
        Me.txtDetailA1.Size = New System.Drawing.Size(109, 19)
        Me.txtDetailA1.TabIndex = 101
        Me.txtDetailA1.Tag = "txtDetailA"
        Me.txtDetailA1.Text = "00000000000000"
        Me.txtDetailA1.TextMode = 0
        Me.txtDetailA1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailA1.ZenkakuOnly = False
        '
        'txtNo1
        '
        Me.txtNo1.AllowLower = False
        Me.txtNo1.AllowNumber = False
        Me.txtNo1.AllowUpper = False
        Me.txtNo1.DecimalPlace = 0
        Me.txtNo1.FormatText = "###,###,###.##"
        Me.txtNo1.FractionMode = False
        Me.txtNo1.FractionType = 1
        Me.txtNo1.HankakuOnly = False
        Me.txtNo1.HighlightText = True
        Me.txtNo1.Location = New System.Drawing.Point(340, 62)
        Me.txtNo1.MaxLength = 20
        Me.txtNo1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtNo1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtNo1.Multiline = True
        Me.txtNo1.MustBe = False
        Me.txtNo1.Name = "txtNo1"
        Me.txtNo1.ObjectJpName = ""
        Me.txtNo1.ReadOnly = True
        Me.txtNo1.Size = New System.Drawing.Size(20, 40)
        Me.txtNo1.TabIndex = 105
        Me.txtNo1.Tag = "txtNo"
        Me.txtNo1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNo1.TextMode = 1
        Me.txtNo1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtNo1.ZenkakuOnly = False
        '
        'txtDetailF1
        '
        Me.txtDetailF1.AllowLower = False
        Me.txtDetailF1.AllowNumber = False
        Me.txtDetailF1.AllowUpper = False
        Me.txtDetailF1.DecimalPlace = 0
        Me.txtDetailF1.FormatText = "###,###,###.##"
        Me.txtDetailF1.FractionMode = False
        Me.txtDetailF1.FractionType = 1
        Me.txtDetailF1.HankakuOnly = False
        Me.txtDetailF1.HighlightText = True
        Me.txtDetailF1.Location = New System.Drawing.Point(360, 82)
        Me.txtDetailF1.MaxLength = 20
        Me.txtDetailF1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailF1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailF1.MustBe = False
        Me.txtDetailF1.Name = "txtDetailF1"
        Me.txtDetailF1.ObjectJpName = ""
        Me.txtDetailF1.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailF1.TabIndex = 111
        Me.txtDetailF1.Tag = "txtDetailF"
        Me.txtDetailF1.TextMode = 0
        Me.txtDetailF1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailF1.ZenkakuOnly = False
        '
        'txtDetailE1
        '
        Me.txtDetailE1.AllowLower = False
        Me.txtDetailE1.AllowNumber = False
        Me.txtDetailE1.AllowUpper = False
        Me.txtDetailE1.DecimalPlace = 0
        Me.txtDetailE1.FormatText = "###,###,###.##"
        Me.txtDetailE1.FractionMode = False
        Me.txtDetailE1.FractionType = 1
        Me.txtDetailE1.HankakuOnly = False
        Me.txtDetailE1.HighlightText = True
        Me.txtDetailE1.Location = New System.Drawing.Point(360, 62)
        Me.txtDetailE1.MaxLength = 20
        Me.txtDetailE1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailE1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailE1.MustBe = False
        Me.txtDetailE1.Name = "txtDetailE1"
        Me.txtDetailE1.ObjectJpName = ""
        Me.txtDetailE1.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailE1.TabIndex = 109
        Me.txtDetailE1.Tag = "txtDetailE"
        Me.txtDetailE1.TextMode = 0
        Me.txtDetailE1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailE1.ZenkakuOnly = False
        '
        'txtDetailG1
        '
        Me.txtDetailG1.AllowLower = False
        Me.txtDetailG1.AllowNumber = False
        Me.txtDetailG1.AllowUpper = False
        Me.txtDetailG1.DecimalPlace = 0
        Me.txtDetailG1.FormatText = "###,###,###.##"
        Me.txtDetailG1.FractionMode = False
        Me.txtDetailG1.FractionType = 1
        Me.txtDetailG1.HankakuOnly = False
        Me.txtDetailG1.HighlightText = True
        Me.txtDetailG1.Location = New System.Drawing.Point(430, 62)
        Me.txtDetailG1.MaxLength = 20
        Me.txtDetailG1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailG1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailG1.MustBe = False
        Me.txtDetailG1.Name = "txtDetailG1"
        Me.txtDetailG1.ObjectJpName = ""
        Me.txtDetailG1.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailG1.TabIndex = 113
        Me.txtDetailG1.Tag = "txtDetailG"
        Me.txtDetailG1.TextMode = 0
        Me.txtDetailG1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailG1.ZenkakuOnly = False
        '
        'txtDetailH1
        '
        Me.txtDetailH1.AllowLower = False
        Me.txtDetailH1.AllowNumber = False
        Me.txtDetailH1.AllowUpper = False
        Me.txtDetailH1.DecimalPlace = 0
        Me.txtDetailH1.FormatText = "###,###,###.##"
        Me.txtDetailH1.FractionMode = False
        Me.txtDetailH1.FractionType = 1
        Me.txtDetailH1.HankakuOnly = False
        Me.txtDetailH1.HighlightText = True
        Me.txtDetailH1.Location = New System.Drawing.Point(430, 82)
        Me.txtDetailH1.MaxLength = 20
        Me.txtDetailH1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailH1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailH1.MustBe = False
        Me.txtDetailH1.Name = "txtDetailH1"
        Me.txtDetailH1.ObjectJpName = ""
        Me.txtDetailH1.Size = New System.Drawing.Size(70, 19)
        Me.txtDetailH1.TabIndex = 115
        Me.txtDetailH1.Tag = "txtDetailH"
        Me.txtDetailH1.TextMode = 0
        Me.txtDetailH1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailH1.ZenkakuOnly = False
        '
        'cboDetailC1
        '
        Me.cboDetailC1.AllowLower = False
        Me.cboDetailC1.AllowNumber = False
        Me.cboDetailC1.AllowUpper = False
        Me.cboDetailC1.DecimalPlace = 0
        Me.cboDetailC1.FormatText = "###,###,###.##"
        Me.cboDetailC1.Fraction_Mode = False
        Me.cboDetailC1.FractionType = 1
        Me.cboDetailC1.HankakuOnly = False
        Me.cboDetailC1.HighlightText = True
        Me.cboDetailC1.Location = New System.Drawing.Point(230, 62)
        Me.cboDetailC1.MaxLength = 20
        Me.cboDetailC1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailC1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailC1.MustBe = False
        Me.cboDetailC1.Name = "cboDetailC1"
        Me.cboDetailC1.ObjectJpName = ""
        Me.cboDetailC1.PressSearchMode = 0
        Me.cboDetailC1.Size = New System.Drawing.Size(109, 20)
        Me.cboDetailC1.SplitChr = ":"
        Me.cboDetailC1.SplitMode = 0
        Me.cboDetailC1.TabIndex = 106
        Me.cboDetailC1.Tag = "cboDetailC"
        Me.cboDetailC1.Text = "0"
        Me.cboDetailC1.TextMode = 0
        Me.cboDetailC1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailC1.Visible = False
        Me.cboDetailC1.ZenkakuOnly = False
        '
        'cboDetailG1
        '
        Me.cboDetailG1.AllowLower = False
        Me.cboDetailG1.AllowNumber = False
        Me.cboDetailG1.AllowUpper = False
        Me.cboDetailG1.DecimalPlace = 0
        Me.cboDetailG1.FormatText = "###,###,###.##"
        Me.cboDetailG1.Fraction_Mode = False
        Me.cboDetailG1.FractionType = 1
        Me.cboDetailG1.HankakuOnly = False
        Me.cboDetailG1.HighlightText = True
        Me.cboDetailG1.Location = New System.Drawing.Point(430, 62)
        Me.cboDetailG1.MaxLength = 20
        Me.cboDetailG1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailG1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailG1.MustBe = False
        Me.cboDetailG1.Name = "cboDetailG1"
        Me.cboDetailG1.ObjectJpName = ""
        Me.cboDetailG1.PressSearchMode = 0
        Me.cboDetailG1.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailG1.SplitChr = ":"
        Me.cboDetailG1.SplitMode = 0
        Me.cboDetailG1.TabIndex = 114
        Me.cboDetailG1.Tag = "cboDetailG"
        Me.cboDetailG1.Text = "0"
        Me.cboDetailG1.TextMode = 0
        Me.cboDetailG1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailG1.Visible = False
        Me.cboDetailG1.ZenkakuOnly = False
        '
        'cboDetailE1
        '
        Me.cboDetailE1.AllowLower = False
        Me.cboDetailE1.AllowNumber = False
        Me.cboDetailE1.AllowUpper = False
        Me.cboDetailE1.DecimalPlace = 0
        Me.cboDetailE1.FormatText = "###,###,###.##"
        Me.cboDetailE1.Fraction_Mode = False
        Me.cboDetailE1.FractionType = 1
        Me.cboDetailE1.HankakuOnly = False
        Me.cboDetailE1.HighlightText = True
        Me.cboDetailE1.Location = New System.Drawing.Point(360, 62)
        Me.cboDetailE1.MaxLength = 20
        Me.cboDetailE1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailE1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailE1.MustBe = False
        Me.cboDetailE1.Name = "cboDetailE1"
        Me.cboDetailE1.ObjectJpName = ""
        Me.cboDetailE1.PressSearchMode = 0
        Me.cboDetailE1.Size = New System.Drawing.Size(70, 20)
        Me.cboDetailE1.SplitChr = ":"
        Me.cboDetailE1.SplitMode = 0
        Me.cboDetailE1.TabIndex = 110
        Me.cboDetailE1.Tag = "cboDetailE"
        Me.cboDetailE1.Text = "0"
        Me.cboDetailE1.TextMode = 0
        Me.cboDetailE1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboDetailE1.Visible = False
        Me.cboDetailE1.ZenkakuOnly = False
        '
        'cboDetailF1
        '
        Me.cboDetailF1.AllowLower = False
        Me.cboDetailF1.AllowNumber = False
        Me.cboDetailF1.AllowUpper = False
        Me.cboDetailF1.DecimalPlace = 0
        Me.cboDetailF1.FormatText = "###,###,###.##"
        Me.cboDetailF1.Fraction_Mode = False
        Me.cboDetailF1.FractionType = 1
        Me.cboDetailF1.HankakuOnly = False
    End Sub


End Class
