' A base list screen that searches by a date range, narrows the result with five filter combos,
' pages it fifteen rows at a time and opens a detail screen from a row button. MakeInitDisplay
' creates the clsScreenCtl instance scr and configures the groups; every later step works through
' scr, so MakeInitDisplay must run before any search, combo or paging handler. A search loads data
' into scr, pulls rows into ListDataDataRowAry, fills the filter combos, resets paging and shows
' page one. Combo changes and page arrows then re-read or re-slice the same rows, using txtPageNow
' and txtPageMax as the shared paging state.
Imports System.ComponentModel
Partial Public Class frmBaseList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only defers to the base class; MakeInitDisplay is not called from here, so whoever opens the
    ''' form has to call it.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
    End Sub

    ''' <summary>初期表示を行う</summary>
    Public Overridable Sub MakeInitDisplay()
        Try

            ' A new controller is built from Info's connection, chain and user codes; every scr
            ' call in this form goes through this one instance.
            scr = New clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)

            '自身で設定
            scr.initScreen(IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
            ' Only a flag value of 1 switches to the OEM icon, background and exit toolbar image;
            ' any other value keeps the designer's look.
            If Info.SYSTEM_OEM_FLG = 1 Then
                'OEM
                scr.setOEMProperty(Me.Icon, Me.BackgroundImage, ctlGamen)
                ctlToolBer_Exit.ImageList = oemImageList
                tbbExit.ImageIndex = 0
            End If

            '画面タイトル設定
            Me.Text = scr.getMyTitle

            ' grpList is configured with True and both condition groups with False; what the flag
            ' changes lives in clsScreenCtl.
            scr.setGroupBoxAllObjectProperty(GrpWhereDate, False)
            scr.setGroupBoxAllObjectProperty(GrpWhereAdd, False)
            scr.setGroupBoxAllObjectProperty(grpList, True)

            '単独オブジェクト設定
            setSingleObjectProperty()

            '追加条件コンボその他セットアップ
            setComboWhereGroup()

            '追加条件コンボその他自動処理の抑止
            setListEnabled(False)

            'From-To初期値
            setFromToInitDate()

            ' The start of the screen is logged only after every setup step above has succeeded.
            Info.setProcHistory(Me.Text, "画面開始", 0)

            ' Detail-button handlers are attached once here, while combo handlers wait for the
            ' first search; AddHandler does not skip duplicates, so a second call with True would
            ' make each click run btnColA_Click twice.
            setDeitalShowButtonHandle(True)

        Catch oExcept As Exception
            ' On failure the form disposes itself, so the caller is left holding a disposed form.
            MsgBox("画面の作成に失敗しました" & vbCrLf & oExcept.Message & vbCrLf & oExcept.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>単独操作オプジェクトの初期化を実施する</summary>
    Public Overridable Sub setSingleObjectProperty()
    End Sub

    ''' <summary>追加条件コンボの初期化</summary>
    Public Overridable Sub setComboWhereGroup()
        Try
            ' All five combos are filled from the same condition group, each getting its own
            ' entries by control.
            scr.setComboSQLWhereGroup(GrpWhereAdd.Name, cboWhere1)
            scr.setComboSQLWhereGroup(GrpWhereAdd.Name, cboWhere2)
            scr.setComboSQLWhereGroup(GrpWhereAdd.Name, cboWhere3)
            scr.setComboSQLWhereGroup(GrpWhereAdd.Name, cboWhere4)
            scr.setComboSQLWhereGroup(GrpWhereAdd.Name, cboWhere5)
        Catch oExcept As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & oExcept.Message & vbCrLf & oExcept.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>追加条件コンボ－リスト間の自動処理整合をする（主に画面周りの時に一時的に制御している）</summary>
    ''' <param name="EnabledFlg">trueでコンボの動作を許可する</param>
    Public Overridable Sub setListEnabled(ByVal EnabledFlg As Boolean)
        ' Both groups always switch together, so filters and detail buttons stay disabled until a
        ' search succeeds.
        GrpWhereAdd.Enabled = EnabledFlg
        grpList.Enabled = EnabledFlg
    End Sub

    ''' <summary>追加条件コンボの起動ベントハンドルをセットアップする</summary>
    ''' <param name="setMode">trueでコンボイベントが発生する</param>
    Public Overridable Sub setWhereAddComboHandle(ByVal setMode As Boolean)
        Try
            ' Add and remove calls must stay balanced; SearchButtonClick removes the handlers
            ' before rebuilding the combos and adds them back afterwards, so each combo ends up
            ' with one handler.
            If setMode Then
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
        Catch oExcept As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & oExcept.Message & vbCrLf & oExcept.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>明細ボタンの起動ベントハンドルをセットアップする</summary>
    ''' <param name="setMode">trueでボタンイベントが発生する</param>
    Public Overridable Sub setDeitalShowButtonHandle(ByVal setMode As Boolean)
        Try
            ' All fifteen row buttons share btnColA_Click, which works out the row from the
            ' sender's name.
            If setMode Then
                AddHandler btnColA1.Click, AddressOf btnColA_Click
                AddHandler btnColA2.Click, AddressOf btnColA_Click
                AddHandler btnColA3.Click, AddressOf btnColA_Click
                AddHandler btnColA4.Click, AddressOf btnColA_Click
                AddHandler btnColA5.Click, AddressOf btnColA_Click
                AddHandler btnColA6.Click, AddressOf btnColA_Click
                AddHandler btnColA7.Click, AddressOf btnColA_Click
                AddHandler btnColA8.Click, AddressOf btnColA_Click
                AddHandler btnColA9.Click, AddressOf btnColA_Click
                AddHandler btnColA10.Click, AddressOf btnColA_Click
                AddHandler btnColA11.Click, AddressOf btnColA_Click
                AddHandler btnColA12.Click, AddressOf btnColA_Click
                AddHandler btnColA13.Click, AddressOf btnColA_Click
                AddHandler btnColA14.Click, AddressOf btnColA_Click
                AddHandler btnColA15.Click, AddressOf btnColA_Click
            Else
                RemoveHandler btnColA1.Click, AddressOf btnColA_Click
                RemoveHandler btnColA2.Click, AddressOf btnColA_Click
                RemoveHandler btnColA3.Click, AddressOf btnColA_Click
                RemoveHandler btnColA4.Click, AddressOf btnColA_Click
                RemoveHandler btnColA5.Click, AddressOf btnColA_Click
                RemoveHandler btnColA6.Click, AddressOf btnColA_Click
                RemoveHandler btnColA7.Click, AddressOf btnColA_Click
                RemoveHandler btnColA8.Click, AddressOf btnColA_Click
                RemoveHandler btnColA9.Click, AddressOf btnColA_Click
                RemoveHandler btnColA10.Click, AddressOf btnColA_Click
                RemoveHandler btnColA11.Click, AddressOf btnColA_Click
                RemoveHandler btnColA12.Click, AddressOf btnColA_Click
                RemoveHandler btnColA13.Click, AddressOf btnColA_Click
                RemoveHandler btnColA14.Click, AddressOf btnColA_Click
                RemoveHandler btnColA15.Click, AddressOf btnColA_Click
            End If
        Catch oExcept As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & oExcept.Message & vbCrLf & oExcept.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>From-To初期値はシステム日付とする。</summary>
    Public Overridable Sub setFromToInitDate()
        Try

            ' From and To both start at today's date from the local clock, in yyyyMMdd form.
            txtDateFrom.Text = Format(Now(), "yyyyMMdd")
            txtDateTo.Text = Format(Now(), "yyyyMMdd")

        Catch oExcept As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & oExcept.Message & vbCrLf & oExcept.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>リスト表示を行う</summary>
    ''' <param name="TopDataRowNo">どのデータ行を基点に表示するか</param>
    Public Overridable Sub setListShow(ByVal TopDataRowNo As Integer)
        Try

            ' Rows are bound starting at TopDataRowNo, which is 0 for page one, 15 for page two,
            ' and so on.
            scr.setGroupObjectDataBind(grpList.Name, ListDataDataRowAry, TopDataRowNo)
            ' The count passed is the number of rows from the start of the current page, e.g. 37
            ' rows on page 3 gives 37 - 30 = 7; because it reads txtPageNow rather than
            ' TopDataRowNo, callers must set txtPageNow before calling.
            scr.setGroupObjectVisibleFlase(grpList.Name, ListDataDataRowAry.Length - ((txtPageNow.ValueText - 1) * 15))
            '0件ヒットの場合
            If ListDataDataRowAry.Length = 0 Then
                ' The message comes after the bind, so the list has already been refreshed with
                ' the empty result when it appears.
                MsgBox("該当データがありません", MsgBoxStyle.Information, Me.Text)
                Exit Sub
            End If

        Catch oExcept As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & oExcept.Message & vbCrLf & oExcept.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    Protected Overloads Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Logged before the Closing event handlers run, so the end is recorded even if a handler
        ' later cancels the close.
        Info.setProcHistory(Me.Text, "画面終了", 0)
        MyBase.OnClosing(e)
    End Sub


#Region " 検索ボタンクリック "

    Public Overridable Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        SearchButtonClick()
    End Sub
    Public Overridable Sub SearchButtonClick()

        Try
            ' The two boxes are joined before trimming, so the search is blocked only when both
            ' are blank; From filled with To blank passes.
            If (txtDateFrom.Text & txtDateTo.Text).Trim = String.Empty Then
                MsgBox("期間が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            Dim DataWhereHash As New WeldeVio.IT2EXHashTable
            ' The where table is built only from the two date boxes; combo filters are applied
            ' later, on the rows already loaded.
            scr.setDBWhereHashWithTextBoxFromTo(txtDateFrom, txtDateTo, DataWhereHash)

            scr.setGroupDBData(grpList.Name, DataWhereHash)

            ListWHash = DataWhereHash

            ' Handlers are removed so that refilling the combos in makeWhereAddCombo cannot fire
            ' WhereAddComboChanged halfway through the load.
            setWhereAddComboHandle(False)

            makeWhereAddCombo()
            setPaging()
            setListShow(0)
            setWhereAddComboHandle(True)

            ' The groups are enabled only on this success path, after the first page is shown.
            setListEnabled(True)
        Catch oExcept As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & oExcept.Message & vbCrLf & oExcept.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            ' A failed search disposes the whole screen, not just this search.
            Me.Dispose()
        End Try

    End Sub


    Public Overridable Sub makeWhereAddCombo()
        Try
            ' Rows for grpList are read into ListDataDataRowAry; the setStatus hook runs between
            ' this read and building the combo items from those rows.
            scr.getGroupDBDataRowArray(ListDataDataRowAry, grpList.Name)
            setStatus()
            scr.setComboBoxItemFromDataRowGroup(GrpWhereAdd.Name, ListDataDataRowAry)
        Catch oExcept As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & oExcept.Message & vbCrLf & oExcept.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' Empty hook that derived screens can override; it is called after every search's row fetch.
    ''' </summary>
    Public Overridable Sub setStatus()
    End Sub


    Public Overridable Sub WhereAddComboChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Focus moves to the condition group before the refilter.
        GrpWhereAdd.Focus()
        Try
            Dim p As WeldeVio.IT2EXHashTable
            ' The current combo selections become a where table, which re-reads rows from the data
            ' loaded by the last search.
            p = scr.getComboSQLWhere(GrpWhereAdd.Name)

            scr.getGroupDBDataRowArray(ListDataDataRowAry, grpList.Name, p)

            ' Any filter change resets the list to page one.
            setPaging()
            setListShow(0)

        Catch oExcept As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & oExcept.Message & vbCrLf & oExcept.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

#End Region


#Region "終了ボタン"

    Private Sub ctlToolBer_Exit_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer_Exit.ButtonClick
        ' Close goes through OnClosing, which records the end of the screen.
        Me.Close()
    End Sub

#End Region

    Public Overridable Sub btnColA_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' DetailCtlFlg blocks re-entry, so detail clicks are ignored while gotoDetailsForm is
            ' still running. It is cleared after gotoDetailsForm returns, or when any step here throws.
            If Not DetailCtlFlg Then
                Me.DetailCtlFlg = True

                ' The button's Tag holds its name prefix, and removing it leaves the row suffix:
                ' btnColA7 with Tag "btnColA" gives "7", so the key is read from txtColA7; an
                ' empty Tag makes String.Replace throw, which is caught below.
                Dim btnNamePrefix As Button = CType(sender, Button)
                Dim strFixControlName As String
                strFixControlName = btnNamePrefix.Name.Replace(CStr(btnNamePrefix.Tag), "")

                Dim tmpCtlName As String
                tmpCtlName = "txtColA" & strFixControlName
                Dim strDetailKeyNo As String
                ' The text of the row's paired text box in the list group becomes the detail key.
                strDetailKeyNo = CStr(scr.getGroupObject(grpList.Name, tmpCtlName).text)

                gotoDetailsForm(strDetailKeyNo)

                '処理が終わったらフラグをおろす
                Me.DetailCtlFlg = False
            End If

        Catch oExcept As Exception
            Me.DetailCtlFlg = False
            MsgBox("画面の作成に失敗しました" & vbCrLf & oExcept.Message & vbCrLf & oExcept.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' The default only shows the key in a message; each derived screen overrides this to open its
    ''' own detail form.
    ''' </summary>
    Public Overridable Sub gotoDetailsForm(ByVal strDetailKeyNo As String)
        Try
            MsgBox("明細画面への遷移は画面ごとによりことなるので、gotoDetailsForm関数をオーバーライドしてください。検索キーは:" & strDetailKeyNo)

        Catch oExcept As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & oExcept.Message & vbCrLf & oExcept.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub


#Region "ページング機能"

    Public Overridable Sub setPaging()
        Try
            ' Paging starts only above 15 rows; for 31 rows the quotient 31 / 15 ≈ 2.07 goes to
            ' RoundUp with 0 digits to give the page count.
            If 15 < ListDataDataRowAry.Length Then
                Dim math As New WeldeVio.ClsFuncMathematics
                txtPageMax.ValueText = math.RoundUp(CDec(ListDataDataRowAry.Length / 15), 0)
                txtPageNow.ValueText = 1
                txtPageMax.Visible = True
                txtPageNow.Visible = True
                lblPaging.Visible = True
                ' The view starts on page one, so only the next arrow is shown.
                picBefore.Visible = False
                picNext.Visible = True
            Else
                ' Page one is still set when paging is hidden, because setListShow uses txtPageNow
                ' to work out the visible row count.
                txtPageNow.ValueText = 1
                txtPageMax.Visible = False
                txtPageNow.Visible = False
                lblPaging.Visible = False
                picBefore.Visible = False
                picNext.Visible = False
            End If
        Catch oExcept As Exception
            MsgBox("画面の作成に失敗しました(ページング機能)" & vbCrLf & oExcept.Message & vbCrLf & oExcept.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    Public Overridable Sub picBefore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picBefore.Click
        Try
            ' There is no lower bound check here; going below page one is prevented only because
            ' picBefore is hidden on page one.
            txtPageNow.ValueText -= 1
            If txtPageNow.ValueText <= 1 Then
                picBefore.Visible = False
                picNext.Visible = True
            Else
                picNext.Visible = True
                picBefore.Visible = True
            End If
            ' The first row offset is (page - 1) * 15, e.g. page 2 starts at row 15.
            setListShow(CInt((txtPageNow.ValueText - 1) * 15))
        Catch oExcept As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & oExcept.Message & vbCrLf & oExcept.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    Public Overridable Sub picNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picNext.Click
        Try
            txtPageNow.ValueText += 1
            ' Reaching txtPageMax hides the next arrow, which is the only guard against going past
            ' the last page.
            If txtPageNow.ValueText >= txtPageMax.ValueText Then
                picNext.Visible = False
                picBefore.Visible = True
            Else
                picNext.Visible = True
                picBefore.Visible = True
            End If
            setListShow(CInt((txtPageNow.ValueText - 1) * 15))
        Catch oExcept As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & vbCrLf & oExcept.Message & vbCrLf & oExcept.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

#End Region

    Protected Overloads Overrides Sub OnClosed(ByVal e As System.EventArgs)
        ' Only defers to the base class; the end of the screen is logged in OnClosing, not here.
        MyBase.OnClosed(e)
    End Sub
End Class
