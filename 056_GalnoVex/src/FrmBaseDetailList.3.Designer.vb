Partial Class FrmBaseDetailList
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows Form デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmBaseDetailList))
        Me.ctlImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBer_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlGamen = New System.Windows.Forms.Panel
        Me.picBefore = New System.Windows.Forms.PictureBox
        Me.lblPaging = New System.Windows.Forms.Label
        Me.txtPageNow = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.picNext = New System.Windows.Forms.PictureBox
        Me.txtPageMax = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.grpHead = New System.Windows.Forms.GroupBox
        Me.txtHeadColI1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblHead9 = New System.Windows.Forms.Label
        Me.txtHeadColF1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblHead6 = New System.Windows.Forms.Label
        Me.txtHeadColJ1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtHeadColH1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtHeadColG1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtHeadColE1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtHeadColD1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtHeadColC1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtHeadColB1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblHead7 = New System.Windows.Forms.Label
        Me.lblHead5 = New System.Windows.Forms.Label
        Me.lblHead10 = New System.Windows.Forms.Label
        Me.lblHead8 = New System.Windows.Forms.Label
        Me.lblHead4 = New System.Windows.Forms.Label
        Me.lblHead3 = New System.Windows.Forms.Label
        Me.lblHead2 = New System.Windows.Forms.Label
        Me.lblHead1 = New System.Windows.Forms.Label
        Me.txtHeadColA1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblHead11 = New System.Windows.Forms.Label
        Me.txtHeadColK1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.grpList = New System.Windows.Forms.GroupBox
        Me.cboColR8 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboColR7 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboColR6 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboColR5 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboColR4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboColR3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboColR2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboColR1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.txtColR6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColR8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColR7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColR5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColR4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColR3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColR2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColR1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColT8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColN7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColP7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColP5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColN5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColT3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColP3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColN3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColP2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblColA = New System.Windows.Forms.Label
        Me.txtColD1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblColB = New System.Windows.Forms.Label
        Me.lblColC = New System.Windows.Forms.Label
        Me.lblColD = New System.Windows.Forms.Label
        Me.lblColE = New System.Windows.Forms.Label
        Me.lblColF = New System.Windows.Forms.Label
        Me.lblColG = New System.Windows.Forms.Label
        Me.lblColH = New System.Windows.Forms.Label
        Me.lblColJ = New System.Windows.Forms.Label
        Me.lblColI = New System.Windows.Forms.Label
        Me.lblColK = New System.Windows.Forms.Label
        Me.lblColL = New System.Windows.Forms.Label
        Me.lblColN = New System.Windows.Forms.Label
        Me.lblColM = New System.Windows.Forms.Label
        Me.lblColP = New System.Windows.Forms.Label
        Me.lblColO = New System.Windows.Forms.Label
        Me.lblColQ = New System.Windows.Forms.Label
        Me.lblColR = New System.Windows.Forms.Label
        Me.lblColS = New System.Windows.Forms.Label
        Me.lblColT = New System.Windows.Forms.Label
        Me.txtColG1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColN1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColM1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColP1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColO1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColQ1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColT1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColS1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColN2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColQ2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColT2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColO2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColS2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColM2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColO3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColM3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColS3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColQ3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColN4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColP4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColM4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColO4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColT4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColQ4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColS4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColT5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColN6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColP6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColM6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColO6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColT6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColO5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColM7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColS6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColO7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColT7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColS7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColQ7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColQ6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColL5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColJ5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColM5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColS5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColQ5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColP8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColQ8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColS8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColO8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColH8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColK8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColN8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColG8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColM8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColI8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.toolbtnCancel = New System.Windows.Forms.ToolBar
        Me.ToolBar2 = New System.Windows.Forms.ToolBarButton
        Me.toolbtnEdit = New System.Windows.Forms.ToolBar
        Me.toolbtnRec = New System.Windows.Forms.ToolBarButton
        Me.ctlGamen.SuspendLayout()
        Me.grpHead.SuspendLayout()
        Me.grpList.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlImageList1
        '
        Me.ctlImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ctlImageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList1.ImageStream = CType(resources.GetObject("ctlImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList1.TransparentColor = System.Drawing.Color.Green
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
        Me.ctlToolBer_Exit.ImageList = Me.ctlImageList1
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
        Me.ctlGamen.Controls.Add(Me.grpHead)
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
        Me.txtPageNow.TextMode = 1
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
        Me.txtPageMax.TextMode = 1
        Me.txtPageMax.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPageMax.Visible = False
        Me.txtPageMax.ZenkakuOnly = False
        '
        'grpHead
        '
        Me.grpHead.Controls.Add(Me.txtHeadColI1)
        Me.grpHead.Controls.Add(Me.lblHead9)
        Me.grpHead.Controls.Add(Me.txtHeadColF1)
        Me.grpHead.Controls.Add(Me.lblHead6)
        Me.grpHead.Controls.Add(Me.txtHeadColJ1)
        Me.grpHead.Controls.Add(Me.txtHeadColH1)
        Me.grpHead.Controls.Add(Me.txtHeadColG1)
        Me.grpHead.Controls.Add(Me.txtHeadColE1)
        Me.grpHead.Controls.Add(Me.txtHeadColD1)
        Me.grpHead.Controls.Add(Me.txtHeadColC1)
        Me.grpHead.Controls.Add(Me.txtHeadColB1)
        Me.grpHead.Controls.Add(Me.lblHead7)
        Me.grpHead.Controls.Add(Me.lblHead5)
        Me.grpHead.Controls.Add(Me.lblHead10)
        Me.grpHead.Controls.Add(Me.lblHead8)
        Me.grpHead.Controls.Add(Me.lblHead4)
        Me.grpHead.Controls.Add(Me.lblHead3)
        Me.grpHead.Controls.Add(Me.lblHead2)
        Me.grpHead.Controls.Add(Me.lblHead1)
        Me.grpHead.Controls.Add(Me.txtHeadColA1)
        Me.grpHead.Controls.Add(Me.lblHead11)
        Me.grpHead.Controls.Add(Me.txtHeadColK1)
        Me.grpHead.Enabled = False
        Me.grpHead.Location = New System.Drawing.Point(16, 24)
        Me.grpHead.Name = "grpHead"
        Me.grpHead.Size = New System.Drawing.Size(976, 72)
        Me.grpHead.TabIndex = 237
        Me.grpHead.TabStop = False
        '
        'txtHeadColI1
        '
        Me.txtHeadColI1.AllowLower = False
        Me.txtHeadColI1.AllowNumber = False
        Me.txtHeadColI1.AllowUpper = False
        Me.txtHeadColI1.DecimalPlace = 0
        Me.txtHeadColI1.FormatText = "###,###,##0.##"
        Me.txtHeadColI1.FractionMode = False
        Me.txtHeadColI1.FractionType = 1
        Me.txtHeadColI1.HankakuOnly = False
        Me.txtHeadColI1.HighlightText = True
        Me.txtHeadColI1.Location = New System.Drawing.Point(750, 41)
        Me.txtHeadColI1.MaxLength = 20
        Me.txtHeadColI1.MaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtHeadColI1.MinValue = New Decimal(New Integer() {9999, 0, 0, -2147483648})
        Me.txtHeadColI1.MustBe = False
        Me.txtHeadColI1.Name = "txtHeadColI1"
        Me.txtHeadColI1.ObjectJpName = ""
        Me.txtHeadColI1.Size = New System.Drawing.Size(56, 19)
        Me.txtHeadColI1.TabIndex = 9
        Me.txtHeadColI1.Tag = "txtHeadColI"
        Me.txtHeadColI1.Text = ""
        Me.txtHeadColI1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHeadColI1.TextMode = 0
        Me.txtHeadColI1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHeadColI1.ZenkakuOnly = False
        '
        'lblHead9
        '
        Me.lblHead9.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHead9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHead9.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHead9.Location = New System.Drawing.Point(750, 20)
        Me.lblHead9.Name = "lblHead9"
        Me.lblHead9.Size = New System.Drawing.Size(56, 21)
        Me.lblHead9.TabIndex = 540
        Me.lblHead9.Text = "個口数"
        Me.lblHead9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHeadColF1
        '
        Me.txtHeadColF1.AllowLower = False
        Me.txtHeadColF1.AllowNumber = False
        Me.txtHeadColF1.AllowUpper = False
        Me.txtHeadColF1.DecimalPlace = 0
        Me.txtHeadColF1.FormatText = "###,###,##0.##"
        Me.txtHeadColF1.FractionMode = False
        Me.txtHeadColF1.FractionType = 1
        Me.txtHeadColF1.HankakuOnly = False
        Me.txtHeadColF1.HighlightText = True
        Me.txtHeadColF1.Location = New System.Drawing.Point(496, 41)
        Me.txtHeadColF1.MaxLength = 20
        Me.txtHeadColF1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtHeadColF1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtHeadColF1.MustBe = False
        Me.txtHeadColF1.Name = "txtHeadColF1"
        Me.txtHeadColF1.ObjectJpName = ""
        Me.txtHeadColF1.Size = New System.Drawing.Size(104, 19)
        Me.txtHeadColF1.TabIndex = 6
        Me.txtHeadColF1.Tag = "txtHeadColF"
        Me.txtHeadColF1.Text = ""
        Me.txtHeadColF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHeadColF1.TextMode = 0
        Me.txtHeadColF1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHeadColF1.ZenkakuOnly = False
        '
        'lblHead6
        '
        Me.lblHead6.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHead6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHead6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHead6.Location = New System.Drawing.Point(496, 20)
        Me.lblHead6.Name = "lblHead6"
        Me.lblHead6.Size = New System.Drawing.Size(104, 21)
        Me.lblHead6.TabIndex = 539
        Me.lblHead6.Text = "事業所名"
        Me.lblHead6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHeadColJ1
        '
        Me.txtHeadColJ1.AllowLower = False
        Me.txtHeadColJ1.AllowNumber = False
        Me.txtHeadColJ1.AllowUpper = False
        Me.txtHeadColJ1.DecimalPlace = 0
        Me.txtHeadColJ1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHeadColJ1.FormatText = "###,###,###.##"
        Me.txtHeadColJ1.FractionMode = False
        Me.txtHeadColJ1.FractionType = 1
        Me.txtHeadColJ1.HankakuOnly = False
        Me.txtHeadColJ1.HighlightText = True
        Me.txtHeadColJ1.Location = New System.Drawing.Point(806, 41)
        Me.txtHeadColJ1.MaxLength = 20
        Me.txtHeadColJ1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtHeadColJ1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtHeadColJ1.MustBe = False
        Me.txtHeadColJ1.Name = "txtHeadColJ1"
        Me.txtHeadColJ1.ObjectJpName = ""
        Me.txtHeadColJ1.Size = New System.Drawing.Size(68, 19)
        Me.txtHeadColJ1.TabIndex = 10
        Me.txtHeadColJ1.Tag = "txtHeadColJ"
        Me.txtHeadColJ1.Text = ""
        Me.txtHeadColJ1.TextMode = 0
        Me.txtHeadColJ1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHeadColJ1.ZenkakuOnly = False
        '
        'txtHeadColH1
        '
        Me.txtHeadColH1.AllowLower = False
        Me.txtHeadColH1.AllowNumber = False
        Me.txtHeadColH1.AllowUpper = False
        Me.txtHeadColH1.DecimalPlace = 0
        Me.txtHeadColH1.FormatText = "###,###,##0.##"
        Me.txtHeadColH1.FractionMode = False
        Me.txtHeadColH1.FractionType = 1
        Me.txtHeadColH1.HankakuOnly = False
        Me.txtHeadColH1.HighlightText = True
        Me.txtHeadColH1.Location = New System.Drawing.Point(704, 41)
        Me.txtHeadColH1.MaxLength = 20
        Me.txtHeadColH1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtHeadColH1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtHeadColH1.MustBe = False
        Me.txtHeadColH1.Name = "txtHeadColH1"
        Me.txtHeadColH1.ObjectJpName = ""
        Me.txtHeadColH1.Size = New System.Drawing.Size(46, 19)
        Me.txtHeadColH1.TabIndex = 8
        Me.txtHeadColH1.Tag = "txtHeadColH"
        Me.txtHeadColH1.Text = ""
        Me.txtHeadColH1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHeadColH1.TextMode = 0
        Me.txtHeadColH1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHeadColH1.ZenkakuOnly = False
        '
        'txtHeadColG1
        '
        Me.txtHeadColG1.AllowLower = False
        Me.txtHeadColG1.AllowNumber = False
        Me.txtHeadColG1.AllowUpper = False
        Me.txtHeadColG1.DecimalPlace = 0
        Me.txtHeadColG1.FormatText = "###,###,##0.##"
        Me.txtHeadColG1.FractionMode = False
        Me.txtHeadColG1.FractionType = 1
        Me.txtHeadColG1.HankakuOnly = False
        Me.txtHeadColG1.HighlightText = True
        Me.txtHeadColG1.Location = New System.Drawing.Point(600, 41)
        Me.txtHeadColG1.MaxLength = 20
        Me.txtHeadColG1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtHeadColG1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtHeadColG1.MustBe = False
        Me.txtHeadColG1.Name = "txtHeadColG1"
        Me.txtHeadColG1.ObjectJpName = ""
        Me.txtHeadColG1.Size = New System.Drawing.Size(104, 19)
        Me.txtHeadColG1.TabIndex = 7
        Me.txtHeadColG1.Tag = "txtHeadColG"
        Me.txtHeadColG1.Text = ""
        Me.txtHeadColG1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHeadColG1.TextMode = 0
        Me.txtHeadColG1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHeadColG1.ZenkakuOnly = False
        '
        'txtHeadColE1
        '
        Me.txtHeadColE1.AllowLower = False
        Me.txtHeadColE1.AllowNumber = False
        Me.txtHeadColE1.AllowUpper = False
        Me.txtHeadColE1.DecimalPlace = 0
        Me.txtHeadColE1.FormatText = "###,###,##0.##"
        Me.txtHeadColE1.FractionMode = False
        Me.txtHeadColE1.FractionType = 1
        Me.txtHeadColE1.HankakuOnly = False
        Me.txtHeadColE1.HighlightText = True
        Me.txtHeadColE1.Location = New System.Drawing.Point(418, 41)
        Me.txtHeadColE1.MaxLength = 20
        Me.txtHeadColE1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtHeadColE1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtHeadColE1.MustBe = False
        Me.txtHeadColE1.Name = "txtHeadColE1"
        Me.txtHeadColE1.ObjectJpName = ""
        Me.txtHeadColE1.Size = New System.Drawing.Size(78, 19)
        Me.txtHeadColE1.TabIndex = 5
        Me.txtHeadColE1.Tag = "txtHeadColE"
        Me.txtHeadColE1.Text = ""
        Me.txtHeadColE1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHeadColE1.TextMode = 0
        Me.txtHeadColE1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHeadColE1.ZenkakuOnly = False
        '
        'txtHeadColD1
        '
        Me.txtHeadColD1.AllowLower = False
        Me.txtHeadColD1.AllowNumber = False
        Me.txtHeadColD1.AllowUpper = False
        Me.txtHeadColD1.DecimalPlace = 0
        Me.txtHeadColD1.FormatText = "###,###,##0.##"
        Me.txtHeadColD1.FractionMode = False
        Me.txtHeadColD1.FractionType = 1
        Me.txtHeadColD1.HankakuOnly = False
        Me.txtHeadColD1.HighlightText = True
        Me.txtHeadColD1.Location = New System.Drawing.Point(294, 41)
        Me.txtHeadColD1.MaxLength = 20
        Me.txtHeadColD1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtHeadColD1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtHeadColD1.MustBe = False
        Me.txtHeadColD1.Name = "txtHeadColD1"
        Me.txtHeadColD1.ObjectJpName = ""
        Me.txtHeadColD1.Size = New System.Drawing.Size(124, 19)
        Me.txtHeadColD1.TabIndex = 4
        Me.txtHeadColD1.Tag = "txtHeadColD"
        Me.txtHeadColD1.Text = ""
        Me.txtHeadColD1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHeadColD1.TextMode = 0
        Me.txtHeadColD1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHeadColD1.ZenkakuOnly = False
        '
        'txtHeadColC1
        '
        Me.txtHeadColC1.AllowLower = False
        Me.txtHeadColC1.AllowNumber = False
        Me.txtHeadColC1.AllowUpper = False
        Me.txtHeadColC1.DecimalPlace = 0
        Me.txtHeadColC1.FormatText = "###,###,###.##"
        Me.txtHeadColC1.FractionMode = False
        Me.txtHeadColC1.FractionType = 1
        Me.txtHeadColC1.HankakuOnly = False
        Me.txtHeadColC1.HighlightText = True
        Me.txtHeadColC1.Location = New System.Drawing.Point(184, 41)
        Me.txtHeadColC1.MaxLength = 20
        Me.txtHeadColC1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtHeadColC1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtHeadColC1.MustBe = False
        Me.txtHeadColC1.Name = "txtHeadColC1"
        Me.txtHeadColC1.ObjectJpName = ""
        Me.txtHeadColC1.Size = New System.Drawing.Size(110, 19)
        Me.txtHeadColC1.TabIndex = 3
        Me.txtHeadColC1.Tag = "txtHeadColC"
        Me.txtHeadColC1.Text = ""
        Me.txtHeadColC1.TextMode = 0
        Me.txtHeadColC1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHeadColC1.ZenkakuOnly = False
        '
        'txtHeadColB1
        '
        Me.txtHeadColB1.AllowLower = False
        Me.txtHeadColB1.AllowNumber = False
        Me.txtHeadColB1.AllowUpper = False
        Me.txtHeadColB1.DecimalPlace = 0
        Me.txtHeadColB1.FormatText = "###,###,###.##"
        Me.txtHeadColB1.FractionMode = False
        Me.txtHeadColB1.FractionType = 1
        Me.txtHeadColB1.HankakuOnly = False
        Me.txtHeadColB1.HighlightText = True
        Me.txtHeadColB1.Location = New System.Drawing.Point(100, 41)
        Me.txtHeadColB1.MaxLength = 20
        Me.txtHeadColB1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtHeadColB1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtHeadColB1.MustBe = False
        Me.txtHeadColB1.Name = "txtHeadColB1"
        Me.txtHeadColB1.ObjectJpName = ""
        Me.txtHeadColB1.Size = New System.Drawing.Size(84, 19)
        Me.txtHeadColB1.TabIndex = 2
        Me.txtHeadColB1.Tag = "txtHeadColB"
        Me.txtHeadColB1.Text = ""
        Me.txtHeadColB1.TextMode = 0
        Me.txtHeadColB1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHeadColB1.ZenkakuOnly = False
        '
        'lblHead7
        '
        Me.lblHead7.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHead7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHead7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHead7.Location = New System.Drawing.Point(600, 20)
        Me.lblHead7.Name = "lblHead7"
        Me.lblHead7.Size = New System.Drawing.Size(104, 21)
        Me.lblHead7.TabIndex = 538
        Me.lblHead7.Text = "伝票番号"
        Me.lblHead7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHead5
        '
        Me.lblHead5.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHead5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHead5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHead5.Location = New System.Drawing.Point(418, 20)
        Me.lblHead5.Name = "lblHead5"
        Me.lblHead5.Size = New System.Drawing.Size(78, 21)
        Me.lblHead5.TabIndex = 537
        Me.lblHead5.Text = "事業所"
        Me.lblHead5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHead10
        '
        Me.lblHead10.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHead10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHead10.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHead10.Location = New System.Drawing.Point(806, 20)
        Me.lblHead10.Name = "lblHead10"
        Me.lblHead10.Size = New System.Drawing.Size(68, 21)
        Me.lblHead10.TabIndex = 536
        Me.lblHead10.Text = "欠品数"
        Me.lblHead10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHead8
        '
        Me.lblHead8.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHead8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHead8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHead8.Location = New System.Drawing.Point(704, 20)
        Me.lblHead8.Name = "lblHead8"
        Me.lblHead8.Size = New System.Drawing.Size(46, 21)
        Me.lblHead8.TabIndex = 534
        Me.lblHead8.Text = "荷姿"
        Me.lblHead8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHead4
        '
        Me.lblHead4.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHead4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHead4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHead4.Location = New System.Drawing.Point(294, 20)
        Me.lblHead4.Name = "lblHead4"
        Me.lblHead4.Size = New System.Drawing.Size(124, 21)
        Me.lblHead4.TabIndex = 533
        Me.lblHead4.Text = "出荷元"
        Me.lblHead4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHead3
        '
        Me.lblHead3.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHead3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHead3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHead3.Location = New System.Drawing.Point(184, 20)
        Me.lblHead3.Name = "lblHead3"
        Me.lblHead3.Size = New System.Drawing.Size(110, 21)
        Me.lblHead3.TabIndex = 532
        Me.lblHead3.Text = "受信日時"
        Me.lblHead3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHead2
        '
        Me.lblHead2.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHead2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHead2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHead2.Location = New System.Drawing.Point(100, 20)
        Me.lblHead2.Name = "lblHead2"
        Me.lblHead2.Size = New System.Drawing.Size(84, 21)
        Me.lblHead2.TabIndex = 531
        Me.lblHead2.Text = "ｾﾝﾀｰ納品日"
        Me.lblHead2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHead1
        '
        Me.lblHead1.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHead1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHead1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHead1.Location = New System.Drawing.Point(16, 20)
        Me.lblHead1.Name = "lblHead1"
        Me.lblHead1.Size = New System.Drawing.Size(84, 21)
        Me.lblHead1.TabIndex = 530
        Me.lblHead1.Text = "納品日"
        Me.lblHead1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHeadColA1
        '
        Me.txtHeadColA1.AllowLower = False
        Me.txtHeadColA1.AllowNumber = False
        Me.txtHeadColA1.AllowUpper = False
        Me.txtHeadColA1.DecimalPlace = 0
        Me.txtHeadColA1.FormatText = "###,###,###.##"
        Me.txtHeadColA1.FractionMode = False
        Me.txtHeadColA1.FractionType = 1
        Me.txtHeadColA1.HankakuOnly = False
        Me.txtHeadColA1.HighlightText = True
        Me.txtHeadColA1.Location = New System.Drawing.Point(16, 41)
        Me.txtHeadColA1.MaxLength = 20
        Me.txtHeadColA1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtHeadColA1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtHeadColA1.MustBe = False
        Me.txtHeadColA1.Name = "txtHeadColA1"
        Me.txtHeadColA1.ObjectJpName = ""
        Me.txtHeadColA1.Size = New System.Drawing.Size(84, 19)
        Me.txtHeadColA1.TabIndex = 1
        Me.txtHeadColA1.Tag = "txtHeadColA"
        Me.txtHeadColA1.Text = ""
        Me.txtHeadColA1.TextMode = 0
        Me.txtHeadColA1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHeadColA1.ZenkakuOnly = False
        '
        'lblHead11
        '
        Me.lblHead11.BackColor = System.Drawing.Color.PowderBlue
        Me.lblHead11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHead11.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHead11.Location = New System.Drawing.Point(874, 20)
        Me.lblHead11.Name = "lblHead11"
        Me.lblHead11.Size = New System.Drawing.Size(62, 21)
        Me.lblHead11.TabIndex = 535
        Me.lblHead11.Text = "状態"
        Me.lblHead11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHeadColK1
        '
        Me.txtHeadColK1.AllowLower = False
        Me.txtHeadColK1.AllowNumber = False
        Me.txtHeadColK1.AllowUpper = False
        Me.txtHeadColK1.DecimalPlace = 0
        Me.txtHeadColK1.ForeColor = System.Drawing.SystemColors.Control
        Me.txtHeadColK1.FormatText = "###,###,###.##"
        Me.txtHeadColK1.FractionMode = False
        Me.txtHeadColK1.FractionType = 1
        Me.txtHeadColK1.HankakuOnly = False
        Me.txtHeadColK1.HighlightText = True
        Me.txtHeadColK1.Location = New System.Drawing.Point(874, 41)
        Me.txtHeadColK1.MaxLength = 20
        Me.txtHeadColK1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtHeadColK1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtHeadColK1.MustBe = False
        Me.txtHeadColK1.Name = "txtHeadColK1"
        Me.txtHeadColK1.ObjectJpName = ""
        Me.txtHeadColK1.Size = New System.Drawing.Size(62, 19)
        Me.txtHeadColK1.TabIndex = 11
        Me.txtHeadColK1.Tag = "txtHeadColK"
        Me.txtHeadColK1.Text = ""
        Me.txtHeadColK1.TextMode = 0
        Me.txtHeadColK1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtHeadColK1.ZenkakuOnly = False
        '
        'grpList
        '
        Me.grpList.BackColor = System.Drawing.Color.Transparent
        Me.grpList.Controls.Add(Me.cboColR8)
        Me.grpList.Controls.Add(Me.cboColR7)
        Me.grpList.Controls.Add(Me.cboColR6)
        Me.grpList.Controls.Add(Me.cboColR5)
        Me.grpList.Controls.Add(Me.cboColR4)
        Me.grpList.Controls.Add(Me.cboColR3)
        Me.grpList.Controls.Add(Me.cboColR2)
        Me.grpList.Controls.Add(Me.cboColR1)
        Me.grpList.Controls.Add(Me.txtColR6)
        Me.grpList.Controls.Add(Me.txtColR8)
        Me.grpList.Controls.Add(Me.txtColR7)
        Me.grpList.Controls.Add(Me.txtColR5)
        Me.grpList.Controls.Add(Me.txtColR4)
        Me.grpList.Controls.Add(Me.txtColR3)
        Me.grpList.Controls.Add(Me.txtColR2)
        Me.grpList.Controls.Add(Me.txtColR1)
        Me.grpList.Controls.Add(Me.txtColB3)
        Me.grpList.Controls.Add(Me.txtColT8)
        Me.grpList.Controls.Add(Me.txtColB6)
        Me.grpList.Controls.Add(Me.txtColD8)
        Me.grpList.Controls.Add(Me.txtColB8)
        Me.grpList.Controls.Add(Me.txtColE8)
        Me.grpList.Controls.Add(Me.txtColJ8)
        Me.grpList.Controls.Add(Me.txtColL8)
        Me.grpList.Controls.Add(Me.txtColN7)
        Me.grpList.Controls.Add(Me.txtColH7)
        Me.grpList.Controls.Add(Me.txtColP7)
        Me.grpList.Controls.Add(Me.txtColF7)
        Me.grpList.Controls.Add(Me.txtColP5)
        Me.grpList.Controls.Add(Me.txtColH5)
        Me.grpList.Controls.Add(Me.txtColF5)
        Me.grpList.Controls.Add(Me.txtColN5)
        Me.grpList.Controls.Add(Me.txtColD5)
        Me.grpList.Controls.Add(Me.txtColB5)
        Me.grpList.Controls.Add(Me.txtColJ6)
        Me.grpList.Controls.Add(Me.txtColL6)
        Me.grpList.Controls.Add(Me.txtColH6)
        Me.grpList.Controls.Add(Me.txtColD6)
        Me.grpList.Controls.Add(Me.txtColJ4)
        Me.grpList.Controls.Add(Me.txtColL4)
        Me.grpList.Controls.Add(Me.txtColD4)
        Me.grpList.Controls.Add(Me.txtColT3)
        Me.grpList.Controls.Add(Me.txtColP3)
        Me.grpList.Controls.Add(Me.txtColN3)
        Me.grpList.Controls.Add(Me.txtColH3)
        Me.grpList.Controls.Add(Me.txtColF3)
        Me.grpList.Controls.Add(Me.txtColD3)
        Me.grpList.Controls.Add(Me.txtColP2)
        Me.grpList.Controls.Add(Me.txtColJ2)
        Me.grpList.Controls.Add(Me.txtColL2)
        Me.grpList.Controls.Add(Me.txtColE2)
        Me.grpList.Controls.Add(Me.txtColJ1)
        Me.grpList.Controls.Add(Me.txtColH1)
        Me.grpList.Controls.Add(Me.txtColE1)
        Me.grpList.Controls.Add(Me.txtColF1)
        Me.grpList.Controls.Add(Me.txtColB1)
        Me.grpList.Controls.Add(Me.txtColA1)
        Me.grpList.Controls.Add(Me.lblColA)
        Me.grpList.Controls.Add(Me.txtColD1)
        Me.grpList.Controls.Add(Me.txtColC1)
        Me.grpList.Controls.Add(Me.lblColB)
        Me.grpList.Controls.Add(Me.lblColC)
        Me.grpList.Controls.Add(Me.lblColD)
        Me.grpList.Controls.Add(Me.lblColE)
        Me.grpList.Controls.Add(Me.lblColF)
        Me.grpList.Controls.Add(Me.lblColG)
        Me.grpList.Controls.Add(Me.lblColH)
        Me.grpList.Controls.Add(Me.lblColJ)
        Me.grpList.Controls.Add(Me.lblColI)
        Me.grpList.Controls.Add(Me.lblColK)
        Me.grpList.Controls.Add(Me.lblColL)
        Me.grpList.Controls.Add(Me.lblColN)
        Me.grpList.Controls.Add(Me.lblColM)
        Me.grpList.Controls.Add(Me.lblColP)
        Me.grpList.Controls.Add(Me.lblColO)
        Me.grpList.Controls.Add(Me.lblColQ)
        Me.grpList.Controls.Add(Me.lblColR)
        Me.grpList.Controls.Add(Me.lblColS)
        Me.grpList.Controls.Add(Me.lblColT)
        Me.grpList.Controls.Add(Me.txtColG1)
        Me.grpList.Controls.Add(Me.txtColI1)
        Me.grpList.Controls.Add(Me.txtColL1)
        Me.grpList.Controls.Add(Me.txtColK1)
        Me.grpList.Controls.Add(Me.txtColN1)
        Me.grpList.Controls.Add(Me.txtColM1)
        Me.grpList.Controls.Add(Me.txtColP1)
        Me.grpList.Controls.Add(Me.txtColO1)
        Me.grpList.Controls.Add(Me.txtColQ1)
        Me.grpList.Controls.Add(Me.txtColT1)
        Me.grpList.Controls.Add(Me.txtColS1)
        Me.grpList.Controls.Add(Me.txtColK2)
        Me.grpList.Controls.Add(Me.txtColN2)
        Me.grpList.Controls.Add(Me.txtColF2)
        Me.grpList.Controls.Add(Me.txtColB2)
        Me.grpList.Controls.Add(Me.txtColQ2)
        Me.grpList.Controls.Add(Me.txtColA2)
        Me.grpList.Controls.Add(Me.txtColT2)
        Me.grpList.Controls.Add(Me.txtColO2)
        Me.grpList.Controls.Add(Me.txtColD2)
        Me.grpList.Controls.Add(Me.txtColC2)
        Me.grpList.Controls.Add(Me.txtColS2)
        Me.grpList.Controls.Add(Me.txtColH2)
        Me.grpList.Controls.Add(Me.txtColG2)
        Me.grpList.Controls.Add(Me.txtColM2)
        Me.grpList.Controls.Add(Me.txtColI2)
        Me.grpList.Controls.Add(Me.txtColA3)
        Me.grpList.Controls.Add(Me.txtColO3)
        Me.grpList.Controls.Add(Me.txtColL3)
        Me.grpList.Controls.Add(Me.txtColJ3)
        Me.grpList.Controls.Add(Me.txtColI3)
        Me.grpList.Controls.Add(Me.txtColM3)
        Me.grpList.Controls.Add(Me.txtColG3)
        Me.grpList.Controls.Add(Me.txtColE3)
        Me.grpList.Controls.Add(Me.txtColS3)
        Me.grpList.Controls.Add(Me.txtColC3)
        Me.grpList.Controls.Add(Me.txtColQ3)
        Me.grpList.Controls.Add(Me.txtColK3)
        Me.grpList.Controls.Add(Me.txtColH4)
        Me.grpList.Controls.Add(Me.txtColK4)
        Me.grpList.Controls.Add(Me.txtColN4)
        Me.grpList.Controls.Add(Me.txtColF4)
        Me.grpList.Controls.Add(Me.txtColB4)
        Me.grpList.Controls.Add(Me.txtColP4)
        Me.grpList.Controls.Add(Me.txtColE4)
        Me.grpList.Controls.Add(Me.txtColG4)
        Me.grpList.Controls.Add(Me.txtColM4)
        Me.grpList.Controls.Add(Me.txtColI4)
        Me.grpList.Controls.Add(Me.txtColO4)
        Me.grpList.Controls.Add(Me.txtColT4)
        Me.grpList.Controls.Add(Me.txtColA4)
        Me.grpList.Controls.Add(Me.txtColC4)
        Me.grpList.Controls.Add(Me.txtColQ4)
        Me.grpList.Controls.Add(Me.txtColS4)
        Me.grpList.Controls.Add(Me.txtColA5)
        Me.grpList.Controls.Add(Me.txtColT5)
        Me.grpList.Controls.Add(Me.txtColK6)
        Me.grpList.Controls.Add(Me.txtColL7)
        Me.grpList.Controls.Add(Me.txtColF6)
        Me.grpList.Controls.Add(Me.txtColN6)
        Me.grpList.Controls.Add(Me.txtColP6)
        Me.grpList.Controls.Add(Me.txtColE6)
        Me.grpList.Controls.Add(Me.txtColG6)
        Me.grpList.Controls.Add(Me.txtColM6)
        Me.grpList.Controls.Add(Me.txtColI6)
        Me.grpList.Controls.Add(Me.txtColO6)
        Me.grpList.Controls.Add(Me.txtColT6)
        Me.grpList.Controls.Add(Me.txtColA6)
        Me.grpList.Controls.Add(Me.txtColO5)
        Me.grpList.Controls.Add(Me.txtColJ7)
        Me.grpList.Controls.Add(Me.txtColI7)
        Me.grpList.Controls.Add(Me.txtColM7)
        Me.grpList.Controls.Add(Me.txtColG7)
        Me.grpList.Controls.Add(Me.txtColE7)
        Me.grpList.Controls.Add(Me.txtColB7)
        Me.grpList.Controls.Add(Me.txtColS6)
        Me.grpList.Controls.Add(Me.txtColK7)
        Me.grpList.Controls.Add(Me.txtColO7)
        Me.grpList.Controls.Add(Me.txtColT7)
        Me.grpList.Controls.Add(Me.txtColC6)
        Me.grpList.Controls.Add(Me.txtColS7)
        Me.grpList.Controls.Add(Me.txtColQ7)
        Me.grpList.Controls.Add(Me.txtColQ6)
        Me.grpList.Controls.Add(Me.txtColA7)
        Me.grpList.Controls.Add(Me.txtColD7)
        Me.grpList.Controls.Add(Me.txtColC7)
        Me.grpList.Controls.Add(Me.txtColL5)
        Me.grpList.Controls.Add(Me.txtColJ5)
        Me.grpList.Controls.Add(Me.txtColI5)
        Me.grpList.Controls.Add(Me.txtColM5)
        Me.grpList.Controls.Add(Me.txtColG5)
        Me.grpList.Controls.Add(Me.txtColE5)
        Me.grpList.Controls.Add(Me.txtColS5)
        Me.grpList.Controls.Add(Me.txtColC5)
        Me.grpList.Controls.Add(Me.txtColQ5)
        Me.grpList.Controls.Add(Me.txtColK5)
        Me.grpList.Controls.Add(Me.txtColF8)
        Me.grpList.Controls.Add(Me.txtColP8)
        Me.grpList.Controls.Add(Me.txtColC8)
        Me.grpList.Controls.Add(Me.txtColA8)
        Me.grpList.Controls.Add(Me.txtColQ8)
        Me.grpList.Controls.Add(Me.txtColS8)
        Me.grpList.Controls.Add(Me.txtColO8)
        Me.grpList.Controls.Add(Me.txtColH8)
        Me.grpList.Controls.Add(Me.txtColK8)
        Me.grpList.Controls.Add(Me.txtColN8)
        Me.grpList.Controls.Add(Me.txtColG8)
        Me.grpList.Controls.Add(Me.txtColM8)
        Me.grpList.Controls.Add(Me.txtColI8)
        Me.grpList.Enabled = False
        Me.grpList.Location = New System.Drawing.Point(8, 136)
        Me.grpList.Name = "grpList"
        Me.grpList.Size = New System.Drawing.Size(992, 392)
        Me.grpList.TabIndex = 236
        Me.grpList.TabStop = False
        '
        'cboColR8
        '
        Me.cboColR8.AllowLower = False
        Me.cboColR8.AllowNumber = False
        Me.cboColR8.AllowUpper = False
        Me.cboColR8.DecimalPlace = 0
        Me.cboColR8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColR8.FormatText = "###,###,###.##"
        Me.cboColR8.Fraction_Mode = False
        Me.cboColR8.FractionType = 1
        Me.cboColR8.HankakuOnly = False
        Me.cboColR8.HighlightText = True
        Me.cboColR8.Items.AddRange(New Object() {"変更なし", "発注取消", "該当商品なし", "終売", "品切れ", "その他"})
        Me.cboColR8.Location = New System.Drawing.Point(806, 362)
        Me.cboColR8.MaxLength = 20
        Me.cboColR8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboColR8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboColR8.MustBe = False
        Me.cboColR8.Name = "cboColR8"
        Me.cboColR8.ObjectJpName = ""
        Me.cboColR8.PressSearchMode = 0
        Me.cboColR8.Size = New System.Drawing.Size(88, 20)
        Me.cboColR8.SplitChr = ":"
        Me.cboColR8.SplitMode = 0
        Me.cboColR8.TabIndex = 137
        Me.cboColR8.Tag = "cboColR"
        Me.cboColR8.TextMode = 0
        Me.cboColR8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboColR8.ZenkakuOnly = False
        '
        'cboColR7
        '
        Me.cboColR7.AllowLower = False
        Me.cboColR7.AllowNumber = False
        Me.cboColR7.AllowUpper = False
        Me.cboColR7.DecimalPlace = 0
        Me.cboColR7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboColR7.FormatText = "###,###,###.##"
        Me.cboColR7.Fraction_Mode = False
        Me.cboColR7.FractionType = 1
        Me.cboColR7.HankakuOnly = False
        Me.cboColR7.HighlightText = True
        Me.cboColR7.Items.AddRange(New Object() {"変更なし", "発注取消", "該当商品なし", "終売", "品切れ", "その他"})
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
    End Sub

End Class
