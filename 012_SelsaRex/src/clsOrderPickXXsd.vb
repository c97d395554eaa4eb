' Builds a pick-list print DataSet in which each print row holds one group's header fields and up
' to seven source order lines side by side, plus the group's shipped-quantity totals. setXsd reads
' the print table layout from an XSD file and sorts the source rows by a column list chosen by
' CHAIN_MODE. For 17001 the list also depends on CHAIN_CODE, and for the default mode on the
' constructor's item-code mode. It walks the rows once, opening a new print row when the group key
' changes or seven slots are full, and collects per-group totals in two hashtables. A second pass
' rebuilds each print row's key from its own columns and writes the totals back. CodeListFile,
' CHAIN_MODE and CHAIN_CODE are read when setXsd runs, so they must be set before the call.
Imports WeldeVio

Public Class clsOrderPickXXsd
    ''' <summary>
    ''' Path given to clsCodeListXml. When it is empty or Nothing (VB string comparison treats the
    ''' two alike), no code list is loaded and OL_DELV_SERVICE_CD values are copied unchanged.
    ''' </summary>
    Public CodeListFile As String
    ''' <summary>
    ''' Set only by the constructor. For the item key, 1 selects OD_ORDER_ITEM_CD, 2 selects
    ''' OD_SUPP_ITEM_CD, and 0 or any other value selects OD_GTIN. In the default chain mode it also
    ''' picks which sort order is used.
    ''' </summary>
    Dim ItemCodeMode As Integer
    ''' <summary>
    ''' Chooses the sort order, the group key columns and any extra item fields in setXsd. Its
    ''' default of 0 matches no listed case, so it falls to every Case Else branch.
    ''' </summary>
    Private chainMode As Integer
    ''' <summary>
    ''' Read only when CHAIN_MODE is 17001. Two specific values get their own sort and key columns,
    ''' and any other value, Nothing included, takes the third branch.
    ''' </summary>
    Private chainCode As String

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New(ByVal paraItemCodeMode As Integer)

        ItemCodeMode = paraItemCodeMode
    End Sub

    Public Property CHAIN_MODE() As Integer
        Get
            Return chainMode
        End Get

        Set(ByVal value As Integer)
            chainMode = value
        End Set

    End Property
    Public Property CHAIN_CODE() As String
        Get
            Return chainCode
        End Get

        Set(ByVal value As String)
            chainCode = value
        End Set

    End Property

    ''' <param name="paraDs">SELECT結果のデータセット</param>
    ''' <param name="strXsdFile">XSDファイル</param>
    ''' <param name="PrintDataSet">印刷データ</param>
    Public Function setXsd(ByVal paraDs As DataSet, ByVal strXsdFile As String, ByRef PrintDataSet As DataSet) As Boolean

        ' The whole body runs inside one Try. Any failure, such as a column missing from paraDs, a
        ' bad schema file, a non-numeric quantity or a repeated group key, shows a message box and
        ' returns False instead of throwing, so callers must check the result.
        Try
            ' Helper used throughout for DB2String conversions when building keys and for
            ' setObj2DrNoNull writes into print rows.
            Dim strSortKey As New ClsFuncDataSet

            Dim DataRows() As DataRow
            Dim RowNoninControl As DataRow
            Dim RowPrint As DataRow
            ' Header key of the print row being filled. It starts as Nothing, which VB string
            ' comparison treats as empty.
            Dim strBeforeData As String
            ' Item key of the print row being filled. Together with strBeforeData it forms the
            ' hashtable key for the group.
            Dim strGoodItemCode As String
            Dim strItemCode As String
            ' Running totals of OD_SHIP_QUANT and OD_SHIP_UNIT_QUANT for the current group. They
            ' are reset only when the key changes, not on a seven-slot overflow, so a group spread
            ' over several print rows is totalled as a whole.
            Dim decimalQuantTotal As Decimal
            Dim decimalUnitQuantTotal As Decimal

            Dim clsCodeList As clsCodeListXml

            ' Keyed by header key followed by item key of each finished group. Hashtable.Add
            ' throws on a repeated key, so the sort must keep each group in a single contiguous
            ' run; otherwise the method ends in the Catch.
            Dim hashQuantTotal As New Hashtable
            Dim hashUnitQuantTotal As New Hashtable
            'DATASETへ変換
            If CodeListFile <> String.Empty Then
                ' The code list is loaded once before the loop and is used only to convert
                ' OL_DELV_SERVICE_CD values.
                clsCodeList = New clsCodeListXml(CodeListFile)
                clsCodeList.initCodeList()
            End If

            ' The new DataSet is assigned to the ByRef parameter at once, so the caller holds it,
            ' possibly half filled, even when a later step fails and False is returned. The
            ' schema's first table is the one that receives the rows.
            PrintDataSet = New DataSet
            PrintDataSet.ReadXmlSchema(strXsdFile)
            Dim strData As String
            ' DataTable.Select with an empty filter returns every row, ordered ascending by the
            ' listed columns. Each list starts with the group key columns, then the item columns,
            ' and ends with OL_FINL_DELV_CD and OL_TRADE_NUMBER, so slots inside a print row
            ' follow that order. A listed column missing from paraDs makes Select throw.
            Select Case CHAIN_MODE
                Case 15002
                    '渡された「SELECTＳＱＬ」の項目に従いソート
                    DataRows = paraDs.Tables(0).Select("", "OL_PAYER_CD,OL_BUYER_CD,OL_CLAIM_CD,OL_SELLER_CD,OL_SELLER_BRANCH,OL_SHIP_CD,OL_FINL_DELV_DATE,OL_CORRECT_DIRCT_DELV_DATE,OL_DELV_SERVICE_CD,OL_GOODS_CATEG_CD,OD_ORDER_ITEM_CD,OD_GTIN,OD_SUPP_ITEM_CD,OL_FINL_DELV_CD,OL_TRADE_NUMBER")
                Case 17001
                    ' CHAIN_CODE is compared as a string. These two values and all others each get
                    ' their own sort list and matching key columns.
                    If CHAIN_CODE = "7000000000002" Then
                        DataRows = paraDs.Tables(0).Select("", "OL_FINL_DELV_DATE,OL_PAYER_CD,OL_BUYER_CD,OL_CLAIM_CD,OD_ITEM_SPEC,OL_SELLER_CD,OL_SELLER_BRANCH,OD_ORDER_ITEM_CD,OL_FINL_DELV_CD,OL_TRADE_NUMBER")
                    ElseIf CHAIN_CODE = "7000000000003" Then
                        DataRows = paraDs.Tables(0).Select("", "OL_FINL_DELV_DATE,OL_PAYER_CD,OL_BUYER_CD,OL_CLAIM_CD,OL_SELLER_CD,OL_DELV_SERVICE_CD,OD_ORDER_ITEM_CD,OL_FINL_DELV_CD,OL_TRADE_NUMBER")
                    Else
                        DataRows = paraDs.Tables(0).Select("", "OL_FINL_DELV_DATE,OL_PAYER_CD,OL_BUYER_CD,OL_CLAIM_CD,OD_ITEM_SPEC,OL_SELLER_CD,OL_SHIP_CD,OD_ORDER_ITEM_CD,OL_FINL_DELV_CD,OL_TRADE_NUMBER")
                    End If
                Case 18001
                    '渡された「SELECTＳＱＬ」の項目に従いソート
                    DataRows = paraDs.Tables(0).Select("", "OL_PAYER_CD,OL_CLAIM_CD,OL_BUYER_CD,OL_SELLER_BRANCH,OL_BUYER_CD,OL_SELLER_CD,OL_FINL_DELV_DATE,OL_DELV_SERVICE_CD,OD_ORDER_ITEM_CD,OD_SUPP_ITEM_CD,OD_ITEM_SPEC,OD_COLOR_KANA,OD_SIZE_KANA,OD_SHIP_ORDER_UNIT,OD_SHIP_ORIGNL_PRICE,OD_SHIP_SELL_PRICE,OL_FINL_DELV_CD,OL_TRADE_NUMBER")
                Case 19001
                    '渡された「SELECTＳＱＬ」の項目に従いソート
                    DataRows = paraDs.Tables(0).Select("", "OL_PAYER_CD,OL_BUYER_CD,OL_SELLER_CD,OL_SELLER_BRANCH,OL_FINL_DELV_DATE,OL_DELV_SERVICE_CD,OD_ORDER_ITEM_CD,OL_FINL_DELV_CD,OL_TRADE_NUMBER")
                Case 20001
                    '渡された「SELECTＳＱＬ」の項目に従いソート
                    DataRows = paraDs.Tables(0).Select("", "OL_PAYER_CD,OL_BUYER_CD,OL_CLAIM_CD,OL_SELLER_CD,OL_SELLER_BRANCH,OL_SHIP_CD,OL_FINL_DELV_DATE,OL_DIRCT_DELV_DATE,OL_DELV_SERVICE_CD,OD_ORDER_ITEM_CD,OD_GTIN,OD_DETAIL_CATEG,OL_FINL_DELV_CD,OL_TRADE_NUMBER")
                Case 21001
                    '渡された「SELECTＳＱＬ」の項目に従いソート
                    DataRows = paraDs.Tables(0).Select("", "OL_PAYER_CD,OL_BUYER_CD,OL_CLAIM_CD,OL_SELLER_CD,OL_FINL_DELV_DATE,OD_ORDER_ITEM_CD,OL_FINL_DELV_CD,OL_MAJOR_CATEG,OL_TRADE_NUMBER")
                Case 23001
                    '渡された「SELECTＳＱＬ」の項目に従いソート
                    DataRows = paraDs.Tables(0).Select("", "OL_PAYER_CD,OL_BUYER_CD,OL_CLAIM_CD,OL_SELLER_CD,OL_FINL_DELV_DATE,OL_CORRECT_DIRCT_DELV_DATE,OL_DELV_SERVICE_CD,OD_ORDER_ITEM_CD,OD_SUPP_ITEM_CD,OD_COLOR_NAME,OD_SIZE_NAME,OD_SHIP_ORDER_UNIT,OL_FINL_DELV_CD,OL_TRADE_NUMBER")
                ' This is the only order that starts with OL_SELLER_CD, matching its three-column
                ' group key of seller, buyer and delivery date.
                Case 26001
                    DataRows = paraDs.Tables(0).Select("", "OL_SELLER_CD,OL_BUYER_CD,OL_FINL_DELV_DATE,OD_ORDER_ITEM_CD,OD_GTIN,OD_ITEM_KANA,OD_ITEM_SPEC_KANA,OD_ORDER_UNIT,OL_FINL_DELV_CD,OL_TRADE_NUMBER")
                Case Else

                    ' The item-code column placed first in the item part of the sort follows
                    ' ItemCodeMode, the same column used in the item key. For example, mode 2
                    ' sorts OD_SUPP_ITEM_CD ahead of OD_GTIN so supplier-code groups stay
                    ' contiguous.
                    Select Case ItemCodeMode
                        Case 0
                            DataRows = paraDs.Tables(0).Select("", "OL_PAYER_CD,OL_BUYER_CD,OL_CLAIM_CD,OL_SELLER_CD,OL_SELLER_BRANCH,OL_SHIP_CD,OL_FINL_DELV_DATE,OL_CORRECT_DIRCT_DELV_DATE,OL_DELV_SERVICE_CD,OD_GTIN,OD_ORDER_ITEM_CD,OD_SUPP_ITEM_CD,OL_FINL_DELV_CD,OL_TRADE_NUMBER")
                        Case 1
                            '渡された「SELECTＳＱＬ」の項目に従いソート
                            DataRows = paraDs.Tables(0).Select("", "OL_PAYER_CD,OL_BUYER_CD,OL_CLAIM_CD,OL_SELLER_CD,OL_SELLER_BRANCH,OL_SHIP_CD,OL_FINL_DELV_DATE,OL_CORRECT_DIRCT_DELV_DATE,OL_DELV_SERVICE_CD,OD_ORDER_ITEM_CD,OD_GTIN,OD_SUPP_ITEM_CD,OL_FINL_DELV_CD,OL_TRADE_NUMBER")
                        Case 2
                            DataRows = paraDs.Tables(0).Select("", "OL_PAYER_CD,OL_BUYER_CD,OL_CLAIM_CD,OL_SELLER_CD,OL_SELLER_BRANCH,OL_SHIP_CD,OL_FINL_DELV_DATE,OL_CORRECT_DIRCT_DELV_DATE,OL_DELV_SERVICE_CD,OD_SUPP_ITEM_CD,OD_GTIN,OD_ORDER_ITEM_CD,OL_FINL_DELV_CD,OL_TRADE_NUMBER")
                        Case Else
                            '渡された「SELECTＳＱＬ」の項目に従いソート
                            DataRows = paraDs.Tables(0).Select("", "OL_PAYER_CD,OL_BUYER_CD,OL_CLAIM_CD,OL_SELLER_CD,OL_SELLER_BRANCH,OL_SHIP_CD,OL_FINL_DELV_DATE,OL_CORRECT_DIRCT_DELV_DATE,OL_DELV_SERVICE_CD,OD_GTIN,OD_ORDER_ITEM_CD,OL_FINL_DELV_CD,OL_TRADE_NUMBER")

                    End Select

            End Select
            ' NumExec counts the slots used in the current print row and is 1 to 7 once
            ' incremented. printCount counts processed source rows and here only tells whether a
            ' print row exists yet.
            Dim NumExec As Integer
            Dim printCount As Integer
            For Each RowNoninControl In DataRows
                ' 何かの項目が変わったら新しい行として
                Select Case CHAIN_MODE
                    Case 15002
                        strData = strSortKey.DB2String(RowNoninControl("OL_PAYER_CD")) & strSortKey.DB2String(RowNoninControl("OL_BUYER_CD")) _
                                    & strSortKey.DB2String(RowNoninControl("OL_CLAIM_CD")) & strSortKey.DB2String(RowNoninControl("OL_SELLER_CD")) _
                                    & strSortKey.DB2String(RowNoninControl("OL_SELLER_BRANCH")) & strSortKey.DB2String(RowNoninControl("OL_SHIP_CD")) _
                                    & strSortKey.DB2String(RowNoninControl("OL_FINL_DELV_DATE")) & strSortKey.DB2String(RowNoninControl("OL_CORRECT_DIRCT_DELV_DATE")) _
                                    & strSortKey.DB2String(RowNoninControl("OL_DELV_SERVICE_CD")) & strSortKey.DB2String(RowNoninControl("OL_GOODS_CATEG_CD"))
                    ' For 17001 the key starts with OL_FINL_DELV_DATE, matching the sort lists
                    ' above, which also start with that date.
                    Case 17001
                        If CHAIN_CODE = "7000000000002" Then
                            strData = strSortKey.DB2String(RowNoninControl("OL_FINL_DELV_DATE")) & strSortKey.DB2String(RowNoninControl("OL_PAYER_CD")) & strSortKey.DB2String(RowNoninControl("OL_BUYER_CD")) _
                       & strSortKey.DB2String(RowNoninControl("OL_CLAIM_CD")) & strSortKey.DB2String(RowNoninControl("OD_ITEM_SPEC")) & strSortKey.DB2String(RowNoninControl("OL_SELLER_CD")) _
                       & strSortKey.DB2String(RowNoninControl("OL_SELLER_BRANCH"))
                        ElseIf CHAIN_CODE = "7000000000003" Then
                            strData = strSortKey.DB2String(RowNoninControl("OL_FINL_DELV_DATE")) & strSortKey.DB2String(RowNoninControl("OL_PAYER_CD")) & strSortKey.DB2String(RowNoninControl("OL_BUYER_CD")) _
                       & strSortKey.DB2String(RowNoninControl("OL_CLAIM_CD")) & strSortKey.DB2String(RowNoninControl("OL_SELLER_CD")) _
                       & strSortKey.DB2String(RowNoninControl("OL_DELV_SERVICE_CD"))

                        Else
                            strData = strSortKey.DB2String(RowNoninControl("OL_FINL_DELV_DATE")) & strSortKey.DB2String(RowNoninControl("OL_PAYER_CD")) & strSortKey.DB2String(RowNoninControl("OL_BUYER_CD")) _
                       & strSortKey.DB2String(RowNoninControl("OL_CLAIM_CD")) & strSortKey.DB2String(RowNoninControl("OD_ITEM_SPEC")) & strSortKey.DB2String(RowNoninControl("OL_SELLER_CD")) _
                       & strSortKey.DB2String(RowNoninControl("OL_SHIP_CD"))
                        End If

                    Case 18001
                        strData = strSortKey.DB2String(RowNoninControl("OL_PAYER_CD")) & strSortKey.DB2String(RowNoninControl("OL_CLAIM_CD")) & strSortKey.DB2String(RowNoninControl("OL_SELLER_BRANCH")) _
                                           & strSortKey.DB2String(RowNoninControl("OL_BUYER_CD")) & strSortKey.DB2String(RowNoninControl("OL_SELLER_CD")) _
                                           & strSortKey.DB2String(RowNoninControl("OL_FINL_DELV_DATE")) & strSortKey.DB2String(RowNoninControl("OL_DELV_SERVICE_CD"))

                    Case 19001
                        strData = strSortKey.DB2String(RowNoninControl("OL_PAYER_CD")) & strSortKey.DB2String(RowNoninControl("OL_BUYER_CD")) & strSortKey.DB2String(RowNoninControl("OL_SELLER_CD")) _
                       & strSortKey.DB2String(RowNoninControl("OL_SELLER_BRANCH")) & strSortKey.DB2String(RowNoninControl("OL_FINL_DELV_DATE")) _
                       & strSortKey.DB2String(RowNoninControl("OL_DELV_SERVICE_CD"))
                    Case 20001
                        strData = strSortKey.DB2String(RowNoninControl("OL_PAYER_CD")) & strSortKey.DB2String(RowNoninControl("OL_BUYER_CD")) & strSortKey.DB2String(RowNoninControl("OL_CLAIM_CD")) _
                       & strSortKey.DB2String(RowNoninControl("OL_SELLER_CD")) & strSortKey.DB2String(RowNoninControl("OL_SELLER_BRANCH")) & strSortKey.DB2String(RowNoninControl("OL_SHIP_CD")) _
                       & strSortKey.DB2String(RowNoninControl("OL_FINL_DELV_DATE")) & strSortKey.DB2String(RowNoninControl("OL_DIRCT_DELV_DATE")) & strSortKey.DB2String(RowNoninControl("OL_DELV_SERVICE_CD"))
                    Case 21001
                        strData = strSortKey.DB2String(RowNoninControl("OL_PAYER_CD")) & strSortKey.DB2String(RowNoninControl("OL_BUYER_CD")) & strSortKey.DB2String(RowNoninControl("OL_CLAIM_CD")) _
                       & strSortKey.DB2String(RowNoninControl("OL_SELLER_CD")) & strSortKey.DB2String(RowNoninControl("OL_FINL_DELV_DATE"))

                    Case 23001
                        strData = strSortKey.DB2String(RowNoninControl("OL_PAYER_CD")) & strSortKey.DB2String(RowNoninControl("OL_BUYER_CD")) & strSortKey.DB2String(RowNoninControl("OL_CLAIM_CD")) _
                       & strSortKey.DB2String(RowNoninControl("OL_SELLER_CD")) & strSortKey.DB2String(RowNoninControl("OL_CORRECT_DIRCT_DELV_DATE")) & strSortKey.DB2String(RowNoninControl("OL_FINL_DELV_DATE")) _
                       & strSortKey.DB2String(RowNoninControl("OL_DELV_SERVICE_CD"))
                    Case 26001
                        strData = strSortKey.DB2String(RowNoninControl("OL_SELLER_CD")) & strSortKey.DB2String(RowNoninControl("OL_BUYER_CD")) _
                       & strSortKey.DB2String(RowNoninControl("OL_FINL_DELV_DATE"))

                    Case Else
                        strData = strSortKey.DB2String(RowNoninControl("OL_PAYER_CD")) & strSortKey.DB2String(RowNoninControl("OL_BUYER_CD")) & strSortKey.DB2String(RowNoninControl("OL_CLAIM_CD")) _
                       & strSortKey.DB2String(RowNoninControl("OL_SELLER_CD")) & strSortKey.DB2String(RowNoninControl("OL_SELLER_BRANCH")) & strSortKey.DB2String(RowNoninControl("OL_SHIP_CD")) _
                       & strSortKey.DB2String(RowNoninControl("OL_FINL_DELV_DATE")) & strSortKey.DB2String(RowNoninControl("OL_CORRECT_DIRCT_DELV_DATE")) & strSortKey.DB2String(RowNoninControl("OL_DELV_SERVICE_CD"))
                End Select

                ' The item key starts from the column chosen by ItemCodeMode. Unlisted modes
                ' behave like mode 0.
                Select Case ItemCodeMode
                    Case 0
                        strItemCode = strSortKey.DB2String(RowNoninControl("OD_GTIN"))
                    Case 1
                        strItemCode = strSortKey.DB2String(RowNoninControl("OD_ORDER_ITEM_CD"))
                    Case 2
                        strItemCode = strSortKey.DB2String(RowNoninControl("OD_SUPP_ITEM_CD"))
                    Case Else
                        strItemCode = strSortKey.DB2String(RowNoninControl("OD_GTIN"))
                End Select
                ' Some chains append extra item fields, so rows that share a code but differ in,
                ' for example, colour or unit form separate groups. The second pass appends the
                ' same fields.
                Select Case CHAIN_MODE
                    Case 18001
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_ITEM_NAME"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_SUPP_ITEM_CD"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_ITEM_SPEC"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_COLOR_KANA"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_SIZE_KANA"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_SHIP_ORDER_UNIT"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_SHIP_ORIGNL_PRICE"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_SHIP_SELL_PRICE"))
                        ' For 18001 an empty sell-price text adds a trailing "0" to the item key,
                        ' so such rows still differ from rows whose price text is "0" only by this
                        ' suffix position.
                        If strSortKey.DB2String(RowNoninControl("OD_SHIP_SELL_PRICE")) = "" Then
                            strItemCode = strItemCode & "0"
                        End If
                    Case 19001
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_ITEM_KANA"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_GTIN"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_ITEM_SPEC_KANA"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_COLOR_KANA"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_SIZE_KANA"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_SHIP_ORDER_UNIT"))

                    Case 20001
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_ITEM_NAME"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_GTIN"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_DETAIL_CATEG"))
                    Case 21001
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_ITEM_KANA"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_GTIN"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_SUPP_ITEM_CD"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_SHIP_ORDER_UNIT"))
                    Case 23001
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_ITEM_NAME"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_SUPP_ITEM_CD"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_MINOR_CATEG"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_DETAIL_CATEG"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_COLOR_NAME"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_SIZE_NAME"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_SHIP_ORDER_UNIT"))
                    Case 26001
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_GTIN"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_ITEM_KANA"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_ITEM_SPEC_KANA"))
                        strItemCode = strItemCode & strSortKey.DB2String(RowNoninControl("OD_SHIP_ORDER_UNIT"))

                End Select
                'カラムの数だけ、処理を行う
                If strBeforeData <> strData Or strGoodItemCode <> strItemCode Or NumExec >= 7 Then
                    ' This guard keeps the first source row from adding a print row that has not
                    ' been created yet.
                    If printCount > 0 Then
                        PrintDataSet.Tables(0).Rows.Add(RowPrint)
                        ' Totals are stored under the previous keys and reset only on a real key
                        ' change. On a seven-slot overflow they keep accumulating, so the stored
                        ' total covers all continuation rows. The current row's quantity is added
                        ' later, after this block, and so counts toward its own group.
                        If strBeforeData <> strData Or strGoodItemCode <> strItemCode Then
                            hashQuantTotal.Add(strBeforeData & strGoodItemCode, decimalQuantTotal)
                            hashUnitQuantTotal.Add(strBeforeData & strGoodItemCode, decimalUnitQuantTotal)

                            decimalQuantTotal = 0
                            decimalUnitQuantTotal = 0
                        End If

                    End If

                    strBeforeData = strData
                    strGoodItemCode = strItemCode
                    NumExec = 0
                    ' NewRow gives a detached row with the schema's columns. It joins the table
                    ' only when the next print row starts or after the loop.
                    RowPrint = PrintDataSet.Tables(0).NewRow()

                    ' Header columns are copied once per print row, from the first source row that
                    ' opened it. Only source columns that the print table also defines are copied;
                    ' the rest are skipped.
                    For iCount As Integer = 0 To paraDs.Tables(0).Columns.Count - 1
                        'DataSetにカラムが存在するか？
                        If PrintDataSet.Tables(0).Columns.Contains(paraDs.Tables(0).Columns(iCount).ColumnName) Then
                            ' A null delivery-service code becomes an empty string. Otherwise the
                            ' value is converted through the code list with arguments 11 and ":"
                            ' when a list is loaded, or copied as is.
                            If (paraDs.Tables(0).Columns(iCount).ColumnName).ToUpper() = "OL_DELV_SERVICE_CD" Then
                                If IsDBNull(RowNoninControl(paraDs.Tables(0).Columns(iCount).ColumnName)) Then
                                    strSortKey.setObj2DrNoNull(RowPrint, paraDs.Tables(0).Columns(iCount).ColumnName, "")
                                Else
                                    If Not IsNothing(clsCodeList) Then
                                        strSortKey.setObj2DrNoNull(RowPrint, paraDs.Tables(0).Columns(iCount).ColumnName, clsCodeList.getFindCodeToNoCode("DELV_SERVICE_CODE", CStr(RowNoninControl(paraDs.Tables(0).Columns(iCount).ColumnName)), 11, ":"))
                                    Else
                                        strSortKey.setObj2DrNoNull(RowPrint, paraDs.Tables(0).Columns(iCount).ColumnName, RowNoninControl(paraDs.Tables(0).Columns(iCount).ColumnName))
                                    End If
                                End If
                            Else
                                strSortKey.setObj2DrNoNull(RowPrint, paraDs.Tables(0).Columns(iCount).ColumnName, RowNoninControl(paraDs.Tables(0).Columns(iCount).ColumnName))
                            End If
                        End If
                    Next iCount
                End If
                'データの設定
                printCount = printCount + 1
                ' NumExec selects the column suffix. For example, the third source row of a print
                ' row writes OL_TRADE_NUMBER_3, OD_SHIP_QUANT_3 and so on, up to suffix 7.
                NumExec = NumExec + 1

                strSortKey.setObj2DrNoNull(RowPrint, "OL_TRADE_NUMBER_" & NumExec.ToString, RowNoninControl("OL_TRADE_NUMBER"))
                strSortKey.setObj2DrNoNull(RowPrint, "OL_ADD_TRADE_NUMBER_" & NumExec.ToString, RowNoninControl("OL_ADD_TRADE_NUMBER"))
                strSortKey.setObj2DrNoNull(RowPrint, "OL_DIRCT_DELV_CD_" & NumExec.ToString, RowNoninControl("OL_DIRCT_DELV_CD"))
                strSortKey.setObj2DrNoNull(RowPrint, "OL_DIRCT_DELV_GLN_" & NumExec.ToString, RowNoninControl("OL_DIRCT_DELV_GLN"))
                strSortKey.setObj2DrNoNull(RowPrint, "OL_DIRCT_DELV_NAME_" & NumExec.ToString, RowNoninControl("OL_DIRCT_DELV_NAME"))
                strSortKey.setObj2DrNoNull(RowPrint, "OL_DIRCT_DELV_KANA_" & NumExec.ToString, RowNoninControl("OL_DIRCT_DELV_KANA"))

                strSortKey.setObj2DrNoNull(RowPrint, "OL_FINL_DELV_CD_" & NumExec.ToString, RowNoninControl("OL_FINL_DELV_CD"))
                strSortKey.setObj2DrNoNull(RowPrint, "OL_FINL_DELV_GLN_" & NumExec.ToString, RowNoninControl("OL_FINL_DELV_GLN"))
                strSortKey.setObj2DrNoNull(RowPrint, "OL_FINL_DELV_NAME_" & NumExec.ToString, RowNoninControl("OL_FINL_DELV_NAME"))
                strSortKey.setObj2DrNoNull(RowPrint, "OL_FINL_DELV_KANA_" & NumExec.ToString, RowNoninControl("OL_FINL_DELV_KANA"))
                ' Quantities are written per slot as well as summed below. The per-slot values
                ' stay as they come, and only the group total spans print rows.
                strSortKey.setObj2DrNoNull(RowPrint, "OD_ORDER_QUANT_" & NumExec.ToString, RowNoninControl("OD_ORDER_QUANT"))
                strSortKey.setObj2DrNoNull(RowPrint, "OD_ORDER_UNIT_" & NumExec.ToString, RowNoninControl("OD_ORDER_UNIT"))
                strSortKey.setObj2DrNoNull(RowPrint, "OD_ORDER_UNIT_QUANT_" & NumExec.ToString, RowNoninControl("OD_ORDER_UNIT_QUANT"))
                strSortKey.setObj2DrNoNull(RowPrint, "OD_SHIP_QUANT_" & NumExec.ToString, RowNoninControl("OD_SHIP_QUANT"))
                strSortKey.setObj2DrNoNull(RowPrint, "OD_SHIP_UNIT_QUANT_" & NumExec.ToString, RowNoninControl("OD_SHIP_UNIT_QUANT"))

                ' DBNull quantities are skipped, and non-numeric text makes CDec throw into the
                ' Catch. Example: ship quantities 5, DBNull and 3 in one group give a total of 8.
                If Not IsDBNull(RowNoninControl("OD_SHIP_QUANT")) Then decimalQuantTotal += CDec(RowNoninControl("OD_SHIP_QUANT"))
                If Not IsDBNull(RowNoninControl("OD_SHIP_UNIT_QUANT")) Then decimalUnitQuantTotal += CDec(RowNoninControl("OD_SHIP_UNIT_QUANT"))
            Next RowNoninControl
            ' Rows are added only when the next one starts, so the last print row and the last
            ' group's totals are flushed here. With no source rows RowPrint is still Nothing, and
            ' adding it raises an error that lands in the Catch.
            PrintDataSet.Tables(0).Rows.Add(RowPrint)
            hashQuantTotal.Add(strBeforeData & strGoodItemCode, decimalQuantTotal)
            hashUnitQuantTotal.Add(strBeforeData & strGoodItemCode, decimalUnitQuantTotal)
            printCount = 0
            ' Second pass: each print row's key is rebuilt from its own header and item columns,
            ' copied from the first source row of that row. Continuation rows of one group
            ' therefore rebuild the same key and receive the same totals.
            For Each dr As DataRow In PrintDataSet.Tables(0).Rows
                Select Case CHAIN_MODE
                    Case 15002
                        strData = strSortKey.DB2String(dr("OL_PAYER_CD")) & strSortKey.DB2String(dr("OL_BUYER_CD")) _
                                    & strSortKey.DB2String(dr("OL_CLAIM_CD")) & strSortKey.DB2String(dr("OL_SELLER_CD")) _
                                    & strSortKey.DB2String(dr("OL_SELLER_BRANCH")) & strSortKey.DB2String(dr("OL_SHIP_CD")) _
                                    & strSortKey.DB2String(dr("OL_FINL_DELV_DATE")) & strSortKey.DB2String(dr("OL_CORRECT_DIRCT_DELV_DATE")) _
                                    & strSortKey.DB2String(dr("OL_DELV_SERVICE_CD")).Split(":"c)(0) & strSortKey.DB2String(dr("OL_GOODS_CATEG_CD"))
                    Case 17001
                        If CHAIN_CODE = "7000000000002" Then
                            strData = strSortKey.DB2String(dr("OL_FINL_DELV_DATE")) & strSortKey.DB2String(dr("OL_PAYER_CD")) & strSortKey.DB2String(dr("OL_BUYER_CD")) _
                                    & strSortKey.DB2String(dr("OL_CLAIM_CD")) & strSortKey.DB2String(dr("OD_ITEM_SPEC")) & strSortKey.DB2String(dr("OL_SELLER_CD")) _
                                    & strSortKey.DB2String(dr("OL_SELLER_BRANCH"))
                        ElseIf CHAIN_CODE = "7000000000003" Then
                            strData = strSortKey.DB2String(dr("OL_FINL_DELV_DATE")) & strSortKey.DB2String(dr("OL_PAYER_CD")) & strSortKey.DB2String(dr("OL_BUYER_CD")) _
                                    & strSortKey.DB2String(dr("OL_CLAIM_CD")) & strSortKey.DB2String(dr("OL_SELLER_CD")) _
                                    & strSortKey.DB2String(dr("OL_DELV_SERVICE_CD")).Split(":"c)(0)
                        Else
                            strData = strSortKey.DB2String(dr("OL_FINL_DELV_DATE")) & strSortKey.DB2String(dr("OL_PAYER_CD")) & strSortKey.DB2String(dr("OL_BUYER_CD")) _
                                    & strSortKey.DB2String(dr("OL_CLAIM_CD")) & strSortKey.DB2String(dr("OD_ITEM_SPEC")) & strSortKey.DB2String(dr("OL_SELLER_CD")) _
                                    & strSortKey.DB2String(dr("OL_SHIP_CD"))
                        End If


                    Case 18001
                        strData = strSortKey.DB2String(dr("OL_PAYER_CD")) & strSortKey.DB2String(dr("OL_CLAIM_CD")) & strSortKey.DB2String(dr("OL_SELLER_BRANCH")) _
                               & strSortKey.DB2String(dr("OL_BUYER_CD")) & strSortKey.DB2String(dr("OL_SELLER_CD")) _
                               & strSortKey.DB2String(dr("OL_FINL_DELV_DATE")) & strSortKey.DB2String(dr("OL_DELV_SERVICE_CD")).Split(":"c)(0)
                    Case 19001
                        strData = strSortKey.DB2String(dr("OL_PAYER_CD")) & strSortKey.DB2String(dr("OL_BUYER_CD")) & strSortKey.DB2String(dr("OL_SELLER_CD")) _
                       & strSortKey.DB2String(dr("OL_SELLER_BRANCH")) & strSortKey.DB2String(dr("OL_FINL_DELV_DATE")) _
                       & strSortKey.DB2String(dr("OL_DELV_SERVICE_CD")).Split(":"c)(0)
                    Case 20001
                        strData = strSortKey.DB2String(dr("OL_PAYER_CD")) & strSortKey.DB2String(dr("OL_BUYER_CD")) & strSortKey.DB2String(dr("OL_CLAIM_CD")) _
                       & strSortKey.DB2String(dr("OL_SELLER_CD")) & strSortKey.DB2String(dr("OL_SELLER_BRANCH")) & strSortKey.DB2String(dr("OL_SHIP_CD")) _
                       & strSortKey.DB2String(dr("OL_FINL_DELV_DATE")) & strSortKey.DB2String(dr("OL_DIRCT_DELV_DATE")) & strSortKey.DB2String(dr("OL_DELV_SERVICE_CD")).Split(":"c)(0)
                    Case 21001
                        strData = strSortKey.DB2String(dr("OL_PAYER_CD")) & strSortKey.DB2String(dr("OL_BUYER_CD")) & strSortKey.DB2String(dr("OL_CLAIM_CD")) _
                    & strSortKey.DB2String(dr("OL_SELLER_CD")) & strSortKey.DB2String(dr("OL_FINL_DELV_DATE"))
                    Case 23001
                        strData = strSortKey.DB2String(dr("OL_PAYER_CD")) & strSortKey.DB2String(dr("OL_BUYER_CD")) & strSortKey.DB2String(dr("OL_CLAIM_CD")) _
                       & strSortKey.DB2String(dr("OL_SELLER_CD")) & strSortKey.DB2String(dr("OL_CORRECT_DIRCT_DELV_DATE")) & strSortKey.DB2String(dr("OL_FINL_DELV_DATE")) _
                       & strSortKey.DB2String(dr("OL_DELV_SERVICE_CD")).Split(":"c)(0)
                    Case 26001
                        strData = strSortKey.DB2String(dr("OL_SELLER_CD")) & strSortKey.DB2String(dr("OL_BUYER_CD")) _
                       & strSortKey.DB2String(dr("OL_FINL_DELV_DATE"))
                    Case Else
                        strData = strSortKey.DB2String(dr("OL_PAYER_CD")) & strSortKey.DB2String(dr("OL_BUYER_CD")) & strSortKey.DB2String(dr("OL_CLAIM_CD")) _
                       & strSortKey.DB2String(dr("OL_SELLER_CD")) & strSortKey.DB2String(dr("OL_SELLER_BRANCH")) & strSortKey.DB2String(dr("OL_SHIP_CD")) _
                       & strSortKey.DB2String(dr("OL_FINL_DELV_DATE")) & strSortKey.DB2String(dr("OL_CORRECT_DIRCT_DELV_DATE")) _
                       & strSortKey.DB2String(dr("OL_DELV_SERVICE_CD")).Split(":"c)(0)
                End Select
                ' The item key is appended directly, so strData takes the same header-then-item
                ' form as the hashtable keys stored in the first pass.
                Select Case ItemCodeMode
                    Case 0
                        strData &= strSortKey.DB2String(dr("OD_GTIN"))
                    Case 1
                        strData &= strSortKey.DB2String(dr("OD_ORDER_ITEM_CD"))
                    Case 2
                        strData &= strSortKey.DB2String(dr("OD_SUPP_ITEM_CD"))
                    Case Else
                        strData &= strSortKey.DB2String(dr("OD_GTIN"))
                End Select
                ' These are the same extra item fields, in the same order, as the first-pass item
                ' key for each chain.
                Select Case CHAIN_MODE
                    Case 18001
                        strData = strData & strSortKey.DB2String(dr("OD_ITEM_NAME"))
                        strData = strData & strSortKey.DB2String(dr("OD_SUPP_ITEM_CD"))
                        strData = strData & strSortKey.DB2String(dr("OD_ITEM_SPEC"))
                        strData = strData & strSortKey.DB2String(dr("OD_COLOR_KANA"))
                        strData = strData & strSortKey.DB2String(dr("OD_SIZE_KANA"))
                        strData = strData & strSortKey.DB2String(dr("OD_SHIP_ORDER_UNIT"))
                        strData = strData & strSortKey.DB2String(dr("OD_SHIP_ORIGNL_PRICE"))
                        strData = strData & strSortKey.DB2String(dr("OD_SHIP_SELL_PRICE"))
                    Case 19001
                        strData = strData & strSortKey.DB2String(dr("OD_ITEM_KANA"))
                        strData = strData & strSortKey.DB2String(dr("OD_GTIN"))
                        strData = strData & strSortKey.DB2String(dr("OD_ITEM_SPEC_KANA"))
                        strData = strData & strSortKey.DB2String(dr("OD_COLOR_KANA"))
                        strData = strData & strSortKey.DB2String(dr("OD_SIZE_KANA"))
                        strData = strData & strSortKey.DB2String(dr("OD_SHIP_ORDER_UNIT"))
                    Case 20001
                        strData = strData & strSortKey.DB2String(dr("OD_ITEM_NAME"))
                        strData = strData & strSortKey.DB2String(dr("OD_GTIN"))
                        strData = strData & strSortKey.DB2String(dr("OD_DETAIL_CATEG"))
                    Case 21001
                        strData = strData & strSortKey.DB2String(dr("OD_ITEM_KANA"))
                        strData = strData & strSortKey.DB2String(dr("OD_GTIN"))
                        strData = strData & strSortKey.DB2String(dr("OD_SUPP_ITEM_CD"))
                        strData = strData & strSortKey.DB2String(dr("OD_SHIP_ORDER_UNIT"))
                    Case 23001
                        strData = strData & strSortKey.DB2String(dr("OD_ITEM_NAME"))
                        strData = strData & strSortKey.DB2String(dr("OD_SUPP_ITEM_CD"))
                        strData = strData & strSortKey.DB2String(dr("OD_MINOR_CATEG"))
                        strData = strData & strSortKey.DB2String(dr("OD_DETAIL_CATEG"))
                        strData = strData & strSortKey.DB2String(dr("OD_COLOR_NAME"))
                        strData = strData & strSortKey.DB2String(dr("OD_SIZE_NAME"))
                        strData = strData & strSortKey.DB2String(dr("OD_SHIP_ORDER_UNIT"))
                    Case 26001
                        strData = strData & strSortKey.DB2String(dr("OD_GTIN"))
                        strData = strData & strSortKey.DB2String(dr("OD_ITEM_KANA"))
                        strData = strData & strSortKey.DB2String(dr("OD_ITEM_SPEC_KANA"))
                        strData = strData & strSortKey.DB2String(dr("OD_SHIP_ORDER_UNIT"))

                End Select
                ' The Hashtable indexer returns Nothing for a key that was never stored instead of
                ' throwing, so an unmatched key does not end the method here.
                dr("ITEM_TOTAL_QUANT") = hashQuantTotal(strData)
                dr("ITEM_TOTAL_UNIT_QUANT") = hashUnitQuantTotal(strData)
            Next

            ' AcceptChanges marks every added row Unchanged, so code reading RowState sees no
            ' pending additions.
            PrintDataSet.AcceptChanges()
            setXsd = True

        Catch ex As Exception
            ' The error is shown in a message box together with the stack trace, and False tells
            ' the caller the print data is unusable.
            MsgBox("商品別納品先横並びピッキングリスト出力エラー:" & ex.Message & vbCrLf & ex.StackTrace)
            setXsd = False
        End Try

    End Function

End Class
