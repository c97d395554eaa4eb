' Defines the in-memory column layouts for four DataTables held by the class: order-shipment
' headers (olTbl), their detail lines (odTbl), return headers (rlTbl) and return detail lines
' (rdTbl). Each routine adds typed columns by name to one table. It must run before any row is
' added to or read from that table, because a DataRow only has the columns present when it is
' used. Running a routine twice on the same table makes DataColumnCollection.Add throw a
' DuplicateNameException on its first column, so each routine belongs in a one-time setup step.
Imports Microsoft.VisualBasic
Imports PrivoLia.CommonCtlDataSet
Imports IT2DBAcsCtl.DBAcsDataSet
Imports GarleDex.CommonScreenDataSet


Partial Public Class CreateCreditSaleData

    ' *******************************************************************************
    ' Purpose: Create Table for Order Shipment - List
    ' *******************************************************************************
    Private Sub CreateOrderShipListTable()

        ' Columns are added in a fixed order, and that order sets each column's ordinal. OL_INDEX
        ' gets ordinal 0 and OL_CHAIN_CD gets ordinal 1, so code that reads rows by position
        ' depends on this order as much as code that reads by name.
        olTbl.Columns.Add("OL_INDEX", Type.GetType("System.String"))
        ' Each Add passes Type.GetType with a full framework type name. For these core System
        ' types it gives the same Type as GetType(String), and it sets the column's DataType,
        ' which decides how stored values are converted and compared.
        olTbl.Columns.Add("OL_CHAIN_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_PAYER_CD", Type.GetType("System.String"))
        ' The code columns, the GLN columns and the name/KANA columns are separate String columns.
        ' Filling one does not fill the others, so a row can hold a code with an empty name.
        olTbl.Columns.Add("OL_PAYER_GLN", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_BUYER_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_BUYER_GLN", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_BUYER_NAME", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_BUYER_KANA", Type.GetType("System.String"))
        ' OL_TRADE_NUMBER also appears as OD_TRADE_NUMBER in the detail table. Joining header rows
        ' to detail rows by trade number compares these two String columns as text, so leading
        ' zeros or padding must match exactly.
        olTbl.Columns.Add("OL_TRADE_NUMBER", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_ADD_TRADE_NUMBER", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_DIRCT_DELV_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_DIRCT_DELV_GLN", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_DIRCT_DELV_NAME", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_DIRCT_DELV_KANA", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_FINL_DELV_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_FINL_DELV_GLN", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_FINL_DELV_NAME", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_FINL_DELV_KANA", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_SHIPLOC_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_SHIPLOC_GLN", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_SHIPLOC_KANA", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_DISP_SPACE_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_DISP_SPACE_NAME", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_DISP_SPACE_KANA", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_CLAIM_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_CLAIM_GLN", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_CLAIM_NAME", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_CLAIM_KANA", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_SELLER_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_SELLER_GLN", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_SELLER_NAME", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_SELLER_KANA", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_SELLER_BRANCH", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_SHIP_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_SHIPFROM_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_RECV_MAKER_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_DELV_SHIP_NUMBER", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_ROUTE_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_DELV_SERVICE_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_STOCK_TRANS_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_DELV_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_MAJOR_CATEG", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_SUB_MAJOR_CATEG", Type.GetType("System.String"))
        ' The *_DATE columns in this group are Int32, not DateTime. Assigning a DateTime or a
        ' non-numeric string to them fails conversion and throws. OL_ORDER_DATE sits at ordinal
        ' 43, because it is the 44th Add counted from OL_INDEX at 0.
        olTbl.Columns.Add("OL_ORDER_DATE", Type.GetType("System.Int32"))
        olTbl.Columns.Add("OL_DIRCT_DELV_DATE", Type.GetType("System.Int32"))
        olTbl.Columns.Add("OL_FINL_DELV_DATE", Type.GetType("System.Int32"))
        olTbl.Columns.Add("OL_CORRECT_DIRCT_DELV_DATE", Type.GetType("System.Int32"))
        ' OL_TRANS_OWNERSHIP_DATE is Int32 here and on the return header, but
        ' RD_TRANS_OWNERSHIP_DATE on the return detail table is String. Copying the value between
        ' header and detail crosses that type boundary.
        olTbl.Columns.Add("OL_TRANS_OWNERSHIP_DATE", Type.GetType("System.Int32"))
        olTbl.Columns.Add("OL_CAMPAIGN_START_DATE", Type.GetType("System.Int32"))
        olTbl.Columns.Add("OL_CAMPAIGN_END_DATE", Type.GetType("System.Int32"))
        olTbl.Columns.Add("OL_VALID_UNTILL_DATE", Type.GetType("System.Int32"))
        olTbl.Columns.Add("OL_GOODS_CATEG_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_ORDER_CATEG_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_SHIP_NOTIFI_REQ_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_EOS_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_PB_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_TEMPERATURE_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_LIQUOR_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_TRADETYPE_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_PAPERLESS_CD", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_TAXTYPE_CD", Type.GetType("System.String"))
        ' OL_TAX_RATE is Decimal, and so are the amount and quantity columns that follow. Decimal
        ' keeps base-10 sums exact, so adding 0.1 and 0.2 gives exactly 0.3, which matters when
        ' the detail lines are totalled into these header columns.
        olTbl.Columns.Add("OL_TAX_RATE", Type.GetType("System.Decimal"))
        olTbl.Columns.Add("OL_FREE", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_FREE_KANA", Type.GetType("System.String"))
        ' Ordered totals (AMOUNT_*, TAX_TOTAL, QUANT_TOTAL) and shipped totals (the SHIP_*
        ' columns) are kept side by side. Each is its own column, and nothing here computes one
        ' from the other.
        olTbl.Columns.Add("OL_AMOUNT_ORIGNL_PRICE_TOTAL", Type.GetType("System.Decimal"))
        olTbl.Columns.Add("OL_AMOUNT_SELL_PRICE_TOTAL", Type.GetType("System.Decimal"))
        olTbl.Columns.Add("OL_TAX_TOTAL", Type.GetType("System.Decimal"))
        olTbl.Columns.Add("OL_QUANT_TOTAL", Type.GetType("System.Decimal"))
        olTbl.Columns.Add("OL_ORDERUNIT_QUANT_TOTAL", Type.GetType("System.Decimal"))
        olTbl.Columns.Add("OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL", Type.GetType("System.Decimal"))
        olTbl.Columns.Add("OL_SHIP_AMOUNT_SELL_PRICE_TOTAL", Type.GetType("System.Decimal"))
        olTbl.Columns.Add("OL_SHIP_TAX_TOTAL", Type.GetType("System.Decimal"))
        olTbl.Columns.Add("OL_SHIP_QUANT_TOTAL", Type.GetType("System.Decimal"))
        olTbl.Columns.Add("OL_SHIP_UNITQUANT_TOTAL", Type.GetType("System.Decimal"))
        ' The five EXTRA_TEXT, five EXTRA_NUM and two EXTRA_DATE columns have generic names and no
        ' meaning defined here. This same pattern is repeated on the order detail and return
        ' detail tables, so a value written to one of them is read back only by its exact name.
        olTbl.Columns.Add("OL_EXTRA_TEXT1", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_EXTRA_TEXT2", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_EXTRA_TEXT3", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_EXTRA_TEXT4", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_EXTRA_TEXT5", Type.GetType("System.String"))
        olTbl.Columns.Add("OL_EXTRA_NUM1", Type.GetType("System.Decimal"))
        olTbl.Columns.Add("OL_EXTRA_NUM2", Type.GetType("System.Decimal"))
        olTbl.Columns.Add("OL_EXTRA_NUM3", Type.GetType("System.Decimal"))
        olTbl.Columns.Add("OL_EXTRA_NUM4", Type.GetType("System.Decimal"))
        olTbl.Columns.Add("OL_EXTRA_NUM5", Type.GetType("System.Decimal"))
        ' From here to the end of this table the dates are DateTime, unlike the Int32 business
        ' dates above. The two kinds need different handling when read back, for example with
        ' CDate rather than CInt.
        olTbl.Columns.Add("OL_EXTRA_DATE1", Type.GetType("System.DateTime"))
        olTbl.Columns.Add("OL_EXTRA_DATE2", Type.GetType("System.DateTime"))
        ' A new DataRow holds DBNull in every column until it is set, because no DefaultValue is
        ' given here. For example, reading OL_RECV_DATE with CDate on a row that never got a
        ' receive date throws instead of returning a date.
        olTbl.Columns.Add("OL_RECV_DATE", Type.GetType("System.DateTime"))
        olTbl.Columns.Add("OL_TEL_DATE", Type.GetType("System.DateTime"))
        olTbl.Columns.Add("OL_PRINT_REC_DATE", Type.GetType("System.DateTime"))
        olTbl.Columns.Add("OL_PRINT_PICK_DATE", Type.GetType("System.DateTime"))
        olTbl.Columns.Add("OL_PRINT_ORDER_DATE", Type.GetType("System.DateTime"))
        olTbl.Columns.Add("OL_SHIPFIX_DATE", Type.GetType("System.DateTime"))
        olTbl.Columns.Add("OL_SHIPTRANS_DATE", Type.GetType("System.DateTime"))
        olTbl.Columns.Add("OL_PRINT_TRANS_DATE", Type.GetType("System.DateTime"))
        olTbl.Columns.Add("OL_PRINT_TRANSLIST_DATE", Type.GetType("System.DateTime"))
        olTbl.Columns.Add("OL_CREDITSALE_DATE", Type.GetType("System.DateTime"))
        olTbl.Columns.Add("OL_UP_DATE", Type.GetType("System.DateTime"))
        ' OL_UP_DATE and OL_ADD_DATE close the header layout, so they get the two highest ordinals
        ' in olTbl, 96 and 97. Appending a new column after them leaves the ordinals of all
        ' existing columns unchanged.
        olTbl.Columns.Add("OL_ADD_DATE", Type.GetType("System.DateTime"))

    End Sub

    ' *******************************************************************************
    ' Purpose: Create Table for Order Shipment - Details
    ' *******************************************************************************
    Private Sub CreateOrderShipDetailsTable()

        ' The detail layout repeats a subset of the header's key columns (chain, trade number,
        ' payer, buyer, final delivery, claim, seller, ship codes). This lets a detail row be
        ' matched to its header without a reference to the header row.
        odTbl.Columns.Add("OD_INDEX", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_CHAIN_CD", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_TRADE_NUMBER", Type.GetType("System.String"))
        ' OD_LINE_NO and OD_ADD_LINE_NO are String, so sorting on them orders by text: "10" sorts
        ' before "9" unless the values are zero-padded to equal width.
        odTbl.Columns.Add("OD_LINE_NO", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_PAYER_CD", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_BUYER_CD", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_FINL_DELV_CD", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_CLAIM_CD", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_SELLER_CD", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_SELLER_BRANCH", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_SHIP_CD", Type.GetType("System.String"))
        ' OD_FINL_DELV_DATE and OD_SCHEDUL_DATE are Int32 like the header dates, while
        ' OD_DEADLINE_DATE is String. A deadline must therefore be stored as text and parsed
        ' before any date comparison.
        odTbl.Columns.Add("OD_FINL_DELV_DATE", Type.GetType("System.Int32"))
        odTbl.Columns.Add("OD_ADD_LINE_NO", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_MINOR_CATEG", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_DETAIL_CATEG", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_SCHEDUL_DATE", Type.GetType("System.Int32"))
        ' Because this column is String, any value is accepted without conversion, so a malformed
        ' deadline is not caught when it is stored.
        odTbl.Columns.Add("OD_DEADLINE_DATE", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_CENTER_DELV_CD", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_MAKER_CD", Type.GetType("System.String"))
        ' OD_GTIN is kept as String, not as a number. Leading zeros in the item number survive,
        ' and converting it to a numeric type would drop them.
        odTbl.Columns.Add("OD_GTIN", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_ORDER_ITEM_CD", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_SUPP_ITEM_CD", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_ITEM_CD_TYPE", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_ITEM_NAME", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_ITEM_KANA", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_ITEM_SPEC", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_ITEM_SPEC_KANA", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_COLOR_CD", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_COLOR_NAME", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_COLOR_KANA", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_SIZE_CD", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_SIZE_NAME", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_SIZE_KANA", Type.GetType("System.String"))
        ' Unit price columns (ORIGNL_PRICE, SELL_PRICE) and line amount columns (AMOUNT_*) are
        ' stored independently. Nothing here derives an amount from a price times a quantity.
        odTbl.Columns.Add("OD_ORIGNL_PRICE", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_AMOUNT_ORIGNL_PRICE", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_SELL_PRICE", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_AMOUNT_SELL_PRICE", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_ITEM_TAX", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_ORDER_QUANT", Type.GetType("System.Decimal"))
        ' OD_ORDER_UNIT is Decimal, while OD_ORDER_UNIT_CD and OD_ORDER_UNIT_PACKAGE are String.
        ' The numeric unit and its code or package text are held in separate columns and must be
        ' kept in step by the code that fills them.
        odTbl.Columns.Add("OD_ORDER_UNIT", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_ORDER_UNIT_QUANT", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_ORDER_UNIT_CD", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_ORDER_UNIT_PACKAGE", Type.GetType("System.String"))
        ' Shipped quantities and stockout quantities each have a plain and a per-unit Decimal
        ' column. These mirror the ordered quantities above, so a line can record ordered, shipped
        ' and short figures at once.
        odTbl.Columns.Add("OD_SHIP_QUANT", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_SHIP_UNIT_QUANT", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_STOCKOUT_QUANT", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_STOCKOUT_UNIT_QUANT", Type.GetType("System.Decimal"))
        ' OD_STOCKOUT_CD is String, and with no DefaultValue it stays DBNull on lines that never
        ' had a stockout code set.
        odTbl.Columns.Add("OD_STOCKOUT_CD", Type.GetType("System.String"))
        ' The SHIP_* price, amount, order-unit and tax columns repeat the ordered-side figures for
        ' the shipped quantity. They are separate Decimal columns and are not computed from the
        ' ordered ones.
        odTbl.Columns.Add("OD_SHIP_ORIGNL_PRICE", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_SHIP_AMOUNT_ORIGNL_PRICE", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_SHIP_SELL_PRICE", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_SHIP_AMOUNT_SELL_PRICE", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_SHIP_ORDER_UNIT", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_SHIP_ITEM_TAX", Type.GetType("System.Decimal"))
        ' Package shipment and package style numbers are String, so they keep any leading zeros or
        ' letters exactly as given.
        odTbl.Columns.Add("OD_PACKAGE_SHIPMENT_NO", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_SHIP_PACKAGESTYLE_NO", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_EXTRA_TEXT1", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_EXTRA_TEXT2", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_EXTRA_TEXT3", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_EXTRA_TEXT4", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_EXTRA_TEXT5", Type.GetType("System.String"))
        odTbl.Columns.Add("OD_EXTRA_NUM1", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_EXTRA_NUM2", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_EXTRA_NUM3", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_EXTRA_NUM4", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_EXTRA_NUM5", Type.GetType("System.Decimal"))
        odTbl.Columns.Add("OD_EXTRA_DATE1", Type.GetType("System.DateTime"))
        odTbl.Columns.Add("OD_EXTRA_DATE2", Type.GetType("System.DateTime"))
        ' OD_ADD_DATE is the only DateTime column outside the EXTRA pair in the detail layout. The
        ' line-level business dates above it are Int32 or String.
        odTbl.Columns.Add("OD_ADD_DATE", Type.GetType("System.DateTime"))

    End Sub

    ' *******************************************************************************
    ' Purpose: Create Table for Return - List
    ' *******************************************************************************
    Private Sub CreateReturnListTable()

        ' The return header has no RL_INDEX column, unlike OL_INDEX on the shipment header, so its
        ' first column, ordinal 0, is RL_CHAIN_CD.
        rlTbl.Columns.Add("RL_CHAIN_CD", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_PAYER_CD", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_PAYER_GLN", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_BUYER_CD", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_BUYER_GLN", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_BUYER_NAME", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_BUYER_KANA", Type.GetType("System.String"))
        ' RL_TRADE_NUMBER and RL_ADD_TRADE_NUMBER are String keys in the same form as the shipment
        ' header's. Matching a return to a shipment by these values compares text.
        rlTbl.Columns.Add("RL_TRADE_NUMBER", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_ADD_TRADE_NUMBER", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_DIRCT_DELV_CD", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_DIRCT_DELV_GLN", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_DIRCT_DELV_NAME", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_DIRCT_DELV_KANA", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_FINL_DELV_CD", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_FINL_DELV_GLN", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_FINL_DELV_NAME", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_FINL_DELV_KANA", Type.GetType("System.String"))
        ' Unlike the shipment header, the return header has no delivery-route, service, campaign
        ' or shipped-total columns. Code that copies a shipment row into a return row by column
        ' name must skip names that have no counterpart here.
        rlTbl.Columns.Add("RL_SHIPLOC_CD", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_SHIPLOC_GLN", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_SHIPLOC_KANA", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_CLAIM_CD", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_CLAIM_GLN", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_CLAIM_NAME", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_CLAIM_KANA", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_SELLER_CD", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_SELLER_GLN", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_SELLER_NAME", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_SELLER_KANA", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_SELLER_BRANCH", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_SHIP_CD", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_MAJOR_CATEG", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_SUB_MAJOR_CATEG", Type.GetType("System.String"))
        ' RL_TRANS_OWNERSHIP_DATE is the only date column on the return header, and it is Int32.
        ' The matching detail column, RD_TRANS_OWNERSHIP_DATE, is String.
        rlTbl.Columns.Add("RL_TRANS_OWNERSHIP_DATE", Type.GetType("System.Int32"))
        rlTbl.Columns.Add("RL_GOODS_CATEG_CD", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_TRADETYPE_CD", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_PAPERLESS_CD", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_TAXTYPE_CD", Type.GetType("System.String"))
        ' Tax rate and the four totals are Decimal, as on the shipment header. There is no
        ' shipped-side total here because a return header carries one set of figures.
        rlTbl.Columns.Add("RL_TAX_RATE", Type.GetType("System.Decimal"))
        rlTbl.Columns.Add("RL_FREE", Type.GetType("System.String"))
        rlTbl.Columns.Add("RL_AMOUNT_ORIGNL_PRICE_TOTAL", Type.GetType("System.Decimal"))
        rlTbl.Columns.Add("RL_AMOUNT_SELL_PRICE_TOTAL", Type.GetType("System.Decimal"))
        rlTbl.Columns.Add("RL_TAX_TOTAL", Type.GetType("System.Decimal"))
        ' RL_QUANT_TOTAL closes the return header layout. There are no EXTRA or timestamp columns,
        ' so a return header row has no place to record when it was added.
        rlTbl.Columns.Add("RL_QUANT_TOTAL", Type.GetType("System.Decimal"))

    End Sub

    ' *******************************************************************************
    ' Purpose: Create Table for Return - Details
    ' *******************************************************************************
    Private Sub CreateReturnDetailsTable()

        ' The first column of the detail table is named RL_ADD_TRADE_NUMBER, with the header
        ' prefix, not RD_. It takes ordinal 0, so RD_INDEX is ordinal 1, and lookups by name must
        ' use this exact spelling.
        rdTbl.Columns.Add("RL_ADD_TRADE_NUMBER", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_INDEX", Type.GetType("System.String"))
        ' RD_SEQUENCE is a String column that has no counterpart on the shipment detail table. As
        ' text, "10" sorts before "2" unless the values are zero-padded.
        rdTbl.Columns.Add("RD_SEQUENCE", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_CHAIN_CD", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_TRADE_NUMBER", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_LINE_NO", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_PAYER_CD", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_BUYER_CD", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_FINL_DELV_CD", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_CLAIM_CD", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_SELLER_CD", Type.GetType("System.String"))
        ' RD_TRANS_OWNERSHIP_DATE is String, so an Int32 copied from RL_TRANS_OWNERSHIP_DATE is
        ' stored as its text form, for example 20 becomes "20". Reading it back as a number needs
        ' an explicit conversion.
        rdTbl.Columns.Add("RD_TRANS_OWNERSHIP_DATE", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_ADD_LINE_NO", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_MINOR_CATEG", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_DETAIL_CATEG", Type.GetType("System.String"))
        ' RD_RET_REASON_CD has no counterpart on the shipment detail table. It is the one
        ' return-specific code column among these item fields.
        rdTbl.Columns.Add("RD_RET_REASON_CD", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_MAKER_CD", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_GTIN", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_ORDER_ITEM_CD", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_SUPP_ITEM_CD", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_ITEM_CD_TYPE", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_ITEM_NAME", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_ITEM_KANA", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_ITEM_SPEC", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_ITEM_SPEC_KANA", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_COLOR_CD", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_COLOR_NAME", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_COLOR_KANA", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_SIZE_CD", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_SIZE_NAME", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_SIZE_KANA", Type.GetType("System.String"))
        ' Price, amount and tax columns follow the same Decimal pattern as the shipment detail.
        ' The single quantity column, RD_RET_QUANT, takes the place of the separate ordered,
        ' shipped and stockout quantities.
        rdTbl.Columns.Add("RD_ORIGNL_PRICE", Type.GetType("System.Decimal"))
        rdTbl.Columns.Add("RD_AMOUNT_ORIGNL_PRICE", Type.GetType("System.Decimal"))
        rdTbl.Columns.Add("RD_SELL_PRICE", Type.GetType("System.Decimal"))
        rdTbl.Columns.Add("RD_AMOUNT_SELL_PRICE", Type.GetType("System.Decimal"))
        rdTbl.Columns.Add("RD_ITEM_TAX", Type.GetType("System.Decimal"))
        rdTbl.Columns.Add("RD_RET_QUANT", Type.GetType("System.Decimal"))
        ' The EXTRA text, number and date columns repeat the shipment detail's generic layout.
        ' Code that fills EXTRA columns by name can use the same suffixes on both detail tables.
        rdTbl.Columns.Add("RD_EXTRA_TEXT1", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_EXTRA_TEXT2", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_EXTRA_TEXT3", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_EXTRA_TEXT4", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_EXTRA_TEXT5", Type.GetType("System.String"))
        rdTbl.Columns.Add("RD_EXTRA_NUM1", Type.GetType("System.Decimal"))
        rdTbl.Columns.Add("RD_EXTRA_NUM2", Type.GetType("System.Decimal"))
        rdTbl.Columns.Add("RD_EXTRA_NUM3", Type.GetType("System.Decimal"))
        rdTbl.Columns.Add("RD_EXTRA_NUM4", Type.GetType("System.Decimal"))
        rdTbl.Columns.Add("RD_EXTRA_NUM5", Type.GetType("System.Decimal"))
        rdTbl.Columns.Add("RD_EXTRA_DATE1", Type.GetType("System.DateTime"))
        rdTbl.Columns.Add("RD_EXTRA_DATE2", Type.GetType("System.DateTime"))
        ' RD_ADD_DATE is DateTime and is left DBNull on a new row until it is set, like
        ' OD_ADD_DATE on the shipment detail table.
        rdTbl.Columns.Add("RD_ADD_DATE", Type.GetType("System.DateTime"))

    End Sub


End Class
