' Loads delivery slips with their detail lines for the current chain and vendor code, shows them
' six detail lines per page, and switches the form between its search state and its editing state.
' LPblnReadDB builds one SQL query from the search combos and stores the result twice:
' dtDen/drcDen is the copy to be updated and dtDenTemp/drcDenTemp is the copy read for display.
' LPsubDisplay reads from drcDenTemp, using intStartRow as the first record of the page. On an
' initial display it also hides unused rows, totals every record and warns about shipped slips.
' LPsubChangeMode turns the control groups and toolbar buttons on or off for mode 0 or 1, then
' re-initialises or redisplays, so LPblnReadDB must succeed before mode 1 is entered.
Option Strict Off
Option Explicit On

Imports ITZP.ClsITZ09A
Imports ITZP.ClsITZ09B
Imports ITZP.ClsITZ09C
Imports ITZP.ClsITZ09D
Imports ITYP
Partial Public Class ClsITA021
    Inherits System.Windows.Forms.Form

#Region "メンバー定義"

#End Region

#Region "メソッド定義"

    '''=========================================================================
    '''<summary>DB読込み</summary>
    '''<returns>True=読込成功、False=該当データなし</returns>
    '''=========================================================================
    Private Function LPblnReadDB() As Boolean

        Try

            ' Clearing sits in a Try with an empty Catch, so any exception from clearing is
            ' ignored and the load goes on, for example on a first call when these objects may not
            ' exist yet.
            drcDen.Clear()                      ' 更新用Datatable初期化
            drcDenTemp.Clear()                  ' 参照用Datatable初期化
            dtDen.Clear()                       ' 更新用Datatable初期化
            dtDenTemp.Clear()                   ' 参照用Datatable初期化
            dsDen.Clear()                       ' Dataset初期化

        Catch

        End Try

        Dim SQLstr As String                    ' ＳＱＬ文

        ' Named header columns and every detail column (ITTDNM.*) come back in one flat row per
        ' detail line, so display code reads header and detail fields from the same DataRow.
        SQLstr = "SELECT ITTDNH.DNH_MSE_NM" & vbNewLine
        SQLstr &= "     , ITTDNH.DNH_SHK_DT" & vbNewLine
        SQLstr &= "     , ITTDNH.DNH_TNH_DT" & vbNewLine
        SQLstr &= "     , ITTDNH.DNH_FIL_NUM1" & vbNewLine
        SQLstr &= "     , ITTDNH.DNH_URI_KBN" & vbNewLine
        SQLstr &= "     , ITTDNH.DNH_BIN" & vbNewLine
        SQLstr &= "     , ITTDNH.DNH_BUN_CD" & vbNewLine
        SQLstr &= "     , ITTDNH.DNH_BIKO" & vbNewLine
        SQLstr &= "     , ITTDNH.DNH_DEN_KBN" & vbNewLine
        SQLstr &= "     , ITTDNH.DNH_FIL_NUM2" & vbNewLine
        SQLstr &= "     , ITTDNH.DNH_FIL_NUM3" & vbNewLine
        SQLstr &= "     , ITTDNH.DNH_FIL_NUM4" & vbNewLine
        SQLstr &= "     , ITTDNH.DNH_FIL_NUM5" & vbNewLine
        SQLstr &= "     , ITTDNH.DNH_FIL_CHR1" & vbNewLine
        SQLstr &= "     , ITTDNH.DNH_FIL_CHR2" & vbNewLine
        SQLstr &= "     , ITTDNH.DNH_FIL_CHR3" & vbNewLine
        SQLstr &= "     , ITTDNH.DNH_FIL_CHR4" & vbNewLine
        SQLstr &= "     , ITTDNH.DNH_FIL_CHR5" & vbNewLine
        SQLstr &= "     , ITTDNM.*" & vbNewLine
        ' Detail rows are joined to their header on eight key columns. Because a later condition
        ' requires DNM_DEN_NO to be non-null, headers without details are dropped even though the
        ' join is a LEFT JOIN.
        SQLstr &= "FROM   ITTDNH LEFT JOIN ITTDNM" & vbNewLine
        SQLstr &= "ON     ITTDNH.DNH_DEN_EDA = ITTDNM.DNM_DEN_EDA" & vbNewLine
        SQLstr &= "AND    ITTDNH.DNH_DEN_NO  = ITTDNM.DNM_DEN_NO" & vbNewLine
        SQLstr &= "AND    ITTDNH.DNH_NOU_DT  = ITTDNM.DNM_NOU_DT" & vbNewLine
        SQLstr &= "AND    ITTDNH.DNH_TRI_CD  = ITTDNM.DNM_TRI_CD" & vbNewLine
        SQLstr &= "AND    ITTDNH.DNH_MSE_CD  = ITTDNM.DNM_MSE_CD" & vbNewLine
        SQLstr &= "AND    ITTDNH.DNH_GRP_CD  = ITTDNM.DNM_GRP_CD" & vbNewLine
        SQLstr &= "AND    ITTDNH.DNH_BST_CD  = ITTDNM.DNM_BST_CD" & vbNewLine
        SQLstr &= "AND    ITTDNH.DNH_SYA_CD  = ITTDNM.DNM_SYA_CD" & vbNewLine
        ' Rows are always limited to the chain code and vendor code held in ITZ99Z. Each value is
        ' passed through ReSNGL before it is placed inside the quotes.
        SQLstr &= "WHERE  ITTDNH.DNH_SYA_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strChainCD) & "'" & vbNewLine
        SQLstr &= "AND    ITTDNH.DNH_TRI_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(ITZ99Z.p_strVenderCD) & "'" & vbNewLine
        ' Only slips that have a receive date, have no DNH_SHS_DT, are not flagged deleted and
        ' have at least one detail row are returned.
        SQLstr &= "AND    ITTDNH.DNH_RCV_DT IS NOT NULL" & vbNewLine
        SQLstr &= "AND    ITTDNH.DNH_SHS_DT IS NULL" & vbNewLine
        SQLstr &= "AND    ITTDNH.DNH_DEL_F = 0" & vbNewLine
        SQLstr &= "AND    ITTDNM.DNM_DEN_NO IS NOT NULL" & vbNewLine

        ' The delivery-date combo text is split on "/" and its first three parts are joined and
        ' passed to Val. The resulting number is compared unquoted with DNH_TNH_DT. Text with
        ' fewer than two slashes makes Split(...)(2) throw, so the combo must hold a full
        ' slash-separated date or be blank.
        If cboNouhin.Text.Trim <> String.Empty Then
            SQLstr &= "AND   ITTDNH.DNH_TNH_DT = " & Val(cboNouhin.Text.Split("/")(0) & cboNouhin.Text.Split("/")(1) & cboNouhin.Text.Split("/")(2)) & vbNewLine
        End If

        ' Store entries have the form "code:name", and only the part before the first colon is
        ' used as the store code. Text with no colon is used whole.
        If cboMise.Text.Trim <> String.Empty Then
            SQLstr &= "AND   ITTDNH.DNH_MSE_CD = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboMise.Text.Split(":")(0)) & "'" & vbNewLine
        End If

        ' The column to match the product filter against comes from LPstrGetFuncInfo. The Select
        ' Case lets only DNM_JAN_CD, DNM_SHO_CD or DNM_HSH_CD reach the SQL text, and any other
        ' value, including an empty one, falls back to DNM_JAN_CD.
        Dim strShohin As String = LPstrGetFuncInfo("cboShohin", "BINDTRN").Trim
        Dim strTmpShohin As String

        Select Case strShohin
            Case "DNM_JAN_CD"
                strTmpShohin = "DNM_JAN_CD"

            Case "DNM_SHO_CD"
                strTmpShohin = "DNM_SHO_CD"

            Case "DNM_HSH_CD"
                strTmpShohin = "DNM_HSH_CD"

            Case Else
                strTmpShohin = "DNM_JAN_CD"

        End Select

        ' As with the store filter, only the code before the first colon of the product combo text
        ' is compared, against the column chosen above.
        If cboShohin.Text.Trim <> String.Empty Then
            SQLstr &= "AND   ITTDNM." & strTmpShohin & " = '" & ITZ99Z.p_ITZ09A.ReSNGL(cboShohin.Text.Split(":")(0)) & "'" & vbNewLine
        End If

        ' Paging in LPsubDisplay maps screen rows straight onto record indexes, so this order
        ' (store, slip number, line number) is also the order the lines appear on screen.
        SQLstr &= "ORDER BY ITTDNM.DNM_MSE_CD,ITTDNM.DNM_DEN_NO,ITTDNM.DNM_GYO_NO" & vbNewLine
        ' OpenDataSet fills the table named "DEN" in dsDen. The two copies below are taken from
        ' that table.
        ITZ99Z.p_ITZ09D.OpenDataSet(dsDen, "DEN", SQLstr)              ' データセットへ取り込み

        ' Copy() gives two independent tables, so edits made through dtDen/drcDen leave
        ' dtDenTemp/drcDenTemp holding the values as loaded.
        dtDen = dsDen.Tables("DEN").Copy()                          ' 更新用Datatable格納
        dtDenTemp = dsDen.Tables("DEN").Copy()                      ' 参照用Datatable格納

        drcDen = dtDen.Rows                                         ' 更新用Datatable
        drcDenTemp = dtDenTemp.Rows                                 ' 参照用Datatable

        ' An empty result shows message 10 and returns False. Callers should not enter mode 1 in
        ' that case, because LPsubDisplay assumes records exist.
        If drcDen.Count = 0 Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(10, Nothing, Me.Text)        ' 該当データなしエラー！
            Return False
        Else
            Return True
        End If

    End Function

    '''=========================================================================
    '''<summary>ヘッダー・明細・集計領域の伝票内容を画面表示</summary>
    '''<param name="blnInit"> [True]…初期表示/[False]…再表示</param>
    '''=========================================================================
    Private Sub LPsubDisplay(ByVal blnInit As Boolean)

        Dim drowDen As DataRow                  ' 更新用DatatableのRow
        Dim intRowIdx As Integer                ' 行Index
        Dim intMeisaiMax As Integer             ' 明細最大行数
        Dim strCd As String                     ' コード格納

        '集計領域
        Dim decTeiSuSum As Decimal = Nothing    ' 訂正後数量合計値
        Dim decTeiGnkSum As Decimal = Nothing   ' 訂正後原価合計値
        Dim decTeiBikSum As Decimal = Nothing   ' 訂正後売価合計値
        Dim blnShukkaZumi As Boolean = False    ' 出荷確定済フラグ

        ' Only an initial display resets paging. The scroll bar maximum equals the record count,
        ' and intStartRow returns to the first record.
        If blnInit Then
            'スクロールバーを初期化
            Me.ctlVScrollBar.Maximum = drcDenTemp.Count     ' 数量単位のため
            Me.ctlVScrollBar.Value = 1
            '表示開始行を初期化
            intStartRow = 1
        End If

        '1ページ（６行）の最大表示行数が何行出力なのかを判定
        If drcDenTemp.Count > 6 Then
            ' A page holds at most six lines. For example, 10 records give 6 screen rows on this
            ' page, while 4 records give 4.
            intMeisaiMax = 6
        Else
            intMeisaiMax = drcDenTemp.Count
        End If


        '必要行にデータを表示
        For intRowIdx = 1 To intMeisaiMax

            '伝票参照(１行づつ取得)
            drowDen = drcDenTemp.Item(intRowIdx - 1 + (intStartRow - 1))

            'ヘッダー部
            DirectCast(clcDetail("txtMiseCD" & intRowIdx.ToString), ClsITY011).Text = drowDen.Item("DNM_MSE_CD")   ' ---1.店舗CD
            ' Screen row intRowIdx shows record index intRowIdx - 1 + (intStartRow - 1). For
            ' example, with intStartRow = 3, screen row 1 shows record index 2. intStartRow must
            ' stay small enough that intStartRow + intMeisaiMax - 1 does not exceed the record
            ' count, or the row lookup throws. Each control is found in clcDetail by its base name
            ' plus the row number, so controls numbered 1 to 6 must exist for every column.
            DirectCast(clcDetail("txtMiseNM" & intRowIdx.ToString), ClsITY011).Text = drowDen.Item("DNH_MSE_NM")   ' ---2.店舗名称
            DirectCast(clcDetail("txtDenNo" & intRowIdx.ToString), ClsITY011).Text = drowDen.Item("DNM_DEN_NO")    ' ---3.伝票No

            ' Val turns the line number into a number, so a text value such as "003" is shown as
            ' 3.
            DirectCast(clcDetail("txtDenGyo" & intRowIdx.ToString), ClsITY011).Text = Val(drowDen.Item("DNM_GYO_NO"))  ' ---4.行No

            ' LPstrGetBindTrnValue supplies the configured product code for this row. When it
            ' returns an empty string, the JAN code column is shown instead.
            strCd = LPstrGetBindTrnValue("txtShoCD", drowDen)   '５．商品コード(DBNULL,空白の場合item)
            If strCd = String.Empty Then
                DirectCast(clcDetail("txtShoCD" & intRowIdx.ToString), ClsITY011).Text = drowDen.Item("DNM_JAN_CD")    ' ---5.商品コード
            Else
                DirectCast(clcDetail("txtShoCD" & intRowIdx.ToString), ClsITY011).Text = strCd                         ' ---5.商品コード(再表示)
            End If

            ' ITZ99Z.p_intChainMod chooses what goes into the product name and the four free
            ' columns. Modes 1, 8 and 7 each have their own layout, and every other value uses the
            ' bound values from LPstrGetBindTrnValue.
            Select Case ITZ99Z.p_intChainMod
                Case 1
                    ' The name is joined to DNM_FIL_CHR1 with a colon. In the lookups, each raw
                    ' value has String.Empty appended before CStr, so a DBNull becomes an empty
                    ' string instead of failing the conversion.
                    DirectCast(clcDetail("txtShoNM" & intRowIdx.ToString), ClsITY011).Text = drowDen.Item("DNM_SHO_NM") & ":" & drowDen.Item("DNM_FIL_CHR1")   ' ---6.商品名称

                    DirectCast(clcDetail("txtFreeA" & intRowIdx.ToString), ClsITY011).Text = LPstrGetName("ITTDNH", "DAT_KBN", CStr(drowDen.Item("DNM_DAT_KBN") & String.Empty))
                    DirectCast(clcDetail("txtFreeB" & intRowIdx.ToString), ClsITY011).Text = LPstrGetName("ITTDNH", "txtFree1", CStr(drowDen.Item("DNH_FIL_NUM1") & String.Empty))
                    DirectCast(clcDetail("txtFreeC" & intRowIdx.ToString), ClsITY011).Text = LPstrGetName("ITTDNH", "txtFree3", CStr(drowDen.Item("DNH_URI_KBN") & String.Empty))
                    DirectCast(clcDetail("txtFreeD" & intRowIdx.ToString), ClsITY011).Text = LPstrGetName("ITTDNH", "BIN", CStr(drowDen.Item("DNH_BIN") & String.Empty))

                Case 8
                    ' Mode 8 joins the name to DNM_SHO_KKK. Column B is looked up by DNH_URI_KBN
                    ' under the key "DEN_KBN", and the other free columns are bound values.
                    DirectCast(clcDetail("txtShoNM" & intRowIdx.ToString), ClsITY011).Text = drowDen.Item("DNM_SHO_NM") & ":" & drowDen.Item("DNM_SHO_KKK")   ' ---6.商品名称
                    DirectCast(clcDetail("txtFreeA" & intRowIdx.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeA", drowDen)
                    DirectCast(clcDetail("txtFreeB" & intRowIdx.ToString), ClsITY011).Text = LPstrGetName("ITTDNH", "DEN_KBN", CStr(drowDen.Item("DNH_URI_KBN") & String.Empty))
                    DirectCast(clcDetail("txtFreeC" & intRowIdx.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeC", drowDen)
                    DirectCast(clcDetail("txtFreeD" & intRowIdx.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeD", drowDen)

                Case 7                                  'ASN
                    DirectCast(clcDetail("txtShoNM" & intRowIdx.ToString), ClsITY011).Text = drowDen.Item("DNM_SHO_NM")   ' ---6.商品名称

                    ' A null DNM_DAT_KBN, or any value other than "X", shows 通常発注. Only "X" shows
                    ' 委託発注.
                    If IsDBNull(drowDen.Item("DNM_DAT_KBN")) Then
                        DirectCast(clcDetail("txtFreeA" & intRowIdx.ToString), ClsITY011).Text = "通常発注"
                    ElseIf drowDen.Item("DNM_DAT_KBN") = "X" Then
                        DirectCast(clcDetail("txtFreeA" & intRowIdx.ToString), ClsITY011).Text = "委託発注"
                    Else
                        DirectCast(clcDetail("txtFreeA" & intRowIdx.ToString), ClsITY011).Text = "通常発注"
                    End If
                    DirectCast(clcDetail("txtFreeB" & intRowIdx.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeB", drowDen)
                    DirectCast(clcDetail("txtFreeC" & intRowIdx.ToString), ClsITY011).Text = LPstrGetName("ITTDNH", "txtFreeC", CStr(drowDen.Item("DNH_FIL_CHR1") & String.Empty))
                    DirectCast(clcDetail("txtFreeD" & intRowIdx.ToString), ClsITY011).Text = LPstrGetName("ITTDNH", "BIN", CStr(drowDen.Item("DNH_BIN") & String.Empty))

                Case Else
                    DirectCast(clcDetail("txtShoNM" & intRowIdx.ToString), ClsITY011).Text = drowDen.Item("DNM_SHO_NM")   ' ---6.商品名称
                    DirectCast(clcDetail("txtFreeA" & intRowIdx.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeA", drowDen)
                    DirectCast(clcDetail("txtFreeB" & intRowIdx.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeB", drowDen)
                    DirectCast(clcDetail("txtFreeC" & intRowIdx.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeC", drowDen)
                    DirectCast(clcDetail("txtFreeD" & intRowIdx.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeD", drowDen)
            End Select

            ' When blnHAT_CTRL is set, the corrected quantity input is capped at this line's
            ' DNM_TEI_SU.
            If blnHAT_CTRL = True Then
                DirectCast(clcDetail("numSuryoAF" & intRowIdx.ToString), ClsITY012).MaxValue =
                                                              drowDen.Item("DNM_TEI_SU")            ' ---9.数量(訂正後)
            End If
            DirectCast(clcDetail("numIrisu" & intRowIdx.ToString), ClsITY012).ValueText =
                                                              drowDen.Item("DNM_IRISU")             ' ---7.入数(再表示)
            DirectCast(clcDetail("numTanisu" & intRowIdx.ToString), ClsITY012).ValueText =
                                                              drowDen.Item("DNM_HTN_SU")            ' ---7.単位数(再表示)
            DirectCast(clcDetail("numSuryoBF" & intRowIdx.ToString), ClsITY012).ValueText =
                                                              drowDen.Item("DNM_TEI_SU")            ' ---8.数量(訂正前)
            DirectCast(clcDetail("numSuryoAF" & intRowIdx.ToString), ClsITY012).ValueText =
                                                              drowDen.Item("DNM_SU")                ' ---9.数量(訂正後)
            DirectCast(clcDetail("numGentan" & intRowIdx.ToString), ClsITY012).ValueText =
                                                              Val(drowDen.Item("DNM_GEN_TAN"))      ' ---10.原単価   
            DirectCast(clcDetail("numBaitan" & intRowIdx.ToString), ClsITY012).ValueText =
                                                              Val(drowDen.Item("DNM_BAI_TAN"))      ' ---11.売単価
            DirectCast(clcDetail("dtpNouhinbi" & intRowIdx.ToString), DateTimePicker).Value =
                                                                     ITZ99Z.p_ITZ09B.EditDateSrash(drowDen.Item("DNH_TNH_DT")) ' ---12.納品日
            ' FindString selects the first reason entry that begins with DNM_KPN_RYU. A null
            ' reason becomes "" through the concatenation, and when nothing matches, FindString
            ' returns -1, which clears the selection.
            DirectCast(clcDetail("cboReason" & intRowIdx.ToString), ComboBox).SelectedIndex =
                                                               DirectCast(clcDetail("cboReason" & intRowIdx.ToString), ComboBox).FindString("" & drowDen.Item("DNM_KPN_RYU"))      ' ---13.訂正理由区分
            DirectCast(clcDetail("numGenkin" & intRowIdx.ToString), ClsITY012).ValueText =
                                                              Val(drowDen.Item("DNM_GEN_GAK"))      ' ---12.原価金額
            DirectCast(clcDetail("numBaikin" & intRowIdx.ToString), ClsITY012).ValueText =
                                                              Val(drowDen.Item("DNM_BAI_GAK"))      ' ---13.売価金額

            ' A null DNH_SHK_DT means the slip is not yet shipping-confirmed. The same six
            ' controls are reused on every page, so both branches set the icon, and in mode 7 also
            ' the lock state. This stops a previous page's locked row from staying locked when an
            ' unconfirmed line scrolls into it.
            If IsDBNull(drowDen.Item("DNH_SHK_DT")) Then        ' 出荷確定されていない場合

                Select Case ITZ99Z.p_intChainMod
                    Case 7 'ASN
                        DirectCast(clcDetail("ctlSyukkazumi" & intRowIdx.ToString), PictureBox).Visible = False         ' 出荷確定済表示OFF
                        DirectCast(clcDetail("numSuryoAF" & intRowIdx.ToString), ClsITY012).ReadOnly = False                          ' 訂正後数量入力可
                        DirectCast(clcDetail("cboReason" & intRowIdx.ToString), ComboBox).Enabled = True                              ' 訂正理由入力可

                    Case Else
                        DirectCast(clcDetail("ctlSyukkazumi" & intRowIdx.ToString), PictureBox).Visible = False         ' 出荷確定済表示OFF
                End Select
            Else
                Select Case ITZ99Z.p_intChainMod
                    Case 7 'ASN
                        ' Only mode 7 locks a confirmed line: the corrected quantity becomes
                        ' read-only and the reason combo is disabled. Other modes only show the
                        ' icon.
                        DirectCast(clcDetail("ctlSyukkazumi" & intRowIdx.ToString), PictureBox).Visible = True         ' 出荷確定済表示ON
                        DirectCast(clcDetail("numSuryoAF" & intRowIdx.ToString), ClsITY012).ReadOnly = True                          ' 訂正後数量入力不可
                        DirectCast(clcDetail("cboReason" & intRowIdx.ToString), ComboBox).Enabled = False                              ' 訂正理由入力不可

                    Case Else
                        DirectCast(clcDetail("ctlSyukkazumi" & intRowIdx.ToString), PictureBox).Visible = True         ' 出荷確定済表示ON
                End Select
            End If

        Next

        ' Hiding empty rows, totalling and the shipping warning happen only on an initial display,
        ' so paging redraws the six rows without repeating the warning.
        If blnInit = True Then
            'データがない行の表示制御
            For intRowIdx = intMeisaiMax + 1 To 6
                ' Rows after the last filled one are hidden. For example, with 4 records rows 5
                ' and 6 are hidden, and with 6 or more records this loop does not run.
                DirectCast(clcDetail("txtMiseCD" & intRowIdx.ToString), ClsITY011).Visible = False          ' ---1.店舗CD
                DirectCast(clcDetail("txtMiseNM" & intRowIdx.ToString), ClsITY011).Visible = False          ' ---2.店舗名称
                DirectCast(clcDetail("txtDenNo" & intRowIdx.ToString), ClsITY011).Visible = False           ' ---3.伝票No
                DirectCast(clcDetail("txtDenGyo" & intRowIdx.ToString), ClsITY011).Visible = False          ' ---4.行No
                DirectCast(clcDetail("txtShoCD" & intRowIdx.ToString), ClsITY011).Visible = False           ' ---5.商品コード
                DirectCast(clcDetail("txtShoNM" & intRowIdx.ToString), ClsITY011).Visible = False           ' ---6.商品名称
                DirectCast(clcDetail("txtFreeA" & intRowIdx.ToString), ClsITY011).Visible = False           ' ---2019/05/27 garbage値対応
                DirectCast(clcDetail("txtFreeB" & intRowIdx.ToString), ClsITY011).Visible = False           ' ---2019/05/27 garbage値対応
                DirectCast(clcDetail("txtFreeC" & intRowIdx.ToString), ClsITY011).Visible = False           ' ---2019/05/27 garbage値対応
                DirectCast(clcDetail("txtFreeD" & intRowIdx.ToString), ClsITY011).Visible = False           ' ---2019/05/27 garbage値対応
                DirectCast(clcDetail("numIrisu" & intRowIdx.ToString), ClsITY012).Visible = False           ' ---入数・単位数(再表示)
                DirectCast(clcDetail("numTanisu" & intRowIdx.ToString), ClsITY012).Visible = False          ' ---単位数
                DirectCast(clcDetail("numSuryoBF" & intRowIdx.ToString), ClsITY012).Visible = False         ' ---7.発注数(訂正前)
                DirectCast(clcDetail("numSuryoAF" & intRowIdx.ToString), ClsITY012).Visible = False         ' ---8.訂正後数量
                DirectCast(clcDetail("numGentan" & intRowIdx.ToString), ClsITY012).Visible = False          ' ---10.原単価
                DirectCast(clcDetail("numBaitan" & intRowIdx.ToString), ClsITY012).Visible = False          ' ---11.売単価
                DirectCast(clcDetail("dtpNouhinbi" & intRowIdx.ToString), DateTimePicker).Visible = False   ' ---12.納品日
                DirectCast(clcDetail("cboReason" & intRowIdx.ToString), ComboBox).Visible = False           ' ---13.訂正理由
                DirectCast(clcDetail("numGenkin" & intRowIdx.ToString), ClsITY012).Visible = False          ' ---12.原価金額
                DirectCast(clcDetail("numBaikin" & intRowIdx.ToString), ClsITY012).Visible = False          ' ---13.売価金額

            Next

            '伝票の数だけループして合計値を集計
            For intRowIdx = 1 To drcDenTemp.Count

                ' Totals cover every loaded record, not just the current page.
                drowDen = drcDenTemp.Item(intRowIdx - 1)                ' レコード取得

                ' The Decimal sums start at 0, because Nothing is the default value for Decimal.
                ' They add DNM_TEI_SU, DNM_TEI_GNK and DNM_TEI_BIK from each row through late
                ' binding, which Option Strict Off allows.
                decTeiSuSum = decTeiSuSum + drowDen.Item("DNM_TEI_SU")  ' 訂正後数量
                decTeiGnkSum = decTeiGnkSum + drowDen.Item("DNM_TEI_GNK") ' 訂正後原価
                decTeiBikSum = decTeiBikSum + drowDen.Item("DNM_TEI_BIK") ' 訂正後売価

                '出荷確定チェック(一件でも出荷済ならtrueをセット)
                If Not IsDBNull(drowDen.Item("DNH_SHK_DT")) Then        ' 出荷確定されている場合
                    ' One shipping-confirmed slip among all the records is enough to raise the
                    ' warning below.
                    blnShukkaZumi = True
                End If

            Next

            '集計領域表示
            numRows.ValueText = drcDenTemp.Count            ' 件数
            numSuryoSum.ValueText = decTeiSuSum             ' 発注数量合計値 
            numGenkinSum.ValueText = decTeiGnkSum           ' 原価金額合計値 
            numBaikinSum.ValueText = decTeiBikSum           ' 売価金額合計値 

            Call LPsubSum()                                 '合計再計算

            ' The warning appears once per load. In mode 7 its text tells the user to delete the
            ' ASN data first before correcting such slips.
            If blnShukkaZumi = True Then
                Select Case ITZ99Z.p_intChainMod
                    Case 7 'ASN
                        ITZ99Z.p_ITZ09C.ShowMsgBox(93, "ASNデータ作成済の伝票が含まれています。" + vbCrLf + vbCrLf + _
                                                       "該当伝票の修正を行う場合は、ASN業務より該当データを一旦削除して下さい。", Me.Text)
                        '出荷確定済のデータがベースデータに含まれます。 

                    Case Else
                        ITZ99Z.p_ITZ09C.ShowMsgBox(93, "出荷確定済の伝票が含まれています。", Me.Text)
                        '出荷確定済のデータがベースデータに含まれます。 
                End Select
            End If
        End If

    End Sub

    '''=========================================================================
    '''<summary>画面モードを変更します。</summary>
    '''<param name="intNextGamenMode">次画面モード</param>
    '''<param name="intKinoutMode">遷移元画面より渡されたモード</param>
    '''=========================================================================
    Private Sub LPsubChangeMode(ByVal intNextGamenMode As Integer, _
                                Optional ByVal intKinoutMode As Integer = 0)

        ' Error displays are cleared before every mode change, including a change to a mode not
        ' handled below.
        Call LPsubReleaseAllError()

        ' Mode 0 enables only the search criteria and the list button. Mode 1 enables the assist
        ' and detail groups, plus the home and commit buttons. Any other value leaves the controls
        ' unchanged, but it is still stored in intGamenMode.
        Select Case intNextGamenMode

            Case 0

                Me.grpCriteria.Enabled = True                                           '検索条件部
                Me.grpAssist.Enabled = False                                           '補助情報部
                Me.grpDetail.Enabled = False                                           '処理入力部

                '<<< ボタン整理 >>>
                Me.tbbHome.Enabled = False
                Me.tbbItiran.Enabled = True
                Me.tbbCommit.Enabled = False

                '初期化
                Call LPsubSetEvent(False)
                ' Form initialisation runs between LPsubSetEvent(False) and LPsubSetEvent(True).
                ' Keep that order so the setting turned off for initialisation is turned back on
                ' afterwards.
                Call LPsubInitForm()
                Call LPsubSetEvent(True)

                Me.cboShohin.Focus()                                               ' フォーカスを設定
                ' blnChange is cleared after initialisation, so values filled in by the code do
                ' not count as user changes.
                Me.blnChange = False                                                    '変更フラグクリア

            Case 1

                Me.grpCriteria.Enabled = False                                          '検索条件部
                Me.grpAssist.Enabled = True                                             '補助情報部
                Me.grpDetail.Enabled = True                                             '処理入力部

                '<<< ボタン整理 >>>
                Me.tbbHome.Enabled = True
                Me.tbbItiran.Enabled = False
                Me.tbbCommit.Enabled = True

                '初期化
                Call LPsubSetEvent(False)
                ' LPsubDisplay(True) reads drcDenTemp, so LPblnReadDB must already have loaded at
                ' least one record. The display is bracketed by LPsubSetEvent in the same way as
                ' mode 0.
                Call LPsubDisplay(True)
                Call LPsubSetEvent(True)

                ' Focus goes to the corrected quantity on the first screen row, which is where
                ' editing starts.
                Me.numSuryoAF1.Focus()                                                   ' フォーカスを設定
                Me.blnChange = False                                                    '変更フラグクリア

        End Select

        ' The mode is recorded only after the groups, buttons and display have been set for it.
        Me.intGamenMode = intNextGamenMode          'モードを更新

    End Sub

#End Region

End Class
