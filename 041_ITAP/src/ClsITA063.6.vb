' Shared helpers for the slip entry form: clearing error marks on a detail row, rounding and
' checks driven by per-field settings read through LPstrGetFuncInfo, required-input checks driven
' by each control's Tag, switching screen modes, counting filled detail rows, and validating the
' slip number before loading. LPsubChangeMode always clears every error mark first. For the
' initial mode it resets the form with events turned off, then refills the slip combo.
' LPblnCheckDenNo normalises the typed number with the numbering format, reads data with
' LPblnReadDB, then shows it through LPsubDisplay with events suspended around the display.
Imports ITBP.ClsITB015
Imports ITBP.ClsITB029
Imports ITBP.ClsITB035
Imports ITZP.ClsITZ99Z
Imports ITEP.CmdProperty
Imports ITYP

Partial Public Class ClsITA063
    Inherits System.Windows.Forms.Form

#Region "定数"


#End Region

#Region "変数"

#Region "他のＤＬＬへの参照変数"

#End Region

#Region "プロパティー変数"
#End Region

#Region "コントロールの参照変数"

#End Region

#Region "フォーム内共通変数"

#End Region

#End Region

#Region "メソッド"
    
#Region "共通サブルーチン"

    ''' <summary>
    ''' Clears the error marks on the thirteen input controls of detail row intIndex while keeping
    ''' each control's Tag. Each control name is a fixed prefix plus the row number, so intIndex 3
    ''' addresses "txtFreeA3", "numSuryo3" and so on. The Tag holds the required-input flag that
    ''' LPblnCheckInput reads.
    ''' </summary>
    Private Sub LPsubReleaseDetailError(ByVal intIndex As Integer)

        ' Bound 12 gives thirteen slots, indices 0 to 12, one per control in the order used below.
        Dim strTagHead(12) As String

        strTagHead(0) = clcDetail.Item("txtFreeA" & intIndex.ToString()).Tag
        strTagHead(1) = clcDetail.Item("txtFreeB" & intIndex.ToString()).Tag
        strTagHead(2) = clcDetail.Item("txtFreeC" & intIndex.ToString()).Tag
        strTagHead(3) = clcDetail.Item("num_OPTanK" & intIndex.ToString()).Tag
        strTagHead(4) = clcDetail.Item("num_OPKin" & intIndex.ToString()).Tag
        strTagHead(5) = clcDetail.Item("numFreeF" & intIndex.ToString()).Tag
        strTagHead(6) = clcDetail.Item("numFreeG" & intIndex.ToString()).Tag
        strTagHead(7) = clcDetail.Item("numSuryo" & intIndex.ToString()).Tag
        strTagHead(8) = clcDetail.Item("numTanisu" & intIndex.ToString()).Tag
        strTagHead(9) = clcDetail.Item("numGentan" & intIndex.ToString()).Tag
        strTagHead(10) = clcDetail.Item("numBaitan" & intIndex.ToString()).Tag
        strTagHead(11) = clcDetail.Item("numGenkin" & intIndex.ToString()).Tag
        strTagHead(12) = clcDetail.Item("numBaikin" & intIndex.ToString()).Tag

        ' Released only after every Tag has been saved, so nothing ReleaseCtlError does to a Tag
        ' is lost.
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("txtFreeA" & intIndex.ToString()))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("txtFreeB" & intIndex.ToString()))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("txtFreeC" & intIndex.ToString()))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("num_OPTanK" & intIndex.ToString()))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("num_OPKin" & intIndex.ToString()))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numFreeF" & intIndex.ToString()))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numFreeG" & intIndex.ToString()))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numSuryo" & intIndex.ToString()))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numTanisu" & intIndex.ToString()))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numGentan" & intIndex.ToString()))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numBaitan" & intIndex.ToString()))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numGenkin" & intIndex.ToString()))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numBaikin" & intIndex.ToString()))

        ' Writes the saved Tags back, so the required-input flags survive the release whatever
        ' ReleaseCtlError did to them.
        clcDetail.Item("txtFreeA" & intIndex.ToString()).Tag = strTagHead(0)
        clcDetail.Item("txtFreeB" & intIndex.ToString()).Tag = strTagHead(1)
        clcDetail.Item("txtFreeC" & intIndex.ToString()).Tag = strTagHead(2)
        clcDetail.Item("num_OPTanK" & intIndex.ToString()).Tag = strTagHead(3)
        clcDetail.Item("num_OPKin" & intIndex.ToString()).Tag = strTagHead(4)
        clcDetail.Item("numFreeF" & intIndex.ToString()).Tag = strTagHead(5)
        clcDetail.Item("numFreeG" & intIndex.ToString()).Tag = strTagHead(6)
        clcDetail.Item("numSuryo" & intIndex.ToString()).Tag = strTagHead(7)
        clcDetail.Item("numTanisu" & intIndex.ToString()).Tag = strTagHead(8)
        clcDetail.Item("numGentan" & intIndex.ToString()).Tag = strTagHead(9)
        clcDetail.Item("numBaitan" & intIndex.ToString()).Tag = strTagHead(10)
        clcDetail.Item("numGenkin" & intIndex.ToString()).Tag = strTagHead(11)
        clcDetail.Item("numBaikin" & intIndex.ToString()).Tag = strTagHead(12)

    End Sub

    ''' <summary>
    ''' 丸め処理
    ''' </summary>
    ''' <param name="strName"></param>
    ''' <param name="decPara"></param>
    ''' <param name="intDec"></param>
    ''' <param name="intDefault"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LPdecOpeRound(ByVal strName As String, _
                                        ByVal decPara As Decimal, _
                                        ByVal intDec As Integer, _
                                        ByVal intDefault As Integer) As Decimal

        ' The initial 1 is always overwritten on the next line; the comment lists the meaning of
        ' each setting value.
        Dim intRoundDiv As Integer = 1               '1:切捨て 2:四捨五入 3:切上げ

        ' Val of a blank or non-numeric setting gives 0, so intDefault decides. For example, a
        ' blank ROUNDOPERATION with intDefault 2 leads to ITA099.Round.
        intRoundDiv = Val(LPstrGetFuncInfo(strName, "ROUNDOPERATION"))
        If intRoundDiv = 0 Then
            intRoundDiv = intDefault
        End If
        Select Case intRoundDiv
            Case 1
                Return ITA099.RoundDown(decPara, intDec)

            Case 2
                Return ITA099.Round(decPara, intDec)

            Case 3
                Return ITA099.RoundUp(decPara, intDec)

            ' Any value other than 1 to 3, such as 5 from the setting or from intDefault, falls
            ' back to rounding down.
            Case Else
                Return ITA099.RoundDown(decPara, intDec)

        End Select

    End Function

    ''' <summary>
    ''' 丸め方法の確認
    ''' </summary>
    ''' <param name="strName"></param>
    ''' <param name="num"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LPblnCheckRound(ByVal strName As String, ByRef num As ITYP.ClsITY012, ByVal intDefault As Integer) As Boolean

        Dim intRoundCheckDiv As Integer = 1          '1:小数点切捨て後チェック  2:小数点チェック

        ' ROUNDCHECK works like ROUNDOPERATION: 0 or a blank setting uses intDefault. Only value 2
        ' can fail, so the other values, including 1, accept the number as entered.
        intRoundCheckDiv = Val(LPstrGetFuncInfo(strName, "ROUNDCHECK"))
        If intRoundCheckDiv = 0 Then
            intRoundCheckDiv = intDefault
        End If
        Select Case intRoundCheckDiv
            Case 1
                Return True

            Case 2
                ' On a fractional value the control is marked as in error and False is returned,
                ' so the caller can stop its check chain.
                If ITA099.IsExistDecimal(num.ValueText) = True Then
                    ITZ99Z.p_ITZ09C.SetCtlError(num)
                    Return False
                Else
                    Return True
                End If

            Case Else
                Return True

        End Select

    End Function

    ''' <summary>
    ''' 日付チェック
    ''' </summary>
    ''' <param name="strName"></param>
    ''' <param name="dtp"></param>
    ''' <param name="intDefault"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LPblnCheckDate(ByVal strName As String, ByRef dtp As System.Windows.Forms.DateTimePicker, ByVal intDefault As Integer) As Boolean

        Dim intDateCheckDiv As Integer = 1

        ' DATECHECK 0 or blank uses intDefault. Value 2 rejects a day before strNowYMD, and value
        ' 3 rejects only an earlier month. Every other value accepts any date.
        intDateCheckDiv = Val(LPstrGetFuncInfo(strName, "DATECHECK"))
        If intDateCheckDiv = 0 Then
            intDateCheckDiv = intDefault
        End If
        Select Case intDateCheckDiv
            Case 2
                ' Both sides are fixed-width digit strings with the year first, so string order
                ' matches date order. dtp.Text must convert to Date, or CType raises an error.
                If Format(CType(dtp.Text, Date), "yyyyMMdd") < Format(CType(strNowYMD, Date), "yyyyMMdd") Then
                    ITZ99Z.p_ITZ09C.SetCtlError(dtp)
                    Return False
                End If
            Case 3
                ' Only year and month are compared, so an earlier day within the current month
                ' still passes.
                If Format(CType(dtp.Text, Date), "yyyyMM") < Format(CType(strNowYMD, Date), "yyyyMM") Then
                    ITZ99Z.p_ITZ09C.SetCtlError(dtp)
                    Return False
                End If
            Case Else
        End Select

        Return True

    End Function

    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    ''' <param name="ctl"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LPblnCheckInput(ByRef ctl As System.Windows.Forms.Control, ByVal blnNumber As Boolean, ByVal blnDefault As Boolean) As Boolean

        ' Returns True when the control is not required or holds a value. A control is required
        ' when its Tag converts to True, or when its Tag is empty and blnDefault is True.
        Dim num As ClsITY012

        '必須入力チェック
        If ctl.Tag = String.Empty Then
            ' An empty Tag with blnDefault True falls through to the value checks below.
            If blnDefault Then

            Else
                Return True
            End If
        Else
            ' A non-empty Tag must be a string CBool accepts; a value that converts to False skips
            ' the check.
            If CBool(ctl.Tag) = False Then
                Return True
            End If
        End If
        If blnNumber Then
            ' When blnNumber is set, ctl must be a ClsITY012, and a value of 0 counts as not
            ' entered.
            num = ctl
            If num.ValueText = 0 Then
                ITZ99Z.p_ITZ09C.SetCtlError(ctl)
                Return False
            End If
        Else
            ' Trailing blanks are trimmed, so a text made only of spaces counts as empty.
            If ctl.Text.TrimEnd = String.Empty Then
                ITZ99Z.p_ITZ09C.SetCtlError(ctl)
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' 画面モードの起動
    ''' </summary>
    ''' <param name="intNextGamenMode"></param>
    ''' <remarks></remarks>
    Private Sub LPsubChangeMode(ByVal intNextGamenMode As Integer, Optional ByVal intKinoutMode As Integer = 0)

        ' Error marks from the previous mode are cleared before any mode change. A mode value
        ' other than 0 or 1 only clears the errors and is stored in intGamenMode.
        LPsubReleaseAllError()
        Select Case intNextGamenMode
            Case 0  '初期モード
                'コントロールの制御
                grpDen.Enabled = True
                ' Initial mode leaves only the slip selector group usable and offers new, update
                ' and delete. Commit and home stay off until a slip is opened.
                grpHeader.Enabled = False
                grpDetail.Enabled = False
                tbbHome.Enabled = False
                tbbNew.Enabled = True
                tbbUpdate.Enabled = True
                tbbDelete.Enabled = True
                tbbCommit.Enabled = False
                tbbDenhakkou.Visible = False

                '画面クリア処理
                LPsubSetEvent(False)
                LPsubInitForm()
                LPsubSetEvent(True)
                LPblnSetcboDen()
                cboDen.Focus()
                ' Resetting blnChange means the freshly cleared screen counts as unmodified.
                blnChange = False

            Case 1
                ' Kinou modes 0 and 1 allow editing header and detail. Mode 2 locks all three
                ' groups. Any other value leaves the groups as they were.
                Select Case intKinoutMode
                    Case 0, 1
                        grpDen.Enabled = False
                        grpHeader.Enabled = True
                        grpDetail.Enabled = True

                    Case 2
                        grpDen.Enabled = False
                        grpHeader.Enabled = False
                        grpDetail.Enabled = False

                End Select

                ' In the opened state only home and commit are offered, so the user must leave or
                ' commit before choosing another slip.
                tbbHome.Enabled = True
                tbbNew.Enabled = False
                tbbUpdate.Enabled = False
                tbbDelete.Enabled = False
                tbbCommit.Enabled = True

                cboMise.Focus()
                blnChange = False

        End Select

        '画面モードのセット　
        intGamenMode = intNextGamenMode

    End Sub

    ''' <summary>
    ''' Counts rows of drcDNMTemp that carry at least one of the three codes. LPstrEditSQL turns an
    ''' empty item into the quoted empty literal '', so only rows whose three codes are all empty
    ''' are skipped. For example, 5 rows with 2 fully empty give 3.
    ''' </summary>
    Private Function LPintAvailableRowCount() As Integer

        Dim drTemp As System.Data.DataRow
        Dim i As Integer
        Dim j As Integer

        For j = 0 To drcDNMTemp.Count - 1
            drTemp = drcDNMTemp(j)
            If LPstrEditSQL(drTemp.Item("DNM_JAN_CD"), True, True, "") <> "''" Or _
                LPstrEditSQL(drTemp.Item("DNM_SHO_CD"), True, True, "") <> "''" Or _
                LPstrEditSQL(drTemp.Item("DNM_HSH_CD"), True, True, "") <> "''" Then    '18.02.28
                i += 1
            End If
        Next

        Return i

    End Function

#Region "画面表示内容の配置・変更"

    ''' <summary>
    ''' 画面のクリア処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LPsubInitForm()

        ' ctlType holds a throwaway instance used only for its type. The Is comparison matches the
        ' exact type, so subclasses and controls nested inside child containers are not reset.
        Dim itfTemp As Control
        Dim ctlType As Control

        cboDen.Text = ""
        ctlPictureBox.Visible = False
        lblMode.Text = String.Empty
        lblMode.Visible = False

        ctlType = New ClsITY011

        '共通コントロールの初期化
        For Each itfTemp In grpHeader.Controls
            If itfTemp.GetType Is ctlType.GetType() Then
                ' Within each of the two groups, ClsITY011 text is cleared, ClsITY012 values are
                ' set to 0, and combo selections are removed (-1).
                CType(itfTemp, ClsITY011).Text = String.Empty
            End If
        Next

        '共通コントロールの初期化
        For Each itfTemp In grpDetail.Controls
            If itfTemp.GetType Is ctlType.GetType() Then
                CType(itfTemp, ClsITY011).Text = String.Empty
            End If
        Next

        ctlType = New ClsITY012

        For Each itfTemp In grpHeader.Controls
            If itfTemp.GetType Is ctlType.GetType() Then
                CType(itfTemp, ClsITY012).ValueText = 0
            End If
        Next

        For Each itfTemp In grpDetail.Controls
            If itfTemp.GetType Is ctlType.GetType() Then
                CType(itfTemp, ClsITY012).ValueText = 0
            End If
        Next

        ctlType = New ComboBox

        For Each itfTemp In grpHeader.Controls
            If itfTemp.GetType Is ctlType.GetType() Then
                CType(itfTemp, ComboBox).SelectedIndex = -1
            End If
        Next

        For Each itfTemp In grpDetail.Controls
            If itfTemp.GetType Is ctlType.GetType() Then
                CType(itfTemp, ComboBox).SelectedIndex = -1
            End If
        Next

        ' Both date pickers start on strNowYMD, the same value LPblnCheckDate compares against.
        dtpHattyubi.Text = strNowYMD
        dtpNouhinbi.Text = strNowYMD

        ' Maximum and LargeChange are both set to c_INTMAXDETAIL, so one page step moves a whole
        ' screen of detail rows; the value starts at 1.
        ctlVScrollBar.Maximum = c_INTMAXDETAIL
        ctlVScrollBar.LargeChange = c_INTMAXDETAIL
        ctlVScrollBar.Value = 1


    End Sub

#End Region

#Region "伝票番号チェック処理"
    ''' <summary>
    ''' 画面上の新規モード時の伝票番号チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LPblnCheckDenNo(ByVal intKinouMode As Integer) As Boolean

        ' Returns True only when the slip number is valid for intKinouMode and its data was read
        ' and displayed. Every failure shows a message or leaves LPstrGetAutoNumber to report it,
        ' then returns False.
        Dim strDenNo As String
        Dim strDENFmt As String

        ' A blank entry is allowed here. New mode replaces it with an automatic number, while
        ' modes 1 and 2 pass it on to LPblnReadDB unchanged.
        If cboDen.Text.Trim = String.Empty Then
            strDenNo = String.Empty
        Else
            If IsNumeric(cboDen.Text.Trim) = False Then
                'メッセージを表示
                ITZ99Z.p_ITZ09C.ShowMsgBox(93, "数値を入力して下さい", Me.Text)

                'イベント終了
                Return False
            End If
            ' The number format is looked up in ITMSAI by the current chain and vendor codes, with
            ' single quotes doubled so the values stay inside the SQL literals.
            strDENFmt = ITA099.GetTblVal(ITZ99Z.p_ITZ09D, "ITMSAI", "SAI_DEN_FMT", _
                                                        {"SAI_SYA_CD='" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'", "SAI_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'"})
            If strDENFmt = String.Empty Then
                'メッセージを表示
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "採番マスタが登録されていないため伝票番号のチェックができません", Me.Text)

                'イベント終了
                Return False
            End If
            ' Val drops any non-digit formatting and Format applies the numbering pattern. For
            ' example, a pattern of "000000" turns "42" into "000042", and the normalised text is
            ' written back into the combo.
            strDenNo = Format(Val(cboDen.Text.Trim), strDENFmt)
            cboDen.Text = strDenNo

        End If

        '画面の機能モードのチェック
        Select Case intKinouMode
            Case 0  '新規
                If strDenNo = String.Empty Then
                    ' An empty result from the automatic numbering aborts without a further
                    ' message here. blnAutoNumber records whether the number was generated or
                    ' typed by the user.
                    strDenNo = LPstrGetAutoNumber()
                    If strDenNo = String.Empty Then
                        Return False
                    End If
                    cboDen.Text = strDenNo
                    blnAutoNumber = True

                Else
                    ' A typed number in new mode must not already exist.
                    If LPblnIsExistDenNo(strDenNo) = True Then
                        'メッセージを表示
                        ITZ99Z.p_ITZ09C.ShowMsgBox(92, "入力した伝票番号は既に存在します", Me.Text)

                        'イベント終了
                        Return False
                    End If
                    blnAutoNumber = False
                End If
                ' New mode reads with an empty key and mode 0 rather than the slip number.
                If LPblnReadDB("", 0) = False Then
                    Return False
                Else

                    LPsubSetEvent(False)
                    LPsubDisplay(intKinouMode, True)
                    LPsubSetEvent(True)
                    Return True
                End If

            ' Modes 1 and 2 read the existing slip by its number. Any other mode value leaves the
            ' Select without a Return, so the function yields False.
            Case 1, 2

                If LPblnReadDB(strDenNo, intKinouMode) = False Then
                    Return False
                Else
                    LPsubSetEvent(False)
                    LPsubDisplay(intKinouMode, True)
                    LPsubSetEvent(True)
                    Return True
                End If

        End Select

    End Function

#End Region

#Region "明細データの行数を返す"

#End Region

#End Region

#End Region

End Class
