Partial Class ClsITTMR000
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "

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

    Friend WithEvents ctlContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuSetting As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEnd As System.Windows.Forms.MenuItem
    Friend WithEvents ctlTimer As System.Timers.Timer
    Friend WithEvents ctlNotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    '注: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ClsITTMR000))
        Me.lblMsg = New System.Windows.Forms.Label
        Me.ctlContextMenu = New System.Windows.Forms.ContextMenu
        Me.mnuSetting = New System.Windows.Forms.MenuItem
        Me.mnuEnd = New System.Windows.Forms.MenuItem
        Me.ctlTimer = New System.Timers.Timer
        Me.ctlNotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        CType(Me.ctlTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.Beige
        Me.lblMsg.Location = New System.Drawing.Point(6, 6)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(242, 28)
        Me.lblMsg.TabIndex = 0
        Me.lblMsg.Text = "iTERANスケジューラを起動しています"
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlContextMenu
        '
        Me.ctlContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSetting, Me.mnuEnd})
        '
        'mnuSetting
        '
        Me.mnuSetting.Index = 0
        Me.mnuSetting.Text = "設定画面表示"
        '
        'mnuEnd
        '
        Me.mnuEnd.Index = 1
        Me.mnuEnd.Text = "iTERANスケジューラ終了"
        '
        'ctlTimer
        '
        Me.ctlTimer.SynchronizingObject = Me
        '
        'ctlNotifyIcon
        '
        Me.ctlNotifyIcon.ContextMenu = Me.ctlContextMenu
        Me.ctlNotifyIcon.Icon = CType(resources.GetObject("ctlNotifyIcon.Icon"), System.Drawing.Icon)
        Me.ctlNotifyIcon.Text = "iTERANスケジューラ"
        '
        'ClsITTMR000
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Bitmap)
        Me.ClientSize = New System.Drawing.Size(254, 40)
        Me.ControlBox = False
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblMsg})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "ClsITTMR000"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.ctlTimer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
