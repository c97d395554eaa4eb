' Shows the rows in drcDenTemp in a fixed grid of 13 detail rows, pages through them with a
' vertical scroll bar, and switches the form between criteria entry (mode 0) and detail display
' (mode 1). The toolbar drives the flow. Image index 2 checks the two period fields and calls
' LPblnChangeMode(1), which reads data through LPblnReadDB and fills the grid through
' LPblnDisplay. Image index 1 returns to mode 0 and clears the form through LPsubInitForm.
' Scrolling sets intStartRow and redraws the same grid, and P_strScrollFLG tells LPblnDisplay not
' to reset the scroll position. The ValueChanged handler is detached around every redraw and
' reset, and the setConvW functions turn stored codes into "code:label" text for the grid.
Imports ITZP

Partial Public Class ClsITOPF121
    Inherits System.Windows.Forms.Form

    '2017/05/26 ADD START
    '2017/05/26 ADD END

    '検索されたデータの件数


    Private Function LPblnDisplay(ByVal blnInit As Boolean) As Object
        ' Returns True once the grid is filled. Any exception is shown in a message box and False
        ' is returned, which LPblnChangeMode reports to its caller as 0.
        Try
            '2017/05/26 ADD START

            If P_strScrollFLG = "" Then
                'VScrollBar の設定
                Me.ctlVScrollBar.Maximum = Me.drcDenTemp.Count
                If Me.drcDenTemp.Count > 0 Then
                    Me.ctlVScrollBar.Value = 1
                End If

                intStartRow = 1
            End If

            ' At most 13 rows fit on screen, so G_intDataCount is the lesser of the query count
            ' and 13: 20 rows gives 13 and 5 rows gives 5.
            If G_intSQLCount > 13 Then
                G_intDataCount = 13
            Else
                G_intDataCount = G_intSQLCount
            End If

            '2017/05/26 ADD END

            Dim i As Integer
            ' All 13 rows are blanked first so that no value from the previous page or search
            ' stays in a row that is about to be refilled or hidden.
            For i = 1 To 13
                CType(clcDetail.Item("txtMse" & i.ToString), ITYP.ClsITY011).Text = ""
                CType(clcDetail.Item("txtDenNO" & i.ToString), ITYP.ClsITY011).Text = ""
                CType(clcDetail.Item("txtDenKbn" & i.ToString), ITYP.ClsITY011).Text = ""
                CType(clcDetail.Item("txtTokuK" & i.ToString), ITYP.ClsITY011).Text = ""
                CType(clcDetail.Item("txtKenDT" & i.ToString), ITYP.ClsITY011).Text = ""
                CType(clcDetail.Item("txtSeiK" & i.ToString), ITYP.ClsITY012).ValueText = 0
                CType(clcDetail.Item("txtSeiT" & i.ToString), ITYP.ClsITY012).ValueText = 0
                CType(clcDetail.Item("txtSeiKbn" & i.ToString), ITYP.ClsITY011).Text = ""
                CType(clcDetail.Item("txtShrK" & i.ToString), ITYP.ClsITY012).ValueText = 0
                CType(clcDetail.Item("txtShrH" & i.ToString), ITYP.ClsITY011).Text = ""
                CType(clcDetail.Item("txtShrKbn" & i.ToString), ITYP.ClsITY011).Text = ""
            Next


            Dim j As Integer
            ' Only the first G_intDataCount screen rows are shown and filled. This needs
            ' intStartRow + G_intDataCount - 1 rows to exist in drcDenTemp.
            For j = 1 To G_intDataCount
                CType(clcDetail.Item("txtMse" & j.ToString), ITYP.ClsITY011).Visible = True
                CType(clcDetail.Item("txtDenNO" & j.ToString), ITYP.ClsITY011).Visible = True
                CType(clcDetail.Item("txtDenKbn" & j.ToString), ITYP.ClsITY011).Visible = True
                CType(clcDetail.Item("txtTokuK" & j.ToString), ITYP.ClsITY011).Visible = True
                CType(clcDetail.Item("txtKenDT" & j.ToString), ITYP.ClsITY011).Visible = True
                CType(clcDetail.Item("txtSeiK" & j.ToString), ITYP.ClsITY012).Visible = True
                CType(clcDetail.Item("txtSeiT" & j.ToString), ITYP.ClsITY012).Visible = True
                CType(clcDetail.Item("txtSeiKbn" & j.ToString), ITYP.ClsITY011).Visible = True
                CType(clcDetail.Item("txtShrK" & j.ToString), ITYP.ClsITY012).Visible = True
                CType(clcDetail.Item("txtShrH" & j.ToString), ITYP.ClsITY011).Visible = True
                CType(clcDetail.Item("txtShrKbn" & j.ToString), ITYP.ClsITY011).Visible = True


                Dim wkRow As DataRow
                ' Screen row j shows data index j - 1 + (intStartRow - 1), so with intStartRow 5
                ' screen rows 1 to 13 show indexes 4 to 16. With 20 rows and a LargeChange of 13,
                ' user scrolling reaches at most Value 20 - 13 + 1 = 8, so the last page ends at
                ' index 19, the final row.
                wkRow = drcDenTemp.Item(j - 1 + (Me.intStartRow - 1))

                ' Each DBNull is replaced in the row itself with "" or 0. The rows behind
                ' drcDenTemp keep these values after display, and the comparisons and conversions
                ' below never see DBNull.
                If IsDBNull(wkRow.Item("SHH_MSE_NM")) Then wkRow.Item("SHH_MSE_NM") = ""
                If IsDBNull(wkRow.Item("SHH_DEN_NO")) Then wkRow.Item("SHH_DEN_NO") = ""
                If IsDBNull(wkRow.Item("SHH_DEN_KBN")) Then wkRow.Item("SHH_DEN_KBN") = ""
                If IsDBNull(wkRow.Item("SHH_URI_KBN")) Then wkRow.Item("SHH_URI_KBN") = ""
                If IsDBNull(wkRow.Item("SHH_KEN_DT")) Then wkRow.Item("SHH_KEN_DT") = 0
                If IsDBNull(wkRow.Item("SHH_SK_GAK")) Then wkRow.Item("SHH_SK_GAK") = 0
                If IsDBNull(wkRow.Item("SHH_SHO_GAK")) Then wkRow.Item("SHH_SHO_GAK") = 0
                If IsDBNull(wkRow.Item("SHH_SK_KBN")) Then wkRow.Item("SHH_SK_KBN") = ""
                If IsDBNull(wkRow.Item("SHH_SHR_GAK")) Then wkRow.Item("SHH_SHR_GAK") = 0
                If IsDBNull(wkRow.Item("SHH_SHR_HO")) Then wkRow.Item("SHH_SHR_HO") = ""
                If IsDBNull(wkRow.Item("SHH_SHR_KBN")) Then wkRow.Item("SHH_SHR_KBN") = ""


                    ' A zero date is shown blank. Otherwise the eight-digit yyyymmdd number is
                    ' formatted with slashes as yyyy/mm/dd.
                    If wkRow.Item("SHH_KEN_DT") = 0 Then
                        CType(clcDetail.Item("txtKenDT" & j.ToString), ITYP.ClsITY011).Text = ""
                    Else
                        CType(clcDetail.Item("txtKenDT" & j.ToString), ITYP.ClsITY011).Text = Format(wkRow.Item("SHH_KEN_DT"), "0000/00/00")
                    End If

                    CType(clcDetail.Item("txtMse" & j.ToString), ITYP.ClsITY011).Text = wkRow.Item("SHH_MSE_NM")
                    CType(clcDetail.Item("txtDenNO" & j.ToString), ITYP.ClsITY011).Text = wkRow.Item("SHH_DEN_NO")
                    ' Code columns go through the setConvW functions to show "code:label" text,
                    ' while names, numbers and amounts are shown as stored.
                    CType(clcDetail.Item("txtDenKbn" & j.ToString), ITYP.ClsITY011).Text = setConvW_denk(wkRow.Item("SHH_DEN_KBN"))
                    CType(clcDetail.Item("txtTokuK" & j.ToString), ITYP.ClsITY011).Text = setConvW_Toku(wkRow.Item("SHH_URI_KBN"))
                    CType(clcDetail.Item("txtSeiK" & j.ToString), ITYP.ClsITY012).Text = wkRow.Item("SHH_SK_GAK")
                    CType(clcDetail.Item("txtSeiT" & j.ToString), ITYP.ClsITY012).Text = wkRow.Item("SHH_SHO_GAK")
                    CType(clcDetail.Item("txtSeiKbn" & j.ToString), ITYP.ClsITY011).Text = setConvW_SeiK(wkRow.Item("SHH_SK_KBN"))
                    CType(clcDetail.Item("txtShrK" & j.ToString), ITYP.ClsITY012).Text = wkRow.Item("SHH_SHR_GAK")
                    CType(clcDetail.Item("txtShrH" & j.ToString), ITYP.ClsITY011).Text = setConvW_ShrH(wkRow.Item("SHH_SHR_HO"))
                    CType(clcDetail.Item("txtShrKbn" & j.ToString), ITYP.ClsITY011).Text = setConvW_ShrK(wkRow.Item("SHH_SHR_KBN"))

            Next

            Dim k As Integer
            ' Rows past the data count stay hidden. When 13 or more rows exist, this loop runs
            ' zero times.
            For k = G_intDataCount + 1 To 13
                CType(clcDetail.Item("txtMse" & k.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail.Item("txtDenNO" & k.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail.Item("txtDenKbn" & k.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail.Item("txtTokuK" & k.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail.Item("txtKenDT" & k.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail.Item("txtSeiK" & k.ToString), ITYP.ClsITY012).Visible = False
                CType(clcDetail.Item("txtSeiT" & k.ToString), ITYP.ClsITY012).Visible = False
                CType(clcDetail.Item("txtSeiKbn" & k.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail.Item("txtShrK" & k.ToString), ITYP.ClsITY012).Visible = False
                CType(clcDetail.Item("txtShrH" & k.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail.Item("txtShrKbn" & k.ToString), ITYP.ClsITY011).Visible = False
            Next

            '--------------------------------------------------------------------
            '　スクロールの調整
            '　　・スクロールバーは、データの行数が多いときだけ表示する
            '--------------------------------------------------------------------
            'VScrollBarのLargeChangeがMaximumより大きい場合、エラーが発生する
            '2017/05/26 MOD START
            If 13 > Me.drcDenTemp.Count Then
                ' The bar is shown when there is at least one full screen of rows, so exactly 13
                ' rows still shows it.
                ctlVScrollBar.Visible = False
            Else
                ctlVScrollBar.Visible = True
            End If
            '2017/05/26 MOD END

            LPblnDisplay = True
            Exit Function

        Catch ex As Exception
            MsgBox(ex.ToString())
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Switches between mode 0 (criteria entry) and mode 1 (detail display), returning -1 on
    ''' success and 0 on failure. Callers test the result with Not, which is bitwise on an Integer:
    ''' Not -1 is 0 and lets them go on, while Not 0 is -1 and makes them stop. A mode value other
    ''' than 0 or 1 matches no case, but it is still stored in intGamenMode and -1 is returned.
    ''' </summary>
    Private Function LPblnChangeMode(ByVal intNextGamenMode As Integer, Optional ByVal intKinoutMode As Integer = 0) As Integer
        Select Case intNextGamenMode
            Case 0
                'Character Pattern
                grpCriteria.Enabled = True
                grpDetail.Enabled = False

                'Add Start 20040610
                GrpTL.Enabled = False
                tbbCommit.Enabled = True

                BtnReset.Enabled = False
                'Add End   20040610

                LPsubSetEvent(False)
                ' Events were detached just above because LPsubInitForm sets the scroll bar's
                ' Value, which would otherwise fire the scroll handler and redraw the emptied
                ' grid.
                LPsubInitForm()
                LPsubSetEvent(True)
                ' blnChange is cleared after the reset so the form starts unmodified, and
                ' G_strHeadBody is set to "HEAD" here and "BODY" in mode 1.
                blnChange = False
                G_strHeadBody = "HEAD"

            Case 1
                'Character Pattern
                grpCriteria.Enabled = False
                grpDetail.Enabled = True

                'Add Start 20040610
                GrpTL.Enabled = True
                tbbCommit.Enabled = False

                BtnReset.Enabled = True
                'Add End   20040610

                LPsubSetEvent(False)
                ' When reading fails, the form falls back to mode 0, which reattaches the scroll
                ' handler. Exit Function leaves the result at its default 0, so the caller stops.
                If LPblnReadDB() = False Then
                    LPblnChangeMode(0)
                    Exit Function
                End If

                'データが存在した場合
                If Not LPblnDisplay(True) Then
                    ' A display failure also returns 0, but it does not call mode 0 as the read
                    ' failure does.
                    LPblnChangeMode = 0
                    Exit Function
                End If


                LPsubSetEvent(True)
                G_strHeadBody = "BODY"
                blnChange = False
        End Select
        ' intGamenMode is updated only on paths that reach the end, after the chosen mode's steps
        ' have run.
        intGamenMode = intNextGamenMode
        LPblnChangeMode = -1

    End Function


    ''' <summary>
    ''' Returns the detail area to its empty state. All 13 grid rows are hidden, and the direct
    ''' children of grpDetail are reset by exact type, so a control derived from one of these types
    ''' is not matched by GetType Is.
    ''' </summary>
    Private Sub LPsubInitForm()

        Dim ctlItem As Control

        For i As Integer = 1 To 13

            CType(clcDetail.Item("txtMse" & i.ToString), ITYP.ClsITY011).Visible = False
            CType(clcDetail.Item("txtDenNO" & i.ToString), ITYP.ClsITY011).Visible = False
            CType(clcDetail.Item("txtDenKbn" & i.ToString), ITYP.ClsITY011).Visible = False
            CType(clcDetail.Item("txtTokuK" & i.ToString), ITYP.ClsITY011).Visible = False
            CType(clcDetail.Item("txtKenDT" & i.ToString), ITYP.ClsITY011).Visible = False
            CType(clcDetail.Item("txtSeiK" & i.ToString), ITYP.ClsITY012).Visible = False
            CType(clcDetail.Item("txtSeiT" & i.ToString), ITYP.ClsITY012).Visible = False
            CType(clcDetail.Item("txtSeiKbn" & i.ToString), ITYP.ClsITY011).Visible = False
            CType(clcDetail.Item("txtShrK" & i.ToString), ITYP.ClsITY012).Visible = False
            CType(clcDetail.Item("txtShrH" & i.ToString), ITYP.ClsITY011).Visible = False
            CType(clcDetail.Item("txtShrKbn" & i.ToString), ITYP.ClsITY011).Visible = False

            ctlVScrollBar.Visible = False

        Next

        'Itemの初期化
        'Textbox
        ctlItem = New ITYP.ClsITY011
        ' grpDetail.Controls holds only direct children, so controls inside nested containers are
        ' not reset by these loops.
        For Each ctlItem In grpDetail.Controls
            If ctlItem.GetType Is GetType(ITYP.ClsITY011) Then
                CType(ctlItem, ITYP.ClsITY011).Text = String.Empty
            End If
        Next

        'NumText
        ctlItem = New ITYP.ClsITY012
        For Each ctlItem In grpDetail.Controls
            If ctlItem.GetType Is GetType(ITYP.ClsITY012) Then
                CType(ctlItem, ITYP.ClsITY012).ValueText = 0
            End If
        Next

        'ComboBox
        ctlItem = New ComboBox
        For Each ctlItem In grpDetail.Controls
            If ctlItem.GetType Is GetType(ComboBox) Then
                ' SelectedIndex -1 leaves each combo box with no selection.
                CType(ctlItem, ComboBox).SelectedIndex = -1
            End If
        Next

        'DateTimePicker
        ctlItem = New DateTimePicker
        For Each ctlItem In grpDetail.Controls
            If ctlItem.GetType Is GetType(DateTimePicker) Then
                CType(ctlItem, DateTimePicker).Value = Date.Today
            End If
        Next


        'PictureBox
        ctlItem = New PictureBox
        For Each ctlItem In grpDetail.Controls
            If ctlItem.GetType Is GetType(PictureBox) Then
                CType(ctlItem, PictureBox).Visible = False
            End If
        Next

        'スクロールバーの設定
        Me.ctlVScrollBar.Maximum = 13
        ' LargeChange equals the 13 visible rows, so one page of scrolling moves a full screen. It
        ' also equals the Maximum of 13 set above, so LargeChange is not larger than Maximum here.
        Me.ctlVScrollBar.LargeChange = 13
        Me.ctlVScrollBar.Value = 1


    End Sub

    ''' <summary>
    ''' ctlVScrollBar_ValueChanged is also wired by its Handles clause, so a False then True pair
    ''' leaves one subscription. Two True calls in a row would make each scroll redraw twice.
    ''' </summary>
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)
        'イベント制御
        If blnOn Then
            AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        Else
            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        End If
    End Sub

    ''' <summary>
    ''' Renders a value as an SQL literal. DBNull becomes NULL, or with blnReplace becomes '' for
    ''' strings and 0 otherwise. Strings are quoted with each single quote doubled, so it's becomes
    ''' 'it''s', and other values are inserted as their string form without quotes.
    ''' </summary>
    Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False) As String
        If IsDBNull(objCol) Then
            If blnReplace Then
                If blnString Then
                    Return "''"
                Else
                    Return "0"
                End If
            Else
                Return "NULL"
            End If
        Else
            Dim objValue As Object = CStr(objCol)
            If blnString Then
                Return "'" & Replace(CStr(objValue), "'", "''") & "'"
            Else
                Return CStr(objValue)
            End If
        End If
    End Function

    ''' <summary>
    ''' Builds a "column = literal" fragment only when the column differs between drOrigin and
    ''' drUpdated. Both DBNull, or both non-null and equal, gives an empty string. Otherwise it
    ''' returns a new line, a leading comma unless blnComma is False, and the assignment: original 5
    ''' and updated 7 on column QTY gives vbCrLf &amp; ",QTY = 7". blnUpdated is set to True but
    ''' never back to False, so one flag passed through many calls tells whether any column changed.
    ''' </summary>
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, ByVal strColName As String, ByRef drOrigin As DataRow, ByRef drUpdated As DataRow, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False, Optional ByVal blnComma As Boolean = True) As String
        If IsDBNull(drOrigin.Item(strColName)) And IsDBNull(drUpdated.Item(strColName)) Then
            Return String.Empty
        ElseIf Not IsDBNull(drOrigin.Item(strColName)) And Not IsDBNull(drUpdated.Item(strColName)) AndAlso drOrigin.Item(strColName) = drUpdated.Item(strColName) Then
            Return String.Empty
        Else
            Dim strSQL As String = vbCrLf
            If blnComma Then
                strSQL &= ","
            End If
            strSQL = strSQL & strColName & " = "
            strSQL = strSQL & LPstrEditSQL(drUpdated.Item(strColName), blnString, blnReplace)
            blnUpdated = True
            Return strSQL
        End If
    End Function

    ''' <summary>
    ''' Only re-reads data through LPblnReadDB and passes on its result; it does not redraw the
    ''' grid.
    ''' </summary>
    Private Function LPblnMeisaiDisp() As Boolean
        If LPblnReadDB() = False Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Looks up the BINDTRN setting for control strName on this form and uses the VALUE of the
    ''' first returned row as a column name. It returns that column's value in drCurrent as a
    ''' string, or an empty string when no setting is found, the table has no such column, or the
    ''' value is DBNull.
    ''' </summary>
    Private Function LPstrGetBindTrnValue(ByVal strName As String, ByRef drCurrent As DataRow) As String
        Dim drConf() As DataRow
        Dim dtConf As DataTable = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(MyClsSubID)
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, "BINDTRN", dtConf, drConf)
        If drConf.GetLength(0) = 0 Then
            Return String.Empty
        End If

        Dim strColName As String = CStr(drConf(0).Item("VALUE"))
        For Each dcCol As DataColumn In drCurrent.Table.Columns
            If dcCol.ColumnName = strColName Then
                If IsDBNull(drCurrent.Item(strColName)) Then
                    Return String.Empty
                End If
                Return CStr(drCurrent.Item(strColName))
            End If
        Next
        Return String.Empty
    End Function

    ''' <summary>
    ''' Both toolbars share this handler and are told apart by the sender's control name. On the
    ''' main toolbar, the button's ImageIndex selects the action.
    ''' </summary>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        Select Case CType(sender, Control).Name
            Case "ctlToolBar_Exit"
                Me.Close()
            Case "ctlToolBar"
                Select Case e.Button.ImageIndex
                    Case 1
                        ' ImageIndex 1 returns the form to criteria mode. Not on the Integer
                        ' result stops here only when it is 0.
                        If Not LPblnChangeMode(0) Then
                            Exit Sub
                        End If
                    Case 2
                        ' ImageIndex 2 needs both cboSimeDT and cboKikanFrom to be non-blank after
                        ' trimming before detail mode reads data.
                        If Trim(cboSimeDT.Text) = String.Empty Then
                            MsgBox("締年月日を選択して下さい", MsgBoxStyle.Exclamation, Me.Text)
                            Exit Sub
                        End If
                        If Trim(cboKikanFrom.Text) = String.Empty Then
                            MsgBox("対象期間を選択して下さい", MsgBoxStyle.Exclamation, Me.Text)
                            Exit Sub
                        End If
                        If Not LPblnChangeMode(1) Then
                            Exit Sub
                        End If
                End Select
        End Select
        ' Reached only when no branch exits early; the form is re-enabled whatever action ran.
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Sets the scroll flag so LPblnDisplay keeps the current bar Value and intStartRow instead of
    ''' resetting them to row 1, and clears the flag after the redraw.
    ''' </summary>
    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlVScrollBar.ValueChanged
        P_strScrollFLG = "1"
        ' A Value of 0 is treated as row 1, so Values 0 and 1 both start at data index 0, while
        ' Value 5 shows indexes 4 to 16.
        If ctlVScrollBar.Value = 0 Then
            intStartRow = 1
        Else
            intStartRow = ctlVScrollBar.Value
        End If
        ' The handler is detached during the redraw so that nothing LPblnDisplay does to the bar
        ' triggers this handler again.
        LPsubSetEvent(False)
        LPblnDisplay(False)
        LPsubSetEvent(True)
        P_strScrollFLG = ""
    End Sub

    ''' <summary>
    ''' Turns stored codes into "code:label" text. Codes with no match fall through to a plain
    ''' string conversion, so they are shown as stored, without a label.
    ''' </summary>
    Private Function setConvW_denk(ByVal obj As Object) As String
        ' DBNull gives an empty string. When called from LPblnDisplay the value is never DBNull,
        ' because nulls were already replaced with "", and CStr("") also gives an empty string.
        If IsDBNull(obj) Then
            Return ""
        End If

        Dim strRet As String
        ' Chain code 10001 has its own table: codes 23 and 24 get labels only there, and code 21
        ' is labelled by the closing date.
        Select Case ITZ99Z.p_strChainCD
            Case "10001"
                Select Case CStr(obj)
                    Case "31"
                        strRet = "31:仕入"
                    Case "21"
                        ' The cboSimeDT text with slashes removed is compared as a string against
                        ' the cut-off. For eight-digit yyyymmdd text, string order matches date
                        ' order, so earlier closing dates show 21 as 仕入, and the cut-off day and
                        ' later show 返品.
                        If cboSimeDT.Text.Replace("/", "") < "20170120" Then
                            strRet = "21:仕入"
                        Else
                            strRet = "21:返品"
                        End If
                    Case "23"
                        strRet = "23:返品"
                    Case "11"
                        strRet = "11:値引"
                    Case "24"
                        strRet = "24:値引"
                    Case Else
                        strRet = CStr(obj)
                End Select
            Case Else
                Select Case CStr(obj)
                    Case "31"
                        strRet = "31:仕入"
                    Case "21"
                        strRet = "21:返品"
                    Case "11"
                        strRet = "11:値引"
                    Case Else
                        strRet = CStr(obj)
                End Select
        End Select
        Return strRet
    End Function

    Private Function setConvW_Toku(ByVal obj As Object) As String
        If IsDBNull(obj) Then
            Return ""
        End If

        Dim strRet As String
        ' Codes match on their string form, so only exactly "1" or "9" gets a label.
        Select Case CStr(obj)
            Case "1"
                strRet = "1:定番"
            Case "9"
                strRet = "9:特売"
            Case Else
                strRet = CStr(obj)
        End Select
        Return strRet
    End Function

    Private Function setConvW_SeiK(ByVal obj As Object) As String
        If IsDBNull(obj) Then
            Return ""
        End If

        Dim strRet As String
        ' Codes match as strings, so a leading zero matters: "00" gets a label, but "0" is shown
        ' as stored.
        Select Case CStr(obj)
            Case "00"
                strRet = "00:通常請求"
            Case "01"
                strRet = "01:再請求"
            Case "02"
                strRet = "02:前月請求"
            Case "03"
                strRet = "03:前月再請求"
            Case Else
                strRet = CStr(obj)
        End Select
        Return strRet
    End Function

    Private Function setConvW_ShrK(ByVal obj As Object) As String
        If IsDBNull(obj) Then
            Return ""
        End If

        Dim strRet As String
        ' Only codes 20, 30 and 40 get labels; any other code, including one with extra spaces,
        ' passes through unchanged.
        Select Case CStr(obj)
            Case "20"
                strRet = "20:支払"
            Case "30"
                strRet = "30:支払訂正"
            Case "40"
                strRet = "40:未検収"
            Case Else
                strRet = CStr(obj)
        End Select
        Return strRet
    End Function

    Private Function setConvW_ShrH(ByVal obj As Object) As String
        If IsDBNull(obj) Then
            Return ""
        End If

        Dim strRet As String
        ' Only code 20 has a label. Every other payment method is shown as stored.
        If CStr(obj) = "20" Then
            strRet = "20:振込"
        Else
            strRet = CStr(obj)
        End If
        Return strRet
    End Function

End Class
