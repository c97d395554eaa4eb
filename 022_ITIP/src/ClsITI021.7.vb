' Fills a fixed-size page of detail rows on a Windows Forms screen from cached data rows, and
' switches the screen between its criteria mode and its detail mode. LPblnChangeMode calls
' LPblnDisplay when entering detail mode, and LPblnDisplay also serves later redraws when
' P_strScrollFLG is set. Each row's controls are looked up in clcDetail by a base name plus the
' row number, values come from drcDenTemp, and print, approval and status flags come from the
' per-line collection clcLine. The state the two functions share is the scroll bar, intStartRow,
' G_intDataCount and intGamenMode, all held on the form.
Imports System.Data.SqlClient
Imports ITYP.ClsITY011
Imports ITBP.MODITIP021

Partial Public Class ClsITI021
    Inherits System.Windows.Forms.Form

#Region " メンバー定数･構造体 "

    '明細行

    '内部メンバー定数

    '状況

    '承認フラグ

    '内部メンバー定数(エラーメッセージ)

#End Region

#Region " メンバー変数宣言 "

    '明細行をコレクション

#End Region

    '明細部の表示
    Private Function LPblnDisplay(ByVal blnInit As Boolean) As Object
        ' Any exception in the redraw is caught at the end, where a message box is shown and False
        ' is returned; by then the rows may be only partly cleared or filled.
        Try
            ' An empty P_strScrollFLG marks a fresh display rather than a scroll redraw. The
            ' scroll range is rebuilt from the current row count, and the page restarts at the
            ' first record.
            If P_strScrollFLG = "" Then
                ctlVScrollBar.Maximum = drcDenTemp.Count
                ctlVScrollBar.Value = 1
                intStartRow = 1
            End If

            ' The page shows at most c_INTMAXDETAIL rows. For example, with 25 fetched rows and a
            ' limit of 10, rows 1 to 10 are filled, and with 4 fetched rows only rows 1 to 4 are
            ' filled.
            If G_intSQLCount > c_INTMAXDETAIL Then
                G_intDataCount = c_INTMAXDETAIL
            Else
                G_intDataCount = G_intSQLCount
            End If

            Dim drRow As DataRow
            Dim intRow As Integer

            '明細行のクリア
            For intRow = 1 To c_INTMAXDETAIL
                ' Clears every slot up to the limit, including ones that stay hidden, and resets
                ' the colour of the four compare labels to black so that red from an earlier page
                ' does not carry over.
                CType(clcDetail("txtMSimeDT" & intRow.ToString()), ITYP.ClsITY011).Text = ""
                CType(clcDetail("txtMRoot" & intRow.ToString()), ITYP.ClsITY011).Text = ""
                CType(clcDetail("lblSNouhinDT" & intRow.ToString()), System.Windows.Forms.Label).Text = ""
                CType(clcDetail("lblSNouhinDT" & intRow.ToString()), System.Windows.Forms.Label).ForeColor = System.Drawing.Color.Black
                CType(clcDetail("lblKNouhinDT" & intRow.ToString()), System.Windows.Forms.Label).Text = ""
                CType(clcDetail("lblKNouhinDT" & intRow.ToString()), System.Windows.Forms.Label).ForeColor = System.Drawing.Color.Black
                CType(clcDetail("lblSDenTotal" & intRow.ToString()), System.Windows.Forms.Label).Text = ""
                CType(clcDetail("lblSDenTotal" & intRow.ToString()), System.Windows.Forms.Label).ForeColor = System.Drawing.Color.Black
                CType(clcDetail("lblKDenTotal" & intRow.ToString()), System.Windows.Forms.Label).Text = ""
                CType(clcDetail("lblKDenTotal" & intRow.ToString()), System.Windows.Forms.Label).ForeColor = System.Drawing.Color.Black
                CType(clcDetail("txtDenNo" & intRow.ToString()), ITYP.ClsITY011).Text = ""
                CType(clcDetail("txtRenDenNo" & intRow.ToString()), ITYP.ClsITY011).Text = ""
                CType(clcDetail("txtKaiinNM" & intRow.ToString()), ITYP.ClsITY011).Text = ""
                CType(clcDetail("txtNounyuNM" & intRow.ToString()), ITYP.ClsITY011).Text = ""
                CType(clcDetail("txtHachuSeiCD" & intRow.ToString()), ITYP.ClsITY011).Text = ""
                CType(clcDetail("txtNounyusakiCD" & intRow.ToString()), ITYP.ClsITY011).Text = ""
                CType(clcDetail("txtHachuJigCD" & intRow.ToString()), ITYP.ClsITY011).Text = ""
                CType(clcDetail("txtKaiinJigCD" & intRow.ToString()), ITYP.ClsITY011).Text = ""
                CType(clcDetail("txtJokyo" & intRow.ToString()), ITYP.ClsITY011).Text = ""
                CType(clcDetail("txtFree" & intRow.ToString()), ITYP.ClsITY011).Text = ""
                ' The approval text is cleared only on a fresh display. On a scroll redraw it is
                ' rewritten later from clcLine.
                If P_strScrollFLG = "" Then
                    CType(clcDetail("txtMShounin" & intRow.ToString()), ITYP.ClsITY011).Text = ""
                End If
            Next

            '明細行の表示
            For intRow = 1 To G_intDataCount
                ' Makes each slot that will hold data visible; hidden slots from an earlier,
                ' shorter result become usable again.
                CType(clcDetail("btnMeisai" & intRow.ToString()), System.Windows.Forms.Button).Visible = True
                CType(clcDetail("ChkPrint" & intRow.ToString()), System.Windows.Forms.CheckBox).Visible = True
                CType(CType(clcDetail("txtMSimeDT" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = True
                CType(CType(clcDetail("txtMRoot" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = True
                CType(clcDetail("lblSNouhinDT" & intRow.ToString()), System.Windows.Forms.Label).Visible = True
                CType(clcDetail("lblKNouhinDT" & intRow.ToString()), System.Windows.Forms.Label).Visible = True
                CType(clcDetail("lblSDenTotal" & intRow.ToString()), System.Windows.Forms.Label).Visible = True
                CType(clcDetail("lblKDenTotal" & intRow.ToString()), System.Windows.Forms.Label).Visible = True
                CType(CType(clcDetail("txtDenNo" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = True
                CType(CType(clcDetail("txtRenDenNo" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = True
                CType(CType(clcDetail("txtKaiinNM" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = True
                CType(CType(clcDetail("txtNounyuNM" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = True
                CType(CType(clcDetail("txtHachuSeiCD" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = True
                CType(CType(clcDetail("txtNounyusakiCD" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = True
                CType(CType(clcDetail("txtHachuJigCD" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = True
                CType(CType(clcDetail("txtKaiinJigCD" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = True
                CType(CType(clcDetail("txtJokyo" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = True
                CType(CType(clcDetail("txtMShounin" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = True
                CType(clcDetail("ChkShounin" & intRow.ToString()), System.Windows.Forms.CheckBox).Visible = True
                CType(CType(clcDetail("txtFree" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = True

                ' drcDenTemp is zero-based, while intRow and intStartRow start at 1. With
                ' intStartRow 3, slot 1 reads drcDenTemp(2), the third record.
                drRow = drcDenTemp(intRow - 1 + (intStartRow - 1))

                ' These checks write an empty string back into the DataRow itself. The row stays
                ' changed after the screen is redrawn, and the CStr calls below never meet DBNull
                ' for these columns.
                If IsDBNull(drRow("SSH_SRO_KBN")) Then
                    drRow("SSH_SRO_KBN") = ""
                End If
                If IsDBNull(drRow("SSH_NGK_GOU")) Then
                    drRow("SSH_NGK_GOU") = ""
                End If
                If IsDBNull(drRow("SSH_SNG_GOU")) Then
                    drRow("SSH_SNG_GOU") = ""
                End If
                If IsDBNull(drRow("SSH_DEN_NO")) Then
                    drRow("SSH_DEN_NO") = ""
                End If
                If IsDBNull(drRow("SSH_REN_NO")) Then
                    drRow("SSH_REN_NO") = ""
                End If
                If IsDBNull(drRow("SSH_SSI_NM")) Then
                    drRow("SSH_SSI_NM") = ""
                End If
                If IsDBNull(drRow("SSH_MSE_NM")) Then
                    drRow("SSH_MSE_NM") = ""
                End If
                If IsDBNull(drRow("SSH_SNS_NM")) Then
                    drRow("SSH_SNS_NM") = ""
                End If
                If IsDBNull(drRow("SSH_TRI_CD")) Then
                    drRow("SSH_TRI_CD") = ""
                End If
                If IsDBNull(drRow("SSH_MSE_CD")) Then
                    drRow("SSH_MSE_CD") = ""
                End If
                If IsDBNull(drRow("SSH_SEI_CD")) Then
                    drRow("SSH_SEI_CD") = ""
                End If
                If IsDBNull(drRow("SSH_SSI_CD")) Then
                    drRow("SSH_SSI_CD") = ""
                End If
                If IsDBNull(drRow("SSH_STE_KBN")) Then
                    drRow("SSH_STE_KBN") = ""
                End If
                If IsDBNull(drRow("SSH_NOS_NM")) Then
                    drRow("SSH_NOS_NM") = ""
                End If
                If IsDBNull(drRow("SSH_NOS_CD")) Then
                    drRow("SSH_NOS_CD") = ""
                End If
                If IsDBNull(drRow("SSH_SSI_CD")) Then
                    drRow("SSH_SSI_CD") = ""
                End If
                If IsDBNull(drRow("SSH_SHO_KBN")) Then
                    drRow("SSH_SHO_KBN") = ""
                End If
                If IsDBNull(drRow("SSH_HSI_CD")) Then
                    drRow("SSH_HSI_CD") = ""
                End If
                If IsDBNull(drRow("SSH_FIL_CHR1")) Then
                    drRow("SSH_FIL_CHR1") = ""
                End If

                ' A null or "0" date leaves the field blank. Any other value is run through the
                ' eight-digit zero-padded format pattern.
                If IsDBNull(drRow("SSH_SSI_DT")) Then
                    CType(clcDetail("txtMSimeDT" & intRow.ToString()), ITYP.ClsITY011).Text = ""
                ElseIf drRow("SSH_SSI_DT") = "0" Then
                    CType(clcDetail("txtMSimeDT" & intRow.ToString()), ITYP.ClsITY011).Text = ""
                Else
                    CType(clcDetail("txtMSimeDT" & intRow.ToString()), ITYP.ClsITY011).Text = Format(drRow("SSH_SSI_DT"), "00000000")
                End If

                CType(clcDetail("txtMRoot" & intRow.ToString()), ITYP.ClsITY011).Text = CStr(drRow("SSH_SRO_KBN"))

                If IsDBNull(drRow("SSH_TCY_DT")) Then
                    CType(clcDetail("lblSNouhinDT" & intRow.ToString()), System.Windows.Forms.Label).Text = ""
                ElseIf drRow("SSH_TCY_DT") = "0" Then
                    CType(clcDetail("lblSNouhinDT" & intRow.ToString()), System.Windows.Forms.Label).Text = ""
                Else
                    CType(clcDetail("lblSNouhinDT" & intRow.ToString()), System.Windows.Forms.Label).Text = Format(drRow("SSH_TCY_DT"), "00000000")
                End If

                If IsDBNull(drRow("SSH_SJU_DT")) Then
                    CType(clcDetail("lblKNouhinDT" & intRow.ToString()), System.Windows.Forms.Label).Text = ""
                ElseIf drRow("SSH_SJU_DT") = "0" Then
                    CType(clcDetail("lblKNouhinDT" & intRow.ToString()), System.Windows.Forms.Label).Text = ""
                Else
                    CType(clcDetail("lblKNouhinDT" & intRow.ToString()), System.Windows.Forms.Label).Text = Format(drRow("SSH_SJU_DT"), "00000000")
                End If

                ' With no SSH_SJN_DT, only the SSH_NGK_GOU amount is shown. When SSH_SHU_DT is 0,
                ' only SSH_SNG_GOU is shown. Otherwise both are shown. The pattern adds group
                ' separators, so 1234567 shows as "1,234,567" and 0 shows as "0".
                If IsDBNull(drRow("SSH_SJN_DT")) Then
                    CType(clcDetail("lblSDenTotal" & intRow.ToString()), System.Windows.Forms.Label).Text = Format(drRow("SSH_NGK_GOU"), "###,###,##0")
                    CType(clcDetail("lblKDenTotal" & intRow.ToString()), System.Windows.Forms.Label).Text = ""
                ElseIf drRow("SSH_SHU_DT") = 0 Then
                    CType(clcDetail("lblSDenTotal" & intRow.ToString()), System.Windows.Forms.Label).Text = ""
                    CType(clcDetail("lblKDenTotal" & intRow.ToString()), System.Windows.Forms.Label).Text = Format(drRow("SSH_SNG_GOU"), "###,###,##0")
                Else
                    CType(clcDetail("lblSDenTotal" & intRow.ToString()), System.Windows.Forms.Label).Text = Format(drRow("SSH_NGK_GOU"), "###,###,##0")
                    CType(clcDetail("lblKDenTotal" & intRow.ToString()), System.Windows.Forms.Label).Text = Format(drRow("SSH_SNG_GOU"), "###,###,##0")
                End If

                CType(clcDetail("txtDenNo" & intRow.ToString()), ITYP.ClsITY011).Text = CStr(drRow("SSH_DEN_NO"))
                CType(clcDetail("txtRenDenNo" & intRow.ToString()), ITYP.ClsITY011).Text = CStr(drRow("SSH_FIL_CHR1"))
                CType(clcDetail("txtKaiinNM" & intRow.ToString()), ITYP.ClsITY011).Text = CStr(drRow("SSH_SSI_NM"))

                ' SSH_SNS_NM has already been turned from null to "", so in practice only the
                ' empty-string test decides here. SSH_SNS_CD below was not normalised, so its null
                ' test does apply.
                If IsDBNull(drRow("SSH_SNS_NM")) Then
                    CType(clcDetail("txtNounyuNM" & intRow.ToString()), ITYP.ClsITY011).Text = ""
                ElseIf drRow("SSH_SNS_NM") = "" Then
                    CType(clcDetail("txtNounyuNM" & intRow.ToString()), ITYP.ClsITY011).Text = ""
                Else
                    CType(clcDetail("txtNounyuNM" & intRow.ToString()), ITYP.ClsITY011).Text = CStr(drRow("SSH_SNS_NM"))
                End If

                CType(clcDetail("txtHachuSeiCD" & intRow.ToString()), ITYP.ClsITY011).Text = CStr(drRow("SSH_SSI_CD"))

                If IsDBNull(drRow("SSH_SNS_CD")) Then
                    CType(clcDetail("txtNounyusakiCD" & intRow.ToString()), ITYP.ClsITY011).Text = ""
                ElseIf drRow("SSH_SNS_CD") = "" Then
                    CType(clcDetail("txtNounyusakiCD" & intRow.ToString()), ITYP.ClsITY011).Text = ""
                Else
                    CType(clcDetail("txtNounyusakiCD" & intRow.ToString()), ITYP.ClsITY011).Text = CStr(drRow("SSH_SNS_CD"))
                End If

                CType(clcDetail("txtHachuJigCD" & intRow.ToString()), ITYP.ClsITY011).Text = CStr(drRow("SSH_MSE_CD"))
                CType(clcDetail("txtKaiinJigCD" & intRow.ToString()), ITYP.ClsITY011).Text = CStr(drRow("SSH_SEI_CD"))

                ' Appending "" turns a null SSH_SJN_DT into "" for the comparison. Because
                ' SSH_STE_KBN may have been set to "" above, and "" differs from "0", an empty
                ' code also blanks the first date and the first total whenever SSH_SJN_DT is
                ' present.
                If drRow("SSH_STE_KBN") <> "0" AndAlso drRow("SSH_SJN_DT") & "" <> "" Then
                    CType(clcDetail("lblSNouhinDT" & intRow.ToString()), System.Windows.Forms.Label).Text = ""
                    CType(clcDetail("lblSDenTotal" & intRow.ToString()), System.Windows.Forms.Label).Text = ""
                End If

                ' Rows without SSH_SJN_DT take their linked number, ordering code and delivery
                ' name and code from alternative columns, which replace the values written just
                ' above.
                If IsDBNull(drRow("SSH_SJN_DT")) Then
                    CType(clcDetail("txtRenDenNo" & intRow.ToString()), ITYP.ClsITY011).Text = CStr(drRow("SSH_REN_NO"))
                    CType(clcDetail("txtHachuSeiCD" & intRow.ToString()), ITYP.ClsITY011).Text = CStr(drRow("SSH_HSI_CD"))
                    CType(clcDetail("txtNounyuNM" & intRow.ToString()), ITYP.ClsITY011).Text = CStr(drRow("SSH_NOS_NM"))
                    CType(clcDetail("txtNounyusakiCD" & intRow.ToString()), ITYP.ClsITY011).Text = CStr(drRow("SSH_NOS_CD"))
                    CType(clcDetail("txtKaiinJigCD" & intRow.ToString()), ITYP.ClsITY011).Text = CStr(drRow("SSH_SEI_CD"))
                End If

                '状況の設定
                If IsDBNull(drRow("SSH_SJN_DT")) Then
                    CType(clcDetail("txtJokyo" & intRow.ToString()), ITYP.ClsITY011).Text = c_STRJOUKYO4
                    CType(clcDetail("txtNounyuNM" & intRow.ToString()), ITYP.ClsITY011).Text = CStr(drRow("SSH_NOS_NM"))
                    CType(clcDetail("txtNounyusakiCD" & intRow.ToString()), ITYP.ClsITY011).Text = CStr(drRow("SSH_NOS_CD"))
                    CType(clcDetail("txtKaiinJigCD" & intRow.ToString()), ITYP.ClsITY011).Text = CStr(drRow("SSH_SEI_CD"))
                Else
                    ' Both dates are compared as strings, with null treated as "". Any difference
                    ' paints both date labels red, so a maintainer can spot a mismatch at a
                    ' glance.
                    If drRow("SSH_TCY_DT") & "" <> drRow("SSH_SJU_DT") & "" Then
                        CType(clcDetail("lblSNouhinDT" & intRow.ToString()), System.Windows.Forms.Label).ForeColor = System.Drawing.Color.Red
                        CType(clcDetail("lblKNouhinDT" & intRow.ToString()), System.Windows.Forms.Label).ForeColor = System.Drawing.Color.Red
                    Else
                        CType(clcDetail("lblSNouhinDT" & intRow.ToString()), System.Windows.Forms.Label).ForeColor = System.Drawing.Color.Black
                        CType(clcDetail("lblKNouhinDT" & intRow.ToString()), System.Windows.Forms.Label).ForeColor = System.Drawing.Color.Black
                    End If
                    ' Amounts that differ paint both total labels red; amounts that match reset
                    ' them to black.
                    If drRow("SSH_NGK_GOU") <> drRow("SSH_SNG_GOU") Then
                        CType(clcDetail("lblSDenTotal" & intRow.ToString()), System.Windows.Forms.Label).ForeColor = System.Drawing.Color.Red
                        CType(clcDetail("lblKDenTotal" & intRow.ToString()), System.Windows.Forms.Label).ForeColor = System.Drawing.Color.Red
                    Else
                        CType(clcDetail("lblSDenTotal" & intRow.ToString()), System.Windows.Forms.Label).ForeColor = System.Drawing.Color.Black
                        CType(clcDetail("lblKDenTotal" & intRow.ToString()), System.Windows.Forms.Label).ForeColor = System.Drawing.Color.Black
                    End If
                    ' A non-empty code other than "0" gives c_STRJOUKYO3. An empty code leaves the
                    ' status blank, as cleared above. A code of "0" picks c_STRJOUKYO5 or
                    ' c_STRJOUKYO2 depending on the line's wk_strSaiFLG.
                    If drRow("SSH_STE_KBN") <> "0" Then
                        If drRow("SSH_STE_KBN") <> "" Then
                            CType(clcDetail("txtJokyo" & intRow.ToString()), ITYP.ClsITY011).Text = c_STRJOUKYO3
                        End If
                    ElseIf clcLine(ctlVScrollBar.Value + intRow - 1).wk_strSaiFLG = "" Then
                        CType(clcDetail("txtJokyo" & intRow.ToString()), ITYP.ClsITY011).Text = c_STRJOUKYO5
                    Else
                        CType(clcDetail("txtJokyo" & intRow.ToString()), ITYP.ClsITY011).Text = c_STRJOUKYO2
                    End If
                End If

                ' The free-text column is filled through LPstrGetBindTrnValue from the same
                ' DataRow, using the control's base name as the key.
                CType(clcDetail("txtFree" & intRow.ToString()), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFree", drRow)

                '承認の設定
                If P_strScrollFLG = "" Then
                    If drRow("SSH_SHO_KBN") = "0" Then
                        CType(clcDetail("txtMShounin" & intRow.ToString()), ITYP.ClsITY011).Text = c_STRSHOUNIN2
                        CType(clcDetail("ChkShounin" & intRow.ToString()), System.Windows.Forms.CheckBox).Checked = CBool("False")
                    Else
                        CType(clcDetail("txtMShounin" & intRow.ToString()), ITYP.ClsITY011).Text = c_STRSHOUNIN1
                        CType(clcDetail("ChkShounin" & intRow.ToString()), System.Windows.Forms.CheckBox).Checked = CBool("True")
                    End If
                ElseIf clcLine(ctlVScrollBar.Value + intRow - 1).wk_blnShounin Then
                    CType(clcDetail("txtMShounin" & intRow.ToString()), ITYP.ClsITY011).Text = c_STRSHOUNIN1
                    CType(clcDetail("ChkShounin" & intRow.ToString()), System.Windows.Forms.CheckBox).Checked = True
                Else
                    CType(clcDetail("txtMShounin" & intRow.ToString()), ITYP.ClsITY011).Text = c_STRSHOUNIN2
                    CType(clcDetail("ChkShounin" & intRow.ToString()), System.Windows.Forms.CheckBox).Checked = False
                End If

                '印刷の設定
                If clcLine(ctlVScrollBar.Value + intRow - 1).wk_blnPrint Then
                    CType(clcDetail("ChkPrint" & intRow.ToString()), System.Windows.Forms.CheckBox).Checked = True
                Else
                    CType(clcDetail("ChkPrint" & intRow.ToString()), System.Windows.Forms.CheckBox).Checked = False
                End If
            Next

            '残りの明細行を非表示
            For intRow = G_intDataCount + 1 To c_INTMAXDETAIL
                ' Slots beyond the data count are hidden, so a partial last page shows no empty
                ' rows.
                CType(clcDetail("btnMeisai" & intRow.ToString()), System.Windows.Forms.Button).Visible = False
                CType(clcDetail("ChkPrint" & intRow.ToString()), System.Windows.Forms.CheckBox).Visible = False
                CType(CType(clcDetail("txtMSimeDT" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = False
                CType(CType(clcDetail("txtMRoot" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = False
                CType(clcDetail("lblSNouhinDT" & intRow.ToString()), System.Windows.Forms.Label).Visible = False
                CType(clcDetail("lblKNouhinDT" & intRow.ToString()), System.Windows.Forms.Label).Visible = False
                CType(clcDetail("lblSDenTotal" & intRow.ToString()), System.Windows.Forms.Label).Visible = False
                CType(clcDetail("lblKDenTotal" & intRow.ToString()), System.Windows.Forms.Label).Visible = False
                CType(CType(clcDetail("txtDenNo" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = False
                CType(CType(clcDetail("txtRenDenNo" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = False
                CType(CType(clcDetail("txtKaiinNM" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = False
                CType(CType(clcDetail("txtNounyuNM" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = False
                CType(CType(clcDetail("txtHachuSeiCD" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = False
                CType(CType(clcDetail("txtNounyusakiCD" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = False
                CType(CType(clcDetail("txtHachuJigCD" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = False
                CType(CType(clcDetail("txtKaiinJigCD" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = False
                CType(CType(clcDetail("txtJokyo" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = False
                CType(CType(clcDetail("txtMShounin" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = False
                CType(clcDetail("ChkShounin" & intRow.ToString()), System.Windows.Forms.CheckBox).Visible = False
                CType(CType(clcDetail("txtFree" & intRow.ToString()), ITYP.ClsITY011), System.Windows.Forms.Control).Visible = False
            Next

            ' The scroll bar is hidden only when there are fewer records than slots. With exactly
            ' c_INTMAXDETAIL records it stays visible.
            If c_INTMAXDETAIL > drcDenTemp.Count Then
                ctlVScrollBar.Visible = False
            Else
                ctlVScrollBar.Visible = True
            End If

            LPblnDisplay = True
        Catch ex As Exception
            ' Message 91 is shown with the module's message constants, and False tells the caller
            ' the page could not be drawn.
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, c_STRMODCONF)
            LPblnDisplay = False
        End Try
    End Function

    '画面モードの切替
    Private Function LPblnChangeMode(ByVal intNextGamenMode As Integer, Optional ByVal intKinoutMode As Integer = 0) As Integer
        ' Returns -1 on success and 0 on failure. Only 0 and 1 have branches; any other value just
        ' records the new mode and returns -1.
        Select Case intNextGamenMode
            ' Mode 0 returns to criteria entry. The detail group is locked, the form is
            ' reinitialised, the change flag is reset and G_strHeadBody is set to "HEAD".
            Case 0
                grpCriteria.Enabled = True
                grpDetail.Enabled = False
                tbbCommit.Enabled = True
                tbbAllSelect.Enabled = True
                tbbRelease.Enabled = True
                tbbPrint.Enabled = True
                tbbPreview.Enabled = True
                ' LPsubInitForm runs between LPsubSetEvent(False) and LPsubSetEvent(True), so that
                ' the event setting is off while the form is reset.
                LPsubSetEvent(False)
                LPsubInitForm()
                LPsubSetEvent(True)
                blnChange = False
                G_strHeadBody = "HEAD"
            ' Mode 1 opens the detail rows for input. grpCriteria is not touched in this branch,
            ' so it keeps whatever state it had before.
            Case 1
                grpDetail.Enabled = True
                tbbCommit.Enabled = True
                tbbAllSelect.Enabled = True
                tbbRelease.Enabled = True
                tbbPrint.Enabled = True
                tbbPreview.Enabled = True
                LPsubSetEvent(False)
                ' If the redraw fails, the function returns 0 at once. intGamenMode keeps its old
                ' value, and LPsubSetEvent(True) and the rest of the branch are not reached.
                If Not LPblnDisplay(True) Then
                    Return 0
                End If
                LPsubSetEvent(True)
                G_strHeadBody = "BODY"
                blnChange = False
        End Select
        ' The new mode is recorded only after its branch has finished without an early return.
        intGamenMode = intNextGamenMode
        Return -1
    End Function
End Class
