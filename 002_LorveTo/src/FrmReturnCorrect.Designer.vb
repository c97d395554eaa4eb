Partial Class FrmReturnCorrect

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' ファンクション部品初期化
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
       Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmReturnCorrect))
        Me.ctlPanel.SuspendLayout()
        Me.grpWhere.SuspendLayout()
        Me.grpDetails.SuspendLayout()
        Me.grpList.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlPanel
        '
        Me.ctlPanel.Name = "ctlPanel"
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'cboWhere3
        '
        Me.cboWhere3.Name = "cboWhere3"
        Me.cboWhere3.Size = New System.Drawing.Size(121, 20)
        '
        'cboWhere2
        '
        Me.cboWhere2.Name = "cboWhere2"
        Me.cboWhere2.Size = New System.Drawing.Size(121, 20)
        '
        'cboWhere1
        '
        Me.cboWhere1.Name = "cboWhere1"
        Me.cboWhere1.Size = New System.Drawing.Size(121, 20)
        '
        'grpWhere
        '
        Me.grpWhere.Name = "grpWhere"
        '
        'lblWhere3
        '
        Me.lblWhere3.Name = "lblWhere3"
        '
        'lblWhere2
        '
        Me.lblWhere2.Name = "lblWhere2"
        '
        'lblWhere1
        '
        Me.lblWhere1.Name = "lblWhere1"
        '
        'txtDetailKey
        '
        Me.txtDetailKey.Name = "txtDetailKey"
        '
        'Pfix6
        '
        Me.Pfix6.Name = "Pfix6"
        '
        'toolbtnRec
        '
        Me.toolbtnRec.Name = "toolbtnRec"
        Me.toolbtnRec.Size = New System.Drawing.Size(112, 55)
        '
        'toolbtnB
        '
        Me.toolbtnB.Name = "toolbtnB"
        '
        'toolbtn1
        '
        Me.toolBtn1.Name = "toolBtn1"
        '
        'lblTotal1
        '
        Me.lblTotal1.Name = "lblTotal1"
        '
        'lblTotal2
        '
        Me.lblTotal2.Name = "lblTotal2"
        '
        'lblTotal3
        '
        Me.lblTotal3.Name = "lblTotal3"
        '
        'txtTotal1
        '
        Me.txtTotal1.Name = "txtTotal1"
        '
        'txtTotal2
        '
        Me.txtTotal2.Name = "txtTotal2"
        '
        'txtTotal3
        '
        Me.txtTotal3.Name = "txtTotal3"
        '
        'lblNo
        '
        Me.lblNo.Name = "lblNo"
        '
        'txtNo1
        '
        Me.txtNo1.Name = "txtNo1"
        '
        'txtNo2
        '
        Me.txtNo2.Name = "txtNo2"
        '
        'txtNo3
        '
        Me.txtNo3.Name = "txtNo3"
        '
        'txtNo4
        '
        Me.txtNo4.Name = "txtNo4"
        '
        'txtNo5
        '
        Me.txtNo5.Name = "txtNo5"
        '
        'txtNo6
        '
        Me.txtNo6.Name = "txtNo6"
        '
        'lblDetailM
        '
        Me.lblDetailM.Name = "lblDetailM"
        '
        'lblDetailN
        '
        Me.lblDetailN.Name = "lblDetailN"
        '
        'cboListColY
        '
        Me.cboListColY.Name = "cboListColY"
        Me.cboListColY.Size = New System.Drawing.Size(100, 20)
        '
        'cboListColZ
        '
        Me.cboListColZ.Name = "cboListColZ"
        Me.cboListColZ.Size = New System.Drawing.Size(100, 20)
        '
        'cboListCol1
        '
        Me.cboListCol1.Name = "cboListCol1"
        Me.cboListCol1.Size = New System.Drawing.Size(100, 20)
        '
        'cboListCol3
        '
        Me.cboListCol3.Name = "cboListCol3"
        Me.cboListCol3.Size = New System.Drawing.Size(100, 20)
        '
        'cboListCol4
        '
        Me.cboListCol4.Name = "cboListCol4"
        Me.cboListCol4.Size = New System.Drawing.Size(100, 20)
        '
        'cboListCol5
        '
        Me.cboListCol5.Name = "cboListCol5"
        Me.cboListCol5.Size = New System.Drawing.Size(120, 20)
        '
        'cboListCol6
        '
        Me.cboListCol6.Name = "cboListCol6"
        Me.cboListCol6.Size = New System.Drawing.Size(120, 20)
        '
        'cboListCol7
        '
        Me.cboListCol7.Name = "cboListCol7"
        Me.cboListCol7.Size = New System.Drawing.Size(110, 20)
        '
        'cboListCol2
        '
        Me.cboListCol2.Name = "cboListCol2"
        Me.cboListCol2.Size = New System.Drawing.Size(100, 20)
        '
        'cboListColX
        '
        Me.cboListColX.Name = "cboListColX"
        Me.cboListColX.Size = New System.Drawing.Size(100, 20)
        '
        'cboListColW
        '
        Me.cboListColW.Name = "cboListColW"
        Me.cboListColW.Size = New System.Drawing.Size(100, 20)
        '
        'cboListCol8
        '
        Me.cboListCol8.Name = "cboListCol8"
        Me.cboListCol8.Size = New System.Drawing.Size(350, 20)
        '
        'grpDetails
        '
        Me.grpDetails.Name = "grpDetails"
        '
        'txtListColO
        '
        Me.txtListColO.Name = "txtListColO"
        '
        'txtListColM
        '
        Me.txtListColM.Name = "txtListColM"
        '
        'txtListColK
        '
        Me.txtListColK.Name = "txtListColK"
        '
        'txtListColJ
        '
        Me.txtListColJ.Name = "txtListColJ"
        '
        'txtListColI
        '
        Me.txtListColI.Name = "txtListColI"
        '
        'txtListColL
        '
        Me.txtListColL.Name = "txtListColL"
        '
        'txtListColN
        '
        Me.txtListColN.Name = "txtListColN"
        '
        'txtListColP
        '
        Me.txtListColP.Name = "txtListColP"
        '
        'txtListColH
        '
        Me.txtListColH.Name = "txtListColH"
        '
        'txtListColG
        '
        Me.txtListColG.Name = "txtListColG"
        '
        'txtListColF
        '
        Me.txtListColF.Name = "txtListColF"
        '
        'txtListColE
        '
        Me.txtListColE.Name = "txtListColE"
        '
        'txtListColQ
        '
        Me.txtListColQ.Name = "txtListColQ"
        '
        'txtListColR
        '
        Me.txtListColR.Name = "txtListColR"
        '
        'txtListColY
        '
        Me.txtListColY.Name = "txtListColY"
        '
        'txtListCol4
        '
        Me.txtListCol4.Name = "txtListCol4"
        '
        'txtListCol3
        '
        Me.txtListCol3.Name = "txtListCol3"
        '
        'txtListCol1
        '
        Me.txtListCol1.Name = "txtListCol1"
        '
        'txtListColZ
        '
        Me.txtListColZ.Name = "txtListColZ"
        '
        'txtListColX
        '
        Me.txtListColX.Name = "txtListColX"
        '
        'txtListColV
        '
        Me.txtListColV.Name = "txtListColV"
        '
        'txtListColT
        '
        Me.txtListColT.Name = "txtListColT"
        '
        'txtListColW
        '
        Me.txtListColW.Name = "txtListColW"
        '
        'txtListColU
        '
        Me.txtListColU.Name = "txtListColU"
        Me.txtListColU.Text = ""
        '
        'txtListColS
        '
        Me.txtListColS.Name = "txtListColS"
        '
        'txtListCol2
        '
        Me.txtListCol2.Name = "txtListCol2"
        '
        'txtListCol8
        '
        Me.txtListCol8.Name = "txtListCol8"
        '
        'txtListCol7
        '
        Me.txtListCol7.Name = "txtListCol7"
        '
        'txtListCol5
        '
        Me.txtListCol5.Name = "txtListCol5"
        '
        'txtListCol6
        '
        Me.txtListCol6.Name = "txtListCol6"
        '
        'txtListColA
        '
        Me.txtListColA.Name = "txtListColA"
        '
        'txtListColD
        '
        Me.txtListColD.Name = "txtListColD"
        '
        'txtListColC
        '
        Me.txtListColC.Name = "txtListColC"
        '
        'txtListColB
        '
        Me.txtListColB.Name = "txtListColB"
        '
        'lblListColE
        '
        Me.lblListColE.Name = "lblListColE"
        '
        'lblListColF
        '
        Me.lblListColF.Name = "lblListColF"
        '
        'lblListColG
        '
        Me.lblListColG.Name = "lblListColG"
        '
        'lblListColA
        '
        Me.lblListColA.Name = "lblListColA"
        '
        'lblListColB
        '
        Me.lblListColB.Name = "lblListColB"
        '
        'lblListColC
        '
        Me.lblListColC.Name = "lblListColC"
        '
        'lblListColD
        '
        Me.lblListColD.Name = "lblListColD"
        '
        'lblListColK
        '
        Me.lblListColK.Name = "lblListColK"
        '
        'lblListColL
        '
        Me.lblListColL.Name = "lblListColL"
        '
        'lblListColM
        '
        Me.lblListColM.Name = "lblListColM"
        '
        'lblListColO
        '
        Me.lblListColO.Name = "lblListColO"
        '
        'lblListColQ
        '
        Me.lblListColQ.Name = "lblListColQ"
        '
        'lblListColN
        '
        Me.lblListColN.Name = "lblListColN"
        '
        'lblListColP
        '
        Me.lblListColP.Name = "lblListColP"
        '
        'lblListColR
        '
        Me.lblListColR.Name = "lblListColR"
        '
        'lblListColS
        '
        Me.lblListColS.Name = "lblListColS"
        '
        'lblListColT
        '
        Me.lblListColT.Name = "lblListColT"
        '
        'lblListColU
        '
        Me.lblListColU.Name = "lblListColU"
        '
        'lblListColV
        '
        Me.lblListColV.Name = "lblListColV"
        '
        'lblListColW
        '
        Me.lblListColW.Name = "lblListColW"
        '
        'lblListColX
        '
        Me.lblListColX.Name = "lblListColX"
        '
        'lblListCol8
        '
        Me.lblListCol8.Name = "lblListCol8"
        '
        'lblListColY
        '
        Me.lblListColY.Name = "lblListColY"
        '
        'lblListCol1
        '
        Me.lblListCol1.Name = "lblListCol1"
        '
        'lblListCol5
        '
        Me.lblListCol5.Name = "lblListCol5"
        '
        'lblListCol6
        '
        Me.lblListCol6.Name = "lblListCol6"
        '
        'lblListCol7
        '
        Me.lblListCol7.Name = "lblListCol7"
        '
        'lblListColZ
        '
        Me.lblListColZ.Name = "lblListColZ"
        '
        'lblListCol2
        '
        Me.lblListCol2.Name = "lblListCol2"
        '
        'lblListColH
        '
        Me.lblListColH.Name = "lblListColH"
        '
        'lblListCol3
        '
        Me.lblListCol3.Name = "lblListCol3"
        '
        'lblListCol4
        '
        Me.lblListCol4.Name = "lblListCol4"
        '
        'lblListColI
        '
        Me.lblListColI.Name = "lblListColI"
        '
        'lblListColJ
        '
        Me.lblListColJ.Name = "lblListColJ"
        '
        'grpList
        '
        Me.grpList.Name = "grpList"
        '
        'lblKeyNo
        '
        Me.lblKeyNo.Name = "lblKeyNo"
        '
        'cboKeyNo
        '
        Me.cboKeyNo.Name = "cboKeyNo"
        Me.cboKeyNo.Size = New System.Drawing.Size(144, 20)
        '
        'Pfix5
        '
        Me.Pfix5.Name = "Pfix5"
        '
        'Pfix4
        '
        Me.Pfix4.Name = "Pfix4"
        '
        'Pfix3
        '
        Me.Pfix3.Name = "Pfix3"
        '
        'Pfix2
        '
        Me.Pfix2.Name = "Pfix2"
        '
        'Pfix1
        '
        Me.Pfix1.Name = "Pfix1"
        '
        'ScrollBar
        '
        Me.ScrollBar.Name = "ScrollBar"
        '
        'txtDetailN6
        '
        Me.txtDetailN6.Name = "txtDetailN6"
        '
        'txtDetailM6
        '
        Me.txtDetailM6.Name = "txtDetailM6"
        '
        'txtDetailM5
        '
        Me.txtDetailM5.Name = "txtDetailM5"
        '
        'txtDetailN5
        '
        Me.txtDetailN5.Name = "txtDetailN5"
        '
        'txtDetailM4
        '
        Me.txtDetailM4.Name = "txtDetailM4"
        '
        'txtDetailN4
        '
        Me.txtDetailN4.Name = "txtDetailN4"
        '
        'cboDetailT1
        '
        Me.cboDetailT1.Name = "cboDetailT1"
        Me.cboDetailT1.Size = New System.Drawing.Size(90, 20)
        '
        'txtDetailM3
        '
        Me.txtDetailM3.Name = "txtDetailM3"
        '
        'txtDetailN3
        '
        Me.txtDetailN3.Name = "txtDetailN3"
        '
        'txtDetailM2
        '
        Me.txtDetailM2.Name = "txtDetailM2"
        '
        'txtDetailN2
        '
        Me.txtDetailN2.Name = "txtDetailN2"
        '
        'txtDetailM1
        '
        Me.txtDetailM1.Name = "txtDetailM1"
        '
        'txtDetailN1
        '
        Me.txtDetailN1.Name = "txtDetailN1"
        '
        'lblWhere4
        '
        Me.lblWhere4.Name = "lblWhere4"
        '
        'cboWhere4
        '
        Me.cboWhere4.Name = "cboWhere4"
        Me.cboWhere4.Size = New System.Drawing.Size(121, 20)
        '
        'cboDetailF6
        '
        Me.cboDetailF6.Name = "cboDetailF6"
        Me.cboDetailF6.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailH6
        '
        Me.cboDetailH6.Name = "cboDetailH6"
        Me.cboDetailH6.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailR6
        '
        Me.cboDetailR6.Name = "cboDetailR6"
        Me.cboDetailR6.Size = New System.Drawing.Size(80, 20)
        '
        'cboDetailT6
        '
        Me.cboDetailT6.Name = "cboDetailT6"
        Me.cboDetailT6.Size = New System.Drawing.Size(90, 20)
        '
        'cboDetailQ6
        '
        Me.cboDetailQ6.Name = "cboDetailQ6"
        Me.cboDetailQ6.Size = New System.Drawing.Size(80, 20)
        '
        'cboDetailC6
        '
        Me.cboDetailC6.Name = "cboDetailC6"
        Me.cboDetailC6.Size = New System.Drawing.Size(109, 20)
        '
        'cboDetailE6
        '
        Me.cboDetailE6.Name = "cboDetailE6"
        Me.cboDetailE6.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailF1
        '
        Me.cboDetailF1.Name = "cboDetailF1"
        Me.cboDetailF1.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailH1
        '
        Me.cboDetailH1.Name = "cboDetailH1"
        Me.cboDetailH1.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailC1
        '
        Me.cboDetailC1.Name = "cboDetailC1"
        Me.cboDetailC1.Size = New System.Drawing.Size(109, 20)
        '
        'cboDetailG6
        '
        Me.cboDetailG6.Name = "cboDetailG6"
        Me.cboDetailG6.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailS6
        '
        Me.cboDetailS6.Name = "cboDetailS6"
        Me.cboDetailS6.Size = New System.Drawing.Size(90, 20)
        '
        'cboDetailS3
        '
        Me.cboDetailS3.Name = "cboDetailS3"
        Me.cboDetailS3.Size = New System.Drawing.Size(90, 20)
        '
        'cboDetailT3
        '
        Me.cboDetailT3.Name = "cboDetailT3"
        Me.cboDetailT3.Size = New System.Drawing.Size(90, 20)
        '
        'cboDetailS4
        '
        Me.cboDetailS4.Name = "cboDetailS4"
        Me.cboDetailS4.Size = New System.Drawing.Size(90, 20)
        '
        'cboDetailG5
        '
        Me.cboDetailG5.Name = "cboDetailG5"
        Me.cboDetailG5.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailS5
        '
        Me.cboDetailS5.Name = "cboDetailS5"
        Me.cboDetailS5.Size = New System.Drawing.Size(90, 20)
        '
        'cboDetailQ3
        '
        Me.cboDetailQ3.Name = "cboDetailQ3"
        Me.cboDetailQ3.Size = New System.Drawing.Size(80, 20)
        '
        'cboDetailG3
        '
        Me.cboDetailG3.Name = "cboDetailG3"
        Me.cboDetailG3.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailT4
        '
        Me.cboDetailT4.Name = "cboDetailT4"
        Me.cboDetailT4.Size = New System.Drawing.Size(90, 20)
        '
        'cboDetailH4
        '
        Me.cboDetailH4.Name = "cboDetailH4"
        Me.cboDetailH4.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailT5
        '
        Me.cboDetailT5.Name = "cboDetailT5"
        Me.cboDetailT5.Size = New System.Drawing.Size(90, 20)
        '
        'cboDetailR5
        '
        Me.cboDetailR5.Name = "cboDetailR5"
        Me.cboDetailR5.Size = New System.Drawing.Size(80, 20)
        '
        'cboDetailH5
        '
        Me.cboDetailH5.Name = "cboDetailH5"
        Me.cboDetailH5.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailF3
        '
        Me.cboDetailF3.Name = "cboDetailF3"
        Me.cboDetailF3.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailE4
        '
        Me.cboDetailE4.Name = "cboDetailE4"
        Me.cboDetailE4.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailF4
        '
        Me.cboDetailF4.Name = "cboDetailF4"
        Me.cboDetailF4.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailC5
        '
        Me.cboDetailC5.Name = "cboDetailC5"
        Me.cboDetailC5.Size = New System.Drawing.Size(109, 20)
        '
        'cboDetailE5
        '
        Me.cboDetailE5.Name = "cboDetailE5"
        Me.cboDetailE5.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailF5
        '
        Me.cboDetailF5.Name = "cboDetailF5"
        Me.cboDetailF5.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailE3
        '
        Me.cboDetailE3.Name = "cboDetailE3"
        Me.cboDetailE3.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailR3
        '
        Me.cboDetailR3.Name = "cboDetailR3"
        Me.cboDetailR3.Size = New System.Drawing.Size(80, 20)
        '
        'cboDetailH3
        '
        Me.cboDetailH3.Name = "cboDetailH3"
        Me.cboDetailH3.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailQ4
        '
        Me.cboDetailQ4.Name = "cboDetailQ4"
        Me.cboDetailQ4.Size = New System.Drawing.Size(80, 20)
        '
        'cboDetailG4
        '
        Me.cboDetailG4.Name = "cboDetailG4"
        Me.cboDetailG4.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailR4
        '
        Me.cboDetailR4.Name = "cboDetailR4"
        Me.cboDetailR4.Size = New System.Drawing.Size(80, 20)
        '
        'cboDetailQ5
        '
        Me.cboDetailQ5.Name = "cboDetailQ5"
        Me.cboDetailQ5.Size = New System.Drawing.Size(80, 20)
        '
        'cboDetailC4
        '
        Me.cboDetailC4.Name = "cboDetailC4"
        Me.cboDetailC4.Size = New System.Drawing.Size(109, 20)
        '
        'txtDetailD6
        '
        Me.txtDetailD6.Name = "txtDetailD6"
        '
        'txtDetailF6
        '
        Me.txtDetailF6.Name = "txtDetailF6"
        '
        'txtDetailH6
        '
        Me.txtDetailH6.Name = "txtDetailH6"
        '
        'txtDetailJ6
        '
        Me.txtDetailJ6.Name = "txtDetailJ6"
        '
        'txtDetailL6
        '
        Me.txtDetailL6.Name = "txtDetailL6"
        '
        'txtDetailP6
        '
        Me.txtDetailP6.Name = "txtDetailP6"
        '
        'txtDetailR6
        '
        Me.txtDetailR6.Name = "txtDetailR6"
        '
        'txtDetailT6
        '
        Me.txtDetailT6.Name = "txtDetailT6"
        '
        'txtDetailC4
        '
        Me.txtDetailC4.Name = "txtDetailC4"
        '
        'txtDetailB4
        '
        Me.txtDetailB4.Name = "txtDetailB4"
        '
        'txtDetailA4
        '
        Me.txtDetailA4.Name = "txtDetailA4"
        '
        'txtDetailE4
        '
        Me.txtDetailE4.Name = "txtDetailE4"
        '
        'txtDetailG4
        '
        Me.txtDetailG4.Name = "txtDetailG4"
        '
        'txtDetailI4
        '
        Me.txtDetailI4.Name = "txtDetailI4"
        '
        'txtDetailK4
        '
        Me.txtDetailK4.Name = "txtDetailK4"
        '
        'txtDetailO4
        '
        Me.txtDetailO4.Name = "txtDetailO4"
        '
        'txtDetailS4
        '
        Me.txtDetailS4.Name = "txtDetailS4"
        '
        'txtDetailQ4
        '
        Me.txtDetailQ4.Name = "txtDetailQ4"
        '
        'txtDetailD4
        '
        Me.txtDetailD4.Name = "txtDetailD4"
        '
        'txtDetailF4
        '
        Me.txtDetailF4.Name = "txtDetailF4"
        '
        'txtDetailH4
        '
        Me.txtDetailH4.Name = "txtDetailH4"
        '
        'txtDetailJ4
        '
        Me.txtDetailJ4.Name = "txtDetailJ4"
        '
        'txtDetailL4
        '
        Me.txtDetailL4.Name = "txtDetailL4"
        '
        'txtDetailP4
        '
        Me.txtDetailP4.Name = "txtDetailP4"
        '
        'cboDetailE1
        '
        Me.cboDetailE1.Name = "cboDetailE1"
        Me.cboDetailE1.Size = New System.Drawing.Size(70, 20)
        '
        'txtDetailR4
        '
        Me.txtDetailR4.Name = "txtDetailR4"
        '
        'cboDetailG1
        '
        Me.cboDetailG1.Name = "cboDetailG1"
        Me.cboDetailG1.Size = New System.Drawing.Size(70, 20)
        '
        'txtDetailR3
        '
        Me.txtDetailR3.Name = "txtDetailR3"
        '
        'cboDetailQ1
        '
        Me.cboDetailQ1.Name = "cboDetailQ1"
        Me.cboDetailQ1.Size = New System.Drawing.Size(80, 20)
        '
        'txtDetailT4
        '
        Me.txtDetailT4.Name = "txtDetailT4"
        '
        'cboDetailS1
        '
        Me.cboDetailS1.Name = "cboDetailS1"
        Me.cboDetailS1.Size = New System.Drawing.Size(90, 20)
        '
        'txtDetailC2
        '
        Me.txtDetailC2.Name = "txtDetailC2"
        '
        'txtDetailB2
        '
        Me.txtDetailB2.Name = "txtDetailB2"
        '
        'txtDetailA5
        '
        Me.txtDetailA5.Name = "txtDetailA5"
        '
        'txtDetailA2
        '
        Me.txtDetailA2.Name = "txtDetailA2"
        '
        'txtDetailI2
        '
        Me.txtDetailI2.Name = "txtDetailI2"
        '
        'txtDetailG2
        '
        Me.txtDetailG2.Name = "txtDetailG2"
        '
        'txtDetailB5
        '
        Me.txtDetailB5.Name = "txtDetailB5"
        '
        'txtDetailE2
        '
        Me.txtDetailE2.Name = "txtDetailE2"
        '
        'txtDetailK2
        '
        Me.txtDetailK2.Name = "txtDetailK2"
        '
        'txtDetailS2
        '
        Me.txtDetailS2.Name = "txtDetailS2"
        '
        'txtDetailC5
        '
        Me.txtDetailC5.Name = "txtDetailC5"
        '
        'txtDetailQ2
        '
        Me.txtDetailQ2.Name = "txtDetailQ2"
        '
        'txtDetailO2
        '
        Me.txtDetailO2.Name = "txtDetailO2"
        '
        'txtDetailT3
        '
        Me.txtDetailT3.Name = "txtDetailT3"
        '
        'txtDetailE5
        '
        Me.txtDetailE5.Name = "txtDetailE5"
        '
        'txtDetailG5
        '
        Me.txtDetailG5.Name = "txtDetailG5"
        '
        'txtDetailF2
        '
        Me.txtDetailF2.Name = "txtDetailF2"
        '
        'txtDetailD2
        '
        Me.txtDetailD2.Name = "txtDetailD2"
        '
        'txtDetailI5
        '
        Me.txtDetailI5.Name = "txtDetailI5"
        '
        'txtDetailJ2
        '
        Me.txtDetailJ2.Name = "txtDetailJ2"
        '
        'txtDetailH2
        '
        Me.txtDetailH2.Name = "txtDetailH2"
        '
        'txtDetailL2
        '
        Me.txtDetailL2.Name = "txtDetailL2"
        '
        'txtDetailP2
        '
        Me.txtDetailP2.Name = "txtDetailP2"
        '
        'txtDetailR2
        '
        Me.txtDetailR2.Name = "txtDetailR2"
        '
        'txtDetailT2
        '
        Me.txtDetailT2.Name = "txtDetailT2"
        '
        'lblDetailA
        '
        Me.lblDetailA.Name = "lblDetailA"
        Me.lblDetailA.Text = "発注者商品コード"
        '
        'lblDetailD
        '
        Me.lblDetailD.Name = "lblDetailD"
        Me.lblDetailD.Text = "商品名"
        '
        'lblDetailG
        '
        Me.lblDetailG.Name = "lblDetailG"
        '
        'lblDetailO
        '
        Me.lblDetailO.Name = "lblDetailO"
        '
        'txtDetailP3
        '
        Me.txtDetailP3.Name = "txtDetailP3"
        '
        'lblDetailP
        '
        Me.lblDetailP.Name = "lblDetailP"
        '
        'txtDetailK5
        '
        Me.txtDetailK5.Name = "txtDetailK5"
        '
        'lblDetailQ
        '
        Me.lblDetailQ.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDetailQ.Name = "lblDetailQ"
        '
        'lblDetailR
        '
        Me.lblDetailR.Name = "lblDetailR"
        '
        'lblDetailB
        '
        Me.lblDetailB.Name = "lblDetailB"
        Me.lblDetailB.Text = "取引先商品コード"
        '
        'lblDetailC
        '
        Me.lblDetailC.Name = "lblDetailC"
        '
        'lblDetailE
        '
        Me.lblDetailE.Name = "lblDetailE"
        Me.lblDetailE.Text = "分類（小）"
        '
        'lblDetailI
        '
        Me.lblDetailI.Name = "lblDetailI"
        '
        'lblDetailK
        '
        Me.lblDetailK.Name = "lblDetailK"
        '
        'lblDetailS
        '
        Me.lblDetailS.Name = "lblDetailS"
        '
        'lblDetailF
        '
        Me.lblDetailF.Name = "lblDetailF"
        Me.lblDetailF.Text = "分類（細）"
        '
        'lblDetailH
        '
        Me.lblDetailH.Name = "lblDetailH"
        '
        'lblDetailT
        '
        Me.lblDetailT.Name = "lblDetailT"
        '
        'txtDetailH3
        '
        Me.txtDetailH3.Name = "txtDetailH3"
        '
        'txtDetailO5
        '
        Me.txtDetailO5.Name = "txtDetailO5"
        '
        'lblDetailJ
        '
        Me.lblDetailJ.Name = "lblDetailJ"
        '
        'lblDetailL
        '
        Me.lblDetailL.Name = "lblDetailL"
        '
        'txtDetailK1
        '
        Me.txtDetailK1.Name = "txtDetailK1"
        '
        'txtDetailI1
        '
        Me.txtDetailI1.Name = "txtDetailI1"
        '
        'txtDetailG1
        '
        Me.txtDetailG1.Name = "txtDetailG1"
        '
        'txtDetailE1
        '
        Me.txtDetailE1.Name = "txtDetailE1"
        '
        'txtDetailC1
        '
        Me.txtDetailC1.Name = "txtDetailC1"
        '
        'txtDetailB1
        '
        Me.txtDetailB1.Name = "txtDetailB1"
        '
        'txtDetailA1
        '
        Me.txtDetailA1.Name = "txtDetailA1"
        '
        'txtDetailS1
        '
        Me.txtDetailS1.Name = "txtDetailS1"
        '
        'txtDetailQ1
        '
        Me.txtDetailQ1.Name = "txtDetailQ1"
        '
        'txtDetailO1
        '
        Me.txtDetailO1.Name = "txtDetailO1"
        '
        'txtDetailQ5
        '
        Me.txtDetailQ5.Name = "txtDetailQ5"
        '
        'txtDetailJ3
        '
        Me.txtDetailJ3.Name = "txtDetailJ3"
        '
        'txtDetailF1
        '
        Me.txtDetailF1.Name = "txtDetailF1"
        '
        'txtDetailD1
        '
        Me.txtDetailD1.Name = "txtDetailD1"
        '
        'txtDetailP1
        '
        Me.txtDetailP1.Name = "txtDetailP1"
        '
        'txtDetailL1
        '
        Me.txtDetailL1.Name = "txtDetailL1"
        '
        'txtDetailL3
        '
        Me.txtDetailL3.Name = "txtDetailL3"
        '
        'txtDetailD3
        '
        Me.txtDetailD3.Name = "txtDetailD3"
        '
        'txtDetailF3
        '
        Me.txtDetailF3.Name = "txtDetailF3"
        '
        'txtDetailO3
        '
        Me.txtDetailO3.Name = "txtDetailO3"
        '
        'txtDetailJ1
        '
        Me.txtDetailJ1.Name = "txtDetailJ1"
        '
        'txtDetailT1
        '
        Me.txtDetailT1.Name = "txtDetailT1"
        '
        'txtDetailR1
        '
        Me.txtDetailR1.Name = "txtDetailR1"
        '
        'txtDetailS5
        '
        Me.txtDetailS5.Name = "txtDetailS5"
        '
        'txtDetailH1
        '
        Me.txtDetailH1.Name = "txtDetailH1"
        '
        'txtDetailQ3
        '
        Me.txtDetailQ3.Name = "txtDetailQ3"
        '
        'txtDetailS3
        '
        Me.txtDetailS3.Name = "txtDetailS3"
        '
        'txtDetailK3
        '
        Me.txtDetailK3.Name = "txtDetailK3"
        '
        'txtDetailE3
        '
        Me.txtDetailE3.Name = "txtDetailE3"
        '
        'txtDetailG3
        '
        Me.txtDetailG3.Name = "txtDetailG3"
        '
        'txtDetailI3
        '
        Me.txtDetailI3.Name = "txtDetailI3"
        '
        'txtDetailA3
        '
        Me.txtDetailA3.Name = "txtDetailA3"
        '
        'txtDetailB3
        '
        Me.txtDetailB3.Name = "txtDetailB3"
        '
        'txtDetailC3
        '
        Me.txtDetailC3.Name = "txtDetailC3"
        '
        'cboDetailC3
        '
        Me.cboDetailC3.Name = "cboDetailC3"
        Me.cboDetailC3.Size = New System.Drawing.Size(109, 20)
        '
        'cboDetailH2
        '
        Me.cboDetailH2.Name = "cboDetailH2"
        Me.cboDetailH2.Size = New System.Drawing.Size(70, 20)
        '
        'txtDetailD5
        '
        Me.txtDetailD5.Name = "txtDetailD5"
        '
        'cboDetailC2
        '
        Me.cboDetailC2.Name = "cboDetailC2"
        Me.cboDetailC2.Size = New System.Drawing.Size(109, 20)
        '
        'cboDetailF2
        '
        Me.cboDetailF2.Name = "cboDetailF2"
        Me.cboDetailF2.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailG2
        '
        Me.cboDetailG2.Name = "cboDetailG2"
        Me.cboDetailG2.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailE2
        '
        Me.cboDetailE2.Name = "cboDetailE2"
        Me.cboDetailE2.Size = New System.Drawing.Size(70, 20)
        '
        'cboDetailR2
        '
        Me.cboDetailR2.Name = "cboDetailR2"
        Me.cboDetailR2.Size = New System.Drawing.Size(80, 20)
        '
        'cboDetailT2
        '
        Me.cboDetailT2.Name = "cboDetailT2"
        Me.cboDetailT2.Size = New System.Drawing.Size(90, 20)
        '
        'cboDetailQ2
        '
        Me.cboDetailQ2.Name = "cboDetailQ2"
        Me.cboDetailQ2.Size = New System.Drawing.Size(80, 20)
        '
        'cboDetailS2
        '
        Me.cboDetailS2.Name = "cboDetailS2"
        Me.cboDetailS2.Size = New System.Drawing.Size(90, 20)
        '
        'txtDetailS6
        '
        Me.txtDetailS6.Name = "txtDetailS6"
        '
        'txtDetailQ6
        '
        Me.txtDetailQ6.Name = "txtDetailQ6"
        '
        'txtDetailO6
        '
        Me.txtDetailO6.Name = "txtDetailO6"
        '
        'txtDetailK6
        '
        Me.txtDetailK6.Name = "txtDetailK6"
        '
        'txtDetailF5
        '
        Me.txtDetailF5.Name = "txtDetailF5"
        '
        'txtDetailI6
        '
        Me.txtDetailI6.Name = "txtDetailI6"
        '
        'txtDetailG6
        '
        Me.txtDetailG6.Name = "txtDetailG6"
        '
        'cboDetailR1
        '
        Me.cboDetailR1.Name = "cboDetailR1"
        Me.cboDetailR1.Size = New System.Drawing.Size(80, 20)
        '
        'txtDetailE6
        '
        Me.txtDetailE6.Name = "txtDetailE6"
        '
        'txtDetailC6
        '
        Me.txtDetailC6.Name = "txtDetailC6"
        '
        'txtDetailB6
        '
        Me.txtDetailB6.Name = "txtDetailB6"
        '
        'txtDetailA6
        '
        Me.txtDetailA6.Name = "txtDetailA6"
        '
        'txtDetailT5
        '
        Me.txtDetailT5.Name = "txtDetailT5"
        '
        'txtDetailR5
        '
        Me.txtDetailR5.Name = "txtDetailR5"
        '
        'txtDetailP5
        '
        Me.txtDetailP5.Name = "txtDetailP5"
        '
        'txtDetailL5
        '
        Me.txtDetailL5.Name = "txtDetailL5"
        '
        'txtDetailJ5
        '
        Me.txtDetailJ5.Name = "txtDetailJ5"
        '
        'txtDetailH5
        '
        Me.txtDetailH5.Name = "txtDetailH5"
        '
        'FrmReturnCorrect
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(1002, 704)
        Me.MinimizeBox = True
        Me.Name = "FrmReturnCorrect"
        Me.Text = "返品明細"
        Me.ctlPanel.ResumeLayout(False)
        Me.grpWhere.ResumeLayout(False)
        Me.grpDetails.ResumeLayout(False)
        Me.grpList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
