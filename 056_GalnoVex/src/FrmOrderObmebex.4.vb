' Shows a paged, filterable list of records that the screen-control object scr loads from the
' database, ten rows per page, and prints or previews the ticked rows. ListDataDataRowAry is the
' shared state: the initial search and each filter change replace it, paging reads ten-row slices
' of it, and the tick boxes and tick-all buttons write "TRUE" or "FALSE" into its check column.
' The combo and tick-box handlers are detached while the screen rewrites those controls and
' reattached afterwards. After a real print, print() and preview() update a print date and search
' again.
Imports WeldeVio
Imports ZenmeRa
Imports TelteVik
Imports IT2History
Imports DranoVel
Imports PrivoLia
Imports IT2logger
Imports IT2ShareInfo
Imports GarleDex
Imports CaldaLio
Imports SelsaRex
Imports System.Drawing.Printing

Partial Public Class FrmOrderObmebex
    Inherits System.Windows.Forms.Form

#Region " Form_Load "
    ''' <summary>
    ''' Raises the Load event through the base class first, then builds the screen; MakeInitDisplay
    ''' disposes the form itself if setup fails.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)

        MyBase.OnLoad(e)

        Me.MakeInitDisplay()

    End Sub

#End Region

#Region " Display Controll "

#Region " 画面共通関数 "
    Private Sub MakeInitDisplay()

        Try

            ' scr must exist before anything else, because every later method reads layout, SQL
            ' and extra values through it.
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            ' The layout is read from a file named DISPLAY_ID plus ".xml" in the chain's XML
            ' directory.
            scr.initScreen(IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            Me.Text = scr.getMyTitle

            '未検索で表示が出る場合、空にしておく。
            scr.setGroupBoxAllObjectProperty(GrpWhereAdd, False)
            scr.setGroupBoxAllObjectProperty(grpList, True)
            scr.setGroupBoxAllObjectProperty(grpFileOut, False)

            setSingleObjectProperty()

            ' setComboWhereGroup disposes the form when it fails, so the IsDisposed check below
            ' stops setup before a search runs on a disposed form.
            setComboWhereGroup()
            If Me.IsDisposed Then Exit Sub

            ' The first search passes StartFlg True to setListShow, so an empty result shows no
            ' "no data" message at startup.
            Call Me.SearchButtonClick()

            Me.txtFilePath.Text = Me.getFilePathRec
            ' The screen start is recorded in the process history only after the list and file
            ' path are in place.
            Call Info.setProcHistory(Text, "画面開始", 0)

        Catch ex As Exception

            ' Any setup failure shows the message and stack trace, then disposes the form so a
            ' half-built screen is not left open.
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()

        End Try

    End Sub

    ''' <summary>
    ''' Has no body; MakeInitDisplay calls it once, after the group properties are set.
    ''' </summary>
    Private Sub setSingleObjectProperty()


    End Sub

    Private Sub setComboWhereGroup()

        Try

            ' Each of the four filter combos gets its SQL where setup from the GrpWhereAdd group
            ' definition; their items are filled later by makeWhereAddCombo.
            scr.setComboSQLWhereGroup(GrpWhereAdd.Name, cboWhere1)
            scr.setComboSQLWhereGroup(GrpWhereAdd.Name, cboWhere2)
            scr.setComboSQLWhereGroup(GrpWhereAdd.Name, cboWhere3)
            scr.setComboSQLWhereGroup(GrpWhereAdd.Name, cboWhere4)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()

        End Try

    End Sub

#End Region

#Region " Form_WhereAdd "

    'setModeがTrueの場合、イベントハンドラをセットする。
    'Falseでイベントハンドラをクリアする。
    Private Sub setWhereAddComboHandle(ByVal setMode As Boolean)

        Try

            ' SearchButtonClick detaches these handlers before refilling the combos and attaches
            ' them afterwards, so filling items does not trigger a filtered reload; calls must
            ' stay paired, since a second AddHandler would subscribe the handler twice.
            If setMode Then
                AddHandler cboWhere1.SelectedIndexChanged, AddressOf WhereAddComboChanged
                AddHandler cboWhere2.SelectedIndexChanged, AddressOf WhereAddComboChanged
                AddHandler cboWhere3.SelectedIndexChanged, AddressOf WhereAddComboChanged
                AddHandler cboWhere4.SelectedIndexChanged, AddressOf WhereAddComboChanged
            Else
                RemoveHandler cboWhere1.SelectedIndexChanged, AddressOf WhereAddComboChanged
                RemoveHandler cboWhere2.SelectedIndexChanged, AddressOf WhereAddComboChanged
                RemoveHandler cboWhere3.SelectedIndexChanged, AddressOf WhereAddComboChanged
                RemoveHandler cboWhere4.SelectedIndexChanged, AddressOf WhereAddComboChanged
            End If

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub


    Private Sub setCheckBoxHandle(ByVal setMode As Boolean)

        Try

            ' setListShow detaches these handlers before binding page data into the tick boxes and
            ' attaches them afterwards, so binding does not write values back into the rows.
            If setMode Then
                AddHandler chkSel1.CheckedChanged, AddressOf setSelCheck
                AddHandler chkSel2.CheckedChanged, AddressOf setSelCheck
                AddHandler chkSel3.CheckedChanged, AddressOf setSelCheck
                AddHandler chkSel4.CheckedChanged, AddressOf setSelCheck
                AddHandler chkSel5.CheckedChanged, AddressOf setSelCheck
                AddHandler chkSel6.CheckedChanged, AddressOf setSelCheck
                AddHandler chkSel7.CheckedChanged, AddressOf setSelCheck
                AddHandler chkSel8.CheckedChanged, AddressOf setSelCheck
                AddHandler chkSel9.CheckedChanged, AddressOf setSelCheck
                AddHandler chkSel10.CheckedChanged, AddressOf setSelCheck
            Else
                RemoveHandler chkSel1.CheckedChanged, AddressOf setSelCheck
                RemoveHandler chkSel2.CheckedChanged, AddressOf setSelCheck
                RemoveHandler chkSel3.CheckedChanged, AddressOf setSelCheck
                RemoveHandler chkSel4.CheckedChanged, AddressOf setSelCheck
                RemoveHandler chkSel5.CheckedChanged, AddressOf setSelCheck
                RemoveHandler chkSel6.CheckedChanged, AddressOf setSelCheck
                RemoveHandler chkSel7.CheckedChanged, AddressOf setSelCheck
                RemoveHandler chkSel8.CheckedChanged, AddressOf setSelCheck
                RemoveHandler chkSel9.CheckedChanged, AddressOf setSelCheck
                RemoveHandler chkSel10.CheckedChanged, AddressOf setSelCheck
            End If

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' Stores the tick as the upper-case string "TRUE" or "FALSE", the same values the tick-all and
    ''' untick-all buttons write. Any exception here is reported in a message box.
    ''' </summary>
    Private Sub setSelCheck(ByVal sender As Object, ByVal e As EventArgs)

        Try

            ' DetailCtlFlg blocks re-entry while a tick is being stored.
            If Not DetailCtlFlg Then
                DetailCtlFlg = True
                Dim chk As CheckBox
                chk = CType(sender, CheckBox)

                ' Removing the Tag text from the control name must leave only the slot number,
                ' because CInt converts it; for example, a Tag of "chkSel" on chkSel3 leaves "3".
                Dim strNo As String = chk.Name.Replace(CStr(chk.Tag), "")
                ' The row index is (page − 1) × 10 + slot − 1; for example, page 2 and slot 3 give
                ' 10 + 3 − 1 = 12. Checked.ToString gives "True" or "False", which is upper-cased
                ' before storing.
                ListDataDataRowAry((((CDec(txtPageNow.ValueText) - 1) * 10) + CInt(strNo)) - 1).Item(CStr(scr.getExtraValue("CHECK_BOX_KEY"))) = CStr(chk.Checked.ToString.ToUpper)

                DetailCtlFlg = False
            End If

        Catch ex As Exception
            ' Clears the guard so that later ticks are not ignored after a failure.
            DetailCtlFlg = False
            MsgBox("画面の制御に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' TopDataRowNo is the array index of the first row on the page, (page − 1) × 10; StartFlg True
    ''' suppresses the empty-result message.
    ''' </summary>
    Private Sub setListShow(ByVal TopDataRowNo As Integer, _
    Optional ByVal StartFlg As Boolean = False)
        Try
            ' Tick-box handlers are off during binding, so values loaded from the rows are not
            ' stored again as user ticks.
            Call setCheckBoxHandle(False)
            scr.setGroupObjectDataBind(Me.grpList.Name, ListDataDataRowAry, TopDataRowNo)
            ' Passes the number of rows from the current page's first row onward; for example, 23
            ' rows on page 3 gives 23 − 20 = 3.
            scr.setGroupObjectVisibleFlase(Me.grpList.Name, (ListDataDataRowAry.Length - ((CDec(txtPageNow.ValueText) - 1) * 10)))
            If Not StartFlg Then
                If ListDataDataRowAry.Length = 0 Then
                    MsgBox("該当データがありません", MsgBoxStyle.Information, Me.Text)
                End If
            End If
            ' Runs after binding because it colours the boxes by the text just bound into them.
            Call Me.setColorStatus()
            Call setCheckBoxHandle(True)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Each of the ten D and E column boxes turns pink when its text is exactly "未" and gets the
    ''' system control colour otherwise, so colours from a previous page are always reset.
    ''' </summary>
    Private Sub setColorStatus()

        Try

            If Me.txtColD1.Text = "未" Then
                txtColD1.BackColor = Color.Pink
            Else
                txtColD1.BackColor = SystemColors.Control
            End If
            If Me.txtColD2.Text = "未" Then
                txtColD2.BackColor = Color.Pink
            Else
                txtColD2.BackColor = SystemColors.Control
            End If
            If Me.txtColD3.Text = "未" Then
                txtColD3.BackColor = Color.Pink
            Else
                txtColD3.BackColor = SystemColors.Control
            End If
            If Me.txtColD4.Text = "未" Then
                txtColD4.BackColor = Color.Pink
            Else
                txtColD4.BackColor = SystemColors.Control
            End If
            If Me.txtColD5.Text = "未" Then
                txtColD5.BackColor = Color.Pink
            Else
                txtColD5.BackColor = SystemColors.Control
            End If
            If Me.txtColD6.Text = "未" Then
                txtColD6.BackColor = Color.Pink
            Else
                txtColD6.BackColor = SystemColors.Control
            End If
            If Me.txtColD7.Text = "未" Then
                txtColD7.BackColor = Color.Pink
            Else
                txtColD7.BackColor = SystemColors.Control
            End If
            If Me.txtColD8.Text = "未" Then
                txtColD8.BackColor = Color.Pink
            Else
                txtColD8.BackColor = SystemColors.Control
            End If
            If Me.txtColD9.Text = "未" Then
                txtColD9.BackColor = Color.Pink
            Else
                txtColD9.BackColor = SystemColors.Control
            End If
            If Me.txtColD10.Text = "未" Then
                txtColD10.BackColor = Color.Pink
            Else
                txtColD10.BackColor = SystemColors.Control
            End If
            If Me.txtColE1.Text = "未" Then
                txtColE1.BackColor = Color.Pink
            Else
                txtColE1.BackColor = SystemColors.Control
            End If
            If Me.txtColE2.Text = "未" Then
                txtColE2.BackColor = Color.Pink
            Else
                txtColE2.BackColor = SystemColors.Control
            End If
            If Me.txtColE3.Text = "未" Then
                txtColE3.BackColor = Color.Pink
            Else
                txtColE3.BackColor = SystemColors.Control
            End If
            If Me.txtColE4.Text = "未" Then
                txtColE4.BackColor = Color.Pink
            Else
                txtColE4.BackColor = SystemColors.Control
            End If
            If Me.txtColE5.Text = "未" Then
                txtColE5.BackColor = Color.Pink
            Else
                txtColE5.BackColor = SystemColors.Control
            End If
            If Me.txtColE6.Text = "未" Then
                txtColE6.BackColor = Color.Pink
            Else
                txtColE6.BackColor = SystemColors.Control
            End If
            If Me.txtColE7.Text = "未" Then
                txtColE7.BackColor = Color.Pink
            Else
                txtColE7.BackColor = SystemColors.Control
            End If
            If Me.txtColE8.Text = "未" Then
                txtColE8.BackColor = Color.Pink
            Else
                txtColE8.BackColor = SystemColors.Control
            End If
            If Me.txtColE9.Text = "未" Then
                txtColE9.BackColor = Color.Pink
            Else
                txtColE9.BackColor = SystemColors.Control
            End If
            If Me.txtColE10.Text = "未" Then
                txtColE10.BackColor = Color.Pink
            Else
                txtColE10.BackColor = SystemColors.Control
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        ' Records the screen end in the process history; closing from the toolbar also passes
        ' through here.
        Call Info.setProcHistory(Me.Text, "画面終了", 0)
    End Sub

    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
    End Sub

#End Region

#End Region

#Region " ToolBar1 "
    ''' <summary>
    ''' Closing runs OnClosing, which writes the end-of-screen history entry.
    ''' </summary>
    Private Sub ctlToolBer_Exit_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer_Exit.ButtonClick
        Me.Close()
    End Sub
#End Region

#Region " 関数呼び出し部 "

#Region " Search "

    ''' <summary>
    ''' The order matters: load the rows, detach the filter handlers, refill the combos from the new
    ''' rows, reset paging to page 1, show the first page, then reattach the handlers.
    ''' </summary>
    Private Sub SearchButtonClick()

        Try

            Dim tHash As IT2EXHashTable = New IT2EXHashTable
            ' scr fills tHash from the list group's setup, and the result is kept in ListWHash.
            scr.setGroupDBData(Me.grpList.Name, tHash)
            ListWHash = tHash
            Me.setWhereAddComboHandle(False)
            Me.makeWhereAddCombo()
            Me.setPaging()
            Me.setListShow(0, True)
            Me.setWhereAddComboHandle(True)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try

    End Sub


    Private Sub makeWhereAddCombo()

        Try

            ' Reloads ListDataDataRowAry for the list group with no extra conditions; the filter
            ' combos are then filled from the values in these rows.
            scr.getGroupDBDataRowArray(ListDataDataRowAry, grpList.Name)

            scr.setComboBoxItemFromDataRowGroup(GrpWhereAdd.Name, ListDataDataRowAry)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

        End Try

    End Sub

    Private Sub WhereAddComboChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' Focus moves to the filter group before the reload.
        GrpWhereAdd.Focus()

        Try

            Dim tHash As IT2EXHashTable
            ' Builds the where conditions from the four combos; when cboWhere1 has text, that text
            ' is added, or overwritten if the key already exists, under the column key named by
            ' the RECV_DATE_DB_COLMN extra value.
            tHash = scr.getComboSQLWhere(GrpWhereAdd.Name)
            If Me.cboWhere1.Text <> String.Empty Then
                If tHash.Contains(scr.getExtraValue("RECV_DATE_DB_COLMN")) Then
                    tHash.Item(scr.getExtraValue("RECV_DATE_DB_COLMN")) = Me.cboWhere1.Text
                Else
                    tHash.Add(scr.getExtraValue("RECV_DATE_DB_COLMN"), Me.cboWhere1.Text)
                End If
            End If
            ' The filtered reload replaces ListDataDataRowAry, so paging is reset to page 1 and
            ' the first page is shown with the "no data" message when it is empty.
            scr.getGroupDBDataRowArray(ListDataDataRowAry, grpList.Name, tHash)
            Call Me.setPaging()
            Call setListShow(0)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

        End Try

    End Sub

    Private Sub gotoDetailsForm(ByVal strDetailKeyNo As String)

        Try

            ' Only shows a message that includes strDetailKeyNo; no other form is opened.
            MsgBox("明細画面への遷移は画面ごとによりことなるので、gotoDetailsForm関数をオーバーライドしてください。検索キーは:" & strDetailKeyNo)

        Catch ex As Exception

            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

        End Try

    End Sub


#End Region

#Region " paging "

    Private Sub setPaging()

        Try

            ' Paging controls appear only above ten rows. The page count is the row count divided
            ' by 10 (VB's / gives a fraction here) passed to RoundUp with 0 digits; for example,
            ' 23 rows pass 2.3.
            If ListDataDataRowAry.Length > 10 Then
                Dim tMath As ClsFuncMathematics = New ClsFuncMathematics
                Me.txtPageMax.ValueText = tMath.RoundUp(CDec(ListDataDataRowAry.Length / 10), 0)
                ' A new result always starts on page 1, so the back arrow starts hidden and the
                ' next arrow visible.
                Me.txtPageNow.ValueText = 1
                Me.txtPageMax.Visible = True
                Me.txtPageNow.Visible = True
                Me.lblPaging.Visible = True
                Me.picBefore.Visible = False
                Me.picNext.Visible = True
            Else
                ' With ten rows or fewer, everything fits on page 1, so all paging controls are
                ' hidden; txtPageMax keeps its old value.
                Me.txtPageNow.ValueText = 1
                Me.txtPageMax.Visible = False
                Me.txtPageNow.Visible = False
                Me.lblPaging.Visible = False
                Me.picBefore.Visible = False
                Me.picNext.Visible = False
            End If

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

        End Try

    End Sub

    Private Sub picBefore_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picBefore.Click

        Try

            ' The page number in ValueText is converted for the arithmetic; on reaching page 1 the
            ' back arrow is hidden and the next arrow is shown again.
            Me.txtPageNow.ValueText -= 1

            If Me.txtPageNow.ValueText <= 1 Then
                Me.picBefore.Visible = False
                Me.picNext.Visible = True
            Else
                Me.picNext.Visible = True
                Me.picBefore.Visible = True
            End If

            ' Shows the page starting at index (page − 1) × 10; for example, page 2 starts at row
            ' 10.
            Call Me.setListShow(CInt((CDec(Me.txtPageNow.ValueText) - 1) * 10))

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

        End Try

    End Sub
    Private Sub picNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picNext.Click

        Try

            Me.txtPageNow.ValueText += 1

            ' On reaching the last page, the next arrow is hidden; the back arrow is always shown
            ' after moving forward.
            If Me.txtPageNow.ValueText >= Me.txtPageMax.ValueText Then
                Me.picNext.Visible = False
                Me.picBefore.Visible = True
            Else
                Me.picNext.Visible = True
                Me.picBefore.Visible = True
            End If

            Call Me.setListShow(CInt((CDec(Me.txtPageNow.ValueText) - 1) * 10))

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

        End Try

    End Sub

#End Region


#Region " チェックボタン選択 "
    Private Sub ToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick

        Try

            ' Button index 0 ticks every row and index 1 unticks every row; any other button does
            ' nothing.
            Select Case ToolBar2.Buttons.IndexOf(e.Button)
                Case 0
                    setAllCheckButton()
                Case 1
                    setAllnotCheckButton()
            End Select

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

        End Try

    End Sub
    Private Sub setAllCheckButton()

        Try
            Dim i As Integer = 0

            ' Marks every row in the result, not just the ten on screen, then redisplays the
            ' current page so the tick boxes show the new values.
            For i = 0 To ListDataDataRowAry.Length - 1
                ListDataDataRowAry(i).Item(scr.getExtraValue("CHECK_BOX_KEY")) = "TRUE"
            Next
            Call Me.setListShow((CInt(Me.txtPageNow.ValueText) - 1) * 10)
        Catch ex As Exception
            ' Rethrown to ToolBar2_ButtonClick, which shows the error message.
            Throw ex
        End Try
    End Sub

    Private Sub setAllnotCheckButton()

        Try
            Dim i As Integer = 0

            ' Same as the tick-all loop, but it writes "FALSE" to every row.
            For i = 0 To ListDataDataRowAry.Length - 1
                ListDataDataRowAry(i).Item(scr.getExtraValue("CHECK_BOX_KEY")) = "FALSE"
            Next
            Call Me.setListShow((CInt(Me.txtPageNow.ValueText) - 1) * 10)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region " ToolBar1 "
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick

        Try

            ' Button index 0 prints and index 1 previews; errors rethrown from either are shown
            ' here.
            Select Case ToolBar1.Buttons.IndexOf(e.Button)
                Case 0
                    print()
                Case 1
                    preview()
            End Select

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

        End Try

    End Sub
#End Region

#Region " 印刷 "

    ''' <summary>
    '''  印刷を行います
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub print()

        ' Builds the output dataset, loads it into the report REPORT_ID, runs prtOut, and on a
        ' completed print updates the print date and searches again.
        Dim ds As DataSet
        Try
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' データセット生成処理
            If makeOutDataSet(ds) = False Then
                ' Reached when makeOutDataSet returns False; nothing is sent to prtOut, and
                ' Finally still restores the cursor.
                MsgBox("対象が選択されていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            ' When the dataset cannot be loaded into the report, prtOut's ERR_MSG becomes the
            ' exception that the toolbar handler shows.
            prtOut.initPrint(REPORT_ID)
            If prtOut.setXsdDsFromSimgleDs(ds) = False Then
                Throw New Exception(prtOut.ERR_MSG)
            End If

            ' プレビュー
            prtOut.startPrintOut(True, False)

            ' Only when prtOut reports a print is the date column named by the UPDATE_PRINT extra
            ' value updated. The search that follows reloads the rows, resets paging to page 1 and
            ' refills the filter combos.
            If prtOut.blnPrintOutFlg Then
                '印刷日付更新
                UpdateDate(scr.getExtraValue("UPDATE_PRINT"))

                '再検索
                Call Me.SearchButtonClick()
            End If

        Catch ex As Exception
            Throw ex
        Finally
            ' Restores the cursor on every exit path, including the early Exit Sub and rethrown
            ' errors.
            Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    ''' <summary>
    '''  プレビューを行います
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub preview()

        ' Runs the same steps as print(), with the same startPrintOut arguments.
        Dim ds As DataSet
        Try
            Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' データセット生成処理
            If makeOutDataSet(ds) = False Then
                MsgBox("対象が選択されていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            prtOut.initPrint(REPORT_ID)
            If prtOut.setXsdDsFromSimgleDs(ds) = False Then
                Throw New Exception(prtOut.ERR_MSG)
            End If

            ' プレビュー
            prtOut.startPrintOut(True, False)
            ' As in print(), the date update and new search happen only when prtOut reports that
            ' printing took place.
            If prtOut.blnPrintOutFlg Then
                '印刷日付更新
                UpdateDate(scr.getExtraValue("UPDATE_PRINT"))

                '再検索
                Call Me.SearchButtonClick()
            End If

        Catch ex As Exception
            Throw ex
        Finally
            ' The cursor is restored even when an error is rethrown to ToolBar1_ButtonClick.
            Cursor = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

#End Region

#End Region

End Class
