Option Strict Off
Option Explicit On

Partial Class ClsITZ020
#Region "Windows フォーム デザイナで生成されたコード "

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITZ020))
        Me.ctlToolBar = New System.Windows.Forms.ToolBar()
        Me.tbbFirst = New System.Windows.Forms.ToolBarButton()
        Me.tbbPrevious = New System.Windows.Forms.ToolBarButton()
        Me.tbbNext = New System.Windows.Forms.ToolBarButton()
        Me.tbbLast = New System.Windows.Forms.ToolBarButton()
        Me.tbbZoom = New System.Windows.Forms.ToolBarButton()
        Me.tbbPrint = New System.Windows.Forms.ToolBarButton()
        Me.tbbPreview = New System.Windows.Forms.ToolBarButton()
        Me.tbbPreview2 = New System.Windows.Forms.ToolBarButton()
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.crv = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.ctlPrintConfig = New System.Windows.Forms.PageSetupDialog()
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar()
        Me.tbbExit = New System.Windows.Forms.ToolBarButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbFirst, Me.tbbPrevious, Me.tbbNext, Me.tbbLast, Me.tbbZoom, Me.tbbPrint, Me.tbbPreview, Me.tbbPreview2})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(448, 52)
        Me.ctlToolBar.TabIndex = 1
        '
        'tbbFirst
        '
        Me.tbbFirst.ImageIndex = 1
        Me.tbbFirst.Text = "初頁"
        Me.tbbFirst.ToolTipText = "１ページ目に移動します。"
        '
        'tbbPrevious
        '
        Me.tbbPrevious.ImageIndex = 2
        Me.tbbPrevious.Text = "前頁"
        Me.tbbPrevious.ToolTipText = "前のページに移動します。"
        '
        'tbbNext
        '
        Me.tbbNext.ImageIndex = 3
        Me.tbbNext.Text = "次頁"
        Me.tbbNext.ToolTipText = "次のページに移動します。"
        '
        'tbbLast
        '
        Me.tbbLast.ImageIndex = 4
        Me.tbbLast.Text = "終頁"
        Me.tbbLast.ToolTipText = "最後のページに移動します。"
        '
        'tbbZoom
        '
        Me.tbbZoom.ImageIndex = 5
        Me.tbbZoom.Text = "拡縮"
        Me.tbbZoom.ToolTipText = "拡大または縮小します。"
        '
        'tbbPrint
        '
        Me.tbbPrint.ImageIndex = 6
        Me.tbbPrint.Text = "印刷"
        Me.tbbPrint.ToolTipText = "印刷処理を実行します。"
        '
        'tbbPreview
        '
        Me.tbbPreview.ImageIndex = 7
        Me.tbbPreview.Text = "設定"
        Me.tbbPreview.ToolTipText = "プリンタの余白等を調整します。"
        '
        'tbbPreview2
        '
        Me.tbbPreview2.ImageIndex = 7
        Me.tbbPreview2.Text = "連帳設定"
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.SystemColors.ActiveBorder
        '
        'crv
        '
        Me.crv.ActiveViewIndex = -1
        Me.crv.BackColor = System.Drawing.Color.Beige
        Me.crv.DisplayBackgroundEdge = False
        Me.crv.DisplayGroupTree = False
        Me.crv.DisplayToolbar = False
        Me.crv.EnableDrillDown = False
        Me.crv.Location = New System.Drawing.Point(0, 56)
        Me.crv.Name = "crv"
        Me.crv.ReportSource = Nothing
        Me.crv.ShowCloseButton = False
        Me.crv.ShowExportButton = False
        Me.crv.ShowGotoPageButton = False
        Me.crv.ShowGroupTreeButton = False
        Me.crv.ShowPageNavigateButtons = False
        Me.crv.ShowPrintButton = False
        Me.crv.ShowRefreshButton = False
        Me.crv.ShowTextSearchButton = False
        Me.crv.ShowZoomButton = False
        Me.crv.Size = New System.Drawing.Size(794, 392)
        Me.crv.TabIndex = 3
        Me.crv.TabStop = False
        Me.crv.Tag = ""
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
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(744, 0)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(48, 52)
        Me.ctlToolBar_Exit.TabIndex = 4
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Text = "閉じる"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label6, Me.Label5, Me.Label4, Me.Label3, Me.Label2, Me.Button3, Me.Button2, Me.Button1, Me.Label1})
        Me.GroupBox1.Location = New System.Drawing.Point(0, 448)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(792, 128)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(232, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(536, 16)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "Label6"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(232, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(552, 16)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Label5"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(232, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(552, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Label4"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(24, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(208, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Label3"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(24, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(208, 16)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Label2"
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button3.Location = New System.Drawing.Point(600, 96)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(168, 24)
        Me.Button3.TabIndex = 3
        Me.Button3.Text = "キャンセル"
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Button2.Location = New System.Drawing.Point(296, 96)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(168, 24)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "適用しない"
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Location = New System.Drawing.Point(64, 96)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(168, 24)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "適用する"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Blue
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(736, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "テスト"
        '
        'ClsITZ020
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(794, 575)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox1, Me.ctlToolBar_Exit, Me.crv, Me.ctlToolBar})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ClsITZ020"
        Me.ShowInTaskbar = False
        Me.Text = "印刷プレビュー"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

	'フォームはコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer

	Friend WithEvents ClsITZ020 As ITZP.ClsITZ020
	Protected WithEvents ctlImageList As System.Windows.Forms.ImageList
	Protected WithEvents crv As CrystalDecisions.Windows.Forms.CrystalReportViewer
	Protected WithEvents ctlToolBar As System.Windows.Forms.ToolBar
	Protected WithEvents tbbFirst As System.Windows.Forms.ToolBarButton
	Protected WithEvents tbbPrevious As System.Windows.Forms.ToolBarButton
	Protected WithEvents tbbNext As System.Windows.Forms.ToolBarButton
	Protected WithEvents tbbLast As System.Windows.Forms.ToolBarButton
	Protected WithEvents tbbZoom As System.Windows.Forms.ToolBarButton
	Protected WithEvents tbbPrint As System.Windows.Forms.ToolBarButton
	Protected WithEvents tbbPreview As System.Windows.Forms.ToolBarButton
	Protected WithEvents ctlPrintConfig As System.Windows.Forms.PageSetupDialog
    Protected WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Protected WithEvents tbbExit As System.Windows.Forms.ToolBarButton
	Friend WithEvents tbbPreview2 As System.Windows.Forms.ToolBarButton
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents Button2 As System.Windows.Forms.Button
	Friend WithEvents Button3 As System.Windows.Forms.Button
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
#End Region
End Class
