' Dialog that asks for a license key for one chain code and registers it through clsLicense. The
' constructor stores the chain name and code, and OnLoad shows the name. The register button
' writes the key, then calls GetLicenseInfo to confirm it and uses the returned code to decide
' whether to close the form or let the user try again.
Partial Public Class frmLicense
    Inherits System.Windows.Forms.Form

    ' パターンファイルに含まれるチェーンコード 
    Private ChainName As String
    ''' <summary>
    ''' Subkey name passed to clsLicense both when writing the key and when checking it.
    ''' </summary>
    Private ChainCode As String

    ''' <summary>
    ''' Both values are needed before the form loads: OnLoad shows the name and the register button
    ''' uses the code.
    ''' </summary>
    Public Sub New(ByVal strChainName As String, ByVal strChainCode As String)
        MyBase.New()

        'この呼び出しは,Windows フォーム デザイナで必要です.
        InitializeComponent()
        '呼び出し元から渡された値を設定
        ChainName = strChainName
        ChainCode = strChainCode
        '初期化処理は InitializeComponent() 呼び出しの後で実行します.

    End Sub

    '////////////////////////////////////////////////////////////////////
    ' イベントハンドラ定義
    '////////////////////////////////////////////////////////////////////
    '*********************************************
    '* [キャンセル]ボタンクリック
    '*********************************************
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If MsgBox("ライセンス登録を行いませんが、よろしいですか？", _
                            MsgBoxStyle.Question Or MsgBoxStyle.YesNo, _
                            Me.Text) = vbYes Then
            ' Only a Yes answer dismisses the dialog; No leaves it open for entry.
            Me.Dispose()
        End If
    End Sub

    '********************************************
    '* フォーム読込
    '********************************************
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try

            ' The constructor has already set the fields, so the name is available by the time the
            ' form loads.
            Me.lblChainName.Text = ChainName & " 殿向け"

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                                                MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub

    '******************************************************
    '* [ライセンス登録ボタン押下時]
    '******************************************************
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            Dim objLic As New clsLicense
            Dim intTmp As Integer

            ' Blank or whitespace-only input is refused. Otherwise the text is stored exactly as
            ' entered, without trimming.
            If Me.TextBox1.Text.Trim = String.Empty Then
                MsgBox("ライセンスキーが入力されていません", _
                    MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            '登録処理
            If objLic.SetLicenseInfo(ChainCode, Me.TextBox1.Text) <> True Then
                MsgBox("登録処理に失敗しました", _
                    MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            '念のため確認
            intTmp = objLic.GetLicenseInfo(ChainCode)

            ' The value is read back because a successful write does not by itself mean the key is
            ' valid; 0 means the stored key matched.
            If intTmp = 0 Then
                MsgBox("ライセンスキーの登録が完了しました。", _
                    MsgBoxStyle.Information, Me.Text)
                Me.Close()
            ElseIf intTmp >= 1 AndAlso intTmp <= 100 Then
                ' Codes 1 to 100 mean the key did not match, and the form stays open for another
                ' try.
                MsgBox("ライセンスキーが正しくありません" & vbCrLf & _
                        "ライセンスキーを再度確認して入力してください。", _
                        MsgBoxStyle.Exclamation, Me.Text)
            ElseIf intTmp = 101 Then
                MsgBox("パターンファイルの登録に失敗しています。再度パターンファイルの登録を行ってください。", _
                    MsgBoxStyle.Information, Me.Text)
                Me.Close()
            Else
                ' Any other code closes the form without a further message. This covers 200 for a
                ' missing registry key and 250 after an error that clsLicense has already
                ' reported.
                Me.Close()
            End If

        Catch ex As Exception
            MsgBox("ライセンス登録処理にてエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                    MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
        End Try
    End Sub


End Class
