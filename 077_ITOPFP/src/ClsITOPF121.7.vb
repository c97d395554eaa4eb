' When a closing date is picked in cboSimeDT, this loads the distinct "start ～ end" periods in
' ITTSHH for the current chain and vendor codes on that date, and refills cboKikanFrom with them.
Option Strict Off
Option Explicit On 

Imports VB = Microsoft.VisualBasic
Partial Public Class ClsITOPF121
    Inherits System.Windows.Forms.Form

    '==================================================
    '　　　　Moudle定数定義エリア
    '==================================================

    'cboSimeDT SelectedIndexChanged
    Private Sub cboSimeDT_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSimeDT.SelectedIndexChanged
        Dim strKanSeiSTR As String
        Dim strSyouhinArray() As Object
        If VB.Trim(cboSimeDT.Text) <> String.Empty Then
            strKanSeiSTR = " SELECT DISTINCT (format(ITTSHH.SHH_KIKAN_ST,'####/##/##') & ' ～ ' & format(ITTSHH.SHH_KIKAN_ED,'####/##/##')) " & vbCrLf
            strKanSeiSTR = strKanSeiSTR & " FROM ITTSHH " & vbCrLf
            strKanSeiSTR = strKanSeiSTR & " WHERE ITTSHH.SHH_SYA_CD = '" & VB.Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strKanSeiSTR = strKanSeiSTR & "  AND ITTSHH.SHH_TRI_CD = '" & VB.Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
            strKanSeiSTR = strKanSeiSTR & "  AND ITTSHH.SHH_DEL_F = 0" & vbCrLf
            ' The combo text loses its slashes and Val turns it into a number, so "1234/56/78"
            ' becomes 12345678. That number is compared unquoted with SHH_SIME_DT.
            strKanSeiSTR = strKanSeiSTR & " AND ITTSHH.SHH_SIME_DT = " & VB.Val(cboSimeDT.Text.Replace("/", ""))
            ITO99Z.p_ITZ09G.GetCboString(strSyouhinArray, 0, strKanSeiSTR, True)
            ' An empty result leaves the existing cboKikanFrom items untouched.
            If strSyouhinArray.GetLength(0) = 0 Then
            Else
                cboKikanFrom.Items.Clear()
                cboKikanFrom.Items.AddRange(strSyouhinArray.Clone)
                ' Index 1 is selected only when at least two periods exist; with a single period
                ' no selection is made here.
                If cboKikanFrom.Items.Count > 1 Then
                    cboKikanFrom.SelectedIndex = 1
                End If
            End If
        End If
    End Sub
End Class
