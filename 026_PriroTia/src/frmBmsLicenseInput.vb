' Collects a BMS license key, checks it with ValidateBmsPassword, stores it with setBmsLicense and
' closes. blnCloseMsg links the register button to OnClosing. It stays True until registration
' succeeds, so any other way of closing asks the user to confirm leaving without a license.
Partial Public Class frmBmsLicenseInput

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Uses the parameterless constructor, so the class's default root path applies.
        MyLicense = New clsLicenseCheck()

        ' InitializeComponent() 呼び出しの後で初期化コードを追加

    End Sub

#Region "変数及び定数の宣言"

    ''''' ライセンスのチェック及び処理用クラス
    Private MyLicense As clsLicenseCheck

    ''''' ライセンス登録を行わずに終了する場合、その確認のメッセージを
    ''''' 表示するかどうか
    Private blnCloseMsg As Boolean = True
    ''' <summary>
    ''' Forms the first part of the close confirmation, and OnClosing appends the trial notice.
    ''' </summary>
    Private strErrMsg As String = "BMS対応ライセンスの登録を行いませんがよろしいですか？"

#End Region

#Region " ライセンス登録処理 "

    ''''登録ボタン押下
    Private Sub btnInPut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                               Handles btnInPut.Click
        Try
            ' ライセンスキーの入力チェック
            If CType(txtLicenseKey.Text, String).Trim() = String.Empty Then
                MsgBox("ライセンスキーが入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            ' ライセンスキーの正当性のチェック
            If MyLicense.ValidateBmsPassword(CType(txtLicenseKey.Text, String)) = False Then
                ' The untrimmed text is validated, so a key typed with surrounding spaces passes
                ' the empty check but is rejected here.
                MsgBox("入力されたライセンスキーが正しくありません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            ' ライセンスキーの登録
            Try
                MyLicense.setBmsLicense(CType(txtLicenseKey.Text, String))
            Catch ex As Exception
                ' A storage failure keeps the form open for another attempt.
                MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
                Exit Sub
            End Try

            ' 正常終了のメッセージを出し、終了する
            MsgBox("BMS対応ライセンスの登録が完了しました", MsgBoxStyle.Information, Me.Text)
            ' 取り消しの確認メッセージを非表示とする
            blnCloseMsg = False
            ' blnCloseMsg must be cleared before Close so that OnClosing skips the confirmation.
            Me.Close()
        Catch ex As Exception
            MsgBox("ライセンス登録処理にでエラーが発生しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, _
                    MsgBoxStyle.Critical, _
                    Me.Text)
            ' blnCloseMsg is still True here, so the user is still asked to confirm, and answering
            ' No keeps the form open.
            Me.Close()
        End Try
    End Sub

#End Region

#Region " 終了時、確認を行う "

    ''''終了処理
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                                               Handles btnClose.Click
        Me.Close()
    End Sub

    ''''終了確認処理
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Dim strMsg As String
        Dim intAns As Integer
        If blnCloseMsg = True Then
            strMsg = strErrMsg
            strMsg = strMsg & vbNewLine & vbNewLine _
            & "BMS対応ライセンスの登録を行うまで、BMS対応システムをご利用になる場合は【試用版】となります。"

            intAns = MsgBox(strMsg, _
                            MsgBoxStyle.YesNo Or MsgBoxStyle.Question, _
                            Me.Text)
            ' Answering No cancels the close, covering both the close button and the window's own
            ' close.
            If intAns = MsgBoxResult.No Then
                e.Cancel = True
            End If
        End If
    End Sub

#End Region

End Class
