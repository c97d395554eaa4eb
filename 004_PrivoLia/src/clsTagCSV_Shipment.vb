' Writes the shipment lines of one chain and claim code that are fixed (OL_SHIPFIX_DATE set) but
' not yet sent (OL_SHIPTRANS_DATE null) to a Shift-JIS CSV, then stamps them as sent.
' makeTagCsv_shipment runs the steps in a fixed order: StartEngine sets DBengine, GetOutData fills
' OutDs, makeShipmentTagCSV writes the file from OutDs, and UpdateOutData stamps the OL_INDEX
' values read back from OutDs. The file holds A lines for a payer/buyer group, B lines for an
' order header and C lines for each detail row, so the query's sort order keeps each header ahead
' of its details. Stamping comes last, so rows are marked only once their file has been written.
Option Strict On
Imports WeldeVio

Public Class clsTagCSV_Shipment
    ''' <summary>
    ''' Set by StartEngine from DBEctl; every query, update and transaction in the class goes
    ''' through it, so StartEngine must run first.
    ''' </summary>
    Private DBengine As ZenmeRa.clsBaseEngine            ' DBｴﾝｼﾞﾝ
    Private DBEctl As ZenmeRa.clsDBEngineCtl       ' DBｴﾝｼﾞﾝに依存しているため
    Private ChainCode As String
    Private UserCode As String

    Private OutDs As DataSet
    Private DataFilePath As String

    ''' <summary>
    ''' Supplies the CsvCol and Col2CsvCol helpers that turn a row column or a literal into one CSV
    ''' field for the A, B and C builders.
    ''' </summary>
    Private comFunc As clsCommonFunc
    Private TradeNoCount As Long        ' 取引番号のカウンター

    Private Const COMMA As String = ","

    ''' <summary>
    ''' Only stores the controller and codes; the engine is not fetched or started until
    ''' makeTagCsv_shipment calls StartEngine. The chain and user codes filter both the SELECT and
    ''' the UPDATE, and the user code is matched against OL_CLAIM_CD.
    ''' </summary>
    Public Sub New(ByRef paraDBEctl As ZenmeRa.clsDBEngineCtl, ByVal strChainCode As String, ByVal strUserCode As String)
        DBEctl = paraDBEctl
        ChainCode = strChainCode
        UserCode = strUserCode

        comFunc = New clsCommonFunc

    End Sub

    ' ---------------------------------------------------------------------------------------------
    ' 機能：タグＣＳＶを作成する
    ' 備考：
    ' ---------------------------------------------------------------------------------------------
    Public Function makeTagCsv_shipment(ByVal strDataFilePath As String) As Long
        ' Each helper already wraps its own failures with a prefix, message and stack trace, so an
        ' error reaching the caller carries nested prefixes, e.g. データ作成エラー：データ取得エラー:... with both
        ' traces. The result is the C-line count from makeShipmentTagCSV, stored before
        ' UpdateOutData runs.
        Try
            ' データファイル名の設定
            DataFilePath = strDataFilePath
            ' (1)ＤＢエンジン起動
            Call StartEngine("ORDERSHIP")

            ' (2)データ取得
            If (GetOutData() = 0) Then
                ' With no qualifying rows a message box is shown, no file is opened or replaced
                ' and nothing is stamped; the caller gets 0.
                MsgBox("対象データはありません", MsgBoxStyle.Information, "出荷伝票送信")
                Return 0
            End If

            ' (3)タグファイル（CSV）作成
            makeTagCsv_shipment = makeShipmentTagCSV()

            ' (4)出荷データの更新
            UpdateOutData()

        Catch oExcept As Exception
            ' Also reached when UpdateOutData fails after the file is written: the file stays on
            ' disk while the rows stay unstamped, so the next run selects and writes them again.
            Throw New Exception("データ作成エラー：" & oExcept.Message & vbCrLf & oExcept.StackTrace)
        End Try
    End Function

    ' ---------------------------------------------------------------------------------------------
    ' 機能：ＤＢエンジン開始
    ' ---------------------------------------------------------------------------------------------
    Private Sub StartEngine(ByVal strEngineName As String)
        ' DBEctl.getEngine returns the engine registered under the given name, which
        ' makeTagCsv_shipment passes as ORDERSHIP.
        Try
            ' クラスのシステムエンジン取得
            DBengine = DBEctl.getEngine(strEngineName)

            ' An engine that reports it is already running is used as is; only a stopped engine is
            ' started, and a failed start raises the engine's ERR_MSG, which the Catch below wraps
            ' again.
            If (DBengine.engineStatus() = False) Then
                If (DBengine.engineStart(True) = False) Then
                    Throw New Exception(DBengine.ERR_MSG)
                End If
            Else
                '既にエンジンが起動していた時はStop/Startをかけると不具合
            End If
        Catch oExcept As Exception
            Throw New Exception("ＤＢエンジン起動エラー:" & oExcept.Message & vbCrLf & oExcept.StackTrace)
        End Try
    End Sub

#Region "出荷データの取得・更新"
    ' ---------------------------------------------------------------------------------------------
    ' 機能：ＤＢの更新
    ' ---------------------------------------------------------------------------------------------
    Private Function UpdateOutData() As Boolean
        Dim strSQL As String

        Try
            ' The transaction covers only the single UPDATE, so a commit stamps every selected
            ' order at once and a rollback stamps none.
            DBengine.engineTransStart()

            ' The WHERE clause repeats the one in GetOutData and is limited to the OL_INDEX values
            ' selected, so that the rows stamped are the rows written to the file. Single quotes
            ' are doubled so the codes stay inside their SQL literals.
            strSQL = " UPDATE ORDERSHIP_LIST " _
                   & " SET ORDERSHIP_LIST.OL_SHIPTRANS_DATE = NOW " _
                   & "WHERE ORDERSHIP_LIST.OL_CHAIN_CD = '" & Replace(ChainCode, "'", "''") & "' " _
                   & " AND ORDERSHIP_LIST.OL_CLAIM_CD = '" & Replace(UserCode, "'", "''") & "' " _
                   & " AND ORDERSHIP_LIST.OL_SHIPFIX_DATE is not NULL " _
                   & " AND ORDERSHIP_LIST.OL_SHIPTRANS_DATE is NULL " _
                   & " AND ORDERSHIP_LIST.OL_INDEX IN (" & SelectedIndexList() & ") "

            ' The return of executeSQL is treated as a status: a value above 1 rolls back and
            ' raises ERR_MSG, while 0 or 1 fall through to the commit.
            If (DBengine.executeSQL(strSQL) > 1) Then
                DBengine.engineTransRollBack()
                Throw New Exception("SQLエラー:" & DBengine.ERR_MSG)
            End If

            DBengine.engineTransCommit()

            ' Success is signalled only by reaching here; every failure throws, and
            ' makeTagCsv_shipment discards the Boolean.
            Return True

        Catch oExcept As Exception
            Throw New Exception("データ取得エラー:" & oExcept.Message & vbCrLf & oExcept.StackTrace)
        End Try
    End Function

    ' ---------------------------------------------------------------------------------------------
    ' 機能：取得した行のOL_INDEXをIN句用に並べる
    ' ---------------------------------------------------------------------------------------------
    Private Function SelectedIndexList() As String
        ' OL_INDEX is quoted only when the DataSet column is a String; numeric keys are written
        ' bare. Duplicates are dropped because the LEFT JOIN returns one row per detail line,
        ' repeating the order's OL_INDEX. Example: rows with OL_INDEX 7, 7, 9 give "7,9"; a string
        ' key A'1 becomes 'A''1'.
        Dim quote As Boolean = (OutDs.Tables(0).Columns("OL_INDEX").DataType Is GetType(String))
        Dim keys As New System.Collections.Generic.List(Of String)
        Dim key As String
        For Each r As DataRow In OutDs.Tables(0).Rows
            key = r("OL_INDEX").ToString()
            If quote Then key = "'" & Replace(key, "'", "''") & "'"
            If Not keys.Contains(key) Then keys.Add(key)
        Next
        ' With no rows the list would be empty, leaving an empty IN list; makeTagCsv_shipment
        ' returns before UpdateOutData when GetOutData finds nothing.
        Return String.Join(",", keys.ToArray())
    End Function

    ' ---------------------------------------------------------------------------------------------
    ' 機能：対象データすべてを取得する
    ' 返値：取得した行数
    ' ---------------------------------------------------------------------------------------------
    Private Function GetOutData() As Long
        Dim strSQL As String

        ' The LEFT JOIN gives one row per detail line, and an order with no details still yields
        ' one row whose OD_ columns are null. Sorting by payer, buyer, trade number, OL_INDEX and
        ' line number keeps the rows of one order together and in line order, which
        ' makeShipmentTagCSV relies on to emit each B header just before its C lines.
        Try
            'SQL文の作成

            strSQL = " SELECT * FROM ORDERSHIP_LIST " _
                   & "LEFT JOIN ORDERSHIP_DETAILS ON (ORDERSHIP_LIST.OL_INDEX = ORDERSHIP_DETAILS.OD_INDEX) " _
                   & "WHERE ORDERSHIP_LIST.OL_CHAIN_CD = '" & Replace(ChainCode, "'", "''") & "' " _
                   & " AND ORDERSHIP_LIST.OL_CLAIM_CD = '" & Replace(UserCode, "'", "''") & "' " _
                   & " AND ORDERSHIP_LIST.OL_SHIPFIX_DATE is not NULL " _
                   & " AND ORDERSHIP_LIST.OL_SHIPTRANS_DATE is NULL " _
                   & " ORDER BY ORDERSHIP_LIST.OL_PAYER_CD " _
                   & ",ORDERSHIP_LIST.OL_BUYER_CD" _
                   & ",ORDERSHIP_LIST.OL_TRADE_NUMBER" _
                   & ",ORDERSHIP_LIST.OL_INDEX" _
                   & ", ORDERSHIP_DETAILS.OD_LINE_NO"


            'レコードセットの取得
            If DBengine.getDataDataSet(OutDs, "ORDERSHIP", strSQL) Then
                ' The count is of joined rows, not orders: two orders with 3 and 2 detail lines
                ' give 5, the same number of C lines makeShipmentTagCSV will write.
                Return OutDs.Tables(0).Rows.Count
            Else
                ' When getDataDataSet returns False, the engine's message is raised and OutDs is
                ' not used.
                Throw New Exception("データ取得エラー：ＤＢエンジンエラー" & DBengine.ERR_MSG)
            End If

        Catch oExcept As Exception
            Throw New Exception("データ取得エラー:" & oExcept.Message & vbCrLf & oExcept.StackTrace)
        End Try

    End Function
#End Region

#Region "   出荷データ → CSV  "
    ' ---------------------------------------------------------------------------------------------
    ' 機能：タグＣＳＶを作成する
    ' 返値：出力した行数
    ' 備考：
    ' ---------------------------------------------------------------------------------------------
    Private Function makeShipmentTagCSV() As Long

        Dim sw As System.IO.StreamWriter
        Dim SoukoDR() As DataRow
        Dim I As Integer
        Dim cntRecord As Long
        Dim TmpPayerCd As String
        Dim TmpOrderindex As String
        Dim TmpBuyerGln As String

        Try

            ' Select() with no filter returns every row of the result table. The StreamWriter
            ' below opens DataFilePath with append False, so an existing file is overwritten, and
            ' it encodes in Shift-JIS.
            SoukoDR = OutDs.Tables(0).Select()

            ' 出力ファイルをオープン
            sw = New System.IO.StreamWriter(DataFilePath, False, System.Text.Encoding.GetEncoding("Shift-JIS"))

            ' 出力レコードを順に処理
            cntRecord = 0

            ' Each row yields exactly one C line, preceded by a B line when its OL_INDEX differs
            ' from the previous row's and by an A line when its payer GLN plus buyer code differs.
            ' Example: rows (G1,B1,10), (G1,B1,10), (G1,B1,11), (G2,B1,12) write A B C C B C A B C
            ' and return 4.
            For I = 0 To SoukoDR.Length - 1

                ' A レコードの作成
                TmpBuyerGln = comFunc.CsvCol(SoukoDR(I), "OL_PAYER_GLN")
                ' The A key is the payer GLN text followed by the buyer code; TmpBuyerGln is then
                ' reused for the B key.
                TmpBuyerGln += comFunc.CsvCol(SoukoDR(I), "OL_BUYER_CD")
                If TmpBuyerGln <> TmpPayerCd Then
                    TmpPayerCd = TmpBuyerGln
                    makeA_Rec(SoukoDR(I), sw)
                End If

                ' B レコードの作成
                TmpBuyerGln = comFunc.CsvCol(SoukoDR(I), "OL_INDEX")
                If TmpBuyerGln <> TmpOrderindex Then
                    TmpOrderindex = TmpBuyerGln
                    makeB_Rec(SoukoDR(I), sw)
                End If

                makeC_Rec(SoukoDR(I), sw)

                cntRecord = cntRecord + 1
            Next


            ' Flushing before the return writes the buffered lines while sw is still open; the
            ' Finally then closes it.
            sw.Flush()
            Return cntRecord

        Catch oExcept As Exception
            ' A failure midway leaves a partly written file, because the Finally still closes it,
            ' and the exception keeps makeTagCsv_shipment from reaching UpdateOutData, so no rows
            ' are stamped.
            Throw New Exception("ファイル作成エラー:" & oExcept.Message & vbCrLf & oExcept.StackTrace)

        Finally
            ' ファイルクローズ
            Try
                ' After a successful run the output is already flushed; otherwise Close flushes it.
                ' If the constructor threw, sw is Nothing and the resulting exception is
                ' swallowed.
                sw.Close()
            Catch oExcept As Exception
            End Try
        End Try


    End Function

    ' ----------------------------------------
#Region "各レコードの作成"

    ''' <summary>
    ''' Writes one A line: the literal A, then payer code, payer GLN, buyer code, buyer GLN, buyer
    ''' name and buyer kana, comma-separated with no trailing comma.
    ''' </summary>
    Private Sub makeA_Rec(ByRef Dr As DataRow, ByRef f As System.IO.StreamWriter)
        Try

            Dim outWork As String

            ' Star
            outWork = comFunc.Col2CsvCol("A") + COMMA

            ' 支払業者コード
            outWork += comFunc.CsvCol(Dr, "OL_PAYER_CD") + COMMA

            ' 支払業者GLN
            outWork += comFunc.CsvCol(Dr, "OL_PAYER_GLN") + COMMA

            outWork += comFunc.CsvCol(Dr, "OL_BUYER_CD") + COMMA

            outWork += comFunc.CsvCol(Dr, "OL_BUYER_GLN") + COMMA

            outWork += comFunc.CsvCol(Dr, "OL_BUYER_NAME") + COMMA

            outWork += comFunc.CsvCol(Dr, "OL_BUYER_KANA")

            f.WriteLine(outWork)

        Catch oExcept As Exception
            ' Rewraps without a prefix and loses the original exception type, keeping only its
            ' message and trace; makeShipmentTagCSV adds ファイル作成エラー on the way out.
            Throw New Exception(oExcept.Message & vbCrLf & oExcept.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one B line per order header, all taken from the current row's OL_ columns in the
    ''' sequence below; that sequence is the column layout of the B line, so inserting or moving a
    ''' field shifts every later column.
    ''' </summary>
    Private Sub makeB_Rec(ByRef Dr As DataRow, ByRef f As System.IO.StreamWriter)
        Try

            Dim outWork As String

            TradeNoCount += 1

            ' Star
            outWork = comFunc.Col2CsvCol("B") + COMMA

            ' 取引番号
            outWork += comFunc.CsvCol(Dr, "OL_TRADE_NUMBER") + COMMA

            ' 追加取引番号
            outWork += comFunc.CsvCol(Dr, "OL_ADD_TRADE_NUMBER") + COMMA

            ' 直納先コード
            outWork += comFunc.CsvCol(Dr, "OL_DIRCT_DELV_CD") + COMMA

            ' 直納先GLN
            outWork += comFunc.CsvCol(Dr, "OL_DIRCT_DELV_GLN") + COMMA

            ' 直納先名
            outWork += comFunc.CsvCol(Dr, "OL_DIRCT_DELV_NAME") + COMMA

            ' 直納先名カナ
            outWork += comFunc.CsvCol(Dr, "OL_DIRCT_DELV_KANA") + COMMA

            ' 最終納品先コード
            outWork += comFunc.CsvCol(Dr, "OL_FINL_DELV_CD") + COMMA

            ' 最終納品先GLN
            outWork += comFunc.CsvCol(Dr, "OL_FINL_DELV_GLN") + COMMA

            ' 最終納品先名
            outWork += comFunc.CsvCol(Dr, "OL_FINL_DELV_NAME") + COMMA

            ' 最終納品先名カナ
            outWork += comFunc.CsvCol(Dr, "OL_FINL_DELV_KANA") + COMMA

            ' ロケーションコード
            outWork += comFunc.CsvCol(Dr, "OL_SHIPLOC_CD") + COMMA

            ' ロケーションコードGLN
            outWork += comFunc.CsvCol(Dr, "OL_SHIPLOC_GLN") + COMMA

            ' ロケーション名２
            outWork += comFunc.CsvCol(Dr, "OL_SHIPLOC_KANA") + COMMA

            ' 売場コード
            outWork += comFunc.CsvCol(Dr, "OL_DISP_SPACE_CD") + COMMA

            ' 売場名
            outWork += comFunc.CsvCol(Dr, "OL_DISP_SPACE_NAME") + COMMA

            ' 売場名カナ
            outWork += comFunc.CsvCol(Dr, "OL_DISP_SPACE_KANA") + COMMA

            ' 請求先コード
            outWork += comFunc.CsvCol(Dr, "OL_CLAIM_CD") + COMMA

            ' 請求先ＧＬＮ
            outWork += comFunc.CsvCol(Dr, "OL_CLAIM_GLN") + COMMA

            ' 請求先名
            outWork += comFunc.CsvCol(Dr, "OL_CLAIM_NAME") + COMMA

            ' 請求先名カナ
            outWork += comFunc.CsvCol(Dr, "OL_CLAIM_KANA") + COMMA

            ' 仕入先コード
            outWork += comFunc.CsvCol(Dr, "OL_SELLER_CD") + COMMA

            ' 仕入先ＧＬＮ
            outWork += comFunc.CsvCol(Dr, "OL_SELLER_GLN") + COMMA

            ' 仕入先名
            outWork += comFunc.CsvCol(Dr, "OL_SELLER_NAME") + COMMA

            ' 仕入先名カナ
            outWork += comFunc.CsvCol(Dr, "OL_SELLER_KANA") + COMMA

            ' 仕入先部課
            outWork += comFunc.CsvCol(Dr, "OL_SELLER_BRANCH") + COMMA

            ' 出荷コード
            outWork += comFunc.CsvCol(Dr, "OL_SHIP_CD") + COMMA

            ' 出荷場所
            outWork += comFunc.CsvCol(Dr, "OL_SHIPFROM_CD") + COMMA

            ' 受領メーカーコード
            outWork += comFunc.CsvCol(Dr, "OL_RECV_MAKER_CD") + COMMA

            ' 出荷便
            outWork += comFunc.CsvCol(Dr, "OL_DELV_SHIP_NUMBER") + COMMA

            ' 配送ルートコード
            outWork += comFunc.CsvCol(Dr, "OL_ROUTE_CD") + COMMA

            ' 配送業者コード
            outWork += comFunc.CsvCol(Dr, "OL_DELV_SERVICE_CD") + COMMA

            ' 在庫移動区分
            outWork += comFunc.CsvCol(Dr, "OL_STOCK_TRANS_CD") + COMMA

            ' 配送区分
            outWork += comFunc.CsvCol(Dr, "OL_DELV_CD") + COMMA

            ' 大分類
            outWork += comFunc.CsvCol(Dr, "OL_MAJOR_CATEG") + COMMA

            ' 中分類
            outWork += comFunc.CsvCol(Dr, "OL_SUB_MAJOR_CATEG") + COMMA

            ' 発注日
            outWork += comFunc.CsvCol(Dr, "OL_ORDER_DATE") + COMMA

            ' 直納日（店頭搬入日）（配送指定日）
            outWork += comFunc.CsvCol(Dr, "OL_DIRCT_DELV_DATE") + COMMA

            ' ラウンド日（センター出庫日）
            outWork += comFunc.CsvCol(Dr, "OL_FINL_DELV_DATE") + COMMA

            ' 訂正直納日
            outWork += comFunc.CsvCol(Dr, "OL_CORRECT_DIRCT_DELV_DATE") + COMMA

            ' 所有権変換日
            outWork += comFunc.CsvCol(Dr, "OL_TRANS_OWNERSHIP_DATE") + COMMA

            ' キャンペーン開始日
            outWork += comFunc.CsvCol(Dr, "OL_CAMPAIGN_START_DATE") + COMMA

            ' キャンペーン終了日
            outWork += comFunc.CsvCol(Dr, "OL_CAMPAIGN_END_DATE") + COMMA

            ' 商品分類
            outWork += comFunc.CsvCol(Dr, "OL_GOODS_CATEG_CD") + COMMA

            ' 発注区分
            outWork += comFunc.CsvCol(Dr, "OL_ORDER_CATEG_CD") + COMMA

            ' 出荷通知要求区分
            outWork += comFunc.CsvCol(Dr, "OL_SHIP_NOTIFI_REQ_CD") + COMMA

            ' 定番・EOS区分
            outWork += comFunc.CsvCol(Dr, "OL_EOS_CD") + COMMA

            ' ＰＢ区分
            outWork += comFunc.CsvCol(Dr, "OL_PB_CD") + COMMA

            ' 温度帯区分
            outWork += comFunc.CsvCol(Dr, "OL_TEMPERATURE_CD") + COMMA

            ' 酒類区分
            outWork += comFunc.CsvCol(Dr, "OL_LIQUOR_CD") + COMMA

            ' 取引形態
            outWork += comFunc.CsvCol(Dr, "OL_TRADETYPE_CD") + COMMA

            ' ペーパーレス区分
            outWork += comFunc.CsvCol(Dr, "OL_PAPERLESS_CD") + COMMA

            ' 課税区分
            outWork += comFunc.CsvCol(Dr, "OL_TAXTYPE_CD") + COMMA

            ' 出荷消費税率
            outWork += comFunc.CsvCol(Dr, "OL_TAX_RATE") + COMMA

            ' 欠品区分
            outWork += comFunc.CsvCol(Dr, "OL_FREE") + COMMA

            ' 欠品区分カナ
            outWork += comFunc.CsvCol(Dr, "OL_FREE_KANA") + COMMA

            ' 合計金額（原単価）
            outWork += comFunc.CsvCol(Dr, "OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL") + COMMA

            ' 合計金額（売単価）
            outWork += comFunc.CsvCol(Dr, "OL_SHIP_AMOUNT_SELL_PRICE_TOTAL") + COMMA

            ' 内消費税額＿計
            outWork += comFunc.CsvCol(Dr, "OL_SHIP_TAX_TOTAL") + COMMA

            ' 出荷数量＿計
            outWork += comFunc.CsvCol(Dr, "OL_SHIP_QUANT_TOTAL") + COMMA

            ' 出荷ユニット数量＿計
            outWork += comFunc.CsvCol(Dr, "OL_SHIP_UNITQUANT_TOTAL")

            ' The last field, OL_SHIP_UNITQUANT_TOTAL, has no comma after it, so a B line ends
            ' without a trailing separator.
            f.WriteLine(outWork)

        Catch oExcept As Exception
            Throw New Exception(oExcept.Message & vbCrLf & oExcept.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one C line per joined row from its OD_ columns; for an order without details the OD_
    ''' values are null, and the line holds whatever CsvCol makes of them.
    ''' </summary>
    Private Sub makeC_Rec(ByRef Dr As DataRow, ByRef f As System.IO.StreamWriter)
        Try

            Dim outWork As String

            ' Star
            outWork = comFunc.Col2CsvCol("C") + COMMA

            ' 行番号
            outWork += comFunc.CsvCol(Dr, "OD_LINE_NO") + COMMA

            ' 追加行番号
            outWork += comFunc.CsvCol(Dr, "OD_ADD_LINE_NO") + COMMA

            ' 小分類（課区分）
            outWork += comFunc.CsvCol(Dr, "OD_MINOR_CATEG") + COMMA

            ' 詳細分類
            outWork += comFunc.CsvCol(Dr, "OD_DETAIL_CATEG") + COMMA

            ' 出荷予定日
            outWork += comFunc.CsvCol(Dr, "OD_SCHEDUL_DATE") + COMMA

            ' 納品期限日
            outWork += comFunc.CsvCol(Dr, "OD_DEADLINE_DATE") + COMMA

            ' 配送センターコード
            outWork += comFunc.CsvCol(Dr, "OD_CENTER_DELV_CD") + COMMA

            ' メーカーコード
            outWork += comFunc.CsvCol(Dr, "OD_MAKER_CD") + COMMA

            ' ＧＴＩＮ(ITFコード)
            outWork += comFunc.CsvCol(Dr, "OD_GTIN") + COMMA

            ' The item code, name, spec, color and size fields follow in a fixed sequence, each
            ' read from its OD_ column.
            outWork += comFunc.CsvCol(Dr, "OD_ORDER_ITEM_CD") + COMMA

            outWork += comFunc.CsvCol(Dr, "OD_SUPP_ITEM_CD") + COMMA

            outWork += comFunc.CsvCol(Dr, "OD_ITEM_CD_TYPE") + COMMA

            outWork += comFunc.CsvCol(Dr, "OD_ITEM_NAME") + COMMA

            outWork += comFunc.CsvCol(Dr, "OD_ITEM_KANA") + COMMA

            outWork += comFunc.CsvCol(Dr, "OD_ITEM_SPEC") + COMMA

            outWork += comFunc.CsvCol(Dr, "OD_ITEM_SPEC_KANA") + COMMA

            outWork += comFunc.CsvCol(Dr, "OD_COLOR_CD") + COMMA

            outWork += comFunc.CsvCol(Dr, "OD_COLOR_NAME") + COMMA

            outWork += comFunc.CsvCol(Dr, "OD_COLOR_KANA") + COMMA

            outWork += comFunc.CsvCol(Dr, "OD_SIZE_CD") + COMMA

            outWork += comFunc.CsvCol(Dr, "OD_SIZE_NAME") + COMMA

            outWork += comFunc.CsvCol(Dr, "OD_SIZE_KANA") + COMMA

            ' 出荷原単価
            outWork += comFunc.CsvCol(Dr, "OD_SHIP_ORIGNL_PRICE") + COMMA

            ' 出荷金額（原単価）
            outWork += comFunc.CsvCol(Dr, "OD_SHIP_AMOUNT_ORIGNL_PRICE") + COMMA

            ' 出荷売単価
            outWork += comFunc.CsvCol(Dr, "OD_SHIP_SELL_PRICE") + COMMA

            ' 出荷金額（売単価）
            outWork += comFunc.CsvCol(Dr, "OD_SHIP_AMOUNT_SELL_PRICE") + COMMA

            ' 出荷消費税
            outWork += comFunc.CsvCol(Dr, "OD_SHIP_ITEM_TAX") + COMMA

            ' 発注数量
            outWork += comFunc.CsvCol(Dr, "OD_ORDER_QUANT") + COMMA

            ' 発注数量単位
            outWork += comFunc.CsvCol(Dr, "OD_ORDER_UNIT") + COMMA

            ' 発注ユニット数量
            outWork += comFunc.CsvCol(Dr, "OD_ORDER_UNIT_QUANT") + COMMA

            ' 発注数量単位コード
            outWork += comFunc.CsvCol(Dr, "OD_ORDER_UNIT_CD") + COMMA

            ' 発注数量単位梱包数
            outWork += comFunc.CsvCol(Dr, "OD_ORDER_UNIT_PACKAGE") + COMMA

            ' 出荷数量
            outWork += comFunc.CsvCol(Dr, "OD_SHIP_QUANT") + COMMA

            ' 出荷ユニット数量
            outWork += comFunc.CsvCol(Dr, "OD_SHIP_UNIT_QUANT") + COMMA

            ' 欠品数量
            outWork += comFunc.CsvCol(Dr, "OD_STOCKOUT_QUANT") + COMMA

            ' 欠品ユニット数量
            outWork += comFunc.CsvCol(Dr, "OD_STOCKOUT_UNIT_QUANT") + COMMA

            ' Unlike A and B lines, the last field OD_STOCKOUT_UNIT_QUANT is also followed by
            ' COMMA, so every C line ends in a comma and a reader splitting on commas sees one
            ' extra, empty column.
            f.WriteLine(outWork)

        Catch oExcept As Exception
            ' Same rewrap as the A and B builders.
            Throw New Exception(oExcept.Message & vbCrLf & oExcept.StackTrace)
        End Try
    End Sub

#End Region
#End Region
End Class
