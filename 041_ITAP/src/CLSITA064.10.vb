' Handles the toolbar and the edit events of the CLSITA064 entry form, keeping the on-screen
' detail controls and the temporary DataRows (drcDNHTemp for the header, drcDNMTemp for the
' details) in step. The toolbar handler sets intKinouMode for add, update or delete, checks the
' number with LPblnCheckDenNo and then switches the screen with LPsubChangeMode. On register it
' runs the header check, the detail check and the database write in that order, and returns to
' reference mode only if all three succeed. The product-code combo fills a detail row from ITMSHO,
' numCalc_TextChanged recomputes amounts per chain mode (ITZ99Z.p_intChainMod), and the text
' handlers copy typed values into the rows. Every editing path sets blnChange, which the back
' button checks before it leaves.
Option Strict Off
Option Explicit On

Imports ITZP.ClsITZ99Z
Imports ITOP

Imports ITBP.CLSITB010

Partial Public Class CLSITA064
    Inherits System.Windows.Forms.Form

#Region " 変数設定 "

#End Region

#Region " フォームクラス生成 "

#End Region

#Region " フォーム変数 "

    '保留変数

#End Region

#Region " コントロール "

#End Region

#Region "ToolBar"

    ''' <summary>
    ''' Serves both toolbars: the separate exit toolbar closes the form at once, and the main
    ''' toolbar is dispatched by button position.
    ''' </summary>
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
            Handles ctlToolBar_Exit.ButtonClick, ctlToolBar.ButtonClick

        ' The sender's control name decides which toolbar raised the click, so the control names
        ' must match these literals.
        Select Case CType(sender, Control).Name

            Case "ctlToolBar_Exit"
                '画面を閉じる
                Me.Close()

            Case "ctlToolBar"
                ' The index of the button in the Buttons collection is compared with the
                ' constFunction constants, so reordering the toolbar buttons changes which action
                ' runs.
                Select Case ctlToolBar.Buttons.IndexOf(e.Button)

                    Case constFunctionTerminate
                        '戻る
                        If blnChange Then
                            ' The dialog title is the form text up to the first "(", so a caption
                            ' of "Entry(A)" gives the title "Entry"; choosing Cancel keeps the
                            ' unsaved edits and the current mode.
                            If MsgBox("内容が変更されています。", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, Me.Text.Split(New Char() {CChar("(")})(0)) = MsgBoxResult.Cancel Then
                                Exit Sub
                            End If
                        End If

                        ' Add and update go back to reference mode only while the screen is in
                        ' update mode, while delete always goes back to reference mode.
                        Select Case intKinouMode
                            Case constModeAdd
                                If intGamenMode = constModeUpd Then
                                    Call LPsubChangeMode(constModeRef, intKinouMode)
                                End If

                            Case constModeUpd
                                If intGamenMode = constModeUpd Then
                                    Call LPsubChangeMode(constModeRef, intKinouMode)
                                End If

                            Case constModeDel
                                Call LPsubChangeMode(constModeRef, intKinouMode)

                        End Select

                    ' intKinouMode is set before LPblnCheckDenNo runs so the check sees the
                    ' requested mode; if the check fails, the mode stays set but the screen mode
                    ' does not change.
                    Case constFunctionAdd
                        '追加
                        intKinouMode = constModeAdd
                        If LPblnCheckDenNo(intKinouMode) = True Then
                            Call LPsubChangeMode(constModeUpd, intKinouMode)
                        End If

                    ' Same sequence as add, with the update mode passed to the check.
                    Case constFunctionUpd
                        '修正
                        intKinouMode = constModeUpd
                        If LPblnCheckDenNo(intKinouMode) = True Then
                            Call LPsubChangeMode(constModeUpd, intKinouMode)
                        End If

                    ' Delete also moves the screen to update mode first, so the deletion only
                    ' happens on a later register click.
                    Case constFunctionDel
                        '削除
                        intKinouMode = constModeDel
                        If LPblnCheckDenNo(intKinouMode) = True Then
                            Call LPsubChangeMode(constModeUpd, intKinouMode)
                        End If

                    ' strNow is built before the mode dispatch and holds the timestamp used by the
                    ' database writes.
                    Case constFunctionDesition
                        '登録
                        If Strings.Format(Now, "yyyy").Length < 4 Then
                            ' When the formatted year is shorter than four characters, the date is
                            ' converted with GetSeireki using the first table of p_dsiTeranConf,
                            ' six characters from position 3 are kept, slashes are added and the
                            ' time of day is appended.
                            strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Strings.Mid(ITZ99Z.p_ITZ09B.GetSeireki(Strings.Format(Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Strings.Format(Now, "HH:mm:ss")

                        Else
                            ' The normal case produces text such as "2020/01/31 13:05:09".
                            strNow = Strings.Format(Now, "yyyy/MM/dd HH:mm:ss")
                        End If
                        Select Case intKinouMode
                            Case constModeAdd
                                ' Register in add mode does nothing unless the screen is already
                                ' in update mode.
                                If intGamenMode = constModeUpd Then
                                    'KEYのみ値があるかチェック
                                    If LPblnIsExistDenNo(cboDen.Text) = True Then
                                        ' The duplicate-number check runs before any validation,
                                        ' and the message tells the user to go back and enter the
                                        ' number again.
                                        Call ITZ99Z.p_ITZ09C.ShowMsgBox(92, "入力した伝票番号は既に存在するため、データの作成ができませんでした" & vbNewLine & _
                                                              "伝票番号を確認してください" & vbNewLine & vbNewLine & _
                                                              "戻るボタンより、伝票番号入力を再度行なってください", Me.Text)
                                        ' The screen is left in update mode, so the user has to
                                        ' press back before trying another number.
                                        Exit Sub
                                    End If
                                    '追加
                                    If LPblnCheckHeader(intKinouMode) = True Then
                                        'チェック処理（ヘッダー部）
                                        If LPblnCheckDetail(intKinouMode) = True Then
                                            'チェック処理（明細部）
                                            If LPblnInsertDB() = True Then
                                                'データベース追加処理
                                                If ITZ99Z.p_intChainMod <> constTCMT02 Then
                                                    ' The print prompt is skipped in the constTCMT02
                                                    ' chain mode, and printing runs only after a
                                                    ' successful insert.
                                                    If ITZ99Z.p_ITZ09C.ShowMsgBox(94, "伝票を印刷しますか？", Me.Text) = MsgBoxResult.Yes Then
                                                        Call LPsubPrint()
                                                    End If
                                                End If

                                                ' Passing 0 as the function mode clears it, so the
                                                ' next register click matches none of the cases
                                                ' below.
                                                Call LPsubChangeMode(constModeRef, 0)
                                                '遷移モード変更
                                            Else
                                                ' Each failed step exits without changing the mode
                                                ' so the user's edits stay on screen, and this also
                                                ' skips the alart reset below.
                                                Exit Sub
                                            End If
                                        Else
                                            Exit Sub
                                        End If
                                    Else
                                        Exit Sub
                                    End If
                                End If

                            ' Update follows the same check chain as add, but with no
                            ' duplicate-number check and no print prompt.
                            Case constModeUpd
                                If intGamenMode = constModeUpd Then
                                    '修正
                                    If LPblnCheckHeader(intKinouMode) = True Then
                                        'チェック処理（ヘッダー部）
                                        If LPblnCheckDetail(intKinouMode) = True Then
                                            'チェック処理（明細部）
                                            If LPblnUpdateDB() = True Then
                                                'データベース修正処理
                                                Call LPsubChangeMode(constModeRef, 0)
                                                '遷移モード変更
                                            Else
                                                Exit Sub
                                            End If
                                        Else
                                            Exit Sub
                                        End If
                                    Else
                                        Exit Sub
                                    End If
                                End If

                            ' Delete does not test intGamenMode, because the delete button already
                            ' moved the screen to update mode after LPblnCheckDenNo passed.
                            Case constModeDel
                                '削除
                                If LPblnDeleteDB() = True Then
                                    Call LPsubChangeMode(constModeRef, 0)
                                    'データベース削除処理
                                    '遷移モード変更
                                Else
                                    Exit Sub
                                End If

                        End Select

                        '2015/06/26　TCMT02対応 add
                        If ITZ99Z.p_intChainMod = constTCMT02 Then
                            '警告表示済みかの保留をクリア
                            For i As Integer = 1 To 6
                                ' Clears the per-row warning flags (indices 1 to 6) that
                                ' numCalc_TextChanged sets, so the over-300,000 warning can show
                                ' again for the next slip; this is reached only when no branch
                                ' above exited early.
                                alart(i) = 0
                            Next

                        End If


                    Case constFunctionPrtSet
                        '印刷
                        Call LPsubPrint()


                    ' Event handlers are detached while LPsubCallITE011 runs and attached again
                    ' afterwards, so control changes during resizing do not mark the form as
                    ' changed or trigger recalculation.
                    Case constFunctionSize
                        '大きさ設定
                        Call LPsubSetEvent(False)

                        Call LPsubCallITE011()

                        Call LPsubSetEvent(True)
                End Select
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Fills one detail row when a product code is chosen or cleared, writing both to the DataRow
    ''' and to the controls of the same row.
    ''' </summary>
    Private Sub cboShoCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cboCD As ComboBox = CType(sender, ComboBox)
        Dim intIndex As Integer
        Dim strCD As String
        Dim strSQL As String
        Dim drDNM As DataRow

        ' The DataRow comes from the data index and the controls come from the display index; both
        ' are derived from the combo's name and can differ.
        drDNM = drcDNMTemp(LPintGetDataIndex(cboCD.Name))

        intIndex = LPintGetDisplayIndex(cboCD.Name)
        Dim strIndex As String = intIndex.ToString
        ' An empty code clears every product, quantity and amount column in the row, plus the
        ' filler columns used by the current chain mode, and then shows the cleared values.
        If cboCD.Text.Trim = String.Empty Then
            drDNM.Item("DNM_JAN_CD") = ""
            drDNM.Item("DNM_SHO_CD") = ""
            drDNM.Item("DNM_HSH_CD") = ""
            drDNM.Item("DNM_SHO_NM") = ""
            drDNM.Item("DNM_SHO_KKK") = ""
            drDNM.Item("DNM_SHO_IRO") = ""
            drDNM.Item("DNM_SHO_SIZ") = ""
            drDNM.Item("DNM_IRISU") = 0
            drDNM.Item("DNM_TANI") = ""
            drDNM.Item("DNM_SU") = 0
            drDNM.Item("DNM_GEN_TAN") = 0
            drDNM.Item("DNM_BAI_TAN") = 0
            drDNM.Item("DNM_HTN_SU") = 0
            drDNM.Item("DNM_GEN_GAK") = 0
            drDNM.Item("DNM_BAI_GAK") = 0
            Select Case ITZ99Z.p_intChainMod
                Case constTCMT05
                    drDNM.Item("DNM_FIL_NUM1") = 0
                Case constTCMT02
                    drDNM.Item("DNM_FIL_CHR1") = ""
                    drDNM.Item("DNM_FIL_NUM2") = 0
                Case constTCMT33
                    drDNM.Item("DNM_FIL_CHR2") = ""
                    drDNM.Item("DNM_FIL_CHR3") = ""
            End Select

            ' The free text fields are reloaded through their binding configuration rather than
            ' read from fixed columns.
            CType(clcDetail.Item("txtFreeA" & strIndex), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeA", drDNM)
            CType(clcDetail.Item("txtFreeB" & strIndex), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeB", drDNM)
            CType(clcDetail.Item("txtFreeC" & strIndex), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeC", drDNM)
            CType(clcDetail.Item("txtFreeD" & strIndex), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeD", drDNM)
            CType(clcDetail.Item("txtFreeE" & strIndex), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeE", drDNM)

            CType(clcDetail.Item("numIrisu" & strIndex), ITYP.ClsITY012).ValueText = Val(drDNM.Item("DNM_IRISU"))
            CType(clcDetail.Item("txtTani" & strIndex), ITYP.ClsITY011).Text = drDNM.Item("DNM_TANI")
            CType(clcDetail.Item("numTanisu" & strIndex), ITYP.ClsITY012).ValueText = Val(drDNM.Item("DNM_HTN_SU"))
            CType(clcDetail.Item("numSuryo" & strIndex), ITYP.ClsITY012).ValueText = Val(drDNM.Item("DNM_SU"))
            CType(clcDetail.Item("numFreeF" & strIndex), ITYP.ClsITY012).ValueText = Val(LPstrGetBindTrnValue("numFreeF", drDNM))
            CType(clcDetail.Item("numFreeG" & strIndex), ITYP.ClsITY012).ValueText = Val(LPstrGetBindTrnValue("numFreeG", drDNM))
            CType(clcDetail.Item("numGentan" & strIndex), ITYP.ClsITY012).ValueText = Val(drDNM.Item("DNM_GEN_TAN"))
            CType(clcDetail.Item("numBaitan" & strIndex), ITYP.ClsITY012).ValueText = Val(drDNM.Item("DNM_BAI_TAN"))
            CType(clcDetail.Item("numGenkin" & strIndex), ITYP.ClsITY012).ValueText = Val(drDNM.Item("DNM_GEN_GAK"))
            CType(clcDetail.Item("numBaikin" & strIndex), ITYP.ClsITY012).ValueText = Val(drDNM.Item("DNM_BAI_GAK"))

            ' Totals are recalculated after the clear, and blnChange is set so that back asks for
            ' confirmation.
            Call LPsubSum()
            '集計処理
            Call LPsubBunCDEnabled()

            blnChange = True

            Exit Sub
        End If

        ' Combo text can be "code:label"; only the part before the first colon is used, so
        ' "123:Apple" searches for "123".
        If cboCD.Text.IndexOf(":") < 0 Then
            strCD = cboCD.Text
        Else
            strCD = cboCD.Text.Substring(0, cboCD.Text.IndexOf(":"))
        End If

        ' The search is limited to the current chain and vendor codes and to rows not flagged as
        ' deleted.
        strSQL = "SELECT *" & vbNewLine
        strSQL += "FROM  ITMSHO" & vbNewLine
        strSQL += "WHERE SHO_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & vbNewLine
        strSQL += "AND   SHO_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & vbNewLine
        strSQL += "AND   SHO_DEL_F = 0" & vbNewLine

        With ITZ99Z.p_ITZ09A
            ' The BINDMST setting of cboShoCD chooses which master column the code is matched
            ' against, and any unknown setting falls back to SHO_JAN_CD.
            Select Case LPstrGetFuncInfo("cboShoCD", "BINDMST").Trim
                Case "SHO_JAN_CD"
                    strSQL += "AND   SHO_JAN_CD = '" & .ReSNGL(strCD) & "'" & vbNewLine
                Case "SHO_SHO_CD"
                    strSQL += "AND   SHO_SHO_CD = '" & .ReSNGL(strCD) & "'" & vbNewLine
                Case "SHO_HSH_CD"
                    strSQL += "AND   SHO_HSH_CD = '" & .ReSNGL(strCD) & "'" & vbNewLine
                Case Else
                    strSQL += "AND   SHO_JAN_CD = '" & .ReSNGL(strCD) & "'" & vbNewLine
            End Select
        End With

        With ITZ99Z.p_ITZ09D
            ' The reader is shared through p_ITZ09D, so it is closed on both branches below before
            ' any other query can open it.
            Call .OpenReader(.p_oleRdr, strSQL)

            ' Only the first matching row is used.
            If .p_oleRdr.Read Then
                Call LPsubGetBindMstValue(CType(clcDetail.Item("txtFreeA" & strIndex), ITYP.ClsITY011), "txtFreeA", .p_oleRdr)
                Call LPsubGetBindMstValue(CType(clcDetail.Item("txtFreeB" & strIndex), ITYP.ClsITY011), "txtFreeB", .p_oleRdr)
                Call LPsubGetBindMstValue(CType(clcDetail.Item("txtFreeC" & strIndex), ITYP.ClsITY011), "txtFreeC", .p_oleRdr)
                Call LPsubGetBindMstValue(CType(clcDetail.Item("txtFreeD" & strIndex), ITYP.ClsITY011), "txtFreeD", .p_oleRdr)
                Call LPsubGetBindMstValue(CType(clcDetail.Item("txtFreeE" & strIndex), ITYP.ClsITY011), "txtFreeE", .p_oleRdr)
                Call LPsubGetBindMstValue(CType(clcDetail.Item("numFreeF" & strIndex), ITYP.ClsITY012), "numFreeF", .p_oleRdr)
                Call LPsubGetBindMstValue(CType(clcDetail.Item("numFreeG" & strIndex), ITYP.ClsITY012), "numFreeG", .p_oleRdr)
                CType(clcDetail.Item("numIrisu" & strIndex), ITYP.ClsITY012).ValueText = .GetDouble(.p_oleRdr, "SHO_IRISU")
                CType(clcDetail.Item("txtTani" & strIndex), ITYP.ClsITY011).Text = .GetString(.p_oleRdr, "SHO_TANI")
                CType(clcDetail.Item("numGentan" & strIndex), ITYP.ClsITY012).ValueText = .GetDouble(.p_oleRdr, "SHO_GEN_TAN")
                CType(clcDetail.Item("numBaitan" & strIndex), ITYP.ClsITY012).ValueText = .GetDouble(.p_oleRdr, "SHO_BAI_TAN")

                ' In constTCMT05 these two controls are overwritten after their bindings, so
                ' numFreeG holds SHO_FIL_NUM1, which numCalc_TextChanged later uses as a divisor.
                If ITZ99Z.p_intChainMod = constTCMT05 Then
                    CType(clcDetail.Item("numFreeG" & strIndex), ITYP.ClsITY012).ValueText = .GetDouble(.p_oleRdr, "SHO_FIL_NUM1")
                    CType(clcDetail.Item("txtFreeA" & strIndex), ITYP.ClsITY011).Text = .GetString(.p_oleRdr, "SHO_JAN_CD")
                End If

                ' The product master values are copied into the detail row so that the save uses
                ' the master data and not only what is on screen.
                drDNM.Item("DNM_JAN_CD") = .GetString(.p_oleRdr, "SHO_JAN_CD")
                drDNM.Item("DNM_SHO_CD") = .GetString(.p_oleRdr, "SHO_SHO_CD")
                drDNM.Item("DNM_HSH_CD") = .GetString(.p_oleRdr, "SHO_HSH_CD")
                drDNM.Item("DNM_SHO_NM") = .GetString(.p_oleRdr, "SHO_SHO_NM")
                drDNM.Item("DNM_SHO_KKK") = .GetString(.p_oleRdr, "SHO_SHO_KKK")
                drDNM.Item("DNM_SHO_IRO") = .GetString(.p_oleRdr, "SHO_SHO_IRO")
                drDNM.Item("DNM_SHO_SIZ") = .GetString(.p_oleRdr, "SHO_SHO_SIZ")
                drDNM.Item("DNM_IRISU") = .GetDouble(.p_oleRdr, "SHO_IRISU")
                drDNM.Item("DNM_TANI") = .GetString(.p_oleRdr, "SHO_TANI")
                drDNM.Item("DNM_GEN_TAN") = .GetDouble(.p_oleRdr, "SHO_GEN_TAN")
                drDNM.Item("DNM_BAI_TAN") = .GetDouble(.p_oleRdr, "SHO_BAI_TAN")
                drDNM.Item("DNM_OPT_TAN") = .GetDouble(.p_oleRdr, "SHO_OPT_TAN")
                ' Which master filler column goes into which row filler column depends on the
                ' chain mode; constTCMT03 and constTCMT40 copy the same source column into
                ' different targets.
                Select Case ITZ99Z.p_intChainMod
                    Case constTCMT03
                        drDNM.Item("DNM_FIL_CHR1") = .GetString(.p_oleRdr, "SHO_FIL_CHR1")
                    Case constTCMT40
                        drDNM.Item("DNM_FIL_CHR3") = .GetString(.p_oleRdr, "SHO_FIL_CHR1")
                End Select

                Select Case ITZ99Z.p_intChainMod
                    Case constTCMT05
                        drDNM.Item("DNM_FIL_NUM1") = .GetString(.p_oleRdr, "SHO_FIL_NUM1")
                    Case constTCMT02
                        drDNM.Item("DNM_FIL_CHR1") = .GetString(.p_oleRdr, "SHO_FIL_CHR1")
                        drDNM.Item("DNM_FIL_NUM2") = .GetDouble(.p_oleRdr, "SHO_OPT_TAN")
                End Select

                ' The reader is closed before the row is updated from the controls and before the
                ' totals run.
                .p_oleRdr.Close()

                ' Quantity-derived fields are copied from the current control values rather than
                ' recomputed here.
                drDNM.Item("DNM_HTN_SU") = CType(clcDetail.Item("numTanisu" & strIndex), ITYP.ClsITY012).ValueText
                drDNM.Item("DNM_GEN_GAK") = CType(clcDetail.Item("numGenkin" & strIndex), ITYP.ClsITY012).ValueText
                drDNM.Item("DNM_BAI_GAK") = CType(clcDetail.Item("numBaikin" & strIndex), ITYP.ClsITY012).ValueText

                Call LPsubSum()
                '集計処理
                Call LPsubBunCDEnabled()

                blnChange = True

            Else
                .p_oleRdr.Close()
            End If
        End With

        '大小分類を見るかを判定
        Call LPsubBunCDEnabled()

    End Sub

    ''' <summary>
    ''' Recomputes the cost amount, selling amount and unit count of one detail row from that row's
    ''' controls whenever a numeric field changes.
    ''' </summary>
    Private Sub numCalc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim dblIrisu As Double
        Dim dblSuryo As Double
        Dim intInpFlg As Integer = 0
        Dim decIrisu As Double = 0
        Dim intIndex As Integer
        Dim strIndex As String

        intIndex = LPintGetDisplayIndex(CType(sender, Control).Name)

        strIndex = intIndex.ToString


        dblIrisu = Convert.ToDouble(CType(clcDetail.Item("numIrisu" & strIndex), ITYP.ClsITY012).ValueText) '入数
        dblSuryo = Convert.ToDouble(CType(clcDetail.Item("numSuryo" & strIndex), ITYP.ClsITY012).ValueText) '数量
        Dim dblGentan As Double = Convert.ToDouble(CType(clcDetail.Item("numGentan" & strIndex), ITYP.ClsITY012).ValueText) '原単価
        Dim dblBaitan As Double = Convert.ToDouble(CType(clcDetail.Item("numBaitan" & strIndex), ITYP.ClsITY012).ValueText) '売単価
        Dim dblGenkin As Double
        Dim dblBaikin As Double
        Dim dblTanisu As Double
        Select Case ITZ99Z.p_intChainMod
            Case constTCMT05
                ' In constTCMT05 a non-empty numFreeG is read as a divisor for the selling amount;
                ' an empty value leaves it at 0, which disables the division.
                If Trim(CType(clcDetail.Item("numFreeG" & strIndex), ITYP.ClsITY012).ValueText) <> String.Empty Then
                    decIrisu = Convert.ToDouble(CType(clcDetail.Item("numFreeG" & strIndex), ITYP.ClsITY012).ValueText)   'DNM_FIL_NUM1
                End If

            Case constTCMT02
                dblTanisu = Convert.ToDouble(CType(clcDetail.Item("numTanisu" & strIndex), ITYP.ClsITY012).ValueText)

                ' The first nine characters of the sender's name tell whether the unit count
                ' itself was edited ("numTanisu" is exactly nine letters); in that case the
                ' quantity is derived from it below.
                Dim strCTL As String = CType(sender, Control).Name.Substring(0, 9)
                If strCTL = "numTanisu" Then
                    intInpFlg = 1
                Else
                    intInpFlg = 0
                End If

            Case constTCMT33
                dblTanisu = Convert.ToDouble(CType(clcDetail.Item("numTanisu" & strIndex), ITYP.ClsITY012).ValueText)
        End Select

        Select Case ITZ99Z.p_intChainMod
            Case constTCMT05
                dblGenkin = dblGentan * dblSuryo
                If decIrisu > 0 Then
                    ' Example: selling unit price 100, quantity 24 and divisor 12 give a selling
                    ' amount of 200.
                    dblBaikin = dblBaitan * dblSuryo / decIrisu
                Else
                    dblBaikin = dblBaitan * dblSuryo
                End If
                ' A zero pack quantity gives a unit count of 0 instead of dividing by zero.
                If dblIrisu = 0 Then
                    dblTanisu = 0
                Else
                    dblTanisu = dblSuryo / dblIrisu
                End If

            Case constTCMT02
                Dim dblFreeF As Double = Convert.ToDouble(CType(clcDetail.Item("numFreeF" & strIndex), ITYP.ClsITY012).ValueText)
                If intInpFlg = 1 Then
                    ' Example: an edited unit count of 3 with a pack quantity of 12 gives a
                    ' quantity of 36.
                    dblSuryo = dblTanisu * dblIrisu

                End If
                ' strTA_KBN decides whether the amounts multiply the quantity or the numFreeF
                ' value; if it matches neither constant, both amounts stay 0.
                If strTA_KBN = constINPUTA Then
                    dblGenkin = dblGentan * dblSuryo
                    dblBaikin = dblBaitan * dblSuryo
                ElseIf strTA_KBN = constINPUTG Then
                    dblGenkin = dblGentan * dblFreeF
                    dblBaikin = dblBaitan * dblFreeF
                End If

            Case constTCMT33
                dblGenkin = dblGentan * dblSuryo
                dblBaikin = dblBaitan * dblSuryo
                If dblIrisu = 0 Then
                    dblTanisu = 0
                Else
                    ' In constTCMT33 the unit count is recomputed only when it is already
                    ' non-zero, so a unit count of 0 stays 0 whatever the quantity.
                    If dblTanisu <> 0 Then
                        dblTanisu = dblSuryo / dblIrisu
                    End If
                End If

            Case Else
                dblGenkin = dblGentan * dblSuryo
                dblBaikin = dblBaitan * dblSuryo
                If dblIrisu = 0 Then
                    dblTanisu = 0
                Else
                    dblTanisu = dblSuryo / dblIrisu
                End If
        End Select

        If ITZ99Z.p_intChainMod = constTCMT02 Then
            ' constTCMT02 rounds with mode argument 2 and the other chain modes use 1; the decimal
            ' places always come from the row-1 controls for every row.
            dblGenkin = Convert.ToDouble(Me.LPdecOpeRound("numGenkin", CDec(dblGenkin), Me.numGenkin1.DecimalPlace, 2))
            dblBaikin = Convert.ToDouble(Me.LPdecOpeRound("numBaikin", CDec(dblBaikin), Me.numBaikin1.DecimalPlace, 2))
            dblTanisu = Convert.ToDouble(Me.LPdecOpeRound("numTanisu", CDec(dblTanisu), Me.numTanisu1.DecimalPlace, 2))
            ' alart is indexed by display row, so each row warns only once about a cost amount
            ' above 300000 (for example 350000) until register clears the flags.
            If alart(intIndex) <> 1 Then
                If dblGenkin > 300000 Then
                    '2015/06/26 TCMT02対応 change
                    Call ITZ99Z.p_ITZ09C.ShowMsgBox(91, strIndex & "行目の原価金額が３０万円を超えています。" & vbNewLine & "数量、原単価を確認して下さい。", Me.Text)
                    alart(intIndex) += 1
                End If
            End If
        Else
            dblGenkin = Convert.ToDouble(Me.LPdecOpeRound("numGenkin", CDec(dblGenkin), Me.numGenkin1.DecimalPlace, 1))
            dblBaikin = Convert.ToDouble(Me.LPdecOpeRound("numBaikin", CDec(dblBaikin), Me.numBaikin1.DecimalPlace, 1))
            dblTanisu = Convert.ToDouble(Me.LPdecOpeRound("numTanisu", CDec(dblTanisu), Me.numTanisu1.DecimalPlace, 1))
        End If

        ' The rounded results are written back into the row's controls.
        CType(clcDetail.Item("numGenkin" & strIndex), ITYP.ClsITY012).ValueText = dblGenkin
        CType(clcDetail.Item("numBaikin" & strIndex), ITYP.ClsITY012).ValueText = dblBaikin
        CType(clcDetail.Item("numTanisu" & strIndex), ITYP.ClsITY012).ValueText = dblTanisu

        '2008/12/13 Add Start
        Select Case ITZ99Z.p_intChainMod
            Case constTCMT02
                ' Only constTCMT02 writes the quantity back, because only that branch can derive
                ' the quantity from the unit count.
                CType(clcDetail.Item("numSuryo" & strIndex), ITYP.ClsITY012).ValueText = dblSuryo
        End Select
        '2008/12/13 Add End


    End Sub

    ''' <summary>
    ''' Copies an edited header field into the single header row, drcDNHTemp row 0, using the
    ''' control's name as the binding key.
    ''' </summary>
    Private Sub txtHeader_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim txtTemp As ITYP.ClsITY011 = CType(sender, ITYP.ClsITY011)

        ' Read-only controls are skipped, so values filled in by code while a field is locked
        ' neither reach the row nor set blnChange.
        If txtTemp.ReadOnly = True Then
        Else
            Call LPsubSetBindTrnValue(CType(sender, Control).Name, CType(sender, Control), drcDNHTemp.Item(0), False)
            blnChange = True
        End If
    End Sub

    ''' <summary>
    ''' Copies an edited free-text detail field into its DataRow through the binding of its field
    ''' family.
    ''' </summary>
    Private Sub txtDetail_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim txtTemp As ITYP.ClsITY011 = CType(sender, ITYP.ClsITY011)
        Dim strSyurui As String

        If txtTemp.ReadOnly = True Then
        Else
            Dim intIndex As Integer = LPintGetDataIndex(CType(sender, Control).Name)
            Dim drDNM As DataRow = drcDNMTemp.Item(intIndex)

            Select Case CType(sender, Control).Name
                ' These Case ranges compare strings, not numbers, so a name matches when it sorts
                ' between "txtFreeA1" and "txtFreeA" followed by c_INTMAXDETAIL.
                Case "txtFreeA1" To "txtFreeA" & c_INTMAXDETAIL.ToString
                    strSyurui = "txtFreeA"
                    ' The family name without the row suffix is passed as the binding key, so all
                    ' rows of one family share one binding.
                    Call LPsubSetBindTrnValue(strSyurui, CType(sender, Control), drDNM, False)

                Case "txtFreeB1" To "txtFreeB" & c_INTMAXDETAIL.ToString
                    strSyurui = "txtFreeB"
                    Call LPsubSetBindTrnValue(strSyurui, CType(sender, Control), drDNM, False)

                Case "txtFreeC1" To "txtFreeC" & c_INTMAXDETAIL.ToString
                    strSyurui = "txtFreeC"
                    Call LPsubSetBindTrnValue(strSyurui, CType(sender, Control), drDNM, False)

                Case "txtFreeD1" To "txtFreeD" & c_INTMAXDETAIL.ToString
                    strSyurui = "txtFreeD"
                    Call LPsubSetBindTrnValue(strSyurui, CType(sender, Control), drDNM, False)

                Case "txtFreeE1" To "txtFreeE" & c_INTMAXDETAIL.ToString
                    strSyurui = "txtFreeE"
                    Call LPsubSetBindTrnValue(strSyurui, CType(sender, Control), drDNM, False)

                Case Else
                    ' Controls outside the five families return without setting blnChange.
                    Exit Sub
            End Select
            blnChange = True

        End If
    End Sub
End Class
