' Checks the six detail rows of a Windows Forms entry screen and clears error marks on its header
' and detail controls. LPblnCheckDetail first clears every row, then checks each row whose
' product-type combo box holds text. Required-entry checks go through LPblnCheckInput, fraction
' checks through LPblnCheckRound and date checks through CheckDateChange, and focus moves to the
' first failing control. Failures collect in three sorted lists keyed by control name plus row
' number, are regrouped by display row through LPintGetDisplayIndex, and are shown in up to three
' message boxes. LPsubReleaseAllError clears the header and then rows 1 to 6, and the header
' release puts each control's Tag back after ReleaseCtlError.
Imports ITBP.Com
Imports ITEP.IteM
Imports ITZP.ClsITZ99Z
Imports ITZP.Ccm
Imports ITOP.ITM
Imports ITYP

Partial Public Class ClsITA062
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when every checked field in every row with a product-type code passes. On
    ''' False the messages have already been shown and the first failing control holds the focus, so
    ''' a caller only needs to stop its own processing.
    ''' </summary>
    Private Function LPblnCheckDetail(ByVal intKinoutMode As Integer) As Boolean

        Dim lngIndex As Integer '//インデックス

        Dim blnOK As Boolean = True '//チェック結果
        ' Keys look like "numSuryo3": the control name plus the row number 1 to 6. Each value is
        ' the caption of the field's label, not the value entered, so the messages list field
        ' names. SortedList.Add throws on a duplicate key, but each control name is added at most
        ' once per list per row, so keys stay unique.
        Dim scNotNull As New SortedList '//必須エラー
        Dim scBadRound As New SortedList '//端数エラー
        Dim scBadDate As New SortedList '//日付エラー
        Dim strErrMsg As String
        Dim strErrName As String
        ' Seven slots with indexes 0 to 6. Slot n-1 collects the comma-prefixed captions for
        ' display row n. It is rebuilt for each error kind below.
        Dim strErrRow() As String = New String(6) {}
        Dim strInput As String
        ' Only the first failing control gets focus, in the order the checks run below. Reordering
        ' the checks changes which field the cursor lands on.
        Dim blnSetFocus As Boolean = False '//フォーカスセット済みか否か

        '//明細行の必須入力チェック、数値チェックを行う

        '//すべてのエラーを解除
        For lngIndex = 1 To 6
            ' Clears marks left by an earlier run, so a field corrected since then no longer shows
            ' as an error before the new checks run.
            LPsubReleaseDetailError(lngIndex)
        Next

        ' Rows are checked top to bottom, so a failure in row 1 takes the focus ahead of any
        ' failure in row 2.
        For lngIndex = 1 To 6

            '品種コードが入ってないと入力チェックを行わない
            If CType(clcDetail("cboNShoCD" & lngIndex.ToString), System.Windows.Forms.ComboBox).Text.TrimEnd() <> String.Empty Then

                '数量１
                If LPblnCheckInput(CType(clcDetail("numFreeA" & lngIndex.ToString), System.Windows.Forms.Control), True, False) = False Then

                    ' The same focus-once pattern repeats after every failing check in this
                    ' method.
                    If blnSetFocus = False Then
                        CType(clcDetail("numFreeA" & lngIndex.ToString), ClsITY012).Focus()
                        blnSetFocus = True
                    End If
                    ' A required-entry failure adds the caption to scNotNull and marks the whole
                    ' check as failed, but checking continues so every failing field is reported
                    ' together.
                    scNotNull.Add("numFreeA" & lngIndex.ToString, lblFreeA.Text)
                    blnOK = False
                End If

                'FreeB
                If LPblnCheckInput(CType(clcDetail("txtFreeB" & lngIndex.ToString), System.Windows.Forms.Control), False, False) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("txtFreeB" & lngIndex.ToString), ClsITY011).Focus()
                        blnSetFocus = True
                    End If
                    scNotNull.Add("txtFreeB" & lngIndex.ToString, lblFreeB.Text)
                    blnOK = False
                End If

                'FreeC
                If LPblnCheckInput(CType(clcDetail("txtFreeC" & lngIndex.ToString), System.Windows.Forms.Control), False, False) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("txtFreeC" & lngIndex.ToString), ClsITY011).Focus()
                        blnSetFocus = True
                    End If
                    scNotNull.Add("txtFreeC" & lngIndex.ToString, lblFreeC.Text)
                    blnOK = False
                End If

                '品種コード
                If LPblnCheckInput(CType(clcDetail("cboNShoCD" & lngIndex.ToString), System.Windows.Forms.Control), False, True) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("cboNShoCD" & lngIndex.ToString), System.Windows.Forms.ComboBox).Focus()
                        blnSetFocus = True
                    End If
                    scNotNull.Add("cboNShoCD" & lngIndex.ToString, lblNShoCD.Text)
                    blnOK = False
                End If

                '商品コード
                If LPblnCheckInput(CType(clcDetail("txtShoCD" & lngIndex.ToString), System.Windows.Forms.Control), False, False) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("txtShoCD" & lngIndex.ToString), ClsITY011).Focus()
                        blnSetFocus = True
                    End If
                    scNotNull.Add("txtShoCD" & lngIndex.ToString, lblShoCD.Text)
                    blnOK = False
                End If

                'JANコード
                If LPblnCheckInput(CType(clcDetail("txtJanCD" & lngIndex.ToString), System.Windows.Forms.Control), False, True) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("txtJanCD" & lngIndex.ToString), ClsITY011).Focus()
                        blnSetFocus = True
                    End If
                    scNotNull.Add("txtJanCD" & lngIndex.ToString, lblJanCD.Text)
                    blnOK = False
                End If

                '商品名カナ
                If LPblnCheckInput(CType(clcDetail("txtShoNM" & lngIndex.ToString), System.Windows.Forms.Control), False, True) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("txtShoNM" & lngIndex.ToString), ClsITY011).Focus()
                        blnSetFocus = True
                    End If
                    scNotNull.Add("txtShoNM" & lngIndex.ToString, lblShoNM.Text)
                    blnOK = False
                End If

                '単位区分
                If LPblnCheckInput(CType(clcDetail("numTani" & lngIndex.ToString), System.Windows.Forms.Control), True, True) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("numTani" & lngIndex.ToString), ClsITY012).Focus()
                        blnSetFocus = True
                    End If
                    scNotNull.Add("numTani" & lngIndex.ToString, lblTaniKbn.Text)
                    blnOK = False
                End If

                '入数
                If LPblnCheckInput(CType(clcDetail("numIrisu" & lngIndex.ToString), System.Windows.Forms.Control), True, True) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("numIrisu" & lngIndex.ToString), ClsITY012).Focus()
                        blnSetFocus = True
                    End If
                    scNotNull.Add("numIrisu" & lngIndex.ToString, lblIrisu.Text)
                    blnOK = False
                End If

                '単位数
                If LPblnCheckInput(CType(clcDetail("numTanisu" & lngIndex.ToString), System.Windows.Forms.Control), True, True) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("numTanisu" & lngIndex.ToString), ClsITY012).Focus()
                        blnSetFocus = True
                    End If
                    scNotNull.Add("numTanisu" & lngIndex.ToString, lblTanisu.Text)
                    blnOK = False
                End If

                '数量
                If LPblnCheckInput(CType(clcDetail("numSuryo" & lngIndex.ToString), System.Windows.Forms.Control), True, False) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("numSuryo" & lngIndex.ToString), ClsITY012).Focus()
                        blnSetFocus = True
                    End If
                    scNotNull.Add("numSuryo" & lngIndex.ToString, lblSuryo.Text)
                    blnOK = False
                End If

                '原単価
                If LPblnCheckInput(CType(clcDetail("numGentan" & lngIndex.ToString), System.Windows.Forms.Control), True, False) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("numGentan" & lngIndex.ToString), ClsITY012).Focus()
                        blnSetFocus = True
                    End If
                    scNotNull.Add("numGentan" & lngIndex.ToString, lblGentan.Text)
                    blnOK = False
                End If

                '原金額
                If LPblnCheckInput(CType(clcDetail("numGenkin" & lngIndex.ToString), System.Windows.Forms.Control), True, False) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("numGenkin" & lngIndex.ToString), ClsITY012).Focus()
                        blnSetFocus = True
                    End If
                    scNotNull.Add("numGenkin" & lngIndex.ToString, lblGenkin.Text)
                    blnOK = False
                End If

                '納品単価
                If LPblnCheckInput(CType(clcDetail("numNGentan" & lngIndex.ToString), System.Windows.Forms.Control), True, False) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("numNGentan" & lngIndex.ToString), ClsITY012).Focus()
                        blnSetFocus = True
                    End If
                    scNotNull.Add("numNGentan" & lngIndex.ToString, lblNGentan.Text)
                    blnOK = False
                End If

                '納品金額
                If LPblnCheckInput(CType(clcDetail("numNGenkin" & lngIndex.ToString), System.Windows.Forms.Control), True, False) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("numNGenkin" & lngIndex.ToString), ClsITY012).Focus()
                        blnSetFocus = True
                    End If
                    scNotNull.Add("numNGenkin" & lngIndex.ToString, lblNGenkin.Text)
                    blnOK = False
                End If

                '数量
                If LPblnCheckRound("numFreeA", CType(clcDetail("numFreeA" & lngIndex.ToString), ClsITY012), 1) = False Then

                    ' The fraction checks run even when a required check on the same field has
                    ' already failed. One field can therefore appear in both the required and the
                    ' fraction message.
                    If blnSetFocus = False Then
                        CType(clcDetail("numFreeA" & lngIndex.ToString), ClsITY012).Focus()
                        blnSetFocus = True
                    End If
                    ' Fraction failures go to their own list so they get a separate message box
                    ' with a different heading.
                    scBadRound.Add("numFreeA" & lngIndex.ToString, lblFreeA.Text)
                    blnOK = False
                End If

                '数量
                If LPblnCheckRound("numSuryo", CType(clcDetail("numSuryo" & lngIndex.ToString), ClsITY012), 1) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("numSuryo" & lngIndex.ToString), ClsITY012).Focus()
                        blnSetFocus = True
                    End If
                    scBadRound.Add("numSuryo" & lngIndex.ToString, lblSuryo.Text)
                    blnOK = False
                End If

                ' The first argument is the base control name without the row number, while the
                ' control itself carries it. Every fraction check passes 1 as its last argument.
                If LPblnCheckRound("numTanisu", CType(clcDetail("numTanisu" & lngIndex.ToString), ClsITY012), 1) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("numTanisu" & lngIndex.ToString), ClsITY012).Focus()
                        blnSetFocus = True
                    End If
                    scBadRound.Add("numTanisu" & lngIndex.ToString, lblTanisu.Text)
                    blnOK = False
                End If

                If LPblnCheckRound("numGentan", CType(clcDetail("numGentan" & lngIndex.ToString), ClsITY012), 1) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("numGentan" & lngIndex.ToString), ClsITY012).Focus()
                        blnSetFocus = True
                    End If
                    scBadRound.Add("numGentan" & lngIndex.ToString, lblGentan.Text)
                    blnOK = False
                End If

                ' The two selling fields, numBaitan and numBaikin, get only the fraction check
                ' here, with no required-entry check above.
                If LPblnCheckRound("numBaitan", CType(clcDetail("numBaitan" & lngIndex.ToString), ClsITY012), 1) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("numBaitan" & lngIndex.ToString), ClsITY012).Focus()
                        blnSetFocus = True
                    End If
                    scBadRound.Add("numBaitan" & lngIndex.ToString, lblBaitan.Text)
                    blnOK = False
                End If

                If LPblnCheckRound("numGenkin", CType(clcDetail("numGenkin" & lngIndex.ToString), ClsITY012), 1) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("numGenkin" & lngIndex.ToString), ClsITY012).Focus()
                        blnSetFocus = True
                    End If
                    scBadRound.Add("numGenkin" & lngIndex.ToString, lblGenkin.Text)
                    blnOK = False
                End If

                If LPblnCheckRound("numBaikin", CType(clcDetail("numBaikin" & lngIndex.ToString), ClsITY012), 1) = False Then

                    If blnSetFocus = False Then
                        CType(clcDetail("numBaikin" & lngIndex.ToString), ClsITY012).Focus()
                        blnSetFocus = True
                    End If
                    scBadRound.Add("numBaikin" & lngIndex.ToString, lblBaikin.Text)
                    blnOK = False
                End If

                '//製造日付の日付チェック
                strInput = ITZ99Z.p_ITZ09B.CheckDateChange(CType(clcDetail("txtSeizoubi" & lngIndex.ToString), ITYP.ClsITY011).Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))

                ' CheckDateChange converts the typed text using the first table of the shared
                ' configuration data set. An empty result from non-empty text counts as a bad
                ' date. A blank field gives an empty result equal to its text, so it is not an
                ' error.
                If strInput = String.Empty And CType(clcDetail("txtSeizoubi" & lngIndex.ToString), ITYP.ClsITY011).Text <> strInput Then

                    If blnSetFocus = False Then
                        CType(clcDetail("txtSeizoubi" & lngIndex.ToString), ITYP.ClsITY011).Focus()
                        blnSetFocus = True
                    End If
                    ' Only the date checks mark the control with SetCtlError inside this method.
                    ' The other failures rely on the checking helpers.
                    ITZ99Z.p_ITZ09C.SetCtlError(CType(clcDetail("txtSeizoubi" & lngIndex.ToString), ITYP.ClsITY011))
                    scBadDate.Add("txtSeizoubi" & lngIndex.ToString, lblSeizoubi.Text)
                    blnOK = False

                Else
                    ' On success the field text is replaced with the converted form. The date on
                    ' screen may change even when other checks in the row fail, and a blank stays
                    ' blank.
                    CType(clcDetail("txtSeizoubi" & lngIndex.ToString), ITYP.ClsITY011).Text = strInput
                End If

                '//賞味期限の日付チェック
                strInput = ITZ99Z.p_ITZ09B.CheckDateChange(CType(clcDetail("txtShomibi" & lngIndex.ToString), ITYP.ClsITY011).Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))

                ' Same rule for the best-before date: empty output from non-empty input is an
                ' error, and any other output replaces the text.
                If strInput = String.Empty And CType(clcDetail("txtShomibi" & lngIndex.ToString), ITYP.ClsITY011).Text <> strInput Then

                    If blnSetFocus = False Then
                        CType(clcDetail("txtShomibi" & lngIndex.ToString), ITYP.ClsITY011).Focus()
                        blnSetFocus = True
                    End If
                    ITZ99Z.p_ITZ09C.SetCtlError(CType(clcDetail("txtShomibi" & lngIndex.ToString), ITYP.ClsITY011))
                    scBadDate.Add("txtShomibi" & lngIndex.ToString, lblShomibi.Text)
                    blnOK = False

                Else
                    CType(clcDetail("txtShomibi" & lngIndex.ToString), ITYP.ClsITY011).Text = strInput
                End If

            Else
                ' A blank row's marks are cleared again, so a row emptied since the last check
                ' shows no leftover errors.
                LPsubReleaseDetailError(lngIndex)
            End If

        Next

        ' Messages are built only after all rows are checked. The user sees at most one box per
        ' error kind rather than one per field.
        If blnOK = False Then
            strErrMsg = String.Empty
            ' ReDim without Preserve gives seven fresh Nothing slots, so nothing carries over from
            ' an earlier call.
            ReDim strErrRow(6)

            '//最後に必須エラーがあればメッセージを出す
            For Each strErrName In scNotNull.Keys

                ' LPintGetDisplayIndex turns the key into a 1-based display row; a result outside
                ' 1 to 7 would index outside the array and throw. Appending to a Nothing slot
                ' gives a leading comma, e.g. row 2 failing quantity and unit count becomes
                ' ",<quantity caption>,<unit count caption>". Because the keys are sorted,
                ' captions within a row follow key order (numSuryo2 before numTanisu2), not screen
                ' order.
                strErrRow(LPintGetDisplayIndex(strErrName) - 1) &= "," & scNotNull(strErrName)
            Next

            For lngIndex = 0 To strErrRow.GetUpperBound(0)

                ' In Visual Basic a Nothing string compares equal to String.Empty, so slots no key
                ' reached are skipped without a separate null check.
                If strErrRow(lngIndex) <> String.Empty Then

                    ' Substring(1) drops the leading comma. StrConv with VbStrConv.Wide turns the
                    ' row number into full-width digits, so slot 1 prints as row ２. Each row
                    ' starts on a new line.
                    strErrMsg += vbCrLf & StrConv((lngIndex + 1).ToString, VbStrConv.Wide) & "行目目:" & strErrRow(lngIndex).Substring(1)
                End If
            Next

            ' The box is shown only when some row collected text. A run with only fraction or date
            ' errors skips this heading entirely.
            If strErrMsg <> String.Empty Then
                strErrMsg = "以下の項目で必須入力エラーが発生しました。" & strErrMsg
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strErrMsg, Me.Text)
            End If

            strErrMsg = String.Empty
            ' The slots are reset before the fraction errors, so required-entry captions do not
            ' leak into the next message.
            ReDim strErrRow(6)

            '//最後に端数エラーがあればメッセージを出す
            For Each strErrName In scBadRound.Keys

                ' Same grouping as above: slot LPintGetDisplayIndex minus one, one comma-prefixed
                ' caption per failing field.
                strErrRow(LPintGetDisplayIndex(strErrName) - 1) &= "," & scBadRound(strErrName)
            Next

            For lngIndex = 0 To strErrRow.GetUpperBound(0)

                If strErrRow(lngIndex) <> String.Empty Then

                    ' Rows come out in slot order, so the message lists rows from first to last
                    ' whatever order the keys were sorted in.
                    strErrMsg += vbCrLf & StrConv((lngIndex + 1).ToString, VbStrConv.Wide) & "行目目:" & strErrRow(lngIndex).Substring(1)
                End If
            Next

            If strErrMsg <> String.Empty Then
                strErrMsg = "以下の項目で端数エラーが発生しました。" & strErrMsg
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strErrMsg, Me.Text)
            End If

            strErrMsg = String.Empty
            ' The slots are reset again before the date errors.
            ReDim strErrRow(6)

            '//最後に日付エラーがあればメッセージを出す
            For Each strErrName In scBadDate.Keys

                ' Date keys are only txtSeizoubi and txtShomibi with a row number, so each row has
                ' at most two captions here.
                strErrRow(LPintGetDisplayIndex(strErrName) - 1) &= "," & scBadDate(strErrName)
            Next

            For lngIndex = 0 To strErrRow.GetUpperBound(0)

                If strErrRow(lngIndex) <> String.Empty Then

                    strErrMsg += vbCrLf & StrConv((lngIndex + 1).ToString, VbStrConv.Wide) & "行目:" & strErrRow(lngIndex).Substring(1)
                End If
            Next

            If strErrMsg <> String.Empty Then
                ' Unlike the other two messages, this one adds its own line break after the
                ' heading and passes the built list through Substring(1) before showing it.
                strErrMsg = "以下の項目で日付エラーが発生しました。" & vbCrLf & strErrMsg.Substring(1)
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, strErrMsg, Me.Text)
            End If
            ' False is returned once all three kinds have been reported. Kinds with no entries
            ' produced no box.
            Return False
        Else
            Return True

        End If

    End Function

    ''' <summary>
    ''' Clears error marks on the header and then on detail rows 1 to 6, without checking whether a
    ''' row holds data.
    ''' </summary>
    Private Sub LPsubReleaseAllError()

        '//すべてのエラーをとく
        LPsubReleaseHeaderError()
        For lngIndex As Integer = 1 To 6
            LPsubReleaseDetailError(lngIndex)
        Next

    End Sub

    ''' <summary>
    ''' Clears error marks on all 28 header controls while keeping their Tag values. The Tags are
    ''' copied first, ReleaseCtlError runs on each control, and then the copies are written back, so
    ''' any Tag change made during release does not remain. Moving the restore block above the
    ''' release calls would lose this.
    ''' </summary>
    Private Sub LPsubReleaseHeaderError()

        ' Twenty-eight slots, indexes 0 to 27, one per header control. A control's index must be
        ' the same in the save block and the restore block, or Tags end up on the wrong controls.
        Dim strTagData(27) As String
        '//すべてのエラーをとく
        strTagData(0) = cboKSeikyoCD.Tag
        strTagData(1) = txtSyaCD.Tag
        strTagData(2) = txtSyaNM.Tag
        strTagData(3) = txtMseCD.Tag
        strTagData(4) = txtMseNM.Tag
        strTagData(5) = cboNounyuCD.Tag
        strTagData(6) = txtNounyuKANA.Tag
        strTagData(7) = cboTriCD.Tag
        strTagData(8) = txtTriNM.Tag
        strTagData(9) = txtKToriCD.Tag
        strTagData(10) = cboNDenKbn.Tag
        strTagData(11) = cboBstKbn.Tag
        strTagData(12) = txtBstNM.Tag
        strTagData(13) = txtRenNo.Tag
        strTagData(14) = txtBun.Tag
        strTagData(15) = txtKDenKbn.Tag
        strTagData(16) = txtHattyubi.Tag
        strTagData(17) = txtNouhinbi.Tag
        strTagData(18) = txtSyukabi.Tag
        strTagData(19) = txtBMessage.Tag
        strTagData(20) = txtOkurijyo.Tag
        strTagData(21) = cboUnsoten.Tag
        strTagData(22) = txtRenrakusaki.Tag
        strTagData(23) = txtFree1.Tag
        strTagData(24) = txtFree2.Tag
        strTagData(25) = txtＴukaCd.Tag
        strTagData(26) = txtFree3.Tag
        strTagData(27) = txtFree4.Tag

        ' The release calls follow the same control order as the save block, though only the save
        ' and restore indexes need to match.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboKSeikyoCD)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtSyaCD)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtSyaNM)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtMseCD)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtMseNM)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNounyuCD)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtNounyuKANA)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboTriCD)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtTriNM)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtKToriCD)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboNDenKbn)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboBstKbn)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtBstNM)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtRenNo)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtBun)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtKDenKbn)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtHattyubi)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtNouhinbi)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtSyukabi)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtBMessage)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtOkurijyo)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboUnsoten)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtRenrakusaki)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtFree1)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtFree2)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtＴukaCd)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtFree3)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtFree4)

        ' Writes each saved Tag back to the control it was read from. A control added to the
        ' header needs a new slot and a line in all three blocks.
        cboKSeikyoCD.Tag = strTagData(0)
        txtSyaCD.Tag = strTagData(1)
        txtSyaNM.Tag = strTagData(2)
        txtMseCD.Tag = strTagData(3)
        txtMseNM.Tag = strTagData(4)
        cboNounyuCD.Tag = strTagData(5)
        txtNounyuKANA.Tag = strTagData(6)
        cboTriCD.Tag = strTagData(7)
        txtTriNM.Tag = strTagData(8)
        txtKToriCD.Tag = strTagData(9)
        cboNDenKbn.Tag = strTagData(10)
        cboBstKbn.Tag = strTagData(11)
        txtBstNM.Tag = strTagData(12)
        txtRenNo.Tag = strTagData(13)
        txtBun.Tag = strTagData(14)
        txtKDenKbn.Tag = strTagData(15)
        txtHattyubi.Tag = strTagData(16)
        txtNouhinbi.Tag = strTagData(17)
        txtSyukabi.Tag = strTagData(18)
        txtBMessage.Tag = strTagData(19)
        txtOkurijyo.Tag = strTagData(20)
        cboUnsoten.Tag = strTagData(21)
        txtRenrakusaki.Tag = strTagData(22)
        txtFree1.Tag = strTagData(23)
        txtFree2.Tag = strTagData(24)
        txtＴukaCd.Tag = strTagData(25)
        txtFree3.Tag = strTagData(26)
        txtFree4.Tag = strTagData(27)

    End Sub

End Class
