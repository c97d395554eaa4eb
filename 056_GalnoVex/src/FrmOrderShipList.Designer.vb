<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOrderShipList
    Inherits GalnoVex.FrmBaseList

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        DISPLAY_ID = "DISP_FrmOrderShipList"
        DISPLAY_NAME = "OrderShipList"

    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmOrderShipList))
        Me.GrpWhereAdd.SuspendLayout()
        Me.ctlGamen.SuspendLayout()
        Me.grpList.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtColH6
        '
        Me.txtColH6.FormatText = "###,###,###.##"
        Me.txtColH6.Name = "txtColH6"
        '
        'txtColL6
        '
        Me.txtColL6.Name = "txtColL6"
        '
        'txtColJ6
        '
        Me.txtColJ6.FormatText = "###,###,###.##"
        Me.txtColJ6.Name = "txtColJ6"
        '
        'txtColF5
        '
        Me.txtColF5.FormatText = "###,###,###.##"
        Me.txtColF5.Name = "txtColF5"
        '
        'txtColH5
        '
        Me.txtColH5.FormatText = "###,###,###.##"
        Me.txtColH5.Name = "txtColH5"
        '
        'txtColF7
        '
        Me.txtColF7.FormatText = "###,###,###.##"
        Me.txtColF7.Name = "txtColF7"
        '
        'txtColH7
        '
        Me.txtColH7.FormatText = "###,###,###.##"
        Me.txtColH7.Name = "txtColH7"
        '
        'txtColL8
        '
        Me.txtColL8.Name = "txtColL8"
        '
        'txtColJ8
        '
        Me.txtColJ8.FormatText = "###,###,###.##"
        Me.txtColJ8.Name = "txtColJ8"
        '
        'txtColE5
        '
        Me.txtColE5.FormatText = "###,###,###.##"
        Me.txtColE5.Name = "txtColE5"
        '
        'txtColD7
        '
        Me.txtColD7.Name = "txtColD7"
        '
        'txtColE7
        '
        Me.txtColE7.FormatText = "###,###,###.##"
        Me.txtColE7.Name = "txtColE7"
        '
        'txtColE6
        '
        Me.txtColE6.FormatText = "###,###,###.##"
        Me.txtColE6.Name = "txtColE6"
        '
        'txtColE4
        '
        Me.txtColE4.FormatText = "###,###,###.##"
        Me.txtColE4.Name = "txtColE4"
        '
        'txtColE3
        '
        Me.txtColE3.FormatText = "###,###,###.##"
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
        Me.txtColE1.FormatText = "###,###,###.##"
        Me.txtColE1.Name = "txtColE1"
        '
        'txtColE2
        '
        Me.txtColE2.FormatText = "###,###,###.##"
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
        'txtColL4
        '
        Me.txtColL4.Name = "txtColL4"
        '
        'txtColH3
        '
        Me.txtColH3.FormatText = "###,###,###.##"
        Me.txtColH3.Name = "txtColH3"
        '
        'txtColF3
        '
        Me.txtColF3.FormatText = "###,###,###.##"
        Me.txtColF3.Name = "txtColF3"
        '
        'txtColD5
        '
        Me.txtColD5.Name = "txtColD5"
        '
        'txtColJ2
        '
        Me.txtColJ2.FormatText = "###,###,###.##"
        Me.txtColJ2.Name = "txtColJ2"
        '
        'txtColE8
        '
        Me.txtColE8.FormatText = "###,###,###.##"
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
        'txtColC8
        '
        Me.txtColC8.Name = "txtColC8"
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
        'txtColL2
        '
        Me.txtColL2.Name = "txtColL2"
        '
        'txtColJ1
        '
        Me.txtColJ1.FormatText = "###,###,###.##"
        Me.txtColJ1.Name = "txtColJ1"
        '
        'txtColH1
        '
        Me.txtColH1.FormatText = "###,###,###.##"
        Me.txtColH1.Name = "txtColH1"
        '
        'txtColF1
        '
        Me.txtColF1.FormatText = "###,###,###.##"
        Me.txtColF1.Name = "txtColF1"
        '
        'txtColG1
        '
        Me.txtColG1.FormatText = "###,###,###.##"
        Me.txtColG1.Name = "txtColG1"
        '
        'txtColI1
        '
        Me.txtColI1.FormatText = "###,###,###.##"
        Me.txtColI1.Name = "txtColI1"
        '
        'txtColB4
        '
        Me.txtColB4.Name = "txtColB4"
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
        'txtColF2
        '
        Me.txtColF2.FormatText = "###,###,###.##"
        Me.txtColF2.Name = "txtColF2"
        '
        'txtColH2
        '
        Me.txtColH2.FormatText = "###,###,###.##"
        Me.txtColH2.Name = "txtColH2"
        '
        'txtColG2
        '
        Me.txtColG2.FormatText = "###,###,###.##"
        Me.txtColG2.Name = "txtColG2"
        '
        'txtColI2
        '
        Me.txtColI2.FormatText = "###,###,###.##"
        Me.txtColI2.Name = "txtColI2"
        '
        'txtColL3
        '
        Me.txtColL3.Name = "txtColL3"
        '
        'txtColJ3
        '
        Me.txtColJ3.FormatText = "###,###,###.##"
        Me.txtColJ3.Name = "txtColJ3"
        '
        'txtColI3
        '
        Me.txtColI3.FormatText = "###,###,###.##"
        Me.txtColI3.Name = "txtColI3"
        '
        'txtColG3
        '
        Me.txtColG3.FormatText = "###,###,###.##"
        Me.txtColG3.Name = "txtColG3"
        '
        'txtColK3
        '
        Me.txtColK3.Name = "txtColK3"
        '
        'txtColH4
        '
        Me.txtColH4.FormatText = "###,###,###.##"
        Me.txtColH4.Name = "txtColH4"
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'txtColK4
        '
        Me.txtColK4.Name = "txtColK4"
        '
        'txtColC3
        '
        Me.txtColC3.Name = "txtColC3"
        '
        'txtColA3
        '
        Me.txtColA3.Name = "txtColA3"
        '
        'GrpWhereAdd
        '
        Me.GrpWhereAdd.Name = "GrpWhereAdd"
        '
        'txtColF4
        '
        Me.txtColF4.FormatText = "###,###,###.##"
        Me.txtColF4.Name = "txtColF4"
        '
        'lblWhere1
        '
        Me.lblWhere1.Name = "lblWhere1"
        '
        'txtColG4
        '
        Me.txtColG4.FormatText = "###,###,###.##"
        Me.txtColG4.Name = "txtColG4"
        '
        'cboWhere1
        '
        Me.cboWhere1.DropDownWidth = 144
        Me.cboWhere1.Name = "cboWhere1"
        Me.cboWhere1.Size = New System.Drawing.Size(144, 20)
        '
        'txtColI4
        '
        Me.txtColI4.FormatText = "###,###,###.##"
        Me.txtColI4.Name = "txtColI4"
        '
        'lblWhere5
        '
        Me.lblWhere5.Name = "lblWhere5"
        '
        'txtColK6
        '
        Me.txtColK6.Name = "txtColK6"
        '
        'cboWhere5
        '
        Me.cboWhere5.DropDownWidth = 144
        Me.cboWhere5.Name = "cboWhere5"
        Me.cboWhere5.Size = New System.Drawing.Size(144, 20)
        '
        'txtColL7
        '
        Me.txtColL7.Name = "txtColL7"
        '
        'lblWhere4
        '
        Me.lblWhere4.Name = "lblWhere4"
        '
        'txtColF6
        '
        Me.txtColF6.FormatText = "###,###,###.##"
        Me.txtColF6.Name = "txtColF6"
        '
        'cboWhere4
        '
        Me.cboWhere4.DropDownWidth = 144
        Me.cboWhere4.Name = "cboWhere4"
        Me.cboWhere4.Size = New System.Drawing.Size(144, 20)
        '
        'txtColG6
        '
        Me.txtColG6.FormatText = "###,###,###.##"
        Me.txtColG6.Name = "txtColG6"
        '
        'lblWhere3
        '
        Me.lblWhere3.Name = "lblWhere3"
        '
        'txtColI6
        '
        Me.txtColI6.FormatText = "###,###,###.##"
        Me.txtColI6.Name = "txtColI6"
        '
        'txtColC2
        '
        Me.txtColC2.Name = "txtColC2"
        '
        'cboWhere3
        '
        Me.cboWhere3.DropDownWidth = 144
        Me.cboWhere3.Name = "cboWhere3"
        Me.cboWhere3.Size = New System.Drawing.Size(144, 20)
        '
        'txtColJ7
        '
        Me.txtColJ7.FormatText = "###,###,###.##"
        Me.txtColJ7.Name = "txtColJ7"
        '
        'lblWhere2
        '
        Me.lblWhere2.Name = "lblWhere2"
        '
        'txtColI7
        '
        Me.txtColI7.FormatText = "###,###,###.##"
        Me.txtColI7.Name = "txtColI7"
        '
        'txtColA2
        '
        Me.txtColA2.Name = "txtColA2"
        '
        'cboWhere2
        '
        Me.cboWhere2.DropDownWidth = 144
        Me.cboWhere2.Name = "cboWhere2"
        Me.cboWhere2.Size = New System.Drawing.Size(144, 20)
        '
        'txtColG7
        '
        Me.txtColG7.FormatText = "###,###,###.##"
        Me.txtColG7.Name = "txtColG7"
        '
        'btnColA1
        '
        Me.btnColA1.Name = "btnColA1"
        '
        'txtColK7
        '
        Me.txtColK7.Name = "txtColK7"
        '
        'txtColJ15
        '
        Me.txtColJ15.FormatText = "###,###,###.##"
        Me.txtColJ15.Name = "txtColJ15"
        '
        'txtColL5
        '
        Me.txtColL5.Name = "txtColL5"
        '
        'txtColJ14
        '
        Me.txtColJ14.FormatText = "###,###,###.##"
        Me.txtColJ14.Name = "txtColJ14"
        '
        'txtColJ5
        '
        Me.txtColJ5.FormatText = "###,###,###.##"
        Me.txtColJ5.Name = "txtColJ5"
        '
        'txtColB2
        '
        Me.txtColB2.Name = "txtColB2"
        '
        'txtColJ13
        '
        Me.txtColJ13.FormatText = "###,###,###.##"
        Me.txtColJ13.Name = "txtColJ13"
        '
        'txtColI5
        '
        Me.txtColI5.FormatText = "###,###,###.##"
        Me.txtColI5.Name = "txtColI5"
        '
        'txtColJ12
        '
        Me.txtColJ12.FormatText = "###,###,###.##"
        Me.txtColJ12.Name = "txtColJ12"
        '
        'txtColG5
        '
        Me.txtColG5.FormatText = "###,###,###.##"
        Me.txtColG5.Name = "txtColG5"
        '
        'txtColJ11
        '
        Me.txtColJ11.FormatText = "###,###,###.##"
        Me.txtColJ11.Name = "txtColJ11"
        '
        'txtColK5
        '
        Me.txtColK5.Name = "txtColK5"
        '
        'txtColJ10
        '
        Me.txtColJ10.FormatText = "###,###,###.##"
        Me.txtColJ10.Name = "txtColJ10"
        '
        'txtColF8
        '
        Me.txtColF8.FormatText = "###,###,###.##"
        Me.txtColF8.Name = "txtColF8"
        '
        'txtColJ9
        '
        Me.txtColJ9.FormatText = "###,###,###.##"
        Me.txtColJ9.Name = "txtColJ9"
        '
        'txtColH8
        '
        Me.txtColH8.FormatText = "###,###,###.##"
        Me.txtColH8.Name = "txtColH8"
        '
        'txtColG15
        '
        Me.txtColG15.FormatText = "###,###,###.##"
        Me.txtColG15.Name = "txtColG15"
        '
        'txtColK8
        '
        Me.txtColK8.Name = "txtColK8"
        '
        'txtColC1
        '
        Me.txtColC1.Name = "txtColC1"
        '
        'txtColG14
        '
        Me.txtColG14.FormatText = "###,###,###.##"
        Me.txtColG14.Name = "txtColG14"
        '
        'txtColG8
        '
        Me.txtColG8.FormatText = "###,###,###.##"
        Me.txtColG8.Name = "txtColG8"
        '
        'txtColG13
        '
        Me.txtColG13.FormatText = "###,###,###.##"
        Me.txtColG13.Name = "txtColG13"
        '
        'txtColI8
        '
        Me.txtColI8.FormatText = "###,###,###.##"
        Me.txtColI8.Name = "txtColI8"
        '
        'txtColG12
        '
        Me.txtColG12.FormatText = "###,###,###.##"
        Me.txtColG12.Name = "txtColG12"
        '
        'txtColG11
        '
        Me.txtColG11.FormatText = "###,###,###.##"
        Me.txtColG11.Name = "txtColG11"
        '
        'txtColG10
        '
        Me.txtColG10.FormatText = "###,###,###.##"
        Me.txtColG10.Name = "txtColG10"
        '
        'txtColG9
        '
        Me.txtColG9.FormatText = "###,###,###.##"
        Me.txtColG9.Name = "txtColG9"
        '
        'txtColC15
        '
        Me.txtColC15.Name = "txtColC15"
        '
        'txtColD15
        '
        Me.txtColD15.Name = "txtColD15"
        '
        'txtColE15
        '
        Me.txtColE15.FormatText = "###,###,###.##"
        Me.txtColE15.Name = "txtColE15"
        '
        'txtColF15
        '
        Me.txtColF15.FormatText = "###,###,###.##"
        Me.txtColF15.Name = "txtColF15"
        '
        'txtColB5
        '
        Me.txtColB5.Name = "txtColB5"
        '
        'txtColH15
        '
        Me.txtColH15.FormatText = "###,###,###.##"
        Me.txtColH15.Name = "txtColH15"
        '
        'txtColI15
        '
        Me.txtColI15.FormatText = "###,###,###.##"
        Me.txtColI15.Name = "txtColI15"
        '
        'txtColK15
        '
        Me.txtColK15.Name = "txtColK15"
        '
        'txtColC14
        '
        Me.txtColC14.Name = "txtColC14"
        '
        'txtColD14
        '
        Me.txtColD14.Name = "txtColD14"
        '
        'txtColE14
        '
        Me.txtColE14.FormatText = "###,###,###.##"
        Me.txtColE14.Name = "txtColE14"
        '
        'txtColF14
        '
        Me.txtColF14.FormatText = "###,###,###.##"
        Me.txtColF14.Name = "txtColF14"
        '
        'txtColH14
        '
        Me.txtColH14.FormatText = "###,###,###.##"
        Me.txtColH14.Name = "txtColH14"
        '
        'txtColI14
        '
        Me.txtColI14.FormatText = "###,###,###.##"
        Me.txtColI14.Name = "txtColI14"
        '
        'txtColK14
        '
        Me.txtColK14.Name = "txtColK14"
        '
        'txtColC13
        '
        Me.txtColC13.Name = "txtColC13"
        '
        'txtColD13
        '
        Me.txtColD13.Name = "txtColD13"
        '
        'txtColB8
        '
        Me.txtColB8.Name = "txtColB8"
        '
        'txtColE13
        '
        Me.txtColE13.FormatText = "###,###,###.##"
        Me.txtColE13.Name = "txtColE13"
        '
        'txtColF13
        '
        Me.txtColF13.FormatText = "###,###,###.##"
        Me.txtColF13.Name = "txtColF13"
        '
        'txtColH13
        '
        Me.txtColH13.FormatText = "###,###,###.##"
        Me.txtColH13.Name = "txtColH13"
        '
        'txtColI13
        '
        Me.txtColI13.FormatText = "###,###,###.##"
        Me.txtColI13.Name = "txtColI13"
        '
        'txtColK13
        '
        Me.txtColK13.Name = "txtColK13"
        '
        'txtColC12
        '
        Me.txtColC12.Name = "txtColC12"
        '
        'txtColD12
        '
        Me.txtColD12.Name = "txtColD12"
        '
        'txtColE12
        '
        Me.txtColE12.FormatText = "###,###,###.##"
        Me.txtColE12.Name = "txtColE12"
        '
        'txtColF12
        '
        Me.txtColF12.FormatText = "###,###,###.##"
        Me.txtColF12.Name = "txtColF12"
        '
        'txtColH12
        '
        Me.txtColH12.FormatText = "###,###,###.##"
        Me.txtColH12.Name = "txtColH12"
        '
        'txtColI12
        '
        Me.txtColI12.FormatText = "###,###,###.##"
        Me.txtColI12.Name = "txtColI12"
        '
        'txtColK12
        '
        Me.txtColK12.Name = "txtColK12"
        '
        'txtColB6
        '
        Me.txtColB6.Name = "txtColB6"
        '
        'txtColC11
        '
        Me.txtColC11.Name = "txtColC11"
        '
        'txtColD11
        '
        Me.txtColD11.Name = "txtColD11"
        '
        'txtColE11
        '
        Me.txtColE11.FormatText = "###,###,###.##"
        Me.txtColE11.Name = "txtColE11"
        '
        'txtColF11
        '
        Me.txtColF11.FormatText = "###,###,###.##"
        Me.txtColF11.Name = "txtColF11"
        '
        'txtColH11
        '
        Me.txtColH11.FormatText = "###,###,###.##"
        Me.txtColH11.Name = "txtColH11"
        '
        'txtColI11
        '
        Me.txtColI11.FormatText = "###,###,###.##"
        Me.txtColI11.Name = "txtColI11"
        '
        'txtColK11
        '
        Me.txtColK11.Name = "txtColK11"
        '
        'txtColC10
        '
        Me.txtColC10.Name = "txtColC10"
        '
        'txtColD10
        '
        Me.txtColD10.Name = "txtColD10"
        '
        'txtColE10
        '
        Me.txtColE10.FormatText = "###,###,###.##"
        Me.txtColE10.Name = "txtColE10"
        '
        'txtColF10
        '
        Me.txtColF10.FormatText = "###,###,###.##"
        Me.txtColF10.Name = "txtColF10"
        '
        'txtColH10
        '
        Me.txtColH10.FormatText = "###,###,###.##"
        Me.txtColH10.Name = "txtColH10"
        '
        'txtColB3
        '
        Me.txtColB3.Name = "txtColB3"
        '
        'txtColI10
        '
        Me.txtColI10.FormatText = "###,###,###.##"
        Me.txtColI10.Name = "txtColI10"
        '
        'txtColK10
        '
        Me.txtColK10.Name = "txtColK10"
        '
        'txtColC9
        '
        Me.txtColC9.Name = "txtColC9"
        '
        'txtColD9
        '
        Me.txtColD9.Name = "txtColD9"
        '
        'txtColE9
        '
        Me.txtColE9.FormatText = "###,###,###.##"
        Me.txtColE9.Name = "txtColE9"
        '
        'txtColF9
        '
        Me.txtColF9.FormatText = "###,###,###.##"
        Me.txtColF9.Name = "txtColF9"
        '
        'txtColH9
        '
        Me.txtColH9.FormatText = "###,###,###.##"
        Me.txtColH9.Name = "txtColH9"
        '
        'txtColI9
        '
        Me.txtColI9.FormatText = "###,###,###.##"
        Me.txtColI9.Name = "txtColI9"
        '
        'txtColK9
        '
        Me.txtColK9.Name = "txtColK9"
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
        'txtColB9
        '
        Me.txtColB9.Name = "txtColB9"
        '
        'btnColA15
        '
        Me.btnColA15.Name = "btnColA15"
        '
        'btnColA14
        '
        Me.btnColA14.Name = "btnColA14"
        '
        'btnColA13
        '
        Me.btnColA13.Name = "btnColA13"
        '
        'btnColA12
        '
        Me.btnColA12.Name = "btnColA12"
        '
        'btnColA11
        '
        Me.btnColA11.Name = "btnColA11"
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
        'txtColL9
        '
        Me.txtColL9.Name = "txtColL9"
        '
        'txtColL15
        '
        Me.txtColL15.Name = "txtColL15"
        '
        'txtColL10
        '
        Me.txtColL10.Name = "txtColL10"
        '
        'txtColL12
        '
        Me.txtColL12.Name = "txtColL12"
        '
        'txtColL11
        '
        Me.txtColL11.Name = "txtColL11"
        '
        'txtColL14
        '
        Me.txtColL14.Name = "txtColL14"
        '
        'txtColL13
        '
        Me.txtColL13.Name = "txtColL13"
        '
        'cboWhere6
        '
        Me.cboWhere6.Name = "cboWhere6"
        Me.cboWhere6.Size = New System.Drawing.Size(144, 20)
        '
        'lblWhere6
        '
        Me.lblWhere6.Name = "lblWhere6"
        '
        'txtColA9
        '
        Me.txtColA9.Name = "txtColA9"
        '
        'txtColA10
        '
        Me.txtColA10.Name = "txtColA10"
        '
        'txtColA11
        '
        Me.txtColA11.Name = "txtColA11"
        '
        'txtColA12
        '
        Me.txtColA12.Name = "txtColA12"
        '
        'txtColA13
        '
        Me.txtColA13.Name = "txtColA13"
        '
        'txtColA14
        '
        Me.txtColA14.Name = "txtColA14"
        '
        'txtColA15
        '
        Me.txtColA15.Name = "txtColA15"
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
        'txtColJ4
        '
        Me.txtColJ4.FormatText = "###,###,###.##"
        Me.txtColJ4.Name = "txtColJ4"
        '
        'txtColB1
        '
        Me.txtColB1.Name = "txtColB1"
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
        'FrmOrderShipList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(1006, 547)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmOrderShipList"
        Me.GrpWhereAdd.ResumeLayout(False)
        Me.ctlGamen.ResumeLayout(False)
        Me.grpList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
