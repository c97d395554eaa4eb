' Defines the column layouts of the credit-sale header and detail DataTables, then fills those
' tables, along with the acceptance, return and shipment tables, from the database.
' GetCreditSaleData runs a fixed sequence of SELECT statements. It passes each one to DataRead
' together with the class-level table to fill, and stops at the first failure with a
' table-specific message in ERRMSG. DataRead copies each reader row into the target table by
' column position, so a table's columns must already be defined in the same order as the columns
' its SELECT returns. The tables, ERRMSG, ERRCODE, info and dbCtl are class-level members shared
' across the partial class.
Imports System.Windows.Forms
Imports TelteVik
Imports GarleDex
Imports SelsaRex

Partial Public Class CreateCreditSaleData

#Region "プロパティ"

#End Region

#Region "各種テーブル(出荷リスト・確定リスト・返品リスト・請求リスト)作成"
    ''' <summary>
    ''' 受領売掛リストテーブル作成
    ''' </summary>
    Private Sub CreateCreditSaleListTable()

        ' Columns are added in the order DataRead relies on: the i-th column here receives the
        ' i-th column of the credit-sale list SELECT. Inserting, removing or reordering a column
        ' therefore needs the same change in that query. Calling this method twice on the same
        ' clTbl fails, because a DataTable rejects duplicate column names.
        clTbl.Columns.Add("CL_INDEX", GetType(System.String))
        clTbl.Columns.Add("CL_CHAIN_CD", GetType(System.String))
        clTbl.Columns.Add("CL_PAYER_CD", GetType(System.String))
        clTbl.Columns.Add("CL_PAYER_GLN", GetType(System.String))
        clTbl.Columns.Add("CL_BUYER_CD", GetType(System.String))
        clTbl.Columns.Add("CL_BUYER_GLN", GetType(System.String))
        clTbl.Columns.Add("CL_BUYER_NAME", GetType(System.String))
        clTbl.Columns.Add("CL_BUYER_KANA", GetType(System.String))
        clTbl.Columns.Add("CL_TRADE_NUMBER", GetType(System.String))
        clTbl.Columns.Add("CL_ADD_TRADE_NUMBER", GetType(System.String))
        clTbl.Columns.Add("CL_DIRCT_DELV_CD", GetType(System.String))
        clTbl.Columns.Add("CL_DIRCT_DELV_GLN", GetType(System.String))
        clTbl.Columns.Add("CL_DIRCT_DELV_NAME", GetType(System.String))
        clTbl.Columns.Add("CL_DIRCT_DELV_KANA", GetType(System.String))
        clTbl.Columns.Add("CL_FINL_DELV_CD", GetType(System.String))
        clTbl.Columns.Add("CL_FINL_DELV_GLN", GetType(System.String))
        clTbl.Columns.Add("CL_FINL_DELV_NAME", GetType(System.String))
        clTbl.Columns.Add("CL_FINL_DELV_KANA", GetType(System.String))
        clTbl.Columns.Add("CL_SHIPLOC_CD", GetType(System.String))
        clTbl.Columns.Add("CL_SHIPLOC_GLN", GetType(System.String))
        clTbl.Columns.Add("CL_SHIPLOC_KANA", GetType(System.String))
        clTbl.Columns.Add("CL_DISP_SPACE_CD", GetType(System.String))
        clTbl.Columns.Add("CL_DISP_SPACE_NAME", GetType(System.String))
        clTbl.Columns.Add("CL_DISP_SPACE_KANA", GetType(System.String))
        clTbl.Columns.Add("CL_CLAIM_CD", GetType(System.String))
        clTbl.Columns.Add("CL_CLAIM_GLN", GetType(System.String))
        clTbl.Columns.Add("CL_CLAIM_NAME", GetType(System.String))
        clTbl.Columns.Add("CL_CLAIM_KANA", GetType(System.String))
        clTbl.Columns.Add("CL_SELLER_CD", GetType(System.String))
        clTbl.Columns.Add("CL_SELLER_GLN", GetType(System.String))
        clTbl.Columns.Add("CL_SELLER_NAME", GetType(System.String))
        clTbl.Columns.Add("CL_SELLER_KANA", GetType(System.String))
        clTbl.Columns.Add("CL_SELLER_BRANCH", GetType(System.String))
        clTbl.Columns.Add("CL_SHIP_CD", GetType(System.String))
        clTbl.Columns.Add("CL_SHIPFROM_CD", GetType(System.String))
        clTbl.Columns.Add("CL_RECV_MAKER_CD", GetType(System.String))
        clTbl.Columns.Add("CL_DELV_SHIP_NUMBER", GetType(System.String))
        clTbl.Columns.Add("CL_ROUTE_CD", GetType(System.String))
        clTbl.Columns.Add("CL_DELV_SERVICE_CD", GetType(System.String))
        clTbl.Columns.Add("CL_STOCK_TRANS_CD", GetType(System.String))
        clTbl.Columns.Add("CL_DELV_CD", GetType(System.String))
        clTbl.Columns.Add("CL_MAJOR_CATEG", GetType(System.String))
        clTbl.Columns.Add("CL_SUB_MAJOR_CATEG", GetType(System.String))
        ' CL_ORDER_DATE through CL_CAMPAIGN_END_DATE are Int32 columns, not DateTime, so the query
        ' must supply values that convert to Int32 when DataRead assigns them. The DateTime
        ' columns come near the end of the layout.
        clTbl.Columns.Add("CL_ORDER_DATE", GetType(System.Int32))
        clTbl.Columns.Add("CL_DIRCT_DELV_DATE", GetType(System.Int32))
        clTbl.Columns.Add("CL_FINL_DELV_DATE", GetType(System.Int32))
        clTbl.Columns.Add("CL_CORRECT_DIRCT_DELV_DATE", GetType(System.Int32))
        clTbl.Columns.Add("CL_CORRECT_FINL_DELV_DATE", GetType(System.Int32))
        clTbl.Columns.Add("CL_TRANS_OWNERSHIP_DATE", GetType(System.Int32))
        clTbl.Columns.Add("CL_CAMPAIGN_START_DATE", GetType(System.Int32))
        clTbl.Columns.Add("CL_CAMPAIGN_END_DATE", GetType(System.Int32))
        clTbl.Columns.Add("CL_GOODS_CATEG_CD", GetType(System.String))
        clTbl.Columns.Add("CL_ORDER_CATEG_CD", GetType(System.String))
        clTbl.Columns.Add("CL_SHIP_NOTIFI_REQ_CD", GetType(System.String))
        clTbl.Columns.Add("CL_EOS_CD", GetType(System.String))
        clTbl.Columns.Add("CL_PB_CD", GetType(System.String))
        clTbl.Columns.Add("CL_TEMPERATURE_CD", GetType(System.String))
        clTbl.Columns.Add("CL_LIQUOR_CD", GetType(System.String))
        clTbl.Columns.Add("CL_TRADETYPE_CD", GetType(System.String))
        clTbl.Columns.Add("CL_PAPERLESS_CD", GetType(System.String))
        clTbl.Columns.Add("CL_FREE", GetType(System.String))
        clTbl.Columns.Add("CL_FREE_KANA", GetType(System.String))
        ' Each price, tax and quantity measure has four header totals: shipment, acceptance,
        ' return and invoice. The detail table keeps only the shipment, acceptance and return
        ' variants per line.
        clTbl.Columns.Add("CL_ORIGNLPRICE_TOTAL_SHIP", GetType(System.Decimal))
        clTbl.Columns.Add("CL_ORIGNLPRICE_TOTAL_ACCEPT", GetType(System.Decimal))
        clTbl.Columns.Add("CL_ORIGNLPRICE_TOTAL_RETURN", GetType(System.Decimal))
        clTbl.Columns.Add("CL_ORIGNLPRICE_TOTAL_INVOICE", GetType(System.Decimal))
        clTbl.Columns.Add("CL_SELLPRICE_TOTAL_SHIP", GetType(System.Decimal))
        clTbl.Columns.Add("CL_SELLPRICE_TOTAL_ACCEPT", GetType(System.Decimal))
        clTbl.Columns.Add("CL_SELLPRICE_TOTAL_RETURN", GetType(System.Decimal))
        clTbl.Columns.Add("CL_SELLPRICE_TOTAL_INVOICE", GetType(System.Decimal))
        clTbl.Columns.Add("CL_TAX_TOTAL_SHIP", GetType(System.Decimal))
        clTbl.Columns.Add("CL_TAX_TOTAL_ACCEPT", GetType(System.Decimal))
        clTbl.Columns.Add("CL_TAX_TOTAL_RETURN", GetType(System.Decimal))
        clTbl.Columns.Add("CL_TAX_TOTAL_INVOICE", GetType(System.Decimal))
        clTbl.Columns.Add("CL_QUANT_TOTAL_SHIP", GetType(System.Decimal))
        clTbl.Columns.Add("CL_QUANT_TOTAL_ACCEPT", GetType(System.Decimal))
        clTbl.Columns.Add("CL_QUANT_TOTAL_RETURN", GetType(System.Decimal))
        clTbl.Columns.Add("CL_QUANT_TOTAL_INVOICE", GetType(System.Decimal))
        clTbl.Columns.Add("CL_ORDERUNIT_QUANT_TOTAL_SHIP", GetType(System.Decimal))
        clTbl.Columns.Add("CL_ORDERUNIT_QUANT_TOTAL_ACCEPT", GetType(System.Decimal))
        clTbl.Columns.Add("CL_ORDERUNIT_QUANT_TOTAL_RETURN", GetType(System.Decimal))
        clTbl.Columns.Add("CL_ORDERUNIT_QUANT_TOTAL_INVOICE", GetType(System.Decimal))
        clTbl.Columns.Add("CL_CLAIM_SIGN", GetType(System.String))
        clTbl.Columns.Add("CL_ISSUE_CD", GetType(System.String))
        clTbl.Columns.Add("CL_SEQUENTIAL", GetType(System.Int32))
        clTbl.Columns.Add("CL_CLAIM_TYPE", GetType(System.String))
        clTbl.Columns.Add("CL_UNPAID_CA_TYPE", GetType(System.String))
        clTbl.Columns.Add("CL_PAY_CONTENTS", GetType(System.String))
        clTbl.Columns.Add("CL_TAXTYPE_CD", GetType(System.String))
        ' The tax rate is a Decimal column, like the totals, so rates and amounts are held without
        ' floating-point rounding.
        clTbl.Columns.Add("CL_TAX_RATE", GetType(System.Decimal))
        clTbl.Columns.Add("CL_ONLINE_TYPE", GetType(System.String))
        clTbl.Columns.Add("CL_STATUS", GetType(System.String))
        clTbl.Columns.Add("CL_FIX_TARGET", GetType(System.String))
        clTbl.Columns.Add("CL_EXTRA_TEXT1", GetType(System.String))
        clTbl.Columns.Add("CL_EXTRA_TEXT2", GetType(System.String))
        clTbl.Columns.Add("CL_EXTRA_TEXT3", GetType(System.String))
        clTbl.Columns.Add("CL_EXTRA_TEXT4", GetType(System.String))
        clTbl.Columns.Add("CL_EXTRA_TEXT5", GetType(System.String))
        clTbl.Columns.Add("CL_EXTRA_NUM1", GetType(System.Decimal))
        clTbl.Columns.Add("CL_EXTRA_NUM2", GetType(System.Decimal))
        clTbl.Columns.Add("CL_EXTRA_NUM3", GetType(System.Decimal))
        clTbl.Columns.Add("CL_EXTRA_NUM4", GetType(System.Decimal))
        clTbl.Columns.Add("CL_EXTRA_NUM5", GetType(System.Decimal))
        ' From here to the end the columns are DateTime, so the query must return date/time values
        ' or DBNull for them.
        clTbl.Columns.Add("CL_EXTRA_DATE1", GetType(System.DateTime))
        clTbl.Columns.Add("CL_EXTRA_DATE2", GetType(System.DateTime))
        clTbl.Columns.Add("CL_CLAIMLIST_DATE", GetType(System.DateTime))
        clTbl.Columns.Add("CL_CLAIMFIXED_DATE", GetType(System.DateTime))
        clTbl.Columns.Add("CL_TRANS_DATE", GetType(System.DateTime))
        clTbl.Columns.Add("CL_UP_DATE", GetType(System.DateTime))
        clTbl.Columns.Add("CL_ADD_DATE", GetType(System.DateTime))

    End Sub

    ''' <summary>
    ''' 受領売掛明細テーブル作成
    ''' </summary>
    Private Sub CreateCreditSaleDetailsTable()

        ' The detail table follows the same positional rule as the list table. The detail SELECT
        ' must return its columns in exactly this order and at least this many, or DataRead throws
        ' internally and reports error 9000.
        cdTbl.Columns.Add("CD_INDEX", GetType(System.String))
        cdTbl.Columns.Add("CD_CHAIN_CD", GetType(System.String))
        cdTbl.Columns.Add("CD_TRADE_NUMBER", GetType(System.String))
        ' CD_LINE_NO is a String column, so sorting or comparing it inside the DataTable is
        ' textual; for example, "10" orders before "9".
        cdTbl.Columns.Add("CD_LINE_NO", GetType(System.String))
        cdTbl.Columns.Add("CD_PAYER_CD", GetType(System.String))
        cdTbl.Columns.Add("CD_BUYER_CD", GetType(System.String))
        cdTbl.Columns.Add("CD_FINL_DELV_CD", GetType(System.String))
        cdTbl.Columns.Add("CD_CLAIM_CD", GetType(System.String))
        cdTbl.Columns.Add("CD_SELLER_CD", GetType(System.String))
        ' CD_TRANS_OWNERSHIP_DATE and CD_SCHEDUL_DATE are Int32 like the header dates, whereas
        ' CD_DEADLINE_DATE is a String column. Code comparing these dates must treat that one
        ' differently.
        cdTbl.Columns.Add("CD_TRANS_OWNERSHIP_DATE", GetType(System.Int32))
        cdTbl.Columns.Add("CD_ADD_LINE_NO", GetType(System.String))
        cdTbl.Columns.Add("CD_MINOR_CATEG", GetType(System.String))
        cdTbl.Columns.Add("CD_DETAIL_CATEG", GetType(System.String))
        cdTbl.Columns.Add("CD_SCHEDUL_DATE", GetType(System.Int32))
        cdTbl.Columns.Add("CD_DEADLINE_DATE", GetType(System.String))
        cdTbl.Columns.Add("CD_CENTER_DELV_CD", GetType(System.String))
        cdTbl.Columns.Add("CD_MAKER_CD", GetType(System.String))
        cdTbl.Columns.Add("CD_GTIN", GetType(System.String))
        cdTbl.Columns.Add("CD_ORDER_ITEM_CD", GetType(System.String))
        cdTbl.Columns.Add("CD_SUPP_ITEM_CD", GetType(System.String))
        cdTbl.Columns.Add("CD_ITEM_CD_TYPE", GetType(System.String))
        cdTbl.Columns.Add("CD_ITEM_NAME", GetType(System.String))
        cdTbl.Columns.Add("CD_ITEM_KANA", GetType(System.String))
        cdTbl.Columns.Add("CD_ITEM_SPEC", GetType(System.String))
        cdTbl.Columns.Add("CD_ITEM_SPEC_KANA", GetType(System.String))
        cdTbl.Columns.Add("CD_COLOR_CD", GetType(System.String))
        cdTbl.Columns.Add("CD_COLOR_NAME", GetType(System.String))
        cdTbl.Columns.Add("CD_COLOR_KANA", GetType(System.String))
        cdTbl.Columns.Add("CD_SIZE_CD", GetType(System.String))
        cdTbl.Columns.Add("CD_SIZE_NAME", GetType(System.String))
        cdTbl.Columns.Add("CD_SIZE_KANA", GetType(System.String))
        ' Prices come in ship, accept and return variants, each with a per-unit column and an
        ' amount column, followed by a tax column per stage.
        cdTbl.Columns.Add("CD_ORIGNL_PRICE_SHIP", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_ORIGNL_PRICE_ACCEPT", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_ORIGNL_PRICE_RETURN", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_AMOUNT_ORIGNL_PRICE_SHIP", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_AMOUNT_ORIGNL_PRICE_ACCEPT", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_AMOUNT_ORIGNL_PRICE_RETURN", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_SELL_PRICE_SHIP", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_SELL_PRICE_ACCEPT", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_SELL_PRICE_RETURN", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_AMOUNT_SELL_PRICE_SHIP", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_AMOUNT_SELL_PRICE_ACCEPT", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_AMOUNT_SELL_PRICE_RETURN", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_ITEM_TAX_SHIP", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_ITEM_TAX_ACCEPT", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_ITEM_TAX_RETURN", GetType(System.Decimal))
        ' Order, ship, accept and return quantities are Decimal, so fractional quantities survive
        ' the copy unchanged.
        cdTbl.Columns.Add("CD_ORDER_QUANT", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_ORDER_UNIT", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_ORDER_UNIT_QUANT", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_ORDER_UNIT_CD", GetType(System.String))
        cdTbl.Columns.Add("CD_ORDER_UNIT_PACKAGE", GetType(System.String))
        cdTbl.Columns.Add("CD_SHIP_QUANT", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_SHIP_UNIT_QUANT", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_ACCEPT_QUANT", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_ACCEPT_UNIT_QUANT", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_RETURN_QUANT", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_CORRECT_REASON_CD", GetType(System.String))
        cdTbl.Columns.Add("CD_EXTRA_TEXT1", GetType(System.String))
        cdTbl.Columns.Add("CD_EXTRA_TEXT2", GetType(System.String))
        cdTbl.Columns.Add("CD_EXTRA_TEXT3", GetType(System.String))
        cdTbl.Columns.Add("CD_EXTRA_TEXT4", GetType(System.String))
        cdTbl.Columns.Add("CD_EXTRA_TEXT5", GetType(System.String))
        cdTbl.Columns.Add("CD_EXTRA_NUM1", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_EXTRA_NUM2", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_EXTRA_NUM3", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_EXTRA_NUM4", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_EXTRA_NUM5", GetType(System.Decimal))
        cdTbl.Columns.Add("CD_EXTRA_DATE1", GetType(System.DateTime))
        cdTbl.Columns.Add("CD_EXTRA_DATE2", GetType(System.DateTime))
        cdTbl.Columns.Add("CD_ADD_DATE", GetType(System.DateTime))

    End Sub

#End Region

#Region "売掛元データ取得処理"
    ''' <summary>
    ''' 売掛元データを取得する
    ''' </summary>
    Private Function GetCreditSaleData() As Boolean
        ' A failing DataRead returns False and is reported through ERRMSG. Anything thrown outside
        ' DataRead, such as while building a SQL string, in KeepSessionChainRows or reading info,
        ' reaches the Catch below and is rethrown.
        Try
            ' Only mode 0 reads the acceptance and return tables. In any other mode, alTbl, adTbl,
            ' rlTbl and rdTbl are not touched here and loading starts with the shipment tables.
            If info.CREDITSALE_MODE = 0 Then
                '受領リストデータ取得
                If Not DataRead(GetSelectSqlByAcceptList(), alTbl) Then
                    ' This overwrites any message DataRead set, so the caller learns which table
                    ' failed. ERRCODE is 9000 only when DataRead failed with an exception, and is
                    ' left as it was when OpenReader returned False.
                    ERRMSG = "受領ヘッダデータ取得エラー"
                    Return False
                End If
                '受領明細データ取得
                If Not DataRead(GetSelectSqlByAcceptDetails(), adTbl) Then
                    ERRMSG = "受領明細データ取得エラー"
                    Return False
                End If
                '返品リストデータ取得
                If Not DataRead(GetSelectSqlByReturntList(), rlTbl) Then
                    ERRMSG = "返品ヘッダデータ取得エラー"
                    Return False
                End If
                ' KeepSessionChainRows is applied right after loading the return header, the
                ' return detail and the shipment header tables, each with its own chain-code
                ' column name. The acceptance tables, the shipment detail table and the
                ' credit-sale tables are not passed to it.
                KeepSessionChainRows(rlTbl, "RL_CHAIN_CD")
                '返品明細データ取得
                If Not DataRead(GetSelectSqlByReturnDetails(), rdTbl) Then
                    ERRMSG = "返品明細データ取得エラー"
                    Return False
                End If
                KeepSessionChainRows(rdTbl, "RD_CHAIN_CD")
            End If

            '出荷リストの取引番号にて抽出した受領データの出荷リストデータ取得
            If Not DataRead(GetSelectSqlByOrderShipList(), olTbl) Then
                ERRMSG = "出荷ヘッダデータ取得エラー"
                Return False
            End If
            KeepSessionChainRows(olTbl, "OL_CHAIN_CD")
            '出荷明細データ取得
            If Not DataRead(GetSelectSqlByOrderShipDetails(), odTbl) Then
                ERRMSG = "出荷明細データ取得エラー"
                Return False
            End If
            '売掛リストデータ取得
            If Not DataRead(GetSelectSqlByCreditSaleList(), clTbl) Then
                ERRMSG = "売掛ヘッダデータ取得エラー"
                Return False
            End If
            '売掛明細データ取得
            If Not DataRead(GetSelectSqlByCreditSaleDetails(), cdTbl) Then
                ERRMSG = "売掛明細データ取得エラー"
                Return False
            End If
            ' Reached only when every read of the chosen mode succeeded: eight reads in mode 0,
            ' four otherwise.
            Return True

        Catch ex As Exception
            ' The new exception carries a fixed prefix with the original message on the next line;
            ' the original exception is not attached as InnerException.
            Throw New Exception("売掛元データ取得処理エラー" & vbNewLine & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' データ取得処理
    ''' </summary>
    Private Function DataRead(ByVal selectSql As String, ByVal tbl As DataTable) As Boolean
        ' Rows are appended and tbl is never cleared here, so reading into a table that already
        ' holds rows adds to them.
        Try
            ' OpenReader receives dbCtl.p_oleRdr as its reader argument, and the loop then reads
            ' from that same field. Each call from GetCreditSaleData therefore reuses that reader
            ' and relies on the Finally below to close it before the next SELECT.
            If dbCtl.OpenReader(dbCtl.p_oleRdr, selectSql) Then
                While dbCtl.p_oleRdr.Read
                    Dim row As DataRow = tbl.NewRow

                    ' Values are matched by ordinal, not by name: reader column i goes to table
                    ' column i. For example, the third value of the credit-sale list SELECT lands
                    ' in CL_PAYER_CD whatever the query calls it. Reader columns beyond
                    ' tbl.Columns.Count are ignored, while too few make GetValue throw.
                    For i As Integer = 0 To tbl.Columns.Count - 1
                        ' A database NULL arrives as DBNull.Value and is stored as such. A value
                        ' the column's type cannot accept throws and is handled by the Catch.
                        row(i) = dbCtl.p_oleRdr.GetValue(i)
                    Next
                    ' Each row is added as soon as it is filled, so if a later row throws, the
                    ' rows already added stay in tbl even though False is returned.
                    tbl.Rows.Add(row)
                End While
            Else
                ' DataRead sets no error fields on this path and leaves tbl unchanged; the caller
                ' supplies the message.
                Return False
            End If

            Return True

            'リーダーが取得したデータテーブルの型と、定義したデータテーブルの型が
            'マッチしない場合は、次の例外キャッチでエラーをハンドルする
        Catch ex As Exception
            ' This code is set for any exception during the read, including a type mismatch, a
            ' too-short column list or a reader failure partway through the loop.
            ERRCODE = 9000
            ERRMSG = "売掛対象データ取得エラー" & vbNewLine & ex.Message

            Return False
        Finally
            ' The Finally runs on success, on the False path and after an exception, so the reader
            ' is closed before the next SELECT is opened.
            If dbCtl.p_oleRdr.IsClosed = False Then
                dbCtl.p_oleRdr.Close()
            End If

        End Try
    End Function
#End Region

End Class
