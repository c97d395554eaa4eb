' Builds one SQL UPDATE statement for a single ITTKSH row from the values in a DataRow and returns
' it as text without running it. Each row value is turned into SQL text by LPstrEditSQL. The CMH
' number and the update time come from the class members p_intCMHNO and p_STRUpdateTime, which
' must be set before the call. Which columns are filled from the row depends on the chain code
' held in ITZ99Z.p_strChainCD, and eight key columns of the same row pick the target row in the
' WHERE clause.
Option Strict Off
Option Explicit On
Imports ITBP.ComFunc
Imports System.Math
Partial Public Class ClsITI013

#Region "SQLÆ¦¬­µÊÝè"
    ''' <summary>
    ''' SQLÆ¦¬­µÊÝèÝè
    ''' </summary>
    ''' <param name="drUpdated">ÒW³êÊ</param>
    ''' <returns>SQL¶</returns>
    Private Function LPstrSQLKSHUpd(ByRef drUpdated As DataRow) As String

        ' Every clause goes on its own line after this separator, which only lays out the
        ' statement text because SQL treats the line break as whitespace. With p_intCMHNO = 5 the
        ' statement starts "UPDATE ITTKSH SET", then a line break, then " KSH_CMH_NO   = 5".
        Dim strCom As String = ControlChars.NewLine

        LPstrSQLKSHUpd = ""

        LPstrSQLKSHUpd = "UPDATE ITTKSH SET "
        ' Only this first assignment has no leading comma, and every later one starts with a
        ' comma, so adding a column in front of this line means moving the comma. This value comes
        ' from the class field, not from drUpdated.
        LPstrSQLKSHUpd &= strCom & " KSH_CMH_NO   = " & p_intCMHNO.ToString                   'ISID 
        ' Each row value passes through LPstrEditSQL with flags that vary by column. If a named
        ' column is missing from drUpdated, Item throws before any text is returned.
        LPstrSQLKSHUpd &= strCom & ",KSH_DAT_KBN  = " & LPstrEditSQL(drUpdated.Item("KSH_DAT_KBN"), True, False, "")               'f[^æª 
        LPstrSQLKSHUpd &= strCom & ",KSH_SOU_CD   = " & LPstrEditSQL(drUpdated.Item("KSH_SOU_CD"), True, False, "")                'M³R[h 
        LPstrSQLKSHUpd &= strCom & ",KSH_GYO_MSG  = " & LPstrEditSQL(drUpdated.Item("KSH_GYO_MSG"), True, False, "")               '[U[sbZ[W 
        LPstrSQLKSHUpd &= strCom & ",KSH_DAT_DT   = " & LPstrEditSQL(drUpdated.Item("KSH_DAT_DT"), False, False, "")                'f[^ì¬ú 
        LPstrSQLKSHUpd &= strCom & ",KSH_HAT_DT   = " & LPstrEditSQL(drUpdated.Item("KSH_HAT_DT"), False, False, "")                'MÓעút 
        LPstrSQLKSHUpd &= strCom & ",KSH_JUR_DT   = " & LPstrEditSQL(drUpdated.Item("KSH_JUR_DT"), False, False, "")                'üMú 
        LPstrSQLKSHUpd &= strCom & ",KSH_TOK_KBN  = " & LPstrEditSQL(drUpdated.Item("KSH_TOK_KBN"), True, False, "")               'ÁêæªR[h 
        LPstrSQLKSHUpd &= strCom & ",KSH_KIK_CD   = " & LPstrEditSQL(drUpdated.Item("KSH_KIK_CD"), True, False, "")                '@킳R[h 
        LPstrSQLKSHUpd &= strCom & ",KSH_MSG      = " & LPstrEditSQL(drUpdated.Item("KSH_MSG"), True, False, "")                    '[UEbZ[W 
        LPstrSQLKSHUpd &= strCom & ",KSH_KDN_NO   = " & LPstrEditSQL(drUpdated.Item("KSH_KDN_NO"), True, False, "")                '`[ 
        LPstrSQLKSHUpd &= strCom & ",KSH_TEI_KBN  = " & LPstrEditSQL(drUpdated.Item("KSH_TEI_KBN"), True, False, "")               'ï{RZn 
        LPstrSQLKSHUpd &= strCom & ",KSH_NDN_KBN  = " & LPstrEditSQL(drUpdated.Item("KSH_NDN_KBN"), True, False, "")               'Rg¯̺Þª 
        LPstrSQLKSHUpd &= strCom & ",KSH_ROT_KBN  = " & LPstrEditSQL(drUpdated.Item("KSH_ROT_KBN"), True, False, "")               '¤ÚàYÏ[S 
        LPstrSQLKSHUpd &= strCom & ",KSH_NSK_MSG  = " & LPstrEditSQL(drUpdated.Item("KSH_NSK_MSG"), True, False, "")               'æ(±æGñ)bZ[W 
        LPstrSQLKSHUpd &= strCom & ",KSH_SIM_DT   = " & LPstrEditSQL(drUpdated.Item("KSH_SIM_DT"), False, False, "")                '}|ú 
        LPstrSQLKSHUpd &= strCom & ",KSH_JCK_CD   = " & LPstrEditSQL(drUpdated.Item("KSH_JCK_CD"), True, False, "")                'ó{ÒÔ[h 
        LPstrSQLKSHUpd &= strCom & ",KSH_JKN_KANA = " & LPstrEditSQL(drUpdated.Item("KSH_JKN_KANA"), True, False, "")              'ól¼/Ji¼Þ 
        LPstrSQLKSHUpd &= strCom & ",KSH_JKN_NM   = " & LPstrEditSQL(drUpdated.Item("KSH_JKN_NM"), True, False, "")                'ól¼/Ji¼¿ 
        LPstrSQLKSHUpd &= strCom & ",KSH_NTS_CD   = " & LPstrEditSQL(drUpdated.Item("KSH_NTS_CD"), True, False, "")                '»R[h 
        ' This is the only column that passes True as the third argument to LPstrEditSQL.
        LPstrSQLKSHUpd &= strCom & ",KSH_NGK_GOU  = " & LPstrEditSQL(drUpdated.Item("KSH_NGK_GOU"), False, True, "")               'àz 
        LPstrSQLKSHUpd &= strCom & ",KSH_SYA_NM   = " & LPstrEditSQL(drUpdated.Item("KSH_SYA_NM"), True, False, "")                'ÔèÔ 
        LPstrSQLKSHUpd &= strCom & ",KSH_SEI_KANA = " & LPstrEditSQL(drUpdated.Item("KSH_SEI_KANA"), True, False, "")              '¼Þ 
        LPstrSQLKSHUpd &= strCom & ",KSH_SEI_NM   = " & LPstrEditSQL(drUpdated.Item("KSH_SEI_NM"), True, False, "")                '¼¿ 
        LPstrSQLKSHUpd &= strCom & ",KSH_MSE_KANA = " & LPstrEditSQL(drUpdated.Item("KSH_MSE_KANA"), True, False, "")              'mÀ¼/¼Þ 
        LPstrSQLKSHUpd &= strCom & ",KSH_MSE_NM   = " & LPstrEditSQL(drUpdated.Item("KSH_MSE_NM"), True, False, "")                'mÀ¼/¼¿ 
        LPstrSQLKSHUpd &= strCom & ",KSH_HSI_CD   = " & LPstrEditSQL(drUpdated.Item("KSH_HSI_CD"), True, False, "")                'Ê¼R[h 
        LPstrSQLKSHUpd &= strCom & ",KSH_NNS_CD   = " & LPstrEditSQL(drUpdated.Item("KSH_NNS_CD"), True, False, "")                'ÜB¯(@ìÒÚ­)Ôü 
        LPstrSQLKSHUpd &= strCom & ",KSH_NOS_KANA = " & LPstrEditSQL(drUpdated.Item("KSH_NOS_KANA"), True, False, "")              'àÊ³Ü¼Þ 
        LPstrSQLKSHUpd &= strCom & ",KSH_NOS_NM   = " & LPstrEditSQL(drUpdated.Item("KSH_NOS_NM"), True, False, "")                '¦æ¼ 
        LPstrSQLKSHUpd &= strCom & ",KSH_FIL_CHR2 = " & LPstrEditSQL(drUpdated.Item("KSH_FIL_CHR2"), True, False, "")              'tBÙðèÏR[_2 
        LPstrSQLKSHUpd &= strCom & ",KSH_FIL_CHR3 = " & LPstrEditSQL(drUpdated.Item("KSH_FIL_CHR3"), True, False, "")              'tBÙðèÏR[_3 
        LPstrSQLKSHUpd &= strCom & ",KSH_FIL_CHR4 = " & LPstrEditSQL(drUpdated.Item("KSH_FIL_CHR4"), True, False, "")              'tBÙðèÏR[_4 
        ' The chain code is compared with the text form of a fixed number. Only on a match are
        ' FIL_CHR5 and FIL_NUM1 to FIL_NUM4 taken from the row.
        If ITZ99Z.p_strChainCD = CStr(4902220000005) Then
            LPstrSQLKSHUpd &= strCom & ",KSH_FIL_CHR5 = " & LPstrEditSQL(drUpdated.Item("KSH_FIL_CHR5"), True, False, "")              'tBÙðèÏR[_5 
            LPstrSQLKSHUpd &= strCom & ",KSH_FIL_NUM1 = " & LPstrEditSQL(drUpdated.Item("KSH_FIL_NUM1"), False, False, "")              'tBÙðèÏó¼R[h 
            LPstrSQLKSHUpd &= strCom & ",KSH_FIL_NUM2 = " & LPstrEditSQL(drUpdated.Item("KSH_FIL_NUM2"), False, False, "")              'tBÙðèÏÒ¼R[h 
            LPstrSQLKSHUpd &= strCom & ",KSH_FIL_NUM3 = " & LPstrEditSQL(drUpdated.Item("KSH_FIL_NUM3"), False, False, "")              'tBÙðèÏ»R[h 
            LPstrSQLKSHUpd &= strCom & ",KSH_FIL_NUM4 = " & LPstrEditSQL(drUpdated.Item("KSH_FIL_NUM4"), False, False, "")              'tBÙðèÏ±R[_4
        Else
            ' For any other chain code the row's values for these five columns are ignored. The
            ' character column gets an empty quoted literal, and the four numeric columns are
            ' written as 0.
            LPstrSQLKSHUpd &= strCom & ",KSH_FIL_CHR5 = " & "'" & "'"              'tBÙðèÏR[_5 
            LPstrSQLKSHUpd &= strCom & ",KSH_FIL_NUM1 = " & 0           'tBÙðèÏó¼R[h 
            LPstrSQLKSHUpd &= strCom & ",KSH_FIL_NUM2 = " & 0           'tBÙðèÏÒ¼R[h 
            LPstrSQLKSHUpd &= strCom & ",KSH_FIL_NUM3 = " & 0           'tBÙðèÏ»R[h 
            LPstrSQLKSHUpd &= strCom & ",KSH_FIL_NUM4 = " & 0           'tBÙðèÏ±R[_4
        End If
        ' FIL_NUM5 is written as 0 in both branches, so the row's value for it is never used here.
        LPstrSQLKSHUpd &= strCom & ",KSH_FIL_NUM5 = " & 0           'tBÙðèÏ±R[_5
        ' The update flag, the deletion flag and the update time are set by this method and not by
        ' drUpdated, so every update built here also sets KSH_DEL_F to 0.
        LPstrSQLKSHUpd &= strCom & ",KSH_UPD_KBN  = " & 2                                                        '  XVæª 
        ' p_STRUpdateTime is wrapped in single quotes exactly as given, so it must already be text
        ' in a form the database accepts for this column.
        LPstrSQLKSHUpd &= strCom & ",KSH_UPD_DT   = " & "'" & p_STRUpdateTime & "'"                              '  ÅIXVú » UPD STRÊ
        LPstrSQLKSHUpd &= strCom & ",KSH_DEL_F    = " & 0                                                        '  íO 


        ' None of the eight key columns appears in the SET list, so the update never changes which
        ' row it matches. A key that matches no row in the table updates nothing, and this method
        ' makes no check for that.
        LPstrSQLKSHUpd &= strCom & " WHERE KSH_SYA_CD   = " & LPstrEditSQL(drUpdated.Item("KSH_SYA_CD"), True, False, "")         'Ô´Ý\À°³R[h 
        LPstrSQLKSHUpd &= strCom & " AND   KSH_BST_CD   = " & LPstrEditSQL(drUpdated.Item("KSH_BST_CD"), True, False, "")         '¸Þöü\À°³R[h 
        LPstrSQLKSHUpd &= strCom & " AND   KSH_MSE_CD   = " & LPstrEditSQL(drUpdated.Item("KSH_MSE_CD"), True, False, "")         '¼À¼Þ 
        LPstrSQLKSHUpd &= strCom & " AND   KSH_TRI_CD   = " & LPstrEditSQL(drUpdated.Item("KSH_TRI_CD"), True, False, "")         'ïæ¼Þ 
        LPstrSQLKSHUpd &= strCom & " AND   KSH_SEI_CD   = " & LPstrEditSQL(drUpdated.Item("KSH_SEI_CD"), True, False, "")         'Â½Æ¼Þ 
        LPstrSQLKSHUpd &= strCom & " AND   KSH_NOU_DT   = " & LPstrEditSQL(drUpdated.Item("KSH_NOU_DT"), False, False, "")         'ú 
        LPstrSQLKSHUpd &= strCom & " AND   KSH_DEN_NO   = " & LPstrEditSQL(drUpdated.Item("KSH_DEN_NO"), True, False, "")         '`[No 
        ' The last condition ends the statement with no terminator. The function returns the text
        ' built up in its own name.
        LPstrSQLKSHUpd &= strCom & " AND   KSH_REN_NO   = " & LPstrEditSQL(drUpdated.Item("KSH_REN_NO"), True, False, "")         'æû of ïæ¼Þ]Â½Æ¼Þ ú `[No 

    End Function
#End Region

End Class
