' Event handlers for a shipment entry screen that shows up to seven detail rows at a time. Each
' detail control is looked up in clcDetail by a base name plus a display index. Each edit is
' written into the matching working row of drcDenTemp, while the matching row of drcDen keeps the
' loaded values for comparison. Any difference sets blnChange, which the criteria combos check
' before reloading and which a successful save clears. The scroll bar moves the window of rows
' through intStartRow, but only when LPblnCheck passes. A button opens a ClsITA026 dialog for one
' row, and LPstrSQLDSSDel builds a join-based DELETE on ITTDSS.
Option Strict Off
Option Explicit On

Imports ITYP

Partial Public Class ClsITA024
    Inherits System.Windows.Forms.Form
    '------------------------------------------------------------------------------------------------------------------------------------------------------------
    '    ITA024     : 定型出荷入力
    '    機能       : [マニフェスト別機能]
    '    作成日     : 2003.05.09
    '------------------------------------------------------------------------------------------------------------------------------------------------------------

	' --- その他 共通変数 -------------------------------------------------------------------------------------------------------------------------------------------

	' --- DB格納用変数 ----------------------------------------------------------------------------------------------------------------------------------------------

	''' <summary>
	''' コントロールアレーのクリックイベント時の処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub ctlToolBar_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick

		' One handler serves both toolbars, so the sender's control name decides the action rather
		' than the clicked button alone.
		Select Case CType(sender, System.Windows.Forms.Control).Name

			Case "ctlToolBar_Exit"
				Me.Close()

			Case "ctlToolBar"
				' Only the first button of ctlToolBar does anything. LPblnCheck,
				' LPblnCheckWarninng and LPblnUpdateDB run in that order through AndAlso, so a
				' failure in any one stops the rest and nothing is written.
				Dim intIndex As Integer = ctlToolBar.Buttons.IndexOf(e.Button)
				If intIndex = 0 Then
                    'チェックエラーとワーニングがない場合更新処理
					If LPblnCheck() AndAlso LPblnCheckWarninng() AndAlso LPblnUpdateDB() Then
						' The reread and the switch to mode (1, 0) happen only after a successful
						' update; blnChange is cleared after the update even if the reread fails.
						If LPblnReadDB() Then
                            LPsubChangeMode(1, 0)
						End If
                        blnChange = False
					End If
				End If

			' Any other sender is ignored.
			Case Else

		End Select

	End Sub

    ''' <summary>
    ''' コントロールアレーのIndex変更時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboCriteria_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSyukabiJ.SelectedIndexChanged, cboShoCDJ.SelectedIndexChanged, cboNouhin.SelectedIndexChanged, cboNounyu.SelectedIndexChanged, cboKSeikyo.SelectedIndexChanged, cboKJigyou.SelectedIndexChanged, cboJanCDJ.SelectedIndexChanged
        ' The same handler serves all seven criteria combos; the one that fired is disabled while
        ' the reload runs and is enabled again at the end.
        Dim cboBody As System.Windows.Forms.ComboBox = CType(sender, System.Windows.Forms.ComboBox)
        cboBody.Enabled = False
        ' When no combo has a real selection (every index is 0 or -1), the loaded data is cleared
        ' and the screen goes back to mode (0, 0) instead of reading.
        If cboJanCDJ.SelectedIndex <= 0 And cboKJigyou.SelectedIndex <= 0 And cboKSeikyo.SelectedIndex <= 0 And _
            cboNouhin.SelectedIndex <= 0 And cboNounyu.SelectedIndex <= 0 And cboShoCDJ.SelectedIndex <= 0 And _
            cboSyukabiJ.SelectedIndex <= 0 Then
            ' Failures while clearing the row collections, tables and data set are swallowed so
            ' that the mode change below still runs.
            Try
                drcDen.Clear()
                drcDenTemp.Clear()
                dtDen.Clear()
                dtDenTemp.Clear()
                dsDen.Clear()
            Catch
            End Try
            LPsubChangeMode(0, 0)
        Else
            ' intIdx(1) to intIdx(7) hold the indexes seen on the previous call, so the read
            ' happens only when at least one combo really changed, not on a repeat event with the
            ' same selection.
            If (cboJanCDJ.SelectedIndex <> intIdx(1) Or cboKJigyou.SelectedIndex <> intIdx(2) Or cboKSeikyo.SelectedIndex <> intIdx(3) Or cboNouhin.SelectedIndex <> intIdx(4) _
                Or cboNounyu.SelectedIndex <> intIdx(5) Or cboShoCDJ.SelectedIndex <> intIdx(6) Or cboSyukabiJ.SelectedIndex <> intIdx(7)) Then
                ' Unsaved edits (blnChange) trigger an OK/Cancel prompt, with a title taken from
                ' the form text before the first "(". Cancel skips the read, but the new indexes
                ' are still stored below, so the combo keeps the new selection.
                If Not blnChange OrElse MsgBox("内容が変更されています。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, Text.Split("(")(0)) <> MsgBoxResult.Cancel Then
                    'DBから読込
                    If LPblnReadDB() Then
                        ' The switch to mode (1, 0) happens only when LPblnReadDB reports success.
                        LPsubChangeMode(1, 0)
                    End If
                End If
            End If
        End If
        ' The indexes are recorded on every path, including the cleared and cancelled ones, so the
        ' next comparison starts from the current selection.
        intIdx(1) = cboJanCDJ.SelectedIndex
        intIdx(2) = cboKJigyou.SelectedIndex
        intIdx(3) = cboKSeikyo.SelectedIndex
        intIdx(4) = cboNouhin.SelectedIndex
        intIdx(5) = cboNounyu.SelectedIndex
        intIdx(6) = cboShoCDJ.SelectedIndex
        intIdx(7) = cboSyukabiJ.SelectedIndex
        cboBody.Enabled = True
    End Sub

    ''' <summary>
    '''    コントロールアレーの値変更時の処理(コントロールアレー)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub numCalc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Recalculates one detail row's amounts from its pack count, corrected quantity, cost unit
        ' price and selling unit price whenever one of them changes.
        Dim numCalcSub As ClsITY012 = CType(sender, ClsITY012)

        ' The display index (1 to 7) taken from the sender's name picks the sibling controls of
        ' the same visible row.
        Dim intDsp As String = LPintGetDisplayIndex(numCalcSub.Name).ToString

        ' Option Strict is off, so ValueText is converted to Double here by late binding.
        Dim decIrisu As Double = CType(clcDetail.Item("numIrisu" & intDsp), ClsITY012).ValueText
        Dim decSuryo As Double = CType(clcDetail.Item("numSuryoAF" & intDsp), ClsITY012).ValueText
        Dim decGentan As Double = CType(clcDetail.Item("numGentan" & intDsp), ClsITY012).ValueText
        Dim decBaitan As Double = CType(clcDetail.Item("numBaitan" & intDsp), ClsITY012).ValueText

        Dim decGenkinAF As Double
        Dim decBaikin As Double
        Dim decTanisu As Double
        Dim strBaiKbn As String

        ' The txtSsgKbn value decides how LPdecSsgRound rounds the selling amount.
        strBaiKbn = CType(clcDetail.Item("txtSsgKbn" & intDsp), ClsITY011).Text

        ' Both amounts are unit price times quantity, for example cost 120 at quantity 5 gives 600
        ' before rounding.
        decGenkinAF = decGentan * decSuryo
        decBaikin = decBaitan * decSuryo

        '入数が0の時はエラーになる為、事前処理(入数が0の時は内訳に0をセットする事)
        If decIrisu = 0 Then
            decTanisu = 0
        Else
            ' The unit count is quantity divided by pack count, for example 24 / 12 = 2; a pack
            ' count of 0 yields 0 instead of a division error.
            decTanisu = decSuryo / decIrisu
        End If

        ' The cost amount and the unit count are rounded by LPdecOpeRound to the decimal places
        ' set on the row-1 controls numGenkinAF1 and numTanisu1, which serve every row.
        decGenkinAF = CDbl(LPdecOpeRound("numGenkinAF", CDec(decGenkinAF), numGenkinAF1.DecimalPlace, 1))
        ' The selling amount is rounded by the txtSsgKbn rule with 0 passed as the last argument.
        decBaikin = CDbl(LPdecSsgRound(strBaiKbn, CDec(decBaikin), 0))
        decTanisu = CDbl(LPdecOpeRound("numTanisu", CDec(decTanisu), numTanisu1.DecimalPlace, 1))

        ' The results go back into the row's display controls; numDetail_TextChanged copies them
        ' into the working row from there.
        CType(clcDetail.Item("numGenkinAF" & intDsp), ClsITY012).ValueText = CDec(decGenkinAF)
        CType(clcDetail.Item("numBaikin" & intDsp), ClsITY012).ValueText = CDec(decBaikin)
        CType(clcDetail.Item("numTanisu" & intDsp), ClsITY012).ValueText = CDec(decTanisu)

    End Sub

    ''' <summary>
    ''' コントロールアレーのLeave時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub numDetail_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Read-only controls are skipped, so rows that cannot be edited never raise the warning.
        Dim numBody As ClsITY012 = CType(sender, ClsITY012)
        If numBody.ReadOnly = True Then Exit Sub

        ' The display index selects the controls, and the data index selects the rows in drcDen
        ' and drcDenTemp.
        Dim intDsp As String = LPintGetDisplayIndex(CType(sender, Control).Name).ToString
        Dim intRow As Integer = LPintGetDataIndex(CType(sender, Control).Name)

        ' Visible rows past the end of the loaded data are ignored.
        If intRow <= drcDenTemp.Count - 1 Then
            Dim drwDenTemp As DataRow = drcDenTemp.Item(intRow)
            Dim drwDen As DataRow = drcDen.Item(intRow)

            Select Case CType(sender, Control).Name
                ' The control name is matched by string range, which covers numSuryoAF1 to
                ' numSuryoAF7.
                Case "numSuryoAF" & 1.ToString To "numSuryoAF" & 7.ToString

                    ' A quantity that differs from the loaded DSM_SU marks the screen as changed.
                    If drwDen.Item("DSM_SU") <> numBody.ValueText Then
                        blnChange = True
                    End If
                    '訂正後数量が発注数量を超えた時の警告
                    If Not CType(clcDetail.Item("numSuryoBF" & intDsp), ClsITY012).ValueText < 0 Then
                        ' The check against the order quantity is skipped when that quantity is
                        ' negative. When bln128a_0010 is set, it applies only to rows whose
                        ' DSM_HTK_KBN is "0".
                        If bln128a_0010 = False Or _
                        (bln128a_0010 = True And drwDen.Item("DSM_HTK_KBN") = "0") Then
                            ' A corrected quantity above the order quantity is rejected, for
                            ' example order 10 with corrected 12.
                            If Not CType(clcDetail.Item("numSuryoBF" & intDsp), ClsITY012).ValueText >= numBody.ValueText Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "訂正後数量が発注数量を超えました。", Text)
                                ' The rejected value is replaced by the loaded DSM_SU, and focus
                                ' returns to the field for re-entry.
                                numBody.ValueText = drwDen.Item("DSM_SU")
                                numBody.Focus()
                            End If
                        End If
                    End If
            End Select
        End If


    End Sub

    ''' <summary>
    ''' コントロールアレーのTextChanged時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub numDetail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Same quantity handling as numDetail_Leave, except that accepted values are also copied
        ' into the working row.
        Dim numBody As ClsITY012 = CType(sender, ClsITY012)
        If numBody.ReadOnly = True Then Exit Sub

        Dim intDsp As String = LPintGetDisplayIndex(CType(sender, Control).Name).ToString
        Dim intRow As Integer = LPintGetDataIndex(CType(sender, Control).Name)

        ' Rows beyond the loaded data have no working row to update.
        If intRow <= drcDenTemp.Count - 1 Then
            Dim drwDenTemp As DataRow = drcDenTemp.Item(intRow)
            Dim drwDen As DataRow = drcDen.Item(intRow)

            Select Case CType(sender, Control).Name
                Case "numSuryoAF" & 1.ToString To "numSuryoAF" & 7.ToString

                    ' Compared with the loaded value from drcDen, not with the working row, so
                    ' typing the original value back still leaves blnChange set.
                    If drwDen.Item("DSM_SU") <> numBody.ValueText Then
                        blnChange = True
                    End If
                    '訂正後数量が発注数量を超えた時の警告
                    If Not CType(clcDetail.Item("numSuryoBF" & intDsp), ClsITY012).ValueText < 0 Then
                        If bln128a_0010 = False Or _
                        (bln128a_0010 = True And drwDen.Item("DSM_HTK_KBN") = "0") Then
                            ' On rejection the handler exits before the copy below, so the working
                            ' row keeps its last accepted values.
                            If Not CType(clcDetail.Item("numSuryoBF" & intDsp), ClsITY012).ValueText >= numBody.ValueText Then
                                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "訂正後数量が発注数量を超えました。", Text)
                                numBody.ValueText = drwDen.Item("DSM_SU")
                                numBody.Focus()
                                Exit Sub
                            End If
                        End If
                    End If

                    ' The working row receives the quantity together with the unit count, cost
                    ' amount and selling amount that the row's computed controls show at this
                    ' moment.
                    drwDenTemp.Item("DSM_SU") = numBody.ValueText
                    drwDenTemp.Item("DSM_HTN_SU") = CType(clcDetail.Item("numTanisu" & intDsp), ClsITY012).ValueText
                    drwDenTemp.Item("DSM_GEN_GAK") = CType(clcDetail.Item("numGenkinAF" & intDsp), ClsITY012).ValueText
                    drwDenTemp.Item("DSM_BAI_GAK") = CType(clcDetail.Item("numBaikin" & intDsp), ClsITY012).ValueText

            End Select
        End If

    End Sub

    ''' <summary>
    ''' コントロールアレーのTextChanged時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtDetail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Keeps the working row's manufacture date in step with the text as it is typed; full
        ' validation happens in txtDetail_Leave.
        Dim txtBody As ClsITY011 = CType(sender, ClsITY011)
        If txtBody.ReadOnly = True Then Exit Sub

        Dim intDsp As String = LPintGetDisplayIndex(CType(sender, Control).Name).ToString
        Dim intRow As Integer = LPintGetDataIndex(CType(sender, Control).Name)

        If intRow <= drcDenTemp.Count - 1 Then
            Dim drwDenTemp As DataRow = drcDenTemp.Item(intRow)
            Dim drwDen As DataRow = drcDen.Item(intRow)

            Select Case CType(sender, Control).Name
                Case "txtSeizoubi" & 1.ToString To "txtSeizoubi" & 7.ToString
                    ' Events from a disabled box are ignored unless they were raised with
                    ' EventArgs.Empty, which lets code fire this handler on purpose.
                    If txtBody.Enabled = False AndAlso CType(e, EventArgs) IsNot EventArgs.Empty Then Exit Sub
                    ' An empty box stores 0 as the date, and it counts as a change only if the
                    ' loaded date was not 0.
                    If txtBody.Text.Length = 0 Then
                        If drwDen.Item("DSM_SEI_DT") <> 0 Then
                            blnChange = True
                        End If
                        drwDenTemp.Item("DSM_SEI_DT") = 0
                        Exit Sub
                    End If
                    ' Val reads only the leading digits, so "20030509" becomes 20030509 while
                    ' "2003/05/09" becomes 2003.
                    Dim intKAKUHO_HIDUKE As Integer = Val(txtBody.Text)
                    ' The date is compared with the loaded value from drcDen to set blnChange.
                    If drwDen.Item("DSM_SEI_DT") <> Val(txtBody.Text) Then
                        blnChange = True
                    End If
                    drwDenTemp.Item("DSM_SEI_DT") = intKAKUHO_HIDUKE
            End Select
            '製造日の場合ここでセット
        End If

    End Sub

    ''' <summary>
    ''' コントロールアレーのLeave時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtDetail_Leave(ByVal sender As Object, ByVal e As System.EventArgs)

        ' On leaving a manufacture date box, the text is validated and normalized before it is
        ' stored.
        Dim txtBody As ClsITY011 = CType(sender, ClsITY011)
        If txtBody.ReadOnly = True Then Exit Sub

        Dim intDsp As String = LPintGetDisplayIndex(CType(sender, Control).Name).ToString
        Dim intRow As Integer = LPintGetDataIndex(CType(sender, Control).Name)

        If intRow <= drcDenTemp.Count - 1 Then
            Dim drwDenTemp As DataRow = drcDenTemp.Item(intRow)
            Dim drwDen As DataRow = drcDen.Item(intRow)

            Select Case CType(sender, Control).Name
                Case "txtSeizoubi" & 1.ToString To "txtSeizoubi" & 7.ToString
                    '製造日の場合ここでセット
                    If txtBody.Enabled = False AndAlso CType(e, EventArgs) IsNot EventArgs.Empty Then Exit Sub
                    ' As while typing, an empty box stores 0 and ends the handling there.
                    If txtBody.Text.Length = 0 Then
                        If drwDen.Item("DSM_SEI_DT") <> 0 Then
                            blnChange = True
                        End If
                        drwDenTemp.Item("DSM_SEI_DT") = 0
                        Exit Sub
                    End If
                    Dim strKAKUHO_HIDUKE_GET As String
                    ' CheckDateChange is given the text and the first table of p_dsiTeranConf. An
                    ' empty result is treated as an invalid date.
                    strKAKUHO_HIDUKE_GET = ITZ99Z.p_ITZ09B.CheckDateChange(txtBody.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))
                    ' On an invalid date a message is shown and focus goes back to the box; the
                    ' working row keeps what txtDetail_TextChanged last stored.
                    If strKAKUHO_HIDUKE_GET = String.Empty Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(92, "日付の入力が正しくありません", Text)
                        txtBody.Focus()
                        Exit Sub
                    End If
                    ' Writing the normalized text back raises TextChanged again, so
                    ' txtDetail_TextChanged runs with the new value before the lines below.
                    txtBody.Text = strKAKUHO_HIDUKE_GET
                    ' The normalized text passes through Val and is stored as a string, which
                    ' drops anything after the leading digits.
                    Dim strKAKUHO_HIDUKE As String = Val(txtBody.Text)
                    If drwDen.Item("DSM_SEI_DT") <> txtBody.Text Then
                        blnChange = True
                    End If
                    drwDenTemp.Item("DSM_SEI_DT") = strKAKUHO_HIDUKE
            End Select
        End If

    End Sub

    ''' <summary>
    '''   コンボボックスコントロールアレーのフォーカス離脱時の処理(コントロールアレー)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
	Private Sub cboDetail_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Stores the reason code chosen in one of the seven reason combos into the working row.
        Dim cboBody As System.Windows.Forms.ComboBox = CType(sender, System.Windows.Forms.ComboBox)
        ' A disabled combo is skipped. Together with the disable below, this stops a nested
        ' SelectedIndexChanged from being processed while this one runs.
        If cboBody.Enabled = False Then Exit Sub

        cboBody.Enabled = False

        Dim intDsp As String = LPintGetDisplayIndex(cboBody.Name).ToString
        Dim intRow As Integer = LPintGetDataIndex(cboBody.Name)

        ' Rows beyond the loaded data are ignored, but the combo is still enabled again at the
        ' end.
        If intRow <= drcDenTemp.Count - 1 Then
            Dim drwDenTemp As DataRow = drcDenTemp.Item(intRow)
            Dim drwDen As DataRow = drcDen.Item(intRow)

            Select Case CType(sender, Control).Name
                Case "cboReason" & 1.ToString To "cboReason" & 7.ToString
                    ' A null loaded reason counts as empty, so choosing a real reason for such a
                    ' row sets blnChange.
                    If IIf(IsDBNull(drwDen.Item("DSM_KPN_RYU")), String.Empty, CType(drwDen.Item("DSM_KPN_RYU") & "", String)) <> cboBody.Text.Split(":")(0) Then
                        blnChange = True
                    End If
                    ' Only the text before the first ":" is stored, so "12:abc" is saved as "12".
                    drwDenTemp.Item("DSM_KPN_RYU") = cboBody.Text.Split(":")(0)

                Case Else

            End Select
        End If

        ' Re-enabled on every path through the handler.
        cboBody.Enabled = True
    End Sub

    ''' <summary>
    ''' コントロールアレーのスクロール時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlVScrollBar.ValueChanged
        'エラーチェック

        If LPblnCheck() = False Then
            'エラーがあればカーソルの位置を元に戻す
            LPsubSetEvent(False)
            ' When LPblnCheck fails, the scroll is undone by restoring the previous top row. The
            ' reset runs between LPsubSetEvent(False) and LPsubSetEvent(True).
            ctlVScrollBar.Value = intStartRow
            LPsubSetEvent(True)
        Else
            ' intStartRow is the first loaded row shown in the visible rows, and it changes only
            ' after the current page passes LPblnCheck.
            intStartRow = ctlVScrollBar.Value

            'レイアウト切りかえ
            LPsubSetEvent(False)
            ' The rows are redrawn from the new start row between the same LPsubSetEvent(False)
            ' and LPsubSetEvent(True) pair.
            LPsubDisplay(False)
            LPsubSetEvent(True)
        End If


    End Sub

    ''' <summary>
    ''' ボタンコントロールアレーのClick時の処理(コントロールアレー)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Opens the ClsITA026 dialog for the row whose button was clicked, after checking the
        ' corrected quantity.
        Dim btnBody As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)

        'Enableがfalseでclickイベントが動作するのを防ぐ
        If btnBody.Enabled = False AndAlso CType(e, EventArgs) IsNot EventArgs.Empty Then Exit Sub

        Dim intDsp As String = LPintGetDisplayIndex(btnBody.Name).ToString
        Dim intRow As Integer = LPintGetDataIndex(btnBody.Name)

        Dim strErrMsg As String

        ' Buttons on rows past the loaded data do nothing.
        If intRow <= (drcDenTemp.Count - 1) Then
            ' The rounding check applies only when the row's txtHTKKbn value is not 1.
            If CDbl(CType(clcDetail.Item("txtHTKKbn" & intDsp), ClsITY011).Text) <> 1 Then
                LPsubReleaseAllError()
                ' LPsubReleaseAllError runs first. When LPblnCheckRound fails for the corrected
                ' quantity, the dialog is not opened.
                If LPblnCheckRound("numSuryoAF", CType(clcDetail.Item("numSuryoAF" & intDsp), ClsITY012), 2) = False Then '1757
                    ' The message names the row with its display number turned full-width by
                    ' StrConv, for example "3" becomes "３", followed by the quantity label.
                    strErrMsg = strErrMsg & vbNewLine & StrConv(intDsp, vbWide) & "行目:" & lblSuryoAF.Text
                    strErrMsg = "以下の項目で不定貫エラーが発生しました。" & strErrMsg
                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, strErrMsg, Text)
                    CType(clcDetail.Item("numSuryoAF" & intDsp), ClsITY012).Focus()
                    Exit Sub
                End If
            End If
            ' The form stays disabled while the dialog is open and is enabled again once it
            ' closes.
            Me.Enabled = False

            Dim drwDenTO As DataRow
            drwDenTO = drcDenTemp.Item(intRow)
            Dim drwDenFROM As DataRow = drcDen.Item(intRow)

            ' 製造日子画面用にデータを編集
            Dim dtDen As DataTable = dsDen.Tables("DEN").Copy()
            ' The local table is an empty copy of the DEN table's structure; it receives only the
            ' rows that match this detail line.
            dtDen.Clear()
            Dim strWhere As String

            ' The filter matches on DSM_DEN_NO, DSM_REN_NO, DSM_SEI_CD and DSM_GYO_NO. DSM_GYO_NO
            ' is compared without quotes, so it is treated as a number.
            strWhere = "DSM_DEN_NO = '" & drwDenTO.Item("DSM_DEN_NO") & "'" & _
                       " AND DSM_REN_NO ='" & drwDenTO.Item("DSM_REN_NO") & "'"
            strWhere &= " AND DSM_SEI_CD = '" & drwDenTO.Item("DSM_SEI_CD") & "'" & _
                        " AND DSM_GYO_NO =" & drwDenTO.Item("DSM_GYO_NO")

            ' Select runs on a fresh copy of the DEN table, and ImportRow then copies each match
            ' into the local table.
            Dim arrDr() As DataRow = dsDen.Tables("DEN").Copy.Select(strWhere)
            For Each drwSel As DataRow In arrDr
                dtDen.ImportRow(drwSel)
            Next

            ' 製造日(製番)の場合ここで製番入力呼出
            intDsp = LPintGetDisplayIndex(btnBody.Name).ToString

            Select Case CType(sender, System.Windows.Forms.Control).Name
                Case "btnSeizoubi" & 1.ToString To "btnSeizoubi" & 7.ToString
                    ' The dialog receives the working row, dtDSS and dtDSSTemp.
                    Dim CLS As New ClsITA026(ITZ99Z, ITA099, drwDenTO, dtDSS, dtDSSTemp)
                    CLS.ShowDialog()         '-- 下位フォーム表示
                    CLS.Dispose()
                    ' The rows are redrawn after the dialog closes, so the screen shows whatever
                    ' the dialog changed.
                    Call LPsubDisplay(False)
            End Select
            Me.Enabled = True
        End If

    End Sub


    '------------------------------------------------------------------------------------------------------------------------------------------------------------
    '    機能       : 指定されたマニフェスト─連番の組み合わせのデータ削除用SQL文生成
    '    返り値     : SQL文
    '    機能説明   : 
    '    備考       : 
    '------------------------------------------------------------------------------------------------------------------------------------------------------------
	Private Function LPstrSQLDSSDel() As String

		Const c_chrCRLF As String = ControlChars.CrLf		' 改行コード

		' Deletes ITTDSS rows that can be reached through matching ITTDSH and ITTDSM rows, joined
		' on every key column. strWhere is a class-level value appended with no separator,
		' straight after the last join condition.
		LPstrSQLDSSDel = "DELETE ITTDSS.*  " & c_chrCRLF & _
						 "FROM (ITTDSH INNER JOIN ITTDSM ON " & c_chrCRLF & _
						 "    ITTDSH.DSH_REN_NO = ITTDSM.DSM_REN_NO" & c_chrCRLF & _
						 "AND ITTDSH.DSH_DEN_NO = ITTDSM.DSM_DEN_NO" & c_chrCRLF & _
						 "AND ITTDSH.DSH_NOU_DT = ITTDSM.DSM_NOU_DT" & c_chrCRLF & _
						 "AND ITTDSH.DSH_TRI_CD = ITTDSM.DSM_TRI_CD" & c_chrCRLF & _
						 "AND ITTDSH.DSH_SEI_CD = ITTDSM.DSM_SEI_CD" & c_chrCRLF & _
						 "AND ITTDSH.DSH_MSE_CD = ITTDSM.DSM_MSE_CD" & c_chrCRLF & _
						 "AND ITTDSH.DSH_BST_CD = ITTDSM.DSM_BST_CD" & c_chrCRLF & _
						 "AND ITTDSH.DSH_SYA_CD = ITTDSM.DSM_SYA_CD)" & c_chrCRLF & _
						 "INNER JOIN ITTDSS ON (ITTDSM.DSM_GYO_NO = ITTDSS.DSS_GYO_NO)" & c_chrCRLF & _
						 "AND (ITTDSM.DSM_DEN_NO = ITTDSS.DSS_DEN_NO)" & c_chrCRLF & _
						 "AND (ITTDSM.DSM_REN_NO = ITTDSS.DSS_REN_NO)" & c_chrCRLF & _
						 "AND (ITTDSM.DSM_NOU_DT = ITTDSS.DSS_NOU_DT)" & c_chrCRLF & _
						 "AND (ITTDSM.DSM_TRI_CD = ITTDSS.DSS_TRI_CD)" & c_chrCRLF & _
						 "AND (ITTDSM.DSM_SEI_CD = ITTDSS.DSS_SEI_CD)" & c_chrCRLF & _
						 "AND (ITTDSM.DSM_MSE_CD = ITTDSS.DSS_MSE_CD)" & c_chrCRLF & _
						 "AND (ITTDSM.DSM_BST_CD = ITTDSS.DSS_BST_CD)" & c_chrCRLF & _
						 "AND (ITTDSM.DSM_SYA_CD = ITTDSS.DSS_SYA_CD)" & strWhere

		'-- 終了 --------------------------------------------------------------------------------
	End Function

End Class
