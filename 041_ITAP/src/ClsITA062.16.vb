' Builds the text of one INSERT statement for table ITTDSM from a header row, an input-item row
' and several values held on the form. The column list and the VALUES list are joined purely by
' position, eighty entries each, so the Nth column receives the Nth value. Most values pass
' through LPstrEditSQL with a Boolean flag and sometimes a default argument, while a few are
' literals or form state (the chain code, cboDen.Text, strHTK_KBN, strNow). The function only
' returns the statement and runs nothing, and it reads the two rows without reassigning them.
Partial Public Class ClsITA062
	Inherits System.Windows.Forms.Form

#Region "メソッド"
#Region "SQL文取得<SQL INSERT 文>"
    '********************************************************************************
    '　機能：SQL文取得（INSERT）
    '　引数：I  :drH        :ヘッダデータロウ
    '　　　：I  :drUpdated  :入力項目データロウ
    '　戻値：ＳＱＬＳＴＲ
    '********************************************************************************
    Private Function LPstrSQLDSMIns(ByRef drH As DataRow, ByRef drUpdated As DataRow) As String
        ' The statement is grown by repeated string concatenation, and every fragment after the
        ' first is prefixed with a line break.
        Dim strLLSQL As String
        ' CrLf only separates fragments onto their own lines; SQL treats it as whitespace, so the
        ' statement means the same as a single-line version.
        Dim strLLCrLf As String = ControlChars.CrLf

        ' Column names start here and run in the same order as the values below, so inserting or
        ' removing a column needs a matching value at the same position.
        strLLSQL = "INSERT INTO ITTDSM("
        strLLSQL = strLLSQL & strLLCrLf & " DSM_SYA_CD"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_BST_CD"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_MSE_CD"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_SEI_CD"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_TRI_CD"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_NOU_DT"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_DEN_NO"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_REN_NO"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_GYO_NO"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_CMH_NO"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_HYM_KBN"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_SKH_KBN"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_AZA_KBN"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_SHI_KBN"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_THA_KBN"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_JAN_CD"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_HSH_CD"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_SHO_CD"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_KJN_CD"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_SHO_KANA"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_SHO_NM"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_SIZ_CD"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_IRO_CD"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_SIZ_KANA"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_IRO_KANA"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_HTK_KBN"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_HDK_KBN"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_UGI_DAY"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_USE_DT"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_UGS_DT"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_SSZ_DT"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_SLO_NO"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_AIT_NO"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_SU"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_HTN_SU"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_HTN_KBN"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_IRISU"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_SU_FU"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_BAN_SU"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_KPN_RYU"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_TEI_SU"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_TEI_TAN"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_SEI_GEN"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_GEN_TAN"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_BAI_TAN"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_KIN_FU"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_SEI_GNK"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_GEN_GAK"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_BAI_GAK"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_TEI_GNK"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_TEI_BIK"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_EDI_SU"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_EDI_TAN"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_EDI_GNK"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_EDI_BIK"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_ZEI_KBN"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_ZEI_RIT"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_KUN_KBN"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_KUN_RIT"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_PAR_MSU"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_PAR_DSU"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_FIL_CHR1"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_FIL_CHR2"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_FIL_CHR3"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_FIL_CHR4"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_FIL_CHR5"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_FIL_NUM1"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_FIL_NUM2"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_FIL_NUM3"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_FIL_NUM4"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_FIL_NUM5"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_JTS_DT"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_SEI_DT"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_SHO_DT"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_SEI_GYO"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_ADD_KBN"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_ADD_DT"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_UPD_KBN"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_UPD_DT"
        strLLSQL = strLLSQL & strLLCrLf & ",DSM_DEL_F"
        ' From here each value line lines up one-to-one with the column lines above, for example
        ' the first value (the chain code) fills DSM_SYA_CD and the tenth (literal 0) fills
        ' DSM_CMH_NO.
        strLLSQL = strLLSQL & strLLCrLf & ") VALUES ("
        ' DSM_SYA_CD comes from the shared chain code, concatenated between quotes directly rather
        ' than through LPstrEditSQL.
        strLLSQL = strLLSQL & strLLCrLf & " '" & ITZ99Z.p_strChainCD & "'"
        ' The header row supplies this value and the next four (DSM_BST_CD, DSM_MSE_CD,
        ' DSM_SEI_CD, DSM_TRI_CD, DSM_NOU_DT); the date is passed with False while the four codes
        ' use True.
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drH.Item("DSH_BST_CD"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drH.Item("DSH_MSE_CD"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drH.Item("DSH_SEI_CD"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drH.Item("DSH_TRI_CD"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drH.Item("DSH_NOU_DT"), False)
        ' DSM_DEN_NO is taken from the combo box text on the form, not from either row, after
        ' passing through ReSNGL and being wrapped in quotes.
        strLLSQL = strLLSQL & strLLCrLf & ",'" & ITZ99Z.p_ITZ09A.ReSNGL(cboDen.Text) & "'"
        ' DSM_REN_NO comes from the header row, with "0000000000" supplied as LPstrEditSQL's
        ' default argument.
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drH.Item("DSH_REN_NO"), True, True, "0000000000")
        ' DSM_GYO_NO is the first value taken from the input-item row, and every later row-sourced
        ' value also comes from drUpdated.
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_GYO_NO"), False)
        ' DSM_CMH_NO is always inserted as literal 0, whatever the rows hold.
        strLLSQL = strLLSQL & strLLCrLf & ", 0"
        ' These five classification columns (DSM_HYM_KBN through DSM_THA_KBN) all pass "0" as the
        ' default argument.
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_HYM_KBN"), True, True, "0")
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_SKH_KBN"), True, True, "0")
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_AZA_KBN"), True, True, "0")
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_SHI_KBN"), True, True, "0")
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_THA_KBN"), True, True, "0")
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_JAN_CD"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_HSH_CD"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_SHO_CD"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_KJN_CD"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_SHO_KANA"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_SHO_NM"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_SIZ_CD"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_IRO_CD"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_SIZ_KANA"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_IRO_KANA"), True)
        ' DSM_HTK_KBN comes from the form field strHTK_KBN, placed between quotes unchanged
        ' instead of being read from drUpdated.
        strLLSQL = strLLSQL & strLLCrLf & ", '" & strHTK_KBN & "'"
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_HDK_KBN"), True, True, "")
        ' DSM_UGI_DAY, DSM_USE_DT and DSM_UGS_DT use False with an empty-string default, while
        ' DSM_SSZ_DT below passes no default.
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_UGI_DAY"), False, True, "")
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_USE_DT"), False, True, "")
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_UGS_DT"), False, True, "")
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_SSZ_DT"), False)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_SLO_NO"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_AIT_NO"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_SU"), False)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_HTN_SU"), False)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_HTN_KBN"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_IRISU"), False)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_SU_FU"), True, True, "")
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_BAN_SU"), False)
        ' DSM_KPN_RYU is always written as NULL.
        strLLSQL = strLLSQL & strLLCrLf & ", NULL"
        ' DSM_TEI_SU reuses the same DSM_SU item already written at the 35th position, so both
        ' columns receive one source value.
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_SU"), False)
        ' DSM_TEI_TAN is filled from the DSM_HTN_SU item, which is also the source of the
        ' DSM_HTN_SU column above.
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_HTN_SU"), False)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_SEI_GEN"), False)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_GEN_TAN"), False)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_BAI_TAN"), False)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_KIN_FU"), True, True, "")
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_SEI_GNK"), False)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_GEN_GAK"), False)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_BAI_GAK"), False)
        ' DSM_TEI_GNK and the next column DSM_TEI_BIK take DSM_GEN_GAK and DSM_BAI_GAK, repeating
        ' the two values written just before them.
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_GEN_GAK"), False)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_BAI_GAK"), False)
        ' The four EDI columns are copied from the same-named items with the False flag and no
        ' default.
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_EDI_SU"), False)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_EDI_TAN"), False)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_EDI_GNK"), False)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_EDI_BIK"), False)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_ZEI_KBN"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_ZEI_RIT"), False)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_KUN_KBN"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_KUN_RIT"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_PAR_MSU"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_PAR_DSU"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_FIL_CHR1"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_FIL_CHR2"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_FIL_CHR3"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_FIL_CHR4"), True)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_FIL_CHR5"), True)
        ' The five numeric filler columns pass False with an empty-string default, matching the
        ' text fillers above which pass True and no default.
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_FIL_NUM1"), False, True, "")
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_FIL_NUM2"), False, True, "")
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_FIL_NUM3"), False, True, "")
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_FIL_NUM4"), False, True, "")
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_FIL_NUM5"), False, True, "")
        ' DSM_JTS_DT is always written as NULL.
        strLLSQL = strLLSQL & strLLCrLf & ", NULL"
        ' DSM_SEI_DT and DSM_SHO_DT pass the integer 0 as their default argument, unlike the
        ' string defaults used elsewhere.
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_SEI_DT"), False, True, 0)
        strLLSQL = strLLSQL & strLLCrLf & ", " & LPstrEditSQL(drUpdated.Item("DSM_SHO_DT"), False, True, 0)
        ' DSM_SEI_GYO is always 0 on insert.
        strLLSQL = strLLSQL & strLLCrLf & ", " & 0
        ' DSM_ADD_KBN and DSM_UPD_KBN are both set to 1, and DSM_ADD_DT and DSM_UPD_DT both get
        ' strNow, so a new row starts with equal add and update stamps.
        strLLSQL = strLLSQL & strLLCrLf & ", 1"
        strLLSQL = strLLSQL & strLLCrLf & ",'" & strNow & "'"
        strLLSQL = strLLSQL & strLLCrLf & ", 1"
        strLLSQL = strLLSQL & strLLCrLf & ",'" & strNow & "'"
        ' DSM_DEL_F is 0, so each inserted row starts without the delete flag set.
        strLLSQL = strLLSQL & strLLCrLf & ", 0"
        strLLSQL = strLLSQL & strLLCrLf & ") "

        ' Returns the complete statement text, the eighty columns, VALUES and closing parenthesis,
        ' for the caller to run.
        Return strLLSQL
    End Function
#End Region
#End Region
End Class
