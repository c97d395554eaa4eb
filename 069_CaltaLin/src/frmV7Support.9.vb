' Clears the recorded send date-time on records that were already sent, in local Access (.mdb)
' databases, so those records can be sent again, and logs each run to a process-history table.
' Every update routine first reads the rows of the ReSendInfo table in the shared dataset dsXML
' that match the chain code and data title, ordered by DATA_NO. It opens the .mdb that DB_NAME
' names under strMyPath & MDB_DIR. For each row it builds an UPDATE that sets the send-date column
' to NULL where chain, user and the exact send date-time match. UpdateSendDate runs each statement
' in its own transaction. The shipment, packing, non-packing and invoice variants instead queue
' their statements in the shared SQLArray list and pass them to ExecuteSQLAry on one connection.
' After success, registProcHistory writes a history row keyed by getManageNo, and getShipType
' works out a shipment type from a per-chain XML file, with sysconf as the fallback.
Option Explicit On

Imports System.Data.OleDb
Imports System.Management
Imports IT2Compress
Partial Public Class FrmV7Support
    Inherits System.Windows.Forms.Form

    'V7関連

    '************************************************************************/
    '* 関数    : UpdateSendDate
    '* 機能    : 送信日時のクリア
    '* 引数    : strChainCode:チェーンコード,strUserCode:ユーザーコード,dataTitle:データ名,sendDate:送信日時
    '* 戻り値  : なし
    '************************************************************************/
    Private Function UpdateSendDate(ByVal strChainCode As String _
                                     , ByVal strUserCode As String _
                                     , ByVal dataTitle As String _
                                     , ByVal sendDate As String) As Boolean

        ' Declared outside the Try so that the Finally block can still close a connection left
        ' open when an exception leaves the loop partway through a row.
        Dim Sender_Conn As OleDbConnection = Nothing        'DBコネクト
        Try
            Dim Sender_Cmd As OleDbCommand                  'DBコマンド
            Dim strProvider As String                       'プロバイダー文字列
            Dim drArray() As DataRow = Nothing              'データ行の配列
            Dim strDBName As String = String.Empty          '対象DB名
            Dim strTableName As String = String.Empty       '対象テーブル名
            Dim strSendDateCol As String = String.Empty     '送信日付のカラム名
            Dim strChainCol As String = String.Empty        'チェーンコードカラム名
            Dim strUserCol As String = String.Empty         'ユーザーコードカラム名
            Dim intCount As Integer = 0
            Dim strUpdate As String = String.Empty
            ' Taken once per call, so that every row with an UPDATE_COL_NAME gets the same
            ' timestamp, even when the rows go to different databases.
            Dim dtmDate As Date = Now()

            ' A missing ReSendInfo table counts as nothing to clear and returns True. An existing
            ' table with no matching rows returns False, with no message.
            If Not dsXML.Tables.Contains("ReSendInfo") Then
                Return True
            End If

            '再送信情報テーブルのデータを取得
            drArray = dsXML.Tables("ReSendInfo").Select("CHAIN_CODE = '" & strChainCode & "'" & _
                                            " AND DATA_TITLE = '" & dataTitle & "'", "DATA_NO")
            ' No configuration row for this chain and data title means the caller gets False and
            ' the user sees no dialog.
            If drArray.Length = 0 Then
                Return False
            End If

            ' Unlike the other update routines, this one reads DB_NAME from each row and opens a
            ' connection per row, so rows of one data title may point at different .mdb files.
            For Each dr As DataRow In drArray
                '再送信情報内の対象DB名を取得
                If GetStringItem(dr("DB_NAME")) <> String.Empty Then
                    strDBName = GetStringItem(dr("DB_NAME"))
                Else
                    MsgBox("[DB_NAME]が定義されていません", MsgBoxStyle.Exclamation, "更新処理")
                    Return False
                End If

                '再送信情報内の対象テーブル名を取得
                If GetStringItem(dr("TABLE_NAME")) <> String.Empty Then
                    strTableName = GetStringItem(dr("TABLE_NAME"))
                Else
                    MsgBox("[TABLE_NAME]が定義されていません", MsgBoxStyle.Exclamation, "更新処理")
                    Return False
                End If

                '再送信情報内の対象テーブルの送信日付カラム名を取得
                If GetStringItem(dr("SEND_DATE_COL_NAME")) <> String.Empty Then
                    strSendDateCol = GetStringItem(dr("SEND_DATE_COL_NAME"))
                Else
                    MsgBox("[SEND_DATE_COL_NAME]が定義されていません", MsgBoxStyle.Exclamation, "更新処理")
                    Return False
                End If

                '再送信情報内の対象テーブルのチェーンコードカラム名を取得
                If GetStringItem(dr("CHAIN_COL")) <> String.Empty Then
                    strChainCol = GetStringItem(dr("CHAIN_COL"))
                Else
                    MsgBox("[CHAIN_COL]が定義されていません", MsgBoxStyle.Exclamation, "更新処理")
                    Return False
                End If

                '再送信情報内の対象テーブルのユーザーコードカラム名を取得
                If GetStringItem(dr("USER_COL")) <> String.Empty Then
                    strUserCol = GetStringItem(dr("USER_COL"))
                Else
                    MsgBox("[USER_COL]が定義されていません", MsgBoxStyle.Exclamation, "送信日取得")
                    Return False
                End If

                'RECVDBが存在しない場合は更新処理をスキップ
                If Not System.IO.File.Exists(strMyPath & MDB_DIR & strDBName) Then
                    MsgBox("[" & strDBName & "]が存在しません", MsgBoxStyle.Exclamation, "更新処理")
                    Return False
                End If


                'プロバイダー文字列にMDBファイルのパスをセット
                strProvider = Nothing
                ' Concatenation adds no path separators, so strMyPath and MDB_DIR must already
                ' carry them for the Data Source to resolve.
                strProvider = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                                strMyPath & MDB_DIR & strDBName

                Sender_Conn = New OleDbConnection(strProvider)      'コネクションの設定
                Sender_Conn.Open()                                  'RECVDBをオープン
                Sender_Cmd = Sender_Conn.CreateCommand()            'コマンドオブジェクトの作成

                ' Table and column names are inserted as they appear in the ReSendInfo row, so
                ' they must be valid Jet identifiers for the statement to parse.
                strUpdate = "UPDATE " & strTableName & " SET "
                strUpdate = strUpdate & strSendDateCol & " = NULL"

                'Add Start 2015/06/20
                'フラグは以下に対応
                '1:対象のデータのセンドフラグのみ下ろす
                '2:対象のデータのセンドフラグおよびセンド日時を下ろす
                If GetStringItem(dr("DELETE_COL_NAME_2")) <> String.Empty Then
                    ' When DELETE_COL_NAME_2 is set, a second column is nulled in the same
                    ' statement, giving for example "UPDATE T SET SD = NULL, FLG = NULL".
                    strUpdate = strUpdate & ", " & GetStringItem(dr("DELETE_COL_NAME_2")) & " = NULL"
                End If


                'ADD Start 2014/12/18
                If GetStringItem(dr("UPDATE_COL_NAME")) <> String.Empty Then
                    ' The optional UPDATE_COL_NAME is stamped with dtmDate as a Jet date literal
                    ' between # signs, formatted to whole seconds.
                    strUpdate = strUpdate & ", " & GetStringItem(dr("UPDATE_COL_NAME")) & " = #" & Format(dtmDate, "yyyy/MM/dd HH:mm:ss") & "#"
                End If
                'ADD End 2014/12/18

                strUpdate = strUpdate & " WHERE " & strChainCol & " = '" & Replace(strChainCode, "'", "''") & "'"
                strUpdate = strUpdate & " AND " & strUserCol & " = '" & Replace(strUserCode, "'", "''") & "'"
                ' sendDate is parsed by GetDateItem and re-formatted to second precision, and it
                ' must equal the stored value exactly. The same column is set to NULL, so running
                ' the statement a second time matches no rows.
                strUpdate = strUpdate & " AND " & strSendDateCol & " = #" & Format(GetDateItem(sendDate), "yyyy/MM/dd HH:mm:ss") & "#"

                Sender_Cmd.CommandText = strUpdate

                'トランザクションの開始
                Dim objTran As OleDbTransaction = Sender_Conn.BeginTransaction()
                'SQL文の実行
                Sender_Cmd.Transaction = objTran
                Try
                    ' ExecuteNonQuery returns the number of affected rows. Zero is not treated as
                    ' a failure, so a row that matches nothing still commits and logs 伝票数：0.
                    intCount = Sender_Cmd.ExecuteNonQuery()
                    If intCount < 0 Then
                        MsgBox("データの更新に失敗しました", MsgBoxStyle.Exclamation, "更新処理")
                        objTran.Rollback()
                        Return False
                    End If
                    'SQLが実行できない時
                Catch ex As OleDbException
                    MsgBox("データの更新に失敗しました" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "更新処理")
                    objTran.Rollback()
                    Return False
                End Try
                'コミット処理
                objTran.Commit()

                ' The command and connection are released before the next row. This way the
                ' Finally block only closes a connection from a row that was interrupted.
                Sender_Cmd.CommandText = Nothing
                Sender_Cmd = Nothing

                Sender_Conn.Close()
                Sender_Conn = Nothing

                ' One history entry is written per ReSendInfo row, with intCount as that row's
                ' affected count. The chain shown is the second field of the current cboSendChain
                ' selection, not strChainCode.
                registProcHistory("再送信設定", "再送信設定完了 チェーン：" & CodeListValue(GetStringItem(cboSendChain.SelectedItem), 1) & _
                                  " データ種：" & dataTitle & _
                                  " 伝票数：" & intCount & _
                                  " 送信日時：" & sendDate _
                                  )

            Next
            ' Reached only after every matching row has been checked, executed and committed.
            Return True

        Catch ex As Exception
            Throw ex
        Finally
            If Sender_Conn IsNot Nothing Then Sender_Conn.Close()
        End Try

    End Function

    '************************************************************************/
    '* 関数    : ShipmentUpdate
    '* 機能    : 出荷での送信日時のクリア
    '* 引数    : strChainCode:チェーンコード,strUserCode:ユーザーコード,dataTitle:データ名,sendDate:送信日時
    '* 戻り値  : なし
    '************************************************************************/
    Private Function ShipmentUpdate(ByVal strChainCode As String _
                                     , ByVal strUserCode As String _
                                     , ByVal dataTitle As String _
                                     , ByVal sendDate As String) As Boolean

        ' Both objects are declared outside the Try so that Finally can clean up after an early
        ' Return or an exception.
        Dim Sender_Conn As OleDbConnection = Nothing            'DBコネクト
        Dim Sender_Cmd As OleDbCommand = Nothing                'DBコマンド
        Try
            Dim strProvider As String                           'プロバイダー文字列
            Dim drArray() As DataRow = Nothing                  'データ行の配列
            Dim strDBName As String = String.Empty              'DB名
            Dim strTableName As String = String.Empty           'テーブル名
            Dim strSendDateCol As String = String.Empty         '送信日時カラム名
            Dim strChainCol As String = String.Empty            'チェーンコードカラム名
            Dim strUserCol As String = String.Empty             'ユーザーコードカラム名

            Dim strUpdate As String = String.Empty              '更新SQL文
            ' A missing ReSendInfo table returns True, and an empty match returns False, the same
            ' as in UpdateSendDate.
            If Not dsXML.Tables.Contains("ReSendInfo") Then
                Return True
            End If

            '再送信情報テーブルのデータを取得
            drArray = dsXML.Tables("ReSendInfo").Select("CHAIN_CODE = '" & strChainCode & "'" & _
                                            " AND DATA_TITLE = '" & dataTitle & "'", "DATA_NO")
            If drArray.Length = 0 Then
                Return False
            End If

            '対象DB名の取得
            If GetStringItem(drArray(0)("DB_NAME")) <> String.Empty Then
                strDBName = GetStringItem(drArray(0)("DB_NAME"))
            Else
                MsgBox("[DB_NAME]が定義されていません", MsgBoxStyle.Exclamation, "更新処理")
                Return False
            End If

            'RECVDBが存在しない場合は更新処理をスキップ
            If Not System.IO.File.Exists(strMyPath & MDB_DIR & strDBName) Then
                MsgBox("[" & strDBName & "]が存在しません", MsgBoxStyle.Exclamation, "更新処理")
                Return False
            End If

            'プロバイダー文字列にMDBファイルのパスをセット
            strProvider = Nothing
            strProvider = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                            strMyPath & MDB_DIR & strDBName

            Sender_Conn = New OleDbConnection(strProvider)      'コネクションの設定
            Sender_Conn.Open()                                  'RECVDBをオープン
            Sender_Cmd = Sender_Conn.CreateCommand()            'コマンドオブジェクトの作成

            '再送信情報から対象テーブル名、日付カラム名、チェーンカラム名を取得
            For Each dr As DataRow In drArray

                ' getDrBaseInfo supplies this row's table, send-date, chain and user column names
                ' through its arguments. A False result stops the method before any SQL runs.
                If Not getDrBaseInfo(dr, strTableName, strSendDateCol, strChainCol, strUserCol) Then
                    Return False
                End If

                'update文の作成
                strUpdate = "UPDATE " & strTableName & " SET "
                ' The send-date column is set to NULL and also used in the WHERE clause, so each
                ' statement clears exactly the records sent at sendDate.
                strUpdate = strUpdate & strSendDateCol & " = NULL"

                '追加項目のupdate文
                getUpdateString(dr, strUpdate)

                ' Chain and user codes have their single quotes doubled. The send date is matched
                ' to the second in Jet #...# literal form.
                strUpdate = strUpdate & " WHERE " & strChainCol & " = '" & Replace(strChainCode, "'", "''") & "'"
                strUpdate = strUpdate & " AND " & strUserCol & " = '" & Replace(strUserCode, "'", "''") & "'"
                strUpdate = strUpdate & " AND " & strSendDateCol & " = #" & Format(GetDateItem(sendDate), "yyyy/MM/dd HH:mm:ss") & "#"

                ' SQLArray is a member list outside this method. Statements from all rows pile up
                ' there and run as one batch.
                SQLArray.Add(strUpdate)
            Next

            '出荷情報のSQL実行
            If Not ExecuteSQLAry(SQLArray, Sender_Conn, Sender_Cmd) Then
                Return False
            End If


            Sender_Cmd.CommandText = Nothing
            Sender_Cmd = Nothing

            ' The connection is closed before logging because registProcHistory opens its own
            ' connection to the HistoryInfo database.
            Sender_Conn.Close()
            Sender_Conn = Nothing

            ' The result of registProcHistory is ignored, so a failed history write does not
            ' change this method's True.
            registProcHistory("再送信設定", "再送信設定完了 チェーン：" & CodeListValue(GetStringItem(cboSendChain.SelectedItem), 1) & _
                              " データ種：" & dataTitle & " 送信日時：" & sendDate _
                              )
            'Update End 2014/12/22

            Return True

        Catch ex As Exception
            Throw ex
        Finally
            ' Finally runs after every Return above as well. It clears whichever of the command
            ' and connection are still set.
            If Not IsNothing(Sender_Cmd) Then
                Sender_Cmd.CommandText = Nothing
                Sender_Cmd = Nothing
            End If

            If Not IsNothing(Sender_Conn) Then
                Sender_Conn.Close()
                Sender_Conn = Nothing
            End If
        End Try

    End Function

    '************************************************************************/
    '* 関数    : PackingUpdate
    '* 機能    : ピッキング業務での送信日時のクリア
    '* 引数    : strChainCode:チェーンコード,strUserCode:ユーザーコード,dataTitle:データ名,sendDate:送信日時
    '* 戻り値  : なし
    '************************************************************************/
    Private Function PackingUpdate(ByVal strChainCode As String _
                                     , ByVal strUserCode As String _
                                     , ByVal dataTitle As String _
                                     , ByVal sendDate As String _
                                     , Optional ByVal packMode As Integer = 0) As Boolean

        Dim Sender_Conn As OleDbConnection = Nothing            'DBコネクト
        Dim Sender_Cmd As OleDbCommand = Nothing                'DBコマンド
        Try
            Dim strProvider As String                           'プロバイダー文字列
            Dim drArray() As DataRow = Nothing                  'データ行の配列
            Dim strDBName As String = String.Empty              '対象DB名
            Dim strTableName As String = String.Empty           '対象テーブル名
            Dim strSendDateCol As String = String.Empty         '送信日付のカラム名
            Dim strChainCol As String = String.Empty            'チェーンコードのカラム名
            Dim strUserCol As String = String.Empty             'ユーザーコードのカラム名
            Dim intCount As Integer = 0
            Dim strUpdate As String = String.Empty
            Dim dtmDate As Date = Now()
            Dim alList As ArrayList = New ArrayList()           '対象ピッキング情報
            ' Decided before the ReSendInfo check. It picks which lookup gathers the IDs to remove
            ' later.
            Dim isPick As Boolean = getPickUseFromSysconf(strChainCode, strUserCode)

            If Not dsXML.Tables.Contains("ReSendInfo") Then
                Return True
            End If

            '再送信情報テーブルのデータを取得
            drArray = dsXML.Tables("ReSendInfo").Select("CHAIN_CODE = '" & strChainCode & "'" & _
                                            " AND DATA_TITLE = '" & dataTitle & "'", "DATA_NO")
            ' As in the other routines, an existing ReSendInfo table without rows for this chain
            ' and title returns False.
            If drArray.Length = 0 Then
                Return False
            End If

            ' The first row's DB_NAME decides the single database used for the ID lookup, the
            ' updates and the packing deletions.
            If GetStringItem(drArray(0)("DB_NAME")) <> String.Empty Then
                strDBName = GetStringItem(drArray(0)("DB_NAME"))
            Else
                MsgBox("[DB_NAME]が定義されていません", MsgBoxStyle.Exclamation, "更新処理")
                Return False
            End If


            'RECVDBが存在しない場合は更新処理をスキップ
            If Not System.IO.File.Exists(strMyPath & MDB_DIR & strDBName) Then
                MsgBox("[" & strDBName & "]が存在しません", MsgBoxStyle.Exclamation, "更新処理")
                Return False
            End If

            'プロバイダー文字列にMDBファイルのパスをセット
            strProvider = Nothing
            strProvider = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                            strMyPath & MDB_DIR & strDBName

            ' One connection is shared by the ID lookup, getDeletePackingInfo and ExecuteSQLAry,
            ' so all three see the same database.
            Sender_Conn = New OleDbConnection(strProvider)      'コネクションの設定
            Sender_Conn.Open()                                  'RECVDBをオープン
            Sender_Cmd = Sender_Conn.CreateCommand()            'コマンドオブジェクトの作成

            '対象パッキングIDの取得
            If isPick Then
                ' The lookup runs before ExecuteSQLAry, so it reads the records while their
                ' send-date columns still hold sendDate. Moving it after the batch could find
                ' nothing.
                alList = getPickingIndexList(strChainCode, strUserCode, sendDate, Sender_Conn, Sender_Cmd)
            Else
                alList = getOrderShipIndexList(strChainCode, strUserCode, sendDate, Sender_Conn, Sender_Cmd)
            End If

            '再送信情報から対象テーブル名、日付カラム名、チェーンカラム名を取得
            For Each dr As DataRow In drArray

                If Not getDrBaseInfo(dr, strTableName, strSendDateCol, strChainCol, strUserCol) Then
                    Return False
                End If

                'update文の作成
                strUpdate = "UPDATE " & strTableName & " SET "
                strUpdate = strUpdate & strSendDateCol & " = NULL"

                '追加項目のupdate文
                If packMode = 0 Then
                    getUpdateString(dr, strUpdate)
                End If

                strUpdate = strUpdate & " WHERE " & strChainCol & " = '" & Replace(strChainCode, "'", "''") & "'"
                strUpdate = strUpdate & " AND " & strUserCol & " = '" & Replace(strUserCode, "'", "''") & "'"
                strUpdate = strUpdate & " AND " & strSendDateCol & " = #" & Format(GetDateItem(sendDate), "yyyy/MM/dd HH:mm:ss") & "#"

                ' These statements are added to the shared SQLArray, so they run only in the
                ' ExecuteSQLAry call below.
                SQLArray.Add(strUpdate)

            Next

            'パッキング情報の消込
            If packMode = 0 Then
                ' getDeletePackingInfo receives the IDs gathered earlier and the same connection.
                ' A False result returns before the queued updates run.
                If Not getDeletePackingInfo(alList, strChainCode, strUserCode, Sender_Conn, Sender_Cmd) Then
                    Return False
                End If
            End If

            'パッキング情報のSQL実行
            If Not ExecuteSQLAry(SQLArray, Sender_Conn, Sender_Cmd) Then
                Return False
            End If


            Sender_Cmd.CommandText = Nothing
            Sender_Cmd = Nothing

            Sender_Conn.Close()
            Sender_Conn = Nothing

            ' History is written only after both the deletion step and the batch have succeeded.
            registProcHistory("再送信設定", "再送信設定完了 チェーン：" & CodeListValue(GetStringItem(cboSendChain.SelectedItem), 1) & _
                  " データ種：" & dataTitle & " 送信日時：" & sendDate _
                  )
            Return True

        Catch ex As Exception
            Throw ex
        Finally
            If Not IsNothing(Sender_Cmd) Then
                Sender_Cmd.CommandText = Nothing
                Sender_Cmd = Nothing
            End If

            If Not IsNothing(Sender_Conn) Then
                Sender_Conn.Close()
                Sender_Conn = Nothing
            End If
        End Try
    End Function

    '************************************************************************/
    '* 関数    : NonPackingUpdate
    '* 機能    : パッキングなしの出荷での送信日時のクリア
    '* 引数    : strChainCode:チェーンコード,strUserCode:ユーザーコード,dataTitle:データ名,sendDate:送信日時
    '* 戻り値  : なし
    '************************************************************************/
    Private Function NonPackingUpdate(ByVal strChainCode As String _
                                     , ByVal strUserCode As String _
                                     , ByVal dataTitle As String _
                                     , ByVal sendDate As String) As Boolean

        Dim Sender_Conn As OleDbConnection = Nothing            'DBコネクト
        Dim Sender_Cmd As OleDbCommand = Nothing                'DBコマンド
        Try
            Dim strProvider As String                           'プロバイダー文字列
            Dim drArray() As DataRow = Nothing                  'データ行の配列
            Dim strDBName As String = String.Empty              '対象DB名
            Dim strTableName As String = String.Empty           '対象テーブル名
            Dim strSendDateCol As String = String.Empty         '送信日付のカラム名
            Dim strChainCol As String = String.Empty            'チェーンコードのカラム名
            Dim strUserCol As String = String.Empty             'ユーザーコードのカラム名
            Dim intCount As Integer = 0
            Dim strUpdate As String = String.Empty
            Dim dtmDate As Date = Now()
            Dim alList As ArrayList = New ArrayList()           '対象ピッキング情報
            ' Computed the same way as in PackingUpdate.
            Dim isPick As Boolean = getPickUseFromSysconf(strChainCode, strUserCode)

            If Not dsXML.Tables.Contains("ReSendInfo") Then
                Return True
            End If

            '再送信情報テーブルのデータを取得
            drArray = dsXML.Tables("ReSendInfo").Select("CHAIN_CODE = '" & strChainCode & "'" & _
                                            " AND DATA_TITLE = '" & dataTitle & "'", "DATA_NO")
            If drArray.Length = 0 Then
                Return False
            End If

            If GetStringItem(drArray(0)("DB_NAME")) <> String.Empty Then
                strDBName = GetStringItem(drArray(0)("DB_NAME"))
            Else
                MsgBox("[DB_NAME]が定義されていません", MsgBoxStyle.Exclamation, "更新処理")
                Return False
            End If


            'RECVDBが存在しない場合は更新処理をスキップ
            If Not System.IO.File.Exists(strMyPath & MDB_DIR & strDBName) Then
                MsgBox("[" & strDBName & "]が存在しません", MsgBoxStyle.Exclamation, "更新処理")
                Return False
            End If

            'プロバイダー文字列にMDBファイルのパスをセット
            strProvider = Nothing
            strProvider = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                            strMyPath & MDB_DIR & strDBName

            Sender_Conn = New OleDbConnection(strProvider)      'コネクションの設定
            Sender_Conn.Open()                                  'RECVDBをオープン
            Sender_Cmd = Sender_Conn.CreateCommand()            'コマンドオブジェクトの作成

            '対象パッキングIDの取得
            alList = getOrderShipIndexListForNonPack(strChainCode, strUserCode, sendDate, Sender_Conn, Sender_Cmd)

            '再送信情報から対象テーブル名、日付カラム名、チェーンカラム名を取得
            For Each dr As DataRow In drArray

                ' Same per-row name lookup as in the other routines. A False result aborts before
                ' any statement runs.
                If Not getDrBaseInfo(dr, strTableName, strSendDateCol, strChainCol, strUserCol) Then
                    Return False
                End If

                'update文の作成
                strUpdate = "UPDATE " & strTableName & " SET "
                strUpdate = strUpdate & strSendDateCol & " = NULL"

                '追加項目のupdate文
                getUpdateString(dr, strUpdate)

                strUpdate = strUpdate & " WHERE " & strChainCol & " = '" & Replace(strChainCode, "'", "''") & "'"
                strUpdate = strUpdate & " AND " & strUserCol & " = '" & Replace(strUserCode, "'", "''") & "'"
                strUpdate = strUpdate & " AND " & strSendDateCol & " = #" & Format(GetDateItem(sendDate), "yyyy/MM/dd HH:mm:ss") & "#"

                ' Added to the shared SQLArray for the batch below.
                SQLArray.Add(strUpdate)
            Next

            'パッキング情報の消込
            If Not getDeletePackingInfo(alList, strChainCode, strUserCode, Sender_Conn, Sender_Cmd) Then
                Return False
            End If


            'パッキング情報のSQL実行
            If Not ExecuteSQLAry(SQLArray, Sender_Conn, Sender_Cmd) Then
                Return False
            End If


            Sender_Cmd.CommandText = Nothing
            Sender_Cmd = Nothing

            Sender_Conn.Close()
            Sender_Conn = Nothing

            registProcHistory("再送信設定", "再送信設定完了 チェーン：" & CodeListValue(GetStringItem(cboSendChain.SelectedItem), 1) & _
                  " データ種：" & dataTitle & " 送信日時：" & sendDate _
                  )
            Return True

        Catch ex As Exception
            Throw ex
        Finally
            If Not IsNothing(Sender_Cmd) Then
                Sender_Cmd.CommandText = Nothing
                Sender_Cmd = Nothing
            End If

            If Not IsNothing(Sender_Conn) Then
                Sender_Conn.Close()
                Sender_Conn = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Clears send dates for invoice data and also removes the matching INVOICE_LIST rows. Both
    ''' kinds of statement are queued in SQLArray and run in one ExecuteSQLAry call.
    ''' </summary>
    Private Function InvoiceUpdate(ByVal strChainCode As String _
                                     , ByVal strUserCode As String _
                                     , ByVal dataTitle As String _
                                     , ByVal sendDate As String) As Boolean

        Dim Sender_Conn As OleDbConnection = Nothing            'DBコネクト
        Dim Sender_Cmd As OleDbCommand = Nothing                'DBコマンド
        Try
            Dim strProvider As String                           'プロバイダー文字列
            Dim drArray() As DataRow = Nothing                  'データ行の配列

            Dim strDBName As String = String.Empty              'DB名
            Dim strTableName As String = String.Empty           'テーブル名
            Dim strSendDateCol As String = String.Empty         '送信日時カラム名
            Dim strChainCol As String = String.Empty            'チェーンコードカラム名
            Dim strUserCol As String = String.Empty             'ユーザーコードカラム名
            Dim intCount As Integer = 0
            'Add Start 2014/12/22
            Dim strSqlString As String = String.Empty                'SQL文の入れ物
            ' Assigned but not read in this routine. Any timestamp for extra columns comes from
            ' getUpdateString.
            Dim dtmDate As Date = Now()
            'Add End 2014/12/22

            If Not dsXML.Tables.Contains("ReSendInfo") Then
                Return True
            End If

            '再送信情報テーブルのデータを取得
            drArray = dsXML.Tables("ReSendInfo").Select("CHAIN_CODE = '" & strChainCode & "'" & _
                                            " AND DATA_TITLE = '" & dataTitle & "'", "DATA_NO")
            If drArray.Length = 0 Then
                Return False
            End If

            '対象DB名の取得
            If GetStringItem(drArray(0)("DB_NAME")) <> String.Empty Then
                strDBName = GetStringItem(drArray(0)("DB_NAME"))
            Else
                MsgBox("[DB_NAME]が定義されていません", MsgBoxStyle.Exclamation, "更新処理")
                Return False
            End If

            'RECVDBが存在しない場合は更新処理をスキップ
            If Not System.IO.File.Exists(strMyPath & MDB_DIR & strDBName) Then
                MsgBox("[" & strDBName & "]が存在しません", MsgBoxStyle.Exclamation, "更新処理")
                Return False
            End If

            'プロバイダー文字列にMDBファイルのパスをセット
            strProvider = Nothing
            strProvider = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & _
                            strMyPath & MDB_DIR & strDBName

            Sender_Conn = New OleDbConnection(strProvider)      'コネクションの設定
            Sender_Conn.Open()                                  'RECVDBをオープン
            Sender_Cmd = Sender_Conn.CreateCommand()            'コマンドオブジェクトの作成

            '再送信情報から対象テーブル名、日付カラム名、チェーンカラム名を取得
            For Each dr As DataRow In drArray

                ' A failed name lookup returns False before any statement, including the DELETE,
                ' reaches the database.
                If Not getDrBaseInfo(dr, strTableName, strSendDateCol, strChainCol, strUserCol) Then
                    Return False
                End If

                '更新SQL文の作成
                strSqlString = "UPDATE " & strTableName & " SET "
                strSqlString = strSqlString & strSendDateCol & " = NULL"

                '追加項目のupdate文
                getUpdateString(dr, strSqlString)

                '韓国での改修分吸収対応（作業②）
                strSqlString = strSqlString & " WHERE " & strChainCol & " = '" & Replace(strChainCode, "'", "''") & "'"
                ' The user code has its quotes doubled like the chain code. The send date must
                ' match to the second.
                strSqlString = strSqlString & " AND " & strUserCol & " = '" & Replace(strUserCode, "'", "''") & "'"
                strSqlString = strSqlString & " AND " & strSendDateCol & " = #" & Format(GetDateItem(sendDate), "yyyy/MM/dd HH:mm:ss") & "#"

                'Update End 2014/12/22

                SQLArray.Add(strSqlString)

                'インボイスリストの列削除
                strSqlString = "DELETE FROM INVOICE_LIST "
                ' The DELETE is queued once per ReSendInfo row, so two rows queue the same DELETE
                ' twice. The second copy then removes nothing.
                strSqlString = strSqlString & " WHERE IL_CHAIN_CD = '" & Replace(strChainCode, "'", "''") & "'"
                strSqlString = strSqlString & " AND IL_USER_CD = '" & Replace(strUserCode, "'", "''") & "'"
                ' IL_TRANS_DATE is compared with the same second-precision literal used for the
                ' send-date column, so both statements target the same send.
                strSqlString = strSqlString & " AND IL_TRANS_DATE = #" & Format(GetDateItem(sendDate), "yyyy/MM/dd HH:mm:ss") & "#"

                SQLArray.Add(strSqlString)
            Next

            ' Updates and deletes run together in queue order: each row's UPDATE, then its DELETE.
            If Not ExecuteSQLAry(SQLArray, Sender_Conn, Sender_Cmd) Then
                Return False
            End If
            Sender_Cmd.CommandText = Nothing
            Sender_Cmd = Nothing

            Sender_Conn.Close()
            Sender_Conn = Nothing

            ' Logged only after the batch succeeds. The logging result does not affect the return
            ' value.
            registProcHistory("再送信設定", "再送信設定完了 チェーン：" & CodeListValue(GetStringItem(cboSendChain.SelectedItem), 1) & _
                              " データ種：" & dataTitle & " 送信日時：" & sendDate _
                              )
            'Update End 2014/12/22

            Return True

        Catch ex As Exception
            Throw ex
        Finally
            If Not IsNothing(Sender_Cmd) Then
                Sender_Cmd.CommandText = Nothing
                Sender_Cmd = Nothing
            End If

            If Not IsNothing(Sender_Conn) Then
                Sender_Conn.Close()
                Sender_Conn = Nothing
            End If
        End Try
    End Function


    '************************************************************************/
    '* 関数    : registProcHistory
    '* 機能    : 処理履歴書込み
    '* 引数    : strTitle:処理名,strContents:処理内容,intLevel:処理レベル
    '* 戻り値  : True:取得成功,False:取得失敗
    '************************************************************************/
    Public Function registProcHistory(ByVal strTitle As String, ByVal strContents As String, Optional ByVal intLevel As Integer = 0) As Boolean
        Dim strInsSQL As String                                 'insert文格納用
        Dim strProvider As String                               'プロバイダー文字列

        Dim Sender_Conn As OleDbConnection = Nothing            'DBコネクト
        Dim Sender_Cmd As OleDbCommand = Nothing                'DBコマンド
        Dim strManageNo As String                               '管理ＮＯ
        Dim strContent70 As String
        Dim strChainCode As String = String.Empty
        Dim strChainName As String = String.Empty
        Dim strUserCode As String = String.Empty
        Dim strUserName As String = String.Empty
        Dim strDBName As String = String.Empty
        Try

            ' Mid keeps at most the first 70 characters. Shorter contents pass through unchanged.
            strContent70 = Mid(strContents, 1, 70)

            ' Codes and names come from the current combo box selections, not from the caller.
            ' Field 0 is treated as the code and field 1 as the name.
            strChainCode = CodeListValue(GetStringItem(cboSendChain.SelectedItem), 0)
            strChainName = CodeListValue(GetStringItem(cboSendChain.SelectedItem), 1)
            strUserCode = CodeListValue(GetStringItem(cboSendUser.SelectedItem), 0)
            strUserName = CodeListValue(GetStringItem(cboSendUser.SelectedItem), 1)


            '送信データの作成
            Dim strVer As String = getVersion()             '送信するV7バージョンを読み込む'

            '処理履歴テーブルのデータ行を配列で取得

            If Not dsXML.Tables.Contains("HistoryInfo") Then
                ' Without a HistoryInfo table, nothing is logged and the method returns False,
                ' with no message.
                Return False
            End If


            ' Only the first HistoryInfo row is read. An empty table throws here, and the outer
            ' Catch turns that into False.
            strDBName = CStr(dsXML.Tables("HistoryInfo").Rows(0)("DB_NAME"))

            'プロバイダー文字列にMDBファイルのパスをセット
            strProvider = Nothing
            strProvider = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & strMyPath & MDB_DIR & strDBName

            Sender_Conn = New OleDbConnection(strProvider)                                      'コネクションの設定
            Sender_Conn.Open()                                  'MDBをオープン
            Sender_Cmd = Sender_Conn.CreateCommand()            'コマンドオブジェクトの作成
            ' Each call takes a fresh management number, which becomes PH_NO.
            strManageNo = getManageNo()


            strInsSQL = "INSERT INTO PROC_HISTORY ("
            strInsSQL = strInsSQL & "PH_NO,PH_CHAIN_CD,PH_CHAIN_NAME,PH_CLAIM_CD,PH_CLAIM_NAME,PH_LEVEL,PH_PROC_NAME,PH_PROC_CONTENTS,PH_EXTRA_TEXT1,PH_ADD_DATE)"
            ' Text values have their quotes doubled, intLevel goes in as an unquoted number, and
            ' Now is turned into text by implicit conversion for PH_ADD_DATE.
            strInsSQL = strInsSQL & " VALUES ('" & strManageNo & "','" & Replace(strChainCode, "'", "''") & "','" & Replace(strChainName, "'", "''") & "','" & Replace(strUserCode, "'", "''") & "','" & Replace(strUserName, "'", "''") & "'," & intLevel & ",'" & Replace(strTitle, "'", "''") & "','" & Replace(strContent70, "'", "''") & "','" & Replace(strVer, "'", "''") & "','" & Now & "')"

            Sender_Cmd.CommandText = strInsSQL


            'トランザクション開始
            Dim objTran As OleDbTransaction = Sender_Conn.BeginTransaction()

            'トランザクションの設定
            Sender_Cmd.Transaction = objTran

            Try
                ' The insert runs in its own transaction. A database error rolls it back and
                ' returns False.
                If Sender_Cmd.ExecuteNonQuery() < 0 Then
                    Return False
                End If
            Catch ex As OleDbException
                objTran.Rollback()
                Return False
            End Try

            'コミット
            objTran.Commit()

            ' The outer Catch returns False for any other error, so a failed history write never
            ' throws to the calling update routine.
            Return True
        Catch ex As Exception
            '何もしない
            Return False
        Finally
            ' Cleanup runs on every path, including the early Returns inside the Try.
            If Not IsNothing(Sender_Cmd) Then
                Sender_Cmd.CommandText = Nothing
                Sender_Cmd = Nothing
            End If

            If Not IsNothing(Sender_Conn) Then
                Sender_Conn.Close()
                Sender_Conn = Nothing
            End If
        End Try

    End Function
    '************************************************************************/
    '* 関数    : getManageNo
    '* 機能    : 処理管理ＮＯ作成処理
    '* 引数    : なし
    '* 戻り値  : 管理ＮＯ
    '************************************************************************/
    Private Function getManageNo() As String
        Try
            ' strSystemCount lives outside this method and keeps its value between calls. Once it
            ' has reached 1000 it is reset, so the values cycle through 1 to 1000.
            If strSystemCount >= 1000 Then  'システムカウントが１０００を超えていたら
                strSystemCount = 0              '０にする
            End If
            strSystemCount += 1                 'システムカウントを１加算する
            ' Mid from position 4 drops the first three digits of the year, leaving 11 characters,
            ' and three counter digits follow. For example, a count of 7 adds "007", while 1000
            ' formats as "1000" and Right keeps "000".
            getManageNo = Mid(Format(Now, "yyyyMMddHHmmss"), 4) & Strings.Right(Format(strSystemCount, "000"), 3)   '年月日時分秒＋システムカウントを返す
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#Region "ShipType(0:その他、1:出荷で1、2:パッキングありの出荷で通常、3:パッキングなしの出荷で検品する)"
    ''' <summary>
    ''' Returns 1, 2 or 3 for SHIPMENT, PACKING or NON_PACKING. A 0 from the chain's file falls
    ''' through to the sysconf check.
    ''' </summary>
    Private Function getShipType(ByVal strChainCode As String, ByVal strUserCode As String) As Integer
        Try
            'GN_SHIPMENT_PACKING確認（戻り値：0とき何もしない）
            Dim GNFilePath As String = System.IO.Path.Combine(System.IO.Path.Combine(strMyPath & CONF_DIR, strChainCode), GN_SHIP_TYPE)
            Dim ShipType As Integer = 0

            If System.IO.File.Exists(GNFilePath) Then
                '存在する
                ShipType = getShipTypeFromGNFile(GNFilePath, strUserCode)
                ' Only a positive value from the file is final. A missing file, a missing user row
                ' or an unknown value all defer to getShipTypeFromSysconf.
                If ShipType > 0 Then
                    Return ShipType
                End If
            End If
            '上記でShitTypeが０なら、sysconfで再チェック

            ShipType = getShipTypeFromSysconf(strChainCode, strUserCode)

            ' The sysconf result is returned as is, including 0.
            Return ShipType

            '[0]GN_SHIPMENT_PACKING確認（戻り値：0とき、sysconf_juのGN_SHIPMENT_PACKINGをチェック）
            '[0-1]sysconf_ju確認 パッキングチェックフラグのgnSpecialUser のSHIPMENT_TYPE確認

            '   「出荷」：出荷扱い（パッキングコードは自身のSLIP_NOとする）
            '   「パッキング愛」：パッキングあり出荷
            '   「パッキングなし」：出荷直結（パッキングのレコードは作らない）

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    'GN_SHIPMENT_PACKING.xmlで確認（GENERAL_VALUE.KEY1:ユーザーコード KEY2:SHIPMENT_TYPE VALUE:SHIPMENT/PACKING/NON_PACKING)
    '   「出荷」：出荷扱い（パッキングコードは自身のSLIP_NOとする）
    '   「パッキング愛」：パッキングあり出荷
    '   「パッキングなし」：出荷直結（パッキングのレコードは作らない）
    Private Function getShipTypeFromGNFile(ByVal GNFilePath As String, ByVal strUserCode As String) As Integer
        ' Created outside the Try so that Finally can dispose of it on every path.
        Dim gLoadGnShipment As New DataSet
        Try
            Dim gGeneralRecords() As DataRow = Nothing
            Dim shipType As String = String.Empty

            ' The whole XML file is loaded. If it has no GENERAL_VALUE table, the Select call
            ' below fails, and the exception is rethrown to getShipType.
            gLoadGnShipment.ReadXml(GNFilePath)
            ' Rows are matched where KEY1 is the user code and KEY2 is SHIPMENT_TYPE. The user
            ' code goes into the filter text without escaping quotes.
            gGeneralRecords = gLoadGnShipment.Tables("GENERAL_VALUE").Select("KEY1 = '" & strUserCode & "' AND KEY2 = 'SHIPMENT_TYPE'")
            ' No row for this user gives 0, so getShipType goes on to consult sysconf.
            If gGeneralRecords.Length = 0 Then
                Return 0
            Else
                ' Only the first matching row's VALUE is read, even if several rows match.
                shipType = GetStringItem(gGeneralRecords(0)("VALUE"))
                Select Case shipType
                    Case "SHIPMENT"
                        Return 1
                    Case "PACKING"
                        Return 2
                    Case "NON_PACKING"
                        Return 3
                    Case Else
                        ' Any other text, including an empty VALUE, maps to 0, which sends
                        ' getShipType on to sysconf.
                        Return 0    'なにか違う設定が入っていた場合は０を返す（パッキングありと同じ扱い）
                End Select
            End If

        Catch ex As Exception
            Throw ex
        Finally
            ' Disposed on both the return and the rethrow paths.
            gLoadGnShipment.Dispose()
            gLoadGnShipment = Nothing
        End Try
    End Function
#End Region

End Class
