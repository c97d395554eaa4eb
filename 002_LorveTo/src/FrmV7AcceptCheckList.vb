' Compares shipment rows with confirmed (ACCPT) rows for an entered period and lists them, marking
' quantity, price and, in mode 22001, date differences in red. A search runs getDBDiffDataDataSet
' to fill dataDs, then setDataDiffData to score each row, then setDataGridDiffData to colour grid
' cells. exitFlg carries a duplicate-data stop from the fetch to the later steps. The filter
' combos narrow the same dataDs in memory through WhereAddComboChanged, reusing the period saved
' at search time. Clicking an enabled button cell queries three data sets for that row and opens
' FrmV7AcceptCheckDetails with a joined key, while Info.CHAIN_MODE picks branches throughout.
Imports GrapeCity.Win.MultiRow

''' <summary>
''' Builds on frmBaseListMR: MakeInitDisplay, SearchButtonClick, makeWhereAddCombo,
''' WhereAddComboChanged and the grid click handler override its members, and shared list state such
''' as ListDataDataRowAry, ListWHash and the scr helper is reached through Me.
''' </summary>
Public Class FrmV7AcceptCheckList
    Inherits GarleDex.frmBaseListMR

    ' 画面定義XML(EXTRA)のキー名・グリッド名・テーブル名
    Private Const MRDataGridName As String = "MrTmpl_List1"
    ''' <summary>
    ''' Name given to the table that getDBDiffDataDataSet leaves in dataDs, so the lookups by name
    ''' in WhereAddComboChanged and setDataDiffData find it; the empty table made on a duplicate
    ''' stop gets the same name.
    ''' </summary>
    Private Const DataTBName As String = "Table1"
    ''' <summary>
    ''' Code list ID passed to scr.getCodeListData to fetch the text placed after the numeric diff
    ''' code in the DIFF_NAME column, so a row with code 9 shows "9:" followed by the text stored
    ''' for 9.
    ''' </summary>
    Private Const c_CODE_LIST_ID As String = "ACCEPT_DIFF"
    ''' <summary>
    ''' Keys read with scr.getExtraValue from the screen XML. KEY_COLS is split on commas and gives
    ''' the columns that tie a shipment row to its confirmed and received rows, both in the merge
    ''' and in the detail queries of the click handler.
    ''' </summary>
    Public Const ex_KEY_COLS As String = "KEY_COLS"
    ''' <summary>
    ''' ORDER_COLS is passed as the sort argument of DataTable.Select whenever ListDataDataRowAry is
    ''' rebuilt, so it must be valid sort text for the result table.
    ''' </summary>
    Public Const ex_ORDER_COLS As String = "ORDER_COLS"
    ''' <summary>
    ''' SEARCH_CONDITION names a column that is swapped for the TRANS_OWNERSHIP_DATE column name in
    ''' shipment-side conditions: inside each where key in getDBDiffDataDataSet, and as a whole key
    ''' in the detail query ORD2.
    ''' </summary>
    Public Const ex_SEARCH_CONDITION As String = "SEARCH_CONDITION"
    Public Const ex_TRANS_OWNERSHIP_DATE As String = "TRANS_OWNERSHIP_DATE"
    ''' <summary>
    ''' TRADE_NUMBER_COL sorts rows for the duplicate checks and, when CHAIN_TRADENO_NEW_OR_BASE is
    ''' 0, is the key column that gets the ADD_ forms in the detail queries.
    ''' </summary>
    Public Const ex_TRADE_NUMBER_COL As String = "TRADE_NUMBER_COL"
    ''' <summary>
    ''' ACCEPT_TYPE_COL limits the confirmed-row duplicate check to value 0, is removed before the
    ''' merge, and chooses AL_ADD_ or AL_ columns in the ACCPT3 key expression.
    ''' </summary>
    Public Const ex_ACCEPT_TYPE_COL As String = "ACCEPT_TYPE_COL"
    ''' <summary>
    ''' FINL_DELV_COL and FINL_DELV_NM_COL are a code and name pair that the merge copies from the
    ''' matching shipment row when the confirmed code starts with a colon or the confirmed name is
    ''' null.
    ''' </summary>
    Public Const ex_FINL_DELV_COL As String = "FINL_DELV_COL"
    Public Const ex_FINL_DELV_NM_COL As String = "FINL_DELV_NM_COL"

    ''' <summary>Where句保存用ハッシュテーブル</summary>
    Private AddWHash As WeldeVio.IT2EXHashTable = Nothing

    ''' <summary>DataSet</summary>
    Private dataDs As DataSet = New DataSet

    ''' <summary>SQLID</summary>
    Private strSQLID As String = String.Empty

    ''' <summary>DBEngine名</summary>
    Private strDBEname As String = String.Empty

    ''' <summary>tmpDBEngine</summary>
    Private tmpDBEngine As ZenmeRa.clsBaseEngine = Nothing

    ''' <summary>SQL文作成clsSQL</summary>
    Private SQLEdit As ZenmeRa.clsSQLEdit = New ZenmeRa.clsSQLEdit

    ''' <summary>処理終了フラグ</summary>
    Private exitFlg As Boolean = False

    ''' <summary>既定のテンプレートインスタンス</summary>
    Private MyDefaultTemplate As Template = Nothing

    ''' <summary>差異区分コード列名(Hidden)</summary>
    Private colDiffCD As String = "DIFF_CD"

    ''' <summary>差異内容データ列名(HIDDEN)</summary>
    Private colDiffName As String = "DIFF_NAME"

    ''' <summary>数量差異フラグ列名</summary>
    Private colQuant As String = "DIFF_QUANT"

    ''' <summary>価格差異フラグ列名</summary>
    Private colPrice As String = "DIFF_PRICE"

    ''' <summary>日付差異フラグ列名</summary>
    Private colDiffDate As String = "DIFF_DATE"

    ''' <summary>検索時TextBox(From)値</summary>
    Private strSearchFrom As String = String.Empty

    ''' <summary>検索時TextBox(To)値</summary>
    Private strSearchTo As String = String.Empty

    ''' <param name="paraInfo">起動情報</param>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        ' The base constructor runs first so Info is available before the designer controls are
        ' built; the DISPLAY_ID set next is what MakeInitDisplay uses to find the screen XML file.
        MyBase.New(paraInfo)
        Me.InitializeComponent()
        ' With this ID the screen definition is read from Info.DIR_CHAIN_XML as
        ' DISP_FrmV7AcceptCheckList.xml.
        DISPLAY_ID = "DISP_FrmV7AcceptCheckList" : DISPLAY_NAME = "AcceptCheckList"
    End Sub

    ''' <summary>
    ''' OnLoadイベント処理
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        Try
            ' Any failure while building the screen, including a missing SQL ID or engine name,
            ' lands in the handler below: it shows the message with its stack trace and disposes
            ' the form.
            MakeInitDisplay()
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                   MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' 入力項目初期化処理
    ''' </summary>
    Public Overrides Sub MakeInitDisplay()
        Try
            ' The grid gets a new mrTmpl_List template before the screen XML is read and before
            ' the base initialisation runs.
            Dim defaultTemplate As Template = New GarleDex.mrTmpl_List()
            Me.GcMultiRow1.Template = defaultTemplate

            ' readXML must run before the getters below, which look the grid up under its
            ' upper-cased name, MRTMPL_LIST1.
            Dim scrData As GarleDex.clsScreenXml = New GarleDex.clsScreenXml _
                                             (System.IO.Path.Combine(Info.DIR_CHAIN_XML, Me.DISPLAY_ID & ".xml"))
            scrData.readXML()

            '画面に関連したSQLID及びDBEngine名を取得する
            strSQLID = scrData.getGridDBSQLID(MRDataGridName.ToUpper)
            strDBEname = scrData.getGridDBEngineName(MRDataGridName.ToUpper)

            ' Both the SQL ID and the engine name must be defined for the grid; either one empty
            ' throws, which OnLoad turns into a message and a disposed form.
            If String.IsNullOrEmpty(strSQLID) OrElse String.IsNullOrEmpty(strDBEname) Then
                Throw New Exception("画面制御システムエラー[DBデータ取得][SQLID定義エラー]")
            End If

            '画面に関連したDBEngineを取得する
            tmpDBEngine = Info.DBECTL.getEngine(strDBEname)

            ' The engine has been looked up by name and is released again in OnClosing; the base
            ' initialisation runs only after the SQL definition check has passed.
            MyBase.MakeInitDisplay()
            ' ラベル[連携モードに応じた内容を表示]
            If Info.CHAIN_MODE = 22001 Then
                ' Mode 22001 shows one red note on lblMessage; modes other than 22001 and 25001 do
                ' not touch either label here.
                lblMessage.Text = "出荷データを再送信すると当画面に表示される内容も更新されます。" & vbCrLf & _
                                  "※再送信した出荷データと受領データで差異を確認しています。"
                lblMessage.ForeColor = Color.Red
                lblMessage.Visible = True
            End If
            ' Mode 25001 shows the same note plus a second red note on lblMessage2.
            If Info.CHAIN_MODE = 25001 Then
                lblMessage.Text = "出荷データを再送信すると当画面に表示される内容も更新されます。" & vbCrLf & _
                                  "※再送信した出荷データと受領データで差異を確認しています。"
                lblMessage.ForeColor = Color.Red
                lblMessage.Visible = True
                lblMessage2.Text = "受領データは伝票区分""01""（発注仕入）のデータのみが対象となります。" & vbCrLf & _
                                   "※出荷データは送信済の全データが対象となります。"
                lblMessage2.ForeColor = Color.Red
                lblMessage2.Visible = True
            End If

            scrData = Nothing
        Catch ex As Exception
            ' Rethrown so that OnLoad shows the message and disposes the form.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' GcMultiRow1_CellContentClickイベント処理
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントデータ</param>
    Public Overrides Sub GcMultiRow1_CellContentClick(ByVal sender As Object, ByVal e As GrapeCity.Win.MultiRow.CellEventArgs)
        ' Acts only on a data-row click on an enabled button cell: header clicks have another
        ' scope, and other or disabled cells are skipped. It builds three condition sets from the
        ' key columns of the clicked row, runs ORD2, ACCPT3 and ACCPT4, joins the first column of
        ' each result into one key string and opens the detail dialog with it. The row values come
        ' from ListDataDataRowAry at the grid row index, so the grid must list rows in that
        ' array's order.
        Try
            'イベントソースをGcMultiRowへの参照にキャストする
            Dim GcMultiRow1 As GrapeCity.Win.MultiRow.GcMultiRow = DirectCast(sender, GcMultiRow)
            ' ヘッダー行のシングルクリックでは処理しない
            If e.Scope = GrapeCity.Win.MultiRow.CellScope.Row Then

                ' ボタンセルの場合、ボタンが押され処理を行う
                If TypeOf GcMultiRow1(e.RowIndex, e.CellIndex) Is GrapeCity.Win.MultiRow.ButtonCell Then
                    '使用可能だった場合のみ
                    If GcMultiRow1(e.RowIndex, e.CellIndex).Enabled Then
                        ' WhereHash feeds the shipment query ORD2, WhereHash1 the confirmed query
                        ' ACCPT3 and WhereHash2 the received query ACCPT4; each key column adds at
                        ' most one entry per set, under a name prefixed for that query.
                        Dim WhereHash As New WeldeVio.IT2EXHashTable
                        Dim WhereHash1 As New WeldeVio.IT2EXHashTable
                        Dim WhereHash2 As New WeldeVio.IT2EXHashTable
                        Dim ds1 As New DataSet
                        Dim ds2 As New DataSet
                        Dim ds3 As New DataSet
                        Dim detailKeyNo As String = String.Empty
                        ' An empty KEY_COLS still splits into one empty name, which the row lookup
                        ' below would reject, ending in the error message.
                        Dim keyAry() As String = scr.getExtraValue(ex_KEY_COLS).Split(",")
                        Dim i As Integer
                        ' 出荷データの検索条件を作成する(ORD2)
                        For i = 0 To keyAry.Length - 1
                            ' The SEARCH_CONDITION column is entered under the bare
                            ' TRANS_OWNERSHIP_DATE column name, every other key under OL_ plus its
                            ' name. For example, KEY_COLS "K,D" with SEARCH_CONDITION "D" and
                            ' TRANS_OWNERSHIP_DATE "T" gives the keys OL_K and T, both holding the
                            ' clicked row's values.
                            WhereHash.Add(IIf(keyAry(i).Equals(scr.getExtraValue(ex_SEARCH_CONDITION)), scr.getExtraValue(ex_TRANS_OWNERSHIP_DATE), "OL_" & keyAry(i)), ListDataDataRowAry(e.RowIndex)(keyAry(i)))
                            ' With value 0 the trade number key becomes, for ACCPT3, the text
                            ' IIF(<ACCEPT_TYPE_COL> = 1, AL_ADD_<key>, AL_<key>) used as the
                            ' condition name, and RL_ADD_<key> for ACCPT4; other keys get AL_ and
                            ' RL_. With a value other than 0 or 1, WhereHash1 and WhereHash2 stay
                            ' empty.
                            If Info.CHAIN_TRADENO_NEW_OR_BASE = 0 Then
                                ' 確定データの検索条件を作成する(ACCPT3)
                                WhereHash1.Add(IIf(keyAry(i).Equals(scr.getExtraValue(ex_TRADE_NUMBER_COL)), "IIF(" & scr.getExtraValue(ex_ACCEPT_TYPE_COL) & " = 1, AL_ADD_" & keyAry(i) & ", AL_" & keyAry(i) & ")", "AL_" & keyAry(i)), ListDataDataRowAry(e.RowIndex)(keyAry(i)))
                                ' 受領データの検索条件を作成する(ACCPT4)
                                WhereHash2.Add(IIf(keyAry(i).Equals(scr.getExtraValue(ex_TRADE_NUMBER_COL)), "RL_ADD_", "RL_") + keyAry(i), ListDataDataRowAry(e.RowIndex)(keyAry(i)))
                                ' In mode 22001 RL_DIRCT_DELV_DATE is removed after each add, so a
                                ' DIRCT_DELV_DATE key column gives no received-side condition
                                ' while the shipment and confirmed sets keep it.
                                If Info.CHAIN_MODE = 22001 Then
                                    WhereHash2.Remove("RL_DIRCT_DELV_DATE")
                                End If
                            ElseIf Info.CHAIN_TRADENO_NEW_OR_BASE = 1 Then
                                ' 確定データの検索条件を作成する(ACCPT3)
                                WhereHash1.Add("AL_" & keyAry(i), ListDataDataRowAry(e.RowIndex)(keyAry(i)))
                                ' In the value 1 branch every key goes to ACCPT3 under AL_ with no
                                ' trade-number special case, and ORDER_CATEG_CD is left out of
                                ' ACCPT4.
                                If keyAry(i) <> "ORDER_CATEG_CD" Then
                                    ' 受領データの検索条件を作成する(ACCPT4)
                                    WhereHash2.Add("RL_" & keyAry(i), ListDataDataRowAry(e.RowIndex)(keyAry(i)))
                                End If
                                ' Mode 25001 drops RL_FINL_DELV_DATE from the received conditions
                                ' after each add.
                                If Info.CHAIN_MODE = 25001 Then
                                    WhereHash2.Remove("RL_FINL_DELV_DATE")
                                End If
                            End If
                        Next
                        ' Each query is primed with setSingleDBData and then read with
                        ' getSingleDBDataSet under the same SQL ID, so each pair must stay in this
                        ' order.
                        scr.setSingleDBData("ORD2", WhereHash)
                        scr.getSingleDBDataSet(ds1, "ORD2")
                        scr.setSingleDBData("ACCPT3", WhereHash1)
                        scr.getSingleDBDataSet(ds2, "ACCPT3")
                        scr.setSingleDBData("ACCPT4", WhereHash2)
                        scr.getSingleDBDataSet(ds3, "ACCPT4")
                        Dim j As Integer
                        ' Builds the key from the first column of every result row: OL: then ORD2
                        ' values, AL: then ACCPT3 values, RL: then ACCPT4 values, with commas
                        ' inside a part and underscores between parts. For example, ORD2 rows 10
                        ' and 11, ACCPT3 row 20 and no ACCPT4 rows give "OL:10,11_AL:20_RL:".
                        For j = 1 To 3
                            Dim tmpDs As New DataSet
                            Dim tmp As String = String.Empty
                            If j = 1 Then
                                tmpDs = ds1 : tmp = "OL:"
                            ElseIf j = 2 Then
                                tmpDs = ds2 : tmp = "AL:"
                            ElseIf j = 3 Then
                                tmpDs = ds3 : tmp = "RL:"
                            End If

                            Dim rowCnt As Integer
                            ' An empty result adds nothing after its prefix, and the comma is
                            ' written only between rows, never after the last one.
                            For rowCnt = 0 To tmpDs.Tables(0).Rows.Count - 1
                                tmp += tmpDs.Tables(0).Rows(rowCnt)(0)
                                If tmpDs.Tables(0).Rows.Count - 1 > rowCnt Then
                                    tmp += ","
                                End If
                            Next
                            detailKeyNo += tmp
                            If 3 > j Then
                                detailKeyNo += "_"
                            End If
                        Next

                        ' 明細画面の呼び出し処理を行う
                        Me.gotoDetailsForm(detailKeyNo, DataSet1.Tables(0).Rows(e.RowIndex)(11))
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are shown but not rethrown, so a failed detail lookup leaves the list open
            ' and usable.
            MsgBox("画面処理に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                   MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' 明細画面を開く:確認画面のオープン処理
    ''' </summary>
    ''' <param name="strDetailKeyNo">Key情報:出荷情報+確定情報+受領情報</param>
    ''' <param name="strDiffType">差異タイプ</param>
    Private Sub gotoDetailsForm(ByVal strDetailKeyNo As String, ByVal strDiffType As String)
        ' Opens the detail form modally with the shared Info, the joined key string and the diff
        ' type, and disposes it once the user has closed it.
        Try
            Dim transData As FrmV7AcceptCheckDetails = New FrmV7AcceptCheckDetails(Me.Info, strDetailKeyNo, strDiffType)
            transData.ShowDialog()
            transData.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' ①Where句を作る
    ''' ②DBよりデータを取り出す
    ''' ③データを一覧に表示する関数をcallする
    ''' </summary>
    Public Overrides Sub SearchButtonClick(Optional ByVal reSearch As Boolean = False)
        ' With reSearch True the saved From and To values are put back into the boxes instead of
        ' being read from them, so a repeated search runs with the period of the last normal
        ' search; WhereAddComboChanged reuses the same saved values.
        Try
            ' 検索条件列の設定
            If reSearch = False Then
                strSearchFrom = Me.txtDateFrom.Text
                strSearchTo = Me.txtDateTo.Text
            Else
                Me.txtDateFrom.Text = strSearchFrom
                Me.txtDateTo.Text = strSearchTo
            End If

            ' 期間のFrom及びToが両方とも未入力の場合はエラーとして処理を抜ける
            If String.IsNullOrEmpty(txtDateFrom.Text) AndAlso String.IsNullOrEmpty(txtDateTo.Text) Then
                ' Reached only when both bounds are empty; a single bound is accepted and passed
                ' on.
                MsgBox("期間が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            Dim WhereHash As New WeldeVio.IT2EXHashTable
            ' The period goes into WhereHash first, and setDispCommonWhere then adds the shared
            ' search conditions with an empty second argument.
            scr.setDBWhereHashWithTextBoxFromTo(txtDateFrom, txtDateTo, WhereHash)
            ' 共通検索ID設定処理
            scr.setDispCommonWhere(WhereHash, "")
            ' SELECT文実行によりデータ取得
            Me.getDBDiffDataDataSet(MRDataGridName, WhereHash, dataDs)
            ' The fetch has replaced dataDs and ListDataDataRowAry and set exitFlg; True means
            ' duplicate keys were found and dataDs holds one empty table, so scoring is skipped.
            If exitFlg = False Then
                ' 差異データ設定処理
                setDataDiffData()
            End If

            ' リストデータ検索キーValueを保存する
            Me.ListWHash = WhereHash

            ' 追加条件のコンボボックスのイベントをOFFにする
            Call Me.setWhereAddComboHandle(False)

            ' 一覧上の追加条件コンボボックスの値を空にする
            Me.cboWhere1.Text = String.Empty
            ' The combos are emptied while their events are off, so clearing and refilling them
            ' does not start combo filtering; ListWHash above keeps this search's conditions, not
            ' later combo filters.
            Me.cboWhere2.Text = String.Empty
            Me.cboWhere3.Text = String.Empty
            Me.cboWhere4.Text = String.Empty
            Me.cboWhere5.Text = String.Empty
            ' 追加条件のハッシュテーブルを初期化する
            If Not AddWHash Is Nothing Then
                ' AddWHash stays Nothing until the first combo change, hence the check; clearing
                ' it drops the filters of the previous search.
                AddWHash.Clear()
            End If
            ' 一覧表の上にある追加条件の中身を設定する
            makeWhereAddCombo()

            ' 追加条件コンボボックスをソート
            CboSort()

            ' On a duplicate stop the list is not redrawn. Otherwise setListShow(0) runs first
            ' because setDataGridDiffData colours cells on grid rows that must already exist;
            ' combo events and list buttons are switched on afterwards in either case.
            If exitFlg = False Then
                ' 一覧を表示する
                Call Me.setListShow(0)
                ' 一覧にデータを設定する
                setDataGridDiffData()
            End If

            ' 追加条件コンボボックスのイベントをONにする
            Call Me.setWhereAddComboHandle(True)

            ' 一覧上の各種ボタンをenabledに設定する
            Call Me.setListEnabled(True)

        Catch ex As Exception
            ' Errors are shown here and not rethrown, ending the search with the screen left open.
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                        MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    ''' <summary>追加条件コンボボックスをソート</summary>
    Private Sub CboSort()

        ' Each of the five combos is sorted with sortY when its TextMode is Hankaku_Num and with
        ' sortX otherwise; errors go back to SearchButtonClick, which shows them.
        Try
            If cboWhere1.TextMode = WeldeVio.IT2EXCcmbBox.Constructor.Hankaku_Num Then
                cboWhere1.MySorted(WeldeVio.IT2EXCcmbBox.sortXY.sortY)
            Else
                cboWhere1.MySorted(WeldeVio.IT2EXCcmbBox.sortXY.sortX)
            End If
            If cboWhere2.TextMode = WeldeVio.IT2EXCcmbBox.Constructor.Hankaku_Num Then
                cboWhere2.MySorted(WeldeVio.IT2EXCcmbBox.sortXY.sortY)
            Else
                cboWhere2.MySorted(WeldeVio.IT2EXCcmbBox.sortXY.sortX)
            End If
            If cboWhere3.TextMode = WeldeVio.IT2EXCcmbBox.Constructor.Hankaku_Num Then
                cboWhere3.MySorted(WeldeVio.IT2EXCcmbBox.sortXY.sortY)
            Else
                cboWhere3.MySorted(WeldeVio.IT2EXCcmbBox.sortXY.sortX)
            End If
            If cboWhere4.TextMode = WeldeVio.IT2EXCcmbBox.Constructor.Hankaku_Num Then
                cboWhere4.MySorted(WeldeVio.IT2EXCcmbBox.sortXY.sortY)
            Else
                cboWhere4.MySorted(WeldeVio.IT2EXCcmbBox.sortXY.sortX)
            End If
            If cboWhere5.TextMode = WeldeVio.IT2EXCcmbBox.Constructor.Hankaku_Num Then
                cboWhere5.MySorted(WeldeVio.IT2EXCcmbBox.sortXY.sortY)
            Else
                cboWhere5.MySorted(WeldeVio.IT2EXCcmbBox.sortXY.sortX)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 一覧表の上にある追加条件の中身を設定する
    ''' </summary>
    Public Overrides Sub makeWhereAddCombo()
        ' Fills the filter combos in GrpWhereAdd from the grouped values of ListDataDataRowAry, so
        ' after a duplicate stop they are filled from an empty array.
        Try
            '一覧表の上にある追加条件の中身を設定する
            scr.setComboBoxItemFromDataRowGroup(Me.GrpWhereAdd.Name, ListDataDataRowAry)

            ' When cboWhere4 ends up with one item or none, it is cleared and refilled by
            ' setComboBoxItem with Nothing as the data rows.
            If Me.cboWhere4.Items.Count <= 1 Then
                ' 一覧データから項目が取得できなかった場合は、基本情報を再設定する
                Me.cboWhere4.Items.Clear()
                scr.setComboBoxItem(Me.cboWhere4.Name, Me.cboWhere4, Nothing)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' WhereAddCombo_SelectedIndexChangedイベント処理
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベントデータ</param>
    Public Overrides Sub WhereAddComboChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Refilters the list in memory when a filter combo changes: the combo conditions plus the
        ' period saved at search time become a DataTable.Select filter on dataDs, and the list is
        ' redrawn and recoloured. Nothing is queried again, so the diff columns set by
        ' setDataDiffData stay on the rows.
        Try
            ' データがない場合は処理を行わない
            If dataDs.Tables(DataTBName).Rows.Count = 0 Then
                ' With no fetched rows there is nothing to filter and the current list stays as it
                ' is.
                Exit Sub
            End If

            ' コンボボックスのあるグループにフォーカスを移す
            GrpWhereAdd.Focus()

            ' 追加条件によるWhere句を作成する
            AddWHash = scr.getComboSQLWhere(Me.GrpWhereAdd.Name)

            '期間の処理
            Me.txtDateFrom.Text = strSearchFrom
            ' getComboSQLWhere has returned a fresh table, replacing earlier filters. The saved
            ' period is written back into the boxes and added to it, so dates typed since the last
            ' search are overwritten and ignored.
            Me.txtDateTo.Text = strSearchTo
            scr.setDBWhereHashWithTextBoxFromTo(txtDateFrom, txtDateTo, AddWHash)

            ' Where条件によりフィルタ処理を行う。
            ListDataDataRowAry = Nothing

            ' makeSQLWhere produces SQL where text, and DataTable.Select takes only the condition,
            ' so the keyword is stripped when present. Sorting by ORDER_COLS keeps the order used
            ' at search time, so grid rows and array rows line up for the colouring and the click
            ' handler.
            Dim tmpSql As New ZenmeRa.clsSQLEdit

            ' Where句を作成する
            Dim selWhere As String = tmpSql.makeSQLWhere(AddWHash, String.Empty)
            ' 先頭の「Where」を除く
            If selWhere.IndexOf("WHERE") >= 0 Then
                ' 検索する条件がある場合
                selWhere = selWhere.Replace("WHERE", String.Empty)
            End If
            'フィルタの実行
            ListDataDataRowAry = dataDs.Tables(DataTBName).Select(selWhere, scr.getExtraValue(ex_ORDER_COLS))

            ' 一覧を表示する
            Call Me.setListShow(0)
            ' 一覧にデータを設定する
            setDataGridDiffData()

        Catch ex As Exception
            ' Errors are shown and not rethrown, leaving the previous list state on screen.
            MsgBox("画面の作成に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                        MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    ''' <summary>
    ''' DBアクセス処理(差異データ取得)
    ''' </summary>
    ''' <param name="strGridName">グリッド名</param>
    ''' <param name="WhereHash">Where句用連想配列変数</param>
    ''' <param name="ds">取得用DataSet</param>
    Private Sub getDBDiffDataDataSet(ByVal strGridName As String, ByVal WhereHash As WeldeVio.IT2EXHashTable, ByRef ds As DataSet)

        ' Fetches shipment rows (ORD) and confirmed rows (ACCPT1 or ACCPT2), stops on duplicate
        ' keys, and merges them into ds. Confirmed rows form the base and take the quantity and
        ' price of every shipment row matching their KEY_COLS; shipment rows with no match are
        ' appended. With no confirmed rows the shipment rows alone are used. ds and
        ' ListDataDataRowAry are replaced and exitFlg is set for the caller.
        Try
            Dim orderDs As DataSet = New DataSet : Dim accptDs As DataSet = New DataSet
            Dim strTableName As String = String.Empty
            Dim origOrderKey As String = String.Empty : Dim replaceOrderKey As String = String.Empty
            Dim keyAry() As String = Nothing
            Dim keyNoCol As String = String.Empty : Dim keyNoNmCol As String = String.Empty
            Dim searchCondQuant As String = String.Empty : Dim searchCondPrice As String = String.Empty
            Dim searchCondAddDate As String = String.Empty : Dim searchCondOwnerDate As String = String.Empty
            Dim searchCondIndex As String = String.Empty
            Dim accFilterParmHash As New WeldeVio.IT2EXHashTable : Dim accFilterParmCommonHash As New WeldeVio.IT2EXHashTable
            Dim selDataRowAry() As DataRow = Nothing : Dim tradNoColNm As String = scr.getExtraValue(ex_TRADE_NUMBER_COL)
            Dim acceptTypeColNm As String = scr.getExtraValue(ex_ACCEPT_TYPE_COL)
            origOrderKey = scr.getExtraValue(ex_SEARCH_CONDITION) : replaceOrderKey = scr.getExtraValue(ex_TRANS_OWNERSHIP_DATE)

            ' Two copies of the search conditions are made. The shipment copy has each occurrence
            ' of the SEARCH_CONDITION name inside a key replaced by the TRANS_OWNERSHIP_DATE name,
            ' while the confirmed copy keeps the keys. For example, with names D and T a key
            ' D_FROM becomes T_FROM for ORD only.
            For strCnt As Integer = 0 To WhereHash.Count - 1
                accFilterParmHash.Add(WhereHash.getKey(strCnt).ToString.Replace(origOrderKey, replaceOrderKey), WhereHash.getItem(strCnt), WhereHash.getAddInfo(strCnt))
                accFilterParmCommonHash.Add(WhereHash.getKey(strCnt), WhereHash.getItem(strCnt), WhereHash.getAddInfo(strCnt))
            Next

            ' SELECT文実行によりデータ取得
            scr.setSingleDBData("ORD", accFilterParmHash)
            ' The shipment query has to be run before the extra codes below are added, which go
            ' into the confirmed copy only.
            scr.getSingleDBDataSet(orderDs, "ORD")

            ' Only the confirmed query gets the chain and user codes.
            accFilterParmCommonHash.Add("CHAIN_CD", Info.CHAIN_CODE)
            accFilterParmCommonHash.Add("USER_CD", Info.USER_CODE)
            ' ACCPT1 is used when CHAIN_TRADENO_NEW_OR_BASE is 0, ACCPT2 for any other value.
            strTableName = IIf(Info.CHAIN_TRADENO_NEW_OR_BASE = 0, "ACCPT1", "ACCPT2")
            scr.setSingleDBData(strTableName, accFilterParmCommonHash)
            scr.getSingleDBDataSet(accptDs, strTableName)
            ' exitFlg is reset on every fetch, and ds now refers to a new empty DataSet, which the
            ' caller sees through the ByRef argument.
            exitFlg = False
            ds = New DataSet

            ' 取得データの重複チェックを行う(1:出荷、2:確定)
            For selDataKubn As Integer = 1 To 2
                ' Pass 1 checks all shipment rows and pass 2 only confirmed rows whose
                ' ACCEPT_TYPE_COL is 0; both sets are sorted by the trade number column.
                selDataRowAry = Nothing
                If selDataKubn = 1 Then
                    ' 出荷データのチェック
                    selDataRowAry = orderDs.Tables(0).Select(String.Empty, tradNoColNm)
                ElseIf selDataKubn = 2 Then
                    ' 確定データのチェック
                    selDataRowAry = accptDs.Tables(0).Select(acceptTypeColNm & "= 0", tradNoColNm)
                End If
                ' In modes 23001, 22001, 25001 and 27001 a row key is the concatenated values of
                ' all KEY_COLS, so values 10 and A give 10A, and a key already seen in the same
                ' pass is a duplicate; these modes differ only in the message wording.
                If Info.CHAIN_MODE = 23001 Then
                    ' 仕入変換の場合、条件を変える
                    keyAry = scr.getExtraValue(ex_KEY_COLS).Split(",")
                    Dim keyVal As String = String.Empty
                    Dim keyList As New ArrayList
                    For i As Integer = 1 To selDataRowAry.Length
                        keyVal = String.Empty
                        For j As Integer = 0 To keyAry.Length - 1
                            keyVal &= selDataRowAry(i - 1)(keyAry(j))
                        Next
                        If keyList.Contains(keyVal) Then
                            If selDataKubn = 1 Then
                                MsgBox("指定した期間内に、同一取引番号の出荷データが複数存在します。" & vbCrLf & "期間を今以上に絞ってください。", MsgBoxStyle.Exclamation, Me.Text)
                            Else
                                MsgBox("指定した期間内に、同一取引番号の受領データが複数存在します。" & vbCrLf & "期間を今以上に絞ってください。", MsgBoxStyle.Exclamation, Me.Text)
                            End If
                            ' Duplicate stop: ds gets a single empty table named DataTBName,
                            ' ListDataDataRowAry becomes empty, exitFlg is set and the method
                            ' returns before the merge, so SearchButtonClick skips scoring and
                            ' drawing.
                            ds.Tables.Add()
                            ds.Tables(0).TableName = DataTBName
                            ListDataDataRowAry = ds.Tables(DataTBName).Select()
                            exitFlg = True
                            Exit Sub
                        Else
                            keyList.Add(keyVal)
                        End If
                    Next
                ElseIf Info.CHAIN_MODE = 22001 Then
                    ' 出荷消込の場合、条件を変える
                    keyAry = scr.getExtraValue(ex_KEY_COLS).Split(",")
                    ' Same key test as the branch above; the first repeat in either pass ends the
                    ' fetch.
                    Dim keyVal As String = String.Empty
                    Dim keyList As New ArrayList
                    For i As Integer = 1 To selDataRowAry.Length
                        keyVal = String.Empty
                        For j As Integer = 0 To keyAry.Length - 1
                            keyVal &= selDataRowAry(i - 1)(keyAry(j))
                        Next
                        If keyList.Contains(keyVal) Then
                            If selDataKubn = 1 Then
                                MsgBox("指定した期間内に、同一伝票情報の出荷データが複数存在します。" & vbCrLf & "同一伝票情報がある場合は一覧表示できません。", MsgBoxStyle.Exclamation, Me.Text)
                            Else
                                MsgBox("指定した期間内に、同一伝票情報の受領データが複数存在します。" & vbCrLf & "同一伝票情報がある場合は一覧表示できません。", MsgBoxStyle.Exclamation, Me.Text)
                            End If
                            ds.Tables.Add()
                            ds.Tables(0).TableName = DataTBName
                            ListDataDataRowAry = ds.Tables(DataTBName).Select()
                            exitFlg = True
                            Exit Sub
                        Else
                            keyList.Add(keyVal)
                        End If
                    Next
                ElseIf Info.CHAIN_MODE = 25001 Then
                    ' 返品消込の場合、条件を変える
                    keyAry = scr.getExtraValue(ex_KEY_COLS).Split(",")
                    ' Same key test and the same duplicate stop as the preceding modes.
                    Dim keyVal As String = String.Empty
                    Dim keyList As New ArrayList
                    For i As Integer = 1 To selDataRowAry.Length
                        keyVal = String.Empty
                        For j As Integer = 0 To keyAry.Length - 1
                            keyVal &= selDataRowAry(i - 1)(keyAry(j))
                        Next
                        If keyList.Contains(keyVal) Then
                            If selDataKubn = 1 Then
                                MsgBox("指定した期間内に、同一伝票情報の出荷データが複数存在します。" & vbCrLf & "同一伝票情報がある場合は一覧表示できません。", MsgBoxStyle.Exclamation, Me.Text)
                            Else
                                MsgBox("指定した期間内に、同一伝票情報の受領データが複数存在します。" & vbCrLf & "同一伝票情報がある場合は一覧表示できません。", MsgBoxStyle.Exclamation, Me.Text)
                            End If
                            ds.Tables.Add()
                            ds.Tables(0).TableName = DataTBName
                            ListDataDataRowAry = ds.Tables(DataTBName).Select()
                            exitFlg = True
                            Exit Sub
                        Else
                            keyList.Add(keyVal)
                        End If
                    Next
                ElseIf Info.CHAIN_MODE = 27001 Then
                    ' 売上返品の場合、条件を変える
                    keyAry = scr.getExtraValue(ex_KEY_COLS).Split(",")
                    ' Same key test and duplicate stop, applied to this mode's data.
                    Dim keyVal As String = String.Empty
                    Dim keyList As New ArrayList
                    For i As Integer = 1 To selDataRowAry.Length
                        keyVal = String.Empty
                        For j As Integer = 0 To keyAry.Length - 1
                            keyVal &= selDataRowAry(i - 1)(keyAry(j))
                        Next
                        If keyList.Contains(keyVal) Then
                            If selDataKubn = 1 Then
                                MsgBox("指定した期間内に、同一伝票情報の出荷データが複数存在します。" & vbCrLf & "同一伝票情報がある場合は一覧表示できません。", MsgBoxStyle.Exclamation, Me.Text)
                            Else
                                MsgBox("指定した期間内に、同一伝票情報の受領データが複数存在します。" & vbCrLf & "同一伝票情報がある場合は一覧表示できません。", MsgBoxStyle.Exclamation, Me.Text)
                            End If
                            ds.Tables.Add()
                            ds.Tables(0).TableName = DataTBName
                            ListDataDataRowAry = ds.Tables(DataTBName).Select()
                            exitFlg = True
                            Exit Sub
                        Else
                            keyList.Add(keyVal)
                        End If
                    Next
                Else
                    ' Other modes compare each row only with the one before it, since sorting by
                    ' trade number puts equal numbers next to each other; with zero or one row the
                    ' loop does not run.
                    For searchCnt As Integer = 1 To selDataRowAry.Length - 1
                        ' 同一取引番号があった場合、処理を抜ける
                        If selDataRowAry(searchCnt)(tradNoColNm).Equals(selDataRowAry(searchCnt - 1)(tradNoColNm)) Then
                            MsgBox("指定した期間内に、同一取引番号の出荷データ、" & vbCrLf & "もしくは受領データが複数存在します。" & vbCrLf & "期間を今以上に絞ってください。", MsgBoxStyle.Exclamation, Me.Text)
                            ds.Tables.Add()
                            ds.Tables(0).TableName = DataTBName
                            ListDataDataRowAry = ds.Tables(DataTBName).Select()
                            exitFlg = True
                            Exit Sub
                        End If
                    Next
                End If
            Next

            '確定区分列を除く
            accptDs.Tables(0).Columns.Remove(acceptTypeColNm)

            ' The accept type column has just been removed, so rows that differed only in it
            ' become identical and collapse into one in the distinct step that follows.
            Dim dv As DataView = New DataView(accptDs.Tables(0).Copy)
            Dim AccptDataCol(dv.Table.Columns.Count - 1) As String
            For i As Integer = 0 To dv.Table.Columns.Count - 1
                AccptDataCol(i) = dv.Table.Columns(i).ColumnName
            Next

            ' 確定データの重複行を除く
            accptDs = New DataSet
            ' ToTable with distinct True over all remaining columns drops exact duplicate rows and
            ' names the result DataTBName.
            accptDs.Tables.Add(dv.ToTable(DataTBName, True, AccptDataCol))
            ' Picks the base table: the confirmed rows when there are any, or when both sides are
            ' empty, using Quant_column1 and Price_column1 as added value columns; otherwise the
            ' shipment rows with the column2 names plus the column3 pair. Both bases are copies,
            ' so later column additions leave orderDs and accptDs untouched.
            If accptDs.Tables(0).Rows.Count > 0 Or (orderDs.Tables(0).Rows.Count = 0 AndAlso accptDs.Tables(0).Rows.Count = 0) Then
                ds = accptDs.Copy
                ' 確定データを元に作成する
                searchCondQuant = scr.getExtraValue("Quant_column1")
                searchCondPrice = scr.getExtraValue("Price_column1")
            ElseIf orderDs.Tables(0).Rows.Count > 0 Then
                '作成データに出荷側を使用
                ds = orderDs.Copy
                searchCondQuant = scr.getExtraValue("Quant_column2")
                searchCondPrice = scr.getExtraValue("Price_column2")
                searchCondAddDate = scr.getExtraValue("Quant_column3")
                searchCondOwnerDate = scr.getExtraValue("Price_column3")
            End If
            ' インデックス列名を定義する
            searchCondIndex = "INDEXES"

            ' The INDEXES name set above is only added as a text column here and is not filled in
            ' this method.
            ds.Tables(0).TableName = DataTBName
            With ds.Tables(DataTBName)
                ' 差異情報のカラムを付け加える
                .Columns.Add(New DataColumn(searchCondQuant, GetType(Decimal)))
                ' The value columns are Decimal; in the confirmed-base case they receive the
                ' matching shipment values in the merge below, while the DIFF columns are filled
                ' later by setDataDiffData.
                .Columns.Add(New DataColumn(searchCondPrice, GetType(Decimal)))
                ' The extra pair is added only when both names were read, which happens in the
                ' shipment-base branch alone.
                If Not String.IsNullOrEmpty(searchCondAddDate) AndAlso Not String.IsNullOrEmpty(searchCondOwnerDate) Then
                    .Columns.Add(New DataColumn(searchCondAddDate, GetType(Decimal)))
                    .Columns.Add(New DataColumn(searchCondOwnerDate, GetType(Decimal)))
                End If
                .Columns.Add(New DataColumn(searchCondIndex, GetType(String)))
                .Columns.Add(New DataColumn(colDiffCD, GetType(Integer)))
                .Columns.Add(New DataColumn(colDiffName, GetType(String)))
                .Columns.Add(New DataColumn(colQuant, GetType(Boolean)))
                .Columns.Add(New DataColumn(colPrice, GetType(Boolean)))
                ' DIFF_DATE exists only in mode 22001, the only mode in which setDataDiffData
                ' writes it and setDataGridDiffData reads it.
                If Info.CHAIN_MODE = 22001 Then
                    .Columns.Add(New DataColumn(colDiffDate, GetType(Boolean)))
                End If

                ' 確定データがないときは処理を行わない
                If accptDs.Tables(0).Rows.Count > 0 Then
                    ' The merge runs only when confirmed rows exist; in the shipment-base case ds
                    ' already holds every shipment row. Rows are walked from the original last
                    ' index downward, so copies appended for multiple matches are never visited as
                    ' base rows.
                    Dim tmpSelWhere As String = String.Empty
                    Dim aryDiffIdx As Integer = 0 : Dim dtRowIdx As Integer = 0
                    ' Flg marks, on orderDs, each shipment row that matched at least one confirmed
                    ' row; rows left null are appended after the loop.
                    Dim flgColumn As New DataColumn("Flg", GetType(Integer))
                    keyAry = scr.getExtraValue(ex_KEY_COLS).Split(",")
                    keyNoCol = scr.getExtraValue(ex_FINL_DELV_COL)
                    keyNoNmCol = scr.getExtraValue(ex_FINL_DELV_NM_COL)

                    ' 差異情報の比較用フラグを設ける
                    orderDs.Tables(0).Columns.Add(flgColumn)

                    ' 行を複製すると行番号が変わるため、降順に比較を行う
                    For i As Integer = .Rows.Count - 1 To 0 Step -1
                        ' 受領データ(キー)に紐付く出荷データを取り出す条件文作成
                        For aryCnt As Integer = 0 To keyAry.Length - 1
                            ' Builds a Select filter such as K1 = '5' and K2 = 'A' from the
                            ' confirmed row's key values, each compared as quoted text.
                            tmpSelWhere += keyAry(aryCnt) + " = '" + .Rows(i)(keyAry(aryCnt))
                            If aryCnt <> keyAry.Length - 1 Then
                                tmpSelWhere += "' and "
                            Else
                                tmpSelWhere += "'"
                            End If
                        Next
                        ' Where文にて出荷データを取り出す
                        selDataRowAry = orderDs.Tables(0).Select(tmpSelWhere)
                        ' With N matching shipment rows, the first N-1 each go onto a new copy of
                        ' the confirmed row appended at the end, and the last one fills row i
                        ' itself. For example, three matches give two appended copies, and row i
                        ' carries the third shipment row's quantity and price; with no match the
                        ' row keeps null values.
                        For foundCnt As Integer = 0 To selDataRowAry.Length - 1
                            dtRowIdx = i
                            If foundCnt <> selDataRowAry.Length - 1 Then
                                ' 出荷データが複数有った場合、対象の受領行を複製する
                                .ImportRow(.Rows(i))
                                ' 行の中身をコピーする
                                Array.Copy(.Rows(i).ItemArray, .Rows(.Rows.Count - 1).ItemArray, .Rows(i).ItemArray.Length)
                                dtRowIdx = .Rows.Count() - 1
                            End If
                            ' Quantity and price are read from the shipment row under the same
                            ' column names, so both tables must have them.
                            .Rows(dtRowIdx)(searchCondQuant) = selDataRowAry(foundCnt)(searchCondQuant)
                            .Rows(dtRowIdx)(searchCondPrice) = selDataRowAry(foundCnt)(searchCondPrice)

                            ' 受領側にない項目は出荷データからコピーする
                            If .Rows(dtRowIdx)(keyNoCol).ToString.IndexOf(":") = 0 Then
                                ' A confirmed code beginning with a colon is replaced, together
                                ' with its name, by the shipment row's values; a null name alone
                                ' is also filled from the shipment row.
                                .Rows(dtRowIdx)(keyNoCol) = selDataRowAry(foundCnt)(keyNoCol)
                                .Rows(dtRowIdx)(keyNoNmCol) = selDataRowAry(foundCnt)(keyNoNmCol)
                            End If
                            If IsDBNull(.Rows(dtRowIdx)(keyNoNmCol)) Then
                                .Rows(dtRowIdx)(keyNoNmCol) = selDataRowAry(foundCnt)(keyNoNmCol)
                            End If
                            ' Mode 22001 also takes the corrected delivery date from the shipment
                            ' row, which setDataDiffData compares with AL_TRANS_OWNERSHIP_DATE.
                            If Info.CHAIN_MODE = 22001 Then
                                .Rows(dtRowIdx).Item("OL_CORRECT_DIRCT_DELV_DATE") = selDataRowAry(foundCnt).Item("OL_CORRECT_DIRCT_DELV_DATE")
                            End If

                            ' ①見つかった出荷データの行にフラグをつける
                            aryDiffIdx = orderDs.Tables(0).Rows.IndexOf(selDataRowAry(foundCnt)) '行数を取得する
                            ' The shipment row's position was looked up just above so its Flg can
                            ' be set to 1.
                            orderDs.Tables(0).Rows(aryDiffIdx)("Flg") = 1
                        Next
                        ' 初期化する
                        selDataRowAry = Nothing
                        ' tmpSelWhere is built with +=, so it must be emptied before the next
                        ' confirmed row.
                        tmpSelWhere = String.Empty
                    Next

                    ' ②Flgが付いていない出荷データの行は受領データのない行と判断できる
                    selDataRowAry = orderDs.Tables(0).Select("Flg is null")
                    For Each aryImportRow As DataRow In selDataRowAry
                        ' ③それらの行を後に付け加える
                        .ImportRow(aryImportRow)
                    Next

                End If
            End With
            ' After unmatched shipment rows have been appended, the whole result sorted by
            ' ORDER_COLS becomes the list; combo filtering later selects from the same table
            ' through dataDs.
            ListDataDataRowAry = ds.Tables(DataTBName).Select(String.Empty, scr.getExtraValue(ex_ORDER_COLS))

        Catch ex As Exception
            ' Errors go back to SearchButtonClick, which shows them.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 差異データの設定
    ''' </summary>
    Private Sub setDataDiffData()
        ' Gives every row of dataDs a diff code, quantity and price flags and a display name, and
        ' turns the value columns into Decimal. DB column names come from grid positions: by
        ' default 5 to 10 are shipment, confirmed and additional quantity, then the same three for
        ' price. Modes 20001, 22001, 25001 and 27001 use 7 to 10 for quantity, confirmed quantity,
        ' price and confirmed price; 17001 uses 8 and 9, 23001 8 to 10.
        Try
            Dim quantColNo As String = scr.getDBColInfoFromColNo(MRDataGridName, 5, 1, String.Empty)
            Dim diffFinlQuantColNo As String = scr.getDBColInfoFromColNo(MRDataGridName, 6, 1, String.Empty)
            Dim diffAddQuantColNo As String = scr.getDBColInfoFromColNo(MRDataGridName, 7, 1, String.Empty)
            Dim priceColNo As String = scr.getDBColInfoFromColNo(MRDataGridName, 8, 1, String.Empty)
            Dim diffFinlPriceColNo As String = scr.getDBColInfoFromColNo(MRDataGridName, 9, 1, String.Empty)
            Dim diffAddPriceColNo As String = scr.getDBColInfoFromColNo(MRDataGridName, 10, 1, String.Empty)
            Dim quantData As Object = Nothing : Dim priceData As Object = Nothing
            Dim diffFinlQuantData As Object = Nothing : Dim diffFinlPriceData As Object = Nothing
            Dim diffAddQuantData As Object = Nothing : Dim diffAddPriceData As Object = Nothing
            ' The diff code is recomputed from 0 for each row, so values from an earlier row never
            ' carry over.
            Dim diffCD As Integer = 0

            ' Code scheme shared by the branches: 1 when only the shipment side has values, 2 when
            ' the confirmed side has values and the shipment side has none, 3 when only the
            ' additional side has (23001 and default), and -1 as a working value when shipment and
            ' confirmed are both present. Any code of 0 or below is settled by comparing values,
            ' giving 0 when equal and 9 when a flag is set.
            If Info.CHAIN_MODE = 17001 Then
                ' 返品変換の場合
                For Each selDataRow As DataRow In dataDs.Tables(DataTBName).Rows
                    priceData = selDataRow(priceColNo)
                    diffFinlPriceData = selDataRow(diffFinlPriceColNo)

                    ' Boolean Key の設定
                    selDataRow(colQuant) = False : selDataRow(colPrice) = False

                    ' 差異CDの設定
                    diffCD = 0
                    ' Mode 17001 scores prices only. The additional term in its comparison is the
                    ' variable's initial Nothing, which GetDecimalItem turns into 0, so the price
                    ' is compared with the confirmed price alone.
                    If Not IsDBNull(priceData) Then diffCD = 1
                    If Not IsDBNull(diffFinlPriceData) Then
                        If diffCD = 1 Then
                            diffCD = -1
                        Else
                            diffCD = 2
                        End If
                    End If

                    ' 金額の照合をする
                    If diffCD <= 0 Then
                        If GetDecimalItem(priceData) <> (GetDecimalItem(diffFinlPriceData) + GetDecimalItem(diffAddPriceData)) Then
                            selDataRow(colPrice) = True : diffCD = 9
                        ElseIf diffCD = 9 Then
                            ' 差異がある場合は差異区分を維持する
                        Else
                            diffCD = 0
                        End If
                    End If

                    ' 差異区分と差異内容の設定
                    selDataRow(colDiffCD) = diffCD
                    ' DIFF_NAME is the code, a colon and the code-list text, so a code of 0 gives
                    ' "0:" plus the text stored for 0.
                    selDataRow(colDiffName) = diffCD.ToString & ":" & scr.getCodeListData(c_CODE_LIST_ID, diffCD.ToString(), 1, False)

                    ' 値をDecimalに変換する
                    selDataRow(priceColNo) = GetDecimalItem(selDataRow(priceColNo))
                    ' Converting after the comparison lets the null tests above still see DBNull;
                    ' from here on null and unparsable values read as 0.
                    selDataRow(diffFinlPriceColNo) = GetDecimalItem(selDataRow(diffFinlPriceColNo))
                Next
            ElseIf Info.CHAIN_MODE = 20001 Then
                ' 仕入変換の場合
                quantColNo = scr.getDBColInfoFromColNo(MRDataGridName, 7, 1, String.Empty)
                diffFinlQuantColNo = scr.getDBColInfoFromColNo(MRDataGridName, 8, 1, String.Empty)
                priceColNo = scr.getDBColInfoFromColNo(MRDataGridName, 9, 1, String.Empty)
                diffFinlPriceColNo = scr.getDBColInfoFromColNo(MRDataGridName, 10, 1, String.Empty)
                For Each selDataRow As DataRow In dataDs.Tables(DataTBName).Rows
                    quantData = selDataRow(quantColNo) : priceData = selDataRow(priceColNo)
                    diffFinlQuantData = selDataRow(diffFinlQuantColNo) : diffFinlPriceData = selDataRow(diffFinlPriceColNo)

                    ' Boolean Key の設定
                    selDataRow(colQuant) = False : selDataRow(colPrice) = False

                    ' 差異CDの設定
                    diffCD = 0
                    ' A side counts as present when its quantity or its price is non-null.
                    If Not (IsDBNull(quantData) AndAlso IsDBNull(priceData)) Then diffCD = 1
                    If Not (IsDBNull(diffFinlQuantData) AndAlso IsDBNull(diffFinlPriceData)) Then
                        If diffCD = 1 Then
                            diffCD = -1
                        Else
                            diffCD = 2
                        End If
                    End If

                    ' 実績の照合をする
                    If diffCD <= 0 Then
                        ' Quantity and price are each compared with the confirmed value only. For
                        ' example, quantity 10 against 8 sets DIFF_QUANT and code 9, and an equal
                        ' price then keeps 9 through the ElseIf; equal quantity and price give 0.
                        If GetDecimalItem(quantData) <> GetDecimalItem(diffFinlQuantData) Then
                            selDataRow(colQuant) = True : diffCD = 9
                        Else
                            diffCD = 0
                        End If
                        If GetDecimalItem(priceData) <> GetDecimalItem(diffFinlPriceData) Then
                            selDataRow(colPrice) = True : diffCD = 9
                        ElseIf diffCD = 9 Then
                            ' 数量差異がある場合は差異区分を維持する
                        Else
                            diffCD = 0
                        End If
                    End If

                    ' 差異区分と差異内容の設定
                    selDataRow(colDiffCD) = diffCD
                    selDataRow(colDiffName) = diffCD.ToString & ":" & scr.getCodeListData(c_CODE_LIST_ID, diffCD.ToString(), 1, False)

                    ' 値をDecimalに変換する
                    selDataRow(quantColNo) = GetDecimalItem(selDataRow(quantColNo))
                    selDataRow(priceColNo) = GetDecimalItem(selDataRow(priceColNo))
                    selDataRow(diffFinlQuantColNo) = GetDecimalItem(selDataRow(diffFinlQuantColNo))
                    selDataRow(diffFinlPriceColNo) = GetDecimalItem(selDataRow(diffFinlPriceColNo))

                Next
            ElseIf Info.CHAIN_MODE = 23001 Then
                ' 仕入変換の場合
                priceColNo = scr.getDBColInfoFromColNo(MRDataGridName, 8, 1, String.Empty)
                diffFinlPriceColNo = scr.getDBColInfoFromColNo(MRDataGridName, 9, 1, String.Empty)
                diffAddPriceColNo = scr.getDBColInfoFromColNo(MRDataGridName, 10, 1, String.Empty)
                For Each selDataRow As DataRow In dataDs.Tables(DataTBName).Rows
                    priceData = selDataRow(priceColNo)
                    diffFinlPriceData = selDataRow(diffFinlPriceColNo)
                    diffAddPriceData = selDataRow(diffAddPriceColNo)

                    ' 差異CDの設定
                    diffCD = 0
                    If Not IsDBNull(priceData) Then diffCD = 1
                    If Not IsDBNull(diffFinlPriceData) Then
                        If diffCD = 1 Then
                            diffCD = -1
                        Else
                            diffCD = 2
                        End If
                    End If
                    ' An additional price turns a shipment-only row (1) into 0 so it is still
                    ' compared, and an otherwise empty row into 3; codes -1 and 2 stay.
                    If Not IsDBNull(diffAddPriceData) Then
                        If diffCD = 1 Then
                            diffCD = 0
                        ElseIf diffCD = 0 Then
                            diffCD = 3
                        End If
                    End If

                    ' 金額の照合をする
                    If diffCD <= 0 Then
                        ' The shipment price must equal confirmed plus additional price: 100
                        ' against 60 and 40 gives 0, against 60 and 30 gives 9.
                        If GetDecimalItem(priceData) <> (GetDecimalItem(diffFinlPriceData) + GetDecimalItem(diffAddPriceData)) Then
                            selDataRow(colPrice) = True : diffCD = 9
                        ElseIf diffCD = 9 Then
                            ' 差異がある場合は差異区分を維持する
                        Else
                            diffCD = 0
                        End If
                    End If
                    ' 差異区分と差異内容の設定
                    selDataRow(colDiffCD) = diffCD
                    selDataRow(colDiffName) = diffCD.ToString & ":" & scr.getCodeListData(c_CODE_LIST_ID, diffCD.ToString(), 1, False)

                    ' 値をDecimalに変換する
                    selDataRow(priceColNo) = GetDecimalItem(selDataRow(priceColNo))
                    selDataRow(diffFinlPriceColNo) = GetDecimalItem(selDataRow(diffFinlPriceColNo))
                    selDataRow(diffAddPriceColNo) = GetDecimalItem(selDataRow(diffAddPriceColNo))

                Next
            ElseIf Info.CHAIN_MODE = 22001 Then
                ' 出荷消込の場合
                quantColNo = scr.getDBColInfoFromColNo(MRDataGridName, 7, 1, String.Empty)
                diffFinlQuantColNo = scr.getDBColInfoFromColNo(MRDataGridName, 8, 1, String.Empty)
                priceColNo = scr.getDBColInfoFromColNo(MRDataGridName, 9, 1, String.Empty)
                diffFinlPriceColNo = scr.getDBColInfoFromColNo(MRDataGridName, 10, 1, String.Empty)
                For Each selDataRow As DataRow In dataDs.Tables(DataTBName).Rows
                    quantData = selDataRow(quantColNo) : priceData = selDataRow(priceColNo)
                    diffFinlQuantData = selDataRow(diffFinlQuantColNo) : diffFinlPriceData = selDataRow(diffFinlPriceColNo)

                    ' Boolean Key の設定
                    selDataRow(colQuant) = False : selDataRow(colPrice) = False : selDataRow(colDiffDate) = False

                    ' 差異CDの設定
                    diffCD = 0
                    If Not (IsDBNull(quantData) AndAlso IsDBNull(priceData)) Then diffCD = 1
                    If Not (IsDBNull(diffFinlQuantData) AndAlso IsDBNull(diffFinlPriceData)) Then
                        If diffCD = 1 Then
                            diffCD = -1
                        Else
                            diffCD = 2
                        End If
                    End If

                    ' 実績の照合をする
                    If diffCD <= 0 Then
                        ' Three checks run in turn: quantity, price, then the corrected delivery
                        ' date against AL_TRANS_OWNERSHIP_DATE compared as text with null read as
                        ' empty, so two null dates match. Any mismatch sets its flag and code 9,
                        ' and later equal checks keep the 9.
                        If GetDecimalItem(quantData) <> GetDecimalItem(diffFinlQuantData) Then
                            selDataRow(colQuant) = True : diffCD = 9
                        Else
                            diffCD = 0
                        End If
                        If GetDecimalItem(priceData) <> GetDecimalItem(diffFinlPriceData) Then
                            selDataRow(colPrice) = True : diffCD = 9
                        ElseIf diffCD = 9 Then
                            ' 数量差異がある場合は差異区分を維持する
                        Else
                            diffCD = 0
                        End If
                        ' 確定直送納品日が違う場合
                        If GetStringItem(selDataRow("OL_CORRECT_DIRCT_DELV_DATE")) <> GetStringItem(selDataRow("AL_TRANS_OWNERSHIP_DATE")) Then
                            selDataRow(colDiffDate) = True : diffCD = 9
                        ElseIf diffCD = 9 Then
                            ' 数量又は価格の差異がある場合は差異区分を維持する
                        Else
                            diffCD = 0
                        End If
                    End If

                    ' 差異区分と差異内容の設定
                    selDataRow(colDiffCD) = diffCD
                    selDataRow(colDiffName) = diffCD.ToString & ":" & scr.getCodeListData(c_CODE_LIST_ID, diffCD.ToString(), 1, False)

                    ' 値をDecimalに変換する
                    selDataRow(quantColNo) = GetDecimalItem(selDataRow(quantColNo))
                    selDataRow(priceColNo) = GetDecimalItem(selDataRow(priceColNo))
                    selDataRow(diffFinlQuantColNo) = GetDecimalItem(selDataRow(diffFinlQuantColNo))
                    selDataRow(diffFinlPriceColNo) = GetDecimalItem(selDataRow(diffFinlPriceColNo))

                Next
            ElseIf Info.CHAIN_MODE = 25001 Then
                ' 返品消込の場合
                quantColNo = scr.getDBColInfoFromColNo(MRDataGridName, 7, 1, String.Empty)
                diffFinlQuantColNo = scr.getDBColInfoFromColNo(MRDataGridName, 8, 1, String.Empty)
                priceColNo = scr.getDBColInfoFromColNo(MRDataGridName, 9, 1, String.Empty)
                diffFinlPriceColNo = scr.getDBColInfoFromColNo(MRDataGridName, 10, 1, String.Empty)
                For Each selDataRow As DataRow In dataDs.Tables(DataTBName).Rows
                    quantData = selDataRow(quantColNo) : priceData = selDataRow(priceColNo)
                    diffFinlQuantData = selDataRow(diffFinlQuantColNo) : diffFinlPriceData = selDataRow(diffFinlPriceColNo)

                    ' Boolean Key の設定
                    selDataRow(colQuant) = False : selDataRow(colPrice) = False

                    ' 差異CDの設定
                    diffCD = 0
                    If Not (IsDBNull(quantData) AndAlso IsDBNull(priceData)) Then diffCD = 1
                    If Not (IsDBNull(diffFinlQuantData) AndAlso IsDBNull(diffFinlPriceData)) Then
                        If diffCD = 1 Then
                            diffCD = -1
                        Else
                            diffCD = 2
                        End If
                    End If

                    ' 実績の照合をする
                    If diffCD <= 0 Then
                        If GetDecimalItem(quantData) <> GetDecimalItem(diffFinlQuantData) Then
                            selDataRow(colQuant) = True : diffCD = 9
                        Else
                            diffCD = 0
                        End If
                        If GetDecimalItem(priceData) <> GetDecimalItem(diffFinlPriceData) Then
                            selDataRow(colPrice) = True : diffCD = 9
                        ElseIf diffCD = 9 Then
                            ' 数量差異がある場合は差異区分を維持する
                        Else
                            diffCD = 0
                        End If
                    End If

                    ' 差異区分と差異内容の設定
                    selDataRow(colDiffCD) = diffCD
                    selDataRow(colDiffName) = diffCD.ToString & ":" & scr.getCodeListData(c_CODE_LIST_ID, diffCD.ToString(), 1, False)

                    ' 値をDecimalに変換する
                    selDataRow(quantColNo) = GetDecimalItem(selDataRow(quantColNo))
                    selDataRow(priceColNo) = GetDecimalItem(selDataRow(priceColNo))
                    selDataRow(diffFinlQuantColNo) = GetDecimalItem(selDataRow(diffFinlQuantColNo))
                    selDataRow(diffFinlPriceColNo) = GetDecimalItem(selDataRow(diffFinlPriceColNo))

                Next
            ElseIf Info.CHAIN_MODE = 27001 Then
                ' 売上返品の場合
                quantColNo = scr.getDBColInfoFromColNo(MRDataGridName, 7, 1, String.Empty)
                diffFinlQuantColNo = scr.getDBColInfoFromColNo(MRDataGridName, 8, 1, String.Empty)
                priceColNo = scr.getDBColInfoFromColNo(MRDataGridName, 9, 1, String.Empty)
                diffFinlPriceColNo = scr.getDBColInfoFromColNo(MRDataGridName, 10, 1, String.Empty)
                For Each selDataRow As DataRow In dataDs.Tables(DataTBName).Rows
                    quantData = selDataRow(quantColNo) : priceData = selDataRow(priceColNo)
                    diffFinlQuantData = selDataRow(diffFinlQuantColNo) : diffFinlPriceData = selDataRow(diffFinlPriceColNo)

                    ' Boolean Key の設定
                    selDataRow(colQuant) = False : selDataRow(colPrice) = False

                    ' 差異CDの設定
                    diffCD = 0
                    If Not (IsDBNull(quantData) AndAlso IsDBNull(priceData)) Then diffCD = 1
                    If Not (IsDBNull(diffFinlQuantData) AndAlso IsDBNull(diffFinlPriceData)) Then
                        If diffCD = 1 Then
                            diffCD = -1
                        Else
                            diffCD = 2
                        End If
                    End If

                    ' 実績の照合をする
                    If diffCD <= 0 Then
                        If GetDecimalItem(quantData) <> GetDecimalItem(diffFinlQuantData) Then
                            selDataRow(colQuant) = True : diffCD = 9
                        Else
                            diffCD = 0
                        End If
                        If GetDecimalItem(priceData) <> GetDecimalItem(diffFinlPriceData) Then
                            selDataRow(colPrice) = True : diffCD = 9
                        ElseIf diffCD = 9 Then
                            ' 数量差異がある場合は差異区分を維持する
                        Else
                            diffCD = 0
                        End If
                    End If

                    ' 差異区分と差異内容の設定
                    selDataRow(colDiffCD) = diffCD
                    selDataRow(colDiffName) = diffCD.ToString & ":" & scr.getCodeListData(c_CODE_LIST_ID, diffCD.ToString(), 1, False)

                    ' 値をDecimalに変換する
                    selDataRow(quantColNo) = GetDecimalItem(selDataRow(quantColNo))
                    selDataRow(priceColNo) = GetDecimalItem(selDataRow(priceColNo))
                    selDataRow(diffFinlQuantColNo) = GetDecimalItem(selDataRow(diffFinlQuantColNo))
                    selDataRow(diffFinlPriceColNo) = GetDecimalItem(selDataRow(diffFinlPriceColNo))

                Next
            Else
                ' Any other mode compares quantity and price with confirmed plus additional value.
                ' For example, quantity 10 against 6 and 4 matches and gives 0 if the prices also
                ' match; against 6 and 3 it sets DIFF_QUANT and code 9.
                For Each selDataRow As DataRow In dataDs.Tables(DataTBName).Rows
                    quantData = selDataRow(quantColNo) : priceData = selDataRow(priceColNo)
                    diffFinlQuantData = selDataRow(diffFinlQuantColNo) : diffFinlPriceData = selDataRow(diffFinlPriceColNo)
                    diffAddQuantData = selDataRow(diffAddQuantColNo) : diffAddPriceData = selDataRow(diffAddPriceColNo)

                    ' Boolean Key の設定
                    selDataRow(colQuant) = False : selDataRow(colPrice) = False

                    ' 差異CDの設定
                    diffCD = 0
                    If Not (IsDBNull(quantData) AndAlso IsDBNull(priceData)) Then diffCD = 1
                    If Not (IsDBNull(diffFinlQuantData) AndAlso IsDBNull(diffFinlPriceData)) Then
                        If diffCD = 1 Then
                            diffCD = -1
                        Else
                            diffCD = 2
                        End If
                    End If
                    ' Additional values change code 1 to 0, so shipment-plus-additional rows are
                    ' still compared, and 0 to 3; codes -1 and 2 stay.
                    If Not (IsDBNull(diffAddQuantData) AndAlso IsDBNull(diffAddPriceData)) Then
                        If diffCD = 1 Then
                            diffCD = 0
                        ElseIf diffCD = 0 Then
                            diffCD = 3
                        End If
                    End If

                    ' 実績の照合をする
                    If diffCD <= 0 Then
                        ' Null operands count as 0 here, so a missing additional quantity leaves
                        ' the confirmed quantity alone in the sum.
                        If GetDecimalItem(quantData) <> (GetDecimalItem(diffFinlQuantData) + GetDecimalItem(diffAddQuantData)) Then
                            selDataRow(colQuant) = True : diffCD = 9
                        Else
                            diffCD = 0
                        End If
                        If GetDecimalItem(priceData) <> (GetDecimalItem(diffFinlPriceData) + GetDecimalItem(diffAddPriceData)) Then
                            selDataRow(colPrice) = True : diffCD = 9
                        ElseIf diffCD = 9 Then
                            ' 数量差異がある場合は差異区分を維持する
                        Else
                            diffCD = 0
                        End If
                    End If
                    ' 差異区分と差異内容の設定
                    selDataRow(colDiffCD) = diffCD
                    selDataRow(colDiffName) = diffCD.ToString & ":" & scr.getCodeListData(c_CODE_LIST_ID, diffCD.ToString(), 1, False)

                    ' 値をDecimalに変換する
                    selDataRow(quantColNo) = GetDecimalItem(selDataRow(quantColNo))
                    selDataRow(priceColNo) = GetDecimalItem(selDataRow(priceColNo))
                    selDataRow(diffFinlQuantColNo) = GetDecimalItem(selDataRow(diffFinlQuantColNo))
                    selDataRow(diffFinlPriceColNo) = GetDecimalItem(selDataRow(diffFinlPriceColNo))
                    selDataRow(diffAddQuantColNo) = GetDecimalItem(selDataRow(diffAddQuantColNo))
                    selDataRow(diffAddPriceColNo) = GetDecimalItem(selDataRow(diffAddPriceColNo))

                Next
            End If
            ' AcceptChanges makes these edits the rows' current original values, so the table has
            ' no pending changes after scoring.
            dataDs.Tables(DataTBName).AcceptChanges()
        Catch ex As Exception
            ' Errors are rethrown with a prefix; SearchButtonClick shows them.
            Throw New Exception("画面制御システムエラー[差異データ設定][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' 一覧の差異項目を赤色で表示する
    ''' </summary>
    Private Sub setDataGridDiffData()

        ' Colours cells on grid row n for the n-th row of ListDataDataRowAry, so the grid must
        ' list rows in that array's order. Cells are found by name, Txt_Cell plus a number; codes
        ' 0 and -1 and unknown codes colour nothing, and this method only ever assigns red.
        Try
            Dim DiffOptionStr As String = "Txt_Cell"
            Dim diffOption As Integer = 0 : Dim diffFinlFlg As Boolean = False : Dim diffAddFlg As Boolean = False

            Dim aryNo As Integer = 0
            For Each listDataRow As DataRow In ListDataDataRowAry

                ' 差異区分
                diffOption = GetIntegerItem(listDataRow(colDiffCD))

                ' 数量
                diffFinlFlg = GetBooleanItem(listDataRow(colQuant))

                ' 価格
                diffAddFlg = GetBooleanItem(listDataRow(colPrice))

                ' diffFinlFlg above holds DIFF_QUANT and diffAddFlg holds DIFF_PRICE, whatever
                ' their names suggest.
                Dim row As GrapeCity.Win.MultiRow.Row = Me.GcMultiRow1.Rows(aryNo)
                ' 仕入変換の場合
                If Info.CHAIN_MODE = 20001 Then
                    ' Code 1 marks cells 7 and 9, code 2 cells 8 and 10, and code 9 cells 7 and 8
                    ' for a quantity difference and 9 and 10 for a price difference.
                    Select Case diffOption
                        Case 1
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "7").Style.ForeColor = Color.Red
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "9").Style.ForeColor = Color.Red
                        Case 2
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "8").Style.ForeColor = Color.Red
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "10").Style.ForeColor = Color.Red
                        Case 9
                            If diffFinlFlg Then
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "7").Style.ForeColor = Color.Red
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "8").Style.ForeColor = Color.Red
                            End If
                            If diffAddFlg Then
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "9").Style.ForeColor = Color.Red
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "10").Style.ForeColor = Color.Red
                            End If
                    End Select

                ElseIf Info.CHAIN_MODE = 23001 Then
                    ' 仕入変換の場合
                    Select Case diffOption
                        ' Mode 23001 marks by code alone: 1 cell 8, 2 cells 9 and 10, 3 cell 10,
                        ' and 9 all three price cells, without reading the flags.
                        Case 1
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "8").Style.ForeColor = Color.Red
                        Case 2
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "9").Style.ForeColor = Color.Red
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "10").Style.ForeColor = Color.Red
                        Case 3
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "10").Style.ForeColor = Color.Red
                        Case 9
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "8").Style.ForeColor = Color.Red
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "9").Style.ForeColor = Color.Red
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "10").Style.ForeColor = Color.Red
                    End Select

                ElseIf Info.CHAIN_MODE = 22001 Then
                    ' 出荷消込の場合
                    Select Case diffOption
                        ' Same cell mapping as mode 20001, plus cell 2 when DIFF_DATE is set under
                        ' code 9.
                        Case 1
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "7").Style.ForeColor = Color.Red
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "9").Style.ForeColor = Color.Red
                        Case 2
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "8").Style.ForeColor = Color.Red
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "10").Style.ForeColor = Color.Red
                        Case 9
                            If diffFinlFlg Then
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "7").Style.ForeColor = Color.Red
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "8").Style.ForeColor = Color.Red
                            End If
                            If diffAddFlg Then
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "9").Style.ForeColor = Color.Red
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "10").Style.ForeColor = Color.Red
                            End If
                            ' DIFF_DATE is read only in this mode, the only one in which the
                            ' column exists.
                            If GetBooleanItem(listDataRow(colDiffDate)) Then
                                ' 確定直送納品日
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "2").Style.ForeColor = Color.Red
                            End If
                    End Select

                ElseIf Info.CHAIN_MODE = 25001 Then
                    ' 返品消込の場合
                    Select Case diffOption
                        ' Same cell mapping as mode 20001.
                        Case 1
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "7").Style.ForeColor = Color.Red
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "9").Style.ForeColor = Color.Red
                        Case 2
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "8").Style.ForeColor = Color.Red
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "10").Style.ForeColor = Color.Red
                        Case 9
                            If diffFinlFlg Then
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "7").Style.ForeColor = Color.Red
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "8").Style.ForeColor = Color.Red
                            End If
                            If diffAddFlg Then
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "9").Style.ForeColor = Color.Red
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "10").Style.ForeColor = Color.Red
                            End If
                    End Select

                ElseIf Info.CHAIN_MODE = 27001 Then
                    ' 売上返品の場合
                    Select Case diffOption
                        ' Same cell mapping as mode 20001.
                        Case 1
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "7").Style.ForeColor = Color.Red
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "9").Style.ForeColor = Color.Red
                        Case 2
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "8").Style.ForeColor = Color.Red
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "10").Style.ForeColor = Color.Red
                        Case 9
                            If diffFinlFlg Then
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "7").Style.ForeColor = Color.Red
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "8").Style.ForeColor = Color.Red
                            End If
                            If diffAddFlg Then
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "9").Style.ForeColor = Color.Red
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "10").Style.ForeColor = Color.Red
                            End If
                    End Select

                Else
                    Select Case diffOption
                        ' Other modes, 17001 included, use the six-cell layout: code 1 cells 5 and
                        ' 8, code 2 cells 6, 7, 9 and 10, code 3 cells 7 and 10, and code 9 cells
                        ' 5 to 7 for quantity and 8 to 10 for price.
                        Case 1
                            ' 出荷数量
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "5").Style.ForeColor = Color.Red
                            ' 出荷単価
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "8").Style.ForeColor = Color.Red
                        Case 2
                            ' 確定数量
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "6").Style.ForeColor = Color.Red
                            ' 確定単価
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "9").Style.ForeColor = Color.Red
                            ' 追加数量
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "7").Style.ForeColor = Color.Red
                            ' 追加単価
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "10").Style.ForeColor = Color.Red
                        Case 3
                            ' 追加数量
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "7").Style.ForeColor = Color.Red
                            ' 追加単価
                            CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "10").Style.ForeColor = Color.Red
                        Case 9
                            If diffFinlFlg Then
                                ' 出荷数量
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "5").Style.ForeColor = Color.Red
                                ' 確定数量
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "6").Style.ForeColor = Color.Red
                                ' 追加数量
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "7").Style.ForeColor = Color.Red
                            End If
                            If diffAddFlg Then
                                ' 出荷単価
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "8").Style.ForeColor = Color.Red
                                ' 確定単価
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "9").Style.ForeColor = Color.Red
                                ' 追加単価
                                CType(row, GrapeCity.Win.MultiRow.Section).Cells(DiffOptionStr & "10").Style.ForeColor = Color.Red
                            End If
                    End Select
                End If
                row = Nothing
                ' aryNo keeps the grid row in step with the array position.
                aryNo = aryNo + 1
            Next

        Catch ex As Exception
            ' Errors are rethrown with a prefix for the caller to show.
            Throw New Exception("画面制御システムエラー[差異データ設定][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' OnClosingイベント処理
    ''' </summary>
    ''' <param name="e">イベントデータ</param>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Switches off the leave handling of the date boxes and filter combos before the base
        ' closing runs; an error before the base call shows a message and skips that call.
        Try
            txtDateFrom.setLeaveEvent(False)
            txtDateTo.setLeaveEvent(False)
            cboWhere1.setLeaveEvent(False)
            cboWhere2.setLeaveEvent(False)
            cboWhere3.setLeaveEvent(False)
            cboWhere4.setLeaveEvent(False)
            cboWhere5.setLeaveEvent(False)

            ' The SQL helper and the engine fetched in MakeInitDisplay are released here.
            SQLEdit = Nothing : tmpDBEngine = Nothing

            MyBase.OnClosing(e)
        Catch ex As Exception
            MsgBox("画面の終了に失敗しました" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, _
                 MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>オブジェクトをDecimalで取得する</summary>
    ''' <param name="obj">オブジェクト</param>
    Private Function GetDecimalItem(ByVal obj As Object) As Decimal
        ' DBNull gives 0; other values go to Decimal.TryParse as text in the current culture, and
        ' anything unparsable or failing conversion also gives 0. For example "12.5" gives 12.5
        ' and "abc" gives 0.
        Try
            Dim result As Decimal = 0
            If IsDBNull(obj) Then
                Return 0
            End If
            If Decimal.TryParse(obj, result) Then
                Return result
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function


    ''' <summary>オブジェクトをintegerで取得する</summary>
    ''' <param name="obj">オブジェクト</param>
    Private Function GetIntegerItem(ByVal obj As Object) As Integer
        ' Same pattern for Integer: "9" gives 9, while "9.5", text or DBNull give 0, so a missing
        ' diff code colours nothing.
        Try
            Dim result As Integer = 0
            If IsDBNull(obj) Then
                Return 0
            End If
            If Integer.TryParse(obj, result) Then
                Return result
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' オブジェクトをBooleanで取得する
    ''' </summary>
    ''' <param name="obj">オブジェクト</param>
    Private Function GetBooleanItem(ByVal obj As Object) As Boolean
        ' Boolean values arrive as text True or False and parse back; DBNull and anything else
        ' give False, so an unset flag colours nothing.
        Try
            Dim result As Boolean = False
            If IsDBNull(obj) Then
                Return False
            End If
            If Boolean.TryParse(obj, result) Then
                Return result
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' オブジェクトをStringで取得する
    ''' </summary>
    ''' <param name="obj">オブジェクト</param>
    Private Function GetStringItem(ByVal obj As Object) As String
        ' DBNull gives an empty string, so the date comparison in mode 22001 treats null and empty
        ' as equal; a Nothing value fails inside and also gives an empty string.
        Try
            If IsDBNull(obj) Then
                Return String.Empty
            Else
                Return obj.ToString
            End If
        Catch ex As Exception
            Return String.Empty
        End Try

    End Function

End Class
