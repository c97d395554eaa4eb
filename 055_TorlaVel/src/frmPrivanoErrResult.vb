''' <summary>
''' ACMSlite 障害復旧の確認画面: 障害発生以後の異常ログ（lite_logcmd の出力行）を一覧で見せる。
''' 閉じると呼出し元（clsPrivanoControl.CommErrProc）が未完了の処理を取り消す。
''' </summary>
Public Class frmPrivanoErrResult
    Inherits System.Windows.Forms.Form

    Private WithEvents lstLog As New ListBox
    Private WithEvents btnOK As New Button
    Private lblMsg As New Label

    ''' <summary>
    ''' Each logLines entry becomes one list row through CStr, in list order.
    ''' </summary>
    Public Sub New(ByVal xmlDir As String, ByVal logLines As ArrayList)
        Me.Text = "ACMSlite 障害復旧"
        Me.ClientSize = New Size(640, 360)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        lblMsg.Text = "通信で障害が発生しました。以下のログを確認してください。" & vbCrLf & "［OK］で未完了の通信を取り消します。"
        lblMsg.SetBounds(12, 8, 616, 36)
        lstLog.SetBounds(12, 48, 616, 260)
        ' Horizontal scrolling lets long log lines be read without widening the fixed-size dialog.
        lstLog.HorizontalScrollbar = True
        ' A Nothing list leaves the box empty instead of throwing.
        If logLines IsNot Nothing Then
            For Each line As Object In logLines
                lstLog.Items.Add(CStr(line))
            Next
        End If
        btnOK.Text = "OK"
        btnOK.SetBounds(540, 320, 88, 28)
        ' Clicking OK closes the modal dialog with DialogResult.OK; as AcceptButton, the Enter key
        ' does the same.
        btnOK.DialogResult = DialogResult.OK
        Me.AcceptButton = btnOK
        Me.Controls.AddRange(New Control() {lblMsg, lstLog, btnOK})
    End Sub

End Class
