Partial Class FrmOrderShipment
    Inherits GalnoVex.FrmBaseList

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents chkColA2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA4 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA5 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA6 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA7 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA8 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA9 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA10 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA11 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA12 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA13 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA14 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColA15 As System.Windows.Forms.CheckBox
    Friend WithEvents ctlToolBer2 As System.Windows.Forms.ToolBar
    Friend WithEvents toolbtnAllCheck As System.Windows.Forms.ToolBarButton
    Friend WithEvents toolbtnAllClear As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlToolBer As System.Windows.Forms.ToolBar
    Friend WithEvents toolbtnFix As System.Windows.Forms.ToolBarButton
    Public WithEvents toolbtnReleace As System.Windows.Forms.ToolBarButton
    Friend WithEvents chkColA1 As System.Windows.Forms.CheckBox
    Friend WithEvents toolbtnCancel As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBar2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents GrpWhereDate As System.Windows.Forms.GroupBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents rdbSended As System.Windows.Forms.RadioButton
    Friend WithEvents rdbFixed As System.Windows.Forms.RadioButton
    Friend WithEvents rdbNoFix As System.Windows.Forms.RadioButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmOrderShipment))
        Me.chkColA1 = New System.Windows.Forms.CheckBox
        Me.chkColA2 = New System.Windows.Forms.CheckBox
        Me.chkColA3 = New System.Windows.Forms.CheckBox
        Me.chkColA4 = New System.Windows.Forms.CheckBox
        Me.chkColA5 = New System.Windows.Forms.CheckBox
        Me.chkColA6 = New System.Windows.Forms.CheckBox
        Me.chkColA7 = New System.Windows.Forms.CheckBox
        Me.chkColA8 = New System.Windows.Forms.CheckBox
        Me.chkColA9 = New System.Windows.Forms.CheckBox
        Me.chkColA10 = New System.Windows.Forms.CheckBox
        Me.chkColA11 = New System.Windows.Forms.CheckBox
        Me.chkColA12 = New System.Windows.Forms.CheckBox
        Me.chkColA13 = New System.Windows.Forms.CheckBox
        Me.chkColA14 = New System.Windows.Forms.CheckBox
        Me.chkColA15 = New System.Windows.Forms.CheckBox
        Me.ctlToolBer2 = New System.Windows.Forms.ToolBar
        Me.toolbtnAllCheck = New System.Windows.Forms.ToolBarButton
        Me.toolbtnAllClear = New System.Windows.Forms.ToolBarButton
        Me.ctlToolBer = New System.Windows.Forms.ToolBar
        Me.toolbtnFix = New System.Windows.Forms.ToolBarButton
        Me.toolbtnReleace = New System.Windows.Forms.ToolBarButton
        Me.toolbtnCancel = New System.Windows.Forms.ToolBar
        Me.ToolBar2 = New System.Windows.Forms.ToolBarButton
        Me.GrpWhereDate = New System.Windows.Forms.GroupBox
        Me.btnSearch = New System.Windows.Forms.Button
        Me.rdbSended = New System.Windows.Forms.RadioButton
        Me.rdbFixed = New System.Windows.Forms.RadioButton
        Me.rdbNoFix = New System.Windows.Forms.RadioButton
        Me.GrpWhereAdd.SuspendLayout()
        Me.grpList.SuspendLayout()
        Me.ctlGamen.SuspendLayout()
        Me.GrpWhereDate.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtColD15
        '
        Me.txtColD15.Name = "txtColD15"
        '
        'txtColB2
        '
        Me.txtColB2.Name = "txtColB2"
        '
        'txtColC15
        '
        Me.txtColC15.Name = "txtColC15"
        '
        'txtColC1
        '
        Me.txtColC1.Name = "txtColC1"
        '
        'txtColG9
        '
        Me.txtColG9.FormatText = "###,###,###.##"
        Me.txtColG9.Name = "txtColG9"
        '
        'txtColB5
        '
        Me.txtColB5.Name = "txtColB5"
        '
        'txtColG10
        '
        Me.txtColG10.FormatText = "###,###,###.##"
        Me.txtColG10.Name = "txtColG10"
        '
        'txtColB8
        '
        Me.txtColB8.Name = "txtColB8"
        '
        'txtColG11
        '
        Me.txtColG11.FormatText = "###,###,###.##"
        Me.txtColG11.Name = "txtColG11"
        '
        'txtColB6
        '
        Me.txtColB6.Name = "txtColB6"
        '
        'txtColG12
        '
        Me.txtColG12.FormatText = "###,###,###.##"
        Me.txtColG12.Name = "txtColG12"
        '
        'txtColB3
        '
        Me.txtColB3.Name = "txtColB3"
        '
        'txtColG13
        '
        Me.txtColG13.FormatText = "###,###,###.##"
        Me.txtColG13.Name = "txtColG13"
        '
        'txtColG14
        '
        Me.txtColG14.FormatText = "###,###,###.##"
        Me.txtColG14.Name = "txtColG14"
        '
        'txtColG15
        '
        Me.txtColG15.FormatText = "###,###,###.##"
        Me.txtColG15.Name = "txtColG15"
        '
        'txtColJ9
        '
        Me.txtColJ9.FormatText = "###,###,###.##"
        Me.txtColJ9.Name = "txtColJ9"
        '
        'txtColJ10
        '
        Me.txtColJ10.FormatText = "###,###,###.##"
        Me.txtColJ10.Name = "txtColJ10"
        '
        'txtColJ11
        '
        Me.txtColJ11.FormatText = "###,###,###.##"
        Me.txtColJ11.Name = "txtColJ11"
        '
        'txtColJ12
        '
        Me.txtColJ12.FormatText = "###,###,###.##"
        Me.txtColJ12.Name = "txtColJ12"
        '
        'txtColJ13
        '
        Me.txtColJ13.FormatText = "###,###,###.##"
        Me.txtColJ13.Name = "txtColJ13"
        '
        'txtColJ14
        '
        Me.txtColJ14.FormatText = "###,###,###.##"
        Me.txtColJ14.Name = "txtColJ14"
        '
        'txtColJ15
        '
        Me.txtColJ15.FormatText = "###,###,###.##"
        Me.txtColJ15.Name = "txtColJ15"
        '
        'btnColA1
        '
        Me.btnColA1.Name = "btnColA1"
        Me.btnColA1.Visible = False
        '
        'cboWhere2
        '
        Me.cboWhere2.DropDownWidth = 144
        Me.cboWhere2.Name = "cboWhere2"
        Me.cboWhere2.Size = New System.Drawing.Size(144, 20)
        '
        'lblColL
        '
        Me.lblColL.Name = "lblColL"
        '
        'lblWhere2
        '
        Me.lblWhere2.Name = "lblWhere2"
        '
        'lblColK
        '
        Me.lblColK.Name = "lblColK"
        '
        'cboWhere3
        '
        Me.cboWhere3.DropDownWidth = 144
        Me.cboWhere3.Name = "cboWhere3"
        Me.cboWhere3.Size = New System.Drawing.Size(144, 20)
        '
        'lblColI
        '
        Me.lblColI.Name = "lblColI"
        '
        'lblWhere3
        '
        Me.lblWhere3.Name = "lblWhere3"
        '
        'lblColJ
        '
        Me.lblColJ.Name = "lblColJ"
        '
        'cboWhere4
        '
        Me.cboWhere4.DropDownWidth = 144
        Me.cboWhere4.Name = "cboWhere4"
        Me.cboWhere4.Size = New System.Drawing.Size(144, 20)
        '
        'lblColH
        '
        Me.lblColH.Name = "lblColH"
        '
        'lblWhere4
        '
        Me.lblWhere4.Name = "lblWhere4"
        '
        'lblColG
        '
        Me.lblColG.Name = "lblColG"
        '
        'cboWhere5
        '
        Me.cboWhere5.DropDownWidth = 144
        Me.cboWhere5.Name = "cboWhere5"
        Me.cboWhere5.Size = New System.Drawing.Size(144, 20)
        '
        'lblColF
        '
        Me.lblColF.Name = "lblColF"
        '
        'lblWhere5
        '
        Me.lblWhere5.Name = "lblWhere5"
        '
        'lblColE
        '
        Me.lblColE.Name = "lblColE"
        '
        'cboWhere1
        '
        Me.cboWhere1.DropDownWidth = 144
        Me.cboWhere1.Name = "cboWhere1"
        Me.cboWhere1.Size = New System.Drawing.Size(144, 20)
        '
        'lblColD
        '
        Me.lblColD.Name = "lblColD"
        '
        'lblWhere1
        '
        Me.lblWhere1.Name = "lblWhere1"
        '
        'lblColC
        '
        Me.lblColC.Name = "lblColC"
        '
        'GrpWhereAdd
        '
        Me.GrpWhereAdd.Location = New System.Drawing.Point(16, 96)
        Me.GrpWhereAdd.Name = "GrpWhereAdd"
        '
        'lblColB
        '
        Me.lblColB.Name = "lblColB"
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        '
        'lblColA
        '
        Me.lblColA.Name = "lblColA"
        Me.lblColA.Text = "選択"
        '
        'txtColA1
        '
        Me.txtColA1.Name = "txtColA1"
        '
        'txtColB1
        '
        Me.txtColB1.Name = "txtColB1"
        '
        'txtColE15
        '
        Me.txtColE15.FormatText = "###,###,###.##"
        Me.txtColE15.Name = "txtColE15"
        '
        'txtColC2
        '
        Me.txtColC2.Name = "txtColC2"
        '
        'txtPageMax
        '
        Me.txtPageMax.Location = New System.Drawing.Point(912, 192)
        Me.txtPageMax.Name = "txtPageMax"
        '
        'picNext
        '
        Me.picNext.Location = New System.Drawing.Point(952, 192)
        Me.picNext.Name = "picNext"
        '
        'txtPageNow
        '
        Me.txtPageNow.Location = New System.Drawing.Point(848, 192)
        Me.txtPageNow.Name = "txtPageNow"
        '
        'lblPaging
        '
        Me.lblPaging.Location = New System.Drawing.Point(890, 192)
        Me.lblPaging.Name = "lblPaging"
        '
        'picBefore
        '
        Me.picBefore.Location = New System.Drawing.Point(808, 192)
        Me.picBefore.Name = "picBefore"
        '
        'grpList
        '
        Me.grpList.Controls.Add(Me.chkColA15)
        Me.grpList.Controls.Add(Me.chkColA14)
        Me.grpList.Controls.Add(Me.chkColA13)
        Me.grpList.Controls.Add(Me.chkColA12)
        Me.grpList.Controls.Add(Me.chkColA11)
        Me.grpList.Controls.Add(Me.chkColA10)
        Me.grpList.Controls.Add(Me.chkColA9)
        Me.grpList.Controls.Add(Me.chkColA8)
        Me.grpList.Controls.Add(Me.chkColA7)
        Me.grpList.Controls.Add(Me.chkColA6)
        Me.grpList.Controls.Add(Me.chkColA5)
        Me.grpList.Controls.Add(Me.chkColA4)
        Me.grpList.Controls.Add(Me.chkColA3)
        Me.grpList.Controls.Add(Me.chkColA2)
        Me.grpList.Controls.Add(Me.chkColA1)
        Me.grpList.Location = New System.Drawing.Point(6, 216)
        Me.grpList.Name = "grpList"
        Me.grpList.Controls.SetChildIndex(Me.txtColA15, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColA14, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColA13, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColA12, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColA11, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColA10, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColA9, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColA8, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColA7, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColA6, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColA5, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColA4, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColA3, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColA2, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColA1, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblColL, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColL10, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColL1, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColL2, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColL3, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColL4, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColL5, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColL6, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColL7, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColL8, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColL9, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColL11, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColL12, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColL13, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColL14, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColL15, 0)
        Me.grpList.Controls.SetChildIndex(Me.btnColA1, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColB3, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColB2, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColB4, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColB5, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColB6, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColB7, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColB8, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColB9, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColB10, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColB11, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColB12, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColB13, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColB14, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColB15, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColB1, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblColA, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblColB, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblColC, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblColD, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblColE, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblColI, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblColK, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblColF, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblColH, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColC1, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColD1, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColE1, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColF1, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColH1, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColI1, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColK1, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColK2, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColI2, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColH2, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColF2, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColE2, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColD2, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColC2, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColK3, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColI3, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColH3, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColF3, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColE3, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColD3, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColC3, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColK4, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColI4, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColH4, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColF4, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColE4, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColD4, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColC4, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColK5, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColI5, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColH5, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColF5, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColE5, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColD5, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColC5, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColK6, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColI6, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColH6, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColF6, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColE6, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColD6, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColC6, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColK7, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColI7, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColH7, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColF7, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColE7, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColD7, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColC7, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColK8, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColI8, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColH8, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColF8, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColE8, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColD8, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColC8, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColK9, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColI9, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColH9, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColF9, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColE9, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColD9, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColC9, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColK10, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColI10, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColH10, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColF10, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColE10, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColD10, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColC10, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColK11, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColI11, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColH11, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColF11, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColE11, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColD11, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColC11, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColK12, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColI12, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColH12, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColF12, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColE12, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColD12, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColC12, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColK13, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColI13, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColH13, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColF13, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColE13, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColD13, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColC13, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColK14, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColI14, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColH14, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColF14, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColE14, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColD14, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColC14, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColK15, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColI15, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColH15, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColF15, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColE15, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColD15, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColC15, 0)
        Me.grpList.Controls.SetChildIndex(Me.btnColA2, 0)
        Me.grpList.Controls.SetChildIndex(Me.btnColA3, 0)
        Me.grpList.Controls.SetChildIndex(Me.btnColA4, 0)
        Me.grpList.Controls.SetChildIndex(Me.btnColA5, 0)
        Me.grpList.Controls.SetChildIndex(Me.btnColA6, 0)
        Me.grpList.Controls.SetChildIndex(Me.btnColA7, 0)
        Me.grpList.Controls.SetChildIndex(Me.btnColA8, 0)
        Me.grpList.Controls.SetChildIndex(Me.btnColA9, 0)
        Me.grpList.Controls.SetChildIndex(Me.btnColA10, 0)
        Me.grpList.Controls.SetChildIndex(Me.btnColA11, 0)
        Me.grpList.Controls.SetChildIndex(Me.btnColA12, 0)
        Me.grpList.Controls.SetChildIndex(Me.btnColA13, 0)
        Me.grpList.Controls.SetChildIndex(Me.btnColA14, 0)
        Me.grpList.Controls.SetChildIndex(Me.btnColA15, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblColG, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColG1, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColG2, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColG3, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColG4, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColG5, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColG6, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColG7, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColG8, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColG9, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColG10, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColG11, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColG12, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColG13, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColG14, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColG15, 0)
        Me.grpList.Controls.SetChildIndex(Me.lblColJ, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColJ1, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColJ2, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColJ3, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColJ4, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColJ5, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColJ6, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColJ7, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColJ8, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColJ9, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColJ10, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColJ11, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColJ12, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColJ13, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColJ14, 0)
        Me.grpList.Controls.SetChildIndex(Me.txtColJ15, 0)
        Me.grpList.Controls.SetChildIndex(Me.chkColA1, 0)
        Me.grpList.Controls.SetChildIndex(Me.chkColA2, 0)
        Me.grpList.Controls.SetChildIndex(Me.chkColA3, 0)
        Me.grpList.Controls.SetChildIndex(Me.chkColA4, 0)
        Me.grpList.Controls.SetChildIndex(Me.chkColA5, 0)
        Me.grpList.Controls.SetChildIndex(Me.chkColA6, 0)
        Me.grpList.Controls.SetChildIndex(Me.chkColA7, 0)
        Me.grpList.Controls.SetChildIndex(Me.chkColA8, 0)
        Me.grpList.Controls.SetChildIndex(Me.chkColA9, 0)
        Me.grpList.Controls.SetChildIndex(Me.chkColA10, 0)
        Me.grpList.Controls.SetChildIndex(Me.chkColA11, 0)
        Me.grpList.Controls.SetChildIndex(Me.chkColA12, 0)
        Me.grpList.Controls.SetChildIndex(Me.chkColA13, 0)
        Me.grpList.Controls.SetChildIndex(Me.chkColA14, 0)
        Me.grpList.Controls.SetChildIndex(Me.chkColA15, 0)
        '
        'ctlGamen
        '
        Me.ctlGamen.Controls.Add(Me.GrpWhereDate)
        Me.ctlGamen.Name = "ctlGamen"
        Me.ctlGamen.Controls.SetChildIndex(Me.GrpWhereDate, 0)
        Me.ctlGamen.Controls.SetChildIndex(Me.grpList, 0)
        Me.ctlGamen.Controls.SetChildIndex(Me.GrpWhereAdd, 0)
        Me.ctlGamen.Controls.SetChildIndex(Me.txtPageMax, 0)
        Me.ctlGamen.Controls.SetChildIndex(Me.picNext, 0)
        Me.ctlGamen.Controls.SetChildIndex(Me.txtPageNow, 0)
        Me.ctlGamen.Controls.SetChildIndex(Me.lblPaging, 0)
        Me.ctlGamen.Controls.SetChildIndex(Me.picBefore, 0)
        '
        'ctlToolBer_Exit
        '
        Me.ctlToolBer_Exit.Name = "ctlToolBer_Exit"
        '
        'txtColF15
        '
        Me.txtColF15.FormatText = "###,###,###.##"
        Me.txtColF15.Name = "txtColF15"
        '
        'txtColA3
        '
        Me.txtColA3.Name = "txtColA3"
        '
        'txtColH15
        '
        Me.txtColH15.FormatText = "###,###,###.##"
        Me.txtColH15.Name = "txtColH15"
        '
        'txtColC3
        '
        Me.txtColC3.Name = "txtColC3"
        '
        'txtColI15
        '
        Me.txtColI15.FormatText = "###,###,###.##"
        Me.txtColI15.Name = "txtColI15"
        '
        'txtColB4
        '
        Me.txtColB4.Name = "txtColB4"
        '
        'txtColK15
        '
        Me.txtColK15.Name = "txtColK15"
        '
        'txtColA4
        '
        Me.txtColA4.Name = "txtColA4"
        '
        'txtColC14
        '
        Me.txtColC14.Name = "txtColC14"
        '
        'txtColC4
        '
        Me.txtColC4.Name = "txtColC4"
        '
        'txtColD14
        '
        Me.txtColD14.Name = "txtColD14"
        '
        'txtColA5
        '
        Me.txtColA5.Name = "txtColA5"
        '
        'txtColE14
        '
        Me.txtColE14.FormatText = "###,###,###.##"
        Me.txtColE14.Name = "txtColE14"
        '
        'txtColA6
        '
        Me.txtColA6.Name = "txtColA6"
        '
        'txtColF14
        '
        Me.txtColF14.FormatText = "###,###,###.##"
        Me.txtColF14.Name = "txtColF14"
        '
        'txtColB7
        '
        Me.txtColB7.Name = "txtColB7"
        '
        'txtColH14
        '
        Me.txtColH14.FormatText = "###,###,###.##"
        Me.txtColH14.Name = "txtColH14"
        '
        'txtColC6
        '
        Me.txtColC6.Name = "txtColC6"
        '
        'txtColI14
        '
        Me.txtColI14.FormatText = "###,###,###.##"
        Me.txtColI14.Name = "txtColI14"
        '
        'txtColA7
        '
        Me.txtColA7.Name = "txtColA7"
        '
        'txtColK14
        '
        Me.txtColK14.Name = "txtColK14"
        '
        'txtColC7
        '
        Me.txtColC7.Name = "txtColC7"
        '
        'txtColC13
        '
        Me.txtColC13.Name = "txtColC13"
        '
        'txtColC5
        '
        Me.txtColC5.Name = "txtColC5"
        '
        'txtColD13
        '
        Me.txtColD13.Name = "txtColD13"
        '
        'txtColC8
        '
        Me.txtColC8.Name = "txtColC8"
        '
        'txtColE13
        '
        Me.txtColE13.FormatText = "###,###,###.##"
        Me.txtColE13.Name = "txtColE13"
        '
        'txtColA8
        '
        Me.txtColA8.Name = "txtColA8"
        '
        'txtColF13
        '
        Me.txtColF13.FormatText = "###,###,###.##"
        Me.txtColF13.Name = "txtColF13"
        '
        'txtColD8
        '
        Me.txtColD8.Name = "txtColD8"
        '
        'txtColH13
        '
        Me.txtColH13.FormatText = "###,###,###.##"
        Me.txtColH13.Name = "txtColH13"
        '
        'txtColE8
        '
        Me.txtColE8.FormatText = "###,###,###.##"
        Me.txtColE8.Name = "txtColE8"
        '
        'txtColI13
        '
        Me.txtColI13.FormatText = "###,###,###.##"
        Me.txtColI13.Name = "txtColI13"
        '
        'txtColD5
        '
        Me.txtColD5.Name = "txtColD5"
        '
        'txtColK13
        '
        Me.txtColK13.Name = "txtColK13"
        '
        'txtColD6
        '
        Me.txtColD6.Name = "txtColD6"
        '
        'txtColC12
        '
        Me.txtColC12.Name = "txtColC12"
        '
        'txtColD4
        '
        Me.txtColD4.Name = "txtColD4"
        '
        'txtColD12
        '
        Me.txtColD12.Name = "txtColD12"
        '
        'txtColD3
        '
        Me.txtColD3.Name = "txtColD3"
        '
        'txtColE12
        '
        Me.txtColE12.FormatText = "###,###,###.##"
        Me.txtColE12.Name = "txtColE12"
        '
        'txtColE2
        '
        Me.txtColE2.FormatText = "###,###,###.##"
        Me.txtColE2.Name = "txtColE2"
        '
        'txtColF12
        '
        Me.txtColF12.FormatText = "###,###,###.##"
        Me.txtColF12.Name = "txtColF12"
        '
        'txtColE1
        '
        Me.txtColE1.FormatText = "###,###,###.##"
        Me.txtColE1.Name = "txtColE1"
        '
        'txtColH12
        '
        Me.txtColH12.FormatText = "###,###,###.##"
        Me.txtColH12.Name = "txtColH12"
        '
        'txtColD1
        '
        Me.txtColD1.Name = "txtColD1"
        '
        'txtColI12
        '
        Me.txtColI12.FormatText = "###,###,###.##"
        Me.txtColI12.Name = "txtColI12"
        '
        'txtColD2
        '
        Me.txtColD2.Name = "txtColD2"
        '
        'txtColK12
        '
        Me.txtColK12.Name = "txtColK12"
        '
        'txtColE3
        '
        Me.txtColE3.FormatText = "###,###,###.##"
        Me.txtColE3.Name = "txtColE3"
        '
        'txtColC11
        '
        Me.txtColC11.Name = "txtColC11"
        '
        'txtColE4
        '
        Me.txtColE4.FormatText = "###,###,###.##"
        Me.txtColE4.Name = "txtColE4"
        '
        'txtColD11
        '
        Me.txtColD11.Name = "txtColD11"
        '
        'txtColE6
        '
        Me.txtColE6.FormatText = "###,###,###.##"
        Me.txtColE6.Name = "txtColE6"
        '
        'txtColE11
        '
        Me.txtColE11.FormatText = "###,###,###.##"
        Me.txtColE11.Name = "txtColE11"
        '
        'txtColE7
        '
        Me.txtColE7.FormatText = "###,###,###.##"
        Me.txtColE7.Name = "txtColE7"
        '
        'txtColF11
        '
        Me.txtColF11.FormatText = "###,###,###.##"
        Me.txtColF11.Name = "txtColF11"
        '
        'txtColD7
        '
        Me.txtColD7.Name = "txtColD7"
        '
        'txtColH11
        '
        Me.txtColH11.FormatText = "###,###,###.##"
        Me.txtColH11.Name = "txtColH11"
        '
        'txtColE5
        '
        Me.txtColE5.FormatText = "###,###,###.##"
        Me.txtColE5.Name = "txtColE5"
        '
        'txtColI11
        '
        Me.txtColI11.FormatText = "###,###,###.##"
        Me.txtColI11.Name = "txtColI11"
        '
        'txtColJ8
        '
        Me.txtColJ8.FormatText = "###,###,###.##"
        Me.txtColJ8.Name = "txtColJ8"
        '
        'txtColK11
        '
        Me.txtColK11.Name = "txtColK11"
        '
        'txtColL8
        '
        Me.txtColL8.Name = "txtColL8"
        '
        'txtColC10
        '
        Me.txtColC10.Name = "txtColC10"
        '
        'txtColH7
        '
        Me.txtColH7.FormatText = "###,###,###.##"
        Me.txtColH7.Name = "txtColH7"
        '
        'txtColD10
        '
        Me.txtColD10.Name = "txtColD10"
        '
        'txtColF7
        '
        Me.txtColF7.FormatText = "###,###,###.##"
        Me.txtColF7.Name = "txtColF7"
        '
        'txtColE10
        '
        Me.txtColE10.FormatText = "###,###,###.##"
        Me.txtColE10.Name = "txtColE10"
        '
        'txtColH5
        '
        Me.txtColH5.FormatText = "###,###,###.##"
        Me.txtColH5.Name = "txtColH5"
        '
        'txtColF10
        '
        Me.txtColF10.FormatText = "###,###,###.##"
        Me.txtColF10.Name = "txtColF10"
        '
        'txtColF5
        '
        Me.txtColF5.FormatText = "###,###,###.##"
        Me.txtColF5.Name = "txtColF5"
        '
        'txtColH10
        '
        Me.txtColH10.FormatText = "###,###,###.##"
        Me.txtColH10.Name = "txtColH10"
        '
        'txtColJ6
        '
        Me.txtColJ6.FormatText = "###,###,###.##"
        Me.txtColJ6.Name = "txtColJ6"
        '
        'txtColI10
        '
        Me.txtColI10.FormatText = "###,###,###.##"
        Me.txtColI10.Name = "txtColI10"
        '
        'txtColL6
        '
        Me.txtColL6.Name = "txtColL6"
        '
        'txtColK10
        '
        Me.txtColK10.Name = "txtColK10"
        '
        'txtColH6
        '
        Me.txtColH6.FormatText = "###,###,###.##"
        Me.txtColH6.Name = "txtColH6"
        '
        'txtColC9
        '
        Me.txtColC9.Name = "txtColC9"
        '
        'txtColJ4
        '
        Me.txtColJ4.FormatText = "###,###,###.##"
        Me.txtColJ4.Name = "txtColJ4"
        '
        'txtColD9
        '
        Me.txtColD9.Name = "txtColD9"
        '
        'txtColL4
        '
        Me.txtColL4.Name = "txtColL4"
        '
        'txtColE9
        '
        Me.txtColE9.FormatText = "###,###,###.##"
        Me.txtColE9.Name = "txtColE9"
        '
        'txtColH3
        '
        Me.txtColH3.FormatText = "###,###,###.##"
        Me.txtColH3.Name = "txtColH3"
        '
        'txtColF9
        '
        Me.txtColF9.FormatText = "###,###,###.##"
        Me.txtColF9.Name = "txtColF9"
        '
        'txtColF3
        '
        Me.txtColF3.FormatText = "###,###,###.##"
        Me.txtColF3.Name = "txtColF3"
        '
        'txtColH9
        '
        Me.txtColH9.FormatText = "###,###,###.##"
        Me.txtColH9.Name = "txtColH9"
        '
        'txtColJ2
        '
        Me.txtColJ2.FormatText = "###,###,###.##"
        Me.txtColJ2.Name = "txtColJ2"
        '
        'txtColI9
        '
        Me.txtColI9.FormatText = "###,###,###.##"
        Me.txtColI9.Name = "txtColI9"
        '
        'txtColL2
        '
        Me.txtColL2.Name = "txtColL2"
        '
        'txtColK9
        '
        Me.txtColK9.Name = "txtColK9"
        '
        'txtColJ1
        '
        Me.txtColJ1.FormatText = "###,###,###.##"
        Me.txtColJ1.Name = "txtColJ1"
        '
        'txtColB15
        '
        Me.txtColB15.Name = "txtColB15"
        '
        'txtColH1
        '
        Me.txtColH1.FormatText = "###,###,###.##"
        Me.txtColH1.Name = "txtColH1"
        '
        'txtColB14
        '
        Me.txtColB14.Name = "txtColB14"
        '
        'txtColF1
        '
        Me.txtColF1.FormatText = "###,###,###.##"
        Me.txtColF1.Name = "txtColF1"
        '
        'txtColB13
        '
        Me.txtColB13.Name = "txtColB13"
        '
        'txtColG1
        '
        Me.txtColG1.FormatText = "###,###,###.##"
        Me.txtColG1.Name = "txtColG1"
        '
        'txtColB12
        '
        Me.txtColB12.Name = "txtColB12"
        '
        'txtColI1
        '
        Me.txtColI1.FormatText = "###,###,###.##"
        Me.txtColI1.Name = "txtColI1"
        '
        'txtColB11
        '
        Me.txtColB11.Name = "txtColB11"
        '
        'txtColB10
        '
        Me.txtColB10.Name = "txtColB10"
        '
        'txtColL1
        '
        Me.txtColL1.Name = "txtColL1"
        '
        'txtColK1
        '
        Me.txtColK1.Name = "txtColK1"
        '
        'txtColB9
        '
        Me.txtColB9.Name = "txtColB9"
        '
        'txtColK2
        '
        Me.txtColK2.Name = "txtColK2"
        '
        'btnColA15
        '
        Me.btnColA15.Name = "btnColA15"
        Me.btnColA15.Visible = False
        '
        'txtColF2
        '
        Me.txtColF2.FormatText = "###,###,###.##"
        Me.txtColF2.Name = "txtColF2"
        '
        'btnColA14
        '
        Me.btnColA14.Name = "btnColA14"
        Me.btnColA14.Visible = False
        '
        'txtColH2
        '
        Me.txtColH2.FormatText = "###,###,###.##"
        Me.txtColH2.Name = "txtColH2"
        '
        'btnColA13
        '
        Me.btnColA13.Name = "btnColA13"
        Me.btnColA13.Visible = False
        '
        'txtColG2
        '
        Me.txtColG2.FormatText = "###,###,###.##"
        Me.txtColG2.Name = "txtColG2"
        '
        'btnColA12
        '
        Me.btnColA12.Name = "btnColA12"
        Me.btnColA12.Visible = False
        '
        'txtColI2
        '
        Me.txtColI2.FormatText = "###,###,###.##"
        Me.txtColI2.Name = "txtColI2"
        '
        'btnColA11
        '
        Me.btnColA11.Name = "btnColA11"
        Me.btnColA11.Visible = False
        '
        'btnColA10
        '
        Me.btnColA10.Name = "btnColA10"
        Me.btnColA10.Visible = False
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
        'btnColA9
        '
        Me.btnColA9.Name = "btnColA9"
        Me.btnColA9.Visible = False
        '
        'txtColI3
        '
        Me.txtColI3.FormatText = "###,###,###.##"
        Me.txtColI3.Name = "txtColI3"
        '
        'btnColA8
        '
        Me.btnColA8.Name = "btnColA8"
        Me.btnColA8.Visible = False
        '
        'txtColG3
        '
        Me.txtColG3.FormatText = "###,###,###.##"
        Me.txtColG3.Name = "txtColG3"
        '
        'btnColA7
        '
        Me.btnColA7.Name = "btnColA7"
        Me.btnColA7.Visible = False
        '
        'txtColK3
        '
        Me.txtColK3.Name = "txtColK3"
        '
        'btnColA6
        '
        Me.btnColA6.Name = "btnColA6"
        Me.btnColA6.Visible = False
        '
        'txtColH4
        '
        Me.txtColH4.FormatText = "###,###,###.##"
        Me.txtColH4.Name = "txtColH4"
        '
        'btnColA5
        '
        Me.btnColA5.Name = "btnColA5"
        Me.btnColA5.Visible = False
        '
        'txtColK4
        '
        Me.txtColK4.Name = "txtColK4"
        '
        'btnColA4
        '
        Me.btnColA4.Name = "btnColA4"
        Me.btnColA4.Visible = False
        '
        'txtColF4
        '
        Me.txtColF4.FormatText = "###,###,###.##"
        Me.txtColF4.Name = "txtColF4"
        '
        'btnColA3
        '
        Me.btnColA3.Name = "btnColA3"
        Me.btnColA3.Visible = False
        '
        'txtColG4
        '
        Me.txtColG4.FormatText = "###,###,###.##"
        Me.txtColG4.Name = "txtColG4"
        '
        'btnColA2
        '
        Me.btnColA2.Name = "btnColA2"
        Me.btnColA2.Visible = False
        '
        'txtColI4
        '
        Me.txtColI4.FormatText = "###,###,###.##"
        Me.txtColI4.Name = "txtColI4"
        '
        'txtColL9
        '
        Me.txtColL9.Name = "txtColL9"
        '
        'txtColK6
        '
        Me.txtColK6.Name = "txtColK6"
        '
        'txtColL15
        '
        Me.txtColL15.Name = "txtColL15"
        '
        'txtColL10
        '
        Me.txtColL10.Name = "txtColL10"
        '
        'txtColL7
        '
        Me.txtColL7.Name = "txtColL7"
        '
        'txtColF6
        '
        Me.txtColF6.FormatText = "###,###,###.##"
        Me.txtColF6.Name = "txtColF6"
        '
        'txtColL12
        '
        Me.txtColL12.Name = "txtColL12"
        '
        'txtColG6
        '
        Me.txtColG6.FormatText = "###,###,###.##"
        Me.txtColG6.Name = "txtColG6"
        '
        'txtColL11
        '
        Me.txtColL11.Name = "txtColL11"
        '
        'txtColI6
        '
        Me.txtColI6.FormatText = "###,###,###.##"
        Me.txtColI6.Name = "txtColI6"
        '
        'txtColL14
        '
        Me.txtColL14.Name = "txtColL14"
        '
        'txtColJ7
        '
        Me.txtColJ7.FormatText = "###,###,###.##"
        Me.txtColJ7.Name = "txtColJ7"
        '
        'txtColL13
        '
        Me.txtColL13.Name = "txtColL13"
        '
        'txtColI7
        '
        Me.txtColI7.FormatText = "###,###,###.##"
        Me.txtColI7.Name = "txtColI7"
        '
        'cboWhere6
        '
        Me.cboWhere6.Name = "cboWhere6"
        Me.cboWhere6.Size = New System.Drawing.Size(144, 20)
        '
        'txtColG7
        '
        Me.txtColG7.FormatText = "###,###,###.##"
        Me.txtColG7.Name = "txtColG7"
        '
        'lblWhere6
        '
        Me.lblWhere6.Name = "lblWhere6"
        '
        'txtColK7
        '
        Me.txtColK7.Name = "txtColK7"
        '
        'txtColA9
        '
        Me.txtColA9.Name = "txtColA9"
        '
        'txtColL5
        '
        Me.txtColL5.Name = "txtColL5"
        '
        'txtColA10
        '
        Me.txtColA10.Name = "txtColA10"
        '
        'txtColJ5
        '
        Me.txtColJ5.FormatText = "###,###,###.##"
        Me.txtColJ5.Name = "txtColJ5"
        '
        'txtColA11
        '
        Me.txtColA11.Name = "txtColA11"
        '
        'txtColI5
        '
        Me.txtColI5.FormatText = "###,###,###.##"
        Me.txtColI5.Name = "txtColI5"
        '
        'txtColA12
        '
        Me.txtColA12.Name = "txtColA12"
        '
        'txtColG5
        '
        Me.txtColG5.FormatText = "###,###,###.##"
        Me.txtColG5.Name = "txtColG5"
        '
        'txtColA13
        '
        Me.txtColA13.Name = "txtColA13"
        '
        'txtColK5
        '
        Me.txtColK5.Name = "txtColK5"
        '
        'txtColA14
        '
        Me.txtColA14.Name = "txtColA14"
        '
        'txtColF8
        '
        Me.txtColF8.FormatText = "###,###,###.##"
        Me.txtColF8.Name = "txtColF8"
        '
        'txtColA15
        '
        Me.txtColA15.Name = "txtColA15"
        '
        'txtColH8
        '
        Me.txtColH8.FormatText = "###,###,###.##"
        Me.txtColH8.Name = "txtColH8"
        '
        'txtColK8
        '
        Me.txtColK8.Name = "txtColK8"
        '
        'txtColG8
        '
        Me.txtColG8.FormatText = "###,###,###.##"
        Me.txtColG8.Name = "txtColG8"
        '
        'txtColI8
        '
        Me.txtColI8.FormatText = "###,###,###.##"
        Me.txtColI8.Name = "txtColI8"
        '
        'txtColA2
        '
        Me.txtColA2.Name = "txtColA2"
        '
        'chkColA1
        '
        Me.chkColA1.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA1.ForeColor = System.Drawing.Color.Transparent
        Me.chkColA1.Location = New System.Drawing.Point(8, 37)
        Me.chkColA1.Name = "chkColA1"
        Me.chkColA1.Size = New System.Drawing.Size(40, 19)
        Me.chkColA1.TabIndex = 100
        Me.chkColA1.Tag = "chkColA"
        '
        'chkColA2
        '
        Me.chkColA2.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA2.ForeColor = System.Drawing.Color.Transparent
        Me.chkColA2.Location = New System.Drawing.Point(8, 55)
        Me.chkColA2.Name = "chkColA2"
        Me.chkColA2.Size = New System.Drawing.Size(40, 19)
        Me.chkColA2.TabIndex = 200
        Me.chkColA2.Tag = "chkColA"
        '
        'chkColA3
        '
        Me.chkColA3.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA3.ForeColor = System.Drawing.Color.Transparent
        Me.chkColA3.Location = New System.Drawing.Point(8, 74)
        Me.chkColA3.Name = "chkColA3"
        Me.chkColA3.Size = New System.Drawing.Size(40, 19)
        Me.chkColA3.TabIndex = 300
        Me.chkColA3.Tag = "chkColA"
        '
        'chkColA4
        '
        Me.chkColA4.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA4.ForeColor = System.Drawing.Color.Transparent
        Me.chkColA4.Location = New System.Drawing.Point(8, 93)
        Me.chkColA4.Name = "chkColA4"
        Me.chkColA4.Size = New System.Drawing.Size(40, 19)
        Me.chkColA4.TabIndex = 400
        Me.chkColA4.Tag = "chkColA"
        '
        'chkColA5
        '
        Me.chkColA5.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA5.ForeColor = System.Drawing.Color.Transparent
        Me.chkColA5.Location = New System.Drawing.Point(8, 112)
        Me.chkColA5.Name = "chkColA5"
        Me.chkColA5.Size = New System.Drawing.Size(40, 19)
        Me.chkColA5.TabIndex = 500
        Me.chkColA5.Tag = "chkColA"
        '
        'chkColA6
        '
        Me.chkColA6.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA6.ForeColor = System.Drawing.Color.Transparent
        Me.chkColA6.Location = New System.Drawing.Point(8, 131)
        Me.chkColA6.Name = "chkColA6"
        Me.chkColA6.Size = New System.Drawing.Size(40, 19)
        Me.chkColA6.TabIndex = 600
        Me.chkColA6.Tag = "chkColA"
        '
        'chkColA7
        '
        Me.chkColA7.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA7.ForeColor = System.Drawing.Color.Transparent
        Me.chkColA7.Location = New System.Drawing.Point(8, 150)
        Me.chkColA7.Name = "chkColA7"
        Me.chkColA7.Size = New System.Drawing.Size(40, 19)
        Me.chkColA7.TabIndex = 700
        Me.chkColA7.Tag = "chkColA"
        '
        'chkColA8
        '
        Me.chkColA8.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA8.ForeColor = System.Drawing.Color.Transparent
        Me.chkColA8.Location = New System.Drawing.Point(8, 169)
        Me.chkColA8.Name = "chkColA8"
        Me.chkColA8.Size = New System.Drawing.Size(40, 19)
        Me.chkColA8.TabIndex = 800
        Me.chkColA8.Tag = "chkColA"
        '
        'chkColA9
        '
        Me.chkColA9.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA9.ForeColor = System.Drawing.Color.Transparent
        Me.chkColA9.Location = New System.Drawing.Point(8, 188)
        Me.chkColA9.Name = "chkColA9"
        Me.chkColA9.Size = New System.Drawing.Size(40, 19)
        Me.chkColA9.TabIndex = 900
        Me.chkColA9.Tag = "chkColA"
        '
        'chkColA10
        '
        Me.chkColA10.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA10.ForeColor = System.Drawing.Color.Transparent
        Me.chkColA10.Location = New System.Drawing.Point(8, 207)
        Me.chkColA10.Name = "chkColA10"
        Me.chkColA10.Size = New System.Drawing.Size(40, 19)
        Me.chkColA10.TabIndex = 1000
        Me.chkColA10.Tag = "chkColA"
        '
        'chkColA11
        '
        Me.chkColA11.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA11.ForeColor = System.Drawing.Color.Transparent
        Me.chkColA11.Location = New System.Drawing.Point(8, 226)
        Me.chkColA11.Name = "chkColA11"
        Me.chkColA11.Size = New System.Drawing.Size(40, 19)
        Me.chkColA11.TabIndex = 1100
        Me.chkColA11.Tag = "chkColA"
        '
        'chkColA12
        '
        Me.chkColA12.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA12.ForeColor = System.Drawing.Color.Transparent
        Me.chkColA12.Location = New System.Drawing.Point(8, 245)
        Me.chkColA12.Name = "chkColA12"
        Me.chkColA12.Size = New System.Drawing.Size(40, 19)
        Me.chkColA12.TabIndex = 1200
        Me.chkColA12.Tag = "chkColA"
        '
        'chkColA13
        '
        Me.chkColA13.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA13.ForeColor = System.Drawing.Color.Transparent
        Me.chkColA13.Location = New System.Drawing.Point(8, 264)
        Me.chkColA13.Name = "chkColA13"
        Me.chkColA13.Size = New System.Drawing.Size(40, 19)
        Me.chkColA13.TabIndex = 1300
        Me.chkColA13.Tag = "chkColA"
        '
        'chkColA14
        '
        Me.chkColA14.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA14.ForeColor = System.Drawing.Color.Transparent
        Me.chkColA14.Location = New System.Drawing.Point(8, 283)
        Me.chkColA14.Name = "chkColA14"
        Me.chkColA14.Size = New System.Drawing.Size(40, 19)
        Me.chkColA14.TabIndex = 1400
        Me.chkColA14.Tag = "chkColA"
        '
        'chkColA15
        '
        Me.chkColA15.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA15.ForeColor = System.Drawing.Color.Transparent
        Me.chkColA15.Location = New System.Drawing.Point(8, 302)
        Me.chkColA15.Name = "chkColA15"
        Me.chkColA15.Size = New System.Drawing.Size(40, 19)
        Me.chkColA15.TabIndex = 1500
        Me.chkColA15.Tag = "chkColA"
        '
        'ctlToolBer2
        '
        Me.ctlToolBer2.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBer2.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.toolbtnAllCheck, Me.toolbtnAllClear})
        Me.ctlToolBer2.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBer2.Divider = False
        Me.ctlToolBer2.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBer2.DropDownArrows = True
        Me.ctlToolBer2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBer2.ImageList = Me.ctlImageList
        Me.ctlToolBer2.Location = New System.Drawing.Point(244, 1)
        Me.ctlToolBer2.Name = "ctlToolBer2"
        Me.ctlToolBer2.ShowToolTips = True
        Me.ctlToolBer2.Size = New System.Drawing.Size(128, 55)
        Me.ctlToolBer2.TabIndex = 12
        '
        'toolbtnAllCheck
        '
        Me.toolbtnAllCheck.ImageIndex = 2
        Me.toolbtnAllCheck.Text = "全選択"
        Me.toolbtnAllCheck.ToolTipText = "全選択します"
        '
        'toolbtnAllClear
        '
        Me.toolbtnAllClear.ImageIndex = 3
        Me.toolbtnAllClear.Text = "選択解除"
        Me.toolbtnAllClear.ToolTipText = "選択解除します"
        '
        'ctlToolBer
        '
        Me.ctlToolBer.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBer.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.toolbtnFix, Me.toolbtnReleace})
        Me.ctlToolBer.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBer.Divider = False
        Me.ctlToolBer.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBer.DropDownArrows = True
        Me.ctlToolBer.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBer.ImageList = Me.ctlImageList
        Me.ctlToolBer.Location = New System.Drawing.Point(8, 3)
        Me.ctlToolBer.Name = "ctlToolBer"
        Me.ctlToolBer.ShowToolTips = True
        Me.ctlToolBer.Size = New System.Drawing.Size(128, 55)
        Me.ctlToolBer.TabIndex = 13
        '
        'toolbtnFix
        '
        Me.toolbtnFix.ImageIndex = 5
        Me.toolbtnFix.Text = "確定"
        Me.toolbtnFix.ToolTipText = "確定します"
        '
        'toolbtnReleace
        '
        Me.toolbtnReleace.ImageIndex = 6
        Me.toolbtnReleace.Text = "確定解除"
        Me.toolbtnReleace.ToolTipText = "確定解除します"
        '
        'toolbtnCancel
        '
        Me.toolbtnCancel.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.toolbtnCancel.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBar2})
        Me.toolbtnCancel.ButtonSize = New System.Drawing.Size(32, 32)
        Me.toolbtnCancel.Divider = False
        Me.toolbtnCancel.Dock = System.Windows.Forms.DockStyle.None
        Me.toolbtnCancel.DropDownArrows = True
        Me.toolbtnCancel.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.toolbtnCancel.ImageList = Me.ctlImageList
        Me.toolbtnCancel.Location = New System.Drawing.Point(152, 0)
        Me.toolbtnCancel.Name = "toolbtnCancel"
        Me.toolbtnCancel.ShowToolTips = True
        Me.toolbtnCancel.Size = New System.Drawing.Size(48, 55)
        Me.toolbtnCancel.TabIndex = 18
        '
        'ToolBar2
        '
        Me.ToolBar2.ImageIndex = 1
        Me.ToolBar2.Text = "やり直し"
        Me.ToolBar2.ToolTipText = "やり直します"
        '
        'GrpWhereDate
        '
        Me.GrpWhereDate.Controls.Add(Me.btnSearch)
        Me.GrpWhereDate.Controls.Add(Me.rdbSended)
        Me.GrpWhereDate.Controls.Add(Me.rdbFixed)
        Me.GrpWhereDate.Controls.Add(Me.rdbNoFix)
        Me.GrpWhereDate.Location = New System.Drawing.Point(16, 16)
        Me.GrpWhereDate.Name = "GrpWhereDate"
        Me.GrpWhereDate.Size = New System.Drawing.Size(976, 72)
        Me.GrpWhereDate.TabIndex = 244
        Me.GrpWhereDate.TabStop = False
        Me.GrpWhereDate.Text = "対象"
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.LightGray
        Me.btnSearch.Location = New System.Drawing.Point(408, 24)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(112, 24)
        Me.btnSearch.TabIndex = 393
        Me.btnSearch.Text = "検索"
        '
        'rdbSended
        '
        Me.rdbSended.Location = New System.Drawing.Point(296, 24)
        Me.rdbSended.Name = "rdbSended"
        Me.rdbSended.TabIndex = 392
        Me.rdbSended.Text = "送信済データ"
        '
        'rdbFixed
        '
        Me.rdbFixed.Location = New System.Drawing.Point(128, 24)
        Me.rdbFixed.Name = "rdbFixed"
        Me.rdbFixed.Size = New System.Drawing.Size(160, 24)
        Me.rdbFixed.TabIndex = 391
        Me.rdbFixed.Text = "確定済データ(送信対象)"
        '
        'rdbNoFix
        '
        Me.rdbNoFix.Checked = True
        Me.rdbNoFix.Location = New System.Drawing.Point(16, 24)
        Me.rdbNoFix.Name = "rdbNoFix"
        Me.rdbNoFix.Size = New System.Drawing.Size(120, 24)
        Me.rdbNoFix.TabIndex = 390
        Me.rdbNoFix.TabStop = True
        Me.rdbNoFix.Text = "未確定データ"
        '
        'FrmOrderShipment
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(1006, 627)
        Me.Controls.Add(Me.ctlToolBer2)
        Me.Controls.Add(Me.ctlToolBer)
        Me.Controls.Add(Me.toolbtnCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmOrderShipment"
        Me.Controls.SetChildIndex(Me.toolbtnCancel, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBer, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBer2, 0)
        Me.Controls.SetChildIndex(Me.ctlToolBer_Exit, 0)
        Me.Controls.SetChildIndex(Me.ctlGamen, 0)
        Me.GrpWhereAdd.ResumeLayout(False)
        Me.grpList.ResumeLayout(False)
        Me.ctlGamen.ResumeLayout(False)
        Me.GrpWhereDate.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
