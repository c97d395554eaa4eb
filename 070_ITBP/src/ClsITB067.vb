' Fixed-size wait dialog that shows a centred "communicating, please wait" message; with no
' control box it offers no title-bar close button. MyTitle reads and writes the form caption.
Option Strict On
Option Explicit On

''' <summary>
''' 通信中画面: ClsITB066 が別スレッドでモーダル表示する待機画面
''' </summary>
Public Class ClsITB067
    Inherits System.Windows.Forms.Form

    Private lblMsg As System.Windows.Forms.Label

    Public Sub New()
        lblMsg = New System.Windows.Forms.Label
        lblMsg.Dock = System.Windows.Forms.DockStyle.Fill
        lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        lblMsg.Text = "通信中です。しばらくお待ちください。"
        Me.Controls.Add(lblMsg)
        Me.ClientSize = New System.Drawing.Size(320, 100)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.ControlBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    End Sub

    ''' <summary>画面のタイトル</summary>
    Public Property MyTitle() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal value As String)
            Me.Text = value
        End Set
    End Property
End Class
