Partial Class frmSaleListBase
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSaleListBase))
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBer_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlGamen = New System.Windows.Forms.Panel
        Me.grpFileOut = New System.Windows.Forms.GroupBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtFilePath = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.picBefore = New System.Windows.Forms.PictureBox
        Me.lblPaging = New System.Windows.Forms.Label
        Me.txtPageNow = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.picNext = New System.Windows.Forms.PictureBox
        Me.txtPageMax = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.GrpWhereAdd = New System.Windows.Forms.GroupBox
        Me.lblWhere1 = New System.Windows.Forms.Label
        Me.cboWhere1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblWhere4 = New System.Windows.Forms.Label
        Me.cboWhere4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblWhere3 = New System.Windows.Forms.Label
        Me.cboWhere3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblWhere2 = New System.Windows.Forms.Label
        Me.cboWhere2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.grpList = New System.Windows.Forms.GroupBox
        Me.chkSel10 = New System.Windows.Forms.CheckBox
        Me.chkSel9 = New System.Windows.Forms.CheckBox
        Me.chkSel8 = New System.Windows.Forms.CheckBox
        Me.chkSel7 = New System.Windows.Forms.CheckBox
        Me.chkSel6 = New System.Windows.Forms.CheckBox
        Me.chkSel5 = New System.Windows.Forms.CheckBox
        Me.chkSel4 = New System.Windows.Forms.CheckBox
        Me.chkSel3 = New System.Windows.Forms.CheckBox
        Me.chkSel2 = New System.Windows.Forms.CheckBox
        Me.chkSel1 = New System.Windows.Forms.CheckBox
        Me.txtColO10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColO9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColO8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColO7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColO6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColO5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColO4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColO3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColO2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColO1 = New WeldeVio.IT2EXCtextBox(Me.components)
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
        Me.lblColF = New System.Windows.Forms.Label
        Me.ScrollBar = New System.Windows.Forms.VScrollBar
        Me.lblColE = New System.Windows.Forms.Label
        Me.lblColD = New System.Windows.Forms.Label
        Me.lblColC = New System.Windows.Forms.Label
        Me.lblColB = New System.Windows.Forms.Label
        Me.lblColA = New System.Windows.Forms.Label
        Me.txtColB1 = New WeldeVio.IT2EXCtextBox(Me.components)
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
        Me.txtColA10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColA3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.ToolBar2 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ctlGamen.SuspendLayout()
        Me.grpFileOut.SuspendLayout()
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
        Me.ctlToolBer_Exit.Location = New System.Drawing.Point(719, 1)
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
        Me.ctlGamen.Controls.Add(Me.grpFileOut)
        Me.ctlGamen.Controls.Add(Me.picBefore)
        Me.ctlGamen.Controls.Add(Me.lblPaging)
        Me.ctlGamen.Controls.Add(Me.txtPageNow)
        Me.ctlGamen.Controls.Add(Me.picNext)
        Me.ctlGamen.Controls.Add(Me.txtPageMax)
        Me.ctlGamen.Controls.Add(Me.GrpWhereAdd)
        Me.ctlGamen.Controls.Add(Me.grpList)
        Me.ctlGamen.Location = New System.Drawing.Point(0, 56)
        Me.ctlGamen.Name = "ctlGamen"
        Me.ctlGamen.Size = New System.Drawing.Size(776, 504)
        Me.ctlGamen.TabIndex = 11
        '
        'grpFileOut
        '
        Me.grpFileOut.Controls.Add(Me.Button1)
        Me.grpFileOut.Controls.Add(Me.LinkLabel1)
        Me.grpFileOut.Controls.Add(Me.Label1)
        Me.grpFileOut.Controls.Add(Me.txtFilePath)
        Me.grpFileOut.Location = New System.Drawing.Point(32, 408)
        Me.grpFileOut.Name = "grpFileOut"
        Me.grpFileOut.Size = New System.Drawing.Size(720, 72)
        Me.grpFileOut.TabIndex = 244
        Me.grpFileOut.TabStop = False
        Me.grpFileOut.Text = "ファイル出力"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Location = New System.Drawing.Point(591, 21)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(112, 24)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "ファイル出力"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(541, 25)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(48, 16)
        Me.LinkLabel1.TabIndex = 2
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "参照"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "ファイル出力パス"
        '
        'txtFilePath
        '
        Me.txtFilePath.AllowLower = False
        Me.txtFilePath.AllowNumber = False
        Me.txtFilePath.AllowUpper = False
        Me.txtFilePath.DecimalPlace = 0
        Me.txtFilePath.FormatText = ""
        Me.txtFilePath.FractionMode = False
        Me.txtFilePath.FractionType = 1
        Me.txtFilePath.HankakuOnly = False
        Me.txtFilePath.HighlightText = True
        Me.txtFilePath.Location = New System.Drawing.Point(136, 24)
        Me.txtFilePath.MaxLength = 255
        Me.txtFilePath.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtFilePath.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtFilePath.MustBe = False
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.ObjectJpName = ""
        Me.txtFilePath.Size = New System.Drawing.Size(392, 19)
        Me.txtFilePath.TabIndex = 0
        Me.txtFilePath.Text = ""
        Me.txtFilePath.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtFilePath.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtFilePath.ZenkakuOnly = False
        '
        'picBefore
        '
        Me.picBefore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBefore.Image = CType(resources.GetObject("picBefore.Image"), System.Drawing.Image)
        Me.picBefore.Location = New System.Drawing.Point(592, 128)
        Me.picBefore.Name = "picBefore"
        Me.picBefore.Size = New System.Drawing.Size(32, 16)
        Me.picBefore.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBefore.TabIndex = 243
        Me.picBefore.TabStop = False
        Me.picBefore.Visible = False
        '
        'lblPaging
        '
        Me.lblPaging.Location = New System.Drawing.Point(664, 128)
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
        Me.txtPageNow.Location = New System.Drawing.Point(632, 128)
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
        Me.txtPageNow.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllNumber
        Me.txtPageNow.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPageNow.Visible = False
        Me.txtPageNow.ZenkakuOnly = False
        '
        'picNext
        '
        Me.picNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picNext.Image = CType(resources.GetObject("picNext.Image"), System.Drawing.Image)
        Me.picNext.Location = New System.Drawing.Point(720, 128)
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
        Me.txtPageMax.Location = New System.Drawing.Point(680, 128)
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
        Me.txtPageMax.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllNumber
        Me.txtPageMax.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtPageMax.Visible = False
        Me.txtPageMax.ZenkakuOnly = False
        '
        'GrpWhereAdd
        '
        Me.GrpWhereAdd.Controls.Add(Me.lblWhere1)
        Me.GrpWhereAdd.Controls.Add(Me.cboWhere1)
        Me.GrpWhereAdd.Controls.Add(Me.lblWhere4)
        Me.GrpWhereAdd.Controls.Add(Me.cboWhere4)
        Me.GrpWhereAdd.Controls.Add(Me.lblWhere3)
        Me.GrpWhereAdd.Controls.Add(Me.cboWhere3)
        Me.GrpWhereAdd.Controls.Add(Me.lblWhere2)
        Me.GrpWhereAdd.Controls.Add(Me.cboWhere2)
        Me.GrpWhereAdd.Location = New System.Drawing.Point(24, 24)
        Me.GrpWhereAdd.Name = "GrpWhereAdd"
        Me.GrpWhereAdd.Size = New System.Drawing.Size(736, 80)
        Me.GrpWhereAdd.TabIndex = 237
        Me.GrpWhereAdd.TabStop = False
        Me.GrpWhereAdd.Text = "検索条件　"
        '
        'lblWhere1
        '
        Me.lblWhere1.Location = New System.Drawing.Point(24, 16)
        Me.lblWhere1.Name = "lblWhere1"
        Me.lblWhere1.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere1.TabIndex = 1
        Me.lblWhere1.Text = "企画括り番号"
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
        Me.cboWhere1.Location = New System.Drawing.Point(40, 40)
        Me.cboWhere1.MaxLength = 20
        Me.cboWhere1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere1.MustBe = False
        Me.cboWhere1.Name = "cboWhere1"
        Me.cboWhere1.ObjectJpName = ""
        Me.cboWhere1.PressSearchMode = WeldeVio.IT2EXCcmbBox.SearchType.ms_None
        Me.cboWhere1.Size = New System.Drawing.Size(144, 20)
        Me.cboWhere1.SplitChr = ":"
        Me.cboWhere1.SplitMode = WeldeVio.IT2EXCcmbBox.SplitType.ms_None
        Me.cboWhere1.TabIndex = 2001
        Me.cboWhere1.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.cboWhere1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere1.ZenkakuOnly = False
        '
        'lblWhere4
        '
        Me.lblWhere4.Location = New System.Drawing.Point(552, 16)
        Me.lblWhere4.Name = "lblWhere4"
        Me.lblWhere4.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere4.TabIndex = 7
        Me.lblWhere4.Text = "予備２"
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
        Me.cboWhere4.Location = New System.Drawing.Point(568, 40)
        Me.cboWhere4.MaxLength = 20
        Me.cboWhere4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere4.MustBe = False
        Me.cboWhere4.Name = "cboWhere4"
        Me.cboWhere4.ObjectJpName = ""
        Me.cboWhere4.PressSearchMode = WeldeVio.IT2EXCcmbBox.SearchType.ms_None
        Me.cboWhere4.Size = New System.Drawing.Size(144, 20)
        Me.cboWhere4.SplitChr = ":"
        Me.cboWhere4.SplitMode = WeldeVio.IT2EXCcmbBox.SplitType.ms_None
        Me.cboWhere4.TabIndex = 2004
        Me.cboWhere4.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.cboWhere4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere4.ZenkakuOnly = False
        '
        'lblWhere3
        '
        Me.lblWhere3.Location = New System.Drawing.Point(376, 16)
        Me.lblWhere3.Name = "lblWhere3"
        Me.lblWhere3.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere3.TabIndex = 5
        Me.lblWhere3.Text = "予備１"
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
        Me.cboWhere3.Location = New System.Drawing.Point(392, 40)
        Me.cboWhere3.MaxLength = 20
        Me.cboWhere3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere3.MustBe = False
        Me.cboWhere3.Name = "cboWhere3"
        Me.cboWhere3.ObjectJpName = ""
        Me.cboWhere3.PressSearchMode = WeldeVio.IT2EXCcmbBox.SearchType.ms_None
        Me.cboWhere3.Size = New System.Drawing.Size(144, 20)
        Me.cboWhere3.SplitChr = ":"
        Me.cboWhere3.SplitMode = WeldeVio.IT2EXCcmbBox.SplitType.ms_None
        Me.cboWhere3.TabIndex = 2003
        Me.cboWhere3.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.cboWhere3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere3.ZenkakuOnly = False
        '
        'lblWhere2
        '
        Me.lblWhere2.Location = New System.Drawing.Point(200, 16)
        Me.lblWhere2.Name = "lblWhere2"
        Me.lblWhere2.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere2.TabIndex = 3
        Me.lblWhere2.Text = "受信日時"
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
        Me.cboWhere2.Location = New System.Drawing.Point(216, 40)
        Me.cboWhere2.MaxLength = 20
        Me.cboWhere2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere2.MustBe = False
        Me.cboWhere2.Name = "cboWhere2"
        Me.cboWhere2.ObjectJpName = ""
        Me.cboWhere2.PressSearchMode = WeldeVio.IT2EXCcmbBox.SearchType.ms_None
        Me.cboWhere2.Size = New System.Drawing.Size(144, 20)
        Me.cboWhere2.SplitChr = ":"
        Me.cboWhere2.SplitMode = WeldeVio.IT2EXCcmbBox.SplitType.ms_None
        Me.cboWhere2.TabIndex = 2002
        Me.cboWhere2.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.cboWhere2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere2.ZenkakuOnly = False
        '
        'grpList
        '
        Me.grpList.BackColor = System.Drawing.Color.Transparent
        Me.grpList.Controls.Add(Me.chkSel10)
        Me.grpList.Controls.Add(Me.chkSel9)
        Me.grpList.Controls.Add(Me.chkSel8)
        Me.grpList.Controls.Add(Me.chkSel7)
        Me.grpList.Controls.Add(Me.chkSel6)
        Me.grpList.Controls.Add(Me.chkSel5)
        Me.grpList.Controls.Add(Me.chkSel4)
        Me.grpList.Controls.Add(Me.chkSel3)
        Me.grpList.Controls.Add(Me.chkSel2)
        Me.grpList.Controls.Add(Me.chkSel1)
        Me.grpList.Controls.Add(Me.txtColO10)
        Me.grpList.Controls.Add(Me.txtColO9)
        Me.grpList.Controls.Add(Me.txtColO8)
        Me.grpList.Controls.Add(Me.txtColO7)
        Me.grpList.Controls.Add(Me.txtColO6)
        Me.grpList.Controls.Add(Me.txtColO5)
        Me.grpList.Controls.Add(Me.txtColO4)
        Me.grpList.Controls.Add(Me.txtColO3)
        Me.grpList.Controls.Add(Me.txtColO2)
        Me.grpList.Controls.Add(Me.txtColO1)
        Me.grpList.Controls.Add(Me.txtColC10)
        Me.grpList.Controls.Add(Me.txtColD10)
        Me.grpList.Controls.Add(Me.txtColE10)
        Me.grpList.Controls.Add(Me.txtColF10)
        Me.grpList.Controls.Add(Me.txtColC9)
        Me.grpList.Controls.Add(Me.txtColD9)
        Me.grpList.Controls.Add(Me.txtColE9)
        Me.grpList.Controls.Add(Me.txtColF9)
        Me.grpList.Controls.Add(Me.txtColC8)
        Me.grpList.Controls.Add(Me.txtColD8)
        Me.grpList.Controls.Add(Me.txtColE8)
        Me.grpList.Controls.Add(Me.txtColF8)
        Me.grpList.Controls.Add(Me.txtColC7)
        Me.grpList.Controls.Add(Me.txtColD7)
        Me.grpList.Controls.Add(Me.txtColE7)
        Me.grpList.Controls.Add(Me.txtColF7)
        Me.grpList.Controls.Add(Me.txtColC6)
        Me.grpList.Controls.Add(Me.txtColD6)
        Me.grpList.Controls.Add(Me.txtColE6)
        Me.grpList.Controls.Add(Me.txtColF6)
        Me.grpList.Controls.Add(Me.txtColC5)
        Me.grpList.Controls.Add(Me.txtColD5)
        Me.grpList.Controls.Add(Me.txtColE5)
        Me.grpList.Controls.Add(Me.txtColF5)
        Me.grpList.Controls.Add(Me.txtColC4)
        Me.grpList.Controls.Add(Me.txtColD4)
        Me.grpList.Controls.Add(Me.txtColE4)
        Me.grpList.Controls.Add(Me.txtColF4)
        Me.grpList.Controls.Add(Me.txtColC3)
        Me.grpList.Controls.Add(Me.txtColD3)
        Me.grpList.Controls.Add(Me.txtColE3)
        Me.grpList.Controls.Add(Me.txtColF3)
        Me.grpList.Controls.Add(Me.txtColC2)
        Me.grpList.Controls.Add(Me.txtColD2)
        Me.grpList.Controls.Add(Me.txtColE2)
        Me.grpList.Controls.Add(Me.txtColF2)
        Me.grpList.Controls.Add(Me.txtColF1)
        Me.grpList.Controls.Add(Me.txtColE1)
        Me.grpList.Controls.Add(Me.txtColD1)
        Me.grpList.Controls.Add(Me.txtColC1)
        Me.grpList.Controls.Add(Me.lblColF)
        Me.grpList.Controls.Add(Me.ScrollBar)
        Me.grpList.Controls.Add(Me.lblColE)
        Me.grpList.Controls.Add(Me.lblColD)
        Me.grpList.Controls.Add(Me.lblColC)
        Me.grpList.Controls.Add(Me.lblColB)
        Me.grpList.Controls.Add(Me.lblColA)
        Me.grpList.Controls.Add(Me.txtColB1)
        Me.grpList.Controls.Add(Me.txtColB10)
        Me.grpList.Controls.Add(Me.txtColB9)
        Me.grpList.Controls.Add(Me.txtColB8)
        Me.grpList.Controls.Add(Me.txtColB7)
        Me.grpList.Controls.Add(Me.txtColB6)
        Me.grpList.Controls.Add(Me.txtColB5)
        Me.grpList.Controls.Add(Me.txtColB4)
        Me.grpList.Controls.Add(Me.txtColB2)
        Me.grpList.Controls.Add(Me.txtColB3)
        Me.grpList.Controls.Add(Me.txtColA1)
        Me.grpList.Controls.Add(Me.txtColA10)
        Me.grpList.Controls.Add(Me.txtColA9)
        Me.grpList.Controls.Add(Me.txtColA8)
        Me.grpList.Controls.Add(Me.txtColA7)
        Me.grpList.Controls.Add(Me.txtColA6)
        Me.grpList.Controls.Add(Me.txtColA5)
        Me.grpList.Controls.Add(Me.txtColA4)
        Me.grpList.Controls.Add(Me.txtColA2)
        Me.grpList.Controls.Add(Me.txtColA3)
        Me.grpList.Location = New System.Drawing.Point(48, 152)
        Me.grpList.Name = "grpList"
        Me.grpList.Size = New System.Drawing.Size(680, 248)
        Me.grpList.TabIndex = 236
        Me.grpList.TabStop = False
        Me.grpList.Text = "一覧　"
        '
        'chkSel10
        '
        Me.chkSel10.Location = New System.Drawing.Point(37, 214)
        Me.chkSel10.Name = "chkSel10"
        Me.chkSel10.Size = New System.Drawing.Size(11, 14)
        Me.chkSel10.TabIndex = 1025
        Me.chkSel10.Tag = "chkSel"
        '
        'chkSel9
        '
        Me.chkSel9.Location = New System.Drawing.Point(37, 195)
        Me.chkSel9.Name = "chkSel9"
        Me.chkSel9.Size = New System.Drawing.Size(11, 14)
        Me.chkSel9.TabIndex = 1024
        Me.chkSel9.Tag = "chkSel"
        '
        'chkSel8
        '
        Me.chkSel8.Location = New System.Drawing.Point(37, 176)
        Me.chkSel8.Name = "chkSel8"
        Me.chkSel8.Size = New System.Drawing.Size(11, 14)
        Me.chkSel8.TabIndex = 1023
        Me.chkSel8.Tag = "chkSel"
        '
        'chkSel7
        '
        Me.chkSel7.Location = New System.Drawing.Point(37, 157)
        Me.chkSel7.Name = "chkSel7"
        Me.chkSel7.Size = New System.Drawing.Size(11, 14)
        Me.chkSel7.TabIndex = 1022
        Me.chkSel7.Tag = "chkSel"
        '
        'chkSel6
        '
        Me.chkSel6.Location = New System.Drawing.Point(37, 138)
        Me.chkSel6.Name = "chkSel6"
        Me.chkSel6.Size = New System.Drawing.Size(11, 14)
        Me.chkSel6.TabIndex = 1021
        Me.chkSel6.Tag = "chkSel"
        '
        'chkSel5
        '
        Me.chkSel5.Location = New System.Drawing.Point(37, 119)
        Me.chkSel5.Name = "chkSel5"
        Me.chkSel5.Size = New System.Drawing.Size(11, 14)
        Me.chkSel5.TabIndex = 1020
        Me.chkSel5.Tag = "chkSel"
        '
        'chkSel4
        '
        Me.chkSel4.Location = New System.Drawing.Point(37, 99)
        Me.chkSel4.Name = "chkSel4"
        Me.chkSel4.Size = New System.Drawing.Size(11, 14)
        Me.chkSel4.TabIndex = 1019
        Me.chkSel4.Tag = "chkSel"
        '
        'chkSel3
        '
        Me.chkSel3.Location = New System.Drawing.Point(37, 81)
        Me.chkSel3.Name = "chkSel3"
        Me.chkSel3.Size = New System.Drawing.Size(11, 14)
        Me.chkSel3.TabIndex = 1018
        Me.chkSel3.Tag = "chkSel"
        '
        'chkSel2
        '
        Me.chkSel2.Location = New System.Drawing.Point(37, 61)
        Me.chkSel2.Name = "chkSel2"
        Me.chkSel2.Size = New System.Drawing.Size(11, 14)
        Me.chkSel2.TabIndex = 1017
        Me.chkSel2.Tag = "chkSel"
        '
        'chkSel1
        '
        Me.chkSel1.Location = New System.Drawing.Point(37, 42)
        Me.chkSel1.Name = "chkSel1"
        Me.chkSel1.Size = New System.Drawing.Size(11, 14)
        Me.chkSel1.TabIndex = 1016
        Me.chkSel1.Tag = "chkSel"
        '
        'txtColO10
        '
        Me.txtColO10.AllowLower = False
        Me.txtColO10.AllowNumber = False
        Me.txtColO10.AllowUpper = False
        Me.txtColO10.DecimalPlace = 0
        Me.txtColO10.FormatText = "###,###,###.##"
        Me.txtColO10.FractionMode = False
        Me.txtColO10.FractionType = 1
        Me.txtColO10.HankakuOnly = False
        Me.txtColO10.HighlightText = True
        Me.txtColO10.Location = New System.Drawing.Point(24, 210)
        Me.txtColO10.MaxLength = 20
        Me.txtColO10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColO10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColO10.MustBe = False
        Me.txtColO10.Name = "txtColO10"
        Me.txtColO10.ObjectJpName = ""
        Me.txtColO10.Size = New System.Drawing.Size(40, 19)
        Me.txtColO10.TabIndex = 1015
        Me.txtColO10.Tag = "txtColO"
        Me.txtColO10.Text = ""
        Me.txtColO10.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColO10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColO10.ZenkakuOnly = False
        '
        'txtColO9
        '
        Me.txtColO9.AllowLower = False
        Me.txtColO9.AllowNumber = False
        Me.txtColO9.AllowUpper = False
        Me.txtColO9.DecimalPlace = 0
        Me.txtColO9.FormatText = "###,###,###.##"
        Me.txtColO9.FractionMode = False
        Me.txtColO9.FractionType = 1
        Me.txtColO9.HankakuOnly = False
        Me.txtColO9.HighlightText = True
        Me.txtColO9.Location = New System.Drawing.Point(24, 191)
        Me.txtColO9.MaxLength = 20
        Me.txtColO9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColO9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColO9.MustBe = False
        Me.txtColO9.Name = "txtColO9"
        Me.txtColO9.ObjectJpName = ""
        Me.txtColO9.Size = New System.Drawing.Size(40, 19)
        Me.txtColO9.TabIndex = 1014
        Me.txtColO9.Tag = "txtColO"
        Me.txtColO9.Text = ""
        Me.txtColO9.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColO9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColO9.ZenkakuOnly = False
        '
        'txtColO8
        '
        Me.txtColO8.AllowLower = False
        Me.txtColO8.AllowNumber = False
        Me.txtColO8.AllowUpper = False
        Me.txtColO8.DecimalPlace = 0
        Me.txtColO8.FormatText = "###,###,###.##"
        Me.txtColO8.FractionMode = False
        Me.txtColO8.FractionType = 1
        Me.txtColO8.HankakuOnly = False
        Me.txtColO8.HighlightText = True
        Me.txtColO8.Location = New System.Drawing.Point(24, 172)
        Me.txtColO8.MaxLength = 20
        Me.txtColO8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColO8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColO8.MustBe = False
        Me.txtColO8.Name = "txtColO8"
        Me.txtColO8.ObjectJpName = ""
        Me.txtColO8.Size = New System.Drawing.Size(40, 19)
        Me.txtColO8.TabIndex = 1013
        Me.txtColO8.Tag = "txtColO"
        Me.txtColO8.Text = ""
        Me.txtColO8.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColO8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColO8.ZenkakuOnly = False
        '
        'txtColO7
        '
        Me.txtColO7.AllowLower = False
        Me.txtColO7.AllowNumber = False
        Me.txtColO7.AllowUpper = False
        Me.txtColO7.DecimalPlace = 0
        Me.txtColO7.FormatText = "###,###,###.##"
        Me.txtColO7.FractionMode = False
        Me.txtColO7.FractionType = 1
        Me.txtColO7.HankakuOnly = False
        Me.txtColO7.HighlightText = True
        Me.txtColO7.Location = New System.Drawing.Point(24, 153)
        Me.txtColO7.MaxLength = 20
        Me.txtColO7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColO7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColO7.MustBe = False
        Me.txtColO7.Name = "txtColO7"
        Me.txtColO7.ObjectJpName = ""
        Me.txtColO7.Size = New System.Drawing.Size(40, 19)
        Me.txtColO7.TabIndex = 1012
        Me.txtColO7.Tag = "txtColO"
        Me.txtColO7.Text = ""
        Me.txtColO7.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColO7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColO7.ZenkakuOnly = False
        '
        'txtColO6
        '
        Me.txtColO6.AllowLower = False
        Me.txtColO6.AllowNumber = False
        Me.txtColO6.AllowUpper = False
        Me.txtColO6.DecimalPlace = 0
        Me.txtColO6.FormatText = "###,###,###.##"
        Me.txtColO6.FractionMode = False
        Me.txtColO6.FractionType = 1
        Me.txtColO6.HankakuOnly = False
        Me.txtColO6.HighlightText = True
        Me.txtColO6.Location = New System.Drawing.Point(24, 134)
        Me.txtColO6.MaxLength = 20
        Me.txtColO6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColO6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColO6.MustBe = False
        Me.txtColO6.Name = "txtColO6"
        Me.txtColO6.ObjectJpName = ""
        Me.txtColO6.Size = New System.Drawing.Size(40, 19)
        Me.txtColO6.TabIndex = 1011
        Me.txtColO6.Tag = "txtColO"
        Me.txtColO6.Text = ""
        Me.txtColO6.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColO6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColO6.ZenkakuOnly = False
        '
        'txtColO5
        '
        Me.txtColO5.AllowLower = False
        Me.txtColO5.AllowNumber = False
        Me.txtColO5.AllowUpper = False
        Me.txtColO5.DecimalPlace = 0
        Me.txtColO5.FormatText = "###,###,###.##"
        Me.txtColO5.FractionMode = False
        Me.txtColO5.FractionType = 1
        Me.txtColO5.HankakuOnly = False
        Me.txtColO5.HighlightText = True
        Me.txtColO5.Location = New System.Drawing.Point(24, 115)
        Me.txtColO5.MaxLength = 20
        Me.txtColO5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColO5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColO5.MustBe = False
        Me.txtColO5.Name = "txtColO5"
        Me.txtColO5.ObjectJpName = ""
        Me.txtColO5.Size = New System.Drawing.Size(40, 19)
        Me.txtColO5.TabIndex = 1010
        Me.txtColO5.Tag = "txtColO"
        Me.txtColO5.Text = ""
        Me.txtColO5.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColO5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColO5.ZenkakuOnly = False
        '
        'txtColO4
        '
        Me.txtColO4.AllowLower = False
        Me.txtColO4.AllowNumber = False
        Me.txtColO4.AllowUpper = False
        Me.txtColO4.DecimalPlace = 0
        Me.txtColO4.FormatText = "###,###,###.##"
        Me.txtColO4.FractionMode = False
        Me.txtColO4.FractionType = 1
        Me.txtColO4.HankakuOnly = False
        Me.txtColO4.HighlightText = True
        Me.txtColO4.Location = New System.Drawing.Point(24, 96)
        Me.txtColO4.MaxLength = 20
        Me.txtColO4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColO4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColO4.MustBe = False
        Me.txtColO4.Name = "txtColO4"
        Me.txtColO4.ObjectJpName = ""
        Me.txtColO4.Size = New System.Drawing.Size(40, 19)
        Me.txtColO4.TabIndex = 1009
        Me.txtColO4.Tag = "txtColO"
        Me.txtColO4.Text = ""
        Me.txtColO4.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColO4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColO4.ZenkakuOnly = False
        '
        'txtColO3
        '
        Me.txtColO3.AllowLower = False
        Me.txtColO3.AllowNumber = False
        Me.txtColO3.AllowUpper = False
        Me.txtColO3.DecimalPlace = 0
        Me.txtColO3.FormatText = "###,###,###.##"
        Me.txtColO3.FractionMode = False
        Me.txtColO3.FractionType = 1
        Me.txtColO3.HankakuOnly = False
        Me.txtColO3.HighlightText = True
        Me.txtColO3.Location = New System.Drawing.Point(24, 77)
        Me.txtColO3.MaxLength = 20
        Me.txtColO3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColO3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColO3.MustBe = False
        Me.txtColO3.Name = "txtColO3"
        Me.txtColO3.ObjectJpName = ""
        Me.txtColO3.Size = New System.Drawing.Size(40, 19)
        Me.txtColO3.TabIndex = 1008
        Me.txtColO3.Tag = "txtColO"
        Me.txtColO3.Text = ""
        Me.txtColO3.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColO3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColO3.ZenkakuOnly = False
        '
        'txtColO2
        '
        Me.txtColO2.AllowLower = False
        Me.txtColO2.AllowNumber = False
        Me.txtColO2.AllowUpper = False
        Me.txtColO2.DecimalPlace = 0
        Me.txtColO2.FormatText = "###,###,###.##"
        Me.txtColO2.FractionMode = False
        Me.txtColO2.FractionType = 1
        Me.txtColO2.HankakuOnly = False
        Me.txtColO2.HighlightText = True
        Me.txtColO2.Location = New System.Drawing.Point(24, 58)
        Me.txtColO2.MaxLength = 20
        Me.txtColO2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColO2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColO2.MustBe = False
        Me.txtColO2.Name = "txtColO2"
        Me.txtColO2.ObjectJpName = ""
        Me.txtColO2.Size = New System.Drawing.Size(40, 19)
        Me.txtColO2.TabIndex = 1007
        Me.txtColO2.Tag = "txtColO"
        Me.txtColO2.Text = ""
        Me.txtColO2.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColO2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColO2.ZenkakuOnly = False
        '
        'txtColO1
        '
        Me.txtColO1.AllowLower = False
        Me.txtColO1.AllowNumber = False
        Me.txtColO1.AllowUpper = False
        Me.txtColO1.DecimalPlace = 0
        Me.txtColO1.FormatText = "###,###,###.##"
        Me.txtColO1.FractionMode = False
        Me.txtColO1.FractionType = 1
        Me.txtColO1.HankakuOnly = False
        Me.txtColO1.HighlightText = True
        Me.txtColO1.Location = New System.Drawing.Point(24, 39)
        Me.txtColO1.MaxLength = 20
        Me.txtColO1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColO1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColO1.MustBe = False
        Me.txtColO1.Name = "txtColO1"
        Me.txtColO1.ObjectJpName = ""
        Me.txtColO1.Size = New System.Drawing.Size(40, 19)
        Me.txtColO1.TabIndex = 1006
        Me.txtColO1.Tag = "txtColO"
        Me.txtColO1.Text = ""
        Me.txtColO1.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColO1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColO1.ZenkakuOnly = False
        '
        'txtColC10
        '
        Me.txtColC10.AllowLower = False
        Me.txtColC10.AllowNumber = False
        Me.txtColC10.AllowUpper = False
        Me.txtColC10.DecimalPlace = 0
        Me.txtColC10.FormatText = "###,###,###.##"
        Me.txtColC10.FractionMode = False
        Me.txtColC10.FractionType = 1
        Me.txtColC10.HankakuOnly = False
        Me.txtColC10.HighlightText = True
        Me.txtColC10.Location = New System.Drawing.Point(184, 210)
        Me.txtColC10.MaxLength = 20
        Me.txtColC10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC10.MustBe = False
        Me.txtColC10.Name = "txtColC10"
        Me.txtColC10.ObjectJpName = ""
        Me.txtColC10.Size = New System.Drawing.Size(92, 19)
        Me.txtColC10.TabIndex = 1002
        Me.txtColC10.Tag = "txtColC"
        Me.txtColC10.Text = ""
        Me.txtColC10.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColC10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC10.ZenkakuOnly = False
        '
        'txtColD10
        '
        Me.txtColD10.AllowLower = False
        Me.txtColD10.AllowNumber = False
        Me.txtColD10.AllowUpper = False
        Me.txtColD10.DecimalPlace = 0
        Me.txtColD10.FormatText = "###,###,###.##"
        Me.txtColD10.FractionMode = False
        Me.txtColD10.FractionType = 1
        Me.txtColD10.HankakuOnly = False
        Me.txtColD10.HighlightText = True
        Me.txtColD10.Location = New System.Drawing.Point(276, 210)
        Me.txtColD10.MaxLength = 20
        Me.txtColD10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD10.MustBe = False
        Me.txtColD10.Name = "txtColD10"
        Me.txtColD10.ObjectJpName = ""
        Me.txtColD10.Size = New System.Drawing.Size(120, 19)
        Me.txtColD10.TabIndex = 1003
        Me.txtColD10.Tag = "txtColD"
        Me.txtColD10.Text = ""
        Me.txtColD10.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColD10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD10.ZenkakuOnly = False
        '
        'txtColE10
        '
        Me.txtColE10.AllowLower = False
        Me.txtColE10.AllowNumber = False
        Me.txtColE10.AllowUpper = False
        Me.txtColE10.DecimalPlace = 0
        Me.txtColE10.FormatText = "###,###,##0.##"
        Me.txtColE10.FractionMode = False
        Me.txtColE10.FractionType = 1
        Me.txtColE10.HankakuOnly = False
        Me.txtColE10.HighlightText = True
        Me.txtColE10.Location = New System.Drawing.Point(396, 210)
        Me.txtColE10.MaxLength = 20
        Me.txtColE10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE10.MustBe = False
        Me.txtColE10.Name = "txtColE10"
        Me.txtColE10.ObjectJpName = ""
        Me.txtColE10.Size = New System.Drawing.Size(120, 19)
        Me.txtColE10.TabIndex = 1004
        Me.txtColE10.Tag = "txtColE"
        Me.txtColE10.Text = ""
        Me.txtColE10.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColE10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE10.ZenkakuOnly = False
        '
        'txtColF10
        '
        Me.txtColF10.AllowLower = False
        Me.txtColF10.AllowNumber = False
        Me.txtColF10.AllowUpper = False
        Me.txtColF10.DecimalPlace = 0
        Me.txtColF10.FormatText = "###,###,##0.##"
        Me.txtColF10.FractionMode = False
        Me.txtColF10.FractionType = 1
        Me.txtColF10.HankakuOnly = False
        Me.txtColF10.HighlightText = True
        Me.txtColF10.Location = New System.Drawing.Point(516, 210)
        Me.txtColF10.MaxLength = 20
        Me.txtColF10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF10.MustBe = False
        Me.txtColF10.Name = "txtColF10"
        Me.txtColF10.ObjectJpName = ""
        Me.txtColF10.Size = New System.Drawing.Size(117, 19)
        Me.txtColF10.TabIndex = 1005
        Me.txtColF10.Tag = "txtColF"
        Me.txtColF10.Text = ""
        Me.txtColF10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF10.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColF10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF10.ZenkakuOnly = False
        '
        'txtColC9
        '
        Me.txtColC9.AllowLower = False
        Me.txtColC9.AllowNumber = False
        Me.txtColC9.AllowUpper = False
        Me.txtColC9.DecimalPlace = 0
        Me.txtColC9.FormatText = "###,###,###.##"
        Me.txtColC9.FractionMode = False
        Me.txtColC9.FractionType = 1
        Me.txtColC9.HankakuOnly = False
        Me.txtColC9.HighlightText = True
        Me.txtColC9.Location = New System.Drawing.Point(184, 191)
        Me.txtColC9.MaxLength = 20
        Me.txtColC9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC9.MustBe = False
        Me.txtColC9.Name = "txtColC9"
        Me.txtColC9.ObjectJpName = ""
        Me.txtColC9.Size = New System.Drawing.Size(92, 19)
        Me.txtColC9.TabIndex = 902
        Me.txtColC9.Tag = "txtColC"
        Me.txtColC9.Text = ""
        Me.txtColC9.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColC9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC9.ZenkakuOnly = False
        '
        'txtColD9
        '
        Me.txtColD9.AllowLower = False
        Me.txtColD9.AllowNumber = False
        Me.txtColD9.AllowUpper = False
        Me.txtColD9.DecimalPlace = 0
        Me.txtColD9.FormatText = "###,###,###.##"
        Me.txtColD9.FractionMode = False
        Me.txtColD9.FractionType = 1
        Me.txtColD9.HankakuOnly = False
        Me.txtColD9.HighlightText = True
        Me.txtColD9.Location = New System.Drawing.Point(276, 191)
        Me.txtColD9.MaxLength = 20
        Me.txtColD9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD9.MustBe = False
        Me.txtColD9.Name = "txtColD9"
        Me.txtColD9.ObjectJpName = ""
        Me.txtColD9.Size = New System.Drawing.Size(120, 19)
        Me.txtColD9.TabIndex = 903
        Me.txtColD9.Tag = "txtColD"
        Me.txtColD9.Text = ""
        Me.txtColD9.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColD9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD9.ZenkakuOnly = False
        '
        'txtColE9
        '
        Me.txtColE9.AllowLower = False
        Me.txtColE9.AllowNumber = False
        Me.txtColE9.AllowUpper = False
        Me.txtColE9.DecimalPlace = 0
        Me.txtColE9.FormatText = "###,###,##0.##"
        Me.txtColE9.FractionMode = False
        Me.txtColE9.FractionType = 1
        Me.txtColE9.HankakuOnly = False
        Me.txtColE9.HighlightText = True
        Me.txtColE9.Location = New System.Drawing.Point(396, 191)
        Me.txtColE9.MaxLength = 20
        Me.txtColE9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE9.MustBe = False
        Me.txtColE9.Name = "txtColE9"
        Me.txtColE9.ObjectJpName = ""
        Me.txtColE9.Size = New System.Drawing.Size(120, 19)
        Me.txtColE9.TabIndex = 904
        Me.txtColE9.Tag = "txtColE"
        Me.txtColE9.Text = ""
        Me.txtColE9.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColE9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE9.ZenkakuOnly = False
        '
        'txtColF9
        '
        Me.txtColF9.AllowLower = False
        Me.txtColF9.AllowNumber = False
        Me.txtColF9.AllowUpper = False
        Me.txtColF9.DecimalPlace = 0
        Me.txtColF9.FormatText = "###,###,##0.##"
        Me.txtColF9.FractionMode = False
        Me.txtColF9.FractionType = 1
        Me.txtColF9.HankakuOnly = False
        Me.txtColF9.HighlightText = True
        Me.txtColF9.Location = New System.Drawing.Point(516, 191)
        Me.txtColF9.MaxLength = 20
        Me.txtColF9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF9.MustBe = False
        Me.txtColF9.Name = "txtColF9"
        Me.txtColF9.ObjectJpName = ""
        Me.txtColF9.Size = New System.Drawing.Size(117, 19)
        Me.txtColF9.TabIndex = 905
        Me.txtColF9.Tag = "txtColF"
        Me.txtColF9.Text = ""
        Me.txtColF9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF9.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColF9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF9.ZenkakuOnly = False
        '
        'txtColC8
        '
        Me.txtColC8.AllowLower = False
        Me.txtColC8.AllowNumber = False
        Me.txtColC8.AllowUpper = False
        Me.txtColC8.DecimalPlace = 0
        Me.txtColC8.FormatText = "###,###,###.##"
        Me.txtColC8.FractionMode = False
        Me.txtColC8.FractionType = 1
        Me.txtColC8.HankakuOnly = False
        Me.txtColC8.HighlightText = True
        Me.txtColC8.Location = New System.Drawing.Point(184, 172)
        Me.txtColC8.MaxLength = 20
        Me.txtColC8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC8.MustBe = False
        Me.txtColC8.Name = "txtColC8"
        Me.txtColC8.ObjectJpName = ""
        Me.txtColC8.Size = New System.Drawing.Size(92, 19)
        Me.txtColC8.TabIndex = 802
        Me.txtColC8.Tag = "txtColC"
        Me.txtColC8.Text = ""
        Me.txtColC8.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColC8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC8.ZenkakuOnly = False
        '
        'txtColD8
        '
        Me.txtColD8.AllowLower = False
        Me.txtColD8.AllowNumber = False
        Me.txtColD8.AllowUpper = False
        Me.txtColD8.DecimalPlace = 0
        Me.txtColD8.FormatText = "###,###,###.##"
        Me.txtColD8.FractionMode = False
        Me.txtColD8.FractionType = 1
        Me.txtColD8.HankakuOnly = False
        Me.txtColD8.HighlightText = True
        Me.txtColD8.Location = New System.Drawing.Point(276, 172)
        Me.txtColD8.MaxLength = 20
        Me.txtColD8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD8.MustBe = False
        Me.txtColD8.Name = "txtColD8"
        Me.txtColD8.ObjectJpName = ""
        Me.txtColD8.Size = New System.Drawing.Size(120, 19)
        Me.txtColD8.TabIndex = 803
        Me.txtColD8.Tag = "txtColD"
        Me.txtColD8.Text = ""
        Me.txtColD8.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColD8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD8.ZenkakuOnly = False
        '
        'txtColE8
        '
        Me.txtColE8.AllowLower = False
        Me.txtColE8.AllowNumber = False
        Me.txtColE8.AllowUpper = False
        Me.txtColE8.DecimalPlace = 0
        Me.txtColE8.FormatText = "###,###,##0.##"
        Me.txtColE8.FractionMode = False
        Me.txtColE8.FractionType = 1
        Me.txtColE8.HankakuOnly = False
        Me.txtColE8.HighlightText = True
        Me.txtColE8.Location = New System.Drawing.Point(396, 172)
        Me.txtColE8.MaxLength = 20
        Me.txtColE8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE8.MustBe = False
        Me.txtColE8.Name = "txtColE8"
        Me.txtColE8.ObjectJpName = ""
        Me.txtColE8.Size = New System.Drawing.Size(120, 19)
        Me.txtColE8.TabIndex = 804
        Me.txtColE8.Tag = "txtColE"
        Me.txtColE8.Text = ""
        Me.txtColE8.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColE8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE8.ZenkakuOnly = False
        '
        'txtColF8
        '
        Me.txtColF8.AllowLower = False
        Me.txtColF8.AllowNumber = False
        Me.txtColF8.AllowUpper = False
        Me.txtColF8.DecimalPlace = 0
        Me.txtColF8.FormatText = "###,###,##0.##"
        Me.txtColF8.FractionMode = False
        Me.txtColF8.FractionType = 1
        Me.txtColF8.HankakuOnly = False
        Me.txtColF8.HighlightText = True
        Me.txtColF8.Location = New System.Drawing.Point(516, 172)
        Me.txtColF8.MaxLength = 20
        Me.txtColF8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF8.MustBe = False
        Me.txtColF8.Name = "txtColF8"
        Me.txtColF8.ObjectJpName = ""
        Me.txtColF8.Size = New System.Drawing.Size(117, 19)
        Me.txtColF8.TabIndex = 805
        Me.txtColF8.Tag = "txtColF"
        Me.txtColF8.Text = ""
        Me.txtColF8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF8.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColF8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF8.ZenkakuOnly = False
        '
        'txtColC7
        '
        Me.txtColC7.AllowLower = False
        Me.txtColC7.AllowNumber = False
        Me.txtColC7.AllowUpper = False
        Me.txtColC7.DecimalPlace = 0
        Me.txtColC7.FormatText = "###,###,###.##"
        Me.txtColC7.FractionMode = False
        Me.txtColC7.FractionType = 1
        Me.txtColC7.HankakuOnly = False
        Me.txtColC7.HighlightText = True
        Me.txtColC7.Location = New System.Drawing.Point(184, 153)
        Me.txtColC7.MaxLength = 20
        Me.txtColC7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC7.MustBe = False
        Me.txtColC7.Name = "txtColC7"
        Me.txtColC7.ObjectJpName = ""
        Me.txtColC7.Size = New System.Drawing.Size(92, 19)
        Me.txtColC7.TabIndex = 702
        Me.txtColC7.Tag = "txtColC"
        Me.txtColC7.Text = ""
        Me.txtColC7.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColC7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC7.ZenkakuOnly = False
        '
        'txtColD7
        '
        Me.txtColD7.AllowLower = False
        Me.txtColD7.AllowNumber = False
        Me.txtColD7.AllowUpper = False
        Me.txtColD7.DecimalPlace = 0
        Me.txtColD7.FormatText = "###,###,###.##"
        Me.txtColD7.FractionMode = False
        Me.txtColD7.FractionType = 1
        Me.txtColD7.HankakuOnly = False
        Me.txtColD7.HighlightText = True
        Me.txtColD7.Location = New System.Drawing.Point(276, 153)
        Me.txtColD7.MaxLength = 20
        Me.txtColD7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD7.MustBe = False
        Me.txtColD7.Name = "txtColD7"
        Me.txtColD7.ObjectJpName = ""
        Me.txtColD7.Size = New System.Drawing.Size(120, 19)
        Me.txtColD7.TabIndex = 703
        Me.txtColD7.Tag = "txtColD"
        Me.txtColD7.Text = ""
        Me.txtColD7.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColD7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD7.ZenkakuOnly = False
        '
        'txtColE7
        '
        Me.txtColE7.AllowLower = False
        Me.txtColE7.AllowNumber = False
        Me.txtColE7.AllowUpper = False
        Me.txtColE7.DecimalPlace = 0
        Me.txtColE7.FormatText = "###,###,##0.##"
        Me.txtColE7.FractionMode = False
        Me.txtColE7.FractionType = 1
        Me.txtColE7.HankakuOnly = False
        Me.txtColE7.HighlightText = True
        Me.txtColE7.Location = New System.Drawing.Point(396, 153)
        Me.txtColE7.MaxLength = 20
        Me.txtColE7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE7.MustBe = False
        Me.txtColE7.Name = "txtColE7"
        Me.txtColE7.ObjectJpName = ""
        Me.txtColE7.Size = New System.Drawing.Size(120, 19)
        Me.txtColE7.TabIndex = 704
        Me.txtColE7.Tag = "txtColE"
        Me.txtColE7.Text = ""
        Me.txtColE7.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColE7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE7.ZenkakuOnly = False
        '
        'txtColF7
        '
        Me.txtColF7.AllowLower = False
        Me.txtColF7.AllowNumber = False
        Me.txtColF7.AllowUpper = False
        Me.txtColF7.DecimalPlace = 0
        Me.txtColF7.FormatText = "###,###,##0.##"
        Me.txtColF7.FractionMode = False
        Me.txtColF7.FractionType = 1
        Me.txtColF7.HankakuOnly = False
        Me.txtColF7.HighlightText = True
        Me.txtColF7.Location = New System.Drawing.Point(516, 153)
        Me.txtColF7.MaxLength = 20
        Me.txtColF7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF7.MustBe = False
        Me.txtColF7.Name = "txtColF7"
        Me.txtColF7.ObjectJpName = ""
        Me.txtColF7.Size = New System.Drawing.Size(117, 19)
        Me.txtColF7.TabIndex = 705
        Me.txtColF7.Tag = "txtColF"
        Me.txtColF7.Text = ""
        Me.txtColF7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF7.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColF7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF7.ZenkakuOnly = False
        '
        'txtColC6
        '
        Me.txtColC6.AllowLower = False
        Me.txtColC6.AllowNumber = False
        Me.txtColC6.AllowUpper = False
        Me.txtColC6.DecimalPlace = 0
        Me.txtColC6.FormatText = "###,###,###.##"
        Me.txtColC6.FractionMode = False
        Me.txtColC6.FractionType = 1
        Me.txtColC6.HankakuOnly = False
        Me.txtColC6.HighlightText = True
        Me.txtColC6.Location = New System.Drawing.Point(184, 134)
        Me.txtColC6.MaxLength = 20
        Me.txtColC6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC6.MustBe = False
        Me.txtColC6.Name = "txtColC6"
        Me.txtColC6.ObjectJpName = ""
        Me.txtColC6.Size = New System.Drawing.Size(92, 19)
        Me.txtColC6.TabIndex = 602
        Me.txtColC6.Tag = "txtColC"
        Me.txtColC6.Text = ""
        Me.txtColC6.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColC6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC6.ZenkakuOnly = False
        '
        'txtColD6
        '
        Me.txtColD6.AllowLower = False
        Me.txtColD6.AllowNumber = False
        Me.txtColD6.AllowUpper = False
        Me.txtColD6.DecimalPlace = 0
        Me.txtColD6.FormatText = "###,###,###.##"
        Me.txtColD6.FractionMode = False
        Me.txtColD6.FractionType = 1
        Me.txtColD6.HankakuOnly = False
        Me.txtColD6.HighlightText = True
        Me.txtColD6.Location = New System.Drawing.Point(276, 134)
        Me.txtColD6.MaxLength = 20
        Me.txtColD6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD6.MustBe = False
        Me.txtColD6.Name = "txtColD6"
        Me.txtColD6.ObjectJpName = ""
        Me.txtColD6.Size = New System.Drawing.Size(120, 19)
        Me.txtColD6.TabIndex = 603
        Me.txtColD6.Tag = "txtColD"
        Me.txtColD6.Text = ""
        Me.txtColD6.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColD6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD6.ZenkakuOnly = False
        '
        'txtColE6
        '
        Me.txtColE6.AllowLower = False
        Me.txtColE6.AllowNumber = False
        Me.txtColE6.AllowUpper = False
        Me.txtColE6.DecimalPlace = 0
        Me.txtColE6.FormatText = "###,###,##0.##"
        Me.txtColE6.FractionMode = False
        Me.txtColE6.FractionType = 1
        Me.txtColE6.HankakuOnly = False
        Me.txtColE6.HighlightText = True
        Me.txtColE6.Location = New System.Drawing.Point(396, 134)
        Me.txtColE6.MaxLength = 20
        Me.txtColE6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE6.MustBe = False
        Me.txtColE6.Name = "txtColE6"
        Me.txtColE6.ObjectJpName = ""
        Me.txtColE6.Size = New System.Drawing.Size(120, 19)
        Me.txtColE6.TabIndex = 604
        Me.txtColE6.Tag = "txtColE"
        Me.txtColE6.Text = ""
        Me.txtColE6.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColE6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE6.ZenkakuOnly = False
        '
        'txtColF6
        '
        Me.txtColF6.AllowLower = False
        Me.txtColF6.AllowNumber = False
        Me.txtColF6.AllowUpper = False
        Me.txtColF6.DecimalPlace = 0
        Me.txtColF6.FormatText = "###,###,##0.##"
        Me.txtColF6.FractionMode = False
        Me.txtColF6.FractionType = 1
        Me.txtColF6.HankakuOnly = False
        Me.txtColF6.HighlightText = True
        Me.txtColF6.Location = New System.Drawing.Point(516, 134)
        Me.txtColF6.MaxLength = 20
        Me.txtColF6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF6.MustBe = False
        Me.txtColF6.Name = "txtColF6"
        Me.txtColF6.ObjectJpName = ""
        Me.txtColF6.Size = New System.Drawing.Size(117, 19)
        Me.txtColF6.TabIndex = 605
        Me.txtColF6.Tag = "txtColF"
        Me.txtColF6.Text = ""
        Me.txtColF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF6.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColF6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF6.ZenkakuOnly = False
        '
        'txtColC5
        '
        Me.txtColC5.AllowLower = False
        Me.txtColC5.AllowNumber = False
        Me.txtColC5.AllowUpper = False
        Me.txtColC5.DecimalPlace = 0
        Me.txtColC5.FormatText = "###,###,###.##"
        Me.txtColC5.FractionMode = False
        Me.txtColC5.FractionType = 1
        Me.txtColC5.HankakuOnly = False
        Me.txtColC5.HighlightText = True
        Me.txtColC5.Location = New System.Drawing.Point(184, 115)
        Me.txtColC5.MaxLength = 20
        Me.txtColC5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC5.MustBe = False
        Me.txtColC5.Name = "txtColC5"
        Me.txtColC5.ObjectJpName = ""
        Me.txtColC5.Size = New System.Drawing.Size(92, 19)
        Me.txtColC5.TabIndex = 502
        Me.txtColC5.Tag = "txtColC"
        Me.txtColC5.Text = ""
        Me.txtColC5.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColC5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC5.ZenkakuOnly = False
        '
        'txtColD5
        '
        Me.txtColD5.AllowLower = False
        Me.txtColD5.AllowNumber = False
        Me.txtColD5.AllowUpper = False
        Me.txtColD5.DecimalPlace = 0
        Me.txtColD5.FormatText = "###,###,###.##"
        Me.txtColD5.FractionMode = False
        Me.txtColD5.FractionType = 1
        Me.txtColD5.HankakuOnly = False
        Me.txtColD5.HighlightText = True
        Me.txtColD5.Location = New System.Drawing.Point(276, 115)
        Me.txtColD5.MaxLength = 20
        Me.txtColD5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD5.MustBe = False
        Me.txtColD5.Name = "txtColD5"
        Me.txtColD5.ObjectJpName = ""
        Me.txtColD5.Size = New System.Drawing.Size(120, 19)
        Me.txtColD5.TabIndex = 503
        Me.txtColD5.Tag = "txtColD"
        Me.txtColD5.Text = ""
        Me.txtColD5.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColD5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD5.ZenkakuOnly = False
        '
        'txtColE5
        '
        Me.txtColE5.AllowLower = False
        Me.txtColE5.AllowNumber = False
        Me.txtColE5.AllowUpper = False
        Me.txtColE5.DecimalPlace = 0
        Me.txtColE5.FormatText = "###,###,##0.##"
        Me.txtColE5.FractionMode = False
        Me.txtColE5.FractionType = 1
        Me.txtColE5.HankakuOnly = False
        Me.txtColE5.HighlightText = True
        Me.txtColE5.Location = New System.Drawing.Point(396, 115)
        Me.txtColE5.MaxLength = 20
        Me.txtColE5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE5.MustBe = False
        Me.txtColE5.Name = "txtColE5"
        Me.txtColE5.ObjectJpName = ""
        Me.txtColE5.Size = New System.Drawing.Size(120, 19)
        Me.txtColE5.TabIndex = 504
        Me.txtColE5.Tag = "txtColE"
        Me.txtColE5.Text = ""
        Me.txtColE5.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColE5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE5.ZenkakuOnly = False
        '
        'txtColF5
        '
        Me.txtColF5.AllowLower = False
        Me.txtColF5.AllowNumber = False
        Me.txtColF5.AllowUpper = False
        Me.txtColF5.DecimalPlace = 0
        Me.txtColF5.FormatText = "###,###,##0.##"
        Me.txtColF5.FractionMode = False
        Me.txtColF5.FractionType = 1
        Me.txtColF5.HankakuOnly = False
        Me.txtColF5.HighlightText = True
        Me.txtColF5.Location = New System.Drawing.Point(516, 115)
        Me.txtColF5.MaxLength = 20
        Me.txtColF5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF5.MustBe = False
        Me.txtColF5.Name = "txtColF5"
        Me.txtColF5.ObjectJpName = ""
        Me.txtColF5.Size = New System.Drawing.Size(117, 19)
        Me.txtColF5.TabIndex = 505
        Me.txtColF5.Tag = "txtColF"
        Me.txtColF5.Text = ""
        Me.txtColF5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF5.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColF5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF5.ZenkakuOnly = False
        '
        'txtColC4
        '
        Me.txtColC4.AllowLower = False
        Me.txtColC4.AllowNumber = False
        Me.txtColC4.AllowUpper = False
        Me.txtColC4.DecimalPlace = 0
        Me.txtColC4.FormatText = "###,###,###.##"
        Me.txtColC4.FractionMode = False
        Me.txtColC4.FractionType = 1
        Me.txtColC4.HankakuOnly = False
        Me.txtColC4.HighlightText = True
        Me.txtColC4.Location = New System.Drawing.Point(184, 96)
        Me.txtColC4.MaxLength = 20
        Me.txtColC4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC4.MustBe = False
        Me.txtColC4.Name = "txtColC4"
        Me.txtColC4.ObjectJpName = ""
        Me.txtColC4.Size = New System.Drawing.Size(92, 19)
        Me.txtColC4.TabIndex = 402
        Me.txtColC4.Tag = "txtColC"
        Me.txtColC4.Text = ""
        Me.txtColC4.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColC4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC4.ZenkakuOnly = False
        '
        'txtColD4
        '
        Me.txtColD4.AllowLower = False
        Me.txtColD4.AllowNumber = False
        Me.txtColD4.AllowUpper = False
        Me.txtColD4.DecimalPlace = 0
        Me.txtColD4.FormatText = "###,###,###.##"
        Me.txtColD4.FractionMode = False
        Me.txtColD4.FractionType = 1
        Me.txtColD4.HankakuOnly = False
        Me.txtColD4.HighlightText = True
        Me.txtColD4.Location = New System.Drawing.Point(276, 96)
        Me.txtColD4.MaxLength = 20
        Me.txtColD4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD4.MustBe = False
        Me.txtColD4.Name = "txtColD4"
        Me.txtColD4.ObjectJpName = ""
        Me.txtColD4.Size = New System.Drawing.Size(120, 19)
        Me.txtColD4.TabIndex = 403
        Me.txtColD4.Tag = "txtColD"
        Me.txtColD4.Text = ""
        Me.txtColD4.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColD4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD4.ZenkakuOnly = False
        '
        'txtColE4
        '
        Me.txtColE4.AllowLower = False
        Me.txtColE4.AllowNumber = False
        Me.txtColE4.AllowUpper = False
        Me.txtColE4.DecimalPlace = 0
        Me.txtColE4.FormatText = "###,###,##0.##"
        Me.txtColE4.FractionMode = False
        Me.txtColE4.FractionType = 1
        Me.txtColE4.HankakuOnly = False
        Me.txtColE4.HighlightText = True
        Me.txtColE4.Location = New System.Drawing.Point(396, 96)
        Me.txtColE4.MaxLength = 20
        Me.txtColE4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE4.MustBe = False
        Me.txtColE4.Name = "txtColE4"
        Me.txtColE4.ObjectJpName = ""
        Me.txtColE4.Size = New System.Drawing.Size(120, 19)
        Me.txtColE4.TabIndex = 404
        Me.txtColE4.Tag = "txtColE"
        Me.txtColE4.Text = ""
        Me.txtColE4.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColE4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE4.ZenkakuOnly = False
        '
        'txtColF4
        '
        Me.txtColF4.AllowLower = False
        Me.txtColF4.AllowNumber = False
        Me.txtColF4.AllowUpper = False
        Me.txtColF4.DecimalPlace = 0
        Me.txtColF4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtColF4.FormatText = "###,###,##0.##"
        Me.txtColF4.FractionMode = False
        Me.txtColF4.FractionType = 1
        Me.txtColF4.HankakuOnly = False
        Me.txtColF4.HighlightText = True
        Me.txtColF4.Location = New System.Drawing.Point(516, 96)
        Me.txtColF4.MaxLength = 20
        Me.txtColF4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF4.MustBe = False
        Me.txtColF4.Name = "txtColF4"
        Me.txtColF4.ObjectJpName = ""
        Me.txtColF4.Size = New System.Drawing.Size(117, 19)
        Me.txtColF4.TabIndex = 405
        Me.txtColF4.Tag = "txtColF"
        Me.txtColF4.Text = ""
        Me.txtColF4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF4.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColF4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF4.ZenkakuOnly = False
        '
        'txtColC3
        '
        Me.txtColC3.AllowLower = False
        Me.txtColC3.AllowNumber = False
        Me.txtColC3.AllowUpper = False
        Me.txtColC3.DecimalPlace = 0
        Me.txtColC3.FormatText = "###,###,###.##"
        Me.txtColC3.FractionMode = False
        Me.txtColC3.FractionType = 1
        Me.txtColC3.HankakuOnly = False
        Me.txtColC3.HighlightText = True
        Me.txtColC3.Location = New System.Drawing.Point(184, 77)
        Me.txtColC3.MaxLength = 20
        Me.txtColC3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC3.MustBe = False
        Me.txtColC3.Name = "txtColC3"
        Me.txtColC3.ObjectJpName = ""
        Me.txtColC3.Size = New System.Drawing.Size(92, 19)
        Me.txtColC3.TabIndex = 302
        Me.txtColC3.Tag = "txtColC"
        Me.txtColC3.Text = ""
        Me.txtColC3.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColC3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC3.ZenkakuOnly = False
        '
        'txtColD3
        '
        Me.txtColD3.AllowLower = False
        Me.txtColD3.AllowNumber = False
        Me.txtColD3.AllowUpper = False
        Me.txtColD3.DecimalPlace = 0
        Me.txtColD3.FormatText = "###,###,###.##"
        Me.txtColD3.FractionMode = False
        Me.txtColD3.FractionType = 1
        Me.txtColD3.HankakuOnly = False
        Me.txtColD3.HighlightText = True
        Me.txtColD3.Location = New System.Drawing.Point(276, 77)
        Me.txtColD3.MaxLength = 20
        Me.txtColD3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD3.MustBe = False
        Me.txtColD3.Name = "txtColD3"
        Me.txtColD3.ObjectJpName = ""
        Me.txtColD3.Size = New System.Drawing.Size(120, 19)
        Me.txtColD3.TabIndex = 303
        Me.txtColD3.Tag = "txtColD"
        Me.txtColD3.Text = ""
        Me.txtColD3.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColD3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD3.ZenkakuOnly = False
        '
        'txtColE3
        '
        Me.txtColE3.AllowLower = False
        Me.txtColE3.AllowNumber = False
        Me.txtColE3.AllowUpper = False
        Me.txtColE3.DecimalPlace = 0
        Me.txtColE3.FormatText = "###,###,##0.##"
        Me.txtColE3.FractionMode = False
        Me.txtColE3.FractionType = 1
        Me.txtColE3.HankakuOnly = False
        Me.txtColE3.HighlightText = True
        Me.txtColE3.Location = New System.Drawing.Point(396, 77)
        Me.txtColE3.MaxLength = 20
        Me.txtColE3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE3.MustBe = False
        Me.txtColE3.Name = "txtColE3"
        Me.txtColE3.ObjectJpName = ""
        Me.txtColE3.Size = New System.Drawing.Size(120, 19)
        Me.txtColE3.TabIndex = 304
        Me.txtColE3.Tag = "txtColE"
        Me.txtColE3.Text = ""
        Me.txtColE3.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColE3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE3.ZenkakuOnly = False
        '
        'txtColF3
        '
        Me.txtColF3.AllowLower = False
        Me.txtColF3.AllowNumber = False
        Me.txtColF3.AllowUpper = False
        Me.txtColF3.DecimalPlace = 0
        Me.txtColF3.FormatText = "###,###,##0.##"
        Me.txtColF3.FractionMode = False
        Me.txtColF3.FractionType = 1
        Me.txtColF3.HankakuOnly = False
        Me.txtColF3.HighlightText = True
        Me.txtColF3.Location = New System.Drawing.Point(516, 77)
        Me.txtColF3.MaxLength = 20
        Me.txtColF3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF3.MustBe = False
        Me.txtColF3.Name = "txtColF3"
        Me.txtColF3.ObjectJpName = ""
        Me.txtColF3.Size = New System.Drawing.Size(117, 19)
        Me.txtColF3.TabIndex = 305
        Me.txtColF3.Tag = "txtColF"
        Me.txtColF3.Text = ""
        Me.txtColF3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF3.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColF3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF3.ZenkakuOnly = False
        '
        'txtColC2
        '
        Me.txtColC2.AllowLower = False
        Me.txtColC2.AllowNumber = False
        Me.txtColC2.AllowUpper = False
        Me.txtColC2.DecimalPlace = 0
        Me.txtColC2.FormatText = "###,###,###.##"
        Me.txtColC2.FractionMode = False
        Me.txtColC2.FractionType = 1
        Me.txtColC2.HankakuOnly = False
        Me.txtColC2.HighlightText = True
        Me.txtColC2.Location = New System.Drawing.Point(184, 58)
        Me.txtColC2.MaxLength = 20
        Me.txtColC2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC2.MustBe = False
        Me.txtColC2.Name = "txtColC2"
        Me.txtColC2.ObjectJpName = ""
        Me.txtColC2.Size = New System.Drawing.Size(92, 19)
        Me.txtColC2.TabIndex = 202
        Me.txtColC2.Tag = "txtColC"
        Me.txtColC2.Text = ""
        Me.txtColC2.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColC2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC2.ZenkakuOnly = False
        '
        'txtColD2
        '
        Me.txtColD2.AllowLower = False
        Me.txtColD2.AllowNumber = False
        Me.txtColD2.AllowUpper = False
        Me.txtColD2.DecimalPlace = 0
        Me.txtColD2.FormatText = "###,###,###.##"
        Me.txtColD2.FractionMode = False
        Me.txtColD2.FractionType = 1
        Me.txtColD2.HankakuOnly = False
        Me.txtColD2.HighlightText = True
        Me.txtColD2.Location = New System.Drawing.Point(276, 58)
        Me.txtColD2.MaxLength = 20
        Me.txtColD2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD2.MustBe = False
        Me.txtColD2.Name = "txtColD2"
        Me.txtColD2.ObjectJpName = ""
        Me.txtColD2.Size = New System.Drawing.Size(120, 19)
        Me.txtColD2.TabIndex = 203
        Me.txtColD2.Tag = "txtColD"
        Me.txtColD2.Text = ""
        Me.txtColD2.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColD2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD2.ZenkakuOnly = False
        '
        'txtColE2
        '
        Me.txtColE2.AllowLower = False
        Me.txtColE2.AllowNumber = False
        Me.txtColE2.AllowUpper = False
        Me.txtColE2.DecimalPlace = 0
        Me.txtColE2.FormatText = "###,###,##0.##"
        Me.txtColE2.FractionMode = False
        Me.txtColE2.FractionType = 1
        Me.txtColE2.HankakuOnly = False
        Me.txtColE2.HighlightText = True
        Me.txtColE2.Location = New System.Drawing.Point(396, 58)
        Me.txtColE2.MaxLength = 20
        Me.txtColE2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE2.MustBe = False
        Me.txtColE2.Name = "txtColE2"
        Me.txtColE2.ObjectJpName = ""
        Me.txtColE2.Size = New System.Drawing.Size(120, 19)
        Me.txtColE2.TabIndex = 204
        Me.txtColE2.Tag = "txtColE"
        Me.txtColE2.Text = ""
        Me.txtColE2.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColE2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE2.ZenkakuOnly = False
        '
        'txtColF2
        '
        Me.txtColF2.AllowLower = False
        Me.txtColF2.AllowNumber = False
        Me.txtColF2.AllowUpper = False
        Me.txtColF2.DecimalPlace = 0
        Me.txtColF2.FormatText = "###,###,##0.##"
        Me.txtColF2.FractionMode = False
        Me.txtColF2.FractionType = 1
        Me.txtColF2.HankakuOnly = False
        Me.txtColF2.HighlightText = True
        Me.txtColF2.Location = New System.Drawing.Point(516, 58)
        Me.txtColF2.MaxLength = 20
        Me.txtColF2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF2.MustBe = False
        Me.txtColF2.Name = "txtColF2"
        Me.txtColF2.ObjectJpName = ""
        Me.txtColF2.Size = New System.Drawing.Size(117, 19)
        Me.txtColF2.TabIndex = 205
        Me.txtColF2.Tag = "txtColF"
        Me.txtColF2.Text = ""
        Me.txtColF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF2.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColF2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF2.ZenkakuOnly = False
        '
        'txtColF1
        '
        Me.txtColF1.AllowLower = False
        Me.txtColF1.AllowNumber = False
        Me.txtColF1.AllowUpper = False
        Me.txtColF1.DecimalPlace = 0
        Me.txtColF1.FormatText = "###,###,##0.##"
        Me.txtColF1.FractionMode = False
        Me.txtColF1.FractionType = 1
        Me.txtColF1.HankakuOnly = False
        Me.txtColF1.HighlightText = True
        Me.txtColF1.Location = New System.Drawing.Point(516, 39)
        Me.txtColF1.MaxLength = 20
        Me.txtColF1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF1.MustBe = False
        Me.txtColF1.Name = "txtColF1"
        Me.txtColF1.ObjectJpName = ""
        Me.txtColF1.Size = New System.Drawing.Size(117, 19)
        Me.txtColF1.TabIndex = 105
        Me.txtColF1.Tag = "txtColF"
        Me.txtColF1.Text = ""
        Me.txtColF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF1.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColF1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF1.ZenkakuOnly = False
        '
        'txtColE1
        '
        Me.txtColE1.AllowLower = False
        Me.txtColE1.AllowNumber = False
        Me.txtColE1.AllowUpper = False
        Me.txtColE1.DecimalPlace = 0
        Me.txtColE1.FormatText = "###,###,##0.##"
        Me.txtColE1.FractionMode = False
        Me.txtColE1.FractionType = 1
        Me.txtColE1.HankakuOnly = False
        Me.txtColE1.HighlightText = True
        Me.txtColE1.Location = New System.Drawing.Point(396, 39)
        Me.txtColE1.MaxLength = 20
        Me.txtColE1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE1.MustBe = False
        Me.txtColE1.Name = "txtColE1"
        Me.txtColE1.ObjectJpName = ""
        Me.txtColE1.Size = New System.Drawing.Size(120, 19)
        Me.txtColE1.TabIndex = 104
        Me.txtColE1.Tag = "txtColE"
        Me.txtColE1.Text = ""
        Me.txtColE1.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColE1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE1.ZenkakuOnly = False
        '
        'txtColD1
        '
        Me.txtColD1.AllowLower = False
        Me.txtColD1.AllowNumber = False
        Me.txtColD1.AllowUpper = False
        Me.txtColD1.DecimalPlace = 0
        Me.txtColD1.FormatText = "###,###,###.##"
        Me.txtColD1.FractionMode = False
        Me.txtColD1.FractionType = 1
        Me.txtColD1.HankakuOnly = False
        Me.txtColD1.HighlightText = True
        Me.txtColD1.Location = New System.Drawing.Point(276, 39)
        Me.txtColD1.MaxLength = 20
        Me.txtColD1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD1.MustBe = False
        Me.txtColD1.Name = "txtColD1"
        Me.txtColD1.ObjectJpName = ""
        Me.txtColD1.Size = New System.Drawing.Size(120, 19)
        Me.txtColD1.TabIndex = 103
        Me.txtColD1.Tag = "txtColD"
        Me.txtColD1.Text = ""
        Me.txtColD1.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColD1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD1.ZenkakuOnly = False
        '
        'txtColC1
        '
        Me.txtColC1.AllowLower = False
        Me.txtColC1.AllowNumber = False
        Me.txtColC1.AllowUpper = False
        Me.txtColC1.DecimalPlace = 0
        Me.txtColC1.FormatText = "###,###,###.##"
        Me.txtColC1.FractionMode = False
        Me.txtColC1.FractionType = 1
        Me.txtColC1.HankakuOnly = False
        Me.txtColC1.HighlightText = True
        Me.txtColC1.Location = New System.Drawing.Point(184, 39)
        Me.txtColC1.MaxLength = 20
        Me.txtColC1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC1.MustBe = False
        Me.txtColC1.Name = "txtColC1"
        Me.txtColC1.ObjectJpName = ""
        Me.txtColC1.Size = New System.Drawing.Size(92, 19)
        Me.txtColC1.TabIndex = 102
        Me.txtColC1.Tag = "txtColC"
        Me.txtColC1.Text = ""
        Me.txtColC1.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColC1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC1.ZenkakuOnly = False
        '
        'lblColF
        '
        Me.lblColF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColF.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColF.Location = New System.Drawing.Point(516, 18)
        Me.lblColF.Name = "lblColF"
        Me.lblColF.Size = New System.Drawing.Size(117, 21)
        Me.lblColF.TabIndex = 365
        Me.lblColF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ScrollBar
        '
        Me.ScrollBar.BackColor = System.Drawing.SystemColors.Control
        Me.ScrollBar.LargeChange = 1
        Me.ScrollBar.Location = New System.Drawing.Point(635, 22)
        Me.ScrollBar.Minimum = 1
        Me.ScrollBar.Name = "ScrollBar"
        Me.ScrollBar.Size = New System.Drawing.Size(16, 216)
        Me.ScrollBar.TabIndex = 364
        Me.ScrollBar.TabStop = True
        Me.ScrollBar.Value = 1
        Me.ScrollBar.Visible = False
        '
        'lblColE
        '
        Me.lblColE.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColE.Location = New System.Drawing.Point(396, 18)
        Me.lblColE.Name = "lblColE"
        Me.lblColE.Size = New System.Drawing.Size(120, 21)
        Me.lblColE.TabIndex = 256
        Me.lblColE.Text = "ファイル出力"
        Me.lblColE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColD
        '
        Me.lblColD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColD.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColD.Location = New System.Drawing.Point(276, 18)
        Me.lblColD.Name = "lblColD"
        Me.lblColD.Size = New System.Drawing.Size(120, 21)
        Me.lblColD.TabIndex = 255
        Me.lblColD.Text = "特売企画書"
        Me.lblColD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColC
        '
        Me.lblColC.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColC.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColC.Location = New System.Drawing.Point(184, 18)
        Me.lblColC.Name = "lblColC"
        Me.lblColC.Size = New System.Drawing.Size(92, 21)
        Me.lblColC.TabIndex = 254
        Me.lblColC.Text = "企画括り番号"
        Me.lblColC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColB
        '
        Me.lblColB.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColB.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColB.Location = New System.Drawing.Point(64, 18)
        Me.lblColB.Name = "lblColB"
        Me.lblColB.Size = New System.Drawing.Size(120, 21)
        Me.lblColB.TabIndex = 253
        Me.lblColB.Text = "受信日時"
        Me.lblColB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColA
        '
        Me.lblColA.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColA.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColA.Location = New System.Drawing.Point(24, 18)
        Me.lblColA.Name = "lblColA"
        Me.lblColA.Size = New System.Drawing.Size(40, 21)
        Me.lblColA.TabIndex = 252
        Me.lblColA.Text = "詳細"
        Me.lblColA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtColB1
        '
        Me.txtColB1.AllowLower = False
        Me.txtColB1.AllowNumber = False
        Me.txtColB1.AllowUpper = False
        Me.txtColB1.DecimalPlace = 0
        Me.txtColB1.FormatText = "###,###,###.##"
        Me.txtColB1.FractionMode = False
        Me.txtColB1.FractionType = 1
        Me.txtColB1.HankakuOnly = False
        Me.txtColB1.HighlightText = True
        Me.txtColB1.Location = New System.Drawing.Point(64, 39)
        Me.txtColB1.MaxLength = 20
        Me.txtColB1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB1.MustBe = False
        Me.txtColB1.Name = "txtColB1"
        Me.txtColB1.ObjectJpName = ""
        Me.txtColB1.Size = New System.Drawing.Size(120, 19)
        Me.txtColB1.TabIndex = 101
        Me.txtColB1.Tag = "txtColB"
        Me.txtColB1.Text = "8888-88-88 88:88:88"
        Me.txtColB1.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColB1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB1.ZenkakuOnly = False
        '
        'txtColB10
        '
        Me.txtColB10.AllowLower = False
        Me.txtColB10.AllowNumber = False
        Me.txtColB10.AllowUpper = False
        Me.txtColB10.DecimalPlace = 0
        Me.txtColB10.FormatText = "###,###,###.##"
        Me.txtColB10.FractionMode = False
        Me.txtColB10.FractionType = 1
        Me.txtColB10.HankakuOnly = False
        Me.txtColB10.HighlightText = True
        Me.txtColB10.Location = New System.Drawing.Point(64, 210)
        Me.txtColB10.MaxLength = 20
        Me.txtColB10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB10.MustBe = False
        Me.txtColB10.Name = "txtColB10"
        Me.txtColB10.ObjectJpName = ""
        Me.txtColB10.Size = New System.Drawing.Size(120, 19)
        Me.txtColB10.TabIndex = 1001
        Me.txtColB10.Tag = "txtColB"
        Me.txtColB10.Text = ""
        Me.txtColB10.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColB10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB10.ZenkakuOnly = False
        '
        'txtColB9
        '
        Me.txtColB9.AllowLower = False
        Me.txtColB9.AllowNumber = False
        Me.txtColB9.AllowUpper = False
        Me.txtColB9.DecimalPlace = 0
        Me.txtColB9.FormatText = "###,###,###.##"
        Me.txtColB9.FractionMode = False
        Me.txtColB9.FractionType = 1
        Me.txtColB9.HankakuOnly = False
        Me.txtColB9.HighlightText = True
        Me.txtColB9.Location = New System.Drawing.Point(64, 191)
        Me.txtColB9.MaxLength = 20
        Me.txtColB9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB9.MustBe = False
        Me.txtColB9.Name = "txtColB9"
        Me.txtColB9.ObjectJpName = ""
        Me.txtColB9.Size = New System.Drawing.Size(120, 19)
        Me.txtColB9.TabIndex = 901
        Me.txtColB9.Tag = "txtColB"
        Me.txtColB9.Text = ""
        Me.txtColB9.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColB9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB9.ZenkakuOnly = False
        '
        'txtColB8
        '
        Me.txtColB8.AllowLower = False
        Me.txtColB8.AllowNumber = False
        Me.txtColB8.AllowUpper = False
        Me.txtColB8.DecimalPlace = 0
        Me.txtColB8.FormatText = "###,###,###.##"
        Me.txtColB8.FractionMode = False
        Me.txtColB8.FractionType = 1
        Me.txtColB8.HankakuOnly = False
        Me.txtColB8.HighlightText = True
        Me.txtColB8.Location = New System.Drawing.Point(64, 172)
        Me.txtColB8.MaxLength = 20
        Me.txtColB8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB8.MustBe = False
        Me.txtColB8.Name = "txtColB8"
        Me.txtColB8.ObjectJpName = ""
        Me.txtColB8.Size = New System.Drawing.Size(120, 19)
        Me.txtColB8.TabIndex = 801
        Me.txtColB8.Tag = "txtColB"
        Me.txtColB8.Text = ""
        Me.txtColB8.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColB8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB8.ZenkakuOnly = False
        '
        'txtColB7
        '
        Me.txtColB7.AllowLower = False
        Me.txtColB7.AllowNumber = False
        Me.txtColB7.AllowUpper = False
        Me.txtColB7.DecimalPlace = 0
        Me.txtColB7.FormatText = "###,###,###.##"
        Me.txtColB7.FractionMode = False
        Me.txtColB7.FractionType = 1
        Me.txtColB7.HankakuOnly = False
        Me.txtColB7.HighlightText = True
        Me.txtColB7.Location = New System.Drawing.Point(64, 153)
        Me.txtColB7.MaxLength = 20
        Me.txtColB7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB7.MustBe = False
        Me.txtColB7.Name = "txtColB7"
        Me.txtColB7.ObjectJpName = ""
        Me.txtColB7.Size = New System.Drawing.Size(120, 19)
        Me.txtColB7.TabIndex = 701
        Me.txtColB7.Tag = "txtColB"
        Me.txtColB7.Text = ""
        Me.txtColB7.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColB7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB7.ZenkakuOnly = False
        '
        'txtColB6
        '
        Me.txtColB6.AllowLower = False
        Me.txtColB6.AllowNumber = False
        Me.txtColB6.AllowUpper = False
        Me.txtColB6.DecimalPlace = 0
        Me.txtColB6.FormatText = "###,###,###.##"
        Me.txtColB6.FractionMode = False
        Me.txtColB6.FractionType = 1
        Me.txtColB6.HankakuOnly = False
        Me.txtColB6.HighlightText = True
        Me.txtColB6.Location = New System.Drawing.Point(64, 134)
        Me.txtColB6.MaxLength = 20
        Me.txtColB6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB6.MustBe = False
        Me.txtColB6.Name = "txtColB6"
        Me.txtColB6.ObjectJpName = ""
        Me.txtColB6.Size = New System.Drawing.Size(120, 19)
        Me.txtColB6.TabIndex = 601
        Me.txtColB6.Tag = "txtColB"
        Me.txtColB6.Text = ""
        Me.txtColB6.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColB6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB6.ZenkakuOnly = False
        '
        'txtColB5
        '
        Me.txtColB5.AllowLower = False
        Me.txtColB5.AllowNumber = False
        Me.txtColB5.AllowUpper = False
        Me.txtColB5.DecimalPlace = 0
        Me.txtColB5.FormatText = "###,###,###.##"
        Me.txtColB5.FractionMode = False
        Me.txtColB5.FractionType = 1
        Me.txtColB5.HankakuOnly = False
        Me.txtColB5.HighlightText = True
        Me.txtColB5.Location = New System.Drawing.Point(64, 115)
        Me.txtColB5.MaxLength = 20
        Me.txtColB5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB5.MustBe = False
        Me.txtColB5.Name = "txtColB5"
        Me.txtColB5.ObjectJpName = ""
        Me.txtColB5.Size = New System.Drawing.Size(120, 19)
        Me.txtColB5.TabIndex = 501
        Me.txtColB5.Tag = "txtColB"
        Me.txtColB5.Text = ""
        Me.txtColB5.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColB5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB5.ZenkakuOnly = False
        '
        'txtColB4
        '
        Me.txtColB4.AllowLower = False
        Me.txtColB4.AllowNumber = False
        Me.txtColB4.AllowUpper = False
        Me.txtColB4.DecimalPlace = 0
        Me.txtColB4.FormatText = "###,###,###.##"
        Me.txtColB4.FractionMode = False
        Me.txtColB4.FractionType = 1
        Me.txtColB4.HankakuOnly = False
        Me.txtColB4.HighlightText = True
        Me.txtColB4.Location = New System.Drawing.Point(64, 96)
        Me.txtColB4.MaxLength = 20
        Me.txtColB4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB4.MustBe = False
        Me.txtColB4.Name = "txtColB4"
        Me.txtColB4.ObjectJpName = ""
        Me.txtColB4.Size = New System.Drawing.Size(120, 19)
        Me.txtColB4.TabIndex = 401
        Me.txtColB4.Tag = "txtColB"
        Me.txtColB4.Text = ""
        Me.txtColB4.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColB4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB4.ZenkakuOnly = False
        '
        'txtColB2
        '
        Me.txtColB2.AllowLower = False
        Me.txtColB2.AllowNumber = False
        Me.txtColB2.AllowUpper = False
        Me.txtColB2.DecimalPlace = 0
        Me.txtColB2.FormatText = "###,###,###.##"
        Me.txtColB2.FractionMode = False
        Me.txtColB2.FractionType = 1
        Me.txtColB2.HankakuOnly = False
        Me.txtColB2.HighlightText = True
        Me.txtColB2.Location = New System.Drawing.Point(64, 58)
        Me.txtColB2.MaxLength = 20
        Me.txtColB2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB2.MustBe = False
        Me.txtColB2.Name = "txtColB2"
        Me.txtColB2.ObjectJpName = ""
        Me.txtColB2.Size = New System.Drawing.Size(120, 19)
        Me.txtColB2.TabIndex = 201
        Me.txtColB2.Tag = "txtColB"
        Me.txtColB2.Text = ""
        Me.txtColB2.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColB2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB2.ZenkakuOnly = False
        '
        'txtColB3
        '
        Me.txtColB3.AllowLower = False
        Me.txtColB3.AllowNumber = False
        Me.txtColB3.AllowUpper = False
        Me.txtColB3.DecimalPlace = 0
        Me.txtColB3.FormatText = "###,###,###.##"
        Me.txtColB3.FractionMode = False
        Me.txtColB3.FractionType = 1
        Me.txtColB3.HankakuOnly = False
        Me.txtColB3.HighlightText = True
        Me.txtColB3.Location = New System.Drawing.Point(64, 77)
        Me.txtColB3.MaxLength = 20
        Me.txtColB3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB3.MustBe = False
        Me.txtColB3.Name = "txtColB3"
        Me.txtColB3.ObjectJpName = ""
        Me.txtColB3.Size = New System.Drawing.Size(120, 19)
        Me.txtColB3.TabIndex = 301
        Me.txtColB3.Tag = "txtColB"
        Me.txtColB3.Text = ""
        Me.txtColB3.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColB3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB3.ZenkakuOnly = False
        '
        'txtColA1
        '
        Me.txtColA1.AllowLower = False
        Me.txtColA1.AllowNumber = False
        Me.txtColA1.AllowUpper = False
        Me.txtColA1.DecimalPlace = 0
        Me.txtColA1.Enabled = False
        Me.txtColA1.FormatText = "###,###,###.##"
        Me.txtColA1.FractionMode = False
        Me.txtColA1.FractionType = 1
        Me.txtColA1.HankakuOnly = False
        Me.txtColA1.HighlightText = True
        Me.txtColA1.Location = New System.Drawing.Point(64, 39)
        Me.txtColA1.MaxLength = 20
        Me.txtColA1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA1.MustBe = False
        Me.txtColA1.Name = "txtColA1"
        Me.txtColA1.ObjectJpName = ""
        Me.txtColA1.Size = New System.Drawing.Size(10, 19)
        Me.txtColA1.TabIndex = 534
        Me.txtColA1.TabStop = False
        Me.txtColA1.Tag = "txtColA"
        Me.txtColA1.Text = ""
        Me.txtColA1.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColA1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA1.ZenkakuOnly = False
        '
        'txtColA10
        '
        Me.txtColA10.AllowLower = False
        Me.txtColA10.AllowNumber = False
        Me.txtColA10.AllowUpper = False
        Me.txtColA10.DecimalPlace = 0
        Me.txtColA10.Enabled = False
        Me.txtColA10.FormatText = "###,###,###.##"
        Me.txtColA10.FractionMode = False
        Me.txtColA10.FractionType = 1
        Me.txtColA10.HankakuOnly = False
        Me.txtColA10.HighlightText = True
        Me.txtColA10.Location = New System.Drawing.Point(64, 210)
        Me.txtColA10.MaxLength = 20
        Me.txtColA10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA10.MustBe = False
        Me.txtColA10.Name = "txtColA10"
        Me.txtColA10.ObjectJpName = ""
        Me.txtColA10.Size = New System.Drawing.Size(10, 19)
        Me.txtColA10.TabIndex = 543
        Me.txtColA10.TabStop = False
        Me.txtColA10.Tag = "txtColA"
        Me.txtColA10.Text = ""
        Me.txtColA10.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColA10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA10.ZenkakuOnly = False
        '
        'txtColA9
        '
        Me.txtColA9.AllowLower = False
        Me.txtColA9.AllowNumber = False
        Me.txtColA9.AllowUpper = False
        Me.txtColA9.DecimalPlace = 0
        Me.txtColA9.Enabled = False
        Me.txtColA9.FormatText = "###,###,###.##"
        Me.txtColA9.FractionMode = False
        Me.txtColA9.FractionType = 1
        Me.txtColA9.HankakuOnly = False
        Me.txtColA9.HighlightText = True
        Me.txtColA9.Location = New System.Drawing.Point(64, 191)
        Me.txtColA9.MaxLength = 20
        Me.txtColA9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA9.MustBe = False
        Me.txtColA9.Name = "txtColA9"
        Me.txtColA9.ObjectJpName = ""
        Me.txtColA9.Size = New System.Drawing.Size(10, 19)
        Me.txtColA9.TabIndex = 542
        Me.txtColA9.TabStop = False
        Me.txtColA9.Tag = "txtColA"
        Me.txtColA9.Text = ""
        Me.txtColA9.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColA9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA9.ZenkakuOnly = False
        '
        'txtColA8
        '
        Me.txtColA8.AllowLower = False
        Me.txtColA8.AllowNumber = False
        Me.txtColA8.AllowUpper = False
        Me.txtColA8.DecimalPlace = 0
        Me.txtColA8.Enabled = False
        Me.txtColA8.FormatText = "###,###,###.##"
        Me.txtColA8.FractionMode = False
        Me.txtColA8.FractionType = 1
        Me.txtColA8.HankakuOnly = False
        Me.txtColA8.HighlightText = True
        Me.txtColA8.Location = New System.Drawing.Point(64, 172)
        Me.txtColA8.MaxLength = 20
        Me.txtColA8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA8.MustBe = False
        Me.txtColA8.Name = "txtColA8"
        Me.txtColA8.ObjectJpName = ""
        Me.txtColA8.Size = New System.Drawing.Size(10, 19)
        Me.txtColA8.TabIndex = 541
        Me.txtColA8.TabStop = False
        Me.txtColA8.Tag = "txtColA"
        Me.txtColA8.Text = ""
        Me.txtColA8.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColA8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA8.ZenkakuOnly = False
        '
        'txtColA7
        '
        Me.txtColA7.AllowLower = False
        Me.txtColA7.AllowNumber = False
        Me.txtColA7.AllowUpper = False
        Me.txtColA7.DecimalPlace = 0
        Me.txtColA7.Enabled = False
        Me.txtColA7.FormatText = "###,###,###.##"
        Me.txtColA7.FractionMode = False
        Me.txtColA7.FractionType = 1
        Me.txtColA7.HankakuOnly = False
        Me.txtColA7.HighlightText = True
        Me.txtColA7.Location = New System.Drawing.Point(64, 153)
        Me.txtColA7.MaxLength = 20
        Me.txtColA7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA7.MustBe = False
        Me.txtColA7.Name = "txtColA7"
        Me.txtColA7.ObjectJpName = ""
        Me.txtColA7.Size = New System.Drawing.Size(10, 19)
        Me.txtColA7.TabIndex = 540
        Me.txtColA7.TabStop = False
        Me.txtColA7.Tag = "txtColA"
        Me.txtColA7.Text = ""
        Me.txtColA7.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColA7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA7.ZenkakuOnly = False
        '
        'txtColA6
        '
        Me.txtColA6.AllowLower = False
        Me.txtColA6.AllowNumber = False
        Me.txtColA6.AllowUpper = False
        Me.txtColA6.DecimalPlace = 0
        Me.txtColA6.Enabled = False
        Me.txtColA6.FormatText = "###,###,###.##"
        Me.txtColA6.FractionMode = False
        Me.txtColA6.FractionType = 1
        Me.txtColA6.HankakuOnly = False
        Me.txtColA6.HighlightText = True
        Me.txtColA6.Location = New System.Drawing.Point(64, 134)
        Me.txtColA6.MaxLength = 20
        Me.txtColA6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA6.MustBe = False
        Me.txtColA6.Name = "txtColA6"
        Me.txtColA6.ObjectJpName = ""
        Me.txtColA6.Size = New System.Drawing.Size(10, 19)
        Me.txtColA6.TabIndex = 539
        Me.txtColA6.TabStop = False
        Me.txtColA6.Tag = "txtColA"
        Me.txtColA6.Text = ""
        Me.txtColA6.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColA6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA6.ZenkakuOnly = False
        '
        'txtColA5
        '
        Me.txtColA5.AllowLower = False
        Me.txtColA5.AllowNumber = False
        Me.txtColA5.AllowUpper = False
        Me.txtColA5.DecimalPlace = 0
        Me.txtColA5.Enabled = False
        Me.txtColA5.FormatText = "###,###,###.##"
        Me.txtColA5.FractionMode = False
        Me.txtColA5.FractionType = 1
        Me.txtColA5.HankakuOnly = False
        Me.txtColA5.HighlightText = True
        Me.txtColA5.Location = New System.Drawing.Point(64, 115)
        Me.txtColA5.MaxLength = 20
        Me.txtColA5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA5.MustBe = False
        Me.txtColA5.Name = "txtColA5"
        Me.txtColA5.ObjectJpName = ""
        Me.txtColA5.Size = New System.Drawing.Size(10, 19)
        Me.txtColA5.TabIndex = 538
        Me.txtColA5.TabStop = False
        Me.txtColA5.Tag = "txtColA"
        Me.txtColA5.Text = ""
        Me.txtColA5.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColA5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA5.ZenkakuOnly = False
        '
        'txtColA4
        '
        Me.txtColA4.AllowLower = False
        Me.txtColA4.AllowNumber = False
        Me.txtColA4.AllowUpper = False
        Me.txtColA4.DecimalPlace = 0
        Me.txtColA4.Enabled = False
        Me.txtColA4.FormatText = "###,###,###.##"
        Me.txtColA4.FractionMode = False
        Me.txtColA4.FractionType = 1
        Me.txtColA4.HankakuOnly = False
        Me.txtColA4.HighlightText = True
        Me.txtColA4.Location = New System.Drawing.Point(64, 96)
        Me.txtColA4.MaxLength = 20
        Me.txtColA4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA4.MustBe = False
        Me.txtColA4.Name = "txtColA4"
        Me.txtColA4.ObjectJpName = ""
        Me.txtColA4.Size = New System.Drawing.Size(10, 19)
        Me.txtColA4.TabIndex = 537
        Me.txtColA4.TabStop = False
        Me.txtColA4.Tag = "txtColA"
        Me.txtColA4.Text = ""
        Me.txtColA4.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColA4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA4.ZenkakuOnly = False
        '
        'txtColA2
        '
        Me.txtColA2.AllowLower = False
        Me.txtColA2.AllowNumber = False
        Me.txtColA2.AllowUpper = False
        Me.txtColA2.DecimalPlace = 0
        Me.txtColA2.Enabled = False
        Me.txtColA2.FormatText = "###,###,###.##"
        Me.txtColA2.FractionMode = False
        Me.txtColA2.FractionType = 1
        Me.txtColA2.HankakuOnly = False
        Me.txtColA2.HighlightText = True
        Me.txtColA2.Location = New System.Drawing.Point(64, 58)
        Me.txtColA2.MaxLength = 20
        Me.txtColA2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA2.MustBe = False
        Me.txtColA2.Name = "txtColA2"
        Me.txtColA2.ObjectJpName = ""
        Me.txtColA2.Size = New System.Drawing.Size(10, 19)
        Me.txtColA2.TabIndex = 535
        Me.txtColA2.TabStop = False
        Me.txtColA2.Tag = "txtColA"
        Me.txtColA2.Text = ""
        Me.txtColA2.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColA2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA2.ZenkakuOnly = False
        '
        'txtColA3
        '
        Me.txtColA3.AllowLower = False
        Me.txtColA3.AllowNumber = False
        Me.txtColA3.AllowUpper = False
        Me.txtColA3.DecimalPlace = 0
        Me.txtColA3.Enabled = False
        Me.txtColA3.FormatText = "###,###,###.##"
        Me.txtColA3.FractionMode = False
        Me.txtColA3.FractionType = 1
        Me.txtColA3.HankakuOnly = False
        Me.txtColA3.HighlightText = True
        Me.txtColA3.Location = New System.Drawing.Point(64, 77)
        Me.txtColA3.MaxLength = 20
        Me.txtColA3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA3.MustBe = False
        Me.txtColA3.Name = "txtColA3"
        Me.txtColA3.ObjectJpName = ""
        Me.txtColA3.Size = New System.Drawing.Size(10, 19)
        Me.txtColA3.TabIndex = 536
        Me.txtColA3.TabStop = False
        Me.txtColA3.Tag = "txtColA"
        Me.txtColA3.Text = ""
        Me.txtColA3.TextMode = WeldeVio.IT2EXCtextBox.InputType.AllAll
        Me.txtColA3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA3.ZenkakuOnly = False
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.ToolBarButton2})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBar1.Divider = False
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolBar1.ImageList = Me.ctlImageList
        Me.ToolBar1.Location = New System.Drawing.Point(8, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(112, 55)
        Me.ToolBar1.TabIndex = 12
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 5
        Me.ToolBarButton1.Text = "印刷"
        Me.ToolBarButton1.ToolTipText = "印刷を行います"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 4
        Me.ToolBarButton2.Text = "プレビュー"
        Me.ToolBarButton2.ToolTipText = "プレビュー画面を表示します"
        '
        'ToolBar2
        '
        Me.ToolBar2.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar2.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton3, Me.ToolBarButton4})
        Me.ToolBar2.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBar2.Divider = False
        Me.ToolBar2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar2.DropDownArrows = True
        Me.ToolBar2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolBar2.ImageList = Me.ctlImageList
        Me.ToolBar2.Location = New System.Drawing.Point(232, 0)
        Me.ToolBar2.Name = "ToolBar2"
        Me.ToolBar2.ShowToolTips = True
        Me.ToolBar2.Size = New System.Drawing.Size(120, 55)
        Me.ToolBar2.TabIndex = 13
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.ImageIndex = 2
        Me.ToolBarButton3.Text = "全選択"
        Me.ToolBarButton3.ToolTipText = "チェックをすべて行い"
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.ImageIndex = 3
        Me.ToolBarButton4.Text = "選択解除"
        Me.ToolBarButton4.ToolTipText = "チェックをすべて外す"
        '
        'frmSaleListBase
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(774, 556)
        Me.Controls.Add(Me.ToolBar2)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.ctlGamen)
        Me.Controls.Add(Me.ctlToolBer_Exit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmSaleListBase"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "一覧画面"
        Me.ctlGamen.ResumeLayout(False)
        Me.grpFileOut.ResumeLayout(False)
        Me.GrpWhereAdd.ResumeLayout(False)
        Me.grpList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
