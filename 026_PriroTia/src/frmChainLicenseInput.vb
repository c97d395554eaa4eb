''' <summary>
''' Collects and registers a license key for one chain, which is identified by a code and shown to
''' the user by name. The constructor stores the code and name, and OnLoad writes the name into the
''' labels. The input button checks the key with clsLicenseCheck.ValidatePassword and then saves it
''' with setChainLicense. blnCloseMsg is shared between the button handler and OnClosing: it stays
''' True until a registration succeeds, so every other way of closing runs the trial-limit check and
''' may ask the user to confirm.
''' </summary>
Public Class frmChainLicenseInput

    Private blnCloseMsg As Boolean = True
    Private MyLicense As clsLicenseCheck
    Private strChainCode As String
    Private strChainName As String

    Public Sub New(ByVal paraChainCode As String, ByVal paraChainName As String)
        MyBase.New()

        '--------------------------------------------------------------------------
        'この呼び出しは、Windows フォーム デザイナで必要です。
        'InitializeComponent プロシージャの呼び出しを、初期化処理の最後に追加してください。
        InitializeComponent()
        '--------------------------------------------------------------------------
        Me.MyLicense = New clsLicenseCheck
        ' The chain code is passed to both ValidatePassword and setChainLicense, so the key is
        ' checked and stored against this chain.
        Me.strChainCode = paraChainCode
        Me.strChainName = paraChainName
    End Sub


    'ラベル更新
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            Me.lblChainName.Text = strChainName & "殿向け"
            Me.lbl2.Text = strChainName & "殿向けシステムをご利用になる場合、ライセンスが必要になります。"

        Catch ex As Exception
            MsgBox("ライセンス登録画面表示時にエラーが発生しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Private Sub btnInPut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInPut.Click

        Try
            'ライセンスキーが入力されていない場合は
            If Me.txtLicenseKey.Text.Trim = String.Empty Then
                MsgBox("ライセンスキーが入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If


            'パスチェック
            If Me.MyLicense.ValidatePassword(strChainCode, Me.txtLicenseKey.Text) = False Then
                MsgBox("入力されたライセンスキーが正しくありません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If


            'ライセンス情報を登録する
            Try
                ' If saving fails, the exception message is shown and the form stays open with
                ' blnCloseMsg still True.
                Me.MyLicense.setChainLicense(strChainCode, Me.txtLicenseKey.Text)
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
                Exit Sub
            End Try

            MsgBox(Me.strChainName & "殿向けパターンファイルのライセンス登録が完了しました", MsgBoxStyle.Information, Me.Text)
            ' This is cleared before Close so that OnClosing skips the trial-expired prompt after
            ' a successful registration.
            Me.blnCloseMsg = False

            Me.Close()
        Catch ex As Exception
            MsgBox("ライセンス登録処理にでエラーが発生しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            ' Closing here leaves blnCloseMsg True, so the trial check in OnClosing still runs.
            Me.Close()
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Dim ExpiredDate As Date

        If blnCloseMsg = True Then


            ' A True result lets the form close without a prompt; ExpiredDate is passed in but not
            ' read afterwards.
            If Me.MyLicense.checkChainTrialLimit(strChainCode, ExpiredDate) Then
            Else
                If MsgBox("試用版期限を超過してます。利用出来ません。" & vbNewLine & _
                "ご利用になるためには、ライセンスキーの登録が必要になります。" & vbNewLine & _
                vbNewLine & _
                "ライセンスキー登録画面を終了してもよろしいですか？", MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.Critical, Me.Text) = MsgBoxResult.Cancel Then
                    ' Choosing Cancel keeps the form open so a key can still be entered, while OK
                    ' lets the close go ahead.
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If

    End Sub
End Class
