' Builds the text of one INSERT statement for table ITTKSH from a single DataRow and returns it
' without running it. Most values are read from the row's same-named columns and formatted by
' LPstrEditSQL, in the same order as the column list. Some columns instead take class fields or
' fixed constants. A check on ITZ99Z.p_strChainCD decides whether the fifth character filler and
' the first four numeric fillers come from the row or get defaults. The fields p_intCMHNO and
' p_STRUpdateTime are read at call time, so they must already hold this insert's values.
Option Strict Off
Option Explicit On

Imports ITZP
Imports ITYP
Imports ITBP
Partial Public Class ClsITI013

    '　名称　：　入庫データ（委託）
#Region " SQL "
    ''' <summary>
    ''' データ追加用SQL分作成（車輌入庫状況データ）
    ''' </summary>
    ''' <param name="drUpdated">現在の更新データ</param>
    ''' <returns>車輌入庫状況データ追加用SQL分</returns>
    Private Function LPstrSQLKSHIns(ByRef drUpdated As DataRow) As String
        Dim strSQL As String
        Dim CRLF As String = ControlChars.CrLf

        ' The column list and the VALUES list are built separately and match only by position: 51
        ' columns and 51 values. Adding, removing or reordering a column in one list without the
        ' same change in the other shifts every later value into the wrong column.
        strSQL = ""
        ' CRLF only breaks the statement into readable lines for the database; it does not change
        ' its meaning.
        strSQL = "INSERT INTO ITTKSH("
        strSQL = strSQL & CRLF & " KSH_SYA_CD"
        strSQL = strSQL & CRLF & ",KSH_BST_CD"
        strSQL = strSQL & CRLF & ",KSH_MSE_CD"
        strSQL = strSQL & CRLF & ",KSH_TRI_CD"
        strSQL = strSQL & CRLF & ",KSH_SEI_CD"
        strSQL = strSQL & CRLF & ",KSH_NOU_DT"
        strSQL = strSQL & CRLF & ",KSH_DEN_NO"
        strSQL = strSQL & CRLF & ",KSH_REN_NO"
        strSQL = strSQL & CRLF & ",KSH_CMH_NO"
        strSQL = strSQL & CRLF & ",KSH_DAT_KBN"
        strSQL = strSQL & CRLF & ",KSH_SOU_CD"
        strSQL = strSQL & CRLF & ",KSH_GYO_MSG"
        strSQL = strSQL & CRLF & ",KSH_DAT_DT"
        strSQL = strSQL & CRLF & ",KSH_HAT_DT"
        strSQL = strSQL & CRLF & ",KSH_JUR_DT"
        strSQL = strSQL & CRLF & ",KSH_TOK_KBN"
        strSQL = strSQL & CRLF & ",KSH_KIK_CD"
        strSQL = strSQL & CRLF & ",KSH_MSG"
        strSQL = strSQL & CRLF & ",KSH_KDN_NO"
        strSQL = strSQL & CRLF & ",KSH_TEI_KBN"
        strSQL = strSQL & CRLF & ",KSH_NDN_KBN"
        strSQL = strSQL & CRLF & ",KSH_ROT_KBN"
        strSQL = strSQL & CRLF & ",KSH_NSK_MSG"
        strSQL = strSQL & CRLF & ",KSH_SIM_DT"
        strSQL = strSQL & CRLF & ",KSH_JCK_CD"
        strSQL = strSQL & CRLF & ",KSH_JKN_KANA"
        strSQL = strSQL & CRLF & ",KSH_JKN_NM"
        strSQL = strSQL & CRLF & ",KSH_NTS_CD"
        strSQL = strSQL & CRLF & ",KSH_NGK_GOU"
        strSQL = strSQL & CRLF & ",KSH_SYA_NM"
        strSQL = strSQL & CRLF & ",KSH_SEI_KANA"
        strSQL = strSQL & CRLF & ",KSH_SEI_NM"
        strSQL = strSQL & CRLF & ",KSH_MSE_KANA"
        strSQL = strSQL & CRLF & ",KSH_MSE_NM"
        strSQL = strSQL & CRLF & ",KSH_HSI_CD"
        strSQL = strSQL & CRLF & ",KSH_NNS_CD"
        strSQL = strSQL & CRLF & ",KSH_NOS_KANA"
        strSQL = strSQL & CRLF & ",KSH_NOS_NM"
        strSQL = strSQL & CRLF & ",KSH_FIL_CHR1"
        strSQL = strSQL & CRLF & ",KSH_FIL_CHR2"
        strSQL = strSQL & CRLF & ",KSH_FIL_CHR3"
        strSQL = strSQL & CRLF & ",KSH_FIL_CHR4"
        strSQL = strSQL & CRLF & ",KSH_FIL_CHR5"
        strSQL = strSQL & CRLF & ",KSH_FIL_NUM1"
        strSQL = strSQL & CRLF & ",KSH_FIL_NUM2"
        strSQL = strSQL & CRLF & ",KSH_FIL_NUM3"
        strSQL = strSQL & CRLF & ",KSH_FIL_NUM4"
        strSQL = strSQL & CRLF & ",KSH_FIL_NUM5"
        strSQL = strSQL & CRLF & ",KSH_ADD_KBN"
        strSQL = strSQL & CRLF & ",KSH_ADD_DT"
        strSQL = strSQL & CRLF & ",KSH_DEL_F"
        strSQL = strSQL & CRLF & ") VALUES ("
        ' Each value is the matching column of drUpdated passed through LPstrEditSQL. The date
        ' columns and the FIL_NUM columns get an extra False argument, and KSH_NGK_GOU gets False,
        ' True, so its formatting differs from the plain text columns.
        strSQL = strSQL & CRLF & "  " & LPstrEditSQL(drUpdated("KSH_SYA_CD"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_BST_CD"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_MSE_CD"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_TRI_CD"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_SEI_CD"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_NOU_DT"), False)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_DEN_NO"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_REN_NO"))
        ' KSH_CMH_NO ignores the row's own value and takes the class field p_intCMHNO, written as
        ' a bare unquoted number. Every insert built before that field changes gets the same
        ' number.
        strSQL = strSQL & CRLF & ", " & p_intCMHNO.ToString
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_DAT_KBN"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_SOU_CD"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_GYO_MSG"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_DAT_DT"), False)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_HAT_DT"), False)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_JUR_DT"), False)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_TOK_KBN"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_KIK_CD"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_MSG"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_KDN_NO"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_TEI_KBN"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_NDN_KBN"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_ROT_KBN"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_NSK_MSG"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_SIM_DT"), False)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_JCK_CD"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_JKN_KANA"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_JKN_NM"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_NTS_CD"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_NGK_GOU"), False, True)
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_SYA_NM"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_SEI_KANA"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_SEI_NM"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_MSE_KANA"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_MSE_NM"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_HSI_CD"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_NNS_CD"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_NOS_KANA"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_NOS_NM"))
        ' KSH_FIL_CHR1 is always stored as the literal '0', whatever the row holds in that column.
        strSQL = strSQL & CRLF & ",'0'" ' KSH_FIL_CHR1
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_FIL_CHR2"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_FIL_CHR3"))
        strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_FIL_CHR4"))
        ' Only when the chain code equals this specific value are KSH_FIL_CHR5 and KSH_FIL_NUM1 to
        ' KSH_FIL_NUM4 copied from the row. Any other chain code gets fixed defaults instead. Both
        ' branches must emit exactly five values to keep the positional match.
        If ITZ99Z.p_strChainCD = CStr(4902220000005) Then
            strSQL = strSQL & CRLF & "," & LPstrEditSQL(drUpdated("KSH_FIL_CHR5"))
            strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_FIL_NUM1"), False)
            strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_FIL_NUM2"), False)
            strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_FIL_NUM3"), False)
            strSQL = strSQL & CRLF & ", " & LPstrEditSQL(drUpdated("KSH_FIL_NUM4"), False)
        Else
            ' For other chains the fifth character filler is an empty quoted literal, and the
            ' numeric fillers below are the number 0 written as text.
            strSQL = strSQL & CRLF & ",'" & "'" ' KSH_FIL_CHR5
            strSQL = strSQL & CRLF & ", " & CType(0, String) ' KSH_FIL_NUM1
            strSQL = strSQL & CRLF & ", " & CType(0, String) ' KSH_FIL_NUM2
            strSQL = strSQL & CRLF & ", " & CType(0, String) ' KSH_FIL_NUM3
            strSQL = strSQL & CRLF & ", " & CType(0, String) ' KSH_FIL_NUM4 
        End If
        ' KSH_FIL_NUM5 is 0 for every chain, because it lies outside the chain check.
        strSQL = strSQL & CRLF & ", " & CType(0, String) ' KSH_FIL_NUM5
        strSQL = strSQL & CRLF & ", " & CType(2, String) ' KSH_ADD_KBN=入庫
        ' The timestamp is placed between single quotes directly, not through LPstrEditSQL. Its
        ' text must therefore already be in a form the database accepts for KSH_ADD_DT.
        strSQL = strSQL & CRLF & ",'" & p_STRUpdateTime & "'" ' KSH_ADD_DT
        ' KSH_DEL_F is always inserted as 0, so every new row starts with its delete flag at 0.
        strSQL = strSQL & CRLF & ", " & CType(0, String) ' KSH_DEL_F
        strSQL = strSQL & CRLF & ") "

        ' The function returns by assigning to its own name, which is the same as Return strSQL.
        LPstrSQLKSHIns = strSQL

    End Function
#End Region
End Class
