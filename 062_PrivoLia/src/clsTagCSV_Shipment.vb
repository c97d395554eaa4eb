' Exports shipment slips for one chain code and claim code that have a ship-fix date but no send
' date into a Shift-JIS CSV file, then stamps them as sent. makeTagCsv_shipment runs the steps in
' a fixed order. StartEngine puts the ORDERSHIP engine into DBengine, and GetOutData fills OutDs
' with slip headers left-joined to their detail lines. makeShipmentTagCSV then writes the file
' from OutDs, and UpdateOutData sets OL_SHIPTRANS_DATE for the OL_INDEX values found in OutDs.
' Each step relies on fields set by the one before it. The file holds three line kinds: an A line
' per payer/buyer group, a B line per slip and a C line per joined row.
Imports WeldeVio.clsCommonFunc
Imports TelteVik.clsFileRegist
Imports System.IO
Imports ZenmeRa.clsDBEngineCtl
Imports ZenmeRa.clsBaseEngine
Imports System.Windows.Forms

''' <summary>
''' 出荷伝票送信用伝票データ
''' </summary>
Public Class clsTagCSV_Shipment

    '   ==待ち系==
    Private DBengine As ZenmeRa.clsBaseEngine
    ''' <summary>
    ''' Controller handed in by the caller; StartEngine asks it for the engine by name and keeps the
    ''' result in DBengine, which every query and the update then use.
    ''' </summary>
    Private DBEctl As ZenmeRa.clsDBEngineCtl

    '   ==入力系==
    Private ChainCode As String
    Private UserCode As String
    ''' <summary>
    ''' Filled by GetOutData and read again by both makeShipmentTagCSV and UpdateOutData, so the
    ''' rows flagged as sent are the same rows that were written to the file in this run.
    ''' </summary>
    Private OutDs As DataSet            '出力用データセット
    Private DataFilePath As String      ' データファイルパス

    '   ==共通クラス==
    Private comFunc As clsCommonFunc

    '   === ローカル変数 ===
    Private TradeNoCount As Long
    Private Const COMMA As String = ","

    ''' <summary>
    ''' クラスの初期化
    ''' </summary>
    ''' <param name="paraDBEctl"></param>
    ''' <param name="strChainCode"></param>
    ''' <param name="strUserCode"></param>
    Public Sub New(ByRef paraDBEctl As ZenmeRa.clsDBEngineCtl, _
                   ByVal strChainCode As String, ByVal strUserCode As String)

        ' The chain code and user code set here filter both the SELECT and the UPDATE, so one
        ' instance only handles slips of that pair; the user code is matched against OL_CLAIM_CD.
        DBEctl = paraDBEctl
        '    =入力系=
        ChainCode = strChainCode    '// チェーンコード //
        UserCode = strUserCode
        comFunc = New clsCommonFunc
    End Sub

    ''' <summary>
    ''' 出荷伝票送信
    ''' </summary>
    ''' <param name="strDataFilePath"></param>
    ''' <returns></returns>
    Public Function makeTagCsv_shipment(ByVal strDataFilePath As String) As Long
        ' Any failure in the steps below, including one from the CSV writer or the update, is
        ' caught and rethrown with a data-creation prefix plus the inner message and stack trace.
        ' The file is written before the flags are set, so an error in UpdateOutData leaves a
        ' finished file while the slips stay unsent and are selected again next run.
        Try
            ' データファイルパスを設定
            DataFilePath = strDataFilePath
            ' 公開トランザクション用DBエンジンを起動する
            StartEngine("ORDERSHIP")

            ' データを取得する
            If GetOutData() = 0 Then
                ' With no matching rows the user is told there is nothing to send and the method
                ' returns 0 before any file is opened or any flag changed, so an empty run leaves
                ' the target file untouched.
                MsgBox("対象データはありません", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "出荷伝票送信")
                Return 0
            End If

            makeShipmentTagCSV()

            ' 送信済みフラグを設定する
            UpdateOutData()

        Catch alex As System.Exception
            Throw New System.Exception("データ作成エラー：" & alex.Message & vbNewLine & alex.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' DBエンジンの起動
    ''' </summary>
    ''' <param name="strEngineName"></param>
    Private Sub StartEngine(ByVal strEngineName As String)

        ' getEngine is asked for the engine named by strEngineName; it is only started when
        ' engineStatus reports it is not running, so an engine already started is reused as is. A
        ' failed start raises the engine's ERR_MSG, which is wrapped again below with the
        ' start-error prefix.
        Try
            ' DBエンジンの起動
            DBengine = DBEctl.getEngine(strEngineName)
            ' 公開テーブル：読込種別指定
            If Not DBengine.engineStatus Then
                If Not DBengine.engineStart(True) Then
                    Throw New Exception(DBengine.ERR_MSG)
                End If
            End If
        Catch alex As System.Exception
            Throw New Exception("ＤＢエンジン起動エラー:" & alex.Message & vbNewLine & alex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' 送信済みフラグを設定する
    ''' </summary>
    ''' <returns></returns>
    Private Function UpdateOutData() As Boolean
        ' Holds the value executeSQL returns; the check below treats anything above 1 as failure.
        Dim ret_SQL As Long
        Try
            ' 出力した伝票のOL_INDEXを集める
            Dim keyList As New System.Collections.Generic.List(Of String)
            ' Keys are quoted only when OL_INDEX is a string column; numeric keys go into the IN
            ' list bare. The join gives one row per detail line, so the same OL_INDEX repeats and
            ' is added once. Example: rows with OL_INDEX 10, 10, 11 give IN (10,11), or IN
            ' ('10','11') for a text column. The caller only gets here after GetOutData found
            ' rows, so the list is never empty.
            Dim isTextKey As Boolean = (OutDs.Tables(0).Columns("OL_INDEX").DataType Is GetType(String))
            For Each row As DataRow In OutDs.Tables(0).Rows
                Dim keyVal As String = row("OL_INDEX").ToString()
                If isTextKey Then keyVal = "'" & Replace(keyVal, "'", "''") & "'"
                If Not keyList.Contains(keyVal) Then keyList.Add(keyVal)
            Next
            ' トランザクションスタート
            DBengine.engineTransStart()
            ' データの更新
            Dim strSQL As String
            ' These conditions match the SELECT in GetOutData: confirmed (OL_SHIPFIX_DATE set) and
            ' not yet sent (OL_SHIPTRANS_DATE null), limited to the OL_INDEX values written to the
            ' file. Setting OL_SHIPTRANS_DATE keeps these rows
            ' out of the next export. Single quotes in the codes are doubled, so O'K becomes
            ' 'O''K' and stays inside the literal.
            strSQL = " UPDATE ORDERSHIP_LIST " & _
                     " SET ORDERSHIP_LIST.OL_SHIPTRANS_DATE = NOW" & _
                     " WHERE ORDERSHIP_LIST.OL_CHAIN_CD = '" & Replace(ChainCode, "'", "''") & "' " & _
                     " AND ORDERSHIP_LIST.OL_CLAIM_CD = '" & Replace(UserCode, "'", "''") & "' " & _
                     " AND ORDERSHIP_LIST.OL_SHIPFIX_DATE is not NULL " & _
                     " AND ORDERSHIP_LIST.OL_SHIPTRANS_DATE is NULL " & _
                     " AND ORDERSHIP_LIST.OL_INDEX IN (" & String.Join(",", keyList.ToArray()) & ") "

            ' SQL文の実行
            ret_SQL = DBengine.executeSQL(strSQL)
            ' A return above 1 rolls the transaction back and raises the engine's ERR_MSG; 0 or 1
            ' falls through to the commit.
            If ret_SQL > 1 Then     ' 複数レコードの更新は許さない
                DBengine.engineTransRollBack()
                Throw New System.Exception("SQLエラー:" & DBengine.ERR_MSG)
            End If
            DBengine.engineTransCommit()

            Return True

        Catch alex As System.Exception
            Throw New Exception("データ取得エラー:" & alex.Message & vbNewLine & alex.StackTrace)
        End Try

    End Function

    ''' <summary>
    ''' トラン出荷伝票からtoCAoCF変換用CSVを作成するデータの取得
    ''' </summary>
    ''' <returns> 取得レコード数 </returns>
    Private Function GetOutData() As Long

        Dim strSQL As String

        ' The LEFT JOIN keeps a slip that has no detail lines as one row whose OD_ columns are
        ' null. Any other slip yields one row per detail line, each carrying the same OL_ header
        ' columns. The ORDER BY groups rows by payer, buyer and slip with lines in line-number
        ' order, which the change-of-key checks in makeShipmentTagCSV depend on.
        Try
            ' 出荷伝票データ
            strSQL = " SELECT * FROM ORDERSHIP_LIST " & _
                    " LEFT JOIN ORDERSHIP_DETAILS ON " & _
                    "(ORDERSHIP_LIST.OL_INDEX = ORDERSHIP_DETAILS.OD_INDEX)" & _
                    " WHERE ORDERSHIP_LIST.OL_CHAIN_CD = '" & Replace(ChainCode, "'", "''") & "' " & _
                    " AND ORDERSHIP_LIST.OL_CLAIM_CD = '" & Replace(UserCode, "'", "''") & "' " & _
                    " AND ORDERSHIP_LIST.OL_SHIPFIX_DATE is not NULL " & _
                    " AND ORDERSHIP_LIST.OL_SHIPTRANS_DATE is NULL " & _
                    " ORDER BY ORDERSHIP_LIST.OL_PAYER_CD ,ORDERSHIP_LIST.OL_BUYER_CD,ORDERSHIP_LIST.OL_TRADE_NUMBER, ORDERSHIP_DETAILS.OD_LINE_NO"

            ' getDataDataSet fills OutDs under the table name ORDERSHIP and returns False on
            ' failure, in which case the engine's ERR_MSG is raised.
            If (Not DBengine.getDataDataSet(OutDs, "ORDERSHIP", strSQL)) Then
                Throw New System.Exception("データ取得エラー：ＤＢエンジンエラー" & DBengine.ERR_MSG)
            End If

            ' This counts joined rows, so a slip with three detail lines counts as 3; the caller
            ' only tests it against zero.
            Return OutDs.Tables(0).Rows.Count

        Catch alex As System.Exception
            Throw New Exception("データ取得エラー:" & alex.Message & vbNewLine & alex.StackTrace)
        End Try

    End Function

    ''' <summary>
    ''' 出荷伝票送信データ成形処理
    ''' </summary>
    ''' <returns></returns>
    Private Function makeShipmentTagCSV() As Long

        Dim fp As StreamWriter

        Try
            Dim Dr() As DataRow = OutDs.Tables(0).Select() '（DataSet，DataTable）
            Dim strKey As String
            ' Keys of the previous row; any row whose key differs from the stored one starts a new
            ' group.
            Dim OldA_Key As String = ""
            Dim OldB_Key As String = ""
            ' Opened with append False, so an existing file at DataFilePath is overwritten rather
            ' than extended.
            fp = New StreamWriter(DataFilePath, False, System.Text.Encoding.GetEncoding("Shift-JIS"))

            Dim i As Integer

            For i = 0 To Dr.Length - 1


                '= Aレコードを設定
                strKey = comFunc.CsvCol(Dr(i), "OL_PAYER_GLN")                  ' 請求元
                strKey = strKey & comFunc.CsvCol(Dr(i), "OL_BUYER_CD")
                If strKey <> OldA_Key Then
                    OldA_Key = strKey
                    makeA_Rec(Dr(i), fp)
                End If

                '= Bレコードを設定
                strKey = comFunc.CsvCol(Dr(i), "OL_INDEX")
                ' A B line is written whenever OL_INDEX changes, from the header columns of the
                ' slip's first row; later rows of the same slip carry the same header values and
                ' add only C lines.
                If strKey <> OldB_Key Then
                    OldB_Key = strKey
                    makeB_Rec(Dr(i), fp)
                End If

                ' Every joined row gives one C line, including a slip with no details, whose C
                ' line is built from its null OD_ columns.
                makeC_Rec(Dr(i), fp)
                ' The function's return value counts the C lines written.
                makeShipmentTagCSV = makeShipmentTagCSV + 1


            Next

        Catch alex As System.Exception
            ' The record writers rethrow without a prefix, so their errors reach the caller with
            ' this file-creation prefix and then the outer data-creation prefix.
            Throw New System.Exception("ファイル作成エラー:" & alex.Message & vbNewLine & alex.StackTrace)
        Finally
            ' fp is Nothing if the StreamWriter could not be created; the Close is wrapped so that
            ' this, or a failing flush, does not replace the exception being rethrown.
            Try
                fp.Close()
            Catch alex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' The field order here is the A line's column layout; the last field has no trailing COMMA, so
    ''' a field added at the end needs a COMMA after the field before it.
    ''' </summary>
    Private Sub makeA_Rec(ByRef Dr As DataRow, ByRef fp As StreamWriter)

        Dim wksStr As String

        Try
            wksStr = comFunc.Col2CsvCol("A") & COMMA                 ' Modestring
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_PAYER_CD") & COMMA             ' 請求元コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_PAYER_GLN") & COMMA             ' 請求元GLN
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_BUYER_CD") & COMMA             ' 請求先コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_BUYER_GLN") & COMMA             ' 請求先GLN
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_BUYER_NAME") & COMMA             ' 請求先名
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_BUYER_KANA")                ' 請求先カナ名
            fp.WriteLine(wksStr)

        Catch alex As System.Exception
            Throw New System.Exception(alex.Message & vbNewLine & alex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the B line from the header columns of the row that starts the slip; as with the A
    ''' line, field order is the layout and only the last field goes without a COMMA.
    ''' </summary>
    Private Sub makeB_Rec(ByRef Dr As DataRow, ByRef fp As StreamWriter)

        Dim wksStr As String

        Try
            TradeNoCount += 1

            wksStr = comFunc.Col2CsvCol("B") & COMMA                 ' Modestring
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_TRADE_NUMBER") & COMMA              ' 取引番号
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_ADD_TRADE_NUMBER") & COMMA              ' 追番
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_DIRCT_DELV_CD") & COMMA              ' 直接納品先コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_DIRCT_DELV_GLN") & COMMA              ' 直接納品先GLN
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_DIRCT_DELV_NAME") & COMMA              ' 直接納品先名
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_DIRCT_DELV_KANA") & COMMA              ' 直接納品先カナ
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_FINL_DELV_CD") & COMMA              ' 最終納品先コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_FINL_DELV_GLN") & COMMA             ' 最終納品先GLN
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_FINL_DELV_NAME") & COMMA              ' 最終納品先名
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_FINL_DELV_KANA") & COMMA              ' 最終納品先カナ
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_SHIPLOC_CD") & COMMA              ' 出荷店舗コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_SHIPLOC_GLN") & COMMA              ' 出荷店舗GLN
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_SHIPLOC_KANA") & COMMA             ' 出荷店舗カナ
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_DISP_SPACE_CD") & COMMA              ' 陳列場所コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_DISP_SPACE_NAME") & COMMA              ' 陳列場所名
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_DISP_SPACE_KANA") & COMMA              ' 陳列場所カナ
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_CLAIM_CD") & COMMA               '  請求先コード // 勘定場所コードから変更 20101018
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_CLAIM_GLN") & COMMA                  'OL_CLAIM_GLN
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_CLAIM_NAME") & COMMA                ' 勘定場所名
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_CLAIM_KANA") & COMMA              ' 勘定場所カナ
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_SELLER_CD") & COMMA              ' 売場コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_SELLER_GLN") & COMMA                 'OL_SELLER_GLN
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_SELLER_NAME") & COMMA              ' 売場名
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_SELLER_KANA") & COMMA              ' 売場カナ
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_SELLER_BRANCH") & COMMA              ' 売場課コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_SHIP_CD") & COMMA              '　出荷センターコード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_SHIPFROM_CD") & COMMA              ' 出荷元コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_RECV_MAKER_CD") & COMMA              ' 帳合先メーカーコード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_DELV_SHIP_NUMBER") & COMMA              ' 流通BMS配送用伝票番号
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_ROUTE_CD") & COMMA              ' 流通BMSルートコード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_DELV_SERVICE_CD") & COMMA              ' 流通BMS納品サービスコード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_STOCK_TRANS_CD") & COMMA              ' 流通BMS在庫移動コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_DELV_CD") & COMMA       ' 流通BMS納品コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_MAJOR_CATEG") & COMMA              ' 伝票種別大分類
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_SUB_MAJOR_CATEG") & COMMA              ' 伝票種別中分類
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_ORDER_DATE") & COMMA       ' 受注日
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_DIRCT_DELV_DATE") & COMMA       ' 直接納品予定日
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_FINL_DELV_DATE") & COMMA       ' 最終納品予定日
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_CORRECT_DIRCT_DELV_DATE") & COMMA       ' 直接納品訂正日
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_TRANS_OWNERSHIP_DATE") & COMMA       ' 所有権移転予定日
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_CAMPAIGN_START_DATE") & COMMA              ' キャンペーン開始日
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_CAMPAIGN_END_DATE") & COMMA              ' キャンペーン終了日
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_GOODS_CATEG_CD") & COMMA              ' 商品区分コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_ORDER_CATEG_CD") & COMMA              ' 受発注区分コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_SHIP_NOTIFI_REQ_CD") & COMMA              '出荷通知要求区分コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_EOS_CD") & COMMA              '　ＥＯＳ区分コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_PB_CD") & COMMA              ' 特売区分コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_TEMPERATURE_CD") & COMMA              ' 温度帯区分コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_LIQUOR_CD") & COMMA              ' 酒税区分コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_TRADETYPE_CD") & COMMA              ' 取引形態区分コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_PAPERLESS_CD") & COMMA              ' ペーパーレス区分コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_TAXTYPE_CD") & COMMA              ' 消費税区分
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_TAX_RATE") & COMMA              ' 消費税率
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_FREE") & COMMA              ' 摘要
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_FREE_KANA") & COMMA              ' 摘要カナ
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL") & COMMA              ' 出荷金額合計（定価）
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_SHIP_AMOUNT_SELL_PRICE_TOTAL") & COMMA              ' 出荷金額合計（再販価格）
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_SHIP_TAX_TOTAL") & COMMA              ' 出荷消費税額（税額）合計
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_SHIP_QUANT_TOTAL") & COMMA              ' 出荷数量（バラ）
            wksStr = wksStr & comFunc.CsvCol(Dr, "OL_SHIP_UNITQUANT_TOTAL")                ' 出荷数量（ケース）
            fp.WriteLine(wksStr)

        Catch alex As System.Exception
            Throw New System.Exception(alex.Message & vbNewLine & alex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Writes one C line from the OD_ detail columns of the given row; column order is the file
    ''' layout and the final field takes no trailing COMMA.
    ''' </summary>
    Private Sub makeC_Rec(ByRef Dr As DataRow, ByRef fp As StreamWriter)
        Dim wksStr As String

        Try
            wksStr = comFunc.Col2CsvCol("C") & COMMA                 ' Modestring
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_LINE_NO") & COMMA              ' 行番号
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_ADD_LINE_NO") & COMMA              ' 追加行番号
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_MINOR_CATEG") & COMMA              ' 伝票種別小分類
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_DETAIL_CATEG") & COMMA              ' 伝票種別細分類
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_SCHEDUL_DATE") & COMMA       ' スケジュール日
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_DEADLINE_DATE") & COMMA       ' アクションデッドライン日
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_CENTER_DELV_CD") & COMMA              ' センター納品コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_MAKER_CD") & COMMA              ' メーカーコード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_GTIN") & COMMA              ' GTIN
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_ORDER_ITEM_CD") & COMMA              ' 発注商品コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_SUPP_ITEM_CD") & COMMA              ' 供給者商品コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_ITEM_CD_TYPE") & COMMA              ' 商品コード種別
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_ITEM_NAME") & COMMA              ' 商品名
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_ITEM_KANA") & COMMA              ' 商品名カナ
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_ITEM_SPEC") & COMMA              ' 規格
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_ITEM_SPEC_KANA") & COMMA              ' 規格カナ
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_COLOR_CD") & COMMA              ' 色コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_COLOR_NAME") & COMMA              ' 色名
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_COLOR_KANA") & COMMA              ' 色名カナ
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_SIZE_CD") & COMMA              ' サイズコード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_SIZE_NAME") & COMMA              ' サイズ名
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_SIZE_KANA") & COMMA              ' サイズカナ
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_SHIP_ORIGNL_PRICE") & COMMA              ' 出荷単価（定価）
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_SHIP_AMOUNT_ORIGNL_PRICE") & COMMA              ' 出荷金額（定価）
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_SHIP_SELL_PRICE") & COMMA              ' 出荷単価（再販価格）
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_SHIP_AMOUNT_SELL_PRICE") & COMMA              ' 出荷金額（再販価格）
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_SHIP_ITEM_TAX") & COMMA              ' 商品別消費税額（税額）
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_ORDER_QUANT") & COMMA              ' 発注数量
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_ORDER_UNIT") & COMMA              ' 発注数量単位
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_ORDER_UNIT_QUANT") & COMMA              ' 発注単位数量値
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_ORDER_UNIT_CD") & COMMA              ' 発注単位区分コード
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_ORDER_UNIT_PACKAGE") & COMMA              ' 発注荷姿入数
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_SHIP_QUANT") & COMMA              ' 出荷数量（バラ）
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_SHIP_UNIT_QUANT") & COMMA              ' 出荷数量（ケース）
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_STOCKOUT_QUANT") & COMMA              ' 欠品数量（バラ）
            wksStr = wksStr & comFunc.CsvCol(Dr, "OD_STOCKOUT_UNIT_QUANT") & COMMA              ' 欠品数量（ケース）
            fp.WriteLine(wksStr)

        Catch alex As System.Exception
            Throw New System.Exception(alex.Message & vbNewLine & alex.StackTrace)
        End Try
    End Sub


End Class
