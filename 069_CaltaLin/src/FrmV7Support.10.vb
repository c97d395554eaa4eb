' Helpers for a form that resets shipping, packing and picking data so it can be sent again. They
' read per-chain settings from an XML configuration file, back up the mdb folder, collect row
' indexes from ship-list and picking tables, queue DELETE statements for packing data, and extend
' UPDATE statements from DataSet child relations. getDeletePackingInfo appends to the shared
' SQLArray list, which is the kind of list ExecuteSQLAry runs in one transaction. All database
' helpers reuse the caller's open OleDbConnection and OleDbCommand, overwriting the command text
' each time. They build SQL by concatenation, passing text through EscapeSqlString and writing
' dates as #yyyy/MM/dd HH:mm:ss# literals.
Imports System.IO
Imports System
Imports System.Collections
Imports System.Runtime.InteropServices
Imports System.Data
Imports System.Data.OleDb
Partial Public Class FrmV7Support
    Inherits System.Windows.Forms.Form

#Region "定数　変数"

#End Region
#Region "出荷タイプ取得"
    ''' <summary>
    ''' 出荷タイプの取得
    ''' </summary>
    ''' <param name="strChainCode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getShipTypeFromSysconf(strChainCode As String, strUserCode As String) As Integer
        ' Maps the chain's default shipment type to a code: 1 for SHIPMENT and 2 for PACKING. It
        ' gives 0 when the file is missing, when no row is both USED and DEFAULT, or when TYPE
        ' holds any other text; in that last case the function ends without a Return and yields
        ' the Integer default 0. strUserCode does not affect the result.
        Dim sysconfFile As String
        Dim sysconfData As New DataSet
        Dim sysconfRows() As DataRow
        Dim shipTypeString As String= String.Empty
        Try
            ' The settings file sits at strMyPath + CONF_DIR, then a folder named after the chain
            ' code, then SYSCONF; the missing-file message calls it sysconf.xml.
            sysconfFile = Path.Combine(Path.Combine(strMyPath + CONF_DIR, strChainCode), SYSCONF)
            sysconfRows = Nothing
            If File.Exists(sysconfFile) = False Then
                MsgBox("対象チェーンの[sysconf.xml]が存在しません", MsgBoxStyle.Exclamation, Me.Text)
                Return 0
            End If
            sysconfData.ReadXml(sysconfFile)
            ' The filter compares the exact text 'TRUE', so other spellings or cases do not match.
            ' When several rows match, only the first is used. If the XML has no SHIPMENT_TYPE
            ' table, Tables returns Nothing and Select throws.
            sysconfRows = sysconfData.Tables("SHIPMENT_TYPE").Select("USED = 'TRUE' AND DEFAULT = 'TRUE'")
            If sysconfRows.Length = 0 Then
                Return 0
            End If
            shipTypeString = GetStringItem(sysconfRows(0)("TYPE"))
            Select Case shipTypeString
                Case "SHIPMENT"
                    Return 1
                Case "PACKING"
                    Return 2
            End Select
        Catch ex As System.Exception
            Throw ex
        Finally
            ' Dispose runs on every path, including the early Return statements above.
            sysconfData.Dispose()
            sysconfData = Nothing
        End Try
    End Function
#End Region
#Region "ピック関連"
    ''' <summary>
    ''' Reports whether picking is in use for the chain. It returns True only when the first
    ''' PICKING_USED row's TYPE parses as 1 or 3; a missing file, no rows, or any other TYPE gives
    ''' False.
    ''' </summary>
    Private Function getPickUseFromSysconf(strChainCode As String, strUserCode As String) As Boolean
        Dim sysconfFile As String
        Dim sysconfData As New DataSet
        Dim sysconfRows() As DataRow
        Dim strType As String = String.Empty
        Try
            sysconfFile = Path.Combine(Path.Combine(strMyPath + CONF_DIR, strChainCode), SYSCONF)
            sysconfRows = Nothing
            If File.Exists(sysconfFile) = False Then
                MsgBox("対象チェーンの[sysconf.xml]が存在しません", MsgBoxStyle.Exclamation, Me.Text)
                Return False
            End If
            sysconfData.ReadXml(sysconfFile)
            ' Select with an empty filter returns every row of the table, so the first row in file
            ' order decides the result.
            sysconfRows = sysconfData.Tables("PICKING_USED").Select(String.Empty)
            If sysconfRows.Length = 0 Then
                Return False
            End If
            ' GetIntegerItem yields an Integer that is stored here as text. A TYPE of "3" becomes
            ' 3, then "3", and matches; "abc" or an empty value becomes 0, then "0", and gives
            ' False.
            strType = GetIntegerItem(sysconfRows(0)("TYPE"))
            If strType = CStr(1) OrElse strType = CStr(3) Then
                Return True
            End If
            Return False
        Catch ex As System.Exception
            Throw ex
        Finally
            sysconfData.Dispose()
            sysconfData = Nothing
        End Try
    End Function
#End Region

#Region "共通関数"
    '*************************************************************************************************
    '*　NAME　       ：　getMDBBackup関数
    '*　機能        　：　FY計画・確定データ再送処理　前処理　バックアップサブファンクション
    '*　引数        　：　なし
    '* 返り値        ：　Boolean
    '*　備考         ：  
    '*　ログ	        ：　2014.11.05	新規作成
    '*************************************************************************************************
    Private Function getMDBBackup() As Boolean
        ' Copies the mdb folder under strMyPath into a new time-stamped folder under
        ' wk\backup\mdb_backup. Before copying, it deletes the oldest existing backup when more
        ' than two are present.
        Dim dirs() As String = Nothing
        Dim creationTime As DateTime = Nothing
        Dim deleteDir As String = String.Empty
        Dim strFromPath As String = IO.Path.Combine(strMyPath, "mdb")
        Dim strToPath As String = String.Empty
        Dim strBackupPath As String = IO.Path.Combine(strMyPath & "\wk\", "backup")
        Try
            If Not Directory.Exists(strBackupPath) Then
                Directory.CreateDirectory(strBackupPath)
            End If
            strBackupPath = IO.Path.Combine(strBackupPath, "mdb_backup")
            If Not Directory.Exists(strBackupPath) Then
                Directory.CreateDirectory(strBackupPath)
            End If
            'コピー先のディレクトリ作成
            strToPath = IO.Path.Combine(strBackupPath, Format(Now, "yyyyMMddHHmmss") & "_MDB")
            '一番古い日時のフォルダを調べる
            dirs = Directory.GetDirectories(strBackupPath)
            ' The count is taken before the new folder exists, because CopyDirectory creates it
            ' later. With three backups present, the oldest is removed and one is added, leaving
            ' three; with two, nothing is removed and the new one makes three. Only one folder is
            ' deleted per call, so a folder already holding five backups keeps five.
            If dirs.Length > 2 Then
                For Each dir As String In dirs
                    '初回ループ処理もしくは現在の最古フォルダよりも古いフォルダが出現した場合の処理
                    If deleteDir = String.Empty OrElse creationTime > Directory.GetCreationTime(dir) Then
                        '現在の最古フォルダを記録
                        creationTime = Directory.GetCreationTime(dir)
                        ' The first folder seeds the search, and a later folder replaces it only
                        ' when its creation time is strictly older, so on a tie the earlier listed
                        ' folder is kept.
                        deleteDir = dir
                    End If
                Next
                '最古フォルダがわかったので削除
                Directory.Delete(deleteDir, True)
            End If
            ' If the mdb source folder does not exist, CopyDirectory returns quietly and no backup
            ' folder is created, although the deletion above has already happened.
            CopyDirectory(strFromPath, strToPath)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Recursively copies every file and subfolder of sourceDirPath into destDirPath, overwriting
    ''' files of the same name. Each copied file is left with Normal attributes, so a later copy
    ''' into the same place can overwrite it.
    ''' </summary>
    Private Sub CopyDirectory(sourceDirPath As String, _
                                  destDirPath As String)

        Dim srcDirName As String
        Try
            srcDirName = Path.GetFileName(sourceDirPath)

            ' A missing source is not an error; the call simply does nothing.
            If Not Directory.Exists(sourceDirPath) Then
                Return
            End If

            If Not Directory.Exists(destDirPath) Then
                Directory.CreateDirectory(destDirPath)
            Else
                ' An existing destination has its read-only flags cleared first, since File.Copy
                ' with overwrite fails on a read-only target.
                RemoveReadonlyAttribute(destDirPath)
            End If

            ' ファイルのコピー
            Dim srcFileName As String
            For Each srcFile As String In Directory.GetFiles(sourceDirPath)
                srcFileName = Path.GetFileName(srcFile)
                File.Copy(srcFile, Path.Combine(destDirPath, srcFileName), True)
                ' Setting Normal replaces every attribute of the copy, so read-only, hidden or
                ' archive flags carried over from the source are removed.
                File.SetAttributes(Path.Combine(destDirPath, srcFileName), FileAttributes.Normal)
            Next
            ' ディレクトリのコピー
            Dim subSrcDirName As String
            For Each subSrcDir As String In Directory.GetDirectories(sourceDirPath)
                subSrcDirName = Path.GetFileName(subSrcDir)
                ' Recursion happens after the files at the current level are copied, so a failure
                ' deeper down leaves the upper levels' files already in place.
                CopyDirectory(subSrcDir, Path.Combine(destDirPath, subSrcDirName))
            Next

        Catch ex As Exception
            ' Any failure is wrapped here, including one rethrown from a nested call. An error
            ' three folders deep therefore arrives with the prefix and stack text repeated once
            ' per level, and the original exception type is not kept.
            Throw New Exception("ファイルのコピーエラー : CopyDirectory" + vbCrLf _
                                + ex.Message.ToString() + vbCrLf _
                                 + ex.StackTrace.ToString())
        End Try

    End Sub
    ''' <summary>
    ''' Walks dirPath and all of its subfolders, clearing the read-only flag from each folder and
    ''' file that has it.
    ''' </summary>
    Public Sub RemoveReadonlyAttribute(dirPath As String)

        Try
            Dim dirInfo As DirectoryInfo = New DirectoryInfo(dirPath)

            '属性にReadOnlyが含まれている場合、解除する
            If (dirInfo.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                ' Assigning Normal drops every other flag as well, not just ReadOnly; items
                ' without ReadOnly are left untouched.
                dirInfo.Attributes = FileAttributes.Normal
            End If

            ' サブディレクトリにあるファイル、フォルダを再帰的に処理
            Dim fileInfo As FileInfo
            For Each fileInfo In dirInfo.GetFiles()
                If (fileInfo.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
                    fileInfo.Attributes = FileAttributes.Normal
                End If
            Next

            ' Subfolders are handled by recursion after the files of the current folder.
            For Each subDir As String In Directory.GetDirectories(dirPath)
                RemoveReadonlyAttribute(subDir)
            Next

        Catch ex As Exception
            Throw ex
        End Try

    End Sub
    '*************************************************************************************************
    '*　NAME　      　：　ExecuteSQLAry関数
    '*　機能        　：　更新情報格納Arrayを基にデータを更新
    '*　引数        　：　更新文字列Array，DB接続，DBコマンド
    '* 返り値        ：　Boolean
    '*　備考         ：  
    '*　ログ	        ：　2014.01.08　新規作成
    '*************************************************************************************************
    Private Function ExecuteSQLAry(ByVal SQLArray As ArrayList, _
                                   ByVal dbCon As OleDbConnection, _
                                   ByVal dbCmd As OleDbCommand) As Boolean

        Try
            ' All statements in SQLArray run in one transaction on the caller's open connection,
            ' so either every statement commits or, on the first failure, none does. The
            ' connection must not already have an active transaction.
            Dim dbTran As OleDbTransaction = dbCon.BeginTransaction()
            dbCmd.Transaction = dbTran
            For Each strSQL As String In SQLArray
                dbCmd.CommandText = strSQL
                dbCmd.Transaction = dbTran
                Try
                    ' A negative count is treated as failure. ADO.NET reports -1 for statements
                    ' that are not INSERT, UPDATE or DELETE, so only data-changing statements
                    ' belong in the list. An UPDATE that matches zero rows returns 0 and counts as
                    ' success.
                    If dbCmd.ExecuteNonQuery < 0 Then
                        MsgBox("SQL実行に失敗しました" + vbCrLf + strSQL, MsgBoxStyle.Exclamation, "更新処理")
                        dbTran.Rollback()
                        Return False
                    End If
                Catch oex As OleDbException
                    ' The failing statement's text is shown so the user can see which entry
                    ' stopped the batch; the transaction is rolled back before returning False.
                    MsgBox("SQL実行に失敗しました" + vbCrLf _
                           + oex.Message + vbCrLf + strSQL, MsgBoxStyle.Exclamation, "更新処理")
                    dbTran.Rollback()
                    Return False
                End Try
            Next
            ' Reached only when every statement succeeded. An empty list commits an empty
            ' transaction and returns True.
            dbTran.Commit()
            Return True
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
    '*************************************************************************************************
    '*　NAME　      　：　getDeletePackingInfo関数
    '*　機能        　：　対象出荷データの梱包情報を削除するためのSQLを作成し、更新情報格納Arrayに格納する
    '*　引数        　：　出荷指示一覧インデックスarray
    '* 返り値        ：　Boolean
    '*　備考         ：  
    '*　ログ	        ：　2014.06.10　新規作成
    '*************************************************************************************************
    Private Function getDeletePackingInfo(ByVal indexArray As ArrayList, _
                                          ByVal strChainCode As String, _
                                          ByVal strUserCode As String, _
                                          ByVal dbCon As OleDbConnection, _
                                          ByVal dbCmd As OleDbCommand) As Boolean
        ' Queues, but does not run, DELETE statements for the packing data tied to the given
        ' ship-list indexes, appending them to the shared SQLArray list. It adds one statement per
        ' distinct packing manager number in PACKING_INFO, then one per index in
        ' PACKING_DETAIL_RELATION.
        Dim strSQL As String = String.Empty
        Dim packingMgrArray As New ArrayList
        Try
            ' The manager numbers are read from PACKING_DETAIL_RELATION at this point, which works
            ' because the relation deletes below are only queued, so the rows are still present.
            ' Example: indexes 10 and 11 that share manager M1 give one PACKING_INFO delete for M1
            ' and two relation deletes.
            packingMgrArray = getPackingManageNo(indexArray, dbCon, dbCmd, strChainCode, strUserCode)
            '梱包マネージャー一覧を基に梱包情報ヘッダー削除
            For Each packingMgr As String In packingMgrArray
                strSQL = "DELETE FROM PACKING_INFO"
                strSQL = strSQL + " WHERE PI_CHAIN_CD = '" + EscapeSqlString(strChainCode) + "'"
                strSQL = strSQL + " AND PI_USER_CD = '" + EscapeSqlString(strUserCode) + "'"
                strSQL = strSQL + " AND PI_PACKING_MGR_NO = '" + EscapeSqlString(packingMgr) + "'"
                ' Statements are added in order, so when the batch runs, header rows are deleted
                ' before relation rows.
                SQLArray.Add(strSQL)
            Next
            For Each index As String In indexArray
                strSQL = "DELETE FROM PACKING_DETAIL_RELATION"
                strSQL = strSQL + " WHERE PR_CHAIN_CD = '" + EscapeSqlString(strChainCode) + "'"
                strSQL = strSQL + " AND PR_USER_CD = '" + EscapeSqlString(strUserCode) + "'"
                strSQL = strSQL + " AND PR_OL_INDEX = '" + EscapeSqlString(index) + "'"
                SQLArray.Add(strSQL)
            Next
            ' Returns True whenever no exception occurs, including when indexArray is empty and
            ' nothing is queued.
            Return True
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
    '*************************************************************************************************
    '*　NAME　      　：　getOrderShipIndexList関数
    '*　機能        　：　該当チェーンコード・ユーザーコード・出荷日の出荷指示一覧を取得し，出荷指示一覧インデックスのarrayを返して終了
    '*　引数        　：　チェーンコード，ユーザーコード，出荷日
    '* 戻り値        ：　出荷指示一覧インデックスArray
    '*　備考         ：  
    '*　ログ	        ：　2014.06.10　新規作成
    '*************************************************************************************************
    Private Function getOrderShipIndexList(ByVal strChainCode As String, _
                                       ByVal strUserCode As String, _
                                       ByVal sendDate As String, _
                                       ByVal dbCon As OleDbConnection, _
                                       ByVal dbCmd As OleDbCommand) As ArrayList
        ' Returns the OL_INDEX values, as read, of every ORDERSHIP_LIST row for the chain, user
        ' and ship-transmission date. The list is empty when nothing matches.
        Dim strSQL As String = String.Empty
        Dim dbReader As OleDbDataReader
        Dim indexList As New ArrayList
        Try
            'SQL文の作成
            strSQL = "SELECT * FROM ORDERSHIP_LIST"
            strSQL = strSQL + " WHERE OL_CHAIN_CD = '" + EscapeSqlString(strChainCode) + "'"
            strSQL = strSQL + " AND OL_USER_CD = '" + EscapeSqlString(strUserCode) + "'"
            ' sendDate is parsed with GetDateItem. Text that does not parse becomes the minimum
            ' Date value, so the query matches only rows stamped with that value instead of
            ' failing. The comparison is equality, so the stored date must match to the second.
            strSQL = strSQL + " AND OL_SHIPTRANS_DATE = #" + Format(GetDateItem(sendDate), "yyyy/MM/dd HH:mm:ss") + "#"

            'DB接続
            dbCmd.CommandText = strSQL
            'データの抽出
            dbReader = dbCmd.ExecuteReader

            '出荷指示一覧インデックスを配列に格納
            Do Until Not dbReader.Read
                indexList.Add(dbReader("OL_INDEX"))
            Loop

            ' The reader is closed before returning so the shared command can be reused for the
            ' caller's next query.
            dbReader.Close()
            dbReader = Nothing

            Return indexList

        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
    '*************************************************************************************************
    '*　NAME　      　：　getPickingIndexList関数
    '*　機能        　：　該当チェーンコード・ユーザーコード・出荷日のピック情報インデックスを取得し，配列を返して終了
    '*　引数        　：　チェーンコード，ユーザーコード，出荷日
    '* 戻り値        ：　ピック情報インデックスArray
    '*　備考         ：  
    '*　ログ	        ：　2014.09.26　新規作成
    '*************************************************************************************************
    Private Function getPickingIndexList(ByVal strChainCode As String, _
                                       ByVal strUserCode As String, _
                                       ByVal sendDate As String, _
                                       ByVal dbCon As OleDbConnection, _
                                       ByVal dbCmd As OleDbCommand) As ArrayList

        ' Same lookup as getOrderShipIndexList, but against PICKING_ORDERSHIP_LIST, returning
        ' POL_INDEX values.
        Dim strSQL As String = String.Empty
        Dim dbReader As OleDbDataReader
        Dim indexList As New ArrayList
        Try
            'SQL文の作成
            strSQL = "SELECT * FROM PICKING_ORDERSHIP_LIST"
            strSQL = strSQL + " WHERE POL_CHAIN_CD = '" + EscapeSqlString(strChainCode) + "'"
            strSQL = strSQL + " AND POL_USER_CD = '" + EscapeSqlString(strUserCode) + "'"
            ' Same date handling as the ship-list query: unparsable text becomes the minimum Date
            ' value.
            strSQL = strSQL + " AND POL_SHIPTRANS_DATE = #" + Format(GetDateItem(sendDate), "yyyy/MM/dd HH:mm:ss") + "#"

            'DB接続
            dbCmd.CommandText = strSQL
            'データの抽出
            dbReader = dbCmd.ExecuteReader

            'ピック元出荷リストインデックスを配列に格納
            Do Until Not dbReader.Read
                indexList.Add(dbReader("POL_INDEX"))
            Loop

            dbReader.Close()
            dbReader = Nothing

            Return indexList

        Catch ex As System.Exception
            Throw ex
        End Try

    End Function
    '*************************************************************************************************
    '*　NAME　      　：　getOrderShipIndexListForNonPack関数
    '*　機能        　：　該当チェーンコード・ユーザーコード・出荷日の出荷指示情報から，梱包以外の梱包情報ヘッダーインデックスを取得し，arrayを返して終了
    '*　引数        　：　チェーンコード，ユーザーコード，出荷日
    '* 戻り値        ：　梱包情報ヘッダーインデックスArray
    '*　備考         ：  
    '*　ログ	        ：　2015.07.09　新規作成
    '*************************************************************************************************
    Private Function getOrderShipIndexListForNonPack(ByVal strChainCode As String, _
                                       ByVal strUserCode As String, _
                                       ByVal sendDate As String, _
                                       ByVal dbCon As OleDbConnection, _
                                       ByVal dbCmd As OleDbCommand) As ArrayList
        ' Reads the same rows as getOrderShipIndexList but collects OL_EXTRA_TEXT1 instead of
        ' OL_INDEX. Values are added raw, so a DBNull cell is added as DBNull and duplicates are
        ' kept.
        Dim strSQL As String = String.Empty
        Dim dbReader As OleDbDataReader
        Dim indexList As New ArrayList
        Try
            'SQL文の作成
            strSQL = "SELECT * FROM ORDERSHIP_LIST"
            strSQL = strSQL + " WHERE OL_CHAIN_CD = '" + EscapeSqlString(strChainCode) + "'"
            strSQL = strSQL + " AND OL_USER_CD = '" + EscapeSqlString(strUserCode) + "'"
            strSQL = strSQL + " AND OL_SHIPTRANS_DATE = #" + Format(GetDateItem(sendDate), "yyyy/MM/dd HH:mm:ss") + "#"

            'DB接続
            dbCmd.CommandText = strSQL
            'データの抽出
            dbReader = dbCmd.ExecuteReader

            '梱包情報ヘッダーインデックスを収集先TEMPに書きこみ
            Do Until Not dbReader.Read
                indexList.Add(dbReader("OL_EXTRA_TEXT1"))
            Loop

            dbReader.Close()
            dbReader = Nothing

            Return indexList

        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
    '*************************************************************************************************
    '*　NAME　      　：　getPackingManageNo関数
    '*　機能        　：　インデックス一覧を元に該当する梱包マネージャー一覧を返すための関数
    '*　引数        　：　出荷指示データリストインデックス，チェーンコード，ユーザーコード
    '* 戻り値        ：　梱包マネージャーArray
    '*　備考         ：  
    '*　ログ	        ：　2014.09.25　新規作成
    '*************************************************************************************************
    Private Function getPackingManageNo(ByVal indexArray As ArrayList, _
                                       ByVal dbCon As OleDbConnection, _
                                       ByVal dbCmd As OleDbCommand, _
                                       ByVal strChainCode As String, _
                                       ByVal strUserCode As String) As ArrayList
        ' For each ship-list index, queries PACKING_DETAIL_RELATION for its packing manager
        ' numbers. It gathers them into one list without duplicates, in the order they are first
        ' seen.
        Dim strSQL As String
        Dim strColName As String
        Dim dbReader As OleDbDataReader
        Dim packMgrArray As ArrayList
        Dim strPackMgrNo As String
        Try
            strSQL = String.Empty
            strColName = String.Empty
            strSQL = String.Empty
            packMgrArray = New ArrayList
            strPackMgrNo = String.Empty
            '出荷指示データインデックスによる出荷明細取得
            For Each strIndex As String In indexArray
                strSQL = "SELECT DISTINCT PR_PI_PACKING_MGR_NO FROM PACKING_DETAIL_RELATION"
                strSQL = strSQL + " WHERE PR_CHAIN_CD = '" + EscapeSqlString(strChainCode) + "'"
                strSQL = strSQL + " AND PR_USER_CD = '" + EscapeSqlString(strUserCode) + "'"
                ' One query is run per index, so n indexes mean n round trips on the same command.
                strSQL = strSQL + " AND PR_OL_INDEX = '" + EscapeSqlString(strIndex) + "'"
                'DB接続
                dbCmd.CommandText = strSQL
                'データの抽出
                dbReader = dbCmd.ExecuteReader
                Do Until Not dbReader.Read
                    ' DBNull becomes an empty string through GetStringItem, so a missing manager
                    ' number is kept once as "".
                    strPackMgrNo = GetStringItem(dbReader("PR_PI_PACKING_MGR_NO"))
                    ' Contains keeps the list unique across all indexes; DISTINCT only removes
                    ' repeats within a single index's query. Example: index A yields M1 and M2,
                    ' index B yields M2 and M3, and the result is M1, M2, M3.
                    If Not packMgrArray.Contains(strPackMgrNo) Then
                        packMgrArray.Add(strPackMgrNo)
                    End If
                Loop
                ' Closing the reader before the next iteration is required, since the same command
                ' issues the next ExecuteReader.
                dbReader.Close()
                dbReader = Nothing
            Next
            Return packMgrArray
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function

    '*************************************************************************************************
    '*　NAME　      　：　getDrBaseInfo関数
    '*　機能        　：　更新対象データのDataRowからテーブル名，送信日項目名，チェーン項目名，ユーザー項目名を取得する
    '*　引数        　：　更新対象データのDataRow，テーブル名，送信日項目名，チェーン項目名，ユーザー項目名
    '* 戻り値        ：　Boolean
    '*　備考         ：  
    '*************************************************************************************************
    Private Function getDrBaseInfo(ByVal dr As DataRow, _
                                   ByRef tableName As String, _
                                   ByRef colName As String, _
                                   ByRef chainColName As String, _
                                   ByRef UserColName As String) As Boolean
        ' Copies the table name, send-date column, chain column and user column from dr into the
        ' ByRef arguments. It stops at the first empty value with a message and returns False;
        ' outputs filled before that point keep their new values.
        Try
            ' A DBNull or empty cell counts as undefined. A column missing from the row's table
            ' throws instead, and the exception is rethrown.
            If GetStringItem(dr("TABLE_NAME")) <> String.Empty Then
                tableName = GetStringItem(dr("TABLE_NAME"))
            Else
                MsgBox("[TABLE_NAME]が定義されていません", MsgBoxStyle.Exclamation, "更新処理")
                Return False
            End If
            If GetStringItem(dr("SEND_DATE_COL_NAME")) <> String.Empty Then
                colName = GetStringItem(dr("SEND_DATE_COL_NAME"))
            Else
                MsgBox("[SEND_DATE_COL_NAME]が定義されていません", MsgBoxStyle.Exclamation, "更新処理")
                Return False
            End If
            If GetStringItem(dr("CHAIN_COL")) <> String.Empty Then
                chainColName = GetStringItem(dr("CHAIN_COL"))
            Else
                MsgBox("[CHAIN_COL]が定義されていません", MsgBoxStyle.Exclamation, "更新処理")
                Return False
            End If
            If GetStringItem(dr("USER_COL")) <> String.Empty Then
                UserColName = GetStringItem(dr("USER_COL"))
            Else
                MsgBox("[USER_COL]が定義されていません", MsgBoxStyle.Exclamation, "送信日取得")
                Return False
            End If
            Return True
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function

    '*************************************************************************************************
    '*　NAME　      　：　getUpdateString関数
    '*　機能        　：　更新対象データのDataRowを引数に，更新文の「0000」以降のSTRINGを返すためのSQL生成関数
    '*　引数        　：　更新文テンプレート，更新対象データのDataRow→テーブル名，更新対象項目名，キー項目TAG名，キー項目値
    '* 戻り値        ：　更新STRING
    '*　備考         ：  
    '*　ログ	        ：　2014.02.05　新規作成
    '*                 2014.09.25  メソッド分割
    '*　          ：  2014.10.04  定数→テンプレートSQL出力用要素引数化、SQLテンプレートからのデータ取得処理分割
    '*************************************************************************************************
    Private Sub getUpdateString(ByVal dr As DataRow, ByRef strSQL As String)
        'ReSendInfoが必要なもの(型が一致しない場合や、他のテーブルとキーを合わせるためにDependentRowテーブル等のキー項目をテーブル名と一致させるべき場合)
        Dim nowTime As DateTime = Now
        ' Appends ", column = value" fragments to strSQL in place. strSQL must therefore already
        ' hold an UPDATE ... SET with at least one assignment for the result to be valid.
        Dim NULLDataTrgArray As New ArrayList
        Dim sysDateUpdateTrgArray As New ArrayList
        Dim updateTrgInfHash As New Hashtable
        Try
            ' Each source may be Nothing when the row's table has no matching ReSendInfo_
            ' relation; the checks below treat that the same as an empty list.
            NULLDataTrgArray = getPropertyColNames(dr, "NULL_UPDATE_COL_INFO")
            sysDateUpdateTrgArray = getPropertyColNames(dr, "SYS_DATE_UPDATE_COL_INFO")
            updateTrgInfHash = getUpdateInfo(dr)
            'NULL更新項目が設定されている場合
            '要素数分割り当てSQLを生成
            If NULLDataTrgArray IsNot Nothing AndAlso NULLDataTrgArray.Count > 0 Then
                For i As Integer = 0 To NULLDataTrgArray.Count - 1
                    strSQL = strSQL + ", " + GetStringItem(NULLDataTrgArray(i)) + " = NULL"
                Next
            End If
            'システム日付更新項目が設定されている場合
            '要素数分割り当てSQLを生成
            If sysDateUpdateTrgArray IsNot Nothing AndAlso sysDateUpdateTrgArray.Count > 0 Then
                For i As Integer = 0 To sysDateUpdateTrgArray.Count - 1
                    ' All system-date columns get the single nowTime captured at the start, so
                    ' they carry identical timestamps. Example: NULL column A, date column B and
                    ' update entry C mapped to 'x' produce "..., A = NULL, B = #yyyy/MM/dd
                    ' HH:mm:ss#, C = 'x'".
                    strSQL = strSQL + ", " + GetStringItem(sysDateUpdateTrgArray(i)) + " = #" + Format(nowTime, "yyyy/MM/dd HH:mm:ss") + "#"
                Next
            End If

            '更新情報対応の為追加 2014.09.30
            If updateTrgInfHash IsNot Nothing AndAlso updateTrgInfHash.Count > 0 Then
                ' Hashtable enumeration order is not defined, so these assignments may not follow
                ' the order of the child rows.
                For Each hkey As String In updateTrgInfHash.Keys
                    strSQL = strSQL + ", " + hkey + " = " + GetStringItem(updateTrgInfHash(hkey))
                Next
            End If


        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub
    '*************************************************************************************************
    '*　NAME　      　：　getPropertyColNames関数
    '*　機能        　：　出荷データを元にタグ名に対応する項目名のArrayを返す
    '*　引数        　：　出荷データ，タグ名
    '* 戻り値        ：　Array
    '*　備考         ：  
    '*　ログ	        ：　2014.10.05　新規作成
    '*************************************************************************************************
    Private Function getPropertyColNames(ByVal targetDr As DataRow, ByVal tagName As String) As ArrayList
        ' Returns the COL_NAME of each child row reached through the relation "ReSendInfo_" +
        ' tagName. It returns Nothing when that relation is absent, and an empty list when the
        ' relation exists but the row has no children.
        Dim nuColNameArray As ArrayList
        Try
            nuColNameArray = New ArrayList
            'NULLアップデート項目の参照キーが無ければNULLを
            '親子関係の取得
            If Not targetDr.Table.ChildRelations.Contains("ReSendInfo_" + tagName) Then
                Return Nothing
            End If
            Dim childRows() As DataRow
            childRows = targetDr.GetChildRows("ReSendInfo_" + tagName)
            For Each cDr As DataRow In childRows
                nuColNameArray.Add(GetStringItem(cDr("COL_NAME")))
            Next
            Return nuColNameArray
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
    '*************************************************************************************************
    '*　NAME　      　：　getUpdateInfo関数
    '*　機能        　：　更新項目キー，値のハッシュを返す
    '*　引数        　：　出荷データ
    '* 戻り値        ：　Hashtable
    '*　備考         ：  
    '*　ログ	        ：　2014.10.05　新規作成
    '*************************************************************************************************
    Private Function getUpdateInfo(ByVal targetDr As DataRow) As Hashtable
        ' Builds a column-to-value map from the ReSendInfo_UPDATE_COL_INFO child rows, returning
        ' Nothing when that relation is absent.
        Dim updateInfoHash As Hashtable
        Dim childRows() As DataRow
        Try
            updateInfoHash = New Hashtable
            '更新項目の参照キーが無ければNULLを
            '親子関係の取得
            If Not targetDr.Table.ChildRelations.Contains("ReSendInfo_UPDATE_COL_INFO") Then
                Return Nothing
            End If
            childRows = targetDr.GetChildRows("ReSendInfo_UPDATE_COL_INFO")
            For Each cDr As DataRow In childRows
                ' TYPE "0" marks a text value, which is wrapped in single quotes; any other TYPE
                ' inserts VALUE exactly as written. Example: COL_NAME X with VALUE abc and TYPE 0
                ' gives "'abc'", while TYPE 1 with VALUE 5 gives "5".
                If GetStringItem(cDr("TYPE")) = "0" Then
                    ' Hashtable.Add throws on a repeated COL_NAME, so two child rows for the same
                    ' column make the whole call fail.
                    updateInfoHash.Add(GetStringItem(cDr("COL_NAME")), "'" + GetStringItem(cDr("VALUE")) + "'")
                Else
                    updateInfoHash.Add(GetStringItem(cDr("COL_NAME")), GetStringItem(cDr("VALUE")))
                End If
            Next
            Return updateInfoHash
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Turns any cell value into text. DBNull gives an empty string, and so does a Nothing
    ''' argument, because its ToString call throws and the Catch supplies the empty string.
    ''' </summary>
    Private Function GetStringItem(ByVal obj As Object) As String
        Dim strItem As String
        Try
            '値がnullであれば戻り分は""
            If IsDBNull(obj) Then Return String.Empty
            strItem = obj.ToString()
        Catch ex As Exception
            strItem = String.Empty
        End Try
        Return strItem
    End Function

    ''' <summary>
    ''' Parses a value as Integer and returns 0 for DBNull or for text that is not a whole number,
    ''' so a stored 0 cannot be told apart from a failed parse. Example: " 12" gives 12, while "1.5"
    ''' gives 0.
    ''' </summary>
    Private Function GetIntegerItem(ByVal obj As Object) As Integer
        Dim intItem As Integer
        Try
            intItem = 0
            If IsDBNull(obj) Then Return 0
            If Integer.TryParse(obj, intItem) Then
                Return intItem
            Else
                Return 0
            End If
        Catch ex As Exception
            intItem = 0
        End Try
        Return intItem
    End Function


    ''' <summary>
    ''' Parses a value as Date and returns Nothing, the minimum Date value, for DBNull or text that
    ''' does not parse. Callers format that value into a query rather than treating it as an error.
    ''' </summary>
    Private Function GetDateItem(ByVal obj As Object) As Date
        Dim dateItem As Date
        Try
            dateItem = Nothing
            If IsDBNull(obj) Then Return Nothing
            If Date.TryParse(obj, dateItem) Then
                Return dateItem
            Else
                Return Nothing
            End If
        Catch ex As Exception
            dateItem = Nothing
        End Try
        Return dateItem
    End Function

    'SQL文字列リテラル用に引用符をエスケープする
    Private Function EscapeSqlString(ByVal value As String) As String
        ' Doubles each single quote so the value can sit inside a '...' literal; for example, ab'c
        ' becomes ab''c.
        Return Replace(value, "'", "''")
    End Function

#End Region
#Region "フォーム入力項目イベント　チェーン選択処理"
    ''' <summary>
    ''' イオン請求テストデータ再送
    ''' chainCode　5B
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnAEONSet_Click(sender As Object, e As EventArgs) Handles btnAEONSet.Click
        ' After a Yes confirmation, marks the selected user company's invoice test data as unsent.
        ' It backs up the mdb folder first and records a history entry on success.
        Try
            Dim vendeeCode As String = String.Empty
            'コンボボックスから選択された利用会社の会社コードを取得
            If IsNothing(cboSendUser.SelectedItem) _
            OrElse GetStringItem(cboSendUser.SelectedItem) = String.Empty Then
                MsgBox("利用会社が選択されていません", MsgBoxStyle.Exclamation, "利用会社選択エラー")
                Exit Sub
            Else
                ' The first CodeListValue field of the selected item is used as the code passed to
                ' the update; the second field is only shown in messages.
                vendeeCode = CodeListValue(GetStringItem(cboSendUser.SelectedItem), 0)
            End If

            If MsgBox("利用会社[" + CodeListValue(GetStringItem(cboSendUser.SelectedItem), 1) _
                      + "（" + vendeeCode + "）]の請求テスト送信データを未送信に設定します" + vbCrLf + _
                      "よろしいですか？", MsgBoxStyle.Information + MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.No Then
                Exit Sub
            End If
            'バックアップ
            getMDBBackup()
            ' The backup runs before the update, and its Boolean result is not checked. An
            ' exception from the backup goes to the Catch below, so the update never starts. A
            ' False result from the update ends the handler without a history entry or completion
            ' message.
            If Not AEONInvoiceUpdate(vendeeCode) Then
                Exit Sub
            End If
            AEONregistProcHistory("請求テストデータ再送信設定", "請求テストデータ再送信設定完了 チェーン：イオンＢＭＳ１．３", 0)
            MsgBox("利用会社[" + CodeListValue(GetStringItem(cboSendUser.SelectedItem), 1) _
                      + "（" + vendeeCode + "）]の請求テスト送信データを未送信に設定しました", _
                      MsgBoxStyle.Information, Me.Text)
        Catch ex As Exception
            ' Every exception, including backup and update failures, is shown with its stack trace
            ' instead of propagating out of the event handler.
            MsgBox(ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, "イオン請求テストデータ再送信設定")
        End Try
    End Sub
#End Region

End Class
