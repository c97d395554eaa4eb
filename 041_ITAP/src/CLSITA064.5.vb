' Registers or unregisters every event handler the order-entry form uses, and handles the form's
' close sequence and the header and detail input checks. LPsubSetEvent(True) wires detail rows by
' name through clcDetail (row suffix 1 to c_INTMAXDETAIL) and header and detail controls by exact
' type; LPsubSetEvent(False) removes the same handlers. The calls must come in pairs with the same
' ITZ99Z.p_intChainMod, or handlers stay attached. LPblnCheckHeader and LPblnCheckDetail clear old
' error colouring, collect failing items in SortedLists keyed by control name, then show one
' message box per error kind. LPsubReleaseAllError clears header and detail colouring together.
Option Strict Off
Option Explicit On

Imports ITYP
Imports ITZP

Partial Public Class CLSITA064
    Inherits System.Windows.Forms.Form

    ' 
    '--------------------------------------------------------------------------------
    ' Function Name     : LPsubSetEvent
    '--------------------------------------------------------------------------------
    ' Function          : イベントハンドラを登録する。
    ' Parameters        : blnOn ... True:登録場合
    '                     　　　   False:解除する場合
    ' Returns           : なし
    '--------------------------------------------------------------------------------
    ' 
    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)

        Dim ctlControl As Control
        Dim ctlSample As Control
        Dim intCnt As Integer

        ' True adds handlers and False removes them. AddHandler does not check for an existing
        ' subscription, so calling with True twice without False in between makes each handler run
        ' twice per event. One False call then removes only one of the two copies.
        If blnOn Then

            ' 商品コードが変更されたらイベントを発生させる
            For intCnt = 1 To c_INTMAXDETAIL
                ' Each detail row's controls are looked up in clcDetail by base name plus row
                ' number, for example "cboShoCD3" for row 3. Every name from 1 to c_INTMAXDETAIL
                ' is expected to be present and of the cast type.
                AddHandler CType(clcDetail("cboShoCD" & intCnt.ToString), ComboBox).SelectedIndexChanged, AddressOf cboShoCD_SelectedIndexChanged
            Next intCnt

            ' 数量、原単価、売単価、入数の変更時に金額、利益額の再計算
            For intCnt = 1 To c_INTMAXDETAIL
                ' The quantity, cost price, selling price and case-count boxes of every row share
                ' numCalc_TextChanged, so one handler recalculates whichever row changed.
                AddHandler CType(clcDetail("numSuryo" & intCnt.ToString), ClsITY012).TextChanged, AddressOf Me.numCalc_TextChanged
            Next intCnt
            For intCnt = 1 To c_INTMAXDETAIL
                AddHandler CType(clcDetail("numGentan" & intCnt.ToString), ClsITY012).TextChanged, AddressOf Me.numCalc_TextChanged
            Next intCnt
            For intCnt = 1 To c_INTMAXDETAIL
                AddHandler CType(clcDetail("numBaitan" & intCnt.ToString), ClsITY012).TextChanged, AddressOf Me.numCalc_TextChanged
            Next intCnt
            For intCnt = 1 To c_INTMAXDETAIL
                AddHandler CType(clcDetail("numIrisu" & intCnt.ToString), ClsITY012).TextChanged, AddressOf Me.numCalc_TextChanged
            Next intCnt

            ' チェーンモードが3の時、以下の処理
            Select Case ITZ99Z.p_intChainMod
                ' The extra handlers exist only in chain mode 3. RemoveHandler reads the mode
                ' again, so if p_intChainMod changes between the add and remove calls, these
                ' handlers are never detached.
                Case 3
                    AddHandler cboBunCD.SelectedValueChanged, AddressOf ctlBunCD_Selected

                    AddHandler cboFree1.SelectedValueChanged, AddressOf ctlTAKBN_Selected

                    ' In mode 3, numTanisu and numFreeF also feed the shared recalculation
                    ' handler, on top of the four boxes wired above.
                    For intCnt = 1 To c_INTMAXDETAIL
                        AddHandler CType(clcDetail("numTanisu" & intCnt.ToString), ClsITY012).TextChanged, AddressOf Me.numCalc_TextChanged
                    Next intCnt

                    For intCnt = 1 To c_INTMAXDETAIL
                        AddHandler CType(clcDetail("numFreeF" & intCnt.ToString), ClsITY012).TextChanged, AddressOf Me.numCalc_TextChanged
                    Next intCnt
            End Select

            ' 商品コードでフォーカスアウト処理を行う。
            For intCnt = 1 To c_INTMAXDETAIL
                ' Leave and KeyDown on the product code combo give focus-out and Enter-key
                ' handling for every row, separate from the selection-change handler.
                AddHandler CType(clcDetail("cboShoCD" & intCnt.ToString), ComboBox).Leave, AddressOf cboShoCDLeave
            Next intCnt

            ' 商品コードでEnter文字キー処理を行う。
            For intCnt = 1 To c_INTMAXDETAIL
                AddHandler CType(clcDetail("cboShoCD" & intCnt.ToString), ComboBox).KeyDown, AddressOf cboShoCDEnterKeyDown
            Next intCnt

            ' TextBox変更時
            ctlSample = New ClsITY011
            ' ctlSample is created only to get a Type for comparison. Because the test is "GetType
            ' Is", only controls of exactly ClsITY011 match, not subclasses. Only direct children
            ' of grpHeader are scanned, not controls nested in inner containers.
            For Each ctlControl In grpHeader.Controls
                If ctlControl.GetType Is ctlSample.GetType Then
                    AddHandler ctlControl.TextChanged, AddressOf txtHeader_TextChanged
                End If
            Next
            ' The same TextBox type in the detail group gets a separate handler,
            ' txtDetail_TextChanged, so header and detail edits can be told apart.
            For Each ctlControl In grpDetail.Controls
                If ctlControl.GetType Is ctlSample.GetType Then
                    AddHandler ctlControl.TextChanged, AddressOf txtDetail_TextChanged
                End If
            Next

            ' NumBox用 
            ctlSample = New ClsITY012
            ' Any ClsITY012 sitting directly in grpDetail gets numDetail_TextChanged. A numeric
            ' box reached both here and through clcDetail has both this handler and
            ' numCalc_TextChanged attached.
            For Each ctlControl In grpDetail.Controls
                If ctlControl.GetType Is ctlSample.GetType Then
                    AddHandler ctlControl.TextChanged, AddressOf numDetail_TextChanged
                End If
            Next

            ' ComboBox変更時
            ctlSample = New ComboBox
            ' Only header combos of exactly ComboBox type get cboHeader_SelectedIndexChanged. The
            ' detail product combos are wired by name above instead.
            For Each ctlControl In grpHeader.Controls
                If ctlControl.GetType Is ctlSample.GetType Then
                    AddHandler CType(ctlControl, ComboBox).SelectedIndexChanged, AddressOf cboHeader_SelectedIndexChanged
                End If
            Next

            ' DateTimePicker変更時
            ctlSample = New DateTimePicker
            For Each ctlControl In grpHeader.Controls
                If ctlControl.GetType Is ctlSample.GetType Then
                    AddHandler ctlControl.TextChanged, AddressOf dtpHeader_TextChanged
                End If
            Next

            ' VScrollBarブロック
            ' 画面の表示開始位置
            AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged

        Else

            ' 商品コードが変更されたらイベントを発生させる
            For intCnt = 1 To c_INTMAXDETAIL
                ' The removal branch mirrors the add branch item by item. Any handler added above
                ' without a matching removal here would stay attached after this call.
                RemoveHandler CType(clcDetail("cboShoCD" & intCnt.ToString), ComboBox).SelectedIndexChanged, AddressOf cboShoCD_SelectedIndexChanged
            Next intCnt

            ' 数量、原単価、売単価、入数の変更時に金額、利益額の再計算
            For intCnt = 1 To c_INTMAXDETAIL
                RemoveHandler CType(clcDetail("numSuryo" & intCnt.ToString), ClsITY012).TextChanged, AddressOf Me.numCalc_TextChanged
            Next intCnt
            For intCnt = 1 To c_INTMAXDETAIL
                RemoveHandler CType(clcDetail("numGentan" & intCnt.ToString), ClsITY012).TextChanged, AddressOf Me.numCalc_TextChanged
            Next intCnt
            For intCnt = 1 To c_INTMAXDETAIL
                RemoveHandler CType(clcDetail("numBaitan" & intCnt.ToString), ClsITY012).TextChanged, AddressOf Me.numCalc_TextChanged
            Next intCnt
            For intCnt = 1 To c_INTMAXDETAIL
                RemoveHandler CType(clcDetail("numIrisu" & intCnt.ToString), ClsITY012).TextChanged, AddressOf Me.numCalc_TextChanged
            Next intCnt

            ' チェーンモードが3の時、以下の処理
            Select Case ITZ99Z.p_intChainMod
                ' The mode is read again here, so mode 3 removal happens only if the mode still
                ' equals 3 when False is passed.
                Case 3
                    RemoveHandler cboBunCD.SelectedValueChanged, AddressOf ctlBunCD_Selected

                    RemoveHandler cboFree1.SelectedValueChanged, AddressOf ctlTAKBN_Selected

                    For intCnt = 1 To c_INTMAXDETAIL
                        RemoveHandler CType(clcDetail("numTanisu" & intCnt.ToString), ClsITY012).TextChanged, AddressOf Me.numCalc_TextChanged
                    Next intCnt

                    For intCnt = 1 To c_INTMAXDETAIL
                        RemoveHandler CType(clcDetail("numFreeF" & intCnt.ToString), ClsITY012).TextChanged, AddressOf Me.numCalc_TextChanged
                    Next intCnt
            End Select

            ' 商品コードでフォーカスアウト処理を行う。
            For intCnt = 1 To c_INTMAXDETAIL
                RemoveHandler CType(clcDetail("cboShoCD" & intCnt.ToString), ComboBox).Leave, AddressOf cboShoCDLeave
            Next intCnt

            ' 商品コードでEnter文字キー処理を行う。
            For intCnt = 1 To c_INTMAXDETAIL
                RemoveHandler CType(clcDetail("cboShoCD" & intCnt.ToString), ComboBox).KeyDown, AddressOf cboShoCDEnterKeyDown
            Next intCnt

            ' TextBox変更時
            ctlSample = New ClsITY011
            ' Type matching is repeated with a fresh sample instance, so removal reaches the same
            ' controls only if the group's children have not changed since registration.
            For Each ctlControl In grpHeader.Controls
                If ctlControl.GetType Is ctlSample.GetType Then
                    RemoveHandler ctlControl.TextChanged, AddressOf Me.txtHeader_TextChanged
                End If
            Next
            For Each ctlControl In grpDetail.Controls
                If ctlControl.GetType Is ctlSample.GetType Then
                    RemoveHandler ctlControl.TextChanged, AddressOf Me.txtDetail_TextChanged
                End If
            Next

            ' NumBox用 
            ctlSample = New ClsITY012
            For Each ctlControl In grpDetail.Controls
                If ctlControl.GetType Is ctlSample.GetType Then
                    RemoveHandler ctlControl.TextChanged, AddressOf Me.numDetail_TextChanged
                End If
            Next

            ' ComboBox変更時
            ctlSample = New ComboBox
            For Each ctlControl In grpHeader.Controls
                If ctlControl.GetType Is ctlSample.GetType Then
                    RemoveHandler CType(ctlControl, ComboBox).SelectedIndexChanged, AddressOf Me.cboHeader_SelectedIndexChanged
                End If
            Next

            ' DateTimePicker変更時
            ctlSample = New DateTimePicker
            For Each ctlControl In grpHeader.Controls
                If ctlControl.GetType Is ctlSample.GetType Then
                    RemoveHandler ctlControl.TextChanged, AddressOf Me.dtpHeader_TextChanged
                End If
            Next

            ' VScrollBarブロック
            ' 画面の表示開始位置
            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf Me.ctlVScrollBar_ValueChanged

        End If

    End Sub

    '0Checked 
    '--------------------------------------------------------------------------------
    ' Function Name     : Form_Closing
    '--------------------------------------------------------------------------------
    ' Function          : フォームのClosingイベントをオーバーライドする。
    ' Parameters        : e ... 終了の可否を呼び元に返す
    ' Returns           : なし
    '--------------------------------------------------------------------------------
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        ' The base call comes first, so Closing event subscribers run before the prompt. The
        ' prompt is shown even if one of them has already set e.Cancel.
        MyBase.OnClosing(e)

        ' blnChange marks unsaved edits. When it is False, closing goes ahead without a question.
        If blnChange Then
            ' The caption is the form title cut at its first "(". For example "Order(ITA064)"
            ' gives "Order", and a title without "(" is used whole.
            If MsgBox("内容が変更されています。", MsgBoxStyle.OkCancel + MsgBoxStyle.Information, Me.Text.Split(New Char() {"("c})(0)) = MsgBoxResult.Cancel Then
                ' Only Cancel stops the close. OK lets the close continue and the edits are
                ' dropped.
                e.Cancel = True
            End If
        End If

    End Sub
    '0Checked End

    '0Checked
    '--------------------------------------------------------------------------------
    ' Function Name     : Form_Closed
    '--------------------------------------------------------------------------------
    ' Function          : フォームのClosedイベントをオーバーライドする。
    '                     設定データを破棄し、操作履歴を書き込む。
    ' Parameters        : e ... イベント引数
    ' Returns           : なし
    '--------------------------------------------------------------------------------
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)

        ' After the base Closed handling, the function's configuration data is dropped under
        ' "ITAP" and c_STRFUNCCONF, and then the operation history is written.
        MyBase.OnClosed(e)

        ITZ99Z.p_ITZ09E.DropConfData("ITAP", c_STRFUNCCONF)
        ' The history entry carries the current chain and vendor codes and names, the form name,
        ' and the form name followed by "終了". The first argument is passed as 2.
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM, ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")

    End Sub
    '0Checked End


    '0Checked block
    '--------------------------------------------------------------------------------
    ' Function Name     : LPblnCheckHeader
    '--------------------------------------------------------------------------------
    ' Function          : HEADERBlockの必須項目エラーチェック
    ' Parameters        : intKinoutMode... ControlMode
    ' Returns           : True  ...OK
    '                     False ...NG
    '--------------------------------------------------------------------------------
    Private Function LPblnCheckHeader(ByVal intKinoutMode As Integer) As Boolean

        ' Every check below runs even after a failure, so the user sees every bad header item in
        ' one pass instead of one at a time.
        Dim blnReturn As Boolean = True         ' 返り値 
        Dim strMessage(11) As String            ' エラーメッセージ用(Argument) 
        ' Required-input failures and date failures go into separate lists so they can be reported
        ' in two separate message boxes. Each key is added at most once per call, so
        ' SortedList.Add never meets a duplicate.
        Dim strErrControls As New SortedList    ' エラーControl保持用（必須）
        Dim strErrCTLs As New SortedList        ' エラーControl保持用（日付）

        ' エラー色の解除
        Call LPsubReleaseHeaderError()

        'Headerブロック

        If Not LPblnCheckInput(cboMise, False, True) Then
            ' The key is the control name and the value is the label text shown to the user.
            ' Messages list the values in key order, so "cboBin, cboBunCD, cboDenKbn, cboMise" is
            ' the order shown, not screen order.
            strErrControls.Add("cboMise", lblMise.Text)
            blnReturn = False
        End If
        If Not LPblnCheckInput(cboDenKbn, False, True) Then
            strErrControls.Add("cboDenKbn", lblDenKbn.Text)
            blnReturn = False
        End If
        If Not LPblnCheckInput(cboBunCD, False, True) Then
            strErrControls.Add("cboBunCD", lblBunCD.Text)
            blnReturn = False
        End If
        If Not LPblnCheckInput(cboBin, False, True) Then
            strErrControls.Add("cboBin", lblBin.Text)
            blnReturn = False
        End If

        ' Chain mode 1 requires cboFree5 and cboFree6 (third argument True). Every other mode
        ' checks cboGroup and cboBusiten with the third argument False.
        Select Case ITZ99Z.p_intChainMod
            Case 1
                If Not LPblnCheckInput(cboFree5, False, True) Then
                    strErrControls.Add("cboFree5", lblGroup.Text)
                    blnReturn = False
                End If
                If Not LPblnCheckInput(cboFree6, False, True) Then
                    strErrControls.Add("cboFree6", lblBusiten.Text)
                    blnReturn = False
                End If
            Case Else
                If Not LPblnCheckInput(cboGroup, False, False) Then
                    strErrControls.Add("cboGroup", lblGroup.Text)
                    blnReturn = False
                End If
                If Not LPblnCheckInput(cboBusiten, False, False) Then
                    strErrControls.Add("cboBusiten", lblBusiten.Text)
                    blnReturn = False
                End If
        End Select

        ' The seven free text boxes are checked in every mode with both flags False. Their
        ' failures share the required-input list with the combos.
        If Not LPblnCheckInput(txtFree1, False, False) Then
            strErrControls.Add("txtFree1", lblFree1.Text)
            blnReturn = False
        End If
        If Not LPblnCheckInput(txtFree2, False, False) Then
            strErrControls.Add("txtFree2", lblFree2.Text)
            blnReturn = False
        End If
        If Not LPblnCheckInput(txtFree3, False, False) Then
            strErrControls.Add("txtFree3", lblFree3.Text)
            blnReturn = False
        End If
        If Not LPblnCheckInput(txtFree4, False, False) Then
            strErrControls.Add("txtFree4", lblFree4.Text)
            blnReturn = False
        End If
        If Not LPblnCheckInput(txtFree5, False, False) Then
            ' txtFree5, txtFree6 and txtFree7 report the group, category and delivery-run labels,
            ' not free-item labels.
            strErrControls.Add("txtFree5", lblGroup.Text)
            blnReturn = False
        End If
        If Not LPblnCheckInput(txtFree6, False, False) Then
            strErrControls.Add("txtFree6", lblBunCD.Text)
            blnReturn = False
        End If
        If Not LPblnCheckInput(txtFree7, False, False) Then
            strErrControls.Add("txtFree7", lblBin.Text)
            blnReturn = False
        End If

        ' Modes 1 and 3 both check cboFree1 and cboFree3. The different order has no effect on the
        ' message because the SortedList sorts by key. Any other mode skips both.
        Select Case ITZ99Z.p_intChainMod
            Case 1
                If Not LPblnCheckInput(cboFree1, False, True) Then
                    strErrControls.Add("cboFree1", lblFree1.Text)
                    blnReturn = False
                End If
                If Not LPblnCheckInput(cboFree3, False, True) Then
                    strErrControls.Add("cboFree3", lblFree3.Text)
                    blnReturn = False
                End If
            Case 3
                If Not LPblnCheckInput(cboFree3, False, True) Then
                    strErrControls.Add("cboFree3", lblFree3.Text)
                    blnReturn = False
                End If
                If Not LPblnCheckInput(cboFree1, False, True) Then
                    strErrControls.Add("cboFree1", lblFree1.Text)
                    blnReturn = False
                End If
        End Select

        '日付項目（必須）
        If Not LPblnCheckDate(dtpNouhinbi.Name, dtpNouhinbi, 1) Then
            ' Date failures are keyed by control name too, so the date message lists dtpHattyubi,
            ' dtpNouhinbi, dtpSyukkabi in that order. dtpSyukkabi reports the lblBusiten text.
            strErrCTLs.Add("dtpNouhinbi", lblNouhinbi.Text)
            blnReturn = False
        End If

        If Not LPblnCheckDate(dtpHattyubi.Name, dtpHattyubi, 1) Then
            strErrCTLs.Add("dtpHattyubi", lblHattyubi.Text)
            blnReturn = False
        End If

        If Not LPblnCheckDate(dtpSyukkabi.Name, dtpSyukkabi, 1) Then
            strErrCTLs.Add("dtpSyukkabi", lblBusiten.Text)
            blnReturn = False
        End If

        ' When blnReturn is False, at least one of the two lists has an entry, so at least one
        ' message box appears.
        If blnReturn Then
            LPblnCheckHeader = True
        Else
            Dim strErrMsg As String
            Dim strCTLName As String

            strErrMsg = String.Empty
            ' Each label is prefixed with a comma, and the leading comma is dropped below. For
            ' example ",Store,Run" becomes "Store,Run".
            For Each strCTLName In strErrControls.Values

                strErrMsg = strErrMsg & "," & strCTLName
            Next
            If strErrMsg <> String.Empty Then
                strErrMsg = "以下の項目で必須入力エラーが発生しました。" & vbNewLine & strErrMsg.Substring(1)
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strErrMsg, Me.Text)
            End If

            ' strErrMsg is reset so that the date message does not carry the required-input names.
            strErrMsg = String.Empty
            For Each strCTLName In strErrCTLs.Values

                strErrMsg = strErrMsg & "," & strCTLName
            Next
            If strErrMsg <> String.Empty Then
                strErrMsg = "以下の項目で日付エラーが発生しました。" & vbNewLine & strErrMsg.Substring(1)
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strErrMsg, Me.Text)
            End If

            ' A False result is returned only after both messages are shown. The caller gets no
            ' detail beyond the Boolean and the colouring done by the check helpers.
            LPblnCheckHeader = False
        End If

    End Function
    ' 0Checed End

    '0Checked block
    '--------------------------------------------------------------------------------
    ' Function Name     : LPblnCheckDetail
    '--------------------------------------------------------------------------------
    ' Function          : DETAILBlockの必須エラーチェック
    ' Parameters        : intKinoutMode... ControlMode
    ' Returns           : True  ...OK
    '                     False ...NG
    '--------------------------------------------------------------------------------
    Private Function LPblnCheckDetail(ByVal intKinoutMode As Integer) As Boolean

        ' Only rows with a product code are checked. Failures from all rows are gathered first and
        ' then grouped by displayed row for the messages.
        Dim blnReturn As Boolean = True     ' 返り値 
        Dim blnArrErrF(12) As Boolean       ' 単位・数量制御 
        Dim intRow As Integer               'LOOPカウンター
        Dim strMsgCTLs As New SortedList     ' エラーContorl保持用（必須）
        Dim strMsgTanin As New SortedList    ' エラーContorl保持用（端数）
        Dim strMsg As String                '取得用メッセージ 
        Dim strKey As String                '取得用Control名 
        ' The array has indexes 0 to c_INTMAXDETAIL, one slot per displayed row plus one. It
        ' collects a comma-prefixed list of labels for each row.
        Dim strArr(c_INTMAXDETAIL) As String  '行ごとのメッセージ 

        For intRow = 1 To c_INTMAXDETAIL
            ' エラー色の解除
            Call LPsubReleaseDetailError(intRow)
        Next intRow

        '必須項目チェック（未入力もNG）
        For intRow = 1 To c_INTMAXDETAIL
            ' TrimEnd makes a code of only spaces count as blank, so such a row is skipped and
            ' only has its colouring cleared.
            If CType(clcDetail("cboShoCD" & intRow.ToString), ComboBox).Text.TrimEnd <> String.Empty Then

                With clcDetail

                    ' Detailブロック
                    If Not LPblnCheckInput(CType(.Item("txtFreeA" & intRow.ToString), Control), False, False) Then
                        strMsgCTLs.Add("txtFreeA" & intRow.ToString, lblFreeA.Text)
                        blnReturn = False
                    End If
                    If Not LPblnCheckInput(CType(.Item("txtFreeB" & intRow.ToString), Control), False, False) Then
                        strMsgCTLs.Add("txtFreeB" & intRow.ToString, lblFreeB.Text)
                        blnReturn = False
                    End If
                    If Not LPblnCheckInput(CType(.Item("txtFreeC" & intRow.ToString), Control), False, False) Then
                        strMsgCTLs.Add("txtFreeC" & intRow.ToString, lblFreeC.Text)
                        blnReturn = False
                    End If
                    If Not LPblnCheckInput(CType(.Item("txtFreeD" & intRow.ToString), Control), False, False) Then
                        strMsgCTLs.Add("txtFreeD" & intRow.ToString, lblFreeD.Text)
                        blnReturn = False
                    End If
                    If Not LPblnCheckInput(CType(.Item("txtFreeE" & intRow.ToString), Control), False, False) Then
                        strMsgCTLs.Add("txtFreeE" & intRow.ToString, lblFreeE.Text)
                        blnReturn = False
                    End If
                    ' numFreeF and numFreeG are recorded under "txtFreeF"/"txtFreeG" keys, so in
                    ' sorted order they fall among the txtFree entries of the same row.
                    If Not LPblnCheckInput(CType(.Item("numFreeF" & intRow.ToString), Control), True, False) Then
                        strMsgCTLs.Add("txtFreeF" & intRow.ToString, lblFreeF.Text)
                        blnReturn = False
                    End If
                    If Not LPblnCheckInput(CType(.Item("numFreeG" & intRow.ToString), Control), True, False) Then
                        strMsgCTLs.Add("txtFreeG" & intRow.ToString, lblFreeG.Text)
                        blnReturn = False
                    End If

                    '単位数算出Controlに対して数値変換処理を行う（必須）
                    If Not LPblnCheckInput(CType(.Item("numSuryo" & intRow.ToString), Control), True, True) Then
                        ' Quantity is the only detail box checked with the third argument True.
                        ' Cost and selling prices follow with it False.
                        strMsgCTLs.Add("numSuryo" & intRow.ToString, lblSuryo.Text)
                        blnReturn = False
                    End If

                    '単位数算出Control以外に対して数値変換処理を行う（不要）
                    If Not LPblnCheckInput(CType(.Item("numGentan" & intRow.ToString), Control), True, False) Then
                        strMsgCTLs.Add("numGentan" & intRow.ToString, lblGentan.Text)
                        blnReturn = False
                    End If
                    If Not LPblnCheckInput(CType(.Item("numBaitan" & intRow.ToString), Control), True, False) Then
                        strMsgCTLs.Add("numBaitan" & intRow.ToString, lblBaitan.Text)
                        blnReturn = False
                    End If

                    'Free変動情報Fの端数をチェックする
                    If Not LPblnCheckRound("numFreeF", CType(.Item("numFreeF" & intRow.ToString), ClsITY012), 1) Then
                        ' Rounding failures go to strMsgTanin. A box can therefore appear in both
                        ' messages when it fails both its input check and its rounding check.
                        strMsgTanin.Add("txtFreeF" & intRow.ToString, lblFreeF.Text)
                        blnReturn = False
                    End If

                    'Free変動情報Gの端数をチェックする
                    If Not LPblnCheckRound("numFreeG", CType(.Item("numFreeG" & intRow.ToString), ClsITY012), 1) Then
                        strMsgTanin.Add("txtFreeG" & intRow.ToString, lblFreeG.Text)
                        blnReturn = False
                    End If

                    '数量の端数をチェックする
                    If Not LPblnCheckRound("numSuryo", CType(.Item("numSuryo" & intRow.ToString), ClsITY012), 1) Then
                        ' numTanisu, numGenkin and numBaikin are checked only for rounding here,
                        ' never through LPblnCheckInput.
                        strMsgTanin.Add("numSuryo" & intRow.ToString, lblSuryo.Text)
                        blnReturn = False
                    End If

                    '単位数の端数をチェックする
                    If Not LPblnCheckRound("numTanisu", CType(.Item("numTanisu" & intRow.ToString), ClsITY012), 1) Then
                        strMsgTanin.Add("numTanisu" & intRow.ToString, lblTanisu.Text)
                        blnReturn = False
                    End If

                    '原単価の端数をチェックする
                    If Not LPblnCheckRound("numGentan", CType(.Item("numGentan" & intRow.ToString), ClsITY012), 1) Then
                        strMsgTanin.Add("numGentan" & intRow.ToString, lblGentan.Text)
                        blnReturn = False
                    End If

                    '売単価の端数をチェックする
                    If Not LPblnCheckRound("numBaitan", CType(.Item("numBaitan" & intRow.ToString), ClsITY012), 1) Then
                        strMsgTanin.Add("numBaitan" & intRow.ToString, lblBaitan.Text)
                        blnReturn = False
                    End If

                    '原価金額の端数をチェックする
                    If Not LPblnCheckRound("numGenkin", CType(.Item("numGenkin" & intRow.ToString), ClsITY012), 1) Then
                        strMsgTanin.Add("numGenkin" & intRow.ToString, lblGenkin.Text)
                        blnReturn = False
                    End If

                    '売価金額の端数をチェックする
                    If Not LPblnCheckRound("numBaikin", CType(.Item("numBaikin" & intRow.ToString), ClsITY012), 1) Then
                        strMsgTanin.Add("numBaikin" & intRow.ToString, lblBaikin.Text)
                        blnReturn = False
                    End If

                End With

            Else
                '空行　エラー色の解除
                Call LPsubReleaseDetailError(intRow)
            End If

        Next intRow

        ' As in the header check, every row is checked before any message, so a single box lists
        ' all failing rows.
        If blnReturn Then
            LPblnCheckDetail = True
        Else
            strMsg = String.Empty
            ' ReDim clears the array to Nothing, so each message starts from empty slots. String
            ' comparison treats Nothing as empty, which keeps unused rows out of the text.
            ReDim strArr(c_INTMAXDETAIL)

            'CTLNAMEの数分繰り返す
            For Each strKey In strMsgCTLs.Keys
                ' LPintGetDisplayIndex returns the row for a key. The row slot is chosen by that
                ' index minus 1, so it must be between 1 and c_INTMAXDETAIL + 1, or the array
                ' index fails. Within a row, labels follow key order, for example numBaitan3
                ' before numGentan3 before txtFreeA3.
                strArr(LPintGetDisplayIndex(strKey) - 1) &= "," & strMsgCTLs(strKey)
            Next

            'メッセージ作成
            For intRow = 0 To strArr.GetUpperBound(0)
                If strArr(intRow) <> String.Empty Then
                    ' Row numbers are shown one-based and full-width. For example slot 2 becomes
                    ' "３" followed by "行目目:", and then that row's labels without the leading
                    ' comma.
                    strMsg = strMsg & vbNewLine & StrConv((intRow + 1).ToString, VbStrConv.Wide, 0) & "行目目:" & strArr(intRow).Substring(1)
                End If
            Next
            If strMsg <> String.Empty Then
                strMsg = "以下の項目で必須入力エラーが発生しました。" & strMsg
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)
            End If


            '端数エラーのメッセージ作成
            strMsg = String.Empty
            ' The array is cleared again so that rounding failures are grouped without the
            ' required-input labels.
            ReDim strArr(c_INTMAXDETAIL)
            'CTLNAMEの数分繰り返す
            For Each strKey In strMsgTanin.Keys
                ' The same grouping as the required-input message is used, keyed by strMsgTanin,
                ' so a row can show up in both messages.
                strArr(LPintGetDisplayIndex(strKey) - 1) &= "," & strMsgTanin(strKey)
            Next
            'メッセージ作成
            For intRow = 0 To strArr.GetUpperBound(0)
                If strArr(intRow) <> String.Empty Then
                    strMsg = strMsg & vbNewLine & StrConv((intRow + 1).ToString, VbStrConv.Wide, 0) & "行目目:" & strArr(intRow).Substring(1)
                End If
            Next
            If strMsg <> String.Empty Then
                strMsg = "以下の項目で端数エラーが発生しました。" & strMsg
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)
            End If

            ' False is returned after both message boxes have been shown, one for missing input
            ' and one for rounding.
            LPblnCheckDetail = False
        End If

    End Function
    ' 0Checed End


    Private Sub LPsubReleaseAllError()

        ' エラー色の解除_Header
        LPsubReleaseHeaderError()

        'エラー色の解除_Detail
        Dim intRow As Integer
        ' Clears detail colouring for every row from 1 to c_INTMAXDETAIL, whether or not the row
        ' holds a product code, after clearing the header.
        For intRow = 1 To c_INTMAXDETAIL
            LPsubReleaseDetailError(intRow)
        Next intRow

    End Sub

End Class
