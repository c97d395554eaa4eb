' Builds credit-sale records from shipment data held in DataTables: an olTbl row becomes a header
' row in clTbl, and odView rows become detail rows in cdTbl. SetDataByOrderShipList first stores
' the ownership-transfer date and the invoice totals for one olTbl row in class fields.
' SetTranOrderShipList then copies that row into a new header using those fields, and
' SetTranOrderShipDetails adds or refreshes detail rows under the same creditIndex. Header and
' details share creditIndex and transOwnershipDate, so neither may change while one header and its
' details are being built. Each method rethrows any failure as a plain Exception carrying the
' inner message.
Option Explicit On

Imports TelteVik.clsDBctll
Imports WeldeVio.clsCommon
Imports GarleDex.clsSCREENctl

Partial Public Class CreateCreditSaleData


#Region "出荷新規処理"
    ''' <summary>
    ''' 出荷新規ヘッダレコードを作成する
    ''' </summary>
    Private Sub SetTranOrderShipList(ByVal i As Integer)

        ' The header is assembled from olTbl row i plus class fields: creditIndex keys it, and
        ' transOwnershipDate and the five invoice totals are read as last stored. If
        ' SetDataByOrderShipList(i) has not run for this same row, the header takes the date and
        ' totals left by an earlier row.
        Try
            ' NewRow returns a detached row. If any assignment throws before Rows.Add, clTbl is
            ' left unchanged.
            Dim clRow As DataRow = clTbl.NewRow
            ' The update branch of SetTranOrderShipDetails filters cdTbl on this same value, so a
            ' detail can be refreshed only while creditIndex still holds the index its header was
            ' created with.
            clRow("CL_INDEX") = creditIndex
            ' Every olTbl.Rows(i) read indexes the table afresh. i must lie between 0 and
            ' Rows.Count - 1, otherwise the first read throws and nothing is added. Values, DBNull
            ' included, are copied across as stored, except for the columns set below from fields
            ' or constants.
            clRow("CL_CHAIN_CD") = olTbl.Rows(i)("OL_CHAIN_CD")
            clRow("CL_PAYER_CD") = olTbl.Rows(i)("OL_PAYER_CD")
            clRow("CL_PAYER_GLN") = olTbl.Rows(i)("OL_PAYER_GLN")
            clRow("CL_BUYER_CD") = olTbl.Rows(i)("OL_BUYER_CD")
            clRow("CL_BUYER_GLN") = olTbl.Rows(i)("OL_BUYER_GLN")
            clRow("CL_BUYER_NAME") = olTbl.Rows(i)("OL_BUYER_NAME")
            clRow("CL_BUYER_KANA") = olTbl.Rows(i)("OL_BUYER_KANA")
            clRow("CL_TRADE_NUMBER") = olTbl.Rows(i)("OL_TRADE_NUMBER")
            clRow("CL_ADD_TRADE_NUMBER") = olTbl.Rows(i)("OL_ADD_TRADE_NUMBER")
            clRow("CL_DIRCT_DELV_CD") = olTbl.Rows(i)("OL_DIRCT_DELV_CD")
            clRow("CL_DIRCT_DELV_GLN") = olTbl.Rows(i)("OL_DIRCT_DELV_GLN")
            clRow("CL_DIRCT_DELV_NAME") = olTbl.Rows(i)("OL_DIRCT_DELV_NAME")
            clRow("CL_DIRCT_DELV_KANA") = olTbl.Rows(i)("OL_DIRCT_DELV_KANA")
            clRow("CL_FINL_DELV_CD") = olTbl.Rows(i)("OL_FINL_DELV_CD")
            clRow("CL_FINL_DELV_GLN") = olTbl.Rows(i)("OL_FINL_DELV_GLN")
            clRow("CL_FINL_DELV_NAME") = olTbl.Rows(i)("OL_FINL_DELV_NAME")
            clRow("CL_FINL_DELV_KANA") = olTbl.Rows(i)("OL_FINL_DELV_KANA")
            clRow("CL_SHIPLOC_CD") = olTbl.Rows(i)("OL_SHIPLOC_CD")
            clRow("CL_SHIPLOC_GLN") = olTbl.Rows(i)("OL_SHIPLOC_GLN")
            clRow("CL_SHIPLOC_KANA") = olTbl.Rows(i)("OL_SHIPLOC_KANA")
            clRow("CL_DISP_SPACE_CD") = olTbl.Rows(i)("OL_DISP_SPACE_CD")
            clRow("CL_DISP_SPACE_NAME") = olTbl.Rows(i)("OL_DISP_SPACE_NAME")
            clRow("CL_DISP_SPACE_KANA") = olTbl.Rows(i)("OL_DISP_SPACE_KANA")
            clRow("CL_CLAIM_CD") = olTbl.Rows(i)("OL_CLAIM_CD")
            clRow("CL_CLAIM_GLN") = olTbl.Rows(i)("OL_CLAIM_GLN")
            clRow("CL_CLAIM_NAME") = olTbl.Rows(i)("OL_CLAIM_NAME")
            clRow("CL_CLAIM_KANA") = olTbl.Rows(i)("OL_CLAIM_KANA")
            clRow("CL_SELLER_CD") = olTbl.Rows(i)("OL_SELLER_CD")
            clRow("CL_SELLER_GLN") = olTbl.Rows(i)("OL_SELLER_GLN")
            clRow("CL_SELLER_NAME") = olTbl.Rows(i)("OL_SELLER_NAME")
            clRow("CL_SELLER_KANA") = olTbl.Rows(i)("OL_SELLER_KANA")
            clRow("CL_SELLER_BRANCH") = olTbl.Rows(i)("OL_SELLER_BRANCH")
            clRow("CL_SHIP_CD") = olTbl.Rows(i)("OL_SHIP_CD")
            clRow("CL_SHIPFROM_CD") = olTbl.Rows(i)("OL_SHIPFROM_CD")
            clRow("CL_RECV_MAKER_CD") = olTbl.Rows(i)("OL_RECV_MAKER_CD")
            clRow("CL_DELV_SHIP_NUMBER") = olTbl.Rows(i)("OL_DELV_SHIP_NUMBER")
            clRow("CL_ROUTE_CD") = olTbl.Rows(i)("OL_ROUTE_CD")
            clRow("CL_DELV_SERVICE_CD") = olTbl.Rows(i)("OL_DELV_SERVICE_CD")
            clRow("CL_STOCK_TRANS_CD") = olTbl.Rows(i)("OL_STOCK_TRANS_CD")
            clRow("CL_DELV_CD") = olTbl.Rows(i)("OL_DELV_CD")
            clRow("CL_MAJOR_CATEG") = olTbl.Rows(i)("OL_MAJOR_CATEG")
            clRow("CL_SUB_MAJOR_CATEG") = olTbl.Rows(i)("OL_SUB_MAJOR_CATEG")
            clRow("CL_ORDER_DATE") = olTbl.Rows(i)("OL_ORDER_DATE")
            clRow("CL_DIRCT_DELV_DATE") = olTbl.Rows(i)("OL_DIRCT_DELV_DATE")
            clRow("CL_FINL_DELV_DATE") = olTbl.Rows(i)("OL_FINL_DELV_DATE")
            clRow("CL_CORRECT_DIRCT_DELV_DATE") = olTbl.Rows(i)("OL_CORRECT_DIRCT_DELV_DATE")
            ' This shares the same transOwnershipDate as the detail rows created for this header.
            clRow("CL_TRANS_OWNERSHIP_DATE") = transOwnershipDate
            clRow("CL_CAMPAIGN_START_DATE") = olTbl.Rows(i)("OL_CAMPAIGN_START_DATE")
            clRow("CL_CAMPAIGN_END_DATE") = olTbl.Rows(i)("OL_CAMPAIGN_END_DATE")
            clRow("CL_GOODS_CATEG_CD") = olTbl.Rows(i)("OL_GOODS_CATEG_CD")
            clRow("CL_ORDER_CATEG_CD") = olTbl.Rows(i)("OL_ORDER_CATEG_CD")
            clRow("CL_SHIP_NOTIFI_REQ_CD") = olTbl.Rows(i)("OL_SHIP_NOTIFI_REQ_CD")
            clRow("CL_EOS_CD") = olTbl.Rows(i)("OL_EOS_CD")
            clRow("CL_PB_CD") = olTbl.Rows(i)("OL_PB_CD")
            clRow("CL_TEMPERATURE_CD") = olTbl.Rows(i)("OL_TEMPERATURE_CD")
            clRow("CL_LIQUOR_CD") = olTbl.Rows(i)("OL_LIQUOR_CD")
            clRow("CL_TRADETYPE_CD") = olTbl.Rows(i)("OL_TRADETYPE_CD")
            clRow("CL_PAPERLESS_CD") = olTbl.Rows(i)("OL_PAPERLESS_CD")
            clRow("CL_FREE") = olTbl.Rows(i)("OL_FREE")
            ' The source and target names differ here: OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL feeds
            ' CL_ORIGNLPRICE_TOTAL_SHIP. The ship totals are copied without a cast, while the
            ' invoice totals went through CInt, so in a non-zero mode the two can differ when the
            ' source holds a fraction.
            clRow("CL_ORIGNLPRICE_TOTAL_SHIP") = olTbl.Rows(i)("OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL")
            ' A new header starts with accept and return totals at zero. Only the ship totals come
            ' from the shipment.
            clRow("CL_ORIGNLPRICE_TOTAL_ACCEPT") = 0
            clRow("CL_ORIGNLPRICE_TOTAL_RETURN") = 0
            ' The invoice totals are whatever SetDataByOrderShipList last stored. In mode 0 they
            ' are all zero.
            clRow("CL_ORIGNLPRICE_TOTAL_INVOICE") = orignlPriceTotalInvoice
            clRow("CL_SELLPRICE_TOTAL_SHIP") = olTbl.Rows(i)("OL_SHIP_AMOUNT_SELL_PRICE_TOTAL")
            clRow("CL_SELLPRICE_TOTAL_ACCEPT") = 0
            clRow("CL_SELLPRICE_TOTAL_RETURN") = 0
            clRow("CL_SELLPRICE_TOTAL_INVOICE") = sellPriceTotalInvoice
            clRow("CL_TAX_TOTAL_SHIP") = olTbl.Rows(i)("OL_SHIP_TAX_TOTAL")
            clRow("CL_TAX_TOTAL_ACCEPT") = 0
            clRow("CL_TAX_TOTAL_RETURN") = 0
            clRow("CL_TAX_TOTAL_INVOICE") = taxTotalInvoice
            clRow("CL_QUANT_TOTAL_SHIP") = olTbl.Rows(i)("OL_SHIP_QUANT_TOTAL")
            clRow("CL_QUANT_TOTAL_ACCEPT") = 0
            clRow("CL_QUANT_TOTAL_RETURN") = 0
            clRow("CL_QUANT_TOTAL_INVOICE") = quantTotalInvoice
            clRow("CL_ORDERUNIT_QUANT_TOTAL_SHIP") = olTbl.Rows(i)("OL_SHIP_UNITQUANT_TOTAL")
            clRow("CL_ORDERUNIT_QUANT_TOTAL_ACCEPT") = 0
            clRow("CL_ORDERUNIT_QUANT_TOTAL_RETURN") = 0
            clRow("CL_ORDERUNIT_QUANT_TOTAL_INVOICE") = orderunitQuantTotalInvoice
            ' CL_CLAIM_SIGN, CL_PAY_CONTENTS and CL_ONLINE_TYPE take the same fixed values for
            ' every header made here, whatever the shipment row holds.
            clRow("CL_CLAIM_SIGN") = "+"
            clRow("CL_PAY_CONTENTS") = PAYCONTENTS
            clRow("CL_TAXTYPE_CD") = olTbl.Rows(i)("OL_TAXTYPE_CD")
            clRow("CL_TAX_RATE") = olTbl.Rows(i)("OL_TAX_RATE")
            clRow("CL_ONLINE_TYPE") = "0"
            ' The status is whatever GetStatusByOrderShip returns for the same row i with True
            ' passed, and it is stored unchanged.
            clRow("CL_STATUS") = GetStatusByOrderShip(i, True)
            ' Uses local machine time.
            clRow("CL_ADD_DATE") = Date.Now
            ' Rows.Add runs only after every column is set. If clTbl defines a key or unique
            ' constraint that this row breaks, Add throws and the catch below relabels that error.
            clTbl.Rows.Add(clRow)

        Catch ex As Exception
            ' Wraps the error with a header-stage label. Only the inner message is carried over.
            Throw New Exception("出荷新規ヘッダ処理エラー" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 出荷新規明細レコードを作成する
    ''' </summary>
    ''' <param name="mode">指定されたインデックスの明細が属するヘッダが新規の場合True 更新の場合False</param>
    Private Sub SetTranOrderShipDetails(ByVal mode As Boolean, ByVal i2 As Integer)
        ' When mode is True, a complete detail is built from odView position i2. When mode is
        ' False, only the seven ship-side price, amount, tax and quantity columns of a detail
        ' already in cdTbl are rewritten, and its accept, return and timestamp columns stay as
        ' they were. i2 is a position in odView's current sort and filter order, not an index into
        ' cdTbl.
        Try
            ' The row stays detached unless mode is True, so the update branch adds nothing to
            ' cdTbl.
            Dim cdRow As DataRow = cdTbl.NewRow
            If mode = True Then
                '新規レコードのみ作成
                cdRow("CD_INDEX") = creditIndex
                cdRow("CD_CHAIN_CD") = odView(i2)("OD_CHAIN_CD")
                cdRow("CD_TRADE_NUMBER") = odView(i2)("OD_TRADE_NUMBER")
                cdRow("CD_LINE_NO") = odView(i2)("OD_LINE_NO")
                cdRow("CD_PAYER_CD") = odView(i2)("OD_PAYER_CD")
                cdRow("CD_BUYER_CD") = odView(i2)("OD_BUYER_CD")
                cdRow("CD_FINL_DELV_CD") = odView(i2)("OD_FINL_DELV_CD")
                cdRow("CD_CLAIM_CD") = odView(i2)("OD_CLAIM_CD")
                cdRow("CD_SELLER_CD") = odView(i2)("OD_SELLER_CD")
                ' Only new details get the ownership date. The update branch leaves
                ' CD_TRANS_OWNERSHIP_DATE as first written, even if SetDataByOrderShipList has
                ' since computed another value.
                cdRow("CD_TRANS_OWNERSHIP_DATE") = transOwnershipDate
                cdRow("CD_ADD_LINE_NO") = odView(i2)("OD_ADD_LINE_NO")
                cdRow("CD_MINOR_CATEG") = odView(i2)("OD_MINOR_CATEG")
                cdRow("CD_DETAIL_CATEG") = odView(i2)("OD_DETAIL_CATEG")
                cdRow("CD_SCHEDUL_DATE") = odView(i2)("OD_SCHEDUL_DATE")
                cdRow("CD_DEADLINE_DATE") = odView(i2)("OD_DEADLINE_DATE")
                cdRow("CD_CENTER_DELV_CD") = odView(i2)("OD_CENTER_DELV_CD")
                cdRow("CD_MAKER_CD") = odView(i2)("OD_MAKER_CD")
                cdRow("CD_GTIN") = odView(i2)("OD_GTIN")
                cdRow("CD_ORDER_ITEM_CD") = odView(i2)("OD_ORDER_ITEM_CD")
                cdRow("CD_SUPP_ITEM_CD") = odView(i2)("OD_SUPP_ITEM_CD")
                cdRow("CD_ITEM_CD_TYPE") = odView(i2)("OD_ITEM_CD_TYPE")
                cdRow("CD_ITEM_NAME") = odView(i2)("OD_ITEM_NAME")
                cdRow("CD_ITEM_KANA") = odView(i2)("OD_ITEM_KANA")
                cdRow("CD_ITEM_SPEC") = odView(i2)("OD_ITEM_SPEC")
                cdRow("CD_ITEM_SPEC_KANA") = odView(i2)("OD_ITEM_SPEC_KANA")
                cdRow("CD_COLOR_CD") = odView(i2)("OD_COLOR_CD")
                cdRow("CD_COLOR_NAME") = odView(i2)("OD_COLOR_NAME")
                cdRow("CD_COLOR_KANA") = odView(i2)("OD_COLOR_KANA")
                cdRow("CD_SIZE_CD") = odView(i2)("OD_SIZE_CD")
                cdRow("CD_SIZE_NAME") = odView(i2)("OD_SIZE_NAME")
                cdRow("CD_SIZE_KANA") = odView(i2)("OD_SIZE_KANA")
                cdRow("CD_ORIGNL_PRICE_SHIP") = odView(i2)("OD_SHIP_ORIGNL_PRICE")
                ' All accept and return price, amount and tax columns start at 0. This matches the
                ' header, whose accept and return totals also start at 0.
                cdRow("CD_ORIGNL_PRICE_ACCEPT") = 0
                cdRow("CD_ORIGNL_PRICE_RETURN") = 0
                cdRow("CD_AMOUNT_ORIGNL_PRICE_SHIP") = odView(i2)("OD_SHIP_AMOUNT_ORIGNL_PRICE")
                cdRow("CD_AMOUNT_ORIGNL_PRICE_ACCEPT") = 0
                cdRow("CD_AMOUNT_ORIGNL_PRICE_RETURN") = 0
                cdRow("CD_SELL_PRICE_SHIP") = odView(i2)("OD_SHIP_SELL_PRICE")
                cdRow("CD_SELL_PRICE_ACCEPT") = 0
                cdRow("CD_SELL_PRICE_RETURN") = 0
                cdRow("CD_AMOUNT_SELL_PRICE_SHIP") = odView(i2)("OD_SHIP_AMOUNT_SELL_PRICE")
                cdRow("CD_AMOUNT_SELL_PRICE_ACCEPT") = 0
                cdRow("CD_AMOUNT_SELL_PRICE_RETURN") = 0
                cdRow("CD_ITEM_TAX_SHIP") = odView(i2)("OD_SHIP_ITEM_TAX")
                cdRow("CD_ITEM_TAX_ACCEPT") = 0
                cdRow("CD_ITEM_TAX_RETURN") = 0
                cdRow("CD_ORDER_QUANT") = odView(i2)("OD_ORDER_QUANT")
                cdRow("CD_ORDER_UNIT") = odView(i2)("OD_ORDER_UNIT")
                cdRow("CD_ORDER_UNIT_QUANT") = odView(i2)("OD_ORDER_UNIT_QUANT")
                cdRow("CD_ORDER_UNIT_CD") = odView(i2)("OD_ORDER_UNIT_CD")
                cdRow("CD_ORDER_UNIT_PACKAGE") = odView(i2)("OD_ORDER_UNIT_PACKAGE")
                cdRow("CD_SHIP_QUANT") = odView(i2)("OD_SHIP_QUANT")
                cdRow("CD_SHIP_UNIT_QUANT") = odView(i2)("OD_SHIP_UNIT_QUANT")
                ' The accept quantities start equal to the shipped quantities.
                cdRow("CD_ACCEPT_QUANT") = odView(i2)("OD_SHIP_QUANT")
                cdRow("CD_ACCEPT_UNIT_QUANT") = odView(i2)("OD_SHIP_UNIT_QUANT")
                cdRow("CD_RETURN_QUANT") = 0
                ' Now is read separately from the header's Date.Now, so a header and its details
                ' can carry slightly different add times.
                cdRow("CD_ADD_DATE") = Now
                cdTbl.Rows.Add(cdRow)
            Else
                '更新レコードのみ処理
                Dim findIndex As String = "CD_INDEX = '" & creditIndex & SAND
                findIndex = findIndex & " CD_CHAIN_CD = '" & odView(i2)("OD_CHAIN_CD") & SAND
                findIndex = findIndex & " CD_TRADE_NUMBER = '" & odView(i2)("OD_TRADE_NUMBER") & SAND
                findIndex = findIndex & " CD_LINE_NO = '" & odView(i2)("OD_LINE_NO") & "'"
                ' Select searches the current rows of cdTbl, including rows added earlier in this
                ' run that are not yet saved.
                Dim foundRows As DataRow() = cdTbl.Select(findIndex)

                ' Assumes the detail row is already in cdTbl when mode is False. With no match
                ' this index throws, and the error surfaces as the detail error message. With
                ' several matches only the first is updated.
                foundRows(0)("CD_ORIGNL_PRICE_SHIP") = odView(i2)("OD_SHIP_ORIGNL_PRICE")
                foundRows(0)("CD_AMOUNT_ORIGNL_PRICE_SHIP") = odView(i2)("OD_SHIP_AMOUNT_ORIGNL_PRICE")
                foundRows(0)("CD_SELL_PRICE_SHIP") = odView(i2)("OD_SHIP_SELL_PRICE")
                foundRows(0)("CD_AMOUNT_SELL_PRICE_SHIP") = odView(i2)("OD_SHIP_AMOUNT_SELL_PRICE")
                foundRows(0)("CD_ITEM_TAX_SHIP") = odView(i2)("OD_SHIP_ITEM_TAX")
                ' The ship quantities change here, but CD_ACCEPT_QUANT and CD_ACCEPT_UNIT_QUANT
                ' keep the values copied at creation. After a refresh they can therefore differ
                ' from the ship quantities.
                foundRows(0)("CD_SHIP_QUANT") = odView(i2)("OD_SHIP_QUANT")
                foundRows(0)("CD_SHIP_UNIT_QUANT") = odView(i2)("OD_SHIP_UNIT_QUANT")
            End If
        Catch ex As Exception
            ' Wraps the error with a detail-stage label. This also covers a missing row in the
            ' update branch.
            Throw New Exception("出荷新規明細処理エラー" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 反映ボタン押下時の出荷計データの処理
    ''' </summary>
    Private Sub SetDataByOrderShipList(ByVal i As Integer)
        ' Fills the class fields that the header and detail builders read: transOwnershipDate and
        ' the five invoice totals for olTbl row i. The fields are assigned one at a time. If a
        ' CInt fails partway, the fields already assigned keep their new values and the rest keep
        ' the previous row's values.
        Try
            ' OrElse must short-circuit here. Comparing a DBNull value with 0 would throw, so the
            ' null test has to decide first.
            If (IsDBNull(olTbl.Rows(i)("OL_TRANS_OWNERSHIP_DATE")) _
            OrElse olTbl.Rows(i)("OL_TRANS_OWNERSHIP_DATE") = 0) Then
                ' When no ownership-transfer date is set, or it is 0, the final delivery date is
                ' used. If that is also null, CInt throws.
                transOwnershipDate = CInt(olTbl.Rows(i)("OL_FINL_DELV_DATE"))
            Else
                ' Example: with OL_TRANS_OWNERSHIP_DATE null or 0 and OL_FINL_DELV_DATE holding
                ' 10, transOwnershipDate becomes 10. With the ownership date holding 12, it
                ' becomes 12 whatever the final delivery date is.
                transOwnershipDate = CInt(olTbl.Rows(i)("OL_TRANS_OWNERSHIP_DATE"))
            End If

            '出荷取込調整モードが非調整モードの時
            If info.CREDITSALE_MODE = 0 Then
                '合計金額系の項目はゼロとして、明細削除時に再計算可能な状態のみにしておく
                orignlPriceTotalInvoice = 0
                sellPriceTotalInvoice = 0
                taxTotalInvoice = 0
                quantTotalInvoice = 0
                orderunitQuantTotalInvoice = 0
            Else
                ' Any non-zero mode copies the shipment totals. CInt rounds halves to even, so
                ' 1234.5 becomes 1234 and 1235.5 becomes 1236. A value beyond the Int32 range
                ' throws OverflowException and DBNull throws InvalidCastException, and both are
                ' rewrapped below.
                orignlPriceTotalInvoice = CInt(olTbl.Rows(i)("OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL"))
                sellPriceTotalInvoice = CInt(olTbl.Rows(i)("OL_SHIP_AMOUNT_SELL_PRICE_TOTAL"))
                taxTotalInvoice = CInt(olTbl.Rows(i)("OL_SHIP_TAX_TOTAL"))
                quantTotalInvoice = CInt(olTbl.Rows(i)("OL_SHIP_QUANT_TOTAL"))
                orderunitQuantTotalInvoice = CInt(olTbl.Rows(i)("OL_SHIP_UNITQUANT_TOTAL"))
            End If

        Catch ex As Exception
            ' Only the message is kept. The caller gets a plain Exception without the original
            ' type.
            Throw New Exception(ex.Message)
        End Try
    End Sub

#End Region


End Class
