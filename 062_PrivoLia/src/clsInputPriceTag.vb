' Imports a CSV price-tag file into the PRICETAG basis and loop tables through a ZenmeRa engine.
' InputPriceTag starts the engine and loads empty table schemas and the XML column mapping. It
' then turns each CSV line into one basis row plus one loop row per repeat, all held in memory. A
' second phase checks that no rows have taken the index range reserved at the start, then opens
' one transaction. Inside it, each line's loop rows are written before its basis row, and a line's
' written loop rows are deleted again when any of its writes fails; the transaction is then
' committed. Outcomes reach the caller through ErrAryLst, the public counters and intStoreJudge,
' while getMaxIndex, getMaxIndexForDB and the Get*Item helpers supply and convert index values.
Imports ZenmeRa.clsBaseEngine
Imports WeldeVio.IT2EXHashTable
''' <history>
''' 2010/03/13 2010年度対応
''' </history>
Public Class clsInputPriceTag
    ''' <summary>
    ''' Last parsed basis and loop datasets; set after each accepted line and again before storing,
    ''' so a caller sees the rows that were attempted.
    ''' </summary>
    Public tmpPubDsBasis As DataSet
    Public tmpPubDsLoop As DataSet
    ''' <summary>
    ''' Error messages collected during a run, read by the caller after a False return or a partial
    ''' import; the in-batch duplicate index case clears earlier messages first.
    ''' </summary>
    Public ErrAryLst As ArrayList
    Private strChainCode As String
    Private strUserCode As String
    Private strXmlDir As String
    Private HistoryObj As IT2History.clsRegistHistory
    Private cmf As clsCommonFunc
    Private log As IT2logger.clsLogger
    Private Const DBLQUOT As String = """" 'ダブルコーテーション（2重引用符）
    Private Const SGLQUOT As String = "'"  'シングルコーテーション（引用符）
    Private Const COMMA As String = ","    'カンマ
    Private hReader As System.IO.StreamReader
    Private dsBasis As DataSet
    Private dsLoop As DataSet
    Private drBasis As DataRow
    Private drLoop As DataRow
    Private engine As ZenmeRa.clsBaseEngine
    Private DBECTL As ZenmeRa.clsDBEngineCtl
    Dim clsGN As WeldeVio.clsGeneralXml
    Private Const PRICETAG_MAPPING = "SET_PRICETAG_MAPPING.xml"
    ''' <summary>
    ''' Fixed at construction, so every row written by this instance carries the same receive and
    ''' add timestamp.
    ''' </summary>
    Public dtNow As DateTime
    Private IndexDate As Date
    Public intStoreTrueCount As Integer         'データを格納出来た件数（行数で判定）
    Public intInCount As Integer                'データを読込んだ件数
    ''' <summary>
    ''' Set only after a completed storing phase: 0 when every counted line was stored, 9 when none
    ''' were or nothing was counted, 1 otherwise.
    ''' </summary>
    Public intStoreJudge As Integer             '取込可否判定フラグ
    '(0が成功、1が１件でも取込できたエラー、9が取込有効エラー0件)
    Public intIndexConsecutive As Integer = 1   'インデックス連番
    ''' <summary>
    ''' getMaxIndex never returns less than this, so assigned indexes always start above it.
    ''' </summary>
    Private NEW_INDEX As Decimal = 70000000000000000000D  '新インデックス開始番号(DB MAX -1 )
    ''' <summary>
    ''' First index this run assigns (the starting maximum plus one); the pre-store check compares
    ''' the current table maximum with it.
    ''' </summary>
    Private NEW_INDEX_DB As Decimal = 0D
    ''' <summary>
    ''' Set when the next index would exceed 20 digits, letting the caller tell this failure apart
    ''' from the others.
    ''' </summary>
    Public IndexErrFlag As Boolean = False       'インデックス最大値を超えた場合のエラー
    Private TBL_BASIS As String = "PRICETAG_BASIS"
    Private COL_INDEX As String = "PTB_INDEX"
    '**画面表示でチェーン名称が必要な場合に使用
    Private strChainName As String
    '**チェーン名称用オプション引数を追加
    Public Sub New(ByRef paraDBECTL As ZenmeRa.clsDBEngineCtl, _
                    ByVal paraChainCode As String, _
                    ByVal paraUserCode As String, _
                    ByVal paraXmlDir As String, _
                    ByRef paraHistoryObj As IT2History.clsRegistHistory, _
                    Optional ByRef paraChainName As String = "")
        ' Only stores references and creates the logger, error list and helper; no database or
        ' file work happens until InputPriceTag.
        DBECTL = paraDBECTL
        strChainCode = paraChainCode
        strUserCode = paraUserCode
        strXmlDir = paraXmlDir
        HistoryObj = paraHistoryObj
        log = New IT2logger.clsLogger
        ErrAryLst = New ArrayList
        cmf = New clsCommonFunc
        dtNow = Now()
        IndexDate = Now()
        strChainName = paraChainName
    End Sub
    ''' <history>
    ''' '2010/3/13 2010年度対応
    ''' </history>
    Public Function InputPriceTag(ByVal InFilePath As String) As Boolean
        ' Returns False on setup, file, layout, index or transaction failures, with messages in
        ' ErrAryLst; returns True once the storing phase commits, even if some lines were
        ' rejected, leaving the outcome in intStoreJudge.
        Dim hsBasis As WeldeVio.IT2EXHashTable
        Dim hsLoop As WeldeVio.IT2EXHashTable
        Dim rstBasis As DataSet
        Dim rstLoop As DataSet
        Dim splitString() As String
        Dim strOneLine As String
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim l As Integer
        Dim m As Integer
        Dim n As Integer
        Dim o As Integer
        Dim p As Integer
        Dim q As Integer
        Dim r As Integer
        Dim s As Integer
        Dim t As Integer
        hsBasis = New WeldeVio.IT2EXHashTable
        hsLoop = New WeldeVio.IT2EXHashTable
        Try
            log = New IT2logger.clsLogger
            '初期処理->エンジン生成及びテーブル初期値取得
            Try
                '**エンジンスタート（自動トランザクション制御OFF）
                engine = DBECTL.getEngine("PRICETAG")
                ' engineStart runs only when the engine is not already running; a Nothing engine
                ' makes the next call throw, which the catch below reports.
                If (Not (IsNothing(engine))) Then
                    If (engine.engineStatus() = False) Then
                        engine.engineStart(True)
                    End If
                End If
                ' Querying with a null chain code serves to obtain the table layouts; rows made
                ' later with NewRow carry exactly these columns.
                hsBasis.Add("PTB_CHAIN_CD", DBNull.Value)
                hsLoop.Add("PTL_CHAIN_CD", DBNull.Value)
                '**テーブルからデータスキーマーを定数取得
                engine.getDataDataSet(rstBasis, "PTB_ALL", hsBasis, Nothing)
                engine.getDataDataSet(rstLoop, "PTL_ALL", hsLoop, Nothing)
                ' The mapping XML maps CSV positions, given as string keys, to column names and
                ' supplies GN_END_BASIS_CSV, the count of basic columns at the start of each line.
                clsGN = New WeldeVio.clsGeneralXml(System.IO.Path.Combine(strXmlDir, PRICETAG_MAPPING))
            Catch ex As Exception
                ErrAryLst.Add(ex.Message.ToString & ControlChars.CrLf & ex.StackTrace.ToString)
                Return False
            End Try
            Try
                Dim strWork As String
                Try
                    hReader = New IO.StreamReader(InFilePath, _
                            System.Text.Encoding.Default)
                Catch ex As Exception
                    ErrAryLst.Add("入力ファイルの読み込みに失敗しました。" & vbCrLf & ex.Message & "ファイル読込エラー")
                    Return False
                End Try
                ' Called before the first getValue on the mapping.
                clsGN.initReadXml()
                '印字情報の基本データ数と対象CSVのカラム数が一致していること
                Dim intEndBasic As Integer = CInt(clsGN.getValue("GN_END_BASIS_CSV", False))
                Dim arySplitted As ArrayList = New ArrayList()
                Dim NewIndex As Decimal = 0D
                dsBasis = New DataSet
                dsLoop = New DataSet
                ' Read once before the loop so all lines count up from the same start;
                ' NEW_INDEX_DB keeps the first number to be assigned for the pre-store check.
                NewIndex = getMaxIndex()
                NEW_INDEX_DB = NewIndex + 1D
                Dim wkCNT As Integer
                ' An empty file is rejected before any parsing.
                If hReader.Peek() < 0 Then
                    ErrAryLst.Add("指定されたファイルは０バイトファイルです。")
                    Return False
                Else
                    While hReader.Peek() >= 0
                        wkCNT = 1
                        strOneLine = hReader.ReadLine
                        ' The first two fields of every line describe that same line's repeat
                        ' layout.
                        cmf.CSV2StrAry(strOneLine, splitString, strChainCode, strXmlDir)
                        ' For a first field "CSV12_Detail3", CSV is at 0 and _Detail at 5, so k =
                        ' 5 - 0 - 3 = 2 digits between them and m = 13 - 5 - 7 = 1 digit after; l
                        ' and n do the same for the second field.
                        k = splitString(0).IndexOf("_Detail") - splitString(0).IndexOf("CSV") - 3
                        l = splitString(1).IndexOf("_Detail") - splitString(1).IndexOf("CSV") - 3
                        m = splitString(0).Length - splitString(0).IndexOf("_Detail") - 7
                        n = splitString(1).Length - splitString(1).IndexOf("_Detail") - 7
                        ' Each digit run must be shorter than 3, capping each count at 99; the
                        ' outer If checks the first field and the inner one the second.
                        If m < 3 And k < 3 Then
                            If n < 3 And l < 3 Then
                                ' Mid is 1-based, so IndexOf + 4 is the first character after CSV
                                ' and IndexOf + 8 the first after _Detail; for "CSV12_Detail3"
                                ' this gives o = 12 columns per repeat and q = 3 repeats, and p
                                ' and r come from the second field the same way.
                                o = CType(Mid(splitString(0), splitString(0).IndexOf("CSV") + 4, k), Integer)
                                p = CType(Mid(splitString(1), splitString(1).IndexOf("CSV") + 4, l), Integer)
                                q = CType(Mid(splitString(0), splitString(0).IndexOf("_Detail") + 8, m), Integer)
                                r = CType(Mid(splitString(1), splitString(1).IndexOf("_Detail") + 8, n), Integer)
                            Else
                                ErrAryLst.Add("印字情報の最大繰返し回数は99回です。")
                                Return False
                            End If
                        Else
                            ErrAryLst.Add("バーコードの最大繰返し回数は99回です。")
                            Return False
                        End If
                        ' Expected field count: with 10 basic columns, o = 12, q = 3, p = 5 and r
                        ' = 2, s = 10 + 36 + 10 = 56; a line of any other length produces no rows.
                        s = intEndBasic + (q * o) + (r * p)
                        If splitString.Length = s Then
                            drBasis = rstBasis.Tables(0).NewRow
                            '**インデックスをカウントアップする（マルチデータで当カウンタの値は変わらない）
                            NewIndex = NewIndex + 1D
                            ' Checked before the row is used, so a 21-digit index stops the whole
                            ' import before anything is written.
                            If NewIndex.ToString.Length > 20 Then
                                ErrAryLst.Add("インデックスが最大値（20桁）を超えました")
                                IndexErrFlag = True
                                Return False
                            End If
                            drBasis("PTB_INDEX") = GetStringItem(NewIndex)
                            drBasis("PTB_RCV_DATE") = Format(dtNow, "yyyy/MM/dd HH:mm:ss")
                            drBasis("PTB_ADD_DATE") = Format(dtNow, "yyyy/MM/dd HH:mm:ss")
                            ' Basic positions with an empty mapping key are skipped, and empty CSV
                            ' values become DBNull.
                            For k = 0 To intEndBasic - 1
                                If clsGN.getValue(CType(k, String), False) <> "" Then
                                    If splitString(k) = "" Then
                                        drBasis(clsGN.getValue(CType(k, String), False)) = DBNull.Value
                                    Else
                                        drBasis(clsGN.getValue(CType(k, String), False)) = splitString(k)
                                    End If
                                End If
                            Next k
                            drBasis("PTB_CHAIN_CD") = strChainCode
                            ' The claim code takes the destination code read from the CSV, and
                            ' both loop groups copy these codes from the basis row.
                            drBasis("PTB_CLAIM_CD") = drBasis("PTB_DESTINA_CD")
                            Dim cnt_bar_gdetail As Integer
                            Dim cnt_inx_gdetail As Integer
                            Dim cnt_all_gentry As Integer
                            ' The first group ends at cnt_bar_gdetail, where the second begins,
                            ' and the second ends at cnt_inx_gdetail; cnt_all_gentry is the first
                            ' mapping key of the second group, because the first group uses keys
                            ' intEndBasic to intEndBasic + o - 1.
                            cnt_bar_gdetail = intEndBasic + (q * o)
                            cnt_inx_gdetail = cnt_bar_gdetail + (r * p)
                            cnt_all_gentry = intEndBasic + o
                            ' Each step of o columns makes one type 0 loop row; m restarts at
                            ' intEndBasic for every repeat, so with intEndBasic = 10 and o = 12
                            ' the block at columns 22-33 maps through keys 10-21 just like the
                            ' block at 10-21.
                            For j = intEndBasic To cnt_bar_gdetail - 1 Step o
                                drLoop = rstLoop.Tables(0).NewRow
                                drLoop("PTL_CHAIN_CD") = drBasis("PTB_CHAIN_CD")
                                drLoop("PTL_CLAIM_CD") = drBasis("PTB_CLAIM_CD")
                                drLoop("PTL_INDEX") = drBasis("PTB_INDEX")
                                ' wkCNT was reset to 1 for this line and runs on through both
                                ' groups, so three type 0 repeats get 0001-0003 and the type 1
                                ' repeats start at 0004.
                                drLoop("PTL_LOOP_NO") = Format(wkCNT, "0000")
                                drLoop("PTL_LOOP_TYPE") = "0"
                                drLoop("PTL_ADD_DATE") = Format(dtNow, "yyyy/MM/dd HH:mm:ss")
                                m = intEndBasic
                                For k = j To j + o - 1
                                    If clsGN.getValue(CType(m, String), False) <> "" Then
                                        ' Unlike the basic columns, an empty repeat value is
                                        ' assigned as it is rather than turned into DBNull.
                                        drLoop(clsGN.getValue(CType(m, String), False)) = splitString(k)
                                    End If
                                    m = m + 1
                                Next
                                rstLoop.Tables(0).Rows.Add(drLoop)
                                wkCNT = wkCNT + 1
                            Next j
                            'インデックスの繰返しをループ処理
                            For j = cnt_bar_gdetail To cnt_inx_gdetail - 1 Step p
                                ' Second group, type 1, with p columns per repeat and mapping keys
                                ' counted from cnt_all_gentry.
                                drLoop = rstLoop.Tables(0).NewRow
                                drLoop("PTL_CHAIN_CD") = drBasis("PTB_CHAIN_CD")
                                drLoop("PTL_CLAIM_CD") = drBasis("PTB_CLAIM_CD")
                                drLoop("PTL_INDEX") = drBasis("PTB_INDEX")
                                drLoop("PTL_LOOP_NO") = Format(wkCNT, "0000")
                                drLoop("PTL_LOOP_TYPE") = "1"
                                drLoop("PTL_ADD_DATE") = Format(dtNow, "yyyy/MM/dd HH:mm:ss")
                                n = cnt_all_gentry
                                For k = j To j + p - 1
                                    If clsGN.getValue(CType(n, String), False) <> "" Then
                                        drLoop(clsGN.getValue(CType(n, String), False)) = splitString(k)
                                    End If
                                    n = n + 1
                                Next
                                rstLoop.Tables(0).Rows.Add(drLoop)
                                wkCNT = wkCNT + 1
                            Next j
                            ' Loop rows are found later by PTL_INDEX, so their link to this basis
                            ' row does not depend on row order.
                            rstBasis.Tables(0).Rows.Add(drBasis)
                            tmpPubDsBasis = rstBasis
                            tmpPubDsLoop = rstLoop
                        Else
                            ' A line with the wrong field count is recorded and added to
                            ' intInCount, lowering the judge result, but reading continues.
                            ErrAryLst.Add("受信データに不備があります。CSV項目数エラー" & ControlChars.CrLf _
                            & "実際の配列数=" & splitString.Length & "計算値=" & s)
                            intInCount += 1
                        End If
                        intIndexConsecutive = intIndexConsecutive + 1
                    End While
                End If
            Catch ex As Exception
                ErrAryLst.Add(ex.Message.ToString & ControlChars.CrLf & ex.StackTrace.ToString)
                Return False
            Finally
                ' The reader is closed whether parsing finished or failed; nothing has been
                ' written to the database yet.
                If hReader IsNot Nothing Then hReader.Close()
            End Try
            Try
                Dim idxAry As New ArrayList
                '  Free取込（RAWデータ格納）
                If getMaxIndexForDB() >= NEW_INDEX_DB Then
                    ErrAryLst.Add("インデックス重複エラー")
                    CreateErrFile()
                    Return False
                End If
                log.DEBUG("トランザクションを開始します")
                ' One transaction covers every line; per-line failures below do not undo other
                ' lines, only an exception leads to rollback.
                If (engine.engineTransStart() = False) Then
                    Throw New Exception("トランザクション開始失敗" & engine.ERR_MSG)
                End If
                log.DEBUG("トランザクションを開始しました")
                tmpPubDsBasis = rstBasis
                tmpPubDsLoop = rstLoop
                Dim SearchResultBasis() As DataRow = tmpPubDsBasis.Tables(0).Select()
                Dim SearchResultLoop() As DataRow
                Dim isDupLast As Boolean
                Dim isDbErrLast As Boolean
                Dim intRet_B As Integer
                For i1 = 0 To SearchResultBasis.Length - 1
                    Dim tmpIndex As String = SearchResultBasis(i1).Item(COL_INDEX).ToString
                    ' A repeated index within this batch aborts the run and returns without
                    ' calling commit or rollback.
                    If idxAry.Contains(tmpIndex) = True Then
                        ErrAryLst.Clear()
                        ErrAryLst.Add("インデックス重複エラー")
                        CreateErrFile()
                        Return False
                    Else
                        idxAry.Add(tmpIndex)
                        '２．LOOP部格納分岐処理
                        isDupLast = False
                        isDbErrLast = False
                        ' Loop rows of this basis row are selected by its index value, in the
                        ' order they were added.
                        SearchResultLoop = tmpPubDsLoop.Tables(0).Select("PTL_INDEX = '" & SearchResultBasis(i1).Item("PTB_INDEX") & "'")
                        Dim intRet_L As Integer
                        Dim intLoopStored As Integer = 0    '格納した繰返しの件数
                        For i2 = 0 To SearchResultLoop.Length - 1
                            ' The branches treat 0 as success, 1 as a duplicate and any other
                            ' value as another error.
                            intRet_L = engine.executeDataRow(SearchResultLoop(i2))
                            If intRet_L = 0 Then
                                log.DEBUG(i2.ToString & "行目：DB格納成功")
                                ' Number of leading loop rows written so far, used below as the
                                ' count to delete.
                                intLoopStored = i2 + 1
                            ElseIf intRet_L = 1 Then
                                'NG理由が重複の場合
                                ErrAryLst.Add((i1 + 1).ToString & "行目データは重複しています。繰返し回数" & (i2 + 1).ToString & "個目が重複しています")
                                isDupLast = True
                                ' The first failing repeat stops this line's remaining repeats and
                                ' its header row. Repeats already written for the line are deleted
                                ' below.
                                Exit For
                            Else
                                'その他のエラーの場合
                                isDbErrLast = True
                                ErrAryLst.Add((i1 + 1).ToString & "行目データの格納に失敗しました。繰返し回数" & (i2 + 1).ToString & "に不備があります")
                                ErrAryLst.Add(engine.ERR_MSG)
                                Exit For
                            End If
                        Next i2
                        ' The basis row is written only after every loop row succeeded, so a
                        ' stored basis row has all its repeats.
                        If Not (isDupLast) And Not (isDbErrLast) Then
                            '　正常処理へ
                            intRet_B = engine.executeDataRow(SearchResultBasis(i1))
                            If intRet_B = 0 Then
                                'OK処理(行数カウントアップ)
                                log.DEBUG(i1.ToString & "行目：DB格納成功")
                                intStoreTrueCount += 1
                            ElseIf intRet_B = 1 Then
                                'NG理由が重複の場合
                                ErrAryLst.Add((i1 + 1).ToString & "行目のデータは重複しています")
                                isDupLast = True
                            Else
                                'その他のエラーの場合
                                isDbErrLast = True
                                ErrAryLst.Add((i1 + 1).ToString & "行目のデータの格納に失敗しました")
                                ErrAryLst.Add(engine.ERR_MSG)
                            End If
                        End If
                        '格納できなかった行の繰返しは、格納した分を削除する（基本のない繰返しを残さない）
                        If isDupLast Or isDbErrLast Then
                            Dim cmd As OleDbCommand = engine.getDBctl().p_oleCon.CreateCommand()
                            cmd.Transaction = engine.getDBctl().p_oleTrn
                            cmd.CommandText = "DELETE FROM PRICETAG_LOOP WHERE PTL_INDEX = ? AND PTL_LOOP_NO = ?"
                            For i2 = 0 To intLoopStored - 1
                                cmd.Parameters.Clear()
                                cmd.Parameters.AddWithValue("PTL_INDEX", SearchResultLoop(i2).Item("PTL_INDEX"))
                                cmd.Parameters.AddWithValue("PTL_LOOP_NO", SearchResultLoop(i2).Item("PTL_LOOP_NO"))
                                cmd.ExecuteNonQuery()
                            Next i2
                        End If
                        ' Counted for every unique basis row, stored or not, so intInCount covers
                        ' both rejected CSV lines and processed rows.
                        intInCount += 1 'テータを読込んだ件数を設定
                    End If
                Next
                engine.engineTransCommit()
                ' For example 5 counted and 5 stored gives 0, 5 counted and 0 stored gives 9, and
                ' 5 counted and 3 stored gives 1.
                If intInCount = 0 Then
                    ErrAryLst.Add("指定されたファイルは０バイトファイルです。")
                    intStoreJudge = 9
                ElseIf intInCount = intStoreTrueCount Then
                    intStoreJudge = 0
                ElseIf intStoreTrueCount = 0 Then
                    intStoreJudge = 9
                Else
                    intStoreJudge = 1
                End If
                Return True
            Catch ex As Exception
                ErrAryLst.Add(ex.Message.ToString & ControlChars.CrLf & ex.StackTrace.ToString)
                ' Rollback errors are ignored so the original exception remains the reported
                ' message.
                Try
                    engine.engineTransRollBack()
                Catch ex2 As Exception
                End Try
                Return False
            End Try
        Catch ex As Exception
            Try
                engine.engineTransRollBack()
            Catch ex2 As Exception
            End Try
            ErrAryLst.Add(ex.Message.ToString & ControlChars.CrLf & ex.StackTrace.ToString)
            Return False
        Finally
            ' Stops an obtained engine on every exit from the method, early returns included.
            If Not IsNothing(engine) Then engine.engineStop()
        End Try
    End Function
    ''' <summary>
    ''' Returns the larger of the table's maximum index and NEW_INDEX; no row, a null maximum, an
    ''' unparsable value or a smaller one all give NEW_INDEX, and a failed query throws.
    ''' </summary>
    Private Function getMaxIndex() As Decimal

        Dim tbl As DataSet = New DataSet
        Dim sql As String
        Dim tmpIndex As String

        Try
            ' The maximum is taken over the rightmost 20 characters of an expression on the index
            ' column and read back as text.
            sql = "SELECT MAX(Right(" & COL_INDEX & " + 700000000000000000000, 20)) AS INDEX_MAX FROM " & TBL_BASIS
            tmpIndex = String.Empty
            '**** SELECT文にて該当最大文取得し、格納されていない場合は新インデックス先頭１を書き込む
            If Not engine.getDataDataSet(tbl, TBL_BASIS, sql) Then
                Throw New Exception("getMaxIndex:インデックス最大値取得に失敗しました" & engine.ERR_MSG)
            End If

            If tbl.Tables(0).Rows.Count = 0 Then
                Return NEW_INDEX
            Else
                tmpIndex = GetStringItem(tbl.Tables(0).Rows(0).Item("INDEX_MAX"))
                If tmpIndex = String.Empty = True Then
                    Return NEW_INDEX
                Else
                    If GetDecItem(tmpIndex) >= NEW_INDEX Then
                        Return GetDecItem(tmpIndex)
                        '**現存インデックスの最大値が新インデックス先頭番号より小さい場合、強制的に上書き
                    Else
                        Return NEW_INDEX
                    End If
                End If
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If IsNothing(tbl) = False Then
                tbl.Dispose()
                tbl = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same query as getMaxIndex but with no floor: returns the raw maximum, or 0 for no row, a
    ''' null or an unparsable value.
    ''' </summary>
    Private Function getMaxIndexForDB() As Decimal

        Dim tbl As DataSet = New DataSet
        Dim sql As String
        Dim tmpIndex As String


        Try
            sql = "SELECT MAX(Right(" & COL_INDEX & " + 700000000000000000000, 20)) AS INDEX_MAX FROM " & TBL_BASIS
            tmpIndex = String.Empty
            '**** SELECT文にて既存データの最大インデックスを取得し、格納されていない場合は0を返す
            If Not engine.getDataDataSet(tbl, TBL_BASIS, sql) Then
                Throw New Exception("getMaxIndexForDB:既存データインデックス最大値取得に失敗しました" & engine.ERR_MSG)
            End If
            If tbl.Tables(0).Rows.Count = 0 Then
                Return 0D
            Else
                Return GetDecItem(tbl.Tables(0).Rows(0).Item("INDEX_MAX"))
            End If
        Catch ex As Exception
            Throw ex
        Finally
            If IsNothing(tbl) = False Then
                tbl.Dispose()
                tbl = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' DBNull and Nothing both give an empty string; Nothing fails in ToString and lands in the
    ''' catch.
    ''' </summary>
    Private Function GetStringItem(ByVal obj As Object) As String
        Try
            If IsDBNull(obj) Then
                Return String.Empty
            End If
            Return obj.ToString
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' DBNull, Nothing or text that Decimal.TryParse rejects all give 0, so callers cannot tell a
    ''' stored zero from a missing value.
    ''' </summary>
    Private Function GetDecItem(ByVal obj As Object) As Decimal
        Try
            Dim outdec As Decimal = 0D
            If IsDBNull(obj) Then
                Return 0D
            End If
            If Decimal.TryParse(CType(obj, String), outdec) Then
                Return outdec
            End If
            Return 0D
        Catch ex As Exception
            Return 0D
        End Try
    End Function
    ''' <summary>
    '''エラーファイルを作成
    ''' </summary>
    Private Function CreateErrFile() As Boolean
        ' Writes the file into the folder part of strXmlDir up to its last backslash, named by the
        ' chain code plus .err, replacing any existing one and holding only the chain name in
        ' Shift_JIS; without a backslash the path is relative to the current directory.
        Try
            Dim strWork As String = strXmlDir
            Dim strFilePath As String = String.Empty
            Dim strErrFilePath As String = String.Empty
            Dim intCnt As Integer = strWork.LastIndexOf("\")
            strFilePath = System.IO.Path.Combine(strWork.Substring(0, intCnt + 1), strChainCode & ".err")
            If System.IO.File.Exists(strFilePath) = True Then System.IO.File.Delete(strFilePath)
            Dim objWriter As System.IO.StreamWriter = New System.IO.StreamWriter(strFilePath, _
                                                        False, System.Text.Encoding.GetEncoding("shift_jis"))
            objWriter.WriteLine(strChainName)
            objWriter.Close()
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
