''' <summary>
''' 起動中のスプラッシュ画面。FrmiTeran が読み込みを終えると隠す。
''' </summary>
Public Class FrmStartDisp
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        ' Docking fills the form and middle-centre alignment keeps the message centred in the
        ' 360×80 client area.
        Dim lblMsg As New Label
        lblMsg.Text = "quateRen/AE を起動しています。しばらくお待ちください。"
        lblMsg.Dock = DockStyle.Fill
        lblMsg.TextAlign = ContentAlignment.MiddleCenter
        Me.Controls.Add(lblMsg)
        Me.Text = "quateRen/AE"
        Me.ClientSize = New Size(360, 80)
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.CenterScreen
        ' With no border and no taskbar entry, only code can close it; Main disposes it after the
        ' menu closes.
        Me.ShowInTaskbar = False
    End Sub

End Class
