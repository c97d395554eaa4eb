' Turns the source rows of a delivery list into print rows. Rows are grouped by final delivery
' code, major category and buyer name, and each print row holds up to five shipment numbers.
' setXsd walks the sorted rows once, keeping the group key, slot counter and line number in local
' variables, and appends rows to the first table of the caller's PrintDataSet, which must already
' exist with the target columns. Every twenty print rows start a new page. Each row finally gets
' the sum of OL_EXTRA_NUM1 from the first record of each group, converted by GetDecimalItem.
Imports System.Data.SqlTypes
Imports WeldeVio


Public Class clsBelnedexDeliveryListXSD
    '納品書（得意先専用納品書のXSD作成クラス）


    Public Sub New()
    End Sub

    ''' <summary>
    ''' Returns True once all rows are built; on any exception it shows a message box and returns
    ''' False, and rows already added stay in PrintDataSet.
    ''' </summary>
    Public Function setXsd(ByVal paraDs As DataSet, ByVal strXsdFile As String, ByRef PrintDataSet As DataSet) As Boolean
        Try
            Dim DrAry() As DataRow = Nothing


            Dim outDs As New DataSet
            Dim hostColName As String = String.Empty
            Dim fncds As New ClsFuncDataSet

            ' putpage is the page number written to each row, and openPackmax counts the print
            ' rows on that page; both first rows and continuation rows of a group advance them.
            Dim putpage As Integer = 1  'ページ数
            Dim openPackmax As Integer = 0  'ケース数-明細行を考慮した表示欄数
            Dim sName As String = ""

            'ソート処理
            DrAry = paraDs.Tables(0).Select("", "OL_FINL_DELV_CD,OL_MAJOR_CATEG,OL_BUYER_NAME")

            Dim prevOL_FINL_DELV_CD As String = String.Empty
            Dim rowno As Integer = 1

            Dim prevOL_MAJOR_CATEG As String = String.Empty
            ' trade_num is the slot (1–5) in the current print row, rowno counts every record of
            ' the group, and delvLineNo numbers the print rows within the group.
            Dim trade_num As Integer = 1
            Dim delvLineNo As Integer = 1

            Dim newDr As DataRow = Nothing
            Dim groupFirstDr As DataRow = Nothing
            Dim prevOrgCode As String = String.Empty
            Dim currentOrgCode As String = String.Empty
            Dim sKariTradeNumber As String = String.Empty
            Dim decTotal As Decimal = 0

            ' The sort makes records of one group adjacent, so comparing each record's key with
            ' the previous one is enough to detect a group change.
            For Each sDr As DataRow In DrAry

                With PrintDataSet.Tables(0)
                    '取引番号
                    sKariTradeNumber = String.Empty
                    prevOL_FINL_DELV_CD = fncds.DB2String(sDr("OL_FINL_DELV_CD"))
                    prevOL_MAJOR_CATEG = fncds.DB2String(sDr("OL_MAJOR_CATEG"))
                    sName = fncds.DB2String(sDr("OL_BUYER_NAME"))
                    sKariTradeNumber = fncds.DB2String(sDr("OL_SHIP_NUMBER"))

                    ' A new group starts when any of the three sorted values changes, e.g. the
                    ' same delivery code and category but another buyer name.
                    currentOrgCode = prevOL_FINL_DELV_CD & "," & prevOL_MAJOR_CATEG & "," & sName
                    If currentOrgCode <> prevOrgCode Then

                        '以下に SET文
                        trade_num = 1
                        rowno = 1
                        delvLineNo = 1
                        openPackmax += 1

                        ' 次の行
                        newDr = .NewRow()

                        ' The 21st row wraps to position 1 of the next page, so a page holds at
                        ' most 20 print rows.
                        If openPackmax > 20 Then
                            openPackmax = 1
                            putpage += 1
                        End If

                        For i = 0 To paraDs.Tables(0).Columns.Count - 1
                            hostColName = paraDs.Tables(0).Columns(i).ColumnName
                            If .Columns.Contains(hostColName) Then
                                If IsDBNull(sDr(paraDs.Tables(0).Columns(i).ColumnName)) = False Then
                                    fncds.setObj2DrNoNull(newDr, paraDs.Tables(0).Columns(i).ColumnName, sDr(paraDs.Tables(0).Columns(i).ColumnName))
                                End If

                            End If
                        Next
                        fncds.setObj2DrNoNull(newDr, "DELV_LINE_NO", delvLineNo)
                        ' Every row carries the record count of the whole input, not of its group.
                        fncds.setObj2DrNoNull(newDr, "TOTAL_TRADE_NUMBER_COUNT", DrAry.Length) 'ソート後のレコード件数をセットする
                        fncds.setObj2DrNoNull(newDr, "TRADE_NUMBER_" & trade_num.ToString, sKariTradeNumber)
                        fncds.setObj2DrNoNull(newDr, "TRADE_NUMBER_COUNT", rowno)
                        fncds.setObj2DrNoNull(newDr, "PAGE", putpage)
                        .Rows.Add(newDr)
                        groupFirstDr = newDr

                        ' Only a group's first record adds to the total; later records of the same
                        ' group never do.
                        decTotal += GetDecimalItem(sDr("OL_EXTRA_NUM1"), 0)

                    Else
                        trade_num += 1
                        rowno += 1

                        ' Slots 1–5 fill the current print row. E.g. for a group of 7 records,
                        ' records 1–5 go to TRADE_NUMBER_1..5 of the first row, record 6 starts a
                        ' continuation row at slot 1 and record 7 takes slot 2.
                        If trade_num <= 5 Then
                            ' Uses the current line of this group,
                            ' then writes the next slot.
                            newDr.Item("TRADE_NUMBER_" & trade_num.ToString) = sKariTradeNumber
                            .AcceptChanges()
                            ' The running count lives only on the group's first row, so it ends as
                            ' the full record count (7 in the example); continuation rows get no
                            ' TRADE_NUMBER_COUNT of their own.
                            groupFirstDr.Item("TRADE_NUMBER_COUNT") = rowno
                            .AcceptChanges()
                        Else
                            ' Resetting to 1 puts the sixth record in slot 1 of the new row, so
                            ' continuation rows also take five numbers before another row starts.
                            trade_num = 1
                            delvLineNo += 1

                            '以下に SET文
                            newDr = .NewRow()
                            openPackmax += 1
                            If openPackmax > 20 Then
                                openPackmax = 1
                                putpage += 1
                            End If

                            For i = 0 To paraDs.Tables(0).Columns.Count - 1
                                hostColName = paraDs.Tables(0).Columns(i).ColumnName
                                If .Columns.Contains(hostColName) Then '取引データテーブルの共通フィールドに限定
                                    ' OL_EXTRA_NUM1 is left off continuation rows, so it appears
                                    ' only on the group's first row.
                                    If hostColName <> "OL_EXTRA_NUM1" Then
                                        If IsDBNull(sDr(paraDs.Tables(0).Columns(i).ColumnName)) = False Then
                                            fncds.setObj2DrNoNull(newDr, paraDs.Tables(0).Columns(i).ColumnName, sDr(paraDs.Tables(0).Columns(i).ColumnName))
                                        End If
                                    End If
                                End If
                            Next
                            fncds.setObj2DrNoNull(newDr, "DELV_LINE_NO", delvLineNo)
                            fncds.setObj2DrNoNull(newDr, "TOTAL_TRADE_NUMBER_COUNT", DrAry.Length) 'ソート後のレコード件数をセットする
                            fncds.setObj2DrNoNull(newDr, "TRADE_NUMBER_" & trade_num.ToString, sKariTradeNumber)
                            fncds.setObj2DrNoNull(newDr, "PAGE", putpage)
                            .Rows.Add(newDr)

                            groupFirstDr.Item("TRADE_NUMBER_COUNT") = rowno
                            .AcceptChanges()
                        End If
                    End If

                    prevOrgCode = currentOrgCode
                End With


            Next
            ' This runs after the loop because the total is complete only once every group has
            ' been seen; all rows, continuation rows included, get the same value.
            For Each rowDr As DataRow In PrintDataSet.Tables(0).Rows
                rowDr("TOTAL_PACK_COUNT") = decTotal
            Next
            PrintDataSet.Tables(0).AcceptChanges()

            Return True

        Catch ex As Exception
            MsgBox("納入明細書出力エラー:" & ex.Message & vbCrLf & ex.StackTrace)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' DBNull gives 0, text that Decimal.TryParse rejects gives OverFlowDec, and any exception
    ''' during conversion gives 0.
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
