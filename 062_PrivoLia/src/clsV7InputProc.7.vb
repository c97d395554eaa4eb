' Loads existing parent rows for the current chain code into ParentDBDs, and child rows into
' ChildDBDs when a relation is used, then wraps the import's writes in transactions. DBTransaction
' opens them, and DBCommit or DBRollBack closes them. The ixml object supplies the table names,
' search conditions and commit/process types. ParentDBE and ChildDBE run the queries, and
' RelationUsedFlg decides whether any child work happens. A separate child transaction exists only
' when the two engines' strDBPath values differ. Index helpers build sequence numbers from the
' clock and from counters kept in fields, and read the highest stored index. The setters store the
' CSV list, the data ID that picks the index range, and the input path.
Option Strict Off
Option Explicit On

Partial Public Class clsV7InputProc

    '2016/05/30 機能拡張 ADD --STR
    '複数CSVファイル処理対応に伴う、ロジック変更

    '2016/05/30 機能拡張 ADD --END

    '2016/05/18 機能拡張 ADD --STR
    '2016/05/18 機能拡張 ADD --END

    ''' <summary>
    ''' 入力ファイルからXMLファイル解析に基づき抽出した項目とDB上データをつなげた状態
    ''' ※本関数内では本プロパティを前提とし処理を行うため、呼び出し元にて
    ''' 　あらかじめ作成を行っておくこと
    ''' </summary>
    ''' <remarks>一括INSERT処理使用のため、本関数内で親子テーブルを分けること</remarks>
    ''' <returns></returns>
    Private Function getDBExistingData() As Boolean

        ' Builds the parent query from the XML parent conditions plus a chain-code equality, and
        ' fills ParentDBDs. When RelationUsedFlg is set, it also fills ChildDBDs using only the
        ' child conditions, so the chain-code filter is never applied to the child query. Every
        ' failure is rethrown, so the method returns True or raises and never returns False.
        Try
            Dim ConditionList As New ArrayList

            Dim strWhere As String = ""

            '検索条件Where句用文字列取得
            If ixml.getParentSearchCondition(ConditionList) Then
                ' getWhere returns an empty string when every condition is blank, so the
                ' chain-code test below must still choose between WHERE and AND.
                strWhere = getWhere(ConditionList)
            End If

            '検索キー
            If strWhere = String.Empty Then
                ' The chain code is quoted with each single quote doubled, so A'B is sent as
                ' 'A''B'. chkDBnull first turns Nothing or DBNull into an empty string.
                strWhere = strWhere & " WHERE " & ParentDBE.getChainCodeDBColumn(ixml.getParentTable) & " = '" & chkDBnull(strChainCode).Replace("'", "''") & "'"
            Else
                strWhere = strWhere & " AND " & ParentDBE.getChainCodeDBColumn(ixml.getParentTable) & " = '" & chkDBnull(strChainCode).Replace("'", "''") & "'"
            End If

            'SQL文作成
            Dim selSql As String = "SELECT * FROM " & ixml.getParentTable & strWhere

            '親テーブルの既存データを格納
            If Not ParentDBE.getDataDataSet(ParentDBDs, ixml.getParentTable, selSql) Then
                ' A failed parent fill raises with the engine's ERR_MSG appended, so the child
                ' query never runs.
                Throw New Exception("InsertDB:親テーブル既存データ取得に失敗しました" & ParentDBE.ERR_MSG)

            End If

            'リレーションが張られている場合はデータアダプタに子テーブルの情報も格納
            If RelationUsedFlg Then
                'データアダプタに子テーブルの設定を追加

                ConditionList.Clear()
                'SQL文作成
                strWhere = String.Empty

                '検索条件Where句用文字列取得
                If ixml.getChildSearchCondition(ConditionList) Then
                    strWhere = getWhere(ConditionList)
                End If

                'SQL文作成
                Dim selSQL_child As String = "SELECT * FROM " & ixml.getChildTable & strWhere

                '子テーブルデータ取得
                If Not ChildDBE.getDataDataSet(ChildDBDs, ixml.getChildTable, selSQL_child) Then Throw New Exception("InsertDB:子テーブル既存データ取得に失敗しました" & ChildDBE.ERR_MSG)

            End If

            Return True

        Catch ex As Exception
            'アラート出力

            Throw ex
        End Try

    End Function

    '<summary>添付された項目の値を元にWHEREクラスを作成する</summary>
    '<param name="conditionAry">項目名配列</param>
    '<returns>作成されたWHERE句文字列</returns>
    '<remarks></remarks>
    Private Function getWhere(ByVal conditionAry As ArrayList) As String

        ' Each entry is inserted verbatim as a whole condition. The first non-blank entry gets
        ' WHERE and later ones get AND. For example, {"A=1", "", "B=2"} gives " WHERE A=1 AND
        ' B=2", and an empty list gives an empty string.
        Try
            Dim strWhere As String = String.Empty

            '添付された項目を元にWHERE句を作成する
            For Each strColName As String In conditionAry

                'パラメータがブランクの場合は処理をスキップする
                If strColName = String.Empty Then
                    Continue For
                End If

                If strWhere = String.Empty Then
                    'SQL文がブランクならWHERE句を追加

                    strWhere = strWhere & " WHERE " & strColName

                Else

                    strWhere = strWhere & " AND " & strColName

                End If

            Next

            'WHERE句を返す
            Return strWhere

        Catch ex As Exception
            Throw ex

        End Try
    End Function

    '2012/08/02 CHG -----START-----
    ''' <summary>
    ''' オンラインエントリ用の既存データチェックメソッド
    ''' </summary>
    ''' <param name="SearchList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DataExistCheckForOnline(ByVal SearchList As ArrayList) As Boolean

        ' Returns True when the parent table already has a row whose SearchList columns equal
        ' those of row 0 of ParentDs table 0, by counting matches with COUNT(*). ParentDs must
        ' hold at least one row. With an empty SearchList no WHERE is added, so the whole table is
        ' counted.
        Dim ExistDs As New DataSet

        Try
            Dim ParentWhere As String = ""

            For Each key As String In SearchList

                If ParentWhere = String.Empty Then
                    ' Every value is quoted as a string with single quotes doubled, whatever the
                    ' column's type.
                    ParentWhere = ParentWhere & " WHERE " & key & " = '" & chkDBnull(ParentDs.Tables(0).Rows(0).Item(key)).Replace("'", "''") & "'"
                Else
                    ParentWhere = ParentWhere & " AND " & key & " = '" & chkDBnull(ParentDs.Tables(0).Rows(0).Item(key)).Replace("'", "''") & "'"
                End If

            Next

            'SQL文作成(主キーの存在をカウントにより確認)
            Dim selSql As String = "SELECT COUNT(*) AS CNT FROM " & ixml.getParentTable & ParentWhere

            '親テーブルの既存データを格納
            If Not ParentDBE.getDataDataSet(ExistDs, ixml.getParentTable, selSql) Then
                Throw New Exception("InsertDB:親テーブル既存データ取得に失敗しました" & ParentDBE.ERR_MSG)
            End If

            '既存データカウント
            If CInt(ExistDs.Tables(0).Rows(0)("CNT")) = 0 Then
                ' A count of zero means no row has that key, so the caller gets False.
                Return False
            End If

            Return True
        Catch ex As Exception
            Throw ex

        Finally
            ' The temporary dataset is released whether the count succeeded or raised.
            If ExistDs IsNot Nothing Then
                ExistDs.Dispose()
                ExistDs = Nothing
            End If

        End Try

    End Function
    '2012/08/02 CHG -----END-----

    Public Function DBTransaction() As Boolean
        ' Opens the parent transaction first. A child transaction is opened only when a relation
        ' is used and ChildDBE.strDBPath differs from the parent's. DBCommit and DBRollBack repeat
        ' this same path test, so they only close what was opened here. Call this before the
        ' update logic and pair it with DBCommit or DBRollBack; failures raise rather than return
        ' False.
        Try
            log.DEBUG("トランザクションを開始します")

            'トランザクション開始
            If ParentDBE.engineTransStart() = False Then
                Throw New Exception("InsertDB:親トランザクション開始失敗" & ParentDBE.ERR_MSG)
            Else
                log.DEBUG("親テーブルトランザクションを開始しました")
            End If

            If RelationUsedFlg Then

                'DBパスが異なる場合はトランザクション開始
                If Not ParentDBE.strDBPath = ChildDBE.strDBPath Then

                    If Not ChildDBE.engineTransStart() Then

                        Throw New Exception("InsertDB:子トランザクション開始失敗" & ChildDBE.ERR_MSG)

                    End If

                End If

                log.DEBUG("子テーブルトランザクションを開始しました")

            End If

            log.DEBUG("[IN_DBcommit]--- トランザクション開始処理終了")
            Return True

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' コミット処理メソッド
    ''' </summary>
    ''' <remarks>更新・挿入・削除ロジック終了後に実行する</remarks>
    Public Function DBCommit() As Boolean

        ' Commits the parent first, then the child under the same relation and path test as
        ' DBTransaction. Because of this order, a failed child commit raises after the parent's
        ' changes are already committed.
        Try
            log.DEBUG("[IN_DBcommit]--- コミット処理開始")


            'コミット
            If Not ParentDBE.engineTransCommit() Then
                Throw New Exception("InsertDBcommit:親コミット処理" & ParentDBE.ERR_MSG)
            Else
                log.DEBUG("[IN_DBcommit]--- 親テーブルコミット完了")
            End If

            If RelationUsedFlg Then
                'オンラインエントリではパラレルトランザクション処理を行っているため
                'パラメータチェック
                If ParentDBE.strDBPath = ChildDBE.strDBPath Then
                    log.DEBUG("[IN_DBcommit]--- 子が親と同じエンジンのため、コミットは行わない")
                Else
                    'コミット
                    If Not ChildDBE.engineTransCommit() Then
                        Throw New Exception("InsertDBcommit:子コミット処理" & ChildDBE.ERR_MSG)
                    Else
                        log.DEBUG("[IN_DBcommit]--- 子テーブルコミット完了")
                    End If

                End If

            End If

            '2012/06/011 追加分修正(DB更新保障対応) ADD ST
            '自動採番テーブルのクラスで使用しているトランザクションのコミットも行う
            If ClsAutoNum IsNot Nothing Then
                ' The auto-number object's own transaction is committed last. It is reached only
                ' when both table commits succeeded, since any earlier exception skips it.
                ClsAutoNum.CommitAutoNumber()
            End If
            '2012/06/011 追加分修正(DB更新保障対応) ADD ED


            log.DEBUG("[IN_DBcommit]--- コミット処理終了")

            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    '2010/03/23 追加-----------end----------------------------------

    '2010/03/23 追加-----------START----------------------------------
    ''' <summary>
    ''' ロールバック処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Function DBRollBack() As Boolean

        ' Unlike DBCommit, this never calls ClsAutoNum, so rolling back here leaves the
        ' auto-number transaction alone.
        Try
            log.DEBUG("[IN_DBRollBack]--- ロールバック処理開始")

            ' Rollback follows the same order and path check as DBCommit.
            If Not ParentDBE.engineTransRollBack() Then
                Throw New Exception("InsertDBRollBack:親ロールバック処理" & ParentDBE.ERR_MSG)
            Else
                log.DEBUG("[IN_DBRollBack]--- 親テーブルロールバック完了")
            End If

            If RelationUsedFlg Then

                'パラメータチェック
                If ParentDBE.strDBPath = ChildDBE.strDBPath Then
                    log.DEBUG("[IN_DBRollBack]--- 子が親と同じエンジンのため、ロールバックは行わない")
                Else
                    'ロールバック
                    If Not ChildDBE.engineTransRollBack() Then
                        Throw New Exception("InsertDBRollBack:子ロールバック処理" & ChildDBE.ERR_MSG)
                    Else
                        log.DEBUG("[IN_DBRollBack]--- 子テーブルロールバック完了")
                    End If

                End If

            End If

            log.DEBUG("[IN_DBRollBack]--- ロールバック処理終了")

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '2016/05/26 機能拡張 ADD --STR
    '複数CSVファイル処理対応に伴う、ロジック変更
    ''' <summary>
    ''' 件数クリア処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetCount(ByVal i As String)
        ' "0" sets Level to 0. "1" sets Level to 1 unless the XML commit type is 0, in which case
        ' it acts as "9". "9" clears the insert and update counts, counts the records as errors
        ' and sets Level to 9. Any other value leaves Level unchanged. Exceptions are swallowed,
        ' so a failure can leave counts partly set.
        Try
            Select Case (i)
                Case ("0")
                    Level = 0

                Case ("1")
                    If ixml.getCommitType = 0 Then
                        SetCount("9")
                    Else
                        Level = 1
                    End If

                Case ("9")
                    InsertParentCount = 0
                    InsertChildCount = 0

                    UpdateParentCount = 0
                    UpdateChildCount = 0

                    '子テーブルデータがある場合、親テーブルにデータがなくても、親テーブルカウントからエラーカウントに計算する
                    ErrParentCount = ParentDs.Tables(0).Rows.Count
                    If ErrParentCount = 0 Then
                        ErrParentCount = InsertCSVCount
                    End If
                    ErrChildCount = InsertCSVCount
                    Level = 9
                Case Else
            End Select
            ' Without a relation, the child counters copy the parent counters after every call,
            ' whichever case ran.
            If RelationUsedFlg = False Then
                InsertChildCount = InsertParentCount
                UpdateChildCount = UpdateParentCount
                ErrChildCount = ErrParentCount
            End If
        Catch ex As Exception
        End Try
    End Sub
    '2016/05/26 機能拡張 ADD --END

    ''' <summary>引数で渡されたテーブルに対し、項目にデータを格納する関数</summary>
    ''' <param name="paraDr">テーブル行情報格納クラス</param>
    ''' <param name="InsColName">格納対象テーブル項目名</param>
    ''' <param name="objValue">Object格納値</param>
    ''' <remarks>ロール処理(入力となったCSVに存在しないヘッダ項目の)に対応済み</remarks>
    Private Sub setDataItem(ByRef paraDr As DataRow, ByVal InsColName As String, ByVal objValue As Object)

        ' A DBNull value is stored as DBNull. Otherwise both branches store DBNull for an
        ' empty-string value and the value itself for anything else, so the result does not depend
        ' on which type case matches. The row is changed in place. An unknown column name raises
        ' and is rethrown.
        Try

            'オブジェクト型による格納処理の設定
            If IsDBNull(objValue) Then
                'NULLの場合
                paraDr(InsColName) = DBNull.Value

            Else
                'データ項目に設定を行う場合
                Select Case paraDr.Table.Columns(InsColName).DataType.ToString.ToUpper

                    Case "INTEGER", "INT32", "INT16", "DECIMAL", "DOUBLE", "INT64", "SHORT", "LONG"
                        '数値型の場合
                        If objValue = String.Empty Then
                            '値がブランクだった場合
                            paraDr(InsColName) = DBNull.Value
                        Else
                            paraDr(InsColName) = objValue

                        End If

                    Case Else
                        '文字列の場合
                        If objValue = String.Empty Then
                            '値がブランクだった場合
                            paraDr(InsColName) = DBNull.Value
                        Else
                            paraDr(InsColName) = objValue
                        End If

                End Select

            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' DBよりObject値でデータ取得を実施した場合、オブジェクトはNULLでない限り
    ''' DBNullとなる為引数のobjをチェックし値がDBNull.isDBNullであった場合は
    ''' 空白に置き換え返す関数
    ''' </summary>
    ''' <param name="obj">チェックするObject</param>
    ''' <returns>チェック後の値(DBNullは空白("")に置き換え・nullは空白("")に置き換え)</returns>
    ''' <remarks></remarks>
    Private Function chkDBnull(ByVal obj As Object) As String

        ' Nothing and DBNull become an empty string, and other values go through CStr. A value
        ' CStr cannot convert also yields an empty string instead of raising, so the WHERE
        ' builders always get text to quote.
        Try
            'nullの場合、空白に置き換える
            If IsNothing(obj) Then
                Return ""
            End If

            'DBNullの場合、空白に置き換える
            If IsDBNull(obj) Then
                Return ""
            End If

            Return CStr(obj)

        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' SEQ採番クラス
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getIndexNo() As String

        ' Returns the time to the millisecond as 15 digits (yyMMddHHmmssfff), plus a 5-digit
        ' serial kept in Serial_No and save_index. Calls within the same millisecond increment the
        ' serial, and a new millisecond resets it to 1, so prefix P gives P00001 and then P00002.
        ' Beyond 99999 the serial grows past five digits.
        Try
            Dim indexNum As String = String.Empty
            indexNum = Date.Now.ToString("yyMMddHHmmssfff")

            '2016/05/18 機能拡張 ADD --STR
            If save_index = indexNum Then
                Serial_No += 1
            Else
                Serial_No = 1
                save_index = indexNum
            End If
            'get: [インデックス]
            indexNum += String.Format("{0:D5}", Serial_No)
            '2016/05/18 機能拡張 ADD --END

            Return indexNum
        Catch ex As Exception
            Throw New Exception(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' SEQ採番クラス
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getChildIndexNo(ByVal parentIndex As String) As String

        ' Returns only a 5-digit serial counted per parent index. Consecutive calls with one
        ' parent give 00001, 00002, 00003, and a different parent restarts at 00001. Only the last
        ' parent is remembered, so returning to an earlier parent restarts its count too.
        Try
            Dim indexNum As String = String.Empty

            '2016/05/18 機能拡張 ADD --STR
            '親失注番号が同じ場合、連番+1
            If save_Parent_index = parentIndex Then
                Serial_Child_No += 1
            Else
                Serial_Child_No = 1
                save_Parent_index = parentIndex
            End If

            'get: [インデックス]連番
            indexNum = String.Format("{0:D5}", Serial_Child_No)
            '2016/05/18 機能拡張 ADD --END

            Return indexNum
        Catch ex As Exception
            Throw New Exception(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Function

    ''' <summary>親テーブルインデックス項目の最大値をDBより取得する</summary>
    ''' <returns>取得後の値</returns>
    ''' <remarks></remarks>
    Private Function getMaxIndex() As Decimal

        Dim ds As New DataSet

        Try

            '親テーブルからインデックス項目中最大値を取得するSQLの作成
            Dim strSQL As String = "SELECT MAX(Right(" & keyIndexCol & " + 1000000000000000000000, 21)) AS INDEX_MAX FROM " & ixml.getParentTable

            Dim mxIndex As String = String.Empty

            'DB接続〜データアダプター取得
            If Not ParentDBE.getDataDataSet(ds, ixml.getParentTable, strSQL) Then
                Throw New Exception("getMaxIndex:インデックス最大値取得に失敗しました" & ParentDBE.ERR_MSG)
            End If

            'データが一件もない場合
            If ds.Tables(0).Rows.Count = 0 Then
                Return NEW_INDEX
            End If

            'データセットから値を取得する
            mxIndex = GetStringItem(ds.Tables(0).Rows(0)("INDEX_MAX"))

            'nullの場合
            If mxIndex = String.Empty Then
                ' An empty table gives a NULL maximum, which GetStringItem turns into an empty
                ' string.
                Return NEW_INDEX
            Else
                ' Parsing drops leading zeros, so only a maximum with 21 significant digits is
                ' used. The padded 5 parses to 5 with length 1 and falls back to NEW_INDEX, as
                ' does unparseable text, which parses as 0.
                If GetDecItem(mxIndex).ToString.Length >= 21 Then
                    Return GetDecItem(mxIndex)
                Else
                    Return NEW_INDEX
                End If
            End If

        Catch ex As Exception
            Throw ex
        Finally
            'データセットの開放
            If Not IsNothing(ds) Then
                ds.Dispose()
                ds = Nothing
            End If
        End Try
    End Function

    ''' <summary>親テーブルインデックス項目の最大値をDBより取得する</summary>
    ''' <returns>取得後の値</returns>
    ''' <remarks></remarks>
    Private Function getMaxIndexForDB() As Decimal

        ' Runs the same padded MAX query as getMaxIndex but skips the 21-digit test. An empty
        ' table, a NULL or an unparseable maximum gives 0, and the padded 5 gives 5.
        Dim ds As New DataSet

        Try

            '親テーブルからインデックス項目中最大値を取得するSQLの作成
            Dim strSQL As String = "SELECT MAX(Right(" & keyIndexCol & " + 1000000000000000000000, 21)) AS INDEX_MAX FROM " & ixml.getParentTable

            Dim mxIndex As String = String.Empty

            'DB接続〜データアダプター取得
            If Not ParentDBE.getDataDataSet(ds, ixml.getParentTable, strSQL) Then
                Throw New Exception("getMaxIndexForDB:既存データインデックス最大値取得に失敗しました" & ParentDBE.ERR_MSG)
            End If

            'データが一件もない場合
            If ds.Tables(0).Rows.Count = 0 Then
                Return CDec("0")
            End If

            'データセットから値を取得する
            Return GetDecItem(ds.Tables(0).Rows(0)("INDEX_MAX"))

        Catch ex As Exception
            Throw ex
        Finally
            'データセットの開放
            If Not IsNothing(ds) Then
                ds.Dispose()
                ds = Nothing
            End If
        End Try

    End Function


    '2011/08/02-----Start-----(CSV出力対応のため追加)
    ''' <summary>オブジェクト型から格納処理を行う関数(String)</summary>
    ''' <param name="obj">オブジェクト値</param>
    ''' <returns>変換後の値</returns>
    ''' <remarks>STRING型のみ</remarks>
    Private Function GetStringItem(ByVal obj As Object) As String
        ' DBNull becomes an empty string and anything else its ToString text; getMaxIndex relies
        ' on this to detect a NULL maximum.
        Try
            If IsDBNull(obj) Then
                GetStringItem = String.Empty
            Else
                GetStringItem = obj.ToString
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>オブジェクト型から格納処理を行う関数(Decimal)</summary>
    ''' <param name="obj">オブジェクト値</param>
    ''' <returns>変換後の値(変換できない場合は初期値0にて返却)</returns>
    ''' <remarks>STRING型のみ</remarks>
    Private Function GetDecItem(ByVal obj As Object) As Decimal

        ' DBNull and any text Decimal.TryParse rejects both give 0, so a stored 0 and a failed
        ' parse look the same. Option Strict Off lets the object be passed to TryParse as a
        ' string.
        Try
            Dim retDec As Decimal = 0

            If IsDBNull(obj) Then
                Return CDec("0")
            End If

            If Decimal.TryParse(obj, retDec) Then
                Return retDec
            Else
                Return CDec("0")
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Private Function getDefultIndex(ByRef retIndex As Decimal, ByRef maxIndex As Decimal) As Boolean
        ' Sets retIndex and maxIndex to the ends of a 21-digit range chosen by strDataID, the same
        ' width getMaxIndex requires. For example, "OPL" gives 120000000000000000000 to
        ' 129999999999999999999. "REC" and "RCC" share a range, an unmatched ID gets the range
        ' starting with 99, and the result is always True.
        Try
            Dim strwork As String = Me.strDataID
            Select Case strwork
                Case "ORD"
                    '発注
                    retIndex = 110000000000000000000D
                    maxIndex = 119999999999999999999D
                Case "OPL"
                    '発注計画
                    retIndex = 120000000000000000000D
                    maxIndex = 129999999999999999999D

                Case "SHO"
                    '受領
                    retIndex = 130000000000000000000D
                    maxIndex = 139999999999999999999D
                Case "REC", "RCC"
                    '仕入
                    retIndex = 140000000000000000000D
                    maxIndex = 149999999999999999999D
                Case "RTN"
                    '仕入返品
                    retIndex = 150000000000000000000D
                    maxIndex = 159999999999999999999D
                Case "SHR"
                    '出荷指示
                    retIndex = 160000000000000000000D
                    maxIndex = 169999999999999999999D
                Case "PAY"
                    retIndex = 170000000000000000000D
                    maxIndex = 179999999999999999999D
                Case "INVN"
                    '棚卸
                    retIndex = 180000000000000000000D
                    maxIndex = 189999999999999999999D
                Case Else
                    retIndex = 990000000000000000000D
                    maxIndex = 999999999999999999999D
            End Select

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '2011/08/02-----End-----


    ''' <summary>リレーションを使用するか否かの返却プロパティ</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>値は最初の入力XML解析時に時に取得済み</remarks>
    Public ReadOnly Property TABLE_RELATION_USED() As Boolean
        Get
            ' This flag also decides whether child data is loaded, whether child transactions are
            ' handled, and whether SetCount copies the parent counts to the child counts.
            Return Me.RelationUsedFlg
        End Get
    End Property

    ''' <summary>処理区分（更新・挿入の切り替えを行うための識別）</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property TABLE_PROC_TYPE() As Integer
        Get
            Return ixml.getProcType
        End Get
    End Property

    Public ReadOnly Property TABLE_COMMIT_TYPE() As Integer
        Get
            Return ixml.getCommitType
        End Get
    End Property

    ''' <summary>メモリテーブルデータセットを格納するメソッド</summary>
    ''' <param name="csvAry">メモリ上のCSVデータ</param>
    ''' <remarks></remarks>
    Public Sub setMemCSV(ByVal csvAry As System.Collections.ArrayList)

        Try
            ' Only the list reference is stored, so later changes the caller makes to the list
            ' show through MemCsv.
            MemCsv = csvAry
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub setDataID(ByVal DataID As String)
        ' getDefultIndex chooses its index range from this value.
        strDataID = DataID
    End Sub

    ''' <summary>入力CSVファイルパスを格納するプロパティ</summary>
    ''' <param name="paraFilePath">CSVファイルパス(入力ファイル＋パス)</param>
    ''' <remarks></remarks>
    Public Sub setInputFilePath(ByVal paraFilePath As String)
        strInputFile = paraFilePath
    End Sub

    '2016/01/14 DBより取得したデータが１０の場合０になる現象あり・４３円も満たないので修正 MOD --STR
    ''' <summary>DBデータを10で割る</summary>
    ''' <param name="dbDataUnit">単価</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function unit_10(ByVal dbDataUnit As Object) As Decimal
        ' DBNull gives 0, and a numeric value is divided by 10 as a Decimal, so 43 gives 4.3
        ' rather than a whole number. A non-numeric value reaches the end without a Return and
        ' yields the Decimal default of 0.
        Try
            If IsDBNull(dbDataUnit) Then
                Return CDec("0")
            Else
                If IsNumeric(dbDataUnit) Then
                    Return (CDec((dbDataUnit)) / CDec(10))
                End If
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function
    '2016/01/14 DBより取得したデータが１０の場合０になる現象あり・４３円も満たないので修正 MOD --END

End Class
