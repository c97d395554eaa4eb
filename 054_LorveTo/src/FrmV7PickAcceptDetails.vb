' Shows one order/acceptance pair as a detail grid that compares shipped and accepted figures for
' each delivery destination and colors mismatches red. Loading runs MakeInitDisplay, which sets up
' the screen controller, the two detail query engines, the available input types and the saved
' view choice, and then calls setDisplayShow. setDisplayShow loads the header totals
' (getListData), builds one row per line number with numbered per-receiver columns (getDetailData
' and MakeDataTable), binds the grid, and then draws the receiver headers, receiver cells, borders
' and difference colors. Receivers are shown six at a time, and RecPage picks the block. Paging,
' the two switch buttons and the page keys only rebuild the view from data already loaded. viewID
' and InputViewID are read from a per-user XML file at load and written back on close.
Imports IT2ShareInfo
Imports ZenmeRa
Imports GarleDex
Imports WeldeVio
Imports GrapeCity.Win.MultiRow

Public Class FrmV7PickAcceptDetails
    Inherits frmBaseDetailsMR
    ''' <summary>
    ''' Grid template as it is before any receiver header text is written; ViewSwitch lays the grid
    ''' out again from it, while MakeReceiverHeader only ever works on clones of the live template.
    ''' </summary>
    Private MyDefaultTemplate As Template = Nothing
    Private GnXml As clsGeneralXml = Nothing
    ''' <summary>
    ''' Grid layout number passed to scr for binding and layout. It equals the current input type's
    ''' base value plus page - 1, and its group (0/3/6, 1/4/7, 2/5/8) decides which row totals
    ''' setDispStyleDiffData compares.
    ''' </summary>
    Private viewID As Integer = 0
    ''' <summary>
    ''' Index into HashInputTypeList. It also picks quantity (0), unit quantity (1) or weight (2)
    ''' for the per-receiver cells in SetReceiverList and setDispStyleDiffData.
    ''' </summary>
    Private InputViewID As Integer = 0
    ''' <summary>
    ''' Zero-based block of six receivers currently shown, so 1-based receiver n appears on block (n
    ''' - 1) \ 6, e.g. receiver 9 on block 1.
    ''' </summary>
    Private RecPage As Integer = 0
    ''' <summary>
    ''' Number of six-receiver blocks, set in getDetailData from the display receiver count.
    ''' </summary>
    Private RecPageMax As Integer = 0
    Private ReceiverCnt As Integer = 0
    ''' <summary>
    ''' All rows of dtDetailInfo in the configured sort order; element k fills grid row k.
    ''' </summary>
    Private DetailsDataDataRowAry() As DataRow
    ''' <summary>
    ''' After MakeInitDisplay, this holds an empty copy of DataSet1's schema, which ViewSwitch
    ''' clones to get a fresh bound table. The local ds in getListData shadows this field and leaves
    ''' it untouched.
    ''' </summary>
    Private ds As New DataSet
    ''' <summary>
    ''' Header record used for the six total boxes; setDispStyleDiffData reads its row 0.
    ''' </summary>
    Private ds1 As DataSet = New DataSet()
    ''' <summary>
    ''' One row per line number, widened with seven numbered columns for each displayed receiver.
    ''' </summary>
    Private dtDetailInfo As DataTable = Nothing
    ''' <summary>
    ''' Receiver master as code → name, filled once by getReceiverMasterData.
    ''' </summary>
    Private HashReceiverList As New IT2EXHashTable
    ''' <summary>
    ''' Receivers actually displayed: a copy of the master plus any delivery codes found only in the
    ''' detail rows, kept in column-number order.
    ''' </summary>
    Private HashDispReceiverList As New IT2EXHashTable
    ''' <summary>
    ''' Only the part before the first ":" is used, as a flag that decides which query's data leads.
    ''' </summary>
    Private DiffType As String = String.Empty
    ''' <summary>
    ''' SQL IDs, engine names and engines for the first and second detail queries, filled by
    ''' setDBEngine during load and used by MakeDataTable.
    ''' </summary>
    Private strSQLID1 As String = String.Empty
    Private strSQLID2 As String = String.Empty
    Private strDBEname1 As String = String.Empty
    Private strDBEname2 As String = String.Empty
    Private tmpDBEngine1 As ZenmeRa.clsBaseEngine = Nothing
    Private tmpDBEngine2 As ZenmeRa.clsBaseEngine = Nothing
    Private SQLEdit As New ZenmeRa.clsSQLEdit
    Private showBtnTitleAry As New ArrayList
    ''' <summary>
    ''' Key is a consecutive index, value is that input type's base viewID, and the add info is the
    ''' input type number (0–2).
    ''' </summary>
    Private HashInputTypeList As New IT2EXHashTable

    ''' <summary>
    ''' Keeps the diff type for the flag checks; KeyNo goes to the base form and is split later in
    ''' getListData.
    ''' </summary>
    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo, _
                   ByVal strKeyNo As String, _
                   ByVal strDiffType As String)
        MyBase.New(paraInfo, strKeyNo)
        InitializeComponent()
        Me.DISPLAY_ID = "DISP_FrmV7PickAcceptDetails"
        Me.DISPLAY_NAME = "PickAcceptDetails"
        DiffType = strDiffType
    End Sub
#Region "Load"
    ''' <summary>
    ''' On any failure while building, shows the message with its stack trace and disposes the form.
    ''' </summary>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Try
            MakeInitDisplay()
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
            Me.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. The engines must be set before setDisplayShow runs the detail queries.
    ''' getInputTypeData and MaxPage must come before GetDetailSwitchXML, which indexes and
    ''' range-checks against them. The receiver master must be loaded before getDetailData copies
    ''' it.
    ''' </summary>
    Public Overrides Sub MakeInitDisplay()
        Try
            'マルチヘッダー作成
            Dim mrTemplate As Template = New mrTmpl_PickDetail
            GcMultiRow1.Template = mrTemplate

            ' Clone copies only the schema, so ds starts as an empty table set matching DataSet1.
            ds = DataSet1.Clone
            Dim scrXml As New clsScreenXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID + ".xml"))

            '２．メニュー情報を取得して初期表示する。
            scrXml.readXML()
            '３．画面スクリプト制御オブジェクトを生成する。
            scr = New clsScreenCtl(Info.DBECTL, Info.CHAIN_CODE, Info.USER_CODE)
            '４．初期化(RECが行なう内容の初期化)を行なう。
            scr.initScreen(System.IO.Path.Combine(Info.DIR_CHAIN_XML, DISPLAY_ID + ".xml"))
            'タイトル設定
            Me.Text = scr.getMyTitle
            scr.setGroupBoxAllObjectProperty(grpWhere, False)
            scr.setGroupBoxAllObjectProperty(grpList, False)
            scr.setGroupBoxAllObjectProperty(grpDetails, True)
            scr.setSimpleObjectProperty(cboKeyNo)
            scr.setSimpleObjectProperty(lblKeyNo)
            setComboWhereGroup()
            setListObject2Collection()

            ' The numbers 1 and 2 become the suffix of the extra-value keys that name each query's
            ' SQL ID and engine.
            setDBEngine(strSQLID1, strDBEname1, tmpDBEngine1, 1)
            setDBEngine(strSQLID2, strDBEname2, tmpDBEngine2, 2)

            setToolButton()

            ' Number of layouts per input type; it bounds the saved viewID and is where btnSwitch1
            ' wraps back to page 1.
            MaxPage = scr.getGridMaxPage(DataTBName2)

            'グリッド振分データを取得
            getInputTypeData()

            'XMLから表示データ取得
            GnXml = New clsGeneralXml(System.IO.Path.Combine(Info.DIR_CHAIN_XML, "GN_DETAIL_SWITCH.xml"))
            GetDetailSwitchXML()

            ' The switch buttons are hidden when there is nothing to cycle through.
            If Me.MaxPage <= 1 Then
                btnSwitch1.Visible = False
            End If

            If HashInputTypeList.Count <= 1 Then
                btnSwitch2.Visible = False
            End If

            '納品先マスタ検索
            If getReceiverMasterData() = -1 Then
                MsgBox("納品先マスタ取得に失敗しました", MsgBoxStyle.Exclamation, Me.Text)
            End If

            'グリッド作成
            MyDefaultTemplate = GcMultiRow1.Template
            scr.setMultiRow(GcMultiRow1, MyDefaultTemplate, DataSet1.Tables(0), DataTBName2, viewID.ToString)

            setDisplayShow()

            ' The screen shows one fixed key, so record navigation and record buttons are switched
            ' off and the key is shown through txtKeyNo instead of the combo.
            Me.setBackNextButtonVisible(False)

            Me.setCboWhereVisible(False)
            Me.cboKeyNo.Visible = False
            Me.txtKeyNo.Text = Me.cboKeyNo.Text
            Me.txtKeyNo.BackColor = Color.White
            Me.setRecButtonEnabled(False)
            Me.setRecButtonVisible(False)
            Info.setProcHistory(Me.Text, "画面開始", 0)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "showDisplay"
    ''' <summary>
    ''' Besides the controls found inside grpList, registers the key combo and the six total boxes
    ''' that setDispStyleDiffData later colors.
    ''' </summary>
    Public Overrides Sub setListObject2Collection()
        Try
            '1.1.リストグループ内のオブジェクトをコレクションに設定
            scr.setCollectionInGroupBox(ListObjCollection, Me.grpList)
            '1.1.2.コレクションに存在しないリストオブジェクトを追加する(非表示にする)
            ListObjCollection.Add(cboKeyNo, cboKeyNo.Name)
            ListObjCollection.Add(txtTotal1, txtTotal1.Name)
            ListObjCollection.Add(txtTotal2, txtTotal2.Name)
            ListObjCollection.Add(txtTotal3, txtTotal3.Name)
            ListObjCollection.Add(txtTotal4, txtTotal4.Name)
            ListObjCollection.Add(txtTotal5, txtTotal5.Name)
            ListObjCollection.Add(txtTotal6, txtTotal6.Name)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' SetReceiverList writes into rows bound by setDetailShow, and MakeReceiverHeader needs
    ''' HashDispReceiverList as completed by getDetailData. Coloring runs last because it only
    ''' changes the styles of the finished rows.
    ''' </summary>
    Public Overrides Sub setDisplayShow()
        Try
            'コンボボックス表示データ設定
            getListData()
            setListShow()

            getDetailData()
            setDetailShow(0)
            MakeReceiverHeader()  'ヘッダー作成
            SetReceiverList() '出荷数・検収数を設定
            setMRDataGridStyle()
            setDispStyleDiffData() '差異のある個所を色付け(色付けのみなのでTemplateをコピーしない)
            SetDetailListBtn(True)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#Region "グリッドスタイル設定"
    ''' <summary>
    ''' Gives each grid row that has a Table1 row a double blue top and bottom border. All rows
    ''' share one Border instance, and the grid must have at least as many rows as Table1.
    ''' </summary>
    Private Sub setMRDataGridStyle()
        Try
            Dim rc As Integer = 0

            Dim bs As New Border
            bs.Top = New Line(LineStyle.Double, Color.Blue)
            bs.Bottom = New Line(LineStyle.Double, Color.Blue)
            For Each dr As DataRow In DataSet1.Tables("Table1").Rows
                GcMultiRow1.Rows(rc).Border = bs
                rc = rc + 1
            Next
            Me.grpList.Enabled = True
            Me.grpDetails.Enabled = True
            Me.toolbtnB.Enabled = True
        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region

#End Region


#Region "グリッド表示"
    ''' <summary>
    ''' Splits KeyNo like "X:100_Y:200" into ordKey "100" and acptKey "200". A key without "_" or
    ''' without ":" in either part throws, and the error is wrapped below.
    ''' </summary>
    Public Overrides Sub getListData()
        Try

            Dim ds As New DataSet
            Dim ds2 As New DataSet
            Dim shipQuantTotalCol As String = String.Empty
            Dim shipAmountOriginalPriceTotalCol As String = String.Empty
            Dim shipAmountSellPriceTotalCol As String = String.Empty
            Dim indexCol As String = String.Empty
            'キー切断
            Dim ordKey As String = KeyNo.Split("_")(0).Split(":")(1)
            Dim acptKey As String = KeyNo.Split("_")(1).Split(":")(1)
            '固定欄の条件を設定（パラメーター)
            Dim WhereHash As New IT2EXHashTable
            ' e.g. DiffType "9:..." gives flg "9".
            Dim flg As String = DiffType.Split(":")(0)

            ' Looks up the order by INDEX1 = ordKey into the local ds, then the acceptance record
            ' by INDEX2 = acptKey into ds2. WhereHash is cleared between the two so the second
            ' lookup carries no condition from the first.
            scr.setDBWhereHash(scr.getExtraValue("INDEX1"), 0, ordKey, WhereHash, "")
            scr.setSingleDBData("ORD", WhereHash)
            scr.getSingleDBDataSet(ds, "ORD")
            WhereHash.Clear()
            scr.setDBWhereHash(scr.getExtraValue("INDEX2"), 0, acptKey, WhereHash, "")
            scr.setSingleDBData("ACCPT", WhereHash)
            scr.getSingleDBDataSet(ds2, "ACCPT")

            ' Flags 0, 2 and 9 base the header on the acceptance record and use the ship-total
            ' column names. Flag 1 bases it on the order record and uses the plain total names.
            If flg = "0" OrElse flg = "2" OrElse flg = "9" Then
                ds1 = ds2.Copy
                shipQuantTotalCol = scr.getExtraValue(ex_SHIP_QUANT_TOTAL)
                shipAmountOriginalPriceTotalCol = scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL)
                shipAmountSellPriceTotalCol = scr.getExtraValue(ex_SHIP_AMOUNT_SELL_PRICE_TOTAL)
                indexCol = scr.getExtraValue("INDEX1")
            ElseIf flg = "1" Then

                ds1 = ds.Copy
                shipQuantTotalCol = scr.getExtraValue(ex_QUANT_TOTAL)
                shipAmountOriginalPriceTotalCol = scr.getExtraValue(ex_AMOUNT_ORIGNL_PRICE_TOTAL)
                shipAmountSellPriceTotalCol = scr.getExtraValue(ex_AMOUNT_SELL_PRICE_TOTAL)
                indexCol = scr.getExtraValue("INDEX2")
            End If
            ' When the base record exists, its table is renamed and four Decimal columns are
            ' added; each name must be new, since DataColumnCollection.Add rejects a duplicate.
            If ds1.Tables(0).Rows.Count > 0 Then
                ds1.Tables(0).TableName = DataTBName1
                ds1.Tables(DataTBName1).Columns.Add(New DataColumn(shipQuantTotalCol, GetType(System.Decimal)))
                ds1.Tables(DataTBName1).Columns.Add(New DataColumn(shipAmountOriginalPriceTotalCol, GetType(System.Decimal)))
                ds1.Tables(DataTBName1).Columns.Add(New DataColumn(shipAmountSellPriceTotalCol, GetType(System.Decimal)))
                ds1.Tables(DataTBName1).Columns.Add(New DataColumn(indexCol, GetType(System.Decimal)))
                ' Only flags 0 and 9 fill the added columns from the order record's first row. For
                ' flags 1 and 2 they stay DBNull, and setDispStyleDiffData colors a total pair red
                ' whenever either side is DBNull.
                If flg = "0" Or flg = "9" Then 'コピーの場合追加等取得する
                    ds1.Tables(DataTBName1).Rows(0)(shipQuantTotalCol) = ds.Tables(0).Rows(0)(shipQuantTotalCol)
                    ds1.Tables(DataTBName1).Rows(0)(shipAmountOriginalPriceTotalCol) = ds.Tables(0).Rows(0)(shipAmountOriginalPriceTotalCol)
                    ds1.Tables(DataTBName1).Rows(0)(shipAmountSellPriceTotalCol) = ds.Tables(0).Rows(0)(shipAmountSellPriceTotalCol)
                    ds1.Tables(DataTBName1).Rows(0)(indexCol) = ds.Tables(0).Rows(0)(indexCol)
                End If
            End If
            scr.setGroupDBDataSet(ds1, DataTBName1)

        Catch ex As Exception
            Throw New Exception("画面制御システムエラー[DBデータ取得][" + ex.Message + "]")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the display receiver list, the pivoted detail table, the block count and the sorted
    ''' row array, in that order.
    ''' </summary>
    Public Overrides Sub getDetailData()
        Try

            Dim HashDataTableKey As New IT2EXHashTable
            HashDispReceiverList = New IT2EXHashTable

            ' Works on a copy so that receivers appended by MakeDataTable never reach the master
            ' list, and each rebuild starts from the master again.
            For i As Integer = 0 To HashReceiverList.Count - 1
                HashDispReceiverList.Add(HashReceiverList.getKey(i), HashReceiverList.getItem(i))
            Next

            ' Passes an empty hash, which MakeDataTable fills with its own bound conditions.
            MakeDataTable(HashDataTableKey)

            ReceiverCnt = HashDispReceiverList.Count

            ' Division here yields a Double, so 13 receivers give 2.17, rounded up to 3 blocks; 6
            ' give 1 and 0 give 0.
            RecPageMax = CInt(Math.Ceiling(ReceiverCnt / 6))

            ' The empty filter selects every row; only the sort comes from configuration.
            DetailsDataDataRowAry = dtDetailInfo.Select(String.Empty, scr.getExtraValue(ex_ORDER_COLS))

        Catch ex As Exception
            Throw New Exception("画面の作成に失敗しました(Detailデータ取得失敗)[" + ex.Message + "]")
        End Try
    End Sub

#Region "差異データ設定"
    ''' <summary>
    ''' This method only ever sets red; nothing here turns a cell or total box back to its default
    ''' color.
    ''' </summary>
    Private Sub setDispStyleDiffData()
        Try
            '検収数
            Dim shipQuant As String = scr.getExtraValue(ex_SHIP_QUANT)
            Dim acceptQuant As String = scr.getExtraValue(ex_ACCEPT_QUANT)
            '原価金額
            Dim shipCost As String = scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE)
            Dim acceptCost As String = scr.getExtraValue(ex_AMOUNT_ORIGNL_PRICE)
            '売価金額
            Dim shipPrice As String = scr.getExtraValue(ex_SHIP_AMOUNT_SELL_PRICE)
            Dim acceptPrice As String = scr.getExtraValue(ex_AMOUNT_SELL_PRICE)
            '重量
            Dim shipTotalWeight As String = scr.getExtraValue(ex_SHIP_WEIGHT)
            Dim acceptTotalWeight As String = scr.getExtraValue(ex_ACCEPT_WEIGHT)
            '数量（合計）
            Dim shipQuantTotal As String = scr.getExtraValue(ex_SHIP_QUANT_TOTAL)
            Dim acceptQuantTotal As String = scr.getExtraValue(ex_QUANT_TOTAL)
            '原価金額（合計）
            Dim shipCostTotal As String = scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL)
            Dim acceptCostTotal As String = scr.getExtraValue(ex_AMOUNT_ORIGNL_PRICE_TOTAL)
            '売価金額（合計）
            Dim shipPriceTotal As String = scr.getExtraValue(ex_SHIP_AMOUNT_SELL_PRICE_TOTAL)
            Dim acceptPriceTotal As String = scr.getExtraValue(ex_AMOUNT_SELL_PRICE_TOTAL)

            Dim rc As Integer = 0

            Dim templateCellStr As String = "Txt_Cell"
            Dim i As Integer = 0
            For Each dr As DataRow In DetailsDataDataRowAry
                i = 0
                Dim row_cntrl As Row = GcMultiRow1.Rows(rc)
                ' Walks slots 0–5 of the current block. Slot i covers receiver i + 1 + RecPage*6
                ' and its ship and accept cells Txt_Cell(13+3i) and Txt_Cell(14+3i); e.g. slot 2
                ' on block 1 is receiver 9 in cells 19 and 20. The walk stops at the first slot
                ' whose first-block column is missing, and the check inside skips receivers past
                ' the end.
                While (dtDetailInfo.Columns.Contains(COL_REC_SHIP_QUANT + (i + 1).ToString) And i < 6)
                    Select Case InputViewID
                        Case 0
                            If dr.Table.Columns.Contains(Me.COL_REC_SHIP_QUANT & (i + 1 + RecPage * 6).ToString) Then
                                ' Object.Equals treats two DBNull values as equal, DBNull against
                                ' a number as different, and two decimals by value.
                                If dr.Item(Me.COL_REC_SHIP_QUANT & (i + 1 + RecPage * 6).ToString).Equals(dr.Item(Me.COL_REC_ACCPT_QUANT & (i + 1 + RecPage * 6).ToString)) = False Then
                                    'セルを赤く
                                    row_cntrl.Cells(templateCellStr & (13 + (i * 3)).ToString).Style.ForeColor = Color.Red
                                    row_cntrl.Cells(templateCellStr & (14 + (i * 3)).ToString).Style.ForeColor = Color.Red
                                End If
                            End If
                        Case 1
                            If dr.Table.Columns.Contains(Me.COL_REC_SHIP_UNIT_QUANT & (i + 1 + RecPage * 6).ToString) Then
                                If dr.Item(Me.COL_REC_SHIP_UNIT_QUANT & (i + 1 + RecPage * 6).ToString).Equals(dr.Item(Me.COL_REC_ACCPT_UNIT_QUANT & (i + 1 + RecPage * 6).ToString)) = False Then
                                    'セルを赤く
                                    row_cntrl.Cells(templateCellStr & (13 + (i * 3)).ToString).Style.ForeColor = Color.Red
                                    row_cntrl.Cells(templateCellStr & (14 + (i * 3)).ToString).Style.ForeColor = Color.Red
                                End If
                            End If
                        Case 2
                            If dr.Table.Columns.Contains(Me.COL_REC_SHIP_WEIGHT & (i + 1 + RecPage * 6).ToString) Then
                                If dr.Item(Me.COL_REC_SHIP_WEIGHT & (i + 1 + RecPage * 6).ToString).Equals(dr.Item(Me.COL_REC_ACCPT_WEIGHT & (i + 1 + RecPage * 6).ToString)) = False Then
                                    'セルを赤く
                                    row_cntrl.Cells(templateCellStr & (13 + (i * 3)).ToString).Style.ForeColor = Color.Red
                                    row_cntrl.Cells(templateCellStr & (14 + (i * 3)).ToString).Style.ForeColor = Color.Red
                                End If
                            End If
                    End Select
                    i = i + 1
                End While
                '総数が一致しない
                Select Case viewID
                    Case 0, 3, 6
                        If dr.Item(shipQuant) IsNot DBNull.Value AndAlso dr.Item(acceptQuant) IsNot DBNull.Value Then
                            If CDec(dr.Item(shipQuant)).Equals(CDec(dr.Item(acceptQuant))) = False Then
                                row_cntrl.Cells(templateCellStr + "7").Style.ForeColor = Color.Red
                                row_cntrl.Cells(templateCellStr + "8").Style.ForeColor = Color.Red
                            End If
                        Else
                            row_cntrl.Cells(templateCellStr + "7").Style.ForeColor = Color.Red
                            row_cntrl.Cells(templateCellStr + "8").Style.ForeColor = Color.Red
                        End If
                    Case 2, 5, 8
                        If dr.Item(shipTotalWeight) IsNot DBNull.Value AndAlso dr.Item(acceptTotalWeight) IsNot DBNull.Value Then
                            If CDec(dr.Item(shipTotalWeight)).Equals(CDec(dr.Item(acceptTotalWeight))) = False Then
                                row_cntrl.Cells(templateCellStr + "7").Style.ForeColor = Color.Red
                                row_cntrl.Cells(templateCellStr + "8").Style.ForeColor = Color.Red
                            End If
                        Else
                            row_cntrl.Cells(templateCellStr + "7").Style.ForeColor = Color.Red
                            row_cntrl.Cells(templateCellStr + "8").Style.ForeColor = Color.Red
                        End If
                    Case 1, 4, 7
                        If dr.Item(shipCost) IsNot DBNull.Value AndAlso dr.Item(acceptCost) IsNot DBNull.Value Then
                            If CDec(dr.Item(shipCost)).Equals(CDec(dr.Item(acceptCost))) = False Then
                                row_cntrl.Cells(templateCellStr + "5").Style.ForeColor = Color.Red
                                row_cntrl.Cells(templateCellStr + "6").Style.ForeColor = Color.Red
                            End If
                        Else
                            row_cntrl.Cells(templateCellStr + "5").Style.ForeColor = Color.Red
                            row_cntrl.Cells(templateCellStr + "6").Style.ForeColor = Color.Red
                        End If
                        If dr.Item(shipPrice) IsNot DBNull.Value AndAlso dr.Item(acceptPrice) IsNot DBNull.Value Then
                            If CDec(dr.Item(shipPrice)).Equals(CDec(dr.Item(acceptPrice))) = False Then
                                row_cntrl.Cells(templateCellStr + "7").Style.ForeColor = Color.Red
                                row_cntrl.Cells(templateCellStr + "8").Style.ForeColor = Color.Red
                            End If
                        Else
                            row_cntrl.Cells(templateCellStr + "7").Style.ForeColor = Color.Red
                            row_cntrl.Cells(templateCellStr + "8").Style.ForeColor = Color.Red
                        End If
                End Select
                row_cntrl = Nothing
                rc += 1
            Next
            ' Requires getListData to have found the base record; otherwise table DataTBName1 does
            ' not exist and the error is wrapped below.
            Dim drTotal As DataRow = ds1.Tables(DataTBName1).Rows(0)
            If drTotal.Item(shipQuantTotal) IsNot DBNull.Value AndAlso drTotal.Item(acceptQuantTotal) IsNot DBNull.Value Then
                If CDec(drTotal.Item(shipQuantTotal)).Equals(CDec(drTotal.Item(acceptQuantTotal))) = False Then
                    txtTotal1.ForeColor = Color.Red
                    txtTotal2.ForeColor = Color.Red
                End If
            Else
                txtTotal1.ForeColor = Color.Red
                txtTotal2.ForeColor = Color.Red
            End If
            If drTotal.Item(shipCostTotal) IsNot DBNull.Value AndAlso drTotal.Item(acceptCostTotal) IsNot DBNull.Value Then
                If CDec(drTotal.Item(shipCostTotal)).Equals(CDec(drTotal.Item(acceptCostTotal))) = False Then
                    txtTotal3.ForeColor = Color.Red
                    txtTotal4.ForeColor = Color.Red
                End If
            Else
                txtTotal3.ForeColor = Color.Red
                txtTotal4.ForeColor = Color.Red
            End If
            If drTotal.Item(shipPriceTotal) IsNot DBNull.Value AndAlso drTotal.Item(acceptPriceTotal) IsNot DBNull.Value Then
                If CDec(drTotal.Item(shipPriceTotal)).Equals(CDec(drTotal.Item(acceptPriceTotal))) = False Then
                    txtTotal5.ForeColor = Color.Red
                    txtTotal6.ForeColor = Color.Red
                End If
            Else
                txtTotal5.ForeColor = Color.Red
                txtTotal6.ForeColor = Color.Red
            End If
            drTotal = Nothing
        Catch ex As Exception
            Throw New Exception("画面制御システムエラー[差異データ設定][" + ex.Message + "]")
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' With visFlag False, all paging controls are hidden and any visible switch button is
    ''' disabled. Paging shows only when there are more than six receivers. e.g. 8 receivers give
    ''' RecPageMax 2, so on RecPage 0 the previous arrow is hidden and the next arrow shown.
    ''' </summary>
    Private Sub SetDetailListBtn(ByVal visFlag As Boolean)
        Try
            If HashDispReceiverList.Count > 6 AndAlso visFlag Then
                picNext.Visible = True
                picBefore.Visible = True
                lblPaging.Visible = True
                txtPageNow.Visible = True
                txtPageMax.Visible = True
            Else
                picNext.Visible = False
                picBefore.Visible = False
                lblPaging.Visible = False
                txtPageNow.Visible = False
                txtPageMax.Visible = False
            End If
            If btnSwitch1.Visible Then
                btnSwitch1.Enabled = visFlag
            End If
            If btnSwitch2.Visible Then
                btnSwitch2.Enabled = visFlag
            End If

            If visFlag Then
                ' With one block, RecPage 0 is both first and last, so both arrows end up hidden.
                If RecPage + 1 = RecPageMax Then
                    picNext.Visible = Not visFlag
                End If
                If RecPage + 1 = 1 Then
                    picBefore.Visible = Not visFlag
                End If
                ' TITLE1 gets the page and MaxPage; TITLE2 gets the 1-based input type and the
                ' number of types.
                btnSwitch1.Text = String.Format(BTN_SWITCH_TITLE1, page, MaxPage)
                btnSwitch2.Text = String.Format(BTN_SWITCH_TITLE2, InputViewID + 1, HashInputTypeList.Count)
                txtPageMax.Text = RecPageMax
                txtPageNow.Text = RecPage + 1
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

#Region "DBデータDataTable作成"
    ''' <summary>
    ''' Runs the two detail queries, picks or merges their rows by flag, and pivots them into
    ''' dtDetailInfo with one row per line number and seven columns per receiver.
    ''' </summary>
    Private Sub MakeDataTable(ByVal WhereHash As IT2EXHashTable)
        Try
            Dim strDBWhere As String = String.Empty
            Dim orderCols As New IT2EXHashTable
            Dim dicReciverCols As New IT2EXHashTable
            Dim SQLID As String = String.Empty
            Dim DBEngine As ZenmeRa.clsBaseEngine = Nothing
            Dim tmpDs As New DataSet
            Dim tmpDs1 As New DataSet
            Dim tmpDs2 As New DataSet
            Dim getTable As New DataTable
            Dim KeyFields() As String = Nothing
            Dim targetCols() As String = Nothing

            Dim shipQuantCol As String = String.Empty
            Dim shipUnitCol As String = String.Empty
            Dim shipWeightCol As String = String.Empty
            Dim LineNoCol As String = String.Empty
            Dim reasonCodeCol As String = String.Empty
            Dim sellPriceCol As String = String.Empty
            Dim weightCol As String = String.Empty
            Dim correctReasonCol As String = String.Empty
            Dim flg As String = DiffType.Split(":")(0)

            dtDetailInfo = New DataTable
            For rowindex As Integer = 1 To 2
                If rowindex = 1 Then
                    SQLID = strSQLID1
                    DBEngine = Me.tmpDBEngine1
                    ' Pass 1 binds txtDetailKey under the details group name plus "1", and pass 2
                    ' binds txtDetailKey2 under the name plus "2".
                    scr.setSingleBindDBWhere(Me.grpDetails.Name + "1", txtDetailKey.Text, WhereHash)
                ElseIf rowindex = 2 Then
                    SQLID = strSQLID2
                    DBEngine = Me.tmpDBEngine2
                    scr.setSingleBindDBWhere(Me.grpDetails.Name + "2", txtDetailKey2.Text, WhereHash)
                End If
                Dim setDataRow As DataRow = Nothing
                ' makeDataRowSelect yields the query definition for the SQL ID, and makeSQLSelect
                ' turns it and the where hash into SQL text; an empty text counts as a failure.
                If DBEngine.makeDataRowSelect(setDataRow, SQLID) = False Then
                    Throw New Exception("画面制御システムエラー[DBデータ取得][" + DBEngine.ERR_MSG + "]")
                End If
                strDBWhere = SQLEdit.makeSQLSelect(setDataRow, WhereHash, orderCols, String.Empty)
                If String.IsNullOrEmpty(strDBWhere) Then
                    Throw New Exception("画面制御システムエラー[SQL作成失敗][" + DBEngine.ERR_MSG + "]")
                End If

                ' IIf evaluates both arguments but only returns a reference, so the first query
                ' fills tmpDs and the second fills tmpDs1, each into table DataTBName2.
                If DBEngine.getDataDataSet(IIf(rowindex = 1, tmpDs, tmpDs1), DataTBName2, strDBWhere) = False Then
                    Throw New Exception("画面制御システムエラー[SQL実行失敗][" + DBEngine.ERR_MSG + "]")
                End If
                ' Clearing keeps the first query's conditions out of the second.
                WhereHash.Clear()
            Next
            '出荷データを使用
            If flg = "0" Or flg = "2" Or flg = "9" Or (tmpDs.Tables(0).Rows.Count = 0 AndAlso tmpDs1.Tables(0).Rows.Count = 0) Then
                tmpDs2 = tmpDs.Copy()
                shipQuantCol = scr.getExtraValue(ex_DELV_SHIP_QUANT)
                shipUnitCol = scr.getExtraValue(ex_DELV_SHIP_UNIT_QUANT)
                shipWeightCol = scr.getExtraValue(ex_DELV_SHIP_WEIGHT)
                LineNoCol = scr.getExtraValue(ex_SHIP_QUANT)
                reasonCodeCol = scr.getExtraValue(ex_SHIP_AMOUNT_ORIGNL_PRICE)
                sellPriceCol = scr.getExtraValue(ex_SHIP_AMOUNT_SELL_PRICE)
                weightCol = scr.getExtraValue(ex_SHIP_WEIGHT)
            ElseIf flg = "1" Then
                tmpDs2 = tmpDs1.Copy()
                shipQuantCol = scr.getExtraValue(ex_DELV_ACCEPT_QUANT)
                shipUnitCol = scr.getExtraValue(ex_DELV_ACCEPT_UNIT_QUANT)
                shipWeightCol = scr.getExtraValue(ex_DELV_ACCEPT_WEIGHT)
                LineNoCol = scr.getExtraValue(ex_ACCEPT_QUANT)
                reasonCodeCol = scr.getExtraValue(ex_AMOUNT_ORIGNL_PRICE)
                sellPriceCol = scr.getExtraValue(ex_AMOUNT_SELL_PRICE)
                weightCol = scr.getExtraValue(ex_ACCEPT_WEIGHT)
                correctReasonCol = scr.getExtraValue(ex_CORRECT_REASON_CD)
            End If

            Dim tmpDataTblDetail As DataTable = Nothing
            tmpDataTblDetail = tmpDs2.Tables(DataTBName2)

            ' These columns are added to the working copy, and each name must be new in that
            ' table, since DataColumnCollection.Add rejects a duplicate.
            tmpDataTblDetail.Columns.Add((New DataColumn(shipQuantCol, GetType(System.Decimal))))
            tmpDataTblDetail.Columns.Add((New DataColumn(shipUnitCol, GetType(System.Decimal))))
            tmpDataTblDetail.Columns.Add((New DataColumn(shipWeightCol, GetType(System.Decimal))))
            tmpDataTblDetail.Columns.Add((New DataColumn(LineNoCol, GetType(System.Decimal))))
            tmpDataTblDetail.Columns.Add((New DataColumn(reasonCodeCol, GetType(System.Decimal))))
            tmpDataTblDetail.Columns.Add((New DataColumn(sellPriceCol, GetType(System.Decimal))))
            tmpDataTblDetail.Columns.Add((New DataColumn(weightCol, GetType(System.Decimal))))
            If Not String.IsNullOrEmpty(correctReasonCol) Then
                tmpDataTblDetail.Columns.Add((New DataColumn(correctReasonCol, GetType(System.Int32))))
            End If

            ' For flags 0 and 9 with rows from both queries, each first-query row takes the seven
            ' values of its matching second-query rows by key columns. Second-query rows without a
            ' match are appended afterwards.
            If flg = "0" Or flg = "9" Then 'コピーの場合追加等取得する(2回目の検索でデータが返らない対応)
                If tmpDs.Tables(DataTBName2).Rows.Count > 0 And tmpDs1.Tables(DataTBName2).Rows.Count > 0 Then
                    Dim ckString As String = String.Empty
                    Dim i As Integer = 0
                    Dim selectRow As Integer = 0
                    Dim flgCols As New DataColumn("Flg", GetType(System.Int32))
                    Dim flgVal As String = String.Empty
                    Dim drs() As DataRow
                    ' Builds a filter like "A = '10' and B = 'X'" for key columns A and B with
                    ' values 10 and X, quoting every value as text.
                    KeyFields = scr.getExtraValue(ex_KEY_COLS).Split(",")
                    ' The temporary Flg column marks which second-query rows were matched.
                    tmpDs1.Tables(0).Columns.Add(flgCols)
                    ' The loop bounds are evaluated once, so rows appended inside the loop are not
                    ' revisited.
                    For rowindex As Integer = tmpDataTblDetail.Rows.Count - 1 To 0 Step -1
                        For j As Integer = 0 To KeyFields.Length - 1
                            ckString += KeyFields(j) + " = '" & tmpDataTblDetail.Rows(rowindex)(KeyFields(j))
                            If j <> KeyFields.Length - 1 Then
                                ckString += "' and "
                            Else
                                ckString += "'"
                            End If
                        Next
                        drs = tmpDs1.Tables(DataTBName2).Select(ckString)
                        selectRow = rowindex
                        ' For n matches, the first n - 1 go into copies of the row appended at the
                        ' end and the last goes into the original row; e.g. three matches leave
                        ' the original plus two copies. With no match, the added columns stay
                        ' DBNull.
                        For index As Integer = 0 To drs.Length - 1
                            If index <> drs.Length - 1 Then
                                tmpDataTblDetail.ImportRow(tmpDataTblDetail.Rows(rowindex))
                                Array.Copy(tmpDataTblDetail.Rows(rowindex).ItemArray, tmpDataTblDetail.Rows(tmpDataTblDetail.Rows.Count - 1).ItemArray, tmpDataTblDetail.Rows(rowindex).ItemArray.Length)
                                selectRow = tmpDataTblDetail.Rows.Count - 1
                            End If
                            tmpDataTblDetail.Rows(selectRow)(shipQuantCol) = drs(index)(shipQuantCol)
                            tmpDataTblDetail.Rows(selectRow)(shipUnitCol) = drs(index)(shipUnitCol)
                            tmpDataTblDetail.Rows(selectRow)(shipWeightCol) = drs(index)(shipWeightCol)
                            tmpDataTblDetail.Rows(selectRow)(LineNoCol) = drs(index)(LineNoCol)
                            tmpDataTblDetail.Rows(selectRow)(reasonCodeCol) = drs(index)(reasonCodeCol)
                            tmpDataTblDetail.Rows(selectRow)(sellPriceCol) = drs(index)(sellPriceCol)
                            tmpDataTblDetail.Rows(selectRow)(weightCol) = drs(index)(weightCol)
                            ' Marks the matched row so the leftover pass below does not append it
                            ' again.
                            i = tmpDs1.Tables(0).Rows.IndexOf(drs(index))
                            tmpDs1.Tables(0).Rows(i)("Flg") = 1
                        Next
                        drs = Nothing
                        ckString = String.Empty
                    Next
                    'tmpDs1に残った分を追加する
                    drs = tmpDs1.Tables(DataTBName2).Select("Flg is null")
                    For Each dr As DataRow In drs
                        tmpDataTblDetail.ImportRow(dr)
                    Next
                End If
            End If

            tmpDataTblDetail = Nothing
            getTable = tmpDs2.Tables(DataTBName2)
            ' Clone copies only the schema, so dtDetailInfo starts empty with the source columns.
            dtDetailInfo = getTable.Clone

            ' These four columns are carried to the output row as decimals, with DBNull becoming 0
            ' through GetDecimalItem.
            targetCols = String.Concat(LineNoCol, ",", reasonCodeCol, ",", sellPriceCol, ",", weightCol).Split(",")
            '納品先の列数を補完
            For i As Integer = 1 To HashDispReceiverList.Count
                dtDetailInfo.Columns.Add(New DataColumn(COL_REC_ACCPT_QUANT + i.ToString, GetType(System.Decimal)))
                dtDetailInfo.Columns.Add(New DataColumn(COL_REC_ACCPT_UNIT_QUANT + i.ToString, GetType(System.Decimal)))
                dtDetailInfo.Columns.Add(New DataColumn(COL_REC_ACCPT_WEIGHT + i.ToString, GetType(System.Decimal)))
                dtDetailInfo.Columns.Add(New DataColumn(COL_REC_SHIP_QUANT + i.ToString, GetType(System.Decimal)))
                dtDetailInfo.Columns.Add(New DataColumn(COL_REC_SHIP_UNIT_QUANT + i.ToString, GetType(System.Decimal)))
                dtDetailInfo.Columns.Add(New DataColumn(COL_REC_SHIP_WEIGHT + i.ToString, GetType(System.Decimal)))
                dtDetailInfo.Columns.Add(New DataColumn(COL_REC_CORRECT_REASON_CD + i.ToString, GetType(System.String)))
                dicReciverCols.Add(HashDispReceiverList.getKey(i - 1), i)
            Next

            Dim tmpLineNo As String = String.Empty
            Dim nowRow As Integer = 0

            '行番号で比較
            For Each dr As DataRow In getTable.Rows

                Dim tmpLineNoVal As String = GetStringItem(dr.Item(scr.getExtraValue(ex_LINE_NO)))
                Dim tmpDeliCodeVal As String = GetStringItem(dr.Item(scr.getExtraValue(ex_FINL_DELV_CD)))
                Dim tmpNum As Integer = 0
                ' A delivery code absent from the master gets the next number, e.g. 3 when two are
                ' known. It is appended to HashDispReceiverList with the row's name, so headers
                ' and paging include it.
                If Not dicReciverCols.Contains(tmpDeliCodeVal) Then
                    '納品先の列数を補完
                    tmpNum = dicReciverCols.Count + 1
                    Dim tmpDeliNameVal As String = GetStringItem(dr.Item(scr.getExtraValue(ex_FINL_DELV_NAME)))

                    HashDispReceiverList.Add(tmpDeliCodeVal, tmpDeliNameVal)
                    dicReciverCols.Add(tmpDeliCodeVal, tmpNum)
                    dtDetailInfo.Columns.Add(New DataColumn(COL_REC_ACCPT_QUANT + tmpNum.ToString, GetType(System.Decimal)))
                    dtDetailInfo.Columns.Add(New DataColumn(COL_REC_ACCPT_UNIT_QUANT + tmpNum.ToString, GetType(System.Decimal)))
                    dtDetailInfo.Columns.Add(New DataColumn(COL_REC_ACCPT_WEIGHT + tmpNum.ToString, GetType(System.Decimal)))
                    dtDetailInfo.Columns.Add(New DataColumn(COL_REC_SHIP_QUANT + tmpNum.ToString, GetType(System.Decimal)))
                    dtDetailInfo.Columns.Add(New DataColumn(COL_REC_SHIP_UNIT_QUANT + tmpNum.ToString, GetType(System.Decimal)))
                    dtDetailInfo.Columns.Add(New DataColumn(COL_REC_SHIP_WEIGHT + tmpNum.ToString, GetType(System.Decimal)))
                    dtDetailInfo.Columns.Add(New DataColumn(COL_REC_CORRECT_REASON_CD + tmpNum.ToString, GetType(System.String)))
                Else
                    tmpNum = GetIntegerItem(dicReciverCols.Item(tmpDeliCodeVal))
                End If

                If tmpLineNo <> tmpLineNoVal Then
                    ' The first source row of a line seeds the output row; columns beyond its
                    ' values keep their defaults.
                    dtDetailInfo.Rows.Add(dr.ItemArray)
                    nowRow += 1
                End If
                ' nowRow - 1 is always the most recently added output row.
                Dim acceptDtlRow As DataRow = dtDetailInfo.Rows(nowRow - 1)
                acceptDtlRow(COL_REC_ACCPT_QUANT + tmpNum.ToString) = dr.Item(scr.getExtraValue(ex_DELV_ACCEPT_QUANT))
                acceptDtlRow(COL_REC_ACCPT_UNIT_QUANT + tmpNum.ToString) = dr.Item(scr.getExtraValue(ex_DELV_ACCEPT_UNIT_QUANT))
                acceptDtlRow(COL_REC_ACCPT_WEIGHT + tmpNum.ToString) = dr.Item(scr.getExtraValue(ex_DELV_ACCEPT_WEIGHT))

                acceptDtlRow(COL_REC_SHIP_QUANT + tmpNum.ToString) = dr.Item(scr.getExtraValue(ex_DELV_SHIP_QUANT))
                acceptDtlRow(COL_REC_SHIP_UNIT_QUANT + tmpNum.ToString) = dr.Item(scr.getExtraValue(ex_DELV_SHIP_UNIT_QUANT))
                acceptDtlRow(COL_REC_SHIP_WEIGHT + tmpNum.ToString) = dr.Item(scr.getExtraValue(ex_DELV_SHIP_WEIGHT))
                acceptDtlRow(COL_REC_CORRECT_REASON_CD + tmpNum.ToString) = dr.Item(scr.getExtraValue(ex_CORRECT_REASON_CD))
                tmpLineNo = tmpLineNoVal

                ' These columns are overwritten by each source row of the line, so the last row's
                ' values remain.
                For i As Integer = 0 To targetCols.Length - 1
                    acceptDtlRow(targetCols(i)) = GetDecimalItem(dr.Item(targetCols(i)))
                Next
            Next

        Catch ex As Exception
            Throw New Exception("画面の作成に失敗しました(Detailデータ取得失敗)[" + ex.Message + "]")
        End Try
    End Sub
#End Region
#Region "SQLID・DBEngine取得"
    ''' <summary>
    ''' Reads ex_SQLID and ex_DBEname with the strFlg suffix (1 becomes "1") and returns the ID,
    ''' engine name and engine through the ByRef parameters; an empty ID or name throws.
    ''' </summary>
    Private Sub setDBEngine(ByRef parSQLID As String, ByRef parDBEname As String, ByRef parDBEngine As ZenmeRa.clsBaseEngine, ByVal strFlg As String)
        Try
            parSQLID = scr.getExtraValue(ex_SQLID + strFlg)
            parDBEname = scr.getExtraValue(ex_DBEname + strFlg)
            If (parSQLID = String.Empty) Or (parDBEname = String.Empty) Then
                Throw New Exception("画面制御システムエラー[DBデータ取得][SQLID定義エラー]")
            End If

            parDBEngine = Info.DBECTL.getEngine(parDBEname)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Fills six header slots: slot 0 is HeaderCell13 and slots 1–5 are HeaderReceiverCell1–5. Slot
    ''' rc shows receiver RecPage*6 + rc as code and name on two lines, and slots past the end are
    ''' emptied and disabled. e.g. with 8 receivers on block 1, slots 0 and 1 show receivers 7 and 8
    ''' and slots 2–5 are blank.
    ''' </summary>
    Private Sub MakeReceiverHeader()
        Try
            Dim mrTmpl As Template = GcMultiRow1.Template.Clone
            For rc As Integer = 0 To 5
                Dim rCnt As Integer = (RecPage * 6) + rc
                If HashDispReceiverList.Count > rCnt Then
                    Dim tmpDiliNameStr As String = CType(HashDispReceiverList.getKey(rCnt) & ControlChars.CrLf & HashDispReceiverList.getItem(rCnt), String)
                    mrTmpl.ColumnHeaders(0).Cells(IIf(rc = 0, "HeaderCell13", "HeaderReceiverCell" + CStr(rc))).Value = tmpDiliNameStr
                    mrTmpl.ColumnHeaders(0).Cells(IIf(rc = 0, "HeaderCell13", "HeaderReceiverCell" + CStr(rc))).Style.Font = New Font("ＭＳ ゴシック", 9)
                    mrTmpl.ColumnHeaders(0).Cells(IIf(rc = 0, "HeaderCell13", "HeaderReceiverCell" + CStr(rc))).Enabled = True
                Else
                    mrTmpl.ColumnHeaders(0).Cells(IIf(rc = 0, "HeaderCell13", "HeaderReceiverCell" + CStr(rc))).Value = String.Empty
                    mrTmpl.ColumnHeaders(0).Cells(IIf(rc = 0, "HeaderCell13", "HeaderReceiverCell" + CStr(rc))).Enabled = False
                End If
            Next
            ' The edited clone replaces the live template, which leaves MyDefaultTemplate
            ' unchanged.
            GcMultiRow1.Template = mrTmpl
        Catch ex As Exception
            Throw New Exception("納品先ヘッダー作成失敗" + ControlChars.CrLf + ex.Message)
        End Try
    End Sub

#Region "納品先リスト作成"
    ''' <summary>
    ''' Copies the current block's per-receiver values from the sorted detail rows into Table1,
    ''' choosing quantity, unit quantity or weight columns by InputViewID.
    ''' </summary>
    Private Sub SetReceiverList()
        Try
            Dim targetShipColName As String = String.Empty
            Dim targetAcceptColName As String = String.Empty
            Dim reasonCodeColName As String = String.Empty
            Select Case InputViewID
                Case 0
                    targetShipColName = COL_REC_SHIP_QUANT
                    targetAcceptColName = COL_REC_ACCPT_QUANT
                    reasonCodeColName = COL_REC_CORRECT_REASON_CD
                Case 1
                    targetShipColName = COL_REC_SHIP_UNIT_QUANT
                    targetAcceptColName = COL_REC_ACCPT_UNIT_QUANT
                    reasonCodeColName = COL_REC_CORRECT_REASON_CD
                Case 2
                    targetShipColName = COL_REC_SHIP_WEIGHT
                    targetAcceptColName = COL_REC_ACCPT_WEIGHT
                    reasonCodeColName = COL_REC_CORRECT_REASON_CD
            End Select
            '------------------------------------------------------------------
            '納品先リストを作成
            '------------------------------------------------------------------
            Dim rCnt As Integer = 0
            For Each dr As DataRow In DetailsDataDataRowAry
                ' colCnt runs 13, 16, …, 28, one value per slot. Column{c}, Column{c+1} and
                ' Column{c+2} hold ship, accept and reason text. e.g. block 1 with colCnt 19 gives
                ' receiver 6 + 2 + 1 = 9.
                For colCnt As Integer = 13 To (6 * 3) + 12 Step 3
                    Dim tmpCnt As Integer = (RecPage * 6) + (((colCnt - 13) \ 3) + 1)
                    ' Existing receivers fill their values, DBNull becoming 0. Slots past the last
                    ' receiver are set to DBNull and their three cells disabled.
                    If HashDispReceiverList.Count >= tmpCnt Then
                        ' Assumes Table1 has a row for every detail row, as bound by
                        ' setDetailShow.
                        With DataSet1.Tables("Table1").Rows(rCnt)
                            .Item("Column" & colCnt) = GetDecimalItem(dr(targetShipColName + tmpCnt.ToString))
                            .Item("Column" & colCnt + 1) = GetDecimalItem(dr(targetAcceptColName + tmpCnt.ToString))
                            ' The reason code is turned into display text through the
                            ' CRR_CODE_LIST code list.
                            .Item("Column" & colCnt + 2) = scr.getCodeListData(CRR_CODE_LIST, GetStringItem(dr(reasonCodeColName + tmpCnt.ToString)), 11, True)
                        End With
                    Else
                        With DataSet1.Tables("Table1").Rows(rCnt)
                            .Item("Column" & colCnt) = DBNull.Value
                            .Item("Column" & colCnt + 1) = DBNull.Value
                            .Item("Column" & colCnt + 2) = DBNull.Value
                            GcMultiRow1.Rows(rCnt).Cells("Txt_Cell" + CStr(colCnt)).Enabled = False
                            GcMultiRow1.Rows(rCnt).Cells("Txt_Cell" + CStr(colCnt + 1)).Enabled = False
                            GcMultiRow1.Rows(rCnt).Cells("Txt_Cell" + CStr(colCnt + 2)).Enabled = False
                        End With
                    End If
                Next
                rCnt += 1
            Next
        Catch ex As Exception
            Throw New Exception("納品先リスト作成失敗" + ControlChars.CrLf + ex.Message)
        End Try
    End Sub
#End Region

#Region "納品先マスタ検索"
    ''' <summary>
    ''' Runs getRec_Master with no conditions and adds code → name for each row. Returns 0 when
    ''' nothing is found and 1 otherwise; any exception propagates to MakeInitDisplay.
    ''' </summary>
    Private Function getReceiverMasterData() As Integer
        Try
            '納品先マスタ検索
            Dim HWhere As New IT2EXHashTable
            Dim drs() As DataRow = Nothing

            scr.setSingleDBData("getRec_Master", HWhere)
            scr.getSingleDBDataRowAry(drs, "getRec_Master", HWhere)
            If drs.Length = 0 Then
                Return 0
            End If
            For Each dr As DataRow In drs
                HashReceiverList.Add(GetStringItem(dr.Item(scr.getExtraValue(ex_DELV_CD))), GetStringItem(dr.Item(scr.getExtraValue(ex_DELV_NAME))))
            Next
            drs = Nothing
            ReceiverCnt = HashReceiverList.Count
            Return 1
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Binds the sorted detail rows into Table1 for the current viewID. An empty detail set still
    ''' binds, then raises a warning box.
    ''' </summary>
    Public Overrides Sub setDetailShow(Optional ByVal dataRowNo As Integer = 0)

        Try
            scr.setGirdDataBind(DataTBName2, DataSet1.Tables("Table1"), DetailsDataDataRowAry, viewID.ToString)
            If DetailsDataDataRowAry.Length <= 0 Then
                MsgBox("予期せぬエラーが発生しました。該当する明細情報が存在しません", MsgBoxStyle.Exclamation, Me.Text)
            End If

        Catch ex As Exception
            Throw New Exception("画面の作成に失敗しました(Detailデータ表示失敗)[" + ex.Message + "]")
        End Try
    End Sub
#End Region

#Region "画面数切替"
    ''' <summary>
    ''' Cycles page 1..MaxPage. At the last page it wraps and recomputes viewID from the current
    ''' type's base; otherwise both page and viewID step by one. e.g. base 3 and MaxPage 2 go 3 → 4
    ''' → 3.
    ''' </summary>
    Private Sub btnSwitch1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSwitch1.Click
        Try
            If Me.page = Me.MaxPage Then
                Me.page = 1
                Me.viewID = Integer.Parse(CStr(HashInputTypeList(InputViewID))) + page - 1
            Else
                Me.page += 1
                Me.viewID += 1
            End If
            CType(sender, Button).Text = String.Format(BTN_SWITCH_TITLE1, page, MaxPage)
            ViewSwitch()
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(明細画面切替)" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Cycles input types and keeps the page. e.g. with bases 0 and 3 on page 2, moving from type 0
    ''' to type 1 sets viewID 3 + 2 - 1 = 4.
    ''' </summary>
    Private Sub btnSwitch2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSwitch2.Click
        Try
            If Me.InputViewID = HashInputTypeList.Count - 1 Then
                Me.InputViewID = 0
            Else
                Me.InputViewID += 1
            End If
            Me.viewID = Integer.Parse(CStr(HashInputTypeList(InputViewID))) + page - 1

            CType(sender, Button).Text = String.Format(BTN_SWITCH_TITLE2, InputViewID + 1, HashInputTypeList.Count)
            ViewSwitch()
        Catch ex As Exception
            MsgBox("画面の作成に失敗しました(明細画面切替)" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the view without re-querying: a fresh Table1 is cloned from ds, the grid is laid
    ''' out from MyDefaultTemplate for the new viewID, and the steps of setDisplayShow that follow
    ''' data loading run again. RecPage and dtDetailInfo are kept.
    ''' </summary>
    Private Sub ViewSwitch()
        Try
            '前のデータテーブルの初期化
            DataSet1.Dispose()
            DataSet1 = Nothing
            GcMultiRow1.DataSource = Nothing
            DataSet1 = ds.Clone
            GcMultiRow1.DataSource = DataSet1.Tables(0)

            scr.setMultiRow(GcMultiRow1, MyDefaultTemplate, DataSet1.Tables(0), DataTBName2, viewID.ToString)

            setDetailShow(0)
            MakeReceiverHeader()
            SetReceiverList() '出荷数・検収数を設定
            setMRDataGridStyle()
            setDispStyleDiffData()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
#End Region

#Region "べイジングイベント"
    ''' <summary>
    ''' Moves to the previous block of six and redraws headers, cells, borders and colors. Arrow
    ''' visibility follows txtPageNow, whose ValueText arithmetic relies on implicit conversion. The
    ''' caller must ensure RecPage ≥ 1, as KEY_PageDown_Press does.
    ''' </summary>
    Public Overrides Sub ClickpicBefore()
        Try
            '画面項目制御
            txtPageNow.ValueText -= 1
            If txtPageNow.ValueText <= 1 Then
                picBefore.Visible = False
                picNext.Visible = True
            Else
                picNext.Visible = True
                picBefore.Visible = True
            End If
            RecPage -= 1
            'ヘッダー作成
            MakeReceiverHeader()
            SetReceiverList()
            setMRDataGridStyle()
            setDispStyleDiffData()
        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Moves to the next block and redraws; the next arrow hides once txtPageNow reaches
    ''' txtPageMax. The caller must keep RecPage below RecPageMax - 1, as KEY_PageUp_Press does.
    ''' </summary>
    Public Overrides Sub ClickpicNext()
        Try
            '画面項目制御
            txtPageNow.ValueText += 1
            If txtPageNow.ValueText >= txtPageMax.ValueText Then
                picNext.Visible = False
                picBefore.Visible = True
            Else
                picNext.Visible = True
                picBefore.Visible = True
            End If
            RecPage += 1
            'ヘッダー作成
            MakeReceiverHeader()
            SetReceiverList()
            setMRDataGridStyle()
            setDispStyleDiffData()
        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub
#End Region

#Region "XML設定値"
    ''' <summary>
    ''' Per user and display, entry "0" holds viewID and entry "1" holds InputViewID. When
    ''' initWriteXml succeeds, missing entries are created with "0" and the file is written.
    ''' </summary>
    Private Sub GetDetailSwitchXML()
        Try
            Dim drs() As DataRow = Nothing
            If GnXml.initWriteXml = True Then

                GnXml.getDataRowAry(drs, Info.USER_CODE, DISPLAY_ID, "0")

                If drs.Length = 0 Then
                    GnXml.setEditValue(Info.USER_CODE, DISPLAY_ID, "0", "0")
                    GnXml.xmlFileMake()
                End If
                drs = Nothing

                GnXml.getDataRowAry(drs, Info.USER_CODE, DISPLAY_ID, "1")

                If drs.Length = 0 Then
                    GnXml.setEditValue(Info.USER_CODE, DISPLAY_ID, "1", "0")
                    GnXml.xmlFileMake()
                End If
                drs = Nothing
            End If
            viewID = GetIntegerItem(GnXml.getValue(Info.USER_CODE, DISPLAY_ID, "0"))

            ' With a single input type, the saved index is ignored and InputViewID keeps its
            ' current value.
            If HashInputTypeList.Count > 1 Then
                InputViewID = GetIntegerItem(GnXml.getValue(Info.USER_CODE, DISPLAY_ID, "1"))
            End If
            ' Resets when the saved input type is not available, or when the saved viewID lies
            ' outside base .. base + (MaxPage - 1) for the saved input type. For example, base 3
            ' with MaxPage 2 accepts 3 to 4.
            If InputViewID < 0 OrElse InputViewID > HashInputTypeList.Count - 1 Then
                InputViewID = 0
                viewID = Integer.Parse(CStr(HashInputTypeList(InputViewID)))
                page = 1
            ElseIf viewID < Integer.Parse(CStr(HashInputTypeList(InputViewID))) OrElse _
                viewID > Integer.Parse(CStr(HashInputTypeList(InputViewID))) + _
                (Me.MaxPage - 1) Then
                InputViewID = 0
                viewID = Integer.Parse(CStr(HashInputTypeList(InputViewID)))
                page = 1
            Else
                ' Derives the page from viewID and the input type number in the add info. e.g.
                ' type number 1 and viewID 4 give 4 - 3 + 1 = 2.
                page = viewID - Integer.Parse(HashInputTypeList.getAddInfo(InputViewID)) * 3 + 1
            End If

        Catch ex As Exception
            Throw New Exception("XMLファイル作成失敗" + ControlChars.CrLf + ex.Message)
        End Try
    End Sub
#End Region

#Region "入力画面数情報取得"
    ''' <summary>
    ''' Tests input types 0, 1 and 2 with scr.getGridInputUse and adds each usable one under the
    ''' next consecutive index. e.g. usable types 0 and 2 become entries 0 and 1 with add info "0"
    ''' and "2".
    ''' </summary>
    Private Sub getInputTypeData()
        Try
            Dim viewCnt As Integer = 0
            Dim HashInputTypeListTmp As New IT2EXHashTable
            Dim tmpCnt As Integer = 0
            While tmpCnt <= 2
                Dim showCnt As Integer = 0
                If scr.getGridInputUse(DataTBName2, tmpCnt, showCnt) Then
                    HashInputTypeList.Add(viewCnt, showCnt, tmpCnt.ToString)
                    viewCnt += 1
                End If
                tmpCnt += 1
            End While
            If HashInputTypeListTmp.Count = 3 Then    '閲覧時に表示されている単位数
                showBtnTitleAry.Clear()
                showBtnTitleAry.Add(HashInputTypeListTmp(1))
                showBtnTitleAry.Add(HashInputTypeListTmp(2))
                showBtnTitleAry.Add(HashInputTypeListTmp(0))
            ElseIf HashInputTypeListTmp.Count = 2 Then
                showBtnTitleAry.Reverse()
            ElseIf HashInputTypeListTmp.Count = 1 Then
                InputViewID = 0
            End If
        Catch ex As Exception
            Throw New Exception("入力形式取得失敗" + ControlChars.CrLf + ex.Message)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Saves the current viewID and InputViewID so GetDetailSwitchXML restores them on the next
    ''' open. A failure only shows a message.
    ''' </summary>
    Protected Overrides Sub OnClosed(ByVal e As System.EventArgs)
        Try
            GnXml.setEditValue(Info.USER_CODE, DISPLAY_ID, "0", viewID.ToString)
            GnXml.setEditValue(Info.USER_CODE, DISPLAY_ID, "1", InputViewID.ToString)
            GnXml.xmlFileMake()
        Catch ex As Exception
            MsgBox("画面設定の保存に失敗しました", MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

#Region "データ設定"
    ''' <summary>
    ''' DBNull gives an empty string. A Nothing argument makes ToString throw, which is caught and
    ''' also gives an empty string.
    ''' </summary>
    Private Function GetStringItem(ByVal obj As Object) As String
        Try
            If IsDBNull(obj) Then
                Return String.Empty
            End If
            Return obj.ToString
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' DBNull, text that does not parse, or any exception gives Nothing, which is 0 for Decimal.
    ''' The Object argument is converted to text implicitly, and parsing uses the current culture.
    ''' </summary>
    Private Function GetDecimalItem(ByVal obj As Object) As Decimal
        Try
            Dim num As New Decimal
            num = Nothing
            If IsDBNull(obj) Then
                Return Nothing
            End If
            If Decimal.TryParse(obj, num) Then
                Return num
            Else
                Return Nothing
            End If
        Catch ex As Exception

            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Same rules for Integer: "12" gives 12, while "abc" and DBNull give 0.
    ''' </summary>
    Private Function GetIntegerItem(ByVal obj As Object) As Integer
        Try
            Dim num As New Integer
            num = Nothing
            If IsDBNull(obj) Then
                Return Nothing
            End If
            If Integer.TryParse(obj, num) Then
                Return num
            Else
                Return Nothing
            End If
        Catch ex As Exception

            Return Nothing
        End Try
    End Function
#End Region

#Region "キーアクション"
    ''' <summary>
    ''' PageDown moves to the previous receiver block only when one exists.
    ''' </summary>
    Public Overrides Sub KEY_PageDown_Press()
        Try
            If RecPage >= 1 Then
                ClickpicBefore()
            End If

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' PageUp moves to the next block only while RecPage &lt; RecPageMax - 1; e.g. with three
    ''' blocks, only from RecPage 0 or 1.
    ''' </summary>
    Public Overrides Sub KEY_PageUp_Press()
        Try
            If RecPage < RecPageMax - 1 Then
                ClickpicNext()
            End If

        Catch ex As Exception
            MsgBox("画面の制御に失敗しました(ページング機能)" + vbCrLf + ex.Message + vbCrLf + ex.StackTrace, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub
#End Region


End Class
