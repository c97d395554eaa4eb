''' <summary>
''' Turns a flat data set of order lines into a picking-list data set in which each printed row
''' holds one group's header columns and up to seven store lines side by side in numbered slot
''' columns, or nine for TALMEBEX. setXsd first sorts the source rows in a chain-specific field
''' order. It then walks them once to open, fill and close printed rows, summing shipped quantities
''' per group into two hashtables. A second walk over the printed rows rebuilds each group key and
''' copies the stored totals into ITEM_TOTAL_QUANT and ITEM_TOTAL_UNIT_QUANT. CHAIN_MODE, then
''' CHAIN_CODE, then the constructor's ItemCodeMode choose the sort, key and slot count, so
''' CHAIN_MODE, CHAIN_CODE and CodeListFile must be set before setXsd runs.
''' </summary>
Public Class clsPickingOrderPickXXsd
    ''' <summary>
    ''' Path of the code-list file, read once at the start of each setXsd call; it only decides
    ''' whether delivery service, goods category, route and some spec kana codes are translated
    ''' while the printed rows are filled.
    ''' </summary>
    Public CodeListFile As String
    ''' <summary>
    ''' Fixed at construction and used in both passes of setXsd, so the sort order, the first-pass
    ''' item key and the second-pass item key all follow the same setting.
    ''' </summary>
    Private ItemCodeMode As Integer
    ''' <summary>
    ''' Backing field of CHAIN_MODE; it is compared against the MainDBAccess chain constants to pick
    ''' the sort order, the group key and the number of store slots.
    ''' </summary>
    Private chainMode As Integer
    ''' <summary>
    ''' Backing field of CHAIN_CODE; only the exact string "7000000000003" changes behaviour, and
    ''' any other value, including Nothing, takes the Case Else paths.
    ''' </summary>
    Private chainCode As String
    ''' <summary>
    ''' Reassigned for every source row from CHAIN_MODE.
    ''' </summary>
    Private maxMise As Integer = 7
    ''' <summary>
    ''' ItemCodeMode picks the item key column for chains without their own rule. 1 uses the order
    ''' item code, 2 the supplier item code, and any other value the GTIN.
    ''' </summary>
    Public Sub New(ByVal paraItemCodeMode As Integer)
        ' Stored once; the class exposes no way to change it later, so a different item key column
        ' needs a new instance.
        ItemCodeMode = paraItemCodeMode
    End Sub
    Public Property CHAIN_MODE() As Integer
        Get
            Return chainMode
        End Get
        Set(ByVal Value As Integer)
            chainMode = Value
        End Set
    End Property
    Public Property CHAIN_CODE() As String
        Get
            Return chainCode
        End Get
        Set(ByVal Value As String)
            chainCode = Value
        End Set
    End Property
    ''' <summary>
    ''' Fills PrintDataSet with one row per group and up to maxMise stores side by side, then writes
    ''' the item totals into every row. Returns False after showing a message box on any error.
    ''' </summary>
    Public Function setXsd(ByVal paraDs As System.Data.DataSet, ByVal strXsdFile As String, ByRef PrintDataSet As System.Data.DataSet) As Boolean
        ' PrintDataSet is ByRef and is replaced early in the Try block, so on a later failure the
        ' caller's variable already refers to the new, partly filled data set even though False is
        ' returned.
        Try
            ' dr is reused in both passes, first for sorted source rows and then for printed rows;
            ' preDr is the printed row being built, which stays detached until the next group
            ' opens or the loop ends.
            Dim dr, preDr As System.Data.DataRow
            ' Both previous keys start as Nothing, so the first source row always differs from
            ' them unless its own keys are empty strings.
            Dim preChkPOL_TRADE_NUMBER, preChkPOD_ITEM_CD As String
            Dim totalQuant, totalUnitQuant, preTotalQuantB, unitQuant, totalOrderQuant, totalOrderUnitQuant As Decimal
            ' misecnt counts the slots already filled in preDr and so decides the next slot
            ' suffix; i counts the source rows handled so far.
            Dim misecnt, i As Integer

            ' Holds the sorted copy of the source rows; Select with an empty filter returns every
            ' row of the first table in the given sort order.
            Dim drArr() As System.Data.DataRow
            Dim chkPOL_TRADE_NUMBER, chkPOD_ITEM_CD As String
            ' Helper for reading nullable fields as strings and writing values into printed rows;
            ' one instance serves both passes.
            Dim funcDataSet As New WeldeVio.ClsFuncDataSet
            ' Group key rebuilt in the second pass from the printed row; it must equal the
            ' first-pass trade key followed by the item key.
            Dim tempItemCD As String
            'コードリストキャッシュ用
            Dim htChkCodeTotalQuant, htChkCodeTotalUnitQuant As New Hashtable()
            Dim clsCodeList As WeldeVio.clsCodeListXml
            ' VB treats Nothing like an empty string in this comparison, so either one leaves
            ' clsCodeList as Nothing and the codes untranslated.
            If CodeListFile <> String.Empty Then
                ' Created only when a file is named; every translation branch below checks for
                ' Nothing first and otherwise copies the raw code.
                clsCodeList = New WeldeVio.clsCodeListXml(CodeListFile)
                ' Called before any lookup, so the lists are loaded once for the whole call rather
                ' than per row.
                clsCodeList.initCodeList()
            End If
            '帳票データセットを宣言
            PrintDataSet = New System.Data.DataSet()
            'スキーマをロード
            PrintDataSet.ReadXmlSchema(strXsdFile)

            ' Rows must be sorted on the fields that make up the trade and item keys below, so
            ' that each group arrives as one unbroken run.
            Select Case CHAIN_MODE
                ' Each sort order lists the trade key fields first and the item key fields after
                ' them, so rows of one printed group arrive next to each other.
                Case IT2GlobalVars.MainDBAccess.CHAIN_MODE.ZALNONIX_SWEETS
                    drArr = paraDs.Tables(0).Select("", "POL_BUYER_CD, POL_SELLER_CD, POL_DIRCT_DELV_CD, POL_CORRECT_DIRCT_DELV_DATE, POL_FINL_DELV_DATE, POL_DELV_SERVICE_CD, POL_TRADE_NUMBER, POL_ADD_TRADE_NUMBER, POD_ORDER_ITEM_CD, POD_GTIN, POD_FINL_DELV_CD")
                Case IT2GlobalVars.MainDBAccess.CHAIN_MODE.BRAREMEX
                    drArr = paraDs.Tables(0).Select("", "POL_SELLER_CD, POL_BUYER_CD, POL_DIRCT_DELV_CD, POL_TRADE_NUMBER, POL_FINL_DELV_DATE, POL_ORDER_DATE, POL_MAJOR_CATEG, POL_SUB_MAJOR_CATEG, POL_DELV_SERVICE_CD, POD_ORDER_ITEM_CD, POD_GTIN, POD_ITEM_KANA, POD_ITEM_SPEC_KANA, POD_ORDER_UNIT, POD_FINL_DELV_CD")
                ' TALMEBEX has no sort case of its own, so its rows are sorted by the chain code
                ' rule or by the ItemCodeMode order below.
                Case Else
                    Select Case CHAIN_CODE
                        ' Only this chain code gets the longer sort order that includes route,
                        ' goods category, free kana, use and shape fields.
                        Case "7000000000003"
                            drArr = paraDs.Tables(0).Select("", "POL_BUYER_CD, POL_SELLER_CD, POL_ADD_TRADE_NUMBER, POL_DIRCT_DELV_CD, POL_DELV_SERVICE_CD, POL_ROUTE_CD,POL_MAJOR_CATEG, POL_ORDER_DATE, POL_FINL_DELV_DATE, POL_GOODS_CATEG_CD, POL_FREE_KANA, POD_ORDER_ITEM_CD, POD_USE, POD_ITEM_SPEC_KANA, POD_SHAPE_CD, POD_ADD_LINE_NO")
                        Case Else
                            ' The chosen item column takes the same place in each sort order;
                            ' values 0 and any value other than 1 and 2 both sort by GTIN.
                            Select Case ItemCodeMode
                                Case 0
                                    drArr = paraDs.Tables(0).Select("", "POL_BUYER_CD, POL_SELLER_CD, POL_SHIP_CD, POL_FINL_DELV_DATE, POL_TRADE_NUMBER, POD_ITEM_SPEC, POD_ITEM_NAME, POD_GTIN, POD_ADD_LINE_NO, POD_ORDER_UNIT")
                                Case 1
                                    drArr = paraDs.Tables(0).Select("", "POL_BUYER_CD, POL_SELLER_CD, POL_SHIP_CD, POL_FINL_DELV_DATE, POL_TRADE_NUMBER, POD_ITEM_SPEC, POD_ITEM_NAME, POD_ORDER_ITEM_CD, POD_ADD_LINE_NO, POD_ORDER_UNIT")
                                Case 2
                                    drArr = paraDs.Tables(0).Select("", "POL_BUYER_CD, POL_SELLER_CD, POL_SHIP_CD, POL_FINL_DELV_DATE, POL_TRADE_NUMBER, POD_ITEM_SPEC, POD_ITEM_NAME, POD_SUPP_ITEM_CD, POD_ADD_LINE_NO, POD_ORDER_UNIT")
                                Case Else
                                    drArr = paraDs.Tables(0).Select("", "POL_BUYER_CD, POL_SELLER_CD, POL_SHIP_CD, POL_FINL_DELV_DATE, POL_TRADE_NUMBER, POD_ITEM_SPEC, POD_ITEM_NAME, POD_GTIN, POD_ADD_LINE_NO, POD_ORDER_UNIT")
                            End Select
                    End Select
            End Select
            ' One pass over the sorted rows; the group keys are built, then the current printed
            ' row is closed or continued, then a slot is filled and the totals grow.
            For Each dr In drArr
                Select Case CHAIN_MODE
                    ' The values are joined with no separator, so the key is the plain
                    ' concatenation; for example buyer "B1", seller "S2" and empty other fields
                    ' give "B1S2".
                    Case IT2GlobalVars.MainDBAccess.CHAIN_MODE.ZALNONIX_SWEETS
                        ' The fields and their order in these keys must stay the same as in the
                        ' second pass, or the total lookups miss.
                        chkPOL_TRADE_NUMBER = funcDataSet.DB2String(dr("POL_BUYER_CD")) & _
                                         funcDataSet.DB2String(dr("POL_SELLER_CD")) & _
                                         funcDataSet.DB2String(dr("POL_DIRCT_DELV_CD")) & _
                                         funcDataSet.DB2String(dr("POL_CORRECT_DIRCT_DELV_DATE")) & _
                                         funcDataSet.DB2String(dr("POL_FINL_DELV_DATE")) & _
                                         funcDataSet.DB2String(dr("POL_DELV_SERVICE_CD")) & _
                                         funcDataSet.DB2String(dr("POL_TRADE_NUMBER")) & _
                                         funcDataSet.DB2String(dr("POL_ADD_TRADE_NUMBER"))
                    ' BRAREMEX puts the seller before the buyer and ends with the delivery service
                    ' code, matching the field order of its sort.
                    Case IT2GlobalVars.MainDBAccess.CHAIN_MODE.BRAREMEX
                        chkPOL_TRADE_NUMBER = funcDataSet.DB2String(dr("POL_SELLER_CD")) & _
                                         funcDataSet.DB2String(dr("POL_BUYER_CD")) & _
                                         funcDataSet.DB2String(dr("POL_DIRCT_DELV_CD")) & _
                                         funcDataSet.DB2String(dr("POL_TRADE_NUMBER")) & _
                                         funcDataSet.DB2String(dr("POL_FINL_DELV_DATE")) & _
                                         funcDataSet.DB2String(dr("POL_ORDER_DATE")) & _
                                         funcDataSet.DB2String(dr("POL_MAJOR_CATEG")) & _
                                         funcDataSet.DB2String(dr("POL_SUB_MAJOR_CATEG")) & _
                                         funcDataSet.DB2String(dr("POL_DELV_SERVICE_CD"))
                    ' TALMEBEX needs its own trade key here even though it shares the general
                    ' sort, because its key takes in the category, order date and free kana
                    ' fields.
                    Case IT2GlobalVars.MainDBAccess.CHAIN_MODE.TALMEBEX
                        Select Case CHAIN_CODE
                            Case "7000000000003"
                                chkPOL_TRADE_NUMBER = funcDataSet.DB2String(dr("POL_BUYER_CD")) & _
                                              funcDataSet.DB2String(dr("POL_SELLER_CD")) & _
                                              funcDataSet.DB2String(dr("POL_ADD_TRADE_NUMBER")) & _
                                              funcDataSet.DB2String(dr("POL_DIRCT_DELV_CD")) & _
                                              funcDataSet.DB2String(dr("POL_DIRCT_DELV_CD")) & _
                                              funcDataSet.DB2String(dr("POL_DELV_SERVICE_CD")) & _
                                              funcDataSet.DB2String(dr("POL_ROUTE_CD")) & _
                                              funcDataSet.DB2String(dr("POL_MAJOR_CATEG")) & _
                                              funcDataSet.DB2String(dr("POL_ORDER_DATE")) & _
                                              funcDataSet.DB2String(dr("POL_FINL_DELV_DATE")) & _
                                              funcDataSet.DB2String(dr("POL_GOODS_CATEG_CD")) & _
                                              funcDataSet.DB2String(dr("POL_FREE_KANA"))
                            Case Else
                                ' Other TALMEBEX chains key on the ship code, trade number,
                                ' categories, dates and the item spec.
                                chkPOL_TRADE_NUMBER = funcDataSet.DB2String(dr("POL_BUYER_CD")) & _
                                              funcDataSet.DB2String(dr("POL_SELLER_CD")) & _
                                              funcDataSet.DB2String(dr("POL_SHIP_CD")) & _
                                              funcDataSet.DB2String(dr("POL_TRADE_NUMBER")) & _
                                              funcDataSet.DB2String(dr("POL_MAJOR_CATEG")) & _
                                              funcDataSet.DB2String(dr("POL_ORDER_DATE")) & _
                                              funcDataSet.DB2String(dr("POL_FINL_DELV_DATE")) & _
                                              funcDataSet.DB2String(dr("POD_ITEM_SPEC")) & _
                                              funcDataSet.DB2String(dr("POL_GOODS_CATEG_CD")) & _
                                              funcDataSet.DB2String(dr("POL_FREE_KANA"))
                        End Select
                    Case Else
                        ' For the remaining chains the trade key already contains the item name,
                        ' order item code, additional line number and order unit, so these also
                        ' split groups.
                        chkPOL_TRADE_NUMBER = funcDataSet.DB2String(dr("POL_BUYER_CD")) & _
                                         funcDataSet.DB2String(dr("POL_SELLER_CD")) & _
                                         funcDataSet.DB2String(dr("POL_SHIP_CD")) & _
                                         funcDataSet.DB2String(dr("POL_FINL_DELV_DATE")) & _
                                         funcDataSet.DB2String(dr("POL_TRADE_NUMBER")) & _
                                         funcDataSet.DB2String(dr("POD_ITEM_SPEC")) & _
                                         funcDataSet.DB2String(dr("POD_ITEM_NAME")) & _
                                         funcDataSet.DB2String(dr("POD_ORDER_ITEM_CD")) & _
                                         funcDataSet.DB2String(dr("POD_ADD_LINE_NO")) & _
                                         funcDataSet.DB2String(dr("POD_ORDER_UNIT"))
                End Select

                Select Case CHAIN_MODE
                    Case IT2GlobalVars.MainDBAccess.CHAIN_MODE.ZALNONIX_SWEETS
                        ' ZALNONIX_SWEETS matches items on the order item code and the GTIN
                        ' together.
                        chkPOD_ITEM_CD = funcDataSet.DB2String(dr("POD_ORDER_ITEM_CD")) & _
                                         funcDataSet.DB2String(dr("POD_GTIN"))
                    Case IT2GlobalVars.MainDBAccess.CHAIN_MODE.BRAREMEX
                        ' BRAREMEX adds the item kana, spec kana and order unit, so an item with
                        ' the same codes but a different unit opens a new printed row.
                        chkPOD_ITEM_CD = funcDataSet.DB2String(dr("POD_ORDER_ITEM_CD")) & _
                                         funcDataSet.DB2String(dr("POD_GTIN")) & _
                                         funcDataSet.DB2String(dr("POD_ITEM_KANA")) & _
                                         funcDataSet.DB2String(dr("POD_ITEM_SPEC_KANA")) & _
                                         funcDataSet.DB2String(dr("POD_ORDER_UNIT"))
                    Case Else
                        Select Case CHAIN_CODE
                            Case "7000000000003"
                                ' For this chain code the item key combines the order item code,
                                ' use, spec kana and shape code.
                                chkPOD_ITEM_CD = funcDataSet.DB2String(dr("POD_ORDER_ITEM_CD")) & _
                                                funcDataSet.DB2String(dr("POD_USE")) & _
                                                funcDataSet.DB2String(dr("POD_ITEM_SPEC_KANA")) & _
                                                funcDataSet.DB2String(dr("POD_SHAPE_CD"))
                            Case Else
                                ' The column read here must match the one the sort used for the
                                ' same ItemCodeMode, or rows of one item may not arrive together.
                                Select Case ItemCodeMode
                                    Case 0
                                        chkPOD_ITEM_CD = funcDataSet.DB2String(dr("POD_GTIN"))
                                    Case 1
                                        chkPOD_ITEM_CD = funcDataSet.DB2String(dr("POD_ORDER_ITEM_CD"))
                                    Case 2
                                        chkPOD_ITEM_CD = funcDataSet.DB2String(dr("POD_SUPP_ITEM_CD"))
                                    Case Else
                                        chkPOD_ITEM_CD = funcDataSet.DB2String(dr("POD_GTIN"))
                                End Select
                        End Select
                End Select

                ' TALMEBEX rows hold nine store slots, all other chains seven.
                If CHAIN_MODE = IT2GlobalVars.MainDBAccess.CHAIN_MODE.TALMEBEX Then
                    ' The slot count is set before the overflow test below, so the first source
                    ' row already uses the right limit.
                    maxMise = 9
                Else
                    maxMise = 7
                End If
                ' A printed row is closed when the trade key or the item key changes, or when all
                ' maxMise store slots are full. With maxMise 7 and ten stores for one item, the
                ' first row holds slots 1 to 7 and a second row holds slots 1 to 3. Totals are not
                ' reset on such an overflow, so both rows later get the total of all ten.
                If chkPOL_TRADE_NUMBER <> preChkPOL_TRADE_NUMBER Or chkPOD_ITEM_CD <> preChkPOD_ITEM_CD Or misecnt >= maxMise Then
                    ' i is zero only before the first source row, when there is no printed row to
                    ' add yet.
                    If i > 0 Then

                        ' The finished row is added before any total is stored, so an overflow row
                        ' is also added here even though its group goes on.
                        PrintDataSet.Tables(0).Rows.Add(preDr)

                        ' Tells a key change apart from a pure slot overflow; only a key change
                        ' closes the group's totals.
                        If chkPOL_TRADE_NUMBER <> preChkPOL_TRADE_NUMBER Or chkPOD_ITEM_CD <> preChkPOD_ITEM_CD Then
                            ' Hashtable.Add throws when the key already exists. A key that comes
                            ' back after another key has started therefore ends in the Catch
                            ' block, so the sort above must keep rows with equal keys next to each
                            ' other.
                            htChkCodeTotalQuant.Add(preChkPOL_TRADE_NUMBER & preChkPOD_ITEM_CD, totalQuant)
                            htChkCodeTotalUnitQuant.Add(preChkPOL_TRADE_NUMBER & preChkPOD_ITEM_CD, totalUnitQuant)
                            ' Totals are reset only on a real key change, never on a slot
                            ' overflow.
                            totalQuant = 0
                            totalUnitQuant = 0
                            ' The ordered quantity sums are cleared with the shipped ones, so the
                            ' BRAREMEX running sums restart for each group.
                            totalOrderQuant = 0
                            totalOrderUnitQuant = 0
                        End If

                    End If
                    ' The previous keys are updated on overflow too, where they keep the same
                    ' value.
                    preChkPOL_TRADE_NUMBER = chkPOL_TRADE_NUMBER
                    preChkPOD_ITEM_CD = chkPOD_ITEM_CD
                    ' misecnt returns to zero here and is raised before the slots are written, so
                    ' slot numbers start at 1.
                    misecnt = 0

                    ' Header columns are copied from the source row that opens the printed row, so
                    ' overflow rows repeat them. Only columns that exist in both tables are
                    ' copied.
                    preDr = PrintDataSet.Tables(0).NewRow
                    Dim k As Integer
                    ' Every source column is checked by name, so columns that exist only in the
                    ' source are skipped without error.
                    For k = 0 To paraDs.Tables(0).Columns.Count - 1
                        ' Printed columns with no match in the source keep their NewRow defaults
                        ' unless a slot or total write below fills them.
                        If PrintDataSet.Tables(0).Columns.Contains(paraDs.Tables(0).Columns(k).ColumnName) Then
                            ' A null code becomes an empty string. Without a code list the raw
                            ' code is kept.
                            If paraDs.Tables(0).Columns(k).ColumnName.ToUpper = "POL_DELV_SERVICE_CD" Then
                                If IsDBNull(dr(paraDs.Tables(0).Columns(k).ColumnName)) Then
                                    funcDataSet.setObj2DrNoNull(preDr, paraDs.Tables(0).Columns(k).ColumnName, "")
                                ElseIf Not IsNothing(clsCodeList) Then
                                    ' The raw code goes in as a string through CStr and the
                                    ' code-list result replaces it in the printed row.
                                    funcDataSet.setObj2DrNoNull(preDr, paraDs.Tables(0).Columns(k).ColumnName, clsCodeList.getFindCodeToNoCode("DELV_SERVICE_CODE", CStr(dr(paraDs.Tables(0).Columns(k).ColumnName)), 11, ":"))
                                Else
                                    funcDataSet.setObj2DrNoNull(preDr, paraDs.Tables(0).Columns(k).ColumnName, dr(paraDs.Tables(0).Columns(k).ColumnName))
                                End If
                            ElseIf paraDs.Tables(0).Columns(k).ColumnName.ToUpper = "POL_GOODS_CATEG_CD" Then
                                If IsDBNull(dr(paraDs.Tables(0).Columns(k).ColumnName)) Then
                                    funcDataSet.setObj2DrNoNull(preDr, paraDs.Tables(0).Columns(k).ColumnName, "")
                                ElseIf Not IsNothing(clsCodeList) Then
                                    funcDataSet.setObj2DrNoNull(preDr, paraDs.Tables(0).Columns(k).ColumnName, clsCodeList.getFindCodeToNoCode("GOODS_CATEGORY", CStr(dr(paraDs.Tables(0).Columns(k).ColumnName)), 11, ":"))
                                Else
                                    funcDataSet.setObj2DrNoNull(preDr, paraDs.Tables(0).Columns(k).ColumnName, dr(paraDs.Tables(0).Columns(k).ColumnName))
                                End If
                            ElseIf paraDs.Tables(0).Columns(k).ColumnName.ToUpper = "POD_ITEM_SPEC_KANA" Then
                                ' The spec kana is translated through the TAXTYPE_CODE list only
                                ' for this chain code. Other chains keep the raw value.
                                If CHAIN_CODE = "7000000000003" Then
                                    If IsDBNull(dr(paraDs.Tables(0).Columns(k).ColumnName)) Then
                                        funcDataSet.setObj2DrNoNull(preDr, paraDs.Tables(0).Columns(k).ColumnName, "")
                                    ElseIf Not IsNothing(clsCodeList) Then
                                        funcDataSet.setObj2DrNoNull(preDr, paraDs.Tables(0).Columns(k).ColumnName, clsCodeList.getFindCodeToNoCode("TAXTYPE_CODE", CStr(dr(paraDs.Tables(0).Columns(k).ColumnName)), 11, ":"))
                                    Else
                                        funcDataSet.setObj2DrNoNull(preDr, paraDs.Tables(0).Columns(k).ColumnName, dr(paraDs.Tables(0).Columns(k).ColumnName))
                                    End If
                                Else
                                    ' For other chains the spec kana is copied as it is, nulls
                                    ' included, so the second pass reads it unsplit.
                                    funcDataSet.setObj2DrNoNull(preDr, paraDs.Tables(0).Columns(k).ColumnName, dr(paraDs.Tables(0).Columns(k).ColumnName))
                                End If
                            ElseIf paraDs.Tables(0).Columns(k).ColumnName.ToUpper = "POL_ROUTE_CD" Then
                                If IsDBNull(dr(paraDs.Tables(0).Columns(k).ColumnName)) Then
                                    funcDataSet.setObj2DrNoNull(preDr, paraDs.Tables(0).Columns(k).ColumnName, "")
                                ElseIf Not IsNothing(clsCodeList) Then
                                    funcDataSet.setObj2DrNoNull(preDr, paraDs.Tables(0).Columns(k).ColumnName, clsCodeList.getFindCodeToNoCode("ROUTE_CODE", CStr(dr(paraDs.Tables(0).Columns(k).ColumnName)), 11, ":"))
                                Else
                                    funcDataSet.setObj2DrNoNull(preDr, paraDs.Tables(0).Columns(k).ColumnName, dr(paraDs.Tables(0).Columns(k).ColumnName))
                                End If
                            Else
                                ' All other shared columns are copied unchanged from the row that
                                ' opened the printed row.
                                funcDataSet.setObj2DrNoNull(preDr, paraDs.Tables(0).Columns(k).ColumnName, dr(paraDs.Tables(0).Columns(k).ColumnName))
                            End If
                        End If
                    Next
                End If

                ' i only shows whether a printed row has been opened.
                i = i + 1
                ' Raised for every source row, so with three stores for one item the slots used
                ' are _1, _2 and _3 of one printed row.
                misecnt = misecnt + 1

                ' Slot columns are suffixed with misecnt, from _1 to _maxMise.
                funcDataSet.setObj2DrNoNull(preDr, "POD_INDEX_CHILD_" & misecnt.ToString, dr("POD_INDEX_CHILD"))
                funcDataSet.setObj2DrNoNull(preDr, "POD_LINE_NO_" & misecnt.ToString, dr("POD_LINE_NO"))
                funcDataSet.setObj2DrNoNull(preDr, "POD_DELV_LINE_NO_" & misecnt.ToString, dr("POD_DELV_LINE_NO"))
                funcDataSet.setObj2DrNoNull(preDr, "POD_FINL_DELV_CD_" & misecnt.ToString, dr("POD_FINL_DELV_CD"))
                funcDataSet.setObj2DrNoNull(preDr, "POD_FINL_DELV_GLN_" & misecnt.ToString, dr("POD_FINL_DELV_GLN"))
                funcDataSet.setObj2DrNoNull(preDr, "POD_FINL_DELV_NAME_" & misecnt.ToString, dr("POD_FINL_DELV_NAME"))
                funcDataSet.setObj2DrNoNull(preDr, "POD_FINL_DELV_KANA_" & misecnt.ToString, dr("POD_FINL_DELV_KANA"))
                funcDataSet.setObj2DrNoNull(preDr, "POD_DELV_SELL_PRICE_" & misecnt.ToString, dr("POD_DELV_SELL_PRICE"))
                funcDataSet.setObj2DrNoNull(preDr, "POD_DELV_AMOUNT_SELL_PRICE_" & misecnt.ToString, dr("POD_DELV_AMOUNT_SELL_PRICE"))
                funcDataSet.setObj2DrNoNull(preDr, "POD_DELV_SHIP_SELL_PRICE_" & misecnt.ToString, dr("POD_DELV_SHIP_SELL_PRICE"))
                funcDataSet.setObj2DrNoNull(preDr, "POD_DELV_SHIP_AMOUNT_SELL_PRICE_" & misecnt.ToString, dr("POD_DELV_SHIP_AMOUNT_SELL_PRICE"))
                funcDataSet.setObj2DrNoNull(preDr, "POD_DELV_ORDER_QUANT_" & misecnt.ToString, dr("POD_DELV_ORDER_QUANT"))
                funcDataSet.setObj2DrNoNull(preDr, "POD_DELV_ORDER_UNIT_QUANT_" & misecnt.ToString, dr("POD_DELV_ORDER_UNIT_QUANT"))
                funcDataSet.setObj2DrNoNull(preDr, "POD_DELV_SHIP_QUANT_" & misecnt.ToString, dr("POD_DELV_SHIP_QUANT"))
                funcDataSet.setObj2DrNoNull(preDr, "POD_DELV_SHIP_UNIT_QUANT_" & misecnt.ToString, dr("POD_DELV_SHIP_UNIT_QUANT"))
                funcDataSet.setObj2DrNoNull(preDr, "POD_DELV_STOCKOUT_QUANT_" & misecnt.ToString, dr("POD_DELV_STOCKOUT_QUANT"))
                funcDataSet.setObj2DrNoNull(preDr, "POD_DELV_STOCKOUT_UNIT_QUANT_" & misecnt.ToString, dr("POD_DELV_STOCKOUT_UNIT_QUANT"))
                funcDataSet.setObj2DrNoNull(preDr, "POD_STOCKOUT_CD_" & misecnt.ToString, dr("POD_STOCKOUT_CD"))
                funcDataSet.setObj2DrNoNull(preDr, "POD_DELV_ORDER_WEIGHT_" & misecnt.ToString, dr("POD_DELV_ORDER_WEIGHT"))
                ' Both weights go into the slot as they are and are not summed into any total.
                funcDataSet.setObj2DrNoNull(preDr, "POD_DELV_SHIP_WEIGHT_" & misecnt.ToString, dr("POD_DELV_SHIP_WEIGHT"))

                ' Null quantities are skipped rather than counted as zero or raising an error.
                If Not IsDBNull(dr("POD_DELV_SHIP_QUANT")) Then
                    ' The field is an Object, so the sum is resolved at run time; a value that
                    ' cannot be taken as a number throws and ends in the Catch block.
                    totalQuant = totalQuant + dr("POD_DELV_SHIP_QUANT")
                End If

                If Not IsDBNull(dr("POD_DELV_SHIP_UNIT_QUANT")) Then
                    ' The unit quantity is summed the same way and stored as the group's unit
                    ' total.
                    totalUnitQuant = totalUnitQuant + dr("POD_DELV_SHIP_UNIT_QUANT")
                End If
                ' Only BRAREMEX changes the totals here; for every other chain the shipped sums
                ' above stand as they are.
                Select Case CHAIN_MODE
                    ' For BRAREMEX, the running ordered quantity replaces the shipped total
                    ' whenever it is present. Shipped 3 and ordered 5 gives 5; a second row with
                    ' shipped 2 and ordered 4 gives 9, not 5.
                    Case IT2GlobalVars.MainDBAccess.CHAIN_MODE.BRAREMEX
                        If Not IsDBNull(dr("POD_DELV_ORDER_QUANT")) Then
                            totalOrderQuant = totalOrderQuant + dr("POD_DELV_ORDER_QUANT")
                            ' When the ordered quantity is null the shipped total stands for that
                            ' row, so a group can mix shipped and ordered values.
                            totalQuant = totalOrderQuant
                        End If
                        If Not IsDBNull(dr("POD_DELV_ORDER_UNIT_QUANT")) Then
                            totalOrderUnitQuant = totalOrderUnitQuant + dr("POD_DELV_ORDER_UNIT_QUANT")
                            ' The unit total follows the same rule with the ordered unit quantity.
                            totalUnitQuant = totalOrderUnitQuant
                        End If
                End Select
            Next

            ' Closes the last open printed row. With no source rows preDr is still Nothing,
            ' Rows.Add throws, and empty input ends in the Catch block.
            PrintDataSet.Tables(0).Rows.Add(preDr)

            ' Stores the totals of the last group, which the key-change branch never reached.
            htChkCodeTotalQuant.Add(preChkPOL_TRADE_NUMBER & preChkPOD_ITEM_CD, totalQuant)
            htChkCodeTotalUnitQuant.Add(preChkPOL_TRADE_NUMBER & preChkPOD_ITEM_CD, totalUnitQuant)
            i = 0
            ' Second pass. The key is rebuilt from the printed row, not the source row, and its
            ' code columns may hold code-list text. The part before the first ":" must give back
            ' the original code, or this key will not match the one stored in the first pass.
            For Each dr In PrintDataSet.Tables(0).Rows
                Select Case CHAIN_MODE
                    Case IT2GlobalVars.MainDBAccess.CHAIN_MODE.ZALNONIX_SWEETS
                        ' Fields that the first pass may have replaced with code-list text are cut
                        ' at the first ":" so the key can match the stored one; untranslated
                        ' fields are read whole.
                        tempItemCD = funcDataSet.DB2String(dr("POL_BUYER_CD")) & _
                                     funcDataSet.DB2String(dr("POL_SELLER_CD")) & _
                                     funcDataSet.DB2String(dr("POL_DIRCT_DELV_CD")) & _
                                     funcDataSet.DB2String(dr("POL_CORRECT_DIRCT_DELV_DATE")) & _
                                     funcDataSet.DB2String(dr("POL_FINL_DELV_DATE")) & _
                                     funcDataSet.DB2String(dr("POL_DELV_SERVICE_CD")).Split(":"c)(0) & _
                                     funcDataSet.DB2String(dr("POL_TRADE_NUMBER")) & _
                                     funcDataSet.DB2String(dr("POL_ADD_TRADE_NUMBER"))
                    Case IT2GlobalVars.MainDBAccess.CHAIN_MODE.BRAREMEX
                        ' The BRAREMEX key splits only the delivery service code, the one
                        ' translated column in its trade key.
                        tempItemCD = funcDataSet.DB2String(dr("POL_SELLER_CD")) & _
                                     funcDataSet.DB2String(dr("POL_BUYER_CD")) & _
                                     funcDataSet.DB2String(dr("POL_DIRCT_DELV_CD")) & _
                                     funcDataSet.DB2String(dr("POL_TRADE_NUMBER")) & _
                                     funcDataSet.DB2String(dr("POL_FINL_DELV_DATE")) & _
                                     funcDataSet.DB2String(dr("POL_ORDER_DATE")) & _
                                     funcDataSet.DB2String(dr("POL_MAJOR_CATEG")) & _
                                     funcDataSet.DB2String(dr("POL_SUB_MAJOR_CATEG")) & _
                                     funcDataSet.DB2String(dr("POL_DELV_SERVICE_CD")).Split(":"c)(0)
                    Case IT2GlobalVars.MainDBAccess.CHAIN_MODE.TALMEBEX
                        Select Case CHAIN_CODE
                            Case "7000000000003"
                                ' The fields appear in the same order as in the first pass, and
                                ' the codes that may have been translated are cut back at ":".
                                tempItemCD = funcDataSet.DB2String(dr("POL_BUYER_CD")) & _
                                              funcDataSet.DB2String(dr("POL_SELLER_CD")) & _
                                              funcDataSet.DB2String(dr("POL_ADD_TRADE_NUMBER")).Split(":"c)(0) & _
                                              funcDataSet.DB2String(dr("POL_DIRCT_DELV_CD")) & _
                                              funcDataSet.DB2String(dr("POL_DIRCT_DELV_CD")) & _
                                              funcDataSet.DB2String(dr("POL_DELV_SERVICE_CD")).Split(":"c)(0) & _
                                              funcDataSet.DB2String(dr("POL_ROUTE_CD")).Split(":"c)(0) & _
                                              funcDataSet.DB2String(dr("POL_MAJOR_CATEG")) & _
                                              funcDataSet.DB2String(dr("POL_ORDER_DATE")) & _
                                              funcDataSet.DB2String(dr("POL_FINL_DELV_DATE")) & _
                                              funcDataSet.DB2String(dr("POL_GOODS_CATEG_CD")).Split(":"c)(0) & _
                                              funcDataSet.DB2String(dr("POL_FREE_KANA"))
                            Case Else
                                ' Other TALMEBEX chains split only the goods category code.
                                tempItemCD = funcDataSet.DB2String(dr("POL_BUYER_CD")) & _
                                              funcDataSet.DB2String(dr("POL_SELLER_CD")) & _
                                              funcDataSet.DB2String(dr("POL_SHIP_CD")) & _
                                              funcDataSet.DB2String(dr("POL_TRADE_NUMBER")) & _
                                              funcDataSet.DB2String(dr("POL_MAJOR_CATEG")) & _
                                              funcDataSet.DB2String(dr("POL_ORDER_DATE")) & _
                                              funcDataSet.DB2String(dr("POL_FINL_DELV_DATE")) & _
                                              funcDataSet.DB2String(dr("POD_ITEM_SPEC")) & _
                                              funcDataSet.DB2String(dr("POL_GOODS_CATEG_CD")).Split(":"c)(0) & _
                                              funcDataSet.DB2String(dr("POL_FREE_KANA"))
                        End Select
                    Case Else
                        ' No field in this key is ever translated, so it is rebuilt as in the
                        ' first pass.
                        tempItemCD = funcDataSet.DB2String(dr("POL_BUYER_CD")) & _
                                     funcDataSet.DB2String(dr("POL_SELLER_CD")) & _
                                     funcDataSet.DB2String(dr("POL_SHIP_CD")) & _
                                     funcDataSet.DB2String(dr("POL_FINL_DELV_DATE")) & _
                                     funcDataSet.DB2String(dr("POL_TRADE_NUMBER")) & _
                                     funcDataSet.DB2String(dr("POD_ITEM_SPEC")) & _
                                     funcDataSet.DB2String(dr("POD_ITEM_NAME")) & _
                                     funcDataSet.DB2String(dr("POD_ORDER_ITEM_CD")) & _
                                     funcDataSet.DB2String(dr("POD_ADD_LINE_NO")) & _
                                     funcDataSet.DB2String(dr("POD_ORDER_UNIT"))
                End Select

                ' The item key is appended to the trade key in the same order as the first pass,
                ' because the stored key is the trade key followed by the item key.
                Select Case CHAIN_MODE
                    Case IT2GlobalVars.MainDBAccess.CHAIN_MODE.ZALNONIX_SWEETS
                        tempItemCD += funcDataSet.DB2String(dr("POD_ORDER_ITEM_CD")) & funcDataSet.DB2String(dr("POD_GTIN"))
                    Case IT2GlobalVars.MainDBAccess.CHAIN_MODE.BRAREMEX
                        ' None of these item fields is split, so they must hold the same text as
                        ' the source row.
                        tempItemCD += funcDataSet.DB2String(dr("POD_ORDER_ITEM_CD")) & funcDataSet.DB2String(dr("POD_GTIN")) & funcDataSet.DB2String(dr("POD_ITEM_KANA")) & funcDataSet.DB2String(dr("POD_ITEM_SPEC_KANA")) & funcDataSet.DB2String(dr("POD_ORDER_UNIT"))
                    Case Else
                        Select Case CHAIN_CODE
                            Case "7000000000003"
                                ' The spec kana is split because for this chain code it may hold
                                ' TAXTYPE_CODE text.
                                tempItemCD += funcDataSet.DB2String(dr("POD_ORDER_ITEM_CD")) & _
                                                funcDataSet.DB2String(dr("POD_USE")) & _
                                                funcDataSet.DB2String(dr("POD_ITEM_SPEC_KANA")).Split(":"c)(0) & _
                                                funcDataSet.DB2String(dr("POD_SHAPE_CD"))
                            Case Else
                                ' ItemCodeMode picks the same column here as in the first pass, so
                                ' the two keys use the same item column.
                                Select Case ItemCodeMode
                                    Case 0
                                        tempItemCD += funcDataSet.DB2String(dr("POD_GTIN"))
                                    Case 1
                                        tempItemCD += funcDataSet.DB2String(dr("POD_ORDER_ITEM_CD"))
                                    Case 2
                                        tempItemCD += funcDataSet.DB2String(dr("POD_SUPP_ITEM_CD"))
                                    Case Else
                                        tempItemCD += funcDataSet.DB2String(dr("POD_GTIN"))
                                End Select

                        End Select
                End Select
                ' Every overflow row of a group gets the same item total, because only one entry
                ' is stored per key.
                dr("ITEM_TOTAL_QUANT") = htChkCodeTotalQuant(tempItemCD)
                ' The unit total comes from the second table under the same key.
                dr("ITEM_TOTAL_UNIT_QUANT") = htChkCodeTotalUnitQuant(tempItemCD)
            Next

            ' Marks all added rows as unchanged.
            PrintDataSet.AcceptChanges()
            ' True means both passes completed and every printed row holds its group totals.
            Return True
        Catch ex As Exception
            ' MsgBox is modal, so the call blocks until the message is closed; the text includes
            ' the exception message and its stack trace.
            MsgBox("商品別納品先横並びピッキングリスト出力エラー:" & ex.Message & vbNewLine & ex.StackTrace)
            ' False is the only failure signal the caller gets, since the exception is not
            ' rethrown.
            Return False
        End Try
    End Function
End Class
