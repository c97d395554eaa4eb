' Provides shared helpers: a cached single-value database lookup, decimal rounding at a chosen
' digit, and routines that copy property settings from a DataTable onto controls. GetTblVal builds
' a SELECT from its arguments, runs it through the passed ITZ09D reader and remembers the answer
' by its SQL text. The three rounding functions share one scheme: scale by 10^|s|, floor with Int,
' then scale back. The SetHeaderProp overloads and SetDetailProp filter the settings table on Key1
' (the class-name argument) and Key2 (the control name), then switch on Key3 to pick a property
' and convert Value to its type. Option Strict Off lets SetDetailProp set members on controls it
' finds by name in a Collection.
Option Strict Off
Option Explicit On

Imports ITZP.ClsITZ09D
Imports ITYP.ClsITY011
Imports ITYP.ClsITY012
Imports ITYP.ClsITY053
Imports ITYP.ClsITY090

Public Class ClsITOPJP098

    Public Const FLG_NotSousin As Integer = 0
    Public Const FLG_Sousin As Integer = 1
    Public Const FLG_Kakutei As Integer = 2

    '©ÐÌÆè¾ñÉÝè
    Friend Function GetTblVal( _
            ByRef ITZ09D As ITZP.ClsITZ09D, _
            ByVal strTable As String, ByVal strGetCol As String, ByVal ParamArray strWhere() As String) As String

        ' Static keeps this SortedList across calls on the same instance, so each distinct SQL
        ' text is queried at most once. The key is the whole statement, line breaks included, so
        ' the same conditions given in another order are cached separately. A changed table is not
        ' seen again while the instance lives.
        Static hashVal As New SortedList()
        Dim strRtn As String

        Dim strSQL As String
        ' With strTable "T", strGetCol "C" and the conditions "A=1" and "B=2", the text becomes
        ' SELECT C, FROM T, WHERE A=1, AND B=2, each line ending in vbCrLf. Conditions are pasted
        ' in as written. With no conditions there is no WHERE clause, and the first row of the
        ' whole table is used.
        strSQL = "SELECT " & strGetCol & vbCrLf
        strSQL = strSQL & "FROM " & strTable & vbCrLf

        'Where²Ìoµ
        Dim i As Integer
        For i = 0 To strWhere.GetLength(0) - 1
            If i = 0 Then
                strSQL = strSQL & "WHERE " & strWhere(i) & vbCrLf
            Else
                strSQL = strSQL & "AND " & strWhere(i) & vbCrLf
            End If
        Next

        '·Éã±±
        If hashVal.ContainsKey(strSQL) Then
            'kvËCgïêÝ·éêÍA»ÌlðÔ·
            strRtn = hashVal.Item(strSQL)
        ElseIf Not ITZ09D.OpenReader(ITZ09D.p_oleRdr, strSQL) Then
            '¯SQLªÈ¢êÍA¨mÈ¢nVlÌÅÅÎÛðßéB
            hashVal.Add(strSQL, String.Empty)
            ' A failed open is cached as an empty string too, so later calls with the same SQL
            ' return empty without trying again.
            strRtn = hashVal.Item(strSQL)
        ElseIf ITZ09D.p_oleRdr.Read = False Then
            ' A query that returns no row is likewise cached as empty, and the reader is closed
            ' before returning.
            hashVal.Add(strSQL, String.Empty)
            ITZ09D.p_oleRdr.Close()
            strRtn = hashVal.Item(strSQL)
        Else
            '¯SQLªéêÍAÜ¸Úèlð`FbN
            hashVal.Add(strSQL, ITZ09D.GetString(ITZ09D.p_oleRdr, 0))
            ' Only column 0 of the first row is kept, and any further rows are never read before
            ' the reader is closed.
            ITZ09D.p_oleRdr.Close()

            '`FbNµAâðÔ·
            strRtn = hashVal.Item(strSQL)
        End If

        ' Callers cannot tell an empty value from a missing row or a failed open, because all
        ' three return an empty string.
        Return strRtn

    End Function

    '------------------------------------------
    ' FUNCTION_NAME: IsExistDecimal
    ' ARGUMENT     : ì¬Ú    2009.01.10
    ' DESCRIPTION  :  Îªní¶
    '------------------------------------------
    Friend Function IsExistDecimal(ByVal dblPara As Decimal) As Boolean

        Dim i As Decimal

        ' Example: 2.5 truncates to 2, giving True. -2.5 truncates to -2, also True. 3.00 equals
        ' its truncation, giving False.
        i = CDec(dblPara)
        ' Only a nonzero fraction counts: 1.0 (a Decimal that keeps its scale) has none.
        If i <> Decimal.Truncate(i) Then
            ' Îª ».
            IsExistDecimal = True
        Else
            ' Îª¶u
            IsExistDecimal = False
        End If

    End Function
    '------------------------------------------
    ' FUNCTION_NAME: Round
    ' ARGUMENT     : å¤¦ Xð¼Ý«¯Ê·És ¼Ìê¬ÊºÊðwèµês
    '                   ÛiTCUtilÉÚ·
    ' DESCRIPTION  :  l@Ìl¼Ü
    '------------------------------------------
    Friend Function Round(ByVal X As Decimal, ByVal s As Integer) As Decimal

        '10^s Ì¯Ê·é
        Dim t As Decimal

        ' 10 ^ yields a Double, which Option Strict Off lets convert to Decimal. An s of 0 gives t
        ' = 1, so the value is rounded to whole units.
        t = 10 ^ Math.Abs(s)

        If s > 0 Then
            ' Adding 0.5 and then flooring rounds halves upward. X=1.235 with s=2 gives
            ' Int(123.5+0.5)=124, so 1.24. X=-1.235 gives Int(-123.0)=-123, so -1.23, which means
            ' negative halves move toward zero.
            Round = CDec(Int(X * t + 0.5) / t)
        Else
            ' For s of 0 or below it rounds to units, tens, hundreds and so on. X=1250 with s=-2
            ' gives Int(12.5+0.5)*100=1300.
            Round = CDec(Int(X / t + 0.5) * t)
        End If

    End Function

    '------------------------------------------
    ' FUNCTION_NAME: RoundUp
    ' ARGUMENT     : å¤¦ Xð¼Ý«¯Ê·És ¼Ìê¬ÊºÊðwèµês
    '                   ÛiTCUtilÉÚ·
    ' DESCRIPTION  :  l@Ìl¼Ü
    '------------------------------------------
    Friend Function RoundUp(ByVal X As Decimal, ByVal s As Integer) As Decimal

        '10^s Ì¯Ê·é
        Dim t As Decimal

        t = 10 ^ Math.Abs(s)

        ' Negating, flooring and negating again works as a ceiling, so negative values move toward
        ' zero. X=-1.201 with s=2 gives -Int(120.1)=-120, so -1.20.
        If s > 0 Then
            ' Flooring the negated value carries up any remainder past the last kept digit.
            ' 1.201 with s=2 gives -Int(-120.1)=121, so 1.21. 1.2005 gives 121 too, so 1.21.
            RoundUp = CDec(-Int(-X * t) / t)
        Else
            ' X=1201 with s=-2 gives -Int(-12.01)=13, which times 100 is 1300. Exact multiples
            ' such as 1200 stay unchanged.
            RoundUp = CDec(-Int(-X / t) * t)
        End If

    End Function

    '------------------------------------------
    ' FUNCTION_NAME: RoundDown
    ' ARGUMENT     : å¤¦ Xð¼Ý«¯Ê·És ¼Ìê¬ÊºÊðwèµês
    ' DESCRIPTION  :  l@ÌØè¤
    '------------------------------------------
    Friend Function RoundDown(ByVal X As Decimal, ByVal s As Integer) As Decimal

        '10^s Ì¯Ê·é
        Dim t As Decimal

        t = 10 ^ Math.Abs(s)

        ' The length test counts the characters after the "." in CStr(X). When there are s or
        ' fewer, X already fits and is returned as it is. For X=1.239 and s=2, "1.239" minus "1."
        ' leaves 3 digits, so the value is cut. With no ".", InStr returns 0, Left gives an empty
        ' string and the whole length is counted, but an integer comes back unchanged either way.
        ' CStr follows the current culture, so the search assumes "." as the separator.
        If s > 0 Then
            '¬Êº©èbêÌêÍ»Ìã
            If Len(CStr(X)) - Len(Strings.Left(CStr(X), InStr(CStr(X), "."))) <= s Then
                RoundDown = X
            Else
                ' Int floors, so 1.239 becomes Int(123.9)/100 = 1.23, while -1.239 becomes
                ' Int(-123.9)/100 = -1.24, away from zero.
                RoundDown = Int(X * t) / t
            End If
        Else
            ' X=1299 with s=-2 gives Int(12.99)*100 = 1200.
            RoundDown = Int(X / t) * t
        End If

    End Function


    ''' <summary>
    ''' Applies each settings row for one ClsITY011 control. The filter quotes strClsName and the
    ''' control's Name into a DataTable.Select expression. Rows are applied in the order Select
    ''' returns them, so a later row with the same Key3 overrides an earlier one. An empty result
    ''' has an upper bound of -1, so the loop is skipped.
    ''' </summary>
    Friend Sub SetHeaderProp(ByVal strClsName As String, ByRef txtPara As ITYP.ClsITY011, ByRef dtPara As DataTable)

        'ÏèÌéæñÖÈ¾¯ñÖÌwè
        '   txtParaÅñÞé¦¤æî
        Dim strWk As String
        Dim i As Integer
        Dim drw() As DataRow

        '±ÌI/O
        strWk = "Key1 = '" & strClsName & "' and "
        strWk = strWk & "Key2 = '" & CType(txtPara, Control).Name & "'"
        drw = dtPara.Select(strWk)
        For i = drw.GetLowerBound(0) To drw.GetUpperBound(0)

            ' Key3 is upper-cased before matching, so any letter case works, and unknown keys are
            ' ignored.
            Select Case UCase(Format(drw(i).Item("Key3"), ""))
                Case "ENABLED"
                    ' For a text box, ENABLED keeps the control enabled and toggles ReadOnly
                    ' instead, with TabStop following Value. If the cast or the conversion throws,
                    ' Enabled is set instead, and an error raised there is not caught and leaves
                    ' the method.
                    Try
                        CType(txtPara, TextBoxBase).ReadOnly = Not (CBool(drw(i).Item("Value")))
                        CType(txtPara, Control).TabStop = CBool(drw(i).Item("Value"))
                    Catch
                        CType(txtPara, Control).Enabled = CBool(drw(i).Item("Value"))
                    End Try
                ' Each remaining case swallows its own error, so a Value that won't convert leaves
                ' that property as it was and the loop moves on. A DBNull Value clears the text.
                Case "TEXT"
                    Try
                        '1 line sou edit
                        If IsDBNull(drw(i).Item("Value")) Then
                            txtPara.Text = ""
                        Else
                            txtPara.Text = CStr(drw(i).Item("Value"))
                        End If
                    Catch
                    End Try
                Case "VISIBLE"
                    Try
                        CType(txtPara, Control).Visible = CBool(drw(i).Item("Value"))
                    Catch
                    End Try
                Case "MUSTINPUT"
                    Try
                        ' MUSTINPUT stores the flag in Tag as the string "True" or "False". Going
                        ' through CBool means text such as "1" becomes "True".
                        CType(txtPara, Control).Tag = CStr(CBool(drw(i).Item("Value")))
                    Catch
                    End Try
                Case "HIGHLIGHTTEXT"
                    Try
                        txtPara.HighlightText = CBool(drw(i).Item("Value"))
                    Catch
                    End Try
                Case "MAXLENGTH"
                    Try
                        txtPara.MaxLength = CInt(drw(i).Item("Value"))
                    Catch
                    End Try
                Case "HANKAKUONLY"
                    Try
                        txtPara.HankakuOnly = CBool(drw(i).Item("Value"))
                    Catch
                    End Try
                Case "ZENKAKUONLY"
                    Try
                        txtPara.ZenkakuOnly = CBool(drw(i).Item("Value"))
                    Catch
                    End Try
                Case "ALLOWLOWER"
                    Try
                        txtPara.AllowLower = CBool(drw(i).Item("Value"))
                    Catch
                    End Try
                Case "ALLOWUPPER"
                    Try
                        txtPara.AllowUpper = CBool(drw(i).Item("Value"))
                    Catch
                    End Try
                Case "ALLOWNUMBER"
                    Try
                        txtPara.AllowNumber = CBool(drw(i).Item("Value"))
                    Catch
                    End Try
                Case "CHARACTERCASING"
                    Try
                        ' Only UPPER and LOWER change the casing, and any other value leaves it as
                        ' it is. A control that is not a TextBox fails the cast silently.
                        Select Case (drw(i).Item("Value"))
                            Case "UPPER"
                                CType(txtPara, TextBox).CharacterCasing = CharacterCasing.Upper
                            Case "LOWER"
                                CType(txtPara, TextBox).CharacterCasing = CharacterCasing.Lower
                        End Select
                    Catch
                    End Try
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Follows the same flow as the ClsITY011 overload, including the ENABLED fallback. The numeric
    ''' settings DECIMALPLACE, FORMATTEXT, MAXVALUE, MINVALUE and VALUETEXT take the place of the
    ''' character-type ones.
    ''' </summary>
    Friend Sub SetHeaderProp(ByVal strClsName As String, ByRef numPara As ITYP.ClsITY012, ByRef dtPara As DataTable)

        'ÏèÌéæñÖÈ¾¯ñÖÌwè
        '   numParaÅñÞé¦¤æî
        Dim strWk As String
        Dim i As Integer
        Dim drw() As DataRow

        '±ÌI/O
        strWk = "Key1 = '" & strClsName & "' and "
        strWk = strWk & "Key2 = '" & CType(numPara, Control).Name & "'"
        drw = dtPara.Select(strWk)
        For i = drw.GetLowerBound(0) To drw.GetUpperBound(0)

            Select Case UCase(Format(drw(i).Item("Key3"), ""))
                Case "ENABLED"
                    Try
                        CType(numPara, TextBoxBase).ReadOnly = Not (CBool(drw(i).Item("Value")))
                        CType(numPara, Control).TabStop = CBool(drw(i).Item("Value"))
                    Catch
                        CType(numPara, Control).Enabled = CBool(drw(i).Item("Value"))
                    End Try
                Case "TEXT"
                    Try
                        '1 line sou edit
                        If IsDBNull(drw(i).Item("Value")) Then
                            numPara.Text = ""
                        Else
                            numPara.Text = CStr(drw(i).Item("Value"))
                        End If
                    Catch
                    End Try
                Case "VISIBLE"
                    Try
                        CType(numPara, Control).Visible = CBool(drw(i).Item("Value"))
                    Catch
                    End Try
                Case "MUSTINPUT"
                    Try
                        CType(numPara, Control).Tag = CStr(CBool(drw(i).Item("Value")))
                    Catch
                    End Try
                Case "HIGHLIGHTTEXT"
                    Try
                        numPara.HighlightText = CBool(drw(i).Item("Value"))
                    Catch
                    End Try
                Case "DECIMALPLACE"
                    Try
                        numPara.DecimalPlace = CInt(drw(i).Item("Value"))
                    Catch
                    End Try
                Case "FORMATTEXT"
                    Try
                        numPara.FormatText = CStr(drw(i).Item("Value"))
                    Catch
                    End Try
                ' MAXVALUE, MINVALUE and VALUETEXT go through CDec, so a Value that isn't numeric
                ' is dropped by the Catch and the old limit stays.
                Case "MAXVALUE"
                    Try
                        numPara.MaxValue = CDec(drw(i).Item("Value"))
                    Catch
                    End Try
                Case "MINVALUE"
                    Try
                        numPara.MinValue = CDec(drw(i).Item("Value"))
                    Catch
                    End Try
                Case "VALUETEXT"
                    Try
                        numPara.ValueText = CDec(drw(i).Item("Value"))
                    Catch
                    End Try
            End Select
        Next

    End Sub
    ''' <summary>
    ''' Handles any other Control, but only for ENABLED, TEXT, VISIBLE and MUSTINPUT. ENABLED sets
    ''' Enabled directly, since a plain Control has no ReadOnly.
    ''' </summary>
    Friend Sub SetHeaderProp(ByVal clsPara As String, ByRef _
                ctlPara As System.Windows.Forms.Control, ByRef dtPara As DataTable)

        'ÏèÌéæñÖÈ¾¯ñÖÌwè
        Dim strWk As String
        Dim i As Integer
        Dim drw() As DataRow

        '±ÌI/O
        strWk = "Key1 = '" & clsPara & "' and "
        strWk = strWk & "Key2 = '" & ctlPara.Name & "'"
        drw = dtPara.Select(strWk)
        For i = drw.GetLowerBound(0) To drw.GetUpperBound(0)

            Select Case UCase(Format(drw(i).Item("Key3"), ""))
                Case "ENABLED"
                    Try
                        ctlPara.Enabled = CBool(drw(i).Item("Value"))
                    Catch
                    End Try
                Case "TEXT"
                    Try
                        '1 line sou edit
                        If IsDBNull(drw(i).Item("Value")) Then
                            ctlPara.Text = ""
                        Else
                            ctlPara.Text = CStr(drw(i).Item("Value"))
                        End If
                    Catch
                    End Try
                Case "VISIBLE"
                    Try
                        ctlPara.Visible = CBool(drw(i).Item("Value"))
                    Catch
                    End Try
                Case "MUSTINPUT"
                    Try
                        ctlPara.Tag = CStr(CBool(drw(i).Item("Value")))
                    Catch
                    End Try
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Applies settings to a numbered run of controls held in clcPara. ctlPara is a name prefix and
    ''' each key is the prefix plus j, so the prefix "txtQty" with intL 1 and intU 3 reaches
    ''' txtQty1, txtQty2 and txtQty3. Members are reached by late binding, so a missing key or a
    ''' control lacking the property throws, and only that control is skipped. An intL greater than
    ''' intU reaches none.
    ''' </summary>
    Friend Sub SetDetailProp(ByVal clsPara As String, ByVal ctlPara As String, _
                ByRef dtPara As DataTable, _
                ByRef clcPara As Collection, ByVal intL As Integer, ByVal intU As Integer)

        'ÏèÌéæñÖÈ¾¯ñÖÌwè
        Dim strWk As String
        Dim i As Integer
        Dim j As Integer
        Dim drw() As DataRow

        '±ÌI/O
        strWk = "Key1 = '" & clsPara & "' and "
        strWk = strWk & "Key2 = '" & ctlPara & "'"
        drw = dtPara.Select(strWk)
        For i = drw.GetLowerBound(0) To drw.GetUpperBound(0)

            Select Case UCase(Format(drw(i).Item("Key3"), ""))
                Case "ENABLED"
                    ' The nested Try mirrors the header overloads: ReadOnly and TabStop are set
                    ' first, then Enabled if that fails. Unlike the header overloads, both
                    ' failures are swallowed here.
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).ReadOnly = Not (CBool(drw(i).Item("Value")))
                            clcPara.Item(ctlPara & j.ToString).TabStop = CBool(drw(i).Item("Value"))
                        Catch
                            Try
                                clcPara.Item(ctlPara & j.ToString).Enabled = CBool(drw(i).Item("Value"))
                            Catch
                            End Try
                        End Try
                    Next
                Case "TEXT"
                    For j = intL To intU
                        Try
                            '1 line sou edit
                            If IsDBNull(drw(i).Item("Value")) Then
                                clcPara.Item(ctlPara & j.ToString).Text = ""
                            Else
                                ' Value is passed without a cast, so late binding converts it to
                                ' the type of the Text property at run time.
                                clcPara.Item(ctlPara & j.ToString).Text = drw(i).Item("Value")
                            End If
                        Catch
                        End Try
                    Next
                Case "VISIBLE"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).Visible = CBool(drw(i).Item("Value"))
                        Catch
                        End Try
                    Next
                ' DROPDOWNSTYLE converts Value to an integer and assigns it to the control's
                ' DropDownStyle. A conversion or assignment error skips that control.
                Case "DROPDOWNSTYLE"
                    For j = intL To intU
                        Try
                            'combo ÌédÎ è
                            clcPara.Item(ctlPara & j.ToString).DropDownStyle = CInt(drw(i).Item("VALUE"))
                        Catch
                        End Try
                    Next
                Case "MUSTINPUT"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).Tag = CStr(CBool(drw(i).Item("Value")))
                        Catch
                        End Try
                    Next
                Case "HIGHLIGHTTEXT"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).HighlightText = CBool(drw(i).Item("Value"))
                        Catch
                        End Try
                    Next
                Case "MAXLENGTH"
                    For j = intL To intU
                        Try
                            ' MAXLENGTH is cast explicitly to ClsITY011, so only controls of that
                            ' type take it, and others fail the cast and are skipped.
                            CType(clcPara.Item(ctlPara & j.ToString), ITYP.ClsITY011).MaxLength = CInt(drw(i).Item("Value"))
                        Catch
                        End Try
                    Next
                Case "HANKAKUONLY"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).HankakuOnly = CBool(drw(i).Item("Value"))
                        Catch
                        End Try
                    Next
                Case "ZENKAKUONLY"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).ZenkakuOnly = CBool(drw(i).Item("Value"))
                        Catch
                        End Try
                    Next
                Case "ALLOWLOWER"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).AllowLower = CBool(drw(i).Item("Value"))
                        Catch
                        End Try
                    Next
                Case "ALLOWUPPER"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).AllowUpper = CBool(drw(i).Item("Value"))
                        Catch
                        End Try
                    Next
                Case "ALLOWNUMBER"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).AllowNumber = CBool(drw(i).Item("Value"))
                        Catch
                        End Try
                    Next
                Case "CHARACTERCASING"
                    For j = intL To intU
                        Try
                            Select Case (drw(i).Item("Value"))
                                Case "UPPER"
                                    clcPara.Item(ctlPara & j.ToString).CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
                                Case "LOWER"
                                    clcPara.Item(ctlPara & j.ToString).CharacterCasing = System.Windows.Forms.CharacterCasing.Lower
                            End Select
                        Catch
                        End Try
                    Next
                ' The numeric settings from here on match the ones the ClsITY012 overload handles,
                ' applied to each numbered control in turn.
                Case "DECIMALPLACE"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).DecimalPlace = CInt(drw(i).Item("Value"))
                        Catch
                        End Try
                    Next
                Case "FORMATTEXT"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).FormatText = CStr(drw(i).Item("Value"))
                        Catch
                        End Try
                    Next
                Case "MAXVALUE"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).MaxValue = CDec(drw(i).Item("Value"))
                        Catch
                        End Try
                    Next
                Case "MINVALUE"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).MinValue = CDec(drw(i).Item("Value"))
                        Catch
                        End Try
                    Next
                Case "VALUETEXT"
                    For j = intL To intU
                        Try
                            clcPara.Item(ctlPara & j.ToString).ValueText = CDec(drw(i).Item("Value"))
                        Catch
                        End Try
                    Next
            End Select
        Next

    End Sub


End Class
