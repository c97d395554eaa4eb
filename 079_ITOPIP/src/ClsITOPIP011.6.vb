' Loads the rows behind a delivery or shortage form into three working tables, choosing the source
' by the screen mode: header and detail tables ITTDNH/ITTDNM when rboNew is checked, ITTNHH/ITTNHM
' otherwise. Both modes filter by the chain and vendor codes held in ITZ99Z and by the date, shop
' and department picked in cboNOU_DT, cboMSE and cboBUMON. Each mode fills dtDNHMWork with all
' matching lines, dtDNHMWork_NOUHIN with delivered lines and dtDNHMWork_KPN with shortage lines.
' The drc* fields point at each table's Rows for later use. In new mode dtDNHMWork is then
' replaced by a union of delivered and shortage rows, so one line can appear twice.
Option Strict Off
Option Explicit On 

Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports ITZP.ClsITZ99C
Imports ITZP.ClsITZ99D
Imports ITZP.ClsITZ99E
Imports ITOP.ClsITO01B

Partial Public Class ClsITOPIP011
    Inherits System.Windows.Forms.Form

#Region " Field & Control "

    '公開関数宣言

    '作業テーブル用のＤＳ

#End Region

#Region "デ－タベ－ス操作"

    '----------------------------------------------------------------------
    '機能：データの読込処理
    '引數：なし
    '戻値：True:正常、False:該当データなし
    '機能：データの読込処理
    '----------------------------------------------------------------------
    Private Function LPReadDB() As Boolean

        ' strSQL holds the SELECT and WHERE part only, and the ORDER BY goes in strWhere, so the
        ' same base query can be reused with extra AND conditions for the delivery and shortage
        ' reads.
        Dim strSQL As String = ""
        Dim strWhere As String = ""
        Dim strWhere_NOUHIN As String = ""
        Dim strWhere_KPN As String = ""
        Dim strSQL_NOUHIN As String = ""
        Dim strSQL_KPN As String = ""
        ' Receives the slash-separated parts of the date text in cboNOU_DT. It is filled again
        ' before each query from the same text, so every query uses the same value.
        Dim hizuke As String()

        '-----------------------------------------------------------------------
        '帳票作成用作業一時テーブルの第1回目の作成
        '-----------------------------------------------------------------------

        Try
            ' Any exception from these clears is ignored, for example when a field is still
            ' Nothing. The clears after the failing one in this block are then skipped.
            dsDNHMWork.Clear()
            dtDNHMWork.Clear()
            drcDNHMWork.Clear()
            '帳票作成用作業一時テーブルの第2回目（納品用）の作成
            dsDNHMWork_NOUHIN.Clear()
            dtDNHMWork_NOUHIN.Clear()
            drcDNHMWork_NOUHIN.Clear()
            '帳票作成用作業一時テーブルの第3回目（欠品用）の作成
            dsDNHMWork_KPN.Clear()
            dtDNHMWork_KPN.Clear()
            drcDNHMWork_KPN.Clear()
        Catch
            'スルー
        End Try

        ' The two branches read different tables and return different column sets in dtDNHMWork,
        ' so code that reads these tables depends on which mode was active.
        If rboNew.Checked = True Then '' 新規モード

            '★ 見出データに該当する明細データの読込み (納品と欠品両方のデータさを対象) 
            strSQL = " SELECT "
            strSQL &= " ITTDNH.DNH_RCV_DT, " & vbCrLf
            strSQL &= " ITTDNH.DNH_TRI_CD, " & vbCrLf
            ' Joins the three name parts with single spaces into one DNH_TRI_NM column.
            strSQL &= " ITTDNH.DNH_TRI_NM1 & ' ' & ITTDNH.DNH_TRI_NM2 & ' ' & ITTDNH.DNH_TRI_NM3 as DNH_TRI_NM, " & vbCrLf
            strSQL &= " ITTDNH.DNH_SYA_CD, " & vbCrLf
            strSQL &= " ITTDNH.DNH_SYA_NM, " & vbCrLf
            strSQL &= " ITTDNH.DNH_HAT_DT, " & vbCrLf
            strSQL &= " ITTDNH.DNH_MSE_CD, " & vbCrLf
            strSQL &= " ITTDNH.DNH_MSE_NM, " & vbCrLf
            strSQL &= " ITTDNH.DNH_BUN_CD, " & vbCrLf
            strSQL &= " ITTDNH.DNH_DEN_KBN, " & vbCrLf
            strSQL &= " ITTDNH.DNH_DEN_NO, " & vbCrLf
            strSQL &= " ITTDNH.DNH_TNH_DT, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_CHR1, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_CHR2, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_CHR3, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_CHR4, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_CHR5, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_NUM1, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_NUM2, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_NUM3, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_NUM4, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_NUM5, " & vbCrLf
            strSQL &= " ITTDNM.DNM_GYO_NO, " & vbCrLf
            strSQL &= " ITTDNM.DNM_JAN_CD, " & vbCrLf
            strSQL &= " ITTDNM.DNM_SHO_NM, " & vbCrLf
            strSQL &= " ITTDNM.DNM_IRISU, " & vbCrLf
            strSQL &= " ITTDNM.DNM_HTN_SU, " & vbCrLf
            strSQL &= " ITTDNM.DNM_TEI_SU, " & vbCrLf
            strSQL &= " ITTDNM.DNM_SU, " & vbCrLf
            ' The shortage quantity is the expected quantity minus the delivered quantity,
            ' computed per line. For example, TEI_SU 10 and SU 7 give KPN_SU 3.
            strSQL &= " (ITTDNM.DNM_TEI_SU - ITTDNM.DNM_SU) AS KPN_SU, " & vbCrLf
            strSQL &= " ITTDNM.DNM_GEN_TAN, " & vbCrLf
            strSQL &= " ITTDNM.DNM_BAI_TAN, " & vbCrLf
            strSQL &= " ITTDNM.DNM_GEN_GAK, " & vbCrLf
            strSQL &= " ITTDNM.DNM_BAI_GAK, " & vbCrLf
            strSQL &= " ITTDNM.DNM_KPN_RYU, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_CHR1, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_CHR2, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_CHR3, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_CHR4, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_CHR5, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_NUM1, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_NUM2, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_NUM3, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_NUM4, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_NUM5 " & vbCrLf
            ' A left join keeps a header that has no matching detail. Such a header comes back as
            ' one row whose ITTDNM columns are all null.
            strSQL &= " from ITTDNH left join ITTDNM " & vbCrLf
            strSQL &= " on  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbCrLf
            strSQL &= " and (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbCrLf
            strSQL &= " and (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
            strSQL &= " and (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
            strSQL &= " and (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbCrLf
            strSQL &= " and (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
            strSQL &= " and (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf
            ' Single quotes in the chain and vendor codes are doubled so the values stay inside
            ' their SQL string literals.
            strSQL &= " where ITTDNH.DNH_SYA_CD = " & "'" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strSQL &= " and ITTDNH.DNH_TRI_CD = " & "'" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

            ' Only headers that are received, carry a non-zero DNH_TNH_DT, have none of the
            ' TEL/SHK/SHS dates set and are not flagged deleted are read.
            strSQL &= " and ITTDNH.DNH_RCV_DT is not null " & vbCrLf
            strSQL &= "  AND ITTDNH.DNH_TNH_DT <> 0 " & vbCrLf
            strSQL &= "  AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
            strSQL &= "  AND ITTDNH.DNH_TEL_DT IS NULL " & vbCrLf
            strSQL &= "  AND ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
            strSQL &= "  AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf
            strSQL &= "  AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf

            ' The date text must contain at least two slashes. Otherwise hizuke(1) or hizuke(2)
            ' raises an exception that this method does not catch. The three parts are joined and
            ' passed to Val, so parts "aaaa", "mm" and "dd" become the number aaaammdd. Unpadded
            ' parts give a shorter number that matches nothing.
            hizuke = cboNOU_DT.Text.Split("/"c)
            strSQL &= " AND ITTDNH.DNH_TNH_DT = " & Val(hizuke(0) & hizuke(1) & hizuke(2)) & vbCrLf
            ' Shop and department codes are trimmed and have their quotes doubled before they are
            ' embedded as SQL literals.
            strSQL &= " AND ITTDNH.DNH_MSE_CD = " & "'" & Replace(Trim(cboMSE.Text), "'", "''") & "'" & vbCrLf
            strSQL &= " AND ITTDNH.DNH_BUN_CD = " & "'" & Replace(Trim(cboBUMON.Text), "'", "''") & "'" & vbCrLf

            ' strWhere carries only the ordering: by slip number, then line number.
            strWhere &= " ORDER BY ITTDNM.DNM_DEN_NO,ITTDNM.DNM_GYO_NO ASC" & vbCrLf

            'データセット生成()
            ITZ99Z.p_ITZ09D.OpenDataSet(dsDNHMWork, "ITTDNHM", strSQL & strWhere)
            'テーブル切り離し()
            dtDNHMWork = dsDNHMWork.Tables("ITTDNHM").Copy()
            ' drcDNHMWork refers to the copied table's Rows, so it stays tied to dtDNHMWork and
            ' not to the dataset.
            drcDNHMWork = dtDNHMWork.Rows

            '-----------------------------------------------------------------------'
            'ビューに該当データが見つからない場合の処理
            '-----------------------------------------------------------------------'
            If drcDNHMWork.Count = 0 Then
                'メッセージ表示(WARM:11)
                ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                ' Returning here leaves the delivery and shortage tables in their cleared state
                ' from the start of the method.
                Return (False)
            End If

            '-----------------------------------------------------------------------'
            '★ 納品ありデータの読込み
            strWhere_NOUHIN = String.Empty
            ' This can be appended straight after strSQL because strSQL still ends in WHERE
            ' conditions and has no ORDER BY yet.
            strWhere_NOUHIN &= " AND ITTDNM.DNM_SU <> 0 " & vbCrLf
            strWhere_NOUHIN &= " ORDER BY ITTDNM.DNM_DEN_NO,ITTDNM.DNM_GYO_NO ASC" & vbCrLf
            ' strSQL_NOUHIN starts empty, so the &= simply assigns the base query plus the
            ' delivery filter.
            strSQL_NOUHIN &= strSQL & strWhere_NOUHIN
            'データセット生成()
            ITZ99Z.p_ITZ09D.OpenDataSet(dsDNHMWork_NOUHIN, "ITTNHN", strSQL_NOUHIN)

            'テーブル切り離し()
            dtDNHMWork_NOUHIN = dsDNHMWork_NOUHIN.Tables("ITTNHN").Copy()
            drcDNHMWork_NOUHIN = dtDNHMWork_NOUHIN.Rows

            '-----------------------------------------------------------------------'
            '★ 欠品案内データの読込み

            strWhere_KPN = String.Empty
            ' A line goes into the shortage set whenever expected and delivered differ in either
            ' direction. TEI_SU 10 and SU 0 gives 10. TEI_SU 5 and SU 6 gives -1 and is included
            ' too. TEI_SU 10 and SU 10 is excluded. A line with TEI_SU 10 and SU 7 is in both the
            ' delivery and the shortage set.
            strWhere_KPN &= " AND (ITTDNM.DNM_TEI_SU - ITTDNM.DNM_SU) <> 0 " & vbCrLf
            strWhere_KPN &= " ORDER BY ITTDNM.DNM_DEN_NO,ITTDNM.DNM_GYO_NO ASC" & vbCrLf
            strSQL_KPN &= strSQL & strWhere_KPN

            'データセット生成()
            ITZ99Z.p_ITZ09D.OpenDataSet(dsDNHMWork_KPN, "ITTKPN", strSQL_KPN)
            'テーブル切り離し()
            dtDNHMWork_KPN = dsDNHMWork_KPN.Tables("ITTKPN").Copy()
            ' At this point all three working tables hold the new-mode reads. The next query
            ' rebuilds strSQL from scratch and later overwrites dtDNHMWork, so the first read only
            ' serves the empty check above.
            drcDNHMWork_KPN = dtDNHMWork_KPN.Rows

            '見出レコード単位の納品と欠品の同時印刷処理の追加
            '-----------------------------------------------------------------------'
            '★ １伝票内に納品・欠品両方のデータが有る場合の処理
            '-----------------------------------------------------------------------
            strSQL = " SELECT "
            ' This first half of the union returns delivered lines, with the shortage columns
            ' neutralised.
            strSQL &= " ITTDNH.DNH_RCV_DT, " & vbCrLf
            strSQL &= " ITTDNH.DNH_TRI_CD, " & vbCrLf
            strSQL &= " ITTDNH.DNH_TRI_NM1 & ' ' & ITTDNH.DNH_TRI_NM2 & ' ' & ITTDNH.DNH_TRI_NM3 as DNH_TRI_NM, " & vbCrLf
            strSQL &= " ITTDNH.DNH_SYA_CD, " & vbCrLf
            strSQL &= " ITTDNH.DNH_SYA_NM, " & vbCrLf
            strSQL &= " ITTDNH.DNH_HAT_DT, " & vbCrLf
            strSQL &= " ITTDNH.DNH_MSE_CD, " & vbCrLf
            strSQL &= " ITTDNH.DNH_MSE_NM, " & vbCrLf
            strSQL &= " ITTDNH.DNH_BUN_CD, " & vbCrLf
            strSQL &= " ITTDNH.DNH_DEN_KBN, " & vbCrLf
            strSQL &= " ITTDNH.DNH_DEN_NO, " & vbCrLf
            strSQL &= " ITTDNH.DNH_TNH_DT, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_CHR1, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_CHR2, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_CHR3, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_CHR4, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_CHR5, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_NUM1, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_NUM2, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_NUM3, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_NUM4, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_NUM5, " & vbCrLf
            strSQL &= " ITTDNM.DNM_GYO_NO, " & vbCrLf
            strSQL &= " ITTDNM.DNM_JAN_CD, " & vbCrLf
            strSQL &= " ITTDNM.DNM_SHO_NM, " & vbCrLf
            strSQL &= " ITTDNM.DNM_IRISU, " & vbCrLf
            strSQL &= " ITTDNM.DNM_HTN_SU, " & vbCrLf
            strSQL &= " ITTDNM.DNM_TEI_SU, " & vbCrLf
            strSQL &= " ITTDNM.DNM_SU, " & vbCrLf
            ' Delivered rows get a shortage quantity of 0 and a blank reason, so a partly
            ' delivered line does not show its shortage twice in the combined list.
            strSQL &= " 0 AS KPN_SU, " & vbCrLf
            strSQL &= " ITTDNM.DNM_GEN_TAN, " & vbCrLf
            strSQL &= " ITTDNM.DNM_BAI_TAN, " & vbCrLf
            strSQL &= " ITTDNM.DNM_GEN_GAK, " & vbCrLf
            strSQL &= " ITTDNM.DNM_BAI_GAK, " & vbCrLf
            strSQL &= " ' ' as DNM_KPN_RYU, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_CHR1, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_CHR2, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_CHR3, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_CHR4, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_CHR5, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_NUM1, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_NUM2, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_NUM3, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_NUM4, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_NUM5 " & vbCrLf
            strSQL &= " from ITTDNH left join ITTDNM " & vbCrLf
            strSQL &= " on  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbCrLf
            strSQL &= " and (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbCrLf
            strSQL &= " and (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
            strSQL &= " and (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
            strSQL &= " and (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbCrLf
            strSQL &= " and (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
            strSQL &= " and (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf
            strSQL &= " where ITTDNH.DNH_SYA_CD = " & "'" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strSQL &= " and ITTDNH.DNH_TRI_CD = " & "'" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

            strSQL &= " and ITTDNH.DNH_RCV_DT is not null " & vbCrLf
            strSQL &= "  AND ITTDNH.DNH_TNH_DT <> 0 " & vbCrLf
            strSQL &= "  AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
            strSQL &= "  AND ITTDNH.DNH_TEL_DT IS NULL " & vbCrLf
            strSQL &= "  AND ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
            strSQL &= "  AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf
            strSQL &= "  AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf

            hizuke = cboNOU_DT.Text.Split("/"c)
            strSQL &= " AND ITTDNH.DNH_TNH_DT = " & Val(hizuke(0) & hizuke(1) & hizuke(2)) & vbCrLf
            strSQL &= " AND ITTDNH.DNH_MSE_CD = " & "'" & Replace(Trim(cboMSE.Text), "'", "''") & "'" & vbCrLf
            strSQL &= " AND ITTDNH.DNH_BUN_CD = " & "'" & Replace(Trim(cboBUMON.Text), "'", "''") & "'" & vbCrLf
            ' Only lines with a non-zero delivered quantity enter this half. Header-only rows have
            ' a null DNM_SU, which fails the test.
            strSQL &= " AND ITTDNM.DNM_SU <> 0  " & vbCrLf

            ' UNION ALL keeps duplicates, so a line with TEI_SU 10 and SU 7 yields two rows: one
            ' with DNM_SU 7 and KPN_SU 0, and one with DNM_SU 0 and KPN_SU 3.
            strSQL &= " UNION ALL " & vbCrLf
            strSQL &= " SELECT "
            strSQL &= " ITTDNH.DNH_RCV_DT, " & vbCrLf
            strSQL &= " ITTDNH.DNH_TRI_CD, " & vbCrLf
            strSQL &= " ITTDNH.DNH_TRI_NM1 & ' ' & ITTDNH.DNH_TRI_NM2 & ' ' & ITTDNH.DNH_TRI_NM3 as DNH_TRI_NM, " & vbCrLf
            strSQL &= " ITTDNH.DNH_SYA_CD, " & vbCrLf
            strSQL &= " ITTDNH.DNH_SYA_NM, " & vbCrLf
            strSQL &= " ITTDNH.DNH_HAT_DT, " & vbCrLf
            strSQL &= " ITTDNH.DNH_MSE_CD, " & vbCrLf
            strSQL &= " ITTDNH.DNH_MSE_NM, " & vbCrLf
            strSQL &= " ITTDNH.DNH_BUN_CD, " & vbCrLf
            strSQL &= " ITTDNH.DNH_DEN_KBN, " & vbCrLf
            strSQL &= " ITTDNH.DNH_DEN_NO, " & vbCrLf
            strSQL &= " ITTDNH.DNH_TNH_DT, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_CHR1, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_CHR2, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_CHR3, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_CHR4, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_CHR5, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_NUM1, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_NUM2, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_NUM3, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_NUM4, " & vbCrLf
            strSQL &= " ITTDNH.DNH_FIL_NUM5, " & vbCrLf
            strSQL &= " ITTDNM.DNM_GYO_NO, " & vbCrLf
            strSQL &= " ITTDNM.DNM_JAN_CD, " & vbCrLf
            strSQL &= " ITTDNM.DNM_SHO_NM, " & vbCrLf
            strSQL &= " ITTDNM.DNM_IRISU, " & vbCrLf
            strSQL &= " ITTDNM.DNM_HTN_SU, " & vbCrLf
            strSQL &= " ITTDNM.DNM_TEI_SU, " & vbCrLf
            ' Shortage rows report zero delivered and carry the computed shortage and the stored
            ' shortage reason.
            strSQL &= " '0' AS DNM_SU, " & vbCrLf
            strSQL &= " (ITTDNM.DNM_TEI_SU - ITTDNM.DNM_SU) AS KPN_SU, " & vbCrLf
            strSQL &= " ITTDNM.DNM_GEN_TAN, " & vbCrLf
            strSQL &= " ITTDNM.DNM_BAI_TAN, " & vbCrLf
            strSQL &= " ITTDNM.DNM_GEN_GAK, " & vbCrLf
            strSQL &= " ITTDNM.DNM_BAI_GAK, " & vbCrLf
            strSQL &= " ITTDNM.DNM_KPN_RYU, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_CHR1, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_CHR2, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_CHR3, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_CHR4, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_CHR5, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_NUM1, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_NUM2, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_NUM3, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_NUM4, " & vbCrLf
            strSQL &= " ITTDNM.DNM_FIL_NUM5 " & vbCrLf
            strSQL &= " from ITTDNH left join ITTDNM " & vbCrLf
            strSQL &= " on  (ITTDNH.DNH_SYA_CD = ITTDNM.DNM_SYA_CD) " & vbCrLf
            strSQL &= " and (ITTDNH.DNH_GRP_CD = ITTDNM.DNM_GRP_CD) " & vbCrLf
            strSQL &= " and (ITTDNH.DNH_TRI_CD = ITTDNM.DNM_TRI_CD) " & vbCrLf
            strSQL &= " and (ITTDNH.DNH_MSE_CD = ITTDNM.DNM_MSE_CD) " & vbCrLf
            strSQL &= " and (ITTDNH.DNH_DEN_NO = ITTDNM.DNM_DEN_NO) " & vbCrLf
            strSQL &= " and (ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA) " & vbCrLf
            strSQL &= " and (ITTDNH.DNH_NOU_DT = ITTDNM.DNM_NOU_DT) " & vbCrLf
            strSQL &= " where ITTDNH.DNH_SYA_CD = " & "'" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strSQL &= " and ITTDNH.DNH_TRI_CD = " & "'" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

            strSQL &= " and ITTDNH.DNH_RCV_DT is not null " & vbCrLf
            strSQL &= "  AND ITTDNH.DNH_TNH_DT <> 0 " & vbCrLf
            strSQL &= "  AND ITTDNH.DNH_TNH_DT IS NOT NULL " & vbCrLf
            strSQL &= "  AND ITTDNH.DNH_TEL_DT IS NULL " & vbCrLf
            strSQL &= "  AND ITTDNH.DNH_SHK_DT IS NULL " & vbCrLf
            strSQL &= "  AND ITTDNH.DNH_SHS_DT IS NULL " & vbCrLf
            strSQL &= "  AND ITTDNH.DNH_DEL_F = 0 " & vbCrLf

            hizuke = cboNOU_DT.Text.Split("/"c)
            strSQL &= " AND ITTDNH.DNH_TNH_DT = " & Val(hizuke(0) & hizuke(1) & hizuke(2)) & vbCrLf
            strSQL &= " AND ITTDNH.DNH_MSE_CD = " & "'" & Replace(Trim(cboMSE.Text), "'", "''") & "'" & vbCrLf
            strSQL &= " AND ITTDNH.DNH_BUN_CD = " & "'" & Replace(Trim(cboBUMON.Text), "'", "''") & "'" & vbCrLf
            ' Same shortage test as the separate shortage read, so this half of the union matches
            ' dtDNHMWork_KPN row for row.
            strSQL &= "  AND (ITTDNM.DNM_TEI_SU - ITTDNM.DNM_SU) <> 0   " & vbCrLf
            ' The ORDER BY applies to the whole union, so it uses the output column names without
            ' table prefixes. It keeps rows of one slip together in line order. The relative order
            ' of the delivery and shortage row for the same line is not set by this clause.
            strSQL &= " ORDER BY DNH_DEN_NO,DNM_GYO_NO ASC" & vbCrLf

            'データセット生成()
            ITZ99Z.p_ITZ09D.OpenDataSet(dsDNHMWork, "ITTNHN", strSQL)

            'テーブル切り離し()
            dtDNHMWork = dsDNHMWork.Tables("ITTNHN").Copy()
            ' This union result is checked for zero rows as well as the first read.
            drcDNHMWork = dtDNHMWork.Rows

            ' This can be empty even after the first read found rows. Headers with no details gave
            ' rows there, but their null quantities fail both union filters.
            If drcDNHMWork.Count = 0 Then
                'メッセージ表示(WARM:11)
                ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                Return (False)
            End If

        Else '' 選択モード

            '★ 見出データに該当する明細データの読込み
            strSQL = " SELECT "
            ' In selection mode the header and detail rows come from ITTNHH/ITTNHM. The shortage
            ' quantity is read from the stored NHM_KPN_SU column rather than computed.
            strSQL &= " ITTNHH.NHH_KEY_DATE, " & vbCrLf
            strSQL &= " ITTNHH.NHH_NOU_TIME, " & vbCrLf
            strSQL &= " ITTNHH.NHH_SHK_DT, " & vbCrLf
            strSQL &= " ITTNHH.NHH_SHK_TIME, " & vbCrLf
            strSQL &= " ITTNHH.NHH_TTL_KONSU, " & vbCrLf
            strSQL &= " ITTNHH.NHH_TTL_HTNSU, " & vbCrLf
            strSQL &= " ITTNHH.NHH_TTL_SU, " & vbCrLf
            strSQL &= " ITTNHH.NHH_TRN_METHD, " & vbCrLf
            strSQL &= " ITTNHH.NHH_HTN_SU, " & vbCrLf
            strSQL &= " ITTNHH.NHH_SU, " & vbCrLf
            strSQL &= " ITTNHH.NHH_KSIZ_TATE, " & vbCrLf
            strSQL &= " ITTNHH.NHH_KSIZ_YOKO, " & vbCrLf
            strSQL &= " ITTNHH.NHH_KSIZ_TAKA, " & vbCrLf
            strSQL &= " ITTNHH.NHH_KON_JURYO, " & vbCrLf
            strSQL &= " ITTNHM.NHM_DEN_NO, " & vbCrLf
            strSQL &= " ITTNHM.NHM_GYO_NO, " & vbCrLf
            strSQL &= " ITTNHM.NHM_KPN_FLG, " & vbCrLf
            strSQL &= " ITTNHM.NHM_JAN_CD, " & vbCrLf
            strSQL &= " ITTNHM.NHM_H_JAN_CD, " & vbCrLf
            strSQL &= " ITTNHM.NHM_S_JAN_CD, " & vbCrLf
            strSQL &= " ITTNHM.NHM_HAT_DT, " & vbCrLf
            strSQL &= " ITTNHM.NHM_IRISU, " & vbCrLf
            strSQL &= " ITTNHM.NHM_HTN_SU, " & vbCrLf
            strSQL &= " ITTNHM.NHM_SU, " & vbCrLf
            strSQL &= " ITTNHM.NHM_SYU_SU, " & vbCrLf
            strSQL &= " ITTNHM.NHM_GEN_TAN, " & vbCrLf
            strSQL &= " ITTNHM.NHM_BAI_TAN, " & vbCrLf
            strSQL &= " ITTNHM.NHM_KPN_SU, " & vbCrLf
            strSQL &= " ITTNHM.NHM_KPN_RYU, " & vbCrLf
            strSQL &= " ITTNHM.NHM_HAT_KBN, " & vbCrLf
            strSQL &= " ITTNHM.NHM_DEN_KBN, " & vbCrLf
            strSQL &= " ITTNHM.NHM_URI_KBN, " & vbCrLf
            strSQL &= " ITTNHM.NHM_SHO_KBN, " & vbCrLf
            strSQL &= " ITTNHM.NHM_SHO_RITU " & vbCrLf
            strSQL &= " from ITTNHH left join ITTNHM " & vbCrLf
            strSQL &= " on  (ITTNHH.NHH_SYA_CD = ITTNHM.NHM_SYA_CD) " & vbCrLf
            strSQL &= " and (ITTNHH.NHH_TRI_CD = ITTNHM.NHM_TRI_CD) " & vbCrLf
            strSQL &= " and (ITTNHH.NHH_NOU_DT = ITTNHM.NHM_NOU_DT) " & vbCrLf
            strSQL &= " and (ITTNHH.NHH_MSE_CD = ITTNHM.NHM_MSE_CD) " & vbCrLf
            strSQL &= " and (ITTNHH.NHH_BUN_CD = ITTNHM.NHM_BUN_CD) " & vbCrLf
            ' Besides the shared keys, details are matched to a header by NHH_KEY_DATE equal to
            ' NHM_ADD_DT, so details from another header key date on the same day are not
            ' attached.
            strSQL &= " and (ITTNHH.NHH_KEY_DATE = ITTNHM.NHM_ADD_DT) " & vbCrLf
            strSQL &= " WHERE ITTNHH.NHH_SYA_CD = " & "'" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strSQL &= " AND ITTNHH.NHH_TRI_CD = " & "'" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf

            ' Only headers with NHH_ASNK_DT set, NHH_ASNS_DT still empty, a delivery date present
            ' and not flagged deleted are read.
            strSQL &= " AND ITTNHH.NHH_ASNK_DT is not null " & vbCrLf
            strSQL &= " AND ITTNHH.NHH_ASNS_DT is null " & vbCrLf
            strSQL &= "  AND ITTNHH.NHH_NOU_DT IS NOT NULL " & vbCrLf
            strSQL &= "  AND ITTNHH.NHH_DEL_F = 0 " & vbCrLf

            hizuke = cboNOU_DT.Text.Split("/"c)
            ' The date is built the same way as in new mode, but it is compared with NHH_NOU_DT
            ' instead of a DNH_TNH_DT column.
            strSQL &= " AND ITTNHH.NHH_NOU_DT = " & Val(hizuke(0) & hizuke(1) & hizuke(2)) & vbCrLf
            strSQL &= " AND ITTNHH.NHH_MSE_CD = " & "'" & Replace(Trim(cboMSE.Text), "'", "''") & "'" & vbCrLf
            strSQL &= " AND ITTNHH.NHH_BUN_CD = " & "'" & Replace(Trim(cboBUMON.Text), "'", "''") & "'" & vbCrLf

            ' Orders by detail slip and line number. Header-only rows have null values in these
            ' columns.
            strWhere &= " ORDER BY ITTNHM.NHM_DEN_NO,ITTNHM.NHM_GYO_NO ASC" & vbCrLf

            'データセット生成()
            ITO99Z.p_ITZ09D.OpenDataSet(dsDNHMWork, "ITTDNHM", strSQL & strWhere)
            'テーブル切り離し()
            dtDNHMWork = dsDNHMWork.Tables("ITTDNHM").Copy()
            ' In this mode dtDNHMWork keeps this header-detail list, because no union query
            ' follows.
            drcDNHMWork = dtDNHMWork.Rows

            '-----------------------------------------------------------------------'
            'ビューに該当データが見つからない場合の処理
            '-----------------------------------------------------------------------'
            If drcDNHMWork.Count = 0 Then
                'メッセージ表示(WARM:11)
                ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
                ' This is the only empty check in selection mode. An empty delivery or shortage
                ' set still leads to a True result.
                Return (False)
            End If

            '-----------------------------------------------------------------------'
            '★ 納品ありデータの読込み
            strWhere_NOUHIN = String.Empty
            ' Delivery and shortage are split by the stored flag. A line whose NHM_KPN_FLG is
            ' neither '0' nor '1', or is null, lands in neither set.
            strWhere_NOUHIN &= " AND ITTNHM.NHM_KPN_FLG = '0' " & vbCrLf
            strWhere_NOUHIN &= " ORDER BY ITTNHM.NHM_DEN_NO,ITTNHM.NHM_GYO_NO ASC" & vbCrLf
            strSQL_NOUHIN &= strSQL & strWhere_NOUHIN
            'データセット生成()
            ITO99Z.p_ITZ09D.OpenDataSet(dsDNHMWork_NOUHIN, "ITTNHN", strSQL_NOUHIN)

            'テーブル切り離し()
            dtDNHMWork_NOUHIN = dsDNHMWork_NOUHIN.Tables("ITTNHN").Copy()
            drcDNHMWork_NOUHIN = dtDNHMWork_NOUHIN.Rows

            '-----------------------------------------------------------------------'
            '★ 欠品案内データの読込み

            strWhere_KPN = String.Empty
            ' Lines flagged '1' form the shortage set. The flag, not a quantity difference,
            ' decides membership here.
            strWhere_KPN &= " AND ITTNHM.NHM_KPN_FLG = '1' " & vbCrLf
            strWhere_KPN &= " ORDER BY ITTNHM.NHM_DEN_NO,ITTNHM.NHM_GYO_NO ASC" & vbCrLf
            strSQL_KPN &= strSQL & strWhere_KPN

            'データセット生成()
            ITO99Z.p_ITZ09D.OpenDataSet(dsDNHMWork_KPN, "ITTKPN", strSQL_KPN)
            'テーブル切り離し()
            dtDNHMWork_KPN = dsDNHMWork_KPN.Tables("ITTKPN").Copy()
            ' Both sets are copied out of their datasets like the main read, so later clears of
            ' the datasets do not empty these tables.
            drcDNHMWork_KPN = dtDNHMWork_KPN.Rows
        End If

        ' True means only that the main read found rows. The delivery and shortage sets may still
        ' be empty.
        Return (True)

    End Function

#End Region

End Class
