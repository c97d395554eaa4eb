' Builds the text of one INSERT statement that copies a DataRow of KSH_-prefixed values into table
' ITTSSH, returning the SQL string rather than running it. Column names are appended first and
' values second, so the two lists match only by position and must be edited together. Most values
' pass through LPstrEditSQL, while CMH_NO and the update timestamps come from the class's
' p_intCMHNO and p_STRUpdateTime fields. For one chain code in ITZ99Z.p_strChainCD, two more
' columns are added to both lists.
Option Strict Off
Option Explicit On

Imports ITYP.ClsCMN
Imports ITBP.ClsITI013
Imports ITZP.ClsITZ99Z

Partial Public Class ClsITI013

	'****************************************************************
	'概要：ITTSSH変換用INSERT生成関数
	'戻値：SQL文
	'*****************************************************************
    Private Function LPstrSQLSSHIns(ByRef drUpdated As DataRow) As String
		Dim v_strSQL As String
		Dim strComma As String

        ' Despite its name, strComma holds only a line break; each comma is written inside the
        ' literals, so the column list has 41 names and the VALUES list has 41 items (43 each in
        ' the chain-specific case).
        strComma = vbNewLine
		v_strSQL = ""
		v_strSQL = "INSERT INTO ITTSSH("
		v_strSQL = v_strSQL & strComma & " SSH_SYA_CD"
		v_strSQL = v_strSQL & strComma & ",SSH_BST_CD"
		v_strSQL = v_strSQL & strComma & ",SSH_MSE_CD"
		v_strSQL = v_strSQL & strComma & ",SSH_TRI_CD"
		v_strSQL = v_strSQL & strComma & ",SSH_SEI_CD"
		v_strSQL = v_strSQL & strComma & ",SSH_NOU_DT"
		v_strSQL = v_strSQL & strComma & ",SSH_DEN_NO"
		v_strSQL = v_strSQL & strComma & ",SSH_REN_NO"
		v_strSQL = v_strSQL & strComma & ",SSH_CMH_NO"
		v_strSQL = v_strSQL & strComma & ",SSH_DAT_KBN"
		v_strSQL = v_strSQL & strComma & ",SSH_SOU_CD"
		v_strSQL = v_strSQL & strComma & ",SSH_HSI_CD"
		v_strSQL = v_strSQL & strComma & ",SSH_TNH_DT"
		v_strSQL = v_strSQL & strComma & ",SSH_SHT_DT"
		v_strSQL = v_strSQL & strComma & ",SSH_SJU_DT"
		v_strSQL = v_strSQL & strComma & ",SSH_STO_KBN"
		v_strSQL = v_strSQL & strComma & ",SSH_SKI_CD"
		v_strSQL = v_strSQL & strComma & ",SSH_SMSG"
		v_strSQL = v_strSQL & strComma & ",SSH_SKD_NO"
		v_strSQL = v_strSQL & strComma & ",SSH_STE_KBN"
		v_strSQL = v_strSQL & strComma & ",SSH_SND_KBN"
		v_strSQL = v_strSQL & strComma & ",SSH_SRO_KBN"
		v_strSQL = v_strSQL & strComma & ",SSH_SNS_MSG"
		v_strSQL = v_strSQL & strComma & ",SSH_SSI_DT"
		v_strSQL = v_strSQL & strComma & ",SSH_SNG_GOU"
		v_strSQL = v_strSQL & strComma & ",SSH_SSI_KANA"
		v_strSQL = v_strSQL & strComma & ",SSH_SSI_NM"
		v_strSQL = v_strSQL & strComma & ",SSH_SSE_KANA"
		v_strSQL = v_strSQL & strComma & ",SSH_SSE_NM"
		v_strSQL = v_strSQL & strComma & ",SSH_SSI_CD"
		v_strSQL = v_strSQL & strComma & ",SSH_SNS_CD"
		v_strSQL = v_strSQL & strComma & ",SSH_SNS_KANA"
		v_strSQL = v_strSQL & strComma & ",SSH_SNS_NM"
		v_strSQL = v_strSQL & strComma & ",SSH_FIL_CHR1"
        v_strSQL = v_strSQL & strComma & ",SSH_FIL_NUM1"
		v_strSQL = v_strSQL & strComma & ",SSH_SHO_KBN"
		v_strSQL = v_strSQL & strComma & ",SSH_JYO_KBN"
		v_strSQL = v_strSQL & strComma & ",SSH_SJN_DT"
		v_strSQL = v_strSQL & strComma & ",SSH_ADD_KBN"
		v_strSQL = v_strSQL & strComma & ",SSH_ADD_DT"
		v_strSQL = v_strSQL & strComma & ",SSH_DEL_F"
		' This same chain-code test is repeated at the end of the VALUES list; both must stay
		' identical, or the INSERT ends up with unequal column and value counts.
		If ITZ99Z.p_strChainCD = CStr(4902220000005L) Then
            v_strSQL = v_strSQL & strComma & ",SSH_FIL_CHR4"
            v_strSQL = v_strSQL & strComma & ",SSH_FIL_CHR5"
		End If
		v_strSQL = v_strSQL & strComma & ") VALUES ("
        ' Each value below fills the column at the same position above, and the source field names
        ' often differ from the target names. For example, KSH_TOK_KBN becomes SSH_STO_KBN and
        ' KSH_NSK_MSG becomes SSH_SNS_MSG.
        v_strSQL = v_strSQL & strComma & "  " & LPstrEditSQL(drUpdated("KSH_SYA_CD"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_BST_CD"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_MSE_CD"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_TRI_CD"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_SEI_CD"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_NOU_DT"), False, True, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_DEN_NO"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_REN_NO"), True, False, "")
        ' CMH_NO is taken from the class field rather than the row, and is written as a quoted
        ' string literal.
        v_strSQL = v_strSQL & strComma & ",'" & p_intCMHNO.ToString & "'"
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_DAT_KBN"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_SOU_CD"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_HSI_CD"), True, False, "")
		' KSH_NOU_DT is read again here for SSH_TNH_DT. It is also used for SSH_NOU_DT and,
		' further down, for SSH_FIL_NUM1.
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_NOU_DT"), False, True, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_HAT_DT"), False, True, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_JUR_DT"), False, True, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_TOK_KBN"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_KIK_CD"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_MSG"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_KDN_NO"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_TEI_KBN"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_NDN_KBN"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_ROT_KBN"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_NSK_MSG"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_SIM_DT"), False, True, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_NGK_GOU"), False, True, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_SEI_KANA"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_SEI_NM"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_MSE_KANA"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_MSE_NM"), True, False, "")
		' KSH_HSI_CD is reused here for SSH_SSI_CD, after already supplying SSH_HSI_CD.
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_HSI_CD"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_NNS_CD"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_NOS_KANA"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_NOS_NM"), True, False, "")
		' KSH_REN_NO feeds SSH_FIL_CHR1, and the next line's KSH_NOU_DT feeds SSH_FIL_NUM1.
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_REN_NO"), True, False, "")
		v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_NOU_DT"), False, True, "")
		' A fixed '0' is written for SSH_SHO_KBN.
		v_strSQL = v_strSQL & strComma & ", '0'"
		' SSH_JYO_KBN is derived from KSH_TEI_KBN. For example, '1' (or any value other than "0")
		' gives '2', while "0" gives '1'. The comparison is late-bound because Option Strict is
		' Off.
		If drUpdated("KSH_TEI_KBN") <> "0" Then
			v_strSQL = v_strSQL & strComma & ", '2'"
		Else
			v_strSQL = v_strSQL & strComma & ", '1'"
		End If
		' The same class timestamp is used for both SSH_SJN_DT and SSH_ADD_DT, so the two columns
		' match within one statement.
		v_strSQL = v_strSQL & strComma & ",'" & p_STRUpdateTime & "'"
		' The numbers 2 and 0 are converted to text without quotes, giving SSH_ADD_KBN = 2 and
		' SSH_DEL_F = 0.
		v_strSQL = v_strSQL & strComma & ", " & CStr(2L)
		v_strSQL = v_strSQL & strComma & ",'" & p_STRUpdateTime & "' "
		v_strSQL = v_strSQL & strComma & ", " & CStr(0L)

        If ITZ99Z.p_strChainCD = CStr(4902220000005L) Then
			' The four LPstrEditSQL results are joined with no separator into a single value for
			' SSH_FIL_CHR4.
			v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_FIL_NUM1"), True, True, "") & LPstrEditSQL(drUpdated("KSH_FIL_NUM2"), True, True, "") & LPstrEditSQL(drUpdated("KSH_FIL_NUM3"), True, True, "") & LPstrEditSQL(drUpdated("KSH_FIL_NUM4"), True, True, "")
			v_strSQL = v_strSQL & strComma & ", " & LPstrEditSQL(drUpdated("KSH_FIL_CHR5"), True, False, "")
		End If
		' The closing parenthesis ends the VALUES list; no terminating semicolon is added.
		v_strSQL = v_strSQL & strComma & ") "

		' The result is returned by assigning to the function name, which is the VB form of
		' returning a value.
		LPstrSQLSSHIns = v_strSQL
	End Function
End Class
