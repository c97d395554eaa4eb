Partial Public Class FrmBaseDetailsIP
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

    'メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。  
    'Windows フォーム デザイナでのみ、この方法を使用してこれを変更します。
    'コード エディタを使って、これを変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBaseDetailsIP))
        Me.lblStatus = New System.Windows.Forms.Label
        Me.cmbStatus = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.picBefore = New System.Windows.Forms.PictureBox
        Me.lblPaging = New System.Windows.Forms.Label
        Me.txtPageNow = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.picNext = New System.Windows.Forms.PictureBox
        Me.txtPageMax = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.grpSellerInfo = New System.Windows.Forms.GroupBox
        Me.txtEnd = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtStart = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtShipLoc = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtPayerCd = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblEnd = New System.Windows.Forms.Label
        Me.lblStart = New System.Windows.Forms.Label
        Me.lblShipLoc = New System.Windows.Forms.Label
        Me.lblPayerCd = New System.Windows.Forms.Label
        Me.grpSearch = New System.Windows.Forms.GroupBox
        Me.cmbOwnerShipDate = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbTradeNum = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblTradeNum = New System.Windows.Forms.Label
        Me.lblOwnerShipDate = New System.Windows.Forms.Label
        Me.grpDetail = New System.Windows.Forms.GroupBox
        Me.cmbColG1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColG10 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColG11 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColG12 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColG13 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColG14 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColG15 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColG2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColG3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColG4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColG5 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColG6 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColG7 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColG8 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColG9 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.txtColG15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblColA = New System.Windows.Forms.Label
        Me.chkColA15 = New System.Windows.Forms.CheckBox
        Me.chkColA14 = New System.Windows.Forms.CheckBox
        Me.chkColA13 = New System.Windows.Forms.CheckBox
        Me.chkColA12 = New System.Windows.Forms.CheckBox
        Me.chkColA11 = New System.Windows.Forms.CheckBox
        Me.chkColA10 = New System.Windows.Forms.CheckBox
        Me.chkColA9 = New System.Windows.Forms.CheckBox
        Me.chkColA8 = New System.Windows.Forms.CheckBox
        Me.chkColA7 = New System.Windows.Forms.CheckBox
        Me.chkColA6 = New System.Windows.Forms.CheckBox
        Me.chkColA5 = New System.Windows.Forms.CheckBox
        Me.chkColA4 = New System.Windows.Forms.CheckBox
        Me.chkColA3 = New System.Windows.Forms.CheckBox
        Me.chkColA2 = New System.Windows.Forms.CheckBox
        Me.chkColA1 = New System.Windows.Forms.CheckBox
        Me.txtTotal2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtTotal1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblTotal2 = New System.Windows.Forms.Label
        Me.lblTotal1 = New System.Windows.Forms.Label
        Me.txtColL15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblColL = New System.Windows.Forms.Label
        Me.txtColK15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblColK = New System.Windows.Forms.Label
        Me.lblColJ = New System.Windows.Forms.Label
        Me.lblColG = New System.Windows.Forms.Label
        Me.txtColC15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblColH = New System.Windows.Forms.Label
        Me.lblColF = New System.Windows.Forms.Label
        Me.lblColI = New System.Windows.Forms.Label
        Me.lblColE = New System.Windows.Forms.Label
        Me.lblColD = New System.Windows.Forms.Label
        Me.lblColC = New System.Windows.Forms.Label
        Me.lblColB = New System.Windows.Forms.Label
        Me.txtColB1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.cmbColH1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColH10 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColH11 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColH12 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColH13 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColH14 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColH15 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColH2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColH3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColH4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColH5 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColH6 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColH7 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColH8 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColH9 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColI1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColI10 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColI11 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColI12 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColI13 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColI14 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColI15 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColI2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColI3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColI4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColI5 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColI6 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColI7 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColI8 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColI9 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColJ1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColJ10 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColJ11 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColJ12 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColJ13 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColJ14 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColJ15 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColJ2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColJ3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColJ4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColJ5 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColJ6 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColJ7 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColJ8 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbColJ9 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.txtColH15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ToolBar3 = New System.Windows.Forms.ToolBar
        Me.ToolBar4 = New System.Windows.Forms.ToolBar
        Me.ToolBar2 = New System.Windows.Forms.ToolBar
        Me.oemImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlPanel.SuspendLayout()
        CType(Me.picBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpSellerInfo.SuspendLayout()
        Me.grpSearch.SuspendLayout()
        Me.grpDetail.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(450, 35)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(60, 23)
        Me.lblStatus.TabIndex = 597
        Me.lblStatus.Text = "状況"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbStatus
        '
        Me.cmbStatus.AllowLower = False
        Me.cmbStatus.AllowNumber = False
        Me.cmbStatus.AllowUpper = False
        Me.cmbStatus.DecimalPlace = 0
        Me.cmbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStatus.FormatText = ""
        Me.cmbStatus.Fraction_Mode = False
        Me.cmbStatus.FractionType = 1
        Me.cmbStatus.HankakuOnly = False
        Me.cmbStatus.HighlightText = True
        Me.cmbStatus.Location = New System.Drawing.Point(510, 35)
        Me.cmbStatus.MaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.cmbStatus.MinValue = New Decimal(New Integer() {-1530494977, 232830, 0, -2147483648})
        Me.cmbStatus.MustBe = False
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.ObjectJpName = ""
        Me.cmbStatus.PressSearchMode = 0
        Me.cmbStatus.Size = New System.Drawing.Size(121, 20)
        Me.cmbStatus.SplitChr = ":"
        Me.cmbStatus.SplitMode = 0
        Me.cmbStatus.TabIndex = 6
        Me.cmbStatus.TextMode = 0
        Me.cmbStatus.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbStatus.ZenkakuOnly = False
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.LightGreen
        Me.ctlImageList.Images.SetKeyName(0, "")
        Me.ctlImageList.Images.SetKeyName(1, "")
        Me.ctlImageList.Images.SetKeyName(2, "")
        Me.ctlImageList.Images.SetKeyName(3, "")
        Me.ctlImageList.Images.SetKeyName(4, "")
        Me.ctlImageList.Images.SetKeyName(5, "")
        Me.ctlImageList.Images.SetKeyName(6, "")
        Me.ctlImageList.Images.SetKeyName(7, "")
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BackgroundImage = CType(resources.GetObject("ctlPanel.BackgroundImage"), System.Drawing.Image)
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.Add(Me.picBefore)
        Me.ctlPanel.Controls.Add(Me.lblPaging)
        Me.ctlPanel.Controls.Add(Me.txtPageNow)
        Me.ctlPanel.Controls.Add(Me.picNext)
        Me.ctlPanel.Controls.Add(Me.txtPageMax)
        Me.ctlPanel.Controls.Add(Me.grpSellerInfo)
        Me.ctlPanel.Controls.Add(Me.grpSearch)
        Me.ctlPanel.Controls.Add(Me.grpDetail)
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 56)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(1002, 648)
        Me.ctlPanel.TabIndex = 0
        '
        'picBefore
        '
        Me.picBefore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBefore.Image = CType(resources.GetObject("picBefore.Image"), System.Drawing.Image)
        Me.picBefore.Location = New System.Drawing.Point(808, 216)
        Me.picBefore.Name = "picBefore"
        Me.picBefore.Size = New System.Drawing.Size(32, 16)
        Me.picBefore.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBefore.TabIndex = 253
        Me.picBefore.TabStop = False
        Me.picBefore.Visible = False
        '
        'lblPaging
        '
        Me.lblPaging.Location = New System.Drawing.Point(880, 216)
        Me.lblPaging.Name = "lblPaging"
        Me.lblPaging.Size = New System.Drawing.Size(16, 19)
        Me.lblPaging.TabIndex = 252
        Me.lblPaging.Text = "／"
        Me.lblPaging.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPaging.Visible = False
        '
        'txtPageNow
        '
        Me.txtPageNow.AllowLower = False
        Me.txtPageNow.AllowNumber = False
        Me.txtPageNow.AllowUpper = False
        Me.txtPageNow.DecimalPlace = 0
        Me.txtPageNow.FormatText = ""
        Me.txtPageNow.FractionMode = False
        Me.txtPageNow.FractionType = 1
        Me.txtPageNow.HankakuOnly = False
        Me.txtPageNow.HighlightText = True
        Me.txtPageNow.Location = New System.Drawing.Point(848, 216)
        Me.txtPageNow.MaxLength = 100
        Me.txtPageNow.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtPageNow.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPageNow.MustBe = False
        Me.txtPageNow.Name = "txtPageNow"
        Me.txtPageNow.ObjectJpName = ""
        Me.txtPageNow.ReadOnly = True
        Me.txtPageNow.Size = New System.Drawing.Size(32, 19)
        Me.txtPageNow.TabIndex = 251
        Me.txtPageNow.TabStop = False
        Me.txtPageNow.Text = "1"
        Me.txtPageNow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPageNow.TextMode = 1
        Me.txtPageNow.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPageNow.Visible = False
        Me.txtPageNow.ZenkakuOnly = False
        '
        'picNext
        '
        Me.picNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picNext.Image = CType(resources.GetObject("picNext.Image"), System.Drawing.Image)
        Me.picNext.Location = New System.Drawing.Point(936, 216)
        Me.picNext.Name = "picNext"
        Me.picNext.Size = New System.Drawing.Size(32, 16)
        Me.picNext.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picNext.TabIndex = 250
        Me.picNext.TabStop = False
        Me.picNext.Visible = False
        '
        'txtPageMax
        '
        Me.txtPageMax.AllowLower = False
        Me.txtPageMax.AllowNumber = False
        Me.txtPageMax.AllowUpper = False
        Me.txtPageMax.DecimalPlace = 0
        Me.txtPageMax.FormatText = ""
        Me.txtPageMax.FractionMode = False
        Me.txtPageMax.FractionType = 1
        Me.txtPageMax.HankakuOnly = False
        Me.txtPageMax.HighlightText = True
        Me.txtPageMax.Location = New System.Drawing.Point(896, 216)
        Me.txtPageMax.MaxLength = 1000
        Me.txtPageMax.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtPageMax.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPageMax.MustBe = False
        Me.txtPageMax.Name = "txtPageMax"
        Me.txtPageMax.ObjectJpName = ""
        Me.txtPageMax.ReadOnly = True
        Me.txtPageMax.Size = New System.Drawing.Size(32, 19)
        Me.txtPageMax.TabIndex = 249
        Me.txtPageMax.TabStop = False
        Me.txtPageMax.Text = "1"
        Me.txtPageMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPageMax.TextMode = 1
        Me.txtPageMax.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPageMax.Visible = False
        Me.txtPageMax.ZenkakuOnly = False
        '
        'grpSellerInfo
        '
        Me.grpSellerInfo.BackColor = System.Drawing.Color.Transparent
        Me.grpSellerInfo.Controls.Add(Me.txtEnd)
        Me.grpSellerInfo.Controls.Add(Me.txtStart)
        Me.grpSellerInfo.Controls.Add(Me.txtShipLoc)
        Me.grpSellerInfo.Controls.Add(Me.txtPayerCd)
        Me.grpSellerInfo.Controls.Add(Me.lblEnd)
        Me.grpSellerInfo.Controls.Add(Me.lblStart)
        Me.grpSellerInfo.Controls.Add(Me.lblShipLoc)
        Me.grpSellerInfo.Controls.Add(Me.lblPayerCd)
        Me.grpSellerInfo.Location = New System.Drawing.Point(8, 16)
        Me.grpSellerInfo.Name = "grpSellerInfo"
        Me.grpSellerInfo.Size = New System.Drawing.Size(900, 90)
        Me.grpSellerInfo.TabIndex = 0
        Me.grpSellerInfo.TabStop = False
        Me.grpSellerInfo.Text = "取引情報"
        '
        'txtEnd
        '
        Me.txtEnd.AllowLower = False
        Me.txtEnd.AllowNumber = False
        Me.txtEnd.AllowUpper = False
        Me.txtEnd.DecimalPlace = 0
        Me.txtEnd.Enabled = False
        Me.txtEnd.FormatText = "###,###,###.##"
        Me.txtEnd.FractionMode = False
        Me.txtEnd.FractionType = 1
        Me.txtEnd.HankakuOnly = False
        Me.txtEnd.HighlightText = True
        Me.txtEnd.Location = New System.Drawing.Point(500, 48)
        Me.txtEnd.MaxLength = 20
        Me.txtEnd.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtEnd.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtEnd.MustBe = False
        Me.txtEnd.Name = "txtEnd"
        Me.txtEnd.ObjectJpName = ""
        Me.txtEnd.Size = New System.Drawing.Size(110, 19)
        Me.txtEnd.TabIndex = 4
        Me.txtEnd.TextMode = 0
        Me.txtEnd.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtEnd.ZenkakuOnly = False
        '
        'txtStart
        '
        Me.txtStart.AllowLower = False
        Me.txtStart.AllowNumber = False
        Me.txtStart.AllowUpper = False
        Me.txtStart.DecimalPlace = 0
        Me.txtStart.Enabled = False
        Me.txtStart.FormatText = "###,###,###.##"
        Me.txtStart.FractionMode = False
        Me.txtStart.FractionType = 1
        Me.txtStart.HankakuOnly = False
        Me.txtStart.HighlightText = True
        Me.txtStart.Location = New System.Drawing.Point(500, 24)
        Me.txtStart.MaxLength = 20
        Me.txtStart.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtStart.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtStart.MustBe = False
        Me.txtStart.Name = "txtStart"
        Me.txtStart.ObjectJpName = ""
        Me.txtStart.Size = New System.Drawing.Size(110, 19)
        Me.txtStart.TabIndex = 3
        Me.txtStart.TextMode = 0
        Me.txtStart.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtStart.ZenkakuOnly = False
        '
        'txtShipLoc
        '
        Me.txtShipLoc.AllowLower = False
        Me.txtShipLoc.AllowNumber = False
        Me.txtShipLoc.AllowUpper = False
        Me.txtShipLoc.DecimalPlace = 0
        Me.txtShipLoc.Enabled = False
        Me.txtShipLoc.FormatText = "###,###,###.##"
        Me.txtShipLoc.FractionMode = False
        Me.txtShipLoc.FractionType = 1
        Me.txtShipLoc.HankakuOnly = False
        Me.txtShipLoc.HighlightText = True
        Me.txtShipLoc.Location = New System.Drawing.Point(182, 48)
        Me.txtShipLoc.MaxLength = 20
        Me.txtShipLoc.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtShipLoc.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtShipLoc.MustBe = False
        Me.txtShipLoc.Name = "txtShipLoc"
        Me.txtShipLoc.ObjectJpName = ""
        Me.txtShipLoc.Size = New System.Drawing.Size(110, 19)
        Me.txtShipLoc.TabIndex = 2
        Me.txtShipLoc.TextMode = 0
        Me.txtShipLoc.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtShipLoc.ZenkakuOnly = False
        '
        'txtPayerCd
        '
        Me.txtPayerCd.AllowLower = False
        Me.txtPayerCd.AllowNumber = False
        Me.txtPayerCd.AllowUpper = False
        Me.txtPayerCd.DecimalPlace = 0
        Me.txtPayerCd.Enabled = False
        Me.txtPayerCd.FormatText = "###,###,###.##"
        Me.txtPayerCd.FractionMode = False
        Me.txtPayerCd.FractionType = 1
        Me.txtPayerCd.HankakuOnly = False
        Me.txtPayerCd.HighlightText = True
        Me.txtPayerCd.Location = New System.Drawing.Point(182, 24)
        Me.txtPayerCd.MaxLength = 20
        Me.txtPayerCd.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtPayerCd.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtPayerCd.MustBe = False
        Me.txtPayerCd.Name = "txtPayerCd"
        Me.txtPayerCd.ObjectJpName = ""
        Me.txtPayerCd.Size = New System.Drawing.Size(110, 19)
        Me.txtPayerCd.TabIndex = 1
        Me.txtPayerCd.TextMode = 0
        Me.txtPayerCd.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPayerCd.ZenkakuOnly = False
        '
        'lblEnd
        '
        Me.lblEnd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblEnd.Location = New System.Drawing.Point(360, 48)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(130, 23)
        Me.lblEnd.TabIndex = 7
        Me.lblEnd.Text = "対象期間終了（締め日）"
        Me.lblEnd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblStart
        '
        Me.lblStart.Location = New System.Drawing.Point(360, 24)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(130, 23)
        Me.lblStart.TabIndex = 5
        Me.lblStart.Text = "対象期間開始"
        Me.lblStart.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblShipLoc
        '
        Me.lblShipLoc.Location = New System.Drawing.Point(64, 48)
        Me.lblShipLoc.Name = "lblShipLoc"
        Me.lblShipLoc.Size = New System.Drawing.Size(110, 23)
        Me.lblShipLoc.TabIndex = 2
        Me.lblShipLoc.Text = "計上部署コード"
        Me.lblShipLoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPayerCd
        '
        Me.lblPayerCd.Location = New System.Drawing.Point(64, 24)
        Me.lblPayerCd.Name = "lblPayerCd"
        Me.lblPayerCd.Size = New System.Drawing.Size(100, 23)
        Me.lblPayerCd.TabIndex = 0
        Me.lblPayerCd.Text = "支払法人コード"
        Me.lblPayerCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpSearch
        '
        Me.grpSearch.BackColor = System.Drawing.Color.Transparent
        Me.grpSearch.Controls.Add(Me.cmbStatus)
        Me.grpSearch.Controls.Add(Me.lblStatus)
        Me.grpSearch.Controls.Add(Me.cmbOwnerShipDate)
        Me.grpSearch.Controls.Add(Me.cmbTradeNum)
        Me.grpSearch.Controls.Add(Me.lblTradeNum)
        Me.grpSearch.Controls.Add(Me.lblOwnerShipDate)
        Me.grpSearch.Location = New System.Drawing.Point(8, 120)
        Me.grpSearch.Name = "grpSearch"
        Me.grpSearch.Size = New System.Drawing.Size(900, 85)
        Me.grpSearch.TabIndex = 1
        Me.grpSearch.TabStop = False
        Me.grpSearch.Text = "データ検索"
        '
        'cmbOwnerShipDate
        '
        Me.cmbOwnerShipDate.AllowLower = False
        Me.cmbOwnerShipDate.AllowNumber = False
        Me.cmbOwnerShipDate.AllowUpper = False
        Me.cmbOwnerShipDate.DecimalPlace = 0
        Me.cmbOwnerShipDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOwnerShipDate.FormatText = ""
        Me.cmbOwnerShipDate.Fraction_Mode = False
        Me.cmbOwnerShipDate.FractionType = 1
        Me.cmbOwnerShipDate.HankakuOnly = False
        Me.cmbOwnerShipDate.HighlightText = True
        Me.cmbOwnerShipDate.Location = New System.Drawing.Point(90, 35)
        Me.cmbOwnerShipDate.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbOwnerShipDate.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbOwnerShipDate.MustBe = False
        Me.cmbOwnerShipDate.Name = "cmbOwnerShipDate"
        Me.cmbOwnerShipDate.ObjectJpName = ""
        Me.cmbOwnerShipDate.PressSearchMode = 0
        Me.cmbOwnerShipDate.Size = New System.Drawing.Size(120, 20)
        Me.cmbOwnerShipDate.SplitChr = ":"
        Me.cmbOwnerShipDate.SplitMode = 0
        Me.cmbOwnerShipDate.TabIndex = 4
        Me.cmbOwnerShipDate.TextMode = 0
        Me.cmbOwnerShipDate.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbOwnerShipDate.ZenkakuOnly = False
        '
        'cmbTradeNum
        '
        Me.cmbTradeNum.AllowLower = False
        Me.cmbTradeNum.AllowNumber = False
        Me.cmbTradeNum.AllowUpper = False
        Me.cmbTradeNum.DecimalPlace = 0
        Me.cmbTradeNum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTradeNum.FormatText = ""
        Me.cmbTradeNum.Fraction_Mode = False
        Me.cmbTradeNum.FractionType = 1
        Me.cmbTradeNum.HankakuOnly = False
        Me.cmbTradeNum.HighlightText = True
        Me.cmbTradeNum.Location = New System.Drawing.Point(300, 35)
        Me.cmbTradeNum.MaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.cmbTradeNum.MinValue = New Decimal(New Integer() {-1530494977, 232830, 0, -2147483648})
        Me.cmbTradeNum.MustBe = False
        Me.cmbTradeNum.Name = "cmbTradeNum"
        Me.cmbTradeNum.ObjectJpName = ""
        Me.cmbTradeNum.PressSearchMode = 0
        Me.cmbTradeNum.Size = New System.Drawing.Size(120, 20)
        Me.cmbTradeNum.SplitChr = ":"
        Me.cmbTradeNum.SplitMode = 0
        Me.cmbTradeNum.TabIndex = 5
        Me.cmbTradeNum.TextMode = 0
        Me.cmbTradeNum.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbTradeNum.ZenkakuOnly = False
        '
        'lblTradeNum
        '
        Me.lblTradeNum.Location = New System.Drawing.Point(240, 35)
        Me.lblTradeNum.Name = "lblTradeNum"
        Me.lblTradeNum.Size = New System.Drawing.Size(60, 23)
        Me.lblTradeNum.TabIndex = 28
        Me.lblTradeNum.Text = "取引番号"
        Me.lblTradeNum.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOwnerShipDate
        '
        Me.lblOwnerShipDate.Location = New System.Drawing.Point(30, 35)
        Me.lblOwnerShipDate.Name = "lblOwnerShipDate"
        Me.lblOwnerShipDate.Size = New System.Drawing.Size(60, 23)
        Me.lblOwnerShipDate.TabIndex = 29
        Me.lblOwnerShipDate.Text = "計上日"
        Me.lblOwnerShipDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpDetail
        '
        Me.grpDetail.BackColor = System.Drawing.Color.Transparent
        Me.grpDetail.Controls.Add(Me.cmbColG1)
        Me.grpDetail.Controls.Add(Me.cmbColG10)
        Me.grpDetail.Controls.Add(Me.cmbColG11)
        Me.grpDetail.Controls.Add(Me.cmbColG12)
        Me.grpDetail.Controls.Add(Me.cmbColG13)
        Me.grpDetail.Controls.Add(Me.cmbColG14)
        Me.grpDetail.Controls.Add(Me.cmbColG15)
        Me.grpDetail.Controls.Add(Me.cmbColG2)
        Me.grpDetail.Controls.Add(Me.cmbColG3)
        Me.grpDetail.Controls.Add(Me.cmbColG4)
        Me.grpDetail.Controls.Add(Me.cmbColG5)
        Me.grpDetail.Controls.Add(Me.cmbColG6)
        Me.grpDetail.Controls.Add(Me.cmbColG7)
        Me.grpDetail.Controls.Add(Me.cmbColG8)
        Me.grpDetail.Controls.Add(Me.cmbColG9)
        Me.grpDetail.Controls.Add(Me.txtColG15)
        Me.grpDetail.Controls.Add(Me.txtColG14)
        Me.grpDetail.Controls.Add(Me.txtColG13)
        Me.grpDetail.Controls.Add(Me.txtColG12)
        Me.grpDetail.Controls.Add(Me.txtColG11)
        Me.grpDetail.Controls.Add(Me.txtColG10)
        Me.grpDetail.Controls.Add(Me.txtColG9)
        Me.grpDetail.Controls.Add(Me.txtColG8)
        Me.grpDetail.Controls.Add(Me.txtColG7)
        Me.grpDetail.Controls.Add(Me.txtColG6)
        Me.grpDetail.Controls.Add(Me.txtColG5)
        Me.grpDetail.Controls.Add(Me.txtColG4)
        Me.grpDetail.Controls.Add(Me.txtColG3)
        Me.grpDetail.Controls.Add(Me.txtColG2)
        Me.grpDetail.Controls.Add(Me.txtColG1)
        Me.grpDetail.Controls.Add(Me.lblColA)
        Me.grpDetail.Controls.Add(Me.chkColA15)
        Me.grpDetail.Controls.Add(Me.chkColA14)
        Me.grpDetail.Controls.Add(Me.chkColA13)
        Me.grpDetail.Controls.Add(Me.chkColA12)
        Me.grpDetail.Controls.Add(Me.chkColA11)
        Me.grpDetail.Controls.Add(Me.chkColA10)
        Me.grpDetail.Controls.Add(Me.chkColA9)
        Me.grpDetail.Controls.Add(Me.chkColA8)
        Me.grpDetail.Controls.Add(Me.chkColA7)
        Me.grpDetail.Controls.Add(Me.chkColA6)
        Me.grpDetail.Controls.Add(Me.chkColA5)
        Me.grpDetail.Controls.Add(Me.chkColA4)
        Me.grpDetail.Controls.Add(Me.chkColA3)
        Me.grpDetail.Controls.Add(Me.chkColA2)
        Me.grpDetail.Controls.Add(Me.chkColA1)
        Me.grpDetail.Controls.Add(Me.txtTotal2)
        Me.grpDetail.Controls.Add(Me.txtTotal1)
        Me.grpDetail.Controls.Add(Me.lblTotal2)
        Me.grpDetail.Controls.Add(Me.lblTotal1)
        Me.grpDetail.Controls.Add(Me.txtColL15)
        Me.grpDetail.Controls.Add(Me.txtColL14)
        Me.grpDetail.Controls.Add(Me.txtColL13)
        Me.grpDetail.Controls.Add(Me.txtColL12)
        Me.grpDetail.Controls.Add(Me.txtColL11)
        Me.grpDetail.Controls.Add(Me.txtColL10)
        Me.grpDetail.Controls.Add(Me.txtColL9)
        Me.grpDetail.Controls.Add(Me.txtColL8)
        Me.grpDetail.Controls.Add(Me.txtColL7)
        Me.grpDetail.Controls.Add(Me.txtColL6)
        Me.grpDetail.Controls.Add(Me.txtColL5)
        Me.grpDetail.Controls.Add(Me.txtColL4)
        Me.grpDetail.Controls.Add(Me.txtColL3)
        Me.grpDetail.Controls.Add(Me.txtColL2)
        Me.grpDetail.Controls.Add(Me.txtColL1)
        Me.grpDetail.Controls.Add(Me.lblColL)
        Me.grpDetail.Controls.Add(Me.txtColK15)
        Me.grpDetail.Controls.Add(Me.txtColK14)
        Me.grpDetail.Controls.Add(Me.txtColK13)
        Me.grpDetail.Controls.Add(Me.txtColK12)
        Me.grpDetail.Controls.Add(Me.txtColK11)
        Me.grpDetail.Controls.Add(Me.txtColK10)
        Me.grpDetail.Controls.Add(Me.txtColK9)
        Me.grpDetail.Controls.Add(Me.txtColK8)
        Me.grpDetail.Controls.Add(Me.txtColK7)
        Me.grpDetail.Controls.Add(Me.txtColK6)
        Me.grpDetail.Controls.Add(Me.txtColK5)
        Me.grpDetail.Controls.Add(Me.txtColK4)
        Me.grpDetail.Controls.Add(Me.txtColK3)
        Me.grpDetail.Controls.Add(Me.txtColK2)
        Me.grpDetail.Controls.Add(Me.txtColK1)
        Me.grpDetail.Controls.Add(Me.lblColK)
        Me.grpDetail.Controls.Add(Me.lblColJ)
        Me.grpDetail.Controls.Add(Me.lblColG)
        Me.grpDetail.Controls.Add(Me.txtColC15)
        Me.grpDetail.Controls.Add(Me.txtColD15)
        Me.grpDetail.Controls.Add(Me.txtColE15)
        Me.grpDetail.Controls.Add(Me.txtColF15)
        Me.grpDetail.Controls.Add(Me.txtColC14)
        Me.grpDetail.Controls.Add(Me.txtColD14)
        Me.grpDetail.Controls.Add(Me.txtColE14)
        Me.grpDetail.Controls.Add(Me.txtColF14)
        Me.grpDetail.Controls.Add(Me.txtColC13)
        Me.grpDetail.Controls.Add(Me.txtColD13)
        Me.grpDetail.Controls.Add(Me.txtColE13)
        Me.grpDetail.Controls.Add(Me.txtColF13)
        Me.grpDetail.Controls.Add(Me.txtColC12)
        Me.grpDetail.Controls.Add(Me.txtColD12)
        Me.grpDetail.Controls.Add(Me.txtColE12)
        Me.grpDetail.Controls.Add(Me.txtColF12)
        Me.grpDetail.Controls.Add(Me.txtColC11)
        Me.grpDetail.Controls.Add(Me.txtColD11)
        Me.grpDetail.Controls.Add(Me.txtColE11)
        Me.grpDetail.Controls.Add(Me.txtColF11)
        Me.grpDetail.Controls.Add(Me.txtColC10)
        Me.grpDetail.Controls.Add(Me.txtColD10)
        Me.grpDetail.Controls.Add(Me.txtColE10)
        Me.grpDetail.Controls.Add(Me.txtColF10)
        Me.grpDetail.Controls.Add(Me.txtColC9)
        Me.grpDetail.Controls.Add(Me.txtColD9)
        Me.grpDetail.Controls.Add(Me.txtColE9)
        Me.grpDetail.Controls.Add(Me.txtColF9)
        Me.grpDetail.Controls.Add(Me.txtColC8)
        Me.grpDetail.Controls.Add(Me.txtColD8)
        Me.grpDetail.Controls.Add(Me.txtColE8)
        Me.grpDetail.Controls.Add(Me.txtColF8)
        Me.grpDetail.Controls.Add(Me.txtColC7)
        Me.grpDetail.Controls.Add(Me.txtColD7)
        Me.grpDetail.Controls.Add(Me.txtColE7)
        Me.grpDetail.Controls.Add(Me.txtColF7)
        Me.grpDetail.Controls.Add(Me.txtColC6)
        Me.grpDetail.Controls.Add(Me.txtColD6)
        Me.grpDetail.Controls.Add(Me.txtColE6)
        Me.grpDetail.Controls.Add(Me.txtColF6)
        Me.grpDetail.Controls.Add(Me.txtColC5)
        Me.grpDetail.Controls.Add(Me.txtColD5)
        Me.grpDetail.Controls.Add(Me.txtColE5)
        Me.grpDetail.Controls.Add(Me.txtColF5)
        Me.grpDetail.Controls.Add(Me.txtColC4)
        Me.grpDetail.Controls.Add(Me.txtColD4)
        Me.grpDetail.Controls.Add(Me.txtColE4)
        Me.grpDetail.Controls.Add(Me.txtColF4)
        Me.grpDetail.Controls.Add(Me.txtColC3)
        Me.grpDetail.Controls.Add(Me.txtColD3)
        Me.grpDetail.Controls.Add(Me.txtColE3)
        Me.grpDetail.Controls.Add(Me.txtColF3)
        Me.grpDetail.Controls.Add(Me.txtColC2)
        Me.grpDetail.Controls.Add(Me.txtColD2)
        Me.grpDetail.Controls.Add(Me.txtColE2)
        Me.grpDetail.Controls.Add(Me.txtColF2)
        Me.grpDetail.Controls.Add(Me.txtColF1)
        Me.grpDetail.Controls.Add(Me.txtColE1)
        Me.grpDetail.Controls.Add(Me.txtColD1)
        Me.grpDetail.Controls.Add(Me.txtColC1)
        Me.grpDetail.Controls.Add(Me.lblColH)
        Me.grpDetail.Controls.Add(Me.lblColF)
        Me.grpDetail.Controls.Add(Me.lblColI)
        Me.grpDetail.Controls.Add(Me.lblColE)
        Me.grpDetail.Controls.Add(Me.lblColD)
        Me.grpDetail.Controls.Add(Me.lblColC)
        Me.grpDetail.Controls.Add(Me.lblColB)
        Me.grpDetail.Controls.Add(Me.txtColB1)
        Me.grpDetail.Controls.Add(Me.txtColB15)
        Me.grpDetail.Controls.Add(Me.txtColB14)
        Me.grpDetail.Controls.Add(Me.txtColB13)
        Me.grpDetail.Controls.Add(Me.txtColB12)
        Me.grpDetail.Controls.Add(Me.txtColB11)
        Me.grpDetail.Controls.Add(Me.txtColB10)
        Me.grpDetail.Controls.Add(Me.txtColB9)
        Me.grpDetail.Controls.Add(Me.txtColB8)
        Me.grpDetail.Controls.Add(Me.txtColB7)
        Me.grpDetail.Controls.Add(Me.txtColB6)
        Me.grpDetail.Controls.Add(Me.txtColB5)
        Me.grpDetail.Controls.Add(Me.txtColB4)
        Me.grpDetail.Controls.Add(Me.txtColB2)
        Me.grpDetail.Controls.Add(Me.txtColB3)
        Me.grpDetail.Controls.Add(Me.cmbColH1)
        Me.grpDetail.Controls.Add(Me.cmbColH10)
        Me.grpDetail.Controls.Add(Me.cmbColH11)
        Me.grpDetail.Controls.Add(Me.cmbColH12)
        Me.grpDetail.Controls.Add(Me.cmbColH13)
        Me.grpDetail.Controls.Add(Me.cmbColH14)
        Me.grpDetail.Controls.Add(Me.cmbColH15)
        Me.grpDetail.Controls.Add(Me.cmbColH2)
        Me.grpDetail.Controls.Add(Me.cmbColH3)
        Me.grpDetail.Controls.Add(Me.cmbColH4)
        Me.grpDetail.Controls.Add(Me.cmbColH5)
        Me.grpDetail.Controls.Add(Me.cmbColH6)
        Me.grpDetail.Controls.Add(Me.cmbColH7)
        Me.grpDetail.Controls.Add(Me.cmbColH8)
        Me.grpDetail.Controls.Add(Me.cmbColH9)
        Me.grpDetail.Controls.Add(Me.cmbColI1)
        Me.grpDetail.Controls.Add(Me.cmbColI10)
        Me.grpDetail.Controls.Add(Me.cmbColI11)
        Me.grpDetail.Controls.Add(Me.cmbColI12)
        Me.grpDetail.Controls.Add(Me.cmbColI13)
        Me.grpDetail.Controls.Add(Me.cmbColI14)
        Me.grpDetail.Controls.Add(Me.cmbColI15)
        Me.grpDetail.Controls.Add(Me.cmbColI2)
        Me.grpDetail.Controls.Add(Me.cmbColI3)
        Me.grpDetail.Controls.Add(Me.cmbColI4)
        Me.grpDetail.Controls.Add(Me.cmbColI5)
        Me.grpDetail.Controls.Add(Me.cmbColI6)
        Me.grpDetail.Controls.Add(Me.cmbColI7)
        Me.grpDetail.Controls.Add(Me.cmbColI8)
        Me.grpDetail.Controls.Add(Me.cmbColI9)
        Me.grpDetail.Controls.Add(Me.cmbColJ1)
        Me.grpDetail.Controls.Add(Me.cmbColJ10)
        Me.grpDetail.Controls.Add(Me.cmbColJ11)
        Me.grpDetail.Controls.Add(Me.cmbColJ12)
        Me.grpDetail.Controls.Add(Me.cmbColJ13)
        Me.grpDetail.Controls.Add(Me.cmbColJ14)
        Me.grpDetail.Controls.Add(Me.cmbColJ15)
        Me.grpDetail.Controls.Add(Me.cmbColJ2)
        Me.grpDetail.Controls.Add(Me.cmbColJ3)
        Me.grpDetail.Controls.Add(Me.cmbColJ4)
        Me.grpDetail.Controls.Add(Me.cmbColJ5)
        Me.grpDetail.Controls.Add(Me.cmbColJ6)
        Me.grpDetail.Controls.Add(Me.cmbColJ7)
        Me.grpDetail.Controls.Add(Me.cmbColJ8)
        Me.grpDetail.Controls.Add(Me.cmbColJ9)
        Me.grpDetail.Controls.Add(Me.txtColH15)
        Me.grpDetail.Controls.Add(Me.txtColH14)
        Me.grpDetail.Controls.Add(Me.txtColH13)
        Me.grpDetail.Controls.Add(Me.txtColH12)
        Me.grpDetail.Controls.Add(Me.txtColH11)
        Me.grpDetail.Controls.Add(Me.txtColH10)
        Me.grpDetail.Controls.Add(Me.txtColH9)
        Me.grpDetail.Controls.Add(Me.txtColH8)
        Me.grpDetail.Controls.Add(Me.txtColH7)
        Me.grpDetail.Controls.Add(Me.txtColH6)
        Me.grpDetail.Controls.Add(Me.txtColH5)
        Me.grpDetail.Controls.Add(Me.txtColH4)
        Me.grpDetail.Controls.Add(Me.txtColH3)
        Me.grpDetail.Controls.Add(Me.txtColH2)
        Me.grpDetail.Controls.Add(Me.txtColH1)
        Me.grpDetail.Controls.Add(Me.txtColJ15)
        Me.grpDetail.Controls.Add(Me.txtColJ14)
        Me.grpDetail.Controls.Add(Me.txtColJ13)
        Me.grpDetail.Controls.Add(Me.txtColJ12)
        Me.grpDetail.Controls.Add(Me.txtColJ11)
        Me.grpDetail.Controls.Add(Me.txtColJ10)
        Me.grpDetail.Controls.Add(Me.txtColJ9)
        Me.grpDetail.Controls.Add(Me.txtColJ8)
        Me.grpDetail.Controls.Add(Me.txtColJ7)
        Me.grpDetail.Controls.Add(Me.txtColJ6)
        Me.grpDetail.Controls.Add(Me.txtColJ5)
        Me.grpDetail.Controls.Add(Me.txtColJ4)
        Me.grpDetail.Controls.Add(Me.txtColJ3)
        Me.grpDetail.Controls.Add(Me.txtColJ2)
        Me.grpDetail.Controls.Add(Me.txtColJ1)
        Me.grpDetail.Controls.Add(Me.txtColI15)
        Me.grpDetail.Controls.Add(Me.txtColI14)
        Me.grpDetail.Controls.Add(Me.txtColI13)
        Me.grpDetail.Controls.Add(Me.txtColI12)
        Me.grpDetail.Controls.Add(Me.txtColI11)
        Me.grpDetail.Controls.Add(Me.txtColI10)
        Me.grpDetail.Controls.Add(Me.txtColI9)
        Me.grpDetail.Controls.Add(Me.txtColI8)
        Me.grpDetail.Controls.Add(Me.txtColI7)
        Me.grpDetail.Controls.Add(Me.txtColI6)
        Me.grpDetail.Controls.Add(Me.txtColI5)
        Me.grpDetail.Controls.Add(Me.txtColI4)
        Me.grpDetail.Controls.Add(Me.txtColI3)
        Me.grpDetail.Controls.Add(Me.txtColI2)
        Me.grpDetail.Controls.Add(Me.txtColI1)
        Me.grpDetail.Enabled = False
        Me.grpDetail.Location = New System.Drawing.Point(8, 240)
        Me.grpDetail.Name = "grpDetail"
        Me.grpDetail.Size = New System.Drawing.Size(980, 376)
        Me.grpDetail.TabIndex = 237
        Me.grpDetail.TabStop = False
        Me.grpDetail.Tag = "cmbColI"
        Me.grpDetail.Text = "詳細"
        '
        'cmbColG1
        '
        Me.cmbColG1.AllowLower = False
        Me.cmbColG1.AllowNumber = False
        Me.cmbColG1.AllowUpper = False
        Me.cmbColG1.DecimalPlace = 0
        Me.cmbColG1.FormatText = ""
        Me.cmbColG1.Fraction_Mode = False
        Me.cmbColG1.FractionType = 1
        Me.cmbColG1.HankakuOnly = False
        Me.cmbColG1.HighlightText = True
        Me.cmbColG1.Location = New System.Drawing.Point(432, 36)
        Me.cmbColG1.MaxLength = 30
        Me.cmbColG1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG1.MustBe = False
        Me.cmbColG1.Name = "cmbColG1"
        Me.cmbColG1.ObjectJpName = ""
        Me.cmbColG1.PressSearchMode = 0
        Me.cmbColG1.Size = New System.Drawing.Size(88, 20)
        Me.cmbColG1.SplitChr = ":"
        Me.cmbColG1.SplitMode = 0
        Me.cmbColG1.TabIndex = 106
        Me.cmbColG1.Tag = "cmbColG"
        Me.cmbColG1.Text = "0"
        Me.cmbColG1.TextMode = 0
        Me.cmbColG1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG1.ZenkakuOnly = False
        '
        'cmbColG10
        '
        Me.cmbColG10.AllowLower = False
        Me.cmbColG10.AllowNumber = False
        Me.cmbColG10.AllowUpper = False
        Me.cmbColG10.DecimalPlace = 0
        Me.cmbColG10.FormatText = ""
        Me.cmbColG10.Fraction_Mode = False
        Me.cmbColG10.FractionType = 1
        Me.cmbColG10.HankakuOnly = False
        Me.cmbColG10.HighlightText = True
        Me.cmbColG10.Location = New System.Drawing.Point(432, 207)
        Me.cmbColG10.MaxLength = 30
        Me.cmbColG10.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG10.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG10.MustBe = False
        Me.cmbColG10.Name = "cmbColG10"
        Me.cmbColG10.ObjectJpName = ""
        Me.cmbColG10.PressSearchMode = 0
        Me.cmbColG10.Size = New System.Drawing.Size(88, 20)
        Me.cmbColG10.SplitChr = ":"
        Me.cmbColG10.SplitMode = 0
        Me.cmbColG10.TabIndex = 1006
        Me.cmbColG10.Tag = "cmbColG"
        Me.cmbColG10.Text = "0"
        Me.cmbColG10.TextMode = 0
        Me.cmbColG10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG10.ZenkakuOnly = False
        '
        'cmbColG11
        '
        Me.cmbColG11.AllowLower = False
        Me.cmbColG11.AllowNumber = False
        Me.cmbColG11.AllowUpper = False
        Me.cmbColG11.DecimalPlace = 0
        Me.cmbColG11.FormatText = ""
        Me.cmbColG11.Fraction_Mode = False
        Me.cmbColG11.FractionType = 1
        Me.cmbColG11.HankakuOnly = False
        Me.cmbColG11.HighlightText = True
        Me.cmbColG11.Location = New System.Drawing.Point(432, 226)
        Me.cmbColG11.MaxLength = 30
        Me.cmbColG11.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG11.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cmbColG11.MustBe = False
        Me.cmbColG11.Name = "cmbColG11"
        Me.cmbColG11.ObjectJpName = ""
        Me.cmbColG11.PressSearchMode = 0
        Me.cmbColG11.Size = New System.Drawing.Size(88, 20)
        Me.cmbColG11.SplitChr = ":"
        Me.cmbColG11.SplitMode = 0
        Me.cmbColG11.TabIndex = 1106
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
    End Sub
#End Region
End Class
