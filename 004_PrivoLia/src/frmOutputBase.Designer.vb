Option Strict Off
Option Explicit On

Partial Class frmOutputBase
    Inherits System.Windows.Forms.Form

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
    Private components As System.ComponentModel.IContainer

    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Public WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Public WithEvents lblPath As System.Windows.Forms.Label
    Public WithEvents txtOutPath As System.Windows.Forms.TextBox
    Public WithEvents grp As System.Windows.Forms.GroupBox
    Public WithEvents rdoXml As System.Windows.Forms.RadioButton
    Public WithEvents rdoFix As System.Windows.Forms.RadioButton
    Public WithEvents rdoCsv As System.Windows.Forms.RadioButton
    Public WithEvents grpWhere As System.Windows.Forms.GroupBox
    Public WithEvents lblWhere1 As System.Windows.Forms.Label
    Public WithEvents lblWhere2 As System.Windows.Forms.Label
    Public WithEvents lblWhere3 As System.Windows.Forms.Label
    Public WithEvents cboWhere11 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboWhere12 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboWhere21 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboWhere22 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboWhere31 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboWhere32 As WeldeVio.IT2EXCcmbBox
    Public WithEvents txtWhere11 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtWhere12 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtWhere21 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtWhere22 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtWhere31 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtWhere32 As WeldeVio.IT2EXCtextBox
    Public WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Public WithEvents lblFrom1 As System.Windows.Forms.Label
    Public WithEvents lblFrom2 As System.Windows.Forms.Label
    Public WithEvents lblFrom3 As System.Windows.Forms.Label
    Public WithEvents lblFrom4 As System.Windows.Forms.Label
    Public WithEvents cboWhere42 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboWhere41 As WeldeVio.IT2EXCcmbBox
    Public WithEvents lblWhere4 As System.Windows.Forms.Label
    Public WithEvents txtWhere42 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtWhere41 As WeldeVio.IT2EXCtextBox
    Public WithEvents lblFrom5 As System.Windows.Forms.Label
    Public WithEvents cboWhere52 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboWhere51 As WeldeVio.IT2EXCcmbBox
    Public WithEvents lblWhere5 As System.Windows.Forms.Label
    Public WithEvents txtWhere52 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtWhere51 As WeldeVio.IT2EXCtextBox
    Public WithEvents oemImageList As System.Windows.Forms.ImageList
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタは使用しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmOutputBase))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.grpWhere = New System.Windows.Forms.GroupBox
        Me.lblFrom5 = New System.Windows.Forms.Label
        Me.lblWhere5 = New System.Windows.Forms.Label
        Me.lblFrom4 = New System.Windows.Forms.Label
        Me.lblWhere4 = New System.Windows.Forms.Label
        Me.lblFrom3 = New System.Windows.Forms.Label
        Me.lblFrom2 = New System.Windows.Forms.Label
        Me.lblFrom1 = New System.Windows.Forms.Label
        Me.cboWhere32 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere31 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere22 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere21 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere12 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere11 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.lblWhere3 = New System.Windows.Forms.Label
        Me.lblWhere2 = New System.Windows.Forms.Label
        Me.lblWhere1 = New System.Windows.Forms.Label
        Me.txtWhere32 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtWhere31 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtWhere22 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtWhere21 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtWhere12 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtWhere11 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.cboWhere52 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere51 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere42 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere41 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.txtWhere52 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtWhere51 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtWhere42 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtWhere41 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.lblPath = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.txtOutPath = New System.Windows.Forms.TextBox
        Me.grp = New System.Windows.Forms.GroupBox
        Me.rdoXml = New System.Windows.Forms.RadioButton
        Me.rdoFix = New System.Windows.Forms.RadioButton
        Me.rdoCsv = New System.Windows.Forms.RadioButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.oemImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.grpWhere.SuspendLayout()
        Me.grp.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.grpWhere)
        Me.Panel1.Controls.Add(Me.LinkLabel1)
        Me.Panel1.Controls.Add(Me.lblPath)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.txtOutPath)
        Me.Panel1.Controls.Add(Me.grp)
        Me.Panel1.Location = New System.Drawing.Point(-8, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(448, 456)
        Me.Panel1.TabIndex = 0
        '
        'grpWhere
        '
        Me.grpWhere.BackColor = System.Drawing.Color.Transparent
        Me.grpWhere.Controls.Add(Me.lblFrom5)
        Me.grpWhere.Controls.Add(Me.lblWhere5)
        Me.grpWhere.Controls.Add(Me.lblFrom4)
        Me.grpWhere.Controls.Add(Me.lblWhere4)
        Me.grpWhere.Controls.Add(Me.lblFrom3)
        Me.grpWhere.Controls.Add(Me.lblFrom2)
        Me.grpWhere.Controls.Add(Me.lblFrom1)
        Me.grpWhere.Controls.Add(Me.cboWhere32)
        Me.grpWhere.Controls.Add(Me.cboWhere31)
        Me.grpWhere.Controls.Add(Me.cboWhere22)
        Me.grpWhere.Controls.Add(Me.cboWhere21)
        Me.grpWhere.Controls.Add(Me.cboWhere12)
        Me.grpWhere.Controls.Add(Me.cboWhere11)
        Me.grpWhere.Controls.Add(Me.lblWhere3)
        Me.grpWhere.Controls.Add(Me.lblWhere2)
        Me.grpWhere.Controls.Add(Me.lblWhere1)
        Me.grpWhere.Controls.Add(Me.txtWhere32)
        Me.grpWhere.Controls.Add(Me.txtWhere31)
        Me.grpWhere.Controls.Add(Me.txtWhere22)
        Me.grpWhere.Controls.Add(Me.txtWhere21)
        Me.grpWhere.Controls.Add(Me.txtWhere12)
        Me.grpWhere.Controls.Add(Me.txtWhere11)
        Me.grpWhere.Controls.Add(Me.cboWhere52)
        Me.grpWhere.Controls.Add(Me.cboWhere51)
        Me.grpWhere.Controls.Add(Me.cboWhere42)
        Me.grpWhere.Controls.Add(Me.cboWhere41)
        Me.grpWhere.Controls.Add(Me.txtWhere52)
        Me.grpWhere.Controls.Add(Me.txtWhere51)
        Me.grpWhere.Controls.Add(Me.txtWhere42)
        Me.grpWhere.Controls.Add(Me.txtWhere41)
        Me.grpWhere.Location = New System.Drawing.Point(24, 152)
        Me.grpWhere.Name = "grpWhere"
        Me.grpWhere.Size = New System.Drawing.Size(384, 184)
        Me.grpWhere.TabIndex = 5
        Me.grpWhere.TabStop = False
        Me.grpWhere.Text = "出力条件"
        '
        'lblFrom5
        '
        Me.lblFrom5.Location = New System.Drawing.Point(232, 152)
        Me.lblFrom5.Name = "lblFrom5"
        Me.lblFrom5.Size = New System.Drawing.Size(16, 16)
        Me.lblFrom5.TabIndex = 27
        Me.lblFrom5.Text = "～"
        Me.lblFrom5.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'lblWhere5
        '
        Me.lblWhere5.Location = New System.Drawing.Point(16, 152)
        Me.lblWhere5.Name = "lblWhere5"
        Me.lblWhere5.Size = New System.Drawing.Size(96, 16)
        Me.lblWhere5.TabIndex = 24
        Me.lblWhere5.Text = "条件５"
        Me.lblWhere5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFrom4
        '
        Me.lblFrom4.Location = New System.Drawing.Point(232, 120)
        Me.lblFrom4.Name = "lblFrom4"
        Me.lblFrom4.Size = New System.Drawing.Size(16, 16)
        Me.lblFrom4.TabIndex = 21
        Me.lblFrom4.Text = "～"
        Me.lblFrom4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWhere4
        '
        Me.lblWhere4.Location = New System.Drawing.Point(16, 120)
        Me.lblWhere4.Name = "lblWhere4"
        Me.lblWhere4.Size = New System.Drawing.Size(96, 16)
        Me.lblWhere4.TabIndex = 18
        Me.lblWhere4.Text = "条件４"
        Me.lblWhere4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblFrom3
        '
        Me.lblFrom3.Location = New System.Drawing.Point(231, 92)
        Me.lblFrom3.Name = "lblFrom3"
        Me.lblFrom3.Size = New System.Drawing.Size(16, 16)
        Me.lblFrom3.TabIndex = 11
        Me.lblFrom3.Text = "～"
        '
        'lblFrom2
        '
        Me.lblFrom2.Location = New System.Drawing.Point(231, 58)
        Me.lblFrom2.Name = "lblFrom2"
        Me.lblFrom2.Size = New System.Drawing.Size(16, 16)
        Me.lblFrom2.TabIndex = 10
        Me.lblFrom2.Text = "～"
        '
        'lblFrom1
        '
        Me.lblFrom1.Location = New System.Drawing.Point(231, 28)
        Me.lblFrom1.Name = "lblFrom1"
        Me.lblFrom1.Size = New System.Drawing.Size(16, 16)
        Me.lblFrom1.TabIndex = 9
        Me.lblFrom1.Text = "～"
        '
        'cboWhere32
        '
        Me.cboWhere32.AllowLower = False
        Me.cboWhere32.AllowNumber = False
        Me.cboWhere32.AllowUpper = False
        Me.cboWhere32.DecimalPlace = 0
        Me.cboWhere32.FormatText = "#####"
        Me.cboWhere32.Fraction_Mode = False
        Me.cboWhere32.FractionType = CType(1, Short)
        Me.cboWhere32.HankakuOnly = False
        Me.cboWhere32.HighlightText = True
        Me.cboWhere32.Location = New System.Drawing.Point(256, 88)
        Me.cboWhere32.MaxDropDownItems = 50
        Me.cboWhere32.MaxLength = 50
        Me.cboWhere32.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere32.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere32.MustBe = False
        Me.cboWhere32.Name = "cboWhere32"
        Me.cboWhere32.ObjectJpName = ""
        Me.cboWhere32.PressSearchMode = 0
        Me.cboWhere32.Size = New System.Drawing.Size(104, 20)
        Me.cboWhere32.SplitChr = ":"
        Me.cboWhere32.SplitMode = 0
        Me.cboWhere32.TabIndex = 10
        Me.cboWhere32.TextMode = 0
        Me.cboWhere32.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere32.ZenkakuOnly = False
        '
        'cboWhere31
        '
        Me.cboWhere31.AllowLower = False
        Me.cboWhere31.AllowNumber = False
        Me.cboWhere31.AllowUpper = False
        Me.cboWhere31.DecimalPlace = 0
        Me.cboWhere31.FormatText = "######"
        Me.cboWhere31.Fraction_Mode = False
        Me.cboWhere31.FractionType = CType(1, Short)
        Me.cboWhere31.HankakuOnly = False
        Me.cboWhere31.HighlightText = True
        Me.cboWhere31.Location = New System.Drawing.Point(120, 88)
        Me.cboWhere31.MaxDropDownItems = 50
        Me.cboWhere31.MaxLength = 50
        Me.cboWhere31.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere31.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere31.MustBe = False
        Me.cboWhere31.Name = "cboWhere31"
        Me.cboWhere31.ObjectJpName = ""
        Me.cboWhere31.PressSearchMode = 0
        Me.cboWhere31.Size = New System.Drawing.Size(104, 20)
        Me.cboWhere31.SplitChr = ":"
        Me.cboWhere31.SplitMode = 0
        Me.cboWhere31.TabIndex = 9
        Me.cboWhere31.TextMode = 0
        Me.cboWhere31.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere31.ZenkakuOnly = False
        '
        'cboWhere22
        '
        Me.cboWhere22.AllowLower = False
        Me.cboWhere22.AllowNumber = False
        Me.cboWhere22.AllowUpper = False
        Me.cboWhere22.DecimalPlace = 0
        Me.cboWhere22.FormatText = "####"
        Me.cboWhere22.Fraction_Mode = False
        Me.cboWhere22.FractionType = CType(1, Short)
        Me.cboWhere22.HankakuOnly = False
        Me.cboWhere22.HighlightText = True
        Me.cboWhere22.Location = New System.Drawing.Point(256, 54)
        Me.cboWhere22.MaxDropDownItems = 50
        Me.cboWhere22.MaxLength = 50
        Me.cboWhere22.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere22.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere22.MustBe = False
        Me.cboWhere22.Name = "cboWhere22"
        Me.cboWhere22.ObjectJpName = ""
        Me.cboWhere22.PressSearchMode = 0
        Me.cboWhere22.Size = New System.Drawing.Size(104, 20)
        Me.cboWhere22.SplitChr = ":"
        Me.cboWhere22.SplitMode = 0
        Me.cboWhere22.TabIndex = 8
        Me.cboWhere22.TextMode = 0
        Me.cboWhere22.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere22.ZenkakuOnly = False
        '
        'cboWhere21
        '
        Me.cboWhere21.AllowLower = False
        Me.cboWhere21.AllowNumber = False
        Me.cboWhere21.AllowUpper = False
        Me.cboWhere21.DecimalPlace = 0
        Me.cboWhere21.FormatText = "######"
        Me.cboWhere21.Fraction_Mode = False
        Me.cboWhere21.FractionType = CType(1, Short)
        Me.cboWhere21.HankakuOnly = False
        Me.cboWhere21.HighlightText = True
        Me.cboWhere21.Location = New System.Drawing.Point(120, 54)
        Me.cboWhere21.MaxDropDownItems = 50
        Me.cboWhere21.MaxLength = 50
        Me.cboWhere21.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere21.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere21.MustBe = False
        Me.cboWhere21.Name = "cboWhere21"
        Me.cboWhere21.ObjectJpName = ""
        Me.cboWhere21.PressSearchMode = 0
        Me.cboWhere21.Size = New System.Drawing.Size(104, 20)
        Me.cboWhere21.SplitChr = ":"
        Me.cboWhere21.SplitMode = 0
        Me.cboWhere21.TabIndex = 7
        Me.cboWhere21.TextMode = 0
        Me.cboWhere21.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere21.ZenkakuOnly = False
        '
        'cboWhere12
        '
        Me.cboWhere12.AllowLower = False
        Me.cboWhere12.AllowNumber = False
        Me.cboWhere12.AllowUpper = False
        Me.cboWhere12.DecimalPlace = 0
        Me.cboWhere12.FormatText = "######"
        Me.cboWhere12.Fraction_Mode = False
        Me.cboWhere12.FractionType = CType(1, Short)
        Me.cboWhere12.HankakuOnly = False
        Me.cboWhere12.HighlightText = True
        Me.cboWhere12.Location = New System.Drawing.Point(256, 24)
        Me.cboWhere12.MaxDropDownItems = 50
        Me.cboWhere12.MaxLength = 50
        Me.cboWhere12.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere12.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere12.MustBe = False
        Me.cboWhere12.Name = "cboWhere12"
        Me.cboWhere12.ObjectJpName = ""
        Me.cboWhere12.PressSearchMode = 0
        Me.cboWhere12.Size = New System.Drawing.Size(104, 20)
        Me.cboWhere12.SplitChr = ":"
        Me.cboWhere12.SplitMode = 0
        Me.cboWhere12.TabIndex = 6
        Me.cboWhere12.TextMode = 0
        Me.cboWhere12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere12.ZenkakuOnly = False
        '
        'cboWhere11
        '
        Me.cboWhere11.AllowLower = False
        Me.cboWhere11.AllowNumber = False
        Me.cboWhere11.AllowUpper = False
        Me.cboWhere11.DecimalPlace = 0
        Me.cboWhere11.FormatText = "######"
        Me.cboWhere11.Fraction_Mode = False
        Me.cboWhere11.FractionType = CType(1, Short)
        Me.cboWhere11.HankakuOnly = False
        Me.cboWhere11.HighlightText = True
        Me.cboWhere11.Location = New System.Drawing.Point(120, 24)
        Me.cboWhere11.MaxDropDownItems = 50
        Me.cboWhere11.MaxLength = 50
        Me.cboWhere11.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere11.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere11.MustBe = False
        Me.cboWhere11.Name = "cboWhere11"
        Me.cboWhere11.ObjectJpName = ""
        Me.cboWhere11.PressSearchMode = 0
        Me.cboWhere11.Size = New System.Drawing.Size(104, 20)
        Me.cboWhere11.SplitChr = ":"
        Me.cboWhere11.SplitMode = 0
        Me.cboWhere11.TabIndex = 5
        Me.cboWhere11.TextMode = 0
        Me.cboWhere11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere11.ZenkakuOnly = False
        '
        'lblWhere3
        '
        Me.lblWhere3.Location = New System.Drawing.Point(16, 88)
        Me.lblWhere3.Name = "lblWhere3"
        Me.lblWhere3.Size = New System.Drawing.Size(96, 16)
        Me.lblWhere3.TabIndex = 2
        Me.lblWhere3.Text = "条件３"
        Me.lblWhere3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWhere2
        '
        Me.lblWhere2.Location = New System.Drawing.Point(16, 56)
        Me.lblWhere2.Name = "lblWhere2"
        Me.lblWhere2.Size = New System.Drawing.Size(96, 16)
        Me.lblWhere2.TabIndex = 1
        Me.lblWhere2.Text = "条件２"
        Me.lblWhere2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWhere1
        '
        Me.lblWhere1.Location = New System.Drawing.Point(16, 24)
        Me.lblWhere1.Name = "lblWhere1"
        Me.lblWhere1.Size = New System.Drawing.Size(96, 16)
        Me.lblWhere1.TabIndex = 0
        Me.lblWhere1.Text = "条件１"
        Me.lblWhere1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtWhere32
        '
        Me.txtWhere32.AllowLower = False
        Me.txtWhere32.AllowNumber = False
        Me.txtWhere32.AllowUpper = False
        Me.txtWhere32.DecimalPlace = 0
        Me.txtWhere32.FormatText = ""
        Me.txtWhere32.FractionMode = False
        Me.txtWhere32.FractionType = CType(1, Short)
        Me.txtWhere32.HankakuOnly = False
        Me.txtWhere32.HighlightText = True
        Me.txtWhere32.Location = New System.Drawing.Point(256, 88)
        Me.txtWhere32.MaxLength = 0
        Me.txtWhere32.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere32.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere32.MustBe = False
        Me.txtWhere32.Name = "txtWhere32"
        Me.txtWhere32.ObjectJpName = ""
        Me.txtWhere32.TabIndex = 10
        Me.txtWhere32.Text = "IT2EXCtextBox6"
        Me.txtWhere32.TextMode = 0
        Me.txtWhere32.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere32.ZenkakuOnly = False
        '
        'txtWhere31
        '
        Me.txtWhere31.AllowLower = False
        Me.txtWhere31.AllowNumber = False
        Me.txtWhere31.AllowUpper = False
        Me.txtWhere31.DecimalPlace = 0
        Me.txtWhere31.FormatText = ""
        Me.txtWhere31.FractionMode = False
        Me.txtWhere31.FractionType = CType(1, Short)
        Me.txtWhere31.HankakuOnly = False
        Me.txtWhere31.HighlightText = True
        Me.txtWhere31.Location = New System.Drawing.Point(120, 88)
        Me.txtWhere31.MaxLength = 0
        Me.txtWhere31.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere31.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere31.MustBe = False
        Me.txtWhere31.Name = "txtWhere31"
        Me.txtWhere31.ObjectJpName = ""
        Me.txtWhere31.TabIndex = 9
        Me.txtWhere31.Text = "IT2EXCtextBox5"
        Me.txtWhere31.TextMode = 0
        Me.txtWhere31.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere31.ZenkakuOnly = False
        '
        'txtWhere22
        '
        Me.txtWhere22.AllowLower = False
        Me.txtWhere22.AllowNumber = False
        Me.txtWhere22.AllowUpper = False
        Me.txtWhere22.DecimalPlace = 0
        Me.txtWhere22.FormatText = ""
        Me.txtWhere22.FractionMode = False
        Me.txtWhere22.FractionType = CType(1, Short)
        Me.txtWhere22.HankakuOnly = False
        Me.txtWhere22.HighlightText = True
        Me.txtWhere22.Location = New System.Drawing.Point(256, 55)
        Me.txtWhere22.MaxLength = 0
        Me.txtWhere22.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere22.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere22.MustBe = False
        Me.txtWhere22.Name = "txtWhere22"
        Me.txtWhere22.ObjectJpName = ""
        Me.txtWhere22.TabIndex = 8
        Me.txtWhere22.Text = "IT2EXCtextBox4"
        Me.txtWhere22.TextMode = 0
        Me.txtWhere22.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere22.ZenkakuOnly = False
        '
        'txtWhere21
        '
        Me.txtWhere21.AllowLower = False
        Me.txtWhere21.AllowNumber = False
        Me.txtWhere21.AllowUpper = False
        Me.txtWhere21.DecimalPlace = 0
        Me.txtWhere21.FormatText = ""
        Me.txtWhere21.FractionMode = False
        Me.txtWhere21.FractionType = CType(1, Short)
        Me.txtWhere21.HankakuOnly = False
        Me.txtWhere21.HighlightText = True
        Me.txtWhere21.Location = New System.Drawing.Point(120, 55)
        Me.txtWhere21.MaxLength = 0
        Me.txtWhere21.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere21.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere21.MustBe = False
        Me.txtWhere21.Name = "txtWhere21"
        Me.txtWhere21.ObjectJpName = ""
        Me.txtWhere21.TabIndex = 7
        Me.txtWhere21.Text = "IT2EXCtextBox3"
        Me.txtWhere21.TextMode = 0
        Me.txtWhere21.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere21.ZenkakuOnly = False
        '
        'txtWhere12
        '
        Me.txtWhere12.AllowLower = False
        Me.txtWhere12.AllowNumber = False
        Me.txtWhere12.AllowUpper = False
        Me.txtWhere12.DecimalPlace = 0
        Me.txtWhere12.FormatText = ""
        Me.txtWhere12.FractionMode = False
        Me.txtWhere12.FractionType = CType(1, Short)
        Me.txtWhere12.HankakuOnly = False
        Me.txtWhere12.HighlightText = True
        Me.txtWhere12.Location = New System.Drawing.Point(256, 24)
        Me.txtWhere12.MaxLength = 0
        Me.txtWhere12.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere12.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere12.MustBe = False
        Me.txtWhere12.Name = "txtWhere12"
        Me.txtWhere12.ObjectJpName = ""
        Me.txtWhere12.TabIndex = 6
        Me.txtWhere12.Text = "IT2EXCtextBox2"
        Me.txtWhere12.TextMode = 0
        Me.txtWhere12.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere12.ZenkakuOnly = False
        '
        'txtWhere11
        '
        Me.txtWhere11.AllowLower = False
        Me.txtWhere11.AllowNumber = False
        Me.txtWhere11.AllowUpper = False
        Me.txtWhere11.DecimalPlace = 0
        Me.txtWhere11.FormatText = ""
        Me.txtWhere11.FractionMode = False
        Me.txtWhere11.FractionType = CType(1, Short)
        Me.txtWhere11.HankakuOnly = False
        Me.txtWhere11.HighlightText = True
        Me.txtWhere11.Location = New System.Drawing.Point(120, 24)
        Me.txtWhere11.MaxLength = 0
        Me.txtWhere11.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere11.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere11.MustBe = False
        Me.txtWhere11.Name = "txtWhere11"
        Me.txtWhere11.ObjectJpName = ""
        Me.txtWhere11.TabIndex = 5
        Me.txtWhere11.Text = "IT2EXCtextBox1"
        Me.txtWhere11.TextMode = 0
        Me.txtWhere11.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere11.ZenkakuOnly = False
        '
        'cboWhere52
        '
        Me.cboWhere52.AllowLower = False
        Me.cboWhere52.AllowNumber = False
        Me.cboWhere52.AllowUpper = False
        Me.cboWhere52.DecimalPlace = 0
        Me.cboWhere52.FormatText = "#####"
        Me.cboWhere52.Fraction_Mode = False
        Me.cboWhere52.FractionType = CType(1, Short)
        Me.cboWhere52.HankakuOnly = False
        Me.cboWhere52.HighlightText = True
        Me.cboWhere52.Location = New System.Drawing.Point(256, 152)
        Me.cboWhere52.MaxDropDownItems = 50
        Me.cboWhere52.MaxLength = 50
        Me.cboWhere52.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere52.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere52.MustBe = False
        Me.cboWhere52.Name = "cboWhere52"
        Me.cboWhere52.ObjectJpName = ""
        Me.cboWhere52.PressSearchMode = 0
        Me.cboWhere52.Size = New System.Drawing.Size(104, 20)
        Me.cboWhere52.SplitChr = ":"
        Me.cboWhere52.SplitMode = 0
        Me.cboWhere52.TabIndex = 14
        Me.cboWhere52.TextMode = 0
        Me.cboWhere52.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere52.ZenkakuOnly = False
        '
        'cboWhere51
        '
        Me.cboWhere51.AllowLower = False
        Me.cboWhere51.AllowNumber = False
        Me.cboWhere51.AllowUpper = False
        Me.cboWhere51.DecimalPlace = 0
        Me.cboWhere51.FormatText = "######"
        Me.cboWhere51.Fraction_Mode = False
        Me.cboWhere51.FractionType = CType(1, Short)
        Me.cboWhere51.HankakuOnly = False
        Me.cboWhere51.HighlightText = True
        Me.cboWhere51.Location = New System.Drawing.Point(120, 152)
        Me.cboWhere51.MaxDropDownItems = 50
        Me.cboWhere51.MaxLength = 50
        Me.cboWhere51.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere51.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere51.MustBe = False
        Me.cboWhere51.Name = "cboWhere51"
        Me.cboWhere51.ObjectJpName = ""
        Me.cboWhere51.PressSearchMode = 0
        Me.cboWhere51.Size = New System.Drawing.Size(104, 20)
        Me.cboWhere51.SplitChr = ":"
        Me.cboWhere51.SplitMode = 0
        Me.cboWhere51.TabIndex = 13
        Me.cboWhere51.TextMode = 0
        Me.cboWhere51.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere51.ZenkakuOnly = False
        '
        'cboWhere42
        '
        Me.cboWhere42.AllowLower = False
        Me.cboWhere42.AllowNumber = False
        Me.cboWhere42.AllowUpper = False
        Me.cboWhere42.DecimalPlace = 0
        Me.cboWhere42.FormatText = "#####"
        Me.cboWhere42.Fraction_Mode = False
        Me.cboWhere42.FractionType = CType(1, Short)
        Me.cboWhere42.HankakuOnly = False
        Me.cboWhere42.HighlightText = True
        Me.cboWhere42.Location = New System.Drawing.Point(256, 120)
        Me.cboWhere42.MaxDropDownItems = 50
        Me.cboWhere42.MaxLength = 50
        Me.cboWhere42.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere42.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere42.MustBe = False
        Me.cboWhere42.Name = "cboWhere42"
        Me.cboWhere42.ObjectJpName = ""
        Me.cboWhere42.PressSearchMode = 0
        Me.cboWhere42.Size = New System.Drawing.Size(104, 20)
        Me.cboWhere42.SplitChr = ":"
        Me.cboWhere42.SplitMode = 0
        Me.cboWhere42.TabIndex = 12
        Me.cboWhere42.TextMode = 0
        Me.cboWhere42.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere42.ZenkakuOnly = False
        '
        'cboWhere41
        '
        Me.cboWhere41.AllowLower = False
        Me.cboWhere41.AllowNumber = False
        Me.cboWhere41.AllowUpper = False
        Me.cboWhere41.DecimalPlace = 0
        Me.cboWhere41.FormatText = "######"
        Me.cboWhere41.Fraction_Mode = False
        Me.cboWhere41.FractionType = CType(1, Short)
        Me.cboWhere41.HankakuOnly = False
        Me.cboWhere41.HighlightText = True
        Me.cboWhere41.Location = New System.Drawing.Point(120, 120)
        Me.cboWhere41.MaxDropDownItems = 50
        Me.cboWhere41.MaxLength = 50
        Me.cboWhere41.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere41.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere41.MustBe = False
        Me.cboWhere41.Name = "cboWhere41"
        Me.cboWhere41.ObjectJpName = ""
        Me.cboWhere41.PressSearchMode = 0
        Me.cboWhere41.Size = New System.Drawing.Size(104, 20)
        Me.cboWhere41.SplitChr = ":"
        Me.cboWhere41.SplitMode = 0
        Me.cboWhere41.TabIndex = 11
        Me.cboWhere41.TextMode = 0
        Me.cboWhere41.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere41.ZenkakuOnly = False
        '
        'txtWhere52
        '
        Me.txtWhere52.AllowLower = False
        Me.txtWhere52.AllowNumber = False
        Me.txtWhere52.AllowUpper = False
        Me.txtWhere52.DecimalPlace = 0
        Me.txtWhere52.FormatText = ""
        Me.txtWhere52.FractionMode = False
        Me.txtWhere52.FractionType = CType(1, Short)
        Me.txtWhere52.HankakuOnly = False
        Me.txtWhere52.HighlightText = True
        Me.txtWhere52.Location = New System.Drawing.Point(256, 152)
        Me.txtWhere52.MaxLength = 0
        Me.txtWhere52.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere52.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere52.MustBe = False
        Me.txtWhere52.Name = "txtWhere52"
        Me.txtWhere52.ObjectJpName = ""
        Me.txtWhere52.TabIndex = 14
        Me.txtWhere52.Text = "IT2EXCtextBox6"
        Me.txtWhere52.TextMode = 0
        Me.txtWhere52.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere52.ZenkakuOnly = False
        '
        'txtWhere51
        '
        Me.txtWhere51.AllowLower = False
        Me.txtWhere51.AllowNumber = False
        Me.txtWhere51.AllowUpper = False
        Me.txtWhere51.DecimalPlace = 0
        Me.txtWhere51.FormatText = ""
        Me.txtWhere51.FractionMode = False
        Me.txtWhere51.FractionType = CType(1, Short)
        Me.txtWhere51.HankakuOnly = False
        Me.txtWhere51.HighlightText = True
        Me.txtWhere51.Location = New System.Drawing.Point(120, 152)
        Me.txtWhere51.MaxLength = 0
        Me.txtWhere51.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere51.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere51.MustBe = False
        Me.txtWhere51.Name = "txtWhere51"
        Me.txtWhere51.ObjectJpName = ""
        Me.txtWhere51.TabIndex = 13
        Me.txtWhere51.Text = "IT2EXCtextBox5"
        Me.txtWhere51.TextMode = 0
        Me.txtWhere51.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere51.ZenkakuOnly = False
        '
        'txtWhere42
        '
        Me.txtWhere42.AllowLower = False
        Me.txtWhere42.AllowNumber = False
        Me.txtWhere42.AllowUpper = False
        Me.txtWhere42.DecimalPlace = 0
        Me.txtWhere42.FormatText = ""
        Me.txtWhere42.FractionMode = False
        Me.txtWhere42.FractionType = CType(1, Short)
        Me.txtWhere42.HankakuOnly = False
        Me.txtWhere42.HighlightText = True
        Me.txtWhere42.Location = New System.Drawing.Point(256, 120)
        Me.txtWhere42.MaxLength = 0
        Me.txtWhere42.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere42.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere42.MustBe = False
        Me.txtWhere42.Name = "txtWhere42"
        Me.txtWhere42.ObjectJpName = ""
        Me.txtWhere42.TabIndex = 12
        Me.txtWhere42.Text = "IT2EXCtextBox6"
        Me.txtWhere42.TextMode = 0
        Me.txtWhere42.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere42.ZenkakuOnly = False
        '
        'txtWhere41
        '
        Me.txtWhere41.AllowLower = False
        Me.txtWhere41.AllowNumber = False
        Me.txtWhere41.AllowUpper = False
        Me.txtWhere41.DecimalPlace = 0
        Me.txtWhere41.FormatText = ""
        Me.txtWhere41.FractionMode = False
        Me.txtWhere41.FractionType = CType(1, Short)
        Me.txtWhere41.HankakuOnly = False
        Me.txtWhere41.HighlightText = True
        Me.txtWhere41.Location = New System.Drawing.Point(120, 120)
        Me.txtWhere41.MaxLength = 0
        Me.txtWhere41.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere41.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere41.MustBe = False
        Me.txtWhere41.Name = "txtWhere41"
        Me.txtWhere41.ObjectJpName = ""
        Me.txtWhere41.TabIndex = 11
        Me.txtWhere41.Text = "IT2EXCtextBox5"
        Me.txtWhere41.TextMode = 0
        Me.txtWhere41.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere41.ZenkakuOnly = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(384, 368)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(40, 16)
        Me.LinkLabel1.TabIndex = 21
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "参照"
        '
        'lblPath
        '
        Me.lblPath.BackColor = System.Drawing.Color.Transparent
        Me.lblPath.Location = New System.Drawing.Point(16, 352)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(160, 16)
        Me.lblPath.TabIndex = 3
        Me.lblPath.Text = "出力ファイルパス"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.Location = New System.Drawing.Point(272, 400)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(144, 32)
        Me.Button1.TabIndex = 22
        Me.Button1.Text = "出力処理開始"
        '
        'txtOutPath
        '
        Me.txtOutPath.Location = New System.Drawing.Point(32, 368)
        Me.txtOutPath.MaxLength = 250
        Me.txtOutPath.Name = "txtOutPath"
        Me.txtOutPath.Size = New System.Drawing.Size(344, 19)
        Me.txtOutPath.TabIndex = 20
        Me.txtOutPath.Text = "d:\test.csv"
        '
        'grp
        '
        Me.grp.BackColor = System.Drawing.Color.Transparent
        Me.grp.Controls.Add(Me.rdoXml)
        Me.grp.Controls.Add(Me.rdoFix)
        Me.grp.Controls.Add(Me.rdoCsv)
        Me.grp.Location = New System.Drawing.Point(24, 16)
        Me.grp.Name = "grp"
        Me.grp.Size = New System.Drawing.Size(384, 120)
        Me.grp.TabIndex = 0
        Me.grp.TabStop = False
        Me.grp.Text = "ファイル形式"
        '
        'rdoXml
        '
        Me.rdoXml.Location = New System.Drawing.Point(56, 88)
        Me.rdoXml.Name = "rdoXml"
        Me.rdoXml.Size = New System.Drawing.Size(200, 24)
        Me.rdoXml.TabIndex = 3
        Me.rdoXml.Text = "ＸＭＬ"
        '
        'rdoFix
        '
        Me.rdoFix.Location = New System.Drawing.Point(56, 56)
        Me.rdoFix.Name = "rdoFix"
        Me.rdoFix.Size = New System.Drawing.Size(200, 24)
        Me.rdoFix.TabIndex = 2
        Me.rdoFix.Text = "固定長"
        '
        'rdoCsv
        '
        Me.rdoCsv.Location = New System.Drawing.Point(56, 24)
        Me.rdoCsv.Name = "rdoCsv"
        Me.rdoCsv.Size = New System.Drawing.Size(200, 24)
        Me.rdoCsv.TabIndex = 1
        Me.rdoCsv.Text = "ＣＳＶ形式"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Green
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBar1.Divider = False
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(372, 1)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(50, 55)
        Me.ToolBar1.TabIndex = 2
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton1.Text = "閉じる"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "すべてのファイル | *"
        '
        'oemImageList
        '
        Me.oemImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.oemImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmOutputBase
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(422, 500)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmOutputBase"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "データファイル出力"
        Me.Panel1.ResumeLayout(False)
        Me.grpWhere.ResumeLayout(False)
        Me.grp.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
