' Builds three Jet/Access SQL SELECT strings that gather the inputs for credit-sale data. Each
' string pairs pending receipt, return and shipment records, where a record is pending while its
' credit-sale date is Null. Two builders read receipt rows. The header query keeps only the chain
' in info.CHAIN_CODE and attaches summed return totals and shipment totals. The detail query
' attaches per-line return and shipment figures. The third builder starts from grouped returns and
' keeps those with no pending receipt header. Each builder also stores its text in strSQL or
' returnListSQL before returning it, so those variables hold the most recently built statement.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports ZenmeRa.clsDBEngine
Imports TelteVik.clsDBCtl
Imports WeldeVio.clsCommon
Imports IT2ShareInfo.clsShareInfo
Imports IT2ShareInfo.MdlShareInfo
Imports GarleDex.clsInput
Imports MK_MODULE

Partial Public Class CreateCreditSaleData


    ''' <summary>
    ''' 受領リスト取得用SQL文を取得
    ''' </summary>
    Private Function GetSelectSqlByAcceptList() As String

        '受領ヘッダ情報+返品ヘッダ情報+出荷ヘッダ情報

        strSQL = "SELECT AL.AL_INDEX, AL.AL_CHAIN_CD, AL.AL_PAYER_CD, AL.AL_PAYER_GLN, " _
                & "AL.AL_BUYER_CD, AL.AL_BUYER_GLN, AL.AL_BUYER_NAME, " _
                & "AL.AL_BUYER_KANA, AL.AL_TRADE_NUMBER, AL.AL_ADD_TRADE_NUMBER, " _
                & "AL.AL_DIRCT_DELV_CD, AL.AL_DIRCT_DELV_GLN, AL.AL_DIRCT_DELV_NAME, " _
                & "AL.AL_DIRCT_DELV_KANA, AL.AL_FINL_DELV_CD, AL.AL_FINL_DELV_GLN, " _
                & "AL.AL_FINL_DELV_NAME, AL.AL_FINL_DELV_KANA, AL.AL_SHIPLOC_CD, " _
                & "AL.AL_SHIPLOC_GLN, AL.AL_SHIPLOC_KANA, AL.AL_DISP_SPACE_CD, " _
                & "AL.AL_DISP_SPACE_NAME, AL.AL_DISP_SPACE_KANA, AL.AL_CLAIM_CD, " _
                & "AL.AL_CLAIM_GLN, AL.AL_CLAIM_NAME, AL.AL_CLAIM_KANA, " _
                & "AL.AL_SELLER_CD, AL.AL_SELLER_GLN, " _
                & "AL.AL_SELLER_NAME, AL.AL_SELLER_KANA, AL.AL_SELLER_BRANCH, " _
                & "AL.AL_SHIP_CD, AL.AL_SHIPFROM_CD, AL.AL_RECV_MAKER_CD, " _
                & "AL.AL_DELV_SHIP_NUMBER, AL.AL_ROUTE_CD, AL.AL_DELV_SERVICE_CD, " _
                & "AL.AL_STOCK_TRANS_CD, AL.AL_DELV_CD, AL.AL_MAJOR_CATEG, AL.AL_SUB_MAJOR_CATEG, " _
                & "IIf(AL.AL_ORDER_DATE Is Null,0,AL.AL_ORDER_DATE) AS AL_ORDER_DATE_TOTAL, " _
                & "IIf(AL.AL_DIRCT_DELV_DATE Is Null,0,AL.AL_DIRCT_DELV_DATE) AS AL_DIRCT_DELV_DATE, " _
                & "IIf(AL.AL_FINL_DELV_DATE Is Null,0,AL.AL_FINL_DELV_DATE) AS AL_FINL_DELV_DATE, " _
                & "IIf(AL.AL_CORRECT_DIRCT_DELV_DATE Is Null,0,AL.AL_CORRECT_DIRCT_DELV_DATE) AS AL_CORRECT_DIRCT_DELV_DATE, " _
                & "IIf(AL.AL_CORRECT_FINL_DELV_DATE Is Null,0,AL.AL_CORRECT_FINL_DELV_DATE) AS AL_CORRECT_FINL_DELV_DATE, " _
                & "IIf(AL.AL_TRANS_OWNERSHIP_DATE Is Null,0,AL.AL_TRANS_OWNERSHIP_DATE) AS AL_TRANS_OWNERSHIP_DATE, " _
                & "IIf(AL.AL_CAMPAIGN_START_DATE Is Null,0,AL.AL_CAMPAIGN_START_DATE) AS AL_CAMPAIGN_START_DATE, " _
                & "IIf(AL.AL_CAMPAIGN_END_DATE Is Null,0,AL.AL_CAMPAIGN_END_DATE) AS AL_CAMPAIGN_END_DATE, " _
                & "AL.AL_GOODS_CATEG_CD, " _
                & "AL.AL_ORDER_CATEG_CD, AL.AL_SHIP_NOTIFI_REQ_CD, " _
                & "AL.AL_EOS_CD, AL.AL_PB_CD, AL.AL_TEMPERATURE_CD, " _
                & "AL.AL_LIQUOR_CD, AL.AL_TRADETYPE_CD, " _
                & "AL.AL_PAPERLESS_CD, AL.AL_TAXTYPE_CD, " _
                & "IIf(AL.AL_TAX_RATE Is Null,0,AL.AL_TAX_RATE) AS AL_TAX_RATE, " _
                & "AL.AL_FREE, AL.AL_FREE_KANA, " _
                & "IIf(AL.AL_AMOUNT_ORIGNL_PRICE_TOTAL Is Null,0,AL.AL_AMOUNT_ORIGNL_PRICE_TOTAL) AS AL_AMOUNT_ORIGNL_PRICE_TOTAL, " _
                & "IIf(AL.AL_AMOUNT_SELL_PRICE_TOTAL Is Null,0,AL.AL_AMOUNT_SELL_PRICE_TOTAL) AS AL_AMOUNT_SELL_PRICE_TOTAL, " _
                & "IIf(AL.AL_TAX_TOTAL Is Null,0,AL.AL_TAX_TOTAL) AS AL_TAX_TOTAL, " _
                & "IIf(AL.AL_QUANT_TOTAL Is Null,0,AL.AL_QUANT_TOTAL) AS AL_QUANT_TOTAL, " _
                & "IIf(AL.AL_ORDERUNIT_QUANT_TOTAL Is Null,0,AL.AL_ORDERUNIT_QUANT_TOTAL) AS AL_ORDERUNIT_QUANT_TOTAL, " _
                & "AL.AL_EXTRA_TEXT1, AL.AL_EXTRA_TEXT2, AL.AL_EXTRA_TEXT3, " _
                & "AL.AL_EXTRA_TEXT4, AL.AL_EXTRA_TEXT5, " _
                & "IIf(AL.AL_EXTRA_NUM1 Is Null,0,AL.AL_EXTRA_NUM1) AS AL_EXTRA_NUM1, " _
                & "IIf(AL.AL_EXTRA_NUM2 Is Null,0,AL.AL_EXTRA_NUM2) AS AL_EXTRA_NUM2, " _
                & "IIf(AL.AL_EXTRA_NUM3 Is Null,0,AL.AL_EXTRA_NUM3) AS AL_EXTRA_NUM3, " _
                & "IIf(AL.AL_EXTRA_NUM4 Is Null,0,AL.AL_EXTRA_NUM4) AS AL_EXTRA_NUM4, " _
                & "IIf(AL.AL_EXTRA_NUM5 Is Null,0,AL.AL_EXTRA_NUM5) AS AL_EXTRA_NUM5, " _
                & "AL.AL_EXTRA_DATE1, AL.AL_EXTRA_DATE2, AL.AL_RECV_DATE, " _
                & "AL.AL_PRINT_REC_DATE, AL.AL_PRINT_ACCEPT_LIST_DATE, " _
                & "AL.AL_CREDITSALE_DATE, AL.AL_ADD_DATE, RLQ.RL_CHAIN_CD, " _
                & "RLQ.RL_AMOUNT_ORIGNL_PRICE_TOTAL, " _
                & "RLQ.RL_AMOUNT_SELL_PRICE_TOTAL, RLQ.RL_TAX_TOTAL, " _
                & "RLQ.RL_QUANT_TOTAL, OLQ.OL_CHAIN_CD, " _
                & "OLQ.OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL, OLQ.OL_SHIP_AMOUNT_SELL_PRICE_TOTAL, " _
                & "OLQ.OL_SHIP_TAX_TOTAL, OLQ.OL_SHIP_QUANT_TOTAL, " _
                & "OLQ.OL_SHIP_UNITQUANT_TOTAL " _
                & "FROM (ACCEPT_LIST AS AL " _
                & "LEFT JOIN [SELECT RL.RL_CHAIN_CD, RL.RL_PAYER_CD, RL.RL_PAYER_GLN, " _
                & "RL.RL_BUYER_CD, RL.RL_BUYER_GLN, RL.RL_ADD_TRADE_NUMBER, " _
                & "RL.RL_FINL_DELV_CD, RL.RL_CLAIM_CD, RL.RL_SELLER_CD, RL.RL_TRANS_OWNERSHIP_DATE, " _
                & "IIf(Sum(RL.RL_AMOUNT_ORIGNL_PRICE_TOTAL) Is Null,0,Sum(RL.RL_AMOUNT_ORIGNL_PRICE_TOTAL)) AS RL_AMOUNT_ORIGNL_PRICE_TOTAL, " _
                & "IIf(Sum(RL.RL_AMOUNT_SELL_PRICE_TOTAL) Is Null,0,Sum(RL.RL_AMOUNT_SELL_PRICE_TOTAL)) AS RL_AMOUNT_SELL_PRICE_TOTAL, " _
                & "IIf(Sum(RL.RL_TAX_TOTAL) Is Null,0,Sum(RL.RL_TAX_TOTAL)) AS RL_TAX_TOTAL, " _
                & "IIf(Sum(RL.RL_QUANT_TOTAL) Is Null,0,Sum(RL.RL_QUANT_TOTAL)) AS RL_QUANT_TOTAL " _
                & "FROM RETURN_LIST AS RL " _
                & "WHERE (((RL.RL_CHAIN_CD)='" & Replace(info.CHAIN_CODE, "'", "''") & "') AND ((RL.RL_CREDITSALE_DATE) Is Null)) " _
                & "GROUP BY RL.RL_CHAIN_CD, RL.RL_PAYER_CD, RL.RL_PAYER_GLN, " _
                & "RL.RL_BUYER_CD, RL.RL_BUYER_GLN, RL.RL_ADD_TRADE_NUMBER, " _
                & "RL.RL_FINL_DELV_CD, RL.RL_CLAIM_CD, RL.RL_SELLER_CD, RL_TRANS_OWNERSHIP_DATE]. AS RLQ " _
                & "ON (AL.AL_CHAIN_CD = RLQ.RL_CHAIN_CD) AND (AL.AL_PAYER_CD = RLQ.RL_PAYER_CD) AND " _
                & "(AL.AL_BUYER_CD = RLQ.RL_BUYER_CD) AND (AL.AL_TRADE_NUMBER = RLQ.RL_ADD_TRADE_NUMBER) " _
                & "AND (AL.AL_FINL_DELV_CD = RLQ.RL_FINL_DELV_CD) AND (AL.AL_CLAIM_CD = RLQ.RL_CLAIM_CD) " _
                & "AND (AL.AL_SELLER_CD = RLQ.RL_SELLER_CD) " _
                & "AND (AL.AL_TRANS_OWNERSHIP_DATE = RLQ.RL_TRANS_OWNERSHIP_DATE)) " _
                & "LEFT JOIN [SELECT OL.OL_CHAIN_CD, OL.OL_PAYER_CD, OL.OL_BUYER_CD, " _
                & "OL.OL_TRADE_NUMBER, OL.OL_FINL_DELV_CD, OL.OL_CLAIM_CD, OL.OL_SELLER_CD, OL.OL_FINL_DELV_DATE, " _
                & "OL.OL_TRANS_OWNERSHIP_DATE, " _
                & "IIf(OL.OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL Is Null,0,OL.OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL) AS OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL, " _
                & "IIf(OL.OL_SHIP_AMOUNT_SELL_PRICE_TOTAL Is Null,0,OL.OL_SHIP_AMOUNT_SELL_PRICE_TOTAL) AS OL_SHIP_AMOUNT_SELL_PRICE_TOTAL, " _
                & "IIf(OL.OL_SHIP_TAX_TOTAL Is Null,0,OL.OL_SHIP_TAX_TOTAL) AS OL_SHIP_TAX_TOTAL, " _
                & "IIf(OL.OL_SHIP_QUANT_TOTAL Is Null,0,OL.OL_SHIP_QUANT_TOTAL) AS OL_SHIP_QUANT_TOTAL, " _
                & "IIf(OL.OL_SHIP_UNITQUANT_TOTAL Is Null,0,OL.OL_SHIP_UNITQUANT_TOTAL) AS OL_SHIP_UNITQUANT_TOTAL " _
                & "FROM ORDERSHIP_LIST AS OL " _
                & "WHERE (((OL.OL_CHAIN_CD)='" & Replace(info.CHAIN_CODE, "'", "''") & "') AND ((OL.OL_CREDITSALE_DATE) Is Null) " _
                & "AND ((OL.OL_SHIPTRANS_DATE) Is Not Null))]. AS OLQ ON (AL.AL_CHAIN_CD = OLQ.OL_CHAIN_CD) AND " _
                & "(AL.AL_PAYER_CD = OLQ.OL_PAYER_CD) AND (AL.AL_BUYER_CD = OLQ.OL_BUYER_CD) AND " _
                & "(AL.AL_TRADE_NUMBER = OLQ.OL_TRADE_NUMBER) AND (AL.AL_FINL_DELV_CD = OLQ.OL_FINL_DELV_CD) AND " _
                & "(AL.AL_CLAIM_CD = OLQ.OL_CLAIM_CD) AND (AL.AL_SELLER_CD = OLQ.OL_SELLER_CD) " _
                & "AND (AL.AL_FINL_DELV_DATE = OLQ.OL_FINL_DELV_DATE) " _
                & "WHERE (((AL.AL_CHAIN_CD)='" & Replace(info.CHAIN_CODE, "'", "''") & "') " _
                & "AND ((AL.AL_CREDITSALE_DATE) Is Null))"

        ' Outer query: receipt headers of info.CHAIN_CODE whose AL_CREDITSALE_DATE is Null. In all
        ' three WHERE clauses the chain code has each ' doubled, so a code such as A'B is sent as
        ' 'A''B'. RLQ is one row per return key group, and its four totals are Sums forced to 0
        ' when Null. It joins on eight keys, matching AL_TRADE_NUMBER to RL_ADD_TRADE_NUMBER. OLQ
        ' is not grouped and joins on final-delivery date rather than ownership date. If two
        ' shipped rows match one header, that header comes back twice. A header with no match
        ' keeps Null in every RLQ or OLQ column. The IIf wrappers only turn Null header dates and
        ' amounts into 0.
        Return strSQL

    End Function

    ''' <summary>
    ''' 受領明細取得用SQL文を取得
    ''' </summary>
    Private Function GetSelectSqlByAcceptDetails() As String

        '受領明細情報+返品明細情報+出荷明細情報

        strSQL = "SELECT AD.AD_INDEX, AD.AD_CHAIN_CD, AD.AD_TRADE_NUMBER, " _
                & "AD.AD_LINE_NO, AD.AD_PAYER_CD, AD.AD_BUYER_CD, " _
                & "AD.AD_FINL_DELV_CD, AD.AD_CLAIM_CD, AD.AD_SELLER_CD, " _
                & "IIf(AD.AD_TRANS_OWNERSHIP_DATE Is Null,0,AD.AD_TRANS_OWNERSHIP_DATE) AS AD_TRANS_OWNERSHIP_DATE, " _
                & "AD.AD_ADD_LINE_NO, AD.AD_MINOR_CATEG, AD.AD_DETAIL_CATEG, " _
                & "IIf(AD.AD_SCHEDUL_DATE Is Null,0,AD.AD_SCHEDUL_DATE) AS AD_SCHEDUL_DATE, " _
                & "AD.AD_DEADLINE_DATE, " _
                & "AD.AD_CENTER_DELV_CD, AD.AD_MAKER_CD, AD.AD_GTIN, " _
                & "AD.AD_ORDER_ITEM_CD, AD.AD_SUPP_ITEM_CD, " _
                & "AD.AD_ITEM_CD_TYPE, AD.AD_ITEM_NAME, AD.AD_ITEM_KANA, " _
                & "AD.AD_ITEM_SPEC, AD.AD_ITEM_SPEC_KANA, " _
                & "AD.AD_COLOR_CD, AD.AD_COLOR_NAME, AD.AD_COLOR_KANA, " _
                & "AD.AD_SIZE_CD, AD.AD_SIZE_NAME, AD.AD_SIZE_KANA, " _
                & "IIf(AD.AD_ORIGNL_PRICE Is Null,0,AD.AD_ORIGNL_PRICE) AS AD_ORIGNL_PRICE, " _
                & "IIf(AD.AD_AMOUNT_ORIGNL_PRICE Is Null,0,AD.AD_AMOUNT_ORIGNL_PRICE) AS AD_AMOUNT_ORIGNL_PRICE, " _
                & "IIf(AD.AD_SELL_PRICE Is Null,0,AD.AD_SELL_PRICE) AS AD_SELL_PRICE, " _
                & "IIf(AD.AD_AMOUNT_SELL_PRICE Is Null,0,AD.AD_AMOUNT_SELL_PRICE) AS AD_AMOUNT_SELL_PRICE, " _
                & "IIf(AD.AD_ITEM_TAX Is Null,0,AD.AD_ITEM_TAX) AS AD_ITEM_TAX, " _
                & "IIf(AD.AD_ORDER_QUANT Is Null,0,AD.AD_ORDER_QUANT) AS AD_ORDER_QUANT, " _
                & "IIf(AD.AD_ORDER_UNIT Is Null,0,AD.AD_ORDER_UNIT) AS AD_ORDER_UNIT, " _
                & "IIf(AD.AD_ORDER_UNIT_QUANT Is Null,0,AD.AD_ORDER_UNIT_QUANT) AS AD_ORDER_UNIT_QUANT, " _
                & "AD.AD_ORDER_UNIT_CD, AD.AD_ORDER_UNIT_PACKAGE, " _
                & "IIf(AD.AD_SHIP_QUANT Is Null,0,AD.AD_SHIP_QUANT) AS AD_SHIP_QUANT, " _
                & "IIf(AD.AD_SHIP_UNIT_QUANT Is Null,0,AD.AD_SHIP_UNIT_QUANT) AS AD_SHIP_UNIT_QUANT, " _
                & "IIf(AD.AD_ACCEPT_QUANT Is Null,0,AD.AD_ACCEPT_QUANT) AS AD_ACCEPT_QUANT, " _
                & "IIf(AD.AD_ACCEPT_UNIT_QUANT Is Null,0,AD.AD_ACCEPT_UNIT_QUANT) AS AD_ACCEPT_UNIT_QUANT, " _
                & "AD.AD_CORRECT_REASON_CD, AD.AD_EXTRA_TEXT1, AD.AD_EXTRA_TEXT2, " _
                & "AD.AD_EXTRA_TEXT3, AD.AD_EXTRA_TEXT4, AD.AD_EXTRA_TEXT5, " _
                & "IIf(AD.AD_EXTRA_NUM1 Is Null,0,AD.AD_EXTRA_NUM1) AS AD_EXTRA_NUM1, " _
                & "IIf(AD.AD_EXTRA_NUM2 Is Null,0,AD.AD_EXTRA_NUM2) AS AD_EXTRA_NUM2, " _
                & "IIf(AD.AD_EXTRA_NUM3 Is Null,0,AD.AD_EXTRA_NUM3) AS AD_EXTRA_NUM3, " _
                & "IIf(AD.AD_EXTRA_NUM4 Is Null,0,AD.AD_EXTRA_NUM4) AS AD_EXTRA_NUM4, " _
                & "IIf(AD.AD_EXTRA_NUM5 Is Null,0,AD.AD_EXTRA_NUM5) AS AD_EXTRA_NUM5, " _
                & "AD.AD_EXTRA_DATE1, AD.AD_EXTRA_DATE2, AD.AD_ADD_DATE, " _
                & "RDQ.RD_CHAIN_CD, RDQ.RD_ORIGNL_PRICE, RDQ.RD_AMOUNT_ORIGNL_PRICE, " _
                & "RDQ.RD_SELL_PRICE, RDQ.RD_AMOUNT_SELL_PRICE, RDQ.RD_ITEM_TAX, " _
                & "RDQ.RD_RET_QUANT, ODQ.OD_CHAIN_CD, ODQ.OD_SHIP_ORIGNL_PRICE, " _
                & "ODQ.OD_SHIP_AMOUNT_ORIGNL_PRICE, ODQ.OD_SHIP_SELL_PRICE, " _
                & "ODQ.OD_SHIP_AMOUNT_SELL_PRICE, ODQ.OD_SHIP_ITEM_TAX, " _
                & "ODQ.OD_ORDER_QUANT, ODQ.OD_ORDER_UNIT, ODQ.OD_ORDER_UNIT_QUANT, " _
                & "ODQ.OD_ORDER_UNIT_CD, ODQ.OD_ORDER_UNIT_PACKAGE, ODQ.OD_SHIP_QUANT, " _
                & "ODQ.OD_SHIP_UNIT_QUANT " _
                & "FROM ((ACCEPT_LIST AS AL LEFT JOIN ACCEPT_DETAILS AS AD " _
                & "ON AL.AL_INDEX = AD.AD_INDEX) " _
                & "LEFT JOIN [SELECT RD.RD_CHAIN_CD, RL.RL_ADD_TRADE_NUMBER, " _
                & "RD.RD_ADD_LINE_NO, IIf(RD.RD_TRANS_OWNERSHIP_DATE Is Null,0,RD.RD_TRANS_OWNERSHIP_DATE) AS RD_TRANS_OWNERSHIP_DATE, " _
                & "IIf(Max(RD.RD_ORIGNL_PRICE) Is Null,0,Max(RD.RD_ORIGNL_PRICE)) AS RD_ORIGNL_PRICE, " _
                & "IIf(Sum(RD.RD_AMOUNT_ORIGNL_PRICE) Is Null,0,Sum(RD.RD_AMOUNT_ORIGNL_PRICE)) AS RD_AMOUNT_ORIGNL_PRICE, " _
                & "IIf(Max(RD.RD_SELL_PRICE) Is Null,0,Max(RD.RD_SELL_PRICE)) AS RD_SELL_PRICE, " _
                & "IIf(Sum(RD.RD_AMOUNT_SELL_PRICE) Is Null,0,Sum(RD.RD_AMOUNT_SELL_PRICE)) AS RD_AMOUNT_SELL_PRICE, " _
                & "IIf(Sum(RD.RD_ITEM_TAX) Is Null,0,Sum(RD.RD_ITEM_TAX)) AS RD_ITEM_TAX, " _
                & "IIf(Sum(RD.RD_RET_QUANT) Is Null,0,Sum(RD.RD_RET_QUANT)) AS RD_RET_QUANT " _
                & "FROM RETURN_LIST AS RL LEFT JOIN RETURN_DETAILS AS RD ON " _
                & "RL.RL_TRADE_NUMBER = RD.RD_TRADE_NUMBER " _
                & "WHERE (((RL.RL_CREDITSALE_DATE) Is Null)) " _
                & "GROUP BY RD.RD_CHAIN_CD, RL.RL_ADD_TRADE_NUMBER, RD.RD_ADD_LINE_NO, " _
                & "RD.RD_TRANS_OWNERSHIP_DATE]. AS RDQ ON (AD.AD_CHAIN_CD = " _
                & "RDQ.RD_CHAIN_CD) AND (AD.AD_TRADE_NUMBER = RDQ.RL_ADD_TRADE_NUMBER) AND " _
                & "(AD.AD_LINE_NO = RDQ.RD_ADD_LINE_NO) " _
                & "AND (AD.AD_TRANS_OWNERSHIP_DATE = RDQ.RD_TRANS_OWNERSHIP_DATE)) " _
                & "LEFT JOIN [SELECT OD.OD_CHAIN_CD, OD.OD_TRADE_NUMBER, OD.OD_LINE_NO, " _
                & "IIf(OD.OD_SHIP_ORIGNL_PRICE Is Null,0,OD.OD_SHIP_ORIGNL_PRICE) AS OD_SHIP_ORIGNL_PRICE, " _
                & "IIf(OD.OD_SHIP_AMOUNT_ORIGNL_PRICE Is Null,0,OD.OD_SHIP_AMOUNT_ORIGNL_PRICE) AS OD_SHIP_AMOUNT_ORIGNL_PRICE, " _
                & "IIf(OD.OD_SHIP_SELL_PRICE Is Null,0,OD.OD_SHIP_SELL_PRICE) AS OD_SHIP_SELL_PRICE, " _
                & "IIf(OD.OD_SHIP_AMOUNT_SELL_PRICE Is Null,0,OD.OD_SHIP_AMOUNT_SELL_PRICE) AS OD_SHIP_AMOUNT_SELL_PRICE, " _
                & "IIf(OD.OD_SHIP_ITEM_TAX Is Null,0,OD.OD_SHIP_ITEM_TAX) AS OD_SHIP_ITEM_TAX, " _
                & "IIf(OD.OD_ORDER_QUANT Is Null,0,OD.OD_ORDER_QUANT) AS OD_ORDER_QUANT, " _
                & "IIf(OD.OD_ORDER_UNIT Is Null,0,OD.OD_ORDER_UNIT) AS OD_ORDER_UNIT, " _
                & "IIf(OD.OD_ORDER_UNIT_QUANT Is Null,0,OD.OD_ORDER_UNIT_QUANT) AS OD_ORDER_UNIT_QUANT, " _
                & "OD.OD_ORDER_UNIT_CD, OD.OD_ORDER_UNIT_PACKAGE, " _
                & "IIf(OD.OD_SHIP_QUANT Is Null,0,OD.OD_SHIP_QUANT) AS OD_SHIP_QUANT, " _
                & "IIf(OD.OD_SHIP_UNIT_QUANT Is Null,0,OD.OD_SHIP_UNIT_QUANT) AS OD_SHIP_UNIT_QUANT FROM ORDERSHIP_LIST AS OL LEFT JOIN " _
                & "ORDERSHIP_DETAILS AS OD ON OL.OL_INDEX = OD.OD_INDEX " _
                & "WHERE (((OL.OL_SHIPTRANS_DATE) Is Not Null))]. AS ODQ ON " _
                & "(AD.AD_CHAIN_CD = ODQ.OD_CHAIN_CD) AND (AD.AD_TRADE_NUMBER = ODQ.OD_TRADE_NUMBER) AND " _
                & "(AD.AD_LINE_NO = ODQ.OD_LINE_NO)"

        ' Outer query has no WHERE clause, so it filters on neither chain nor credit-sale date.
        ' Every receipt header is returned, and a header without details still gives one row with
        ' Null AD columns. RDQ groups return lines by chain, RL_ADD_TRADE_NUMBER, RD_ADD_LINE_NO
        ' and ownership date, using only return headers whose credit-sale date is Null. For
        ' example, two return lines for one receipt line with amounts 300 and 200 and unit sell
        ' price 100 give RD_AMOUNT_SELL_PRICE 500 through Sum and RD_SELL_PRICE 100 through Max.
        ' ODQ is ungrouped shipment detail from headers whose OL_SHIPTRANS_DATE is set. It is
        ' matched on chain, trade number and line number.
        Return strSQL

    End Function

    ''' <summary>
    ''' Builds the query for returns that cannot be credited through a receipt. The result is one
    ''' grouped row per return key, and unlike the receipt header query it covers every chain.
    ''' Grouping uses the codes, the GLNs and RL_TRANS_OWNERSHIP_DATE. Names, kana, category codes,
    ''' tax fields and RL_TRADE_NUMBER are taken with MAX, so rows that differ only in those columns
    ''' collapse to one. For example, returns summing 1000 and 500 with identical keys give one row
    ''' with total 1500. If their GLNs differ they stay as two rows.
    ''' </summary>
    Private Function GetSelectSqlByReturntList() As String

        ' The derived table RLQ uses a plain parenthesised subquery, while the other two builders
        ' use the bracketed [...]. form. Only return rows whose RL_CREDITSALE_DATE is Null are
        ' grouped. The LEFT JOIN uses the same eight keys that link returns to receipt headers in
        ' GetSelectSqlByAcceptList. Because the join condition does not filter on credit-sale
        ' date, a return passes the outer WHERE in two cases. One is when no receipt header
        ' matches, so AL_CHAIN_CD is Null. The other is when the matching header already carries a
        ' credit-sale date.
        returnListSQL = "SELECT RLQ.* FROM (SELECT RL.RL_CHAIN_CD,RL.RL_PAYER_CD, RL.RL_PAYER_GLN, RL.RL_BUYER_CD, RL.RL_BUYER_GLN, " _
                        & "MAX(RL.RL_BUYER_NAME) AS RL_BUYER_NAME, MAX(RL.RL_BUYER_KANA) AS RL_BUYER_KANA, " _
                        & "MAX(RL.RL_TRADE_NUMBER) AS RL_TRADE_NUMBER, RL.RL_ADD_TRADE_NUMBER, RL.RL_DIRCT_DELV_CD, " _
                        & "RL.RL_DIRCT_DELV_GLN, MAX(RL.RL_DIRCT_DELV_NAME) AS RL_DIRCT_DELV_NAME, " _
                        & "MAX(RL.RL_DIRCT_DELV_KANA) AS RL_DIRCT_DELV_KANA, RL.RL_FINL_DELV_CD, RL.RL_FINL_DELV_GLN, " _
                        & "MAX(RL.RL_FINL_DELV_NAME) AS RL_FINL_DELV_NAME, MAX(RL.RL_FINL_DELV_KANA) AS RL_FINL_DELV_KANA, " _
                        & "RL.RL_SHIPLOC_CD, RL.RL_SHIPLOC_GLN, MAX(RL.RL_SHIPLOC_KANA) AS RL_SHIPLOC_KANA, " _
                        & "RL.RL_CLAIM_CD, RL.RL_CLAIM_GLN, MAX(RL.RL_CLAIM_NAME) AS RL_CLAIM_NAME, " _
                        & "MAX(RL.RL_CLAIM_KANA) AS RL_CLAIM_KANA, RL.RL_SELLER_CD, RL.RL_SELLER_GLN, " _
                        & "MAX(RL.RL_SELLER_NAME) AS RL_SELLER_NAME, MAX(RL.RL_SELLER_KANA) AS RL_SELLER_KANA, MAX(RL.RL_SELLER_BRANCH) AS RL_SELLER_BRANCH, " _
                        & "MAX(RL.RL_SHIP_CD) AS RL_SHIP_CD, MAX(RL.RL_MAJOR_CATEG) AS RL_MAJOR_CATEG, MAX(RL.RL_SUB_MAJOR_CATEG) AS RL_SUB_MAJOR_CATEG, " _
                        & "RL.RL_TRANS_OWNERSHIP_DATE, MAX(RL.RL_GOODS_CATEG_CD) AS RL_GOODS_CATEG_CD, MAX(RL.RL_TRADETYPE_CD) AS RL_TRADETYPE_CD, " _
                        & "MAX(RL.RL_PAPERLESS_CD) AS RL_PAPERLESS_CD, MAX(RL.RL_TAXTYPE_CD) AS RL_TAXTYPE_CD, MAX(RL.RL_TAX_RATE) AS RL_TAX_RATE, " _
                        & "MAX(RL.RL_FREE) AS RL_FREE, IIf(Sum(RL.RL_AMOUNT_ORIGNL_PRICE_TOTAL) Is Null, 0, Sum(RL.RL_AMOUNT_ORIGNL_PRICE_TOTAL)) AS RL_AMOUNT_ORIGNL_PRICE_TOTAL, " _
                        & "IIf(Sum(RL.RL_AMOUNT_SELL_PRICE_TOTAL) Is Null, 0, Sum(RL.RL_AMOUNT_SELL_PRICE_TOTAL)) AS RL_AMOUNT_SELL_PRICE_TOTAL, " _
                        & "IIf(Sum(RL.RL_TAX_TOTAL) Is Null, 0 ,Sum(RL.RL_TAX_TOTAL)) AS RL_TAX_TOTAL, IIf(Sum(RL.RL_QUANT_TOTAL) Is Null,0,Sum(RL.RL_QUANT_TOTAL)) AS RL_QUANT_TOTAL " _
                        & "FROM RETURN_LIST AS RL " _
                        & "WHERE RL.RL_CREDITSALE_DATE Is Null" _
                        & " GROUP BY RL.RL_CHAIN_CD, RL.RL_PAYER_CD, RL.RL_PAYER_GLN, RL.RL_BUYER_CD, RL.RL_BUYER_GLN," _
                        & " RL.RL_ADD_TRADE_NUMBER, RL.RL_DIRCT_DELV_CD, RL.RL_DIRCT_DELV_GLN, RL.RL_FINL_DELV_CD, RL.RL_FINL_DELV_GLN, " _
                        & "RL.RL_CLAIM_CD, RL.RL_CLAIM_GLN, RL.RL_SHIPLOC_CD, RL.RL_SHIPLOC_GLN, RL.RL_SELLER_CD,RL.RL_SELLER_GLN," _
                        & "RL.RL_TRANS_OWNERSHIP_DATE) AS RLQ " _
                        & "LEFT JOIN ACCEPT_LIST AS AL ON (RLQ.RL_CHAIN_CD = AL.AL_CHAIN_CD) AND (RLQ.RL_PAYER_CD = AL.AL_PAYER_CD) AND" _
                        & " (RLQ.RL_BUYER_CD = AL.AL_BUYER_CD) AND (RLQ.RL_ADD_TRADE_NUMBER = AL.AL_TRADE_NUMBER) AND" _
                        & " (RLQ.RL_FINL_DELV_CD = AL.AL_FINL_DELV_CD) AND (RLQ.RL_CLAIM_CD = AL.AL_CLAIM_CD) AND" _
                        & " (RLQ.RL_SELLER_CD = AL.AL_SELLER_CD) AND (RLQ.RL_TRANS_OWNERSHIP_DATE = AL.AL_TRANS_OWNERSHIP_DATE) " _
                        & "WHERE (((AL.AL_CHAIN_CD) Is Null))" _
                        & " OR (((AL.AL_CREDITSALE_DATE) Is Not Null))"

        ' Unlike the other two builders, this one stores the text in returnListSQL rather than
        ' strSQL. The string built here therefore does not replace the receipt query text held in
        ' strSQL. Any string-valued conversions here are only the IIf(...,0,...) Sum fallbacks. A
        ' group whose amounts are all Null reports 0 rather than Null, so callers can add these
        ' totals without a Null check.
        Return returnListSQL
    End Function

End Class
