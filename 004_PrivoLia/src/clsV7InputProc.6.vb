' InsertDB writes each input parent row of ParentDs, and when RelationUsedFlg is set the ChildDs
' rows linked to it by the parent sequence column, into the parent and child tables through
' ParentDBE and ChildDBE. It imports each newly written row into ParentDBDs or ChildDBDs, so later
' rows of the same call are checked against it. Before the loop it may set up ClsAutoNum and, for
' some CHAIN_MODE and strDataID pairs, delete the sequences listed in CydevikBMSDelDataIndexAry
' from both tables. For each parent row, getProcType decides whether a stored match is a
' duplicate, an error or a row to delete and rewrite, and whether missing stored children are
' inserted. The insert, update and error counters and ErrAryLst record each outcome, three flags
' pick the result code at the end, and SetCount is called on every way out.
Imports ZenmeRa
Imports WeldeVio

Partial Public Class clsV7InputProc

#Region "InsertDB 親・子テーブル"
    ''' -------------------------------------------------------------------------------
    ''' <summary>
    ''' 親・子テーブルの格納処理
    ''' </summary>
    ''' <returns>処理結果コードを返す</returns>
    ''' <remarks>
    ''' </remarks>
    ''' -------------------------------------------------------------------------------
    Public Function InsertDB() As Integer
        ' Any exception in the body reaches the Catch, including the ones thrown for an empty
        ' drawn number or missing child search keys. The Catch sets the count for code 9 and
        ' rethrows, so the caller gets the exception and no result code.
        Try
            ' Becomes True once any parent or child row is written with result 0. At the end it
            ' separates partial success (3 or 1) from total failure (4 or 2).
            Dim blnUpdateFlg As Boolean = False '格納フラグ
            Dim blnErrFlg As Boolean = False
            Dim blnAlertFlg As Boolean = False
            Dim blnParentInsertFlg As Boolean
            Dim blnChildInsertFlg As Boolean
            Dim intRtn As Integer
            ' Holds the stored rows of ParentDBDs that match the current parent's search columns.
            ' On the update path ParentDr(0) receives the new values and is the row written to the
            ' parent table.
            Dim ParentDr() As DataRow = Nothing
            ' Set from the stored-child lookup only while the parent has a stored match. That is
            ' also the only case in which blnUpdateFlg2 can be True, so it is filled for the same
            ' parent wherever the update branch reads it.
            Dim ChildDr() As DataRow = Nothing
            Dim strPKey As String
            ' Scratch column-to-value map for makeSQLWhere; every use clears it afterwards, so
            ' keys from one filter do not leak into the next.
            Dim pHash As New WeldeVio.IT2EXHashTable()
            Dim strWhere As String = String.Empty
            Dim strSQL As String
            Dim clsSQL As New clsSQLEdit

            Dim blnChildUpdateFlg As Boolean = False
            ' True when the current parent matched a stored row and that row is being rewritten.
            ' It switches the sums, the child matching and the final write to the stored rows
            ' instead of the input rows.
            Dim blnUpdateFlg2 As Boolean = False
            ' Holds 0 on success from both the executeSQL deletes and the executeDataRow writes,
            ' and 1 for a duplicate from executeDataRow. The parent delete result held here
            ' decides whether the children are processed, and a child's delete result decides
            ' whether that child becomes an update.
            Dim ReValue As Integer = 0
            Dim strItemCol As String

            ' Filled by getParentTableUpDate or getChildTableUpDate with the names of the columns
            ' that receive dateInsert when a stored row is updated.
            Dim dialyList As New ArrayList
            Dim ChildDrAry() As DataRow = Nothing
            Dim intChildRtn As Integer
            ' Filled by getAutoNumberSearchColumns and handed to clsV7AutoNumber together with the
            ' index column.
            Dim aryKeyParentCol As New ArrayList
            Dim strIndexColName As String = String.Empty
            Dim strIndexChildColName As String = String.Empty
            ' One-based position of the parent row, used only in messages. It must advance on
            ' every path, which is why the rejected-row branch increments it itself before its
            ' Continue For.
            Dim i As Integer = 1    '親カウンタ
            ' One-based position of the child within its parent, reset for each parent. It drives
            ' the detail limit check and the first-detail rule of the automatic sums.
            Dim j As Integer = 1    '子カウンタ
            ' Values seen here: 0 treats a stored match as a duplicate, 1 requires a stored match
            ' and reports its absence, and 2 also inserts children that have no stored counterpart
            ' during an update.
            Dim intPorC As Integer = Me.ixml.getProcType
            ' Number drawn for the current parent, copied into each child's numbering column. The
            ' ORD trade-number branch clears it when no number is drawn, so children do not
            ' receive an earlier parent's number.
            Dim iParentAutoNum As String = String.Empty
            ' When empty, every row uses Me.strUserCode as its user code; otherwise each parent
            ' row supplies its own user code from this column.
            Dim strUserColName As String = Me.ixml.getUserCodeInputColumn(info.CHAIN_USER_CD_MODE)
            Dim strUserCodeSetDB As String = String.Empty       '通常採番利用時にセットするユーザーコード情報
            Dim strUserCodeColName As String = String.Empty     '自動採番時の合流コードで利用するカラム名に変換したもの

            ' Holds the keyIndexCol values already written as new parents during this call; a
            ' repeated value ends the whole call with code 9.
            Dim CheckSEQ As New ArrayList       '階層処理でインデックス重複をチェックする為のテーブル

            ' ClsAutoNum is built once per call from the loaded parent data, the key columns, the
            ' index column, the check count and the user-code column. GetNextAutoNumber later
            ' draws a number for each row, and CutDownAutoNumber is called when that row is
            ' rejected as a duplicate or fails to store.
            If AutoNumUse = True Then
                strIndexColName = Me.ixml.getAutoNumberParentColumn
                If Me.RelationUsedFlg = True Then strIndexChildColName = Me.ixml.getAutoNumberChildColumn
                Me.ixml.getAutoNumberSearchColumns(aryKeyParentCol)

                ' With no configured input column, the user-code column name falls back to the
                ' parent table's user-code DB column, and it stays empty when the table has none.
                If strUserColName = String.Empty Then
                    If Me.ParentDBE.getUserCodeDBColumnErrorEmpty(Me.ixml.getParentTable) <> String.Empty Then

                        strUserCodeColName = Me.ParentDBE.getUserCodeDBColumn(Me.ixml.getParentTable)
                    End If
                Else
                    strUserCodeColName = strUserColName
                End If

                ClsAutoNum = New clsV7AutoNumber(Me.info, Me.ParentDBDs, _
                                                  aryKeyParentCol, _
                                                  strIndexColName, _
                                                  Me.ixml.getAutoNumberCheckCount, _
                                                  strUserCodeColName)

            End If

            ' For CHAIN_MODE 22001 with REC or RCC data, every sequence listed in
            ' CydevikBMSDelDataIndexAry is deleted from the parent table and then the child table
            ' before any input row is stored. Single quotes in the value are doubled inside the
            ' literal, so a sequence O'N is sent as 'O''N'. The messages use the parent counter,
            ' which is still 1 at this point.
            If info.CHAIN_MODE = 22001 _
                AndAlso (strDataID = "REC" OrElse strDataID = "RCC") Then

                '自動消込対象PK（1行ずつ）を移し変える。
                If Me.CydevikBMSDelDataIndexAry.Count > 0 Then

                    'インデックス（シーケンス）の数だけループ
                    For Each iGalrovikDelSEQ As String In Me.CydevikBMSDelDataIndexAry

                        '-----------------------------------------------------------
                        '親テーブル処理
                        '-----------------------------------------------------------

                        '該当インデックスで、親テーブルから一致データを削除
                        ReValue = ParentDBE.executeSQL("DELETE FROM " & Me.ixml.getParentTable _
                                                & " WHERE " & Me.ixml.getParentSEQCol _
                                                & " = '" & Replace(iGalrovikDelSEQ, "'", "''") & "'")

                        'DB更新エラーならば メッセージ通知
                        If ReValue > 0 Then
                            'エラーメッセージ
                            Me.ErrAryLst.Add("親" & i.ToString & _
                                       "行目のデータ削除に失敗しました")

                            'エラー終了
                            intRtn = 4
                            'バックグラウンド処理時の件数をセット
                            Me.SetCount(9)

                            ' A failed parent delete ends the whole call with code 4 before any
                            ' input row is processed.
                            Return intRtn
                        End If

                        '-----------------------------------------------------------
                        '子テーブル処理
                        '-----------------------------------------------------------
                        '該当インデックスで、子テーブルから一致データを削除
                        ReValue = ChildDBE.executeSQL("DELETE FROM " & Me.ixml.getChildTable _
                                                & " WHERE " & Me.ixml.getChildSEQcol _
                                                & " = '" & Replace(iGalrovikDelSEQ, "'", "''") & "'")

                        'DB更新エラーならば メッセージ通知
                        If ReValue > 0 Then
                            'エラーメッセージ
                            Me.ErrAryLst.Add("親" & i.ToString & _
                                       "行目に紐付く子データの削除に失敗しました")

                            'エラー終了
                            intRtn = 4
                            'バックグラウンド処理時の件数をセット
                            Me.SetCount(9)

                            ' A failed child delete also returns 4; by then the parent row of the
                            ' same sequence has already been deleted.
                            Return intRtn
                        End If
                    Next
                End If
            End If

            ' Same pre-delete as above, for CHAIN_MODE 25001 with REC data only.
            If info.CHAIN_MODE = 25001 _
                AndAlso strDataID = "REC" Then

                '自動消込対象PK（1行ずつ）を移し変える。
                If Me.CydevikBMSDelDataIndexAry.Count > 0 Then

                    'インデックス（シーケンス）の数だけループ
                    For Each iGalrovikDelSEQ As String In Me.CydevikBMSDelDataIndexAry

                        '-----------------------------------------------------------
                        '親テーブル処理
                        '-----------------------------------------------------------

                        '該当インデックスで、親テーブルから一致データを削除
                        ReValue = ParentDBE.executeSQL("DELETE FROM " & Me.ixml.getParentTable _
                                                & " WHERE " & Me.ixml.getParentSEQCol _
                                                & " = '" & Replace(iGalrovikDelSEQ, "'", "''") & "'")

                        'DB更新エラーならば メッセージ通知
                        If ReValue > 0 Then
                            'エラーメッセージ
                            Me.ErrAryLst.Add("親" & i.ToString & _
                                       "行目のデータ削除に失敗しました")

                            'エラー終了
                            intRtn = 4
                            'バックグラウンド処理時の件数をセット
                            Me.SetCount(9)

                            Return intRtn
                        End If

                        '-----------------------------------------------------------
                        '子テーブル処理
                        '-----------------------------------------------------------
                        '該当インデックスで、子テーブルから一致データを削除
                        ReValue = ChildDBE.executeSQL("DELETE FROM " & Me.ixml.getChildTable _
                                                & " WHERE " & Me.ixml.getChildSEQcol _
                                                & " = '" & Replace(iGalrovikDelSEQ, "'", "''") & "'")

                        'DB更新エラーならば メッセージ通知
                        If ReValue > 0 Then
                            'エラーメッセージ
                            Me.ErrAryLst.Add("親" & i.ToString & _
                                       "行目に紐付く子データの削除に失敗しました")

                            'エラー終了
                            intRtn = 4
                            'バックグラウンド処理時の件数をセット
                            Me.SetCount(9)

                            Return intRtn
                        End If
                    Next
                End If
            End If

            '自動合計項目取得
            Dim AutoHasTable As Hashtable
            ' Maps each parent column (the key) to the child column (the value) whose numeric
            ' values are summed into it; Nothing turns the sums off.
            AutoHasTable = ixml.getAutoSumCol

            ' Each input parent row goes through stamping, numbering, the stored-match check and
            ' its children, and only then through its own write.
            For Each pRow As DataRow In Me.ParentDs.Tables(0).Rows '親ループスタート
                If strUserColName = String.Empty Then
                    strUserCodeSetDB = Me.strUserCode
                Else
                    strUserCodeSetDB = pRow(strUserColName)
                End If


                ' Every parent row is stamped with strChainCode in the parent table's chain-code
                ' column before any lookup or write.
                pRow(Me.ParentDBE.getChainCodeDBColumn(Me.ixml.getParentTable)) = strChainCode

                If Me.ParentDBE.getUserCodeDBColumnErrorEmpty(Me.ixml.getParentTable) <> String.Empty Then

                    ' For CHAIN_MODE 16001 SHO data only the first six characters of the user code
                    ' are stored, so 1234567890 becomes 123456. A code shorter than six characters
                    ' makes Substring throw, and the call fails with code 9 through the Catch.
                    If info.CHAIN_MODE = 16001 _
                        AndAlso strDataID = "SHO" Then
                        pRow(Me.ParentDBE.getUserCodeDBColumn(Me.ixml.getParentTable)) = strUserCodeSetDB.Substring(0, 6)
                    Else
                        pRow(Me.ParentDBE.getUserCodeDBColumn(Me.ixml.getParentTable)) = strUserCodeSetDB
                    End If

                End If


                '----------------------------------------
                '在庫移動は他とは別に採番する
                '----------------------------------------

                If info.CHAIN_MODE = 14003 _
                    AndAlso (strDataID = "REC" OrElse strDataID = "ORD") Then

                    ' For CHAIN_MODE 14003 REC and ORD rows this block replaces the general
                    ' numbering further down. A REC row is compared with the stored row that has
                    ' the same chain code, the same claim code (as user code) and the same trade
                    ' number.
                    If strDataID = "REC" Then

                        Dim colName As String = "AL_TRADE_NUMBER"
                        Dim colKJNOName As String = "AL_TRANS_OWNERSHIP_DATE"
                        Dim SearchRow() As DataRow = Nothing
                        Dim strDelKey As String = String.Empty
                        Dim strDelWhere As String = String.Empty

                        pHash = New WeldeVio.IT2EXHashTable
                        pHash.Add(Me.ParentDBE.getChainCodeDBColumn(Me.ixml.getParentTable), strChainCode)
                        pHash.Add(Me.ParentDBE.getUserCodeDBColumn(Me.ixml.getParentTable), pRow("AL_CLAIM_CD"))
                        pHash.Add(colName, pRow(colName))
                        strDelWhere = clsSQL.makeSQLWhere(pHash, "")
                        ' makeSQLWhere returns a full WHERE clause; the keyword is stripped
                        ' because DataTable.Select takes only the condition.
                        strDelWhere = Replace(strDelWhere, "WHERE ", String.Empty)
                        pHash.Clear()

                        ' The descending sort makes SearchRow(0) the stored row with the latest
                        ' value in that date column.
                        SearchRow = ParentDBDs.Tables(0).Select(strDelWhere, colKJNOName & " DESC")

                        If SearchRow.Length > 0 Then
                            Dim RecKJNo As String = pRow("AL_TRANS_OWNERSHIP_DATE")
                            Dim checkKJNo As String = SearchRow(0)("AL_TRANS_OWNERSHIP_DATE")

                            ' Expects the incoming value as eight-digit yyyyMMdd text. It is
                            ' rewritten with slashes so CDate can parse it, moved back one month
                            ' and formatted back to yyyyMMdd. AddMonths clamps the day, so the
                            ' 31st becomes the last day of a shorter previous month.
                            Dim conv_RecKJ As String = RecKJNo.Substring(0, 4) & "/" & RecKJNo.Substring(4, 2) & "/" & RecKJNo.Substring(6, 2)
                            conv_RecKJ = Format(CDate(conv_RecKJ).AddMonths(-1), "yyyyMMdd").ToString
                            Dim strFreeKana As String = chkDBnull(pRow("AL_FREE_KANA"))
                            Dim aeonok As Boolean = False               ' true→結果がOK  false→結果がNG

                            ' This string comparison orders like a date only while both values are
                            ' eight-digit yyyyMMdd text. It is true when the stored row's date is
                            ' at most one month before the incoming date, or later.
                            If checkKJNo >= conv_RecKJ Then

                                ' The stored row may be replaced when the incoming row has any
                                ' AL_FREE_KANA text. Failing that, it may be replaced when the
                                ' stored row's AL_FREE_KANA begins with R09; otherwise the
                                ' incoming row is rejected.
                                If strFreeKana <> String.Empty Then
                                    aeonok = True
                                Else
                                    Dim chkstr As String = chkDBnull(SearchRow(0)("AL_FREE_KANA"))

                                    If chkstr <> String.Empty Then
                                        If chkstr.Length >= 3 Then
                                            If chkstr.Substring(0, 3) = "R09" Then
                                                aeonok = True
                                            End If
                                        End If
                                    End If
                                End If

                                ' Replacement path: the stored row and its children are deleted
                                ' from both tables by the stored sequence and marked deleted in
                                ' ParentDBDs and ChildDBDs. The incoming row then goes on to be
                                ' numbered and stored like any other row.
                                If aeonok = True Then
                                    strDelKey = SearchRow(0)(Me.ixml.getParentSEQCol).ToString

                                    ' Moves the flag from 0 to 1 only, so a 2 set by an earlier
                                    ' rejected row is kept.
                                    If GalrovikMsgFlag = 0 Then
                                        GalrovikMsgFlag = 1
                                    End If

                                    Me.createGALROVIKLogMsg(SearchRow(0), pRow, False)


                                    '該当インデックスで、親テーブルから一致データを削除
                                    ReValue = ParentDBE.executeSQL( _
                                                     "DELETE FROM " & Me.ixml.getParentTable _
                                                     & " WHERE " & Me.ixml.getParentSEQCol _
                                                     & " = '" & Replace(strDelKey, "'", "''") & "'")

                                    'DB更新エラーならば メッセージ通知
                                    If ReValue > 0 Then
                                        'エラーメッセージ
                                        Me.ErrAryLst.Add("親" & i.ToString & _
                                                   "行目のデータ削除に失敗しました")

                                        '削除インデックス一覧をクリア
                                        Me.GalrovikDelIndexListAry.Clear()

                                        'エラー終了
                                        intRtn = 4
                                        'バックグラウンド処理時の件数をセット
                                        Me.SetCount(9)

                                        ' A failed delete clears GalrovikDelIndexListAry and ends
                                        ' the call with code 4.
                                        Return intRtn
                                    End If

                                    '子テーブル処理
                                    '-----------------------------------------------------------
                                    '該当インデックスで、子テーブルから一致データを削除
                                    ReValue = ChildDBE.executeSQL("DELETE FROM " & Me.ixml.getChildTable _
                                                            & " WHERE " & Me.ixml.getChildSEQcol _
                                                            & " = '" & Replace(strDelKey, "'", "''") & "'")

                                    'DB更新エラーならば メッセージ通知
                                    If ReValue > 0 Then
                                        'エラーメッセージ
                                        Me.ErrAryLst.Add("親" & i.ToString & _
                                                   "行目に紐付く子データの削除に失敗しました")

                                        '削除インデックス一覧をクリア
                                        Me.GalrovikDelIndexListAry.Clear()

                                        'エラー終了
                                        intRtn = 4
                                        'バックグラウンド処理時の件数をセット
                                        Me.SetCount(9)

                                        Return intRtn
                                    End If

                                    ' The rows are marked deleted only if the stored parent is
                                    ' still present under that key. DataRow.Delete keeps them out
                                    ' of later default Select results in this call.
                                    Dim chk() As DataRow = ParentDBDs.Tables(0).Select(Me.ixml.getParentSEQCol & " = '" & strDelKey & "'")

                                    If chk.Length > 0 Then

                                        SearchRow(0).Delete()

                                        Dim delrow() As DataRow = ChildDBDs.Tables(0).Select(Me.ixml.getChildSEQcol & " = '" & strDelKey & "'")

                                        For Each delr As DataRow In delrow
                                            delr.Delete()
                                        Next

                                    End If

                                    ' Each replaced sequence is kept once in
                                    ' GalrovikDelIndexListAry.
                                    If Me.GalrovikDelIndexListAry.Contains(strDelKey) = False Then
                                        '削除インデックスを保持
                                        Me.GalrovikDelIndexListAry.Add(strDelKey)
                                    End If

                                Else

                                    ' Rejection path: the flag becomes 2 and the claim code and
                                    ' trade number pair, such as A1:100, is kept once in
                                    ' GalrovikErrMsgAry. The incoming row and all its ChildDs rows
                                    ' move from the insert counts to the error counts without
                                    ' being stored. blnErrFlg is not set, so this rejection alone
                                    ' does not change the result code.
                                    Me.GalrovikMsgFlag = 2

                                    Dim tradecdTradenum As String = pRow("AL_CLAIM_CD") & ":" & pRow(colName)

                                    If Me.GalrovikErrMsgAry.Contains(tradecdTradenum) = False Then
                                        Me.GalrovikErrMsgAry.Add(tradecdTradenum)
                                    End If

                                    Me.createGALROVIKLogMsg(SearchRow(0), pRow, True)

                                    '＝＝＝新規データの削除＝＝＝
                                    strPKey = Me.ixml.getChildSEQcol & " = '" & pRow(Me.ixml.getParentSEQCol) & "'"

                                    If Me.InsertChildCount > 0 Then
                                        Me.InsertChildCount -= Me.ChildDs.Tables(0).Select(strPKey).Length
                                    End If
                                    Me.ErrChildCount += Me.ChildDs.Tables(0).Select(strPKey).Length

                                    Me.InsertParentCount -= 1
                                    Me.ErrParentCount += 1

                                    ' The increment at the end of the loop is skipped by Continue
                                    ' For, so the counter advances here.
                                    i = i + 1
                                    Continue For
                                End If
                            Else
                                '新規データを格納
                            End If
                        Else
                            '新規データを格納
                        End If
                    ElseIf strDataID = "ORD" Then

                        Dim strTradeNum As String = "OL_TRADE_NUMBER"
                        Dim strTradeNumTestCD As String = "OL_TRADE_NUMBER_CD"
                        Dim strInTradeNum As String = chkDBnull(pRow(strTradeNum))

                        ' An ORD row with trade number 0 gets a drawn number in OL_TRADE_NUMBER
                        ' and 11 in OL_TRADE_NUMBER_CD, and any other trade number is kept as
                        ' entered. When AutoNumUse is off, a 0 stays as it is.
                        If strInTradeNum = "0" Then


                            If AutoNumUse = True Then

                                iParentAutoNum = Me.ClsAutoNum.GetNextAutoNumber(pRow)

                                If iParentAutoNum = String.Empty Then
                                    ' An empty number from ClsAutoNum aborts the whole call
                                    ' through the Catch with code 9.
                                    Throw New Exception("自動採番マスタが登録されていません")
                                Else

                                    pRow(strTradeNum) = iParentAutoNum
                                    pRow(strTradeNumTestCD) = "11"

                                End If
                            End If
                        Else
                            ' Cleared so that the children of this row do not get a number drawn
                            ' for an earlier parent.
                            iParentAutoNum = String.Empty
                        End If

                    End If

                Else

                    ' All other rows get the drawn number in the configured parent index column;
                    ' an empty number aborts the call in the same way.
                    If AutoNumUse = True Then
                        iParentAutoNum = Me.ClsAutoNum.GetNextAutoNumber(pRow)

                        If iParentAutoNum = String.Empty Then
                            Throw New Exception("自動採番マスタが登録されていません")
                        Else
                            pRow(strIndexColName) = iParentAutoNum
                        End If

                    End If
                End If

                ' For CHAIN_MODE 18001 ORD data entered with intInputType 0, OL_SHIP_NUMBER is
                ' derived from OL_TRADE_NUMBER. A seven-character value loses its last character,
                ' so 1234567 gives 123456, and any other length is copied unchanged. This runs
                ' after numbering, so a number just written into that column is what gets copied.
                If info.CHAIN_MODE = 18001 _
                        AndAlso intInputType = 0 _
                        AndAlso strDataID = "ORD" Then
                    Dim FennozoStr As String = chkDBnull(pRow("OL_TRADE_NUMBER"))

                    If Len(FennozoStr) = 7 Then
                        pRow("OL_SHIP_NUMBER") = Left(FennozoStr, Len(FennozoStr) - 1)
                    Else
                        pRow("OL_SHIP_NUMBER") = FennozoStr
                    End If
                End If

                If info.CHAIN_MODE = 17001 _
                        AndAlso intInputType > 0 _
                        AndAlso strDataID = "MTI" Then

                    pRow("IM_UNIT_NUMBER") = Me.unit_10(pRow("IM_UNIT_NUMBER"))

                End If


                ' The stored-match filter is built from this row's values in searchParentColAry.
                ' strWhere keeps its WHERE keyword because the delete below reuses it as SQL,
                ' while the copy given to Select has the keyword removed. With no search columns,
                ' the row is always treated as having no stored match.
                If Me.searchParentColAry.Count > 0 Then
                    For Each strItem As String In Me.searchParentColAry
                        pHash.Add(strItem, chkDBnull(pRow(strItem)))
                    Next
                    strWhere = clsSQL.makeSQLWhere(pHash, "")
                    pHash.Clear()
                    ParentDr = Me.ParentDBDs.Tables(0).Select(strWhere.ToUpper.Replace("WHERE", String.Empty))
                Else
                    ParentDr = Nothing
                End If

                ' No stored match: an update-only run (ProcType 1) reports the row and counts it
                ' as an error, and any other run inserts it as new.
                If ParentDr Is Nothing OrElse ParentDr.Length = 0 Then '親テーブル存在チェック
                    If intPorC = 1 Then
                        '更新処理かつデータが見つからない場合
                        Me.ErrAryLst.Add(i.ToString & "行目のデータは既存データがありません")

                        If Me.InsertParentCount > 0 Then Me.InsertParentCount -= 1
                        Me.ErrParentCount += 1

                        blnErrFlg = True
                        blnParentInsertFlg = False
                    Else '格納処理の場合
                        blnParentInsertFlg = True
                        blnUpdateFlg2 = False
                        ReValue = 0
                    End If
                Else '存在した場合
                    ' Stored match under ProcType 0: MTI rows are neither reported nor written,
                    ' and with RelationUsedFlg their children still move to the error counts in
                    ' the not-stored branch below. Any other data ID is a duplicate error, and the
                    ' drawn number is given back.
                    If intPorC = 0 Then
                        '新規処理かつデータが存在した場合

                        If strDataID = "MTI" Then
                            'MTIは更新するので例外処理
                            blnParentInsertFlg = False
                            blnUpdateFlg2 = False
                        Else
                            'それ以外は重複扱い
                            Me.ErrAryLst.Add(i.ToString & "行目のデータは既に存在しています")

                            If Me.InsertParentCount > 0 Then Me.InsertParentCount -= 1
                            Me.ErrParentCount += 1

                            blnErrFlg = True
                            blnParentInsertFlg = False
                            blnUpdateFlg2 = False


                            '採番を下げる
                            If Me.AutoNumUse = True Then
                                Me.ClsAutoNum.CutDownAutoNumber(pRow)
                            End If
                        End If

                    Else 'いったん、パラメータで判断できないのでelseにする
                        ' Stored match under any other ProcType: the stored rows are deleted from
                        ' the database, and ParentDr(0), updated in memory, is written back after
                        ' the children. When keyIndexCol is set, its value from ParentDr(0)
                        ' narrows the delete to one row, as in WHERE A = 'x' AND K = '5'.
                        If Me.keyIndexCol = String.Empty Then
                            '親テーブルから条件に一致するデータを削除
                            ReValue = Me.ParentDBE.executeSQL( _
                                                 "DELETE FROM " & Me.ixml.getParentTable _
                                                 & " " & strWhere)
                        Else '条件及びインデックスが指定されているので、インデックスを一意にして条件を絞り込む
                            strPKey = Me.keyIndexCol & " = '" & Replace(ParentDr(0).Item(Me.keyIndexCol).ToString, "'", "''") & "'"
                            ReValue = Me.ParentDBE.executeSQL( _
                                                 "DELETE FROM " & Me.ixml.getParentTable _
                                                 & " " & strWhere & " AND " & strPKey)
                        End If


                        If ReValue > 0 Then
                            'エラーメッセージ
                            Me.ErrAryLst.Add("親" & i.ToString & _
                                       "行目のデータ更新に失敗しました")

                            If Me.InsertParentCount > 0 Then Me.InsertParentCount -= 1
                            Me.ErrParentCount += 1

                            blnErrFlg = True
                            blnParentInsertFlg = False
                        End If

                        ' Only item rows with user use 1, the update flag set and relation 0
                        ' (parent) are copied. Search columns are skipped, so this copy does not
                        ' change the stored row's key.
                        For Each bRow As DataRow In Me.ItemInfoDrAry
                            If Me.ixml.getUserUsed(bRow) = 1 Then
                                If Me.ixml.getUpDateFlg(bRow) = True Then
                                    If Me.ixml.getInputDBRelation(bRow) = 0 Then
                                        strItemCol = Me.ixml.getInputDBColumn(bRow)
                                        If searchParentColAry.Contains(strItemCol) = False Then
                                            ParentDr(0).Item(strItemCol) = pRow(strItemCol)
                                        End If
                                    End If
                                End If
                            End If
                        Next

                        ' When this is configured, each listed column of the stored row receives
                        ' dateInsert as its update stamp.
                        If Me.ixml.getParentTableUpDate(dialyList) = True Then                 '親テーブル更新時に更新情報を格納するか
                            For Each strItem As String In dialyList
                                ParentDr(0).Item(strItem) = Me.dateInsert
                            Next
                        End If

                        ' Only a successful delete turns the row into an update; otherwise the row
                        ' has already been counted as an error and nothing is written.
                        If ReValue = 0 Then
                            blnParentInsertFlg = True
                            blnUpdateFlg2 = True
                        End If

                    End If
                End If

                ' For a row that is written, its children go first (when RelationUsedFlg is set)
                ' and the parent itself last.
                If blnParentInsertFlg = True Then

                    If Me.RelationUsedFlg = True Then

                        '検索用ストリングの生成
                        If ReValue = 0 Then  '親テーブル格納OK状態

                            ' The children of this parent are the ChildDs rows whose child
                            ' sequence column equals the parent's sequence. A parent with sequence
                            ' 12 gives a filter of the child sequence column equal to '12'.
                            strPKey = Me.ixml.getChildSEQcol & " = '" & pRow(Me.ixml.getParentSEQCol) & "'"

                            ChildDrAry = Me.ChildDs.Tables(0).Select(strPKey)

                            ' A parent with no children is reported and flags an error, but it is
                            ' still written below.
                            If ChildDrAry.Length = 0 Then
                                Me.ErrAryLst.Add(i.ToString & "行目のデータ子テーブルが存在しません")
                                blnErrFlg = True
                            End If

                            j = 1

                            For Each cRow As DataRow In ChildDrAry

                                ' Detail limit: rows entered with intInputType 0 and SHS data are
                                ' not limited. Otherwise, except under ProcType 1, children beyond
                                ' DETAIL_MAX_COUNT are skipped as warnings. With a limit of 10,
                                ' the eleventh and later children move to the error count while
                                ' the first ten are processed.
                                If Me.intInputType = 0 Then
                                    '新規処理

                                ElseIf Me.strDataID = "SHS" Then
                                    '出荷速報手修正は明細数制限なし
                                Else
                                    If Not intPorC = 1 Then
                                        If j > Me.info.DETAIL_MAX_COUNT Then
                                            '明細件数エラー処理

                                            'エラーメッセージ

                                            Me.ErrAryLst.Add("親" & i.ToString & "行目のデータは入力明細数制限を超えています 最大明細数：" & Me.info.DETAIL_MAX_COUNT)

                                            If Me.InsertChildCount > 0 Then Me.InsertChildCount -= 1
                                            Me.ErrChildCount += 1

                                            blnChildInsertFlg = False
                                            blnAlertFlg = True

                                            ' The increment at the end of the loop is skipped by
                                            ' Continue For, so j advances here.
                                            j = j + 1
                                            Continue For
                                        End If
                                    End If
                                End If

                                '親子交換処理・・（子データも今は対応してる）
                                If Not (AutoHasTable Is Nothing) Then
                                    ' On update the stored row is written, so the sums go into it.
                                    Dim SumRow As DataRow = If(blnUpdateFlg2, ParentDr(0), pRow)
                                    ' Children skipped by the detail limit are left out of the
                                    ' sums because they continue before this point. Children
                                    ' rejected later in this loop are already included. Child
                                    ' values that are DBNull or not numeric are ignored.
                                    For Each de As DictionaryEntry In AutoHasTable

                                        If cRow.Item(de.Value) Is DBNull.Value Then
                                        Else

                                            If IsNumeric(cRow.Item(de.Value)) Then
                                                ' The first detail overwrites the parent value
                                                ' instead of adding to it, as does a later detail
                                                ' while the parent column holds no number.
                                                If j = 1 OrElse Not IsNumeric(SumRow.Item(de.Key)) Then
                                                    ' Example: with an input parent value of 5, a first
                                                    ' detail holding DBNull leaves 5 in place and a
                                                    ' second detail of 2 makes it 7. With details of 3
                                                    ' and 4.5, the parent gets 7.5 whatever its input
                                                    ' value was.
                                                    SumRow.Item(de.Key) = CDec(cRow.Item(de.Value))
                                                Else

                                                    SumRow.Item(de.Key) = CDec(SumRow.Item(de.Key)) + CDec(cRow.Item(de.Value))

                                                End If

                                            End If

                                        End If

                                    Next
                                End If

                                ' Children are stamped with the same chain code and user code as
                                ' their parent, including the six-character rule for 16001 SHO
                                ' data.
                                cRow.Item(Me.ChildDBE.getChainCodeDBColumn(Me.ixml.getChildTable)) = strChainCode

                                If Me.ChildDBE.getUserCodeDBColumnErrorEmpty(Me.ixml.getChildTable) <> String.Empty Then

                                    If info.CHAIN_MODE = 16001 _
                                        AndAlso strDataID = "SHO" Then
                                        cRow.Item(Me.ChildDBE.getUserCodeDBColumn(Me.ixml.getChildTable)) = strUserCodeSetDB.Substring(0, 6)
                                    Else
                                        cRow.Item(Me.ChildDBE.getUserCodeDBColumn(Me.ixml.getChildTable)) = strUserCodeSetDB
                                    End If

                                End If


                                Dim strChildSEQChild As String = Me.ixml.getChildSEQChildCol
                                ' Each child's own sequence comes from getChildIndexNo, keyed by
                                ' its parent's sequence value.
                                cRow.Item(strChildSEQChild) = Me.getChildIndexNo(pRow(Me.ixml.getParentSEQCol))

                                ' The parent's drawn number is also written to the child's
                                ' numbering column when both that column and a number exist.
                                If Me.AutoNumUse = True _
                                    AndAlso iParentAutoNum <> String.Empty _
                                    AndAlso strIndexChildColName <> String.Empty Then
                                    cRow.Item(strIndexChildColName) = iParentAutoNum
                                End If

                                If info.CHAIN_MODE = 17001 Then
                                    Select Case strDataID

                                        Case "ORD"
                                            cRow("OD_ORDER_UNIT") = Me.unit_10(cRow("OD_ORDER_UNIT"))
                                            cRow("OD_SHIP_ORDER_UNIT") = Me.unit_10(cRow("OD_SHIP_ORDER_UNIT"))

                                        Case "REC"
                                            cRow("AD_ORDER_UNIT") = Me.unit_10(cRow("AD_ORDER_UNIT"))

                                            ' For 17001 REC data, a parent without AL_TRADE_NUMBER
                                            ' takes AL_ADD_TRADE_NUMBER. This is set on pRow, so
                                            ' it reaches the database only when pRow itself is
                                            ' written as a new row.
                                            If pRow("AL_TRADE_NUMBER") Is DBNull.Value Then pRow("AL_TRADE_NUMBER") = pRow("AL_ADD_TRADE_NUMBER")

                                        Case "SHO"
                                            cRow("POD_ORDER_UNIT") = Me.unit_10(cRow("POD_ORDER_UNIT"))
                                            cRow("POD_SHIP_ORDER_UNIT") = Me.unit_10(cRow("POD_SHIP_ORDER_UNIT"))

                                    End Select
                                End If


                                If ParentDr Is Nothing OrElse ParentDr.Length = 0 Then '親テーブル既存データないよ！フラグ。
                                Else

                                    'Delを実施する為の親存在チェック。
                                    If Me.searchChildColAry.Count > 0 Then
                                        ' Stored children are looked up only when the parent has a
                                        ' stored match, using this child's searchChildColAry
                                        ' values restricted to the stored parent's sequence; a
                                        ' missing key list aborts the call.
                                        For Each strItem As String In Me.searchChildColAry
                                            pHash.Add(strItem, cRow.Item(strItem))
                                        Next
                                        strWhere = clsSQL.makeSQLWhere(pHash, "")
                                        pHash.Clear()
                                    Else
                                        Throw New Exception("InsertDB:子データ検索キーが定義されていません" & Me.ParentDBE.ERR_MSG)
                                    End If

                                    strPKey = Me.ixml.getChildSEQcol & " = '" & Replace(ParentDr(0).Item(Me.ixml.getParentSEQCol).ToString, "'", "''") & "'"
                                    Dim ReArr() As DataRow = Nothing
                                    ReArr = Me.ChildDBDs.Tables(0).Select(strWhere.ToUpper.Replace("WHERE", String.Empty) & " AND " & strPKey)

                                    If ReArr.Length = 0 Then
                                        '子テーブルに存在しない
                                        If intPorC <> 2 Then
                                            ' Under ProcType 2, a child without a stored
                                            ' counterpart is not an error; it is inserted further
                                            ' down, linked to the stored parent.
                                            Me.ErrAryLst.Add("親" & i.ToString & "行目の子" & j.ToString & "行目のデータは既存データがありません")

                                            If Me.InsertChildCount > 0 Then Me.InsertChildCount -= 1
                                            Me.ErrChildCount += 1

                                            blnChildInsertFlg = False
                                            blnErrFlg = True
                                        End If

                                    Else   '子テーブルに存在して子テーブルを更新する時、それに紐付く子テーブルを更新（旧データを削除）する
                                        ' A matched stored child is deleted from the database
                                        ' first. ChildDr(0) is then updated in memory and written
                                        ' again below, in the same way as the parent update.
                                        strSQL = "DELETE FROM " & Me.ixml.getChildTable _
                                                        & " " & strWhere _
                                                        & " AND " & strPKey

                                        ReValue = Me.ChildDBE.executeSQL(strSQL)

                                        If ReValue > 0 Then
                                            Me.ErrAryLst.Add("子" & j.ToString & "行目に紐付く子データの更新に失敗しました")

                                            If Me.InsertChildCount > 0 Then Me.InsertChildCount -= 1
                                            Me.ErrChildCount += 1

                                            blnChildInsertFlg = False
                                        End If

                                    End If
                                    ' Also keeps an empty array when nothing matched, which the
                                    ' update branch below relies on.
                                    ChildDr = ReArr
                                End If

                                If blnUpdateFlg2 = True Then
                                    If ChildDr.Length = 0 Then
                                        If intPorC = 2 Then
                                            ' The new child takes the stored parent's sequence,
                                            ' because the stored parent, not the input row, is
                                            ' what gets written.
                                            cRow.Item(Me.ixml.getChildSEQcol) = ParentDr(0).Item(Me.ixml.getParentSEQCol)
                                            blnChildInsertFlg = True
                                            blnChildUpdateFlg = False
                                        End If
                                    Else
                                        If Me.ixml.getProcType = 0 Then
                                            Me.ErrAryLst.Add("親" & i.ToString & "行目・子" & j.ToString & "行目のデータは重複しています")

                                            If Me.InsertChildCount > 0 Then Me.InsertChildCount -= 1
                                            Me.ErrChildCount += 1

                                            blnChildInsertFlg = False
                                            blnAlertFlg = True
                                        Else
                                            ' Copies the updatable child columns (relation 1) from
                                            ' the input child into the stored child, skipping its
                                            ' search columns.
                                            For Each bRow As DataRow In Me.ItemInfoDrAry
                                                If Me.ixml.getUserUsed(bRow) = 1 Then
                                                    If Me.ixml.getUpDateFlg(bRow) = True Then
                                                        If Me.ixml.getInputDBRelation(bRow) = 1 Then
                                                            strItemCol = Me.ixml.getInputDBColumn(bRow)
                                                            If searchChildColAry.Contains(strItemCol) = False Then
                                                                ChildDr(0).Item(strItemCol) = cRow.Item(strItemCol)

                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next

                                            If Me.ixml.getChildTableUpDate(dialyList) = True Then
                                                For Each strItem As String In dialyList
                                                    ChildDr(0).Item(strItem) = Me.dateInsert
                                                Next
                                            End If
                                            ' ReValue here holds this child's delete result, so
                                            ' only a successful delete makes the child an update.
                                            If ReValue = 0 Then
                                                blnChildInsertFlg = True
                                                blnChildUpdateFlg = True
                                            End If
                                        End If
                                    End If

                                Else
                                    blnChildInsertFlg = True
                                End If

                                ' On an update, ChildDr(0) is written as it is already in
                                ' ChildDBDs. A new child is written from cRow and imported into
                                ' ChildDBDs, so later lookups in this call find it.
                                If blnChildInsertFlg = True Then
                                    If blnUpdateFlg2 = True Then
                                        If blnChildUpdateFlg = True Then
                                            intChildRtn = Me.ChildDBE.executeDataRow(ChildDr(0))
                                        Else
                                            intChildRtn = Me.ChildDBE.executeDataRow(cRow)
                                            Me.ChildDBDs.Tables(0).ImportRow(cRow)
                                        End If
                                    Else
                                        intChildRtn = Me.ChildDBE.executeDataRow(cRow)
                                        Me.ChildDBDs.Tables(0).ImportRow(cRow)
                                    End If

                                    ' Result 0 is success, 1 is a duplicate (a warning) and
                                    ' anything else is a failure reported with ChildDBE.ERR_MSG.
                                    ' Under ProcType 1 or 2, an updated child moves from the
                                    ' insert count to the update count.
                                    If intChildRtn = 0 Then

                                        If Me.ixml.getProcType = 1 _
                                            Or Me.ixml.getProcType = 2 Then

                                            If blnUpdateFlg2 = True Then

                                                If Me.InsertChildCount > 0 Then Me.InsertChildCount -= 1
                                                Me.UpdateChildCount += 1
                                            End If
                                        End If
                                        Me.log.DEBUG(j.ToString & "行目：親:DB格納成功")
                                        blnUpdateFlg = True

                                    ElseIf intChildRtn = 1 Then '重複

                                        If Me.InsertChildCount > 0 Then Me.InsertChildCount -= 1
                                        Me.ErrChildCount += 1

                                        Me.ErrAryLst.Add("親" & i.ToString & "行目・子" & j.ToString & "行目のデータは重複しています")

                                        blnAlertFlg = True

                                    Else   'DB接続エラーやインデックスオーバー

                                        blnErrFlg = True

                                        If Me.InsertChildCount > 0 Then Me.InsertChildCount -= 1
                                        Me.ErrChildCount += 1

                                        Me.ErrAryLst.Add("親" & i.ToString & "行目の子" & j.ToString & "行目のデータの格納に失敗しました")
                                        Me.ErrAryLst.Add(Me.ChildDBE.ERR_MSG)
                                    End If
                                End If

                                j = j + 1

                            Next '子ループ
                        Else
                            Me.log.DEBUG("親テーブルがエラーのため、該当の子テーブルは格納しません")
                        End If


                    End If

                    ' The parent is written only after all its children. An update writes
                    ' ParentDr(0). A new row first passes the keyIndexCol repeat check, which on a
                    ' repeat ends the whole call with code 9 and leaves only that one message in
                    ' ErrAryLst.
                    If blnUpdateFlg2 = True Then
                        ReValue = Me.ParentDBE.executeDataRow(ParentDr(0))
                    Else
                        If Me.keyIndexCol <> String.Empty Then

                            Dim strIndexColValue As String
                            strIndexColValue = pRow.Item(Me.keyIndexCol).ToString

                            If CheckSEQ.Contains(strIndexColValue) Then
                                intRtn = 9

                                Me.ErrAryLst.Clear()
                                Me.ErrAryLst.Add("インデックス重複エラー")

                                'バックグラウンド処理時の件数をセット
                                Me.SetCount(9)

                                Return intRtn

                            Else
                                CheckSEQ.Add(strIndexColValue)
                            End If
                        End If

                        ReValue = Me.ParentDBE.executeDataRow(pRow)
                        ' Importing the written row into ParentDBDs lets later input rows with the
                        ' same search values find it as a stored match.
                        Me.ParentDBDs.Tables(0).ImportRow(pRow)
                    End If

                    ' Same result codes as for children; on a duplicate or a failure, the drawn
                    ' number is given back through CutDownAutoNumber.
                    If ReValue = 0 Then

                        If Me.ixml.getProcType = 1 _
                            Or Me.ixml.getProcType = 2 Then

                            If blnUpdateFlg2 = True Then
                                If Me.InsertParentCount > 0 Then Me.InsertParentCount -= 1
                                Me.UpdateParentCount += 1
                            End If
                        End If
                        Me.log.DEBUG(i.ToString & "行目：親:DB格納成功")
                        blnUpdateFlg = True

                    ElseIf ReValue = 1 Then '重複
                        Me.ErrAryLst.Add(i.ToString & "行目のデータは重複しています")

                        If Me.InsertParentCount > 0 Then Me.InsertParentCount -= 1
                        Me.ErrParentCount += 1

                        blnAlertFlg = True
                        '採番を下げる
                        If Me.AutoNumUse = True Then
                            Me.ClsAutoNum.CutDownAutoNumber(pRow)
                        End If
                    Else  'DB接続エラーやインデックスオーバーあり
                        blnErrFlg = True
                        Me.ErrAryLst.Add(i.ToString & "行目のデータの格納に失敗しました")
                        If Me.InsertParentCount > 0 Then Me.InsertParentCount -= 1
                        Me.ErrParentCount += 1
                        Me.ErrAryLst.Add(Me.ParentDBE.ERR_MSG)
                        '採番を下げる
                        If Me.AutoNumUse = True Then
                            Me.ClsAutoNum.CutDownAutoNumber(pRow)
                        End If
                    End If

                    '格納できなかった新しい親の子は、先に格納した分を削除する（親のない子を残さない。更新の失敗はロールバックされる）
                    If ReValue <> 0 AndAlso Me.RelationUsedFlg = True AndAlso blnUpdateFlg2 = False Then
                        ' The delete runs on the connection and transaction held by ChildDBE's
                        ' getDBctl, with the parent sequence passed as a parameter. The number of
                        ' rows removed moves from the insert count to the error count.
                        Dim cmd As OleDbCommand = Me.ChildDBE.getDBctl().p_oleCon.CreateCommand()
                        cmd.Transaction = Me.ChildDBE.getDBctl().p_oleTrn
                        cmd.CommandText = "DELETE FROM " & Me.ixml.getChildTable & " WHERE " & Me.ixml.getChildSEQcol & " = ?"
                        cmd.Parameters.AddWithValue(Me.ixml.getChildSEQcol, pRow.Item(Me.ixml.getParentSEQCol))
                        Dim delCount As Integer = cmd.ExecuteNonQuery()
                        If Me.InsertChildCount > 0 Then Me.InsertChildCount -= delCount
                        Me.ErrChildCount += delCount
                    End If
                Else
                    ' When the parent is not written, none of its children are written either;
                    ' they move from the insert count to the error count.
                    If Me.RelationUsedFlg = True Then
                        '子テーブル、挿入行数を減じる
                        strPKey = Me.ixml.getChildSEQcol & " = '" & pRow(Me.ixml.getParentSEQCol) & "'"
                        If Me.InsertChildCount > 0 Then Me.InsertChildCount -= Me.ChildDs.Tables(0).Select(strPKey).Length
                        Me.ErrChildCount += Me.ChildDs.Tables(0).Select(strPKey).Length
                    End If
                End If
                i = i + 1

            Next '親ユーザー側ループ

            ' Result codes: 0 when nothing failed or warned, 1 for warnings with some rows
            ' written, 2 for warnings with none written, 3 for errors with some rows written, and
            ' 4 for errors with none written. An empty input returns 0, as does one whose rows
            ' were only MTI matches under ProcType 0 or rejected 14003 REC rows.
            If blnErrFlg = True Then
                If blnUpdateFlg = True Then
                    intRtn = 3  '一部エラー
                    SetCount(1)
                Else
                    intRtn = 4  '全部エラーあり
                    SetCount(9)
                End If
            Else
                If blnAlertFlg = True Then
                    If blnUpdateFlg = True Then
                        intRtn = 1  '警告あり全部OK
                        SetCount(1)
                    Else
                        intRtn = 2 '全部警告
                        SetCount(9)
                    End If
                Else
                    intRtn = 0  '全部OK
                    SetCount(0)
                End If
            End If
            Return intRtn
        Catch ex As Exception
            ' The count for code 9 is set before the exception is passed on.
            SetCount(9)
            Throw ex
        End Try
    End Function
#End Region

End Class
