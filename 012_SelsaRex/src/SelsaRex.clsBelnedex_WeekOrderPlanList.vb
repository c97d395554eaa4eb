' Turns a table of order-plan rows into a print dataset for a weekly order sheet with one row per
' item and seven delivery-day columns for each of up to 18 stores. setXsd loads the report schema
' and reads weekday names from a code list. It then groups the input by the key "seller,scheduled
' start date,create date" and gives every store of a key a "page:column" slot. It uses the
' single-table builder when every key has at most 18 stores, and the paged builder otherwise. Both
' builders fill heading, store and item fields through KeyBaseInfoInput, KeyStoreInfoInput and
' RowInfoInput, then add each input row's order quantity into the matching store/day, service and
' weekly total columns. The lookup maps live in fields filled during setXsd, and each
' KeyBaseInfoInput call rebuilds htWeekCodeList, so it must run for a key before that key's
' quantities are stored.
Imports WeldeVio
Imports System.Windows.Forms
Imports System.Drawing.Printing

Public Class clsBelnedex_WeekOrderPlanList

#Region "Fields - 定数"
    'CSV区切り文字
    Private Const c_C As String = ","
    '1ページ情報最大店舗数
    Private Const MAX_STORE As Integer = 18
    '1ページ情報最大品目数
    Private Const MAX_ITEM As Integer = 7

    'コードリストxmlファイル名
    Private Const CODE_LIST_XML As String = "CODE_OrderPlan.xml"

#End Region

#Region "Fields - Public"
    ''' <summary>
    ''' Path of a code-list XML file, to be set before setXsd. getWeekDayInfo reads
    ''' CODE_OrderPlan.xml from the same folder, and while it is non-empty RowInfoInput loads it for
    ''' every row to decode unit codes. An unset path makes getWeekDayInfo throw, which setXsd
    ''' reports by returning False.
    ''' </summary>
    Public CodeListFile As String
#End Region

#Region "Fields - Private"

    'データセット用関数
    Private comFunc As New ClsFuncDataSet

    'コードリストXML
    Private CodeList As clsCodeListXml = Nothing

    '基本ソート順
    Private Const BASE_SORT As String = "OPL_SELLER_CD,OPL_SCHEDULED_START_DATE,OPL_DATA_CREATE_DATE,OPD_ORDER_ITEM_CD,OPL_FINL_DELV_CD"

    ''' <summary>
    ''' Group keys in the form seller,scheduled start date,create date, in input sort order;
    ''' CreateXSDData_Over18 builds the pages of one key per entry.
    ''' </summary>
    Private KEY_LIST As ArrayList = New ArrayList
    ''' <summary>
    ''' Per key, a map from delivery store code (OPL_FINL_DELV_CD) to a "page:column" string, where
    ''' column runs 1 to MAX_STORE within each store page, e.g. "2:3" for the third store column of
    ''' the second page.
    ''' </summary>
    Private KEY_STORE_LIST As IT2EXHashTable = New IT2EXHashTable
    ''' <summary>
    ''' Per key, a map from item code to an index; only its entry count is read, to work out how
    ''' many item pages OutputPage needs.
    ''' </summary>
    Private KEY_ITEMS_LIST As IT2EXHashTable = New IT2EXHashTable
    ''' <summary>
    ''' Weekday code string to weekday text, taken from the WEEKDAY list in CODE_OrderPlan.xml and
    ''' read when KeyBaseInfoInput fills WEEK_DAY_n.
    ''' </summary>
    Private htWeekDayList As IT2EXHashTable = New IT2EXHashTable
    ''' <summary>
    ''' Weekday code (Monday 1 to Sunday 7) to the day column 1 to 7 counted from the order start
    ''' date; rebuilt by every KeyBaseInfoInput call and read by both quantity methods.
    ''' </summary>
    Private htWeekCodeList As IT2EXHashTable = New IT2EXHashTable

    'データセットテーブル名
    Private Const DS_TABLE_NAME As String = "PAGE_TABLE_"

#End Region

#Region "Methods - Private"

    ''' <summary>
    ''' ページ情報出力処理（18店舗以上）
    ''' </summary>
    ''' <param name="paraDs">データセット</param>
    ''' <param name="PrintDataSet">帳票向けデータセット</param>
    ''' <param name="keystr">キー情報</param>
    ''' <remarks></remarks>
    Private Sub OutputPage(ByVal paraDs As DataSet, ByRef PrintDataSet As DataSet, ByVal keystr As String)

        ' Builds the pages of one key whose stores exceed MAX_STORE. Table PAGE_TABLE_x_y holds
        ' item page x (up to MAX_ITEM items) for store page y (up to MAX_STORE stores). Rows go
        ' onto store page 1 first and are copied to the other store pages once their item page is
        ' complete. Quantities are filled afterwards by setOrderQuant_Over18Main, which finds the
        ' rows by item code. PAGE_TABLE_1_1 must already exist, which CreateXSDData_Over18 ensures
        ' by renaming the first cloned table.
        Try

            Dim XSDDataTable As DataTable = Nothing  '印字テンポ用データテーブル
            Dim keyWhere As String = String.Empty    'キー情報確認用 WHERE条件
            Dim readDr As DataRow
            Dim XSDDr As DataRow

            Dim ReadRowCode As String = String.Empty  'データセットから商品コードを取得してチェック用
            Dim tmpstr As String = String.Empty  '仮保存
            ' SEQUENTIAL_NO of the next item row; it keeps counting across item pages, so the
            ' eighth item gets 8 on item page 2.
            Dim EditRowNo As Integer = 1  '行編集時に使う、行番号管理基本情報
            ' PAGE_NO stamped on the current table. It advances once per store-page copy and once
            ' per new item page, so with 2 store pages and 2 item pages the tables 1_1, 1_2, 2_1
            ' and 2_2 get 1, 2, 3 and 4. It starts again at 1 for each key.
            Dim rowYCount As Integer = 1  '総行数

            Dim KeyItemList As New ArrayList

            Dim StoreList As IT2EXHashTable = New IT2EXHashTable()  '店番号、ページの対応ハッシュテーブル
            Dim ItemList As IT2EXHashTable = New IT2EXHashTable()  '商品コード、ページの対応ハッシュテーブル

            Dim StorePage As Integer = 1  '最大ページ数
            Dim ItemPage As Integer = 1  '最大品目数
            ' Item page now being filled on store page 1.
            Dim xPage As Integer = 1  'xページ数

            Dim MaxRows As Integer = 1

            StoreList = KEY_STORE_LIST(keystr)
            ItemList = KEY_ITEMS_LIST(keystr)

            'ページ数計算（Innerのテーブルを作成する）
            StorePage = Math.Ceiling(StoreList.Count() / MAX_STORE)

            ' The / here is floating division, so Ceiling rounds partial pages up: 20 stores / 18
            ' gives 2 store pages, and 15 items / 7 (2.14) gives 3 item pages.
            ItemPage = Math.Ceiling(ItemList.Count() / MAX_ITEM)

            MaxRows = StorePage * ItemPage

            'Xページ情報Yページ分内部テーブルを作成して。
            For xPageNo As Integer = 1 To ItemPage
                ' PAGE_TABLE_1_1 comes from the caller, so a store-page-1 table is only created
                ' from the second item page on.
                If xPageNo <> 1 Then
                    XSDDataTable = New DataTable()
                    ' Clone copies the columns but no rows, so every page table starts empty with
                    ' the print layout.
                    XSDDataTable = PrintDataSet.Tables("PAGE_TABLE_1_1").Clone

                    XSDDataTable.TableName = DS_TABLE_NAME & CStr(xPageNo) & "_1"
                    PrintDataSet.Tables.Add(XSDDataTable)
                End If
                ' One table per further store page; with a single store page this loop does
                ' nothing.
                For yPageNo As Integer = 2 To StorePage

                    XSDDataTable = New DataTable()
                    XSDDataTable = PrintDataSet.Tables("PAGE_TABLE_1_1").Clone

                    XSDDataTable.TableName = DS_TABLE_NAME & CStr(xPageNo) & "_" & CStr(yPageNo)
                    PrintDataSet.Tables.Add(XSDDataTable)
                Next
            Next

            ''基本情報によって抽出する
            keyWhere = "OPL_SELLER_CD = '" & keystr.Split(",")(0).ToString() & "' "
            ' The three parts of keystr are taken back by position, which holds only while none of
            ' them contains a comma.
            keyWhere &= "AND OPL_SCHEDULED_START_DATE = '" & keystr.Split(",")(1).ToString() & "' "
            keyWhere &= "AND OPL_DATA_CREATE_DATE = '" & keystr.Split(",")(2).ToString() & "'"


            'データセットの行数ループ
            For Each readDr In paraDs.Tables(0).Select(keyWhere, BASE_SORT)

                ' BASE_SORT orders by item inside the key, so all rows of one item arrive
                ' together, and a code not yet in KeyItemList marks a new item.
                ReadRowCode = comFunc.DB2String(readDr("OPD_ORDER_ITEM_CD"))

                '新しい品目を追加
                If KeyItemList.Contains(ReadRowCode) = False Then
                    'Xページ要素数上限チェック
                    If KeyItemList.Count() = MAX_ITEM Then
                        '次の品コードをクリアする時、Yページを増大する
                        KeyItemList.Clear()

                        ' Item page xPage is full. Its rows are copied to every other store page
                        ' before moving on, and each copy gets its own PAGE_NO and that page's
                        ' store codes.
                        For yPage2 As Integer = 2 To StorePage
                            rowYCount = rowYCount + 1

                            ' Copy brings the rows along in a separate table, so editing them
                            ' leaves PAGE_TABLE_x_1 untouched; they reach the target through
                            ' ItemArray.
                            XSDDataTable = PrintDataSet.Tables(DS_TABLE_NAME & CStr(xPage) & "_1").Copy()

                            For Each rowsTable As DataRow In XSDDataTable.Rows
                                comFunc.setObj2DrNoNull(rowsTable, "PAGE_NO", rowYCount)
                                ' Replaces the page-1 store codes with those whose slot is on
                                ' store page yPage2.
                                KeyStoreInfoInput(rowsTable, keystr, yPage2)
                                PrintDataSet.Tables(DS_TABLE_NAME & CStr(xPage) & "_" & CStr(yPage2)).Rows.Add(rowsTable.ItemArray)
                            Next
                            PrintDataSet.Tables(DS_TABLE_NAME & CStr(xPage) & "_" & CStr(yPage2)).AcceptChanges()

                        Next

                        ' The incoming item opens the next item page, numbered right after its
                        ' last store-page copy.
                        xPage = xPage + 1
                        rowYCount = rowYCount + 1
                    End If

                    KeyItemList.Add(ReadRowCode)

                    'データセットを追加
                    XSDDr = PrintDataSet.Tables(DS_TABLE_NAME & CStr(xPage) & "_1").NewRow()

                    comFunc.setObj2DrNoNull(XSDDr, "PAGE_NO", rowYCount)
                    comFunc.setObj2DrNoNull(XSDDr, "SEQUENTIAL_NO", EditRowNo)

                    'key基礎共通部分を追加する
                    KeyBaseInfoInput(XSDDr, readDr)

                    '行情報を入れる
                    RowInfoInput(XSDDr, readDr)
                    ' Store codes of store page 1; the other store pages get theirs when the rows
                    ' are copied.
                    KeyStoreInfoInput(XSDDr, keystr, 1)

                    ' Only one row per item is written here. Later input rows of the same item add
                    ' nothing in this pass, and their quantities are summed in the second pass.
                    PrintDataSet.Tables(DS_TABLE_NAME & CStr(xPage) & "_1").Rows.Add(XSDDr)
                    PrintDataSet.Tables(DS_TABLE_NAME & CStr(xPage) & "_1").AcceptChanges()

                    EditRowNo = EditRowNo + 1
                End If

            Next

            'Xページのデータをページごとに複製する
            For yIndex As Integer = 2 To StorePage
                ' The loop copies an item page only when a further item arrives, so the last item
                ' page is copied here. Quantities are stored only after all copies exist, so each
                ' copy starts without sums and later receives its own stores' amounts.
                rowYCount = rowYCount + 1

                XSDDataTable = PrintDataSet.Tables(DS_TABLE_NAME & CStr(xPage) & "_1").Copy()

                For Each rowsTable As DataRow In XSDDataTable.Rows

                    comFunc.setObj2DrNoNull(rowsTable, "PAGE_NO", rowYCount)
                    KeyStoreInfoInput(rowsTable, keystr, yIndex)
                    PrintDataSet.Tables(DS_TABLE_NAME & CStr(xPage) & "_" & CStr(yIndex)).Rows.Add(rowsTable.ItemArray)
                Next

                PrintDataSet.Tables(DS_TABLE_NAME & CStr(xPage) & "_" & CStr(yIndex)).AcceptChanges()
            Next

            '数量情報を入れる
            setOrderQuant_Over18Main(paraDs, PrintDataSet, keystr)

        Catch ex As Exception
            Throw New Exception("ページ情報出力に失敗しました" & vbCrLf & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' 発注数量格納メイン処理（18店舗以上）
    ''' </summary>
    ''' <param name="paraDs">データセット</param>
    ''' <param name="PrintDataSet">帳票向けデータセット</param>
    ''' <param name="keystr">キー情報</param>
    ''' <remarks></remarks>
    Private Sub setOrderQuant_Over18Main(ByVal paraDs As DataSet,
                                         ByRef PrintDataSet As DataSet,
                                         ByVal keystr As String)
        ' Second pass over the same key's rows. It works out which PAGE_TABLE_x_y holds each row's
        ' item and store, then adds the row's quantity to that item's row there. Item paging
        ' repeats OutputPage's rule, so both passes agree on x.
        Try


            Dim readDr As DataRow
            Dim keyWhere As String = String.Empty

            Dim StoreList As New ArrayList
            Dim ItemList As New ArrayList

            Dim FinalDelvCode As String
            Dim ItemCode As String
            Dim StoreIndex As Integer = 0
            Dim xPage As Integer = 1
            Dim yPage As Integer = 1

            Dim XSDDr As DataRow

            '基本情報によって抽出する
            keyWhere = "OPL_SELLER_CD = '" & keystr.Split(",")(0).ToString() & "' "
            keyWhere &= "AND OPL_SCHEDULED_START_DATE = '" & keystr.Split(",")(1).ToString() & "' "
            keyWhere &= "AND OPL_DATA_CREATE_DATE = '" & keystr.Split(",")(2).ToString() & "'"


            'データセットの行数ループ
            For Each readDr In paraDs.Tables(0).Select(keyWhere, BASE_SORT)

                FinalDelvCode = comFunc.DB2String(readDr("OPL_FINL_DELV_CD"))
                ItemCode = comFunc.DB2String(readDr("OPD_ORDER_ITEM_CD"))

                '新しい品目を追加
                If ItemList.Contains(ItemCode) = False Then
                    'Xページ要素数上限チェック
                    If ItemList.Count() + 1 > MAX_ITEM Then
                        'Xページ増大
                        xPage = xPage + 1

                        ' Reached on the eighth distinct item (7 + 1 > 7), the same point at which
                        ' OutputPage started item page 2; the lists restart for the new page.
                        ItemList.Clear()
                        StoreList.Clear()

                    End If
                    ItemList.Add(ItemCode)
                End If

                '新しい店舗を追加
                If StoreList.Contains(FinalDelvCode) = False Then
                    'Yページ要素数上限チェック
                    If StoreList.Count() + 1 > MAX_STORE Then

                        StoreList.Clear()
                    End If
                    StoreList.Add(FinalDelvCode)
                End If

                Dim StoreNomberList As New IT2EXHashTable
                XSDDr = Nothing
                StoreNomberList = KEY_STORE_LIST(keystr)
                ' The store's slot string splits into page and column: "2:3" gives yPage 2 and
                ' StoreIndex 3.
                StoreIndex = GetIntegerItem(StoreNomberList(comFunc.DB2String(readDr("OPL_FINL_DELV_CD"))).ToString().Split(":")(1))
                yPage = GetIntegerItem(StoreNomberList(comFunc.DB2String(readDr("OPL_FINL_DELV_CD"))).ToString().Split(":")(0))

                ' OutputPage put one row per item into every store-page table of its item page;
                ' index 0 takes it, and a missing row throws, which the Catch wraps.
                keyWhere = "OPD_ORDER_ITEM_CD = '" & ItemCode & "' "
                '該当データを探す
                XSDDr = PrintDataSet.Tables(DS_TABLE_NAME & CStr(xPage) & "_" & CStr(yPage)).Select(keyWhere)(0)

                ' Arguments go by position, so the store page arrives in the parameter named xPage
                ' and the item page in the one named yPage.
                setOrderQuant_Over18(XSDDr, readDr, PrintDataSet, StoreIndex, yPage, xPage)

            Next
            PrintDataSet.AcceptChanges()

        Catch ex As Exception
            Throw New Exception("発注数量格納メイン処理（18店舗以上）に失敗しました" & vbCrLf & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' 発注数量格納処理（18店舗以上）
    ''' </summary>
    ''' <param name="InputDr">出力データ行</param>
    ''' <param name="readDr">読取データ行</param>
    ''' <param name="PrintDataSet">帳票向けデータセット</param>
    ''' <param name="StoreIndex">店舗列番号</param>
    ''' <param name="xPage">Xページ</param>
    ''' <param name="yPage">Yページ</param>
    ''' <remarks></remarks>
    Private Sub setOrderQuant_Over18(ByRef InputDr As DataRow,
                                        ByVal readDr As DataRow,
                                        ByRef PrintDataSet As DataSet,
                                        ByVal StoreIndex As Integer,
                                        ByVal xPage As Integer,
                                        ByVal yPage As Integer)
        ' Adds one input row's quantity to its item's row on its store page: into the store/day
        ' cell, the service's day cell, the service's weekly total and the store's weekly total.
        ' Each target starts as DBNull, is set on first use and is summed after that. Here xPage
        ' carries the store page and yPage the item page, as the caller passes them.
        Try
            Dim WeekCode As Integer = 0
            Dim WeekColumn As Integer = 0
            Dim ColumnName As String = String.Empty
            Dim ordernum As Decimal = 0
            Dim sumOrdNum As Decimal = 0
            Dim binCalTtl As Decimal = 0
            Dim wCalnum As Decimal = 0
            Dim sumCalTtl As Decimal = 0
            Dim sumColumnName As String = String.Empty
            Dim WeekColumn_Calc As String = String.Empty

            ' OPL_FREE is a comma list whose fourth field is the delivery weekday code.
            If comFunc.DB2String(readDr("OPL_FREE")) <> String.Empty Then
                If comFunc.DB2String(readDr("OPL_FREE")).Split(",").Length >= 4 Then
                    WeekCode = GetIntegerItem(comFunc.DB2String(readDr("OPL_FREE")).Split(",")(3).ToString())
                End If
            End If

            ' A missing, non-numeric or zero code counts as Monday, code 1.
            If WeekCode = 0 Then
                WeekCode = 1
            End If

            ' Maps the weekday to its column counted from the start date. For a Wednesday start
            ' the map is 3->1, 4->2, 5->3, 6->4, 7->5, 1->6, 2->7, so code 1 lands in day column
            ' 6.
            WeekColumn = GetIntegerItem(htWeekCodeList(WeekCode))
            ColumnName = "ORDER_QUANT_" & CStr(StoreIndex) & "_" & CStr(WeekColumn)
            WeekColumn_Calc = "WEEK_FINL_DELV_CALC_" & CStr(StoreIndex)
            ordernum = GetDecimalItem(readDr("OPD_ORDER_QUANT"))

            ' Several input rows for the same item, store and day add up in one cell.
            If IsDBNull(InputDr(ColumnName)) Then
                comFunc.setObj2DrNoNull(InputDr, ColumnName, ordernum)
            Else

                sumOrdNum = GetDecimalItem(InputDr(ColumnName)) + ordernum
                comFunc.setObj2DrNoNull(InputDr, ColumnName, sumOrdNum)
            End If

            'BIN情報を加工する
            If comFunc.DB2String(readDr("OPL_DELV_SERVICE_CD")) = "01" Then
                ' Service code "01" feeds the first BIN set; any other value feeds the second.
                ColumnName = "BIN_CALC_1_" & CStr(WeekColumn)
                sumColumnName = "BIN_WEEK_CALC_1"
            Else
                ColumnName = "BIN_CALC_2_" & CStr(WeekColumn)
                sumColumnName = "BIN_WEEK_CALC_2"
            End If

            If IsDBNull(InputDr(ColumnName)) Then
                comFunc.setObj2DrNoNull(InputDr, ColumnName, ordernum)
            Else

                binCalTtl = GetDecimalItem(InputDr(ColumnName)) + ordernum
                comFunc.setObj2DrNoNull(InputDr, ColumnName, binCalTtl)
            End If


            If IsDBNull(InputDr(sumColumnName)) Then
                comFunc.setObj2DrNoNull(InputDr, sumColumnName, ordernum)
            Else
                wCalnum = GetDecimalItem(InputDr(sumColumnName)) + ordernum
                comFunc.setObj2DrNoNull(InputDr, sumColumnName, wCalnum)
            End If

            ' Weekly total of this store for this item, summed over all seven days.
            If IsDBNull(InputDr(WeekColumn_Calc)) Then
                comFunc.setObj2DrNoNull(InputDr, WeekColumn_Calc, ordernum)
            Else
                sumCalTtl = GetDecimalItem(InputDr(WeekColumn_Calc)) + ordernum
                comFunc.setObj2DrNoNull(InputDr, WeekColumn_Calc, sumCalTtl)
            End If

            ' For stores on a later store page, the service sums also go to the item's row on
            ' store page 1. That row's BIN columns therefore cover every store page, while a later
            ' page's row covers only its own stores.
            If xPage > 1 Then

                Dim selStr As String = String.Empty
                Dim XSDSelectDr As DataRow = Nothing

                Dim selDelvCode As String = comFunc.DB2String(readDr("OPL_FINL_DELV_CD"))
                Dim selCode As String = comFunc.DB2String(readDr("OPD_ORDER_ITEM_CD"))

                ' yPage holds the item page here, so the lookup below targets PAGE_TABLE_<item
                ' page>_1.
                selStr = "OPD_ORDER_ITEM_CD = '" & selCode & "' "
                '該当データを探す
                XSDSelectDr = PrintDataSet.Tables(DS_TABLE_NAME & CStr(yPage) & "_1").Select(selStr)(0)

                'BIN情報を加工する
                If comFunc.DB2String(readDr("OPL_DELV_SERVICE_CD")) = "01" Then
                    ColumnName = "BIN_CALC_1_" & CStr(WeekColumn)
                    sumColumnName = "BIN_WEEK_CALC_1"
                Else
                    ColumnName = "BIN_CALC_2_" & CStr(WeekColumn)
                    sumColumnName = "BIN_WEEK_CALC_2"
                End If

                If IsDBNull(XSDSelectDr(ColumnName)) Then
                    comFunc.setObj2DrNoNull(XSDSelectDr, ColumnName, ordernum)
                Else

                    binCalTtl = GetDecimalItem(XSDSelectDr(ColumnName)) + ordernum
                    comFunc.setObj2DrNoNull(XSDSelectDr, ColumnName, binCalTtl)
                End If

                If IsDBNull(XSDSelectDr(sumColumnName)) Then
                    comFunc.setObj2DrNoNull(XSDSelectDr, sumColumnName, ordernum)
                Else

                    wCalnum = GetDecimalItem(XSDSelectDr(sumColumnName)) + ordernum
                    comFunc.setObj2DrNoNull(XSDSelectDr, sumColumnName, wCalnum)
                End If

            End If

        Catch ex As Exception
            Throw New Exception("発注数量格納処理（18店舗以上）に失敗しました" & vbCrLf & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' key基礎情報入力処理。
    ''' </summary>
    ''' <param name="InputDr">入力行</param>
    ''' <param name="readDr">読み取りデータ行</param>
    ''' <remarks></remarks>
    Private Sub KeyBaseInfoInput(ByRef InputDr As DataRow, _
                                     readDr As DataRow)

        ' Fills the heading fields shared by all rows of a key and rebuilds htWeekCodeList for the
        ' row's start date. The headings cover the seller, the create date, the order start date,
        ' a closing date two days later, and seven delivery days with weekday names. Throws when
        ' the start date is empty.
        Try
            Dim OrderStDate As Date = Nothing
            Dim createDate As Date = Nothing
            Dim OrderEditDate As Date = Nothing
            Dim WeekDayCount As Integer = 0
            Dim WeekColumn As Integer = 0
            Dim SerachKeyColumn As String = String.Empty
            Dim OPD_GOODS_CATEG_CD As String = String.Empty

            SerachKeyColumn = comFunc.DB2String(readDr("OPL_SELLER_CD")) & "," & comFunc.DB2String(readDr("OPL_SCHEDULED_START_DATE")) & "," & comFunc.DB2String(readDr("OPL_DATA_CREATE_DATE"))

            '納品予定開始日の入力チェック
            If comFunc.DB2String(readDr("OPL_SCHEDULED_START_DATE")) = String.Empty Then
                Throw New Exception("納品予定開始日が入力されていないデータが存在します")
            End If

            ' The start date is an eight-digit yyyyMMdd number; the format mask inserts slashes so
            ' Date.Parse reads yyyy/MM/dd.
            OrderStDate = Date.Parse(Format(CInt(comFunc.DB2String(readDr("OPL_SCHEDULED_START_DATE"))), "0000/00/00"))
            ' Hyphens are removed and the first eight characters kept, so a yyyy-MM-dd create date
            ' with a time part yields the same yyyyMMdd number.
            createDate = Date.Parse(Format(CInt(Left(Replace(comFunc.DB2String(readDr("OPL_DATA_CREATE_DATE")), "-", String.Empty), 8)), "0000/00/00"))
            ' The closing date written to ORDER_EDIT_DATE_* is the start date plus two days.
            OrderEditDate = OrderStDate.AddDays(2)

            '共通情報を入れる
            '発注元コード
            comFunc.setObj2DrNoNull(InputDr, "OPL_SELLER_CD", readDr("OPL_SELLER_CD"))
            '発注元名称
            comFunc.setObj2DrNoNull(InputDr, "OPL_SELLER_NAME", readDr("OPL_SELLER_NAME"))
            '作成日付
            comFunc.setObj2DrNoNull(InputDr, "CREATE_DATE", readDr("OPL_DATA_CREATE_DATE"))
            '発注開始日付
            comFunc.setObj2DrNoNull(InputDr, "ORDER_START_DATE", readDr("OPL_SCHEDULED_START_DATE"))

            '作成日付追加
            comFunc.setObj2DrNoNull(InputDr, "CREATE_DATE_Y", CInt(Strings.Right(createDate.Year.ToString, 2)))

            ' The _Y value written just above is the last two digits of the year as a number, so a
            ' year ending in 05 is stored as 5; months and days are plain numbers.
            comFunc.setObj2DrNoNull(InputDr, "CREATE_DATE_M", createDate.Month)

            comFunc.setObj2DrNoNull(InputDr, "CREATE_DATE_D", createDate.Day)

            ' Weekday text is wrapped in full-width parentheses; the start and closing dates
            ' follow the same pattern.
            comFunc.setObj2DrNoNull(InputDr, "CREATE_DATE_W", "（" & DateAndTime.WeekdayName(DateAndTime.Weekday(createDate, FirstDayOfWeek.Sunday), False, FirstDayOfWeek.System) & "）")

            '発注開始日付追加
            comFunc.setObj2DrNoNull(InputDr, "ORDER_START_DATE_Y", CInt(Strings.Right(OrderStDate.Year.ToString, 2)))

            comFunc.setObj2DrNoNull(InputDr, "ORDER_START_DATE_M", OrderStDate.Month)

            comFunc.setObj2DrNoNull(InputDr, "ORDER_START_DATE_D", OrderStDate.Day)

            comFunc.setObj2DrNoNull(InputDr, "ORDER_START_DATE_W", "（" & DateAndTime.WeekdayName(DateAndTime.Weekday(OrderStDate, FirstDayOfWeek.Sunday), False, FirstDayOfWeek.System) & "）")

            '発注締め日付追加
            comFunc.setObj2DrNoNull(InputDr, "ORDER_EDIT_DATE_Y", CInt(Strings.Right(OrderEditDate.Year.ToString, 2)))

            comFunc.setObj2DrNoNull(InputDr, "ORDER_EDIT_DATE_M", OrderEditDate.Month)

            comFunc.setObj2DrNoNull(InputDr, "ORDER_EDIT_DATE_D", OrderEditDate.Day)

            comFunc.setObj2DrNoNull(InputDr, "ORDER_EDIT_DATE_W", "（" & DateAndTime.WeekdayName(DateAndTime.Weekday(OrderEditDate, FirstDayOfWeek.Sunday), False, FirstDayOfWeek.System) & "）")

            '発注開始日付の曜日コードを取得
            WeekDayCount = DateAndTime.Weekday(OrderStDate, FirstDayOfWeek.Sunday)
            '曜日を変形し、日曜日を7にする
            If WeekDayCount = 1 Then
                WeekDayCount = 7
            Else
                ' Every other day moves down one, so Wednesday's 4 becomes 3 in the Monday-first
                ' numbering.
                WeekDayCount = WeekDayCount - 1
            End If

            WeekColumn = WeekDayCount

            ' A fresh map on each call. The quantity methods read the one from the latest call,
            ' which fits a row only when that call used the same start date.
            htWeekCodeList = New IT2EXHashTable()

            '7日分の納品日を入れ、曜日を入れる
            For dayCount As Integer = 1 To 7

                ' Day n is the start date plus n-1 days, so the seven columns cover one week from
                ' the start date.
                comFunc.setObj2DrNoNull(InputDr, "DELV_DATE_" & CStr(dayCount), OrderStDate.AddDays(dayCount - 1).Day)

                ' htWeekDayList is looked up by the code as text, so names appear only if the code
                ' list's WEEKDAY codes are "1" to "7" in this Monday-first numbering.
                comFunc.setObj2DrNoNull(InputDr, "WEEK_DAY_" & CStr(dayCount), htWeekDayList(WeekColumn.ToString))

                comFunc.setObj2DrNoNull(InputDr, "WEEK_DAY_CODE_" & CStr(dayCount), WeekColumn.ToString)

                ' Weekday code -> day column; a Wednesday start first adds 3 -> 1.
                htWeekCodeList.Add(WeekColumn, dayCount)

                ' Wraps from Sunday 7 back to Monday 1.
                If WeekColumn = 7 Then
                    WeekColumn = 1
                Else
                    WeekColumn = WeekColumn + 1
                End If

            Next

        Catch ex As Exception
            Throw New Exception("キー共通情報作成に失敗しました" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' 店舗情報入力処理
    ''' </summary>
    ''' <param name="InputDr">入力行</param>
    ''' <param name="keystr">キー情報</param>
    ''' <param name="page">ページ番号</param>
    ''' <remarks></remarks>
    Private Sub KeyStoreInfoInput(ByRef InputDr As DataRow, _
                                  keystr As String, _
                                  page As Integer)

        ' Writes the store codes of one store page into FINL_DELV_NAME_1 to FINL_DELV_NAME_18,
        ' each into the column given by its "page:column" slot.
        Try
            Dim StoreCount As Integer = 0
            Dim storecodelist As New IT2EXHashTable
            storecodelist = KEY_STORE_LIST(keystr)

            ' All 18 columns are blanked first. Without this, rows copied from store page 1 would
            ' keep page-1 codes in the columns that a shorter later page leaves empty.
            For storeNumber As Integer = 1 To MAX_STORE
                comFunc.setObj2DrNoNull(InputDr, "FINL_DELV_NAME_" & CStr(storeNumber), System.DBNull.Value)
            Next

            For storecount = 0 To storecodelist.Count - 1

                ' Only slots whose page part equals page are written; the page part is text
                ' compared with the Integer page.
                If storecodelist.getItem(storecount).ToString().Split(":").Length = 2 AndAlso
                    storecodelist.getItem(storecount).ToString().Split(":")(0) = page Then

                    ' The value written is the store code itself, taken from the map key.
                    comFunc.setObj2DrNoNull(InputDr, "FINL_DELV_NAME_" & storecodelist.getItem(storecount).ToString().Split(":")(1), storecodelist.getKey(storecount).ToString())
                End If

            Next

        Catch ex As Exception
            Throw New Exception("店舗情報作成に失敗しました" & vbCrLf & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' 行情報作成処理
    ''' </summary>
    ''' <param name="InputDr">入力行</param>
    ''' <param name="readDr">読み取りデータ行</param>
    ''' <returns>処理結果</returns>
    ''' <remarks></remarks>
    Private Function RowInfoInput(ByRef InputDr As DataRow, _
                                     readDr As DataRow) As Boolean

        ' Copies an input row's item fields into an output row and splits the prices into
        ' three-digit groups for printing; OPL_FREE supplies the pack text and one extra field.
        Try
            Dim originalDec As String = String.Empty
            Dim sellDec As String = String.Empty
            Dim dDecF1 As String = String.Empty

            '共通デコードより、元の情報を取得する
            If CodeListFile <> String.Empty Then
                ' The code list is loaded again on every call; when CodeListFile is empty, the
                ' CodeList field keeps whatever it already held.
                CodeList = New clsCodeListXml(CodeListFile)
                CodeList.initCodeList()
            End If

            '発注品コード
            comFunc.setObj2DrNoNull(InputDr, "OPD_ORDER_ITEM_CD", readDr("OPD_ORDER_ITEM_CD"))
            '発注品名
            comFunc.setObj2DrNoNull(InputDr, "OPD_ITEM_NAME", readDr("OPD_ITEM_NAME"))
            '規格カナ
            comFunc.setObj2DrNoNull(InputDr, "OPD_ITEM_SPEC_KANA", readDr("OPD_ITEM_SPEC_KANA"))

            ' A DBNull unit code gives empty text; otherwise the code is decoded through the
            ' UNIT_CODE list when a code list is loaded, or copied as is.
            If IsDBNull(readDr("OPD_ORDER_UNIT_CD")) Then
                '発注単位コード
                comFunc.setObj2DrNoNull(InputDr, "OPD_ORDER_UNIT_CD", String.Empty)
            ElseIf Not IsNothing(CodeList) Then
                '発注単位コード
                comFunc.setObj2DrNoNull(InputDr, "OPD_ORDER_UNIT_CD", CodeList.getFindCodeToNoCode("UNIT_CODE", CStr(readDr("OPD_ORDER_UNIT_CD")), 1, ":"))
            Else
                '発注単位コード
                comFunc.setObj2DrNoNull(InputDr, "OPD_ORDER_UNIT_CD", readDr("OPD_ORDER_UNIT_CD"))
            End If
            '発注単位
            comFunc.setObj2DrNoNull(InputDr, "OPD_ORDER_UNIT", readDr("OPD_ORDER_UNIT"))
            '商品分類
            comFunc.setObj2DrNoNull(InputDr, "OPL_GOODS_CATEG_CD", readDr("OPL_GOODS_CATEG_CD"))

            '原単価、売単価を格納する
            If comFunc.DB2String(readDr("OPL_FREE")) <> String.Empty Then
                ' OPL_FREE field 5 (index 4) goes to OPL_FREE_1 only when at least five fields
                ' exist.
                If comFunc.DB2String(readDr("OPL_FREE")).Split(",").Length >= 5 Then
                    comFunc.setObj2DrNoNull(InputDr, "OPL_FREE_1", comFunc.DB2String(readDr("OPL_FREE")).Split(",")(4).ToString())
                End If
            End If

            originalDec = comFunc.DB2String(readDr("OPD_ORIGNL_PRICE"))
            sellDec = comFunc.DB2String(readDr("OPD_SELL_PRICE"))

            '原単価の小数点以下を格納する
            If originalDec.Split(".").Length > 1 Then
                ' Digits after the point are stored as a number, so a fraction "05" becomes 5;
                ' only the integer part is grouped below.
                comFunc.setObj2DrNoNull(InputDr, "ORIGNL_PRICE_4", CDec(originalDec.Split(".")(1)))
                originalDec = originalDec.Split(".")(0)
            End If

            ' The integer part is split into groups of three from the right. "1234567" gives _1
            ' "1", _2 "234" and _3 "567"; "12345" gives _2 "12" and _3 "345"; three digits or
            ' fewer go to _3 only.
            If Strings.Len(originalDec) > 3 Then
                If Strings.Len(originalDec) > 6 Then
                    comFunc.setObj2DrNoNull(InputDr, "ORIGNL_PRICE_3", Right(originalDec, 3))
                    comFunc.setObj2DrNoNull(InputDr, "ORIGNL_PRICE_2", Mid(originalDec, Strings.Len(originalDec) - 5, 3))
                    comFunc.setObj2DrNoNull(InputDr, "ORIGNL_PRICE_1", Mid(originalDec, 1, Strings.Len(originalDec) - 6))
                Else
                    comFunc.setObj2DrNoNull(InputDr, "ORIGNL_PRICE_3", Right(originalDec, 3))
                    comFunc.setObj2DrNoNull(InputDr, "ORIGNL_PRICE_2", Mid(originalDec, 1, Strings.Len(originalDec) - 3))
                End If
            Else
                comFunc.setObj2DrNoNull(InputDr, "ORIGNL_PRICE_3", originalDec)
            End If

            '売単価
            If Strings.Len(sellDec) > 3 Then
                ' The sell price is grouped the same way, without separating a decimal part first.
                If Strings.Len(sellDec) > 6 Then
                    comFunc.setObj2DrNoNull(InputDr, "SELL_PRICE_3", Right(sellDec, 3))
                    comFunc.setObj2DrNoNull(InputDr, "SELL_PRICE_2", Mid(sellDec, Strings.Len(sellDec) - 5, 3))
                    comFunc.setObj2DrNoNull(InputDr, "SELL_PRICE_1", Mid(sellDec, 1, Strings.Len(sellDec) - 6))
                Else
                    comFunc.setObj2DrNoNull(InputDr, "SELL_PRICE_3", Right(sellDec, 3))
                    comFunc.setObj2DrNoNull(InputDr, "SELL_PRICE_2", Mid(sellDec, 1, Strings.Len(sellDec) - 3))
                End If
            Else
                comFunc.setObj2DrNoNull(InputDr, "SELL_PRICE_3", sellDec)
            End If


            '入数量を格納する
            dDecF1 = String.Empty

            ' With at least three OPL_FREE fields, the first three joined by single spaces become
            ' OPL_FREE_2.
            If comFunc.DB2String(readDr("OPL_FREE")) <> String.Empty Then
                If comFunc.DB2String(readDr("OPL_FREE")).Split(",").Length >= 3 Then
                    dDecF1 = comFunc.DB2String(readDr("OPL_FREE")).Split(",")(0).ToString()
                    dDecF1 = dDecF1 + Space(1) + comFunc.DB2String(readDr("OPL_FREE")).Split(",")(1).ToString()
                    dDecF1 = dDecF1 + Space(1) + comFunc.DB2String(readDr("OPL_FREE")).Split(",")(2).ToString()

                    comFunc.setObj2DrNoNull(InputDr, "OPL_FREE_2", dDecF1)
                End If
            End If

        Catch ex As Exception
            Throw New Exception("行基本情報作成に失敗しました" & vbCrLf & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' 発注数量格納処理
    ''' </summary>
    ''' <param name="InputDr">出力データ行</param>
    ''' <param name="readDr">読取データ行</param>
    ''' <param name="keyStr">キー情報</param>
    ''' <remarks></remarks>
    Private Sub setOrderQuant(ByRef InputDr As DataRow, _
                                 readDr As DataRow, _
                                 keyStr As String)
        ' Single-table version of the quantity storage. It fills the same cells and totals as
        ' setOrderQuant_Over18 but reads the store column from KEY_STORE_LIST itself. There is no
        ' carry-over to another page, since every store fits on page 1.
        Try
            Dim WeekCode As Integer = 0
            Dim WeekColumn As Integer = 0
            Dim StoreIndex As Integer = 0
            Dim ColumnName As String = String.Empty
            Dim ordernum As Decimal = 0
            Dim sumOrdNum As Decimal = 0
            Dim binCalTtl As Decimal = 0
            Dim wCalnum As Decimal = 0
            Dim sumCalTtl As Decimal = 0
            Dim sumColumnName As String = String.Empty
            Dim WeekColumn_Calc As String = String.Empty

            If comFunc.DB2String(readDr("OPL_FREE")) <> String.Empty Then
                If comFunc.DB2String(readDr("OPL_FREE")).Split(",").Length >= 4 Then
                    WeekCode = GetIntegerItem(comFunc.DB2String(readDr("OPL_FREE")).Split(",")(3).ToString())
                End If
            End If

            If WeekCode = 0 Then
                WeekCode = 1
            End If

            ' Relies on the htWeekCodeList built by KeyBaseInfoInput for this key's start date.
            WeekColumn = GetIntegerItem(htWeekCodeList(WeekCode))

            Dim StoreNomberList As New IT2EXHashTable
            StoreNomberList = KEY_STORE_LIST(keyStr)
            ' Column part of the store's "page:column" slot; on this path every slot is on page 1.
            StoreIndex = GetIntegerItem(StoreNomberList(comFunc.DB2String(readDr("OPL_FINL_DELV_CD"))).ToString().Split(":")(1))

            ColumnName = "ORDER_QUANT_" & CStr(StoreIndex) & "_" & CStr(WeekColumn)
            WeekColumn_Calc = "WEEK_FINL_DELV_CALC_" & CStr(StoreIndex)

            ordernum = GetDecimalItem(readDr("OPD_ORDER_QUANT"))

            If IsDBNull(InputDr(ColumnName)) Then
                comFunc.setObj2DrNoNull(InputDr, ColumnName, ordernum)
            Else

                sumOrdNum = GetDecimalItem(InputDr(ColumnName)) + ordernum
                comFunc.setObj2DrNoNull(InputDr, ColumnName, sumOrdNum)
            End If

            'BIN情報を加工する
            If comFunc.DB2String(readDr("OPL_DELV_SERVICE_CD")) = "01" Then
                ColumnName = "BIN_CALC_1_" & CStr(WeekColumn)
                sumColumnName = "BIN_WEEK_CALC_1"
            Else
                ColumnName = "BIN_CALC_2_" & CStr(WeekColumn)
                sumColumnName = "BIN_WEEK_CALC_2"
            End If

            If IsDBNull(InputDr(ColumnName)) Then
                comFunc.setObj2DrNoNull(InputDr, ColumnName, ordernum)
            Else

                binCalTtl = GetDecimalItem(InputDr(ColumnName)) + ordernum
                comFunc.setObj2DrNoNull(InputDr, ColumnName, binCalTtl)
            End If

            If IsDBNull(InputDr(sumColumnName)) Then
                comFunc.setObj2DrNoNull(InputDr, sumColumnName, ordernum)
            Else

                wCalnum = GetDecimalItem(InputDr(sumColumnName)) + ordernum
                comFunc.setObj2DrNoNull(InputDr, sumColumnName, wCalnum)
            End If

            If IsDBNull(InputDr(WeekColumn_Calc)) Then
                comFunc.setObj2DrNoNull(InputDr, WeekColumn_Calc, ordernum)
            Else
                sumCalTtl = GetDecimalItem(InputDr(WeekColumn_Calc)) + ordernum
                comFunc.setObj2DrNoNull(InputDr, WeekColumn_Calc, sumCalTtl)
            End If

        Catch ex As Exception
            Throw New Exception("発注数量格納処理に失敗しました" & vbCrLf & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' 曜日情報取得処理
    ''' </summary>
    ''' <returns>曜日名を含むコードと番号のHash</returns>
    ''' <remarks></remarks>
    Private Function getWeekDayInfo() As IT2EXHashTable
        ' Reads CODE_OrderPlan.xml from CodeListFile's folder and returns each WEEKDAY code mapped
        ' to what getFindCodeToNoCode gives for it.
        Try
            Dim resultHash As New IT2EXHashTable

            ' Only the folder of CodeListFile is used; an unset CodeListFile leaves no folder, and
            ' Path.Combine throws.
            Dim codeXmlPath As String = IO.Path.Combine(IO.Path.GetDirectoryName(CodeListFile), CODE_LIST_XML)

            Dim CodeList As clsCodeListXml = Nothing
            If codeXmlPath <> String.Empty Then
                CodeList = New clsCodeListXml(codeXmlPath)
                CodeList.initCodeList()
            End If

            Dim rowData() As Object
            Dim readCodeNo As String = String.Empty
            rowData = CodeList.getCodeList("WEEKDAY", False)

            For rowCodeCount As Integer = 0 To rowData.Length - 1
                readCodeNo = rowData(rowCodeCount)
                resultHash.Add(readCodeNo, CodeList.getFindCodeToNoCode("WEEKDAY", readCodeNo, 1, ":"))
            Next

            Return resultHash

        Catch ex As Exception
            Throw New Exception("曜日情報取得に失敗しました" & vbCrLf & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' データセットリスト化処理（店情報）
    ''' </summary>
    ''' <param name="paraDs">データセット</param>
    ''' <remarks></remarks>
    Private Sub getListData(ByVal paraDs As DataSet)

        ' Fills KEY_LIST and KEY_STORE_LIST. Rows are sorted by key, then by store code. Each
        ' key's distinct stores are numbered in that order into slots of MAX_STORE per page,
        ' starting again at page 1, column 1 for each key.
        Try

            Dim readDr As DataRow
            Dim LastkeyStr As String = String.Empty '前キーコード
            Dim LastReadStr As String = String.Empty

            Dim StoreListHash As IT2EXHashTable = New IT2EXHashTable
            Dim ItemListHash As IT2EXHashTable = New IT2EXHashTable

            Dim indexCount As Integer = 1 '連番
            Dim pageCount As Integer = 1 'ページカウント

            ' Sorting by store code inside the key makes the slot order follow the store codes.
            For Each readDr In paraDs.Tables(0).Select(String.Empty, "OPL_SELLER_CD,OPL_SCHEDULED_START_DATE,OPL_DATA_CREATE_DATE,OPL_FINL_DELV_CD")

                Dim readStr As String = String.Empty

                readStr = comFunc.DB2String(readDr("OPL_SELLER_CD")) & _
                    "," & comFunc.DB2String(readDr("OPL_SCHEDULED_START_DATE")) & _
                    "," & comFunc.DB2String(readDr("OPL_DATA_CREATE_DATE"))

                ' A key change stores the previous key's map; the first row has no previous key to
                ' store.
                If readStr <> LastReadStr Then
                    If LastReadStr <> String.Empty Then
                        KEY_STORE_LIST.Add(LastReadStr, ItemListHash)
                        KEY_LIST.Add(LastReadStr)
                        pageCount = 1
                        indexCount = 1
                    End If

                    ' Despite its name, ItemListHash collects the stores of the current key here.
                    ItemListHash = New IT2EXHashTable

                End If

                If ItemListHash.Contains(comFunc.DB2String(readDr("OPL_FINL_DELV_CD"))) = False Then
                    '店+ページと番号の関連を取得する
                    ItemListHash.Add(comFunc.DB2String(readDr("OPL_FINL_DELV_CD")), CStr(pageCount) & ":" & CStr(indexCount))

                    'カウントする
                    If indexCount = MAX_STORE Then
                        ' After column 18 the next store starts a new page: the 18th store gets
                        ' "1:18", the 19th "2:1" and the 20th "2:2".
                        indexCount = 0
                        pageCount = pageCount + 1
                    End If

                    indexCount = indexCount + 1
                End If

                LastReadStr = readStr
            Next

            ' The last key is stored after the loop; with no input rows, this adds an empty key
            ' with an empty store map.
            KEY_LIST.Add(LastReadStr)

            If IsNothing(ItemListHash) = False Then
                KEY_STORE_LIST.Add(LastReadStr, ItemListHash)
            End If

        Catch ex As Exception
            Throw New Exception("店・商品情報取得に失敗しました" & vbCrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' データセットリスト化処理（商品情報）
    ''' </summary>
    ''' <param name="paraDs">データセット</param>
    ''' <remarks></remarks>
    Private Sub getItemListData(ByVal paraDs As DataSet)

        ' Fills KEY_ITEMS_LIST with each key's distinct item codes in BASE_SORT order; the index
        ' keeps counting across keys, and only the map size is read later.
        Try

            Dim readDr As DataRow
            Dim LastReadStr As String = String.Empty

            Dim ItemListHash As IT2EXHashTable = New IT2EXHashTable

            Dim indexCount As Integer = 1

            For Each readDr In paraDs.Tables(0).Select(String.Empty, BASE_SORT)

                Dim readStr As String = comFunc.DB2String(readDr("OPL_SELLER_CD")) & _
                    "," & comFunc.DB2String(readDr("OPL_SCHEDULED_START_DATE")) & _
                    "," & comFunc.DB2String(readDr("OPL_DATA_CREATE_DATE"))

                If readStr <> LastReadStr Then
                    If LastReadStr <> String.Empty Then
                        ' A key change stores the finished map of the previous key.
                        KEY_ITEMS_LIST.Add(LastReadStr, ItemListHash)
                    End If

                    ItemListHash = New IT2EXHashTable
                End If

                '新しいデータの場合、新しいIndexを割り当てる
                If ItemListHash.Contains(comFunc.DB2String(readDr("OPD_ORDER_ITEM_CD"))) = False Then

                    ItemListHash.Add(comFunc.DB2String(readDr("OPD_ORDER_ITEM_CD")), indexCount)
                    indexCount = indexCount + 1
                End If

                LastReadStr = readStr
            Next

            If IsNothing(ItemListHash) = False Then
                KEY_ITEMS_LIST.Add(LastReadStr, ItemListHash)
            End If

        Catch ex As Exception
            Throw New Exception("店・商品情報取得に失敗しました" & vbCrLf & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' 文字列情報取得処理。数値をテキストに変換する
    ''' </summary>
    ''' <param name="obj">変換前数値</param>
    ''' <returns>変換後文字列</returns>
    ''' <remarks></remarks>
    Private Function GetStringItem(obj As Object) As String
        ' DBNull and any exception give empty text; anything else gives its ToString.
        Try
            If IsDBNull(obj) Then
                Return String.Empty
            End If
            Return obj.ToString()

        Catch ex As Exception
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' 数値変換処理
    ''' </summary>
    ''' <param name="obj">変換前文字列</param>
    ''' <returns>変換後数値</returns>
    ''' <remarks></remarks>
    Private Function GetDecimalItem(obj As Object, _
                                    Optional OverFlowDec As Decimal = 0) As Decimal

        ' DBNull gives 0, and text that Decimal.TryParse accepts gives its value. Other text gives
        ' OverFlowDec, which is 0 unless passed, and an exception gives 0.
        Try
            Dim wkDec As Decimal = 0

            If IsDBNull(obj) Then
                '小数点データをリセットする
                Return 0
            ElseIf Decimal.TryParse(CStr(obj), wkDec) Then
                Return wkDec
            Else
                Return OverFlowDec
            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' 数値変換処理
    ''' </summary>
    ''' <param name="obj">変換前文字列</param>
    ''' <returns>変換後数値</returns>
    ''' <remarks></remarks>
    Private Function GetIntegerItem(obj As Object) As Integer

        ' Same pattern with Integer.TryParse, so text with a fraction such as "12.5" does not
        ' parse and gives 0.
        Try
            Dim wkInteger As Integer = 0

            If IsDBNull(obj) Then
                Return 0
            ElseIf Integer.TryParse(CStr(obj), wkInteger) Then
                Return wkInteger
            Else
                Return 0
            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' 日付変換処理
    ''' </summary>
    ''' <param name="obj">変換前文字列</param>
    ''' <returns>変換後日付</returns>
    ''' <remarks></remarks>
    Private Function GetDateItem(obj As Object) As Date

        ' DBNull, unparsable text or an exception give Nothing, which for Date is the default
        ' value DateTime.MinValue.
        Try
            Dim wkDate As Date = Nothing

            If IsDBNull(obj) Then
                Return Nothing
            ElseIf Date.TryParse(CStr(obj), wkDate) Then
                Return wkDate
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

#End Region

#Region "Methods - Public"

    ''' <summary>
    ''' 送信データ作成
    ''' </summary>
    ''' <param name="paraDs">　データセット</param>
    ''' <param name="strXsdFile">出力帳票向けＸＳＤファイル</param>
    ''' <param name="PrintDataSet">帳票向けデータセット</param>
    ''' <returns>Boolean 処理結果 正常(True)/エラー(False)</returns>
    ''' <remarks></remarks>
    Public Function setXsd(ByVal paraDs As DataSet,
                           ByVal strXsdFile As String,
                           ByRef PrintDataSet As DataSet) As Boolean

        ' Entry point. getListData must fill KEY_STORE_LIST before the store check, and the
        ' weekday names must exist before any heading row is built. Any failure, including the
        ' chained messages of the inner methods, is shown in a message box with its stack trace
        ' and returns False. PrintDataSet is replaced by a new dataset in every case.
        Try

            Dim headerHash As IT2EXHashTable = New IT2EXHashTable()

            Dim OverBaseFlag As Boolean = False

            'Xsdの読み込み
            PrintDataSet = New DataSet()
            ' The first table of this schema is the print table that both builders fill.
            PrintDataSet.ReadXmlSchema(strXsdFile)

            'Dictionary取得
            htWeekDayList = getWeekDayInfo()

            'リストへ変換する
            getListData(paraDs)

            '18店舗を超えての場合
            '超えての数量を確認する
            For StoreCount As Integer = 0 To KEY_STORE_LIST.Count - 1
                ' A single key with more than MAX_STORE stores switches the whole output, every
                ' key included, to the paged layout.
                If CType(KEY_STORE_LIST.getItem(StoreCount), IT2EXHashTable).Count > MAX_STORE Then
                    OverBaseFlag = True
                End If
            Next

            '18店舗を超えての場合
            If OverBaseFlag = True Then
                CreateXSDData_Over18(paraDs, PrintDataSet)

            Else
                CreateXSDData(paraDs, PrintDataSet)
            End If


            Return True


        Catch ex As Exception

            MsgBox("生鮮週間発注書出力エラー:" & ex.Message & vbCrLf & ex.StackTrace)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' 帳票データ作成件数処理（18店舗超えの場合）。
    ''' </summary>
    ''' <param name="paraDs">データセット</param>
    ''' <param name="PrintDataSet">帳票向けデータセット</param>
    ''' <returns>Boolean 処理結果 正常(True)/エラー(False)</returns>
    ''' <remarks></remarks>
    Private Function CreateXSDData_Over18(ByVal paraDs As DataSet,
                                          ByRef PrintDataSet As DataSet) As Boolean
        ' Builds each key's pages in a fresh clone of the schema and appends all their rows to
        ' PrintDataSet's first table.
        Try
            Dim InnerDataSet As New DataSet   '内部データ格納用
            Dim mainDataSet As New DataSet   '内部データ格納用

            '品名コード取得リスト化
            getItemListData(paraDs)

            ' Schema-only copy used as the template for each key.
            mainDataSet = PrintDataSet.Clone

            For Each KeyStr As String In KEY_LIST

                InnerDataSet = mainDataSet.Clone()

                ' OutputPage looks up the first table by this name and clones the other page
                ' tables from it.
                InnerDataSet.Tables(0).TableName = "PAGE_TABLE_1_1"
                'Xページのデータを渡す
                OutputPage(paraDs, InnerDataSet, KeyStr)

                ' Tables were added one item page at a time, with that page's store pages inside,
                ' so rows come out in PAGE_NO order: 1_1, 1_2, then 2_1, 2_2.
                For Each InnerTable As DataTable In InnerDataSet.Tables
                    For Each Dr As DataRow In InnerTable.Rows
                        ' ItemArray copies values, because a row cannot belong to two tables.
                        PrintDataSet.Tables(0).Rows.Add(Dr.ItemArray)
                    Next
                Next

                '新しいデータを生成する
                InnerDataSet.Dispose()
                InnerDataSet = Nothing

            Next


            Return True

        Catch ex As Exception
            Throw New Exception("データの作成・取得に失敗しました" & vbCrLf & ex.Message)
        End Try
    End Function


    ''' <summary>
    ''' 帳票データ作成件数処理。
    ''' </summary>
    ''' <param name="paraDs">データセット</param>
    ''' <param name="PrintDataSet">帳票向けデータセット</param>
    ''' <returns>Boolean 処理結果 正常(True)/エラー(False)</returns>
    ''' <remarks></remarks>
    Private Function CreateXSDData(ByVal paraDs As DataSet, _
                                   ByRef PrintDataSet As DataSet) As Boolean

        ' Single-table layout: one output row per item per key, with PAGE_NO counting keys from 1
        ' and SEQUENTIAL_NO starting again at 1 for each key. All quantity rows of the item are
        ' summed into that row before it is added.
        Try
            Dim LastRowCode As String = String.Empty  '前行の商品コード
            Dim ReadRowCode As String = String.Empty  'データセットから商品コードを取得してチェック用
            Dim LastSellerCode As String = String.Empty
            Dim ReadSellerCode As String = String.Empty
            Dim pageNo As Integer = 0
            Dim newXsdDr As DataRow = Nothing
            Dim CheckKea As New IT2EXHashTable
            Dim rowCount As Integer = 0

            Dim readDr As DataRow

            For Each readDr In paraDs.Tables(0).Select(String.Empty, BASE_SORT)

                ' LastSellerCode holds the current row's key and ReadSellerCode the previous
                ' row's.
                LastSellerCode = comFunc.DB2String(readDr("OPL_SELLER_CD")) & ","
                LastSellerCode = LastSellerCode & comFunc.DB2String(readDr("OPL_SCHEDULED_START_DATE")) & ","
                LastSellerCode = LastSellerCode & comFunc.DB2String(readDr("OPL_DATA_CREATE_DATE"))

                ReadRowCode = comFunc.DB2String(readDr("OPD_ORDER_ITEM_CD"))

                '新しいデータの場合、新しいデータに追加
                If LastRowCode <> ReadRowCode OrElse ReadSellerCode <> LastSellerCode Then
                    ' A new item or key closes the pending row; on the first input row there is
                    ' none yet, since LastRowCode is still empty.
                    If LastRowCode <> String.Empty Then
                        PrintDataSet.Tables(0).Rows.Add(newXsdDr)

                    End If

                    ' The row stays detached until it is added, and quantities accumulate on it
                    ' meanwhile.
                    newXsdDr = PrintDataSet.Tables(0).NewRow()

                    ' A new key starts a new page and restarts the row count.
                    If ReadSellerCode <> LastSellerCode Then
                        pageNo = pageNo + 1
                        rowCount = 1
                    End If

                    comFunc.setObj2DrNoNull(newXsdDr, "PAGE_NO", pageNo)
                    comFunc.setObj2DrNoNull(newXsdDr, "SEQUENTIAL_NO", rowCount)

                    KeyBaseInfoInput(newXsdDr, readDr)
                    KeyStoreInfoInput(newXsdDr, LastSellerCode, 1)

                    RowInfoInput(newXsdDr, readDr)

                    rowCount = rowCount + 1
                End If

                ' Every input row adds its quantity, including the one that opened the row.
                setOrderQuant(newXsdDr, readDr, LastSellerCode)

                ReadSellerCode = LastSellerCode
                LastRowCode = ReadRowCode
            Next

            '最後行が追加されないため追加する
            If IsNothing(newXsdDr) = False Then
                PrintDataSet.Tables(0).Rows.Add(newXsdDr)
            End If
            Return True

        Catch ex As Exception
            Throw New Exception("データの作成・取得に失敗しました" & vbCrLf & ex.Message)
        End Try

    End Function

#End Region

End Class
