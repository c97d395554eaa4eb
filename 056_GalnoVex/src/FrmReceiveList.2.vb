Option Explicit On 

Imports System.Windows.Forms.ToolBar
Imports System.Windows.Forms.ToolBarButton

Imports WeldeVio.TextBoxExt
Imports WeldeVio.ComboBoxExt
Imports WeldeVio.CheckBoxExt
Imports WeldeVio.DataGridExt
Imports System.Drawing.Printing

Partial Public Class FrmReceiveList
    Inherits Form

#Region " Windows フォーム デザイナで生成されたコード "

    '---------------------------------------------------------------------------------------------------
    ' 　機能：コンポーネント デザイナをサポートするためのメソッド。 
    '　　　　　このメソッドの内容をコード エディタで変更しないでください。
    '　　引数：なし
    '　　戻値：なし
    '---------------------------------------------------------------------------------------------------
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmReceiveList))
        Me.btnFileOutput = New System.Windows.Forms.Button
        Me.cboWhere2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.chkColA1 = New System.Windows.Forms.CheckBox
        Me.chkColA10 = New System.Windows.Forms.CheckBox
        Me.chkColA2 = New System.Windows.Forms.CheckBox
        Me.chkColA3 = New System.Windows.Forms.CheckBox
        Me.chkColA4 = New System.Windows.Forms.CheckBox
        Me.chkColA5 = New System.Windows.Forms.CheckBox
        Me.chkColA6 = New System.Windows.Forms.CheckBox
        Me.chkColA7 = New System.Windows.Forms.CheckBox
        Me.chkColA8 = New System.Windows.Forms.CheckBox
        Me.chkColA9 = New System.Windows.Forms.CheckBox
        Me.ctlGamen = New System.Windows.Forms.Panel
        Me.grpFileOutput = New System.Windows.Forms.GroupBox
        Me.txtOutPath = New System.Windows.Forms.TextBox
        Me.lblPath = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.picBefore = New System.Windows.Forms.PictureBox
        Me.lblPaging = New System.Windows.Forms.Label
        Me.txtPageNow = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.picNext = New System.Windows.Forms.PictureBox
        Me.txtPageMax = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.grpWhereAdd = New System.Windows.Forms.GroupBox
        Me.lblWhere2 = New System.Windows.Forms.Label
        Me.lblWhere1 = New System.Windows.Forms.Label
        Me.grpList = New System.Windows.Forms.GroupBox
        Me.txtColF10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColF1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColE1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColD1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColC1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtColB1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblColF = New System.Windows.Forms.Label
        Me.lblColE = New System.Windows.Forms.Label
        Me.lblColD = New System.Windows.Forms.Label
        Me.lblColC = New System.Windows.Forms.Label
        Me.lblColB = New System.Windows.Forms.Label
        Me.lblColA = New System.Windows.Forms.Label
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
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBer_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctlToolBer2 = New System.Windows.Forms.ToolBar
        Me.toolbtnAllCheck = New System.Windows.Forms.ToolBarButton
        Me.toolbtnAllClear = New System.Windows.Forms.ToolBarButton
        Me.ctlToolBer1 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.ctlGamen.SuspendLayout()
        Me.grpFileOutput.SuspendLayout()
        Me.grpWhereAdd.SuspendLayout()
        Me.grpList.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnFileOutput
        '
        Me.btnFileOutput.BackColor = System.Drawing.SystemColors.Control
        Me.btnFileOutput.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnFileOutput.Location = New System.Drawing.Point(504, 18)
        Me.btnFileOutput.Name = "btnFileOutput"
        Me.btnFileOutput.Size = New System.Drawing.Size(144, 22)
        Me.btnFileOutput.TabIndex = 247
        Me.btnFileOutput.Text = "ファイル出力"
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
        Me.cboWhere2.Location = New System.Drawing.Point(222, 40)
        Me.cboWhere2.MaxLength = 20
        Me.cboWhere2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere2.MustBe = False
        Me.cboWhere2.Name = "cboWhere2"
        Me.cboWhere2.ObjectJpName = ""
        Me.cboWhere2.PressSearchMode = 0
        Me.cboWhere2.Size = New System.Drawing.Size(144, 21)
        Me.cboWhere2.SplitChr = ""
        Me.cboWhere2.SplitMode = 0
        Me.cboWhere2.TabIndex = 2001
        Me.cboWhere2.TextMode = 0
        Me.cboWhere2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere2.ZenkakuOnly = False
        '
        'cboWhere1
        '
        Me.cboWhere1.AllowLower = False
        Me.cboWhere1.AllowNumber = False
        Me.cboWhere1.AllowUpper = False
        Me.cboWhere1.DecimalPlace = 0
        Me.cboWhere1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboWhere1.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.cboWhere1.ForeColor = System.Drawing.Color.Black
        Me.cboWhere1.FormatText = "###,###,###.##"
        Me.cboWhere1.Fraction_Mode = False
        Me.cboWhere1.FractionType = 1
        Me.cboWhere1.HankakuOnly = False
        Me.cboWhere1.HighlightText = True
        Me.cboWhere1.ItemHeight = 13
        Me.cboWhere1.Items.AddRange(New Object() {"", "不一致あり", "正常"})
        Me.cboWhere1.Location = New System.Drawing.Point(36, 40)
        Me.cboWhere1.MaxLength = 20
        Me.cboWhere1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.cboWhere1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.cboWhere1.MustBe = False
        Me.cboWhere1.Name = "cboWhere1"
        Me.cboWhere1.ObjectJpName = ""
        Me.cboWhere1.PressSearchMode = 0
        Me.cboWhere1.Size = New System.Drawing.Size(144, 21)
        Me.cboWhere1.SplitChr = ":"
        Me.cboWhere1.SplitMode = 0
        Me.cboWhere1.TabIndex = 2005
        Me.cboWhere1.TextMode = 0
        Me.cboWhere1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere1.ZenkakuOnly = False
        '
        'chkColA1
        '
        Me.chkColA1.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA1.Location = New System.Drawing.Point(20, 48)
        Me.chkColA1.Name = "chkColA1"
        Me.chkColA1.Size = New System.Drawing.Size(34, 19)
        Me.chkColA1.TabIndex = 248
        Me.chkColA1.Tag = "chkColA"
        '
        'chkColA10
        '
        Me.chkColA10.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA10.Location = New System.Drawing.Point(20, 210)
        Me.chkColA10.Name = "chkColA10"
        Me.chkColA10.Size = New System.Drawing.Size(34, 19)
        Me.chkColA10.TabIndex = 1658
        Me.chkColA10.Tag = "chkColA"
        '
        'chkColA2
        '
        Me.chkColA2.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA2.Location = New System.Drawing.Point(20, 64)
        Me.chkColA2.Name = "chkColA2"
        Me.chkColA2.Size = New System.Drawing.Size(34, 19)
        Me.chkColA2.TabIndex = 1650
        Me.chkColA2.Tag = "chkColA"
        '
        'chkColA3
        '
        Me.chkColA3.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA3.Location = New System.Drawing.Point(20, 82)
        Me.chkColA3.Name = "chkColA3"
        Me.chkColA3.Size = New System.Drawing.Size(34, 19)
        Me.chkColA3.TabIndex = 1651
        Me.chkColA3.Tag = "chkColA"
        '
        'chkColA4
        '
        Me.chkColA4.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA4.Location = New System.Drawing.Point(20, 100)
        Me.chkColA4.Name = "chkColA4"
        Me.chkColA4.Size = New System.Drawing.Size(34, 19)
        Me.chkColA4.TabIndex = 1652
        Me.chkColA4.Tag = "chkColA"
        '
        'chkColA5
        '
        Me.chkColA5.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA5.Location = New System.Drawing.Point(20, 118)
        Me.chkColA5.Name = "chkColA5"
        Me.chkColA5.Size = New System.Drawing.Size(34, 19)
        Me.chkColA5.TabIndex = 1653
        Me.chkColA5.Tag = "chkColA"
        '
        'chkColA6
        '
        Me.chkColA6.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA6.Location = New System.Drawing.Point(20, 136)
        Me.chkColA6.Name = "chkColA6"
        Me.chkColA6.Size = New System.Drawing.Size(34, 19)
        Me.chkColA6.TabIndex = 1654
        Me.chkColA6.Tag = "chkColA"
        '
        'chkColA7
        '
        Me.chkColA7.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA7.Location = New System.Drawing.Point(20, 154)
        Me.chkColA7.Name = "chkColA7"
        Me.chkColA7.Size = New System.Drawing.Size(34, 19)
        Me.chkColA7.TabIndex = 1655
        Me.chkColA7.Tag = "chkColA"
        '
        'chkColA8
        '
        Me.chkColA8.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA8.Location = New System.Drawing.Point(20, 174)
        Me.chkColA8.Name = "chkColA8"
        Me.chkColA8.Size = New System.Drawing.Size(34, 19)
        Me.chkColA8.TabIndex = 1656
        Me.chkColA8.Tag = "chkColA"
        '
        'chkColA9
        '
        Me.chkColA9.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkColA9.Location = New System.Drawing.Point(20, 192)
        Me.chkColA9.Name = "chkColA9"
        Me.chkColA9.Size = New System.Drawing.Size(34, 19)
        Me.chkColA9.TabIndex = 1657
        Me.chkColA9.Tag = "chkColA"
        '
        'ctlGamen
        '
        Me.ctlGamen.BackColor = System.Drawing.Color.Transparent
        Me.ctlGamen.BackgroundImage = CType(resources.GetObject("ctlGamen.BackgroundImage"), System.Drawing.Image)
        Me.ctlGamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlGamen.Controls.Add(Me.grpFileOutput)
        Me.ctlGamen.Controls.Add(Me.picBefore)
        Me.ctlGamen.Controls.Add(Me.lblPaging)
        Me.ctlGamen.Controls.Add(Me.txtPageNow)
        Me.ctlGamen.Controls.Add(Me.picNext)
        Me.ctlGamen.Controls.Add(Me.txtPageMax)
        Me.ctlGamen.Controls.Add(Me.grpWhereAdd)
        Me.ctlGamen.Controls.Add(Me.grpList)
        Me.ctlGamen.Location = New System.Drawing.Point(-8, 56)
        Me.ctlGamen.Name = "ctlGamen"
        Me.ctlGamen.Size = New System.Drawing.Size(1056, 600)
        Me.ctlGamen.TabIndex = 11
        '
        'grpFileOutput
        '
        Me.grpFileOutput.Controls.Add(Me.btnFileOutput)
        Me.grpFileOutput.Controls.Add(Me.txtOutPath)
        Me.grpFileOutput.Controls.Add(Me.lblPath)
        Me.grpFileOutput.Controls.Add(Me.LinkLabel1)
        Me.grpFileOutput.Location = New System.Drawing.Point(24, 430)
        Me.grpFileOutput.Name = "grpFileOutput"
        Me.grpFileOutput.Size = New System.Drawing.Size(660, 56)
        Me.grpFileOutput.TabIndex = 247
        Me.grpFileOutput.TabStop = False
        '
        'txtOutPath
        '
        Me.txtOutPath.Location = New System.Drawing.Point(102, 20)
        Me.txtOutPath.MaxLength = 250
        Me.txtOutPath.Name = "txtOutPath"
        Me.txtOutPath.Size = New System.Drawing.Size(352, 19)
        Me.txtOutPath.TabIndex = 245
        Me.txtOutPath.Text = "c:\"
        '
        'lblPath
        '
        Me.lblPath.BackColor = System.Drawing.Color.Transparent
        Me.lblPath.Location = New System.Drawing.Point(16, 24)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(84, 16)
        Me.lblPath.TabIndex = 244
        Me.lblPath.Text = "ファイル出力パス"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(460, 23)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(40, 16)
        Me.LinkLabel1.TabIndex = 246
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "参照"
        '
        'picBefore
        '
        Me.picBefore.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picBefore.Image = CType(resources.GetObject("picBefore.Image"), System.Drawing.Image)
        Me.picBefore.Location = New System.Drawing.Point(522, 134)
        Me.picBefore.Name = "picBefore"
        Me.picBefore.Size = New System.Drawing.Size(32, 16)
        Me.picBefore.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picBefore.TabIndex = 243
        Me.picBefore.TabStop = False
        Me.picBefore.Visible = False
        '
        'lblPaging
        '
        Me.lblPaging.Location = New System.Drawing.Point(594, 134)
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
        Me.txtPageNow.Location = New System.Drawing.Point(562, 134)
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
        Me.picNext.Location = New System.Drawing.Point(650, 134)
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
        Me.txtPageMax.Location = New System.Drawing.Point(610, 134)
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
        'grpWhereAdd
        '
        Me.grpWhereAdd.Controls.Add(Me.lblWhere2)
        Me.grpWhereAdd.Controls.Add(Me.cboWhere2)
        Me.grpWhereAdd.Controls.Add(Me.lblWhere1)
        Me.grpWhereAdd.Controls.Add(Me.cboWhere1)
        Me.grpWhereAdd.Enabled = False
        Me.grpWhereAdd.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.grpWhereAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grpWhereAdd.Location = New System.Drawing.Point(24, 24)
        Me.grpWhereAdd.Name = "grpWhereAdd"
        Me.grpWhereAdd.Size = New System.Drawing.Size(660, 80)
        Me.grpWhereAdd.TabIndex = 237
        Me.grpWhereAdd.TabStop = False
        Me.grpWhereAdd.Text = "検索条件"
        '
        'lblWhere2
        '
        Me.lblWhere2.Location = New System.Drawing.Point(206, 16)
        Me.lblWhere2.Name = "lblWhere2"
        Me.lblWhere2.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere2.TabIndex = 1
        Me.lblWhere2.Text = "受信日時"
        Me.lblWhere2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWhere1
        '
        Me.lblWhere1.BackColor = System.Drawing.Color.Transparent
        Me.lblWhere1.Font = New System.Drawing.Font("MS UI Gothic", 10.0!)
        Me.lblWhere1.Location = New System.Drawing.Point(20, 16)
        Me.lblWhere1.Name = "lblWhere1"
        Me.lblWhere1.Size = New System.Drawing.Size(140, 23)
        Me.lblWhere1.TabIndex = 9
        Me.lblWhere1.Text = "状態"
        Me.lblWhere1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpList
        '
        Me.grpList.BackColor = System.Drawing.Color.Transparent
        Me.grpList.Controls.Add(Me.chkColA10)
        Me.grpList.Controls.Add(Me.chkColA9)
        Me.grpList.Controls.Add(Me.chkColA8)
        Me.grpList.Controls.Add(Me.chkColA7)
        Me.grpList.Controls.Add(Me.chkColA6)
        Me.grpList.Controls.Add(Me.chkColA5)
        Me.grpList.Controls.Add(Me.chkColA4)
        Me.grpList.Controls.Add(Me.chkColA3)
        Me.grpList.Controls.Add(Me.chkColA2)
        Me.grpList.Controls.Add(Me.txtColF10)
        Me.grpList.Controls.Add(Me.txtColE10)
        Me.grpList.Controls.Add(Me.txtColD10)
        Me.grpList.Controls.Add(Me.txtColC10)
        Me.grpList.Controls.Add(Me.txtColB10)
        Me.grpList.Controls.Add(Me.txtColF9)
        Me.grpList.Controls.Add(Me.txtColE9)
        Me.grpList.Controls.Add(Me.txtColD9)
        Me.grpList.Controls.Add(Me.txtColC9)
        Me.grpList.Controls.Add(Me.txtColB9)
        Me.grpList.Controls.Add(Me.txtColF8)
        Me.grpList.Controls.Add(Me.txtColE8)
        Me.grpList.Controls.Add(Me.txtColD8)
        Me.grpList.Controls.Add(Me.txtColC8)
        Me.grpList.Controls.Add(Me.txtColB8)
        Me.grpList.Controls.Add(Me.txtColF7)
        Me.grpList.Controls.Add(Me.txtColE7)
        Me.grpList.Controls.Add(Me.txtColD7)
        Me.grpList.Controls.Add(Me.txtColC7)
        Me.grpList.Controls.Add(Me.txtColB7)
        Me.grpList.Controls.Add(Me.txtColF6)
        Me.grpList.Controls.Add(Me.txtColE6)
        Me.grpList.Controls.Add(Me.txtColD6)
        Me.grpList.Controls.Add(Me.txtColC6)
        Me.grpList.Controls.Add(Me.txtColB6)
        Me.grpList.Controls.Add(Me.txtColF5)
        Me.grpList.Controls.Add(Me.txtColE5)
        Me.grpList.Controls.Add(Me.txtColD5)
        Me.grpList.Controls.Add(Me.txtColC5)
        Me.grpList.Controls.Add(Me.txtColB5)
        Me.grpList.Controls.Add(Me.txtColF4)
        Me.grpList.Controls.Add(Me.txtColE4)
        Me.grpList.Controls.Add(Me.txtColD4)
        Me.grpList.Controls.Add(Me.txtColC4)
        Me.grpList.Controls.Add(Me.txtColB4)
        Me.grpList.Controls.Add(Me.txtColF3)
        Me.grpList.Controls.Add(Me.txtColE3)
        Me.grpList.Controls.Add(Me.txtColD3)
        Me.grpList.Controls.Add(Me.txtColC3)
        Me.grpList.Controls.Add(Me.txtColB3)
        Me.grpList.Controls.Add(Me.txtColF2)
        Me.grpList.Controls.Add(Me.txtColE2)
        Me.grpList.Controls.Add(Me.txtColD2)
        Me.grpList.Controls.Add(Me.txtColC2)
        Me.grpList.Controls.Add(Me.txtColB2)
        Me.grpList.Controls.Add(Me.txtColF1)
        Me.grpList.Controls.Add(Me.txtColE1)
        Me.grpList.Controls.Add(Me.txtColD1)
        Me.grpList.Controls.Add(Me.txtColC1)
        Me.grpList.Controls.Add(Me.txtColB1)
        Me.grpList.Controls.Add(Me.lblColF)
        Me.grpList.Controls.Add(Me.lblColE)
        Me.grpList.Controls.Add(Me.lblColD)
        Me.grpList.Controls.Add(Me.lblColC)
        Me.grpList.Controls.Add(Me.lblColB)
        Me.grpList.Controls.Add(Me.lblColA)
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
        Me.grpList.Controls.Add(Me.chkColA1)
        Me.grpList.Enabled = False
        Me.grpList.Location = New System.Drawing.Point(24, 156)
        Me.grpList.Name = "grpList"
        Me.grpList.Size = New System.Drawing.Size(660, 252)
        Me.grpList.TabIndex = 236
        Me.grpList.TabStop = False
        Me.grpList.Text = "売上一覧"
        '
        'txtColF10
        '
        Me.txtColF10.AllowLower = False
        Me.txtColF10.AllowNumber = False
        Me.txtColF10.AllowUpper = False
        Me.txtColF10.DecimalPlace = 0
        Me.txtColF10.FormatText = "###,###,###.##"
        Me.txtColF10.FractionMode = False
        Me.txtColF10.FractionType = 1
        Me.txtColF10.HankakuOnly = False
        Me.txtColF10.HighlightText = True
        Me.txtColF10.Location = New System.Drawing.Point(530, 208)
        Me.txtColF10.MaxLength = 20
        Me.txtColF10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF10.MustBe = False
        Me.txtColF10.Name = "txtColF10"
        Me.txtColF10.ObjectJpName = ""
        Me.txtColF10.Size = New System.Drawing.Size(104, 19)
        Me.txtColF10.TabIndex = 1609
        Me.txtColF10.Tag = "txtColF"
        Me.txtColF10.Text = ""
        Me.txtColF10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF10.TextMode = 0
        Me.txtColF10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF10.ZenkakuOnly = False
        '
        'txtColE10
        '
        Me.txtColE10.AllowLower = False
        Me.txtColE10.AllowNumber = False
        Me.txtColE10.AllowUpper = False
        Me.txtColE10.DecimalPlace = 0
        Me.txtColE10.FormatText = "###,###,###.##"
        Me.txtColE10.FractionMode = False
        Me.txtColE10.FractionType = 1
        Me.txtColE10.HankakuOnly = False
        Me.txtColE10.HighlightText = True
        Me.txtColE10.Location = New System.Drawing.Point(406, 208)
        Me.txtColE10.MaxLength = 20
        Me.txtColE10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE10.MustBe = False
        Me.txtColE10.Name = "txtColE10"
        Me.txtColE10.ObjectJpName = ""
        Me.txtColE10.Size = New System.Drawing.Size(126, 19)
        Me.txtColE10.TabIndex = 1608
        Me.txtColE10.Tag = "txtColE"
        Me.txtColE10.Text = ""
        Me.txtColE10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE10.TextMode = 0
        Me.txtColE10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE10.ZenkakuOnly = False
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
        Me.txtColD10.Location = New System.Drawing.Point(282, 208)
        Me.txtColD10.MaxLength = 20
        Me.txtColD10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD10.MustBe = False
        Me.txtColD10.Name = "txtColD10"
        Me.txtColD10.ObjectJpName = ""
        Me.txtColD10.Size = New System.Drawing.Size(126, 19)
        Me.txtColD10.TabIndex = 1607
        Me.txtColD10.Tag = "txtColD"
        Me.txtColD10.Text = ""
        Me.txtColD10.TextMode = 0
        Me.txtColD10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD10.ZenkakuOnly = False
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
        Me.txtColC10.Location = New System.Drawing.Point(180, 208)
        Me.txtColC10.MaxLength = 20
        Me.txtColC10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC10.MustBe = False
        Me.txtColC10.Name = "txtColC10"
        Me.txtColC10.ObjectJpName = ""
        Me.txtColC10.Size = New System.Drawing.Size(104, 19)
        Me.txtColC10.TabIndex = 1606
        Me.txtColC10.Tag = "txtColC"
        Me.txtColC10.Text = ""
        Me.txtColC10.TextMode = 0
        Me.txtColC10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC10.ZenkakuOnly = False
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
        Me.txtColB10.Location = New System.Drawing.Point(56, 208)
        Me.txtColB10.MaxLength = 20
        Me.txtColB10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB10.MustBe = False
        Me.txtColB10.Name = "txtColB10"
        Me.txtColB10.ObjectJpName = ""
        Me.txtColB10.Size = New System.Drawing.Size(126, 19)
        Me.txtColB10.TabIndex = 1605
        Me.txtColB10.Tag = "txtColB"
        Me.txtColB10.Text = ""
        Me.txtColB10.TextMode = 0
        Me.txtColB10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB10.ZenkakuOnly = False
        '
        'txtColF9
        '
        Me.txtColF9.AllowLower = False
        Me.txtColF9.AllowNumber = False
        Me.txtColF9.AllowUpper = False
        Me.txtColF9.DecimalPlace = 0
        Me.txtColF9.FormatText = "###,###,###.##"
        Me.txtColF9.FractionMode = False
        Me.txtColF9.FractionType = 1
        Me.txtColF9.HankakuOnly = False
        Me.txtColF9.HighlightText = True
        Me.txtColF9.Location = New System.Drawing.Point(530, 190)
        Me.txtColF9.MaxLength = 20
        Me.txtColF9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF9.MustBe = False
        Me.txtColF9.Name = "txtColF9"
        Me.txtColF9.ObjectJpName = ""
        Me.txtColF9.Size = New System.Drawing.Size(104, 19)
        Me.txtColF9.TabIndex = 1601
        Me.txtColF9.Tag = "txtColF"
        Me.txtColF9.Text = ""
        Me.txtColF9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF9.TextMode = 0
        Me.txtColF9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF9.ZenkakuOnly = False
        '
        'txtColE9
        '
        Me.txtColE9.AllowLower = False
        Me.txtColE9.AllowNumber = False
        Me.txtColE9.AllowUpper = False
        Me.txtColE9.DecimalPlace = 0
        Me.txtColE9.FormatText = "###,###,###.##"
        Me.txtColE9.FractionMode = False
        Me.txtColE9.FractionType = 1
        Me.txtColE9.HankakuOnly = False
        Me.txtColE9.HighlightText = True
        Me.txtColE9.Location = New System.Drawing.Point(406, 190)
        Me.txtColE9.MaxLength = 20
        Me.txtColE9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE9.MustBe = False
        Me.txtColE9.Name = "txtColE9"
        Me.txtColE9.ObjectJpName = ""
        Me.txtColE9.Size = New System.Drawing.Size(126, 19)
        Me.txtColE9.TabIndex = 1600
        Me.txtColE9.Tag = "txtColE"
        Me.txtColE9.Text = ""
        Me.txtColE9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE9.TextMode = 0
        Me.txtColE9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE9.ZenkakuOnly = False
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
        Me.txtColD9.Location = New System.Drawing.Point(282, 190)
        Me.txtColD9.MaxLength = 20
        Me.txtColD9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD9.MustBe = False
        Me.txtColD9.Name = "txtColD9"
        Me.txtColD9.ObjectJpName = ""
        Me.txtColD9.Size = New System.Drawing.Size(126, 19)
        Me.txtColD9.TabIndex = 1599
        Me.txtColD9.Tag = "txtColD"
        Me.txtColD9.Text = ""
        Me.txtColD9.TextMode = 0
        Me.txtColD9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD9.ZenkakuOnly = False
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
        Me.txtColC9.Location = New System.Drawing.Point(180, 190)
        Me.txtColC9.MaxLength = 20
        Me.txtColC9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC9.MustBe = False
        Me.txtColC9.Name = "txtColC9"
        Me.txtColC9.ObjectJpName = ""
        Me.txtColC9.Size = New System.Drawing.Size(104, 19)
        Me.txtColC9.TabIndex = 1598
        Me.txtColC9.Tag = "txtColC"
        Me.txtColC9.Text = ""
        Me.txtColC9.TextMode = 0
        Me.txtColC9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC9.ZenkakuOnly = False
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
        Me.txtColB9.Location = New System.Drawing.Point(56, 190)
        Me.txtColB9.MaxLength = 20
        Me.txtColB9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB9.MustBe = False
        Me.txtColB9.Name = "txtColB9"
        Me.txtColB9.ObjectJpName = ""
        Me.txtColB9.Size = New System.Drawing.Size(126, 19)
        Me.txtColB9.TabIndex = 1597
        Me.txtColB9.Tag = "txtColB"
        Me.txtColB9.Text = ""
        Me.txtColB9.TextMode = 0
        Me.txtColB9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB9.ZenkakuOnly = False
        '
        'txtColF8
        '
        Me.txtColF8.AllowLower = False
        Me.txtColF8.AllowNumber = False
        Me.txtColF8.AllowUpper = False
        Me.txtColF8.DecimalPlace = 0
        Me.txtColF8.FormatText = "###,###,###.##"
        Me.txtColF8.FractionMode = False
        Me.txtColF8.FractionType = 1
        Me.txtColF8.HankakuOnly = False
        Me.txtColF8.HighlightText = True
        Me.txtColF8.Location = New System.Drawing.Point(530, 172)
        Me.txtColF8.MaxLength = 20
        Me.txtColF8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF8.MustBe = False
        Me.txtColF8.Name = "txtColF8"
        Me.txtColF8.ObjectJpName = ""
        Me.txtColF8.Size = New System.Drawing.Size(104, 19)
        Me.txtColF8.TabIndex = 1593
        Me.txtColF8.Tag = "txtColF"
        Me.txtColF8.Text = ""
        Me.txtColF8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF8.TextMode = 0
        Me.txtColF8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF8.ZenkakuOnly = False
        '
        'txtColE8
        '
        Me.txtColE8.AllowLower = False
        Me.txtColE8.AllowNumber = False
        Me.txtColE8.AllowUpper = False
        Me.txtColE8.DecimalPlace = 0
        Me.txtColE8.FormatText = "###,###,###.##"
        Me.txtColE8.FractionMode = False
        Me.txtColE8.FractionType = 1
        Me.txtColE8.HankakuOnly = False
        Me.txtColE8.HighlightText = True
        Me.txtColE8.Location = New System.Drawing.Point(406, 172)
        Me.txtColE8.MaxLength = 20
        Me.txtColE8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE8.MustBe = False
        Me.txtColE8.Name = "txtColE8"
        Me.txtColE8.ObjectJpName = ""
        Me.txtColE8.Size = New System.Drawing.Size(126, 19)
        Me.txtColE8.TabIndex = 1592
        Me.txtColE8.Tag = "txtColE"
        Me.txtColE8.Text = ""
        Me.txtColE8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE8.TextMode = 0
        Me.txtColE8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE8.ZenkakuOnly = False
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
        Me.txtColD8.Location = New System.Drawing.Point(282, 172)
        Me.txtColD8.MaxLength = 20
        Me.txtColD8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD8.MustBe = False
        Me.txtColD8.Name = "txtColD8"
        Me.txtColD8.ObjectJpName = ""
        Me.txtColD8.Size = New System.Drawing.Size(126, 19)
        Me.txtColD8.TabIndex = 1591
        Me.txtColD8.Tag = "txtColD"
        Me.txtColD8.Text = ""
        Me.txtColD8.TextMode = 0
        Me.txtColD8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD8.ZenkakuOnly = False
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
        Me.txtColC8.Location = New System.Drawing.Point(180, 172)
        Me.txtColC8.MaxLength = 20
        Me.txtColC8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC8.MustBe = False
        Me.txtColC8.Name = "txtColC8"
        Me.txtColC8.ObjectJpName = ""
        Me.txtColC8.Size = New System.Drawing.Size(104, 19)
        Me.txtColC8.TabIndex = 1590
        Me.txtColC8.Tag = "txtColC"
        Me.txtColC8.Text = ""
        Me.txtColC8.TextMode = 0
        Me.txtColC8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC8.ZenkakuOnly = False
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
        Me.txtColB8.Location = New System.Drawing.Point(56, 172)
        Me.txtColB8.MaxLength = 20
        Me.txtColB8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB8.MustBe = False
        Me.txtColB8.Name = "txtColB8"
        Me.txtColB8.ObjectJpName = ""
        Me.txtColB8.Size = New System.Drawing.Size(126, 19)
        Me.txtColB8.TabIndex = 1589
        Me.txtColB8.Tag = "txtColB"
        Me.txtColB8.Text = ""
        Me.txtColB8.TextMode = 0
        Me.txtColB8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB8.ZenkakuOnly = False
        '
        'txtColF7
        '
        Me.txtColF7.AllowLower = False
        Me.txtColF7.AllowNumber = False
        Me.txtColF7.AllowUpper = False
        Me.txtColF7.DecimalPlace = 0
        Me.txtColF7.FormatText = "###,###,###.##"
        Me.txtColF7.FractionMode = False
        Me.txtColF7.FractionType = 1
        Me.txtColF7.HankakuOnly = False
        Me.txtColF7.HighlightText = True
        Me.txtColF7.Location = New System.Drawing.Point(530, 154)
        Me.txtColF7.MaxLength = 20
        Me.txtColF7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF7.MustBe = False
        Me.txtColF7.Name = "txtColF7"
        Me.txtColF7.ObjectJpName = ""
        Me.txtColF7.Size = New System.Drawing.Size(104, 19)
        Me.txtColF7.TabIndex = 1585
        Me.txtColF7.Tag = "txtColF"
        Me.txtColF7.Text = ""
        Me.txtColF7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF7.TextMode = 0
        Me.txtColF7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF7.ZenkakuOnly = False
        '
        'txtColE7
        '
        Me.txtColE7.AllowLower = False
        Me.txtColE7.AllowNumber = False
        Me.txtColE7.AllowUpper = False
        Me.txtColE7.DecimalPlace = 0
        Me.txtColE7.FormatText = "###,###,###.##"
        Me.txtColE7.FractionMode = False
        Me.txtColE7.FractionType = 1
        Me.txtColE7.HankakuOnly = False
        Me.txtColE7.HighlightText = True
        Me.txtColE7.Location = New System.Drawing.Point(406, 154)
        Me.txtColE7.MaxLength = 20
        Me.txtColE7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE7.MustBe = False
        Me.txtColE7.Name = "txtColE7"
        Me.txtColE7.ObjectJpName = ""
        Me.txtColE7.Size = New System.Drawing.Size(126, 19)
        Me.txtColE7.TabIndex = 1584
        Me.txtColE7.Tag = "txtColE"
        Me.txtColE7.Text = ""
        Me.txtColE7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE7.TextMode = 0
        Me.txtColE7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE7.ZenkakuOnly = False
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
        Me.txtColD7.Location = New System.Drawing.Point(282, 154)
        Me.txtColD7.MaxLength = 20
        Me.txtColD7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD7.MustBe = False
        Me.txtColD7.Name = "txtColD7"
        Me.txtColD7.ObjectJpName = ""
        Me.txtColD7.Size = New System.Drawing.Size(126, 19)
        Me.txtColD7.TabIndex = 1583
        Me.txtColD7.Tag = "txtColD"
        Me.txtColD7.Text = ""
        Me.txtColD7.TextMode = 0
        Me.txtColD7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD7.ZenkakuOnly = False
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
        Me.txtColC7.Location = New System.Drawing.Point(180, 154)
        Me.txtColC7.MaxLength = 20
        Me.txtColC7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC7.MustBe = False
        Me.txtColC7.Name = "txtColC7"
        Me.txtColC7.ObjectJpName = ""
        Me.txtColC7.Size = New System.Drawing.Size(104, 19)
        Me.txtColC7.TabIndex = 1582
        Me.txtColC7.Tag = "txtColC"
        Me.txtColC7.Text = ""
        Me.txtColC7.TextMode = 0
        Me.txtColC7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC7.ZenkakuOnly = False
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
        Me.txtColB7.Location = New System.Drawing.Point(56, 154)
        Me.txtColB7.MaxLength = 20
        Me.txtColB7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB7.MustBe = False
        Me.txtColB7.Name = "txtColB7"
        Me.txtColB7.ObjectJpName = ""
        Me.txtColB7.Size = New System.Drawing.Size(126, 19)
        Me.txtColB7.TabIndex = 1581
        Me.txtColB7.Tag = "txtColB"
        Me.txtColB7.Text = ""
        Me.txtColB7.TextMode = 0
        Me.txtColB7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB7.ZenkakuOnly = False
        '
        'txtColF6
        '
        Me.txtColF6.AllowLower = False
        Me.txtColF6.AllowNumber = False
        Me.txtColF6.AllowUpper = False
        Me.txtColF6.DecimalPlace = 0
        Me.txtColF6.FormatText = "###,###,###.##"
        Me.txtColF6.FractionMode = False
        Me.txtColF6.FractionType = 1
        Me.txtColF6.HankakuOnly = False
        Me.txtColF6.HighlightText = True
        Me.txtColF6.Location = New System.Drawing.Point(530, 136)
        Me.txtColF6.MaxLength = 20
        Me.txtColF6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF6.MustBe = False
        Me.txtColF6.Name = "txtColF6"
        Me.txtColF6.ObjectJpName = ""
        Me.txtColF6.Size = New System.Drawing.Size(104, 19)
        Me.txtColF6.TabIndex = 1577
        Me.txtColF6.Tag = "txtColF"
        Me.txtColF6.Text = ""
        Me.txtColF6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF6.TextMode = 0
        Me.txtColF6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF6.ZenkakuOnly = False
        '
        'txtColE6
        '
        Me.txtColE6.AllowLower = False
        Me.txtColE6.AllowNumber = False
        Me.txtColE6.AllowUpper = False
        Me.txtColE6.DecimalPlace = 0
        Me.txtColE6.FormatText = "###,###,###.##"
        Me.txtColE6.FractionMode = False
        Me.txtColE6.FractionType = 1
        Me.txtColE6.HankakuOnly = False
        Me.txtColE6.HighlightText = True
        Me.txtColE6.Location = New System.Drawing.Point(406, 136)
        Me.txtColE6.MaxLength = 20
        Me.txtColE6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE6.MustBe = False
        Me.txtColE6.Name = "txtColE6"
        Me.txtColE6.ObjectJpName = ""
        Me.txtColE6.Size = New System.Drawing.Size(126, 19)
        Me.txtColE6.TabIndex = 1576
        Me.txtColE6.Tag = "txtColE"
        Me.txtColE6.Text = ""
        Me.txtColE6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE6.TextMode = 0
        Me.txtColE6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE6.ZenkakuOnly = False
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
        Me.txtColD6.Location = New System.Drawing.Point(282, 136)
        Me.txtColD6.MaxLength = 20
        Me.txtColD6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD6.MustBe = False
        Me.txtColD6.Name = "txtColD6"
        Me.txtColD6.ObjectJpName = ""
        Me.txtColD6.Size = New System.Drawing.Size(126, 19)
        Me.txtColD6.TabIndex = 1575
        Me.txtColD6.Tag = "txtColD"
        Me.txtColD6.Text = ""
        Me.txtColD6.TextMode = 0
        Me.txtColD6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD6.ZenkakuOnly = False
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
        Me.txtColC6.Location = New System.Drawing.Point(180, 136)
        Me.txtColC6.MaxLength = 20
        Me.txtColC6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC6.MustBe = False
        Me.txtColC6.Name = "txtColC6"
        Me.txtColC6.ObjectJpName = ""
        Me.txtColC6.Size = New System.Drawing.Size(104, 19)
        Me.txtColC6.TabIndex = 1574
        Me.txtColC6.Tag = "txtColC"
        Me.txtColC6.Text = ""
        Me.txtColC6.TextMode = 0
        Me.txtColC6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC6.ZenkakuOnly = False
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
        Me.txtColB6.Location = New System.Drawing.Point(56, 136)
        Me.txtColB6.MaxLength = 20
        Me.txtColB6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB6.MustBe = False
        Me.txtColB6.Name = "txtColB6"
        Me.txtColB6.ObjectJpName = ""
        Me.txtColB6.Size = New System.Drawing.Size(126, 19)
        Me.txtColB6.TabIndex = 1573
        Me.txtColB6.Tag = "txtColB"
        Me.txtColB6.Text = ""
        Me.txtColB6.TextMode = 0
        Me.txtColB6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB6.ZenkakuOnly = False
        '
        'txtColF5
        '
        Me.txtColF5.AllowLower = False
        Me.txtColF5.AllowNumber = False
        Me.txtColF5.AllowUpper = False
        Me.txtColF5.DecimalPlace = 0
        Me.txtColF5.FormatText = "###,###,###.##"
        Me.txtColF5.FractionMode = False
        Me.txtColF5.FractionType = 1
        Me.txtColF5.HankakuOnly = False
        Me.txtColF5.HighlightText = True
        Me.txtColF5.Location = New System.Drawing.Point(530, 118)
        Me.txtColF5.MaxLength = 20
        Me.txtColF5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF5.MustBe = False
        Me.txtColF5.Name = "txtColF5"
        Me.txtColF5.ObjectJpName = ""
        Me.txtColF5.Size = New System.Drawing.Size(104, 19)
        Me.txtColF5.TabIndex = 1554
        Me.txtColF5.Tag = "txtColF"
        Me.txtColF5.Text = ""
        Me.txtColF5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF5.TextMode = 0
        Me.txtColF5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF5.ZenkakuOnly = False
        '
        'txtColE5
        '
        Me.txtColE5.AllowLower = False
        Me.txtColE5.AllowNumber = False
        Me.txtColE5.AllowUpper = False
        Me.txtColE5.DecimalPlace = 0
        Me.txtColE5.FormatText = "###,###,###.##"
        Me.txtColE5.FractionMode = False
        Me.txtColE5.FractionType = 1
        Me.txtColE5.HankakuOnly = False
        Me.txtColE5.HighlightText = True
        Me.txtColE5.Location = New System.Drawing.Point(406, 118)
        Me.txtColE5.MaxLength = 20
        Me.txtColE5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE5.MustBe = False
        Me.txtColE5.Name = "txtColE5"
        Me.txtColE5.ObjectJpName = ""
        Me.txtColE5.Size = New System.Drawing.Size(126, 19)
        Me.txtColE5.TabIndex = 1553
        Me.txtColE5.Tag = "txtColE"
        Me.txtColE5.Text = ""
        Me.txtColE5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE5.TextMode = 0
        Me.txtColE5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE5.ZenkakuOnly = False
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
        Me.txtColD5.Location = New System.Drawing.Point(282, 118)
        Me.txtColD5.MaxLength = 20
        Me.txtColD5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD5.MustBe = False
        Me.txtColD5.Name = "txtColD5"
        Me.txtColD5.ObjectJpName = ""
        Me.txtColD5.Size = New System.Drawing.Size(126, 19)
        Me.txtColD5.TabIndex = 1552
        Me.txtColD5.Tag = "txtColD"
        Me.txtColD5.Text = ""
        Me.txtColD5.TextMode = 0
        Me.txtColD5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD5.ZenkakuOnly = False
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
        Me.txtColC5.Location = New System.Drawing.Point(180, 118)
        Me.txtColC5.MaxLength = 20
        Me.txtColC5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC5.MustBe = False
        Me.txtColC5.Name = "txtColC5"
        Me.txtColC5.ObjectJpName = ""
        Me.txtColC5.Size = New System.Drawing.Size(104, 19)
        Me.txtColC5.TabIndex = 1550
        Me.txtColC5.Tag = "txtColC"
        Me.txtColC5.Text = ""
        Me.txtColC5.TextMode = 0
        Me.txtColC5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC5.ZenkakuOnly = False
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
        Me.txtColB5.Location = New System.Drawing.Point(56, 118)
        Me.txtColB5.MaxLength = 20
        Me.txtColB5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB5.MustBe = False
        Me.txtColB5.Name = "txtColB5"
        Me.txtColB5.ObjectJpName = ""
        Me.txtColB5.Size = New System.Drawing.Size(126, 19)
        Me.txtColB5.TabIndex = 1549
        Me.txtColB5.Tag = "txtColB"
        Me.txtColB5.Text = ""
        Me.txtColB5.TextMode = 0
        Me.txtColB5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB5.ZenkakuOnly = False
        '
        'txtColF4
        '
        Me.txtColF4.AllowLower = False
        Me.txtColF4.AllowNumber = False
        Me.txtColF4.AllowUpper = False
        Me.txtColF4.DecimalPlace = 0
        Me.txtColF4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtColF4.FormatText = "###,###,###.##"
        Me.txtColF4.FractionMode = False
        Me.txtColF4.FractionType = 1
        Me.txtColF4.HankakuOnly = False
        Me.txtColF4.HighlightText = True
        Me.txtColF4.Location = New System.Drawing.Point(530, 100)
        Me.txtColF4.MaxLength = 20
        Me.txtColF4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF4.MustBe = False
        Me.txtColF4.Name = "txtColF4"
        Me.txtColF4.ObjectJpName = ""
        Me.txtColF4.Size = New System.Drawing.Size(104, 19)
        Me.txtColF4.TabIndex = 1545
        Me.txtColF4.Tag = "txtColF"
        Me.txtColF4.Text = ""
        Me.txtColF4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF4.TextMode = 0
        Me.txtColF4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF4.ZenkakuOnly = False
        '
        'txtColE4
        '
        Me.txtColE4.AllowLower = False
        Me.txtColE4.AllowNumber = False
        Me.txtColE4.AllowUpper = False
        Me.txtColE4.DecimalPlace = 0
        Me.txtColE4.FormatText = "###,###,###.##"
        Me.txtColE4.FractionMode = False
        Me.txtColE4.FractionType = 1
        Me.txtColE4.HankakuOnly = False
        Me.txtColE4.HighlightText = True
        Me.txtColE4.Location = New System.Drawing.Point(406, 100)
        Me.txtColE4.MaxLength = 20
        Me.txtColE4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE4.MustBe = False
        Me.txtColE4.Name = "txtColE4"
        Me.txtColE4.ObjectJpName = ""
        Me.txtColE4.Size = New System.Drawing.Size(126, 19)
        Me.txtColE4.TabIndex = 1544
        Me.txtColE4.Tag = "txtColE"
        Me.txtColE4.Text = ""
        Me.txtColE4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE4.TextMode = 0
        Me.txtColE4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE4.ZenkakuOnly = False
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
        Me.txtColD4.Location = New System.Drawing.Point(282, 100)
        Me.txtColD4.MaxLength = 20
        Me.txtColD4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD4.MustBe = False
        Me.txtColD4.Name = "txtColD4"
        Me.txtColD4.ObjectJpName = ""
        Me.txtColD4.Size = New System.Drawing.Size(126, 19)
        Me.txtColD4.TabIndex = 1543
        Me.txtColD4.Tag = "txtColD"
        Me.txtColD4.Text = ""
        Me.txtColD4.TextMode = 0
        Me.txtColD4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD4.ZenkakuOnly = False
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
        Me.txtColC4.Location = New System.Drawing.Point(180, 100)
        Me.txtColC4.MaxLength = 20
        Me.txtColC4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC4.MustBe = False
        Me.txtColC4.Name = "txtColC4"
        Me.txtColC4.ObjectJpName = ""
        Me.txtColC4.Size = New System.Drawing.Size(104, 19)
        Me.txtColC4.TabIndex = 1542
        Me.txtColC4.Tag = "txtColC"
        Me.txtColC4.Text = ""
        Me.txtColC4.TextMode = 0
        Me.txtColC4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC4.ZenkakuOnly = False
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
        Me.txtColB4.Location = New System.Drawing.Point(56, 100)
        Me.txtColB4.MaxLength = 20
        Me.txtColB4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB4.MustBe = False
        Me.txtColB4.Name = "txtColB4"
        Me.txtColB4.ObjectJpName = ""
        Me.txtColB4.Size = New System.Drawing.Size(126, 19)
        Me.txtColB4.TabIndex = 1541
        Me.txtColB4.Tag = "txtColB"
        Me.txtColB4.Text = ""
        Me.txtColB4.TextMode = 0
        Me.txtColB4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB4.ZenkakuOnly = False
        '
        'txtColF3
        '
        Me.txtColF3.AllowLower = False
        Me.txtColF3.AllowNumber = False
        Me.txtColF3.AllowUpper = False
        Me.txtColF3.DecimalPlace = 0
        Me.txtColF3.FormatText = "###,###,###.##"
        Me.txtColF3.FractionMode = False
        Me.txtColF3.FractionType = 1
        Me.txtColF3.HankakuOnly = False
        Me.txtColF3.HighlightText = True
        Me.txtColF3.Location = New System.Drawing.Point(530, 82)
        Me.txtColF3.MaxLength = 20
        Me.txtColF3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF3.MustBe = False
        Me.txtColF3.Name = "txtColF3"
        Me.txtColF3.ObjectJpName = ""
        Me.txtColF3.Size = New System.Drawing.Size(104, 19)
        Me.txtColF3.TabIndex = 1534
        Me.txtColF3.Tag = "txtColF"
        Me.txtColF3.Text = ""
        Me.txtColF3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF3.TextMode = 0
        Me.txtColF3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF3.ZenkakuOnly = False
        '
        'txtColE3
        '
        Me.txtColE3.AllowLower = False
        Me.txtColE3.AllowNumber = False
        Me.txtColE3.AllowUpper = False
        Me.txtColE3.DecimalPlace = 0
        Me.txtColE3.FormatText = "###,###,###.##"
        Me.txtColE3.FractionMode = False
        Me.txtColE3.FractionType = 1
        Me.txtColE3.HankakuOnly = False
        Me.txtColE3.HighlightText = True
        Me.txtColE3.Location = New System.Drawing.Point(406, 82)
        Me.txtColE3.MaxLength = 20
        Me.txtColE3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE3.MustBe = False
        Me.txtColE3.Name = "txtColE3"
        Me.txtColE3.ObjectJpName = ""
        Me.txtColE3.Size = New System.Drawing.Size(126, 19)
        Me.txtColE3.TabIndex = 1533
        Me.txtColE3.Tag = "txtColE"
        Me.txtColE3.Text = ""
        Me.txtColE3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE3.TextMode = 0
        Me.txtColE3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE3.ZenkakuOnly = False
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
        Me.txtColD3.Location = New System.Drawing.Point(282, 82)
        Me.txtColD3.MaxLength = 20
        Me.txtColD3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD3.MustBe = False
        Me.txtColD3.Name = "txtColD3"
        Me.txtColD3.ObjectJpName = ""
        Me.txtColD3.Size = New System.Drawing.Size(126, 19)
        Me.txtColD3.TabIndex = 1532
        Me.txtColD3.Tag = "txtColD"
        Me.txtColD3.Text = ""
        Me.txtColD3.TextMode = 0
        Me.txtColD3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD3.ZenkakuOnly = False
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
        Me.txtColC3.Location = New System.Drawing.Point(180, 82)
        Me.txtColC3.MaxLength = 20
        Me.txtColC3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC3.MustBe = False
        Me.txtColC3.Name = "txtColC3"
        Me.txtColC3.ObjectJpName = ""
        Me.txtColC3.Size = New System.Drawing.Size(104, 19)
        Me.txtColC3.TabIndex = 1531
        Me.txtColC3.Tag = "txtColC"
        Me.txtColC3.Text = ""
        Me.txtColC3.TextMode = 0
        Me.txtColC3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC3.ZenkakuOnly = False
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
        Me.txtColB3.Location = New System.Drawing.Point(56, 82)
        Me.txtColB3.MaxLength = 20
        Me.txtColB3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB3.MustBe = False
        Me.txtColB3.Name = "txtColB3"
        Me.txtColB3.ObjectJpName = ""
        Me.txtColB3.Size = New System.Drawing.Size(126, 19)
        Me.txtColB3.TabIndex = 1530
        Me.txtColB3.Tag = "txtColB"
        Me.txtColB3.Text = ""
        Me.txtColB3.TextMode = 0
        Me.txtColB3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB3.ZenkakuOnly = False
        '
        'txtColF2
        '
        Me.txtColF2.AllowLower = False
        Me.txtColF2.AllowNumber = False
        Me.txtColF2.AllowUpper = False
        Me.txtColF2.DecimalPlace = 0
        Me.txtColF2.FormatText = "###,###,###.##"
        Me.txtColF2.FractionMode = False
        Me.txtColF2.FractionType = 1
        Me.txtColF2.HankakuOnly = False
        Me.txtColF2.HighlightText = True
        Me.txtColF2.Location = New System.Drawing.Point(530, 64)
        Me.txtColF2.MaxLength = 20
        Me.txtColF2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF2.MustBe = False
        Me.txtColF2.Name = "txtColF2"
        Me.txtColF2.ObjectJpName = ""
        Me.txtColF2.Size = New System.Drawing.Size(104, 19)
        Me.txtColF2.TabIndex = 1521
        Me.txtColF2.Tag = "txtColF"
        Me.txtColF2.Text = ""
        Me.txtColF2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF2.TextMode = 0
        Me.txtColF2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF2.ZenkakuOnly = False
        '
        'txtColE2
        '
        Me.txtColE2.AllowLower = False
        Me.txtColE2.AllowNumber = False
        Me.txtColE2.AllowUpper = False
        Me.txtColE2.DecimalPlace = 0
        Me.txtColE2.FormatText = "###,###,###.##"
        Me.txtColE2.FractionMode = False
        Me.txtColE2.FractionType = 1
        Me.txtColE2.HankakuOnly = False
        Me.txtColE2.HighlightText = True
        Me.txtColE2.Location = New System.Drawing.Point(406, 64)
        Me.txtColE2.MaxLength = 20
        Me.txtColE2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE2.MustBe = False
        Me.txtColE2.Name = "txtColE2"
        Me.txtColE2.ObjectJpName = ""
        Me.txtColE2.Size = New System.Drawing.Size(126, 19)
        Me.txtColE2.TabIndex = 1520
        Me.txtColE2.Tag = "txtColE"
        Me.txtColE2.Text = ""
        Me.txtColE2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE2.TextMode = 0
        Me.txtColE2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColE2.ZenkakuOnly = False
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
        Me.txtColD2.Location = New System.Drawing.Point(282, 64)
        Me.txtColD2.MaxLength = 20
        Me.txtColD2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD2.MustBe = False
        Me.txtColD2.Name = "txtColD2"
        Me.txtColD2.ObjectJpName = ""
        Me.txtColD2.Size = New System.Drawing.Size(126, 19)
        Me.txtColD2.TabIndex = 1519
        Me.txtColD2.Tag = "txtColD"
        Me.txtColD2.Text = ""
        Me.txtColD2.TextMode = 0
        Me.txtColD2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColD2.ZenkakuOnly = False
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
        Me.txtColC2.Location = New System.Drawing.Point(180, 64)
        Me.txtColC2.MaxLength = 20
        Me.txtColC2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC2.MustBe = False
        Me.txtColC2.Name = "txtColC2"
        Me.txtColC2.ObjectJpName = ""
        Me.txtColC2.Size = New System.Drawing.Size(104, 19)
        Me.txtColC2.TabIndex = 1518
        Me.txtColC2.Tag = "txtColC"
        Me.txtColC2.Text = ""
        Me.txtColC2.TextMode = 0
        Me.txtColC2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC2.ZenkakuOnly = False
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
        Me.txtColB2.Location = New System.Drawing.Point(56, 64)
        Me.txtColB2.MaxLength = 20
        Me.txtColB2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB2.MustBe = False
        Me.txtColB2.Name = "txtColB2"
        Me.txtColB2.ObjectJpName = ""
        Me.txtColB2.Size = New System.Drawing.Size(126, 19)
        Me.txtColB2.TabIndex = 1517
        Me.txtColB2.Tag = "txtColB"
        Me.txtColB2.Text = ""
        Me.txtColB2.TextMode = 0
        Me.txtColB2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB2.ZenkakuOnly = False
        '
        'txtColF1
        '
        Me.txtColF1.AllowLower = False
        Me.txtColF1.AllowNumber = False
        Me.txtColF1.AllowUpper = False
        Me.txtColF1.DecimalPlace = 0
        Me.txtColF1.FormatText = "###,###,###.##"
        Me.txtColF1.FractionMode = False
        Me.txtColF1.FractionType = 1
        Me.txtColF1.HankakuOnly = False
        Me.txtColF1.HighlightText = True
        Me.txtColF1.Location = New System.Drawing.Point(530, 46)
        Me.txtColF1.MaxLength = 20
        Me.txtColF1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColF1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColF1.MustBe = False
        Me.txtColF1.Name = "txtColF1"
        Me.txtColF1.ObjectJpName = ""
        Me.txtColF1.Size = New System.Drawing.Size(104, 19)
        Me.txtColF1.TabIndex = 1513
        Me.txtColF1.Tag = "txtColF"
        Me.txtColF1.Text = ""
        Me.txtColF1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColF1.TextMode = 0
        Me.txtColF1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColF1.ZenkakuOnly = False
        '
        'txtColE1
        '
        Me.txtColE1.AllowLower = False
        Me.txtColE1.AllowNumber = False
        Me.txtColE1.AllowUpper = False
        Me.txtColE1.DecimalPlace = 0
        Me.txtColE1.FormatText = "###,###,###.##"
        Me.txtColE1.FractionMode = False
        Me.txtColE1.FractionType = 1
        Me.txtColE1.HankakuOnly = False
        Me.txtColE1.HighlightText = True
        Me.txtColE1.Location = New System.Drawing.Point(406, 46)
        Me.txtColE1.MaxLength = 20
        Me.txtColE1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColE1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColE1.MustBe = False
        Me.txtColE1.Name = "txtColE1"
        Me.txtColE1.ObjectJpName = ""
        Me.txtColE1.Size = New System.Drawing.Size(126, 19)
        Me.txtColE1.TabIndex = 1512
        Me.txtColE1.Tag = "txtColE"
        Me.txtColE1.Text = ""
        Me.txtColE1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtColE1.TextMode = 0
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
        Me.txtColD1.Location = New System.Drawing.Point(282, 46)
        Me.txtColD1.MaxLength = 20
        Me.txtColD1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColD1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColD1.MustBe = False
        Me.txtColD1.Name = "txtColD1"
        Me.txtColD1.ObjectJpName = ""
        Me.txtColD1.Size = New System.Drawing.Size(126, 19)
        Me.txtColD1.TabIndex = 1511
        Me.txtColD1.Tag = "txtColD"
        Me.txtColD1.Text = ""
        Me.txtColD1.TextMode = 0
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
        Me.txtColC1.Location = New System.Drawing.Point(180, 46)
        Me.txtColC1.MaxLength = 20
        Me.txtColC1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColC1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColC1.MustBe = False
        Me.txtColC1.Name = "txtColC1"
        Me.txtColC1.ObjectJpName = ""
        Me.txtColC1.Size = New System.Drawing.Size(104, 19)
        Me.txtColC1.TabIndex = 1510
        Me.txtColC1.Tag = "txtColC"
        Me.txtColC1.Text = ""
        Me.txtColC1.TextMode = 0
        Me.txtColC1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColC1.ZenkakuOnly = False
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
        Me.txtColB1.Location = New System.Drawing.Point(56, 46)
        Me.txtColB1.MaxLength = 20
        Me.txtColB1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColB1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColB1.MustBe = False
        Me.txtColB1.Name = "txtColB1"
        Me.txtColB1.ObjectJpName = ""
        Me.txtColB1.Size = New System.Drawing.Size(126, 19)
        Me.txtColB1.TabIndex = 1509
        Me.txtColB1.Tag = "txtColB"
        Me.txtColB1.Text = ""
        Me.txtColB1.TextMode = 0
        Me.txtColB1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColB1.ZenkakuOnly = False
        '
        'lblColF
        '
        Me.lblColF.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColF.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColF.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColF.Location = New System.Drawing.Point(530, 26)
        Me.lblColF.Name = "lblColF"
        Me.lblColF.Size = New System.Drawing.Size(104, 21)
        Me.lblColF.TabIndex = 1538
        Me.lblColF.Text = "伝票行数"
        Me.lblColF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColE
        '
        Me.lblColE.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColE.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColE.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColE.Location = New System.Drawing.Point(406, 26)
        Me.lblColE.Name = "lblColE"
        Me.lblColE.Size = New System.Drawing.Size(126, 21)
        Me.lblColE.TabIndex = 1528
        Me.lblColE.Text = "ファイル出力"
        Me.lblColE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColD
        '
        Me.lblColD.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColD.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColD.Location = New System.Drawing.Point(282, 26)
        Me.lblColD.Name = "lblColD"
        Me.lblColD.Size = New System.Drawing.Size(126, 21)
        Me.lblColD.TabIndex = 1527
        Me.lblColD.Text = "売上一覧"
        Me.lblColD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColC
        '
        Me.lblColC.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColC.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColC.Location = New System.Drawing.Point(180, 26)
        Me.lblColC.Name = "lblColC"
        Me.lblColC.Size = New System.Drawing.Size(104, 21)
        Me.lblColC.TabIndex = 1526
        Me.lblColC.Text = "状態"
        Me.lblColC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColB
        '
        Me.lblColB.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColB.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColB.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColB.Location = New System.Drawing.Point(56, 26)
        Me.lblColB.Name = "lblColB"
        Me.lblColB.Size = New System.Drawing.Size(126, 21)
        Me.lblColB.TabIndex = 1525
        Me.lblColB.Text = "受信日時"
        Me.lblColB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblColA
        '
        Me.lblColA.BackColor = System.Drawing.Color.PowderBlue
        Me.lblColA.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblColA.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblColA.Location = New System.Drawing.Point(18, 26)
        Me.lblColA.Name = "lblColA"
        Me.lblColA.Size = New System.Drawing.Size(40, 21)
        Me.lblColA.TabIndex = 1524
        Me.lblColA.Text = "選択"
        Me.lblColA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.txtColA1.Location = New System.Drawing.Point(58, 46)
        Me.txtColA1.MaxLength = 20
        Me.txtColA1.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA1.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA1.MustBe = False
        Me.txtColA1.Name = "txtColA1"
        Me.txtColA1.ObjectJpName = ""
        Me.txtColA1.Size = New System.Drawing.Size(10, 19)
        Me.txtColA1.TabIndex = 1557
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
        Me.txtColA10.Location = New System.Drawing.Point(58, 198)
        Me.txtColA10.MaxLength = 20
        Me.txtColA10.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA10.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA10.MustBe = False
        Me.txtColA10.Name = "txtColA10"
        Me.txtColA10.ObjectJpName = ""
        Me.txtColA10.Size = New System.Drawing.Size(10, 19)
        Me.txtColA10.TabIndex = 1566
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
        Me.txtColA9.Location = New System.Drawing.Point(58, 180)
        Me.txtColA9.MaxLength = 20
        Me.txtColA9.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA9.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA9.MustBe = False
        Me.txtColA9.Name = "txtColA9"
        Me.txtColA9.ObjectJpName = ""
        Me.txtColA9.Size = New System.Drawing.Size(10, 19)
        Me.txtColA9.TabIndex = 1565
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
        Me.txtColA8.Location = New System.Drawing.Point(58, 164)
        Me.txtColA8.MaxLength = 20
        Me.txtColA8.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA8.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA8.MustBe = False
        Me.txtColA8.Name = "txtColA8"
        Me.txtColA8.ObjectJpName = ""
        Me.txtColA8.Size = New System.Drawing.Size(10, 19)
        Me.txtColA8.TabIndex = 1564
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
        Me.txtColA7.Location = New System.Drawing.Point(58, 148)
        Me.txtColA7.MaxLength = 20
        Me.txtColA7.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA7.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA7.MustBe = False
        Me.txtColA7.Name = "txtColA7"
        Me.txtColA7.ObjectJpName = ""
        Me.txtColA7.Size = New System.Drawing.Size(10, 19)
        Me.txtColA7.TabIndex = 1563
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
        Me.txtColA6.Location = New System.Drawing.Point(58, 130)
        Me.txtColA6.MaxLength = 20
        Me.txtColA6.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA6.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA6.MustBe = False
        Me.txtColA6.Name = "txtColA6"
        Me.txtColA6.ObjectJpName = ""
        Me.txtColA6.Size = New System.Drawing.Size(10, 19)
        Me.txtColA6.TabIndex = 1562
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
        Me.txtColA5.Location = New System.Drawing.Point(58, 114)
        Me.txtColA5.MaxLength = 20
        Me.txtColA5.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA5.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA5.MustBe = False
        Me.txtColA5.Name = "txtColA5"
        Me.txtColA5.ObjectJpName = ""
        Me.txtColA5.Size = New System.Drawing.Size(10, 19)
        Me.txtColA5.TabIndex = 1561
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
        Me.txtColA4.Location = New System.Drawing.Point(58, 96)
        Me.txtColA4.MaxLength = 20
        Me.txtColA4.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA4.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA4.MustBe = False
        Me.txtColA4.Name = "txtColA4"
        Me.txtColA4.ObjectJpName = ""
        Me.txtColA4.Size = New System.Drawing.Size(10, 19)
        Me.txtColA4.TabIndex = 1560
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
        Me.txtColA2.Location = New System.Drawing.Point(58, 64)
        Me.txtColA2.MaxLength = 20
        Me.txtColA2.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA2.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA2.MustBe = False
        Me.txtColA2.Name = "txtColA2"
        Me.txtColA2.ObjectJpName = ""
        Me.txtColA2.Size = New System.Drawing.Size(10, 19)
        Me.txtColA2.TabIndex = 1558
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
        Me.txtColA3.Location = New System.Drawing.Point(58, 80)
        Me.txtColA3.MaxLength = 20
        Me.txtColA3.MaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtColA3.MinValue = New Decimal(New Integer() {1410065407, 2, 0, -2147483648})
        Me.txtColA3.MustBe = False
        Me.txtColA3.Name = "txtColA3"
        Me.txtColA3.ObjectJpName = ""
        Me.txtColA3.Size = New System.Drawing.Size(10, 19)
        Me.txtColA3.TabIndex = 1559
        Me.txtColA3.TabStop = False
        Me.txtColA3.Tag = "txtColA"
        Me.txtColA3.Text = ""
        Me.txtColA3.TextMode = 0
        Me.txtColA3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtColA3.ZenkakuOnly = False
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "すべてのファイル | *"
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
        Me.ctlToolBer_Exit.Location = New System.Drawing.Point(640, 0)
        Me.ctlToolBer_Exit.Name = "ctlToolBer_Exit"
        Me.ctlToolBer_Exit.ShowToolTips = True
        Me.ctlToolBer_Exit.Size = New System.Drawing.Size(40, 55)
        Me.ctlToolBer_Exit.TabIndex = 3
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Text = "閉じる"
        Me.tbbExit.ToolTipText = "画面を終了します"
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
        Me.ctlToolBer2.Location = New System.Drawing.Point(296, 0)
        Me.ctlToolBer2.Name = "ctlToolBer2"
        Me.ctlToolBer2.ShowToolTips = True
        Me.ctlToolBer2.Size = New System.Drawing.Size(112, 55)
        Me.ctlToolBer2.TabIndex = 244
        '
        'toolbtnAllCheck
        '
        Me.toolbtnAllCheck.ImageIndex = 3
        Me.toolbtnAllCheck.Text = "全選択"
        Me.toolbtnAllCheck.ToolTipText = "全選択します"
        '
        'toolbtnAllClear
        '
        Me.toolbtnAllClear.ImageIndex = 4
        Me.toolbtnAllClear.Text = "選択解除"
        Me.toolbtnAllClear.ToolTipText = "選択解除します"
        '
        'ctlToolBer1
        '
        Me.ctlToolBer1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBer1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1, Me.ToolBarButton2})
        Me.ctlToolBer1.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBer1.Divider = False
        Me.ctlToolBer1.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBer1.DropDownArrows = True
        Me.ctlToolBer1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlToolBer1.ImageList = Me.ctlImageList
        Me.ctlToolBer1.Location = New System.Drawing.Point(8, 0)
        Me.ctlToolBer1.Name = "ctlToolBer1"
        Me.ctlToolBer1.ShowToolTips = True
        Me.ctlToolBer1.Size = New System.Drawing.Size(128, 55)
        Me.ctlToolBer1.TabIndex = 245
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 1
        Me.ToolBarButton1.Text = "印刷"
        Me.ToolBarButton1.ToolTipText = "印刷します"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 2
        Me.ToolBarButton2.Text = "プレビュー"
        Me.ToolBarButton2.ToolTipText = "プレビューします"
        '
        'FrmReceiveList
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(694, 564)
        Me.Controls.Add(Me.ctlToolBer1)
        Me.Controls.Add(Me.ctlGamen)
        Me.Controls.Add(Me.ctlToolBer_Exit)
        Me.Controls.Add(Me.ctlToolBer2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmReceiveList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "売上(仕入計上)一覧"
        Me.ctlGamen.ResumeLayout(False)
        Me.grpFileOutput.ResumeLayout(False)
        Me.grpWhereAdd.ResumeLayout(False)
        Me.grpList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region


End Class
