' Looks up single values from a database, rounds Decimal values at a chosen digit, and applies
' property settings stored as DataTable rows to screen controls. GetTblVal builds one SELECT from
' its arguments and reads the first column of the first row through the ClsITZ09D object. It
' remembers each answer by its SQL text for the life of the instance. Round, RoundUp and RoundDown
' share one scheme: a positive s keeps s digits after the point, zero keeps whole units, and a
' negative s works on tens, hundreds and so on. The SetHeaderProp overloads and SetDetailProp
' select rows whose Key1 matches a class name and Key2 a control name, then read Key3 as a
' property name and Value as its setting, each setting wrapped in its own Try.
Imports ITZP
Imports ITYP
Imports System.Data

Public Class ClsITOPEP098

    ''' <summary>
    ''' Returns the first column of the first row as a string, or String.Empty when the reader
    ''' cannot open or finds no row. Each strWhere item becomes one condition, the first after WHERE
    ''' and the rest after AND: ("ITEM", "NAME", "CD = '01'", "KBN = 1") gives SELECT NAME, FROM
    ''' ITEM, WHERE CD = '01', AND KBN = 1 on separate lines. With no strWhere items no WHERE line
    ''' is added.
    ''' </summary>
    Public Function GetTblVal(ByRef ITZ09D As ClsITZ09D, ByVal strTable As String, _
                            ByVal strGetCol As String, ByVal ParamArray strWhere() As String) As String

        ' A Static local in an instance method, so there is one cache per ClsITOPEP098 object,
        ' kept across calls. Entries are never removed, so a repeated query returns its first
        ' answer even if the table has changed since. An empty answer from a failed open or an
        ' empty result is cached too.
        Static selList As SortedList
        If selList Is Nothing Then
            selList = New SortedList
        End If

        Dim strSQL As String


        ' Each part ends in vbCrLf and the whole text is the cache key, so the same query written
        ' with different spacing or condition order is cached separately.
        strSQL = "SELECT " & strGetCol & vbCrLf
        strSQL = strSQL & "FROM " & strTable & vbCrLf

        For i = 0 To strWhere.GetLength(0) - 1
            If i = 0 Then
                strSQL = strSQL & "WHERE " & strWhere(i) & vbCrLf
            Else
                strSQL = strSQL & "AND " & strWhere(i) & vbCrLf
            End If
        Next i

        ' A hit returns at once without touching ITZ09D or its reader.
        If selList.ContainsKey(strSQL) = True Then
            Return selList(strSQL)
        End If


        ' The reader lives in ITZ09D.p_oleRdr on the passed object. A failed open is stored as an
        ' empty string, so later calls with the same SQL do not retry the database.
        If ITZ09D.OpenReader(ITZ09D.p_oleRdr, strSQL) = False Then
            selList.Add(strSQL, String.Empty)
            Return selList(strSQL)
        End If

        ' The reader is closed here as well as at the end, so the empty-result path does not leave
        ' it open.
        If ITZ09D.p_oleRdr.Read = False Then
            selList.Add(strSQL, String.Empty)
            ITZ09D.p_oleRdr.Close()
            Return selList(strSQL)
        End If

        ' Only the first row and first column are used; any further rows are not read before the
        ' reader closes.
        selList.Add(strSQL, ITZ09D.GetString(ITZ09D.p_oleRdr, 0))

        ITZ09D.p_oleRdr.Close()
        Return selList(strSQL)

    End Function

    ''' <summary>
    ''' Compares the value with its truncation toward zero: 2.5 and -2.5 (truncated to 2 and -2)
    ''' give True, while 3 and 0 give False.
    ''' </summary>
    Public Function IsExistDecimal(ByVal dblPara As Decimal) As Boolean

        ' Only a nonzero fraction counts: 1.0 (a Decimal that keeps its scale) has none.
        If dblPara <> Decimal.Truncate(dblPara) Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Rounds half up at the given digit. nDec2 is 10 raised to |s|; X is scaled up for s &gt; 0
    ''' and down for s &lt;= 0. Example: s = 2, X = 1.235 gives 123.5 + 0.5 = 124, Int gives 124,
    ''' and dividing by 100 gives 1.24.
    ''' </summary>
    Public Function Round(ByVal X As Decimal, ByVal s As Integer) As Decimal

        'X=丸めたい数, s=小数点位置, X * 10 ^ s
        Dim nRet As Decimal
        Dim nDec2 As Decimal

        nDec2 = System.Math.Pow(10, System.Math.Abs(s))

        If s > 0 Then
            ' Int floors, so halves go toward positive infinity: X = -1.235, s = 2 gives -123.5 +
            ' 0.5 = -123, so -1.23. The 0.5 literal is a Double, so the sum and Int are worked in
            ' Double before the result is stored as Decimal.
            nRet = (Int((X * nDec2) + 0.5)) / nDec2
        Else
            ' Example: s = -2, X = 1250 gives 12.5 + 0.5 = 13, and times 100 gives 1300. s = 0
            ' makes nDec2 equal 1, which rounds to a whole number.
            nRet = (Int((X / nDec2) + 0.5)) * nDec2
        End If

        Return nRet

    End Function

    ''' <summary>
    ''' Floors the negated value, so any dropped part raises the last kept unit. Example: X=1.234, s=2
    ''' gives -Int(-123.4)=124, so 1.24. X=1.2001 gives -Int(-120.01)=121, so 1.21.
    ''' </summary>
    Public Function RoundUp(ByVal X As Decimal, ByVal s As Integer) As Decimal
        'X=丸めたい数, s=小数点位置, X * 10 ^ s
        Dim nRet As Decimal
        Dim nDec2 As Decimal

        nDec2 = Math.Pow(10, Math.Abs(s))

        ' For negative X the floor of the negated value moves toward zero: X = -1.234, s = 2 gives
        ' -Int(123.4) = -123, so -1.23.
        If s > 0 Then
            nRet = -Int(-X * nDec2) / nDec2
        Else
            ' For s <= 0 the value is scaled down instead: X = 1201, s = -2 gives -Int(-12.01) =
            ' 13, and times 100 gives 1300.
            nRet = -Int(-X / nDec2) * nDec2
        End If

        Return nRet

    End Function

    ''' <summary>
    ''' Cuts off digits past the given position with Int, which floors. For negative X this moves
    ''' away from zero: X = -1.239, s = 2 gives Int(-123.9) = -124, so -1.24.
    ''' </summary>
    Public Function RoundDown(ByVal X As Decimal, ByVal s As Integer) As Decimal
        'X=丸めたい数, s=小数点位置, X * 10 ^ s
        Dim nDec2 As Decimal

        nDec2 = Math.Pow(10, Math.Abs(s))

        If s > 0 Then
            ' Counts the characters after "." in the string form of X and returns X unchanged when
            ' there are no more than s of them. "1.23" with s = 2 gives 4 - 2 = 2, so X comes back
            ' as is; "1.239" gives 3 > 2, so Int(123.9) / 100 = 1.23. With no "." in the string,
            ' InStr gives 0, Left gives an empty string and the whole length is counted, so the
            ' Int path runs and yields the same whole number.
            If Len(CStr(X)) - Len(Left(X, InStr(X, "."))) <= s Then
                Return X
            Else
                Return Int(X * nDec2) / nDec2
            End If
        Else
            ' Example: X = 1299, s = -2 gives Int(12.99) = 12, and times 100 gives 1200.
            Return Int(X / nDec2) * nDec2
        End If

    End Function

    ''' <summary>
    ''' Applies settings to one ClsITY011 from rows whose Key1 is strClsName and Key2 is the
    ''' control's Name. Key3 is upper-cased before matching, so any case of the property name works,
    ''' and unknown Key3 values are ignored. When several rows share a Key3, the last one in Select
    ''' order wins. No matching rows gives bounds 0 and -1, so the loop does not run.
    ''' </summary>
    Public Sub SetHeaderProp(ByVal strClsName As String, _
                             ByRef txtPara As ClsITY011, ByRef dtPara As DataTable)

        Dim intCnt As Integer
        Dim strFilter As String = ""
        strFilter = "Key1 = '" & strClsName & "' and "
        strFilter = strFilter & "Key2 = '" & txtPara.Name & "'"
        Dim foundRows() As DataRow
        foundRows = dtPara.Select(strFilter)

        For intCnt = foundRows.GetLowerBound(0) To foundRows.GetUpperBound(0)
            Dim strBuff As String = UCase(Format(foundRows(intCnt).Item("Key3"), ""))
            Select Case strBuff

                ' ENABLED is mapped onto ReadOnly (inverted) and TabStop, so a disabled field
                ' stays shown but cannot be edited or tabbed into. If either assignment throws,
                ' Enabled is set instead, and ReadOnly may already have changed by then. That
                ' Catch has no Try of its own, so an exception there leaves the method and later
                ' rows are not applied.
                Case "ENABLED"
                    Try
                        txtPara.ReadOnly = Not CBool(foundRows(intCnt).Item("Value"))
                        txtPara.TabStop = foundRows(intCnt).Item("Value")
                    Catch ex As Exception
                        txtPara.Enabled = foundRows(intCnt).Item("Value")
                    End Try

                Case "TEXT"
                    Try
                        ' A null Value clears the text instead of failing the assignment.
                        If IsDBNull(foundRows(intCnt).Item("Value")) = True Then
                            txtPara.Text = ""
                        Else
                            txtPara.Text = foundRows(intCnt).Item("Value")
                        End If
                    Catch ex As Exception

                    End Try

                Case "VISIBLE"
                    Try
                        txtPara.Visible = foundRows(intCnt).Item("Value")
                    Catch ex As Exception

                    End Try

                ' Tag receives the string "True" or "False", not a Boolean, after CBool checks
                ' that Value converts.
                Case "MUSTINPUT"
                    Try
                        txtPara.Tag = CStr(CBool(foundRows(intCnt).Item("Value")))
                    Catch ex As Exception

                    End Try

                Case "HIGHLIGHTTEXT"
                    Try
                        txtPara.HighlightText = foundRows(intCnt).Item("Value")
                    Catch ex As Exception

                    End Try

                Case "MAXLENGTH"
                    Try
                        txtPara.MaxLength = foundRows(intCnt).Item("Value")
                    Catch ex As Exception

                    End Try

                Case "HANKAKUONLY"
                    Try
                        txtPara.HankakuOnly = foundRows(intCnt).Item("Value")
                    Catch ex As Exception

                    End Try

                Case "ZENKAKUONLY"
                    Try
                        txtPara.ZenkakuOnly = foundRows(intCnt).Item("Value")
                    Catch ex As Exception

                    End Try

                Case "ALLOWLOWER"
                    Try
                        txtPara.AllowLower = foundRows(intCnt).Item("Value")
                    Catch ex As Exception

                    End Try

                Case "ALLOWUPPER"
                    Try
                        txtPara.AllowUpper = foundRows(intCnt).Item("Value")
                    Catch ex As Exception

                    End Try

                Case "ALLOWNUMBER"
                    Try
                        txtPara.AllowNumber = foundRows(intCnt).Item("Value")
                    Catch ex As Exception

                    End Try

                Case "CHARACTERCASING"
                    Try
                        ' Values other than UPPER and LOWER leave the casing as it was.
                        Select Case foundRows(intCnt).Item("Value")
                            Case "UPPER"
                                CType(txtPara, TextBox).CharacterCasing = CharacterCasing.Upper
                            Case "LOWER"
                                CType(txtPara, TextBox).CharacterCasing = CharacterCasing.Lower
                        End Select
                    Catch ex As Exception

                    End Try
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Uses the same row lookup and loop as the ClsITY011 overload, but with keys for numeric
    ''' input. MAXLENGTH, HANKAKUONLY, ZENKAKUONLY, the ALLOW keys and CHARACTERCASING are not
    ''' handled here; DECIMALPLACE, FORMATTEXT, MAXVALUE, MINVALUE and VALUETEXT are. Values are
    ''' assigned without explicit conversion, so each one converts to the property's type at run
    ''' time, and a failing one is caught.
    ''' </summary>
    Public Sub SetHeaderProp(ByVal strClsName As String, _
                             ByRef numPara As ClsITY012, ByRef dtPara As DataTable)

        Dim intCnt As Integer
        Dim strFilter As String = ""

        strFilter = "Key1 = '" & strClsName & "' and "
        strFilter = strFilter & "Key2 = '" & numPara.Name & "'"

        Dim foundRows() As DataRow
        foundRows = dtPara.Select(strFilter)

        For intCnt = foundRows.GetLowerBound(0) To foundRows.GetUpperBound(0)
            Dim strBuff As String = UCase(Format(foundRows(intCnt).Item("Key3"), ""))
            Select Case strBuff
                ' As in the ClsITY011 overload: ReadOnly and TabStop are tried first, with Enabled
                ' set in the Catch, which has no Try of its own.
                Case "ENABLED"
                    Try
                        numPara.ReadOnly = Not CBool(foundRows(intCnt).Item("Value"))
                        numPara.TabStop = foundRows(intCnt).Item("Value")
                    Catch ex As Exception
                        numPara.Enabled = foundRows(intCnt).Item("Value")
                    End Try
                Case "TEXT"
                    Try
                        If IsDBNull(foundRows(intCnt).Item("Value")) = True Then
                            numPara.Text = ""
                        Else
                            numPara.Text = foundRows(intCnt).Item("Value")
                        End If
                    Catch ex As Exception

                    End Try

                Case "VISIBLE"
                    Try
                        numPara.Visible = foundRows(intCnt).Item("Value")
                    Catch ex As Exception

                    End Try

                Case "MUSTINPUT"
                    Try
                        numPara.Tag = CStr(CBool(foundRows(intCnt).Item("Value")))
                    Catch ex As Exception

                    End Try

                Case "HIGHLIGHTTEXT"
                    Try
                        numPara.HighlightText = foundRows(intCnt).Item("Value")
                    Catch ex As Exception

                    End Try

                Case "DECIMALPLACE"
                    Try
                        numPara.DecimalPlace = foundRows(intCnt).Item("Value")
                    Catch ex As Exception

                    End Try

                Case "FORMATTEXT"
                    Try
                        numPara.FormatText = foundRows(intCnt).Item("Value")
                    Catch ex As Exception

                    End Try

                Case "MAXVALUE"
                    Try
                        numPara.MaxValue = foundRows(intCnt).Item("Value")
                    Catch ex As Exception

                    End Try

                Case "MINVALUE"
                    Try
                        numPara.MinValue = foundRows(intCnt).Item("Value")
                    Catch ex As Exception

                    End Try

                Case "VALUETEXT"
                    Try
                        numPara.ValueText = foundRows(intCnt).Item("Value")
                    Catch ex As Exception

                    End Try

            End Select
        Next

    End Sub

    ''' <summary>
    ''' Handles any other Control, but only ENABLED, TEXT, VISIBLE and MUSTINPUT. ENABLED sets
    ''' Enabled directly, so the control is greyed out instead of made read-only. Overloads are
    ''' chosen by the declared type of the argument, so a ClsITY011 passed through a Control
    ''' variable gets only these four keys.
    ''' </summary>
    Public Sub SetHeaderProp(ByVal clsPara As String, _
                             ByRef ctlPara As Control, ByRef dtPara As DataTable)

        Dim intCnt As Integer
        Dim strFilter As String = ""

        strFilter = "Key1 = '" & clsPara & "' and "
        strFilter = strFilter & "Key2 = '" & ctlPara.Name & "'"

        Dim foundRows() As DataRow
        foundRows = dtPara.Select(strFilter)

        For intCnt = foundRows.GetLowerBound(0) To foundRows.GetUpperBound(0)
            Dim strBuff As String = UCase(Format(foundRows(intCnt).Item("Key3"), ""))
            Select Case strBuff
                Case "ENABLED"
                    Try
                        ctlPara.Enabled = foundRows(intCnt).Item("Value")
                    Catch ex As Exception

                    End Try
                Case "TEXT"
                    Try
                        If IsDBNull(foundRows(intCnt).Item("Value")) = True Then
                            ctlPara.Text = ""
                        Else
                            ctlPara.Text = foundRows(intCnt).Item("Value")
                        End If
                    Catch ex As Exception

                    End Try

                Case "VISIBLE"
                    Try
                        ctlPara.Visible = foundRows(intCnt).Item("Value")
                    Catch ex As Exception

                    End Try

                Case "MUSTINPUT"
                    Try
                        ctlPara.Tag = CStr(CBool(foundRows(intCnt).Item("Value")))
                    Catch ex As Exception

                    End Try

            End Select
        Next
    End Sub

    ''' <summary>
    ''' Applies settings to a numbered group of detail controls. Rows are selected by clsPara and
    ''' the base name ctlPara, and each setting goes to the clcPara items keyed ctlPara plus each
    ''' number from intL to intU: "txtQty" with 1 and 3 gives txtQty1, txtQty2 and txtQty3. If intL
    ''' is greater than intU nothing is set. Items are used through late binding, so a missing key
    ''' or a control without the property throws, and only that control is skipped.
    ''' </summary>
    Public Sub SetDetailProp(ByVal clsPara As String, ByVal ctlPara As String, _
                             ByRef dtPara As DataTable, ByRef clcPara As Collection, _
                             ByVal intL As Integer, ByVal intU As Integer)

        Dim intCnt As Integer
        Dim intDetCnt As Integer
        Dim strFilter As String = ""

        strFilter = "Key1 = '" & clsPara & "' and "
        strFilter = strFilter & "Key2 = '" & ctlPara & "'"

        Dim foundRows() As DataRow
        foundRows = dtPara.Select(strFilter)

        For intCnt = foundRows.GetLowerBound(0) To foundRows.GetUpperBound(0)
            Dim strBuff As String = UCase(Format(foundRows(intCnt).Item("Key3"), ""))
            Select Case strBuff

                ' Unlike the header versions, the fallback to Enabled has its own Try, so a
                ' failure there is swallowed too and the loop goes on.
                Case "ENABLED"
                    For intDetCnt = intL To intU
                        Try
                            clcPara(ctlPara & intDetCnt.ToString).ReadOnly = Not CBool(foundRows(intCnt).Item("Value"))
                            clcPara(ctlPara & intDetCnt.ToString).TabStop = CBool(foundRows(intCnt).Item("Value"))
                        Catch ex As Exception
                            Try
                                clcPara(ctlPara & intDetCnt.ToString).Enabled = CBool(foundRows(intCnt).Item("Value"))
                            Catch ex2 As Exception

                            End Try
                        End Try
                    Next

                Case "TEXT"
                    For intDetCnt = intL To intU
                        Try
                            If IsDBNull(foundRows(intCnt).Item("Value")) = True Then
                                clcPara(ctlPara & intDetCnt.ToString).Text = ""
                            Else
                                clcPara(ctlPara & intDetCnt.ToString).Text = foundRows(intCnt).Item("Value")
                            End If
                        Catch ex As Exception

                        End Try
                    Next

                Case "VISIBLE"
                    For intDetCnt = intL To intU
                        Try
                            clcPara(ctlPara & intDetCnt.ToString).Visible = CBool(foundRows(intCnt).Item("Value"))
                        Catch ex As Exception

                        End Try
                    Next

                Case "DROPDOWNSTYLE"
                    For intDetCnt = intL To intU
                        Try
                            ' The column is named "VALUE" here; DataRow column lookup ignores
                            ' case, so this reads the same Value column. The integer is converted
                            ' to the control's DropDownStyle at run time.
                            clcPara(ctlPara & intDetCnt.ToString).DropDownStyle = CInt(foundRows(intCnt).Item("VALUE"))
                        Catch ex As Exception

                        End Try
                    Next

                Case "MUSTINPUT"
                    For intDetCnt = intL To intU
                        Try
                            clcPara(ctlPara & intDetCnt.ToString).Tag = CStr(CBool(foundRows(intCnt).Item("Value")))
                        Catch ex As Exception

                        End Try
                    Next

                Case "HIGHLIGHTTEXT"
                    For intDetCnt = intL To intU
                        Try
                            ' Values are converted with CBool, CInt, CDec or CStr before
                            ' assignment in this method. A Value that cannot convert fails on
                            ' every control in the range, each caught separately.
                            clcPara(ctlPara & intDetCnt.ToString).HighlightText = CBool(foundRows(intCnt).Item("Value"))
                        Catch ex As Exception

                        End Try
                    Next

                Case "MAXLENGTH"
                    For intDetCnt = intL To intU
                        Try
                            ' The explicit cast means only ClsITY011 items get MaxLength; any
                            ' other item fails the cast and is skipped.
                            CType(clcPara(ctlPara & intDetCnt.ToString), ITYP.ClsITY011).MaxLength = foundRows(intCnt).Item("Value")
                        Catch ex As Exception

                        End Try
                    Next

                Case "HANKAKUONLY"
                    For intDetCnt = intL To intU
                        Try
                            clcPara(ctlPara & intDetCnt.ToString).HankakuOnly = CBool(foundRows(intCnt).Item("Value"))
                        Catch ex As Exception

                        End Try
                    Next

                Case "ZENKAKUONLY"
                    For intDetCnt = intL To intU
                        Try
                            clcPara(ctlPara & intDetCnt.ToString).ZenkakuOnly = CBool(foundRows(intCnt).Item("Value"))
                        Catch ex As Exception

                        End Try
                    Next

                Case "ALLOWLOWER"
                    For intDetCnt = intL To intU
                        Try
                            clcPara(ctlPara & intDetCnt.ToString).AllowLower = CBool(foundRows(intCnt).Item("Value"))
                        Catch ex As Exception

                        End Try
                    Next

                Case "ALLOWUPPER"
                    For intDetCnt = intL To intU
                        Try
                            clcPara(ctlPara & intDetCnt.ToString).AllowUpper = CBool(foundRows(intCnt).Item("Value"))
                        Catch ex As Exception

                        End Try
                    Next

                Case "ALLOWNUMBER"
                    For intDetCnt = intL To intU
                        Try
                            clcPara(ctlPara & intDetCnt.ToString).AllowNumber = CBool(foundRows(intCnt).Item("Value"))
                        Catch ex As Exception

                        End Try
                    Next

                ' As in the header version, only UPPER and LOWER change the casing of each
                ' numbered control.
                Case "CHARACTERCASING"
                    For intDetCnt = intL To intU
                        Try
                            Select Case foundRows(intCnt).Item("Value")
                                Case "UPPER"
                                    clcPara(ctlPara & intDetCnt.ToString).CharacterCasing = CharacterCasing.Upper
                                Case "LOWER"
                                    clcPara(ctlPara & intDetCnt.ToString).CharacterCasing = CharacterCasing.Lower
                            End Select
                        Catch ex As Exception

                        End Try
                    Next

                Case "DECIMALPLACE"
                    For intDetCnt = intL To intU
                        Try
                            clcPara(ctlPara & intDetCnt.ToString).DecimalPlace = CInt(foundRows(intCnt).Item("Value"))
                        Catch ex As Exception

                        End Try
                    Next

                Case "FORMATTEXT"
                    For intDetCnt = intL To intU
                        Try
                            clcPara(ctlPara & intDetCnt.ToString).FormatText = CStr(foundRows(intCnt).Item("Value"))
                        Catch ex As Exception

                        End Try
                    Next

                Case "MAXVALUE"
                    For intDetCnt = intL To intU
                        Try
                            clcPara(ctlPara & intDetCnt.ToString).MaxValue = CDec(foundRows(intCnt).Item("Value"))
                        Catch ex As Exception

                        End Try
                    Next

                Case "MINVALUE"
                    For intDetCnt = intL To intU
                        Try
                            clcPara(ctlPara & intDetCnt.ToString).MinValue = CDec(foundRows(intCnt).Item("Value"))
                        Catch ex As Exception

                        End Try
                    Next

                Case "VALUETEXT"
                    For intDetCnt = intL To intU
                        Try
                            ' ValueText gets the Value after CDec here, so it must be numeric,
                            ' while the ClsITY012 header overload assigns the raw Value.
                            clcPara(ctlPara & intDetCnt.ToString).ValueText = CDec(foundRows(intCnt).Item("Value"))
                        Catch ex As Exception

                        End Try
                    Next
            End Select
        Next

    End Sub

End Class
