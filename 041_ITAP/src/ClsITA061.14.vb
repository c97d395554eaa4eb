' Handles the toolbar, the product-code combos, the numeric detail fields and the header text
' boxes of a slip-correction form. Toolbar buttons 1–3 set the function mode `intKinouMode` (0
' inquiry, 1 registration, 2 deletion) and, once the slip number passes `LPblnCheckDenNo`, move to
' screen 1 through `LPsubChangeMode`. Button 4 then inserts, updates or deletes, depending on that
' mode. Detail rows are kept in the `drcDNMTemp` rows and the header in `drcDNHTemp(0)`, and the
' on-screen controls are found by name plus row index in `clcDetail`. Edits set the shared
' `blnChange` flag, which the Back button checks. In chain mode 3, the per-row `alart` flags that
' limit the cost-amount warning are reset after each execute.
Imports ITOP

Partial Public Class ClsITA061
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------------
    '　店別仕入高訂正
    '------------------------------------------------------------------------------------

    '/**************************************************************************/
    '/* 機能      :各クラスモジュールで使用する変数定義                        */
    '/* 関数名    :                                                            */
    '/* 説明      :                                                            */
    '/**************************************************************************/

    '//20040909 イニシャル計算用変数

    '/**************************************************************************/
    '/* 機能      :コントロールイベント                                        */
    '/* 関数名    :ctlToolBar_ButtonClick                                      */
    '/* 説明      :ツールバー。                                                */
    '/**************************************************************************/
    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object _
                                       , ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) _
                                       Handles ctlToolBar.ButtonClick _
                                               , ctlToolBar_Exit.ButtonClick _
                                               , ctlToolBar_Proof.ButtonClick

        ' Used only to clear `alart(1)` to `alart(6)` after an execute in chain mode 3.
        Dim IntCnt As Integer               'ループカウンタ

        ' Routes on the sender's control name, because one handler serves three toolbars; only the
        ' main `ctlToolBar` goes on to the button-index dispatch below.
        Select Case CType(sender, System.Windows.Forms.Control).Name
            Case "ctlToolBar_Exit"
                Me.Close()
                Exit Sub
            ' Events are switched off around the call to `LPsubCallITA038` and switched back on
            ' afterwards, so that control changes made while the other screen runs do not reach
            ' this form's change handlers.
            Case "ctlToolBar_Proof"
                'イベントを発生させない
                Call LPsubSetEvent(False)
                '伝票開封を行う
                Call LPsubCallITA038()
                'イベントを発生させる
                Call LPsubSetEvent(True)
                Exit Sub
            Case "ctlToolBar"
            ' Any other sender is ignored.
            Case Else
                Exit Sub
        End Select

        With ctlToolBar
            ' Button positions are fixed by index: 0 Back, 1 Inquiry, 2 Registration, 3 Deletion,
            ' 4 Execute, 5 Print, 6 End.
            Select Case .Buttons.IndexOf(e.Button)
                Case 0  '前の画面へ
                    ' Unsaved edits (`blnChange`) need an OK before leaving; Cancel keeps the user
                    ' on the current screen with the data intact.
                    If blnChange Then
                        If MsgBox("内容が変更されています。", MsgBoxStyle.OkCancel + MsgBoxStyle.Information _
                                  , Text.Split("(")(0)) = MsgBoxResult.Cancel Then

                            Exit Sub
                        End If
                    End If
                    With Me
                        ' Inquiry and registration go back to screen 0 only from screen 1;
                        ' deletion always goes back to screen 0. In every other case Back does
                        ' nothing.
                        Select Case intKinouMode
                            Case 0 '照会
                                Select Case intGamenMode
                                    Case 1
                                        Call LPsubChangeMode(0, intKinouMode)
                                        Exit Sub
                                End Select
                            Case 1 '登録
                                Select Case intGamenMode
                                    Case 1
                                        Call LPsubChangeMode(0, intKinouMode)
                                        Exit Sub
                                End Select
                            Case 2 '削除
                                Call LPsubChangeMode(0, intKinouMode)
                                Exit Sub
                        End Select
                    End With
                Case 1 '照会
                    ' Each function button sets the mode first, because `LPblnCheckDenNo` and
                    ' `LPsubChangeMode` both receive it. The screen moves to 1 only when the check
                    ' returns True.
                    intKinouMode = 0
                    '入力されている伝票が既に存在するかチェックする
                    If LPblnCheckDenNo(intKinouMode) = True Then
                        Call LPsubChangeMode(1, intKinouMode)
                    End If
                Case 2 '登録
                    intKinouMode = 1
                    '入力されている伝票が既に存在するかチェックする
                    If LPblnCheckDenNo(intKinouMode) = True Then
                        Call LPsubChangeMode(1, intKinouMode)
                    End If
                Case 3 '削除
                    intKinouMode = 2
                    '入力されている伝票が既に存在するかチェックする
                    If LPblnCheckDenNo(intKinouMode) = True Then
                        Call LPsubChangeMode(1, intKinouMode)
                    End If

                ' Execute applies the pending change to the database for the current mode and, on
                ' success, returns to screen 0 in inquiry mode. Every failed check or database
                ' call exits early, so the entered data stays on screen.
                Case 4 '伝票を作成（次作成）
                    'システム日付で更新のため
                    '「DateTime.Today.ToShortDateString()」以外の時

                    '2004/06/27 変更
                    If Format(System.DateTime.Now, "yyyy").Length < 4 Then
                        strNow = ITZ99Z.p_ITZ09B.EditDateSrash(Mid(ITZ99Z.p_ITZ09B.GetSeireki(Format(System.DateTime.Now, "yyMMdd"), ITZ99Z.p_ITZ09E.p_dsiTeranConf.Tables(0)), 3, 6)) & " " & Format(Date.Now, "HH:mm:ss")
                    Else
                        strNow = Format(Date.Now, "yyyy/MM/dd HH:mm:ss")
                    End If

                    Select Case intKinouMode
                        Case 0 '照会
                            Select Case intGamenMode
                                ' In inquiry mode on screen 1, Execute creates a new slip, so the
                                ' number must not already exist. Header and detail checks must
                                ' both pass before `LPblnInsertDB` runs.
                                Case 1
                                    '入力されている伝票が既に存在するかチェックする
                                    If LPblnIsExistDenNo(cboDen.Text) = True Then
                                        '伝票番号重複
                                        ITZ99Z.p_ITZ09C.ShowMsgBox(92, "入力した伝票番号は既に存在するため、" & _
                                                                       "データの作成ができませんでした" & ControlChars.CrLf & _
                                                                       "伝票番号を確認してください" & _
                                                                       ControlChars.CrLf & ControlChars.CrLf & _
                                                                       "戻るボタンより、伝票番号入力を再度行なってください", Me.Text)
                                        Exit Sub
                                    Else
                                        If LPblnCheckHeader(intKinouMode) = True Then       'ヘッダーのチェック
                                            If LPblnCheckDetail(intKinouMode) = True Then   '明細のチェック
                                                If LPblnInsertDB() = True Then              'INSERT処理
                                                    '印字画面表示
                                                    If ITZ99Z.p_intChainMod <> 3 Then
                                                        If ITZ99Z.p_ITZ09C.ShowMsgBox(94, "伝票を印刷しますか？", Me.Text) = MsgBoxResult.Yes Then
                                                            Call LPsubPrint()
                                                        End If
                                                    End If
                                                    Call LPsubChangeMode(0, 0)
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
                            End Select
                        Case 1 '登録
                            Select Case intGamenMode
                                ' Registration on screen 1 rewrites an existing slip through
                                ' `LPblnUpdateDB`, after the same header and detail checks used
                                ' for insertion.
                                Case 1
                                    If LPblnCheckHeader(intKinouMode) = True Then       'ヘッダーのチェック
                                        If LPblnCheckDetail(intKinouMode) = True Then   '明細のチェック
                                            If LPblnUpdateDB() = True Then              'UPDATE処理
                                                Call LPsubChangeMode(0, 0)
                                            Else
                                                Exit Sub
                                            End If
                                        Else
                                            Exit Sub
                                        End If
                                    Else
                                        Exit Sub
                                    End If
                            End Select
                        Case 2 '削除
                            ' Deletion runs `LPblnDeleteDB` with no header or detail check.
                            If LPblnDeleteDB() = True Then          'DELETE処理
                                Call LPsubChangeMode(0, 0)
                            Else
                                Exit Sub
                            End If
                    End Select

                    ' This reset is reached after a successful save, and also when the mode and
                    ' screen combination did nothing. It re-arms the 300,000 cost-amount warning
                    ' for rows 1 to 6.
                    Select Case ITZ99Z.p_intChainMod
                        Case 3                                      '///20040914
                            For IntCnt = 1 To 6
                                alart(IntCnt) = 0
                            Next
                    End Select

                Case 5 '印刷
                    Call LPsubPrint()

                Case 6   '終了
                    'イベントを発生させない
                    Call LPsubSetEvent(False)
                    ' Events are disabled around `LPsubCallITE011` in the same way as for the
                    ' Proof toolbar.
                    Call LPsubCallITE011()
                    'イベントを発生させる
                    Call LPsubSetEvent(True)
            End Select
        End With
    End Sub


    ''' <summary>
    ''' When a product code is chosen in a detail row, looks the product up in `ITMSHO` and copies
    ''' its data into both the row's controls and its `drcDNMTemp` data row. If the text is empty or
    ''' nothing matches, the data row and controls are reset to blanks and zeros instead.
    ''' </summary>
    Private Sub cboShoCD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'メニューマスタを検索しない
        Dim cboItem As System.Windows.Forms.ComboBox
        ' The data row is found by `LPintGetDataIndex` and the controls by `LPintGetDisplayIndex`,
        ' so the on-screen row position and the data row position can differ.
        Dim drcDetailTemp As DataRow

        Dim strShoCD As String              '商品コード
        Dim strSQL As String
        Dim intKeyIndex As Integer
        Dim strKeyIndex As String

        cboItem = CType(sender, System.Windows.Forms.ComboBox)
        '//20040908 st
        Dim dblGENGAKU As Double
        '//20040908 ed

        drcDetailTemp = drcDNMTemp(LPintGetDataIndex(cboItem.Name))
        intKeyIndex = LPintGetDisplayIndex(cboItem.Name)
        strKeyIndex = intKeyIndex.ToString

        ' Empty or all-blank text skips the lookup and falls through to the reset block at the
        ' end.
        If cboItem.Text.Trim = "" Then
        Else
            ' A combo text such as "123:ABC" gives the code "123"; text with no colon is used
            ' whole.
            If (cboItem.Text.IndexOf(":") < 0) = True Then
                strShoCD = cboItem.Text
            Else
                strShoCD = cboItem.Text.Substring(0, cboItem.Text.IndexOf(":"))
            End If

            strSQL = "SELECT *" & ControlChars.CrLf
            strSQL = strSQL & "FROM  ITMSHO" & ControlChars.CrLf                '//マスタ移行に係わる対応
            strSQL = strSQL & "WHERE SHO_SYA_CD = '" & ITZ99Z.p_strChainCD & "'" & ControlChars.CrLf
            strSQL = strSQL & "AND   SHO_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'" & ControlChars.CrLf
            strSQL = strSQL & "AND   SHO_DEL_F = 0" & ControlChars.CrLf         '//マスタ修正に係わる対応20030819

            ' The column matched against the code comes from the "BINDMST" setting for `cboShoCD`;
            ' `SHO_JAN_CD` is used when the setting is anything other than the three listed
            ' columns.
            With ITZ99Z.p_ITZ09A
                '//20040323 ADD コード別にID変更
                Select Case LPstrGetFuncInfo("cboShoCD", "BINDMST").Trim
                    Case "SHO_JAN_CD"
                        strSQL = strSQL & "AND   SHO_JAN_CD = '" & .ReSNGL(strShoCD) & "'" & ControlChars.CrLf
                    Case "SHO_SHO_CD"
                        strSQL = strSQL & "AND   SHO_SHO_CD = '" & .ReSNGL(strShoCD) & "'" & ControlChars.CrLf
                    Case "SHO_HSH_CD"
                        strSQL = strSQL & "AND   SHO_HSH_CD = '" & .ReSNGL(strShoCD) & "'" & ControlChars.CrLf
                    Case Else
                        strSQL = strSQL & "AND   SHO_JAN_CD = '" & .ReSNGL(strShoCD) & "'" & ControlChars.CrLf
                End Select

            End With

            With ITZ99Z.p_ITZ09D
                ' The reader is opened on the shared `p_oleRdr` and closed on both the no-row and
                ' the found path before anything else can use it.
                Call .OpenReader(.p_oleRdr, strSQL)
                If .p_oleRdr.Read = False Then
                    .p_oleRdr.Close()
                Else

                    '商品名称
                    LPsubGetBindMstValue(CType(clcDetail("txtFreeA" & strKeyIndex), ITYP.ClsITY011) _
                                         , "txtFreeA", .p_oleRdr)
                    ' The free fields A–E and F–G are filled through `LPsubGetBindMstValue`, with
                    ' the control name deciding which master column is read.
                    LPsubGetBindMstValue(CType(clcDetail("txtFreeB" & strKeyIndex), ITYP.ClsITY011) _
                                         , "txtFreeB", .p_oleRdr)
                    LPsubGetBindMstValue(CType(clcDetail("txtFreeC" & strKeyIndex), ITYP.ClsITY011) _
                                         , "txtFreeC", .p_oleRdr)
                    LPsubGetBindMstValue(CType(clcDetail("txtFreeD" & strKeyIndex), ITYP.ClsITY011) _
                                         , "txtFreeD", .p_oleRdr)
                    LPsubGetBindMstValue(CType(clcDetail("txtFreeE" & strKeyIndex), ITYP.ClsITY011) _
                                         , "txtFreeE", .p_oleRdr)

                    LPsubGetBindMstValue(CType(clcDetail("numFreeF" & strKeyIndex), ITYP.ClsITY012) _
                                         , "numFreeF", .p_oleRdr)
                    LPsubGetBindMstValue(CType(clcDetail("numFreeG" & strKeyIndex), ITYP.ClsITY012) _
                                         , "numFreeG", .p_oleRdr)
                    CType(clcDetail("numIrisu" & strKeyIndex), ITYP.ClsITY012).ValueText = CDec(.GetDouble(.p_oleRdr, "SHO_IRISU"))
                    CType(clcDetail("txtTani" & strKeyIndex), ITYP.ClsITY011).Text = .GetString(.p_oleRdr, "SHO_TANI")
                    CType(clcDetail("numGentan" & strKeyIndex), ITYP.ClsITY012).ValueText = CDec(.GetDouble(.p_oleRdr, "SHO_GEN_TAN"))
                    CType(clcDetail("numBaitan" & strKeyIndex), ITYP.ClsITY012).ValueText = CDec(.GetDouble(.p_oleRdr, "SHO_BAI_TAN"))
                    ' These assignments overwrite values just set by `LPsubGetBindMstValue`: in
                    ' chain mode 2 for `numFreeG` and `txtFreeA`, and in chain mode 9 for
                    ' `txtFreeA`.
                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            CType(clcDetail("numFreeG" & strKeyIndex), ITYP.ClsITY012).ValueText = CDec(.GetDouble(.p_oleRdr, "SHO_FIL_NUM1"))
                            CType(clcDetail("txtFreeA" & strKeyIndex), ITYP.ClsITY011).Text = .GetString(.p_oleRdr, "SHO_JAN_CD")
                        Case 9
                            CType(clcDetail("txtFreeA" & strKeyIndex), ITYP.ClsITY011).Text = .GetString(.p_oleRdr, "SHO_JAN_CD")
                    End Select

                    '商品マスタに値段があれば変更
                    drcDetailTemp("DNM_JAN_CD") = .GetString(.p_oleRdr, "SHO_JAN_CD")
                    ' The master's code, name and price columns are copied into the detail row,
                    ' replacing whatever the row held before.
                    drcDetailTemp("DNM_SHO_CD") = .GetString(.p_oleRdr, "SHO_SHO_CD")		'//商品コード
                    drcDetailTemp("DNM_HSH_CD") = .GetString(.p_oleRdr, "SHO_HSH_CD")
                    drcDetailTemp("DNM_SHO_NM") = .GetString(.p_oleRdr, "SHO_SHO_NM")
                    drcDetailTemp("DNM_SHO_KKK") = .GetString(.p_oleRdr, "SHO_SHO_KKK")
                    drcDetailTemp("DNM_SHO_IRO") = .GetString(.p_oleRdr, "SHO_SHO_IRO")
                    drcDetailTemp("DNM_SHO_SIZ") = .GetString(.p_oleRdr, "SHO_SHO_SIZ")
                    drcDetailTemp("DNM_IRISU") = .GetDouble(.p_oleRdr, "SHO_IRISU")
                    drcDetailTemp("DNM_TANI") = .GetString(.p_oleRdr, "SHO_TANI")
                    drcDetailTemp("DNM_GEN_TAN") = .GetDouble(.p_oleRdr, "SHO_GEN_TAN")
                    drcDetailTemp("DNM_BAI_TAN") = .GetDouble(.p_oleRdr, "SHO_BAI_TAN")
                    drcDetailTemp("DNM_OPT_TAN") = .GetDouble(.p_oleRdr, "SHO_OPT_TAN")
                    '//20040528 st 元帳使用
                    Select Case ITZ99Z.p_intChainMod
                        Case 1
                            drcDetailTemp("DNM_FIL_CHR1") = .GetString(.p_oleRdr, "SHO_FIL_CHR1")
                    End Select
                    '//20040528 ed

                    '//20040908 st
                    Select Case ITZ99Z.p_intChainMod
                        Case 2
                            drcDetailTemp("DNM_FIL_NUM1") = .GetString(.p_oleRdr, "SHO_FIL_NUM1")
                        ' In chain mode 3, `SHO_OPT_TAN` is stored in `DNM_FIL_NUM2` as well as in
                        ' `DNM_OPT_TAN`.
                        Case 3
                            '元帳の時はDB値が違う
                            drcDetailTemp("DNM_FIL_CHR1") = .GetString(.p_oleRdr, "SHO_FIL_CHR1")
                            drcDetailTemp("DNM_FIL_NUM2") = .GetDouble(.p_oleRdr, "SHO_OPT_TAN")
                    End Select
                    .p_oleRdr.Close()

                    Select Case ITZ99Z.p_intChainMod
                        Case 3
                            If strTA_KBN = "3" Then
                                dblGENGAKU = (drcDetailTemp("DNM_FIL_NUM2") * drcDetailTemp("DNM_GEN_TAN"))
                            End If
                    End Select  '//20040908 ed

                    ' The unit count and the amounts are stored from the controls as they stand at
                    ' this point, not recomputed here.
                    drcDetailTemp("DNM_HTN_SU") = CType(clcDetail("numTanisu" & strKeyIndex), ITYP.ClsITY012).ValueText
                    drcDetailTemp("DNM_GEN_GAK") = CType(clcDetail("numGenkin" & strKeyIndex), ITYP.ClsITY012).ValueText
                    drcDetailTemp("DNM_BAI_GAK") = CType(clcDetail("numBaikin" & strKeyIndex), ITYP.ClsITY012).ValueText

                    ' Totals are recalculated and the category code left editable before
                    ' `blnChange` is set. The early exit keeps the reset block below from running
                    ' after a successful lookup.
                    Call LPsubSum()
                    '分類カテゴリＣＤは変更できるようにする
                    Call LPsubBunCDEnabled() '//20030731
                    blnChange = True
                    Exit Sub
                End If
            End With
        End If
        'ミスがあればデフォルト値を代入

        drcDetailTemp("DNM_JAN_CD") = ""
        ' Reset block: clears the product fields and zeroes every count, price and amount of the
        ' row, plus the filler fields used by chain modes 2, 3 and 9.
        drcDetailTemp("DNM_SHO_CD") = ""
        drcDetailTemp("DNM_HSH_CD") = ""
        drcDetailTemp("DNM_SHO_NM") = ""
        drcDetailTemp("DNM_SHO_KKK") = ""
        drcDetailTemp("DNM_SHO_IRO") = ""
        drcDetailTemp("DNM_SHO_SIZ") = ""
        drcDetailTemp("DNM_IRISU") = 0
        drcDetailTemp("DNM_TANI") = ""
        drcDetailTemp("DNM_SU") = 0
        drcDetailTemp("DNM_GEN_TAN") = 0
        drcDetailTemp("DNM_BAI_TAN") = 0
        drcDetailTemp("DNM_HTN_SU") = 0
        drcDetailTemp("DNM_GEN_GAK") = 0
        drcDetailTemp("DNM_BAI_GAK") = 0
        Select Case ITZ99Z.p_intChainMod
            Case 2
                drcDetailTemp("DNM_FIL_NUM1") = 0
            Case 3
                drcDetailTemp("DNM_FIL_CHR1") = ""
                drcDetailTemp("DNM_FIL_NUM2") = 0
            Case 9
                drcDetailTemp("DNM_FIL_CHR1") = ""
                drcDetailTemp("DNM_FIL_NUM1") = 0
        End Select

        ' The controls are refilled from the row just cleared, so the screen matches the data row;
        ' `Val` turns the stored values into numbers for the numeric controls.
        CType(clcDetail("txtFreeA" & strKeyIndex), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeA", drcDetailTemp)
        CType(clcDetail("txtFreeB" & strKeyIndex), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeB", drcDetailTemp)
        CType(clcDetail("txtFreeC" & strKeyIndex), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeC", drcDetailTemp)
        CType(clcDetail("txtFreeD" & strKeyIndex), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeD", drcDetailTemp)
        CType(clcDetail("txtFreeE" & strKeyIndex), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeE", drcDetailTemp)

        CType(clcDetail("numIrisu" & strKeyIndex), ITYP.ClsITY012).ValueText = Val(drcDetailTemp("DNM_IRISU"))
        CType(clcDetail("txtTani" & strKeyIndex), ITYP.ClsITY011).Text = CStr(drcDetailTemp("DNM_TANI"))
        CType(clcDetail("numTanisu" & strKeyIndex), ITYP.ClsITY012).ValueText = Val(drcDetailTemp("DNM_HTN_SU"))
        CType(clcDetail("numSuryo" & strKeyIndex), ITYP.ClsITY012).ValueText = Val(drcDetailTemp("DNM_SU"))
        CType(clcDetail("numFreeF" & strKeyIndex), ITYP.ClsITY012).ValueText = Val(LPstrGetBindTrnValue("numFreeF", drcDetailTemp))
        CType(clcDetail("numFreeG" & strKeyIndex), ITYP.ClsITY012).ValueText = Val(LPstrGetBindTrnValue("numFreeG", drcDetailTemp))

        CType(clcDetail("numGentan" & strKeyIndex), ITYP.ClsITY012).ValueText = Val(drcDetailTemp("DNM_GEN_TAN"))
        CType(clcDetail("numBaitan" & strKeyIndex), ITYP.ClsITY012).ValueText = Val(drcDetailTemp("DNM_BAI_TAN"))

        CType(clcDetail("numGenkin" & strKeyIndex), ITYP.ClsITY012).ValueText = Val(drcDetailTemp("DNM_GEN_GAK"))
        CType(clcDetail("numBaikin" & strKeyIndex), ITYP.ClsITY012).ValueText = Val(drcDetailTemp("DNM_BAI_GAK"))

        Call LPsubSum()
        '分類カテゴリＣＤは変更できるようにする
        Call LPsubBunCDEnabled() '//20030731
        blnChange = True
    End Sub

    ''' <summary>
    ''' Recomputes one detail row's cost amount, sales amount and unit count from its quantity,
    ''' pieces-per-case and unit prices, using the rules of the current chain mode. The results are
    ''' rounded and written back into the row's controls.
    ''' </summary>
    Private Sub numCalc_TextChanged(ByVal sender As Object, _
                                    ByVal e As System.EventArgs)

        Dim numItem As ITYP.ClsITY012
        numItem = CType(sender, ITYP.ClsITY012)
        'コントロールのIndex取得

        Dim dblIrisu As Double                              '入数
        Dim dblSuryo As Double                              '数量
        Dim dblGentan As Double                             '原単価
        Dim dblBaitan As Double                             '売単価
        Dim dblGenKin As Double                             '原金額
        Dim dblBaikin As Double                             '売金額
        Dim dblTanisu As Double                             '単位数
        Dim strKeyIndex As String                           'コントロールインデックス文字列
        Dim blnTanisuF As Integer = 0                       '単位数変更フラグ
        Dim strTanisuNama As String                         '単位数コントロール名
        Dim strFreeG As Double = 0                          '//20040908

        '計算の元になる数字を変数に代入
        Dim intKeyIndex As Integer = LPintGetDisplayIndex(CType(sender, System.Windows.Forms.Control).Name)
        strKeyIndex = intKeyIndex.ToString

        dblIrisu = CType(clcDetail("numIrisu" & strKeyIndex), ITYP.ClsITY012).ValueText
        dblSuryo = CType(clcDetail("numSuryo" & strKeyIndex), ITYP.ClsITY012).ValueText
        dblGentan = CType(clcDetail("numGentan" & strKeyIndex), ITYP.ClsITY012).ValueText
        dblBaitan = CType(clcDetail("numBaitan" & strKeyIndex), ITYP.ClsITY012).ValueText

        '訂正数を伝票区分ごとに代入
        Select Case ITZ99Z.p_intChainMod
            ' In chain mode 2, `numFreeG` is a divisor for the sales amount; it stays 0 when the
            ' field is blank.
            Case 2
                '//20030814 条件追加
                If Trim(CType(clcDetail("numFreeG" & strKeyIndex), ITYP.ClsITY012).ValueText) = "" Then
                Else
                    strFreeG = CType(clcDetail("numFreeG" & strKeyIndex), ITYP.ClsITY012).ValueText
                End If
            Case 3
                dblTanisu = CType(clcDetail("numTanisu" & strKeyIndex), ITYP.ClsITY012).ValueText
                ' The first nine characters of the sender's name show whether the user edited the
                ' unit count itself. In that case quantity is derived from the unit count instead
                ' of the other way round.
                strTanisuNama = CType(sender, ITYP.ClsITY012).Name.Substring(0, 9)
                If strTanisuNama = "numTanisu" Then
                    blnTanisuF = 1
                Else
                    blnTanisuF = 0
                End If
        End Select

        Select Case ITZ99Z.p_intChainMod
            Case 2
                '原売金額計算
                dblGenKin = dblGentan * dblSuryo
                '//20030814 ST-BRINENEX
                If strFreeG > 0 Then
                    dblBaikin = (dblBaitan * dblSuryo) / strFreeG
                Else
                    dblBaikin = dblBaitan * dblSuryo
                End If
                ' With pieces-per-case 0, the unit count is set to 0 rather than dividing by zero.
                If dblIrisu = 0 Then
                    dblTanisu = 0
                Else
                    dblTanisu = dblSuryo / dblIrisu
                End If
                '//20030814 ED-BRINENEX
            Case 3
                Dim intFreeF As Double
                intFreeF = CType(clcDetail("numFreeF" & strKeyIndex), ITYP.ClsITY012).ValueText
                ' Example in chain mode 3: a unit count of 4 entered with pieces-per-case 6 gives
                ' quantity 24. Quantity is written back to its control at the end.
                If blnTanisuF = 1 Then
                    dblSuryo = dblTanisu * dblIrisu         '数量計算時は単位数が数量に減る数を省く
                End If
                ' In chain mode 3, amounts use quantity when `strTA_KBN` is "1" and `numFreeF`
                ' when it is "3". For any other value both amounts stay 0.
                If strTA_KBN = "1" Then
                    '原売金額計算
                    dblGenKin = dblGentan * dblSuryo
                    dblBaikin = dblBaitan * dblSuryo
                ElseIf strTA_KBN = "3" Then
                    '//20040908 デリカは踏襲
                    'デリカは数量 * 単価 の計算方法に変更
                    '訂正数も計算の対象としたいが計算原因の為の対応
                    '原売金額計算
                    dblGenKin = dblGentan * intFreeF
                    dblBaikin = dblBaitan * intFreeF
                End If
            Case 9
                '原売金額計算
                dblGenKin = dblGentan * dblSuryo
                dblBaikin = dblBaitan * dblSuryo
                If dblIrisu = 0 Then
                    dblTanisu = 0
                Else
                    '//20040709 単位数の計算を切り上げに変更
                    'イズミヤ用に対応
                    If (dblSuryo / dblIrisu) - Int(dblSuryo / dblIrisu) > 0 Then
                        dblTanisu = Int(dblSuryo / dblIrisu) + 1
                    Else
                        dblTanisu = Int(dblSuryo / dblIrisu)
                    End If
                End If
            Case Else
                '原売金額計算
                dblGenKin = dblGentan * dblSuryo
                dblBaikin = dblBaitan * dblSuryo
                If dblIrisu = 0 Then
                    dblTanisu = 0
                Else
                    dblTanisu = dblSuryo / dblIrisu
                End If
        End Select

        '小数点第何位で四捨五入するか
        Select Case ITZ99Z.p_intChainMod
            Case 3
                dblGenKin = LPdecOpeRound("numGenkin", dblGenKin, numGenkin1.DecimalPlace, 2) '///20040915　ST
                dblBaikin = LPdecOpeRound("numBaikin", dblBaikin, numBaikin1.DecimalPlace, 2) '///20040915　ST
                dblTanisu = LPdecOpeRound("numTanisu", dblTanisu, numTanisu1.DecimalPlace, 2) '///20040915　ST
                '//20040914 ●ST DARUMA単価注意
                If alart(strKeyIndex) <> 1 Then
                    If dblGenKin > 300000 Then
                        ITZ99Z.p_ITZ09C.ShowMsgBox(91, strKeyIndex & _
                                                    "行目の原価金額が３０万円を超えています。" & _
                                                    ControlChars.CrLf & _
                                                    "数量、原単価を確認して下さい。", Me.Text)
                        alart(strKeyIndex) += 1     'フラグセット
                    End If
                End If
                '//20040915　ED 修正
            Case 9
                dblGenKin = LPdecOpeRound("numGenkin", dblGenKin, numGenkin1.DecimalPlace, 10) '///20040819
                dblBaikin = LPdecOpeRound("numBaikin", dblBaikin, numBaikin1.DecimalPlace, 10) '///20040819
            Case Else
                dblGenKin = LPdecOpeRound("numGenkin", dblGenKin, numGenkin1.DecimalPlace, 1) '///20040915
                dblBaikin = LPdecOpeRound("numBaikin", dblBaikin, numBaikin1.DecimalPlace, 1) '///20040915
                dblTanisu = LPdecOpeRound("numTanisu", dblTanisu, numTanisu1.DecimalPlace, 1) '///20040915
        End Select

        ' The results are written back through `ValueText`; quantity is written only in chain mode
        ' 3, the only mode that can change it here.
        CType(clcDetail("numGenkin" & strKeyIndex), ITYP.ClsITY012).ValueText = dblGenKin
        CType(clcDetail("numBaikin" & strKeyIndex), ITYP.ClsITY012).ValueText = dblBaikin
        CType(clcDetail("numTanisu" & strKeyIndex), ITYP.ClsITY012).ValueText = dblTanisu
        Select Case ITZ99Z.p_intChainMod
            Case 3
                CType(clcDetail("numSuryo" & strKeyIndex), ITYP.ClsITY012).ValueText = dblSuryo
        End Select

    End Sub

    ''' <summary>
    ''' Copies an editable header text box's value into the single header data row `drcDNHTemp(0)`
    ''' and marks the form as changed. Read-only boxes are ignored.
    ''' </summary>
    Private Sub txtHeader_TextChanged(ByVal sender As Object, _
                                      ByVal e As System.EventArgs)

        Dim txtHead As ITYP.ClsITY011
        txtHead = CType(sender, ITYP.ClsITY011)

        'テキストボックスの書き込み変更可の時
        If txtHead.ReadOnly = False Then
            'コントロールのIndex取得
            Dim intKeyIndex As Integer = 0

            ' The header always uses data row 0, because the header has only one row.
            Call LPsubSetBindTrnValue(txtHead.Name, txtHead, drcDNHTemp(intKeyIndex), False)

            Select Case ITZ99Z.p_intChainMod
                Case 9 '//20030924
                    ' In chain mode 9, `txtFree2` accepts exactly the strings "0" through "24" or
                    ' an empty box. Anything else, such as "07", " 5" or "25", shows the message
                    ' and clears the box.
                    If txtHead.Name = "txtFree2" Then
                        Select Case txtFree2.Text
                            '//20031203 数字入力化に合わせて変更 st---BRINENEX
                            Case "0"
                            Case "1"
                            Case "2"
                            Case "3"
                            Case "4"
                            Case "5"
                            Case "6"
                            Case "7"
                            Case "8"
                            Case "9"
                            Case "10"
                            Case "11"
                            Case "12"
                            Case "13"
                            Case "14"
                            Case "15"
                            Case "16"
                            Case "17"
                            Case "18"
                            Case "19"
                            Case "20"
                            Case "21"
                            Case "22"
                            Case "23"
                            Case "24"
                            Case ""
                            Case Else
                                'ｴｯｸｽのエラ-メッセージ
                                MsgBox("納品時刻には0～24の数値を入力して下さい")
                                txtFree2.Clear()
                        End Select
                    End If
            End Select
            ' `blnChange` is set for any edit of an editable header box, including one that was
            ' rejected and cleared above.
            blnChange = True
        End If

    End Sub

End Class
