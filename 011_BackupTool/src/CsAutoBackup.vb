' Produces one timestamped tar backup of the tool's data folders (mdb, conf, the nested settings
' folder, rpt, xsd) and, in automatic mode, keeps the number of backups capped. Backup is the only
' entry point: it chooses the extension, reads the version from IT2System.xml, and in automatic
' mode logs the start, records a checkpoint and runs FileCountCheck. It then builds the name with
' GetBackupFileName and compresses through MakeBackupFile. The fields carry state from one step to
' the next within a call: FileExtension must be set before FileCountCheck and MakeBackupFile, and
' DelFileFlag and DelFilePath, set by FileCountCheck, decide whether the oldest backup is deleted
' at the end.
Imports System.IO

''' <summary>
''' バックアップクラス
''' </summary>
''' <remarks></remarks>
Public Class CsAutoBackup

    ''' <summary>
    ''' 削除フラグ
    ''' </summary>
    ''' <remarks></remarks>
    Private DelFileFlag As Boolean
    '削除ファイルパス
    Private DelFilePath As String


    ''' <summary>
    ''' バックアップファイル名
    ''' </summary>
    ''' <remarks></remarks>
    Private BackupFileName As String
    ''' <summary>
    ''' バックアップファイル圧縮ディレクトリ
    ''' </summary>
    ''' <remarks></remarks>
    Private BackupDirPath As String
    ''' <summary>
    ''' バックアップファイル拡張子
    ''' </summary>
    ''' <remarks></remarks>
    Private FileExtension As String


    ''' <summary>
    ''' バックアップ処理施行
    ''' </summary>
    ''' <param name="BKDirPath">バックアップフォルダパス</param>
    ''' <param name="AutoFlag">自動バックアップフラグ(true:自動)</param>
    ''' <param name="fibkFlag">強制バックアップ</param>
    ''' <remarks></remarks>
    Public Function Backup(ByVal BKDirPath As String, ByVal AutoFlag As Boolean, Optional ByVal fibkFlag As Boolean = False) As Integer

        ' Return codes: 0 when there was nothing to back up, 1 on success, 9 on failure;
        ' exceptions are raised again with a formatted message.
        Try
            '削除フラグを初期化
            DelFileFlag = False

            '処理施行フォルダを設定
            BackupDirPath = BKDirPath

            '拡張子を設定
            If fibkFlag = False Then
                ' .ibk marks a normal backup and .fibk a forced one; FileCountCheck counts only
                ' files with the current extension.
                FileExtension = ".ibk"
            Else
                FileExtension = ".fibk"
            End If

            'IT2System.xmlからバージョン情報を取得
            Dim Version As String = BackupTool.Common.readXML(System.IO.Path.Combine(BackupTool.Common.CONF_DIR_PATH, "IT2System.xml"), "BASIC_INFO", "VERSION")

            'ProcessManageXMLに書き込む用のクラスをインスタンス化
            Dim procXML As New WeldeVio.ClsCheckPointXml(BackupTool.Common.CONF_DIR_PATH)

            ' History logging, the checkpoint record and the generation limit apply only to
            ' automatic runs; a manual call skips all of them and never deletes anything.
            If AutoFlag = True Then
                '管理番号カウンタリセット
                BackupTool.Common.strSystemCount = 0

                ' The counter reset just above restarts the history numbers of this run at "001".
                WriteHistory("自動ﾊﾞｯｸｱｯﾌﾟ処理開始 : ﾊﾞｰｼﾞｮﾝ " & Version)
                '書き込み済みで更新された場合書き込みをおこなう
                procXML.writeXml("自動ﾊﾞｯｸｱｯﾌﾟ", ERR_CODE_AUTO_BACKUP)
                '件数制限チェック(自動バックアップ)
                If FileCountCheck() = False Then
                    WriteHistory("自動ﾊﾞｯｸｱｯﾌﾟ処理異常終了")
                    ' Fails before any archive is written, so nothing on disk changes.
                    Return 9
                End If
            End If


            'バックアップファイル名の作成
            BackupFileName = GetBackupFileName(Version)
            ' The name is also made available through MakeFileName so callers can find the archive
            ' (without its extension).
            MakeFileName = BackupFileName
            'バックアップファイルの作成
            Dim rtn As Integer = MakeBackupFile()
            ' MakeBackupFile returns 1 on success, which falls through to the cleanup below.
            Select Case rtn
                Case 0
                    'バックアップ対象外ファイル
                    Return 0
                Case 9
                    If AutoFlag = True Then
                        WriteHistory("自動ﾊﾞｯｸｱｯﾌﾟ処理異常終了")
                    End If
                    Return 9
            End Select

            ' The oldest backup is removed only after the new archive exists, so a failed run
            ' never lowers the number of backups.
            If AutoFlag = True Then
                If DelFileFlag = True Then
                    '古いバックアップ削除
                    IO.File.Delete(DelFilePath)
                End If
                WriteHistory("自動ﾊﾞｯｸｱｯﾌﾟ処理終了 : ﾊﾞｰｼﾞｮﾝ " & Version)
                '処理状態を削除する
                procXML.deleteXml()
            End If
            ' The checkpoint written at the start is removed only on this success path; failures
            ' leave it in place.
            Return 1
        Catch ex As Exception
            ' Automatic runs get the full message with stack trace, while manual runs get a
            ' shorter one.
            If AutoFlag = True Then
                WriteHistory("自動ﾊﾞｯｸｱｯﾌﾟ処理異常終了")
                Throw New Exception(ShowErrMsg("バックアップ処理に失敗しました", _
                                               ex.Message.ToString, _
                                               ex.StackTrace.ToString))
            Else
                Throw New Exception("バックアップ処理に失敗しました" & ex.Message.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' バックアップファイル件数チェック(7世代)
    ''' </summary>
    ''' <returns></returns>
    Private Function FileCountCheck() As Boolean

        ' Scans Common.BackupPath rather than the folder passed to Backup; Main passes the same
        ' path, so the two agree in that call.
        Try

            Dim cnt As Integer = 0
            Dim dt As New DataTable
            dt.Columns.Add(New DataColumn("key1", GetType(Date)))
            dt.Columns.Add(New DataColumn("key2", GetType(String)))
            Dim stPath As String

            ' A folder that had to be created holds no backups, so no deletion is scheduled.
            If IO.Directory.Exists(BackupPath) = False Then
                IO.Directory.CreateDirectory(BackupPath)
                Return True
            End If

            For Each stPath In IO.Directory.GetFiles(Common.BackupPath, "*" & FileExtension)
                Dim stFileName As String = System.IO.Path.GetFileName(stPath)
                Dim dt1 As DateTime = IO.File.GetCreationTime(stPath)
                Dim dr As DataRow = dt.NewRow
                dr("key1") = dt1
                dr("key2") = stFileName
                dt.Rows.Add(dr)
                cnt += 1
            Next stPath
            ' With 7 .ibk files already present, the oldest is marked; after the new backup there
            ' are 8, and deleting one brings the count back to 7.
            If cnt >= BackupTool.Common.bfLimit Then

                '削除フラグを有効にする
                DelFileFlag = True


                Dim dv As New DataView(dt)
                Dim sort As String = "key1 ASC,key2 ASC"
                dv.Sort = sort
                ' The rows are copied into a second table in sorted order, so Rows(0) is the
                ' earliest creation time, with the file name breaking ties.
                Dim dt1 As DataTable = dt.Clone

                For Each d As DataRowView In dv
                    dt1.ImportRow(d.Row)
                Next

                Dim stName As String = dt1.Rows(0).Item("key2").ToString
                DelFilePath = Path.Combine(BackupPath, stName)

                dv.Dispose()
                dt1.Dispose()
                dt.Dispose()
            End If
            Return True
        Catch ex As Exception
            ' Only the message is kept; the caller Backup wraps it again.
            Throw New Exception(ex.Message.ToString)
        End Try

    End Function

    ''' <summary>
    ''' バックアップファイル名
    ''' </summary>
    ''' <returns></returns>
    Public Property MakeFileName As String
        Get
            Return BackupFileName
        End Get
        Set(ByVal value As String)
            BackupFileName = value
        End Set
    End Property

    ''' <summary>
    ''' バックアップファイル作成(圧縮)を行います
    ''' </summary>
    Private Function MakeBackupFile() As Integer
        Try
            '圧縮ファイル作成
            Dim sfile As String = BackupFileName & FileExtension

            Dim getFiles(4) As String
            Dim inputFile As New ArrayList

            ' The separator at the end marks each entry as a folder; folders that do not exist are
            ' skipped.
            getFiles(0) = BackupTool.Common.MDB_DIR_PATH & BackupTool.Common.DirSep
            getFiles(1) = BackupTool.Common.CONF_DIR_PATH & BackupTool.Common.DirSep
            getFiles(2) = BackupTool.Common.SETTINGS_DIR_PATH & BackupTool.Common.DirSep
            getFiles(3) = BackupTool.Common.RPT_DIR_PATH & BackupTool.Common.DirSep
            getFiles(4) = BackupTool.Common.XSD_DIR_PATH & BackupTool.Common.DirSep
            For i As Integer = 0 To UBound(getFiles, 1)
                '指定フォルダの存在を確認
                If IO.Directory.Exists(getFiles(i)) = True Then
                    Dim files() As String = BackupTool.Common.GetFilesMostDeep(getFiles(i), "*.*")

                    Dim listArray As New ArrayList(files)
                    inputFile.AddRange(listArray)
                End If
            Next i
            ' No files in any of the five folders means there is nothing to back up; this is not
            ' treated as an error.
            If inputFile.Count = 0 Then
                Return 0
            End If

            '圧縮開始
            If BackupTool.Common.CompressionFile(BackupDirPath, sfile, inputFile) = False Then
                Return 9
            End If

            Return 1
        Catch ex As Exception
            Throw New Exception("バックアップ作成エラー" & ex.Message.ToString)
        End Try
    End Function
    ''' <summary>
    ''' バックアップファイル名取得
    ''' </summary>
    ''' <param name="ver"></param>
    ''' <returns></returns>
    Private Function GetBackupFileName(ByVal ver As String) As String
        Dim backupName As String

        ' A version of "1.2.3" becomes "123", giving "yyyyMMddHHmmss_123"; an empty version from a
        ' failed read leaves the name ending in "_". Because the name begins with a timestamp,
        ' sorting by name puts backups in date order.
        Try
            'バックアップファイル名の作成
            Dim sTime As String = Format$(Now, "yyyyMMddHHmmss")
            '.を取り除く
            ver = Replace(ver, ".", "")

            '日付(yyyyMMddHHmmss)+"_"+バージョン名
            backupName = sTime & "_" & ver

            Return backupName
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

End Class
