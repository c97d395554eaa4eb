' Collects diagnostic files from the folders next to the application's folder and packs them into
' one timestamped .tgz archive on the user's desktop. btnLogAcq_Click validates the day count
' typed into txtLog. getFileList then fills one shared list with full file paths. Some files are
' picked by a date in their folder or file name that falls inside the window. Other folders are
' taken whole through the recursive getFolderFileList. CompressionFile hands the finished list and
' the root folder to clsTar. The helpers rethrow their errors, so they reach the button handler's
' catch block, which reports them.
Imports System.IO

''' <summary>
''' Log取得クラス
''' </summary>
Public Class frmNeoLogAcquisition

    Private Sub frmNeoLogAcquisition_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' This overrides the designer's initial "3", so the form always opens showing 7 days.
            Me.txtLog.Text = "7"
        Catch ex As Exception
            ' A failure while setting the default only shows a message, and the form still opens.
            MsgBox("画面作成時にエラー発生" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "画面作成エラー")
        End Try
    End Sub

    Private Sub btnLogAcq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogAcq.Click
        Try
            ' term stays 0 until TryParse fills it, so the later check against 0 also covers an
            ' unparsed value.
            Dim term As Integer = 0
            'log取得期間テキストチェック
            Dim logFileName As String = "PRIVANOLiteNeoLog_" & Format(Now, "yyyyMMddHHmmss") & ".tgz"
            ' The checks run in order and each one stops at its first failure: empty text, then
            ' non-numeric text, then text that does not convert to an Integer, then zero or below.
            If txtLog.Text = String.Empty Then
                MsgBox("ログ取得期間が設定されていません。", MsgBoxStyle.Exclamation, "入力検査")
                Exit Sub
            End If
            '数値チェック
            If IsNumeric(txtLog.Text) = False Then
                MsgBox("ログ取得期間に数値以外の文字が設定されています。", MsgBoxStyle.Exclamation, "入力検査")
                Exit Sub
            End If
            '数値変換・確認
            If Integer.TryParse(txtLog.Text, term) = False Then
                ' IsNumeric accepts text such as "2.5", or digits beyond Integer.MaxValue, and
                ' TryParse rejects both here. Each of these inputs therefore gets its own message
                ' instead of a generic one.
                MsgBox("ログ取得期間に設定された値を数値に変換できません。", MsgBoxStyle.Exclamation, "入力検査")
                Exit Sub
            End If
            '0確認
            If term <= 0 Then
                ' Negative input such as "-3" also stops here, even though the message mentions
                ' only 0.
                MsgBox("ログ取得期間に[0]は設定できません。", MsgBoxStyle.Exclamation, "入力検査")
                Exit Sub
            End If

            ' The archive name carries the time down to the second, so runs in different seconds
            ' never reuse a name.
            Dim logFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), logFileName)
            Dim rootPath As String = Directory.GetParent( _
                   System.Reflection.Assembly.GetExecutingAssembly.Location).FullName
            ' The root is the parent of the executable's folder. getFileList builds all its source
            ' folders from that same parent, and tar runs with this root as the current directory.
            rootPath = Path.GetFullPath(Path.Combine(rootPath, (".."))) '実行フォルダから親フォルダを取得
            '必要なファイルのリストを作成
            Dim logList As New ArrayList
            ' The list is filled in place through the ByRef parameter, and the Boolean result is
            ' not used.
            getFileList(logList, term)
            ' With nothing collected, no archive is created at all.
            If logList.Count = 0 Then
                '対象ファイルなし
                MsgBox("出力できるログが存在しません", MsgBoxStyle.Information, "ログ存在確認")
                Exit Sub
            End If
            '圧縮する
            If CompressionFile(rootPath, logFile, logList) = True Then
                '処理が全て終わった場合、メッセージで終了通知
                MsgBox("ログ出力が完了しました", MsgBoxStyle.Information, "完了")
            Else
                MsgBox("ログファイルの圧縮に失敗しました", MsgBoxStyle.Critical, "ログ取得エラー")
            End If
        Catch ex As Exception
            ' The stack trace is shown along with the message, so errors rethrown from the helpers
            ' can be traced to where they were raised.
            MsgBox("ログ取得時にエラー発生" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "ログ取得エラー")
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
#Region "Log取得関連"
    ''' <summary>
    ''' tarファイルにまとめる
    ''' </summary>
    ''' <param name="rootPath">圧縮ファイルパスのルート</param>
    ''' <param name="outFile">作成するtarファイル</param>
    ''' <param name="fileListAry">圧縮するファイルのリスト</param>
    ''' <returns>成否</returns>
    Private Function CompressionFile(ByVal rootPath As String, ByVal outFile As String, ByVal fileListAry As ArrayList) As Boolean
        Try
            ' The root folder goes to the clsTar constructor, and the archive path and file list
            ' go to TarCompressMultiFile. A return of 0 counts as success and any other value
            ' counts as failure.
            Dim tarObj As New clsTar(rootPath)
            Dim rtn As Integer = tarObj.TarCompressMultiFile(outFile, fileListAry)    '一つのTarファイルに全てまとめる
            If rtn <> 0 Then Return False '圧縮に失敗した場合、falseを返す
            Return True
        Catch ex As Exception
            ' The exception is passed up to btnLogAcq_Click, which shows it.
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 対象ファイルのリストを構築する
    ''' </summary>
    ''' <param name="files">終了ログを受け取る変数</param>
    ''' <param name="valTerm">取得期間</param>
    ''' <returns>成否</returns>
    Private Shared Function getFileList(ByRef files As ArrayList, ByVal valTerm As Integer) As Boolean
        Try
            ' This is the folder holding the assembly. Every source path below is a "..\" sibling
            ' of it, and GetFullPath resolves the ".." into an absolute path.
            Dim rootPath As String = Directory.GetParent( _
                   System.Reflection.Assembly.GetCallingAssembly.Location).FullName
            Dim neoPath_data As String = Path.GetFullPath(Path.Combine(rootPath, ("..\PRIVANOLiteNeo\Data\any")))
            Dim neoPath_Log_Anylog As String = Path.GetFullPath(Path.Combine(rootPath, ("..\PRIVANOLiteNeo\Log\any_log")))
            Dim neoPath_Log_Execute As String = Path.GetFullPath(Path.Combine(rootPath, ("..\PRIVANOLiteNeo\Log\Execute")))
            Dim neoPath_Log_Operation As String = Path.GetFullPath(Path.Combine(rootPath, ("..\PRIVANOLiteNeo\Log\Operation")))
            Dim neoPath_wk_data As String = Path.GetFullPath(Path.Combine(rootPath, ("..\wk\data")))
            Dim neoPath_wk_ErrLog As String = Path.GetFullPath(Path.Combine(rootPath, ("..\wk\ErrLog")))
            Dim Path_data As String = Path.GetFullPath(Path.Combine(rootPath, ("..\data")))
            Dim Path_job As String = Path.GetFullPath(Path.Combine(rootPath, ("..\job")))
            Dim Path_logs As String = Path.GetFullPath(Path.Combine(rootPath, ("..\logs")))
            Dim dir_info As DirectoryInfo
            ' The window starts valTerm days before now, and each loop below runs x from 0 to
            ' valTerm. With valTerm = 7, x takes 8 values covering the seven previous days plus
            ' today. Only the formatted date is compared, so the time of day has no effect.
            Dim sysTerm As DateTime = Now.AddDays(-valTerm)
            Dim today As DateTime = Now.AddDays(-valTerm)
            Dim dateX1 As String = String.Empty
            Dim dateX2 As String = String.Empty
            Dim dateX3 As String = String.Empty
            Dim neoPath_Settings As String = Path.GetFullPath(Path.Combine(rootPath, ("..\PRIVANOLiteNeo\Settings")))
            Dim neoPath_Systemsetting As String = Path.GetFullPath(Path.Combine(rootPath, ("..\PRIVANOLiteNeo\System.settings")))
            Dim Path_conf As String = Path.GetFullPath(Path.Combine(rootPath, ("..\conf")))
            If Directory.Exists(neoPath_data) = True Then
                'ディレクトリが存在する場合
                dir_info = New DirectoryInfo(neoPath_data)
                ' A subfolder matches when its name starts with the yyyyMMdd of a day in the
                ' window, whatever follows. An 8-digit prefix can match only one day, so each
                ' folder's files are added at most once.
                For Each dr As DirectoryInfo In dir_info.GetDirectories
                    For x As Integer = 0 To valTerm
                        today = sysTerm.AddDays(x)
                        dateX1 = Format(today, "yyyyMMdd")
                        'フォルダ確認
                        If dr.Name Like dateX1 & "*" Then
                            ' Only files directly inside the matched folder are taken; its
                            ' subfolders are not searched.
                            For Each fr As FileInfo In dr.GetFiles
                                files.Add(fr.FullName)
                            Next
                        End If
                    Next
                Next
            End If
            If Directory.Exists(neoPath_Log_Anylog) = True Then
                'ディレクトリが存在する場合
                dir_info = New DirectoryInfo(neoPath_Log_Anylog)
                For Each dr As DirectoryInfo In dir_info.GetDirectories
                    For x As Integer = 0 To valTerm
                        today = sysTerm.AddDays(x)
                        dateX1 = Format(today, "yyyyMMdd")
                        'フォルダ確認
                        If dr.Name Like dateX1 & "*" Then
                            For Each f As FileInfo In dr.GetFiles
                                files.Add(f.FullName)
                            Next
                        End If
                    Next
                Next
            End If
            If Directory.Exists(neoPath_Log_Execute) = True Then
                'ディレクトリが存在する場合
                dir_info = New DirectoryInfo(neoPath_Log_Execute)
                ' The pattern has no wildcard characters, so only a file named exactly
                ' yyyyMMdd.xml for a day in the window is taken.
                For Each f As FileInfo In dir_info.GetFiles
                    For x As Integer = 0 To valTerm
                        today = sysTerm.AddDays(x)
                        dateX1 = Format(today, "yyyyMMdd")
                        'ファイル名確認
                        If f.Name Like dateX1 & ".xml" Then
                            files.Add(f.FullName)
                        End If
                    Next
                Next
            End If
            If Directory.Exists(neoPath_Log_Operation) = True Then
                'ディレクトリが存在する場合
                dir_info = New DirectoryInfo(neoPath_Log_Operation)
                For Each f As FileInfo In dir_info.GetFiles
                    For x As Integer = 0 To valTerm
                        today = sysTerm.AddDays(x)
                        dateX1 = Format(today, "yyyyMMdd")
                        'ファイル名確認
                        If f.Name Like dateX1 & ".xml" Then
                            files.Add(f.FullName)
                        End If
                    Next
                Next
            End If
            ' Settings and the two wk folders below are copied whole, including subfolders, with
            ' no date filter.
            If Directory.Exists(neoPath_Settings) = True Then
                'ディレクトリが存在する場合
                getFolderFileList(files, neoPath_Settings)
            End If
            ' This entry is added only when the file exists.
            If File.Exists(neoPath_Systemsetting) = True Then
                files.Add(neoPath_Systemsetting)
            End If
            If Directory.Exists(neoPath_wk_data) = True Then
                'ディレクトリが存在する場合
                getFolderFileList(files, neoPath_wk_data)
            End If
            If Directory.Exists(neoPath_wk_ErrLog) = True Then
                'ディレクトリが存在する場合
                getFolderFileList(files, neoPath_wk_ErrLog)
            End If
            If Directory.Exists(Path_data) = True Then
                'ディレクトリが存在する場合
                dir_info = New DirectoryInfo(Path_data)
                For Each dr As DirectoryInfo In dir_info.GetDirectories
                    ' These three folders are taken whole, whatever their dates. Any other folder
                    ' is treated as a yyyyMM month whose dd subfolders hold that day's files.
                    Select Case dr.Name
                        Case "NeoWork", "TransWork", "debug"
                            getFolderFileList(files, dr.FullName)
                        Case Else
                            ' A window that spans a month boundary visits both month folders.
                            ' Example: a window running from the 28th of one month to the 4th of
                            ' the next matches the earlier month folder for x values up to its
                            ' last day, and the later month folder for the remaining x values.
                            For x As Integer = 0 To valTerm
                                today = sysTerm.AddDays(x)
                                dateX1 = Format(today, "yyyyMM")
                                dateX2 = Format(today, "dd")
                                'フォルダ確認
                                If dr.Name = dateX1 Then
                                    Dim dr2 As DirectoryInfo = New DirectoryInfo(dr.FullName)
                                    For Each dr22 As DirectoryInfo In dr2.GetDirectories
                                        ' Only files directly inside the matching dd folder are
                                        ' added.
                                        If dr22.Name = dateX2 Then
                                            For Each f As FileInfo In dr22.GetFiles
                                                files.Add(f.FullName)
                                            Next
                                        End If
                                    Next
                                End If
                            Next
                    End Select
                Next
            End If
            If Directory.Exists(Path_job) = True Then
                dir_info = New DirectoryInfo(Path_job)
                ' Every top-level file in job is taken regardless of date. Dated files are looked
                ' for only as JOBManage_yyyyMMdd.xml inside a yyyyMM subfolder.
                For Each f As FileInfo In dir_info.GetFiles
                    ' Only files at the top level of job are taken here; the subfolders are
                    ' handled by the loop below.
                    files.Add(f.FullName)
                Next
                For Each dr As DirectoryInfo In dir_info.GetDirectories
                    For x As Integer = 0 To valTerm
                        today = sysTerm.AddDays(x)
                        dateX1 = Format(today, "yyyyMM")
                        dateX2 = "JOBManage_" & Format(today, "yyyyMMdd") & ".xml"
                        'フォルダ確認
                        If dr.Name = dateX1 Then
                            'ファイル名確認
                            For Each f As FileInfo In dr.GetFiles
                                ' The comparison is exact, so only that day's JOBManage file
                                ' inside the matching month folder is added.
                                If f.Name = dateX2 Then
                                    files.Add(f.FullName)
                                End If
                            Next
                        End If
                    Next
                Next
                ' conf is collected only when the job folder exists.
                If Directory.Exists(Path_conf) = True Then
                    getFolderFileList(files, Path_conf)
                End If
            End If
            ' Two kinds of files are collected from logs: a monthly yyyyMM_History.xml and a daily
            ' SysLog.yyyyMMdd.
            If Directory.Exists(Path_logs) = True Then
                'ディレクトリが存在する場合
                dir_info = New DirectoryInfo(Path_logs)
                For Each fr As FileInfo In dir_info.GetFiles
                    For x As Integer = 0 To valTerm
                        today = sysTerm.AddDays(x)
                        dateX3 = Format(today, "yyyyMM") & "_History.xml"
                        ' This name has no extension, and the comparison below uses = rather than
                        ' Like, so only an exact match is taken.
                        dateX1 = "SysLog." & Format(today, "yyyyMMdd")
                        'ファイル名確認
                        If fr.Name = dateX3 Then
                            ' The history file is monthly, so every day of the window in the same
                            ' month yields the same name. Without this check it would be added
                            ' once per day.
                            If files.Contains(fr.FullName) = False Then
                                files.Add(fr.FullName)
                            End If
                        End If
                        ' The SysLog name includes the full day, so each x matches a different
                        ' file and no duplicate check is needed.
                        If fr.Name = dateX1 Then
                            files.Add(fr.FullName)
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            ' The exception is rethrown so that it reaches btnLogAcq_Click's catch block.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' フォルダ内のファイルを参照してリストに加える
    ''' </summary>
    ''' <param name="files">加算するリスト</param>
    ''' <param name="srcPath">取得するフォルダ</param>
    Private Shared Sub getFolderFileList(ByRef files As ArrayList, ByVal srcPath As String)
        Try
            Dim dir_info As DirectoryInfo = New DirectoryInfo(srcPath)
            ' Files of each folder are added before its subfolders are entered, so the list runs
            ' depth-first with no date filtering. Every file in the tree ends up in the archive.
            For Each fr As FileInfo In dir_info.GetFiles
                files.Add(fr.FullName)
            Next
            For Each dr As DirectoryInfo In dir_info.GetDirectories
                ' Each subfolder is walked recursively, adding to the same list.
                getFolderFileList(files, dr.FullName)
            Next
            Exit Sub
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region
End Class
