' Creates a timestamped backup archive of the application's data, configuration, settings, report,
' schema and certificate folders, with an optional rotation step for automatic runs. Backup is the
' entry point: it picks the archive extension, names the archive from the current time and the
' database version, and calls MakeBackupFile to gather and compress the files. On automatic runs
' FileCountCheck runs first and may record the oldest existing archive, which Backup deletes only
' after a new archive has been written. The private fields carry this state between the calls, so
' a Backup call sets them before the helpers read them.
Option Strict Off
Option Explicit On

Public Class CsAutoBackup
#Region "Variables"
    ''' <summary>
    ''' Set by FileCountCheck when the archive limit is reached; reset at the start of each Backup
    ''' so a previous run's choice is not reused.
    ''' </summary>
    Private DelFileFlag As Boolean
    Private DelFilePath As String
    Private BackupFileName As String
    Private BackupDirPath As String
    Private FileExtension As String
#End Region

    ''' <summary>
    ''' Returns 0 when none of the source folders hold files, 1 when an archive was written, and 9
    ''' when the count check or compression reports failure; exceptions are rethrown with a message,
    ''' and the history log is written only when AutoFlag is True.
    ''' </summary>
    Public Function Backup(ByVal BKDirPath As String, ByVal AutoFlag As Boolean, Optional ByVal fibkFlag As Boolean = False) As Integer
        Try
            DelFileFlag = False
            BackupDirPath = BKDirPath

            ' The extension is stored in a field because FileCountCheck and MakeBackupFile both
            ' depend on it, so it must be set before either of them runs.
            If Not fibkFlag Then
                FileExtension = ".ibk"
            Else
                FileExtension = ".fibk"
            End If

            Dim DBVersion As String = Common.readXML(IO.Path.Combine(Common.CONF_DIR_PATH, "IT2System.xml"), "BASIC_INFO", "VERSION")
            Dim XMLCP As New WeldeVio.ClsCheckPointXml(Common.CONF_DIR_PATH)
            If AutoFlag = True Then
                ' Only automatic runs write history entries and a checkpoint; the checkpoint is
                ' removed only on a successful run, so a failed run leaves it in place.
                Common.strSystemCount = 0
                Common.WriteHistory("自動ﾊﾞｯｸｱｯﾌﾟ処理開始 : ﾊﾞｰｼﾞｮﾝ " & DBVersion)
                XMLCP.writeXml("自動ﾊﾞｯｸｱｯﾌﾟ", "2000")
                If FileCountCheck() = False Then
                    Common.WriteHistory("自動ﾊﾞｯｸｱｯﾌﾟ処理異常終了")
                    Return 9
                End If
            End If
            BackupFileName = GetBackupFileName(DBVersion)
            MakeFileName = BackupFileName
            Dim rtn As Integer = MakeBackupFile()
            If rtn = 0 Then
                Return 0
            ElseIf rtn = 9 Then
                If AutoFlag = True Then
                    Common.WriteHistory("自動ﾊﾞｯｸｱｯﾌﾟ処理異常終了")
                End If
                Return 9
            End If
            ' Deleting the oldest archive after the new one exists keeps the count steady: with 7
            ' archives present, one is recorded, the eighth is written, and then the recorded one
            ' is removed, leaving 7.
            If AutoFlag = True Then
                If DelFileFlag = True Then
                    IO.File.Delete(DelFilePath)
                End If
                Common.WriteHistory("自動ﾊﾞｯｸｱｯﾌﾟ処理終了 : ﾊﾞｰｼﾞｮﾝ " & DBVersion)
                XMLCP.deleteXml()
            End If
            Return 1
        Catch ex As Exception
            If AutoFlag = True Then
                Common.WriteHistory("自動ﾊﾞｯｸｱｯﾌﾟ処理異常終了")
                Throw New Exception(Common.ShowErrMsg("バックアップ処理に失敗しました", ex.Message.ToString, ex.StackTrace.ToString))
            Else
                Throw New Exception("バックアップ処理に失敗しました" & ex.Message.ToString)
            End If
        End Try
    End Function

#Region "Check of Backup Limit"
    ''' <summary>
    ''' Builds a table of archives with the current extension, keyed by creation time and then file
    ''' name, so the first row after sorting is the oldest archive; a missing backup folder is
    ''' created and the check passes with nothing to delete.
    ''' </summary>
    Private Function FileCountCheck() As Boolean
        Try
            Dim fCount As Integer = 0

            Dim dt As New DataTable
            dt.Columns.Add(New DataColumn("key1", GetType(DateTime)))
            dt.Columns.Add(New DataColumn("key2", GetType(String)))
            If Not IO.Directory.Exists(Common.BackupPath) Then
                IO.Directory.CreateDirectory(Common.BackupPath)
                Return True
            End If

            Dim dr As DataRow

            For Each fPath As String In IO.Directory.GetFiles(Common.BackupPath, "*" & FileExtension)
                Dim fname As String = IO.Path.GetFileName(fPath)
                Dim ctime As DateTime = IO.File.GetCreationTime(fPath)

                dr = dt.NewRow
                dr("key1") = ctime
                dr("key2") = fname
                dt.Rows.Add(dr)
                fCount += 1
            Next

            ' Seven or more matching archives trigger rotation; with fewer, DelFileFlag stays
            ' False and nothing is deleted.
            If fCount >= 7 Then
                DelFileFlag = True
                Dim dv As New DataView(dt)
                Dim sort As String = "key1 ASC,key2 ASC"
                dv.Sort = sort

                ' The sorted view is copied row by row into a clone so that row 0 of tmpDt is the
                ' oldest entry, with ties on creation time broken by name.
                Dim tmpDt As DataTable = dt.Clone

                For Each tmpDv As DataRowView In dv
                    tmpDt.ImportRow(tmpDv.Row)
                Next

                Dim ext As String = tmpDt.Rows(0).Item("key2").ToString
                DelFilePath = IO.Path.Combine(Common.BackupPath, ext)
                dv.Dispose()
                tmpDt.Dispose()
                dt.Dispose()
            End If

            Return True
        Catch ex As Exception
            Throw New Exception(ex.Message.ToString)
        End Try
    End Function
#End Region

#Region "Make File Name"
    Public Property MakeFileName() As String
        Get
            Return BackupFileName
        End Get
        Set(ByVal Value As String)
            BackupFileName = Value
        End Set
    End Property
#End Region

#Region "Make Backup File"
    ''' <summary>
    ''' Gathers every file under each of the six folders that exists, passes the combined list to
    ''' Common.CompressionFile under BackupDirPath, and maps an empty list to 0 and a compression
    ''' failure to 9.
    ''' </summary>
    Private Function MakeBackupFile() As Integer
        Try
            Dim CompFilename As String
            CompFilename = BackupFileName & FileExtension

            Dim FolPath(5) As String
            Dim FileArray As New ArrayList
            FolPath(0) = Common.MDB_DIR_PATH & Common.DirSep
            FolPath(1) = Common.CONF_DIR_PATH & Common.DirSep
            FolPath(2) = Common.SETTINGS_DIR_PATH & Common.DirSep
            FolPath(3) = Common.RPT_DIR_PATH & Common.DirSep
            FolPath(4) = Common.XSD_DIR_PATH & Common.DirSep
            FolPath(5) = Common.CERT_DIR_PATH & Common.DirSep
            For i As Integer = 0 To UBound(FolPath)
                If IO.Directory.Exists(FolPath(i)) Then
                    Dim tmpArray As String() = Common.GetFilesMostDeep(FolPath(i), "*.*")
                    Dim tmpAry As New ArrayList(tmpArray)
                    FileArray.AddRange(tmpAry)
                End If
            Next
            If FileArray.Count = 0 Then
                Return 0
            Else
                If Not Common.CompressionFile(BackupDirPath, CompFilename, FileArray) Then
                    Return 9
                End If
            End If
            Return 1

        Catch ex As Exception
            Throw New Exception("バックアップ作成エラー" & ex.Message.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Produces the time as yyyyMMddHHmmss, an underscore, and the version with its dots removed,
    ''' so version 1.2.3 yields a name ending in _123; any exception gives an empty name.
    ''' </summary>
    Private Function GetBackupFileName(ByVal ver As String) As String
        Try
            ' ファイル名のための時間処理
            Dim strDate As String = Format(Now, "yyyyMMddHHmmss")
            ver = Replace(ver, ".", "")
            GetBackupFileName = strDate & "_" & ver

        Catch ex As Exception
            GetBackupFileName = String.Empty
        End Try
    End Function
#End Region

End Class
