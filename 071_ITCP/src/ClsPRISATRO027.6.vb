' Builds SQL text, without running it, that keeps the table ITTSSH in step with the slip headers
' in ITTDSH and their detail lines in ITTDSM, one slip at a time. Each function reads the same key
' (TRI, BST, MSE, SEI, NOU date, DEN and REN) from the SSH_ columns of the DataRow it is given and
' passes each value through LPstrEditSQL. The company code comes from ITZ99Z.p_strChainCD, not
' from the row. The delete, the insert and the first two updates join ITTSSH to ITTDSH on the full
' eight-column key and touch only headers with DSH_SHK_DT set, DSH_SHS_DT empty and DSH_DEL_F = 0.
' The last update works on ITTSSH alone, and the statements rely on a SQL dialect that accepts
' DELETE table.*, UPDATE with an INNER JOIN before SET, and IIf/IsNull.
Option Strict Off
Option Explicit On

Partial Public Class ClsPRISATRO027

#Region "【弊社既存】領収発生リスト他クラスあり"

#End Region

#Region "Privateクラス"
#End Region

#Region "領収書発行一覧データ(SSH領収発生リストテーブル)の更新SQL"

    ''' <summary>
    ''' Returns a DELETE that removes the ITTSSH rows for one slip key. It uses the same key and
    ''' header conditions as LPstrSQLSSHIns, so running it before that insert keeps the same slip
    ''' from being added twice. drTemp is only read, even though it is passed ByRef.
    ''' </summary>
    Private Function LPstrSQLSSHDel0(ByRef drTemp As DataRow) As String

        Dim lpstrSQL As String
        'SQL分ビルド用【"CR & "】
        Dim STRCR As String

        '改行コード定数化
        STRCR = ControlChars.CrLf

        lpstrSQL = ""

        ' Because each fragment is prefixed with STRCR, this text begins with a line break. That
        ' is only leading whitespace for the database.
        lpstrSQL = lpstrSQL & STRCR & "DELETE ITTSSH.*"
        lpstrSQL = lpstrSQL & STRCR & "FROM ITTSSH"
        ' The join covers all eight key columns, so only the ITTSSH row whose whole key matches
        ' the header is removed. Rows that share only some of the key stay in place.
        lpstrSQL = lpstrSQL & STRCR & "INNER JOIN ITTDSH"
        lpstrSQL = lpstrSQL & STRCR & "    ON  ITTDSH.DSH_SYA_CD = ITTSSH.SSH_SYA_CD"
        lpstrSQL = lpstrSQL & STRCR & "    AND ITTDSH.DSH_BST_CD = ITTSSH.SSH_BST_CD"
        lpstrSQL = lpstrSQL & STRCR & "    AND ITTDSH.DSH_MSE_CD = ITTSSH.SSH_MSE_CD"
        lpstrSQL = lpstrSQL & STRCR & "    AND ITTDSH.DSH_TRI_CD = ITTSSH.SSH_TRI_CD"
        lpstrSQL = lpstrSQL & STRCR & "    AND ITTDSH.DSH_NOU_DT = ITTSSH.SSH_NOU_DT"
        lpstrSQL = lpstrSQL & STRCR & "    AND ITTDSH.DSH_SEI_CD = ITTSSH.SSH_SEI_CD"
        lpstrSQL = lpstrSQL & STRCR & "    AND ITTDSH.DSH_DEN_NO = ITTSSH.SSH_DEN_NO"
        lpstrSQL = lpstrSQL & STRCR & "    AND ITTDSH.DSH_REN_NO = ITTSSH.SSH_REN_NO"
        ' The company code is quoted inline here. The other key parts are formatted by
        ' LPstrEditSQL.
        lpstrSQL = lpstrSQL & STRCR & "WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
        ' In every function here, each key part is passed with the second argument True except
        ' SSH_NOU_DT, which uses False. That makes the date the one value formatted differently by
        ' LPstrEditSQL.
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_TRI_CD =  " & LPstrEditSQL(drTemp.Item("SSH_TRI_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_BST_CD = " & LPstrEditSQL(drTemp.Item("SSH_BST_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_MSE_CD = " & LPstrEditSQL(drTemp.Item("SSH_MSE_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_SEI_CD = " & LPstrEditSQL(drTemp.Item("SSH_SEI_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_NOU_DT = " & LPstrEditSQL(drTemp.Item("SSH_NOU_DT"), False, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_DEN_NO = " & LPstrEditSQL(drTemp.Item("SSH_DEN_NO"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_REN_NO = " & LPstrEditSQL(drTemp.Item("SSH_REN_NO"), True, False, "")
        ' These three conditions are repeated in the insert and in both joined updates. A header
        ' without DSH_SHK_DT, with DSH_SHS_DT already filled, or with DSH_DEL_F other than 0 is
        ' never deleted, inserted or updated by them.
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_SHS_DT IS NULL"
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_DEL_F = 0"

        LPstrSQLSSHDel0 = lpstrSQL

    End Function

#End Region

#Region "領収書発行一覧データ(SSH領収発生リストテーブル)の更新SQL"

    ''' <summary>
    ''' Returns an INSERT ... SELECT that creates ITTSSH rows for one slip key by totalling that
    ''' slip's ITTDSM detail lines. Rows are written only when the header meets the same SHK/SHS/DEL
    ''' conditions as the delete.
    ''' </summary>
    Private Function LPstrSQLSSHIns(ByRef drTemp As DataRow) As String

        Dim lpstrSQL As String
        'SQL分ビルド用【"CR & "】
        Dim STRCR As String

        '改行コード定数化
        STRCR = ControlChars.CrLf

        lpstrSQL = ""

        ' The column list and the SELECT list must stay in the same order, because values are
        ' matched by position. For example, SUM(DSM_GEN_GAK) lands in SSH_NGK_GOU and the literal
        ' '0' lands in SSH_SHO_KBN.
        lpstrSQL = "INSERT INTO ITTSSH("
        lpstrSQL = lpstrSQL & STRCR & " SSH_SYA_CD"
        lpstrSQL = lpstrSQL & STRCR & ",SSH_BST_CD"
        lpstrSQL = lpstrSQL & STRCR & ",SSH_MSE_CD"
        lpstrSQL = lpstrSQL & STRCR & ",SSH_TRI_CD"
        lpstrSQL = lpstrSQL & STRCR & ",SSH_SEI_CD"
        lpstrSQL = lpstrSQL & STRCR & ",SSH_NOU_DT"
        lpstrSQL = lpstrSQL & STRCR & ",SSH_DEN_NO"
        lpstrSQL = lpstrSQL & STRCR & ",SSH_REN_NO"
        lpstrSQL = lpstrSQL & STRCR & ",SSH_NGK_GOU"
        lpstrSQL = lpstrSQL & STRCR & ",SSH_SHO_KBN"
        lpstrSQL = lpstrSQL & STRCR & ",SSH_SHS_DT"
        lpstrSQL = lpstrSQL & STRCR & ",SSH_ADD_KBN"
        lpstrSQL = lpstrSQL & STRCR & ",SSH_ADD_DT"
        lpstrSQL = lpstrSQL & STRCR & ",SSH_DEL_F"
        ' Only the key, the amount, the flags and the two stamps are filled here. The descriptive
        ' columns of the new row are copied from the header afterwards by LPstrSQLSSHUpd.
        lpstrSQL = lpstrSQL & STRCR & ") SELECT "
        lpstrSQL = lpstrSQL & STRCR & " DSM_SYA_CD"
        lpstrSQL = lpstrSQL & STRCR & ",DSM_BST_CD"
        lpstrSQL = lpstrSQL & STRCR & ",DSM_MSE_CD"
        lpstrSQL = lpstrSQL & STRCR & ",DSM_TRI_CD"
        lpstrSQL = lpstrSQL & STRCR & ",DSM_SEI_CD"
        lpstrSQL = lpstrSQL & STRCR & ",DSM_NOU_DT"
        lpstrSQL = lpstrSQL & STRCR & ",DSM_DEN_NO"
        lpstrSQL = lpstrSQL & STRCR & ",DSM_REN_NO"
        ' Detail amounts are added up per group. Lines of 1000 and 500 with the same DSM_ADD_KBN
        ' and DSM_DEL_F give one ITTSSH row with 1500.
        lpstrSQL = lpstrSQL & STRCR & ",SUM(DSM_GEN_GAK)"
        lpstrSQL = lpstrSQL & STRCR & ",'0'"
        ' The same p_STRUpdateTime text fills both SSH_SHS_DT and SSH_ADD_DT, so every row written
        ' in one run carries the same stamp.
        lpstrSQL = lpstrSQL & STRCR & ",'" & p_STRUpdateTime & "'"
        lpstrSQL = lpstrSQL & STRCR & ",DSM_ADD_KBN"
        lpstrSQL = lpstrSQL & STRCR & ",'" & p_STRUpdateTime & "'"
        lpstrSQL = lpstrSQL & STRCR & ",DSM_DEL_F"
        lpstrSQL = lpstrSQL & STRCR & " FROM ITTDSH "
        ' An inner join means a header with no ITTDSM lines produces no ITTSSH row at all.
        lpstrSQL = lpstrSQL & STRCR & " INNER JOIN ITTDSM "
        lpstrSQL = lpstrSQL & STRCR & "     ON  (ITTDSM.DSM_SYA_CD  = ITTDSH.DSH_SYA_CD)  "
        lpstrSQL = lpstrSQL & STRCR & "     AND (ITTDSM.DSM_BST_CD  = ITTDSH.DSH_BST_CD)  "
        lpstrSQL = lpstrSQL & STRCR & "     AND (ITTDSM.DSM_MSE_CD  = ITTDSH.DSH_MSE_CD)  "
        lpstrSQL = lpstrSQL & STRCR & "     AND (ITTDSM.DSM_SEI_CD  = ITTDSH.DSH_SEI_CD)  "
        lpstrSQL = lpstrSQL & STRCR & "     AND (ITTDSM.DSM_TRI_CD  = ITTDSH.DSH_TRI_CD)  "
        lpstrSQL = lpstrSQL & STRCR & "     AND (ITTDSM.DSM_NOU_DT  = ITTDSH.DSH_NOU_DT)  "
        lpstrSQL = lpstrSQL & STRCR & "     AND (ITTDSM.DSM_DEN_NO  = ITTDSH.DSH_DEN_NO)  "
        lpstrSQL = lpstrSQL & STRCR & "     AND (ITTDSM.DSM_REN_NO  = ITTDSH.DSH_REN_NO)  "
        lpstrSQL = lpstrSQL & STRCR & "WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_TRI_CD = " & LPstrEditSQL(drTemp.Item("SSH_TRI_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_BST_CD = " & LPstrEditSQL(drTemp.Item("SSH_BST_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_MSE_CD = " & LPstrEditSQL(drTemp.Item("SSH_MSE_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_SEI_CD = " & LPstrEditSQL(drTemp.Item("SSH_SEI_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_NOU_DT = " & LPstrEditSQL(drTemp.Item("SSH_NOU_DT"), False, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_DEN_NO = " & LPstrEditSQL(drTemp.Item("SSH_DEN_NO"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_REN_NO = " & LPstrEditSQL(drTemp.Item("SSH_REN_NO"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_SHS_DT IS NULL"
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_DEL_F = 0"

        ' DSM_ADD_KBN and DSM_DEL_F are part of the grouping. If the slip's detail lines differ in
        ' either column, several rows with the same key are inserted. For example, lines of 1000
        ' and 500 with different DSM_ADD_KBN give two rows, of 1000 and 500.
        lpstrSQL = lpstrSQL & STRCR & " GROUP BY DSM_SYA_CD"
        lpstrSQL = lpstrSQL & STRCR & "         ,DSM_BST_CD"
        lpstrSQL = lpstrSQL & STRCR & "         ,DSM_MSE_CD"
        lpstrSQL = lpstrSQL & STRCR & "         ,DSM_SEI_CD"
        lpstrSQL = lpstrSQL & STRCR & "         ,DSM_TRI_CD"
        lpstrSQL = lpstrSQL & STRCR & "         ,DSM_NOU_DT"
        lpstrSQL = lpstrSQL & STRCR & "         ,DSM_DEN_NO"
        lpstrSQL = lpstrSQL & STRCR & "         ,DSM_REN_NO"
        lpstrSQL = lpstrSQL & STRCR & "         ,DSM_ADD_KBN"
        lpstrSQL = lpstrSQL & STRCR & "         ,DSM_DEL_F"


        LPstrSQLSSHIns = lpstrSQL

    End Function

#End Region

#Region "領収書発行一覧データ(SSH領収発生リストテーブル)の更新SQL"

    ''' <summary>
    ''' Returns an UPDATE that copies the descriptive header columns from ITTDSH onto the matching
    ''' ITTSSH row and sets SSH_DAT_KBN to '51'. It has an effect only once a row with the full key
    ''' exists, for example after LPstrSQLSSHIns.
    ''' </summary>
    Private Function LPstrSQLSSHUpd(ByRef drTemp As DataRow) As String

        Dim lpstrSQL As String
        'SQL分ビルド用【"CR & "】
        Dim STRCR As String

        '改行コード定数化
        STRCR = ControlChars.CrLf

        lpstrSQL = ""

        lpstrSQL = "      UPDATE ITTSSH "
        lpstrSQL = lpstrSQL & STRCR & " INNER JOIN ITTDSH "
        lpstrSQL = lpstrSQL & STRCR & "     ON  ITTDSH.DSH_SYA_CD  = ITTSSH.SSH_SYA_CD"
        lpstrSQL = lpstrSQL & STRCR & "     AND ITTDSH.DSH_BST_CD  = ITTSSH.SSH_BST_CD"
        lpstrSQL = lpstrSQL & STRCR & "     AND ITTDSH.DSH_MSE_CD  = ITTSSH.SSH_MSE_CD"
        lpstrSQL = lpstrSQL & STRCR & "     AND ITTDSH.DSH_TRI_CD  = ITTSSH.SSH_TRI_CD"
        lpstrSQL = lpstrSQL & STRCR & "     AND ITTDSH.DSH_NOU_DT  = ITTSSH.SSH_NOU_DT"
        lpstrSQL = lpstrSQL & STRCR & "     AND ITTDSH.DSH_SEI_CD  = ITTSSH.SSH_SEI_CD"
        lpstrSQL = lpstrSQL & STRCR & "     AND ITTDSH.DSH_DEN_NO  = ITTSSH.SSH_DEN_NO"
        lpstrSQL = lpstrSQL & STRCR & "     AND ITTDSH.DSH_REN_NO  = ITTSSH.SSH_REN_NO"
        lpstrSQL = lpstrSQL & STRCR & " SET "
        lpstrSQL = lpstrSQL & STRCR & " ITTSSH.SSH_CMH_NO    = ITTDSH.DSH_CMH_NO"
        ' This overwrites any earlier SSH_DAT_KBN value with '51'. If LPstrSQLSSHUpd2 ran before
        ' this statement, its '61' would be lost.
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_DAT_KBN   = '51'"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_SOU_CD    = ITTDSH.DSH_SOU_CD"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_GYO_MSG   = ITTDSH.DSH_GYO_MSG"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_DAT_DT    = ITTDSH.DSH_DAT_DT"
        ' DSH_TNH_DT is written to two columns: SSH_TCY_DT here and SSH_TNH_DT further down.
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_TCY_DT    = ITTDSH.DSH_TNH_DT"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_SHU_DT    = ITTDSH.DSH_SHU_DT"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_BUN_CD    = ITTDSH.DSH_BUN_CD"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_DEN_KBN   = ITTDSH.DSH_DEN_KBN"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_KTO_CD    = ITTDSH.DSH_KTO_CD"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_URI_CD    = ITTDSH.DSH_URI_CD"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_NBA_CD    = ITTDSH.DSH_NBA_CD"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_MSG       = ITTDSH.DSH_MSG"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_TOK_KBN   = ITTDSH.DSH_TOK_KBN"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_KIK_CD    = ITTDSH.DSH_KIK_CD"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_HAT_DT    = ITTDSH.DSH_HAT_DT"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_DNH_KBN   = ITTDSH.DSH_DNH_KBN"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_SYA_KANA  = ITTDSH.DSH_SYA_KANA"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_SYA_NM    = ITTDSH.DSH_SYA_NM"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_MSE_KANA  = ITTDSH.DSH_MSE_KANA"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_MSE_NM    = ITTDSH.DSH_MSE_NM"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_HSI_CD    = ITTDSH.DSH_HSI_CD"
        ' The IIf and IsNull inside the SQL text are evaluated by the database, not by VB. When
        ' DSH_NOS_CD is NULL or '', the header's DSH_SEI_CD is used instead. For example, NOS_CD
        ' '' with SEI_CD 'A01' gives 'A01'.
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_NOS_CD    = IIf(IsNull(ITTDSH.DSH_NOS_CD) or ITTDSH.DSH_NOS_CD = '' ,ITTDSH.DSH_SEI_CD,ITTDSH.DSH_NOS_CD)"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_SEI_KANA  = ITTDSH.DSH_SEI_KANA"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_SEI_NM    = ITTDSH.DSH_SEI_NM"
        ' The fallback for the kana and name columns is the MSE columns, not the SEI columns. Only
        ' the code column falls back to SEI.
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_NOS_KANA  = IIf(IsNull(ITTDSH.DSH_NOS_KANA) or ITTDSH.DSH_NOS_KANA = '',ITTDSH.DSH_MSE_KANA,ITTDSH.DSH_NOS_KANA)"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_NOS_NM    = IIf(IsNull(ITTDSH.DSH_NOS_NM) or ITTDSH.DSH_NOS_NM = '' ,ITTDSH.DSH_MSE_NM,ITTDSH.DSH_NOS_NM)"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_JCK_CD    = ITTDSH.DSH_JCK_CD"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_SSB_CD    = ITTDSH.DSH_SSB_CD"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_NTS_CD    = ITTDSH.DSH_NTS_CD"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_KAG_NO    = ITTDSH.DSH_KAG_NO"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_OKR_NO    = ITTDSH.DSH_OKR_NO"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_USO_CD    = ITTDSH.DSH_USO_CD"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_USO_NM    = ITTDSH.DSH_USO_NM"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_USO_REN   = ITTDSH.DSH_USO_REN"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_BUT_MSG   = ITTDSH.DSH_BUT_MSG"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_NDN_KBN   = ITTDSH.DSH_NDN_KBN"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_ROT_KBN   = ITTDSH.DSH_ROT_KBN"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_TNH_DT    = ITTDSH.DSH_TNH_DT"
        ' The SSI_ columns take the header's HSI code and SEI kana and name, so they match
        ' SSH_HSI_CD, SSH_SEI_KANA and SSH_SEI_NM set above.
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_SSI_CD    = ITTDSH.DSH_HSI_CD"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_SSI_KANA  = ITTDSH.DSH_SEI_KANA"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_SSI_NM    = ITTDSH.DSH_SEI_NM"
        ' The SNS_ columns repeat exactly the NOS fallback rules used above. Any change to one set
        ' must be made to the other to keep them equal.
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_SNS_CD    = IIf(IsNull(ITTDSH.DSH_NOS_CD) or ITTDSH.DSH_NOS_CD = '' ,ITTDSH.DSH_SEI_CD,ITTDSH.DSH_NOS_CD)"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_SNS_KANA  = IIf(IsNull(ITTDSH.DSH_NOS_KANA) or ITTDSH.DSH_NOS_KANA = '',ITTDSH.DSH_MSE_KANA,ITTDSH.DSH_NOS_KANA)"
        lpstrSQL = lpstrSQL & STRCR & ",ITTSSH.SSH_SNS_NM    = IIf(IsNull(ITTDSH.DSH_NOS_NM) or ITTDSH.DSH_NOS_NM = '' ,ITTDSH.DSH_MSE_NM,ITTDSH.DSH_NOS_NM)"
        lpstrSQL = lpstrSQL & STRCR & "WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_TRI_CD = " & LPstrEditSQL(drTemp.Item("SSH_TRI_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_BST_CD = " & LPstrEditSQL(drTemp.Item("SSH_BST_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_MSE_CD = " & LPstrEditSQL(drTemp.Item("SSH_MSE_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_SEI_CD = " & LPstrEditSQL(drTemp.Item("SSH_SEI_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_NOU_DT = " & LPstrEditSQL(drTemp.Item("SSH_NOU_DT"), False, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_DEN_NO = " & LPstrEditSQL(drTemp.Item("SSH_DEN_NO"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_REN_NO = " & LPstrEditSQL(drTemp.Item("SSH_REN_NO"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_SHS_DT IS NULL"
        lpstrSQL = lpstrSQL & STRCR & "AND   ITTDSH.DSH_DEL_F = 0"

        LPstrSQLSSHUpd = lpstrSQL

    End Function

#End Region

#Region "領収書発行一覧データ(SSH領収発生リストテーブル)の更新SQL"

    ''' <summary>
    ''' Returns an UPDATE that sets SSH_DAT_KBN to '61' for the same slip, but only when the
    ''' header's DSH_ROT_KBN is '3'. For any other DSH_ROT_KBN, the statement changes nothing.
    ''' </summary>
    Private Function LPstrSQLSSHUpd2(ByRef drTemp As DataRow) As String

        Dim lpstrSQL As String
        'SQL分ビルド用【"CR & "】
        Dim STRCR As String

        '改行コード定数化
        STRCR = ControlChars.CrLf

        lpstrSQL = ""

        lpstrSQL = "      UPDATE ITTSSH "
        lpstrSQL = lpstrSQL & STRCR & " INNER JOIN ITTDSH "
        lpstrSQL = lpstrSQL & STRCR & "     ON  ITTDSH.DSH_SYA_CD  = ITTSSH.SSH_SYA_CD"
        lpstrSQL = lpstrSQL & STRCR & "     AND ITTDSH.DSH_BST_CD  = ITTSSH.SSH_BST_CD"
        lpstrSQL = lpstrSQL & STRCR & "     AND ITTDSH.DSH_MSE_CD  = ITTSSH.SSH_MSE_CD"
        lpstrSQL = lpstrSQL & STRCR & "     AND ITTDSH.DSH_TRI_CD  = ITTSSH.SSH_TRI_CD"
        lpstrSQL = lpstrSQL & STRCR & "     AND ITTDSH.DSH_NOU_DT  = ITTSSH.SSH_NOU_DT"
        lpstrSQL = lpstrSQL & STRCR & "     AND ITTDSH.DSH_SEI_CD  = ITTSSH.SSH_SEI_CD"
        lpstrSQL = lpstrSQL & STRCR & "     AND ITTDSH.DSH_DEN_NO  = ITTSSH.SSH_DEN_NO"
        lpstrSQL = lpstrSQL & STRCR & "     AND ITTDSH.DSH_REN_NO  = ITTSSH.SSH_REN_NO"
        lpstrSQL = lpstrSQL & STRCR & " SET "
        ' For '61' to stay, this statement must run after LPstrSQLSSHUpd, which writes '51' into
        ' the same column.
        lpstrSQL = lpstrSQL & STRCR & " ITTSSH.SSH_DAT_KBN   = '61'"
        lpstrSQL = lpstrSQL & STRCR & " WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
        lpstrSQL = lpstrSQL & STRCR & " AND   ITTDSH.DSH_TRI_CD = " & LPstrEditSQL(drTemp.Item("SSH_TRI_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & " AND   ITTDSH.DSH_BST_CD = " & LPstrEditSQL(drTemp.Item("SSH_BST_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & " AND   ITTDSH.DSH_MSE_CD = " & LPstrEditSQL(drTemp.Item("SSH_MSE_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & " AND   ITTDSH.DSH_SEI_CD = " & LPstrEditSQL(drTemp.Item("SSH_SEI_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & " AND   ITTDSH.DSH_NOU_DT = " & LPstrEditSQL(drTemp.Item("SSH_NOU_DT"), False, False, "")
        lpstrSQL = lpstrSQL & STRCR & " AND   ITTDSH.DSH_DEN_NO = " & LPstrEditSQL(drTemp.Item("SSH_DEN_NO"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & " AND   ITTDSH.DSH_REN_NO = " & LPstrEditSQL(drTemp.Item("SSH_REN_NO"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & " AND   ITTDSH.DSH_SHK_DT IS NOT NULL"
        lpstrSQL = lpstrSQL & STRCR & " AND   ITTDSH.DSH_SHS_DT IS NULL"
        lpstrSQL = lpstrSQL & STRCR & " AND   ITTDSH.DSH_DEL_F = 0"
        ' This extra condition is the only difference from LPstrSQLSSHUpd's filter. A slip with a
        ' different DSH_ROT_KBN keeps whatever SSH_DAT_KBN it already has.
        lpstrSQL = lpstrSQL & STRCR & " AND   ITTDSH.DSH_ROT_KBN = '3'"

        LPstrSQLSSHUpd2 = lpstrSQL

    End Function

#End Region

#Region "領収書発行一覧データ(SSH領収発生リストテーブル)の更新SQL【ワークテーブルは消さない】"

    ''' <summary>
    ''' Returns an UPDATE on ITTSSH alone, with no join to ITTDSH, that stamps SSH_SHS_DT and
    ''' SSH_UPD_DT with p_STRUpdateTime for one slip key. The header's SHK/SHS/DEL state plays no
    ''' part here.
    ''' </summary>
    Private Function LPstrSQLSSHUpd3(ByRef drTemp As DataRow) As String

        Dim lpstrSQL As String
        'SQL分ビルド用【"CR & "】
        Dim STRCR As String

        '改行コード定数化
        STRCR = ControlChars.CrLf

        lpstrSQL = ""

        lpstrSQL = "      UPDATE ITTSSH "
        lpstrSQL = lpstrSQL & STRCR & " SET "
        ' Both columns get the same p_STRUpdateTime text, so they always agree for the rows this
        ' statement changes.
        lpstrSQL = lpstrSQL & STRCR & " SSH_SHS_DT = '" & p_STRUpdateTime & "'"
        lpstrSQL = lpstrSQL & STRCR & ",SSH_UPD_DT = '" & p_STRUpdateTime & "'"
        ' Here the key is compared with the SSH_ columns themselves, so the row must already exist
        ' in ITTSSH with the same eight key values.
        lpstrSQL = lpstrSQL & STRCR & " WHERE SSH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
        lpstrSQL = lpstrSQL & STRCR & " AND   SSH_TRI_CD = " & LPstrEditSQL(drTemp.Item("SSH_TRI_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & " AND   SSH_BST_CD = " & LPstrEditSQL(drTemp.Item("SSH_BST_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & " AND   SSH_MSE_CD = " & LPstrEditSQL(drTemp.Item("SSH_MSE_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & " AND   SSH_SEI_CD = " & LPstrEditSQL(drTemp.Item("SSH_SEI_CD"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & " AND   SSH_NOU_DT = " & LPstrEditSQL(drTemp.Item("SSH_NOU_DT"), False, False, "")
        lpstrSQL = lpstrSQL & STRCR & " AND   SSH_DEN_NO = " & LPstrEditSQL(drTemp.Item("SSH_DEN_NO"), True, False, "")
        lpstrSQL = lpstrSQL & STRCR & " AND   SSH_REN_NO = " & LPstrEditSQL(drTemp.Item("SSH_REN_NO"), True, False, "")
        ' Because the statement fills SSH_SHS_DT itself, a second run with the same key finds no
        ' row whose SSH_SHS_DT is still empty and changes nothing.
        lpstrSQL = lpstrSQL & STRCR & " AND   SSH_SHS_DT IS NULL"
        lpstrSQL = lpstrSQL & STRCR & " AND   SSH_DEL_F = 0"
        ' Rows whose SSH_SHU_DT is 0 are skipped, and so are rows where it is NULL, since
        ' comparing NULL with <> is never true in SQL. SSH_SHU_DT is filled from DSH_SHU_DT by
        ' LPstrSQLSSHUpd.
        lpstrSQL = lpstrSQL & STRCR & " AND   SSH_SHU_DT <> 0       "

        LPstrSQLSSHUpd3 = lpstrSQL

    End Function

#End Region

End Class
