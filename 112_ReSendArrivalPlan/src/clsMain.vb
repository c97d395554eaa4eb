' Starts the arrival-plan resend tool by running a fixed chain of checks and stopping at the first
' one that fails: administrator rights, OS version, the target application being installed, and
' none of its processes running. It then resolves the application's install folder into
' Common.INSTALL_DIR. It tries the registry path first, then the default Program Files folder,
' then asks the user through frmInstallDirSelect. Only once a folder is settled does it show the
' password form and, if that is not cancelled, the main form, so both forms can rely on
' Common.INSTALL_DIR being set.
Option Explicit On 

Imports System
Imports System.IO
Imports Microsoft.Win32
Imports System.Security.Principal

''' <summary>
''' エントリークラス
''' </summary>
''' <remarks></remarks>
Public Class clsMain

    ''' <summary>
    ''' メイン処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub Main()

        ' Any exception from the checks or the forms lands in the single Catch below, which
        ' reports it and lets Main return, ending the tool.
        Try
            Dim checker As clsWork = New clsWork()
            Dim quateRenInstallDir As String = String.Empty
            Dim osVersion As Integer = 0
            ' Becomes True once Common.INSTALL_DIR has been set from a folder holding conf\10000
            ' or conf\10001; it decides whether the fallback steps still run.
            Dim isSetting As Boolean = False

            '管理者権限を持っていない場合、処理を終了する
            If checker.LoginAuthority() = False Then
                MsgBox("管理者権限のないユーザで実行されました" & vbNewLine & _
                       "管理者権限のあるユーザで実行してください", MsgBoxStyle.Exclamation, "入荷予定再送信ツール")
                Exit Sub
            End If

            'OSチェック
            osVersion = checker.OSCheck()
            ' OSCheck returns 0 for version 5.0 and 9 when the version is not recognised or cannot
            ' be read; 1 and -1 fall through to Case Else and are allowed.
            Select Case osVersion

                Case 0
                    'Windows 2000
                    MsgBox("ご利用のOSはWindows 2000のため、当ツールは利用できません。", MsgBoxStyle.Exclamation, "入荷予定再送信ツール")
                    Exit Sub

                Case 9
                    'OSが取得できなかった時
                    MsgBox("ご利用のOSはサポートされていないため、当ツールは利用できません。", MsgBoxStyle.Exclamation, "入荷予定再送信ツール")
                    Exit Sub

                ' The install and running-process checks run only in this branch. Every later step
                ' relies on quateRen being installed and not running.
                Case Else
                    'iTERANがインストールされているかチェックする
                    If checker.GetiTERANInstallCount() = 0 Then
                        MsgBox("quateRen、quateRen/AEがインストールされていません。", MsgBoxStyle.Exclamation, "入荷予定再送信ツール")
                        Exit Sub
                    End If

                    'iTERAN使用中（プロセスが存在していないか）チェック
                    Dim errMsg As String = String.Empty
                    If checker.checkSetUpProgramProcess(errMsg) = False Then
                        MsgBox(errMsg, MsgBoxStyle.Exclamation, "入荷予定再送信ツール")
                        Exit Sub
                    End If

            End Select

            'iTERANのインストールフォルダをレジストリから取得する
            quateRenInstallDir = checker.GetInstallDirFromReg()
            'レジストリから取得したフォルダが空文字でない場合
            If quateRenInstallDir.Equals(String.Empty) = False Then

                'レジストリから取得したフォルダに処理対象のパターンファイルがある時
                If System.IO.Directory.Exists(System.IO.Path.Combine(System.IO.Path.Combine(quateRenInstallDir, "conf"), "10000")) Then
                    Common.INSTALL_DIR = quateRenInstallDir
                    isSetting = True
                End If

                ' Either pattern folder is enough; when both exist the same folder is simply
                ' assigned twice.
                If System.IO.Directory.Exists(System.IO.Path.Combine(System.IO.Path.Combine(quateRenInstallDir, "conf"), "10001")) Then
                    Common.INSTALL_DIR = quateRenInstallDir
                    isSetting = True
                End If
            End If

            'プログラムフォルダ（"C:\Program Files")に処理対象のパターンファイルがある時
            If isSetting = False Then
                ' Tried only when the registry gave no folder or that folder has neither pattern
                ' folder; a 32-bit process on a 64-bit OS gets the x86 Program Files path here.
                Dim defIntallDir As String = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles), "quateRen")

                If System.IO.Directory.Exists(defIntallDir) Then
                    If System.IO.Directory.Exists(System.IO.Path.Combine(System.IO.Path.Combine(defIntallDir, "conf"), "10000")) Then
                        Common.INSTALL_DIR = defIntallDir
                        isSetting = True
                    End If

                    If System.IO.Directory.Exists(System.IO.Path.Combine(System.IO.Path.Combine(defIntallDir, "conf"), "10001")) Then
                        Common.INSTALL_DIR = defIntallDir
                        isSetting = True
                    End If

                End If
            End If

            'どこからもパターンファイルが認識できなかった時、ユーザーにフォルダを指定させる画面を表示する
            If isSetting = False Then
                ' On OK the dialog has already stored the chosen folder in Common.INSTALL_DIR, so
                ' nothing is read back from it here.
                Dim openFormInstallDir As New frmInstallDirSelect()
                openFormInstallDir.ShowDialog()

                'ユーザーが選択中止したら、終了
                If openFormInstallDir.DialogResult = DialogResult.Cancel Then
                    Exit Sub
                End If
            End If

            'ロギング処理にパスワードが必要なため、パスワード入力画面を表示
            Dim openFromPass As New frmPassword()
            openFromPass.ShowDialog()

            'パスワードの入力を中止されたら処理を終了
            If openFromPass.DialogResult = DialogResult.Cancel Then
                Exit Sub
            End If

            'メイン画面を表示
            Dim openFromMain As New frmMain()
            openFromMain.ShowDialog()

        Catch ex As Exception
            ' The tool stops after this message; nothing is retried or rethrown.
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, "入荷予定再送信ツール")
        End Try

    End Sub

End Class
