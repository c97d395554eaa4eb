' Reads the installation folder from the local machine registry, then checks that a fixed pattern
' folder under its conf subfolder contains both sysconf.xml and sysconf_FULL.xml. Only when every
' check passes does it open the mode-switching form, passing it the sysconf.xml path. Each failed
' check shows a warning and ends Main without opening the form, and any unexpected exception is
' reported with its message and stack trace. The other two functions are standalone helpers: one
' looks for three running processes by name, and one scans the uninstall registry entries for a
' matching display name.
Imports Microsoft.Win32
Imports System.IO

Module Main

    ''' <summary>
    ''' エントリーポイント
    ''' </summary>
    ''' <param name="CmdArgs"></param>
    ''' <remarks></remarks>
    <STAThread()> _
    Sub Main(ByVal CmdArgs() As String)
        ' One Try covers every check and the form itself, so any failure ends in the critical
        ' message box instead of an unhandled exception.
        Try
            Dim dirPath As String

            '=====================================
            'レジストリ取得(iTERANのインストールフォルダ)
            '=====================================
            dirPath = GetInstallDirFromReg()

            ' GetInstallDirFromReg returns an empty string both when the value is missing and when
            ' the registry read throws, so this single test covers every lookup failure.
            If dirPath = String.Empty Then
                MsgBox("quateRen/AEインストールフォルダが認識できません。",
                    MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "インストールチェック")
                Exit Sub
            End If

            '=====================================
            'パターンチェック（９９４５０００００００１）
            '=====================================
            Dim SchemaPath As String = System.IO.Path.Combine(System.IO.Path.Combine(dirPath, "conf"), "9945000000001")

            ' The folder is conf\9945000000001 under the install directory, so an install
            ' directory of C:\App gives C:\App\conf\9945000000001, and frmMain later places its
            ' mode file inside this same folder.
            If Not Directory.Exists(SchemaPath) Then
                MsgBox("サンプル商事様パターンファイルが登録されていません。",
                MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "パターンファイル登録チェック")
                Exit Sub
            End If

            '=====================================
            '対象ファイルチェック（sysconf.xml）
            '【SysConf.xml】起動時に読み込まれるXML
            '【SysConf_FULL.xml】フルver用のXML
            '=====================================
            '読込ファイル
            Dim sysconf As String = Path.Combine(SchemaPath, "sysconf.xml")
            ' This is the path handed to frmMain, which reads it into a DataSet and derives the
            ' mode file location from its parent folder.
            If Not File.Exists(sysconf) Then
                '読込ファイル有無チェック
                MsgBox("システム設定ファイル[sysconf.xml]が存在しません。",
                       MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "システム設定ファイルチェック")
                Exit Sub
            End If

            'フルファイル
            If Not File.Exists(Path.Combine(SchemaPath, "sysconf_FULL.xml")) Then
                'フルファイル有無チェック
                MsgBox("システム設定ファイル[sysconf_FULL.xml]が存在しません。",
                       MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "システム設定ファイルチェック")
                Exit Sub
            End If

            '=====================================
            'メイン画面表示
            '=====================================
            Dim main As New frmMain(sysconf)
            ' ShowDialog blocks until the form closes, so Main returns and the application ends
            ' once the user leaves the form.
            main.ShowDialog()

        Catch ex As Exception
            MsgBox("致命的なエラーが発生しました。" & vbCrLf &
                    ex.Message & vbCrLf &
                    ex.StackTrace, MsgBoxStyle.Critical, "起動エラー")
        End Try

    End Sub

    ''' <summary>
    ''' プロセスチェック
    ''' </summary>
    ''' <returns>True：起動中　False:起動中なし</returns>
    ''' <remarks></remarks>
    Private Function checkProcess() As Boolean
        ' Each check shows a warning and returns False as soon as a process with that name is
        ' running, and True is returned only when none of the three names has a process.
        Try
            Dim returnValue As String = String.Empty

            '=====================================================
            'iTERAN起動中チェック
            '=====================================================
            If Process.GetProcessesByName("IT1iteran").Length >= 1 Then
                MsgBox("iTERAN起動中です。" & vbCrLf &
                       "iTERANを閉じてから実行してください。",
                       MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "プロセスチェック")
                Return False
            End If

            '=====================================================
            'quateRen/AE起動中チェック
            '=====================================================
            If Process.GetProcessesByName("IT2iteran").Length >= 1 Then
                MsgBox("quateRen/AE起動中です。" & vbCrLf &
                       "quateRen/AEを閉じてから実行してください。",
                       MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "プロセスチェック")
                Return False
            End If

            '=====================================================
            'iTERANスケジューラ起動中チェック
            '=====================================================
            If Process.GetProcessesByName("SelsaLia").Length >= 1 Then
                MsgBox("iTERANスケジューラ起動中です。" & vbCrLf &
                                       "iTERANスケジューラを閉じてから実行してください。",
                                       MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "プロセスチェック")
                Return False
            End If

            Return True
        Catch ex As Exception
            ' If the process list cannot be read, the user decides: Yes treats the check as
            ' passed, and No executes End, which terminates the whole application at once instead
            ' of returning.
            If MsgBox("起動プロセスが正常に取得できませんでした" & vbCrLf &
                   "処理を続行しますか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "プロセスチェック") = MsgBoxResult.Yes Then
                Return True
            Else
                End
            End If
        End Try
    End Function

    ''' <summary>
    ''' iTERANのインストールチェック
    ''' </summary>
    ''' <returns>True：インストールされている　False：インストールされていない</returns>
    ''' <remarks></remarks>
    Public Function checkiTERANInstall() As Boolean
        Try
            ' Every program registered for uninstall has a subkey here, and the loop below scans
            ' them for one whose DisplayName matches.
            Const UNINSTAL_REG_KEY As String = "Software\Microsoft\Windows\CurrentVersion\Uninstall"
            ' レジストリキーを開く
            Using regKey As RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(
                                            UNINSTAL_REG_KEY, False)

                ' The full-width slash is part of the compared text, so an entry spelled with an
                ' ordinary slash does not match.
                Dim DISPLAY_NAME_SET As String = "quateRen／AE"

                ' DisplayNameキーの値を取得
                'サブキー名の配列を取得
                For Each subKeyName As String In regKey.GetSubKeyNames()
                    ' Each entry is opened read-only. Entries with no DisplayName value, or that cannot
                    ' be read, are skipped.
                    Dim DisplayName As String = Nothing
                    Try
                        ' When a subkey cannot be opened, OpenSubKey yields Nothing and GetValue
                        ' throws. The empty Catch then leaves DisplayName as Nothing, so that
                        ' entry is skipped.
                        Using subKey As RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(
                                                            UNINSTAL_REG_KEY & Path.DirectorySeparatorChar & subKeyName, False)
                            DisplayName = CType(subKey.GetValue("DisplayName"), String)
                        End Using
                    Catch
                    End Try
                    'DisplayNameの値は登録されているか？
                    If DisplayName IsNot Nothing Then
                        If DisplayName = DISPLAY_NAME_SET Then
                            Return True
                        End If
                    End If
                Next
            End Using

            ' Reached when no entry matches. If the uninstall key itself cannot be opened,
            ' GetSubKeyNames throws and the outer Catch also returns False.
            Return False

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' レジストリからiTERANインストールフォルダ定義
    ''' </summary>
    ''' <returns>インストールフォルダパス</returns>
    ''' <remarks></remarks>
    Public Function GetInstallDirFromReg() As String
        Try
            Const QUATEREN_REG_KEY As String = "SOFTWARE\FIP\QUATEREN"
            ' OpenSubKey returns Nothing when the key is absent, so regKey.GetValue throws and the
            ' Catch turns that case into an empty string as well.
            Using regKey As RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(QUATEREN_REG_KEY, False)

                'iTERANインストールフォルダ
                Dim DefaultInstallDir As String = CType(regKey.GetValue("INSTALL_DIR"), String)

                ' A missing INSTALL_DIR value comes back as Nothing, and converting it to
                ' String.Empty keeps the caller's single empty-string test valid.
                If DefaultInstallDir Is Nothing Then
                    DefaultInstallDir = String.Empty
                End If

                Return DefaultInstallDir
            End Using
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function
End Module
