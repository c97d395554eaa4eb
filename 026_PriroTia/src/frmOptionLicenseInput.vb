''' <summary>
''' Collects and registers a license key for an optional function, whose name is passed to the
''' constructor and shown in three labels on load. The input button rejects a blank key, checks the
''' key with clsLicenseCheck.ValidateDaisharinPassword and saves it with setDaisharinLicense. Unlike
''' the chain form, no code is passed, so the key is checked and saved without any identifier.
''' blnCloseMsg is set after a successful save, but OnClosing is empty, so closing never prompts.
''' </summary>
Public Class frmOptionLicenseInput

    Private blnCloseMsg As Boolean = True
    Private MyLicense As clsLicenseCheck
    Private strFunctionName As String

    Public Sub New(ByVal paraFunctionName As String)
        MyBase.New()

        '--------------------------------------------------------------------------
        'この呼び出しは、Windows フォーム デザイナで必要です。
        'InitializeComponent プロシージャの呼び出しを、初期化処理の最後に追加してください。
        InitializeComponent()
        '--------------------------------------------------------------------------
        Me.MyLicense = New clsLicenseCheck
        Me.strFunctionName = paraFunctionName
    End Sub


    'ラベル更新
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            Me.lbl1.Text = strFunctionName & "をご利用になる場合、ライセンスキーが必要になります"
            Me.lbl2.Text = strFunctionName & "対応ライセンスキーを入力してください"
            Me.lblLicense.Text = strFunctionName & "対応ライセンス"

        Catch ex As Exception
            MsgBox("ライセンス登録画面表示時にエラーが発生しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Private Sub btnInPut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInPut.Click

        Try

            If Me.txtLicenseKey.Text.Trim = String.Empty Then
                MsgBox("ライセンスキーが入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            ' Only the blank check above trims the text; the untrimmed text is what gets validated
            ' and saved.
            If Me.MyLicense.ValidateDaisharinPassword(Me.txtLicenseKey.Text) = False Then
                MsgBox("入力されたライセンスキーが正しくありません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If


            'ライセンス情報を登録する
            Try
                ' A failure here shows only the exception message and keeps the form open for
                ' another try.
                Me.MyLicense.setDaisharinLicense(Me.txtLicenseKey.Text)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
                Exit Sub
            End Try

            MsgBox(strFunctionName & "ライセンスの登録が完了しました", MsgBoxStyle.Information, Me.Text)
            Me.blnCloseMsg = False

            Me.Close()
        Catch ex As Exception
            MsgBox("ライセンス登録処理にでエラーが発生しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            ' Any unexpected error closes the form without confirming that the key was registered.
            Me.Close()
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub
End Class
