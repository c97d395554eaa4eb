Partial Class FrmInspectDetails
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要 です
    'Windows フォーム デザイナを使用して変更できます 
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmInspectDetails))
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlPanel = New System.Windows.Forms.Panel
        Me.picBefore = New System.Windows.Forms.PictureBox
        Me.lblPaging = New System.Windows.Forms.Label
        Me.txtPageNow = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.picNext = New System.Windows.Forms.PictureBox
        Me.txtPageMax = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.grpList = New System.Windows.Forms.GroupBox
        Me.lblListColA = New System.Windows.Forms.Label
        Me.txtListColA = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblListColG = New System.Windows.Forms.Label
        Me.lblListColF = New System.Windows.Forms.Label
        Me.lblListColE = New System.Windows.Forms.Label
        Me.lblListColD = New System.Windows.Forms.Label
        Me.lblListColC = New System.Windows.Forms.Label
        Me.lblListColB = New System.Windows.Forms.Label
        Me.txtListColB = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColC = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColD = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColE = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColF = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtListColG = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.grpDetails = New System.Windows.Forms.GroupBox
        Me.txtDetailA1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailA2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailA3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailA4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailA5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailA6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailA7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailA8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailD1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailD2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailD3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailD4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailD5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailD6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailD7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailD8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailA9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailD9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblDetailA = New System.Windows.Forms.Label
        Me.lblDetailB = New System.Windows.Forms.Label
        Me.lblDetailC = New System.Windows.Forms.Label
        Me.lblDetailD = New System.Windows.Forms.Label
        Me.lblDetailE = New System.Windows.Forms.Label
        Me.lblDetailF = New System.Windows.Forms.Label
        Me.lblDetailG = New System.Windows.Forms.Label
        Me.lblDetailH = New System.Windows.Forms.Label
        Me.lblDetailI = New System.Windows.Forms.Label
        Me.txtDetailA10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailA11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailA12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailA13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailA14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailA15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailB15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailC15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailD10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailD11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailD12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailD13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailD14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailD15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailE15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailF15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailG15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailH15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI13 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI14 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtDetailI15 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.toolBtn1 = New System.Windows.Forms.ToolBar
        Me.ctlPanel.SuspendLayout()
        Me.grpList.SuspendLayout()
        Me.grpDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.LightGreen
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Transparent
        Me.ctlPanel.BackgroundImage = CType(resources.GetObject("ctlPanel.BackgroundImage"), System.Drawing.Image)
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.Add(Me.picBefore)
        Me.ctlPanel.Controls.Add(Me.lblPaging)
        Me.ctlPanel.Controls.Add(Me.txtPageNow)
        Me.ctlPanel.Controls.Add(Me.picNext)
        Me.ctlPanel.Controls.Add(Me.txtPageMax)
        Me.ctlPanel.Controls.Add(Me.grpList)
        Me.ctlPanel.Controls.Add(Me.grpDetails)
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 56)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(910, 536)
        Me.ctlPanel.TabIndex = 0
        '
        'picBefore
        '
        Me.picBefore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBefore.Image = CType(resources.GetObject("picBefore.Image"), System.Drawing.Image)
        Me.picBefore.Location = New System.Drawing.Point(720, 132)
        Me.picBefore.Name = "picBefore"
        Me.picBefore.Size = New System.Drawing.Size(32, 16)
        Me.picBefore.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBefore.TabIndex = 248
        Me.picBefore.TabStop = False
        Me.picBefore.Visible = False
        '
        'lblPaging
        '
        Me.lblPaging.Location = New System.Drawing.Point(792, 132)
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
        Me.txtPageNow.Location = New System.Drawing.Point(760, 132)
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
        Me.txtPageNow.TextMode = 1
        Me.txtPageNow.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPageNow.Visible = False
        Me.txtPageNow.ZenkakuOnly = False
        '
        'picNext
        '
        Me.picNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picNext.Image = CType(resources.GetObject("picNext.Image"), System.Drawing.Image)
        Me.picNext.Location = New System.Drawing.Point(848, 132)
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
        Me.txtPageMax.Location = New System.Drawing.Point(808, 132)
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
        Me.txtPageMax.TextMode = 1
        Me.txtPageMax.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPageMax.Visible = False
        Me.txtPageMax.ZenkakuOnly = False
        '
        'grpList
        '
        Me.grpList.BackColor = System.Drawing.Color.Transparent
        Me.grpList.Controls.Add(Me.lblListColA)
        Me.grpList.Controls.Add(Me.txtListColA)
        Me.grpList.Controls.Add(Me.lblListColG)
        Me.grpList.Controls.Add(Me.lblListColF)
        Me.grpList.Controls.Add(Me.lblListColE)
        Me.grpList.Controls.Add(Me.lblListColD)
        Me.grpList.Controls.Add(Me.lblListColC)
        Me.grpList.Controls.Add(Me.lblListColB)
        Me.grpList.Controls.Add(Me.txtListColB)
        Me.grpList.Controls.Add(Me.txtListColC)
        Me.grpList.Controls.Add(Me.txtListColD)
        Me.grpList.Controls.Add(Me.txtListColE)
        Me.grpList.Controls.Add(Me.txtListColF)
        Me.grpList.Controls.Add(Me.txtListColG)
        Me.grpList.Location = New System.Drawing.Point(32, 26)
        Me.grpList.Name = "grpList"
        Me.grpList.Size = New System.Drawing.Size(848, 78)
        Me.grpList.TabIndex = 1
        Me.grpList.TabStop = False
        Me.grpList.Text = "検品受領"
        '
        'lblListColA
        '
        Me.lblListColA.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColA.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblListColA.Location = New System.Drawing.Point(24, 22)
        Me.lblListColA.Name = "lblListColA"
        Me.lblListColA.Size = New System.Drawing.Size(136, 19)
        Me.lblListColA.TabIndex = 50
        Me.lblListColA.Text = "受領日時"
        Me.lblListColA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtListColA
        '
        Me.txtListColA.AllowLower = False
        Me.txtListColA.AllowNumber = False
        Me.txtListColA.AllowUpper = False
        Me.txtListColA.DecimalPlace = 0
        Me.txtListColA.FormatText = "###,###,###.##"
        Me.txtListColA.FractionMode = False
        Me.txtListColA.FractionType = 1
        Me.txtListColA.HankakuOnly = False
        Me.txtListColA.HighlightText = True
        Me.txtListColA.Location = New System.Drawing.Point(24, 40)
        Me.txtListColA.MaxLength = 20
        Me.txtListColA.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColA.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColA.MustBe = False
        Me.txtListColA.Name = "txtListColA"
        Me.txtListColA.ObjectJpName = ""
        Me.txtListColA.ReadOnly = True
        Me.txtListColA.Size = New System.Drawing.Size(136, 19)
        Me.txtListColA.TabIndex = 11
        Me.txtListColA.Text = ""
        Me.txtListColA.TextMode = 0
        Me.txtListColA.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColA.ZenkakuOnly = False
        '
        'lblListColG
        '
        Me.lblListColG.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColG.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblListColG.Location = New System.Drawing.Point(726, 22)
        Me.lblListColG.Name = "lblListColG"
        Me.lblListColG.Size = New System.Drawing.Size(100, 19)
        Me.lblListColG.TabIndex = 571
        Me.lblListColG.Text = "状態"
        Me.lblListColG.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColF
        '
        Me.lblListColF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColF.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblListColF.Location = New System.Drawing.Point(622, 22)
        Me.lblListColF.Name = "lblListColF"
        Me.lblListColF.Size = New System.Drawing.Size(104, 19)
        Me.lblListColF.TabIndex = 63
        Me.lblListColF.Text = "納入受入判定"
        Me.lblListColF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColE
        '
        Me.lblListColE.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColE.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblListColE.Location = New System.Drawing.Point(512, 22)
        Me.lblListColE.Name = "lblListColE"
        Me.lblListColE.Size = New System.Drawing.Size(110, 19)
        Me.lblListColE.TabIndex = 59
        Me.lblListColE.Text = "ASNデータ有無区分"
        Me.lblListColE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColD
        '
        Me.lblListColD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColD.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblListColD.Location = New System.Drawing.Point(408, 22)
        Me.lblListColD.Name = "lblListColD"
        Me.lblListColD.Size = New System.Drawing.Size(104, 19)
        Me.lblListColD.TabIndex = 53
        Me.lblListColD.Text = "納品日"
        Me.lblListColD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColC
        '
        Me.lblListColC.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColC.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblListColC.Location = New System.Drawing.Point(298, 22)
        Me.lblListColC.Name = "lblListColC"
        Me.lblListColC.Size = New System.Drawing.Size(110, 19)
        Me.lblListColC.TabIndex = 52
        Me.lblListColC.Text = "伝票番号"
        Me.lblListColC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblListColB
        '
        Me.lblListColB.BackColor = System.Drawing.Color.PowderBlue
        Me.lblListColB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblListColB.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblListColB.Location = New System.Drawing.Point(160, 22)
        Me.lblListColB.Name = "lblListColB"
        Me.lblListColB.Size = New System.Drawing.Size(138, 19)
        Me.lblListColB.TabIndex = 51
        Me.lblListColB.Text = "出荷元"
        Me.lblListColB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtListColB
        '
        Me.txtListColB.AllowLower = False
        Me.txtListColB.AllowNumber = False
        Me.txtListColB.AllowUpper = False
        Me.txtListColB.DecimalPlace = 0
        Me.txtListColB.FormatText = "###,###,###.##"
        Me.txtListColB.FractionMode = False
        Me.txtListColB.FractionType = 1
        Me.txtListColB.HankakuOnly = False
        Me.txtListColB.HighlightText = True
        Me.txtListColB.Location = New System.Drawing.Point(160, 40)
        Me.txtListColB.MaxLength = 20
        Me.txtListColB.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColB.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColB.MustBe = False
        Me.txtListColB.Name = "txtListColB"
        Me.txtListColB.ObjectJpName = ""
        Me.txtListColB.ReadOnly = True
        Me.txtListColB.Size = New System.Drawing.Size(138, 19)
        Me.txtListColB.TabIndex = 13
        Me.txtListColB.Text = ""
        Me.txtListColB.TextMode = 0
        Me.txtListColB.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColB.ZenkakuOnly = False
        '
        'txtListColC
        '
        Me.txtListColC.AllowLower = False
        Me.txtListColC.AllowNumber = False
        Me.txtListColC.AllowUpper = False
        Me.txtListColC.DecimalPlace = 0
        Me.txtListColC.FormatText = "###,###,###.##"
        Me.txtListColC.FractionMode = False
        Me.txtListColC.FractionType = 1
        Me.txtListColC.HankakuOnly = False
        Me.txtListColC.HighlightText = True
        Me.txtListColC.Location = New System.Drawing.Point(298, 40)
        Me.txtListColC.MaxLength = 20
        Me.txtListColC.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColC.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColC.MustBe = False
        Me.txtListColC.Name = "txtListColC"
        Me.txtListColC.ObjectJpName = ""
        Me.txtListColC.ReadOnly = True
        Me.txtListColC.Size = New System.Drawing.Size(110, 19)
        Me.txtListColC.TabIndex = 15
        Me.txtListColC.Text = ""
        Me.txtListColC.TextMode = 0
        Me.txtListColC.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColC.ZenkakuOnly = False
        '
        'txtListColD
        '
        Me.txtListColD.AllowLower = False
        Me.txtListColD.AllowNumber = False
        Me.txtListColD.AllowUpper = False
        Me.txtListColD.DecimalPlace = 0
        Me.txtListColD.FormatText = "###,###,###.##"
        Me.txtListColD.FractionMode = False
        Me.txtListColD.FractionType = 1
        Me.txtListColD.HankakuOnly = False
        Me.txtListColD.HighlightText = True
        Me.txtListColD.Location = New System.Drawing.Point(408, 40)
        Me.txtListColD.MaxLength = 20
        Me.txtListColD.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColD.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColD.MustBe = False
        Me.txtListColD.Name = "txtListColD"
        Me.txtListColD.ObjectJpName = ""
        Me.txtListColD.ReadOnly = True
        Me.txtListColD.Size = New System.Drawing.Size(104, 19)
        Me.txtListColD.TabIndex = 17
        Me.txtListColD.Text = ""
        Me.txtListColD.TextMode = 0
        Me.txtListColD.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColD.ZenkakuOnly = False
        '
        'txtListColE
        '
        Me.txtListColE.AllowLower = False
        Me.txtListColE.AllowNumber = False
        Me.txtListColE.AllowUpper = False
        Me.txtListColE.DecimalPlace = 0
        Me.txtListColE.FormatText = "###,###,###.##"
        Me.txtListColE.FractionMode = False
        Me.txtListColE.FractionType = 1
        Me.txtListColE.HankakuOnly = False
        Me.txtListColE.HighlightText = True
        Me.txtListColE.Location = New System.Drawing.Point(512, 40)
        Me.txtListColE.MaxLength = 20
        Me.txtListColE.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColE.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColE.MustBe = False
        Me.txtListColE.Name = "txtListColE"
        Me.txtListColE.ObjectJpName = ""
        Me.txtListColE.ReadOnly = True
        Me.txtListColE.Size = New System.Drawing.Size(110, 19)
        Me.txtListColE.TabIndex = 19
        Me.txtListColE.Text = ""
        Me.txtListColE.TextMode = 0
        Me.txtListColE.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColE.ZenkakuOnly = False
        '
        'txtListColF
        '
        Me.txtListColF.AllowLower = False
        Me.txtListColF.AllowNumber = False
        Me.txtListColF.AllowUpper = False
        Me.txtListColF.DecimalPlace = 0
        Me.txtListColF.FormatText = "###,###,###.##"
        Me.txtListColF.FractionMode = False
        Me.txtListColF.FractionType = 1
        Me.txtListColF.HankakuOnly = False
        Me.txtListColF.HighlightText = True
        Me.txtListColF.Location = New System.Drawing.Point(622, 40)
        Me.txtListColF.MaxLength = 20
        Me.txtListColF.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColF.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColF.MustBe = False
        Me.txtListColF.Name = "txtListColF"
        Me.txtListColF.ObjectJpName = ""
        Me.txtListColF.ReadOnly = True
        Me.txtListColF.Size = New System.Drawing.Size(104, 19)
        Me.txtListColF.TabIndex = 21
        Me.txtListColF.Text = ""
        Me.txtListColF.TextMode = 0
        Me.txtListColF.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColF.ZenkakuOnly = False
        '
        'txtListColG
        '
        Me.txtListColG.AllowLower = False
        Me.txtListColG.AllowNumber = False
        Me.txtListColG.AllowUpper = False
        Me.txtListColG.DecimalPlace = 0
        Me.txtListColG.ForeColor = System.Drawing.Color.Black
        Me.txtListColG.FormatText = "###,###,###.##"
        Me.txtListColG.FractionMode = False
        Me.txtListColG.FractionType = 1
        Me.txtListColG.HankakuOnly = False
        Me.txtListColG.HighlightText = True
        Me.txtListColG.Location = New System.Drawing.Point(726, 40)
        Me.txtListColG.MaxLength = 20
        Me.txtListColG.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtListColG.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtListColG.MustBe = False
        Me.txtListColG.Name = "txtListColG"
        Me.txtListColG.ObjectJpName = ""
        Me.txtListColG.ReadOnly = True
        Me.txtListColG.TabIndex = 23
        Me.txtListColG.Text = ""
        Me.txtListColG.TextMode = 0
        Me.txtListColG.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtListColG.ZenkakuOnly = False
        '
        'grpDetails
        '
        Me.grpDetails.BackColor = System.Drawing.Color.Transparent
        Me.grpDetails.Controls.Add(Me.txtDetailI1)
        Me.grpDetails.Controls.Add(Me.txtDetailH1)
        Me.grpDetails.Controls.Add(Me.txtDetailD1)
        Me.grpDetails.Controls.Add(Me.txtDetailE1)
        Me.grpDetails.Controls.Add(Me.txtDetailF1)
        Me.grpDetails.Controls.Add(Me.txtDetailG1)
        Me.grpDetails.Controls.Add(Me.lblDetailD)
        Me.grpDetails.Controls.Add(Me.lblDetailE)
        Me.grpDetails.Controls.Add(Me.lblDetailF)
        Me.grpDetails.Controls.Add(Me.lblDetailG)
        Me.grpDetails.Controls.Add(Me.txtDetailA1)
        Me.grpDetails.Controls.Add(Me.txtDetailA2)
        Me.grpDetails.Controls.Add(Me.txtDetailA3)
        Me.grpDetails.Controls.Add(Me.txtDetailA4)
        Me.grpDetails.Controls.Add(Me.txtDetailA5)
        Me.grpDetails.Controls.Add(Me.txtDetailA6)
        Me.grpDetails.Controls.Add(Me.txtDetailA7)
        Me.grpDetails.Controls.Add(Me.txtDetailA8)
        Me.grpDetails.Controls.Add(Me.txtDetailB1)
        Me.grpDetails.Controls.Add(Me.txtDetailB2)
        Me.grpDetails.Controls.Add(Me.txtDetailB3)
        Me.grpDetails.Controls.Add(Me.txtDetailB4)
        Me.grpDetails.Controls.Add(Me.txtDetailB5)
        Me.grpDetails.Controls.Add(Me.txtDetailB6)
        Me.grpDetails.Controls.Add(Me.txtDetailB7)
        Me.grpDetails.Controls.Add(Me.txtDetailB8)
        Me.grpDetails.Controls.Add(Me.txtDetailC1)
        Me.grpDetails.Controls.Add(Me.txtDetailC2)
        Me.grpDetails.Controls.Add(Me.txtDetailC3)
        Me.grpDetails.Controls.Add(Me.txtDetailC4)
        Me.grpDetails.Controls.Add(Me.txtDetailC5)
        Me.grpDetails.Controls.Add(Me.txtDetailC6)
        Me.grpDetails.Controls.Add(Me.txtDetailC7)
        Me.grpDetails.Controls.Add(Me.txtDetailC8)
        Me.grpDetails.Controls.Add(Me.txtDetailD2)
        Me.grpDetails.Controls.Add(Me.txtDetailD3)
        Me.grpDetails.Controls.Add(Me.txtDetailD4)
        Me.grpDetails.Controls.Add(Me.txtDetailD5)
        Me.grpDetails.Controls.Add(Me.txtDetailD6)
        Me.grpDetails.Controls.Add(Me.txtDetailD7)
        Me.grpDetails.Controls.Add(Me.txtDetailD8)
        Me.grpDetails.Controls.Add(Me.txtDetailE2)
        Me.grpDetails.Controls.Add(Me.txtDetailE3)
        Me.grpDetails.Controls.Add(Me.txtDetailE4)
        Me.grpDetails.Controls.Add(Me.txtDetailE5)
        Me.grpDetails.Controls.Add(Me.txtDetailE6)
        Me.grpDetails.Controls.Add(Me.txtDetailE7)
        Me.grpDetails.Controls.Add(Me.txtDetailE8)
        Me.grpDetails.Controls.Add(Me.txtDetailF2)
        Me.grpDetails.Controls.Add(Me.txtDetailF3)
        Me.grpDetails.Controls.Add(Me.txtDetailF4)
        Me.grpDetails.Controls.Add(Me.txtDetailF5)
        Me.grpDetails.Controls.Add(Me.txtDetailF6)
        Me.grpDetails.Controls.Add(Me.txtDetailF7)
        Me.grpDetails.Controls.Add(Me.txtDetailF8)
        Me.grpDetails.Controls.Add(Me.txtDetailG2)
        Me.grpDetails.Controls.Add(Me.txtDetailG3)
        Me.grpDetails.Controls.Add(Me.txtDetailG4)
        Me.grpDetails.Controls.Add(Me.txtDetailG5)
        Me.grpDetails.Controls.Add(Me.txtDetailG6)
        Me.grpDetails.Controls.Add(Me.txtDetailG7)
        Me.grpDetails.Controls.Add(Me.txtDetailG8)
        Me.grpDetails.Controls.Add(Me.txtDetailH2)
        Me.grpDetails.Controls.Add(Me.txtDetailH3)
        Me.grpDetails.Controls.Add(Me.txtDetailH4)
        Me.grpDetails.Controls.Add(Me.txtDetailH5)
        Me.grpDetails.Controls.Add(Me.txtDetailH6)
        Me.grpDetails.Controls.Add(Me.txtDetailH7)
        Me.grpDetails.Controls.Add(Me.txtDetailH8)
        Me.grpDetails.Controls.Add(Me.txtDetailI2)
        Me.grpDetails.Controls.Add(Me.txtDetailI3)
        Me.grpDetails.Controls.Add(Me.txtDetailI4)
        Me.grpDetails.Controls.Add(Me.txtDetailI5)
        Me.grpDetails.Controls.Add(Me.txtDetailI6)
        Me.grpDetails.Controls.Add(Me.txtDetailI7)
        Me.grpDetails.Controls.Add(Me.txtDetailI8)
        Me.grpDetails.Controls.Add(Me.txtDetailA9)
        Me.grpDetails.Controls.Add(Me.txtDetailB9)
        Me.grpDetails.Controls.Add(Me.txtDetailC9)
        Me.grpDetails.Controls.Add(Me.txtDetailD9)
        Me.grpDetails.Controls.Add(Me.txtDetailE9)
        Me.grpDetails.Controls.Add(Me.txtDetailF9)
        Me.grpDetails.Controls.Add(Me.txtDetailG9)
        Me.grpDetails.Controls.Add(Me.txtDetailH9)
        Me.grpDetails.Controls.Add(Me.txtDetailI9)
        Me.grpDetails.Controls.Add(Me.Label2)
        Me.grpDetails.Controls.Add(Me.Label3)
        Me.grpDetails.Controls.Add(Me.lblDetailA)
        Me.grpDetails.Controls.Add(Me.lblDetailB)
        Me.grpDetails.Controls.Add(Me.lblDetailC)
        Me.grpDetails.Controls.Add(Me.lblDetailH)
        Me.grpDetails.Controls.Add(Me.lblDetailI)
        Me.grpDetails.Controls.Add(Me.txtDetailA10)
        Me.grpDetails.Controls.Add(Me.txtDetailA11)
        Me.grpDetails.Controls.Add(Me.txtDetailA12)
        Me.grpDetails.Controls.Add(Me.txtDetailA13)
        Me.grpDetails.Controls.Add(Me.txtDetailA14)
        Me.grpDetails.Controls.Add(Me.txtDetailA15)
        Me.grpDetails.Controls.Add(Me.txtDetailB10)
        Me.grpDetails.Controls.Add(Me.txtDetailB11)
        Me.grpDetails.Controls.Add(Me.txtDetailB12)
        Me.grpDetails.Controls.Add(Me.txtDetailB13)
        Me.grpDetails.Controls.Add(Me.txtDetailB14)
        Me.grpDetails.Controls.Add(Me.txtDetailB15)
        Me.grpDetails.Controls.Add(Me.txtDetailC10)
        Me.grpDetails.Controls.Add(Me.txtDetailC11)
        Me.grpDetails.Controls.Add(Me.txtDetailC12)
        Me.grpDetails.Controls.Add(Me.txtDetailC13)
        Me.grpDetails.Controls.Add(Me.txtDetailC14)
        Me.grpDetails.Controls.Add(Me.txtDetailC15)
        Me.grpDetails.Controls.Add(Me.txtDetailD10)
        Me.grpDetails.Controls.Add(Me.txtDetailD11)
        Me.grpDetails.Controls.Add(Me.txtDetailD12)
        Me.grpDetails.Controls.Add(Me.txtDetailD13)
        Me.grpDetails.Controls.Add(Me.txtDetailD14)
        Me.grpDetails.Controls.Add(Me.txtDetailD15)
        Me.grpDetails.Controls.Add(Me.txtDetailE10)
        Me.grpDetails.Controls.Add(Me.txtDetailE11)
        Me.grpDetails.Controls.Add(Me.txtDetailE12)
        Me.grpDetails.Controls.Add(Me.txtDetailE13)
        Me.grpDetails.Controls.Add(Me.txtDetailE14)
        Me.grpDetails.Controls.Add(Me.txtDetailE15)
        Me.grpDetails.Controls.Add(Me.txtDetailF10)
        Me.grpDetails.Controls.Add(Me.txtDetailF11)
        Me.grpDetails.Controls.Add(Me.txtDetailF12)
        Me.grpDetails.Controls.Add(Me.txtDetailF13)
        Me.grpDetails.Controls.Add(Me.txtDetailF14)
        Me.grpDetails.Controls.Add(Me.txtDetailF15)
        Me.grpDetails.Controls.Add(Me.txtDetailG10)
        Me.grpDetails.Controls.Add(Me.txtDetailG11)
        Me.grpDetails.Controls.Add(Me.txtDetailG12)
        Me.grpDetails.Controls.Add(Me.txtDetailG13)
        Me.grpDetails.Controls.Add(Me.txtDetailG14)
        Me.grpDetails.Controls.Add(Me.txtDetailG15)
        Me.grpDetails.Controls.Add(Me.txtDetailH10)
        Me.grpDetails.Controls.Add(Me.txtDetailH11)
        Me.grpDetails.Controls.Add(Me.txtDetailH12)
        Me.grpDetails.Controls.Add(Me.txtDetailH13)
        Me.grpDetails.Controls.Add(Me.txtDetailH14)
        Me.grpDetails.Controls.Add(Me.txtDetailH15)
        Me.grpDetails.Controls.Add(Me.txtDetailI10)
        Me.grpDetails.Controls.Add(Me.txtDetailI11)
        Me.grpDetails.Controls.Add(Me.txtDetailI12)
        Me.grpDetails.Controls.Add(Me.txtDetailI13)
        Me.grpDetails.Controls.Add(Me.txtDetailI14)
        Me.grpDetails.Controls.Add(Me.txtDetailI15)
        Me.grpDetails.Location = New System.Drawing.Point(32, 156)
        Me.grpDetails.Name = "grpDetails"
        Me.grpDetails.Size = New System.Drawing.Size(848, 354)
        Me.grpDetails.TabIndex = 2
        Me.grpDetails.TabStop = False
        Me.grpDetails.Tag = "txtDetailC"
        Me.grpDetails.Text = "検品受領明細"
        '
        'txtDetailA1
        '
        Me.txtDetailA1.AllowLower = False
        Me.txtDetailA1.AllowNumber = False
        Me.txtDetailA1.AllowUpper = False
        Me.txtDetailA1.DecimalPlace = 0
        Me.txtDetailA1.FormatText = "###,###,##0.##"
        Me.txtDetailA1.FractionMode = False
        Me.txtDetailA1.FractionType = 1
        Me.txtDetailA1.HankakuOnly = False
        Me.txtDetailA1.HighlightText = True
        Me.txtDetailA1.Location = New System.Drawing.Point(24, 62)
        Me.txtDetailA1.MaxLength = 20
        Me.txtDetailA1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailA1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailA1.MustBe = False
        Me.txtDetailA1.Name = "txtDetailA1"
        Me.txtDetailA1.ObjectJpName = ""
        Me.txtDetailA1.ReadOnly = True
        Me.txtDetailA1.Size = New System.Drawing.Size(46, 19)
        Me.txtDetailA1.TabIndex = 101
        Me.txtDetailA1.Tag = "txtDetailA"
        Me.txtDetailA1.Text = "0"
        Me.txtDetailA1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailA1.TextMode = 1
        Me.txtDetailA1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailA1.ZenkakuOnly = False
        '
        'txtDetailA2
        '
        Me.txtDetailA2.AllowLower = False
        Me.txtDetailA2.AllowNumber = False
        Me.txtDetailA2.AllowUpper = False
        Me.txtDetailA2.DecimalPlace = 0
        Me.txtDetailA2.FormatText = "###,###,##0.##"
        Me.txtDetailA2.FractionMode = False
        Me.txtDetailA2.FractionType = 1
        Me.txtDetailA2.HankakuOnly = False
        Me.txtDetailA2.HighlightText = True
        Me.txtDetailA2.Location = New System.Drawing.Point(24, 80)
        Me.txtDetailA2.MaxLength = 20
        Me.txtDetailA2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailA2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailA2.MustBe = False
        Me.txtDetailA2.Name = "txtDetailA2"
        Me.txtDetailA2.ObjectJpName = ""
        Me.txtDetailA2.ReadOnly = True
        Me.txtDetailA2.Size = New System.Drawing.Size(46, 19)
        Me.txtDetailA2.TabIndex = 201
        Me.txtDetailA2.Tag = "txtDetailA"
        Me.txtDetailA2.Text = "0"
        Me.txtDetailA2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailA2.TextMode = 1
        Me.txtDetailA2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailA2.ZenkakuOnly = False
        '
        'txtDetailA3
        '
        Me.txtDetailA3.AllowLower = False
        Me.txtDetailA3.AllowNumber = False
        Me.txtDetailA3.AllowUpper = False
        Me.txtDetailA3.DecimalPlace = 0
        Me.txtDetailA3.FormatText = "###,###,##0.##"
        Me.txtDetailA3.FractionMode = False
        Me.txtDetailA3.FractionType = 1
        Me.txtDetailA3.HankakuOnly = False
        Me.txtDetailA3.HighlightText = True
        Me.txtDetailA3.Location = New System.Drawing.Point(24, 98)
        Me.txtDetailA3.MaxLength = 20
        Me.txtDetailA3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailA3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailA3.MustBe = False
        Me.txtDetailA3.Name = "txtDetailA3"
        Me.txtDetailA3.ObjectJpName = ""
        Me.txtDetailA3.ReadOnly = True
        Me.txtDetailA3.Size = New System.Drawing.Size(46, 19)
        Me.txtDetailA3.TabIndex = 301
        Me.txtDetailA3.Tag = "txtDetailA"
        Me.txtDetailA3.Text = "0"
        Me.txtDetailA3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailA3.TextMode = 1
        Me.txtDetailA3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailA3.ZenkakuOnly = False
        '
        'txtDetailA4
        '
        Me.txtDetailA4.AllowLower = False
        Me.txtDetailA4.AllowNumber = False
        Me.txtDetailA4.AllowUpper = False
        Me.txtDetailA4.DecimalPlace = 0
        Me.txtDetailA4.FormatText = "###,###,##0.##"
        Me.txtDetailA4.FractionMode = False
        Me.txtDetailA4.FractionType = 1
        Me.txtDetailA4.HankakuOnly = False
        Me.txtDetailA4.HighlightText = True
        Me.txtDetailA4.Location = New System.Drawing.Point(24, 116)
        Me.txtDetailA4.MaxLength = 20
        Me.txtDetailA4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailA4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailA4.MustBe = False
        Me.txtDetailA4.Name = "txtDetailA4"
        Me.txtDetailA4.ObjectJpName = ""
        Me.txtDetailA4.ReadOnly = True
        Me.txtDetailA4.Size = New System.Drawing.Size(46, 19)
        Me.txtDetailA4.TabIndex = 401
        Me.txtDetailA4.Tag = "txtDetailA"
        Me.txtDetailA4.Text = "0"
        Me.txtDetailA4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailA4.TextMode = 1
        Me.txtDetailA4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailA4.ZenkakuOnly = False
        '
        'txtDetailA5
        '
        Me.txtDetailA5.AllowLower = False
        Me.txtDetailA5.AllowNumber = False
        Me.txtDetailA5.AllowUpper = False
        Me.txtDetailA5.DecimalPlace = 0
        Me.txtDetailA5.FormatText = "###,###,##0.##"
        Me.txtDetailA5.FractionMode = False
        Me.txtDetailA5.FractionType = 1
        Me.txtDetailA5.HankakuOnly = False
        Me.txtDetailA5.HighlightText = True
        Me.txtDetailA5.Location = New System.Drawing.Point(24, 134)
        Me.txtDetailA5.MaxLength = 20
        Me.txtDetailA5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailA5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailA5.MustBe = False
        Me.txtDetailA5.Name = "txtDetailA5"
        Me.txtDetailA5.ObjectJpName = ""
        Me.txtDetailA5.ReadOnly = True
        Me.txtDetailA5.Size = New System.Drawing.Size(46, 19)
        Me.txtDetailA5.TabIndex = 501
        Me.txtDetailA5.Tag = "txtDetailA"
        Me.txtDetailA5.Text = "0"
        Me.txtDetailA5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailA5.TextMode = 1
        Me.txtDetailA5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailA5.ZenkakuOnly = False
        '
        'txtDetailA6
        '
        Me.txtDetailA6.AllowLower = False
        Me.txtDetailA6.AllowNumber = False
        Me.txtDetailA6.AllowUpper = False
        Me.txtDetailA6.DecimalPlace = 0
        Me.txtDetailA6.FormatText = "###,###,##0.##"
        Me.txtDetailA6.FractionMode = False
        Me.txtDetailA6.FractionType = 1
        Me.txtDetailA6.HankakuOnly = False
        Me.txtDetailA6.HighlightText = True
        Me.txtDetailA6.Location = New System.Drawing.Point(24, 152)
        Me.txtDetailA6.MaxLength = 20
        Me.txtDetailA6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailA6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailA6.MustBe = False
        Me.txtDetailA6.Name = "txtDetailA6"
        Me.txtDetailA6.ObjectJpName = ""
        Me.txtDetailA6.ReadOnly = True
        Me.txtDetailA6.Size = New System.Drawing.Size(46, 19)
        Me.txtDetailA6.TabIndex = 601
        Me.txtDetailA6.Tag = "txtDetailA"
        Me.txtDetailA6.Text = "0"
        Me.txtDetailA6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailA6.TextMode = 1
        Me.txtDetailA6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailA6.ZenkakuOnly = False
        '
        'txtDetailA7
        '
        Me.txtDetailA7.AllowLower = False
        Me.txtDetailA7.AllowNumber = False
        Me.txtDetailA7.AllowUpper = False
        Me.txtDetailA7.DecimalPlace = 0
        Me.txtDetailA7.FormatText = "###,###,##0.##"
        Me.txtDetailA7.FractionMode = False
        Me.txtDetailA7.FractionType = 1
        Me.txtDetailA7.HankakuOnly = False
        Me.txtDetailA7.HighlightText = True
        Me.txtDetailA7.Location = New System.Drawing.Point(24, 170)
        Me.txtDetailA7.MaxLength = 20
        Me.txtDetailA7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailA7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailA7.MustBe = False
        Me.txtDetailA7.Name = "txtDetailA7"
        Me.txtDetailA7.ObjectJpName = ""
        Me.txtDetailA7.ReadOnly = True
        Me.txtDetailA7.Size = New System.Drawing.Size(46, 19)
        Me.txtDetailA7.TabIndex = 781
        Me.txtDetailA7.Tag = "txtDetailA"
        Me.txtDetailA7.Text = "0"
        Me.txtDetailA7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailA7.TextMode = 1
        Me.txtDetailA7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailA7.ZenkakuOnly = False
        '
        'txtDetailA8
        '
        Me.txtDetailA8.AllowLower = False
        Me.txtDetailA8.AllowNumber = False
        Me.txtDetailA8.AllowUpper = False
        Me.txtDetailA8.DecimalPlace = 0
        Me.txtDetailA8.FormatText = "###,###,##0.##"
        Me.txtDetailA8.FractionMode = False
        Me.txtDetailA8.FractionType = 1
        Me.txtDetailA8.HankakuOnly = False
        Me.txtDetailA8.HighlightText = True
        Me.txtDetailA8.Location = New System.Drawing.Point(24, 188)
        Me.txtDetailA8.MaxLength = 20
        Me.txtDetailA8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailA8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailA8.MustBe = False
        Me.txtDetailA8.Name = "txtDetailA8"
        Me.txtDetailA8.ObjectJpName = ""
        Me.txtDetailA8.ReadOnly = True
        Me.txtDetailA8.Size = New System.Drawing.Size(46, 19)
        Me.txtDetailA8.TabIndex = 790
        Me.txtDetailA8.Tag = "txtDetailA"
        Me.txtDetailA8.Text = "0"
        Me.txtDetailA8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDetailA8.TextMode = 1
        Me.txtDetailA8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailA8.ZenkakuOnly = False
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
        Me.txtDetailB1.Location = New System.Drawing.Point(70, 62)
        Me.txtDetailB1.MaxLength = 20
        Me.txtDetailB1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailB1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailB1.MustBe = False
        Me.txtDetailB1.Name = "txtDetailB1"
        Me.txtDetailB1.ObjectJpName = ""
        Me.txtDetailB1.ReadOnly = True
        Me.txtDetailB1.Size = New System.Drawing.Size(170, 19)
        Me.txtDetailB1.TabIndex = 103
        Me.txtDetailB1.Tag = "txtDetailB"
        Me.txtDetailB1.Text = ""
        Me.txtDetailB1.TextMode = 0
        Me.txtDetailB1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailB1.ZenkakuOnly = False
        '
        'txtDetailB2
        '
        Me.txtDetailB2.AllowLower = False
        Me.txtDetailB2.AllowNumber = False
        Me.txtDetailB2.AllowUpper = False
        Me.txtDetailB2.DecimalPlace = 0
        Me.txtDetailB2.FormatText = "###,###,###.##"
        Me.txtDetailB2.FractionMode = False
        Me.txtDetailB2.FractionType = 1
        Me.txtDetailB2.HankakuOnly = False
        Me.txtDetailB2.HighlightText = True
        Me.txtDetailB2.Location = New System.Drawing.Point(70, 80)
        Me.txtDetailB2.MaxLength = 20
        Me.txtDetailB2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailB2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailB2.MustBe = False
        Me.txtDetailB2.Name = "txtDetailB2"
        Me.txtDetailB2.ObjectJpName = ""
        Me.txtDetailB2.ReadOnly = True
        Me.txtDetailB2.Size = New System.Drawing.Size(170, 19)
        Me.txtDetailB2.TabIndex = 203
        Me.txtDetailB2.Tag = "txtDetailB"
        Me.txtDetailB2.Text = ""
        Me.txtDetailB2.TextMode = 0
        Me.txtDetailB2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailB2.ZenkakuOnly = False
        '
        'txtDetailB3
        '
        Me.txtDetailB3.AllowLower = False
        Me.txtDetailB3.AllowNumber = False
        Me.txtDetailB3.AllowUpper = False
        Me.txtDetailB3.DecimalPlace = 0
        Me.txtDetailB3.FormatText = "###,###,###.##"
        Me.txtDetailB3.FractionMode = False
        Me.txtDetailB3.FractionType = 1
        Me.txtDetailB3.HankakuOnly = False
        Me.txtDetailB3.HighlightText = True
        Me.txtDetailB3.Location = New System.Drawing.Point(70, 98)
        Me.txtDetailB3.MaxLength = 20
        Me.txtDetailB3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDetailB3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtDetailB3.MustBe = False
        Me.txtDetailB3.Name = "txtDetailB3"
        Me.txtDetailB3.ObjectJpName = ""
        Me.txtDetailB3.ReadOnly = True
        Me.txtDetailB3.Size = New System.Drawing.Size(170, 19)
        Me.txtDetailB3.TabIndex = 303
        Me.txtDetailB3.Tag = "txtDetailB"
        Me.txtDetailB3.Text = ""
        Me.txtDetailB3.TextMode = 0
        Me.txtDetailB3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDetailB3.ZenkakuOnly = False
        '
        'txtDetailB4
        '
        Me.txtDetailB4.AllowLower = False
        Me.txtDetailB4.AllowNumber = False
        Me.txtDetailB4.AllowUpper = False
        Me.txtDetailB4.DecimalPlace = 0
        Me.txtDetailB4.FormatText = "###,###,###.##"
        Me.txtDetailB4.FractionMode = False
        Me.txtDetailB4.FractionType = 1
        Me.txtDetailB4.HankakuOnly = False
        Me.txtDetailB4.HighlightText = True
        Me.txtDetailB4.Location = New System.Drawing.Point(70, 116)
        Me.txtDetailB4.MaxLength = 20
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub
End Class
