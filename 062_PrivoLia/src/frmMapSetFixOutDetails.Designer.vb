Partial Class frmMapSetFixOutDetails
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Windows フォーム デザイナで生成されたコード "

    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents TreeView2 As System.Windows.Forms.TreeView
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnToR As System.Windows.Forms.Button
    Friend WithEvents btnToL As System.Windows.Forms.Button
    Friend WithEvents lblL As System.Windows.Forms.Label
    Friend WithEvents lblR As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboAttribute As WeldeVio.IT2EXCcmbBox
    Friend WithEvents txtFewLen As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtLength As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtStart As WeldeVio.IT2EXCtextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txtDataName As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtIdent As WeldeVio.IT2EXCtextBox
    Friend WithEvents txtRecordName As WeldeVio.IT2EXCtextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtRecLen As WeldeVio.IT2EXCtextBox
    Friend WithEvents ToolBar2 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Public WithEvents oemImageList As System.Windows.Forms.ImageList

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMapSetFixOutDetails))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtRecLen = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtDataName = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtIdent = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboAttribute = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.txtFewLen = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtLength = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.txtStart = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Button1 = New System.Windows.Forms.Button
        Me.btnDown = New System.Windows.Forms.Button
        Me.btnUp = New System.Windows.Forms.Button
        Me.lblL = New System.Windows.Forms.Label
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnToR = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnToL = New System.Windows.Forms.Button
        Me.lblR = New System.Windows.Forms.Label
        Me.TreeView2 = New System.Windows.Forms.TreeView
        Me.txtRecordName = New WeldeVio.IT2EXCtextBox(Me.components)
        Me.Label5 = New System.Windows.Forms.Label
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBar2 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.oemImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtRecLen)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.txtDataName)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.txtIdent)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.txtRecordName)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Location = New System.Drawing.Point(-16, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(896, 616)
        Me.Panel1.TabIndex = 0
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(32, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 16)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "レコード長"
        '
        'txtRecLen
        '
        Me.txtRecLen.AllowLower = False
        Me.txtRecLen.AllowNumber = False
        Me.txtRecLen.AllowUpper = False
        Me.txtRecLen.DecimalPlace = 0
        Me.txtRecLen.FormatText = ""
        Me.txtRecLen.FractionMode = False
        Me.txtRecLen.FractionType = CType(1, Short)
        Me.txtRecLen.HankakuOnly = False
        Me.txtRecLen.HighlightText = True
        Me.txtRecLen.Location = New System.Drawing.Point(128, 40)
        Me.txtRecLen.MaxLength = 0
        Me.txtRecLen.MaxValue = New Decimal(New Integer() {4096, 0, 0, 0})
        Me.txtRecLen.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtRecLen.MustBe = False
        Me.txtRecLen.Name = "txtRecLen"
        Me.txtRecLen.ObjectJpName = ""
        Me.txtRecLen.ReadOnly = True
        Me.txtRecLen.Size = New System.Drawing.Size(80, 19)
        Me.txtRecLen.TabIndex = 13
        Me.txtRecLen.TabStop = False
        Me.txtRecLen.Text = "1"
        Me.txtRecLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRecLen.TextMode = CType(1, Short)
        Me.txtRecLen.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtRecLen.ZenkakuOnly = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(280, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(104, 16)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "データ種"
        '
        'txtDataName
        '
        Me.txtDataName.AllowLower = False
        Me.txtDataName.AllowNumber = False
        Me.txtDataName.AllowUpper = False
        Me.txtDataName.DecimalPlace = 0
        Me.txtDataName.FormatText = ""
        Me.txtDataName.FractionMode = False
        Me.txtDataName.FractionType = CType(1, Short)
        Me.txtDataName.HankakuOnly = False
        Me.txtDataName.HighlightText = True
        Me.txtDataName.Location = New System.Drawing.Point(400, 16)
        Me.txtDataName.MaxLength = 0
        Me.txtDataName.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDataName.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDataName.MustBe = False
        Me.txtDataName.Name = "txtDataName"
        Me.txtDataName.ObjectJpName = ""
        Me.txtDataName.ReadOnly = True
        Me.txtDataName.Size = New System.Drawing.Size(128, 19)
        Me.txtDataName.TabIndex = 11
        Me.txtDataName.TabStop = False
        Me.txtDataName.Text = ""
        Me.txtDataName.TextMode = CType(0, Short)
        Me.txtDataName.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDataName.ZenkakuOnly = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(32, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 16)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "識別子"
        '
        'txtIdent
        '
        Me.txtIdent.AllowLower = False
        Me.txtIdent.AllowNumber = False
        Me.txtIdent.AllowUpper = False
        Me.txtIdent.DecimalPlace = 0
        Me.txtIdent.FormatText = ""
        Me.txtIdent.FractionMode = False
        Me.txtIdent.FractionType = CType(1, Short)
        Me.txtIdent.HankakuOnly = False
        Me.txtIdent.HighlightText = True
        Me.txtIdent.Location = New System.Drawing.Point(128, 16)
        Me.txtIdent.MaxLength = 0
        Me.txtIdent.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtIdent.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtIdent.MustBe = False
        Me.txtIdent.Name = "txtIdent"
        Me.txtIdent.ObjectJpName = ""
        Me.txtIdent.ReadOnly = True
        Me.txtIdent.Size = New System.Drawing.Size(80, 19)
        Me.txtIdent.TabIndex = 9
        Me.txtIdent.TabStop = False
        Me.txtIdent.Text = ""
        Me.txtIdent.TextMode = CType(0, Short)
        Me.txtIdent.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtIdent.ZenkakuOnly = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel4.Controls.Add(Me.Label4)
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Controls.Add(Me.Label1)
        Me.Panel4.Controls.Add(Me.cboAttribute)
        Me.Panel4.Controls.Add(Me.txtFewLen)
        Me.Panel4.Controls.Add(Me.txtLength)
        Me.Panel4.Controls.Add(Me.txtStart)
        Me.Panel4.Location = New System.Drawing.Point(264, 72)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(320, 176)
        Me.Panel4.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(24, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(104, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "項目開始バイト数"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 128)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "少数桁数"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(24, 96)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(104, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "項目属性"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(104, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "項目長"
        '
        'cboAttribute
        '
        Me.cboAttribute.AllowLower = False
        Me.cboAttribute.AllowNumber = False
        Me.cboAttribute.AllowUpper = False
        Me.cboAttribute.DecimalPlace = 0
        Me.cboAttribute.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAttribute.FormatText = ""
        Me.cboAttribute.Fraction_Mode = False
        Me.cboAttribute.FractionType = CType(1, Short)
        Me.cboAttribute.HankakuOnly = False
        Me.cboAttribute.HighlightText = True
        Me.cboAttribute.Items.AddRange(New Object() {"文字列", "数値"})
        Me.cboAttribute.Location = New System.Drawing.Point(160, 96)
        Me.cboAttribute.MaxLength = 256
        Me.cboAttribute.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboAttribute.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboAttribute.MustBe = False
        Me.cboAttribute.Name = "cboAttribute"
        Me.cboAttribute.ObjectJpName = ""
        Me.cboAttribute.PressSearchMode = 0
        Me.cboAttribute.Size = New System.Drawing.Size(104, 20)
        Me.cboAttribute.SplitChr = ":"
        Me.cboAttribute.SplitMode = 0
        Me.cboAttribute.TabIndex = 3
        Me.cboAttribute.TextMode = CType(0, Short)
        Me.cboAttribute.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboAttribute.ZenkakuOnly = False
        '
        'txtFewLen
        '
        Me.txtFewLen.AllowLower = False
        Me.txtFewLen.AllowNumber = False
        Me.txtFewLen.AllowUpper = False
        Me.txtFewLen.DecimalPlace = 0
        Me.txtFewLen.FormatText = ""
        Me.txtFewLen.FractionMode = False
        Me.txtFewLen.FractionType = CType(1, Short)
        Me.txtFewLen.HankakuOnly = False
        Me.txtFewLen.HighlightText = True
        Me.txtFewLen.Location = New System.Drawing.Point(160, 128)
        Me.txtFewLen.MaxLength = 0
        Me.txtFewLen.MaxValue = New Decimal(New Integer() {256, 0, 0, 0})
        Me.txtFewLen.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtFewLen.MustBe = False
        Me.txtFewLen.Name = "txtFewLen"
        Me.txtFewLen.ObjectJpName = ""
        Me.txtFewLen.Size = New System.Drawing.Size(104, 19)
        Me.txtFewLen.TabIndex = 4
        Me.txtFewLen.Text = "0"
        Me.txtFewLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFewLen.TextMode = CType(1, Short)
        Me.txtFewLen.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtFewLen.ZenkakuOnly = False
        '
        'txtLength
        '
        Me.txtLength.AllowLower = False
        Me.txtLength.AllowNumber = False
        Me.txtLength.AllowUpper = False
        Me.txtLength.DecimalPlace = 0
        Me.txtLength.FormatText = ""
        Me.txtLength.FractionMode = False
        Me.txtLength.FractionType = CType(1, Short)
        Me.txtLength.HankakuOnly = False
        Me.txtLength.HighlightText = True
        Me.txtLength.Location = New System.Drawing.Point(160, 64)
        Me.txtLength.MaxLength = 0
        Me.txtLength.MaxValue = New Decimal(New Integer() {4096, 0, 0, 0})
        Me.txtLength.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtLength.MustBe = False
        Me.txtLength.Name = "txtLength"
        Me.txtLength.ObjectJpName = ""
        Me.txtLength.Size = New System.Drawing.Size(104, 19)
        Me.txtLength.TabIndex = 2
        Me.txtLength.Text = "1"
        Me.txtLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtLength.TextMode = CType(1, Short)
        Me.txtLength.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtLength.ZenkakuOnly = False
        '
        'txtStart
        '
        Me.txtStart.AllowLower = False
        Me.txtStart.AllowNumber = False
        Me.txtStart.AllowUpper = False
        Me.txtStart.DecimalPlace = 0
        Me.txtStart.FormatText = ""
        Me.txtStart.FractionMode = False
        Me.txtStart.FractionType = CType(1, Short)
        Me.txtStart.HankakuOnly = False
        Me.txtStart.HighlightText = True
        Me.txtStart.Location = New System.Drawing.Point(160, 32)
        Me.txtStart.MaxLength = 100
        Me.txtStart.MaxValue = New Decimal(New Integer() {4096, 0, 0, 0})
        Me.txtStart.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtStart.MustBe = False
        Me.txtStart.Name = "txtStart"
        Me.txtStart.ObjectJpName = ""
        Me.txtStart.ReadOnly = True
        Me.txtStart.Size = New System.Drawing.Size(104, 19)
        Me.txtStart.TabIndex = 1
        Me.txtStart.Text = "1"
        Me.txtStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtStart.TextMode = CType(1, Short)
        Me.txtStart.ValueText = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtStart.ZenkakuOnly = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Controls.Add(Me.btnDown)
        Me.Panel3.Controls.Add(Me.btnUp)
        Me.Panel3.Controls.Add(Me.lblL)
        Me.Panel3.Controls.Add(Me.TreeView1)
        Me.Panel3.Controls.Add(Me.btnToR)
        Me.Panel3.Location = New System.Drawing.Point(8, 72)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(256, 544)
        Me.Panel3.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Location = New System.Drawing.Point(16, 504)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 24)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "空白の追加"
        '
        'btnDown
        '
        Me.btnDown.BackColor = System.Drawing.SystemColors.Control
        Me.btnDown.Location = New System.Drawing.Point(80, 472)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(56, 24)
        Me.btnDown.TabIndex = 11
        Me.btnDown.Text = "↓下へ"
        '
        'btnUp
        '
        Me.btnUp.BackColor = System.Drawing.SystemColors.Control
        Me.btnUp.Location = New System.Drawing.Point(16, 472)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(56, 24)
        Me.btnUp.TabIndex = 10
        Me.btnUp.Text = "上へ↑"
        '
        'lblL
        '
        Me.lblL.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblL.Location = New System.Drawing.Point(8, 8)
        Me.lblL.Name = "lblL"
        Me.lblL.Size = New System.Drawing.Size(248, 24)
        Me.lblL.TabIndex = 1
        Me.lblL.Text = "固定長レイアウト"
        '
        'TreeView1
        '
        Me.TreeView1.AllowDrop = True
        Me.TreeView1.BackColor = System.Drawing.Color.AliceBlue
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.HideSelection = False
        Me.TreeView1.HotTracking = True
        Me.TreeView1.ImageList = Me.ImageList2
        Me.TreeView1.Location = New System.Drawing.Point(16, 32)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.PathSeparator = "・"
        Me.TreeView1.ShowPlusMinus = False
        Me.TreeView1.Size = New System.Drawing.Size(220, 424)
        Me.TreeView1.TabIndex = 2
        '
        'ImageList2
        '
        Me.ImageList2.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList2.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Green
        '
        'btnToR
        '
        Me.btnToR.BackColor = System.Drawing.SystemColors.Control
        Me.btnToR.Location = New System.Drawing.Point(176, 472)
        Me.btnToR.Name = "btnToR"
        Me.btnToR.Size = New System.Drawing.Size(56, 24)
        Me.btnToR.TabIndex = 12
        Me.btnToR.Text = "除外→"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.btnToL)
        Me.Panel2.Controls.Add(Me.lblR)
        Me.Panel2.Controls.Add(Me.TreeView2)
        Me.Panel2.Location = New System.Drawing.Point(264, 248)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(320, 368)
        Me.Panel2.TabIndex = 5
        '
        'btnToL
        '
        Me.btnToL.BackColor = System.Drawing.SystemColors.Control
        Me.btnToL.Location = New System.Drawing.Point(40, 304)
        Me.btnToL.Name = "btnToL"
        Me.btnToL.Size = New System.Drawing.Size(56, 24)
        Me.btnToL.TabIndex = 15
        Me.btnToL.Text = "←追加"
        '
        'lblR
        '
        Me.lblR.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblR.Location = New System.Drawing.Point(8, 16)
        Me.lblR.Name = "lblR"
        Me.lblR.Size = New System.Drawing.Size(248, 24)
        Me.lblR.TabIndex = 2
        Me.lblR.Text = "設定しない項目"
        '
        'TreeView2
        '
        Me.TreeView2.AllowDrop = True
        Me.TreeView2.BackColor = System.Drawing.Color.Ivory
        Me.TreeView2.HideSelection = False
        Me.TreeView2.HotTracking = True
        Me.TreeView2.ImageList = Me.ImageList2
        Me.TreeView2.Location = New System.Drawing.Point(40, 48)
        Me.TreeView2.Name = "TreeView2"
        Me.TreeView2.Size = New System.Drawing.Size(220, 240)
        Me.TreeView2.TabIndex = 4
        '
        'txtRecordName
        '
        Me.txtRecordName.AllowLower = False
        Me.txtRecordName.AllowNumber = False
        Me.txtRecordName.AllowUpper = False
        Me.txtRecordName.DecimalPlace = 0
        Me.txtRecordName.FormatText = ""
        Me.txtRecordName.FractionMode = False
        Me.txtRecordName.FractionType = CType(1, Short)
        Me.txtRecordName.HankakuOnly = False
        Me.txtRecordName.HighlightText = True
        Me.txtRecordName.Location = New System.Drawing.Point(400, 40)
        Me.txtRecordName.MaxLength = 0
        Me.txtRecordName.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtRecordName.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtRecordName.MustBe = False
        Me.txtRecordName.Name = "txtRecordName"
        Me.txtRecordName.ObjectJpName = ""
        Me.txtRecordName.ReadOnly = True
        Me.txtRecordName.Size = New System.Drawing.Size(128, 19)
        Me.txtRecordName.TabIndex = 8
        Me.txtRecordName.TabStop = False
        Me.txtRecordName.Text = ""
        Me.txtRecordName.TextMode = CType(0, Short)
        Me.txtRecordName.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtRecordName.ZenkakuOnly = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(280, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "レコード名"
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
        Me.ToolBar1.Location = New System.Drawing.Point(492, 1)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(50, 55)
        Me.ToolBar1.TabIndex = 1
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton1.Text = "閉じる"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Green
        '
        'ToolBar2
        '
        Me.ToolBar2.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar2.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton2})
        Me.ToolBar2.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBar2.Divider = False
        Me.ToolBar2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar2.DropDownArrows = True
        Me.ToolBar2.ImageList = Me.ImageList1
        Me.ToolBar2.Location = New System.Drawing.Point(10, 1)
        Me.ToolBar2.Name = "ToolBar2"
        Me.ToolBar2.ShowToolTips = True
        Me.ToolBar2.Size = New System.Drawing.Size(50, 55)
        Me.ToolBar2.TabIndex = 2
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.ImageIndex = 3
        Me.ToolBarButton2.Text = "元に戻す"
        '
        'oemImageList
        '
        Me.oemImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.oemImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmMapSetFixOutDetails
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(542, 668)
        Me.Controls.Add(Me.ToolBar2)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMapSetFixOutDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmMapSetFixOutDetails"
        Me.Panel1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
