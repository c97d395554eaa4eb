Partial Class ClsITZ014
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

    Friend WithEvents ClsITZ014 As ClsITZ014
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
    Friend WithEvents tbbPrinterSelect As System.Windows.Forms.ToolBarButton

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITZ014))
        Me.ctlToolBar = New System.Windows.Forms.ToolBar
        Me.tbbFirst = New System.Windows.Forms.ToolBarButton
        Me.tbbPrevious = New System.Windows.Forms.ToolBarButton
        Me.tbbNext = New System.Windows.Forms.ToolBarButton
        Me.tbbLast = New System.Windows.Forms.ToolBarButton
        Me.tbbZoom = New System.Windows.Forms.ToolBarButton
        Me.tbbPrint = New System.Windows.Forms.ToolBarButton
        Me.tbbPreview = New System.Windows.Forms.ToolBarButton
        Me.tbbPreview2 = New System.Windows.Forms.ToolBarButton
        Me.tbbPrinterSelect = New System.Windows.Forms.ToolBarButton
        Me.ctlImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.crv = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.ctlPrintConfig = New System.Windows.Forms.PageSetupDialog
        Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
        Me.tbbExit = New System.Windows.Forms.ToolBarButton
        Me.SuspendLayout()
        '
        'ctlToolBar
        '
        Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbFirst, Me.tbbPrevious, Me.tbbNext, Me.tbbLast, Me.tbbZoom, Me.tbbPrint, Me.tbbPreview, Me.tbbPreview2, Me.tbbPrinterSelect})
        Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 32)
        Me.ctlToolBar.Divider = False
        Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ctlToolBar.DropDownArrows = True
        Me.ctlToolBar.ImageList = Me.ctlImageList
        Me.ctlToolBar.Name = "ctlToolBar"
        Me.ctlToolBar.ShowToolTips = True
        Me.ctlToolBar.Size = New System.Drawing.Size(576, 52)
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
        'tbbPrinterSelect
        '
        Me.tbbPrinterSelect.ImageIndex = 6
        Me.tbbPrinterSelect.Text = "プリンタ選択"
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
        Me.crv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.crv.BackColor = System.Drawing.Color.Beige
        Me.crv.DisplayBackgroundEdge = False
        Me.crv.DisplayGroupTree = False
        Me.crv.DisplayToolbar = False
        Me.crv.EnableDrillDown = False
        Me.crv.Location = New System.Drawing.Point(0, 55)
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
        Me.crv.Size = New System.Drawing.Size(794, 520)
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
        'ClsITZ014
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Bitmap)
        Me.ClientSize = New System.Drawing.Size(794, 575)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.crv, Me.ctlToolBar})
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(802, 609)
        Me.Name = "ClsITZ014"
        Me.ShowInTaskbar = False
        Me.Text = "印刷プレビュー"
        Me.ResumeLayout(False)

    End Sub

End Class
