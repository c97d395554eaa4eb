Option Strict Off
Option Explicit On
	Imports ITZP.My

Partial Public Class ClsITZ013
#Region "フィールド定義"
#End Region

#Region "Windows フォーム デザイナで生成されたコード "

	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITZ013))
		Me.ctlImageList = New System.Windows.Forms.ImageList(components)
		Me.ctlToolBar = New System.Windows.Forms.ToolBar
		Me.tbbHome = New System.Windows.Forms.ToolBarButton
		Me.tbbSave = New System.Windows.Forms.ToolBarButton
		Me.tbbPrint = New System.Windows.Forms.ToolBarButton
		Me.tbbPreview = New System.Windows.Forms.ToolBarButton
		Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
		Me.tbbExit = New System.Windows.Forms.ToolBarButton
		Me.SuspendLayout()
		'
		'ctlImageList
		'
		Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
		Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
		Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
		'
		'ctlToolBar
		'
		Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
		Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbHome, Me.tbbSave, Me.tbbPrint, Me.tbbPreview})
		Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 32)
		Me.ctlToolBar.Divider = False
		Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
		Me.ctlToolBar.DropDownArrows = True
		Me.ctlToolBar.ImageList = Me.ctlImageList
		Me.ctlToolBar.Name = "ctlToolBar"
		Me.ctlToolBar.ShowToolTips = True
		Me.ctlToolBar.Size = New System.Drawing.Size(200, 52)
		Me.ctlToolBar.TabIndex = 1
		'
		'tbbHome
		'
		Me.tbbHome.ImageIndex = 1
		Me.tbbHome.Text = "取消"
		Me.tbbHome.ToolTipText = "入力内容をクリアします"
		'
		'tbbSave
		'
		Me.tbbSave.ImageIndex = 2
		Me.tbbSave.Text = "保存"
		Me.tbbSave.ToolTipText = "ファイルに保存します"
		'
		'tbbPrint
		'
		Me.tbbPrint.ImageIndex = 4
		Me.tbbPrint.Text = "印刷"
		Me.tbbPrint.ToolTipText = "印刷します"
		'
		'tbbPreview
		'
		Me.tbbPreview.ImageIndex = 3
		Me.tbbPreview.Text = "確認"
		Me.tbbPreview.ToolTipText = "印刷プレビューをします"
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
		Me.ctlToolBar_Exit.Location = New System.Drawing.Point(344, 0)
		Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
		Me.ctlToolBar_Exit.ShowToolTips = True
		Me.ctlToolBar_Exit.Size = New System.Drawing.Size(48, 52)
		Me.ctlToolBar_Exit.TabIndex = 2
		'
		'tbbExit
		'
		Me.tbbExit.ImageIndex = 0
		Me.tbbExit.Text = "閉じる"
		Me.tbbExit.ToolTipText = "画面を終了します"
		'
		'ClsITZ013
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
		Me.BackColor = System.Drawing.SystemColors.ActiveBorder
		Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Bitmap)
		Me.ClientSize = New System.Drawing.Size(392, 373)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar})
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "ClsITZ013"
		Me.ShowInTaskbar = False
		Me.ResumeLayout(False)

	End Sub
	Public Sub New()
		MyBase.New()

		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
		'フォーム中央配置
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen

	End Sub

	'フォームは、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'変更するには、Windows フォーム デザイナを使用してください。   
	Protected WithEvents ctlToolBar As System.Windows.Forms.ToolBar
	Protected WithEvents ctlImageList As System.Windows.Forms.ImageList
	Protected WithEvents tbbHome As System.Windows.Forms.ToolBarButton
	Protected WithEvents tbbSave As System.Windows.Forms.ToolBarButton
	Protected WithEvents tbbPrint As System.Windows.Forms.ToolBarButton
	Protected WithEvents tbbPreview As System.Windows.Forms.ToolBarButton
	Protected WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
	Protected WithEvents tbbExit As System.Windows.Forms.ToolBarButton
#End Region 
#Region "定数定義"
#End Region
End Class
