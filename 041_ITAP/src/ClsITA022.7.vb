' Fills this form's header and detail controls from the first row of drcDNHTemp and from up to six
' rows of drcDNMTemp. Which column goes to which control depends on ITZ99Z.p_intChainMod and on
' the strGroupUse and strBusitenUse flags. Values come straight from columns, from LPstrGetName (a
' "key:name" lookup in the sub-configuration table), or from LPstrGetBindTrnValue, which finds a
' column name in the module configuration and reads that column from the row. Detail controls are
' found in clcDetail by control name plus a row number from 1 to 6. A call with blnInit True must
' come first, because it resets intStartRow, hides unused rows, runs the subtotal and locks a
' shipped slip; later calls only refresh the six-row window at intStartRow.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Runtime.InteropServices

Imports ITBP
Imports ITBP.ClsITB011
Imports ITBP.ClsITB031
Imports ITOP.clsITO363
Imports ITYP
Imports ITYP.ClsITY011
Imports ITYP.ClsITY012
Imports ITYP.ClsITY013
Imports ITYP.ClsITY015
Imports ITZP

Partial Public Class ClsITA022
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With blnInit True, fills the header, the detail window, row visibility, the subtotal and the
    ''' shipped-state lock. With blnInit False, it only rewrites the detail rows from intStartRow
    ''' on, for example after the window has moved.
    ''' </summary>
    Private Sub LPsubDisplay(ByVal blnInit As Boolean)

        Dim drDNH As DataRow
        Dim drDNM As DataRow

        Dim intMaxRow As Integer

        Dim intDetCnt As Integer
        ' Holds the product code text that LPstrGetBindTrnValue gives for txtShoCD, so it can be
        ' checked for empty before it is joined to a name.
        Dim strKeyPad As String

        If blnInit Then

            '-- Scroll Bar Setting --
            ctlVScrollBar.Maximum = drcDNMTemp.Count
            ' Scrolling starts again at the top on every initial display, so the window shows the
            ' first detail row.
            ctlVScrollBar.Value = 1

            intStartRow = 1


            ' Only the first header row is read; the header fields below all come from it.
            drDNH = drcDNHTemp.Item(0)

            ' In mode 2 the label is shown only when DNH_FIL_CHR3 is present and equals "1" after
            ' trimming; a null value or any other value hides it.
            If ITZ99Z.p_intChainMod = 2 Then
                If drDNH.Item("DNH_FIL_CHR3") Is DBNull.Value Then
                    lblCoopnet.Visible = False
                Else
                    If drDNH.Item("DNH_FIL_CHR3").ToString.Trim = "1" Then
                        lblCoopnet.Visible = True
                    Else
                        lblCoopnet.Visible = False
                    End If
                End If
            End If

            Select Case ITZ99Z.p_intChainMod

                Case 8
                    ' Shows the shop as "code:name", or an empty box when the shop code is null.
                    txtMise.Text = IIf(IsDBNull(drDNH.Item("DNH_MSE_CD")), String.Empty, drDNH.Item("DNH_MSE_CD") & ":" & drDNH.Item("DNH_MSE_NM"))
                    txtDenKbn.Text = drDNH.Item("DNH_BUN_CD")
                    txtBunCD.Text = drDNH.Item("DNH_FIL_CHR5")
                    ' In mode 8 the fields are mapped differently: txtBin shows the DNH_URI_KBN
                    ' code looked up under the DEN_KBN key, txtDenKbn and txtBunCD get raw
                    ' columns, and two extra values go to txtFree5 and dtpFree1.
                    txtBin.Text = LPstrGetName("ITTDNH", "DEN_KBN", drDNH.Item("DNH_URI_KBN") & String.Empty)
                    txtHattyubi.Text = ITZ99Z.p_ITZ09B.EditDateSrash(drDNH.Item("DNH_HAT_DT"))
                    dtpNouhinbi.Value = ITZ99Z.p_ITZ09B.EditDateSrash(drDNH.Item("DNH_TNH_DT"))
                    txtFree5.Text = drDNH.Item("DNH_FIL_NUM1")
                    dtpFree1.Value = ITZ99Z.p_ITZ09B.EditDateSrash(drDNH.Item("DNH_FIL_NUM4"))

                Case 9
                    txtMise.Text = IIf(IsDBNull(drDNH.Item("DNH_MSE_CD")), String.Empty, drDNH.Item("DNH_MSE_CD") & ":" & drDNH.Item("DNH_MSE_NM"))
                    ' Cuts DNH_NOU_DT by character position into a slashed form; for example
                    ' "ABCDEFGH" becomes "ABCD/EF/GH".
                    txtBin.Text = Mid(drDNH.Item("DNH_NOU_DT"), 1, 4) & "/" & Mid(drDNH.Item("DNH_NOU_DT"), 5, 2) & "/" & Mid(drDNH.Item("DNH_NOU_DT"), 7, 2)
                    txtHattyubi.Text = ITZ99Z.p_ITZ09B.EditDateSrash(drDNH.Item("DNH_HAT_DT"))
                    dtpNouhinbi.Value = ITZ99Z.p_ITZ09B.EditDateSrash(drDNH.Item("DNH_TNH_DT"))

                Case Else
                    txtMise.Text = IIf(IsDBNull(drDNH.Item("DNH_MSE_CD")), String.Empty, drDNH.Item("DNH_MSE_CD") & ":" & drDNH.Item("DNH_MSE_NM"))
                    txtDenKbn.Text = LPstrGetName("ITTDNH", "DEN_KBN", drDNH.Item("DNH_DEN_KBN") & String.Empty)
                    txtBin.Text = LPstrGetName("ITTDNH", "BIN", drDNH.Item("DNH_BIN") & String.Empty)
                    txtBunCD.Text = LPstrGetName("ITTDNH", "BUN_CD", drDNH.Item("DNH_BUN_CD") & String.Empty)
                    txtHattyubi.Text = ITZ99Z.p_ITZ09B.EditDateSrash(drDNH.Item("DNH_HAT_DT"))
                    dtpNouhinbi.Value = ITZ99Z.p_ITZ09B.EditDateSrash(drDNH.Item("DNH_TNH_DT"))
            End Select

            ' When groups are in use, the group code and name from the header are shown; otherwise
            ' the chain mode decides which column, if any, fills the box.
            If strGroupUse = "YES" Then
                txtGroup.Text = IIf(IsDBNull(drDNH.Item("DNH_GRP_CD")), String.Empty, drDNH.Item("DNH_GRP_CD") & ":" & drDNH.Item("DNH_GRP_NM"))
            Else
                Select Case ITZ99Z.p_intChainMod
                    Case 1,
                         7
                        txtGroup.Text = IIf(IsDBNull(drDNH.Item("DNH_TRI_CD")), String.Empty, drDNH.Item("DNH_TRI_CD"))
                    Case 3
                        txtGroup.Text = LPstrGetName("ITTDNH", "txtGroup", drDNH.Item("DNH_FIL_CHR1") & String.Empty)
                    Case 8
                        txtGroup.Text = drDNH.Item("DNH_FIL_CHR1")
                    Case Else
                        txtGroup.Text = String.Empty
                End Select
            End If

            ' Works like the group box: with branches in use, the branch code and name are shown;
            ' otherwise the mode picks a lookup, a fixed text or an empty box.
            If strBusitenUse = "YES" Then
                txtBusiten.Text = IIf(IsDBNull(drDNH.Item("DNH_BST_CD")), String.Empty, drDNH.Item("DNH_BST_CD") & ":" & drDNH.Item("DNH_BST_NM"))
            Else
                Select Case ITZ99Z.p_intChainMod
                    Case 1
                        txtBusiten.Text = LPstrGetName("ITTDNH", "DAT_KBN", drDNH.Item("DNH_DAT_KBN") & String.Empty)
                    Case 3
                        txtBusiten.Text = LPstrGetName("ITTDNH", "txtBusiten", drDNH.Item("DNH_FIL_CHR2") & String.Empty)
                    Case 7
                        ' Mode 7 shows a consignment-order text only when DNH_DAT_KBN is "X"; a
                        ' null value or any other value gives the normal-order text.
                        If IsDBNull(drDNH.Item("DNH_DAT_KBN")) Then
                            txtBusiten.Text = "通常発注"
                        ElseIf drDNH.Item("DNH_DAT_KBN") = "X" Then
                            txtBusiten.Text = "委託発注"
                        Else
                            txtBusiten.Text = "通常発注"
                        End If
                    Case Else
                        txtBusiten.Text = String.Empty
                End Select
            End If

            ' This block runs after the blocks above, so in mode 6 its values replace whatever
            ' they set for these boxes.
            If ITZ99Z.p_intChainMod = 6 Then
                txtBusiten.Text = String.Empty
                ' Splits the shop code: the first four characters go to txtDenKbn and the rest,
                ' from the fifth character on, go to txtBunCD. For example "12345678" gives "1234"
                ' and "5678".
                txtDenKbn.Text = Mid(drDNH.Item("DNH_MSE_CD"), 1, 4)                            '伝票区分
                txtBunCD.Text = Mid(drDNH.Item("DNH_MSE_CD"), 5)                                '部門CD
                ' A numeric delivery value is formatted with the digit mask; for example 12345678
                ' becomes "1234/56/78".
                txtBin.Text = Format(drDNH.Item("DNH_NOU_DT"), "0000/00/00")                    '便
                txtMise.Text = drDNH.Item("DNH_GRP_NM") & "/" & drDNH.Item("DNH_MSE_NM")
            End If

            ' The four free header boxes get mode-specific lookups or bound columns; any mode not
            ' listed takes all four from the binding configuration.
            Select Case ITZ99Z.p_intChainMod
                Case 1
                    txtFree1.Text = LPstrGetName("ITTDNH", "txtFree1", drDNH.Item("DNH_FIL_NUM1") & String.Empty)        'C18荷姿名称
                    txtFree2.Text = LPstrGetBindTrnValue("txtFree2", drDNH)                                              '納品先名称
                    txtFree3.Text = LPstrGetName("ITTDNH", "txtFree3", drDNH.Item("DNH_URI_KBN") & String.Empty)         'C18荷姿コード
                    txtFree4.Text = LPstrGetBindTrnValue("txtFree4", drDNH)                                              '出荷日
                Case 3
                    txtFree1.Text = LPstrGetName("ITTDNH", "txtFree1", drDNH.Item("DNH_FIL_CHR4") & String.Empty)        '取引先区分
                    ' In mode 3 the raw trading-partner division code is also kept in the form
                    ' field strTA_KBN, next to its displayed "code:name" text.
                    strTA_KBN = drDNH.Item("DNH_FIL_CHR4")
                Case 7
                    txtFree1.Text = LPstrGetName("ITTDNH", "txtFreeC", drDNH.Item("DNH_FIL_CHR1") & String.Empty)      '発注日名称
                    txtFree2.Text = LPstrGetBindTrnValue("txtFree2", drDNH)                                            'ｾﾝﾀｰ
                    txtFree3.Text = LPstrGetBindTrnValue("txtFree3", drDNH)                                            '納品先CD
                    txtFree4.Text = LPstrGetBindTrnValue("txtFree4", drDNH)                                            '物流名称
                Case Else
                    txtFree1.Text = LPstrGetBindTrnValue("txtFree1", drDNH)
                    txtFree2.Text = LPstrGetBindTrnValue("txtFree2", drDNH)
                    txtFree3.Text = LPstrGetBindTrnValue("txtFree3", drDNH)
                    txtFree4.Text = LPstrGetBindTrnValue("txtFree4", drDNH)
            End Select

        End If

        '-- Determine max row of display --
        If drcDNMTemp.Count > 6 Then
            intMaxRow = 6
        Else
            intMaxRow = drcDNMTemp.Count
        End If

        ' There are only six sets of detail controls, so at most six rows are written, and fewer
        ' when the slip has fewer details.
        For intDetCnt = 1 To intMaxRow

            ' Maps screen row intDetCnt to a detail index through the scroll offset; for example
            ' intStartRow 3 and intDetCnt 1 give index 2, the third detail. The rows read run from
            ' intStartRow-1 to intStartRow+intMaxRow-2, so intStartRow must leave that many rows
            ' after it.
            drDNM = drcDNMTemp.Item(intDetCnt - 1 + (intStartRow - 1))

            '-- Detail parts --
            Select Case ITZ99Z.p_intChainMod
                ' The product box format depends on the mode: mode 1 shows code-or-name ":"
                ' FIL_CHR1, mode 7 shows the code or name alone, and other modes show code-or-JAN
                ' ":" name. The bound code is used when it is not empty.
                Case 1
                    strKeyPad = LPstrGetBindTrnValue("txtShoCD", drDNM)
                    If strKeyPad = String.Empty Then
                        DirectCast(clcDetail.Item("txtShoCD" & intDetCnt.ToString), ClsITY011).Text = drDNM.Item("DNM_SHO_NM") & ":" & drDNM.Item("DNM_FIL_CHR1")
                    Else
                        DirectCast(clcDetail.Item("txtShoCD" & intDetCnt.ToString), ClsITY011).Text = strKeyPad & ":" & drDNM.Item("DNM_FIL_CHR1")
                    End If
                    ' When both joined parts are empty the text is just ":", and it is cleared so
                    ' the box shows nothing.
                    If DirectCast(clcDetail.Item("txtShoCD" & intDetCnt.ToString), ClsITY011).Text = ":" Then
                        DirectCast(clcDetail.Item("txtShoCD" & intDetCnt.ToString), ClsITY011).Text = String.Empty
                    End If
                Case 7
                    strKeyPad = LPstrGetBindTrnValue("txtShoCD", drDNM)
                    If strKeyPad = String.Empty Then
                        DirectCast(clcDetail.Item("txtShoCD" & intDetCnt.ToString), ClsITY011).Text = drDNM.Item("DNM_SHO_NM")
                    Else
                        DirectCast(clcDetail.Item("txtShoCD" & intDetCnt.ToString), ClsITY011).Text = strKeyPad
                    End If
                    If DirectCast(clcDetail.Item("txtShoCD" & intDetCnt.ToString), ClsITY011).Text = ":" Then
                        DirectCast(clcDetail.Item("txtShoCD" & intDetCnt.ToString), ClsITY011).Text = String.Empty
                    End If
                Case Else
                    strKeyPad = LPstrGetBindTrnValue("txtShoCD", drDNM)
                    If strKeyPad = String.Empty Then
                        DirectCast(clcDetail.Item("txtShoCD" & intDetCnt.ToString), ClsITY011).Text = drDNM.Item("DNM_JAN_CD") & ":" & drDNM.Item("DNM_SHO_NM")
                    Else
                        DirectCast(clcDetail.Item("txtShoCD" & intDetCnt.ToString), ClsITY011).Text = strKeyPad & ":" & drDNM.Item("DNM_SHO_NM")
                    End If
                    If DirectCast(clcDetail.Item("txtShoCD" & intDetCnt.ToString), ClsITY011).Text = ":" Then
                        DirectCast(clcDetail.Item("txtShoCD" & intDetCnt.ToString), ClsITY011).Text = String.Empty
                    End If
            End Select

            ' The three free detail text boxes show whatever columns the binding configuration
            ' maps to them, or nothing when none is mapped.
            DirectCast(clcDetail.Item("txtFreeA" & intDetCnt.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeA", drDNM)                                'Free
            DirectCast(clcDetail.Item("txtFreeB" & intDetCnt.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeB", drDNM)                                'Free
            DirectCast(clcDetail.Item("txtFreeC" & intDetCnt.ToString), ClsITY011).Text = LPstrGetBindTrnValue("txtFreeC", drDNM)                                'Free
            DirectCast(clcDetail.Item("numIrisu" & intDetCnt.ToString), ClsITY012).ValueText = drDNM.Item("DNM_IRISU")                                            '入数

            ' Mode 9 always leaves the unit box empty, whatever DNM_TANI holds.
            If ITZ99Z.p_intChainMod <> 9 Then
                DirectCast(clcDetail.Item("txtTani" & intDetCnt.ToString), ClsITY011).Text = String.Empty & drDNM.Item("DNM_TANI")                             '単位
            Else
                DirectCast(clcDetail.Item("txtTani" & intDetCnt.ToString), ClsITY011).Text = String.Empty
            End If
            ' The limit is set before the quantity value is assigned below, so with blnHAT_CTRL
            ' the entered quantity cannot go above DNM_TEI_SU.
            If blnHAT_CTRL Then
                DirectCast(clcDetail.Item("numSuryo" & intDetCnt.ToString), ClsITY012).MaxValue = drDNM.Item("DNM_TEI_SU")                                   '総数量
            End If
            ' Val drops leading zeros from the line number; for example "0003" is shown as "3".
            DirectCast(clcDetail.Item("txtLine" & intDetCnt.ToString), ClsITY011).Text = Val(drDNM.Item("DNM_GYO_NO"))                                      '行No
            DirectCast(clcDetail.Item("numTanisu" & intDetCnt.ToString), ClsITY012).ValueText = drDNM.Item("DNM_HTN_SU")                                     '単位数
            DirectCast(clcDetail.Item("numSuryo" & intDetCnt.ToString), ClsITY012).ValueText = drDNM.Item("DNM_SU")                                         '数量
            ' When no column is bound, LPstrGetBindTrnValue returns an empty string and Val turns
            ' it into 0.
            DirectCast(clcDetail.Item("numFreeD" & intDetCnt.ToString), ClsITY012).ValueText = Val(LPstrGetBindTrnValue("numFreeD", drDNM))
            DirectCast(clcDetail.Item("numFreeE" & intDetCnt.ToString), ClsITY012).ValueText = Val(LPstrGetBindTrnValue("numFreeE", drDNM))

            DirectCast(clcDetail.Item("numGentan" & intDetCnt.ToString), ClsITY012).ValueText = Val(drDNM.Item("DNM_GEN_TAN"))                             '原単価
            DirectCast(clcDetail.Item("numBaitan" & intDetCnt.ToString), ClsITY012).ValueText = Val(drDNM.Item("DNM_BAI_TAN"))                             '売単価
            DirectCast(clcDetail.Item("numGenkin" & intDetCnt.ToString), ClsITY012).ValueText = Val(drDNM.Item("DNM_GEN_GAK"))                             '原金額
            DirectCast(clcDetail.Item("numBaikin" & intDetCnt.ToString), ClsITY012).ValueText = Val(drDNM.Item("DNM_BAI_GAK"))                             '売金額

            ' Selects the first reason entry whose text starts with the stored reason code.
            ' FindString gives -1 when nothing matches, which leaves the combo box with no
            ' selection.
            DirectCast(clcDetail.Item("cboReason" & intDetCnt.ToString), ComboBox).SelectedIndex = _
                DirectCast(clcDetail.Item("cboReason" & intDetCnt.ToString), ComboBox).FindString("" & drDNM.Item("DNM_KPN_RYU"))           '理由
            ' Keeps DNM_TEI_SU beside the editable quantity, in a separate control.
            DirectCast(clcDetail.Item("numSuryoBF" & intDetCnt.ToString), ClsITY012).ValueText = drDNM.Item("DNM_TEI_SU")                                 '入荷後総数量

            ' Whatever the earlier assignment put in the unit-count box, this Select decides its
            ' final value: 0 in mode 2, DNM_TEI_HTN in mode 9, and DNM_HTN_SU otherwise.
            Select Case ITZ99Z.p_intChainMod
                Case 2
                    DirectCast(clcDetail.Item("numTanisu" & intDetCnt.ToString), ClsITY012).ValueText = 0
                Case 9
                    DirectCast(clcDetail.Item("numTanisu" & intDetCnt.ToString), ClsITY012).ValueText = drDNM.Item("DNM_TEI_HTN")                                                             '単位数(1個入数)
                Case Else
                    DirectCast(clcDetail.Item("numTanisu" & intDetCnt.ToString), ClsITY012).ValueText = drDNM.Item("DNM_HTN_SU")                                                             '単位数
            End Select

            '-- Freeの値を表示してる --
            Select Case ITZ99Z.p_intChainMod
                ' Only modes 2, 6 and 9 fill numFreeF, and only mode 2 fills numFreeG; in other
                ' modes these controls keep their earlier values.
                Case 2
                    DirectCast(clcDetail.Item("numFreeF" & intDetCnt.ToString), ClsITY012).ValueText = Val(LPstrGetBindTrnValue("numFreeF", drDNM))                                              'Ａ倉庫在庫
                    DirectCast(clcDetail.Item("numFreeG" & intDetCnt.ToString), ClsITY012).ValueText = drDNM.Item("DNM_TEI_HTN")                                                                  '単位数(1個入数)
                Case 6, 9
                    DirectCast(clcDetail.Item("numFreeF" & intDetCnt.ToString), ClsITY012).ValueText = Val(LPstrGetBindTrnValue("numFreeF", drDNM))                                              'Ａ倉庫在庫
            End Select
            ' Each pass stretches the picture box down to the bottom of this row's line box plus 2
            ' pixels, so after the loop it ends just below the last row shown.
            With DirectCast(clcDetail.Item("txtLine" & intDetCnt.ToString), ClsITY011)
                '-- Set Picture Box height --
                ctlPictureBox.Height = .Top - ctlPictureBox.Top + .Height + 2
            End With
        Next intDetCnt

        ' The steps below run only on the initial display: hiding unused rows, the subtotal and
        ' the shipped check.
        If blnInit Then
            '-- Set invisible label variable --
            For intDetCnt = intMaxRow + 1 To 6
                ' Rows from intMaxRow+1 to 6 have no detail behind them, so all their controls are
                ' hidden; for example a slip with four details hides rows 5 and 6.
                DirectCast(clcDetail.Item("txtShoCD" & intDetCnt.ToString), ClsITY011).Visible = False
                DirectCast(clcDetail.Item("txtFreeA" & intDetCnt.ToString), ClsITY011).Visible = False
                DirectCast(clcDetail.Item("txtFreeB" & intDetCnt.ToString), ClsITY011).Visible = False
                DirectCast(clcDetail.Item("txtFreeC" & intDetCnt.ToString), ClsITY011).Visible = False
                DirectCast(clcDetail.Item("numIrisu" & intDetCnt.ToString), ClsITY012).Visible = False
                DirectCast(clcDetail.Item("txtTani" & intDetCnt.ToString), ClsITY011).Visible = False
                DirectCast(clcDetail.Item("txtLine" & intDetCnt.ToString), ClsITY011).Visible = False
                DirectCast(clcDetail.Item("numTanisu" & intDetCnt.ToString), ClsITY012).Visible = False
                DirectCast(clcDetail.Item("numSuryo" & intDetCnt.ToString), ClsITY012).Visible = False
                DirectCast(clcDetail.Item("numSuryoBF" & intDetCnt.ToString), ClsITY012).Visible = False
                DirectCast(clcDetail.Item("numFreeD" & intDetCnt.ToString), ClsITY012).Visible = False
                DirectCast(clcDetail.Item("numFreeE" & intDetCnt.ToString), ClsITY012).Visible = False

                DirectCast(clcDetail.Item("numGentan" & intDetCnt.ToString), ClsITY012).Visible = False        '原単価
                DirectCast(clcDetail.Item("numBaitan" & intDetCnt.ToString), ClsITY012).Visible = False        '売単価
                DirectCast(clcDetail.Item("numGenkin" & intDetCnt.ToString), ClsITY012).Visible = False        '原金額
                DirectCast(clcDetail.Item("numBaikin" & intDetCnt.ToString), ClsITY012).Visible = False        '売金額

                DirectCast(clcDetail.Item("cboReason" & intDetCnt.ToString), ComboBox).Visible = False
                ' Which optional free columns are hidden depends on the mode: modes 2, 8 and 9
                ' hide F and G, mode 6 hides F only, and mode 7 hides neither.
                Select Case ITZ99Z.p_intChainMod
                    Case 7
                    Case 2, _
                         8, _
                         9
                        DirectCast(clcDetail.Item("numFreeF" & intDetCnt.ToString), ClsITY012).Visible = False
                        DirectCast(clcDetail.Item("numFreeG" & intDetCnt.ToString), ClsITY012).Visible = False
                    Case 6
                        DirectCast(clcDetail.Item("numFreeF" & intDetCnt.ToString), ClsITY012).Visible = False
                End Select
            Next intDetCnt

            '-- Subtotal --
            LPsubSum()

            ' The header row is read again here because drDNH is assigned only inside the first
            ' init block.
            drDNH = drcDNHTemp.Item(0)
            ' A non-null DNH_SHK_DT marks the slip as shipped; the picture box is then shown over
            ' the detail area and a message is displayed.
            If Not IsDBNull(drDNH.Item("DNH_SHK_DT")) Then

                '-- 出荷確定済みの場合  --
                ctlPictureBox.Visible = True
                ' In mode 7 a shipped slip is also locked row by row: quantities become read-only
                ' and reason combos are disabled, and the message says ASN data must be deleted
                ' before the slip can be changed.
                Select Case ITZ99Z.p_intChainMod
                    Case 7
                        For intDetCnt = 1 To intMaxRow
                            '-- 数量 --
                            DirectCast(clcDetail.Item("numSuryo" & intDetCnt.ToString), ClsITY012).ReadOnly = True
                            '-- 理由 --
                            DirectCast(clcDetail.Item("cboReason" & intDetCnt.ToString), ComboBox).Enabled = False
                        Next intDetCnt
                        ITZ99Z.p_ITZ09C.ShowMsgBox(93, _
                                            "該当の伝票はASNデータ作成済です。" & vbCrLf & vbCrLf & "該当の伝票の修正を行う場合は、" & vbCrLf & "ASN業務より該当データを一旦削除した後、修正して下さい。", _
                                            Me.Text)
                    Case Else
                        ITZ99Z.p_ITZ09C.ShowMsgBox(93, _
                                            "該当の伝票は出荷確定済です", _
                                            Me.Text)
                End Select
            Else
                ' For a slip that is not shipped, the picture box is hidden so the detail rows can
                ' be edited.
                ctlPictureBox.Visible = False
            End If

        End If


    End Sub


    ''=========================================================================
    '''<summary>
    ''' 名称取得共通処理
    '''</summary>
    '''<param name="strKubun">   (INP)区分        </param>
    '''<param name="strKey1">    (INP)キー１      </param>
    '''<param name="strKey2">    (INP)キー２      </param>
    '''<returns>名称</returns>
    ''=========================================================================
    Private Function LPstrGetName(ByVal strKubun As String, _
                                  ByVal strKey1 As String, _
                                  ByVal strKey2 As String) As String

        ' Looks up strKey2 under the section strKubun and item strKey1 in the first
        ' sub-configuration table, and returns "key:VALUE" from the first matching row.
        Dim drShashu() As DataRow
        Dim dblVal As String

        ' An empty key skips the lookup and returns an empty string, so header fields with no code
        ' stay blank.
        If strKey2 = String.Empty Then

            Return String.Empty

            '-- 設定情報を取得 --
        ElseIf Not ITZ99Z.p_ITZ09E.GetConfInfo(strKubun, strKey1, strKey2, _
                             ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0), drShashu) Then
            ' A failed lookup, no matching row (below), or a null VALUE all give an empty string,
            ' so callers never see an error from here.
            Return String.Empty

        ElseIf drShashu.GetLength(0) = 0 Then
            Return String.Empty

        ElseIf IsDBNull(drShashu(0).Item("VALUE")) Then
            Return String.Empty
        Else
            ' Joins the code and its name; for example key "01" with VALUE "Normal" gives
            ' "01:Normal".
            dblVal = strKey2 & ":" & drShashu(0).Item("VALUE")
        End If
        Return dblVal

    End Function


    ''=========================================================================
    '''<summary>
    ''' バインドTRN内容取得処理
    '''</summary>
    ''' <param name="strName">          (INP)コントロール名          </param>
    ''' <param name="drCurrent">        (INP)データロウ          </param>
    ''' <returns>バインドTRNの内容</returns>
    ''' <remarks>バインドTRN内容を取得し、値を返す</remarks>
    ''=========================================================================
    Private Function LPstrGetBindTrnValue(ByVal strName As String, _
                                            ByRef drCurrent As System.Data.DataRow) As String

        ' Returns the value of the column that the module configuration binds to control strName
        ' on this form. The row is only read, so it can be a header or a detail row.
        Dim drBind() As DataRow             'バインド情報

        Dim strValue As String              'バインド情報

        '-　バインドTRNとモジュールＣＯＮＦからバインド情報を取得　--
        Dim dtTable As DataTable = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)

        ' The lookup key is section "CONTROL", this form's name, the control name and the item
        ' "BINDTRN"; the result's VALUE field is the column name.
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name(), strName, "BINDTRN", dtTable, drBind)

        ' When the control has no binding entry, an empty string is returned.
        If drBind.GetLength(0) = 0 Then
            Return String.Empty
        Else
            strValue = drBind(0).Item("VALUE")
            ' The row's own columns are searched for the bound name, so a control bound to a
            ' column the row's table lacks gets an empty string instead of an error.
            For Each dcColumn As DataColumn In drCurrent.Table.Columns
                If dcColumn.ColumnName = strValue Then
                    If IsDBNull(drCurrent(strValue)) Then
                        Return String.Empty
                    Else
                        ' The column value is returned as a String; a DBNull value was already
                        ' turned into an empty string just above.
                        Return drCurrent(strValue)
                    End If

                End If
            Next dcColumn
            Return String.Empty
        End If

    End Function

    ''--------------------------------------
    'リーダー用
    ''--------------------------------------
    Private Function LPstrGetBindMstValue(ByVal strName As String, _
                                          ByRef oleRdr As OleDb.OleDbDataReader) As String

        ' Same binding lookup as LPstrGetBindTrnValue, but it uses the "BINDMST" item and reads
        ' the value from the current record of a data reader instead of a DataRow.
        Dim drBind() As DataRow             'バインド情報

        Dim strValue As String              'バインド情報


        '-　バインドTRNとモジュールＣＯＮＦからバインド情報を取得　--
        Dim dtTable As DataTable = ITZ99Z.p_ITZ09E.p_dsModConf.Tables(c_STRMODCONF)

        ' Finds which reader field is bound to strName on this form.
        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name(), strName, "BINDMST", dtTable, drBind)

        If drBind.GetLength(0) = 0 Then
            ' When nothing is bound, vbNullChar is returned instead of an empty string, so a
            ' caller can tell "not bound" apart from a bound field that is empty.
            Return vbNullChar
        End If

        strValue = drBind(0).Item("VALUE")
        ' Walks the reader's field names so that a bound field missing from this query returns
        ' vbNullChar rather than causing a lookup error.
        For Index1 As Integer = 0 To oleRdr.FieldCount - 1 Step 1
            If oleRdr.GetName(Index1) = strValue Then
                ' The value itself is read through p_ITZ09D.GetString, using the bound field name.
                Return ITZ99Z.p_ITZ09D.GetString(oleRdr, strValue)
            End If
        Next
        Return vbNullChar
    End Function

End Class
