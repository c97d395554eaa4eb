' Builds the SQL SELECT text that the receivables run reads: grouped return details, candidate
' shipping slips, shipping detail lines and existing receivable headers. Each function assembles a
' string and hands it back for the caller to run. The return query is stored in the returnListSQL
' field. The other three all write the shared strSQL field, so that field holds only the text of
' whichever of them ran last. The slip query is the only one whose text varies: it depends on
' info.CREDITSALE_MODE and, in mode 1, on the fragment GetCreditSaleKey returns at the moment of
' the call.
Imports ZenmeRa.clsDBEngine
Imports ZenmeRa.DB_ACCESS
Imports IT2ShareInfo.clsShareInfo


Partial Public Class CreateCreditSaleData

#Region "'--------------------------------------------------------------------------"
#Region "' プロパティ"

    ''--------------------------------------------------------------------------"
#Region "' データメンバー"


#End Region
#End Region
#End Region
#Region "'--------------------------------------------------------------------------"
#Region "' サブルーチン"

    ''' <summary>
    ''' Builds one row per return trade number, party codes, ownership date and added line
    ''' number. Amounts and quantities are summed: two lines with RD_AMOUNT_SELL_PRICE 300 and
    ''' 200 and RD_RET_QUANT 3 and 2 give 500 and 5. Every other column takes its own Max, so
    ''' RD_INDEX, RD_TRADE_NUMBER and RD_LINE_NO in one row may come from different detail
    ''' lines. The inner join drops return lists that have no details. Nothing here is
    ''' null-substituted, so a group whose values are all null sums to null.
    ''' </summary>
    Private Function GetSelectSqlByReturnDetails() As String
        '-----------------------------------------------------------------------
        ' 機能     : 返品データ取得用のselect文を返すXXXX (ＳＱＬ Server用）
        '-----------------------------------------------------------------------
        returnListSQL = "SELECT RETURN_LIST.RL_ADD_TRADE_NUMBER," _
        & "Max(RD.RD_INDEX) AS RD_INDEX," _
        & "Max(RD.RD_SEQUENCE) AS RD_SEQUENCE," _
        & "RD.RD_CHAIN_CD," _
        & "Max(RD.RD_TRADE_NUMBER) AS RD_TRADE_NUMBER," _
        & "Max(RD.RD_LINE_NO) AS RD_LINE_NO," _
        & "RD.RD_PAYER_CD," _
        & "RD.RD_BUYER_CD," _
        & "RD.RD_FINL_DELV_CD," _
        & "RD.RD_CLAIM_CD," _
        & "RD.RD_SELLER_CD," _
        & "RD.RD_TRANS_OWNERSHIP_DATE," _
        & "RD.RD_ADD_LINE_NO," _
        & "Max(RD.RD_MINOR_CATEG) AS RD_MINOR_CATEG," _
        & "Max(RD.RD_DETAIL_CATEG) AS RD_DETAIL_CATEG," _
        & "Max(RD.RD_RET_REASON_CD) AS RD_RET_REASON_CD," _
        & "Max(RD.RD_MAKER_CD) AS RD_MAKER_CD," _
        & "Max(RD.RD_GTIN) AS RD_GTIN," _
        & "Max(RD.RD_ORDER_ITEM_CD) AS RD_ORDER_ITEM_CD," _
        & "Max(RD.RD_SUPP_ITEM_CD) AS RD_SUPP_ITEM_CD," _
        & "Max(RD.RD_ITEM_CD_TYPE) AS RD_ITEM_CD_TYPE," _
        & "Max(RD.RD_ITEM_NAME) AS RD_ITEM_NAME," _
        & "Max(RD.RD_ITEM_KANA) AS RD_ITEM_KANA," _
        & "Max(RD.RD_ITEM_SPEC) AS RD_ITEM_SPEC," _
        & "Max(RD.RD_ITEM_SPEC_KANA) AS RD_ITEM_SPEC_KANA," _
        & "Max(RD.RD_COLOR_CD) AS RD_COLOR_CD," _
        & "Max(RD.RD_COLOR_NAME) AS RD_COLOR_NAME," _
        & "Max(RD.RD_COLOR_KANA) AS RD_COLOR_KANA," _
        & "Max(RD.RD_SIZE_CD) AS RD_SIZE_CD," _
        & "Max(RD.RD_SIZE_NAME) AS RD_SIZE_NAME," _
        & "Max(RD.RD_SIZE_KANA) AS RD_SIZE_KANA," _
        & "Max(RD.RD_ORIGNL_PRICE) AS RD_ORIGNL_PRICE," _
        & "Sum(RD.RD_AMOUNT_ORIGNL_PRICE) AS RD_AMOUNT_ORIGNL_PRICE," _
        & "Max(RD.RD_SELL_PRICE) AS RD_SELL_PRICE," _
        & "Sum(RD.RD_AMOUNT_SELL_PRICE) AS RD_AMOUNT_SELL_PRICE," _
        & "Sum(RD.RD_ITEM_TAX) AS RD_ITEM_TAX," _
        & "Sum(RD.RD_RET_QUANT) AS RD_RET_QUANT," _
        & "Max(RD.RD_EXTRA_TEXT1) AS RD_EXTRA_TEXT1," _
        & "Max(RD.RD_EXTRA_TEXT2) AS RD_EXTRA_TEXT2," _
        & "Max(RD.RD_EXTRA_TEXT3) AS RD_EXTRA_TEXT3," _
        & "Max(RD.RD_EXTRA_TEXT4) AS RD_EXTRA_TEXT4," _
        & "Max(RD.RD_EXTRA_TEXT5) AS RD_EXTRA_TEXT5," _
        & "Max(RD.RD_EXTRA_NUM1) AS RD_EXTRA_NUM1," _
        & "Max(RD.RD_EXTRA_NUM2) AS RD_EXTRA_NUM2," _
        & "Max(RD.RD_EXTRA_NUM3) AS RD_EXTRA_NUM3," _
        & "Max(RD.RD_EXTRA_NUM4) AS RD_EXTRA_NUM4," _
        & "Max(RD.RD_EXTRA_NUM5) AS RD_EXTRA_NUM5," _
        & "Max(RD.RD_EXTRA_DATE1) AS RD_EXTRA_DATE1," _
        & "Max(RD.RD_EXTRA_DATE2) AS RD_EXTRA_DATE2," _
        & "Max(RD.RD_ADD_DATE) AS RD_ADD_DATE " _
        & "FROM RETURN_LIST INNER JOIN RETURN_DETAILS AS RD ON RETURN_LIST.RL_INDEX = RD.RD_INDEX " _
        & "GROUP BY RETURN_LIST.RL_ADD_TRADE_NUMBER,RD.RD_CHAIN_CD,RD.RD_PAYER_CD,RD.RD_BUYER_CD," _
        & "RD.RD_FINL_DELV_CD,RD.RD_CLAIM_CD,RD.RD_SELLER_CD,RD.RD_TRANS_OWNERSHIP_DATE,RD.RD_ADD_LINE_NO"
        ' The text is fixed and has no WHERE clause, so every return list that has details is read
        ' on each call, whether or not it has already gone into receivables. It is kept in
        ' returnListSQL rather than strSQL, so building the slip, detail or receivable query
        ' afterwards does not overwrite it. Because RL_ADD_TRADE_NUMBER leads the GROUP BY instead
        ' of RL_INDEX, two return lists can merge into one row. This happens when they share an
        ' added trade number and their details share party codes, ownership date and added line
        ' number; Max(RD.RD_INDEX) then reports only one of the two lists.
        Return returnListSQL
    End Function

    ''' <summary>
    ''' Returns the shipping slips that are candidates for receivables. The FROM and WHERE
    ''' depend on info.CREDITSALE_MODE. Totals, tax rate and the main dates are wrapped so nulls
    ''' come back as 0. The extra, receive, print and processing dates, such as
    ''' OL_CREDITSALE_DATE, are returned raw and can still be DBNull.
    ''' </summary>
    Private Function GetSelectSqlByOrderShipList() As String
        '-----------------------------------------------------------------------
        ' 機能     : 出荷伝票データ取得用のselect文を返すXXXX (ＳＱＬ Server用）
        '-----------------------------------------------------------------------

        strSQL = "SELECT OL.OL_INDEX, OL.OL_CHAIN_CD, OL.OL_PAYER_CD, OL.OL_PAYER_GLN, " _
        & "OL.OL_BUYER_CD, OL.OL_BUYER_GLN, OL.OL_BUYER_NAME, OL.OL_BUYER_KANA, " _
        & "OL.OL_TRADE_NUMBER, OL.OL_ADD_TRADE_NUMBER, " _
        & "OL.OL_DIRCT_DELV_CD, OL.OL_DIRCT_DELV_GLN, OL.OL_DIRCT_DELV_NAME, " _
        & "OL.OL_DIRCT_DELV_KANA, OL.OL_FINL_DELV_CD, OL.OL_FINL_DELV_GLN, " _
        & "OL.OL_FINL_DELV_NAME, OL.OL_FINL_DELV_KANA, OL.OL_SHIPLOC_CD, " _
        & "OL.OL_SHIPLOC_GLN, OL.OL_SHIPLOC_KANA, OL.OL_DISP_SPACE_CD, " _
        & "OL.OL_DISP_SPACE_NAME, OL.OL_DISP_SPACE_KANA, OL.OL_CLAIM_CD, " _
        & "OL.OL_CLAIM_GLN, OL.OL_CLAIM_NAME, OL.OL_CLAIM_KANA, OL.OL_SELLER_CD, " _
        & "OL.OL_SELLER_GLN, OL.OL_SELLER_NAME, OL.OL_SELLER_KANA, OL.OL_SELLER_BRANCH, " _
        & "OL.OL_SHIP_CD, OL.OL_SHIPFROM_CD, OL.OL_RECV_MAKER_CD, OL.OL_DELV_SHIP_NUMBER, " _
        & "OL.OL_ROUTE_CD, OL.OL_DELV_SERVICE_CD, OL.OL_STOCK_TRANS_CD, OL.OL_DELV_CD, " _
        & "OL.OL_MAJOR_CATEG, OL.OL_SUB_MAJOR_CATEG, " _
        & "IIf(OL.OL_ORDER_DATE Is Null,0,OL.OL_ORDER_DATE) AS OL_ORDER_DATE, " _
        & "IIf(OL.OL_DIRCT_DELV_DATE Is Null,0,OL.OL_DIRCT_DELV_DATE) AS OL_DIRCT_DELV_DATE, " _
        & "IIf(OL.OL_FINL_DELV_DATE Is Null,0,OL.OL_FINL_DELV_DATE) AS OL_FINL_DELV_DATE, " _
        & "IIf(OL.OL_CORRECT_DIRCT_DELV_DATE Is Null,0,OL.OL_CORRECT_DIRCT_DELV_DATE) AS OL_CORRECT_DIRCT_DELV_DATE, " _
        & "IIf(OL.OL_TRANS_OWNERSHIP_DATE Is Null,0,OL.OL_TRANS_OWNERSHIP_DATE) AS OL_TRANS_OWNERSHIP_DATE, " _
        & "IIf(OL.OL_CAMPAIGN_START_DATE Is Null,0,OL.OL_CAMPAIGN_START_DATE) AS OL_CAMPAIGN_START_DATE, " _
        & "IIf(OL.OL_CAMPAIGN_END_DATE Is Null,0,OL.OL_CAMPAIGN_END_DATE) AS OL_CAMPAIGN_END_DATE, " _
        & "IIf(OL.OL_VALID_UNTILL_DATE Is Null,0,OL.OL_VALID_UNTILL_DATE) AS OL_VALID_UNTILL_DATE, " _
        & "OL.OL_GOODS_CATEG_CD, OL.OL_ORDER_CATEG_CD, OL.OL_SHIP_NOTIFI_REQ_CD, " _
        & "OL.OL_EOS_CD, OL.OL_PB_CD, OL.OL_TEMPERATURE_CD, OL.OL_LIQUOR_CD, " _
        & "OL.OL_TRADETYPE_CD, OL.OL_PAPERLESS_CD, OL.OL_TAXTYPE_CD, " _
        & "IIf(OL.OL_TAX_RATE Is Null,0,OL.OL_TAX_RATE) AS OL_TAX_RATE, " _
        & "OL.OL_FREE, OL.OL_FREE_KANA, " _
        & "IIf(OL.OL_AMOUNT_ORIGNL_PRICE_TOTAL Is Null,0,OL.OL_AMOUNT_ORIGNL_PRICE_TOTAL) AS OL_AMOUNT_ORIGNL_PRICE_TOTAL, " _
        & "IIf(OL.OL_AMOUNT_SELL_PRICE_TOTAL Is Null,0,OL.OL_AMOUNT_SELL_PRICE_TOTAL) AS OL_AMOUNT_SELL_PRICE_TOTAL, " _
        & "IIf(OL.OL_TAX_TOTAL Is Null,0,OL.OL_TAX_TOTAL) AS OL_TAX_TOTAL, " _
        & "IIf(OL.OL_QUANT_TOTAL Is Null,0,OL.OL_QUANT_TOTAL) AS OL_QUANT_TOTAL, " _
        & "IIf(OL.OL_ORDERUNIT_QUANT_TOTAL Is Null,0,OL.OL_ORDERUNIT_QUANT_TOTAL) AS OL_ORDERUNIT_QUANT_TOTAL, " _
        & "IIf(OL.OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL Is Null,0,OL.OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL) AS OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL, " _
        & "IIf(OL.OL_SHIP_AMOUNT_SELL_PRICE_TOTAL Is Null,0,OL.OL_SHIP_AMOUNT_SELL_PRICE_TOTAL) AS OL_SHIP_AMOUNT_SELL_PRICE_TOTAL, " _
        & "IIf(OL.OL_SHIP_TAX_TOTAL Is Null,0,OL.OL_SHIP_TAX_TOTAL) AS OL_SHIP_TAX_TOTAL, " _
        & "IIf(OL.OL_SHIP_QUANT_TOTAL Is Null,0,OL.OL_SHIP_QUANT_TOTAL) AS OL_SHIP_QUANT_TOTAL, " _
        & "IIf(OL.OL_SHIP_UNITQUANT_TOTAL Is Null,0,OL.OL_SHIP_UNITQUANT_TOTAL) AS OL_SHIP_UNITQUANT_TOTAL, " _
        & "OL.OL_EXTRA_TEXT1, OL.OL_EXTRA_TEXT2, OL.OL_EXTRA_TEXT3, OL.OL_EXTRA_TEXT4, " _
        & "OL.OL_EXTRA_TEXT5, " _
        & "IIf(OL.OL_EXTRA_NUM1 Is Null,0,OL.OL_EXTRA_NUM1) AS OL_EXTRA_NUM1, " _
        & "IIf(OL.OL_EXTRA_NUM2 Is Null,0,OL.OL_EXTRA_NUM2) AS OL_EXTRA_NUM2, " _
        & "IIf(OL.OL_EXTRA_NUM3 Is Null,0,OL.OL_EXTRA_NUM3) AS OL_EXTRA_NUM3, " _
        & "IIf(OL.OL_EXTRA_NUM4 Is Null,0,OL.OL_EXTRA_NUM4) AS OL_EXTRA_NUM4, " _
        & "IIf(OL.OL_EXTRA_NUM5 Is Null,0,OL.OL_EXTRA_NUM5) AS OL_EXTRA_NUM5, " _
        & "OL.OL_EXTRA_DATE1, OL.OL_EXTRA_DATE2, OL.OL_RECV_DATE, " _
        & "OL.OL_TEL_DATE, OL.OL_PRINT_REC_DATE, OL.OL_PRINT_PICK_DATE, " _
        & "OL.OL_PRINT_ORDER_DATE, OL.OL_SHIPFIX_DATE, OL.OL_SHIPTRANS_DATE, " _
        & "OL.OL_PRINT_TRANS_DATE, OL.OL_PRINT_TRANSLIST_DATE, OL.OL_CREDITSALE_DATE, " _
        & "OL.OL_UP_DATE, OL.OL_ADD_DATE "


        ' Mode 0 bills a shipped, unbilled slip only when no acceptance row matches all eight
        ' keys, or when the matching acceptance row already has a credit-sale date.
        ' AL.AL_CHAIN_CD IS NULL is how the left join signals that no acceptance row matched.
        ' A null OL_FINL_DELV_DATE or AL_FINL_DELV_DATE never compares equal, so such a slip
        ' counts as unmatched. If several acceptance rows match, the slip comes back once per
        ' match.
        If info.CREDITSALE_MODE = 0 Then
            ' The column list above ends with a space after OL.OL_ADD_DATE, which lets either
            ' mode's FROM clause be appended with no separator. Worked case: a slip has
            ' OL_SHIPTRANS_DATE set and OL_CREDITSALE_DATE null, and its eight keys match an
            ' acceptance row whose AL_CREDITSALE_DATE is null, so the slip is left out. Once that
            ' acceptance row's AL_CREDITSALE_DATE is filled in, the slip is returned. A slip with
            ' a null OL_SHIPTRANS_DATE is never returned in this mode. GetCreditSaleKey is not
            ' appended in this branch, so its fragment narrows mode 1 only.
            strSQL &= "FROM ORDERSHIP_LIST AS OL LEFT JOIN ACCEPT_LIST AS AL ON " _
            & "OL.OL_CHAIN_CD = AL.AL_CHAIN_CD AND " _
            & "OL.OL_PAYER_CD = AL.AL_PAYER_CD AND " _
            & "OL.OL_BUYER_CD = AL.AL_BUYER_CD AND " _
            & "OL.OL_TRADE_NUMBER = AL.AL_TRADE_NUMBER AND " _
            & "OL.OL_FINL_DELV_CD = AL.AL_FINL_DELV_CD AND " _
            & "OL.OL_CLAIM_CD = AL.AL_CLAIM_CD AND " _
            & "OL.OL_SELLER_CD = AL.AL_SELLER_CD AND " _
            & "OL.OL_FINL_DELV_DATE = AL.AL_FINL_DELV_DATE " _
            & "WHERE OL.OL_SHIPTRANS_DATE IS NOT NULL AND " _
            & "((OL.OL_CREDITSALE_DATE IS NULL AND AL.AL_CHAIN_CD IS NULL) OR " _
            & "(OL.OL_CREDITSALE_DATE IS NULL AND AL.AL_CREDITSALE_DATE IS NOT NULL))"
        ElseIf info.CREDITSALE_MODE = 1 Then
            ' Mode 1 skips the shipped and acceptance tests, so the key fragment below is the
            ' only filter besides the unbilled check.
            strSQL &= "FROM ORDERSHIP_LIST AS OL WHERE OL.OL_CREDITSALE_DATE IS NULL"
            ' The fragment is appended straight after "IS NULL", so it must bring its own
            ' leading space and connective. An empty fragment leaves every unbilled slip
            ' selected.
            strSQL &= GetCreditSaleKey()

        End If

        ' The returned text is fixed at this point. Changing info.CREDITSALE_MODE afterwards, or a
        ' later change in what GetCreditSaleKey yields, does not alter it.
        ' GetSelectSqlByOrderShipDetails and GetSelectSqlByCreditSaleList both overwrite strSQL. A
        ' caller that builds those queries as well must therefore keep this return value rather
        ' than read the field again later.
        Return strSQL

    End Function

    ''' <summary>
    ''' Returns the detail lines of every slip with no mode filter, so the caller must pair them
    ''' with the chosen slips by OD_INDEX = OL_INDEX. Because of the left join, a slip with no
    ''' details still yields one row with null OD columns. The IIf wrappers turn its prices and
    ''' quantities into 0, while OD_INDEX and the codes stay null.
    ''' </summary>
    Private Function GetSelectSqlByOrderShipDetails() As String
        '-----------------------------------------------------------------------
        ' 機能     : 出荷伝票詳細データ取得用のselect文を返すXXXX (ＳＱＬ Server用）
        '-----------------------------------------------------------------------

        strSQL = "SELECT OD.OD_INDEX, OD.OD_CHAIN_CD, OD.OD_TRADE_NUMBER, " _
        & "OD.OD_LINE_NO, OD.OD_PAYER_CD, " _
        & "OD.OD_BUYER_CD, OD.OD_FINL_DELV_CD, OD.OD_CLAIM_CD, OD.OD_SELLER_CD, " _
        & "OD.OD_SELLER_BRANCH, OD.OD_SHIP_CD, " _
        & "IIf(OD.OD_FINL_DELV_DATE Is Null,0,OD.OD_FINL_DELV_DATE) AS OD_FINL_DELV_DATE, " _
        & "OD.OD_ADD_LINE_NO, " _
        & "OD.OD_MINOR_CATEG, OD.OD_DETAIL_CATEG, " _
        & "IIf(OD.OD_SCHEDUL_DATE Is Null,0,OD.OD_SCHEDUL_DATE) AS OD_SCHEDUL_DATE, " _
        & "OD.OD_DEADLINE_DATE, OD.OD_CENTER_DELV_CD, OD.OD_MAKER_CD, OD.OD_GTIN, " _
        & "OD.OD_ORDER_ITEM_CD, OD.OD_SUPP_ITEM_CD, " _
        & "OD.OD_ITEM_CD_TYPE, OD.OD_ITEM_NAME, OD.OD_ITEM_KANA, " _
        & "OD.OD_ITEM_SPEC, OD.OD_ITEM_SPEC_KANA, OD.OD_COLOR_CD, " _
        & "OD.OD_COLOR_NAME, OD.OD_COLOR_KANA, OD.OD_SIZE_CD, " _
        & "OD.OD_SIZE_NAME, OD.OD_SIZE_KANA, " _
        & "IIf(OD.OD_ORIGNL_PRICE Is Null,0,OD.OD_ORIGNL_PRICE) AS OD_ORIGNL_PRICE, " _
        & "IIf(OD.OD_AMOUNT_ORIGNL_PRICE Is Null,0,OD.OD_AMOUNT_ORIGNL_PRICE) AS OD_AMOUNT_ORIGNL_PRICE, " _
        & "IIf(OD.OD_SELL_PRICE Is Null,0,OD.OD_SELL_PRICE) AS OD_SELL_PRICE, " _
        & "IIf(OD.OD_AMOUNT_SELL_PRICE Is Null,0,OD.OD_AMOUNT_SELL_PRICE) AS OD_AMOUNT_SELL_PRICE, " _
        & "IIf(OD.OD_ITEM_TAX Is Null,0,OD.OD_ITEM_TAX) AS OD_ITEM_TAX, " _
        & "IIf(OD.OD_ORDER_QUANT Is Null,0,OD.OD_ORDER_QUANT) AS OD_ORDER_QUANT, " _
        & "IIf(OD.OD_ORDER_UNIT Is Null,0,OD.OD_ORDER_UNIT) AS OD_ORDER_UNIT, " _
        & "IIf(OD.OD_ORDER_UNIT_QUANT Is Null,0,OD.OD_ORDER_UNIT_QUANT) AS OD_ORDER_UNIT_QUANT, " _
        & "OD.OD_ORDER_UNIT_CD, OD.OD_ORDER_UNIT_PACKAGE, " _
        & "IIf(OD.OD_SHIP_QUANT Is Null,0,OD.OD_SHIP_QUANT) AS OD_SHIP_QUANT, " _
        & "IIf(OD.OD_SHIP_UNIT_QUANT Is Null,0,OD.OD_SHIP_UNIT_QUANT) AS OD_SHIP_UNIT_QUANT, " _
        & "IIf(OD.OD_STOCKOUT_QUANT Is Null,0,OD.OD_STOCKOUT_QUANT) AS OD_STOCKOUT_QUANT, " _
        & "IIf(OD.OD_STOCKOUT_UNIT_QUANT Is Null,0,OD.OD_STOCKOUT_UNIT_QUANT) AS OD_STOCKOUT_UNIT_QUANT, " _
        & "OD.OD_STOCKOUT_CD, " _
        & "IIf(OD.OD_SHIP_ORIGNL_PRICE Is Null,0,OD.OD_SHIP_ORIGNL_PRICE) AS OD_SHIP_ORIGNL_PRICE, " _
        & "IIf(OD.OD_SHIP_AMOUNT_ORIGNL_PRICE Is Null,0,OD.OD_SHIP_AMOUNT_ORIGNL_PRICE) AS OD_SHIP_AMOUNT_ORIGNL_PRICE, " _
        & "IIf(OD.OD_SHIP_SELL_PRICE Is Null,0,OD.OD_SHIP_SELL_PRICE) AS OD_SHIP_SELL_PRICE, " _
        & "IIf(OD.OD_SHIP_AMOUNT_SELL_PRICE Is Null,0,OD.OD_SHIP_AMOUNT_SELL_PRICE) AS OD_SHIP_AMOUNT_SELL_PRICE, " _
        & "IIf(OD.OD_SHIP_ORDER_UNIT Is Null,0,OD.OD_SHIP_ORDER_UNIT) AS OD_SHIP_ORDER_UNIT, " _
        & "IIf(OD.OD_SHIP_ITEM_TAX Is Null,0,OD.OD_SHIP_ITEM_TAX) AS OD_SHIP_ITEM_TAX, " _
        & "OD.OD_PACKAGE_SHIPMENT_NO, OD.OD_SHIP_PACKAGESTYLE_NO, " _
        & "OD.OD_EXTRA_TEXT1, OD.OD_EXTRA_TEXT2, OD.OD_EXTRA_TEXT3, OD.OD_EXTRA_TEXT4, " _
        & "OD.OD_EXTRA_TEXT5, " _
        & "IIf(OD.OD_EXTRA_NUM1 Is Null,0,OD.OD_EXTRA_NUM1) AS OD_EXTRA_NUM1, " _
        & "IIf(OD.OD_EXTRA_NUM2 Is Null,0,OD.OD_EXTRA_NUM2) AS OD_EXTRA_NUM2, " _
        & "IIf(OD.OD_EXTRA_NUM3 Is Null,0,OD.OD_EXTRA_NUM3) AS OD_EXTRA_NUM3, " _
        & "IIf(OD.OD_EXTRA_NUM4 Is Null,0,OD.OD_EXTRA_NUM4) AS OD_EXTRA_NUM4, " _
        & "IIf(OD.OD_EXTRA_NUM5 Is Null,0,OD.OD_EXTRA_NUM5) AS OD_EXTRA_NUM5, " _
        & "OD.OD_EXTRA_DATE1, OD.OD_EXTRA_DATE2, OD.OD_ADD_DATE " _
        & "FROM ORDERSHIP_LIST AS OL LEFT JOIN ORDERSHIP_DETAILS AS OD ON OL.OL_INDEX = OD.OD_INDEX"

        ' The query has no WHERE and no ORDER BY. It returns the lines of slips that are already
        ' billed or not yet shipped as well, and the database decides their order. Code that walks
        ' these rows per slip cannot rely on them arriving grouped by OD_INDEX or sorted by
        ' OD_LINE_NO. The rows carry no slip-header columns, so OD_INDEX is the only column that
        ' ties a row back to its slip. For the rows of slips without details, described above,
        ' OD_INDEX is null.
        Return strSQL

    End Function

    ''' <summary>
    ''' Returns the receivable header query. Its columns follow the slip header's party, delivery
    ''' and category columns under CL_ names. Each money and quantity total, however, comes in four
    ''' stages (ship, accept, return and invoice), so one header holds all four side by side. It
    ''' also carries claim, status and fix-target columns that the slip query does not have. It is
    ''' the only builder here whose body is wrapped in Try, and like the slip and detail builders it
    ''' writes the shared strSQL field.
    ''' </summary>
    Private Function GetSelectSqlByCreditSaleList() As String
        '-----------------------------------------------------------------------
        ' 機能     : 売掛データ取得用のselect文を返すXXXX (ＳＱＬ Server用）
        '-----------------------------------------------------------------------
        Try
            ' Reads every receivable header with no filter. Nulls in the ship, accept, return
            ' and invoice totals come back as 0, so a missing total cannot be told apart from
            ' a real zero. The extra and processing dates are returned raw.
            strSQL = "SELECT CL.CL_INDEX, CL.CL_CHAIN_CD, CL.CL_PAYER_CD, " _
            & "CL.CL_PAYER_GLN, CL.CL_BUYER_CD, CL.CL_BUYER_GLN, CL.CL_BUYER_NAME, " _
            & "CL.CL_BUYER_KANA, CL.CL_TRADE_NUMBER, CL.CL_ADD_TRADE_NUMBER, " _
            & "CL.CL_DIRCT_DELV_CD, CL.CL_DIRCT_DELV_GLN, CL.CL_DIRCT_DELV_NAME, " _
            & "CL.CL_DIRCT_DELV_KANA, CL.CL_FINL_DELV_CD, CL.CL_FINL_DELV_GLN, " _
            & "CL.CL_FINL_DELV_NAME, CL.CL_FINL_DELV_KANA, CL.CL_SHIPLOC_CD, " _
            & "CL.CL_SHIPLOC_GLN, CL.CL_SHIPLOC_KANA, CL.CL_DISP_SPACE_CD, " _
            & "CL.CL_DISP_SPACE_NAME, CL.CL_DISP_SPACE_KANA, CL.CL_CLAIM_CD, " _
            & "CL.CL_CLAIM_GLN, CL.CL_CLAIM_NAME, CL.CL_CLAIM_KANA, CL.CL_SELLER_CD, " _
            & "CL.CL_SELLER_GLN, CL.CL_SELLER_NAME, CL.CL_SELLER_KANA, " _
            & "CL.CL_SELLER_BRANCH, CL.CL_SHIP_CD, CL.CL_SHIPFROM_CD, " _
            & "CL.CL_RECV_MAKER_CD, CL.CL_DELV_SHIP_NUMBER, CL.CL_ROUTE_CD, " _
            & "CL.CL_DELV_SERVICE_CD, CL.CL_STOCK_TRANS_CD, CL.CL_DELV_CD, " _
            & "CL.CL_MAJOR_CATEG, CL.CL_SUB_MAJOR_CATEG, " _
            & "IIf(CL.CL_ORDER_DATE Is Null,0,CL.CL_ORDER_DATE) AS CL_ORDER_DATE, " _
            & "IIf(CL.CL_DIRCT_DELV_DATE Is Null,0,CL.CL_DIRCT_DELV_DATE) AS CL_DIRCT_DELV_DATE, " _
            & "IIf(CL.CL_FINL_DELV_DATE Is Null,0,CL.CL_FINL_DELV_DATE) AS CL_FINL_DELV_DATE, " _
            & "IIf(CL.CL_CORRECT_DIRCT_DELV_DATE Is Null,0,CL.CL_CORRECT_DIRCT_DELV_DATE) AS CL_CORRECT_DIRCT_DELV_DATE, " _
            & "IIf(CL.CL_CORRECT_FINL_DELV_DATE Is Null,0,CL.CL_CORRECT_FINL_DELV_DATE) AS CL_CORRECT_FINL_DELV_DATE, " _
            & "IIf(CL.CL_TRANS_OWNERSHIP_DATE Is Null,0,CL.CL_TRANS_OWNERSHIP_DATE) AS CL_TRANS_OWNERSHIP_DATE, " _
            & "IIf(CL.CL_CAMPAIGN_START_DATE Is Null,0,CL.CL_CAMPAIGN_START_DATE) AS CL_CAMPAIGN_START_DATE, " _
            & "IIf(CL.CL_CAMPAIGN_END_DATE Is Null,0,CL.CL_CAMPAIGN_END_DATE) AS CL_CAMPAIGN_END_DATE, " _
            & "CL.CL_GOODS_CATEG_CD, CL.CL_ORDER_CATEG_CD, CL.CL_SHIP_NOTIFI_REQ_CD, " _
            & "CL.CL_EOS_CD, CL.CL_PB_CD, CL.CL_TEMPERATURE_CD, CL.CL_LIQUOR_CD, " _
            & "CL.CL_TRADETYPE_CD, CL.CL_PAPERLESS_CD, " _
            & "CL.CL_FREE, CL.CL_FREE_KANA, " _
            & "IIf(CL.CL_ORIGNLPRICE_TOTAL_SHIP Is Null,0,CL.CL_ORIGNLPRICE_TOTAL_SHIP) AS CL_ORIGNLPRICE_TOTAL_SHIP, " _
            & "IIf(CL.CL_ORIGNLPRICE_TOTAL_ACCEPT Is Null,0,CL.CL_ORIGNLPRICE_TOTAL_ACCEPT) AS CL_ORIGNLPRICE_TOTAL_ACCEPT, " _
            & "IIf(CL.CL_ORIGNLPRICE_TOTAL_RETURN Is Null,0,CL.CL_ORIGNLPRICE_TOTAL_RETURN) AS CL_ORIGNLPRICE_TOTAL_RETURN, " _
            & "IIf(CL.CL_ORIGNLPRICE_TOTAL_INVOICE Is Null,0,CL.CL_ORIGNLPRICE_TOTAL_INVOICE) AS CL_ORIGNLPRICE_TOTAL_INVOICE, " _
            & "IIf(CL.CL_SELLPRICE_TOTAL_SHIP Is Null,0,CL.CL_SELLPRICE_TOTAL_SHIP) AS CL_SELLPRICE_TOTAL_SHIP, " _
            & "IIf(CL.CL_SELLPRICE_TOTAL_ACCEPT Is Null,0,CL.CL_SELLPRICE_TOTAL_ACCEPT) AS CL_SELLPRICE_TOTAL_ACCEPT, " _
            & "IIf(CL.CL_SELLPRICE_TOTAL_RETURN Is Null,0,CL.CL_SELLPRICE_TOTAL_RETURN) AS CL_SELLPRICE_TOTAL_RETURN, " _
            & "IIf(CL.CL_SELLPRICE_TOTAL_INVOICE Is Null,0,CL.CL_SELLPRICE_TOTAL_INVOICE) AS CL_SELLPRICE_TOTAL_INVOICE, " _
            & "IIf(CL.CL_TAX_TOTAL_SHIP Is Null,0,CL.CL_TAX_TOTAL_SHIP) AS CL_TAX_TOTAL_SHIP, " _
            & "IIf(CL.CL_TAX_TOTAL_ACCEPT Is Null,0,CL.CL_TAX_TOTAL_ACCEPT) AS CL_TAX_TOTAL_ACCEPT, " _
            & "IIf(CL.CL_TAX_TOTAL_RETURN Is Null,0,CL.CL_TAX_TOTAL_RETURN) AS CL_TAX_TOTAL_RETURN, " _
            & "IIf(CL.CL_TAX_TOTAL_INVOICE Is Null,0,CL.CL_TAX_TOTAL_INVOICE) AS CL_TAX_TOTAL_INVOICE, " _
            & "IIf(CL.CL_QUANT_TOTAL_SHIP Is Null,0,CL.CL_QUANT_TOTAL_SHIP) AS CL_QUANT_TOTAL_SHIP, " _
            & "IIf(CL.CL_QUANT_TOTAL_ACCEPT Is Null,0,CL.CL_QUANT_TOTAL_ACCEPT) AS CL_QUANT_TOTAL_ACCEPT, " _
            & "IIf(CL.CL_QUANT_TOTAL_RETURN Is Null,0,CL.CL_QUANT_TOTAL_RETURN) AS CL_QUANT_TOTAL_RETURN, " _
            & "IIf(CL.CL_QUANT_TOTAL_INVOICE Is Null,0,CL.CL_QUANT_TOTAL_INVOICE) AS CL_QUANT_TOTAL_INVOICE, " _
            & "IIf(CL.CL_ORDERUNIT_QUANT_TOTAL_SHIP Is Null,0,CL.CL_ORDERUNIT_QUANT_TOTAL_SHIP) AS CL_ORDERUNIT_QUANT_TOTAL_SHIP, " _
            & "IIf(CL.CL_ORDERUNIT_QUANT_TOTAL_ACCEPT Is Null,0,CL.CL_ORDERUNIT_QUANT_TOTAL_ACCEPT) AS CL_ORDERUNIT_QUANT_TOTAL_ACCEPT, " _
            & "IIf(CL.CL_ORDERUNIT_QUANT_TOTAL_RETURN Is Null,0,CL.CL_ORDERUNIT_QUANT_TOTAL_RETURN) AS CL_ORDERUNIT_QUANT_TOTAL_RETURN, " _
            & "IIf(CL.CL_ORDERUNIT_QUANT_TOTAL_INVOICE Is Null,0,CL.CL_ORDERUNIT_QUANT_TOTAL_INVOICE) AS CL_ORDERUNIT_QUANT_TOTAL_INVOICE, " _
            & "CL.CL_CLAIM_SIGN, CL.CL_ISSUE_CD, " _
            & "IIf(CL.CL_SEQUENTIAL Is Null,0,CL.CL_SEQUENTIAL) AS CL_SEQUENTIAL, " _
            & "CL.CL_CLAIM_TYPE, CL.CL_UNPAID_CA_TYPE, CL.CL_PAY_CONTENTS, " _
            & "CL.CL_TAXTYPE_CD, IIf(CL.CL_TAX_RATE Is Null,0,CL.CL_TAX_RATE) AS CL_TAX_RATE, " _
            & "CL.CL_ONLINE_TYPE, CL.CL_STATUS, CL.CL_FIX_TARGET, " _
            & "CL.CL_EXTRA_TEXT1, CL.CL_EXTRA_TEXT2, CL.CL_EXTRA_TEXT3, CL.CL_EXTRA_TEXT4, CL.CL_EXTRA_TEXT5, " _
            & "IIf(CL.CL_EXTRA_NUM1 Is Null,0,CL.CL_EXTRA_NUM1) AS CL_EXTRA_NUM1, " _
            & "IIf(CL.CL_EXTRA_NUM2 Is Null,0,CL.CL_EXTRA_NUM2) AS CL_EXTRA_NUM2, " _
            & "IIf(CL.CL_EXTRA_NUM3 Is Null,0,CL.CL_EXTRA_NUM3) AS CL_EXTRA_NUM3, " _
            & "IIf(CL.CL_EXTRA_NUM4 Is Null,0,CL.CL_EXTRA_NUM4) AS CL_EXTRA_NUM4, " _
            & "IIf(CL.CL_EXTRA_NUM5 Is Null,0,CL.CL_EXTRA_NUM5) AS CL_EXTRA_NUM5, " _
            & "CL.CL_EXTRA_DATE1, CL.CL_EXTRA_DATE2, " _
            & "CL.CL_CLAIMLIST_DATE, CL.CL_CLAIMFIXED_DATE, CL.CL_TRANS_DATE, " _
            & "CL.CL_UP_DATE, CL.CL_ADD_DATE " _
            & "FROM CREDITSALE_LIST AS CL"


            ' Returning from inside the Try means the Catch below sees only an exception raised
            ' while the string is being built. A failure when the caller later runs this text
            ' against the database is not caught here.
            Return strSQL

        Catch ex As Exception
            ' A new Exception is raised that carries only the message text. The original exception
            ' type, its stack trace and any inner exception are not passed on. Callers can
            ' therefore catch only the general Exception type and see only that message.
            Throw New Exception(ex.Message)
        End Try

    End Function


#End Region
#End Region
End Class
