''' <summary>
''' 梱包（代捨理）オプションのライセンス入力画面。New(機能名, CHAIN_MODE)。
''' 登録済みなら OK で閉じる。正しいキーを登録すると OK、登録せずに閉じると Cancel。
''' </summary>
Public Class frmPackingLicenseInput
    Inherits System.Windows.Forms.Form

    Private MyLicense As clsLicenseCheck
    Private strFunctionName As String
    Private intChainMode As Integer
    Friend WithEvents txtLicenseKey As New TextBox
    Friend WithEvents btnInPut As New Button
    Friend WithEvents btnClose As New Button
    Private lbl1 As New Label

    Public Sub New(ByVal paraFunctionName As String, ByVal paraChainMode As Integer)
        MyBase.New()
        MyLicense = New clsLicenseCheck
        ' IIf returns Object, which is converted back to String here. An empty name falls back to
        ' "梱包", and that text is then used in the caption and in every message.
        strFunctionName = IIf(paraFunctionName = String.Empty, "梱包", paraFunctionName)
        intChainMode = paraChainMode

        Me.Text = strFunctionName & "対応ライセンス"
        Me.ClientSize = New Size(440, 150)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        lbl1.SetBounds(20, 15, 400, 40)
        lbl1.Text = strFunctionName & "をご利用になる場合、ライセンスキーが必要になります" & vbCrLf & strFunctionName & "対応ライセンスキーを入力してください"
        txtLicenseKey.SetBounds(20, 65, 400, 24)
        txtLicenseKey.MaxLength = 50
        btnInPut.SetBounds(220, 105, 95, 28)
        btnInPut.Text = "登録"
        btnClose.SetBounds(325, 105, 95, 28)
        btnClose.Text = "閉じる"
        Me.Controls.AddRange(New Control() {lbl1, txtLicenseKey, btnInPut, btnClose})
        Me.AcceptButton = btnInPut
        Me.CancelButton = btnClose
        ' Cancel is the starting result. Only OnLoad or a successful registration change it to OK,
        ' so any other way of closing reports that nothing was registered.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        '登録済みならそのまま利用可
        If MyLicense.DaisharinLicenseCheck() Then
            ' When the form is shown with ShowDialog, setting DialogResult during load closes it,
            ' so an already registered user never sees the input box.
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub btnInPut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInPut.Click
        If txtLicenseKey.Text.Trim = String.Empty Then
            MsgBox("ライセンスキーが入力されていません", MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If
        ' The key is checked before anything is written, so an invalid key leaves the registry
        ' untouched. The untrimmed text is both validated and stored.
        If MyLicense.ValidateDaisharinPassword(txtLicenseKey.Text) = False Then
            MsgBox("入力されたライセンスキーが正しくありません", MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End If
        Try
            MyLicense.setDaisharinLicense(txtLicenseKey.Text)
        Catch ex As Exception
            ' A failed registry write keeps the dialog open with the result still Cancel.
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try
        MsgBox(strFunctionName & "ライセンスの登録が完了しました", MsgBoxStyle.Information, Me.Text)
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
