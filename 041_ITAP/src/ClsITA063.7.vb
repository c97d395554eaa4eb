' Loads one slip into working tables and shows it on the form: a header row from ITTDNH and its
' detail rows from ITTDNM, or blank rows when a new slip is being entered. LPblnReadDB fills
' dtDNH/dtDNHTemp and dtDNM/dtDNMTemp and pads the details to intMaxRows. LPsubDisplay then copies
' the Temp collections into the header controls and into a scrolling window of detail controls
' that begins at intStartRow. Which column a control maps to is read from the function
' configuration table through GetConfInfo, under the option "BINDTRN" for row fields or "BINDMST"
' for reader fields. LPblnSetcboDen and LPblnSetcboShoCD fill the slip-number and product-code
' lists. LPsubDisplay with blnInit reads row 0 of drcDNHTemp, so LPblnReadDB must have returned
' True first.
Partial Public Class ClsITA063
    Inherits System.Windows.Forms.Form

#Region "コントロール "

#End Region

#Region "定数 "

#End Region

#Region "変数 "

#End Region

#Region "関数 "

    '************************************************************************
    '　関数名：Private Function LPblnReadDB(
    '　引数：ByVal strDenNo As String, _
    '        ByVal intKinoutMode As Integer
    '　戻値：True  - 入力されたデータは存在する。
    '       ：False - 入力されたデータは存在しない。
    '************************************************************************
    Private Function LPblnReadDB(ByVal strDenNo As String, _
                                 ByVal intKinoutMode As Integer) As Boolean

        ' The previous DataSet is cleared and replaced so that tables from an earlier slip cannot
        ' survive; the loaders below add their tables by name into this fresh set.
        dsDenpyo.Clear()
        dsDenpyo.Dispose()
        dsDenpyo = New DataSet

        ' Mode 0 is new entry, which LPsubDisplay labels 新規. Every other mode loads an existing
        ' slip by number.
        If (intKinouMode = 0) Then

            ITZ99Z.p_ITZ09D.GetMDBTableDataSet("ITTDNH", dsDenpyo)

            ' Clone copies only the schema, so both header tables start with no rows. Only the
            ' Temp table receives the default row below, and dtDNH stays empty in new mode.
            dtDNH = dsDenpyo.Tables("ITTDNH").Clone
            dtDNHTemp = dsDenpyo.Tables("ITTDNH").Clone

            drcDNH = dtDNH.Rows
            drcDNHTemp = dtDNHTemp.Rows

            ITZ99Z.p_ITZ09D.GetMDBTableDataSet("ITTDNM", dsDenpyo)

            dtDNM = dsDenpyo.Tables("ITTDNM").Clone
            dtDNMTemp = dsDenpyo.Tables("ITTDNM").Clone

            drcDNM = dtDNM.Rows
            drcDNMTemp = dtDNMTemp.Rows

            Dim drcDNHNewRow As DataRow

            drcDNHNewRow = dtDNHTemp.NewRow
            drcDNHNewRow.Item("DNH_MSE_CD") = Space(10)
            ' The three dates default to strNowYMD after it is parsed by CDate and rewritten as
            ' eight digits in year, month, day order, the same form LPsubDisplay later reads back.
            drcDNHNewRow.Item("DNH_HAT_DT") = Format(CDate(strNowYMD), "yyyyMMdd")   '既定値＝ｼｽﾃﾑ日付
            drcDNHNewRow.Item("DNH_NOU_DT") = Format(CDate(strNowYMD), "yyyyMMdd")   '既定値＝ｼｽﾃﾑ日付
            drcDNHNewRow.Item("DNH_TNH_DT") = Format(CDate(strNowYMD), "yyyyMMdd")   '既定値＝ｼｽﾃﾑ日付
            drcDNHNewRow.Item("DNH_FIL_CHR5") = Space(7)
            drcDNHNewRow.Item("DNH_GRP_NM") = Space(1)
            ' DNH_MSE_CD is assigned a second time here, so the row keeps 0 rather than the ten
            ' spaces set above.
            drcDNHNewRow.Item("DNH_MSE_CD") = 0
            drcDNHNewRow.Item("DNH_MSE_NM") = Space(1)

            'グリッド値
            drcDNHNewRow.Item("DNH_TRI_NM3") = strTRI_FIL_CHA1
            drcDNHNewRow.Item("DNH_FIL_CHR1") = strTRI_FIL_CHA2
            ' The vendor code comes from the current session. The slip kind "00" and class "0000"
            ' are fixed defaults. LPsubDisplay shows DNH_TRI_NM3, DNH_FIL_CHR1 and DNH_TRI_CD in
            ' txt_SEI_TRI_CD, txt_GLN_CD and txtFree1.
            drcDNHNewRow.Item("DNH_TRI_CD") = ITZ99Z.p_strVenderCD
            drcDNHNewRow.Item("DNH_DEN_KBN") = "00"
            drcDNHNewRow.Item("DNH_BUN_CD") = "0000"
            drcDNHTemp.Add(drcDNHNewRow)

            Dim drcDNMNewRow As DataRow
            Dim intCnt As Integer

            ' Creates intMaxRows blank detail rows numbered 1 to intMaxRows as strings in
            ' DNM_GYO_NO. Each field that LPsubDisplay reads directly gets an empty string or 0,
            ' so none is left as DBNull.
            For intCnt = 1 To intMaxRows

                drcDNMNewRow = dtDNMTemp.NewRow
                drcDNMNewRow.Item("DNM_JAN_CD") = String.Empty
                drcDNMNewRow.Item("DNM_SHO_CD") = String.Empty
                drcDNMNewRow.Item("DNM_HSH_CD") = String.Empty
                drcDNMNewRow.Item("DNM_SHO_NM") = String.Empty
                drcDNMNewRow.Item("DNM_IRISU") = 0
                drcDNMNewRow.Item("DNM_TANI") = String.Empty
                drcDNMNewRow.Item("DNM_GYO_NO") = intCnt.ToString
                drcDNMNewRow.Item("DNM_HTN_SU") = 0
                drcDNMNewRow.Item("DNM_SU") = 0
                drcDNMNewRow.Item("DNM_GEN_TAN") = 0
                drcDNMNewRow.Item("DNM_BAI_TAN") = 0
                drcDNMNewRow.Item("DNM_GEN_GAK") = 0
                drcDNMNewRow.Item("DNM_BAI_GAK") = 0
                drcDNMNewRow.Item("DNM_OPT_TAN") = 0
                drcDNMNewRow.Item("DNM_FIL_NUM1") = 0

                drcDNMTemp.Add(drcDNMNewRow)

            Next

        Else

            Dim strSelect As String
            Dim drcDNHRow As DataRow

            ' Selects headers for the current chain, vendor and slip number, skipping rows without
            ' DNH_TEL_DT. Ordering by DNH_NOU_DT lets the later trimming keep the earliest
            ' remaining header. Single quotes are doubled so an apostrophe in a value stays inside
            ' the literal.
            strSelect = "SELECT * " & vbCrLf
            strSelect += "FROM ITTDNH" & vbCrLf
            strSelect += "WHERE DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
            strSelect += "AND   DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
            strSelect += "AND   DNH_DEN_NO = '" & Replace(strDenNo, "'", "''") & "'" & vbCrLf
            strSelect += "AND   DNH_TEL_DT IS NOT NULL" & vbCrLf
            strSelect += "ORDER BY DNH_NOU_DT" & vbCrLf

            ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDNH", strSelect)

            ' Copy takes both schema and rows, so dtDNH and dtDNHTemp hold the same rows in the
            ' same order. The paired RemoveAt calls below depend on that alignment.
            dtDNH = dsDenpyo.Tables("ITTDNH").Copy
            dtDNHTemp = dsDenpyo.Tables("ITTDNH").Copy

            drcDNH = dtDNH.Rows
            drcDNHTemp = dtDNHTemp.Rows

            '************************************************
            '対象伝票が存在しない場合
            '************************************************
            If drcDNH.Count = 0 Then
                ' No header matched the query at all, which is reported apart from the deleted and
                ' shipped cases that follow.
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は存在しません", Me.Text)
                Return False
            End If

            '************************************************
            '伝票が削除されている場合
            '************************************************
            For intIdx As Integer = drcDNH.Count - 1 To 0 Step -1

                ' The loop walks from the last index down, so RemoveAt never shifts a row that is
                ' still to be checked. For example, with three rows where only index 1 is flagged,
                ' indexes 2, 1 and 0 are visited and only index 1 is dropped from both
                ' collections.
                drcDNHRow = drcDNH.Item(intIdx)
                If drcDNHRow.Item("DNH_DEL_F") = "1" Then
                    drcDNH.RemoveAt(intIdx)
                    drcDNHTemp.RemoveAt(intIdx)
                End If

            Next

            ' Reaching zero here means every matching header carried DNH_DEL_F = "1".
            If drcDNH.Count = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は削除されています", Me.Text)
                Return False
            End If

            '************************************************
            '出荷送信済の場合
            '************************************************
            For intIdx As Integer = drcDNH.Count - 1 To 0 Step -1

                drcDNHRow = drcDNH.Item(intIdx)
                ' Any non-null DNH_SHS_DT drops the header, whatever its value, using the same
                ' backward walk and paired removal as above.
                If (Not IsDBNull(drcDNHRow.Item("DNH_SHS_DT"))) Then
                    drcDNH.RemoveAt(intIdx)
                    drcDNHTemp.RemoveAt(intIdx)
                End If

            Next

            ' Every header that was not deleted had already been sent for shipping.
            If drcDNH.Count = 0 Then
                ITZ99Z.p_ITZ09C.ShowMsgBox(92, "該当の伝票は出荷送信済です", Me.Text)
                Return False
            End If

            Dim intCnt As Integer

            ' Only index 0 survives, which is the earliest DNH_NOU_DT among the remaining headers.
            ' For example, with three survivors, indexes 2 and 1 are removed and the loop stops
            ' before 0.
            For intCnt = drcDNH.Count - 1 To 1 Step -1
                drcDNH.RemoveAt(intCnt)
                drcDNHTemp.RemoveAt(intCnt)
            Next

            drcDNHRow = drcDNH.Item(0)

            strSelect = "SELECT * " & vbCrLf
            strSelect += "FROM ITTDNM" & vbCrLf
            ' Detail rows are matched on the header's key fields: company, BST, group, store,
            ' vendor, delivery date, slip number and branch. Appending & "" turns a DBNull field
            ' into an empty string before Replace.
            strSelect += "WHERE DNM_SYA_CD = '" & Replace(drcDNHRow.Item("DNH_SYA_CD") & "", "'", "''") & "'" & vbCrLf
            strSelect += "AND   DNM_BST_CD = '" & Replace(drcDNHRow.Item("DNH_BST_CD") & "", "'", "''") & "'" & vbCrLf
            strSelect += "AND   DNM_GRP_CD = '" & Replace(drcDNHRow.Item("DNH_GRP_CD") & "", "'", "''") & "'" & vbCrLf
            strSelect += "AND   DNM_MSE_CD = '" & Replace(drcDNHRow.Item("DNH_MSE_CD") & "", "'", "''") & "'" & vbCrLf
            strSelect += "AND   DNM_TRI_CD = '" & Replace(drcDNHRow.Item("DNH_TRI_CD") & "", "'", "''") & "'" & vbCrLf
            ' DNH_NOU_DT and DNH_DEN_EDA are concatenated without quotes, so they are compared as
            ' numeric literals.
            strSelect += "AND   DNM_NOU_DT = " & drcDNHRow.Item("DNH_NOU_DT") & vbCrLf
            strSelect += "AND   DNM_DEN_NO = '" & Replace(drcDNHRow.Item("DNH_DEN_NO") & "", "'", "''") & "'" & vbCrLf
            strSelect += "AND   DNM_DEN_EDA = " & drcDNHRow.Item("DNH_DEN_EDA") & vbCrLf
            strSelect += "ORDER BY DNM_GYO_NO" & vbCrLf

            ' The detail table is loaded into the same dsDenpyo under the name "ITTDNM", next to
            ' the header table.
            ITZ99Z.p_ITZ09D.OpenDataSet(dsDenpyo, "ITTDNM", strSelect)

            dtDNM = dsDenpyo.Tables("ITTDNM").Copy
            dtDNMTemp = dsDenpyo.Tables("ITTDNM").Copy

            drcDNM = dtDNM.Rows
            drcDNMTemp = dtDNMTemp.Rows


            ' A valid header with no detail rows is treated as a broken header/detail relation and
            ' uses message code 91 rather than 92.
            If (drcDNM.Count = 0) Then

                ITZ99Z.p_ITZ09C.ShowMsgBox(91, "伝票ヘッダと伝票明細の関係が不正です", Me.Text)
                Return False

            End If

            Dim drcDNMRow As DataRow

            ' Only the Temp details are padded up to intMaxRows, continuing the line numbers. For
            ' example, with 7 loaded rows and an intMaxRows of 20, rows numbered "8" to "20" are
            ' added. When the count already reaches intMaxRows, the loop does not run, and dtDNM
            ' keeps just the loaded rows.
            For intCnt = drcDNMTemp.Count + 1 To intMaxRows

                drcDNMRow = dtDNMTemp.NewRow
                drcDNMRow.Item("DNM_JAN_CD") = String.Empty
                drcDNMRow.Item("DNM_SHO_CD") = String.Empty
                drcDNMRow.Item("DNM_HSH_CD") = String.Empty
                drcDNMRow.Item("DNM_SHO_NM") = String.Empty
                drcDNMRow.Item("DNM_IRISU") = 0
                drcDNMRow.Item("DNM_TANI") = String.Empty
                drcDNMRow.Item("DNM_GYO_NO") = intCnt.ToString
                drcDNMRow.Item("DNM_HTN_SU") = 0
                drcDNMRow.Item("DNM_SU") = 0
                drcDNMRow.Item("DNM_GEN_TAN") = 0
                drcDNMRow.Item("DNM_BAI_TAN") = 0
                drcDNMRow.Item("DNM_GEN_GAK") = 0
                drcDNMRow.Item("DNM_BAI_GAK") = 0
                drcDNMRow.Item("DNM_OPT_TAN") = 0
                drcDNMRow.Item("DNM_FIL_NUM1") = 0

                drcDNMTemp.Add(drcDNMRow)

            Next

        End If

        Return (True)

    End Function

    '************************************************************************
    '　関数名：Private Sub LPsubDisplay( _
    '　引数：ByVal intKinoutMode As Integer, _
    '        ByVal blnInit As Boolean
    '　戻値：なし
    '************************************************************************
    Private Sub LPsubDisplay(ByVal intKinoutMode As Integer, _
                             ByVal blnInit As Boolean)

        ' Writes the header controls, but only when blnInit is set, and on every call writes the
        ' visible window of detail rows taken from drcDNHTemp and drcDNMTemp.
        Dim drcRow As DataRow

        Dim intDRCount As Integer

        If (blnInit = True) Then

            ' The scroll bar range is the number of detail rows. intStartRow is the 1-based first
            ' row shown, reset to the top on init.
            ctlVScrollBar.Maximum = drcDNMTemp.Count
            ctlVScrollBar.Value = 1

            intStartRow = 1
            drcRow = drcDNHTemp.Item(0)
            ' FindString matches by prefix and returns -1 when nothing matches, which leaves the
            ' store combo with no selection.
            cboMise.SelectedIndex = cboMise.FindString(drcRow.Item("DNH_FIL_CHR5"))
            ' DNH_MSE_CD is split by position, 1-based: characters 1 to 4 go to num_SEI_CD and
            ' characters 5 to 9 to num_MSE_CD. For example, "123456789" gives "1234" and "56789".
            num_SEI_CD.ValueText = Mid(drcRow.Item("DNH_MSE_CD"), 1, 4)
            txt_SEI_NM.Text = drcRow.Item("DNH_GRP_NM")
            num_MSE_CD.Text = Mid(drcRow.Item("DNH_MSE_CD"), 5, 5)
            txt_MSE_NM.Text = drcRow.Item("DNH_MSE_NM")
            ' The stored eight-digit date is passed through EditDateSrash and then CDate before it
            ' is assigned to the picker.
            dtpHattyubi.Value = CDate(ITZ99Z.p_ITZ09B.EditDateSrash(drcRow.Item("DNH_HAT_DT")))
            dtpNouhinbi.Value = CDate(ITZ99Z.p_ITZ09B.EditDateSrash(drcRow.Item("DNH_NOU_DT")))
            txt_SEI_TRI_CD.Text = drcRow.Item("DNH_TRI_NM3")
            txt_GLN_CD.Text = drcRow.Item("DNH_FIL_CHR1")
            txtFree1.Text = drcRow.Item("DNH_TRI_CD")
            ' The free fields take their column from the BINDTRN configuration and show an empty
            ' string when no column is configured or the value is DBNull.
            txtFree2.Text = LPstrGetBindTrnValue("txtFree2", drcRow)
            txtFree3.Text = LPstrGetBindTrnValue("txtFree3", drcRow)
            txtFree4.Text = LPstrGetBindTrnValue("txtFree4", drcRow)
            ' The product lists are refilled before the detail loop below, because that loop
            ' selects items by FindString against these lists.
            LPblnSetcboShoCD()
        End If

        Dim strCboData As String

        ' Only c_INTMAXDETAIL rows of detail controls exist, so at most that many data rows are
        ' shown; when there is less data, fewer rows are filled.
        If drcDNMTemp.Count > c_INTMAXDETAIL Then
            intDRCount = c_INTMAXDETAIL
        Else
            intDRCount = drcDNMTemp.Count
        End If

        '明細項目
        For intCnt As Integer = 1 To intDRCount

            ' The data index is (intCnt - 1) + (intStartRow - 1). For example, with intStartRow 5,
            ' grid row 1 shows index 4, the fifth detail row. This requires intStartRow +
            ' intDRCount - 1 not to exceed the row count.
            drcRow = drcDNMTemp.Item((intCnt - 1) + (intStartRow - 1))

            strCboData = LPstrGetBindTrnValue("cboShoCD", drcRow)
            ' When cboShoCD has no BINDTRN column or its value is empty, the combo is matched on
            ' DNM_JAN_CD instead.
            If strCboData = String.Empty Then
                DirectCast(clcDetail("cboShoCD" & intCnt.ToString), ComboBox).SelectedIndex = DirectCast(clcDetail("cboShoCD" & intCnt.ToString), ComboBox).FindString(drcRow.Item("DNM_JAN_CD"))

            Else
                DirectCast(clcDetail("cboShoCD" & intCnt.ToString), ComboBox).SelectedIndex = DirectCast(clcDetail("cboShoCD" & intCnt.ToString), ComboBox).FindString(strCboData)
            End If

            ' Detail controls are looked up in clcDetail by their base name plus the grid row
            ' number, for example "txtFreeA3".
            DirectCast(clcDetail("txtFreeA" & intCnt.ToString), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeA", drcRow)
            DirectCast(clcDetail("txtFreeB" & intCnt.ToString), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeB", drcRow)
            DirectCast(clcDetail("txtFreeC" & intCnt.ToString), ITYP.ClsITY011).Text = LPstrGetBindTrnValue("txtFreeC", drcRow)
            DirectCast(clcDetail("numIrisu" & intCnt.ToString), ITYP.ClsITY012).ValueText = drcRow.Item("DNM_IRISU")
            DirectCast(clcDetail("txtTani" & intCnt.ToString), ITYP.ClsITY011).Text = drcRow.Item("DNM_TANI")
            DirectCast(clcDetail("txtLine" & intCnt.ToString), ITYP.ClsITY011).Text = drcRow.Item("DNM_GYO_NO")
            DirectCast(clcDetail("numTanisu" & intCnt.ToString), ITYP.ClsITY012).ValueText = drcRow.Item("DNM_HTN_SU")
            DirectCast(clcDetail("numSuryo" & intCnt.ToString), ITYP.ClsITY012).ValueText = drcRow.Item("DNM_SU")
            ' Val turns the configured text into a number, so an empty or unconfigured value shows
            ' as 0.
            DirectCast(clcDetail("numFreeF" & intCnt.ToString), ITYP.ClsITY012).ValueText = Val(LPstrGetBindTrnValue("numFreeF", drcRow))
            DirectCast(clcDetail("numFreeG" & intCnt.ToString), ITYP.ClsITY012).ValueText = Val(LPstrGetBindTrnValue("numFreeG", drcRow))
            DirectCast(clcDetail("numGentan" & intCnt.ToString), ITYP.ClsITY012).ValueText = Val(drcRow.Item("DNM_GEN_TAN"))
            DirectCast(clcDetail("numBaitan" & intCnt.ToString), ITYP.ClsITY012).ValueText = Val(drcRow.Item("DNM_BAI_TAN"))
            DirectCast(clcDetail("numGenkin" & intCnt.ToString), ITYP.ClsITY012).ValueText = Val(drcRow.Item("DNM_GEN_GAK"))
            DirectCast(clcDetail("numBaikin" & intCnt.ToString), ITYP.ClsITY012).ValueText = Val(drcRow.Item("DNM_BAI_GAK"))
            DirectCast(clcDetail("num_OPTanK" & intCnt.ToString), ITYP.ClsITY012).ValueText = Val(drcRow.Item("DNM_OPT_TAN"))
            DirectCast(clcDetail("num_OPKin" & intCnt.ToString), ITYP.ClsITY012).ValueText = Val(drcRow.Item("DNM_FIL_NUM1"))

        Next

        ' Totals are recalculated by LPsubSum only on init; scrolling alone does not trigger it.
        If (blnInit = True) Then

            '再計算
            LPsubSum()

            drcRow = drcDNHTemp.Item(0)

            '出荷確定後は修正、削除はできない
            If (Not IsDBNull(drcRow.Item("DNH_SHK_DT"))) Then

                Me.ctlPictureBox.Visible = True
                ITZ99Z.p_ITZ09C.ShowMsgBox(93, "該当の伝票は出荷確定済です", Me.Text)

            Else
                Me.ctlPictureBox.Visible = False
            End If

        End If

        ' intKinouMode selects the caption. Any value other than 0, 1 or 2 leaves the previous
        ' text in place.
        Select Case intKinouMode
            Case 0
                lblMode.Text = "新規"
            Case 1
                lblMode.Text = "修正"
            Case 2
                lblMode.Text = "削除"
        End Select

        lblMode.Visible = True

    End Sub

    '************************************************************************
    '　関数名：Private Sub LPsubSetBindTrnValue
    '　機能  ：コントロールの値を、ファンクション情報にあるフィールドへ設定
    '　引数  : strName AS String             : ファンクション設定情報にある名前
    '        : ctlTarget AS Control          : Formに存在するコントロール
    '        : drCurrent AS DataRow          : 設定先の行
    '        : IsChange AS Boolean           : 値が変更された場合True
    '************************************************************************
    Private Sub LPsubSetBindTrnValue(ByVal strName As String, _
                                     ByRef ctlTarget As System.Windows.Forms.Control, _
                                     ByRef drCurrent As DataRow, _
                                     Optional ByRef IsChange As Boolean = False)

        ' Copies a control's value into the row column that the BINDTRN configuration names for
        ' strName, setting IsChange when the stored value differs. The type test uses GetType Is,
        ' so only controls whose exact type is ClsITY011 or ClsITY012 are written; the ComboBox
        ' case writes nothing.
        Dim tblCnf As DataTable
        Dim drConfs() As DataRow

        tblCnf = ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(Me.c_STRFUNCCONF)

        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, "BINDTRN", tblCnf, drConfs)

        Dim strBindValue As String

        ' Without a configuration entry, the row and IsChange are both left untouched.
        If (drConfs.GetLength(0) = 0) Then Exit Sub


        ' Only the first configuration row is used when several match.
        strBindValue = drConfs(0)("VALUE")


        ' A value is written only if the configured column exists in the row's table; otherwise
        ' the call does nothing.
        For Each dcRow As DataColumn In drCurrent.Table.Columns

            If (dcRow.ColumnName = strBindValue) Then

                Select Case True

                    Case ctlTarget.GetType Is (New ITYP.ClsITY011).GetType

                        ' DBNull is compared as "" for text controls and as 0 for numeric ones.
                        ' IsChange is only ever set to True, never reset, so a caller can pass one
                        ' flag through several calls to collect changes.
                        If (IIf(IsDBNull(drCurrent.Item(strBindValue)), "", _
                                drCurrent.Item(strBindValue)) <> CType(ctlTarget, ITYP.ClsITY011).Text) Then

                            IsChange = True

                        End If

                        drCurrent.Item(strBindValue) = CType(ctlTarget, ITYP.ClsITY011).Text

                    Case ctlTarget.GetType Is (New ITYP.ClsITY012).GetType

                        If (IIf(IsDBNull(drCurrent.Item(strBindValue)), 0, _
                                drCurrent.Item(strBindValue)) <> CType(ctlTarget, ITYP.ClsITY012).ValueText) Then

                            IsChange = True

                        End If

                        drCurrent.Item(strBindValue) = CType(ctlTarget, ITYP.ClsITY012).ValueText

                    Case ctlTarget.GetType Is (New System.Windows.Forms.ComboBox).GetType

                End Select

            End If

        Next

    End Sub

    '************************************************************************
    '　関数名：Private Function LPstrGetBindTrnValue
    '　機能  ：ファンクション情報にあるフィールドの値を行から取得
    '　引数  : strName AS String             : ファンクション設定情報にある名前
    '        : drCurrent AS DataRow          : 取得元の行
    '　戻り値: String                        : フィールドの値
    '************************************************************************
    Private Function LPstrGetBindTrnValue(ByVal strName As String, _
                                          ByRef drCurrent As DataRow) _
                                          As String

        ' Returns the value of the row column configured under BINDTRN for strName. It gives an
        ' empty string when there is no configuration, the column is not in the table, or the
        ' value is DBNull.
        Dim tblCnf As DataTable

        tblCnf = ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(Me.c_STRFUNCCONF)

        Dim drConfs() As DataRow

        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, "BINDTRN", tblCnf, drConfs)

        If (drConfs.GetLength(0) = 0) Then
            Return (String.Empty)
        End If

        Dim strBindValue As String

        strBindValue = drConfs(0)("VALUE")

        For Each dcRow As DataColumn In drCurrent.Table.Columns

            If (dcRow.ColumnName = strBindValue) Then

                If (IsDBNull(drCurrent.Item(strBindValue))) Then

                    Return (String.Empty)

                Else

                    ' A non-string column value is converted implicitly to the String return type.
                    Return (drCurrent.Item(strBindValue))

                End If

            End If

        Next

        Return (String.Empty)

    End Function

    '************************************************************************
    '　関数名：Private Function LPstrGetBindMstValue
    '　引数  : strName AS String             : ファンクション設定情報にある名前
    '        : oleRdr AS OleDb.OleDbDataReader : BindMstを実施するためのOleDb.OleDbDataReader
    '　備考  : LPsubGetBindMstValueから呼ばれ、ファンクション情報にあるフィールドのデータを整形
    '************************************************************************
    Private Function LPstrGetBindMstValue(ByVal strName As String, _
                                          ByRef oleRdr As OleDb.OleDbDataReader) _
                                          As String

        ' Uses vbNullChar as a marker for "no mapping or no such field", which keeps it apart from
        ' a real empty value. Both LPsubGetBindMstValue overloads compare against it.
        Dim tblCnf As DataTable
        Dim drConfs() As DataRow

        tblCnf = ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(Me.c_STRFUNCCONF)

        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, "BINDMST", tblCnf, drConfs)

        If (drConfs.GetLength(0) = 0) Then
            Return (vbNullChar)
        End If

        Dim strBindValue As String

        strBindValue = drConfs(0)("VALUE")

        ' The configured field is found by scanning the reader's column names, and
        ' p_ITZ09D.GetString then reads it by name.
        For intCounter As Integer = 0 To oleRdr.FieldCount - 1

            If (oleRdr.GetName(intCounter) = strBindValue) Then

                Return (ITZ99Z.p_ITZ09D.GetString(oleRdr, strBindValue))

            End If

        Next

        Return (vbNullChar)

    End Function

    '************************************************************************
    '　関数名：Private Sub LPsubGetBindMstValue
    '　引数  : ctlPara AS ClsITY011          : Formに存在するコントロール
    '        : strName AS String             : ファンクション設定情報にある名前
    '        : oleRdr AS OleDb.OleDbDataReader : BindMstを実施するためのOleDb.OleDbDataReader
    '************************************************************************
    Private Sub LPsubGetBindMstValue(ByRef ctlPara As ITYP.ClsITY011, _
                                     ByVal strName As String, _
                                     ByRef oleRdr As OleDb.OleDbDataReader)

        Dim strString As String

        strString = LPstrGetBindMstValue(strName, oleRdr)

        ' When no BINDMST field applies, the control keeps its current text.
        If (strString <> vbNullChar) Then
            ctlPara.Text = strString
        End If

    End Sub

    '************************************************************************
    '　関数名：Private Sub LPsubGetBindMstValue
    '　引数  : ctlPara AS ClsITY012          : Formに存在するコントロール
    '        : strName AS String             : ファンクション設定情報にある名前
    '        : oleRdr AS OleDb.OleDbDataReader : BindMstを実施するためのOleDb.OleDbDataReader
    '************************************************************************
    Private Sub LPsubGetBindMstValue(ByRef ctlPara As ITYP.ClsITY012, _
                                     ByVal strName As String, _
                                     ByRef oleRdr As OleDb.OleDbDataReader)

        Dim strString As String

        strString = LPstrGetBindMstValue(strName, oleRdr)

        If (strString <> vbNullChar) Then
            ' The string is converted with Val before it is assigned. For example, "12.5" becomes
            ' 12.5 and text with no leading digits becomes 0.
            ctlPara.ValueText = Val(strString)
        End If

    End Sub

    '************************************************************************
    '　関数名：Private Function LPstrGetFuncInfo
    '　機能  ：コントロールに登録されているオプションの値を取得
    '　引数  ：strName                 : 対象コントロール名
    '          strOptionName           : オプション名
    '　戻り値: String                  : オプションの値
    '　備考  : LPblnSetcboShoCD内で使用
    '************************************************************************
    Private Function LPstrGetFuncInfo(ByVal strName As String, ByVal strOptionName As String) As String

        ' Returns the VALUE of the first configuration row for this form, control and option name,
        ' or an empty string when no row exists.
        Dim tblCofig As DataTable
        Dim drConfig() As DataRow

        tblCofig = ITZ99Z.p_ITZ09E.p_dsFuncConf.Tables(Me.c_STRFUNCCONF)

        ITZ99Z.p_ITZ09E.GetConfInfo("CONTROL", Me.Name, strName, strOptionName, _
            tblCofig, drConfig)

        If (drConfig.GetLength(0) = 0) Then
            Return (String.Empty)
        End If

        Return (drConfig(0)("VALUE"))

    End Function

    '************************************************************************
    '　関数名：Private Sub LPblnSetcboDen() 
    '　 機能：伝票番号コンボボックスの設定
    '　引数：なし
    '　戻値：なし
    '************************************************************************
    Private Sub LPblnSetcboDen()

        Dim strTrkDenNo As String

        '変数の初期化
        strTrkDenNo = "SELECT DISTINCT DNH_DEN_NO" & vbCrLf
        strTrkDenNo += "FROM  ITTDNH" & vbCrLf
        strTrkDenNo += "WHERE DNH_TEL_DT IS NOT NULL" & vbCrLf
        strTrkDenNo += "AND   DNH_SHS_DT IS NULL" & vbCrLf
        strTrkDenNo += "AND   DNH_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "'" & vbCrLf
        strTrkDenNo += "AND   DNH_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'" & vbCrLf
        strTrkDenNo += "AND   DNH_DEL_F = 0" & vbCrLf

        Dim arstrTrkDenNo() As Object

        ITZ99Z.p_ITZ09G.GetCboString(arstrTrkDenNo, 0, strTrkDenNo, True)

        ' An empty result returns before Clear, so cboDen keeps whatever items it already had.
        If (arstrTrkDenNo.GetLength(0) = 0) Then
            Exit Sub
        End If

        cboDen.Items.Clear()
        ' Clone gives the combo its own copy of the array.
        cboDen.Items.AddRange(arstrTrkDenNo.Clone)

    End Sub

    '************************************************************************
    '　関数名：Private Sub LPblnSetcboShoCD() 
    '　 機能：明細の商品コードコンボボックスの設定
    '　引数：strBunrui As String (省略可)
    '　戻値：なし
    '************************************************************************
    Private Sub LPblnSetcboShoCD(Optional ByVal strBunrui As String = "")

        Dim arstrCDData() As Object
        Dim strBindMst As String
        Dim intCnt As Integer

        ' The BINDMST setting of cboShoCD chooses which product code fills the lists, and a blank
        ' or unknown value falls back to JAN codes. strBunrui is passed through unchanged to the
        ' loader.
        strBindMst = LPstrGetFuncInfo("cboShoCD", "BINDMST").Trim

        Select Case strBindMst

            Case "SHO_JAN_CD"
                ITZ99Z.p_ITZ09G.GetCboStringJANCD(arstrCDData, 1, strBunrui)

            Case "SHO_SHO_CD"
                ITZ99Z.p_ITZ09G.GetCboStringSHOCD(arstrCDData, 1, strBunrui)

            Case "SHO_HSH_CD"
                ITZ99Z.p_ITZ09G.GetCboStringHSHCD(arstrCDData, 1, strBunrui)

            Case Else
                ITZ99Z.p_ITZ09G.GetCboStringJANCD(arstrCDData, 1, strBunrui)

        End Select

        ' Every one of the c_INTMAXDETAIL detail combos is cleared and given its own copy of the
        ' same list.
        For intCnt = 1 To c_INTMAXDETAIL
            DirectCast(clcDetail("cboShoCD" & intCnt.ToString), ComboBox).Items.Clear()
            DirectCast(clcDetail("cboShoCD" & intCnt.ToString), ComboBox).Items.AddRange(arstrCDData.Clone)
        Next

    End Sub

#End Region

End Class
