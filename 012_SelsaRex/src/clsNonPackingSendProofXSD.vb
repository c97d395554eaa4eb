' Turns a sorted set of order lines into the rows of a print table whose layout comes from an XSD
' file. Each shipment group's packing records from the database are interleaved with placeholder
' rows for lines that were not packed. setXsd walks the order lines, and whenever the six-field
' grouping key changes it first emits the out-of-stock leftovers held back from the previous
' group, then queries the packing records for the new group. Every cell is written through
' setColValue, which skips null sources and can translate four code columns through an optional
' code list. getOrderInfoExcludeList decides which order-header columns stay off packing rows, and
' GetDecimalItem reads the quantities that decide where each line goes.
Imports WeldeVio
Imports WeldeVio.ClsFuncDataSet
Imports IT2ShareInfo
Imports System.Windows.Forms
Imports GarleDex

''' <summary>
''' Callers construct it with the report definition path and must assign DBECTL before setXsd,
''' because DBCtrl is used without a check; a missing controller surfaces as an exception inside
''' setXsd's handler. Setting CodeListFile is optional and enables code translation.
''' </summary>
Public Class clsNonPackingSendProofXSD

    ''' <summary>
    ''' Supplies the "ORDERSHIP" engine used for the packing query; set through DBECTL.
    ''' </summary>
    Private DBCtrl As ZenmeRa.clsDBEngineCtl
    Private Pxml As clsPrintXml
    Private strRptDefFile As String
    Private chainMode As Integer

    ''' <summary>
    ''' When non-empty, setXsd loads this file as a code list and setColValue replaces the delivery
    ''' service, transport, goods category and stock-out codes with their looked-up text; an empty
    ''' or Nothing value keeps the raw codes, since VB string comparison treats Nothing as empty.
    ''' </summary>
    Public CodeListFile As String

    ''' <summary>
    ''' Stores the definition path that getOrderInfoExcludeList later opens; the ByRef parameter is
    ''' only read.
    ''' </summary>
    Public Sub New(ByRef paraRptDefFile As String)

        strRptDefFile = paraRptDefFile
    End Sub

    Public Property DBECTL() As ZenmeRa.clsDBEngineCtl
        Get
            Return DBCtrl
        End Get
        Set(ByVal value As ZenmeRa.clsDBEngineCtl)
            DBCtrl = value
        End Set
    End Property


    ''' <summary>
    ''' 連鎖起動されている場合、親システム名称を出力します
    ''' </summary>
    ''' <value>連鎖起動ならTrue、それ以外はFalse</value>
    ''' <remarks></remarks>
    Public Property CHAIN_MODE() As Integer
        Get
            Return Me.chainMode
        End Get
        Set(ByVal value As Integer)
            chainMode = value
        End Set
    End Property

    ''' <summary>
    ''' Returns True after PrintDataSet has been rebuilt from strXsdFile and filled from
    ''' paraDs.Tables(0), which must contain the OL_ and OD_ columns named below. A failed packing
    ''' query returns False without a message, and an exception shows a message box and returns
    ''' False; in both cases PrintDataSet keeps the rows already added.
    ''' </summary>
    Public Function setXsd(ByVal paraDs As DataSet, ByVal strXsdFile As String, ByRef PrintDataSet As DataSet) As Boolean

        Try
            '初期生成
            Dim func As New ClsFuncDataSet
            '判定文字列(検索条件と同じ)
            Dim keySearch As String = String.Empty
            ' Key of the previous order line; because it starts empty, the first line opens a
            ' group whenever its own key is non-empty.
            Dim keySearchBefore As String = String.Empty
            '出荷トランIndex
            Dim packIndex As String = String.Empty
            'SQL文
            Dim strSql As String = String.Empty
            '納品書データセット
            Dim olDs As New DataSet
            '納品書行データ取得用
            Dim row As DataRow = Nothing
            '一時退避用インスタンス
            Dim beforeDs As New DataSet
            ' Column names from the report definition's data map; order-header columns listed here
            ' are not copied onto packing rows.
            Dim tmpAlOrderInfoDr As New ArrayList
            '取りまとめ用DataRawを保持します
            Dim lastPackingInfoDr As DataRow = Nothing

            PrintDataSet = New DataSet

            '対象XSDファイル読み込み
            PrintDataSet.ReadXmlSchema(strXsdFile)

            beforeDs = New DataSet
            ' Clone copies only the schema, so beforeDs starts empty but accepts ItemArray copies
            ' of paraDs rows; it holds the current group's stock-out leftovers until the group
            ' closes.
            beforeDs = paraDs.Clone
            'Excludeリスト取得
            Call Me.getOrderInfoExcludeList(tmpAlOrderInfoDr)

            Dim codeListXml As clsCodeListXml = Nothing
            If Me.CodeListFile <> String.Empty Then
                codeListXml = New clsCodeListXml(Me.CodeListFile)
                codeListXml.initCodeList()
            End If

            'DBエンジン
            Dim dbEngine As ZenmeRa.clsBaseEngine = DBCtrl.getEngine("ORDERSHIP")
            ' Starts the engine only if it is not already running; the reference is dropped at the
            ' end without stopping it.
            If dbEngine.engineStatus = False Then
                dbEngine.engineStart(True)
            End If

            ' Only the schema's first table is filled.
            Dim tbl As DataTable = PrintDataSet.Tables(0)

            ''XSDに値を設定する
            ''ソート条件(01：出荷指図日付,02：クレーム,03：出荷指図者コード,04：直配区分,05：出荷指図者枝番,
            ''06：値なし,10：配送サービス,29：送り状指定,32：取引番号,33：行番号)
            For Each orderRow As DataRow In paraDs.Tables(0).Select("", _
                                                                    "OL_SHIPTRANS_DATE, " & _
                                                                    "OL_CLAIM_CD, " & _
                                                                    "OL_SELLER_CD, " & _
                                                                    "OL_DIRCT_DELV_CD, " & _
                                                                    "OL_SELLER_BRANCH, " & _
                                                                    "OL_DISP_SPACE_CD, " & _
                                                                    "OL_DELV_SERVICE_CD, " & _
                                                                    "OL_FINL_DELV_CD, " & _
                                                                    "OL_TRADE_NUMBER, " & _
                                                                    "OD_LINE_NO")
                ' The sort includes claim and seller codes that are not part of this key, so lines
                ' with the same key form one group only while they stay adjacent in this order; a
                ' key that reappears after a different one opens a new group and runs a new
                ' packing query.
                keySearch = String.Empty

                '納品書切替判定項目生成
                keySearch = keySearch & func.DB2String(orderRow("OL_SHIPTRANS_DATE"))
                keySearch = keySearch & func.DB2String(orderRow("OL_DIRCT_DELV_CD"))
                keySearch = keySearch & func.DB2String(orderRow("OL_FINL_DELV_CD"))
                keySearch = keySearch & func.DB2String(orderRow("OL_SELLER_BRANCH"))
                keySearch = keySearch & func.DB2String(orderRow("OL_DELV_SERVICE_CD"))
                keySearch = keySearch & func.DB2String(orderRow("OL_DISP_SPACE_CD"))
                ' On a new group the previous group's leftovers are flushed first, so they print
                ' after that group's packing rows and before the new group's rows.
                If keySearch <> keySearchBefore Then
                    If beforeDs.Tables(0).Rows.Count > 0 Then
                        '詰め残し（在庫欠品）があれば行設定処理実行
                        For Each beforeRow As DataRow In beforeDs.Tables(0).Rows

                            'デフォルト作成
                            row = tbl.NewRow

                            For i As Integer = 0 To paraDs.Tables(0).Columns.Count - 1
                                If tbl.Columns.Contains(paraDs.Tables(0).Columns(i).ColumnName) = True Then
                                    Call setColValue(row, beforeRow, paraDs.Tables(0).Columns(i).ColumnName, codeListXml)
                                End If
                            Next

                            '詰め残し行用URL設定(ここでは値を参照しているわけではない)
                            Call func.setObj2DrNoNull(row, "OD_SHIP_QUANT", DBNull.Value)
                            ' Leftover rows copy every matching column from the held line, then
                            ' blank the shipped quantities and package number so they read as
                            ' unshipped. Ship date, person kana and phone come from the most
                            ' recent packing record, which can belong to an earlier group when
                            ' later queries returned nothing.
                            Call func.setObj2DrNoNull(row, "OD_SHIP_UNIT_QUANT", DBNull.Value)
                            Call func.setObj2DrNoNull(row, "OD_EXTRA_TEXT1", DBNull.Value)
                            Call func.setObj2DrNoNull(row, "PI_PACKAGE_NUMBER", "")
                            If Not lastPackingInfoDr Is Nothing Then
                                Call func.setObj2DrNoNull(row, "PI_SHIP_DATE", lastPackingInfoDr.Item("PI_SHIP_DATE"))
                                Call func.setObj2DrNoNull(row, "PI_PERSON_KANA", lastPackingInfoDr.Item("PI_PERSON_KANA"))
                                Call func.setObj2DrNoNull(row, "PI_TEL", lastPackingInfoDr.Item("PI_TEL"))
                            End If

                            tbl.Rows.Add(row)
                        Next
                        ' Clearing here keeps a leftover from being emitted again at the next
                        ' group change.
                        beforeDs.Tables(0).Rows.Clear()
                    End If

                    '出荷トランINDEX生成
                    packIndex = func.DB2String(orderRow("OL_EXTRA_TEXT1"))

                    '商品出荷Xref検索SQL生成
                    Dim sqlMatrix As String = "SELECT * FROM PACKING_INFO INNER JOIN PACKING_DETAIL_RELATION ON PACKING_INFO.PI_PACKING_MGR_NO = PACKING_DETAIL_RELATION.PR_PI_PACKING_MGR_NO "
                    ' OL_EXTRA_TEXT1 of the group's first line selects the packing records, with
                    ' single quotes doubled so the value stays inside the SQL string literal;
                    ' records come back ordered by package number.
                    sqlMatrix &= "WHERE PACKING_DETAIL_RELATION.PR_OL_INDEX = '" & Replace(packIndex, "'", "''") & "' "
                    sqlMatrix &= "ORDER BY PI_PACKAGE_NUMBER"

                    '取得テーブル
                    Dim matrixDs As New DataSet

                    '検索実行
                    If dbEngine.getDataDataSet(matrixDs, "PACKING_INFO", sqlMatrix) = False Then
                        ' A query failure ends the whole run with False, and rows already added
                        ' stay in tbl.
                        setXsd = False
                        Exit Function
                    End If

                    If matrixDs.Tables(0).Rows.Count > 0 Then
                        '出荷パッキング情報の１行目を取得
                        lastPackingInfoDr = matrixDs.Tables(0).Rows(0)
                        ' lastPackingInfoDr now holds the first record, the one with the lowest
                        ' package number, for the placeholder and leftover rows that follow. With
                        ' no records, no packing rows are added and lastPackingInfoDr keeps its
                        ' previous value.
                        For Each matrixRow As DataRow In matrixDs.Tables(0).Rows
                            row = tbl.NewRow

                            For i As Integer = 0 To paraDs.Tables(0).Columns.Count - 1
                                ' One row is added per packing record. Order-header columns (names
                                ' without "OD_" anywhere and not in the exclude list) come from
                                ' the group's first line. Then every non-null packing column the
                                ' print table has is written over them from the record.
                                If paraDs.Tables(0).Columns(i).ColumnName.IndexOf("OD_") < 0 AndAlso _
                                     tmpAlOrderInfoDr.Contains(paraDs.Tables(0).Columns(i).ColumnName) = False Then
                                    If tbl.Columns.Contains(paraDs.Tables(0).Columns(i).ColumnName) = True Then
                                        Call setColValue(row, orderRow, paraDs.Tables(0).Columns(i).ColumnName, codeListXml)
                                    End If
                                End If
                            Next

                            For i As Integer = 0 To matrixDs.Tables(0).Columns.Count - 1
                                If tbl.Columns.Contains(matrixDs.Tables(0).Columns(i).ColumnName) = True Then
                                    Call setColValue(row, matrixRow, matrixDs.Tables(0).Columns(i).ColumnName, codeListXml)
                                End If
                            Next

                            tbl.Rows.Add(row)
                        Next
                    End If

                End If
                '在庫欠品同数か
                If GetDecimalItem(orderRow("OD_STOCKOUT_QUANT"), 0) = GetDecimalItem(orderRow("OD_ORDER_QUANT"), 0) Then
                    ' Quantities go through GetDecimalItem, so null or unparsable values count as
                    ' 0. A fully out-of-stock line (ordered 10 with stock-out 10, or both null) is
                    ' only held as a leftover and gets no row now.
                    beforeDs.Tables(0).Rows.Add(orderRow.ItemArray)
                Else
                    'デフォルト作成
                    row = tbl.NewRow

                    ' Any other line gets a placeholder row tagged with package number "DUMMY",
                    ' built from all of its matching columns.
                    For i As Integer = 0 To paraDs.Tables(0).Columns.Count - 1
                        If tbl.Columns.Contains(paraDs.Tables(0).Columns(i).ColumnName) = True Then
                            Call setColValue(row, orderRow, paraDs.Tables(0).Columns(i).ColumnName, codeListXml)
                        End If
                    Next

                    Call func.setObj2DrNoNull(row, "PI_PACKAGE_NUMBER", "DUMMY")

                    'パッキング同数でないなら詰め残し行へ移動
                    If GetDecimalItem(orderRow("OD_STOCKOUT_QUANT"), 0) <> 0 Then
                        ' A partial stock-out is split: ordered 10 with stock-out 3 gives this
                        ' placeholder now and a leftover row when the group closes, while
                        ' stock-out 0 gives the placeholder only.
                        beforeDs.Tables(0).Rows.Add(orderRow.ItemArray)
                    End If

                    'ダミー行　出荷の数量、理由をNULLに
                    Call func.setObj2DrNoNull(row, "OD_STOCKOUT_QUANT", DBNull.Value)
                    ' The placeholder carries no stock-out quantity, code or second extra text, so
                    ' those values appear only on the leftover row, which keeps them.
                    Call func.setObj2DrNoNull(row, "OD_STOCKOUT_CD", DBNull.Value)
                    Call func.setObj2DrNoNull(row, "OD_EXTRA_TEXT2", DBNull.Value)
                    If Not lastPackingInfoDr Is Nothing Then
                        Call func.setObj2DrNoNull(row, "PI_SHIP_DATE", lastPackingInfoDr.Item("PI_SHIP_DATE"))
                        Call func.setObj2DrNoNull(row, "PI_PERSON_KANA", lastPackingInfoDr.Item("PI_PERSON_KANA"))
                        Call func.setObj2DrNoNull(row, "PI_TEL", lastPackingInfoDr.Item("PI_TEL"))
                    End If

                    tbl.Rows.Add(row)
                End If

                ' Updated after the line is handled, so each key is compared with the previous
                ' line of the sorted sequence.
                keySearchBefore = keySearch
            Next

            '最後のちり詰め残し
            For Each beforeRow As DataRow In beforeDs.Tables(0).Rows

                'デフォルト作成
                row = tbl.NewRow

                ' Leftovers of the last group never see a key change, so they are emitted here
                ' with the same blanking as inside the loop.
                For i As Integer = 0 To paraDs.Tables(0).Columns.Count - 1
                    If tbl.Columns.Contains(paraDs.Tables(0).Columns(i).ColumnName) Then
                        Call setColValue(row, beforeRow, paraDs.Tables(0).Columns(i).ColumnName, codeListXml)
                    End If
                Next

                '詰め残し行用URL設定(ここでは値を参照しているわけではない)
                Call func.setObj2DrNoNull(row, "OD_SHIP_QUANT", DBNull.Value)
                Call func.setObj2DrNoNull(row, "OD_SHIP_UNIT_QUANT", DBNull.Value)
                Call func.setObj2DrNoNull(row, "OD_EXTRA_TEXT1", DBNull.Value)
                Call func.setObj2DrNoNull(row, "PI_PACKAGE_NUMBER", "")
                If Not lastPackingInfoDr Is Nothing Then
                    Call func.setObj2DrNoNull(row, "PI_SHIP_DATE", lastPackingInfoDr.Item("PI_SHIP_DATE"))
                    Call func.setObj2DrNoNull(row, "PI_PERSON_KANA", lastPackingInfoDr.Item("PI_PERSON_KANA"))
                    Call func.setObj2DrNoNull(row, "PI_TEL", lastPackingInfoDr.Item("PI_TEL"))
                End If
                tbl.Rows.Add(row)
            Next
            tbl = Nothing
            dbEngine = Nothing
            setXsd = True
        Catch ex As Exception
            'アドバンススタジオとエラーポップアップバッティング対策
            System.Windows.Forms.MessageBox.Show("出荷梱包紐付無送信プルーフリスト出力エラー:" + ex.Message + vbCrLf + ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Appends each column name from the definition's data map once. If the definition file cannot
    ''' be read, the list is left unchanged and setXsd continues with no order-header columns
    ''' excluded. Any other error is rethrown wrapped with the method name.
    ''' </summary>
    Private Sub getOrderInfoExcludeList(ByRef excludeList As ArrayList)
        Try
            Dim dataAry As DataRow() = Nothing
            Dim str As String = String.Empty
            ' Pxml is replaced on each call.
            Pxml = New clsPrintXml

            '定義ファイルを読込む
            If Pxml.initReadXml(strRptDefFile) = False Then
                Exit Sub
            End If

            Call Pxml.getDataMapDataRowAry(dataAry)

            For Each defRow As DataRow In dataAry
                str = Pxml.getDBColumnName(defRow)
                'DB_COLUMN_NAME("カラム名")をリストに追加
                If excludeList.Contains(str) = False Then
                    excludeList.Add(str)
                End If
            Next

        Catch ex As Exception
            Throw New Exception("値取得処理にて予期せぬエラーが発生しました[getOrderInfoExcludeList]" & vbCrLf & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' 列セル値設定
    ''' </summary>
    ''' <param name="inputRow">設定者DataRow</param>
    ''' <param name="sourceRow">参照元DataRow</param>
    ''' <param name="colName">カラム名</param>
    ''' <param name="CodeList">コードリスト入り配列</param>
    ''' <remarks></remarks>
    Private Sub setColValue(ByVal inputRow As DataRow, ByVal sourceRow As DataRow, ByVal colName As String, ByVal CodeList As clsCodeListXml)
        Try
            'NULL判定
            Dim func As New ClsFuncDataSet
            ' Null sources are skipped entirely, so the target cell keeps what it already holds;
            ' this matters when packing values are layered over order values.
            If IsDBNull(sourceRow(colName)) = False Then
                ' Matching is case-insensitive on the column name. Only these four code columns
                ' are translated, each with its own code-list category, and without a code list
                ' the raw code is copied.
                Select Case colName.ToUpper
                    Case "OL_DELV_SERVICE_CD"
                        If IsNothing(CodeList) = False Then
                            func.setObj2DrNoNull(inputRow, colName, CodeList.getFindCodeToNoCode("DELV_SERVICE_CODE", sourceRow(colName), 11, ":"))
                        Else
                            '設定省略時にコードのまま表示
                            func.setObj2DrNoNull(inputRow, colName, sourceRow(colName))
                        End If
                    Case "OL_TRANSPORT_CD"
                        If IsNothing(CodeList) = False Then
                            func.setObj2DrNoNull(inputRow, colName, CodeList.getFindCodeToNoCode("TRANSPORT_CD", sourceRow(colName), 11, ":"))
                        Else
                            '設定省略時にコードのまま表示
                            func.setObj2DrNoNull(inputRow, colName, sourceRow(colName))
                        End If
                    Case "OL_GOODS_CATEG_CD"
                        If IsNothing(CodeList) = False Then
                            func.setObj2DrNoNull(inputRow, colName, CodeList.getFindCodeToNoCode("GOODS_CATEGORY", sourceRow(colName), 11, ":"))
                        Else
                            '設定省略時にコードのまま表示
                            func.setObj2DrNoNull(inputRow, colName, sourceRow(colName))
                        End If
                    Case "OD_STOCKOUT_CD"
                        If IsNothing(CodeList) = False Then
                            func.setObj2DrNoNull(inputRow, colName, CodeList.getFindCodeToNoCode("STOCKOUT_CODE", sourceRow(colName), 11, ":"))
                        Else
                            '設定省略時にコードのまま表示
                            func.setObj2DrNoNull(inputRow, colName, sourceRow(colName))
                        End If
                    Case Else
                        func.setObj2DrNoNull(inputRow, colName, sourceRow(colName))
                End Select
            End If

        Catch ex As Exception
            ' Wraps any failure with the method name; setXsd's handler then shows it.
            Throw New Exception("値設定処理にて予期せぬエラーが発生しました[setColValue]" & Chr(13) & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Converts a cell to Decimal: DBNull gives 0, text that Decimal.TryParse rejects gives
    ''' OverFlowDec (0 by default), and an exception gives 0. For example, "3" gives 3 and "abc"
    ''' gives OverFlowDec.
    ''' </summary>
    Private Function GetDecimalItem(ByVal obj As Object, Optional ByVal OverFlowDec As Decimal = 0) As Decimal
        Dim SetValue As Decimal
        Try
            SetValue = 0D
            If IsDBNull(obj) = True Then
                Return 0D
            Else
                ' The Object argument is converted to String implicitly before parsing.
                If Decimal.TryParse(obj, SetValue) = True Then
                    Return SetValue
                Else
                    Return OverFlowDec
                End If
            End If
        Catch ex As Exception

        End Try
        Return 0D
    End Function
End Class
