''' <summary>
''' Builds one print row per slip for the chain-store unified slip report, reading the rows of the
''' first table of a source DataSet into a table whose layout comes from an XSD schema. setXsd loads
''' the report definition XML through clsPrintXml, reads the schema into a new PrintDataSet, sorts
''' the source rows, and groups consecutive rows that share OL_INDEX into one slip. Header columns
''' are filled once per slip, and each detail row fills columns suffixed with its line number.
''' Quantity and amount totals are written when the key changes and again after the loop.
''' SELLER_NAME and SELLER_TEL must be assigned before setXsd, because every slip looks up its
''' seller code in both. The private helpers turn DBNull or unparsable values into empty text or
''' zero, cap amounts, round, and split numbers into integer and fraction-digit columns.
''' </summary>
Public Class clsBelreVik_TA_makeXSD

    ''' <summary>
    ''' Created anew on each setXsd call; supplies the mapping between source column names and
    ''' schema column names used for the header copy.
    ''' </summary>
    Private Pxml As clsPrintXml
    ''' <summary>
    ''' Path of the report definition XML, fixed by the constructor and read by setXsd each time it
    ''' runs.
    ''' </summary>
    Private strRptDefFile As String
    ''' <summary>
    ''' 加盟店企業名配列
    ''' </summary>
    Private htSellerName As WeldeVio.IT2EXHashTable
    ''' <summary>
    ''' 加盟店の連絡先番号を取得するインスタンス変数を宣言します。　
    ''' </summary>
    Private htSellerTel As WeldeVio.IT2EXHashTable

    ''' <summary>
    ''' Only stores the path; nothing is read until setXsd, so a bad path shows up there as a False
    ''' result.
    ''' </summary>
    Public Sub New(ByRef paraRptDefFile As String)
        strRptDefFile = paraRptDefFile
    End Sub

    ''' <summary>
    ''' 加盟店企業名配列
    ''' </summary>
    Public Property SELLER_NAME() As WeldeVio.IT2EXHashTable
        Get
            Return htSellerName
        End Get
        Set(ByVal Value As WeldeVio.IT2EXHashTable)
            ' Keyed by the trimmed seller code. setXsd calls Item on it once per slip, so it must
            ' be set first; if it is Nothing, the call throws and setXsd returns False.
            htSellerName = Value
        End Set
    End Property

    ''' <summary>
    ''' 加盟店の連絡先番号を取得するインスタンス変数を宣言します。　
    ''' </summary>
    Public Property SELLER_TEL() As WeldeVio.IT2EXHashTable
        Get
            Return htSellerTel
        End Get
        Set(ByVal Value As WeldeVio.IT2EXHashTable)
            ' Uses the same key as SELLER_NAME; the looked-up value goes to COL_TORI_NAME_3 for
            ' codes of 700000 and above other than 990000.
            htSellerTel = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns True with PrintDataSet holding one row per OL_INDEX group. On any exception it shows
    ''' a message box and returns False. PrintDataSet is replaced by a new DataSet before the rows
    ''' are read, so a failure in the loop leaves the caller a partly filled set.
    ''' </summary>
    Public Function setXsd(ByVal paraDs As DataSet, ByVal strXsdFile As String, ByRef PrintDataSet As DataSet) As Boolean
        'Print DataSet
        Dim DtWk As DataRow = Nothing
        'DB Data
        Dim DbDrWk As DataRow = Nothing
        ' DbDrArray receives the mapping rows from the report definition; SelDrArray holds the
        ' sorted source rows.
        Dim DbDrArray() As DataRow = Nothing
        Dim SelDrArray() As DataRow = Nothing
        'Function Class
        Dim Dsf As WeldeVio.ClsFuncDataSet = New WeldeVio.ClsFuncDataSet
        Dim strWkValue As String = ""
        Dim strWkValue1 As String = ""
        Dim strWkValue2 As String = ""
        ' LineCnt and LineIndx both restart for each slip and step together per detail row.
        ' LineCnt picks the column suffix and marks whether a slip is open; LineIndx becomes
        ' COL_GYO_TOTAL.
        Dim LineCnt As Integer = 0  '行数
        Dim LineIndx As Integer = 0  'OD_LINE_NO
        Dim pkey As String = String.Empty
        Dim pkey2 As String = String.Empty     '店コード＋分類コード
        Dim WkKey As String = String.Empty
        Dim WkKeysave As String = String.Empty
        Dim ErrMsg As String = String.Empty
        ' True until the current slip's header columns have been written; it is set back to True
        ' at each flush.
        Dim Flg_FirstDeco As Boolean = True '初回発注情報セットフラグ
        Dim wkparam() As String

        Dim wkOD_DIFF_QUANT As Decimal = 0      '数量差異
        Dim wkOD_ORDER_QUANT As Decimal = 0     '発注数量
        Dim wkOD_SHIP_QUANT As Decimal = 0      '出荷数量
        Dim wkOD_ORDER_QUANT_TOTAL As Decimal = 0   '発注数量合計
        Dim wkOD_SHIP_QUANT_TOTAL As Decimal = 0    '出荷数量合計
        Dim wkOD_ORIGNL_PRICE As Decimal = 0    '原単価
        Dim wkOD_PACK_QUANT As Decimal = 0      'パック数
        Dim wkOD_AMOUNT_ORIGNL_PRICE As Decimal = 0     '原価金額
        Dim wkOD_SELL_PRICE As Decimal = 0              '売単価
        Dim wkOD_AMOUNT_SELL_PRICE As Decimal = 0       '売上金額
        Dim wkint_PackQunt As Integer = 0               'パック数（Int変換）
        ' Stays 0 in this method, so every RoundingProc call here rounds toward negative infinity
        ' with Math.Floor.
        Dim decRoundType As Decimal = 0                 '端数処理区分
        '最終明細項目
        Dim wkGenUnitPrice As Decimal = 0       '原単位
        Dim wkBaiUnitPrice As Decimal = 0       '売上単価
        Dim wkGenKin_TOTAL As Decimal = 0       '原単位金額（前）
        Dim wkGenKin_TOTAL_tei As Decimal = 0   '原単位金額（後）
        Dim wkBaiKin_TOTAL As Decimal = 0       '売上単価（前）
        Dim wkBaiKin_TOTAL_tei As Decimal = 0   '売上単価（後）

        Dim wkOD_FOODSERVICE_CLAIM_CD As String = String.Empty      '外食業請求企業コード
        Dim pkey3 As String = String.Empty      '店コード＋分類コード+請求先企業コードキー
        Dim wkOL_BUNRUI_CODE As String = String.Empty               '分類コード
        ' Read from OL_MAKING_ORIGIN for every row; values below 2 make the after-correction
        ' amounts equal the stored amounts.
        Dim wkKind_D8BASE_code As Integer = 0                       '分岐コード

        Dim wkOD_ITEM_KANA As String = String.Empty         ' 商品名(カナ)
        Dim wkOD_ITEM_SPEC_KANA As String = String.Empty    ' 商品規格２
        Dim wkOD_AMOUNT_ORIGNL_PRICE_BK As Decimal = 0      ' 金額　原単価
        Dim wkOD_AMOUNT_SELL_PRICE_BK As Decimal = 0        ' 金額  売単価
        Dim flgDataBasis As Boolean = False                 ' データ出所区分


        Dim StrWk As String = String.Empty
        Dim decWk As Decimal = 0
        Dim LenWk As Integer = 0
        Dim wPosition As Integer
        Dim wBaiUnit As String = String.Empty
        Dim loopX As Integer = 0
        Dim arrtel() As String = Nothing
        ' 行数カウントKey
        Dim Flg_flow_index As Boolean = False
        Dim int_PrintLine As Integer = 0
        Dim int_PrintCnt As Integer = 0
        Dim FlgPrint As Boolean = True
        Dim nPrintNo As Integer = 0


        ' Same source as wkKind_D8BASE_code, but read only when a slip header is written; it
        ' chooses the code, name and category rules.
        Dim nKind As Integer

        Try
            Pxml = New clsPrintXml
            ' 帳票定義XMLファイル読込み
            If Not Pxml.initReadXml(strRptDefFile) Then
                Return False
            End If

            ' A fresh DataSet on each call, so rows never carry over between calls; its table 0
            ' comes from the schema read next.
            PrintDataSet = New DataSet
            ' XSDファイル読込み
            PrintDataSet.ReadXmlSchema(strXsdFile)

            ' 帳票定義XML出力項目情報取得
            If Not Pxml.getDataMapDataRowAry(DbDrArray) Then
                Return False
            End If

            ' The empty filter keeps every row. The sort puts rows of one OL_INDEX next to each
            ' other within a seller and trade number, and orders lines by OD_LINE_NO. Grouping
            ' itself compares only OL_INDEX with the previous row.
            SelDrArray = paraDs.Tables(0).Select("", "OL_SELLER_CD,OL_TRADE_NUMBER,OL_INDEX,OD_LINE_NO")
            For Each newRowDR As DataRow In SelDrArray

                wkKind_D8BASE_code = GetIntegerItem(newRowDR("OL_MAKING_ORIGIN"))

                ' Keyブレイク処理
                WkKey = GetStringItem(newRowDR("OL_INDEX"))

                ' On the first row LineCnt is still 0, so nothing is flushed and only a new row is
                ' started.
                If pkey <> WkKey Then

                    ' Flushes the slip just finished: caps its totals, writes the total columns
                    ' and adds its row, then resets the accumulators for the next OL_INDEX.
                    If LineCnt > 0 Then
                        wkGenKin_TOTAL = CheckMaxValue(wkGenKin_TOTAL, 999999999)
                        wkGenKin_TOTAL_tei = CheckMaxValue(wkGenKin_TOTAL_tei, 999999999)
                        wkBaiKin_TOTAL = CheckMaxValue(wkBaiKin_TOTAL, 999999999)
                        wkBaiKin_TOTAL_tei = CheckMaxValue(wkBaiKin_TOTAL_tei, 999999999)
                        'set data to XSD
                        Num_Int_Dec(wkOD_ORDER_QUANT_TOTAL, decWk, LenWk, 1)
                        Call Dsf.setObj2DrNoNull(DtWk, "COL_SU_TOTAL_INT", decWk)
                        If LenWk > 0 Then
                            Call Dsf.setObj2DrNoNull(DtWk, "COL_SU_TOTAL_DEC", LenWk)
                        End If

                        ' The shipped-total columns appear only when something was shipped.
                        If wkOD_SHIP_QUANT_TOTAL > 0 Then
                            Num_Int_Dec(wkOD_SHIP_QUANT_TOTAL, decWk, LenWk, 1)
                            Call Dsf.setObj2DrNoNull(DtWk, "COL_SU_TOTAL_TEI_INT", decWk)
                            If LenWk > 0 Then
                                Call Dsf.setObj2DrNoNull(DtWk, "COL_SU_TOTAL_TEI_DEC", LenWk)
                            End If
                        End If

                        If LineIndx > 0 Then
                            Call Dsf.setObj2DrNoNull(DtWk, "COL_GYO_TOTAL", LineIndx)
                        End If

                        ' Corrected amount totals are written only when something shipped and the
                        ' corrected sum differs from the stored sum, so an unchanged slip prints
                        ' no corrected total.
                        If wkOD_SHIP_QUANT_TOTAL > 0 Then
                            If wkGenKin_TOTAL <> wkGenKin_TOTAL_tei Then
                                Call Dsf.setObj2DrNoNull(DtWk, "COL_GEN_GAK_TOTAL_TEI", wkGenKin_TOTAL_tei)
                            End If

                            If wkBaiKin_TOTAL <> wkBaiKin_TOTAL_tei Then
                                '売単価が変わったものだけにする
                                Call Dsf.setObj2DrNoNull(DtWk, "COL_BAI_GAK_TOTAL_TEI", wkBaiKin_TOTAL_tei)

                            End If

                        End If

                        If LineCnt > 0 Then
                            PrintDataSet.Tables(0).Rows.Add(DtWk)
                        End If


                        ' 発注情報客先単位にセットするフラグ（TRUE：まだセット　FALSE:もうセット済み）
                        Flg_FirstDeco = True

                        wkGenKin_TOTAL = 0
                        wkGenKin_TOTAL_tei = 0
                        wkBaiKin_TOTAL = 0
                        wkBaiKin_TOTAL_tei = 0
                        wkOD_AMOUNT_ORIGNL_PRICE_BK = 0  ' 金額　原単価
                        wkOD_AMOUNT_SELL_PRICE_BK = 0    ' 金額  売単価
                        wkOD_ORDER_QUANT = 0
                        wkOD_ORDER_QUANT_TOTAL = 0
                        wkOD_SHIP_QUANT_TOTAL = 0
                        wkOD_DIFF_QUANT = 0
                        wkOD_FOODSERVICE_CLAIM_CD = ""
                        LineIndx = 0

                    End If

                    pkey = WkKey

                    LineCnt = 0

                    ' The row is created detached; it joins the table only at the next key break
                    ' or after the loop.
                    DtWk = PrintDataSet.Tables(0).NewRow

                    'each column for XSD file
                    For i As Integer = 0 To DbDrArray.Length - 1
                        If IsDBNull(newRowDR(Pxml.getDBColumnName(DbDrArray(i)))) Then
                            Call Dsf.setObj2DrNoNull(DtWk, Pxml.getXSDColumnName(DbDrArray(i)), "")
                        Else
                            Call Dsf.setObj2DrNoNull(DtWk, Pxml.getXSDColumnName(DbDrArray(i)), newRowDR(Pxml.getDBColumnName(DbDrArray(i))))
                        End If
                    Next
                End If

                ' Keyブレイク時
                If Flg_FirstDeco Then
                    'set data to XSD

                    'index
                    Call Dsf.setObj2DrNoNull(DtWk, "COL_INDEX", pkey)
                    ' 分類/店コード
                    wkparam = Nothing

                    nKind = GetIntegerItem(newRowDR("OL_MAKING_ORIGIN"))



                    ' A buyer code of 12 and a final delivery code of 345 give "12-345"; the
                    ' hyphen stays even when either side is blank.
                    strWkValue = GetStringItem(newRowDR("OL_BUYER_CD")) & "-" _
                                    & GetStringItem(newRowDR("OL_FINL_DELV_CD"))
                    Call Dsf.setObj2DrNoNull(DtWk, "COL_SYATEN_CODE", strWkValue)

                    ' 分類コード取得
                    strWkValue = GetStringItem(newRowDR("OL_MAJOR_CATEG"))

                    Call Dsf.setObj2DrNoNull(DtWk, "COL_BUNRUI_CODE", strWkValue)
                    ' Making origins 1 and 2 always get slip class "00"; any other value,
                    ' including 0, takes the sub-major category.
                    If nKind = 1 OrElse nKind = 2 Then
                        Call Dsf.setObj2DrNoNull(DtWk, "COL_DENKU", "00")
                    Else

                        Call Dsf.setObj2DrNoNull(DtWk, "COL_DENKU", GetStringItem(newRowDR("OL_SUB_MAJOR_CATEG")))
                    End If

                    '取引先/加盟店コード
                    Dim wWorkSellCD As String = GetStringItem(newRowDR("OL_SELLER_CD")).Trim
                    Dim wWorkClaimCD As String = GetStringItem(newRowDR("OL_CLAIM_CD")).Trim
                    ' Only origins 0, 1 and 2 set COL_TORI_CODE: origin 0 uses the claim code, and
                    ' origins 1 and 2 use the seller code.
                    Select Case nKind
                        Case 0
                            Call Dsf.setObj2DrNoNull(DtWk, "COL_TORI_CODE", wWorkClaimCD)
                        Case 1, 2
                            Call Dsf.setObj2DrNoNull(DtWk, "COL_TORI_CODE", wWorkSellCD)
                    End Select

                    ' Both lookups use the seller code, even for origin 0, which shows the claim
                    ' code.
                    Dim wWorkSellerName As String = GetStringItem(htSellerName.Item(wWorkSellCD))
                    Dim wWorkSellerTelNo As String = GetStringItem(htSellerTel.Item(wWorkSellCD))
                    Select Case nKind
                        ' These are string comparisons, so they follow numeric order only for
                        ' codes of equal length. "650000" is below "700000", but "8000" is not,
                        ' because "8" sorts after "7". The else branch leaves COL_TORI_NAME_1
                        ' unset.
                        Case 0
                            '請求先企業コードが700000未満　または　990000の場合
                            If wWorkClaimCD < "700000" OrElse wWorkClaimCD = "990000" Then

                                Call Dsf.setObj2DrNoNull(DtWk, "COL_TORI_NAME_1", "ｻﾝﾌﾟﾙｼｮｳｼﾞ")
                                Call Dsf.setObj2DrNoNull(DtWk, "COL_TORI_NAME_2", wWorkClaimCD)
                                Call Dsf.setObj2DrNoNull(DtWk, "COL_TORI_NAME_3", wWorkSellerName)
                            Else
                                '請求先企業コードが700000以上　かつ　990000以外の場合
                                Call Dsf.setObj2DrNoNull(DtWk, "COL_TORI_NAME_2", wWorkSellerName)
                                Call Dsf.setObj2DrNoNull(DtWk, "COL_TORI_NAME_3", wWorkSellerTelNo)
                            End If
                        ' Same split as origin 0 but keyed on the seller code; other origins set
                        ' no name columns at all.
                        Case 1, 2
                            '加盟店コードが700000未満　または　990000の場合
                            If wWorkSellCD < "700000" OrElse wWorkSellCD = "990000" Then

                                Call Dsf.setObj2DrNoNull(DtWk, "COL_TORI_NAME_1", "ｻﾝﾌﾟﾙｼｮｳｼﾞ")
                                Call Dsf.setObj2DrNoNull(DtWk, "COL_TORI_NAME_2", wWorkSellCD)
                                Call Dsf.setObj2DrNoNull(DtWk, "COL_TORI_NAME_3", wWorkSellerName)
                            Else
                                '加盟店コードが700000以上　かつ　990000以外の場合
                                Call Dsf.setObj2DrNoNull(DtWk, "COL_TORI_NAME_2", wWorkSellerName)
                                Call Dsf.setObj2DrNoNull(DtWk, "COL_TORI_NAME_3", wWorkSellerTelNo)
                            End If
                    End Select


                    ' Takes characters 3–4, 5–6 and 7–8; for an eight-digit year-month-day value
                    ' these are a two-digit year, the month and the day. Mid returns an empty or
                    ' short string when the value is shorter.
                    strWkValue = GetStringItem(newRowDR("OL_ORDER_DATE"))
                    Call Dsf.setObj2DrNoNull(DtWk, "COL_ORDER_DATE_Y", Mid(strWkValue, 3, 2))
                    Call Dsf.setObj2DrNoNull(DtWk, "COL_ORDER_DATE_M", Mid(strWkValue, 5, 2))
                    Call Dsf.setObj2DrNoNull(DtWk, "COL_ORDER_DATE_D", Mid(strWkValue, 7, 2))
                    strWkValue = GetStringItem(newRowDR("OL_FINL_DELV_DATE"))
                    Call Dsf.setObj2DrNoNull(DtWk, "COL_DELV_DATE_Y", Mid(strWkValue, 3, 2))
                    Call Dsf.setObj2DrNoNull(DtWk, "COL_DELV_DATE_M", Mid(strWkValue, 5, 2))
                    Call Dsf.setObj2DrNoNull(DtWk, "COL_DELV_DATE_D", Mid(strWkValue, 7, 2))

                    ' The correction value is sliced the same way, but only when it is non-blank
                    ' and not identical to the final delivery date string.
                    strWkValue = GetStringItem(newRowDR("OL_CORRECT_DIRCT_DELV_DATE"))

                    '追記・訂正・直納の編集を追加する
                    If Not strWkValue.Trim.Equals(String.Empty) AndAlso Not strWkValue.Equals(GetStringItem(newRowDR("OL_FINL_DELV_DATE"))) Then

                        Call Dsf.setObj2DrNoNull(DtWk, "COL_G_SHORI_KBN", Mid(strWkValue, 3, 2))
                        Call Dsf.setObj2DrNoNull(DtWk, "COL_G_DELV_CODE", Mid(strWkValue, 5, 2))
                        Call Dsf.setObj2DrNoNull(DtWk, "COL_G_KYOUKYU_DENPYO_NO", Mid(strWkValue, 7, 2))
                    End If

                    Flg_FirstDeco = False
                End If

                ' Keyブレイク時END


                '行数をカウントしする
                LineCnt = LineCnt + 1
                ' The first detail row of a slip gets suffix 1.
                LineIndx = LineIndx + 1

                FlgPrint = False

                'name => set data to XSD
                Flg_flow_index = False

                wkOD_ITEM_KANA = GetStringItem(newRowDR("OD_ITEM_KANA"))
                wkOD_ITEM_SPEC_KANA = GetStringItem(newRowDR("OD_ITEM_SPEC_KANA"))

                '-----(商品名)---------------------
                strWkValue = wkOD_ITEM_KANA

                strWkValue = Trim(strWkValue)
                LenWk = Len(strWkValue)

                ' Str puts a leading space before a positive number (1 becomes " 1"), so Trim is
                ' needed to build names such as COL_HINMEI_KIKAKU_B_1.
                Call Dsf.setObj2DrNoNull(DtWk, "COL_HINMEI_KIKAKU_B_" & Trim(Str(LineCnt)), strWkValue)

                '-----(規格)---------------------
                strWkValue = wkOD_ITEM_SPEC_KANA

                strWkValue = Trim(strWkValue)
                LenWk = Len(strWkValue)

                Call Dsf.setObj2DrNoNull(DtWk, "COL_HINMEI_KIKAKU_D_" & Trim(Str(LineCnt)), strWkValue)


                Call Dsf.setObj2DrNoNull(DtWk, "COL_SHOUHIN_CODE_A_" & Trim(Str(LineCnt)), GetStringItem(newRowDR("OD_ORDER_ITEM_CD")))
                Call Dsf.setObj2DrNoNull(DtWk, "COL_SHOUHIN_CODE_B_" & Trim(Str(LineCnt)), GetStringItem(newRowDR("OD_GTIN")))
                Call Dsf.setObj2DrNoNull(DtWk, "COL_IRO_IRISU_" & Trim(Str(LineCnt)), GetDecimalItem(newRowDR("OD_ORDER_UNIT")))
                Call Dsf.setObj2DrNoNull(DtWk, "COL_SIZE_CACE_B_" & Trim(Str(LineCnt)), GetDecimalItem(newRowDR("OD_ORDER_UNIT_QUANT")))

                ' The order quantity is added to the slip total before it is split. With one
                ' digit, 3.25 prints as 3 and 2, and the second fraction digit is dropped.
                wkOD_ORDER_QUANT = GetDecimalItem(newRowDR("OD_ORDER_QUANT"))
                wkOD_ORDER_QUANT_TOTAL = wkOD_ORDER_QUANT_TOTAL + wkOD_ORDER_QUANT
                Num_Int_Dec(wkOD_ORDER_QUANT, decWk, LenWk, 1)
                Call Dsf.setObj2DrNoNull(DtWk, "COL_SU_INT_" & Trim(Str(LineCnt)), decWk)
                If LenWk > 0 Then
                    Call Dsf.setObj2DrNoNull(DtWk, "COL_SU_DEC_" & Trim(Str(LineCnt)), LenWk)
                End If

                '出荷数量
                wkOD_SHIP_QUANT = GetDecimalItem(newRowDR("OD_SHIP_QUANT"))
                wkOD_SHIP_QUANT_TOTAL = wkOD_SHIP_QUANT_TOTAL + wkOD_SHIP_QUANT

                ' The shipped-quantity columns are written only for lines whose shipment differs
                ' from the order.
                If wkOD_ORDER_QUANT <> wkOD_SHIP_QUANT Then
                    Num_Int_Dec(wkOD_SHIP_QUANT, decWk, LenWk, 1)
                    Call Dsf.setObj2DrNoNull(DtWk, "COL_TEI_SU_INT_" & Trim(Str(LineCnt)), decWk)
                    If LenWk > 0 Then
                        Call Dsf.setObj2DrNoNull(DtWk, "COL_TEI_SU_DEC_" & Trim(Str(LineCnt)), LenWk)
                    End If

                End If

                Call Dsf.setObj2DrNoNull(DtWk, "COL_G_SUR_SHIP_" & Trim(Str(LineCnt)), " ")


                wkOD_ORIGNL_PRICE = GetDecimalItem(newRowDR("OD_ORIGNL_PRICE"))
                ' The price is capped at 99999999.99 and split with two digits: 123.456 gives 123
                ' and 45.
                Num_Int_Dec(CheckMaxValue(wkOD_ORIGNL_PRICE, 99999999.99D), decWk, LenWk, 2)
                Call Dsf.setObj2DrNoNull(DtWk, "COL_GEN_TAN_INT_" & Trim(Str(LineCnt)), decWk)
                If LenWk > 0 Then
                    Call Dsf.setObj2DrNoNull(DtWk, "COL_GEN_TAN_DEC_" & Trim(Str(LineCnt)), LenWk)
                End If
                wkOD_AMOUNT_ORIGNL_PRICE = CheckMaxValue(GetDecimalItem(newRowDR("OD_AMOUNT_ORIGNL_PRICE")), 999999999)
                Call Dsf.setObj2DrNoNull(DtWk, "COL_GEN_KIN_BF_" & Trim(Str(LineCnt)), wkOD_AMOUNT_ORIGNL_PRICE)

                '原単価×出荷数量
                wkOD_AMOUNT_ORIGNL_PRICE_BK = CheckMaxValue(RoundingProc(wkOD_ORIGNL_PRICE * wkOD_SHIP_QUANT, decRoundType), 999999999)
                If wkKind_D8BASE_code < 2 Then
                    wkOD_AMOUNT_ORIGNL_PRICE_BK = wkOD_AMOUNT_ORIGNL_PRICE
                End If
                ' The after column is shown for any line with a shipment, or when the corrected
                ' amount differs even though nothing shipped.
                If wkOD_SHIP_QUANT > 0 OrElse wkOD_AMOUNT_ORIGNL_PRICE <> wkOD_AMOUNT_ORIGNL_PRICE_BK Then
                    Call Dsf.setObj2DrNoNull(DtWk, "COL_GEN_KIN_AF_" & Trim(Str(LineCnt)), wkOD_AMOUNT_ORIGNL_PRICE_BK)
                End If


                '原単位金額（前）
                wkGenKin_TOTAL = wkGenKin_TOTAL + wkOD_AMOUNT_ORIGNL_PRICE
                '原単位金額（後）
                wkGenKin_TOTAL_tei = wkGenKin_TOTAL_tei + wkOD_AMOUNT_ORIGNL_PRICE_BK


                ' GetIntegerItem returns 0 for DBNull or for non-integer text such as "2.0". The
                ' bundle column is skipped only for DBNull, so such a value prints as 0.
                wkint_PackQunt = GetIntegerItem(newRowDR("OD_PACK_QUANT"))
                If Not IsDBNull(newRowDR("OD_PACK_QUANT")) Then
                    Call Dsf.setObj2DrNoNull(DtWk, "COL_BUNDLE_" & Trim(Str(LineCnt)), wkint_PackQunt)
                End If

                ' When the price is DBNull the second test sees 0, so this branch runs exactly for
                ' non-null prices. The else branch zeroes all three sell amounts.
                If Not IsDBNull(newRowDR("OD_SELL_PRICE")) OrElse GetDecimalItem(newRowDR("OD_SELL_PRICE")) > 0 Then
                    wkOD_SELL_PRICE = GetDecimalItem(newRowDR("OD_SELL_PRICE"))

                    wkOD_AMOUNT_SELL_PRICE = CheckMaxValue(GetDecimalItem(newRowDR("OD_AMOUNT_SELL_PRICE")), 999999999)

                    ' A positive pack count divides the shipped value. Price 125, shipped 3 and
                    ' pack 2 give floor(375 / 2) = 187; without a pack count the result is
                    ' floor(375) = 375.
                    If wkint_PackQunt > 0 Then
                        wkOD_AMOUNT_SELL_PRICE_BK = RoundingProc((wkOD_SELL_PRICE * wkOD_SHIP_QUANT) / wkint_PackQunt, decRoundType)
                    Else
                        wkOD_AMOUNT_SELL_PRICE_BK = RoundingProc(wkOD_SELL_PRICE * wkOD_SHIP_QUANT, decRoundType)
                    End If
                    wkOD_AMOUNT_SELL_PRICE_BK = CheckMaxValue(wkOD_AMOUNT_SELL_PRICE_BK, 999999999)
                Else
                    wkOD_SELL_PRICE = 0
                    wkOD_AMOUNT_SELL_PRICE = 0
                    wkOD_AMOUNT_SELL_PRICE_BK = 0

                End If

                ' Same rule as on the cost side: origins below 2 keep the stored sell amount.
                If wkKind_D8BASE_code < 2 Then
                    wkOD_AMOUNT_SELL_PRICE_BK = wkOD_AMOUNT_SELL_PRICE
                End If
                '売単価（前）
                wkBaiKin_TOTAL = wkBaiKin_TOTAL + wkOD_AMOUNT_SELL_PRICE
                '売単価（後）
                wkBaiKin_TOTAL_tei = wkBaiKin_TOTAL_tei + wkOD_AMOUNT_SELL_PRICE_BK


                ' The unit sell price is capped at 999999 and written as one value, not split into
                ' integer and fraction columns like the cost price.
                Call Dsf.setObj2DrNoNull(DtWk, "COL_BAI_TAN_" & Trim(Str(LineCnt)), CheckMaxValue(wkOD_SELL_PRICE, 999999))

                Call Dsf.setObj2DrNoNull(DtWk, "COL_BAI_KIN_BF_" & Trim(Str(LineCnt)), wkOD_AMOUNT_SELL_PRICE)
                ' The after sell amount appears only when it differs from the stored one.
                If wkOD_AMOUNT_SELL_PRICE <> wkOD_AMOUNT_SELL_PRICE_BK Then
                    Call Dsf.setObj2DrNoNull(DtWk, "COL_BAI_KIN_AF_" & Trim(Str(LineCnt)), wkOD_AMOUNT_SELL_PRICE_BK)
                End If

            Next
            ' This repeats the key-break flush for the last slip, so any change to the block
            ' above must be mirrored here. With an empty input table there is no slip, and the
            ' empty print table is returned.
            If DtWk Is Nothing Then
                Return True
            End If
            wkGenKin_TOTAL = CheckMaxValue(wkGenKin_TOTAL, 999999999)
            wkGenKin_TOTAL_tei = CheckMaxValue(wkGenKin_TOTAL_tei, 999999999)
            wkBaiKin_TOTAL = CheckMaxValue(wkBaiKin_TOTAL, 999999999)
            wkBaiKin_TOTAL_tei = CheckMaxValue(wkBaiKin_TOTAL_tei, 999999999)
            'set data to XSD
            Num_Int_Dec(wkOD_ORDER_QUANT_TOTAL, decWk, LenWk, 1)
            Call Dsf.setObj2DrNoNull(DtWk, "COL_SU_TOTAL_INT", decWk)
            If LenWk > 0 Then
                Call Dsf.setObj2DrNoNull(DtWk, "COL_SU_TOTAL_DEC", LenWk)
            End If

            If wkOD_SHIP_QUANT_TOTAL > 0 Then
                Num_Int_Dec(wkOD_SHIP_QUANT_TOTAL, decWk, LenWk, 1)
                Call Dsf.setObj2DrNoNull(DtWk, "COL_SU_TOTAL_TEI_INT", decWk)
                If LenWk > 0 Then
                    Call Dsf.setObj2DrNoNull(DtWk, "COL_SU_TOTAL_TEI_DEC", LenWk)
                End If
            End If

            If LineIndx > 0 Then
                Call Dsf.setObj2DrNoNull(DtWk, "COL_GYO_TOTAL", LineIndx)
            End If

            If wkOD_SHIP_QUANT_TOTAL > 0 Then
                If wkGenKin_TOTAL <> wkGenKin_TOTAL_tei Then
                    Call Dsf.setObj2DrNoNull(DtWk, "COL_GEN_GAK_TOTAL_TEI", wkGenKin_TOTAL_tei)
                End If

                If wkBaiKin_TOTAL <> wkBaiKin_TOTAL_tei Then
                    '売単価が変わったものだけにする
                    Call Dsf.setObj2DrNoNull(DtWk, "COL_BAI_GAK_TOTAL_TEI", wkBaiKin_TOTAL_tei)
                End If
            End If

            ' Unlike the flush in the loop, there is no LineCnt test here; reaching this line
            ' means at least one source row set DtWk.
            PrintDataSet.Tables(0).Rows.Add(DtWk)

            ' Marks every added row Unchanged, so the returned set reports no pending changes.
            PrintDataSet.AcceptChanges()

            setXsd = True

        Catch ex As Exception
            ' Every exception inside the Try ends here and is reported through a message box; the
            ' caller sees only False.
            MsgBox("チェーンストア統一伝票出力エラー:" & ex.Message & vbNewLine & ex.StackTrace)
            setXsd = False
        End Try

    End Function


    ''' <summary>
    ''' Rounds toward negative infinity at iDigits decimals: 1.239 with 2 gives floor(123.9) / 100 =
    ''' 1.23, and -1.231 gives -1.24. Errors are rethrown as a new exception carrying only the
    ''' prefixed message.
    ''' </summary>
    Private Function ToRoundDown(ByVal dValue As Decimal, ByVal iDigits As Integer) As Decimal

        Try

            Dim dCoef As Decimal = Math.Pow(10, iDigits)

            Return System.Decimal.Divide((Math.Floor(dValue * dCoef)), dCoef)
        Catch ex As Exception
            Throw New Exception("数値の端数処理にて例外エラー：" + ex.Message)
        End Try

    End Function


    ' ----------------------------------
    ' 数値の端数処理
    ' ----------------------------------
    Private Function RoundingProc(ByVal dValue As Decimal, ByVal roundType As Decimal) As Decimal

        Try

            ' Type 0 floors and type 2 ceils; any other value rounds half away from zero through
            ' Double. So 2.5 gives 3, -2.5 gives -3 and 2.4 gives Fix(2.9) = 2.
            Select Case roundType
                Case 0  '切捨て
                    dValue = Math.Floor(dValue)
                Case 2  '切上げ
                    dValue = Math.Ceiling(dValue)
                Case Else   '四捨五入
                    dValue = Fix(Convert.ToDouble(dValue) + 0.5 * Math.Sign(dValue))

            End Select

            Return dValue

        Catch ex As Exception
            Throw New Exception(ex.Message + vbNewLine + ex.StackTrace)
        End Try

    End Function

    ''' <summary>
    ''' Writes the truncated integer part to int and the first iDigits fraction digits, truncated,
    ''' to dec: 7.89 with one digit gives 7 and 8. A negative input gives a negative dec (-2.5 gives
    ''' -2 and -5), which the callers' LenWk &gt; 0 tests then skip. Callers pass an Integer for
    ''' dec, so the value is converted back on return.
    ''' </summary>
    Private Sub Num_Int_Dec(ByVal num As Decimal, ByRef int As Decimal, ByRef dec As Decimal, ByVal iDigits As Integer)

        Try

            Dim dCoef As Decimal = Math.Pow(10, iDigits)

            int = 0
            dec = 0

            int = Fix(num)

            ' A whole number leaves dec at 0, which callers use to leave out the fraction column.
            If num = int Then
                dec = 0
                Exit Sub
            End If

            dec = dCoef * (num - int)
            dec = Fix(dec)

        Catch ex As Exception
            Throw New Exception(vbNewLine + ex.Message)
        End Try

    End Sub


    Private Function CheckMaxValue(ByVal value As Decimal, ByVal maxValue As Decimal) As Decimal

        Dim decWk = value

        Try

            ' Sets only an upper bound; negative values pass through unchanged.
            If value > maxValue Then decWk = maxValue

        Catch ex As Exception
            Throw New Exception("最大値検証処理にて例外エラー発生" + vbNewLine + ex.Message)
        End Try

        Return decWk

    End Function

    Private Function GetStringItem(ByVal obj As Object) As String
        Try
            ' Nothing reaches ToString and throws, and the Catch turns that into an empty string,
            ' so both DBNull and Nothing read as empty.
            If IsDBNull(obj) Then Return String.Empty
            Return obj.ToString
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    Private Function GetDecimalItem(ByVal obj As Object, Optional ByVal OverFlowDec As Decimal = 0) As Decimal
        Dim def As Decimal = 0
        Try
            If IsDBNull(obj) Then Return 0

            ' obj is converted to String for TryParse, so it parses with the current culture. Text
            ' that fails, such as "abc", returns OverFlowDec, which every call here leaves at 0.
            If Decimal.TryParse(obj, def) Then
                Return def
            Else
                Return OverFlowDec
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Private Function GetIntegerItem(ByVal obj As Object) As Integer
        Dim def As Integer = 0
        Try
            If IsDBNull(obj) Then Return 0

            ' Only integer text parses: a value such as "3.5" or "1.0" returns 0, the same as
            ' DBNull.
            If Integer.TryParse(obj, def) Then
                Return def
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

End Class
