' Builds print data for a customer-specific delivery slip from online slip rows, dropping lines
' whose shipped quantity is zero, and repeats the whole set once per requested copy. The
' constructor keeps the report definition path. setXsd loads that definition through clsPrintXml,
' replaces the caller's PrintDataSet with one built from the XSD schema, and stages kept rows in a
' schema clone before importing them. GetDecimalItem converts the quantity for the zero check.
Imports System.Data.SqlTypes
Imports WeldeVio

Public Class clsELSANIADeliveryListXsd
    Private Pxml As clsPrintXml
    Private strRptDefFile As String

    Public Sub New(ByRef paraRptDefFile As String)
        strRptDefFile = paraRptDefFile
    End Sub

    ''' <summary>
    ''' Returns False when the definition cannot be read or mapped, or when every line has zero
    ''' quantity; once past the definition read, PrintDataSet has been reassigned, so later False
    ''' returns leave the caller a schema-only DataSet.
    ''' </summary>
    Public Function setXsd(ByVal paraDs As DataSet, ByVal strXsdFile As String, ByRef PrintDataSet As DataSet, ByVal copies As Integer) As Boolean

        Try
            Dim newDr As DataRow = Nothing
            Dim DrAry() As DataRow = Nothing
            Dim fncds As New ClsFuncDataSet
            Dim outDs As New DataSet
            Dim hostColName As String = String.Empty
            Dim outColumnName As String = String.Empty

            Pxml = New clsPrintXml
            If Pxml.initReadXml(strRptDefFile) = False Then Return False

            PrintDataSet = New DataSet
            PrintDataSet.ReadXmlSchema(strXsdFile)
            outDs = PrintDataSet.Clone

            If Pxml.getDataMapDataRowAry(DrAry) = False Then Return False

            For Each checkDr As DataRow In paraDs.Tables(0).Select("", "OL_SELLER_CD, OL_FINL_DELV_CD, OL_EXTRA_TEXT1, OL_ORDER_DATE, OL_FINL_DELV_DATE, OL_TRADE_NUMBER, OD_LINE_NO") 'オンライン伝票の取引番号と行番号とでソート
                Dim tradeNum As String = fncds.DB2String(checkDr("OL_TRADE_NUMBER")) 'ノーリーンク関連のノード情報は取引単位でバラバラに存在している可能性がある

                ' A null or unparsable TOTAL_SHIP_QUANT counts as 0, so such lines are dropped
                ' like fully out-of-stock ones.
                If GetDecimalItem(checkDr("TOTAL_SHIP_QUANT"), 0) <> 0 Then

                    newDr = outDs.Tables(0).NewRow
                    '後に未リンクなどのデータが取引単位に紐づいている場合を考慮し先に計上情報を一旦詰めておく（User Story #27165　①伝票上部の明細情報に対する未リンク対応）  2016/5/13
                    For i = 0 To paraDs.Tables(0).Columns.Count - 1
                        hostColName = paraDs.Tables(0).Columns(i).ColumnName
                        If outDs.Tables(0).Columns.Contains(hostColName) Then
                            fncds.setObj2DrNoNull(newDr, hostColName, checkDr.Item(hostColName))
                        End If
                    Next

                    ' Every staged row starts as copy 1; the copy loop below renumbers them.
                    fncds.setObj2DrNoNull(newDr, "NO_OF_COPY", 1)

                    outDs.Tables(0).Rows.Add(newDr)
                    outDs.AcceptChanges()

                End If
            Next

            If outDs.Tables(0).Rows.Count = 0 Then
                MsgBox("出力条件に合致するデータは全て納品数が0（全欠品）のため、出力を行いません。", MsgBoxStyle.Information, "納品数0チェック")
                Return False
            End If

            With PrintDataSet.Tables(0)

                For Each rptDr2 As DataRow In outDs.Tables(0).Rows
                    .ImportRow(rptDr2)
                Next

                '（ユーザーストーリー#27293）条件として選択された部数に応じた部数分データを出力する対応 2016/8/8
                If 1 < copies Then
                    ' Each pass stamps the copy number on the staged rows and imports them again.
                    ' E.g. copies = 3 with 4 kept lines yields 12 rows with NO_OF_COPY
                    ' 1,1,1,1,2,2,2,2,3,3,3,3. A copies value of 1 or less gives a single set.
                    For j As Integer = 2 To copies
                        For Each rptDr2 As DataRow In outDs.Tables(0).Rows
                            fncds.setObj2DrNoNull(rptDr2, "NO_OF_COPY", j)
                            .ImportRow(rptDr2)
                        Next
                    Next
                End If

            End With

            Return True

        Catch ex As Exception
            MsgBox("得意先A様専用納品書出力エラー:" & ex.Message & vbCrLf & ex.StackTrace)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Same conversion as in the other list class: DBNull and exceptions give 0, and rejected text
    ''' gives OverFlowDec.
    ''' </summary>
    Private Function GetDecimalItem(ByVal obj As Object, Optional ByVal OverFlowDec As Decimal = 0) As Decimal

        Try

            Dim dec As New Decimal
            dec = 0

            'DBNull.Valueの場合
            If IsDBNull(obj) Then
                Return 0
            Else
                If Decimal.TryParse(obj, dec) Then

                    Return dec

                Else
                    Return OverFlowDec '桁あふれ
                End If
            End If

        Catch ex As Exception
            Return 0
        End Try

    End Function

End Class
