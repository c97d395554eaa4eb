' Drives a search-and-detail screen in two modes. MakeInitDisplay builds the screen controller scr
' from Info, sets up the groups and toolbar, then either loads one record by KeyNo (DispayMode 1)
' or loads the where and key combo boxes for searching. Changing a where combo re-queries the rows
' behind the key combo, and choosing a key loads its list row and detail rows through
' setDisplayShow. The prev/next toolbar buttons step the key combo's index, which fires
' KeyNoComboChanged, and DataNextEditCheck guards them and closing against losing edits. The combo
' handlers are detached while combos are filled and reattached afterwards, so filling never
' triggers a search.
Option Strict Off
Option Explicit On
Imports System.Math
Imports IT2ShareInfo
Imports System.IO
Imports Microsoft.VisualBasic.ControlChars
Imports GrapeCity.Win.MultiRow

Partial Public Class frmBaseDetails
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The body does not call MyBase.OnLoad, so the form's Load event is never raised; setup
    ''' happens only when MakeInitDisplay is called.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
    End Sub

    '''<summary>
    '''<para>[処理概要]：基本情報検索画面の描画に必要な初期設定を行う(情報付き)</para>
    ''' </summary>
    Public Overridable Sub MakeInitDisplay()
        Try
            ' Every other method uses scr, so MakeInitDisplay has to run before any of them.
            scr = New clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            ' The screen definition is read from an XML file named DISPLAY_ID plus ".xml" in the
            ' chain's XML folder.
            scr.initScreen(Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID + ".xml"))
            'OEM対応
            If Info.SYSTEM_OEM_FLG = 1 Then
                ' When the OEM flag is 1, the icon, background, panel and toolbar image list are
                ' swapped, and the exit button's image index is reset to match the new list.
                scr.setOEMProperty(Me.Icon, Me.BackgroundImage, Me.ctlPanel)
                toolBtn1.ImageList = Me.oemImageList
                ' 終了ボタンのimgindex = 0に変更
                tbbExit.ImageIndex = 0
            End If
            ' The title also serves as the caption of every message box and as the key of the
            ' history entries.
            Me.Text = scr.getMyTitle()
            scr.setGroupBoxAllObjectProperty(grpWhere, False)
            scr.setGroupBoxAllObjectProperty(grpList, False)
            ' The where and list groups are set up with False and the details group with True.
            scr.setGroupBoxAllObjectProperty(grpDetails, True)
            scr.setSimpleObjectProperty(cboKeyNo)
            scr.setSimpleObjectProperty(lblKeyNo)
            ' These three calls run before any data is loaded: the where combos must be registered
            ' before getComboSQLWhere can read them, and the list collection must exist before
            ' setListShow binds it.
            setComboWhereGroup()
            setListObject2Collection()
            setToolButton()
            Select Case DispayMode
                ' Single-record mode hides navigation and the where area, then loads only the row
                ' for KeyNo.
                Case 1
                    setBackNextButtonVisible(False)  '前処理後処理ボタン非表示
                    setCboWhereVisible(False)
                    setComboMakeDataRowAryFromListForm()
                Case Else
                    ' Clearing blnNoMsg keeps the first empty result from showing a message;
                    ' makeKeyNoCombo sets the flag again so later empty searches do show one.
                    blnNoMsg = False
                    setComboMakeDataRowAry()
                    ' Nothing is selected yet, so the list and detail areas start cleared and
                    ' disabled.
                    NoDataShow()
            End Select

            ' The start is logged only if every setup step succeeded.
            Info.setProcHistory(Me.Text, "画面開始", 0)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            ' The setup helpers below use the same catch: show the error and dispose the form
            ' rather than leave it half built.
            Me.Dispose()
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：基本情報検索画面の描画に必要なツールバーの初期設定を行う</para>
    ''' </summary>
    Public Overridable Sub setToolButton()
        ' Navigation starts disabled and registration hidden; setBackNextButton re-enables
        ' navigation once a key is chosen.
        Try
            'ツールボタンを使用不可にする
            setBackNextButtonEnabled(False)

            setRecButtonEnabled(False)
            setRecButtonVisible(False)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    Public Overridable Sub setComboWhereGroup()
        Try
            ' Registers each of the four where combos with the where group, so getComboSQLWhere
            ' can later build a condition from all of them.
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere1)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere2)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere3)
            scr.setComboSQLWhereGroup(grpWhere.Name, cboWhere4)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    Public Overridable Sub setListObject2Collection()
        Try
            ' Collects the list group's controls, then adds the three total boxes. The keys are
            ' control names, so a name already in the collection makes Add raise an error, and the
            ' catch disposes the form.
            scr.setCollectionInGroupBox(ListObjCollection, grpList)
            ListObjCollection.Add(txtTotal1, txtTotal1.Name)
            ListObjCollection.Add(txtTotal2, txtTotal2.Name)
            ListObjCollection.Add(txtTotal3, txtTotal3.Name)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    '''<summary>
    '''<para>Keyのコンボボックスより、前処理後処理ボタンの操作機能</para>
    ''' </summary>
    Public Overridable Sub setBackNextButton()
        Try
            If cboKeyNo.Items.Count >= 0 Then
                ' Next is enabled only while an item follows the selection. With 3 items: index 2
                ' gives 3 > 3, so it is disabled; index -1 gives 3 > 0, so it is enabled.
                If cboKeyNo.Items.Count > cboKeyNo.SelectedIndex + 1 Then
                    toolbtnB.Buttons(1).Enabled = True
                Else
                    toolbtnB.Buttons(1).Enabled = False
                End If
                ' Back needs an item before the selection, so it is off at index 0 and at -1.
                If cboKeyNo.SelectedIndex > 0 Then
                    toolbtnB.Buttons(0).Enabled = True
                Else
                    toolbtnB.Buttons(0).Enabled = False
                End If
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：前処理後処理ボタンの表示不可設定</para>
    ''' </summary>
    Public Overridable Sub setBackNextButtonVisible(ByVal visibleFlg As Boolean)
        Try
            toolbtnB.Visible = visibleFlg
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：前処理後処理ボタンの機能使用不可設定</para>
    ''' </summary>
    Public Overridable Sub setBackNextButtonEnabled(ByVal EnabledFlg As Boolean)
        Try
            ' Sets both buttons together, whatever the current key position.
            toolbtnBack.Enabled = EnabledFlg
            toolbtnNext.Enabled = EnabledFlg
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：登録ボタンの機能使用不可設定</para>
    ''' </summary>
    Public Overridable Sub setRecButtonEnabled(ByVal EnabledFlg As Boolean)
        Try
            ' The record button and ToolBarButton2 are always switched together.
            toolbtnRec.Enabled = EnabledFlg
            ToolBarButton2.Enabled = EnabledFlg
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：登録ボタンの表示不可設定</para>
    ''' </summary>
    Public Overridable Sub setRecButtonVisible(ByVal visibleFlg As Boolean)
        Try
            toolbtnRec.Visible = visibleFlg
            ToolBarButton2.Visible = visibleFlg

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：条件設定機能領域の使用可不可設定</para>
    ''' </summary>
    Public Overridable Sub setCboWhereEnabled(ByVal EnabledFlg As Boolean)
        Try
            grpWhere.Enabled = EnabledFlg
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：条件設定機能領域の表示不可設定</para>
    ''' </summary>
    Public Overridable Sub setCboWhereVisible(ByVal visibleFlg As Boolean)
        Try
            grpWhere.Visible = visibleFlg
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：whereコンボボックスのイベントハンドルのon/off</para>
    ''' </summary>
    Public Overridable Sub setWhereComboHandle(ByVal setMode As Boolean)
        Try
            ' Attaching twice would run WhereComboChanged twice per change, so callers always
            ' detach before filling and reattach once afterwards.
            If setMode = True Then
                AddHandler cboWhere1.SelectedIndexChanged, AddressOf WhereComboChanged
                AddHandler cboWhere2.SelectedIndexChanged, AddressOf WhereComboChanged
                AddHandler cboWhere3.SelectedIndexChanged, AddressOf WhereComboChanged
                AddHandler cboWhere4.SelectedIndexChanged, AddressOf WhereComboChanged
            Else
                RemoveHandler cboWhere1.SelectedIndexChanged, AddressOf WhereComboChanged
                RemoveHandler cboWhere2.SelectedIndexChanged, AddressOf WhereComboChanged
                RemoveHandler cboWhere3.SelectedIndexChanged, AddressOf WhereComboChanged
                RemoveHandler cboWhere4.SelectedIndexChanged, AddressOf WhereComboChanged
            End If
        Catch ex As Exception
            ' Unlike the setup helpers, a failure here only reports the error and leaves the form
            ' open.
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End Try

    End Sub

    '''<summary>
    '''<para>[処理概要]：Keyコンボボックスのイベントハンドルのon/off</para>
    ''' </summary>
    Public Overridable Sub setKeyNoComboHandle(ByVal setMode As Boolean)
        Try
            If setMode = True Then
                AddHandler cboKeyNo.SelectedIndexChanged, AddressOf KeyNoComboChanged
            Else
                RemoveHandler cboKeyNo.SelectedIndexChanged, AddressOf KeyNoComboChanged
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：いづれかのwhereコンボボックスが変更した場合の再検索処理</para>
    ''' </summary>
    Public Overridable Sub WhereComboChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        grpWhere.Focus()

        Try
            ' Clearing the key first means the old selection no longer matches the new filter.
            ' Because the key handler is attached, moving the index to -1 raises
            ' KeyNoComboChanged, which clears the display.
            cboKeyNo.Text = ""
            cboKeyNo.SelectedIndex = -1
            setPagingOff()
            ' The condition is built from the current values of all four where combos, and the
            ' rows it matches replace ComboMakeDataDrAry before the key list is rebuilt from them.
            Dim ht As WeldeVio.IT2EXHashTable = scr.getComboSQLWhere(grpWhere.Name)
            scr.getGroupDBDataRowArray(ComboMakeDataDrAry, grpWhere.Name, ht)
            makeKeyNoCombo()
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：いづれかのkeyコンボボックスが変更した場合の画面表示処理</para>
    ''' </summary>
    Public Overridable Sub KeyNoComboChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        grpWhere.Focus()
        Try
            ' The page is reset before the data is shown, because setDetailShow counts visible
            ' detail rows from the current page number.
            txtPageNow.ValueText = 1
            ' An empty key, either by index or by blank text, clears the screen instead of
            ' querying.
            If cboKeyNo.SelectedIndex < 0 Or cboKeyNo.Text.Trim = "" Then
                NoDataShow()
            Else
                setDisplayShow()
            End If
            ' Button states are refreshed after every key change, including a cleared one.
            setBackNextButton()
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：それぞれのwhereコンボボックスのデータを取得処理</para>
    ''' </summary>
    Public Overridable Sub makeWhereCombo()
        Try
            ' Loads the where group's rows into ComboMakeDataDrAry and fills the where combos from
            ' them; the same array then feeds makeKeyNoCombo.
            scr.getGroupDBDataRowArray(ComboMakeDataDrAry, grpWhere.Name)
            scr.setComboBoxItemFromDataRowGroup(grpWhere.Name, ComboMakeDataDrAry)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：keyコンボボックスのデータ作成処理</para>
    ''' </summary>
    Public Overridable Sub makeKeyNoCombo()
        Try
            ' A Nothing array is checked before Length, because reading Length on Nothing would
            ' throw. Both empty cases clear the key combo and disable navigation.
            If IsNothing(ComboMakeDataDrAry) = True Then
                ' Only the first empty result after blnNoMsg was cleared is silent. For example,
                ' the initial search-mode load stays quiet, and a later empty where-combo search
                ' shows the message.
                If blnNoMsg = True Then
                    MsgBox("該当データがありません", MsgBoxStyle.Information, Me.Text)
                Else
                    blnNoMsg = True
                End If
                cboKeyNo.Items.Clear()
                setBackNextButtonEnabled(False)
                Exit Sub
            End If
            If ComboMakeDataDrAry.Length = 0 Then
                If blnNoMsg = True Then
                    MsgBox("該当データがありません", MsgBoxStyle.Information, Me.Text)
                Else
                    blnNoMsg = True
                End If

                cboKeyNo.Items.Clear()
                setBackNextButtonEnabled(False)
                Exit Sub
            End If
            ' With at least one row, the key combo is filled from the rows.
            scr.setComboBoxItemFromDataRow(ComboMakeDataDrAry, cboKeyNo, False)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            ' Close, unlike Dispose, goes through OnClosing, so an unsaved edit can still prompt
            ' the user and cancel the close.
            Me.Close()
            Exit Sub
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：単一呼び出し時の初期画面検索表示</para>
    ''' </summary>
    Public Overridable Sub setComboMakeDataRowAryFromListForm()
        Try
            ' Handlers are off while the combos are loaded so that filling them starts no search.
            setWhereComboHandle(False)
            setKeyNoComboHandle(False)
            Dim ht As New WeldeVio.IT2EXHashTable
            ' The where condition is built from KeyNo alone, not from the where combos.
            scr.setSingleBindDBWhere(grpWhere.Name, KeyNo, ht)
            scr.setGroupDBData(grpWhere.Name, ht)
            scr.getGroupDBDataRowArray(ComboMakeDataDrAry, grpWhere.Name)
            makeKeyNoCombo()
            ' Handlers are reattached before the index is set, so the selection below raises
            ' KeyNoComboChanged and shows the record.
            setWhereComboHandle(True)
            setKeyNoComboHandle(True)
            ' The key combo is locked so the user cannot switch records in this mode.
            cboKeyNo.Enabled = False
            ' Selects the last item: with one row, the index is 0. With no rows, it is -1, and
            ' nothing fires if the index was already -1.
            cboKeyNo.SelectedIndex = cboKeyNo.Items.Count - 1
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：各コンボボックスに値をセットする</para>
    ''' </summary>
    Public Overridable Sub setComboMakeDataRowAry()
        Try
            setWhereComboHandle(False)
            setKeyNoComboHandle(False)
            ' The where group is loaded without a condition. The where combos and the key list are
            ' both built from those rows, and nothing is selected, so no detail is shown yet.
            scr.setGroupDBData(grpWhere.Name)
            makeWhereCombo()
            makeKeyNoCombo()
            setWhereComboHandle(True)
            setKeyNoComboHandle(True)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：一覧表示で表示するデータを取得するが、表示は行わない</para>
    ''' </summary>
    Public Overridable Sub getListData()
        Try
            Dim ht As New WeldeVio.IT2EXHashTable
            ' The condition combines the where combos with the selected key. It is kept in
            ' ListWHash, and only row 0 of the result goes into ListDr.
            ht = scr.getComboSQLWhere(grpWhere.Name)
            scr.setDBWhereHashWithComboBox(cboKeyNo, ht, "")
            scr.setSingleDBData(grpList.Name, ht)
            ListWHash = ht
            scr.getSingleDBDataRow(ListDr, grpList.Name, 0)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(LISTデータ取得失敗)" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
            Exit Sub
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：明細データのデータを取得するが、表示は行わない</para>
    ''' </summary>
    Public Overridable Sub getDetailData()
        Try
            Dim ht As New WeldeVio.IT2EXHashTable
            ' The detail condition comes from txtDetailKey. setDisplayShow runs this after
            ' setListShow, so the box holds whatever value the list binding left in it.
            scr.setSingleBindDBWhere(grpDetails.Name, txtDetailKey.Text, ht)
            scr.setGroupDBData(grpDetails.Name, ht)
            ' The condition is kept in DetailWHash, and the matching rows replace DetailDrAry.
            DetailWHash = ht
            scr.getGroupDBDataRowArray(DetailDrAry, grpDetails.Name)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(Detailデータ取得失敗)" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
            Exit Sub
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：検索後の描画に必要な処理</para>
    ''' </summary>
    Public Overridable Sub setDisplayShow()
        Try
            ' The order matters: clear, fetch list, bind list, fetch detail using the list's key,
            ' show the first detail row, then set paging from the detail count.
            DisplayInit() '初期化処理
            getListData()
            setListShow()
            getDetailData()
            setDetailShow(0)
            setPaging()

            ' The groups are enabled only after every step succeeded; on failure the form closes.
            grpList.Enabled = True
            grpDetails.Enabled = True
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(LIST表示失敗)" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
            Exit Sub
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：ListBoxに一覧データを出力する</para>
    ''' </summary>
    Public Overridable Sub setListShow()
        Try
            scr.setSingleObjectDataBind(ListObjCollection, 0)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(LIST表示失敗)" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
            Exit Sub
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：明細画面に明細情報を表示する処理</para>
    ''' </summary>
    Public Overridable Sub setDetailShow(ByVal dataRowNo As Integer)
        Try
            ' Binds the detail controls to the given row of DetailDrAry and records that row in
            ' DetailRowNo after MakeStatus runs.
            scr.setGroupObjectDataBind(grpDetails.Name, DetailDrAry, dataRowNo)
            MakeStatus()
            DetailRowNo = dataRowNo
            ' Pages hold 9 rows, so the count passed is the total minus the rows on earlier pages.
            ' For example, with 23 rows, page 1 passes 23 and page 3 passes 23 − 18 = 5.
            scr.setGroupObjectVisibleFlase(grpDetails.Name, scr.getGroupDBDataCount(grpDetails.Name) - ((txtPageNow.ValueText - 1) * 9))
            setScrollBar()
            ' The zero-row warning comes after binding, so the emptied detail area is already in
            ' place when it appears.
            If scr.getGroupDBDataCount(grpDetails.Name) <= 0 Then
                MsgBox("予期せぬエラーが発生しました。該当する明細情報が存在しません", MsgBoxStyle.Exclamation, Me.Text)
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(Detail表示失敗)" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
            Exit Sub
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：明細に該当データがあった場合に表示するステータス表示</para>
    '''</summary>
    Public Overridable Sub MakeStatus()
    End Sub
    'オーバーライドで処理を追加するようにする
    '''<summary>
    '''<para>[処理概要]：表示されているデータをクリアする処理</para>
    ''' </summary>
    Public Overridable Sub DisplayInit()
        Try
            ' Both the list and detail controls are reset through initInputMustBe.
            scr.initInputMustBe(grpList.Controls)
            scr.initInputMustBe(grpDetails.Controls)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(LIST表示失敗)" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
            Exit Sub
        End Try
    End Sub

    '''<summary>
    '''<para>[処理概要]：対象データがみつからなかった場合のデータクリア設定</para>
    ''' </summary>
    Public Overridable Sub NoDataShow()
        Try
            DisplayInit()
            grpList.Enabled = False
            ' A count of 0 is passed for the detail rows, as in setDetailShow, and both groups are
            ' disabled until a key is chosen.
            scr.setGroupObjectVisibleFlase(grpDetails.Name, 0)
            grpDetails.Enabled = False
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(LIST表示失敗)" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
            Exit Sub
        End Try
    End Sub

    Private Sub ctlToolBar2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolbtnB.ButtonClick
        '前処理後処理ボタンのｸﾘｯｸｲﾍﾞﾝﾄ

        Try
            ' Moving to another key would discard unsaved edits, so the user is asked first.
            If DataNextEditCheck() = False Then Exit Sub
            ' The edit flag is cleared before the index changes, because the change raises
            ' KeyNoComboChanged and reloads the screen.
            blnDataChange = False
            Select Case toolbtnB.Buttons.IndexOf(e.Button)
                Case 0  '前処理（後処理）
                    ' Back stops at the first item. Next relies on setBackNextButton having
                    ' enabled it only when an item follows.
                    If cboKeyNo.SelectedIndex > 0 Then
                        cboKeyNo.SelectedIndex = cboKeyNo.SelectedIndex - 1
                    End If
                Case 1  '後処理（前処理）
                    cboKeyNo.SelectedIndex = cboKeyNo.SelectedIndex + 1
            End Select
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(LIST表示失敗)" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Close()
            Exit Sub
        End Try

    End Sub

    Public Overridable Function DataNextEditCheck() As Boolean
        Try
            ' With no pending edits, moving on is allowed without asking. If an exception is
            ' caught, the function returns its default value, False.
            If blnDataChange = True Then
                If MsgBox("編集中です。編集中の情報を破棄してもよろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return True
            End If
        Catch ex As Exception
        End Try
    End Function

    Private Sub ctlToolBar_Exit_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolBtn1.ButtonClick

        ' Exiting clears the edit flag after confirmation so that OnClosing does not ask a second
        ' time.
        If DataNextEditCheck() = True Then
            blnDataChange = False
            Me.Close()
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' MyBase.OnClosing is not called, so the Closing event is not raised for this form.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        If DataNextEditCheck() = True Then
        Else
            ' Closing is cancelled when the user keeps the edits; nothing is written to the
            ' history then.
            e.Cancel = True
            Exit Sub
        End If
        ' The end is logged only when the close goes ahead.
        Info.setProcHistory(Me.Text, "画面終了", 0)
    End Sub

    ''' <summary>
    ''' MyBase.OnClosed is not called, so the Closed event is not raised.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)

    End Sub

    Public Overridable Sub setPaging()

        Try
            ' Paging starts above 9 detail rows; exactly 9 rows fit on one page and hide all
            ' paging controls.
            If scr.getGroupDBDataCount(grpDetails.Name) > 9 Then
                Dim math As WeldeVio.ClsFuncMathematics
                math = New WeldeVio.ClsFuncMathematics()

                ' The page count is the row count divided by 9 and rounded up. For example, 23
                ' rows give 2.56, so 3 pages.
                txtPageMax.ValueText = math.RoundUp(scr.getGroupDBDataCount(grpDetails.Name) / 9, 0)
                txtPageNow.ValueText = 1

                txtPageMax.Visible = True
                txtPageNow.Visible = True
                lblPaging.Visible = True
                ' On page 1 there is no previous page, so only the next arrow is shown.
                picBefore.Visible = False
                picNext.Visible = True

            Else    'ページングを行わない場合
                txtPageMax.Visible = False
                txtPageNow.Visible = False
                lblPaging.Visible = False
                picBefore.Visible = False
                picNext.Visible = False
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(ページング機能)" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End Try

    End Sub

End Class
