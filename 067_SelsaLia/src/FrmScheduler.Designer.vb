Partial Class FrmScheduler
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents ctlContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents MenuItemSetting As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItemEnd As System.Windows.Forms.MenuItem
    Friend WithEvents ctlNotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents ctlTimer As System.Timers.Timer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmScheduler))
        Me.ctlContextMenu = New System.Windows.Forms.ContextMenu()
        Me.MenuItemSetting = New System.Windows.Forms.MenuItem()
        Me.MenuItemEnd = New System.Windows.Forms.MenuItem()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.ctlNotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.ctlTimer = New System.Timers.Timer()
        CType(Me.ctlTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ctlContextMenu
        '
        Me.ctlContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItemSetting, Me.MenuItemEnd})
        '
        'MenuItemSetting
        '
        Me.MenuItemSetting.Index = 0
        Me.MenuItemSetting.Text = "設定画面表示"
        '
        'MenuItemEnd
        '
        Me.MenuItemEnd.Index = 1
        Me.MenuItemEnd.Text = "quateRen/AEスケジューラ終了"
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.Color.Beige
        Me.lblMsg.Location = New System.Drawing.Point(6, 6)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(242, 28)
        Me.lblMsg.TabIndex = 1
        Me.lblMsg.Text = "iTERANスケジューラを起動しています"
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ctlNotifyIcon
        '
        Me.ctlNotifyIcon.ContextMenu = Me.ctlContextMenu
        Me.ctlNotifyIcon.Icon = CType(resources.GetObject("ctlNotifyIcon.Icon"), System.Drawing.Icon)
        Me.ctlNotifyIcon.Text = """iTERANスケジューラ"""
        '
        'ctlTimer
        '
        Me.ctlTimer.Enabled = True
        Me.ctlTimer.SynchronizingObject = Me
        '
        'FrmScheduler
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ClientSize = New System.Drawing.Size(254, 40)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMsg)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FrmScheduler"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FrmScheduler"
        CType(Me.ctlTimer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
