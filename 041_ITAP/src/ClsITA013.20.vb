' Turns received slip data into output rows and builds the SQL that works on the same receipt.
' LP_blnDataSet_Joyful pairs each slip header in dt with its detail rows in dtt by a shared key.
' It takes cost and customer name from the OKDNH and OKDNM tables of dsTemp and adds one row per
' detail to the first table of ds. LPblnUpdDNH writes a date into ITTDNH rows of this receipt, and
' LPstrMakeSQL_YOKO builds a grouped header and detail query that changes with p_intChainMod. All
' three use strReceive, and Option Strict Off lets the Object comparisons and arithmetic on
' DataRow values below compile.
Option Strict Off
Option Explicit On

Imports ITZP

Partial Public Class ClsITA013

    ''' <summary>
    ''' 受信データセット１
    ''' </summary>
    ''' <param name="ds">出力用データセット</param>
    ''' <param name="dt">伝票ヘッダー</param>
    ''' <param name="dtt">伝票明細</param>
    ''' <returns>True:成功 False:失敗</returns>
    ''' <remarks>受信データセット処理</remarks>
    Public Function LP_blnDataSet_Joyful(ByRef ds As DataSet, ByRef dt As DataTable, ByRef dtt As DataTable) As Boolean

        Dim drw As DataRow      'データロー
        Dim drws() As DataRow   'データロー(複数件）
        Dim strWhere As String  '条件
        ' Counts rows added over all headers; only this count decides the return value and the
        ' empty-result message.
        Dim CNT As Integer = 0  '件数取得用
        Dim I As Integer        '汎用カウンタ
        Dim drwN As DataRow     'データロー
        Dim drwHED() As DataRow
        Dim drwMEI() As DataRow
        Dim strSEL As String
        Dim strSEEM As String

        '伝票ヘッダーループ
        For Each drw In dt.Rows

            ' Builds the header-to-detail key from seven columns through LPstrEditSQL; the second
            ' argument is True for the code columns and False only for the delivery date, which
            ' matches strSEL below leaving the date unquoted.
            strWhere = "      DNM_SYA_CD = " & LPstrEditSQL(drw("DNH_SYA_CD"), True, False, "")
            strWhere = strWhere & " AND DNM_BST_CD = " & LPstrEditSQL(drw("DNH_BST_CD"), True, False, "")
            strWhere = strWhere & " AND DNM_GRP_CD = " & LPstrEditSQL(drw("DNH_GRP_CD"), True, False, "")
            strWhere = strWhere & " AND DNM_MSE_CD = " & LPstrEditSQL(drw("DNH_MSE_CD"), True, False, "")
            strWhere = strWhere & " AND DNM_TRI_CD = " & LPstrEditSQL(drw("DNH_TRI_CD"), True, False, "")
            strWhere = strWhere & " AND DNM_NOU_DT = " & LPstrEditSQL(drw("DNH_NOU_DT"), False, False, "")
            strWhere = strWhere & " AND DNM_FIL_CHR1 = " & LPstrEditSQL(drw("DNH_FIL_CHR1"), True, False, "")

            '抽出
            drws = dtt.Select(strWhere, "DNM_FIL_CHR2")

            ' Builds the same key for header columns with plain quotes, to find this header in
            ' dsTemp's OKDNH; the details selected above come back sorted by DNM_FIL_CHR2, so
            ' output lines follow that order.
            strSEL = "      DNH_SYA_CD = '" & (drw("DNH_SYA_CD")) & "'"
            strSEL = strSEL & " AND DNH_BST_CD = '" & (drw("DNH_BST_CD")) & "'"
            strSEL = strSEL & " AND DNH_GRP_CD = '" & (drw("DNH_GRP_CD")) & "'"
            strSEL = strSEL & " AND DNH_MSE_CD = '" & (drw("DNH_MSE_CD")) & "'"
            strSEL = strSEL & " AND DNH_TRI_CD = '" & (drw("DNH_TRI_CD")) & "'"
            strSEL = strSEL & " AND DNH_NOU_DT = " & (drw("DNH_NOU_DT"))
            strSEL = strSEL & " AND DNH_FIL_CHR1 = '" & (drw("DNH_FIL_CHR1")) & "'"

            ' Runs once per header, outside the detail loop, because this key does not depend on
            ' the detail row.
            drwHED = dsTemp.Tables("OKDNH").Select(strSEL)

            '明細件数分ループ
            For I = 0 To drws.GetUpperBound(0)

                ' The new row takes the schema of ds.Tables(0) but joins the table only at
                ' Rows.Add; columns not set below keep their defaults.
                drwN = ds.Tables(0).NewRow

                '明細
                strSEEM = strWhere & " AND DNM_FIL_CHR2 = " & LPstrEditSQL(drws(I)("DNM_FIL_CHR2"), True, False, "")
                ' Extends the header key with this detail's DNM_FIL_CHR2 to find the matching
                ' OKDNM line; if none matches, the cost amount and cost unit price stay unset.
                drwMEI = dsTemp.Tables("OKDNM").Select(strSEEM)

                If drwMEI.Length > 0 Then
                    ' Only the first match is used, even if several OKDNM rows share the key.
                    drwN.Item("RA032_GEN_GAK") = drwMEI(0)("DNM_GEN_GAK")
                    drwN.Item("RA032_GEN_TAN") = drwMEI(0)("DNM_GEN_TAN")
                End If

                ' The customer name comes from the first OKDNH match and stays unset when there is
                ' none.
                If drwHED.Length > 0 Then
                    drwN.Item("RA032_TRI_NM") = drwHED(0)("DNH_TRI_NM1")
                End If

                '受信日付
                drwN.Item("RA032_RCV_DT") = strReceive

                drwN.Item("RA032_TRI_CD") = drw("DNH_TRI_CD")          '取引先コード
                drwN.Item("RA032_SYA_CD") = drw("DNH_SYA_CD")          '社コード
                drwN.Item("RA032_SYA_NM") = drw("DNH_SYA_NM")          '社名
                ' The slip date header is always written empty.
                drwN.Item("RA032_DEN_JH") = String.Empty               '伝票日付ヘッダー
                '納品日付
                If IsDBNull(drw("DNH_NOU_DT")) Then
                    drwN.Item("RA032_NOU_DT") = String.Empty
                Else
                    ' Appending String.Empty makes sure a string is stored whatever EditDateSrash
                    ' returns.
                    drwN.Item("RA032_NOU_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(drw("DNH_NOU_DT")) & String.Empty
                End If
                '発注日付
                If IsDBNull(drw("DNH_HAT_DT")) Then
                    drwN.Item("RA032_HAT_DT") = String.Empty
                Else
                    drwN.Item("RA032_HAT_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(drw("DNH_HAT_DT")) & String.Empty
                End If
                drwN.Item("RA032_MSE_CD") = drw("DNH_MSE_CD")          '店コード
                drwN.Item("RA032_BIN") = drw("DNH_BIN")          '便
                drwN.Item("RA032_MSE_NM") = drw("DNH_MSE_NM")          '店名
                drwN.Item("RA032_DEN_KBN") = drw("DNH_DEN_KBN")          '伝票区分
                drwN.Item("RA032_BUN_CD") = drw("DNH_BUN_CD")          '分類コード
                drwN.Item("RA032_DEN_NO") = drw("DNH_DEN_NO")          '伝票№
                drwN.Item("RA032_GYO_NO") = drws(I)("DNM_GYO_NO")      '行№
                drwN.Item("RA032_JAN_CD") = drws(I)("DNM_JAN_CD")      'JANコード
                drwN.Item("RA032_SHO_CD") = drws(I)("DNM_SHO_CD")      '商品コード
                drwN.Item("RA032_SHO_NM") = drws(I)("DNM_SHO_NM")      '商品名
                drwN.Item("RA032_SHO_KKK") = drws(I)("DNM_SHO_KKK")    '商品名カナ
                drwN.Item("RA032_SHO_IRO") = drws(I)("DNM_SHO_IRO")   '色
                drwN.Item("RA032_SHO_SIZ") = drws(I)("DNM_SHO_SIZ")   'サイズ
                ' DNM_IRISU must hold a number, because CDbl cannot convert DBNull.
                drwN.Item("RA032_DBL_IRISU") = CDbl(drws(I)("DNM_IRISU")) '入数
                drwN.Item("RA032_TANI") = drws(I)("DNM_TANI")      '単位
                drwN.Item("RA032_SU") = drws(I)("DNM_SU")          '数量
                drwN.Item("RA032_SHU_KBN") = 0                          '集計区分(0で初期化)
                drwN.Item("RA032_YOBI2") = drw("DNH_FIL_CHR5") 'ヘッダーFIL_CHR5
                drwN.Item("RA032_FIL_CHR1") = drw("DNH_FIL_CHR1")      'ヘッダーFIL_CHR1
                drwN.Item("RA032_URI_KBN") = drw("DNH_URI_KBN")

                ' This second write to RA032_GYO_NO replaces the DNM_GYO_NO value set above, so
                ' the stored line number is DNM_FIL_CHR2.
                drwN.Item("RA032_GYO_NO") = drws(I)("DNM_FIL_CHR2")   '得意先伝票行No
                drwN.Item("RA032_HTN_SU") = drws(I)("DNM_HTN_SU")     '配分数



                drwN.Item("RA032_BAI_TAN") = drws(I)("DNM_BAI_TAN")            '売単価
                ' The sale amount is worked out from quantity times sale unit price through
                ' LPdecOpeRound with 0 and 10, not copied from the detail; for example quantity 3
                ' and unit price 98 pass 294 to it.
                drwN.Item("RA032_BAI_GAK") = LPdecOpeRound(drws(I)("DNM_SU") * drws(I)("DNM_BAI_TAN"), 0, 10) '売額



                drwN.Item("RA032_YOBI3") = drws(I)("DNM_FIL_CHR3")     '明細フィル3

                drwN.Item("RA032_SHO_HIN") = drw("DNH_FIL_CHR2")    '商品品番
                ' The remark is copied only for chain code "10001"; for other chains the column
                ' keeps its default.
                If ITZ99Z.p_strChainCD = "10001" Then
                    drwN("RA032_BIKO") = drw("DNH_BIKO")  '備考
                End If
                'エラー区分
                If drw("DNH_DEL_F") <> 0 Or drws(I)("DNM_DEL_F") <> 0 Then
                    drwN.Item("RA032_ERR_KBN") = 1
                Else
                    drwN.Item("RA032_ERR_KBN") = 0
                End If

                ' Counted once for each row added, so a header without details adds nothing.
                CNT = CNT + 1
                ds.Tables(0).Rows.Add(drwN)
            Next     '明細件数分ループEND

        Next        'ヘッダーのループEND

        '対象件数なし
        If CNT = 0 Then

            '対象件数が０のお知らせ
            Call ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, "CLSITA013")
            ' With no rows the message is shown and False is returned, and ds gets no rows.
            LP_blnDataSet_Joyful = False
        Else
            LP_blnDataSet_Joyful = True
        End If

    End Function

    ''' <summary>
    ''' ITTDNH1項目更新
    ''' </summary>
    ''' <param name="strList">リストNO</param>
    ''' <returns>True:成功 False:失敗</returns>
    ''' <remarks>対象の伝票に該当の日付を上書き
    ''' ITTDNHを更新</remarks>
    Public Function LPblnUpdDNH(ByVal strList As String) As Boolean

        Dim strSQL As String
        Dim strItem As String

        ' "PICK" picks the pick date column and "DEN" picks DNH_DHK_DT.
        If strList = "PICK" Then        'リストPICK時

            strItem = "DNH_PCK_DT"

        ElseIf strList = "DEN" Then     'リストDEN時

            strItem = "DNH_DHK_DT"

        End If

        ' Sets the chosen column to strReceive on the rows that match chain code, vendor code and
        ' this receipt, and that are not deleted.
        strSQL = "update ITTDNH set "

        '更新日付
        strSQL = strSQL & strItem & " = '" & strReceive & "'"

        '取得条件
        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
        strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
        ' Both sides go through the same Format, so the receive timestamp must equal strReceive to
        ' the second.
        strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
        strSQL = strSQL & "Format(CDATE('" & strReceive & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbNewLine

        ' The result of Execute is returned unchanged.
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then

            LPblnUpdDNH = True

        Else

            LPblnUpdDNH = False

        End If

    End Function

    ''' <summary>
    ''' 出荷データ作成用SELECT文の編集(横持用)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LPstrMakeSQL_YOKO() As String

        Dim strSQL As String            'ＳＱＬ文字列

        ' Columns outside GROUP BY are wrapped in MAX or SUM; DNM_SU is summed, so details of 5
        ' and 3 in one group give 8.
        strSQL = "select "
        strSQL = strSQL & " MAX(ITTDNH.DNH_SYA_CD) AS SYA_CD, " & vbNewLine      '社コード
        strSQL = strSQL & " MAX(ITTDNH.DNH_TRI_CD) AS TRI_CD, " & vbNewLine      '取引先コード
        ' Joins the three customer name parts with single spaces.
        strSQL = strSQL & " MAX(ITTDNH.DNH_TRI_NM1) & ' ' & MAX(ITTDNH.DNH_TRI_NM2) & ' ' & MAX(ITTDNH.DNH_TRI_NM3)as TRI_NM, " & vbNewLine     '取引先名
        strSQL = strSQL & " ITTDNH.DNH_MSE_CD AS MSE_CD, " & vbNewLine             '店コード
        strSQL = strSQL & " MAX(ITTDNH.DNH_MSE_NM) AS MSE_NM, " & vbNewLine        '店名
        strSQL = strSQL & " ITTDNH.DNH_TNH_DT AS NOU_DT, " & vbNewLine               '納品日付
        strSQL = strSQL & " MAX(ITTDNM.DNM_JAN_CD) AS JAN_CD, " & vbNewLine      'JANコード
        strSQL = strSQL & " ITTDNM.DNM_SHO_CD AS SHO_CD, " & vbNewLine             '商品コード
        strSQL = strSQL & " ITTDNM.DNM_SHO_NM AS SHO_NM, " & vbNewLine                  '商品名
        strSQL = strSQL & " ITTDNM.DNM_SHO_KKK AS SHO_KKK, " & vbNewLine         '商品名カナ
        strSQL = strSQL & " MAX(ITTDNM.DNM_SHO_IRO) AS SHO_IRO, " & vbNewLine   '商品色
        strSQL = strSQL & " MAX(ITTDNM.DNM_SHO_SIZ) AS SHO_SIZ, " & vbNewLine   '商品サイズ
        strSQL = strSQL & " SUM(ITTDNM.DNM_SU) AS DNM_SU , " & vbNewLine        '数量
        strSQL = strSQL & " MAX(ITTDNM.DNM_GEN_TAN) AS GEN_TAN, " & vbNewLine   '原単価
        strSQL = strSQL & " MAX(ITTDNM.DNM_GEN_GAK) AS GEN_GAK, " & vbNewLine   '原額
        strSQL = strSQL & " MAX(ITTDNM.DNM_BAI_TAN) AS BAI_TAN, " & vbNewLine   '売単価
        strSQL = strSQL & " MAX(ITTDNM.DNM_BAI_GAK) AS BAI_GAK," & vbNewLine   '売額
        strSQL = strSQL & " MAX(ITTDNM.DNM_FIL_CHR1) AS FIL_CHR1, " & vbNewLine    'フィラー1
        strSQL = strSQL & " MAX(ITTDNM.DNM_FIL_CHR2) AS FIL_CHR2, " & vbNewLine    'フィラー2
        ' This column has no trailing comma, so each chain mode below adds its own comma before
        ' its extra columns.
        strSQL = strSQL & " MAX(ITTDNM.DNM_FIL_CHR3) AS FIL_CHR3 " & vbNewLine    'フィラー3

        Select Case ITZ99Z.p_intChainMod
        'チェーン区分2用の条件
            Case 2
                strSQL = strSQL & " , " & vbNewLine
                strSQL = strSQL & " MAX(ITTDNH.DNH_GRP_CD) AS GRP_CD, " & vbNewLine     'グループコード
                strSQL = strSQL & " MAX(ITTDNM.DNM_HSH_CD) AS HSH_CD, " & vbNewLine     '発注品番
                strSQL = strSQL & " MAX(ITTDNM.DNM_IRISU) AS IRISU, " & vbNewLine       '入数
                ' TEI_HTN and DEN_NO are not aggregated here, which is why mode 2 adds them to
                ' GROUP BY later.
                strSQL = strSQL & " ITTDNM.DNM_TEI_HTN AS TEI_HTN, " & vbNewLine            '定貫区分
                strSQL = strSQL & " ITTDNH.DNH_DEN_NO AS DEN_NO " & vbNewLine              '伝票№

                'チェーン区分6用の条件
            Case 6
                strSQL = strSQL & " , " & vbNewLine
                strSQL = strSQL & " MAX(ITTDNH.DNH_TRI_NM1) AS TRI_NM1, " & vbNewLine   '取引先名1
                strSQL = strSQL & " MAX(ITTDNH.DNH_TRI_NM3) AS TRI_NM3, " & vbNewLine   '取引先名3
                strSQL = strSQL & " MAX(ITTDNM.DNM_IRISU) AS IRISU, " & vbNewLine       '入数
                ' In mode 6 GRP_CD is the first four characters of the store code, and this
                ' expression also appears in its GROUP BY and ORDER BY.
                strSQL = strSQL & " MAX(mid(ITTDNH.DNH_MSE_CD,1,4)) AS GRP_CD, " & vbNewLine '部門コード
                strSQL = strSQL & " MAX(ITTDNM.DNM_HTN_SU) AS HTN_SU, " & vbNewLine     '配分数
                strSQL = strSQL & " ITTDNH.DNH_DEN_NO AS DEN_NO " & vbNewLine              '伝票№

        End Select
        ' The LEFT JOIN keeps headers with no details, whose detail columns then come back as
        ' Null; headers and details are matched on seven key columns.
        strSQL = strSQL & " FROM ITTDNH LEFT JOIN ITTDNM " & vbNewLine
        strSQL = strSQL & " ON  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbNewLine
        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
        ' Modes 2 and 6 take every vendor under the chain, while other modes limit the query to
        ' p_strVenderCD.
        Select Case ITZ99Z.p_intChainMod
            'チェーン区分2・6の条件
            Case 2, 6
            Case Else
                strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
        End Select
        strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
        strSQL = strSQL & "Format(CDATE('" & strReceive & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbNewLine          '削除フラグ
        ' Mode 6 groups by customer, delivery date, product, store, slip number and store prefix;
        ' other modes group by delivery date, product, store and DNH_FIL_NUM2.
        Select Case ITZ99Z.p_intChainMod
            'チェーン区分6の条件
            Case 6
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_TRI_CD,ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD,ITTDNH.DNH_MSE_CD, " & vbNewLine
                strSQL = strSQL & " ITTDNH.DNH_DEN_NO,mid(ITTDNH.DNH_MSE_CD,1,4) " & vbNewLine
            Case Else
                strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD,ITTDNH.DNH_MSE_CD,DNH_FIL_NUM2 " & vbNewLine
        End Select
        ' Mode 2 extends the default grouping with slip number, TEI_HTN, group code and DNM_HSH_CD
        ' so that its unaggregated columns are covered.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " ,ITTDNH.DNH_DEN_NO,ITTDNM.DNM_TEI_HTN,ITTDNH.DNH_GRP_CD,ITTDNM.DNM_HSH_CD " & vbNewLine
        End Select
        ' The sort order depends on the mode: mode 2 by date, group, store and DNM_HSH_CD; mode 6
        ' by customer, date, store prefix, product and store; other modes follow their grouping
        ' columns.
        Select Case ITZ99Z.p_intChainMod
            Case 2
                strSQL = strSQL & " ORDER BY ITTDNH.DNH_TNH_DT,ITTDNH.DNH_GRP_CD,ITTDNH.DNH_MSE_CD,ITTDNM.DNM_HSH_CD" & vbNewLine
            Case 6
                strSQL = strSQL & " ORDER BY ITTDNH.DNH_TRI_CD,ITTDNH.DNH_TNH_DT,mid(ITTDNH.DNH_MSE_CD,1,4),ITTDNM.DNM_SHO_CD,ITTDNH.DNH_MSE_CD" & vbNewLine    '並び順
            Case Else
                strSQL = strSQL & " ORDER BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD,DNH_FIL_NUM2,ITTDNH.DNH_MSE_CD " & vbNewLine
        End Select

        Return strSQL

    End Function

End Class
