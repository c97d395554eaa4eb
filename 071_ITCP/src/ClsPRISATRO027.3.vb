' Builds SQL text that mirrors saved changes into three tables: ITTDSS detail rows are removed and
' re-added, ITTDSM detail rows are updated, and ITTDSH header rows are updated. Each builder reads
' one DataRow (SSM_ columns for detail rows, SSH_ columns for the header) and returns the
' statement as a string without running it. Key and data values go through LPstrEditSQL, and each
' statement stamps its audit columns with the shared p_STRUpdateTime field. Statements built while
' that field keeps its value therefore carry the same timestamp.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Imports ITBP.ClsITBZL
Imports ITYP.ClsITYL

Partial Public Class ClsPRISATRO027

    ''' <summary>
    ''' Returns a DELETE aimed at the single ITTDSS row whose nine key columns equal the SSM_ key
    ''' values of drOrigin. The original row is used rather than the edited one, so the row is found
    ''' by the key it had before editing. The second LPstrEditSQL argument is True for code and
    ''' document-number keys and False for the delivery date and line number, matching the insert
    ''' and update builders below.
    ''' </summary>
    Private Function LPstrSQLDSSDel_01(ByRef drOrigin As System.Data.DataRow) As String
        Dim CST_CRLF As String = vbCrLf
        Dim stTbl As String

        ' The key runs from company code through line number, so at most one row per detail line
        ' matches if that combination is unique in the table.
        stTbl = "DELETE * FROM ITTDSS "
        stTbl = stTbl & CST_CRLF & "WHERE DSS_SYA_CD = " & LPstrEditSQL(drOrigin("SSM_SYA_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSS_BST_CD = " & LPstrEditSQL(drOrigin("SSM_BST_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSS_MSE_CD = " & LPstrEditSQL(drOrigin("SSM_MSE_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSS_SEI_CD = " & LPstrEditSQL(drOrigin("SSM_SEI_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSS_TRI_CD = " & LPstrEditSQL(drOrigin("SSM_TRI_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSS_NOU_DT = " & LPstrEditSQL(drOrigin("SSM_NOU_DT"), False, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSS_DEN_NO = " & LPstrEditSQL(drOrigin("SSM_DEN_NO"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSS_REN_NO = " & LPstrEditSQL(drOrigin("SSM_REN_NO"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSS_GYO_NO = " & LPstrEditSQL(drOrigin("SSM_GYO_NO"), False, False, "")

        LPstrSQLDSSDel_01 = stTbl

    End Function
    ''' <summary>
    ''' Returns an INSERT that adds one ITTDSS row from drUpdated. The column list and the VALUES
    ''' list each have 29 entries, and they pair up in order. When you add or remove a column,
    ''' change both lists at the same position.
    ''' </summary>
    Private Function LPstrSQLDSSIns_01(ByRef drUpdated As System.Data.DataRow) As String
        Dim CST_CRLF As String = vbCrLf
        Dim stTbl As String

        stTbl = "INSERT INTO ITTDSS("
        stTbl = stTbl & CST_CRLF & " DSS_SYA_CD"
        stTbl = stTbl & CST_CRLF & ",DSS_BST_CD"
        stTbl = stTbl & CST_CRLF & ",DSS_MSE_CD"
        stTbl = stTbl & CST_CRLF & ",DSS_SEI_CD"
        stTbl = stTbl & CST_CRLF & ",DSS_TRI_CD"
        stTbl = stTbl & CST_CRLF & ",DSS_NOU_DT"
        stTbl = stTbl & CST_CRLF & ",DSS_DEN_NO"
        stTbl = stTbl & CST_CRLF & ",DSS_REN_NO"
        stTbl = stTbl & CST_CRLF & ",DSS_GYO_NO"
        stTbl = stTbl & CST_CRLF & ",DSS_SEI_GYO"
        stTbl = stTbl & CST_CRLF & ",DSS_SEI_DT"
        stTbl = stTbl & CST_CRLF & ",DSS_SHO_DT"
        stTbl = stTbl & CST_CRLF & ",DSS_STN_SU"
        stTbl = stTbl & CST_CRLF & ",DSS_SU"
        stTbl = stTbl & CST_CRLF & ",DSS_FIL_CHR1"
        stTbl = stTbl & CST_CRLF & ",DSS_FIL_CHR2"
        stTbl = stTbl & CST_CRLF & ",DSS_FIL_CHR3"
        stTbl = stTbl & CST_CRLF & ",DSS_FIL_CHR4"
        stTbl = stTbl & CST_CRLF & ",DSS_FIL_CHR5"
        stTbl = stTbl & CST_CRLF & ",DSS_FIL_NUM1"
        stTbl = stTbl & CST_CRLF & ",DSS_FIL_NUM2"
        stTbl = stTbl & CST_CRLF & ",DSS_FIL_NUM3"
        stTbl = stTbl & CST_CRLF & ",DSS_FIL_NUM4"
        stTbl = stTbl & CST_CRLF & ",DSS_FIL_NUM5"
        stTbl = stTbl & CST_CRLF & ",DSS_ADD_KBN"
        stTbl = stTbl & CST_CRLF & ",DSS_ADD_DT"
        stTbl = stTbl & CST_CRLF & ",DSS_UPD_KBN"
        stTbl = stTbl & CST_CRLF & ",DSS_UPD_DT"
        stTbl = stTbl & CST_CRLF & ",DSS_DEL_F"
        stTbl = stTbl & CST_CRLF & ") VALUES ("
        ' The first key column always gets ITZ99Z.p_strChainCD and never the row's own SSM_SYA_CD.
        ' The delete builder above matches on SSM_SYA_CD, so the two statements agree only when
        ' those values are equal.
        stTbl = stTbl & CST_CRLF & " '" & ITZ99Z.p_strChainCD & "'"
        ' A blank or DBNull SSM_BST_CD is replaced with the chain code. Concatenating String.Empty
        ' turns DBNull into text, so both cases pass Trim. The write goes into the caller's
        ' DataRow, so later reads of that row see the filled-in value too.
        If Trim(drUpdated("SSM_BST_CD") & String.Empty) = String.Empty Then
            drUpdated("SSM_BST_CD") = ITZ99Z.p_strChainCD
        End If
        stTbl = stTbl & CST_CRLF & ", " & LPstrEditSQL(drUpdated("SSM_BST_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & ", " & LPstrEditSQL(drUpdated("SSM_MSE_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & ", " & LPstrEditSQL(drUpdated("SSM_SEI_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & ", " & LPstrEditSQL(drUpdated("SSM_TRI_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & ", " & LPstrEditSQL(drUpdated("SSM_NOU_DT"), False, False, "")
        stTbl = stTbl & CST_CRLF & ", " & LPstrEditSQL(drUpdated("SSM_DEN_NO"), True, False, "")
        stTbl = stTbl & CST_CRLF & ", " & LPstrEditSQL(drUpdated("SSM_REN_NO"), True, False, "")
        stTbl = stTbl & CST_CRLF & ", " & LPstrEditSQL(drUpdated("SSM_GYO_NO"), False, False, "")
        stTbl = stTbl & CST_CRLF & ", " & LPstrEditSQL(drUpdated("SSM_SEI_GYO"), False, False, "")
        stTbl = stTbl & CST_CRLF & ", " & LPstrEditSQL(drUpdated("SSM_SEI_DT"), False, False, "")
        stTbl = stTbl & CST_CRLF & ", " & LPstrEditSQL(drUpdated("SSM_SHO_DT"), False, False, "")
        ' This value comes from SSM_HTN_SU and fills the DSS_STN_SU slot in the column list.
        stTbl = stTbl & CST_CRLF & ", " & LPstrEditSQL(drUpdated("SSM_HTN_SU"), False, False, "")
        stTbl = stTbl & CST_CRLF & ", " & LPstrEditSQL(drUpdated("SSM_SU"), False, False, "")
        ' The five character filler columns get NULL and the five numeric filler columns get 0.
        stTbl = stTbl & CST_CRLF & ", NULL"
        stTbl = stTbl & CST_CRLF & ", NULL"
        stTbl = stTbl & CST_CRLF & ", NULL"
        stTbl = stTbl & CST_CRLF & ", NULL"
        stTbl = stTbl & CST_CRLF & ", NULL"
        stTbl = stTbl & CST_CRLF & ", 0"
        stTbl = stTbl & CST_CRLF & ", 0"
        stTbl = stTbl & CST_CRLF & ", 0"
        stTbl = stTbl & CST_CRLF & ", 0"
        stTbl = stTbl & CST_CRLF & ", 0"
        ' The add and update flags both start at 1, and both timestamps get p_STRUpdateTime
        ' wrapped in quotes. The delete flag is 0.
        stTbl = stTbl & CST_CRLF & ", 1"
        stTbl = stTbl & CST_CRLF & ",'" & p_STRUpdateTime & "'"
        stTbl = stTbl & CST_CRLF & ", 1"
        stTbl = stTbl & CST_CRLF & ",'" & p_STRUpdateTime & "'"
        stTbl = stTbl & CST_CRLF & ", 0"
        stTbl = stTbl & CST_CRLF & ") "

        LPstrSQLDSSIns_01 = stTbl

    End Function
    '発注テーブル（明細）更新
    Private Function LPstrSQLDSMUpd_01(ByRef drUpdated As System.Data.DataRow) As String
        Dim CST_CRLF As String = vbCrLf
        Dim stTbl As String

        stTbl = "UPDATE ITTDSM SET "
        ' The same p_STRUpdateTime value is written to both DSM_JTS_DT and DSM_UPD_DT.
        stTbl = stTbl & CST_CRLF & " DSM_JTS_DT  = '" & p_STRUpdateTime & "'"
        stTbl = stTbl & CST_CRLF & ",DSM_UPD_KBN = 2"
        stTbl = stTbl & CST_CRLF & ",DSM_UPD_DT  = '" & p_STRUpdateTime & "'"
        stTbl = stTbl & CST_CRLF & ",DSM_HTN_SU  = " & LPstrEditSQL(drUpdated("SSM_HTN_SU"), False, False, "")
        stTbl = stTbl & CST_CRLF & ",DSM_SU      = " & LPstrEditSQL(drUpdated("SSM_SU"), False, False, "")
        stTbl = stTbl & CST_CRLF & ",DSM_GEN_TAN = " & LPstrEditSQL(drUpdated("SSM_GEN_TAN"), False, False, "")
        stTbl = stTbl & CST_CRLF & ",DSM_BAI_TAN = " & LPstrEditSQL(drUpdated("SSM_BAI_TAN"), False, False, "")
        ' The cost amount is written only when SSM_GEN_GAK holds a value. A DBNull leaves the
        ' stored DSM_GEN_GAK as it is instead of clearing it.
        If Not IsDBNull(drUpdated("SSM_GEN_GAK")) Then
            stTbl = stTbl & CST_CRLF & ",DSM_GEN_GAK = " & LPstrEditSQL(drUpdated("SSM_GEN_GAK"), False, False, "")
        End If
        ' SSM_BAI_GAK follows the same rule: when it is DBNull, the SET clause leaves DSM_BAI_GAK
        ' out.
        If Not IsDBNull(drUpdated("SSM_BAI_GAK")) Then
            stTbl = stTbl & CST_CRLF & ",DSM_BAI_GAK = " & LPstrEditSQL(drUpdated("SSM_BAI_GAK"), False, False, "")
        End If
        stTbl = stTbl & CST_CRLF & ",DSM_KPN_RYU = " & LPstrEditSQL(drUpdated("SSM_KPN_RYU"), True, False, "")
        stTbl = stTbl & CST_CRLF & ",DSM_SEI_DT  = " & LPstrEditSQL(drUpdated("SSM_SEI_DT"), False, False, "")
        stTbl = stTbl & CST_CRLF & ",DSM_SHO_DT  = " & LPstrEditSQL(drUpdated("SSM_SHO_DT"), False, False, "")
        stTbl = stTbl & CST_CRLF & ",DSM_SEI_GYO = " & LPstrEditSQL(drUpdated("SSM_SEI_GYO"), False, False, "")
        ' The key columns come from drUpdated. If a key field was edited, the UPDATE looks for the
        ' edited key and can match no row.
        stTbl = stTbl & CST_CRLF & "WHERE DSM_SYA_CD = " & LPstrEditSQL(drUpdated("SSM_SYA_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSM_BST_CD = " & LPstrEditSQL(drUpdated("SSM_BST_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSM_MSE_CD = " & LPstrEditSQL(drUpdated("SSM_MSE_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSM_SEI_CD = " & LPstrEditSQL(drUpdated("SSM_SEI_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSM_TRI_CD = " & LPstrEditSQL(drUpdated("SSM_TRI_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSM_NOU_DT = " & LPstrEditSQL(drUpdated("SSM_NOU_DT"), False, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSM_DEN_NO = " & LPstrEditSQL(drUpdated("SSM_DEN_NO"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSM_REN_NO = " & LPstrEditSQL(drUpdated("SSM_REN_NO"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSM_GYO_NO = " & LPstrEditSQL(drUpdated("SSM_GYO_NO"), False, False, "")

        LPstrSQLDSMUpd_01 = stTbl

    End Function
    '発注テーブル更新
    Private Function LPstrSQLDSHUpd_01(ByRef drUpdated As System.Data.DataRow) As String
        Dim CST_CRLF As String = vbCrLf
        Dim stTbl As String

        stTbl = "UPDATE ITTDSH SET"
        stTbl = stTbl & CST_CRLF & " DSH_JTS_DT  = '" & p_STRUpdateTime & "'"
        ' Seven date columns are cleared to NULL on every call, whatever the row holds.
        stTbl = stTbl & CST_CRLF & ",DSH_DHK_DT  = NULL"
        stTbl = stTbl & CST_CRLF & ",DSH_SPN_DT  = NULL"
        stTbl = stTbl & CST_CRLF & ",DSH_MPN_DT  = NULL"
        stTbl = stTbl & CST_CRLF & ",DSH_BJH_DT  = NULL"
        stTbl = stTbl & CST_CRLF & ",DSH_NMH_DT  = NULL"
        stTbl = stTbl & CST_CRLF & ",DSH_SHK_DT  = NULL"
        stTbl = stTbl & CST_CRLF & ",DSH_SHS_DT  = NULL"
        stTbl = stTbl & CST_CRLF & ",DSH_UPD_KBN = 2"
        stTbl = stTbl & CST_CRLF & ",DSH_UPD_DT  = '" & p_STRUpdateTime & "'"
        ' DSH_TNH_DT is filled from SSH_TCY_DT. Every other SET column here reads the SSH_ column
        ' with the same suffix.
        stTbl = stTbl & CST_CRLF & ",DSH_TNH_DT  = " & LPstrEditSQL(drUpdated("SSH_TCY_DT"), False, False, "")
        stTbl = stTbl & CST_CRLF & ",DSH_SHU_DT  = " & LPstrEditSQL(drUpdated("SSH_SHU_DT"), False, False, "")
        stTbl = stTbl & CST_CRLF & ",DSH_OKR_NO  = " & LPstrEditSQL(drUpdated("SSH_OKR_NO"), True, False, "")
        ' The five text columns from DSH_OKR_NO to DSH_BUT_MSG pass True to LPstrEditSQL, the same
        ' flag used for the key codes.
        stTbl = stTbl & CST_CRLF & ",DSH_USO_CD  = " & LPstrEditSQL(drUpdated("SSH_USO_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & ",DSH_USO_NM  = " & LPstrEditSQL(drUpdated("SSH_USO_NM"), True, False, "")
        stTbl = stTbl & CST_CRLF & ",DSH_USO_REN = " & LPstrEditSQL(drUpdated("SSH_USO_REN"), True, False, "")
        stTbl = stTbl & CST_CRLF & ",DSH_BUT_MSG = " & LPstrEditSQL(drUpdated("SSH_BUT_MSG"), True, False, "")
        ' Only the nine SSH_ key values are read for matching, and the update flag becomes 2, as
        ' in the detail update.
        stTbl = stTbl & CST_CRLF & "WHERE DSH_SYA_CD = " & LPstrEditSQL(drUpdated("SSH_SYA_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSH_BST_CD = " & LPstrEditSQL(drUpdated("SSH_BST_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSH_MSE_CD = " & LPstrEditSQL(drUpdated("SSH_MSE_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSH_SEI_CD = " & LPstrEditSQL(drUpdated("SSH_SEI_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSH_TRI_CD = " & LPstrEditSQL(drUpdated("SSH_TRI_CD"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSH_NOU_DT = " & LPstrEditSQL(drUpdated("SSH_NOU_DT"), False, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSH_DEN_NO = " & LPstrEditSQL(drUpdated("SSH_DEN_NO"), True, False, "")
        stTbl = stTbl & CST_CRLF & "AND   DSH_REN_NO = " & LPstrEditSQL(drUpdated("SSH_REN_NO"), True, False, "")

        LPstrSQLDSHUpd_01 = stTbl

    End Function

End Class
