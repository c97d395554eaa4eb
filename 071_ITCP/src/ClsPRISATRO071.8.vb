' Chosen conditions fill drcDenTemp through LPblnReadDB, and LPsubDisplay shows a page of it
' starting at intStartRow, which the scroll bar moves. A row's manufacturing-date dialog edits
' that row and the SSS working table in place, and a row it saves is marked with SSM_FIL_NUM1 =
' 999. The dialog also sets blnChange and refreshes drcSSSTemp. The update button writes only the
' marked rows in one transaction, then rereads and redisplays from the top. blnChange ties these
' steps together: it gates the update and the warning shown before a reread.
Option Strict Off
Option Explicit On

Imports ITYP

' ClsPRISATRO071 の画面の動き (イベントハンドラと LPblnReadDB の呼び出し)。
' 条件を選ぶと送信台帳 (ITTSSH / SSM / SSS) を LPblnReadDB で読み、明細 7 行に出して (LPsubDisplay、スクロール)
' 修正モードにする。製造日ボタンはその行で製造日入力 ClsPRISATRO073 を開き (ITAP ClsITA024 が ClsITA026 を開くのと
' 同じ渡し方: 明細行、ITTSSS の元と作業用)、更新ボタンは 073 が保存した行 (073 が SSM_FIL_NUM1 を 999 にする) の
' 製造日 (ITTSSS) と、明細の製造日・賞味日・製造日件数 (ITTSSM) を書く。
Partial Public Class ClsPRISATRO071

    '条件を選び直すと読み直す (条件がすべて空欄なら照会モードのまま)
    Private Sub cboCriteria_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cboJanCDJ.SelectedIndexChanged, cboShoCDJ.SelectedIndexChanged, cboKJigyou.SelectedIndexChanged, cboNouhin.SelectedIndexChanged, cboKSeikyo.SelectedIndexChanged, cboSyukabiJ.SelectedIndexChanged, cboNounyu.SelectedIndexChanged, cboJyoukyo.SelectedIndexChanged
        ' With unsaved dialog results, Cancel keeps the current rows, and OK rereads and discards
        ' them. The caption is the form title up to its first "(".
        If blnChange Then
            If MsgBox("内容が変更されています。", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, Text.Split("("c)(0)) = MsgBoxResult.Cancel Then Exit Sub
        End If
        ' blnKey becomes True if any of the eight combos has non-blank text.
        Dim blnKey As Boolean = False
        For Each cbo As ComboBox In New ComboBox() {cboJanCDJ, cboShoCDJ, cboKJigyou, cboNouhin, cboKSeikyo, cboSyukabiJ, cboNounyu, cboJyoukyo}
            If cbo.Text.Trim <> String.Empty Then blnKey = True
        Next
        ' OrElse skips the database read when every condition is blank, and a failed read also
        ' falls back to search mode.
        If Not blnKey OrElse Not LPblnReadDB() Then
            LPsubChangeMode(c_INTKENSAKU, 0)
            Exit Sub
        End If
        LPsubChangeMode(c_INTSYUSEI, 1)
        LPsubDisplay(True)
    End Sub

    '読んだ明細を出す。blnInit ならスクロールを先頭に戻す
    Private Sub LPsubDisplay(ByVal blnInit As Boolean)
        Dim intView As Integer
        Dim dr As DataRow

        ' The WinForms scroll bar stops at Maximum - LargeChange + 1. With 10 rows and a page of
        ' 7, Maximum is 9 and the highest Value is 3, which is start row 4, the last full page.
        If blnInit Then
            intStartRow = 1
            ctlVScrollBar.Minimum = 0
            ctlVScrollBar.Maximum = Math.Max(drcDenTemp.Count - 1, 0)
            ctlVScrollBar.LargeChange = c_INTMAXDETAIL
            ctlVScrollBar.Value = 0
        End If
        ctlVScrollBar.Visible = drcDenTemp.Count > c_INTMAXDETAIL
        ' For example, 10 rows at intStartRow 4 show min(7, 10 - 3) = 7 rows, and 3 rows show 3.
        ' With no rows the count is 0 and the fill loop does not run.
        intView = Math.Min(c_INTMAXDETAIL, drcDenTemp.Count - (intStartRow - 1))

        ' Controls named with a row suffix above intView are hidden. Controls without a trailing
        ' number return 0 and are left alone.
        For Each ctl As Control In grpDetail.Controls
            Dim intIndex As Integer = LPintGetDisplayIndex(ctl.Name)
            If intIndex >= 1 Then ctl.Visible = intIndex <= intView
        Next

        For i As Integer = 1 To intView
            ' This is a zero-based index into drcDenTemp: page start plus the row's place on the
            ' page.
            dr = drcDenTemp(intStartRow - 1 + i - 1)
            ' Appending "" turns DBNull into an empty string, and Val then yields 0 for blank
            ' numeric fields.
            CType(clcDetail("lblJanCD" & i), Label).Text = dr("SSM_JAN_CD") & ""
            CType(clcDetail("txtShoCD" & i), ClsITY011).Text = dr("SSM_SHO_CD") & ""
            CType(clcDetail("txtNaibuCD" & i), ClsITY011).Text = dr("SSM_HSH_CD") & ""
            CType(clcDetail("txtShoNM" & i), ClsITY011).Text = dr("SSM_SHO_KANA") & ""
            CType(clcDetail("txtKSeikyoCD" & i), ClsITY011).Text = dr("SSH_HSI_CD") & ""
            CType(clcDetail("txtKSeikyoNM" & i), ClsITY011).Text = dr("SSH_SEI_NM") & ""
            CType(clcDetail("txtNounyuCD" & i), ClsITY011).Text = dr("SSH_NOS_CD") & ""
            CType(clcDetail("txtNounyuNM" & i), ClsITY011).Text = dr("SSH_NOS_NM") & ""
            CType(clcDetail("txtMise" & i), ClsITY011).Text = dr("SSM_MSE_CD") & ""
            CType(clcDetail("txtKaiinjigyo" & i), ClsITY011).Text = dr("SSH_SEI_CD") & ""
            CType(clcDetail("txtTani" & i), ClsITY011).Text = LPstrTaniName(dr("SSM_HTN_KBN") & "")
            CType(clcDetail("numIrisu" & i), ClsITY012).ValueText = Val(dr("SSM_IRISU") & "")
            CType(clcDetail("numTanisuBF" & i), ClsITY012).ValueText = Val(dr("SSM_TEI_TAN") & "")
            CType(clcDetail("numSuryoBF" & i), ClsITY012).ValueText = Val(dr("SSM_TEI_SU") & "")
            CType(clcDetail("numTanisu" & i), ClsITY012).ValueText = Val(dr("SSM_HTN_SU") & "")
            CType(clcDetail("numSuryoAF" & i), ClsITY012).ValueText = Val(dr("SSM_SU") & "")
            CType(clcDetail("numGentan" & i), ClsITY012).ValueText = Val(dr("SSM_GEN_TAN") & "")
            CType(clcDetail("numGenkinBF" & i), ClsITY012).ValueText = Val(dr("SSM_TEI_GNK") & "")
            CType(clcDetail("numGenkinAF" & i), ClsITY012).ValueText = Val(dr("SSM_GEN_GAK") & "")
            CType(clcDetail("numBaitan" & i), ClsITY012).ValueText = Val(dr("SSM_BAI_TAN") & "")
            CType(clcDetail("numBaikin" & i), ClsITY012).ValueText = Val(dr("SSM_BAI_GAK") & "")
            ' A date of 0 or blank shows as empty. Any other value is zero-padded to eight digits,
            ' so 1234 shows as "00001234".
            CType(clcDetail("txtSeizoubi" & i), ClsITY011).Text = IIf(Val(dr("SSM_SEI_DT") & "") = 0, String.Empty, Format(Val(dr("SSM_SEI_DT") & ""), "00000000"))
            CType(clcDetail("txtReason" & i), ClsITY011).Text = dr("SSM_KPN_RYU") & ""
            ' 状況は LPblnReadDB の絞込みと同じ分け方 (StatusList の 1 番目 = 入力済、0 番目 = 未入力)
            If StatusList.Count > 1 Then
                ' A row that is not date-managed (HDK_KBN "0") counts as entered even with no
                ' date.
                CType(clcDetail("txtStatus" & i), ClsITY011).Text = StatusList.GetByIndex(IIf(Val(dr("SSM_SEI_DT") & "") <> 0 OrElse Val(dr("SSM_SEI_GYO") & "") <> 0 OrElse dr("SSM_HDK_KBN") & "" = "0", 1, 0)) & ""
            End If
            ' 製造日の入力は製造日管理 (SSM_HDK_KBN <> "0") の行だけ (ITAP ClsITA024 / ClsITA025 と同じ)
            CType(clcDetail("btnSeizoubi" & i), Button).Enabled = (dr("SSM_HDK_KBN") & "" <> "0")
        Next
    End Sub

    'コントロール名の末尾の行番号 (1-7、無ければ 0)
    Private Function LPintGetDisplayIndex(ByVal strName As String) As Integer
        Dim strNum As String = String.Empty
        ' Trailing digits are peeled off from the right and prepended, so "txtShoCD12" gives 12,
        ' "btnSeizoubi3" gives 3 and "grpDetail" gives 0.
        Do While strName.Length > 0 AndAlso Char.IsDigit(strName(strName.Length - 1))
            strNum = strName(strName.Length - 1) & strNum
            strName = strName.Substring(0, strName.Length - 1)
        Loop
        If strNum = String.Empty Then Return 0
        Return CInt(strNum)
    End Function

    '単位区分の名称 (業務設定 COMBSET / TANINM、ClsPRISATRO073 と同じ)
    Private Function LPstrTaniName(ByVal strKubun As String) As String
        Dim drConf() As DataRow = Nothing
        ' A blank code and a failed lookup both give an empty name. Otherwise the VALUE of the
        ' first matching row is returned.
        If strKubun = String.Empty Then Return String.Empty
        If Not ITZ99Z.p_ITZ09E.GetConfInfo("COMBSET", "TANINM", ITZ99Z.p_ITZ09A.ReSNGL(strKubun), ITZ99Z.p_ITZ09E.p_dsSubConf.Tables(0), drConf) Then Return String.Empty
        Return drConf(0)("VALUE") & ""
    End Function

    ''' <summary>
    ''' The scroll bar can fire before any read, and the Nothing check covers that case.
    ''' </summary>
    Private Sub ctlVScrollBar_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ctlVScrollBar.ValueChanged
        If drcDenTemp Is Nothing Then Exit Sub
        ' The start row is clamped so the last page stays full. With 10 rows, a Value of 3 or more
        ' gives intStartRow 4.
        intStartRow = Math.Min(ctlVScrollBar.Value, Math.Max(drcDenTemp.Count - c_INTMAXDETAIL, 0)) + 1
        LPsubDisplay(False)
    End Sub

    '製造日 (複数行): その行の製造日入力を開く。保存されたら更新ボタンで書く
    Private Sub btnSeizoubi_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSeizoubi1.Click, btnSeizoubi2.Click, btnSeizoubi3.Click, btnSeizoubi4.Click, btnSeizoubi5.Click, btnSeizoubi6.Click, btnSeizoubi7.Click
        ' The button's trailing digit plus the scroll offset picks the row. At intStartRow 4,
        ' btnSeizoubi2 gives index 4, the fifth row.
        Dim drSSM As DataRow = drcDenTemp(intStartRow - 1 + LPintGetDisplayIndex(CType(sender, Control).Name) - 1)
        Using frm As New ClsPRISATRO073(ITZ99Z, PRISATRO099, drSSM, dtSSS, dtSSSTemp)
            frm.ShowDialog(Me)
        End Using
        ' The dialog marks a saved row with 999, and only then does the update button have work to
        ' do.
        If Val(drSSM("SSM_FIL_NUM1") & "") = 999 Then blnChange = True
        ' This takes the SSS rows as the dialog left them, which LPblnUpdateDB then copies into
        ' ITTSSS.
        drcSSSTemp = dtSSSTemp.Rows
        ' Passing False keeps the current page instead of jumping back to the top.
        LPsubDisplay(False)
    End Sub

    Private Sub ctlToolBar_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles ctlToolBar.ButtonClick, ctlToolBar_Exit.ButtonClick
        ' Both toolbars share this handler, and the sender's name separates exit from update.
        If CType(sender, Control).Name = "ctlToolBar_Exit" Then
            Close()
            Exit Sub
        End If
        '更新
        If intGamenMode <> c_INTSYUSEI OrElse Not blnChange Then Exit Sub
        ' On failure, LPblnExecute has already rolled the transaction back.
        If Not LPblnUpdateDB() Then
            ITZ99Z.p_ITZ09C.ShowMsgBox(7, Nothing, Text)
            Exit Sub
        End If
        blnChange = False
        ITZ99Z.p_ITZ09C.ShowMsgBox(12, Nothing, Text)
        ' blnChange is cleared first so the reread does not warn. If the reread fails, the screen
        ' returns to search mode.
        If LPblnReadDB() Then
            LPsubDisplay(True)
        Else
            LPsubChangeMode(c_INTKENSAKU, 0)
        End If
    End Sub

    '製造日を入れ直した明細 (SSM_FIL_NUM1 = 999) ごとに、ITTSSS をその行の分だけ入れ替え、ITTSSM の製造日・賞味日・件数を書く
    Private Function LPblnUpdateDB() As Boolean
        ' These are the nine key columns. The ITTSSM update reuses the clause by swapping the SSS_
        ' prefix for SSM_.
        Dim strKey As String = " WHERE SSS_SYA_CD = ? AND SSS_TRI_CD = ? AND SSS_BST_CD = ? AND SSS_MSE_CD = ? AND SSS_SEI_CD = ? AND SSS_NOU_DT = ? AND SSS_DEN_NO = ? AND SSS_REN_NO = ? AND SSS_GYO_NO = ?"
        ' The first nine columns are filled from the SSM row's key and the other ten from the SSS
        ' row. The INSERT adds SSS_UPD_DT as a 20th parameter and SSS_DEL_F as a literal 0.
        Dim strCols() As String = {"SSS_SYA_CD", "SSS_TRI_CD", "SSS_BST_CD", "SSS_MSE_CD", "SSS_SEI_CD", "SSS_NOU_DT", "SSS_DEN_NO", "SSS_REN_NO", "SSS_GYO_NO",
                                   "SSS_SEI_GYO", "SSS_SEI_DT", "SSS_SHO_DT", "SSS_STN_SU", "SSS_SU", "SSS_FIL_NUM1", "SSS_FIL_NUM2", "SSS_FIL_NUM3", "SSS_FIL_NUM4", "SSS_FIL_NUM5"}
        ' One timestamp is shared by every row written in this update.
        strNow = Format(Now, "yyyy/MM/dd HH:mm:ss")
        ' Every failure below returns through LPblnExecute's rollback, so CommitTrans runs only if
        ' all marked rows succeed.
        ITZ99Z.p_ITZ09D.BeginTrans()
        For Each drSSM As DataRow In drcDenTemp
            If Val(drSSM("SSM_FIL_NUM1") & "") <> 999 Then Continue For
            Dim objKey() As Object = {drSSM("SSM_SYA_CD"), drSSM("SSM_TRI_CD"), drSSM("SSM_BST_CD"), drSSM("SSM_MSE_CD"), drSSM("SSM_SEI_CD"), drSSM("SSM_NOU_DT"), drSSM("SSM_DEN_NO"), drSSM("SSM_REN_NO"), drSSM("SSM_GYO_NO")}
            ' All existing ITTSSS rows of the line are deleted first, so the inserts below replace
            ' them rather than add to them.
            If Not LPblnExecute("DELETE FROM ITTSSS" & strKey, objKey) Then Return False
            For Each drSSS As DataRow In drcSSSTemp
                ' Matching uses only the number, branch, code, date and line fields. The four
                ' leading key values inserted come from the SSM row.
                If drSSS("SSS_DEN_NO") & "" <> drSSM("SSM_DEN_NO") & "" OrElse drSSS("SSS_REN_NO") & "" <> drSSM("SSM_REN_NO") & "" OrElse drSSS("SSS_SEI_CD") & "" <> drSSM("SSM_SEI_CD") & "" _
                   OrElse Val(drSSS("SSS_NOU_DT") & "") <> Val(drSSM("SSM_NOU_DT") & "") OrElse Val(drSSS("SSS_GYO_NO") & "") <> Val(drSSM("SSM_GYO_NO") & "") Then Continue For
                Dim objVal As New List(Of Object)(objKey)
                ' With nine key columns, i runs from 9 to 18 and adds the ten non-key values.
                For i As Integer = objKey.Length To strCols.Length - 1
                    objVal.Add(drSSS(strCols(i)))
                Next
                objVal.Add(strNow)
                If Not LPblnExecute("INSERT INTO ITTSSS (" & String.Join(", ", strCols) & ", SSS_UPD_DT, SSS_DEL_F) VALUES (" & String.Join(", ", Enumerable.Repeat("?", strCols.Length + 1)) & ", 0)", objVal.ToArray) Then Return False
            Next
            ' OleDb parameters are positional. The order here is the three SET values, the update
            ' time, then the nine WHERE keys.
            Dim objSSM As New List(Of Object) From {drSSM("SSM_SEI_DT"), drSSM("SSM_SHO_DT"), drSSM("SSM_SEI_GYO"), strNow}
            objSSM.AddRange(objKey)
            If Not LPblnExecute("UPDATE ITTSSM SET SSM_SEI_DT = ?, SSM_SHO_DT = ?, SSM_SEI_GYO = ?, SSM_UPD_DT = ?" & strKey.Replace("SSS_", "SSM_"), objSSM.ToArray) Then Return False
        Next
        ITZ99Z.p_ITZ09D.CommitTrans()
        Return True
    End Function

    Private Function LPblnExecute(ByVal strSQL As String, ByVal objValues() As Object) As Boolean
        Dim cmd As OleDb.OleDbCommand = ITZ99Z.p_ITZ09D.p_oleCon.CreateCommand()
        cmd.Transaction = ITZ99Z.p_ITZ09D.p_oleTrn
        For Each objValue As Object In objValues
            ' The "?" name is ignored by OleDb, so values must be added in the order their
            ' placeholders appear in the SQL.
            cmd.Parameters.AddWithValue("?", objValue)
        Next
        If ITZ99Z.p_ITZ09D.Execute(cmd, strSQL) Then Return True
        ' A failed statement rolls back the whole update, so callers only need to return False.
        ITZ99Z.p_ITZ09D.RollbackTrans()
        Return False
    End Function

End Class
