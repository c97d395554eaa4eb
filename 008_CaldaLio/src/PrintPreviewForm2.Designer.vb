Partial Class clsV7Print
    Inherits System.Windows.Forms.Form

    'Form は dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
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

    Friend WithEvents clsV7Print As clsV7Print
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
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(clsV7Print))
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
        Me.ctlToolBar.Size = New System.Drawing.Size(430, 55)
        Me.ctlToolBar.TabIndex = 1
        '
        'tbbFirst
        '
        Me.tbbFirst.ImageIndex = 1
        Me.tbbFirst.Name = "tbbFirst"
        Me.tbbFirst.Text = "初頁(F6)"
        Me.tbbFirst.ToolTipText = "１ページ目に移動します"
        '
        'tbbPrevious
        '
        Me.tbbPrevious.ImageIndex = 2
        Me.tbbPrevious.Name = "tbbPrevious"
        Me.tbbPrevious.Text = "前頁(F2)"
        Me.tbbPrevious.ToolTipText = "前のページに移動します"
        '
        'tbbNext
        '
        Me.tbbNext.ImageIndex = 3
        Me.tbbNext.Name = "tbbNext"
        Me.tbbNext.Text = "次頁(F3)"
        Me.tbbNext.ToolTipText = "次のページに移動します"
        '
        'tbbLast
        '
        Me.tbbLast.ImageIndex = 4
        Me.tbbLast.Name = "tbbLast"
        Me.tbbLast.Text = "終頁(F7)"
        Me.tbbLast.ToolTipText = "最後のページに移動します"
        '
        'tbbZoom
        '
        Me.tbbZoom.ImageIndex = 8
        Me.tbbZoom.Name = "tbbZoom"
        Me.tbbZoom.Text = "拡大(F10)"
        Me.tbbZoom.ToolTipText = "プレビュー画面を拡大します"
        '
        'tbbZoomOut
        '
        Me.tbbZoomOut.ImageIndex = 9
        Me.tbbZoomOut.Name = "tbbZoomOut"
        Me.tbbZoomOut.Text = "縮小(F11)"
        Me.tbbZoomOut.ToolTipText = "プレビュー画面を縮小します"
        '
        'tbbPrint
        '
        Me.tbbPrint.ImageIndex = 6
        Me.tbbPrint.Name = "tbbPrint"
        Me.tbbPrint.Text = "印刷(F5)"
        Me.tbbPrint.ToolTipText = "印刷処理を実行します"
        '
        'ctlImageList
        '
        Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
        Me.ctlImageList.Images.SetKeyName(0, "")
        Me.ctlImageList.Images.SetKeyName(1, "")
        Me.ctlImageList.Images.SetKeyName(2, "")
        Me.ctlImageList.Images.SetKeyName(3, "")
        Me.ctlImageList.Images.SetKeyName(4, "")
        Me.ctlImageList.Images.SetKeyName(5, "")
        Me.ctlImageList.Images.SetKeyName(6, "")
        Me.ctlImageList.Images.SetKeyName(7, "")
        Me.ctlImageList.Images.SetKeyName(8, "")
        Me.ctlImageList.Images.SetKeyName(9, "")
        Me.ctlImageList.Images.SetKeyName(10, "")
        Me.ctlImageList.Images.SetKeyName(11, "")
        '
        'crv
        '
        Me.crv.ActiveViewIndex = -1
        Me.crv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.crv.BackColor = System.Drawing.Color.Beige
        Me.crv.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.crv.Cursor = System.Windows.Forms.Cursors.Default
        Me.crv.DisplayBackgroundEdge = False
        Me.crv.DisplayGroupTree = False
        Me.crv.DisplayToolbar = False
        Me.crv.EnableDrillDown = False
        Me.crv.EnableToolTips = False
        Me.crv.Location = New System.Drawing.Point(0, 56)
        Me.crv.Name = "crv"
        Me.crv.SelectionFormula = ""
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
        Me.crv.ViewTimeSelectionFormula = ""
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
        Me.ctlToolBar_Exit.Location = New System.Drawing.Point(847, 1)
        Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
        Me.ctlToolBar_Exit.ShowToolTips = True
        Me.ctlToolBar_Exit.Size = New System.Drawing.Size(65, 55)
        Me.ctlToolBar_Exit.TabIndex = 4
        '
        'tbbExit
        '
        Me.tbbExit.ImageIndex = 0
        Me.tbbExit.Name = "tbbExit"
        Me.tbbExit.Text = "閉じる(F12)"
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
        Me.ToolBar1.Location = New System.Drawing.Point(454, 1)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(224, 55)
        Me.ToolBar1.TabIndex = 5
        '
        'ToolBarButton7
        '
        Me.ToolBarButton7.ImageIndex = 10
        Me.ToolBarButton7.Name = "ToolBarButton7"
        Me.ToolBarButton7.Text = "設定"
        Me.ToolBarButton7.ToolTipText = "プリンタの余白等を調整します"
        '
        'ToolBarButton8
        '
        Me.ToolBarButton8.ImageIndex = 11
        Me.ToolBarButton8.Name = "ToolBarButton8"
        Me.ToolBarButton8.Text = "連帳設定"
        Me.ToolBarButton8.ToolTipText = "連続用紙用の余白を調整します"
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.ImageIndex = 6
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Text = "プリンタ選択"
        Me.ToolBarButton1.ToolTipText = "使用するプリンタを選択します"
        '
        'oemImageList
        '
        Me.oemImageList.ImageStream = CType(resources.GetObject("oemImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.oemImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.oemImageList.Images.SetKeyName(0, "")
        '
        'clsV7Print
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
        Me.Name = "clsV7Print"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "印刷プレビュー"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
