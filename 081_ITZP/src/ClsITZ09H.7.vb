' Converts one comma-separated text line into typed values on an existing DataRow, using the
' column definitions held in aryCol. Each definition gives the bound column name, which is used to
' look up the target column's data type, plus the type and format codes that steer parsing. Field
' i of the line feeds definition i, so the field order must match the order aryCol returns by
' index. The method returns False on the first field that cannot be read or converted.
Partial Public Class ClsITZ09H
    '
    '   ｸﾗｽ共通定数
    '

    Public Function ConvDataCSV(ByVal inStr As String, ByRef otRow As DataRow) As Boolean
        Dim strSplit() As String
        Dim i As Integer
        Dim strWK As String
        Dim pv_strSepbl As String = ","
        Dim udtCol As structCol
        Dim strFormat As String
        Dim ert As Double
        Dim dtbn As DataTable

        If IsNothing(inStr) Then
            MsgBox("パラメータエラー")
            Return False
        End If
        If IsDBNull(inStr) Then
            MsgBox("パラメータエラー")
            Return False
        End If
        If IsNothing(otRow) Then
            MsgBox("パラメータエラー")
            Return False
        End If
        ' The row's own table supplies each target column's data type, so otRow must already
        ' belong to a table that has every bound column.
        dtbn = otRow.Table      'Datatable 取得
        strSplit = inStr.Split(","c)
        ' The loop runs over the definitions, not the fields. If the line has fewer fields than
        ' definitions, strSplit(i - 1) throws and the method returns False; extra fields are
        ' ignored.
        For i = 1 To aryCol.Count
            Try
                udtCol = CType(aryCol.GetByIndex(i - 1), structCol)
                strFormat = udtCol.strType
                strWK = strSplit(i - 1)
                ' A field wrapped in double quotes loses one quote at each end, so "ABC" in quotes
                ' becomes ABC.
                If Left(strWK, 1) = """" And Right(strWK, 1) = """" Then
                    strWK = strWK.Substring(1)
                    strWK = Mid(strWK, 1, Len(strWK) - 1)
                End If
            Catch
                Return False
            End Try
            Try
                ' Exceptions raised outside the inner Try blocks, such as a bound column name
                ' missing from the table, are swallowed by the outer Catch, and the loop moves on
                ' to the next field.
                Select Case dtbn.Columns(udtCol.strBindCol).DataType.ToString
                    Case "System.String"
                        Try
                            otRow(udtCol.strBindCol) = Trim(strWK)
                        Catch ex As Exception
                            Return False
                        End Try
                    Case "System.DateTime"
                        Try
                            ' The field must parse as a number even for WYMD, or the conversion
                            ' fails and the method returns False.
                            ert = CType(strWK, Double)
                            Dim dst As Date
                            Select Case udtCol.strFormat
                                Case "LYMD"
                                    ' The number is laid out digit by digit into a mask before
                                    ' parsing. For example, 93015 under LTIME becomes 09:30:15.
                                    dst = CDate(Format(ert, "0000/00/00"))
                                Case "SYMD"
                                    dst = CDate(Format(ert, "00/00/00"))
                                Case "LTIME"
                                    dst = CDate(Format(ert, "00:00:00"))
                                Case "STIME"
                                    dst = CDate(Format(ert, "00:00"))
                                Case "WYMD"
                                    ' WYMD passes the raw text, not the number, to
                                    ' ITZ09B.GetSeireki, along with the first table of
                                    ' ITZ09E.p_dsiTeranConf.
                                    dst = CDate(ITZ09B.GetSeireki(strWK, ITZ09E.p_dsiTeranConf.Tables(0)))
                                Case Else
                                    dst = CDate(Format(ert, "0000/00/00"))
                            End Select
                            otRow(udtCol.strBindCol) = dst
                        Catch
                            Return False
                        End Try
                    Case "System.Int32", "System.Int16"
                        Try
                            ' Integer columns use strType, while DateTime columns use strFormat.
                            Select Case strFormat
                                Case "9", "S9"
                                    If IsNumeric(strWK) Then
                                        ert = CType(strWK, Double)
                                    Else
                                        ert = 0
                                    End If
                                Case "9S"
                                    ' For 9S, a trailing sign is stripped and applied, so 123-
                                    ' becomes -123 and 45+ becomes 45. Non-numeric text becomes 0.
                                    If Right(strWK, 1) = "-" Then
                                        strWK = Left(strWK, Len(strWK) - 1)
                                        If IsNumeric(strWK) Then
                                            ert = CDbl(strWK) * (-1)
                                        Else
                                            ert = 0
                                        End If
                                    Else
                                        If Right(strWK, 1) = "+" Then
                                            strWK = Left(strWK, Len(strWK) - 1)
                                        End If
                                        If IsNumeric(strWK) Then
                                            ert = CDbl(strWK)
                                        Else
                                            ert = 0
                                        End If
                                    End If
                                Case "X"
                                    If strWK = String.Empty Then
                                        ert = 0
                                    Else
                                        ' Under X, only empty text maps to 0. Any other
                                        ' non-numeric text makes CDbl throw, and the method
                                        ' returns False.
                                        ert = CDbl(strWK)
                                    End If
                            End Select
                            ' CInt rounds half to even, so 2.5 is stored as 2 and 3.5 as 4.
                            otRow(udtCol.strBindCol) = CInt(ert)
                        Catch ex As Exception
                            Return False
                        End Try
                    Case "System.Double"
                        Try
                            ' Non-numeric text, including an empty field, is stored as 0.
                            If IsNumeric(strWK) Then
                                ert = CType(strWK, Double)
                            Else
                                ert = 0
                            End If
                            otRow(udtCol.strBindCol) = ert
                        Catch ex As Exception
                            Return False
                        End Try

                End Select


            Catch ex As Exception

            End Try
        Next i
        Return True
    End Function
End Class
