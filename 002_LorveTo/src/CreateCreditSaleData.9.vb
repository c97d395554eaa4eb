' Builds and updates credit-sale header and detail rows from accept rows (alTbl, adView), ship
' rows (olTbl, odView) and return rows (rlTbl). New rows take the columns of clTbl or cdTbl, are
' filled by a prefix-mapped copy plus explicit totals, and go to engine.executeDataRow. Changes to
' an existing header (clRow(0)) go through ExecuteParam with positional parameters. creditIndex
' links each header to the detail rows inserted after it, so a header insert or update must come
' before its details. Option Strict Off is needed because CopyByName and Dec index and convert
' plain Object values through late binding.
Option Strict Off
Option Explicit On

' 売掛データ作成の処理（受領・出荷の売掛ヘッダ／明細の登録と更新、返品の反映、
' 出荷の状況）。登録はエンジンの executeDataRow（値は行に入れ、SQL はエンジンが組む）、更新は引数付き SQL。
Partial Public Class CreateCreditSaleData

    ''' <summary>売掛テーブルの空行（列は clTbl / cdTbl と同じ、表名は DB の表名）</summary>
    Private Function NewCreditRow(ByVal src As DataTable, ByVal tableName As String) As DataRow
        ' Clone copies only the columns, so src keeps its rows and the returned row stays detached
        ' from t until the engine writes it.
        Dim t As DataTable = src.Clone()
        t.TableName = tableName
        Return t.NewRow
    End Function

    ''' <summary>接頭辞だけ違う同名の列を写す（AL_X → CL_X など）</summary>
    Private Sub CopyByName(ByVal srcRow As Object, ByVal srcPrefix As String, ByVal dst As DataRow, ByVal dstPrefix As String)
        ' adView and odView supply DataRowView values, while alTbl and rlTbl supply DataRow
        ' values; both are indexed by name, but the column list has to come from the underlying
        ' table.
        Dim cols As DataColumnCollection = If(TypeOf srcRow Is DataRowView, CType(srcRow, DataRowView).Row.Table.Columns, CType(srcRow, DataRow).Table.Columns)
        For Each c As DataColumn In dst.Table.Columns
            ' Strips dstPrefix by length only, so "CL_TRADE_NUMBER" with "AL_" looks up
            ' "AL_TRADE_NUMBER".
            Dim name As String = srcPrefix & c.ColumnName.Substring(dstPrefix.Length)
            ' A missing or null source column leaves the destination at its default, and later
            ' explicit assignments overwrite anything copied here.
            If cols.Contains(name) AndAlso Not IsDBNull(srcRow(name)) Then dst(c.ColumnName) = srcRow(name)
        Next
    End Sub

    ''' <summary>引数付き SQL の実行（0:成功 2:失敗）</summary>
    Private Function ExecuteParam(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
        Try
            ' Uses the controller's shared command, so it runs on that command's connection and
            ' any transaction attached to it.
            Dim cmd As OleDbCommand = dbCtl.p_oleCmd
            cmd.CommandText = sql
            cmd.Parameters.Clear()
            For Each v As Object In values
                ' OleDb binds parameters by position and ignores the "?" name, so values must
                ' follow the order of the ? marks in sql.
                cmd.Parameters.AddWithValue("?", v)
            Next
            cmd.ExecuteNonQuery()
            cmd.Parameters.Clear()
            Return 0
        Catch ex As Exception
            ' A failure appends the message to ERRMSG and returns 2 without rethrowing; callers
            ' decide whether to stop.
            ERRMSG = ERRMSG & vbCrLf & ex.Message
            Return 2
        End Try
    End Function

    ''' <summary>出荷・返品の売掛元はセッションのチェーンの伝票だけ（抽出日時を押す範囲と同じ。モード 0 の出荷・返品の読込はチェーンで絞らない）</summary>
    Private Sub KeepSessionChainRows(ByVal tbl As DataTable, ByVal chainColumn As String)
        ' Walks backwards so RemoveAt never shifts a row that has not been checked yet; a null
        ' chain code counts as a mismatch and is removed.
        For i As Integer = tbl.Rows.Count - 1 To 0 Step -1
            If IsDBNull(tbl.Rows(i)(chainColumn)) OrElse CStr(tbl.Rows(i)(chainColumn)) <> info.CHAIN_CODE Then tbl.Rows.RemoveAt(i)
        Next
    End Sub

    Private Function Dec(ByVal v As Object) As Decimal
        ' A null total becomes 0, so an accept row with no matching return or ship data still
        ' gives zero totals.
        If IsDBNull(v) OrElse v Is Nothing Then Return 0
        Return CDec(v)
    End Function

    ''' <summary>受領の売掛ヘッダ登録（1:既存ヘッダあり）</summary>
    Private Function InsertByAcceptList(ByVal i As Integer) As Integer
        Dim r As DataRow = alTbl.Rows(i)
        ' True requests the new-header case; this call fills the invoice totals read further down.
        GetInvoiceDataByAccept(i, True)
        Dim cl As DataRow = NewCreditRow(clTbl, "CREDITSALE_LIST")
        CopyByName(r, "AL_", cl, "CL_")
        ' creditIndex is not set in this method, so it must already hold the new key; the details
        ' inserted afterwards reuse it.
        cl("CL_INDEX") = creditIndex
        ' The accept row also carries RL_ and OL_SHIP_ columns, so accept, return and ship totals
        ' all come from one row.
        cl("CL_ORIGNLPRICE_TOTAL_ACCEPT") = Dec(r("AL_AMOUNT_ORIGNL_PRICE_TOTAL"))
        cl("CL_SELLPRICE_TOTAL_ACCEPT") = Dec(r("AL_AMOUNT_SELL_PRICE_TOTAL"))
        cl("CL_TAX_TOTAL_ACCEPT") = Dec(r("AL_TAX_TOTAL"))
        cl("CL_QUANT_TOTAL_ACCEPT") = Dec(r("AL_QUANT_TOTAL"))
        cl("CL_ORDERUNIT_QUANT_TOTAL_ACCEPT") = Dec(r("AL_ORDERUNIT_QUANT_TOTAL"))
        cl("CL_ORIGNLPRICE_TOTAL_RETURN") = Dec(r("RL_AMOUNT_ORIGNL_PRICE_TOTAL"))
        cl("CL_SELLPRICE_TOTAL_RETURN") = Dec(r("RL_AMOUNT_SELL_PRICE_TOTAL"))
        cl("CL_TAX_TOTAL_RETURN") = Dec(r("RL_TAX_TOTAL"))
        cl("CL_QUANT_TOTAL_RETURN") = Dec(r("RL_QUANT_TOTAL"))
        cl("CL_ORIGNLPRICE_TOTAL_SHIP") = Dec(r("OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL"))
        cl("CL_SELLPRICE_TOTAL_SHIP") = Dec(r("OL_SHIP_AMOUNT_SELL_PRICE_TOTAL"))
        cl("CL_TAX_TOTAL_SHIP") = Dec(r("OL_SHIP_TAX_TOTAL"))
        cl("CL_QUANT_TOTAL_SHIP") = Dec(r("OL_SHIP_QUANT_TOTAL"))
        cl("CL_ORDERUNIT_QUANT_TOTAL_SHIP") = Dec(r("OL_SHIP_UNITQUANT_TOTAL"))
        cl("CL_ORIGNLPRICE_TOTAL_INVOICE") = orignlPriceTotalInvoice
        cl("CL_SELLPRICE_TOTAL_INVOICE") = sellPriceTotalInvoice
        cl("CL_TAX_TOTAL_INVOICE") = taxTotalInvoice
        cl("CL_QUANT_TOTAL_INVOICE") = quantTotalInvoice
        cl("CL_CLAIM_SIGN") = GetClaimSing()
        cl("CL_PAY_CONTENTS") = PAYCONTENTS
        cl("CL_ONLINE_TYPE") = ONLINETYPE
        cl("CL_STATUS") = CStr(GetStatusByAccept(i, True))
        cl("CL_ADD_DATE") = Now
        Dim ret As Integer = engine.executeDataRow(cl)
        ' 出荷新規（SetTranOrderShipList）と同じく、作ったヘッダを後の突き合わせ用に clTbl にも置く
        If ret = 0 Then clTbl.ImportRow(cl)
        Return ret
    End Function

    ''' <summary>受領で既存の売掛ヘッダ（clRow(0)）を更新する</summary>
    Private Function UpdateByAcceptList(ByVal i As Integer) As Integer
        Dim r As DataRow = alTbl.Rows(i)
        ' Taking the key from the matched header makes both the WHERE clause and later detail
        ' inserts use that header.
        creditIndex = CStr(clRow(0)("CL_INDEX"))
        GetInvoiceDataByAccept(i, False)
        ' Parameter order: four accept totals, four invoice totals, claim sign, status, update
        ' time, then the key.
        Return ExecuteParam("UPDATE CREDITSALE_LIST SET CL_ORIGNLPRICE_TOTAL_ACCEPT = ?, CL_SELLPRICE_TOTAL_ACCEPT = ?, CL_TAX_TOTAL_ACCEPT = ?, CL_QUANT_TOTAL_ACCEPT = ?, " &
                            "CL_ORIGNLPRICE_TOTAL_INVOICE = ?, CL_SELLPRICE_TOTAL_INVOICE = ?, CL_TAX_TOTAL_INVOICE = ?, CL_QUANT_TOTAL_INVOICE = ?, CL_CLAIM_SIGN = ?, CL_STATUS = ?, CL_UP_DATE = ? WHERE CL_INDEX = ?",
                            Dec(r("AL_AMOUNT_ORIGNL_PRICE_TOTAL")), Dec(r("AL_AMOUNT_SELL_PRICE_TOTAL")), Dec(r("AL_TAX_TOTAL")), Dec(r("AL_QUANT_TOTAL")),
                            orignlPriceTotalInvoice, sellPriceTotalInvoice, taxTotalInvoice, quantTotalInvoice, GetClaimSing(), CStr(GetStatusByAccept(i, False)), Now, creditIndex)
    End Function

    ''' <summary>受領明細（adView の ro 行）から売掛明細を登録する</summary>
    Private Function InsertByAcceptDetails(ByVal ro As Integer) As Integer
        Dim v As DataRowView = adView(ro)
        Dim cd As DataRow = NewCreditRow(cdTbl, "CREDITSALE_DETAILS")
        ' The accept view also carries RD_ and OD_SHIP_ columns, and the return and ship values
        ' are taken from those.
        CopyByName(v, "AD_", cd, "CD_")
        cd("CD_INDEX") = creditIndex
        cd("CD_ORIGNL_PRICE_ACCEPT") = Dec(v("AD_ORIGNL_PRICE"))
        cd("CD_AMOUNT_ORIGNL_PRICE_ACCEPT") = Dec(v("AD_AMOUNT_ORIGNL_PRICE"))
        cd("CD_SELL_PRICE_ACCEPT") = Dec(v("AD_SELL_PRICE"))
        cd("CD_AMOUNT_SELL_PRICE_ACCEPT") = Dec(v("AD_AMOUNT_SELL_PRICE"))
        cd("CD_ITEM_TAX_ACCEPT") = Dec(v("AD_ITEM_TAX"))
        cd("CD_ORIGNL_PRICE_RETURN") = Dec(v("RD_ORIGNL_PRICE"))
        cd("CD_AMOUNT_ORIGNL_PRICE_RETURN") = Dec(v("RD_AMOUNT_ORIGNL_PRICE"))
        cd("CD_SELL_PRICE_RETURN") = Dec(v("RD_SELL_PRICE"))
        cd("CD_AMOUNT_SELL_PRICE_RETURN") = Dec(v("RD_AMOUNT_SELL_PRICE"))
        cd("CD_ITEM_TAX_RETURN") = Dec(v("RD_ITEM_TAX"))
        cd("CD_RETURN_QUANT") = Dec(v("RD_RET_QUANT"))
        cd("CD_ORIGNL_PRICE_SHIP") = Dec(v("OD_SHIP_ORIGNL_PRICE"))
        cd("CD_AMOUNT_ORIGNL_PRICE_SHIP") = Dec(v("OD_SHIP_AMOUNT_ORIGNL_PRICE"))
        cd("CD_SELL_PRICE_SHIP") = Dec(v("OD_SHIP_SELL_PRICE"))
        cd("CD_AMOUNT_SELL_PRICE_SHIP") = Dec(v("OD_SHIP_AMOUNT_SELL_PRICE"))
        cd("CD_ITEM_TAX_SHIP") = Dec(v("OD_SHIP_ITEM_TAX"))
        cd("CD_ADD_DATE") = Now
        Return engine.executeDataRow(cd)
    End Function

    ''' <summary>出荷で既存の売掛ヘッダ（clRow(0)）の出荷計を更新する</summary>
    Private Function UpdateByOrderShipList(ByVal i As Integer) As Integer
        Dim r As DataRow = olTbl.Rows(i)
        creditIndex = CStr(clRow(0)("CL_INDEX"))
        ' Runs before the status is computed and before creditIndex is used by the detail inserts.
        SetDataByOrderShipList(i)
        Return ExecuteParam("UPDATE CREDITSALE_LIST SET CL_ORIGNLPRICE_TOTAL_SHIP = ?, CL_SELLPRICE_TOTAL_SHIP = ?, CL_TAX_TOTAL_SHIP = ?, CL_QUANT_TOTAL_SHIP = ?, CL_ORDERUNIT_QUANT_TOTAL_SHIP = ?, CL_STATUS = ?, CL_UP_DATE = ? WHERE CL_INDEX = ?",
                            Dec(r("OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL")), Dec(r("OL_SHIP_AMOUNT_SELL_PRICE_TOTAL")), Dec(r("OL_SHIP_TAX_TOTAL")), Dec(r("OL_SHIP_QUANT_TOTAL")),
                            Dec(r("OL_SHIP_UNITQUANT_TOTAL")), CStr(GetStatusByOrderShip(i, False)), Now, creditIndex)
    End Function

    ''' <summary>出荷明細（odView の ii 行）から売掛明細を登録する</summary>
    Private Function InsertByOrderShipDetails(ByVal ii As Integer) As Integer
        Dim v As DataRowView = odView(ii)
        Dim cd As DataRow = NewCreditRow(cdTbl, "CREDITSALE_DETAILS")
        ' Copied twice: OD_X fills CD_X first, then OD_SHIP_X overwrites CD_X where the ship
        ' column exists and is not null.
        CopyByName(v, "OD_", cd, "CD_")
        CopyByName(v, "OD_SHIP_", cd, "CD_")
        cd("CD_INDEX") = creditIndex
        cd("CD_TRANS_OWNERSHIP_DATE") = transOwnershipDate
        cd("CD_ORIGNL_PRICE_SHIP") = Dec(v("OD_SHIP_ORIGNL_PRICE"))
        cd("CD_AMOUNT_ORIGNL_PRICE_SHIP") = Dec(v("OD_SHIP_AMOUNT_ORIGNL_PRICE"))
        cd("CD_SELL_PRICE_SHIP") = Dec(v("OD_SHIP_SELL_PRICE"))
        cd("CD_AMOUNT_SELL_PRICE_SHIP") = Dec(v("OD_SHIP_AMOUNT_SELL_PRICE"))
        cd("CD_ITEM_TAX_SHIP") = Dec(v("OD_SHIP_ITEM_TAX"))
        cd("CD_ADD_DATE") = Now
        Return engine.executeDataRow(cd)
    End Function

    ''' <summary>
    ''' 出荷の売掛状況：非調整モード(0)は受領待ち 1、調整モードは出荷計を請求計とするので 2。
    ''' 更新で既存ヘッダが受領済み(2/3)なら、受領計と出荷計の一致で 2、不一致で 3。
    ''' </summary>
    Private Function GetStatusByOrderShip(ByVal i As Integer, ByVal newMode As Boolean) As Integer
        ' A new header, a missing header or an accept quantity of 0 all count as not yet accepted;
        ' in mode 0 this gives 1.
        If newMode OrElse clRow Is Nothing OrElse clRow.Length = 0 OrElse Dec(clRow(0)("CL_QUANT_TOTAL_ACCEPT")) = 0 Then
            Return If(info.CREDITSALE_MODE = 0, 1, 2)
        End If
        ' Only quantity and original-price totals are compared; with 10 and 1000 accepted, a ship
        ' of 10 and 1000 gives 2, and a ship of 9 gives 3.
        If Dec(clRow(0)("CL_QUANT_TOTAL_ACCEPT")) = Dec(olTbl.Rows(i)("OL_SHIP_QUANT_TOTAL")) _
        AndAlso Dec(clRow(0)("CL_ORIGNLPRICE_TOTAL_ACCEPT")) = Dec(olTbl.Rows(i)("OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL")) Then
            Return 2
        End If
        Return 3
    End Function

    ''' <summary>
    ''' 売掛データ作成処理(返品)：返品の伝票に合う売掛ヘッダ（GetCreditSaleList RL）の返品計を足し、
    ''' 請求計から引く。合うヘッダのない返品は返品だけの売掛ヘッダ（符号 -）として登録する。
    ''' </summary>
    Private Function CreateDataByReturnDate() As Boolean
        ' Returns True when there is nothing to do: a mode other than 0, or no return table.
        If info.CREDITSALE_MODE <> 0 OrElse rlTbl Is Nothing Then Return True
        For i As Integer = 0 To rlTbl.Rows.Count - 1
            Dim r As DataRow = rlTbl.Rows(i)
            Dim price As Decimal = Dec(r("RL_AMOUNT_ORIGNL_PRICE_TOTAL")), sell As Decimal = Dec(r("RL_AMOUNT_SELL_PRICE_TOTAL"))
            Dim tax As Decimal = Dec(r("RL_TAX_TOTAL")), quant As Decimal = Dec(r("RL_QUANT_TOTAL"))
            ' Takes the matched-header branch only when the lookup succeeds and clRow holds a row.
            If GetCreditSaleList(RLINDEX, i) AndAlso clRow IsNot Nothing AndAlso clRow.Length > 0 Then
                creditIndex = CStr(clRow(0)("CL_INDEX"))
                ' Each value is passed twice, once added to the return total and once subtracted
                ' from the invoice total; an invoice of 5000 with a return of 1200 becomes 3800. A
                ' failure stops the loop, so later returns are left unprocessed.
                If ExecuteParam("UPDATE CREDITSALE_LIST SET CL_ORIGNLPRICE_TOTAL_RETURN = CL_ORIGNLPRICE_TOTAL_RETURN + ?, CL_SELLPRICE_TOTAL_RETURN = CL_SELLPRICE_TOTAL_RETURN + ?, " &
                                "CL_TAX_TOTAL_RETURN = CL_TAX_TOTAL_RETURN + ?, CL_QUANT_TOTAL_RETURN = CL_QUANT_TOTAL_RETURN + ?, CL_ORIGNLPRICE_TOTAL_INVOICE = CL_ORIGNLPRICE_TOTAL_INVOICE - ?, " &
                                "CL_SELLPRICE_TOTAL_INVOICE = CL_SELLPRICE_TOTAL_INVOICE - ?, CL_TAX_TOTAL_INVOICE = CL_TAX_TOTAL_INVOICE - ?, CL_QUANT_TOTAL_INVOICE = CL_QUANT_TOTAL_INVOICE - ?, CL_UP_DATE = ? WHERE CL_INDEX = ?",
                                price, sell, tax, quant, price, sell, tax, quant, Now, creditIndex) >= 2 Then Return False
            Else
                ' Runs before creditIndex is read as the key of the new return-only header.
                SetIndex(i)
                Dim cl As DataRow = NewCreditRow(clTbl, "CREDITSALE_LIST")
                CopyByName(r, "RL_", cl, "CL_")
                cl("CL_INDEX") = creditIndex
                ' A non-empty added trade number replaces the trade number copied from RL_.
                If Not IsDBNull(r("RL_ADD_TRADE_NUMBER")) AndAlso CStr(r("RL_ADD_TRADE_NUMBER")) <> "" Then cl("CL_TRADE_NUMBER") = r("RL_ADD_TRADE_NUMBER")
                cl("CL_ORIGNLPRICE_TOTAL_RETURN") = price : cl("CL_SELLPRICE_TOTAL_RETURN") = sell
                cl("CL_TAX_TOTAL_RETURN") = tax : cl("CL_QUANT_TOTAL_RETURN") = quant
                ' With no header to subtract from, the invoice totals are the negated return
                ' totals; a return of 1200 gives -1200.
                cl("CL_ORIGNLPRICE_TOTAL_INVOICE") = -price : cl("CL_SELLPRICE_TOTAL_INVOICE") = -sell
                cl("CL_TAX_TOTAL_INVOICE") = -tax : cl("CL_QUANT_TOTAL_INVOICE") = -quant
                cl("CL_CLAIM_SIGN") = MINUS
                cl("CL_PAY_CONTENTS") = PAYCONTENTS
                cl("CL_ONLINE_TYPE") = ONLINETYPE
                cl("CL_STATUS") = "1"
                cl("CL_ADD_DATE") = Now
                If engine.executeDataRow(cl) >= 2 Then Return False
                ' Like the accept insert, this keeps the new header in clTbl after a successful
                ' write.
                clTbl.ImportRow(cl)
            End If
        Next
        Return True
    End Function

End Class
