''' <summary>
''' TALNEZA の回収明細（TALNEZA_RECEIPT_LIST）の帳票データ作成：帳票定義の DATA_MAP で明細行を xsd の
''' 最初の表へ写す。xsd に二つ目の表（ヘッダー）があれば、最初の行からヘッダーの列を取る。
''' </summary>
Public Class clsTALNEZA_ReceiptList_makeXSD

    Private Pxml As clsPrintXml
    Private strRptDefFile As String

    Public Sub New(ByRef paraRptDefFile As String)
        ' The report definition path is kept from construction, and each setXsd call reads it
        ' again.
        strRptDefFile = paraRptDefFile
    End Sub

    ''' <summary>
    ''' Returns False and leaves PrintDataSet untouched when the report definition or its DATA_MAP
    ''' cannot be read. After that, it builds a fresh DataSet from the xsd and returns True.
    ''' </summary>
    Public Function setXsd(ByVal paraDs As DataSet, ByVal strXsdFile As String, ByRef PrintDataSet As DataSet) As Boolean
        Dim ClsFDS As New ClsFuncDataSet
        Dim mapRows() As DataRow = Nothing
        Pxml = New clsPrintXml()
        If Pxml.initReadXml(strRptDefFile) = False Then
            Return False
        End If
        If Pxml.getDataMapDataRowAry(mapRows) = False Then
            Return False
        End If
        PrintDataSet = New DataSet
        PrintDataSet.ReadXmlSchema(strXsdFile)

        '明細
        For Each src As DataRow In paraDs.Tables(0).Rows
            Dim outDr As DataRow = PrintDataSet.Tables(0).NewRow()
            For Each map As DataRow In mapRows
                ' Each map row pairs a source column from getDBColumnName with an xsd column from
                ' getXSDColumnName. Every map entry is applied to every detail row.
                ClsFDS.setObj2DrNoNull(outDr, Pxml.getXSDColumnName(map), src(Pxml.getDBColumnName(map)))
            Next
            PrintDataSet.Tables(0).Rows.Add(outDr)
        Next

        'ヘッダー
        If PrintDataSet.Tables.Count > 1 AndAlso paraDs.Tables(0).Rows.Count > 0 Then
            Dim head As DataTable = PrintDataSet.Tables(1)
            Dim headDr As DataRow = head.NewRow()
            For Each map As DataRow In mapRows
                If head.Columns.Contains(Pxml.getXSDColumnName(map)) Then
                    ClsFDS.setObj2DrNoNull(headDr, Pxml.getXSDColumnName(map), paraDs.Tables(0).Rows(0)(Pxml.getDBColumnName(map)))
                End If
            Next
            head.Rows.Add(headDr)
        End If
        Return True
    End Function

End Class
