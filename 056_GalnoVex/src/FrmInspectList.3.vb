' Builds and runs an inspection list screen in which a screen-control object (scr), configured
' from a per-chain XML file, loads the rows, fills four filter combos and binds 15 rows per page
' into the list group. OnLoad runs MakeInitDisplay, which sets up scr, fills the filter combos and
' calls ShowList. ShowList loads the data into ListDataDataRowAry, builds the combo items, resets
' paging and binds the first page. The fields scr, ListDataDataRowAry, txtPageNow and blnNoMsg are
' shared by every step. Changing any filter combo queries the rows again and returns to page 1,
' and each row button opens the detail dialog for its row.
Imports IT2ShareInfo
Imports GarleDex
Imports WeldeVio

Partial Public Class FrmInspectList
    Inherits Form

#Region "OnLoad"
    ''' <summary>
    ''' All screen setup is driven from the load event, so the controls are mapped and filled before
    ''' the form is first shown.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

        Call MakeInitDisplay()
    End Sub

#End Region

#Region "初期画面制御"
    ''' <summary>
    ''' 初期画面制御
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MakeInitDisplay()

        ' The order matters: scr must exist and be initialised from the XML before any group,
        ' combo or list call below uses it.
        Try
            'コントロール初期化
            scr = New clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)

            'データフィールドセット
            scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))

            'タイトル設定
            Me.Text = scr.getMyTitle

            ' DISPLAY_NAME keeps the title from the XML, which is also used as the caption of
            ' every message box.
            DISPLAY_NAME = Me.Text

            '不要なタグ(GroupBox)をマップしない
            Dim grp As GroupBox
            ' Each group box is passed through a local variable and assigned back, so whatever the
            ' call leaves in the variable replaces the form's field; the filter group is passed
            ' False and the list group True.
            grp = Me.grpWhereAdd
            scr.setGroupBoxAllObjectProperty(grp, False)
            Me.grpWhereAdd = grp

            Dim grp2 As GroupBox
            grp2 = grpList
            scr.setGroupBoxAllObjectProperty(grp2, True)
            grpList = grp2

            '無いときにMsg表示するかのフラグ
            blnNoMsg = False

            '条件にワークグループをセット
            Call setComboWhereGroup()
            ' setComboWhereGroup disposes the form when it fails, so setup must stop here rather
            ' than touch a disposed form.
            If Me.IsDisposed Then Exit Sub

            '一覧初期表示可
            Call setListEnabled(True)

            '初期履歴更新
            Info.setProcHistory(Me.Text, "検品画面一覧開始", 0)

            'ハンドルセット
            Call setDeitalShowButtonHandle(True)

            '一覧表示
            Call ShowList()
        Catch ex As Exception
            ' Any failure during setup closes the screen, because the list cannot work with a
            ' partly built controller.
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

            '強制終了させる
            Me.Dispose()
        End Try

    End Sub
#End Region

#Region "条件にワークグループをセット"
    ''' <summary>
    ''' 条件にワークグループをセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setComboWhereGroup()
        Try
            ' Only cboWhere1 to cboWhere4 are set up here; cboWhere5 feeds the status condition
            ' that WhereAddComboChanged handles by hand.
            scr.setComboSQLWhereGroup(Me.grpWhereAdd.Name, Me.cboWhere1)
            scr.setComboSQLWhereGroup(Me.grpWhereAdd.Name, Me.cboWhere2)
            scr.setComboSQLWhereGroup(Me.grpWhereAdd.Name, Me.cboWhere3)
            scr.setComboSQLWhereGroup(Me.grpWhereAdd.Name, Me.cboWhere4)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            '強制終了
            Me.Dispose()
        End Try
    End Sub
#End Region

#Region "一覧表示"
    ''' <summary>
    ''' 一覧表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowList()

        Try
            ' Loads the list with an empty condition table, so the first load has no filter, and
            ' keeps that table in ListWHash.
            Dim ListWkey As New IT2EXHashTable
            '一覧にデータを設定する
            scr.setGroupDBData(Me.grpList.Name, ListWkey)

            ListWHash = ListWkey

            'With条件のチェックボックスのCHANGEハンドル一時解除
            Call setWhereAddComboHandle(False)

            'コンボボックス作成
            Call makeWhereAddCombo()

            '条件のソート
            CboSort()

            'ページング情報制御
            Call setPaging()

            '一覧の表示
            Call setListShow(0)

            'With条件のチェックボックスCHANGEハンドルセット
            Call setWhereAddComboHandle(True)

            '一覧制御　選択されていてもスクロール操作・変更可
            Call setListEnabled(True)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            ' As in MakeInitDisplay, a failed first load disposes the form.
            Me.Dispose()
        End Try

    End Sub

#End Region

#Region "With条件　コンボボックス作成"
    ''' <summary>
    ''' With条件　コンボボックス作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub makeWhereAddCombo()

        Try
            ' Fills ListDataDataRowAry from the list group's data; later paging and row lookups
            ' all index into this array.
            scr.getGroupDBDataRowArray(ListDataDataRowAry, Me.grpList.Name)

            ' The filter combo items are built from the rows just loaded, so the choices match the
            ' data on screen; a failure here shows a message but keeps the form open.
            scr.setComboBoxItemFromDataRowGroup(Me.grpWhereAdd.Name, ListDataDataRowAry)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

        End Try

    End Sub
#End Region

#Region " ソート"
    ''' <summary>ソート</summary>
    ''' <remarks></remarks>
    Private Sub CboSort()

        ' cboWhere1 and cboWhere4 are sorted with argument 1, cboWhere2 and cboWhere3 with 0;
        ' cboWhere5 is not re-sorted.
        Me.cboWhere1.MySorted(1)
        Me.cboWhere2.MySorted(0)
        Me.cboWhere3.MySorted(0)
        Me.cboWhere4.MySorted(1)

    End Sub
#End Region

#Region "一覧の表示"
    ''' <summary>
    ''' 一覧の表示
    ''' </summary>
    ''' <param name="TopDataRowNo">表示するTOP行(0-)</param>
    ''' <remarks></remarks>
    Private Sub setListShow(ByVal TopDataRowNo As Integer)

        Try
            ' TopDataRowNo is the zero-based index of the first row to bind, always (page - 1) *
            ' 15 from the callers, e.g. page 3 gives 30.
            scr.setGroupObjectDataBind(grpList.Name, ListDataDataRowAry, TopDataRowNo)

            '色設定
            Call setChangeTextColor()

            ' Passes the number of rows from the current page onward, e.g. 37 rows on page 3 gives
            ' 37 - 30 = 7, and on page 1 gives 37.
            scr.setGroupObjectVisibleFlase(Me.grpList.Name, ListDataDataRowAry.Length - ((txtPageNow.ValueText - 1) * 15))

            'Where条件にて一件もヒットしないとき
            If blnNoMsg = True AndAlso ListDataDataRowAry.Length = 0 Then
                'メッセージ表示
                MsgBox("該当データがありません", MsgBoxStyle.Information, Me.Text)
            End If

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub
#End Region

#Region "色制御"
    ''' <summary>色制御</summary>
    ''' <remarks></remarks>
    Private Sub setChangeTextColor()

        Dim colname As String
        Dim obj As Object
        ' Walks the 15 header text boxes txtColH1 to txtColH15, one per visible row slot.
        For i As Integer = 1 To 15
            colname = "txtColH" & i
            ' The control is fetched by name and used late-bound, so .text, BackColor and
            ' ForeColor are resolved at run time.
            obj = scr.getGroupObject(grpList.Name, colname)

            ' Rows whose text is "不一致あり" are shown in red and all others in black, on the same
            ' system Control background.
            If obj.text = "不一致あり" Then
                obj.BackColor = System.Drawing.SystemColors.Control
                obj.ForeColor = Color.Red
            Else
                obj.BackColor = System.Drawing.SystemColors.Control
                obj.ForeColor = Color.Black
            End If
            obj = Nothing
        Next
    End Sub
#End Region

#Region "一覧制御設定"
    ''' <summary>
    ''' 一覧制御設定
    ''' </summary>
    ''' <param name="EnabledFlg">True=EnabledTrue  False=Enabledfalse</param>
    ''' <remarks></remarks>
    Private Sub setListEnabled(ByVal EnabledFlg As Boolean)
        ' The filter group and the list group are always enabled or disabled together.
        Me.grpWhereAdd.Enabled = EnabledFlg
        Me.grpList.Enabled = EnabledFlg

    End Sub
#End Region

#Region "With条件のチェックボックスハンドル設定"
    ''' <summary>
    ''' With条件のチェックボックスハンドル設定
    ''' </summary>
    ''' <param name="setMode">True=ハンドルセット False=ハンドル解除</param>
    ''' <remarks></remarks>
    Private Sub setWhereAddComboHandle(ByVal setMode As Boolean)

        Try
            ' The same single handler serves all five filter combos, so any of them triggers a
            ' requery.
            If setMode = True Then
                AddHandler cboWhere1.SelectedIndexChanged, AddressOf WhereAddComboChanged
                AddHandler cboWhere2.SelectedIndexChanged, AddressOf WhereAddComboChanged
                AddHandler cboWhere3.SelectedIndexChanged, AddressOf WhereAddComboChanged
                AddHandler cboWhere4.SelectedIndexChanged, AddressOf WhereAddComboChanged
                AddHandler cboWhere5.SelectedIndexChanged, AddressOf WhereAddComboChanged
            Else
                RemoveHandler cboWhere1.SelectedIndexChanged, AddressOf WhereAddComboChanged
                RemoveHandler cboWhere2.SelectedIndexChanged, AddressOf WhereAddComboChanged
                RemoveHandler cboWhere3.SelectedIndexChanged, AddressOf WhereAddComboChanged
                RemoveHandler cboWhere4.SelectedIndexChanged, AddressOf WhereAddComboChanged
                RemoveHandler cboWhere5.SelectedIndexChanged, AddressOf WhereAddComboChanged
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
#End Region

#Region "詳細表示ボタンハンドル設定"
    ''' <summary>
    ''' 詳細表示ボタンハンドル設定
    ''' </summary>
    ''' <param name="setMode">True=ハンドルセット False=ハンドル解除</param>
    ''' <remarks></remarks>
    Private Sub setDeitalShowButtonHandle(ByVal setMode As Boolean)

        Try
            ' All 15 row buttons share btnColA_Click, which works out the row from the button
            ' name.
            If setMode = True Then
                AddHandler Me.btnColA1.Click, AddressOf btnColA_Click
                AddHandler Me.btnColA2.Click, AddressOf btnColA_Click
                AddHandler Me.btnColA3.Click, AddressOf btnColA_Click
                AddHandler Me.btnColA4.Click, AddressOf btnColA_Click
                AddHandler Me.btnColA5.Click, AddressOf btnColA_Click
                AddHandler Me.btnColA6.Click, AddressOf btnColA_Click
                AddHandler Me.btnColA7.Click, AddressOf btnColA_Click
                AddHandler Me.btnColA8.Click, AddressOf btnColA_Click
                AddHandler Me.btnColA9.Click, AddressOf btnColA_Click
                AddHandler Me.btnColA10.Click, AddressOf btnColA_Click
                AddHandler Me.btnColA11.Click, AddressOf btnColA_Click
                AddHandler Me.btnColA12.Click, AddressOf btnColA_Click
                AddHandler Me.btnColA13.Click, AddressOf btnColA_Click
                AddHandler Me.btnColA14.Click, AddressOf btnColA_Click
                AddHandler Me.btnColA15.Click, AddressOf btnColA_Click
            Else
                RemoveHandler Me.btnColA1.Click, AddressOf btnColA_Click
                RemoveHandler Me.btnColA2.Click, AddressOf btnColA_Click
                RemoveHandler Me.btnColA3.Click, AddressOf btnColA_Click
                RemoveHandler Me.btnColA4.Click, AddressOf btnColA_Click
                RemoveHandler Me.btnColA5.Click, AddressOf btnColA_Click
                RemoveHandler Me.btnColA6.Click, AddressOf btnColA_Click
                RemoveHandler Me.btnColA7.Click, AddressOf btnColA_Click
                RemoveHandler Me.btnColA8.Click, AddressOf btnColA_Click
                RemoveHandler Me.btnColA9.Click, AddressOf btnColA_Click
                RemoveHandler Me.btnColA10.Click, AddressOf btnColA_Click
                RemoveHandler Me.btnColA11.Click, AddressOf btnColA_Click
                RemoveHandler Me.btnColA12.Click, AddressOf btnColA_Click
                RemoveHandler Me.btnColA13.Click, AddressOf btnColA_Click
                RemoveHandler Me.btnColA14.Click, AddressOf btnColA_Click
                RemoveHandler Me.btnColA15.Click, AddressOf btnColA_Click
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

#End Region

#Region "ページング情報制御"
    ''' <summary>
    ''' ページング情報制御
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setPaging()

        Try
            ' Paging controls appear only when there are more than 15 rows; exactly 15 rows, or
            ' none, is treated as a single page and the controls are hidden.
            If 15 < ListDataDataRowAry.Length Then
                Dim RoundUp As New ClsFuncMathematics

                ' The page count comes from RoundUp applied to Length / 15 with 0 digits, e.g. 37
                ' rows passes 2.466....
                txtPageMax.ValueText = RoundUp.RoundUp(ListDataDataRowAry.Length / 15, 0)

                ' Paging always restarts on page 1 with the previous arrow hidden, so callers must
                ' bind from offset 0 afterwards.
                txtPageNow.ValueText = 1
                txtPageMax.Visible = True
                txtPageNow.Visible = True
                lblPaging.Visible = True
                picBefore.Visible = False
                picNext.Visible = True
            Else
                txtPageNow.ValueText = 1
                txtPageMax.Visible = False
                txtPageNow.Visible = False
                lblPaging.Visible = False
                picBefore.Visible = False
                picNext.Visible = False
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try


    End Sub
#End Region

#Region "前ページボタンクリックイベント"

    Private Sub picBefore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBefore.Click

        Try
            ' Moves back one page, then hides the previous arrow once page 1 is reached; the next
            ' arrow is always shown after moving back.
            txtPageNow.ValueText -= 1

            If txtPageNow.ValueText <= 1 Then
                picBefore.Visible = False
                picNext.Visible = True
            Else
                picNext.Visible = True
                picBefore.Visible = True
            End If
            ' Binds from the new page's first row, e.g. going from page 3 to page 2 binds from
            ' offset 15.
            Call setListShow(CInt((txtPageNow.ValueText - 1) * 15))
        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub
#End Region

#Region "次ページボタンクリックイベント"
    Private Sub picNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picNext.Click

        Try
            'ページのインクリメント
            txtPageNow.ValueText += 1

            '最終ページの時にボタン無効にする
            If txtPageNow.ValueText >= txtPageMax.ValueText Then
                picNext.Visible = False
                picBefore.Visible = True
            Else
                picNext.Visible = True
                picBefore.Visible = True
            End If
            'Listの表示
            Call setListShow(CInt((txtPageNow.ValueText - 1) * 15))
        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub
#End Region

#Region "With条件チェックボックスのイベント"
    ''' <summary>
    ''' With条件チェックボックスのイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub WhereAddComboChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        'フォーカスを与える
        Me.grpWhereAdd.Focus()

        Try
            Dim WHash As IT2EXHashTable

            ' From here on an empty result shows the "no data" message.
            blnNoMsg = True

            ' The condition table is rebuilt from the current combo selections each time, so
            ' earlier filters do not pile up.
            WHash = scr.getComboSQLWhere(Me.grpWhereAdd.Name)

            ' A blank cboWhere5 drops the CKIS_STATUS condition; any other selection adds it with
            ' the selected item.
            If Me.cboWhere5.SelectedItem = "" Then
                WHash.Remove("CKIS_STATUS")
            Else
                WHash.Add("CKIS_STATUS", Me.cboWhere5.SelectedItem)
            End If

            ' The filtered query replaces ListDataDataRowAry, and setPaging then resets to page 1
            ' so the offset-0 bind below matches.
            scr.getGroupDBDataRowArray(ListDataDataRowAry, Me.grpList.Name, WHash)

            'ページング情報制御
            Call setPaging()

            Call setListShow(0)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

        End Try

    End Sub
#End Region

#Region "明細表示ボタンクリック"
    ''' <summary>
    ''' 明細表示ボタンクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnColA_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try
            ' Buttons with blank text belong to empty row slots and are ignored.
            If Not sender.text.trim = Nothing Then
                Dim btn As Button
                Dim colno As String
                Dim RowNo As Integer

                btn = CType(sender, Button)

                ' The row number comes from the button name with the Tag text removed; if the Tag
                ' holds "btnColA", then "btnColA7" gives "7".
                colno = btn.Name.Replace(CType(btn.Tag, String), "")

                ' Converts the one-based slot to a zero-based index and adds the page offset, e.g.
                ' slot 7 on page 2 gives 6 + 15 = 21.
                RowNo = Int32.Parse(colno) - 1
                RowNo += (txtPageNow.ValueText - 1) * 15

                Call gotoDetailsForm(ListDataDataRowAry(RowNo))
            End If

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

        End Try

    End Sub

#End Region

#Region "明細表示へ"
    ''' <summary>
    ''' 明細表示へ
    ''' </summary>
    ''' <param name="drDetails">選択した行のデータロウ</param>
    ''' <remarks></remarks>
    Private Sub gotoDetailsForm(ByVal drDetails As DataRow)

        '2重Enter対応
        If bCorrectFlg = True Then
            ' The flag is cleared while the dialog is open, so a second Enter or click cannot open
            ' another detail form; it is only acted on when it is True.
            bCorrectFlg = False

            Try
                Dim DetailsForm As FrmInspectDetails
                DetailsForm = New FrmInspectDetails(Me.Info, drDetails)

                ' The dialog is modal, so the list waits here until it closes, and it is disposed
                ' right after.
                DetailsForm.ShowDialog()
                DetailsForm.Dispose()

            Catch ex As Exception
                MsgBox("明細画面遷移エラー" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            End Try

            ' The flag is restored after the Try, so a failure opening the dialog does not leave
            ' the buttons blocked.
            bCorrectFlg = True
        End If
    End Sub

#End Region

#Region "終了"
    ''' <summary>
    ''' "終了"
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ctlToolBer_Exit_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer_Exit.ButtonClick

        '終了
        Me.Close()

    End Sub

#End Region

#Region "OnClosingイベント"
    ''' <summary>
    ''' OnClosing
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        '画面制御のコントロールのイベント解除
        Me.cboWhere1.setLeaveEvent(False)
        ' Each filter combo's leave handling is turned off before the form closes, all five
        ' including cboWhere5.
        Me.cboWhere2.setLeaveEvent(False)
        Me.cboWhere3.setLeaveEvent(False)
        Me.cboWhere4.setLeaveEvent(False)
        Me.cboWhere5.setLeaveEvent(False)

        '終了履歴追加
        Info.setProcHistory(Me.Text, "検品受領一覧画面終了", 0)

    End Sub

#End Region

#Region "OnClosed　終了時"
    ''' <summary>
    ''' OnClosed
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

    End Sub
#End Region

End Class
