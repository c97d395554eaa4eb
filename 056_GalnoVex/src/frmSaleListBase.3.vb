' Builds a paged list screen: it loads rows into ListDataDataRowAry, shows ten at a time in the
' grpList controls, narrows them through four search combo boxes, and prints or previews the rows
' whose check boxes are ticked. MakeInitDisplay is the only code here that assigns scr, the
' screen-control object every other method relies on, so it has to run before anything else.
' SearchButtonClick reloads all rows, and WhereAddComboChanged reloads them with the combo
' conditions; both reset paging to page 1 and redraw through setListShow. The current page number
' in txtPageNow and the shared row array together decide which rows are bound. Event handlers are
' detached while controls are rewritten by code, so that filling values does not trigger filtering
' or check-box write-back.
Imports WeldeVio.IT2EXCcmbBox
Imports IT2ShareInfo.clsInfo
Partial Public Class frmSaleListBase
    Inherits System.Windows.Forms.Form

#Region " OnLoad"
    '*******************************************************************************************
    '*      名称     :OnLoad
    '*      機能     :画面初期表示
    '*      返り値   :該当なし
    '*      機能説明 :該当なし
    '*      備考     :該当なし
    '*******************************************************************************************
    Overrides Protected Sub OnLoad(ByVal e As System.EventArgs)
        ' Only forwards to the base form; the screen is built by MakeInitDisplay, which this
        ' override does not call.
        MyBase.OnLoad(e)
    End Sub
#End Region

#Region "MakeInitDisplay"
    '*******************************************************************************************
    '*      名称     :MakeInitDisplay
    '*      機能     :表示初期処理
    '*      返り値   :該当なし
    '*      機能説明 :該当なし
    '*      備考     :該当なし
    '*******************************************************************************************
    Overridable Sub MakeInitDisplay()
        ' The order matters: scr must exist before the layout file is read, and the layout must be
        ' loaded before the group boxes are initialised. The layout path is DISPLAY_ID plus ".xml"
        ' under the chain XML directory, so a DISPLAY_ID of "A01" reads "A01.xml" there. grpList
        ' is initialised with True and the search and file-output groups with False.
        Try
            '画面制御クラスをインスタンス
            scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            '画面情報の取り込み
            scr.initScreen(IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
            'タイトル
            Me.Text = scr.getMyTitle

            '検索用グループボックスのすべてのコントロールのプロパティを初期化
            scr.setGroupBoxAllObjectProperty(Me.GrpWhereAdd, False)
            '明細グループボックスのすべてのコントロールのプロパティを初期化
            scr.setGroupBoxAllObjectProperty(Me.grpList, True)
            'ファイル出力用グループボックスのすべてのコントロールのプロパティを初期化
            scr.setGroupBoxAllObjectProperty(Me.grpFileOut, False)

            '各種単一コントロールの動的プロパティ設定
            Call setSingleObjectProperty()

            '検索条件コンボボックス
            setComboWhereGroup()
            ' setComboWhereGroup catches its own errors and disposes the form instead of throwing,
            ' so this check is the only way to stop searching and path loading on a form that has
            ' already been torn down.
            If Me.IsDisposed Then Exit Sub

            'リスト取得及び表示
            SearchButtonClick()

            'ファイルバス
            txtFilePath.Text = getFilePathRec()
            ' The start of the screen is written to the process history only after every setup
            ' step has succeeded.
            Info.setProcHistory(Me.Text, "画面開始", 0)
        Catch ex As Exception
            ' Any setup failure reports the message and stack trace, then disposes the form so
            ' that a half-built screen does not stay open.
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub
#End Region

#Region "setSingleObjectProperty"
    '*******************************************************************************************
    '*      名称     :setSingleObjectProperty
    '*      機能     :単一オブジェクトプロパティ設定
    '*      返り値   :該当なし
    '*      機能説明 :該当なし
    '*      備考     :該当なし
    '*******************************************************************************************
    Overridable Sub setSingleObjectProperty()
    End Sub
#End Region

#Region "setComboWhereGroup"
    '*******************************************************************************************
    '*      名称     :setComboWhereGroup
    '*      機能     :検索条件コンボボックス設定
    '*      返り値   :該当なし
    '*      機能説明 :該当なし
    '*      備考     :該当なし
    '*******************************************************************************************
    Overridable Sub setComboWhereGroup()
        ' Fills each of the four search combos for the GrpWhereAdd group. A failure disposes the
        ' form, and MakeInitDisplay detects this through IsDisposed.
        Try
            '検索条件コンボボックス設定
            scr.setComboSQLWhereGroup(Me.GrpWhereAdd.Name, Me.cboWhere1)
            scr.setComboSQLWhereGroup(Me.GrpWhereAdd.Name, Me.cboWhere2)
            scr.setComboSQLWhereGroup(Me.GrpWhereAdd.Name, Me.cboWhere3)
            scr.setComboSQLWhereGroup(Me.GrpWhereAdd.Name, Me.cboWhere4)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub
#End Region

#Region "setWhereAddComboHandle"
    '*******************************************************************************************
    '*      名称     :setWhereAddComboHandle
    '*      機能     :検索条件コントロールハンドラ設定、解除
    '*      返り値   :該当なし
    '*      機能説明 :該当なし
    '*      備考     :該当なし
    '*******************************************************************************************
    Overridable Sub setWhereAddComboHandle(ByVal setMode As Boolean)
        ' True attaches WhereAddComboChanged to all four combos and False detaches it. Callers
        ' detach before combo items are rebuilt and reattach afterwards, so that filling the items
        ' does not start a filtered reload halfway through. In VB, AddHandler adds a second
        ' delegate each time it is called, so two True calls without a False in between would run
        ' the filter twice per change.
        Try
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
#End Region

#Region "setCheckBoxHandle"
    '*******************************************************************************************
    '*      名称     :setCheckBoxHandle
    '*      機能     :検索条件コントロールハンドラ設定、解除
    '*      返り値   :該当なし
    '*      機能説明 :該当なし
    '*      備考     :該当なし
    '*******************************************************************************************
    Overridable Sub setCheckBoxHandle(ByVal setMode As Boolean)
        ' Same attach and detach pattern for the ten row check boxes, one per visible row.
        ' setListShow detaches them while binding, so values loaded into the boxes are not written
        ' back into the row array as if the user had clicked them.
        Try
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
#End Region

#Region "setSelCheck"
    '*******************************************************************************************
    '*      名称     :setSelCheck
    '*      機能     :明細選択チェックボックスUPデート処理
    '*      返り値   :該当なし
    '*      機能説明 :該当なし
    '*      備考     :該当なし
    '*******************************************************************************************
    Overridable Sub setSelCheck(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Copies a row check box's state into its row in ListDataDataRowAry, so the tick survives
        ' page changes and is seen by the select-all, clear-all and output code.
        Dim selObj As CheckBox      '処理オブジェクト
        Dim strNo As String         '番号
        Try
            ' DetailCtlFlg blocks re-entry while a write is in progress, so a change raised during
            ' the update does not write again.
            If Not DetailCtlFlg Then
                DetailCtlFlg = True
                selObj = sender
                ' The row number is the control name with its Tag text removed; a box named
                ' "chkSel3" with Tag "chkSel" gives "3". The array index is (page - 1) * 10 +
                ' number - 1, so box 3 on page 2 writes to index 12. The value is stored as the
                ' string "TRUE" or "FALSE", the same form that setAllCheckButton and
                ' setAllnotCheckButton write.
                strNo = selObj.Name.Replace(selObj.Tag, "")
                '総入力データに反映()
                ListDataDataRowAry(CInt((txtPageNow.ValueText - 1) * 10 + CInt(strNo) - 1)) _
                                    (scr.getExtraValue("CHECK_BOX_KEY")) = selObj.Checked.ToString.ToUpper
                ' The flag is cleared on success here and also in the Catch block, so a failed
                ' write does not block every later click.
                DetailCtlFlg = False
            End If
        Catch ex As Exception
            ' Cleared before the message box so the guard is released even when the row write
            ' fails.
            DetailCtlFlg = False
            MsgBox("画面の制御に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
#End Region

#Region "setListShow"
    '*******************************************************************************************
    '*      名称     :setListShow
    '*      機能     :検索処理
    '*      返り値   :該当なし
    '*      機能説明 :該当なし
    '*      備考     :該当なし
    '*******************************************************************************************
    Overridable Sub setListShow(ByVal TopDataRowNo As Integer, Optional ByVal StartFlg As Boolean = False)
        ' Shows one page of the list. TopDataRowNo is the array index of the first row of the
        ' page, and StartFlg suppresses the no-data message.
        Try
            '********************明細表示処理******************************************************
            setCheckBoxHandle(False)
            ' Binding starts at TopDataRowNo, but the count of rows left to show is computed from
            ' txtPageNow, so callers must update the page number before calling. With 23 rows on
            ' page 3, 23 - 20 = 3 rows stay visible and the rest of the ten slots are hidden.
            scr.setGroupObjectDataBind(grpList.Name, ListDataDataRowAry, TopDataRowNo)

            '不要行目の非表示
            scr.setGroupObjectVisibleFlase(grpList.Name, CInt(ListDataDataRowAry.Length _
                                                            - (((txtPageNow.ValueText - 1) * 10))))

            ' The no-data message appears only for user-driven redraws such as filtering, paging
            ' and select-all. The initial search passes StartFlg True, so an empty startup list
            ' shows no message.
            If (Not StartFlg) AndAlso ListDataDataRowAry.Length = 0 Then
                MsgBox("該当データがありません", MsgBoxStyle.Information, Me.Text)
            End If
            '色づけ処理
            Call setColorStatus()
            ' Check-box handlers are reattached only after binding and colouring are finished, so
            ' neither step writes back into the row array.
            setCheckBoxHandle(True)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
#End Region

#Region "setColorStatus"
    '*******************************************************************************************
    '*      名称     :setColorStatus
    '*      機能     :状態によって背景色を変更する
    '*      返り値   :該当なし
    '*      機能説明 :該当なし
    '*      備考     :該当なし
    '*******************************************************************************************
    Overridable Sub setColorStatus()
        ' Colours both status columns, D and E, of each of the ten rows. A field whose text is "未"
        ' turns pink, and any other text goes back to the control colour. This must run after
        ' binding because it reads the bound text. The reset branch is needed because the same ten
        ' controls are reused for every page.
        Try
            '状態
            If txtColD1.Text = "未" Then
                txtColD1.BackColor = Color.Pink
            Else
                txtColD1.BackColor = SystemColors.Control
            End If
            If txtColD2.Text = "未" Then
                txtColD2.BackColor = Color.Pink
            Else
                txtColD2.BackColor = SystemColors.Control
            End If
            If txtColD3.Text = "未" Then
                txtColD3.BackColor = Color.Pink
            Else
                txtColD3.BackColor = SystemColors.Control
            End If
            If txtColD4.Text = "未" Then
                txtColD4.BackColor = Color.Pink
            Else
                txtColD4.BackColor = SystemColors.Control
            End If
            If txtColD5.Text = "未" Then
                txtColD5.BackColor = Color.Pink
            Else
                txtColD5.BackColor = SystemColors.Control
            End If
            If txtColD6.Text = "未" Then
                txtColD6.BackColor = Color.Pink
            Else
                txtColD6.BackColor = SystemColors.Control
            End If
            If txtColD7.Text = "未" Then
                txtColD7.BackColor = Color.Pink
            Else
                txtColD7.BackColor = SystemColors.Control
            End If
            If txtColD8.Text = "未" Then
                txtColD8.BackColor = Color.Pink
            Else
                txtColD8.BackColor = SystemColors.Control
            End If
            If txtColD9.Text = "未" Then
                txtColD9.BackColor = Color.Pink
            Else
                txtColD9.BackColor = SystemColors.Control
            End If
            If txtColD10.Text = "未" Then
                txtColD10.BackColor = Color.Pink
            Else
                txtColD10.BackColor = SystemColors.Control
            End If
            '伝票
            If txtColE1.Text = "未" Then
                ' The E column follows the same rule as the D column above.
                txtColE1.BackColor = Color.Pink
            Else
                txtColE1.BackColor = SystemColors.Control
            End If
            If txtColE2.Text = "未" Then
                txtColE2.BackColor = Color.Pink
            Else
                txtColE2.BackColor = SystemColors.Control
            End If
            If txtColE3.Text = "未" Then
                txtColE3.BackColor = Color.Pink
            Else
                txtColE3.BackColor = SystemColors.Control
            End If
            If txtColE4.Text = "未" Then
                txtColE4.BackColor = Color.Pink
            Else
                txtColE4.BackColor = SystemColors.Control
            End If
            If txtColE5.Text = "未" Then
                txtColE5.BackColor = Color.Pink
            Else
                txtColE5.BackColor = SystemColors.Control
            End If
            If txtColE6.Text = "未" Then
                txtColE6.BackColor = Color.Pink
            Else
                txtColE6.BackColor = SystemColors.Control
            End If
            If txtColE7.Text = "未" Then
                txtColE7.BackColor = Color.Pink
            Else
                txtColE7.BackColor = SystemColors.Control
            End If
            If txtColE8.Text = "未" Then
                txtColE8.BackColor = Color.Pink
            Else
                txtColE8.BackColor = SystemColors.Control
            End If
            If txtColE9.Text = "未" Then
                txtColE9.BackColor = Color.Pink
            Else
                txtColE9.BackColor = SystemColors.Control
            End If
            If txtColE10.Text = "未" Then
                txtColE10.BackColor = Color.Pink
            Else
                txtColE10.BackColor = SystemColors.Control
            End If


        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
#End Region

#Region "OnClosing"
    ''' <summary>
    ''' 終了時
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Writes the end of the screen to the process history, pairing with the start record
        ' written by MakeInitDisplay.
        Info.setProcHistory(Me.Text, "画面終了", 0)
    End Sub
#End Region

#Region "OnClosed"
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
    End Sub
#End Region

#Region "ツールバーイベント"

#Region "ツールバー：終了"
    ''' <summary>
    ''' Closing the form goes through OnClosing, so the end record is written here too.
    ''' </summary>
    Private Sub ctlToolBer_Exit_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer_Exit.ButtonClick
        Me.Close() '画面終了
    End Sub
#End Region

#End Region

#Region "SearchButtonClick"
    '*******************************************************************************************
    '*      名称     :SearchButtonClick
    '*      機能     :検索処理
    '*      返り値   :該当なし
    '*      機能説明 :該当なし
    '*      備考     :該当なし
    '*******************************************************************************************
    Overridable Sub SearchButtonClick()
        ' Full reload: the list condition is built from grpList and kept in ListWHash. All rows
        ' are loaded and the search combos rebuilt, paging is reset to page 1, and the first page
        ' is shown without the no-data message. It runs at startup and again after a print or
        ' preview updates the data. A failure disposes the form.
        Try
            'WHERE条件追加
            Dim whereCondition As New WeldeVio.IT2EXHashTable
            scr.setGroupDBData(grpList.Name, whereCondition)
            'リスト用検索条件をセット
            ListWHash = whereCondition

            ' Detached so that rebuilding the combo items does not fire WhereAddComboChanged and
            ' start a filtered reload before the full row set is ready.
            setWhereAddComboHandle(False)
            makeWhereAddCombo()

            setPaging()

            setListShow(0, True)

            setWhereAddComboHandle(True)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub
#End Region

#Region "makeWhereAddCombo"
    '*******************************************************************************************
    '*      名称     :makeWhereAddCombo
    '*      機能     :検索条件コンボボックス初期処理
    '*      返り値   :該当なし
    '*      機能説明 :該当なし
    '*      備考     :該当なし
    '*******************************************************************************************
    Overridable Sub makeWhereAddCombo()
        ' Reloads ListDataDataRowAry for grpList without an extra condition, then fills the
        ' GrpWhereAdd combos from those rows, so the filter choices come from the unfiltered data.
        ' cboWhere1 and cboWhere2 are then sorted with arguments 0 and 1.
        Try
            '総入力データに反映()
            scr.getGroupDBDataRowArray(Me.ListDataDataRowAry, Me.grpList.Name)

            '****検索項目のコンボを作る****
            scr.setComboBoxItemFromDataRowGroup(GrpWhereAdd.Name, ListDataDataRowAry)
            cboWhere1.MySorted(0)
            cboWhere2.MySorted(1)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
#End Region

#Region "WhereAddComboChanged"
    '*******************************************************************************************
    '*      名称     :WhereAddComboChanged
    '*      機能     :検索条件決定時
    '*      返り値   :該当なし
    '*      機能説明 :該当なし
    '*      備考     :該当なし
    '*******************************************************************************************
    Overridable Sub WhereAddComboChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Focus moves to the group box before the Try block, away from the combo that changed. The
        ' conditions from all search combos are then read as a hash, and cboWhere2's text, when
        ' present, is put under the column key that RECV_DATE_DB_COLMN gives. Rows are reloaded
        ' with that hash, paging restarts at page 1, and an empty result shows the no-data
        ' message.
        Me.GrpWhereAdd.Focus()
        Try
            Dim checkWHash As WeldeVio.IT2EXHashTable
            '総入力データに反映()
            checkWHash = scr.getComboSQLWhere(GrpWhereAdd.Name)
            If Not cboWhere2.Text = String.Empty Then
                ' An existing entry for the date column is overwritten and a missing one is added,
                ' so the key appears only once in the condition hash.
                If checkWHash.Contains(scr.getExtraValue("RECV_DATE_DB_COLMN")) Then
                    checkWHash(scr.getExtraValue("RECV_DATE_DB_COLMN")) = cboWhere2.Text
                Else
                    checkWHash.Add(scr.getExtraValue("RECV_DATE_DB_COLMN"), cboWhere2.Text)
                End If
            End If
            ' This replaces the whole row array, so the page count and the check-box indexes
            ' computed afterwards refer to the filtered rows.
            scr.getGroupDBDataRowArray(Me.ListDataDataRowAry, Me.grpList.Name, checkWHash)
            setPaging()
            setListShow(0, False)


        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
#End Region

#Region "gotoDetailsForm"
    '*******************************************************************************************
    '*      名称     :gotoDetailsForm
    '*      機能     :明細画面への遷移
    '*      返り値   :該当なし
    '*      機能説明 :該当なし
    '*      備考     :該当なし
    '*******************************************************************************************
    Overridable Sub gotoDetailsForm(ByVal strDetailKeyNo As String)
        ' The default only shows the detail key in a message telling the developer to override
        ' this method for each screen. No code here calls it.
        Try
            MsgBox("明細画面への遷移は画面ごとによりことなるので、gotoDetailsForm関数をオーバーライドしてください。検索キーは:" & strDetailKeyNo)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub
#End Region

#Region "setPaging"
    '*******************************************************************************************
    '*      名称     :setPaging
    '*      機能     :ページング処理
    '*      返り値   :該当なし
    '*      機能説明 :該当なし
    '*      備考     :該当なし
    '*******************************************************************************************
    Overridable Sub setPaging()
        ' More than ten rows means several pages: the page count is the row count divided by 10,
        ' rounded up, so 23 rows give 2.3, which becomes 3. Paging starts on page 1 with Previous
        ' hidden and Next shown. Ten rows or fewer, including none, still set page 1, which
        ' setListShow and setSelCheck need for their index arithmetic, but hide every paging
        ' control.
        Try
            'ページ数
            If 10 < ListDataDataRowAry.Length Then
                Dim ClsFuncMathematics As New WeldeVio.ClsFuncMathematics
                Me.txtPageMax.ValueText = ClsFuncMathematics.RoundUp(ListDataDataRowAry.Length / 10, 0) '切り上げ
                Me.txtPageNow.ValueText = 1
                Me.txtPageMax.Visible = True
                Me.txtPageNow.Visible = True
                Me.lblPaging.Visible = True
                Me.picBefore.Visible = False
                Me.picNext.Visible = True
            Else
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

#End Region

#Region "前頁ボタン押下処理"
    ''' <summary>
    ''' Going back one page always leaves a later page, so Next is always shown, while Previous is
    ''' hidden once page 1 is reached. Rows are then shown from (page - 1) * 10; returning to page 2
    ''' starts at index 10.
    ''' </summary>
    Public Overridable Sub picBefore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBefore.Click
        Try
            Me.txtPageNow.ValueText -= 1

            If Me.txtPageNow.ValueText <= 1 Then
                Me.picBefore.Visible = False
                Me.picNext.Visible = True
            Else
                Me.picNext.Visible = True
                Me.picBefore.Visible = True
            End If
            setListShow(CInt((Me.txtPageNow.ValueText - 1) * 10), False)

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

#End Region

#Region "次頁ボタン押下処理"
    ''' <summary>
    ''' Going forward always leaves an earlier page, so Previous is always shown, while Next is
    ''' hidden once the page reaches txtPageMax. Moving from page 2 to 3 of 3 hides Next and shows
    ''' rows from index 20.
    ''' </summary>
    Public Overridable Sub picNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picNext.Click
        Try
            Me.txtPageNow.ValueText += 1

            If Me.txtPageNow.ValueText >= Me.txtPageMax.ValueText Then
                Me.picNext.Visible = False
                Me.picBefore.Visible = True
            Else
                Me.picNext.Visible = True
                Me.picBefore.Visible = True
            End If
            setListShow(CInt((Me.txtPageNow.ValueText - 1) * 10), False)
        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Buttons are told apart by their position in ToolBar2: index 0 selects all and index 1 clears
    ''' all. Other indexes do nothing, and reordering the buttons changes which action runs. The
    ''' exceptions that setAllCheckButton and setAllnotCheckButton rethrow are reported here.
    ''' </summary>
    Private Sub ToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar2.ButtonClick
        Try
            Select Case ToolBar2.Buttons.IndexOf(e.Button)
                Case 0    '全選択ボタン
                    setAllCheckButton()
                Case 1    '全解除ボタン
                    setAllnotCheckButton()
            End Select
        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

#Region "全選択ボタン押下処理"
    ''' <summary>
    ''' Marks every row on every page, not only the visible ten, as "TRUE" in the check column, then
    ''' redraws the current page so its check boxes show the new values.
    ''' </summary>
    Public Overridable Sub setAllCheckButton()
        Dim i As Integer
        Try
            For i = 0 To ListDataDataRowAry.Length - 1
                ListDataDataRowAry(i)(scr.getExtraValue("CHECK_BOX_KEY")) = "TRUE"
            Next
            setListShow((CInt(txtPageNow.ValueText) - 1) * 10, False)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "全解除ボタン押下処理"
    ''' <summary>
    ''' Same as select-all but writes "FALSE" into every row, then redraws the current page.
    ''' </summary>
    Public Overridable Sub setAllnotCheckButton()
        Dim i As Integer
        Try
            For i = 0 To ListDataDataRowAry.Length - 1
                ListDataDataRowAry(i)(scr.getExtraValue("CHECK_BOX_KEY")) = "FALSE"
            Next
            setListShow((CInt(txtPageNow.ValueText) - 1) * 10, False)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Position 0 prints and position 1 previews. Exceptions that print and preview rethrow are
    ''' reported here.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        Try
            Select Case ToolBar1.Buttons.IndexOf(e.Button)
                Case 0    '印刷
                    print()
                Case 1    'プレビュー
                    preview()
            End Select
        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' makeOutDataSet builds the output data set and returns False when nothing is ticked. Loading
    ''' that data into prtOut throws with prtOut.ERR_MSG on failure, before anything is printed.
    ''' startPrintOut receives False, False here. After printing, the date column that UPDATE_PRINT
    ''' gives is updated, and a full reload follows, which rebuilds the combos and returns to page
    ''' 1.
    ''' </summary>
    Public Overridable Sub print()
        Try
            Dim OutDS As DataSet
            Me.Cursor = Cursors.WaitCursor

            If Not makeOutDataSet(OutDS) Then
                MsgBox("対象が選択されていません", MsgBoxStyle.Exclamation, Me.Text)
                ' Leaving early from inside the Try block still runs the Finally block, so the
                ' wait cursor is restored.
                Exit Sub
            End If

            '印刷処理
            prtOut.initPrint(REPORT_ID)

            '印刷用データセットのセット
            If Not prtOut.setXsdDsFromSimgleDs(OutDS) Then
                '追加エラーメッセージ
                Throw New Exception(prtOut.ERR_MSG)
            End If

            '印刷実行
            prtOut.startPrintOut(False, False)

            '更新日時のアップデート
            UpdateDate(scr.getExtraValue("UPDATE_PRINT"))
            '更新を行い再検索
            SearchButtonClick()


        Catch ex As Exception
            Throw ex
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Same steps as print, but startPrintOut receives True as its first argument. The update and
    ''' reload run only when prtOut reports blnPrintOutFlg as True; otherwise the list, page and
    ''' ticks stay as they were.
    ''' </summary>
    Public Overridable Sub preview()
        Try
            Dim OutDS As DataSet
            Me.Cursor = Cursors.WaitCursor

            If Not makeOutDataSet(OutDS) Then
                MsgBox("対象が選択されていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            '印刷処理
            prtOut.initPrint(REPORT_ID)

            '印刷用データセットのセット
            If Not prtOut.setXsdDsFromSimgleDs(OutDS) Then
                '追加エラーメッセージ
                Throw New Exception(prtOut.ERR_MSG)
            End If

            '印刷実行
            prtOut.startPrintOut(True, False)
            ' When this flag is False, nothing is written back and no reload happens.
            If prtOut.blnPrintOutFlg = True Then
                '更新日時のアップデート
                UpdateDate(scr.getExtraValue("UPDATE_PRINT"))
                '更新を行い再検索
                SearchButtonClick()
            End If

        Catch ex As Exception
            Throw ex
        Finally
            ' Restored on every path, including the early exit when nothing is selected and the
            ' rethrown errors.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
