' Event handlers for a slip-entry form that copy what the user edits into the working data rows:
' the single header row drcDNHTemp(0) and the detail rows drcDNMTemp. Numeric detail boxes, header
' combo boxes and date pickers each write their value into the matching column. They set blnChange
' to mark the slip as edited, and several call LPsubSum to refresh totals. Combo items are
' "code:name" strings that are split on the colon, and many branches depend on
' ITZ99Z.p_intChainMod. Changing the classification or the cboFree1 selection sets defaults and
' can blank every detail row. The scroll bar checks the visible rows with LPblnCheckDetail before
' it moves intStartRow and redraws.
Option Strict Off
Option Explicit On

Partial Public Class CLSITA064
    Inherits System.Windows.Forms.Form


    '-------------------------------------------------------------------------------
    '   モジュール変数定義
    '-------------------------------------------------------------------------------


    Private Sub numDetail_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Prosess :sub numDetail_MsChanged Gにのみ対応

        Dim objControl As ITYP.ClsITY012
        ' Handles edits in the numbered numeric detail boxes. The sender is cast with CType to
        ' ITYP.ClsITY012, so any other control type attached to this handler throws
        ' InvalidCastException here.
        objControl = CType(sender, ITYP.ClsITY012)
        ' When the box reports ReadOnly, the handler returns before touching the data row or
        ' blnChange.
        If (objControl.ReadOnly) Then Exit Sub

        Dim strDispIndex As String
        Dim drData As DataRow
        Dim intPos As Integer

        '現在のテキストボックスのdisplayindexを取得
        intPos = LPintGetDisplayIndex(objControl.Name)
        ' The display index is turned into a suffix to find sibling boxes on the same screen row
        ' in clcDetail; for example, position 3 gives "numGenkin3". The data index below instead
        ' picks which drcDNMTemp row is written.
        strDispIndex = intPos.ToString
        '現在のテキストボックスのデータテーブルの行番号を取得
        drData = drcDNMTemp(LPintGetDataIndex(objControl.Name))


        With objControl
            Select Case .Name
                ' Each Case matches the sender's name by string range, from the name with suffix 1
                ' to the name with suffix c_INTMAXDETAIL, compared as strings rather than as
                ' numbers.
                Case "numSuryo" & (1).ToString To "numSuryo" & c_INTMAXDETAIL.ToString
                    ' With Option Strict Off the stored value and ValueText are compared
                    ' late-bound. blnChange is raised only when they differ, so re-entering the
                    ' same quantity leaves the flag as it was.
                    If drData("DNM_SU") <> objControl.ValueText Then
                        blnChange = True
                    End If

                    ' After the quantity is stored, the unit count and both amount columns are
                    ' copied back from their boxes rather than computed here. The row therefore
                    ' holds what numTanisu, numGenkin and numBaikin currently display when
                    ' LPsubSum recalculates.
                    drData("DNM_SU") = objControl.ValueText

                    'キー項目以外の情報を更新
                    '桁合わせ
                    drData("DNM_HTN_SU") = CType(clcDetail("numTanisu" & strDispIndex), ITYP.ClsITY012).ValueText
                    drData("DNM_GEN_GAK") = CType(clcDetail("numGenkin" & strDispIndex), ITYP.ClsITY012).ValueText
                    drData("DNM_BAI_GAK") = CType(clcDetail("numBaikin" & strDispIndex), ITYP.ClsITY012).ValueText

                    'テキストを更新
                    LPsubSum()

                ' Cost unit price edits follow the same order: compare, store, copy only the cost
                ' amount box into DNM_GEN_GAK, then refresh totals.
                Case "numGentan" & (1).ToString To "numGentan" & c_INTMAXDETAIL.ToString
                    If drData("DNM_GEN_TAN") <> objControl.ValueText Then
                        blnChange = True
                    End If
                    drData("DNM_GEN_TAN") = objControl.ValueText
                    '桁合わせ
                    drData("DNM_GEN_GAK") = CType(clcDetail("numGenkin" & strDispIndex), ITYP.ClsITY012).ValueText
                    'テキストを更新
                    LPsubSum()

                ' Sale unit price edits mirror the cost case, using DNM_BAI_TAN and the sale
                ' amount box for DNM_BAI_GAK.
                Case "numBaitan" & (1).ToString To "numBaitan" & c_INTMAXDETAIL.ToString
                    If drData("DNM_BAI_TAN") <> objControl.ValueText Then
                        blnChange = True
                    End If
                    drData("DNM_BAI_TAN") = objControl.ValueText
                    '桁合わせ
                    drData("DNM_BAI_GAK") = CType(clcDetail("numBaikin" & strDispIndex), ITYP.ClsITY012).ValueText
                    'テキストを更新
                    LPsubSum()

                ' numFreeF values are stored through LPsubSetBindTrnValue, which receives the
                ' column prefix and blnChange. Only chain mode 3 also copies both amount boxes
                ' back and recalculates totals; other modes stop after the store.
                Case "numFreeF" & (1).ToString To "numFreeF" & c_INTMAXDETAIL.ToString
                    LPsubSetBindTrnValue("numFreeF", objControl, drData, blnChange)


                    '商品文字サイズ→0010
                    Select Case ITZ99Z.p_intChainMod
                        Case 3  '0010
                            'キー項目以外の情報を更新
                            '桁合わせ
                            drData("DNM_GEN_GAK") = CType(clcDetail("numGenkin" & strDispIndex), ITYP.ClsITY012).ValueText
                            drData("DNM_BAI_GAK") = CType(clcDetail("numBaikin" & strDispIndex), ITYP.ClsITY012).ValueText
                            'テキストを更新
                            LPsubSum()
                    End Select

                ' numFreeG is stored through the same helper, with no amount copy or total refresh
                ' in any chain mode.
                Case "numFreeG" & (1).ToString To "numFreeG" & c_INTMAXDETAIL.ToString
                    LPsubSetBindTrnValue("numFreeG", objControl, drData, blnChange)


                Case "numTanisu" & (1).ToString To "numTanisu" & c_INTMAXDETAIL.ToString
                    '伝票区分→0050・0060
                    Select Case ITZ99Z.p_intChainMod
                        ' Unit-count edits are stored only in chain modes 3 and 8; in any other
                        ' mode a change in this box leaves the row untouched.
                        Case 3, 8  '0010、0110
                            If drData("DNM_HTN_SU") <> objControl.ValueText Then
                                blnChange = True
                            End If
                            drData("DNM_HTN_SU") = objControl.ValueText

                            '桁合わせ
                            drData("DNM_SU") = CType(clcDetail("numSuryo" & strDispIndex), ITYP.ClsITY012).ValueText
                            ' Together with the line above, this refreshes the quantity and both
                            ' amounts from their boxes, so the whole row agrees with the screen
                            ' before LPsubSum runs.
                            drData("DNM_GEN_GAK") = CType(clcDetail("numGenkin" & strDispIndex), ITYP.ClsITY012).ValueText
                            drData("DNM_BAI_GAK") = CType(clcDetail("numBaikin" & strDispIndex), ITYP.ClsITY012).ValueText
                            'テキストを更新
                            LPsubSum()
                    End Select

                Case "numIrisu" & (1).ToString To "numIrisu" & c_INTMAXDETAIL.ToString
                    '伝票区分（日付区分）→1010
                    Select Case ITZ99Z.p_intChainMod

                        ' Pack-size edits are stored only in chain mode 8. The unit count is then
                        ' re-read from numTanisu, but LPsubSum is not called, so totals stay as
                        ' they were.
                        Case 8
                            If drData("DNM_IRISU") <> objControl.ValueText Then
                                blnChange = True
                            End If

                            drData("DNM_IRISU") = objControl.ValueText

                            '内数を更新
                            drData("DNM_HTN_SU") = CType(clcDetail("numTanisu" & strDispIndex), ITYP.ClsITY012).ValueText

                    End Select

            End Select

        End With

    End Sub
    ''' <summary>
    ''' ヘッダ項目ComboBoxSelectIndexChange
    ''' </summary>
    Private Sub cboHeader_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


        ' Handles header combo boxes whose item texts are "code:name". The part before the first
        ' colon is the code, and the part after it is the name where one is needed. Texts that
        ' reach a Split(...)(1) call must contain a colon.
        Dim objControl As System.Windows.Forms.ComboBox
        objControl = CType(sender, System.Windows.Forms.ComboBox)
        ' A disabled combo is skipped, so a selection made while it is disabled changes neither
        ' the header row nor blnChange.
        With objControl
            '編集不可時は処理を行わない
            If Not .Enabled Then
                Exit Sub
            End If


            Dim strCode As String
            Dim strName As String
            Dim ctl As DataRow
            Dim drData As DataRow

            Dim strCD As String
            Dim strNM As String
            '現在のテキストボックスのデータテーブルの行番号を取得
            drData = drcDNHTemp(0)

            ' Every header edit goes to the single row drcDNHTemp(0). Shop, group and branch codes
            ' are also copied into every detail row so that lines carry the same code as the
            ' header.
            Select Case .Name
                Case "cboMise"  '店CD
                    ' Example: the text "012:Store" gives code "012" and name "Store". A blank or
                    ' all-space text clears both.
                    If .Text.Trim = String.Empty Then
                        strCode = String.Empty
                        strName = String.Empty
                    Else
                        strCode = .Text.Split(New Char() {":"c})(0)
                        strName = .Text.Split(New Char() {":"c})(1)
                    End If

                    'テキストを更新
                    drData("DNH_MSE_CD") = strCode
                    drData("DNH_MSE_NM") = strName

                    '伝票明細にも出力テーブルに出力
                    For Each ctl In Me.drcDNMTemp
                        ' Every row in drcDNMTemp gets the shop code, not just the rows currently
                        ' shown on screen.
                        ctl("DNM_MSE_CD") = strCode
                    Next


                Case "cboDenKbn"    '伝票区分
                    '伝票区分→0110
                    Select Case ITZ99Z.p_intChainMod

                        ' In chain mode 8 this combo fills DNH_URI_KBN. Every other mode stores
                        ' the code in DNH_DEN_KBN instead.
                        Case 8  '0110
                            If .Text.Trim = String.Empty Then
                                'テキストを更新
                                drData("DNH_URI_KBN") = String.Empty
                            Else
                                'テキストを更新
                                drData("DNH_URI_KBN") = .Text.Split(New Char() {":"c})(0)
                            End If

                        Case Else

                            If .Text.Trim = String.Empty Then
                                'テキストを更新
                                drData("DNH_DEN_KBN") = String.Empty
                            Else
                                'テキストを更新
                                drData("DNH_DEN_KBN") = .Text.Split(New Char() {":"c})(0)
                            End If

                    End Select


                ' The classification code is stored first. In chain mode 3 a non-blank selection
                ' also copies the current texts of cboFree5 and cboFree1, not this combo's, into
                ' DNH_FIL_CHR1 and DNH_FIL_CHR4.
                Case "cboBunCD"
                    'ドメイン伝票（売上区分:blank）を新規登録
                    If .Text.Trim = String.Empty Then
                        'テキストを更新
                        drData("DNH_BUN_CD") = String.Empty
                    Else
                        'テキストを更新
                        drData("DNH_BUN_CD") = .Text.Split(New Char() {":"c})(0)
                    End If

                    Select Case ITZ99Z.p_intChainMod
                        Case 3  '0010
                            '取引区分と土場区分

                            If .Text.Trim = String.Empty Then
                                drData("DNH_FIL_CHR1") = String.Empty
                                drData("DNH_FIL_CHR4") = String.Empty
                            Else
                                ' Only element 0 of each split is used, so a cboFree5 or cboFree1
                                ' text without a colon is stored whole.
                                drData("DNH_FIL_CHR1") = Me.cboFree5.Text.Split(New Char() {":"c})(0)
                                drData("DNH_FIL_CHR4") = Me.cboFree1.Text.Split(New Char() {":"c})(0)
                            End If
                    End Select

                ' Delivery run is stored as a code only, with no name column and no copy to detail
                ' rows.
                Case "cboBin"   '便
                    If .Text.Trim = String.Empty Then
                        'テキストを更新
                        drData("DNH_BIN") = String.Empty
                    Else
                        'テキストを更新
                        drData("DNH_BIN") = .Text.Split(New Char() {":"c})(0)
                    End If


                ' Group follows the shop pattern: code and name into the header, code into every
                ' detail row.
                Case "cboGroup" 'グループ
                    If .Text.Trim = String.Empty Then
                        strCode = String.Empty
                        strName = String.Empty
                    Else
                        strCode = .Text.Split(New Char() {":"c})(0)
                        strName = .Text.Split(New Char() {":"c})(1)
                    End If

                    'テキストを更新
                    drData("DNH_GRP_CD") = strCode
                    drData("DNH_GRP_NM") = strName


                    '伝票明細にも出力テーブルに出力
                    For Each ctl In Me.drcDNMTemp
                        ctl("DNM_GRP_CD") = strCode
                    Next

                ' Branch follows the same pattern as group, writing DNH_BST_CD and DNH_BST_NM and
                ' each row's DNM_BST_CD.
                Case "cboBusiten"   '部支店
                    If .Text.Trim = String.Empty Then
                        strCode = String.Empty
                        strName = String.Empty
                    Else
                        strCode = .Text.Split(New Char() {":"c})(0)
                        strName = .Text.Split(New Char() {":"c})(1)
                    End If

                    'テキストを更新
                    drData("DNH_BST_CD") = strCode
                    drData("DNH_BST_NM") = strName

                    '伝票明細にも出力テーブルに出力
                    For Each ctl In Me.drcDNMTemp
                        ctl("DNM_BST_CD") = strCode
                    Next

                Case "cboFree6" '仕入先
                    '獲得区分→0010
                    Select Case ITZ99Z.p_intChainMod

                        ' Only chain mode 1 uses cboFree6. Its code goes to DNH_DAT_KBN and to
                        ' every detail row's DNM_DAT_KBN, and the parsed name is not stored.
                        Case 1  '0010
                            If .Text.Trim = String.Empty Then
                                strCode = String.Empty
                                strName = String.Empty
                            Else
                                strCode = .Text.Split(New Char() {":"c})(0)
                                strName = .Text.Split(New Char() {":"c})(1)
                            End If

                            'テキストを更新
                            drData("DNH_DAT_KBN") = strCode


                            '伝票明細にも出力テーブルに出力
                            For Each ctl In Me.drcDNMTemp
                                ctl("DNM_DAT_KBN") = strCode
                            Next

                    End Select

                Case "cboFree1" '荷捌
                    '納品日区分→0010
                    '取引区分→0030
                    '経理転送区分→0110
                    Select Case ITZ99Z.p_intChainMod
                        ' In chain mode 1 a blank selection stores the number 9 in DNH_FIL_NUM1
                        ' rather than an empty value.
                        Case 1  '0010
                            If .Text.Trim = String.Empty Then
                                'テキストを更新
                                drData("DNH_FIL_NUM1") = 9
                            Else
                                'テキストを更新
                                drData("DNH_FIL_NUM1") = .Text.Split(New Char() {":"c})(0)
                            End If

                        ' In chain mode 3 the code goes to DNH_FIL_CHR4 and also sets the form
                        ' field strTA_KBN. A code of "1" gives "1", and any other non-blank code
                        ' gives "3". A blank selection clears the column but leaves strTA_KBN
                        ' unchanged.
                        Case 3  '0050
                            If .Text.Trim = String.Empty Then
                                drData("DNH_FIL_CHR4") = String.Empty
                            Else
                                drData("DNH_FIL_CHR4") = .Text.Split(New Char() {":"c})(0)
                                If drData("DNH_FIL_CHR4") = "1" Then
                                    strTA_KBN = "1"
                                ElseIf drData("DNH_FIL_CHR4") = "3" Then
                                    strTA_KBN = "3"
                                Else
                                    strTA_KBN = "3"
                                End If

                            End If

                    End Select

                Case "cboFree3" '納品区分
                    '獲得区分→0010
                    Select Case ITZ99Z.p_intChainMod

                        ' Only chain mode 1 uses cboFree3, writing its code to DNH_URI_KBN.
                        Case 1  '0010
                            If .Text.Trim = String.Empty Then
                                'テキストを更新
                                drData("DNH_URI_KBN") = String.Empty
                            Else
                                'テキストを更新
                                drData("DNH_URI_KBN") = .Text.Split(New Char() {":"c})(0)
                            End If

                    End Select

                ' Combos not listed return here, before the classification follow-up and before
                ' blnChange is set. A listed combo whose chain mode matches no inner Case still
                ' falls through and sets blnChange.
                Case Else
                    Exit Sub

            End Select
            '分類ＣＤ追加
            If .Name = "cboBunCD" Then
                ' When intBunruiCheck is 2, LPblnSetcboShoCD receives the value just written to
                ' DNH_BUN_CD, so that write must stay ahead of this call.
                If intBunruiCheck = 2 Then
                    LPblnSetcboShoCD(drData("DNH_BUN_CD"))

                End If
            End If

            '2010.10.14
            blnChange = True

        End With

    End Sub

    ''' <summary>
    ''' Copies header dates into the header row. A disabled picker is skipped unless the handler is
    ''' called with EventArgs.Empty, which lets code force the copy even while the picker is
    ''' disabled.
    ''' </summary>
    Private Sub dtpHeader_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim objControl As System.Windows.Forms.DateTimePicker
        objControl = CType(sender, System.Windows.Forms.DateTimePicker)

        '編集不可時は処理を行わない
        If Not objControl.Enabled Then
            If Not e Is EventArgs.Empty Then
                Exit Sub
            End If
        End If


        Dim strCD As String
        Dim ctl As DataRow
        Dim drData As DataRow


        '現在のテキストボックスのデータテーブルの行番号を取得
        drData = Me.drcDNHTemp(0)


        With objControl
            Select Case .Name
                ' Format produces eight digits, year first. Val turns them into a Double, and the
                ' implicit conversion back to String gives the same digits. That string is stored
                ' in DNH_NOU_DT and DNH_TNH_DT and in every detail row's DNM_NOU_DT.
                Case "dtpNouhinbi"
                    'テキストを更新
                    strCD = Val(Format(CType(objControl.Value, Date), "yyyyMMdd"))
                    drData("DNH_NOU_DT") = strCD
                    drData("DNH_TNH_DT") = strCD

                    '伝票行でも更新
                    For Each ctl In Me.drcDNMTemp
                        ctl("DNM_NOU_DT") = strCD
                    Next


                ' The order date is written to the header only; detail rows keep their own values.
                Case "dtpHattyubi"
                    'テキストを更新
                    strCD = Val(Format(CType(objControl.Value, Date), "yyyyMMdd"))
                    drData("DNH_HAT_DT") = strCD


                ' The ship date uses the same conversion and is stored in DNH_FIL_NUM4.
                Case "dtpSyukkabi"
                    'テキストを更新
                    strCD = Val(Format(CType(objControl.Value, Date), "yyyyMMdd"))
                    drData("DNH_FIL_NUM4") = strCD

                ' Pickers not listed return before blnChange is set, so they never mark the slip
                ' as edited.
                Case Else
                    Exit Sub

            End Select
        End With

        '2010.10.14
        blnChange = True

    End Sub

    ''' <summary>
    ''' Before the page moves, LPblnCheckDetail checks the rows on screen. On failure the bar is put
    ''' back to intStartRow between LPsubSetEvent(False) and LPsubSetEvent(True), and nothing is
    ''' redrawn.
    ''' </summary>
    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ctlVScrollBar.ValueChanged
        'Prosess :sub ctlVScrollBar_Change
        'チェック処理（明細部）
        If LPblnCheckDetail(intKinouMode) = False Then

            '再表示
            '【変更】  2003/07/31
            LPsubSetEvent(False)
            ctlVScrollBar.Value = intStartRow
            LPsubSetEvent(True)

            '-----------------------------------------------------------------------
            Exit Sub
        End If

        ' intStartRow changes here only after the check passes, so the rollback above returns to
        ' the last page that passed.
        intStartRow = ctlVScrollBar.Value

        ' LPsubDisplay rebuilds the screen rows from the new intStartRow inside the same
        ' LPsubSetEvent(False)/(True) pair. The True call must follow, or the handlers that pair
        ' controls stay off.
        LPsubSetEvent(False)

        '再表示
        LPsubDisplay(intKinouMode, False)

        LPsubSetEvent(True)

    End Sub

    ''' <summary>
    ''' 分類コードが変わったらコメント２項目が変わる 2010.09.01
    ''' </summary>
    Private Sub ctlBunCD_Selected(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Sets defaults that follow the classification. An empty list ends the handler, and index
        ' 0, meaning no classification, resets cboFree1 and cboFree5 to their first items.
        If cboBunCD.Items.Count <= 0 Then Exit Sub

        '品種区分の初期値変更 2010.11.30
        If cboBunCD.SelectedIndex = 0 Then
            '分類CD未選択状態
            cboFree1.SelectedIndex = 0      '未選択者1
            cboFree5.SelectedIndex = 0      '未選択者1

        Else
            ' The code is the text before the first colon, so item texts must contain a colon,
            ' since IndexOf returning -1 would make Substring fail. Code "30" selects cboFree1
            ' item 2, keeps it editable and sets strTA_KBN to "3". Any other code selects item 1,
            ' disables cboFree1 and sets strTA_KBN to "1".
            If cboBunCD.Text.Substring(0, cboBunCD.Text.IndexOf(":")) = CStr(30) Then
                '分類CDが仮栗なら
                cboFree1.SelectedIndex = 2      '品選択3
                cboFree1.Enabled = True
                strTA_KBN = "3"
            Else
                cboFree1.SelectedIndex = 1      '品選択1
                cboFree1.Enabled = False
                strTA_KBN = "1" '2011.09.06 1/31/2011 => 1へ
            End If


            '品種区分の初期値変更 2010.11.30
            Select Case cboBunCD.Text.Substring(0, cboBunCD.Text.IndexOf(":"))
                ' The string code is compared with numeric ranges, so under Option Strict Off it
                ' is converted to a number. "25" selects cboFree5 item 2, "50" selects item 6, and
                ' a code such as "40" leaves cboFree5 as it was.
                Case 10 To 30
                    cboFree5.SelectedIndex = 2      '識別選3
                Case 45 To 95
                    cboFree5.SelectedIndex = 6      '識別選7
                Case Else

            End Select
        End If


    End Sub
    'This method is called when 仮伝区分 has been selected.
    Private Sub ctlTAKBN_Selected(ByVal sender As Object, ByVal e As System.EventArgs)
        ' In intKinouMode 1 or 2 the handler continues only when intGamenMode is 1; other modes
        ' always continue. Nothing happens when cboFree1 is at index 0.
        Select Case intKinouMode
            Case 1, 2
                If intGamenMode <> 1 Then Exit Sub

        End Select
        Dim drDetailRow As DataRow
        Dim intNO As Integer

        If cboFree1.SelectedIndex <> 0 Then


            ctlPictureBox.Visible = False        ' DoEventsの為描画を停止

            Dim intMAX As Integer
            ' The number of screen slots is capped at c_INTMAXDETAIL. For example, if that
            ' constant were 10 and drcDNMTemp held 30 rows, intMAX would be 10 and only ten slots
            ' would be refreshed.
            If drcDNMTemp.Count > c_INTMAXDETAIL Then
                intMAX = c_INTMAXDETAIL
            Else
                intMAX = drcDNMTemp.Count
            End If

            '00 ITA029なので品区分の読込はされている'初期クリア 2010.08.31
            If cboFree1.SelectedIndex = 1 Then
                ' Each of the first intMaxRows data rows is blanked: text columns are emptied,
                ' numeric columns zeroed, and DNM_GYO_NO is renumbered 1, 2, 3 and so on from the
                ' row's position. drcDNMTemp must hold at least intMaxRows rows, or the index goes
                ' out of range.
                For intNO = 1 To intMaxRows    ''2011.02.21
                    '伝票明細情報を書き込む
                    drDetailRow = drcDNMTemp(intNO - 1)
                    drDetailRow("DNM_JAN_CD") = String.Empty  'JANコード
                    drDetailRow("DNM_SHO_CD") = String.Empty  '商品コード
                    drDetailRow("DNM_HSH_CD") = String.Empty  '品種コード
                    drDetailRow("DNM_SHO_NM") = String.Empty  '商品略名称
                    drDetailRow("DNM_SHO_KKK") = String.Empty  '商品正式名
                    drDetailRow("DNM_SHO_IRO") = String.Empty  'カナ
                    drDetailRow("DNM_SHO_SIZ") = String.Empty  '商品材質名
                    drDetailRow("DNM_FIL_CHR1") = String.Empty  '原産
                    drDetailRow("DNM_IRISU") = 0  '入数
                    drDetailRow("DNM_TANI") = String.Empty  '単位
                    drDetailRow("DNM_GYO_NO") = CStr(intNO)  '行番号
                    drDetailRow("DNM_HTN_SU") = 0  '発注内数・定価
                    drDetailRow("DNM_SU") = 0  '数量・個数・発注数量
                    drDetailRow("DNM_GEN_TAN") = 0  '原単価・ケース数
                    drDetailRow("DNM_BAI_TAN") = 0  '売単価
                    drDetailRow("DNM_GEN_GAK") = 0  '原価金額
                    drDetailRow("DNM_BAI_GAK") = 0  '売価金額
                    drDetailRow("DNM_FIL_NUM2") = 0
                Next

                ' Each screen slot 1 to intMAX is then filled from drDetailRow, the row left by
                ' the clearing loop. Because every row was just cleared, the boxes show empty or
                ' zero values, and each product-code combo is deselected with index -1.
                For intNO = 1 To intMAX
                    '表示
                    CType(Me.clcDetail("txtFreeA" & CStr(intNO)), ITYP.ClsITY011).Text =
                        LPstrGetBindTrnValue("DNM_SHO_KKK", drDetailRow)
                    CType(Me.clcDetail("txtFreeB" & CStr(intNO)), ITYP.ClsITY011).Text =
                        LPstrGetBindTrnValue("DNM_FIL_CHR1", drDetailRow)
                    CType(Me.clcDetail("txtFreeD" & CStr(intNO)), ITYP.ClsITY011).Text =
                        LPstrGetBindTrnValue("DNM_SHO_IRO", drDetailRow)
                    CType(Me.clcDetail("txtFreeE" & CStr(intNO)), ITYP.ClsITY011).Text =
                        LPstrGetBindTrnValue("DNM_SHO_SIZ", drDetailRow)


                    CType(Me.clcDetail("numIrisu" & CStr(intNO)), ITYP.ClsITY012).ValueText =
                         Val(drDetailRow("DNM_IRISU"))
                    CType(Me.clcDetail("txtTani" & CStr(intNO)), ITYP.ClsITY011).Text =
                        CType(drDetailRow("DNM_TANI"), String)

                    CType(Me.clcDetail("numTanisu" & CStr(intNO)), ITYP.ClsITY012).ValueText =
                         Val(drDetailRow("DNM_HTN_SU"))
                    CType(Me.clcDetail("numSuryo" & CStr(intNO)), ITYP.ClsITY012).ValueText =
                         Val(drDetailRow("DNM_SU"))
                    ' The two free numeric boxes are read through LPstrGetBindTrnValue by box
                    ' name, matching how numDetail_TextChanged writes them through
                    ' LPsubSetBindTrnValue with the same prefixes.
                    CType(Me.clcDetail("numFreeF" & CStr(intNO)), ITYP.ClsITY012).ValueText =
                         Val(LPstrGetBindTrnValue("numFreeF", drDetailRow))
                    CType(Me.clcDetail("numFreeG" & CStr(intNO)), ITYP.ClsITY012).ValueText =
                         Val(LPstrGetBindTrnValue("numFreeG", drDetailRow))
                    CType(Me.clcDetail("numGentan" & CStr(intNO)), ITYP.ClsITY012).ValueText =
                         Val(drDetailRow("DNM_GEN_TAN"))
                    CType(Me.clcDetail("numBaitan" & CStr(intNO)), ITYP.ClsITY012).ValueText =
                         Val(drDetailRow("DNM_BAI_TAN"))
                    CType(Me.clcDetail("numGenkin" & CStr(intNO)), ITYP.ClsITY012).ValueText =
                         Val(drDetailRow("DNM_GEN_GAK"))
                    CType(Me.clcDetail("numBaikin" & CStr(intNO)), ITYP.ClsITY012).ValueText =
                         Val(drDetailRow("DNM_BAI_GAK"))
                    '商品コード 2011.02.28
                    CType(Me.clcDetail("cboShoCD" & CStr(intNO)), System.Windows.Forms.ComboBox).SelectedIndex = -1
                Next


            ElseIf cboFree1.SelectedIndex = 2 Then '又は4（１が取扱区分 1/31/2011 2・3 => 3へ）
                ' Index 2 clears and redisplays exactly as index 1 does. Any other non-zero index
                ' leaves the detail rows and boxes untouched.
                For intNO = 1 To intMaxRows    ''2011.02.21
                    '伝票明細情報を書き込む
                    drDetailRow = drcDNMTemp(intNO - 1)
                    drDetailRow("DNM_JAN_CD") = String.Empty  'JANコード
                    drDetailRow("DNM_SHO_CD") = String.Empty  '商品コード
                    drDetailRow("DNM_HSH_CD") = String.Empty  '品種コード
                    drDetailRow("DNM_SHO_NM") = String.Empty  '商品略名称
                    drDetailRow("DNM_SHO_KKK") = String.Empty  '商品正式名
                    drDetailRow("DNM_SHO_IRO") = String.Empty  'カナ
                    drDetailRow("DNM_SHO_SIZ") = String.Empty  '商品材質名
                    drDetailRow("DNM_FIL_CHR1") = String.Empty  '原産
                    drDetailRow("DNM_IRISU") = 0  '入数
                    drDetailRow("DNM_TANI") = String.Empty  '単位
                    drDetailRow("DNM_GYO_NO") = CStr(intNO)  '行番号
                    drDetailRow("DNM_HTN_SU") = 0  '発注内数・定価
                    drDetailRow("DNM_SU") = 0   '数量・個数・発注数量
                    drDetailRow("DNM_GEN_TAN") = 0  '原単価・ケース数
                    drDetailRow("DNM_BAI_TAN") = 0  '売単価
                    drDetailRow("DNM_GEN_GAK") = 0  '原価金額
                    drDetailRow("DNM_BAI_GAK") = 0  '売価金額
                    drDetailRow("DNM_FIL_NUM2") = 0   ''定番・定番外修正
                Next           ''2011.02.21

                For intNO = 1 To intMAX
                    '表示
                    CType(Me.clcDetail("txtFreeA" & CStr(intNO)), ITYP.ClsITY011).Text =
                        LPstrGetBindTrnValue("DNM_SHO_KKK", drDetailRow)
                    CType(Me.clcDetail("txtFreeB" & CStr(intNO)), ITYP.ClsITY011).Text =
                        LPstrGetBindTrnValue("DNM_FIL_CHR1", drDetailRow)
                    CType(Me.clcDetail("txtFreeD" & CStr(intNO)), ITYP.ClsITY011).Text =
                        LPstrGetBindTrnValue("DNM_SHO_IRO", drDetailRow)
                    CType(Me.clcDetail("txtFreeE" & CStr(intNO)), ITYP.ClsITY011).Text =
                        LPstrGetBindTrnValue("DNM_SHO_SIZ", drDetailRow)
                    CType(Me.clcDetail("numIrisu" & CStr(intNO)), ITYP.ClsITY012).ValueText =
                         Val(drDetailRow("DNM_IRISU"))
                    CType(Me.clcDetail("txtTani" & CStr(intNO)), ITYP.ClsITY011).Text =
                        CType(drDetailRow("DNM_TANI"), String)

                    CType(Me.clcDetail("numTanisu" & CStr(intNO)), ITYP.ClsITY012).ValueText =
                         Val(drDetailRow("DNM_HTN_SU"))
                    CType(Me.clcDetail("numSuryo" & CStr(intNO)), ITYP.ClsITY012).ValueText =
                         Val(drDetailRow("DNM_SU"))
                    CType(Me.clcDetail("numFreeF" & CStr(intNO)), ITYP.ClsITY012).ValueText =
                         Val(LPstrGetBindTrnValue("numFreeF", drDetailRow))
                    CType(Me.clcDetail("numFreeG" & CStr(intNO)), ITYP.ClsITY012).ValueText =
                         Val(LPstrGetBindTrnValue("numFreeG", drDetailRow))
                    CType(Me.clcDetail("numGentan" & CStr(intNO)), ITYP.ClsITY012).ValueText =
                         Val(drDetailRow("DNM_GEN_TAN"))
                    CType(Me.clcDetail("numBaitan" & CStr(intNO)), ITYP.ClsITY012).ValueText =
                         Val(drDetailRow("DNM_BAI_TAN"))
                    CType(Me.clcDetail("numGenkin" & CStr(intNO)), ITYP.ClsITY012).ValueText =
                         Val(drDetailRow("DNM_GEN_GAK"))
                    CType(Me.clcDetail("numBaikin" & CStr(intNO)), ITYP.ClsITY012).ValueText =
                         Val(drDetailRow("DNM_BAI_GAK"))

                    '商品コード 2011.02.28
                    CType(Me.clcDetail("cboShoCD" & CStr(intNO)), System.Windows.Forms.ComboBox).SelectedIndex = -1
                Next

            End If


        End If


    End Sub
End Class
