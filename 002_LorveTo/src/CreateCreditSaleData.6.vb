' Builds credit-sale header and detail data from accept, ship and return records held in shared
' tables. It assembles each SQL statement in the shared strSQL field and runs it through engine.
' CreateCreditSale drives a run in order: accept, then ship, then return creation, and it stamps
' the source tables' extraction dates only after all three succeed. For each accept row, SetIndex
' mints a new creditIndex from a timestamp and counter; if the row belongs to an existing header,
' GetCreditSaleList swaps in that header's index, and the delete and insert steps that follow then
' act on it. Engine results are read as status codes where 2 or more means failure.
Option Strict Off
Option Explicit On

Imports ZenmeRa
Imports IT2ShareInfo

Partial Public Class CreateCreditSaleData
    '共有情報
    'DBエンジン

    'SQL

    '受領テーブル
    '受領明細テーブル
    '受領明細VIEW
    '出荷テーブル
    '返品テーブル
    '売掛ヘッダテーブル
    '売掛明細テーブル

    'データ有
    '新規インデックス値
    '連番

    '売上元金額顧客請求合計
    'エラーメッセージ
    'エラー項目リスト
    'テーブルインデックスKey

    ''' <summary>
    ''' SELECT文作成
    ''' </summary>
    ''' <returns>検索SQL</returns>
    Private Function GetSelectSqlByCreditSaleDetails() As String
        Try

            'SQL生成
            strSQL = "SELECT CD_INDEX, CD_CHAIN_CD, CD_TRADE_NUMBER, CD_LINE_NO, CD_PAYER_CD, CD_BUYER_CD, "
            strSQL += "CD_FINL_DELV_CD, CD_CLAIM_CD, CD_SELLER_CD, "
            ' IIf here is evaluated by the database inside the query; each wrapped numeric or date
            ' column comes back as 0 instead of Null. Unwrapped columns such as CD_DEADLINE_DATE
            ' and CD_EXTRA_DATE1 can still return Null.
            strSQL += "IIf(CD.CD_TRANS_OWNERSHIP_DATE Is Null,0,CD.CD_TRANS_OWNERSHIP_DATE) AS CD_TRANS_OWNERSHIP_DATE, CD_ADD_LINE_NO, "
            strSQL += "CD_MINOR_CATEG, CD_DETAIL_CATEG, "
            strSQL += "IIf(CD.CD_SCHEDUL_DATE Is Null,0,CD.CD_SCHEDUL_DATE) AS CD_SCHEDUL_DATE, CD_DEADLINE_DATE, CD_CENTER_DELV_CD, "
            strSQL += "CD_MAKER_CD, CD_GTIN, CD_ORDER_ITEM_CD, CD_SUPP_ITEM_CD, CD_ITEM_CD_TYPE, CD_ITEM_NAME, "
            strSQL += "CD_ITEM_KANA, CD_ITEM_SPEC, CD_ITEM_SPEC_KANA, CD_COLOR_CD, CD_COLOR_NAME, CD_COLOR_KANA, "
            strSQL += "CD_SIZE_CD, CD_SIZE_NAME, CD_SIZE_KANA, "
            strSQL += "IIf(CD.CD_ORIGNL_PRICE_SHIP Is Null,0,CD.CD_ORIGNL_PRICE_SHIP) AS CD_ORIGNL_PRICE_SHIP, "
            strSQL += "IIf(CD.CD_ORIGNL_PRICE_ACCEPT Is Null,0,CD.CD_ORIGNL_PRICE_ACCEPT) AS CD_ORIGNL_PRICE_ACCEPT, "
            strSQL += "IIf(CD.CD_ORIGNL_PRICE_RETURN Is Null,0,CD.CD_ORIGNL_PRICE_RETURN) AS CD_ORIGNL_PRICE_RETURN, "
            strSQL += "IIf(CD.CD_AMOUNT_ORIGNL_PRICE_SHIP Is Null,0,CD.CD_AMOUNT_ORIGNL_PRICE_SHIP) AS CD_AMOUNT_ORIGNL_PRICE_SHIP, "
            strSQL += "IIf(CD.CD_AMOUNT_ORIGNL_PRICE_ACCEPT Is Null,0,CD.CD_AMOUNT_ORIGNL_PRICE_ACCEPT) AS CD_AMOUNT_ORIGNL_PRICE_ACCEPT, "
            strSQL += "IIf(CD.CD_AMOUNT_ORIGNL_PRICE_RETURN Is Null,0,CD.CD_AMOUNT_ORIGNL_PRICE_RETURN) AS CD_AMOUNT_ORIGNL_PRICE_RETURN, "
            strSQL += "IIf(CD.CD_SELL_PRICE_SHIP Is Null,0,CD.CD_SELL_PRICE_SHIP) AS CD_SELL_PRICE_SHIP, "
            strSQL += "IIf(CD.CD_SELL_PRICE_ACCEPT Is Null,0,CD.CD_SELL_PRICE_ACCEPT) AS CD_SELL_PRICE_ACCEPT, "
            strSQL += "IIf(CD.CD_SELL_PRICE_RETURN Is Null,0,CD.CD_SELL_PRICE_RETURN) AS CD_SELL_PRICE_RETURN, "
            strSQL += "IIf(CD.CD_AMOUNT_SELL_PRICE_SHIP Is Null,0,CD.CD_AMOUNT_SELL_PRICE_SHIP) AS CD_AMOUNT_SELL_PRICE_SHIP, "
            strSQL += "IIf(CD.CD_AMOUNT_SELL_PRICE_ACCEPT Is Null,0,CD.CD_AMOUNT_SELL_PRICE_ACCEPT) AS CD_AMOUNT_SELL_PRICE_ACCEPT, "
            strSQL += "IIf(CD.CD_AMOUNT_SELL_PRICE_RETURN Is Null,0,CD.CD_AMOUNT_SELL_PRICE_RETURN) AS CD_AMOUNT_SELL_PRICE_RETURN, "
            strSQL += "IIf(CD.CD_ITEM_TAX_SHIP Is Null,0,CD.CD_ITEM_TAX_SHIP) AS CD_ITEM_TAX_SHIP, "
            strSQL += "IIf(CD.CD_ITEM_TAX_ACCEPT Is Null,0,CD.CD_ITEM_TAX_ACCEPT) AS CD_ITEM_TAX_ACCEPT, "
            strSQL += "IIf(CD.CD_ITEM_TAX_RETURN Is Null,0,CD.CD_ITEM_TAX_RETURN) AS CD_ITEM_TAX_RETURN, "
            strSQL += "IIf(CD.CD_ORDER_QUANT Is Null,0,CD.CD_ORDER_QUANT) AS CD_ORDER_QUANT, "
            strSQL += "IIf(CD.CD_ORDER_UNIT Is Null,0,CD.CD_ORDER_UNIT) AS CD_ORDER_UNIT, "
            strSQL += "IIf(CD.CD_ORDER_UNIT_QUANT Is Null,0,CD.CD_ORDER_UNIT_QUANT) AS CD_ORDER_UNIT_QUANT, "
            strSQL += "CD_ORDER_UNIT_CD, CD_ORDER_UNIT_PACKAGE, "
            strSQL += "IIf(CD.CD_SHIP_QUANT Is Null,0,CD.CD_SHIP_QUANT) AS CD_SHIP_QUANT, "
            strSQL += "IIf(CD.CD_SHIP_UNIT_QUANT Is Null,0,CD.CD_SHIP_UNIT_QUANT) AS CD_SHIP_UNIT_QUANT, "
            strSQL += "IIf(CD.CD_ACCEPT_QUANT Is Null,0,CD.CD_ACCEPT_QUANT) AS CD_ACCEPT_QUANT, "
            strSQL += "IIf(CD.CD_ACCEPT_UNIT_QUANT Is Null,0,CD.CD_ACCEPT_UNIT_QUANT) AS CD_ACCEPT_UNIT_QUANT, "
            strSQL += "IIf(CD.CD_RETURN_QUANT Is Null,0,CD.CD_RETURN_QUANT) AS CD_RETURN_QUANT, "
            strSQL += "CD_CORRECT_REASON_CD, CD_EXTRA_TEXT1, CD_EXTRA_TEXT2, CD_EXTRA_TEXT3, CD_EXTRA_TEXT4, CD_EXTRA_TEXT5, "
            strSQL += "IIf(CD.CD_EXTRA_NUM1 Is Null,0,CD.CD_EXTRA_NUM1) AS CD_EXTRA_NUM1, "
            strSQL += "IIf(CD.CD_EXTRA_NUM2 Is Null,0,CD.CD_EXTRA_NUM2) AS CD_EXTRA_NUM2, "
            strSQL += "IIf(CD.CD_EXTRA_NUM3 Is Null,0,CD.CD_EXTRA_NUM3) AS CD_EXTRA_NUM3, "
            strSQL += "IIf(CD.CD_EXTRA_NUM4 Is Null,0,CD.CD_EXTRA_NUM4) AS CD_EXTRA_NUM4, "
            strSQL += "IIf(CD.CD_EXTRA_NUM5 Is Null,0,CD.CD_EXTRA_NUM5) AS CD_EXTRA_NUM5, "
            strSQL += "CD_EXTRA_DATE1, CD_EXTRA_DATE2, CD_ADD_DATE "

            ' There is no WHERE clause, so detail rows of every chain and index are selected. The
            ' text is also left in strSQL, where the next SQL builder overwrites it.
            strSQL += "FROM CREDITSALE_DETAILS AS CD"

            '検索SQL返却
            Return strSQL

        Catch ex As Exception
            ' Only the original message is carried into the new exception.
            Throw New Exception(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' 売掛データ作成処理
    ''' </summary>
    ''' <returns>処理結果</returns>
    Private Function CreateCreditSale() As Boolean
        ' The stages run in a fixed order, and the first one that returns False stops the run.
        Try
            '売掛データ作成処理(受領)
            If Not CreateDataByAcceptData() Then
                ' ERRMSG names the failing stage. Later stages are skipped, and nothing here
                ' undoes rows written by earlier stages.
                ERRMSG = "売掛データ作成エラー 受領"
                Return False
            End If

            '売掛データ作成処理(出荷)
            If Not CreateDataByOrderShipData() Then
                ERRMSG = "売掛データ作成エラー 出荷"
                Return False
            End If

            '売掛データ作成処理(返品)
            If Not CreateDataByReturnDate() Then
                ERRMSG = "売掛データ作成エラー 返品"
                Return False
            End If

            '処理終了日時更新
            If Not UpdateCreditSaleDate() Then
                ' This is reached only after all three creation stages returned True, so a run
                ' with a failed stage never stamps extraction dates.
                ERRMSG = "売掛データ作成エラー 売掛抽出日時更新"
                Return False
            End If

            Return True
        Catch ex As Exception
            ' The stage-level message is prefixed so the caller sees where inside credit-sale
            ' creation the exception arose.
            Throw New Exception("売掛データ作成エラー" & vbCrLf & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' インデックス採番
    ''' </summary>
    ''' <param name="i">行番号</param>
    Private Sub SetIndex(ByVal i As Integer)
        Try
            '新規インデックスセット
            creditIndex = Format(System.DateTime.Now, "yyMMddhhmmssfff") & Format(iCnt, "00000")
            ' iCnt is not reset here, so it keeps rising across every row and call that mints an
            ' index.
            iCnt += 1
        Catch ex As Exception
            Throw New Exception("新規インデックス採番エラー" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' SHIPデータ作成モード追加WHERE句取得
    ''' </summary>
    Private Function GetCreditSaleKey() As String
        Try

            Dim retSql As String = String.Empty
            ' The extra conditions apply only in mode 1; any other mode returns an empty string,
            ' which leaves the caller's WHERE clause unchanged.
            If info.CREDITSALE_MODE = 1 Then
                If info.CREDITSALE_KEY1.Length > 0 Then
                    ' Each key is appended as raw condition text. For example, KEY1 "X" with an
                    ' empty KEY2 gives " AND X", and an empty key is skipped.
                    retSql = retSql & " AND " & info.CREDITSALE_KEY1
                End If
                If info.CREDITSALE_KEY2.Length > 0 Then
                    retSql = retSql & " AND " & info.CREDITSALE_KEY2
                End If
            End If

            Return retSql

        Catch ex As Exception
            Throw New Exception("SHIPモード追加WHERE句取得エラー" & vbCrLf & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' 売掛抽出日時更新
    ''' </summary>
    ''' <returns>処理結果</returns>
    Private Function UpdateCreditSaleDate() As Boolean
        Try
            ' Accept and return rows are stamped only in mode 0, while ship rows are stamped in
            ' every mode.
            If info.CREDITSALE_MODE = 0 Then

                'SQL文作成(受領)
                strSQL = "UPDATE ACCEPT_LIST SET AL_CREDITSALE_DATE = NOW()"
                ' Apostrophes in the chain code are doubled so the value stays inside its SQL
                ' string literal. Only rows not yet stamped are touched, so rows extracted earlier
                ' keep their first date.
                strSQL += " WHERE AL_CREDITSALE_DATE Is Null AND AL_CHAIN_CD = '" & Replace(info.CHAIN_CODE, "'", "''") & "'"

                ' The result is treated as a status, not a row count: 0 or 1 passes, and 2 or more
                ' aborts before the remaining tables are stamped.
                If engine.executeSQL(strSQL) >= 2 Then
                    Return False
                End If

                'SQL文作成(返品)
                strSQL = "UPDATE RETURN_LIST SET RL_CREDITSALE_DATE = NOW()"
                strSQL += " WHERE RL_CREDITSALE_DATE Is Null AND RL_CHAIN_CD = '" & Replace(info.CHAIN_CODE, "'", "''") & "'"

                If engine.executeSQL(strSQL) >= 2 Then
                    Return False
                End If

            End If

            'SQL文作成(出荷)
            strSQL = "UPDATE ORDERSHIP_LIST SET OL_CREDITSALE_DATE = NOW() "
            strSQL += "WHERE OL_CHAIN_CD = '" & Replace(info.CHAIN_CODE, "'", "''") & SAND
            ' Only ship rows that already carry a ship-transfer date and have not yet been stamped
            ' are marked.
            strSQL += "OL_CREDITSALE_DATE IS NULL AND OL_SHIPTRANS_DATE IS NOT NULL"
            ' In mode 1 the configured conditions narrow which ship rows are stamped.
            strSQL += GetCreditSaleKey()

            If engine.executeSQL(strSQL) >= 2 Then
                Return False
            End If

            Return True
        Catch ex As Exception
            Throw New Exception("売掛抽出日時更新エラー" & vbCrLf & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' 売掛ヘッダーデータ削除
    ''' </summary>
    Private Function DeleteCreditSaleList() As Integer
        Try
            'SQL生成
            strSQL = "DELETE FROM CREDITSALE_LIST"
            ' The header is removed by the current creditIndex together with the chain code. The
            ' engine status is returned for the caller to judge.
            strSQL += " WHERE CL_INDEX = '" & Replace(creditIndex, "'", "''") & "' AND CL_CHAIN_CD = '" & Replace(info.CHAIN_CODE, "'", "''") & "'"
            '実行
            Return engine.executeSQL(strSQL)

        Catch ex As Exception
            Throw New Exception("売掛ヘッダ削除エラー" & vbCrLf & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' 売掛データ削除
    ''' </summary>
    Private Function DeleteCreditSaleDetails() As Integer
        Try
            'SQL生成
            strSQL = "DELETE FROM CREDITSALE_DETAILS"
            ' Removes every detail row of the current creditIndex for this chain.
            ' CreateDataByAcceptData calls this before reinserting details, so repeated runs do
            ' not duplicate lines.
            strSQL += " WHERE CD_INDEX = '" & Replace(creditIndex, "'", "''") & "' AND CD_CHAIN_CD = '" & Replace(info.CHAIN_CODE, "'", "''") & "'"
            '実行
            Return engine.executeSQL(strSQL)

        Catch ex As Exception
            Throw New Exception("売掛明細データ削除エラー" & vbCrLf & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' 請求金額符号取得処理
    ''' </summary>
    ''' <returns>符号</returns>
    Private Function GetClaimSing() As String
        Try
            '符号取得処理
            If orignlPriceTotalInvoice < 0 Then
                Return "-"
            End If
            Return "+"
        Catch ex As Exception
            Throw New Exception("請求金額符号取得エラー" & vbCrLf & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' 売掛ヘッダーデータの存在チェック
    ''' </summary>
    ''' <param name="key">テーブルのインデックス</param>
    ''' <param name="i">行番号</param>
    ''' <returns>処理結果 True:データ有 False:データ無</returns>
    Private Function GetCreditSaleList(ByVal key As String, ByVal i As Integer) As Boolean
        Try
            ' Builds a filter for DataTable.Select on the in-memory clTbl; the database is not
            ' queried. Row values are inserted without quote doubling.
            Select Case key
                Case ALINDEX
                    strSQL = "CL_CHAIN_CD = '" & alTbl.Rows(i).Item("AL_CHAIN_CD") & SAND
                    strSQL += "CL_PAYER_CD = '" & alTbl.Rows(i).Item("AL_PAYER_CD") & SAND
                    strSQL += "CL_BUYER_CD = '" & alTbl.Rows(i).Item("AL_BUYER_CD") & SAND
                    strSQL += "CL_TRADE_NUMBER = '" & alTbl.Rows(i).Item("AL_TRADE_NUMBER") & SAND
                    strSQL += "CL_FINL_DELV_CD = '" & alTbl.Rows(i).Item("AL_FINL_DELV_CD") & SAND
                    strSQL += "CL_CLAIM_CD = '" & alTbl.Rows(i).Item("AL_CLAIM_CD") & SAND
                    strSQL += "CL_SELLER_CD = '" & alTbl.Rows(i).Item("AL_SELLER_CD") & SAND
                    ' Accept rows match on the final delivery date, return rows on the
                    ' ownership-transfer date, and ship rows on the final delivery date.
                    strSQL += "CL_FINL_DELV_DATE = '" & alTbl.Rows(i).Item("AL_FINL_DELV_DATE") & "'"

                Case RLINDEX
                    Dim tradeNumber As String
                    ' The additional trade number wins only when it is neither Null nor empty. For
                    ' example, an ADD value "" falls back to RL_TRADE_NUMBER.
                    If IsDBNull(rlTbl.Rows(i).Item("RL_ADD_TRADE_NUMBER")) Then
                        tradeNumber = CType(rlTbl.Rows(i).Item("RL_TRADE_NUMBER"), String)
                    Else
                        If rlTbl.Rows(i).Item("RL_ADD_TRADE_NUMBER") = "" Then
                            tradeNumber = CType(rlTbl.Rows(i).Item("RL_TRADE_NUMBER"), String)
                        Else
                            tradeNumber = CType(rlTbl.Rows(i).Item("RL_ADD_TRADE_NUMBER"), String)
                        End If
                    End If

                    strSQL = "CL_CHAIN_CD = '" & rlTbl.Rows(i).Item("RL_CHAIN_CD") & SAND
                    strSQL += "CL_PAYER_CD = '" & rlTbl.Rows(i).Item("RL_PAYER_CD") & SAND
                    strSQL += "CL_BUYER_CD = '" & rlTbl.Rows(i).Item("RL_BUYER_CD") & SAND
                    strSQL += "CL_TRADE_NUMBER = '" & tradeNumber & SAND
                    strSQL += "CL_FINL_DELV_CD = '" & rlTbl.Rows(i).Item("RL_FINL_DELV_CD") & SAND
                    strSQL += "CL_CLAIM_CD = '" & rlTbl.Rows(i).Item("RL_CLAIM_CD") & SAND
                    strSQL += "CL_SELLER_CD = '" & rlTbl.Rows(i).Item("RL_SELLER_CD") & SAND
                    strSQL += "CL_TRANS_OWNERSHIP_DATE = '" & rlTbl.Rows(i).Item("RL_TRANS_OWNERSHIP_DATE") & "'"

                Case OLINDEX
                    strSQL = "CL_CHAIN_CD = '" & olTbl.Rows(i).Item("OL_CHAIN_CD") & SAND
                    strSQL += "CL_PAYER_CD = '" & olTbl.Rows(i).Item("OL_PAYER_CD") & SAND
                    strSQL += "CL_BUYER_CD = '" & olTbl.Rows(i).Item("OL_BUYER_CD") & SAND
                    strSQL += "CL_TRADE_NUMBER = '" & olTbl.Rows(i).Item("OL_TRADE_NUMBER") & SAND
                    strSQL += "CL_FINL_DELV_CD = '" & olTbl.Rows(i).Item("OL_FINL_DELV_CD") & SAND
                    strSQL += "CL_CLAIM_CD = '" & olTbl.Rows(i).Item("OL_CLAIM_CD") & SAND
                    strSQL += "CL_SELLER_CD = '" & olTbl.Rows(i).Item("OL_SELLER_CD") & SAND
                    strSQL += "CL_FINL_DELV_DATE = '" & olTbl.Rows(i).Item("OL_FINL_DELV_DATE") & "'"

            End Select

            ' Several headers can match; clRow keeps them all.
            clRow = clTbl.Select(strSQL)

            If clRow.Length <= 0 Then
                ' When no header matches, the trade number of alTbl row i is appended with a
                ' trailing comma to ErrRecvTradeNoList, and False tells the caller to skip the
                ' row.
                ErrRecvTradeNoList &= alTbl.Rows(i).Item("AL_TRADE_NUMBER") & ","
                Return False
            End If

            'インデックスセット
            creditIndex = CType(clRow(0).Item("CL_INDEX"), String)
            '売掛明細データ取得
            cdRow = cdTbl.Select("CD_INDEX = '" & creditIndex & "'", "CD_LINE_NO")

            Return True

        Catch ex As Exception
            ' Any exception, including a malformed filter, is reported as "not found" rather than
            ' thrown.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 売掛データ作成処理(受領)
    ''' </summary>
    ''' <returns>処理結果</returns>
    Private Function CreateDataByAcceptData() As Boolean
        Try
            'ループ処理(受領)
            For i As Integer = 0 To alTbl.Rows.Count - 1

                ' Each row starts as new data with a freshly minted index. The existing-header
                ' path below clears the flag.
                dataFlg = True
                'インデックス採番
                Call SetIndex(i)

                ' Result 1 takes the existing-header path, and 2 or more aborts. Any other value
                ' falls through with the new index.
                Select Case InsertByAcceptList(i)
                    Case 1
                        dataFlg = False
                        ' If no existing header is found, the whole row, including its details, is
                        ' skipped.
                        If Not GetCreditSaleList(ALINDEX, i) Then
                            Continue For
                        End If
                        ' The header update runs against the creditIndex taken from the matched
                        ' header.
                        If UpdateByAcceptList(i) >= 2 Then
                            Return False
                        End If
                    Case Is >= 2
                        Return False
                End Select

                'データ取得検索(受領明細)
                adView.RowFilter = "AD_INDEX = '" & alTbl.Rows(i).Item(0) & "'"
                adView.Sort = "AD_LINE_NO"
                '売掛明細データ削除
                If DeleteCreditSaleDetails() >= 2 Then
                    Return False
                End If

                'ループ処理(受領明細)
                For ro As Integer = 0 To adView.Count - 1
                    ' ro indexes the filtered and sorted adView, not adTbl.
                    If InsertByAcceptDetails(ro) >= 2 Then
                        Return False
                    End If
                Next
            Next
            Return True
        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            ' This runs on success, on False and on exception. Afterwards the accept tables and
            ' view are Nothing, so they must be loaded again before any further call.
            alTbl = Nothing
            adTbl = Nothing
            adView = Nothing
        End Try
    End Function

End Class
