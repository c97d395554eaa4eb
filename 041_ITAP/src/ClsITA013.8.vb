' Builds the text of one SQL INSERT that adds a row to ITTDNM, taking key columns from the slip
' header row drH and item, quantity and price columns from the detail row drUpdated. Every value
' passes through LPstrEditSQL except a few fixed literals and the class values p_intCMHNO and
' strReceive. ITZ99Z.p_intChainMod changes several values: mode 3 trims the group code, store code
' and slip number and writes 0 to DNM_FIL_NUM2, while mode 2 takes the case count from
' DNM_TEI_HTN. The string is returned, not executed.
Option Strict Off
Option Explicit On

Imports System
Imports System.Data

Partial Public Class ClsITA013

    '共通

    ''' <summary>概要 : 商品明細更新SQL文作成</summary>
    ''' <param name="drH">伝票ヘッダDR</param>
    ''' <param name="drUpdated">伝票明細DR</param>
    ''' <returns>SQL文字列</returns>
    Private Function LPstrSQLDNMIns(ByRef drH As DataRow, _
                                      ByRef drUpdated As DataRow _
                                     ) As String

        Dim strRET As String
        Dim strCRLF As String
        strCRLF = vbCrLf

        '更新SQL
        strRET = ""
        ' The VALUES list further down is matched to this column list by position only, so adding,
        ' removing or reordering a column needs the same change at the same place among the
        ' values.
        strRET = "INSERT INTO ITTDNM("
        strRET &= strCRLF & " DNM_SYA_CD"
        strRET &= strCRLF & ",DNM_BST_CD"
        strRET &= strCRLF & ",DNM_GRP_CD"
        strRET &= strCRLF & ",DNM_MSE_CD"
        strRET &= strCRLF & ",DNM_TRI_CD"
        strRET &= strCRLF & ",DNM_NOU_DT"
        strRET &= strCRLF & ",DNM_DEN_NO"
        strRET &= strCRLF & ",DNM_DEN_EDA"
        strRET &= strCRLF & ",DNM_GYO_NO"
        strRET &= strCRLF & ",DNM_CMH_NO"
        strRET &= strCRLF & ",DNM_DAT_KBN"
        strRET &= strCRLF & ",DNM_JAN_CD"
        strRET &= strCRLF & ",DNM_SHO_CD"
        strRET &= strCRLF & ",DNM_HSH_CD"
        strRET &= strCRLF & ",DNM_SHO_NM"
        strRET &= strCRLF & ",DNM_SHO_KKK"
        strRET &= strCRLF & ",DNM_SHO_IRO"
        strRET &= strCRLF & ",DNM_SHO_SIZ"
        strRET &= strCRLF & ",DNM_IRISU"
        strRET &= strCRLF & ",DNM_HTN_SU"
        strRET &= strCRLF & ",DNM_TANI"
        strRET &= strCRLF & ",DNM_SU"
        strRET &= strCRLF & ",DNM_GEN_TAN"
        strRET &= strCRLF & ",DNM_BAI_TAN"
        strRET &= strCRLF & ",DNM_OPT_TAN"
        strRET &= strCRLF & ",DNM_GEN_GAK"
        strRET &= strCRLF & ",DNM_BAI_GAK"
        strRET &= strCRLF & ",DNM_TEI_SU"
        strRET &= strCRLF & ",DNM_TEI_HTN"
        strRET &= strCRLF & ",DNM_TEI_GEN"
        strRET &= strCRLF & ",DNM_TEI_BAI"
        strRET &= strCRLF & ",DNM_TEI_OPT"
        strRET &= strCRLF & ",DNM_TEI_GNK"
        strRET &= strCRLF & ",DNM_TEI_BIK"
        strRET &= strCRLF & ",DNM_KPN_RYU"
        strRET &= strCRLF & ",DNM_FIL_CHR1"
        strRET &= strCRLF & ",DNM_FIL_CHR2"
        strRET &= strCRLF & ",DNM_FIL_CHR3"
        strRET &= strCRLF & ",DNM_FIL_CHR4"
        strRET &= strCRLF & ",DNM_FIL_CHR5"
        strRET &= strCRLF & ",DNM_FIL_NUM1"
        strRET &= strCRLF & ",DNM_FIL_NUM2"
        strRET &= strCRLF & ",DNM_FIL_NUM3"
        strRET &= strCRLF & ",DNM_FIL_NUM4"
        strRET &= strCRLF & ",DNM_FIL_NUM5"
        strRET &= strCRLF & ",DNM_JTS_DT"
        strRET &= strCRLF & ",DNM_ADD_KBN"
        strRET &= strCRLF & ",DNM_ADD_DT"
        strRET &= strCRLF & ",DNM_UPD_KBN"
        strRET &= strCRLF & ",DNM_UPD_DT"
        strRET &= strCRLF & ",DNM_DEL_F"
        strRET &= strCRLF & ") VALUES ("
        strRET &= strCRLF & "  " & LPstrEditSQL(drH("DNH_SYA_CD"))
        strRET &= strCRLF & ", " & LPstrEditSQL(drH("DNH_BST_CD"))

        'DNH_GRP_CD
        If ITZ99Z.p_intChainMod = 3 Then            'チェーンコードが1000以上の場合は、下3桁をセット。
            ' In mode 3 only the last three characters are kept, so "01234" becomes "234". Any
            ' other mode passes the header value as it stands.
            strRET &= strCRLF & ", " & LPstrEditSQL(Right(drH("DNH_GRP_CD"), 3))
        Else                                        '上記以外は、上2桁をセット。
            strRET &= strCRLF & ", " & LPstrEditSQL(drH("DNH_GRP_CD"))
        End If


        'DNH_MSE_CD
        If ITZ99Z.p_intChainMod = 3 Then            'チェーンコードが1000以上の場合は、下3桁をセット。
            strRET &= strCRLF & ", " & LPstrEditSQL(Right(drH("DNH_MSE_CD"), 3))
        Else                                        '上記以外は、上2桁をセット。
            strRET &= strCRLF & ", " & LPstrEditSQL(drH("DNH_MSE_CD"))
        End If

        strRET &= strCRLF & ", " & LPstrEditSQL(drH("DNH_TRI_CD"))
        strRET &= strCRLF & ", " & LPstrEditSQL(drH("DNH_NOU_DT"), False)
        If ITZ99Z.p_intChainMod = 3 Then                'チェーンコードが1000以上の場合は、下7桁をセット。
            ' In mode 3 only the last seven characters of the slip number are kept, so "12345678"
            ' becomes "2345678".
            strRET &= strCRLF & ", " & LPstrEditSQL(Right(drH("DNH_DEN_NO"), 7))
        Else                                            '上記以外は、８桁をセット。
            strRET &= strCRLF & ", " & LPstrEditSQL(drH("DNH_DEN_NO"))
        End If

        ' The branch number is always 0, and the class field p_intCMHNO is written unquoted as a
        ' plain number.
        strRET &= strCRLF & ", 0"                    'DNM_DEN_EDA
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_GYO_NO"))
        strRET &= strCRLF & ", " & p_intCMHNO.ToString         'DNM_CMH_NO
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_DAT_KBN"))
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_JAN_CD"))
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_SHO_CD"))
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_HSH_CD"))

        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_SHO_NM"))
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_SHO_KKK"))
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_SHO_IRO"))
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_SHO_SIZ"))
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_IRISU"), False, True, "1")

        Dim decHTNSU As Double      'DNH_HTN_SU
        Dim decIRISU As Double

        ' The case count is quantity divided by units per case. For example, SU 36 with IRISU 12
        ' gives 3. When IRISU yields 0, IIf divides by 1 instead, which avoids a division by zero.
        ' The computed value is only passed as the fourth argument to LPstrEditSQL on the two
        ' calls below.
        decIRISU = Val(LPstrEditSQL(drUpdated("DNM_IRISU"), False, True, "1"))
        decHTNSU = Val(LPstrEditSQL(drUpdated("DNM_SU"), False, True, "")) / IIf(decIRISU = 0, 1, decIRISU)

        ' Mode 2 reads the source row's DNM_TEI_HTN column, and other modes read DNM_HTN_SU.
        ' Either way the value goes into DNM_HTN_SU.
        If ITZ99Z.p_intChainMod = 2 Then
            strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_TEI_HTN"), False, True, decHTNSU.ToString)
        Else
            strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_HTN_SU"), False, True, decHTNSU.ToString)
        End If

        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_TANI"))

        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_SU"), False, True)
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_GEN_TAN"), False, True)
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_BAI_TAN"), False, True)
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_OPT_TAN"), False, True)
        ' decHTNSU is reused here as a scratch value for the amount, quantity times cost price.
        ' For example, SU 36 and GEN_TAN 150 give 5400. Because Option Strict is off, the Double
        ' can be passed where LPstrEditSQL's fourth argument is expected.
        decHTNSU = Val(LPstrEditSQL(drUpdated("DNM_SU"), False, True))
        decHTNSU = decHTNSU * Val(LPstrEditSQL(drUpdated("DNM_GEN_TAN"), False, True))
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_GEN_GAK"), False, True, decHTNSU)


        ' The same calculation for the selling amount, quantity times DNM_BAI_TAN.
        decHTNSU = Val(LPstrEditSQL(drUpdated("DNM_SU"), False, True))
        decHTNSU = decHTNSU * Val(LPstrEditSQL(drUpdated("DNM_BAI_TAN"), False, True))
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_BAI_GAK"), False, True, decHTNSU)


        ' From here the DNM_TEI_ columns get the same source values and calculations as the first
        ' block, in the same order. TEI_SU takes SU, TEI_HTN takes the case count, TEI_GEN takes
        ' GEN_TAN, TEI_BAI takes BAI_TAN, TEI_OPT takes OPT_TAN, TEI_GNK takes the cost amount and
        ' TEI_BIK takes the selling amount.
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_SU"), False, True)

        ' The case count is recomputed, because decHTNSU was overwritten by the amount
        ' calculations. decIRISU still holds the value from before.
        decHTNSU = Val(LPstrEditSQL(drUpdated("DNM_SU"), False, True)) / IIf(decIRISU = 0, 1, decIRISU)
        If ITZ99Z.p_intChainMod = 2 Then
            strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_TEI_HTN"), False, True, decHTNSU.ToString)
        Else
            strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_HTN_SU"), False, True, decHTNSU.ToString)
        End If


        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_GEN_TAN"), False, True)

        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_BAI_TAN"), False, True)
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_OPT_TAN"), False, True)
        decHTNSU = Val(LPstrEditSQL(drUpdated("DNM_SU"), False, True))
        decHTNSU = decHTNSU * Val(LPstrEditSQL(drUpdated("DNM_GEN_TAN"), False, True))
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_GEN_GAK"), False, True, decHTNSU)


        decHTNSU = Val(LPstrEditSQL(drUpdated("DNM_SU"), False, True))
        decHTNSU = decHTNSU * Val(LPstrEditSQL(drUpdated("DNM_BAI_TAN"), False, True))
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_BAI_GAK"), False, True, decHTNSU)

        ' DNM_KPN_RYU is always written as NULL.
        strRET &= strCRLF & ", NULL"
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR1"))
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR2"))
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR3"))
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR4"))
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR5"))
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM1"), False)

        ' In mode 3, DNM_FIL_NUM2 is forced to 0. Other modes copy it from the detail row.
        If ITZ99Z.p_intChainMod = 3 Then            'チェーンコードが1000以上の場合は、０をセット。
            strRET &= strCRLF & ", 0"
        Else
            strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM2"), False) 'DNM_FIL_NUM2
        End If


        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM3"), False)
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM4"), False)
        strRET &= strCRLF & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM5"), False)
        ' The trailing literals fill DNM_JTS_DT with NULL, set DNM_ADD_KBN and DNM_UPD_KBN to 2,
        ' put strReceive into both DNM_ADD_DT and DNM_UPD_DT, and set DNM_DEL_F to 0.
        strRET &= strCRLF & ", NULL"
        strRET &= strCRLF & ", 2"
        ' strReceive is placed between single quotes as it is, without going through LPstrEditSQL.
        strRET &= strCRLF & ",'" & strReceive & "'"
        strRET &= strCRLF & ", 2"
        strRET &= strCRLF & ",'" & strReceive & "'"
        strRET &= strCRLF & ", 0"
        strRET &= strCRLF & ") "

        ' The result is returned by assigning to the function name.
        LPstrSQLDNMIns = strRET

    End Function

End Class
