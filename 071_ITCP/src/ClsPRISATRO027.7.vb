' Builds the SQL text used when taking in a standard purchase message: one statement copies header
' fields from ITTKSH into ITTSSH, one stamps the matching ITTDSH row as taken in, and one sets
' SSH_JYO_KBN on the ITTSSH row. Each method takes a DataRow carrying the SSH_ key columns and
' returns a statement as text without running it. All three share p_STRUpdateTime. The copy only
' matches ITTDSH rows whose DSH_SHS_DT is still null, so UpdateStatus for a key must come after
' LPstrSQLSSHUpd4 for it. LP_UpdJYO_KBN only finds rows the copy stamped with the current
' p_STRUpdateTime.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports System.Globalization

Partial Public Class ClsPRISATRO027



#Region "UPDATE文（ITTSSH）"
    '******************************************************************************
    '*  機能　　：標準仕入メッセージ取込（ヘッダー）
    '*  備考　　：
    '******************************************************************************
    Private Function LPstrSQLSSHUpd4(ByRef drTemp As DataRow) As String

        Dim STRCRLF As String
        Dim STRUPDATE As String

        STRCRLF = vbCrLf

        STRUPDATE = ""
        ' The first join pairs each ITTSSH row with its ITTDSH row on all eight key columns,
        ' REN_NO included; ITTDSH only serves as the filter in the WHERE clause and supplies no
        ' values.
        STRUPDATE = STRUPDATE & "      UPDATE (ITTSSH "
        STRUPDATE = STRUPDATE & STRCRLF & " INNER JOIN ITTDSH "
        STRUPDATE = STRUPDATE & STRCRLF & "     ON  (ITTDSH.DSH_SYA_CD  = ITTSSH.SSH_SYA_CD)"
        STRUPDATE = STRUPDATE & STRCRLF & "     AND (ITTDSH.DSH_BST_CD  = ITTSSH.SSH_BST_CD)"
        STRUPDATE = STRUPDATE & STRCRLF & "     AND (ITTDSH.DSH_MSE_CD  = ITTSSH.SSH_MSE_CD)"
        STRUPDATE = STRUPDATE & STRCRLF & "     AND (ITTDSH.DSH_TRI_CD  = ITTSSH.SSH_TRI_CD)"
        STRUPDATE = STRUPDATE & STRCRLF & "     AND (ITTDSH.DSH_SEI_CD  = ITTSSH.SSH_SEI_CD)"
        STRUPDATE = STRUPDATE & STRCRLF & "     AND (ITTDSH.DSH_NOU_DT  = ITTSSH.SSH_NOU_DT)"
        STRUPDATE = STRUPDATE & STRCRLF & "     AND (ITTDSH.DSH_DEN_NO  = ITTSSH.SSH_DEN_NO)"
        STRUPDATE = STRUPDATE & STRCRLF & "     AND (ITTDSH.DSH_REN_NO  = ITTSSH.SSH_REN_NO))"
        ' ITTKSH is joined on seven keys without REN_NO, so ITTSSH rows that differ only in REN_NO
        ' all take their values from the same ITTKSH row.
        STRUPDATE = STRUPDATE & STRCRLF & " INNER JOIN ITTKSH "
        STRUPDATE = STRUPDATE & STRCRLF & "     ON  (ITTKSH.KSH_SYA_CD  = ITTSSH.SSH_SYA_CD)"
        STRUPDATE = STRUPDATE & STRCRLF & "     AND (ITTKSH.KSH_BST_CD  = ITTSSH.SSH_BST_CD)"
        STRUPDATE = STRUPDATE & STRCRLF & "     AND (ITTKSH.KSH_MSE_CD  = ITTSSH.SSH_MSE_CD)"
        STRUPDATE = STRUPDATE & STRCRLF & "     AND (ITTKSH.KSH_TRI_CD  = ITTSSH.SSH_TRI_CD)"
        STRUPDATE = STRUPDATE & STRCRLF & "     AND (ITTKSH.KSH_NOU_DT  = ITTSSH.SSH_NOU_DT)"
        STRUPDATE = STRUPDATE & STRCRLF & "     AND (ITTKSH.KSH_SEI_CD  = ITTSSH.SSH_SEI_CD)"
        STRUPDATE = STRUPDATE & STRCRLF & "     AND (ITTKSH.KSH_DEN_NO  = ITTSSH.SSH_DEN_NO)"
        STRUPDATE = STRUPDATE & STRCRLF & " SET "                                         'N20120518
        ' Every value written below comes from ITTKSH, except the last two, which are the update
        ' time and a constant.
        STRUPDATE = STRUPDATE & STRCRLF & " ITTSSH.SSH_SHT_DT    = ITTKSH.KSH_HAT_DT"           'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SJU_DT    = ITTKSH.KSH_JUR_DT"           'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_STO_KBN   = ITTKSH.KSH_TOK_KBN"          'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SKI_CD    = ITTKSH.KSH_KIK_CD"           'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SMSG      = ITTKSH.KSH_MSG"              'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SKD_NO    = ITTKSH.KSH_KDN_NO"           'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_STE_KBN   = ITTKSH.KSH_TEI_KBN"          'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SND_KBN   = ITTKSH.KSH_NDN_KBN"          'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SRO_KBN   = ITTKSH.KSH_ROT_KBN"          'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SNS_MSG   = ITTKSH.KSH_NSK_MSG"          'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SSI_DT    = ITTKSH.KSH_SIM_DT"           'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SNG_GOU   = ITTKSH.KSH_NGK_GOU"          'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SSI_KANA  = ITTKSH.KSH_SEI_KANA"         'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SSI_NM    = ITTKSH.KSH_SEI_NM"           'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SSE_KANA  = ITTKSH.KSH_MSE_KANA"         'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SSE_NM    = ITTKSH.KSH_MSE_NM"           'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SSI_CD    = ITTKSH.KSH_HSI_CD"           'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SNS_CD    = ITTKSH.KSH_NNS_CD"           'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SNS_KANA  = ITTKSH.KSH_NOS_KANA"         'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SNS_NM    = ITTKSH.KSH_NOS_NM"           'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SJN_DT    = ITTKSH.KSH_ADD_DT"           'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SHO_KBN   = KSH_FIL_CHR1 "              'N20120518
        ' The fill columns receive KSH_REN_NO and KSH_NOU_DT.
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_FIL_CHR1   = ITTKSH.KSH_REN_NO"          'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_FIL_NUM1   = ITTKSH.KSH_NOU_DT"          'N20120518
        ' This stamp is what LP_UpdJYO_KBN later matches on, to the second, so both statements
        ' must be built with the same p_STRUpdateTime.
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_SHS_DT    = '" & p_STRUpdateTime & "'"   'N20120518
        ' SSH_JYO_FLG is reset here; SSH_JYO_KBN is a different column, set separately by
        ' LP_UpdJYO_KBN.
        STRUPDATE = STRUPDATE & STRCRLF & ",ITTSSH.SSH_JYO_FLG   = '0'"                          'N20120518

        '条件句
        STRUPDATE = STRUPDATE & STRCRLF & "WHERE ITTDSH.DSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'"                   'N20120518
        ' The company key above comes from the global chain code rather than drTemp's SSH_SYA_CD.
        ' The remaining keys come from drTemp through LPstrEditSQL, with NOU_DT alone passed False
        ' as the second argument.
        STRUPDATE = STRUPDATE & STRCRLF & "AND   ITTDSH.DSH_TRI_CD = " & LPstrEditSQL(drTemp("SSH_TRI_CD"), True, False, "")       'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & "AND   ITTDSH.DSH_BST_CD = " & LPstrEditSQL(drTemp("SSH_BST_CD"), True, False, "")       'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & "AND   ITTDSH.DSH_MSE_CD = " & LPstrEditSQL(drTemp("SSH_MSE_CD"), True, False, "")       'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & "AND   ITTDSH.DSH_SEI_CD = " & LPstrEditSQL(drTemp("SSH_SEI_CD"), True, False, "")       'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & "AND   ITTDSH.DSH_NOU_DT = " & LPstrEditSQL(drTemp("SSH_NOU_DT"), False, False, "")      'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & "AND   ITTDSH.DSH_DEN_NO = " & LPstrEditSQL(drTemp("SSH_DEN_NO"), True, False, "")       'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & "AND   ITTDSH.DSH_REN_NO = " & LPstrEditSQL(drTemp("SSH_REN_NO"), True, False, "")       'N20120518
        ' Only ITTDSH rows that have DSH_SHK_DT set, have no DSH_SHS_DT yet and are not deleted
        ' qualify. After UpdateStatus stamps DSH_SHS_DT, running this statement again for the same
        ' key updates nothing.
        STRUPDATE = STRUPDATE & STRCRLF & "AND   ITTDSH.DSH_SHK_DT IS NOT NULL"                   'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & "AND   ITTDSH.DSH_SHS_DT IS NULL"                       'N20120518
        STRUPDATE = STRUPDATE & STRCRLF & "AND   ITTDSH.DSH_DEL_F = 0"                            'N20120518

        ' Only the text is returned; nothing is executed here.
        Return STRUPDATE

    End Function
#End Region

#Region "StatusUpDate入荷伝票ファイルの返品仕入欄に値を設定する"  '2012/06/19 ADD
    ''' <summary>
    ''' Marks the ITTDSH row for drTemp's key as taken in, setting DSH_SHS_DT and DSH_UPD_DT to
    ''' p_STRUpdateTime and DSH_UPD_KBN to 2. Unlike the other two statements, the company key comes
    ''' from drTemp's SSH_SYA_CD. CStr on a DBNull key column throws, so every key must be present.
    ''' </summary>
    Private Function UpdateStatus(ByRef drTemp As DataRow) As String
        Dim STRSQL As String

        STRSQL = ""
        STRSQL = STRSQL & "UPDATE ITTDSH SET " & vbCrLf
        STRSQL = STRSQL & "  DSH_SHS_DT  = '" & Me.p_STRUpdateTime & "' " & vbCrLf
        STRSQL = STRSQL & " ,DSH_UPD_DT  = '" & Me.p_STRUpdateTime & "' " & vbCrLf
        STRSQL = STRSQL & " ,DSH_UPD_KBN = 2 " & vbCrLf
        STRSQL = STRSQL & "WHERE DSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(drTemp("SSH_SYA_CD"))) & "'" & vbCrLf
        STRSQL = STRSQL & "  AND DSH_BST_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(drTemp("SSH_BST_CD"))) & "'" & vbCrLf
        STRSQL = STRSQL & "  AND DSH_MSE_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(drTemp("SSH_MSE_CD"))) & "'" & vbCrLf
        STRSQL = STRSQL & "  AND DSH_SEI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(drTemp("SSH_SEI_CD"))) & "'" & vbCrLf
        STRSQL = STRSQL & "  AND DSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(drTemp("SSH_TRI_CD"))) & "'" & vbCrLf
        ' NOU_DT is compared as a number, so it is written without quotes through LPstrNumSQL.
        STRSQL = STRSQL & "  AND DSH_NOU_DT =  " & LPstrNumSQL(drTemp("SSH_NOU_DT")) & vbCrLf
        STRSQL = STRSQL & "  AND DSH_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(drTemp("SSH_DEN_NO"))) & "'" & vbCrLf
        STRSQL = STRSQL & "  AND DSH_REN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(drTemp("SSH_REN_NO"))) & "'" & vbCrLf

        Return STRSQL
    End Function

    ''' <summary>
    ''' Converting through Decimal with the invariant culture keeps '.' as the separator whatever
    ''' the thread culture is, so 12.5 becomes "12.5" even where the local culture writes a comma.
    ''' DBNull or non-numeric text makes CDec throw.
    ''' </summary>
    Private Function LPstrNumSQL(ByVal value As Object) As String
        Return CDec(value).ToString(CultureInfo.InvariantCulture)
    End Function
#End Region

#Region "TELL_HENHIN('JYO_KBN')更新SQL"
    '''=========================================================================
    '''<summary>TELL_HENHIN('JYO_KBN')更新SQL</summary>
    Public Function LP_UpdJYO_KBN(ByRef drTemp As DataRow) As String

        Dim STRCRLF As String
        Dim STRJYO_KBN As String
        STRCRLF = vbCrLf
        STRJYO_KBN = ""
        ' Sets SSH_JYO_KBN to '1' on the ITTSSH row with drTemp's key, but only if it is not
        ' deleted and its SSH_SHS_DT equals p_STRUpdateTime, that is, rows stamped by
        ' LPstrSQLSSHUpd4 with this same time. With Option Strict Off, the Object values from
        ' drTemp are passed to ReSNGL without conversion.
        STRJYO_KBN = STRJYO_KBN & "UPDATE ITTSSH SET "
        STRJYO_KBN = STRJYO_KBN & " SSH_JYO_KBN = '1'"
        ' As in LPstrSQLSSHUpd4, the company key is the chain code, not drTemp's SSH_SYA_CD.
        STRJYO_KBN = STRJYO_KBN & " WHERE SSH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "' " & STRCRLF
        STRJYO_KBN = STRJYO_KBN & " AND   SSH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drTemp("SSH_TRI_CD")) & "'" & STRCRLF
        STRJYO_KBN = STRJYO_KBN & " AND   SSH_BST_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drTemp("SSH_BST_CD")) & "' " & STRCRLF
        STRJYO_KBN = STRJYO_KBN & " AND   SSH_MSE_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drTemp("SSH_MSE_CD")) & "'" & STRCRLF
        STRJYO_KBN = STRJYO_KBN & " AND   SSH_SEI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(drTemp("SSH_SEI_CD")) & "'" & STRCRLF
        STRJYO_KBN = STRJYO_KBN & " AND   SSH_NOU_DT =  " & LPstrNumSQL(drTemp("SSH_NOU_DT")) & STRCRLF
        STRJYO_KBN = STRJYO_KBN & " AND   SSH_DEN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(drTemp("SSH_DEN_NO")) & "'" & STRCRLF
        STRJYO_KBN = STRJYO_KBN & " AND   SSH_REN_NO = '" & ITZ99Z.p_ITZ09A.ReSNGL(drTemp("SSH_REN_NO")) & "'" & STRCRLF
        ' Both sides are compared as text in year/month/day hour:minute:second form, so fractional
        ' seconds play no part. On the .NET side, MM and HH pick month and 24-hour clock. CDate
        ' throws if p_STRUpdateTime cannot be parsed as a date.
        STRJYO_KBN = STRJYO_KBN & " AND   FORMAT(SSH_SHS_DT,'yyyy/mm/dd hh:mm:ss') = '" & Format(CDate(p_STRUpdateTime), "yyyy/MM/dd HH:mm:ss") & "'" & vbCrLf
        STRJYO_KBN = STRJYO_KBN & " AND   SSH_DEL_F = 0 " & STRCRLF

        ' Like the others, this returns the statement text only.
        Return STRJYO_KBN

    End Function
#End Region

End Class
