' Stores the parent rows of ParentDs into the database through ParentDBE and, when RelationUsedFlg
' is set, their child rows from ChildDs through ChildDBE. It keeps the in-memory copies ParentDBDs
' and GarleDex in step with every insert and delete, so later input rows in the same call see
' earlier ones as existing data. InsertDB first prepares automatic numbering and runs
' mode-specific bulk deletes keyed by CydevikBMSDelDataIndexAry. It then walks each parent: it
' stamps chain and user codes, applies per-mode rules, looks for an existing row by the search
' columns, and inserts, overwrites or rejects the row before handling its children and finally
' writing the parent. The shared counters InsertParentCount, ErrParentCount, InsertChildCount,
' ErrChildCount and the update counters are adjusted throughout, ErrAryLst gathers one message per
' problem, and the return code together with SetCount summarises the outcome.
Option Strict Off
Option Explicit On


Imports IT2ShareInfo.Share
Imports ZenmeRa
Imports TelteVik
Imports WeldeVio

Partial Public Class clsV7InputProc

#Region "DB入力処理"
    ''' <summary>
    ''' Returns 0 when nothing failed. It returns 1 when child rows failed but something was stored,
    ''' and 2 when child rows failed and nothing was stored. It returns 3 when a parent failed but
    ''' something was stored, and 4 when parent problems left nothing stored or an up-front delete
    ''' failed. It returns 9 on a repeated keyIndexCol value among new parents. Codes 0 and 9 pair
    ''' with SetCount(0) and SetCount(9); codes 1 and 3 pair with SetCount(1); codes 2 and 4 pair
    ''' with SetCount(9).
    ''' </summary>
    Public Function InsertDB() As Integer

        Try

            ' Set when any parent or child row is stored with result 0; it separates the
            ' partial-success codes (1, 3) from the total-failure codes (2, 4) at the end.
            Dim blnSuccessFlg As Boolean = False
            ' Besides child failures, this flag is also raised when a parent store reports a
            ' duplicate (result 1), so that case ends as code 1 or 2 rather than 3 or 4.
            Dim blnErrChildFlg As Boolean = False
            ' Any parent-level problem sets this, including a parent with no child rows and a
            ' missing existing child under update; it takes priority over the child flag when the
            ' return code is chosen.
            Dim blnErrParentFlg As Boolean = False
            Dim returnInt As Integer

            Dim ParentDrAry() As DataRow = Nothing
            Dim ExChildDrAry() As DataRow = Nothing
            Dim searchChildStr As String '子テーブルSTR
            Dim ExSearchSTR As String
            ' Reused for every WHERE clause built here and cleared right after each makeSQLWhere
            ' call, so key columns from one lookup do not leak into the next.
            Dim keyhash As New IT2EXHashTable '検索キーハッシュテーブル
            ' Holds the WHERE clause of the current parent lookup; the overwrite delete reuses it
            ' with its leading WHERE, and the child lookup later overwrites it with the child
            ' clause.
            Dim SearchParentString As String = String.Empty 'サーチ文字列
            Dim ChildUpdateSQL As String
            Dim SQLedit As New clsSQLEdit

            ' True only when the current parent matched an existing row and is being overwritten;
            ' then the stored row ParentDrAry(0) is updated and written, and sums go into it,
            ' instead of ParentROW.
            Dim normalInputFlg As Boolean
            ' Within an overwrite, chooses whether the matched existing child ExChildDrAry(0) or
            ' the incoming ChildRow is written.
            Dim itemUpdateFlg As Boolean       '該当項目の更新OKフラグ
            Dim blnNomalParentFlg As Boolean
            Dim blnNomalChildFlg As Boolean
            Dim ParentItemName As String
            Dim UpdateTables As New ArrayList  '更新対象テーブル（テーブル名）
            Dim returnProcInt As Integer
            Dim ExReturn As Integer
            Dim AutoNumParentStr As String = String.Empty '自動採番親データ項目
            Dim AutoNumChildStr As String = String.Empty '     同子
            Dim alAutoNumStr As New ArrayList
            ' One-based positions of the current parent and child, used only in error and log
            ' messages; ParentReccount is advanced at the loop end or by hand before Continue For.
            Dim ParentReccount As Integer = 1
            Dim ChildReccount As Integer = 1
            ' The code treats 0 as insert-only (an existing match is an error except for MTI), 1
            ' as update-only (a missing match is an error), and any other value as overwrite;
            ' under overwrite, 2 also appends children that have no existing match.
            Dim intProcType As Integer = ixml.getProcType() '処理区分（上書き、アペンド等）
            Dim strAutoNum As String = String.Empty
            ' An empty result means every parent uses strUserCode; otherwise each parent row
            ' supplies its own user code from this column.
            Dim autoUserCode_col As String = ixml.getUserCodeInputColumn(info.CHAIN_USER_CD_MODE)
            Dim MSV As String = String.Empty
            Dim wkUserCode As String = String.Empty
            ' Collects the keyIndexCol values of new parents stored in this call; a second
            ' occurrence of the same value aborts the whole run with code 9.
            Dim auNumFlgDt As New ArrayList()

            ' The numbering helper is built once per call and keeps its own sequence state;
            ' numbers handed out to rows that fail are given back through CutDownAutoNumber.
            If autoNumUse Then
                AutoNumParentStr = ixml.getAutoNumberParentColumn '自動採番親データ項目取得
                If (RelationUsedFlg) Then '親子関連データの場合
                    AutoNumChildStr = ixml.getAutoNumberChildColumn '自動採番子データ項目取得
                End If
                ixml.getAutoNumberSearchColumns(alAutoNumStr) '自動採番対象データキー取得
                If autoUserCode_col = String.Empty Then
                    ' The ErrorEmpty variant serves as a test that the parent table has a user
                    ' code column before getUserCodeDBColumn is read; otherwise MSV stays empty.
                    If ParentDBE.getUserCodeDBColumnErrorEmpty(ixml.getParentTable) <> String.Empty Then
                        MSV = ParentDBE.getUserCodeDBColumn(ixml.getParentTable())
                    End If
                Else
                    MSV = autoUserCode_col
                End If
                ClsAutoNum = New clsV7AutoNumber(info, ParentDBDs, alAutoNumStr, AutoNumParentStr, ixml.getAutoNumberCheckCount(), MSV)
            End If
            '入力データをすべて削除する
            If info.CHAIN_MODE = 22001 Then
                ' For mode 22001 with REC or RCC data, every key in CydevikBMSDelDataIndexAry
                ' removes the parent row and then its child rows before any input is stored. The
                ' first failing delete stops the whole method with code 4, and rows already
                ' deleted stay deleted.
                If strDataID = "REC" OrElse strDataID = "RCC" Then
                    If CydevikBMSDelDataIndexAry.Count > 0 Then
                        '親テーブルの行ずつ削除
                        For Each i As String In CydevikBMSDelDataIndexAry
                            ' Single quotes in the key are doubled so the literal stays well
                            ' formed; executeSQL results above zero are treated as failure.
                            returnProcInt = ParentDBE.executeSQL("DELETE FROM " & ixml.getParentTable() & _
                                            " WHERE " & ixml.getParentSEQCol & " = '" & _
                                            Replace(i, "'", "''") & "'")
                            If returnProcInt > 0 Then
                                ErrAryLst.Add("親" & (ParentReccount).ToString & "行目のデータ削除に失敗しました")
                                returnInt = 4
                                SetCount(9)
                                Return returnInt
                            End If
                            returnProcInt = ChildDBE.executeSQL("DELETE FROM " & ixml.getChildTable() & _
                                        " WHERE " & ixml.getChildSEQcol() & " = '" & _
                                        Replace(i, "'", "''") & "'")
                            If returnProcInt > 0 Then
                                ErrAryLst.Add("親" & (ParentReccount).ToString & "行目に紐付く子データの削除に失敗しました")
                                returnInt = 4
                                SetCount(9)
                                Return returnInt
                            End If
                        Next
                    End If
                End If
            End If
            '入力データをすべて削除する
            If info.CHAIN_MODE = 25001 Then
                ' Mode 25001 repeats the same up-front delete, but only for REC data.
                If strDataID = "REC" Then
                    If CydevikBMSDelDataIndexAry.Count > 0 Then
                        '親テーブルの行ずつ削除
                        For Each i As String In CydevikBMSDelDataIndexAry
                            returnProcInt = ParentDBE.executeSQL("DELETE FROM " & ixml.getParentTable() & _
                                            " WHERE " & ixml.getParentSEQCol & " = '" & _
                                            Replace(i, "'", "''") & "'")
                            If returnProcInt > 0 Then
                                ErrAryLst.Add("親" & (ParentReccount).ToString & "行目のデータ削除に失敗しました")
                                returnInt = 4
                                SetCount(9)
                                Return returnInt
                            End If
                            returnProcInt = ChildDBE.executeSQL("DELETE FROM " & ixml.getChildTable() & _
                                        " WHERE " & ixml.getChildSEQcol() & " = '" & _
                                        Replace(i, "'", "''") & "'")
                            If returnProcInt > 0 Then
                                ErrAryLst.Add("親" & (ParentReccount).ToString & "行目に紐付く子データの削除に失敗しました")
                                returnInt = 4
                                SetCount(9)
                                Return returnInt
                            End If
                        Next
                    End If
                End If
            End If
            ' Maps a parent column (key) to a child column (value) whose numeric child values are
            ' totalled into the parent; Nothing turns summing off.
            Dim nitem As Hashtable = ixml.getAutoSumCol()

            For Each ParentROW As DataRow In ParentDs.Tables(0).Rows
                'ユーザーコードを決定する
                If autoUserCode_col = String.Empty Then
                    wkUserCode = strUserCode
                Else
                    wkUserCode = ParentROW(autoUserCode_col)
                End If
                ' Every parent row gets the run's chain code, overwriting whatever the input held.
                ParentROW.Item(ParentDBE.getChainCodeDBColumn(ixml.getParentTable())) = strChainCode
                '取得パスコードがあれば、格納する
                If ParentDBE.getUserCodeDBColumnErrorEmpty(ixml.getParentTable) <> String.Empty Then
                    If info.CHAIN_MODE = 16001 AndAlso strDataID = "SHO" Then
                        ' For mode 16001 SHO only the first six characters of the user code are
                        ' stored; a code shorter than six characters makes Substring throw, which
                        ' ends in the Catch.
                        ParentROW.Item(ParentDBE.getUserCodeDBColumn(ixml.getParentTable())) = wkUserCode.Substring(0, 6)
                    Else
                        ParentROW.Item(ParentDBE.getUserCodeDBColumn(ixml.getParentTable())) = wkUserCode
                    End If
                End If

                ' Mode 14003 REC and ORD rows take their own path and jump to LabelEndError2, so
                ' they bypass the generic numbering below.
                If info.CHAIN_MODE = 14003 Then
                    If strDataID = "REC" OrElse strDataID = "ORD" Then
                        If strDataID = "REC" Then 'RECの場合

                            Const TRADE_NUMBER = "AL_TRADE_NUMBER" ' 成約番号

                            Const OWNERSHIP_DATE = "AL_TRANS_OWNERSHIP_DATE" ' 権利譲渡日

                            Dim SearchData As DataRow() = Nothing
                            Dim wkstr As String
                            Dim delIndex As String = String.Empty
                            Dim SearchParentStr As String = String.Empty '親テーブルサーチ文字列
                            Dim updateDateP As String '既存データの権利譲渡日
                            Dim parentDate As String '入力データの権利譲渡日
                            Dim updateDateC As String '比較する日付（１ヶ月前）
                            Dim decideYM As DateTime
                            Dim childFreeKana As String
                            Dim flg As Boolean
                            Dim searchFreeKana As String

                            ' 成約番号で既存データを検索する
                            keyhash = New WeldeVio.IT2EXHashTable
                            ' The existing row is looked up by chain code, the user code taken
                            ' from the input's AL_CLAIM_CD, and the trade number.
                            keyhash.Add(ParentDBE.getChainCodeDBColumn(ixml.getParentTable), strChainCode)            ' チェーンコード
                            keyhash.Add(ParentDBE.getUserCodeDBColumn(ixml.getParentTable), ParentROW("AL_CLAIM_CD"))
                            keyhash.Add(TRADE_NUMBER, ParentROW(TRADE_NUMBER))
                            SearchParentStr = SQLedit.makeSQLWhere(keyhash, "")                                      ' 検索条件
                            ' makeSQLWhere yields a clause that starts with WHERE, which
                            ' DataTable.Select does not accept, so that word is stripped.
                            SearchParentStr = Replace(SearchParentStr, "WHERE ", String.Empty) '先頭のwhereは取り去る
                            keyhash.Clear()

                            ' 検索
                            SearchData = ParentDBDs.Tables(0).Select(SearchParentStr, OWNERSHIP_DATE + " DESC")
                            ' No earlier row with this trade number means nothing to replace, and
                            ' the row continues as ordinary input.
                            If SearchData.Length <= 0 Then
                                GoTo LabelEndError2 '終わり
                            End If

                            '入力データの権利譲渡日
                            parentDate = ParentROW("AL_TRANS_OWNERSHIP_DATE")
                            '既存データの権利譲渡日
                            updateDateP = SearchData(0)(OWNERSHIP_DATE)
                            '１ヶ月前の日付
                            updateDateC = parentDate.Substring(0, 4) & "/" & parentDate.Substring(4, 2) & "/" & parentDate.Substring(6, 2)
                            ' The input date is read as eight characters yyyyMMdd and rebuilt with
                            ' slashes so CDate can parse it; AddMonths(-1) clamps to the last day
                            ' of a shorter month, and the result goes back to yyyyMMdd.
                            decideYM = CDate(updateDateC)
                            updateDateC = Format(decideYM.AddMonths(-1), "yyyyMMdd").ToString()

                            'フリーテキストカナ
                            childFreeKana = chkDBnull(ParentROW("AL_FREE_KANA"))

                            flg = False
                            ' Both dates are fixed-width yyyyMMdd strings, so the string
                            ' comparison follows date order. SearchData(0) is the newest existing
                            ' row because of the DESC sort. If that row is older than one month
                            ' before the input date, nothing is replaced.
                            If updateDateP < updateDateC Then
                                '検索条件にあわない場合
                                GoTo LabelEndError2 '終わり
                            Else
                                ' Replacement is allowed when the input carries a free kana text,
                                ' or when the existing row's free kana starts with R09; otherwise
                                ' the input row is rejected.
                                If (childFreeKana <> String.Empty) Then
                                    flg = True
                                Else
                                    searchFreeKana = chkDBnull(SearchData(0)("AL_FREE_KANA"))
                                    If searchFreeKana <> String.Empty Then
                                        If searchFreeKana.Length >= 3 Then
                                            If searchFreeKana.Substring(0, 3) = "R09" Then
                                                flg = True
                                            End If
                                        End If
                                    End If
                                End If
                            End If

                            ' 既存データを削除する
                            If flg = True Then
                                ' The existing row's sequence value keys both the parent delete
                                ' and the delete of its children.
                                delIndex = SearchData(0)(ixml.getParentSEQCol()).ToString
                                ' GalrovikMsgFlag moves from 0 to 1 on the first replacement,
                                ' while a rejection sets 2; a later replacement never lowers 2
                                ' back to 1.
                                If GalrovikMsgFlag = 0 Then
                                    GalrovikMsgFlag = 1
                                End If
                                ' The last argument is False for a replacement and True for a
                                ' rejection at the other call.
                                createGALROVIKLogMsg(SearchData(0), ParentROW, False)
                                returnProcInt = ParentDBE.executeSQL("DELETE FROM " & ixml.getParentTable() & _
                                                              " WHERE " & ixml.getParentSEQCol & " = '" & _
                                                              Replace(delIndex, "'", "''") & "'")

                                If returnProcInt > 0 Then
                                    ErrAryLst.Add("親" & (ParentReccount).ToString & "行目のデータ削除に失敗しました")
                                    ' On a failed delete the list of replaced keys is discarded
                                    ' before returning code 4.
                                    GalrovikDelIndexListAry.Clear()
                                    returnInt = 4
                                    SetCount(9)
                                    Return returnInt
                                End If
                                returnProcInt = ChildDBE.executeSQL("DELETE FROM " & ixml.getChildTable() & _
                                            " WHERE " & ixml.getChildSEQcol() & " = '" & _
                                            Replace(delIndex, "'", "''") & "'")
                                If returnProcInt > 0 Then
                                    ErrAryLst.Add("親" & (ParentReccount).ToString & "行目に紐付く子データの削除に失敗しました")
                                    GalrovikDelIndexListAry.Clear()
                                    returnInt = 4
                                    SetCount(9)
                                    Return returnInt
                                End If
                                ' The deleted parent and its children are also removed from
                                ' ParentDBDs and GarleDex, so the generic existing-data lookup
                                ' below, and later input rows, no longer match them.
                                If ParentDBDs.Tables(0).Select(ixml.getParentSEQCol() + " = '" + delIndex + "'").Length > 0 Then
                                    SearchData(0).Delete()
                                    Dim SearchData2 As DataRow() = GarleDex.Tables(0).Select(ixml.getChildSEQcol & " = '" & delIndex & "'")
                                    For bInum As Integer = 0 To SearchData2.Length - 1
                                        SearchData2(bInum).Delete()
                                    Next bInum
                                End If
                                ' Each replaced key is recorded once even if several input rows
                                ' replace the same existing row.
                                If Not GalrovikDelIndexListAry.Contains(delIndex) Then
                                    GalrovikDelIndexListAry.Add(delIndex)
                                End If
                            Else
                                ' A rejected input row counts as one parent error plus one child
                                ' error per child row in ChildDs. It then skips all storing via
                                ' Continue For, so ParentReccount is advanced here because the
                                ' loop-end increment is bypassed.
                                GalrovikMsgFlag = 2
                                wkstr = ParentROW("AL_CLAIM_CD") & ":" & ParentROW(TRADE_NUMBER)
                                If GalrovikErrMsgAry.Contains(wkstr) = False Then
                                    GalrovikErrMsgAry.Add(wkstr)
                                End If
                                createGALROVIKLogMsg(SearchData(0), ParentROW, True)
                                searchChildStr = ixml.getChildSEQcol() & " = '" & ParentROW(ixml.getParentSEQCol()) & "'"
                                If InsertChildCount > 0 Then
                                    ' InsertChildCount is only lowered while positive, whereas
                                    ' ErrChildCount always grows by the full child count.
                                    InsertChildCount -= ChildDs.Tables(0).Select(searchChildStr).Length
                                End If
                                ErrChildCount += ChildDs.Tables(0).Select(searchChildStr).Length

                                InsertParentCount -= 1
                                ErrParentCount += 1
                                ParentReccount = ParentReccount + 1
                                Continue For
                            End If

                        ElseIf strDataID = "ORD" Then
                            ' A trade number that comes out of chkDBnull as "0" is treated as
                            ' blank, and only then is a number assigned, together with trade
                            ' number type 11.
                            If chkDBnull(ParentROW("OL_TRADE_NUMBER")) = "0" Then '成約番号が空欄の時
                                If Not autoNumUse Then
                                    'autoNumUseが無効なら、何もしない
                                Else
                                    strAutoNum = ClsAutoNum.GetNextAutoNumber(ParentROW) '自動採番
                                    If strAutoNum = String.Empty Then
                                        ' An empty number means no numbering master exists; the
                                        ' exception ends the run through the Catch.
                                        Throw New Exception("自動採番マスタが登録されていません")
                                    End If
                                    ParentROW("OL_TRADE_NUMBER") = strAutoNum
                                    ParentROW("OL_TRADE_NUMBER_CD") = "11" '成約番号区分
                                End If
                            Else
                                strAutoNum = String.Empty
                            End If
                        End If
                        ' Both REC and ORD land here after their own handling, so for mode 14003
                        ' the generic numbering is never applied.
                        GoTo LabelEndError2
                    End If
                End If
                If autoNumUse Then
                    ' strAutoNum is kept after this and copied into each child's numbering column
                    ' further down.
                    strAutoNum = ClsAutoNum.GetNextAutoNumber(ParentROW) '自動採番
                    If strAutoNum = String.Empty Then
                        Throw New Exception("自動採番マスタが登録されていません")
                    End If
                    ParentROW(AutoNumParentStr) = strAutoNum
                End If
' Target of the mode 14003 jumps; processing continues normally from here for every row, despite
' the label's name.
LabelEndError2:
                '成約番号から出荷番号を設定する
                If info.CHAIN_MODE = 18001 AndAlso intInputType = 0 AndAlso strDataID = "ORD" Then
                    Dim cnvwk As String = chkDBnull(ParentROW("OL_TRADE_NUMBER"))
                    ' A seven-character trade number loses its last character for the ship number,
                    ' so 1234567 becomes 123456; any other length is copied unchanged.
                    If Len(cnvwk) = 7 Then '７桁の場合は末尾１文字を除く
                        ParentROW("OL_SHIP_NUMBER") = Left(cnvwk, Len(cnvwk) - 1)
                    Else
                        ParentROW("OL_SHIP_NUMBER") = cnvwk
                    End If
                End If
                '単位の変換
                If info.CHAIN_MODE = 17001 AndAlso intInputType > 0 AndAlso strDataID = "MTI" Then
                    ' For mode 17001 MTI input with intInputType above 0, the unit number passes
                    ' through unit_10 before lookup and storing.
                    ParentROW("IM_UNIT_NUMBER") = unit_10(ParentROW("IM_UNIT_NUMBER"))
                End If

                '検索キーでデータ検索をする
                If searchParentColAry.Count > 0 Then
                    ' All configured search columns build one equality clause from this input row.
                    ' The uppercased, WHERE-less form is used for the in-memory Select, while the
                    ' original form is kept for the overwrite delete.
                    For Each searchItem As String In searchParentColAry
                        keyhash.Add(searchItem, chkDBnull(ParentROW(searchItem)))
                    Next
                    SearchParentString = SQLedit.makeSQLWhere(keyhash, "")
                    keyhash.Clear()
                    '検索処理

                    ParentDrAry = ParentDBDs.Tables(0).Select(SearchParentString.ToUpper.Replace("WHERE", String.Empty))
                Else
                    ' Without search columns no existing row can match, so every parent is handled
                    ' as new data.
                    ParentDrAry = Nothing
                End If

                ' Missing existing data is an error only under update-only mode 1; in any other
                ' mode the row is stored as new.
                If ParentDrAry Is Nothing OrElse ParentDrAry.Length = 0 Then
                    '既存データがないとき
                    If intProcType = 1 Then
                        '更新処理
                        'Errorリスト追加
                        ErrAryLst.Add(ParentReccount.ToString + "行目のデータは既存データがありません")
                        ' The insert counter is only decreased while positive so it never goes
                        ' below zero here, whereas the error counter always grows.
                        If InsertParentCount > 0 Then
                            InsertParentCount -= 1
                        End If
                        ErrParentCount += 1
                        blnErrParentFlg = True
                        blnNomalParentFlg = False

                    Else
                        '新規データ
                        blnNomalParentFlg = True
                        normalInputFlg = False
                        ' Zero lets the child block below run for this new parent.
                        returnProcInt = 0
                    End If
                Else
                    'データが存在していた場合
                    If intProcType = 0 Then
                        '新規の場合
                        If strDataID = "MTI" Then
                            ' An existing MTI row under insert-only mode is skipped without an
                            ' error message; its children are still counted as errors in the
                            ' branch at the end of the loop.
                            blnNomalParentFlg = False
                            normalInputFlg = False
                        Else
                            'Errorリスト追加
                            ErrAryLst.Add(ParentReccount.ToString + "行目のデータは既に存在しています")
                            If InsertParentCount > 0 Then
                                InsertParentCount -= 1
                            End If
                            ErrParentCount += 1
                            blnErrParentFlg = True
                            blnNomalParentFlg = False
                            normalInputFlg = False
                            If autoNumUse Then
                                ' The number already drawn for this rejected row is given back so
                                ' the sequence is not consumed.
                                ClsAutoNum.CutDownAutoNumber(ParentROW)
                            End If

                        End If
                    Else
                        '上書き
                        If keyIndexCol = String.Empty Then
                            'キーの指定がない場合は、重複レコードは全て更新対象なので、条件で削除をする
                            returnProcInt = ParentDBE.executeSQL("DELETE FROM " & ixml.getParentTable() & " " & SearchParentString)
                        Else
                            '更新対象は先頭の１件とする キーの指定がある場合は0件目
                            ExSearchSTR = keyIndexCol & " = '" & Replace(ParentDrAry(0).Item(keyIndexCol).ToString(), "'", "''") & "'"
                            ' With a key column, the delete is narrowed to the first match by
                            ' adding its key value; without one, every row matching the search
                            ' clause is deleted. In both cases ParentDrAry(0) is written back
                            ' later as the replacement.
                            returnProcInt = ParentDBE.executeSQL("DELETE FROM " & ixml.getParentTable() & " " & SearchParentString & " AND " & ExSearchSTR)
                        End If
                        ' A failed delete marks the parent as failed, which at 405 stops its
                        ' children and its write.
                        If returnProcInt > 0 Then
                            ErrAryLst.Add("親" & (ParentReccount).ToString & "行目のデータ更新に失敗しました")
                            If InsertParentCount > 0 Then
                                InsertParentCount -= 1
                            End If
                            ErrParentCount += 1
                            blnErrParentFlg = True
                            blnNomalParentFlg = False
                        End If

                        '入力項目更新
                        For Each ItemDr As DataRow In ItemInfoDrAry
                            ' Only items the user uses, marked updatable and belonging to the
                            ' parent (relation 0) are copied onto the stored row; search columns
                            ' are left alone so the match key does not change.
                            If ixml.getUserUsed(ItemDr) = 1 Then
                                If ixml.getUpDateFlg(ItemDr) Then
                                    If ixml.getInputDBRelation(ItemDr) = 0 Then
                                        ParentItemName = ixml.getInputDBColumn(ItemDr)
                                        If Not searchParentColAry.Contains(ParentItemName) Then
                                            ParentDrAry(0)(ParentItemName) = ParentROW(ParentItemName)
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        ' For mode 29001 SHI this column is carried over regardless of the item
                        ' settings.
                        If info.CHAIN_MODE = 29001 And strDataID = "SHI" Then
                            Const OL_EXTRA_TEXT1 As String = "OL_EXTRA_TEXT1"
                            ParentDrAry(0)(OL_EXTRA_TEXT1) = ParentROW(OL_EXTRA_TEXT1)
                        End If
                        '更新対象テーブルの更新日付を設定する
                        If ixml.getParentTableUpDate(UpdateTables) Then
                            For Each s As String In UpdateTables
                                ParentDrAry(0)(s) = dateInsert
                            Next
                        End If

                        ' The parent, and with it its children, go ahead only when the preceding
                        ' delete returned 0.
                        blnNomalParentFlg = (returnProcInt = 0)

                        '更新する表示を行う
                        normalInputFlg = True
                    End If
                End If
                '子テーブル
                If blnNomalParentFlg Then

                    If RelationUsedFlg Then '親子関連データの場合
                        If returnProcInt = 0 Then '親のデータ作成に成功したとき
                            ' Children belong to this parent when their child sequence column
                            ' equals the parent's sequence value.
                            searchChildStr = ixml.getChildSEQcol() & " = '" & ParentROW(ixml.getParentSEQCol()) & "'"

                            Dim ChildDRAry() As DataRow = ChildDs.Tables(0).Select(searchChildStr)
                            ' A parent with no children is flagged as a parent error, yet it is
                            ' still stored below.
                            If ChildDRAry.Length = 0 Then
                                ErrAryLst.Add(ParentReccount.ToString + "行目のデータ子テーブルが存在しません")
                                blnErrParentFlg = True
                            End If
                            ChildReccount = 1
                            For Each ChildRow As DataRow In ChildDRAry
                                If intInputType <> 0 Then
                                    If Not strDataID = "SHS" Then
                                        If intProcType <> 1 Then
                                            ' For input types other than 0, except SHS and
                                            ' update-only mode, children beyond
                                            ' info.DETAIL_MAX_COUNT are rejected one by one. With
                                            ' a limit of 5, children 1 to 5 are processed and 6
                                            ' onward are counted as errors and skipped before
                                            ' summing.
                                            If ChildReccount > info.DETAIL_MAX_COUNT Then
                                                ErrAryLst.Add("親" & (ParentReccount).ToString & "行目のデータは入力明細数制限を超えています 最大明細数：" & info.DETAIL_MAX_COUNT)
                                                If InsertChildCount > 0 Then
                                                    InsertChildCount -= 1
                                                End If
                                                ErrChildCount += 1
                                                blnNomalChildFlg = False
                                                blnErrChildFlg = True
                                                ChildReccount += 1
                                                Continue For
                                            End If
                                        End If
                                    End If
                                End If

                                If (Not nitem Is Nothing) Then
                                    Dim h As DictionaryEntry
                                    ' On update the stored row is written, so the sums go into it.
                                    Dim SumRow As DataRow = If(normalInputFlg, ParentDrAry(0), ParentROW)
                                    For Each h In nitem
                                        If ChildRow.Item(h.Value) IsNot DBNull.Value Then
                                            '数字項目かチェック
                                            If IsNumeric(ChildRow.Item(h.Value)) Then
                                                ' The first child restarts each total, and a
                                                ' non-numeric current total also restarts it; for
                                                ' example, child values 3 and 4.5 give 7.5. Null or
                                                ' non-numeric child values are skipped.
                                                If ChildReccount = 1 OrElse Not IsNumeric(SumRow(h.Key)) Then
                                                    SumRow(h.Key) = CDec(ChildRow.Item(h.Value))
                                                Else
                                                    SumRow(h.Key) = CDec(SumRow(h.Key)) + CDec(ChildRow.Item(h.Value))
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                                ' Children get the same chain code and, below, the same user code
                                ' rule as their parent.
                                ChildRow.Item(ChildDBE.getChainCodeDBColumn(ixml.getChildTable)) = strChainCode

                                '取得パスコードがあれば、格納する
                                If ChildDBE.getUserCodeDBColumnErrorEmpty(ixml.getChildTable) <> String.Empty Then
                                    If info.CHAIN_MODE = 16001 AndAlso strDataID = "SHO" Then
                                        ChildRow.Item(ChildDBE.getUserCodeDBColumn(ixml.getChildTable())) = wkUserCode.Substring(0, 6)
                                    Else
                                        ChildRow.Item(ChildDBE.getUserCodeDBColumn(ixml.getChildTable())) = wkUserCode
                                    End If
                                End If


                                ParentItemName = ixml.getChildSEQChildCol
                                ' The child's own index column is filled by getChildIndexNo from
                                ' the parent's sequence value.
                                ChildRow.Item(ParentItemName) = getChildIndexNo(ParentROW(ixml.getParentSEQCol))
                                If autoNumUse Then ' 自動採番を使用する場合
                                    If strAutoNum <> String.Empty Then ' 上位で採番した自動採番がある場合
                                        If AutoNumChildStr <> String.Empty Then ' 自動採番する子項目が指定されている場合
                                            ' The number drawn for the parent is copied into the
                                            ' configured child column, linking parent and children
                                            ' by the same number.
                                            ChildRow(AutoNumChildStr) = strAutoNum '自動採番セット
                                        End If
                                    End If
                                End If
                                '単位の変換
                                If info.CHAIN_MODE = 17001 Then
                                    ' Mode 17001 converts order units per data ID. For REC it also
                                    ' fills a null AL_TRADE_NUMBER from AL_ADD_TRADE_NUMBER, which
                                    ' happens only when the parent has at least one child and
                                    ' before the parent is written.
                                    Select Case strDataID
                                        Case "ORD"
                                            ChildRow("OD_ORDER_UNIT") = unit_10(ChildRow("OD_ORDER_UNIT"))
                                            ChildRow("OD_SHIP_ORDER_UNIT") = unit_10(ChildRow("OD_SHIP_ORDER_UNIT"))
                                        Case "REC"
                                            ChildRow("AD_ORDER_UNIT") = unit_10(ChildRow("AD_ORDER_UNIT"))
                                            If ParentROW("AL_TRADE_NUMBER") Is DBNull.Value Then
                                                ParentROW("AL_TRADE_NUMBER") = ParentROW("AL_ADD_TRADE_NUMBER")
                                            End If
                                        Case "SHO"
                                            ChildRow("POD_ORDER_UNIT") = unit_10(ChildRow("POD_ORDER_UNIT"))
                                            ChildRow("POD_SHIP_ORDER_UNIT") = unit_10(ChildRow("POD_SHIP_ORDER_UNIT"))
                                    End Select
                                End If
                                ' When the parent matched existing data, each incoming child is
                                ' matched against GarleDex by the child search columns and the
                                ' existing parent's sequence value; missing child search columns
                                ' raise an exception.
                                If Not ParentDrAry Is Nothing Then
                                    If ParentDrAry.Length <> 0 Then
                                        If searchChildColAry.Count > 0 Then
                                            For Each searchItem As String In searchChildColAry
                                                keyhash.Add(searchItem, ChildRow(searchItem))
                                            Next
                                            SearchParentString = SQLedit.makeSQLWhere(keyhash, "")
                                            keyhash.Clear()
                                        Else
                                            Throw New Exception("InsertDB:子データ検索キーが定義されていません" + ParentDBE.ERR_MSG)
                                        End If
                                        ' The existing parent's sequence value is used here, not
                                        ' the incoming one, so the match finds children already
                                        ' stored under that parent.
                                        searchChildStr = ixml.getChildSEQcol & " = '" & Replace(ParentDrAry(0).Item(ixml.getParentSEQCol).ToString(), "'", "''") & "'"
                                        Dim ChildSearchDrAry() As DataRow
                                        ChildSearchDrAry = Nothing
                                        ChildSearchDrAry = GarleDex.Tables(0).Select(SearchParentString.ToUpper.Replace("WHERE", String.Empty) & " AND " & searchChildStr)

                                        ' No matching existing child counts as a child error and a
                                        ' parent-level flag; ExChildDrAry is then empty, which the
                                        ' block below uses to decide on appending.
                                        If ChildSearchDrAry.Length = 0 Then ' データが存在しない場合
                                            ErrAryLst.Add("親" + ParentReccount.ToString + "行目の子" + ChildReccount.ToString + "行目のデータは既存データがありません")
                                            If InsertChildCount > 0 Then
                                                InsertChildCount -= 1
                                            End If
                                            ErrChildCount += 1
                                            blnNomalChildFlg = False
                                            blnErrParentFlg = True
                                        Else
                                            ' A matched existing child is deleted first so that
                                            ' writing it back acts as an overwrite.
                                            ChildUpdateSQL = "DELETE FROM " & ixml.getChildTable() & " " & SearchParentString & " AND " & searchChildStr
                                            returnProcInt = ChildDBE.executeSQL(ChildUpdateSQL)
                                            If returnProcInt > 0 Then
                                                ErrAryLst.Add("子" & ChildReccount.ToString & "行目に紐付く子データの更新に失敗しました")
                                                If InsertChildCount > 0 Then
                                                    InsertChildCount -= 1
                                                End If
                                                ErrChildCount += 1
                                                blnNomalChildFlg = False
                                            End If
                                        End If
                                        ' ExChildDrAry keeps its value across iterations and is
                                        ' refreshed only on this path, which always runs when
                                        ' normalInputFlg is True.
                                        ExChildDrAry = ChildSearchDrAry
                                    End If
                                End If
                                If normalInputFlg Then ' 更新の場合
                                    If ExChildDrAry.Length = 0 Then
                                        ' In mode 2 an unmatched child is re-pointed at the
                                        ' existing parent's sequence value and appended as a new
                                        ' row.
                                        If intProcType = 2 Then
                                            ChildRow(ixml.getChildSEQcol) = ParentDrAry(0)(ixml.getParentSEQCol())
                                            blnNomalChildFlg = True
                                            itemUpdateFlg = False
                                        End If
                                    Else
                                        If ixml.getProcType() = 0 Then
                                            ErrAryLst.Add("親" & ParentReccount.ToString & "行目・子" & ChildReccount.ToString & "行目のデータは重複しています")
                                            If InsertChildCount > 0 Then
                                                InsertChildCount -= 1
                                            End If
                                            ErrChildCount += 1
                                            blnNomalChildFlg = False
                                            blnErrChildFlg = True
                                        Else
                                            '入力項目更新
                                            For Each ItemDr As DataRow In ItemInfoDrAry
                                                If ixml.getUserUsed(ItemDr) = 1 Then
                                                    If ixml.getUpDateFlg(ItemDr) Then
                                                        If ixml.getInputDBRelation(ItemDr) = 1 Then
                                                            ParentItemName = ixml.getInputDBColumn(ItemDr)
                                                            If Not searchChildColAry.Contains(ParentItemName) Then
                                                                ExChildDrAry(0)(ParentItemName) = ChildRow(ParentItemName)
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next
                                            If ixml.getChildTableUpDate(UpdateTables) Then
                                                '追加テーブルの場合
                                                For Each s As String In UpdateTables
                                                    ExChildDrAry(0)(s) = dateInsert
                                                Next
                                            End If
                                            '更新する表示を行う
                                            blnNomalChildFlg = True
                                            itemUpdateFlg = True
                                        End If
                                    End If
                                Else '新規の場合
                                    blnNomalChildFlg = True

                                End If

                                If blnNomalChildFlg = True Then
                                    If normalInputFlg = True Then
                                        If itemUpdateFlg Then
                                            ExReturn = ChildDBE.executeDataRow(ExChildDrAry(0))
                                        Else
                                            ExReturn = ChildDBE.executeDataRow(ChildRow)
                                            ' Stored new children are imported into GarleDex so
                                            ' later input rows in this call find them as existing
                                            ' data.
                                            GarleDex.Tables(0).ImportRow(ChildRow)
                                        End If
                                    Else
                                        ExReturn = ChildDBE.executeDataRow(ChildRow)
                                        GarleDex.Tables(0).ImportRow(ChildRow)
                                    End If ' 入力時処理

                                    ' executeDataRow returns 0 for stored, 1 for duplicate and any
                                    ' other value for failure. In modes 1 and 2 an overwrite is
                                    ' moved from the insert count to the update count.
                                    If ExReturn = 0 Then
                                        If (ixml.getProcType = 1 Or ixml.getProcType = 2) Then
                                            If normalInputFlg = True Then
                                                If InsertChildCount > 0 Then
                                                    InsertChildCount -= 1
                                                End If
                                                UpdateChildCount = UpdateChildCount + 1
                                            End If
                                        End If
                                        Call log.DEBUG(ChildReccount.ToString & "行目：親:DB格納成功")
                                        blnSuccessFlg = True
                                    ElseIf ExReturn = 1 Then
                                        If InsertChildCount > 0 Then
                                            InsertChildCount -= 1
                                        End If
                                        ErrChildCount += 1
                                        ' A duplicate child does not raise the parent flag, so it
                                        ' alone leads to code 1 or 2.
                                        ErrAryLst.Add("親" & ParentReccount.ToString & "行目・子" & ChildReccount.ToString & "行目のデータは重複しています")
                                        blnErrChildFlg = True

                                    Else
                                        blnErrParentFlg = True
                                        If InsertChildCount > 0 Then
                                            InsertChildCount -= 1
                                        End If
                                        ErrChildCount += 1
                                        ErrAryLst.Add("親" & ParentReccount.ToString & "行目の子" & ChildReccount.ToString & "行目のデータの格納に失敗しました")
                                        ' The engine's own error text follows the row message so
                                        ' the cause is kept in ErrAryLst.
                                        ErrAryLst.Add(ChildDBE.ERR_MSG)
                                    End If
                                End If
                                ChildReccount += 1
                            Next '子データループ
                        Else
                            ' Reached when the overwrite delete of the parent failed, so none of
                            ' its children are stored.
                            Call log.DEBUG("親テーブルがエラーのため、該当の子テーブルは格納しません")
                        End If
                    End If ' RelationUsedFlg
                    '親格納
                    If normalInputFlg = True Then
                        ' The parent is written after its children; on overwrite the stored row
                        ' carries the copied fields and the child sums.
                        returnProcInt = ParentDBE.executeDataRow(ParentDrAry(0))
                    Else
                        '主キーを取得して重複をチェック ＊データベースで主キーの重複を制御する場合このブロックは不要
                        If keyIndexCol <> String.Empty Then
                            Dim WrkPKey As String = ParentROW(keyIndexCol).ToString()
                            If auNumFlgDt.Contains(WrkPKey) Then
                                returnInt = 9
                                ErrAryLst.Clear()
                                ErrAryLst.Add("インデックス重複エラー")
                                SetCount(9)
                                Return returnInt
                            Else
                                auNumFlgDt.Add(WrkPKey)
                            End If
                        End If
                        '格納
                        returnProcInt = ParentDBE.executeDataRow(ParentROW) '格納データ
                        ' The row is imported even when the store fails, so later input rows can
                        ' match it as existing data.
                        ParentDBDs.Tables(0).ImportRow(ParentROW) '格納データ
                    End If
                    ' Same result codes as for children; a successful overwrite in modes 1 and 2
                    ' moves the row from the insert count to the update count.
                    If returnProcInt = 0 Then
                        If (ixml.getProcType = 1 Or ixml.getProcType = 2) Then
                            If normalInputFlg = True Then
                                If InsertParentCount > 0 Then
                                    InsertParentCount -= 1
                                End If
                                UpdateParentCount = UpdateParentCount + 1
                            End If
                        End If
                        Call log.DEBUG(ParentReccount.ToString & "行目：親:DB格納成功")
                        blnSuccessFlg = True
                    ElseIf returnProcInt = 1 Then
                        ErrAryLst.Add(ParentReccount.ToString + "行目のデータは重複しています")
                        If InsertParentCount > 0 Then
                            InsertParentCount -= 1
                        End If
                        ErrParentCount += 1
                        blnErrChildFlg = True
                        If autoNumUse Then
                            ' The number of a parent that could not be stored is given back.
                            ClsAutoNum.CutDownAutoNumber(ParentROW) '採番を戻す
                        End If
                    Else
                        blnErrParentFlg = True
                        ErrAryLst.Add(ParentReccount.ToString + "行目のデータの格納に失敗しました")
                        If InsertParentCount > 0 Then
                            InsertParentCount -= 1
                        End If
                        ErrParentCount += 1
                        ErrAryLst.Add(ParentDBE.ERR_MSG)
                        If autoNumUse Then
                            ClsAutoNum.CutDownAutoNumber(ParentROW) '採番を戻す
                        End If
                    End If
                    '格納できなかった新しい親の子は、先に格納した分を削除する（親のない子を残さない。更新の失敗はロールバックされる）
                    If returnProcInt <> 0 AndAlso RelationUsedFlg AndAlso Not normalInputFlg Then
                        ' The command uses ChildDBE's connection and open transaction, so this
                        ' delete joins the same transaction as the child inserts it undoes.
                        Dim cmd As OleDbCommand = ChildDBE.getDBctl().p_oleCon.CreateCommand()
                        cmd.Transaction = ChildDBE.getDBctl().p_oleTrn
                        cmd.CommandText = "DELETE FROM " & ixml.getChildTable() & " WHERE " & ixml.getChildSEQcol() & " = ?"
                        cmd.Parameters.AddWithValue(ixml.getChildSEQcol(), ParentROW.Item(ixml.getParentSEQCol()))
                        ' The number of deleted rows moves that many children from the insert
                        ' count to the error count.
                        Dim delCount As Integer = cmd.ExecuteNonQuery()
                        If InsertChildCount > 0 Then
                            InsertChildCount -= delCount
                        End If
                        ErrChildCount += delCount
                    End If
                Else
                    ' A parent that was not processed takes all its children with it as errors,
                    ' using the same counting rule as the mode 14003 rejection.
                    If RelationUsedFlg Then
                        searchChildStr = ixml.getChildSEQcol() & " = '" & ParentROW(ixml.getParentSEQCol()) & "'"
                        If InsertChildCount > 0 Then
                            InsertChildCount -= ChildDs.Tables(0).Select(searchChildStr).Length
                        End If
                        ErrChildCount += ChildDs.Tables(0).Select(searchChildStr).Length
                    End If
                End If
                '行数のカウントアップ
                ParentReccount = ParentReccount + 1
            Next
            '終了処理
            If blnErrParentFlg Then  '親問題あり
                ' A parent error gives 3 when anything was stored and 4 otherwise; child errors
                ' decide the code only when no parent error was flagged.
                If blnSuccessFlg Then
                    returnInt = 3
                    SetCount(1)
                Else
                    returnInt = 4
                    SetCount(9)
                End If
            Else
                ' Child errors alone give 1 when something was stored and 2 when nothing was.
                If blnErrChildFlg = True Then
                    If blnSuccessFlg = True Then
                        returnInt = 1
                        SetCount(1)
                    Else
                        returnInt = 2
                        SetCount(9)
                    End If
                Else
                    returnInt = 0
                    SetCount(0)
                End If
            End If
            Return returnInt
        Catch ex As Exception
            ' The counters are set to the failure state before the exception propagates, so the
            ' caller sees code 9 counts for any unexpected error.
            SetCount(9)
            Throw ex
        End Try
    End Function

#End Region

End Class
