<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBMaintenance
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents grpOptimization As System.Windows.Forms.GroupBox
    Friend WithEvents btnOptimization As System.Windows.Forms.Button
    Friend WithEvents grpDataDel As System.Windows.Forms.GroupBox
    Friend WithEvents txtSaveTerm As System.Windows.Forms.TextBox
    Friend WithEvents btnDataDel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ctlFolderBrowserDialog As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents ctlProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents oemImageList As System.Windows.Forms.ImageList
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDBMaintenance))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.grpOptimization = New System.Windows.Forms.GroupBox()
        Me.ctlProgressBar = New System.Windows.Forms.ProgressBar()
        Me.btnOptimization = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.grpDataDel = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSaveTerm = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnDataDel = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ToolBar1 = New System.Windows.Forms.ToolBar()
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton()
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlFolderBrowserDialog = New System.Windows.Forms.FolderBrowserDialog()
        Me.oemImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.grpOptimization.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.grpDataDel.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Beige
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.TabControl1)
        Me.Panel1.Location = New System.Drawing.Point(0, 56)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(488, 432)
        Me.Panel1.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabControl1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(484, 424)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.BackgroundImage = CType(resources.GetObject("TabPage1.BackgroundImage"), System.Drawing.Image)
        Me.TabPage1.Controls.Add(Me.grpOptimization)
        Me.TabPage1.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(476, 397)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "データベース最適化"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'grpOptimization
        '
        Me.grpOptimization.BackColor = System.Drawing.Color.Transparent
        Me.grpOptimization.Controls.Add(Me.ctlProgressBar)
        Me.grpOptimization.Controls.Add(Me.btnOptimization)
        Me.grpOptimization.Controls.Add(Me.Label1)
        Me.grpOptimization.Location = New System.Drawing.Point(24, 24)
        Me.grpOptimization.Name = "grpOptimization"
        Me.grpOptimization.Size = New System.Drawing.Size(416, 208)
        Me.grpOptimization.TabIndex = 0
        Me.grpOptimization.TabStop = False
        Me.grpOptimization.Text = "DB最適化"
        '
        'ctlProgressBar
        '
        Me.ctlProgressBar.Location = New System.Drawing.Point(80, 160)
        Me.ctlProgressBar.Maximum = 120
        Me.ctlProgressBar.Name = "ctlProgressBar"
        Me.ctlProgressBar.Size = New System.Drawing.Size(248, 24)
        Me.ctlProgressBar.TabIndex = 0
        '
        'btnOptimization
        '
        Me.btnOptimization.BackColor = System.Drawing.SystemColors.Control
        Me.btnOptimization.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOptimization.Location = New System.Drawing.Point(128, 72)
        Me.btnOptimization.Name = "btnOptimization"
        Me.btnOptimization.Size = New System.Drawing.Size(144, 40)
        Me.btnOptimization.TabIndex = 1
        Me.btnOptimization.Text = "最適化開始"
        Me.btnOptimization.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(24, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(344, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "データベースの最適化を行います。"
        '
        'TabPage3
        '
        Me.TabPage3.BackgroundImage = CType(resources.GetObject("TabPage3.BackgroundImage"), System.Drawing.Image)
        Me.TabPage3.Controls.Add(Me.grpDataDel)
        Me.TabPage3.Cursor = System.Windows.Forms.Cursors.Default
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(476, 397)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "データ整理"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'grpDataDel
        '
        Me.grpDataDel.BackColor = System.Drawing.Color.Transparent
        Me.grpDataDel.Controls.Add(Me.Label2)
        Me.grpDataDel.Controls.Add(Me.txtSaveTerm)
        Me.grpDataDel.Controls.Add(Me.Label4)
        Me.grpDataDel.Controls.Add(Me.btnDataDel)
        Me.grpDataDel.Controls.Add(Me.Label3)
        Me.grpDataDel.Location = New System.Drawing.Point(24, 24)
        Me.grpDataDel.Name = "grpDataDel"
        Me.grpDataDel.Size = New System.Drawing.Size(424, 176)
        Me.grpDataDel.TabIndex = 1
        Me.grpDataDel.TabStop = False
        Me.grpDataDel.Text = "データ整理"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(352, 80)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "ヶ月"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txtSaveTerm
        '
        Me.txtSaveTerm.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSaveTerm.Location = New System.Drawing.Point(296, 80)
        Me.txtSaveTerm.Name = "txtSaveTerm"
        Me.txtSaveTerm.ReadOnly = True
        Me.txtSaveTerm.Size = New System.Drawing.Size(48, 20)
        Me.txtSaveTerm.TabIndex = 3
        Me.txtSaveTerm.Text = "3"
        Me.txtSaveTerm.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(72, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(216, 16)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "環境定義にて設定した保有期間"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'btnDataDel
        '
        Me.btnDataDel.BackColor = System.Drawing.SystemColors.Control
        Me.btnDataDel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDataDel.Location = New System.Drawing.Point(248, 120)
        Me.btnDataDel.Name = "btnDataDel"
        Me.btnDataDel.Size = New System.Drawing.Size(128, 24)
        Me.btnDataDel.TabIndex = 1
        Me.btnDataDel.Text = "開始"
        Me.btnDataDel.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(400, 24)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "環境定義にて設定した保有期間を過ぎたデータ、履歴を削除します"
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton1})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBar1.Divider = False
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ctlImageList
        Me.ToolBar1.Location = New System.Drawing.Point(428, 1)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(50, 55)
        Me.ToolBar1.TabIndex = 1
        Me.ToolBar1.Wrappable = False
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 0
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Text = "閉じる"
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        Me.ctlImageList.Images.SetKeyName(0, "")
        Me.ctlImageList.Images.SetKeyName(1, "")
        '
        'oemImageList
        '
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.oemImageList.Images.SetKeyName(0, "")
        '
        'frmDBMaintenance
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(478, 348)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmDBMaintenance"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "データベースメンテナンス"
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.grpOptimization.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.grpDataDel.ResumeLayout(False)
        Me.grpDataDel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
