' Validates the six detail rows of this entry form, clears and re-marks control errors, applies
' configured rounding and date checks, switches the screen between slip selection and slip entry,
' and fills the combo boxes from ITTDNH and the sub-configuration table. LPblnCheckDetail clears
' every row and then checks each row that has a product code, using LPblnCheckInput and
' LPblnCheckRound. It collects failures by control name, groups them by display row and shows them
' in one message per kind. The error-release routines save each control's Tag before
' ReleaseCtlError and put it back afterwards, because LPblnCheckInput reads that Tag as its
' required flag. The combos fill in a cascade: the delivery date chosen in cboNouhin filters
' cboDen, and both the date and the slip number filter cboMse.
Partial Public Class ClsITA022
    Inherits System.Windows.Forms.Form


#Region " フォームデザイナで作成されたコード "

#End Region

    '-----------------------------------------------------------------------------------------------
    'モジュール名　： LPblnCheckDetail
    '機能　　　　　： 明細チェック
    '戻り値　　　　： True:チェックOK , False:チェックNG
    '-----------------------------------------------------------------------------------------------
    Private Function LPblnCheckDetail() As Boolean

        ' Starts True and is cleared by any required or rounding failure, so every row is checked
        ' before any message appears; the date check instead leaves the function at once.
        Dim blnRet As Boolean = True        '関数戻り値
        Dim intDetailCnt As Integer         '明細処理カウンタ
        ' Keyed by control name plus row digit, for example numSuryo3, with the field label as the
        ' value. Each field of each row is added at most once per run, so SortedList.Add never
        ' meets a duplicate key here.
        Dim slRequired As New SortedList()
        Dim slRound As New SortedList()
        Dim strName As String
        Dim ctl As Control
        Dim num As ITYP.ClsITY012
        Dim strErrMsg As String
        ' Seven slots (0 to 6). Rows 1 to 6 use slots 0 to 5.
        Dim strDisp(6) As String

        '明細エラー解除
        For intDetailCnt = 1 To 6

            ' Every row is cleared before checking so that marks from an earlier run do not remain
            ' on rows that now pass.
            Call LPsubReleaseDetailError(intDetailCnt)

        Next intDetailCnt

        '明細チェック
        For intDetailCnt = 1 To 6

            '明細に入力がある場合のみ実施
            If Not (CType(clcDetail.Item("txtShoCD" & intDetailCnt.ToString), ITYP.ClsITY011).Text.TrimEnd) = String.Empty Then

                ' Quantity is checked as a number with blnDefault True, so it is required unless
                ' its Tag is explicitly false. The two unit prices pass blnDefault False, so they
                ' are required only when their Tag is explicitly true.
                ctl = CType(clcDetail.Item("numSuryo" & intDetailCnt.ToString), System.Windows.Forms.Control)
                If Not LPblnCheckInput(ctl, True, True) Then
                    slRequired.Add("numSuryo" & intDetailCnt.ToString, lblSuryo.Text)
                    blnRet = False
                End If

                ctl = CType(clcDetail.Item("numGentan" & intDetailCnt.ToString), System.Windows.Forms.Control)
                If Not LPblnCheckInput(ctl, True, False) Then
                    slRequired.Add("numGentan" & intDetailCnt.ToString, lblGentan.Text)
                    blnRet = False
                End If

                ctl = CType(clcDetail.Item("numBaitan" & intDetailCnt.ToString), System.Windows.Forms.Control)
                If Not LPblnCheckInput(ctl, True, False) Then
                    slRequired.Add("numBaitan" & intDetailCnt.ToString, lblBaitan.Text)
                    blnRet = False
                End If

                ' The reason combo is checked as text. A row left on the ten-space blank item
                ' added by LPsubSetcboReason counts as empty.
                ctl = CType(clcDetail.Item("cboReason" & intDetailCnt.ToString), System.Windows.Forms.Control)
                If Not LPblnCheckInput(ctl, False, False) Then
                    slRequired.Add("cboReason" & intDetailCnt.ToString, lblReason.Text)
                    blnRet = False
                End If

                '数量が設定されている場合、数量端数処理区分を確認する
                num = CType(clcDetail.Item("numSuryo" & intDetailCnt.ToString), ITYP.ClsITY012)
                ' Rounding checks run on every entered row whether or not the field was required.
                ' With default 1, a field is checked only when its ROUNDCHECK setting is 2.
                If Not LPblnCheckRound("numSuryo", num, 1) Then
                    slRound.Add("numSuryo" & intDetailCnt.ToString, lblSuryo.Text)
                    blnRet = False
                End If

                'パック数量が設定されている場合、パック数量端数処理区分を確認する
                num = CType(clcDetail.Item("numTanisu" & intDetailCnt.ToString), ITYP.ClsITY012)
                If Not LPblnCheckRound("numTanisu", num, 1) Then
                    slRound.Add("numTanisu" & intDetailCnt.ToString, lblTanisu.Text)
                    blnRet = False
                End If

                'パック原単価が設定されている場合、パック原単価端数処理区分を確認する
                num = CType(clcDetail.Item("numGentan" & intDetailCnt.ToString), ITYP.ClsITY012)
                If Not LPblnCheckRound("numGentan", num, 1) Then
                    slRound.Add("numGentan" & intDetailCnt.ToString, lblGentan.Text)
                    blnRet = False
                End If

                'パック売単価が設定されている場合、パック売単価端数処理区分を確認する
                num = CType(clcDetail.Item("numBaitan" & intDetailCnt.ToString), ITYP.ClsITY012)
                If Not LPblnCheckRound("numBaitan", num, 1) Then
                    slRound.Add("numBaitan" & intDetailCnt.ToString, lblBaitan.Text)
                    blnRet = False
                End If

                '原価が設定されている場合、原価端数処理区分を確認する
                num = CType(clcDetail.Item("numGenkin" & intDetailCnt.ToString), ITYP.ClsITY012)
                If Not LPblnCheckRound("numGenkin", num, 1) Then
                    slRound.Add("numGenkin" & intDetailCnt.ToString, lblGenkin.Text)
                    blnRet = False
                End If

                '売価が設定されている場合、売価端数処理区分を確認する
                num = CType(clcDetail.Item("numBaikin" & intDetailCnt.ToString), ITYP.ClsITY012)
                If Not LPblnCheckRound("numBaikin", num, 1) Then
                    slRound.Add("numBaikin" & intDetailCnt.ToString, lblBaikin.Text)
                    blnRet = False
                End If

            Else
                'エラー解除
                Call LPsubReleaseDetailError(intDetailCnt)
            End If

            '残数納品予定日
            Select Case ITZ99Z.p_intChainMod

                ' Chain mode 8 checks the remaining-quantity delivery date in numFreeE on all six
                ' rows, including rows without a product code, because this block sits outside the
                ' input test above.
                Case 8

                    ' The text "0" means nothing was entered and skips both tests. An
                    ' eight-character value whose month part is 13 passes the length test but
                    ' fails the date conversion.
                    Dim strTemp As String   '処理用

                    'テキストより値を取得
                    strTemp = CType(clcDetail.Item("numFreeE" & intDetailCnt.ToString), ITYP.ClsITY012).Text.Trim

                    If Not strTemp.Equals("0") = True Then

                        '8桁ではない場合
                        If Not strTemp.Length = 8 Then
                            'メッセージ表示
                            MsgBox("明細" & intDetailCnt.ToString & "行目の[残数納品予定日]の入力形式が[YYYYMMDD]型ではありません。" & vbCr & vbLf & "入力値：[" & strTemp & "]", MsgBoxStyle.Exclamation, "残数納品日入力チェック")
                            ' Returning here skips the grouped messages, so required or rounding
                            ' failures already found on earlier rows stay marked on their controls
                            ' but are not reported in this run.
                            Return False
                        End If

                        '日付に変換できない場合
                        Try
                            ' The date is built as YYYY/MM/DD only to see whether CDate throws;
                            ' the result is not used.
                            Dim dtmTemp As Date = CDate(strTemp.Substring(0, 4) & "/" & strTemp.Substring(4, 2) & "/" & strTemp.Substring(6, 2))
                        Catch SysEx As Exception
                            'メッセージ表示
                            MsgBox("明細" & intDetailCnt.ToString & "行目の[残数納品予定日]に入力された値が日付に変換できません。" & vbCr & vbLf & "入力値：[" & strTemp & "]", MsgBoxStyle.Exclamation, "残数納品日入力チェック")
                            Return False
                        End Try

                    End If

            End Select

        Next intDetailCnt

        If blnRet Then

            LPblnCheckDetail = True

        Else

            strErrMsg = String.Empty
            ' ReDim without Preserve resets all slots to Nothing. VB compares Nothing as equal to
            ' String.Empty, so unused rows are skipped below.
            ReDim strDisp(6)

            For Each strName In slRequired.Keys()
                ' The display index for the key, less one, picks the row slot. Each label is
                ' appended with a leading comma, so ",A,B" becomes "A,B" after Substring(1).
                strDisp(LPintGetDisplayIndex(strName) - 1) &= "," & slRequired.Item(strName)
            Next
            For intDetailCnt = 0 To strDisp.GetUpperBound(0)
                If Not strDisp(intDetailCnt) = String.Empty Then
                    ' StrConv Wide turns the row number into full-width digits to match the
                    ' Japanese message text.
                    strErrMsg += vbCrLf & StrConv((intDetailCnt + 1).ToString, VbStrConv.Wide) & "行目目:" & strDisp(intDetailCnt).Substring(1)
                End If
            Next
            If Not strErrMsg = String.Empty Then
                ' The heading is added only when at least one row has text, so no empty message is
                ' shown.
                strErrMsg = "以下の項目で必須入力エラーが発生しました。" & strErrMsg
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(ITZPC.ClsITZ09CConst.RetMsgValue.ErrDetail, strErrMsg, Me.Text)
            End If

            strErrMsg = String.Empty
            ' Cleared again so the rounding message lists only rounding failures.
            ReDim strDisp(6)

            For Each strName In slRound.Keys()
                strDisp(LPintGetDisplayIndex(strName) - 1) &= "," & slRound.Item(strName)
            Next
            For intDetailCnt = 0 To strDisp.GetUpperBound(0)
                If Not strDisp(intDetailCnt) = String.Empty Then
                    strErrMsg += vbCrLf & StrConv((intDetailCnt + 1).ToString, VbStrConv.Wide) & "行目目:" & strDisp(intDetailCnt).Substring(1)
                End If
            Next
            If Not strErrMsg = String.Empty Then
                strErrMsg = "以下の項目で端数エラーが発生しました。" & strErrMsg
                Call ITZ99Z.p_ITZ09C.ShowMsgBox(ITZPC.ClsITZ09CConst.RetMsgValue.ErrDetail, strErrMsg, Me.Text)
            End If

            ' The required and rounding messages can both appear one after the other before False
            ' is returned.
            LPblnCheckDetail = False

        End If

    End Function

    '-----------------------------------------------------------------------------------------------
    'モジュール名　： LPsubReleaseAllError
    '機能　　　　　： 各エラー解除
    '-----------------------------------------------------------------------------------------------
    Private Sub LPsubReleaseAllError()

        Dim intDetailCnt As Integer     '明細処理カウンタ

        '----ヘッダのエラー解除------------------------
        Call LPsubReleaseHeaderError()

        '----明細のエラー解除------------------------
        For intDetailCnt = 1 To 6

            ' Clears each detail row after the header, the same way LPblnCheckDetail clears rows
            ' before checking.
            Call LPsubReleaseDetailError(intDetailCnt)

        Next intDetailCnt

    End Sub

    '-----------------------------------------------------------------------------------------------
    'モジュール名　： LPsubReleaseHeaderError
    '機能　　　　　： ヘッダエラー解除
    '-----------------------------------------------------------------------------------------------
    Private Sub LPsubReleaseHeaderError()

        ' Saves the date picker's Tag so that the required flag survives ReleaseCtlError, whatever
        ' that call does to Tag.
        Dim ary(0) As String    'エラー態避難配列

        ary(0) = dtpNouhinbi.Tag

        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(dtpNouhinbi)

        dtpNouhinbi.Tag = ary(0)

    End Sub

    '-----------------------------------------------------------------------------------------------
    'モジュール名　： LPsubReleaseDetailError
    '機能　　　　　： 明細項目のエラーを解除
    '-----------------------------------------------------------------------------------------------
    Private Sub LPsubReleaseDetailError(ByVal intIndex As Integer)

        ' Slots 0 to 6 hold the Tags of the seven detail controls in a fixed order, and the
        ' restore below uses the same order.
        Dim ary(6) As String    'エラー態避難配列

        ary(0) = CType(clcDetail.Item("numSuryo" & intIndex.ToString), Object).Tag
        ary(1) = CType(clcDetail.Item("numTanisu" & intIndex.ToString), Object).Tag
        ary(2) = CType(clcDetail.Item("numGentan" & intIndex.ToString), Object).Tag
        ary(3) = CType(clcDetail.Item("numBaitan" & intIndex.ToString), Object).Tag
        ary(4) = CType(clcDetail.Item("numGenkin" & intIndex.ToString), Object).Tag
        ary(5) = CType(clcDetail.Item("numBaikin" & intIndex.ToString), Object).Tag
        ary(6) = CType(clcDetail.Item("cboReason" & intIndex.ToString), Object).Tag

        ' The release runs only after every Tag is saved, so each control gets back its own saved
        ' flag.
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numSuryo" & intIndex.ToString))
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numTanisu" & intIndex.ToString))
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numGentan" & intIndex.ToString))
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numBaitan" & intIndex.ToString))
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numGenkin" & intIndex.ToString))
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numBaikin" & intIndex.ToString))
        Call ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("cboReason" & intIndex.ToString))

        ' Restores the required flags that LPblnCheckInput reads on the next check.
        CType(clcDetail.Item("numSuryo" & intIndex.ToString), Object).Tag = ary(0)
        CType(clcDetail.Item("numTanisu" & intIndex.ToString), Object).Tag = ary(1)
        CType(clcDetail.Item("numGentan" & intIndex.ToString), Object).Tag = ary(2)
        CType(clcDetail.Item("numBaitan" & intIndex.ToString), Object).Tag = ary(3)
        CType(clcDetail.Item("numGenkin" & intIndex.ToString), Object).Tag = ary(4)
        CType(clcDetail.Item("numBaikin" & intIndex.ToString), Object).Tag = ary(5)
        CType(clcDetail.Item("cboReason" & intIndex.ToString), Object).Tag = ary(6)

    End Sub
    '-----------------------------------------------------------------------------------------------
    'モジュール名　： LPdecOpeRound
    '機能　　　　　： 指定名称の端数処理区分により指定された値を四捨五入して戻す
    '戻り値　　　　： 結果データ
    '-----------------------------------------------------------------------------------------------
    Private Function LPdecOpeRound(ByVal strName As String, ByVal decPara As Decimal, ByVal intDec As Integer, ByVal intDefault As Integer) As Decimal

        ' The initial 1 is overwritten at once by the configured value.
        Dim intRound As Integer = 1      '端数処理区分

        ' Val returns 0 for empty or non-numeric settings, and 0 falls back to the caller's
        ' default.
        intRound = Val(LPstrGetFuncInfo(strName, "ROUNDOPERATION"))

        If intRound = 0 Then
            intRound = intDefault
        End If

        ' Codes other than 1, 2, 3 and 10 round down the same as code 1. Code 10 uses Fix, which
        ' drops the fraction toward zero, so 2.7 gives 2 and -2.7 gives -2, and intDec is ignored.
        Select Case intRound
            Case 1          '切り捨て
                LPdecOpeRound = ITA099.RoundDown(decPara, intDec)
            Case 2          '四捨五入
                LPdecOpeRound = ITA099.Round(decPara, intDec)
            Case 3          '切り上げ
                LPdecOpeRound = ITA099.RoundUp(decPara, intDec)
            Case 10         '整数化
                LPdecOpeRound = Fix(decPara)
            Case Else
                LPdecOpeRound = ITA099.RoundDown(decPara, intDec)
        End Select

    End Function
    '-----------------------------------------------------------------------------------------------
    'モジュール名　：LPblnCheckRound
    '機能　　　　　：指定名称の端数処理区分による数量チェック
    '戻り値　　　　：True:チェックOK , False:チェックNG　端数未処理
    '-----------------------------------------------------------------------------------------------
    Private Function LPblnCheckRound(ByVal strName As String, ByRef num As ITYP.ClsITY012, ByVal intDefault As Integer) As Boolean

        Dim intRound As Integer = 1      '端数処理区分

        ' ROUNDCHECK is read the same way as ROUNDOPERATION; 0 or non-numeric text means the
        ' default is used.
        intRound = Val(LPstrGetFuncInfo(strName, "ROUNDCHECK"))

        If intRound = 0 Then
            intRound = intDefault
        End If

        Select Case intRound
            Case 1          '入力チェックなし
                LPblnCheckRound = True
            Case 2          '小数第２位以下入力エラー

                ' When the helper reports a fraction in the entered value, the control is marked
                ' with an error so the user can see which field failed.
                If ITA099.IsExistDecimal(num.ValueText) Then
                    '端数エラーを設定
                    Call ITZ99Z.p_ITZ09C.SetCtlError(num)
                    LPblnCheckRound = False
                Else
                    LPblnCheckRound = True
                End If
            Case Else       '入力チェックなし
                LPblnCheckRound = True
        End Select

    End Function
    '-----------------------------------------------------------------------------------------------
    'モジュール名　： LPblnCheckDate
    '機能　　　　　： 引数指定名称の単一項目チェック
    '-----------------------------------------------------------------------------------------------
    Private Function LPblnCheckDate(ByVal strName As String, ByRef dtp As DateTimePicker, ByVal intDefault As Integer) As Boolean

        Dim intDateMode As Integer      '日付チェック区分

        ' DATECHECK mode; Val gives 0 for an empty setting, which falls back to intDefault.
        intDateMode = Val(LPstrGetFuncInfo(strName, "DATECHECK"))

        If intDateMode = 0 Then
            intDateMode = intDefault
        End If

        Select Case intDateMode
            Case 2          '当日以降
                ' Both sides are fixed-width digit strings, so string comparison follows date
                ' order. CDate throws if the picker text or strNowYMD is not a date.
                If Not Format(CDate(dtp.Text), "yyyyMMdd") >= Format(CDate(strNowYMD), "yyyyMMdd") Then
                    Call ITZ99Z.p_ITZ09C.SetCtlError(dtp)
                    LPblnCheckDate = False
                Else
                    LPblnCheckDate = True
                End If
            Case 3          '当月以降
                ' Only year and month are compared, so an earlier day in the current month passes
                ' here but fails mode 2.
                If Not Format(CDate(dtp.Text), "yyyyMM") >= Format(CDate(strNowYMD), "yyyyMM") Then
                    Call ITZ99Z.p_ITZ09C.SetCtlError(dtp)
                    LPblnCheckDate = False
                Else
                    LPblnCheckDate = True
                End If
            Case Else
                LPblnCheckDate = True
        End Select

    End Function
    '-----------------------------------------------------------------------------------------------
    'モジュール名　： LPblnCheckInput
    '機能　　　　　： 必須入力チェック
    '戻り値　　　　： True:OK , False:NG
    '-----------------------------------------------------------------------------------------------
    Private Function LPblnCheckInput(ByRef ctl As Control, _
                                     ByVal blnNumber As Boolean, _
                                     ByVal blnDefault As Boolean) As Boolean

        ' An empty Tag means the field is required only when blnDefault is True. A non-empty Tag
        ' is read with CBool, so False means not required and True means checked; text that is not
        ' a boolean makes CBool throw.
        If ctl.Tag = String.Empty Then

            If Not blnDefault Then

                Return True

            End If

        ElseIf CBool(ctl.Tag) = False Then

            Return True

        End If

        If blnNumber Then

            ' A numeric value equal to zero counts as not entered.
            If CType(ctl, ITYP.ClsITY012).ValueText = 0 Then
                Call ITZ99Z.p_ITZ09C.SetCtlError(ctl)
                LPblnCheckInput = False
            Else
                LPblnCheckInput = True
            End If

        Else

            ' TrimEnd makes text of only trailing spaces count as empty.
            If ctl.Text.TrimEnd = String.Empty Then
                Call ITZ99Z.p_ITZ09C.SetCtlError(ctl)
                LPblnCheckInput = False
            Else
                LPblnCheckInput = True
            End If

        End If

    End Function


    '-----------------------------------------------------------------------------------------------
    'モジュール名　：LPsubChangeMode
    '機能　　　　　：指定モードに変更する
    '-----------------------------------------------------------------------------------------------
    Private Sub LPsubChangeMode(ByVal intNextGamenMode As Integer)

        ' Error marks are cleared on the header and all rows before every mode change, including
        ' values other than 0 and 1.
        Call LPsubReleaseAllError()

        Select Case intNextGamenMode

            '-----------------------------------------------------------------------------------------------
            '    モード0：納品伝票選択
            '-----------------------------------------------------------------------------------------------
            Case 0

                '画面設定
                grpDen.Enabled = True
                ' Mode 0 leaves only the slip-selection group usable, and list lookup is the only
                ' toolbar action enabled.
                grpHeader.Enabled = False
                grpDetail.Enabled = False

                tbbHome.Enabled = False
                tbbItiran.Enabled = True
                tbbCommit.Enabled = False

                Select Case ITZ99Z.p_intChainMod
                    Case 3, 8
                        ' Chain modes 3 and 8 hide the issue button instead of only disabling it;
                        ' the same rule is applied again in mode 1.
                        ttbDenhakkou.Visible = False
                    Case Else
                        ttbDenhakkou.Enabled = False
                End Select

                '各項目の値をクリアする
                Call LPsubSetEvent(False)

                ' The form is re-initialised while LPsubSetEvent is False, and the delivery-date
                ' combo is refilled after events are turned back on.
                Call LPsubInitForm()

                Call LPsubSetEvent(True)

                Call LPsubSetcboNouhin()

                dtpNouhinbi.Focus()

                ' A freshly reset screen counts as unchanged.
                blnChange = False

                '-----------------------------------------------------------------------------------------------
                '    モード1：伝票事項入力
                '-----------------------------------------------------------------------------------------------
            Case 1

                '画面設定
                grpDen.Enabled = False
                ' Mode 1 locks slip selection and opens the header and detail groups for editing,
                ' with focus on the first quantity field.
                grpHeader.Enabled = True
                grpDetail.Enabled = True

                tbbHome.Enabled = True
                tbbItiran.Enabled = False
                tbbCommit.Enabled = True

                Select Case ITZ99Z.p_intChainMod
                    Case 3, 8
                        ttbDenhakkou.Visible = False
                    Case Else
                        ttbDenhakkou.Enabled = True
                End Select

                numSuryo1.Focus()

                blnChange = False

        End Select

        ' The new mode is stored only after its screen set-up. A value without a Case still clears
        ' the errors and is stored.
        intGamenMode = intNextGamenMode

    End Sub
    '-----------------------------------------------------------------------------------------------
    'モジュール名：LPsubSetcboReason
    '機能　　　　：返品理由データをコンボボックスへ設定
    '-----------------------------------------------------------------------------------------------
    Private Sub LPsubSetcboReason()

        Dim ary() As Object
        Dim drc() As DataRow
        Dim intCnt As Integer
        Dim strTemp As String

        'コンボクリア
        ReDim ary(0)
        ary(0) = New Object
        ' The first entry is ten spaces, which acts as a blank choice; LPblnCheckInput's TrimEnd
        ' treats it as no entry.
        ary(0) = Space(10)

        '返品理由取得
        drc = ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0).Select("Kubun = 'ITTDNM' and Key1 = 'KPN_RYU'", "key2 ASC")

        ' If Select finds no rows, the loop runs from 0 to -1 and does nothing, leaving only the
        ' blank entry.
        For intCnt = drc.GetLowerBound(0) To drc.GetUpperBound(0)

            ' Each item reads "Key2:Value". For example, key2 01 with value X gives "01:X".
            strTemp = CType(drc(intCnt).Item("Key2"), String)
            strTemp += ":"
            strTemp &= drc(intCnt).Item("Value")

            ' The array grows by one slot per row while keeping the earlier entries.
            ReDim Preserve ary(UBound(ary) + 1)
            ary(UBound(ary)) = New Object
            ary(UBound(ary)) = strTemp

        Next

        '明細ループ
        For intCnt = 1 To 6

            '返品理由をコンボボックスに設定
            CType(clcDetail.Item("cboReason" & intCnt.ToString), ComboBox).Items.AddRange(ary.Clone)

        Next intCnt

    End Sub

    '-----------------------------------------------------------------------------------------------
    'モジュール名：LPsubSetcboNouhin
    '機能　　　　：納品日データをコンボボックスへ設定
    '-----------------------------------------------------------------------------------------------
    Private Sub LPsubSetcboNouhin()

        '検索項目
        Dim strSelect As String = "SELECT DISTINCT Mid([DNH_TNH_DT],1,4) & '/' & Mid([DNH_TNH_DT],5,2) & '/' & Mid([DNH_TNH_DT],7,2)" & vbCrLf
        strSelect += "FROM  ITTDNH" & vbCrLf
        ' Single quotes in the chain and vendor codes are doubled so they stay inside the SQL
        ' string literal.
        strSelect += "WHERE  DNH_SYA_CD = '" & CStr(ITZ99Z.p_strChainCD).Replace("'", "''") & "'" & vbCrLf
        strSelect += "AND    DNH_TRI_CD = '" & CStr(ITZ99Z.p_strVenderCD).Replace("'", "''") & "'" & vbCrLf
        ' Only rows with DNH_RCV_DT set, DNH_SHS_DT unset and DNH_DEL_F 0 are offered.
        strSelect += "AND    DNH_RCV_DT IS NOT NULL" & vbCrLf
        strSelect += "AND    DNH_SHS_DT IS NULL" & vbCrLf
        strSelect += "AND    DNH_DEL_F = 0" & vbCrLf

        'コンボボックスに納品日データをセット
        Dim args() As Object = Nothing

        '納品日データをコンボボックスへセット
        Call ITZ99Z.p_ITZ09G.GetCboString(args, 0, strSelect, True)

        If args.GetLength(0) <> 0 Then

            '納品日コンボボックスへのセット
            Call cboNouhin.Items.Clear()
            ' The items are replaced only when rows come back; otherwise the combo keeps its old
            ' items.
            Call cboNouhin.Items.AddRange(args.Clone)

            '表示されないようにコンボボックスの１件目をRemove
            Call cboNouhin.Items.RemoveAt(0)

            ' The first remaining date is selected when at least one is left.
            If cboNouhin.Items.Count <> 0 Then
                '納品日コンボボックスに初期値設定
                cboNouhin.SelectedIndex = 0
            End If

        End If

    End Sub

    '-----------------------------------------------------------------------------------------------
    'モジュール名：LPsubSetcboDen
    '機能　　　　：伝票Noコンボボックスへデータをセット
    '-----------------------------------------------------------------------------------------------
    Private Sub LPsubSetcboDen()

        '伝票Noレコード取得SQL
        Dim strSelect As String = "SELECT DISTINCT DNH_DEN_NO" & vbCrLf
        strSelect += "FROM  ITTDNH" & vbCrLf
        strSelect += "WHERE  DNH_SYA_CD = '" & CStr(ITZ99Z.p_strChainCD).Replace("'", "''") & "'" & vbCrLf
        strSelect += "AND    DNH_TRI_CD = '" & CStr(ITZ99Z.p_strVenderCD).Replace("'", "''") & "'" & vbCrLf
        strSelect += "AND    DNH_RCV_DT IS NOT NULL" & vbCrLf
        strSelect += "AND    DNH_SHS_DT IS NULL" & vbCrLf
        strSelect += "AND    DNH_DEL_F = 0" & vbCrLf

        'コンボボックスに伝票Noデータをセット
        Dim args() As Object = Nothing
        Dim strTemp() As String

        '検索条件指定SQL追加
        strTemp = cboNouhin.Text.Split("/")
        ' "YYYY/MM/DD" is joined back into YYYYMMDD, and LPstrNumericLiteral ensures the unquoted
        ' literal is digits only. Text with fewer than three parts throws an index error.
        strSelect += "AND    DNH_TNH_DT = " & LPstrNumericLiteral(strTemp(0) & strTemp(1) & strTemp(2)) & vbCrLf

        'コンボボックスに伝票Noデータをセット
        Call ITZ99Z.p_ITZ09G.GetCboString(args, 0, strSelect, True)

        If args.GetLength(0) <> 0 Then

            '伝票Noコンボボックスへのセット
            Call cboDen.Items.Clear()
            Call cboDen.Items.AddRange(args.Clone)

        End If

    End Sub

    '-----------------------------------------------------------------------------------------------
    'モジュール名：LPsubSetcboMse
    '機能　　　　：メーカー・商品部コンボボックスへデータをセット
    '-----------------------------------------------------------------------------------------------
    Private Sub LPsubSetcboMse()

        'メーカー・商品部レコード取得SQL
        Dim strSelect As String = "SELECT DISTINCT DNH_MSE_CD,DNH_MSE_NM" & vbCrLf
        strSelect += "FROM  ITTDNH" & vbCrLf
        strSelect += "WHERE  DNH_SYA_CD = '" & CStr(ITZ99Z.p_strChainCD).Replace("'", "''") & "'" & vbCrLf
        strSelect += "AND    DNH_TRI_CD = '" & CStr(ITZ99Z.p_strVenderCD).Replace("'", "''") & "'" & vbCrLf
        strSelect += "AND    DNH_RCV_DT IS NOT NULL" & vbCrLf
        strSelect += "AND    DNH_SHS_DT IS NULL" & vbCrLf
        ' The slip number is quoted with doubled single quotes, like the codes.
        strSelect += "AND    DNH_DEN_NO = '" & cboDen.Text.Replace("'", "''") & "'" & vbCrLf
        strSelect += "AND    DNH_DEL_F = 0" & vbCrLf

        'コンボボックスにメーカー・商品部データをセット
        Dim args() As Object = Nothing
        Dim strTemp() As String

        '検索条件指定SQL追加
        strTemp = cboNouhin.Text.Split("/")
        strSelect += "AND    DNH_TNH_DT = " & LPstrNumericLiteral(strTemp(0) & strTemp(1) & strTemp(2)) & vbCrLf

        Select Case ITZ99Z.p_intChainMod
            ' Mode 6 rebuilds the whole query so the code is shown as its first four characters, a
            ' hyphen and the next five.
            Case 6
                'ソートキーとしてメーカーコード先頭４桁をセット
                strSelect = "SELECT DISTINCT (mid(DNH_MSE_CD,1,4) & '-' & mid(DNH_MSE_CD,5,5)) ,DNH_MSE_NM" & vbCrLf
                strSelect += "FROM  ITTDNH" & vbCrLf
                strSelect += "WHERE  DNH_SYA_CD = '" & CStr(ITZ99Z.p_strChainCD).Replace("'", "''") & "'" & vbCrLf
                strSelect += "AND    DNH_TRI_CD = '" & CStr(ITZ99Z.p_strVenderCD).Replace("'", "''") & "'" & vbCrLf
                strSelect += "AND    DNH_RCV_DT IS NOT NULL" & vbCrLf
                strSelect += "AND    DNH_SHS_DT IS NULL" & vbCrLf
                strSelect += "AND    DNH_DEN_NO = '" & cboDen.Text.Replace("'", "''") & "'" & vbCrLf
                strSelect += "AND    DNH_DEL_F = 0" & vbCrLf

                '検索条件指定SQL追加
                strTemp = cboNouhin.Text.Split("/")
                strSelect += "AND    DNH_TNH_DT = " & LPstrNumericLiteral(strTemp(0) & strTemp(1) & strTemp(2)) & vbCrLf
            ' Mode 9 rebuilds the query without the DNH_SHS_DT IS NULL condition.
            Case 9
                strSelect = "SELECT DISTINCT DNH_MSE_CD, DNH_MSE_NM" & vbCrLf
                strSelect += "FROM  ITTDNH" & vbCrLf
                strSelect += "WHERE  DNH_SYA_CD = '" & CStr(ITZ99Z.p_strChainCD).Replace("'", "''") & "'" & vbCrLf
                strSelect += "AND    DNH_TRI_CD = '" & CStr(ITZ99Z.p_strVenderCD).Replace("'", "''") & "'" & vbCrLf
                strSelect += "AND    DNH_RCV_DT IS NOT NULL" & vbCrLf
                strSelect += "AND    DNH_DEN_NO = '" & cboDen.Text.Replace("'", "''") & "'" & vbCrLf
                strSelect += "AND    DNH_DEL_F = 0" & vbCrLf

                '検索条件指定SQL追加
                strTemp = cboNouhin.Text.Split("/")
                strSelect += "AND    DNH_TNH_DT = " & LPstrNumericLiteral(strTemp(0) & strTemp(1) & strTemp(2)) & vbCrLf
        End Select

        'メーカー・商品部データをコンボボックスへセット
        Call ITZ99Z.p_ITZ09G.GetCboString(args, 1, strSelect, True)

        If args.GetLength(0) <> 0 Then

            'メーカー・商品部コンボボックスへのセット
            Call cboMse.Items.Clear()
            Call cboMse.Items.AddRange(args.Clone)

            Select Case ITZ99Z.p_intChainMod
                Case 6, 9
                    ' A length of 2 means a leading empty entry plus exactly one maker, so index 1
                    ' selects that single maker.
                    If args.GetLength(0) = 2 Then
                        'Removeした分で配列数は２であること
                        '先頭にNULLがnoneとしてセットされている
                        '商品単品選択である場合はNULL以降のデータを初期表示
                        cboMse.SelectedIndex = 1
                    End If
            End Select
        End If

    End Sub
    '-----------------------------------------------------------------------------------------------
    'モジュール名　： LPstrNumericLiteral
    '機能　　　　　： 数字のみで構成された値であることを確認して戻す
    '-----------------------------------------------------------------------------------------------
    Private Function LPstrNumericLiteral(ByVal strValue As String) As String

        ' NumberStyles.None accepts digits only, with no sign, spaces or separators. Empty text
        ' throws a FormatException, and a value beyond Long's range throws an OverflowException.
        Call Long.Parse(strValue, System.Globalization.NumberStyles.None, System.Globalization.CultureInfo.InvariantCulture)

        ' The original text is returned, so leading zeros are kept, for example "00123" comes back
        ' as "00123".
        Return strValue

    End Function
    '-----------------------------------------------------------------------------------------------
    'モジュール名　： LPintAvailableRowCount
    '機能　　　　　： ﾃﾝﾎﾟﾗﾘﾃｰﾌﾞﾙの入力行を返す
    '戻り値　　　　： 入力行数
    '-----------------------------------------------------------------------------------------------
    Private Function LPintAvailableRowCount() As Integer

        Dim drcDNM As DataRow   'ITTDNM参照用レコード
        Dim intRowCount As Integer

        ' The result starts at 0, and each row of drcDNMTemp adds one when any of the JAN, product
        ' or HSH code columns gives LPstrEditSQL output other than the empty literal ''.
        For intRowCount = 0 To drcDNMTemp.Count - 1

            drcDNM = drcDNMTemp.Item(intRowCount)

            If LPstrEditSQL(drcDNM.Item("DNM_JAN_CD"), True, True, "") <> "''" Or _
                    LPstrEditSQL(drcDNM.Item("DNM_SHO_CD"), True, True, "") <> "''" Or _
                        LPstrEditSQL(drcDNM.Item("DNM_HSH_CD"), True, True, "") <> "''" Then

                LPintAvailableRowCount += 1

            End If

        Next

    End Function

    '伝票訂正モード
End Class
