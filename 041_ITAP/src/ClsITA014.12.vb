' Stamps the receive time strReceive into one ITTDSH date column, chosen by the list code, for
' header rows of the current chain and vendor codes whose receive time equals strReceive. An
' UPDATE with a LEFT JOIN to ITTDSM is built so that detail-row conditions can narrow the update.
' It runs through ITZ99Z.p_ITZ09D.Execute, and the result is returned as True or False.
Option Strict Off
Option Explicit On

Imports ITZP

Partial Public Class ClsITA014

    Public Function LPblnUpdDSH(ByVal strList As String) As Boolean

        Dim strSQL As String
        Dim strDshDT As String

        If strList = "PROOF" Then
            strDshDT = "DSH_PRF_DT"
        ElseIf strList = "MSE" Then
            strDshDT = "DSH_MPN_DT"
        ElseIf strList = "SHO" Then
            strDshDT = "DSH_SPN_DT"
        ElseIf strList = "NOUHIN" Then
            strDshDT = "DSH_NMH_DT"
        ElseIf strList = "BUPPIN" Then
            strDshDT = "DSH_BJH_DT"
        ElseIf strList = "DEN" Then
            strDshDT = "DSH_DHK_DT"
        End If

        ' The join keys are the full eight-column key shared by header and detail, so each header
        ' row joins only to its own detail rows.
        strSQL = "UPDATE ITTDSH "
        strSQL = strSQL & " LEFT JOIN ITTDSM " & vbNewLine
        strSQL = strSQL & " ON  (ITTDSH.DSH_SYA_CD = ITTDSM.DSM_SYA_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDSH.DSH_BST_CD = ITTDSM.DSM_BST_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDSH.DSH_MSE_CD = ITTDSM.DSM_MSE_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDSH.DSH_SEI_CD = ITTDSM.DSM_SEI_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDSH.DSH_TRI_CD = ITTDSM.DSM_TRI_CD) " & vbNewLine
        strSQL = strSQL & " AND (ITTDSH.DSH_NOU_DT = ITTDSM.DSM_NOU_DT) " & vbNewLine
        strSQL = strSQL & " AND (ITTDSH.DSH_DEN_NO = ITTDSM.DSM_DEN_NO) " & vbNewLine
        strSQL = strSQL & " AND (ITTDSH.DSH_REN_NO = ITTDSM.DSM_REN_NO) " & vbNewLine
        strSQL = strSQL & " SET "
        ' Single quotes are doubled so that each value stays inside its SQL string literal.
        strSQL = strSQL & strDshDT & " = '" & Replace(strReceive, "'", "''") & "'"
        strSQL = strSQL & " WHERE ITTDSH.DSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        strSQL = strSQL & " AND ITTDSH.DSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine
        ' Both sides are formatted to the same text pattern, so the receive times match to the
        ' second rather than by raw date value.
        strSQL = strSQL & " AND Format(ITTDSH.DSH_RCV_DT,'yyyy/MM/dd hh:mm:ss') = "
        strSQL = strSQL & "Format(CDATE('" & Replace(strReceive, "'", "''") & "'),'yyyy/MM/dd hh:mm:ss')" & vbNewLine

        ' Only NOUHIN, BUPPIN and DEN also need their header flag to be '0'.
        If strList = "NOUHIN" Then
            strSQL = strSQL & " AND ITTDSH.DSH_NMH_KBN = '0' " & vbNewLine
        ElseIf strList = "BUPPIN" Then
            strSQL = strSQL & " AND ITTDSH.DSH_BJH_KBN = '0' " & vbNewLine
        ElseIf strList = "DEN" Then
            strSQL = strSQL & " AND ITTDSH.DSH_DNH_KBN = '0' " & vbNewLine
        End If
        strSQL = strSQL & " AND ITTDSH.DSH_DEL_F = 0 " & vbNewLine

        ' Every other code except PROOF and NOUHIN needs the joined detail flag to be '0'. A
        ' header row with no matching detail row joins as NULL and is therefore left unchanged.
        If strList <> "NOUHIN" And strList <> "PROOF" Then
            '納品・出荷以外
            strSQL = strSQL & " AND   ITTDSM.DSM_HYM_KBN = '0'" & vbNewLine
        End If

        If ITZ99Z.p_ITZ09D.Execute(strSQL) Then
            LPblnUpdDSH = True
        Else
            LPblnUpdDSH = False
        End If

    End Function

    Private Structure structRec
        Dim strRecID As String
        Dim strIdent As String
        Dim strUsage As String
        Dim strMultiRec As String
        Dim strMixedRec As String
        Dim intRecLen As Integer
    End Structure

End Class
