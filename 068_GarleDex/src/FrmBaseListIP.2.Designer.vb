Partial Public Class FrmBaseListIP
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBaseListIP))
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlGamen = New System.Windows.Forms.Panel
        Me.picBefore = New System.Windows.Forms.PictureBox
        Me.lblPaging = New System.Windows.Forms.Label
        Me.txtPageNow = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.picNext = New System.Windows.Forms.PictureBox
        Me.txtPageMax = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.grpClaimList = New System.Windows.Forms.GroupBox
        Me.btnColA1 = New System.Windows.Forms.Button
        Me.txtTotal1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtTotal4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblTotal4 = New System.Windows.Forms.Label
        Me.txtTotal5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtTotal3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtTotal2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblTotal5 = New System.Windows.Forms.Label
        Me.lblTotal3 = New System.Windows.Forms.Label
        Me.lblTotal2 = New System.Windows.Forms.Label
        Me.lblTotal1 = New System.Windows.Forms.Label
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
        Me.lblColG = New System.Windows.Forms.Label
        Me.btnColA15 = New System.Windows.Forms.Button
        Me.btnColA14 = New System.Windows.Forms.Button
        Me.btnColA13 = New System.Windows.Forms.Button
        Me.btnColA12 = New System.Windows.Forms.Button
        Me.btnColA11 = New System.Windows.Forms.Button
        Me.btnColA10 = New System.Windows.Forms.Button
        Me.btnColA9 = New System.Windows.Forms.Button
        Me.btnColA8 = New System.Windows.Forms.Button
        Me.btnColA7 = New System.Windows.Forms.Button
        Me.btnColA6 = New System.Windows.Forms.Button
        Me.btnColA5 = New System.Windows.Forms.Button
        Me.btnColA4 = New System.Windows.Forms.Button
        Me.btnColA3 = New System.Windows.Forms.Button
        Me.btnColA2 = New System.Windows.Forms.Button
        Me.txtColC15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH1 = New WeldeVio.IT2EXCtextBox(Me.components)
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
        Me.lblColA = New System.Windows.Forms.Label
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
        Me.txtColA1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.chkColI15 = New System.Windows.Forms.CheckBox
        Me.chkColI14 = New System.Windows.Forms.CheckBox
        Me.chkColI13 = New System.Windows.Forms.CheckBox
        Me.chkColI12 = New System.Windows.Forms.CheckBox
        Me.chkColI11 = New System.Windows.Forms.CheckBox
        Me.chkColI10 = New System.Windows.Forms.CheckBox
        Me.chkColI9 = New System.Windows.Forms.CheckBox
        Me.chkColI8 = New System.Windows.Forms.CheckBox
        Me.chkColI7 = New System.Windows.Forms.CheckBox
        Me.chkColI6 = New System.Windows.Forms.CheckBox
        Me.chkColI5 = New System.Windows.Forms.CheckBox
        Me.chkColI4 = New System.Windows.Forms.CheckBox
        Me.chkColI3 = New System.Windows.Forms.CheckBox
        Me.chkColI2 = New System.Windows.Forms.CheckBox
        Me.chkColI1 = New System.Windows.Forms.CheckBox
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
        Me.GrpTarget = New System.Windows.Forms.GroupBox
        Me.lblPayerCd = New System.Windows.Forms.Label
        Me.btnSearch = New System.Windows.Forms.Button
        Me.cmbPayerCd = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbStart = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cmbEnd = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblStart = New System.Windows.Forms.Label
        Me.lblEnd = New System.Windows.Forms.Label
        Me.ToolBar2 = New System.Windows.Forms.ToolBar
        Me.ToolBar3 = New System.Windows.Forms.ToolBar
        Me.oemImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlGamen.SuspendLayout()
        CType(Me.picBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNext, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpClaimList.SuspendLayout()
        Me.GrpTarget.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        Me.ctlImageList.Images.SetKeyName(0, "")
        Me.ctlImageList.Images.SetKeyName(1, "")
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBar1.Divider = False
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolBar1.ImageList = Me.ctlImageList
        Me.ToolBar1.Location = New System.Drawing.Point(956, 1)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(50, 55)
        Me.ToolBar1.TabIndex = 3
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Name = "tbbExit"
        Me.tbbExit.Text = "閉じる"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'ctlGamen
        '
        Me.ctlGamen.BackColor = System.Drawing.Color.Transparent
        Me.ctlGamen.BackgroundImage = CType(resources.GetObject("ctlGamen.BackgroundImage"), System.Drawing.Image)
        Me.ctlGamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlGamen.Controls.Add(Me.picBefore)
        Me.ctlGamen.Controls.Add(Me.lblPaging)
        Me.ctlGamen.Controls.Add(Me.txtPageNow)
        Me.ctlGamen.Controls.Add(Me.picNext)
        Me.ctlGamen.Controls.Add(Me.txtPageMax)
        Me.ctlGamen.Controls.Add(Me.grpClaimList)
        Me.ctlGamen.Controls.Add(Me.GrpTarget)
        Me.ctlGamen.Location = New System.Drawing.Point(0, 56)
        Me.ctlGamen.Name = "ctlGamen"
        Me.ctlGamen.Size = New System.Drawing.Size(1056, 576)
        Me.ctlGamen.TabIndex = 11
        '
        'picBefore
        '
        Me.picBefore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBefore.Image = CType(resources.GetObject("picBefore.Image"), System.Drawing.Image)
        Me.picBefore.Location = New System.Drawing.Point(824, 120)
        Me.picBefore.Name = "picBefore"
        Me.picBefore.Size = New System.Drawing.Size(32, 16)
        Me.picBefore.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBefore.TabIndex = 248
        Me.picBefore.TabStop = False
        Me.picBefore.Visible = False
        '
        'lblPaging
        '
        Me.lblPaging.Location = New System.Drawing.Point(896, 120)
        Me.lblPaging.Name = "lblPaging"
        Me.lblPaging.Size = New System.Drawing.Size(16, 19)
        Me.lblPaging.TabIndex = 247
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
        Me.txtPageNow.Location = New System.Drawing.Point(864, 120)
        Me.txtPageNow.MaxLength = 100
        Me.txtPageNow.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtPageNow.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPageNow.MustBe = False
        Me.txtPageNow.Name = "txtPageNow"
        Me.txtPageNow.ObjectJpName = ""
        Me.txtPageNow.ReadOnly = True
        Me.txtPageNow.Size = New System.Drawing.Size(32, 19)
        Me.txtPageNow.TabIndex = 246
        Me.txtPageNow.TabStop = False
        Me.txtPageNow.Text = "1"
        Me.txtPageNow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPageNow.TextMode = WeldeVio.IT2EXCtextBox.enumTextMode.value
        Me.txtPageNow.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPageNow.Visible = False
        Me.txtPageNow.ZenkakuOnly = False
        '
        'picNext
        '
        Me.picNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picNext.Image = CType(resources.GetObject("picNext.Image"), System.Drawing.Image)
        Me.picNext.Location = New System.Drawing.Point(952, 120)
        Me.picNext.Name = "picNext"
        Me.picNext.Size = New System.Drawing.Size(32, 16)
        Me.picNext.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picNext.TabIndex = 245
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
        Me.txtPageMax.Location = New System.Drawing.Point(912, 120)
        Me.txtPageMax.MaxLength = 1000
        Me.txtPageMax.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtPageMax.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPageMax.MustBe = False
        Me.txtPageMax.Name = "txtPageMax"
        Me.txtPageMax.ObjectJpName = ""
        Me.txtPageMax.ReadOnly = True
        Me.txtPageMax.Size = New System.Drawing.Size(32, 19)
        Me.txtPageMax.TabIndex = 244
        Me.txtPageMax.TabStop = False
        Me.txtPageMax.Text = "1"
        Me.txtPageMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPageMax.TextMode = WeldeVio.IT2EXCtextBox.enumTextMode.value
        Me.txtPageMax.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPageMax.Visible = False
        Me.txtPageMax.ZenkakuOnly = False
        '
        'grpClaimList
        '
        Me.grpClaimList.BackColor = System.Drawing.Color.Transparent
        Me.grpClaimList.Controls.Add(Me.btnColA1)
        Me.grpClaimList.Controls.Add(Me.txtTotal1)
        Me.grpClaimList.Controls.Add(Me.txtTotal4)
        Me.grpClaimList.Controls.Add(Me.lblTotal4)
        Me.grpClaimList.Controls.Add(Me.txtTotal5)
        Me.grpClaimList.Controls.Add(Me.txtTotal3)
        Me.grpClaimList.Controls.Add(Me.txtTotal2)
        Me.grpClaimList.Controls.Add(Me.lblTotal5)
        Me.grpClaimList.Controls.Add(Me.lblTotal3)
        Me.grpClaimList.Controls.Add(Me.lblTotal2)
        Me.grpClaimList.Controls.Add(Me.lblTotal1)
        Me.grpClaimList.Controls.Add(Me.txtColG15)
        Me.grpClaimList.Controls.Add(Me.txtColG14)
        Me.grpClaimList.Controls.Add(Me.txtColG13)
        Me.grpClaimList.Controls.Add(Me.txtColG12)
        Me.grpClaimList.Controls.Add(Me.txtColG11)
        Me.grpClaimList.Controls.Add(Me.txtColG10)
        Me.grpClaimList.Controls.Add(Me.txtColG9)
        Me.grpClaimList.Controls.Add(Me.txtColG8)
        Me.grpClaimList.Controls.Add(Me.txtColG7)
        Me.grpClaimList.Controls.Add(Me.txtColG6)
        Me.grpClaimList.Controls.Add(Me.txtColG5)
        Me.grpClaimList.Controls.Add(Me.txtColG4)
        Me.grpClaimList.Controls.Add(Me.txtColG3)
        Me.grpClaimList.Controls.Add(Me.txtColG2)
        Me.grpClaimList.Controls.Add(Me.txtColG1)
        Me.grpClaimList.Controls.Add(Me.lblColG)
        Me.grpClaimList.Controls.Add(Me.btnColA15)
        Me.grpClaimList.Controls.Add(Me.btnColA14)
        Me.grpClaimList.Controls.Add(Me.btnColA13)
        Me.grpClaimList.Controls.Add(Me.btnColA12)
        Me.grpClaimList.Controls.Add(Me.btnColA11)
        Me.grpClaimList.Controls.Add(Me.btnColA10)
        Me.grpClaimList.Controls.Add(Me.btnColA9)
        Me.grpClaimList.Controls.Add(Me.btnColA8)
        Me.grpClaimList.Controls.Add(Me.btnColA7)
        Me.grpClaimList.Controls.Add(Me.btnColA6)
        Me.grpClaimList.Controls.Add(Me.btnColA5)
        Me.grpClaimList.Controls.Add(Me.btnColA4)
        Me.grpClaimList.Controls.Add(Me.btnColA3)
        Me.grpClaimList.Controls.Add(Me.btnColA2)
        Me.grpClaimList.Controls.Add(Me.txtColC15)
        Me.grpClaimList.Controls.Add(Me.txtColD15)
        Me.grpClaimList.Controls.Add(Me.txtColE15)
        Me.grpClaimList.Controls.Add(Me.txtColF15)
        Me.grpClaimList.Controls.Add(Me.txtColH15)
        Me.grpClaimList.Controls.Add(Me.txtColC14)
        Me.grpClaimList.Controls.Add(Me.txtColD14)
        Me.grpClaimList.Controls.Add(Me.txtColE14)
        Me.grpClaimList.Controls.Add(Me.txtColF14)
        Me.grpClaimList.Controls.Add(Me.txtColH14)
        Me.grpClaimList.Controls.Add(Me.txtColC13)
        Me.grpClaimList.Controls.Add(Me.txtColD13)
        Me.grpClaimList.Controls.Add(Me.txtColE13)
        Me.grpClaimList.Controls.Add(Me.txtColF13)
        Me.grpClaimList.Controls.Add(Me.txtColH13)
        Me.grpClaimList.Controls.Add(Me.txtColC12)
        Me.grpClaimList.Controls.Add(Me.txtColD12)
        Me.grpClaimList.Controls.Add(Me.txtColE12)
        Me.grpClaimList.Controls.Add(Me.txtColF12)
        Me.grpClaimList.Controls.Add(Me.txtColH12)
        Me.grpClaimList.Controls.Add(Me.txtColC11)
        Me.grpClaimList.Controls.Add(Me.txtColD11)
        Me.grpClaimList.Controls.Add(Me.txtColE11)
        Me.grpClaimList.Controls.Add(Me.txtColF11)
        Me.grpClaimList.Controls.Add(Me.txtColH11)
        Me.grpClaimList.Controls.Add(Me.txtColC10)
        Me.grpClaimList.Controls.Add(Me.txtColD10)
        Me.grpClaimList.Controls.Add(Me.txtColE10)
        Me.grpClaimList.Controls.Add(Me.txtColF10)
        Me.grpClaimList.Controls.Add(Me.txtColH10)
        Me.grpClaimList.Controls.Add(Me.txtColC9)
        Me.grpClaimList.Controls.Add(Me.txtColD9)
        Me.grpClaimList.Controls.Add(Me.txtColE9)
        Me.grpClaimList.Controls.Add(Me.txtColF9)
        Me.grpClaimList.Controls.Add(Me.txtColH9)
        Me.grpClaimList.Controls.Add(Me.txtColC8)
        Me.grpClaimList.Controls.Add(Me.txtColD8)
        Me.grpClaimList.Controls.Add(Me.txtColE8)
        Me.grpClaimList.Controls.Add(Me.txtColF8)
        Me.grpClaimList.Controls.Add(Me.txtColH8)
        Me.grpClaimList.Controls.Add(Me.txtColC7)
        Me.grpClaimList.Controls.Add(Me.txtColD7)
        Me.grpClaimList.Controls.Add(Me.txtColE7)
        Me.grpClaimList.Controls.Add(Me.txtColF7)
        Me.grpClaimList.Controls.Add(Me.txtColH7)
        Me.grpClaimList.Controls.Add(Me.txtColC6)
        Me.grpClaimList.Controls.Add(Me.txtColD6)
        Me.grpClaimList.Controls.Add(Me.txtColE6)
        Me.grpClaimList.Controls.Add(Me.txtColF6)
        Me.grpClaimList.Controls.Add(Me.txtColH6)
        Me.grpClaimList.Controls.Add(Me.txtColC5)
        Me.grpClaimList.Controls.Add(Me.txtColD5)
        Me.grpClaimList.Controls.Add(Me.txtColE5)
        Me.grpClaimList.Controls.Add(Me.txtColF5)
        Me.grpClaimList.Controls.Add(Me.txtColH5)
        Me.grpClaimList.Controls.Add(Me.txtColC4)
        Me.grpClaimList.Controls.Add(Me.txtColD4)
        Me.grpClaimList.Controls.Add(Me.txtColE4)
        Me.grpClaimList.Controls.Add(Me.txtColF4)
        Me.grpClaimList.Controls.Add(Me.txtColH4)
        Me.grpClaimList.Controls.Add(Me.txtColC3)
        Me.grpClaimList.Controls.Add(Me.txtColD3)
        Me.grpClaimList.Controls.Add(Me.txtColE3)
        Me.grpClaimList.Controls.Add(Me.txtColF3)
        Me.grpClaimList.Controls.Add(Me.txtColH3)
        Me.grpClaimList.Controls.Add(Me.txtColC2)
        Me.grpClaimList.Controls.Add(Me.txtColD2)
        Me.grpClaimList.Controls.Add(Me.txtColE2)
        Me.grpClaimList.Controls.Add(Me.txtColF2)
        Me.grpClaimList.Controls.Add(Me.txtColH2)
        Me.grpClaimList.Controls.Add(Me.txtColH1)
        Me.grpClaimList.Controls.Add(Me.txtColF1)
        Me.grpClaimList.Controls.Add(Me.txtColE1)
        Me.grpClaimList.Controls.Add(Me.txtColD1)
        Me.grpClaimList.Controls.Add(Me.txtColC1)
        Me.grpClaimList.Controls.Add(Me.lblColH)
        Me.grpClaimList.Controls.Add(Me.lblColF)
        Me.grpClaimList.Controls.Add(Me.lblColI)
        Me.grpClaimList.Controls.Add(Me.lblColE)
        Me.grpClaimList.Controls.Add(Me.lblColD)
        Me.grpClaimList.Controls.Add(Me.lblColC)
        Me.grpClaimList.Controls.Add(Me.lblColB)
        Me.grpClaimList.Controls.Add(Me.lblColA)
        Me.grpClaimList.Controls.Add(Me.txtColB1)
        Me.grpClaimList.Controls.Add(Me.txtColB15)
        Me.grpClaimList.Controls.Add(Me.txtColB14)
        Me.grpClaimList.Controls.Add(Me.txtColB13)
        Me.grpClaimList.Controls.Add(Me.txtColB12)
        Me.grpClaimList.Controls.Add(Me.txtColB11)
        Me.grpClaimList.Controls.Add(Me.txtColB10)
        Me.grpClaimList.Controls.Add(Me.txtColB9)
        Me.grpClaimList.Controls.Add(Me.txtColB8)
        Me.grpClaimList.Controls.Add(Me.txtColB7)
        Me.grpClaimList.Controls.Add(Me.txtColB6)
        Me.grpClaimList.Controls.Add(Me.txtColB5)
        Me.grpClaimList.Controls.Add(Me.txtColB4)
        Me.grpClaimList.Controls.Add(Me.txtColB2)
        Me.grpClaimList.Controls.Add(Me.txtColB3)
        Me.grpClaimList.Controls.Add(Me.txtColA1)
        Me.grpClaimList.Controls.Add(Me.txtColA15)
        Me.grpClaimList.Controls.Add(Me.txtColA14)
        Me.grpClaimList.Controls.Add(Me.txtColA13)
        Me.grpClaimList.Controls.Add(Me.txtColA12)
        Me.grpClaimList.Controls.Add(Me.txtColA11)
        Me.grpClaimList.Controls.Add(Me.txtColA10)
        Me.grpClaimList.Controls.Add(Me.txtColA9)
        Me.grpClaimList.Controls.Add(Me.txtColA8)
        Me.grpClaimList.Controls.Add(Me.txtColA7)
        Me.grpClaimList.Controls.Add(Me.txtColA6)
        Me.grpClaimList.Controls.Add(Me.txtColA5)
        Me.grpClaimList.Controls.Add(Me.txtColA4)
        Me.grpClaimList.Controls.Add(Me.txtColA2)
        Me.grpClaimList.Controls.Add(Me.txtColA3)
        Me.grpClaimList.Controls.Add(Me.chkColI15)
        Me.grpClaimList.Controls.Add(Me.chkColI14)
        Me.grpClaimList.Controls.Add(Me.chkColI13)
        Me.grpClaimList.Controls.Add(Me.chkColI12)
        Me.grpClaimList.Controls.Add(Me.chkColI11)
        Me.grpClaimList.Controls.Add(Me.chkColI10)
        Me.grpClaimList.Controls.Add(Me.chkColI9)
        Me.grpClaimList.Controls.Add(Me.chkColI8)
        Me.grpClaimList.Controls.Add(Me.chkColI7)
        Me.grpClaimList.Controls.Add(Me.chkColI6)
        Me.grpClaimList.Controls.Add(Me.chkColI5)
        Me.grpClaimList.Controls.Add(Me.chkColI4)
        Me.grpClaimList.Controls.Add(Me.chkColI3)
        Me.grpClaimList.Controls.Add(Me.chkColI2)
        Me.grpClaimList.Controls.Add(Me.chkColI1)
        Me.grpClaimList.Controls.Add(Me.txtColI15)
        Me.grpClaimList.Controls.Add(Me.txtColI14)
        Me.grpClaimList.Controls.Add(Me.txtColI13)
        Me.grpClaimList.Controls.Add(Me.txtColI12)
        Me.grpClaimList.Controls.Add(Me.txtColI11)
        Me.grpClaimList.Controls.Add(Me.txtColI10)
        Me.grpClaimList.Controls.Add(Me.txtColI9)
        Me.grpClaimList.Controls.Add(Me.txtColI8)
        Me.grpClaimList.Controls.Add(Me.txtColI7)
        Me.grpClaimList.Controls.Add(Me.txtColI6)
        Me.grpClaimList.Controls.Add(Me.txtColI5)
        Me.grpClaimList.Controls.Add(Me.txtColI4)
        Me.grpClaimList.Controls.Add(Me.txtColI3)
        Me.grpClaimList.Controls.Add(Me.txtColI2)
        Me.grpClaimList.Controls.Add(Me.txtColI1)
        Me.grpClaimList.Enabled = False
        Me.grpClaimList.Location = New System.Drawing.Point(8, 144)
        Me.grpClaimList.Name = "grpClaimList"
        Me.grpClaimList.Size = New System.Drawing.Size(992, 408)
        Me.grpClaimList.TabIndex = 236
        Me.grpClaimList.TabStop = False
        Me.grpClaimList.Text = "明細"
        '
        'btnColA1
        '
        Me.btnColA1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnColA1.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnColA1.ForeColor = System.Drawing.Color.Blue
        Me.btnColA1.Location = New System.Drawing.Point(8, 37)
        Me.btnColA1.Name = "btnColA1"
        Me.btnColA1.Size = New System.Drawing.Size(40, 19)
        Me.btnColA1.TabIndex = 100
        Me.btnColA1.Tag = "btnColA"
        Me.btnColA1.Text = "表示"
        Me.btnColA1.UseVisualStyleBackColor = False
        '
        'txtTotal1
        '
        Me.txtTotal1.AllowLower = False
        Me.txtTotal1.AllowNumber = False
        Me.txtTotal1.AllowUpper = False
        Me.txtTotal1.DecimalPlace = 0
        Me.txtTotal1.FormatText = "###,###,##0.##"
        Me.txtTotal1.FractionMode = False
        Me.txtTotal1.FractionType = 1
        Me.txtTotal1.HankakuOnly = False
        Me.txtTotal1.HighlightText = True
        Me.txtTotal1.Location = New System.Drawing.Point(312, 365)
        Me.txtTotal1.MaxLength = 20
        Me.txtTotal1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtTotal1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtTotal1.MustBe = False
        Me.txtTotal1.Name = "txtTotal1"
        Me.txtTotal1.ObjectJpName = ""
        Me.txtTotal1.Size = New System.Drawing.Size(120, 19)
        Me.txtTotal1.TabIndex = 1519
        Me.txtTotal1.Tag = ""
        Me.txtTotal1.Text = "0"
        Me.txtTotal1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotal1.TextMode = WeldeVio.IT2EXCtextBox.enumTextMode.value
        Me.txtTotal1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTotal1.ZenkakuOnly = False
        '
        'txtTotal4
        '
        Me.txtTotal4.AllowLower = False
        Me.txtTotal4.AllowNumber = False
        Me.txtTotal4.AllowUpper = False
        Me.txtTotal4.DecimalPlace = 0
        Me.txtTotal4.FormatText = "###,###,##0.##"
        Me.txtTotal4.FractionMode = False
        Me.txtTotal4.FractionType = 1
        Me.txtTotal4.HankakuOnly = False
        Me.txtTotal4.HighlightText = True
        Me.txtTotal4.Location = New System.Drawing.Point(672, 365)
        Me.txtTotal4.MaxLength = 20
        Me.txtTotal4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtTotal4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtTotal4.MustBe = False
        Me.txtTotal4.Name = "txtTotal4"
        Me.txtTotal4.ObjectJpName = ""
        Me.txtTotal4.Size = New System.Drawing.Size(120, 19)
        Me.txtTotal4.TabIndex = 1512
        Me.txtTotal4.Tag = "txtColG"
        Me.txtTotal4.Text = "0"
        Me.txtTotal4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotal4.TextMode = WeldeVio.IT2EXCtextBox.enumTextMode.value
        Me.txtTotal4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTotal4.ZenkakuOnly = False
        '
        'lblTotal4
        '
        Me.lblTotal4.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTotal4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotal4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotal4.Location = New System.Drawing.Point(672, 344)
        Me.lblTotal4.Name = "lblTotal4"
        Me.lblTotal4.Size = New System.Drawing.Size(120, 21)
        Me.lblTotal4.TabIndex = 1518
        Me.lblTotal4.Text = "EDI外請求金額総計"
        Me.lblTotal4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTotal5
        '
        Me.txtTotal5.AllowLower = False
        Me.txtTotal5.AllowNumber = False
        Me.txtTotal5.AllowUpper = False
        Me.txtTotal5.DecimalPlace = 0
        Me.txtTotal5.FormatText = "###,###,##0.##"
        Me.txtTotal5.FractionMode = False
        Me.txtTotal5.FractionType = 1
        Me.txtTotal5.HankakuOnly = False
        Me.txtTotal5.HighlightText = True
        Me.txtTotal5.Location = New System.Drawing.Point(792, 365)
        Me.txtTotal5.MaxLength = 20
        Me.txtTotal5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtTotal5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtTotal5.MustBe = False
        Me.txtTotal5.Name = "txtTotal5"
        Me.txtTotal5.ObjectJpName = ""
        Me.txtTotal5.Size = New System.Drawing.Size(120, 19)
        Me.txtTotal5.TabIndex = 1513
        Me.txtTotal5.Tag = ""
        Me.txtTotal5.Text = "0"
        Me.txtTotal5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotal5.TextMode = WeldeVio.IT2EXCtextBox.enumTextMode.value
        Me.txtTotal5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTotal5.ZenkakuOnly = False
        '
        'txtTotal3
        '
        Me.txtTotal3.AllowLower = False
        Me.txtTotal3.AllowNumber = False
        Me.txtTotal3.AllowUpper = False
        Me.txtTotal3.DecimalPlace = 0
        Me.txtTotal3.FormatText = "###,###,##0.##"
        Me.txtTotal3.FractionMode = False
        Me.txtTotal3.FractionType = 1
        Me.txtTotal3.HankakuOnly = False
        Me.txtTotal3.HighlightText = True
        Me.txtTotal3.Location = New System.Drawing.Point(552, 365)
        Me.txtTotal3.MaxLength = 20
        Me.txtTotal3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtTotal3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtTotal3.MustBe = False
        Me.txtTotal3.Name = "txtTotal3"
        Me.txtTotal3.ObjectJpName = ""
        Me.txtTotal3.Size = New System.Drawing.Size(120, 19)
        Me.txtTotal3.TabIndex = 1511
        Me.txtTotal3.Tag = ""
        Me.txtTotal3.Text = "0"
        Me.txtTotal3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotal3.TextMode = WeldeVio.IT2EXCtextBox.enumTextMode.value
        Me.txtTotal3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTotal3.ZenkakuOnly = False
        '
        'txtTotal2
        '
        Me.txtTotal2.AllowLower = False
        Me.txtTotal2.AllowNumber = False
        Me.txtTotal2.AllowUpper = False
        Me.txtTotal2.DecimalPlace = 0
        Me.txtTotal2.FormatText = "###,###,##0.##"
        Me.txtTotal2.FractionMode = False
        Me.txtTotal2.FractionType = 1
        Me.txtTotal2.HankakuOnly = False
        Me.txtTotal2.HighlightText = True
        Me.txtTotal2.Location = New System.Drawing.Point(432, 365)
        Me.txtTotal2.MaxLength = 20
        Me.txtTotal2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtTotal2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtTotal2.MustBe = False
        Me.txtTotal2.Name = "txtTotal2"
        Me.txtTotal2.ObjectJpName = ""
        Me.txtTotal2.Size = New System.Drawing.Size(120, 19)
        Me.txtTotal2.TabIndex = 1510
        Me.txtTotal2.Tag = ""
        Me.txtTotal2.Text = "0"
        Me.txtTotal2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtTotal2.TextMode = WeldeVio.IT2EXCtextBox.enumTextMode.value
        Me.txtTotal2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTotal2.ZenkakuOnly = False
        '
        'lblTotal5
        '
        Me.lblTotal5.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTotal5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotal5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotal5.Location = New System.Drawing.Point(792, 344)
        Me.lblTotal5.Name = "lblTotal5"
        Me.lblTotal5.Size = New System.Drawing.Size(120, 21)
        Me.lblTotal5.TabIndex = 1517
        Me.lblTotal5.Text = "請求金額総計"
        Me.lblTotal5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTotal3
        '
        Me.lblTotal3.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTotal3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotal3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotal3.Location = New System.Drawing.Point(552, 344)
        Me.lblTotal3.Name = "lblTotal3"
        Me.lblTotal3.Size = New System.Drawing.Size(120, 21)
        Me.lblTotal3.TabIndex = 1516
        Me.lblTotal3.Text = "返品金額総計"
        Me.lblTotal3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTotal2
        '
        Me.lblTotal2.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTotal2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotal2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotal2.Location = New System.Drawing.Point(432, 344)
        Me.lblTotal2.Name = "lblTotal2"
        Me.lblTotal2.Size = New System.Drawing.Size(120, 21)
        Me.lblTotal2.TabIndex = 1515
        Me.lblTotal2.Text = "受領金額総計"
        Me.lblTotal2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTotal1
        '
        Me.lblTotal1.BackColor = System.Drawing.Color.PowderBlue
        Me.lblTotal1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotal1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotal1.Location = New System.Drawing.Point(312, 344)
        Me.lblTotal1.Name = "lblTotal1"
        Me.lblTotal1.Size = New System.Drawing.Size(120, 21)
        Me.lblTotal1.TabIndex = 1514
        Me.lblTotal1.Text = "取引件数総計"
        Me.lblTotal1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtColG15
        '
        Me.txtColG15.AllowLower = False
        Me.txtColG15.AllowNumber = False
        Me.txtColG15.AllowUpper = False
        Me.txtColG15.DecimalPlace = 0
        Me.txtColG15.FormatText = "###,###,##0.##"
        Me.txtColG15.FractionMode = False
        Me.txtColG15.FractionType = 1
        Me.txtColG15.HankakuOnly = False
        Me.txtColG15.HighlightText = True
        Me.txtColG15.Location = New System.Drawing.Point(672, 302)
        Me.txtColG15.MaxLength = 20
        Me.txtColG15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG15.MustBe = False
        Me.txtColG15.Name = "txtColG15"
        Me.txtColG15.ObjectJpName = ""
        Me.txtColG15.Size = New System.Drawing.Size(120, 19)
        Me.txtColG15.TabIndex = 1506
        Me.txtColG15.Tag = "txtColG"
        Me.txtColG15.Text = "0"
        Me.txtColG15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG15.TextMode = WeldeVio.IT2EXCtextBox.enumTextMode.value
        Me.txtColG15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG15.ZenkakuOnly = False
        '
        'txtColG14
        '
        Me.txtColG14.AllowLower = False
        Me.txtColG14.AllowNumber = False
        Me.txtColG14.AllowUpper = False
        Me.txtColG14.DecimalPlace = 0
        Me.txtColG14.FormatText = "###,###,##0.##"
        Me.txtColG14.FractionMode = False
        Me.txtColG14.FractionType = 1
        Me.txtColG14.HankakuOnly = False
        Me.txtColG14.HighlightText = True
        Me.txtColG14.Location = New System.Drawing.Point(672, 284)
        Me.txtColG14.MaxLength = 20
        Me.txtColG14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG14.MustBe = False
        Me.txtColG14.Name = "txtColG14"
        Me.txtColG14.ObjectJpName = ""
        Me.txtColG14.Size = New System.Drawing.Size(120, 19)
        Me.txtColG14.TabIndex = 1406
        Me.txtColG14.Tag = "txtColG"
        Me.txtColG14.Text = "0"
        Me.txtColG14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG14.TextMode = WeldeVio.IT2EXCtextBox.enumTextMode.value
        Me.txtColG14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG14.ZenkakuOnly = False
        '
        'txtColG13
        '
        Me.txtColG13.AllowLower = False
        Me.txtColG13.AllowNumber = False
        Me.txtColG13.AllowUpper = False
        Me.txtColG13.DecimalPlace = 0
        Me.txtColG13.FormatText = "###,###,##0.##"
        Me.txtColG13.FractionMode = False
        Me.txtColG13.FractionType = 1
        Me.txtColG13.HankakuOnly = False
        Me.txtColG13.HighlightText = True
        Me.txtColG13.Location = New System.Drawing.Point(672, 265)
        Me.txtColG13.MaxLength = 20
        Me.txtColG13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG13.MustBe = False
        Me.txtColG13.Name = "txtColG13"
        Me.txtColG13.ObjectJpName = ""
        Me.txtColG13.Size = New System.Drawing.Size(120, 19)
        Me.txtColG13.TabIndex = 1306
        Me.txtColG13.Tag = "txtColG"
        Me.txtColG13.Text = "0"
        Me.txtColG13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG13.TextMode = WeldeVio.IT2EXCtextBox.enumTextMode.value
        Me.txtColG13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG13.ZenkakuOnly = False
        '
        'txtColG12
        '
        Me.txtColG12.AllowLower = False
        Me.txtColG12.AllowNumber = False
        Me.txtColG12.AllowUpper = False
        Me.txtColG12.DecimalPlace = 0
        Me.txtColG12.FormatText = "###,###,##0.##"
        Me.txtColG12.FractionMode = False
        Me.txtColG12.FractionType = 1
        Me.txtColG12.HankakuOnly = False
        Me.txtColG12.HighlightText = True
        Me.txtColG12.Location = New System.Drawing.Point(672, 246)
        Me.txtColG12.MaxLength = 20
        Me.txtColG12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG12.MustBe = False
        Me.txtColG12.Name = "txtColG12"
        Me.txtColG12.ObjectJpName = ""
        Me.txtColG12.Size = New System.Drawing.Size(120, 19)
        Me.txtColG12.TabIndex = 1206
        Me.txtColG12.Tag = "txtColG"
        Me.txtColG12.Text = "0"
        Me.txtColG12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG12.TextMode = WeldeVio.IT2EXCtextBox.enumTextMode.value
        Me.txtColG12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG12.ZenkakuOnly = False
        '
        'txtColG11
        '
        Me.txtColG11.AllowLower = False
        Me.txtColG11.AllowNumber = False
        Me.txtColG11.AllowUpper = False
        Me.txtColG11.DecimalPlace = 0
        Me.txtColG11.FormatText = "###,###,##0.##"
        Me.txtColG11.FractionMode = False
        Me.txtColG11.FractionType = 1
        Me.txtColG11.HankakuOnly = False
        Me.txtColG11.HighlightText = True
        Me.txtColG11.Location = New System.Drawing.Point(672, 227)
        Me.txtColG11.MaxLength = 20
        Me.txtColG11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG11.MustBe = False
        Me.txtColG11.Name = "txtColG11"
        Me.txtColG11.ObjectJpName = ""
        Me.txtColG11.Size = New System.Drawing.Size(120, 19)
        Me.txtColG11.TabIndex = 1106
        Me.txtColG11.Tag = "txtColG"
        Me.txtColG11.Text = "0"
        Me.txtColG11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG11.TextMode = WeldeVio.IT2EXCtextBox.enumTextMode.value
        Me.txtColG11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG11.ZenkakuOnly = False
        '
        'txtColG10
        '
        Me.txtColG10.AllowLower = False
        Me.txtColG10.AllowNumber = False
        Me.txtColG10.AllowUpper = False
        Me.txtColG10.DecimalPlace = 0
        Me.txtColG10.FormatText = "###,###,##0.##"
        Me.txtColG10.FractionMode = False
        Me.txtColG10.FractionType = 1
        Me.txtColG10.HankakuOnly = False
        Me.txtColG10.HighlightText = True
        Me.txtColG10.Location = New System.Drawing.Point(672, 208)
        Me.txtColG10.MaxLength = 20
        Me.txtColG10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG10.MustBe = False
        Me.txtColG10.Name = "txtColG10"
        Me.txtColG10.ObjectJpName = ""
        Me.txtColG10.Size = New System.Drawing.Size(120, 19)
        Me.txtColG10.TabIndex = 1006
        Me.txtColG10.Tag = "txtColG"
        Me.txtColG10.Text = "0"
        Me.txtColG10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG10.TextMode = WeldeVio.IT2EXCtextBox.enumTextMode.value
        Me.txtColG10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG10.ZenkakuOnly = False
        '
        'txtColG9
        '
        Me.txtColG9.AllowLower = False
        Me.txtColG9.AllowNumber = False
        Me.txtColG9.AllowUpper = False
        Me.txtColG9.DecimalPlace = 0
        Me.txtColG9.FormatText = "###,###,##0.##"
        Me.txtColG9.FractionMode = False
        Me.txtColG9.FractionType = 1
        Me.txtColG9.HankakuOnly = False
        Me.txtColG9.HighlightText = True
        Me.txtColG9.Location = New System.Drawing.Point(672, 189)
        Me.txtColG9.MaxLength = 20
        Me.txtColG9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG9.MustBe = False
        Me.txtColG9.Name = "txtColG9"
        Me.txtColG9.ObjectJpName = ""
        Me.txtColG9.Size = New System.Drawing.Size(120, 19)
        Me.txtColG9.TabIndex = 906
        Me.txtColG9.Tag = "txtColG"
        Me.txtColG9.Text = "0"
        Me.txtColG9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG9.TextMode = WeldeVio.IT2EXCtextBox.enumTextMode.value
        Me.txtColG9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG9.ZenkakuOnly = False
        '
        'txtColG8
        '
        Me.txtColG8.AllowLower = False
        Me.txtColG8.AllowNumber = False
        Me.txtColG8.AllowUpper = False
        Me.txtColG8.DecimalPlace = 0
        Me.txtColG8.FormatText = "###,###,##0.##"
        Me.txtColG8.FractionMode = False
        Me.txtColG8.FractionType = 1
        Me.txtColG8.HankakuOnly = False
        Me.txtColG8.HighlightText = True
        Me.txtColG8.Location = New System.Drawing.Point(672, 170)
        Me.txtColG8.MaxLength = 20
        Me.txtColG8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG8.MustBe = False
        Me.txtColG8.Name = "txtColG8"
        Me.txtColG8.ObjectJpName = ""
        Me.txtColG8.Size = New System.Drawing.Size(120, 19)
        Me.txtColG8.TabIndex = 806
        Me.txtColG8.Tag = "txtColG"
        Me.txtColG8.Text = "0"
        Me.txtColG8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG8.TextMode = WeldeVio.IT2EXCtextBox.enumTextMode.value
        Me.txtColG8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG8.ZenkakuOnly = False
        '
        'txtColG7
        '
        Me.txtColG7.AllowLower = False
        Me.txtColG7.AllowNumber = False
        Me.txtColG7.AllowUpper = False
        Me.txtColG7.DecimalPlace = 0
        Me.txtColG7.FormatText = "###,###,##0.##"
        Me.txtColG7.FractionMode = False
        Me.txtColG7.FractionType = 1
        Me.txtColG7.HankakuOnly = False
        Me.txtColG7.HighlightText = True
        Me.txtColG7.Location = New System.Drawing.Point(672, 151)
        Me.txtColG7.MaxLength = 20
        Me.txtColG7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG7.MustBe = False
        Me.txtColG7.Name = "txtColG7"
        Me.txtColG7.ObjectJpName = ""
        Me.txtColG7.Size = New System.Drawing.Size(120, 19)
        Me.txtColG7.TabIndex = 706
        Me.txtColG7.Tag = "txtColG"
        Me.txtColG7.Text = "0"
        Me.txtColG7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG7.TextMode = WeldeVio.IT2EXCtextBox.enumTextMode.value
        Me.txtColG7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG7.ZenkakuOnly = False
        '
        'txtColG6
        '
        Me.txtColG6.AllowLower = False
        Me.txtColG6.AllowNumber = False
        Me.txtColG6.AllowUpper = False
        Me.txtColG6.DecimalPlace = 0
        Me.txtColG6.FormatText = "###,###,##0.##"
        Me.txtColG6.FractionMode = False
        Me.txtColG6.FractionType = 1
        Me.txtColG6.HankakuOnly = False
        Me.txtColG6.HighlightText = True
        Me.txtColG6.Location = New System.Drawing.Point(672, 132)
        Me.txtColG6.MaxLength = 20
        Me.txtColG6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG6.MustBe = False
        Me.txtColG6.Name = "txtColG6"
        Me.txtColG6.ObjectJpName = ""
        Me.txtColG6.Size = New System.Drawing.Size(120, 19)
        Me.txtColG6.TabIndex = 606
        Me.txtColG6.Tag = "txtColG"
        Me.txtColG6.Text = "0"
        Me.txtColG6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG6.TextMode = WeldeVio.IT2EXCtextBox.enumTextMode.value
        Me.txtColG6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG6.ZenkakuOnly = False
        '
        'txtColG5
        '
        Me.txtColG5.AllowLower = False
        Me.txtColG5.AllowNumber = False
        Me.txtColG5.AllowUpper = False
        Me.txtColG5.DecimalPlace = 0
        Me.txtColG5.FormatText = "###,###,##0.##"
        Me.txtColG5.FractionMode = False
        Me.txtColG5.FractionType = 1
        Me.txtColG5.HankakuOnly = False
        Me.txtColG5.HighlightText = True
        Me.txtColG5.Location = New System.Drawing.Point(672, 113)
        Me.txtColG5.MaxLength = 20
        Me.txtColG5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG5.MustBe = False
        Me.txtColG5.Name = "txtColG5"
        Me.txtColG5.ObjectJpName = ""
        Me.txtColG5.Size = New System.Drawing.Size(120, 19)
        Me.txtColG5.TabIndex = 506
        Me.txtColG5.Tag = "txtColG"
        Me.txtColG5.Text = "0"
        Me.txtColG5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG5.TextMode = WeldeVio.IT2EXCtextBox.enumTextMode.value
        Me.txtColG5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG5.ZenkakuOnly = False
        '
        'txtColG4
        '
        Me.txtColG4.AllowLower = False
        Me.txtColG4.AllowNumber = False
        Me.txtColG4.AllowUpper = False
        Me.txtColG4.DecimalPlace = 0
        Me.txtColG4.FormatText = "###,###,##0.##"
        Me.txtColG4.FractionMode = False
        Me.txtColG4.FractionType = 1
        Me.txtColG4.HankakuOnly = False
        Me.txtColG4.HighlightText = True
        Me.txtColG4.Location = New System.Drawing.Point(672, 94)
        Me.txtColG4.MaxLength = 20
        Me.txtColG4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColG4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColG4.MustBe = False
        Me.txtColG4.Name = "txtColG4"
        Me.txtColG4.ObjectJpName = ""
        Me.txtColG4.Size = New System.Drawing.Size(120, 19)
        Me.txtColG4.TabIndex = 406
        Me.txtColG4.Tag = "txtColG"
        Me.txtColG4.Text = "0"
        Me.txtColG4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColG4.TextMode = WeldeVio.IT2EXCtextBox.enumTextMode.value
        Me.txtColG4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColG4.ZenkakuOnly = False
        '
        'txtColG3
        '
        Me.txtColG3.AllowLower = False
        Me.txtColG3.AllowNumber = False
        Me.txtColG3.AllowUpper = False
        Me.txtColG3.DecimalPlace = 0
        Me.txtColG3.FormatText = "###,###,##0.##"
        Me.txtColG3.FractionMode = False
        Me.txtColG3.FractionType = 1
        Me.txtColG3.HankakuOnly = False
        Me.txtColG3.HighlightText = True
        Me.txtColG3.Location = New System.Drawing.Point(672, 75)
        Me.txtColG3.MaxLength = 20
        Me.txtColG3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()

    End Sub
End Class
