Partial Class FrmCreditSaleList
    Inherits GarleDex.frmBaseList

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmCreditSaleList))
        Me.grpList.SuspendLayout()
        Me.ctlGamen.SuspendLayout()
        Me.GrpWhereAdd.SuspendLayout()
        Me.GrpWhereDate.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtColC1
        '
        CType(Me.txtColC1, System.Windows.Forms.Control).Name = "txtColC1"
        '
        'txtColB9
        '
        CType(Me.txtColB9, System.Windows.Forms.Control).Name = "txtColB9"
        '
        'txtColB8
        '
        CType(Me.txtColB8, System.Windows.Forms.Control).Name = "txtColB8"
        '
        'txtColB7
        '
        CType(Me.txtColB7, System.Windows.Forms.Control).Name = "txtColB7"
        '
        'txtColB6
        '
        CType(Me.txtColB6, System.Windows.Forms.Control).Name = "txtColB6"
        '
        'txtColC11
        '
        CType(Me.txtColC11, System.Windows.Forms.Control).Name = "txtColC11"
        '
        'txtColC12
        '
        CType(Me.txtColC12, System.Windows.Forms.Control).Name = "txtColC12"
        '
        'txtColB5
        '
        CType(Me.txtColB5, System.Windows.Forms.Control).Name = "txtColB5"
        '
        'txtColB4
        '
        CType(Me.txtColB4, System.Windows.Forms.Control).Name = "txtColB4"
        '
        'txtColC13
        '
        CType(Me.txtColC13, System.Windows.Forms.Control).Name = "txtColC13"
        '
        'txtColB3
        '
        CType(Me.txtColB3, System.Windows.Forms.Control).Name = "txtColB3"
        '
        'txtColB2
        '
        CType(Me.txtColB2, System.Windows.Forms.Control).Name = "txtColB2"
        '
        'txtColB15
        '
        CType(Me.txtColB15, System.Windows.Forms.Control).Name = "txtColB15"
        '
        'txtColB14
        '
        CType(Me.txtColB14, System.Windows.Forms.Control).Name = "txtColB14"
        '
        'txtColB13
        '
        CType(Me.txtColB13, System.Windows.Forms.Control).Name = "txtColB13"
        '
        'txtColB12
        '
        CType(Me.txtColB12, System.Windows.Forms.Control).Name = "txtColB12"
        '
        'txtColB11
        '
        CType(Me.txtColB11, System.Windows.Forms.Control).Name = "txtColB11"
        '
        'txtColB10
        '
        CType(Me.txtColB10, System.Windows.Forms.Control).Name = "txtColB10"
        '
        'txtColB1
        '
        CType(Me.txtColB1, System.Windows.Forms.Control).Name = "txtColB1"
        '
        'lblColK
        '
        Me.lblColK.Name = "lblColK"
        '
        'txtColC14
        '
        CType(Me.txtColC14, System.Windows.Forms.Control).Name = "txtColC14"
        '
        'lblColJ
        '
        Me.lblColJ.Name = "lblColJ"
        '
        'txtColC15
        '
        CType(Me.txtColC15, System.Windows.Forms.Control).Name = "txtColC15"
        '
        'lblColI
        '
        Me.lblColI.Name = "lblColI"
        Me.lblColI.Size = New System.Drawing.Size(104, 20)
        '
        'lblColH
        '
        Me.lblColH.Name = "lblColH"
        '
        'lblColG
        '
        Me.lblColG.Name = "lblColG"
        '
        'txtColC2
        '
        CType(Me.txtColC2, System.Windows.Forms.Control).Name = "txtColC2"
        '
        'lblColF
        '
        Me.lblColF.Name = "lblColF"
        '
        'lblColE
        '
        Me.lblColE.Name = "lblColE"
        '
        'txtColC3
        '
        CType(Me.txtColC3, System.Windows.Forms.Control).Name = "txtColC3"
        '
        'lblColD
        '
        Me.lblColD.Name = "lblColD"
        '
        'txtColC4
        '
        CType(Me.txtColC4, System.Windows.Forms.Control).Name = "txtColC4"
        '
        'lblColC
        '
        Me.lblColC.Name = "lblColC"
        '
        'lblColB
        '
        Me.lblColB.Name = "lblColB"
        '
        'txtColC5
        '
        CType(Me.txtColC5, System.Windows.Forms.Control).Name = "txtColC5"
        '
        'txtColC6
        '
        CType(Me.txtColC6, System.Windows.Forms.Control).Name = "txtColC6"
        '
        'txtColC7
        '
        CType(Me.txtColC7, System.Windows.Forms.Control).Name = "txtColC7"
        '
        'txtColC8
        '
        CType(Me.txtColC8, System.Windows.Forms.Control).Name = "txtColC8"
        '
        'lblColA
        '
        Me.lblColA.Name = "lblColA"
        '
        'txtPageMax
        '
        CType(Me.txtPageMax, System.Windows.Forms.Control).Name = "txtPageMax"
        '
        'picNext
        '
        Me.picNext.Name = "picNext"
        '
        'txtPageNow
        '
        CType(Me.txtPageNow, System.Windows.Forms.Control).Name = "txtPageNow"
        '
        'lblPaging
        '
        Me.lblPaging.Name = "lblPaging"
        '
        'picBefore
        '
        Me.picBefore.Name = "picBefore"
        '
        'txtColC9
        '
        CType(Me.txtColC9, System.Windows.Forms.Control).Name = "txtColC9"
        '
        'txtColD1
        '
        CType(Me.txtColD1, System.Windows.Forms.Control).Name = "txtColD1"
        '
        'txtColD10
        '
        CType(Me.txtColD10, System.Windows.Forms.Control).Name = "txtColD10"
        '
        'txtColD11
        '
        CType(Me.txtColD11, System.Windows.Forms.Control).Name = "txtColD11"
        '
        'txtColD12
        '
        CType(Me.txtColD12, System.Windows.Forms.Control).Name = "txtColD12"
        '
        'txtColD13
        '
        CType(Me.txtColD13, System.Windows.Forms.Control).Name = "txtColD13"
        '
        'txtColD14
        '
        CType(Me.txtColD14, System.Windows.Forms.Control).Name = "txtColD14"
        '
        'txtColD15
        '
        CType(Me.txtColD15, System.Windows.Forms.Control).Name = "txtColD15"
        '
        'txtColD2
        '
        CType(Me.txtColD2, System.Windows.Forms.Control).Name = "txtColD2"
        '
        'txtColD3
        '
        CType(Me.txtColD3, System.Windows.Forms.Control).Name = "txtColD3"
        '
        'txtColD4
        '
        CType(Me.txtColD4, System.Windows.Forms.Control).Name = "txtColD4"
        '
        'txtColD5
        '
        CType(Me.txtColD5, System.Windows.Forms.Control).Name = "txtColD5"
        '
        'txtColD6
        '
        CType(Me.txtColD6, System.Windows.Forms.Control).Name = "txtColD6"
        '
        'txtColD7
        '
        CType(Me.txtColD7, System.Windows.Forms.Control).Name = "txtColD7"
        '
        'txtColD8
        '
        CType(Me.txtColD8, System.Windows.Forms.Control).Name = "txtColD8"
        '
        'txtColD9
        '
        CType(Me.txtColD9, System.Windows.Forms.Control).Name = "txtColD9"
        '
        'txtColE1
        '
        Me.txtColE1.FormatText = "###,###,###.##"
        CType(Me.txtColE1, System.Windows.Forms.Control).Name = "txtColE1"
        Me.txtColE1.Text = ""
        '
        'txtColE10
        '
        Me.txtColE10.FormatText = "###,###,###.##"
        CType(Me.txtColE10, System.Windows.Forms.Control).Name = "txtColE10"
        Me.txtColE10.Text = ""
        '
        'txtColE11
        '
        Me.txtColE11.FormatText = "###,###,###.##"
        CType(Me.txtColE11, System.Windows.Forms.Control).Name = "txtColE11"
        Me.txtColE11.Text = ""
        '
        'txtColE12
        '
        Me.txtColE12.FormatText = "###,###,###.##"
        CType(Me.txtColE12, System.Windows.Forms.Control).Name = "txtColE12"
        Me.txtColE12.Text = ""
        '
        'txtColE13
        '
        Me.txtColE13.FormatText = "###,###,###.##"
        CType(Me.txtColE13, System.Windows.Forms.Control).Name = "txtColE13"
        Me.txtColE13.Text = ""
        '
        'txtColE14
        '
        Me.txtColE14.FormatText = "###,###,###.##"
        CType(Me.txtColE14, System.Windows.Forms.Control).Name = "txtColE14"
        Me.txtColE14.Text = ""
        '
        'txtColE15
        '
        Me.txtColE15.FormatText = "###,###,###.##"
        CType(Me.txtColE15, System.Windows.Forms.Control).Name = "txtColE15"
        Me.txtColE15.Text = ""
        '
        'txtColE2
        '
        Me.txtColE2.FormatText = "###,###,###.##"
        CType(Me.txtColE2, System.Windows.Forms.Control).Name = "txtColE2"
        Me.txtColE2.Text = ""
        '
        'txtColE3
        '
        Me.txtColE3.FormatText = "###,###,###.##"
        CType(Me.txtColE3, System.Windows.Forms.Control).Name = "txtColE3"
        Me.txtColE3.Text = ""
        '
        'txtColE4
        '
        Me.txtColE4.FormatText = "###,###,###.##"
        CType(Me.txtColE4, System.Windows.Forms.Control).Name = "txtColE4"
        Me.txtColE4.Text = ""
        '
        'txtColE5
        '
        Me.txtColE5.FormatText = "###,###,###.##"
        CType(Me.txtColE5, System.Windows.Forms.Control).Name = "txtColE5"
        Me.txtColE5.Text = ""
        '
        'txtColE6
        '
        Me.txtColE6.FormatText = "###,###,###.##"
        CType(Me.txtColE6, System.Windows.Forms.Control).Name = "txtColE6"
        Me.txtColE6.Text = ""
        '
        'txtColE7
        '
        Me.txtColE7.FormatText = "###,###,###.##"
        CType(Me.txtColE7, System.Windows.Forms.Control).Name = "txtColE7"
        Me.txtColE7.Text = ""
        '
        'txtColE8
        '
        Me.txtColE8.FormatText = "###,###,###.##"
        CType(Me.txtColE8, System.Windows.Forms.Control).Name = "txtColE8"
        Me.txtColE8.Text = ""
        '
        'txtColE9
        '
        Me.txtColE9.FormatText = "###,###,###.##"
        CType(Me.txtColE9, System.Windows.Forms.Control).Name = "txtColE9"
        Me.txtColE9.Text = ""
        '
        'txtColF1
        '
        Me.txtColF1.FormatText = "###,###,###.##"
        CType(Me.txtColF1, System.Windows.Forms.Control).Name = "txtColF1"
        Me.txtColF1.Text = ""
        '
        'txtColF10
        '
        Me.txtColF10.FormatText = "###,###,###.##"
        CType(Me.txtColF10, System.Windows.Forms.Control).Name = "txtColF10"
        Me.txtColF10.Text = ""
        '
        'txtColF11
        '
        Me.txtColF11.FormatText = "###,###,###.##"
        CType(Me.txtColF11, System.Windows.Forms.Control).Name = "txtColF11"
        Me.txtColF11.Text = ""
        '
        'txtColF12
        '
        Me.txtColF12.FormatText = "###,###,###.##"
        CType(Me.txtColF12, System.Windows.Forms.Control).Name = "txtColF12"
        Me.txtColF12.Text = ""
        '
        'txtColF13
        '
        Me.txtColF13.FormatText = "###,###,###.##"
        CType(Me.txtColF13, System.Windows.Forms.Control).Name = "txtColF13"
        Me.txtColF13.Text = ""
        '
        'txtColF14
        '
        Me.txtColF14.FormatText = "###,###,###.##"
        CType(Me.txtColF14, System.Windows.Forms.Control).Name = "txtColF14"
        Me.txtColF14.Text = ""
        '
        'txtColF15
        '
        Me.txtColF15.FormatText = "###,###,###.##"
        CType(Me.txtColF15, System.Windows.Forms.Control).Name = "txtColF15"
        Me.txtColF15.Text = ""
        '
        'txtColF2
        '
        Me.txtColF2.FormatText = "###,###,###.##"
        CType(Me.txtColF2, System.Windows.Forms.Control).Name = "txtColF2"
        Me.txtColF2.Text = ""
        '
        'txtColF3
        '
        Me.txtColF3.FormatText = "###,###,###.##"
        CType(Me.txtColF3, System.Windows.Forms.Control).Name = "txtColF3"
        Me.txtColF3.Text = ""
        '
        'txtColF4
        '
        Me.txtColF4.FormatText = "###,###,###.##"
        CType(Me.txtColF4, System.Windows.Forms.Control).Name = "txtColF4"
        Me.txtColF4.Text = ""
        '
        'txtColF5
        '
        Me.txtColF5.FormatText = "###,###,###.##"
        CType(Me.txtColF5, System.Windows.Forms.Control).Name = "txtColF5"
        Me.txtColF5.Text = ""
        '
        'txtColF6
        '
        Me.txtColF6.FormatText = "###,###,###.##"
        CType(Me.txtColF6, System.Windows.Forms.Control).Name = "txtColF6"
        Me.txtColF6.Text = ""
        '
        'txtColF7
        '
        Me.txtColF7.FormatText = "###,###,###.##"
        CType(Me.txtColF7, System.Windows.Forms.Control).Name = "txtColF7"
        Me.txtColF7.Text = ""
        '
        'txtColF8
        '
        Me.txtColF8.FormatText = "###,###,###.##"
        CType(Me.txtColF8, System.Windows.Forms.Control).Name = "txtColF8"
        Me.txtColF8.Text = ""
        '
        'txtColF9
        '
        Me.txtColF9.FormatText = "###,###,###.##"
        CType(Me.txtColF9, System.Windows.Forms.Control).Name = "txtColF9"
        Me.txtColF9.Text = ""
        '
        'txtColG1
        '
        Me.txtColG1.FormatText = "###,###,###.##"
        CType(Me.txtColG1, System.Windows.Forms.Control).Name = "txtColG1"
        Me.txtColG1.Text = ""
        '
        'txtColG10
        '
        Me.txtColG10.FormatText = "###,###,###.##"
        CType(Me.txtColG10, System.Windows.Forms.Control).Name = "txtColG10"
        Me.txtColG10.Text = ""
        '
        'txtColG11
        '
        Me.txtColG11.FormatText = "###,###,###.##"
        CType(Me.txtColG11, System.Windows.Forms.Control).Name = "txtColG11"
        Me.txtColG11.Text = ""
        '
        'txtColG12
        '
        Me.txtColG12.FormatText = "###,###,###.##"
        CType(Me.txtColG12, System.Windows.Forms.Control).Name = "txtColG12"
        Me.txtColG12.Text = ""
        '
        'txtColG13
        '
        Me.txtColG13.FormatText = "###,###,###.##"
        CType(Me.txtColG13, System.Windows.Forms.Control).Name = "txtColG13"
        Me.txtColG13.Text = ""
        '
        'txtColG14
        '
        Me.txtColG14.FormatText = "###,###,###.##"
        CType(Me.txtColG14, System.Windows.Forms.Control).Name = "txtColG14"
        Me.txtColG14.Text = ""
        '
        'txtColG15
        '
        Me.txtColG15.FormatText = "###,###,###.##"
        CType(Me.txtColG15, System.Windows.Forms.Control).Name = "txtColG15"
        Me.txtColG15.Text = ""
        '
        'txtColG2
        '
        Me.txtColG2.FormatText = "###,###,###.##"
        CType(Me.txtColG2, System.Windows.Forms.Control).Name = "txtColG2"
        Me.txtColG2.Text = ""
        '
        'txtColG3
        '
        Me.txtColG3.FormatText = "###,###,###.##"
        CType(Me.txtColG3, System.Windows.Forms.Control).Name = "txtColG3"
        Me.txtColG3.Text = ""
        '
        'txtColG4
        '
        Me.txtColG4.FormatText = "###,###,###.##"
        CType(Me.txtColG4, System.Windows.Forms.Control).Name = "txtColG4"
        Me.txtColG4.Text = ""
        '
        'txtColG5
        '
        Me.txtColG5.FormatText = "###,###,###.##"
        CType(Me.txtColG5, System.Windows.Forms.Control).Name = "txtColG5"
        Me.txtColG5.Text = ""
        '
        'cboWhere4
        '
        CType(Me.cboWhere4, System.Windows.Forms.Control).Name = "cboWhere4"
        CType(Me.cboWhere4, System.Windows.Forms.Control).Size = New System.Drawing.Size(144, 20)
        '
        'txtColG6
        '
        Me.txtColG6.FormatText = "###,###,###.##"
        CType(Me.txtColG6, System.Windows.Forms.Control).Name = "txtColG6"
        Me.txtColG6.Text = ""
        '
        'lblWhere4
        '
        Me.lblWhere4.Name = "lblWhere4"
        '
        'txtColG7
        '
        Me.txtColG7.FormatText = "###,###,###.##"
        CType(Me.txtColG7, System.Windows.Forms.Control).Name = "txtColG7"
        Me.txtColG7.Text = ""
        '
        'txtColC10
        '
        CType(Me.txtColC10, System.Windows.Forms.Control).Name = "txtColC10"
        '
        'txtColG8
        '
        Me.txtColG8.FormatText = "###,###,###.##"
        CType(Me.txtColG8, System.Windows.Forms.Control).Name = "txtColG8"
        Me.txtColG8.Text = ""
        '
        'txtColG9
        '
        Me.txtColG9.FormatText = "###,###,###.##"
        CType(Me.txtColG9, System.Windows.Forms.Control).Name = "txtColG9"
        Me.txtColG9.Text = ""
        '
        'txtColH1
        '
        Me.txtColH1.FormatText = "###,###,###.##"
        CType(Me.txtColH1, System.Windows.Forms.Control).Name = "txtColH1"
        Me.txtColH1.Text = ""
        '
        'txtColH10
        '
        Me.txtColH10.FormatText = "###,###,###.##"
        CType(Me.txtColH10, System.Windows.Forms.Control).Name = "txtColH10"
        Me.txtColH10.Text = ""
        '
        'txtColH11
        '
        Me.txtColH11.FormatText = "###,###,###.##"
        CType(Me.txtColH11, System.Windows.Forms.Control).Name = "txtColH11"
        Me.txtColH11.Text = ""
        '
        'txtColH12
        '
        Me.txtColH12.FormatText = "###,###,###.##"
        CType(Me.txtColH12, System.Windows.Forms.Control).Name = "txtColH12"
        Me.txtColH12.Text = ""
        '
        'txtColH13
        '
        Me.txtColH13.FormatText = "###,###,###.##"
        CType(Me.txtColH13, System.Windows.Forms.Control).Name = "txtColH13"
        Me.txtColH13.Text = ""
        '
        'txtColH14
        '
        Me.txtColH14.FormatText = "###,###,###.##"
        CType(Me.txtColH14, System.Windows.Forms.Control).Name = "txtColH14"
        Me.txtColH14.Text = ""
        '
        'txtColH15
        '
        Me.txtColH15.FormatText = "###,###,###.##"
        CType(Me.txtColH15, System.Windows.Forms.Control).Name = "txtColH15"
        Me.txtColH15.Text = ""
        '
        'txtColH2
        '
        Me.txtColH2.FormatText = "###,###,###.##"
        CType(Me.txtColH2, System.Windows.Forms.Control).Name = "txtColH2"
        Me.txtColH2.Text = ""
        '
        'txtColH3
        '
        Me.txtColH3.FormatText = "###,###,###.##"
        CType(Me.txtColH3, System.Windows.Forms.Control).Name = "txtColH3"
        Me.txtColH3.Text = ""
        '
        'txtColH4
        '
        Me.txtColH4.FormatText = "###,###,###.##"
        CType(Me.txtColH4, System.Windows.Forms.Control).Name = "txtColH4"
        Me.txtColH4.Text = ""
        '
        'ScrollBar
        '
        Me.ScrollBar.Name = "ScrollBar"
        '
        'txtColH5
        '
        Me.txtColH5.FormatText = "###,###,###.##"
        CType(Me.txtColH5, System.Windows.Forms.Control).Name = "txtColH5"
        Me.txtColH5.Text = ""
        '
        'txtColH6
        '
        Me.txtColH6.FormatText = "###,###,###.##"
        CType(Me.txtColH6, System.Windows.Forms.Control).Name = "txtColH6"
        Me.txtColH6.Text = ""
        '
        'txtColH7
        '
        Me.txtColH7.FormatText = "###,###,###.##"
        CType(Me.txtColH7, System.Windows.Forms.Control).Name = "txtColH7"
        Me.txtColH7.Text = ""
        '
        'txtColH8
        '
        Me.txtColH8.FormatText = "###,###,###.##"
        CType(Me.txtColH8, System.Windows.Forms.Control).Name = "txtColH8"
        Me.txtColH8.Text = ""
        '
        'txtColH9
        '
        Me.txtColH9.FormatText = "###,###,###.##"
        CType(Me.txtColH9, System.Windows.Forms.Control).Name = "txtColH9"
        Me.txtColH9.Text = ""
        '
        'txtColI1
        '
        Me.txtColI1.FormatText = "###,###,###.##"
        CType(Me.txtColI1, System.Windows.Forms.Control).Name = "txtColI1"
        Me.txtColI1.Text = ""
        '
        'txtColI10
        '
        Me.txtColI10.FormatText = "###,###,###.##"
        CType(Me.txtColI10, System.Windows.Forms.Control).Name = "txtColI10"
        Me.txtColI10.Text = ""
        '
        'txtColI11
        '
        Me.txtColI11.FormatText = "###,###,###.##"
        CType(Me.txtColI11, System.Windows.Forms.Control).Name = "txtColI11"
        Me.txtColI11.Text = ""
        '
        'grpList
        '
        Me.grpList.Name = "grpList"
        '
        'txtColI12
        '
        Me.txtColI12.FormatText = "###,###,###.##"
        CType(Me.txtColI12, System.Windows.Forms.Control).Name = "txtColI12"
        Me.txtColI12.Text = ""
        '
        'txtColI13
        '
        Me.txtColI13.FormatText = "###,###,###.##"
        CType(Me.txtColI13, System.Windows.Forms.Control).Name = "txtColI13"
        Me.txtColI13.Text = ""
        '
        'txtColI14
        '
        Me.txtColI14.FormatText = "###,###,###.##"
        CType(Me.txtColI14, System.Windows.Forms.Control).Name = "txtColI14"
        Me.txtColI14.Text = ""
        '
        'txtColI15
        '
        Me.txtColI15.FormatText = "###,###,###.##"
        CType(Me.txtColI15, System.Windows.Forms.Control).Name = "txtColI15"
        Me.txtColI15.Text = ""
        '
        'txtColI2
        '
        Me.txtColI2.FormatText = "###,###,###.##"
        CType(Me.txtColI2, System.Windows.Forms.Control).Name = "txtColI2"
        Me.txtColI2.Text = ""
        '
        'txtColI3
        '
        Me.txtColI3.FormatText = "###,###,###.##"
        CType(Me.txtColI3, System.Windows.Forms.Control).Name = "txtColI3"
        Me.txtColI3.Text = ""
        '
        'txtColI4
        '
        Me.txtColI4.FormatText = "###,###,###.##"
        CType(Me.txtColI4, System.Windows.Forms.Control).Name = "txtColI4"
        Me.txtColI4.Text = ""
        '
        'txtColI5
        '
        Me.txtColI5.FormatText = "###,###,###.##"
        CType(Me.txtColI5, System.Windows.Forms.Control).Name = "txtColI5"
        Me.txtColI5.Text = ""
        '
        'txtColI6
        '
        Me.txtColI6.FormatText = "###,###,###.##"
        CType(Me.txtColI6, System.Windows.Forms.Control).Name = "txtColI6"
        Me.txtColI6.Text = ""
        '
        'txtColI7
        '
        Me.txtColI7.FormatText = "###,###,###.##"
        CType(Me.txtColI7, System.Windows.Forms.Control).Name = "txtColI7"
        Me.txtColI7.Text = ""
        '
        'Label1
        '
        Me.Label1.Name = "Label1"
        '
        'txtColI8
        '
        Me.txtColI8.FormatText = "###,###,###.##"
        CType(Me.txtColI8, System.Windows.Forms.Control).Name = "txtColI8"
        Me.txtColI8.Text = ""
        '
        'txtColI9
        '
        Me.txtColI9.FormatText = "###,###,###.##"
        CType(Me.txtColI9, System.Windows.Forms.Control).Name = "txtColI9"
        Me.txtColI9.Text = ""
        '
        'txtColJ1
        '
        Me.txtColJ1.FormatText = "###,###,###.##"
        CType(Me.txtColJ1, System.Windows.Forms.Control).Name = "txtColJ1"
        Me.txtColJ1.Text = ""
        '
        'txtColJ10
        '
        Me.txtColJ10.FormatText = "###,###,###.##"
        CType(Me.txtColJ10, System.Windows.Forms.Control).Name = "txtColJ10"
        Me.txtColJ10.Text = ""
        '
        'txtColJ11
        '
        Me.txtColJ11.FormatText = "###,###,###.##"
        CType(Me.txtColJ11, System.Windows.Forms.Control).Name = "txtColJ11"
        Me.txtColJ11.Text = ""
        '
        'txtColJ12
        '
        Me.txtColJ12.FormatText = "###,###,###.##"
        CType(Me.txtColJ12, System.Windows.Forms.Control).Name = "txtColJ12"
        Me.txtColJ12.Text = ""
        '
        'txtColJ13
        '
        Me.txtColJ13.FormatText = "###,###,###.##"
        CType(Me.txtColJ13, System.Windows.Forms.Control).Name = "txtColJ13"
        Me.txtColJ13.Text = ""
        '
        'txtColJ14
        '
        Me.txtColJ14.FormatText = "###,###,###.##"
        CType(Me.txtColJ14, System.Windows.Forms.Control).Name = "txtColJ14"
        Me.txtColJ14.Text = ""
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'txtColJ15
        '
        Me.txtColJ15.FormatText = "###,###,###.##"
        CType(Me.txtColJ15, System.Windows.Forms.Control).Name = "txtColJ15"
        Me.txtColJ15.Text = ""
        '
        'txtColJ2
        '
        Me.txtColJ2.FormatText = "###,###,###.##"
        CType(Me.txtColJ2, System.Windows.Forms.Control).Name = "txtColJ2"
        Me.txtColJ2.Text = ""
        '
        'cboWhere3
        '
        CType(Me.cboWhere3, System.Windows.Forms.Control).Name = "cboWhere3"
        CType(Me.cboWhere3, System.Windows.Forms.Control).Size = New System.Drawing.Size(144, 20)
        '
        'txtColJ3
        '
        Me.txtColJ3.FormatText = "###,###,###.##"
        CType(Me.txtColJ3, System.Windows.Forms.Control).Name = "txtColJ3"
        Me.txtColJ3.Text = ""
        '
        'cboWhere2
        '
        CType(Me.cboWhere2, System.Windows.Forms.Control).Name = "cboWhere2"
        CType(Me.cboWhere2, System.Windows.Forms.Control).Size = New System.Drawing.Size(144, 20)
        '
        'txtColJ4
        '
        Me.txtColJ4.FormatText = "###,###,###.##"
        CType(Me.txtColJ4, System.Windows.Forms.Control).Name = "txtColJ4"
        Me.txtColJ4.Text = ""
        '
        'cboWhere1
        '
        CType(Me.cboWhere1, System.Windows.Forms.Control).Name = "cboWhere1"
        CType(Me.cboWhere1, System.Windows.Forms.Control).Size = New System.Drawing.Size(144, 20)
        '
        'txtColJ5
        '
        Me.txtColJ5.FormatText = "###,###,###.##"
        CType(Me.txtColJ5, System.Windows.Forms.Control).Name = "txtColJ5"
        Me.txtColJ5.Text = ""
        '
        'txtColJ6
        '
        Me.txtColJ6.FormatText = "###,###,###.##"
        CType(Me.txtColJ6, System.Windows.Forms.Control).Name = "txtColJ6"
        Me.txtColJ6.Text = ""
        '
        'lblWhere3
        '
        Me.lblWhere3.Name = "lblWhere3"
        '
        'txtColJ7
        '
        Me.txtColJ7.FormatText = "###,###,###.##"
        CType(Me.txtColJ7, System.Windows.Forms.Control).Name = "txtColJ7"
        Me.txtColJ7.Text = ""
        '
        'lblWhere2
        '
        Me.lblWhere2.Name = "lblWhere2"
        '
        'txtColJ8
        '
        Me.txtColJ8.FormatText = "###,###,###.##"
        CType(Me.txtColJ8, System.Windows.Forms.Control).Name = "txtColJ8"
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
        CType(Me.txtColJ9, System.Windows.Forms.Control).Name = "txtColJ9"
        Me.txtColJ9.Text = ""
        '
        'ctlGamen
        '
        Me.ctlGamen.Name = "ctlGamen"
        '
        'txtColK1
        '
        CType(Me.txtColK1, System.Windows.Forms.Control).Name = "txtColK1"
        '
        'btnSearch
        '
        Me.btnSearch.Name = "btnSearch"
        '
        'txtColK10
        '
        CType(Me.txtColK10, System.Windows.Forms.Control).Name = "txtColK10"
        '
        'GrpWhereAdd
        '
        Me.GrpWhereAdd.Name = "GrpWhereAdd"
        '
        'txtColK11
        '
        CType(Me.txtColK11, System.Windows.Forms.Control).Name = "txtColK11"
        '
        'lblWhere5
        '
        Me.lblWhere5.Name = "lblWhere5"
        '
        'txtColK12
        '
        CType(Me.txtColK12, System.Windows.Forms.Control).Name = "txtColK12"
        '
        'cboWhere5
        '
        CType(Me.cboWhere5, System.Windows.Forms.Control).Name = "cboWhere5"
        CType(Me.cboWhere5, System.Windows.Forms.Control).Size = New System.Drawing.Size(144, 20)
        '
        'txtColK13
        '
        CType(Me.txtColK13, System.Windows.Forms.Control).Name = "txtColK13"
        '
        'btnColA1
        '
        Me.btnColA1.Name = "btnColA1"
        '
        'txtColK14
        '
        CType(Me.txtColK14, System.Windows.Forms.Control).Name = "txtColK14"
        '
        'GrpWhereDate
        '
        Me.GrpWhereDate.Name = "GrpWhereDate"
        '
        'txtColK15
        '
        CType(Me.txtColK15, System.Windows.Forms.Control).Name = "txtColK15"
        '
        'txtDateTo
        '
        CType(Me.txtDateTo, System.Windows.Forms.Control).Name = "txtDateTo"
        '
        'txtColK2
        '
        CType(Me.txtColK2, System.Windows.Forms.Control).Name = "txtColK2"
        '
        'txtDateFrom
        '
        CType(Me.txtDateFrom, System.Windows.Forms.Control).Name = "txtDateFrom"
        '
        'txtColK3
        '
        CType(Me.txtColK3, System.Windows.Forms.Control).Name = "txtColK3"
        '
        'lblWhereDate
        '
        Me.lblWhereDate.Name = "lblWhereDate"
        '
        'txtColK4
        '
        CType(Me.txtColK4, System.Windows.Forms.Control).Name = "txtColK4"
        '
        'btnColA15
        '
        Me.btnColA15.Name = "btnColA15"
        '
        'txtColK5
        '
        CType(Me.txtColK5, System.Windows.Forms.Control).Name = "txtColK5"
        '
        'btnColA14
        '
        Me.btnColA14.Name = "btnColA14"
        '
        'txtColK6
        '
        CType(Me.txtColK6, System.Windows.Forms.Control).Name = "txtColK6"
        '
        'btnColA13
        '
        Me.btnColA13.Name = "btnColA13"
        '
        'txtColK7
        '
        CType(Me.txtColK7, System.Windows.Forms.Control).Name = "txtColK7"
        '
        'btnColA12
        '
        Me.btnColA12.Name = "btnColA12"
        '
        'txtColK8
        '
        CType(Me.txtColK8, System.Windows.Forms.Control).Name = "txtColK8"
        '
        'btnColA11
        '
        Me.btnColA11.Name = "btnColA11"
        '
        'txtColK9
        '
        CType(Me.txtColK9, System.Windows.Forms.Control).Name = "txtColK9"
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
        CType(Me.txtColA1, System.Windows.Forms.Control).Name = "txtColA1"
        '
        'txtColA15
        '
        CType(Me.txtColA15, System.Windows.Forms.Control).Name = "txtColA15"
        '
        'txtColA14
        '
        CType(Me.txtColA14, System.Windows.Forms.Control).Name = "txtColA14"
        '
        'txtColA13
        '
        CType(Me.txtColA13, System.Windows.Forms.Control).Name = "txtColA13"
        '
        'txtColA12
        '
        CType(Me.txtColA12, System.Windows.Forms.Control).Name = "txtColA12"
        '
        'txtColA11
        '
        CType(Me.txtColA11, System.Windows.Forms.Control).Name = "txtColA11"
        '
        'txtColA10
        '
        CType(Me.txtColA10, System.Windows.Forms.Control).Name = "txtColA10"
        '
        'txtColA9
        '
        CType(Me.txtColA9, System.Windows.Forms.Control).Name = "txtColA9"
        '
        'txtColA8
        '
        CType(Me.txtColA8, System.Windows.Forms.Control).Name = "txtColA8"
        '
        'txtColA7
        '
        CType(Me.txtColA7, System.Windows.Forms.Control).Name = "txtColA7"
        '
        'txtColA6
        '
        CType(Me.txtColA6, System.Windows.Forms.Control).Name = "txtColA6"
        '
        'txtColA5
        '
        CType(Me.txtColA5, System.Windows.Forms.Control).Name = "txtColA5"
        '
        'txtColA4
        '
        CType(Me.txtColA4, System.Windows.Forms.Control).Name = "txtColA4"
        '
        'txtColA2
        '
        CType(Me.txtColA2, System.Windows.Forms.Control).Name = "txtColA2"
        '
        'txtColA3
        '
        CType(Me.txtColA3, System.Windows.Forms.Control).Name = "txtColA3"
        '
        'FrmCreditSaleList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(1006, 612)
        Me.Name = "FrmCreditSaleList"
        Me.grpList.ResumeLayout(False)
        Me.ctlGamen.ResumeLayout(False)
        Me.GrpWhereAdd.ResumeLayout(False)
        Me.GrpWhereDate.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
