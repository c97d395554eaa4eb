' Loads the slip chosen in cboDen from ITTDNH and ITTDNM into tables named OKDNH and OKDNM, then
' hands them to ClsITA013 to build print data.
Option Strict Off
Option Explicit On

Partial Public Class ClsITA061

    ''' <summary>
    ''' モード7 (LPsubPrint) の伝票: 画面の伝票を ITTDNH / ITTDNM から OKDNH / OKDNM に読み、
    ''' 受信取込と同じ組み立て (ClsITA013.CreateDSDenpyo_PRANT) で印刷データを作る。
    ''' </summary>
    Private Function LPblnCreateDSDenpyo_PRANT(ByRef ds As DataSet) As Boolean
        Dim cls013 As New ClsITA013(ITZ99Z, ITA099)
        Dim dsOK As New DataSet
        Dim strKey() As String = {ITZ99Z.p_strChainCD, ITZ99Z.p_strVenderCD, cboDen.Text}

        ' Only header rows with DNH_TEL_DT set are loaded.
        LPsubFillSlip(dsOK, "OKDNH", "SELECT * FROM ITTDNH WHERE DNH_SYA_CD = ? AND DNH_TRI_CD = ? AND DNH_DEN_NO = ? AND DNH_TEL_DT IS NOT NULL ORDER BY DNH_NOU_DT", strKey)
        LPsubFillSlip(dsOK, "OKDNM", "SELECT * FROM ITTDNM WHERE DNM_SYA_CD = ? AND DNM_TRI_CD = ? AND DNM_DEN_NO = ? ORDER BY DNM_GYO_NO", strKey)
        ' With no header row there is nothing to print, so return False without calling ClsITA013.
        If dsOK.Tables("OKDNH").Rows.Count = 0 Then Return False

        ' dsTemp must be set before CreateDSDenpyo_PRANT runs.
        cls013.dsTemp = dsOK
        Return cls013.CreateDSDenpyo_PRANT(ds)
    End Function

    Private Sub LPsubFillSlip(ByVal ds As DataSet, ByVal strTable As String, ByVal strSQL As String, ByVal strKey() As String)
        Dim adp As New OleDb.OleDbDataAdapter(strSQL, ITZ99Z.p_ITZ09D.p_oleCon)
        For Each strValue As String In strKey
            ' OleDb "?" parameters bind by position, so strKey order must match the placeholder
            ' order.
            DirectCast(adp.SelectCommand, OleDbCommand).Parameters.AddWithValue("?", strValue)
        Next
        adp.Fill(ds, strTable)
    End Sub

End Class
