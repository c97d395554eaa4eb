' Loads the slips to show on this form, together with their per-size quantities, into in-memory
' tables. LPblnReadDB first empties the cached tables and row collections. It then builds one
' WHERE clause from the chain and vendor codes and the filter combo boxes, and uses it for both
' queries. The header-and-detail query fills "DEN", and the size query fills "ITTDSS". Each result
' is copied into a working table and a Temp table. If no detail rows come back, the size query
' never runs and the form is reset.
Option Strict Off
Option Explicit On

Imports ITZP

Partial Public Class ClsITA024
	Inherits System.Windows.Forms.Form

	'************************************************************************************************
	'　機能：ＤＢ読込処理
	'　引数：なし
	'　戻値：True＝データあり、False＝データなし
	'************************************************************************************************
	Private Function LPblnReadDB() As Boolean
        ' Space is a line break, not a blank, so every SQL fragment below starts on its own line.
        Dim StrSQL As String
        Dim Space As String = vbNewLine

        ' If any of these objects is still Nothing, the exception is swallowed and the remaining
        ' Clear calls in the block are skipped.
        Try
            drcDen.Clear()
            drcDenTemp.Clear()

            dtDen.Clear()
            dtDenTemp.Clear()

            dsDen.Clear()

            dtDSS.Clear()
            dtDSSTemp.Clear()

            drcDSS.Clear()
            drcDSSTemp.Clear()

        Catch
        End Try

        '<<<明細データ取得処理>>>
        StrSQL = "SELECT ITTDSH.DSH_SEI_NM"
        StrSQL = StrSQL & Space & "     , ITTDSH.DSH_SEI_CD"
        StrSQL = StrSQL & Space & "     , ITTDSH.DSH_SHK_DT"
        StrSQL = StrSQL & Space & "     , ITTDSH.DSH_NOS_NM"
        StrSQL = StrSQL & Space & "     , ITTDSH.DSH_NOS_CD"
        StrSQL = StrSQL & Space & "     , ITTDSH.DSH_MSE_NM"
        StrSQL = StrSQL & Space & "     , ITTDSH.DSH_TNH_DT"
        StrSQL = StrSQL & Space & "     , ITTDSH.DSH_HSI_CD"
        StrSQL = StrSQL & Space & "     , ITTDSH.DSH_NOU_DT"
        StrSQL = StrSQL & Space & "     , ITTDSH.DSH_KIK_CD"
        StrSQL = StrSQL & Space & "     , ITTDSH.DSH_SSG_KBN"
        StrSQL = StrSQL & Space & "     , ITTDSM.*"

        ' The header is left-joined to its details on eight key columns, but the DSM_HYM_KBN = '0'
        ' condition below removes headers that have no matching detail, because their DSM columns
        ' are null.
        StrSQL = StrSQL & Space & "FROM   ITTDSH LEFT JOIN ITTDSM"
        StrSQL = StrSQL & Space & "ON     ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO"
        StrSQL = StrSQL & Space & "AND    ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO"
        StrSQL = StrSQL & Space & "AND    ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT"
        StrSQL = StrSQL & Space & "AND    ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD"
        StrSQL = StrSQL & Space & "AND    ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD"
        StrSQL = StrSQL & Space & "AND    ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD"
        StrSQL = StrSQL & Space & "AND    ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD"
        StrSQL = StrSQL & Space & "AND    ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD"

        'Where句作成
        strWhere = " WHERE  ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
        strWhere &= Space & "AND    ITTDSH.DSH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
        strWhere &= Space & "AND    ITTDSH.DSH_RCV_DT IS NOT NULL"
        strWhere &= Space & "AND    ITTDSH.DSH_SHS_DT IS NULL"
        strWhere &= Space & "AND    ITTDSH.DSH_DEL_F = 0"
        strWhere &= Space & "AND    ITTDSM.DSM_HYM_KBN = '0'"
        ' Date filters compare numbers: Val("123abc") gives 123. Blank or whitespace-only text
        ' adds no condition.
        If Not cboNouhin.Text.Trim = String.Empty Then
            strWhere &= Space & "AND   ITTDSH.DSH_NOU_DT = " & Val(cboNouhin.Text)
        End If
        If Not cboSyukabiJ.Text.Trim = String.Empty Then
            strWhere &= Space & "AND   ITTDSH.DSH_SHU_DT = " & Val(cboSyukabiJ.Text)
        End If
        If Not cboJanCDJ.Text.Trim = String.Empty Then
            ' Combo texts have the form "code:name", and only the part before the first colon is
            ' used, so "A01:Shoes" filters on A01.
            strWhere &= Space & "AND   ITTDSM.DSM_JAN_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboJanCDJ.Text.Split(":"c)(0)) & "'"
        End If
        If Not cboShoCDJ.Text.Trim = String.Empty Then
            strWhere &= Space & "AND   ITTDSM.DSM_SHO_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboShoCDJ.Text.Split(":"c)(0)) & "'"
        End If
        If Not cboKJigyou.Text.Trim = String.Empty Then
            strWhere &= Space & "AND   ITTDSH.DSH_SEI_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboKJigyou.Text.Split(":"c)(0)) & "'"
        End If
        If Not cboKSeikyo.Text.Trim = String.Empty Then
            ' This filter matches both the code and the name, so the text must contain a colon;
            ' otherwise index 1 does not exist.
            strWhere &= Space & "AND   ITTDSH.DSH_HSI_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboKSeikyo.Text.Split(":"c)(0)) & "'"
            strWhere &= Space & "AND   ITTDSH.DSH_SEI_NM  = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboKSeikyo.Text.Split(":"c)(1)) & "'"
        End If
        If Not cboNounyu.Text.Trim = String.Empty Then
            strWhere &= Space & "AND   ITTDSH.DSH_NOS_CD  = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboNounyu.Text.Split(":"c)(0)) & "'"
        End If

        StrSQL = StrSQL & strWhere

        StrSQL = StrSQL & Space & "ORDER BY ITTDSM.DSM_SHO_CD,ITTDSH.DSH_NOU_DT,ITTDSH.DSH_NOS_CD"

        ITZ99Z.p_ITZ09D.OpenDataSet(dsDen, "DEN", StrSQL)

        ' Each table is copied twice into separate tables, so changes to dtDen do not reach
        ' dtDenTemp or dsDen.
        dtDen = dsDen.Tables("DEN").Copy
        dtDenTemp = dsDen.Tables("DEN").Copy

        drcDen = dtDen.Rows
        drcDenTemp = dtDenTemp.Rows

        ' When no rows come back, the user sees message 10 and the form is re-initialised. The
        ' function returns False without loading any size rows.
        If drcDen.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)
            LPsubInitForm()
            LPblnReadDB = False
            Exit Function
        End If

        '<<<サイズ数量データ取得処理>>>
        StrSQL = "SELECT ITTDSS.*"
        ' Inner joins keep only size rows whose detail and header both exist. Size rows link to
        ' their detail line through DSM_GYO_NO plus the same eight key columns.
        StrSQL = StrSQL & Space & "FROM (ITTDSH INNER JOIN ITTDSM ON "
        StrSQL = StrSQL & Space & "    ITTDSH.DSH_REN_NO = ITTDSM.DSM_REN_NO"
        StrSQL = StrSQL & Space & "AND ITTDSH.DSH_DEN_NO = ITTDSM.DSM_DEN_NO"
        StrSQL = StrSQL & Space & "AND ITTDSH.DSH_NOU_DT = ITTDSM.DSM_NOU_DT"
        StrSQL = StrSQL & Space & "AND ITTDSH.DSH_TRI_CD = ITTDSM.DSM_TRI_CD"
        StrSQL = StrSQL & Space & "AND ITTDSH.DSH_SEI_CD = ITTDSM.DSM_SEI_CD"
        StrSQL = StrSQL & Space & "AND ITTDSH.DSH_MSE_CD = ITTDSM.DSM_MSE_CD"
        StrSQL = StrSQL & Space & "AND ITTDSH.DSH_BST_CD = ITTDSM.DSM_BST_CD"
        StrSQL = StrSQL & Space & "AND ITTDSH.DSH_SYA_CD = ITTDSM.DSM_SYA_CD)"
        StrSQL = StrSQL & Space & "INNER JOIN ITTDSS ON (ITTDSM.DSM_GYO_NO = ITTDSS.DSS_GYO_NO)"
        StrSQL = StrSQL & Space & "AND (ITTDSM.DSM_DEN_NO = ITTDSS.DSS_DEN_NO)"
        StrSQL = StrSQL & Space & "AND (ITTDSM.DSM_REN_NO = ITTDSS.DSS_REN_NO)"
        StrSQL = StrSQL & Space & "AND (ITTDSM.DSM_NOU_DT = ITTDSS.DSS_NOU_DT)"
        StrSQL = StrSQL & Space & "AND (ITTDSM.DSM_TRI_CD = ITTDSS.DSS_TRI_CD)"
        StrSQL = StrSQL & Space & "AND (ITTDSM.DSM_SEI_CD = ITTDSS.DSS_SEI_CD)"
        StrSQL = StrSQL & Space & "AND (ITTDSM.DSM_MSE_CD = ITTDSS.DSS_MSE_CD)"
        StrSQL = StrSQL & Space & "AND (ITTDSM.DSM_BST_CD = ITTDSS.DSS_BST_CD)"
        StrSQL = StrSQL & Space & "AND (ITTDSM.DSM_SYA_CD = ITTDSS.DSS_SYA_CD)"

        ' Reusing strWhere applies the same filters as the detail query, including the
        ' detail-level JAN, product and DSM_HYM_KBN conditions.
        StrSQL = StrSQL & strWhere

        ' Rows are sorted by slip, then line, then DSS_SEI_GYO within each line.
        StrSQL = StrSQL & Space & "ORDER BY ITTDSS.DSS_REN_NO,ITTDSS.DSS_GYO_NO,ITTDSS.DSS_SEI_GYO"

        ITZ99Z.p_ITZ09D.OpenDataSet(dsDen, "ITTDSS", StrSQL)

        dtDSS = dsDen.Tables("ITTDSS").Copy
        dtDSSTemp = dsDen.Tables("ITTDSS").Copy

        drcDSS = dtDSS.Rows
        drcDSSTemp = dtDSSTemp.Rows

        ' blnChange is cleared only after both loads succeed, so freshly read data counts as
        ' unmodified.
        blnChange = False

        LPblnReadDB = True
    End Function

End Class
