Partial Class clsPrint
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
    Friend WithEvents clsPrint As clsPrint

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Protected WithEvents ctlImageList As System.Windows.Forms.ImageList
    Protected WithEvents crv As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Protected WithEvents ctlToolBar As System.Windows.Forms.ToolBar
    Protected WithEvents tbbFirst As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbPrevious As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbNext As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbLast As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbZoom As System.Windows.Forms.ToolBarButton
    Protected WithEvents tbbPrint As System.Windows.Forms.ToolBarButton
    Protected WithEvents ctlPrintConfig As System.Windows.Forms.PageSetupDialog
    Protected WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
    Protected WithEvents tbbExit As System.Windows.Forms.ToolBarButton
    Protected WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Protected WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents tbbZoomOut As System.Windows.Forms.ToolBarButton
    Public WithEvents oemImageList As System.Windows.Forms.ImageList

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コードエディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(clsPrint))
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbFirst = New System.Windows.Forms.ToolBarButton
        Me.tbbPrevious = New System.Windows.Forms.ToolBarButton
        Me.tbbNext = New System.Windows.Forms.ToolBarButton
        Me.tbbLast = New System.Windows.Forms.ToolBarButton
        Me.tbbZoom = New System.Windows.Forms.ToolBarButton
        Me.tbbZoomOut = New System.Windows.Forms.ToolBarButton
        Me.tbbPrint = New System.Windows.Forms.ToolBarButton
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.crv = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.ctlPrintConfig = New System.Windows.Forms.PageSetupDialog
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.ToolBarButton7 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton8 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.oemImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbFirst, Me.tbbPrevious, Me.tbbNext, Me.tbbLast, Me.tbbZoom, Me.tbbZoomOut, Me.tbbPrint})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Location = New System.Drawing.Point(10, 1)
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(336, 55)
        Me.ctlToolBar.TabIndex = 1
        '
        'tbbFirst
        '
        Me.tbbFirst.ImageIndex = 1
        Me.tbbFirst.Text = "　初頁　"
        Me.tbbFirst.ToolTipText = "１ページ目に移動します"
        '
        'tbbPrevious
        '
        Me.tbbPrevious.ImageIndex = 2
        Me.tbbPrevious.Text = "　前頁　"
        Me.tbbPrevious.ToolTipText = "前のページに移動します"
        '
        'tbbNext
        '
        Me.tbbNext.ImageIndex = 3
        Me.tbbNext.Text = "　次頁　"
        Me.tbbNext.ToolTipText = "次のページに移動します"
        '
        'tbbLast
        '
        Me.tbbLast.ImageIndex = 4
        Me.tbbLast.Text = "　終頁　"
        Me.tbbLast.ToolTipText = "最後のページに移動します"
        '
        'tbbZoom
        '
        Me.tbbZoom.ImageIndex = 8
        Me.tbbZoom.Text = "　拡大　"
        Me.tbbZoom.ToolTipText = "プレビュー画面を拡大します"
        '
        'tbbZoomOut
        '
        Me.tbbZoomOut.ImageIndex = 9
        Me.tbbZoomOut.Text = "縮小"
        Me.tbbZoomOut.ToolTipText = "プレビュー画面を縮小します"
        '
        'tbbPrint
        '
        Me.tbbPrint.ImageIndex = 6
        Me.tbbPrint.Text = "　印刷　"
        Me.tbbPrint.ToolTipText = "印刷処理を実行します"
        '
        'ctlImageList
        '
        Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        '
        'crv
        '
        Me.crv.ActiveViewIndex = -1
        Me.crv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.crv.BackColor = System.Drawing.Color.Beige
        Me.crv.Cursor = System.Windows.Forms.Cursors.Default
        Me.crv.DisplayBackgroundEdge = False
        Me.crv.DisplayGroupTree = False
        Me.crv.DisplayToolbar = False
        Me.crv.EnableDrillDown = False
        Me.crv.EnableToolTips = False
        Me.crv.Location = New System.Drawing.Point(0, 56)
        Me.crv.Name = "crv"
        Me.crv.ShowCloseButton = False
        Me.crv.ShowExportButton = False
        Me.crv.ShowGotoPageButton = False
        Me.crv.ShowGroupTreeButton = False
        Me.crv.ShowPageNavigateButtons = False
        Me.crv.ShowPrintButton = False
        Me.crv.ShowRefreshButton = False
        Me.crv.ShowTextSearchButton = False
        Me.crv.ShowZoomButton = False
        Me.crv.Size = New System.Drawing.Size(916, 602)
        Me.crv.TabIndex = 3
        Me.crv.TabStop = False
        Me.crv.Tag = ""
        '
        'ctlPrintConfig
        '
        Me.ctlPrintConfig.AllowPrinter = False
        '
        'ctlToolBar_Exit
        '
        Me.ctlToolBar_Exit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlToolBar_Exit.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar_Exit.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbExit})
        Me.ctlToolBar_Exit.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar_Exit.Divider = False
        Me.ctlToolBar_Exit.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar_Exit.DropDownArrows = True
        Me.ctlToolBar_Exit.ImageList = Me.ctlImageList
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(866, 1)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(50, 55)
        Me.ctlToolBar_Exit.TabIndex = 4
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Text = "閉じる"
        Me.tbbExit.ToolTipText = "画面を終了します"
        '
        'ToolBar1
        '
        Me.ToolBar1.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton7, Me.ToolBarButton8, Me.ToolBarButton1})
        Me.ToolBar1.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ToolBar1.Divider = False
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ctlImageList
        Me.ToolBar1.Location = New System.Drawing.Point(408, 1)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(224, 55)
        Me.ToolBar1.TabIndex = 5
        '
        'ToolBarButton7
        '
        Me.ToolBarButton7.ImageIndex = 10
        Me.ToolBarButton7.Text = "設定"
        Me.ToolBarButton7.ToolTipText = "プリンタの余白等を調整します"
        '
        'ToolBarButton8
        '
        Me.ToolBarButton8.ImageIndex = 11
        Me.ToolBarButton8.Text = "連帳設定"
        Me.ToolBarButton8.ToolTipText = "連続用紙用の余白を調整します"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 6
        Me.ToolBarButton1.Text = "プリンタ選択"
        Me.ToolBarButton1.ToolTipText = "使用するプリンタを選択します"
        '
        'oemImageList
        '
        Me.oemImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.oemImageList.ImageSize = New System.Drawing.Size(32, 32)
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'clsPrint
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(916, 655)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.ctlToolBar_Exit)
        Me.Controls.Add(Me.crv)
        Me.Controls.Add(Me.ctlToolBar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(924, 684)
        Me.Name = "clsPrint"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "印刷プレビュー"
        Me.ResumeLayout(False)

    End Sub
End Class
