' Lists pick-check rows for a date range and highlights rows where paired columns of the list
' disagree. Initialization reads the screen XML to get the SQL ID and DB engine for the grid. A
' search runs the query with the date, common, chain and user conditions into a DataSet, adds five
' derived columns and classifies every row. It then fills the narrowing combos, shows the list and
' colors cells. A narrowing combo change does not query again: it filters the held DataSet with
' DataTable.Select and redraws. MakeInitDisplay must run before any search because it sets the
' engine and SQL ID.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports GrapeCity.Win.MultiRow
Imports GarleDex
Imports TelteVik
Imports ZenmeRa
Imports WeldeVio


Public Class FrmV7PickCheckList
    Inherits GarleDex.frmBaseListMR

    ' 画面定義XML(EXTRA)のキー名・グリッド名・テーブル名
    Private Const MRDataGridName As String = "MrTmpl_List1"
    ''' <summary>
    ''' Table name under which query results are kept in dataDs; the fill, the added columns and the
    ''' in-memory filtering all address the rows through it.
    ''' </summary>
    Private Const DataTBName As String = "Table1"
    ''' <summary>
    ''' Code list key passed to getCodeListData to turn a diff code into the text after the colon in
    ''' DIFF_NAME.
    ''' </summary>
    Private Const c_CODE_LIST_ID As String = "PICK_CHECK_DIFF"
    ''' <summary>
    ''' EXTRA keys whose values, read through getExtraValue, name the columns for the chain code and
    ''' user code conditions added to every search.
    ''' </summary>
    Public Const ex_CHAIN_CD_COL As String = "CHAIN_CD_COL"
    Public Const ex_USER_CD_COL As String = "USER_CD_COL"

    '絞込検索条件格納用ハッシュテーブル
    Private AddWHash As WeldeVio.IT2EXHashTable = Nothing

    'DBデータ格納用変数
    Private dataDs As System.Data.DataSet = New System.Data.DataSet()

    '操作するSQLID格納変数
    Private strSQLID As String = String.Empty

    'パブリックDBエンジンを格納する変数
    Private strDBEname As String = String.Empty

    'ローカルDBエンジン宣言
    Private tmpDBEngine As ZenmeRa.clsBaseEngine = Nothing

    'SQL実行用Clsaaの設定
    Private SQLEdit As ZenmeRa.clsSQLEdit = New ZenmeRa.clsSQLEdit()

    '再検索チェック用：初期の検索条件を保存する変数
    Private MyDefaultTemplate As WeldeVio.IT2EXHashTable = Nothing

    'データ集計用項目
    Private colDiffCD As String = "DIFF_CD"
    ''' <summary>
    ''' DIFF_NAME holds the diff code and its code-list name joined by a colon, for example "9:"
    ''' followed by the name for code 9.
    ''' </summary>
    Private colDiffName As String = "DIFF_NAME"

    ''' <summary>
    ''' Each Boolean flag is true when one compared pair of list columns differs: DIFF_QUANT for
    ''' columns 9 and 12, DIFF_WEIGHT for 10 and 13, DIFF_PRICE for 11 and 14.
    ''' </summary>
    Private colQuant As String = "DIFF_QUANT"
    Private colWeight As String = "DIFF_WEIGHT"
    Private colPrice As String = "DIFF_PRICE"

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)
        InitializeComponent()
        ' DISPLAY_ID also names the screen XML read in MakeInitDisplay, so
        ' DISP_FrmV7PickCheckList.xml must be present in Info.DIR_CHAIN_XML.
        Me.DISPLAY_ID = "DISP_FrmV7PickCheckList"
        Me.DISPLAY_NAME = "PickCheckList"
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        ' If initialization throws, the message and stack trace are shown and the form is disposed
        ' instead of being left half built.
        Try
            '// 画面初期処理
            MakeInitDisplay()
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            MyBase.Dispose()
        End Try
    End Sub

    Public Overrides Sub MakeInitDisplay()
        Try
            Dim tmpTemplate As GrapeCity.Win.MultiRow.Template
            tmpTemplate = New mrTmpl_DiffList()
            GcMultiRow1.Template = tmpTemplate

            '画面設定を参照
            Dim xmlScr As New GarleDex.clsScreenXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, Me.DISPLAY_ID & ".xml"))
            xmlScr.readXML()

            '使用されるSQL_IDとDB接続エンジン名称の取得
            strSQLID = xmlScr.getGridDBSQLID(MRDataGridName.ToUpper)
            strDBEname = xmlScr.getGridDBEngineName(MRDataGridName.ToUpper)

            ' Both values are required; without them getDBDiffDataDataSet would have no SQL ID or
            ' engine, so the screen fails while loading rather than at the first search.
            If String.IsNullOrEmpty(strSQLID) OrElse String.IsNullOrEmpty(strDBEname) Then
                Throw New Exception("画面制御システムエラー[DBデータ取得][SQLID定義エラー]")
            End If

            '選択DBエンジン擁立
            tmpDBEngine = Info.DBECTL.getEngine(strDBEname)

            ' Base initialization runs only after the engine has been chosen.
            Call MyBase.MakeInitDisplay()
            xmlScr = Nothing

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Overrides Sub SearchButtonClick(Optional ByVal reSearch As Boolean = False)
        Dim WhereHash As IT2EXHashTable '検索Where格納用

        Try

            '期間が未入力の時はエラー
            If String.IsNullOrEmpty(txtDateFrom.Text) AndAlso String.IsNullOrEmpty(txtDateTo.Text) Then
                ' The search is rejected only when both dates are empty; a range with one open end
                ' is allowed.
                MsgBox("期間が入力されていません", MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            End If

            '検索Whereハッシュ
            WhereHash = New IT2EXHashTable
            ' Date range first, then common conditions; getDBDiffDataDataSet later inserts the
            ' chain and user conditions at positions 0 and 1.
            scr.setDBWhereHashWithTextBoxFromTo(txtDateFrom, txtDateTo, WhereHash) '期間可変項目の設定
            '共通項目
            scr.setDispCommonWhere(WhereHash)

            ' Order matters: setDataDiffData reads dataDs, which the previous call may have
            ' replaced with a new DataSet through its ByRef parameter.
            Call getDBDiffDataDataSet(WhereHash, dataDs)      'DATASETへのデータ受け取り
            Call setDataDiffData()                            '差異データの追加

            ListWHash = WhereHash                             '検索条件の控え

            '絞り込み処理
            Me.setWhereAddComboHandle(False)            'イベントを外す
            ' Handlers are detached before the five combos are cleared, so these changes do not
            ' run WhereAddComboChanged on the new data. AddWHash is emptied so earlier narrowing
            ' conditions do not carry over.
            Me.cboWhere1.Text = String.Empty
            Me.cboWhere2.Text = String.Empty
            Me.cboWhere3.Text = String.Empty
            Me.cboWhere4.Text = String.Empty
            Me.cboWhere5.Text = String.Empty
            If AddWHash IsNot Nothing Then AddWHash.Clear()

            makeWhereAddCombo()                               '絞込Comboの設定（中でListDataDataRowAryの設定をしている）
            CboSort()

            ' setListShow(0) must come before setDataGridDiffData, which colors GcMultiRow1.Rows
            ' by position.
            Me.setListShow(0)                                  '一覧の設定

            setDataGridDiffData()                             '差異を色で表現

            Me.setWhereAddComboHandle(True)             'イベントを付加
            Me.setListEnabled(True)

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' For each of the five narrowing combos, passes True to MySorted when its TextMode is CodeOnly
    ''' and False otherwise.
    ''' </summary>
    Private Sub CboSort()
        Try
            If Me.cboWhere1.TextMode = WeldeVio.TextMode.CodeOnly Then
                Me.cboWhere1.MySorted(True)
            Else
                Me.cboWhere1.MySorted(False)
            End If
            If Me.cboWhere2.TextMode = WeldeVio.TextMode.CodeOnly Then
                Me.cboWhere2.MySorted(True)
            Else
                Me.cboWhere2.MySorted(False)
            End If
            If Me.cboWhere3.TextMode = WeldeVio.TextMode.CodeOnly Then
                Me.cboWhere3.MySorted(True)
            Else
                Me.cboWhere3.MySorted(False)
            End If
            If Me.cboWhere4.TextMode = WeldeVio.TextMode.CodeOnly Then
                Me.cboWhere4.MySorted(True)
            Else
                Me.cboWhere4.MySorted(False)
            End If
            If Me.cboWhere5.TextMode = WeldeVio.TextMode.CodeOnly Then
                Me.cboWhere5.MySorted(True)
            Else
                Me.cboWhere5.MySorted(False)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub


#Region "絞込Combo関連"

    Public Overrides Sub makeWhereAddCombo()
        Try
            Call scr.setComboBoxItemFromDataRowGroup(Me.GrpWhereAdd.Name, ListDataDataRowAry) '絞込Comboの設定（中でListDataDataRowAryの設定をしている）
            ' If grouping leaves cboWhere1 with at most one item, it is cleared and refilled by
            ' setComboBoxItem with no row source.
            If Me.cboWhere1.Items.Count <= 1 Then
                Me.cboWhere1.Items.Clear()
                Call scr.setComboBoxItem(Me.cboWhere1.Name, Me.cboWhere1, Nothing) '項目変えだから最初の1項目を設定
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Overrides Sub WhereAddComboChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim soql As ZenmeRa.clsSQLEdit
        Dim WhereStr As String = ""

        Try
            ' With an empty result there is nothing to filter, so combo changes are ignored.
            If dataDs.Tables(DataTBName).Rows.Count = 0 Then Exit Sub

            '必須チェック済フラグを掛ける
            GrpWhereAdd.Focus()

            '検索Where再取得
            AddWHash = scr.getComboSQLWhere(Me.GrpWhereAdd.Name)
            ' The date range is added to the combo conditions before the filter string is built.
            scr.setDBWhereHashWithTextBoxFromTo(txtDateFrom, txtDateTo, AddWHash) '期間の条件

            ListDataDataRowAry = Nothing
            soql = New ZenmeRa.clsSQLEdit()
            WhereStr = soql.makeSQLWhere(AddWHash)
            ' makeSQLWhere returns a SQL WHERE clause, but DataTable.Select takes only the
            ' condition, so every "WHERE" in the text is removed. Filtering runs in memory over
            ' dataDs and does not query the database again.
            If WhereStr.IndexOf("WHERE") >= 0 Then WhereStr = WhereStr.Replace("WHERE", String.Empty)
            ListDataDataRowAry = dataDs.Tables(DataTBName).Select(WhereStr)

            Call Me.setListShow(0)                                       '一覧の設定

            '差異を色で表現
            setDataGridDiffData()

        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

#End Region

#Region "広義データの取得処理"

    '日別データを取得し、DataSetに格納する（他の項目も横にコピーした状態）
    Private Sub getDBDiffDataDataSet(ByVal WhereHash As IT2EXHashTable, ByRef ds As System.Data.DataSet)
        ' Builds the SELECT from the column template row for strSQLID plus the where conditions
        ' and runs it on the chosen engine into Table1. It then adds DIFF_CD, DIFF_NAME and the
        ' three flag columns, and points ListDataDataRowAry at all rows. Every failure is rethrown
        ' wrapped in a DB-fetch error message.
        Dim strTMPSQL As String = String.Empty
        Dim dataHash As IT2EXHashTable = Nothing
        Dim dataRow As DataRow = Nothing

        Try
            dataHash = New IT2EXHashTable

            '項目の設定
            If Not tmpDBEngine.makeDataRowSelect(dataRow, strSQLID) Then
                Throw New Exception("画面制御システムエラー[DBデータ取得][" & tmpDBEngine.ERR_MSG & "]")
            End If

            ' A missing hash is replaced so that the chain and user conditions can still be
            ' inserted.
            If WhereHash Is Nothing Then
                WhereHash = New IT2EXHashTable
            End If

            '会社グループコード
            '店
            WhereHash.Insert(scr.getExtraValue(ex_CHAIN_CD_COL), Info.CHAIN_CODE, 0)
            WhereHash.Insert(scr.getExtraValue(ex_USER_CD_COL), Info.USER_CODE, 1)

            'SQLの作成
            strTMPSQL = SQLEdit.makeSQLSelect(dataRow, WhereHash, dataHash)
            ' An empty SQL string counts as failure to build the query.
            If String.IsNullOrEmpty(strTMPSQL) Then Throw New Exception("画面制御システムエラー[SQL作成失敗][" & tmpDBEngine.ERR_MSG & "]")

            'データの取得
            If ds.Tables.Contains(DataTBName) Then
                ' Because ds is ByRef, a DataSet that already holds Table1 from an earlier search
                ' is replaced by an empty one in the caller's dataDs. The derived columns are
                ' therefore added to a freshly filled table.
                ds = New DataSet
            End If

            If Not tmpDBEngine.getDataDataSet(ds, DataTBName, strTMPSQL) Then
                Throw New Exception("画面制御システムエラー[SQL実行失敗][" & tmpDBEngine.ERR_MSG & "]")
            End If

            '差異データ項目を追加
            ds.Tables(DataTBName).Columns.Add(New DataColumn(colDiffCD, GetType(Integer)))           '差異番号
            ds.Tables(DataTBName).Columns.Add(New DataColumn(colDiffName, GetType(String)))         '差異名称
            ds.Tables(DataTBName).Columns.Add(New DataColumn(colQuant, GetType(Boolean)))           '数量差異
            ds.Tables(DataTBName).Columns.Add(New DataColumn(colWeight, GetType(Boolean)))          '重量差異
            ds.Tables(DataTBName).Columns.Add(New DataColumn(colPrice, GetType(Boolean)))           '金額差異
            ' Select with no filter returns every row, giving the list before any narrowing.
            ListDataDataRowAry = ds.Tables(DataTBName).Select
        Catch ex As Exception
            Throw New Exception("画面制御システムエラー[DBデータ取得][" & ex.Message & "]")
        End Try
    End Sub

    'データセットを判別する
    Private Sub setDataDiffData()
        ' Classifies each row of Table1 by comparing list columns 9/12, 10/13 and 11/14, and
        ' writes a code of 0, 1, 2 or 9, its display name and three flags. The DB column names
        ' come from the grid definition through getDBColInfoFromColNo.
        Dim strInitQuantCol As String
        Dim strPlanQuantCol As String
        Dim strCheckQuantCol As String
        Dim strInitWeightCol As String
        Dim strPlanWeightCol As String
        Dim strCheckWeightCol As String
        Dim setValueInitQuant As Object
        Dim setValuePlanQuant As Object
        Dim setValueCheckQuant As Object
        Dim setValueInitWeight As Object
        Dim setValuePlanWeight As Object
        Dim setValueCheckWeight As Object
        Dim setDiffCD As Integer

        Try
            strInitQuantCol = scr.getDBColInfoFromColNo(MRDataGridName, 9, 1, String.Empty)
            strPlanQuantCol = scr.getDBColInfoFromColNo(MRDataGridName, 10, 1, String.Empty)
            strCheckQuantCol = scr.getDBColInfoFromColNo(MRDataGridName, 11, 1, String.Empty)
            strInitWeightCol = scr.getDBColInfoFromColNo(MRDataGridName, 12, 1, String.Empty)
            strPlanWeightCol = scr.getDBColInfoFromColNo(MRDataGridName, 13, 1, String.Empty)
            strCheckWeightCol = scr.getDBColInfoFromColNo(MRDataGridName, 14, 1, String.Empty)

            setValueInitQuant = Nothing
            setValuePlanQuant = Nothing
            setValueCheckQuant = Nothing
            setValueInitWeight = Nothing
            setValuePlanWeight = Nothing
            setValueCheckWeight = Nothing
            setDiffCD = 0

            '集計ロジック
            '検品数は入力されていない可能性がある（予行レベルなど）
            '100gと1kgが混在している可能性（項目名をよく見ろと）
            '1個単価と1kg単価が混在している可能性（項目名をよく見ろと）
            '全てが完璧にそろっている可能性がなく、注意してみなければならない（TypeIIでいいのか？）
            '
            '基本的には
            ' ・差異なし  　   ：0 （予定がなかったら検品が行われれば差異あり）
            ' ・予行有      　 ：1
            ' ・予行無・検品有 ：9
            ' ・それ以外は空白
            '
            '更には
            ' 数量は初期数量（予行１、予定２）、検品数、
            ' 重量は初期数量（予行１、予定２）、検品数、

            '0と空白の違いは仲間内で議論してみるものだと感じた

            '
            '一覧に表示するのとは別に検品のサマリーを作り、数量金額重量の違いを確認する
            '差異の場合にどこの項目が上がってくるかで判断する
            '標準：数量の差異＝金額の差異
            '少し前の：数量の差異＝重量の差異かつ金額の差異が出るか
            '数量・重量が拮抗している時に（寿司商品）金額の差異がでる可能性がある
            '

            '一度検品後に全数入れて戻す可能性がある（まだわからないが）

            '今の所では寿司はこの仕様では行けないと言える

            For Each drw As DataRow In dataDs.Tables(DataTBName).Rows
                setValueInitQuant = drw(strInitQuantCol)          '一覧9列目
                setValuePlanQuant = drw(strPlanQuantCol)          '一覧10列目
                setValueCheckQuant = drw(strCheckQuantCol)        '一覧11列目
                setValueInitWeight = drw(strInitWeightCol)        '一覧12列目
                setValuePlanWeight = drw(strPlanWeightCol)        '一覧13列目
                setValueCheckWeight = drw(strCheckWeightCol)      '一覧14列目

                ' Each row starts with all flags false and code 0, so nothing from an earlier row
                ' carries into it.
                drw(colQuant) = False
                drw(colWeight) = False
                drw(colPrice) = False
                setDiffCD = 0

                '数量比較
                If IsDBNull(setValueInitQuant) AndAlso IsDBNull(setValuePlanQuant) AndAlso IsDBNull(setValueCheckQuant) Then
                    ' Code 1: columns 9, 10 and 11 are all DBNull.
                    setDiffCD = 1
                End If
                ' Code 2 when columns 12 to 14 are all DBNull but 9 to 11 are not. If both groups
                ' are fully null the code goes back to 0, and the comparisons below then compare 0
                ' with 0, so the row stays 0 with no flags.
                If IsDBNull(setValueInitWeight) AndAlso IsDBNull(setValuePlanWeight) AndAlso IsDBNull(setValueCheckWeight) Then
                    If setDiffCD = 1 Then
                        setDiffCD = 0 '何もしない
                    Else
                        setDiffCD = 2
                    End If
                End If

                ' Comparisons run only at code 0, so codes 1 and 2 leave all flags false.
                ' GetDecimalItem maps DBNull to 0, so an empty cell equals a zero cell. Example:
                ' 9=10 and 12=10 match; 10=10 and 13=12 differ, setting DIFF_WEIGHT; 11 and 14 are
                ' both null. The result is code 9 with only DIFF_WEIGHT set.
                If setDiffCD = 0 Then
                    '9列目と12列目を比較
                    If GetDecimalItem(setValueInitWeight) <> GetDecimalItem(setValueInitQuant) Then
                        drw(colQuant) = True
                        setDiffCD = 9
                    End If

                    '10列目と13列目を比較
                    If GetDecimalItem(setValuePlanWeight) <> GetDecimalItem(setValuePlanQuant) Then
                        drw(colWeight) = True
                        setDiffCD = 9
                    End If

                    '11列目と14列目を比較
                    If GetDecimalItem(setValueCheckWeight) <> GetDecimalItem(setValueCheckQuant) Then
                        drw(colPrice) = True
                        setDiffCD = 9
                    End If
                End If

                drw(colDiffCD) = setDiffCD
                ' The name is looked up with the code as text in the PICK_CHECK_DIFF code list.
                drw(colDiffName) = setDiffCD.ToString() & ":" & scr.getCodeListData(c_CODE_LIST_ID, _
                                setDiffCD.ToString(), 1)
            Next

            '退避処理
            dataDs.Tables(DataTBName).AcceptChanges()

        Catch ex As Exception
            Throw New Exception("画面制御システムエラー[差異データ設定][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Paints grid cells red for each row's diff: code 1 marks cells 12 to 14, code 2 marks 9 to
    ''' 11, and code 9 marks both cells of each flagged pair. Code 0 changes nothing. The i-th entry
    ''' of ListDataDataRowAry is matched to GcMultiRow1.Rows(i), so this must run after setListShow
    ''' has filled the grid from the same array.
    ''' </summary>
    Private Sub setDataGridDiffData()
        Dim targetCellName As String
        Dim targetRowNo As Integer
        Dim setDiffCD As Integer
        Dim setQuantBLN As Boolean
        Dim setWeightBLN As Boolean
        Dim setPriceBLN As Boolean

        Try
            ' Cell names are formed by appending the column number, giving names such as
            ' "Txt_Cell12".
            targetCellName = "Txt_Cell"
            targetRowNo = 0
            setDiffCD = 0
            setQuantBLN = False
            setWeightBLN = False
            setPriceBLN = False

            Dim i As Integer = 0
            For Each row As DataRow In ListDataDataRowAry
                setDiffCD = GetIntegerItem(row(colDiffCD))
                setQuantBLN = GetBooleanItem(row(colQuant))
                setWeightBLN = GetBooleanItem(row(colWeight))
                setPriceBLN = GetBooleanItem(row(colPrice))

                Dim template As GrapeCity.Win.MultiRow.Row = GcMultiRow1.Rows(i)
                Select Case setDiffCD
                    Case 1
                        template.Cells(targetCellName & "12").Style.ForeColor = Color.Red
                        template.Cells(targetCellName & "13").Style.ForeColor = Color.Red
                        template.Cells(targetCellName & "14").Style.ForeColor = Color.Red
                    Case 2
                        template.Cells(targetCellName & "9").Style.ForeColor = Color.Red
                        template.Cells(targetCellName & "10").Style.ForeColor = Color.Red
                        template.Cells(targetCellName & "11").Style.ForeColor = Color.Red
                    Case 9
                        If setQuantBLN Then
                            template.Cells(targetCellName & "9").Style.ForeColor = Color.Red
                            template.Cells(targetCellName & "12").Style.ForeColor = Color.Red
                        End If
                        If setWeightBLN Then
                            template.Cells(targetCellName & "10").Style.ForeColor = Color.Red
                            template.Cells(targetCellName & "13").Style.ForeColor = Color.Red
                        End If
                        If setPriceBLN Then
                            template.Cells(targetCellName & "11").Style.ForeColor = Color.Red
                            template.Cells(targetCellName & "14").Style.ForeColor = Color.Red
                        End If
                End Select

                template = Nothing
                i = i + 1
            Next

        Catch ex As Exception
            Throw New Exception("画面制御システムエラー[差異データ設定][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' Leave events on the date boxes and the five combos are turned off before base closing runs,
    ''' and the SQL editor and engine references are dropped. An exception here only shows a
    ''' message.
    ''' </summary>
    Protected Overrides Sub OnClosing(ByVal e As System.ComponentModel.CancelEventArgs)
        Try
            '退避処理
            txtDateFrom.setLeaveEvent(False)
            txtDateTo.setLeaveEvent(False)
            cboWhere1.setLeaveEvent(False)
            cboWhere2.setLeaveEvent(False)
            cboWhere3.setLeaveEvent(False)
            cboWhere4.setLeaveEvent(False)
            cboWhere5.setLeaveEvent(False)

            'Lhitオブジェクトのクリア
            SQLEdit = Nothing
            'DBMODの退避        
            tmpDBEngine = Nothing

            MyBase.OnClosing(e)
        Catch ex As Exception
            MsgBox("画面の終了に失敗しました" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    '対象のobjectがDBNull.Valueでなく数値に変換可能であれば変換する、それ以外は0
    Private Function GetDecimalItem(ByVal obj As Object) As Decimal
        ' Converts through CStr and Decimal.TryParse; DBNull, text that does not parse, or any
        ' exception gives 0. For example, "12.5" gives 12.5 and "abc" gives 0.
        Try
            Dim targetVal As Decimal = 0
            If IsDBNull(obj) Then Return 0
            If Decimal.TryParse(CStr(obj), targetVal) Then Return targetVal

            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function
    '対象のobjectがDBNull.Valueでなく数値に変換可能であれば変換する、それ以外は0
    Private Function GetIntegerItem(ByVal obj As Object) As Integer
        ' Reads DIFF_CD in setDataGridDiffData; DBNull or text that does not parse gives 0, which
        ' matches no colored case.
        Try
            Dim targetVal As Integer = 0
            If IsDBNull(obj) Then Return 0
            If Integer.TryParse(CStr(obj), targetVal) Then Return targetVal

            Return 0
        Catch ex As Exception
            Return 0
        End Try
    End Function

    '対象のobjectがDBNull.Valueでなく論理値に変換可能であれば変換する、それ以外はFalse
    Private Function GetBooleanItem(ByVal obj As Object) As Boolean
        ' CStr(True) yields "True", which Boolean.TryParse reads back, so the flags set in
        ' setDataDiffData convert correctly; DBNull and text that does not parse give False.
        Try
            Dim targetVal As Boolean = False
            If IsDBNull(obj) Then Return False
            If Boolean.TryParse(CStr(obj), targetVal) Then Return targetVal

            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

End Class
