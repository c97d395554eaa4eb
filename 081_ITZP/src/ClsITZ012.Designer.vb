Option Strict Off
Option Explicit On
	Imports ITZP.My

Partial Public Class ClsITZ012
#Region "フィールド定義"
#End Region

#Region "Windows フォーム デザイナで生成されたコード "

	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITZ012))
		Me.ctlToolBar = New System.Windows.Forms.ToolBar
		Me.tbbHome = New System.Windows.Forms.ToolBarButton
		Me.tbbNew = New System.Windows.Forms.ToolBarButton
		Me.tbbUpdate = New System.Windows.Forms.ToolBarButton
		Me.tbbDelete = New System.Windows.Forms.ToolBarButton
		Me.tbbCommit = New System.Windows.Forms.ToolBarButton
		Me.ctlImageList = New System.Windows.Forms.ImageList(components)
		Me.ctlToolBar_Exit = New System.Windows.Forms.ToolBar
		Me.tbbExit = New System.Windows.Forms.ToolBarButton
		Me.SuspendLayout()
		'
		'ctlToolBar
		'
		Me.ctlToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
		Me.ctlToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbHome, Me.tbbNew, Me.tbbUpdate, Me.tbbDelete, Me.tbbCommit})
		Me.ctlToolBar.ButtonSize = New System.Drawing.Size(32, 32)
		Me.ctlToolBar.Divider = False
		Me.ctlToolBar.Dock = System.Windows.Forms.DockStyle.None
		Me.ctlToolBar.DropDownArrows = True
		Me.ctlToolBar.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.ctlToolBar.ImageList = Me.ctlImageList
		Me.ctlToolBar.Name = "ctlToolBar"
		Me.ctlToolBar.ShowToolTips = True
		Me.ctlToolBar.Size = New System.Drawing.Size(200, 52)
		Me.ctlToolBar.TabIndex = 0
		'
		'tbbHome
		'
		Me.tbbHome.ImageIndex = 4
		Me.tbbHome.Text = "取消"
		Me.tbbHome.ToolTipText = "入力の取り消しを行います"
		'
		'tbbNew
		'
		Me.tbbNew.ImageIndex = 0
		Me.tbbNew.Text = "新規"
		Me.tbbNew.ToolTipText = "新しい情報を登録します"
		'
		'tbbUpdate
		'
		Me.tbbUpdate.ImageIndex = 1
		Me.tbbUpdate.Text = "変更"
		Me.tbbUpdate.ToolTipText = "既存の情報を更新します"
		'
		'tbbDelete
		'
		Me.tbbDelete.ImageIndex = 2
		Me.tbbDelete.Text = "削除"
		Me.tbbDelete.ToolTipText = "既存の情報を削除します"
		'
		'tbbCommit
		'
		Me.tbbCommit.ImageIndex = 3
		Me.tbbCommit.Text = "確定"
		Me.tbbCommit.ToolTipText = "入力内容を確定します"
		'
		'ctlImageList
		'
		Me.ctlImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
		Me.ctlImageList.ImageSize = New System.Drawing.Size(32, 32)
		Me.ctlImageList.ImageStream = CType(resources.GetObject("ctlImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ctlImageList.TransparentColor = System.Drawing.Color.Green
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
		Me.ctlToolBar_Exit.Location = New System.Drawing.Point(352, 0)
		Me.ctlToolBar_Exit.Name = "ctlToolBar_Exit"
		Me.ctlToolBar_Exit.ShowToolTips = True
		Me.ctlToolBar_Exit.Size = New System.Drawing.Size(48, 52)
		Me.ctlToolBar_Exit.TabIndex = 1
		'
		'tbbExit
		'
		Me.tbbExit.ImageIndex = 5
		Me.tbbExit.Text = "閉じる"
		Me.tbbExit.ToolTipText = "画面を終了します"
		'
		'ClsITZ012
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
		Me.BackColor = System.Drawing.SystemColors.ActiveBorder
		Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Bitmap)
		Me.ClientSize = New System.Drawing.Size(394, 575)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlToolBar_Exit, Me.ctlToolBar})
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "ClsITZ012"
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
	Protected WithEvents tbbNew As System.Windows.Forms.ToolBarButton
	Protected WithEvents tbbUpdate As System.Windows.Forms.ToolBarButton
	Protected WithEvents tbbDelete As System.Windows.Forms.ToolBarButton
	Protected WithEvents tbbCommit As System.Windows.Forms.ToolBarButton
	Protected WithEvents ctlToolBar_Exit As System.Windows.Forms.ToolBar
	Protected WithEvents tbbExit As System.Windows.Forms.ToolBarButton
#End Region 
#Region "定数定義"
#End Region
End Class
