Partial Class FrmOrderOtherDetailList
    Inherits GalnoVex.FrmBaseDetailList

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmOrderOtherDetailList))
        Me.grpHead.SuspendLayout()
        Me.ctlGamen.SuspendLayout()
        Me.grpList.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtColH7
        '
        Me.txtColH7.Name = "txtColH7"
        '
        'txtColL8
        '
        Me.txtColL8.Name = "txtColL8"
        '
        'txtColJ8
        '
        Me.txtColJ8.Name = "txtColJ8"
        '
        'txtColE5
        '
        Me.txtColE5.Name = "txtColE5"
        '
        'txtColD7
        '
        Me.txtColD7.Name = "txtColD7"
        '
        'txtColE7
        '
        Me.txtColE7.Name = "txtColE7"
        '
        'txtColE6
        '
        Me.txtColE6.Name = "txtColE6"
        '
        'txtColE4
        '
        Me.txtColE4.Name = "txtColE4"
        '
        'txtColE3
        '
        Me.txtColE3.Name = "txtColE3"
        '
        'txtColD2
        '
        Me.txtColD2.Name = "txtColD2"
        '
        'txtColD1
        '
        Me.txtColD1.Name = "txtColD1"
        '
        'txtColE1
        '
        Me.txtColE1.Name = "txtColE1"
        '
        'txtColE2
        '
        Me.txtColE2.Name = "txtColE2"
        '
        'txtColD3
        '
        Me.txtColD3.Name = "txtColD3"
        '
        'txtColD4
        '
        Me.txtColD4.Name = "txtColD4"
        '
        'txtColD6
        '
        Me.txtColD6.Name = "txtColD6"
        '
        'txtColD5
        '
        Me.txtColD5.Name = "txtColD5"
        '
        'txtColE8
        '
        Me.txtColE8.Name = "txtColE8"
        '
        'txtColD8
        '
        Me.txtColD8.Name = "txtColD8"
        '
        'txtColA8
        '
        Me.txtColA8.Name = "txtColA8"
        '
        'txtColH5
        '
        Me.txtColH5.Name = "txtColH5"
        '
        'txtColF5
        '
        Me.txtColF5.Name = "txtColF5"
        '
        'txtColJ6
        '
        Me.txtColJ6.Name = "txtColJ6"
        '
        'txtColC8
        '
        Me.txtColC8.Name = "txtColC8"
        '
        'txtColL6
        '
        Me.txtColL6.Name = "txtColL6"
        '
        'txtColC5
        '
        Me.txtColC5.Name = "txtColC5"
        '
        'txtColC7
        '
        Me.txtColC7.Name = "txtColC7"
        '
        'txtColA7
        '
        Me.txtColA7.Name = "txtColA7"
        '
        'txtColC6
        '
        Me.txtColC6.Name = "txtColC6"
        '
        'txtColB7
        '
        Me.txtColB7.Name = "txtColB7"
        Me.txtColB7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtColA6
        '
        Me.txtColA6.Name = "txtColA6"
        '
        'txtColA5
        '
        Me.txtColA5.Name = "txtColA5"
        '
        'txtColC4
        '
        Me.txtColC4.Name = "txtColC4"
        '
        'txtColA4
        '
        Me.txtColA4.Name = "txtColA4"
        '
        'txtColH6
        '
        Me.txtColH6.Name = "txtColH6"
        '
        'txtColJ4
        '
        Me.txtColJ4.Name = "txtColJ4"
        '
        'txtColL4
        '
        Me.txtColL4.Name = "txtColL4"
        '
        'txtColH3
        '
        Me.txtColH3.Name = "txtColH3"
        '
        'txtColF3
        '
        Me.txtColF3.Name = "txtColF3"
        '
        'txtColB4
        '
        Me.txtColB4.Name = "txtColB4"
        Me.txtColB4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtColJ2
        '
        Me.txtColJ2.Name = "txtColJ2"
        '
        'txtColL2
        '
        Me.txtColL2.Name = "txtColL2"
        '
        'txtColJ1
        '
        Me.txtColJ1.Name = "txtColJ1"
        '
        'txtColH1
        '
        Me.txtColH1.Name = "txtColH1"
        '
        'txtColF1
        '
        Me.txtColF1.Name = "txtColF1"
        '
        'txtColG1
        '
        Me.txtColG1.Name = "txtColG1"
        '
        'txtColI1
        '
        Me.txtColI1.Name = "txtColI1"
        '
        'txtColC3
        '
        Me.txtColC3.Name = "txtColC3"
        '
        'txtColL1
        '
        Me.txtColL1.Name = "txtColL1"
        '
        'txtColK1
        '
        Me.txtColK1.Name = "txtColK1"
        '
        'txtColK2
        '
        Me.txtColK2.Name = "txtColK2"
        '
        'txtColA3
        '
        Me.txtColA3.Name = "txtColA3"
        '
        'txtColF2
        '
        Me.txtColF2.Name = "txtColF2"
        '
        'txtColC2
        '
        Me.txtColC2.Name = "txtColC2"
        '
        'txtColH2
        '
        Me.txtColH2.Name = "txtColH2"
        '
        'txtColG2
        '
        Me.txtColG2.Name = "txtColG2"
        '
        'txtColI2
        '
        Me.txtColI2.Name = "txtColI2"
        '
        'txtColL3
        '
        Me.txtColL3.Name = "txtColL3"
        '
        'txtColJ3
        '
        Me.txtColJ3.Name = "txtColJ3"
        '
        'txtColI3
        '
        Me.txtColI3.Name = "txtColI3"
        '
        'txtColG3
        '
        Me.txtColG3.Name = "txtColG3"
        '
        'txtColK3
        '
        Me.txtColK3.Name = "txtColK3"
        '
        'txtColH4
        '
        Me.txtColH4.Name = "txtColH4"
        '
        'txtColK4
        '
        Me.txtColK4.Name = "txtColK4"
        '
        'txtColF4
        '
        Me.txtColF4.Name = "txtColF4"
        '
        'txtColG4
        '
        Me.txtColG4.Name = "txtColG4"
        '
        'txtColI4
        '
        Me.txtColI4.Name = "txtColI4"
        '
        'txtColK6
        '
        Me.txtColK6.Name = "txtColK6"
        '
        'txtColL7
        '
        Me.txtColL7.Name = "txtColL7"
        '
        'txtColF6
        '
        Me.txtColF6.Name = "txtColF6"
        '
        'txtColG6
        '
        Me.txtColG6.Name = "txtColG6"
        '
        'txtColA2
        '
        Me.txtColA2.Name = "txtColA2"
        '
        'txtColI6
        '
        Me.txtColI6.Name = "txtColI6"
        '
        'txtColJ7
        '
        Me.txtColJ7.Name = "txtColJ7"
        '
        'txtColI7
        '
        Me.txtColI7.Name = "txtColI7"
        '
        'txtColG7
        '
        Me.txtColG7.Name = "txtColG7"
        '
        'txtColK7
        '
        Me.txtColK7.Name = "txtColK7"
        '
        'txtColL5
        '
        Me.txtColL5.Name = "txtColL5"
        '
        'txtColJ5
        '
        Me.txtColJ5.Name = "txtColJ5"
        '
        'txtColI5
        '
        Me.txtColI5.Name = "txtColI5"
        '
        'txtColG5
        '
        Me.txtColG5.Name = "txtColG5"
        '
        'txtColK5
        '
        Me.txtColK5.Name = "txtColK5"
        '
        'txtColF8
        '
        Me.txtColF8.Name = "txtColF8"
        '
        'txtColH8
        '
        Me.txtColH8.Name = "txtColH8"
        '
        'txtColK8
        '
        Me.txtColK8.Name = "txtColK8"
        '
        'txtColG8
        '
        Me.txtColG8.Name = "txtColG8"
        '
        'txtColI8
        '
        Me.txtColI8.Name = "txtColI8"
        '
        'txtColT8
        '
        Me.txtColT8.Name = "txtColT8"
        '
        'txtColB2
        '
        Me.txtColB2.Name = "txtColB2"
        Me.txtColB2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtColN7
        '
        Me.txtColN7.Name = "txtColN7"
        '
        'txtColP7
        '
        Me.txtColP7.Name = "txtColP7"
        '
        'txtColP5
        '
        Me.txtColP5.Name = "txtColP5"
        '
        'txtColN5
        '
        Me.txtColN5.Name = "txtColN5"
        '
        'txtColT3
        '
        Me.txtColT3.Name = "txtColT3"
        '
        'txtColP3
        '
        Me.txtColP3.Name = "txtColP3"
        '
        'txtColN3
        '
        Me.txtColN3.Name = "txtColN3"
        '
        'txtColP2
        '
        Me.txtColP2.Name = "txtColP2"
        '
        'txtColN1
        '
        Me.txtColN1.Name = "txtColN1"
        '
        'txtColM1
        '
        Me.txtColM1.Name = "txtColM1"
        '
        'txtColP1
        '
        Me.txtColP1.Name = "txtColP1"
        '
        'txtColO1
        '
        Me.txtColO1.Name = "txtColO1"
        '
        'txtColQ1
        '
        Me.txtColQ1.Name = "txtColQ1"
        '
        'txtColT1
        '
        Me.txtColT1.Name = "txtColT1"
        '
        'txtColS1
        '
        Me.txtColS1.Name = "txtColS1"
        '
        'txtColC1
        '
        Me.txtColC1.Name = "txtColC1"
        '
        'txtColN2
        '
        Me.txtColN2.Name = "txtColN2"
        '
        'txtColQ2
        '
        Me.txtColQ2.Name = "txtColQ2"
        '
        'txtColT2
        '
        Me.txtColT2.Name = "txtColT2"
        '
        'txtColO2
        '
        Me.txtColO2.Name = "txtColO2"
        '
        'txtColS2
        '
        Me.txtColS2.Name = "txtColS2"
        '
        'txtColM2
        '
        Me.txtColM2.Name = "txtColM2"
        '
        'txtColO3
        '
        Me.txtColO3.Name = "txtColO3"
        '
        'txtColM3
        '
        Me.txtColM3.Name = "txtColM3"
        '
        'txtColS3
        '
        Me.txtColS3.Name = "txtColS3"
        '
        'txtColQ3
        '
        Me.txtColQ3.Name = "txtColQ3"
        '
        'txtColN4
        '
        Me.txtColN4.Name = "txtColN4"
        '
        'txtColP4
        '
        Me.txtColP4.Name = "txtColP4"
        '
        'txtColM4
        '
        Me.txtColM4.Name = "txtColM4"
        '
        'txtColO4
        '
        Me.txtColO4.Name = "txtColO4"
        '
        'txtColT4
        '
        Me.txtColT4.Name = "txtColT4"
        '
        'txtColQ4
        '
        Me.txtColQ4.Name = "txtColQ4"
        '
        'txtColS4
        '
        Me.txtColS4.Name = "txtColS4"
        '
        'txtColT5
        '
        Me.txtColT5.Name = "txtColT5"
        '
        'txtColN6
        '
        Me.txtColN6.Name = "txtColN6"
        '
        'txtColP6
        '
        Me.txtColP6.Name = "txtColP6"
        '
        'txtColM6
        '
        Me.txtColM6.Name = "txtColM6"
        '
        'txtColB5
        '
        Me.txtColB5.Name = "txtColB5"
        Me.txtColB5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtColO6
        '
        Me.txtColO6.Name = "txtColO6"
        '
        'txtColT6
        '
        Me.txtColT6.Name = "txtColT6"
        '
        'txtColO5
        '
        Me.txtColO5.Name = "txtColO5"
        '
        'txtColM7
        '
        Me.txtColM7.Name = "txtColM7"
        '
        'txtColS6
        '
        Me.txtColS6.Name = "txtColS6"
        '
        'txtColO7
        '
        Me.txtColO7.Name = "txtColO7"
        '
        'txtColT7
        '
        Me.txtColT7.Name = "txtColT7"
        '
        'txtColS7
        '
        Me.txtColS7.Name = "txtColS7"
        '
        'txtColQ7
        '
        Me.txtColQ7.Name = "txtColQ7"
        '
        'txtColQ6
        '
        Me.txtColQ6.Name = "txtColQ6"
        '
        'txtColM5
        '
        Me.txtColM5.Name = "txtColM5"
        '
        'txtColS5
        '
        Me.txtColS5.Name = "txtColS5"
        '
        'txtColQ5
        '
        Me.txtColQ5.Name = "txtColQ5"
        '
        'txtColP8
        '
        Me.txtColP8.Name = "txtColP8"
        '
        'txtColQ8
        '
        Me.txtColQ8.Name = "txtColQ8"
        '
        'txtColS8
        '
        Me.txtColS8.Name = "txtColS8"
        '
        'txtColO8
        '
        Me.txtColO8.Name = "txtColO8"
        '
        'txtColN8
        '
        Me.txtColN8.Name = "txtColN8"
        '
        'txtColM8
        '
        Me.txtColM8.Name = "txtColM8"
        '
        'txtColB8
        '
        Me.txtColB8.Name = "txtColB8"
        Me.txtColB8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHeadColI1
        '
        Me.txtHeadColI1.Name = "txtHeadColI1"
        '
        'txtHeadColF1
        '
        Me.txtHeadColF1.Name = "txtHeadColF1"
        Me.txtHeadColF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtHeadColJ1
        '
        Me.txtHeadColJ1.Name = "txtHeadColJ1"
        Me.txtHeadColJ1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHeadColH1
        '
        Me.txtHeadColH1.Name = "txtHeadColH1"
        Me.txtHeadColH1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtHeadColG1
        '
        Me.txtHeadColG1.Name = "txtHeadColG1"
        Me.txtHeadColG1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtHeadColE1
        '
        Me.txtHeadColE1.Name = "txtHeadColE1"
        Me.txtHeadColE1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtHeadColD1
        '
        Me.txtHeadColD1.Name = "txtHeadColD1"
        Me.txtHeadColD1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtHeadColC1
        '
        Me.txtHeadColC1.Name = "txtHeadColC1"
        '
        'txtHeadColB1
        '
        Me.txtHeadColB1.Name = "txtHeadColB1"
        '
        'txtHeadColA1
        '
        Me.txtHeadColA1.Name = "txtHeadColA1"
        '
        'txtHeadColK1
        '
        Me.txtHeadColK1.BackColor = System.Drawing.SystemColors.Control
        Me.txtHeadColK1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHeadColK1.Name = "txtHeadColK1"
        '
        'grpHead
        '
        Me.grpHead.Name = "grpHead"
        '
        'txtColB6
        '
        Me.txtColB6.Name = "txtColB6"
        Me.txtColB6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtColR1
        '
        Me.txtColR1.Name = "txtColR1"
        '
        'txtColR2
        '
        Me.txtColR2.Name = "txtColR2"
        '
        'txtColR3
        '
        Me.txtColR3.Name = "txtColR3"
        '
        'txtColR4
        '
        Me.txtColR4.Name = "txtColR4"
        '
        'txtColR5
        '
        Me.txtColR5.Name = "txtColR5"
        '
        'txtColR7
        '
        Me.txtColR7.Name = "txtColR7"
        '
        'txtColR8
        '
        Me.txtColR8.Name = "txtColR8"
        '
        'txtColR6
        '
        Me.txtColR6.Name = "txtColR6"
        '
        'txtColB3
        '
        Me.txtColB3.Name = "txtColB3"
        Me.txtColB3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ctlImageList1
        '
        Me.ctlImageList1.ImageStream = CType(resources.GetObject("ctlImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'ctlToolBer_Exit
        '
        Me.ctlToolBer_Exit.Name = "ctlToolBer_Exit"
        Me.ctlToolBer_Exit.Size = New System.Drawing.Size(50, 55)
        '
        'ctlGamen
        '
        Me.ctlGamen.Name = "ctlGamen"
        '
        'grpList
        '
        Me.grpList.Name = "grpList"
        '
        'picBefore
        '
        Me.picBefore.Name = "picBefore"
        '
        'lblPaging
        '
        Me.lblPaging.Name = "lblPaging"
        '
        'txtPageNow
        '
        Me.txtPageNow.Name = "txtPageNow"
        '
        'picNext
        '
        Me.picNext.Name = "picNext"
        '
        'txtPageMax
        '
        Me.txtPageMax.Name = "txtPageMax"
        '
        'lblHead9
        '
        Me.lblHead9.Name = "lblHead9"
        '
        'lblHead6
        '
        Me.lblHead6.Name = "lblHead6"
        '
        'lblHead7
        '
        Me.lblHead7.Name = "lblHead7"
        '
        'lblHead5
        '
        Me.lblHead5.Name = "lblHead5"
        '
        'lblHead10
        '
        Me.lblHead10.Name = "lblHead10"
        '
        'lblHead8
        '
        Me.lblHead8.Name = "lblHead8"
        '
        'cboColR5
        '
        Me.cboColR5.Name = "cboColR5"
        Me.cboColR5.Size = New System.Drawing.Size(88, 20)
        '
        'lblHead4
        '
        Me.lblHead4.Name = "lblHead4"
        '
        'lblHead3
        '
        Me.lblHead3.Name = "lblHead3"
        '
        'lblHead2
        '
        Me.lblHead2.Name = "lblHead2"
        '
        'lblHead1
        '
        Me.lblHead1.Name = "lblHead1"
        '
        'lblHead11
        '
        Me.lblHead11.Name = "lblHead11"
        '
        'cboColR8
        '
        Me.cboColR8.Name = "cboColR8"
        Me.cboColR8.Size = New System.Drawing.Size(88, 20)
        '
        'cboColR4
        '
        Me.cboColR4.Name = "cboColR4"
        Me.cboColR4.Size = New System.Drawing.Size(88, 20)
        '
        'cboColR3
        '
        Me.cboColR3.Name = "cboColR3"
        Me.cboColR3.Size = New System.Drawing.Size(88, 20)
        '
        'cboColR2
        '
        Me.cboColR2.Name = "cboColR2"
        Me.cboColR2.Size = New System.Drawing.Size(88, 20)
        '
        'cboColR1
        '
        Me.cboColR1.Name = "cboColR1"
        Me.cboColR1.Size = New System.Drawing.Size(88, 20)
        '
        'txtColB1
        '
        Me.txtColB1.Name = "txtColB1"
        Me.txtColB1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtColA1
        '
        Me.txtColA1.Name = "txtColA1"
        '
        'lblColA
        '
        Me.lblColA.Name = "lblColA"
        '
        'lblColB
        '
        Me.lblColB.Name = "lblColB"
        '
        'lblColC
        '
        Me.lblColC.Name = "lblColC"
        '
        'lblColD
        '
        Me.lblColD.Name = "lblColD"
        '
        'txtColF7
        '
        Me.txtColF7.Name = "txtColF7"
        '
        'lblColE
        '
        Me.lblColE.Name = "lblColE"
        '
        'lblColF
        '
        Me.lblColF.Name = "lblColF"
        '
        'lblColG
        '
        Me.lblColG.Name = "lblColG"
        '
        'lblColH
        '
        Me.lblColH.Name = "lblColH"
        '
        'lblColJ
        '
        Me.lblColJ.Name = "lblColJ"
        '
        'lblColI
        '
        Me.lblColI.Name = "lblColI"
        '
        'lblColK
        '
        Me.lblColK.Name = "lblColK"
        '
        'lblColL
        '
        Me.lblColL.Name = "lblColL"
        '
        'lblColN
        '
        Me.lblColN.Name = "lblColN"
        '
        'lblColM
        '
        Me.lblColM.Name = "lblColM"
        '
        'cboColR7
        '
        Me.cboColR7.Name = "cboColR7"
        Me.cboColR7.Size = New System.Drawing.Size(88, 20)
        '
        'lblColP
        '
        Me.lblColP.Name = "lblColP"
        '
        'lblColO
        '
        Me.lblColO.Name = "lblColO"
        '
        'lblColQ
        '
        Me.lblColQ.Name = "lblColQ"
        '
        'lblColR
        '
        Me.lblColR.Name = "lblColR"
        '
        'lblColS
        '
        Me.lblColS.Name = "lblColS"
        '
        'lblColT
        '
        Me.lblColT.Name = "lblColT"
        '
        'cboColR6
        '
        Me.cboColR6.Name = "cboColR6"
        Me.cboColR6.Size = New System.Drawing.Size(88, 20)
        '
        'FrmOrderOtherDetailList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(1006, 603)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmOrderOtherDetailList"
        Me.grpHead.ResumeLayout(False)
        Me.ctlGamen.ResumeLayout(False)
        Me.grpList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
