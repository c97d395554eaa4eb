' Fills a fixed grid of detail controls from one of three in-memory row collections, and writes
' the chosen delivery to the ITTNHH header and ITTNHM detail tables by insert, update or delete,
' each inside one transaction that is rolled back at the first failed statement. The radio buttons
' pick the collection (all rows, NOUHIN rows or KPN rows), and rboNew picks whether the DNH/DNM
' columns or the stored NHH/NHM columns are read. When LPblnDisplay reads stored rows it also
' copies the header fields and strUni_KEYDATE onto the form, and LPblnUpdateDB and LPblnDeleteDB
' build their WHERE clauses from those screen values and that key string, so the display has to
' run before either of them. LPblnChangeMode moves the form between selection (mode 0) and editing
' (mode 1) by enabling one set of groups and buttons and disabling the other.
Imports System.Data.SqlClient
Imports ITZ99Z.p_ITZ09B
Imports ITZ99Z.p_ITZ09C
Imports ITZP
Imports ITYP
Imports ITZ99Z
Partial Public Class ClsITOPIP011
    Inherits System.Windows.Forms.Form
    '''=========================================================
    '''<summary>
    '''機能:  納品データ画面項目のセット
    '''</summary>
    '''<param name="blnInit">false=先頭から表示
    '''                       true =現在のpositionを維持する</param>
    '''=========================================================
    Private Function LPblnDisplay(ByVal blnInit As Boolean)
        ' Picks the collection for the checked radio button, sets the scroll bar's Maximum to its
        ' row count and caps the number of filled lines, G_intDataCount, at c_INTMAXDETAIL. With
        ' an empty collection G_intDataCount is 0, every line is hidden and Maximum keeps its old
        ' value. With blnInit False the view goes back to the first record; with True, intStartRow
        ' keeps the value the scroll position last gave it.
        Try
            '行No. 
            If rboMEI_ALL.Checked Then
                If drcDNHMWork.Count > 0 Then
                    ctlVScrollBar.Maximum = drcDNHMWork.Count
                    If blnInit = False Then
                        'スクロールバーの位置
                        ctlVScrollBar.Value = 1
                        intStartRow = 1 ''1:I1レコード目から表示
                    End If
                End If
                ' G_intDataCount is the smaller of the row count and c_INTMAXDETAIL. For instance,
                ' with a limit of 10 and 25 rows, only 10 lines are filled and the remaining rows
                ' come into view by scrolling.
                If drcDNHMWork.Count > c_INTMAXDETAIL Then
                    G_intDataCount = c_INTMAXDETAIL
                Else
                    G_intDataCount = drcDNHMWork.Count
                End If
            ElseIf rboNOU_ONLY.Checked Then
                If drcDNHMWork_NOUHIN.Count > 0 Then
                    ctlVScrollBar.Maximum = drcDNHMWork_NOUHIN.Count
                    If blnInit = False Then
                        'スクロールバーの位置
                        ctlVScrollBar.Value = 1
                        intStartRow = 1 ''1:I1レコード目から表示
                    End If
                End If
                If drcDNHMWork_NOUHIN.Count > c_INTMAXDETAIL Then
                    G_intDataCount = c_INTMAXDETAIL
                Else
                    G_intDataCount = drcDNHMWork_NOUHIN.Count
                End If
            Else
                If drcDNHMWork_KPN.Count > 0 Then
                    ctlVScrollBar.Maximum = drcDNHMWork_KPN.Count
                    If blnInit = False Then
                        'スクロールバーの位置
                        ctlVScrollBar.Value = 1
                        intStartRow = 1 ''1:I1レコード目から表示
                    End If
                End If
                If drcDNHMWork_KPN.Count > c_INTMAXDETAIL Then
                    G_intDataCount = c_INTMAXDETAIL
                Else
                    G_intDataCount = drcDNHMWork_KPN.Count
                End If
            End If

            Dim drowDetail As DataRow
            Dim intDspCount As Integer

            ' Every line of the grid is blanked first, so a line that held data earlier and now
            ' lies beyond G_intDataCount carries no stale values once it is hidden. Controls are
            ' found by name, built from a field prefix plus the line number, so each prefix must
            ' exist for every number from 1 to c_INTMAXDETAIL or the lookup fails inside the Try.
            For intDspCount = 1 To c_INTMAXDETAIL
                CType(clcDetail.Item("txtDenNO" & intDspCount.ToString), ClsITY011).Text = ""
                CType(clcDetail.Item("txtGyoNo" & intDspCount.ToString), ClsITY011).Text = ""
                CType(clcDetail.Item("txtJANCD" & intDspCount.ToString), ClsITY011).Text = ""
                CType(clcDetail.Item("numHatTani" & intDspCount.ToString), ClsITY012).ValueText = 0D
                CType(clcDetail.Item("numHtnSU" & intDspCount.ToString), ClsITY012).ValueText = 0D
                CType(clcDetail.Item("numSU" & intDspCount.ToString), ClsITY012).ValueText = 0D
                CType(clcDetail.Item("numSyk_SU" & intDspCount.ToString), ClsITY012).ValueText = 0D
                CType(clcDetail.Item("numGenTan" & intDspCount.ToString), ClsITY012).ValueText = 0D
                CType(clcDetail.Item("numBaiTan" & intDspCount.ToString), ClsITY012).ValueText = 0D
                CType(clcDetail.Item("numKpnSu" & intDspCount.ToString), ClsITY012).ValueText = 0D
                CType(clcDetail.Item("txtKpnRiyu" & intDspCount.ToString), ClsITY011).Text = ""
            Next

            For intDspCount = 1 To G_intDataCount
                ' Only the first G_intDataCount lines are made visible and filled, and each reads
                ' its row from the collection chosen by the same radio buttons as above.
                CType(clcDetail.Item("txtDenNO" & intDspCount.ToString), ClsITY011).Visible = True
                CType(clcDetail.Item("txtGyoNo" & intDspCount.ToString), ClsITY011).Visible = True
                CType(clcDetail.Item("txtJANCD" & intDspCount.ToString), ClsITY011).Visible = True
                CType(clcDetail.Item("numHatTani" & intDspCount.ToString), ClsITY012).Visible = True
                CType(clcDetail.Item("numHtnSU" & intDspCount.ToString), ClsITY012).Visible = True
                CType(clcDetail.Item("numSU" & intDspCount.ToString), ClsITY012).Visible = True
                CType(clcDetail.Item("numSyk_SU" & intDspCount.ToString), ClsITY012).Visible = True
                CType(clcDetail.Item("numGenTan" & intDspCount.ToString), ClsITY012).Visible = True
                CType(clcDetail.Item("numBaiTan" & intDspCount.ToString), ClsITY012).Visible = True
                CType(clcDetail.Item("numKpnSu" & intDspCount.ToString), ClsITY012).Visible = True
                CType(clcDetail.Item("txtKpnRiyu" & intDspCount.ToString), ClsITY011).Visible = True
                If rboMEI_ALL.Checked Then
                    drowDetail = drcDNHMWork(intDspCount - 1 + (intStartRow - 1))
                ElseIf rboNOU_ONLY.Checked Then
                    drowDetail = drcDNHMWork_NOUHIN(intDspCount - 1 + (intStartRow - 1))
                Else
                    drowDetail = drcDNHMWork_KPN(intDspCount - 1 + (intStartRow - 1))
                End If
                ' rboNew decides which column set is read: the DNH/DNM columns here, or the stored
                ' NHH/NHM columns in the Else branch, which also fills the header controls.
                If rboNew.Checked Then
                    ' A null reason is replaced by an empty string in the DataRow itself, so the
                    ' change stays in the collection and the CStr below does not fail on DBNull.
                    If IsDBNull(drowDetail.Item("DNM_KPN_RYU")) Then
                        drowDetail.Item("DNM_KPN_RYU") = ""
                    End If
                    CType(clcDetail.Item("txtDenNO" & intDspCount.ToString), ClsITY011).Text = CStr(drowDetail.Item("DNH_DEN_NO"))
                    CType(clcDetail.Item("txtGyoNo" & intDspCount.ToString), ClsITY011).Text = CStr(drowDetail.Item("DNM_GYO_NO"))
                    CType(clcDetail.Item("txtJANCD" & intDspCount.ToString), ClsITY011).Text = CStr(drowDetail.Item("DNM_JAN_CD"))
                    CType(clcDetail.Item("numHatTani" & intDspCount.ToString), ClsITY012).ValueText = CDec(drowDetail.Item("DNM_IRISU"))
                    CType(clcDetail.Item("numHtnSU" & intDspCount.ToString), ClsITY012).ValueText = CDec(drowDetail.Item("DNM_HTN_SU"))
                    ' Quantities go through LPdecOpeRound with the arguments 0 and 10 before
                    ' display, while the unit, case and price fields are shown as read.
                    CType(clcDetail.Item("numSU" & intDspCount.ToString), ClsITY012).ValueText = LPdecOpeRound(CDec(drowDetail.Item("DNM_TEI_SU")), 0, 10)
                    ' In the KPN-only view the shipped quantity is shown as 0 rather than DNM_SU.
                    If rboKPN_ONLY.Checked Then
                        CType(clcDetail.Item("numSyk_SU" & intDspCount.ToString), ClsITY012).ValueText = 0
                    Else
                        CType(clcDetail.Item("numSyk_SU" & intDspCount.ToString), ClsITY012).ValueText = LPdecOpeRound(CDec(drowDetail.Item("DNM_SU")), 0, 10)
                    End If
                    CType(clcDetail.Item("numGenTan" & intDspCount.ToString), ClsITY012).ValueText = CDec(drowDetail.Item("DNM_GEN_TAN"))
                    CType(clcDetail.Item("numBaiTan" & intDspCount.ToString), ClsITY012).ValueText = CDec(drowDetail.Item("DNM_BAI_TAN"))
                    ' In the NOUHIN-only view the KPN quantity is shown as 0 and the reason is
                    ' left empty instead of being read from the row.
                    If rboNOU_ONLY.Checked Then
                        CType(clcDetail.Item("numKpnSu" & intDspCount.ToString), ClsITY012).ValueText = 0
                        CType(clcDetail.Item("txtKpnRiyu" & intDspCount.ToString), ClsITY011).Text = ""
                    Else
                        CType(clcDetail.Item("numKpnSu" & intDspCount.ToString), ClsITY012).ValueText = LPdecOpeRound(CDec(drowDetail.Item("KPN_SU")), 0, 10)
                        CType(clcDetail.Item("txtKpnRiyu" & intDspCount.ToString), ClsITY011).Text = GetBindTrn_KPN(CStr(drowDetail.Item("DNM_KPN_RYU")))
                    End If
                Else
                    ' Stored rows also carry the header values, and these are copied into the
                    ' header controls and strUni_KEYDATE on every pass. The last displayed line
                    ' therefore decides what stays on screen and what key LPblnUpdateDB and
                    ' LPblnDeleteDB use.
                    If IsDBNull(drowDetail.Item("NHM_KPN_RYU")) Then
                        drowDetail.Item("NHM_KPN_RYU") = ""
                    End If
                    strUni_KEYDATE = CStr(drowDetail.Item("NHH_KEY_DATE"))
                    txtNOU_TIME.Text = CStr(drowDetail.Item("NHH_NOU_TIME"))
                    dtpSyukkabi.Value = ITZ99Z.p_ITZ09B.EditDateSrash(CStr(drowDetail.Item("NHH_SHK_DT")))
                    txtSyukkaTime.Text = CStr(drowDetail.Item("NHH_SHK_TIME"))
                    numCase_SU.ValueText = CDbl(drowDetail.Item("NHH_HTN_SU"))
                    numHako_SU.ValueText = CDbl(drowDetail.Item("NHH_SU"))
                    numTATE.ValueText = CDbl(drowDetail.Item("NHH_KSIZ_TATE"))
                    numYOKO.ValueText = CDbl(drowDetail.Item("NHH_KSIZ_YOKO"))
                    numHIGH.ValueText = CDbl(drowDetail.Item("NHH_KSIZ_TAKA"))
                    numCase_JR.ValueText = CDbl(drowDetail.Item("NHH_KON_JURYO"))

                    CType(clcDetail.Item("txtDenNO" & intDspCount.ToString), ClsITY011).Text = CStr(drowDetail.Item("NHM_DEN_NO"))
                    CType(clcDetail.Item("txtGyoNo" & intDspCount.ToString), ClsITY011).Text = CStr(drowDetail.Item("NHM_GYO_NO"))
                    CType(clcDetail.Item("txtJANCD" & intDspCount.ToString), ClsITY011).Text = CStr(drowDetail.Item("NHM_JAN_CD"))
                    CType(clcDetail.Item("numHatTani" & intDspCount.ToString), ClsITY012).ValueText = CDec(drowDetail.Item("NHM_IRISU"))
                    CType(clcDetail.Item("numHtnSU" & intDspCount.ToString), ClsITY012).ValueText = CDec(drowDetail.Item("NHM_HTN_SU"))
                    CType(clcDetail.Item("numSU" & intDspCount.ToString), ClsITY012).ValueText = LPdecOpeRound(CDec(drowDetail.Item("NHM_SU")), 0, 10)
                    CType(clcDetail.Item("numSyk_SU" & intDspCount.ToString), ClsITY012).ValueText = LPdecOpeRound(CDec(drowDetail.Item("NHM_SYU_SU")), 0, 10)
                    CType(clcDetail.Item("numGenTan" & intDspCount.ToString), ClsITY012).ValueText = CDec(drowDetail.Item("NHM_GEN_TAN"))
                    CType(clcDetail.Item("numBaiTan" & intDspCount.ToString), ClsITY012).ValueText = CDec(drowDetail.Item("NHM_BAI_TAN"))
                    CType(clcDetail.Item("numKpnSu" & intDspCount.ToString), ClsITY012).ValueText = LPdecOpeRound(CDec(drowDetail.Item("NHM_KPN_SU")), 0, 10)
                    ' The reason text is looked up through GetBindTrn_KPN only when the trimmed
                    ' NHM_KPN_FLG is "1"; any other flag leaves the reason blank even if
                    ' NHM_KPN_RYU holds a value.
                    If Trim(CStr(drowDetail.Item("NHM_KPN_FLG"))) = "1" Then
                        CType(clcDetail.Item("txtKpnRiyu" & intDspCount.ToString), ClsITY011).Text = GetBindTrn_KPN(CStr(drowDetail.Item("NHM_KPN_RYU")))
                    Else
                        CType(clcDetail.Item("txtKpnRiyu" & intDspCount.ToString), ClsITY011).Text = ""
                    End If
                End If
            Next intDspCount
            ' Lines past G_intDataCount are hidden; when the collection fills the whole grid this
            ' loop runs zero times.
            For intDspCount = G_intDataCount + 1 To c_INTMAXDETAIL
                CType(clcDetail.Item("txtDenNO" & intDspCount.ToString), ClsITY011).Visible = False
                CType(clcDetail.Item("txtGyoNo" & intDspCount.ToString), ClsITY011).Visible = False
                CType(clcDetail.Item("txtJANCD" & intDspCount.ToString), ClsITY011).Visible = False
                CType(clcDetail.Item("numHatTani" & intDspCount.ToString), ClsITY012).Visible = False
                CType(clcDetail.Item("numHtnSU" & intDspCount.ToString), ClsITY012).Visible = False
                CType(clcDetail.Item("numSU" & intDspCount.ToString), ClsITY012).Visible = False
                CType(clcDetail.Item("numSyk_SU" & intDspCount.ToString), ClsITY012).Visible = False
                CType(clcDetail.Item("numGenTan" & intDspCount.ToString), ClsITY012).Visible = False
                CType(clcDetail.Item("numBaiTan" & intDspCount.ToString), ClsITY012).Visible = False
                CType(clcDetail.Item("numKpnSu" & intDspCount.ToString), ClsITY012).Visible = False
                CType(clcDetail.Item("txtKpnRiyu" & intDspCount.ToString), ClsITY011).Visible = False
            Next
            'スクロールバーの表示
            If c_INTMAXDETAIL > drcDNHMWork.Count Then
                ctlVScrollBar.Visible = False
            Else
                ctlVScrollBar.Visible = True
            End If
            ' This mode-specific check overrides the visibility just set from drcDNHMWork. The
            ' scroll bar shows only when the displayed collection has at least c_INTMAXDETAIL
            ' rows, and with exactly that many it is visible although nothing more can come into
            ' view.
            If rboMEI_ALL.Checked Then
                If c_INTMAXDETAIL > drcDNHMWork.Count Then
                    ctlVScrollBar.Visible = False
                Else
                    ctlVScrollBar.Visible = True
                End If
            ElseIf rboNOU_ONLY.Checked Then
                If c_INTMAXDETAIL > drcDNHMWork_NOUHIN.Count Then
                    ctlVScrollBar.Visible = False
                Else
                    ctlVScrollBar.Visible = True
                End If
            Else
                If c_INTMAXDETAIL > drcDNHMWork_KPN.Count Then
                    ctlVScrollBar.Visible = False
                Else
                    ctlVScrollBar.Visible = True
                End If
            End If
            ' The function declares no return type, so True and False are returned as Object
            ' values.
            LPblnDisplay = True
        Catch EXCEPT As Exception
            ' On any error the full exception text is shown first, then ShowMsgBox is called with
            ' c_STRMSG2, and the caller receives False.
            MsgBox(EXCEPT.ToString)
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, c_STRMSG2, "ITOPIP01")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 機能: 処入する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LPblnInsertDB() As Boolean
        ' Inserts one ITTNHH header and one ITTNHM line for each NOUHIN row and each KPN row, then
        ' runs strSQLUpdStatus(0), all in one transaction. An Execute or status update returning
        ' False rolls back and returns False, and the commit happens only after every step has
        ' succeeded.
        Try

            ITO99Z.p_ITZ09D.BeginTrans()
            ' Blank time fields become "0" on the form itself, so they stay "0" even when the
            ' transaction is later rolled back.
            If Trim(txtNOU_TIME.Text) = String.Empty Then
                txtNOU_TIME.Text = "0"
            End If
            If Trim(txtSyukkaTime.Text) = String.Empty Then
                txtSyukkaTime.Text = "0"
            End If
            Dim intCount As Integer
            Dim strInsertSQL As String
            Dim drowDNHM_ADD As DataRow

            ' The header is built from the first NOUHIN row, or from the first KPN row when there
            ' are no NOUHIN rows. If both collections are empty, indexing drcDNHMWork_KPN(0)
            ' throws, and the Catch rolls back and returns False.
            strInsertSQL = strSQLInsNHH(If(drcDNHMWork_NOUHIN.Count > 0, drcDNHMWork_NOUHIN(0), drcDNHMWork_KPN(0)))
            If ITO99Z.p_ITZ09D.Execute(strInsertSQL) = False Then
                ITO99Z.p_ITZ09D.RollbackTrans()
                Return False
            End If
            If drcDNHMWork_NOUHIN.Count <> 0 Then
                For intCount = 0 To drcDNHMWork_NOUHIN.Count - 1
                    drowDNHM_ADD = drcDNHMWork_NOUHIN(intCount)
                    ' The second argument separates the two kinds of detail line: 0 for NOUHIN
                    ' rows here and 1 for KPN rows below.
                    strInsertSQL = strSQLInsNHM(drowDNHM_ADD, 0)
                    If ITO99Z.p_ITZ09D.Execute(strInsertSQL) = False Then
                        ITO99Z.p_ITZ09D.RollbackTrans()
                        Return False
                    End If
                Next intCount
            End If
            If drcDNHMWork_KPN.Count <> 0 Then
                For intCount = 0 To drcDNHMWork_KPN.Count - 1
                    drowDNHM_ADD = drcDNHMWork_KPN(intCount)
                    strInsertSQL = strSQLInsNHM(drowDNHM_ADD, 1)
                    If ITO99Z.p_ITZ09D.Execute(strInsertSQL) = False Then
                        ITO99Z.p_ITZ09D.RollbackTrans()
                        Return False
                    End If
                Next intCount
            End If
            ' The status update runs inside the same transaction, so a failure there also undoes
            ' the header and detail inserts.
            If strSQLUpdStatus(0) = False Then
                ITO99Z.p_ITZ09D.RollbackTrans()
                Return False
            End If
            'トランザクションEND
            ITO99Z.p_ITZ09D.CommitTrans()
        Catch EXCEPT As Exception
            ' The message is read but not kept. The rollback has its own Try, so an error while
            ' rolling back is swallowed and False is still returned.
            EXCEPT.Message.ToString()
            Try
                ITO99Z.p_ITZ09D.RollbackTrans()
            Catch
            End Try
            Return False
        End Try
        Return True
    End Function
    '''=========================================================
    '''<summary>
    '''機能:  確定ボタン押下時に、データを更新する
    '''</summary>
    '''<returns></returns>
    '''<remarks></remarks>
    '''=========================================================
    Private Function LPblnUpdateDB() As Boolean

        ' Updates only the ITTNHH header from the values now on screen; detail rows in ITTNHM are
        ' not touched.
        Try

            'トランザクション開始
            ITO99Z.p_ITZ09D.BeginTrans()
            If Trim(txtNOU_TIME.Text) = String.Empty Then
                txtNOU_TIME.Text = "0"
            End If
            If Trim(txtSyukkaTime.Text) = String.Empty Then
                txtSyukkaTime.Text = "0"
            End If
            'UPDATE SQL 
            Dim strUpdateSql As String
            'SQL文の設定
            strUpdateSql = " UPDATE ITTNHH SET "
            ' Text fields have each single quote doubled, so a quote typed into the field stays
            ' inside the SQL string literal.
            strUpdateSql = strUpdateSql & " NHH_NOU_TIME = '" & txtNOU_TIME.Text.Replace("'", "''") & "'"
            ' The pick date is written as an unquoted eight-digit yyyyMMdd number.
            strUpdateSql = strUpdateSql & " ,NHH_SHK_DT = " & CLng(Format(dtpSyukkabi.Value, "yyyyMMdd"))
            strUpdateSql = strUpdateSql & " ,NHH_SHK_TIME = '" & txtSyukkaTime.Text.Replace("'", "''") & "'"
            ' The total count is the sum of the two count fields, and each part is also stored in
            ' its own column. For example, numCase_SU 3 and numHako_SU 2 give NHH_TTL_KONSU 5,
            ' NHH_HTN_SU 3 and NHH_SU 2.
            strUpdateSql = strUpdateSql & " ,NHH_TTL_KONSU = " & CStr(CDbl(numCase_SU.ValueText) + CDbl(numHako_SU.ValueText))
            strUpdateSql = strUpdateSql & " ,NHH_HTN_SU = " & CStr(CDbl(numCase_SU.ValueText))
            strUpdateSql = strUpdateSql & " ,NHH_SU = " & CStr(CDbl(numHako_SU.ValueText))
            strUpdateSql = strUpdateSql & " ,NHH_KSIZ_TATE = " & CStr(CDbl(numTATE.ValueText))
            strUpdateSql = strUpdateSql & " ,NHH_KSIZ_YOKO = " & CStr(CDbl(numYOKO.ValueText))
            strUpdateSql = strUpdateSql & " ,NHH_KSIZ_TAKA = " & CStr(CDbl(numHIGH.ValueText))
            strUpdateSql = strUpdateSql & " ,NHH_KON_JURYO = " & CStr(CDbl(numCase_JR.ValueText))
            ' NHH_ASNK_DT and NHH_UPD_DT both receive the same strNow string.
            strUpdateSql = strUpdateSql & " ,NHH_ASNK_DT = '" & strNow & "'"
            strUpdateSql = strUpdateSql & " ,NHH_UPD_DT = '" & strNow & "'"
            strUpdateSql = strUpdateSql & " WHERE "
            ' The header is identified by the chain and vendor codes from the shared ITZ99Z
            ' module, by the delivery date, store and department from the combo boxes, and by the
            ' key date string.
            strUpdateSql = strUpdateSql & " NHH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strUpdateSql = strUpdateSql & " AND NHH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
            ' The delivery-date combo text is split on "/" and its first three parts are joined as
            ' they stand, with no padding, into one number. Text with fewer than three parts
            ' throws IndexOutOfRangeException, which ends in the Catch.
            Dim arrNOU_DT() As String = cboNOU_DT.Text.Split(CChar("/"))

            strUpdateSql = strUpdateSql & " AND NHH_NOU_DT = " & CStr(CLng(arrNOU_DT(0) & arrNOU_DT(1) & arrNOU_DT(2))) & vbCrLf
            strUpdateSql = strUpdateSql & " AND NHH_MSE_CD = '" & Trim(cboMSE.Text).Replace("'", "''") & "'" & vbCrLf
            strUpdateSql = strUpdateSql & " AND NHH_BUN_CD = '" & Trim(cboBUMON.Text).Replace("'", "''") & "'" & vbCrLf
            ' NHH_KEY_DATE is formatted in the database and compared as text with strUni_KEYDATE,
            ' so that string must have exactly the layout the FORMAT pattern produces.
            strUpdateSql = strUpdateSql & " AND FORMAT(NHH_KEY_DATE,'yyyy/mm/dd hh:mm:ss') = '" & strUni_KEYDATE & "'" & vbCrLf
            ' Only a header whose NHH_ASNS_DT is still null and whose delete flag is 0 can be
            ' updated.
            strUpdateSql = strUpdateSql & " AND NHH_ASNS_DT IS NULL " & vbCrLf
            strUpdateSql = strUpdateSql & " AND NHH_DEL_F = 0 " & vbCrLf

            'SQL文の実行
            If ITO99Z.p_ITZ09D.Execute(strUpdateSql) = False Then
                ITO99Z.p_ITZ09D.RollbackTrans()
                Return False
            End If

            'トランザクションEND
            ITO99Z.p_ITZ09D.CommitTrans()

        Catch EXCEPT As Exception
            EXCEPT.Message.ToString()
            Try
                ITO99Z.p_ITZ09D.RollbackTrans()
            Catch
            End Try
            Return False
        End Try
        Return True
    End Function
    '''=========================================================
    '''<summary>
    '''機能:  確定ボタン押下時に、データを削除する
    '''</summary>
    '''<returns></returns>
    '''<remarks></remarks>
    '''=========================================================
    Private Function LPblnDeleteDB() As Boolean

        ' Deletes the header and its detail lines with the same key as LPblnUpdateDB, then runs
        ' strSQLUpdStatus(0), and commits only when all three steps succeed.
        Try

            'トランザクション開始
            ITO99Z.p_ITZ09D.BeginTrans()

            ''---- DELETE NHH----
            Dim strDeleteNHHSQL As String
            ' The header is deleted first and the detail lines second, both in one transaction, so
            ' a failure in the detail delete or the status update also restores the header.
            strDeleteNHHSQL = " DELETE FROM ITTNHH "
            strDeleteNHHSQL = strDeleteNHHSQL & " WHERE "
            strDeleteNHHSQL = strDeleteNHHSQL & " NHH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strDeleteNHHSQL = strDeleteNHHSQL & " AND NHH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
            Dim arrNOU_DT() As String = cboNOU_DT.Text.Split(CChar("/"))

            strDeleteNHHSQL = strDeleteNHHSQL & " AND NHH_NOU_DT = " & CStr(CLng(arrNOU_DT(0) & arrNOU_DT(1) & arrNOU_DT(2))) & vbCrLf
            strDeleteNHHSQL = strDeleteNHHSQL & " AND NHH_MSE_CD = '" & Trim(cboMSE.Text).Replace("'", "''") & "'" & vbCrLf
            strDeleteNHHSQL = strDeleteNHHSQL & " AND NHH_BUN_CD = '" & Trim(cboBUMON.Text).Replace("'", "''") & "'" & vbCrLf
            strDeleteNHHSQL = strDeleteNHHSQL & " AND FORMAT(NHH_KEY_DATE,'yyyy/mm/dd hh:mm:ss') = '" & strUni_KEYDATE & "'" & vbCrLf
            ' Unlike the update, the header delete has no NHH_DEL_F condition, but it still
            ' requires NHH_ASNS_DT to be null.
            strDeleteNHHSQL = strDeleteNHHSQL & " AND NHH_ASNS_DT IS NULL " & vbCrLf
            If ITO99Z.p_ITZ09D.Execute(strDeleteNHHSQL) = False Then
                ITO99Z.p_ITZ09D.RollbackTrans()
                Return False
            End If
            ''----DELETE NHM----
            'SQL文の設定
            Dim strDeleteNHMSQL As String
            strDeleteNHMSQL = " DELETE FROM ITTNHM "
            strDeleteNHMSQL = strDeleteNHMSQL & " WHERE "
            strDeleteNHMSQL = strDeleteNHMSQL & " NHM_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strDeleteNHMSQL = strDeleteNHMSQL & " AND NHM_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
            ' The same combo text is split again and gives the same date number as for the header.
            arrNOU_DT = cboNOU_DT.Text.Split(CChar("/"))

            strDeleteNHMSQL = strDeleteNHMSQL & " AND NHM_NOU_DT = " & CStr(CLng(arrNOU_DT(0) & arrNOU_DT(1) & arrNOU_DT(2))) & vbCrLf
            strDeleteNHMSQL = strDeleteNHMSQL & " AND NHM_MSE_CD = '" & Trim(cboMSE.Text).Replace("'", "''") & "'" & vbCrLf
            strDeleteNHMSQL = strDeleteNHMSQL & " AND NHM_BUN_CD = '" & Trim(cboBUMON.Text).Replace("'", "''") & "'" & vbCrLf
            ' Detail lines are tied to the header through NHM_ADD_DT, formatted the same way and
            ' equal to the header's key date string. This detail delete has no ASNS_DT or
            ' delete-flag condition.
            strDeleteNHMSQL = strDeleteNHMSQL & " AND FORMAT(NHM_ADD_DT,'yyyy/mm/dd hh:mm:ss') = '" & strUni_KEYDATE & "'" & vbCrLf
            'SQL文の実行
            If ITO99Z.p_ITZ09D.Execute(strDeleteNHMSQL) = False Then
                ITO99Z.p_ITZ09D.RollbackTrans()
                Return False
            End If
            '----Update DL_STATUS----
            If strSQLUpdStatus(0) = False Then
                ITO99Z.p_ITZ09D.RollbackTrans()
                Return False
            End If
            'トランザクションEND
            ITO99Z.p_ITZ09D.CommitTrans()

        Catch EXCEPT As Exception
            EXCEPT.Message.ToString()
            Try
                ITO99Z.p_ITZ09D.RollbackTrans()
            Catch
            End Try
            Return False
        End Try
        Return True
    End Function
    '''=========================================================
    '''<summary>
    '''機能:  rpt
    '''</summary>
    '''<returns></returns>
    '''<remarks></remarks>
    '''=========================================================
    Private Function LPDelDB_ForRptData() As Boolean

        ' Deletes the same header and detail pair as LPblnDeleteDB, but with three differences:
        ' the key is strKEY_DT instead of strUni_KEYDATE, both tables are limited to delete flag 0
        ' with no NHH_ASNS_DT condition, and the status update is strSQLUpdStatus(1) rather than
        ' 0.
        Try

            'トランザクション開始
            ITO99Z.p_ITZ09D.BeginTrans()

            'DELETE NHH
            Dim strDeleteNHHSQL As String
            strDeleteNHHSQL = " DELETE FROM ITTNHH "
            strDeleteNHHSQL = strDeleteNHHSQL & " WHERE "
            strDeleteNHHSQL = strDeleteNHHSQL & " NHH_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strDeleteNHHSQL = strDeleteNHHSQL & " AND NHH_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
            Dim arrNOU_DT() As String = cboNOU_DT.Text.Split(CChar("/"))

            strDeleteNHHSQL = strDeleteNHHSQL & " AND NHH_NOU_DT = " & CStr(CLng(arrNOU_DT(0) & arrNOU_DT(1) & arrNOU_DT(2))) & vbCrLf
            strDeleteNHHSQL = strDeleteNHHSQL & " AND NHH_MSE_CD = '" & Trim(cboMSE.Text).Replace("'", "''") & "'" & vbCrLf
            strDeleteNHHSQL = strDeleteNHHSQL & " AND NHH_BUN_CD = '" & Trim(cboBUMON.Text).Replace("'", "''") & "'" & vbCrLf
            strDeleteNHHSQL = strDeleteNHHSQL & " AND FORMAT(NHH_KEY_DATE,'yyyy/mm/dd hh:mm:ss') = '" & strKEY_DT & "'" & vbCrLf
            strDeleteNHHSQL = strDeleteNHHSQL & " AND NHH_DEL_F = 0 " & vbCrLf
            If ITO99Z.p_ITZ09D.Execute(strDeleteNHHSQL) = False Then
                ITO99Z.p_ITZ09D.RollbackTrans()
                Return False
            End If
            'DELETE NHM
            'SQL文の設定
            Dim strDeleteNHMSQL As String
            strDeleteNHMSQL = " DELETE FROM ITTNHM "
            strDeleteNHMSQL = strDeleteNHMSQL & " WHERE "
            strDeleteNHMSQL = strDeleteNHMSQL & " NHM_SYA_CD = '" & ITZ99Z.p_strChainCD & "'"
            strDeleteNHMSQL = strDeleteNHMSQL & " AND NHM_TRI_CD = '" & ITZ99Z.p_strVenderCD & "'"
            arrNOU_DT = cboNOU_DT.Text.Split(CChar("/"))

            strDeleteNHMSQL = strDeleteNHMSQL & " AND NHM_NOU_DT = " & CStr(CLng(arrNOU_DT(0) & arrNOU_DT(1) & arrNOU_DT(2))) & vbCrLf
            strDeleteNHMSQL = strDeleteNHMSQL & " AND NHM_MSE_CD = '" & Trim(cboMSE.Text).Replace("'", "''") & "'" & vbCrLf
            strDeleteNHMSQL = strDeleteNHMSQL & " AND NHM_BUN_CD = '" & Trim(cboBUMON.Text).Replace("'", "''") & "'" & vbCrLf
            strDeleteNHMSQL = strDeleteNHMSQL & " AND FORMAT(NHM_ADD_DT,'yyyy/mm/dd hh:mm:ss') = '" & strKEY_DT & "'" & vbCrLf
            strDeleteNHMSQL = strDeleteNHMSQL & " AND NHM_DEL_F = 0 " & vbCrLf
            'SQL文の実行
            If ITO99Z.p_ITZ09D.Execute(strDeleteNHMSQL) = False Then
                ITO99Z.p_ITZ09D.RollbackTrans()
                Return False
            End If
            '----Update DL_STATUS----
            If strSQLUpdStatus(1) = False Then
                ITO99Z.p_ITZ09D.RollbackTrans()
                Return False
            End If
            'トランザクションEND
            ITO99Z.p_ITZ09D.CommitTrans()

        Catch EXCEPT As Exception
            EXCEPT.Message.ToString()
            Try
                ITO99Z.p_ITZ09D.RollbackTrans()
            Catch
            End Try
            Return False
        End Try
        Return True
    End Function
    '''=========================================================
    '''<summary>
    '''機能:  画面の状態を、で切り替える
    '''</summary>
    '''<returns></returns>
    '''<remarks></remarks>
    '''=========================================================
    Private Function LPblnChangeMode(ByVal intNextGamenMode As Integer, Optional ByVal intKinoutMode As Integer = 0) As Integer
        ' Mode 0 returns the form to selection: only the selection groups and the start button
        ' stay usable, and the form is reinitialised. Mode 1 is the opposite, opening the info and
        ' detail groups and enabling commit and clear.
        Select Case intNextGamenMode
            Case 0
                GrpSyoriSelect.Enabled = True
                GrpHeadSelect.Enabled = True
                GrpNouInfo.Enabled = False
                GrpKonInfo.Enabled = False
                grpDetail.Enabled = False
                tbbCommit.Enabled = False
                tbbStart.Enabled = True
                tbbclear.Enabled = False
                ' LPsubInitForm runs between LPsubSetEvent(False) and LPsubSetEvent(True), so
                ' whatever LPsubSetEvent switches is off while the form is reset. blnChange and
                ' G_strHeadBody are reset only after that.
                LPsubSetEvent(False)
                LPsubInitForm()
                LPsubSetEvent(True)
                blnChange = False
                G_strHeadBody = "HEAD"
            Case 1
                GrpSyoriSelect.Enabled = False
                GrpHeadSelect.Enabled = False
                GrpNouInfo.Enabled = True
                GrpKonInfo.Enabled = True
                grpDetail.Enabled = True
                tbbCommit.Enabled = True
                tbbStart.Enabled = False
                tbbclear.Enabled = True
            ' Any other mode value changes no control, but intGamenMode is still set to it below.
            Case Else

        End Select

        intGamenMode = intNextGamenMode
        ' The declared return type is Integer, so True is converted and the function returns -1.
        LPblnChangeMode = True
    End Function

End Class
