' 処理中表示 (clsThreadDisplay が別スレッドでモーダル表示する)
Public Class frmProcDisp
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblMsg As System.Windows.Forms.Label

    ''' <summary>
    ''' The form has no close box and stays topmost, so the code that shows it must close it.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.lblMsg = New System.Windows.Forms.Label
        Me.SuspendLayout()
        Me.lblMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMsg.Text = "処理中です。しばらくお待ちください。"
        Me.ClientSize = New System.Drawing.Size(320, 80)
        Me.Controls.Add(Me.lblMsg)
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.TopMost = True
        Me.Text = "処理中"
        Me.ResumeLayout(False)
    End Sub

End Class
