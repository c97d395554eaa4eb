' Runs the upgrade tool for the bilingual dictionary, choosing an interactive or an unattended
' path from the first command-line argument. Both paths share one clsCommonInfo instance, which
' carries the log writer, the settings loaded from PatternSetXml and, on the unattended path, the
' install directory. With no arguments, clsVersionJudge decides which notice screens appear
' (FrmUpdateInfo, FrmSuggestions) before FrmStart is shown with Common.runFlag cleared. With
' argument 1, Common.runFlag is set, the install folder is read from the registry through
' FrmStart, and FrmProc.ProcMain runs the upgrade without the start screen. The settings file must
' load first, or the tool stops before either path.
Option Strict On
Option Explicit On 

'*******************************************************************************
'　処理名　：バージョンアップツール
'　機能　　：対訳辞書をバージョンアップする機能
'*******************************************************************************
''' <summary>
''' バージョンアップツールメインクラス
''' </summary>
''' <remarks></remarks>
Public Class VerUpMain

    ''' <summary>
    ''' メイン関数
    ''' </summary>
    ''' <param name="CmdArgs">起動引数</param>
    ''' <remarks>バージョンアップツールメイン処理</remarks>
    <STAThread()> _
    Public Shared Sub Main(ByVal CmdArgs() As String)

        'ログ出力用クラス
        Dim cmnInfo As clsCommonInfo = Nothing

        ' Any exception raised below, including one from Integer.Parse or from the forms, lands in
        ' the Catch block, which logs it and shows its message.
        Try

            '起動引数の数
            Dim argCount As Integer = CmdArgs.Length

            '起動引数（バージョンアップ実行モード設定）
            Dim cmdParam As Integer = 0

            'レジストリキー・インストールフォルダー保持
            Dim strRegInstFolder As String = String.Empty

            ' cmnInfo is created before anything else so every later step, including the Catch
            ' block, can write to the log; WriteLogEmpty is called before the start marker.
            cmnInfo = New clsCommonInfo
            cmnInfo.WriteLogEmpty()
            cmnInfo.WriteLog("[IT2verup.exe]開始")

            '起動引数（バージョンアップ実行モード設定）
            For Each strArg As String In CmdArgs
                ' Only the first argument is read because of the Exit For below. A non-numeric
                ' value leaves cmdParam at 0, which matches no branch when arguments are present,
                ' so the tool just logs its end. For example, "1 x" gives cmdParam 1, while "x 1"
                ' gives 0.
                If IsNumeric(strArg) Then
                    cmdParam = Integer.Parse(strArg)
                Else
                    cmdParam = 0
                End If
                cmnInfo.WriteLog("起動引数=" & cmdParam)
                Exit For
            Next

            'ログ出力先情報を取得（設定ファイル「IT2verup.xml」を参照し、取得する）
            '設定ファイル読込
            cmnInfo.WriteLog("設定ファイル読込開始")
            'ファイルパス設定後、作業を行う
            cmnInfo.WriteLog("設定ファイル：[" & cmnInfo.PatternSetXml & "]")

            ' The settings must load before any branch, because the version judgment and the forms
            ' all receive cmnInfo. A False result shows a warning and exits before any version
            ' judgment or form.
            If cmnInfo.SetXml.initReadXml(cmnInfo.PatternSetXml) = False Then
                MsgBox("設定定義情報が正しくありません。" & vbCrLf _
                & "処理を終了します。", MsgBoxStyle.Exclamation, "バージョンアップツール")
                cmnInfo.WriteLog("設定ファイル読込失敗", True)
                cmnInfo.WriteLog("[IT2verup.exe]終了")
                Exit Sub
            Else
                cmnInfo.WriteLog("設定ファイル読込終了")
            End If


            '起動引数なしの場合
            If argCount = 0 Then

                'バージョン判定処理クラス
                Dim verup As New clsVersionJudge(cmnInfo)
                Dim retValue As Integer = 0 '戻り値保持

                'バージョン判定
                cmnInfo.WriteLog("バージョン判定開始")
                ' JudgeVersion's result picks the path: 0 and 1 show notice screens, 9 ends the
                ' tool, and any other value skips the notices and goes straight to FrmStart.
                retValue = verup.JudgeVersion()
                cmnInfo.WriteLog("バージョン判定終了")

                If retValue = 0 OrElse retValue = 1 Then

                    'チェーン情報取得
                    cmnInfo.WriteLog("チェーン情報取得処理開始")
                    ' Chain information is loaded into the shared cmnInfo before FrmUpdateInfo and
                    ' FrmSuggestions are constructed, since both are given cmnInfo and the
                    ' installed version from the judgment.
                    cmnInfo.getRegistChainInfo()
                    cmnInfo.WriteLog("チェーン情報取得処理終了")

                    '重要更新項目画面
                    Dim updateInfo As FrmUpdateInfo = New FrmUpdateInfo(cmnInfo, verup.InstVersion)
                    ' The important-update screen appears only for result 0, and only when
                    ' UpdateInfoExist finds items; Cancel there ends the tool before the
                    ' suggestions step.
                    If retValue = 0 Then

                        '重要更新項目情報有無判定
                        cmnInfo.WriteLog("重要更新項目情報有無判定開始")
                        If updateInfo.UpdateInfoExist() Then

                            'ユーザ要求
                            cmnInfo.WriteLog("重要更新項目情報有無判定終了：重要更新項目あり")

                            cmnInfo.WriteLog("重要更新項目画面開始")
                            If updateInfo.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                                cmnInfo.WriteLog("重要更新項目画面でキャンセル押下")
                                updateInfo.Dispose()
                                updateInfo = Nothing
                                cmnInfo.WriteLog("[IT2verup.exe]終了")
                                Exit Sub
                            Else
                                cmnInfo.WriteLog("重要更新項目画面終了")
                            End If
                        End If
                        cmnInfo.WriteLog("重要更新項目情報有無判定終了：重要更新項目なし")

                    End If

                    'バージョンアップ内容載項目画面
                    Dim sugg As FrmSuggestions = New FrmSuggestions(cmnInfo, verup.InstVersion)
                    ' Result 1 checks only the user-selectable features. Result 0 first checks
                    ' suggestions and falls back to the user-feature check only when there are
                    ' none, so the FrmSuggestions dialog is shown at most once per run.
                    If retValue = 1 Then

                        '利用者選択機能有無判定
                        cmnInfo.WriteLog("ユーザ選択機能有無判定開始")
                        If sugg.UserFuncInfoExist() Then

                            'ユーザ要求
                            cmnInfo.WriteLog("ユーザ選択機能有無判定終了：ユーザ選択機能あり")

                            cmnInfo.WriteLog("バージョンアップ内容＆ユーザ選択機能画面開始")
                            ' Cancel in this dialog disposes it and ends the run; any other result
                            ' continues toward the start screen.
                            If sugg.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                                cmnInfo.WriteLog("バージョンアップ内容＆ユーザ選択機能画面でキャンセル押下")
                                sugg.Dispose()
                                sugg = Nothing
                                cmnInfo.WriteLog("[IT2verup.exe]終了")
                                Exit Sub
                            Else
                                cmnInfo.WriteLog("バージョンアップ内容＆ユーザ選択機能画面終了")
                            End If

                        End If
                        cmnInfo.WriteLog("ユーザ選択機能有無判定終了：ユーザ選択機能なし")

                    Else

                        'バージョンアップ内容有無判定
                        cmnInfo.WriteLog("バージョンアップ内容有無判定判定開始")
                        If sugg.SuggestionExist() Then

                            'バージョンアップ内容があった場合、利用者に通知
                            cmnInfo.WriteLog("バージョンアップ内容有無判定判定終了：バージョンアップ内容あり")

                            cmnInfo.WriteLog("バージョンアップ内容＆ユーザ選択機能画面開始")
                            If sugg.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                                cmnInfo.WriteLog("バージョンアップ内容＆ユーザ選択機能画面でキャンセル押下")
                                sugg.Dispose()
                                sugg = Nothing
                                cmnInfo.WriteLog("[IT2verup.exe]終了")
                                Exit Sub
                            Else
                                cmnInfo.WriteLog("バージョンアップ内容＆ユーザ選択機能画面終了")
                            End If

                        Else
                            'バージョンアップ内容が無かった場合
                            cmnInfo.WriteLog("バージョンアップ内容有無判定判定終了：バージョンアップ内容なし")

                            'ユーザ選択機能有無判定
                            cmnInfo.WriteLog("ユーザ選択機能有無判定開始")
                            If sugg.UserFuncInfoExist() Then

                                'ユーザ要求
                                cmnInfo.WriteLog("ユーザ選択機能有無判定終了：ユーザ選択機能あり")

                                cmnInfo.WriteLog("バージョンアップ内容＆ユーザ選択機能画面開始")
                                If sugg.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                                    cmnInfo.WriteLog("バージョンアップ内容＆ユーザ選択機能画面でキャンセル押下")
                                    sugg.Dispose()
                                    sugg = Nothing
                                    cmnInfo.WriteLog("[IT2verup.exe]終了")
                                    Exit Sub
                                Else
                                    cmnInfo.WriteLog("バージョンアップ内容＆ユーザ選択機能画面終了")
                                End If

                            End If
                            cmnInfo.WriteLog("ユーザ選択機能有無判定終了：ユーザ選択機能なし")

                        End If
                    End If
                    ' sugg is disposed here for every path that did not cancel.
                    sugg.Dispose()
                    sugg = Nothing

                ElseIf retValue = 9 Then

                    'バージョンアップしない場合（レジストリのバージョンが新しい場合など）
                    cmnInfo.WriteLog("バージョン判定にて戻り値[" & retValue & "]")
                    cmnInfo.WriteLog("[IT2verup.exe]終了")
                    Exit Sub
                End If

                ' Common.runFlag is False on this path and True on the argument-1 path; in both,
                ' the shared flag is set before FrmStart is constructed.
                Common.runFlag = False
                'FrmStartを開く
                Dim frmStt As FrmStart = New FrmStart(cmnInfo)
                'ログ出力
                cmnInfo.WriteLog("バージョンアップ開始画面開始")
                ' Once FrmStart closes, whatever its result, Main logs and ends; no upgrade step
                ' is called from Main on this path.
                If frmStt.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    'バージョンアップ処理を行う場合
                    'ログ出力
                    cmnInfo.WriteLog("バージョンアップ開始画面終了")
                    'バージョンアップ処理を行う場合、実行後、処理終了
                    frmStt.Dispose()
                    frmStt = Nothing
                End If
                'ログ出力
                cmnInfo.WriteLog("バージョンアップ開始画面終了：キャンセル")

            ElseIf cmdParam = 1 Then

                ' Argument 1 runs unattended: FrmStart is created here only to read registry
                ' values and is never shown.
                Common.runFlag = True
                Dim frmStt As FrmStart = New FrmStart(cmnInfo)

                'ログ出力
                cmnInfo.WriteLog("レジストリインストールフォルダ取得開始")

                ' getInfoReg(0) supplies the install folder recorded in the registry. An empty
                ' string means none was found, and the tool stops with an error before FrmProc
                ' runs.
                strRegInstFolder = CStr(frmStt.getInfoReg(0))

                'ログ出力
                cmnInfo.WriteLog("レジストリインストールフォルダ：[" & strRegInstFolder & "]")
                cmnInfo.WriteLog("レジストリインストールフォルダ取得終了")

                If strRegInstFolder <> String.Empty Then

                    ' The registry folder replaces cmnInfo.InstallDirectory, so FrmProc, which is
                    ' constructed below with the same cmnInfo, sees that folder.
                    cmnInfo.InstallDirectory = strRegInstFolder

                    'ログ出力
                    cmnInfo.WriteLog("インストールフォルダ：[" & cmnInfo.InstallDirectory & "]")
                Else
                    MsgBox("バージョンアップツールエラー" & vbCrLf _
                        & "インストールフォルダが見つかりませんでした", MsgBoxStyle.Critical, "バージョンアップツールエラー")
                    cmnInfo.WriteLog("インストールフォルダ認識不可", True)
                    cmnInfo.WriteLog("[IT2verup.exe]終了")
                    Exit Sub
                End If
                frmStt.Dispose()
                frmStt = Nothing

                cmnInfo.WriteLog("[FrmProc]にてバージョンアップ処理開始")

                Dim frmStt2 As New FrmProc(cmnInfo)

                ' ProcMain is called directly, without showing the form, so from Main's side the
                ' upgrade runs with no user interaction.
                frmStt2.ProcMain()

                cmnInfo.WriteLog("[FrmProc]にてバージョンアップ処理終了")

                frmStt2.Dispose()
                frmStt2 = Nothing

            End If

            cmnInfo.WriteLog("[IT2verup.exe]終了")

        Catch ex As Exception
            ' The exception message is logged as an error and shown in a critical message box
            ' before Main exits.
            cmnInfo.WriteLog("バージョンアップツールエラー" & vbCrLf _
                & ex.Message(), True)
            MsgBox(ex.Message.ToString(), MsgBoxStyle.Critical, "バージョンアップツールエラー")
            cmnInfo.WriteLog("[IT2verup.exe]終了")
            Exit Sub

        End Try
    End Sub
End Class
