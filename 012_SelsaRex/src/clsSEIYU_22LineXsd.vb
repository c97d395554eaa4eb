' Builds the print DataSet for the 22-line acceptance slip from a grid search result, with one
' group of rows per PO number and acceptance slip number. setXsd loads the form schema and walks
' the source rows in sorted order. For each new group it rebuilds the shared item table
' dtItemList, fills a header row, adds a total row and then one detail row per final delivery
' code. Detail and total rows place quantities in numbered item slots, and every helper finds a
' slot by the same PO_LINE_NO ordering of dtItemList. A page counter starts a new sheet after 22
' printed rows.
Imports IT2ShareInfo
Imports WeldeVio

Public Class clsSEIYU_22LineXsd

    ''' <summary>
    ''' Holds one row per distinct PO line of the current PO/acceptance group. It is rebuilt by
    ''' getItemList whenever a group starts and is read by the header, detail and total helpers. A
    ''' row's position in PO_LINE_NO order is its slot number in the print columns.
    ''' </summary>
    Private dtItemList As DataTable                 '第１変換テーブル(２２行用)
    ''' <summary>
    ''' Supplies GetMoneyOfCost, which turns a quantity and unit cost into an amount in getItemList
    ''' and GetHeaderAmount.
    ''' </summary>
    Private calc As New ClsFuncCalculation          '価格計算などの計算処理用クラス
    ''' <summary>
    ''' Provides CHAIN_CAL_ORIGNL_PRICE and MAX_AMOUNT_ORIGNL_PRICE, which are passed unchanged to
    ''' every GetMoneyOfCost call.
    ''' </summary>
    Private info As clsShareInfo

    ''' コンストラクタ
    Public Sub New(ByRef paraInfo As clsShareInfo)
        ' Keeps the caller's shared-info object and reads it only when amounts are computed.
        info = paraInfo
    End Sub

    ''' <summary>
    ''' ２２行処理
    ''' </summary>
    ''' <param name="paraDs">処理前のグリッド検索結果</param>
    ''' <param name="strXsdFile">帳票定義ファイル</param>
    ''' <param name="PrintDataSet">出力情報(Dataset)</param>
    ''' <returns>True:正常終了 False:異常終了</returns>
    ''' <remarks>２２行用のデータ作成処理</remarks>
    Public Function setXsd(ByVal paraDs As DataSet, _
                           ByVal strXsdFile As String, _
                           ByRef PrintDataSet As DataSet) As Boolean

        ' Every failure path shows a message box and returns False instead of throwing. A
        ' PrintDataSet that was already filled when the failure happens is left partly built.
        Try

            Dim tmp_OrderNo As String = String.Empty
            Dim tmp_UketoriNo As String = String.Empty
            Dim tmp_Wk_OrderNo As String = String.Empty
            Dim tmp_Wk_UketoriNo As String = String.Empty
            Dim tmp_Wk_FinlDelvCd As String = String.Empty
            Dim tmp_FinlDelvCd As String = String.Empty
            Dim tmp_Wk_LineNo As String = String.Empty
            ' The acceptance-sheet counter resets to 1 for each new acceptance slip and goes up at
            ' each page break. It is written as two digits into ACCEPT_SEQUENCE.
            Dim tmp_UketoriSeq As Integer = 0
            ' The sheet counter for the whole PO continues across that PO's acceptance slips and
            ' page breaks. It is written as five digits into PAGE.
            Dim tmp_OrderSeq As Integer = 0
            Dim drPrint As DataRow = Nothing
            Dim drLines As DataRow = Nothing
            Dim bOutFlg As Boolean = False
            Dim strWhere As String = String.Empty
            ' Counts printed rows on the current sheet, starting at 1. The total row and each new
            ' delivery-code row add 1, and the value 23 triggers a page break.
            Dim tmp_OutLines As Integer = 1

            Dim rowData() As DataRow
            Dim dr As DataRow

            '帳票DataSet定義を読み込み
            PrintDataSet = New DataSet

            ' 帳票定義ファイルと紐付け
            PrintDataSet.ReadXmlSchema(strXsdFile)

            '第１変換テーブルのカラム(商品情報)のみを作成
            CreateItemInfoTable()

            ' The sort keeps each PO/acceptance group together, with its delivery codes contiguous
            ' and in line order. The change-detection logic below depends on this, because it
            ' compares each row only with the previous one.
            rowData = paraDs.Tables(0).Select("", "POL_DIRCT_DELV_CD,POL_TRADE_NUMBER,POD_LABEL_FREE_NAME,POD_FINL_DELV_CD,POD_LINE_NO")
            For Each dr In rowData

                tmp_OrderNo = GetStringItem(dr("POL_TRADE_NUMBER"))
                tmp_UketoriNo = GetStringItem(dr("POD_LABEL_FREE_NAME"))
                tmp_FinlDelvCd = GetStringItem(dr("POD_FINL_DELV_CD"))
                ' Strips exactly one leading zero, for example "0123" → "123" and "0012" → "012".
                ' CreateLinesData and updateLinesData strip the code the same way, so the lookup
                ' key below matches the stored FINL_DELV_CD.
                If Left(tmp_FinlDelvCd, 1) = "0" Then
                    tmp_FinlDelvCd = Mid(tmp_FinlDelvCd, 2, Len(tmp_FinlDelvCd) - 1)
                End If
                Dim tmp_LineNo As String = GetStringItem(dr("POD_LINE_NO"))

                bOutFlg = False

                ' A new PO number always starts a new group, whether or not the acceptance number
                ' changed. Both counters restart here.
                If tmp_OrderNo <> tmp_Wk_OrderNo Then        '前レコードと発注番号が異なる場合

                    tmp_UketoriSeq = 1                      '受取頁
                    tmp_OrderSeq = 1                        '発注頁

                    tmp_OutLines = 1

                    '発注単位でデータテーブルの行を作成する。
                    drPrint = PrintDataSet.Tables(0).NewRow()
                    ' getItemList must run before CreateHeaderData, because the header's item
                    ' slots are copied from the dtItemList it rebuilds. More than six distinct PO
                    ' lines cannot fit the slots, so the whole build stops.
                    If getItemList(paraDs, tmp_OrderNo, tmp_UketoriNo) = False Then
                        MsgBox("検収伝票内に" & "6" & "商品以上存在します" & vbCrLf & _
                               "ＰＯ番号：" & tmp_OrderNo & vbCrLf & _
                               "検収伝票番号：" & tmp_UketoriNo, _
                               MsgBoxStyle.Exclamation, _
                               "２２行伝票出力エラー")
                        Return False
                    End If
                    ' drPrint is never added to the table itself. It acts as a template, and each
                    ' total and detail row copies its header values.
                    CreateHeaderData(paraDs, dr, drPrint, tmp_OrderSeq, tmp_UketoriSeq)
                    bOutFlg = True
                Else
                    ' The same PO with a new acceptance slip continues the PO sheet count but
                    ' restarts the acceptance sheet count.
                    If tmp_UketoriNo <> tmp_Wk_UketoriNo Then   '前レコードと発注と受取伝票番号が異なる場合

                        tmp_OrderSeq = tmp_OrderSeq + 1         '発注頁
                        tmp_UketoriSeq = 1                      '受取頁

                        tmp_OutLines = 1

                        '発注単位でデータテーブルの行を作成する。
                        drPrint = PrintDataSet.Tables(0).NewRow()
                        If getItemList(paraDs, tmp_OrderNo, tmp_UketoriNo) = False Then
                            MsgBox("検収伝票内に" & "6" & "商品以上存在します" & vbCrLf & _
                                   "ＰＯ番号：" & tmp_OrderNo & vbCrLf & _
                                   "検収伝票番号：" & tmp_UketoriNo, _
                                   MsgBoxStyle.Exclamation, _
                                   "２２行伝票出力エラー")

                            Return False
                        End If
                        CreateHeaderData(paraDs, dr, drPrint, tmp_OrderSeq, tmp_UketoriSeq)
                        bOutFlg = True
                    End If
                End If

                ' The total row is added once per group, before any detail row. It carries the
                ' "****" delivery code that updateQuantAmountInfo searches for.
                If bOutFlg Then
                    '合計行をデータテーブルに作成する
                    drLines = PrintDataSet.Tables(0).NewRow()

                    ' Copying ItemArray takes the template's current header, PAGE and item-slot
                    ' values. Later changes to drPrint do not reach rows already added.
                    drLines.ItemArray = drPrint.ItemArray

                    'セイユー向け
                    setQuantAmountInfo(dr, drLines)

                    '明細行に書込む
                    PrintDataSet.Tables(0).Rows.Add(drLines)
                    ' The total row takes one printed row on the sheet.
                    tmp_OutLines += 1
                End If

                ' Trace for a new group: the total row brings the counter to 2 and the first
                ' detail to 3, and each further delivery code adds 1. After 21 codes the counter
                ' is 23, so the next record starts a new sheet with 22 rows already used. Only the
                ' template's page fields change here; no new total row is written.
                If tmp_OutLines = 23 Then
                    ' 次ページへ行くよ
                    tmp_OrderSeq += 1
                    tmp_UketoriSeq += 1
                    ' Left-pads to five digits, for example sheet 7 → "0000" & "7" = "00007".
                    ' ACCEPT_SEQUENCE is padded to two digits the same way, for example 2 → "02".
                    drPrint("PAGE") = Left("00000", 5 - Len(GetStringItem(tmp_OrderSeq))) & GetStringItem(tmp_OrderSeq)
                    drPrint("ACCEPT_SEQUENCE") = Left("00", 2 - Len(GetStringItem(tmp_UketoriSeq))) & GetStringItem(tmp_UketoriSeq)
                    tmp_OutLines = 1
                End If


                ' A detail row is keyed by PO, acceptance number and stripped delivery code. A
                ' total row never matches unless the code is literally "****".
                strWhere = "PO_NO = '" & tmp_OrderNo & "'"
                strWhere = strWhere & " AND ACCEPT_NO = '" & tmp_UketoriNo & "'"
                strWhere = strWhere & " AND FINL_DELV_CD = '" & tmp_FinlDelvCd & "'"
                ' The first record of a delivery code creates its row from the template. Later
                ' records with the same code, such as other PO lines, add into that row instead.
                If PrintDataSet.Tables(0).Select(strWhere).Length = 0 Then
                    '行明細情報部を作成する
                    drLines = PrintDataSet.Tables(0).NewRow()
                    drLines.ItemArray = drPrint.ItemArray
                    CreateLinesData(dr, drLines)
                    ' The group's total row is updated in both branches, so its slot quantities
                    ' stay equal to the sum over all detail rows of the group.
                    updateQuantAmountInfo(dr, PrintDataSet, tmp_OrderNo, tmp_UketoriNo)
                    PrintDataSet.Tables(0).Rows.Add(drLines)
                Else
                    updateLinesData(dr, PrintDataSet, tmp_OrderNo, tmp_UketoriNo)
                    updateQuantAmountInfo(dr, PrintDataSet, tmp_OrderNo, tmp_UketoriNo)
                End If

                ' Changes are committed after each record, so edited rows carry no pending row
                ' state into the next Select.
                PrintDataSet.AcceptChanges()

                ' Counts a printed row only when a new row was started: a new group, or a delivery
                ' code different from the previous record. A repeated code only adds to an
                ' existing row.
                If bOutFlg OrElse tmp_Wk_FinlDelvCd <> tmp_FinlDelvCd Then
                    ' 改行したよな
                    tmp_OutLines += 1
                End If

                ' 前レコードKEY保持
                tmp_Wk_FinlDelvCd = tmp_FinlDelvCd
                tmp_Wk_OrderNo = tmp_OrderNo
                tmp_Wk_UketoriNo = tmp_UketoriNo

            Next

            ' Reaching the end means every group fit within the six item slots.
            Return True

        Catch ex As Exception
            ' Any exception raised by the helpers, which rethrow, ends here and is reported with
            ' its stack trace.
            MsgBox("２２行伝票出力エラー:" & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 検収明細情報用テーブル定義作成
    ''' </summary>
    ''' <remarks>検収情報５行を１行にまとめるためのテーブルを作成する</remarks>
    Private Sub CreateItemInfoTable()

        ' The table is created anew on each setXsd call. Its rows are then cleared and refilled
        ' for each group by getItemList.
        Try
            ' テーブル作成
            dtItemList = New DataTable

            ' カラム定義を追加
            With dtItemList.Columns
                .Add(New DataColumn("WM_ITEM_NO", GetType(String)))         ' ＷＭ商品コード
                .Add(New DataColumn("ORDER_UNIT", GetType(String)))         ' 発注単位
                .Add(New DataColumn("PO_LINE_NO", GetType(String)))         ' ＰＯ行番号
                .Add(New DataColumn("ITEM_NAME", GetType(String)))          ' 商品名
                .Add(New DataColumn("ITEM_SPEC", GetType(String)))          ' 規格
                ' Amount and quantity columns are Decimal so that getItemList can add repeated
                ' lines without converting strings.
                .Add(New DataColumn("ORIGNL_PRICE", GetType(Decimal)))      ' 原単価
                .Add(New DataColumn("AO_PRICE", GetType(Decimal)))          ' 検収原価(訂正前)
                .Add(New DataColumn("AO_PRICE_COR", GetType(Decimal)))      ' 検収原価(訂正)
                .Add(New DataColumn("QUANT", GetType(Decimal)))             ' 数量(訂正前)
                .Add(New DataColumn("QUANT_COR", GetType(Decimal)))         ' 数量(訂正)
            End With

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 第１変換テーブル作成
    ''' </summary>
    ''' <param name="tempDs">処理前のグリッド検索結果</param>
    ''' <returns>True:正常終了 False:異常終了</returns>
    ''' <remarks>商品情報(ＷＭ商品コード、行内容)を行ける</remarks>
    Private Function getItemList(ByVal tempDs As DataSet, _
                                 ByVal PONo As String, _
                                 ByVal TANo As String) As Boolean

        Try

            Dim strLineNo As String = String.Empty
            Dim decOrignlPrice As Decimal = Decimal.Zero
            Dim decDelvOrderQuant As Decimal = Decimal.Zero
            Dim decDelvShipQuant As Decimal = Decimal.Zero
            Dim decContQuant As Decimal = Decimal.Zero
            Dim strOrderUnit As String = String.Empty

            ' Clearing discards the previous group's items, so slot numbers always refer to the
            ' current group only.
            dtItemList.Rows.Clear()
            Dim rowData() As DataRow
            Dim dr As DataRow
            ' Takes only the rows of this PO and acceptance slip. Rows with the same PO line but
            ' different delivery codes collapse into one item below.
            rowData = tempDs.Tables(0).Select("POL_TRADE_NUMBER = '" & PONo & "' AND POD_LABEL_FREE_NAME = '" & TANo & "'", "POD_LINE_NO")
            For Each dr In rowData

                strLineNo = GetStringItem(dr("POD_LINE_NO"))                                '行番号
                decOrignlPrice = GetDecimalItem(dr("POD_ORIGNL_PRICE"), Decimal.Zero)       '原単価
                decDelvOrderQuant = GetDecimalItem(dr("POD_DELV_ORDER_QUANT"), Decimal.Zero) '数量
                decDelvShipQuant = GetDecimalItem(dr("POD_DELV_SHIP_QUANT"), Decimal.Zero)   '出荷数量
                ' The pack quantity is read as a decimal and then turned into an integer string. A
                ' value with a fractional part, such as 12.5, fails the integer parse and becomes
                ' "0".
                decContQuant = GetDecimalItem(dr("POD_ORDER_UNIT"), Decimal.Zero)           '入数
                strOrderUnit = GetStringItem(GetIntegerItem(decContQuant))                  '発注単位

                Dim drCheck() As DataRow
                ' The item is looked up by its PO line number, so repeated lines for several
                ' delivery codes are merged.
                drCheck = dtItemList.Select("PO_LINE_NO = '" & strLineNo & "'")              'ＰＯ行が存在するか

                If drCheck.Length = 0 Then
                    Dim drs As DataRow
                    drs = dtItemList.NewRow()
                    drs("WM_ITEM_NO") = GetStringItem(dr("POD_ORDER_ITEM_CD"))              ' ＷＭ商品コード(商品コード)
                    ' Left-pads to three digits, for example "12" → "0" & "12" = "012".
                    drs("ORDER_UNIT") = Left("000", 3 - Len(strOrderUnit)) & strOrderUnit   ' 発注単位(入数)
                    drs("PO_LINE_NO") = GetStringItem(dr("POD_LINE_NO"))                    ' ＰＯ行番号
                    drs("ITEM_NAME") = GetStringItem(dr("POD_ITEM_KANA"))                   ' 商品名
                    drs("ITEM_SPEC") = GetStringItem(dr("POD_ITEM_SPEC"))                   ' 規格
                    drs("ORIGNL_PRICE") = decOrignlPrice                                    ' 原単価

                    ' Amounts use the unit cost and rounding settings from info. The ordered
                    ' quantity gives the uncorrected amount and the shipped quantity gives the
                    ' corrected one.
                    drs("AO_PRICE") = calc.GetMoneyOfCost(decDelvOrderQuant, decOrignlPrice, info.CHAIN_CAL_ORIGNL_PRICE, info.MAX_AMOUNT_ORIGNL_PRICE)     ' 検収原価
                    drs("AO_PRICE_COR") = calc.GetMoneyOfCost(decDelvShipQuant, decOrignlPrice, info.CHAIN_CAL_ORIGNL_PRICE, info.MAX_AMOUNT_ORIGNL_PRICE)     ' 検収原価(訂正)

                    drs("QUANT") = decDelvOrderQuant                                        ' 数量
                    drs("QUANT_COR") = decDelvShipQuant                                     ' 数量(訂正)
                    dtItemList.Rows.Add(drs)
                Else
                    ' A repeated line adds its quantities and computed amounts to the existing
                    ' item. Name, spec and unit cost stay as taken from the first row.
                    Dim drChk As DataRow = drCheck(0)
                    Dim decAmount As Decimal = GetDecimalItem(drChk("AO_PRICE"), Decimal.Zero)          ' 検収原価(訂正前)
                    Dim decAmountCor As Decimal = GetDecimalItem(drChk("AO_PRICE_COR"), Decimal.Zero)   ' 検収原価(訂正)
                    Dim decQunt As Decimal = GetDecimalItem(drChk("QUANT"), Decimal.Zero)               ' 数量(訂正前)
                    Dim decQuntCor As Decimal = GetDecimalItem(drChk("QUANT_COR"), Decimal.Zero)        ' 数量(訂正)
                    drChk("AO_PRICE") = decAmount + calc.GetMoneyOfCost(decDelvOrderQuant, decOrignlPrice, info.CHAIN_CAL_ORIGNL_PRICE, info.MAX_AMOUNT_ORIGNL_PRICE)   ' 検収原価(訂正前)
                    drChk("AO_PRICE_COR") = decAmountCor + calc.GetMoneyOfCost(decDelvShipQuant, decOrignlPrice, info.CHAIN_CAL_ORIGNL_PRICE, info.MAX_AMOUNT_ORIGNL_PRICE)   ' 検収原価(訂正)
                    drChk("QUANT") = decQunt + decDelvOrderQuant                            ' 数量(訂正前)
                    drChk("QUANT_COR") = decQuntCor + decDelvShipQuant                      ' 数量(訂正)
                End If

                dtItemList.AcceptChanges()

            Next

            ' Six items is the number of slots the form holds. With seven or more, the group is
            ' rejected and the caller aborts.
            If dtItemList.Rows.Count > 6 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 土台となる２２行情報をテーブルに書込む
    ''' </summary>
    ''' <param name="tempDs">処理前のグリッド検索結果</param>
    ''' <param name="readDr">処理するグリッド検索結果レコード</param>
    ''' <param name="writeDr">出力対象のテーブルにおけるレコード</param>
    ''' <param name="poPage">用紙枚数</param>
    ''' <param name="taPage">用紙枚数</param>
    ''' <remarks>帳票印刷用のデータの土台となる（ルート）データを作成する</remarks>
    Private Sub CreateHeaderData(ByVal tempDs As DataSet, _
                                 ByVal readDr As DataRow, _
                                 ByRef writeDr As DataRow, _
                                 ByVal poPage As Integer, _
                                 ByVal taPage As Integer)

        Try
            Dim SellerCode As String = String.Empty
            Dim OrderType As String = String.Empty
            Dim WmItemNo As String = String.Empty
            Dim JyutyuNo As String = String.Empty
            Dim TANo As String = String.Empty

            ' PO and acceptance numbers select the source rows whose amounts are totalled in
            ' GetHeaderAmount.
            JyutyuNo = GetStringItem(readDr("POL_TRADE_NUMBER"))
            TANo = GetStringItem(readDr("POD_LABEL_FREE_NAME"))

            With writeDr

                .Item("DC_CODE") = GetStringItem(readDr("POL_DIRCT_DELV_CD"))                    'DC番号
                .Item("DC_NAME") = GetStringItem(readDr("POL_DIRCT_DELV_KANA"))                  'DC名

                .Item("PO_TYPE") = GetStringItem(readDr("POL_ADD_TRADE_NUMBER"))                 '発注分類

                .Item("PO_NO") = GetStringItem(readDr("POL_TRADE_NUMBER"))                       '発注番号
                .Item("WM_SEQUENCE") = GetStringItem(readDr("POL_SUB_MAJOR_CATEG"))              'ＷＭシーケンス
                .Item("WM_DEPA_CODE") = GetStringItem(readDr("POL_MAJOR_CATEG"))                 'ＷＭ部門コード

                SellerCode = GetStringItem(readDr("POL_SELLER_CD"))                              '取引先コード
                ' The seller code is cut to its first six characters, for example "12345678" →
                ' "123456".
                If Len(SellerCode) > 6 Then
                    .Item("SELLER_CD") = Left(SellerCode, 6)
                Else
                    .Item("SELLER_CD") = SellerCode
                End If
                .Item("SELLER_NAME") = GetStringItem(readDr("POL_SELLER_KANA"))                  '取引先名

                .Item("ORDER_DATE") = GetStringItem(readDr("POL_ORDER_DATE"))                    '納品予定日
                .Item("FINL_DELV_DATE") = GetStringItem(readDr("POL_FINL_DELV_DATE"))            '納品確定日


                OrderType = GetStringItem(readDr("POL_DELV_SERVICE_CD"))
                ' Codes of two or more characters keep only their last character, for example "1A"
                ' → "A". Shorter or empty codes are copied as they are.
                If OrderType <> String.Empty AndAlso Len(OrderType) >= 2 Then
                    .Item("DELV_SERVICE_CD") = Right(OrderType, 1)                               '管理センターのサービスコード(Ａ、Ｃ、Ａチェックなど）
                Else
                    .Item("DELV_SERVICE_CD") = OrderType
                End If

                .Item("ACCEPT_NO") = GetStringItem(readDr("POD_LABEL_FREE_NAME"))                '検収伝票番号

                '合計情報取得
                GetHeaderAmount(tempDs, _
                                writeDr, _
                                JyutyuNo, _
                                TANo)

                ' Writes the sheet numbers the group starts with. setXsd later overwrites them on
                ' the template when a page breaks.
                .Item("PAGE") = Left("00000", 5 - Len(GetStringItem(poPage))) & GetStringItem(poPage)                                           ' 頁数
                .Item("ACCEPT_SEQUENCE") = Left("00", 2 - Len(GetStringItem(taPage))) & GetStringItem(taPage)                                   ' 受取頁数

                ' 仮にCOUNTする
                Dim intCnt As Integer = 1
                Dim rowData() As DataRow
                Dim dr As DataRow
                ' Slots are numbered in PO_LINE_NO order, the same order the quantity helpers use
                ' to find a line's slot. If the sorts differed, quantities would land under the
                ' wrong item.
                rowData = dtItemList.Select("", "PO_LINE_NO")
                For Each dr In rowData

                    WmItemNo = GetStringItem(dr("WM_ITEM_NO"))
                    ' The item code loses one leading zero, just as the delivery codes do, for
                    ' example "0456" → "456".
                    If Left(WmItemNo, 1) = "0" Then
                        .Item("WM_ITEM_NO_" & intCnt) = Mid(WmItemNo, 2, Len(WmItemNo) - 1)
                    Else
                        .Item("WM_ITEM_NO_" & intCnt) = WmItemNo                                                     ' ＷＭ商品コード
                    End If
                    .Item("ORDER_UNIT_" & intCnt) = GetStringItem(dr("ORDER_UNIT"))                         ' 発注単位
                    .Item("PO_LINE_NO_" & intCnt) = GetStringItem(dr("PO_LINE_NO"))                         ' ＰＯ行番号
                    .Item("ITEM_NAME_" & intCnt) = GetStringItem(dr("ITEM_NAME"))                           ' 品名
                    .Item("ITEM_SPEC_" & intCnt) = GetStringItem(dr("ITEM_SPEC"))                           ' 規格
                    .Item("ORIGNL_PRICE_" & intCnt) = GetDecimalItem(dr("ORIGNL_PRICE"), Decimal.Zero)      ' 原単価
                    .Item("AMOUNT_ORIGNL_PRICE_" & intCnt) = GetDecimalItem(dr("AO_PRICE"), Decimal.Zero)   ' 検収金額(訂正前)
                    .Item("AMOUNT_ORIGNL_PRICE_CORRECT_" & intCnt) = GetDecimalItem(dr("AO_PRICE_COR"), Decimal.Zero)      ' 検収金額(訂正)
                    intCnt = intCnt + 1

                Next

            End With

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' ヘッダー内容作成(合計)
    ''' </summary>
    ''' <param name="tempDs">処理対象のDataSet</param>
    ''' <param name="writeDr">処理対象のDataRow</param>
    ''' <remarks>明細出力用に再読込する(検収金額(訂正)・検収金額(訂正前)の計)</remarks>
    Private Sub GetHeaderAmount(ByVal tempDs As DataSet, _
                                ByRef writeDr As DataRow, _
                                ByVal PONo As String, _
                                ByVal TANo As String)

        Try

            ' Both totals start at zero, so a group with no matching rows prints 0 amounts.
            Dim decTtlOrignlPrice As Decimal = Decimal.Zero                 '検収金額(訂正前)
            Dim decTtlOrignlPriceCorrect As Decimal = Decimal.Zero          '検収金額(訂正)
            Dim decOrignlPrice As Decimal = Decimal.Zero
            Dim decDelvOrderQuant As Decimal = Decimal.Zero
            Dim decDelvShipQuant As Decimal = Decimal.Zero

            '発注情報読込
            Dim rowData() As DataRow
            Dim dr As DataRow
            ' Reads the source rows again instead of using dtItemList. Each row's amount is
            ' computed separately and then summed, the same way getItemList adds up its per-item
            ' amounts.
            rowData = tempDs.Tables(0).Select("POL_TRADE_NUMBER = '" & PONo & "' AND POD_LABEL_FREE_NAME = '" & TANo & "'", "POD_LINE_NO")
            For Each dr In rowData

                decOrignlPrice = GetDecimalItem(dr("POD_ORIGNL_PRICE"), Decimal.Zero)       '原単価
                decDelvOrderQuant = GetDecimalItem(dr("POD_DELV_ORDER_QUANT"), Decimal.Zero) '数量
                decDelvShipQuant = GetDecimalItem(dr("POD_DELV_SHIP_QUANT"), Decimal.Zero)   '出荷数量
                decTtlOrignlPrice += calc.GetMoneyOfCost(decDelvOrderQuant, decOrignlPrice, info.CHAIN_CAL_ORIGNL_PRICE, info.MAX_AMOUNT_ORIGNL_PRICE)      '検収金額(訂正前)
                decTtlOrignlPriceCorrect += calc.GetMoneyOfCost(decDelvShipQuant, decOrignlPrice, info.CHAIN_CAL_ORIGNL_PRICE, info.MAX_AMOUNT_ORIGNL_PRICE)   '検収金額(訂正)

            Next

            ' The totals go onto the template row, so every total and detail row of the group
            ' carries them.
            writeDr("TOTAL_ORIGNL_PRICE") = decTtlOrignlPrice                           ' 検収金額(訂正前)
            writeDr("TOTAL_ORIGNL_PRICE_CORRECT") = decTtlOrignlPriceCorrect            ' 検収金額(訂正)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 行番号(共通情報)をテーブルに書込む
    ''' </summary>
    ''' <param name="readDr">処理するグリッド検索結果レコード</param>
    ''' <param name="writeDr">出力対象のテーブルにおけるレコード</param>
    ''' <remarks>明細情報(５行毎)共通部分を埋め込む</remarks>
    Private Sub setQuantAmountInfo(ByVal readDr As DataRow, _
                                   ByRef writeDr As DataRow)
        Try
            ' 初期プレインツコードセット
            With writeDr
                ' The "****" code marks this row as the group total, and updateQuantAmountInfo
                ' finds it by this marker.
                .Item("FINL_DELV_CD") = "****"
                .Item("FINL_DELV_NAME") = "***  ｺﾞｳｹｲ  ***"
            End With
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 行内容(数量計)をテーブルに書込む
    ''' </summary>
    ''' <param name="readDr">処理するグリッド検索結果レコード</param>
    ''' <param name="printDs">書込む変換テーブル</param>
    ''' <param name="strPONo">PO番号</param>
    ''' <param name="strTANo">TA伝票番号</param>
    Private Sub updateQuantAmountInfo(ByVal readDr As DataRow, _
                                      ByRef printDs As DataSet, _
                                      ByVal strPONo As String, _
                                      ByVal strTANo As String)

        Try
            Dim drTmp As DataRow
            Dim drChk() As DataRow = Nothing
            Dim strPLC As String = String.Empty

            ' 行明細検索
            strPLC = "PO_NO = '" & strPONo & "'"
            ' Matches the total row of this PO and acceptance slip by its "****" marker. If none
            ' exists, nothing is added.
            strPLC = strPLC & " AND ACCEPT_NO = '" & strTANo & "'"
            strPLC = strPLC & " AND FINL_DELV_CD = '****'"

            drChk = printDs.Tables(0).Select(strPLC)

            ' データが有るか確認せないかんべ
            If drChk.Length > 0 Then
                drTmp = drChk(0)

                Dim intCnt As Integer = 1
                Dim rowData() As DataRow
                Dim dr As DataRow
                ' The slot number is found by walking dtItemList in PO_LINE_NO order and counting
                ' up to the matching line.
                rowData = dtItemList.Select("", "PO_LINE_NO")
                For Each dr In rowData


                    ' Quantities are added, not set, so the total row builds up over every detail
                    ' record of the group. A line missing from dtItemList changes nothing.
                    If GetStringItem(readDr("POD_LINE_NO")) = GetStringItem(dr("PO_LINE_NO")) Then
                        ' 行が一致せないかんへ
                        ' 数量
                        drTmp("QUANT_" & intCnt) = GetDecimalItem(drTmp("QUANT_" & intCnt), Decimal.Zero) + GetDecimalItem(readDr("POD_DELV_ORDER_QUANT"), Decimal.Zero)
                        ' 訂正数量
                        drTmp("QUANT_CORRECT_" & intCnt) = GetDecimalItem(drTmp("QUANT_CORRECT_" & intCnt), Decimal.Zero) + GetDecimalItem(readDr("POD_DELV_SHIP_QUANT"), Decimal.Zero)
                        Exit For
                    End If
                    intCnt = intCnt + 1
                Next

            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 行情報作成処理(１行目)
    ''' </summary>
    ''' <param name="readDr">処理するグリッド検索結果レコード</param>
    ''' <param name="writeDr">出力対象のテーブルにおけるレコード</param>
    ''' <remarks>明細情報(５行毎)を埋め込む</remarks>
    Private Sub CreateLinesData(ByVal readDr As DataRow, _
                                ByRef writeDr As DataRow)
        Try
            ' The delivery code is stripped of one leading zero, just as setXsd strips it, so this
            ' row is later found by that key.
            Dim tmp_FinlDelvCd As String = GetStringItem(readDr("POD_FINL_DELV_CD"))
            ' プレインツコードセット
            With writeDr
                If Left(tmp_FinlDelvCd, 1) = "0" Then
                    .Item("FINL_DELV_CD") = Mid(tmp_FinlDelvCd, 2, Len(tmp_FinlDelvCd) - 1)
                Else
                    .Item("FINL_DELV_CD") = tmp_FinlDelvCd
                End If

                .Item("FINL_DELV_NAME") = GetStringItem(readDr("POD_FINL_DELV_KANA"))

                Dim intCnt As Integer = 1
                Dim rowData() As DataRow
                Dim dr As DataRow
                rowData = dtItemList.Select("", "PO_LINE_NO")
                For Each dr In rowData

                    ' Only the slot of this record's PO line is filled, and it is set rather than
                    ' added because the row is new. Other slots keep whatever the template copy
                    ' holds.
                    If GetStringItem(readDr("POD_LINE_NO")) = GetStringItem(dr("PO_LINE_NO")) Then
                        ' 行が一致せないかんへ
                        ' 数量
                        .Item("QUANT_" & intCnt) = GetDecimalItem(readDr("POD_DELV_ORDER_QUANT"), Decimal.Zero)
                        ' 訂正数量
                        .Item("QUANT_CORRECT_" & intCnt) = GetDecimalItem(readDr("POD_DELV_SHIP_QUANT"), Decimal.Zero)

                        ' Stopping at the first match keeps intCnt equal to the slot number.
                        Exit For
                    End If
                    intCnt = intCnt + 1
                Next

            End With

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 行情報作成処理(２行目以降)
    ''' </summary>
    ''' <param name="readDr">処理するグリッド検索結果レコード</param>
    ''' <param name="printDs">書込む変換テーブル</param>
    ''' <param name="strPONo">PO番号</param>
    ''' <param name="strTANo">TA伝票番号</param>
    ''' <remarks>明細情報(５行毎)を埋め込む</remarks>
    Private Sub updateLinesData(ByVal readDr As DataRow, _
                                ByRef printDs As DataSet, _
                                ByVal strPONo As String, _
                                ByVal strTANo As String)

        Try
            Dim drTmp As DataRow
            Dim drChk() As DataRow = Nothing
            Dim strPLC As String = String.Empty
            Dim strPI As String = String.Empty

            strPI = GetStringItem(readDr("POD_FINL_DELV_CD"))
            ' Strips the code as setXsd and CreateLinesData do, so the lookup key matches the
            ' stored row.
            If Left(strPI, 1) = "0" Then
                strPI = Mid(strPI, 2, Len(strPI) - 1)
            End If

            ' 行明細検索
            strPLC = "PO_NO = '" & strPONo & "'"
            strPLC = strPLC & " AND ACCEPT_NO = '" & strTANo & "'"
            strPLC = strPLC & " AND FINL_DELV_CD = '" & strPI & "'"

            ' Only the first matching row is updated; it is the row CreateLinesData created for
            ' this delivery code.
            drChk = printDs.Tables(0).Select(strPLC)

            ' データが有るか確認せないかんべ
            If drChk.Length > 0 Then
                drTmp = drChk(0)

                Dim intCnt As Integer = 1
                Dim rowData() As DataRow
                Dim dr As DataRow
                rowData = dtItemList.Select("", "PO_LINE_NO")
                For Each dr In rowData

                    ' Adds this record's ordered and shipped quantities to the slot's running
                    ' values. A null slot counts as zero.
                    If GetStringItem(readDr("POD_LINE_NO")) = GetStringItem(dr("PO_LINE_NO")) Then
                        ' 行が一致せないかんへ
                        ' 数量
                        drTmp("QUANT_" & intCnt) = GetDecimalItem(drTmp("QUANT_" & intCnt), Decimal.Zero) + GetDecimalItem(readDr("POD_DELV_ORDER_QUANT"), Decimal.Zero)
                        ' 訂正数量
                        drTmp("QUANT_CORRECT_" & intCnt) = GetDecimalItem(drTmp("QUANT_CORRECT_" & intCnt), Decimal.Zero) + GetDecimalItem(readDr("POD_DELV_SHIP_QUANT"), Decimal.Zero)
                        Exit For
                    End If
                    intCnt = intCnt + 1
                Next

            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    '''  文字列変換
    ''' </summary>
    ''' <param name="obj">変換対象</param>
    ''' <returns>文字列</returns>
    Private Function GetStringItem(ByVal obj As Object) As String

        Try
            ' DBNull becomes an empty string. A Nothing argument makes ToString throw, and the
            ' catch also returns an empty string.
            If IsDBNull(obj) Then
                Return String.Empty
            Else
                ' Numbers are formatted by their own ToString, for example a decimal 12 gives
                ' "12".
                Return obj.ToString()
            End If
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' 金額変換（オーバーフローは0とする）
    ''' </summary>
    ''' <param name="obj">変換対象</param>
    ''' <returns>金額</returns>
    Private Function GetDecimalItem(ByVal obj As Object, _
                                    Optional ByVal OverFlowDec As Decimal = 0D) As Decimal
        Try
            Dim decVal As Decimal = Decimal.Zero

            ' DBNull always gives zero, not OverFlowDec.
            If IsDBNull(obj) Then
                Return Decimal.Zero
            ElseIf Decimal.TryParse(CStr(obj), decVal) Then
                Return decVal
            Else
                Return OverFlowDec
            End If
        Catch ex As Exception
            Return Decimal.Zero
        End Try
    End Function

    Private Function GetIntegerItem(ByVal obj As Object) As Integer

        Try
            Dim intVal As Integer = 0

            ' Behaves like GetDecimalItem but for whole numbers. DBNull, text that fails to parse
            ' and any exception all give 0.
            If IsDBNull(obj) Then
                Return 0
            ElseIf Integer.TryParse(CStr(obj), intVal) Then
                Return intVal
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function
End Class
