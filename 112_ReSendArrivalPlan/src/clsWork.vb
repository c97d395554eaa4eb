' Holds the environment checks that Main calls in order before any form is shown: administrator
' role, OS version, whether the target application is registered as installed, whether any of its
' processes is running, and where it is installed. Each check reads only Windows state and keeps
' no fields, so one instance serves all the calls. These states are the current principal,
' Environment.OSVersion, HKLM registry keys and the process list. Most checks turn a failure into
' a neutral result (0, 9 or an empty string) instead of throwing, while LoginAuthority rethrows
' with its own name added.
Option Explicit On 

Imports System
Imports System.Data
Imports System.IO
Imports Microsoft.Win32
Imports System.Security.Principal
Imports System.Threading

Public Class clsWork

    ''' <summary>
    ''' 管理者権限確認関数
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LoginAuthority() As Boolean
        Try
            '管理者権限確認
            AppDomain.CurrentDomain.SetPrincipalPolicy(PrincipalPolicy.WindowsPrincipal)

            Dim principal As WindowsPrincipal = CType(Thread.CurrentPrincipal, WindowsPrincipal)
            ' This checks the token the process runs with, so under UAC a non-elevated start
            ' usually gives False even for a member of Administrators.
            Return principal.IsInRole(WindowsBuiltInRole.Administrator)
        Catch ex As Exception
            ' The new message carries the method name and the original stack trace, and Main's
            ' Catch shows it to the user.
            Throw New Exception("管理者権限確認エラー: LoginAuthority" + vbNewLine + ex.Message.ToString + vbNewLine + ex.StackTrace.ToString)
        End Try
    End Function

    ''' <summary>
    ''' レジストリからiTERANがインストールされているフォルダを取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetInstallDirFromReg() As String

        Try
            Dim regSubKey As String = "SOFTWARE\FIP\QUATEREN"
            ' OpenSubKey returns Nothing when the key is absent; GetValue on Nothing then throws
            ' and the Catch turns it into an empty string, as it does for a value that cannot be
            ' converted to String.
            Using regkey As RegistryKey = Registry.LocalMachine.OpenSubKey(regSubKey, False)

                'レジストリからiTERANのインストールフォルダを取得
                Dim installDir As String = CType(regkey.GetValue("INSTALL_DIR"), String)

                'インストールフォルダが取得できなかった場合は空文字を返す（レジストリの登録が無かった等）
                If installDir Is Nothing Then
                    installDir = String.Empty
                End If

                Return installDir
            End Using

        Catch ex As Exception
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' OSチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function OSCheck() As Integer
        Try
            Dim osInfo As OperatingSystem = Environment.OSVersion
            If osInfo.Platform = PlatformID.Win32NT _
                    AndAlso 5 = osInfo.Version.Major Then
                ' Worked example: 5.0 returns 0 and 5.1 returns 1, while any other 5.x such as 5.2
                ' falls past this Select.
                Select Case osInfo.Version.Minor
                    Case 0
                        'Windows 2000
                        Return 0
                    Case 1
                        'Windows XP
                        Return 1
                End Select
            End If

            'Windows Vista以降
            If osInfo.Platform = PlatformID.Win32NT _
                   AndAlso 6 = osInfo.Version.Major Then
                ' Every 6.x version returns -1, which Main treats as allowed.
                Return -1
            End If

            ' Reached for any platform other than Win32NT and for every major version other than 5
            ' or 6.
            Return 9
        Catch ex As Exception
            Return 9
        End Try
    End Function

    ''' <summary>
    ''' iTERANがインストールされているかの確認
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetiTERANInstallCount() As Integer

        Try
            Dim regSubKey As String = "Software\Microsoft\Windows\CurrentVersion\Uninstall"
            Using regkey As RegistryKey = Registry.LocalMachine.OpenSubKey(regSubKey, False)
                Dim instaledCount As Integer = 0

                ' A missing Uninstall key throws and makes the whole count 0, which Main reads as not
                ' installed. A subkey that cannot be read, or is gone, is skipped.
                Dim keyNames As String() = regkey.GetSubKeyNames()
                For Each keyName As String In keyNames

                    Dim dispName As String = Nothing
                    Try
                        ' Each subkey is reopened by its full path under HKLM;
                        ' DirectorySeparatorChar supplies the backslash the registry path needs on
                        ' Windows.
                        Using nextkey As RegistryKey = Registry.LocalMachine.OpenSubKey(regSubKey + Path.DirectorySeparatorChar + keyName, False)
                            dispName = CType(nextkey.GetValue("DisplayName"), String)
                        End Using
                    Catch
                    End Try

                    'dispNameがnothingの時がある
                    If dispName IsNot Nothing Then
                        'インストールされているプログラム名がiTERANかiTERANAEならば、インストールしている数を増やす
                        If dispName = "quateRen" OrElse dispName = "quateRen／AE" Then
                            instaledCount = instaledCount + 1
                        End If
                    End If

                Next

                Return instaledCount
            End Using

        Catch ex As Exception

            Return 0

        End Try

    End Function


    ''' <summary>
    ''' iTERAN稼動状況の判定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function checkSetUpProgramProcess(ByRef errMsg As String) As Boolean
        Try
            Dim eachProcess As String = String.Empty
            ' Checked in this order, so the first name with at least one running process is the
            ' one named in errMsg; GetProcessesByName takes the name without ".exe".
            Dim processNames As String() = New String(4) {"quateRen", "IT1iteran", "IT2iteran", "ITTMR", "SelsaLia"}

            'プロセス名を一つずつチェックし、起動している場合は処理を中止する
            For Each eachProcess In processNames
                If System.Diagnostics.Process.GetProcessesByName(eachProcess).Length >= 1 Then
                    errMsg = eachProcess & "が起動しています。" & vbCrLf & eachProcess & "を終了してください。"
                    Return False
                End If
            Next

            Return True

        Catch ex As Exception

            '需要変更で確率で"quateRen"が起動して無いのにエラー落ちになるため、
            'メッセージボックスに、「はい、いいえ」を追加し、使い分け
            If MsgBox("起動プロセスが正常に取得できませんでした" & vbCrLf & "処理を続行しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "入荷予定再送信ツール") = MsgBoxResult.Yes Then
                ' Answering Yes treats the check as passed even though the process list could not
                ' be read.
                Return True
            End If

            End

        End Try
    End Function
End Class
