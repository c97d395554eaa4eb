' Lists order shipments in one of three views chosen by radio button (rdbNoFix, rdbFixed,
' rdbSended), lets the user tick per-row checkboxes, and writes the ticked changes to the database
' in one transaction. A search (btnSearch_Click or dispList) turns the view into ship-date
' conditions, loads rows through scr into ListDataDataRowAry, rewrites the STATUS and
' CKOL_DELV_FORM_CD codes into display text, sets up paging and binds the first page. Ticking a
' checkbox stores Now or DBNull in the row's bound chkColA column, and ShipFixed later turns those
' values into UPDATE statements. Checkbox handlers are detached before every reload and attached
' again afterward, so binding data to the controls does not fire chkColA_CheckedChanged and
' overwrite rows. ListRowNo links a checkbox's position on the page back to its row in the array.
Option Explicit On 

Imports IT2ShareInfo.clsShareInfo
Imports WeldeVio.clsStringUtil
Imports WeldeVio.clsDateUtil
Imports ZenmeRa

Public Class FrmOrderShipment
    Inherits FrmBaseList

    ''' <summary>
    ''' Index in ListDataDataRowAry of the row shown at the top of the current page. setListShow
    ''' sets it, and chkColA_CheckedChanged adds a checkbox's row number to it.
    ''' </summary>
    Private ListRowNo As Integer

    ''' <summary>
    ''' Checkboxes in grpList whose names contain "chkColA", keyed by control name. OnLoad builds it
    ''' once and setCheckBoxChecked reads it. setHandleOn and setHandleOff declare a local of the
    ''' same name instead of using this field.
    ''' </summary>
    Private ctlList As Collection

    ''' <summary>
    ''' Set to the index of the clicked ctlToolBer button. In the code shown it only chooses which
    ''' message to display; the radio buttons decide what ShipFixed writes.
    ''' </summary>
    Private proc_mode As Integer = PROC_FIX
    Private Const PROC_FIX As Integer = 0
    Private Const PROC_FixClear As Integer = 1
    Private Const PROC_SendClear As Integer = 1

    Private SearchFlg As Boolean = False

#Region " Windows フォーム デザイナによって生成されたコード "

    ''' <summary>
    ''' The base form receives the shared info before InitializeComponent runs. DISPLAY_ID must be
    ''' set before the form loads, because OnLoad uses it to find DISPLAY_ID &amp; ".xml" under
    ''' Info.DIR_CHAIN_XML.
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で、初期化を追加します。
        DISPLAY_ID = "DISP_FrmOrderShipment"

        DISPLAY_NAME = "OrderShipment"
    End Sub

#End Region

    ''' <summary>
    ''' The order of steps matters: scr has to be created and initialized from the XML before any
    ''' other scr call. After that, the combos, the no-data state and the checkbox collection are
    ''' set up with all handlers off.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        '自分の画面クラスのインスタンスを作る
        scr = New GarleDex.clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
        '自分の画面クラスを初期化する（使わないでほしい　形式でDBからＴＢＬ設定を読み込む）
        scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
        '画面PGのフォームのTextプロパティをタイトルとする。
        Me.Text = scr.getMyTitle()
        '検索項目は使用不可にしておく
        scr.setGroupBoxAllObjectProperty(Me.GrpWhereAdd, False)

        '一覧は常に操作可能
        scr.setGroupBoxAllObjectProperty(Me.grpList, True)

        setComboWhereGroup()

        '検索項目は使用不可にしておく
        Me.GrpWhereAdd.Enabled = False
        ' NoDataShow below sets grpList.Enabled back to False, so the list still starts disabled
        ' until a search returns rows.
        Me.grpList.Enabled = True

        'LOG
        Info.setProcHistory(Me.Text, "画面開始", 0)

        'イベントハンドラOFF
        setWhereAddComboHandle(False)

        '一覧データなしとする
        Call NoDataShow()

        'イベントハントラオフ
        Call setHandleOff()

        'チェックBOXコレクション作成
        ctlList = New Collection
        With grpList
            For Each ctl As Object In .Controls
                ' This matches any control whose name contains "chkColA" anywhere. Names must be
                ' unique, because Collection.Add throws when a key is added twice.
                If ctl.name.ToString.IndexOf("chkColA") >= 0 Then
                    ctlList.Add(ctl, ctl.name)
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Builds the list for the selected view from scratch. Any exception shows a message and
    ''' disposes the whole form, not just this search.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            '最初に集計コンボボックス設定
            'チェック項目ハンドラOFF
            setHandleOff()
            '検索可能フラグON
            SearchFlg = True
            '一覧初期表示
            If rdbNoFix.Checked = False And rdbFixed.Checked = False And rdbSended.Checked = False Then
                ' If no view is selected the search stops without a message. The checkbox handlers
                ' stay detached because setHandleOff already ran.
                Exit Sub
            End If

            '条件初期値設定
            Dim whereHash As New WeldeVio.IT2EXHashTable
            ' The fixed view pairs a "NOT"-flagged DBNull condition on the fix-date column with a
            ' plain DBNull condition on the send-date column. The other two views each set one
            ' condition. scr.getExtraValue supplies the actual column names.
            If rdbFixed.Checked = True Then
                whereHash.Add(scr.getExtraValue("SHIPFIX_DATE"), DBNull.Value, "NOT")
                whereHash.Add(scr.getExtraValue("SHIPSEND_DATE"), DBNull.Value)
            ElseIf rdbNoFix.Checked = True Then
                whereHash.Add(scr.getExtraValue("SHIPFIX_DATE"), DBNull.Value)
            ElseIf rdbSended.Checked = True Then
                whereHash.Add(scr.getExtraValue("SHIPSEND_DATE"), DBNull.Value, "NOT")
            End If

            ' The group data is reloaded first. The aggregate combos are then rebuilt with their
            ' handlers off, so filling them does not call WhereAddComboChanged.
            scr.setGroupDBData(Me.grpList.Name, whereHash)
            'コンボボックス設定
            '一覧データがある場合コンボの設定
            setWhereAddComboHandle(False)
            '集計コンボボックス作成
            Call makeWhereAddCombo()
            Call CboSort()
            'ステータスを変換
            Call setStatus()
            'ケースを変換
            Call setPacking()
            '改ページ表示
            Call setPaging()
            '一覧表示(最初の行にフォーカスセット)
            Call setListShow(0)
            ' This test runs after setListShow(0), so an empty result has already been bound and
            ' hidden before the message appears. The early exit leaves the combo and checkbox
            ' handlers detached.
            If Me.ListDataDataRowAry.Length = 0 Then
                MsgBox("該当データがありません", MsgBoxStyle.Information, Me.Text)
                Exit Sub

            End If

            '重複行に対して削除マークを発生
            Call setDeleteUnit()
            '行背景色を変更
            Call setStatusColor()
            'イベントハンドラON
            Call setWhereAddComboHandle(True)
            '背景色を白にする
            Call setListEnabled(True)
            'ボタン表示
            If Me.ListDataDataRowAry.Length <> 0 Then
                ' setButtonEnabled(True) chooses between the Fix and Release buttons according to
                ' the selected view.
                Call setButtonEnabled(True)
            Else
                Call setButtonEnabled(False)
                Me.GrpWhereDate.Enabled = True
            End If
            'チェックBOXイベントON
            Call setHandleOn()

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads rows the same way as btnSearch_Click. It ends by enabling GrpWhereDate, but does not
    ''' change the buttons, the list enabling or the checkbox handlers, so the handlers removed at
    ''' its start stay removed.
    ''' </summary>
    Public Overrides Sub dispList()
        Try
            '最初に集計コンボボックス設定
            'チェック項目ハンドラOFF
            setHandleOff()

            '検索可能フラグON
            SearchFlg = True

            '一覧初期表示
            If rdbNoFix.Checked = False And rdbFixed.Checked = False And rdbSended.Checked = False Then
                Exit Sub
            End If

            '条件初期値設定
            Dim whereHash As New WeldeVio.IT2EXHashTable

            ' Same ship-date conditions as the search button for the selected view.
            If rdbFixed.Checked = True Then
                whereHash.Add(scr.getExtraValue("SHIPFIX_DATE"), DBNull.Value, "NOT")
                whereHash.Add(scr.getExtraValue("SHIPSEND_DATE"), DBNull.Value)
            ElseIf rdbNoFix.Checked = True Then
                whereHash.Add(scr.getExtraValue("SHIPFIX_DATE"), DBNull.Value)
            ElseIf rdbSended.Checked = True Then
                whereHash.Add(scr.getExtraValue("SHIPSEND_DATE"), DBNull.Value, "NOT")
            End If
            scr.setGroupDBData(Me.grpList.Name, whereHash)
            'コンボボックス設定
            '一覧データがある場合コンボの設定
            setWhereAddComboHandle(False)

            '集計コンボボックス作成
            Call makeWhereAddCombo()
            Call CboSort()
            'ステータスを変換
            Call setStatus()
            'ケースを変換
            Call setPacking()
            '改ページ表示
            Call setPaging()
            '一覧表示(最初の行にフォーカスセット)
            Call setListShow(0)
            If Me.ListDataDataRowAry.Length = 0 Then
                MsgBox("該当データがありません", MsgBoxStyle.Information, Me.Text)
                Exit Sub
            End If

            '重複行に対して削除マークを発生
            Call setDeleteUnit()

            '行背景色を変更
            Call setStatusColor()
            'イベントハンドラON
            Call setWhereAddComboHandle(True)

            Me.GrpWhereDate.Enabled = True

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Converts STATUS codes in place into display labels: "1" becomes the fixed label, "2" the
    ''' sent label, any other value the unfixed label, and DBNull becomes "". A second pass over the
    ''' same rows would turn the labels themselves into the unfixed label, so run it only once per
    ''' fresh load.
    ''' </summary>
    Private Function setStatus()
        Try
            Dim shipStatus As String = "STATUS"
            Dim i As Integer
            For i = 0 To ListDataDataRowAry.Length - 1
                If Not IsDBNull(ListDataDataRowAry(i).Item(shipStatus)) Then
                    If ListDataDataRowAry(i).Item(shipStatus) = "1" Then
                        ListDataDataRowAry(i).Item(shipStatus) = "確定済"
                    ElseIf ListDataDataRowAry(i).Item(shipStatus) = "2" Then
                        ListDataDataRowAry(i).Item(shipStatus) = "送信済"
                    Else
                        ListDataDataRowAry(i).Item(shipStatus) = "未確定"
                    End If
                Else
                    ListDataDataRowAry(i).Item(shipStatus) = ""
                End If
            Next
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

        End Try
    End Function

    ''' <summary>
    ''' Converts CKOL_DELV_FORM_CD in place: "1" becomes the case label and everything else,
    ''' including DBNull and, for example, "2", becomes "". Like setStatus, it must run only once on
    ''' a fresh set of rows.
    ''' </summary>
    Private Function setPacking()
        Try
            Dim shipPacking As String = "CKOL_DELV_FORM_CD"
            Dim i As Integer
            For i = 0 To ListDataDataRowAry.Length - 1
                If Not IsDBNull(ListDataDataRowAry(i).Item(shipPacking)) Then
                    If ListDataDataRowAry(i).Item(shipPacking) = "1" Then
                        ListDataDataRowAry(i).Item(shipPacking) = "ケース"
                    Else
                        ListDataDataRowAry(i).Item(shipPacking) = ""
                    End If
                Else
                    ListDataDataRowAry(i).Item(shipPacking) = ""
                End If
            Next
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)

        End Try
    End Function

    ''' <summary>
    ''' Resets the list to the empty state. It disables the buttons, clears the input markers, hides
    ''' every row object (a visible count of 0) and disables grpList.
    ''' </summary>
    Private Sub NoDataShow()
        Try
            setButtonEnabled(False)
            scr.initInputMustBe(Me.grpList.Controls)
            scr.setGroupObjectVisibleFlase(Me.grpList.Name, 0)
            Me.grpList.Enabled = False
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCr & vbLf & ex.Message & vbCr & vbLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the pending checkbox changes for the selected view. The loop first looks for at least
    ''' one pending row. In the fixed view that is a row whose chkColA column was cleared to DBNull;
    ''' in the other two views it is a row that holds a value. For example, in the fixed view with
    ''' every row still holding its date, there is nothing to release, so a message appears and
    ''' nothing is written.
    ''' </summary>
    Private Sub ctlToolBer_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer.ButtonClick
        Try
            Dim i As Integer
            Dim FixCheckFlgON As Boolean = False
            ' Button 0 matches PROC_FIX and button 1 matches PROC_FixClear. Any other index gets
            ' no message from either Select Case.
            proc_mode = ctlToolBer.Buttons.IndexOf(e.Button)
            For i = 0 To ListDataDataRowAry.Length - 1
                If rdbFixed.Checked = True And ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("chkColA")) Is DBNull.Value Then
                    FixCheckFlgON = True
                    Exit For
                End If
                If rdbNoFix.Checked = True And Not ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("chkColA")) Is DBNull.Value Then
                    FixCheckFlgON = True
                    Exit For
                End If
                If rdbSended.Checked = True And Not ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("chkColA")) Is DBNull.Value Then
                    FixCheckFlgON = True
                    Exit For
                End If
            Next
            If FixCheckFlgON = False Then
                Select Case proc_mode
                    Case PROC_FIX
                        MsgBox("確定対象がありません", MsgBoxStyle.Information, Me.Text)
                    Case PROC_FixClear
                        MsgBox("確定解除対象がありません", MsgBoxStyle.Information, Me.Text)
                End Select
                Exit Sub
            End If

            'メインテーブル取得
            If IsNothing(Info.DBECTL) Then
                MsgBox("更新処理にてDBエラーが発生しました.", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            ' The engine is looked up by the main DB engine name that scr records for grpList.
            ' Without an engine no transaction is started.
            Dim MainEngine As clsBaseEngine = CType(Info.DBECTL.getEngine(scr.getMainDBEngineName_G(Me.grpList.Name)), clsBaseEngine)
            If IsNothing(MainEngine) Then
                MsgBox("更新処理にてDBエラーが発生しました", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            '更新前にDBのコネクションをオープンします
            MainEngine.engineTransStart()

            ' ShipFixed runs inside the transaction that was just opened. False rolls back every
            ' row it wrote, and True commits them all together.
            If ShipFixed(MainEngine) = False Then
                '異常
                'ロールバック
                MainEngine.engineTransRollBack()
                MsgBox("更新失敗", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            Else
                'コミット
                MainEngine.engineTransCommit()
                ' After a commit, the screen is cleared and the list grayed out, so the user must
                ' search again to see the new state.
                Select Case proc_mode
                    Case PROC_FIX
                        MsgBox("確定しました", MsgBoxStyle.Information, Me.Text)
                    Case PROC_FixClear
                        MsgBox("確定解除しました", MsgBoxStyle.Information, Me.Text)
                End Select
            End If

            '画面クリア
            Call dispClear()

            '背景色をグレーにする
            Call setListEnabled(False)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Button 0 checks every visible checkbox and stamps Now into chkColA for every row in the
    ''' array, including rows on other pages. Button 1 does the same with DBNull. In the sent view
    ''' only the checkboxes change, unless attached CheckedChanged handlers write the visible rows.
    ''' </summary>
    Private Sub ctlToolBer2_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer2.ButtonClick
        Try
            Dim i As Integer
            '一覧チェック
            If IsNothing(ListDataDataRowAry) = True Then
                MsgBox("データが正しく取得できていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If
            Select Case ctlToolBer2.Buttons.IndexOf(e.Button)
                Case 0
                    setCheckBoxChecked(True)
                    If rdbNoFix.Checked Then
                        For i = 0 To ListDataDataRowAry.Length - 1
                            ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("chkColA")) = Now
                        Next
                    ElseIf rdbFixed.Checked Then
                        For i = 0 To ListDataDataRowAry.Length - 1
                            ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("chkColA")) = Now
                        Next
                    End If
                Case 1
                    setCheckBoxChecked(False)
                    If rdbNoFix.Checked Then
                        For i = 0 To ListDataDataRowAry.Length - 1
                            ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("chkColA")) = DBNull.Value
                        Next
                    ElseIf rdbFixed.Checked Then
                        For i = 0 To ListDataDataRowAry.Length - 1
                            ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("chkColA")) = DBNull.Value
                        Next
                    End If
            End Select
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Only visible checkboxes change, so row objects hidden past the end of the data keep their
    ''' state. Properties are reached through late binding on Object.
    ''' </summary>
    Private Sub setCheckBoxChecked(ByVal CheckedFlg As Boolean)
        Try
            Dim ctlCheck As Object
            For Each ctlCheck In ctlList
                If ctlCheck.visible = True Then
                    ctlCheck.checked = CheckedFlg
                End If
            Next
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' With EnabledFlg True, the not-fixed view enables only Fix, the fixed view only Release, and
    ''' the sent view neither. False disables every button this method touches.
    ''' </summary>
    Private Sub setButtonEnabled(ByVal EnabledFlg As Boolean)
        Try
            toolbtnAllCheck.Enabled = EnabledFlg
            toolbtnAllClear.Enabled = EnabledFlg
            ToolBar2.Enabled = EnabledFlg
            If EnabledFlg = True Then
                If rdbNoFix.Checked = True Then
                    toolbtnFix.Enabled = True
                    toolbtnReleace.Enabled = False
                ElseIf rdbFixed.Checked = True Then
                    toolbtnFix.Enabled = False
                    toolbtnReleace.Enabled = True
                ElseIf rdbSended.Checked = True Then
                    toolbtnFix.Enabled = False
                    toolbtnReleace.Enabled = False
                End If
            Else
                toolbtnFix.Enabled = False
                toolbtnReleace.Enabled = False
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' GrpWhereDate is always set to the opposite of the list, so the date conditions can be edited
    ''' only while the list is inactive.
    ''' </summary>
    Public Sub setListEnabled(ByVal EnabledFlg As Boolean)
        Me.GrpWhereDate.Enabled = Not EnabledFlg
        Me.GrpWhereAdd.Enabled = EnabledFlg
        Me.grpList.Enabled = EnabledFlg
    End Sub


    ''' <summary>
    ''' Builds one UPDATE per pending row, using the same pending test as the toolbar. The fixed
    ''' view writes DBNull to the chkColA column, the not-fixed view writes the timestamp to
    ''' chkColA, and the sent view writes the timestamp to the chkColB column. Other rows are
    ''' skipped with Continue For.
    ''' </summary>
    Private Function ShipFixed(ByRef MyEngine As clsBaseEngine) As Boolean
        Dim dr As DataRow
        Try
            Dim updHash As New WeldeVio.IT2EXHashTable
            Dim sqlEdit As New clsSQLEdit
            Dim sql As String
            Dim whereHash As New WeldeVio.IT2EXHashTable
            '一覧チェック
            If IsNothing(ListDataDataRowAry) = True Then
                MsgBox("データが正しく取得できていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Function
            End If

            ' The time is read once, so every row updated in one run gets the same timestamp.
            Dim sysNow As DateTime = Now
            Dim i As Integer
            For i = 0 To ListDataDataRowAry.Length - 1
                sql = Nothing
                If rdbFixed.Checked = True And ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("chkColA")) Is DBNull.Value Then
                    updHash.Add(scr.getGroupBindDBColumnName("chkColA"), DBNull.Value, True, "")
                ElseIf rdbNoFix.Checked = True And Not ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("chkColA")) Is DBNull.Value Then
                    updHash.Add(scr.getGroupBindDBColumnName("chkColA"), sysNow, True, "")
                ElseIf rdbSended.Checked = True And Not ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("chkColA")) Is DBNull.Value Then
                    updHash.Add(scr.getGroupBindDBColumnName("chkColB"), sysNow, True, "")
                Else
                    Continue For

                End If
                ' The row is identified by the value of the column bound to txtColA.
                whereHash.Add(scr.getGroupBindDBColumnName("txtColA"), ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName("txtColA")), True, "")
                MyEngine.makeDataRowUpdate(dr, "ORDERSHIP_LIST_UPDATE")
                sql = sqlEdit.makeSQLUpdate(dr, updHash, ListWHash, whereHash, "")
                If MyEngine.executeSQL(sql) > 0 Then
                    Return False
                End If
            Next
            Return True
        Catch ex As Exception
            MsgBox("List更新処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Finds the array row behind the checkbox and stores Now or DBNull in the column bound to its
    ''' tag. The not-fixed branch and the fixed/sent branch write the same values.
    ''' </summary>
    Private Sub chkColA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim RowNum As Integer
        Try
            '一覧チェック
            If IsNothing(ListDataDataRowAry) = True Then
                MsgBox("データが正しく取得できていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            '該当行数をRowNumに取得
            If IsNumeric(sender.name.ToString.Replace(sender.tag, "")) Then
                RowNum = CType(sender.name.ToString.Replace(sender.tag, ""), Integer)
            Else
                MsgBox("データの取得に失敗しました", MsgBoxStyle.Exclamation, Me.Text)
            End If
            ' Row numbers on a page start at 1. For example, name "chkColA3" with tag "chkColA"
            ' gives RowNum 3, and with ListRowNo 15 the index is 15 + 3 - 1 = 17.
            Dim i As Integer = ListRowNo + RowNum - 1
            If rdbNoFix.Checked Then
                If sender.checked = True Then
                    '一覧にセットする
                    ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName(sender.tag)) = Now
                ElseIf sender.checked = False Then
                    '一覧にセットする
                    ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName(sender.tag)) = DBNull.Value
                End If
            ElseIf rdbFixed.Checked Or rdbSended.Checked Then
                If sender.checked = False Then
                    '一覧にセットする
                    ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName(sender.tag)) = DBNull.Value
                ElseIf sender.checked = True Then
                    '一覧にセットする
                    ListDataDataRowAry(i).Item(scr.getGroupBindDBColumnName(sender.tag)) = Now
                End If
            End If
        Catch ex As Exception
            MsgBox("CheckedChangedイベント処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Walks grpList.Controls directly and attaches the handler once per call. Calling it twice
    ''' without setHandleOff in between would make each change run twice, which is why every caller
    ''' detaches first.
    ''' </summary>
    Private Function setHandleOn() As Boolean
        Dim ctlList As Object
        Try
            For Each ctlList In grpList.Controls
                If ctlList.name.ToString.IndexOf("chkColA") >= 0 Then
                    AddHandler CType(ctlList, CheckBox).CheckedChanged, AddressOf chkColA_CheckedChanged
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message & vbCr & vbLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Function
    ''' <summary>
    ''' Removing a handler that is not attached has no effect, so this can be called before any
    ''' setHandleOn.
    ''' </summary>
    Private Function setHandleOff() As Boolean
        Dim ctlList As Object

        Try
            For Each ctlList In grpList.Controls
                If ctlList.name.ToString.IndexOf("chkColA") >= 0 Then
                    RemoveHandler CType(ctlList, CheckBox).CheckedChanged, AddressOf chkColA_CheckedChanged
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message & vbCr & vbLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Function

    'ページング変更時に実行
    Public Overrides Sub setListShow(ByVal TopDataRowNo As Integer)
        Try
            ' Remembered so that chkColA_CheckedChanged can map page row numbers back to array
            ' indexes.
            ListRowNo = TopDataRowNo

            scr.setGroupObjectDataBind(Me.grpList.Name, Me.ListDataDataRowAry, TopDataRowNo)

            ' The visible count is the total number of rows minus those on earlier pages, at 15
            ' per page. For example, 40 rows on page 3 gives 40 - 2 * 15 = 10.
            scr.setGroupObjectVisibleFlase(Me.grpList.Name, CInt(ListDataDataRowAry.Length - (((txtPageNow.ValueText - 1) * 15))))
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Clears the list, returns to the not-fixed view and disables the buttons until the next
    ''' search.
    ''' </summary>
    Private Sub toolbtnCancel_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles toolbtnCancel.ButtonClick
        '画面クリア
        If cboWhere5.Text <> "" Then cboWhere5.Text = ""
        Call dispClear()

        rdbNoFix.Checked = True
        rdbFixed.Checked = False
        rdbSended.Checked = False
        setButtonEnabled(False)
    End Sub

    ''' <summary>
    ''' The combo handlers stay off while each combo is reset to index 0, so the resets do not run
    ''' WhereAddComboChanged. The paging controls are hidden and the page number set back to 1.
    ''' </summary>
    Private Sub dispClear()
        'イベントハンドラOFF
        setWhereAddComboHandle(False)
        Call NoDataShow()
        GrpWhereDate.Enabled = True
        Me.GrpWhereAdd.Enabled = False
        cboWhere1.SelectedIndex = 0
        cboWhere2.SelectedIndex = 0
        cboWhere3.SelectedIndex = 0
        cboWhere4.SelectedIndex = 0
        cboWhere5.SelectedIndex = 0
        cboWhere6.SelectedIndex = 0
        Me.txtPageNow.ValueText = 1
        Me.txtPageMax.Visible = False
        Me.txtPageNow.Visible = False
        lblPaging.Visible = False
        picBefore.Visible = False
        picNext.Visible = False
        'イベントハンドラON
        setWhereAddComboHandle(True)
    End Sub

    ''' <summary>
    ''' Filters the list again using the current aggregate combo selections. It does not rebuild the
    ''' combos. It pages before converting the status and packing codes, and it enables the buttons
    ''' only when rows are found.
    ''' </summary>
    Public Overrides Sub WhereAddComboChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        GrpWhereAdd.Focus()
        Try
            '集計コンボボックスが変更された場合の処理を処理する
            '対象データSET()
            setHandleOff()
            SearchFlg = True

            Dim whereHash As WeldeVio.IT2EXHashTable = scr.getComboSQLWhere(Me.GrpWhereAdd.Name)
            ' ListDataDataRowAry is refilled from the grpList data using the combo conditions. The
            ' code below expects it to hold raw codes again before setStatus and setPacking run.
            scr.getGroupDBDataRowArray(ListDataDataRowAry, Me.grpList.Name, whereHash)


            '改ページ
            Call setPaging()

            'ステータスを変換
            Call setStatus()
            'ケースを変換
            Call setPacking()
            '一覧表示
            Call setListShow(0)
            If Me.ListDataDataRowAry.Length = 0 Then
                MsgBox("該当データがありません", MsgBoxStyle.Information, Me.Text)
                Exit Sub
            End If

            '重複行に対して削除マークを発生
            Call setDeleteUnit()
            '行背景色を変更

            Call setStatusColor()

            setButtonEnabled(True)
            'チェックBOXハンドラON
            Call setHandleOn()
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Exclamation, Me.Text)
        End Try
    End Sub

    Private Sub ctlToolBer_Exit_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer_Exit.ButtonClick
        '複数選択コンボにフォーカスがある時終了を押した場合
        'イベント発生をスルーさせるため追加する
        cboWhere1.setLeaveEvent(False)
        cboWhere2.setLeaveEvent(False)
        cboWhere3.setLeaveEvent(False)
        cboWhere4.setLeaveEvent(False)
        cboWhere5.setLeaveEvent(False)
        cboWhere6.setLeaveEvent(False)
        ' Matches the "画面開始" history entry written in OnLoad.
        Info.setProcHistory(Me.Text, "画面終了", 0)
    End Sub


End Class
