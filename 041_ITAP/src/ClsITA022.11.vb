' Keeps an on-screen slip (a header plus detail lines) in step with cached DataRows and turns the
' edits into UPDATE statements. Edits in detail numeric fields, date pickers and reason combos are
' written into the header row of drcDNHTemp or a detail row of drcDNMTemp, and blnChange is set.
' Edits that change amounts also call LPsubSum to re-total. The scroll bar pages through the
' detail lines, checking the current page with LPblnCheckDetail before moving. The two SQL
' builders compare the original row with the edited row for ITTDNH and ITTDNM, add extra columns
' depending on ITZ99Z.p_intChainMod, and stamp the shared strNow. print_denUpdate refreshes strNow
' and stamps DNH_DHK_DT on the header in its own transaction.
Partial Public Class ClsITA022
	Inherits System.Windows.Forms.Form

    '======================================================================
    '   クラス変数定義
    '======================================================================
    '----------------------------------------------------------------------
    '   ITZP
    '----------------------------------------------------------------------

    '明細項目格納コレクション

    '明細表示開始行
    '更新チェック用
    '----------------------------------------------------------------------
    '   宣言クラス
    '----------------------------------------------------------------------
    '伝票読込時の伝票ヘッダー

    '検索時の伝票ヘッダー

    '検索時の伝票明細

    'システム日付退避

    '---------------------------------------------------------------xxxx.xx.xx.s
    '取引区分退避
    '---------------------------------------------------------------xxxx.xx.xx.e

    '新規入力確認フラグ

    '***********************************************************************
    '   イベント処理
    '***********************************************************************
    Private Sub numDetail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim objTemp As ITYP.ClsITY012
        Dim intLineNo As Integer
        Dim strNum As String
        Dim intIndex As Integer
        Dim drTemp As DataRow


        ' One handler serves every detail numeric control; the control's Name decides which column
        ' of the cached detail row it feeds.
        objTemp = DirectCast(sender, ITYP.ClsITY012)

        ' Read-only controls are skipped, so values shown there never reach the row or set
        ' blnChange.
        If Not objTemp.ReadOnly Then

            '行数を格納
            intLineNo = LPintGetDisplayIndex(objTemp.Name)
            ' The display line number (strNum) is used to find the sibling controls on the same
            ' screen line, such as numGenkin and numBaikin. intIndex is the position of the row in
            ' drcDNMTemp, which can differ once the list is scrolled.
            strNum = intLineNo.ToString

            'キーコンポーネントより伝票格納インデックス取得
            intIndex = LPintGetDataIndex(objTemp.Name)
            ' Screen lines with no loaded detail row have an index past the end of drcDNMTemp and
            ' are ignored here.
            If intIndex <= drcDNMTemp.Count - 1 Then
                drTemp = drcDNMTemp.Item(intIndex)

                Select Case objTemp.Name
                    ' Each Case is a string range compared in text order, so it matches the
                    ' control names with suffixes 1 through 6 on one screen page.
                    Case "numSuryo" & 1 To "numSuryo" & 6
                        ' blnChange is set only when the new text differs from the stored value,
                        ' but the row is written either way.
                        If drTemp.Item("DNM_SU") <> objTemp.ValueText Then
                            blnChange = True
                        End If
                        drTemp.Item("DNM_SU") = objTemp.ValueText
                        ' The cost and sale amounts are copied from their display controls rather
                        ' than computed here. A quantity change is expected to have updated those
                        ' controls already.
                        drTemp.Item("DNM_GEN_GAK") = DirectCast(clcDetail("numGenkin" & strNum), ITYP.ClsITY012).ValueText
                        drTemp.Item("DNM_BAI_GAK") = DirectCast(clcDetail("numBaikin" & strNum), ITYP.ClsITY012).ValueText

                        ' Chain mode 9 takes DNM_HTN_SU from the numFreeG control. Every other
                        ' mode takes it from numTanisu on the same line.
                        Select Case ITZ99Z.p_intChainMod
                            Case 9
                                drTemp.Item("DNM_HTN_SU") = DirectCast(clcDetail("numFreeG" & strNum), ITYP.ClsITY012).ValueText
                            Case Else
                                drTemp.Item("DNM_HTN_SU") = DirectCast(clcDetail("numTanisu" & strNum), ITYP.ClsITY012).ValueText
                        End Select

                        ' In chain mode 6, DNM_FIL_NUM1 is set to quantity times DNM_OPT_TAN,
                        ' rounded by LPdecOpeRound to numBaikin1's decimal places. For example, 3
                        ' × 120.5 gives 361.5 before rounding. Non-numeric or null input raises in
                        ' CDbl and is swallowed, which leaves DNM_FIL_NUM1 at its previous value.
                        If ITZ99Z.p_intChainMod = 6 Then
                            Try
                                'プレミアム単価計算
                                drTemp.Item("DNM_FIL_NUM1") = LPdecOpeRound("numBaikin", CDec(CDbl(objTemp.ValueText) * CDbl(drTemp.Item("DNM_OPT_TAN"))), numBaikin1.DecimalPlace, 1)
                            Catch ex As Exception
                                '例外が発生しても無視する
                            End Try
                        End If
                        ' Totals are recalculated after every change that can move the cost or
                        ' sale amount.
                        LPsubSum()
                    Case "numGentan" & 1 To "numGentan" & 6
                        ' A change to the cost unit price only refreshes the cost amount; the sale
                        ' amount is left as it is.
                        If drTemp.Item("DNM_GEN_TAN") <> objTemp.ValueText Then
                            blnChange = True
                        End If
                        drTemp.Item("DNM_GEN_TAN") = objTemp.ValueText
                        drTemp.Item("DNM_GEN_GAK") = DirectCast(clcDetail("numGenkin" & strNum), ITYP.ClsITY012).ValueText
                        LPsubSum()
                    Case "numBaitan" & 1 To "numBaitan" & 6
                        If drTemp.Item("DNM_BAI_TAN") <> objTemp.ValueText Then
                            blnChange = True
                        End If
                        drTemp.Item("DNM_BAI_TAN") = objTemp.ValueText
                        drTemp.Item("DNM_BAI_GAK") = DirectCast(clcDetail("numBaikin" & strNum), ITYP.ClsITY012).ValueText
                        LPsubSum()
                    ' numTanisu, numIrisu and numFreeD are stored only in chain mode 8. In other
                    ' modes these edits change nothing in the row.
                    Case "numTanisu" & 1 To "numTanisu" & 6
                        Select Case ITZ99Z.p_intChainMod
                            Case 8
                                If drTemp.Item("DNM_HTN_SU") <> objTemp.ValueText Then
                                    blnChange = True
                                End If
                                drTemp.Item("DNM_HTN_SU") = objTemp.ValueText
                        End Select

                    Case "numIrisu" & 1 To "numIrisu" & 6
                        Select Case ITZ99Z.p_intChainMod
                            Case 8
                                If drTemp.Item("DNM_IRISU") <> objTemp.ValueText Then
                                    blnChange = True
                                End If
                                drTemp.Item("DNM_IRISU") = objTemp.ValueText
                        End Select

                    Case "numFreeD" & 1 To "numFreeD" & 6
                        Select Case ITZ99Z.p_intChainMod
                            Case 8
                                If drTemp.Item("DNM_FIL_NUM2") <> objTemp.ValueText Then
                                    blnChange = True
                                End If
                                drTemp.Item("DNM_FIL_NUM2") = objTemp.ValueText
                        End Select

                    ' numFreeE maps to different columns by mode. Mode 3 stores it in DNM_FIL_NUM2
                    ' and refreshes both amounts and the totals. Mode 8 stores it in DNM_FIL_NUM1.
                    Case "numFreeE" & 1 To "numFreeE" & 6
                        Select Case ITZ99Z.p_intChainMod
                            Case 3
                                If drTemp.Item("DNM_FIL_NUM2") <> objTemp.ValueText Then
                                    blnChange = True
                                End If
                                drTemp.Item("DNM_FIL_NUM2") = objTemp.ValueText
                                drTemp.Item("DNM_GEN_GAK") = DirectCast(clcDetail("numGenkin" & strNum), ITYP.ClsITY012).ValueText
                                drTemp.Item("DNM_BAI_GAK") = DirectCast(clcDetail("numBaikin" & strNum), ITYP.ClsITY012).ValueText
                                LPsubSum()
                            Case 8
                                If drTemp.Item("DNM_FIL_NUM1") <> objTemp.ValueText Then
                                    blnChange = True
                                End If
                                ' The compare uses the sender's text, but the stored value is read
                                ' from the numFreeE control found by display line number.
                                drTemp.Item("DNM_FIL_NUM1") = DirectCast(clcDetail("numFreeE" & strNum), ITYP.ClsITY012).ValueText
                        End Select
                End Select
            End If
        End If
    End Sub

    Private Sub dtpHeader_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim dtpTemp As DateTimePicker = DirectCast(sender, DateTimePicker)
        ' Passing EventArgs.Empty lets code force this update even when the picker is disabled,
        ' because user events on a disabled picker are ignored.
        If dtpTemp.Enabled OrElse e Is EventArgs.Empty Then
            Dim intDTNum As Integer = 0
            ' Only the first header row (index 0) is ever updated.
            Dim drTemp As DataRow = drcDNHTemp.Item(intDTNum)
            Dim drDetail As DataRow
            Dim strDate As String

            Select Case dtpTemp.Name
                Case "dtpNouhinbi"
                    '納品
                    strDate = CStr(Val(Format(dtpTemp.Value, "yyyyMMdd")))
                    drTemp.Item("DNH_NOU_DT") = strDate
                    drTemp.Item("DNH_TNH_DT") = strDate
                    ' The delivery date is shared by the header and every detail row, so all
                    ' cached detail rows get the same DNM_NOU_DT, including rows not shown on the
                    ' current page.
                    For Each drDetail In drcDNMTemp
                        drDetail.Item("DNM_NOU_DT") = strDate
                    Next
                Case "dtpFree1"
                    '支払
                    strDate = CStr(Val(Format(dtpTemp.Value, "yyyyMMdd")))
                    drTemp.Item("DNH_FIL_NUM4") = strDate
                Case Else
            End Select
            ' blnChange is set for any picker handled here, even one whose name matches neither
            ' case.
            blnChange = True
        End If
    End Sub

    Private Sub cboDetail_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cboTemp As ComboBox = DirectCast(sender, ComboBox)

        Dim drTemp As DataRow

        '行数を格納
        Dim intLineNo As Integer = 0

        Dim intIndex As Integer

        ' Disabled combos are skipped, so filling them in code does not mark the slip as changed.
        If cboTemp.Enabled Then

            intLineNo = LPintGetDisplayIndex(cboTemp.Name)

            Dim strNum As String = intLineNo.ToString

            'キーコンポーネントより伝票格納インデックス取得
            intIndex = LPintGetDataIndex(cboTemp.Name)
            If intIndex <= drcDNMTemp.Count - 1 Then
                drTemp = drcDNMTemp.Item(intIndex)

                Select Case cboTemp.Name
                    Case "cboReason" & 1 To "cboReason" & 6
                        ' Only the code before the first colon is stored: "03:text" gives "03".
                        ' Text with no colon is stored whole.
                        drTemp.Item("DNM_KPN_RYU") = cboTemp.Text.Split(":"c)(0)
                End Select

                blnChange = True

            End If
        End If

    End Sub

    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlVScrollBar.ValueChanged

        ' If the current page fails validation, the scroll position is put back to intStartRow.
        ' Events are switched off while doing so, so the reset does not re-enter this handler.
        If LPblnCheckDetail() = False Then
            Call LPsubSetEvent(False)
            ctlVScrollBar.Value = intStartRow
            Call LPsubSetEvent(True)
            Exit Sub
        End If
        ' intStartRow is the first detail index shown. It changes only after validation passes.
        intStartRow = ctlVScrollBar.Value

        ' Events stay off while LPsubDisplay refills the controls, so the detail TextChanged
        ' handlers do not treat the redraw as user edits.
        Call LPsubSetEvent(False)
        Call LPsubDisplay(False)
        Call LPsubSetEvent(True)

    End Sub
    '更新SQL作成処理
    Private Function LPstrSQLDNHUpd( _
                    ByRef blnUpdated As Boolean, _
                    ByRef drOrigin As DataRow, _
                    ByRef drUpdated As DataRow _
                    ) As String

        ' Builds the header UPDATE. blnUpdated reports, through blnGetSQL, whether any compared
        ' column or a pending intUP_FLG asked for the update.
        Dim strSQL As String            'SQL文
        Dim blnGetSQL As Boolean = False      '変更ありフラグ


        strSQL = "UPDATE ITTDNH SET"
        ' These assignments are always emitted. They clear the four process dates (PCK, DHK, SHK,
        ' SHH) and set UPD_KBN to 2, whatever else changed. print_denUpdate stamps DNH_DHK_DT
        ' again later.
        strSQL += ControlChars.CrLf & " DNH_JTS_DT  = '" & strNow & "'"
        strSQL += ControlChars.CrLf & ",DNH_PCK_DT  = NULL"
        strSQL += ControlChars.CrLf & ",DNH_DHK_DT  = NULL"
        strSQL += ControlChars.CrLf & ",DNH_SHK_DT  = NULL"
        strSQL += ControlChars.CrLf & ",DNH_SHH_DT  = NULL"
        strSQL += ControlChars.CrLf & ",DNH_UPD_KBN = 2"
        strSQL += ControlChars.CrLf & ",DNH_UPD_DT  = '" & strNow & "'"
        ' blnGetSQL goes to each LPstrEditUpdSQL call, and its final value is what the caller
        ' receives in blnUpdated.
        strSQL += LPstrEditUpdSQL(blnGetSQL, "DNH_TNH_DT", drOrigin, drUpdated, False, False, True)
        Select Case ITZ99Z.p_intChainMod
            Case 8
                ' In chain mode 8, FIL_NUM1 and BIKO are always written from the text boxes,
                ' whether or not they changed. Val turns non-numeric text into 0, and single
                ' quotes in the remark are doubled.
                strSQL += ControlChars.CrLf & ",DNH_FIL_NUM1 = " & CStr(Val(txtFree5.Text))
                strSQL += LPstrEditUpdSQL(blnGetSQL, "DNH_FIL_NUM4", drOrigin, drUpdated, False, False, True)
                strSQL += ControlChars.CrLf & ",DNH_BIKO = '" & Replace(txtFree4.Text, "'", "''") & "'"
                ' intUP_FLG = 1 forces the update to count as changed. It is cleared at once, so
                ' it applies to one call only.
                If intUP_FLG = 1 Then
                    '更新フラグ
                    blnGetSQL = True
                End If
                intUP_FLG = 0
            Case Else
        End Select

        ' The WHERE clause uses drOrigin, so the row is found by its key values as loaded, even if
        ' the edited row now holds a different date.
        strSQL += ControlChars.CrLf & "WHERE DNH_SYA_CD  = " & LPstrEditSQL(drOrigin("DNH_SYA_CD"), True, False, "")
        strSQL += ControlChars.CrLf & "AND   DNH_BST_CD  = " & LPstrEditSQL(drOrigin("DNH_BST_CD"), True, False, "")
        strSQL += ControlChars.CrLf & "AND   DNH_GRP_CD  = " & LPstrEditSQL(drOrigin("DNH_GRP_CD"), True, False, "")
        strSQL += ControlChars.CrLf & "AND   DNH_MSE_CD  = " & LPstrEditSQL(drOrigin("DNH_MSE_CD"), True, False, "")
        strSQL += ControlChars.CrLf & "AND   DNH_TRI_CD  = " & LPstrEditSQL(drOrigin("DNH_TRI_CD"), True, False, "")
        strSQL += ControlChars.CrLf & "AND   DNH_NOU_DT  = " & LPstrEditSQL(drOrigin("DNH_NOU_DT"), False, False, "")
        strSQL += ControlChars.CrLf & "AND   DNH_DEN_NO  = " & LPstrEditSQL(drOrigin("DNH_DEN_NO"), True, False, "")
        strSQL += ControlChars.CrLf & "AND   DNH_DEN_EDA = " & LPstrEditSQL(drOrigin("DNH_DEN_EDA"), False, False, "")

        blnUpdated = blnGetSQL

        Return strSQL

    End Function

    '更新SQL作成処理
    Private Function LPstrSQLDNMUpd( _
                    ByRef blnUpdated As Boolean, _
                    ByRef drOrigin As DataRow, _
                    ByRef drUpdated As DataRow _
                    ) As String
        ' Builds the UPDATE for one detail line in the same way as the header builder, with
        ' DNM_GYO_NO added to the key.
        Dim strSQL As String            'SQL文
        Dim blnGetSQL As Boolean = False      '変更ありフラグ

        strSQL = "UPDATE ITTDNM SET "
        strSQL += ControlChars.CrLf & " DNM_JTS_DT  = '" & strNow & "'"
        strSQL += ControlChars.CrLf & ",DNM_UPD_KBN = 2"
        strSQL += ControlChars.CrLf & ",DNM_UPD_DT  = '" & strNow & "'"

        '数量の更新SQL処理
        strSQL += LPstrEditUpdSQL(blnGetSQL, "DNM_HTN_SU", drOrigin, drUpdated, False, False, True)
        strSQL += LPstrEditUpdSQL(blnGetSQL, "DNM_SU", drOrigin, drUpdated, False, False, True)

        '原単価の更新SQL処理
        strSQL += LPstrEditUpdSQL(blnGetSQL, "DNM_GEN_TAN", drOrigin, drUpdated, False, False, True)

        '売単価の更新SQL処理
        strSQL += LPstrEditUpdSQL(blnGetSQL, "DNM_BAI_TAN", drOrigin, drUpdated, False, False, True)

        '原価額の更新SQL処理
        strSQL += LPstrEditUpdSQL(blnGetSQL, "DNM_GEN_GAK", drOrigin, drUpdated, False, False, True)

        '売上額の更新SQL処理
        strSQL += LPstrEditUpdSQL(blnGetSQL, "DNM_BAI_GAK", drOrigin, drUpdated, False, False, True)

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '拡張コンボボックス対応 2005.02.14
        'RYU_KBNはNumeric型からString型に変換
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '更新SQL処理
        strSQL += LPstrEditUpdSQL(blnGetSQL, "DNM_KPN_RYU", drOrigin, drUpdated, True, False, True)
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        Select Case ITZ99Z.p_intChainMod
            ' In chain mode 3, strTA_KBN "1" always writes 0 to FIL_NUM2 without affecting
            ' blnGetSQL. "3" compares the edited value. Any other value leaves FIL_NUM2 out of the
            ' statement.
            Case 3
                If strTA_KBN = "1" Then
                    '新規の場合、0を設定
                    strSQL += ControlChars.CrLf & ",DNM_FIL_NUM2 = " & CStr(0)
                ElseIf strTA_KBN = "3" Then
                    '呼出の場合、入力値を設定
                    strSQL += LPstrEditUpdSQL(blnGetSQL, "DNM_FIL_NUM2", drOrigin, drUpdated, False, False, True)
                End If

            ' The mode-specific columns here match what the TextChanged handler fills in for chain
            ' modes 6 and 8.
            Case 6
                '最大仕入価額の更新SQL処理
                strSQL += LPstrEditUpdSQL(blnGetSQL, "DNM_FIL_NUM1", drOrigin, drUpdated, True, False, True)
            Case 8
                '最大仕入価額の更新SQL処理
                strSQL += LPstrEditUpdSQL(blnGetSQL, "DNM_FIL_NUM1", drOrigin, drUpdated, True, False, True)
                '入数
                strSQL += LPstrEditUpdSQL(blnGetSQL, "DNM_IRISU", drOrigin, drUpdated, False, False, True)
                'コンテナー区分更新SQL処理
                strSQL += LPstrEditUpdSQL(blnGetSQL, "DNM_FIL_NUM2", drOrigin, drUpdated, True, False, True)
        End Select

        strSQL += ControlChars.CrLf & "WHERE DNM_SYA_CD  = " & LPstrEditSQL(drOrigin("DNM_SYA_CD"), True, False, "")
        strSQL += ControlChars.CrLf & "AND   DNM_BST_CD  = " & LPstrEditSQL(drOrigin("DNM_BST_CD"), True, False, "")
        strSQL += ControlChars.CrLf & "AND   DNM_GRP_CD  = " & LPstrEditSQL(drOrigin("DNM_GRP_CD"), True, False, "")
        strSQL += ControlChars.CrLf & "AND   DNM_MSE_CD  = " & LPstrEditSQL(drOrigin("DNM_MSE_CD"), True, False, "")
        strSQL += ControlChars.CrLf & "AND   DNM_TRI_CD  = " & LPstrEditSQL(drOrigin("DNM_TRI_CD"), True, False, "")
        strSQL += ControlChars.CrLf & "AND   DNM_NOU_DT  = " & LPstrEditSQL(drOrigin("DNM_NOU_DT"), False, False, "")
        strSQL += ControlChars.CrLf & "AND   DNM_DEN_NO  = " & LPstrEditSQL(drOrigin("DNM_DEN_NO"), True, False, "")
        strSQL += ControlChars.CrLf & "AND   DNM_DEN_EDA = " & LPstrEditSQL(drOrigin("DNM_DEN_EDA"), False, False, "")
        ' The line number narrows the key from the slip to a single detail line.
        strSQL += ControlChars.CrLf & "AND   DNM_GYO_NO  = " & LPstrEditSQL(drOrigin("DNM_GYO_NO"), True, False, "")

        blnUpdated = blnGetSQL

        Return strSQL

    End Function

    '------------------------------------------------------------------------------------
    '   機能：伝票NOChangeイベント
    '------------------------------------------------------------------------------------
    Private Sub cboDen_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDen.SelectedIndexChanged
        '伝票NOが切り替わったとき
        LPsubSetcboMse()

    End Sub
    '------------------------------------------------------------------------------------
    '   機能：ストアドデータ作成処理
    '   戻値：True  - 処理終了
    '　　　：False - 処理中断
    '------------------------------------------------------------------------------------
    Private Function print_denUpdate() As Boolean

        '------------------------------------------------------------------------------------
        '初期処理
        '------------------------------------------------------------------------------------

        '---------------------------------------------------------------xxxx.xx.xx.s
        strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(Date.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
        '---------------------------------------------------------------xxxx.xx.xx.e

        'ヘッダー
        Dim dtDTemp As System.Data.DataRow
        ' The target slip is taken from the first row of dtDNH; chain and vendor codes come from
        ' the shared ITZ99Z values.
        dtDTemp = dtDNH.Rows(0)

        '更新日を設定
        Dim strSQL As String
        ' Stamps the current time into DNH_DHK_DT. This is the same column the header UPDATE
        ' builder sets to NULL.
        strSQL = "UPDATE ITTDNH SET"
        strSQL = strSQL & " DNH_DHK_DT='" & strNow & "'"
        strSQL = strSQL & " where ITTDNH.DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") _
        & "'" & ControlChars.CrLf

        strSQL = strSQL & " and ITTDNH.DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") _
        & "'" & ControlChars.CrLf

        strSQL = strSQL & " and ITTDNH.DNH_MSE_CD = '" & Replace(CStr(dtDTemp("DNH_MSE_CD")), "'", "''") _
        & "'" & ControlChars.CrLf

        strSQL = strSQL & " and ITTDNH.DNH_DEN_NO = '" & Replace(CStr(dtDTemp("DNH_DEN_NO")), "'", "''") _
        & "'" & ControlChars.CrLf
        ' Only rows not flagged as deleted (DNH_DEL_F = 0) are touched.
        strSQL = strSQL & " and ITTDNH.DNH_DEL_F = 0 " & ControlChars.CrLf

        Try
            ITZ99Z.p_ITZ09D.BeginTrans()
            ' A failed Execute rolls back and returns False without a message. An exception shows
            ' the error, attempts a rollback and ignores any error that rollback raises.
            If Not ITZ99Z.p_ITZ09D.Execute(strSQL) Then
                ITZ99Z.p_ITZ09D.RollbackTrans()
                Return False
            End If
            ITZ99Z.p_ITZ09D.CommitTrans()

        Catch ex As Exception
            MsgBox("更新処理に失敗しました。" & ex.ToString())
            Try
                ITZ99Z.p_ITZ09D.RollbackTrans()
            Catch
            End Try
            Return False
        End Try
        Return True

    End Function

#Region " Windows フォーム デザイナで生成されたコード "

#End Region

End Class
