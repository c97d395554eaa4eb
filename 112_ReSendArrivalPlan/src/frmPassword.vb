''' <summary>
''' 管理者パスワード入力画面 (clsMain: Cancel で終了)。
''' パスワードの出所がどこにもないため、どの入力も通さない (OK でも閉じない)。
''' </summary>
Public Class frmPassword
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the whole dialog in code: a masked text box and OK and Cancel buttons placed by fixed
    ''' pixel bounds on a 300 by 90 client area, with Enter mapped to OK and Esc to Cancel.
    ''' </summary>
    Friend WithEvents txtPassword As New TextBox
    Friend WithEvents btnOK As New Button
    Friend WithEvents btnCancel As New Button

    Public Sub New()
        Me.Text = "管理者パスワード入力"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ClientSize = New Size(300, 90)
        txtPassword.SetBounds(12, 12, 276, 20)
        txtPassword.PasswordChar = "*"c
        btnOK.SetBounds(132, 50, 75, 25)
        btnOK.Text = "OK"
        btnCancel.SetBounds(213, 50, 75, 25)
        btnCancel.Text = "キャンセル"
        ' Only Cancel carries a DialogResult, so only it ends a modal ShowDialog; OK leaves the
        ' form open.
        btnCancel.DialogResult = DialogResult.Cancel
        Me.Controls.AddRange(New Control() {txtPassword, btnOK, btnCancel})
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        MsgBox("パスワードが違います。", MsgBoxStyle.Exclamation, Me.Text)
        txtPassword.Clear()
    End Sub
End Class
