<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOrderObmebexUpload
	Inherits System.Windows.Forms.Form

	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
        scr = Nothing
		MyBase.Dispose(disposing)

	End Sub

	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer

	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
    Public WithEvents ctlImageList As System.Windows.Forms.ImageList
    Public WithEvents ctlToolBer_Exit As System.Windows.Forms.ToolBar
    Public WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Public WithEvents ctlGamen As System.Windows.Forms.Panel
    Public WithEvents grpList As System.Windows.Forms.GroupBox
    Public WithEvents lblColC As System.Windows.Forms.Label
    Public WithEvents lblColB As System.Windows.Forms.Label
    Public WithEvents txtColB1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColC1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColB4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA1 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA10 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA4 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtColA3 As WeldeVio.IT2EXCtextBox
    Public WithEvents ScrollBar As System.Windows.Forms.VScrollBar
    Public WithEvents picBefore As System.Windows.Forms.PictureBox
    Public WithEvents lblPaging As System.Windows.Forms.Label
    Public WithEvents txtPageNow As WeldeVio.IT2EXCtextBox
    Public WithEvents picNext As System.Windows.Forms.PictureBox
    Public WithEvents txtPageMax As WeldeVio.IT2EXCtextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents grpFileOut As System.Windows.Forms.GroupBox
    Friend WithEvents txtFilePath As WeldeVio.IT2EXCtextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmOrderObmebexUpload))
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
        Me.grpList = New System.Windows.Forms.GroupBox
        Me.txtColC10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.ScrollBar = New System.Windows.Forms.VScrollBar
        Me.lblColC = New System.Windows.Forms.Label
        Me.lblColB = New System.Windows.Forms.Label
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
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ctlGamen.SuspendLayout()
        Me.grpFileOut.SuspendLayout()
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
        Me.ctlToolBer_Exit.Location = New System.Drawing.Point(560, 0)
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
        Me.grpFileOut.Location = New System.Drawing.Point(32, 24)
        Me.grpFileOut.Name = "grpFileOut"
        Me.grpFileOut.Size = New System.Drawing.Size(568, 96)
        Me.grpFileOut.TabIndex = 244
        Me.grpFileOut.TabStop = False
        Me.grpFileOut.Text = "送信用ファイル入力"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.Location = New System.Drawing.Point(360, 56)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(168, 24)
        Me.Button1.TabIndex = 3
        Me.Button1.Text = "ファイル入力・送信"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(528, 25)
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
        Me.Label1.Text = "ファイル入力パス"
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
        Me.txtFilePath.TextMode = 0
        Me.txtFilePath.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtFilePath.ZenkakuOnly = False
        '
        'picBefore
        '
        Me.picBefore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBefore.Image = CType(resources.GetObject("picBefore.Image"), System.Drawing.Image)
        Me.picBefore.Location = New System.Drawing.Point(360, 136)
        Me.picBefore.Name = "picBefore"
        Me.picBefore.Size = New System.Drawing.Size(32, 16)
        Me.picBefore.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBefore.TabIndex = 243
        Me.picBefore.TabStop = False
        Me.picBefore.Visible = False
        '
        'lblPaging
        '
        Me.lblPaging.Location = New System.Drawing.Point(432, 136)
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
        Me.txtPageNow.Location = New System.Drawing.Point(400, 136)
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
        Me.picNext.Location = New System.Drawing.Point(488, 136)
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
        Me.txtPageMax.Location = New System.Drawing.Point(448, 136)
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
        'grpList
        '
        Me.grpList.BackColor = System.Drawing.Color.Transparent
        Me.grpList.Controls.Add(Me.txtColC10)
        Me.grpList.Controls.Add(Me.txtColC9)
        Me.grpList.Controls.Add(Me.txtColC8)
        Me.grpList.Controls.Add(Me.txtColC7)
        Me.grpList.Controls.Add(Me.txtColC6)
        Me.grpList.Controls.Add(Me.txtColC5)
        Me.grpList.Controls.Add(Me.txtColC4)
        Me.grpList.Controls.Add(Me.txtColC3)
        Me.grpList.Controls.Add(Me.txtColC2)
        Me.grpList.Controls.Add(Me.txtColC1)
        Me.grpList.Controls.Add(Me.ScrollBar)
        Me.grpList.Controls.Add(Me.lblColC)
        Me.grpList.Controls.Add(Me.lblColB)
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
        Me.grpList.Location = New System.Drawing.Point(80, 152)
        Me.grpList.Name = "grpList"
        Me.grpList.Size = New System.Drawing.Size(440, 248)
        Me.grpList.TabIndex = 236
        Me.grpList.TabStop = False
        Me.grpList.Text = "入力・送信履歴"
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
        Me.txtColC10.Location = New System.Drawing.Point(210, 210)
        Me.txtColC10.MaxLength = 20
        Me.txtColC10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC10.MustBe = False
        Me.txtColC10.Name = "txtColC10"
        Me.txtColC10.ObjectJpName = ""
        Me.txtColC10.Size = New System.Drawing.Size(150, 19)
        Me.txtColC10.TabIndex = 1002
        Me.txtColC10.Tag = "txtColC"
        Me.txtColC10.Text = ""
        Me.txtColC10.TextMode = 0
        Me.txtColC10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC10.ZenkakuOnly = False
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
        Me.txtColC9.Location = New System.Drawing.Point(210, 191)
        Me.txtColC9.MaxLength = 20
        Me.txtColC9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC9.MustBe = False
        Me.txtColC9.Name = "txtColC9"
        Me.txtColC9.ObjectJpName = ""
        Me.txtColC9.Size = New System.Drawing.Size(150, 19)
        Me.txtColC9.TabIndex = 902
        Me.txtColC9.Tag = "txtColC"
        Me.txtColC9.Text = ""
        Me.txtColC9.TextMode = 0
        Me.txtColC9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC9.ZenkakuOnly = False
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
        Me.txtColC8.Location = New System.Drawing.Point(210, 172)
        Me.txtColC8.MaxLength = 20
        Me.txtColC8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC8.MustBe = False
        Me.txtColC8.Name = "txtColC8"
        Me.txtColC8.ObjectJpName = ""
        Me.txtColC8.Size = New System.Drawing.Size(150, 19)
        Me.txtColC8.TabIndex = 802
        Me.txtColC8.Tag = "txtColC"
        Me.txtColC8.Text = ""
        Me.txtColC8.TextMode = 0
        Me.txtColC8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC8.ZenkakuOnly = False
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
        Me.txtColC7.Location = New System.Drawing.Point(210, 153)
        Me.txtColC7.MaxLength = 20
        Me.txtColC7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC7.MustBe = False
        Me.txtColC7.Name = "txtColC7"
        Me.txtColC7.ObjectJpName = ""
        Me.txtColC7.Size = New System.Drawing.Size(150, 19)
        Me.txtColC7.TabIndex = 702
        Me.txtColC7.Tag = "txtColC"
        Me.txtColC7.Text = ""
        Me.txtColC7.TextMode = 0
        Me.txtColC7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC7.ZenkakuOnly = False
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
        Me.txtColC6.Location = New System.Drawing.Point(210, 134)
        Me.txtColC6.MaxLength = 20
        Me.txtColC6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC6.MustBe = False
        Me.txtColC6.Name = "txtColC6"
        Me.txtColC6.ObjectJpName = ""
        Me.txtColC6.Size = New System.Drawing.Size(150, 19)
        Me.txtColC6.TabIndex = 602
        Me.txtColC6.Tag = "txtColC"
        Me.txtColC6.Text = ""
        Me.txtColC6.TextMode = 0
        Me.txtColC6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC6.ZenkakuOnly = False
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
        Me.txtColC5.Location = New System.Drawing.Point(210, 115)
        Me.txtColC5.MaxLength = 20
        Me.txtColC5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC5.MustBe = False
        Me.txtColC5.Name = "txtColC5"
        Me.txtColC5.ObjectJpName = ""
        Me.txtColC5.Size = New System.Drawing.Size(150, 19)
        Me.txtColC5.TabIndex = 502
        Me.txtColC5.Tag = "txtColC"
        Me.txtColC5.Text = ""
        Me.txtColC5.TextMode = 0
        Me.txtColC5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC5.ZenkakuOnly = False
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
        Me.txtColC4.Location = New System.Drawing.Point(210, 96)
        Me.txtColC4.MaxLength = 20
        Me.txtColC4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC4.MustBe = False
        Me.txtColC4.Name = "txtColC4"
        Me.txtColC4.ObjectJpName = ""
        Me.txtColC4.Size = New System.Drawing.Size(150, 19)
        Me.txtColC4.TabIndex = 402
        Me.txtColC4.Tag = "txtColC"
        Me.txtColC4.Text = ""
        Me.txtColC4.TextMode = 0
        Me.txtColC4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC4.ZenkakuOnly = False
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
        Me.txtColC3.Location = New System.Drawing.Point(210, 77)
        Me.txtColC3.MaxLength = 20
        Me.txtColC3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC3.MustBe = False
        Me.txtColC3.Name = "txtColC3"
        Me.txtColC3.ObjectJpName = ""
        Me.txtColC3.Size = New System.Drawing.Size(150, 19)
        Me.txtColC3.TabIndex = 302
        Me.txtColC3.Tag = "txtColC"
        Me.txtColC3.Text = ""
        Me.txtColC3.TextMode = 0
        Me.txtColC3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC3.ZenkakuOnly = False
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
        Me.txtColC2.Location = New System.Drawing.Point(210, 58)
        Me.txtColC2.MaxLength = 20
        Me.txtColC2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC2.MustBe = False
        Me.txtColC2.Name = "txtColC2"
        Me.txtColC2.ObjectJpName = ""
        Me.txtColC2.Size = New System.Drawing.Size(150, 19)
        Me.txtColC2.TabIndex = 202
        Me.txtColC2.Tag = "txtColC"
        Me.txtColC2.Text = ""
        Me.txtColC2.TextMode = 0
        Me.txtColC2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC2.ZenkakuOnly = False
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
        Me.txtColC1.Location = New System.Drawing.Point(210, 39)
        Me.txtColC1.MaxLength = 20
        Me.txtColC1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC1.MustBe = False
        Me.txtColC1.Name = "txtColC1"
        Me.txtColC1.ObjectJpName = ""
        Me.txtColC1.Size = New System.Drawing.Size(150, 19)
        Me.txtColC1.TabIndex = 102
        Me.txtColC1.Tag = "txtColC"
        Me.txtColC1.Text = ""
        Me.txtColC1.TextMode = 0
        Me.txtColC1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC1.ZenkakuOnly = False
        '
        'ScrollBar
        '
        Me.ScrollBar.BackColor = System.Drawing.SystemColors.Control
        Me.ScrollBar.LargeChange = 1
        Me.ScrollBar.Location = New System.Drawing.Point(360, 18)
        Me.ScrollBar.Minimum = 1
        Me.ScrollBar.Name = "ScrollBar"
        Me.ScrollBar.Size = New System.Drawing.Size(20, 222)
        Me.ScrollBar.TabIndex = 364
        Me.ScrollBar.TabStop = True
        Me.ScrollBar.Value = 1
        Me.ScrollBar.Visible = False
        '
        'lblColC
        '
        Me.lblColC.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColC.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColC.Location = New System.Drawing.Point(210, 18)
        Me.lblColC.Name = "lblColC"
        Me.lblColC.Size = New System.Drawing.Size(150, 21)
        Me.lblColC.TabIndex = 254
        Me.lblColC.Text = "企画括り番号"
        Me.lblColC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColB
        '
        Me.lblColB.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColB.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColB.Location = New System.Drawing.Point(59, 18)
        Me.lblColB.Name = "lblColB"
        Me.lblColB.Size = New System.Drawing.Size(150, 21)
        Me.lblColB.TabIndex = 253
        Me.lblColB.Text = "受信日時"
        Me.lblColB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.txtColB1.Location = New System.Drawing.Point(59, 39)
        Me.txtColB1.MaxLength = 20
        Me.txtColB1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB1.MustBe = False
        Me.txtColB1.Name = "txtColB1"
        Me.txtColB1.ObjectJpName = ""
        Me.txtColB1.Size = New System.Drawing.Size(150, 19)
        Me.txtColB1.TabIndex = 101
        Me.txtColB1.Tag = "txtColB"
        Me.txtColB1.Text = "8888-88-88 88:88:88"
        Me.txtColB1.TextMode = 0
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
        Me.txtColB10.Location = New System.Drawing.Point(59, 210)
        Me.txtColB10.MaxLength = 20
        Me.txtColB10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB10.MustBe = False
        Me.txtColB10.Name = "txtColB10"
        Me.txtColB10.ObjectJpName = ""
        Me.txtColB10.Size = New System.Drawing.Size(150, 19)
        Me.txtColB10.TabIndex = 1001
        Me.txtColB10.Tag = "txtColB"
        Me.txtColB10.Text = ""
        Me.txtColB10.TextMode = 0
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
        Me.txtColB9.Location = New System.Drawing.Point(59, 191)
        Me.txtColB9.MaxLength = 20
        Me.txtColB9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB9.MustBe = False
        Me.txtColB9.Name = "txtColB9"
        Me.txtColB9.ObjectJpName = ""
        Me.txtColB9.Size = New System.Drawing.Size(150, 19)
        Me.txtColB9.TabIndex = 901
        Me.txtColB9.Tag = "txtColB"
        Me.txtColB9.Text = ""
        Me.txtColB9.TextMode = 0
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
        Me.txtColB8.Location = New System.Drawing.Point(59, 172)
        Me.txtColB8.MaxLength = 20
        Me.txtColB8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB8.MustBe = False
        Me.txtColB8.Name = "txtColB8"
        Me.txtColB8.ObjectJpName = ""
        Me.txtColB8.Size = New System.Drawing.Size(150, 19)
        Me.txtColB8.TabIndex = 801
        Me.txtColB8.Tag = "txtColB"
        Me.txtColB8.Text = ""
        Me.txtColB8.TextMode = 0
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
        Me.txtColB7.Location = New System.Drawing.Point(59, 153)
        Me.txtColB7.MaxLength = 20
        Me.txtColB7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB7.MustBe = False
        Me.txtColB7.Name = "txtColB7"
        Me.txtColB7.ObjectJpName = ""
        Me.txtColB7.Size = New System.Drawing.Size(150, 19)
        Me.txtColB7.TabIndex = 701
        Me.txtColB7.Tag = "txtColB"
        Me.txtColB7.Text = ""
        Me.txtColB7.TextMode = 0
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
        Me.txtColB6.Location = New System.Drawing.Point(59, 134)
        Me.txtColB6.MaxLength = 20
        Me.txtColB6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB6.MustBe = False
        Me.txtColB6.Name = "txtColB6"
        Me.txtColB6.ObjectJpName = ""
        Me.txtColB6.Size = New System.Drawing.Size(150, 19)
        Me.txtColB6.TabIndex = 601
        Me.txtColB6.Tag = "txtColB"
        Me.txtColB6.Text = ""
        Me.txtColB6.TextMode = 0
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
        Me.txtColB5.Location = New System.Drawing.Point(59, 115)
        Me.txtColB5.MaxLength = 20
        Me.txtColB5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB5.MustBe = False
        Me.txtColB5.Name = "txtColB5"
        Me.txtColB5.ObjectJpName = ""
        Me.txtColB5.Size = New System.Drawing.Size(150, 19)
        Me.txtColB5.TabIndex = 501
        Me.txtColB5.Tag = "txtColB"
        Me.txtColB5.Text = ""
        Me.txtColB5.TextMode = 0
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
        Me.txtColB4.Location = New System.Drawing.Point(59, 96)
        Me.txtColB4.MaxLength = 20
        Me.txtColB4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB4.MustBe = False
        Me.txtColB4.Name = "txtColB4"
        Me.txtColB4.ObjectJpName = ""
        Me.txtColB4.Size = New System.Drawing.Size(150, 19)
        Me.txtColB4.TabIndex = 401
        Me.txtColB4.Tag = "txtColB"
        Me.txtColB4.Text = ""
        Me.txtColB4.TextMode = 0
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
        Me.txtColB2.Location = New System.Drawing.Point(59, 58)
        Me.txtColB2.MaxLength = 20
        Me.txtColB2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB2.MustBe = False
        Me.txtColB2.Name = "txtColB2"
        Me.txtColB2.ObjectJpName = ""
        Me.txtColB2.Size = New System.Drawing.Size(150, 19)
        Me.txtColB2.TabIndex = 201
        Me.txtColB2.Tag = "txtColB"
        Me.txtColB2.Text = ""
        Me.txtColB2.TextMode = 0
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
        Me.txtColB3.Location = New System.Drawing.Point(59, 77)
        Me.txtColB3.MaxLength = 20
        Me.txtColB3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB3.MustBe = False
        Me.txtColB3.Name = "txtColB3"
        Me.txtColB3.ObjectJpName = ""
        Me.txtColB3.Size = New System.Drawing.Size(150, 19)
        Me.txtColB3.TabIndex = 301
        Me.txtColB3.Tag = "txtColB"
        Me.txtColB3.Text = ""
        Me.txtColB3.TextMode = 0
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
        Me.txtColA1.Location = New System.Drawing.Point(59, 39)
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
        Me.txtColA1.TextMode = 0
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
        Me.txtColA10.Location = New System.Drawing.Point(59, 210)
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
        Me.txtColA10.TextMode = 0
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
        Me.txtColA9.Location = New System.Drawing.Point(59, 191)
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
        Me.txtColA9.TextMode = 0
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
        Me.txtColA8.Location = New System.Drawing.Point(59, 172)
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
        Me.txtColA8.TextMode = 0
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
        Me.txtColA7.Location = New System.Drawing.Point(59, 153)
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
        Me.txtColA7.TextMode = 0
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
        Me.txtColA6.Location = New System.Drawing.Point(59, 134)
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
        Me.txtColA6.TextMode = 0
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
        Me.txtColA5.Location = New System.Drawing.Point(59, 115)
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
        Me.txtColA5.TextMode = 0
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
        Me.txtColA4.Location = New System.Drawing.Point(59, 96)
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
        Me.txtColA4.TextMode = 0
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
        Me.txtColA2.Location = New System.Drawing.Point(59, 58)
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
        Me.txtColA2.TextMode = 0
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
        Me.txtColA3.Location = New System.Drawing.Point(59, 77)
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
        Me.txtColA3.TextMode = 0
        Me.txtColA3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA3.ZenkakuOnly = False
        '
        'FrmOrderObmebexUpload
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(614, 468)
        Me.Controls.Add(Me.ctlGamen)
        Me.Controls.Add(Me.ctlToolBer_Exit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmOrderObmebexUpload"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "一覧画面"
        Me.ctlGamen.ResumeLayout(False)
        Me.grpFileOut.ResumeLayout(False)
        Me.grpList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
