' Runs a version update behind a progress form. A one-shot timer starts ProcMain, which first
' checks for .NET Framework 4.6 and installs it if needed. It then copies every file in the
' subfolders of RootPath\verup into the install directory, backing up what it overwrites, runs the
' configured external programs, creates the configured folders, writes user settings, deletes
' conf\verDiff.xml and rewrites the JX communication and protocol files for each chain. Every step
' logs through the shared cInfo object. The field DIR_BACKUP carries the backup folder made during
' copying into the later protocol-file step. The bar moves from 0 to 70 while files are copied,
' rises through the external programs, and is set to 99 before ProcEnd ends the process.
#Region "Imports"

Imports System
Imports System.Collections.Generic
Imports System.IO
Imports System.Net.NetworkInformation

#End Region

''' <summary>
''' Holds the whole update run. Every step reads its paths, its settings reader, its error texts and
''' its log writer from cInfo, so the form must be built through the constructor below before it is
''' shown.
''' </summary>
Public Class FrmProc
    Inherits System.Windows.Forms.Form

#Region "Const Definition"

    Private Const strRegKey As String = "SOFTWARE\EVRIFEN\QUATEREN"

#End Region

#Region "Global Variable"

    ''' <summary>
    ''' The shared object from the caller. It supplies RootPath, InstallDirectory, EtcProgram, the
    ''' settings reader SetXml, the HTChain table, dsUserFunc, the error-message lookup DispErrMsg
    ''' and WriteLog, which every step below uses.
    ''' </summary>
    Private cInfo As clsCommonInfo              '共通クラス
    Private db As TelteVik.clsdbctl             'DBコントローラクラス

#End Region

#Region "Form Variable"

    ''' <summary>
    ''' Guard read by Timer2_Tick. It is 0 until the first tick and 1 after that, so ProcMain starts
    ''' at most once per form.
    ''' </summary>
    Private ProcFlg As Integer = 0
    ''' <summary>
    ''' Counts Timer1 ticks. Only its value Mod 5 is used, to pick how many dots lblDot shows.
    ''' </summary>
    Private TimerCount As Long = 0
    Private ProgreCount As Integer = 0
    ''' <summary>
    ''' Backup folder for this run. FileCopyDir sets it when verup holds any files, and
    ''' UpdateProtocolFile makes it on demand when it is still empty, so both steps write their
    ''' backups into one folder.
    ''' </summary>
    Private DIR_BACKUP As String = String.Empty

#End Region


    ''' <summary>
    ''' Only stores the caller's object. Nothing runs until OnLoad starts the timers and Timer2
    ''' fires.
    ''' </summary>
    Public Sub New(ByRef paraInfo As clsCommonInfo)

        '
        ' Windows フォーム デザイナで必要です。
        '
        InitializeComponent()

        '
        '
        '
        cInfo = paraInfo

    End Sub

    ''' <summary>
    ''' Runs each step in a fixed order. It returns False when a step declines to continue or
    ''' throws. On success it never returns, because ProcEnd stops the process with the End
    ''' statement. The framework check runs first, so a missing framework or a missing network
    ''' connection stops the run before any installed file is touched.
    ''' </summary>
    Public Function ProcMain() As Boolean

        Try

            cInfo.WriteLog("バージョンアップメイン処理開始", False)

            ' The wait cursor stays until ProcEnd restores it. The failure paths dispose the form
            ' instead of resetting the cursor.
            Me.Cursor = Cursors.WaitCursor

            'Framework4インストール処理
            If (Not FW4InstallProcMain()) Then
                ' Disposing closes the form. False tells the caller the run stopped at the
                ' framework check, before any file was copied.
                Dispose()
                Return False
            End If

            'ファイルコピー処理
            cInfo.WriteLog("ファイルコピー処理開始", False)
            ' Besides copying, this sets DIR_BACKUP, which UpdateProtocolFile later reuses, so the
            ' file backups and the CFTRN.xml backups end up under the same folder.
            FileCopyDir()
            cInfo.WriteLog("ファイルコピー処理終了", False)

            '外部プログラム起動処理
            cInfo.WriteLog("外部プログラム起動処理開始", False)
            ' Runs after the copy, so the external programs start against the newly copied files.
            ' Its share of progress is added on top of the 70 that FileCopyDir leaves on the bar.
            StartOutProgram()
            cInfo.WriteLog("外部プログラム起動処理終了", False)

            '空フォルダ作成処理（iTERAN内）
            cInfo.WriteLog("空フォルダ作成処理開始", False)
            createDir()
            cInfo.WriteLog("空フォルダ作成処理終了", False)

            'ユーザ設定機能設定ファイル書き込み処理
            If (Not IsNothing(cInfo.dsUserFunc)) Then
                cInfo.WriteLog("ユーザ設定機能設定ファイル更新処理開始", False)
                cInfo.dsUserFunc.WriteXml(cInfo.userFuncXMLPath)
                cInfo.WriteLog("ユーザ設定機能設定ファイル更新処理終了", False)
            End If

            'バージョン差異ファイル削除処理
            cInfo.WriteLog("バージョン差異ファイル削除処理開始", False)
            ' This step never throws. Failures are shown to the user and the run goes on to the JX
            ' settings.
            deleteVerDiffFile()
            cInfo.WriteLog("バージョン差異ファイル削除処理終了", False)

            'JX手順化自動設定
            cInfo.WriteLog("ＪＸ手順自動設定処理開始", False)
            ' JXSettings returns False when a chain's HTTPS or protocol file is missing, or cannot
            ' be read or saved. The run then stops here without the completion message, and that
            ' chain gets no completion marker.
            If (Not JXSettings()) Then
                Dispose()
                Return False
            End If
            cInfo.WriteLog("ＪＸ手順自動設定処理終了", False)

            ' With the Maximum of 100 set in OnLoad, this shows 99.
            ProgressBar1.Value = ProgressBar1.Maximum - 1
            ' The short pause lets the nearly full bar show before the modal completion message
            ' appears.
            System.Threading.Thread.Sleep(300)

            '終了処理
            cInfo.WriteLog("バージョンアップメイン終了処理開始", False)
            ProcEnd()

        Catch ex As Exception

            ' Several steps show their own message box before they rethrow. This catch only logs
            ' the text and closes the form, and Exit Function leaves the default return value,
            ' False.
            cInfo.WriteLog("バージョンアップメイン処理で予期せぬエラー発生" & vbNewLine & ex.Message, True)

            Dispose()
            Exit Function

        End Try

    End Function

    '*-----------------------*
    '*   終了処理            *
    '*-----------------------*
    Private Sub ProcEnd()

        Try

            ' Stopping Timer1 freezes the dot animation. Clearing both labels and then calling
            ' Refresh repaints the form before the modal boxes block the UI thread.
            Timer1.Stop()
            lblProc.Text = ""
            lblDot.Text = ""
            Me.Refresh()

            Me.Cursor = Cursors.Default

            ' The completion and launch prompts are shown only when Common.runFlag is False.
            If Common.runFlag = False Then

                cInfo.WriteLog("完了メッセージ表示", False)
                ' The completion text and the title both come from the settings reader, so they
                ' change with the settings file and not in code.
                MsgBox(cInfo.SetXml.getEndMsg, MsgBoxStyle.Information, cInfo.SetXml.getTitle)

                cInfo.WriteLog("iTERAN起動メッセージ表示", False)
                If MsgBox("iTERANを起動しますか？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, cInfo.SetXml.getTitle) = MsgBoxResult.Yes Then
                    cInfo.WriteLog("iTERANを起動する", False)
                    ' Shell starts the program without waiting for it, so this process can end
                    ' right after the launch while the started program keeps running.
                    Shell(Path.Combine(cInfo.InstallDirectory, cInfo.SetXml.getCheckFile), AppWinStyle.NormalFocus)
                End If

            End If


            cInfo.WriteLog("バージョンアップメイン終了処理終了", False)
            cInfo.WriteLog("バージョンアップメイン処理終了", False)
            ' The End statement that follows ends the process at once. Neither this method nor
            ' ProcMain returns on the success path, and no later line in ProcMain ever runs.
            cInfo.WriteLog("[IT2verup.exe]終了", False)

            End

        Catch ex As Exception
            ' Any failure here reaches ProcMain's catch, which logs it and disposes the form.
            Throw ex
        End Try

    End Sub

    '*-----------------------------*
    '*   .net Framework 3.5Install *
    '*-----------------------------*
    Private Sub installNETWK()

        ' Runs the installer command on a background thread while this UI thread keeps pumping
        ' messages, so the form repaints and the timers keep ticking during the install.
        Dim strError As String

        Try

            Me.Label1.Visible = True

            '.NET Framework 3.5インストールコマンド実行はスレッドにて実行
            Dim th As New System.Threading.Thread(AddressOf Me.exeNETWK)
            Dim blnTmp As Boolean = False
            th.IsBackground = True
            ' As a background thread it does not keep the process alive. If End runs while the
            ' thread is still going, the thread is stopped along with the process.
            th.Start()

            'プログレスバーを進める
            Me.ProgressBar1.Value = 10
            'スレッドが終わるまで待つ
            While blnTmp = False
                ' Join(0) returns at once and is True only after the thread has ended. With
                ' DoEvents this makes a polling wait with no timeout, which lasts exactly as long
                ' as the installer.
                blnTmp = th.Join(0)
                Application.DoEvents()
            End While
            Me.Label1.Visible = False

        Catch ex As Exception

            ' The text is looked up under key ERR_MSG_08. An empty result falls back to the
            ' built-in text. The other steps use the same pattern, each with its own key.
            strError = cInfo.DispErrMsg("ERR_MSG_08")
            If (strError = String.Empty) Then
                MsgBox(".NET Framework 3.5インストール中にエラーが発生しました", MsgBoxStyle.Exclamation, cInfo.SetXml.getTitle)
            Else
                MsgBox(strError, MsgBoxStyle.Exclamation, cInfo.SetXml.getTitle)
            End If
            Throw ex

        End Try

    End Sub

    Private Sub exeNETWK()

        Try

            ' exeCmd returns the program's exit code, or 9000 when the program file does not
            ' exist. Any value other than 0 counts as a failure, so a missing program and a failed
            ' install give the same message.
            If (exeCmd(cInfo.ProgramParh, "-S 102") <> 0) Then

                MsgBox(".NET Framework 3.5インストール中にエラーが発生しました", MsgBoxStyle.Exclamation, cInfo.SetXml.getTitle)
                Throw New Exception

            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Starts a program with no window and blocks until it exits, then returns its exit code. The
    ''' special value 9000 means the program file was not found and nothing was started.
    ''' </summary>
    Private Function exeCmd(ByVal strCommand As String, ByVal strArgs As String) As Integer

        Dim proc As System.Diagnostics.Process

        Try

            ' Quotes are removed only for the existence test. The original string, quotes
            ' included, is still what ProcessStartInfo receives, so a quoted path with spaces can
            ' be passed in.
            If Not File.Exists(strCommand.Replace("""", "")) Then
                'ファイル無しのコード返送
                Return 9000
            End If

            Dim startInfo As New System.Diagnostics.ProcessStartInfo()
            startInfo.CreateNoWindow = True
            startInfo.FileName = strCommand
            startInfo.Arguments = strArgs
            startInfo.WindowStyle = ProcessWindowStyle.Hidden

            proc = System.Diagnostics.Process.Start(startInfo)
            proc.PriorityClass = Diagnostics.ProcessPriorityClass.Normal
            ' WaitForExit blocks whichever thread calls exeCmd. Through exeNETWK that is the
            ' worker thread that installNETWK starts, so the UI thread stays free.
            proc.WaitForExit()

            ' The exit code is read before Close, because the Process object no longer exposes it
            ' once it has been released.
            Dim intReturn As Integer = proc.ExitCode
            proc.Close()

            Return intReturn

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    '[Framework4インストール処理]

#Region "Framework4インストール処理"
    ''' <summary>
    ''' Returns True when version 4.6 or later is already present, or when it was installed and then
    ''' detected. Returns False, which stops ProcMain, when there is no network, no installer file,
    ''' or the install is still not detected afterwards.
    ''' </summary>
    Private Function FW4InstallProcMain() As Boolean

        Try

            cInfo.WriteLog(".NET Framework 4.6 インストールチェック", False)
            If Not checkFrameWork4Reg() Then

                ' The network check runs only when installation is needed; without a connection
                ' the update stops before any files change.
                If NetworkInterface.GetIsNetworkAvailable() Then
                    cInfo.WriteLog("ネットワークに接続されている", False)
                Else
                    cInfo.WriteLog("ネットワークに接続されていない", False)
                    MsgBox(".NET Framework 4.6をインストールするためには、インターネット接続が必要です。" & vbNewLine _
                           & "インターネットに接続されていることを確認し、再度バージョンアップを実行してください。", _
                           MsgBoxStyle.Exclamation, "インターネット接続確認")
                    Return False
                End If

                cInfo.WriteLog(".NET Framework 4.6 インストール処理開始", False)
                '.Net Framework4.6インストール処理
                If Not Framework4Install() Then
                    Return False
                End If
                cInfo.WriteLog(".NET Framework 4.6 インストール処理終了", False)
            End If

            Return True 'True:Framework4インストール処理正常


        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Runs the web installer from cInfo.EtcProgram on a worker thread and waits for it. Success is
    ''' decided by reading the registry again, not by any installer exit code.
    ''' </summary>
    Private Function Framework4Install() As Boolean

        Try

            ' FW46Install builds the same file name on its own, so the two strings must be changed
            ' together.
            Dim ext_PRG_NAME As String = "NDP46-KB3045560-Web.exe"
            If Not File.Exists(System.IO.Path.Combine(cInfo.EtcProgram, ext_PRG_NAME)) Then
                cInfo.WriteLog(".NET Framework 4.6インストーラなし", False)
                MsgBox(".NET Framework 4.6がインストールされていません。" & vbNewLine & _
                ".NET Framework 4.6をインストールしてから再度実行してください", MsgBoxStyle.Exclamation, ".NET Framework 4.6 インストール")
                Return False
            End If


            Me.Label1.Text = ".NetFramework4.6インストール中です。インストールには30分～1時間かかる場合があります。" & vbNewLine _
                             & "1時間以上経っても.NetFramework4.6インストールが終わらない場合はサポートデスクまでお問合せください。"
            Me.Label1.Visible = True
            ' Refresh paints the long-running notice now, before the UI thread enters the wait
            ' loop below.
            Me.Refresh()

            '.NET Framework 4.6インストールコマンド実行はスレッドにて実行
            Dim th As New System.Threading.Thread(AddressOf Me.FW46Install)
            Dim blnTmp As Boolean = False
            th.IsBackground = True
            th.Start()

            'スレッドが終わるまで待つ
            While blnTmp = False
                ' Uses the same polling wait as installNETWK. The loop has no timeout and ends
                ' only when the installer process exits.
                blnTmp = th.Join(0)
                Application.DoEvents()
            End While

            '.NET Framework 4.6インストール後検査
            cInfo.WriteLog(".NET Framework 4.6インストール後検査", False)
            ' The registry is checked again after the installer finishes. If 4.6 is still not
            ' detected, the update stops and the user is asked to restart and run it again.
            If Not checkFrameWork4Reg() Then
                cInfo.WriteLog(".NET Framework 4.6インストール失敗", False)
                MsgBox(".NET Framework 4.6をインストールしたため、ＰＣの再起動が必要になります。" & vbNewLine & _
                            "ネットワークに接続されていることを確認した上で再度バージョンアップを実行してください。" & vbNewLine & vbNewLine & _
                       "ただし、このメッセージが繰り返し表示される場合は、.NET Framework 4.6のインストールが正常に行えていない可能性があります。" & vbNewLine & _
                       "問合せ窓口へお問合せください。", _
                       MsgBoxStyle.Information, "ご確認ください")
                Return False
            Else
                cInfo.WriteLog(".NET Framework 4.6インストール成功", False)
                Me.Label1.Visible = False
                Me.Refresh()
            End If

            Return True

        Catch ex As Exception
            ' The rethrow keeps the original message and adds a fixed prefix. ProcMain's catch
            ' then logs the combined text.
            Throw New Exception(".NET Framework 4.6 インストールエラー" & vbNewLine & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Returns False, meaning installation is needed, when the v4\Full key is missing, when Release
    ''' is below the minimum, or when reading the key throws.
    ''' </summary>
    Private Function checkFrameWork4Reg() As Boolean
        ' Reads the Release value under the v4\Full key as a Decimal and compares it to the
        ' minimum. The key is opened read-only, so this check never changes the registry.
        Try

            Dim strName As String = String.Empty
            Dim hklmKey As Microsoft.Win32.RegistryKey
            Dim dcmGetRelease As Decimal = 0 '初期化
            Dim dcmMinRelease As Decimal = 393295 '必要な最小Release番号

            'レジストリハイブを取得
            hklmKey = Microsoft.Win32.Registry.LocalMachine

            'レジストリサブキーを開く
            'hklmKeyに書き込み可能にするか、書き込み属性を加える場合は第2引数をTrueに
            hklmKey = hklmKey.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full", False)
            'NDP\v4\Fullにレジストリは存在しないなら
            If IsNothing(hklmKey) Then
                '4系はインストールされていない
                cInfo.WriteLog(".NET Framework 4系インストールなし", False)

                'Framework4.6をインストールする必要あり
                cInfo.WriteLog(".NET Framework 4.6インストール必要", False)
                Return False

            End If

            'Framework4.6のチェック
            dcmGetRelease = cInfo.SetXml.GetDecimalItem(hklmKey.GetValue("Release"))
            ' GetValue returns Nothing when Release is absent. How that converts is up to
            ' GetDecimalItem, and any exception it raises falls into the catch below, where it
            ' counts as not installed.
            cInfo.WriteLog(".NET Framework インストールReleaseバージョン：" & dcmGetRelease, False)
            cInfo.WriteLog(".NET Framework 必要Releaseバージョン：" & dcmMinRelease, False)

            ' The installed Release must be at least 393295 to count as present; a lower value
            ' triggers installation.
            If dcmGetRelease < dcmMinRelease Then
                ' Example: a Release of 393000 is below 393295, so installation is needed. A
                ' Release of 394000 passes. The key is closed on both branches before returning.
                hklmKey.Close()
                cInfo.WriteLog(".NET Framework 4.6インストール必要", False)
                Return False 'Framework4インストール必要

            Else
                hklmKey.Close()
                cInfo.WriteLog(".NET Framework 4.6インストール不要", False)
                Return True 'Framework4インストール不要
            End If

        Catch ex As Exception
            '4系はインストールされていない
            cInfo.WriteLog(".NET Framework 4系インストールなし（取得時異常）", False)
            'Framework4.6をインストールする必要あり
            cInfo.WriteLog(".NET Framework 4.6インストール必要", False)
            Return False
        End Try

    End Function

    Private Sub FW46Install()

        Try
            ' This runs on the worker thread that Framework4Install starts. The installer file
            ' name must match the one checked there.
            Dim ext_PRG_NAME As String = "NDP46-KB3045560-Web.exe"

            ' The installer runs quietly with /q, is told not to reboot with /norestart, and runs
            ' hidden; Shell waits for it to exit.
            Shell(System.IO.Path.Combine(cInfo.EtcProgram, ext_PRG_NAME) & " /q /norestart", AppWinStyle.Hide, True)


        Catch ex As Exception
            ' This exception is raised on the worker thread, not on the UI thread that waits in
            ' Framework4Install.
            Throw New Exception(".NET Framework 4.6 インストールエラー" & vbNewLine & ex.Message)
        End Try


    End Sub

#End Region

    '[外部プログラム起動処理]

#Region "外部プログラム起動処理"
    Private Sub StartOutProgram()

        Dim strError As String
        Dim datarows() As DataRow

        Try

            ' getEtcPGname gives the configured program rows. PROGRAM_NAME is a path relative to
            ' cInfo.EtcProgram, and FOCUS chooses a visible window or a hidden one. Nothing means
            ' no programs are configured, and the bar is not moved.
            datarows = cInfo.SetXml.getEtcPGname
            If Not (datarows Is Nothing) Then

                For i As Integer = 0 To datarows.Length - 1
                    cInfo.WriteLog("外部プログラム実行開始：" & datarows(i).Item("PROGRAM_NAME").ToString, False)
                    ' With FOCUS True the program gets a normal, focused window. Otherwise it runs
                    ' hidden. In both cases Shell waits for it to finish.
                    If datarows(i).Item("FOCUS") = True Then
                        ' Shell waits for each program to exit, so the programs run one after
                        ' another in the order of the settings rows.
                        Shell(System.IO.Path.Combine(cInfo.EtcProgram, CStr(datarows(i).Item("PROGRAM_NAME"))), AppWinStyle.NormalFocus, True)
                    Else
                        Shell(System.IO.Path.Combine(cInfo.EtcProgram, CStr(datarows(i).Item("PROGRAM_NAME"))), AppWinStyle.Hide, True)
                    End If
                    cInfo.WriteLog("外部プログラム実行終了：" & datarows(i).Item("PROGRAM_NAME").ToString, False)
                    ' The external programs share a 20-point slice of the bar. CInt uses banker's
                    ' rounding: 3 programs give 7 each (21 in all), and 8 programs give CInt(2.5)
                    ' = 2 each (16 in all).
                    Call setProgre(CInt(20 / datarows.Length))
                Next

            End If

        Catch ex As Exception

            ' Uses key ERR_MSG_06 for the message, falling back to the built-in text when the
            ' lookup is empty. The exception then goes on to ProcMain.
            strError = cInfo.DispErrMsg("ERR_MSG_06")
            If (strError = String.Empty) Then
                MsgBox("外部プログラムの起動に失敗しました", MsgBoxStyle.Exclamation, cInfo.SetXml.getTitle)
            Else
                MsgBox(strError, MsgBoxStyle.Exclamation, cInfo.SetXml.getTitle)
            End If

            Throw ex

        End Try

    End Sub
#End Region

    '[空フォルダ作成処理]

#Region "空フォルダ作成処理"
    Private Sub createDir()

        Dim strError As String
        Dim datarows() As DataRow

        Try

            ' Each DIR_PATH is joined onto InstallDirectory. Path.Combine returns the second path
            ' unchanged when it is rooted, so an absolute DIR_PATH would be used as it is.
            datarows = cInfo.SetXml.getCreateDir
            If Not (datarows Is Nothing) Then

                For i As Integer = 0 To datarows.Length - 1
                    ' CreateDirectory does nothing for a folder that already exists, so this step
                    ' can be repeated.
                    Directory.CreateDirectory(System.IO.Path.Combine(cInfo.InstallDirectory, CStr(datarows(i).Item("DIR_PATH"))))
                Next

            End If

        Catch ex As Exception

            ' Uses key ERR_MSG_07. A failure on any one folder stops the loop, so later folders in
            ' the list are not created.
            strError = cInfo.DispErrMsg("ERR_MSG_07")
            If (strError = String.Empty) Then
                MsgBox("システムフォルダの作成に失敗しました", MsgBoxStyle.Exclamation, cInfo.SetXml.getTitle)
            Else
                MsgBox(strError, MsgBoxStyle.Exclamation, cInfo.SetXml.getTitle)
            End If

            Throw ex

        End Try

    End Sub
#End Region

    '[タイマーイベント]

#Region "タイマーイベント"

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Try

            ' The counter rises before the Mod. Example: the first tick gives 1 Mod 5 = 1 and
            ' shows two dots, and the fifth tick gives 0 and shows one dot.
            TimerCount += 1
            ' The counter cycles through 1 to 5 dots, one step each 100 ms tick.
            Select Case TimerCount Mod 5
                Case 0
                    lblDot.Text = "・"
                Case 1
                    lblDot.Text = "・・"
                Case 2
                    lblDot.Text = "・・・"
                Case 3
                    lblDot.Text = "・・・・"
                Case 4
                    lblDot.Text = "・・・・・"
            End Select

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Timer2 exists only to start the update once, after the form has had time to appear.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        ' ProcFlg is set before ProcMain runs. Ticks that arrive through DoEvents during the
        ' update therefore do not start it again and only stop this timer.
        If ProcFlg = 0 Then
            ProcFlg = 1
            ' ProcMain runs inside this handler on the UI thread. On success it never returns, and
            ' on failure it has already disposed the form, so its result is not used here.
            ProcMain()
            Exit Sub
        End If

        ' Reached only on ticks after the first, which stop the timer once the guard is set.
        Timer2.Stop()

    End Sub

#End Region

    '[ロードイベント]

#Region "ロードイベント"

    ''' <summary>
    ''' Sets up the bar and both timers. The update itself does not start here but on Timer2's first
    ''' tick.
    ''' </summary>
    Protected Overloads Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Try

            ' Hiding the control box stops the user from closing the form while the update runs.
            ControlBox = False
            Text = ""

            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = 100

            ' Timer1 moves the dots every 100 ms. Timer2 first fires one second after load, which
            ' lets the form show before the long-running work begins.
            Timer1.Interval = 100
            Timer2.Interval = 1000

            Timer1.Start()
            Timer2.Start()

        Catch ex As Exception
            MsgBox("画面ロード処理で予期せぬエラーが発生しました" & vbNewLine & _
                   ex.Message & vbNewLine & _
                   ex.Source & vbNewLine & _
                   ex.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Me.Text)
            ' If setup fails, the form is closed and the timers never start, so ProcMain does not
            ' run.
            Dispose()
        End Try

    End Sub

#End Region

    'プログレスバータイムバー
    Private Sub setProgre(ByVal intValue As Integer)

        Try

            ' DoEvents handles pending messages first, Timer1 ticks included, so the dots keep
            ' moving between file operations that block the UI thread.
            System.Windows.Forms.Application.DoEvents()
            ' ProgressBar.Value throws ArgumentOutOfRangeException outside Minimum..Maximum
            ' (0..100, set in OnLoad). Any new increment must keep the running total within that
            ' range.
            Me.ProgressBar1.Value += intValue
            Me.Refresh()

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    '[ファイルコピー処理]

#Region "ファイルコピー処理"
    ''' <summary>
    ''' Walks each subfolder of verup, maps it to the same relative folder under the install
    ''' directory, and copies its files there. Existing files are backed up first, existing .MDB
    ''' files are kept as they are, and the bar is driven from 0 to 70.
    ''' </summary>
    Private Sub FileCopyDir()

        Dim strError As String

        Try

            Dim strInsDir As String
            Dim strTranFile As String
            Dim arrayFiles As String()
            Dim chainCodeFlg As Boolean
            Dim tempasirySrcDir As New ArrayList
            Dim tempasiryDir As New ArrayList
            Dim CopyCount As Integer = 0
            Dim strBackDir As String

            '[差し替えexe]追加var
            Dim noAdminXml As String = System.IO.Path.Combine(cInfo.InstallDirectory, "conf\noAdmin.xml")
            ' verup\noAdmin is itself a subfolder of verup, so the copy loop below also walks it
            ' and copies its files into a noAdmin folder under the install directory.
            Dim noAdminSrc As String = System.IO.Path.Combine(System.IO.Path.Combine(cInfo.RootPath, "verup\"), "noAdmin\IT2iteran.exe")
            Dim noAdminFlg As Boolean = False

            ' Checked once, before any copying starts. A noAdmin.xml that arrives during this run
            ' does not change the choice.
            If File.Exists(noAdminXml) Then
                cInfo.WriteLog("■管理者権限不要実行ファイル利用■", False)
                noAdminFlg = True
            End If

            'コピー元フォルダ群(サブフォルダのフルパス)取得※サブフォルダーの特定の拡張子のファイル全部は .GetAllFiles
            GetSubfolders(System.IO.Path.Combine(cInfo.RootPath, "verup" & System.IO.Path.DirectorySeparatorChar), tempasirySrcDir)

            '各フォルダ内のファイル総数を取得
            GetAllFiles(System.IO.Path.Combine(cInfo.RootPath, "verup" & System.IO.Path.DirectorySeparatorChar), "*.*", tempasiryDir)

            ' tempasiryDir lists every file under verup, and its count is the divisor for the 0 to
            ' 70 range. Example: with 20 files, each file counted adds 3.5 points before rounding.
            If tempasiryDir.Count > 0 Then
                cInfo.WriteLog("バックアップディレクトリ作成開始", False)
                ' The folder is made before any file is copied, so each overwrite below has a
                ' backup location. strBackDir is filled through ByRef.
                MakeBackupDirectory(strBackDir)                                         'バックアップディレクトリの作成
                cInfo.WriteLog("バックアップディレクトリ：" & strBackDir, False)
                cInfo.WriteLog("バックアップディレクトリ作成終了", False)
            End If
            ' When verup holds no files, no backup folder is made and DIR_BACKUP is left Nothing.
            DIR_BACKUP = strBackDir

            ' Folders come in the order GetSubfolders adds them: depth-first, with each parent
            ' before its children.
            For Each chkDir As String In tempasirySrcDir                                   'チェック対象（添付なし）フォルダリストを起動1回毎

                ' This strips the "RootPath\verup\" prefix, leaving the path relative to the
                ' install directory.
                strInsDir = Strings.Right(chkDir, Len(chkDir) - Len(System.IO.Path.Combine(cInfo.RootPath, "verup" & System.IO.Path.DirectorySeparatorChar)))
                ' Example: with RootPath C:\R, the prefix C:\R\verup\ has 11 characters. The
                ' folder C:\R\verup\conf\A has 17, so its right 6 characters are kept, giving
                ' conf\A.
                strTranFile = strInsDir
                chainCodeFlg = False
                ' getChainDir is called again on each pass of this loop and in the test below. Its
                ' directory column holds the folder names that mark chain-specific content.
                For j As Integer = 0 To cInfo.SetXml.getChainDir.Length - 1
                    ' The match is a substring test on the relative path. Subfolders of a chain
                    ' folder match as well, so a chain that is not installed is skipped together
                    ' with its whole subtree.
                    If (strTranFile.IndexOf(cInfo.SetXml.getChainDir()(j)("directory").ToString) <> -1) Then
                        chainCodeFlg = True
                        Exit For
                    End If
                Next

                'チェーンコードフォルダのフルパス
                Dim chainCodeStr As String = System.IO.Path.Combine(cInfo.InstallDirectory, strInsDir)

                '既存チェーンコードフォルダでコピー先にフォルダなしの場合スルー
                If chainCodeFlg And (Not Directory.Exists(chainCodeStr)) Then
                    ' A chain folder is updated only where that chain already exists in the
                    ' install directory. A non-chain folder that is missing is created further
                    ' down instead.
                    cInfo.WriteLog("既存ディレクトリがないのでコピーしない：" & chainCodeStr, False)
                    ' Only the files directly in this folder are counted here. Its subfolders come
                    ' up later in the outer loop, where they are skipped and counted in the same
                    ' way.
                    CopyCount += Directory.GetFiles(chkDir, "*.*").Length
                    ' Files in a skipped chain folder still count toward the total, so the bar
                    ' keeps moving past folders that are not copied.
                    Call setProgre(CInt(70 * CopyCount / tempasiryDir.Count) - ProgressBar1.Value)
                    Continue For
                End If

                ' GetFiles here is not recursive. Each subfolder gets its own pass of the outer
                ' loop.
                arrayFiles = Directory.GetFiles(chkDir, "*.*")
                If (arrayFiles.Length > 0) Then
                    If Not (Directory.Exists(chainCodeStr)) Then
                        cInfo.WriteLog("既存ディレクトリ作成：" & chainCodeStr, False)
                        ' The folder is created only when there is at least one file to put in it.
                        ' An empty source subfolder leaves no trace in the install directory.
                        Directory.CreateDirectory(chainCodeStr)
                    End If

                    For i As Integer = 0 To CInt(arrayFiles.Length - 1)     'フォルダのファイル数分実行

                        Dim copyItem As String = Path.GetFileName(arrayFiles(i)) 'ディレクトリパスを除いたファイル名のみを取得
                        ' dstPath keeps the source file name inside the matching install folder.
                        ' Backups go to the same relative folder under strBackDir, which is always
                        ' set by this point, because the loop only runs when verup held at least
                        ' one file.
                        Dim dstPath As String = System.IO.Path.Combine(chainCodeStr, copyItem)

                        ' .MDB files are never overwritten. They are copied only when the install
                        ' folder has none yet.
                        If Path.GetExtension(dstPath).ToUpper = ".MDB" Then

                            ' ToUpper makes the extension test case-insensitive, so a.mdb and
                            ' A.MDB are both treated as database files.
                            If File.Exists(dstPath) Then
                                cInfo.WriteLog("【コピー禁止】コピーしない：" & dstPath, False)
                            Else
                                'コピー先にmdb無ければコピー
                                If (Not FileCopy(arrayFiles(i), dstPath, True)) Then Throw New Exception("ファイルコピー失敗：" & dstPath)
                            End If

                        Else

                            ' An existing file is copied into the backup tree, under the same
                            ' relative path, before it is overwritten.
                            If File.Exists(dstPath) Then
                                'コピー先にファイルがある場合はバックアップ
                                FileBackup(System.IO.Path.Combine(strBackDir, strInsDir), dstPath, copyItem)
                            End If

                            ' This is true only when conf\noAdmin.xml existed at the start. The
                            ' installed IT2iteran.exe is then replaced by
                            ' verup\noAdmin\IT2iteran.exe instead of the normal copy.
                            If (Path.GetFileName(dstPath) = "IT2iteran.exe") And (Not noAdminFlg = False) Then
                                '差し替えexe有り場合
                                If File.Exists(noAdminSrc) Then
                                    cInfo.WriteLog("■管理者権限不要実行ファイル差し替え開始■", False)
                                    ' The overwrite goes ahead because the existing IT2iteran.exe
                                    ' was already backed up above.
                                    If (Not FileCopy(noAdminSrc, dstPath, True)) Then Throw New Exception("ファイルコピー失敗：" & dstPath)
                                    cInfo.WriteLog("■管理者権限不要実行ファイル差し替え終了■", False)
                                Else
                                    '差し替えexe無い場合はエラーメッセージ出力してバージョンアップを中止する
                                    MsgBox("管理者権限不要実行ファイルが存在しません。" & vbNewLine & "存在しないファイル：" & noAdminSrc, MsgBoxStyle.Exclamation, "管理者権限不要実行ファイル差し替えエラー")
                                    ' The user sees this box first, then the general copy-failure
                                    ' box from the catch below, and ProcMain then stops. Files
                                    ' copied so far stay in place.
                                    cInfo.WriteLog("管理者権限不要実行ファイルなし：" & noAdminSrc, True)
                                    Throw New Exception("管理者権限不要実行ファイルが存在しません" & noAdminSrc)
                                End If
                            Else
                                'コピー処理
                                If (Not FileCopy(arrayFiles(i), dstPath, True)) Then Throw New Exception("ファイルコピー失敗：" & dstPath)
                            End If
                        End If


                        ' Every file in the folder is counted, whether it was copied, replaced or
                        ' left alone as an existing .MDB. Otherwise the bar would stall on skipped
                        ' files.
                        CopyCount += 1
                        ' setProgre adds a difference, so passing the target minus the current
                        ' value makes the bar track 70 times the copied fraction. For example, 3
                        ' of 8 files gives CInt(26.25) = 26.
                        Call setProgre(CInt(70 * CopyCount / tempasiryDir.Count) - ProgressBar1.Value)

                    Next
                End If
            Next
            ' GetAllFiles also counts files lying directly in verup\, but only subfolders are
            ' walked and copied. The bar can therefore stop short of 70, and this sets it to
            ' exactly 70 before the next step.
            ProgressBar1.Value = 70


        Catch ex As Exception

            ' Uses key ERR_MSG_03. A failure on any single file stops the whole copy, and files
            ' already copied in this run stay in place.
            strError = cInfo.DispErrMsg("ERR_MSG_03")
            If (strError = String.Empty) Then
                MsgBox("コピー処理に失敗しました", MsgBoxStyle.Exclamation, cInfo.SetXml.getTitle)
            Else
                MsgBox(strError, MsgBoxStyle.Exclamation, cInfo.SetXml.getTitle)
            End If

            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' Copies the existing file at strBackupFile into strBackUpDir under the name strFileName,
    ''' creating the folder first. The fourth FileCopy argument only adds a backup prefix to the log
    ''' lines.
    ''' </summary>
    Private Sub FileBackup(ByVal strBackUpDir As String, _
                           ByVal strBackupFile As String, _
                           ByVal strFileName As String)
        Dim strError As String

        Try

            If Not Directory.Exists(strBackUpDir) Then
                Directory.CreateDirectory(strBackUpDir)
            End If

            Dim fTo As String = Path.Combine(strBackUpDir, strFileName)

            'ファイルコピー
            If (Not FileCopy(strBackupFile, fTo, True, True)) Then
                ' FileCopy returns False when the source is missing or every retry failed. Either
                ' case becomes an exception, so the caller stops before it overwrites the
                ' original.
                Throw New Exception("バックアップ処理に失敗しました")
            End If

        Catch ex As Exception

            ' Uses key ERR_MSG_04. Because this rethrows, FileCopyDir and UpdateProtocolFile never
            ' replace a file whose backup failed.
            strError = cInfo.DispErrMsg("ERR_MSG_04")
            If (strError = String.Empty) Then
                MsgBox("バックアップ処理に失敗しました", MsgBoxStyle.Exclamation, cInfo.SetXml.getTitle)
            Else
                MsgBox(strError, MsgBoxStyle.Exclamation, cInfo.SetXml.getTitle)
            End If

            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Builds the path wk\backup\&lt;version&gt;&lt;yyMMddHHmm&gt; under the install directory,
    ''' stores it in the caller's variable and creates it. strBackDir is assigned before
    ''' CreateDirectory, so on failure the caller already holds the path even though the exception
    ''' is rethrown.
    ''' </summary>
    Private Sub MakeBackupDirectory(ByRef strBackDir As String)

        Dim strError As String

        Try
            '現在日時（yyMMddHHmm 形式）取得
            Dim strTime As String = Format(DateTime.Now, "yyMMddHHmm")

            'バックアップフォルダ作成
            strBackDir = System.IO.Path.Combine(cInfo.InstallDirectory, "wk\backup")
            ' The folder name is the version followed by 10 digits of yyMMddHHmm. Two runs within
            ' the same minute share one folder, and the later backups overwrite the earlier ones.
            strBackDir = System.IO.Path.Combine(strBackDir, cInfo.SetXml.getVersion & strTime)
            ' CreateDirectory also creates any missing parent folders, such as wk and backup, and
            ' does nothing when the folder already exists.
            Directory.CreateDirectory(System.IO.Path.Combine(cInfo.InstallDirectory, strBackDir))

        Catch ex As Exception
            ' Uses key ERR_MSG_05. A failure here stops FileCopyDir before any file is copied.
            strError = cInfo.DispErrMsg("ERR_MSG_05")
            If (strError = String.Empty) Then
                MsgBox("バックアップディレクトリの作成に失敗しました", MsgBoxStyle.Exclamation, cInfo.SetXml.getTitle)
            Else
                MsgBox(strError, MsgBoxStyle.Exclamation, cInfo.SetXml.getTitle)
            End If
            Throw ex
        End Try

    End Sub


    '指定されたディレクトリのサブディレクトリを再帰的にすべて取得
    Public Shared Sub GetSubfolders(ByVal folderName As String, ByRef subFolders As System.Collections.ArrayList)
        'ディレクトリ名取得
        Dim dirs As String() = System.IO.Directory.GetDirectories(folderName)
        ' Subfolders are added depth-first, each parent before its children.
        For Each subDir As String In dirs
            'ディレクトリの追加
            subFolders.Add(subDir)
            'サブディレクトリの取得（再帰）
            GetSubfolders(subDir, subFolders)
        Next subDir
    End Sub

    'フォルダー配下の全ファイル取得メソッド
    Public Shared Sub GetAllFiles(ByVal folder As String, _
ByVal searchPattern As String, ByRef files As System.Collections.ArrayList)
        'フォルダー下のファイルを取得
        Dim fs As String() = System.IO.Directory.GetFiles _
            (folder, searchPattern)

        ' Each folder's own files are added before the recursion, so the list runs folder by
        ' folder. Directory.GetFiles and GetDirectories throw when the folder does not exist, and
        ' FileCopyDir's catch then reports a copy failure.
        files.AddRange(fs)

        'サブフォルダーでメソッドを再帰呼び出し
        Dim subFolders As String() = System.IO.Directory.GetDirectories _
            (folder)
        ' Recursion goes depth-first with no limit, so it covers every level of the verup tree.
        For i As Integer = 0 To subFolders.Length - 1
            '戻り値は代入しなくてもリストが更新されるため代入もreturnも不要
            GetAllFiles(subFolders(i), searchPattern, files)
        Next i
    End Sub

    'バージョン差異ファイル削除処理
    Private Sub deleteVerDiffFile()

        Try

            Dim strVerDiffXMLFile As String = "verDiff.xml"
            ' The file lives in conf under the install directory and is removed only after the
            ' copy, folder and user-setting steps have finished.
            Dim strVerDiffXMLPath As String = System.IO.Path.Combine(System.IO.Path.Combine(cInfo.InstallDirectory, "conf"), strVerDiffXMLFile)

            Dim dsTienTmp As New DataSet
            Dim strCSVLine As String = String.Empty
            Dim strLineBuf As String = String.Empty
            Dim intCntCycl As Integer = 1

            cInfo.WriteLog("バージョン差異ファイルパス：" & strVerDiffXMLPath, False)
            ' A missing file is the normal case. Nothing is logged as an error and the run goes
            ' on.
            If Not File.Exists(strVerDiffXMLPath) Then
                cInfo.WriteLog("バージョン差異ファイルなし", False)
                Exit Sub
            End If

            While (True)

                Try

                    cInfo.WriteLog("バージョン差異ファイル削除開始：" & intCntCycl & "回目", False)
                    ' A failed delete is retried in the same way as in FileCopy. After the last
                    ' failure the user is told, and the method returns without throwing.
                    File.Delete(strVerDiffXMLPath)
                    cInfo.WriteLog("バージョン差異ファイル削除終了：" & intCntCycl & "回目", False)
                    Exit While

                Catch ex As Exception

                    cInfo.WriteLog("バージョン差異ファイル削除エラー：" & intCntCycl & "回目" & vbNewLine & ex.Message, True)
                    If intCntCycl <= 5 Then
                        intCntCycl += 1
                        System.Threading.Thread.Sleep(3000)
                        Continue While
                    End If

                    ' A delete failure is not fatal. The user is told the update itself completed,
                    ' and the method exits without throwing.
                    MsgBox("バージョンアップは正常に完了しましたが、バージョン差異ファイル削除に失敗しました" & vbNewLine & "サポートデスクまでご連絡ください" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "バージョン差異ファイル削除エラー")
                    cInfo.WriteLog("【ループ後】バージョン差異ファイル削除失敗", True)
                    Exit Sub

                End Try

            End While

        Catch ex As Exception
            ' Errors outside the retry loop are handled the same way: they are logged, shown to
            ' the user, and then swallowed so the update still continues.
            cInfo.WriteLog("バージョン差異ファイル削除エラー" & vbNewLine & ex.Message, True)
            MsgBox("バージョンアップは正常に完了しましたが、バージョン差異ファイル削除に失敗しました" & vbNewLine & "サポートデスクまでご連絡ください" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "バージョン差異ファイル削除エラー")
            Exit Sub

        End Try

    End Sub

    '[FileCopy]

    Private Function FileCopy(ByVal copyFrom As String, ByVal copyTo As String, ByVal overWriteFlag As Boolean, Optional ByVal bkFlag As Boolean = False) As Boolean
        ' Returns True after a successful copy and the attribute reset. Returns False when the
        ' source is missing or every retry failed. Only unexpected errors outside the retry loop
        ' throw.
        Try

            Dim intCntCycl As Integer = 1
            Dim strInfo As String = String.Empty
            If bkFlag Then strInfo = "【バックアップ】"

            '存在チェック
            If (Not File.Exists(copyFrom)) Then
                ' A missing source is not retried and shows no message box. Each caller decides
                ' what False means, and every caller here turns it into an exception.
                cInfo.WriteLog("コピー元ファイルなし", False)
                Return False
            End If

            While (True)

                Try
                    cInfo.WriteLog(strInfo & "ファイルコピー開始 コピー元：" & copyFrom & " コピー先：" & copyTo, False)
                    ' With overWriteFlag True an existing destination is replaced. With False, an
                    ' existing destination makes File.Copy throw, which would go through the retry
                    ' loop.
                    File.Copy(copyFrom, copyTo, overWriteFlag)
                    cInfo.WriteLog(strInfo & "ファイルコピー終了 コピー元：" & copyFrom & " コピー先：" & copyTo, False)

                    Exit While
                Catch ex As Exception
                    cInfo.WriteLog(strInfo & "ファイルコピー失敗：" & intCntCycl & "回目" & vbNewLine & ex.Message, True)
                    If intCntCycl <= 5 Then
                        intCntCycl += 1
                        ' Every retry loop here starts its counter at 1 and retries while it is 5
                        ' or less. That gives up to 6 attempts with five 3-second waits, about 15
                        ' seconds, before giving up.
                        System.Threading.Thread.Sleep(3000)
                        Continue While
                    End If
                    ' The message names the destination, and ex is the exception from the last
                    ' attempt only.
                    MsgBox("ファイルのコピーに失敗しました。" & vbNewLine & "コピーに失敗したファイル：[" & copyTo & "]" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "ファイルコピーエラー")
                    cInfo.WriteLog(strInfo & "【ループ後】ファイルコピー失敗 コピー元：" & copyFrom & " コピー先：" & copyTo, True)
                    Return False

                End Try

            End While

            Try

                cInfo.WriteLog(strInfo & "読取専用解除処理開始 ファイルパス：" & copyTo, False)
                ' The attributes are reset to Normal so a read-only flag carried over from the
                ' source does not block later updates. A failure here is only logged.
                File.SetAttributes(copyTo, IO.FileAttributes.Normal)
                cInfo.WriteLog(strInfo & "読取専用解除処理終了 ファイルパス：" & copyTo, False)

            Catch ex As Exception
                cInfo.WriteLog(strInfo & "読取専用解除処理失敗 ファイルパス：" & copyTo, True)
            End Try

            Return True

        Catch ex As Exception

            cInfo.WriteLog("ファイルコピーに失敗しました" & vbNewLine & ex.Message, True)
            ' Unexpected errors are rethrown with the stack trace attached, and the caller's catch
            ' shows its own message.
            Throw New Exception("ファイルコピーに失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)

        End Try

    End Function

#End Region

#Region "JX手順化自動設定処理"

    Private Function JXSettings() As Boolean

        Try

            ' neoFile under RootPath holds the JX templates. Its JXVersion.xml is the completion
            ' marker copied into each chain folder that has been processed.
            Dim strNeoDir As String = System.IO.Path.Combine(cInfo.RootPath, "neoFile")
            Dim strNeoXML As String = "JXVersion.xml"
            Dim strNewXMLPath As String = System.IO.Path.Combine(strNeoDir, strNeoXML)
            Dim strKanryoFile As String = String.Empty
            Dim strPatternDir As String = String.Empty
            Dim htChainCode As New Hashtable
            Dim strChainName As String = String.Empty

            ' getJXChain fills htChainCode in place, with chain codes as keys and chain names as
            ' values. The names are used only in log and message text.
            cInfo.WriteLog("ＪＸ手順化処理開始", False)

            '設定XMLからパターンファイル作成対象を取得
            cInfo.SetXml.getJXChain(htChainCode)


            'ハッシュテーブルは追加順に取り出してこないので、配列にkeyのみ取り出してソート
            Dim aryChainList As ArrayList = New ArrayList(htChainCode.Keys)
            ' Sorting the keys gives a fixed, repeatable chain order in the log and on screen.
            aryChainList.Sort()

            '全チェーン分ループ
            For Each chainCode As String In aryChainList

                '取得したチェーンコードからチェーン名を取得する用処理
                strPatternDir = System.IO.Path.Combine(System.IO.Path.Combine(cInfo.InstallDirectory, "conf"), chainCode)
                ' The marker conf\<chain>\JXVersion.xml decides whether a chain is done. If it is
                ' present, the chain is skipped. If it is absent, both per-chain steps run again.
                strKanryoFile = System.IO.Path.Combine(strPatternDir, strNeoXML)
                strChainName = htChainCode(chainCode).ToString
                'チェーンコードがあるか存在チェック HTChainテーブルのKEY
                If cInfo.HTChain.ContainsKey(chainCode) Then
                    ' Only chains that are both listed for JX in settings and present in
                    ' cInfo.HTChain are processed. The others are only logged.
                    cInfo.WriteLog("パターンファイル登録あり：" & strChainName, False)
                    '作成対象があるのでパターンファイルチェック
                    If Directory.Exists(strPatternDir) Then
                        '作成対象のパターンファイルあり
                        cInfo.WriteLog(strChainName & "パターンファイルフォルダあり：" & strPatternDir, False)
                        '完了ファイルがなければ
                        If Not File.Exists(strKanryoFile) Then
                            '作成対象のパターンフォルダはあるが、完了ファイルがない状態
                            cInfo.WriteLog(strChainName & "ＪＸ手順化完了ファイルなし：" & strKanryoFile, False)

                            'PRIVANOLiteNeoの通信設定処理
                            If Not JXACMSLiteNeoSettings(chainCode, strChainName) Then Return False
                            'プロトコル情報ファイル（CFTRN.xml）の更新
                            If Not UpdateProtocolFile(chainCode, strChainName) Then Return False

                            ' The completion marker is copied only after both the communication
                            ' step and the protocol step have succeeded. A chain that fails is
                            ' processed again on the next run.
                            If Not FileCopy(strNewXMLPath, strKanryoFile, True) Then
                                ' The marker copy uses the same retrying FileCopy. A failure
                                ' throws, and ProcMain's catch ends the run.
                                Throw New Exception("ファイルコピー失敗：" & System.IO.Path.Combine(strPatternDir, strNeoXML))
                            End If

                        Else
                            '作成対象のパターンフォルダはあり、完了ファイルもある状態
                            cInfo.WriteLog(strChainName & "ＪＸ手順化完了ファイルあり：" & System.IO.Path.Combine(strPatternDir, strNeoXML), False)
                        End If
                    Else
                        '作成対象があるのにパターンフォルダなし
                        cInfo.WriteLog(strChainName & "パターンファイルフォルダなし：" & strPatternDir, False)
                    End If
                Else
                    cInfo.WriteLog("パターンファイル登録なし：" & strChainName, False)
                End If
            Next

            ' Reached only when every chain was handled or skipped. A False from either per-chain
            ' step has already returned, leaving any later chains for a future run.
            cInfo.WriteLog("ＪＸ手順化処理終了", False)

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Writes one PRIVANOLiteNeo communication file per partner code in
    ''' conf\&lt;chain&gt;\CFHTTPS.xml, placing it in the Work folder under the name
    ''' ITRN_&lt;chain&gt;_&lt;code&gt;.xml.
    ''' </summary>
    Private Function JXACMSLiteNeoSettings(ByVal chainCode As String, ByVal chainName As String) As Boolean

        Try

            ' The template's file name has XXXXX where the partner code goes. Each partner's copy
            ' swaps in the real code, as in ITRN_<chain>_<code>.xml.
            Dim strNewXMLFile As String = "ITRN_" & chainCode & "_XXXXX.xml"
            Dim strNewXMLPath As String = System.IO.Path.Combine(System.IO.Path.Combine(cInfo.RootPath, "neoFile"), strNewXMLFile)
            Dim strCopyXMLFile As String = String.Empty
            Dim strCopyXMLPath As String = String.Empty
            Dim strCFHTTPSXMLPath As String = System.IO.Path.Combine(System.IO.Path.Combine(System.IO.Path.Combine(cInfo.InstallDirectory, "conf"), chainCode), "CFHTTPS.xml")
            Dim dsHTTPS As New DataSet
            Dim strTRICODE As String = String.Empty
            Dim strMID As String = String.Empty
            Dim strPRXFLG As String = String.Empty
            Dim strPRXIP As String = String.Empty
            Dim strPRXPRT As String = String.Empty
            Dim strHttpUser As String = String.Empty
            Dim strHttpPass As String = String.Empty
            Dim xmlDocument As New System.Xml.XmlDocument()
            Dim xmlElement As System.Xml.XmlElement = Nothing
            ' Output folder for the generated files. It is created below when missing.
            Dim strPasteDir As String = System.IO.Path.Combine(cInfo.InstallDirectory, "PRIVANOLiteNeo\Settings\JX\Work")
            ' The replacement for spaces in the own-company code is set for each chain. Empty
            ' keeps spaces as they are, DELETE removes them, and any other text replaces each
            ' space.
            Dim strChangeSpace As String = cInfo.SetXml.getSpaceReplaceText(chainCode)

            cInfo.WriteLog("PRIVANOLiteNeo通信設定ファイル作成処理開始", False)
            ' getJXInfo fills the Basic user and password through its arguments. The same pair is
            ' written into every partner file of this chain.
            cInfo.WriteLog("対象チェーンコード：" & chainCode, False)

            '設定XMLからBasic認証のユーザとパスワードを取得
            cInfo.SetXml.getJXInfo(chainCode, strHttpUser, strHttpPass)

            '既存通信情報チェック
            If Not File.Exists(strCFHTTPSXMLPath) Then
                MsgBox(chainName & "のHTTPS通信設定ファイルが存在しません。" & vbNewLine & "ファイル：[" & strCFHTTPSXMLPath & "]", MsgBoxStyle.Exclamation, "HTTPS通信設定ファイルエラー")
                cInfo.WriteLog("既存HTTPS通信設定ファイルなし：" & strCFHTTPSXMLPath, False)
                ' A missing HTTPS file makes JXSettings return False, which stops the whole update
                ' at this chain.
                Return False
            End If
            cInfo.WriteLog("既存HTTPS通信設定ファイルあり：" & strCFHTTPSXMLPath, False)

            Try
                ' ReadXml builds the table from the file's content. The code after it relies on
                ' Tables(0) and its CF011_ columns, and a file without them throws into the outer
                ' catch.
                dsHTTPS.ReadXml(strCFHTTPSXMLPath)
            Catch ex As Exception
                MsgBox("ファイルの読み込みに失敗しました。" & vbNewLine & "読み込みに失敗したファイル：[" & strCFHTTPSXMLPath & "]" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "ファイル読み込みエラー")
                cInfo.WriteLog("既存通信情報ファイル読込み処理にてエラー：ファイル=" & strCFHTTPSXMLPath & "  エラーメッセージ=" & ex.Message, True)
                Return False
            End Try
            cInfo.WriteLog("既存通信情報読込み：" & strCFHTTPSXMLPath, False)

            'PRIVANOLiteNeo通信設定貼り付け先（Work）のフォルダチェック
            If Not Directory.Exists(strPasteDir) Then
                cInfo.WriteLog("PRIVANOLiteNeoのWorkフォルダなし：" & strPasteDir, False)

                'フォルダがなければ作成
                Try
                    Directory.CreateDirectory(strPasteDir)
                Catch ex As Exception
                    MsgBox("フォルダの作成に失敗しました。" & vbNewLine & "作成に失敗したフォルダ：[" & strPasteDir & "]" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "フォルダ作成エラー")
                    cInfo.WriteLog("フォルダ作成処理にてエラー：ファイル=" & strPasteDir & "  エラーメッセージ=" & ex.Message, True)
                    Return False
                End Try

                cInfo.WriteLog("PRIVANOLiteNeoのWorkフォルダ作成：" & strPasteDir, False)
            Else
                cInfo.WriteLog("PRIVANOLiteNeoのWorkフォルダあり：" & strPasteDir, False)
            End If

            '通信設定がなければスキップ（TRI_CD＝DUMMY以外）
            If dsHTTPS.Tables(0).Rows.Count <= 1 Then
                '通信設定なし　スキップ
                cInfo.WriteLog("既存HTTPS通信設定ファイルに通信設定なし：" & strCFHTTPSXMLPath, False)
                ' This chain gets no partner files, yet JXSettings still goes on to the protocol
                ' step and can still write the completion marker.
                Return True
            Else
                cInfo.WriteLog("既存HTTPS通信設定ファイルに通信設定あり：" & strCFHTTPSXMLPath, False)
            End If

            '通信設定ファイル分の処理（取引先コードごと）
            For Each row As DataRow In dsHTTPS.Tables(0).Rows

                ' GetStringItem turns DBNull into an empty string, so the checks below need no
                ' null test.
                strTRICODE = GetStringItem(row("CF011_TRI_CD"))

                ' Rows with an empty or DUMMY partner code produce no settings file.
                If strTRICODE.Equals(String.Empty) Or strTRICODE.Equals("DUMMY") Then
                    cInfo.WriteLog("対象取引先コード：" & strTRICODE, False)
                    cInfo.WriteLog("設定ファイル作成しない", False)
                Else
                    cInfo.WriteLog("対象取引先コード：" & strTRICODE, False)

                    '通信設定がある項目のみ取得
                    strMID = GetStringItem(row("CF011_MID"))
                    ' Only MID and the three proxy values are read for each row. The Basic
                    ' credentials are the chain-wide values read earlier.
                    strPRXFLG = GetStringItem(row("CF011_PRX_FLG"))
                    strPRXIP = GetStringItem(row("CF011_PRX_IP"))
                    strPRXPRT = GetStringItem(row("CF011_PRX_PRT"))

                    '自社企業コードの半角スペース変換
                    If Not strChangeSpace.Equals(String.Empty) Then
                        ' Example: the MID value AB 12 becomes AB12 with DELETE and AB_12 with an
                        ' underscore. Replace changes every space, not only the first.
                        If strMID.IndexOf(" "c) >= 0 Then
                            cInfo.WriteLog("自社企業コード（変換前）：" & strMID, False)
                            If strChangeSpace.Equals("DELETE") Then
                                strMID = Replace(strMID, " ", "")
                            Else
                                strMID = Replace(strMID, " ", strChangeSpace)
                            End If
                            cInfo.WriteLog("自社企業コード（変換後）：" & strMID, False)
                        Else
                            cInfo.WriteLog("自社企業コード半角スペースなし：" & strMID, False)
                        End If
                    Else
                        cInfo.WriteLog("自社企業コード半角スペース置き換えなし", False)
                    End If

                    '設定ファイルの存在チェック
                    strCopyXMLFile = "ITRN_" & chainCode & "_" & strTRICODE & ".xml"
                    ' One file per partner code, so two rows with the same code write to the same
                    ' file and the later row's values win.
                    strCopyXMLPath = System.IO.Path.Combine(strPasteDir, strCopyXMLFile)
                    ' The template is copied only when no file exists for this partner. An
                    ' existing file is kept, and only the tags below are overwritten in it.
                    If Not File.Exists(strCopyXMLPath) Then
                        ' The template is copied with overwrite on, but this line is reached only
                        ' when the file does not exist yet.
                        If Not FileCopy(strNewXMLPath, strCopyXMLPath, True) Then
                            Throw New Exception("ファイルコピー失敗：" & strCopyXMLPath)
                        End If
                    Else
                        cInfo.WriteLog("既存設定ファイルあり：" & strCopyXMLPath, False)
                    End If

                    'XMLファイル読込み処理
                    If Not FileRead(xmlDocument, strCopyXMLPath) Then Return False

                    'XMLの更新処理
                    xmlElement = xmlDocument.DocumentElement

                    '自社企業コード
                    updateXMLItem(xmlElement, "SelfURI", strMID)
                    ' SelfURI and SelfSpecification both receive the MID after the space
                    ' conversion.
                    updateXMLItem(xmlElement, "SelfSpecification", strMID)

                    'Basic認証ユーザ名・パスワード
                    updateXMLItem(xmlElement, "HttpUser", strHttpUser)
                    updateXMLItem(xmlElement, "HttpPassword", strHttpPass)

                    'プロキシ（strPRXFLG＝TRUE:Proxyあり, FALSE:Proxyなし）
                    If strPRXFLG.ToUpper = "TRUE" Then
                        cInfo.WriteLog("プロキシ設定あり", False)
                        ' The flag is compared case-insensitively with TRUE. Any other text, empty
                        ' included, selects DefaultProxy and leaves any existing ProxyServer value
                        ' in the file unchanged.
                        updateXMLItem(xmlElement, "ProxyMode", "ProxySetting")
                        updateXMLItem(xmlElement, "ProxyServer", strPRXIP & ":" & strPRXPRT)
                    Else
                        cInfo.WriteLog("プロキシ設定なし", False)
                        updateXMLItem(xmlElement, "ProxyMode", "DefaultProxy")
                    End If

                    '表示名
                    updateXMLItem(xmlElement, "User", "ITRN_" & chainCode & "_" & strTRICODE)

                    'XMLファイル書き込み処理
                    If Not FileSave(xmlDocument, strCopyXMLPath) Then Return False

                End If

            Next

            cInfo.WriteLog("PRIVANOLiteNeo通信設定ファイル作成処理終了", False)

            Return True

        Catch ex As Exception
            ' Any unexpected error for one partner ends the whole chain. The wrapped exception
            ' travels through JXSettings to ProcMain's catch.
            Throw New Exception("ＪＸ手順自動設定処理にて例外エラー発生" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Function

    ''' <summary>
    ''' Sets CF010_PRT_NO to "5" in every row of conf\&lt;chain&gt;\CFTRN.xml, after taking a
    ''' backup.
    ''' </summary>
    Private Function UpdateProtocolFile(ByVal chainCode As String, ByVal chainName As String) As Boolean

        Try

            Dim strCFTRNXMLFile As String = "CFTRN.xml"
            ' The protocol file sits beside CFHTTPS.xml in conf\<chain> under the install
            ' directory.
            Dim strCFTRNXMLPath As String = System.IO.Path.Combine(System.IO.Path.Combine(System.IO.Path.Combine(cInfo.InstallDirectory, "conf"), chainCode), strCFTRNXMLFile)
            ' This backup path depends on DIR_BACKUP, which FileCopyDir sets. When FileCopyDir made
            ' no backup folder, one is made here.
            If String.IsNullOrEmpty(DIR_BACKUP) Then MakeBackupDirectory(DIR_BACKUP)
            ' The backup mirrors the install layout as <backup>\conf\<chain>\CFTRN.xml.
            Dim strCFTRNXMLPathBak As String = System.IO.Path.Combine(System.IO.Path.Combine(DIR_BACKUP, "conf"), chainCode)
            Dim dsCFTRN As New DataSet

            cInfo.WriteLog("プロトコル情報ファイル更新処理開始", False)

            '既存プロトコル情報ファイルチェック
            If Not File.Exists(strCFTRNXMLPath) Then
                MsgBox(chainName & "のプロトコル情報ファイルが存在しません。" & vbNewLine & "ファイル：[" & strCFTRNXMLPath & "]", MsgBoxStyle.Exclamation, "プロトコル情報ファイルエラー")
                cInfo.WriteLog("既存プロトコル情報ファイルなし：" & strCFTRNXMLPath, False)
                ' A missing protocol file makes JXSettings return False, and the chain's marker is
                ' not written.
                Return False
            End If
            cInfo.WriteLog("既存プロトコル情報ファイルあり：" & strCFTRNXMLPath, False)

            'バックアップ
            If File.Exists(strCFTRNXMLPath) Then
                ' FileBackup throws when the backup fails, so the file is never rewritten without
                ' a backup copy.
                FileBackup(strCFTRNXMLPathBak, strCFTRNXMLPath, strCFTRNXMLFile)
            End If

            '既存プロトコル情報ファイル読み取り専用解除処理
            If Not FileAttributeChange(strCFTRNXMLPath) Then Return False

            Try
                ' The read-only flag was cleared just before, so the later WriteXml to the same
                ' path is not blocked by it.
                dsCFTRN.ReadXml(strCFTRNXMLPath)
            Catch ex As Exception
                MsgBox("ファイルの読み込みに失敗しました。" & vbNewLine & "読み込みに失敗したファイル：[" & strCFTRNXMLPath & "]" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "ファイル読み込みエラー")
                cInfo.WriteLog("プロトコル情報ファイル読込み処理にてエラー：ファイル=" & strCFTRNXMLPath & "  エラーメッセージ=" & ex.Message, True)
                Return False
            End Try
            cInfo.WriteLog("プロトコル情報ファイル読込み：" & strCFTRNXMLPath, False)

            ' One row or fewer means there are no communication settings, and the file is left
            ' untouched.
            If dsCFTRN.Tables(0).Rows.Count <= 1 Then
                '通信設定なし　JPCNを使用している
                cInfo.WriteLog("DUMMY以外の設定なし（通信設定なし）", False)
                Return True
            End If

            '通信設定ファイル分の処理（取引先コードごと）
            For Each row As DataRow In dsCFTRN.Tables(0).Rows
                cInfo.WriteLog("更新取引先コード：" & GetStringItem(row("CF010_TRI_CD")), False)

                'ACSM-Lite版のデフォルトである"1"からNeo版のデフォルトである"5"へ書き換えを行う
                '　そもそもNeo版でJX設定しているのであれば、ここでは値をいじらない方がいいが、
                '　JX設定せずに、あとでACSM-LiteNeoにて設定する人もいるので、そのケアで。

                cInfo.WriteLog("タグ元値（CF010_PRT_NO）：" & GetStringItem(row("CF010_PRT_NO")), False)
                ' Every row, including DUMMY, is set to "5".
                row("CF010_PRT_NO") = "5"
                cInfo.WriteLog("タグ値更新（CF010_PRT_NO）：5", False)
                ' AcceptChanges only clears the row state; WriteXml writes the current values
                ' either way.
                row.AcceptChanges()

            Next
            dsCFTRN.AcceptChanges()

            Try
                ' WriteXml replaces the whole file with the current table data and no inline
                ' schema.
                dsCFTRN.WriteXml(strCFTRNXMLPath)
            Catch ex As Exception
                MsgBox("ファイルの保存に失敗しました。" & vbNewLine & "保存に失敗したファイル：[" & strCFTRNXMLPath & "]" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "ファイル保存エラー")
                cInfo.WriteLog("プロトコル情報ファイル保存処理にてエラー：ファイル=" & strCFTRNXMLPath & "  エラーメッセージ=" & ex.Message, True)
                Return False
            End Try
            cInfo.WriteLog("プロトコル情報ファイル更新処理終了", False)

            Return True

        Catch ex As Exception
            ' The message names CFTRN.xml, so the log shows which per-chain step failed.
            Throw New Exception("プロトコル設定ファイル[CFTRN.xml]更新処理にて例外エラー発生" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Function

    ''' <summary>
    ''' rootElement is passed ByRef but never reassigned. The edit goes to a node inside the
    ''' caller's document, which FileSave later writes.
    ''' </summary>
    Private Sub updateXMLItem(ByRef rootElement As System.Xml.XmlElement, ByVal strTagName As String, ByVal strUpdateItem As String)

        Try

            Dim xmlNodeList As System.Xml.XmlNodeList = Nothing

            ' GetElementsByTagName searches all descendants, and only the first match is changed.
            ' A missing tag is logged, not added.
            xmlNodeList = rootElement.GetElementsByTagName(strTagName)
            If xmlNodeList.Count > 0 Then
                xmlNodeList.Item(0).InnerText = strUpdateItem
                ' The password value is masked in the log.
                If strTagName = "HttpPassword" Then
                    cInfo.WriteLog("タグ値更新（" & strTagName & "）：********", False)
                Else
                    cInfo.WriteLog("タグ値更新（" & strTagName & "）：" & strUpdateItem, False)
                End If
            Else
                cInfo.WriteLog("タグなし：" & strTagName, False)
            End If

        Catch ex As Exception
            Throw New Exception("タグ更新処理にて例外エラー発生" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Used for every DataRow value read from the CF files, so an empty string stands for both a
    ''' missing value and an empty one.
    ''' </summary>
    Private Function GetStringItem(ByVal obj As Object) As String

        Try
            ' Both DBNull and a failed ToString (for example on Nothing) produce an empty string,
            ' so callers can compare without a null check.
            If IsDBNull(obj) Then Return String.Empty
            Return obj.ToString

        Catch ex As Exception
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Fills the caller's XmlDocument in place. Passing it ByVal still shares the same object, and
    ''' Load drops any content from a previous file, so one document can be reused for every partner
    ''' file.
    ''' </summary>
    Private Function FileRead(ByVal xmlDoc As System.Xml.XmlDocument, ByVal readXMLFile As String) As Boolean

        Try

            Dim intCntCycl As Integer = 1
            ' With no resolver, Load does not fetch external DTDs or entities named in the file.
            xmlDoc.XmlResolver = Nothing

            While (True)

                Try
                    cInfo.WriteLog("ファイル読み込み開始 ファイル：" & readXMLFile, False)
                    xmlDoc.Load(readXMLFile)
                    cInfo.WriteLog("ファイル読み込み終了 ファイル：" & readXMLFile, False)
                    Exit While
                Catch ex As Exception
                    cInfo.WriteLog("ファイル読み込み失敗：" & intCntCycl & "回目" & vbNewLine & ex.Message, True)
                    If intCntCycl <= 5 Then
                        intCntCycl += 1
                        System.Threading.Thread.Sleep(3000)
                        Continue While
                    End If
                    ' After the last failed attempt the user is shown the path, and False makes
                    ' JXSettings return False for this chain.
                    MsgBox("ファイルの読み込みに失敗しました。" & vbNewLine & "読み込みに失敗したファイル：[" & readXMLFile & "]" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "ファイル読み込みエラー")
                    cInfo.WriteLog("【ループ後】ファイル読み込み失敗 ファイル：" & readXMLFile, True)
                    Return False
                End Try

            End While

            Return True

        Catch ex As Exception
            Throw New Exception("ファイル読み込み処理にて例外エラー発生" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Function

    ''' <summary>
    ''' Save replaces the whole file with the edited document, retrying on failure in the same way
    ''' as FileRead.
    ''' </summary>
    Private Function FileSave(ByVal xmlDoc As System.Xml.XmlDocument, ByVal saveXMLFile As String) As Boolean

        Try

            Dim intCntCycl As Integer = 1

            While (True)

                Try
                    cInfo.WriteLog("ファイル保存開始 ファイル：" & saveXMLFile, False)
                    xmlDoc.Save(saveXMLFile)
                    cInfo.WriteLog("ファイル保存終了 ファイル：" & saveXMLFile, False)
                    Exit While
                Catch ex As Exception
                    cInfo.WriteLog("ファイル保存失敗：" & intCntCycl & "回目" & vbNewLine & ex.Message, True)
                    If intCntCycl <= 5 Then
                        intCntCycl += 1
                        System.Threading.Thread.Sleep(3000)
                        Continue While
                    End If
                    MsgBox("ファイルの保存に失敗しました。" & vbNewLine & "保存に失敗したファイル：[" & saveXMLFile & "]" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "ファイル保存エラー")
                    cInfo.WriteLog("【ループ後】ファイル保存失敗 ファイル：" & saveXMLFile, True)
                    Return False
                End Try

            End While

            Return True

        Catch ex As Exception
            Throw New Exception("ファイル保存処理にて例外エラー発生" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Function

    ''' <summary>
    ''' Setting Normal clears read-only and every other attribute, hidden included. It retries on
    ''' failure in the same way as FileCopy and returns False only after the last attempt fails.
    ''' </summary>
    Private Function FileAttributeChange(ByVal targetFile As String) As Boolean

        Try

            Dim intCntCycl As Integer = 1

            While (True)

                Try

                    cInfo.WriteLog("ファイル読取専用解除開始 ファイル：" & targetFile, False)
                    File.SetAttributes(targetFile, IO.FileAttributes.Normal)
                    cInfo.WriteLog("ファイル読取専用解除終了 ファイル：" & targetFile, False)
                    Exit While

                Catch ex As Exception

                    cInfo.WriteLog("ファイル読取専用解除失敗：" & intCntCycl & "回目" & vbNewLine & ex.Message, True)
                    If intCntCycl <= 5 Then
                        intCntCycl += 1
                        System.Threading.Thread.Sleep(3000)
                        Continue While
                    End If
                    MsgBox("ファイルの読取専用解除に失敗しました。" & vbNewLine & "読取専用解除に失敗したファイル：[" & targetFile & "]" & vbNewLine & ex.Message, MsgBoxStyle.Exclamation, "ファイル読取専用解除エラー")
                    cInfo.WriteLog("【ループ後】ファイル読取専用解除失敗 ファイル：" & targetFile, True)
                    Return False

                End Try
            End While

            Return True

        Catch ex As Exception
            Throw New Exception("ファイル読取専用解除処理にて例外エラー発生" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace)
        End Try

    End Function

#End Region

End Class
