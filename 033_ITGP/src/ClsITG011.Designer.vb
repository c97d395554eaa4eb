Partial Class ClsITG011
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    '注意：以下のプロシージャは Windows フォーム デザイナで必要です。
    'この手順は Windows フォーム デザイナを使用して変更することができます。
    'コード エディタを使って変更しないでください。
    Friend WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents ctlImageList As System.Windows.Forms.ImageList
    Friend WithEvents DataGridTextBoxColumn3 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents tbbKensaku As System.Windows.Forms.ToolBarButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblHani As System.Windows.Forms.Label
    Friend WithEvents ctlRireki As System.Windows.Forms.TabControl
    Friend WithEvents ctlTPSyori As System.Windows.Forms.TabPage
    Friend WithEvents grdSyori As System.Windows.Forms.DataGrid
    Friend WithEvents ctlTPTusin As System.Windows.Forms.TabPage
    Friend WithEvents grdTusin As System.Windows.Forms.DataGrid
    Friend WithEvents dtpDateStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDateEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Friend WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITG011))
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbKensaku = New System.Windows.Forms.ToolBarButton
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.DataGridTextBoxColumn3 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ctlRireki = New System.Windows.Forms.TabControl
        Me.ctlTPSyori = New System.Windows.Forms.TabPage
        Me.grdSyori = New System.Windows.Forms.DataGrid
        Me.ctlTPTusin = New System.Windows.Forms.TabPage
        Me.grdTusin = New System.Windows.Forms.DataGrid
        Me.lblHani = New System.Windows.Forms.Label
        Me.dtpDateStart = New System.Windows.Forms.DateTimePicker
        Me.dtpDateEnd = New System.Windows.Forms.DateTimePicker
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.Panel1.SuspendLayout()
        Me.ctlRireki.SuspendLayout()
        Me.ctlTPSyori.SuspendLayout()
        CType(Me.grdSyori, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ctlTPTusin.SuspendLayout()
        CType(Me.grdTusin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbKensaku})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(40, 50)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(100, 52)
        Me.ctlToolBar.TabIndex = 0
        '
        'tbbKensaku
        '
        Me.tbbKensaku.ImageIndex = 1
        Me.tbbKensaku.Text = "検索"
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'DataGridTextBoxColumn3
        '
        Me.DataGridTextBoxColumn3.Format = ""
        Me.DataGridTextBoxColumn3.FormatInfo = Nothing
        Me.DataGridTextBoxColumn3.MappingName = ""
        Me.DataGridTextBoxColumn3.Width = 75
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Beige
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlRireki, Me.lblHani, Me.dtpDateStart, Me.dtpDateEnd})
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 54)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(632, 399)
        Me.Panel1.TabIndex = 6
        '
        'ctlRireki
        '
        Me.ctlRireki.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlTPSyori, Me.ctlTPTusin})
        Me.ctlRireki.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ctlRireki.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlRireki.Location = New System.Drawing.Point(0, 45)
        Me.ctlRireki.Name = "ctlRireki"
        Me.ctlRireki.SelectedIndex = 0
        Me.ctlRireki.Size = New System.Drawing.Size(628, 350)
        Me.ctlRireki.TabIndex = 9
        '
        'ctlTPSyori
        '
        Me.ctlTPSyori.BackColor = System.Drawing.Color.Beige
        Me.ctlTPSyori.Controls.AddRange(New System.Windows.Forms.Control() {Me.grdSyori})
        Me.ctlTPSyori.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ctlTPSyori.Location = New System.Drawing.Point(4, 24)
        Me.ctlTPSyori.Name = "ctlTPSyori"
        Me.ctlTPSyori.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ctlTPSyori.Size = New System.Drawing.Size(620, 322)
        Me.ctlTPSyori.TabIndex = 0
        Me.ctlTPSyori.Tag = ""
        Me.ctlTPSyori.Text = "    処理履歴    "
        '
        'grdSyori
        '
        Me.grdSyori.AlternatingBackColor = System.Drawing.Color.Lavender
        Me.grdSyori.BackColor = System.Drawing.Color.White
        Me.grdSyori.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.grdSyori.CaptionBackColor = System.Drawing.Color.LightSteelBlue
        Me.grdSyori.CaptionForeColor = System.Drawing.Color.MidnightBlue
        Me.grdSyori.DataMember = ""
        Me.grdSyori.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdSyori.FlatMode = True
        Me.grdSyori.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.grdSyori.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grdSyori.GridLineColor = System.Drawing.Color.Gainsboro
        Me.grdSyori.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.grdSyori.HeaderBackColor = System.Drawing.Color.MidnightBlue
        Me.grdSyori.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.grdSyori.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdSyori.LinkColor = System.Drawing.Color.Teal
        Me.grdSyori.Name = "grdSyori"
        Me.grdSyori.ParentRowsBackColor = System.Drawing.Color.Gainsboro
        Me.grdSyori.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
        Me.grdSyori.ReadOnly = True
        Me.grdSyori.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.grdSyori.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdSyori.Size = New System.Drawing.Size(620, 322)
        Me.grdSyori.TabIndex = 5
        '
        'ctlTPTusin
        '
        Me.ctlTPTusin.BackColor = System.Drawing.Color.Beige
        Me.ctlTPTusin.Controls.AddRange(New System.Windows.Forms.Control() {Me.grdTusin})
        Me.ctlTPTusin.Location = New System.Drawing.Point(4, 24)
        Me.ctlTPTusin.Name = "ctlTPTusin"
        Me.ctlTPTusin.Size = New System.Drawing.Size(620, 322)
        Me.ctlTPTusin.TabIndex = 1
        Me.ctlTPTusin.Text = "    通信履歴    "
        Me.ctlTPTusin.Visible = False
        '
        'grdTusin
        '
        Me.grdTusin.AlternatingBackColor = System.Drawing.Color.Lavender
        Me.grdTusin.BackColor = System.Drawing.Color.White
        Me.grdTusin.BackgroundColor = System.Drawing.Color.WhiteSmoke
        Me.grdTusin.CaptionBackColor = System.Drawing.Color.LightSteelBlue
        Me.grdTusin.CaptionForeColor = System.Drawing.Color.MidnightBlue
        Me.grdTusin.DataMember = ""
        Me.grdTusin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdTusin.FlatMode = True
        Me.grdTusin.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.grdTusin.ForeColor = System.Drawing.Color.MidnightBlue
        Me.grdTusin.GridLineColor = System.Drawing.Color.Gainsboro
        Me.grdTusin.GridLineStyle = System.Windows.Forms.DataGridLineStyle.None
        Me.grdTusin.HeaderBackColor = System.Drawing.Color.MidnightBlue
        Me.grdTusin.HeaderFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        Me.grdTusin.HeaderForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdTusin.LinkColor = System.Drawing.Color.Teal
        Me.grdTusin.Name = "grdTusin"
        Me.grdTusin.ParentRowsBackColor = System.Drawing.Color.Gainsboro
        Me.grdTusin.ParentRowsForeColor = System.Drawing.Color.MidnightBlue
        Me.grdTusin.ReadOnly = True
        Me.grdTusin.SelectionBackColor = System.Drawing.Color.CadetBlue
        Me.grdTusin.SelectionForeColor = System.Drawing.Color.WhiteSmoke
        Me.grdTusin.Size = New System.Drawing.Size(620, 322)
        Me.grdTusin.TabIndex = 6
        '
        'lblHani
        '
        Me.lblHani.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHani.Location = New System.Drawing.Point(450, 10)
        Me.lblHani.Name = "lblHani"
        Me.lblHani.Size = New System.Drawing.Size(22, 23)
        Me.lblHani.TabIndex = 8
        Me.lblHani.Text = "～"
        Me.lblHani.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dtpDateStart
        '
        Me.dtpDateStart.CalendarFont = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dtpDateStart.CustomFormat = ""
        Me.dtpDateStart.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDateStart.Location = New System.Drawing.Point(310, 10)
        Me.dtpDateStart.Name = "dtpDateStart"
        Me.dtpDateStart.Size = New System.Drawing.Size(136, 26)
        Me.dtpDateStart.TabIndex = 6
        '
        'dtpDateEnd
        '
        Me.dtpDateEnd.CalendarFont = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dtpDateEnd.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDateEnd.Location = New System.Drawing.Point(480, 10)
        Me.dtpDateEnd.Name = "dtpDateEnd"
        Me.dtpDateEnd.Size = New System.Drawing.Size(136, 26)
        Me.dtpDateEnd.TabIndex = 7
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(50, 50)
        Me.ctlToolBar_Exit.Divider = False
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.DropDownArrows = True
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(570, 0)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(60, 52)
        Me.ctlToolBar_Exit.TabIndex = 7
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Text = "閉じる"
        '
        'ClsITG011
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Bitmap)
        Me.ClientSize = New System.Drawing.Size(632, 453)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.Panel1, Me.ctlToolBar})
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClsITG011"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ClsITG011"
        Me.Panel1.ResumeLayout(False)
        Me.ctlRireki.ResumeLayout(False)
        Me.ctlTPSyori.ResumeLayout(False)
        CType(Me.grdSyori, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ctlTPTusin.ResumeLayout(False)
        CType(Me.grdTusin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
