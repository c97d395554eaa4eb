' Builds printable slip rows from order-line query results, shaped by an XSD file and a report
' definition read through clsPrintXml. setXsd walks the source rows sorted so that lines of one
' slip sit together, opens a new output row each time OL_INDEX changes, and appends numbered
' detail columns for every source row. Numeric fields cut out of fixed character positions are
' validated by DecimalCheck. A failure is logged and keeps that whole slip out of the output, and
' CreateErrLogFile writes the collected messages to the desktop. The other private helpers
' truncate, round, split and cap decimals, and the totals kept across the loop are written into
' each slip row just before it is added.
Imports ZenmeRa.clsDBEngine
Imports IT2ShareInfo
Imports WeldeVio
Imports CaldaLio.clsMakeXsd
Imports System.IO

''' <summary>
''' Keeps the definition file path given to the constructor and the clsPrintXml reader that each
''' setXsd call creates anew; reportName prefixes every message box title, message text and log file
''' name.
''' </summary>
Public Class clsCYDEVIK_TAmakeXsd

    Private Pxml As clsPrintXml
    Private strRptDefFile As String '定義ファイルを格納
    Private reportName As String '定義ファイルの報告書種類を格納

    ''' <summary>
    ''' The path is taken ByRef but is only read and stored; reportName is fixed here and never
    ''' changed elsewhere in the class.
    ''' </summary>
    Public Sub New(ByRef paraRptDefFile As String)
        strRptDefFile = paraRptDefFile
        reportName = "伝票"
    End Sub

    '**************************************************
    '機能：Xsdのセット
    '出力：Boolean true：成功、false：失敗
    '**************************************************
    Public Function setXsd(ByVal paraDs As DataSet, _
                            ByVal strXsdFile As String, _
                            ByRef PrintDataSet As DataSet) As Boolean
        ' Returns True only when at least one slip row was added. A failed definition load, a
        ' failed mapping read or an empty result leaves through Exit Function, which returns the
        ' default False. Any exception, including those rethrown by the helpers below, is shown in
        ' a message box and also returns False.
        Try

            ' -- 2017/08/03 グローバル手順書コード対応 --------------------Start
            Dim drOut As DataRow = Nothing
            ' Mapping rows from the definition; each one pairs a source column with an XSD column,
            ' and they are applied only when a new slip starts.
            Dim dr As DataRow() = Nothing
            ' Every value written to the output row goes through setObj2DrNoNull on this helper.
            Dim ValOrder As New ClsFuncDataSet
            ' rowCnt counts all source rows and is never reset, so a value above zero means drOut
            ' holds a slip still waiting to be flushed. colCnt restarts for each slip and becomes
            ' the suffix of the detail column names, so the third line of a slip writes
            ' COL_SU_INT_3.
            Dim rowCnt As Integer = 0 '行カウント用
            Dim colCnt As Integer = 0 '列カウント用（カラム名に明細行数を連結する為）


            Dim strKokyakuCode As String = String.Empty
            ' strLineKey is the OL_INDEX of the current source row; strOutputKey is the OL_INDEX
            ' of the slip being built, and a difference between them starts a new slip.
            Dim strLineKey As String = String.Empty '行ブレイクキーのワーク変数
            Dim strOutputKey As String = String.Empty '出力データブレイクキーのワーク変数

            ' OutputSw is cleared by any failed field check on any line of the current slip, and
            ' then the whole slip is left out. LineOutputSw makes the header fields be written
            ' only from the first line of each slip.
            Dim OutputSw As Boolean = True '印刷可ならば、true
            Dim LineOutputSw As Boolean = True '明細行単位に印刷可ならば、true
            ' Messages from DecimalCheck are gathered here across all slips and written to one log
            ' file after the loop.
            Dim ErrList As ArrayList = New ArrayList
            Dim ErrItem As String = String.Empty
            Dim ErrFileName As String = String.Empty

            Dim dec_OD_ORDER_UNIT As Decimal
            Dim dec_USE_MADE_IRISU As Decimal
            Dim dec_KIKAKU_IRISU_BF As Decimal
            Dim dec_USE_MADE_IRISU_BF As Decimal
            Dim dec_ZENSU As Decimal
            Dim dec_HASSO_ZENSU As Decimal
            Dim dec_ZENSU_BF As Decimal
            Dim dec_HASSO_ZENSU_BF As Decimal
            Dim dec_HASSO_CACE As Decimal
            Dim dec_KOKYU_TANKA As Decimal
            Dim dec_KIN As Decimal
            Dim dec_KIN_BF As Decimal
            Dim dec_BAI_TAN As Decimal '売単価
            Dim dec_SHISHA_GO_TOTAL As Decimal '売上金額集計 仕舎後
            ' These receive the integer and fractional parts from Num_Int_Dec and are overwritten
            ' by every split, so each value must be written to its columns before the next split.
            Dim intCaceAF As Decimal
            Dim intCaceBF As Decimal

            ' 2017/08/03 カウンター用変数追加
            Dim dec_total_GenkaKin As Decimal  ' 原価金額の集計
            ' This sum is fed from dec_KIN, the amounts based on the shipped quantity, while
            ' dec_total_GenkaKin is fed from the ordered quantity; the slip shows a correction
            ' total only when the two differ.
            Dim dec_total_GenkaKin_BF As Decimal  ' 訂正前原価金額の集計
            Dim dec_total_BaikaKin As Decimal ' 売価金額の集計
            Dim dec_total_BaikaKin_BF As Decimal ' 訂正前売価金額の集計
            Dim dec_total_Su As Decimal         ' 発注数量の集計
            Dim dec_total_teiSu As Decimal      ' 訂正数量（出荷数量）の集計
            Dim int_total_Gyou As Integer       ' 行数のカウント
            Dim int_PackQuant As Integer        ' 入数（小売り単位ファイルの入数を設定）
            ' Set when any line of the slip has a positive sell price; the sell-price totals are
            ' written only then.
            Dim flg_setBaika As Boolean = False ' 売価の出力フラグ
            Dim dec_SuuryouToGenka As Decimal    ' 供給単価計算用変数
            Dim dec_SuuryouToBaika As Decimal    ' 売単価計算用変数
            ' Read per line from the item spec text: 0 rounds down, 2 rounds up, and any other
            ' number rounds half away from zero in RoundingProc.
            Dim roundingFlg As Decimal          ' 四捨五入区分
            ' -- 2017/08/03 グローバル手順書コード対応 --------------------End

            Pxml = New clsPrintXml

            ' When the definition cannot be read, the function returns False without showing a
            ' message.
            If Pxml.initReadXml(strRptDefFile) = False Then
                Exit Function
            End If


            PrintDataSet = New DataSet
            ' The schema gives Tables(0) its columns, and every NewRow and column name used below
            ' depends on it.
            PrintDataSet.ReadXmlSchema(strXsdFile)

            ' Fills dr ByRef with the mapping rows used in the copy loop.
            If Pxml.getDataMapDataRowAry(dr) = False Then
                Exit Function
            End If

            '検索結果のデータセットをPrintDataSetのスキーマにあわせて一件ずつ追加していく
            For Each drImage As DataRow In paraDs.Tables(0).Select("", "OL_FINL_DELV_CD,OL_FINL_DELV_DATE,OL_ADD_TRADE_NUMBER,OL_INDEX,OD_ADD_LINE_NO")

                ' -- 2017/08/03 グローバル手順書コード対応 ------------------------Start

                strLineKey = Me.GetStringItem(drImage("OL_INDEX"))

                ' データをセットする
                If strOutputKey <> strLineKey Then ' 新しいレコードの場合

                    ' -- 2017/08/03 初期化処理 ------------------------------------Start
                    If rowCnt > 0 Then
                        ' レコードの切り替え時にカウンターの値を集計して格納する
                        ValOrder.setObj2DrNoNull(drOut, "COL_GEN_GAK_TOTAL", CheckMaxValue(dec_total_GenkaKin, 999999999)) ' 原価金額の集計
                        ' This flush writes the previous slip's totals before its row is added.
                        ' The ordered-cost total is always written, and the sell-price total only
                        ' when some line of that slip had a positive sell price.
                        If flg_setBaika = True Then
                            ValOrder.setObj2DrNoNull(drOut, "COL_BAI_GAK_TOTAL", CheckMaxValue(dec_total_BaikaKin, 999999999)) ' 売価金額の集計
                        End If
                        ' The ordered-quantity total is split with one decimal digit, so 12.57
                        ' becomes 12 and 5. The fraction column stays empty for whole numbers.
                        Num_Int_Dec(dec_total_Su, intCaceAF, intCaceBF, 1) ' 発注数量の集計
                        ValOrder.setObj2DrNoNull(drOut, "COL_SU_TOTAL_INT", intCaceAF) ' 発注数量の集計（整数部）
                        If intCaceBF > 0 Then
                            ValOrder.setObj2DrNoNull(drOut, "COL_SU_TOTAL_DEC", intCaceBF) ' 発注数量の集計（小数部）
                        End If
                        ' dec_total_teiSu grows only on lines whose shipped quantity differs from
                        ' the ordered quantity, so this total appears only on slips with at least
                        ' one corrected line.
                        If dec_total_teiSu > 0 Then
                            Num_Int_Dec(dec_total_teiSu, intCaceAF, intCaceBF, 1) ' 訂正数量（出荷数量）の集計
                            ValOrder.setObj2DrNoNull(drOut, "COL_SU_TOTAL_TEI_INT", intCaceAF) ' 訂正数量（出荷数量）の集計（整数部）
                            If intCaceBF > 0 Then
                                ValOrder.setObj2DrNoNull(drOut, "COL_SU_TOTAL_TEI_DEC", intCaceBF) ' 訂正数量（出荷数量）の集計（小数部）
                            End If
                        End If
                        ' int_total_Gyou counts only corrected lines, not all lines of the slip.
                        If int_total_Gyou > 0 Then
                            ValOrder.setObj2DrNoNull(drOut, "COL_GYO_TOTAL", int_total_Gyou) ' 行数のカウント
                        End If
                        ' The corrected cost total is printed only when shipped and ordered
                        ' quantities produced different cost sums.
                        If dec_total_GenkaKin <> dec_total_GenkaKin_BF Then
                            ValOrder.setObj2DrNoNull(drOut, "COL_GEN_GAK_TOTAL_TEI", CheckMaxValue(dec_total_GenkaKin_BF, 999999999)) ' 原価金額訂正後のカウント
                        End If
                        If flg_setBaika = True AndAlso dec_total_BaikaKin <> dec_total_BaikaKin_BF Then
                            ValOrder.setObj2DrNoNull(drOut, "COL_BAI_GAK_TOTAL_TEI", CheckMaxValue(dec_total_BaikaKin_BF, 999999999)) ' 売価金額訂正後のカウント
                        End If

                        ' 印刷可能な場合にデータテーブルに追加する
                        If OutputSw Then
                            ' A slip with any failed check is never added, and its detached row is
                            ' simply dropped when drOut is replaced below.
                            PrintDataSet.Tables(0).Rows.Add(drOut)
                        End If

                    End If

                    ' Flags and counters are reset for every new slip, after the previous one has
                    ' been flushed and before the first line of the new one is read.
                    OutputSw = True
                    LineOutputSw = True
                    flg_setBaika = False

                    ' カウンターの初期化
                    dec_total_GenkaKin = 0
                    dec_total_GenkaKin_BF = 0
                    dec_total_BaikaKin = 0
                    dec_total_BaikaKin_BF = 0
                    dec_total_Su = 0
                    dec_total_teiSu = 0
                    int_total_Gyou = 0
                    ' -- 2017/08/03 初期化処理 --------------------------------------End

                    strOutputKey = strLineKey
                    ' colCnt goes back to 0 so the first detail line of the new slip writes to the
                    ' columns ending in _1.
                    colCnt = 0
                    ' NewRow creates a row with the schema's columns that stays detached until
                    ' Rows.Add.
                    drOut = PrintDataSet.Tables(0).NewRow()

                    '定義ファイルのロジックを読み込み、コンバートする
                    For i As Integer = 0 To dr.Length - 1
                        ' For each mapping row, the mapped source column's value is copied to its
                        ' XSD column, with DBNull written as an empty string. A mapped source
                        ' column missing from drImage throws, and setXsd's Catch handles it.
                        If IsDBNull(drImage(Pxml.getDBColumnName(dr(i)))) Then
                            ValOrder.setObj2DrNoNull(drOut, Pxml.getXSDColumnName(dr(i)), "")
                        Else
                            ValOrder.setObj2DrNoNull(drOut, Pxml.getXSDColumnName(dr(i)), drImage(Pxml.getDBColumnName(dr(i))))
                        End If
                    Next
                End If

                ' ヘッダー部分のデータをセットする
                If LineOutputSw = True Then

                    ' This block runs once per slip, right after a new row is opened, so the
                    ' header always comes from the slip's first source line.
                    ValOrder.setObj2DrNoNull(drOut, "COL_INDEX", strOutputKey)

                    Dim OlShipCd As String = Me.GetStringItem(drImage("OL_SHIP_CD"))

                    ' 店コードを設定
                    strKokyakuCode = Mid(Me.GetStringItem(drImage("OL_FREE_KANA")), 48, 10)
                    ' Mid is 1-based and takes characters 48 to 57 of OL_FREE_KANA. A shorter text
                    ' gives a shorter or empty result instead of an error, and the same holds for
                    ' the other Mid cuts below.
                    ValOrder.setObj2DrNoNull(drOut, "COL_SYATEN_CODE", strKokyakuCode)

                    ' 出荷コード
                    If OlShipCd = "1" Then
                        ' The mark is written only when OL_SHIP_CD is exactly "1".
                        ValOrder.setObj2DrNoNull(drOut, "COL_DENPYO_NO_MARK", "******")
                    End If

                    '取引先コード
                    strKokyakuCode = Mid(Me.GetStringItem(drImage("OL_FREE_KANA")), 40, 8)
                    ' Characters 40 to 47 of the same free text.
                    ValOrder.setObj2DrNoNull(drOut, "COL_TORI_CODE", strKokyakuCode)

                    '取引先名１
                    strKokyakuCode = Me.GetStringItem(drImage("OL_CATEG_NAME1")).Trim() _
                                   & Me.GetStringItem(drImage("OL_CATEG_NAME2")).Trim() _
                                   & Me.GetStringItem(drImage("OL_REC_ABBR_NAME")).Trim()
                    ' The three name parts are trimmed and joined with no separator.
                    ValOrder.setObj2DrNoNull(drOut, "COL_TORI_NAME_1", strKokyakuCode)

                    '発注日
                    strKokyakuCode = Me.GetStringItem(drImage("OL_ORDER_DATE"))
                    ' The date text is cut by position, so "12345678" gives "34", "56" and "78"
                    ' for the three parts.
                    ValOrder.setObj2DrNoNull(drOut, "COL_ORDER_DATE_Y", Mid(strKokyakuCode, 3, 2))
                    ValOrder.setObj2DrNoNull(drOut, "COL_ORDER_DATE_M", Mid(strKokyakuCode, 5, 2))
                    ValOrder.setObj2DrNoNull(drOut, "COL_ORDER_DATE_D", Mid(strKokyakuCode, 7, 2))

                    '納品日
                    strKokyakuCode = Me.GetStringItem(drImage("OL_FINL_DELV_DATE"))
                    ' The delivery date is also stored whole, besides the three two-character
                    ' parts.
                    ValOrder.setObj2DrNoNull(drOut, "COL_DELV_DATE", strKokyakuCode)
                    ValOrder.setObj2DrNoNull(drOut, "COL_DELV_DATE_Y", Mid(strKokyakuCode, 3, 2))
                    ValOrder.setObj2DrNoNull(drOut, "COL_DELV_DATE_M", Mid(strKokyakuCode, 5, 2))
                    ValOrder.setObj2DrNoNull(drOut, "COL_DELV_DATE_D", Mid(strKokyakuCode, 7, 2))

                    '種別
                    strKokyakuCode = Me.GetStringItem(drImage("OL_TRADETYPE_CD"))
                    ' The trade type is wrapped in parentheses, so "01" is printed as "(01)".
                    ValOrder.setObj2DrNoNull(drOut, "COL_G_SHORI_KBN", "(" & strKokyakuCode & ")")

                    '共通伝票番号
                    strKokyakuCode = Mid(Me.GetStringItem(drImage("OL_FREE_KANA")), 30, 10)
                    ' Characters 30 to 39 of OL_FREE_KANA.
                    ValOrder.setObj2DrNoNull(drOut, "COL_G_KYOUKYU_DENPYO_NO", strKokyakuCode)

                    'メッセージ
                    strKokyakuCode = Mid(Me.GetStringItem(drImage("OL_FREE_KANA")), 1, 29)
                    ' Characters 1 to 29 of OL_FREE_KANA.
                    ValOrder.setObj2DrNoNull(drOut, "COL_G_CYDEVIK_MESSAGE", strKokyakuCode)

                    ' Cleared so later lines of the same slip skip the header; it is set back to
                    ' True only when the next slip starts.
                    LineOutputSw = False
                End If

                ' 行部分のカウントを設定（２員目以降）
                rowCnt += 1
                ' Incremented before the detail writes, so the n-th line of a slip fills the
                ' columns ending in _n.
                colCnt += 1

                '*************************************************************************
                '明細部のデータをセットする
                '*************************************************************************
                '商品規格Ａ
                ValOrder.setObj2DrNoNull(drOut, "COL_HINMEI_KIKAKU_A_" & colCnt.ToString, GetStringItem(drImage("OD_ORDER_ITEM_CD")))

                '商品規格Ｂ
                ValOrder.setObj2DrNoNull(drOut, "COL_HINMEI_KIKAKU_B_" & colCnt.ToString, GetStringItem(drImage("OD_ITEM_KANA")))

                '商品コードＡ
                ValOrder.setObj2DrNoNull(drOut, "COL_SHOUHIN_CODE_A_" & colCnt.ToString, GetStringItem(drImage("OD_ITEM_PR")))

                '商品コードＢ
                ValOrder.setObj2DrNoNull(drOut, "COL_SHOUHIN_CODE_B_" & colCnt.ToString, GetStringItem(drImage("OD_BRAND")))

                ' -- 2017/08/03 グローバル手順書コード対応 ------------------------Start

                ' -- 2017/08/03 使用（数量不変） ----------------------------------Start
                '会員指定入数
                dec_OD_ORDER_UNIT = Me.GetDecimalItem(drImage("OD_ORDER_UNIT"), 0) 'ブランド希望入数
                ' Characters 16 to 19 of OD_USE hold the case quantity. When that text is blank,
                ' OD_ORDER_UNIT is used instead, and in every path a zero becomes 1 so the case
                ' divisions further down never divide by zero.
                strKokyakuCode = Mid(Me.GetStringItem(drImage("OD_USE")), 16, 4) '使用
                If Not strKokyakuCode.Trim.Equals(String.Empty) Then

                    '金額項目（空白チェック）
                    If DecimalCheck(strKokyakuCode, drImage, "会員指定入数（「用途」の16～19桁）", dec_KIKAKU_IRISU_BF, ErrItem) = True Then
                        ' A parsed zero becomes 1 and is not printed; any other parsed value is
                        ' printed in the line's IRO_IRISU column.
                        If dec_KIKAKU_IRISU_BF = 0 Then
                            dec_KIKAKU_IRISU_BF = 1
                        Else
                            ValOrder.setObj2DrNoNull(drOut, "COL_IRO_IRISU_" & colCnt.ToString, dec_KIKAKU_IRISU_BF)
                        End If
                    Else
                        ' After a failed check the value is still forced to 1, so the rest of the
                        ' line can be computed; the slip is then dropped through OutputSw.
                        dec_KIKAKU_IRISU_BF = 1
                        ErrList.Add(ErrItem)
                        OutputSw = False
                    End If
                Else
                    ' With no case quantity in OD_USE, the source's order unit is used, and a zero
                    ' there also becomes 1.
                    dec_KIKAKU_IRISU_BF = dec_OD_ORDER_UNIT ' ブランド希望入数をセット
                    If dec_KIKAKU_IRISU_BF = 0 Then
                        dec_KIKAKU_IRISU_BF = 1
                    End If
                End If

                'ピース換算数
                dec_USE_MADE_IRISU = 0
                ' Characters 12 to 15 of OD_USE give the piece conversion. Blank text, a failed
                ' check or a value of zero or less all leave it at 1, so the divisions below
                ' always use at least 1.
                strKokyakuCode = Mid(Me.GetStringItem(drImage("OD_USE")), 12, 4) '使用
                If Not strKokyakuCode.Trim.Equals(String.Empty) Then

                    '金額項目（空白チェック）
                    If DecimalCheck(strKokyakuCode, drImage, "ピース換算数（「用途」の12～15桁）", dec_USE_MADE_IRISU, ErrItem) = True Then
                        If dec_USE_MADE_IRISU <= 0 Then
                            dec_USE_MADE_IRISU = 1
                        End If
                    Else
                        dec_USE_MADE_IRISU = 1
                        ErrList.Add(ErrItem)
                        OutputSw = False
                    End If
                Else
                    dec_USE_MADE_IRISU = 1
                End If
                ' -- 2017/08/03 グローバル手順書コード対応 --------------------------End

                '発注数量
                dec_USE_MADE_IRISU_BF = 0
                ' Characters 5 to 11 of OD_USE hold the ordered quantity in pieces. It is divided
                ' by the piece conversion and cut to one decimal, so 25 pieces with a conversion
                ' of 4 give 6.25 and then 6.2, printed as 6 and 2.
                strKokyakuCode = Mid(Me.GetStringItem(drImage("OD_USE")), 5, 7) '使用
                If DecimalCheck(strKokyakuCode, drImage, "訂正前発注数量（「用途」の5～11桁）", dec_USE_MADE_IRISU_BF, ErrItem) = True Then
                    If dec_USE_MADE_IRISU <= 0 Then
                        dec_ZENSU_BF = dec_USE_MADE_IRISU_BF
                    Else
                        dec_ZENSU_BF = ToRoundDown(dec_USE_MADE_IRISU_BF / dec_USE_MADE_IRISU, 1)
                    End If

                    ' The one-decimal quantity is split into integer and tenths for the two print
                    ' columns.
                    Num_Int_Dec(dec_ZENSU_BF, intCaceAF, intCaceBF, 1) '全数

                    ValOrder.setObj2DrNoNull(drOut, "COL_SU_INT_" & colCnt.ToString, intCaceAF)  ' 発注数量（小数点手前）
                    If intCaceBF > 0 Then
                        ValOrder.setObj2DrNoNull(drOut, "COL_SU_DEC_" & colCnt.ToString, intCaceBF) ' 発注数量（小数点後）
                    End If

                    ' 2017/08/03 カウンターに加算
                    dec_total_Su = dec_total_Su + dec_ZENSU_BF

                Else
                    ErrList.Add(ErrItem)
                    OutputSw = False
                End If

                ' 訂正数量（出荷数量）
                dec_ZENSU = Me.GetDecimalItem(drImage("OD_SHIP_QUANT"), 0)
                ' The shipped quantity from OD_SHIP_QUANT is converted the same way, so 24 pieces
                ' with a conversion of 4 give 6.0.
                If dec_USE_MADE_IRISU <= 0 Then
                    dec_HASSO_ZENSU = dec_ZENSU
                Else
                    dec_HASSO_ZENSU = ToRoundDown(dec_ZENSU / dec_USE_MADE_IRISU, 1)
                End If

                ' Correction columns are filled only when the shipped quantity differs from the
                ' ordered one. With ordered 6.2 and shipped 6.0, the line prints 6 as the
                ' corrected quantity with no tenths, adds 6.0 to the shipped total and adds one to
                ' the corrected-line count.
                If dec_ZENSU_BF <> dec_HASSO_ZENSU Then '訂正後カウントと異なる場合
                    Num_Int_Dec(dec_HASSO_ZENSU, intCaceAF, intCaceBF, 1)

                    ' カウンターに加算
                    dec_total_teiSu = dec_total_teiSu + dec_HASSO_ZENSU ' 訂正数量

                    ValOrder.setObj2DrNoNull(drOut, "COL_TEI_SU_INT_" & colCnt.ToString, intCaceAF) ' 訂正数量（小数点手前）
                    If intCaceBF > 0 Then
                        ValOrder.setObj2DrNoNull(drOut, "COL_TEI_SU_DEC_" & colCnt.ToString, intCaceBF) ' 訂正数量（小数点後）
                    End If

                    ' カウンターに加算
                    int_total_Gyou += 1
                End If

                'ケース（上段）
                dec_HASSO_ZENSU_BF = ToRoundDown(dec_ZENSU_BF / dec_KIKAKU_IRISU_BF, 0)
                ' Cases are the quantity divided by the case quantity and rounded down to a whole
                ' number, so 6.2 with a case quantity of 3 gives 2.
                dec_HASSO_CACE = ToRoundDown(dec_HASSO_ZENSU / dec_KIKAKU_IRISU_BF, 0)
                ' When ordered and shipped cases match, only the lower case column is filled.
                ' Otherwise the upper column gets the shipped cases and the lower column gets the
                ' ordered cases.
                If dec_HASSO_ZENSU_BF = dec_HASSO_CACE Then
                    '訂正前訂正後ケースが同じ場合最下段にケースを設定
                    ValOrder.setObj2DrNoNull(drOut, "COL_SIZE_CACE_B_" & colCnt.ToString, dec_HASSO_ZENSU_BF)
                Else
                    '異なる場合上段に訂正後ケース、最下段に訂正前ケースを設定
                    ValOrder.setObj2DrNoNull(drOut, "COL_SIZE_CACE_A_" & colCnt.ToString, dec_HASSO_CACE)
                    ValOrder.setObj2DrNoNull(drOut, "COL_SIZE_CACE_B_" & colCnt.ToString, dec_HASSO_ZENSU_BF)
                End If

                ' 原価単価
                dec_KOKYU_TANKA = 0
                ' Characters 1 to 10 of OD_ITEM_SPEC_KANA give the unit cost.
                strKokyakuCode = Mid(Me.GetStringItem(drImage("OD_ITEM_SPEC_KANA")), 1, 10)
                If DecimalCheck(strKokyakuCode, drImage, "供給単価（「規格カナ」の1～10桁）", dec_KOKYU_TANKA, ErrItem) = True Then
                    ' The cap to 999999.99 applies only to the printed unit cost; the amounts
                    ' below use the uncapped dec_KOKYU_TANKA. The value is split with two
                    ' decimals, so 123.456 prints as 123 and 45.
                    dec_SuuryouToGenka = CheckMaxValue(dec_KOKYU_TANKA, 999999.99D)
                    Num_Int_Dec(dec_SuuryouToGenka, intCaceAF, intCaceBF, 2)
                    ValOrder.setObj2DrNoNull(drOut, "COL_GEN_TAN_INT_" & colCnt.ToString, intCaceAF)
                    If intCaceBF > 0 Then
                        ValOrder.setObj2DrNoNull(drOut, "COL_GEN_TAN_DEC_" & colCnt.ToString, intCaceBF)
                    End If
                Else
                    ErrList.Add(ErrItem)
                    OutputSw = False
                End If

                ' 四捨五入区分取得
                roundingFlg = 0
                ' Character 11 of the same text is the rounding code. A blank there fails
                ' DecimalCheck, so every line needs an explicit code for its slip to print.
                strKokyakuCode = Mid(Me.GetStringItem(drImage("OD_ITEM_SPEC_KANA")), 11, 1)
                If Not DecimalCheck(strKokyakuCode, drImage, "四捨五入区分（「規格カナ」の11桁）", roundingFlg, ErrItem) Then
                    ErrList.Add(ErrItem)
                    OutputSw = False
                End If

                ' 原価金額
                dec_KIN_BF = RoundingProc(dec_KOKYU_TANKA * dec_ZENSU_BF, roundingFlg)
                ' Each amount is the unit cost times a quantity, rounded by the line's code. For
                ' example, 123.45 × 6.2 = 765.39 gives 765 with code 0, 766 with code 2 and 765
                ' with code 1.
                dec_KIN = RoundingProc(dec_KOKYU_TANKA * dec_HASSO_ZENSU, roundingFlg)

                ' カウンター部分に加算
                dec_total_GenkaKin += dec_KIN_BF
                ' Ordered-based amounts go to dec_total_GenkaKin and shipped-based ones here; a
                ' slip's correction total appears only when these sums differ.
                dec_total_GenkaKin_BF += dec_KIN

                ' The corrected amount is printed only when the two amounts differ; the
                ' ordered-based amount is always printed, capped at 999999999.
                If dec_KIN_BF <> dec_KIN Then '訂正後と訂正前の金額の差があれば、訂正後の金額を設定
                    ValOrder.setObj2DrNoNull(drOut, "COL_GEN_KIN_AF_" & colCnt.ToString, CheckMaxValue(dec_KIN, 999999999))
                End If
                ' 訂正前原価金額（9桁以上になると表示出来ないため、上限を設定）
                ValOrder.setObj2DrNoNull(drOut, "COL_GEN_KIN_BF_" & colCnt.ToString, CheckMaxValue(dec_KIN_BF, 999999999))

                ' 2017/08/03 ２．小売り単位ファイルよりブランド希望入数を取得する
                If Not IsDBNull(drImage("OD_PACK_QUANT")) Then
                    ' A pack quantity that is not plain integer text, or lies outside Integer
                    ' range, becomes 0 through GetIntegerItem and is printed as 0.
                    int_PackQuant = Me.GetIntegerItem(drImage("OD_PACK_QUANT"))
                    ValOrder.setObj2DrNoNull(drOut, "COL_BUNDLE_" & colCnt.ToString, int_PackQuant)
                Else
                    int_PackQuant = 0
                End If

                ' The whole sell-price block is skipped when OD_SELL_PRICE is null, zero, negative
                ' or not numeric.
                If Not IsDBNull(drImage("OD_SELL_PRICE")) AndAlso Me.GetDecimalItem(drImage("OD_SELL_PRICE"), 0) > 0 Then
                    ' 売単価
                    dec_BAI_TAN = Me.GetDecimalItem(drImage("OD_SELL_PRICE"), 0)
                    ValOrder.setObj2DrNoNull(drOut, "COL_BAI_TAN_" & colCnt.ToString, CheckMaxValue(dec_BAI_TAN, 999999))

                    ' 売上金額（訂正後）
                    dec_SHISHA_GO_TOTAL = Me.GetDecimalItem(drImage("OD_AMOUNT_SELL_PRICE"), 0)

                    ' 売上金額（訂正前）
                    ' 内容量が規定されている場合
                    If int_PackQuant > 0 Then
                        ' This uses the raw shipped quantity dec_ZENSU, which is not divided by
                        ' the piece conversion, and divides by the pack quantity only when that is
                        ' positive. A price of 100 with 24 shipped and a pack of 12 gives 200
                        ' before rounding.
                        dec_SuuryouToBaika = RoundingProc(dec_BAI_TAN * dec_ZENSU / int_PackQuant, roundingFlg)
                    Else
                        dec_SuuryouToBaika = RoundingProc(dec_BAI_TAN * dec_ZENSU, roundingFlg)
                    End If

                    ' 2017/08/03 カウンターに加算
                    dec_total_BaikaKin += dec_SHISHA_GO_TOTAL
                    ' Marks the slip so that the sell-price totals are written at flush time.
                    flg_setBaika = True

                    ' On a corrected line, the computed amount is printed as the corrected sell
                    ' amount and added to the corrected total. On other lines the stored
                    ' OD_AMOUNT_SELL_PRICE goes into both totals, so only corrected lines can make
                    ' the two totals differ.
                    If dec_ZENSU_BF <> dec_HASSO_ZENSU Then
                        ' 数量訂正がある場合に、売価金額訂正後の計算値を設定する
                        ValOrder.setObj2DrNoNull(drOut, "COL_BAI_KIN_AF_" & colCnt.ToString, CheckMaxValue(dec_SuuryouToBaika, 999999999))
                        dec_total_BaikaKin_BF += dec_SuuryouToBaika
                    Else
                        dec_total_BaikaKin_BF += dec_SHISHA_GO_TOTAL
                    End If
                    ' 売価金額訂正前（9桁以上になると表示出来ないため、上限を設定）
                    ValOrder.setObj2DrNoNull(drOut, "COL_BAI_KIN_BF_" & colCnt.ToString, CheckMaxValue(dec_SHISHA_GO_TOTAL, 999999999))

                End If

                ' -- 2017/08/03 グローバル手順書コード対応 --------------------------End
            Next

            ' 最終レコードのデータセットをパートテーブルに設定
            If rowCnt > 0 Then
            ' The loop flushes a slip only when the next key arrives, so the last slip is
            ' completed here. This block repeats the in-loop flush and has to stay in step with
            ' it.
            ValOrder.setObj2DrNoNull(drOut, "COL_GEN_GAK_TOTAL", CheckMaxValue(dec_total_GenkaKin, 999999999)) ' 原価金額の集計
            If flg_setBaika = True Then
                ValOrder.setObj2DrNoNull(drOut, "COL_BAI_GAK_TOTAL", CheckMaxValue(dec_total_BaikaKin, 999999999)) ' 売価金額の集計
            End If
            Num_Int_Dec(dec_total_Su, intCaceAF, intCaceBF, 1) ' 発注数量の集計
            ValOrder.setObj2DrNoNull(drOut, "COL_SU_TOTAL_INT", intCaceAF) ' 発注数量の集計（整数部）
            If intCaceBF > 0 Then
                ValOrder.setObj2DrNoNull(drOut, "COL_SU_TOTAL_DEC", intCaceBF) ' 発注数量の集計（小数部）
            End If
            If dec_total_teiSu > 0 Then
                Num_Int_Dec(dec_total_teiSu, intCaceAF, intCaceBF, 1) ' 訂正数量（出荷数量）の集計
                ValOrder.setObj2DrNoNull(drOut, "COL_SU_TOTAL_TEI_INT", intCaceAF) ' 訂正数量（出荷数量）の集計（整数部）
                If intCaceBF > 0 Then
                    ValOrder.setObj2DrNoNull(drOut, "COL_SU_TOTAL_TEI_DEC", intCaceBF) ' 訂正数量（出荷数量）の集計（小数部）
                End If
            End If
            If int_total_Gyou > 0 Then
                ValOrder.setObj2DrNoNull(drOut, "COL_GYO_TOTAL", int_total_Gyou) ' 行数のカウント
            End If
            If dec_total_GenkaKin <> dec_total_GenkaKin_BF Then
                ValOrder.setObj2DrNoNull(drOut, "COL_GEN_GAK_TOTAL_TEI", CheckMaxValue(dec_total_GenkaKin_BF, 999999999)) ' 原価金額訂正後のカウント
            End If
            If flg_setBaika = True AndAlso dec_total_BaikaKin <> dec_total_BaikaKin_BF Then
                ValOrder.setObj2DrNoNull(drOut, "COL_BAI_GAK_TOTAL_TEI", CheckMaxValue(dec_total_BaikaKin_BF, 999999999)) ' 売価金額訂正後のカウント
            End If
            If OutputSw Then
                PrintDataSet.Tables(0).Rows.Add(drOut)
            End If
            End If

            ' Marks the added rows as unchanged, so the returned set has no pending row states.
            PrintDataSet.AcceptChanges()

            ' Errors are reported even when other slips printed. Only the file name is shown, and
            ' the file is on the desktop.
            If ErrList.Count > 0 Then
                '検出エラーがあればログファイルを作成してエラーを書き込む
                CreateErrLogFile(ErrList, ErrFileName)
                MsgBox("出力対象データ内にデータ不備があるため" + reportName + "にエラーのあった伝票情報が出力できませんでした。" + vbCrLf + _
                       "デスクトップに作成されたエラーログファイルに詳細なエラー内容が記載されています。" + vbCrLf + _
                       "エラーログファイル名：" + ErrFileName, MsgBoxStyle.Exclamation, reportName + "出力エラー")
            End If

            ' When every slip was dropped or the source was empty, an information box is shown and
            ' Exit Function returns False.
            If PrintDataSet.Tables(0).Rows.Count = 0 Then
                MsgBox(reportName + "に出力可能な該当データは存在しませんでした", MsgBoxStyle.Information, reportName + "出力")
                Exit Function
            End If

            ' -- 2017/08/03 グローバル手順書コード対応 --------------------------End
            Return True

        Catch ex As Exception
            ' Any exception ends the whole run; slips added so far stay in PrintDataSet, but the
            ' result is False.
            MsgBox("チェーンストア統一伝票出力エラー:" & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.OkOnly)
            Return False
        End Try
    End Function

    ' -- 2017/08/03 金額、数量、会員指定入数チェック用の関数 --------------------------Start

    ''' <summary>
    ''' 数値型のチェック処理
    ''' </summary>
    ''' <param name="obj">対象データオブジェクト</param>
    ''' <param name="dr">対象レコード</param>
    ''' <param name="strItemName">項目名</param>
    ''' <param name="retValue">変換後数値</param>
    ''' <param name="ErrMsg">エラー時、ログ出力用メッセージ</param>
    ''' <returns>True=正常数値  False=数値以外</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function DecimalCheck(obj As String, dr As DataRow, strItemName As String, ByRef retValue As Decimal, ByRef ErrMsg As String) As Boolean
        ' Returns True only when the text is not blank, has no character that takes more than one
        ' Shift-JIS byte, and is accepted by IsNumeric. In every other case retValue becomes 0 and
        ' ErrMsg carries the item name, the text, and the order's identifying fields taken from
        ' dr.
        Dim blnZenkaku As Boolean = False

        Try
            '全角ならば、decimal型変換対象外
            If Not obj.Trim.Equals(String.Empty) Then

                For i As Integer = 0 To obj.Length - 1
                    ' Each character is measured on its own; any character needing more than one
                    ' Shift-JIS byte marks the text as full-width.
                    If System.Text.Encoding.GetEncoding("Shift-JIS").GetByteCount(obj.Substring(i, 1)) > 1 Then
                        blnZenkaku = True
                    End If
                Next

                If blnZenkaku = True Then
                    ' ----------------------------
                    ' 全角文字の場合
                    '  金額
                    ' ----------------------------
                    ErrMsg = "項目「" & strItemName & "」に全角値が設定されています。" & vbCrLf
                    ErrMsg &= "エラー値：" & obj & vbCrLf
                    ErrMsg &= "【エラーとなった伝票・明細情報】" & vbCrLf
                    ErrMsg &= "利用会社コード：" & Me.GetStringItem(dr("OL_SELLER_GLN")) & vbCrLf
                    ErrMsg &= "発注帳合企業コード：" & Me.GetStringItem(dr("OL_PAYER_CD")) & vbCrLf
                    ErrMsg &= "最終納品先コード：" & Me.GetStringItem(dr("OL_FINL_DELV_CD")) & vbCrLf
                    ErrMsg &= "日生協取引先コード：" & Me.GetStringItem(dr("OL_SELLER_CD")) & vbCrLf
                    ErrMsg &= "指定納品日：" & Me.GetStringItem(dr("OL_DIRCT_DELV_DATE")) & vbCrLf
                    ErrMsg &= "伝票番号：" & Me.GetStringItem(dr("OL_ADD_TRADE_NUMBER")) & vbCrLf
                    ErrMsg &= "行：" & Me.GetStringItem(dr("OD_ADD_LINE_NO"))

                    retValue = Nothing
                    Return False
                Else
                    ' ----------------------------
                    ' 半角
                    '  数量
                    '  四捨五入区分
                    '  会員指定入数
                    ' ----------------------------
                    If IsNumeric(obj) Then
                        ' IsNumeric and Decimal.TryParse accept surrounding spaces and a sign, so
                        ' " 0012" gives 12, and a leading "-" gives a negative value.
                        retValue = Me.GetDecimalItem(obj, 0)
                        Return True
                    Else
                        ' 数値以外（--や//）の場合
                        ErrMsg = "項目「" & strItemName & "」に半角数値以外の文字が設定されています。" & vbCrLf
                        ErrMsg &= "エラー値：" & obj & vbCrLf
                        ErrMsg &= "【エラーとなった伝票・明細情報】" & vbCrLf
                        ErrMsg &= "利用会社コード：" & Me.GetStringItem(dr("OL_SELLER_GLN")) & vbCrLf
                        ErrMsg &= "発注帳合企業コード：" & Me.GetStringItem(dr("OL_PAYER_CD")) & vbCrLf
                        ErrMsg &= "最終納品先コード：" & Me.GetStringItem(dr("OL_FINL_DELV_CD")) & vbCrLf
                        ErrMsg &= "日生協取引先コード：" & Me.GetStringItem(dr("OL_SELLER_CD")) & vbCrLf
                        ErrMsg &= "指定納品日：" & Me.GetStringItem(dr("OL_DIRCT_DELV_DATE")) & vbCrLf
                        ErrMsg &= "伝票番号：" & Me.GetStringItem(dr("OL_ADD_TRADE_NUMBER")) & vbCrLf
                        ErrMsg &= "行：" & Me.GetStringItem(dr("OD_ADD_LINE_NO"))

                        retValue = Nothing
                        Return False
                    End If
                End If
            Else
                ErrMsg = "項目「" & strItemName & "」が設定されていせん。" & vbCrLf
                ErrMsg &= "【エラーとなった伝票・明細情報】" & vbCrLf
                ErrMsg &= "利用会社コード：" & Me.GetStringItem(dr("OL_SELLER_GLN")) & vbCrLf
                ErrMsg &= "発注帳合企業コード：" & Me.GetStringItem(dr("OL_PAYER_CD")) & vbCrLf
                ErrMsg &= "最終納品先コード：" & Me.GetStringItem(dr("OL_FINL_DELV_CD")) & vbCrLf
                ErrMsg &= "日生協取引先コード：" & Me.GetStringItem(dr("OL_SELLER_CD")) & vbCrLf
                ErrMsg &= "指定納品日：" & Me.GetStringItem(dr("OL_DIRCT_DELV_DATE")) & vbCrLf
                ErrMsg &= "伝票番号：" & Me.GetStringItem(dr("OL_ADD_TRADE_NUMBER")) & vbCrLf
                ErrMsg &= "行：" & Me.GetStringItem(dr("OD_ADD_LINE_NO"))

                retValue = Nothing
                Return False
            End If

        Catch ex As Exception
            ' Any exception is rethrown with this prefix and only the original message, so the
            ' original exception type is lost; setXsd's Catch reports it.
            Throw New Exception("数値チェック処理にて例外エラー：" & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' 小数点切り捨て処理
    ''' </summary>
    ''' <param name="dValue">対象値</param>
    ''' <param name="iDigits">小数点の桁数</param>
    ''' <returns>変換後数値</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function ToRoundDown(ByVal dValue As Decimal, ByVal iDigits As Integer) As Decimal
        Try
            ' The value is scaled by 10^iDigits and floored toward negative infinity, so 6.25 with
            ' one digit gives Floor(62.5)/10 = 6.2, and -6.25 gives -6.3.
            Dim coef As Decimal = CType(Math.Pow(10, iDigits), Decimal)

            Return (Math.Floor(dValue * coef) / coef)
        Catch ex As Exception
            Throw New Exception("数値の端数処理にて例外エラー：" & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' 型式入数品入にて指定されている四捨五入の補正を行う
    ''' </summary>
    ''' <param name="dValue"></param>
    ''' <param name="roundType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function RoundingProc(ByVal dValue As Decimal, ByVal roundType As Decimal) As Decimal
        Try
            ' Code 0 floors and code 2 takes the ceiling. Every other value adds half with the
            ' value's sign and truncates through Double, so 2.5 gives 3 and -2.5 gives -3.
            Select Case roundType
                Case 0 '小数点以下切り捨て
                    dValue = Math.Floor(dValue)
                Case 2 '少数点以下切り上げ
                    dValue = Math.Ceiling(dValue)
                Case Else
                    '四捨五入
                    dValue = CType(Fix(CType(dValue, Double) + 0.5 * Math.Sign(dValue)), Decimal)
            End Select
            Return dValue
        Catch ex As Exception
            Throw New Exception(ex.Message & Chr(13) & Chr(10) & ex.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' 引数で渡された数値の整数部と、小数点以下の小数部を分ける処理
    ''' </summary>
    ''' <param name="num">対象数値</param>
    ''' <param name="int">整数部</param>
    ''' <param name="dec">小数部</param>
    ''' <param name="iDigits">小数点の桁数</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub Num_Int_Dec(ByVal num As Decimal, ByRef int As Decimal, ByRef dec As Decimal, ByVal iDigits As Integer)
        ' Fix truncates toward zero for the integer part. The rest is scaled by 10^iDigits and
        ' truncated, so 12.57 with one digit gives 12 and 5, and with two digits gives 12 and 57.
        ' Negative input gives a negative fraction, which the callers' "> 0" checks leave
        ' unprinted.
        Try
            ' 少数部を設定する桁数
            Dim coef As Decimal = CType(Math.Pow(10, iDigits), Decimal)

            int = 0
            dec = 0

            ' 整数部に小数点以下を切り捨てた数値を設定
            int = Fix(num)
            ' 入力値が整数の場合は小数部を0とする
            If num = int Then
                dec = 0
            Else
                dec = coef * (num - int)
                dec = Fix(dec)
            End If
        Catch ex As Exception
            Throw New Exception(vbCrLf & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' 最大値を超えているかチェックし、超えている場合は設定されている最大値を返却する
    ''' </summary>
    ''' <param name="value">取得値</param>
    ''' <param name="maxValue">項目の最大値</param>
    ''' <returns>項目の最大値または、DBから取得した数値</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function CheckMaxValue(ByVal value As Decimal, ByVal maxValue As Decimal) As Decimal
        ' Only the upper bound is enforced, so negative values pass through unchanged.
        Try
            Dim returnValue As Decimal = value

            If value > maxValue Then
                Return maxValue
            End If

            Return returnValue
        Catch ex As Exception
            Throw New Exception("最大値検証処理にて例外エラー発生" & vbCrLf & ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' スキーマーに設定できる変数に成形する
    ''' </summary>
    ''' <param name="obj">対象データオブジェクト</param>
    ''' <returns>スキーマーに設定出来る文字列</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function GetStringItem(ByVal obj As Object) As String
        ' DBNull gives an empty string; Nothing makes ToString throw, and the Catch also turns
        ' that into an empty string.
        Try
            ' データ文字列がDBNullの場合は空文字を返却し処理を抜ける
            If IsDBNull(obj) Then
                Return String.Empty
            End If

            Return obj.ToString
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' スキーマーに設定できる変数に成形する
    ''' </summary>
    ''' <param name="obj">対象データオブジェクト</param>
    ''' <param name="OverFlowDec">変換処理にてオーバーフローが発生した場合に返却するdecimal型数値</param>
    ''' <returns>スキーマーに設定出来る数値</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function GetDecimalItem(ByVal obj As Object, Optional OverFlowDec As Decimal = 0) As Decimal
        ' DBNull gives 0, and text that Decimal.TryParse rejects, including values too large for
        ' Decimal, gives OverFlowDec. Every call in this class passes 0, so a bad value always
        ' reads as 0.
        Try
            Dim RetVal As Decimal = 0

            ' データがDBNullの場合は0を返却し処理を抜ける
            If IsDBNull(obj) Then
                Return 0
            End If

            If Decimal.TryParse(CStr(obj), RetVal) Then
                Return RetVal
            End If

            Return OverFlowDec
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Works like GetDecimalItem but for Integer. DBNull, text with a decimal point such as "12.0",
    ''' or a value outside Integer range all return 0.
    ''' </summary>
    Private Function GetIntegerItem(ByVal obj As Object) As Integer
        Try
            Dim RetVal As Integer = 0

            ' データがDBNullの場合は0を返却し処理を抜ける
            If IsDBNull(obj) Then
                Return 0
            End If

            If Integer.TryParse(CStr(obj), RetVal) Then
                Return RetVal
            End If

            ' 変換に失敗した場合は0を設定
            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ' -- 2017/08/03 グローバル手順書コード対応 --------------------------End
    ''' <summary>
    ''' エラーログファイルを作成する
    ''' </summary>
    ''' <param name="ErrList">エラー情報格納用ArrayList</param>
    ''' <param name="ErrFileName">エラーログファイル名</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub CreateErrLogFile(ByVal ErrList As ArrayList, ByRef ErrFileName As String)
        ' The log name is reportName, a fixed suffix and a timestamp to the second, on the
        ' desktop. The writer appends, so two runs in the same second share one file. ErrFileName
        ' receives only the name, not the full path.
        Try
            Dim sw As StreamWriter
            Dim LogFileName As String = reportName + "出力エラー" + Format(Now, "yyyyMMddHHmmss") + ".log"
            Dim LogDirecotry As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            Dim strLogFile As String = Path.Combine(LogDirecotry, LogFileName)
            Dim ErrCount As Integer = 1

            ErrFileName = LogFileName

            '出力先フォルダがまだ作られていなければ作成する
            If System.IO.Directory.Exists(LogDirecotry) = False Then
                ' Creates the desktop folder when it does not exist, so the StreamWriter below can
                ' open the file.
                System.IO.Directory.CreateDirectory(LogDirecotry)
            End If

            sw = New StreamWriter(strLogFile, True, System.Text.Encoding.GetEncoding("shift_jis"))

            ' The count line ends with an extra CR LF, which leaves a blank line before the first
            ' entry.
            sw.WriteLine(reportName & "の出力にて" & ErrList.Count & "件のエラーが検出されました" & Chr(13) & Chr(10))

            ' Entries are numbered from 1 and each is followed by an empty line.
            For Each ErrItem As String In ErrList
                sw.WriteLine("■エラー内容" + ErrCount.ToString())
                sw.WriteLine(ErrItem)
                sw.WriteLine("")
                ErrCount = ErrCount + 1
            Next

            sw.Close()
            sw = Nothing
        Catch ex As Exception
            ' The exception is rethrown with a prefix; because setXsd calls this inside its Try, a
            ' failed log write makes setXsd show the error and return False.
            Throw New Exception("ログファイル作成処理にて例外エラー：" & ex.Message)
        End Try
    End Sub
End Class
