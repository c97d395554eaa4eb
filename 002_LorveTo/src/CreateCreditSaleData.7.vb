' Computes invoice totals and a status code for receipt rows, and writes credit-sale header and
' detail records from order-shipment rows. All of this works through class-level tables, views and
' total fields shared with the rest of the partial class. For receipts, GetInvoiceDataByAccept
' must run before GetStatusByAccept, because the status compares shipped figures against the
' totals that the first method leaves in the invoice fields. For shipments,
' CreateDataByOrderShipData walks each header row, inserts or updates the header, then clears and
' re-inserts that header's detail lines, and stops at the first result code of 2 or more. Option
' Strict Off lets the late-bound DataRow arithmetic and comparisons below compile.
Option Strict Off
Option Explicit On

Partial Public Class CreateCreditSaleData

    '******************************************************************************
    '   売掛データ作成クラス
    '******************************************************************************

#Region " 非公開変数  "

    'データが存在するかのチェック 存在すればTrue

    '処理元データにより作成した売掛のIndex

    '売上日時

    '受領の金額なんかを入れておく

#End Region

#Region " 定数  "

    'SQL文生成用定数

#End Region

#Region " 受領用  "

#Region " 共通・合計算出  "

    ''' <summary>
    ''' Sets the four invoice total fields for receipt row i to the received totals minus the return
    ''' totals. In non-update mode it also subtracts the returns already held on the existing
    ''' credit-sale row clRow(0), so clRow must hold at least one row in that mode. Results go to
    ''' class fields rather than a return value.
    ''' </summary>
    Private Sub GetInvoiceDataByAccept(ByVal i As Integer, ByVal updateMode As Boolean)
        Try
            ' 返品のない受領は返品計の結合が Null になる：返品 0 として引く
            For Each c As String In New String() {"RL_AMOUNT_ORIGNL_PRICE_TOTAL", "RL_AMOUNT_SELL_PRICE_TOTAL", "RL_TAX_TOTAL", "RL_QUANT_TOTAL"}
                ' Writing 0 back into alTbl means later reads of the same row also see 0, and the
                ' subtractions below never meet DBNull.
                If IsDBNull(alTbl.Rows(i)(c)) Then alTbl.Rows(i)(c) = 0
            Next
            ' Update mode deducts only this receipt's own returns: an AL_AMOUNT_ORIGNL_PRICE_TOTAL
            ' of 1000 with an RL total of 200 gives 800.
            If updateMode = True Then
                '合計金額・数量・消費税データ取得
                orignlPriceTotalInvoice = CInt(alTbl.Rows(i)("AL_AMOUNT_ORIGNL_PRICE_TOTAL") - alTbl.Rows(i)("RL_AMOUNT_ORIGNL_PRICE_TOTAL"))
                sellPriceTotalInvoice = CInt(alTbl.Rows(i)("AL_AMOUNT_SELL_PRICE_TOTAL") - alTbl.Rows(i)("RL_AMOUNT_SELL_PRICE_TOTAL"))
                taxTotalInvoice = CInt(alTbl.Rows(i)("AL_TAX_TOTAL") - alTbl.Rows(i)("RL_TAX_TOTAL"))
                quantTotalInvoice = CInt(alTbl.Rows(i)("AL_QUANT_TOTAL") - alTbl.Rows(i)("RL_QUANT_TOTAL"))
            Else
                '合計金額・数量・消費税データ取得
                orignlPriceTotalInvoice = CInt(alTbl.Rows(i)("AL_AMOUNT_ORIGNL_PRICE_TOTAL") - (alTbl.Rows(i)("RL_AMOUNT_ORIGNL_PRICE_TOTAL") + clRow(0)("CL_ORIGNLPRICE_TOTAL_RETURN")))
                sellPriceTotalInvoice = CInt(alTbl.Rows(i)("AL_AMOUNT_SELL_PRICE_TOTAL") - (alTbl.Rows(i)("RL_AMOUNT_SELL_PRICE_TOTAL") + clRow(0)("CL_SELLPRICE_TOTAL_RETURN")))
                taxTotalInvoice = CInt(alTbl.Rows(i)("AL_TAX_TOTAL") - (alTbl.Rows(i)("RL_TAX_TOTAL") + clRow(0)("CL_TAX_TOTAL_RETURN")))
                quantTotalInvoice = CInt(alTbl.Rows(i)("AL_QUANT_TOTAL") - (alTbl.Rows(i)("RL_QUANT_TOTAL") + clRow(0)("CL_QUANT_TOTAL_RETURN")))
            End If
        Catch ex As Exception
            ' Wraps any failure, such as a missing column or a conversion overflow, in a new
            ' exception that prefixes the original message; the original exception is not attached
            ' as an inner exception.
            Throw New Exception("請求予定項目データ取得エラー　受領" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns 1, 2 or 3 for receipt row i, using the invoice totals from GetInvoiceDataByAccept,
    ''' which must run first for the same row and mode. 2 means the shipped quantity and the
    ''' original-price total both equal the invoice totals, and 3 means they differ. 1 comes from a
    ''' missing order chain code in update mode, or from a mismatch on an existing credit row whose
    ''' CL_STATUS is "8" in non-update mode.
    ''' </summary>
    Private Function GetStatusByAccept(ByVal i As Integer, ByVal updateMode As Boolean) As Integer
        Try
            If updateMode = True Then
                ' In update mode a DBNull OL_CHAIN_CD gives 1 at once, without comparing any
                ' totals.
                If IsDBNull(alTbl.Rows(i)("OL_CHAIN_CD")) = True Then
                    Return 1
                Else
                    ' Both comparisons are evaluated because And does not short-circuit. Under
                    ' Option Strict Off, "=" compares the column values with the Integer fields,
                    ' so 10 shipped against 10 invoiced, together with 800 against 800, gives 2.
                    If alTbl.Rows(i)("OL_SHIP_QUANT_TOTAL") = quantTotalInvoice _
                    And alTbl.Rows(i)("OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL") = orignlPriceTotalInvoice Then
                        Return 2
                    Else
                        Return 3
                    End If
                End If
            Else
                ' Without an order chain code, the shipped figures come from the existing credit
                ' row instead of the order columns.
                If IsDBNull(alTbl.Rows(i)("OL_CHAIN_CD")) = True Then
                    If clRow(0)("CL_QUANT_TOTAL_SHIP") = quantTotalInvoice _
                    And clRow(0)("CL_ORIGNLPRICE_TOTAL_SHIP") = orignlPriceTotalInvoice Then
                        Return 2
                    Else
                        ' Reached only on a mismatch: status "8" on the existing credit row makes
                        ' the result 1 rather than 3.
                        If clRow(0)("CL_STATUS") = "8" Then
                            Return 1
                        Else
                            Return 3
                        End If
                    End If
                Else
                    ' Same rule as in update mode when an order chain code is present: both
                    ' shipped figures must match to get 2.
                    If alTbl.Rows(i)("OL_SHIP_QUANT_TOTAL") = quantTotalInvoice _
                    And alTbl.Rows(i)("OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL") = orignlPriceTotalInvoice Then
                        Return 2
                    Else
                        Return 3
                    End If
                End If
            End If
        Catch ex As Exception
            ' Same wrapping as above, with a status-specific prefix on the message.
            Throw New Exception("状況取得エラー　受領" & vbCrLf & ex.Message)
        End Try
    End Function

#End Region

#Region "処理元出荷データより作成"

    ''' <summary>
    ''' For each row of olTbl it sets dataFlg and the index, then inserts the header. When the
    ''' insert returns 1, it instead reloads the existing credit row and updates it. It then
    ''' replaces that header's detail lines from odView. It returns True only when every row
    ''' succeeds; the first result of 2 or more returns False at once and leaves later rows
    ''' unprocessed.
    ''' </summary>
    Private Function CreateDataByOrderShipData() As Boolean
        Dim i As Integer
        Dim ii As Integer

        Try

            For i = 0 To olTbl.Rows.Count - 1
                ' dataFlg is reset to True for each row and cleared only when the insert reports
                ' an existing header.
                dataFlg = True
                SetIndex(i)
                ' The code reads 1 as "header already exists" and 2 or more as failure; any other
                ' value, such as 0, falls straight through to the details.
                Dim ret As Integer = InsertByOrderShipList(i)
                If ret = 1 Then
                    dataFlg = False
                    '既に存在しているなら
                    If Not GetCreditSaleList(OLINDEX, i) Then
                        Return False
                    End If

                    '自力で更新しな
                    If UpdateByOrderShipList(i) >= 2 Then
                        'ロールバックして戻る
                        Return False
                    End If
                ElseIf ret >= 2 Then
                    ''データの操作が失敗したとき
                    '当該入荷データの処理を中止
                    Return False
                End If

                ' Restricts odView to detail rows whose OD_INDEX equals the first column of the
                ' current header row, ordered by line number, so ii below indexes the view rather
                ' than odTbl.
                odView.RowFilter = "OD_INDEX = '" & olTbl.Rows(i)(0) & "'"
                odView.Sort = "OD_LINE_NO"

                ' Existing details are deleted before re-inserting, so a re-run for an existing
                ' header replaces its lines instead of duplicating them.
                If DeleteCreditSaleDetails() >= 2 Then
                    '失敗したらロールバックして戻る
                    Return False
                End If

                ' Each detail insert reads position ii of the filtered, sorted view, so lines go
                ' in OD_LINE_NO order.
                For ii = 0 To odView.Count - 1
                    If InsertByOrderShipDetails(ii) >= 2 Then
                        ''失敗したらロールバックして戻る
                        Return False
                    End If
                Next

            Next

            Return True

        Catch ex As Exception
            ' Rethrows with only the message text, so the stack trace of the original exception is
            ' not carried along.
            Throw New Exception(ex.Message)
        Finally
            'オブジェクト解放
            olTbl = Nothing
            odTbl = Nothing
            odView = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Builds and runs the INSERT for the credit-sale header from olTbl row i and returns
    ''' engine.executeSQL's result unchanged. CreateDataByOrderShipData reads that result as 1 for
    ''' an existing header and 2 or more for failure.
    ''' </summary>
    Private Function InsertByOrderShipList(ByVal i As Integer) As Integer

        Try
            ' Runs before the string is built, so any shared fields it sets are current when the
            ' VALUES list reads them.
            SetDataByOrderShipList(i)

            'SQLの設定
            strSQL = "INSERT INTO CREDITSALE_LIST (" _
                        & "CL_INDEX ," _
                        & "CL_CHAIN_CD, " _
                        & "CL_PAYER_CD, " _
                        & "CL_PAYER_GLN, " _
                        & "CL_BUYER_CD, " _
                        & "CL_BUYER_GLN, " _
                        & "CL_BUYER_NAME, " _
                        & "CL_BUYER_KANA, " _
                        & "CL_TRADE_NUMBER, " _
                        & "CL_ADD_TRADE_NUMBER, " _
                        & "CL_DIRCT_DELV_CD, " _
                        & "CL_DIRCT_DELV_GLN, " _
                        & "CL_DIRCT_DELV_NAME, " _
                        & "CL_DIRCT_DELV_KANA, " _
                        & "CL_FINL_DELV_CD, " _
                        & "CL_FINL_DELV_GLN, " _
                        & "CL_FINL_DELV_NAME, " _
                        & "CL_FINL_DELV_KANA, " _
                        & "CL_SHIPLOC_CD, " _
                        & "CL_SHIPLOC_GLN, " _
                        & "CL_SHIPLOC_KANA, " _
                        & "CL_DISP_SPACE_CD, " _
                        & "CL_DISP_SPACE_NAME, " _
                        & "CL_DISP_SPACE_KANA, " _
                        & "CL_CLAIM_CD, " _
                        & "CL_CLAIM_GLN, " _
                        & "CL_CLAIM_NAME, " _
                        & "CL_CLAIM_KANA, " _
                        & "CL_SELLER_CD, " _
                        & "CL_SELLER_GLN, " _
                        & "CL_SELLER_NAME, " _
                        & "CL_SELLER_KANA, " _
                        & "CL_SELLER_BRANCH, " _
                        & "CL_SHIP_CD, " _
                        & "CL_SHIPFROM_CD, " _
                        & "CL_RECV_MAKER_CD, " _
                        & "CL_DELV_SHIP_NUMBER, " _
                        & "CL_ROUTE_CD, " _
                        & "CL_DELV_SERVICE_CD, " _
                        & "CL_STOCK_TRANS_CD, " _
                        & "CL_DELV_CD, " _
                        & "CL_MAJOR_CATEG, " _
                        & "CL_SUB_MAJOR_CATEG, " _
                        & "CL_ORDER_DATE, " _
                        & "CL_DIRCT_DELV_DATE, " _
                        & "CL_FINL_DELV_DATE, " _
                        & "CL_CORRECT_DIRCT_DELV_DATE, " _
                        & "CL_TRANS_OWNERSHIP_DATE, " _
                        & "CL_CAMPAIGN_START_DATE, " _
                        & "CL_CAMPAIGN_END_DATE, " _
                        & "CL_GOODS_CATEG_CD, " _
                        & "CL_ORDER_CATEG_CD, " _
                        & "CL_SHIP_NOTIFI_REQ_CD, " _
                        & "CL_EOS_CD, " _
                        & "CL_PB_CD, " _
                        & "CL_TEMPERATURE_CD, " _
                        & "CL_LIQUOR_CD, " _
                        & "CL_TRADETYPE_CD, " _
                        & "CL_PAPERLESS_CD, " _
                        & "CL_FREE, " _
                        & "CL_ORIGNLPRICE_TOTAL_SHIP, " _
                        & "CL_ORIGNLPRICE_TOTAL_INVOICE, " _
                        & "CL_SELLPRICE_TOTAL_SHIP, " _
                        & "CL_SELLPRICE_TOTAL_INVOICE, " _
                        & "CL_TAX_TOTAL_SHIP, " _
                        & "CL_TAX_TOTAL_INVOICE, " _
                        & "CL_QUANT_TOTAL_SHIP, " _
                        & "CL_QUANT_TOTAL_INVOICE, " _
                        & "CL_ORDERUNIT_QUANT_TOTAL_SHIP, " _
                        & "CL_ORDERUNIT_QUANT_TOTAL_INVOICE, " _
                        & "CL_CLAIM_SIGN, " _
                        & "CL_PAY_CONTENTS, " _
                        & "CL_TAXTYPE_CD, " _
                        & "CL_TAX_RATE, " _
                        & "CL_ONLINE_TYPE, " _
                        & "CL_STATUS, " _
                        & "CL_ADD_DATE " _
                        & ") VALUES (" _
                        & "'" & creditIndex & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_CHAIN_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_PAYER_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_PAYER_GLN")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_BUYER_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_BUYER_GLN")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_BUYER_NAME")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_BUYER_KANA")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_TRADE_NUMBER")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_ADD_TRADE_NUMBER")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_DIRCT_DELV_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_DIRCT_DELV_GLN")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_DIRCT_DELV_NAME")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_DIRCT_DELV_KANA")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_FINL_DELV_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_FINL_DELV_GLN")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_FINL_DELV_NAME")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_FINL_DELV_KANA")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_SHIPLOC_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_SHIPLOC_GLN")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_SHIPLOC_KANA")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_DISP_SPACE_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_DISP_SPACE_NAME")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_DISP_SPACE_KANA")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_CLAIM_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_CLAIM_GLN")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_CLAIM_NAME")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_CLAIM_KANA")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_SELLER_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_SELLER_GLN")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_SELLER_NAME")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_SELLER_KANA")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_SELLER_BRANCH")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_SHIP_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_SHIPFROM_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_RECV_MAKER_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_DELV_SHIP_NUMBER")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_ROUTE_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_DELV_SERVICE_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_STOCK_TRANS_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_DELV_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_MAJOR_CATEG")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_SUB_MAJOR_CATEG")) & SC _
                        & olTbl.Rows(i)("OL_ORDER_DATE") & "," _
                        & olTbl.Rows(i)("OL_DIRCT_DELV_DATE") & "," _
                        & olTbl.Rows(i)("OL_FINL_DELV_DATE") & "," _
                        & olTbl.Rows(i)("OL_CORRECT_DIRCT_DELV_DATE") & "," _
                        & transOwnershipDate & "," _
                        & olTbl.Rows(i)("OL_CAMPAIGN_START_DATE") & "," _
                        & olTbl.Rows(i)("OL_CAMPAIGN_END_DATE") & CS _
                        & EscapeSql(olTbl.Rows(i)("OL_GOODS_CATEG_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_ORDER_CATEG_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_SHIP_NOTIFI_REQ_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_EOS_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_PB_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_TEMPERATURE_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_LIQUOR_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_TRADETYPE_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_PAPERLESS_CD")) & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_FREE")) & SC _
                        & olTbl.Rows(i)("OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL") & "," _
                        & orignlPriceTotalInvoice & "," _
                        & olTbl.Rows(i)("OL_SHIP_AMOUNT_SELL_PRICE_TOTAL") & "," _
                        & sellPriceTotalInvoice & "," _
                        & olTbl.Rows(i)("OL_SHIP_TAX_TOTAL") & "," _
                        & taxTotalInvoice & "," _
                        & olTbl.Rows(i)("OL_SHIP_QUANT_TOTAL") & "," _
                        & quantTotalInvoice & "," _
                        & olTbl.Rows(i)("OL_SHIP_UNITQUANT_TOTAL") & "," _
                        & orderunitQuantTotalInvoice & CS _
                        & "+" & SCS _
                        & PAYCONTENTS & SCS _
                        & EscapeSql(olTbl.Rows(i)("OL_TAXTYPE_CD")) & SC _
                        & olTbl.Rows(i)("OL_TAX_RATE") & CS _
                        & "0" & SCS _
                        & GetStatusByOrderShip(i, True) & SC _
                        & "Now()" & ")"

            'SQLの実行
            SetTranOrderShipList(i)
            ' The column list and the VALUES list are positional, so adding or moving a column
            ' needs its value at the same place. Text values pass through EscapeSql, while dates,
            ' totals and the tax rate are concatenated raw and must already form valid SQL
            ' literals. Now() is left for the database to evaluate. The claim sign is the literal
            ' '+' and the online type is the literal '0'.
            Return engine.executeSQL(strSQL)

        Catch ex As Exception
            ' Wraps insert failures with a header-specific prefix on the message.
            Throw New Exception("売掛ヘッダ作成エラー 出荷" & vbCrLf & ex.Message)
        End Try

    End Function

    'SQL文字列リテラル用に引用符をエスケープ
    Private Shared Function EscapeSql(ByVal value As Object) As String
        ' value & "" turns Nothing or DBNull into an empty string before single quotes are
        ' doubled, so it's becomes it''s. The caller still has to place the result inside quotes.
        Return (value & "").Replace("'", "''")
    End Function

#End Region

#End Region

End Class
