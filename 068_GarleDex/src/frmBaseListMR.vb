'****************************************
'* frmBaseListMR.vb : マルチロウ版、一覧表示の親画面。※現在価格登録画面向け
'****************************************
Option Explicit On

Imports GrapeCity.Win.MultiRow
Imports GarleDex.clsScreenCtl
Imports System.Data.SqlClient

''' <summary>
''' Base list screen that searches rows by a from/to date range and further narrows them with up to
''' five combo boxes, showing the result in a MultiRow grid. MakeInitDisplay must run first: it
''' creates the screen-control object scr, loads the product-definition XML, binds the grid template
''' and sets the initial dates, and every later method goes through scr. A search builds a condition
''' hash, loads the grid data, refills the narrowing combos from the loaded rows and shows them.
''' Changing a combo re-reads rows with the combo conditions. Derived screens override the hooks for
''' detail navigation and the F1–F12 keys.
''' </summary>
Public Class frmBaseListMR
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shared session data supplying the DB control, chain and user codes, the XML config
    ''' directory, the OEM flag and the history writer.
    ''' </summary>
    Public Info As IT2ShareInfo.clsShareInfo

    ''' <summary>
    ''' Created in MakeInitDisplay; every other method calls through it, so calling them before
    ''' MakeInitDisplay fails.
    ''' </summary>
    Public scr As clsScreenCtl '画面コントロールクラス
    Public dbeCtl As ZenmeRa.clsDBEngineCtl '各画面に設定するSQLクラス

    ''' <summary>
    ''' Combined with Info.DIR_CHAIN_XML as DISPLAY_ID &amp; ".xml". With the parameterless
    ''' constructor this gives "..\conf\9999999999999\DISP_frmBaseList.xml".
    ''' </summary>
    Public DISPLAY_ID As String = "DISP_frmBaseList"                '表示名（プロダクト定義XML画面名）
    Public DISPLAY_NAME As String = "frmBaseList"                   '画面名称

    ''' <summary>
    ''' Rows of the current list, filled through scr in makeWhereAddCombo and WhereAddComboChanged
    ''' and read by setListShow.
    ''' </summary>
    Public ListDataDataRowAry() As System.Data.DataRow              '明細データ
    ''' <summary>
    ''' Condition hash of the last search, stored only after the grid data has been loaded with it.
    ''' </summary>
    Public ListWHash As WeldeVio.IT2EXHashTable                 '明細取得用のWhere情報

    Public DetailCtlFlg As Boolean = False                          '明細のコントローラー使用の有無

    '一覧画面が単独で起動された場合のサブタイトル
    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()


        ' Builds a private shared-info object with fixed chain and user codes and a config
        ' directory, so the screen can run without a caller.
        Info = New IT2ShareInfo.clsShareInfo()
        Info.CHAIN_CODE = "9999999999999"
        Info.USER_CODE = "9999999999999"
        Info.DIR_CHAIN_XML = "..\conf\9999999999999\"

        ' Lets the form see keys before the focused control; ProcessCmdKey turns this off while a
        ' function-key hook runs and turns it back on afterwards.
        Me.KeyPreview = True            ' フォームがキーイベントをオーバーライド可否

    End Sub

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Keeps the caller's object, so settings made through Info are visible to the caller as
        ' well.
        Info = paraInfo

        Me.KeyPreview = True            ' フォームがキーイベントをオーバーライド可否


    End Sub

    ' すべてのデフォルトコントロールの始点とするデフォルトテンプレート
    Private MyDefaultTemplate As GrapeCity.Win.MultiRow.Template


    ''' <summary>
    ''' MyBase.OnLoad is not called, so Load event handlers do not run; screen setup happens only
    ''' when MakeInitDisplay is called.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)

    End Sub

    '表示初期処理
    '画面表示時の処理
    Public Overridable Sub MakeInitDisplay()
        Try
            '画面制御クラスの設定
            scr = New clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)                       'リレーションは個別に設定

            'プロダクト定義を設定
            scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
            ' When the OEM flag is 1, the icon, background and header control are switched through
            ' scr, and the exit button uses the first image of oemImageList.
            If Info.SYSTEM_OEM_FLG = 1 Then
                scr.setOEMProperty(Me.Icon, Me.BackgroundImage, Me.ctlGamen)
                Me.ctlToolBer_Exit.ImageList = Me.oemImageList
                Me.tbbExit.ImageIndex = 0
            End If
            'フォームのタイトルを設定
            Me.Text = scr.getMyTitle()
            '検索条件のロックを一端すべて不能に
            scr.setGroupBoxAllObjectProperty(GrpWhereDate, False)
            '追加検索項目もクリアーしておく（値をクリアーでイベント発生して追加入力でエラーになるため）
            scr.setGroupBoxAllObjectProperty(GrpWhereAdd, False)
            ' The list group is passed False as well; SearchButtonClick later calls
            ' setListEnabled(True), which sets Enabled on GrpWhereAdd and grpList.
            scr.setGroupBoxAllObjectProperty(grpList, False)


            setSingleObjectProperty()

            '検索絞込コンボボックスのグループ設定
            setComboWhereGroup()

            'マルチロウのテンプレートはぎくログから読み込む
            MyDefaultTemplate = GcMultiRow1.Template
            ' The designer template is handed to scr under the key "MrTmpl_List1"; the later
            ' data-load, fetch and bind calls use the same key to reach this grid.
            scr.setMultiRow(GcMultiRow1, MyDefaultTemplate, DataSet1.Tables(0), "MrTmpl_List1", "")

            'FromToの両方に初期値を設定
            setFromToInitDate()

            '履歴書込
            Info.setProcHistory(Me.Text, "画面開始", 0)

        Catch ex As Exception
            ' Any setup failure shows the message and stack trace and then disposes the form, so a
            ' half-built screen is not left open.
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try

    End Sub

    'シングルオプジェクト変数の設定を行う
    '個別カスタマイズ部分
    Public Overridable Sub setSingleObjectProperty()

    End Sub


    'CBOの検索条件絞込み用のグループを設定します
    Public Overridable Sub setComboWhereGroup()
        Try
            ' All five combos are registered under GrpWhereAdd's name; that same name is later
            ' used to fill them from rows and to read their conditions back.
            scr.setComboSQLWhereGroup(GrpWhereAdd.Name, cboWhere1)

            scr.setComboSQLWhereGroup(GrpWhereAdd.Name, cboWhere2)

            scr.setComboSQLWhereGroup(GrpWhereAdd.Name, cboWhere3)

            scr.setComboSQLWhereGroup(GrpWhereAdd.Name, cboWhere4)

            scr.setComboSQLWhereGroup(GrpWhereAdd.Name, cboWhere5)


        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try
    End Sub


    'リストエリアの表示（明細画面と連動用）
    '使用可能なときcTrue
    Public Overridable Sub setListEnabled(ByVal EnabledFlg As Boolean)
        Me.GrpWhereAdd.Enabled = EnabledFlg
        Me.grpList.Enabled = EnabledFlg
    End Sub

    '検索条件で絞込みを行うコンボのハンドラーを一括設定
    Public Overridable Sub setWhereAddComboHandle(ByVal setMode As Boolean)
        Try
            If setMode = True Then
                AddHandler Me.cboWhere1.SelectedIndexChanged, AddressOf WhereAddComboChanged
                AddHandler Me.cboWhere2.SelectedIndexChanged, AddressOf WhereAddComboChanged
                AddHandler Me.cboWhere3.SelectedIndexChanged, AddressOf WhereAddComboChanged
                AddHandler Me.cboWhere4.SelectedIndexChanged, AddressOf WhereAddComboChanged
                AddHandler Me.cboWhere5.SelectedIndexChanged, AddressOf WhereAddComboChanged

            Else
                RemoveHandler Me.cboWhere1.SelectedIndexChanged, AddressOf WhereAddComboChanged
                RemoveHandler Me.cboWhere2.SelectedIndexChanged, AddressOf WhereAddComboChanged
                RemoveHandler Me.cboWhere3.SelectedIndexChanged, AddressOf WhereAddComboChanged
                RemoveHandler Me.cboWhere4.SelectedIndexChanged, AddressOf WhereAddComboChanged
                RemoveHandler Me.cboWhere5.SelectedIndexChanged, AddressOf WhereAddComboChanged
            End If
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '検索条件の日付只の初期値を設定
    Public Overridable Sub setFromToInitDate()
        Try
            scr.setObjectInitValue(txtDateFrom)
            scr.setObjectInitValue(txtDateTo)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    'リスト表示の処理()
    Public Overridable Sub setListShow(ByVal TopDataRowNo As Integer)
        Try
            ' An empty row array clears Table1 and reports that there is no data; otherwise the
            ' rows are bound to Table1 through the template key.
            If ListDataDataRowAry.Length = 0 Then
                DataSet1.Tables("Table1").Clear()
                MsgBox("該当データがありません", MsgBoxStyle.Information, Me.Text)
            Else
                scr.setGirdDataBind("MrTmpl_List1", DataSet1.Tables("Table1"), ListDataDataRowAry, "")

            End If

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub


    '終了時の処理()
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Try

            Info.setProcHistory(Me.Text, "画面終了", 0)
        Catch ex As Exception
            '履歴書込に失敗していため、表示も抑制
            MsgBox("画面終了履歴書き込みに失敗しました。", MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub


    '検索ボタンクリック
    Public Overridable Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        SearchButtonClick()
    End Sub

    '検索ボタンクリック
    Public Overridable Sub SearchButtonClick(Optional ByVal reSearch As Boolean = False)
        Try
            '日付が未入力だと全件検索になるので確認チェック
            If reSearch = False AndAlso (txtDateFrom.Text & txtDateTo.Text).Trim = String.Empty Then
                ' Only Yes continues to the all-rows search; any other answer leaves without
                ' touching the list.
                If MsgBox("期間が入力されていません。全件検索しますがよろしいですか", MsgBoxStyle.Question + MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                Else
                    Exit Sub
                End If
            End If

            ' Built locally and copied to the field only after setGridDBData succeeds, so a failed
            ' load keeps the previous conditions.
            Dim ListWHash As New WeldeVio.IT2EXHashTable

            scr.setDBWhereHashWithTextBoxFromTo(txtDateFrom, txtDateTo, ListWHash)

            scr.setDispCommonWhere(ListWHash, "")

            'グリッドの場所と読み込み行数の設定
            scr.setGridDBData("MrTmpl_List1", ListWHash)
            Me.ListWHash = ListWHash

            '絞込条件が既に入っていたら、リフレッシュ前に一端クリアー
            setWhereAddComboHandle(False)
            '一覧のコンボをセット(絞込みハンドラーはいったん抑制)
            makeWhereAddCombo()

            setListShow(0)
            setWhereAddComboHandle(True)

            setListEnabled(True)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try
    End Sub


    '一覧のコンボをセット(絞込みハンドラーはいったん抑制)
    Public Overridable Sub makeWhereAddCombo()
        Try
            ' Reads the rows loaded by the last search without extra conditions, then fills the
            ' grouped combos with values from those rows.
            scr.getGridDBDataRowAry(ListDataDataRowAry, "MrTmpl_List1", False)
            scr.setComboBoxItemFromDataRowGroup(Me.GrpWhereAdd.Name, ListDataDataRowAry)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            ' Rethrows after its own message, so SearchButtonClick's handler also reports the
            ' error and disposes the form.
            Throw
        End Try
    End Sub


    'WhereAdd要素のコンボの値が変更された
    Public Overridable Sub WhereAddComboChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        GrpWhereAdd.Focus()
        Try

            '2008/06/11ADD    全リスト検索からWhereAddなし
            Dim SQLWhereHash As WeldeVio.IT2EXHashTable = scr.getComboSQLWhere(Me.GrpWhereAdd.Name)
            ' Re-reads rows using the conditions taken from the current combo selections and
            ' overwrites ListDataDataRowAry before the list is redrawn.
            scr.getGridDBDataRowAry(ListDataDataRowAry, "MrTmpl_List1", SQLWhereHash, False, "") 'WhereAddなし
            '   一覧表示
            Call setListShow(0)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    Private Sub ctlToolBer_Exit_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ctlToolBer_Exit.ButtonClick
        Me.Close()
    End Sub

    Public Overridable Sub setOriginalDataBindMethod(ByRef dr As System.Data.DataRow)
        '得意先画面参照

    End Sub
    '明細画面への遷移処理
    Public Overridable Sub gotoDetailsForm(ByVal strDetailKeyNo As String)
        Try
            '各画面で個別に設定するモジュール
            MsgBox("明細画面への遷移は画面ごとによりことなるので、gotoDetailsForm関数をオーバーライドしてください。検索キーは:" & strDetailKeyNo, MsgBoxStyle.Information, Me.Text)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Public Overridable Sub GcMultiRow1_CellContentClick( _
            ByVal sender As Object, ByVal e As GrapeCity.Win.MultiRow.CellEventArgs) Handles GcMultiRow1.CellContentClick
        Try
            '選択セルがあればセット（登録後の再計算など）
            Dim bgm As GcMultiRow = DirectCast(sender, GcMultiRow)

            'ボタンの処理
            'Cellがボタンであること。
            If e.Scope = CellScope.Row Then
                ' The click triggers navigation only for an enabled button cell.
                If TypeOf bgm(e.RowIndex, e.CellIndex) Is ButtonCell Then
                    '表示中かつ明細対象の時
                    If bgm(e.RowIndex, e.CellIndex).Enabled Then
                        '明細権限があり明細対象の時
                        Call gotoDetailsForm(CType(Me.DataSet1.Tables("Table1").Rows(e.RowIndex).Item(0), String))
                    End If
                End If
            End If


        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try


    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean


        Try
            '既存のKeyPressは、無効にする
            KeyPreview = False

            ' F1–F12 go to the overridable hooks and return True, so the key is treated as handled
            ' and goes no further; other keys go to the base class. If a hook throws, the function
            ' ends without a Return and yields False.
            Select Case keyData
                Case Keys.F1
                    Call KEY_F1_Press()
                    Return True
                Case Keys.F2
                    Call KEY_F2_Press()
                    Return True
                Case Keys.F3
                    Call KEY_F3_Press()
                    Return True
                Case Keys.F4
                    Call KEY_F4_Press()
                    Return True
                Case Keys.F5
                    Call KEY_F5_Press()
                    Return True
                Case Keys.F6
                    Call KEY_F6_Press()
                    Return True
                Case Keys.F7
                    Call KEY_F7_Press()
                    Return True
                Case Keys.F8
                    Call KEY_F8_Press()
                    Return True
                Case Keys.F9
                    Call KEY_F9_Press()
                    Return True
                Case Keys.F10
                    Call KEY_F10_Press()
                    Return True
                Case Keys.F11
                    Call KEY_F11_Press()
                    Return True
                Case Keys.F12
                    Call KEY_F12_Press()
                    Return True
                Case Else
                    Return MyBase.ProcessCmdKey(msg, keyData)
            End Select


        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        Finally
            '既存のKeyPressを有効にする
            KeyPreview = True
        End Try
    End Function
    Public Overridable Sub KEY_F1_Press()

    End Sub
    Public Overridable Sub KEY_F2_Press()

    End Sub
    Public Overridable Sub KEY_F3_Press()

    End Sub
    Public Overridable Sub KEY_F4_Press()

    End Sub
    Public Overridable Sub KEY_F5_Press()

    End Sub
    Public Overridable Sub KEY_F6_Press()

    End Sub
    Public Overridable Sub KEY_F7_Press()

    End Sub
    Public Overridable Sub KEY_F8_Press()

    End Sub
    Public Overridable Sub KEY_F9_Press()

    End Sub
    Public Overridable Sub KEY_F10_Press()

    End Sub
    Public Overridable Sub KEY_F11_Press()

    End Sub
    ''' <summary>
    ''' F12 is the only key with a default action and closes the form, which goes through OnClosing
    ''' and writes the end-of-screen history.
    ''' </summary>
    Public Overridable Sub KEY_F12_Press()
        Close()
    End Sub

    Private Sub GcMultiRow1_ClipboardOperating(ByVal sender As Object, ByVal e As GrapeCity.Win.MultiRow.ClipboardOperationEventArgs) Handles GcMultiRow1.ClipboardOperating
        'テキスト・コンボ以外のセルへの貼り付け操作を禁止する
        Try
            ' For a paste, setting Handled on any current cell that is not a text box or combo
            ' cell cancels the paste; other clipboard operations pass unchanged.
            If e.ClipboardOperation = ClipboardOperation.Paste Then
                Dim cel As Cell = Me.GcMultiRow1.CurrentCell
                If Not TypeOf cel Is TextBoxCell AndAlso _
                    Not TypeOf cel Is ComboBoxCell Then
                    e.Handled = True
                End If
            End If
        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

End Class
