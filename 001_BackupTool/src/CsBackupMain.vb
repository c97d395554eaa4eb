''' <summary>
''' Starts the backup tool: it reads the first command-line argument, resolves the application
''' folders into shared Common settings, and checks that the database folder and history database
''' exist and are usable. It then reads the backup mode and work folder from Backuptool.xml,
''' creating that file if it is missing. With no arguments it runs an automatic backup if the mode
''' is nonzero. With argument 1 or 7 it opens the backup form. Every error ends in a message box
''' rather than an unhandled exception.
''' </summary>
Public Class CsBackupMain

    <STAThread()> _
    Public Shared Sub Main(ByVal CmdArgs() As String)
        Try
            Dim CmdCount As Integer = CmdArgs.Length
            Dim CmdValue As Integer = 0
            ' Only the first argument is examined: a numeric value is parsed, and anything else
            ' leaves CmdValue at 0, which later opens no form while still counting as an argument.
            For Each CmdArg As String In CmdArgs
                If IsNumeric(CmdArg) Then
                    CmdValue = Integer.Parse(CmdArg)
                    Exit For
                Else
                    CmdValue = 0
                    Exit For
                End If
            Next
            Common.DirSep = System.IO.Path.DirectorySeparatorChar
            Common.AppPath = System.Reflection.Assembly.GetCallingAssembly.Location
            Common.AppPath = System.IO.Directory.GetParent(Common.AppPath).FullName
            ' Strips a trailing build folder, so a location such as C:\App\bin\Debug gives
            ' LastIndexOf = 7 and Mid keeps the first 6 characters, C:\App, dropping the separator
            ' before bin.
            If Common.AppPath.LastIndexOf("bin") > 0 Then
                Common.AppPath = Mid(Common.AppPath, 1, Common.AppPath.LastIndexOf("bin") - 1)
            End If
            Common.MDB_DIR_PATH = IO.Path.Combine(Common.AppPath, "mdb")
            Common.CONF_DIR_PATH = IO.Path.Combine(Common.AppPath, "conf")
            Common.SETTINGS_DIR_PATH = IO.Path.Combine(IO.Path.Combine(Common.AppPath, "PRIVANOLiteNeo"), "Settings")
            Common.RPT_DIR_PATH = IO.Path.Combine(Common.AppPath, "rpt")
            Common.XSD_DIR_PATH = IO.Path.Combine(Common.AppPath, "xsd")
            Common.HISTORY_PATH = IO.Path.Combine(Common.MDB_DIR_PATH, "IT2history.mdb")
            Common.CERT_DIR_PATH = IO.Path.Combine(IO.Path.Combine(Common.AppPath, "PRIVANOLiteNeo"), "Cert")
            If Not IO.Directory.Exists(Common.MDB_DIR_PATH) Then
                MsgBox("データベースがありません" & ControlChars.CrLf & "起動を中止します", MsgBoxStyle.Critical, "バックアップツール起動中止")
                Exit Sub
            End If
            If Not IO.File.Exists(Common.HISTORY_PATH) Then
                MsgBox("履歴データベース[" & "IT2history.mdb" & "]がありません" & ControlChars.CrLf & "起動を中止します", MsgBoxStyle.Critical, "バックアップツール起動中止")
                Exit Sub
            ElseIf Not Common.ConfirmFileReadOnly(Common.HISTORY_PATH) Then
                MsgBox("履歴データベース[" & "IT2history.mdb" & "]は読み取り専用です", _
                       MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "データベースエラー")
                Exit Sub
            End If

            ' XMLの存在チェック
            Dim BackupToolXml As String = IO.Path.Combine(Common.CONF_DIR_PATH, "Backuptool.xml")
            If Not IO.File.Exists(BackupToolXml) Then
                Common.CreateXMLFile()
            End If

            ' XMLからのパラメータ読込み
            Dim BKMode As String = Common.readXML(BackupToolXml, "Setting", "Used")

            ' An empty Used setting is treated as mode 0; a non-numeric value makes Integer.Parse
            ' throw, and that error is shown by the outer handler.
            If BKMode = String.Empty Then
                BKMode = "0"
            End If

            Common.BK_MODE = Integer.Parse(BKMode)
            Common.BK_FOLDER = Common.readXML(BackupToolXml, "Setting", "WkDir")

            Common.BackupPath = IO.Path.Combine(Common.AppPath, Common.BK_FOLDER)

            If CmdCount = 0 Then
                ' コマンドライン引数が０のとき
                If Common.BK_MODE = 0 Then
                    Exit Sub
                End If

                Dim bk As New CsAutoBackup
                ' Only a result of 9 is reported here; a result of 0, meaning no files to back up,
                ' passes silently.
                If bk.Backup(Common.BackupPath, True) = 9 Then
                    MsgBox(Common.ShowErrMsg("自動ﾊﾞｯｸｱｯﾌﾟに失敗しました", "CsAutoBackup.Backup", "CsBackupMain.Main"), MsgBoxStyle.Critical, "自動バックアップエラー")
                End If
            Else
                If CmdValue = 1 Then
                    ' バックアップツール ４画面版
                    Dim BackupApp As New FrmV7BackupMain
                    ' The form is disposed only when the dialog returns OK; other results leave it
                    ' to the garbage collector.
                    If BackupApp.ShowDialog = DialogResult.OK Then
                        BackupApp.Dispose()
                        BackupApp = Nothing
                    End If
                ElseIf CmdValue = 7 Then
                    ' バックアップツール ２画面版
                    Dim BackupApp As New FrmV7BackupMain
                    If BackupApp.ShowDialog = DialogResult.OK Then
                        BackupApp.Dispose()
                        BackupApp = Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Critical, "バックアップツールエラー")
        End Try
    End Sub

End Class
