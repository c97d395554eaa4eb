Partial Class frmInputBase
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

    Private components As System.ComponentModel.IContainer

    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents ImageList1 As System.Windows.Forms.ImageList
    Public WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Public WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Public WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Public WithEvents txtInFile As System.Windows.Forms.TextBox
    Public WithEvents RdoXml As System.Windows.Forms.RadioButton
    Public WithEvents RdoFix As System.Windows.Forms.RadioButton
    Public WithEvents RdoCsv As System.Windows.Forms.RadioButton
    Public WithEvents grpForm As System.Windows.Forms.GroupBox
    Public WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Public WithEvents oemImageList As System.Windows.Forms.ImageList

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    '    Windows フォーム デザイナを使って変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmInputBase))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.txtInFile = New System.Windows.Forms.TextBox()
        Me.grpForm = New System.Windows.Forms.GroupBox()
        Me.RdoXml = New System.Windows.Forms.RadioButton()
        Me.RdoFix = New System.Windows.Forms.RadioButton()
        Me.RdoCsv = New System.Windows.Forms.RadioButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.oemImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.grpForm.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.LinkLabel1)
        Me.Panel1.Controls.Add(Me.lblPath)
        Me.Panel1.Controls.Add(Me.Button1)
        Me.Panel1.Controls.Add(Me.txtInFile)
        Me.Panel1.Controls.Add(Me.grpForm)
        Me.Panel1.Location = New System.Drawing.Point(0, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(448, 304)
        Me.Panel1.TabIndex = 0
        '
        'LinkLabel1
        '
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(376, 200)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(40, 16)
        Me.LinkLabel1.TabIndex = 4
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "参照"
        '
        'lblPath
        '
        Me.lblPath.BackColor = System.Drawing.Color.Transparent
        Me.lblPath.Location = New System.Drawing.Point(8, 176)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(160, 24)
        Me.lblPath.TabIndex = 3
        Me.lblPath.Text = "入力ファイルパス"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.Location = New System.Drawing.Point(256, 248)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(144, 32)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "入力処理開始"
        '
        'txtInFile
        '
        Me.txtInFile.Location = New System.Drawing.Point(24, 200)
        Me.txtInFile.MaxLength = 250
        Me.txtInFile.Name = "txtInFile"
        Me.txtInFile.Size = New System.Drawing.Size(344, 19)
        Me.txtInFile.TabIndex = 1
        Me.txtInFile.Text = ""
        '
        'grpForm
        '
        Me.grpForm.BackColor = System.Drawing.Color.Transparent
        Me.grpForm.Controls.Add(Me.RdoXml)
        Me.grpForm.Controls.Add(Me.RdoFix)
        Me.grpForm.Controls.Add(Me.RdoCsv)
        Me.grpForm.Location = New System.Drawing.Point(24, 24)
        Me.grpForm.Name = "grpForm"
        Me.grpForm.Size = New System.Drawing.Size(376, 136)
        Me.grpForm.TabIndex = 0
        Me.grpForm.TabStop = False
        Me.grpForm.Text = "ファイル形式"
        '
        'RdoXml
        '
        Me.RdoXml.Location = New System.Drawing.Point(56, 88)
        Me.RdoXml.Name = "RdoXml"
        Me.RdoXml.Size = New System.Drawing.Size(200, 24)
        Me.RdoXml.TabIndex = 2
        Me.RdoXml.Text = "ＸＭＬ"
        '
        'RdoFix
        '
        Me.RdoFix.Location = New System.Drawing.Point(56, 56)
        Me.RdoFix.Name = "RdoFix"
        Me.RdoFix.Size = New System.Drawing.Size(200, 24)
        Me.RdoFix.TabIndex = 1
        Me.RdoFix.Text = "固定長"
        '
        'RdoCsv
        '
        Me.RdoCsv.Location = New System.Drawing.Point(56, 24)
        Me.RdoCsv.Name = "RdoCsv"
        Me.RdoCsv.Size = New System.Drawing.Size(200, 24)
        Me.RdoCsv.TabIndex = 0
        Me.RdoCsv.Text = "ＣＳＶ形式"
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
        Me.ToolBar1.Location = New System.Drawing.Point(374, 1)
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
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "すべてのファイル | *"
        '
        'oemImageList
        '
        Me.oemImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.oemImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'frmInputBase
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(424, 358)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmInputBase"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmOutputTest"
        Me.Panel1.ResumeLayout(False)
        Me.grpForm.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
