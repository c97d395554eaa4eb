Partial Class ClsITOPJP021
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Friend WithEvents ctlPanel As System.Windows.Forms.Panel
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtYear As ITYP.ClsITY011
    Friend WithEvents txtMonth As ITYP.ClsITY011
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents btnMake As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITOPJP021))
        Me.ctlPanel = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtMonth = New ITYP.ClsITY011()
        Me.txtYear = New ITYP.ClsITY011()
        Me.lblName = New System.Windows.Forms.Label()
        Me.btnMake = New System.Windows.Forms.Button()
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar()
        Me.tbbExit = New System.Windows.Forms.ToolBarButton()
        Me.ctlPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlPanel
        '
        Me.ctlPanel.BackColor = System.Drawing.Color.Beige
        Me.ctlPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlPanel.Controls.Add(Me.Label2)
        Me.ctlPanel.Controls.Add(Me.Label1)
        Me.ctlPanel.Controls.Add(Me.txtMonth)
        Me.ctlPanel.Controls.Add(Me.txtYear)
        Me.ctlPanel.Controls.Add(Me.lblName)
        Me.ctlPanel.Controls.Add(Me.btnMake)
        Me.ctlPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlPanel.Location = New System.Drawing.Point(0, 52)
        Me.ctlPanel.Name = "ctlPanel"
        Me.ctlPanel.Size = New System.Drawing.Size(392, 321)
        Me.ctlPanel.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Beige
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(272, 112)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 24)
        Me.Label2.TabIndex = 105
        Me.Label2.Text = "月度"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Beige
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(160, 112)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(22, 24)
        Me.Label1.TabIndex = 104
        Me.Label1.Text = "年"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtMonth
        '
        Me.txtMonth.AllowLower = False
        Me.txtMonth.AllowNumber = False
        Me.txtMonth.AllowUpper = False
        Me.txtMonth.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMonth.HankakuOnly = False
        Me.txtMonth.HighlightText = True
        Me.txtMonth.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMonth.Location = New System.Drawing.Point(208, 112)
        Me.txtMonth.MaxLength = 50
        Me.txtMonth.Name = "txtMonth"
        Me.txtMonth.Size = New System.Drawing.Size(56, 23)
        Me.txtMonth.TabIndex = 103
        Me.txtMonth.Text = ""
        Me.txtMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMonth.ZenkakuOnly = False
        '
        'txtYear
        '
        Me.txtYear.AllowLower = False
        Me.txtYear.AllowNumber = False
        Me.txtYear.AllowUpper = False
        Me.txtYear.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtYear.HankakuOnly = False
        Me.txtYear.HighlightText = True
        Me.txtYear.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYear.Location = New System.Drawing.Point(88, 112)
        Me.txtYear.MaxLength = 50
        Me.txtYear.Name = "txtYear"
        Me.txtYear.Size = New System.Drawing.Size(64, 23)
        Me.txtYear.TabIndex = 102
        Me.txtYear.Text = ""
        Me.txtYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtYear.ZenkakuOnly = False
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.Color.Beige
        Me.lblName.Font = New System.Drawing.Font("MS UI Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblName.Location = New System.Drawing.Point(40, 64)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(224, 24)
        Me.lblName.TabIndex = 101
        Me.lblName.Text = "請求データ作成年月度"
        '
        'btnMake
        '
        Me.btnMake.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnMake.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMake.ForeColor = System.Drawing.Color.Blue
        Me.btnMake.Location = New System.Drawing.Point(232, 232)
        Me.btnMake.Name = "btnMake"
        Me.btnMake.Size = New System.Drawing.Size(130, 40)
        Me.btnMake.TabIndex = 11
        Me.btnMake.Text = "請求データ作成"
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(32, 50)
        Me.ctlToolBar_Exit.Divider = False
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.DropDownArrows = True
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(344, 0)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(48, 55)
        Me.ctlToolBar_Exit.TabIndex = 12
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Text = "閉じる"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'ClsITOPJP021
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(392, 373)
        Me.Controls.Add(Me.ctlPanel)
        Me.Controls.Add(Me.ctlToolBar_Exit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClsITOPJP021"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ClsITOPJP021"
        Me.ctlPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
