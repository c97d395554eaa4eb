Partial Class FrmReturnList
    Inherits GarleDex.frmBaseList

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmReturnList))
        Me.grpList.SuspendLayout()
        Me.ctlGamen.SuspendLayout()
        Me.GrpWhereAdd.SuspendLayout()
        Me.GrpWhereDate.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtColG8
        '
        Me.txtColG8.FormatText = "###,###,###.##"
        Me.txtColG8.Name = "txtColG8"
        Me.txtColG8.Text = ""
        '
        'txtColB5
        '
        Me.txtColB5.Name = "txtColB5"
        '
        'txtColB4
        '
        Me.txtColB4.Name = "txtColB4"
        '
        'txtColB6
        '
        Me.txtColB6.Name = "txtColB6"
        '
        'txtColB3
        '
        Me.txtColB3.Name = "txtColB3"
        '
        'txtColB2
        '
        Me.txtColB2.Name = "txtColB2"
        '
        'txtColB15
        '
        Me.txtColB15.Name = "txtColB15"
        '
        'txtColB14
        '
        Me.txtColB14.Name = "txtColB14"
        '
        'txtColB13
        '
        Me.txtColB13.Name = "txtColB13"
        '
        'txtColB12
        '
        Me.txtColB12.Name = "txtColB12"
        '
        'txtColB11
        '
        Me.txtColB11.Name = "txtColB11"
        '
        'txtColB10
        '
        Me.txtColB10.Name = "txtColB10"
        '
        'txtColB1
        '
        Me.txtColB1.Name = "txtColB1"
        '
        'lblColK
        '
        Me.lblColK.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColK.Location = New System.Drawing.Point(872, 16)
        Me.lblColK.Name = "lblColK"
        Me.lblColK.Size = New System.Drawing.Size(96, 21)
        '
        'txtColB7
        '
        Me.txtColB7.Name = "txtColB7"
        '
        'lblColJ
        '
        Me.lblColJ.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColJ.Location = New System.Drawing.Point(776, 16)
        Me.lblColJ.Name = "lblColJ"
        Me.lblColJ.Size = New System.Drawing.Size(96, 21)
        '
        'txtColB8
        '
        Me.txtColB8.Name = "txtColB8"
        '
        'lblColI
        '
        Me.lblColI.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColI.Location = New System.Drawing.Point(680, 16)
        Me.lblColI.Name = "lblColI"
        Me.lblColI.Size = New System.Drawing.Size(96, 20)
        '
        'lblColH
        '
        Me.lblColH.Name = "lblColH"
        Me.lblColH.Size = New System.Drawing.Size(101, 21)
        '
        'lblColG
        '
        Me.lblColG.Name = "lblColG"
        '
        'txtColB9
        '
        Me.txtColB9.Name = "txtColB9"
        '
        'lblColF
        '
        Me.lblColF.Name = "lblColF"
        '
        'lblColE
        '
        Me.lblColE.Name = "lblColE"
        '
        'txtColC1
        '
        Me.txtColC1.Name = "txtColC1"
        '
        'lblColD
        '
        Me.lblColD.Name = "lblColD"
        '
        'txtColC10
        '
        Me.txtColC10.Name = "txtColC10"
        '
        'txtColD10
        '
        Me.txtColD10.Name = "txtColD10"
        '
        'txtColD11
        '
        Me.txtColD11.Name = "txtColD11"
        '
        'txtColD12
        '
        Me.txtColD12.Name = "txtColD12"
        '
        'txtColD13
        '
        Me.txtColD13.Name = "txtColD13"
        '
        'lblColC
        '
        Me.lblColC.Name = "lblColC"
        '
        'lblColB
        '
        Me.lblColB.Name = "lblColB"
        '
        'lblColA
        '
        Me.lblColA.Name = "lblColA"
        '
        'txtPageMax
        '
        Me.txtPageMax.Name = "txtPageMax"
        '
        'picNext
        '
        Me.picNext.Name = "picNext"
        '
        'txtPageNow
        '
        Me.txtPageNow.Name = "txtPageNow"
        '
        'lblPaging
        '
        Me.lblPaging.Name = "lblPaging"
        '
        'picBefore
        '
        Me.picBefore.Name = "picBefore"
        '
        'txtColD14
        '
        Me.txtColD14.Name = "txtColD14"
        '
        'txtColD15
        '
        Me.txtColD15.Name = "txtColD15"
        '
        'txtColD2
        '
        Me.txtColD2.Name = "txtColD2"
        '
        'txtColD3
        '
        Me.txtColD3.Name = "txtColD3"
        '
        'txtColD4
        '
        Me.txtColD4.Name = "txtColD4"
        '
        'txtColD5
        '
        Me.txtColD5.Name = "txtColD5"
        '
        'txtColD6
        '
        Me.txtColD6.Name = "txtColD6"
        '
        'txtColD7
        '
        Me.txtColD7.Name = "txtColD7"
        '
        'txtColD8
        '
        Me.txtColD8.Name = "txtColD8"
        '
        'txtColD9
        '
        Me.txtColD9.Name = "txtColD9"
        '
        'txtColE1
        '
        Me.txtColE1.FormatText = "###,###,###.##"
        Me.txtColE1.Name = "txtColE1"
        Me.txtColE1.Text = ""
        '
        'txtColE10
        '
        Me.txtColE10.FormatText = "###,###,###.##"
        Me.txtColE10.Name = "txtColE10"
        Me.txtColE10.Text = ""
        '
        'txtColE11
        '
        Me.txtColE11.FormatText = "###,###,###.##"
        Me.txtColE11.Name = "txtColE11"
        Me.txtColE11.Text = ""
        '
        'txtColE12
        '
        Me.txtColE12.FormatText = "###,###,###.##"
        Me.txtColE12.Name = "txtColE12"
        Me.txtColE12.Text = ""
        '
        'txtColE13
        '
        Me.txtColE13.FormatText = "###,###,###.##"
        Me.txtColE13.Name = "txtColE13"
        Me.txtColE13.Text = ""
        '
        'txtColE14
        '
        Me.txtColE14.FormatText = "###,###,###.##"
        Me.txtColE14.Name = "txtColE14"
        Me.txtColE14.Text = ""
        '
        'txtColE15
        '
        Me.txtColE15.FormatText = "###,###,###.##"
        Me.txtColE15.Name = "txtColE15"
        Me.txtColE15.Text = ""
        '
        'txtColE2
        '
        Me.txtColE2.FormatText = "###,###,###.##"
        Me.txtColE2.Name = "txtColE2"
        Me.txtColE2.Text = ""
        '
        'txtColE3
        '
        Me.txtColE3.FormatText = "###,###,###.##"
        Me.txtColE3.Name = "txtColE3"
        Me.txtColE3.Text = ""
        '
        'txtColE4
        '
        Me.txtColE4.FormatText = "###,###,###.##"
        Me.txtColE4.Name = "txtColE4"
        Me.txtColE4.Text = ""
        '
        'txtColE5
        '
        Me.txtColE5.FormatText = "###,###,###.##"
        Me.txtColE5.Name = "txtColE5"
        Me.txtColE5.Text = ""
        '
        'txtColE6
        '
        Me.txtColE6.FormatText = "###,###,###.##"
        Me.txtColE6.Name = "txtColE6"
        Me.txtColE6.Text = ""
        '
        'txtColE7
        '
        Me.txtColE7.FormatText = "###,###,###.##"
        Me.txtColE7.Name = "txtColE7"
        Me.txtColE7.Text = ""
        '
        'txtColE8
        '
        Me.txtColE8.FormatText = "###,###,###.##"
        Me.txtColE8.Name = "txtColE8"
        Me.txtColE8.Text = ""
        '
        'txtColE9
        '
        Me.txtColE9.FormatText = "###,###,###.##"
        Me.txtColE9.Name = "txtColE9"
        Me.txtColE9.Text = ""
        '
        'txtColF1
        '
        Me.txtColF1.FormatText = "###,###,###.##"
        Me.txtColF1.Name = "txtColF1"
        Me.txtColF1.Text = ""
        '
        'txtColF10
        '
        Me.txtColF10.FormatText = "###,###,###.##"
        Me.txtColF10.Name = "txtColF10"
        Me.txtColF10.Text = ""
        '
        'txtColF11
        '
        Me.txtColF11.FormatText = "###,###,###.##"
        Me.txtColF11.Name = "txtColF11"
        Me.txtColF11.Text = ""
        '
        'txtColF12
        '
        Me.txtColF12.FormatText = "###,###,###.##"
        Me.txtColF12.Name = "txtColF12"
        Me.txtColF12.Text = ""
        '
        'txtColF13
        '
        Me.txtColF13.FormatText = "###,###,###.##"
        Me.txtColF13.Name = "txtColF13"
        Me.txtColF13.Text = ""
        '
        'txtColF14
        '
        Me.txtColF14.FormatText = "###,###,###.##"
        Me.txtColF14.Name = "txtColF14"
        Me.txtColF14.Text = ""
        '
        'txtColF15
        '
        Me.txtColF15.FormatText = "###,###,###.##"
        Me.txtColF15.Name = "txtColF15"
        Me.txtColF15.Text = ""
        '
        'txtColF2
        '
        Me.txtColF2.FormatText = "###,###,###.##"
        Me.txtColF2.Name = "txtColF2"
        Me.txtColF2.Text = ""
        '
        'txtColF3
        '
        Me.txtColF3.FormatText = "###,###,###.##"
        Me.txtColF3.Name = "txtColF3"
        Me.txtColF3.Text = ""
        '
        'txtColF4
        '
        Me.txtColF4.FormatText = "###,###,###.##"
        Me.txtColF4.Name = "txtColF4"
        Me.txtColF4.Text = ""
        '
        'txtColF5
        '
        Me.txtColF5.FormatText = "###,###,###.##"
        Me.txtColF5.Name = "txtColF5"
        Me.txtColF5.Text = ""
        '
        'txtColF6
        '
        Me.txtColF6.FormatText = "###,###,###.##"
        Me.txtColF6.Name = "txtColF6"
        Me.txtColF6.Text = ""
        '
        'txtColF7
        '
        Me.txtColF7.FormatText = "###,###,###.##"
        Me.txtColF7.Name = "txtColF7"
        Me.txtColF7.Text = ""
        '
        'txtColF8
        '
        Me.txtColF8.FormatText = "###,###,###.##"
        Me.txtColF8.Name = "txtColF8"
        Me.txtColF8.Text = ""
        '
        'txtColF9
        '
        Me.txtColF9.FormatText = "###,###,###.##"
        Me.txtColF9.Name = "txtColF9"
        Me.txtColF9.Text = ""
        '
        'txtColG1
        '
        Me.txtColG1.FormatText = "###,###,###.##"
        Me.txtColG1.Name = "txtColG1"
        Me.txtColG1.Text = ""
        '
        'txtColG10
        '
        Me.txtColG10.FormatText = "###,###,###.##"
        Me.txtColG10.Name = "txtColG10"
        Me.txtColG10.Text = ""
        '
        'txtColG11
        '
        Me.txtColG11.FormatText = "###,###,###.##"
        Me.txtColG11.Name = "txtColG11"
        Me.txtColG11.Text = ""
        '
        'txtColG12
        '
        Me.txtColG12.FormatText = "###,###,###.##"
        Me.txtColG12.Name = "txtColG12"
        Me.txtColG12.Text = ""
        '
        'txtColG13
        '
        Me.txtColG13.FormatText = "###,###,###.##"
        Me.txtColG13.Name = "txtColG13"
        Me.txtColG13.Text = ""
        '
        'txtColG14
        '
        Me.txtColG14.FormatText = "###,###,###.##"
        Me.txtColG14.Name = "txtColG14"
        Me.txtColG14.Text = ""
        '
        'txtColG15
        '
        Me.txtColG15.FormatText = "###,###,###.##"
        Me.txtColG15.Name = "txtColG15"
        Me.txtColG15.Text = ""
        '
        'txtColG2
        '
        Me.txtColG2.FormatText = "###,###,###.##"
        Me.txtColG2.Name = "txtColG2"
        Me.txtColG2.Text = ""
        '
        'txtColG3
        '
        Me.txtColG3.FormatText = "###,###,###.##"
        Me.txtColG3.Name = "txtColG3"
        Me.txtColG3.Text = ""
        '
        'txtColG4
        '
        Me.txtColG4.FormatText = "###,###,###.##"
        Me.txtColG4.Name = "txtColG4"
        Me.txtColG4.Text = ""
        '
        'txtColG5
        '
        Me.txtColG5.FormatText = "###,###,###.##"
        Me.txtColG5.Name = "txtColG5"
        Me.txtColG5.Text = ""
        '
        'cboWhere4
        '
        Me.cboWhere4.Name = "cboWhere4"
        Me.cboWhere4.Size = New System.Drawing.Size(144, 20)
        '
        'txtColG6
        '
        Me.txtColG6.FormatText = "###,###,###.##"
        Me.txtColG6.Name = "txtColG6"
        Me.txtColG6.Text = ""
        '
        'lblWhere4
        '
        Me.lblWhere4.Name = "lblWhere4"
        '
        'txtColG7
        '
        Me.txtColG7.FormatText = "###,###,###.##"
        Me.txtColG7.Name = "txtColG7"
        Me.txtColG7.Text = ""
        '
        'txtColD1
        '
        Me.txtColD1.Name = "txtColD1"
        '
        'txtColG9
        '
        Me.txtColG9.FormatText = "###,###,###.##"
        Me.txtColG9.Name = "txtColG9"
        Me.txtColG9.Text = ""
        '
        'txtColH1
        '
        Me.txtColH1.FormatText = "###,###,###.##"
        Me.txtColH1.Name = "txtColH1"
        Me.txtColH1.Size = New System.Drawing.Size(101, 19)
        Me.txtColH1.Text = ""
        '
        'txtColH10
        '
        Me.txtColH10.FormatText = "###,###,###.##"
        Me.txtColH10.Name = "txtColH10"
        Me.txtColH10.Size = New System.Drawing.Size(101, 19)
        Me.txtColH10.Text = ""
        '
        'txtColH11
        '
        Me.txtColH11.FormatText = "###,###,###.##"
        Me.txtColH11.Name = "txtColH11"
        Me.txtColH11.Size = New System.Drawing.Size(101, 19)
        Me.txtColH11.Text = ""
        '
        'txtColH12
        '
        Me.txtColH12.FormatText = "###,###,###.##"
        Me.txtColH12.Name = "txtColH12"
        Me.txtColH12.Size = New System.Drawing.Size(101, 19)
        Me.txtColH12.Text = ""
        '
        'txtColH13
        '
        Me.txtColH13.FormatText = "###,###,###.##"
        Me.txtColH13.Name = "txtColH13"
        Me.txtColH13.Size = New System.Drawing.Size(101, 19)
        Me.txtColH13.Text = ""
        '
        'txtColH14
        '
        Me.txtColH14.FormatText = "###,###,###.##"
        Me.txtColH14.Name = "txtColH14"
        Me.txtColH14.Size = New System.Drawing.Size(101, 19)
        Me.txtColH14.Text = ""
        '
        'txtColH15
        '
        Me.txtColH15.FormatText = "###,###,###.##"
        Me.txtColH15.Name = "txtColH15"
        Me.txtColH15.Size = New System.Drawing.Size(101, 19)
        Me.txtColH15.Text = ""
        '
        'txtColH2
        '
        Me.txtColH2.FormatText = "###,###,###.##"
        Me.txtColH2.Name = "txtColH2"
        Me.txtColH2.Size = New System.Drawing.Size(101, 19)
        Me.txtColH2.Text = ""
        '
        'txtColH3
        '
        Me.txtColH3.FormatText = "###,###,###.##"
        Me.txtColH3.Name = "txtColH3"
        Me.txtColH3.Size = New System.Drawing.Size(101, 19)
        Me.txtColH3.Text = ""
        '
        'txtColH4
        '
        Me.txtColH4.FormatText = "###,###,###.##"
        Me.txtColH4.Name = "txtColH4"
        Me.txtColH4.Size = New System.Drawing.Size(101, 19)
        Me.txtColH4.Text = ""
        '
        'ScrollBar
        '
        Me.ScrollBar.Name = "ScrollBar"
        '
        'txtColH5
        '
        Me.txtColH5.FormatText = "###,###,###.##"
        Me.txtColH5.Name = "txtColH5"
        Me.txtColH5.Size = New System.Drawing.Size(101, 19)
        Me.txtColH5.Text = ""
        '
        'txtColH6
        '
        Me.txtColH6.FormatText = "###,###,###.##"
        Me.txtColH6.Name = "txtColH6"
        Me.txtColH6.Size = New System.Drawing.Size(101, 19)
        Me.txtColH6.Text = ""
        '
        'txtColH7
        '
        Me.txtColH7.FormatText = "###,###,###.##"
        Me.txtColH7.Name = "txtColH7"
        Me.txtColH7.Size = New System.Drawing.Size(101, 19)
        Me.txtColH7.Text = ""
        '
        'txtColH8
        '
        Me.txtColH8.FormatText = "###,###,###.##"
        Me.txtColH8.Name = "txtColH8"
        Me.txtColH8.Size = New System.Drawing.Size(101, 19)
        Me.txtColH8.Text = ""
        '
        'txtColH9
        '
        Me.txtColH9.FormatText = "###,###,###.##"
        Me.txtColH9.Name = "txtColH9"
        Me.txtColH9.Size = New System.Drawing.Size(101, 19)
        Me.txtColH9.Text = ""
        '
        'txtColI1
        '
        Me.txtColI1.FormatText = "###,###,###.##"
        Me.txtColI1.Location = New System.Drawing.Point(680, 37)
        Me.txtColI1.Name = "txtColI1"
        Me.txtColI1.Size = New System.Drawing.Size(96, 19)
        Me.txtColI1.Text = ""
        '
        'txtColI10
        '
        Me.txtColI10.FormatText = "###,###,###.##"
        Me.txtColI10.Location = New System.Drawing.Point(680, 208)
        Me.txtColI10.Name = "txtColI10"
        Me.txtColI10.Size = New System.Drawing.Size(96, 19)
        Me.txtColI10.Text = ""
        '
        'txtColI11
        '
        Me.txtColI11.FormatText = "###,###,###.##"
        Me.txtColI11.Location = New System.Drawing.Point(680, 227)
        Me.txtColI11.Name = "txtColI11"
        Me.txtColI11.Size = New System.Drawing.Size(96, 19)
        Me.txtColI11.Text = ""
        '
        'grpList
        '
        Me.grpList.Name = "grpList"
        '
        'txtColI12
        '
        Me.txtColI12.FormatText = "###,###,###.##"
        Me.txtColI12.Location = New System.Drawing.Point(680, 246)
        Me.txtColI12.Name = "txtColI12"
        Me.txtColI12.Size = New System.Drawing.Size(96, 19)
        Me.txtColI12.Text = ""
        '
        'txtColI13
        '
        Me.txtColI13.FormatText = "###,###,###.##"
        Me.txtColI13.Location = New System.Drawing.Point(680, 265)
        Me.txtColI13.Name = "txtColI13"
        Me.txtColI13.Size = New System.Drawing.Size(96, 19)
        Me.txtColI13.Text = ""
        '
        'txtColI14
        '
        Me.txtColI14.FormatText = "###,###,###.##"
        Me.txtColI14.Location = New System.Drawing.Point(680, 284)
        Me.txtColI14.Name = "txtColI14"
        Me.txtColI14.Size = New System.Drawing.Size(96, 19)
        Me.txtColI14.Text = ""
        '
        'txtColI15
        '
        Me.txtColI15.FormatText = "###,###,###.##"
        Me.txtColI15.Location = New System.Drawing.Point(680, 302)
        Me.txtColI15.Name = "txtColI15"
        Me.txtColI15.Size = New System.Drawing.Size(96, 19)
        Me.txtColI15.Text = ""
        '
        'txtColI2
        '
        Me.txtColI2.FormatText = "###,###,###.##"
        Me.txtColI2.Location = New System.Drawing.Point(680, 56)
        Me.txtColI2.Name = "txtColI2"
        Me.txtColI2.Size = New System.Drawing.Size(96, 19)
        Me.txtColI2.Text = ""
        '
        'txtColI3
        '
        Me.txtColI3.FormatText = "###,###,###.##"
        Me.txtColI3.Location = New System.Drawing.Point(680, 75)
        Me.txtColI3.Name = "txtColI3"
        Me.txtColI3.Size = New System.Drawing.Size(96, 19)
        Me.txtColI3.Text = ""
        '
        'txtColI4
        '
        Me.txtColI4.FormatText = "###,###,###.##"
        Me.txtColI4.Location = New System.Drawing.Point(680, 94)
        Me.txtColI4.Name = "txtColI4"
        Me.txtColI4.Size = New System.Drawing.Size(96, 19)
        Me.txtColI4.Text = ""
        '
        'txtColI5
        '
        Me.txtColI5.FormatText = "###,###,###.##"
        Me.txtColI5.Location = New System.Drawing.Point(680, 113)
        Me.txtColI5.Name = "txtColI5"
        Me.txtColI5.Size = New System.Drawing.Size(96, 19)
        Me.txtColI5.Text = ""
        '
        'txtColI6
        '
        Me.txtColI6.Location = New System.Drawing.Point(680, 132)
        Me.txtColI6.Name = "txtColI6"
        Me.txtColI6.Size = New System.Drawing.Size(96, 19)
        '
        'txtColI7
        '
        Me.txtColI7.FormatText = "###,###,###.##"
        Me.txtColI7.Location = New System.Drawing.Point(680, 151)
        Me.txtColI7.Name = "txtColI7"
        Me.txtColI7.Size = New System.Drawing.Size(96, 19)
        Me.txtColI7.Text = ""
        '
        'Label1
        '
        Me.Label1.Name = "Label1"
        '
        'txtColI8
        '
        Me.txtColI8.FormatText = "###,###,###.##"
        Me.txtColI8.Location = New System.Drawing.Point(680, 170)
        Me.txtColI8.Name = "txtColI8"
        Me.txtColI8.Size = New System.Drawing.Size(96, 19)
        Me.txtColI8.Text = ""
        '
        'txtColI9
        '
        Me.txtColI9.FormatText = "###,###,###.##"
        Me.txtColI9.Location = New System.Drawing.Point(680, 189)
        Me.txtColI9.Name = "txtColI9"
        Me.txtColI9.Size = New System.Drawing.Size(96, 19)
        Me.txtColI9.Text = ""
        '
        'txtColJ1
        '
        Me.txtColJ1.FormatText = "###,###,###.##"
        Me.txtColJ1.Location = New System.Drawing.Point(776, 37)
        Me.txtColJ1.Name = "txtColJ1"
        Me.txtColJ1.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ1.Text = ""
        '
        'txtColJ10
        '
        Me.txtColJ10.FormatText = "###,###,###.##"
        Me.txtColJ10.Location = New System.Drawing.Point(776, 208)
        Me.txtColJ10.Name = "txtColJ10"
        Me.txtColJ10.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ10.Text = ""
        '
        'txtColJ11
        '
        Me.txtColJ11.FormatText = "###,###,###.##"
        Me.txtColJ11.Location = New System.Drawing.Point(776, 227)
        Me.txtColJ11.Name = "txtColJ11"
        Me.txtColJ11.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ11.Text = ""
        '
        'txtColJ12
        '
        Me.txtColJ12.FormatText = "###,###,###.##"
        Me.txtColJ12.Location = New System.Drawing.Point(776, 246)
        Me.txtColJ12.Name = "txtColJ12"
        Me.txtColJ12.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ12.Text = ""
        '
        'txtColJ13
        '
        Me.txtColJ13.FormatText = "###,###,###.##"
        Me.txtColJ13.Location = New System.Drawing.Point(776, 265)
        Me.txtColJ13.Name = "txtColJ13"
        Me.txtColJ13.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ13.Text = ""
        '
        'txtColJ14
        '
        Me.txtColJ14.FormatText = "###,###,###.##"
        Me.txtColJ14.Location = New System.Drawing.Point(776, 284)
        Me.txtColJ14.Name = "txtColJ14"
        Me.txtColJ14.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ14.Text = ""
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'txtColJ15
        '
        Me.txtColJ15.FormatText = "###,###,###.##"
        Me.txtColJ15.Location = New System.Drawing.Point(776, 302)
        Me.txtColJ15.Name = "txtColJ15"
        Me.txtColJ15.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ15.Text = ""
        '
        'txtColJ2
        '
        Me.txtColJ2.FormatText = "###,###,###.##"
        Me.txtColJ2.Location = New System.Drawing.Point(776, 56)
        Me.txtColJ2.Name = "txtColJ2"
        Me.txtColJ2.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ2.Text = ""
        '
        'cboWhere3
        '
        Me.cboWhere3.Name = "cboWhere3"
        Me.cboWhere3.Size = New System.Drawing.Size(144, 20)
        '
        'txtColJ3
        '
        Me.txtColJ3.FormatText = "###,###,###.##"
        Me.txtColJ3.Location = New System.Drawing.Point(776, 75)
        Me.txtColJ3.Name = "txtColJ3"
        Me.txtColJ3.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ3.Text = ""
        '
        'cboWhere2
        '
        Me.cboWhere2.Name = "cboWhere2"
        Me.cboWhere2.Size = New System.Drawing.Size(144, 20)
        '
        'txtColJ4
        '
        Me.txtColJ4.FormatText = "###,###,###.##"
        Me.txtColJ4.Location = New System.Drawing.Point(776, 94)
        Me.txtColJ4.Name = "txtColJ4"
        Me.txtColJ4.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ4.Text = ""
        '
        'cboWhere1
        '
        Me.cboWhere1.Name = "cboWhere1"
        Me.cboWhere1.Size = New System.Drawing.Size(144, 20)
        '
        'txtColJ5
        '
        Me.txtColJ5.FormatText = "###,###,###.##"
        Me.txtColJ5.Location = New System.Drawing.Point(776, 113)
        Me.txtColJ5.Name = "txtColJ5"
        Me.txtColJ5.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ5.Text = ""
        '
        'txtColJ6
        '
        Me.txtColJ6.FormatText = "###,###,###.##"
        Me.txtColJ6.Location = New System.Drawing.Point(776, 132)
        Me.txtColJ6.Name = "txtColJ6"
        Me.txtColJ6.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ6.Text = ""
        '
        'lblWhere3
        '
        Me.lblWhere3.Name = "lblWhere3"
        '
        'txtColJ7
        '
        Me.txtColJ7.FormatText = "###,###,###.##"
        Me.txtColJ7.Location = New System.Drawing.Point(776, 151)
        Me.txtColJ7.Name = "txtColJ7"
        Me.txtColJ7.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ7.Text = ""
        '
        'lblWhere2
        '
        Me.lblWhere2.Name = "lblWhere2"
        '
        'txtColJ8
        '
        Me.txtColJ8.FormatText = "###,###,###.##"
        Me.txtColJ8.Location = New System.Drawing.Point(776, 170)
        Me.txtColJ8.Name = "txtColJ8"
        Me.txtColJ8.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ8.Text = ""
        '
        'ctlToolBer_Exit
        '
        Me.ctlToolBer_Exit.Name = "ctlToolBer_Exit"
        '
        'lblWhere1
        '
        Me.lblWhere1.Name = "lblWhere1"
        '
        'txtColJ9
        '
        Me.txtColJ9.FormatText = "###,###,###.##"
        Me.txtColJ9.Location = New System.Drawing.Point(776, 189)
        Me.txtColJ9.Name = "txtColJ9"
        Me.txtColJ9.Size = New System.Drawing.Size(96, 19)
        Me.txtColJ9.Text = ""
        '
        'ctlGamen
        '
        Me.ctlGamen.Name = "ctlGamen"
        '
        'txtColK1
        '
        Me.txtColK1.Location = New System.Drawing.Point(872, 37)
        Me.txtColK1.Name = "txtColK1"
        Me.txtColK1.Size = New System.Drawing.Size(96, 19)
        '
        'btnSearch
        '
        Me.btnSearch.Name = "btnSearch"
        '
        'txtColK10
        '
        Me.txtColK10.Location = New System.Drawing.Point(872, 208)
        Me.txtColK10.Name = "txtColK10"
        Me.txtColK10.Size = New System.Drawing.Size(96, 19)
        '
        'GrpWhereAdd
        '
        Me.GrpWhereAdd.Name = "GrpWhereAdd"
        '
        'txtColK11
        '
        Me.txtColK11.Location = New System.Drawing.Point(872, 227)
        Me.txtColK11.Name = "txtColK11"
        Me.txtColK11.Size = New System.Drawing.Size(96, 19)
        '
        'lblWhere5
        '
        Me.lblWhere5.Name = "lblWhere5"
        '
        'txtColK12
        '
        Me.txtColK12.Location = New System.Drawing.Point(872, 246)
        Me.txtColK12.Name = "txtColK12"
        Me.txtColK12.Size = New System.Drawing.Size(96, 19)
        '
        'cboWhere5
        '
        Me.cboWhere5.Name = "cboWhere5"
        Me.cboWhere5.Size = New System.Drawing.Size(144, 20)
        '
        'txtColK13
        '
        Me.txtColK13.Location = New System.Drawing.Point(872, 265)
        Me.txtColK13.Name = "txtColK13"
        Me.txtColK13.Size = New System.Drawing.Size(96, 19)
        '
        'btnColA1
        '
        Me.btnColA1.Name = "btnColA1"
        '
        'txtColK14
        '
        Me.txtColK14.Location = New System.Drawing.Point(872, 284)
        Me.txtColK14.Name = "txtColK14"
        Me.txtColK14.Size = New System.Drawing.Size(96, 19)
        '
        'GrpWhereDate
        '
        Me.GrpWhereDate.Name = "GrpWhereDate"
        '
        'txtColK15
        '
        Me.txtColK15.Location = New System.Drawing.Point(872, 302)
        Me.txtColK15.Name = "txtColK15"
        Me.txtColK15.Size = New System.Drawing.Size(96, 19)
        '
        'txtDateTo
        '
        Me.txtDateTo.Name = "txtDateTo"
        '
        'txtColK2
        '
        Me.txtColK2.Location = New System.Drawing.Point(872, 56)
        Me.txtColK2.Name = "txtColK2"
        Me.txtColK2.Size = New System.Drawing.Size(96, 19)
        '
        'txtDateFrom
        '
        Me.txtDateFrom.Name = "txtDateFrom"
        '
        'txtColK3
        '
        Me.txtColK3.Location = New System.Drawing.Point(872, 75)
        Me.txtColK3.Name = "txtColK3"
        Me.txtColK3.Size = New System.Drawing.Size(96, 19)
        '
        'lblWhereDate
        '
        Me.lblWhereDate.Name = "lblWhereDate"
        '
        'txtColK4
        '
        Me.txtColK4.Location = New System.Drawing.Point(872, 94)
        Me.txtColK4.Name = "txtColK4"
        Me.txtColK4.Size = New System.Drawing.Size(96, 19)
        '
        'btnColA15
        '
        Me.btnColA15.Name = "btnColA15"
        '
        'txtColK5
        '
        Me.txtColK5.Location = New System.Drawing.Point(872, 113)
        Me.txtColK5.Name = "txtColK5"
        Me.txtColK5.Size = New System.Drawing.Size(96, 19)
        '
        'btnColA14
        '
        Me.btnColA14.Name = "btnColA14"
        '
        'txtColK6
        '
        Me.txtColK6.Location = New System.Drawing.Point(872, 132)
        Me.txtColK6.Name = "txtColK6"
        Me.txtColK6.Size = New System.Drawing.Size(96, 19)
        '
        'btnColA13
        '
        Me.btnColA13.Name = "btnColA13"
        '
        'txtColK7
        '
        Me.txtColK7.Location = New System.Drawing.Point(872, 151)
        Me.txtColK7.Name = "txtColK7"
        Me.txtColK7.Size = New System.Drawing.Size(96, 19)
        '
        'btnColA12
        '
        Me.btnColA12.Name = "btnColA12"
        '
        'txtColK8
        '
        Me.txtColK8.Location = New System.Drawing.Point(872, 170)
        Me.txtColK8.Name = "txtColK8"
        Me.txtColK8.Size = New System.Drawing.Size(96, 19)
        '
        'btnColA11
        '
        Me.btnColA11.Name = "btnColA11"
        '
        'txtColK9
        '
        Me.txtColK9.Location = New System.Drawing.Point(872, 189)
        Me.txtColK9.Name = "txtColK9"
        Me.txtColK9.Size = New System.Drawing.Size(96, 19)
        '
        'btnColA10
        '
        Me.btnColA10.Name = "btnColA10"
        '
        'btnColA9
        '
        Me.btnColA9.Name = "btnColA9"
        '
        'btnColA8
        '
        Me.btnColA8.Name = "btnColA8"
        '
        'btnColA7
        '
        Me.btnColA7.Name = "btnColA7"
        '
        'btnColA6
        '
        Me.btnColA6.Name = "btnColA6"
        '
        'btnColA5
        '
        Me.btnColA5.Name = "btnColA5"
        '
        'btnColA4
        '
        Me.btnColA4.Name = "btnColA4"
        '
        'btnColA3
        '
        Me.btnColA3.Name = "btnColA3"
        '
        'btnColA2
        '
        Me.btnColA2.Name = "btnColA2"
        '
        'txtColA1
        '
        Me.txtColA1.Name = "txtColA1"
        '
        'txtColA15
        '
        Me.txtColA15.Name = "txtColA15"
        '
        'txtColA14
        '
        Me.txtColA14.Name = "txtColA14"
        '
        'txtColA13
        '
        Me.txtColA13.Name = "txtColA13"
        '
        'txtColA12
        '
        Me.txtColA12.Name = "txtColA12"
        '
        'txtColA11
        '
        Me.txtColA11.Name = "txtColA11"
        '
        'txtColA10
        '
        Me.txtColA10.Name = "txtColA10"
        '
        'txtColA9
        '
        Me.txtColA9.Name = "txtColA9"
        '
        'txtColC11
        '
        Me.txtColC11.Name = "txtColC11"
        '
        'txtColC12
        '
        Me.txtColC12.Name = "txtColC12"
        '
        'txtColC13
        '
        Me.txtColC13.Name = "txtColC13"
        '
        'txtColC14
        '
        Me.txtColC14.Name = "txtColC14"
        '
        'txtColC15
        '
        Me.txtColC15.Name = "txtColC15"
        '
        'txtColC2
        '
        Me.txtColC2.Name = "txtColC2"
        '
        'txtColC3
        '
        Me.txtColC3.Name = "txtColC3"
        '
        'txtColC4
        '
        Me.txtColC4.Name = "txtColC4"
        '
        'txtColC5
        '
        Me.txtColC5.Name = "txtColC5"
        '
        'txtColC6
        '
        Me.txtColC6.Name = "txtColC6"
        '
        'txtColC7
        '
        Me.txtColC7.Name = "txtColC7"
        '
        'txtColC8
        '
        Me.txtColC8.Name = "txtColC8"
        '
        'txtColC9
        '
        Me.txtColC9.Name = "txtColC9"
        '
        'txtColA3
        '
        Me.txtColA3.Name = "txtColA3"
        '
        'txtColA2
        '
        Me.txtColA2.Name = "txtColA2"
        '
        'txtColA4
        '
        Me.txtColA4.Name = "txtColA4"
        '
        'txtColA5
        '
        Me.txtColA5.Name = "txtColA5"
        '
        'txtColA6
        '
        Me.txtColA6.Name = "txtColA6"
        '
        'txtColA7
        '
        Me.txtColA7.Name = "txtColA7"
        '
        'txtColA8
        '
        Me.txtColA8.Name = "txtColA8"
        '
        'FrmReturnList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(1006, 612)
        Me.Name = "FrmReturnList"
        Me.grpList.ResumeLayout(False)
        Me.ctlGamen.ResumeLayout(False)
        Me.GrpWhereAdd.ResumeLayout(False)
        Me.GrpWhereDate.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
