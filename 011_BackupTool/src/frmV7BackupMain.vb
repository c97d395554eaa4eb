' Drives a Windows Forms screen that either saves application data to a folder the user chooses or
' restores it from a backup archive, and also stores the automatic backup mode. A restore first
' checks ProcessManage.xml and stops the related processes, then records a checkpoint and makes a
' pre-restore backup under BackupPath. It then unpacks the chosen archive into a temporary work
' folder and merges its folders over the live data folders, rolling back from the pre-restore
' backup if copying fails. RestoreFileCountCheck must run before that backup, because it picks,
' through two shared fields, the oldest pre-restore file to delete once the new one exists.
#Region " Imports "
Imports System.IO
Imports System.Data
Imports System.ComponentModel
Imports WeldeVio
Imports System.Security.Cryptography
Imports System.Data.OleDb
Imports System.Diagnostics
#End Region

Public Class FrmV7BackupMain

#Region "キャンセル処理"

    ''' <summary>
    ''' Set by RestoreFileCountCheck when BackupPath already holds two or more .fibk files.
    ''' btnEnter_Click deletes DelFilePath only when this is True and a new pre-restore backup was
    ''' actually made.
    ''' </summary>
    Private DelFileFlag As Boolean
    ''' <summary>
    ''' Full path of the oldest .fibk file in BackupPath, ordered by creation time with file name as
    ''' the tie-break. It is meaningful only while DelFileFlag is True.
    ''' </summary>
    Private DelFilePath As String

#End Region

#Region "OnLoad処理"
    ''' <summary>
    ''' The backup list is bound before ScreenSetting runs. Any failure is rethrown with the text
    ''' built by ShowErrMsg rather than shown here.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        '例外処理開始
        Try

            '復元ファイルリスト取得処理
            GetBackupFileList()

            ScreenSetting()

        Catch ex As Exception
            Throw New Exception(ShowErrMsg("フォームオンロードエラー", ex.Message.ToString(), ex.StackTrace.ToString()))
        End Try
    End Sub
#End Region

#Region "実行ボタンクリック処理"
    ''' <summary>
    ''' Every early exit uses Exit Try, which still runs the Finally block, so the wait cursor is
    ''' put back on each path. Restore and escape share this handler, and which branch runs is
    ''' decided only by rdbRestore.
    ''' </summary>
    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        Try

            Dim versionFilePath As String = Path.Combine(CONF_DIR_PATH, "IT2System.xml")
            ' Read before anything is restored so it can be compared with the version after conf
            ' files have been copied back.
            Dim version As String = readXML(versionFilePath, "BASIC_INFO", "VERSION")
            strSystemCount = 0

            '復元選択時
            If rdbRestore.Checked Then

                Dim strRetFilePath As String = String.Empty

                'バックアップファイルからの選択時
                If rdbAutoBackup.Checked Then
                    ' The list holds at least the placeholder row whenever GetBackupFileList
                    ' succeeded, so zero items means the list could not be built.
                    If cmbSelBackupFile.Items.Count = 0 Then
                        MsgBox("復元ファイルが存在しません", MsgBoxStyle.Exclamation, "復元ファイル不在")
                        Exit Try
                    End If

                    ' Index 0 is the blank placeholder row that GetBackupFileList stamps with the
                    ' current time. Under time DESC it sorts first, so index 0 is treated as no
                    ' selection.
                    If cmbSelBackupFile.SelectedIndex = -1 _
                    OrElse cmbSelBackupFile.SelectedIndex = 0 Then
                        MsgBox("復元ファイルが選択されていません", MsgBoxStyle.Exclamation, "復元ファイル未選択")
                        Exit Try
                    End If

                    ' SelectedValue comes from the "val" column, which holds the full path of the
                    ' .ibk file.
                    strRetFilePath = CStr(cmbSelBackupFile.SelectedValue)

                Else
                    '指定ファイル選択時

                    strRetFilePath = txtTargetFile.Text

                    If strRetFilePath.Equals("") OrElse _
                        strRetFilePath.Equals(String.Empty) Then
                        MsgBox("指定ファイルが入力されていません", MsgBoxStyle.Exclamation, "指定ファイル未入力")
                        Exit Try
                    End If

                    If Not File.Exists(strRetFilePath) Then
                        MsgBox("入力されたファイルは存在しません", MsgBoxStyle.Exclamation, "指定ファイル入力エラー")
                        Exit Try
                    End If

                    '新規退避ファイルの復元に対応
                    If Path.GetExtension(strRetFilePath) <> ".ibk" AndAlso _
                       Path.GetExtension(strRetFilePath) <> ".fibk" Then

                        ' Only .ibk archives and .fibk pre-restore backups are accepted as restore
                        ' sources.
                        MsgBox("入力されたファイルはバックアップファイルではありません", MsgBoxStyle.Exclamation, "指定ファイル入力エラー")
                        Exit Try
                    End If

                End If

                '復元処理開始確認
                If MsgBox("復元を実行すると、復元対象データにて選択したデータがバックアップ時のデータに戻ります" & ControlChars.CrLf & _
                          "復元を実行しますか？" & ControlChars.CrLf & _
                          "※復元を実行するとiTERANが自動的に終了します", MsgBoxStyle.YesNo, "復元実行確認") = MsgBoxResult.No Then
                    Exit Try
                End If

                Me.Cursor = Cursors.WaitCursor

                WriteHistory("復元処理開始 : ﾊﾞｰｼﾞｮﾝ " & version)

                'チェックポイント退避
                Dim xml As New ClsCheckPointXml(CONF_DIR_PATH)
                ' The checkpoint is written before any process is stopped or file is touched, and
                ' deleted only after the copy and the ProcessManage.xml update succeed. It
                ' therefore stays on disk if any step in between exits early or throws.
                xml.writeXml("復元処理", "2100")

                '稼動中のプロセスを終了
                If ConfirmProcessXML(1) Then
                    ' IT1iteran and IT2iteran are stopped only when ProcessManage.xml marks
                    ' process 1 or 2 as running. SelsaLia is always stopped, and a name with no
                    ' running process just makes ProssessKill return False.
                    ProssessKill("IT1iteran")
                End If
                If ConfirmProcessXML(2) Then
                    ProssessKill("IT2iteran")
                End If
                ProssessKill("SelsaLia")

                '復元前バックアップファイル数確認
                RestoreFileCountCheck()

                '復元前バックアップ作成
                Dim autoBackup As New CsAutoBackup()
                ' 9 is treated as failure. A 0 result means no pre-restore backup was made.
                Dim bkResult As Integer = autoBackup.Backup(BackupPath, False, True)
                If bkResult = 9 Then
                    MsgBox("復元前バックアップ処理にエラーが発生しました", MsgBoxStyle.Exclamation, "復元前バックアップエラー")
                    WriteHistory("復元処理異常終了 : ﾊﾞｰｼﾞｮﾝ " & version)
                    Exit Try
                End If

                '復元前バックアップが1を超えていた場合、古いファイルを削除
                If DelFileFlag = True AndAlso bkResult <> 0 Then
                    ' The delete happens only after the new backup exists, so older pre-restore
                    ' backups are never all gone at once. Example: with A (Monday) and B (Tuesday)
                    ' on disk and new C made, A is deleted and B and C remain. With bkResult 0
                    ' nothing new exists, so nothing is deleted.
                    File.Delete(DelFilePath)
                End If

                'バックアップ解凍先フォルダパス
                Dim DeCompDir As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "iBkWork")
                '一時フォルダがあるかどうか確認
                If Directory.Exists(DeCompDir) = True Then
                    ' Read-only entries left from an earlier run would make the recursive
                    ' Directory.Delete fail, so those attributes are cleared first.
                    RemoveReadonlyAttribute(DeCompDir)
                    Directory.Delete(DeCompDir, True)
                End If

                ' The work folder is recreated empty so leftovers from an earlier unpack cannot be
                ' copied into the live folders.
                Directory.CreateDirectory(DeCompDir)

                '読み込み対象ファイル読み取り属性確認(ダイアログ未設定の場合処理を抜ける)
                If ConfirmFileReadOnly(strRetFilePath) = False Then
                    ' This check comes after processes are stopped and the pre-restore backup is
                    ' made, so leaving here keeps the checkpoint file in place.
                    MsgBox("選択した復元ファイルは読み取り専用です", MsgBoxStyle.Critical, "復元ファイルエラー")
                    Exit Try
                End If

                'バックアップファイルの解凍
                If DeCompressionFile(DeCompDir, strRetFilePath) = False Then
                    MsgBox("指定されたファイルは解凍できませんでした", MsgBoxStyle.Exclamation, "復元ファイル解凍エラー")
                    Exit Try
                End If

                'ファイルコピー処理
                If Restore(DeCompDir, If(bkResult = 0, String.Empty, autoBackup.MakeFileName)) = False Then
                    ' Restore receives the pre-restore backup name only when one was made
                    ' (bkResult other than 0). With an empty name, a copy error returns False and
                    ' ends here. With a name, a copy error throws after the rollback attempt and
                    ' goes to the Catch below.
                    MsgBox("復元処理に失敗しました", MsgBoxStyle.Exclamation, "復元処理エラー")
                    WriteHistory("復元処理異常終了 : ﾊﾞｰｼﾞｮﾝ " & version)
                    Exit Try
                End If

                'チェックポイント削除
                xml.deleteXml()

                'チェックポイントの書き直し
                xml.writeXml("復元処理", "2100")

                'プロセス管理XMLの書き換え
                EditProcessXML()

                ' Read again because copying the conf folder over CONF_DIR_PATH can replace
                ' IT2System.xml with the backup's copy. Example: if the live file held version A
                ' and the archive's conf folder held B, afterVersion is B and verDiff.xml is
                ' written.
                Dim afterVersion As String = readXML(versionFilePath, "BASIC_INFO", "VERSION")

                WriteHistory("復元処理終了 : ﾊﾞｰｼﾞｮﾝ " & afterVersion)

                'チェックポイント削除
                xml.deleteXml()

                'バージョン違いが存在する場合、違いファイルを作成する
                If version <> afterVersion Then
                    MsgBox("現在のバージョンとバックアップファイルのバージョンが異なっていました" & ControlChars.CrLf & _
                            "正しい状態でご利用するためにはバージョンアップを行う必要があります" & ControlChars.CrLf & _
                           "必ずバージョンアップを行ってください", MsgBoxStyle.Information, "バージョン情報")

                    'バージョン差異ファイル作成
                    CreateVerDiffFile(version, afterVersion)
                End If

                MsgBox("復元の実行が完了しました" & ControlChars.CrLf & _
                       "各種データが正しく復元されたことを確認してください", MsgBoxStyle.OkOnly, "復元完了")

            Else
                '退避処理

                'フォルダパス取得
                Dim escapeDir As String = txtEscapePath.Text

                If escapeDir.Equals(String.Empty) OrElse _
                   escapeDir.Equals("") Then
                    MsgBox("退避先フォルダが入力されていません", MsgBoxStyle.Exclamation, "退避先フォルダ未入力")
                    Exit Try
                End If

                '存在しないフォルダを選択していた場合、新規作成するか選択させる
                If Not Directory.Exists(escapeDir) Then

                    If MsgBox("入力されたフォルダは存在しません" & ControlChars.CrLf & _
                              "作成しますか？", MsgBoxStyle.YesNo, "退避先フォルダ入力エラー") = MsgBoxResult.Yes Then
                        ' The folder is created before the confirmation prompt, so answering No
                        ' there leaves the new empty folder behind.
                        Directory.CreateDirectory(escapeDir)
                    Else
                        Exit Try
                    End If

                End If

                '退避処理開始確認
                If MsgBox("退避処理を行います" & ControlChars.CrLf & _
                              "よろしいですか？", MsgBoxStyle.YesNo, "退避実行確認") = MsgBoxResult.No Then
                    Exit Try
                End If

                Me.Cursor = Cursors.WaitCursor

                WriteHistory("退避処理開始 : ﾊﾞｰｼﾞｮﾝ " & version)

                'チェックポイント退避
                Dim xml As New ClsCheckPointXml(CONF_DIR_PATH)
                ' As in the restore branch, the checkpoint is removed only after a successful
                ' backup.
                xml.writeXml("退避処理", "2001")

                '自動バックアップ処理
                Dim autoBackup As New CsAutoBackup()
                ' Unlike the restore branch, a result of 0 is a failure here, because no file
                ' would exist to name in the success message.
                Dim result As Integer = autoBackup.Backup(escapeDir, False, False)

                If result = 9 Then
                    WriteHistory("退避処理異常終了")
                    Exit Try
                ElseIf result = 0 Then
                    MsgBox("データファイルがありません", MsgBoxStyle.Exclamation, "退避処理エラー")
                    Exit Try
                End If

                WriteHistory("退避処理終了 : ﾊﾞｰｼﾞｮﾝ " & version)

                'チェックポイント削除
                xml.deleteXml()

                'Backuptool.xmlに退避先フォルダを書き込む
                Dim backtoolxmlPath As String = Path.Combine(CONF_DIR_PATH, "Backuptool.xml")
                ' Saved only after the backup succeeds. ScreenSetting reads BackupDir from this
                ' file to prefill txtEscapePath.
                writeXML(backtoolxmlPath, "BackupDir", escapeDir)

                ' The shown name is MakeFileName plus ".ibk", the same extension GetBackupFileList
                ' lists and the restore check accepts.
                MsgBox("指定したフォルダに退避しました" & ControlChars.CrLf & _
                       "ファイル名[" + autoBackup.MakeFileName + ".ibk" + "]", MsgBoxStyle.OkOnly, "退避完了")

            End If

        Catch ex As Exception
            ' The branch is chosen again from rdbRestore, as in the Try body, so the history line
            ' and message match the operation that failed. The checkpoint file is not removed on
            ' this path.
            If rdbRestore.Checked Then
                WriteHistory("復元処理異常終了")
                MsgBox(ShowErrMsg("復元処理に失敗しました", ex.Message.ToString(), ex.StackTrace.ToString()), _
                       MsgBoxStyle.Critical, "自動バックアップ設定保存エラー")

            Else
                WriteHistory("退避処理異常終了")
                MsgBox(ShowErrMsg("退避処理に失敗しました", ex.Message.ToString(), ex.StackTrace.ToString()), _
                       MsgBoxStyle.Critical, "自動バックアップ設定保存エラー")
            End If

        Finally
            '処理中のカーソル描画終了
            Me.Cursor = Cursors.Default
        End Try

    End Sub

#End Region


    ''' <summary>
    ''' Maps the three rdbAutoSetting buttons to BK_MODE 0, 1 and 2, the same mapping ScreenSetting
    ''' reads back, and saves it as "Used" in Backuptool.xml. If no button is checked, BK_MODE keeps
    ''' its earlier value and that value is saved.
    ''' </summary>
    Private Sub btnAutoBackupSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutoBackupSave.Click
        Try
            strSystemCount = 0
            WriteHistory("自動ﾊﾞｯｸｱｯﾌﾟ設定保存開始")

            '自動バックアップ設定値取得
            Dim backtoolxmlPath As String = Path.Combine(CONF_DIR_PATH, "Backuptool.xml")
            If rdbAutoSetting1.Checked Then
                BK_MODE = 0
            ElseIf rdbAutoSetting2.Checked Then
                BK_MODE = 1
            ElseIf rdbAutoSetting3.Checked Then
                BK_MODE = 2
            End If

            ' writeXML reports failure by returning False rather than throwing, so this case gets
            ' its own message and history entry.
            If Not writeXML(backtoolxmlPath, "Used", BK_MODE.ToString()) Then
                MsgBox("設定を保存できませんでした" & ControlChars.CrLf & _
                       "設定ファイルが削除または書き換えられた恐れがあります", MsgBoxStyle.OkOnly, "自動バックアップ設定保存エラー")
                WriteHistory("自動ﾊﾞｯｸｱｯﾌﾟ設定保存異常終了")
                Exit Try
            End If

            WriteHistory("自動ﾊﾞｯｸｱｯﾌﾟ設定保存終了")
            MsgBox("自動ﾊﾞｯｸｱｯﾌﾟ設定を保存しました。", MsgBoxStyle.OkOnly, "自動ﾊﾞｯｸｱｯﾌﾟ設定保存完了")

        Catch ex As Exception
            WriteHistory("自動ﾊﾞｯｸｱｯﾌﾟ設定保存異常終了")
            MsgBox(ShowErrMsg("自動ﾊﾞｯｸｱｯﾌﾟ設定保存処理に失敗しました", ex.Message.ToString(), ex.StackTrace.ToString()), MsgBoxStyle.Critical, "自動バックアップ設定保存エラー")
        End Try
    End Sub

    ''' <summary>
    ''' A switch raises CheckedChanged on both radios, one unchecking and one checking, so
    ''' ScreenSetting can run twice. It reads only the current state, so both runs give the same
    ''' screen. Each run also rechecks both target boxes and reloads the escape folder, replacing
    ''' any typed path.
    ''' </summary>
    Private Sub Radio_Button_Restore_or_Escape_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbEscape.CheckedChanged, rdbRestore.CheckedChanged

        Try

            ScreenSetting()

        Catch ex As Exception
            MsgBox(ShowErrMsg("退避/復元選択エラー", ex.Message.ToString(), ex.StackTrace.ToString()), MsgBoxStyle.Critical, "退避/復元選択エラー")
        End Try

    End Sub

    ''' <summary>
    ''' Shared by both browse links. The sender's Name picks a file dialog for txtTargetFile or the
    ''' folder dialog for txtEscapePath. The current text is the starting point only when it is not
    ''' blank, and for the folder dialog only when that folder exists. The text box changes only on
    ''' OK.
    ''' </summary>
    Private Sub lnk_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkEscapePath.LinkClicked, lnkTargetFile.LinkClicked
        Try
            Dim lnk As LinkLabel = DirectCast(sender, LinkLabel)
            Dim txt As TextBox = Nothing
            Dim currentValue As String
            Dim IsFileDialog As Boolean = False
            If lnk.Name = lnkEscapePath.Name Then
                txt = txtEscapePath
                IsFileDialog = False
            Else
                txt = txtTargetFile
                IsFileDialog = True
            End If
            currentValue = txt.Text.Trim()

            If IsFileDialog Then

                Dim dlg As New OpenFileDialog

                dlg.Title = "指定ファイル選択"

                If currentValue <> String.Empty Then
                    dlg.FileName = currentValue
                End If

                If (dlg.ShowDialog() = DialogResult.OK) Then
                    txt.Text = dlg.FileName
                End If

                dlg.Dispose()

            Else

                If currentValue <> String.Empty AndAlso _
                   Directory.Exists(currentValue) Then
                    ctlFolderBrowserDialog.SelectedPath = currentValue
                End If

                If (ctlFolderBrowserDialog.ShowDialog() = DialogResult.OK) Then
                    txt.Text = ctlFolderBrowserDialog.SelectedPath
                End If

                ctlFolderBrowserDialog.Dispose()

            End If
        Catch ex As Exception
            MsgBox(ShowErrMsg("フォルダ/ファイル指定エラー", ex.Message.ToString(), ex.StackTrace.ToString()), MsgBoxStyle.Critical, "フォルダ/ファイル指定エラー")
        End Try
    End Sub

    ''' <summary>
    ''' Branches on which button raised the event. For rdbAutoBackup, only the combo box is enabled.
    ''' For the other, the file box and its link are enabled, and the combo returns to index 0, the
    ''' blank placeholder, or to -1 when it has no items, so no hidden earlier choice remains.
    ''' Errors are swallowed.
    ''' </summary>
    Private Sub rdb_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbSelFile.CheckedChanged, rdbAutoBackup.CheckedChanged
        Try
            Dim rdb As RadioButton = DirectCast(sender, RadioButton)
            If rdb.Name = rdbAutoBackup.Name Then
                '自動バックアップ選択
                cmbSelBackupFile.Enabled = True
                txtTargetFile.Enabled = False
                lnkTargetFile.Enabled = False

            Else
                '指定ファイル選択
                cmbSelBackupFile.Enabled = False
                If cmbSelBackupFile.Items.Count = 0 Then
                    If cmbSelBackupFile.SelectedIndex <> -1 Then
                        cmbSelBackupFile.SelectedIndex = -1
                    End If
                Else
                    If cmbSelBackupFile.SelectedIndex <> 0 Then
                        cmbSelBackupFile.SelectedIndex = 0
                    End If
                End If
                txtTargetFile.Enabled = True
                lnkTargetFile.Enabled = True

            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Any toolbar button closes the form; the clicked button is not examined.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        '閉じる
        Me.Close()
    End Sub

    ''' <summary>
    ''' Keeps at least one restore target selected: if a change leaves both cleared, the box that
    ''' raised the event is flipped back. Example: with chkData2 already cleared, clearing chkData1
    ''' shows the message and rechecks chkData1. That recheck raises the event again, but one box is
    ''' then checked, so nothing more happens.
    ''' </summary>
    Private Sub chkTargetData_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkData1.CheckedChanged, chkData2.CheckedChanged
        Try
            Dim chk As CheckBox = DirectCast(sender, CheckBox)
            If (chkData1.Checked = False AndAlso chkData2.Checked = False) Then
                MsgBox("復元対象データは未選択にはできません" & ControlChars.CrLf & _
                       "必ずどちらか一方は選択してください", MsgBoxStyle.Information, "復元対象データ選択")
                chk.Checked = Not chk.Checked
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' 対象選択毎に表示コントロールの設定を行う
    ''' </summary>
    ''' <remarks>ラジオボタンの値によって表示するコントロールを変更する</remarks>
    Private Sub ScreenSetting()
        Try

            '退避画面表示
            grpEscape.Visible = rdbEscape.Checked

            '復元画面表示
            grpRestore.Visible = rdbRestore.Checked

            '復元対象データ表示
            grpTargetData.Visible = rdbRestore.Checked

            ' Both targets are rechecked on every call, so switching between escape and restore
            ' resets the target selection.
            chkData1.Checked = True
            chkData2.Checked = True

            ' A BK_MODE other than 0, 1 or 2 leaves the radio buttons as they are.
            Select Case BK_MODE
                Case 0
                    rdbAutoSetting1.Checked = True
                Case 1
                    rdbAutoSetting2.Checked = True
                Case 2
                    rdbAutoSetting3.Checked = True
            End Select

            Dim escapeFolder As String = readXML(Path.Combine(CONF_DIR_PATH, "Backuptool.xml"), "Setting", "BackupDir")
            txtEscapePath.Text = escapeFolder

        Catch ex As Exception
            Throw New Exception("画面設定エラー : ScreenSetting" & ControlChars.CrLf & ex.Message.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' 復元前バックアップ数確認
    ''' </summary>
    Private Function RestoreFileCountCheck() As Boolean
        Try
            Dim intFileCount As Integer = 0
            Dim dtBackupFiles As New DataTable

            dtBackupFiles.Columns.Add(New DataColumn("key1", GetType(DateTime)))
            dtBackupFiles.Columns.Add(New DataColumn("key2", GetType(String)))

            ' A folder that did not exist cannot hold an old pre-restore file, so it is created
            ' and no file is chosen for deletion.
            If Not Directory.Exists(BackupPath) Then
                Directory.CreateDirectory(BackupPath)

                Return True
            End If

            ' Only .fibk files are counted, so .ibk archives in the same folder are never chosen
            ' for deletion.
            For Each tStr As String In Directory.GetFiles(BackupPath, "*" & ".fibk")

                Dim tFileName As String = Path.GetFileName(tStr)
                Dim dtFileTime As DateTime = File.GetCreationTime(tStr)

                Dim tRow As DataRow = dtBackupFiles.NewRow()
                tRow.Item("key1") = dtFileTime
                tRow.Item("key2") = tFileName
                dtBackupFiles.Rows.Add(tRow)

                intFileCount += 1

            Next

            ' Example: b.fibk and a.fibk both created at 09:00 and c.fibk at 10:00. Sorting by
            ' key1 ASC, then key2 ASC, puts a.fibk first, so it becomes DelFilePath. With zero or
            ' one file, nothing is chosen.
            If intFileCount >= 2 Then
                DelFileFlag = True

                '復元前バックアップファイルが2ファイル以上存在した場合古い日付のファイルを消す
                'ファイル名から取得する ソート、配列処理
                Dim dtView As New DataView(dtBackupFiles)
                dtView.Sort = "key1 ASC,key2 ASC"

                ' Rows are copied in the view's sorted order, so row 0 of dtSort is the oldest
                ' entry.
                Dim dtSort As DataTable = dtBackupFiles.Clone()
                For Each view As DataRowView In dtView
                    dtSort.ImportRow(view.Row)
                Next

                Dim bkFileName As String
                bkFileName = dtSort.Rows(0)("key2").ToString()

                DelFilePath = Path.Combine(BackupPath, bkFileName)

                dtView.Dispose()
                dtSort.Dispose()
            End If

            dtBackupFiles.Dispose()
            Return True
        Catch ex As Exception
            ' Failures are reported only as a False result.
            Return False
        End Try
    End Function

#Region "プロセス終了処理"

    ''' <summary>
    ''' 指定プロセスの終了処理
    ''' </summary>
    ''' <param name="psName"></param>
    Private Function ProssessKill(ByVal psName As String) As Boolean

        ' Each matching process is looked up again by Id and killed, and the code does not wait
        ' for it to exit. An error on any one, such as a process that has already ended, stops the
        ' loop and returns False.
        Try

            Dim psID As Integer = 0

            'プロセス変数(アレイ)の定義
            Dim ps() As Process

            'プロセス名の取得
            ps = Process.GetProcessesByName(psName)

            ' When several processes share the name, each of them is killed.
            If ps.Length = 0 Then
                '該当プロセス名(inf)が存在しない場合の処理
                Return False
            Else
                'プロセスが取得出来た場合、プロセスからプロセスIDのみ抽出
                For Each itmImgPS As Process In ps
                    psID = itmImgPS.Id

                    'PSIDよりプロセスを保持し、killメソッドを実行
                    Process.GetProcessById(psID).Kill()
                Next

                Return True
            End If

        Catch ex As Exception

            Return False

        End Try

    End Function


    ''' <summary>
    ''' プロセス管理XML読込、起動中の親子プロセスの有無確認
    ''' </summary>
    ''' <param name="valNO">プロセスNo</param>
    ''' <returns>親子プロセス起動有無</returns>
    Private Function ConfirmProcessXML(ByVal valNO As Integer) As Boolean

        ' Returns True only when ProcessManage.xml exists, its processManage table has a row with
        ' the given ProcessNo, and that row's Status is not "0". Only the first matching row is
        ' checked. A missing table or an unreadable file lands in the Catch and also gives False.
        Try

            Dim pass As String = Path.Combine(CONF_DIR_PATH, "ProcessManage.xml")
            Dim tblName As String = "processManage"

            'IT1の使用確認
            If Not System.IO.File.Exists(pass) = True Then
                '不在の場合は、起動プロセス対象外としてFalse
                Return False
            End If

            Dim tDS As New DataSet
            tDS.ReadXml(pass)

            Dim drList() As DataRow = tDS.Tables(tblName).Select("ProcessNo='" & valNO.ToString() & "'")
            If drList.Length = 0 Then
                '該当データが無い場合は、起動プロセス対象外としてFalse
                Return False
            End If

            If drList(0)("Status").ToString() = "0" Then
                Return False
            End If

            tDS.Dispose()

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function


    ''' <summary>
    ''' プロセス管理XML編集
    ''' </summary>
    Private Function EditProcessXML() As Boolean

        ' For ProcessNo 1 and 2, a row whose Status is not "0" gets Status "0" and the current
        ' time as EndDate, marking the processes stopped before the restore as ended. The file is
        ' rewritten without schema after each changed row. Unlike ConfirmProcessXML, errors are
        ' rethrown so the restore handler reports them. Example: row 1 at "1" and row 2 at "0"
        ' changes only row 1, with one write.
        Try
            Dim pass As String = Path.Combine(CONF_DIR_PATH, "ProcessManage.xml")
            Dim tblName As String = "processManage"

            'IT1の使用確認
            If Not System.IO.File.Exists(pass) = True Then
                Return False
            End If

            Dim tDS As New DataSet
            tDS.ReadXml(pass)

            Dim drList() As DataRow
            For valNO As Integer = 1 To 2

                drList = tDS.Tables(tblName).Select("ProcessNo='" & valNO.ToString() & "'")
                If drList.Length = 0 Then
                    Continue For
                End If
                If drList(0)("Status").ToString() = "0" Then
                    Continue For
                End If

                With drList(0)
                    .Item("Status") = "0"
                    .Item("EndDate") = Now.ToString("yyyy/MM/dd HH:mm:ss")
                    .AcceptChanges()
                    tDS.WriteXml(pass, XmlWriteMode.IgnoreSchema)
                End With
            Next
            tDS.Dispose()

            Return True

        Catch ex As Exception
            Throw New Exception("ProcessManage.xmlの書き換えができませんでした" & vbCrLf & ex.Message.ToString())
        End Try

    End Function

    ''' <summary>
    ''' Fills the combo box from the .ibk files directly in BackupPath, showing "creation time (file
    ''' name)" and storing the full path as the value. A blank first row stamped with the current
    ''' time sorts to the top under time DESC, with ties broken by path descending. That gives index
    ''' 0 the meaning "nothing chosen", which btnEnter_Click checks. If GetFiles throws, the combo
    ''' box is left without data and False is returned.
    ''' </summary>
    Private Function GetBackupFileList() As Boolean

        Try

            Dim ds As New DataSet
            Dim dt As DataTable = ds.Tables.Add("files")

            dt.Columns.Add(New DataColumn("disp", GetType(String)))
            dt.Columns.Add(New DataColumn("val", GetType(String)))
            dt.Columns.Add(New DataColumn("time", GetType(Date)))

            Dim row As DataRow

            row = dt.NewRow()

            row("disp") = ""
            row("val") = ""
            ' The text is converted back to a Date by the column's type, so the placeholder's time
            ' has whole-second precision.
            row("time") = Now.ToString("yyyy/MM/dd HH:mm:ss")

            dt.Rows.Add(row)

            Dim dv As DataView

            For Each filePath As String In Directory.GetFiles(BackupPath, "*" & ".ibk")

                Dim fileName As String = Path.GetFileName(filePath)
                Dim time As Date = File.GetCreationTime(filePath)
                Dim show As String = time & " (" & fileName & ")"

                row = dt.NewRow()

                row("disp") = show
                row("val") = filePath
                row("time") = time

                dt.Rows.Add(row)

            Next

            dv = New DataView(dt)
            dv.Sort = "time DESC, val DESC"

            cmbSelBackupFile.DataSource = dv
            cmbSelBackupFile.ValueMember = "val"
            cmbSelBackupFile.DisplayMember = "disp"

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

#End Region

#Region "CopyDirectory"

    ''' <summary>
    ''' Copies mdb only when chkData1 is checked, and conf, PRIVANOLiteNeo\Settings, rpt and xsd only
    ''' when chkData2 is checked. A folder that GetDirPath reports as empty is skipped. Files are
    ''' merged over the destination, and files absent from the backup stay in place. When
    ''' restBackupFileName is empty, as in the rollback call, an error falls out of the Catch and
    ''' the function returns False instead of throwing. A failed rollback therefore never starts
    ''' another rollback.
    ''' </summary>
    Private Function Restore(ByVal restoreDirPath As String, _
                             ByVal restBackupFileName As String) As Boolean

        Try

            Dim boolData1 As Boolean = chkData1.Checked
            Dim boolData2 As Boolean = chkData2.Checked

            Dim mdbDir As String = GetDirPath(restoreDirPath, "mdb")
            Dim confDir As String = GetDirPath(restoreDirPath, "conf")
            Dim acmsliteneoDir As String = GetDirPath(restoreDirPath, Path.Combine("PRIVANOLiteNeo", "Settings"))
            Dim rptDir As String = GetDirPath(restoreDirPath, "rpt")
            Dim xsdDir As String = GetDirPath(restoreDirPath, "xsd")

            'iTERAN業務データ
            If boolData1 AndAlso mdbDir <> String.Empty Then
                ' Folders are copied in the order mdb, conf, Settings, rpt, xsd. An error partway
                ' through leaves the earlier folders already overwritten, which is why the Catch
                ' rolls back from the pre-restore backup.
                CopyDirectory(mdbDir, MDB_DIR_PATH)
            End If

            'iTERAN設定データ
            If boolData2 Then
                'confフォルダが存在する場合、ファイルコピー
                If confDir <> String.Empty Then
                    CopyDirectory(confDir, CONF_DIR_PATH)
                End If

                'Settingsフォルダが存在する場合、ファイルコピー
                If acmsliteneoDir <> String.Empty Then
                    CopyDirectory(acmsliteneoDir, SETTINGS_DIR_PATH)
                End If

                'Rptフォルダが存在する場合、ファイルコピー
                If rptDir <> String.Empty Then
                    CopyDirectory(rptDir, RPT_DIR_PATH)
                End If

                'Xsdフォルダが存在する場合、ファイルコピー
                If xsdDir <> String.Empty Then
                    CopyDirectory(xsdDir, XSD_DIR_PATH)
                End If
            End If

            Return True

        Catch ex As Exception

            '復元前処理が行われているかどうか
            If restBackupFileName <> String.Empty Then

                ' An exception is thrown whether the rollback succeeds or fails, so the caller's
                ' Catch always reports the failure. The message text tells which case occurred.
                If ReturnBeforeRestore(restBackupFileName) Then
                    '復元前に戻す処理が成功した場合
                    Throw New Exception("復元処理中にエラーが発生しました : Restore" & vbCrLf & _
                                        "復元エラーが発生したため復元前のデータに戻しました" & vbCrLf & _
                                        ex.Message.ToString())

                Else
                    '復元前に戻す処理に失敗した場合
                    Throw New Exception("復元処理中にエラーが発生しました : Restore" & vbCrLf & _
                                        "復元前に戻す処理でもエラーが発生しました" & vbCrLf & _
                                        ex.Message.ToString())

                End If
            End If

        End Try

    End Function

    ''' <summary>
    ''' 復元前データに戻す処理
    ''' </summary>
    ''' <param name="restBackupFileName"></param>
    Private Function ReturnBeforeRestore(ByVal restBackupFileName As String) As Boolean
        ' Looks for the pre-restore backup as BackupPath\name.fibk. It wipes and reuses the same
        ' iBkWork folder, so the failed restore's unpacked files are discarded, then copies using
        ' the same checkbox selection. It returns False when unpacking or copying fails, and
        ' rethrows any other error wrapped.
        Try
            '復元前バックアップパス
            Dim backFilePath As String = Path.Combine(BackupPath, restBackupFileName & ".fibk")
            'ワーク用フォルダ作成先のフォルダパス取得
            Dim DeCompDir As String = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "iBkWork")

            '一時フォルダがあるかどうか確認
            If Directory.Exists(DeCompDir) = True Then
                RemoveReadonlyAttribute(DeCompDir)
                Directory.Delete(DeCompDir, True)
            End If

            'ワークフォルダ作成
            Directory.CreateDirectory(DeCompDir)

            'バックアップファイルの解凍
            If DeCompressionFile(DeCompDir, backFilePath) = False Then
                Return False
            End If

            If Restore(DeCompDir, String.Empty) = False Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Throw New Exception("復元前バックアップ復元エラー : ReturnBeforeRestore" & vbCrLf & _
                                ex.Message.ToString())
        End Try
    End Function

    ''' <summary>
    ''' Recursively merges sourceDirName into destDirName: each file overwrites a same-named target,
    ''' subfolders are created as needed, and nothing in the destination is deleted. Read-only
    ''' attributes on an existing destination are cleared first, because File.Copy with overwrite
    ''' fails on a read-only target. Any error is rethrown wrapped, and files already copied remain.
    ''' </summary>
    Private Sub CopyDirectory(ByVal sourceDirName As String, ByVal destDirName As String)

        Try
            If Directory.Exists(destDirName) = False Then
                Directory.CreateDirectory(destDirName)
            Else
                '読み取り属性を外す
                RemoveReadonlyAttribute(destDirName)
            End If

            '[ファイルのコピー]
            '※既にコピー先に同じファイル名のファイルがある場合は上書きコピーする
            Dim filePath As String

            For Each filePath In Directory.GetFiles(sourceDirName)
                System.IO.File.Copy(filePath, _
                                    Path.Combine(destDirName, Path.GetFileName(filePath)), True)
            Next filePath

            '[サブディレクトリのコピー]
            '※フォルダをコピーした後、さらに中のフォルダをコピーするためサブルーチン実行
            Dim dirPath As String

            For Each dirPath In Directory.GetDirectories(sourceDirName)
                CopyDirectory(dirPath, Path.Combine(destDirName, Path.GetFileName(dirPath)))
            Next

        Catch ex As Exception

            Throw New Exception("フォルダまたはファイルのコピーエラー : CopyDirectory" & vbCrLf & _
                                ex.Message.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' フォルダ、ファイル内の読み取り専用属性を除去する
    ''' </summary>
    ''' <param name="dirPath">フォルダパス</param>
    Public Sub RemoveReadonlyAttribute(ByVal dirPath As String)
        '子フォルダにも適用

        Try

            '指定されたフォルダのDirectoryInfoオブジェクトを作成
            Dim di As DirectoryInfo = New System.IO.DirectoryInfo(dirPath)
            '読み取り専用属性がある時は、属性を標準に戻す
            If (di.Attributes And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                ' Setting Normal replaces every attribute, so hidden or archive flags on the same
                ' entry are cleared too. Only entries that had read-only are changed.
                di.Attributes = IO.FileAttributes.Normal
            End If

            'フォルダ内のすべてのファイルの読み取り専用を解除する
            Dim fi As FileInfo
            For Each fi In di.GetFiles()

                If (fi.Attributes And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                    fi.Attributes = IO.FileAttributes.Normal
                End If

            Next fi

            'サブフォルダ内のファイルの読み取り専用を解除する
            For Each d As String In Directory.GetDirectories(dirPath)
                ' Recursion covers the whole tree below dirPath, so a recursive delete or
                ' overwrite anywhere under it is not blocked by read-only entries.
                RemoveReadonlyAttribute(d)
            Next

        Catch ex As Exception

            Throw ex

        End Try
    End Sub
#End Region

#Region "keyDown"

    ''' <summary>
    ''' キー処理を行うメソッド(オーバーライド)
    ''' </summary>
    ''' <param name="msg">ウィンドウ・メッセージプロパティ</param>
    ''' <param name="keyData">キーコードプロパティ</param>
    ''' <returns>指定のキーを処理した場合True、それ以外は基本処理の結果を返す</returns>
    ''' <remarks>F4・F10は無効化し、F12で画面を閉じる</remarks>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

        Try

            ' KeyPreview is cleared while the key is handled and set back to True in Finally,
            ' whichever branch returns.
            KeyPreview = False

            ' Matches compare the whole keyData, modifiers included, so Alt+F4 (Keys.F4 Or
            ' Keys.Alt) does not match Keys.F4 and goes to the base handler.
            Select Case keyData

                Case Keys.F4
                    Return True
                Case Keys.F10
                    Return True

                Case Keys.F12
                    Me.Close()
                    Return True

                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)

            End Select
        Catch ex As Exception
            ' After an error the function falls through to its default False, so the key is
            ' treated as unhandled.
            MsgBox("画面処理に失敗しました" & ControlChars.CrLf & _
                   ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            KeyPreview = True
        End Try

    End Function

#End Region

#Region "バージョン差異ファイル作成"
    ''' <summary>
    ''' バージョン差異ファイル作成
    ''' </summary>
    ''' <param name="beforeVersion"></param>
    ''' <param name="afterVersion"></param>
    Private Sub CreateVerDiffFile(ByVal beforeVersion As String, ByVal afterVersion As String)

        ' Writes verDiff.xml in CONF_DIR_PATH with root VERSION_DIFF and a single DIFF_INFO row
        ' holding BEFORE and AFTER, and WriteXml replaces any existing file. Example: a current
        ' version A and restored version B give BEFORE A and AFTER B.
        Try

            Dim fileName As String = "verDiff.xml"
            Dim verDiffPath As String = Path.Combine(CONF_DIR_PATH, fileName)

            Dim dataSet As New DataSet
            Dim diffTable As New DataTable
            Dim diffRow As DataRow

            diffTable.TableName = "DIFF_INFO"
            diffTable.Columns.Add("BEFORE")
            diffTable.Columns.Add("AFTER")

            dataSet.DataSetName = "VERSION_DIFF"
            dataSet.Tables.Add(diffTable)

            diffRow = dataSet.Tables(0).NewRow()
            diffRow("BEFORE") = beforeVersion
            diffRow("AFTER") = afterVersion
            dataSet.Tables(0).Rows.Add(diffRow)

            dataSet.WriteXml(verDiffPath)

        Catch ex As Exception
            ' Failure only shows a message and is not rethrown, so the restore still reports
            ' completion.
            MsgBox("バージョン差異ファイルの作成に失敗しました。", MsgBoxStyle.Critical, "バージョン差異ファイル作成エラー")
        End Try

    End Sub
#End Region

End Class
