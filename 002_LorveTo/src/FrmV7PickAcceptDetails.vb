' Shows one slip's order and acceptance data as a header row plus a MultiRow detail grid whose
' receiver columns are paged six at a time, and colours shipped-versus-accepted differences red.
' Loading runs MakeInitDisplay, which reads the screen XML, resolves two SQL IDs and DB engines,
' collects the usable input types, restores the saved view from the switch XML and loads the
' receiver master, then calls setDisplayShow. setDisplayShow runs the header fetch, the detail
' merge and flattening in MakeDataTable, the grid binding, the receiver headers and values, the
' borders and the difference colouring. The slip type, taken from the part of DiffType before its
' first colon, decides whether acceptance or order data is the base for both header and details.
' viewID, InputViewID, page and RecPage are shared state: the switch buttons, the paging arrows
' and the page keys change them and then redraw through the same helpers, and OnClosed saves
' viewID and InputViewID for the next opening.
Option Explicit On

Imports IT2ShareInfo
Imports IT2ShareInfo.clsShareInfo
Imports ZenmeRa
Imports GarleDex
Imports GarleDex.clsScreenCtl
Imports GarleDex.clsScreenXml
Imports WeldeVio

Imports GrapeCity.Win.MultiRow

''' <summary>
''' 検収入力明細画面
''' </summary>
''' <remarks></remarks>
Public Class FrmV7PickAcceptDetails

    Inherits GarleDex.frmBaseDetailsMR

    ' 画面定義XML(EXTRA)のキー名・グリッド名・テーブル名
    Private Const DataTBName1 As String = "Table1"
    Private Const DataTBName2 As String = "Table2"
    Private Const CRR_CODE_LIST As String = "CORRECT_REASON"
    Private Const BTN_SWITCH_TITLE1 As String = "明細切替 {0}/{1}"
    Private Const BTN_SWITCH_TITLE2 As String = "単位切替 {0}/{1}"
    ''' <summary>
    ''' 1-based position among the MaxPage detail layouts of the current input type; btnSwitch1,
    ''' btnSwitch2 and GetDetailSwitchXML keep it in step with viewID, so that viewID equals the
    ''' input type's base plus page minus one.
    ''' </summary>
    Private page As Integer = 1
    ''' <summary>
    ''' Number of detail layouts per input type, read from the screen XML in MakeInitDisplay; a
    ''' value of 1 or less hides btnSwitch1.
    ''' </summary>
    Private MaxPage As Integer = 0
    ''' <summary>
    ''' The REC_ prefixes get a receiver number appended in dtDetailInfo, e.g. REC_SHIP_QUANT3 for
    ''' the third receiver, giving one set of seven columns per receiver.
    ''' </summary>
    Private Const COL_REC_SHIP_QUANT As String = "REC_SHIP_QUANT"
    Private Const COL_REC_ACCPT_QUANT As String = "REC_ACCPT_QUANT"
    Private Const COL_REC_SHIP_UNIT_QUANT As String = "REC_SHIP_UNIT_QUANT"
    Private Const COL_REC_ACCPT_UNIT_QUANT As String = "REC_ACCPT_UNIT_QUANT"
    Private Const COL_REC_SHIP_WEIGHT As String = "REC_SHIP_WEIGHT"
    Private Const COL_REC_ACCPT_WEIGHT As String = "REC_ACCPT_WEIGHT"
    Private Const COL_REC_CORRECT_REASON_CD As String = "REC_CORRECT_REASON_CD"
    ''' <summary>
    ''' Each ex_ value is a key passed to scr.getExtraValue, which returns the real column or
    ''' setting name from the screen XML; ex_SQLID and ex_DBEname get "1" or "2" appended in
    ''' setDBEngine.
    ''' </summary>
    Public Const ex_ACCEPT_QUANT As String = "ACCEPT_QUANT"
    Public Const ex_ACCEPT_WEIGHT As String = "ACCEPT_WEIGHT"
    Public Const ex_AMOUNT_ORIGNL_PRICE As String = "AMOUNT_ORIGNL_PRICE"
    Public Const ex_AMOUNT_ORIGNL_PRICE_TOTAL As String = "AMOUNT_ORIGNL_PRICE_TOTAL"
    Public Const ex_AMOUNT_SELL_PRICE As String = "AMOUNT_SELL_PRICE"
    Public Const ex_AMOUNT_SELL_PRICE_TOTAL As String = "AMOUNT_SELL_PRICE_TOTAL"
    Public Const ex_CORRECT_REASON_CD As String = "CORRECT_REASON_CD"
    Public Const ex_DBEname As String = "DBEname"
    Public Const ex_DELV_ACCEPT_QUANT As String = "DELV_ACCEPT_QUANT"
    Public Const ex_DELV_ACCEPT_UNIT_QUANT As String = "DELV_ACCEPT_UNIT_QUANT"
    Public Const ex_DELV_ACCEPT_WEIGHT As String = "DELV_ACCEPT_WEIGHT"
    Public Const ex_DELV_CD As String = "DELV_CD"
    Public Const ex_DELV_NAME As String = "DELV_NAME"
    Public Const ex_DELV_SHIP_QUANT As String = "DELV_SHIP_QUANT"
    Public Const ex_DELV_SHIP_UNIT_QUANT As String = "DELV_SHIP_UNIT_QUANT"
    Public Const ex_DELV_SHIP_WEIGHT As String = "DELV_SHIP_WEIGHT"
    Public Const ex_FINL_DELV_CD As String = "FINL_DELV_CD"
    Public Const ex_FINL_DELV_NAME As String = "FINL_DELV_NAME"
    Public Const ex_KEY_COLS As String = "KEY_COLS"
    Public Const ex_LINE_NO As String = "LINE_NO"
    Public Const ex_ORDER_COLS As String = "ORDER_COLS"
    Public Const ex_QUANT_TOTAL As String = "QUANT_TOTAL"
    Public Const ex_SHIP_AMOUNT_ORIGNL_PRICE As String = "SHIP_AMOUNT_ORIGNL_PRICE"
    Public Const ex_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL As String = "SHIP_AMOUNT_ORIGNL_PRICE_TOTAL"
    Public Const ex_SHIP_AMOUNT_SELL_PRICE As String = "SHIP_AMOUNT_SELL_PRICE"
    Public Const ex_SHIP_AMOUNT_SELL_PRICE_TOTAL As String = "SHIP_AMOUNT_SELL_PRICE_TOTAL"
    Public Const ex_SHIP_QUANT As String = "SHIP_QUANT"
    Public Const ex_SHIP_QUANT_TOTAL As String = "SHIP_QUANT_TOTAL"
    Public Const ex_SHIP_WEIGHT As String = "SHIP_WEIGHT"
    Public Const ex_SQLID As String = "SQLID"

#Region "変数定義"

    ''' <summary>
    ''' Template captured once in MakeInitDisplay. MakeReceiverHeader replaces GcMultiRow1.Template
    ''' with an edited clone on every redraw, so ViewSwitch rebuilds the grid from this copy
    ''' instead.
    ''' </summary>
    Private MyDefaultTemplate As Template = Nothing

    '''<summary>明細表示切替用XML</summary>
    Private GnXml As clsGeneralXml = Nothing

    '''<summary>明細表示ID</summary>
    Private viewID As Integer = 0

    '''<summary>入力形式インデックス</summary>
    Private InputViewID As Integer = 0

    '''<summary>納品先表示ページ</summary>
    Private RecPage As Integer = 0

    '''<summary>納品先最大ページ</summary>
    Private RecPageMax As Integer = 0

    '''<summary>納品先件数</summary>
    Private ReceiverCnt As Integer = 0

    '''<summary>ガイドデータ用DataSet</summary>
    Private ds As New DataSet

    '''<summary>一括編集用DataSet</summary>
    Private ds1 As New DataSet

    '''<summary>明細部格納用DataTable</summary>
    Private dtDetailInfo As DataTable = Nothing

    '''<summary>納品先格納用HashTable</summary>
    Private HashReceiverList As New IT2EXHashTable

    '''<summary>納品先格納用HashTable(画面表示用)</summary>
    Private HashDispReceiverList As New IT2EXHashTable

    '''<summary>差異区分</summary>
    Private DiffType As String = String.Empty

    '''<summary>SQLID1退避用変数</summary>
    Private strSQLID1 As String = String.Empty

    '''<summary>SQLID2退避用変数</summary>
    Private strSQLID2 As String = String.Empty

    '''<summary>DBEngineName1退避用変数</summary>
    Private strDBEname1 As String = String.Empty

    '''<summary>DBEngineName2退避用変数</summary>
    Private strDBEname2 As String = String.Empty

    '''<summary>DBEngine退避用変数</summary>
    Private tmpDBEngine1 As clsBaseEngine = Nothing

    '''<summary>DBEngine退避用変数</summary>
    Private tmpDBEngine2 As clsBaseEngine = Nothing

    '''<summary>SQLEdit用変数</summary>
    Private SQLEdit As New clsSQLEdit

    Private showBtnTitleAry As New ArrayList

    ''入力モード
    Private HashInputTypeList As New IT2EXHashTable

#End Region

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="paraInfo">クラス情報</param>
    ''' <param name="strKeyNo">キー№</param>
    ''' <param name="strDiffType">差異区分</param>
    ''' <remarks></remarks>
    Public Sub New(ByRef paraInfo As clsShareInfo, ByVal strKeyNo As String, ByVal strDiffType As String)
        ' The base constructor receives the key string; getListData later splits it into its order
        ' and acceptance parts.
        MyBase.New(paraInfo, strKeyNo)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        DISPLAY_ID = "DISP_FrmV7PickAcceptDetails"
        DISPLAY_NAME = "PickAcceptDetails"
        ' Only the part of DiffType before the first colon is read, as the slip type that chooses
        ' the base data in getListData and MakeDataTable.
        DiffType = strDiffType
    End Sub

    ''' <summary>
    ''' ロード処理
    ''' </summary>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        ' Any exception from the setup chain is shown with its stack trace, and the form is
        ' disposed instead of being left on screen partly built.
        Try
            '画面表示初期処理
            Call MakeInitDisplay()
        Catch oExcept As Exception
            MsgBox("画面の作成に失敗しました" & ControlChars.CrLf & oExcept.Message & ControlChars.CrLf & oExcept.StackTrace, _
                    MsgBoxStyle.Critical, Me.Text)
            Call Me.Dispose()
            Exit Sub
        End Try
    End Sub

#Region "INI共通処理"
    ''' <summary>
    ''' 画面単位初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub MakeInitDisplay()
        ' The steps run in a fixed order. The engines and SQL IDs, MaxPage and the input types
        ' must all be set before GetDetailSwitchXML and setDisplayShow read them, and the receiver
        ' master must be loaded before getDetailData copies it.
        Try
            '============================
            '①変数初期設定
            '============================
            GcMultiRow1.Template = New mrTmpl_PickDetail()
            ' Clone copies only the schema, so ds keeps an empty table shape; ViewSwitch rebuilds
            ' DataSet1 from it to start each redraw with no rows.
            ds = DataSet1.Clone

            '============================
            '②XMLファイル読み込み
            '============================
            'XMLファイル読み込み
            Dim cnf As New clsScreenXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
            cnf.readXML()

            '============================
            '③初期モード設定
            '     └権限チェック
            '============================
            scr = New clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)

            ' 画面項目ユーザー属性設定
            scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID & ".xml"))
            'タイトル条件
            Me.Text = scr.getMyTitle
            '押下ボタン設定
            '検索区分入力項目の入力制御
            scr.setGroupBoxAllObjectProperty(Me.grpWhere, False)
            scr.setGroupBoxAllObjectProperty(Me.grpList, False)
            scr.setGroupBoxAllObjectProperty(Me.grpDetails, True)
            scr.setSimpleObjectProperty(Me.cboKeyNo)
            scr.setSimpleObjectProperty(Me.lblKeyNo)

            '区分の設定
            Call setComboWhereGroup()
            'リストコントロールの設定
            Call setListObject2Collection()
            'DBEngine取得
            Call setDBEngine(strSQLID1, strDBEname1, tmpDBEngine1, 1)
            ' Both engines are resolved here because MakeDataTable runs query 1 with
            ' strSQLID1/tmpDBEngine1 and query 2 with strSQLID2/tmpDBEngine2. A missing SQLID or
            ' DBEname setting throws and aborts the load.
            Call setDBEngine(strSQLID2, strDBEname2, tmpDBEngine2, 2)

            '画面権限毎のボタンコントロール
            Call setToolButton()

            '############################
            ' 画面リスト部にデータをセット
            '############################

            MaxPage = scr.getGridMaxPage(DataTBName2)

            'DBからInputTypeデータ取得
            Call getInputTypeData()

            '============================
            '⑪機能XML読込
            '============================
            GnXml = New clsGeneralXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, "GN_DETAIL_SWITCH.xml"))
            '明細表示切替用XMLから前回開いていた表示対を取得
            GetDetailSwitchXML()

            ' A switch button is pointless with a single option, so it is hidden; SetDetailListBtn
            ' then leaves the hidden buttons' Enabled state alone.
            If MaxPage <= 1 Then btnSwitch1.Visible = False
            If HashInputTypeList.Count <= 1 Then btnSwitch2.Visible = False

            '並びの取得
            '⑤表示レイアウトの設定
            Dim RecResult As Integer = getReceiverMasterData()

            If RecResult = -1 Then
                MsgBox("納品先マスタ取得に失敗しました", MsgBoxStyle.Exclamation, Me.Text)
            End If

            ' Saved after the template set above so ViewSwitch can rebuild from the same starting
            ' layout; setMultiRow applies the layout chosen by viewID.
            MyDefaultTemplate = GcMultiRow1.Template
            scr.setMultiRow(GcMultiRow1, MyDefaultTemplate, DataSet1.Tables(0), DataTBName2, viewID.ToString)
            '###################################
            '②画面情報表示伝票一覧グリッド不使用
            '###################################
            '明細部にデータをセット
            Call setDisplayShow()

            ' The inherited back/next and search controls are hidden because this screen shows a
            ' single slip, and the key is shown in a read-only style text box instead of the
            ' combo.
            setBackNextButtonVisible(False)
            setCboWhereVisible(False)
            cboKeyNo.Visible = False

            txtKeyNo.Text = cboKeyNo.Text
            txtKeyNo.BackColor = Color.White
            setRecButtonEnabled(False)
            setRecButtonVisible(False)
            '============================
            '⑫履歴情報設定
            '============================
            cnf = Nothing
            ' Records the screen start in the processing history once setup has succeeded.
            Call Info.setProcHistory(Me.Text, "画面開始") '履歴情報登録処理
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

#Region "画面制御処理群"

    ''' <summary>
    ''' リスト部コントロールデータ(値は空)をコレクションに格納する
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub setListObject2Collection()
        Try
            ' The six total boxes are registered by name on top of grpList's own controls; they
            ' are the boxes that setDispStyleDiffData later colours red.
            scr.setCollectionInGroupBox(Me.ListObjCollection, Me.grpList)

            'リスト詳細部コントロール
            ListObjCollection.Add(Me.cboKeyNo, Me.cboKeyNo.Name)
            ListObjCollection.Add(Me.txtTotal1, Me.txtTotal1.Name)
            ListObjCollection.Add(Me.txtTotal2, Me.txtTotal2.Name)
            ListObjCollection.Add(Me.txtTotal3, Me.txtTotal3.Name)
            ListObjCollection.Add(Me.txtTotal4, Me.txtTotal4.Name)
            ListObjCollection.Add(Me.txtTotal5, Me.txtTotal5.Name)
            ListObjCollection.Add(Me.txtTotal6, Me.txtTotal6.Name)


        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' リスト・明細・中段部に表示するデータを取得し、表示する。
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub setDisplayShow()
        ' The order matters. getDetailData builds DetailsDataDataRowAry and HashDispReceiverList,
        ' which setDetailShow, MakeReceiverHeader and SetReceiverList need. setDispStyleDiffData
        ' reads ds1 from getListData and the cells filled before it. SetDetailListBtn needs
        ' RecPageMax.
        Try
            'リスト部データ表示
            getListData()
            Call setListShow()
            '明細部データ表示処理
            getDetailData()
            Call setDetailShow(0)
            '納品先ヘッダー作成処理
            MakeReceiverHeader()
            '納品先に対するリスト作成処理
            SetReceiverList()
            setMRDataGridStyle()
            '差異データ表示スタイル設定処理
            setDispStyleDiffData()
            '明細部リストボタン可視処理
            SetDetailListBtn(True)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' 行背景色変更処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setMRDataGridStyle()
        ' Gives each grid row that has a matching Table1 row a double blue top and bottom border,
        ' then re-enables the list and detail groups and toolbtnB.
        Try
            Dim CellCnt As Integer = 0
            Dim border As New Border()
            border.Top = New Line(LineStyle.Double, Color.Blue)
            border.Bottom = New Line(LineStyle.Double, Color.Blue)

            ' Grid row n is paired with Table1 row n purely by position, so the grid must have at
            ' least as many rows as Table1.
            For Each Row As DataRow In DataSet1.Tables("Table1").Rows
                GcMultiRow1.Rows(CellCnt).Border = border
                CellCnt += 1
            Next

            grpList.Enabled = True
            grpDetails.Enabled = True
            toolbtnB.Enabled = True
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' リスト用データセット獲得処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub getListData()
        ' Loads the order header and the acceptance header, keeps one of them in ds1 according to
        ' the slip type, adds four total columns to it and hands it to scr as Table1.
        Try
            Dim dssOrd As New DataSet
            Dim dssAccpt As New DataSet
            Dim strQuantTotal As String = String.Empty
            Dim strOriginalPriceTotal As String = String.Empty
            Dim strSellPriceTotal As String = String.Empty
            Dim strIndexCnt As String = String.Empty

            ' 発注データセット
            Dim oSplitKey() As String = KeyNo.Split(Chr(95))
            Dim strOrdKeyNo As String
            Dim strAccKeyNo As String
            strOrdKeyNo = oSplitKey(0).Split(Chr(58))(1)
            strAccKeyNo = oSplitKey(1).Split(Chr(58))(1)
            Dim HashWhere As New IT2EXHashTable
            Dim SplitResult() As String = DiffType.Split(Chr(58))

            '発注用(INDEX1)
            scr.setDBWhereHash(scr.getExtraValue("INDEX1"), 0, strOrdKeyNo, HashWhere)
            scr.setSingleDBData("ORD", HashWhere)
            scr.getSingleDBDataSet(dssOrd, "ORD")

            HashWhere.Clear()

            '検品用(INDEX2)
            scr.setDBWhereHash(scr.getExtraValue("INDEX2"), 0, strAccKeyNo, HashWhere)
            scr.setSingleDBData("ACCPT", HashWhere)
            scr.getSingleDBDataSet(dssAccpt, "ACCPT")

            '通常、伝票区分が1 部門主管追加注文、9一括拡張のみ（０：通常,２：定期値引）
            If SplitResult(0) = "0" OrElse SplitResult(0) = "2" OrElse SplitResult(0) = "9" Then
                ds1 = dssAccpt.Copy
                strQuantTotal = scr.getExtraValue(ex_SHIP_QUANT_TOTAL)
                strOriginalPriceTotal = scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL)
                strSellPriceTotal = scr.getExtraValue(ex_SHIP_AMOUNT_SELL_PRICE_TOTAL)
                strIndexCnt = scr.getExtraValue("INDEX1")
            ElseIf SplitResult(0) = "1" Then
                ds1 = dssOrd.Copy
                strQuantTotal = scr.getExtraValue(ex_QUANT_TOTAL)
                strOriginalPriceTotal = scr.getExtraValue(ex_AMOUNT_ORIGNL_PRICE_TOTAL)
                strSellPriceTotal = scr.getExtraValue(ex_AMOUNT_SELL_PRICE_TOTAL)
                strIndexCnt = scr.getExtraValue("INDEX2")
            End If

            ' With no header row nothing is added. DataColumnCollection.Add throws if a total name
            ' already exists in the fetched table, so these four names must not be returned by the
            ' query itself.
            If ds1.Tables(0).Rows.Count > 0 Then
                ds1.Tables(0).TableName = DataTBName1
                ds1.Tables(DataTBName1).Columns.Add(New DataColumn(strQuantTotal, GetType(Decimal)))
                ds1.Tables(DataTBName1).Columns.Add(New DataColumn(strOriginalPriceTotal, GetType(Decimal)))
                ds1.Tables(DataTBName1).Columns.Add(New DataColumn(strSellPriceTotal, GetType(Decimal)))
                ds1.Tables(DataTBName1).Columns.Add(New DataColumn(strIndexCnt, GetType(Decimal)))

                ' Only types 0 and 9 copy the four totals from the first order row, so the order
                ' header must carry columns of those same names. For types 1 and 2 the added
                ' columns stay DBNull.
                If SplitResult(0) = "0" Or SplitResult(0) = "9" Then
                    ds1.Tables(DataTBName1).Rows(0).Item(strQuantTotal) = dssOrd.Tables(0).Rows(0).Item(strQuantTotal)
                    ds1.Tables(DataTBName1).Rows(0).Item(strOriginalPriceTotal) = dssOrd.Tables(0).Rows(0).Item(strOriginalPriceTotal)
                    ds1.Tables(DataTBName1).Rows(0).Item(strSellPriceTotal) = dssOrd.Tables(0).Rows(0).Item(strSellPriceTotal)
                    ds1.Tables(DataTBName1).Rows(0).Item(strIndexCnt) = dssOrd.Tables(0).Rows(0).Item(strIndexCnt)
                End If
            End If

            'ガイドデータへの格納
            scr.setGroupDBDataSet(ds1, DataTBName1)

        Catch ex As Exception
            Throw New Exception("画面制御システムエラー[DBデータ取得][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' 明細用データセット獲得処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub getDetailData()
        ' The display receiver list starts as a fresh copy of the master list, so that
        ' MakeDataTable can append receivers found only in the details without changing
        ' HashReceiverList.
        Try
            Dim WhereHash As New IT2EXHashTable
            HashDispReceiverList = New IT2EXHashTable
            For cnt As Integer = 0 To HashReceiverList.Count - 1
                HashDispReceiverList.Add(HashReceiverList.getKey(cnt), HashReceiverList.getItem(cnt))
            Next

            ' The empty hash is filled and cleared inside MakeDataTable for each of its two
            ' queries.
            MakeDataTable(WhereHash)

            ReceiverCnt = HashDispReceiverList.Count
            ' Receivers are shown six per page, e.g. 13 receivers give Ceiling(13 / 6) = 3 pages
            ' and none gives 0.
            RecPageMax = Math.Ceiling(ReceiverCnt / 6)

            ' The flattened rows are sorted by the ORDER_COLS setting with no filter. All later
            ' grid work indexes this array, with row n of the array as grid row n.
            DetailsDataDataRowAry = dtDetailInfo.Select(String.Empty, scr.getExtraValue(ex_ORDER_COLS))
        Catch ex As Exception
            Throw New Exception("画面の作成に失敗しました(Detailデータ取得失敗)[" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' 差異データ表示処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setDispStyleDiffData()
        ' Colours the grid red where shipped and accepted values differ, first per visible
        ' receiver, then for the per-row totals chosen by viewID, and finally for the three header
        ' total pairs. Cells are only set red here, never reset.
        Try
            '差異データ設定処理
            Dim strShpQTColumn As String = scr.getExtraValue(ex_SHIP_QUANT)
            Dim strAccptQTColumn As String = scr.getExtraValue(ex_ACCEPT_QUANT)
            Dim strOrgPriceColumn As String = scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE)
            Dim strAccPriceColumn As String = scr.getExtraValue(ex_AMOUNT_ORIGNL_PRICE)
            Dim strSellPriceColumn As String = scr.getExtraValue(ex_SHIP_AMOUNT_SELL_PRICE)
            Dim strAccSellPriceColumn As String = scr.getExtraValue(ex_AMOUNT_SELL_PRICE)
            Dim strShpWTColumn As String = scr.getExtraValue(ex_SHIP_WEIGHT)
            Dim strAccptWTColumn As String = scr.getExtraValue(ex_ACCEPT_WEIGHT)

            Dim strTotalShipQuant As String = scr.getExtraValue(ex_SHIP_QUANT_TOTAL)
            Dim strTotalQuant As String = scr.getExtraValue(ex_QUANT_TOTAL)
            Dim strTotalShipOriginal As String = scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL)
            Dim strTotalOriginal As String = scr.getExtraValue(ex_AMOUNT_ORIGNL_PRICE_TOTAL)
            Dim strTotalSellPrice As String = scr.getExtraValue(ex_SHIP_AMOUNT_SELL_PRICE_TOTAL)
            Dim strtotalAccSellPrice As String = scr.getExtraValue(ex_AMOUNT_SELL_PRICE_TOTAL)

            Dim CellCnt As Integer = 0

            'MultiRow
            Dim strCellName As String = "Txt_Cell"
            Dim cellCntDetail As Integer = 0
            For Each dtRow As DataRow In DetailsDataDataRowAry
                cellCntDetail = 0
                With GcMultiRow1.Rows(CellCnt)
                    ' At most six receiver slots are checked per row. The loop also stops at the
                    ' first slot whose column REC_SHIP_QUANT(slot+1) does not exist in
                    ' dtDetailInfo.
                    While dtDetailInfo.Columns.Contains(COL_REC_SHIP_QUANT & (cellCntDetail + 1).ToString) And cellCntDetail < 6
                        Select Case CInt(InputViewID)
                            Case 0
                                ' The compared receiver is slot + 1 + RecPage × 6, and cells 13 +
                                ' slot × 3 and 14 + slot × 3 are coloured; e.g. slot 2 on RecPage
                                ' 1 compares receiver 9 and colours Txt_Cell19 and Txt_Cell20.
                                ' Object.Equals is used here, so DBNull against a number also
                                ' counts as a difference.
                                If dtRow.Table.Columns.Contains(COL_REC_SHIP_QUANT & (cellCntDetail + 1 + (RecPage * 6)).ToString) Then
                                    If Not dtRow(COL_REC_SHIP_QUANT & (cellCntDetail + 1 + (RecPage * 6)).ToString).Equals(dtRow(COL_REC_ACCPT_QUANT & (cellCntDetail + 1 + (RecPage * 6)).ToString)) Then
                                        .Cells(strCellName & (13 + cellCntDetail * 3).ToString).Style.ForeColor = Color.Red
                                        .Cells(strCellName & (14 + cellCntDetail * 3).ToString).Style.ForeColor = Color.Red
                                    End If
                                End If
                            ' Input type 1 compares the unit-quantity pair and type 2 the weight
                            ' pair, using the same receiver numbering and cells as type 0.
                            Case 1
                                If dtRow.Table.Columns.Contains(COL_REC_SHIP_UNIT_QUANT & (cellCntDetail + 1 + (RecPage * 6)).ToString) Then
                                    If Not dtRow(COL_REC_SHIP_UNIT_QUANT & (cellCntDetail + 1 + (RecPage * 6)).ToString).Equals(dtRow(COL_REC_ACCPT_UNIT_QUANT & (cellCntDetail + 1 + (RecPage * 6)).ToString)) Then
                                        .Cells(strCellName & (13 + cellCntDetail * 3).ToString).Style.ForeColor = Color.Red
                                        .Cells(strCellName & (14 + cellCntDetail * 3).ToString).Style.ForeColor = Color.Red
                                    End If
                                End If
                            Case 2
                                If dtRow.Table.Columns.Contains(COL_REC_SHIP_WEIGHT & (cellCntDetail + 1 + (RecPage * 6)).ToString) Then
                                    If Not dtRow(COL_REC_SHIP_WEIGHT & (cellCntDetail + 1 + (RecPage * 6)).ToString).Equals(dtRow(COL_REC_ACCPT_WEIGHT & (cellCntDetail + 1 + (RecPage * 6)).ToString)) Then
                                        .Cells(strCellName & (13 + cellCntDetail * 3).ToString).Style.ForeColor = Color.Red
                                        .Cells(strCellName & (14 + cellCntDetail * 3).ToString).Style.ForeColor = Color.Red
                                    End If
                                End If
                        End Select
                        cellCntDetail += 1
                    End While

                    ' The row totals checked depend on viewID: 0, 3 and 6 compare quantity, 2, 5
                    ' and 8 compare weight (both into cells 7 and 8), and 1, 4 and 7 compare
                    ' original price into cells 5 and 6 and selling price into 7 and 8. Any other
                    ' viewID colours nothing.
                    Select Case CInt(viewID)
                        Case 0, 3, 6
                            ' A DBNull on either side counts as a difference before CDec is
                            ' reached, so the conversion only ever sees two non-null values.
                            If dtRow.Item(strShpQTColumn) Is DBNull.Value OrElse dtRow.Item(strAccptQTColumn) Is DBNull.Value OrElse Not CDec(dtRow.Item(strShpQTColumn)).Equals(CDec(dtRow.Item(strAccptQTColumn))) Then
                                .Cells(strCellName & "7").Style.ForeColor = Color.Red
                                .Cells(strCellName & "8").Style.ForeColor = Color.Red
                            End If
                        Case 2, 5, 8
                            If dtRow.Item(strShpWTColumn) Is DBNull.Value OrElse dtRow.Item(strAccptWTColumn) Is DBNull.Value OrElse Not CDec(dtRow.Item(strShpWTColumn)).Equals(CDec(dtRow.Item(strAccptWTColumn))) Then
                                .Cells(strCellName & "7").Style.ForeColor = Color.Red
                                .Cells(strCellName & "8").Style.ForeColor = Color.Red
                            End If
                        Case 1, 4, 7
                            If dtRow.Item(strOrgPriceColumn) Is DBNull.Value OrElse dtRow.Item(strAccPriceColumn) Is DBNull.Value OrElse Not CDec(dtRow.Item(strOrgPriceColumn)).Equals(CDec(dtRow.Item(strAccPriceColumn))) Then
                                .Cells(strCellName & "5").Style.ForeColor = Color.Red
                                .Cells(strCellName & "6").Style.ForeColor = Color.Red
                            End If
                            If dtRow.Item(strSellPriceColumn) Is DBNull.Value OrElse dtRow.Item(strAccSellPriceColumn) Is DBNull.Value OrElse Not CDec(dtRow.Item(strSellPriceColumn)).Equals(CDec(dtRow.Item(strAccSellPriceColumn))) Then
                                .Cells(strCellName & "7").Style.ForeColor = Color.Red
                                .Cells(strCellName & "8").Style.ForeColor = Color.Red
                            End If

                    End Select
                End With
                CellCnt += 1
            Next

            ' The header totals use row 0 of ds1 with the same null-or-unequal rule: the quantity
            ' pair colours txtTotal1 and 2, original price colours 3 and 4, and selling price
            ' colours 5 and 6.
            With ds1.Tables(DataTBName1).Rows(0)
                '计画数・实际数
                If .Item(strTotalShipQuant) Is DBNull.Value OrElse .Item(strtotalQuant) Is DBNull.Value OrElse Not CDec(.Item(strTotalShipQuant)).Equals(CDec(.Item(strtotalQuant))) Then
                    txtTotal1.ForeColor = Color.Red
                    txtTotal2.ForeColor = Color.Red
                End If
                '原価金额
                If .Item(strTotalShipOriginal) Is DBNull.Value OrElse .Item(strTotalOriginal) Is DBNull.Value OrElse Not CDec(.Item(strTotalShipOriginal)).Equals(CDec(.Item(strTotalOriginal))) Then
                    txtTotal3.ForeColor = Color.Red
                    txtTotal4.ForeColor = Color.Red
                End If
                '卖价金额
                If .Item(strTotalSellPrice) Is DBNull.Value OrElse .Item(strtotalAccSellPrice) Is DBNull.Value OrElse Not CDec(.Item(strTotalSellPrice)).Equals(CDec(.Item(strtotalAccSellPrice))) Then
                    txtTotal5.ForeColor = Color.Red
                    txtTotal6.ForeColor = Color.Red
                End If
            End With

        Catch ex As Exception
            Throw New Exception("画面制御システムエラー[差異データ設定][" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' 明細部リストボタン可視処理
    ''' </summary>
    ''' <param name="visFlag">表示制御</param>
    ''' <remarks></remarks>
    Private Sub SetDetailListBtn(ByVal visFlag As Boolean)
        ' Shows the receiver paging controls only when there are more than six display receivers
        ' and visFlag is set, and ties the switch buttons' Enabled state to visFlag.
        Try
            If Me.HashDispReceiverList.Count > 6 AndAlso visFlag Then
                Me.picNext.Visible = True
                Me.picBefore.Visible = True
                Me.lblPaging.Visible = True
                Me.txtPageNow.Visible = True
                Me.txtPageMax.Visible = True
            Else
                Me.picNext.Visible = False
                Me.picBefore.Visible = False
                Me.lblPaging.Visible = False
                Me.txtPageNow.Visible = False
                Me.txtPageMax.Visible = False
            End If

            ' Hidden switch buttons, which have one option or fewer, keep their Enabled state
            ' unchanged.
            If Me.btnSwitch1.Visible Then Me.btnSwitch1.Enabled = visFlag
            If Me.btnSwitch2.Visible Then Me.btnSwitch2.Enabled = visFlag

            If visFlag Then
                ' On the last page the next arrow is hidden and on the first page the back arrow
                ' is hidden; with one page both conditions hold. RecPage is 0-based while the
                ' shown page number is RecPage + 1.
                If Me.RecPage + 1 = Me.RecPageMax Then Me.picNext.Visible = Not visFlag
                If Me.RecPage + 1 = 1 Then Me.picBefore.Visible = Not visFlag

                ' Captions read page/MaxPage and input type/count, e.g. "明細切替 2/3" on the second
                ' of three layouts.
                btnSwitch1.Text = String.Format(BTN_SWITCH_TITLE1, page, MaxPage)
                btnSwitch2.Text = String.Format(BTN_SWITCH_TITLE2, InputViewID + 1, HashInputTypeList.Count)
                Me.txtPageMax.Text = Me.RecPageMax
                Me.txtPageNow.Text = Me.RecPage + 1
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 明細データ表示用DataTable作成処理
    ''' </summary>
    ''' <param name="WhereHash">Where句設定用HashTable</param>
    ''' <remarks></remarks>
    Private Sub MakeDataTable(ByVal WhereHash As IT2EXHashTable)
        ' Runs the two detail queries, merges them into one table by key for types 0 and 9, then
        ' flattens rows sharing a line number into one row in dtDetailInfo. Each receiver's values
        ' go into its own numbered REC_ columns.
        Try
            Dim strSQL As String = String.Empty
            Dim SqlWhereHash As New IT2EXHashTable
            Dim strWhereHash As New IT2EXHashTable
            Dim strOrder As String = String.Empty
            Dim pDBEngineID As clsBaseEngine = Nothing
            Dim dtResult As New DataTable
            Dim cnt As Integer
            Dim strSortAry() As String = Nothing
            Dim strColumnAry() As String = Nothing
            Dim OrdQuantCol As String = String.Empty
            Dim OrdAmntCol As String = String.Empty
            Dim OrdSellAmntCol As String = String.Empty
            Dim AccQuantCol As String = String.Empty
            Dim AccAmntCol As String = String.Empty
            Dim AccSellAmntCol As String = String.Empty
            Dim AccWeightCol As String = String.Empty
            Dim strOrgCorreCD As String = String.Empty
            Dim SplitResult() As String = DiffType.Split(Chr(58))

            dtDetailInfo = New DataTable
            Dim dsOrdDetail As New DataSet
            Dim dsAccDetail As New DataSet
            Dim dsTmp As New DataSet

            '状态判定
            For cnt = 1 To 2
                ' Pass 1 binds txtDetailKey for query 1 and pass 2 binds txtDetailKey2 for query
                ' 2. Each pass uses the engine and SQL ID resolved in MakeInitDisplay.
                If cnt = 1 Then
                    strOrder = strSQLID1
                    pDBEngineID = tmpDBEngine1
                    scr.setSingleBindDBWhere(grpDetails.Name & "1", txtDetailKey.Text, WhereHash)
                ElseIf cnt = 2 Then
                    strOrder = strSQLID2
                    pDBEngineID = tmpDBEngine2
                    scr.setSingleBindDBWhere(grpDetails.Name & "2", txtDetailKey2.Text, WhereHash)
                End If

                Dim dtCondition As DataRow = Nothing
                ' The engine returns the SQL definition row for the SQL ID, and SQLEdit turns it
                ' and the bound where values into the SELECT text; each failure throws with the
                ' engine's error message.
                If Not pDBEngineID.makeDataRowSelect(dtCondition, strOrder) Then
                    Throw New Exception("画面制御システムエラー[DBデータ取得][" & pDBEngineID.ERR_MSG & "]")
                End If

                strSQL = SQLEdit.makeSQLSelect(dtCondition, WhereHash, SqlWhereHash)
                If String.IsNullOrEmpty(strSQL) Then
                    Throw New Exception("画面制御システムエラー[SQL作成失敗][" & pDBEngineID.ERR_MSG & "]")
                End If

                ' IIf sends pass 1's result to dsOrdDetail and pass 2's to dsAccDetail, both under
                ' the Table2 name used below.
                If Not pDBEngineID.getDataDataSet(IIf(cnt = 1, dsOrdDetail, dsAccDetail), Me.DataTBName2, strSQL) Then
                    Throw New Exception("画面制御システムエラー[SQL実行失敗][" & pDBEngineID.ERR_MSG & "]")
                End If

                ' Clearing the hash keeps pass 1's binding out of pass 2. The hash is the caller's
                ' object, so the caller's hash ends empty too.
                WhereHash.Clear()
            Next

            ' Types 0, 2 and 9, and any type when both queries return nothing, build on the order
            ' details with the shipping-side names. Type 1 builds on the acceptance details with
            ' the acceptance-side names and also adds the correction reason column.
            If SplitResult(0) = "0" Or SplitResult(0) = "2" Or SplitResult(0) = "9" Or (dsOrdDetail.Tables(0).Rows.Count = 0 AndAlso dsAccDetail.Tables(0).Rows.Count = 0) Then
                dsTmp = dsOrdDetail.Copy
                OrdQuantCol = scr.getExtraValue(ex_DELV_SHIP_QUANT)
                OrdAmntCol = scr.getExtraValue(ex_DELV_SHIP_UNIT_QUANT)
                OrdSellAmntCol = scr.getExtraValue(ex_DELV_SHIP_WEIGHT)
                AccQuantCol = scr.getExtraValue(ex_SHIP_QUANT)
                AccAmntCol = scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE)
                AccSellAmntCol = scr.getExtraValue(ex_SHIP_AMOUNT_SELL_PRICE)
                AccWeightCol = scr.getExtraValue(ex_SHIP_WEIGHT)

            ElseIf SplitResult(0) = "1" Then
                dsTmp = dsAccDetail.Copy
                OrdQuantCol = scr.getExtraValue(ex_DELV_ACCEPT_QUANT)
                OrdAmntCol = scr.getExtraValue(ex_DELV_ACCEPT_UNIT_QUANT)
                OrdSellAmntCol = scr.getExtraValue(ex_DELV_ACCEPT_WEIGHT)
                AccQuantCol = scr.getExtraValue(ex_ACCEPT_QUANT)
                AccAmntCol = scr.getExtraValue(ex_AMOUNT_ORIGNL_PRICE)
                AccSellAmntCol = scr.getExtraValue(ex_AMOUNT_SELL_PRICE)
                AccWeightCol = scr.getExtraValue(ex_ACCEPT_WEIGHT)
                strOrgCorreCD = scr.getExtraValue(ex_CORRECT_REASON_CD)
            End If

            ' These columns are added to the base table so the merge below can fill them from
            ' matching acceptance rows. Add throws if a name already exists in the queried table.
            With dsTmp.Tables(Me.DataTBName2)
                .Columns.Add(New DataColumn(OrdQuantCol, GetType(Decimal)))
                .Columns.Add(New DataColumn(OrdAmntCol, GetType(Decimal)))
                .Columns.Add(New DataColumn(OrdSellAmntCol, GetType(Decimal)))
                .Columns.Add(New DataColumn(AccQuantCol, GetType(Decimal)))
                .Columns.Add(New DataColumn(AccAmntCol, GetType(Decimal)))
                .Columns.Add(New DataColumn(AccSellAmntCol, GetType(Decimal)))
                .Columns.Add(New DataColumn(AccWeightCol, GetType(Decimal)))

                If Not String.IsNullOrEmpty(strOrgCorreCD) Then
                    .Columns.Add(New DataColumn(strOrgCorreCD, GetType(Integer)))
                End If

                ' The merge runs only for types 0 and 9 and only when both queries returned rows.
                ' Otherwise the base table is used as fetched.
                If SplitResult(0) = "0" Or SplitResult(0) = "9" Then
                    If dsOrdDetail.Tables(DataTBName2).Rows.Count > 0 And dsAccDetail.Tables(DataTBName2).Rows.Count > 0 Then
                        Dim AccFilter As String = String.Empty
                        Dim AccIdx As Integer = 0
                        Dim OccIdx As Integer = 0
                        Dim AccFlg As New DataColumn("Flg", GetType(Integer))
                        Dim FlgCol As String = String.Empty
                        Dim dtRevAcc As DataRow()

                        ' KEY_COLS is a comma-separated list of key columns shared by both detail
                        ' tables. The "Flg" column marks acceptance rows that found an order row.
                        strSortAry = scr.getExtraValue(ex_KEY_COLS).Split(Chr(44)) '键的数组
                        dsAccDetail.Tables(0).Columns.Add(AccFlg)

                        ' The loop walks backwards from the original last row, and its bounds are
                        ' fixed at the start, so copies appended during the loop are never visited
                        ' again.
                        For idx As Integer = .Rows.Count - 1 To 0 Step -1
                            For itemCnt As Integer = 0 To strSortAry.Length - 1
                                ' The filter is built as column = 'value' joined by " and ", e.g.
                                ' keys "A,B" give "A = 'x' and B = 'y'", and it is reset after
                                ' each row.
                                AccFilter += strSortAry(itemCnt) + " = '" + .Rows(idx).Item(strSortAry(itemCnt))
                                If Not itemCnt = strSortAry.Length - 1 Then
                                    AccFilter += "' and "
                                Else
                                    AccFilter += "'"
                                End If
                            Next

                            dtRevAcc = dsAccDetail.Tables(DataTBName2).Select(AccFilter)
                            AccIdx = idx
                            ' With several matches, every match except the last goes into a new
                            ' copy of the order row and the last goes into the row itself. E.g.
                            ' matches a1 and a2 give a copy holding a1's values and the original
                            ' holding a2's.
                            For itemNo As Integer = 0 To dtRevAcc.Length - 1
                                If Not itemNo = dtRevAcc.Length - 1 Then
                                    .ImportRow(.Rows(idx))
                                    Array.Copy(.Rows(idx).ItemArray, .Rows(.Rows.Count - 1).ItemArray, .Rows(idx).ItemArray.Length)
                                    AccIdx = .Rows.Count - 1
                                End If

                                .Rows(AccIdx).Item(OrdQuantCol) = dtRevAcc(itemNo).Item(OrdQuantCol)
                                .Rows(AccIdx).Item(OrdAmntCol) = dtRevAcc(itemNo).Item(OrdAmntCol)
                                .Rows(AccIdx).Item(OrdSellAmntCol) = dtRevAcc(itemNo).Item(OrdSellAmntCol)
                                .Rows(AccIdx).Item(AccQuantCol) = dtRevAcc(itemNo).Item(AccQuantCol)
                                .Rows(AccIdx).Item(AccAmntCol) = dtRevAcc(itemNo).Item(AccAmntCol)
                                .Rows(AccIdx).Item(AccSellAmntCol) = dtRevAcc(itemNo).Item(AccSellAmntCol)
                                .Rows(AccIdx).Item(AccWeightCol) = dtRevAcc(itemNo).Item(AccWeightCol)
                                OccIdx = dsAccDetail.Tables(0).Rows.IndexOf(dtRevAcc(itemNo))
                                ' Each matched acceptance row is flagged so that the later "Flg is
                                ' null" pass does not import it a second time.
                                dsAccDetail.Tables(0).Rows(OccIdx).Item("Flg") = 1
                            Next

                            dtRevAcc = Nothing
                            AccFilter = String.Empty
                        Next

                        ' Acceptance rows with no order row are appended unchanged, so they still
                        ' appear in the details.
                        dtRevAcc = dsAccDetail.Tables(DataTBName2).Select("Flg is null")

                        For Each dtRow As DataRow In dtRevAcc
                            .ImportRow(dtRow)
                        Next
                    End If
                End If
            End With

            '品目接続の実施
            dtResult = dsTmp.Tables(DataTBName2)

            ' Clone gives an empty table with the merged columns, and the per-receiver columns are
            ' appended after them.
            dtDetailInfo = dtResult.Clone

            ' These four values are overwritten on each flattened row from the source row, as
            ' numbers, below.
            strColumnAry = String.Concat(AccQuantCol, ",", AccAmntCol, ",", AccSellAmntCol, ",", AccWeightCol).Split(Chr(44))

            Dim intRowCnt As Integer = 0

            ' Master receivers are numbered 1..n in list order, and strWhereHash maps each
            ' delivery code to its number for the lookup below.
            For cnt = 1 To HashDispReceiverList.Count
                dtDetailInfo.Columns.Add(New DataColumn(COL_REC_ACCPT_QUANT & cnt, GetType(Decimal)))
                dtDetailInfo.Columns.Add(New DataColumn(COL_REC_ACCPT_UNIT_QUANT & cnt, GetType(Decimal)))
                dtDetailInfo.Columns.Add(New DataColumn(COL_REC_ACCPT_WEIGHT & cnt, GetType(Decimal)))

                dtDetailInfo.Columns.Add(New DataColumn(COL_REC_SHIP_QUANT & cnt, GetType(Decimal)))
                dtDetailInfo.Columns.Add(New DataColumn(COL_REC_SHIP_UNIT_QUANT & cnt, GetType(Decimal)))
                dtDetailInfo.Columns.Add(New DataColumn(COL_REC_SHIP_WEIGHT & cnt, GetType(Decimal)))

                dtDetailInfo.Columns.Add(New DataColumn(COL_REC_CORRECT_REASON_CD & cnt, GetType(String)))

                strWhereHash.Add(HashDispReceiverList.getKey(cnt - 1), cnt)
            Next

            Dim strLineNo As String = String.Empty
            ' Source rows with the same line number must be adjacent to share one detail row; a
            ' repeated line number that is not adjacent starts another row.
            For Each dtRow As DataRow In dtResult.Rows

                Dim strLineNumber As String = GetStringItem(dtRow(scr.getExtraValue(ex_LINE_NO)))
                Dim strReceiverCD As String = GetStringItem(dtRow(scr.getExtraValue(ex_FINL_DELV_CD)))
                Dim iCount As Integer = 0

                ' A delivery code missing from the master list gets the next number and its own
                ' column set, and is appended to HashDispReceiverList with its name so headers and
                ' paging include it.
                If Not strWhereHash.Contains(strReceiverCD) Then
                    iCount = strWhereHash.Count + 1
                    Dim strKeyName As String = GetStringItem(dtRow(scr.getExtraValue(ex_FINL_DELV_NAME)))
                    HashDispReceiverList.Add(strReceiverCD, strKeyName)

                    strWhereHash.Add(strReceiverCD, iCount)
                    dtDetailInfo.Columns.Add(New DataColumn(COL_REC_ACCPT_QUANT & iCount, GetType(Decimal)))
                    dtDetailInfo.Columns.Add(New DataColumn(COL_REC_ACCPT_UNIT_QUANT & iCount, GetType(Decimal)))
                    dtDetailInfo.Columns.Add(New DataColumn(COL_REC_ACCPT_WEIGHT & iCount, GetType(Decimal)))

                    dtDetailInfo.Columns.Add(New DataColumn(COL_REC_SHIP_QUANT & iCount, GetType(Decimal)))
                    dtDetailInfo.Columns.Add(New DataColumn(COL_REC_SHIP_UNIT_QUANT & iCount, GetType(Decimal)))
                    dtDetailInfo.Columns.Add(New DataColumn(COL_REC_SHIP_WEIGHT & iCount, GetType(Decimal)))

                    '画面項目名連結への変更
                    dtDetailInfo.Columns.Add(New DataColumn(COL_REC_CORRECT_REASON_CD & iCount, GetType(String)))
                Else
                    iCount = GetIntegerItem(strWhereHash.Item(strReceiverCD))
                End If

                If Not strLineNo = strLineNumber Then
                    ' The source values fill the leading columns in order, because the clone kept
                    ' the column order and the REC_ columns come after them; the REC_ columns
                    ' start as DBNull.
                    dtDetailInfo.Rows.Add(dtRow.ItemArray)
                    intRowCnt += 1
                End If

                With dtDetailInfo.Rows(intRowCnt - 1)
                    .Item(COL_REC_ACCPT_QUANT & iCount) = dtRow(scr.getExtraValue(ex_DELV_ACCEPT_QUANT))
                    .Item(COL_REC_ACCPT_UNIT_QUANT & iCount) = dtRow(scr.getExtraValue(ex_DELV_ACCEPT_UNIT_QUANT))
                    .Item(COL_REC_ACCPT_WEIGHT & iCount) = dtRow(scr.getExtraValue(ex_DELV_ACCEPT_WEIGHT))

                    .Item(COL_REC_SHIP_QUANT & iCount) = dtRow(scr.getExtraValue(ex_DELV_SHIP_QUANT))
                    .Item(COL_REC_SHIP_UNIT_QUANT & iCount) = dtRow(scr.getExtraValue(ex_DELV_SHIP_UNIT_QUANT))
                    .Item(COL_REC_SHIP_WEIGHT & iCount) = dtRow(scr.getExtraValue(ex_DELV_SHIP_WEIGHT))

                    .Item(COL_REC_CORRECT_REASON_CD & iCount) = dtRow(scr.getExtraValue(ex_CORRECT_REASON_CD))

                    strLineNo = strLineNumber
                    ' Null or non-numeric values become 0, and the last source row of a line group
                    ' sets the final values.
                    For ColumnIdx As Integer = 0 To strColumnAry.Length - 1
                        .Item(strColumnAry(ColumnIdx)) = GetDecimalItem(dtRow(strColumnAry(ColumnIdx)))
                    Next

                End With
            Next
        Catch ex As Exception
            Throw New Exception("画面の作成に失敗しました(Detailデータ取得失敗)[" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' DBEngine獲得処理
    ''' </summary>
    ''' <param name="parSQLID">SQLID</param>
    ''' <param name="parDBEname">DBEngine名称</param>
    ''' <param name="parDBEngine">DBEngine</param>
    ''' <param name="strFlg">KeyNo状態</param>
    ''' <remarks></remarks>
    Private Sub setDBEngine(ByRef parSQLID As String, ByRef parDBEname As String, ByRef parDBEngine As clsBaseEngine, ByVal strFlg As String)
        ' Reads the SQL ID and engine name settings with the flag appended, e.g. flag 1 reads
        ' "SQLID1" and "DBEname1", and fetches the named engine from the shared engine controller.
        ' All three results go back through the ByRef parameters.
        Try
            parSQLID = scr.getExtraValue(ex_SQLID & strFlg)
            parDBEname = scr.getExtraValue(ex_DBEname & strFlg)

            ' Either setting missing stops the load with a definition error before any engine is
            ' requested.
            If parSQLID = String.Empty Or parDBEname = String.Empty Then
                Throw New Exception("画面制御システムエラー[DBデータ取得][SQLID定義エラー]")
            End If

            parDBEngine = Info.DBECTL.getEngine(parDBEname)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 納品先ヘッダー作成処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MakeReceiverHeader()
        ' Fills the six receiver header cells for the current receiver page on a clone of the
        ' current template, then applies the clone to the grid.
        Try
            Dim cnt2 As Integer
            Dim HeaderTemplate As Template = GcMultiRow1.Template.Clone
            Dim cnt As Integer
            Dim StrHeaderTxt As String

            For cnt = 0 To 5
                ' Slot n shows receiver RecPage × 6 + n, 0-based in the list, e.g. slot 2 on
                ' RecPage 1 shows list entry 8. Slot 0 uses "HeaderCell13" and slots 1 to 5 use
                ' "HeaderReceiverCell1" to "HeaderReceiverCell5".
                cnt2 = RecPage * 6 + cnt
                If HashDispReceiverList.Count > cnt2 Then
                    StrHeaderTxt = HashDispReceiverList.getKey(cnt2) & ControlChars.CrLf & HashDispReceiverList.getItem(cnt2)
                    ' The header text is code and name on two lines. Slots beyond the receiver
                    ' count are blanked and disabled.
                    HeaderTemplate.ColumnHeaders(0).Cells(IIf(cnt = 0, "HeaderCell13", "HeaderReceiverCell" & cnt)).Value = StrHeaderTxt
                    HeaderTemplate.ColumnHeaders(0).Cells(IIf(cnt = 0, "HeaderCell13", ("HeaderReceiverCell" & cnt))).Style.Font = New Font("ＭＳ ゴシック", 9)
                    HeaderTemplate.ColumnHeaders(0).Cells(IIf(cnt = 0, "HeaderCell13", ("HeaderReceiverCell" & cnt))).Enabled = True
                Else
                    HeaderTemplate.ColumnHeaders(0).Cells(IIf(cnt = 0, "HeaderCell13", ("HeaderReceiverCell" & cnt))).Value = String.Empty
                    HeaderTemplate.ColumnHeaders(0).Cells(IIf(cnt = 0, "HeaderCell13", ("HeaderReceiverCell" & cnt))).Enabled = False
                End If
            Next
            GcMultiRow1.Template = HeaderTemplate
        Catch ex As Exception
            Throw New Exception("納品先ヘッダー作成失敗" & ControlChars.CrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 納品先に対するリスト作成処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetReceiverList()
        ' Copies the current page's receiver values from the sorted detail rows into Table1 of
        ' DataSet1. For each receiver it writes the shipped value, the accepted value and the
        ' correction reason text into three consecutive columns.
        Try

            Dim strColAccQT As String = String.Empty
            Dim strColAccUQT As String = String.Empty
            Dim strCorCode As String = String.Empty
            ' Input type 0 shows quantities, 1 unit quantities and 2 weights; the correction
            ' reason column is the same for all three.
            Select Case CInt(InputViewID)
                Case 0
                    strColAccQT = COL_REC_SHIP_QUANT
                    strColAccUQT = COL_REC_ACCPT_QUANT
                    strCorCode = COL_REC_CORRECT_REASON_CD
                Case 1
                    strColAccQT = COL_REC_SHIP_UNIT_QUANT
                    strColAccUQT = COL_REC_ACCPT_UNIT_QUANT
                    strCorCode = COL_REC_CORRECT_REASON_CD
                Case 2
                    strColAccQT = COL_REC_SHIP_WEIGHT
                    strColAccUQT = COL_REC_ACCPT_WEIGHT
                    strCorCode = COL_REC_CORRECT_REASON_CD
            End Select

            Dim intRowCount As Integer = 0
            ' Detail row n is written to Table1 row n, so Table1 must already hold one row per
            ' detail row, as bound by setDetailShow.
            For Each dtRow As DataRow In DetailsDataDataRowAry
                Dim intCellCount As Integer = 13
                For cntReceiver As Integer = 1 To 6
                    ' Slot s shows receiver RecPage × 6 + s in Column(13 + 3(s − 1)) onward; e.g.
                    ' slot 3 on RecPage 1 puts receiver 9 into Column19 to Column21.
                    Dim intColNo As Integer = (RecPage * 6) + cntReceiver
                    If HashDispReceiverList.Count >= intColNo Then
                        With DataSet1.Tables("Table1").Rows(intRowCount)
                            .Item("Column" & intCellCount) = GetDecimalItem(dtRow(strColAccQT & intColNo))
                            .Item("Column" & (intCellCount + 1)) = GetDecimalItem(dtRow(strColAccUQT & intColNo))
                            ' The stored reason code is turned into display text through the
                            ' CORRECT_REASON code list, with a null code passed as an empty
                            ' string.
                            .Item("Column" & (intCellCount + 2)) = scr.getCodeListData(CRR_CODE_LIST, GetStringItem(dtRow(strCorCode & intColNo)), 11, True)
                        End With
                    Else
                        With DataSet1.Tables("Table1").Rows(intRowCount)
                            .Item("Column" & intCellCount) = DBNull.Value
                            .Item("Column" & (intCellCount + 1)) = DBNull.Value
                            .Item("Column" & (intCellCount + 2)) = DBNull.Value
                        End With

                        GcMultiRow1.Rows(intRowCount).Cells("Txt_Cell" & intCellCount).Enabled = False
                        GcMultiRow1.Rows(intRowCount).Cells("Txt_Cell" & (intCellCount + 1)).Enabled = False
                        GcMultiRow1.Rows(intRowCount).Cells("Txt_Cell" & (intCellCount + 2)).Enabled = False
                    End If
                    intCellCount += 3
                Next
                intRowCount += 1
            Next
        Catch ex As Exception
            Throw New Exception("納品先リスト作成失敗" & ControlChars.CrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 納品先マスタ取得処理
    ''' </summary>
    ''' <returns>結果コード</returns>
    ''' <remarks></remarks>
    Private Function getReceiverMasterData() As Integer
        ' Loads every receiver master row into HashReceiverList as delivery code to name. It
        ' returns 0 when no row is found and 1 otherwise.
        Try
            Dim WhereHash As New IT2EXHashTable
            Dim getRec_Master() As DataRow = Nothing

            scr.setSingleDBData("getRec_Master", WhereHash)
            scr.getSingleDBDataRowAry(getRec_Master, "getRec_Master", WhereHash)

            ' With no rows the list and ReceiverCnt are left as they were.
            If getRec_Master.Length = 0 Then
                Return 0
            Else
                For cnt As Integer = 0 To getRec_Master.Length - 1
                    ' Code and name columns come from the DELV_CD and DELV_NAME settings, with
                    ' null values stored as empty strings.
                    HashReceiverList.Add(GetStringItem(getRec_Master(cnt).Item(scr.getExtraValue(ex_DELV_CD))), _
                                        GetStringItem(getRec_Master(cnt).Item(scr.getExtraValue(ex_DELV_NAME))))
                Next
                getRec_Master = Nothing
                ReceiverCnt = HashReceiverList.Count

                Return 1
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' 明細データ表示処理
    ''' </summary>
    ''' <param name="dataRowNo">Table(0)の行数</param>
    ''' <remarks></remarks>
    Public Overrides Sub setDetailShow(ByVal dataRowNo As Integer)
        ' Binds the sorted detail rows to Table1 using the layout for viewID; the row number
        ' argument is not read here.
        Try
            scr.setGirdDataBind(DataTBName2, DataSet1.Tables("Table1"), DetailsDataDataRowAry, viewID.ToString)

            ' 明細情報が１件も無いときメッセージ表示
            If Not DetailsDataDataRowAry.Length > 0 Then
                MsgBox("予期せぬエラーが発生しました。該当する明細情報が存在しません", MsgBoxStyle.Exclamation, Me.Text)
            End If

        Catch ex As Exception
            Throw New Exception("画面の作成に失敗しました(Detailデータ表示失敗)[" & ex.Message & "]")
        End Try
    End Sub

    ''' <summary>
    ''' 明細表示切替１処理
    ''' </summary>
    ''' <param name="sender">ボタン</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub btnSwitch1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSwitch1.Click
        ' Steps through the layouts of the current input type and wraps at MaxPage. E.g. with base
        ' 3 and MaxPage 3, viewID goes 3, 4, 5 and back to 3.
        Try
            If Me.page = Me.MaxPage Then
                Me.page = 1
                Me.viewID = Integer.Parse(HashInputTypeList.Item(Me.InputViewID)) + Me.page - 1
            Else
                Me.page += 1
                Me.viewID += 1
            End If
            CType(sender, Button).Text = String.Format(BTN_SWITCH_TITLE1, page, MaxPage)
            ViewSwitch()
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(明細画面切替)" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' 明細表示切替２処理
    ''' </summary>
    ''' <param name="sender">ボタン</param>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Private Sub btnSwitch2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSwitch2.Click
        ' Cycles through the input types and keeps the same page, so viewID becomes the new type's
        ' base plus page − 1. E.g. base 6 on page 2 gives viewID 7.
        Try
            If Me.InputViewID = (HashInputTypeList.Count - 1) Then
                Me.InputViewID = 0
            Else
                Me.InputViewID += 1
            End If
            Me.viewID = Integer.Parse(HashInputTypeList.Item(Me.InputViewID)) + Me.page - 1

            CType(sender, Button).Text = String.Format(BTN_SWITCH_TITLE2, InputViewID + 1, HashInputTypeList.Count)
            ViewSwitch()
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(明細画面切替)" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' 明細表示切替処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ViewSwitch()
        ' Rebuilds the grid for a new viewID without querying again: it reuses
        ' DetailsDataDataRowAry, ds1 and the receiver list from the last load.
        Try
            DataSet1.Dispose()
            DataSet1 = Nothing
            GcMultiRow1.DataSource = Nothing
            ' The grid is detached before the old DataSet is dropped, then bound to an empty table
            ' of the original shape so the new layout starts without rows.
            DataSet1 = ds.Clone
            GcMultiRow1.DataSource = DataSet1.Tables(0)

            ' The layout starts from MyDefaultTemplate, and MakeReceiverHeader below replaces it
            ' with an edited clone.
            scr.setMultiRow(GcMultiRow1, MyDefaultTemplate, DataSet1.Tables(0), DataTBName2, viewID.ToString)
            Call setDetailShow(0)

            '以下はSetDisplayShowの一部
            '納品先ヘッダー作成処理
            MakeReceiverHeader()
            '納品先に対するリスト作成処理
            SetReceiverList()

            '数値部背景処理
            setMRDataGridStyle()

            '差異データ表示スタイル設定処理
            setDispStyleDiffData()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' 納品先前ページ表示処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub ClickpicBefore()
        ' Moves one receiver page back and redraws the headers, values, borders and colours for
        ' the new RecPage; the shown page number is updated before RecPage.
        Try
            txtPageNow.ValueText -= 1

            If txtPageNow.ValueText <= 1 Then
                Me.picBefore.Visible = False
                Me.picNext.Visible = True
            Else
                Me.picNext.Visible = True
                Me.picBefore.Visible = True
            End If

            ' KEY_PageDown_Press calls this only when RecPage is at least 1, which keeps RecPage
            ' from going below 0 on that path.
            Me.RecPage -= 1

            '納品先ヘッダー作成処理
            Call MakeReceiverHeader()
            '納品先に対するリスト作成処理
            SetReceiverList()

            '数値部背景処理
            setMRDataGridStyle()

            '差異データ表示スタイル設定処理
            setDispStyleDiffData()

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' 納品先次ページ表示処理
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub ClickpicNext()
        ' Moves one receiver page forward and redraws in the same order as ClickpicBefore; the
        ' arrows are updated from the shown page numbers.
        Try
            txtPageNow.ValueText += 1

            If txtPageNow.ValueText >= txtPageMax.ValueText Then
                Me.picNext.Visible = False
                Me.picBefore.Visible = True
            Else
                Me.picNext.Visible = True
                Me.picBefore.Visible = True
            End If

            Me.RecPage += 1

            '納品先ヘッダー作成処理
            Call MakeReceiverHeader()
            '納品先に対するリスト作成処理
            SetReceiverList()

            '数値部背景処理
            setMRDataGridStyle()

            '差異データ表示スタイル設定処理
            setDispStyleDiffData()
        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' XMLファイル取得(明細表示切替)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetDetailSwitchXML()
        ' Makes sure the switch XML holds entries "0" (viewID) and "1" (input type index) for this
        ' user and screen, writing "0" for any missing entry. It then reads both back and derives
        ' page.
        Try
            Dim GnRows() As DataRow = Nothing
            If GnXml.initWriteXml() Then
                '指定項目が登録されていない場合新規登録
                GnXml.getDataRowAry(GnRows, Info.USER_CODE, DISPLAY_ID, "0")
                If GnRows.Length = 0 Then
                    GnXml.setEditValue(Info.USER_CODE, DISPLAY_ID, "0", "0")
                    GnXml.xmlFileMake()
                End If
                GnRows = Nothing

                GnXml.getDataRowAry(GnRows, Info.USER_CODE, DISPLAY_ID, "1")
                If GnRows.Length = 0 Then
                    GnXml.setEditValue(Info.USER_CODE, DISPLAY_ID, "1", "0")
                    GnXml.xmlFileMake()
                End If
                GnRows = Nothing
            End If

            ' A stored value that is null or not an integer reads as 0.
            Me.viewID = GetIntegerItem(GnXml.getValue(Info.USER_CODE, DISPLAY_ID, "0"))
            ' With one input type or none, the stored input index is ignored and InputViewID keeps
            ' its current value.
            If Me.HashInputTypeList.Count > 1 Then Me.InputViewID = GetIntegerItem(GnXml.getValue(Info.USER_CODE, DISPLAY_ID, "1"))

            ' The stored input type must be one of those available, and the stored viewID must lie
            ' between the base of that input type and base + (MaxPage − 1). Otherwise view, input
            ' type and page fall back to their first values.
            If Me.InputViewID < 0 OrElse Me.InputViewID > Me.HashInputTypeList.Count - 1 Then

                Me.InputViewID = 0
                Me.viewID = Integer.Parse(Me.HashInputTypeList.Item(Me.InputViewID))
                Me.page = 1
            ElseIf Me.viewID < Integer.Parse(Me.HashInputTypeList.Item(Me.InputViewID)) OrElse _
                Me.viewID > Integer.Parse(Me.HashInputTypeList.Item(Me.InputViewID)) + (Me.MaxPage - 1) Then
                Me.InputViewID = 0
                Me.viewID = Integer.Parse(Me.HashInputTypeList.Item(Me.InputViewID))
                Me.page = 1
            Else
                ' With both values in range, page is viewID minus three times the input type's add
                ' info (its 0–2 index from getInputTypeData) plus one; e.g. add info 1 and viewID
                ' 4 give page 2.
                Me.page = Me.viewID - ((Integer.Parse(HashInputTypeList.getAddInfo(InputViewID)) * 3)) + 1
            End If

        Catch ex As Exception
            Throw New Exception("XMLファイル作成失敗" & ControlChars.CrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' DBから表示数を取得する処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub getInputTypeData()
        ' Collects the usable input types in order 0 to 2. Each one is stored under a running key
        ' with its base viewID as the item and its original index as add info.
        Try
            Dim hashCnt As Integer = 0
            Dim dui As New IT2EXHashTable

            For cnt As Integer = 0 To 2
                Dim intHidPrint As Integer = 0
                ' E.g. with types 0 and 2 usable, keys 0 and 1 hold those types, so InputViewID
                ' counts usable types, not original indexes.
                If scr.getGridInputUse(Me.DataTBName2, cnt, intHidPrint) Then
                    Me.HashInputTypeList.Add(hashCnt, intHidPrint, cnt.ToString)
                    hashCnt += 1
                End If
            Next

            If dui.Count = 3 Then
                showBtnTitleAry.Clear()
                showBtnTitleAry.Add(dui.Item(1))
                showBtnTitleAry.Add(dui.Item(2))
                showBtnTitleAry.Add(dui.Item(0))
            ElseIf dui.Count = 2 Then
                showBtnTitleAry.Reverse()
            ElseIf dui.Count = 1 Then
                Me.InputViewID = 0
            End If
        Catch ex As Exception
            Throw New Exception("入力形式取得失敗" & ControlChars.CrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 画面（フォーム）を閉じる
    ''' </summary>
    ''' <param name="e">EventArgs</param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnClosed(ByVal e As EventArgs)
        ' Saves the current viewID and input type index so GetDetailSwitchXML restores them when
        ' the screen opens again. A failure only shows a message.
        Try
            GnXml.setEditValue(Info.USER_CODE, DISPLAY_ID, "0", viewID.ToString)
            GnXml.setEditValue(Info.USER_CODE, DISPLAY_ID, "1", InputViewID.ToString)
            GnXml.xmlFileMake()
        Catch ex As Exception
            MsgBox("画面設定の保存に失敗しました", MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

#Region "関数定義"

    ''' <summary>
    ''' DBNull becomes an empty string. Nothing also ends as an empty string, because ToString
    ''' throws and the exception is caught.
    ''' </summary>
    Private Function GetStringItem(ByVal obj As Object) As String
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

    ''' <summary>
    ''' DBNull and any value that does not parse become 0; the value is parsed through its string
    ''' form, e.g. "12.5" gives 12.5 and "abc" gives 0.
    ''' </summary>
    Private Function GetDecimalItem(ByVal obj As Object) As Decimal
        Try
            Dim rt As Decimal = 0
            If IsDBNull(obj) Then
                Return 0
            ElseIf Decimal.TryParse(obj, rt) Then
                Return rt
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same rules as GetDecimalItem for integers; e.g. "3.0" does not parse as an integer and gives
    ''' 0.
    ''' </summary>
    Private Function GetIntegerItem(ByVal obj As Object) As Integer
        Try
            Dim rt As Integer = 0
            If IsDBNull(obj) Then
                Return 0
            ElseIf Integer.TryParse(obj, rt) Then
                Return rt
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

#End Region

#Region " 図形・イベント処理 "

    ''' <summary>
    ''' Page Down moves back one receiver page, and only when RecPage is at least 1.
    ''' </summary>
    Public Overrides Sub KEY_PageDown_Press()
        Try
            If Me.RecPage >= 1 Then
                ClickpicBefore()
            End If

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Page Up moves forward one receiver page, and only while RecPage is below the last page,
    ''' RecPageMax − 1.
    ''' </summary>
    Public Overrides Sub KEY_PageUp_Press()
        Try
            If Me.RecPage < Me.RecPageMax - 1 Then
                ClickpicNext()
            End If

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" & ControlChars.CrLf & ex.Message & ControlChars.CrLf & ex.StackTrace, _
                    MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End Try
    End Sub

#End Region

End Class
