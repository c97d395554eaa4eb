' Drives a data-entry form's detail area, which shows at most four item rows at a time, each with
' six shop cells, using controls looked up by name in clcDetail as prefix, then column, then row
' (e.g. txtMiseCD32 is column 3 of row 2). LPsubChangeMode switches between the criteria screen
' (mode 0) and the detail screen (mode 1). Around LPsubInitForm or LPsubDisplay it detaches the
' event handlers and then reattaches them, so that filling controls from code does not fire the
' recalculation handlers. LPsubDisplay copies entries of lstMap into the visible rows, and on
' first display it also totals drcDenTemp. The remaining functions read per-control settings from
' the module configuration table to choose rounding and input checks, and mark failing controls as
' errors.
Option Strict Off
Option Explicit On

Imports ITZP

Partial Public Class ClsITA023
    Inherits System.Windows.Forms.Form

    '==========================================================================================
    '   クラス変数宣言
    '==========================================================================================

    'MultiLine

    '==========================================================================================
    '   コントロールの表示制御
    '==========================================================================================
    Private Sub LPsubDisplay(ByVal blnInit As Boolean)
        Dim drwDetail As DataRow
        Dim decTeiSu As Decimal
        Dim decTeiGnk As Decimal
        Dim decTeiBik As Decimal
        Dim intMax As Integer
        Dim intCnt As Integer
        Dim intCnt2 As Integer
        ' Becomes True when any row in drcDenTemp has a shipping date, which triggers a single
        ' warning after the totals are shown.
        Dim blnSyuhaki As Boolean = False

        ' On first display the scroll range is set to the number of lstMap entries and the view
        ' returns to the top. Setting Value to 1 needs a Maximum of at least 1, so this path
        ' expects at least one entry.
        If blnInit = True Then
            ctlVScrollBar.Maximum = lstMap.GetLength(0)
            ctlVScrollBar.Value = 1
            intStartRow = 1
        End If

        '画面表示部
        If lstMap.GetLength(0) > 4 Then
            ' Only four rows fit on screen; shorter lists fill just as many rows as they have.
            intMax = 4
        Else
            intMax = lstMap.GetLength(0)
        End If
        ' Display row intCnt shows lstMap entry intStartRow - 1 + intCnt - 1. For example, with
        ' intStartRow 3, row 2 shows entry index 3, the fourth entry. intStartRow + 3 must stay
        ' within lstMap for a full page.
        For intCnt = 1 To intMax

            CType(clcDetail("txtKKK" & intCnt.ToString), ITYP.ClsITY011).Text = CType(lstMap(intCnt - 1 + (intStartRow - 1))("Hinban"), String)
            CType(clcDetail("txtShoNM" & intCnt.ToString), ITYP.ClsITY011).Text = CType(lstMap(intCnt - 1 + (intStartRow - 1))("Comment"), String)

            ' Each lstMap entry holds up to six DataRows under the keys "1" to "6", one per shop
            ' column. A missing key or Nothing means that column is empty.
            For intCnt2 = 1 To 6
                drwDetail = CType(lstMap(intCnt - 1 + (intStartRow - 1))(intCnt2.ToString), DataRow)
                If Not IsNothing(drwDetail) Then
                    CType(clcDetail("txtMiseCD" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY011).Text = drwDetail("DNM_MSE_CD")
                    CType(clcDetail("txtMiseNM" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY011).Text = drwDetail("DNH_MSE_NM")
                    CType(clcDetail("numIrisu" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).ValueText = drwDetail("DNM_IRISU")
                    CType(clcDetail("numTanisu" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).ValueText = drwDetail("DNM_HTN_SU")
                    CType(clcDetail("numSuryoBF" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).ValueText = drwDetail("DNM_TEI_SU")
                    CType(clcDetail("numSuryoAF" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).ValueText = drwDetail("DNM_SU")
                    ' Val turns the price and amount columns into numbers before display. The
                    ' quantity columns above are passed as they are.
                    CType(clcDetail("numGentan" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).ValueText = Val(drwDetail("DNM_GEN_TAN"))
                    CType(clcDetail("numBaitan" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).ValueText = Val(drwDetail("DNM_BAI_TAN"))
                    CType(clcDetail("numGenkin" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).ValueText = Val(drwDetail("DNM_GEN_GAK"))
                    CType(clcDetail("numBaikin" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).ValueText = Val(drwDetail("DNM_BAI_GAK"))

                    ' The shipped marker is shown only when DNH_SHK_DT has a value. A DBNull date
                    ' hides it.
                    If IsDBNull(drwDetail("DNH_SHK_DT")) Then
                        CType(clcDetail("ctlSyukkazumi" & intCnt2.ToString & intCnt.ToString), System.Windows.Forms.PictureBox).Visible = False
                    Else
                        CType(clcDetail("ctlSyukkazumi" & intCnt2.ToString & intCnt.ToString), System.Windows.Forms.PictureBox).Visible = True
                    End If



                    ' Filled cells are made visible again, because an earlier page or
                    ' LPsubInitForm may have hidden them.
                    CType(clcDetail("txtMiseCD" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY011).Visible = True
                    CType(clcDetail("txtMiseNM" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY011).Visible = True
                    CType(clcDetail("numSuryoBF" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).Visible = True
                    CType(clcDetail("numSuryoAF" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).Visible = True
                Else
                    ' Empty cells are reset to blank or zero, so values from the previously shown
                    ' entry do not stay when scrolling. Only shop code, shop name and both
                    ' quantities are hidden. The other fields keep their current visibility.
                    CType(clcDetail("txtMiseCD" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY011).Text = ""
                    CType(clcDetail("txtMiseNM" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY011).Text = ""
                    CType(clcDetail("numIrisu" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).ValueText = 0
                    CType(clcDetail("numTanisu" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).ValueText = 0
                    CType(clcDetail("numSuryoBF" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).ValueText = 0
                    CType(clcDetail("numSuryoAF" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).ValueText = 0
                    CType(clcDetail("numGentan" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).ValueText = 0
                    CType(clcDetail("numBaitan" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).ValueText = 0
                    CType(clcDetail("numGenkin" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).ValueText = 0
                    CType(clcDetail("numBaikin" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).ValueText = 0
                    CType(clcDetail("ctlSyukkazumi" & intCnt2.ToString & intCnt.ToString), System.Windows.Forms.PictureBox).Visible = False


                    CType(clcDetail("txtMiseCD" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY011).Visible = False
                    CType(clcDetail("txtMiseNM" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY011).Visible = False
                    CType(clcDetail("numSuryoBF" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).Visible = False
                    CType(clcDetail("numSuryoAF" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).Visible = False
                End If
            Next

            ' Called once per display row, after all six cells of that row hold their new values,
            ' with the row number as text.
            Call LPsubSumSub(intCnt.ToString)

        Next

        ' The rest runs only on first display: it hides the unused rows and computes the totals
        ' over all records rather than over the visible page.
        If blnInit = True Then
            'デフォルト表示部
            For intCnt = intMax + 1 To 4
                ' Rows past intMax have no entry in lstMap. For example, two entries hide rows 3
                ' and 4 completely.
                CType(clcDetail("txtKKK" & intCnt.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail("txtShoNM" & intCnt.ToString), ITYP.ClsITY011).Visible = False
                CType(clcDetail("numSubTotal" & intCnt.ToString), ITYP.ClsITY012).Visible = False
                For intCnt2 = 1 To 6
                    CType(clcDetail("txtMiseCD" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY011).Visible = False
                    CType(clcDetail("txtMiseNM" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY011).Visible = False
                    CType(clcDetail("numSuryoBF" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).Visible = False
                    CType(clcDetail("numSuryoAF" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).Visible = False
                Next
            Next
            '数量合計部
            For intCnt = 1 To drcDenTemp.Count
                ' drcDenTemp is indexed from zero, so loop counter n reads item n - 1.
                drwDetail = drcDenTemp.Item(intCnt - 1)
                ' The totals add up the planned quantity, cost and selling amounts, not the edited
                ' quantity DNM_SU. A DBNull in these columns would make the addition fail.
                decTeiSu += drwDetail("DNM_TEI_SU")
                decTeiGnk += drwDetail("DNM_TEI_GNK")
                decTeiBik += drwDetail("DNM_TEI_BIK")

                If IsDBNull(drwDetail("DNH_SHK_DT")) = False Then
                    blnSyuhaki = True
                End If

            Next
            ' The row count is the number of records in drcDenTemp, which can differ from the
            ' number of lstMap entries.
            numRows.ValueText = drcDenTemp.Count
            numSuryoSum.ValueText = decTeiSu
            numGenkinSum.ValueText = decTeiGnk
            numBaikinSum.ValueText = decTeiBik
            ' LPsubSum is called after the three totals are written, so it sees the new values.
            Call LPsubSum()

            ' The warning appears at most once, however many records already have a shipping date.
            If blnSyuhaki = True Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(93, "出荷確定済の伝票が含まれています。", Me.Text)
            End If

        End If

    End Sub

    '==========================================================================================
    '   画面ﾓｰﾄﾞに応じた可視・入力制御
    '==========================================================================================
    Private Sub LPsubChangeMode(ByVal intNextGamenMode As Integer, Optional ByVal intKinoutMode As Integer = 0)
        '全ｴﾗｰｸﾘｱ
        Call LPsubReleaseAllError()

        ' Only modes 0 and 1 change the controls. Any other value clears errors and records the
        ' mode without changing the screen.
        Select Case intNextGamenMode
            ' Mode 0 is the criteria screen: only the search conditions and the list button are
            ' usable, and the detail is cleared.
            Case 0
                grpCriteria.Enabled = True
                grpAssist.Enabled = False
                grpDetail.Enabled = False

                tbbHome.Enabled = False
                tbbItiran.Enabled = True
                tbbCommit.Enabled = False

                ' Handlers are removed before initialisation, so that zeroing the numeric fields
                ' does not run numCalc_TextChanged or numDetail_TextChanged. They must be added
                ' back afterwards, or later edits would not be processed.
                Call LPsubSetEvent(False)
                '内部変数・コントロールの初期化
                Call LPsubInitForm()
                Call LPsubSetEvent(True)

                '入力欄へフォーカス
                cboNouhin.Focus()

                ' Resetting blnChange after the programmatic changes means nothing counts as
                ' edited yet.
                blnChange = False

            ' Mode 1 is the detail screen: the criteria are locked and the home and commit buttons
            ' become usable.
            Case 1
                grpCriteria.Enabled = False
                grpAssist.Enabled = True
                grpDetail.Enabled = True

                tbbHome.Enabled = True
                tbbItiran.Enabled = False
                tbbCommit.Enabled = True

                Call LPsubSetEvent(False)
                ' LPsubDisplay(True) resets the scroll position and computes the totals. It runs
                ' with handlers detached, for the same reason as in mode 0.
                Call LPsubDisplay(True)
                Call LPsubSetEvent(True)

                ' Focus goes to the edited quantity of column 1, row 1.
                numSuryoAF11.Focus()

                blnChange = False

        End Select

        ' The mode is stored only after the switch, so code run during the switch still sees the
        ' previous intGamenMode.
        intGamenMode = intNextGamenMode

    End Sub

    '==========================================================================================
    '   内部変数・コントロール初期化処理
    '   処 理 説 明 ： 内部変数及び、コントロールの初期化を行う
    '   補     足 ：
    '==========================================================================================
    Private Sub LPsubInitForm()
        Dim ctlControl As Control
        Dim objCheck As Control
        Dim intCnt As Integer
        Dim intCnt2 As Integer

        'Dimension
        For intCnt = 2 To 6
            ' Row 1 columns 2 to 6 copy the visibility of the column 1 controls (suffix 11),
            ' undoing any hiding done by LPsubDisplay. numGentan and numBaitan are not included.
            CType(clcDetail("txtMiseCD" & intCnt.ToString & "1"), ITYP.ClsITY011).Visible = CType(clcDetail("txtMiseCD11"), ITYP.ClsITY011).Visible
            CType(clcDetail("txtMiseNM" & intCnt.ToString & "1"), ITYP.ClsITY011).Visible = CType(clcDetail("txtMiseNM11"), ITYP.ClsITY011).Visible
            CType(clcDetail("numIrisu" & intCnt.ToString & "1"), ITYP.ClsITY012).Visible = CType(clcDetail("numIrisu11"), ITYP.ClsITY012).Visible
            CType(clcDetail("numTanisu" & intCnt.ToString & "1"), ITYP.ClsITY012).Visible = CType(clcDetail("numTanisu11"), ITYP.ClsITY012).Visible
            CType(clcDetail("numSuryoBF" & intCnt.ToString & "1"), ITYP.ClsITY012).Visible = CType(clcDetail("numSuryoBF11"), ITYP.ClsITY012).Visible
            CType(clcDetail("numSuryoAF" & intCnt.ToString & "1"), ITYP.ClsITY012).Visible = CType(clcDetail("numSuryoAF11"), ITYP.ClsITY012).Visible
            CType(clcDetail("numGenkin" & intCnt.ToString & "1"), ITYP.ClsITY012).Visible = CType(clcDetail("numGenkin11"), ITYP.ClsITY012).Visible
            CType(clcDetail("numBaikin" & intCnt.ToString & "1"), ITYP.ClsITY012).Visible = CType(clcDetail("numBaikin11"), ITYP.ClsITY012).Visible
        Next
        ' Rows 2 to 4 copy the same row 1 template, including column 1. This brings back rows that
        ' were hidden because the last list was short.
        For intCnt = 2 To 4

            CType(clcDetail("txtKKK" & intCnt.ToString), ITYP.ClsITY011).Visible = CType(clcDetail("txtKKK1"), ITYP.ClsITY011).Visible
            CType(clcDetail("txtShoNM" & intCnt.ToString), ITYP.ClsITY011).Visible = CType(clcDetail("txtShoNM1"), ITYP.ClsITY011).Visible
            CType(clcDetail("numSubTotal" & intCnt.ToString), ITYP.ClsITY012).Visible = CType(clcDetail("numSubTotal1"), ITYP.ClsITY012).Visible

            For intCnt2 = 1 To 6
                CType(clcDetail("txtMiseCD" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY011).Visible = CType(clcDetail("txtMiseCD11"), ITYP.ClsITY011).Visible
                CType(clcDetail("txtMiseNM" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY011).Visible = CType(clcDetail("txtMiseNM11"), ITYP.ClsITY011).Visible
                CType(clcDetail("numIrisu" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).Visible = CType(clcDetail("numIrisu11"), ITYP.ClsITY012).Visible
                CType(clcDetail("numTanisu" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).Visible = CType(clcDetail("numTanisu11"), ITYP.ClsITY012).Visible
                CType(clcDetail("numSuryoBF" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).Visible = CType(clcDetail("numSuryoBF11"), ITYP.ClsITY012).Visible
                CType(clcDetail("numSuryoAF" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).Visible = CType(clcDetail("numSuryoAF11"), ITYP.ClsITY012).Visible
                CType(clcDetail("numGenkin" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).Visible = CType(clcDetail("numGenkin11"), ITYP.ClsITY012).Visible
                CType(clcDetail("numBaikin" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).Visible = CType(clcDetail("numBaikin11"), ITYP.ClsITY012).Visible
            Next
        Next
        'GrioupBox内のコントロールの初期化
        objCheck = New ITYP.ClsITY011
        For Each ctlControl In grpDetail.Controls
            ' The exact type is compared, so controls of a derived type are not matched. Only
            ' direct children of grpDetail are visited.
            If ctlControl.GetType Is objCheck.GetType Then
                CType(ctlControl, ITYP.ClsITY011).Text = String.Empty
            End If
        Next
        ' Numeric fields are zeroed in both the detail and the assist group. The assist group is
        ' included only for this type.
        objCheck = New ITYP.ClsITY012
        For Each ctlControl In grpDetail.Controls
            If ctlControl.GetType Is objCheck.GetType Then
                CType(ctlControl, ITYP.ClsITY012).ValueText = 0
            End If
        Next
        For Each ctlControl In grpAssist.Controls
            If ctlControl.GetType Is objCheck.GetType Then
                CType(ctlControl, ITYP.ClsITY012).ValueText = 0
            End If
        Next
        ' The ComboBox and DateTimePicker instances are created only to take their types for
        ' comparison.
        objCheck = New System.Windows.Forms.ComboBox
        For Each ctlControl In grpDetail.Controls
            If ctlControl.GetType Is objCheck.GetType Then
                CType(ctlControl, System.Windows.Forms.ComboBox).SelectedIndex = -1
            End If
        Next
        objCheck = New System.Windows.Forms.DateTimePicker
        For Each ctlControl In grpDetail.Controls
            If ctlControl.GetType Is objCheck.GetType Then
                CType(ctlControl, System.Windows.Forms.DateTimePicker).Value = Date.Today
            End If
        Next

        ' Hides every shipped marker that sits directly in grpDetail.
        objCheck = New System.Windows.Forms.PictureBox
        For Each ctlControl In grpDetail.Controls
            If ctlControl.GetType Is objCheck.GetType Then
                CType(ctlControl, System.Windows.Forms.PictureBox).Visible = False
            End If
        Next

        ' With Maximum 4 and LargeChange 4, the highest value a user can scroll to is Maximum -
        ' LargeChange + 1 = 1, so the bar cannot move until LPsubDisplay(True) sets Maximum to the
        ' lstMap count. With 10 entries, it then reaches 7, which shows entries 7 to 10.
        ctlVScrollBar.Maximum = 4
        ctlVScrollBar.LargeChange = 4
        ctlVScrollBar.Value = 1

    End Sub

    '==========================================================================================
    '   全エラーリリース処理
    '   処 理 説 明 ： 全てのエラーを解除する。
    '   補     足 ：
    '==========================================================================================
    Private Sub LPsubReleaseAllError()
        Dim intCnt As Integer
        Dim intCnt2 As Integer
        ' Holds the Tag values of the four controls in one cell while its error is released.
        ' LPblnCheckInput reads Tag as the check flag, so restoring it keeps that setting whatever
        ' ReleaseCtlError does to Tag.
        Dim vntFuncName() As String = New String(3) {}


        ' This loop runs the row outside and the column inside, the opposite of LPsubDisplay. It
        ' covers all 4 × 6 cells whether they are visible or not.
        For intCnt2 = 1 To 4

            For intCnt = 1 To 6

                'Tagプロパティ値の退避
                vntFuncName(0) = clcDetail("numSuryoAF" & intCnt.ToString & intCnt2.ToString).Tag
                vntFuncName(1) = clcDetail("numTanisu" & intCnt.ToString & intCnt2.ToString).Tag
                vntFuncName(2) = clcDetail("numGenkin" & intCnt.ToString & intCnt2.ToString).Tag
                vntFuncName(3) = clcDetail("numBaikin" & intCnt.ToString & intCnt2.ToString).Tag

                'エラー解除
                ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numSuryoAF" & intCnt.ToString & intCnt2.ToString))
                ' Only these four fields per cell are cleared of errors, matching the fields whose
                ' Tag is saved and restored.
                ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numTanisu" & intCnt.ToString & intCnt2.ToString))
                ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numGenkin" & intCnt.ToString & intCnt2.ToString))
                ITZ99Z.p_ITZ09C.ReleaseCtlError(clcDetail("numBaikin" & intCnt.ToString & intCnt2.ToString))

                'Tagプロパティ値の復帰
                clcDetail("numSuryoAF" & intCnt.ToString & intCnt2.ToString).Tag = vntFuncName(0)
                clcDetail("numTanisu" & intCnt.ToString & intCnt2.ToString).Tag = vntFuncName(1)
                clcDetail("numGenkin" & intCnt.ToString & intCnt2.ToString).Tag = vntFuncName(2)
                clcDetail("numBaikin" & intCnt.ToString & intCnt2.ToString).Tag = vntFuncName(3)
            Next
        Next

    End Sub

    '==========================================================================================
    '   AddHandler,RemoveHandlerのセット
    '   処 理 説 明 ： フォーム上のイベントをセットする
    '   補     足 ：
    '==========================================================================================
    Private Sub LPsubSetEvent(ByVal blnON As Boolean)

        Dim ctlControl As Control
        Dim objCheck As Control
        Dim intCnt As Integer
        Dim intCnt2 As Integer

        ' Calls must alternate between True and False. Adding twice attaches each handler twice,
        ' and one removal takes away only one of them.
        If blnON = True Then
            AddHandler cboNouhin.SelectedIndexChanged, AddressOf cboNouhin_SelectedIndexChanged
            For intCnt = 1 To 4
                For intCnt2 = 1 To 6
                    ' Every edited-quantity field in all 24 cells gets numCalc_TextChanged.
                    AddHandler CType(clcDetail("numSuryoAF" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).TextChanged, AddressOf numCalc_TextChanged

                Next
            Next
            ' Every numeric field directly in grpDetail also gets numDetail_TextChanged. The
            ' edited-quantity fields therefore run both handlers when their text changes.
            objCheck = New ITYP.ClsITY012
            For Each ctlControl In grpDetail.Controls
                If ctlControl.GetType Is objCheck.GetType Then
                    AddHandler ctlControl.TextChanged, AddressOf numDetail_TextChanged
                End If
            Next
            AddHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        Else
            ' Removal mirrors the additions above one for one, so a matched pair leaves no handler
            ' attached twice.
            RemoveHandler cboNouhin.SelectedIndexChanged, AddressOf cboNouhin_SelectedIndexChanged
            For intCnt = 1 To 4
                For intCnt2 = 1 To 6
                    RemoveHandler CType(clcDetail("numSuryoAF" & intCnt2.ToString & intCnt.ToString), ITYP.ClsITY012).TextChanged, AddressOf numCalc_TextChanged
                Next
            Next

            objCheck = New ITYP.ClsITY012
            For Each ctlControl In grpDetail.Controls
                If ctlControl.GetType Is objCheck.GetType Then
                    RemoveHandler ctlControl.TextChanged, AddressOf numDetail_TextChanged
                End If
            Next
            RemoveHandler ctlVScrollBar.ValueChanged, AddressOf ctlVScrollBar_ValueChanged
        End If

    End Sub

    '******************************************************************************
    '   機能      モジュール情報の取得
    '   返り値    取得した値
    '******************************************************************************
    Private Function LPstrGetFuncInfo(ByVal strName As String, ByVal strOptionName As String) As String

        ' Filled by GetConfInfo from module configuration rows for category CONTROL, this form's
        ' name, the given control name and the option name.
        Dim drwFuncInfo() As DataRow

        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, strOptionName, _
                               ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF), drwFuncInfo)
        ' When no configuration row matches, the result is an empty string, which callers turn
        ' into 0 through Val and replace with their default.
        If drwFuncInfo.GetLength(0) = 0 Then
            Return String.Empty
        Else
            '取得した値を返す
            Return CType(drwFuncInfo(0)("VALUE"), String)

        End If

    End Function

    '******************************************************************************
    '   機能      数量端数処理
    '   返り値    演算した値
    '******************************************************************************
    Private Function LPdecOpeRound(ByVal strName As String, ByVal decPara As Decimal, ByVal intDec As Integer, ByVal intDefault As Integer) As Decimal
        Dim intRoundOpe As Integer = 1

        ' The initial value 1 is always overwritten here. A missing setting gives Val("") = 0,
        ' which falls back to intDefault.
        intRoundOpe = Val(LPstrGetFuncInfo(strName, "ROUNDOPERATION"))
        If intRoundOpe = 0 Then
            intRoundOpe = intDefault
        End If
        ' Example: no ROUNDOPERATION setting and intDefault 2 selects ITA099.Round. A setting of 3
        ' selects RoundUp whatever the default is.
        Select Case intRoundOpe
            '1:切り捨て
            Case 1
                Return ITA099.RoundDown(decPara, intDec)
                '2:四捨五入
            Case 2
                Return ITA099.Round(decPara, intDec)
                '3:切り上げ
            Case 3
                Return ITA099.RoundUp(decPara, intDec)
            ' Unknown codes, including a default of 0 or above 3, use the same rule as code 1.
            Case Else
                Return ITA099.RoundDown(decPara, intDec)
        End Select

    End Function

    '******************************************************************************
    '   機能      数量端数チェック
    '   返り値    チェック結果
    '******************************************************************************
    Private Function LPblnCheckRound(ByVal strName As String, ByRef num As ITYP.ClsITY012, ByVal intDefault As Integer) As Boolean

        Dim intRoundRes As Integer = 1

        ' As with rounding, a missing ROUNDCHECK setting resolves to intDefault.
        intRoundRes = Val(LPstrGetFuncInfo(strName, "ROUNDCHECK"))
        If intRoundRes = 0 Then
            intRoundRes = intDefault
        End If
        '端数チェック
        Select Case intRoundRes
            ' Only code 2 checks anything. A value with a fractional part marks the control as an
            ' error and returns False.
            Case 2
                '全てチェック
                If ITA099.IsExistDecimal(num.ValueText) Then
                    ITZ99Z.p_ITZ09C.SetCtlError(num)
                    Return False
                End If
            ' Every other code accepts any value, so the function returns True.
            Case Else

        End Select

        '処理終了
        Return True

    End Function


    '******************************************************************************
    '
    '   機能      入力項目のチェック
    '   返り値    チェック結果
    '
    '******************************************************************************
    Private Function LPblnCheckInput(ByRef ctl As Control, ByVal blnNumber As Boolean, ByVal blnDefault As Boolean) As Boolean

        '機能チェック
        If ctl.Tag = String.Empty Then
            ' With no Tag set, the check runs only when blnDefault is True. Otherwise the control
            ' is accepted without checking.
            If blnDefault = True Then
            Else
                Return True
            End If
        ElseIf CType(ctl.Tag, Boolean) Then
            '機能チェックオフの場合
        Else
            ' A Tag that converts to False turns the check off and accepts the control.
            Return True
        End If

        ' Numeric controls fail only on exactly zero. Text controls fail when they are empty or
        ' hold only spaces, since TrimEnd removes trailing whitespace.
        If blnNumber Then
            '数値の入力チェック
            If CType(ctl, ITYP.ClsITY012).ValueText = 0 Then
                ' The control is marked as an error before returning False, so the caller only
                ' needs to react to the result.
                ITZ99Z.p_ITZ09C.SetCtlError(ctl)
                Return False
            End If
        Else
            '手入力データ長チェック
            If ctl.Text.TrimEnd() = String.Empty Then
                ITZ99Z.p_ITZ09C.SetCtlError(ctl)
                Return False
            End If
        End If

        '処理終了
        Return True

    End Function

End Class
