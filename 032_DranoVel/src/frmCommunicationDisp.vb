' 通信中表示 (clsThreadDisplay が別スレッドでモーダル表示し、終われば閉じる)
Public Class frmCommunicationDisp
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblMsg As System.Windows.Forms.Label

    Public Sub New()
        MyBase.New()
        Me.lblMsg = New System.Windows.Forms.Label
        Me.lblMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMsg.Text = "通信中です。しばらくお待ちください。"
        Me.ClientSize = New System.Drawing.Size(320, 80)
        Me.Controls.Add(Me.lblMsg)
        ' With no control box and a fixed border, the user cannot close or resize the window, so
        ' only code closes it.
        Me.ControlBox = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        ' TopMost and CenterScreen keep the notice visible above other windows while communication
        ' runs.
        Me.TopMost = True
        Me.Text = "通信中"
    End Sub

    ''' <summary>表示の題名</summary>
    Public Property MyTitle() As String
        Get
            ' MyTitle is simply the window caption, so setting it replaces the default "通信中".
            Return Me.Text
        End Get
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property

End Class
