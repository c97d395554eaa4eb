' Startup sequence for the data deletion tool: Main runs a fixed chain of checks and dialogs and
' opens the main form only if each one passes. It first checks administrator rights, then that a
' matching installed program is registered, then that none of the listed processes are running.
' Next it sets Common.INSTALL_DIR from the registry path, else from the default Program Files
' folder, else through the selection dialog. A password dialog follows. A failed check or a Cancel
' ends Main early, and any exception is shown with its stack trace.
Imports Microsoft.Win32
Imports System.IO

Public Class clsMain
    Public Shared Sub Main()
        Try
            Dim ws As clsWork = New clsWork
            Dim quateRen20InstallPath As String = String.Empty
            Dim hasError As Boolean = False

            'WINDOWSログインユーザに管理者権限があるか
            If Not ws.LoginAuthority Then
                MsgBox("管理者権限のないユーザで実行されました" & vbCrLf & "管理者権限のあるユーザで実行してください", MsgBoxStyle.Exclamation, "受注データ削除ツール")
                Exit Sub
            End If

            ' quateRen、quateRen/AEがインストールされていない場合
            If ws.GetiTERANInstallCount = 0 Then
                MsgBox("quateRen、quateRen/AEがインストールされていません。", MsgBoxStyle.Exclamation, "受注データ削除ツール")
                Exit Sub
            End If

            ' Iterlink起動プロセス確認
            Dim errMsg As String = String.Empty
            If Not ws.checkSetUpProgramProcess(errMsg) Then
                MsgBox(errMsg, MsgBoxStyle.Exclamation, "受注データ削除ツール")
                Exit Sub
            End If

            Dim fis As frmInstallDirSelect

            '2021/0/24 V2.1.0対応↓↓↓
            'インストールディレクトリの取得(レジストリから)
            quateRen20InstallPath = ws.GetInstallDirFromReg()
            If Not quateRen20InstallPath.Equals(String.Empty) Then
                ' The registry path is accepted only if it holds the conf subfolder with this
                ' fixed name. If the path exists but lacks that folder, Main exits without trying
                ' the default path.
                If IO.Directory.Exists(IO.Path.Combine(IO.Path.Combine(quateRen20InstallPath, "conf"), "4560198300505")) = True Then
                    Common.INSTALL_DIR = quateRen20InstallPath
                    ' hasError set to True here means INSTALL_DIR has been assigned, so both later
                    ' fallback blocks are skipped.
                    hasError = True
                Else
                    MsgBox("インストールフォルダ[" & quateRen20InstallPath & "]にはコープ九州物流EDIのパターンファイルが登録されていません。", MsgBoxStyle.Exclamation, "パターンファイル登録チェック")
                    Exit Sub
                End If
            End If

            'インストールフォルダの取得(既定のインストールフォルダ)
            If hasError = False Then
                ' This is the fallback when the registry gave no path. If this folder does not
                ' exist, no message is shown and the selection dialog is used instead.
                quateRen20InstallPath = Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles), "quateRen")
                If IO.Directory.Exists(quateRen20InstallPath) Then
                    If Directory.Exists(Path.Combine(Path.Combine(quateRen20InstallPath, "conf"), "4560198300505")) = True Then
                        Common.INSTALL_DIR = quateRen20InstallPath
                        hasError = True
                    Else
                        MsgBox("インストールフォルダ[" & quateRen20InstallPath & "]にはコープ九州物流EDIのパターンファイルが登録されていません。", MsgBoxStyle.Exclamation, "パターンファイル登録チェック")
                        Exit Sub
                    End If
                End If
            End If

            'インストール先選択
            If hasError = False Then
                fis = New frmInstallDirSelect()
                fis.ShowDialog()
                ' Only Cancel stops here; any other dialog result goes on to the password step.
                If fis.DialogResult = DialogResult.Cancel Then
                    Exit Sub
                End If
            End If
            '2021/0/24 V2.1.0対応↑↑↑

            '管理者パスワード入力
            Dim pwd As frmPassword = New frmPassword()
            pwd.ShowDialog()
            If pwd.DialogResult = DialogResult.Cancel Then
                Exit Sub
            End If

            'メイン画面
            Dim MainForm As frmMain = New frmMain()
            MainForm.ShowDialog()
        Catch ex As Exception
            ' Exceptions from any step end here in one message box, including the wrapped
            ' exception that LoginAuthority rethrows.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "受注データ削除ツール")
        End Try
    End Sub
End Class
