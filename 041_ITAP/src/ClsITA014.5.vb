' Turns column values into SQL text: LPstrEditSQL renders one value as a SQL literal, and
' LPstrEditUpdSQL uses it to build an optional "column = value" line for an UPDATE from a DataRow.
' An empty return means no clause was emitted.
Partial Public Class ClsITA014
#Region "SQL文編集関数群"
    Private Function LPstrEditSQL(ByRef objCol As Object,
        ByVal blnString As Boolean,
        Optional ByVal blnReplace As Boolean = False,
        Optional ByVal txtDefault As String = "") As String
        ' DBNull gives NULL unless blnReplace is set; then the default is used, quoted for
        ' strings, or "0" for numbers when the default is empty.
        If IsDBNull(objCol) Then
            If blnReplace Then
                If blnString Then
                    LPstrEditSQL = "'" & txtDefault & "'"
                Else
                    If txtDefault = String.Empty Then
                        LPstrEditSQL = "0"
                    Else
                        LPstrEditSQL = txtDefault
                    End If
                End If
            Else
                LPstrEditSQL = "NULL"
            End If
        Else
            Dim txtCol As Object
            txtCol = CStr(objCol)
            If blnString Then
                LPstrEditSQL = "'" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(txtCol)) & "'"
            Else
                Dim decValue As Decimal
                ' Parsing uses the invariant culture, so "1.5E3" stays unquoted while "12,5" fails
                ' to parse and is quoted as text.
                If Decimal.TryParse(CStr(txtCol), System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, decValue) Then
                    LPstrEditSQL = CStr(txtCol)
                Else
                    LPstrEditSQL = "'" & ITZ99Z.p_ITZ09A.ReSNGL(CStr(txtCol)) & "'"
                End If
            End If
        End If
    End Function
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean,
                ByVal strColName As String, ByVal strColName2 As String,
                ByRef dr As DataRow, ByVal blnString As Boolean, Optional ByVal blnComma As Boolean = True) As String
        If IsDBNull(dr(strColName)) Then
            LPstrEditUpdSQL = String.Empty
        Else
            If blnString Then
                If Trim(CStr(dr(strColName))) = String.Empty Then
                    LPstrEditUpdSQL = String.Empty
                    Exit Function
                End If
            Else
                ' Val also returns 0 for non-numeric text, so zero, blank and such values are all
                ' skipped.
                If Val(dr(strColName)) = 0 Then
                    LPstrEditUpdSQL = String.Empty
                    Exit Function
                End If
            End If
            Dim strSQL As String
            strSQL = vbCrLf
            ' Pass blnComma False for the first column so the list has no leading comma.
            If blnComma Then
                strSQL = strSQL & ","
            End If
            strSQL = strSQL & strColName2 & " = "
            LPstrEditUpdSQL = strSQL & LPstrEditSQL(dr(strColName), blnString)
            ' The flag is only ever set to True here, so the caller must start it at False.
            blnUpdated = True
        End If
    End Function
#End Region
End Class
