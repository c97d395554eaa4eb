' Environment checks used by the startup sequence in clsMain. They test administrator membership,
' read the install directory and install count from HKEY_LOCAL_MACHINE, and scan for running
' processes that must be closed first. The functions share no state and can be called in any
' order. The registry readers swallow errors and return an empty string or zero. The role check
' rethrows with details, and the process check may ask the user or end the program.
Imports Microsoft.Win32

Public Class clsWork
#Region "public"

    ''' <summary>
    ''' WINDOWSログインユーザに管理者権限があるか
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LoginAuthority() As Boolean
        Try
            ' Without this policy, Thread.CurrentPrincipal is not a WindowsPrincipal and the CType
            ' below would throw, so this call must run before the principal is read.
            AppDomain.CurrentDomain.SetPrincipalPolicy(System.Security.Principal.PrincipalPolicy.WindowsPrincipal)
            Dim loginUserPrincipal As System.Security.Principal.WindowsPrincipal
            loginUserPrincipal = CType(System.Threading.Thread.CurrentPrincipal, System.Security.Principal.WindowsPrincipal)
            ' Under UAC, a non-elevated token of an administrator account reports False, so the
            ' tool in effect has to run elevated.
            Return loginUserPrincipal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)
        Catch ex As Exception
            Throw New Exception("管理者権限確認エラー: LoginAuthority" & vbCrLf & ex.Message.ToString & vbCrLf & ex.StackTrace.ToString)
        End Try
    End Function

    '2021/0/24 V2.1.0対応↓↓↓
    'レジストリからインストールディレクトリの取得
    Public Function GetInstallDirFromReg() As String
        Try

            Dim regPath As String = "SOFTWARE\EVRIFEN\QUATEREN"
            ' The key is opened read-only. If it is absent, rk is Nothing and GetValue throws; the
            ' Catch turns that into String.Empty, the same result as a missing INSTALL_DIR value.
            Using rk As RegistryKey = Registry.LocalMachine.OpenSubKey(regPath, False)
                Dim result As String = CStr(rk.GetValue("INSTALL_DIR"))
                If result Is Nothing Then
                    result = String.Empty
                End If
                Return result
            End Using
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function
    '2021/0/24 V2.1.0対応↑↑↑

    ''quateRen、quateRen/AEのインストール数を返す
    Public Function GetiTERANInstallCount() As Integer
        Try
            Dim regPath As String = "Software\Microsoft\Windows\CurrentVersion\Uninstall"
            Using rk As RegistryKey = Registry.LocalMachine.OpenSubKey(regPath, False)
                Dim retVal As Integer = 0

                ' Only exact DisplayName matches are counted, and the second name uses a full-width
                ' slash. Subkeys with no DisplayName, or that cannot be read, are skipped. A missing
                ' Uninstall key returns 0, which Main reports as not installed.
                For Each skName As String In rk.GetSubKeyNames
                    Try
                        Using sk As RegistryKey = Registry.LocalMachine.OpenSubKey(regPath & System.IO.Path.DirectorySeparatorChar & skName, False)
                            Dim strDisplayName As String = CStr(sk.GetValue("DisplayName"))
                            If strDisplayName Is Nothing = False Then
                                ' For example, two uninstall entries with matching names give 2.
                                ' Main only tests for 0, so any positive count passes.
                                If strDisplayName = "quateRen" OrElse strDisplayName = "quateRen／AE" Then
                                    retVal += 1
                                End If
                            End If
                        End Using
                    Catch
                    End Try
                Next skName

                Return retVal
            End Using
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Iterlink起動プロセス確認
    ''' </summary>
    ''' <param name="errMsg"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' quateRen.exe
    ''' IT1iteran.exe
    ''' IT2iteran.exe
    ''' ITTMR.exe
    ''' SelsaLia.exe
    ''' </remarks>
    Public Function checkSetUpProgramProcess(ByRef errMsg As String) As Boolean
        Try
            Dim processName As String = String.Empty
            ' The names carry no .exe extension because GetProcessesByName matches the process
            ' name only. Array order decides which name is reported when several are running.
            Dim processArr As String() = {"quateRen",
                "IT1iteran",
                "IT2iteran",
                "ITTMR",
                "SelsaLia"}
            For Each processName In processArr
                If System.Diagnostics.Process.GetProcessesByName(processName).Length >= 1 Then
                    ' errMsg is assigned only on this path; when True is returned it keeps
                    ' whatever the caller passed in.
                    errMsg = processName & "が起動しています。" & vbCrLf & processName & "を終了してください。"
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            ' If the process list cannot be read, the user decides. Yes treats the check as
            ' passed, while No ends the whole application at once through End, so the caller never
            ' gets False from this branch.
            Dim btn As MsgBoxResult = MsgBox("起動プロセスが正常に取得できませんでした" & vbCrLf & "処理を続行しますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "受注データ削除ツール")
            If btn = MsgBoxResult.Yes Then
                Return True
            Else
                End
            End If
        End Try
    End Function


#End Region

#Region "private"
#End Region

End Class
