' Converts the payment header, detail and total DataTables into output rows, stamps a download
' time on order header rows, and builds the reload query over order headers and details. All three
' methods depend on the class field strReceive. It is written into each payment row and stored as
' the new time by the update, and the update and the query both match it against DNH_RCV_DT. Chain
' code, vendor code and chain mode come from ITZ99Z. The payment method reads tables the caller
' has already filled, while the two SQL methods only run or return text.
Option Strict Off
Option Explicit On

Imports ITZP

Partial Public Class ClsITA016
    '------------------------------------------------------------------------------------------------------
    '変数定義
    '------------------------------------------------------------------------------------------------------
    '******************************************************************************
    '処理概要     : データセットより支払データを作成する処理
    '引数         : ds - 出力先データセット
    '               dt - 支払ヘッダー, dtt - 支払明細, dttt - 支払合計
    '戻り値       : True-成功,False-失敗
    '******************************************************************************
    Public Function LP_blnDataSet_Shiharai(ByRef ds As DataSet, ByRef dt As DataTable _
                                , ByRef dtt As DataTable, ByRef dttt As DataTable) As Boolean
        Dim KeyRow() As DataRow
        Dim KeyRowt() As DataRow
        Dim strKey As String
        Dim strKey1 As String
        ' intCnt counts each detail row and each total row met under it; only whether it stays
        ' zero is used, at the end.
        Dim intCnt As Integer = 0
        Dim intCnt2 As Integer
        Dim intCnt3 As Integer
        Dim drSHM As DataRow

        ' Each header row is matched to its detail (SHM_) and total (SHT_) rows by company,
        ' supplier and period start and end, using filter expressions built from the header's
        ' values through LPstrEditSQL.
        For Each dr As DataRow In dt.Rows
            strKey = "      SHM_SYA_CD = " & LPstrEditSQL(dr("SHH_SYA_CD"), True, False, "")
            strKey = strKey & " AND SHM_TRI_CD = " & LPstrEditSQL(dr("SHH_TRI_CD"), True, False, "")
            strKey = strKey & " AND SHM_KIKAN_ST = " & LPstrEditSQL(dr("SHH_KIKAN_ST"), False, False, "")
            strKey = strKey & " AND SHM_KIKAN_ED = " & LPstrEditSQL(dr("SHH_KIKAN_ED"), False, False, "")
            strKey1 = "      SHT_SYA_CD = " & LPstrEditSQL(dr("SHH_SYA_CD"), True, False, "")
            strKey1 = strKey1 & " AND SHT_TRI_CD = " & LPstrEditSQL(dr("SHH_TRI_CD"), True, False, "")
            strKey1 = strKey1 & " AND SHT_KIKAN_ST = " & LPstrEditSQL(dr("SHH_KIKAN_ST"), False, False, "")
            strKey1 = strKey1 & " AND SHT_KIKAN_ED = " & LPstrEditSQL(dr("SHH_KIKAN_ED"), False, False, "")
            ' Detail rows come back sorted by slip number, so a header's output rows follow slip
            ' order.
            KeyRow = dtt.Select(strKey, "SHM_DEN_NO")
            KeyRowt = dttt.Select(strKey1)
            ' For an empty match GetUpperBound(0) is -1, so the loop is skipped and the header
            ' adds no output row.
            For intCnt2 = 0 To KeyRow.GetUpperBound(0)
                'KeyRowを元に行追加
                drSHM = ds.Tables(0).NewRow
                drSHM("RA035_RCV_DT") = strReceive
                drSHM("RA035_TRI_CD") = dr("SHH_TRI_CD")
                drSHM("RA035_SYA_CD") = dr("SHH_SYA_CD")
                ' A null period date is stored as 0; otherwise it gets the slash-formatted date,
                ' with String.Empty appended to force a string value.
                If IsDBNull(dr("SHH_KIKAN_ST")) Then
                    drSHM("RA035_KIKAN_ST") = 0
                Else
                    drSHM("RA035_KIKAN_ST") = ITZ99Z.p_ITZ09B.EditDateSrash(dr("SHH_KIKAN_ST")) + String.Empty
                End If
                If IsDBNull(dr("SHH_KIKAN_ED")) Then
                    drSHM("RA035_KIKAN_ED") = 0
                Else
                    drSHM("RA035_KIKAN_ED") = ITZ99Z.p_ITZ09B.EditDateSrash(dr("SHH_KIKAN_ED")) + String.Empty
                End If
                ' Right keeps the trailing characters, e.g. a store code "00012" becomes "012" and
                ' a slip number "0001234567" becomes "1234567".
                drSHM("RA035_MSE_CD") = Right(KeyRow(intCnt2)("SHM_MSE_CD"), 3)
                drSHM("RA035_DEN_NO") = Right(KeyRow(intCnt2)("SHM_DEN_NO"), 7)
                drSHM("RA035_SH_NAIYO") = KeyRow(intCnt2)("SHM_SH_NAIYO")
                drSHM("RA035_SHN_CD") = KeyRow(intCnt2)("SHM_SHN_CD")
                drSHM("RA035_SH_SIGN") = KeyRow(intCnt2)("SHM_SH_SGN")
                drSHM("RA035_SHO_SIGN") = KeyRow(intCnt2)("SHM_SHO_SGN")
                drSHM("RA035_TEKI_MEI") = KeyRow(intCnt2)("SHM_TEKI_MEI")
                ' Amounts are held unsigned with a separate sign column; a sign of "-" with an
                ' amount of 1500 yields -1500, and any other sign keeps 1500.
                If KeyRow(intCnt2)("SHM_SH_SGN") = "-" Then
                    drSHM("RA035_SH_GAK") = 0 - KeyRow(intCnt2)("SHM_SH_GAK")
                Else
                    drSHM("RA035_SH_GAK") = KeyRow(intCnt2)("SHM_SH_GAK")
                End If
                If KeyRow(intCnt2)("SHM_SHO_SGN") = "-" Then
                    drSHM("RA035_SHO_GAK") = 0 - KeyRow(intCnt2)("SHM_SHO_GAK")
                Else
                    drSHM("RA035_SHO_GAK") = KeyRow(intCnt2)("SHM_SHO_GAK")
                End If
                If IsDBNull(KeyRow(intCnt2)("SHM_KEN_DT")) Then
                    drSHM("RA035_KEN_DT") = 0
                Else
                    drSHM("RA035_KEN_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(KeyRow(intCnt2)("SHM_KEN_DT")) + String.Empty
                End If
                drSHM("RA035_DEN_SYU") = KeyRow(intCnt2)("SHM_DEN_SYU")
                drSHM("RA035_BUN_CD") = Right(KeyRow(intCnt2)("SHM_BUN_CD"), 2)
                drSHM("RA035_SHU_KBN") = 0
                ' VB's Or evaluates both flags; a deleted header or a deleted detail line marks
                ' the output row with error class 1.
                If dr("SHH_DEL_F") <> 0 Or KeyRow(intCnt2)("SHM_DEL_F") <> 0 Then
                    drSHM("RA035_ERR_KBN") = 1
                Else
                    drSHM("RA035_ERR_KBN") = 0
                End If
                intCnt += 1
                ' Every matching total row writes to the same output row, so the last one's values
                ' are the ones kept.
                For intCnt3 = 0 To KeyRowt.GetUpperBound(0)
                    'キー行を元に行を追加する
                    drSHM("RA035_SHT_SIGN") = KeyRowt(intCnt3)("SHT_SH_SGN")
                    drSHM("RA035_SHOT_SIGN") = KeyRowt(intCnt3)("SHT_SHO_SGN")
                    If KeyRowt(intCnt3)("SHT_SH_SGN") = "-" Then
                        drSHM("RA035_SHT_KEI") = 0 - KeyRowt(intCnt3)("SHT_SH_KEI")
                    Else
                        drSHM("RA035_SHT_KEI") = KeyRowt(intCnt3)("SHT_SH_KEI")
                    End If
                    If KeyRowt(intCnt3)("SHT_SHO_SGN") = "-" Then
                        drSHM("RA035_SHOT_KEI") = 0 - KeyRowt(intCnt3)("SHT_SHO_KEI")
                    Else
                        drSHM("RA035_SHOT_KEI") = KeyRowt(intCnt3)("SHT_SHO_KEI")
                    End If
                    If IsDBNull(KeyRowt(intCnt3)("SHT_SIME_DT")) Then
                        drSHM("RA035_SIME_DT") = 0
                    Else
                        drSHM("RA035_SIME_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(KeyRowt(intCnt3)("SHT_SIME_DT")) + String.Empty
                    End If
                    If IsDBNull(KeyRowt(intCnt3)("SHT_SH_DT")) Then
                        drSHM("RA035_SH_DT") = 0
                    Else
                        drSHM("RA035_SH_DT") = ITZ99Z.p_ITZ09B.EditDateSrash(KeyRowt(intCnt3)("SHT_SH_DT")) + String.Empty
                    End If
                    intCnt = intCnt + 1
                Next
                ' The row is added once, after the totals loop; if no total rows matched, the SHT
                ' columns keep the values NewRow gave them.
                ds.Tables(0).Rows.Add(drSHM)
            Next intCnt2
        Next
        ' Zero means no header had any detail row, which is reported as failure even if header or
        ' total rows exist.
        If intCnt = 0 Then
            Return False
        End If
        Return True
    End Function

    '******************************************************************************
    '機能         : 発注データまたは仮伝データのダウンロード送信日時を更新する処理
    '引数         : strList 一覧の項目
    '戻り値       : True-正常,False-異常
    '******************************************************************************
    Public Function LPblnUpdDNH(ByVal strList As String) As Boolean
        Dim strSQL As String
        Dim strHead As String
        ' Only "PICK" (picked time) and "DEN" (transmission target time) choose a column to
        ' update.
        If strList = "PICK" Then
            strHead = "DNH_PCK_DT"  'ピック済日時
        ElseIf strList = "DEN" Then
            strHead = "DNH_DHK_DT"  '伝送対象日時
        End If
        strSQL = "update ITTDNH set "
        ' Every matching header row gets the same strReceive value as its new time.
        strSQL = strSQL & strHead & " = '" & strReceive & "'"
        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
        strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
        ' Both sides are formatted to the same text pattern, so the stored receive time and
        ' strReceive match to the second.
        strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
        strSQL = strSQL & "Format(CDATE('" & strReceive & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbNewLine

        'SQL文実行
        If ITZ99Z.p_ITZ09D.Execute(strSQL) = True Then
            '正常終了
            LPblnUpdDNH = True
            Exit Function
        Else
            '異常終了
            LPblnUpdDNH = False
            Exit Function
        End If

    End Function

    '******************************************************************************
    '機能         : データ再呼込処理のSQL作成処理
    '引数         : なし
    '戻り値       : strMakeSQL - 作成したSQL文
    '******************************************************************************
    Private Function LPstrMakeSQL_YOKO() As String
        Dim strSQL As String
        '発注検収データのヘッダーから
        strSQL = "select "
        strSQL = strSQL & " MAX(ITTDNH.DNH_SYA_CD) AS SYA_CD, " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNH.DNH_TRI_CD) AS TRI_CD, " & vbNewLine
        ' The three supplier name parts are joined with single spaces into TRI_NM.
        strSQL = strSQL & " MAX(ITTDNH.DNH_TRI_NM1) & ' ' & MAX(ITTDNH.DNH_TRI_NM2) & ' ' & MAX(ITTDNH.DNH_TRI_NM3)as TRI_NM, " & vbNewLine
        strSQL = strSQL & " ITTDNH.DNH_MSE_CD AS MSE_CD, " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNH.DNH_MSE_NM) AS MSE_NM, " & vbNewLine

        strSQL = strSQL & " ITTDNH.DNH_TNH_DT AS NOU_DT, " & vbNewLine '分類を納品日単位に変更
        '                                                   '納品予定日（納品日）
        strSQL = strSQL & " MAX(ITTDNM.DNM_JAN_CD) AS JAN_CD, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_SHO_CD AS SHO_CD, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_SHO_NM AS SHO_NM, " & vbNewLine
        strSQL = strSQL & " ITTDNM.DNM_SHO_KKK AS SHO_KKK, " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNM.DNM_SHO_IRO) AS SHO_IRO, " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNM.DNM_SHO_SIZ) AS SHO_SIZ, " & vbNewLine
        ' Quantity is summed over all detail lines grouped together, while unit prices and amounts
        ' take the MAX of those lines.
        strSQL = strSQL & " SUM(ITTDNM.DNM_SU) AS DNM_SU , " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNM.DNM_GEN_TAN) AS GEN_TAN, " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNM.DNM_GEN_GAK) AS GEN_GAK, " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNM.DNM_BAI_TAN) AS BAI_TAN, " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNM.DNM_BAI_GAK) AS BAI_GAK," & vbNewLine
        strSQL = strSQL & " MAX(ITTDNM.DNM_FIL_CHR1) AS FIL_CHR1, " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNM.DNM_FIL_CHR2) AS FIL_CHR2, " & vbNewLine
        strSQL = strSQL & " MAX(ITTDNM.DNM_FIL_CHR3) AS FIL_CHR3 " & vbNewLine

        ' The fixed column list ends without a trailing comma, so chain mode 2 begins its extra
        ' columns with " , ".
        Select Case ITZ99Z.p_intChainMod '発行伝票No説明項目追加
            Case 2
                strSQL = strSQL & " , " & vbNewLine 'ITMテーブルを使わずにデータ取得
                strSQL = strSQL & " MAX(ITTDNH.DNH_GRP_CD) AS GRP_CD, " & vbNewLine
                strSQL = strSQL & " MAX(ITTDNM.DNM_HSH_CD) AS HSH_CD, " & vbNewLine
                strSQL = strSQL & " MAX(ITTDNM.DNM_IRISU) AS IRISU, " & vbNewLine
                '納品数と定番発注数を同じ項目に設定しているため、納品数を出力する
                strSQL = strSQL & " ITTDNM.DNM_TEI_HTN AS TEI_HTN, " & vbNewLine

                strSQL = strSQL & " ITTDNH.DNH_DEN_NO AS DEN_NO " & vbNewLine
        End Select

        ' LEFT JOIN keeps headers with no matching detail line; detail columns are then null, and
        ' rows are joined only when all seven key columns agree.
        strSQL = strSQL & " FROM ITTDNH LEFT JOIN ITTDNM " & vbNewLine
        strSQL = strSQL & " ON  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbNewLine
        strSQL = strSQL & " AND (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbNewLine

        strSQL = strSQL & " WHERE ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
        'このチェーン以外は卸での抽出の条件文に卸条件を付加する
        Select Case ITZ99Z.p_intChainMod
            Case 2
                'このチェーンの場合は卸での抽出の条件文に卸条件を付加しない
                '(発注検収データ（仕入先コード）を読込む際に弊社取扱である事の確認を行うため)
            Case Else
                ' Other chains are narrowed to the current vendor code; mode 2 reads rows for
                ' every supplier.
                strSQL = strSQL & " AND ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
        End Select
        ' Same second-level receive time match as the update, so the query reads the batch stamped
        ' with strReceive.
        strSQL = strSQL & " AND Format(ITTDNH.DNH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
        strSQL = strSQL & "Format(CDATE('" & strReceive & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine
        strSQL = strSQL & " AND ITTDNH.DNH_DEL_F = 0 " & vbNewLine

        ' DNH_FIL_NUM2 is grouped on without being selected, so lines that differ only in that
        ' column stay in separate output rows.
        strSQL = strSQL & " GROUP BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM,ITTDNM.DNM_SHO_CD,ITTDNH.DNH_MSE_CD,DNH_FIL_NUM2 " & vbNewLine

        Select Case ITZ99Z.p_intChainMod
            Case 2
                'ITMテーブルを使わずに取得
                strSQL = strSQL & " ,ITTDNH.DNH_DEN_NO,ITTDNM.DNM_TEI_HTN,ITTDNH.DNH_GRP_CD,ITTDNM.DNM_HSH_CD " & vbNewLine
        End Select


        Select Case ITZ99Z.p_intChainMod
            Case 2
                ' Mode 2 orders by delivery date, group, store and the HSH code; other chains
                ' order by delivery date and product, then store last.
                strSQL = strSQL & " ORDER BY ITTDNH.DNH_TNH_DT,ITTDNH.DNH_GRP_CD,ITTDNH.DNH_MSE_CD,ITTDNM.DNM_HSH_CD" & vbNewLine
            Case Else
                strSQL = strSQL & " ORDER BY ITTDNH.DNH_TNH_DT,ITTDNM.DNM_SHO_KKK,ITTDNM.DNM_SHO_NM," _
                    & "ITTDNM.DNM_SHO_CD,DNH_FIL_NUM2,ITTDNH.DNH_MSE_CD " & vbNewLine
        End Select

        LPstrMakeSQL_YOKO = strSQL

    End Function

End Class
