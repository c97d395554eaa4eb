' Builds the text of one INSERT statement for table ITTDNM from two DataRows and returns it
' without running it. Values for the DNH_ columns are read from drH and values for the DNM_
' columns from drUpdated, each passed through LPstrEditSQL before it is appended, while a few
' columns get fixed literals or fields of this class. When ITZ99Z.p_intChainMod is 3, some drH
' codes are cut to their rightmost characters and DNM_FIL_NUM2 is set to 0. The column list and
' the VALUES list are built separately, so they must keep the same order and the same count.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA016

    '¦ª¦ª¦ª¦« <2009.08.20> ADD START ¦«¦ª¦ª¦ª
    '¦ª¦ª¦ª¦« <2009.08.20> ADD END   ¦«¦ª¦ª¦ª

#Region "ITTDNM - ñv}X^o^pSQLptB"
    '
    '    @\¾F
    '
    '    INSERT¶ì¬
    '    
    Private Function LPstrSQLDNMIns(ByRef drH As DataRow, ByRef drUpdated As DataRow) As String
        ' Both rows are passed ByRef but are only read here; the SQL text is the method's only
        ' output.
        Dim strSQL As String
        ' PRE1 puts each column name and value on its own line, which changes only the layout of
        ' the SQL text, not its meaning.
        Dim PRE1 As String = vbNewLine
        ' ds_dblWork holds each derived value in turn (the package count, then each amount), so it
        ' is recomputed before every use.
        Dim ds_dblWork As Double
        ' ds_iDNM_IRISU holds the parsed DNM_IRISU value and serves as the divisor for the package
        ' counts.
        Dim ds_iDNM_IRISU As Double

        'INSERT¶ì¬®
        strSQL = "INSERT INTO ITTDNM("
        ' Each column listed here matches the value in the same position after VALUES; adding,
        ' removing or moving a column without the same change below puts values into the wrong
        ' columns.
        strSQL = strSQL & PRE1 & " DNM_SYA_CD"                      'YONÔ
        strSQL = strSQL & PRE1 & ",DNM_BST_CD"                      'å`ÔZbg
        strSQL = strSQL & PRE1 & ",DNM_GRP_CD"                      'Ô=[üÔ
        strSQL = strSQL & PRE1 & ",DNM_MSE_CD"                      'ô\}ÔºCh
        strSQL = strSQL & PRE1 & ",DNM_TRI_CD"                      'æøæÔ
        strSQL = strSQL & PRE1 & ",DNM_NOU_DT"                      '[üú
        strSQL = strSQL & PRE1 & ",DNM_DEN_NO"                      'Å`®³`®
        strSQL = strSQL & PRE1 & ",DNM_DEN_EDA"                     'Å`&lt;æûÔ
        strSQL = strSQL & PRE1 & ",DNM_GYO_NO"                      'sÔ
        strSQL = strSQL & PRE1 & ",DNM_CMH_NO"                      'ÛíàÔ
        strSQL = strSQL & PRE1 & ",DNM_DAT_KBN"                     'f[^æª
        strSQL = strSQL & PRE1 & ",DNM_JAN_CD"                      'i`í¬cmb
        strSQL = strSQL & PRE1 & ",DNM_SHO_CD"                      'ÊiR[h
        strSQL = strSQL & PRE1 & ",DNM_HSH_CD"                      'i¬ÔºRÛÍp
        strSQL = strSQL & PRE1 & ",DNM_SHO_NM"                      'ÊiM¼
        strSQL = strSQL & PRE1 & ",DNM_SHO_KKK"                     'ÊiKi
        strSQL = strSQL & PRE1 & ",DNM_SHO_IRO"                     'ÊiFR[h
        strSQL = strSQL & PRE1 & ",DNM_SHO_SIZ"                     'ÊiTCY
        strSQL = strSQL & PRE1 & ",DNM_IRISU"                       'üà
        strSQL = strSQL & PRE1 & ",DNM_HTN_SU"                      'T
        strSQL = strSQL & PRE1 & ",DNM_TANI"                        'P¿
        strSQL = strSQL & PRE1 & ",DNM_SU"                          'Ê
        strSQL = strSQL & PRE1 & ",DNM_GEN_TAN"                     'P¿
        strSQL = strSQL & PRE1 & ",DNM_BAI_TAN"                     'P¿
        strSQL = strSQL & PRE1 & ",DNM_OPT_TAN"                     'P¿
        strSQL = strSQL & PRE1 & ",DNM_GEN_GAK"                     'àz
        strSQL = strSQL & PRE1 & ",DNM_BAI_GAK"                     'àz
        strSQL = strSQL & PRE1 & ",DNM_TEI_SU"                      'Ë¸¾¯Ê
        strSQL = strSQL & PRE1 & ",DNM_TEI_HTN"                     'Ë¸¾¯T
        strSQL = strSQL & PRE1 & ",DNM_TEI_GEN"                     'Ë¸¾¯P¿
        strSQL = strSQL & PRE1 & ",DNM_TEI_BAI"                     'Ë¸¾¯P¿
        strSQL = strSQL & PRE1 & ",DNM_TEI_OPT"                     'Ë¸¾¯P¿
        strSQL = strSQL & PRE1 & ",DNM_TEI_GNK"                     'Ë¸¾¯àz
        strSQL = strSQL & PRE1 & ",DNM_TEI_BIK"                     'Ë¸¾¯àz
        strSQL = strSQL & PRE1 & ",DNM_KPN_RYU"                     'hç¬
        strSQL = strSQL & PRE1 & ",DNM_FIL_CHR1"                    'tCº¶ñPi³®p}èæpjCV
        strSQL = strSQL & PRE1 & ",DNM_FIL_CHR2"                    '\ªÙ½¡¿ÒaC
        strSQL = strSQL & PRE1 & ",DNM_FIL_CHR3"                    'tCº¶ñRC
        strSQL = strSQL & PRE1 & ",DNM_FIL_CHR4"                    'tCº¶ñSC
        strSQL = strSQL & PRE1 & ",DNM_FIL_CHR5"                    'tCº¶ñTC
        strSQL = strSQL & PRE1 & ",DNM_FIL_NUM1"                    'tCº lP@
        strSQL = strSQL & PRE1 & ",DNM_FIL_NUM2"
        strSQL = strSQL & PRE1 & ",DNM_FIL_NUM3"
        strSQL = strSQL & PRE1 & ",DNM_FIL_NUM4"
        strSQL = strSQL & PRE1 & ",DNM_FIL_NUM5"
        strSQL = strSQL & PRE1 & ",DNM_JTS_DT"
        strSQL = strSQL & PRE1 & ",DNM_ADD_KBN"
        strSQL = strSQL & PRE1 & ",DNM_ADD_DT"
        strSQL = strSQL & PRE1 & ",DNM_UPD_KBN"
        strSQL = strSQL & PRE1 & ",DNM_UPD_DT"
        strSQL = strSQL & PRE1 & ",DNM_DEL_F"
        strSQL = strSQL & PRE1 & ") VALUES ("

        ' The first values come from drH, so every row built with the same drH shares them.
        strSQL = strSQL & PRE1 & "  " & LPstrEditSQL(drH("DNH_SYA_CD"), True, False, "")
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drH("DNH_BST_CD"), True, False, "")
        '▲▲▲▲│<2009.08.20>│ADD START│▲▲▲▲
        If ITZ99Z.p_intChainMod = 3 Then
            ' With p_intChainMod equal to 3, only the last three characters are kept, e.g. "00123"
            ' becomes "123"; Right returns the whole string when it is shorter. The column must
            ' not hold DBNull here, because CStr cannot convert it.
            strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(Right(CStr(drH("DNH_GRP_CD")), 3), True, False, "")
        Else
            strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drH("DNH_GRP_CD"), True, False, "")
        End If
        If ITZ99Z.p_intChainMod = 3 Then
            strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(Right(CStr(drH("DNH_MSE_CD")), 3), True, False, "")
        Else
            strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drH("DNH_MSE_CD"), True, False, "")
        End If
        '▲▲▲▲│<2009.08.20>│ADD  END │▲▲▲▲
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drH("DNH_TRI_CD"), True, False, "")
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drH("DNH_NOU_DT"), False, False, "")
        '▲▲▲▲│<2009.08.20>│ADD START│▲▲▲▲
        If ITZ99Z.p_intChainMod = 3 Then
            ' The same trimming keeps the last seven characters of DNH_DEN_NO when p_intChainMod
            ' is 3.
            strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(Right(CStr(drH("DNH_DEN_NO")), 7), True, False, "")
        Else
            strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drH("DNH_DEN_NO"), True, False, "")
        End If
        '▲▲▲▲│<2009.08.20>│ADD  END │▲▲▲▲
        strSQL = strSQL & PRE1 & ", 0"
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_GYO_NO"), True, False, "")
        ' DNM_CMH_NO takes p_intCMHNO as plain number text, without going through LPstrEditSQL.
        strSQL = strSQL & PRE1 & ", " & Me.p_intCMHNO.ToString
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_DAT_KBN"), True, False, "")
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_JAN_CD"), True, False, "")
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_SHO_CD"), True, False, "")
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_HSH_CD"), True, False, "")
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_SHO_NM"), True, False, "")
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_SHO_KKK"), True, False, "")
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_SHO_IRO"), True, False, "")
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_SHO_SIZ"), True, False, "")
        ' DNM_IRISU is the only value here passed with "1" as the fourth argument.
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_IRISU"), False, True, "1")
        ' Val reads the leading number from the returned text, so text that does not start with a
        ' number parses as 0.
        ds_iDNM_IRISU = Val(LPstrEditSQL(drUpdated("DNM_IRISU"), False, True, "1"))
        ' The zero test avoids division by zero, e.g. DNM_SU 24 and DNM_IRISU 6 give 4, while
        ' DNM_IRISU 0 divides by 1 and gives 24.
        ds_dblWork = Val(LPstrEditSQL(drUpdated("DNM_SU"), False, True, "")) / IIf(ds_iDNM_IRISU = 0, 1, ds_iDNM_IRISU)
        ' The quotient just computed is passed as the fourth argument for DNM_HTN_SU.
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_HTN_SU"), False, True, ds_dblWork.ToString)
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_TANI"), True, False, "")
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_SU"), False, True, "")
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_GEN_TAN"), False, True, "")
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_BAI_TAN"), False, True, "")
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_OPT_TAN"), False, True, "")
        ' A quantity of 24 and a DNM_GEN_TAN of 150 give 3600, which is passed as the fourth
        ' argument for DNM_GEN_GAK.
        ds_dblWork = Val(LPstrEditSQL(drUpdated("DNM_SU"), False, True, "")) * Val(LPstrEditSQL(drUpdated("DNM_GEN_TAN"), False, True, ""))
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_GEN_GAK"), False, True, CStr(ds_dblWork))
        ' The same product is built with DNM_BAI_TAN for DNM_BAI_GAK.
        ds_dblWork = Val(LPstrEditSQL(drUpdated("DNM_SU"), False, True, "")) * Val(LPstrEditSQL(drUpdated("DNM_BAI_TAN"), False, True, ""))
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_BAI_GAK"), False, True, CStr(ds_dblWork))
        ' The DNM_TEI_ columns take the same source fields, with the same calculations, as the
        ' quantity, price and amount columns above, so both groups start out equal.
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_SU"), False, True, "")                  'Ë¸¾¯Ê
        ' The division is repeated because ds_dblWork was overwritten by the amount calculations.
        ds_dblWork = Val(LPstrEditSQL(drUpdated("DNM_SU"), False, True, "")) / IIf(ds_iDNM_IRISU = 0, 1, ds_iDNM_IRISU)
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_HTN_SU"), False, True, ds_dblWork.ToString)   'Ë¸¾¯T
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_GEN_TAN"), False, True, "")             'Ë¸¾¯P¿
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_BAI_TAN"), False, True, "")             'Ë¸¾¯P¿
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_OPT_TAN"), False, True, "")             'Ë¸¾¯P¿
        ds_dblWork = Val(LPstrEditSQL(drUpdated("DNM_SU"), False, True, "")) * Val(LPstrEditSQL(drUpdated("DNM_GEN_TAN"), False, True, ""))
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_GEN_GAK"), False, True, CStr(ds_dblWork))  'Ë¸¾¯@àz
        ds_dblWork = Val(LPstrEditSQL(drUpdated("DNM_SU"), False, True, "")) * Val(LPstrEditSQL(drUpdated("DNM_BAI_TAN"), False, True, ""))
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_BAI_GAK"), False, True, CStr(ds_dblWork))  'Ë¸¾¯@àz
        ' DNM_KPN_RYU is always inserted as NULL.
        strSQL = strSQL & PRE1 & ", NULL"                                                               'hç¬
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR1"), True, False, "")
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR2"), True, False, "")
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR3"), True, False, "")
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR4"), True, False, "")
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR5"), True, False, "")
        ' DNM_FIL_NUM1 and the other numeric filler columns are passed with both flags False,
        ' unlike the quantity and price columns.
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM1"), False, False, "")
        '▲▲▲▲│<2009.08.20>│ADD START│▲▲▲▲
        If ITZ99Z.p_intChainMod = 3 Then
            ' With p_intChainMod equal to 3, DNM_FIL_NUM2 is written as 0 and the value in
            ' drUpdated is ignored.
            strSQL = strSQL & PRE1 & ", 0"
        Else
            strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM2"), False, False, "")
        End If
        '▲▲▲▲│<2009.08.20>│ADD  END │▲▲▲▲
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM3"), False, False, "")
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM4"), False, False, "")
        strSQL = strSQL & PRE1 & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM5"), False, False, "")
        ' DNM_JTS_DT is always inserted as NULL.
        strSQL = strSQL & PRE1 & ", NULL"
        ' DNM_ADD_KBN is fixed at 2, and DNM_ADD_DT takes strReceive wrapped in single quotes as a
        ' text literal.
        strSQL = strSQL & PRE1 & ", 2"
        strSQL = strSQL & PRE1 & ",'" & Me.strReceive & "'"
        ' The update pair repeats the add pair, so a new row starts with equal add and update
        ' fields.
        strSQL = strSQL & PRE1 & ", 2"
        strSQL = strSQL & PRE1 & ",'" & Me.strReceive & "'"
        ' DNM_DEL_F starts at 0.
        strSQL = strSQL & PRE1 & ", 0"
        strSQL = strSQL & PRE1 & ") "

        ' The returned text has no trailing semicolon and ends after the closing parenthesis and a
        ' space.
        Return strSQL
    End Function
#End Region

End Class
