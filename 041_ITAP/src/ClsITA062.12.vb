' Keeps a working header row and its detail rows in step with what the user types into the screen
' controls. Seven kinds of numeric detail inputs recompute quantity or unit count and three
' amounts, round them, and write the results to both the on-screen controls and the matching row
' of drcDSMTemp. The on-screen controls are found in clcDetail by name plus display index. Header
' text boxes copy their text into the single row of drcDSHTemp, and a few also push the value into
' every detail row. Detail date boxes are checked and normalized when focus leaves them. Every
' handler picks its action by the sender's control name, and Option Strict Off lets row items be
' compared and assigned against Doubles and IIf results without casts.
Option Strict Off
Option Explicit On

Imports ITZP
Imports ITYP
Imports ITZP.ClsITZ99Z
Imports ITOP.ClsITO99O
Imports ITAP.ClsITA099
Imports ITYP.ClsITY011
Imports ITYP.ClsITY012
Imports ITBP.ClsITB193
Imports ITBP.ClsITB190

Partial Public Class ClsITA062
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナによって生成されたコード "

#End Region

    ''' <summary>
    ''' Recomputes one detail line after one of its numeric controls changes. The sender's name is
    ''' used twice: to find the display suffix for the sibling controls, and to find the row index
    ''' in drcDSMTemp. The two are looked up by separate helpers. It returns early while cboDen is
    ''' enabled, on non-numeric text, when the new value matches the row, or for any name outside
    ''' the seven input kinds.
    ''' </summary>
    Private Sub numCalc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim numCalc As ClsITY012
        Dim strDetailIndex As String
        ' intFindCount is passed to the rounding-file lookups below and is compared only after one
        ' of them returns True.
        Dim intFindCount As Integer

        numCalc = DirectCast(sender, ClsITY012)
        If cboDen.Enabled = True Then
            Exit Sub
        End If

        ' A half-typed entry such as a lone "-" or an empty box is not numeric, so it stops here
        ' instead of triggering a recalculation.
        If IsNumeric(numCalc.Text) = False Then
            Exit Sub
        End If

        Dim DisplayIdx As Integer
        DisplayIdx = LPintGetDisplayIndex(CType(numCalc, Control).Name)
        strDetailIndex = DisplayIdx.ToString

        Dim drTempDSM As DataRow
        drTempDSM = drcDSMTemp.Item(LPintGetDataIndex(CType(numCalc, Control).Name))

        '計算に必要な項目
        Dim numIrisu As Double          '入力値を算出用変数へセットする
        Dim numSuryo As Double          '従来が 単位数で計算していたので
        Dim numGentan As Double         '計算を正しくするためには変更がいる
        Dim numBaitan As Double
        Dim numTanisu As Double
        Dim numNGentan As Double
        Dim numBandor As Double

        ' All seven inputs are read from the controls, not the row, so the sender's new value is
        ' already included. The row still holds the old values, which the Select below uses to
        ' detect a real change.
        numIrisu = CDbl(DirectCast(clcDetail("numIrisu" & strDetailIndex), ClsITY012).ValueText)
        numSuryo = CDbl(DirectCast(clcDetail("numSuryo" & strDetailIndex), ClsITY012).ValueText)
        numGentan = CDbl(DirectCast(clcDetail("numGentan" & strDetailIndex), ClsITY012).ValueText)
        numBaitan = CDbl(DirectCast(clcDetail("numBaitan" & strDetailIndex), ClsITY012).ValueText)
        numTanisu = CDbl(DirectCast(clcDetail("numTanisu" & strDetailIndex), ClsITY012).ValueText)
        numNGentan = CDbl(DirectCast(clcDetail("numNGentan" & strDetailIndex), ClsITY012).ValueText)
        numBandor = CDbl(DirectCast(clcDetail("numBandor" & strDetailIndex), ClsITY012).ValueText)

        ' The Case ranges compare names as strings, so "numIrisu" To "numIrisu6" takes numIrisu1
        ' through numIrisu6. Re-entering the stored value, for example 12 over 12, exits here.
        ' Amount controls such as numGenkin3 fall into Case Else.
        Select Case CType(numCalc, Control).Name
            Case "numIrisu" To "numIrisu" & 6
                If numIrisu = drTempDSM.Item("DSM_IRISU") Then
                    Exit Sub
                End If

            Case "numSuryo" To "numSuryo" & 6
                If numSuryo = drTempDSM.Item("DSM_SU") Then
                    Exit Sub
                End If

            Case "numGentan" To "numGentan" & 6
                If numGentan = drTempDSM.Item("DSM_SEI_GEN") Then
                    Exit Sub
                End If

            Case "numBaitan" To "numBaitan" & 6
                If numBaitan = drTempDSM.Item("DSM_BAI_TAN") Then
                    Exit Sub
                End If

            Case "numTanisu" To "numTanisu" & 6
                If numTanisu = drTempDSM.Item("DSM_HTN_SU") Then
                    Exit Sub
                End If

            Case "numNGentan" To "numNGentan" & 6
                If numNGentan = drTempDSM.Item("DSM_GEN_TAN") Then
                    Exit Sub
                End If

            Case "numBandor" To "numBandor" & 6
                If numBandor = drTempDSM.Item("DSM_BAN_SU") Then
                    Exit Sub
                End If

            Case Else
                Exit Sub

        End Select


        Dim numGenkin As Double         '計算した値を出力用変数へセットする
        Dim numBaikin As Double
        Dim numNGenkin As Double
        Dim bolMinusFGK As Boolean
        bolMinusFGK = False

        ' A divisor of 0 is treated as 1 so the selling amount never divides by zero. For example,
        ' quantity 24 at unit price 150 gives 3600 with divisor 0, and 360 with divisor 10.
        numBandor = CType(IIf(numBandor = 0, 1, numBandor), Double)

        '■計算処理実施部分 (START) ■--------------------------------------------------------------
        If CType(numCalc, Control).Name = "numTanisu" & strDetailIndex Then
            '単位数を基準にするとき
            '数量再計算
            If numTanisu = 0 Then
                numSuryo = 0
            Else
                ' Unit-count edits drive quantity: 4 units of 6 per pack gives quantity 24, and 0
                ' units gives quantity 0 directly.
                numSuryo = numTanisu * numIrisu
            End If
        Else
            '数量を基準にするとき
            '単位数再計算
            If numIrisu = 0 Then
                numTanisu = 0
            Else
                ' Every other input drives the unit count from quantity. Quantity 30 with 6 per
                ' pack gives 5, and quantity 10 gives about 1.667 before rounding below. A pack
                ' size of 0 gives unit count 0 instead of dividing.
                numTanisu = numSuryo / numIrisu

                ' Only the upper bound is clamped, so a negative quantity gives a negative unit
                ' count that passes through unchanged.
                If numTanisu >= 99999 Then
                    numTanisu = 99999
                End If
            End If
        End If

        '金額計算
        numGenkin = numGentan * numSuryo
        ' Each amount is capped from above only; negative amounts are not clamped. The two costs
        ' use numGentan and numNGentan respectively, each times the recomputed quantity.
        numGenkin = CType(IIf(numGenkin > 9999999999.0#, 9999999999, numGenkin), Double)

        numNGenkin = numNGentan * numSuryo
        numNGenkin = CType(IIf(numNGenkin > 9999999999.0#, 9999999999, numNGenkin), Double)

        numBaikin = numSuryo * numBaitan / numBandor
        numBaikin = CType(IIf(numBaikin > 9999999999.0#, 9999999999, numBaikin), Double)

        '端数処理を行う
        '原単価、入数、数量で求めた原価は「すべての明細で計算した結果」の合計に対して行うのであるが
        '数量の負判定だけは個別の明細のプラス/マイナス判定を行う必要がある

        If numGenkin > 0 Then
            ' Rounding works on the absolute value and the sign is restored afterwards, so -12.345
            ' and 12.345 round to the same magnitude. Zero counts as negative here, which only
            ' negates a rounded zero.
            bolMinusFGK = False
        Else
            bolMinusFGK = True
        End If

        ' If the lookup returns True and intFindCount is not greater than the header's DSH_NOU_DT,
        ' ITA099.Round is used at numGenkin1's decimal places. Every other case calls
        ' LPdecOpeRound with the field name and mode 1.
        If GenGakRoundingFile(intFindCount) = True Then
            If intFindCount <= GetIntegerItem(drcDSHTemp.Item(0).Item("DSH_NOU_DT")) Then
                numGenkin = CDbl(ITA099.Round(System.Math.Abs(numGenkin), numGenkin1.DecimalPlace))
            Else
                numGenkin = LPdecOpeRound(CStr("numGenkin"), System.Math.Abs(numGenkin), numGenkin1.DecimalPlace, 1)
            End If
        Else
            numGenkin = LPdecOpeRound(CStr("numGenkin"), System.Math.Abs(numGenkin), numGenkin1.DecimalPlace, 1)
        End If

        If bolMinusFGK = True Then
            numGenkin = numGenkin * -1
        End If

        If numBaikin > 0 Then
            ' The selling amount always goes through LPdecOpeRound. Its sign comes from the
            ' unrounded value, and zero takes the negating branch.
            numBaikin = LPdecOpeRound(CStr("numBaikin"), System.Math.Abs(numBaikin), numBaikin1.DecimalPlace, 1)  '売上金額処理
        Else
            numBaikin = LPdecOpeRound(CStr("numBaikin"), System.Math.Abs(numBaikin), numBaikin1.DecimalPlace, 1) * -1  '売上金額処理
        End If

        ' bolMinusFGK is shared with the original-cost step above, so it must be recomputed from
        ' numNGenkin's own sign here.
        If numNGenkin > 0 Then
            bolMinusFGK = False
        Else
            bolMinusFGK = True
        End If

        ' Same choice as for the original cost, but using the separate NGenGakRoundingFile lookup
        ' and numNGenkin1's decimal places.
        If NGenGakRoundingFile(intFindCount) = True Then
            If intFindCount <= GetIntegerItem(drcDSHTemp.Item(0).Item("DSH_NOU_DT")) Then
                numNGenkin = CDbl(ITA099.Round(System.Math.Abs(numNGenkin), numNGenkin1.DecimalPlace))
            Else
                numNGenkin = LPdecOpeRound(CStr("numNGenkin"), System.Math.Abs(numNGenkin), numNGenkin1.DecimalPlace, 1)
            End If
        Else
            numNGenkin = LPdecOpeRound(CStr("numNGenkin"), System.Math.Abs(numNGenkin), numNGenkin1.DecimalPlace, 1)
        End If

        If bolMinusFGK = True Then
            numNGenkin = numNGenkin * -1
        End If

        If numTanisu < 0 Then
            ' Unlike the amounts, the unit count is rounded with its sign kept. The last argument
            ' to LPdecOpeRound is False for negative values and True otherwise.
            numTanisu = LPdecOpeRound(CStr("numTanisu"), numTanisu, numTanisu1.DecimalPlace, 1, False)
        Else
            numTanisu = LPdecOpeRound(CStr("numTanisu"), numTanisu, numTanisu1.DecimalPlace, 1, True)
        End If


        '表示用明細にもうつす（DSM_～）
        If CType(numCalc, ClsITY012).ReadOnly = False Then

            ' Write-back happens only for editable senders. This second name check sets blnChange
            ' when the row value differs from the control text. Its ranges start at suffix 1, and
            ' any other name leaves without writing anything.
            Select Case CType(numCalc, Control).Name
                Case "numBandor1" To "numBandor" & 6
                    If drTempDSM.Item("DSM_BAN_SU") <> CType(numCalc, ClsITY012).ValueText Then
                        blnChange = True
                    End If

                Case "numIrisu1" To "numIrisu" & 6
                    If drTempDSM.Item("DSM_IRISU") <> CType(numCalc, ClsITY012).ValueText Then
                        blnChange = True
                    End If

                Case "numTanisu1" To "numTanisu" & 6
                    If drTempDSM.Item("DSM_HTN_SU") <> CType(numCalc, ClsITY012).ValueText Then
                        blnChange = True
                    End If

                Case "numSuryo1" To "numSuryo" & 6
                    If drTempDSM.Item("DSM_SU") <> CType(numCalc, ClsITY012).ValueText Then
                        blnChange = True
                    End If

                Case "numGentan1" To "numGentan" & 6
                    If drTempDSM.Item("DSM_SEI_GEN") <> CType(numCalc, ClsITY012).ValueText Then
                        blnChange = True
                    End If

                Case "numNGentan1" To "numNGentan" & 6
                    If drTempDSM.Item("DSM_GEN_TAN") <> CType(numCalc, ClsITY012).ValueText Then
                        blnChange = True
                    End If

                Case "numBaitan1" To "numBaitan" & 6
                    If drTempDSM.Item("DSM_BAI_TAN") <> CType(numCalc, ClsITY012).ValueText Then
                        blnChange = True
                    End If

                Case Else
                    Exit Sub

            End Select

            'イベントを止めるために解除
            RemoveHandler DirectCast(clcDetail("numGenkin" & strDetailIndex), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            RemoveHandler DirectCast(clcDetail("numBaikin" & strDetailIndex), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            RemoveHandler DirectCast(clcDetail("numTanisu" & strDetailIndex), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            RemoveHandler DirectCast(clcDetail("numNGenkin" & strDetailIndex), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            RemoveHandler DirectCast(clcDetail("numSuryo" & strDetailIndex), ClsITY012).TextChanged, AddressOf numCalc_TextChanged

            ' The handler was detached from these five controls just above, so setting ValueText
            ' here does not re-enter numCalc_TextChanged for each write. The same five are
            ' reattached after LPsubSum.
            DirectCast(clcDetail("numGenkin" & strDetailIndex), ClsITY012).ValueText = CType(numGenkin, Decimal)
            DirectCast(clcDetail("numBaikin" & strDetailIndex), ClsITY012).ValueText = CType(numBaikin, Decimal)
            DirectCast(clcDetail("numTanisu" & strDetailIndex), ClsITY012).ValueText = CType(numTanisu, Decimal)
            DirectCast(clcDetail("numNGenkin" & strDetailIndex), ClsITY012).ValueText = CType(numNGenkin, Decimal)
            DirectCast(clcDetail("numSuryo" & strDetailIndex), ClsITY012).ValueText = CType(numSuryo, Decimal)

            ' Only pack size, unit count, quantity and the three rounded, signed amounts are
            ' stored here. The unit prices and the divisor are not written to the row.
            drTempDSM.Item("DSM_IRISU") = numIrisu
            drTempDSM.Item("DSM_HTN_SU") = numTanisu
            drTempDSM.Item("DSM_SEI_GNK") = numGenkin
            drTempDSM.Item("DSM_BAI_GAK") = numBaikin
            drTempDSM.Item("DSM_GEN_GAK") = numNGenkin
            drTempDSM.Item("DSM_SU") = numSuryo

            ' Sign flags follow quantity only. Quantity -3 stores "-" in both DSM_SU_FU and
            ' DSM_KIN_FU, while 0 or more stores an empty string, whatever the amounts' signs.
            If numSuryo < 0 Then
                drTempDSM.Item("DSM_SU_FU") = "-"
                drTempDSM.Item("DSM_KIN_FU") = "-"
            Else
                drTempDSM.Item("DSM_SU_FU") = String.Empty
                drTempDSM.Item("DSM_KIN_FU") = String.Empty
            End If

            ' LPsubSum runs after the row and the controls hold the new values, and before the
            ' handlers are reattached.
            LPsubSum()

            blnChange = True

            'イベントを元に戻す
            AddHandler DirectCast(clcDetail("numGenkin" & strDetailIndex), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            AddHandler DirectCast(clcDetail("numBaikin" & strDetailIndex), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            AddHandler DirectCast(clcDetail("numTanisu" & strDetailIndex), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            AddHandler DirectCast(clcDetail("numNGenkin" & strDetailIndex), ClsITY012).TextChanged, AddressOf numCalc_TextChanged
            AddHandler DirectCast(clcDetail("numSuryo" & strDetailIndex), ClsITY012).TextChanged, AddressOf numCalc_TextChanged

        End If
    End Sub

    ''' <summary>
    ''' Copies an editable header control's text into the one working header row, drcDSHTemp item 0,
    ''' choosing the column by control name. Read-only senders are ignored. An unlisted name exits
    ''' before LPsubSetBindTrnValue and blnChange, so only mapped controls mark the data as changed.
    ''' </summary>
    Private Sub txtHeader_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim txtTmp As ClsITY011
        Dim drCalc As DataRow
        Dim strTmp As String
        Dim lngIndex As Integer

        txtTmp = DirectCast(sender, ClsITY011)

        If txtTmp.ReadOnly = True Then
            Exit Sub
        End If

        lngIndex = 0
        drCalc = drcDSHTemp.Item(lngIndex)

        Select Case CType(txtTmp, Control).Name
            Case "txtSyaCD"
                strTmp = txtTmp.Text
                drCalc.Item("DSH_HSI_CD") = strTmp

            Case "txtSyaNM"
                strTmp = txtTmp.Text
                drCalc.Item("DSH_SEI_KANA") = strTmp

            Case "txtMseCD"
                strTmp = txtTmp.Text
                drCalc.Item("DSH_MSE_CD") = strTmp

                ' The code is copied to every detail row so each DSM_MSE_CD stays equal to the
                ' header's DSH_MSE_CD.
                For Each i As DataRow In drcDSMTemp
                    i.Item("DSM_MSE_CD") = strTmp
                Next

            Case "txtMseNM"
                strTmp = txtTmp.Text
                drCalc.Item("DSH_MSE_KANA") = strTmp

            Case "txtNounyuKANA"
                strTmp = txtTmp.Text
                '納入先は納入先カナのみ
                drCalc.Item("DSH_NOS_KANA") = strTmp

            Case "txtTriNM"
                strTmp = txtTmp.Text
                drCalc.Item("DSH_JUN_KANA") = strTmp

            Case "txtKToriCD"
                strTmp = txtTmp.Text
                '仲介取引先は仲介取引先のみ
                drCalc.Item("DSH_KTO_CD") = strTmp

            Case "txtBstNM"
                strTmp = txtTmp.Text
                drCalc.Item("DSH_SYA_KANA") = strTmp

            Case "txtBun"
                strTmp = txtTmp.Text
                drCalc.Item("DSH_BUN_CD") = strTmp

            Case "txtRenNo"
                strTmp = txtTmp.Text

                ' A blank or all-space entry is stored as the ten-zero string rather than empty,
                ' both in the header and in every detail row.
                If Trim(strTmp) = "" Then
                    strTmp = "0000000000"
                End If

                drCalc.Item("DSH_REN_NO") = strTmp

                For Each i As DataRow In drcDSMTemp
                    i.Item("DSM_REN_NO") = strTmp
                Next

            Case "txtKDenKbn"
                strTmp = txtTmp.Text
                drCalc.Item("DSH_DEN_KBN") = strTmp

            Case "txtＴukaCd"
                strTmp = txtTmp.Text
                drCalc.Item("DSH_NBA_CD") = strTmp

            Case "txtBMessage"
                strTmp = txtTmp.Text
                drCalc.Item("DSH_BUT_MSG") = strTmp

            Case "txtNouhinbi"
                Dim lngNouD As Integer
                ' Date boxes are stored as integers. An empty box gives 0, and Val reads leading
                ' digits only, so "12ab" gives 12 and "ab" gives 0.
                lngNouD = CType(Val(IIf(txtTmp.Text = "", 0, txtTmp.Text)), Integer)
                drCalc.Item("DSH_NOU_DT") = lngNouD

                'DSH_TNH_DT：DSH_NOU_DT
                drCalc.Item("DSH_TNH_DT") = lngNouD

                '納期日付は明細の納期日付の逆引きであるため納品日が変わった場合は
                '明細としても同じ値をセットしておく
                For Each i As DataRow In drcDSMTemp
                    i.Item("DSM_NOU_DT") = lngNouD
                Next

            Case "txtHattyubi"
                Dim lngHatD As Integer
                ' Same conversion as the delivery date, but only the header's DSH_HAT_DT is set;
                ' detail rows are not touched.
                lngHatD = CType(Val(IIf(txtTmp.Text = "", 0, txtTmp.Text)), Integer)
                drCalc.Item("DSH_HAT_DT") = lngHatD

            Case "txtSyukabi"
                Dim lngShuD As Integer
                lngShuD = CType(Val(IIf(txtTmp.Text = "", 0, txtTmp.Text)), Integer)
                drCalc.Item("DSH_SHU_DT") = lngShuD

            Case "txtKikCD"
                strTmp = txtTmp.Text
                drCalc.Item("DSH_KIK_CD") = strTmp

            Case "txtOkurijyo"
                strTmp = txtTmp.Text
                drCalc.Item("DSH_OKR_NO") = strTmp

            Case "txtRenrakusaki"
                strTmp = txtTmp.Text
                drCalc.Item("DSH_USO_REN") = strTmp

            Case Else
                Exit Sub

        End Select

        ' Called only after the header row has been changed, with the control name, the control,
        ' the updated row and False.
        LPsubSetBindTrnValue(CType(txtTmp, Control).Name, txtTmp, drCalc, False)

        blnChange = True
    End Sub

    '明細変更
    Private Sub txtDetail_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Checks a detail date box when focus leaves it; only txtSeizoubi and txtShomibi names
        ' with suffixes 1 to 6 are handled. An empty box stores 0 and returns. If CheckDateChange
        ' rejects the text, message 92 is shown, focus returns to the box and the row keeps its
        ' previous value. This handler never sets blnChange.
        Dim txtTmp As ClsITY011
        Dim drCalc As DataRow
        Dim intIndex As Integer
        Dim strTmp1 As String
        Dim strTmp2 As String

        txtTmp = DirectCast(sender, ClsITY011)
        intIndex = LPintGetDataIndex(CType(txtTmp, Control).Name)
        ' The row comes from the control name through LPintGetDataIndex, the same lookup
        ' numCalc_TextChanged uses.
        drCalc = drcDSMTemp.Item(intIndex)

        Select Case CType(txtTmp, Control).Name
            Case "txtSeizoubi1" To "txtSeizoubi" & 6
                If txtTmp.Text.Length = 0 Then
                    drCalc.Item("DSM_SEI_DT") = 0
                    Exit Sub
                End If

                ' CheckDateChange is given the first table of the configuration data set and
                ' returns either normalized date text or an empty string for a rejected entry.
                strTmp2 = ITZ99Z.p_ITZ09B.CheckDateChange(txtTmp.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))

                If strTmp2 = String.Empty Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, "日付の入力が正しくありません", Me.Text)
                    txtTmp.Focus()
                    Exit Sub
                End If

                ' The box is rewritten with the normalized text first, and then Val of that text
                ' is stored in DSM_SEI_DT as a string.
                txtTmp.Text = strTmp2

                strTmp1 = CStr(Val(txtTmp.Text))
                drCalc.Item("DSM_SEI_DT") = strTmp1

            Case "txtShomibi1" To "txtShomibi" & 6
                If txtTmp.Text.Length = 0 Then
                    drCalc.Item("DSM_SHO_DT") = 0
                    Exit Sub
                End If

                ' Same validation as the manufacture-date box above; the result goes to
                ' DSM_SHO_DT.
                strTmp2 = ITZ99Z.p_ITZ09B.CheckDateChange(txtTmp.Text, ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0))

                If strTmp2 = String.Empty Then
                    ITZ99Z.p_ITZ09C.ShowMsgBox(92, "日付の入力が正しくありません", Me.Text)
                    txtTmp.Focus()
                    Exit Sub
                End If

                txtTmp.Text = strTmp2

                strTmp1 = CStr(Val(txtTmp.Text))
                drCalc.Item("DSM_SHO_DT") = strTmp1
        End Select

    End Sub

End Class
