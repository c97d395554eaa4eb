Partial Public Class FrmBasePrintOut
    Inherits System.Windows.Forms.Form

    'Form は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    '必要なデザイナ変数です。
    Private components As System.ComponentModel.IContainer

    Public WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Public WithEvents tbbPrint As System.Windows.Forms.ToolBarButton
    Public WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Public WithEvents ctlImageList As System.Windows.Forms.ImageList
    Public WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Public WithEvents tbbPreview As System.Windows.Forms.ToolBarButton
    Public WithEvents ctl_Gamen As System.Windows.Forms.Panel
    Public WithEvents rdoAll As RadioButton
    Public WithEvents rdoRe As RadioButton
    Public WithEvents rdoNew As RadioButton
    Public WithEvents rdoRpt5 As RadioButton
    Public WithEvents rdoRpt4 As RadioButton
    Public WithEvents rdoRpt3 As RadioButton
    Public WithEvents rdoRpt2 As RadioButton
    Public WithEvents rdoRpt1 As RadioButton
    Public WithEvents lblWhere5 As Label
    Public WithEvents lblWhere4 As Label
    Public WithEvents lblWhere3 As Label
    Public WithEvents lblWhere2 As Label
    Public WithEvents lblWhere1 As Label
    Public WithEvents txtWhere1 As WeldeVio.IT2EXCtextBox
    Public WithEvents grpData As GroupBox
    Public WithEvents grpRpt As GroupBox
    Public WithEvents grpWhere As GroupBox
    Public WithEvents cboWhere10 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboWhere9 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboWhere8 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboWhere7 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboWhere6 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboWhere5 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboWhere3 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboWhere1 As WeldeVio.IT2EXCcmbBox
    Public WithEvents txtWhere3 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtWhere5 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtWhere6 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtWhere7 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtWhere8 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtWhere9 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtWhere10 As WeldeVio.IT2EXCtextBox
    Public WithEvents cboWhere2 As WeldeVio.IT2EXCcmbBox
    Public WithEvents cboWhere4 As WeldeVio.IT2EXCcmbBox
    Public WithEvents txtWhere2 As WeldeVio.IT2EXCtextBox
    Public WithEvents txtWhere4 As WeldeVio.IT2EXCtextBox
    Public WithEvents lblAnd5 As Label
    Public WithEvents lblAnd4 As Label
    Public WithEvents lblAnd3 As Label
    Public WithEvents lblAnd1 As Label
    Public WithEvents lblAnd2 As Label
    Public WithEvents oemImageList As System.Windows.Forms.ImageList

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmBasePrintOut))
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbPrint = New System.Windows.Forms.ToolBarButton
        Me.tbbPreview = New System.Windows.Forms.ToolBarButton
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ctl_Gamen = New System.Windows.Forms.Panel
        Me.grpData = New System.Windows.Forms.GroupBox
        Me.rdoAll = New System.Windows.Forms.RadioButton
        Me.rdoRe = New System.Windows.Forms.RadioButton
        Me.rdoNew = New System.Windows.Forms.RadioButton
        Me.grpRpt = New System.Windows.Forms.GroupBox
        Me.rdoRpt5 = New System.Windows.Forms.RadioButton
        Me.rdoRpt4 = New System.Windows.Forms.RadioButton
        Me.rdoRpt3 = New System.Windows.Forms.RadioButton
        Me.rdoRpt2 = New System.Windows.Forms.RadioButton
        Me.rdoRpt1 = New System.Windows.Forms.RadioButton
        Me.grpWhere = New System.Windows.Forms.GroupBox
        Me.lblAnd2 = New System.Windows.Forms.Label()
        Me.lblAnd1 = New System.Windows.Forms.Label()
        Me.txtWhere4 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtWhere2 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.lblAnd5 = New System.Windows.Forms.Label()
        Me.lblAnd4 = New System.Windows.Forms.Label()
        Me.lblAnd3 = New System.Windows.Forms.Label()
        Me.lblWhere5 = New System.Windows.Forms.Label
        Me.lblWhere4 = New System.Windows.Forms.Label
        Me.lblWhere3 = New System.Windows.Forms.Label
        Me.lblWhere2 = New System.Windows.Forms.Label
        Me.lblWhere1 = New System.Windows.Forms.Label
        Me.txtWhere10 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtWhere9 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtWhere8 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtWhere7 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtWhere6 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtWhere5 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtWhere3 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtWhere1 = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.cboWhere4 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere2 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere10 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere9 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere8 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere7 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere6 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere5 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere3 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.cboWhere1 = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.oemImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctl_Gamen.SuspendLayout()
        Me.grpData.SuspendLayout()
        Me.grpRpt.SuspendLayout()
        Me.grpWhere.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbPrint, Me.tbbPreview})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Location = New System.Drawing.Point(10, 1)
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(136, 55)
        Me.ctlToolBar.TabIndex = 0
        '
        'tbbPrint
        '
        Me.tbbPrint.ImageIndex = 2
        Me.tbbPrint.Text = "　印刷　"
        '
        'tbbPreview
        '
        Me.tbbPreview.ImageIndex = 1
        Me.tbbPreview.Text = "プレビュー　"
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar_Exit.Divider = False
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.DropDownArrows = True
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(444, 1)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(50, 55)
        Me.ctlToolBar_Exit.TabIndex = 1
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Text = "閉じる"
        '
        'ctl_Gamen
        '
        Me.ctl_Gamen.BackColor = System.Drawing.Color.Beige
        Me.ctl_Gamen.BackgroundImage = CType(resources.GetObject("ctl_Gamen.BackgroundImage"), System.Drawing.Image)
        Me.ctl_Gamen.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctl_Gamen.Controls.Add(Me.grpData)
        Me.ctl_Gamen.Controls.Add(Me.grpRpt)
        Me.ctl_Gamen.Controls.Add(Me.grpWhere)
        Me.ctl_Gamen.Location = New System.Drawing.Point(0, 56)
        Me.ctl_Gamen.Name = "ctl_Gamen"
        Me.ctl_Gamen.Size = New System.Drawing.Size(608, 648)
        Me.ctl_Gamen.TabIndex = 6
        '
        'grpData
        '
        Me.grpData.BackColor = System.Drawing.Color.Transparent
        Me.grpData.Controls.Add(Me.rdoAll)
        Me.grpData.Controls.Add(Me.rdoRe)
        Me.grpData.Controls.Add(Me.rdoNew)
        Me.grpData.Location = New System.Drawing.Point(24, 416)
        Me.grpData.Name = "grpData"
        Me.grpData.Size = New System.Drawing.Size(448, 64)
        Me.grpData.TabIndex = 7
        Me.grpData.TabStop = False
        Me.grpData.Text = "対象"
        '
        'rdoAll
        '
        Me.rdoAll.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoAll.Location = New System.Drawing.Point(296, 24)
        Me.rdoAll.Name = "rdoAll"
        Me.rdoAll.Size = New System.Drawing.Size(120, 25)
        Me.rdoAll.TabIndex = 10
        Me.rdoAll.Text = "両方"
        '
        'rdoRe
        '
        Me.rdoRe.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoRe.Location = New System.Drawing.Point(160, 24)
        Me.rdoRe.Name = "rdoRe"
        Me.rdoRe.Size = New System.Drawing.Size(120, 25)
        Me.rdoRe.TabIndex = 9
        Me.rdoRe.Text = "再発行"
        '
        'rdoNew
        '
        Me.rdoNew.Checked = True
        Me.rdoNew.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoNew.Location = New System.Drawing.Point(32, 24)
        Me.rdoNew.Name = "rdoNew"
        Me.rdoNew.Size = New System.Drawing.Size(120, 25)
        Me.rdoNew.TabIndex = 8
        Me.rdoNew.TabStop = True
        Me.rdoNew.Text = "未発行"
        '
        'grpRpt
        '
        Me.grpRpt.BackColor = System.Drawing.Color.Transparent
        Me.grpRpt.Controls.Add(Me.rdoRpt5)
        Me.grpRpt.Controls.Add(Me.rdoRpt4)
        Me.grpRpt.Controls.Add(Me.rdoRpt3)
        Me.grpRpt.Controls.Add(Me.rdoRpt2)
        Me.grpRpt.Controls.Add(Me.rdoRpt1)
        Me.grpRpt.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpRpt.Location = New System.Drawing.Point(24, 24)
        Me.grpRpt.Name = "grpRpt"
        Me.grpRpt.Size = New System.Drawing.Size(448, 176)
        Me.grpRpt.TabIndex = 6
        Me.grpRpt.TabStop = False
        Me.grpRpt.Text = "出力帳票"
        '
        'rdoRpt5
        '
        Me.rdoRpt5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoRpt5.Location = New System.Drawing.Point(56, 144)
        Me.rdoRpt5.Name = "rdoRpt5"
        Me.rdoRpt5.Size = New System.Drawing.Size(336, 25)
        Me.rdoRpt5.TabIndex = 13
        Me.rdoRpt5.Text = "帳票"
        '
        'rdoRpt4
        '
        Me.rdoRpt4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoRpt4.Location = New System.Drawing.Point(56, 112)
        Me.rdoRpt4.Name = "rdoRpt4"
        Me.rdoRpt4.Size = New System.Drawing.Size(336, 25)
        Me.rdoRpt4.TabIndex = 12
        Me.rdoRpt4.Text = "帳票"
        '
        'rdoRpt3
        '
        Me.rdoRpt3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoRpt3.Location = New System.Drawing.Point(56, 80)
        Me.rdoRpt3.Name = "rdoRpt3"
        Me.rdoRpt3.Size = New System.Drawing.Size(336, 25)
        Me.rdoRpt3.TabIndex = 11
        Me.rdoRpt3.Text = "帳票"
        '
        'rdoRpt2
        '
        Me.rdoRpt2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoRpt2.Location = New System.Drawing.Point(56, 48)
        Me.rdoRpt2.Name = "rdoRpt2"
        Me.rdoRpt2.Size = New System.Drawing.Size(336, 25)
        Me.rdoRpt2.TabIndex = 10
        Me.rdoRpt2.Text = "帳票"
        '
        'rdoRpt1
        '
        Me.rdoRpt1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rdoRpt1.Location = New System.Drawing.Point(56, 16)
        Me.rdoRpt1.Name = "rdoRpt1"
        Me.rdoRpt1.Size = New System.Drawing.Size(336, 25)
        Me.rdoRpt1.TabIndex = 9
        Me.rdoRpt1.Text = "帳票"
        '
        'grpWhere
        '
        Me.grpWhere.BackColor = System.Drawing.Color.Transparent
        Me.grpWhere.Controls.Add(Me.lblAnd2)
        Me.grpWhere.Controls.Add(Me.lblAnd1)
        Me.grpWhere.Controls.Add(Me.txtWhere4)
        Me.grpWhere.Controls.Add(Me.txtWhere2)
        Me.grpWhere.Controls.Add(Me.lblAnd5)
        Me.grpWhere.Controls.Add(Me.lblAnd4)
        Me.grpWhere.Controls.Add(Me.lblAnd3)
        Me.grpWhere.Controls.Add(Me.lblWhere5)
        Me.grpWhere.Controls.Add(Me.lblWhere4)
        Me.grpWhere.Controls.Add(Me.lblWhere3)
        Me.grpWhere.Controls.Add(Me.lblWhere2)
        Me.grpWhere.Controls.Add(Me.lblWhere1)
        Me.grpWhere.Controls.Add(Me.txtWhere10)
        Me.grpWhere.Controls.Add(Me.txtWhere9)
        Me.grpWhere.Controls.Add(Me.txtWhere8)
        Me.grpWhere.Controls.Add(Me.txtWhere7)
        Me.grpWhere.Controls.Add(Me.txtWhere6)
        Me.grpWhere.Controls.Add(Me.txtWhere5)
        Me.grpWhere.Controls.Add(Me.txtWhere3)
        Me.grpWhere.Controls.Add(Me.txtWhere1)
        Me.grpWhere.Controls.Add(Me.cboWhere4)
        Me.grpWhere.Controls.Add(Me.cboWhere2)
        Me.grpWhere.Controls.Add(Me.cboWhere10)
        Me.grpWhere.Controls.Add(Me.cboWhere9)
        Me.grpWhere.Controls.Add(Me.cboWhere8)
        Me.grpWhere.Controls.Add(Me.cboWhere7)
        Me.grpWhere.Controls.Add(Me.cboWhere6)
        Me.grpWhere.Controls.Add(Me.cboWhere5)
        Me.grpWhere.Controls.Add(Me.cboWhere3)
        Me.grpWhere.Controls.Add(Me.cboWhere1)
        Me.grpWhere.Location = New System.Drawing.Point(24, 216)
        Me.grpWhere.Name = "grpWhere"
        Me.grpWhere.Size = New System.Drawing.Size(448, 192)
        Me.grpWhere.TabIndex = 6
        Me.grpWhere.TabStop = False
        Me.grpWhere.Text = "出力条件"
        '
        'lblAnd2
        '
        Me.lblAnd2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold)
        Me.lblAnd2.Location = New System.Drawing.Point(280, 56)
        Me.lblAnd2.Name = "lblAnd2"
        Me.lblAnd2.Size = New System.Drawing.Size(24, 23)
        Me.lblAnd2.TabIndex = 29
        Me.lblAnd2.Text = "～"
        Me.lblAnd2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAnd1
        '
        Me.lblAnd1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold)
        Me.lblAnd1.Location = New System.Drawing.Point(280, 24)
        Me.lblAnd1.Name = "lblAnd1"
        Me.lblAnd1.Size = New System.Drawing.Size(24, 23)
        Me.lblAnd1.TabIndex = 28
        Me.lblAnd1.Text = "～"
        Me.lblAnd1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtWhere4
        '
        Me.txtWhere4.AllowLower = False
        Me.txtWhere4.AllowNumber = False
        Me.txtWhere4.AllowUpper = False
        Me.txtWhere4.DecimalPlace = 0
        Me.txtWhere4.FormatText = ""
        Me.txtWhere4.FractionMode = False
        Me.txtWhere4.FractionType = 1
        Me.txtWhere4.HankakuOnly = False
        Me.txtWhere4.HighlightText = True
        Me.txtWhere4.Location = New System.Drawing.Point(312, 56)
        Me.txtWhere4.MaxLength = 0
        Me.txtWhere4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere4.MustBe = False
        Me.txtWhere4.Name = "txtWhere4"
        Me.txtWhere4.ObjectJpName = ""
        Me.txtWhere4.Size = New System.Drawing.Size(120, 19)
        Me.txtWhere4.TabIndex = 13
        Me.txtWhere4.Text = ""
        Me.txtWhere4.TextMode = 0
        Me.txtWhere4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere4.ZenkakuOnly = False
        '
        'txtWhere2
        '
        Me.txtWhere2.AllowLower = False
        Me.txtWhere2.AllowNumber = False
        Me.txtWhere2.AllowUpper = False
        Me.txtWhere2.DecimalPlace = 0
        Me.txtWhere2.FormatText = ""
        Me.txtWhere2.FractionMode = False
        Me.txtWhere2.FractionType = 1
        Me.txtWhere2.HankakuOnly = False
        Me.txtWhere2.HighlightText = True
        Me.txtWhere2.Location = New System.Drawing.Point(312, 24)
        Me.txtWhere2.MaxLength = 0
        Me.txtWhere2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere2.MustBe = False
        Me.txtWhere2.Name = "txtWhere2"
        Me.txtWhere2.ObjectJpName = ""
        Me.txtWhere2.Size = New System.Drawing.Size(120, 19)
        Me.txtWhere2.TabIndex = 11
        Me.txtWhere2.Text = ""
        Me.txtWhere2.TextMode = 0
        Me.txtWhere2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere2.ZenkakuOnly = False
        '
        'lblAnd5
        '
        Me.lblAnd5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold)
        Me.lblAnd5.Location = New System.Drawing.Point(280, 152)
        Me.lblAnd5.Name = "lblAnd5"
        Me.lblAnd5.Size = New System.Drawing.Size(24, 23)
        Me.lblAnd5.TabIndex = 15
        Me.lblAnd5.Text = "～"
        Me.lblAnd5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAnd4
        '
        Me.lblAnd4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold)
        Me.lblAnd4.Location = New System.Drawing.Point(280, 120)
        Me.lblAnd4.Name = "lblAnd4"
        Me.lblAnd4.Size = New System.Drawing.Size(24, 23)
        Me.lblAnd4.TabIndex = 14
        Me.lblAnd4.Text = "～"
        Me.lblAnd4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAnd3
        '
        Me.lblAnd3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold)
        Me.lblAnd3.Location = New System.Drawing.Point(280, 88)
        Me.lblAnd3.Name = "lblAnd3"
        Me.lblAnd3.Size = New System.Drawing.Size(24, 23)
        Me.lblAnd3.TabIndex = 13
        Me.lblAnd3.Text = "～"
        Me.lblAnd3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWhere5
        '
        Me.lblWhere5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWhere5.Location = New System.Drawing.Point(16, 152)
        Me.lblWhere5.Name = "lblWhere5"
        Me.lblWhere5.Size = New System.Drawing.Size(136, 23)
        Me.lblWhere5.TabIndex = 7
        Me.lblWhere5.Text = "Label5"
        Me.lblWhere5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWhere4
        '
        Me.lblWhere4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWhere4.Location = New System.Drawing.Point(16, 120)
        Me.lblWhere4.Name = "lblWhere4"
        Me.lblWhere4.Size = New System.Drawing.Size(136, 23)
        Me.lblWhere4.TabIndex = 6
        Me.lblWhere4.Text = "Label4"
        Me.lblWhere4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWhere3
        '
        Me.lblWhere3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWhere3.Location = New System.Drawing.Point(16, 88)
        Me.lblWhere3.Name = "lblWhere3"
        Me.lblWhere3.Size = New System.Drawing.Size(136, 23)
        Me.lblWhere3.TabIndex = 5
        Me.lblWhere3.Text = "Label3"
        Me.lblWhere3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWhere2
        '
        Me.lblWhere2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWhere2.Location = New System.Drawing.Point(16, 56)
        Me.lblWhere2.Name = "lblWhere2"
        Me.lblWhere2.Size = New System.Drawing.Size(136, 23)
        Me.lblWhere2.TabIndex = 4
        Me.lblWhere2.Text = "Label2"
        Me.lblWhere2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblWhere1
        '
        Me.lblWhere1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWhere1.Location = New System.Drawing.Point(16, 24)
        Me.lblWhere1.Name = "lblWhere1"
        Me.lblWhere1.Size = New System.Drawing.Size(136, 23)
        Me.lblWhere1.TabIndex = 3
        Me.lblWhere1.Text = "Label1"
        Me.lblWhere1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtWhere10
        '
        Me.txtWhere10.AllowLower = False
        Me.txtWhere10.AllowNumber = False
        Me.txtWhere10.AllowUpper = False
        Me.txtWhere10.DecimalPlace = 0
        Me.txtWhere10.FormatText = ""
        Me.txtWhere10.FractionMode = False
        Me.txtWhere10.FractionType = 1
        Me.txtWhere10.HankakuOnly = False
        Me.txtWhere10.HighlightText = True
        Me.txtWhere10.Location = New System.Drawing.Point(312, 152)
        Me.txtWhere10.MaxLength = 0
        Me.txtWhere10.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere10.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere10.MustBe = False
        Me.txtWhere10.Name = "txtWhere10"
        Me.txtWhere10.ObjectJpName = ""
        Me.txtWhere10.Size = New System.Drawing.Size(120, 19)
        Me.txtWhere10.TabIndex = 19
        Me.txtWhere10.Text = ""
        Me.txtWhere10.TextMode = 0
        Me.txtWhere10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere10.ZenkakuOnly = False
        '
        'txtWhere9
        '
        Me.txtWhere9.AllowLower = False
        Me.txtWhere9.AllowNumber = False
        Me.txtWhere9.AllowUpper = False
        Me.txtWhere9.DecimalPlace = 0
        Me.txtWhere9.FormatText = ""
        Me.txtWhere9.FractionMode = False
        Me.txtWhere9.FractionType = 1
        Me.txtWhere9.HankakuOnly = False
        Me.txtWhere9.HighlightText = True
        Me.txtWhere9.Location = New System.Drawing.Point(152, 152)
        Me.txtWhere9.MaxLength = 0
        Me.txtWhere9.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere9.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere9.MustBe = False
        Me.txtWhere9.Name = "txtWhere9"
        Me.txtWhere9.ObjectJpName = ""
        Me.txtWhere9.Size = New System.Drawing.Size(120, 19)
        Me.txtWhere9.TabIndex = 18
        Me.txtWhere9.Text = ""
        Me.txtWhere9.TextMode = 0
        Me.txtWhere9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere9.ZenkakuOnly = False
        '
        'txtWhere8
        '
        Me.txtWhere8.AllowLower = False
        Me.txtWhere8.AllowNumber = False
        Me.txtWhere8.AllowUpper = False
        Me.txtWhere8.DecimalPlace = 0
        Me.txtWhere8.FormatText = ""
        Me.txtWhere8.FractionMode = False
        Me.txtWhere8.FractionType = 1
        Me.txtWhere8.HankakuOnly = False
        Me.txtWhere8.HighlightText = True
        Me.txtWhere8.Location = New System.Drawing.Point(312, 120)
        Me.txtWhere8.MaxLength = 0
        Me.txtWhere8.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere8.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere8.MustBe = False
        Me.txtWhere8.Name = "txtWhere8"
        Me.txtWhere8.ObjectJpName = ""
        Me.txtWhere8.Size = New System.Drawing.Size(120, 19)
        Me.txtWhere8.TabIndex = 17
        Me.txtWhere8.Text = ""
        Me.txtWhere8.TextMode = 0
        Me.txtWhere8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere8.ZenkakuOnly = False
        '
        'txtWhere7
        '
        Me.txtWhere7.AllowLower = False
        Me.txtWhere7.AllowNumber = False
        Me.txtWhere7.AllowUpper = False
        Me.txtWhere7.DecimalPlace = 0
        Me.txtWhere7.FormatText = ""
        Me.txtWhere7.FractionMode = False
        Me.txtWhere7.FractionType = 1
        Me.txtWhere7.HankakuOnly = False
        Me.txtWhere7.HighlightText = True
        Me.txtWhere7.Location = New System.Drawing.Point(152, 120)
        Me.txtWhere7.MaxLength = 0
        Me.txtWhere7.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere7.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere7.MustBe = False
        Me.txtWhere7.Name = "txtWhere7"
        Me.txtWhere7.ObjectJpName = ""
        Me.txtWhere7.Size = New System.Drawing.Size(120, 19)
        Me.txtWhere7.TabIndex = 16
        Me.txtWhere7.Text = ""
        Me.txtWhere7.TextMode = 0
        Me.txtWhere7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere7.ZenkakuOnly = False
        '
        'txtWhere6
        '
        Me.txtWhere6.AllowLower = False
        Me.txtWhere6.AllowNumber = False
        Me.txtWhere6.AllowUpper = False
        Me.txtWhere6.DecimalPlace = 0
        Me.txtWhere6.FormatText = ""
        Me.txtWhere6.FractionMode = False
        Me.txtWhere6.FractionType = 1
        Me.txtWhere6.HankakuOnly = False
        Me.txtWhere6.HighlightText = True
        Me.txtWhere6.Location = New System.Drawing.Point(312, 88)
        Me.txtWhere6.MaxLength = 0
        Me.txtWhere6.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere6.MustBe = False
        Me.txtWhere6.Name = "txtWhere6"
        Me.txtWhere6.ObjectJpName = ""
        Me.txtWhere6.Size = New System.Drawing.Size(120, 19)
        Me.txtWhere6.TabIndex = 15
        Me.txtWhere6.Text = ""
        Me.txtWhere6.TextMode = 0
        Me.txtWhere6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere6.ZenkakuOnly = False
        '
        'txtWhere5
        '
        Me.txtWhere5.AllowLower = False
        Me.txtWhere5.AllowNumber = False
        Me.txtWhere5.AllowUpper = False
        Me.txtWhere5.DecimalPlace = 0
        Me.txtWhere5.FormatText = ""
        Me.txtWhere5.FractionMode = False
        Me.txtWhere5.FractionType = 1
        Me.txtWhere5.HankakuOnly = False
        Me.txtWhere5.HighlightText = True
        Me.txtWhere5.Location = New System.Drawing.Point(152, 88)
        Me.txtWhere5.MaxLength = 0
        Me.txtWhere5.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere5.MustBe = False
        Me.txtWhere5.Name = "txtWhere5"
        Me.txtWhere5.ObjectJpName = ""
        Me.txtWhere5.Size = New System.Drawing.Size(120, 19)
        Me.txtWhere5.TabIndex = 14
        Me.txtWhere5.Text = ""
        Me.txtWhere5.TextMode = 0
        Me.txtWhere5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere5.ZenkakuOnly = False
        '
        'txtWhere3
        '
        Me.txtWhere3.AllowLower = False
        Me.txtWhere3.AllowNumber = False
        Me.txtWhere3.AllowUpper = False
        Me.txtWhere3.DecimalPlace = 0
        Me.txtWhere3.FormatText = ""
        Me.txtWhere3.FractionMode = False
        Me.txtWhere3.FractionType = 1
        Me.txtWhere3.HankakuOnly = False
        Me.txtWhere3.HighlightText = True
        Me.txtWhere3.Location = New System.Drawing.Point(152, 56)
        Me.txtWhere3.MaxLength = 0
        Me.txtWhere3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere3.MustBe = False
        Me.txtWhere3.Name = "txtWhere3"
        Me.txtWhere3.ObjectJpName = ""
        Me.txtWhere3.Size = New System.Drawing.Size(120, 19)
        Me.txtWhere3.TabIndex = 12
        Me.txtWhere3.Text = ""
        Me.txtWhere3.TextMode = 0
        Me.txtWhere3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere3.ZenkakuOnly = False
        '
        'txtWhere1
        '
        Me.txtWhere1.AllowLower = False
        Me.txtWhere1.AllowNumber = False
        Me.txtWhere1.AllowUpper = False
        Me.txtWhere1.DecimalPlace = 0
        Me.txtWhere1.FormatText = ""
        Me.txtWhere1.FractionMode = False
        Me.txtWhere1.FractionType = 1
        Me.txtWhere1.HankakuOnly = False
        Me.txtWhere1.HighlightText = True
        Me.txtWhere1.Location = New System.Drawing.Point(152, 24)
        Me.txtWhere1.MaxLength = 0
        Me.txtWhere1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere1.MustBe = False
        Me.txtWhere1.Name = "txtWhere1"
        Me.txtWhere1.ObjectJpName = ""
        Me.txtWhere1.Size = New System.Drawing.Size(120, 19)
        Me.txtWhere1.TabIndex = 10
        Me.txtWhere1.Text = ""
        Me.txtWhere1.TextMode = 0
        Me.txtWhere1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtWhere1.ZenkakuOnly = False
        '
        'cboWhere4
        '
        Me.cboWhere4.AllowLower = False
        Me.cboWhere4.AllowNumber = False
        Me.cboWhere4.AllowUpper = False
        Me.cboWhere4.DecimalPlace = 0
        Me.cboWhere4.FormatText = "###,###,###.##"
        Me.cboWhere4.Fraction_Mode = False
        Me.cboWhere4.FractionType = 1
        Me.cboWhere4.HankakuOnly = False
        Me.cboWhere4.HighlightText = True
        Me.cboWhere4.Location = New System.Drawing.Point(312, 56)
        Me.cboWhere4.MaxLength = 20
        Me.cboWhere4.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere4.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere4.MustBe = False
        Me.cboWhere4.Name = "cboWhere4"
        Me.cboWhere4.ObjectJpName = ""
        Me.cboWhere4.PressSearchMode = 0
        Me.cboWhere4.Size = New System.Drawing.Size(121, 20)
        Me.cboWhere4.SplitChr = ":"
        Me.cboWhere4.SplitMode = 0
        Me.cboWhere4.TabIndex = 13
        Me.cboWhere4.TextMode = 0
        Me.cboWhere4.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere4.ZenkakuOnly = False
        Me.cboWhere4.Text = ""
        '
        'cboWhere2
        '
        Me.cboWhere2.AllowLower = False
        Me.cboWhere2.AllowNumber = False
        Me.cboWhere2.AllowUpper = False
        Me.cboWhere2.DecimalPlace = 0
        Me.cboWhere2.FormatText = "###,###,###.##"
        Me.cboWhere2.Fraction_Mode = False
        Me.cboWhere2.FractionType = 1
        Me.cboWhere2.HankakuOnly = False
        Me.cboWhere2.HighlightText = True
        Me.cboWhere2.Location = New System.Drawing.Point(312, 24)
        Me.cboWhere2.MaxLength = 20
        Me.cboWhere2.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere2.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere2.MustBe = False
        Me.cboWhere2.Name = "cboWhere2"
        Me.cboWhere2.ObjectJpName = ""
        Me.cboWhere2.PressSearchMode = 0
        Me.cboWhere2.Size = New System.Drawing.Size(121, 20)
        Me.cboWhere2.SplitChr = ":"
        Me.cboWhere2.SplitMode = 0
        Me.cboWhere2.TabIndex = 11
        Me.cboWhere2.TextMode = 0
        Me.cboWhere2.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere2.ZenkakuOnly = False
        Me.cboWhere2.Text = ""
        '
        'cboWhere10
        '
        Me.cboWhere10.AllowLower = False
        Me.cboWhere10.AllowNumber = False
        Me.cboWhere10.AllowUpper = False
        Me.cboWhere10.DecimalPlace = 0
        Me.cboWhere10.FormatText = "###,###,###.##"
        Me.cboWhere10.Fraction_Mode = False
        Me.cboWhere10.FractionType = 1
        Me.cboWhere10.HankakuOnly = False
        Me.cboWhere10.HighlightText = True
        Me.cboWhere10.Location = New System.Drawing.Point(312, 152)
        Me.cboWhere10.MaxLength = 20
        Me.cboWhere10.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere10.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere10.MustBe = False
        Me.cboWhere10.Name = "cboWhere10"
        Me.cboWhere10.ObjectJpName = ""
        Me.cboWhere10.PressSearchMode = 0
        Me.cboWhere10.Size = New System.Drawing.Size(121, 20)
        Me.cboWhere10.SplitChr = ":"
        Me.cboWhere10.SplitMode = 0
        Me.cboWhere10.TabIndex = 19
        Me.cboWhere10.TextMode = 0
        Me.cboWhere10.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere10.ZenkakuOnly = False
        Me.cboWhere10.Text = ""
        '
        'cboWhere9
        '
        Me.cboWhere9.AllowLower = False
        Me.cboWhere9.AllowNumber = False
        Me.cboWhere9.AllowUpper = False
        Me.cboWhere9.DecimalPlace = 0
        Me.cboWhere9.FormatText = "###,###,###.##"
        Me.cboWhere9.Fraction_Mode = False
        Me.cboWhere9.FractionType = 1
        Me.cboWhere9.HankakuOnly = False
        Me.cboWhere9.HighlightText = True
        Me.cboWhere9.Location = New System.Drawing.Point(152, 152)
        Me.cboWhere9.MaxLength = 20
        Me.cboWhere9.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere9.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere9.MustBe = False
        Me.cboWhere9.Name = "cboWhere9"
        Me.cboWhere9.ObjectJpName = ""
        Me.cboWhere9.PressSearchMode = 0
        Me.cboWhere9.Size = New System.Drawing.Size(121, 20)
        Me.cboWhere9.SplitChr = ":"
        Me.cboWhere9.SplitMode = 0
        Me.cboWhere9.TabIndex = 18
        Me.cboWhere9.TextMode = 0
        Me.cboWhere9.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere9.ZenkakuOnly = False
        Me.cboWhere9.Text = ""
        '
        'cboWhere8
        '
        Me.cboWhere8.AllowLower = False
        Me.cboWhere8.AllowNumber = False
        Me.cboWhere8.AllowUpper = False
        Me.cboWhere8.DecimalPlace = 0
        Me.cboWhere8.FormatText = "###,###,###.##"
        Me.cboWhere8.Fraction_Mode = False
        Me.cboWhere8.FractionType = 1
        Me.cboWhere8.HankakuOnly = False
        Me.cboWhere8.HighlightText = True
        Me.cboWhere8.Location = New System.Drawing.Point(312, 120)
        Me.cboWhere8.MaxLength = 20
        Me.cboWhere8.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere8.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere8.MustBe = False
        Me.cboWhere8.Name = "cboWhere8"
        Me.cboWhere8.ObjectJpName = ""
        Me.cboWhere8.PressSearchMode = 0
        Me.cboWhere8.Size = New System.Drawing.Size(121, 20)
        Me.cboWhere8.SplitChr = ":"
        Me.cboWhere8.SplitMode = 0
        Me.cboWhere8.TabIndex = 17
        Me.cboWhere8.TextMode = 0
        Me.cboWhere8.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere8.ZenkakuOnly = False
        Me.cboWhere8.Text = ""
        '
        'cboWhere7
        '
        Me.cboWhere7.AllowLower = False
        Me.cboWhere7.AllowNumber = False
        Me.cboWhere7.AllowUpper = False
        Me.cboWhere7.DecimalPlace = 0
        Me.cboWhere7.FormatText = "###,###,###.##"
        Me.cboWhere7.Fraction_Mode = False
        Me.cboWhere7.FractionType = 1
        Me.cboWhere7.HankakuOnly = False
        Me.cboWhere7.HighlightText = True
        Me.cboWhere7.Location = New System.Drawing.Point(152, 120)
        Me.cboWhere7.MaxLength = 20
        Me.cboWhere7.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere7.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere7.MustBe = False
        Me.cboWhere7.Name = "cboWhere7"
        Me.cboWhere7.ObjectJpName = ""
        Me.cboWhere7.PressSearchMode = 0
        Me.cboWhere7.Size = New System.Drawing.Size(121, 20)
        Me.cboWhere7.SplitChr = ":"
        Me.cboWhere7.SplitMode = 0
        Me.cboWhere7.TabIndex = 16
        Me.cboWhere7.TextMode = 0
        Me.cboWhere7.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere7.ZenkakuOnly = False
        Me.cboWhere7.Text = ""
        '
        'cboWhere6
        '
        Me.cboWhere6.AllowLower = False
        Me.cboWhere6.AllowNumber = False
        Me.cboWhere6.AllowUpper = False
        Me.cboWhere6.DecimalPlace = 0
        Me.cboWhere6.FormatText = "###,###,###.##"
        Me.cboWhere6.Fraction_Mode = False
        Me.cboWhere6.FractionType = 1
        Me.cboWhere6.HankakuOnly = False
        Me.cboWhere6.HighlightText = True
        Me.cboWhere6.Location = New System.Drawing.Point(312, 88)
        Me.cboWhere6.MaxLength = 20
        Me.cboWhere6.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere6.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere6.MustBe = False
        Me.cboWhere6.Name = "cboWhere6"
        Me.cboWhere6.ObjectJpName = ""
        Me.cboWhere6.PressSearchMode = 0
        Me.cboWhere6.Size = New System.Drawing.Size(121, 20)
        Me.cboWhere6.SplitChr = ":"
        Me.cboWhere6.SplitMode = 0
        Me.cboWhere6.TabIndex = 15
        Me.cboWhere6.TextMode = 0
        Me.cboWhere6.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere6.ZenkakuOnly = False
        Me.cboWhere6.Text = ""
        '
        'cboWhere5
        '
        Me.cboWhere5.AllowLower = False
        Me.cboWhere5.AllowNumber = False
        Me.cboWhere5.AllowUpper = False
        Me.cboWhere5.DecimalPlace = 0
        Me.cboWhere5.FormatText = "###,###,###.##"
        Me.cboWhere5.Fraction_Mode = False
        Me.cboWhere5.FractionType = 1
        Me.cboWhere5.HankakuOnly = False
        Me.cboWhere5.HighlightText = True
        Me.cboWhere5.Location = New System.Drawing.Point(152, 88)
        Me.cboWhere5.MaxLength = 20
        Me.cboWhere5.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere5.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere5.MustBe = False
        Me.cboWhere5.Name = "cboWhere5"
        Me.cboWhere5.ObjectJpName = ""
        Me.cboWhere5.PressSearchMode = 0
        Me.cboWhere5.Size = New System.Drawing.Size(121, 20)
        Me.cboWhere5.SplitChr = ":"
        Me.cboWhere5.SplitMode = 0
        Me.cboWhere5.TabIndex = 14
        Me.cboWhere5.TextMode = 0
        Me.cboWhere5.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere5.ZenkakuOnly = False
        Me.cboWhere5.Text = ""
        '
        'cboWhere3
        '
        Me.cboWhere3.AllowLower = False
        Me.cboWhere3.AllowNumber = False
        Me.cboWhere3.AllowUpper = False
        Me.cboWhere3.DecimalPlace = 0
        Me.cboWhere3.FormatText = "###,###,###.##"
        Me.cboWhere3.Fraction_Mode = False
        Me.cboWhere3.FractionType = 1
        Me.cboWhere3.HankakuOnly = False
        Me.cboWhere3.HighlightText = True
        Me.cboWhere3.Location = New System.Drawing.Point(152, 56)
        Me.cboWhere3.MaxLength = 20
        Me.cboWhere3.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere3.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere3.MustBe = False
        Me.cboWhere3.Name = "cboWhere3"
        Me.cboWhere3.ObjectJpName = ""
        Me.cboWhere3.PressSearchMode = 0
        Me.cboWhere3.Size = New System.Drawing.Size(121, 20)
        Me.cboWhere3.SplitChr = ":"
        Me.cboWhere3.SplitMode = 0
        Me.cboWhere3.TabIndex = 12
        Me.cboWhere3.TextMode = 0
        Me.cboWhere3.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere3.ZenkakuOnly = False
        Me.cboWhere3.Text = ""
        '
        'cboWhere1
        '
        Me.cboWhere1.AllowLower = False
        Me.cboWhere1.AllowNumber = False
        Me.cboWhere1.AllowUpper = False
        Me.cboWhere1.DecimalPlace = 0
        Me.cboWhere1.FormatText = "###,###,###.##"
        Me.cboWhere1.Fraction_Mode = False
        Me.cboWhere1.FractionType = 1
        Me.cboWhere1.HankakuOnly = False
        Me.cboWhere1.HighlightText = True
        Me.cboWhere1.Location = New System.Drawing.Point(152, 24)
        Me.cboWhere1.MaxLength = 20
        Me.cboWhere1.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere1.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere1.MustBe = False
        Me.cboWhere1.Name = "cboWhere1"
        Me.cboWhere1.ObjectJpName = ""
        Me.cboWhere1.PressSearchMode = 0
        Me.cboWhere1.Size = New System.Drawing.Size(121, 20)
        Me.cboWhere1.SplitChr = ":"
        Me.cboWhere1.SplitMode = 0
        Me.cboWhere1.TabIndex = 10
        Me.cboWhere1.TextMode = 0
        Me.cboWhere1.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboWhere1.ZenkakuOnly = False
        Me.cboWhere1.Text = ""
        '
        'oemImageList
        '
        Me.oemImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.oemImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'FrmBasePrintOut
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(494, 556)
        Me.Controls.Add(Me.ctl_Gamen)
        Me.Controls.Add(Me.ctlToolBar_Exit)
        Me.Controls.Add(Me.ctlToolBar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmBasePrintOut"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "各種帳票出力"
        Me.ctl_Gamen.ResumeLayout(False)
        Me.grpData.ResumeLayout(False)
        Me.grpRpt.ResumeLayout(False)
        Me.grpWhere.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
