' Program entry point. It resolves the install folder, fills the shared path fields in Common,
' checks that the history database exists and is writable, and creates the settings XML if it is
' missing. With no arguments it runs an automatic backup, but only when the Used setting is on.
' With an argument it opens one of two backup forms, chosen by the number 1 or 7.
Imports WeldeVio.clsCheckPointXml

Public Class CsBackupMain

    <STAThread()> _
    Shared Sub Main(ByVal CmdArgs() As String)

        Dim argCount As Integer '引数個数
        Dim argVersion As Integer '引数バージョン
        '渡された値を判定
        Try
            '引数が設定されているか?
            argCount = CmdArgs.Length

            ' Only the first argument is looked at: a numeric one becomes the mode, and anything
            ' else gives 0, which opens no form.
            Dim tempArgVersion As Integer = 0
            For Each Args As String In CmdArgs
                If IsNumeric(Args) Then
                    ' IsNumeric accepts forms such as "1.5" that Integer.Parse rejects; that
                    ' exception ends in the outer handler as a message box.
                    tempArgVersion = Integer.Parse(Args)
                    Exit For
                Else
                    tempArgVersion = 0
                    Exit For
                End If
            Next Args
            'バージョン処理
            argVersion = tempArgVersion

            ' インストール位置を取得する
            Common.DirSep = System.IO.Path.DirectorySeparatorChar
            ' The path of the running assembly is reduced to its folder, and a trailing bin folder
            ' is then cut off to get the install root.
            Common.AppPath = System.Reflection.Assembly.GetCallingAssembly.Location

            Common.AppPath = System.IO.Directory.GetParent(Common.AppPath).FullName

            If Common.AppPath.LastIndexOf("bin") > 0 Then
                ' For "X:\Tool\bin\Release", "bin" is at index 8, so Mid keeps the first 7
                ' characters, "X:\Tool", dropping the separator before bin.
                Common.AppPath = Mid(Common.AppPath, 1, Common.AppPath.LastIndexOf("bin") - 1)
            End If

            ' ディレクトリパス設定
            Common.MDB_DIR_PATH = System.IO.Path.Combine(Common.AppPath, Common.MDB_DIR)
            Common.CONF_DIR_PATH = System.IO.Path.Combine(Common.AppPath, Common.CONF_DIR)
            Common.SETTINGS_DIR_PATH = System.IO.Path.Combine(System.IO.Path.Combine(Common.AppPath, ACMSLITENEO_DIR), SETTINGS_DIR)
            Common.RPT_DIR_PATH = System.IO.Path.Combine(Common.AppPath, Common.RPT_DIR)
            Common.XSD_DIR_PATH = System.IO.Path.Combine(Common.AppPath, Common.XSD_DIR)

            ' パス設定
            Common.HISTORY_PATH = System.IO.Path.Combine(Common.MDB_DIR_PATH, HISTORY_FILE)

            'データベースが存在するか?
            If (IO.Directory.Exists(MDB_DIR_PATH) = False) Then
                ' These checks run in order, and each stops the program with a message: the mdb
                ' folder, then the history file, then its read-only flag.
                MsgBox("データベースがありません" & vbCrLf & "起動を中止します", MsgBoxStyle.Critical, "バックアップツール起動中止")
                Exit Sub
            End If
            '履歴データベースが存在しているか?
            If IO.File.Exists(Common.HISTORY_PATH) = False Then
                MsgBox("履歴データベース" & "[" & Common.HISTORY_FILE & "]" & "がありません" & vbCrLf & "起動を中止します", MsgBoxStyle.Critical, "バックアップツール起動中止")
                Exit Sub
            End If

            '履歴データベースが読み取り専用でないか?
            If ConfirmFileReadOnly(Common.HISTORY_PATH) = False Then
                MsgBox("履歴データベース" & "[" & Common.HISTORY_FILE & "]" & "は読み取り専用です", MsgBoxStyle.Critical, "データベースエラー")
                Exit Sub
            End If

            '設定用のxmlが存在しているか？
            Dim settingXmlPath As String = System.IO.Path.Combine(Common.CONF_DIR_PATH, BACKUP_XML)
            ' A missing settings file is recreated with automatic backup off, so a first run
            ' without arguments exits quietly.
            If IO.File.Exists(settingXmlPath) = False Then
                CreateXMLFile()
            End If

            '自動バックアップON/OFF
            Dim strBkMode As String = Common.readXML(settingXmlPath, SETTING_TABLE, USE_KEY)
            If strBkMode = String.Empty Then
                strBkMode = "0"
            End If
            ' An empty Used value counts as 0; a non-numeric value makes Integer.Parse throw,
            ' which is handled by the outer catch.
            Common.BK_MODE = Integer.Parse(strBkMode)
            'バックアップフォルダ名
            Common.BK_FOLDER = Common.readXML(settingXmlPath, SETTING_TABLE, DIR_KEY)

            ' バックアップパス
            Common.BackupPath = System.IO.Path.Combine(Common.AppPath, Common.BK_FOLDER)

            ' No arguments means the automatic path; BK_MODE 0 ends the program here without doing
            ' anything.
            If argCount = 0 Then
                '自動バックアップ判定処理
                '0:非使用、1:使用
                If Common.BK_MODE = 0 Then
                    Exit Sub
                End If
                Dim b As New BackupTool.CsAutoBackup
                ' Only the return code 9 is reported; 0 (nothing to back up) and 1 end without a
                ' message, and exceptions go to the outer catch.
                If b.Backup(BackupPath, True) = 9 Then
                    MsgBox(ShowErrMsg("自動ﾊﾞｯｸｱｯﾌﾟに失敗しました", _
                                    "CsAutoBackup.Backup", _
                                    "CsBackupMain.Main"), MsgBoxStyle.Critical, "自動バックアップエラー")
                End If
            Else
                ' Values other than 1 and 7 open nothing, and the program simply ends.
                If argVersion = 1 Then
                    Dim frm As New frmBackupMain
                    If frm.ShowDialog = DialogResult.OK Then
                        frm.Dispose()
                        frm = Nothing
                    End If
                ElseIf argVersion = 7 Then
                    Dim frm As New FrmV7BackupMain
                    If frm.ShowDialog = DialogResult.OK Then
                        frm.Dispose()
                        frm = Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message.ToString, MsgBoxStyle.Critical, "バックアップツールエラー")
        End Try
    End Sub
End Class
