' Attaches and detaches the form's event handlers, asks for confirmation before closing with
' unsaved changes, reports closure, and checks the required header inputs. LPsubSetEvent(True) and
' LPsubSetEvent(False) mirror each other, so the same handler set is added and removed, including
' extra handlers chosen by ITZ99Z.p_intChainMod. OnClosing reads the shared blnChange flag, while
' OnClosed releases configuration data and writes an operation-history record. LPblnCheckHeader
' validates each header control, collects failing labels into two sorted lists and shows at most
' one required-input message and one date message.
Imports System.Data.SqlClient
Imports ITBP.ClsITB002
Imports ITBP.ClsITB004
Imports ITBP.ClsITB008
Imports ITBP.ClsITB011
Imports ITBP.ClsITB017
Imports ITBP.ClsITB021
Imports ITOP.ClsITO027
Imports ITYP
Imports ITZP

Partial Public Class ClsITA061
    Inherits System.Windows.Forms.Form

    'インスタンス定数宣言

    'インスタンス変数宣言

    Private Sub LPsubSetEvent(ByVal blnOn As Boolean)
        Dim ctlItem As Control
        ' ControlHeader is only a type sample; it is replaced by a new instance of each control
        ' type whose children should be matched below.
        Dim ControlHeader As Control
        Dim i As Integer

        'デシジョンテーブルのイベント結合
        If blnOn = True Then

            ' Detail controls are looked up in clcDetail by name plus a row suffix from 1 to
            ' c_INTMAXDETAIL, so every row is expected to have a control with each of these names
            ' and the cast type.
            For i = 1 To c_INTMAXDETAIL
                '商品コードCombo
                AddHandler CType(clcDetail("cboShoCD" & i.ToString), ComboBox).SelectedIndexChanged, AddressOf cboShoCD_SelectedIndexChanged
            Next i

            For i = 1 To c_INTMAXDETAIL
                ' The four numeric detail columns share numCalc_TextChanged, so an edit in any of
                ' them goes through the same handler.
                AddHandler CType(clcDetail("numSuryo" & i.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next i

            For i = 1 To c_INTMAXDETAIL
                AddHandler CType(clcDetail("numGentan" & i.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next i

            For i = 1 To c_INTMAXDETAIL
                AddHandler CType(clcDetail("numBaitan" & i.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next i

            For i = 1 To c_INTMAXDETAIL
                AddHandler CType(clcDetail("numIrisu" & i.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next

            ' Chain mode 3 also hooks cboBunCD, cboFree1 and two more numeric detail columns; the
            ' removal branch re-reads p_intChainMod, so the mode must not change between the True
            ' and False calls or these handlers stay attached.
            Select Case ITZ99Z.p_intChainMod
                Case 3
                    AddHandler cboBunCD.SelectedValueChanged, AddressOf ctlBunCD_Selected
                    AddHandler cboFree1.SelectedValueChanged, AddressOf ctlTAKBN_Selected
                    For i = 1 To c_INTMAXDETAIL
                        '単位数Text(全角)
                        AddHandler CType(clcDetail("numTanisu" & i.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
                    Next i

                    For i = 1 To c_INTMAXDETAIL
                        '単位数Text(全角)
                        AddHandler CType(clcDetail("numFreeF" & i.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
                    Next i

                Case Else

            End Select


            ' Only chain mode 9 hooks the cboFreeD and cboFreeE detail combos to
            ' cboFree_SelectedIndexChanged.
            Select Case ITZ99Z.p_intChainMod
                Case 9
                    For i = 1 To c_INTMAXDETAIL
                        'フリーD２案契約部材
                        AddHandler CType(clcDetail("cboFreeD" & i.ToString), ComboBox).SelectedIndexChanged, AddressOf cboFree_SelectedIndexChanged
                    Next i
                    For i = 1 To c_INTMAXDETAIL
                        'フリーE２案契約部材
                        AddHandler CType(clcDetail("cboFreeE" & i.ToString), ComboBox).SelectedIndexChanged, AddressOf cboFree_SelectedIndexChanged
                    Next i
                Case Else

            End Select

            For i = 1 To c_INTMAXDETAIL
                '商品コードcombo
                AddHandler CType(clcDetail("cboShoCD" & i.ToString), ComboBox).Leave, AddressOf cboShoCDLeave
            Next i

            '商品コードcomboのKeyDown
            For i = 1 To c_INTMAXDETAIL
                ' Each product-code combo gets its Leave and KeyDown handlers here, alongside the
                ' SelectedIndexChanged handler added in the first loop.
                AddHandler CType(clcDetail("cboShoCD" & i.ToString), ComboBox).KeyDown, AddressOf cboShoCDEnterKeyDown
            Next

            '----ヘッダーイベント
            ControlHeader = New ClsITY011

            'TextChangedイベント
            For Each ctlItem In grpHeader.Controls
                ' GetType() Is compares exact runtime types, so a subclass of ClsITY011 is
                ' skipped; only direct children of grpHeader are scanned, not controls nested in
                ' inner containers.
                If ctlItem.GetType() Is ControlHeader.GetType() Then
                    AddHandler ctlItem.TextChanged, AddressOf txtHeader_TextChanged
                End If
            Next
            '----明細イベント
            '----

            'TextChangedイベント
            For Each ctlItem In grpDetail.Controls
                ' ControlHeader is still a ClsITY011 here, so ClsITY011 controls in the detail
                ' group get txtDetail_TextChanged.
                If ctlItem.GetType() Is ControlHeader.GetType() Then
                    AddHandler ctlItem.TextChanged, AddressOf txtDetail_TextChanged
                End If
            Next
            '----
            ControlHeader = New ClsITY012

            'TextChangedイベント
            For Each ctlItem In grpDetail.Controls
                If ctlItem.GetType() Is ControlHeader.GetType() Then
                    ' Detail ClsITY012 fields already hooked to numCalc_TextChanged above also
                    ' receive numDetail_TextChanged, so one edit raises both handlers.
                    AddHandler ctlItem.TextChanged, AddressOf numDetail_TextChanged
                End If
            Next
            '----
            ControlHeader = New ComboBox

            'SelectedIndexChangedイベント
            For Each ctlItem In grpHeader.Controls
                If ctlItem.GetType() Is ControlHeader.GetType() Then
                    AddHandler CType(ctlItem, ComboBox).SelectedIndexChanged, AddressOf cboHeader_SelectedIndexChanged
                End If
            Next
            '----
            ControlHeader = New DateTimePicker

            'TextChangedイベント
            For Each ctlItem In grpHeader.Controls
                If ctlItem.GetType() Is ControlHeader.GetType() Then
                    AddHandler ctlItem.TextChanged, AddressOf dtpHeader_TextChanged
                End If
            Next

            ' The scroll bar handler is attached last; it is removed in the matching final step of
            ' the removal branch.
            AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        Else
            'デシジョンテーブルのイベント結合解除

            '商品コードcombo
            For i = 1 To c_INTMAXDETAIL
                ' Each RemoveHandler pairs with an AddHandler above; removing a delegate that is
                ' not attached does nothing, while calling the True branch twice in a row would
                ' subscribe every handler twice, so calls should alternate.
                RemoveHandler CType(clcDetail("cboShoCD" & i.ToString), ComboBox).SelectedIndexChanged, AddressOf cboShoCD_SelectedIndexChanged
            Next i

            For i = 1 To c_INTMAXDETAIL
                RemoveHandler CType(clcDetail("numSuryo" & i.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next i

            For i = 1 To c_INTMAXDETAIL
                RemoveHandler CType(clcDetail("numGentan" & i.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next i

            For i = 1 To c_INTMAXDETAIL
                RemoveHandler CType(clcDetail("numBaitan" & i.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next i

            For i = 1 To c_INTMAXDETAIL
                RemoveHandler CType(clcDetail("numIrisu" & i.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            Next

            ' Uses the same mode switch as the attach branch so the mode 3 handlers are detached
            ' symmetrically.
            Select Case ITZ99Z.p_intChainMod
                Case 3
                    RemoveHandler cboBunCD.SelectedValueChanged, AddressOf ctlBunCD_Selected
                    RemoveHandler cboFree1.SelectedValueChanged, AddressOf ctlTAKBN_Selected
                    For i = 1 To c_INTMAXDETAIL
                        '単位数Text(全角)
                        RemoveHandler CType(clcDetail("numTanisu" & i.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
                    Next i

                    For i = 1 To c_INTMAXDETAIL
                        '単位数Text(全角)
                        RemoveHandler CType(clcDetail("numFreeF" & i.ToString), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
                    Next i

                Case Else

            End Select

            ' Mirrors the mode 9 attachment of the cboFreeD and cboFreeE combos.
            Select Case ITZ99Z.p_intChainMod
                Case 9
                    For i = 1 To c_INTMAXDETAIL
                        'フリーD２案契約部材
                        RemoveHandler CType(clcDetail("cboFreeD" & i.ToString), ComboBox).SelectedIndexChanged, AddressOf cboFree_SelectedIndexChanged
                    Next i
                    For i = 1 To c_INTMAXDETAIL
                        'フリーE２案契約部材
                        RemoveHandler CType(clcDetail("cboFreeE" & i.ToString), ComboBox).SelectedIndexChanged, AddressOf cboFree_SelectedIndexChanged
                    Next i
                Case Else

            End Select


            For i = 1 To c_INTMAXDETAIL
                '商品コードcombo
                RemoveHandler CType(clcDetail("cboShoCD" & i.ToString), ComboBox).Leave, AddressOf cboShoCDLeave
            Next i

            '商品コードcomboのKeyDown
            For i = 1 To c_INTMAXDETAIL
                RemoveHandler CType(clcDetail("cboShoCD" & i.ToString), ComboBox).KeyDown, AddressOf cboShoCDEnterKeyDown
            Next


            '----ヘッダーイベント
            ControlHeader = New ClsITY011

            'TextChangedイベント
            For Each ctlItem In grpHeader.Controls
                If ctlItem.GetType() Is ControlHeader.GetType() Then
                    RemoveHandler ctlItem.TextChanged, AddressOf txtHeader_TextChanged
                End If
            Next
            '----明細イベント
            '----

            'TextChangedイベント
            For Each ctlItem In grpDetail.Controls
                If ctlItem.GetType() Is ControlHeader.GetType() Then
                    RemoveHandler ctlItem.TextChanged, AddressOf txtDetail_TextChanged
                End If
            Next
            '----
            ControlHeader = New ClsITY012

            'TextChangedイベント
            For Each ctlItem In grpDetail.Controls
                If ctlItem.GetType() Is ControlHeader.GetType() Then
                    RemoveHandler ctlItem.TextChanged, AddressOf numDetail_TextChanged
                End If
            Next
            '----
            ControlHeader = New ComboBox

            'SelectedIndexChangedイベント
            For Each ctlItem In grpHeader.Controls
                If ctlItem.GetType() Is ControlHeader.GetType() Then
                    RemoveHandler CType(ctlItem, ComboBox).SelectedIndexChanged, AddressOf cboHeader_SelectedIndexChanged
                End If
            Next
            '----
            ControlHeader = New DateTimePicker

            'TextChangedイベント
            For Each ctlItem In grpHeader.Controls
                If ctlItem.GetType() Is ControlHeader.GetType() Then
                    RemoveHandler ctlItem.TextChanged, AddressOf dtpHeader_TextChanged
                End If
            Next

            ' Detaching the scroll bar completes the mirror of the attach branch.
            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged

        End If
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' The base call runs first, so Closing event subscribers run before the unsaved-change
        ' prompt.
        MyBase.OnClosing(e)

        '２．チェンジフラグをチェックします。
        If blnChange = True Then
            ' The caption is the form title up to the first "(", for example "Title(ABC)" gives
            ' "Title"; choosing Cancel sets e.Cancel and keeps the form open, while OK lets the
            ' close continue.
            If MsgBox("内容が変更されています。", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, Me.Text.Split("("c)(0)) = MsgBoxResult.Cancel Then
                'キャンセルの場合なにもしない(画面の終了処理を中止します。)
                e.Cancel = True
            Else
                'OKの場合、次の処理へ
            End If
        End If

    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' Runs only after the close has gone ahead, so the release and history steps below happen
        ' once the form is really closing.
        MyBase.OnClosed(e)

        '参照クラス利用終了を通知
        ITZ99Z.p_ITZ09E.DropConfData("ITAP", c_STRFUNCCONF)

        '履歴作成処理
        ITZ99Z.p_ITZ09F.WriteOPHistory(2, ITZ99Z.p_strChainCD, ITZ99Z.p_strChainNM, ITZ99Z.p_strVenderCD, ITZ99Z.p_strVenderNM,
                                       ITZ99Z.p_ITZ09C.GetFormName(Me), ITZ99Z.p_ITZ09C.GetFormName(Me) & "終了")
    End Sub

    'ヘッダー必須項目存在チェック処理
    Private Function LPblnCheckHeader(ByVal intKinoutMode As Integer) As Boolean
        ' blnReturn carries the result; blnCheck starts True and any failing check clears it,
        ' while every check still runs so all errors are collected in one pass.
        Dim blnReturn As Boolean
        Dim blnCheck As Boolean
        Dim strMsg As String
        Dim strKeyHead As String() = New String(11) {}
        ' SortedList orders entries by key, so the messages list labels sorted by control name,
        ' not in screen order: for example cboBin, cboBunCD, cboDenKbn, cboMise.
        Dim sltTextError As New SortedList
        Dim sltDateError As New SortedList
        Dim strKeyName As String

        blnCheck = True

        'エラーリセット
        Call LPsubReleaseHeaderError()

        ' Each failing control adds its name and label once per call, so duplicate keys cannot
        ' occur within a call.
        If LPblnCheckInput(cboMise, False, True) = False Then
            sltTextError.Add("cboMise", lblMise.Text)

            blnCheck = False
        End If

        If LPblnCheckInput(cboDenKbn, False, True) = False Then
            sltTextError.Add("cboDenKbn", lblDenKbn.Text)

            blnCheck = False
        End If

        If LPblnCheckInput(cboBunCD, False, True) = False Then
            sltTextError.Add("cboBunCD", lblBunCD.Text)

            blnCheck = False
        End If

        If LPblnCheckInput(cboBin, False, True) = False Then
            sltTextError.Add("cboBin", lblBin.Text)

            blnCheck = False
        End If

        ' Modes 1 and 7 check cboFree5 and cboFree6 but report them with the lblGroup and
        ' lblBusiten label texts; other modes check cboGroup and cboBusiten with False as the
        ' third argument.
        Select Case ITZ99Z.p_intChainMod
            Case 1, 7
                If LPblnCheckInput(cboFree5, False, True) = False Then
                    sltTextError.Add("cboFree5", lblGroup.Text)
                    blnCheck = False
                End If
                If LPblnCheckInput(cboFree6, False, True) = False Then
                    sltTextError.Add("cboFree6", lblBusiten.Text)
                    blnCheck = False
                End If
            Case Else
                If LPblnCheckInput(cboGroup, False, False) = False Then
                    sltTextError.Add("cboGroup", lblGroup.Text)
                    blnCheck = False
                End If
                If LPblnCheckInput(cboBusiten, False, False) = False Then
                    sltTextError.Add("cboBusiten", lblBusiten.Text)
                    blnCheck = False
                End If
        End Select

        ' The four free text boxes are checked in every chain mode with both flags False.
        If LPblnCheckInput(txtFree1, False, False) = False Then
            sltTextError.Add("txtFree1", lblFree1.Text)

            blnCheck = False
        End If

        If LPblnCheckInput(txtFree2, False, False) = False Then
            sltTextError.Add("txtFree2", lblFree2.Text)

            blnCheck = False
        End If

        If LPblnCheckInput(txtFree3, False, False) = False Then
            sltTextError.Add("txtFree3", lblFree3.Text)

            blnCheck = False
        End If

        If LPblnCheckInput(txtFree4, False, False) = False Then
            sltTextError.Add("txtFree4", lblFree4.Text)

            blnCheck = False
        End If

        ' Mode 1 checks cboFree1 and cboFree3, mode 7 and mode 9 check only cboFree1, mode 3
        ' checks both, and other modes check neither; cboFree1 shares the lblFree1 label with
        ' txtFree1.
        Select Case ITZ99Z.p_intChainMod
            Case 1

                If LPblnCheckInput(cboFree1, False, True) = False Then
                    sltTextError.Add("cboFree1", lblFree1.Text)
                    blnCheck = False
                End If
                If LPblnCheckInput(cboFree3, False, True) = False Then
                    sltTextError.Add("cboFree3", lblFree3.Text)
                    blnCheck = False
                End If

            Case 7

                If LPblnCheckInput(cboFree1, False, True) = False Then
                    sltTextError.Add("cboFree1", lblFree1.Text)
                    blnCheck = False
                End If

            Case 3
                If LPblnCheckInput(cboFree3, False, True) = False Then
                    sltTextError.Add("cboFree3", lblFree3.Text)
                    blnCheck = False
                End If

                If LPblnCheckInput(cboFree1, False, True) = False Then
                    sltTextError.Add("cboFree1", lblFree1.Text)
                    blnCheck = False
                End If

            Case 9
                If LPblnCheckInput(cboFree1, False, True) = False Then
                    sltTextError.Add("cboFree1", lblFree1.Text)
                    blnCheck = False
                End If

        End Select

        ' Date failures go into a separate list so they are reported in a message of their own.
        If LPblnCheckDate(dtpNouhinbi.Name, dtpNouhinbi, 1) = False Then
            sltDateError.Add("dtpNouhinbi", lblNouhinbi.Text)
            blnCheck = False
        End If

        If LPblnCheckDate(dtpHattyubi.Name, dtpHattyubi, 1) = False Then
            sltDateError.Add("dtpHattyubi", lblHattyubi.Text)
            blnCheck = False
        End If

        If blnCheck = True Then
            '必須入力チェックＯＫの場合
            blnReturn = True
        Else
            '必須入力チェックＮＧの場合
            '項目名のカンマ編集

            '必須入力チェック用
            strMsg = String.Empty
            ' Each label is prefixed with a comma, for example "A","B" becomes ",A,B", and
            ' Substring(1) then removes the leading comma to give "A,B".
            For Each strKeyName In sltTextError.Values
                strMsg = strMsg & "," & strKeyName
            Next

            ' The required-input message is shown only when at least one text or combo check
            ' failed, so a date-only failure produces just the second dialog.
            If strMsg <> String.Empty Then
                '先頭のカンマを消す
                strMsg = "以下の項目で必須入力エラーが発生しました。" & vbNewLine & strMsg.Substring(1)

                'メッセージを出す
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)
            End If

            '日付チェック用
            strMsg = String.Empty
            For Each strKeyName In sltDateError.Values
                strMsg = strMsg & "," & strKeyName
            Next

            ' The date message is independent of the first, so a failure in both categories shows
            ' two dialogs one after the other.
            If strMsg <> String.Empty Then
                '先頭のカンマを消す
                strMsg = "以下の項目で日付エラーが発生しました。" & vbNewLine & strMsg.Substring(1)

                'メッセージを出す
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strMsg, Me.Text)
            End If
            blnReturn = False
        End If

        ' Returns True only when every check passed; the caller can rely on the messages having
        ' been shown already when False is returned.
        Return blnReturn

    End Function

End Class
