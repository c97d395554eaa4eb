' Builds three SQL statement strings that copy order detail data into ITTSSM for one slip header,
' identified by the SSH_* columns of a passed DataRow. The insert copies ITTDSM lines, joined to
' their ITTDSH header, into new ITTSSM rows; the first update refreshes existing ITTSSM rows from
' the same ITTDSM lines; the second fills a separate group of ITTSSM columns from ITTKSM lines.
' All three share one header filter: the chain code from ITZ99Z.p_strChainCD, the seven key
' values, DSH_SHK_DT set, DSH_SHS_DT empty and DSH_DEL_F = 0. Both updates inner-join ITTSSM, so
' they change only rows that already exist, and ITTKSM values reach newly inserted rows only when
' the second update runs after the insert. The methods only return text and execute nothing; every
' value is concatenated into the SQL string.
Partial Public Class ClsPRISATRO027

    '履歴発注の追加-----------------------------------
    Private Function LPstrSQLSSMIns(ByRef drTemp As DataRow) As String

        ' Returns an INSERT ... SELECT statement that adds one ITTSSM row per qualifying ITTDSM
        ' line of the header named by drTemp. Each fragment below starts with a line break, which
        ' keeps adjacent tokens separated and makes the text readable when logged.
        Dim L_strCrLf As String = vbCrLf
        Dim L_strTemp As String = ""

        L_strTemp = ""
        ' The target column list holds 50 columns and must stay in the same order as the 50 SELECT
        ' expressions below, because INSERT ... SELECT pairs them by position, not by name.
        L_strTemp = "INSERT INTO ITTSSM("
        L_strTemp += L_strCrLf & " SSM_SYA_CD"
        L_strTemp += L_strCrLf & ",SSM_BST_CD"
        L_strTemp += L_strCrLf & ",SSM_MSE_CD"
        L_strTemp += L_strCrLf & ",SSM_TRI_CD"
        L_strTemp += L_strCrLf & ",SSM_SEI_CD"
        L_strTemp += L_strCrLf & ",SSM_NOU_DT"
        L_strTemp += L_strCrLf & ",SSM_DEN_NO"
        L_strTemp += L_strCrLf & ",SSM_REN_NO"
        L_strTemp += L_strCrLf & ",SSM_GYO_NO"
        L_strTemp += L_strCrLf & ",SSM_CMH_NO"
        L_strTemp += L_strCrLf & ",SSM_JAN_CD"
        L_strTemp += L_strCrLf & ",SSM_KJN_CD"
        L_strTemp += L_strCrLf & ",SSM_HSH_CD"
        L_strTemp += L_strCrLf & ",SSM_SHO_CD"
        L_strTemp += L_strCrLf & ",SSM_SHO_KANA"
        L_strTemp += L_strCrLf & ",SSM_SHO_NM"
        L_strTemp += L_strCrLf & ",SSM_SIZ_CD"
        L_strTemp += L_strCrLf & ",SSM_IRO_CD"
        L_strTemp += L_strCrLf & ",SSM_SIZ_KANA"
        L_strTemp += L_strCrLf & ",SSM_IRO_KANA"
        L_strTemp += L_strCrLf & ",SSM_SU"
        L_strTemp += L_strCrLf & ",SSM_HTN_SU"
        L_strTemp += L_strCrLf & ",SSM_HTN_KBN"
        L_strTemp += L_strCrLf & ",SSM_IRISU"
        L_strTemp += L_strCrLf & ",SSM_SU_FU"
        L_strTemp += L_strCrLf & ",SSM_TEI_SU"
        L_strTemp += L_strCrLf & ",SSM_TEI_TAN"
        L_strTemp += L_strCrLf & ",SSM_TEI_GNK"
        L_strTemp += L_strCrLf & ",SSM_TEI_BIK"
        L_strTemp += L_strCrLf & ",SSM_BAN_SU"
        L_strTemp += L_strCrLf & ",SSM_SEI_GEN"
        L_strTemp += L_strCrLf & ",SSM_GEN_TAN"
        L_strTemp += L_strCrLf & ",SSM_BAI_TAN"
        L_strTemp += L_strCrLf & ",SSM_KIN_FU"
        ' Position 35 in this list; it receives the 35th select expression, DSM_SEI_GNK, so the
        ' differing names are paired only by position.
        L_strTemp += L_strCrLf & ",SSM_SEI_GAK"
        L_strTemp += L_strCrLf & ",SSM_GEN_GAK"
        L_strTemp += L_strCrLf & ",SSM_BAI_GAK"
        ' Position 38; it receives DSM_SLO_NO from the select list. Adding or removing a column
        ' here without the matching change below shifts every later pairing.
        L_strTemp += L_strCrLf & ",SSM_LOT_NO"
        L_strTemp += L_strCrLf & ",SSM_PAR_MSU"
        L_strTemp += L_strCrLf & ",SSM_PAR_DSU"
        L_strTemp += L_strCrLf & ",SSM_KPN_RYU"
        L_strTemp += L_strCrLf & ",SSM_SEI_DT"
        L_strTemp += L_strCrLf & ",SSM_SHO_DT"
        L_strTemp += L_strCrLf & ",SSM_HTK_KBN"
        L_strTemp += L_strCrLf & ",SSM_HDK_KBN"
        L_strTemp += L_strCrLf & ",SSM_USE_DT"
        L_strTemp += L_strCrLf & ",SSM_SEI_GYO"
        L_strTemp += L_strCrLf & ",SSM_ADD_KBN"
        ' Position 49, paired with the p_STRUpdateTime literal in the select list, so the insert
        ' time is stamped instead of being copied from ITTDSM.
        L_strTemp += L_strCrLf & ",SSM_ADD_DT"
        L_strTemp += L_strCrLf & ",SSM_DEL_F"
        ' From here the select expressions follow, one per target column in the same order.
        L_strTemp += L_strCrLf & ") SELECT "
        L_strTemp += L_strCrLf & " DSM_SYA_CD"
        L_strTemp += L_strCrLf & ",DSM_BST_CD"
        L_strTemp += L_strCrLf & ",DSM_MSE_CD"
        L_strTemp += L_strCrLf & ",DSM_TRI_CD"
        L_strTemp += L_strCrLf & ",DSM_SEI_CD"
        L_strTemp += L_strCrLf & ",DSM_NOU_DT"
        L_strTemp += L_strCrLf & ",DSM_DEN_NO"
        L_strTemp += L_strCrLf & ",DSM_REN_NO"
        L_strTemp += L_strCrLf & ",DSM_GYO_NO"
        L_strTemp += L_strCrLf & ",DSM_CMH_NO"
        L_strTemp += L_strCrLf & ",DSM_JAN_CD"
        L_strTemp += L_strCrLf & ",DSM_KJN_CD"
        L_strTemp += L_strCrLf & ",DSM_HSH_CD"
        L_strTemp += L_strCrLf & ",DSM_SHO_CD"
        L_strTemp += L_strCrLf & ",DSM_SHO_KANA"
        L_strTemp += L_strCrLf & ",DSM_SHO_NM"
        L_strTemp += L_strCrLf & ",DSM_SIZ_CD"
        L_strTemp += L_strCrLf & ",DSM_IRO_CD"
        L_strTemp += L_strCrLf & ",DSM_SIZ_KANA"
        L_strTemp += L_strCrLf & ",DSM_IRO_KANA"
        L_strTemp += L_strCrLf & ",DSM_SU"
        L_strTemp += L_strCrLf & ",DSM_HTN_SU"
        L_strTemp += L_strCrLf & ",DSM_HTN_KBN"
        L_strTemp += L_strCrLf & ",DSM_IRISU"
        L_strTemp += L_strCrLf & ",DSM_SU_FU"
        L_strTemp += L_strCrLf & ",DSM_TEI_SU"
        L_strTemp += L_strCrLf & ",DSM_TEI_TAN"
        L_strTemp += L_strCrLf & ",DSM_TEI_GNK"
        L_strTemp += L_strCrLf & ",DSM_TEI_BIK"
        L_strTemp += L_strCrLf & ",DSM_BAN_SU"
        L_strTemp += L_strCrLf & ",DSM_SEI_GEN"
        L_strTemp += L_strCrLf & ",DSM_GEN_TAN"
        L_strTemp += L_strCrLf & ",DSM_BAI_TAN"
        L_strTemp += L_strCrLf & ",DSM_KIN_FU"
        L_strTemp += L_strCrLf & ",DSM_SEI_GNK"
        L_strTemp += L_strCrLf & ",DSM_GEN_GAK"
        L_strTemp += L_strCrLf & ",DSM_BAI_GAK"
        L_strTemp += L_strCrLf & ",DSM_SLO_NO"
        L_strTemp += L_strCrLf & ",DSM_PAR_MSU"
        L_strTemp += L_strCrLf & ",DSM_PAR_DSU"
        L_strTemp += L_strCrLf & ",DSM_KPN_RYU"
        L_strTemp += L_strCrLf & ",DSM_SEI_DT"
        L_strTemp += L_strCrLf & ",DSM_SHO_DT"
        L_strTemp += L_strCrLf & ",DSM_HTK_KBN"
        L_strTemp += L_strCrLf & ",DSM_HDK_KBN"
        L_strTemp += L_strCrLf & ",DSM_USE_DT"
        L_strTemp += L_strCrLf & ",DSM_SEI_GYO"
        L_strTemp += L_strCrLf & ",DSM_ADD_KBN"
        ' The update time is embedded between single quotes as a literal, so its text must already
        ' be in a form the database accepts for SSM_ADD_DT.
        L_strTemp += L_strCrLf & ",'" & p_STRUpdateTime & "'"
        L_strTemp += L_strCrLf & ",DSM_DEL_F"
        ' Header and detail are joined on the eight slip key columns; GYO_NO is not part of this
        ' join, so every detail line of a matching header is paired with that header row.
        L_strTemp += L_strCrLf & " FROM  ITTDSH "
        L_strTemp += L_strCrLf & " INNER JOIN ITTDSM "
        L_strTemp += L_strCrLf & "     ON  (ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD)  "
        L_strTemp += L_strCrLf & "     AND (ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD)  "
        L_strTemp += L_strCrLf & "     AND (ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD)  "
        L_strTemp += L_strCrLf & "     AND (ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD)  "
        L_strTemp += L_strCrLf & "     AND (ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD)  "
        L_strTemp += L_strCrLf & "     AND (ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT)  "
        L_strTemp += L_strCrLf & "     AND (ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO)  "
        L_strTemp += L_strCrLf & "     AND (ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO)  "
        ' The chain code is placed inside quotes directly, without going through LPstrEditSQL like
        ' the other keys.
        L_strTemp += L_strCrLf & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"

        ' The seven key values come from drTemp's SSH_* columns and are formatted by LPstrEditSQL;
        ' NOU_DT is the one key passed with the second argument False, all others with True.
        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_TRI_CD = " & LPstrEditSQL(drTemp("SSH_TRI_CD"), True, False, "")
        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_BST_CD = " & LPstrEditSQL(drTemp("SSH_BST_CD"), True, False, "")
        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_MSE_CD = " & LPstrEditSQL(drTemp("SSH_MSE_CD"), True, False, "")
        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_SEI_CD = " & LPstrEditSQL(drTemp("SSH_SEI_CD"), True, False, "")
        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_NOU_DT = " & LPstrEditSQL(drTemp("SSH_NOU_DT"), False, False, "")
        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_DEN_NO = " & LPstrEditSQL(drTemp("SSH_DEN_NO"), True, False, "")
        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_REN_NO = " & LPstrEditSQL(drTemp("SSH_REN_NO"), True, False, "")
        ' Only headers with DSH_SHK_DT filled, DSH_SHS_DT still empty and DSH_DEL_F equal to 0
        ' qualify; if none match, the insert adds no rows.
        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_SHS_DT IS NULL"
        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_DEL_F = 0"
        ' These two detail flags are compared as the text '0', while DSH_DEL_F is compared as the
        ' number 0; only lines with both flags '0' are inserted.
        L_strTemp += L_strCrLf & " AND   ITTDSM.DSM_SKH_KBN = '0'"
        L_strTemp += L_strCrLf & " AND   ITTDSM.DSM_HYM_KBN = '0'"

        ' Assigning to the function name sets the return value; the finished statement is handed
        ' back unexecuted.
        LPstrSQLSSMIns = L_strTemp

    End Function

    ''' <summary>
    ''' Returns an UPDATE that overwrites existing ITTSSM rows with the current ITTDSM values for
    ''' the same header filter, using the UPDATE ... JOIN ... SET form in which the joins come
    ''' before SET.
    ''' </summary>
    Private Function LPstrSQLSSMUpd(ByRef drTemp As DataRow) As String

        Dim L_strCrLf As String = vbCrLf
        Dim L_strTemp As String = ""

        L_strTemp = ""
        L_strTemp = "      UPDATE ITTSSM "
        ' The header-to-detail join is bracketed and then joined to ITTSSM, so the WHERE clause
        ' can filter on ITTDSH columns while SET reads from ITTDSM.
        L_strTemp += L_strCrLf & " INNER JOIN (ITTDSH "
        L_strTemp += L_strCrLf & " INNER JOIN ITTDSM "
        L_strTemp += L_strCrLf & "     ON  (ITTDSH.DSH_SYA_CD  = ITTDSM.DSM_SYA_CD) "
        L_strTemp += L_strCrLf & "     AND (ITTDSH.DSH_BST_CD  = ITTDSM.DSM_BST_CD) "
        L_strTemp += L_strCrLf & "     AND (ITTDSH.DSH_MSE_CD  = ITTDSM.DSM_MSE_CD) "
        L_strTemp += L_strCrLf & "     AND (ITTDSH.DSH_TRI_CD  = ITTDSM.DSM_TRI_CD) "
        L_strTemp += L_strCrLf & "     AND (ITTDSH.DSH_NOU_DT  = ITTDSM.DSM_NOU_DT) "
        L_strTemp += L_strCrLf & "     AND (ITTDSH.DSH_SEI_CD  = ITTDSM.DSM_SEI_CD) "
        L_strTemp += L_strCrLf & "     AND (ITTDSH.DSH_DEN_NO  = ITTDSM.DSM_DEN_NO) "
        L_strTemp += L_strCrLf & "     AND (ITTDSH.DSH_REN_NO  = ITTDSM.DSM_REN_NO)) "
        ' This ON clause includes GYO_NO, so each ITTSSM row is matched to exactly the ITTDSM line
        ' with the same key and line number; lines with no ITTSSM row yet are not touched.
        L_strTemp += L_strCrLf & "     ON  (ITTDSM.DSM_SYA_CD  = ITTSSM.SSM_SYA_CD) "
        L_strTemp += L_strCrLf & "     AND (ITTDSM.DSM_BST_CD  = ITTSSM.SSM_BST_CD) "
        L_strTemp += L_strCrLf & "     AND (ITTDSM.DSM_MSE_CD  = ITTSSM.SSM_MSE_CD) "
        L_strTemp += L_strCrLf & "     AND (ITTDSM.DSM_TRI_CD  = ITTSSM.SSM_TRI_CD) "
        L_strTemp += L_strCrLf & "     AND (ITTDSM.DSM_NOU_DT  = ITTSSM.SSM_NOU_DT) "
        L_strTemp += L_strCrLf & "     AND (ITTDSM.DSM_SEI_CD  = ITTSSM.SSM_SEI_CD) "
        L_strTemp += L_strCrLf & "     AND (ITTDSM.DSM_DEN_NO  = ITTSSM.SSM_DEN_NO) "
        L_strTemp += L_strCrLf & "     AND (ITTDSM.DSM_REN_NO  = ITTSSM.SSM_REN_NO) "
        L_strTemp += L_strCrLf & "     AND (ITTDSM.DSM_GYO_NO  = ITTSSM.SSM_GYO_NO) "
        ' The nine key columns used in the joins are not assigned, so the identity of each ITTSSM
        ' row stays unchanged.
        L_strTemp += L_strCrLf & " SET "
        L_strTemp += L_strCrLf & " ITTSSM.SSM_CMH_NO    = ITTDSM.DSM_CMH_NO"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_JAN_CD    = ITTDSM.DSM_JAN_CD"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_KJN_CD    = ITTDSM.DSM_KJN_CD"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_HSH_CD    = ITTDSM.DSM_HSH_CD"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_SHO_CD    = ITTDSM.DSM_SHO_CD"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_SHO_KANA  = ITTDSM.DSM_SHO_KANA"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_SHO_NM    = ITTDSM.DSM_SHO_NM"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_SIZ_CD    = ITTDSM.DSM_SIZ_CD"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_IRO_CD    = ITTDSM.DSM_IRO_CD"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_SIZ_KANA  = ITTDSM.DSM_SIZ_KANA"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_IRO_KANA  = ITTDSM.DSM_IRO_KANA"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_SU        = ITTDSM.DSM_SU"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_HTN_SU    = ITTDSM.DSM_HTN_SU"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_HTN_KBN   = ITTDSM.DSM_HTN_KBN"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_IRISU     = ITTDSM.DSM_IRISU"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_SU_FU     = ITTDSM.DSM_SU_FU"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_TEI_SU    = ITTDSM.DSM_TEI_SU"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_TEI_TAN   = ITTDSM.DSM_TEI_TAN"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_TEI_GNK   = ITTDSM.DSM_TEI_GNK"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_TEI_BIK   = ITTDSM.DSM_TEI_BIK"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_BAN_SU    = ITTDSM.DSM_BAN_SU"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_SEI_GEN   = ITTDSM.DSM_SEI_GEN"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_GEN_TAN   = ITTDSM.DSM_GEN_TAN"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_BAI_TAN   = ITTDSM.DSM_BAI_TAN"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_KIN_FU    = ITTDSM.DSM_KIN_FU"
        ' As in the insert, SSM_SEI_GAK takes DSM_SEI_GNK and SSM_LOT_NO takes DSM_SLO_NO; keep
        ' both statements consistent when changing either mapping.
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_SEI_GAK   = ITTDSM.DSM_SEI_GNK"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_GEN_GAK   = ITTDSM.DSM_GEN_GAK"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_BAI_GAK   = ITTDSM.DSM_BAI_GAK"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_LOT_NO    = ITTDSM.DSM_SLO_NO"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_PAR_MSU   = ITTDSM.DSM_PAR_MSU"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_PAR_DSU   = ITTDSM.DSM_PAR_DSU"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_KPN_RYU   = ITTDSM.DSM_KPN_RYU"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_SEI_DT    = ITTDSM.DSM_SEI_DT"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_SHO_DT    = ITTDSM.DSM_SHO_DT"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_HTK_KBN   = ITTDSM.DSM_HTK_KBN"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_HDK_KBN   = ITTDSM.DSM_HDK_KBN"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_USE_DT    = ITTDSM.DSM_USE_DT"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_SEI_GYO   = ITTDSM.DSM_SEI_GYO"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_ADD_KBN   = ITTDSM.DSM_ADD_KBN"
        ' SSM_ADD_DT is reset to the current update time on every refresh, not kept from the
        ' original insert.
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_ADD_DT    = '" & p_STRUpdateTime & "'"
        L_strTemp += L_strCrLf & " ,ITTSSM.SSM_DEL_F     = ITTDSM.DSM_DEL_F"
        ' Same header filter as the insert, but with no DSM_SKH_KBN or DSM_HYM_KBN condition, so
        ' matched rows are refreshed whatever those flags hold.
        L_strTemp += L_strCrLf & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"

        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_TRI_CD = " & LPstrEditSQL(drTemp("SSH_TRI_CD"), True, False, "")
        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_BST_CD = " & LPstrEditSQL(drTemp("SSH_BST_CD"), True, False, "")
        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_MSE_CD = " & LPstrEditSQL(drTemp("SSH_MSE_CD"), True, False, "")
        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_SEI_CD = " & LPstrEditSQL(drTemp("SSH_SEI_CD"), True, False, "")
        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_NOU_DT = " & LPstrEditSQL(drTemp("SSH_NOU_DT"), False, False, "")
        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_DEN_NO = " & LPstrEditSQL(drTemp("SSH_DEN_NO"), True, False, "")
        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_REN_NO = " & LPstrEditSQL(drTemp("SSH_REN_NO"), True, False, "")
        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_SHS_DT IS NULL"
        L_strTemp += L_strCrLf & " AND   ITTDSH.DSH_DEL_F = 0"
        LPstrSQLSSMUpd = L_strTemp
    End Function

    ''' <summary>
    ''' Returns an UPDATE that copies ITTKSM line values into a separate group of ITTSSM columns,
    ''' leaving the columns written by the other two statements untouched.
    ''' </summary>
    Private Function LPstrSQLSSMUpd2(ByRef drTemp As DataRow) As String
        Dim LS_strTemp As String

        LS_strTemp = ""
        ' ITTSSM is first joined to its header on the eight slip key columns, inside parentheses,
        ' and that result is then joined to ITTKSM.
        LS_strTemp = "      UPDATE (ITTSSM "
        LS_strTemp += vbCrLf & " INNER JOIN ITTDSH "
        LS_strTemp += vbCrLf & "     ON  (ITTDSH.DSH_SYA_CD  = ITTSSM.SSM_SYA_CD)"
        LS_strTemp += vbCrLf & "     AND (ITTDSH.DSH_BST_CD  = ITTSSM.SSM_BST_CD)"
        LS_strTemp += vbCrLf & "     AND (ITTDSH.DSH_MSE_CD  = ITTSSM.SSM_MSE_CD)"
        LS_strTemp += vbCrLf & "     AND (ITTDSH.DSH_TRI_CD  = ITTSSM.SSM_TRI_CD)"
        LS_strTemp += vbCrLf & "     AND (ITTDSH.DSH_SEI_CD  = ITTSSM.SSM_SEI_CD)"
        LS_strTemp += vbCrLf & "     AND (ITTDSH.DSH_NOU_DT  = ITTSSM.SSM_NOU_DT)"
        LS_strTemp += vbCrLf & "     AND (ITTDSH.DSH_DEN_NO  = ITTSSM.SSM_DEN_NO)"
        LS_strTemp += vbCrLf & "     AND (ITTDSH.DSH_REN_NO  = ITTSSM.SSM_REN_NO))"
        ' ITTKSM is matched on the slip key columns plus GYO_NO, so each ITTSSM line takes the
        ' values of the ITTKSM line with the same line number; ITTSSM rows with no such ITTKSM
        ' line keep their previous values.
        LS_strTemp += vbCrLf & " INNER JOIN ITTKSM "
        LS_strTemp += vbCrLf & "     ON  (ITTKSM.KSM_SYA_CD  = ITTSSM.SSM_SYA_CD)"
        LS_strTemp += vbCrLf & "     AND (ITTKSM.KSM_BST_CD  = ITTSSM.SSM_BST_CD)"
        LS_strTemp += vbCrLf & "     AND (ITTKSM.KSM_MSE_CD  = ITTSSM.SSM_MSE_CD)"
        LS_strTemp += vbCrLf & "     AND (ITTKSM.KSM_TRI_CD  = ITTSSM.SSM_TRI_CD)"
        LS_strTemp += vbCrLf & "     AND (ITTKSM.KSM_NOU_DT  = ITTSSM.SSM_NOU_DT)"
        LS_strTemp += vbCrLf & "     AND (ITTKSM.KSM_SEI_CD  = ITTSSM.SSM_SEI_CD)"
        LS_strTemp += vbCrLf & "     AND (ITTKSM.KSM_DEN_NO  = ITTSSM.SSM_DEN_NO)"
        LS_strTemp += vbCrLf & "     AND (ITTKSM.KSM_GYO_NO  = ITTSSM.SSM_GYO_NO)"
        LS_strTemp += vbCrLf & " SET "
        ' Each SSM_S* column receives a differently named ITTKSM column, for example SSM_STN_SU
        ' from KSM_JTN_SU and SSM_SNO_CD from KSM_NOK_CD, so the pairs must be read one by one
        ' rather than by name.
        LS_strTemp += vbCrLf & " ITTSSM.SSM_SJA_CD    = ITTKSM.KSM_JAN_CD"
        LS_strTemp += vbCrLf & ",ITTSSM.SSM_SJN_CD    = ITTKSM.KSM_KJN_CD"
        LS_strTemp += vbCrLf & ",ITTSSM.SSM_SSH_CD   = ITTKSM.KSM_SHO_CD"
        LS_strTemp += vbCrLf & ",ITTSSM.SSM_SHT_IRI    = ITTKSM.KSM_IRISU"
        LS_strTemp += vbCrLf & ",ITTSSM.SSM_SSH_KANA  = ITTKSM.KSM_SHO_KANA"
        LS_strTemp += vbCrLf & ",ITTSSM.SSM_SIR_SU    = ITTKSM.KSM_SU"
        LS_strTemp += vbCrLf & ",ITTSSM.SSM_STN_SU   = ITTKSM.KSM_JTN_SU"
        LS_strTemp += vbCrLf & ",ITTSSM.SSM_STN_KBN   = ITTKSM.KSM_HTN_KBN"
        LS_strTemp += vbCrLf & ",ITTSSM.SSM_SNS_GEN   = ITTKSM.KSM_NSK_GEN"
        LS_strTemp += vbCrLf & ",ITTSSM.SSM_SNS_GAK   = ITTKSM.KSM_NSK_GAK"
        LS_strTemp += vbCrLf & ",ITTSSM.SSM_SZI_KBN    = ITTKSM.KSM_ZEI_KBN"
        LS_strTemp += vbCrLf & ",ITTSSM.SSM_SZI_RIT   = ITTKSM.KSM_ZEI_RIT"
        LS_strTemp += vbCrLf & ",ITTSSM.SSM_SNO_CD  = ITTKSM.KSM_NOK_CD"
        LS_strTemp += vbCrLf & ",ITTSSM.SSM_SNO_NM    = ITTKSM.KSM_NOK_NM"
        LS_strTemp += vbCrLf & ",ITTSSM.SSM_SSI_SIT    = ITTKSM.KSM_SIH_SIT"
        LS_strTemp += vbCrLf & ",ITTSSM.SSM_SSI_DT    = ITTKSM.KSM_SIH_DT"
        ' Only the ITTDSH header conditions restrict this update; no flag or delete condition is
        ' placed on ITTKSM or ITTSSM.
        LS_strTemp += vbCrLf & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"

        LS_strTemp += vbCrLf & " AND   ITTDSH.DSH_TRI_CD = " & LPstrEditSQL(drTemp("SSH_TRI_CD"), True, False, "")
        LS_strTemp += vbCrLf & " AND   ITTDSH.DSH_BST_CD = " & LPstrEditSQL(drTemp("SSH_BST_CD"), True, False, "")
        LS_strTemp += vbCrLf & " AND   ITTDSH.DSH_MSE_CD = " & LPstrEditSQL(drTemp("SSH_MSE_CD"), True, False, "")
        LS_strTemp += vbCrLf & " AND   ITTDSH.DSH_SEI_CD = " & LPstrEditSQL(drTemp("SSH_SEI_CD"), True, False, "")
        LS_strTemp += vbCrLf & " AND   ITTDSH.DSH_NOU_DT = " & LPstrEditSQL(drTemp("SSH_NOU_DT"), False, False, "")
        LS_strTemp += vbCrLf & " AND   ITTDSH.DSH_DEN_NO = " & LPstrEditSQL(drTemp("SSH_DEN_NO"), True, False, "")
        LS_strTemp += vbCrLf & " AND   ITTDSH.DSH_REN_NO = " & LPstrEditSQL(drTemp("SSH_REN_NO"), True, False, "")
        LS_strTemp += vbCrLf & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        LS_strTemp += vbCrLf & " AND   ITTDSH.DSH_SHS_DT IS NULL"
        LS_strTemp += vbCrLf & " AND   ITTDSH.DSH_DEL_F = 0"
        ' Returned for the caller to run; it affects only rows created earlier, so it is expected
        ' after the insert for new lines.
        LPstrSQLSSMUpd2 = LS_strTemp

    End Function

End Class
