' Exercises the WeldeVio helpers one fact at a time: XML key/value and code-list files under
' unique temp paths, the ordered hash table, money rounding, Shift-JIS byte string editing, and
' the numeric and date modes of the text box and combo. Control handlers that are not public
' (MyKeyPress, MyLeave, OnEnter, OnLeave) are fetched by reflection and invoked directly, so no
' form or message loop is needed. Tests that could raise a message box run on a background STA
' thread and pass only if that thread ends within 30 seconds, handing results back through
' captured locals.
Imports System.IO
Imports WeldeVio
Imports Xunit

Public Class WeldeVioTests

    ''' <summary>
    ''' A fresh GUID name under the temp folder keeps repeated or parallel runs apart; only the path
    ''' is built, so a caller that never writes it gets a missing file, which the code-list test
    ''' relies on.
    ''' </summary>
    Private Shared Function TempFile(ByVal ext As String) As String
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ext)
    End Function

    <Fact>
    Public Sub GeneralXmlWritesAndReadsBack()
        Dim file As String = TempFile(".xml")
        Dim xml As New clsGeneralXml(file)
        ' initWriteXml comes before any setNewData; the values gathered here reach disk only
        ' through xmlFileMake, and a second instance then reads the file back through initReadXml.
        Assert.True(xml.initWriteXml())
        ' Keys can be three levels deep or one; each is read back later with exactly the same key
        ' path.
        xml.setNewData("K1", "K2", "K3", "V")
        xml.setNewData("S1", "ONE")
        ' The edit replaces the value under S1 before the file is made, so the read-back expects
        ' TWO and not ONE.
        xml.setEditValue("S1", "TWO")
        Assert.True(xml.xmlFileMake())
        Dim back As New clsGeneralXml(file)
        Assert.True(back.initReadXml())
        Assert.Equal("V", back.getValue("K1", "K2", "K3"))
        Assert.Equal("TWO", back.getValue("S1"))
        back.delValue("K1", "K2", "K3")
        ' Once the path is deleted, getValue is expected to give an empty string rather than fail.
        Assert.Equal("", back.getValue("K1", "K2", "K3"))
    End Sub

    <Fact>
    Public Sub CodeListLooksUpCodesAndOrdersByListNo()
        Dim file As String = TempFile(".xml")
        ' The rows are written in reverse LIST_NO order, so the list asserts below show ordering
        ' by LIST_NO (1 then 2), not by position in the file.
        IO.File.WriteAllText(file,
            "<CODE><CODE_LIST><LIST_KEY>TAX</LIST_KEY><ITEM_KEY>02</ITEM_KEY><ITEM_VALUE1>外税</ITEM_VALUE1><ITEM_VALUE2>B</ITEM_VALUE2><LIST_NO>2</LIST_NO></CODE_LIST>" &
            "<CODE_LIST><LIST_KEY>TAX</LIST_KEY><ITEM_KEY>01</ITEM_KEY><ITEM_VALUE1>内税</ITEM_VALUE1><ITEM_VALUE2>A</ITEM_VALUE2><LIST_NO>1</LIST_NO></CODE_LIST></CODE>")
        Dim cl As New clsCodeListXml(file)
        Assert.True(cl.initCodeList())
        ' The third argument picks the output shape: 1 gives ITEM_VALUE1 alone, while 11 gives the
        ' item key, a colon and ITEM_VALUE1, as in 02:外税.
        Assert.Equal("内税", cl.getFindCode("TAX", "01", 1))
        Assert.Equal("02:外税", cl.getFindCode("TAX", "02", 11))
        ' A code not in the list comes back unchanged (99) instead of as a name.
        Assert.Equal("99", cl.getFindCodeToNoCode("TAX", "99", 1))
        ' With True, an empty entry leads the list, followed by the item keys in LIST_NO order.
        Assert.Equal(New Object() {"", "01", "02"}, cl.getCodeList("TAX", True))
        Assert.Equal(New Object() {"01:内税", "02:外税"}, cl.getCodeList_2item("TAX"))
        Dim missing As New clsCodeListXml(TempFile(".xml"))
        ' A path that was never written makes initCodeList return False and leaves ERR_NO at 100.
        Assert.False(missing.initCodeList())
        Assert.Equal(100, missing.ERR_NO)
    End Sub

    <Fact>
    Public Sub HashTableKeepsInsertionOrderAndRenamesDuplicates()
        Dim h As New IT2EXHashTable
        h.Add("B", 1)
        h.Add("A", 2, ">=")
        h.Insert("C", 3, 0)
        ' Insert at index 0 places C ahead of the B and A added earlier, so reading by position
        ' gives C, B, A.
        Assert.Equal(New Object() {"C", "B", "A"}, {h.getKey(0), h.getKey(1), h.getKey(2)})
        Assert.Equal(">=", h.getAddInfo(2))
        ' Adding a key that already exists does not replace it; a new entry is appended under the
        ' key with @ in front, keeping its own value and add info, at index 3.
        h.Add("B", 9, False, "<>")
        Assert.Equal("@B", h.getKey(3))
        Assert.Equal("<>", h.getAddInfo(3))
        ' Removing index 1 drops B and shifts the later entries down, so @B moves from index 3 to
        ' index 2.
        h.RemoveAt(1)
        Assert.Equal(New Object() {"C", "A", "@B"}, {h.getKey(0), h.getKey(1), h.getKey(2)})
        h.Sort()
        ' After Sort, @B comes first, as '@' (0x40) orders before 'A' and 'C', and its value 9
        ' moves with it.
        Assert.Equal("@B", h.getKey(0))
        Assert.Equal(9, h.getItem(0))
    End Sub

    <Fact>
    Public Sub CalculationRoundsByTypeAndCaps()
        Dim calc As New ClsFuncCalculation
        ' Cost is quantity times unit price, 3 × 12.5 = 37.5; the third argument picks the
        ' rounding: 0 gives 38, 1 gives 37, and 2 turns 3 × 12.4 = 37.2 into 38. The cap 999999 is
        ' too high to apply.
        Assert.Equal(38D, calc.GetMoneyOfCost(3, 12.5D, 0, 999999))
        Assert.Equal(37D, calc.GetMoneyOfCost(3, 12.5D, 1, 999999))
        Assert.Equal(38D, calc.GetMoneyOfCost(3, 12.4D, 2, 999999))
        ' Type 0 on -37.5 gives -38, so rounding works on the magnitude rather than toward
        ' positive infinity.
        Assert.Equal(-38D, calc.GetMoneyOfCost(-3, 12.5D, 0, 999999))
        ' 30 × 12.5 = 375 is over the cap of 100, so the result is clipped to 100.
        Assert.Equal(100D, calc.GetMoneyOfSalePrice(30, 12.5D, 0, 100))
        Dim m As New ClsFuncMathematics
        ' 2.345 to two places gives 2.35, not banker's 2.34; a negative place count rounds left of
        ' the point, 1250 to 1300.
        Assert.Equal(2.35D, m.Round(2.345D, 2))
        Assert.Equal(1300D, m.Round(1250D, -2))
        Assert.Equal(1.24D, m.RoundUp(1.231D, 2))
        ' RoundDown takes -1.234 to -1.24 (toward negative infinity), whereas RoundDownFix below
        ' cuts toward zero and gives -1.23.
        Assert.Equal(-1.24D, m.RoundDown(-1.234D, 2))
        Assert.Equal(-1.23D, m.RoundDownFix(-1.234D, 2))
    End Sub

    <Fact>
    Public Sub StringEditCountsShiftJisBytes()
        Dim s As New ClsFuncStringEdit
        ' A and B count one byte each and あ counts two in Shift-JIS, 4 in all.
        Assert.Equal(4, s.LenB("ABあ"))
        ' Four bytes end exactly after あ, so the whole two-byte character fits and い is dropped.
        Assert.Equal("ABあ", s.LeftB("ABあい", 4))
        Assert.Equal("あ", s.RightB("ABあ", 2))
        ' From byte 2, three bytes cover B (one) and あ (two).
        Assert.Equal("Bあ", s.MidB("ABあ", 2, 3))
        ' あ takes 2 of the 4 bytes, so two spaces are appended.
        Assert.Equal("あ  ", s.RPadB("あ", 4))
        ' The length stays six: XY takes the place of cd at byte offset 2 instead of pushing ef to
        ' the right.
        Assert.Equal("abXYef", s.ByteInsert("abcdef", "XY", 2))
    End Sub

    <Fact>
    Public Sub TextBoxNumericModeFiltersKeysAndRoundsFraction()
        Dim tb As New IT2EXCtextBox
        tb.TextMode = 1
        tb.DecimalPlace = 0
        Dim e As New KeyPressEventArgs("."c)
        ' With TextMode 1 and no decimal places, a '.' keypress is marked Handled, meaning it is
        ' swallowed; the digit below is let through.
        GetType(IT2EXCtextBox).GetMethod("MyKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tb, New Object() {tb, e})
        Assert.True(e.Handled)
        Dim d As New KeyPressEventArgs("7"c)
        GetType(IT2EXCtextBox).GetMethod("MyKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tb, New Object() {tb, d})
        Assert.False(d.Handled)
        tb.MaxValue = 100
        tb.FractionMode = True
        tb.FractionType = 3
        ' FractionType 3 rounds up: 1.231 to two places becomes 1.24, within MaxValue 100, and
        ' lands in ValueText.
        tb.RoundOffFraction(1.231D, 2)
        Assert.Equal(1.24D, tb.ValueText)
    End Sub

    ' 数値モードのコンボは設定した書式で値を出す（値の設定・書式の設定・フィールドを抜けた時）
    <Fact>
    Public Sub ComboNumericModeShowsValueInItsFormat()
        Dim cb As New IT2EXCcmbBox
        cb.TextMode = 1
        cb.MaxValue = 99999999
        cb.ValueText = 1234567
        ' Setting the format after the value still reformats the shown Text, and a later ValueText
        ' is shown in the same format.
        cb.FormatText = "#,##0"
        Assert.Equal("1,234,567", cb.Text)
        cb.ValueText = 7654321
        Assert.Equal("7,654,321", cb.Text)
        ' Leaving the field keeps the grouped text, while ValueText still returns the bare number.
        GetType(IT2EXCcmbBox).GetMethod("MyLeave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cb, New Object() {cb, EventArgs.Empty})
        Assert.Equal("7,654,321", cb.Text)
        Assert.Equal(7654321D, cb.ValueText)
    End Sub

    ' 日付モードのコンボは 6 桁（YYMMDD）の年を今の西暦の上 2 桁で補う（日付の表示形式によらない）
    <Fact>
    Public Sub ComboDateModeCompletesSixDigitYear()
        Dim before As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            ' A fixed culture keeps the result independent of the machine's date format; Finally
            ' restores the old culture even when the assert fails.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
            Dim cb As New IT2EXCcmbBox
            cb.TextMode = 2
            cb.Text = "261201"
            ' The expected value is the first two digits of the current four-digit year followed
            ' by the six typed digits.
            Assert.Equal(Now.ToString("yyyy").Substring(0, 2) & "261201", cb.CheckDateChange(cb.Text))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = before
        End Try
    End Sub

    ' A text box whose designer leaves MaxLength at 0 (004 frmOutputBase's txtWhere11 ...) keeps what is typed
    ' (the old check refused every character with a message box, which here would never close).
    <Fact>
    Public Sub TextBoxWithoutMaxLengthKeepsTypedText()
        Dim typed As String = Nothing
        ' On its own background STA thread a modal message box would block only that thread, and
        ' the timed Join then fails the test instead of hanging the run.
        Dim t As New Threading.Thread(Sub()
                                          Dim tb As New IT2EXCtextBox
                                          tb.MaxLength = 0
                                          ' OnEnter is raised before typing so the box goes
                                          ' through its entry handling with MaxLength 0.
                                          GetType(IT2EXCtextBox).GetMethod("OnEnter", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tb, New Object() {EventArgs.Empty})
                                          tb.Text = "ABC"
                                          ' typed is written on the worker thread and read only
                                          ' after Join has returned True.
                                          typed = tb.Text
                                      End Sub)
        t.IsBackground = True
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        Assert.True(t.Join(30000), "the text box showed a message box")
        Assert.Equal("ABC", typed)
    End Sub

    ' 最小値 10 の数値欄: 全選択して 25 と打てる (1 桁目の 2 で止めない)。抜けた時には最小値を守り、5 は 10 になる
    <Fact>
    Public Sub TextBoxWithAMinimumTakesATypedValueAndKeepsTheMinimumOnLeave()
        Dim shown As New List(Of String)
        Dim t As New Threading.Thread(Sub()
                                          Dim tb As New IT2EXCtextBox
                                          tb.TextMode = 1
                                          tb.MaxValue = 100
                                          tb.MinValue = 10
                                          tb.ValueText = 50
                                          ' raise calls a protected On* handler by name through
                                          ' reflection with empty event args.
                                          Dim raise As Action(Of String) = Sub(name) GetType(IT2EXCtextBox).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tb, New Object() {EventArgs.Empty})
                                          raise("OnEnter")
                                          tb.SelectAll()
                                          ' Select all then 2 replaces the 50, and 5 is added
                                          ' after it, giving 25; the lone 2, below the minimum 10,
                                          ' has to be accepted while typing.
                                          tb.SelectedText = "2"
                                          tb.SelectedText = "5"
                                          shown.Add(tb.Text & "|" & tb.ValueText)
                                          tb.SelectAll()
                                          ' A lone 5 is kept while editing and raised to the
                                          ' minimum only by OnLeave, so both Text and ValueText
                                          ' read 10.
                                          tb.SelectedText = "5"
                                          raise("OnLeave")
                                          shown.Add(tb.Text & "|" & tb.ValueText)
                                      End Sub)
        t.IsBackground = True
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        Assert.True(t.Join(30000), "the text box showed a message box")
        ' The two snapshots are compared in order: after typing, then after leaving.
        Assert.Equal({"25|25", "10|10"}, shown)
    End Sub

    ' 数値モードのコンボも同じ: 最小値 10 で全選択して 25 と打てる。抜けた時には 5 が 10 になる
    <Fact>
    Public Sub ComboWithAMinimumTakesATypedValueAndKeepsTheMinimumOnLeave()
        Dim shown As New List(Of String)
        Dim t As New Threading.Thread(Sub()
                                          ' Same steps and expectations as the text box test
                                          ' above, here on the combo in numeric mode.
                                          Dim cb As New IT2EXCcmbBox
                                          cb.TextMode = 1
                                          cb.MaxValue = 100
                                          cb.MinValue = 10
                                          cb.ValueText = 50
                                          Dim raise As Action(Of String) = Sub(name) GetType(IT2EXCcmbBox).GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cb, New Object() {EventArgs.Empty})
                                          raise("OnEnter")
                                          cb.SelectAll()
                                          cb.SelectedText = "2"
                                          cb.SelectedText = "5"
                                          shown.Add(cb.Text & "|" & cb.ValueText)
                                          cb.SelectAll()
                                          cb.SelectedText = "5"
                                          raise("OnLeave")
                                          shown.Add(cb.Text & "|" & cb.ValueText)
                                      End Sub)
        t.IsBackground = True
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        Assert.True(t.Join(30000), "the combo showed a message box")
        Assert.Equal({"25|25", "10|10"}, shown)
    End Sub

End Class
