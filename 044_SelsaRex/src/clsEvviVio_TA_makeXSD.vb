' Turns a flat order and shipment DataSet, with one row per slip detail line, into a print DataSet
' shaped by an XSD schema, with one row per slip and numbered per-line columns. setXsd first loads
' the report-definition XML through clsPrintXml to get the DB-to-XSD column mapping. It then reads
' the schema into a new DataSet and walks the source rows, sorted so each slip's lines are
' adjacent. Header columns are filled on the first line of each slip and detail columns get a
' line-number suffix. Running quantity and amount totals are written when the slip closes, either
' at the next OL_INDEX change or after the loop. The private helpers supply null-tolerant
' conversion, truncating whole/fraction splitting and upper caps for the numeric values written.
Imports WeldeVio
Imports CaldaLio



''' <summary>
''' Each instance keeps one report-definition path, and every setXsd call reloads that definition.
''' </summary>
Public Class clsEvviVio_TA_makeXSD
    'クラスの中にクラス変数
    Private Pxml As clsPrintXml
    ''' <summary>
    ''' Set only by the constructor and handed to initReadXml in setXsd, so a bad path shows up
    ''' there as a False result.
    ''' </summary>
    Private strRptDefFile As String
    Private chainCode As String = String.Empty

    ''' <summary>
    ''' xml定義ファイルを設定する
    ''' </summary>
    ''' <param name="paraRptDefFile">帳票定義xmlファイルのフォルダパス</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraRptDefFile As String)
        ' The path is only stored here; nothing is read until setXsd runs.
        strRptDefFile = paraRptDefFile
    End Sub

    ''' <summary>
    ''' 設定するチェーンコード
    ''' ※必須
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CHAIN_CODE() As String
        Get
            Return chainCode
        End Get
        Set(ByVal value As String)
            chainCode = value
        End Set
    End Property

    ''' <summary>
    ''' データセットをかきかえる
    ''' </summary>
    ''' <param name="paraDs">元のデータセット</param>
    ''' <param name="strXsdFile">xsdファイルのフォルダパス</param>
    ''' <param name="PrintDataSet">印刷するデータセット</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function setXsd(ByVal paraDs As DataSet, ByVal strXsdFile As String, ByRef PrintDataSet As DataSet) As Boolean

        ' Any exception in the conversion shows a message box with the message and stack trace and
        ' returns False; slips already added to PrintDataSet stay in it.
        Try
            Dim RecData As DataRow = Nothing

            Dim DrData() As DataRow = Nothing
            Dim F_FuncDataset As New ClsFuncDataSet
            ' Counts every detail line across all slips; it is only tested for being above zero,
            ' to tell whether a previous slip exists to close.
            Dim keyIndex As Integer = 0
            ' Line number within the current slip, reset to 0 on each OL_INDEX change and used as
            ' the detail column suffix, so a slip of n lines needs columns such as COL_SU_INT_1
            ' through COL_SU_INT_n in the schema.
            Dim lineCount As Integer = 0
            Dim strBushoCode As String = String.Empty   'VI No,印字1 部課コード

            ' Starts empty, so the key comparison opens a slip on the first row whose OL_INDEX is
            ' not empty; DBNull also reads as empty.
            Dim KeyIndex_Old As String = String.Empty
            Dim KeyIndex_New = String.Empty

            Dim tempDelDate As String
            Dim tempVarMeasureCd As String

            Dim Decimal_Zero As New Decimal

            ' True whenever a slip has just been opened, so the header block below runs once, on
            ' that slip's first line, and then clears it.
            Dim IsNewData As Boolean = True                 '新規データ
            Dim keyData As Integer

            ''納品単位数
            Dim dOrigDelivWeight_1 As Decimal = New Decimal()

            ''発注数量(端数処理)
            Dim iOrderWeightIntegral As Decimal
            ''発注数量(小数点)
            Dim iOrderWeightDecimal As Decimal

            ' Scratch outputs of Num_Int_Dec, reused for each line's shipped quantity and for the
            ' slip's quantity totals.
            Dim iSyukaWeightIntegral As Decimal
            Dim iSyukaWeightDecimal As Decimal
            ''発注合計(売単価)
            Dim syukaWeight As Decimal
            ' Per-slip sum of the ordered quantity (weight in mode "01") over every line of the
            ' slip.
            Dim syukaWeight_1 As Decimal
            ' Per-slip sum of shipped quantity over only the lines whose shipped value differs
            ' from the ordered one; with order 10/ship 10 and order 5/ship 3 it ends at 3 while
            ' syukaWeight_1 is 15.
            Dim syukaWeight_EP_1 As Decimal

            ''出荷合計(売単価)
            Dim barakounyuuWeight As Decimal

            ''totalData
            Dim total_OrderWeight As Decimal
            ' Together with total_OrderWeight, sums per-line cost amounts rather than weights:
            ' total_OrderWeight takes the ordered amount, and this one takes the delivered amount,
            ' which equals the ordered amount on lines without a quantity difference.
            Dim total_SyukaWeight As Decimal

            Dim decimalMath As WeldeVio.ClsFuncMathematics = New WeldeVio.ClsFuncMathematics

            ' Set per line when the shipped quantity differs from the ordered one; it decides
            ' whether that line's ship-side quantity, case and amount columns are written.
            Dim bIsBaraRow As Boolean = False   'バラ行出力の可否を保持


            ' A failed definition read returns False before PrintDataSet is replaced.
            Pxml = New clsPrintXml

            '帳票定義Xmlファイルの読込
            If Pxml.initReadXml(Me.strRptDefFile) = False Then
                Return False
            End If

            ' Replaced before the schema read, so the caller's DataSet is dropped even when a
            ' later step returns False; slip rows go into Tables(0) of the loaded schema.
            PrintDataSet = New DataSet
            'XSDスキーマファイルの読込
            PrintDataSet.ReadXmlSchema(strXsdFile)

            'xml項目取得関数
            If Pxml.getDataMapDataRowAry(DrData) = False Then
                ' Without mapping rows no header copy is possible, and PrintDataSet is left as an
                ' empty, schema-only DataSet.
                Return False
            End If

            Dim vDr As DataRow   'VI No,印字1 データパスト(Data Portion-Default Value)
            Dim sortIndex As String = String.Empty
            Dim sortWeight As String = String.Empty

            '伝票明細行がデータセットに複数行存在する場合があるため、並び順をソートする
            For Each Dr As DataRow In paraDs.Tables(0).Select("", "OL_CLAIM_CD,OL_TRADE_NUMBER,OL_INDEX,OD_LINE_NO")
                vDr = Dr
                KeyIndex_New = GetStringItem(vDr("OL_INDEX"))

                ' A new OL_INDEX closes the previous slip, if any, and opens a new print row; the
                ' close-out block is repeated after the loop for the last slip, so both copies
                ' must be changed together.
                If KeyIndex_Old <> KeyIndex_New Then
                    ' keyIndex is zero only before the first detail line, so opening the first
                    ' slip closes nothing.
                    If keyIndex > 0 Then


                        'NOTE: 小数点以下・以上の処理
                        total_OrderWeight = CheckMaxValue(total_OrderWeight, 999999999)
                        ' Totals are capped at 999999999 only at close time; the running sums
                        ' themselves may grow past the cap.
                        total_SyukaWeight = CheckMaxValue(total_SyukaWeight, 999999999)
                        syukaWeight = CheckMaxValue(syukaWeight, 999999999)
                        barakounyuuWeight = CheckMaxValue(barakounyuuWeight, 999999999)

                        '発注合計(原単価)
                        F_FuncDataset.setObj2DrNoNull(RecData, "COL_GEN_GAK_TOTAL", total_OrderWeight)
                        '発注合計(売単価)
                        F_FuncDataset.setObj2DrNoNull(RecData, "COL_BAI_GAK_TOTAL", syukaWeight)

                        ' sortWeight holds OL_VAR_MEASURE_CD of the slip's first line; "01" prints
                        ' quantity totals with two decimal digits, capped at 99999999 / 100 =
                        ' 999999.99, and any other value prints them with one decimal digit and no
                        ' cap.
                        If sortWeight = "01" Then
                            Num_Int_Dec(CheckMaxValue(syukaWeight_1, 99999999 / 100), iSyukaWeightIntegral, iSyukaWeightDecimal, 2)       '発注数量（重量）
                            F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_TOTAL_INT", iSyukaWeightIntegral)  '数量（整数）
                            If iSyukaWeightDecimal > Decimal_Zero Then
                                F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_TOTAL_DEC", iSyukaWeightDecimal)
                            End If

                            ' The shipped total is printed only when differing lines left a
                            ' positive shipped sum; otherwise the slip shows just the ordered
                            ' total.
                            If syukaWeight_EP_1 > Decimal_Zero Then
                                Num_Int_Dec(CheckMaxValue(syukaWeight_EP_1, 99999999 / 100), iSyukaWeightIntegral, iSyukaWeightDecimal, 2)       '出荷数量（重量）
                                F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_TOTAL_TEI_INT", iSyukaWeightIntegral)  '数量（整数）
                                If iSyukaWeightDecimal > Decimal_Zero Then
                                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_TOTAL_TEI_DEC", iSyukaWeightDecimal)
                                End If
                            End If
                        Else
                            ' Count mode splits with one decimal digit and applies no cap.
                            Num_Int_Dec(syukaWeight_1, iSyukaWeightIntegral, iSyukaWeightDecimal, 1)       '発注数量
                            F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_TOTAL_INT", iSyukaWeightIntegral)  '数量（整数）
                            If iSyukaWeightDecimal > Decimal_Zero Then
                                F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_TOTAL_DEC", iSyukaWeightDecimal)
                            End If

                            If syukaWeight_EP_1 > Decimal_Zero Then
                                Num_Int_Dec(syukaWeight_EP_1, iSyukaWeightIntegral, iSyukaWeightDecimal, 1)       '出荷数量
                                F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_TOTAL_TEI_INT", iSyukaWeightIntegral)  '数量（整数）
                                If iSyukaWeightDecimal > Decimal_Zero Then
                                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_TOTAL_TEI_DEC", iSyukaWeightDecimal)
                                End If
                            End If


                        End If

                        '出荷合計(原単価)
                        If syukaWeight_EP_1 > Decimal_Zero OrElse total_OrderWeight <> total_SyukaWeight Then
                            ' Written when some line differed in quantity or the cost totals
                            ' differ; with no difference the ordered total stands alone.
                            F_FuncDataset.setObj2DrNoNull(RecData, "COL_GEN_GAK_TOTAL_TEI", total_SyukaWeight)
                        End If

                        '出荷合計(売単価)
                        If syukaWeight_EP_1 > Decimal_Zero OrElse syukaWeight <> barakounyuuWeight Then
                            F_FuncDataset.setObj2DrNoNull(RecData, "COL_BAI_GAK_TOTAL_TEI", barakounyuuWeight)
                        End If
                        ''Last ROW 
                        PrintDataSet.Tables(0).Rows.Add(RecData)
                        ' The row is added before the accumulators are zeroed, and IsNewData is
                        ' raised so the header block fills the next slip's new row.
                        IsNewData = True

                        ' Every per-slip accumulator goes back to zero; leaving one out would
                        ' carry its value into the next slip's totals.
                        total_OrderWeight = Decimal_Zero
                        total_SyukaWeight = Decimal_Zero
                        syukaWeight = Decimal_Zero
                        barakounyuuWeight = Decimal_Zero

                        syukaWeight_1 = Decimal_Zero
                        syukaWeight_EP_1 = Decimal_Zero

                    End If
                    '親ROW
                    KeyIndex_Old = KeyIndex_New

                    lineCount = 0
                    ' NewRow only builds a row with the schema's columns; the row enters the table
                    ' when the slip closes.
                    RecData = PrintDataSet.Tables(0).NewRow

                    ' Copies each mapped source column into its XSD column and writes DBNull as an
                    ' empty string; the fixed header fields below are written afterwards.
                    For i As Integer = 0 To DrData.Length - 1
                        If IsDBNull(vDr(Pxml.getDBColumnName(DrData(i)))) = True Then
                            'nullバグ対応
                            F_FuncDataset.setObj2DrNoNull(RecData, Pxml.getXSDColumnName(DrData(i)), "")
                        Else
                            F_FuncDataset.setObj2DrNoNull(RecData, Pxml.getXSDColumnName(DrData(i)), vDr(Pxml.getDBColumnName(DrData(i))))
                        End If
                    Next i

                    Dim m As Decimal = Decimal_Zero
                    Dim sMessage As String = String.Empty

                    If IsDBNull(vDr("OL_TAX_RATE")) = False Then
                        ' A rate that fails to parse leaves m at 0, so no message is written; text
                        ' such as "8.00" parses to 8 and does trigger it.
                        Decimal.TryParse(vDr("OL_TAX_RATE").ToString, m)
                        'ここで税率8パーだったら軽減税率のメッセージを表示
                        If m = 8 Then
                            F_FuncDataset.setObj2DrNoNull(RecData, "COL_G_CYDEVIK_MESSAGE", "ｹｲｹﾞﾝｾﾞｲﾘﾂ")
                        End If
                    End If
                End If

                If IsNewData = True Then
                    ' Header fields come from the slip's first line only; later lines of the same
                    ' slip do not change them even if their values differ.
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_INDEX", KeyIndex_Old)
                    keyData = GetIntegerItem(vDr("OL_MAKING_ORIGIN"))

                    sortIndex = GetStringItem(vDr("OL_VAR_MEASURE_CD"))  '変量計量商品区分
                    ' Captured once per slip, so every line of the slip uses the quantity mode of
                    ' its first line.
                    sortWeight = sortIndex
                    'CH,印字33：1;(固定値)

                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_G_SHORI_KBN", GetStringItem(vDr("OL_VAR_MEASURE_CD")).Trim)    '処理区分
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_SYAMEI", "ｻﾝﾌﾟﾙｼｮｳｼﾞ")  '社名(固定値)

                    ' Joins the buyer and final delivery codes with a hyphen, e.g. "123" and "45"
                    ' give "123-45"; a DBNull side becomes empty, giving "123-".
                    strBushoCode = GetStringItem(vDr("OL_BUYER_CD")) & "-" & GetStringItem(vDr("OL_FINL_DELV_CD"))
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_SYATEN_CODE", strBushoCode)  'VI,印字1 部課コード

                    'CR,印字35:押しスタンプ（冷凍冷蔵を出力）する≠冷凍冷蔵の文字出力
                    tempVarMeasureCd = GetStringItem(vDr("OL_GOODS_CATEG_CD"))
                    ' Goods category "03" gives slip kind "41"; every other value, including
                    ' empty, gives "01".
                    If tempVarMeasureCd = "03" Then
                        F_FuncDataset.setObj2DrNoNull(RecData, "COL_DENKU", "41")
                    Else
                        F_FuncDataset.setObj2DrNoNull(RecData, "COL_DENKU", "01")
                    End If

                    'JH,印字36:押しスタンプ（冷凍冷蔵を出力求める）
                    'CK,印字10:取引先コード上７桁（上３桁、下４桁）
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_TORI_CODE", GetStringItem(vDr("OL_PAYER_CD")).Trim)
                    'JJ,印字34:集約に代表する取引先コード（請求先コード/〒コード）
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_TORI_NAME_1", GetStringItem(vDr("OL_CLAIM_NAME")).Trim)
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_TORI_NAME_2", GetStringItem(vDr("OL_SELLER_CD")).Trim)
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_TORI_NAME_3", GetStringItem(vDr("OL_SELLER_NAME")).Trim)

                    Dim tempOrdDate As String = GetStringItem(vDr("OL_ORDER_DATE"))
                    ' Mid takes characters 3-4, 5-6 and 7-8, which for an eight-digit yyyyMMdd
                    ' string are the two-digit year, month and day; a shorter string gives shorter
                    ' or empty parts rather than an error.
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_ORDER_DATE_Y", Mid(tempOrdDate, 3, 2))
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_ORDER_DATE_M", Mid(tempOrdDate, 5, 2))
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_ORDER_DATE_D", Mid(tempOrdDate, 7, 2))

                    'cc,印字2:納品指定日付（納品予定日付）

                    tempDelDate = GetStringItem(vDr("OL_FINL_DELV_DATE"))
                    ' The full delivery date string is kept alongside its split parts.
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_DELV_DATE", tempDelDate)
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_DELV_DATE_Y", Mid(tempDelDate, 3, 2))
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_DELV_DATE_M", Mid(tempDelDate, 5, 2))
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_DELV_DATE_D", Mid(tempDelDate, 7, 2))

                    IsNewData = False

                End If

                lineCount += 1
                keyIndex += 1
                ' Reset per line so that a difference on one line never marks the next.
                bIsBaraRow = False
                'アイテム名が規格を表す場合がある(変更像)
                If GetStringItem(vDr("OD_ITEM_NAME")).Equals(String.Empty) Then
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_HINMEI_KIKAKU_B_" & lineCount.ToString, GetStringItem(vDr("OD_ITEM_KANA")))
                Else
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_HINMEI_KIKAKU_B_" & lineCount.ToString, GetStringItem(vDr("OD_ITEM_NAME")))
                End If

                strBushoCode = GetStringItem(vDr("OD_GTIN"))
                ' Keeps the last nine characters, so a 13-digit GTIN loses its first four; a
                ' shorter value is kept whole.
                strBushoCode = Right(strBushoCode, 9)
                F_FuncDataset.setObj2DrNoNull(RecData, "COL_SHOUHIN_CODE_A_" & lineCount.ToString, strBushoCode)      '商品コード
                F_FuncDataset.setObj2DrNoNull(RecData, "COL_SHOUHIN_CODE_B_" & lineCount.ToString, GetStringItem(vDr("OD_ORDER_ITEM_CD")))      '商品コード+ｷﾞｬｯﾌﾟｻﾌﾞﾘ

                ' Unparseable pack quantity text becomes GetDecimalItem's default of 0.
                F_FuncDataset.setObj2DrNoNull(RecData, "COL_IRO_IRISU_" & lineCount.ToString, GetDecimalItem(vDr("OD_PACK_QUANT")))    '入り数

                '単位の表示記述を見て、変量計量(01)であれば重量、そうでなければ発注数量/出荷数量に
                If sortWeight = "01" Then  '変量計量の場合
                    Dim weight As Decimal
                    'NOTE: 小数点以下２位まで表示
                    weight = GetDecimalItem(vDr("OD_ORDER_WEIGHT"), Decimal_Zero)
                    ' decimalMath.Round brings the ordered weight to two places before it is
                    ' split, summed and compared with the shipped weight.
                    weight = decimalMath.Round(weight, 2)

                    ' Splits into whole units and hundredths by truncation, e.g. 12.35 gives 12
                    ' and 35, after capping at 999999.99.
                    Num_Int_Dec(CheckMaxValue(weight, 99999999 / 100), iOrderWeightIntegral, iOrderWeightDecimal, 2)

                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_INT_" & lineCount.ToString, iOrderWeightIntegral)
                    ' A zero fraction leaves the decimal column unset, and so does a negative one,
                    ' because Fix keeps the sign: -2.5 gives -2 and -50.
                    If iOrderWeightDecimal > Decimal_Zero Then
                        F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_DEC_" & lineCount.ToString, iOrderWeightDecimal)
                    End If

                    ' The uncapped rounded weight goes into the slip total; capping is applied
                    ' again at close.
                    syukaWeight_1 += weight

                    ' The shipped weight is rounded the same way, so both sides of the comparison
                    ' below have the same precision.
                    dOrigDelivWeight_1 = GetDecimalItem(vDr("OD_SHIP_WEIGHT"), Decimal_Zero)
                    dOrigDelivWeight_1 = decimalMath.Round(dOrigDelivWeight_1, 2)

                    ' Ship columns are filled only for lines whose rounded shipped weight differs
                    ' from the ordered one.
                    If weight <> dOrigDelivWeight_1 Then

                        Num_Int_Dec(CheckMaxValue(dOrigDelivWeight_1, 99999999 / 100), iSyukaWeightIntegral, iSyukaWeightDecimal, 2)

                        F_FuncDataset.setObj2DrNoNull(RecData, "COL_TEI_SU_INT_" & lineCount.ToString, iSyukaWeightIntegral)
                        If iSyukaWeightDecimal > Decimal_Zero Then
                            F_FuncDataset.setObj2DrNoNull(RecData, "COL_TEI_SU_DEC_" & lineCount.ToString, iSyukaWeightDecimal)
                        End If

                        ' Only differing lines add to the shipped total.
                        syukaWeight_EP_1 += dOrigDelivWeight_1
                        bIsBaraRow = True
                    End If
                Else
                    Dim numquant As Decimal
                    ' Count mode splits with one decimal digit: 3.5 gives 3 and 5, and 3.25 gives
                    ' 3 and 2 because the fraction is truncated.
                    numquant = GetDecimalItem(vDr("OD_ORDER_QUANT"), Decimal_Zero)

                    Num_Int_Dec(numquant, iOrderWeightIntegral, iOrderWeightDecimal, 1)

                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_INT_" & lineCount.ToString, iOrderWeightIntegral)
                    If iOrderWeightDecimal > Decimal_Zero Then
                        F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_DEC_" & lineCount.ToString, iOrderWeightDecimal)
                    End If

                    syukaWeight_1 += numquant

                    dOrigDelivWeight_1 = GetDecimalItem(vDr("OD_SHIP_QUANT"), Decimal_Zero)

                    ' Unlike weight mode, ordered and shipped counts are compared without rounding
                    ' and split without a cap.
                    If numquant <> dOrigDelivWeight_1 Then
                        Num_Int_Dec(dOrigDelivWeight_1, iSyukaWeightIntegral, iSyukaWeightDecimal, 1)

                        F_FuncDataset.setObj2DrNoNull(RecData, "COL_TEI_SU_INT_" & lineCount.ToString, iSyukaWeightIntegral)
                        If iSyukaWeightDecimal > Decimal_Zero Then
                            F_FuncDataset.setObj2DrNoNull(RecData, "COL_TEI_SU_DEC_" & lineCount.ToString, iSyukaWeightDecimal)
                        End If

                        syukaWeight_EP_1 += dOrigDelivWeight_1
                        bIsBaraRow = True
                    End If

                End If

                'cp ｹｰｽ数
                F_FuncDataset.setObj2DrNoNull(RecData, "COL_SIZE_CACE_B_" & lineCount.ToString, GetDecimalItem(vDr("OD_ORDER_QUANT"), Decimal_Zero))
                ' Shipped cases appear only on differing lines, while the ordered count is always
                ' written to the B column.
                If bIsBaraRow = True Then
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_SIZE_CACE_A_" & lineCount.ToString, GetDecimalItem(vDr("OD_SHIP_QUANT"), Decimal_Zero))
                End If

                '一般単価
                Dim originalPrice As Decimal

                ' The cost unit price is capped at 999999.99 and then split with two decimal
                ' digits.
                originalPrice = GetDecimalItem(vDr("OD_ORIGNL_PRICE"), Decimal_Zero)
                Num_Int_Dec(CheckMaxValue(originalPrice, 99999999 / 100), iOrderWeightIntegral, iOrderWeightDecimal, 2)

                F_FuncDataset.setObj2DrNoNull(RecData, "COL_GEN_TAN_INT_" & lineCount.ToString, iOrderWeightIntegral)
                If iOrderWeightDecimal > Decimal_Zero Then
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_GEN_TAN_DEC_" & lineCount.ToString, iOrderWeightDecimal)
                End If

                Dim dOrigOrderAmount As Decimal
                dOrigOrderAmount = GetDecimalItem(vDr("OD_AMOUNT_ORIGNL_PRICE"), Decimal_Zero)

                dOrigOrderAmount = CheckMaxValue(dOrigOrderAmount, 999999999)

                '発注金額(原単価)
                F_FuncDataset.setObj2DrNoNull(RecData, "COL_GEN_KIN_BF_" & lineCount.ToString, dOrigOrderAmount)

                '出荷金額(原単価)
                Dim dOrigDelivAmount As Decimal
                dOrigDelivAmount = GetDecimalItem(vDr("OD_SHIP_AMOUNT_ORIGNL_PRICE"), Decimal_Zero)
                dOrigDelivAmount = CheckMaxValue(dOrigDelivAmount, 999999999)

                '数量に差異が無い場合は発注金額に
                If bIsBaraRow = False Then
                    ' On lines without a quantity difference, the shipped cost amount is replaced
                    ' by the ordered amount, whatever OD_SHIP_AMOUNT_ORIGNL_PRICE holds.
                    dOrigDelivAmount = dOrigOrderAmount
                End If

                ' After that replacement the two amounts can differ only on a differing line, so
                ' in effect the after-ship column is written for differing lines.
                If bIsBaraRow = True OrElse dOrigOrderAmount <> dOrigDelivAmount Then
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_GEN_KIN_AF_" & lineCount.ToString, dOrigDelivAmount)
                End If

                total_OrderWeight += dOrigOrderAmount
                total_SyukaWeight += dOrigDelivAmount

                ' The branch below is taken whenever OD_SELL_PRICE is not DBNull, because
                ' GetDecimalItem gives 0 for DBNull; a null sell price therefore zeroes the sell
                ' price and both sell amounts.
                Dim decDeliveryBaikaTanNull As Object = vDr("OD_SELL_PRICE")
                Dim decDeliveryAmountNull As Object = vDr("OD_AMOUNT_SELL_PRICE")
                Dim dSellPrice As Decimal        '売単価
                Dim decDeliveryAmount As Decimal      '発注金額(売単価)
                Dim decDeliveryBaikaAmount As Decimal '出荷金額(売単価)

                '売単価が無い場合は０をセットする
                If Not IsDBNull(decDeliveryBaikaTanNull) OrElse GetDecimalItem(vDr("OD_SELL_PRICE"), Decimal_Zero) > Decimal_Zero Then

                    dSellPrice = GetDecimalItem(vDr("OD_SELL_PRICE"), Decimal_Zero)

                    decDeliveryAmount = CheckMaxValue(GetDecimalItem(vDr("OD_AMOUNT_SELL_PRICE"), Decimal_Zero), 999999999)
                    decDeliveryBaikaAmount = GetDecimalItem(vDr("OD_SHIP_AMOUNT_SELL_PRICE"), Decimal_Zero)

                    decDeliveryBaikaAmount = CheckMaxValue(decDeliveryBaikaAmount, 999999999)
                Else
                    dSellPrice = Decimal_Zero
                    decDeliveryAmount = Decimal_Zero
                    decDeliveryBaikaAmount = Decimal_Zero
                End If
                '出荷金額(売単価)
                '数量に差異が無い場合は発注金額に
                If bIsBaraRow = False Then
                    ' As with cost, the shipped sell amount equals the ordered one on lines
                    ' without a quantity difference.
                    decDeliveryBaikaAmount = decDeliveryAmount
                End If
                ' syukaWeight and barakounyuuWeight hold the slip's ordered and shipped sell
                ' amounts.
                syukaWeight += decDeliveryAmount
                barakounyuuWeight += decDeliveryBaikaAmount

                '売単価open
                F_FuncDataset.setObj2DrNoNull(RecData, "COL_BAI_TAN_" & lineCount.ToString, CheckMaxValue(dSellPrice, 999999))

                '発注金額(売単価)
                F_FuncDataset.setObj2DrNoNull(RecData, "COL_BAI_KIN_BF_" & lineCount.ToString, decDeliveryAmount)

                '出荷金額(売単価)

                If bIsBaraRow = True OrElse decDeliveryAmount <> decDeliveryBaikaAmount Then
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_BAI_KIN_AF_" & lineCount.ToString, decDeliveryBaikaAmount)
                End If

            Next

            ' With no input rows there is no slip to close.
            If RecData Is Nothing Then
                ' With no rows, no slip row was opened, so PrintDataSet keeps only the schema and
                ' AcceptChanges is not reached.
                Return True
            End If

            'NOTE: 小数点以下・以上の処理
            total_OrderWeight = CheckMaxValue(total_OrderWeight, 999999999)
            ' Close-out of the last slip, matching the block run at each OL_INDEX change inside
            ' the loop.
            total_SyukaWeight = CheckMaxValue(total_SyukaWeight, 999999999)
            syukaWeight = CheckMaxValue(syukaWeight, 999999999)
            barakounyuuWeight = CheckMaxValue(barakounyuuWeight, 999999999)

            '発注合計(原単価)
            F_FuncDataset.setObj2DrNoNull(RecData, "COL_GEN_GAK_TOTAL", total_OrderWeight)
            '発注合計(売単価)
            F_FuncDataset.setObj2DrNoNull(RecData, "COL_BAI_GAK_TOTAL", syukaWeight)

            If sortWeight = "01" Then
                Num_Int_Dec(CheckMaxValue(syukaWeight_1, 99999999 / 100), iSyukaWeightIntegral, iSyukaWeightDecimal, 2)       '発注数量（重量）
                F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_TOTAL_INT", iSyukaWeightIntegral)  '数量（整数）
                If iSyukaWeightDecimal > Decimal_Zero Then
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_TOTAL_DEC", iSyukaWeightDecimal)
                End If

                If syukaWeight_EP_1 > Decimal_Zero Then
                    Num_Int_Dec(CheckMaxValue(syukaWeight_EP_1, 99999999 / 100), iSyukaWeightIntegral, iSyukaWeightDecimal, 2)       '出荷数量（重量）
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_TOTAL_TEI_INT", iSyukaWeightIntegral)  '数量（整数）
                    If iSyukaWeightDecimal > Decimal_Zero Then
                        F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_TOTAL_TEI_DEC", iSyukaWeightDecimal)
                    End If
                End If
            Else
                Num_Int_Dec(syukaWeight_1, iSyukaWeightIntegral, iSyukaWeightDecimal, 1)       '発注数量
                F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_TOTAL_INT", iSyukaWeightIntegral)  '数量（整数）
                If iSyukaWeightDecimal > Decimal_Zero Then
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_TOTAL_DEC", iSyukaWeightDecimal)
                End If

                If syukaWeight_EP_1 > Decimal_Zero Then
                    Num_Int_Dec(syukaWeight_EP_1, iSyukaWeightIntegral, iSyukaWeightDecimal, 1)       '出荷数量
                    F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_TOTAL_TEI_INT", iSyukaWeightIntegral)  '数量（整数）
                    If iSyukaWeightDecimal > Decimal_Zero Then
                        F_FuncDataset.setObj2DrNoNull(RecData, "COL_SU_TOTAL_TEI_DEC", iSyukaWeightDecimal)
                    End If
                End If


            End If

            '出荷合計(原単価)
            If syukaWeight_EP_1 > Decimal_Zero OrElse total_OrderWeight <> total_SyukaWeight Then
                F_FuncDataset.setObj2DrNoNull(RecData, "COL_GEN_GAK_TOTAL_TEI", total_SyukaWeight)
            End If

            '出荷合計(売単価)
            If syukaWeight_EP_1 > Decimal_Zero OrElse syukaWeight <> barakounyuuWeight Then
                F_FuncDataset.setObj2DrNoNull(RecData, "COL_BAI_GAK_TOTAL_TEI", barakounyuuWeight)
            End If

            ''Last ROW 
            PrintDataSet.Tables(0).Rows.Add(RecData)

            ' Marks the added slip rows as unchanged, so they no longer report their state as
            ' Added.
            PrintDataSet.AcceptChanges()

            Return True

        Catch ex As Exception
            MsgBox("チェーンストア統一伝票出力エラー:" & ex.Message & vbCrLf & ex.StackTrace)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' 小数値を指定された小数点以下の位置で切り捨て処理を行います
    ''' </summary>
    ''' <param name="dValue">対象となる小数</param>
    ''' <param name="iDigits">有効とする小数点以下の桁数</param>
    ''' <returns>切り捨て後の小数値</returns>
    ''' <remarks></remarks>
    Private Function ToRoundDown(ByVal dValue As Decimal, ByVal iDigits As Integer) As Decimal
        Try
            ' 10 ^ iDigits is computed as a Double and stored as a Decimal, e.g. 100 for two
            ' digits.
            Dim coeff As Decimal = 10 ^ iDigits

            ' Math.Floor moves toward negative infinity, so 1.239 gives 1.23 and -1.231 gives
            ' -1.24.
            Return Math.Floor(dValue * coeff) / coeff

        Catch ex As Exception
            ' Any failure, such as a Decimal overflow when a large value is multiplied by the
            ' coefficient, is rethrown with a fixed prefix.
            Throw New Exception("数値の端数処理にて例外エラー：" & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' 四捨五入処理
    ''' </summary>
    ''' <param name="dValue"></param>
    ''' <param name="roundType">端数処理区分(0:切り捨て、1:四捨五入、2:切り上げ)</param>
    ''' <returns>端数処理後の値</returns>
    ''' <remarks></remarks>
    Private Function RoundingProc(ByVal dValue As Decimal, ByVal roundType As Decimal) As Decimal
        Try
            Select Case roundType
                ' 0 rounds down with Math.Floor and 2 rounds up with Math.Ceiling; both act toward
                ' the infinities, so -2.5 gives -3 and -2 respectively.
                Case 0
                    '切り捨て
                    dValue = Math.Floor(dValue)
                Case 2
                    '切り上げ
                    dValue = Math.Ceiling(dValue)
                ' Any other value rounds half away from zero: Fix(2.5 + 0.5) = 3, Fix(-2.5 - 0.5)
                ' = -3, and Fix(2.4 + 0.5) = 2.
                Case Else
                    '四捨五入
                    dValue = Fix(dValue + 0.5 * Math.Sign(dValue))

            End Select
            RoundingProc = dValue
        Catch ex As Exception
            Throw New Exception(ex.Message & vbCrLf & ex.StackTrace)
        Finally
        End Try
    End Function 'RoundingProc

    ''' <summary>
    ''' 数値型を整数部と小数部に分解
    ''' </summary>
    ''' <param name="num">対象となる数値</param>
    ''' <param name="int">整数部</param>
    ''' <param name="dec">小数点以下(iDigits桁まで)</param>
    ''' <param name="iDigits">小数点以下の桁数</param>
    ''' <remarks></remarks>
    Private Sub Num_Int_Dec(ByVal num As Decimal, ByRef int As Decimal, ByRef dec As Decimal, ByVal iDigits As Integer)
        Try
            ' The coefficient is 10 for one digit and 100 for two digits.
            Dim iDigitCoeff As Decimal = 10 ^ iDigits    '小数点以下の桁数

            int = 0
            dec = 0
            ' Fix truncates toward zero, so the whole part keeps the sign of num.
            int = Fix(num)

            If num = int Then
                dec = 0
            Else
                ' The fraction is scaled and truncated rather than rounded: 1.239 with two digits
                ' gives 23, and a negative num gives a negative dec.
                dec = iDigitCoeff * (num - int)
                dec = Fix(dec)
            End If

        Catch ex As Exception
            Throw New Exception(vbCrLf & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' 最大値以上は上限をつける
    ''' </summary>
    ''' <param name="value"></param>
    ''' <param name="maxValue"></param>
    ''' <returns>最大値</returns>
    ''' <remarks></remarks>
    Private Function CheckMaxValue(ByVal value As Decimal, ByVal maxValue As Decimal) As Decimal
        Try
            CheckMaxValue = value

            ' Only an upper bound is applied; negative values pass through unchanged.
            If value > maxValue Then
                CheckMaxValue = maxValue
            End If

        Catch ex As Exception
            Throw New Exception("最大値検証処理にて例外エラー発生" & vbCrLf & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' 文字列型の引数があれば文字列として返す。ナルだったとしても空文字として返す
    ''' </summary>
    ''' <param name="obj"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetStringItem(ByVal obj As Object) As String
        Try
            If IsDBNull(obj) = True Then
                Return String.Empty
            End If

            ' A Nothing argument makes ToString throw, and the catch turns that into an empty
            ' string.
            Return obj.ToString()

        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Decimal型の数値として返す
    ''' </summary>
    ''' <param name="obj">対象のObject</param>
    ''' <param name="OverFlowDec">オーバーフロー時の置き換え数(省略時０)</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetDecimalItem(ByVal obj As Object, Optional ByVal OverFlowDec As Decimal = 0) As Decimal
        Try
            Dim dVal As Decimal

            ' DBNull returns 0 whatever OverFlowDec is; only text that does not parse falls back
            ' to OverFlowDec.
            If IsDBNull(obj) = True Then
                Return 0
            End If

            ' CStr and TryParse both use the current culture, so a Decimal value round-trips;
            ' Nothing becomes "" and falls back to OverFlowDec.
            If Decimal.TryParse(CStr(obj), dVal) Then
                Return dVal
            End If

            Return OverFlowDec

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' 数値を返す
    ''' </summary>
    ''' <param name="obj">対象のObject</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetIntegerItem(ByVal obj As Object) As Integer
        ' An exception is swallowed, and the function then returns Integer's default of 0.
        Try
            Dim intmy As Integer = 0

            If IsDBNull(obj) = True Then
                Return 0
            End If

            ' Text with a fraction such as "12.5" fails Integer.TryParse and gives 0.
            If Integer.TryParse(CStr(obj), intmy) Then
                Return intmy
            End If

            Return 0

        Catch ex As Exception

        End Try
    End Function


End Class
