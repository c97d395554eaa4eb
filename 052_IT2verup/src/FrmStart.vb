' Shows the start screen of an upgrade tool. On load it fills its labels from the settings object
' and pre-fills the install path from a registry value under HKEY_LOCAL_MACHINE, or from a
' configured default when that value is missing. The start button runs a fixed chain of gates:
' install directory, major version, downgrade, running processes, then user confirmation. A
' failing gate shows a message, restores the cursor and returns. When every gate passes, the
' chosen path goes onto the shared info object, this form hides, the progress form opens modally
' and the application ends.
Imports Microsoft.VisualBasic.ControlChars
Imports Microsoft.Win32
Imports System.IO

Public Class FrmStart

#Region "Private Finald変数宣言"
    ''' <summary>
    ''' Shared info object handed in by the caller; it supplies settings, logging and error-message
    ''' lookup, and carries the chosen install directory on to the progress form.
    ''' </summary>
    Private cInfo As clsCommonInfo
    ''' <summary>
    ''' Subkey under HKEY_LOCAL_MACHINE, opened read-only by getInfoReg.
    ''' </summary>
    Private Const strRegKey As String = "SOFTWARE\EVRIFEN\QUATEREN"

#End Region

#Region "Private変数宣言"
    ''' <summary>
    ''' When True, closing skips the confirmation prompt in ClosingCheck; it is set on fatal errors
    ''' and after the upgrade finishes.
    ''' </summary>
    Private CloseFlg As Boolean = False

    '登録情報バージョン(メジャーバージョン比較用)
    Private regVer As String

#End Region

    Public Sub New(ByVal commInfo As clsCommonInfo)
        MyBase.New()

        ' この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        cInfo = commInfo

    End Sub

#Region "フォームロード時処理"
    ''' <summary>
    ''' Errors here are caught, logged and followed by CloseFlg = True and Dispose, so a failed load
    ''' tears the form down without the close prompt.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Dim strInstallPath As String

        Try

            cInfo.WriteLog("バージョンアップ開始画面[FrmStart]ロード開始")
            Text = cInfo.SetXml.getTitle
            lblMsg1.Text = cInfo.SetXml.getMsg1
            lblMsg2.Text = cInfo.SetXml.getMsg2

            ' The error-message set is loaded onto the shared settings object once here, before
            ' any button handler can run.
            cInfo.SetXml.errMsgDs = cInfo.SetXml.getErrMsg

            Panel1.Visible = False
            ' A registered install directory wins over the configured default; an empty result (no
            ' key, no value or a read error) selects the default.
            strInstallPath = getInfoReg(0)
            If strInstallPath = String.Empty Then
                txtInstallPath.Text = cInfo.SetXml.getInstallPath()
            Else
                txtInstallPath.Text = strInstallPath
            End If

            cInfo.WriteLog("バージョンアップ開始画面[FrmStart]ロード終了")
        Catch ex As Exception
            MsgBox("画面ロード処理で予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.Source & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Text)

            cInfo.WriteLog("画面ロード処理で予期せぬエラーが発生しました" & vbCrLf & ex.Message, True)

            CloseFlg = True

            Me.Dispose()

        End Try

    End Sub
#End Region

#Region "レジストリからインストールパスを取得"
    ''' <summary>
    ''' rtn chooses the value: 0 reads INSTALL_DIR and 1 reads INSTALL_VERSION. A missing key gives
    ''' an empty string, and an exception shows a message box and also returns empty.
    ''' </summary>
    Public Function getInfoReg(ByVal rtn As Integer) As String
        Dim key As RegistryKey
        Dim strKeyVal As String


        Try
            key = Registry.LocalMachine
            key = key.OpenSubKey(strRegKey, False)

            If IsNothing(key) Then
                strKeyVal = String.Empty
            Else


                Select Case rtn
                    Case 0
                        strKeyVal = CStr(key.GetValue("INSTALL_DIR"))
                    Case 1
                        strKeyVal = CStr(key.GetValue("INSTALL_VERSION"))
                End Select

                ' CStr of a missing value yields Nothing, and in VB Nothing = String.Empty is
                ' True, so this assignment turns a missing value into a real empty string.
                If strKeyVal = String.Empty Then
                    strKeyVal = String.Empty
                End If
            End If

            If Not IsNothing(key) Then
                key.Close()
            End If

            Return strKeyVal

        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, "基本情報")
            Return String.Empty
        End Try
    End Function

#End Region

#Region "開始処理"
    ''' <summary>
    ''' The gates run in a fixed order. checkDownVersion reads its file from the path that
    ''' checkInstallDir has just validated, and it sets xmlVer for its own message.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim intProseccFlg As Integer
        Dim strMsg As String

        Try
            intProseccFlg = 0

            cInfo.WriteLog("開始ボタン押下")

            Me.Cursor = Cursors.WaitCursor

            ' インストールドライブのチェック
            cInfo.WriteLog("インストールディレクトリチェック開始")

            If Not checkInstallDir() Then
                strMsg = cInfo.DispErrMsg("ERR_MSG_01")

                If strMsg = String.Empty Then
                    MsgBox("インストールパスが正しくありません" & vbCrLf & "インストールパスを確認してください", MsgBoxStyle.Exclamation, Text)
                    cInfo.WriteLog("インストールパス不正", False)
                Else
                    MsgBox(strMsg, MsgBoxStyle.Exclamation, Text)
                    cInfo.WriteLog("インストールディレクトリチェック開始", False)
                    cInfo.WriteLog(strMsg, False)
                End If

                Me.Cursor = Cursors.Default

                ' Revealing the detail panel and enlarging the window shows the path box so the
                ' user can correct the directory before pressing start again.
                Panel1.Visible = True
                Me.ClientSize = New System.Drawing.Size(558, 290)

                Return
            Else
                cInfo.WriteLog("インストールディレクトリチェック終了", False)
            End If

            ' バージョンチェック
            cInfo.WriteLog("バージョンチェック開始")

            If Not checkVersion() Then
                MsgBox("インストールされているiTERAN/AEとバージョンアップツールのバージョンが異なります" & vbCrLf & "【ver" & regVer & ".X.X】のバージョンアップツールを利用してください", MsgBoxStyle.Exclamation, Text)
                Me.Cursor = Cursors.Default
                cInfo.WriteLog("異バージョンのためバージョンアップ不可", False)
                Return
            End If

            ' バージョンアップダウン確認
            If Not checkDownVersion() Then
                MsgBox("インストールされているiTERAN/AEのバージョンより古いバージョンへのバージョンアップはできません" & vbCrLf & _
                       "・quateRen/AEバージョン：" & xmlVer & vbCrLf & _
                       "・バージョンアップツールバージョン：" & cInfo.SetXml.getVersion, MsgBoxStyle.Exclamation, Text)
                Me.Cursor = Cursors.Default
                cInfo.WriteLog("旧へのバージョンアップのためバージョンアップ不可", False)
                Return
            End If
            cInfo.WriteLog("バージョンチェック終了", False)

            ' quateRen/AE Process 起動チェック
            cInfo.WriteLog("プロセスチェック開始")

            ' 0 means none of the watched processes is running; 1 to 3 is the index of the first
            ' one found, and 1 and 2 share the same error message.
            intProseccFlg = checkSetUpProgramProcess()

            If intProseccFlg = 1 Or _
               intProseccFlg = 2 Or _
               intProseccFlg = 3 Then

                Select Case intProseccFlg
                    Case 1, 2
                        strMsg = cInfo.DispErrMsg("ERR_MSG_02")
                    Case 3
                        strMsg = cInfo.DispErrMsg("ERR_MSG_90")
                End Select

                If strMsg = String.Empty Then
                    MsgBox(cInfo.SetXml.getProcessName(intProseccFlg) & "が起動しています" & vbCrLf & cInfo.SetXml.getProcessName(intProseccFlg) & "を終了してください", MsgBoxStyle.Exclamation, Text)
                    cInfo.WriteLog(cInfo.SetXml.getProcessName(intProseccFlg) & "起動中", False)
                Else
                    MsgBox(strMsg, MsgBoxStyle.Exclamation, Text)
                    cInfo.WriteLog(strMsg, False)
                End If

                Me.Cursor = Cursors.Default

                Return

            End If

            cInfo.WriteLog("プロセスチェック終了", False)

            ' 処理確認
            cInfo.WriteLog("バージョンアップ確認")

            ' Any answer other than Yes cancels without changing state, so the user can start
            ' again.
            If MsgBox("バージョンアップを開始します。よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Text) <> MsgBoxResult.Yes Then
                Me.Cursor = Cursors.Default
                cInfo.WriteLog("バージョンアップ確認：キャンセル", False)
                Return
            End If

            cInfo.WriteLog("バージョンアップ確認：ＯＫ", False)

            'TEXTboxに入力されたインストールグローバル変数に保持させる
            cInfo.InstallDirectory = txtInstallPath.Text

            ' FrmProc is shown modally, so the lines after ShowDialog run only once the upgrade
            ' form closes; End then terminates the whole application.
            Dim frm As New FrmProc(cInfo)
            Me.Hide()
            Me.Cursor = Cursors.Default
            cInfo.WriteLog("■■■■■■■■■■バージョンアップ開始■■■■■■■■■■")
            frm.ShowDialog()
            CloseFlg = True
            cInfo.WriteLog("■■■■■■■■■■バージョンアップ終了■■■■■■■■■■")
            End


        Catch ex As Exception

            MsgBox("処理開始時に予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.Source & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Text)

            cInfo.WriteLog("処理開始時に予期せぬエラーが発生しました" & vbCrLf & ex.Message, True)
            Me.Cursor = Cursors.Default
            CloseFlg = True
            Me.Close()

        End Try

    End Sub
#End Region


#Region "コマンド実行"
    ''' <summary>
    ''' Returns 9000 when the executable is not found after quotes are stripped from the path;
    ''' otherwise it runs the process hidden, blocks until it exits and returns its exit code.
    ''' </summary>
    Private Function exeCmd(ByVal strCommand As String, ByVal strArgs As String) As Integer
        Dim intRestult As Integer

        Try

            If Not File.Exists(strCommand.Replace("""", "")) Then
                Return 9000
            End If

            Dim p As Process = Process.Start(New ProcessStartInfo With {.CreateNoWindow = True, _
                                                                        .FileName = strCommand, _
                                                                        .Arguments = strArgs, _
                                                                        .WindowStyle = ProcessWindowStyle.Hidden})
            p.PriorityClass = ProcessPriorityClass.Normal
            p.WaitForExit()
            intRestult = p.ExitCode
            p.Close()


            Return intRestult

        Catch ex As Exception

            Throw ex

        End Try

    End Function
#End Region

#Region "閉じる処理"
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Me.Close()

    End Sub
#End Region

#Region "クローズ時処理"
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        If Not ClosingCheck() Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' True lets the form close: immediately when CloseFlg is set, otherwise only if the user
    ''' answers Yes.
    ''' </summary>
    Private Function ClosingCheck() As Boolean
        If CloseFlg = False Then
            If MsgBox("終了しますが、よろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Text) = MsgBoxResult.Yes Then
                cInfo.WriteLog("閉じるボタン押下")
                Return True
            Else
                Return False
            End If
        Else
            Return True
        End If

    End Function
#End Region

#Region "リンクラベル押下時処理"
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked


        Try

            cInfo.WriteLog("参照ボタン押下")

            ' The dialog starts at the current path when that directory exists, and at C:\
            ' otherwise.
            If txtInstallPath.Text = String.Empty Then
                FolderBrowserDialog1.SelectedPath = "C:\"
            Else
                If Directory.Exists(txtInstallPath.Text) Then
                    FolderBrowserDialog1.SelectedPath = txtInstallPath.Text
                Else
                    FolderBrowserDialog1.SelectedPath = "C:\"
                End If
            End If

            FolderBrowserDialog1.ShowNewFolderButton = False

            ' The dialog result is ignored. On Cancel, SelectedPath still holds the seed, so a
            ' nonexistent typed path is replaced by C:\ below.
            FolderBrowserDialog1.ShowDialog()

            If FolderBrowserDialog1.SelectedPath <> String.Empty Then
                txtInstallPath.Text = FolderBrowserDialog1.SelectedPath
                cInfo.WriteLog("参照パス：" & txtInstallPath.Text)
            End If


        Catch ex As Exception

            MsgBox("画面処理で予期せぬエラーが発生しました" & vbCrLf & ex.Message & vbCrLf & ex.Source & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Text)
            CloseFlg = True
            Me.Close()

        End Try

    End Sub
#End Region

#Region "詳細ボタン押下時処理"
    ''' <summary>
    ''' Uses the same reveal-and-resize as the failed directory check, at a fixed client size of 558
    ''' by 290.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        cInfo.WriteLog("詳細ボタン押下")

        Panel1.Visible = True

        Me.ClientSize = New System.Drawing.Size(558, 290)

    End Sub
#End Region

#Region "バージョンチェック"

    ''' <summary>
    ''' Compares only the first character of each version string. With tool 6.2 and registry 5.1,
    ''' "6" &lt; 7 and "6" &lt;&gt; "5" give False. With tool 7.0 or higher the check always passes.
    ''' An empty or missing registry version makes Substring throw, which returns False.
    ''' </summary>
    Private Function checkVersion() As Boolean

        Try
            Dim setupVer As String = cInfo.SetXml.getVersion.Substring(0, 1)
            regVer = getInfoReg(1).Substring(0, 1)

            If CDbl(setupVer) < 7 AndAlso regVer <> setupVer Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception

            Return False

        End Try

    End Function
#End Region

    ''' <summary>
    ''' Installed version read from the installed system file by checkDownVersion, kept for the
    ''' downgrade message.
    ''' </summary>
    Private xmlVer As String
#Region "ダウングレードチェック"

    ''' <summary>
    ''' Returns False when the installed version is newer than this tool's version, so an equal
    ''' version is allowed.
    ''' </summary>
    Private Function checkDownVersion() As Boolean

        Try

            Dim ds As New DataSet

            ds.ReadXml(Path.Combine(txtInstallPath.Text, cInfo.SetXml.getSystemFile))

            'バージョン比較
            xmlVer = CStr(ds.Tables("BASIC_INFO").Rows(0).Item("VERSION"))

            ' The versions are compared part by part, numerically where both parts are numbers. Any read failure (missing file,
            ' no BASIC_INFO table, no rows) returns False, which shows the downgrade message.
            If compareVersion(xmlVer, cInfo.SetXml.getVersion) > 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Returns negative, zero or positive. For "10.2" against "9.5", 10 &gt; 9 gives positive.
    ''' Parts that are not both integers are compared ordinally, so "1a" &lt; "1b". When all shared
    ''' parts are equal, the longer string counts as greater: "1.2" against "1.2.0" gives negative.
    ''' </summary>
    Friend Shared Function compareVersion(ByVal a As String, ByVal b As String) As Integer
        Dim pa() As String = a.Split("."c)
        Dim pb() As String = b.Split("."c)
        For i As Integer = 0 To Math.Min(pa.Length, pb.Length) - 1
            Dim na As Integer
            Dim nb As Integer
            If Integer.TryParse(pa(i), na) AndAlso Integer.TryParse(pb(i), nb) Then
                If na <> nb Then Return na.CompareTo(nb)
            ElseIf pa(i) <> pb(i) Then
                Return String.CompareOrdinal(pa(i), pb(i))
            End If
        Next
        Return pa.Length.CompareTo(pb.Length)
    End Function
#End Region


#Region "インストールディレクトリチェック"
    ''' <summary>
    ''' The directory counts as valid only when the configured check file exists inside it; an
    ''' invalid path that makes Path.Combine throw is treated as invalid.
    ''' </summary>
    Private Function checkInstallDir() As Boolean

        Try

            If IO.File.Exists(Path.Combine(txtInstallPath.Text, cInfo.SetXml.getCheckFile)) Then

                Return True

            Else

                Return False

            End If

        Catch ex As Exception

            Return False

        End Try
    End Function
#End Region

#Region "quateRen/AE Process 起動チェック"
    ''' <summary>
    ''' Tries process names 1, 2 and 3 from the settings in that order and returns the first index
    ''' that has at least one running instance, or 0.
    ''' </summary>
    Private Function checkSetUpProgramProcess() As Integer

        Try

            Dim pInt As Integer = 1

            Do

                If Process.GetProcessesByName(cInfo.SetXml.getProcessName(pInt)).Length >= 1 Then
                    Return pInt
                End If

                pInt = pInt + 1

            Loop Until pInt = 4

            Return 0

        Catch ex As Exception

            ' When the process list cannot be read, the user decides: Yes continues as if nothing
            ' were running, and No ends the application at once.
            If MsgBox("起動プロセスが正常に取得できませんでした" & vbCrLf & "処理を続行しますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Text) = MsgBoxResult.Yes Then
                Return 0
            Else
                End
            End If

        End Try

    End Function
#End Region


End Class
