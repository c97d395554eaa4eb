' Turns sorted order-detail rows into print rows for a multi-line slip, with up to nine detail
' lines per print row. setXsd loads the report definition named in the constructor and the XSD
' schema, then walks the sorted rows. A new print row starts whenever OL_INDEX changes or nine
' lines are filled, and takes its header from the definition map plus a few fixed conversions.
' Each line writes columns suffixed 1 to 9 and adds to six running totals, which are capped and
' written when the print row is flushed. Private helpers round, cap, split numbers into integer
' and decimal parts, and read null-tolerant values.
Imports WeldeVio.ClsFuncDataSet
Imports WeldeVio.ClsCommon
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports CaldaLio

Public Class clsTALNEZA_TA_makeXSD
    ''' <summary>
    ''' Report definition loaded anew by each setXsd call; it supplies the map from source columns
    ''' to print header columns.
    ''' </summary>
    Dim Pxml As clsPrintXml
    ''' <summary>
    ''' Path given to the constructor; setXsd passes it to Pxml.initReadXml.
    ''' </summary>
    Dim strRptDefFile As String
    ''' -----------------------------------------------------------------
    ''' Sub New
    ''' -----------------------------------------------
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    ''' <history>
    ''' 帳票定義XMLファイルフルパスセット
    ''' </history>
    ''' -----------------------------------------------------------------
    Sub New(ByRef paraRptDefFile As String)
        strRptDefFile = paraRptDefFile
    End Sub
    Private strUserTelNo As String

    ''' <summary>
    ''' Written to TORI_NAME_UNDER on every print row when set. Nothing leaves that column
    ''' untouched, but an empty string is still written.
    ''' </summary>
    Public Property UserTelNo() As String
        Get
            Return strUserTelNo
        End Get
        Set(ByVal value As String)
            strUserTelNo = value
        End Set
    End Property


    ''' -----------------------------------------------------------------
    ''' Function setXsd
    ''' -----------------------------------------------
    ''' <summary>
    ''' 一覧印字データ編集
    ''' </summary>
    ''' <param name="paraDs">入力データセット</param>
    ''' <param name="strXsdFile">帳票スキーマXSDファイル名</param>
    ''' <param name="PrintDataSet">印字用データセット</param>
    ''' <returns>True or False</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 
    ''' </history>
    ''' -----------------------------------------------------------------
    Public Function setXsd(ByVal paraDs As DataSet, _
                           ByVal strXsdFile As String, _
                           ByRef PrintDataSet As DataSet) As Boolean
        Try
            Dim drsOut() As DataRow = Nothing
            Dim outDr As DataRow = Nothing
            Dim drsXml() As DataRow = Nothing
            Dim fdsData As New WeldeVio.ClsFuncDataSet

            Dim strDenpyoNo As String = String.Empty
            Dim strDenpyoNoBak As String = String.Empty
            ' iCnt counts every row processed and only shows whether a print row is open. iGyo is
            ' the line number within the current print row, 1 to 9.
            Dim iCnt As Integer = 0
            Dim iGyo As Integer = 0
            Dim strBUYER_CD As String = String.Empty
            Dim inDsp_SU As Decimal = 0
            Dim inDsp_SU_T As Decimal = 0
            Dim inDsp_ITEM_TANI As Decimal = 0
            Dim inDsp_ITEM_TANI_T As Decimal = 0
            Dim inDsp_GEN_T As Decimal = 0
            Dim inDsp_BAI_T As Decimal = 0
            Dim curRowGenKaKingaku As Decimal = 0 '書込み時　現在行の原価金額
            Dim curRowBaiKaKingaku As Decimal = 0 '書込み時　現在行の売価金額
            ' Running totals for the open print row: ordered quantity, shipped quantity, and the
            ' plain and corrected cost and sell amounts. All are reset whenever a new print row
            ' starts.
            Dim outDsp_SU_T As Decimal = 0
            Dim outDsp_SU_T_Tei As Decimal = 0
            Dim outDsp_GEN_G As Decimal = 0
            Dim outDsp_GEN_G_Tei As Decimal = 0
            Dim outDsp_BAI_G As Decimal = 0
            Dim outDsp_BAI_G_Tei As Decimal = 0
            ' These two receive the output of Num_Int_Dec for both totals and line values, and are
            ' overwritten on each call.
            Dim outSU_TOTAL_INT As Decimal = 0
            Dim outSU_TOTAL_DEC As Decimal = 0
            Dim strDate As String = String.Empty


            Pxml = New clsPrintXml

            ' On failure this returns before PrintDataSet is replaced, so the caller's dataset is
            ' left as it was.
            If Pxml.initReadXml(strRptDefFile) = False Then
                Return False
            End If

            '--印字データテーブル初期化
            PrintDataSet = New DataSet

            '--印字データテーブル編集
            '--スキーマ読込
            PrintDataSet.ReadXmlSchema(strXsdFile)

            '棚札データ抽出用ソート（並び変えたデータで抽出）
            '伝票No毎に仕分け
            drsXml = paraDs.Tables(0).Select("", "OL_BUYER_CD,OL_BUYER_KANA,OL_DIRCT_DELV_CD,OL_DIRCT_DELV_DATE,OL_MAJOR_CATEG,OL_DELV_SERVICE_CD,OL_TRADE_NUMBER,OD_LINE_NO")

            '帳票定義MAPデータ取得()
            If Pxml.getDataMapDataRowAry(drsOut) = False Then Return False

            For Each dataXml As DataRow In drsXml
                strDenpyoNo = fdsData.DB2String(dataXml("OL_INDEX"))
                If strDenpyoNoBak <> strDenpyoNo Or iGyo >= 9 Then
                    ' iCnt is zero only for the very first row, when no print row is open yet to
                    ' flush.
                    If iCnt > 0 Then
                        ' Totals are capped before splitting: a quantity total of 1234567.8 prints
                        ' as 999999.9, split into 999999 and 9.
                        outDsp_SU_T = CheckMaxValue(outDsp_SU_T, 999999.9)
                        Num_Int_Dec(outDsp_SU_T, outSU_TOTAL_INT, outSU_TOTAL_DEC, 1)
                        fdsData.setObj2DrNoNull(outDr, "SU_TOTAL_INT", outSU_TOTAL_INT)
                        fdsData.setObj2DrNoNull(outDr, "SU_TOTAL_DEC", outSU_TOTAL_DEC)

                        outDsp_SU_T_Tei = CheckMaxValue(outDsp_SU_T_Tei, 999999.9)
                        Num_Int_Dec(outDsp_SU_T_Tei, outSU_TOTAL_INT, outSU_TOTAL_DEC, 1)
                        fdsData.setObj2DrNoNull(outDr, "SU_TOTAL_TEI_INT", outSU_TOTAL_INT)
                        fdsData.setObj2DrNoNull(outDr, "SU_TOTAL_TEI_DEC", outSU_TOTAL_DEC)

                        outDsp_GEN_G = CheckMaxValue(outDsp_GEN_G, 999999999)
                        fdsData.setObj2DrNoNull(outDr, "GEN_GAK_TOTAL", outDsp_GEN_G)

                        outDsp_GEN_G_Tei = CheckMaxValue(outDsp_GEN_G_Tei, 999999999)
                        fdsData.setObj2DrNoNull(outDr, "GEN_GAK_TOTAL_TEI", outDsp_GEN_G_Tei)

                        outDsp_BAI_G = CheckMaxValue(outDsp_BAI_G, 999999999)
                        fdsData.setObj2DrNoNull(outDr, "BAI_GAK_TOTAL", outDsp_BAI_G)

                        outDsp_BAI_G_Tei = CheckMaxValue(outDsp_BAI_G_Tei, 999999999)
                        fdsData.setObj2DrNoNull(outDr, "BAI_GAK_TOTAL_TEI", outDsp_BAI_G_Tei)

                        '印字データ格納（レコード登録）
                        PrintDataSet.Tables(0).Rows.Add(outDr)
                    End If
                    strDenpyoNoBak = strDenpyoNo
                    ' The new print row takes its header from the row that opened it; later rows
                    ' in the same group only add lines.
                    outDr = PrintDataSet.Tables(0).NewRow()
                    iGyo = 0
                    outDsp_SU_T = 0
                    outDsp_SU_T_Tei = 0
                    outDsp_GEN_G = 0
                    outDsp_GEN_G_Tei = 0
                    outDsp_BAI_G = 0
                    outDsp_BAI_G_Tei = 0

                    ' Each map row names a source column and a print column. A null source writes
                    ' an empty string, and a map row whose code list name is null or empty copies
                    ' the value. Map rows that name a code list leave their column unset here.
                    For i As Integer = 0 To drsOut.Length - 1
                        If IsDBNull(dataXml(Pxml.getDBColumnName(drsOut(i)))) Then
                            fdsData.setObj2DrNoNull(outDr, Pxml.getXSDColumnName(drsOut(i)), "")
                        Else
                            If IsDBNull(Pxml.getCodeListName(drsOut(i))) Then
                                'コードリスト指定なし
                                fdsData.setObj2DrNoNull(outDr, Pxml.getXSDColumnName(drsOut(i)), dataXml(Pxml.getDBColumnName(drsOut(i))))
                            ElseIf Pxml.getCodeListName(drsOut(i)) = String.Empty Then
                                'コードリストノーマル（コード変換なし）
                                fdsData.setObj2DrNoNull(outDr, Pxml.getXSDColumnName(drsOut(i)), dataXml(Pxml.getDBColumnName(drsOut(i))))
                            End If
                        End If
                    Next

                    ' GetIntegerItem turns null or non-integer values into 0, so those rows also
                    ' get the fixed marker in D_UPPER.
                    Dim bild_origin As Integer = GetIntegerItem(dataXml("OL_MAKING_ORIGIN"))
                    If bild_origin = 0 Then
                        fdsData.setObj2DrNoNull(outDr, "D_UPPER", "***EOS***EOS***EOS***")
                    End If
                    ' Only trade type "01" sets DENPYO_KBN; other types keep whatever the map
                    ' wrote.
                    If GetStringItem(dataXml("OL_TRADETYPE_CD")).Equals("01") Then
                        fdsData.setObj2DrNoNull(outDr, "DENPYO_KBN", "50")

                    End If

                    If UserTelNo IsNot Nothing Then
                        fdsData.setObj2DrNoNull(outDr, "TORI_NAME_UNDER", UserTelNo)
                    End If


                    '--E 欄 （受信締切時刻）
                    strDate = GetStringItem(dataXml("OL_DELV_TIME"))
                    If Not strDate.Equals(String.Empty) Then
                        ' Characters 1–2 and 4–5 are joined and the third is dropped, so "14:30"
                        ' becomes "1430". Mid returns only what exists on shorter strings.
                        strDate = Mid(strDate, 1, 2) + Mid(strDate, 4, 2)
                        fdsData.setObj2DrNoNull(outDr, "E_UNDER", strDate)

                    End If


                    '--発注日
                    strDate = (GetStringItem(dataXml("OL_ORDER_DATE")))
                    If Not strDate.Equals(String.Empty) Then
                        ' Keeps characters 3 to 8, so "12345678" becomes "345678".
                        strDate = Mid(strDate, 3, 6)
                        fdsData.setObj2DrNoNull(outDr, "HATYU_DATE", strDate)
                    End If

                    '--直納日
                    strDate = GetStringItem(dataXml("OL_DIRCT_DELV_DATE"))
                    If Not strDate.Equals(String.Empty) Then
                        strDate = Mid(strDate, 3, 6)
                        fdsData.setObj2DrNoNull(outDr, "NOHIN_DATE", strDate)
                    End If


                    '--N欄  （伝票区分）     外税区分
                    strDate = GetStringItem(dataXml("OL_DELV_SERVICE_CD"))
                    If Not strDate.Equals(String.Empty) Then
                        ' Only the second character goes to BIN_NO: "X7" gives "7", and a
                        ' one-character code gives an empty string.
                        strDate = Mid(strDate, 2, 1)
                        fdsData.setObj2DrNoNull(outDr, "BIN_NO", strDate)

                    End If

                End If

                iCnt += 1
                iGyo += 1
                ' The buyer code is read per row and decides the rounding mode and which sell
                ' columns are printed.
                strBUYER_CD = GetStringItem(dataXml("OL_BUYER_CD"))
                '--内部計算用変数
                inDsp_ITEM_TANI = GetDecimalItem(dataXml("OD_ORDER_UNIT"), 0) '入り数
                ' Each input is capped only from above; negative values pass through unchanged.
                inDsp_ITEM_TANI = CheckMaxValue(inDsp_ITEM_TANI, 9999)
                inDsp_ITEM_TANI_T = GetDecimalItem(dataXml("OD_ORDER_UNIT_QUANT"), 0) '入り数（定）
                inDsp_ITEM_TANI_T = CheckMaxValue(inDsp_ITEM_TANI_T, 9999)
                inDsp_SU = GetDecimalItem(dataXml("OD_ORDER_QUANT"), 0) '発注数
                inDsp_SU = CheckMaxValue(inDsp_SU, 999999.9)
                inDsp_SU_T = GetDecimalItem(dataXml("OD_SHIP_QUANT"), 0) '出荷数
                inDsp_SU_T = CheckMaxValue(inDsp_SU_T, 999999.9)
                inDsp_GEN_T = GetDecimalItem(dataXml("OD_ORIGNL_PRICE"), 0) '原単価
                inDsp_GEN_T = CheckMaxValue(inDsp_GEN_T, 999999.99)
                inDsp_BAI_T = GetDecimalItem(dataXml("OD_SELL_PRICE"), 0) '売単価
                inDsp_BAI_T = CheckMaxValue(inDsp_BAI_T, 999999)

                '１）品名・規格・カナ
                fdsData.setObj2DrNoNull(outDr, "HINMEI_KIKAKU_UPPER_" + iGyo.ToString, dataXml("OD_ITEM_NAME"))
                fdsData.setObj2DrNoNull(outDr, "HINMEI_KIKAKU_UNDER_" + iGyo.ToString, dataXml("OD_ITEM_KANA"))
                '２）商品コード（下段）GTIN
                fdsData.setObj2DrNoNull(outDr, "SHO_CD_UPPER_" + iGyo.ToString, dataXml("OD_ORDER_ITEM_CD"))
                fdsData.setObj2DrNoNull(outDr, "SHO_CD_UNDER_" + iGyo.ToString, dataXml("OD_GTIN"))
                '３）色入数
                fdsData.setObj2DrNoNull(outDr, "IRO_IRISU_UNDER_" + iGyo.ToString, inDsp_ITEM_TANI)
                '４）サイズ－数量（定）
                fdsData.setObj2DrNoNull(outDr, "SIZE_CASE_UNDER_" + iGyo.ToString, inDsp_ITEM_TANI_T)
                '--数量
                Num_Int_Dec(inDsp_SU, outSU_TOTAL_INT, outSU_TOTAL_DEC, 1)
                fdsData.setObj2DrNoNull(outDr, "SURYO_INT_" + iGyo.ToString, outSU_TOTAL_INT)
                fdsData.setObj2DrNoNull(outDr, "SURYO_DEC_" + iGyo.ToString, outSU_TOTAL_DEC)
                '--数量  ピッキング数
                Num_Int_Dec(inDsp_SU_T, outSU_TOTAL_INT, outSU_TOTAL_DEC, 1)
                fdsData.setObj2DrNoNull(outDr, "SURYO_TEI_INT_" + iGyo.ToString, outSU_TOTAL_INT)
                fdsData.setObj2DrNoNull(outDr, "SURYO_TEI_DEC_" + iGyo.ToString, outSU_TOTAL_DEC)
                '５）原単価
                Num_Int_Dec(inDsp_GEN_T, outSU_TOTAL_INT, outSU_TOTAL_DEC, 2)
                fdsData.setObj2DrNoNull(outDr, "GEN_TANKA_INT_" + iGyo.ToString, outSU_TOTAL_INT)
                fdsData.setObj2DrNoNull(outDr, "GEN_TANKA_DEC_" + iGyo.ToString, outSU_TOTAL_DEC)
                '６）原価金額
                fdsData.setObj2DrNoNull(outDr, "GENKA_KINGAKU_UNDER_" + iGyo.ToString, dataXml("OD_AMOUNT_ORIGNL_PRICE"))
                '訂正表示フラグ
                If Not inDsp_SU.Equals(inDsp_SU_T) Then
                    If strBUYER_CD = "0001" Then
                        curRowGenKaKingaku = RoundingProc(inDsp_SU_T * inDsp_GEN_T, 0)
                    Else
                        curRowGenKaKingaku = RoundingProc(inDsp_SU_T * inDsp_GEN_T, 1)
                    End If

                    curRowGenKaKingaku = CheckMaxValue(curRowGenKaKingaku, 999999999)
                    fdsData.setObj2DrNoNull(outDr, "GENKA_KINGAKU_UPPER_" + iGyo.ToString, curRowGenKaKingaku)
                    fdsData.setObj2DrNoNull(outDr, "TEISEI_FLAG_" + iGyo.ToString, 1)
                Else
                    curRowGenKaKingaku = GetDecimalItem(dataXml("OD_AMOUNT_ORIGNL_PRICE"), 0)
                    curRowGenKaKingaku = CheckMaxValue(curRowGenKaKingaku, 999999999)
                    fdsData.setObj2DrNoNull(outDr, "TEISEI_FLAG_" + iGyo.ToString, 0)
                End If


                '７）売単価
                fdsData.setObj2DrNoNull(outDr, "BAI_TANKA_UNDER_" + iGyo.ToString, inDsp_BAI_T)
                '８）売単価金額
                fdsData.setObj2DrNoNull(outDr, "BAIKA_KINGAKU_UNDER_" + iGyo.ToString, dataXml("OD_AMOUNT_SELL_PRICE"))
                ' Buyers other than "0001" also print the minor category beside the sell amount.
                If Not strBUYER_CD.Equals("0001") Then
                    fdsData.setObj2DrNoNull(outDr, "BAIKA_KINGAKU_UNDER_STRING_" + iGyo.ToString, dataXml("OD_MINOR_CATEG"))
                End If


                If Not inDsp_SU.Equals(inDsp_SU_T) Then
                    ' The sell amount is recomputed and capped with the same rounding as the
                    ' original amount; only buyer "0001" prints it on the line.
                    If strBUYER_CD = "0001" Then

                        curRowBaiKaKingaku = RoundingProc(inDsp_SU_T * inDsp_BAI_T, 0)
                        curRowBaiKaKingaku = CheckMaxValue(curRowBaiKaKingaku, 999999999)
                        fdsData.setObj2DrNoNull(outDr, "BAIKA_KINGAKU_UPPER_" + iGyo.ToString, curRowBaiKaKingaku)
                    Else
                        curRowBaiKaKingaku = RoundingProc(inDsp_SU_T * inDsp_BAI_T, 1)
                        curRowBaiKaKingaku = CheckMaxValue(curRowBaiKaKingaku, 999999999)
                    End If
                Else
                    ' Unchanged lines carry the source sell amount into the corrected total.
                    curRowBaiKaKingaku = GetDecimalItem(dataXml("OD_AMOUNT_SELL_PRICE"), 0)
                    curRowBaiKaKingaku = CheckMaxValue(curRowBaiKaKingaku, 999999999)

                End If


                '--各項目値の加算（出荷数量は端数計算前）
                outDsp_SU_T = outDsp_SU_T + inDsp_SU '数量欄 発注数
                outDsp_SU_T_Tei = outDsp_SU_T_Tei + inDsp_SU_T '数量欄 ピッキング数
                ' Plain amount totals add the source amounts, while the corrected totals add the
                ' per-line corrected amounts. The two sums therefore match when no line was
                ' flagged.
                outDsp_GEN_G = outDsp_GEN_G + GetDecimalItem(dataXml("OD_AMOUNT_ORIGNL_PRICE"), 0) '原価金額
                outDsp_GEN_G_Tei = outDsp_GEN_G_Tei + curRowGenKaKingaku '原価金額（訂正時）
                outDsp_BAI_G = outDsp_BAI_G + GetDecimalItem(dataXml("OD_AMOUNT_SELL_PRICE"), 0) '売価金額
                outDsp_BAI_G_Tei = outDsp_BAI_G_Tei + curRowBaiKaKingaku '売価金額（訂正時）

            Next


            ' Flushes the last open print row. With no source rows outDr stays Nothing, the table
            ' stays empty, and the call still returns True.
            If Not outDr Is Nothing Then
                '----棚札ヘッダ          
                '----数量欄
                outDsp_SU_T = CheckMaxValue(outDsp_SU_T, 999999.9)
                Num_Int_Dec(outDsp_SU_T, outSU_TOTAL_INT, outSU_TOTAL_DEC, 1)
                fdsData.setObj2DrNoNull(outDr, "SU_TOTAL_INT", outSU_TOTAL_INT)
                fdsData.setObj2DrNoNull(outDr, "SU_TOTAL_DEC", outSU_TOTAL_DEC)

                outDsp_SU_T_Tei = CheckMaxValue(outDsp_SU_T_Tei, 999999.9)
                Num_Int_Dec(outDsp_SU_T_Tei, outSU_TOTAL_INT, outSU_TOTAL_DEC, 1)
                fdsData.setObj2DrNoNull(outDr, "SU_TOTAL_TEI_INT", outSU_TOTAL_INT)
                fdsData.setObj2DrNoNull(outDr, "SU_TOTAL_TEI_DEC", outSU_TOTAL_DEC)

                outDsp_GEN_G = CheckMaxValue(outDsp_GEN_G, 999999999)
                fdsData.setObj2DrNoNull(outDr, "GEN_GAK_TOTAL", outDsp_GEN_G) '原単価 合計

                outDsp_GEN_G_Tei = CheckMaxValue(outDsp_GEN_G_Tei, 999999999)
                fdsData.setObj2DrNoNull(outDr, "GEN_GAK_TOTAL_TEI", outDsp_GEN_G_Tei) '原単価 訂正合計

                outDsp_BAI_G = CheckMaxValue(outDsp_BAI_G, 999999999)
                fdsData.setObj2DrNoNull(outDr, "BAI_GAK_TOTAL", outDsp_BAI_G) '売単価 合計

                outDsp_BAI_G_Tei = CheckMaxValue(outDsp_BAI_G_Tei, 999999999)
                fdsData.setObj2DrNoNull(outDr, "BAI_GAK_TOTAL_TEI", outDsp_BAI_G_Tei) '売単価　訂正合計

                '印字データ格納（レコード登録）
                PrintDataSet.Tables(0).Rows.Add(outDr)
                ' AcceptChanges marks every row added to the dataset as unchanged.
                PrintDataSet.AcceptChanges()
            End If

            Return True

        Catch ex As Exception
            ' Rows added before the failure stay in PrintDataSet while the caller gets False.
            MsgBox("サンプル商事様専用仕入伝票出力エラー:" + ex.Message + vbCrLf + ex.StackTrace)
            Return False
        End Try

    End Function

    ''' -----------------------------------------------------------------
    ''' Function ToRoundDown 一覧印字データ編集
    ''' -----------------------------------------------
    ''' <summary>
    ''' 数値端数処理
    ''' </summary>
    ''' <param name="dValue">対象値</param>
    ''' <param name="iDigits">丸め対象桁数</param>
    ''' <returns>桁下げ後の数値</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 
    ''' </history>
    ''' -----------------------------------------------------------------
    Private Function ToRoundDown(ByVal dValue As Decimal, ByVal iDigits As Integer) As Decimal
        Dim dCoef As Decimal

        Try
            ' Scales by 10 to the power iDigits, floors, and scales back. With 2 digits, 1.239
            ' becomes 123.9, floors to 123, and returns 1.23. Negatives move down: -1.231 gives
            ' -1.24.
            dCoef = 10 ^ iDigits

            Return Math.Floor(dValue * dCoef) / dCoef

        Catch ex As Exception
            Throw New Exception("数値の端数処理にて例外エラー：" + ex.Message)
        End Try

    End Function

    ''' -----------------------------------------------------------------
    ''' Function RoundingProc 一覧印字データ編集
    ''' -----------------------------------------------
    ''' <summary>
    ''' 端数処理
    ''' </summary>
    ''' <param name="dValue"></param>
    ''' <param name="roundType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 
    ''' </history>
    ''' -----------------------------------------------------------------
    Private Function RoundingProc(ByVal dValue As Decimal, ByVal roundType As Decimal) As Decimal

        Try
            ' roundType 0 floors and 2 ceils. Any other value rounds half away from zero by adding
            ' ±0.5 and truncating: 2.5 gives 3, -2.5 gives -3, and 2.4 gives 2.
            Select Case roundType
                Case 0  '切り捨て
                    dValue = Math.Floor(dValue)

                Case 2  '切り上げ
                    dValue = Math.Ceiling(dValue)

                Case Else  '四捨五入
                    dValue = Fix(dValue + (0.5) * Math.Sign(dValue))

            End Select

            Return dValue


        Catch ex As Exception
            Throw New Exception(ex.Message & vbCrLf & ex.StackTrace)
        End Try

    End Function
    ''' -----------------------------------------------------------------
    ''' Sub Num_Int_Dec 一覧印字データ編集
    ''' -----------------------------------------------
    ''' <summary>
    ''' 数値を整数部と小数部に分割
    ''' </summary>
    ''' <param name="num">数値</param>
    ''' <param name="int">整数部</param>
    ''' <param name="dec">小数部</param>
    ''' <param name="iDigits">小数部桁数</param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------
    Private Sub Num_Int_Dec(ByVal num As Decimal, ByRef int As Decimal, ByRef dec As Decimal, ByVal iDigits As Integer)
        Dim iDigit As Decimal

        Try
            iDigit = 10 ^ iDigits

            int = 0
            dec = 0

            ' Fix truncates toward zero, so both parts keep the sign: -1.25 with one digit gives
            ' -1 and -2. Digits past iDigits are dropped, not rounded.
            int = Fix(num)
            If num = int Then
                dec = 0
            Else
                dec = iDigit * (num - int)
                dec = Fix(dec)
            End If

        Catch ex As Exception
            Throw New Exception(vbCrLf & ex.Message)
        End Try
    End Sub
    ''' -----------------------------------------------------------------
    ''' Function CheckMaxValue 一覧印字データ編集
    ''' -----------------------------------------------
    ''' <summary>
    ''' 最大値検証
    ''' </summary>
    ''' <param name="value">検証値</param>
    ''' <param name="maxValue">最大値</param>
    ''' <returns>検証結果値</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 
    ''' </history>
    ''' -----------------------------------------------------------------
    Private Function CheckMaxValue(ByVal value As Decimal, ByVal maxValue As Decimal) As Decimal
        Dim outValue As Decimal
        Try
            outValue = value
            ' Only an upper bound is applied; values equal to the maximum and all negative values
            ' are returned unchanged.
            If value > maxValue Then
                outValue = maxValue
            End If
            Return outValue
        Catch ex As Exception
            Throw New Exception("最大値検証処理にて例外エラー発生" + vbCrLf + ex.Message)
        End Try

    End Function

    ''' -----------------------------------------------------------------
    ''' Function GetStringItem 一覧印字データ編集
    ''' -----------------------------------------------
    ''' <summary>
    ''' 文字列取得（対象がDBNullの場合は、空白を返す）
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 
    ''' </history>
    ''' -----------------------------------------------------------------
    Private Function GetStringItem(ByVal obj As Object) As String

        Try
            ' A Nothing value also yields an empty string, since ToString on Nothing throws and
            ' the catch returns String.Empty.
            If IsDBNull(obj) Then
                Return String.Empty
            Else
                Return obj.ToString
            End If
        Catch ex As Exception
            Return String.Empty
        End Try

    End Function
    ''' -----------------------------------------------------------------
    ''' Function GetDecimalItem 一覧印字データ編集
    ''' -----------------------------------------------
    ''' <summary>
    ''' Decimal型データ取得
    ''' </summary>
    ''' <param name="obj">対象</param>
    ''' <returns>変換後の値</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' 
    ''' </history>
    ''' -----------------------------------------------------------------
    Private Function GetDecimalItem(ByVal obj As Object, Optional ByVal OverFlowDec As Decimal = 0) As Decimal
        Dim de As Decimal = 0
        Try
            ' DBNull always returns 0 whatever OverFlowDec is. Text that does not parse as a
            ' decimal under the current culture returns OverFlowDec, which every caller here sets
            ' to 0.
            If IsDBNull(obj) Then
                Return 0
            Else
                If Decimal.TryParse(obj, de) Then
                    Return de
                Else
                    '変換できない場合
                    '戻り値を設定 
                    Return OverFlowDec
                End If

            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function


    ''' -----------------------------------------------------------------
    ''' Function GetIntegerItem 一覧印字データ編集
    ''' -----------------------------------------------
    ''' <summary>
    ''' Integer型データ取得
    ''' </summary>
    ''' <param name="obj">対象 入力オペランド</param>
    ''' <returns>inumber</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    ''' -----------------------------------------------------------------
    Private Function GetIntegerItem(ByVal obj As Object) As Integer
        Dim i As Integer = 0
        Try
            If IsDBNull(obj) Then
                Return 0
            Else
                ' Integer.TryParse accepts only whole numbers within the Integer range, so "12.5"
                ' or an oversized value returns 0.
                If Integer.TryParse(obj, i) Then
                    Return i
                Else
                    '変換できない場合
                    'TryParse変換に失敗した場合0が返る
                    Return 0
                End If
            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function


End Class
