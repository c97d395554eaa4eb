' Drives a detail screen that picks one record by key and shows its single-record list part and
' its MultiRow detail rows. MakeInitDisplay creates the shared screen-control object scr from the
' XML named after DISPLAY_ID, sets up the controls, then branches on DispayMode. Data flows from
' the where combos (WhereComboChanged) into the shared ComboMakeDataDrAry, which makeKeyNoCombo
' turns into cboKeyNo items. Picking a key raises KeyNoComboChanged, which runs setDisplayShow to
' load and bind list data, then detail data, then paging. The combo change handlers are detached
' while combos are refilled and reattached afterwards, so programmatic changes do not start
' cascading loads. Most methods catch exceptions, show a critical message box and then dispose or
' close the form.
Imports System.Windows.Forms
Imports GrapeCity.Win.MultiRow
Imports System.ComponentModel
Imports WeldeVio

Partial Public Class frmBaseDetailsMR
    Inherits System.Windows.Forms.Form

#Region "オーバーライドコードエリア(定型処理)"
    '/*******************************************/
    '//処理内容：画面初期化処理
    '/*******************************************/
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
    End Sub

    '/*******************************************/
    '//処理内容：初期表示用オーバーライド関数
    '/*******************************************/
    Public Overridable Sub MakeInitDisplay()
        ' scr must be created and must load the screen XML before any other step, because every
        ' later helper goes through it. If any step fails, the message box appears and the form is
        ' disposed, so the start history entry at the end is not written.
        Try
            '画面制御クラスのインスタンス生成 
            scr = New clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)

            '画面制御クラスの画面情報取得処理
            scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, Me.DISPLAY_ID & ".xml"))

            'OEM情報処理(フォームサイズ画面上のオブジェクトの位置とサイズなど)
            If Info.SYSTEM_OEM_FLG = 1 Then
                ' Applies only when SYSTEM_OEM_FLG is exactly 1. The OEM image list replaces the
                ' toolbar images, so the exit button's index 0 refers to that list.
                scr.setOEMProperty(Me.Icon, Me.BackgroundImage, Me.ctlPanel)
                toolBtn1.ImageList = Me.oemImageList
                Me.tbbExit.ImageIndex = 0
            End If

            ' The title read from the screen XML is also the caption of every message box and the
            ' label passed to setProcHistory.
            Me.Text = scr.getMyTitle

            'GROUP BOXの性質設定
            scr.setGroupBoxAllObjectProperty(grpWhere, False)

            'GROUP BOXの性質設定
            scr.setGroupBoxAllObjectProperty(grpList, False)

            'Detail
            scr.setGroupBoxAllObjectProperty(grpDetails, True)

            '単項目設定----------------------
            scr.setSimpleObjectProperty(cboKeyNo)
            scr.setSimpleObjectProperty(lblKeyNo)


            'WHERE コンボボックスのアイテム設定
            setComboWhereGroup()

            'Listオブジェクトデータバインドのコレクション設定
            setListObject2Collection()

            'ツールバーボタンのプロパティ設定
            setToolButton()

            ' The designer template is kept in MyDefaultTemplate and registered with the first
            ' table of DataSet1 under the name "mrTmpl_Details1". getDetailData and setDetailShow
            ' use that same name, so any rename must be made in all three places.
            Me.MyDefaultTemplate = Me.GcMultiRow1.Template
            scr.setMultiRow(Me.GcMultiRow1, Me.MyDefaultTemplate, Me.DataSet1.Tables(0), "mrTmpl_Details1", "")

            ' In mode 1 one key comes from the KeyNo member: back/next and the where group are
            ' hidden and the key is shown in txtKeyNo. Every other value loads the where combos
            ' and starts with an empty display.
            Select Case DispayMode
                Case 1
                    ' 詳細表示で、コンボボックス（KeyNo）の値を使用して表示
                    'ツールバーボタンのプロパティ設定
                    setBackNextButtonVisible(False)

                    'WHERE コンボボックスの隠す
                    setCboWhereVisible(False)

                    'コンボボックスデータ設定のためのDBReadデータセット変数をメンバーからセットする
                    setComboMakeDataRowAryFromListForm()

                    ' setComboMakeDataRowAryFromListForm has already selected the last key item,
                    ' so copying cboKeyNo.Text shows that key in the text box that replaces the
                    ' hidden combo.
                    cboKeyNo.Visible = False
                    txtKeyNo.Text = cboKeyNo.Text
                    txtKeyNo.BackColor = Color.White
                ' With blnNoMsg False, the first empty result in makeKeyNoCombo is silent and only
                ' sets the flag True. Later empty results, such as after a where combo change,
                ' show the "no data" message.
                Case Else
                    'コンボボックスセットDataRow無効化
                    blnNoMsg = False

                    'コンボボックスデータ設定のためのDBReadデータセット変数の取得
                    setComboMakeDataRowAry()

                    ' No key is selected yet, so the list and detail groups stay disabled until
                    ' the user chooses one.
                    NoDataShow()
            End Select

            ' Reached only when no exception occurred, so a failed start is never logged as
            ' opened.
            Info.setProcHistory(Me.Text, "画面開始", 0)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Dispose()
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：ツールボタン設定用オーバーライド関数
    '/*******************************************/
    Public Overridable Sub setToolButton()
        ' Back/Next start disabled. setBackNextButton enables them later according to the selected
        ' key position. The register buttons are both disabled and hidden.
        Try
            '' Back Next ボタン制御
            setBackNextButtonEnabled(False)
            '登録ボタン不可視
            setRecButtonEnabled(False)
            setRecButtonVisible(False)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Dispose()
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：WHEREコンボBoxのアイテムの初期設定(xmlに記載されている内容)
    '/*******************************************/
    Public Overridable Sub setComboWhereGroup()
        ' Each of the four where combos gets its items from the grpWhere definition that scr
        ' loaded from the XML.
        Try
            'WHEREグループボックス内で使用するコンボボックスのアイテム設定
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere1)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere2)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere3)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere4)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Dispose()
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：Listオブジェクトデータバインドのコレクション設定
    '/*******************************************/
    Public Overridable Sub setListObject2Collection()
        Try
            ' scr adds the grpList controls first. The three total text boxes are then added under
            ' their own names, so setListShow binds them together with the rest of the collection.
            scr.setCollectionInGroupBox(ListObjCollection, grpList)
            ListObjCollection.Add(Me.txtTotal1, Me.txtTotal1.Name)
            ListObjCollection.Add(Me.txtTotal2, Me.txtTotal2.Name)
            ListObjCollection.Add(Me.txtTotal3, Me.txtTotal3.Name)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Dispose()
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：Back,Nextボタンの状態設定
    '/*******************************************/
    Public Overridable Sub setBackNextButton()
        ' Next is enabled when an item exists after the selection, and Back when the selection is
        ' above 0. With 3 items and SelectedIndex 2, 3 > 3 fails so Next is disabled, and Back is
        ' enabled. With SelectedIndex -1, Next is enabled because 3 > 0, and Back is disabled.
        ' Button 0 is Back and button 1 is Next, which matches MoveData's mode.
        Try
            If cboKeyNo.Items.Count >= 0 Then
                'Nextボタンの状態設定
                If cboKeyNo.Items.Count > cboKeyNo.SelectedIndex + 1 Then
                    Me.toolbtnB.Buttons(1).Enabled = True
                Else
                    Me.toolbtnB.Buttons(1).Enabled = False
                End If
                'Backボタンの状態設定
                If cboKeyNo.SelectedIndex > 0 Then
                    Me.toolbtnB.Buttons(0).Enabled = True
                Else
                    Me.toolbtnB.Buttons(0).Enabled = False
                End If
            End If

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Dispose()
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：Back,Nextボタンの可視設定
    '/*******************************************/
    Public Overridable Sub setBackNextButtonVisible(ByVal visibleFlg As Boolean)
        Try
            Me.toolbtnB.Visible = visibleFlg
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Dispose()
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：Back,Nextボタンの有効設定
    '/*******************************************/
    Public Overridable Sub setBackNextButtonEnabled(ByVal EnabledFlg As Boolean)
        Try
            Me.toolbtnBack.Enabled = EnabledFlg
            Me.toolbtnNext.Enabled = EnabledFlg
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Dispose()
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：登録ボタンの有効設定
    '/*******************************************/
    Public Overridable Sub setRecButtonEnabled(ByVal EnabledFlg As Boolean)
        Try
            ' The register action has two buttons, and they are always switched together here and
            ' in setRecButtonVisible.
            Me.toolbtnRec.Enabled = EnabledFlg
            Me.ToolBarButton2.Enabled = EnabledFlg
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Dispose()
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：登録ボタンの可視設定
    '/*******************************************/
    Public Overridable Sub setRecButtonVisible(ByVal visibleFlg As Boolean)
        Try
            Me.toolbtnRec.Visible = visibleFlg
            Me.ToolBarButton2.Visible = visibleFlg
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Dispose()
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：WHEREコンボBox使用可設定
    '/*******************************************/
    Public Overridable Sub setCboWhereEnabled(ByVal EnabledFlg As Boolean)
        Try
            grpWhere.Enabled = EnabledFlg
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Dispose()
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：WHEREコンボBox可視設定
    '/*******************************************/
    Public Overridable Sub setCboWhereVisible(ByVal visibleFlg As Boolean)
        Try
            grpWhere.Visible = visibleFlg
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Dispose()
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：Whereコンボボックスの連動処理解除・設定
    '/*******************************************/
    Public Overridable Sub setWhereComboHandle(ByVal setMode As Boolean)
        ' AddHandler and RemoveHandler build new delegates. Removal still works because delegates
        ' compare equal by target and method. Calling this with True twice attaches the handler
        ' twice, so callers pair False before True. Unlike the setup helpers, a failure here only
        ' shows the message and does not dispose the form.
        Try
            If setMode Then
                AddHandler Me.cboWhere1.SelectedIndexChanged, New System.EventHandler(AddressOf Me.WhereComboChanged)
                AddHandler Me.cboWhere2.SelectedIndexChanged, New System.EventHandler(AddressOf Me.WhereComboChanged)
                AddHandler Me.cboWhere3.SelectedIndexChanged, New System.EventHandler(AddressOf Me.WhereComboChanged)
                AddHandler Me.cboWhere4.SelectedIndexChanged, New System.EventHandler(AddressOf Me.WhereComboChanged)
            Else
                RemoveHandler Me.cboWhere1.SelectedIndexChanged, New System.EventHandler(AddressOf Me.WhereComboChanged)
                RemoveHandler Me.cboWhere2.SelectedIndexChanged, New System.EventHandler(AddressOf Me.WhereComboChanged)
                RemoveHandler Me.cboWhere3.SelectedIndexChanged, New System.EventHandler(AddressOf Me.WhereComboChanged)
                RemoveHandler Me.cboWhere4.SelectedIndexChanged, New System.EventHandler(AddressOf Me.WhereComboChanged)
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：キーNoコンボボックスの連動処理解除・設定
    '/*******************************************/
    Public Overridable Sub setKeyNoComboHandle(ByVal setMode As Boolean)
        Try
            If setMode Then
                AddHandler Me.cboKeyNo.SelectedIndexChanged, New System.EventHandler(AddressOf Me.KeyNoComboChanged)
            Else
                RemoveHandler Me.cboKeyNo.SelectedIndexChanged, New System.EventHandler(AddressOf Me.KeyNoComboChanged)
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：Whereコンボボックスの連動処理
    '/*******************************************/
    Public Overridable Sub WhereComboChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'イベント発生させるため、フォーカスを移動させる
        grpWhere.Focus()

        ' The key selection is cleared before the refill. If cboKeyNo had a selection and its
        ' handler is attached, setting index -1 raises KeyNoComboChanged, which takes the no-data
        ' path.
        Try
            'KeyNoコンボアイテムクリア
            Me.cboKeyNo.Text = ""
            Me.cboKeyNo.SelectedIndex = -1
            setPagingOff()

            'where句セットに必要な情報の取得
            Dim tmpWHash As IT2EXHashTable = scr.getComboSQLWhere(grpWhere.Name)

            'レコードデータセット
            scr.getGroupDBDataRowArray(ComboMakeDataDrAry, grpWhere.Name, tmpWHash)

            'コンボボックス作成
            makeKeyNoCombo()

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：ComboKeyNoコンボボックスの連動処理
    '/*******************************************/
    Public Overridable Sub KeyNoComboChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        'イベント発生させるため、フォーカスを移動させる
        grpWhere.Focus()

        ' The page counter is reset to 1 before each load. An unselected or blank key shows the
        ' empty state, and any other key loads the full display. Back/Next are recomputed in both
        ' cases.
        Try
            '明細行99番にてレコード単位で登録可能なように、レコード開始位置を１とする。
            Me.txtPageNow.ValueText = 1
            'データがない場合の処理
            If Me.cboKeyNo.SelectedIndex < 0 Or Me.cboKeyNo.Text.Trim() = "" Then
                NoDataShow()
            Else
                'LIST部表示
                setDisplayShow()
            End If
            '' Back Next ボタン制御
            setBackNextButton()

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：WHEREコンボBoxアイテム設定
    '/*******************************************/
    Public Overridable Sub makeWhereCombo()
        ' No filter hash is passed here, so the rows for the whole where group feed the where
        ' combo items.
        Try
            'レコードデータセット
            scr.getGroupDBDataRowArray(ComboMakeDataDrAry, grpWhere.Name)
            scr.setComboBoxItemFromDataRowGroup(grpWhere.Name, ComboMakeDataDrAry)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Nothing and a zero-length array are handled the same way: the key combo is cleared,
    ''' back/next are disabled, and the method exits. The message appears only while blnNoMsg is
    ''' True. Otherwise the flag is set True, so only the first empty result after MakeInitDisplay
    ''' is silent.
    ''' </summary>
    Public Overridable Sub makeKeyNoCombo()
        Try
            'レコードデータセット
            If IsNothing(ComboMakeDataDrAry) Then
                If blnNoMsg Then
                    MsgBox("該当データがありません", MsgBoxStyle.Information, Me.Text)
                Else
                    blnNoMsg = True
                End If
                Me.cboKeyNo.Items.Clear()
                setBackNextButtonEnabled(False)
                Exit Sub
            Else
                If ComboMakeDataDrAry.Length = 0 Then
                    If blnNoMsg Then
                        MsgBox("該当データがありません", MsgBoxStyle.Information, Me.Text)
                    Else
                        blnNoMsg = True
                    End If
                    Me.cboKeyNo.Items.Clear()
                    setBackNextButtonEnabled(False)
                    Exit Sub
                End If
            End If

            scr.setComboBoxItemFromDataRow(ComboMakeDataDrAry, cboKeyNo, False)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            ' This uses Close rather than Dispose, so OnClosing runs and may ask the user to
            ' discard unsaved edits first.
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Both handlers are detached during the refill and reattached before the last item is
    ''' selected. That selection therefore raises KeyNoComboChanged and loads the record. With no
    ''' items, Count - 1 is -1 and the handler shows the empty state.
    ''' </summary>
    Public Overridable Sub setComboMakeDataRowAryFromListForm()
        Try
            Dim tmpWHash As IT2EXHashTable

            'where コンボボックス連動処理解除
            setWhereComboHandle(False)

            'key no コンボボックス連動処理解除
            setKeyNoComboHandle(False)

            'レコードデータセット
            tmpWHash = New IT2EXHashTable
            'Where1〜10セット
            scr.setSingleBindDBWhere(Me.grpWhere.Name, KeyNo, tmpWHash)
            ' The where hash is bound to the KeyNo member, so the group data, and with it the key
            ' combo items, are limited to that key.
            scr.setGroupDBData(grpWhere.Name, tmpWHash)

            'データがない場合の処理
            scr.getGroupDBDataRowArray(ComboMakeDataDrAry, grpWhere.Name)

            'key no コンボボックスデータセット
            makeKeyNoCombo()

            'where コンボボックス連動処理設定
            setWhereComboHandle(True)

            'key no コンボボックス連動処理設定
            setKeyNoComboHandle(True)
            Me.cboKeyNo.SelectedIndex = Me.cboKeyNo.Items.Count - 1

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same detach, refill and reattach order as the list-form variant, but no key is
    ''' selected, so the display stays empty until the user picks one.
    ''' </summary>
    Public Overridable Sub setComboMakeDataRowAry()
        Try
            'where コンボボックス連動処理解除
            setWhereComboHandle(False)

            'key no コンボボックス連動処理解除
            setKeyNoComboHandle(False)

            'レコードデータセット
            scr.setGroupDBData(Me.grpWhere.Name)

            'where コンボボックスデータセット
            makeWhereCombo()

            'key no コンボボックスデータセット
            makeKeyNoCombo()

            'where コンボボックス連動処理設定
            setWhereComboHandle(True)

            'key no コンボボックス連動処理設定
            setKeyNoComboHandle(True)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：該当データ単レコードすべて取得
    '/*******************************************/
    Public Overridable Sub getListData()
        ' The filter starts from the where combo conditions and adds the selected key. In mode 1
        ' it also adds KeyNo under txtDetailKey's name. The hash is kept in ListWHash, and only
        ' row 0 of the result is read into ListDr.
        Try
            Dim tmpWHash As IT2EXHashTable

            'レコードデータセット
            tmpWHash = New IT2EXHashTable
            tmpWHash = scr.getComboSQLWhere(grpWhere.Name)
            scr.setDBWhereHashWithComboBox(cboKeyNo, tmpWHash, "")
            If DispayMode = 1 Then
                scr.setSingleBindDBWhere(txtDetailKey.Name, KeyNo, tmpWHash)
            End If

            scr.setSingleDBData(Me.grpList.Name, tmpWHash)
            ListWHash = tmpWHash
            scr.getSingleDBDataRow(Me.ListDr, Me.grpList.Name, 0)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(LISTデータ取得失敗)" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Close()
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：該当データ明細レコードすべて取得
    '/*******************************************/
    Public Overridable Sub getDetailData()
        Try
            Dim tmpWHash As IT2EXHashTable

            'レコードデータセット
            tmpWHash = New IT2EXHashTable
            ' The detail filter is taken from txtDetailKey.Text, so the list data must already be
            ' bound when this runs. The hash is kept in DetailWHash.
            scr.setSingleBindDBWhere(Me.grpDetails.Name, txtDetailKey.Text, tmpWHash)
            scr.setGridDBData("mrTmpl_Details1", tmpWHash)
            DetailWHash = tmpWHash
            ' The grid rows go into DetailsDataDataRowAry, which setDetailShow binds. The
            ' grpDetails group rows go separately into DetailDrAry.
            scr.getGridDBDataRowAry(DetailsDataDataRowAry, "mrTmpl_Details1", False)

            scr.getGroupDBDataRowArray(Me.DetailDrAry, Me.grpDetails.Name)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(Detailデータ取得失敗)" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Close()
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：該当データ単レコード表示
    '/*******************************************/
    Public Overridable Sub setDisplayShow()
        ' The order matters: required-input marks are reset, the list data is loaded and bound,
        ' and only then is the detail data read, since getDetailData filters on txtDetailKey.Text.
        ' Detail row 0 is shown, paging is set, and the groups that NoDataShow disabled are
        ' re-enabled.
        Try
            'DB読み込み
            DisplayInit()

            getListData()

            'LIST表示
            setListShow()
            getDetailData()

            setDetailShow(0)

            '' difine paging
            setPaging()

            Me.grpList.Enabled = True
            Me.grpDetails.Enabled = True
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(LIST表示失敗)" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Close()
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：該当データ単レコード表示
    '/*******************************************/
    Public Overridable Sub setListShow()
        Try
            ' The list controls in ListObjCollection are bound to data row 0, the only row
            ' getListData read.
            scr.setSingleObjectDataBind(Me.ListObjCollection, 0)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(LIST表示失敗)" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Close()
        End Try
    End Sub


    '/*******************************************/
    '//処理内容：明細表示
    '/*******************************************/
    Public Overridable Sub setDetailShow(ByVal dataRowNo As Integer)
        '' MultiRow の Header です
        Try
            'ステータス表示内容作成
            MakeStatus()
            ' データバインド
            ' Default Template
            scr.setGirdDataBind("mrTmpl_Details1", Me.DataSet1.Tables("Table1"), DetailsDataDataRowAry, "")
            ' The detail binding happens before the length check, so an empty result still binds
            ' and then shows a warning. A Nothing array throws instead, and the catch closes the
            ' form.
            DetailRowNo = dataRowNo
            'レコードが0以下の場合はエラー
            If DetailsDataDataRowAry.Length <= 0 Then
                MsgBox("予期せぬエラーが発生しました。該当する明細情報が存在しません", MsgBoxStyle.Exclamation, Me.Text)
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(Detail表示失敗)" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Close()
        End Try
    End Sub

    'ステータスの表示内容を作成
    Public Overridable Sub MakeStatus()

    End Sub

    '/*******************************************/
    '//処理内容：LIST部の入力必須表示初期化
    '/*******************************************/
    Public Overridable Sub DisplayInit()
        Try
            ' Clears the required-input marks on the list controls, both before a new record is
            ' shown and when there is no data.
            scr.initInputMustBe(grpList.Controls)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(LIST表示失敗)" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Close()
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：該当データがない
    '/*******************************************/
    Public Overridable Sub NoDataShow()
        ' Does the reverse of setDisplayShow's last step: the list group is disabled, and the
        ' grpDetails objects are hidden through scr before that group is disabled.
        Try
            DisplayInit()
            grpList.Enabled = False
            scr.setGroupObjectVisibleFlase(grpDetails.Name, 0)
            grpDetails.Enabled = False
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(LIST表示失敗)" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Close()
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：Back,Nextボタンクリック
    '/*******************************************/
    Private Sub ctlToolBar2_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolbtnB.ButtonClick
        Try
            ' The clicked button's position in toolbtnB is used as MoveData's mode, so 0 is Back
            ' and 1 is Next. Exceptions that MoveData rethrows end here and close the form.
            MoveData(Me.toolbtnB.Buttons.IndexOf(e.Button))
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(LIST表示失敗)" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Nothing moves unless pending edits are discarded or there are none. The change flag is then
    ''' cleared, and the index change raises KeyNoComboChanged, which reloads the display. At the
    ''' first or last item the index stays the same and nothing reloads.
    ''' </summary>
    Public Overridable Sub MoveData(ByVal mode As Integer) '0:back 1:next
        Try
            If DataNextEditCheck() = False Then
                Exit Sub
            End If
            blnDataChange = False


            Select Case mode
                Case 0
                    '一行前のデータ
                    If Me.cboKeyNo.SelectedIndex > 0 Then
                        Me.cboKeyNo.SelectedIndex = Me.cboKeyNo.SelectedIndex - 1
                    End If
                Case 1
                    '一行先のデータ
                    If Me.cboKeyNo.Items.Count > Me.cboKeyNo.SelectedIndex + 1 Then
                        Me.cboKeyNo.SelectedIndex = Me.cboKeyNo.SelectedIndex + 1
                    End If

            End Select

        Catch ex As Exception
            ' Only the message is carried forward to the caller, ctlToolBar2_ButtonClick, not the
            ' original stack trace.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    '/*******************************************/
    '//処理内容：前か次のレコードへ移動する前のデータ変更チェック
    '/*******************************************/
    Public Overridable Function DataNextEditCheck() As Boolean
        ' Returns True when nothing has changed or the user answers Yes. It returns False when the
        ' user answers No, and also when an exception occurs, which blocks moving and closing.
        Try
            'データ変更がある場合
            If blnDataChange Then
                If MsgBox("編集中です。編集中の情報を破棄してもよろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Me.Text) <> MsgBoxResult.Yes Then
                    Return False
                Else
                    Return True
                End If
            End If
            Return True
        Catch ex As Exception
            '何もしない
        End Try
        Return False
    End Function

    '/*******************************************/
    '//処理内容：閉じるボタンクリック
    '/*******************************************/
    Private Sub ctlToolBar_Exit_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolBtn1.ButtonClick

        '変更チェック
        If DataNextEditCheck() = False Then
            ' After the user confirms, blnDataChange is cleared so that OnClosing, which runs
            ' during Close, does not ask the same question again.
            Exit Sub
        End If
        '編集フラグOff
        Me.cboKeyNo.setLeaveEvent(False)
        blnDataChange = False

        'フォームクローズ
        Me.Close()

    End Sub

    ''' <summary>
    ''' This covers closes that do not come from the exit button. Cancel is set before the base
    ''' call, so Closing event handlers see it. The end history entry is written only when the close
    ''' goes ahead.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)

        '編集中の破棄が確認されなければ終了を取り消す
        If DataNextEditCheck() = False Then
            e.Cancel = True
        End If

        MyBase.OnClosing(e)

        If Not e.Cancel Then
            Me.Info.setProcHistory(Me.Text, "画面終了", 0)
        End If

    End Sub

    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

    End Sub
#End Region

End Class
