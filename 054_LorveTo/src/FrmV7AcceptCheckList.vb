''' <summary>
''' Lists, for a date period, shipment rows and receipt rows side by side and marks where their
''' quantities, amounts or dates differ. SearchButtonClick builds a WHERE hash, getDBDiffDataDataSet
''' queries both sides, stops on repeated keys and merges them into the field dataDs,
''' setDataDiffData writes a difference code and flags into each row, and setDataGridDiffData paints
''' the matching grid cells red. The combo filter re-selects rows from that stored table with the
''' saved period and runs no new query, so a search must come first. ListDataDataRowAry and exitFlg
''' are shared by these steps, and a row button opens FrmV7AcceptCheckDetails.
''' </summary>
Public Class FrmV7AcceptCheckList
    ''' <summary>検索条件（Hash）の追加条件保持 </summary>
    Private AddWHash As WeldeVio.IT2EXHashTable = Nothing
    ''' <summary>検索条件用（一覧表示）データセット</summary>
    Private dataDs As New DataSet
    ''' <summary>一覧表示するデータのSQL格納用 </summary>
    Private strSQLID As String = String.Empty
    ''' <summary>一覧表示するデータのデータベースエンジン名称格納用 </summary>
    Private strDBEname As String = String.Empty
    ''' <summary>一覧表示するデータのデータベースエンジン格納用 </summary>
    Private tmpDBEngine As ZenmeRa.ZenmeRaV2 = Nothing
    ''' <summary>
    ''' Set to Nothing in OnClosing; the combo filter in WhereAddComboChanged builds its WHERE text
    ''' with its own new clsSQLEdit instead of this instance.
    ''' </summary>
    Protected SQLEdit As New ZenmeRa.clsSQLEdit
    ''' <summary>
    ''' Reset to False at the start of each fetch in getDBDiffDataDataSet and set True there when a
    ''' repeated key stops the search; SearchButtonClick then skips the difference calculation and
    ''' the grid colouring, leaving an empty list.
    ''' </summary>
    Private exitFlg As Boolean = False
    Private MyDefaultTemplate As GarleDex.mrTmpl_List = Nothing

    ''' <summary>
    ''' Column added to the merged table that holds the integer difference code written by
    ''' setDataDiffData (0, 1, 2, 3 or 9) and read back by setDataGridDiffData to choose which cells
    ''' turn red.
    ''' </summary>
    Private colDiffCD As String = "DIFF_CD"
    ''' <summary>
    ''' Text column filled with the code, a colon and the code-list text for that code, e.g. "9:"
    ''' followed by the code-list text for 9.
    ''' </summary>
    Private colDiffName As String = "DIFF_NAME"
    ''' <summary>
    ''' Boolean column set True when the first compared pair of values in a row differs; in modes
    ''' that do not reset it, a DBNull here reads as False through GetBooleanItem.
    ''' </summary>
    Private colQuant As String = "DIFF_QUANT"
    ''' <summary>
    ''' Boolean column set True when the second compared pair of values in a row differs.
    ''' </summary>
    Private colPrice As String = "DIFF_PRICE"
    ''' <summary>
    ''' Added to the table only when CHAIN_MODE is 22001, so only that mode may write or read it;
    ''' other modes would fail on the missing column.
    ''' </summary>
    Private colDiffDate As String = "DIFF_DATE"
    ''' <summary>
    ''' Period of the last normal search, put back on a re-search and on a combo filter.
    ''' </summary>
    Private strSearchFrom As String = String.Empty
    Private strSearchTo As String = String.Empty

    ''' <summary>コンストラクタ</summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)

        InitializeComponent()

        ' The screen XML read in MakeInitDisplay is located by this id, as "<DISPLAY_ID>.xml"
        ' under Info.DIR_CHAIN_XML, so changing it changes which definition file is loaded.
        Me.DISPLAY_ID = "DISP_FrmV7AcceptCheckList"
        Me.DISPLAY_NAME = "AcceptCheckList"

    End Sub

    ''' <summary>基本画面のOnLoad</summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try

            '初期表示
            Call MakeInitDisplay()

        Catch ex As Exception
            ' Any failure in the initial display is shown with its stack trace, and the form is
            ' then disposed so it does not stay open half built.
            MsgBox("画面の作成に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' 初期表示処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub MakeInitDisplay()
        Try
            ' A fresh list template is put on the grid before the base display setup runs, so the
            ' base setup works on this template.
            Me.GcMultiRow1.Template = DirectCast(New GarleDex.mrTmpl_List, GrapeCity.Win.MultiRow.Template)
            ' The path is DIR_CHAIN_XML combined with "DISP_FrmV7AcceptCheckList.xml", taken from
            ' DISPLAY_ID set in the constructor.
            Dim clsScrXml As New GarleDex.clsScreenXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, Me.DISPLAY_ID & ".xml"))

            ' The file must be read before the grid SQL id and engine name are looked up from it.
            clsScrXml.readXML()
            ' Both values are looked up under the grid name in upper case; if either is missing or
            ' empty the method throws, and OnLoad then reports the error and disposes the form.
            Me.strSQLID = clsScrXml.getGridDBSQLID(MRDataGridName.ToUpper)
            Me.strDBEname = clsScrXml.getGridDBEngineName(MRDataGridName.ToUpper)

            If String.IsNullOrEmpty(Me.strSQLID) OrElse _
                String.IsNullOrEmpty(Me.strDBEname) Then
                Throw New Exception("画面制御システムエラー[DBデータ取得][SQLID定義エラー]")
            End If
            ' The engine is looked up by the name from the XML and kept until OnClosing releases
            ' it.
            Me.tmpDBEngine = Info.DBECTL.getEngine(Me.strDBEname)

            MyBase.MakeInitDisplay()

            ' For CHAIN_MODE 22001 a red notice says that resending shipment data also updates
            ' this list.
            If Info.CHAIN_MODE = 22001 Then
                Me.lblMessage.Text = "出荷データを再送信すると当画面に表示される内容も更新されます。" & vbCrLf & _
                                    "※再送信した出荷データと受領データで差異を確認しています。"
                Me.lblMessage.ForeColor = Color.Red
                Me.lblMessage.Visible = True
            End If

            ' Mode 25001 shows the same notice and a second red note that the receipt side only
            ' takes slip class "01" rows, while all sent shipment rows are taken.
            If Info.CHAIN_MODE = 25001 Then
                Me.lblMessage.Text = "出荷データを再送信すると当画面に表示される内容も更新されます。" & vbCrLf & _
                                    "※再送信した出荷データと受領データで差異を確認しています。"
                Me.lblMessage.ForeColor = Color.Red
                Me.lblMessage.Visible = True
                Me.lblMessage2.Text = "受領データは伝票区分""01""（発注仕入）のデータのみが対象となります。" & vbCrLf & _
                                      "※出荷データは送信済の全データが対象となります。"
                Me.lblMessage2.ForeColor = Color.Red
                Me.lblMessage2.Visible = True
            End If

            clsScrXml = Nothing

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' GcMultiRowセルをクリックした場合の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Overrides Sub GcMultiRow1_CellContentClick(sender As Object, e As GrapeCity.Win.MultiRow.CellEventArgs)
        ' Errors in this handler are shown in a message box and the list stays as it is.
        Try
            Dim Grid As GrapeCity.Win.MultiRow.GcMultiRow = DirectCast(sender, GrapeCity.Win.MultiRow.GcMultiRow)

            ' Only enabled button cells in a data row react; header clicks, other cell types and
            ' disabled buttons are ignored.
            If e.Scope = GrapeCity.Win.MultiRow.CellScope.Row _
                AndAlso TypeOf Grid.Item(e.RowIndex, e.CellIndex) Is GrapeCity.Win.MultiRow.ButtonCell _
                AndAlso Grid.Item(e.RowIndex, e.CellIndex).Enabled Then

                ' One condition hash per detail query: ORD2 for shipment, ACCPT3 for receipt and
                ' ACCPT4 for the difference side, each keyed by a prefixed column name and valued
                ' from the clicked row.
                Dim dataHashOl As New WeldeVio.IT2EXHashTable  '明細取得用Hash(出荷）
                Dim dataHashAl As New WeldeVio.IT2EXHashTable  '明細取得用Hash(受領）
                Dim dataHashRl As New WeldeVio.IT2EXHashTable  '明細取得用Hash(差異)

                ' These locals shadow the form's field dataDs, so the detail queries never touch
                ' the stored list table.
                Dim dataDs As New DataSet         '一覧表示データ取得DataSet
                Dim dataDsAl As New DataSet       '一覧表示データ取得DataSet(AL)
                Dim dataDsRl As New DataSet       '一覧表示データ取得DataSet(RL)

                Dim strKeyNoList As String = String.Empty

                'キー項目をEXロードから取得
                Dim custNoArray() As String = Me.scr.getExtraValue(ex_KEY_COLS).Split(","c)

                '出荷データ
                For i As Integer = 0 To custNoArray.Length - 1
                    ' The key column equal to the search-condition value is renamed to the
                    ' ownership-date value, the same swap getDBDiffDataDataSet makes for its ORD
                    ' query; other keys get "OL_". Values come from ListDataDataRowAry at the
                    ' clicked grid row, so grid rows and that array must be in the same order.
                    ' With key columns "A,B", the keys are "OL_A" and "OL_B".
                    dataHashOl.Add(IIf(custNoArray(i).Equals(Me.scr.getExtraValue(ex_SEARCH_CONDITION)), Me.scr.getExtraValue(ex_TRANS_OWNERSHIP_DATE), "OL_" & custNoArray(i)), Me.ListDataDataRowAry(e.RowIndex)(custNoArray(i)))
                    '受領データ
                    If Info.CHAIN_TRADENO_NEW_OR_BASE = 0 Then
                        ' With CHAIN_TRADENO_NEW_OR_BASE 0, the trade-number key becomes an IIF
                        ' expression choosing the AL_ADD_ or AL_ column by the accept-type value;
                        ' for trade column T and accept column X the key is "IIF(X = 1, AL_ADD_T,
                        ' AL_T)". Every other key column gets "AL_".
                        dataHashAl.Add(IIf(custNoArray(i).Equals(Me.scr.getExtraValue(ex_TRADE_NUMBER_COL)), "IIF(" & Me.scr.getExtraValue(ex_ACCEPT_TYPE_COL) & " = 1, AL_ADD_" & custNoArray(i) & ", AL_" & custNoArray(i) & ")", "AL_" & custNoArray(i)), Me.ListDataDataRowAry(e.RowIndex)(custNoArray(i)))
                        ' On the difference side the trade-number column is keyed "RL_ADD_" plus
                        ' its name, e.g. "RL_ADD_T", and every other key column "RL_" plus its
                        ' name.
                        dataHashRl.Add(IIf(custNoArray(i).Equals(Me.scr.getExtraValue(ex_TRADE_NUMBER_COL)), "RL_ADD_", "RL_") + custNoArray(i), Me.ListDataDataRowAry(e.RowIndex)(custNoArray(i)))
                        ' Remove runs on each pass of the loop, so whenever "DIRCT_DELV_DATE" is a
                        ' key column its RL_ entry is dropped and that column does not limit the
                        ' ACCPT4 query in mode 22001.
                        If Info.CHAIN_MODE = 22001 Then
                            dataHashRl.Remove("RL_DIRCT_DELV_DATE")
                        End If
                    ElseIf Info.CHAIN_TRADENO_NEW_OR_BASE = 1 Then
                        ' With CHAIN_TRADENO_NEW_OR_BASE 1 every receipt key is a plain "AL_"
                        ' name; ORDER_CATEG_CD is left out of the difference hash, and mode 25001
                        ' removes RL_FINL_DELV_DATE from it in the same way as above.
                        dataHashAl.Add("AL_" & custNoArray(i), Me.ListDataDataRowAry(e.RowIndex)(custNoArray(i)))
                        If custNoArray(i) <> "ORDER_CATEG_CD" Then
                            dataHashRl.Add("RL_" & custNoArray(i), Me.ListDataDataRowAry(e.RowIndex)(custNoArray(i)))
                        End If
                        If Info.CHAIN_MODE = 25001 Then
                            dataHashRl.Remove("RL_FINL_DELV_DATE")
                        End If
                    End If
                Next

                ' Each set/get pair binds a condition hash to a query key and fills a DataSet;
                ' only the first column of each result row is used below.
                Me.scr.setSingleDBData("ORD2", dataHashOl)
                Me.scr.getSingleDBDataSet(dataDs, "ORD2")

                Me.scr.setSingleDBData("ACCPT3", dataHashAl)

                Me.scr.getSingleDBDataSet(dataDsAl, "ACCPT3")

                Me.scr.setSingleDBData("ACCPT4", dataHashRl)
                Me.scr.getSingleDBDataSet(dataDsRl, "ACCPT4")

                ' Joins the three results into one key string: a prefix, the first-column values
                ' of its rows separated by commas, and "_" between sections but not after the
                ' last. Shipment rows 10 and 11, receipt row 20 and no difference rows give
                ' "OL:10,11_AL:20_RL:"; an empty result leaves only its prefix.
                For k As Integer = 1 To 3
                    Dim tmpDs As New DataSet
                    Dim tmpStr As String = String.Empty

                    If k = 1 Then
                        tmpDs = dataDs
                        tmpStr = "OL:"
                    ElseIf k = 2 Then
                        tmpDs = dataDsAl
                        tmpStr = "AL:"
                    ElseIf k = 3 Then
                        tmpDs = dataDsRl
                        tmpStr = "RL:"
                    End If

                    For i As Integer = 0 To tmpDs.Tables(0).Rows.Count - 1
                        tmpStr += tmpDs.Tables(0).Rows(i)(0)
                        If tmpDs.Tables(0).Rows.Count - 1 > i Then
                            tmpStr += ","
                        End If
                    Next

                    strKeyNoList += tmpStr
                    ' The underscore is added after the first and second sections only, so the
                    ' string ends with the RL section.
                    If 3 > k Then
                        strKeyNoList += "_"
                    End If
                Next

                ' The key string goes to the details form together with column index 11 of
                ' DataSet1's first table at the clicked row, passed as the difference type.
                gotoDetailsForm(strKeyNoList, Me.DataSet1.Tables(0).Rows(e.RowIndex).Item(11))
            End If

        Catch ex As Exception
            MsgBox("画面処理に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' 明細画面表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub gotoDetailsForm(strDetailKeyNo As String, strDiffType As String)
        Try
            ' The details form opens modally and is disposed once closed; the list is not reloaded
            ' afterwards.
            Dim frm As New FrmV7AcceptCheckDetails(Info, strDetailKeyNo, strDiffType)
            frm.ShowDialog()
            frm.Dispose()

        Catch ex As Exception
            ' Errors go up to the click handler, which shows them.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 検索区分表示ボタン画面更新処理
    ''' </summary>
    ''' <param name="reSearch">検索区分追加後にの再検索の場合はTrue</param>
    ''' <remarks></remarks>
    Public Overrides Sub SearchButtonClick(Optional ByVal reSearch As Boolean = False)
        Try
            ' A normal search saves the period typed in the two boxes; a re-search puts the saved
            ' period back into the boxes, so the reload uses the last searched period even if the
            ' boxes were edited since.
            If Not reSearch Then
                '開始、終了日付を保持
                strSearchFrom = txtDateFrom.Text
                strSearchTo = txtDateTo.Text
            Else
                txtDateFrom.Text = strSearchFrom
                txtDateTo.Text = strSearchTo
            End If

            ' Only both boxes empty stops the search; a period with only a start or only an end
            ' date is accepted.
            If String.IsNullOrEmpty(txtDateFrom.Text) AndAlso String.IsNullOrEmpty(txtDateTo.Text) Then
                MsgBox("期間が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            'Where句をHash形式で作成
            Dim whereHash As New WeldeVio.IT2EXHashTable
            ' The WHERE hash is built from the date pair first, and the common screen conditions
            ' are then added to the same hash.
            Me.scr.setDBWhereHashWithTextBoxFromTo(txtDateFrom, txtDateTo, whereHash)

            '共通検索キー取得 
            Me.scr.setDispCommonWhere(whereHash, String.Empty)

            ' The field dataDs is passed by reference and replaced inside, so after this call it
            ' holds the merged table, or an empty table when a repeated key stopped the fetch.
            Call getDBDiffDataDataSet(Me.MRDataGridName, whereHash, Me.dataDs)

            ' Difference codes are computed only on a completed fetch; after a stop the table has
            ' none of the columns setDataDiffData writes.
            If Not exitFlg Then
                Call setDataDiffData()
            End If

            ' The where hash is kept in ListWHash, and the combo change handlers are detached
            ' while the combos are cleared and rebuilt, so clearing their text does not trigger
            ' WhereAddComboChanged.
            Me.ListWHash = whereHash
            Me.setWhereAddComboHandle(False)

            Me.cboWhere1.Text = String.Empty
            Me.cboWhere2.Text = String.Empty
            Me.cboWhere3.Text = String.Empty
            Me.cboWhere4.Text = String.Empty
            Me.cboWhere5.Text = String.Empty

            ' Combo filter conditions from an earlier selection are dropped so they do not carry
            ' into the new result.
            If Not Me.AddWHash Is Nothing Then
                Me.AddWHash.Clear()
            End If

            ' Combo items are rebuilt from the rows just selected, then sorted.
            Me.makeWhereAddCombo()
            Call CboSort()
            ' The grid is filled from ListDataDataRowAry and then coloured; the colouring walks
            ' grid rows by the same index as that array, so the two must stay in the same order.
            If Not exitFlg Then
                Me.setListShow(0)
                Call setDataGridDiffData() '一覧表示項目設定処理
            End If

            ' Handlers and the list are re-enabled on every path that gets here, including a
            ' stopped fetch.
            Me.setWhereAddComboHandle(True)
            Me.setListEnabled(True)

        Catch ex As Exception
            ' Any failure during the search is shown in a message box; the handlers may then still
            ' be detached.
            MsgBox("画面の作成に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub
    ''' <summary>
    ''' 検索区分表示Sort処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CboSort()
        Try

            '一覧で表示している検索区分のコンボボックスをキー有りソート
            If Me.cboWhere1.TextMode = 2 Then
                Me.cboWhere1.MySorted(1)
            Else
                Me.cboWhere1.MySorted(0)
            End If
            If Me.cboWhere2.TextMode = 2 Then
                Me.cboWhere2.MySorted(1)
            Else
                Me.cboWhere2.MySorted(0)
            End If
            If Me.cboWhere3.TextMode = 2 Then
                Me.cboWhere3.MySorted(1)
            Else
                Me.cboWhere3.MySorted(0)
            End If
            If Me.cboWhere4.TextMode = 2 Then
                Me.cboWhere4.MySorted(1)
            Else
                Me.cboWhere4.MySorted(0)
            End If
            If Me.cboWhere5.TextMode = 2 Then
                Me.cboWhere5.MySorted(1)
            Else
                Me.cboWhere5.MySorted(0)
            End If
        Catch ex As Exception
            ' Errors go up to SearchButtonClick, which shows them.
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 検索区分のコンボボックス作成
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub makeWhereAddCombo()
        Try
            '検索区分の追加
            Me.scr.setComboBoxItemFromDataRowGroup(Me.GrpWhereAdd.Name, ListDataDataRowAry)

            '共通検索キー取得
            If cboWhere4.Items.Count <= 1 Then
                cboWhere4.Items.Clear()
                Me.scr.setComboBoxItem(cboWhere4.Name, cboWhere4, Nothing)
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 検索区分選択時の検索処理
    ''' </summary>
    ''' <param name="sender">グループボックス（GrpWhereAdd）</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks></remarks>
    Public Overrides Sub WhereAddComboChanged(sender As Object, e As EventArgs)
        Try
            ' With no rows from the last search there is nothing to filter, and the grid is left
            ' as it is.
            If dataDs.Tables(DataTBName).Rows.Count = 0 Then
                Exit Sub
            End If

            Me.GrpWhereAdd.Focus()

            ' The combo conditions replace AddWHash, and the saved period is then added to the
            ' same hash, so the filter always keeps the last searched period even if the date
            ' boxes were edited.
            Me.AddWHash = Me.scr.getComboSQLWhere(Me.GrpWhereAdd.Name)
            ' The combo conditions are joined with the period of the last search.
            txtDateFrom.Text = strSearchFrom
            txtDateTo.Text = strSearchTo
            Me.scr.setDBWhereHashWithTextBoxFromTo(txtDateFrom, txtDateTo, AddWHash)

            ' The displayed row array is cleared before it is rebuilt from the stored table.
            ListDataDataRowAry = Nothing

            ' The hash becomes SQL WHERE text; the keyword is removed because DataTable.Select
            ' takes only the bare filter expression.
            Dim AddWhere As String = (New ZenmeRa.clsSQLEdit).makeSQLWhere(AddWHash, String.Empty)

            If AddWhere.IndexOf("WHERE") >= 0 Then
                AddWhere = AddWhere.Replace("WHERE", String.Empty)
            End If

            ' The filter runs in memory on the table from the last search, ordered by the
            ' configured order columns; no new database query is made.
            ListDataDataRowAry = Me.dataDs.Tables(DataTBName).Select(AddWhere, Me.scr.getExtraValue(ex_ORDER_COLS))

            ' Difference codes are already stored in the rows, so only the display and the
            ' colouring are redone, not setDataDiffData.
            Me.setListShow(0)

            '一覧表示項目設定処理
            Call setDataGridDiffData()

        Catch ex As Exception
            ' Any failure while filtering is shown in a message box.
            MsgBox("画面の作成に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '2014/11/06
    ''' <summary>
    ''' 対象Grid用データ取得処理(差異一覧画面専用：クラスのものに追加したもの)
    ''' </summary>
    ''' <param name="strGridName">グリッド名称</param>
    ''' <param name="WhereHash">条件格納用Hash</param>
    ''' <param name="ds">結果格納用DataSet</param>
    ''' <remarks></remarks>
    Private Sub getDBDiffDataDataSet(ByVal strGridName As String, ByVal WhereHash As WeldeVio.IT2EXHashTable, ByRef ds As DataSet)
        Try

            ' This local shadows the field dataDs and holds the shipment rows from ORD; dataDsA
            ' holds the receipt rows. The result goes back through the ByRef parameter ds.
            Dim dataDs As New DataSet        '出荷DataSet
            Dim dataDsA As New DataSet       '受領DataSet

            Dim keyDB As String              '処理用DB判定文
            Dim strBFSalesFlg As String = String.Empty '仕入売上
            Dim strAFSearchKey As String = String.Empty
            Dim strKeyCols() As String = Nothing

            Dim strAccptQuant As String = String.Empty
            Dim strAccptPrice As String = String.Empty
            Dim strAccptTQuant As String = String.Empty
            Dim strAccptTPrice As String = String.Empty

            Dim strFinalDelv As String = String.Empty
            Dim strFinalDelvNm As String = String.Empty
            Dim strFlag As String = String.Empty

            Dim DBWhereHash As New WeldeVio.IT2EXHashTable
            Dim DBWhereHashOrder As New WeldeVio.IT2EXHashTable

            Dim DbRow() As DataRow = Nothing

            ' Names of the trade-number column and the accept-type column come from the screen's
            ' extra values and are used for sorting, filtering and the duplicate check.
            Dim strTradeColumn As String = Me.scr.getExtraValue(ex_TRADE_NUMBER_COL)
            Dim strAcceptColumn As String = Me.scr.getExtraValue(ex_ACCEPT_TYPE_COL)

            '出荷ORDER時、EXOLでは正しい検索条件に変換できないため、ORDERでも使うを利用するSQLを作ったのですが、それでもうまくいかなかったものを検索条件で変換
            strBFSalesFlg = Me.scr.getExtraValue(ex_SEARCH_CONDITION)
            strAFSearchKey = Me.scr.getExtraValue(ex_TRANS_OWNERSHIP_DATE)
            For i As Integer = 0 To WhereHash.Count - 1
                DBWhereHash.Add(WhereHash.getKey(i).ToString().Replace(strBFSalesFlg, strAFSearchKey), WhereHash.getItem(i), WhereHash.getAddInfo(i))
                DBWhereHashOrder.Add(WhereHash.getKey(i), WhereHash.getItem(i), WhereHash.getAddInfo(i))
            Next

            '受取データを複数取得
            Me.scr.setSingleDBData("ORD", DBWhereHash)
            ' The ORD result fills the local shipment DataSet.
            Me.scr.getSingleDBDataSet(dataDs, "ORD")

            ' Only the receipt query is further limited by the chain code and user code from Info.
            DBWhereHashOrder.Add("CHAIN_CD", Me.Info.CHAIN_CODE)
            DBWhereHashOrder.Add("USER_CD", Me.Info.USER_CODE)

            ' ACCPT1 is used when CHAIN_TRADENO_NEW_OR_BASE is 0 and ACCPT2 for any other value.
            keyDB = IIf(Info.CHAIN_TRADENO_NEW_OR_BASE = 0, "ACCPT1", "ACCPT2")
            Me.scr.setSingleDBData(keyDB, DBWhereHashOrder)

            Me.scr.getSingleDBDataSet(dataDsA, keyDB)

            ' The flag is reset and ds replaced before the checks, so even a stopped fetch leaves
            ' the caller with a new DataSet.
            Me.exitFlg = False
            ds = New DataSet
            ' Pass 1 checks shipment rows sorted by trade number; pass 2 checks receipt rows whose
            ' accept type is 0, sorted the same way.
            For jj As Integer = 1 To 2
                DbRow = Nothing
                If jj = 1 Then
                    DbRow = dataDs.Tables(0).Select(String.Empty, strTradeColumn)
                ElseIf jj = 2 Then
                    DbRow = dataDsA.Tables(0).Select(strAcceptColumn & "= 0", strTradeColumn)
                End If

                '2014/12/01で追加
                If Info.CHAIN_MODE = 23001 Then
                    strKeyCols = Me.scr.getExtraValue(ex_KEY_COLS).Split(","c)
                    Dim strAddTrade = String.Empty
                    Dim AddTradeArray As New ArrayList

                    For ii As Integer = 1 To DbRow.Length
                        strAddTrade = String.Empty

                        For s As Integer = 0 To strKeyCols.Length - 1
                            strAddTrade = strAddTrade & DbRow(ii - 1)(strKeyCols(s))
                        Next

                        ' On the first repeated key: a message for the side being checked, an
                        ' empty table named DataTBName, an empty ListDataDataRowAry, exitFlg set
                        ' True, and return; SearchButtonClick then skips the difference and
                        ' colouring steps.
                        If AddTradeArray.Contains(strAddTrade) Then
                            If jj = 1 Then
                                MsgBox("指定した期間内に、同一取引番号の出荷データが複数存在します。" & vbCrLf &
                                    "期間を今以上に絞ってください。", MsgBoxStyle.Exclamation, Me.Text)
                            Else
                                MsgBox("指定した期間内に、同一取引番号の受領データが複数存在します。" & vbCrLf &
                                    "期間を今以上に絞ってください。", MsgBoxStyle.Exclamation, Me.Text)
                            End If
                            ds.Tables.Add()
                            ds.Tables(0).TableName = Me.DataTBName
                            ListDataDataRowAry = ds.Tables(Me.DataTBName).Select()
                            Me.exitFlg = True
                            Exit Sub
                        Else
                            AddTradeArray.Add(strAddTrade)
                        End If

                    Next
                    'ChkLs追加分
                ElseIf Info.CHAIN_MODE = 22001 Then
                    ' Mode 22001 repeats the same concatenated-key check with a message about
                    ' repeated slip information.
                    strKeyCols = Me.scr.getExtraValue(ex_KEY_COLS).Split(","c)
                    Dim strAddCode = String.Empty
                    Dim AddCodeArray As New ArrayList

                    For ii As Integer = 1 To DbRow.Length
                        strAddCode = String.Empty

                        For s As Integer = 0 To strKeyCols.Length - 1
                            strAddCode = strAddCode & DbRow(ii - 1)(strKeyCols(s))
                        Next

                        If AddCodeArray.Contains(strAddCode) Then
                            If jj = 1 Then
                                MsgBox("指定した期間内に、同一伝票情報の出荷データが複数存在します。" & vbCrLf &
                                    "同一伝票情報がある場合は一覧表示できません。", MsgBoxStyle.Exclamation, Me.Text)
                            Else
                                MsgBox("指定した期間内に、同一伝票情報の受領データが複数存在します。" & vbCrLf &
                                    "同一伝票情報がある場合は一覧表示できません。", MsgBoxStyle.Exclamation, Me.Text)
                            End If
                            ds.Tables.Add()
                            ds.Tables(0).TableName = Me.DataTBName
                            ListDataDataRowAry = ds.Tables(Me.DataTBName).Select()
                            Me.exitFlg = True
                            Exit Sub
                        Else
                            AddCodeArray.Add(strAddCode)
                        End If

                    Next

                ElseIf Info.CHAIN_MODE = 25001 Then
                    ' Mode 25001 repeats the same concatenated-key check.
                    strKeyCols = Me.scr.getExtraValue(ex_KEY_COLS).Split(","c)
                    Dim strDenCode = String.Empty
                    Dim DenCodeArray As New ArrayList

                    For ii As Integer = 1 To DbRow.Length
                        strDenCode = String.Empty

                        For s As Integer = 0 To strKeyCols.Length - 1
                            strDenCode = strDenCode & DbRow(ii - 1)(strKeyCols(s))
                        Next

                        If DenCodeArray.Contains(strDenCode) Then
                            If jj = 1 Then
                                MsgBox("指定した期間内に、同一伝票情報の出荷データが複数存在します。" & vbCrLf &
                                    "同一伝票情報がある場合は一覧表示できません。", MsgBoxStyle.Exclamation, Me.Text)
                            Else
                                MsgBox("指定した期間内に、同一伝票情報の受領データが複数存在します。" & vbCrLf &
                                    "同一伝票情報がある場合は一覧表示できません。", MsgBoxStyle.Exclamation, Me.Text)
                            End If
                            ds.Tables.Add()
                            ds.Tables(0).TableName = Me.DataTBName
                            ListDataDataRowAry = ds.Tables(Me.DataTBName).Select()
                            Me.exitFlg = True
                            Exit Sub
                        Else
                            DenCodeArray.Add(strDenCode)
                        End If

                    Next
                ElseIf Info.CHAIN_MODE = 27001 Then
                    ' Mode 27001 repeats the same concatenated-key check.
                    strKeyCols = Me.scr.getExtraValue(ex_KEY_COLS).Split(","c)
                    Dim strITF = String.Empty
                    Dim ITFArray As New ArrayList

                    For ii As Integer = 1 To DbRow.Length
                        strITF = String.Empty

                        For s As Integer = 0 To strKeyCols.Length - 1
                            strITF = strITF & DbRow(ii - 1)(strKeyCols(s))
                        Next

                        If ITFArray.Contains(strITF) Then
                            If jj = 1 Then
                                MsgBox("指定した期間内に、同一伝票情報の出荷データが複数存在します。" & vbCrLf &
                                    "同一伝票情報がある場合は一覧表示できません。", MsgBoxStyle.Exclamation, Me.Text)
                            Else
                                MsgBox("指定した期間内に、同一伝票情報の受領データが複数存在します。" & vbCrLf &
                                    "同一伝票情報がある場合は一覧表示できません。", MsgBoxStyle.Exclamation, Me.Text)
                            End If
                            ds.Tables.Add()
                            ds.Tables(0).TableName = Me.DataTBName
                            ListDataDataRowAry = ds.Tables(Me.DataTBName).Select()
                            Me.exitFlg = True
                            Exit Sub
                        Else
                            ITFArray.Add(strITF)
                        End If

                    Next

                Else
                    ' Other modes compare only the trade number; the rows are sorted by it, so
                    ' equal numbers sit next to each other and each row is compared with the one
                    ' before. Trade numbers 5, 5, 7 stop at the second row; zero or one row never
                    ' stops.
                    For i As Integer = 1 To DbRow.Length - 1
                        If DbRow(i).Item(strTradeColumn).Equals(DbRow(i - 1).Item(strTradeColumn)) Then
                            MsgBox("指定した期間内に、同一取引番号の出荷データ、" & vbCrLf &
                                    "もしくは受領データが複数存在します。" & vbCrLf &
                                    "期間を今以上に絞ってください。", MsgBoxStyle.Exclamation, Me.Text)
                            ds.Tables.Add()
                            ds.Tables(0).TableName = Me.DataTBName
                            ListDataDataRowAry = ds.Tables(Me.DataTBName).Select()
                            Me.exitFlg = True
                            Exit Sub
                        End If
                    Next
                End If

            Next

            '受領データからは売上区分を消す
            dataDsA.Tables(0).Columns.Remove(strAcceptColumn)
            ' ToTable with distinct True over every column drops receipt rows identical in all
            ' columns and names the result DataTBName.
            Dim dataViewAl As New DataView(dataDsA.Tables(0).Copy())
            Dim colNames(dataViewAl.Table.Columns.Count - 1) As String

            For i As Integer = 0 To dataViewAl.Table.Columns.Count - 1
                colNames(i) = dataViewAl.Table.Columns(i).ColumnName
            Next
            dataDsA = New DataSet
            dataDsA.Tables.Add(dataViewAl.ToTable(DataTBName, True, colNames))

            '件数がある場合と。出荷データのみの場合は結合情報に出荷データ、受領データを優先的に表示データに追加する
            If dataDsA.Tables(0).Rows.Count > 0 Or (dataDs.Tables(0).Rows.Count = 0 AndAlso dataDsA.Tables(0).Rows.Count = 0) Then
                ds = dataDsA.Copy
                strAccptQuant = Me.scr.getExtraValue("Quant_column1")
                strAccptPrice = Me.scr.getExtraValue("Price_column1")

            ElseIf dataDs.Tables(0).Rows.Count > 0 Then
                ds = dataDs.Copy
                strAccptQuant = Me.scr.getExtraValue("Quant_column2")
                strAccptPrice = Me.scr.getExtraValue("Price_column2")
                strAccptTQuant = Me.scr.getExtraValue("Quant_column3")
                strAccptTPrice = Me.scr.getExtraValue("Price_column3")
            End If

            '表示に使うためのインデックス
            strFlag = "INDEXES"

            '表示用変換処理(差異表示,差異区分追加処理)
            ds.Tables(0).TableName = Me.DataTBName
            With ds.Tables(DataTBName)
                '項目追加
                '出荷ー受領
                .Columns.Add(New DataColumn(strAccptQuant, GetType(Decimal)))
                .Columns.Add(New DataColumn(strAccptPrice, GetType(Decimal)))
                If Not String.IsNullOrEmpty(strAccptTQuant) AndAlso Not String.IsNullOrEmpty(strAccptTPrice) Then
                    .Columns.Add(New DataColumn(strAccptTQuant, GetType(Decimal)))
                    .Columns.Add(New DataColumn(strAccptTPrice, GetType(Decimal)))
                End If

                ' 差異一覧用差異区分追加処理()
                .Columns.Add(New Data.DataColumn(strFlag, GetType(System.String)))
                .Columns.Add(New Data.DataColumn(colDiffCD, GetType(System.Int32)))
                .Columns.Add(New Data.DataColumn(colDiffName, GetType(System.String)))
                .Columns.Add(New Data.DataColumn(colQuant, GetType(System.Boolean)))
                .Columns.Add(New Data.DataColumn(colPrice, GetType(System.Boolean)))
                If Info.CHAIN_MODE = 22001 Then
                    .Columns.Add(New Data.DataColumn(colDiffDate, GetType(System.Boolean)))
                End If

                '明細行を埋め込みながら並べるための処理
                If dataDsA.Tables(0).Rows.Count > 0 Then
                    Dim strWhere As String = String.Empty
                    Dim refInt As Integer = 0
                    Dim inInt As Integer = 0

                    'DataRow＼追加するためのColumn
                    Dim dtColumn As New DataColumn("Flg", GetType(System.Int32))
                    Dim diffAccpt() As DataRow = Nothing
                    'キー項目
                    strKeyCols = Me.scr.getExtraValue(ex_KEY_COLS).Split(","c)
                    strFinalDelv = Me.scr.getExtraValue(ex_FINL_DELV_COL)
                    strFinalDelvNm = Me.scr.getExtraValue(ex_FINL_DELV_NM_COL)

                    ' The added Flg column marks shipment rows that matched a receipt row, so the
                    ' unmatched ones can be found afterwards.
                    dataDs.Tables(0).Columns.Add(dtColumn)

                    'データくっつける
                    For i As Integer = .Rows.Count - 1 To 0 Step -1
                        For kk As Integer = 0 To strKeyCols.Length - 1
                            ' Builds one equality per key column with values quoted as text; key
                            ' columns A and B with values 1 and X give "A = '1' and B = 'X'".
                            strWhere += strKeyCols(kk) + " = '" + .Rows(i).Item(strKeyCols(kk))
                            If kk <> strKeyCols.Length - 1 Then
                                strWhere += "' and "
                            Else
                                strWhere += "'"
                            End If
                        Next
                        diffAccpt = dataDs.Tables(0).Select(strWhere)

                        ' A receipt row with n matching shipment rows ends up as n rows: each
                        ' match but the last imports a copy of the receipt row at the end and
                        ' fills it, and the last match fills the original row. With no match the
                        ' receipt row keeps empty quantity and amount.
                        For diffaccptI As Integer = 0 To diffAccpt.Length - 1
                            refInt = i
                            If diffaccptI <> diffAccpt.Length - 1 Then
                                '2件目からrecord追加
                                .ImportRow(.Rows(i))
                                Array.Copy(.Rows(i).ItemArray, .Rows(.Rows.Count - 1).ItemArray, .Rows(i).ItemArray.Length)
                                refInt = .Rows.Count - 1
                            End If

                            ' Quantity and amount are copied from the matching shipment row into
                            ' the receipt-based row.
                            .Rows(refInt).Item(strAccptQuant) = diffAccpt(diffaccptI).Item(strAccptQuant)
                            .Rows(refInt).Item(strAccptPrice) = diffAccpt(diffaccptI).Item(strAccptPrice)

                            ' A final-delivery value starting with ":" is replaced, together with
                            ' its name, by the shipment row's values.
                            If .Rows(refInt).Item(strFinalDelv).ToString.IndexOf(":") = 0 Then
                                .Rows(refInt).Item(strFinalDelv) = diffAccpt(diffaccptI).Item(strFinalDelv)
                                .Rows(refInt).Item(strFinalDelvNm) = diffAccpt(diffaccptI).Item(strFinalDelvNm)
                            End If
                            '仕入先名が無い場合
                            If IsDBNull(.Rows(refInt).Item(strFinalDelvNm)) Then
                                .Rows(refInt).Item(strFinalDelvNm) = diffAccpt(diffaccptI).Item(strFinalDelvNm)
                            End If

                            '3つ目の日付
                            If Info.CHAIN_MODE = 22001 Then
                                .Rows(refInt).Item("OL_CORRECT_DIRCT_DELV_DATE") = diffAccpt(diffaccptI).Item("OL_CORRECT_DIRCT_DELV_DATE")
                            End If
                            '差異済み検索用にダミー情報追加
                            inInt = dataDs.Tables(0).Rows.IndexOf(diffAccpt(diffaccptI))
                            dataDs.Tables(0).Rows(inInt).Item("Flg") = 1
                        Next
                        diffAccpt = Nothing
                        strWhere = String.Empty
                    Next

                    '最後に差異となるものが無いもの追加
                    diffAccpt = dataDs.Tables(0).Select("Flg is null")
                    For Each kensaku As DataRow In diffAccpt
                        .ImportRow(kensaku)
                    Next
                End If

            End With
            ' The rows shown are the whole merged table in the configured order; since ds is the
            ' caller's dataDs, these are the same row objects setDataDiffData edits.
            Me.ListDataDataRowAry = DirectCast(ds, DataSet).Tables(DataTBName).Select(String.Empty, Me.scr.getExtraValue(ex_ORDER_COLS))
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 一覧表示項目設定処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setDataDiffData()
        Try
            ' Column names are looked up from grid columns 5 to 10; several modes below replace
            ' some of them with other column numbers.
            Dim intDgvOlPriceCol As String = Me.scr.getDBColInfoFromColNo(MRDataGridName, 5, 1, String.Empty)
            Dim intDgvOlQuantCol As String = Me.scr.getDBColInfoFromColNo(MRDataGridName, 6, 1, String.Empty)
            Dim intDgvAlPriceCol As String = Me.scr.getDBColInfoFromColNo(MRDataGridName, 7, 1, String.Empty)
            Dim intDgvAlQuantCol As String = Me.scr.getDBColInfoFromColNo(MRDataGridName, 8, 1, String.Empty)
            Dim intDgvRlPriceCol As String = Me.scr.getDBColInfoFromColNo(MRDataGridName, 9, 1, String.Empty)
            Dim intDgvRlQuantCol As String = Me.scr.getDBColInfoFromColNo(MRDataGridName, 10, 1, String.Empty)

            Dim decOlPrice As Object = Nothing
            Dim decOlQuant As Object = Nothing
            Dim decTOlPrice As Object = Nothing
            Dim decTOlQuant As Object = Nothing
            Dim decRlPrice As Object = Nothing
            Dim decRlQuant As Object = Nothing
            Dim intFlg As Integer = 0

            ' Mode 17001 uses grid column 8 (first value) and column 9 (second value); decRlPrice
            ' is never assigned in this branch, so GetDecimalItem makes it 0 and the test is
            ' column 8 equals column 9. Code 1 means only column 8 has a value, 2 only column 9.
            If Info.CHAIN_MODE = 17001 Then
                'データのセット
                With dataDs.Tables(Me.DataTBName)
                    For Each row As DataRow In .Rows
                        '出荷
                        decOlPrice = row.Item(intDgvAlQuantCol)
                        decOlQuant = row.Item(intDgvRlPriceCol)

                        row.Item(colQuant) = False
                        row.Item(colPrice) = False
                        intFlg = 0

                        ' Presence tests run on the raw values before they are turned into
                        ' decimals below, so a null and a zero are told apart here.
                        If Not IsDBNull(decOlPrice) Then
                            intFlg = 1
                        End If
                        If Not (IsDBNull(decOlQuant)) Then
                            If intFlg = 1 Then
                                intFlg = -1
                            Else
                                intFlg = 2
                            End If
                        End If
                        ' Only rows with both sides present (-1) or neither (0) are compared; a
                        ' mismatch gives 9 and DIFF_PRICE, otherwise 0, so -1 is never stored.
                        If intFlg <= 0 Then
                            If Not (GetDecimalItem(decOlPrice) = GetDecimalItem(decOlQuant) + GetDecimalItem(decRlPrice)) Then
                                row.Item(colPrice) = True
                                intFlg = 9
                            Else
                                If intFlg = 9 Then
                                Else
                                    intFlg = 0
                                End If
                            End If
                        End If

                        row.Item(colDiffCD) = intFlg
                        ' DIFF_NAME is the code, a colon and the code-list text for that code.
                        row.Item(colDiffName) = intFlg.ToString & ":" & Me.scr.getCodeListData(Me.c_CODE_LIST_ID, intFlg.ToString, 1, False)

                        '数値型
                        row.Item(intDgvAlQuantCol) = GetDecimalItem(row.Item(intDgvAlQuantCol))
                        row.Item(intDgvRlPriceCol) = GetDecimalItem(row.Item(intDgvRlPriceCol))

                    Next
                End With

            ElseIf Info.CHAIN_MODE = 20001 Then
                intDgvOlPriceCol = Me.scr.getDBColInfoFromColNo(MRDataGridName, 7, 1, String.Empty)
                intDgvOlQuantCol = Me.scr.getDBColInfoFromColNo(MRDataGridName, 8, 1, String.Empty)
                intDgvAlPriceCol = Me.scr.getDBColInfoFromColNo(MRDataGridName, 9, 1, String.Empty)
                intDgvAlQuantCol = Me.scr.getDBColInfoFromColNo(MRDataGridName, 10, 1, String.Empty)

                'データのセット
                With dataDs.Tables(Me.DataTBName)
                    For Each row As DataRow In .Rows
                        '出荷
                        decOlPrice = row.Item(intDgvOlPriceCol)
                        decOlQuant = row.Item(intDgvAlPriceCol)
                        '受領
                        decRlPrice = row.Item(intDgvOlQuantCol)
                        decRlQuant = row.Item(intDgvAlQuantCol)

                        row.Item(colQuant) = False
                        row.Item(colPrice) = False
                        intFlg = 0

                        ' Code 1 means only the first side has any value, 2 only the second, and
                        ' -1 both; -1 is then compared and becomes 0 or 9.
                        If Not IsDBNull(decOlPrice) OrElse Not IsDBNull(decOlQuant) Then
                            intFlg = 1
                        End If
                        If Not IsDBNull(decRlPrice) OrElse Not IsDBNull(decRlQuant) Then
                            If intFlg = 1 Then
                                intFlg = -1
                            Else
                                intFlg = 2
                            End If
                        End If
                        If intFlg <= 0 Then
                            ' A mismatch of columns 7 and 8 sets DIFF_QUANT and code 9; the grid
                            ' then colours cells 7 and 8.
                            If Not (GetDecimalItem(decOlPrice) = GetDecimalItem(decRlPrice)) Then
                                row.Item(colQuant) = True
                                intFlg = 9
                            Else
                                intFlg = 0
                            End If

                            ' A mismatch of columns 9 and 10 sets DIFF_PRICE and code 9, and a 9
                            ' from the first test is kept when this pair matches. Columns 7 and 8
                            ' equal at 5 but 9 and 10 at 100 and 90 give code 9 with only
                            ' DIFF_PRICE True.
                            If Not (GetDecimalItem(decOlQuant) = GetDecimalItem(decRlQuant)) Then
                                row.Item(colPrice) = True
                                intFlg = 9
                            Else
                                If intFlg = 9 Then
                                Else
                                    intFlg = 0
                                End If
                            End If

                        End If

                        row.Item(colDiffCD) = intFlg
                        row.Item(colDiffName) = intFlg.ToString & ":" & Me.scr.getCodeListData(Me.c_CODE_LIST_ID, intFlg.ToString, 1, False)

                        '数値型
                        row.Item(intDgvOlPriceCol) = GetDecimalItem(row.Item(intDgvOlPriceCol))
                        row.Item(intDgvAlPriceCol) = GetDecimalItem(row.Item(intDgvAlPriceCol))
                        row.Item(intDgvOlQuantCol) = GetDecimalItem(row.Item(intDgvOlQuantCol))
                        row.Item(intDgvAlQuantCol) = GetDecimalItem(row.Item(intDgvAlQuantCol))
                    Next
                End With
            ElseIf Info.CHAIN_MODE = 23001 Then
                ' Mode 23001 uses columns 8, 9 and 10 and checks column 8 = column 9 + column 10.
                ' The flags are not reset here; left DBNull they read as False through
                ' GetBooleanItem.
                intDgvAlPriceCol = Me.scr.getDBColInfoFromColNo(MRDataGridName, 8, 1, String.Empty)
                intDgvAlQuantCol = Me.scr.getDBColInfoFromColNo(MRDataGridName, 9, 1, String.Empty)
                intDgvRlPriceCol = Me.scr.getDBColInfoFromColNo(MRDataGridName, 10, 1, String.Empty)

                'データのセット
                With dataDs.Tables(Me.DataTBName)
                    For Each row As DataRow In .Rows
                        decOlPrice = row.Item(intDgvAlPriceCol)
                        decOlQuant = row.Item(intDgvAlQuantCol)
                        decRlPrice = row.Item(intDgvRlPriceCol)

                        intFlg = 0

                        If Not IsDBNull(decOlPrice) Then
                            intFlg = 1
                        End If
                        If Not (IsDBNull(decOlQuant)) Then
                            If intFlg = 1 Then
                                intFlg = -1
                            Else
                                intFlg = 2
                            End If
                        End If
                        ' Column 10 turns code 1 into 0 and 0 into 3, so 3 means only column 10
                        ' has a value; with columns 9 and 10 only, code 2 stays.
                        If Not IsDBNull(decRlPrice) Then
                            If intFlg = 1 Then
                                intFlg = 0
                            ElseIf intFlg = 0 Then
                                intFlg = 3
                            End If
                        End If

                        If intFlg <= 0 Then
                            ' Columns 10, 6 and 4 balance and give 0; 10, 6 and 3 give 9 with
                            ' DIFF_PRICE.
                            If Not GetDecimalItem(decOlPrice) = GetDecimalItem(decOlQuant) + GetDecimalItem(decRlPrice) Then
                                row.Item(colPrice) = True
                                intFlg = 9
                            Else
                                If intFlg = 9 Then
                                Else
                                    intFlg = 0
                                End If
                            End If
                        End If

                        row.Item(colDiffCD) = intFlg
                        row.Item(colDiffName) = intFlg.ToString & ":" & Me.scr.getCodeListData(Me.c_CODE_LIST_ID, intFlg.ToString, 1, False)
                        row.Item(intDgvAlPriceCol) = GetDecimalItem(row.Item(intDgvAlPriceCol))
                        row.Item(intDgvAlQuantCol) = GetDecimalItem(row.Item(intDgvAlQuantCol))
                        row.Item(intDgvRlPriceCol) = GetDecimalItem(row.Item(intDgvRlPriceCol))

                    Next
                End With
            ElseIf Info.CHAIN_MODE = 22001 Then
                intDgvOlPriceCol = Me.scr.getDBColInfoFromColNo(MRDataGridName, 7, 1, String.Empty)
                intDgvOlQuantCol = Me.scr.getDBColInfoFromColNo(MRDataGridName, 8, 1, String.Empty)
                intDgvAlPriceCol = Me.scr.getDBColInfoFromColNo(MRDataGridName, 9, 1, String.Empty)
                intDgvAlQuantCol = Me.scr.getDBColInfoFromColNo(MRDataGridName, 10, 1, String.Empty)

                'データのセット
                With dataDs.Tables(Me.DataTBName)
                    For Each row As DataRow In .Rows
                        '出荷
                        decOlPrice = row.Item(intDgvOlPriceCol)
                        decOlQuant = row.Item(intDgvAlPriceCol)
                        '受領
                        decRlPrice = row.Item(intDgvOlQuantCol)
                        decRlQuant = row.Item(intDgvAlQuantCol)

                        row.Item(colQuant) = False
                        row.Item(colPrice) = False
                        ' Only this mode resets the date flag, because only here does the table
                        ' have that column.
                        row.Item(colDiffDate) = False
                        intFlg = 0

                        If Not IsDBNull(decOlPrice) OrElse Not IsDBNull(decOlQuant) Then
                            intFlg = 1
                        End If
                        If Not IsDBNull(decRlPrice) OrElse Not IsDBNull(decRlQuant) Then
                            If intFlg = 1 Then
                                intFlg = -1
                            Else
                                intFlg = 2
                            End If
                        End If
                        If intFlg <= 0 Then
                            If Not (GetDecimalItem(decOlPrice) = GetDecimalItem(decRlPrice)) Then
                                row.Item(colQuant) = True
                                intFlg = 9
                            Else
                                intFlg = 0
                            End If

                            If Not (GetDecimalItem(decOlQuant) = GetDecimalItem(decRlQuant)) Then
                                row.Item(colPrice) = True
                                intFlg = 9
                            Else
                                If intFlg = 9 Then
                                Else
                                    intFlg = 0
                                End If
                            End If

                            ' The dates are compared as text; GetStringItem turns null into an
                            ' empty string, so a null date and an empty date count as equal.
                            If Not GetStringItem(row.Item("OL_CORRECT_DIRCT_DELV_DATE")) = GetStringItem(row.Item("AL_TRANS_OWNERSHIP_DATE")) Then
                                row.Item(colDiffDate) = True
                                intFlg = 9
                            Else
                                If intFlg = 9 Then
                                Else
                                    intFlg = 0
                                End If
                            End If
                        End If
                        row.Item(colDiffCD) = intFlg
                        row.Item(colDiffName) = intFlg.ToString & ":" & Me.scr.getCodeListData(Me.c_CODE_LIST_ID, intFlg.ToString, 1, False)
                        row.Item(intDgvOlPriceCol) = GetDecimalItem(row.Item(intDgvOlPriceCol))
                        row.Item(intDgvAlPriceCol) = GetDecimalItem(row.Item(intDgvAlPriceCol))
                        row.Item(intDgvOlQuantCol) = GetDecimalItem(row.Item(intDgvOlQuantCol))
                        row.Item(intDgvAlQuantCol) = GetDecimalItem(row.Item(intDgvAlQuantCol))

                    Next
                End With
            ElseIf Info.CHAIN_MODE = 25001 Then
                intDgvOlPriceCol = Me.scr.getDBColInfoFromColNo(MRDataGridName, 7, 1, String.Empty)
                intDgvOlQuantCol = Me.scr.getDBColInfoFromColNo(MRDataGridName, 8, 1, String.Empty)
                intDgvAlPriceCol = Me.scr.getDBColInfoFromColNo(MRDataGridName, 9, 1, String.Empty)
                intDgvAlQuantCol = Me.scr.getDBColInfoFromColNo(MRDataGridName, 10, 1, String.Empty)

                'データのセット
                With dataDs.Tables(Me.DataTBName)
                    For Each row As DataRow In .Rows
                        '出荷
                        decOlPrice = row.Item(intDgvOlPriceCol)
                        decOlQuant = row.Item(intDgvAlPriceCol)
                        '受領
                        decRlPrice = row.Item(intDgvOlQuantCol)
                        decRlQuant = row.Item(intDgvAlQuantCol)

                        row.Item(colQuant) = False
                        row.Item(colPrice) = False
                        intFlg = 0

                        If Not IsDBNull(decOlPrice) OrElse Not IsDBNull(decOlQuant) Then
                            intFlg = 1
                        End If
                        If Not IsDBNull(decRlPrice) OrElse Not IsDBNull(decRlQuant) Then
                            If intFlg = 1 Then
                                intFlg = -1
                            Else
                                intFlg = 2
                            End If
                        End If
                        If intFlg <= 0 Then
                            If Not GetDecimalItem(decOlPrice) = GetDecimalItem(decRlPrice) Then
                                row.Item(colQuant) = True
                                intFlg = 9
                            Else
                                intFlg = 0
                            End If

                            If Not GetDecimalItem(decOlQuant) = GetDecimalItem(decRlQuant) Then
                                row.Item(colPrice) = True
                                intFlg = 9
                            Else
                                If intFlg = 9 Then
                                Else
                                    intFlg = 0
                                End If
                            End If
                        End If

                        row.Item(colDiffCD) = intFlg
                        row.Item(colDiffName) = intFlg.ToString & ":" & Me.scr.getCodeListData(Me.c_CODE_LIST_ID, intFlg.ToString, 1, False)
                        row.Item(intDgvOlPriceCol) = GetDecimalItem(row.Item(intDgvOlPriceCol))
                        row.Item(intDgvAlPriceCol) = GetDecimalItem(row.Item(intDgvAlPriceCol))
                        row.Item(intDgvOlQuantCol) = GetDecimalItem(row.Item(intDgvOlQuantCol))
                        row.Item(intDgvAlQuantCol) = GetDecimalItem(row.Item(intDgvAlQuantCol))

                    Next
                End With
            ElseIf Info.CHAIN_MODE = 27001 Then
                intDgvOlPriceCol = Me.scr.getDBColInfoFromColNo(MRDataGridName, 7, 1, String.Empty)
                intDgvOlQuantCol = Me.scr.getDBColInfoFromColNo(MRDataGridName, 8, 1, String.Empty)
                intDgvAlPriceCol = Me.scr.getDBColInfoFromColNo(MRDataGridName, 9, 1, String.Empty)
                intDgvAlQuantCol = Me.scr.getDBColInfoFromColNo(MRDataGridName, 10, 1, String.Empty)


                'データのセット
                With dataDs.Tables(Me.DataTBName)
                    For Each row As DataRow In .Rows
                        '出荷
                        decOlPrice = row.Item(intDgvOlPriceCol)
                        decOlQuant = row.Item(intDgvAlPriceCol)

                        '受領
                        decRlPrice = row.Item(intDgvOlQuantCol)
                        decRlQuant = row.Item(intDgvAlQuantCol)

                        row.Item(colQuant) = False
                        row.Item(colPrice) = False
                        intFlg = 0

                        If Not IsDBNull(decOlPrice) OrElse Not IsDBNull(decOlQuant) Then
                            intFlg = 1
                        End If
                        If Not IsDBNull(decRlPrice) OrElse Not IsDBNull(decRlQuant) Then
                            If intFlg = 1 Then
                                intFlg = -1
                            Else
                                intFlg = 2
                            End If
                        End If
                        If intFlg <= 0 Then
                            If Not GetDecimalItem(decOlPrice) = GetDecimalItem(decRlPrice) Then
                                row.Item(colQuant) = True
                                intFlg = 9
                            Else
                                intFlg = 0
                            End If

                            If Not GetDecimalItem(decOlQuant) = GetDecimalItem(decRlQuant) Then
                                row.Item(colPrice) = True
                                intFlg = 9
                            Else
                                If intFlg = 9 Then
                                Else
                                    intFlg = 0
                                End If
                            End If
                        End If

                        row.Item(colDiffCD) = intFlg
                        row.Item(colDiffName) = intFlg.ToString & ":" & Me.scr.getCodeListData(Me.c_CODE_LIST_ID, intFlg.ToString, 1, False)
                        row.Item(intDgvOlPriceCol) = GetDecimalItem(row.Item(intDgvOlPriceCol))
                        row.Item(intDgvAlPriceCol) = GetDecimalItem(row.Item(intDgvAlPriceCol))
                        row.Item(intDgvOlQuantCol) = GetDecimalItem(row.Item(intDgvOlQuantCol))
                        row.Item(intDgvAlQuantCol) = GetDecimalItem(row.Item(intDgvAlQuantCol))

                    Next
                End With
            Else
                ' Other modes use three sides: columns 5 and 8, 6 and 9, then 7 and 10. Code 1
                ' means only the first side, 2 only the second, 3 only the third.
                With dataDs.Tables(Me.DataTBName)
                    For Each row As DataRow In .Rows
                        '出荷
                        decOlPrice = row.Item(intDgvOlPriceCol)
                        decOlQuant = row.Item(intDgvAlQuantCol)
                        '受領
                        decRlPrice = row.Item(intDgvOlQuantCol)
                        decRlQuant = row.Item(intDgvRlPriceCol)
                        '修正（仮受領）
                        decTOlPrice = row.Item(intDgvAlPriceCol)
                        decTOlQuant = row.Item(intDgvRlQuantCol)

                        row.Item(colQuant) = False
                        row.Item(colPrice) = False
                        intFlg = 0

                        If Not IsDBNull(decOlPrice) OrElse Not IsDBNull(decOlQuant) Then
                            intFlg = 1
                        End If

                        If Not IsDBNull(decRlPrice) OrElse Not IsDBNull(decRlQuant) Then
                            If intFlg = 1 Then
                                intFlg = -1
                            Else
                                intFlg = 2
                            End If
                        End If
                        ' The third side turns code 1 into 0 and 0 into 3; codes -1 and 2 are
                        ' kept.
                        If Not IsDBNull(decTOlPrice) OrElse Not IsDBNull(decTOlQuant) Then
                            If intFlg = 1 Then
                                intFlg = 0
                            ElseIf intFlg = 0 Then
                                intFlg = 3
                            End If
                        End If

                        If intFlg <= 0 Then
                            ' Column 5 must equal column 6 + column 7: 10 = 7 + 3 matches, while
                            ' 10 and 7 + 2 give 9 with DIFF_QUANT.
                            If Not (GetDecimalItem(decOlPrice) = GetDecimalItem(decRlPrice) + GetDecimalItem(decTOlPrice)) Then
                                row.Item(colQuant) = True
                                intFlg = 9
                            Else
                                intFlg = 0
                            End If

                            ' Column 8 must equal column 9 + column 10; 500 against 350 + 100
                            ' gives 9 with DIFF_PRICE, and a 9 from the first test is kept when
                            ' this pair matches.
                            If Not (GetDecimalItem(decOlQuant) = GetDecimalItem(decRlQuant) + GetDecimalItem(decTOlQuant)) Then
                                row.Item(colPrice) = True
                                intFlg = 9
                            Else
                                If intFlg = 9 Then
                                Else
                                    intFlg = 0
                                End If
                            End If
                        End If

                        row.Item(colDiffCD) = intFlg
                        row.Item(colDiffName) = intFlg.ToString & ":" & Me.scr.getCodeListData(Me.c_CODE_LIST_ID, intFlg.ToString, 1, False)

                        row.Item(intDgvOlPriceCol) = GetDecimalItem(row.Item(intDgvOlPriceCol))
                        row.Item(intDgvAlQuantCol) = GetDecimalItem(row.Item(intDgvAlQuantCol))
                        row.Item(intDgvOlQuantCol) = GetDecimalItem(row.Item(intDgvOlQuantCol))
                        row.Item(intDgvRlPriceCol) = GetDecimalItem(row.Item(intDgvRlPriceCol))
                        row.Item(intDgvAlPriceCol) = GetDecimalItem(row.Item(intDgvAlPriceCol))
                        row.Item(intDgvRlQuantCol) = GetDecimalItem(row.Item(intDgvRlQuantCol))

                    Next
                End With

            End If
            ' All rows of the stored table were edited in place, so AcceptChanges marks the edits
            ' as unchanged before display.
            dataDs.Tables(Me.DataTBName).AcceptChanges()

        Catch ex As Exception
            ' The message is wrapped with a screen-control prefix; SearchButtonClick shows it.
            Throw New Exception("画面制御システムエラー[差異データ設定][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>一覧表示項目設定処理</summary>
    ''' <remarks></remarks>
    Private Sub setDataGridDiffData()
        Try
            ' Cells are named "Txt_Cell" plus the grid column number, e.g. "Txt_Cell7".
            Dim DgvRowHeaderTxt As String = "Txt_Cell"     'シート上セル名称Txt_Cell+列番号（ex.Txt_Cell1、Txt_Cell2、・・・）
            Dim intDiffCD As Integer = 0                         '差異値
            Dim intDiffQuant As Boolean = False                  '差異カラム数量ON/OFF
            Dim intDiffPrice As Boolean = False                  '差異カラム取扱金額ON/OFF
            Dim diffIndex As Integer = 0

            ' diffIndex walks grid rows in step with ListDataDataRowAry, so the grid needs at
            ' least as many rows as the array, in the same order. Cells are only ever set to red
            ' here.
            For Each diffRow As DataRow In ListDataDataRowAry
                intDiffCD = GetIntegerItem(diffRow.Item(colDiffCD))
                intDiffQuant = GetBooleanItem(diffRow.Item(colQuant))
                intDiffPrice = GetBooleanItem(diffRow.Item(colPrice))

                With GcMultiRow1.Rows.Item(diffIndex)
                    ' The colour map matches setDataDiffData's pairs: code 1 marks the first-side
                    ' columns, code 2 the second-side columns, and code 9 the pair or pairs whose
                    ' flag is set.
                    If Info.CHAIN_MODE = 20001 Then
                        Select Case intDiffCD
                            Case 1
                                CType(.Cells(DgvRowHeaderTxt & "7"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                CType(.Cells(DgvRowHeaderTxt & "9"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                            Case 2
                                CType(.Cells(DgvRowHeaderTxt & "8"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                CType(.Cells(DgvRowHeaderTxt & "10"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                            Case 9
                                If intDiffQuant = True Then
                                    CType(.Cells(DgvRowHeaderTxt & "7"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                    CType(.Cells(DgvRowHeaderTxt & "8"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                End If
                                If intDiffPrice = True Then
                                    CType(.Cells(DgvRowHeaderTxt & "9"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                    CType(.Cells(DgvRowHeaderTxt & "10"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                End If
                        End Select
                    ElseIf Info.CHAIN_MODE = 23001 Then
                        Select Case intDiffCD
                            Case 1
                                CType(.Cells(DgvRowHeaderTxt & "8"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                            Case 2
                                CType(.Cells(DgvRowHeaderTxt & "9"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                CType(.Cells(DgvRowHeaderTxt & "10"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                            Case 3
                                CType(.Cells(DgvRowHeaderTxt & "10"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                            Case 9
                                CType(.Cells(DgvRowHeaderTxt & "8"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                CType(.Cells(DgvRowHeaderTxt & "9"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                CType(.Cells(DgvRowHeaderTxt & "10"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                        End Select
                    ElseIf Info.CHAIN_MODE = 22001 Then
                        Select Case intDiffCD
                            Case 1
                                CType(.Cells(DgvRowHeaderTxt & "7"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                CType(.Cells(DgvRowHeaderTxt & "9"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                            Case 2
                                CType(.Cells(DgvRowHeaderTxt & "8"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                CType(.Cells(DgvRowHeaderTxt & "10"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                            Case 9
                                If intDiffQuant = True Then
                                    CType(.Cells(DgvRowHeaderTxt & "7"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                    CType(.Cells(DgvRowHeaderTxt & "8"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                End If
                                If intDiffPrice = True Then
                                    CType(.Cells(DgvRowHeaderTxt & "9"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                    CType(.Cells(DgvRowHeaderTxt & "10"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                End If
                                ' Only mode 22001 reads the date flag, because only its table has
                                ' that column; a date mismatch colours cell 2.
                                If GetBooleanItem(diffRow.Item(colDiffDate)) = True Then
                                    CType(.Cells(DgvRowHeaderTxt & "2"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                End If
                        End Select
                    ElseIf Info.CHAIN_MODE = 25001 Then
                        Select Case intDiffCD
                            Case 1
                                CType(.Cells(DgvRowHeaderTxt & "7"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                CType(.Cells(DgvRowHeaderTxt & "9"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                            Case 2
                                CType(.Cells(DgvRowHeaderTxt & "8"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                CType(.Cells(DgvRowHeaderTxt & "10"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                            Case 9
                                If intDiffQuant = True Then
                                    CType(.Cells(DgvRowHeaderTxt & "7"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                    CType(.Cells(DgvRowHeaderTxt & "8"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                End If
                                If intDiffPrice = True Then
                                    CType(.Cells(DgvRowHeaderTxt & "9"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                    CType(.Cells(DgvRowHeaderTxt & "10"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                End If
                        End Select
                    ElseIf Info.CHAIN_MODE = 27001 Then
                        Select Case intDiffCD
                            Case 1
                                CType(.Cells(DgvRowHeaderTxt & "7"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                CType(.Cells(DgvRowHeaderTxt & "9"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                            Case 2
                                CType(.Cells(DgvRowHeaderTxt & "8"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                CType(.Cells(DgvRowHeaderTxt & "10"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                            Case 9
                                If intDiffQuant = True Then
                                    CType(.Cells(DgvRowHeaderTxt & "7"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                    CType(.Cells(DgvRowHeaderTxt & "8"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                End If
                                If intDiffPrice = True Then
                                    CType(.Cells(DgvRowHeaderTxt & "9"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                    CType(.Cells(DgvRowHeaderTxt & "10"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                End If
                        End Select
                    Else
                        ' Mode 17001 has no case of its own and falls here, using the three-side
                        ' layout of columns 5 to 10.
                        Select Case intDiffCD
                            Case 1
                                CType(.Cells(DgvRowHeaderTxt & "5"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                CType(.Cells(DgvRowHeaderTxt & "8"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                            Case 2
                                CType(.Cells(DgvRowHeaderTxt & "6"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                CType(.Cells(DgvRowHeaderTxt & "9"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                CType(.Cells(DgvRowHeaderTxt & "7"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                CType(.Cells(DgvRowHeaderTxt & "10"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                            Case 3
                                CType(.Cells(DgvRowHeaderTxt & "7"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                CType(.Cells(DgvRowHeaderTxt & "10"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                            Case 9
                                If intDiffQuant = True Then
                                    CType(.Cells(DgvRowHeaderTxt & "5"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                    CType(.Cells(DgvRowHeaderTxt & "6"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                    CType(.Cells(DgvRowHeaderTxt & "7"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                End If
                                If intDiffPrice = True Then
                                    CType(.Cells(DgvRowHeaderTxt & "8"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                    CType(.Cells(DgvRowHeaderTxt & "9"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                    CType(.Cells(DgvRowHeaderTxt & "10"), GrapeCity.Win.MultiRow.Cell).Style.ForeColor = Color.Red
                                End If
                        End Select
                    End If
                End With

                diffIndex += 1
            Next

        Catch ex As Exception
            ' The message is wrapped with the same screen-control prefix as setDataDiffData.
            Throw New Exception("画面制御システムエラー[差異データ設定][" & ex.Message & "]")
        End Try
    End Sub

    Protected Overrides Sub OnClosing(e As System.ComponentModel.CancelEventArgs)
        Try
            ' Leave-event handling is switched off on both date boxes and all five combos before
            ' the base closing runs.
            Me.txtDateFrom.setLeaveEvent(False)
            Me.txtDateTo.setLeaveEvent(False)

            Me.cboWhere1.setLeaveEvent(False)
            Me.cboWhere2.setLeaveEvent(False)
            Me.cboWhere3.setLeaveEvent(False)
            Me.cboWhere4.setLeaveEvent(False)
            Me.cboWhere5.setLeaveEvent(False)

            ' The SQL helper and the engine reference are released once the form closes.
            Me.SQLEdit = Nothing
            Me.tmpDBEngine = Nothing
            MyBase.OnClosing(e)

        Catch ex As Exception
            ' A failure while closing is only reported in a message box.
            MsgBox("画面の終了に失敗しました" & vbNewLine & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub


    ''' <summary>
    ''' DBNull, text that does not parse as a decimal, or any exception gives 0; "12.5" gives 12.5
    ''' and "abc" gives 0. The difference tests rely on this, so an empty side counts as 0.
    ''' </summary>
    Private Function GetDecimalItem(obj As Object) As Decimal
        Try
            Dim compo As Decimal = 0
            If IsDBNull(obj) Then
                Return 0
            ElseIf Decimal.TryParse(obj, compo) Then
                Return compo
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' DBNull, non-integer text or any exception gives 0; "9" gives 9 and "1.5" gives 0 because
    ''' Integer.TryParse rejects decimals.
    ''' </summary>
    Private Function GetIntegerItem(obj As Object) As Integer
        Try
            Dim compo As Integer = 0
            If IsDBNull(obj) Then
                Return 0
            ElseIf Integer.TryParse(obj, compo) Then
                Return compo
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try

    End Function


    ''' <summary>
    ''' The value is parsed from its text form, so a stored True gives True; DBNull, unparsable text
    ''' or any exception gives False, which is how unset flag columns read as not differing.
    ''' </summary>
    Private Function GetBooleanItem(obj As Object) As Boolean
        Try
            Dim compo As Boolean = False
            If IsDBNull(obj) Then
                Return False
            ElseIf Boolean.TryParse(obj, compo) Then
                Return compo
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' DBNull or any exception gives an empty string, otherwise the value's ToString; the date test
    ''' in mode 22001 compares these strings.
    ''' </summary>
    Private Function GetStringItem(obj As Object) As String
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
