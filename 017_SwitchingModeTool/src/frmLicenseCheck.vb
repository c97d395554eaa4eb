''' <summary>
''' Dialog that accepts a license code. OK is set as the DialogResult only when the entered text
''' equals the expected code; a mismatch shows a warning and leaves the dialog open so the user can
''' retry or cancel.
''' </summary>
Public Class frmLicenseCheck

    Private Sub frmLicenseCheck_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Activate()

        '初期化
        txtLicense.Text = String.Empty
        Me.ActiveControl = txtLicense
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        Try

            If txtLicense.Text = "21001" Then
                MsgBox("ライセンスを認証しました。", MsgBoxStyle.Information, "ライセンス認証")
                ' Setting DialogResult closes the modal dialog, and frmMain tests that result
                ' before writing full mode.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Else
                MsgBox("ライセンスが異なります。", MsgBoxStyle.Exclamation, "ライセンス認証")
            End If

        Catch ex As Exception
            '処理なし
        End Try
    End Sub
End Class
