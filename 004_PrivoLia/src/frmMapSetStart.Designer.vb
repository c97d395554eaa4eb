<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMapSetStart
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents rdoOut As System.Windows.Forms.RadioButton
    Friend WithEvents rdoIn As System.Windows.Forms.RadioButton
    Friend WithEvents rdoXML As System.Windows.Forms.RadioButton
    Friend WithEvents rdoFix As System.Windows.Forms.RadioButton
    Friend WithEvents rdoCSV As System.Windows.Forms.RadioButton
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents cboKey As WeldeVio.IT2EXCcmbBox
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents grp2 As System.Windows.Forms.GroupBox
    Friend WithEvents grp3 As System.Windows.Forms.GroupBox
    Friend WithEvents grp1 As System.Windows.Forms.GroupBox
    Public WithEvents oemImageList As System.Windows.Forms.ImageList
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMapSetStart))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.grp3 = New System.Windows.Forms.GroupBox
        Me.rdoOut = New System.Windows.Forms.RadioButton
        Me.rdoIn = New System.Windows.Forms.RadioButton
        Me.Button1 = New System.Windows.Forms.Button
        Me.grp2 = New System.Windows.Forms.GroupBox
        Me.rdoXML = New System.Windows.Forms.RadioButton
        Me.rdoFix = New System.Windows.Forms.RadioButton
        Me.rdoCSV = New System.Windows.Forms.RadioButton
        Me.grp1 = New System.Windows.Forms.GroupBox
        Me.lbl1 = New System.Windows.Forms.Label
        Me.cboKey = New WeldeVio.IT2EXCcmbBox(Me.components)
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.oemImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.grp3.SuspendLayout()
        Me.grp2.SuspendLayout()
        Me.grp1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.grp3)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.grp2)
        Me.Panel1.Controls.Add(Me.grp1)
        Me.Panel1.Location = New System.Drawing.Point(0, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(416, 376)
        Me.Panel1.TabIndex = 0
        '
        'grp3
        '
        Me.grp3.BackColor = System.Drawing.Color.Transparent
        Me.grp3.Controls.Add(Me.rdoOut)
        Me.grp3.Controls.Add(Me.rdoIn)
        Me.grp3.Location = New System.Drawing.Point(32, 216)
        Me.grp3.Name = "grp3"
        Me.grp3.Size = New System.Drawing.Size(352, 80)
        Me.grp3.TabIndex = 3
        Me.grp3.TabStop = False
        Me.grp3.Text = "入出力区分"
        '
        'rdoOut
        '
        Me.rdoOut.Location = New System.Drawing.Point(128, 32)
        Me.rdoOut.Name = "rdoOut"
        Me.rdoOut.Size = New System.Drawing.Size(96, 24)
        Me.rdoOut.TabIndex = 1
        Me.rdoOut.Text = "出力"
        '
        'rdoIn
        '
        Me.rdoIn.Location = New System.Drawing.Point(24, 32)
        Me.rdoIn.Name = "rdoIn"
        Me.rdoIn.Size = New System.Drawing.Size(96, 24)
        Me.rdoIn.TabIndex = 0
        Me.rdoIn.Text = "入力"
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(256, 312)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(128, 32)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "設定開始"
        '
        'grp2
        '
        Me.grp2.BackColor = System.Drawing.Color.Transparent
        Me.grp2.Controls.Add(Me.rdoXML)
        Me.grp2.Controls.Add(Me.rdoFix)
        Me.grp2.Controls.Add(Me.rdoCSV)
        Me.grp2.Location = New System.Drawing.Point(32, 120)
        Me.grp2.Name = "grp2"
        Me.grp2.Size = New System.Drawing.Size(352, 80)
        Me.grp2.TabIndex = 1
        Me.grp2.TabStop = False
        Me.grp2.Text = "ファイル形式"
        '
        'rdoXML
        '
        Me.rdoXML.Enabled = False
        Me.rdoXML.Location = New System.Drawing.Point(240, 32)
        Me.rdoXML.Name = "rdoXML"
        Me.rdoXML.Size = New System.Drawing.Size(96, 24)
        Me.rdoXML.TabIndex = 2
        Me.rdoXML.Text = "XML"
        '
        'rdoFix
        '
        Me.rdoFix.Location = New System.Drawing.Point(128, 32)
        Me.rdoFix.Name = "rdoFix"
        Me.rdoFix.Size = New System.Drawing.Size(96, 24)
        Me.rdoFix.TabIndex = 1
        Me.rdoFix.Text = "固定長"
        '
        'rdoCSV
        '
        Me.rdoCSV.Location = New System.Drawing.Point(24, 32)
        Me.rdoCSV.Name = "rdoCSV"
        Me.rdoCSV.Size = New System.Drawing.Size(96, 24)
        Me.rdoCSV.TabIndex = 0
        Me.rdoCSV.Text = "CSV"
        '
        'grp1
        '
        Me.grp1.BackColor = System.Drawing.Color.Transparent
        Me.grp1.Controls.Add(Me.lbl1)
        Me.grp1.Controls.Add(Me.cboKey)
        Me.grp1.Location = New System.Drawing.Point(32, 24)
        Me.grp1.Name = "grp1"
        Me.grp1.Size = New System.Drawing.Size(352, 80)
        Me.grp1.TabIndex = 0
        Me.grp1.TabStop = False
        Me.grp1.Text = "設定する情報種"
        '
        'lbl1
        '
        Me.lbl1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl1.Location = New System.Drawing.Point(16, 32)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.TabIndex = 1
        Me.lbl1.Text = "Label1"
        '
        'cboKey
        '
        Me.cboKey.AllowLower = False
        Me.cboKey.AllowNumber = False
        Me.cboKey.AllowUpper = False
        Me.cboKey.DecimalPlace = 0
        Me.cboKey.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey.FormatText = ""
        Me.cboKey.Fraction_Mode = False
        Me.cboKey.FractionType = 1
        Me.cboKey.HankakuOnly = False
        Me.cboKey.HighlightText = True
        Me.cboKey.Location = New System.Drawing.Point(120, 32)
        Me.cboKey.MaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboKey.MinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboKey.MustBe = False
        Me.cboKey.Name = "cboKey"
        Me.cboKey.ObjectJpName = ""
        Me.cboKey.PressSearchMode = 0
        Me.cboKey.Size = New System.Drawing.Size(200, 20)
        Me.cboKey.SplitChr = ":"
        Me.cboKey.SplitMode = 0
        Me.cboKey.TabIndex = 0
        Me.cboKey.TextMode = 0
        Me.cboKey.ValueText = New Decimal(New Integer() {0, 0, 0, 0})
        Me.cboKey.ZenkakuOnly = False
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
        Me.ToolBar1.Location = New System.Drawing.Point(364, 1)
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
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(32, 32)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Green
        '
        'oemImageList
        '
        Me.oemImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.oemImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmMapSetStart
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(414, 412)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMapSetStart"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmMapSetStart"
        Me.Panel1.ResumeLayout(False)
        Me.grp3.ResumeLayout(False)
        Me.grp2.ResumeLayout(False)
        Me.grp1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
