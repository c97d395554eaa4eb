' Lists pick records for an entered period and marks each one by comparing order data (scope
' "ORD") with accept data (scope "ACCPT"). OnLoad calls MakeInitDisplay, which reads the screen
' XML. SearchButtonClick then saves the period and builds a where hash from it.
' getDBDiffDataDataSet loads both scopes, joins them into dataDs table "Table1" and fills
' ListDataDataRowAry. setDataDiffData gives every row a difference code, and setDataGridDiffData
' colours the grid cells. WhereAddComboChanged filters the already loaded dataDs in memory with
' the saved period, so it depends on a search having filled dataDs first.
Imports System.ComponentModel
Imports WeldeVio
Imports GarleDex
Imports IT2ShareInfo
Imports GrapeCity.Win.MultiRow

''' <summary>
''' List form built on frmBaseListMR. Several methods use the base members scr, ListDataDataRowAry
''' and ListWHash, and these carry state between the search, the filter and the colouring steps.
''' </summary>
Public Class FrmV7PickAcceptList
    Inherits GarleDex.frmBaseListMR

    ' 画面定義XML(EXTRA)のキー名・グリッド名・テーブル名
    Private Const MRDataGridName As String = "MrTmpl_List1"
    Private Const DataTBName As String = "Table1"
    Private Const c_CODE_LIST_ID As String = "PICK_DIFF"
    ''' <summary>
    ''' Keys read through scr.getExtraValue. KEY_COLS is a comma-separated list of columns that join
    ''' ACCPT rows to ORD rows. ORDER_COLS is the sort expression passed to DataTable.Select.
    ''' </summary>
    Public Const ex_KEY_COLS As String = "KEY_COLS"
    Public Const ex_ORDER_COLS As String = "ORDER_COLS"
    Public Const ex_SEARCH_CONDITION As String = "SEARCH_CONDITION"
    Public Const ex_SELLER_COL As String = "SELLER_COL"
    Public Const ex_SELLERNM_COL As String = "SELLERNM_COL"
    ''' <summary>
    ''' Where hash built from the combo selections plus the saved period. Only WhereAddComboChanged
    ''' fills it, and each new search clears it.
    ''' </summary>
    Private AddWHash As WeldeVio.IT2EXHashTable = Nothing
    ''' <summary>
    ''' Holds the joined "Table1". getDBDiffDataDataSet replaces it through its ByRef parameter, and
    ''' combo filtering selects from it without querying the database again.
    ''' </summary>
    Private dataDs As New DataSet
    Private strSQLID As String = String.Empty       ' SQLID
    Private strDBEname As String = String.Empty       ' DBENAME
    ''' <summary>
    ''' Resolved from the engine name in MakeInitDisplay and set to Nothing in OnClosing.
    ''' </summary>
    Private tmpDBEngine As ZenmeRa.clsBaseEngine = Nothing
    Private SQLEdit As New ZenmeRa.clsSQLEdit
    Private MyDefaultTemplate As Template = Nothing

    '差異データグリッドカラム名定義
    Private colDiffCD As String = "DIFF_CD"                            '差異区分
    Private colDiffName As String = "DIFF_NAME"                        '差異区分名

    ''' <summary>
    ''' Boolean flags that show which measure differs on a row whose code is 9; setDataGridDiffData
    ''' reads them to choose which cell pairs to colour.
    ''' </summary>
    Private colQuant As String = "DIFF_QUANT"                          '数量差異
    Private colWeight As String = "DIFF_WEIGHT"                        '重量差異
    Private colPrice As String = "DIFF_PRICE"                          '価格差異

    ''' <summary>
    ''' The period text as of the last run search. It is written back into the date boxes on a
    ''' re-search and before each combo filter, so the period condition matches the loaded data even
    ''' if the user has since edited the boxes.
    ''' </summary>
    Private strSearchFrom As String = String.Empty
    Private strSearchTo As String = String.Empty

#Region "***初期化***"
    Public Sub New(ByRef paraInfo As clsShareInfo)
        MyBase.New(paraInfo)
        InitializeComponent()
        Me.DISPLAY_ID = "DISP_FrmV7PickAcceptList"
        Me.DISPLAY_NAME = "PickAcceptList"
    End Sub

    ''' <summary>
    ''' 画面開始処理（初期表示）
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' If building the screen fails, the error is shown and the form is disposed instead of
        ' being shown half built.
        Try
            MakeInitDisplay()
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' 画面制御情報の読込
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub MakeInitDisplay()
        ' DISPLAY_ID, set in the constructor, gives the XML file name, so the file read is
        ' "DISP_FrmV7PickAcceptList.xml" under DIR_CHAIN_XML. The template and the DB engine are
        ' set before the base MakeInitDisplay runs.
        Try
            ' 画面制御クラスからDBデータを検索するのに使うSQLID,DBEnameを求める
            MyDefaultTemplate = New mrTmpl_List
            GcMultiRow1.Template = MyDefaultTemplate

            Dim xmlDs As New clsScreenXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
            xmlDs.readXML()

            ' The grid name is looked up upper-cased, as "MRTMPL_LIST1".
            strSQLID = xmlDs.getGridDBSQLID(MRDataGridName.ToUpper)           ' ListSQLID取得
            strDBEname = xmlDs.getGridDBEngineName(MRDataGridName.ToUpper)    ' ListDBEnameName取得
            ' Both the SQL ID and the engine name are required; if either is missing, the
            ' exception stops the rest of the initialisation and OnLoad reports it.
            If String.IsNullOrEmpty(strSQLID) OrElse String.IsNullOrEmpty(strDBEname) Then
                Throw New Exception("画面制御システムエラー[DBデータ取得][SQLID定義エラー]")
            End If
            tmpDBEngine = Info.DBECTL.getEngine(strDBEname)

            MyBase.MakeInitDisplay()

            xmlDs = Nothing
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 「詳細」ボタンイベント処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>検索された一覧の「詳細」ボタンで詳細フォームに遷移する</remarks>
    Overrides Sub GcMultiRow1_CellContentClick(ByVal sender As Object, ByVal e As CellEventArgs)
        ' Only enabled button cells in the row scope open the details. The two arguments are read
        ' by column position 0 and 11 from DataSet1.Tables(0) at the clicked row index, so the
        ' grid row order must match that table's row order.
        Try
            Dim mr As GcMultiRow = DirectCast(sender, GcMultiRow)

            If e.Scope = CellScope.Row Then
                If TypeOf (mr(e.RowIndex, e.CellIndex)) Is ButtonCell Then
                    ' 「詳細」ボタンの場合
                    If mr(e.RowIndex, e.CellIndex).Enabled Then
                        ' 詳細フォームに遷移
                        ' 第1引数：明細キー（全て）
                        ' 第2引数：差異区分
                        gotoDetailsForm(CType(DataSet1.Tables(0).Rows(e.RowIndex).Item(0), String), CType(DataSet1.Tables(0).Rows(e.RowIndex).Item(11), String))
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox("画面処理に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' 詳細フォームに遷移
    ''' </summary>
    ''' <param name="strDetailKeyNo">検品明細番号</param>
    ''' <param name="strDiffType">差異タイプ</param>
    ''' <remarks></remarks>
    Private Sub gotoDetailsForm(ByVal strDetailKeyNo As String, ByVal strDiffType As String)
        Try
            ' 詳細画面を描画する
            Dim lowerFrm As New FrmV7PickAcceptDetails(Info, strDetailKeyNo, strDiffType)

            ' ShowDialog blocks until the details form closes, and only then is the form disposed.
            lowerFrm.ShowDialog()
            lowerFrm.Dispose()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Overrides Sub SearchButtonClick(Optional ByVal reSearch As Boolean = False)
        Try
            ' A normal search saves the boxes' period; a re-search puts the saved period back into
            ' the boxes, so it repeats the previous query.
            If reSearch = False Then
                strSearchFrom = txtDateFrom.Text
                strSearchTo = txtDateTo.Text
            Else
                txtDateFrom.Text = strSearchFrom
                txtDateTo.Text = strSearchTo
            End If
            ' The search stops only when both dates are empty; one bound alone is enough to run
            ' it.
            If String.IsNullOrEmpty(txtDateFrom.Text) AndAlso _
               String.IsNullOrEmpty(txtDateTo.Text) Then
                MsgBox("期間が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            ' 画面で指定された期間で検索条件を作成する
            Dim AddWhere As New WeldeVio.IT2EXHashTable

            ' The where hash starts from the period and then takes on the common conditions that
            ' the list already shows.
            scr.setDBWhereHashWithTextBoxFromTo(txtDateFrom, txtDateTo, AddWhere)
            ' 一覧に表示されている条件を引き継ぐ
            scr.setDispCommonWhere(AddWhere)

            '納品、検品データ取得
            Call getDBDiffDataDataSet(AddWhere, dataDs)
            '検品データを納品データに取り込む
            Call setDataDiffData()

            '前の検索で使ったWhere条件を入れ替える
            Me.ListWHash = AddWhere
            ' Combo handlers are switched off before the five combos are cleared and rebuilt. The
            ' list is then shown, and the handlers come back on only at the end, after the
            ' colouring.
            setWhereAddComboHandle(False)
            cboWhere1.Text = String.Empty
            cboWhere2.Text = String.Empty
            cboWhere3.Text = String.Empty
            cboWhere4.Text = String.Empty
            cboWhere5.Text = String.Empty
            ' Clearing the combo filter hash means a later combo change starts from the new search
            ' only.
            If AddWHash IsNot Nothing Then
                AddWHash.Clear()
            End If
            ' makeWhereAddCombo builds the combo items from the ListDataDataRowAry that
            ' getDBDiffDataDataSet just set, so it must run after the data load.
            makeWhereAddCombo()

            ' コンボボックスの並び順を設定する
            CboSort()

            ' 一覧の表示
            setListShow(0)

            '一覧の背景色を設定
            setDataGridDiffData()

            ' コンボボックスのハンドラを有効にする
            setWhereAddComboHandle(True)

            ' 一覧を使用可能にする
            setListEnabled(True)
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' コンボボックスのに並び順を設定する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CboSort()
        ' Each of the five combos is handled the same way: TextMode 2 gets MySorted(1), and any
        ' other mode gets MySorted(0).
        Try
            If cboWhere1.TextMode = 2 Then
                ' リストの場合
                cboWhere1.MySorted(1)
            Else
                cboWhere1.MySorted(0)
            End If
            If cboWhere2.TextMode = 2 Then
                cboWhere2.MySorted(1)
            Else
                cboWhere2.MySorted(0)
            End If
            If cboWhere3.TextMode = 2 Then
                cboWhere3.MySorted(1)
            Else
                cboWhere3.MySorted(0)
            End If
            If cboWhere4.TextMode = 2 Then
                cboWhere4.MySorted(1)
            Else
                cboWhere4.MySorted(0)
            End If
            If cboWhere5.TextMode = 2 Then
                cboWhere5.MySorted(1)
            Else
                cboWhere5.MySorted(0)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' コンボボックスに条件付けをするため、再設定を行う（アイテムの再生成）
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub makeWhereAddCombo()
        ' Items come from grouping the current ListDataDataRowAry, so the choices reflect only the
        ' loaded rows.
        Try
            ' テンプレートのコンボボックス
            scr.setComboBoxItemFromDataRowGroup(Me.GrpWhereAdd.Name, Me.ListDataDataRowAry)   ' 共通部分

            ' 「商品区分(PURCV_NO)」のドロップダウンリスト
            If cboWhere3.Items.Count <= 1 Then
                cboWhere3.Items.Clear()
                scr.setComboBoxItem(cboWhere3.Name, cboWhere3, Nothing)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' コンボボックスの選択、又は、文字入力後データデリゲート
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Overrides Sub WhereAddComboChanged(sender As Object, e As System.EventArgs)
        ' No rows loaded means there is nothing to filter, so the method exits.
        Try
            ' 最初にデータがないときは終了する
            If Me.dataDs.Tables(DataTBName).Rows.Count = 0 Then Exit Sub
            ' フォーカスを持つため、グループにフォーカスを移す
            Me.GrpWhereAdd.Focus()

            ' コンボボックスで選択値がWhere条件に該当するもの取得する
            Me.AddWHash = scr.getComboSQLWhere(Me.GrpWhereAdd.Name)

            ' 期間の条件を追加する
            txtDateFrom.Text = strSearchFrom
            ' The saved period is put back and added to the combo conditions, so the filter always
            ' includes the period of the last search.
            txtDateTo.Text = strSearchTo
            scr.setDBWhereHashWithTextBoxFromTo(txtDateFrom, txtDateTo, AddWHash)

            Me.ListDataDataRowAry = Nothing
            Dim sqlEd As New ZenmeRa.clsSQLEdit
            ' makeSQLWhere returns SQL text. Every "WHERE" is removed because DataTable.Select
            ' takes only the condition expression; the joining "and" words are kept.
            Dim strSQL As String = sqlEd.makeSQLWhere(Me.AddWHash)

            ' WHEREは削除をする。And句の文字は残す
            If strSQL.IndexOf("WHERE") >= 0 Then
                strSQL = strSQL.Replace("WHERE", String.Empty)
            End If
            ' 条件指定に合致するdatasetをMakeする
            Me.ListDataDataRowAry = Me.dataDs.Tables(Me.DataTBName).Select(strSQL, scr.getExtraValue(ex_ORDER_COLS))

            '一覧の表示を行う
            setListShow(0)

            '一覧の背景色を設定
            setDataGridDiffData()
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' 納品、検品テーブルのデータを検索し、それぞれをdataSetする
    ''' </summary>
    ''' <param name="WhereHash">検索条件</param>
    ''' <param name="ds">検索結果格納データセット</param>
    ''' <remarks></remarks>
    Private Sub getDBDiffDataDataSet(ByVal WhereHash As WeldeVio.IT2EXHashTable, ByRef ds As DataSet)
        ' The result table is built from whichever scope has rows. Accept rows take priority, and
        ' ORD measures are joined in beside them.
        Try
            ' dataSet、DataTable、DataRowの定義
            Dim dsOrder As New DataSet            ' 納品データデータセット
            Dim dsAccept As New DataSet           ' 検品データデータセット

            ' 作業用変数の定義
            Dim SearchCon As String = String.Empty                  ' dbe_Refのキー情報
            Dim WhereCol As String = String.Empty                   ' 変更するカラム名
            Dim KeyAry() As String = Nothing                        ' キー項目配列
            Dim Seq As String = String.Empty                        ' 納品検品を判別するシーケンス

            Dim strSellerCol As String = String.Empty
            Dim strSellerName As String = String.Empty

            Dim strQuantColName1 As String = String.Empty           ' 数量カラム名
            Dim strWeightColName1 As String = String.Empty          ' 重量カラム名
            Dim strPriceColName1 As String = String.Empty           ' 価格カラム名

            Dim strIndexColName As String = String.Empty            ' テーブル結合時用カラム名

            Dim idxKeyHash As New IT2EXHashTable

            ' SearchCon is the text inside each where key that is replaced by a scope's column
            ' name. For example, with SearchCon "A" and column "B", the key "A_FROM" becomes
            ' "B_FROM".
            SearchCon = scr.getExtraValue(ex_SEARCH_CONDITION)                                                  ' 検索条件
            WhereCol = scr.getExtraValue("TRANS_OWNERSHIP_DATE_column1")

            '納品データの取得
            For Idx As Integer = 0 To WhereHash.Count - 1
                ' Only the key is rewritten; the item and its added info are copied unchanged, so
                ' both scopes get the same period on different columns.
                idxKeyHash.Add(WhereHash.getKey(Idx).ToString.Replace(SearchCon, WhereCol), WhereHash.getItem(Idx), WhereHash.getAddInfo(Idx))
            Next
            ' まず納品テーブルを読む
            scr.setSingleDBData("ORD", idxKeyHash)
            scr.getSingleDBDataSet(dsOrder, "ORD")

            ' The hash is reused for the ACCPT query, so it is cleared first to keep ORD keys out.
            idxKeyHash.Clear()

            '検品データの取得
            WhereCol = scr.getExtraValue("TRANS_OWNERSHIP_DATE_column2")

            For Idx As Integer = 0 To WhereHash.Count - 1
                idxKeyHash.Add(WhereHash.getKey(Idx).ToString.Replace(SearchCon, WhereCol), WhereHash.getItem(Idx), WhereHash.getAddInfo(Idx))
            Next
            '検品テーブルを読む
            scr.setSingleDBData("ACCPT", idxKeyHash)
            scr.getSingleDBDataSet(dsAccept, "ACCPT")

            '納品データテーブルに検品データテーブルをマージする
            ds = New DataSet
            ' The base table is chosen here. Any ACCPT rows, or no rows in either scope, gives an
            ' accept copy with the "_column1" measure names. ORD rows alone give an ORD copy with
            ' the "_column2" names. For example, ORD 3 rows and ACCPT 0 take the ORD branch; 0 and
            ' 0 take the accept branch with an empty table.
            If dsAccept.Tables(0).Rows.Count > 0 Or _
                (dsOrder.Tables(0).Rows.Count = 0 AndAlso dsAccept.Tables(0).Rows.Count = 0) Then

                ds = dsAccept.Copy()
                '検品データ項目取得
                strQuantColName1 = scr.getExtraValue("QUANT_column1")
                strWeightColName1 = scr.getExtraValue("WEIGHT_column1")
                strPriceColName1 = scr.getExtraValue("PRICE_column1")

            ElseIf dsOrder.Tables(0).Rows.Count > 0 Then

                ds = dsOrder.Copy()
                '納品データ項目取得
                strQuantColName1 = scr.getExtraValue("QUANT_column2")
                strWeightColName1 = scr.getExtraValue("WEIGHT_column2")
                strPriceColName1 = scr.getExtraValue("PRICE_column2")

            End If

            strIndexColName = "INDEXES"
            'ビュー用データセットを追加したdatatableにマージする
            ds.Tables(0).TableName = DataTBName

            With ds.Tables(DataTBName)

                ' These columns receive the ORD measures in the join below. The names from the
                ' extra values must not already exist in the base table, or Columns.Add throws.
                .Columns.Add(New DataColumn(strQuantColName1, GetType(Decimal)))
                .Columns.Add(New DataColumn(strWeightColName1, GetType(Decimal)))
                .Columns.Add(New DataColumn(strPriceColName1, GetType(Decimal)))
                .Columns.Add(New DataColumn(strIndexColName, GetType(String)))
                ' 差異区分列追加
                .Columns.Add(New DataColumn(Me.colDiffCD, GetType(Integer)))
                ' 差異区分名列追加
                .Columns.Add(New DataColumn(Me.colDiffName, GetType(String)))
                '数量差異有無
                .Columns.Add(New DataColumn(Me.colQuant, GetType(Boolean)))
                ' 重量差異有無
                .Columns.Add(New DataColumn(Me.colWeight, GetType(Boolean)))
                ' 価格差異有無
                .Columns.Add(New DataColumn(Me.colPrice, GetType(Boolean)))

                ' ROWINDEX must exist in both scopes; its values make up the INDEXES tag of each
                ' row.
                Seq = "ROWINDEX"

                'データスコープ「POL」の変換処理（「.:ROWINDEX_PAL:.」の形式に変更）
                If dsAccept.Tables(0).Rows.Count > 0 Then
                    'データスコープ「ACCPT」のデータが存在する場合

                    Dim searchRow() As DataRow
                    Dim strSearchCol As String = String.Empty
                    Dim maxIndex As Integer = 0
                    Dim index As Integer = 0
                    'データスコープ「ORD」に比較用カラムを追加
                    Dim colFlg As New DataColumn("Flg", GetType(Integer))

                    ' キー項目を取得する
                    KeyAry = scr.getExtraValue(ex_KEY_COLS).Split(","c)
                    strSellerCol = scr.getExtraValue(ex_SELLER_COL)
                    strSellerName = scr.getExtraValue(ex_SELLERNM_COL)

                    'データスコープ「ORD」に列追加
                    dsOrder.Tables(0).Columns.Add(colFlg)

                    ' The loop runs backwards from the last original row. VB evaluates the bounds
                    ' once, so the row copies appended during the loop are never visited.
                    For rowCnt As Integer = .Rows.Count - 1 To 0 Step -1
                        '結合するためのキー項目をwhere条件に連結する
                        For keyCnt As Integer = 0 To KeyAry.Length - 1
                            ' Builds an expression such as "A = 'x' and B = 'O''k'" for keys A and
                            ' B. Single quotes in values are doubled so the Select expression
                            ' stays valid.
                            strSearchCol += KeyAry(keyCnt) + " = '" + .Rows(rowCnt).Item(KeyAry(keyCnt)).ToString.Replace("'", "''")
                            If keyCnt <> KeyAry.Length - 1 Then
                                strSearchCol += "' and "
                            Else
                                strSearchCol += "'"
                            End If
                        Next

                        'データスコープ「ORD」から結合元のキーデータを取得
                        searchRow = dsOrder.Tables(0).Select(strSearchCol)
                        ' With exactly one match, the ORD values go into the current row. A match
                        ' that is not the last first appends a copy of the current row and makes
                        ' that copy the target.
                        maxIndex = rowCnt
                        For cntIdx As Integer = 0 To searchRow.Length - 1
                            If cntIdx <> searchRow.Length - 1 Then
                                '「ORD」データ取扱前に「POL」データを一行コピー
                                .ImportRow(.Rows(rowCnt))
                                System.Array.Copy(.Rows(rowCnt).ItemArray, .Rows(.Rows.Count - 1).ItemArray, .Rows(rowCnt).ItemArray.Length)
                                maxIndex = .Rows.Count - 1
                            End If

                            '取得結果が１件以上の場合は、「ORD」の結果値をセットし、繰り返し件数分の行数分、新規行挿入する
                            .Rows(maxIndex).Item(strQuantColName1) = searchRow(cntIdx).Item(strQuantColName1)
                            .Rows(maxIndex).Item(strWeightColName1) = searchRow(cntIdx).Item(strWeightColName1)
                            .Rows(maxIndex).Item(strPriceColName1) = searchRow(cntIdx).Item(strPriceColName1)
                            ' The tag is "POL:", then the matched ORD row's ROWINDEX, then
                            ' "_PAL:", then the target row's own ROWINDEX.
                            .Rows(maxIndex).Item(strIndexColName) = "POL:" + searchRow(cntIdx).Item(Seq) + "_PAL:" + .Rows(maxIndex).Item(Seq)

                            ' 委託者が空の行にコピー
                            If .Rows(maxIndex).Item(strSellerCol).ToString.IndexOf(":") = 0 Then
                                .Rows(maxIndex).Item(strSellerCol) = searchRow(cntIdx).Item(strSellerCol)
                                .Rows(maxIndex).Item(strSellerName) = searchRow(cntIdx).Item(strSellerName)
                            End If

                            ' 委託者名が空の行にコピー
                            If IsDBNull(.Rows(maxIndex).Item(strSellerName)) Then
                                .Rows(maxIndex).Item(strSellerName) = searchRow(cntIdx).Item(strSellerName)
                            End If

                            '取得結果の完了データにフラグをセット
                            index = dsOrder.Tables(0).Rows.IndexOf(searchRow(cntIdx))
                            dsOrder.Tables(0).Rows(index).Item("Flg") = 1
                        Next

                        ' An accept row with no ORD match keeps null ORD measures and gets the tag
                        ' "POL:_PAL:" plus its own ROWINDEX.
                        If searchRow.Length = 0 Then
                            'データスコープ「ORD」からデータが取得できなかった場合、データ結合をせず「POL」文字列を連結
                            .Rows(rowCnt).Item(strIndexColName) = "POL:_PAL:" + .Rows(rowCnt).Item(Seq)
                        End If

                        searchRow = Nothing
                        ' The filter is built with +=, so it must be reset before the next row.
                        strSearchCol = String.Empty
                    Next

                    'データスコープ「ORD」の比較用カラムNULLデータ（結合されなかったデータ）をインポート
                    searchRow = dsOrder.Tables(0).Select("Flg is null")
                    For Each addRow As DataRow In searchRow
                        .ImportRow(addRow)
                        .Rows(.Rows.Count - 1).Item(strIndexColName) = "POL:" + addRow.Item(Seq) + "_PAL:"
                    Next
                ' ORD is the base here and there are no accept rows, so each row is only tagged.
                ' When both scopes are empty, there are no rows and nothing is tagged.
                ElseIf .Rows.Count > 0 Then
                    '「ACCPT」の件数が０の場合「POL」のみまわして「POL」文字列設定
                    For cnt As Integer = 0 To .Rows.Count - 1
                        .Rows(cnt).Item(strIndexColName) = "POL:" + .Rows(cnt).Item(Seq) + "_PAL:"
                    Next
                End If

            End With

            ' 一覧表示のDataRowの集まりのセット　絞込業務もあるので必要
            Me.ListDataDataRowAry = ds.Tables(Me.DataTBName).Select(String.Empty, scr.getExtraValue(ex_ORDER_COLS))

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 納品検品のデータの差異区分を求め、格納する
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setDataDiffData()
        ' The six column names come from grid columns 5 to 10, which pair order and accept values
        ' for quantity, weight and price. The same numbers name the cells Txt_Cell5 to Txt_Cell10
        ' coloured later.
        Try
            ' 区分を判定するとき、それぞれの画面項目値
            Dim orderQuant As String = scr.getDBColInfoFromColNo(MRDataGridName, 5, 1, String.Empty)      ' 納品数量
            Dim acceptQuant As String = scr.getDBColInfoFromColNo(MRDataGridName, 6, 1, String.Empty)     ' 検品数量

            Dim orderWeight As String = scr.getDBColInfoFromColNo(MRDataGridName, 7, 1, String.Empty)     ' 納品重量
            Dim acceptWeight As String = scr.getDBColInfoFromColNo(MRDataGridName, 8, 1, String.Empty)    ' 検品重量

            Dim orderPrice As String = scr.getDBColInfoFromColNo(MRDataGridName, 9, 1, String.Empty)      ' 納品価格
            Dim acceptPrice As String = scr.getDBColInfoFromColNo(MRDataGridName, 10, 1, String.Empty)    ' 検品価格

            ' 作業用変数
            Dim chOrderQuant As Object = Nothing     ' 納品数量
            Dim chAcceptQuant As Object = Nothing    ' 検品数量

            Dim chOrderWeight As Object = Nothing    ' 納品重量
            Dim chAcceptWeight As Object = Nothing   ' 検品重量

            Dim chOrderPrice As Object = Nothing     ' 納品価格
            Dim chAcceptPrice As Object = Nothing    ' 検品価格

            Dim diffKey As Integer = 0

            ' 行ごとの　納品データと検品データを比較する
            For Each dr As DataRow In Me.dataDs.Tables(DataTBName).Rows
                ' 取り出した値を作業変数に格納
                chOrderQuant = dr(orderQuant)
                chAcceptQuant = dr(acceptQuant)

                chOrderWeight = dr(orderWeight)
                chAcceptWeight = dr(acceptWeight)

                chOrderPrice = dr(orderPrice)
                chAcceptPrice = dr(acceptPrice)

                dr(Me.colQuant) = False
                dr(Me.colWeight) = False
                dr(Me.colPrice) = False

                ' Code rules: order side only gives 1, accept side only gives 2, both sides equal
                ' gives 0, and any pair that differs gives 9. A side counts as present when any of
                ' its three values is not DBNull.
                diffKey = 0

                ' 納品データがある場合
                If Not (IsDBNull(chOrderQuant) AndAlso
                   IsDBNull(chOrderWeight) AndAlso
                   IsDBNull(chOrderPrice)) Then
                    diffKey = 1
                End If

                ' 検品データがある場合
                If Not (IsDBNull(chAcceptQuant) AndAlso
                   IsDBNull(chAcceptWeight) AndAlso
                   IsDBNull(chAcceptPrice)) Then
                    If diffKey = 1 Then
                        diffKey = 0
                    Else
                        diffKey = 2
                    End If
                End If

                ' 両方にデータがある場合
                If diffKey = 0 Then
                    ' GetDecimalItem maps null to 0, so a null value and a 0 compare as equal.
                    ' Order quantity 10 against accept quantity 8 sets the quantity flag and code
                    ' 9.
                    If GetDecimalItem(chOrderQuant) <> GetDecimalItem(chAcceptQuant) Then
                        dr(Me.colQuant) = True
                        diffKey = 9
                    End If
                    If GetDecimalItem(chOrderWeight) <> GetDecimalItem(chAcceptWeight) Then
                        dr(Me.colWeight) = True
                        diffKey = 9
                    End If
                    If GetDecimalItem(chOrderPrice) <> GetDecimalItem(chAcceptPrice) Then
                        dr(Me.colPrice) = True
                        diffKey = 9
                    End If
                End If

                dr(Me.colDiffCD) = diffKey    ' DiffCD

                ' The display name is the code, a colon, and the text that the PICK_DIFF code list
                ' returns for that code in column 1.
                dr(Me.colDiffName) = diffKey.ToString & ":" & scr.getCodeListData(c_CODE_LIST_ID, diffKey.ToString, 1)
            Next

            ' この処理で発生区分が決定するので、ここで更新する
            Me.dataDs.Tables(DataTBName).AcceptChanges()

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' グリッドのセル背景色を設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setDataGridDiffData()
        ' Walks ListDataDataRowAry in order and pairs each entry with the grid row at the same
        ' position, so the list must already be shown from that array.
        Try
            Dim strCellName As String = "Txt_Cell"
            Dim diffKey As Integer = 0
            Dim bQuant As Boolean = False
            Dim bWeight As Boolean = False
            Dim bPrice As Boolean = False
            Dim RowIndex As Integer = 0

            For Each dr As DataRow In Me.ListDataDataRowAry
                diffKey = GetIntegerItem(dr(Me.colDiffCD))
                bQuant = GetBooleanItem(dr(Me.colQuant))
                bWeight = GetBooleanItem(dr(Me.colWeight))
                bPrice = GetBooleanItem(dr(Me.colPrice))

                With Me.GcMultiRow1.Rows(RowIndex)
                    ' Code 1 colours the order cells 5, 7 and 9, and code 2 colours the accept
                    ' cells 6, 8 and 10. Code 9 colours only the pairs whose flag is set. Code 0
                    ' and any other value leave the styles as they are.
                    Select Case diffKey
                        Case 1
                            ' 納品データのみ
                            .Cells(strCellName & "5").Style.ForeColor = Color.Red
                            .Cells(strCellName & "7").Style.ForeColor = Color.Red
                            .Cells(strCellName & "9").Style.ForeColor = Color.Red

                        Case 2
                            ' 検品データのみ
                            .Cells(strCellName & "6").Style.ForeColor = Color.Red
                            .Cells(strCellName & "8").Style.ForeColor = Color.Red
                            .Cells(strCellName & "10").Style.ForeColor = Color.Red

                        Case 9
                            ' 差異あり
                            If bQuant Then
                                .Cells(strCellName & "5").Style.ForeColor = Color.Red
                                .Cells(strCellName & "6").Style.ForeColor = Color.Red
                            End If

                            If bWeight Then
                                .Cells(strCellName & "7").Style.ForeColor = Color.Red
                                .Cells(strCellName & "8").Style.ForeColor = Color.Red
                            End If

                            If bPrice Then
                                .Cells(strCellName & "9").Style.ForeColor = Color.Red
                                .Cells(strCellName & "10").Style.ForeColor = Color.Red
                            End If
                    End Select
                End With
                RowIndex += 1
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 画面を閉じる宣言の時に発生するイベント
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        ' Leave events on the date boxes and the five combos are switched off before the base
        ' closing runs, and the SQL editor and engine references are released.
        Try
            ' 各コントロールからのイベントを解除
            Me.txtDateFrom.setLeaveEvent(False)            ' 納品日(開始)
            Me.txtDateTo.setLeaveEvent(False)              ' 納品日(終了)

            Me.cboWhere1.setLeaveEvent(False)              ' 負担者
            Me.cboWhere2.setLeaveEvent(False)              ' 商区
            Me.cboWhere3.setLeaveEvent(False)              ' 納品区分
            Me.cboWhere4.setLeaveEvent(False)              ' シーズン
            Me.cboWhere5.setLeaveEvent(False)              ' 発地コード

            SQLEdit = Nothing

            tmpDBEngine = Nothing
            MyBase.OnClosing(e)
        Catch ex As Exception
            MsgBox("画面の終了に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

#End Region

#Region "***データ取得関数***"
    ''' <summary>
    ''' decimal変換
    ''' </summary>
    ''' <param name="obj">変換データ</param>
    ''' <returns>decimal変換データ</returns>
    ''' <remarks></remarks>
    Private Function GetDecimalItem(ByVal obj As Object) As Decimal
        ' DBNull, text that does not parse and any exception all give 0. For example, "12.5" gives
        ' 12.5 and "abc" gives 0. This is why missing values compare as 0 in setDataDiffData.
        Try
            Dim chDeci As Decimal = 0
            If IsDBNull(obj) Then Return 0
            If Decimal.TryParse(CStr(obj), chDeci) Then Return chDeci
            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Integer変換
    ''' </summary>
    ''' <param name="obj">変換データ</param>
    ''' <returns>int変換データ</returns>
    ''' <remarks></remarks>
    Private Function GetIntegerItem(ByVal obj As Object) As Integer
        ' Only whole-number text parses: "9" gives 9, while "9.0", DBNull or anything else gives
        ' 0. A 0 leaves the row uncoloured.
        Try
            Dim chInt As Integer = 0
            If IsDBNull(obj) Then Return 0
            If Integer.TryParse(CStr(obj), chInt) Then Return chInt
            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Boolean変換
    ''' </summary>
    ''' <param name="obj">変換データ</param>
    ''' <returns>Boolean変換データ</returns>
    ''' <remarks></remarks>
    Private Function GetBooleanItem(ByVal obj As Object) As Boolean
        ' Boolean.TryParse accepts "True" or "False" in any letter case. DBNull and other text
        ' such as "1" give False.
        Try
            Dim chBool As Boolean = False
            If IsDBNull(obj) Then Return False
            If Boolean.TryParse(CStr(obj), chBool) Then Return chBool
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

End Class
