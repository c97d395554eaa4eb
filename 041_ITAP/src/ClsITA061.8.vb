' Validation and error-mark handling for the detail rows and header controls of this form, plus
' rounding and round/date checks whose behaviour is picked per item by a number read through
' LPstrGetFuncInfo. LPblnCheckDetail clears every row's error marks, checks required input and
' decimal places on each row that has a product selected, then reports the failures per row in up
' to two message boxes. The release routines save each control's Tag, call ReleaseCtlError, then
' put the Tag back. The rounding and check routines all treat a setting of 0 as "use the caller's
' default".
Option Strict Off
Option Explicit On

Imports ITAP.ITA099
Imports ITYP
Imports ITZ99Z

Partial Public Class ClsITA061
    Inherits System.Windows.Forms.Form
#Region "チェック"
    ''' <summary>
    ''' Returns True only if no checked row fails a required-input or round check. Rows are numbered
    ''' 1 to c_INTMAXDETAIL, and controls are found in clcDetail by field prefix plus row number
    ''' (for example "numSuryo3"). Failures are collected by control key and shown after the loop,
    ''' so every error on every row is reported in one pass.
    ''' </summary>
    Private _
    Function LPblnCheckDetail(ByVal intKinoutMode As Integer) As Boolean
        Dim blnWkReturnValue As Boolean '戻り値

        Dim blnCheck As Boolean = True
        Dim blnCheckResult(12) As Boolean

        Dim intIndex As Integer

        ' Keyed by field prefix plus row number, with the on-screen label text as the value.
        ' SortedList.Add raises an exception on a duplicate key; each key here is built from a
        ' distinct prefix and row, so it is added once per call.
        Dim htRequire As New SortedList
        Dim Key As String '$001
        Dim aMsg As String
        ' Per-row message buffer: element 0 holds row 1, and so on. Each element collects ",label"
        ' pieces for that row.
        Dim aMsgAry(c_INTMAXDETAIL) As String '$001

        Dim roundChk As Boolean
        Dim htRound As New SortedList


        ' Clear the marks from any earlier run first, so the marks left on screen afterwards come
        ' only from this pass.
        For intIndex = 1 To c_INTMAXDETAIL
            '行のエラーを解除
            LPsubReleaseDetailError(intIndex)
        Next intIndex
        '行のチェック
        For intIndex = 1 To c_INTMAXDETAIL
            ' A row is validated only when its product combobox has non-blank text; other rows get
            ' their marks cleared and no checks.
            If DirectCast(clcDetail("cboShoCD" & intIndex.ToString), ComboBox).Text.TrimEnd <> String.Empty Then

                '商品CD未入力
                blnWkReturnValue = LPblnCheckInput(DirectCast(clcDetail("txtFreeA" & intIndex.ToString), Control), False, False)
                If blnWkReturnValue = False Then
                    htRequire.Add("txtFreeA" & intIndex.ToString, lblFreeA.Text)
                    blnCheck = False
                End If
                '規格CD未入力
                blnWkReturnValue = LPblnCheckInput(DirectCast(clcDetail("txtFreeB" & intIndex.ToString), Control), False, False)
                If blnWkReturnValue = False Then
                    htRequire.Add("txtFreeB" & intIndex.ToString, lblFreeB.Text)
                    blnCheck = False
                End If
                '仕入先CD未入力
                blnWkReturnValue = LPblnCheckInput(DirectCast(clcDetail("txtFreeC" & intIndex.ToString), Control), False, False)
                If blnWkReturnValue = False Then
                    htRequire.Add("txtFreeC" & intIndex.ToString, lblFreeC.Text)
                    blnCheck = False
                End If

                '工場CD未入力
                blnWkReturnValue = LPblnCheckInput(DirectCast(clcDetail("txtFreeD" & intIndex.ToString), Control), False, False)
                If blnWkReturnValue = False Then
                    htRequire.Add("txtFreeD" & intIndex.ToString, lblFreeD.Text)
                    blnCheck = False
                End If

                '客先CD未入力
                blnWkReturnValue = LPblnCheckInput(DirectCast(clcDetail("txtFreeE" & intIndex.ToString), Control), False, False)
                If blnWkReturnValue = False Then
                    htRequire.Add("txtFreeE" & intIndex.ToString, lblFreeE.Text)
                    blnCheck = False
                End If

                '入数未入力
                blnWkReturnValue = LPblnCheckInput(DirectCast(clcDetail("numFreeF" & intIndex.ToString), Control), True, False)
                If blnWkReturnValue = False Then
                    htRequire.Add("txtFreeF" & intIndex.ToString, lblFreeF.Text)
                    blnCheck = False
                End If

                'ケース数未入力
                blnWkReturnValue = LPblnCheckInput(DirectCast(clcDetail("numFreeG" & intIndex.ToString), Control), True, False)
                If blnWkReturnValue = False Then
                    htRequire.Add("txtFreeG" & intIndex.ToString, lblFreeG.Text)
                    blnCheck = False
                End If

                '数量未入力
                blnWkReturnValue = LPblnCheckInput(DirectCast(clcDetail("numSuryo" & intIndex.ToString), Control), True, True)
                If blnWkReturnValue = False Then
                    htRequire.Add("numSuryo" & intIndex.ToString, lblSuryo.Text)
                    blnCheck = False
                End If

                '原単価未入力
                blnWkReturnValue = LPblnCheckInput(DirectCast(clcDetail("numGentan" & intIndex.ToString), Control), True, False)
                If blnWkReturnValue = False Then
                    htRequire.Add("numGentan" & intIndex.ToString, lblGentan.Text)
                    blnCheck = False
                End If

                '売単価未入力
                blnWkReturnValue = LPblnCheckInput(DirectCast(clcDetail("numBaitan" & intIndex.ToString), Control), True, False)
                If blnWkReturnValue = False Then
                    htRequire.Add("numBaitan" & intIndex.ToString, lblBaitan.Text)
                    blnCheck = False
                End If
                '-------
                '端数チェック
                '-----
                '====== 20210401 ======
#Region "係数チェック"
                ' With a default of 1, a round check fails only when the ROUNDCHECK setting for
                ' the item is 2 and the value has a fractional part. numTanisu, numGenkin and
                ' numBaikin get this check but no required-input check.
                roundChk = LPblnCheckRound("numFreeF", DirectCast(clcDetail("numFreeF" & intIndex.ToString), ClsITY012), 1)
                If roundChk = False Then
                    htRound.Add("txtFreeF" & intIndex.ToString, lblFreeF.Text)
                    blnCheck = False
                End If

                roundChk = LPblnCheckRound("numFreeG", DirectCast(clcDetail("numFreeG" & intIndex.ToString), ClsITY012), 1)
                If roundChk = False Then
                    htRound.Add("txtFreeG" & intIndex.ToString, lblFreeG.Text)
                    blnCheck = False
                End If

                roundChk = LPblnCheckRound("numSuryo", DirectCast(clcDetail("numSuryo" & intIndex.ToString), ClsITY012), 1)
                If roundChk = False Then
                    htRound.Add("numSuryo" & intIndex.ToString, lblSuryo.Text)
                    blnCheck = False
                End If

                roundChk = LPblnCheckRound("numTanisu", DirectCast(clcDetail("numTanisu" & intIndex.ToString), ClsITY012), 1)
                If roundChk = False Then
                    htRound.Add("numTanisu" & intIndex.ToString, lblTanisu.Text)
                    blnCheck = False
                End If

                roundChk = LPblnCheckRound("numGentan", DirectCast(clcDetail("numGentan" & intIndex.ToString), ClsITY012), 1)
                If roundChk = False Then
                    htRound.Add("numGentan" & intIndex.ToString, lblGentan.Text)
                    blnCheck = False
                End If

                roundChk = LPblnCheckRound("numBaitan", DirectCast(clcDetail("numBaitan" & intIndex.ToString), ClsITY012), 1)
                If roundChk = False Then
                    htRound.Add("numBaitan" & intIndex.ToString, lblBaitan.Text)
                    blnCheck = False
                End If

                roundChk = LPblnCheckRound("numGenkin", DirectCast(clcDetail("numGenkin" & intIndex.ToString), ClsITY012), 1)
                If roundChk = False Then
                    htRound.Add("numGenkin" & intIndex.ToString, lblGenkin.Text)
                    blnCheck = False
                End If

                roundChk = LPblnCheckRound("numBaikin", DirectCast(clcDetail("numBaikin" & intIndex.ToString), ClsITY012), 1)
                If roundChk = False Then
                    htRound.Add("numBaikin" & intIndex.ToString, lblBaikin.Text)
                    blnCheck = False
                End If
#End Region

            Else
                LPsubReleaseDetailError(intIndex)

            End If
        Next intIndex

        ' blnCheck starts True and is set False by any single failure, so one bad field on any row
        ' makes the whole check fail.
        If blnCheck = True Then
            blnWkReturnValue = True

        Else                'エラーが発見された場合-------------------------------------

            aMsg = String.Empty

            ' ReDim gives a fresh array of Nothing elements. In VB string comparison and
            ' concatenation, Nothing acts as an empty string, so untouched rows compare equal to
            ' String.Empty and the first &= starts cleanly.
            ReDim aMsgAry(c_INTMAXDETAIL)

            For Each Key In htRequire.Keys
                ' LPintGetDisplayIndex(Key) minus one selects the row slot. For example, if row 3
                ' is missing two fields labelled A and B, slot 2 becomes ",A,B" (in SortedList key
                ' order, not screen order).
                aMsgAry(LPintGetDisplayIndex(Key) - 1) &= "," & htRequire(Key)
            Next

            For intIndex = 0 To aMsgAry.GetUpperBound(0)
                If aMsgAry(intIndex) <> String.Empty Then
                    ' Substring(1) drops the leading comma, so ",A,B" becomes "A,B". StrConv Wide
                    ' turns the row number into full-width digits, so slot 2 shows as "３".
                    aMsg += vbNewLine + StrConv((intIndex + 1).ToString, VbStrConv.Wide) + "行目目:" + aMsgAry(intIndex).Substring(1)
                End If
            Next
            ' A box appears only if at least one row collected a required-input failure. The
            ' round-error box below is shown independently, so the user may see two dialogs in a
            ' row.
            If aMsg <> String.Empty Then
                aMsg = "以下の項目で必須入力エラーが発生しました。" & aMsg
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(92, aMsg, Me.Text)
            End If

            ' The same buffer is reset and reused for the round-check failures.
            aMsg = String.Empty
            ReDim aMsgAry(c_INTMAXDETAIL)
            For Each Key In htRound.Keys
                aMsgAry(LPintGetDisplayIndex(Key) - 1) &= "," & htRound(Key)
            Next

            For intIndex = 0 To aMsgAry.GetUpperBound(0)
                If aMsgAry(intIndex) <> String.Empty Then
                    aMsg += vbNewLine + StrConv((intIndex + 1).ToString, VbStrConv.Wide) + "行目目:" + aMsgAry(intIndex).Substring(1)
                End If
            Next
            If aMsg <> String.Empty Then
                aMsg = "以下の項目で端数エラーが発生しました。" & aMsg
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(92, aMsg, Me.Text)
            End If

            blnWkReturnValue = False

        End If

        LPblnCheckDetail = blnWkReturnValue
    End Function

#End Region
#Region "エラー解除"
    ''' <summary>
    ''' Clears the error marks on the header controls and then on every detail row from 1 to
    ''' c_INTMAXDETAIL.
    ''' </summary>
    Private _
    Sub LPsubReleaseAllError()

        Dim intIndex As Integer    'LOOP

        '詳細エラー解除
        Call LPsubReleaseHeaderError()
        '明細エラー
        For intIndex = 1 To c_INTMAXDETAIL
            LPsubReleaseDetailError(intIndex)
        Next intIndex

    End Sub
#End Region

#Region "詳細エリアのエラー解除"
    Private _
    Sub LPsubReleaseHeaderError()

        ' Each header Tag is copied out before ReleaseCtlError and written back afterwards, so the
        ' Tags are the same after this routine whatever that call does to them. Because the array
        ' is String and Option Strict is Off, Tags are converted to String on the way out and come
        ' back as strings.
        Dim bakHED(15) As String
        bakHED(0) = cboMise.Tag
        bakHED(1) = cboDenKbn.Tag
        bakHED(2) = cboBunCD.Tag
        bakHED(3) = cboBin.Tag
        bakHED(4) = dtpNouhinbi.Tag
        bakHED(5) = dtpHattyubi.Tag
        bakHED(6) = cboGroup.Tag
        bakHED(7) = cboBusiten.Tag
        bakHED(8) = txtFree1.Tag
        bakHED(9) = txtFree2.Tag
        bakHED(10) = txtFree3.Tag
        bakHED(11) = txtFree4.Tag
        bakHED(12) = cboFree5.Tag
        bakHED(13) = cboFree6.Tag
        bakHED(14) = cboFree1.Tag
        bakHED(15) = cboFree3.Tag

        ' The same 16 controls saved above are released here and restored below; a control added
        ' to one list needs adding to all three.
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboMise)     '営業所
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboDenKbn)    '伝票区分
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboBunCD)   '分類コード
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboBin)  '便
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(dtpNouhinbi)  '納品日
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(dtpHattyubi)  '発注日
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboGroup)  'グループ名
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboBusiten)    '部店名
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(txtFree1)    'ユーザーパラメータ1
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(txtFree2)    'ユーザーパラメータ2
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(txtFree3)    'ユーザーパラメータ3
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(txtFree4)    'ユーザーパラメータ4
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboFree5)    'ユーザーマスタパラメータ1
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboFree6)    'ユーザーマスタパラメータ2
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboFree1)     'パラメータマスタパラメータ1
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(cboFree3)    'パラメータマスタパラメータ3

        cboMise.Tag = bakHED(0)     '営業所
        cboDenKbn.Tag = bakHED(1)    '伝票区分
        cboBunCD.Tag = bakHED(2)   '分類コード
        cboBin.Tag = bakHED(3)  '便
        dtpNouhinbi.Tag = bakHED(4)  '納品日
        dtpHattyubi.Tag = bakHED(5)  '発注日

        cboGroup.Tag = bakHED(6)  'グループ名
        cboBusiten.Tag = bakHED(7)    '部店名
        txtFree1.Tag = bakHED(8)    'ユーザーパラメータ1
        txtFree2.Tag = bakHED(9)    'ユーザーパラメータ2
        txtFree3.Tag = bakHED(10)    'ユーザーパラメータ3
        txtFree4.Tag = bakHED(11)    'ユーザーパラメータ4
        cboFree5.Tag = bakHED(12)    'ユーザーマスタパラメータ1
        cboFree6.Tag = bakHED(13)    'ユーザーマスタパラメータ2
        cboFree1.Tag = bakHED(14)     'パラメータマスタパラメータ1
        cboFree3.Tag = bakHED(15)    'パラメータマスタパラメータ3
    End Sub
#End Region
#Region "明細エリアのエラー解除"
    Private _
    Sub LPsubReleaseDetailError(ByVal intIndex As Integer)

        ' Same save, release and restore pattern for one detail row. It covers 15 controls,
        ' including cboFreeD and cboFreeE but not the product combobox. intIndex must be a row
        ' that exists in clcDetail.
        Dim bakDTL(14) As String
        bakDTL(0) = clcDetail("txtFreeA" & (intIndex).ToString).Tag
        bakDTL(1) = clcDetail("txtFreeB" & (intIndex).ToString).Tag
        bakDTL(2) = clcDetail("txtFreeC" & (intIndex).ToString).Tag
        bakDTL(3) = clcDetail("txtFreeD" & (intIndex).ToString).Tag
        bakDTL(4) = clcDetail("txtFreeE" & (intIndex).ToString).Tag
        bakDTL(5) = clcDetail("numFreeF" & (intIndex).ToString).Tag
        bakDTL(6) = clcDetail("numFreeG" & (intIndex).ToString).Tag
        bakDTL(7) = clcDetail("numSuryo" & (intIndex).ToString).Tag
        bakDTL(8) = clcDetail("numTanisu" & (intIndex).ToString).Tag
        bakDTL(9) = clcDetail("numGentan" & (intIndex).ToString).Tag
        bakDTL(10) = clcDetail("numBaitan" & (intIndex).ToString).Tag
        bakDTL(11) = clcDetail("numGenkin" & (intIndex).ToString).Tag
        bakDTL(12) = clcDetail("numBaikin" & (intIndex).ToString).Tag
        bakDTL(13) = clcDetail("cboFreeD" & (intIndex).ToString).Tag
        bakDTL(14) = clcDetail("cboFreeE" & (intIndex).ToString).Tag

        '商品CD ～ ケース数
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("txtFreeA" & (intIndex).ToString))
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("txtFreeB" & (intIndex).ToString))
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("txtFreeC" & (intIndex).ToString))
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("txtFreeD" & (intIndex).ToString))
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("txtFreeE" & (intIndex).ToString))
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numFreeF" & (intIndex).ToString))
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numFreeG" & (intIndex).ToString))

        '数量 ～ 売上金額
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numSuryo" & (intIndex).ToString))
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numTanisu" & (intIndex).ToString))
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numGentan" & (intIndex).ToString))
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numBaitan" & (intIndex).ToString))
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numGenkin" & (intIndex).ToString))
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numBaikin" & (intIndex).ToString))
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("cboFreeD" & (intIndex).ToString))
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("cboFreeE" & (intIndex).ToString))

        '商品CD～　保留
        clcDetail("txtFreeA" & (intIndex).ToString).Tag = bakDTL(0)
        clcDetail("txtFreeB" & (intIndex).ToString).Tag = bakDTL(1)
        clcDetail("txtFreeC" & (intIndex).ToString).Tag = bakDTL(2)
        clcDetail("txtFreeD" & (intIndex).ToString).Tag = bakDTL(3)
        clcDetail("txtFreeE" & (intIndex).ToString).Tag = bakDTL(4)
        clcDetail("numFreeF" & (intIndex).ToString).Tag = bakDTL(5)
        clcDetail("numFreeG" & (intIndex).ToString).Tag = bakDTL(6)

        '数量～保留
        clcDetail("numSuryo" & (intIndex).ToString).Tag = bakDTL(7)
        clcDetail("numTanisu" & (intIndex).ToString).Tag = bakDTL(8)
        clcDetail("numGentan" & (intIndex).ToString).Tag = bakDTL(9)
        clcDetail("numBaitan" & (intIndex).ToString).Tag = bakDTL(10)
        clcDetail("numGenkin" & (intIndex).ToString).Tag = bakDTL(11)
        clcDetail("numBaikin" & (intIndex).ToString).Tag = bakDTL(12)
        clcDetail("cboFreeD" & (intIndex).ToString).Tag = bakDTL(13)
        clcDetail("cboFreeE" & (intIndex).ToString).Tag = bakDTL(14)

    End Sub
#End Region
#Region "端数計算処理"
    ''' <summary>
    ''' Rounds decPara to intDec places using the operation chosen by the ROUNDOPERATION setting for
    ''' strName, or by intDefault when that setting is 0. Any unknown operation number falls back to
    ''' rounding down.
    ''' </summary>
    Private Function LPdecOpeRound(ByVal strName As String, _
                                  ByVal decPara As Decimal, _
                                  ByVal intDec As Integer, _
                                  ByVal intDefault As Integer) As Decimal


        Dim intRoundOpe As Integer = 1

        ' Val returns 0 for blank or non-numeric text, which sends control to the default. The
        ' Double result is converted to Integer implicitly under Option Strict Off.
        intRoundOpe = Val(LPstrGetFuncInfo(strName, "ROUNDOPERATION"))
        If intRoundOpe = 0 Then intRoundOpe = intDefault

        Select Case intRoundOpe
            '***** 仮計算部分 *****
            '切捨て
            Case 1
                Return ITA099.RoundDown(decPara, intDec)
                '四捨五入
            Case 2
                Return ITA099.Round(decPara, intDec)
                '切上
            Case 3
                Return ITA099.RoundUp(decPara, intDec)
            Case 10 '20120118 added 端数計算項目を「忍」に統一
                ' Fix truncates toward zero and ignores intDec, so 12.7 gives 12 and -2.7 gives
                ' -2.
                Return Fix(decPara)
            Case Else
                Return ITA099.RoundDown(decPara, intDec)
        End Select

    End Function
#End Region
#Region "端数チェック処理"
    ''' <summary>
    ''' Returns False and marks num as an error only when the ROUNDCHECK operation is 2 and
    ''' num.ValueText contains a decimal part. Operation 1, or any other number, passes.
    ''' </summary>
    Private Function LPblnCheckRound(ByVal strName As String, ByRef num As ClsITY012, ByVal intDefault As Integer) As Boolean

        Dim intNumOpe As Integer = 1

        '整合性マスター【ROUNDCHECK】の統一オペレーション
        intNumOpe = Val(LPstrGetFuncInfo(strName, "ROUNDCHECK"))
        If intNumOpe = 0 Then intNumOpe = intDefault

        ' Operation 1 deliberately performs no check and falls through to return True.
        If intNumOpe = 1 Then
        ElseIf intNumOpe = 2 Then
            If ITA099.IsExistDecimal(num.ValueText) Then
                Call ITZ99Z.p_ITZ09C.SetCtlError(num)
                Return False
            End If
        End If


        Return True

    End Function
#End Region

    '--- 20050727 added 日付チェック
#Region "日付チェック処理"
    ''' <summary>
    ''' Checks the picker date against strNowYMD according to the DATECHECK setting for strName, or
    ''' intDefault when the setting is 0. On failure it marks the picker and returns False.
    ''' </summary>
    Private Function LPblnCheckDate(ByVal strName As String, ByRef dtp As DateTimePicker, ByVal intDefault As Integer) As Boolean

        Dim intDateOpe As Integer = 1

        '整合性マスター【DATECHECK】の統一オペレーション
        intDateOpe = Val(LPstrGetFuncInfo(strName, "DATECHECK"))
        If intDateOpe = 0 Then intDateOpe = intDefault

        Select Case intDateOpe
            Case 1    '入力チェックなし

            Case 2    '当日以降チェック
                ' Both dates are formatted as fixed-width zero-padded digit strings, so string
                ' order matches calendar order: an earlier day compares lower and fails. The same
                ' day passes because the test is strict. CDate raises an exception if either text
                ' is not a valid date, and nothing here catches it.
                If Format(CDate(dtp.Text), "yyyyMMdd") < Format(CDate(strNowYMD), "yyyyMMdd") Then
                    Call ITZ99Z.p_ITZ09C.SetCtlError(dtp)
                    Return False
                End If
            Case 3    '当月以降チェック
                ' Compares year and month only, so any day earlier in the current month still
                ' passes, while any day in an earlier month fails.
                If Format(CDate(dtp.Text), "yyyyMM") < Format(CDate(strNowYMD), "yyyyMM") Then
                    Call ITZ99Z.p_ITZ09C.SetCtlError(dtp)
                    Return False
                End If
        End Select


        ' Operation 1, and any number other than 2 or 3, ends here with no check.
        Return True

    End Function
#End Region
End Class
