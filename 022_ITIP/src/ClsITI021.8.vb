' Loads and prints the detail rows of this form, driven by a row of filter combo boxes. Every
' combo change goes through LPblnMeisaiDisp, which reads all combo texts into one key, checks the
' delivery date range, and re-reads data only when the key differs from G_strOLDKEY. LPsubInitForm
' sets that old key back to a fixed string so the next comparison reloads. The print and preview
' buttons need lines marked in clcLine; they then resolve schema and report paths from system
' configuration, build the dataset from the SQL made by LPstrMakeSQL, and preview or print it.
' LPstrEditSQL and LPstrEditUpdSQL turn DataRow values into SQL literals and SET fragments.
Imports ITYP
Imports ITZP

Partial Public Class ClsITI021
    Inherits System.Windows.Forms.Form


#Region "ローカル関数"

    ''' <summary>
    ''' Resets the detail area in two passes. First it hides every control of each numbered detail
    ''' row, looking each one up in clcDetail by base name plus row number. Then it clears the
    ''' controls placed directly in grpDetail, one control type at a time.
    ''' </summary>
    Private Sub LPsubInitForm()
        Dim ctlControl As Control
        Dim ctlType As Control
        Dim intLoopCnt As Integer
        ' Rows are numbered from 1 to c_INTMAXDETAIL, so for row 3 the keys are "btnMeisai3",
        ' "txtMSimeDT3" and so on. Every base name here must match the keys used when clcDetail
        ' was filled.
        For intLoopCnt = 1 To c_INTMAXDETAIL
            CType(clcDetail("btnMeisai" & intLoopCnt.ToString), Button).Visible = False
            CType(clcDetail("txtMSimeDT" & intLoopCnt.ToString), ClsITY011).Visible = False
            CType(clcDetail("lblSNouhinDT" & intLoopCnt.ToString), System.Windows.Forms.Label).Visible = False
            CType(clcDetail("lblSDenTotal" & intLoopCnt.ToString), System.Windows.Forms.Label).Visible = False
            CType(clcDetail("txtDenNO" & intLoopCnt.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtKaiinNM" & intLoopCnt.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtHachuSeiCD" & intLoopCnt.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtHachuJigCD" & intLoopCnt.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtJokyo" & intLoopCnt.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtMShounin" & intLoopCnt.ToString), ClsITY011).Visible = False
            CType(clcDetail("ChkPrint" & intLoopCnt.ToString), CheckBox).Visible = False
            CType(clcDetail("txtMRoot" & intLoopCnt.ToString), ClsITY011).Visible = False
            CType(clcDetail("lblKNouhinDT" & intLoopCnt.ToString), System.Windows.Forms.Label).Visible = False
            CType(clcDetail("lblKDenTotal" & intLoopCnt.ToString), System.Windows.Forms.Label).Visible = False
            CType(clcDetail("txtRenDenNO" & intLoopCnt.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtNounyuNM" & intLoopCnt.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtNounyusakiCD" & intLoopCnt.ToString), ClsITY011).Visible = False
            CType(clcDetail("txtKaiinJigCD" & intLoopCnt.ToString), ClsITY011).Visible = False
            CType(clcDetail("ChkShounin" & intLoopCnt.ToString), CheckBox).Visible = False
            CType(clcDetail("txtFree" & intLoopCnt.ToString), ClsITY011).Visible = False

            Me.ctlVScrollBar.Visible = False
        Next intLoopCnt

        'グループ内の初期化
        '文字初期値
        ctlType = New ClsITY011
        ' The instance created just above serves only to get a runtime type to compare against.
        ' Only controls that sit directly in grpDetail are visited; controls nested inside other
        ' containers are not.
        For Each ctlControl In Me.grpDetail.Controls
            ' GetType Is compares exact runtime types, so a control of a class derived from
            ' ClsITY011 is not matched and keeps its text.
            If ctlControl.GetType Is ctlType.GetType Then
                CType(ctlControl, ClsITY011).Text = String.Empty
            End If
        Next
        '数字初期値
        ctlType = New ClsITY012
        For Each ctlControl In Me.grpDetail.Controls
            If ctlControl.GetType Is ctlType.GetType Then
                ' Numeric-entry controls are reset through ValueText to zero, not to blank.
                CType(ctlControl, ClsITY012).ValueText = 0
            End If
        Next
        'コンボボックス初期化
        ctlType = New ComboBox
        For Each ctlControl In Me.grpDetail.Controls
            If ctlControl.GetType Is ctlType.GetType Then
                ' SelectedIndex -1 leaves the combo with no item selected.
                CType(ctlControl, ComboBox).SelectedIndex = -1
            End If
        Next
        '日付初期化
        ctlType = New DateTimePicker
        For Each ctlControl In Me.grpDetail.Controls
            If ctlControl.GetType Is ctlType.GetType Then
                ' Date pickers are reset to the current day, not to an empty value.
                CType(ctlControl, DateTimePicker).Value = Date.Today
            End If
        Next
        'チェックボックス
        ctlType = New PictureBox
        For Each ctlControl In Me.grpDetail.Controls
            If ctlControl.GetType Is ctlType.GetType Then
                ' Despite the heading, this pass hides PictureBox controls; CheckBoxes in
                ' grpDetail are not touched here.
                CType(ctlControl, PictureBox).Visible = False
            End If
        Next
        ' With Maximum and LargeChange both equal to c_INTMAXDETAIL, the highest value a user can
        ' scroll to is Maximum - LargeChange + 1, so for 10 rows it is 10 - 10 + 1 = 1. The bar
        ' cannot move until these values are set again after data is loaded.
        Me.ctlVScrollBar.Maximum = c_INTMAXDETAIL
        Me.ctlVScrollBar.LargeChange = c_INTMAXDETAIL
        Me.ctlVScrollBar.Value = 1

        'キーブレイク用の初期値をセット
        G_strOLDKEY = "0000000000" '10 X Str0

    End Sub

    ''' <summary>
    ''' Attaches or detaches the scroll bar's ValueChanged handler, so that code can set the bar's
    ''' value without running the handler. Each call with True adds one more registration, so two
    ''' True calls without a False in between make the handler run twice per change.
    ''' </summary>
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)
        If blnOn = True Then
            AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        Else
            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        End If
    End Sub

    '--------------------------------------------------------------------------------
    '   機能：データを SQL に使用する文字列に編集する
    ' 引数：objCol  => 対象データのオブジェクト（Object 型で通すこと）
    '       blnString  True => データは文字列
    '                  False=> データは数字
    '       blnReplace True => NULLの場合初期化する
    ' 戻値：編集データ
    '   備考：
    '--------------------------------------------------------------------------------
    Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False) As String
        ' A DBNull input gives the literal NULL, unless blnReplace is set. In that case it gives
        ' an empty quoted string for text or 0 for numbers, so a NOT NULL column still receives a
        ' value.
        If IsDBNull(objCol) Then
            If blnReplace = True Then
                If blnString = True Then
                    LPstrEditSQL = "''"
                Else
                    LPstrEditSQL = "0"
                End If
            Else
                LPstrEditSQL = "NULL"
            End If
            Exit Function
        End If
        Dim strWork As String
        ' Text values are quoted, and each embedded single quote is doubled, so O'Neil becomes
        ' 'O''Neil'. Numeric values are inserted unquoted exactly as CStr renders them, so the
        ' caller must pass only values whose text is valid SQL.
        strWork = CStr(objCol)
        If blnString Then
            LPstrEditSQL = "'" & Replace(strWork, "'", "''") & "'"
        Else
            LPstrEditSQL = strWork
        End If
    End Function

    '--------------------------------------------------------------------------------
    '   機能：更新前と更新後のデータが異なる場合、更新用の SQL を編集する
    ' 引数：blnUpdated  => 更新ありフラグ（異なっていれば True をセット）
    '       strColName  => 対象の列名
    '       drOrigin    => 更新前データ
    '       drUpdated   => 更新後データ
    '       blnString   True => データは文字列
    '       blnReplace  True => NULLの場合初期化する
    '       blnComma    True => 先頭にカンマを付ける
    ' 戻値：編集データ（異なっていない場合は空文字）
    '   備考：
    '--------------------------------------------------------------------------------
    Private Function LPstrEditUpdSQL(ByRef blnUpdated As Boolean, ByVal strColName As String, ByRef drOrigin As DataRow, ByRef drUpdated As DataRow, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False, Optional ByVal blnComma As Boolean = True) As String
        ' Returns an empty string when the column did not change: both values are DBNull, or both
        ' are present and equal. A change from null to a value, from a value to null, or between
        ' two different values produces a SET fragment.
        If IsDBNull(drOrigin.Item(strColName)) = True And IsDBNull(drUpdated.Item(strColName)) = True Then
            LPstrEditUpdSQL = String.Empty
        ElseIf IsDBNull(drOrigin.Item(strColName)) = False And IsDBNull(drUpdated.Item(strColName)) = False AndAlso drOrigin.Item(strColName) = drUpdated.Item(strColName) Then
            LPstrEditUpdSQL = String.Empty
        Else
            Dim strBuffer As String
            ' Every fragment starts on a new line. The leading comma is left off when blnComma is
            ' False, which is how the first column of a SET list is written. Example: column NAME
            ' changing from "A" to "B" as text gives CRLF & ",NAME = 'B'".
            strBuffer = vbCrLf
            If blnComma = True Then strBuffer = strBuffer & ","
            strBuffer = strBuffer & strColName & " = " & LPstrEditSQL(drUpdated.Item(strColName), blnString, blnReplace)
            ' blnUpdated is only ever set to True, never reset, so a caller can pass the same flag
            ' across many columns and learn afterwards whether any of them changed.
            blnUpdated = True
            LPstrEditUpdSQL = strBuffer
        End If
    End Function


    '----------------------------------------------------------------------
    '   機能:決定された配送ルート,始発時刻をキーにデータを表示する
    ' 返り:True  -> データは表示された
    '      False ->データは表示されていない
    Private Function LPblnMeisaiDisp() As Boolean
        ' All combo texts are copied into the G_str fields before anything is checked. The range
        ' check and the key comparison below therefore see the current screen values.
        LPsubGetDispData()   '画面から値を心得る

        ' An empty key means every combo is blank; nothing is read and the form falls through to
        ' mode (0, 0).
        If G_strNEWKEY <> "" Then
            '納品日付の相関チェック
            If LPblnNouhinDTChk() = False Then Return False
            ' An unchanged key returns True without touching the database, so reselecting the same
            ' values does not reload the rows.
            If G_strNEWKEY = G_strOLDKEY Then Return True
            ' Both reads must succeed before the key is recorded. A failed read leaves G_strOLDKEY
            ' as it was, so the next change with the same values tries again.
            If LPblnReadDB() = True AndAlso LPblnReadDB2() = True Then
                G_strOLDKEY = G_strNEWKEY
                If LPblnChangeMode(1, 0) = True Then
                    Return True
                End If
            End If
        End If
        ' Every failure path ends here with mode (0, 0). The result of this call is ignored, and
        ' the function reports False.
        LPblnChangeMode(0, 0)
        Return False
    End Function

    ''' <summary>
    ''' Builds G_strNEWKEY by joining the trimmed texts of all twelve combos in a fixed order with
    ''' no separator; "A" and "B" in the first two combos give "AB". LPblnMeisaiDisp compares this
    ''' key with G_strOLDKEY.
    ''' </summary>
    Private Sub LPsubGetDispData()
        G_strSimeDT = cboSimeDT.Text.Trim
        G_strKaiin = cboKaiin.Text.Trim
        G_strNouhinFrom = cboNouhinFrom.Text.Trim
        G_strNouhinTo = cboNouhinTo.Text.Trim
        G_strJushinDT = cboJushinDT.Text.Trim
        G_strNounyu = cboNounyu.Text.Trim
        G_strKaiinJigyo = cboKaiinJigyo.Text.Trim
        G_strJoukyo = cboJoukyo.Text.Trim
        G_strShounin = cboShounin.Text.Trim
        G_strRoot = cboRoot.Text.Trim
        G_strDenpyoNO = cboDenpyoNO.Text.Trim     'N0961
        G_strRengo = cboRengo.Text.Trim           'N0961
        G_strNEWKEY = G_strSimeDT & G_strKaiin & G_strNouhinFrom & G_strNouhinTo & G_strJushinDT & G_strNounyu & G_strKaiinJigyo & _
                      G_strJoukyo & G_strShounin & G_strRoot & G_strDenpyoNO & G_strRengo           'N0961
    End Sub


    '納品日付の相関チェック
    Private Function LPblnNouhinDTChk() As Boolean
        '最初の日付が未入力で,2番目が未入力でなければ
        If G_strNouhinFrom = String.Empty And G_strNouhinTo <> String.Empty Then
            ' A range given only as an upper bound is rejected when that bound is one of the three
            ' special constants, because those values have no meaning without a start.
            If G_strNouhinTo = c_STRNOMI OrElse G_strNouhinTo = c_STRIZEN OrElse G_strNouhinTo = c_STRIKOU Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG, c_STRMODCONF)
                Return False
            End If
        End If
        ' The range passes when either bound is empty, or when From <= To. This is a string
        ' comparison, so it orders correctly only for values of the same length; "9" sorts after
        ' "10".
        If Not (G_strNouhinFrom <> String.Empty And G_strNouhinTo <> String.Empty) OrElse G_strNouhinFrom <= G_strNouhinTo Then
            Return True
        Else
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG, c_STRMODCONF)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the value of the data column bound to control strName. The column name comes from
    ''' the first configuration row with keys CONTROL, this form's name, strName and BINDTRN. The
    ''' result is an empty string when there is no such row, when the row's table lacks that column,
    ''' or when the value is DBNull.
    ''' </summary>
    Private Function LPstrGetBindTrnValue(ByVal strName As String, ByRef drCurrent As DataRow) As String
        Dim aryConfInfo() As DataRow
        Dim dtConf As DataTable = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, "BINDTRN", dtConf, aryConfInfo)
        ' GetLength(0) is the number of matching configuration rows; zero means the control has no
        ' binding.
        If aryConfInfo.GetLength(0) = 0 Then
            Return String.Empty
        Else
            Dim strColName As String = CType(aryConfInfo(0).Item("VALUE"), String)
            Dim dcColumn As DataColumn
            ' The column list is searched first because DataRow.Item with an unknown column name
            ' throws instead of returning a value.
            For Each dcColumn In drCurrent.Table.Columns
                If dcColumn.ColumnName = strColName Then
                    If IsDBNull(drCurrent.Item(strColName)) Then
                        Return String.Empty
                    Else
                        Return CType(drCurrent.Item(strColName), String)
                    End If
                End If
            Next
            Return String.Empty
        End If
    End Function

#End Region

    '--------------------------------------------------------------------------------
    '　機能：変更されたときに明細情報と配送ルート情報を取得する
    '--------------------------------------------------------------------------------
    Private Sub cboSimeDT_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSimeDT.SelectedValueChanged
        ' The combo is disabled while the rows load so it cannot fire again mid-load, and it is
        ' enabled again afterwards. Every filter combo handler below follows the same pattern.
        Me.cboSimeDT.Enabled = False
        LPblnMeisaiDisp()

        Me.cboSimeDT.Enabled = True
    End Sub
    Private Sub cboKaiin_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboKaiin.SelectedValueChanged
        Me.cboKaiin.Enabled = False
        LPblnMeisaiDisp()

        Me.cboKaiin.Enabled = True
    End Sub
    Private Sub cboNouhinFrom_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNouhinFrom.SelectedValueChanged
        Me.cboNouhinFrom.Enabled = False
        LPblnMeisaiDisp()

        Me.cboNouhinFrom.Enabled = True
    End Sub
    Private Sub cboNouhinTo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNouhinTo.SelectedValueChanged
        Me.cboNouhinTo.Enabled = False
        LPblnMeisaiDisp()

        Me.cboNouhinTo.Enabled = True
    End Sub
    Private Sub cboJushinDT_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboJushinDT.SelectedValueChanged
        Me.cboJushinDT.Enabled = False
        LPblnMeisaiDisp()

        Me.cboJushinDT.Enabled = True
    End Sub
    Private Sub cboNounyu_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNounyu.SelectedValueChanged
        Me.cboNounyu.Enabled = False
        LPblnMeisaiDisp()

        Me.cboNounyu.Enabled = True
    End Sub
    Private Sub cboKaiinJigyo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboKaiinJigyo.SelectedValueChanged
        Me.cboKaiinJigyo.Enabled = False
        LPblnMeisaiDisp()

        Me.cboKaiinJigyo.Enabled = True
    End Sub
    Private Sub cboJoukyo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboJoukyo.SelectedValueChanged
        Me.cboJoukyo.Enabled = False
        LPblnMeisaiDisp()

        Me.cboJoukyo.Enabled = True
    End Sub
    Private Sub cboShounin_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboShounin.SelectedValueChanged
        ' While P_strOnloadFLG is "1", a change to this combo loads nothing.
        If Me.P_strOnloadFLG <> "1" Then
            Me.cboShounin.Enabled = False
            LPblnMeisaiDisp()

            Me.cboShounin.Enabled = True
        End If
    End Sub
    Private Sub cboRoot_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRoot.SelectedValueChanged
        Me.cboRoot.Enabled = False
        LPblnMeisaiDisp()

        Me.cboRoot.Enabled = True
    End Sub
    Private Sub cboDenpyoNO_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDenpyoNO.SelectedValueChanged      'N0961
        Me.cboDenpyoNO.Enabled = False
        LPblnMeisaiDisp()

        Me.cboDenpyoNO.Enabled = True
    End Sub
    Private Sub cboRengo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRengo.SelectedValueChanged              'N0961
        Me.cboRengo.Enabled = False
        LPblnMeisaiDisp()

        Me.cboRengo.Enabled = True
    End Sub

    '--------------------------------------------------------------------------------
    '　機能：ツールバーのボタンがクリックされた時の処理
    '--------------------------------------------------------------------------------
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick, ctlToolBar2.ButtonClick
        Dim strFileName As String = ""
        Dim aryConfInfo() As DataRow

        ' All three toolbars share this handler, and the sender's control name decides which
        ' branch runs. ctlToolBar_Exit closes the form.
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "ctlToolBar_Exit"
                Close()
            Case "ctlToolBar"
                ' blnChange is cleared before the check. In BODY mode a failed LPblnCheck ends the
                ' handler here.
                blnChange = False
                If Me.G_strHeadBody = "BODY" Then
                    If LPblnCheck() = False Then
                        Exit Sub
                    Else
                        blnChange = False
                    End If
                End If
            Case "ctlToolBar2"
                If Me.G_strHeadBody = "BODY" Then
                    ' The button's position in ctlToolBar2 selects the action. Index 0 passes
                    ' "True" and index 1 passes "False" to LPsubAllCheck; index 2 prints and index
                    ' 3 previews.
                    Select Case ctlToolBar2.Buttons.IndexOf(e.Button)
                        Case 0
                            LPsubAllCheck("True")
                        Case 1
                            LPsubAllCheck("False")
                        Case 2, 3 '印刷、プレビュー
                            ' Printing stops unless at least one loaded line is marked for
                            ' printing.
                            If LPblnPrintCheck() = False Then
                                Exit Sub
                            End If
                            '帳票データセット用スキーマのパスの取得                     'ADD START 2010.04.05
                            strSchemaPath = String.Empty                                'ADD 2010.04.05
                            ' The path is cleared first so a value left from an earlier click
                            ' cannot pass the check below. It is set only when configuration has a
                            ' non-null SCHEMA value for strReportID, and that value is joined to
                            ' p_strSchemaPath.
                            If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "SCHEMA", _
                                                           ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                                                           aryConfInfo) = True Then
                                If IsDBNull(aryConfInfo(0).Item("VALUE")) = False Then
                                    strFileName = CType(aryConfInfo(0).Item("VALUE"), String)
                                    strSchemaPath = ITZ99Z.Combine(ITZ99Z.p_strSchemaPath, strFileName)
                                End If
                            End If
                            If strSchemaPath = String.Empty Then
                                '帳票用スキーマ定義が見つかりません。
                                ITZ99Z.p_ITZ09C.ShowMsgBox(4, "", Me.Text)
                                Exit Sub
                            End If
                            '帳票データセット用スキーマのパスの取得                     'ADD END 2010.04.05

                            If LPblnCreateDS(LPstrMakeSQL) = True Then

                                ' The form stays disabled while the report is prepared and shown.
                                ' The Finally block enables it again on every exit, including an
                                ' Exit Sub or an exception inside the Try.
                                Me.Enabled = False
                                Try

                                '帳票実体用スキーマのパスの取得
                                strReportPath = String.Empty
                                ' The report file is found the same way as the schema, using the
                                ' REPORT key and p_strReportPath.
                                If ITZ99Z.p_ITZ09E.GetConfInfo("REPORT", strReportID, "REPORT", _
                                                               ITZ99Z.p_ITZ09E.p_dsSysConf.Tables(0), _
                                                               aryConfInfo) = True Then
                                    If IsDBNull(aryConfInfo(0).Item("VALUE")) = False Then
                                        strFileName = CType(aryConfInfo(0).Item("VALUE"), String)
                                        strReportPath = ITZ99Z.Combine(ITZ99Z.p_strReportPath, strFileName)
                                    End If
                                End If
                                If strReportPath = String.Empty Then
                                    '帳票実体用スキーマ定義が見つかりません。
                                    ITZ99Z.p_ITZ09C.ShowMsgBox(5, "", Me.Text)
                                    Me.Enabled = True
                                    Exit Sub
                                End If
                                ' The report object receives ITZ99Z, then is prepared from the
                                ' report file, the report ID and dsTemp. LPblnCreateDS was given
                                ' the SQL from LPstrMakeSQL just before this.
                                Dim obj As New ITZP.ClsITZ014(ITZ99Z)
                                '印刷実行
                                obj.PrepareReport(strReportPath, strReportID, dsTemp)


                                '印刷実行
                                '印刷
                                If Me.ctlToolBar2.Buttons.IndexOf(e.Button) = 3 Then
                                    ' Index 3 opens the report in a dialog for preview; index 2
                                    ' sends it straight to the printer.
                                    obj.ShowDialog()
                                Else
                                    obj.PrintReport()
                                End If

                                Finally
                                    Me.Enabled = True
                                End Try
                            End If
                    End Select
                End If
        End Select

    End Sub
    Private Function LPblnPrintCheck() As Boolean
        Dim intLoopCnt As Integer
        Dim intWkPrintCnt As Integer

        For intLoopCnt = 1 To Me.G_intSQLCount
            If Me.clcLine(intLoopCnt).wk_blnPrint = True Then
                intWkPrintCnt = intWkPrintCnt + 1
            End If
        Next

        If intWkPrintCnt = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(93, _
                    "印刷対象データが選択されていません", Me.Text) 'エラー文言セットされていないためここでメッセージ表示
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Builds the SELECT for the report. Header rows from ITTSSH are joined to their lines in
    ''' ITTSSM and to one flag column from ITTDSM. The result is limited to the current chain and
    ''' vendor codes, to the header keys of the lines marked for printing, and to rows not deleted.
    ''' </summary>
    Private Function LPstrMakeSQL() As String
        Dim wk_strSQL As String = ""
        Dim wk_strWhere As String = ""
        Dim intLoopCnt As Integer

        ' Each column is followed by a newline and a comma, and the last column by a newline only,
        ' so the list ends without a trailing comma.
        wk_strSQL = "SELECT " _
                        & " ITTSSH.SSH_SSI_DT  " & vbNewLine & "," _
                        & "ITTSSH.SSH_STO_KBN " & vbNewLine & "," _
                        & "ITTSSH.SSH_SKI_CD  " & vbNewLine & "," _
                        & "ITTSSH.SSH_REN_NO  " & vbNewLine & "," _
                        & "ITTSSH.SSH_FIL_CHR1" & vbNewLine & "," _
                        & "ITTSSH.SSH_DEN_NO  " & vbNewLine & "," _
                        & "ITTSSH.SSH_STE_KBN " & vbNewLine & "," _
                        & "ITTSSH.SSH_SEI_CD  " & vbNewLine & "," _
                        & "ITTSSH.SSH_SNS_CD  " & vbNewLine & "," _
                        & "ITTSSH.SSH_MSE_CD  " & vbNewLine & "," _
                        & "ITTSSH.SSH_NOS_CD  " & vbNewLine & "," _
                        & "ITTSSH.SSH_HSI_CD  " & vbNewLine & "," _
                        & "ITTSSH.SSH_SSI_NM  " & vbNewLine & "," _
                        & "ITTSSH.SSH_SNS_NM  " & vbNewLine & "," _
                        & "ITTSSH.SSH_SSE_NM  " & vbNewLine & "," _
                        & "ITTSSH.SSH_NOS_NM  " & vbNewLine & "," _
                        & "ITTSSH.SSH_TCY_DT  " & vbNewLine & "," _
                        & "ITTSSH.SSH_SJU_DT  " & vbNewLine & "," _
                        & "ITTSSH.SSH_SRO_KBN " & vbNewLine & "," _
                        & "ITTSSH.SSH_NGK_GOU " & vbNewLine & "," _
                        & "ITTSSH.SSH_SNG_GOU " & vbNewLine & "," _
                        & "ITTSSH.SSH_SKD_NO  " & vbNewLine & "," _
                        & "ITTSSH.SSH_SMSG    " & vbNewLine & "," _
                        & "ITTSSH.SSH_SNS_MSG " & vbNewLine & "," _
                        & "ITTSSH.SSH_SHT_DT  " & vbNewLine & "," _
                        & "ITTSSH.SSH_HAT_DT  " & vbNewLine & "," _
                        & "ITTSSH.SSH_NOU_DT  " & vbNewLine & "," _
                        & "ITTSSH.SSH_SHO_KBN " & vbNewLine & "," _
                        & "ITTSSH.SSH_STE_KBN " & vbNewLine & "," _
                        & "ITTSSH.SSH_SJN_DT  " & vbNewLine & "," _
                        & "ITTSSM.SSM_GYO_NO  " & vbNewLine & "," _
                        & "ITTSSM.SSM_JAN_CD  " & vbNewLine & "," _
                        & "ITTSSM.SSM_SJA_CD  " & vbNewLine & "," _
                        & "ITTSSM.SSM_SSH_CD  " & vbNewLine & "," _
                        & "ITTSSM.SSM_SHO_CD  " & vbNewLine & "," _
                        & "ITTSSM.SSM_SSH_KANA" & vbNewLine & "," _
                        & "ITTSSM.SSM_SHO_KANA" & vbNewLine & "," _
                        & "ITTSSM.SSM_SHT_IRI " & vbNewLine & "," _
                        & "ITTSSM.SSM_IRISU   " & vbNewLine & "," _
                        & "ITTDSM.DSM_SHI_KBN " & vbNewLine & "," _
                        & "ITTSSM.SSM_STN_KBN " & vbNewLine & "," _
                        & "ITTSSM.SSM_HTN_KBN " & vbNewLine & "," _
                        & "ITTSSM.SSM_HTN_SU  " & vbNewLine & "," _
                        & "ITTSSM.SSM_STN_SU  " & vbNewLine & "," _
                        & "ITTSSM.SSM_SU      " & vbNewLine & "," _
                        & "ITTSSM.SSM_SIR_SU  " & vbNewLine & "," _
                        & "ITTSSM.SSM_GEN_GAK " & vbNewLine & "," _
                        & "ITTSSM.SSM_SNS_GAK " & vbNewLine & "," _
                        & "ITTSSM.SSM_SZI_KBN " & vbNewLine & "," _
                        & "ITTSSM.SSM_SZI_RIT " & vbNewLine & "," _
                        & "ITTSSM.SSM_SNS_GEN " & vbNewLine & "," _
                        & "ITTSSM.SSM_GEN_TAN " & vbNewLine & "," _
                        & "ITTSSM.SSM_SSI_SIT " & vbNewLine & "," _
                        & "ITTSSM.SSM_SSI_DT  " & vbNewLine & "," _
                        & "ITTSSM.SSM_SNO_CD  " & vbNewLine & "," _
                        & "ITTSSM.SSM_SNO_NM  " & vbNewLine & "," _
                        & "ITTSSM.SSM_HTK_KBN " & vbNewLine & "," _
                        & "ITTSSH.SSH_JYO_KBN " & vbNewLine & "," _
                        & "ITTSSH.SSH_SHU_DT " & vbNewLine
        ' The first join is wrapped in parentheses before the second LEFT JOIN, which is the
        ' nested form Access SQL needs for several joins. Lines are matched on the whole header
        ' key and on an equal delete flag.
        wk_strSQL = wk_strSQL & " FROM (ITTSSH " & vbNewLine
        wk_strSQL = wk_strSQL & " LEFT JOIN ITTSSM " & vbNewLine
        wk_strSQL = wk_strSQL & " ON  (ITTSSH.SSH_SYA_CD = ITTSSM.SSM_SYA_CD) " & vbNewLine
        wk_strSQL = wk_strSQL & " AND (ITTSSH.SSH_BST_CD = ITTSSM.SSM_BST_CD) " & vbNewLine
        wk_strSQL = wk_strSQL & " AND (ITTSSH.SSH_MSE_CD = ITTSSM.SSM_MSE_CD) " & vbNewLine
        wk_strSQL = wk_strSQL & " AND (ITTSSH.SSH_SEI_CD = ITTSSM.SSM_SEI_CD) " & vbNewLine
        wk_strSQL = wk_strSQL & " AND (ITTSSH.SSH_TRI_CD = ITTSSM.SSM_TRI_CD) " & vbNewLine
        wk_strSQL = wk_strSQL & " AND (ITTSSH.SSH_NOU_DT = ITTSSM.SSM_NOU_DT) " & vbNewLine
        wk_strSQL = wk_strSQL & " AND (ITTSSH.SSH_DEN_NO = ITTSSM.SSM_DEN_NO) " & vbNewLine
        wk_strSQL = wk_strSQL & " AND (ITTSSH.SSH_REN_NO = ITTSSM.SSM_REN_NO) " & vbNewLine
        wk_strSQL = wk_strSQL & " AND (ITTSSM.SSM_DEL_F  = ITTSSH.SSH_DEL_F)) " & vbNewLine
        ' ITTDSM is matched per line, through SSM_GYO_NO. Being a LEFT JOIN, a line without a
        ' matching ITTDSM row still appears with DSM_SHI_KBN null.
        wk_strSQL = wk_strSQL & " LEFT JOIN ITTDSM " & vbNewLine
        wk_strSQL = wk_strSQL & " ON  (ITTDSM.DSM_SYA_CD = ITTSSM.SSM_SYA_CD) " & vbNewLine
        wk_strSQL = wk_strSQL & " AND (ITTDSM.DSM_BST_CD = ITTSSM.SSM_BST_CD) " & vbNewLine
        wk_strSQL = wk_strSQL & " AND (ITTDSM.DSM_MSE_CD = ITTSSM.SSM_MSE_CD) " & vbNewLine
        wk_strSQL = wk_strSQL & " AND (ITTDSM.DSM_SEI_CD = ITTSSM.SSM_SEI_CD) " & vbNewLine
        wk_strSQL = wk_strSQL & " AND (ITTDSM.DSM_TRI_CD = ITTSSM.SSM_TRI_CD) " & vbNewLine
        wk_strSQL = wk_strSQL & " AND (ITTDSM.DSM_NOU_DT = ITTSSM.SSM_NOU_DT) " & vbNewLine
        wk_strSQL = wk_strSQL & " AND (ITTDSM.DSM_DEN_NO = ITTSSM.SSM_DEN_NO) " & vbNewLine
        wk_strSQL = wk_strSQL & " AND (ITTDSM.DSM_REN_NO = ITTSSM.SSM_REN_NO) " & vbNewLine
        wk_strSQL = wk_strSQL & " AND (ITTDSM.DSM_GYO_NO = ITTSSM.SSM_GYO_NO) " & vbNewLine

        ' Chain and vendor codes are embedded as quoted literals with single quotes doubled.
        wk_strSQL = wk_strSQL & " WHERE ITTSSH.SSH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbNewLine
        wk_strSQL = wk_strSQL & " AND   ITTSSH.SSH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbNewLine

        ' Each marked line adds one quoted key followed by a comma: branch, MSE code, SEI code,
        ' delivery date as text, DEN number and REN number, in that order. Parts B1, M2, S3, 5, D4
        ' and R5 give 'B1M2S35D4R5',.
        For intLoopCnt = 1 To Me.G_intSQLCount
            If Me.clcLine(intLoopCnt).wk_blnPrint = True Then
                wk_strWhere = wk_strWhere & "'" & ITZ99Z.p_ITZ09A.ReSNGL(clcLine(intLoopCnt).wk_strBstCD) & _
                                            ITZ99Z.p_ITZ09A.ReSNGL(Me.clcLine(intLoopCnt).wk_strMseCD) & _
                                            ITZ99Z.p_ITZ09A.ReSNGL(Me.clcLine(intLoopCnt).wk_strSeiCD)
                wk_strWhere = wk_strWhere & _
                              ITZ99Z.p_ITZ09A.ReSNGL(CStr(Me.clcLine(intLoopCnt).wk_intNouDT)) & _
                              ITZ99Z.p_ITZ09A.ReSNGL(Me.clcLine(intLoopCnt).wk_strDenNO) & _
                              ITZ99Z.p_ITZ09A.ReSNGL(Me.clcLine(intLoopCnt).wk_strRenNO) & "',"
            End If
        Next

        ' Taking Length - 1 characters from position "1" drops the comma added after the last key,
        ' leaving a list usable inside IN ( ).
        wk_strWhere = ITZ99Z.p_ITZ09A.MidB(wk_strWhere, "1", wk_strWhere.Length - 1)

        ' The database side joins the same six header columns in the same order, trimming each
        ' piece and turning the date into text with Cstr. A header matches only when its joined
        ' value equals one of the keys built from the marked lines.
        wk_strSQL = wk_strSQL & " AND   TRIM(ITTSSH.SSH_BST_CD) + TRIM(ITTSSH.SSH_MSE_CD) + TRIM(ITTSSH.SSH_SEI_CD) + TRIM(Cstr(ITTSSH.SSH_NOU_DT)) "
        wk_strSQL = wk_strSQL & "     + TRIM(ITTSSH.SSH_DEN_NO) + TRIM(ITTSSH.SSH_REN_NO) IN ( " & wk_strWhere & ")" & vbNewLine
        ' Only header rows with delete flag 0 are returned, and the rows come out in line-number
        ' order for the report.
        wk_strSQL = wk_strSQL & " AND   ITTSSH.SSH_DEL_F = 0 " & vbNewLine
        wk_strSQL = wk_strSQL & " ORDER BY ITTSSM.SSM_GYO_NO ASC" & vbNewLine

        Return wk_strSQL
    End Function

End Class
