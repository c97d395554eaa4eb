' Builds SQL statement text for a delivery slip: one DELETE that removes a header row from ITTDNH,
' and one INSERT that adds a detail row to ITTDNM. Neither method runs SQL; each returns a string
' for the caller to execute. Row values are formatted through LPstrEditSQL. Form-level values
' (chain and vendor codes from ITZ99Z, the slip number in cboDen, strDNH_DAT_KBN and strNow) are
' embedded directly. The INSERT therefore depends on those fields being set before it is called.
Imports System.Data.SqlClient
Imports ITBP.ClsITB00601
Imports ITYP.ClsITY003_1
Imports ITYP.ClsITY004
Imports ITAP.ClsITA041
Imports ITZP

Partial Public Class ClsITA063
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns a DELETE that targets exactly one ITTDNH row, matched on all eight key columns read
    ''' from drOrigin. Each value goes through LPstrEditSQL with True as the second argument, except
    ''' DNH_NOU_DT and DNH_DEN_EDA, which pass False. drOrigin is only read, never reassigned,
    ''' despite being ByRef.
    ''' </summary>
    Private Function LPstrSQLDNHDel(ByRef drOrigin As DataRow) As String

        ' Every key column must be present in drOrigin, because indexing a DataRow by a missing
        ' column name throws ArgumentException. If any key value differs from the stored row, the
        ' DELETE matches nothing and no error is raised.
        LPstrSQLDNHDel = "DELETE FROM ITTDNH" &
                         vbCrLf & "WHERE DNH_SYA_CD  = " & LPstrEditSQL(drOrigin("DNH_SYA_CD"), True, False, "") &
                         vbCrLf & "AND   DNH_BST_CD  = " & LPstrEditSQL(drOrigin("DNH_BST_CD"), True, False, "") &
                         vbCrLf & "AND   DNH_GRP_CD  = " & LPstrEditSQL(drOrigin("DNH_GRP_CD"), True, False, "") &
                         vbCrLf & "AND   DNH_MSE_CD  = " & LPstrEditSQL(drOrigin("DNH_MSE_CD"), True, False, "") &
                         vbCrLf & "AND   DNH_TRI_CD  = " & LPstrEditSQL(drOrigin("DNH_TRI_CD"), True, False, "") &
                         vbCrLf & "AND   DNH_NOU_DT  = " & LPstrEditSQL(drOrigin("DNH_NOU_DT"), False, False, "") &
                         vbCrLf & "AND   DNH_DEN_NO  = " & LPstrEditSQL(drOrigin("DNH_DEN_NO"), True, False, "") &
                         vbCrLf & "AND   DNH_DEN_EDA = " & LPstrEditSQL(drOrigin("DNH_DEN_EDA"), False, False, "")

    End Function

    ''' <summary>
    ''' Returns an INSERT for one ITTDNM line that combines three sources. drH supplies the branch,
    ''' group, store and date. The form supplies the chain code, vendor code, slip number and data
    ''' kind. drUpdated supplies the line number and all item, quantity and price values.
    ''' DNM_DEN_EDA and DNM_CMH_NO are always written as 0. DNM_KPN_RYU and DNM_JTS_DT are always
    ''' written as NULL.
    ''' </summary>
    Private Function LPstrSQLDNMIns(ByRef drH As DataRow,
                                    ByRef drUpdated As DataRow) As String

        ' Values are positional, so adding or moving a column means editing both lists at the same
        ' position. The seven DNM_TEI_* columns get the same values as the live fields, in this
        ' order: SU, HTN_SU, GEN_TAN, BAI_TAN, OPT_TAN, GEN_GAK, BAI_GAK. For example, TEI_GNK
        ' receives DNM_GEN_GAK and TEI_BIK receives DNM_BAI_GAK. The three form-level strings are
        ' quoted inline with each single quote doubled, so AB'C is written as 'AB''C'. strNow is
        ' wrapped in quotes without that doubling. DNM_SYA_CD and DNM_TRI_CD come from the ITZ99Z
        ' codes rather than from drH. DNM_DEN_NO comes from cboDen.Text rather than from drH.
        ' ADD_KBN and UPD_KBN are 1, both timestamps are strNow, and DEL_F is 0.
        LPstrSQLDNMIns = "INSERT INTO ITTDNM(" &
            vbCrLf & " DNM_SYA_CD" &
            vbCrLf & ",DNM_BST_CD" &
            vbCrLf & ",DNM_GRP_CD" &
            vbCrLf & ",DNM_MSE_CD" &
            vbCrLf & ",DNM_TRI_CD" &
            vbCrLf & ",DNM_NOU_DT" &
            vbCrLf & ",DNM_DEN_NO" &
            vbCrLf & ",DNM_DEN_EDA" &
            vbCrLf & ",DNM_GYO_NO" &
            vbCrLf & ",DNM_CMH_NO" &
            vbCrLf & ",DNM_DAT_KBN" &
            vbCrLf & ",DNM_JAN_CD" &
            vbCrLf & ",DNM_SHO_CD" &
            vbCrLf & ",DNM_HSH_CD" &
            vbCrLf & ",DNM_SHO_NM" &
            vbCrLf & ",DNM_SHO_KKK" &
            vbCrLf & ",DNM_SHO_IRO" &
            vbCrLf & ",DNM_SHO_SIZ" &
            vbCrLf & ",DNM_IRISU" &
            vbCrLf & ",DNM_HTN_SU" &
            vbCrLf & ",DNM_TANI" &
            vbCrLf & ",DNM_SU" &
            vbCrLf & ",DNM_GEN_TAN" &
            vbCrLf & ",DNM_BAI_TAN" &
            vbCrLf & ",DNM_OPT_TAN" &
            vbCrLf & ",DNM_GEN_GAK" &
            vbCrLf & ",DNM_BAI_GAK" &
            vbCrLf & ",DNM_TEI_SU" &
            vbCrLf & ",DNM_TEI_HTN" &
            vbCrLf & ",DNM_TEI_GEN" &
            vbCrLf & ",DNM_TEI_BAI" &
            vbCrLf & ",DNM_TEI_OPT" &
            vbCrLf & ",DNM_TEI_GNK" &
            vbCrLf & ",DNM_TEI_BIK" &
            vbCrLf & ",DNM_KPN_RYU" &
            vbCrLf & ",DNM_FIL_CHR1" &
            vbCrLf & ",DNM_FIL_CHR2" &
            vbCrLf & ",DNM_FIL_CHR3" &
            vbCrLf & ",DNM_FIL_CHR4" &
            vbCrLf & ",DNM_FIL_CHR5" &
            vbCrLf & ",DNM_FIL_NUM1" &
            vbCrLf & ",DNM_FIL_NUM2" &
            vbCrLf & ",DNM_FIL_NUM3" &
            vbCrLf & ",DNM_FIL_NUM4" &
            vbCrLf & ",DNM_FIL_NUM5" &
            vbCrLf & ",DNM_JTS_DT" &
            vbCrLf & ",DNM_ADD_KBN" &
            vbCrLf & ",DNM_ADD_DT" &
            vbCrLf & ",DNM_UPD_KBN" &
            vbCrLf & ",DNM_UPD_DT" &
            vbCrLf & ",DNM_DEL_F" &
            vbCrLf & ") VALUES (" &
            vbCrLf & " '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" &
            vbCrLf & ", " & LPstrEditSQL(drH("DNH_BST_CD"), True, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drH("DNH_GRP_CD"), True, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drH("DNH_MSE_CD"), True, False, "") &
            vbCrLf & ",'" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" &
            vbCrLf & ", " & LPstrEditSQL(drH("DNH_NOU_DT"), False, False, "") &
            vbCrLf & ",'" & Replace(cboDen.Text, "'", "''") & "'" &
            vbCrLf & ", 0" &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_GYO_NO"), True, False, "") &
            vbCrLf & ", 0" &
            vbCrLf & ",'" & Replace(strDNH_DAT_KBN, "'", "''") & "'" &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_JAN_CD"), True, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SHO_CD"), True, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_HSH_CD"), True, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SHO_NM"), True, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SHO_KKK"), True, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SHO_IRO"), True, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SHO_SIZ"), True, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_IRISU"), False, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_HTN_SU"), False, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_TANI"), True, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SU"), False, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_GEN_TAN"), False, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_BAI_TAN"), False, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_OPT_TAN"), False, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_GEN_GAK"), False, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_BAI_GAK"), False, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_SU"), False, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_HTN_SU"), False, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_GEN_TAN"), False, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_BAI_TAN"), False, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_OPT_TAN"), False, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_GEN_GAK"), False, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_BAI_GAK"), False, False, "") &
            vbCrLf & ", NULL" &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR1"), True, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR2"), True, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR3"), True, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR4"), True, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_CHR5"), True, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM1"), False, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM2"), False, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM3"), False, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM4"), False, False, "") &
            vbCrLf & ", " & LPstrEditSQL(drUpdated("DNM_FIL_NUM5"), False, False, "") &
            vbCrLf & ", NULL" &
            vbCrLf & ", 1" &
            vbCrLf & ",'" & strNow & "'" &
            vbCrLf & ", 1" &
            vbCrLf & ",'" & strNow & "'" &
            vbCrLf & ", 0" &
            vbCrLf & ") "

    End Function

End Class
