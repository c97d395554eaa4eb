Partial Public Class FrmBaseList
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmBaseList))
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBer_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlGamen = New System.Windows.Forms.Panel
        Me.picBefore = New System.Windows.Forms.PictureBox
        Me.lblPaging = New System.Windows.Forms.Label
        Me.txtPageNow = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.picNext = New System.Windows.Forms.PictureBox
        Me.txtPageMax = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.GrpWhereAdd = New System.Windows.Forms.GroupBox
        Me.lblWhere1 = New System.Windows.Forms.Label
        Me.cboWhere1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblWhere5 = New System.Windows.Forms.Label
        Me.cboWhere5 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblWhere4 = New System.Windows.Forms.Label
        Me.cboWhere4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblWhere3 = New System.Windows.Forms.Label
        Me.cboWhere3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblWhere2 = New System.Windows.Forms.Label
        Me.cboWhere2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere6 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblWhere6 = New System.Windows.Forms.Label
        Me.grpList = New System.Windows.Forms.GroupBox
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
        Me.lblColJ = New System.Windows.Forms.Label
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
        Me.txtColI15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblColH = New System.Windows.Forms.Label
        Me.lblColF = New System.Windows.Forms.Label
        Me.lblColK = New System.Windows.Forms.Label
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
        Me.btnColA1 = New System.Windows.Forms.Button
        Me.lblColL = New System.Windows.Forms.Label
        Me.txtColL5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.ctlGamen.SuspendLayout()
        Me.GrpWhereAdd.SuspendLayout()
        Me.grpList.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'ctlToolBer_Exit
        '
        Me.ctlToolBer_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBer_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBer_Exit.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBer_Exit.Divider = False
        Me.ctlToolBer_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBer_Exit.DropDownArrows = True
        Me.ctlToolBer_Exit.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBer_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBer_Exit.Location = New System.Drawing.Point(956, 1)
        Me.ctlToolBer_Exit.Name = "ctlToolBer_Exit"
        Me.ctlToolBer_Exit.ShowToolTips = True
        Me.ctlToolBer_Exit.Size = New System.Drawing.Size(50, 55)
        Me.ctlToolBer_Exit.TabIndex = 3
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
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
        Me.ctlGamen.Controls.Add(Me.GrpWhereAdd)
        Me.ctlGamen.Controls.Add(Me.grpList)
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
        Me.picBefore.TabIndex = 243
        Me.picBefore.TabStop = False
        Me.picBefore.Visible = False
        '
        'lblPaging
        '
        Me.lblPaging.Location = New System.Drawing.Point(896, 120)
        Me.lblPaging.Name = "lblPaging"
        Me.lblPaging.Size = New System.Drawing.Size(16, 19)
        Me.lblPaging.TabIndex = 242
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
        Me.txtPageNow.TabIndex = 241
        Me.txtPageNow.TabStop = False
        Me.txtPageNow.Text = "1"
        Me.txtPageNow.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPageNow.TextMode = WeldeVio.IT2EXCtextBox.TextModeConstants.TextMode_Numeric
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
        Me.picNext.TabIndex = 240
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
        Me.txtPageMax.TabIndex = 238
        Me.txtPageMax.TabStop = False
        Me.txtPageMax.Text = "1"
        Me.txtPageMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPageMax.TextMode = WeldeVio.IT2EXCtextBox.TextModeConstants.TextMode_Numeric
        Me.txtPageMax.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPageMax.Visible = False
        Me.txtPageMax.ZenkakuOnly = False
        '
        'GrpWhereAdd
        '
        Me.GrpWhereAdd.Controls.Add(Me.lblWhere1)
        Me.GrpWhereAdd.Controls.Add(Me.cboWhere1)
        Me.GrpWhereAdd.Controls.Add(Me.lblWhere5)
        Me.GrpWhereAdd.Controls.Add(Me.cboWhere5)
        Me.GrpWhereAdd.Controls.Add(Me.lblWhere4)
        Me.GrpWhereAdd.Controls.Add(Me.cboWhere4)
        Me.GrpWhereAdd.Controls.Add(Me.lblWhere3)
        Me.GrpWhereAdd.Controls.Add(Me.cboWhere3)
        Me.GrpWhereAdd.Controls.Add(Me.lblWhere2)
        Me.GrpWhereAdd.Controls.Add(Me.cboWhere2)
        Me.GrpWhereAdd.Controls.Add(Me.cboWhere6)
        Me.GrpWhereAdd.Controls.Add(Me.lblWhere6)
        Me.GrpWhereAdd.Enabled = False
        Me.GrpWhereAdd.Location = New System.Drawing.Point(16, 24)
        Me.GrpWhereAdd.Name = "GrpWhereAdd"
        Me.GrpWhereAdd.Size = New System.Drawing.Size(976, 80)
        Me.GrpWhereAdd.TabIndex = 237
        Me.GrpWhereAdd.TabStop = False
        Me.GrpWhereAdd.Text = "検索条件"
        '
        'lblWhere1
        '
        Me.lblWhere1.Location = New System.Drawing.Point(16, 16)
        Me.lblWhere1.Name = "lblWhere1"
        Me.lblWhere1.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere1.TabIndex = 1
        Me.lblWhere1.Text = "納品日"
        Me.lblWhere1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboWhere1
        '
        Me.cboWhere1.AllowLower = False
        Me.cboWhere1.AllowNumber = False
        Me.cboWhere1.AllowUpper = False
        Me.cboWhere1.DecimalPlace = 0
        Me.cboWhere1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhere1.FormatText = "###,###,###.##"
        Me.cboWhere1.Fraction_Mode = False
        Me.cboWhere1.FractionType = 1
        Me.cboWhere1.HankakuOnly = False
        Me.cboWhere1.HighlightText = True
        Me.cboWhere1.Location = New System.Drawing.Point(16, 40)
        Me.cboWhere1.MaxLength = 20
        Me.cboWhere1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere1.MustBe = False
        Me.cboWhere1.Name = "cboWhere1"
        Me.cboWhere1.ObjectJpName = ""
        Me.cboWhere1.PressSearchMode = False
        Me.cboWhere1.Size = New System.Drawing.Size(144, 20)
        Me.cboWhere1.SplitChr = ":"
        Me.cboWhere1.SplitMode = False
        Me.cboWhere1.TabIndex = 1
        Me.cboWhere1.TextMode = WeldeVio.IT2EXCcmbBox.TextModeConstants.TextMode_Text
        Me.cboWhere1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere1.ZenkakuOnly = False
        '
        'lblWhere5
        '
        Me.lblWhere5.Location = New System.Drawing.Point(656, 16)
        Me.lblWhere5.Name = "lblWhere5"
        Me.lblWhere5.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere5.TabIndex = 9
        Me.lblWhere5.Text = "伝票番号"
        Me.lblWhere5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboWhere5
        '
        Me.cboWhere5.AllowLower = False
        Me.cboWhere5.AllowNumber = False
        Me.cboWhere5.AllowUpper = False
        Me.cboWhere5.DecimalPlace = 0
        Me.cboWhere5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhere5.FormatText = "###,###,###.##"
        Me.cboWhere5.Fraction_Mode = False
        Me.cboWhere5.FractionType = 1
        Me.cboWhere5.HankakuOnly = False
        Me.cboWhere5.HighlightText = True
        Me.cboWhere5.Location = New System.Drawing.Point(656, 40)
        Me.cboWhere5.MaxLength = 20
        Me.cboWhere5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere5.MustBe = False
        Me.cboWhere5.Name = "cboWhere5"
        Me.cboWhere5.ObjectJpName = ""
        Me.cboWhere5.PressSearchMode = False
        Me.cboWhere5.Size = New System.Drawing.Size(144, 20)
        Me.cboWhere5.SplitChr = ":"
        Me.cboWhere5.SplitMode = False
        Me.cboWhere5.TabIndex = 5
        Me.cboWhere5.TextMode = WeldeVio.IT2EXCcmbBox.TextModeConstants.TextMode_Text
        Me.cboWhere5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere5.ZenkakuOnly = False
        '
        'lblWhere4
        '
        Me.lblWhere4.Location = New System.Drawing.Point(496, 16)
        Me.lblWhere4.Name = "lblWhere4"
        Me.lblWhere4.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere4.TabIndex = 7
        Me.lblWhere4.Text = "出荷元"
        Me.lblWhere4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboWhere4
        '
        Me.cboWhere4.AllowLower = False
        Me.cboWhere4.AllowNumber = False
        Me.cboWhere4.AllowUpper = False
        Me.cboWhere4.DecimalPlace = 0
        Me.cboWhere4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhere4.FormatText = "###,###,###.##"
        Me.cboWhere4.Fraction_Mode = False
        Me.cboWhere4.FractionType = 1
        Me.cboWhere4.HankakuOnly = False
        Me.cboWhere4.HighlightText = True
        Me.cboWhere4.Location = New System.Drawing.Point(496, 40)
        Me.cboWhere4.MaxLength = 20
        Me.cboWhere4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere4.MustBe = False
        Me.cboWhere4.Name = "cboWhere4"
        Me.cboWhere4.ObjectJpName = ""
        Me.cboWhere4.PressSearchMode = False
        Me.cboWhere4.Size = New System.Drawing.Size(144, 20)
        Me.cboWhere4.SplitChr = ":"
        Me.cboWhere4.SplitMode = False
        Me.cboWhere4.TabIndex = 4
        Me.cboWhere4.TextMode = WeldeVio.IT2EXCcmbBox.TextModeConstants.TextMode_Text
        Me.cboWhere4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere4.ZenkakuOnly = False
        '
        'lblWhere3
        '
        Me.lblWhere3.Location = New System.Drawing.Point(336, 16)
        Me.lblWhere3.Name = "lblWhere3"
        Me.lblWhere3.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere3.TabIndex = 5
        Me.lblWhere3.Text = "受信日時"
        Me.lblWhere3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboWhere3
        '
        Me.cboWhere3.AllowLower = False
        Me.cboWhere3.AllowNumber = False
        Me.cboWhere3.AllowUpper = False
        Me.cboWhere3.DecimalPlace = 0
        Me.cboWhere3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhere3.FormatText = "###,###,###.##"
        Me.cboWhere3.Fraction_Mode = False
        Me.cboWhere3.FractionType = 1
        Me.cboWhere3.HankakuOnly = False
        Me.cboWhere3.HighlightText = True
        Me.cboWhere3.Location = New System.Drawing.Point(336, 40)
        Me.cboWhere3.MaxLength = 20
        Me.cboWhere3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere3.MustBe = False
        Me.cboWhere3.Name = "cboWhere3"
        Me.cboWhere3.ObjectJpName = ""
        Me.cboWhere3.PressSearchMode = False
        Me.cboWhere3.Size = New System.Drawing.Size(144, 20)
        Me.cboWhere3.SplitChr = ";"
        Me.cboWhere3.SplitMode = False
        Me.cboWhere3.TabIndex = 3
        Me.cboWhere3.TextMode = WeldeVio.IT2EXCcmbBox.TextModeConstants.TextMode_Text
        Me.cboWhere3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere3.ZenkakuOnly = False
        '
        'lblWhere2
        '
        Me.lblWhere2.Location = New System.Drawing.Point(176, 16)
        Me.lblWhere2.Name = "lblWhere2"
        Me.lblWhere2.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere2.TabIndex = 3
        Me.lblWhere2.Text = "センター納品指定日"
        Me.lblWhere2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboWhere2
        '
        Me.cboWhere2.AllowLower = False
        Me.cboWhere2.AllowNumber = False
        Me.cboWhere2.AllowUpper = False
        Me.cboWhere2.DecimalPlace = 0
        Me.cboWhere2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhere2.FormatText = "###,###,###.##"
        Me.cboWhere2.Fraction_Mode = False
        Me.cboWhere2.FractionType = 1
        Me.cboWhere2.HankakuOnly = False
        Me.cboWhere2.HighlightText = True
        Me.cboWhere2.Location = New System.Drawing.Point(176, 40)
        Me.cboWhere2.MaxLength = 20
        Me.cboWhere2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere2.MustBe = False
        Me.cboWhere2.Name = "cboWhere2"
        Me.cboWhere2.ObjectJpName = ""
        Me.cboWhere2.PressSearchMode = False
        Me.cboWhere2.Size = New System.Drawing.Size(144, 20)
        Me.cboWhere2.SplitChr = ":"
        Me.cboWhere2.SplitMode = False
        Me.cboWhere2.TabIndex = 2
        Me.cboWhere2.TextMode = WeldeVio.IT2EXCcmbBox.TextModeConstants.TextMode_Text
        Me.cboWhere2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere2.ZenkakuOnly = False
        '
        'cboWhere6
        '
        Me.cboWhere6.AllowLower = False
        Me.cboWhere6.AllowNumber = False
        Me.cboWhere6.AllowUpper = False
        Me.cboWhere6.DecimalPlace = 0
        Me.cboWhere6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhere6.FormatText = "###,###,###.##"
        Me.cboWhere6.Fraction_Mode = False
        Me.cboWhere6.FractionType = 1
        Me.cboWhere6.HankakuOnly = False
        Me.cboWhere6.HighlightText = True
        Me.cboWhere6.Location = New System.Drawing.Point(816, 40)
        Me.cboWhere6.MaxLength = 20
        Me.cboWhere6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere6.MustBe = False
        Me.cboWhere6.Name = "cboWhere6"
        Me.cboWhere6.ObjectJpName = ""
        Me.cboWhere6.PressSearchMode = False
        Me.cboWhere6.Size = New System.Drawing.Size(144, 20)
        Me.cboWhere6.SplitChr = ":"
        Me.cboWhere6.SplitMode = False
        Me.cboWhere6.TabIndex = 6
        Me.cboWhere6.TextMode = WeldeVio.IT2EXCcmbBox.TextModeConstants.TextMode_Text
        Me.cboWhere6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere6.ZenkakuOnly = False
        '
        'lblWhere6
        '
        Me.lblWhere6.Location = New System.Drawing.Point(816, 16)
        Me.lblWhere6.Name = "lblWhere6"
        Me.lblWhere6.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere6.TabIndex = 9
        Me.lblWhere6.Text = "事業所"
        Me.lblWhere6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpList
        '
        Me.grpList.BackColor = System.Drawing.Color.Transparent
        Me.grpList.Controls.Add(Me.txtColJ15)
        Me.grpList.Controls.Add(Me.txtColJ14)
        Me.grpList.Controls.Add(Me.txtColJ13)
        Me.grpList.Controls.Add(Me.txtColJ12)
        Me.grpList.Controls.Add(Me.txtColJ11)
        Me.grpList.Controls.Add(Me.txtColJ10)
        Me.grpList.Controls.Add(Me.txtColJ9)
        Me.grpList.Controls.Add(Me.txtColJ8)
        Me.grpList.Controls.Add(Me.txtColJ7)
        Me.grpList.Controls.Add(Me.txtColJ6)
        Me.grpList.Controls.Add(Me.txtColJ5)
        Me.grpList.Controls.Add(Me.txtColJ4)
        Me.grpList.Controls.Add(Me.txtColJ3)
        Me.grpList.Controls.Add(Me.txtColJ2)
        Me.grpList.Controls.Add(Me.txtColJ1)
        Me.grpList.Controls.Add(Me.lblColJ)
        Me.grpList.Controls.Add(Me.txtColG15)
        Me.grpList.Controls.Add(Me.txtColG14)
        Me.grpList.Controls.Add(Me.txtColG13)
        Me.grpList.Controls.Add(Me.txtColG12)
        Me.grpList.Controls.Add(Me.txtColG11)
        Me.grpList.Controls.Add(Me.txtColG10)
        Me.grpList.Controls.Add(Me.txtColG9)
        Me.grpList.Controls.Add(Me.txtColG8)
        Me.grpList.Controls.Add(Me.txtColG7)
        Me.grpList.Controls.Add(Me.txtColG6)
        Me.grpList.Controls.Add(Me.txtColG5)
        Me.grpList.Controls.Add(Me.txtColG4)
        Me.grpList.Controls.Add(Me.txtColG3)
        Me.grpList.Controls.Add(Me.txtColG2)
        Me.grpList.Controls.Add(Me.txtColG1)
        Me.grpList.Controls.Add(Me.lblColG)
        Me.grpList.Controls.Add(Me.btnColA15)
        Me.grpList.Controls.Add(Me.btnColA14)
        Me.grpList.Controls.Add(Me.btnColA13)
        Me.grpList.Controls.Add(Me.btnColA12)
        Me.grpList.Controls.Add(Me.btnColA11)
        Me.grpList.Controls.Add(Me.btnColA10)
        Me.grpList.Controls.Add(Me.btnColA9)
        Me.grpList.Controls.Add(Me.btnColA8)
        Me.grpList.Controls.Add(Me.btnColA7)
        Me.grpList.Controls.Add(Me.btnColA6)
        Me.grpList.Controls.Add(Me.btnColA5)
        Me.grpList.Controls.Add(Me.btnColA4)
        Me.grpList.Controls.Add(Me.btnColA3)
        Me.grpList.Controls.Add(Me.btnColA2)
        Me.grpList.Controls.Add(Me.txtColC15)
        Me.grpList.Controls.Add(Me.txtColD15)
        Me.grpList.Controls.Add(Me.txtColE15)
        Me.grpList.Controls.Add(Me.txtColF15)
        Me.grpList.Controls.Add(Me.txtColH15)
        Me.grpList.Controls.Add(Me.txtColI15)
        Me.grpList.Controls.Add(Me.txtColK15)
        Me.grpList.Controls.Add(Me.txtColC14)
        Me.grpList.Controls.Add(Me.txtColD14)
        Me.grpList.Controls.Add(Me.txtColE14)
        Me.grpList.Controls.Add(Me.txtColF14)
        Me.grpList.Controls.Add(Me.txtColH14)
        Me.grpList.Controls.Add(Me.txtColI14)
        Me.grpList.Controls.Add(Me.txtColK14)
        Me.grpList.Controls.Add(Me.txtColC13)
        Me.grpList.Controls.Add(Me.txtColD13)
        Me.grpList.Controls.Add(Me.txtColE13)
        Me.grpList.Controls.Add(Me.txtColF13)
        Me.grpList.Controls.Add(Me.txtColH13)
        Me.grpList.Controls.Add(Me.txtColI13)
        Me.grpList.Controls.Add(Me.txtColK13)
        Me.grpList.Controls.Add(Me.txtColC12)
        Me.grpList.Controls.Add(Me.txtColD12)
        Me.grpList.Controls.Add(Me.txtColE12)
        Me.grpList.Controls.Add(Me.txtColF12)
        Me.grpList.Controls.Add(Me.txtColH12)
        Me.grpList.Controls.Add(Me.txtColI12)
        Me.grpList.Controls.Add(Me.txtColK12)
        Me.grpList.Controls.Add(Me.txtColC11)
        Me.grpList.Controls.Add(Me.txtColD11)
        Me.grpList.Controls.Add(Me.txtColE11)
        Me.grpList.Controls.Add(Me.txtColF11)
        Me.grpList.Controls.Add(Me.txtColH11)
        Me.grpList.Controls.Add(Me.txtColI11)
        Me.grpList.Controls.Add(Me.txtColK11)
        Me.grpList.Controls.Add(Me.txtColC10)
        Me.grpList.Controls.Add(Me.txtColD10)
        Me.grpList.Controls.Add(Me.txtColE10)
        Me.grpList.Controls.Add(Me.txtColF10)
        Me.grpList.Controls.Add(Me.txtColH10)
        Me.grpList.Controls.Add(Me.txtColI10)
        Me.grpList.Controls.Add(Me.txtColK10)
        Me.grpList.Controls.Add(Me.txtColC9)
        Me.grpList.Controls.Add(Me.txtColD9)
        Me.grpList.Controls.Add(Me.txtColE9)
        Me.grpList.Controls.Add(Me.txtColF9)
        Me.grpList.Controls.Add(Me.txtColH9)
        Me.grpList.Controls.Add(Me.txtColI9)
        Me.grpList.Controls.Add(Me.txtColK9)
        Me.grpList.Controls.Add(Me.txtColC8)
        Me.grpList.Controls.Add(Me.txtColD8)
        Me.grpList.Controls.Add(Me.txtColE8)
        Me.grpList.Controls.Add(Me.txtColF8)
        Me.grpList.Controls.Add(Me.txtColH8)
        Me.grpList.Controls.Add(Me.txtColI8)
        Me.grpList.Controls.Add(Me.txtColK8)
        Me.grpList.Controls.Add(Me.txtColC7)
        Me.grpList.Controls.Add(Me.txtColD7)
        Me.grpList.Controls.Add(Me.txtColE7)
        Me.grpList.Controls.Add(Me.txtColF7)
        Me.grpList.Controls.Add(Me.txtColH7)
        Me.grpList.Controls.Add(Me.txtColI7)
        Me.grpList.Controls.Add(Me.txtColK7)
        Me.grpList.Controls.Add(Me.txtColC6)
        Me.grpList.Controls.Add(Me.txtColD6)
        Me.grpList.Controls.Add(Me.txtColE6)
        Me.grpList.Controls.Add(Me.txtColF6)
        Me.grpList.Controls.Add(Me.txtColH6)
        Me.grpList.Controls.Add(Me.txtColI6)
        Me.grpList.Controls.Add(Me.txtColK6)
        Me.grpList.Controls.Add(Me.txtColC5)
        Me.grpList.Controls.Add(Me.txtColD5)
        Me.grpList.Controls.Add(Me.txtColE5)
        Me.grpList.Controls.Add(Me.txtColF5)
        Me.grpList.Controls.Add(Me.txtColH5)
        Me.grpList.Controls.Add(Me.txtColI5)
        Me.grpList.Controls.Add(Me.txtColK5)
        Me.grpList.Controls.Add(Me.txtColC4)
        Me.grpList.Controls.Add(Me.txtColD4)
        Me.grpList.Controls.Add(Me.txtColE4)
        Me.grpList.Controls.Add(Me.txtColF4)
        Me.grpList.Controls.Add(Me.txtColH4)
        Me.grpList.Controls.Add(Me.txtColI4)
        Me.grpList.Controls.Add(Me.txtColK4)
        Me.grpList.Controls.Add(Me.txtColC3)
        Me.grpList.Controls.Add(Me.txtColD3)
        Me.grpList.Controls.Add(Me.txtColE3)
        Me.grpList.Controls.Add(Me.txtColF3)
        Me.grpList.Controls.Add(Me.txtColH3)
        Me.grpList.Controls.Add(Me.txtColI3)
        Me.grpList.Controls.Add(Me.txtColK3)
        Me.grpList.Controls.Add(Me.txtColC2)
        Me.grpList.Controls.Add(Me.txtColD2)
        Me.grpList.Controls.Add(Me.txtColE2)
        Me.grpList.Controls.Add(Me.txtColF2)
        Me.grpList.Controls.Add(Me.txtColH2)
        Me.grpList.Controls.Add(Me.txtColI2)
        Me.grpList.Controls.Add(Me.txtColK2)
        Me.grpList.Controls.Add(Me.txtColK1)
        Me.grpList.Controls.Add(Me.txtColI1)
        Me.grpList.Controls.Add(Me.txtColH1)
        Me.grpList.Controls.Add(Me.txtColF1)
        Me.grpList.Controls.Add(Me.txtColE1)
        Me.grpList.Controls.Add(Me.txtColD1)
        Me.grpList.Controls.Add(Me.txtColC1)
        Me.grpList.Controls.Add(Me.lblColH)
        Me.grpList.Controls.Add(Me.lblColF)
        Me.grpList.Controls.Add(Me.lblColK)
        Me.grpList.Controls.Add(Me.lblColI)
        Me.grpList.Controls.Add(Me.lblColE)
        Me.grpList.Controls.Add(Me.lblColD)
        Me.grpList.Controls.Add(Me.lblColC)
        Me.grpList.Controls.Add(Me.lblColB)
        Me.grpList.Controls.Add(Me.lblColA)
        Me.grpList.Controls.Add(Me.txtColB1)
        Me.grpList.Controls.Add(Me.txtColB15)
        Me.grpList.Controls.Add(Me.txtColB14)
        Me.grpList.Controls.Add(Me.txtColB13)
        Me.grpList.Controls.Add(Me.txtColB12)
        Me.grpList.Controls.Add(Me.txtColB11)
        Me.grpList.Controls.Add(Me.txtColB10)
        Me.grpList.Controls.Add(Me.txtColB9)
        Me.grpList.Controls.Add(Me.txtColB8)
        Me.grpList.Controls.Add(Me.txtColB7)
        Me.grpList.Controls.Add(Me.txtColB6)
        Me.grpList.Controls.Add(Me.txtColB5)
        Me.grpList.Controls.Add(Me.txtColB4)
        Me.grpList.Controls.Add(Me.txtColB2)
        Me.grpList.Controls.Add(Me.txtColB3)
        Me.grpList.Controls.Add(Me.btnColA1)
        Me.grpList.Controls.Add(Me.lblColL)
        Me.grpList.Controls.Add(Me.txtColL5)
        Me.grpList.Controls.Add(Me.txtColL3)
        Me.grpList.Controls.Add(Me.txtColL6)
        Me.grpList.Controls.Add(Me.txtColL9)
        Me.grpList.Controls.Add(Me.txtColL15)
        Me.grpList.Controls.Add(Me.txtColL10)
        Me.grpList.Controls.Add(Me.txtColL12)
        Me.grpList.Controls.Add(Me.txtColL2)
        Me.grpList.Controls.Add(Me.txtColL11)
        Me.grpList.Controls.Add(Me.txtColL7)
        Me.grpList.Controls.Add(Me.txtColL8)
        Me.grpList.Controls.Add(Me.txtColL4)
        Me.grpList.Controls.Add(Me.txtColL14)
        Me.grpList.Controls.Add(Me.txtColL1)
        Me.grpList.Controls.Add(Me.txtColL13)
        Me.grpList.Controls.Add(Me.txtColA1)
        Me.grpList.Controls.Add(Me.txtColA2)
        Me.grpList.Controls.Add(Me.txtColA3)
        Me.grpList.Controls.Add(Me.txtColA4)
        Me.grpList.Controls.Add(Me.txtColA5)
        Me.grpList.Controls.Add(Me.txtColA6)
        Me.grpList.Controls.Add(Me.txtColA7)
        Me.grpList.Controls.Add(Me.txtColA8)
        Me.grpList.Controls.Add(Me.txtColA9)
        Me.grpList.Controls.Add(Me.txtColA10)
        Me.grpList.Controls.Add(Me.txtColA11)
        Me.grpList.Controls.Add(Me.txtColA12)
        Me.grpList.Controls.Add(Me.txtColA13)
        Me.grpList.Controls.Add(Me.txtColA14)
        Me.grpList.Controls.Add(Me.txtColA15)
        Me.grpList.Enabled = False
        Me.grpList.Location = New System.Drawing.Point(8, 136)
        Me.grpList.Name = "grpList"
        Me.grpList.Size = New System.Drawing.Size(984, 336)
        Me.grpList.TabIndex = 236
        Me.grpList.TabStop = False
        '
        'txtColJ15
        '
        Me.txtColJ15.AllowLower = False
        Me.txtColJ15.AllowNumber = False
        Me.txtColJ15.AllowUpper = False
        Me.txtColJ15.DecimalPlace = 0
        Me.txtColJ15.FormatText = "###,###,##0.##"
        Me.txtColJ15.FractionMode = False
        Me.txtColJ15.FractionType = 1
        Me.txtColJ15.HankakuOnly = False
        Me.txtColJ15.HighlightText = True
        Me.txtColJ15.Location = New System.Drawing.Point(782, 302)
        Me.txtColJ15.MaxLength = 20
        Me.txtColJ15.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ15.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ15.MustBe = False
        Me.txtColJ15.Name = "txtColJ15"
        Me.txtColJ15.ObjectJpName = ""
        Me.txtColJ15.Size = New System.Drawing.Size(56, 19)
        Me.txtColJ15.TabIndex = 183
        Me.txtColJ15.Tag = "txtColJ"
        Me.txtColJ15.Text = ""
        Me.txtColJ15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ15.TextMode = WeldeVio.IT2EXCtextBox.TextModeConstants.TextMode_Text
        Me.txtColJ15.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ15.ZenkakuOnly = False
        '
        'txtColJ14
        '
        Me.txtColJ14.AllowLower = False
        Me.txtColJ14.AllowNumber = False
        Me.txtColJ14.AllowUpper = False
        Me.txtColJ14.DecimalPlace = 0
        Me.txtColJ14.FormatText = "###,###,##0.##"
        Me.txtColJ14.FractionMode = False
        Me.txtColJ14.FractionType = 1
        Me.txtColJ14.HankakuOnly = False
        Me.txtColJ14.HighlightText = True
        Me.txtColJ14.Location = New System.Drawing.Point(782, 284)
        Me.txtColJ14.MaxLength = 20
        Me.txtColJ14.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ14.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ14.MustBe = False
        Me.txtColJ14.Name = "txtColJ14"
        Me.txtColJ14.ObjectJpName = ""
        Me.txtColJ14.Size = New System.Drawing.Size(56, 19)
        Me.txtColJ14.TabIndex = 172
        Me.txtColJ14.Tag = "txtColJ"
        Me.txtColJ14.Text = ""
        Me.txtColJ14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ14.TextMode = WeldeVio.IT2EXCtextBox.TextModeConstants.TextMode_Text
        Me.txtColJ14.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ14.ZenkakuOnly = False
        '
        'txtColJ13
        '
        Me.txtColJ13.AllowLower = False
        Me.txtColJ13.AllowNumber = False
        Me.txtColJ13.AllowUpper = False
        Me.txtColJ13.DecimalPlace = 0
        Me.txtColJ13.FormatText = "###,###,##0.##"
        Me.txtColJ13.FractionMode = False
        Me.txtColJ13.FractionType = 1
        Me.txtColJ13.HankakuOnly = False
        Me.txtColJ13.HighlightText = True
        Me.txtColJ13.Location = New System.Drawing.Point(782, 265)
        Me.txtColJ13.MaxLength = 20
        Me.txtColJ13.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ13.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ13.MustBe = False
        Me.txtColJ13.Name = "txtColJ13"
        Me.txtColJ13.ObjectJpName = ""
        Me.txtColJ13.Size = New System.Drawing.Size(56, 19)
        Me.txtColJ13.TabIndex = 160
        Me.txtColJ13.Tag = "txtColJ"
        Me.txtColJ13.Text = ""
        Me.txtColJ13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ13.TextMode = WeldeVio.IT2EXCtextBox.TextModeConstants.TextMode_Text
        Me.txtColJ13.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ13.ZenkakuOnly = False
        '
        'txtColJ12
        '
        Me.txtColJ12.AllowLower = False
        Me.txtColJ12.AllowNumber = False
        Me.txtColJ12.AllowUpper = False
        Me.txtColJ12.DecimalPlace = 0
        Me.txtColJ12.FormatText = "###,###,##0.##"
        Me.txtColJ12.FractionMode = False
        Me.txtColJ12.FractionType = 1
        Me.txtColJ12.HankakuOnly = False
        Me.txtColJ12.HighlightText = True
        Me.txtColJ12.Location = New System.Drawing.Point(782, 246)
        Me.txtColJ12.MaxLength = 20
        Me.txtColJ12.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ12.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ12.MustBe = False
        Me.txtColJ12.Name = "txtColJ12"
        Me.txtColJ12.ObjectJpName = ""
        Me.txtColJ12.Size = New System.Drawing.Size(56, 19)
        Me.txtColJ12.TabIndex = 148
        Me.txtColJ12.Tag = "txtColJ"
        Me.txtColJ12.Text = ""
        Me.txtColJ12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ12.TextMode = WeldeVio.IT2EXCtextBox.TextModeConstants.TextMode_Text
        Me.txtColJ12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ12.ZenkakuOnly = False
        '
        'txtColJ11
        '
        Me.txtColJ11.AllowLower = False
        Me.txtColJ11.AllowNumber = False
        Me.txtColJ11.AllowUpper = False
        Me.txtColJ11.DecimalPlace = 0
        Me.txtColJ11.FormatText = "###,###,##0.##"
        Me.txtColJ11.FractionMode = False
        Me.txtColJ11.FractionType = 1
        Me.txtColJ11.HankakuOnly = False
        Me.txtColJ11.HighlightText = True
        Me.txtColJ11.Location = New System.Drawing.Point(782, 227)
        Me.txtColJ11.MaxLength = 20
        Me.txtColJ11.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ11.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ11.MustBe = False
        Me.txtColJ11.Name = "txtColJ11"
        Me.txtColJ11.ObjectJpName = ""
        Me.txtColJ11.Size = New System.Drawing.Size(56, 19)
        Me.txtColJ11.TabIndex = 136
        Me.txtColJ11.Tag = "txtColJ"
        Me.txtColJ11.Text = ""
        Me.txtColJ11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ11.TextMode = WeldeVio.IT2EXCtextBox.TextModeConstants.TextMode_Text
        Me.txtColJ11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ11.ZenkakuOnly = False
        '
        'txtColJ10
        '
        Me.txtColJ10.AllowLower = False
        Me.txtColJ10.AllowNumber = False
        Me.txtColJ10.AllowUpper = False
        Me.txtColJ10.DecimalPlace = 0
        Me.txtColJ10.FormatText = "###,###,##0.##"
        Me.txtColJ10.FractionMode = False
        Me.txtColJ10.FractionType = 1
        Me.txtColJ10.HankakuOnly = False
        Me.txtColJ10.HighlightText = True
        Me.txtColJ10.Location = New System.Drawing.Point(782, 208)
        Me.txtColJ10.MaxLength = 20
        Me.txtColJ10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ10.MustBe = False
        Me.txtColJ10.Name = "txtColJ10"
        Me.txtColJ10.ObjectJpName = ""
        Me.txtColJ10.Size = New System.Drawing.Size(56, 19)
        Me.txtColJ10.TabIndex = 124
        Me.txtColJ10.Tag = "txtColJ"
        Me.txtColJ10.Text = ""
        Me.txtColJ10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ10.TextMode = WeldeVio.IT2EXCtextBox.TextModeConstants.TextMode_Text
        Me.txtColJ10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ10.ZenkakuOnly = False
        '
        'txtColJ9
        '
        Me.txtColJ9.AllowLower = False
        Me.txtColJ9.AllowNumber = False
        Me.txtColJ9.AllowUpper = False
        Me.txtColJ9.DecimalPlace = 0
        Me.txtColJ9.FormatText = "###,###,##0.##"
        Me.txtColJ9.FractionMode = False
        Me.txtColJ9.FractionType = 1
        Me.txtColJ9.HankakuOnly = False
        Me.txtColJ9.HighlightText = True
        Me.txtColJ9.Location = New System.Drawing.Point(782, 189)
        Me.txtColJ9.MaxLength = 20
        Me.txtColJ9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ9.MustBe = False
        Me.txtColJ9.Name = "txtColJ9"
        Me.txtColJ9.ObjectJpName = ""
        Me.txtColJ9.Size = New System.Drawing.Size(56, 19)
        Me.txtColJ9.TabIndex = 112
        Me.txtColJ9.Tag = "txtColJ"
        Me.txtColJ9.Text = ""
        Me.txtColJ9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ9.TextMode = WeldeVio.IT2EXCtextBox.TextModeConstants.TextMode_Text
        Me.txtColJ9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ9.ZenkakuOnly = False
        '
        'txtColJ8
        '
        Me.txtColJ8.AllowLower = False
        Me.txtColJ8.AllowNumber = False
        Me.txtColJ8.AllowUpper = False
        Me.txtColJ8.DecimalPlace = 0
        Me.txtColJ8.FormatText = "###,###,##0.##"
        Me.txtColJ8.FractionMode = False
        Me.txtColJ8.FractionType = 1
        Me.txtColJ8.HankakuOnly = False
        Me.txtColJ8.HighlightText = True
        Me.txtColJ8.Location = New System.Drawing.Point(782, 170)
        Me.txtColJ8.MaxLength = 20
        Me.txtColJ8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ8.MustBe = False
        Me.txtColJ8.Name = "txtColJ8"
        Me.txtColJ8.ObjectJpName = ""
        Me.txtColJ8.Size = New System.Drawing.Size(56, 19)
        Me.txtColJ8.TabIndex = 100
        Me.txtColJ8.Tag = "txtColJ"
        Me.txtColJ8.Text = ""
        Me.txtColJ8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ8.TextMode = WeldeVio.IT2EXCtextBox.TextModeConstants.TextMode_Text
        Me.txtColJ8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ8.ZenkakuOnly = False
        '
        'txtColJ7
        '
        Me.txtColJ7.AllowLower = False
        Me.txtColJ7.AllowNumber = False
        Me.txtColJ7.AllowUpper = False
        Me.txtColJ7.DecimalPlace = 0
        Me.txtColJ7.FormatText = "###,###,##0.##"
        Me.txtColJ7.FractionMode = False
        Me.txtColJ7.FractionType = 1
        Me.txtColJ7.HankakuOnly = False
        Me.txtColJ7.HighlightText = True
        Me.txtColJ7.Location = New System.Drawing.Point(782, 151)
        Me.txtColJ7.MaxLength = 20
        Me.txtColJ7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ7.MustBe = False
        Me.txtColJ7.Name = "txtColJ7"
        Me.txtColJ7.ObjectJpName = ""
        Me.txtColJ7.Size = New System.Drawing.Size(56, 19)
        Me.txtColJ7.TabIndex = 88
        Me.txtColJ7.Tag = "txtColJ"
        Me.txtColJ7.Text = ""
        Me.txtColJ7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ7.TextMode = WeldeVio.IT2EXCtextBox.TextModeConstants.TextMode_Text
        Me.txtColJ7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ7.ZenkakuOnly = False
        '
        'txtColJ6
        '
        Me.txtColJ6.AllowLower = False
        Me.txtColJ6.AllowNumber = False
        Me.txtColJ6.AllowUpper = False
        Me.txtColJ6.DecimalPlace = 0
        Me.txtColJ6.FormatText = "###,###,##0.##"
        Me.txtColJ6.FractionMode = False
        Me.txtColJ6.FractionType = 1
        Me.txtColJ6.HankakuOnly = False
        Me.txtColJ6.HighlightText = True
        Me.txtColJ6.Location = New System.Drawing.Point(782, 132)
        Me.txtColJ6.MaxLength = 20
        Me.txtColJ6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColJ6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColJ6.MustBe = False
        Me.txtColJ6.Name = "txtColJ6"
        Me.txtColJ6.ObjectJpName = ""
        Me.txtColJ6.Size = New System.Drawing.Size(56, 19)
        Me.txtColJ6.TabIndex = 76
        Me.txtColJ6.Tag = "txtColJ"
        Me.txtColJ6.Text = ""
        Me.txtColJ6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColJ6.TextMode = WeldeVio.IT2EXCtextBox.TextModeConstants.TextMode_Text
        Me.txtColJ6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColJ6.ZenkakuOnly = False
        '
        'txtColJ5
        '
        Me.txtColJ5.AllowLower = False
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
        Me.InitializeComponentPart5()
    End Sub
End Class
