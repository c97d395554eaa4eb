' 処理中 Wait画面。ClsITZ99Z.ThreadProcWait_start が別スレッドで ShowDialog する。
' Timer1 が表示中の点を進める。
Public Class ClsITZ50_proc
    Inherits System.Windows.Forms.Form

    Public WithEvents Timer1 As New System.Windows.Forms.Timer
    Protected lblMsg As New System.Windows.Forms.Label
    Protected strMsg As String = "処理中です。しばらくお待ちください"
    Private intDot As Integer

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(360, 80)
        ' TopMost keeps the wait dialog above other windows, and with ControlBox off it has no
        ' close box.
        Me.TopMost = True
        lblMsg.Dock = DockStyle.Fill
        lblMsg.TextAlign = ContentAlignment.MiddleCenter
        Me.Controls.Add(lblMsg)
        lblMsg.Text = strMsg
        Timer1.Interval = 500
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        ' intDot cycles 0, 1, 2, 3, 0 every 500 ms, so the message shows 0 to 3 trailing dots.
        intDot = (intDot + 1) Mod 4
        lblMsg.Text = strMsg & New String("."c, intDot)
    End Sub
End Class
