' Imports input data into a parent table and, when relations are used, into a child table, through
' the parent and child engines. Existing rows are loaded or counted with SQL built from search
' conditions and the chain code. Transactions are begun, committed and rolled back on both engines
' together, and each step skips the child engine when it shares the parent's database path. The
' autonumber master is updated only after a successful commit. Index keys come either from a
' timestamp with a per-millisecond serial or from the highest stored index within a numeric block
' chosen by data ID. Processing counts are set by level, and row values are written with empty or
' null input stored as DBNull.
Partial Public Class clsV7InputProc

#Region "宣言部"
    'ログクラス

    '入力ＩＮＩクラス
    '採番クラス

#Region "入力部"

    '入力パラメータ

    '親エンジン
    '子エンジン

    '親エンジン名

    '子エンジン名

    'リレーション利用フラグ

    '採番用インデックスのキー項目名

#End Region

#Region "コミットタイプ"

    'メモリ読み込みCSV
#End Region

#End Region

#Region "プロパティ"

    '共通項目

    '処理レベル

#End Region

#Region "親、子、存在チェック用データセット"

    '親、子、存在チェック用データセット

#End Region

#Region "親、子、インデックスの採番"

#End Region

#Region "既存データ取得処理"
    ''' <summary>
    ''' Fills ParentDBDs with the parent rows that match the configured parent conditions and the
    ''' chain code. When relations are used, it also fills ChildDBDs with the rows that match the
    ''' child conditions. It returns True on success, and any failed query is thrown as an
    ''' exception, so False is never returned.
    ''' </summary>
    Private Function getDBExistingData() As Boolean

        Try
            '検索条件を取得
            Dim conditionAry As New ArrayList
            'Where文
            Dim strWhere As String = String.Empty
            Dim strSQL As String = String.Empty
            ' strChiledSQL holds the child query, which, unlike the parent query, gets no chain
            ' code condition; child rows are narrowed only by the configured child conditions.
            Dim strChiledSQL As String = String.Empty

            '検索条件配列を取得
            If ixml.getParentSearchCondition(conditionAry) = True Then
                'Where文を生成する
                strWhere = getWhere(conditionAry)
            End If

            ' The chain code condition is always added, with WHERE or AND depending on whether
            ' getWhere produced a clause. Single quotes are doubled so the value stays one SQL
            ' literal.
            If strWhere = String.Empty Then
                strWhere = strWhere & " WHERE " & ParentDBE.getChainCodeDBColumn(ixml.getParentTable) & " = '" & Replace(strChainCode, "'", "''") & "'"
            Else
                strWhere = strWhere & " AND " & ParentDBE.getChainCodeDBColumn(ixml.getParentTable) & " = '" & Replace(strChainCode, "'", "''") & "'"
            End If

            '検索条件設定後SELECT文を生成する
            strSQL = "SELECT * FROM " & ixml.getParentTable & strWhere

            '既存データの取得を行う
            If ParentDBE.getDataDataSet(ParentDBDs, ixml.getParentTable, strSQL) = False Then
                ' The engine's ERR_MSG is appended so the cause of the failed query is kept in the
                ' exception text.
                Throw New Exception("InsertDB:親テーブル既存データ取得に失敗しました" & ParentDBE.ERR_MSG)
            End If

            'リレーション利用の場合、子テーブルも検索
            If RelationUsedFlg = True Then
                '検索条件を取得
                conditionAry.Clear()
                'Where文
                strWhere = String.Empty

                '検索条件配列を取得
                If ixml.getChildSearchCondition(conditionAry) = True Then
                    'Where文を生成する
                    strWhere = getWhere(conditionAry)
                End If

                '検索条件設定後SELECT文を生成する
                strChiledSQL = "SELECT * FROM " & ixml.getChildTable & strWhere

                '既存データの取得を行う
                If ChildDBE.getDataDataSet(ChildDBDs, ixml.getChildTable, strChiledSQL) = True Then
                    '何もしない
                    '子テーブルのデータの抽出は後ほど実施
                    '子テーブルは、親キーをもってデータを探す必要がある
                Else
                    ' Reaching here means the child query failed; a successful child load does
                    ' nothing more in this method and leaves ChildDBDs for other code to use.
                    Throw New Exception("InsertDB:子テーブル既存データ取得に失敗しました" & ChildDBE.ERR_MSG)
                End If
            End If

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Joins the non-empty condition strings in order, the first prefixed with WHERE and the rest
    ''' with AND; for example ["A = 1", "", "B = 2"] gives " WHERE A = 1 AND B = 2". Each entry is
    ''' inserted verbatim, so it must already be valid SQL.
    ''' </summary>
    Private Function getWhere(ByVal conditionAry As ArrayList) As String
        Try
            Dim retWhere As String = String.Empty

            '条件項目で回す
            For Each strWhere As String In conditionAry
                'Where文が存在しない場合
                If strWhere = String.Empty Then
                    Continue For
                End If
                ' Empty entries are skipped. If every entry is empty the result is an empty
                ' string, so callers must add their own WHERE.
                If retWhere = String.Empty Then
                    retWhere = retWhere & " WHERE " & strWhere
                Else
                    retWhere = retWhere & " AND " & strWhere
                End If
            Next

            Return retWhere
        Catch ex As Exception
            Throw ex
        End Try
    End Function

#Region "既存データ存在チェック(オンライン用)"
    ''' <summary>
    ''' 既存データの存在チェック
    ''' </summary>
    Private Function DataExistCheckForOnline(ByVal SearchList As ArrayList) As Boolean

        ' Counts parent-table rows whose SearchList columns equal the values in ParentDs, and
        ' returns True when at least one exists. The DataSet is created before the Try so that the
        ' Finally block can always reach it.
        Dim DBDs As New DataSet

        Try
            Dim strWhere As String = String.Empty
            Dim strSQL As String = String.Empty
            Dim colName As String = String.Empty

            ' If SearchList is empty, no WHERE is built and the count covers the whole parent
            ' table, so any non-empty table reports existing data.
            For Each colName In SearchList
                If strWhere = String.Empty Then
                    ' Values come only from the first row of the first ParentDs table. Every
                    ' column in SearchList must exist there.
                    strWhere = strWhere & " WHERE " & colName & " = '" & Replace(ParentDs.Tables(0).Rows(0).Item(colName).ToString, "'", "''") & "'"
                Else
                    ' Each later column adds an AND term, so a row must match on every listed
                    ' column; column names are inserted into the SQL without quoting.
                    strWhere = strWhere & " AND " & colName & " = '" & Replace(ParentDs.Tables(0).Rows(0).Item(colName).ToString, "'", "''") & "'"
                End If
            Next
            '既存データ取得SQL文を生成する
            strSQL = "SELECT COUNT(*) AS CNT FROM " & ixml.getParentTable & strWhere

            If ParentDBE.getDataDataSet(DBDs, ixml.getParentTable, strSQL) = False Then
                Throw New Exception("InsertDB:親テーブル既存データ取得に失敗しました" & ParentDBE.ERR_MSG)
            End If

            Dim Cnt As Integer
            ' COUNT(*) without GROUP BY returns exactly one row, so the first row of the first
            ' table always holds the count.
            Cnt = Integer.Parse(DBDs.Tables(0).Rows(0).Item("CNT"))
            ' Any matching row, even more than one, counts as existing.
            If Cnt = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Throw ex
        Finally
            ' The existence-check DataSet is disposed on every path, including when the query
            ' throws.
            If DBDs Is Nothing Then

            Else
                DBDs.Dispose()
                DBDs = Nothing
            End If

        End Try


    End Function
#End Region

#End Region

#Region "トランザクション開始処理"
    ''' <summary>
    ''' Begins the parent transaction first and then, with relations in use, the child one. When
    ''' both engines share strDBPath the child start is skipped; DBCommit and DBRollBack apply the
    ''' same path test, so all three must stay in step.
    ''' </summary>
    Public Function DBTransaction() As Boolean
        Try

            log.DEBUG("トランザクションを開始します")

            '親トランザクション開始
            If ParentDBE.engineTransStart() = False Then
                Throw New Exception("InsertDB:親トランザクション開始失敗" & ParentDBE.ERR_MSG)
            End If

            log.DEBUG("親テーブルトランザクションを開始しました")

            'リレーション利用時は子トランザクションも開始
            If RelationUsedFlg = True Then
                '子のパスが親と一緒の場合、処理を行わない
                If ParentDBE.strDBPath <> ChildDBE.strDBPath Then
                    'エンジンが異なる場合のみ、Beginを行う
                    If ChildDBE.engineTransStart() = False Then
                        Throw New Exception("InsertDB:子トランザクション開始失敗" & ChildDBE.ERR_MSG)
                    End If
                End If

                ' This message is logged even when the child start was skipped because the paths
                ' match.
                log.DEBUG("子テーブルトランザクションを開始しました")

            End If
            log.DEBUG("[IN_DBcommit]--- トランザクション開始処理終了")
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

#Region "コミット処理"

    ''' <summary>
    ''' Commits the parent, then the child if it is on a different path, and only then updates the
    ''' autonumber master.
    ''' </summary>
    Public Function DBCommit() As Boolean

        Try
            log.DEBUG("[IN_DBcommit]--- コミット処理開始")

            'コミット処理
            If ParentDBE.engineTransCommit = False Then
                Throw New Exception("InsertDBcommit:親コミット処理" & ParentDBE.ERR_MSG)
            End If

            log.DEBUG("[IN_DBcommit]--- 親テーブルコミット完了")

            'リレーション利用時
            If RelationUsedFlg = True Then

                '親と子のパスが同じであればコミットは不要
                If ParentDBE.strDBPath = ChildDBE.strDBPath Then
                    log.DEBUG("[IN_DBcommit]--- 子が親と同じエンジンのため、コミットは行わない")
                Else
                    ' This runs only after the parent commit has succeeded, so an exception here
                    ' reaches the caller with the parent changes already committed.
                    If ChildDBE.engineTransCommit = False Then
                        Throw New Exception("InsertDBcommit:子コミット処理" & ChildDBE.ERR_MSG)
                    End If
                    log.DEBUG("[IN_DBcommit]--- 子テーブルコミット完了")
                End If
            End If

            'コミット終了時に採番マスタをアップデート
            If Not ClsAutoNum Is Nothing Then
                ' Reached only when every commit above succeeded, so a thrown commit leaves the
                ' autonumber master unchanged; when ClsAutoNum is Nothing, no update is made.
                ClsAutoNum.CommitAutoNumber()
            End If

            log.DEBUG("[IN_DBcommit]--- コミット処理終了")

            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region

#Region "ロールバック処理"
    ''' <summary>
    ''' Rolls back the parent and then, when relations are used and the child is on a separate path,
    ''' the child. Unlike DBCommit, it does not touch ClsAutoNum.
    ''' </summary>
    Public Function DBRollBack() As Boolean

        Try
            log.DEBUG("[IN_DBRollBack]--- ロールバック処理開始")

            'ロールバック処理
            If ParentDBE.engineTransRollBack = False Then
                Throw New Exception("InsertDBRollBack:親ロールバック処理" & ParentDBE.ERR_MSG)
            End If

            log.DEBUG("[IN_DBRollBack]--- 親テーブルロールバック完了")

            'リレーション利用時
            If RelationUsedFlg = True Then

                '親と子のパスが同じであればロールバックは不要
                If ParentDBE.strDBPath = ChildDBE.strDBPath Then
                    log.DEBUG("[IN_DBRollBack]--- 子が親と同じエンジンのため、ロールバックは行わない")
                Else
                    If ChildDBE.engineTransRollBack = False Then
                        Throw New Exception("InsertDBRollBack:子ロールバック処理" & ChildDBE.ERR_MSG)
                    End If
                    log.DEBUG("[IN_DBRollBack]--- 子テーブルロールバック完了")
                End If

            End If

            log.DEBUG("[IN_DBRollBack]--- ロールバック処理終了")
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region

#Region "カウント設定処理"
    ''' <summary>
    ''' Sets Level and the insert, update and error counts for a processing stage. The String
    ''' parameter is compared with numeric cases; other values leave Level unchanged but still run
    ''' the child-count copy below. Any exception is caught and ignored, so the caller never sees a
    ''' failure.
    ''' </summary>
    Private Sub SetCount(ByVal i As String)
        Try
            ' Level 0 is the initial state, 1 is pre-processing and 9 is post-processing. With
            ' commit type 0, a level-1 request is turned into level 9.
            Select Case i
                Case 0
                    '初期状態
                    Me.Level = 0
                Case 1
                    '事前処理
                    If Me.ixml.getCommitType = 0 Then
                        'コミット種別が0の場合は事後処理を行う
                        Call SetCount(9)
                    Else
                        Me.Level = 1
                    End If
                Case 9
                    '事後処理
                    Me.InsertParentCount = 0
                    Me.InsertChildCount = 0
                    Me.UpdateParentCount = 0
                    Me.UpdateChildCount = 0
                    'エラー件数を設定する
                    Me.ErrParentCount = Me.ParentDs.Tables(0).Rows.Count
                    ' Example: with 3 rows in ParentDs and InsertCSVCount 50, ErrParentCount
                    ' becomes 3; with no rows in ParentDs it falls back to 50.
                    If Me.ErrParentCount = 0 Then
                        Me.ErrParentCount = Me.InsertCSVCount
                    End If
                    ' The child error count takes InsertCSVCount here, but without relations it is
                    ' overwritten below with the parent value.
                    Me.ErrChildCount = Me.InsertCSVCount
                    Me.Level = 9
            End Select
            '子カウントは親カウントと同じ
            If Me.RelationUsedFlg = False Then
                ' Without relations the child totals mirror the parent ones. With commit type 0,
                ' this copy runs twice, once in the nested call and once here, with the same
                ' result.
                Me.InsertChildCount = Me.InsertParentCount
                Me.UpdateChildCount = Me.UpdateParentCount
                Me.ErrChildCount = Me.ErrParentCount
            Else
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "ＤＢ型用データセット"
    ''' <summary>
    ''' Writes objValue into column InsColName of paraDr, storing DBNull for DBNull or empty input
    ''' and the value itself otherwise. Conversion to the column type is left to the DataRow
    ''' assignment, and any exception it raises is rethrown here.
    ''' </summary>
    Private Sub setDataItem(ByRef paraDr As DataRow, _
                                ByVal InsColName As String, ByVal objValue As Object)

        Try

            If IsDBNull(objValue) = True Then
                paraDr.Item(InsColName) = DBNull.Value
                Exit Sub
            End If

            Select Case paraDr.Table.Columns(InsColName).DataType.ToString.ToUpper
                Case "INT16", "INTEGER", "INT32", "INT64", "DECIMAL", "DOUBLE", "SHORT", "LONG"

                    ' Empty strings are stored as DBNull, so a blank value never reaches a numeric
                    ' column as text.
                    If objValue = String.Empty Then
                        paraDr.Item(InsColName) = DBNull.Value
                    Else
                        paraDr.Item(InsColName) = objValue
                    End If

                ' Other column types follow the same rule as the numeric ones.
                Case Else

                    If objValue = String.Empty Then
                        paraDr.Item(InsColName) = DBNull.Value
                    Else
                        paraDr.Item(InsColName) = objValue
                    End If

            End Select

        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region

#Region "DBnull処理"
    ''' <summary>
    ''' A value that is neither Nothing nor DBNull is converted to String implicitly on return.
    ''' </summary>
    Private Function chkDBnull(ByVal obj As Object) As String

        Try
            ' Nothing and DBNull both become an empty string, and so does any value whose
            ' conversion throws.
            If IsNothing(obj) = True Then
                Return ""
            End If

            If IsDBNull(obj) = True Then
                Return ""
            End If

            Return obj

        Catch ex As Exception
            Return ""
        End Try

    End Function
#End Region

#Region "インデックスの取得処理"

    ''' <summary>
    ''' save_index and Serial_No keep their values between calls on this instance and tell apart
    ''' calls within one millisecond. Example: two calls in the same millisecond end in 00001 and
    ''' 00002, and a call in a later millisecond ends in 00001 again.
    ''' </summary>
    Private Function getIndexNo() As String

        Dim IndexNo As String = String.Empty

        Try

            ' The timestamp is 15 digits and the serial adds 5, giving a 20-character index. The
            ' serial counts calls within the same millisecond and restarts at 1 when the
            ' millisecond changes.
            IndexNo = DateTime.Now.ToString("yyMMddHHmmssfff")

            If Me.save_index = IndexNo Then
                Serial_No += 1
            Else
                Serial_No = 1
                Me.save_index = IndexNo
            End If

            ' More than 99999 calls in one millisecond would widen the serial to 6 digits, making
            ' the index longer than 20 characters.
            IndexNo = IndexNo & String.Format("{0:D5}", Me.Serial_No)

            Return IndexNo


        Catch ex As Exception
            ' Failures are rethrown as a new exception whose message carries the original message
            ' and stack trace text.
            Throw New Exception(ex.Message & vbCrLf & ex.StackTrace)
        End Try


    End Function

#End Region

#Region "子インデックスの採番"

    ''' <summary>
    ''' Returns only the five-digit child serial, not the parent index. Example: calls for parents
    ''' A, A, B, A give 00001, 00002, 00001, 00001.
    ''' </summary>
    Private Function getChildIndexNo(ByVal parentIndex As String) As String

        Dim strIndexNo As String = String.Empty

        Try

            ' Only consecutive calls for the same parent continue the count. A parent that comes
            ' back after another parent starts again at 00001, so children must be numbered
            ' grouped by parent.
            If Me.save_Parent_index = parentIndex Then
                Serial_Child_No = Serial_Child_No + 1
            Else
                Serial_Child_No = 1
                Me.save_Parent_index = parentIndex
            End If

            strIndexNo = String.Format("{0:D5}", Me.Serial_Child_No)

            Return strIndexNo

        Catch ex As Exception
            Throw New Exception(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Function

#End Region

#Region "インデックス採番"

    ''' <summary>
    ''' Reads the highest index stored in the parent's key column and returns it when it has the
    ''' full 21 digits; otherwise it returns the NEW_INDEX value.
    ''' </summary>
    Private Function getMaxIndex() As Decimal

        ' Adding 1000000000000000000000 and keeping the right 21 characters pads every key with
        ' leading zeros to 21 digits, so MAX compares them in numeric order even as text. For
        ' example, 5 becomes 000000000000000000005, while 110000000000000000003 stays as is.
        Dim strSQL As String
        Dim NumDs As New DataSet
        Dim strIndexMax As String

        Try

            '親テーブルから、最大のインデックス番号を取得
            strSQL = "SELECT MAX(Right(" & Me.keyIndexCol & " + 1000000000000000000000, 21)) AS INDEX_MAX FROM " & ixml.getParentTable

            strIndexMax = String.Empty

            If ParentDBE.getDataDataSet(NumDs, ixml.getParentTable, strSQL) = False Then
                Throw New Exception("getMaxIndex:インデックス最大値取得に失敗しました" & ParentDBE.ERR_MSG)
            End If


            '親テーブルにデータがない場合はそのままインデックスの初期値を返す
            If NumDs.Tables(0).Rows.Count = 0 Then
                ' An aggregate query normally returns one row even on an empty table, with
                ' INDEX_MAX null, so the empty-string check below is what usually handles an empty
                ' table.
                Return Me.NEW_INDEX
            End If

            strIndexMax = Me.GetStringItem(NumDs.Tables(0).Rows(0)("INDEX_MAX"))

            '取得値がない場合
            If strIndexMax = String.Empty Then
                Return Me.NEW_INDEX
            End If

            '取得値から、インデックス作成
            If Not Me.GetDecItem(strIndexMax).ToString.Length < 21 Then
                ' Only a value of 21 or more digits is kept; a padded maximum of
                ' 000000000000000000005 parses to 5, has length 1, and gives NEW_INDEX instead.
                Return Me.GetDecItem(strIndexMax)
            Else
                Return Me.NEW_INDEX
            End If

        Catch ex As Exception
            '取得失敗時の例外処理
            Throw ex
        Finally

            '終了処理
            If IsNothing(NumDs) = False Then
                NumDs.Dispose()
                NumDs = Nothing
            End If

        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as getMaxIndex but returns the raw maximum, with no length check and no
    ''' NEW_INDEX fallback. An empty table, a null INDEX_MAX or unparseable text all give 0.
    ''' </summary>
    Private Function getMaxIndexForDB() As Decimal

        Dim strSQL As String
        Dim NumDs As New DataSet
        Dim strIndexMax As String

        Try

            '親テーブルから、最大のインデックス番号を取得
            strSQL = "SELECT MAX(Right(" & Me.keyIndexCol & " + 1000000000000000000000, 21)) AS INDEX_MAX FROM " & ixml.getParentTable

            strIndexMax = String.Empty

            If ParentDBE.getDataDataSet(NumDs, ixml.getParentTable, strSQL) = False Then
                Throw New Exception("getMaxIndexForDB:既存データインデックス最大値取得に失敗しました" & ParentDBE.ERR_MSG)
            End If


            '親テーブルにデータがない場合はそのままインデックスの初期値を返す
            If NumDs.Tables(0).Rows.Count = 0 Then
                'インデックスは0でセット
                Return 0
            End If

            ' GetDecItem turns the null INDEX_MAX of an empty table into 0, matching the no-rows
            ' case above.
            Return Me.GetDecItem(NumDs.Tables(0).Rows(0)("INDEX_MAX"))

        Catch ex As Exception
            '取得失敗時の例外処理
            Throw ex
        Finally

            '終了処理
            If IsNothing(NumDs) = False Then
                NumDs.Dispose()
                NumDs = Nothing
            End If

        End Try

    End Function



    ''' <summary>
    ''' Converts a DataRow value to text, mapping DBNull to an empty string so that getMaxIndex can
    ''' test for a missing maximum.
    ''' </summary>
    Private Function GetStringItem(ByVal obj As Object) As String

        Try
            If IsDBNull(obj) = True Then
                Return String.Empty
            End If

            Return obj.ToString

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Private Function GetDecItem(ByVal obj As Object) As Decimal

        Dim decIndex As Decimal
        Dim i As Decimal

        Try

            decIndex = 0

            ' DBNull and text that does not parse as Decimal both give 0, so 0 stands for both
            ' missing and invalid.
            If IsDBNull(obj) = True Then
                Return 0
            End If

            ' TryParse receives the value as text through implicit conversion and parses it with
            ' the current culture; a value outside Decimal's range also fails and gives 0.
            If Decimal.TryParse(obj, i) = True Then
                decIndex = i
                Return decIndex
            Else
                Return 0
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' デフォルトのインデックスを取得する
    ''' </summary>
    Private Function getDefultIndex(ByRef retIndex As Decimal, ByRef maxIndex As Decimal) As Boolean

        ' Sets retIndex to the first value and maxIndex to the last value of the block for
        ' strDataID, and always returns True. Both values have 21 digits, the width getMaxIndex
        ' requires.
        Try

            'データID から設定インデックスを取得
            Select Case strDataID

                ' Each data ID owns a block of 10^20 values with the first digits as prefix. ORD
                ' runs from 110000000000000000000 to 119999999999999999999.
                Case "ORD"  'オーダーテキスト
                    retIndex = 110000000000000000000D
                    maxIndex = 119999999999999999999D

                Case "OPL"  '注文照会
                    retIndex = 120000000000000000000D
                    maxIndex = 129999999999999999999D

                Case "SHO"  '専売商品マスタ
                    retIndex = 130000000000000000000D
                    maxIndex = 139999999999999999999D

                ' REC and RCC share one range, so their keys are drawn from the same sequence.
                Case "REC", "RCC"  '特約
                    retIndex = 140000000000000000000D
                    maxIndex = 149999999999999999999D

                Case "RTN"  '返品データ
                    retIndex = 150000000000000000000D
                    maxIndex = 159999999999999999999D

                Case "SHR"  '出荷台帳
                    retIndex = 160000000000000000000D
                    maxIndex = 169999999999999999999D

                Case "PAY"  '売掛金
                    retIndex = 170000000000000000000D
                    maxIndex = 179999999999999999999D

                Case "INVN"  '在庫データ
                    retIndex = 180000000000000000000D
                    maxIndex = 189999999999999999999D

                ' Any unlisted data ID falls into the 99 block.
                Case Else
                    retIndex = 990000000000000000000D
                    maxIndex = 999999999999999999999D

            End Select

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function
#End Region

#Region "リレーション利用部"
    ''' <summary>
    ''' Exposes RelationUsedFlg, which decides whether the child engine takes part in queries and
    ''' transactions.
    ''' </summary>
    Public ReadOnly Property TABLE_RELATION_USED() As Boolean

        Get
            Return RelationUsedFlg
        End Get

    End Property
#End Region

#Region "処理タイプ"
    Public ReadOnly Property TABLE_PROC_TYPE() As Integer

        Get
            ' Read from ixml on each access instead of being stored in this class.
            Return ixml.getProcType
        End Get

    End Property
#End Region

#Region "コミットタイプ"
    Public ReadOnly Property TABLE_COMMIT_TYPE() As Integer

        Get
            ' SetCount uses the same commit type: with 0, a pre-processing request goes straight
            ' to post-processing.
            Return ixml.getCommitType
        End Get

    End Property
#End Region

#Region "外部ＣＳＶセット"
    Public Sub setMemCSV(ByVal csvAry As ArrayList)

        Try
            ' The caller's ArrayList is stored by reference, so later changes to it are seen
            ' through MemCsv.
            MemCsv = csvAry

        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region

#Region "DataID設定"
    ''' <summary>
    ''' The value set here picks the index block in getDefultIndex, so it must be set before default
    ''' indexes are requested.
    ''' </summary>
    Public Sub setDataID(ByVal DataID As String)
        '表示用ＩＤ
        Me.strDataID = DataID
    End Sub
#End Region

#Region "CSVファイルパス取得"
    Public Sub setInputFilePath(ByVal paraFilePath As String)
        ' Stores the path in strInputFile without checking it.
        strInputFile = paraFilePath
    End Sub
#End Region

#Region "単価の設定"
    ''' <summary>
    ''' 単価の設定
    ''' </summary>
    Private Function unit_10(ByVal dbDataUnit As Object) As Decimal

        ' Divides a numeric unit price by 10; for example, 125 gives 12.5. DBNull gives 0, and a
        ' non-numeric value also gives 0 because the function's return value is then never
        ' assigned.
        Try

            '単価が空の場合
            If IsDBNull(dbDataUnit) = True Then
                Return 0
            End If

            If IsNumeric(dbDataUnit) = True Then
                unit_10 = CDec(dbDataUnit) / 10
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function

#End Region

End Class
