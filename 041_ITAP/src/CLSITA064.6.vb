' Keeps the header and detail inputs of a Windows Forms entry screen in order: it clears error
' marks, checks and rounds values by settings read per control through LPstrGetFuncInfo, and
' switches the screen between its initial state and its edit state. LPsubChangeMode is the hub. It
' first clears every error mark, then enables groups and toolbar buttons for the requested mode,
' and for the initial mode resets all inputs through LPsubInitForm between calls to LPsubSetEvent.
' The check and rounding functions share one pattern: they read a numeric setting by key, fall
' back to a caller-given default when it reads as 0, and then branch with Select Case. Failed
' checks mark the control through p_ITZ09C.SetCtlError, and each control's Tag is read by
' LPblnCheckInput as its required-input flag, which the release routines put back.
Option Strict Off
Option Explicit On

Imports ITAP.ClsITA099
Imports ITZP.ClsITZ99Z
Imports ITZP.ClsITZ09C
Imports ITOP.ClsITO02C
Imports ITOP.ClsITO07F
Imports ITEP.CLSITE005
Imports ITBP.ClsITB01Z
Imports ITYP

Partial Public Class CLSITA064
    Inherits System.Windows.Forms.Form

#Region "定数宣言 & 変数定義"

#End Region

#Region "コントロール"

#End Region

#Region "Function & Sub Procedure"

    '********************************************************************************
    '　機能：エラー項目を解除
    '　戻値：なし
    '　備考：
    '********************************************************************************
    Private Sub LPsubReleaseHeaderError()

        ' Holds the Tag of each of the 19 header controls, indexes 0 to 18. The index a control is
        ' saved under must match the one it is restored from, even though the release calls below
        ' run in a different order.
        Dim strTagList(18) As String

        '各コントロールのタグプロパティにセットされているエラーレベルを一時格納
        strTagList(0) = cboMise.Tag
        strTagList(1) = cboDenKbn.Tag
        strTagList(2) = cboBunCD.Tag
        strTagList(3) = cboBin.Tag
        strTagList(4) = dtpNouhinbi.Tag
        strTagList(5) = dtpHattyubi.Tag
        strTagList(6) = cboGroup.Tag
        strTagList(7) = cboBusiten.Tag
        strTagList(8) = txtFree1.Tag
        strTagList(9) = txtFree2.Tag
        strTagList(10) = txtFree3.Tag
        strTagList(11) = txtFree4.Tag
        strTagList(12) = cboFree5.Tag
        strTagList(13) = cboFree6.Tag
        strTagList(14) = cboFree1.Tag
        strTagList(15) = cboFree3.Tag
        strTagList(16) = txtFree5.Tag
        strTagList(17) = txtFree6.Tag
        strTagList(18) = txtFree7.Tag

        'エラーの解除
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboMise)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboDenKbn)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboBunCD)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboBin)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(dtpNouhinbi)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(dtpHattyubi)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboGroup)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboBusiten)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtFree1)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtFree2)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtFree3)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtFree4)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtFree5)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtFree6)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(txtFree7)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboFree5)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboFree6)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboFree1)
        ITZ99Z.p_ITZ09C.ReleaseCtlError(cboFree3)

        '一時格納したエラーレベルを戻す
        cboMise.Tag = strTagList(0)
        cboDenKbn.Tag = strTagList(1)
        cboBunCD.Tag = strTagList(2)
        cboBin.Tag = strTagList(3)
        dtpNouhinbi.Tag = strTagList(4)
        dtpHattyubi.Tag = strTagList(5)
        cboGroup.Tag = strTagList(6)
        cboBusiten.Tag = strTagList(7)
        txtFree1.Tag = strTagList(8)
        txtFree2.Tag = strTagList(9)
        txtFree3.Tag = strTagList(10)
        txtFree4.Tag = strTagList(11)
        cboFree5.Tag = strTagList(12)
        cboFree6.Tag = strTagList(13)
        cboFree1.Tag = strTagList(14)
        cboFree3.Tag = strTagList(15)
        txtFree5.Tag = strTagList(16)
        txtFree6.Tag = strTagList(17)
        txtFree7.Tag = strTagList(18)

    End Sub


    '********************************************************************************
    '　機能：エラー項目を解除
    '　戻値：なし
    '　備考：
    '********************************************************************************
    Private Sub LPsubReleaseDetailError(ByVal intIndex As Integer)

        ' Controls of detail row intIndex are found by name plus the row number, so for intIndex 3
        ' the first one is txtFreeA3. The 13 slots, 0 to 12, follow the same save, release and
        ' restore pattern as the header routine.
        Dim strTagList(12) As String

        '各コントロールのタグプロパティにセットされているエラーレベルを一時格納
        strTagList(0) = clcDetail.Item("txtFreeA" & intIndex.ToString).Tag
        strTagList(1) = clcDetail.Item("txtFreeB" & intIndex.ToString).Tag
        strTagList(2) = clcDetail.Item("txtFreeC" & intIndex.ToString).Tag
        strTagList(3) = clcDetail.Item("txtFreeD" & intIndex.ToString).Tag
        strTagList(4) = clcDetail.Item("txtFreeE" & intIndex.ToString).Tag
        strTagList(5) = clcDetail.Item("numFreeF" & intIndex.ToString).Tag
        strTagList(6) = clcDetail.Item("numFreeG" & intIndex.ToString).Tag
        strTagList(7) = clcDetail.Item("numSuryo" & intIndex.ToString).Tag
        strTagList(8) = clcDetail.Item("numTanisu" & intIndex.ToString).Tag
        strTagList(9) = clcDetail.Item("numGentan" & intIndex.ToString).Tag
        strTagList(10) = clcDetail.Item("numBaitan" & intIndex.ToString).Tag
        strTagList(11) = clcDetail.Item("numGenkin" & intIndex.ToString).Tag
        strTagList(12) = clcDetail.Item("numBaikin" & intIndex.ToString).Tag

        'エラーの解除
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("txtFreeA" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("txtFreeB" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("txtFreeC" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("txtFreeD" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("txtFreeE" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numFreeF" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numFreeG" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numSuryo" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numTanisu" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numGentan" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numBaitan" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numGenkin" & intIndex.ToString))
        ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail.Item("numBaikin" & intIndex.ToString))

        '一時格納したエラーレベルを戻す

        clcDetail.Item("txtFreeA" & intIndex.ToString).Tag = strTagList(0)
        clcDetail.Item("txtFreeB" & intIndex.ToString).Tag = strTagList(1)
        clcDetail.Item("txtFreeC" & intIndex.ToString).Tag = strTagList(2)
        clcDetail.Item("txtFreeD" & intIndex.ToString).Tag = strTagList(3)
        clcDetail.Item("txtFreeE" & intIndex.ToString).Tag = strTagList(4)
        clcDetail.Item("numFreeF" & intIndex.ToString).Tag = strTagList(5)
        clcDetail.Item("numFreeG" & intIndex.ToString).Tag = strTagList(6)
        clcDetail.Item("numSuryo" & intIndex.ToString).Tag = strTagList(7)
        clcDetail.Item("numTanisu" & intIndex.ToString).Tag = strTagList(8)
        clcDetail.Item("numGentan" & intIndex.ToString).Tag = strTagList(9)
        clcDetail.Item("numBaitan" & intIndex.ToString).Tag = strTagList(10)
        clcDetail.Item("numGenkin" & intIndex.ToString).Tag = strTagList(11)
        clcDetail.Item("numBaikin" & intIndex.ToString).Tag = strTagList(12)

    End Sub

    '********************************************************************************
    '　機能：関数情報テーブルで定義された計算方法で四捨五入を行う
    '　戻値：なし
    '　備考：
    '********************************************************************************
    Private Function LPdecOpeRound(ByVal strName As String, ByVal decPara As Decimal, ByVal intDec As Integer, ByVal intDefault As Integer) As Decimal

        ' The initial 1 is overwritten at once. Val turns an empty or non-numeric ROUNDOPERATION
        ' setting into 0, and 0 selects intDefault instead.
        Dim intCalc As Integer = 1
        intCalc = Val(LPstrGetFuncInfo(strName, "ROUNDOPERATION"))
        If intCalc = 0 Then
            intCalc = intDefault
        End If
        ' Modes 1 to 3 round decPara to intDec places down, to nearest and up. Mode 10 drops the
        ' fraction with Fix and ignores intDec, so 12.7 gives 12 and -12.7 gives -12. Any other
        ' value, including an unlisted default, falls back to rounding down.
        Select Case intCalc
            Case 1  '行う（切り捨て）
                LPdecOpeRound = ITA099.RoundDown(decPara, intDec)
            Case 2  '行う（四捨五入）
                LPdecOpeRound = ITA099.Round(decPara, intDec)
            Case 3  '行う（切り上げ）
                LPdecOpeRound = ITA099.RoundUp(decPara, intDec)
            Case 10 '行わない
                LPdecOpeRound = Fix(decPara)
            Case Else
                LPdecOpeRound = ITA099.RoundDown(decPara, intDec)
        End Select

    End Function

    '********************************************************************************
    '　機能：関数情報テーブルで定義された入力チェック方法で入力チェックを行う
    '　戻値：なし
    '　備考：
    '********************************************************************************
    Private Function LPblnCheckRound(ByVal strName As String, ByRef num As ClsITY012, ByVal intDefault As Integer) As Boolean

        ' ROUNDCHECK is resolved like ROUNDOPERATION: a setting that reads as 0 is replaced by
        ' intDefault.
        Dim intCalc As Integer = 1
        intCalc = Val(LPstrGetFuncInfo(strName, "ROUNDCHECK"))
        If intCalc = 0 Then
            intCalc = intDefault
        End If
        ' Only mode 2 can fail. A value with a fractional part marks num in error and returns
        ' False, so 5 passes and 5.5 fails. Mode 1 and every other value accept any input.
        Select Case intCalc
            Case 1
            Case 2
                If ITA099.IsExistDecimal(num.ValueText) = True Then
                    ITZ99Z.p_ITZ09C.SetCtlError(num)
                    LPblnCheckRound = False
                    Exit Function
                End If
            Case Else
        End Select
        LPblnCheckRound = True

    End Function

    '********************************************************************************
    '　機能：関数情報テーブルで定義された入力チェック方法で入力チェックを行う
    '　戻値：なし
    '　備考：
    '********************************************************************************
    Private Function LPblnCheckDate(ByVal strName As String, ByRef dtp As DateTimePicker, ByVal intDefault As Integer) As Boolean

        ' DATECHECK uses the same fallback: a missing setting or one that reads as 0 takes
        ' intDefault.
        Dim intCalc As Integer = Val(LPstrGetFuncInfo(strName, "DATECHECK"))
        If intCalc = 0 Then intCalc = intDefault

        ' Dates are compared as fixed-width yyyyMMdd or yyyyMM strings, where text order equals
        ' date order. Mode 2 rejects any day before strNowYMD, while mode 3 rejects only an
        ' earlier month. So an earlier day of the current month fails mode 2 but passes mode 3,
        ' and mode 1 or any other value accepts every date.
        Select Case intCalc
            Case 2  '20080905 ADD START
                If Format(CDate(dtp.Text), "yyyyMMdd") < Format(CDate(strNowYMD), "yyyyMMdd") Then
                    ITZ99Z.p_ITZ09C.SetCtlError(dtp)
                    LPblnCheckDate = False
                    Exit Function
                End If
            Case 3
                If Format(CDate(dtp.Text), "yyyyMM") < Format(CDate(strNowYMD), "yyyyMM") Then
                    ITZ99Z.p_ITZ09C.SetCtlError(dtp)
                    LPblnCheckDate = False
                    Exit Function
                End If
                '20080905 ADD END
            Case Else   '1
        End Select

        LPblnCheckDate = True   'チェックOK

    End Function

    '********************************************************************************
    '　機能：コントロールの入力チェックを行う
    '　戻値：True  = エラー無し
    '　　　　False = エラー有り
    '　備考：
    '********************************************************************************
    Private Function LPblnCheckInput(ByRef ctl As System.Windows.Forms.Control, ByVal blnNumber As Boolean, ByVal blnDefault As Boolean) As Boolean

        ' Tag decides whether input is required. An empty Tag falls back to blnDefault, otherwise
        ' CBool(Tag) is used, so a Tag of False or 0 skips the check entirely.
        If ctl.Tag = String.Empty Then
            If blnDefault = False Then
                LPblnCheckInput = True  'チェックOK
                Exit Function
            End If
        Else
            If CBool(ctl.Tag) = False Then
                LPblnCheckInput = True  'チェックOK
                Exit Function
            End If
        End If

        ' For a required control, a numeric ClsITY012 fails when its value is 0, so zero cannot be
        ' entered in a required number field. Any other control fails when its text is empty after
        ' trailing whitespace is trimmed, so text made only of spaces counts as empty. A failure
        ' marks the control through SetCtlError.
        If blnNumber = True Then
            If CType(ctl, ClsITY012).ValueText = 0 Then
                ITZ99Z.p_ITZ09C.SetCtlError(ctl)
                LPblnCheckInput = False
                Exit Function
            End If
        Else
            If ctl.Text.TrimEnd = String.Empty Then
                ITZ99Z.p_ITZ09C.SetCtlError(ctl)
                LPblnCheckInput = False
                Exit Function
            End If
        End If

        LPblnCheckInput = True  'チェックOK

    End Function

    '********************************************************************************
    '　機能：モード変更時の処理
    '　戻値：なし
    '　備考：
    '********************************************************************************
    Private Sub LPsubChangeMode(ByVal intNextGamenMode As Integer, Optional ByVal intKinoutMode As Integer = 0)

        ' Errors are cleared before the new mode is laid out, so no mark from the mode being left
        ' survives the switch.
        LPsubReleaseAllError()

        'モード毎にコントロールのセットを行う
        Select Case intNextGamenMode
            ' In the initial mode only the selector group is usable, and of the toolbar buttons
            ' only new, update and delete are enabled.
            Case 0      '初期画面
                grpDen.Enabled = True
                Me.grpHeader.Enabled = False
                Me.grpDetail.Enabled = False
                tbbHome.Enabled = False
                tbbNew.Enabled = True
                tbbUpdate.Enabled = True
                tbbDelete.Enabled = True
                tbbCommit.Enabled = False
                ' 2007.12.19 INSERT START
                tbbDenhakkou.Enabled = False
                ' When p_intChainMod is 3, tbbDenhakkou is hidden rather than just disabled.
                If ITZ99Z.p_intChainMod = 3 Then
                    tbbDenhakkou.Visible = False
                Else
                    tbbDenhakkou.Enabled = False
                End If
                ' 2007.12.19 INSERT END
                Call LPsubSetEvent(False)
                Call LPsubInitForm()
                Call LPsubSetEvent(True)
                Call LPblnSetcboDen()
                cboDen.Focus()
                blnChange = False
            Case 1      '削除、新規、更新画面
                ' intKinoutMode 0 or 1 opens the header and detail groups for input. A value of 2
                ' leaves every group disabled, so only the toolbar stays usable.
                Select Case intKinoutMode
                    Case 0, 1
                        grpDen.Enabled = False
                        Me.grpHeader.Enabled = True
                        Me.grpDetail.Enabled = True
                    Case 2
                        grpDen.Enabled = False
                        Me.grpHeader.Enabled = False
                        Me.grpDetail.Enabled = False
                End Select
                tbbHome.Enabled = True
                tbbNew.Enabled = False
                tbbUpdate.Enabled = False
                tbbDelete.Enabled = False
                tbbCommit.Enabled = True
                ' 2007.12.19 UPDATE START
                If ITZ99Z.p_intChainMod = 3 Then
                    If intKinouMode = 1 Then
                        tbbDenhakkou.Visible = False
                    Else
                        tbbDenhakkou.Visible = False
                    End If
                Else
                    If intKinouMode = 1 Then
                        tbbDenhakkou.Enabled = True
                    Else
                        tbbDenhakkou.Enabled = False
                    End If
                End If

                ' 2007.12.19 UPDATE END
                Call LPsubBunCDEnabled()
                cboMise.Focus()
                blnChange = False
        End Select

        ' intGamenMode is updated last, so every call made above still sees the mode being left.
        intGamenMode = intNextGamenMode

    End Sub

    '********************************************************************************
    '　機能：分類コードは、新規以外ではEnableをFALSEにする
    '　戻値：なし
    '　備考：0:初期 1:削除 2:更新 3:新規
    '********************************************************************************
    Private Function LPsubBunCDEnabled()

        Dim strSQL As String

        ' cboBunCD is touched only when intBunruiCheck is 2; otherwise its current Enabled state
        ' is kept. Once any detail row carries a code the combo is locked. With no such rows the
        ' ENABLED setting decides, and an empty setting means enabled.
        If intBunruiCheck = 2 Then  '新規以外
            If LPintAvailableRowCount() > 0 Then
                cboBunCD.Enabled = False
            Else
                strSQL = LPstrGetFuncInfo(cboBunCD.Name, "ENABLED")
                If strSQL = String.Empty Then
                    cboBunCD.Enabled = True
                Else
                    cboBunCD.Enabled = CBool(strSQL)
                End If
            End If
        End If

    End Function

    '********************************************************************************
    '　機能：明細行の内、操作可能行数を返す
    '　戻値：int = 行数
    '　備考：
    '********************************************************************************
    Private Function LPintAvailableRowCount() As Integer

        Dim drcRow As DataRow
        Dim i As Integer

        ' A row counts when at least one of its JAN, SHO or HSH codes, passed through
        ' LPstrEditSQL, yields something other than ''. A row with only DNM_SHO_CD filled counts
        ' once, and a row with all three filled still counts once.
        LPintAvailableRowCount = 0

        For i = 0 To drcDNMTemp.Count - 1
            drcRow = drcDNMTemp.Item(i)
            If (LPstrEditSQL(drcRow.Item("DNM_JAN_CD"), True, True, "") <> "''") _
            Or (LPstrEditSQL(drcRow.Item("DNM_SHO_CD"), True, True, "") <> "''") _
            Or (LPstrEditSQL(drcRow.Item("DNM_HSH_CD"), True, True, "") <> "''") Then
                LPintAvailableRowCount = LPintAvailableRowCount + 1
            End If
        Next

    End Function

    '********************************************************************************
    '　機能：初期画面表示時に値を初期化する
    '　戻値：なし
    '　備考：
    '********************************************************************************
    Private Sub LPsubInitForm()

        Dim i As System.Windows.Forms.Control

        'コントロールの初期化
        cboDen.Text = ""
        ctlPictureBox.Visible = False
        lblMode.Text = String.Empty
        lblMode.Visible = False

        'クリア
        Dim ctlType As System.Windows.Forms.Control = New ClsITY011()
        For Each i In grpHeader.Controls
            If i.GetType Is ctlType.GetType Then
                CType(i, ClsITY011).Text = String.Empty
            End If
        Next

        For Each i In grpDetail.Controls
            If i.GetType Is ctlType.GetType Then
                CType(i, ClsITY011).Text = String.Empty
            End If
        Next

        ctlType = New ClsITY012()
        For Each i In grpHeader.Controls
            If i.GetType Is ctlType.GetType Then
                CType(i, ClsITY012).ValueText = 0
            End If
        Next

        For Each i In grpDetail.Controls
            If i.GetType Is ctlType.GetType Then
                CType(i, ClsITY012).ValueText = 0
            End If
        Next

        ' Combos are cleared by SelectedIndex -1. Detail combos also have Text emptied explicitly,
        ' while header combos rely on SelectedIndex -1 alone.
        ctlType = New System.Windows.Forms.ComboBox()
        For Each i In grpHeader.Controls
            If i.GetType Is ctlType.GetType Then
                CType(i, System.Windows.Forms.ComboBox).SelectedIndex = -1
            End If
        Next

        For Each i In grpDetail.Controls
            If i.GetType Is ctlType.GetType Then
                CType(i, System.Windows.Forms.ComboBox).SelectedIndex = -1
                CType(i, System.Windows.Forms.ComboBox).Text = String.Empty
            End If
        Next

        ' The three dates start at strNowYMD, the same value LPblnCheckDate uses as its reference.
        dtpHattyubi.Text = strNowYMD
        dtpNouhinbi.Text = strNowYMD
        dtpSyukkabi.Text = strNowYMD

        ' With Maximum equal to LargeChange, the highest value a user can scroll to is Maximum -
        ' LargeChange + 1 = 1. The bar therefore rests at its top until Maximum grows.
        ctlVScrollBar.Maximum = c_INTMAXDETAIL
        ctlVScrollBar.LargeChange = c_INTMAXDETAIL
        ctlVScrollBar.Value = 1

    End Sub

#End Region

End Class
