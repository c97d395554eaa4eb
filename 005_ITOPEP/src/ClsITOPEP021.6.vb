' Drives a search-and-browse form: the search fields become a tab-joined key, and the detail area
' shows a fixed number of row slots filled from drcDenTemp, starting at intStartRow.
' LPblnMeisaiDisp reads the fields, validates them, and only when the key differs from G_strOLDKEY
' runs the data reads before switching to mode 1. Mode 1 calls LPblnDisplay to fill the slots.
' Moving the vertical scroll bar changes intStartRow and redraws the same slots. LPsubSetEvent
' detaches the scroll handler around every reset or redraw so that setting the bar's Value does
' not start a redraw of its own, and each False call must be paired with a True call.
Partial Public Class ClsITOPEP021
    Inherits System.Windows.Forms.Form

#Region " 定数（Constant）定義 "

#End Region


#Region " クラス・変数定義 "

    'ブレイクキー

    '検索キー(表示項目)

#End Region


    ''' <summary>
    ''' Fills up to c_INTMAXDETAIL slots from drcDenTemp and returns True, or shows message 91 and
    ''' returns False if anything throws. The blnInit argument is not read.
    ''' </summary>
    Private Function LPblnDisplay(ByVal blnInit As Boolean) As Object

        Try
            Dim drCheck As DataRow
            Dim i As Integer

            ' An empty P_strScrollFLG means the call did not come from the scroll handler, so the
            ' bar restarts at row 1 with one step per row. During a scroll the flag is "1" and the
            ' bar keeps its position.
            If P_strScrollFLG = "" Then
                ctlVScrollBar.Maximum = drcDenTemp.Count
                ctlVScrollBar.Value = 1
                intStartRow = 1
            End If

            ' The slot count is capped by the constant. For example, 25 rows with a maximum of 10
            ' fills 10 slots; 4 rows fills 4 slots.
            If G_intSQLCount > c_INTMAXDETAIL Then
                G_intDataCount = c_INTMAXDETAIL
            Else
                G_intDataCount = G_intSQLCount
            End If

            '2009.05.19
            For i = 1 To c_INTMAXDETAIL

                ' Blanking every slot first and resetting the colour to black stops values and red
                ' highlights from a previous scroll position staying on reused slots.
                CType(clcDetail.Item("txtMSimeDT" & i.ToString), ITYP.ClsITY011).Text = ""
                CType(clcDetail.Item("lblSDenTotal" & i.ToString), Label).Text = ""
                CType(clcDetail.Item("lblSDenTotal" & i.ToString), Label).ForeColor = Color.Black
                CType(clcDetail.Item("lblKDenTotal" & i.ToString), Label).Text = ""
                CType(clcDetail.Item("lblKDenTotal" & i.ToString), Label).ForeColor = Color.Black
                CType(clcDetail.Item("txtDenNo" & i.ToString), ITYP.ClsITY011).Text = ""
                CType(clcDetail.Item("txtKaiinNM" & i.ToString), ITYP.ClsITY011).Text = ""
                CType(clcDetail.Item("txtJokyo" & i.ToString), ITYP.ClsITY011).Text = ""
                CType(clcDetail.Item("txtFree" & i.ToString), ITYP.ClsITY011).Text = ""
            Next


            For i = 1 To G_intDataCount

                CType(clcDetail.Item("btnMeisai" & i.ToString), Button).Visible = True
                CType(clcDetail.Item("txtMSimeDT" & i.ToString), ITYP.ClsITY011).Visible = True
                CType(clcDetail.Item("lblSDenTotal" & i.ToString), Label).Visible = True
                CType(clcDetail.Item("lblKDenTotal" & i.ToString), Label).Visible = True
                CType(clcDetail.Item("txtDenNo" & i.ToString), ITYP.ClsITY011).Visible = True
                CType(clcDetail.Item("txtKaiinNM" & i.ToString), ITYP.ClsITY011).Visible = True
                CType(clcDetail.Item("txtJokyo" & i.ToString), ITYP.ClsITY011).Visible = True
                CType(clcDetail.Item("txtFree" & i.ToString), ITYP.ClsITY011).Visible = True

                ' The row offset follows the scroll position. With intStartRow 3, slot 1 shows
                ' drcDenTemp(2), slot 2 shows drcDenTemp(3), and so on.
                drCheck = drcDenTemp(i - 1 + (intStartRow - 1))

                If IsDBNull(drCheck.Item("SJH_DEN_NO")) = True Then
                    ' Null replacements are written back into the DataRow itself, so later redraws
                    ' and other readers of the same row see "" or 0 instead of DBNull.
                    drCheck.Item("SJH_DEN_NO") = ""
                End If

                If IsDBNull(drCheck.Item("SJH_MSE_NM")) = True Then
                    drCheck.Item("SJH_MSE_NM") = ""
                End If
                '2010.09.20
                If IsDBNull(drCheck.Item("SJH_MSE_CD")) = True Then
                    drCheck.Item("SJH_MSE_CD") = ""
                End If

                If IsDBNull(drCheck.Item("SJH_GEN_KEI")) = True Then
                    drCheck.Item("SJH_GEN_KEI") = 0
                End If

                If IsDBNull(drCheck.Item("SJH_TEI_FLG")) = True Then
                    drCheck.Item("SJH_TEI_FLG") = ""
                End If

                If IsDBNull(drCheck.Item("SJH_KEN_DT")) = True Then
                    CType(clcDetail.Item("txtMSimeDT" & i.ToString), ITYP.ClsITY011).Text = ""
                Else
                    ' A stored "0" date is shown as blank in the same way as a null date.
                    If drCheck.Item("SJH_KEN_DT") = "0" Then
                        CType(clcDetail.Item("txtMSimeDT" & i.ToString), ITYP.ClsITY011).Text = ""
                    Else
                        CType(clcDetail.Item("txtMSimeDT" & i.ToString), ITYP.ClsITY011).Text = ITZ99Z.p_ITZ09B.EditDateSrash(drCheck.Item("SJH_KEN_DT"))
                    End If
                End If


                ' With no NYH total, the S label stays blank and the K label shows only the SJH
                ' total.
                If IsDBNull(drCheck.Item("NYH_GEN_KEI")) = True Then

                    CType(clcDetail.Item("lblSDenTotal" & i.ToString), Label).Text = ""
                    ' Fix truncates toward zero before formatting. For example, 1234567.8 becomes
                    ' 1234567 and displays as "1,234,567"; -12.7 becomes "-12".
                    CType(clcDetail.Item("lblKDenTotal" & i.ToString), Label).Text = Format(Fix(drCheck.Item("SJH_GEN_KEI")), "###,###,##0")
                Else
                    CType(clcDetail.Item("lblSDenTotal" & i.ToString), Label).Text = Format(Fix(drCheck.Item("NYH_GEN_KEI")), "###,###,##0")
                    CType(clcDetail.Item("lblKDenTotal" & i.ToString), Label).Text = Format(Fix(drCheck.Item("SJH_GEN_KEI")), "###,###,##0")
                End If

                CType(clcDetail.Item("txtDenNo" & i.ToString), ITYP.ClsITY011).Text = drCheck.Item("SJH_DEN_NO")
                CType(clcDetail.Item("txtKaiinNM" & i.ToString), ITYP.ClsITY011).Text = drCheck.Item("SJH_MSE_CD") & ":" & drCheck.Item("SJH_MSE_NM")

                ' Status 3 also blanks the S total that was just written. Values other than 1, 2
                ' or 3 leave the status text blank from the clearing loop.
                If drCheck.Item("SJH_FIL_NUM4") = 3 Then
                    CType(clcDetail.Item("lblSDenTotal" & i.ToString), Label).Text = ""
                    CType(clcDetail.Item("txtJokyo" & i.ToString), ITYP.ClsITY011).Text = c_STRJOUKYO3
                Else
                    If drCheck.Item("SJH_FIL_NUM4") = 1 Then
                        CType(clcDetail.Item("txtJokyo" & i.ToString), ITYP.ClsITY011).Text = c_STRJOUKYO1
                    Else
                        If drCheck.Item("SJH_FIL_NUM4") = 2 Then
                            CType(clcDetail.Item("txtJokyo" & i.ToString), ITYP.ClsITY011).Text = c_STRJOUKYO2
                            If IsDBNull(drCheck.Item("NYH_GEN_KEI")) = False Then
                                ' Only for status 2 is the K total turned red, when the NYH and
                                ' SJH totals differ.
                                If drCheck.Item("NYH_GEN_KEI") <> drCheck.Item("SJH_GEN_KEI") Then
                                    CType(clcDetail.Item("lblKDenTotal" & i.ToString), Label).ForeColor = Color.Red
                                End If
                            End If
                        End If
                    End If

                End If

                'スイッチ文で修正
                Select Case (drCheck.Item("SJH_TEI_FLG"))
                    ' The flag codes "00", "01" and "02" map to the texts 新規, マイナス and プラス; any
                    ' other code, including the "" put in for a null, leaves the field blank.
                    Case "00"
                        CType(clcDetail.Item("txtFree" & i.ToString), ITYP.ClsITY011).Text = "新規"
                        'Free1に表示
                    Case "01"
                        CType(clcDetail.Item("txtFree" & i.ToString), ITYP.ClsITY011).Text = "マイナス"
                        'Free1に表示
                    Case "02"
                        CType(clcDetail.Item("txtFree" & i.ToString), ITYP.ClsITY011).Text = "プラス"
                        'Free1に表示
                    Case Else
                        CType(clcDetail.Item("txtFree" & i.ToString), ITYP.ClsITY011).Text = ""

                End Select

            Next

            ' Slots past the filled count are hidden. When G_intDataCount equals the maximum, this
            ' loop does not run.
            For i = G_intDataCount + 1 To c_INTMAXDETAIL

                CType(clcDetail.Item("btnMeisai" & i.ToString), Button).Visible = False
                CType(clcDetail.Item("txtMSimeDT" & i.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail.Item("lblSDenTotal" & i.ToString), Label).Visible = False
                CType(clcDetail.Item("lblKDenTotal" & i.ToString), Label).Visible = False
                CType(clcDetail.Item("txtDenNo" & i.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail.Item("txtKaiinNM" & i.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail.Item("txtJokyo" & i.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail.Item("txtFree" & i.ToString), ITYP.ClsITY011).Visible = False

            Next

            ' The bar is hidden only when the rows fit in the slots; an exact fit still shows it.
            If c_INTMAXDETAIL > drcDenTemp.Count Then
                ctlVScrollBar.Visible = False
            Else
                ctlVScrollBar.Visible = True
            End If

            Return True

        Catch ex As Exception
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, c_STRMODCONF)
            Return False
        Finally
            '終了処理

        End Try

    End Function


    ''' <summary>
    ''' Returns -1 on success and 0 on failure, matching VB's True and False. A caller's Not on the
    ''' result therefore gives Not 0 = -1 (True) only on failure, and Not -1 = 0 on success.
    ''' </summary>
    Private Function LPblnChangeMode(ByVal intNextGamenMode As Integer, Optional ByVal intKinoutMode As Integer = 0) As Integer
        'intGamenMode:0 初期（検索条件入力）
        '            1 DISPLAY（明細表示）
        Select Case intNextGamenMode
            Case 0

                ' Mode 0 unlocks the search group and locks the detail group, then resets the form
                ' with the scroll handler detached.
                grpCriteria.Enabled = True
                grpDetail.Enabled = False
                tbbHome.Enabled = True
                tbbItiran.Enabled = True

                '初期化処理
                LPsubSetEvent(False)
                LPsubInitForm()
                LPsubSetEvent(True)
                G_strHeadBody = "HEAD" '2010.9.29 戻る画面制御のため
            Case 1

                ' Mode 1 enables the detail group but does not touch grpCriteria.
                grpDetail.Enabled = True
                tbbHome.Enabled = True
                tbbItiran.Enabled = True

                LPsubSetEvent(False)

                If Not LPblnDisplay(True) Then
                    ' On failure, the method returns before intGamenMode, G_strHeadBody or
                    ' blnChange are updated.
                    Return 0
                End If

                LPsubSetEvent(True)
                G_strHeadBody = "BODY" '2010.9.29 戻る画面制御のため
                blnChange = False

        End Select


        intGamenMode = intNextGamenMode

        Return -1

    End Function


    ''' <summary>
    ''' Resets the detail area to its empty state: every slot and the scroll bar hidden, and the
    ''' inputs inside grpDetail cleared by type.
    ''' </summary>
    Private Sub LPsubInitForm()

        'VSROLLBAR
        Dim i As Integer
        For i = 1 To c_INTMAXDETAIL

            CType(clcDetail.Item("btnMeisai" & i.ToString), Button).Visible = False
            CType(clcDetail.Item("txtMSimeDT" & i.ToString), ITYP.ClsITY011).Visible = False
            CType(clcDetail.Item("lblSDenTotal" & i.ToString), Label).Visible = False
            CType(clcDetail.Item("txtDenNO" & i.ToString), ITYP.ClsITY011).Visible = False
            CType(clcDetail.Item("txtKaiinNM" & i.ToString), ITYP.ClsITY011).Visible = False
            CType(clcDetail.Item("txtJokyo" & i.ToString), ITYP.ClsITY011).Visible = False
            CType(clcDetail.Item("lblKDenTotal" & i.ToString), Label).Visible = False
            CType(clcDetail.Item("txtFree" & i.ToString), ITYP.ClsITY011).Visible = False

            ctlVScrollBar.Visible = False

        Next

        Dim ctlText As Control
        Dim ctlType As Control

        '全てのテキストボックスのObjectを作成 
        ctlType = New ITYP.ClsITY011

        For Each ctlText In grpDetail.Controls
            'ｶｽﾀﾑﾃｷｽﾄﾎﾞｯｸｽを指定
            If Object.ReferenceEquals(ctlText.GetType(), ctlType.GetType()) Then
                CType(ctlText, ITYP.ClsITY011).Text = String.Empty
            End If
        Next

        '全てのnumericテキストボックスのObjectを作成 
        ctlType = New ITYP.ClsITY012

        For Each ctlText In grpDetail.Controls
            'ｶｽﾀﾑﾃｷｽﾄﾎﾞｯｸｽを指定
            If Object.ReferenceEquals(ctlText.GetType(), ctlType.GetType()) Then
                CType(ctlText, ITYP.ClsITY012).ValueText = 0
            End If
        Next

        '全てのcomboﾎﾞｯｸｽを選択していない状態にする
        ctlType = New ComboBox

        For Each ctlText In grpDetail.Controls
            If Object.ReferenceEquals(ctlText.GetType(), ctlType.GetType()) Then
                ' An index of -1 leaves the combo with no selection.
                CType(ctlText, ComboBox).SelectedIndex = -1
            End If
        Next


        '全ての入力支援を閉じる
        ctlType = New DateTimePicker

        For Each ctlText In grpDetail.Controls
            If Object.ReferenceEquals(ctlText.GetType(), ctlType.GetType()) Then
                CType(ctlText, DateTimePicker).Value = Date.Today
            End If
        Next

        '全てのPictureBoxを非表示にする
        ctlType = New PictureBox

        For Each ctlText In grpDetail.Controls
            If Object.ReferenceEquals(ctlText.GetType(), ctlType.GetType()) Then
                CType(ctlText, PictureBox).Visible = False
            End If
        Next

        '発生スクロールバーの設定
        '垂直
        ctlVScrollBar.Maximum = c_INTMAXDETAIL
        ' Maximum and LargeChange are both set to the slot count, so one page step moves a whole
        ' screen of rows.
        ctlVScrollBar.LargeChange = c_INTMAXDETAIL
        ctlVScrollBar.Value = 1

        ' A non-empty G_strNEWKEY always contains tab separators, so it can never equal this
        ' value. The next search after a reset therefore always reloads the data.
        G_strOLDKEY = "0000000000"

    End Sub


    ''' <summary>
    ''' AddHandler adds a subscription on top of the one from the Handles clause, and RemoveHandler
    ''' removes one. Calling True without a matching False attaches the handler once more.
    ''' </summary>
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)

        If blnOn = True Then
            AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged

        Else
            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged

        End If

    End Sub


    ''' <summary>
    ''' Turns a column value into SQL literal text. A null gives NULL, or with blnReplace gives ''
    ''' for strings and 0 for others. Other values are converted to a string and wrapped in single
    ''' quotes when blnString is set. For example, "ABC" with blnString True gives 'ABC', and 15
    ''' with blnString False gives 15.
    ''' </summary>
    Private Function LPstrEditSQL(ByRef objCol As Object, ByVal blnString As Boolean, Optional ByVal blnReplace As Boolean = False) As String

        Dim strVal As Object

        'NULLの場合
        If IsDBNull(objCol) = True Then
            If blnReplace = True Then
                If blnString = True Then
                    Return "''"
                Else
                    Return "0"
                End If
            Else
                Return "NULL"
            End If
        Else
            strVal = CType(objCol, String)
            If blnString = True Then
                Return "'" & strVal & "'"
            Else
                Return strVal
            End If
        End If

    End Function


    ''' <summary>
    ''' Each failure shows its message or lets the failing step report it, resets the form to mode 0
    ''' and returns False. When the key has not changed since the last successful search, nothing is
    ''' reloaded or redrawn and True is returned.
    ''' </summary>
    Private Function LPblnMeisaiDisp() As Boolean

        '画面項目の取得
        LPsubGetDispData()

        If G_strNEWKEY = "" Then
            MsgBox("検索項目を最低一つ選択してください", MsgBoxStyle.Information, "仕入実績照会")
            LPblnChangeMode(0)

            Return False
        End If

        If CheckSimeDT() = False Then
            MsgBox("検収日は、開始日 <= 終了日で指定してください", MsgBoxStyle.Information, "仕入実績照会")
            LPblnChangeMode(0)

            Return False
        End If

        If G_strNEWKEY <> G_strOLDKEY Then

            'データリード 
            If LPblnReadDB2() = False Then

                LPblnChangeMode(0)

                Return False
            End If

            ' The three data steps run in order and stop at the first one that returns False.
            ' G_strOLDKEY is updated only after all three succeed, so a failed search is retried
            ' in full next time.
            If MK_DS_Display2() = False Then
                LPblnChangeMode(0)
                Return False

            End If

            If MK_SAI_Display() = False Then
                LPblnChangeMode(0)
                Return False

            End If


            G_strOLDKEY = G_strNEWKEY

            ' Not on the mode method's 0 failure result is True, which triggers the reset here.
            If Not LPblnChangeMode(1) Then
                LPblnChangeMode(0)

                Return False

            End If
        End If


        Return True

    End Function

    ''' <summary>
    ''' The order is checked only when both dates are filled in. Equal dates pass, and a single date
    ''' is not checked.
    ''' </summary>
    Private Function CheckSimeDT() As Boolean

        '検収日の大小チェック
        If G_strSimeDT <> String.Empty And G_strSimeDT_TO <> String.Empty Then

            Dim FromDate As DateTime = DateTime.Parse(G_strSimeDT)
            Dim ToDate As DateTime = DateTime.Parse(G_strSimeDT_TO)

            If FromDate > ToDate Then
                Return False
            End If

        End If

        Return True

    End Function


    ''' <summary>
    ''' Collects the trimmed search fields into the globals and builds the comparison key from them.
    ''' </summary>
    Private Sub LPsubGetDispData()

        '検索キーの設定
        G_strKaiin = cboKaiin.Text.Trim
        G_strSimeDT = cboSimeDT.Text.Trim
        G_strJoukyo = cboJoukyo.Text.Trim
        G_strDenpyoNO = txtDenpyoNO.Text.Trim

        G_strSimeDT_TO = cboSimeDT_TO.Text.Trim

        G_strNEWKEY = G_strSimeDT & G_strKaiin & G_strJoukyo & G_strDenpyoNO & G_strSimeDT_TO
        ' The key stays "" only when all five fields are empty. The tabs keep field boundaries
        ' apart: without them, Kaiin "1" plus Joukyo "2" would give the same key as Kaiin "12"
        ' with Joukyo empty.
        If G_strNEWKEY <> "" Then
            G_strNEWKEY = G_strSimeDT & vbTab & G_strKaiin & vbTab & G_strJoukyo & vbTab & G_strDenpyoNO & vbTab & G_strSimeDT_TO
        End If

    End Sub


    ''' <summary>
    ''' Looks up the module configuration entry for this form's control strName with kind BINDTRN.
    ''' The first match's VALUE is taken as a column name in drCurrent. It returns that column's
    ''' value, or "" when there is no entry, no such column, or a null value.
    ''' </summary>
    Private Function LPstrGetBindTrnValue(ByVal strName As String, ByRef drCurrent As DataRow) As String

        Dim dtGridConf As DataTable
        dtGridConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)
        Dim drwGridConf() As DataRow
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, "BINDTRN", dtGridConf, drwGridConf)

        If drwGridConf.GetLength(0) = 0 Then
            Return String.Empty
        End If

        Dim strColName As String
        strColName = drwGridConf(0).Item("VALUE")

        Dim dcTemp As DataColumn
        For Each dcTemp In drCurrent.Table.Columns
            If dcTemp.ColumnName = strColName Then

                If IsDBNull(drCurrent.Item(strColName)) = True Then
                    Return String.Empty
                Else
                    Return drCurrent.Item(strColName)
                End If
            End If
        Next

        Return String.Empty

    End Function


    Private Sub cboSimeDT_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSimeDT.SelectedValueChanged

        ' Disabling and re-enabling the combo straight away leaves it enabled again.
        cboSimeDT.Enabled = False
        cboSimeDT.Enabled = True

    End Sub

    Private Sub cboKaiin_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboKaiin.SelectedValueChanged

        cboKaiin.Enabled = False
        cboKaiin.Enabled = True

    End Sub

    Private Sub cboJoukyo_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboJoukyo.SelectedValueChanged

        cboJoukyo.Enabled = False
        cboJoukyo.Enabled = True

    End Sub

    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
              Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

        ''****************************************************************************
        ''**** マルチ（ボタンインデックス自在）のKEY値設定とアクション
        ''****************************************************************************

        Select Case CType(sender, Control).Name
            ' The action depends on the sender's Name, because both toolbars share this handler.
            Case "ctlToolBar_Exit"
                Me.Close()
            Case "ctlToolBar"

                'ALTマルチ（ボタンインデックス自在）ボタンのKEY値を単数セット
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)
                    ' Button 0 clears the form with the scroll handler detached, refills the
                    ' combos, empties the slip number and puts status 2 back into the status
                    ' combo.
                    Case 0

                        '初期化処理
                        LPsubSetEvent(False)
                        LPsubInitForm()
                        LPsubSetEvent(True)
                        LpsubComboBoxShori()
                        txtDenpyoNO.Text = ""
                        cboJoukyo.Text = c_STRJOUKYO2

                    Case 1
                        ' Button 1 runs the search. On failure it returns here and skips
                        ' re-enabling the form below.
                        If LPblnMeisaiDisp() = False Then
                            Return
                        End If
                    Case Else


                End Select
        End Select

        ' This is reached after the exit, clear and other cases, and after a successful search.
        Me.Enabled = True

        Exit Sub

    End Sub

    Private Sub cboDenpyoNO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim keyAsc As Integer
        keyAsc = Asc(e.KeyChar)

        If keyAsc = c_INTENTKEY Then
        Else
            Return
        End If

    End Sub


    ''' <summary>
    ''' Redraws the slots when the bar moves. Value 5, for example, gives intStartRow 5, so slot 1
    ''' shows drcDenTemp(4).
    ''' </summary>
    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ctlVScrollBar.ValueChanged
        'スクロールフラグ("1")をSET
        P_strScrollFLG = "1"
        If ctlVScrollBar.Value = 0 Then
            intStartRow = 1
        Else
            intStartRow = ctlVScrollBar.Value
        End If
        intStartRow = ctlVScrollBar.Value

        ' Detaching the handler for the redraw keeps any Value changes made during it from calling
        ' this handler again.
        LPsubSetEvent(False)

        LPblnDisplay(False)

        LPsubSetEvent(True)
        'スクロールフラグ("")をSET
        P_strScrollFLG = ""
    End Sub


End Class
