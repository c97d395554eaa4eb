' Builds the print dataset for a delivery details report, one print row per source row, with
' per-group totals and a barcode image on each row. The constructor stores the report definition
' path, and CodeListFile may be set before setXsd is called. setXsd reads the definition and the
' XSD schema, then sorts and groups the source rows. Each row is copied into a buffer table, and
' when the group key changes the buffered rows get the group's quantity sum and row count and are
' imported into the print table. GetGroupKey, setColValue, GetDecimalItem, CheckDidit_Calculation
' and CreateBarCodeFile serve that loop.
Imports System.IO
Imports WeldeVio
Imports WeldeVio.ClsFuncDataSet
Imports WeldeVio.clsCodeListXml
Imports CaldaLio.CaldaLio

Public Class clsTORLERENDeliveryDetailsListXSD
    '**************************************
    '*メンバー宣言
    '**************************************
    Private Pxml As clsPrintXml
    ''' <summary>
    ''' Report definition path, read only by Pxml.initReadXml at the start of setXsd.
    ''' </summary>
    Private strRptDefFile As String
    ''' <summary>
    ''' When non-empty at the time setXsd runs, this names the code list used to translate
    ''' OL_DELV_SERVICE_CD; when empty, raw codes are copied.
    ''' </summary>
    Public CodeListFile As String

    Public Sub New(ByRef paraRptDefFile As String)
        strRptDefFile = paraRptDefFile
    End Sub

    ''' <summary>
    ''' Returns False if the definition cannot be read, if the data map is not found, or on any
    ''' exception (after a message box). Returns True otherwise, with PrintDataSet replaced by a new
    ''' dataset built from strXsdFile.
    ''' </summary>
    Public Function setXsd(ByVal paraDs As DataSet, ByVal strXsdFile As String, ByRef PrintDataSet As DataSet) As Boolean
        Try
            Dim row As DataRow = Nothing
            Dim variableparentrow() As DataRow = Nothing
            Dim CFds As New ClsFuncDataSet()

            Dim b As Byte()
            Dim ms As New MemoryStream()
            ' totalsum, cntRec and the rows in dsGroup all describe the group currently being
            ' collected and are reset together at each break.
            Dim totalsum As Decimal = 0
            Dim Lastitem_desc As String = String.Empty
            Dim Nowitem_desc As String = String.Empty
            Dim dsGroup As New DataSet()
            Dim cntRec As Integer = 0
            Dim BarCtrl As AdvanceSoftware.VBBarCode4.BarCodeControl
            'print dataset

            Pxml = New clsPrintXml()
            If Pxml.initReadXml(strRptDefFile) = False Then
                Return False
            End If

            ' dsGroup is cloned from this schema, so rows built in its first table can be imported
            ' into PrintDataSet.Tables(0) with matching columns.
            PrintDataSet = New DataSet()
            PrintDataSet.ReadXmlSchema(strXsdFile)
            ' データテーブル作成TABLE[0]
            dsGroup = PrintDataSet.Clone()

            'データマップの取得
            If Me.Pxml.getDataMapDataRowAry(variableparentrow) = False Then
                Return False
            End If

            ' データテーブル内容作成
            Dim CodeList As clsCodeListXml = Nothing
            If CodeListFile <> String.Empty Then
                CodeList = New clsCodeListXml(CodeListFile)
                CodeList.initCodeList()
            End If

            'DB Gets DataSet
            Dim arReadRows() As DataRow
            ' Sort starts with the group key fields in key order, and rows of one group are then
            ' gathered so that they are adjacent.
            arReadRows = paraDs.Tables(0).Select("", _
                                                 "OL_FINL_DELV_DATE, OL_DELV_SERVICE_CD, OL_BUYER_CD, OL_SELLER_CD, " & _
                                                 "OL_DIRCT_DELV_CD, OL_FINL_DELV_CD, OL_DELV_SHIP_NUMBER, OD_ITEM_NAME, OL_SUB_MAJOR_CATEG, " & _
                                                 "OD_DETAIL_CATEG, OL_TRADE_NUMBER, OD_LINE_NO")
            ' The sort uses the full final delivery code, but the key uses only its first 4
            ' characters. Final codes 1234A and 1234B with ship numbers 1 and 2 sort as A/1, A/2,
            ' B/1, which splits the key ending 1234:1. GroupBy keeps the first-seen order of keys
            ' and the row order within each group, so it brings such rows back together.
            arReadRows = arReadRows.GroupBy(Function(r) GetGroupKey(CFds, r)).SelectMany(Function(g) g).ToArray()

            'First Loop begin
            For Each rowofData As DataRow In arReadRows
                Dim DividStr As String = String.Empty
                ' Left returns the whole string when it is shorter than 4 characters.
                Dim ChkDlvCd As String = Left(CFds.DB2String(rowofData.Item("OL_DIRCT_DELV_CD")), 4)
                Dim ChkFnlCd As String = Left(CFds.DB2String(rowofData.Item("OL_FINL_DELV_CD")), 4)
                '' バーコード作成
                BarCtrl = New AdvanceSoftware.VBBarCode4.BarCodeControl()
                ' Group key uses the full direct delivery code but only the first 4 characters of
                ' the final delivery code. Groups break only when consecutive keys differ, so this
                ' relies on the ordering above.
                Nowitem_desc = GetGroupKey(CFds, rowofData)

                ''レコード区分が変わる時に集計を行う
                If Lastitem_desc.Equals(String.Empty) = False Then
                    ' The key always contains six colons, so it is never empty. The empty check
                    ' therefore only skips the first row, which has no previous group to close.
                    If Lastitem_desc <> Nowitem_desc Then
                        Dim dt As DataTable = PrintDataSet.Tables(0)
                        'Next Row
                        For Each rowGroup As DataRow In dsGroup.Tables(0).Rows
                            ' Every row of the finished group receives the same total and count
                            ' before being copied into the print table.
                            Call CFds.setObj2DrNoNull(rowGroup, "TOTAL_SHIP_SUM", totalsum)
                            Call CFds.setObj2DrNoNull(rowGroup, "GROUP_RECORD_CNT", cntRec)
                            dt.ImportRow(rowGroup)
                        Next

                        dt = Nothing
                        ' 納品数、レコード数のクリア
                        dsGroup.Tables(0).Clear()
                        totalsum = Decimal.Zero
                        cntRec = 0
                    End If
                End If

                ' 納品数の加算
                totalsum = totalsum + Me.GetDecimalItem(rowofData.Item("OD_SHIP_QUANT"))

                Dim row1 As DataRow
                row1 = dsGroup.Tables(0).NewRow()
                Dim colNum As Integer = 0
                ' Only columns present in both the source table and the schema are filled;
                ' schema-only columns such as the totals and the barcode are set elsewhere.
                For colNum = 0 To paraDs.Tables(0).Columns.Count - 1
                    If dsGroup.Tables(0).Columns.Contains(paraDs.Tables(0).Columns(colNum).ColumnName) Then
                        If paraDs.Tables(0).Columns(colNum).ColumnName = "OL_DIRCT_DELV_CD" Then
                            '先頭の4文字をセット
                            Call CFds.setObj2DrNoNull(row1, paraDs.Tables(0).Columns(colNum).ColumnName, ChkDlvCd)
                        ElseIf paraDs.Tables(0).Columns(colNum).ColumnName = "OL_FINL_DELV_CD" Then
                            '先頭の4文字をセット
                            Call CFds.setObj2DrNoNull(row1, paraDs.Tables(0).Columns(colNum).ColumnName, ChkFnlCd)
                        Else
                            ' 値設定
                            Call Me.setColValue(row1, rowofData, paraDs.Tables(0).Columns(colNum).ColumnName, CodeList)
                        End If
                    End If
                Next

                ' The prefix is 00 when both delivery codes share their first 4 characters,
                ' otherwise 45. For example, 1234X and 1234Y with ship number 567 give 00567, and
                ' 1234X and 9999 give 45567.
                If ChkDlvCd = ChkFnlCd Then
                    DividStr = "00" & CFds.DB2String(rowofData.Item("OL_DELV_SHIP_NUMBER"))
                Else
                    DividStr = "45" & CFds.DB2String(rowofData.Item("OL_DELV_SHIP_NUMBER"))
                End If

                ' Appends the single-digit result of CheckDidit_Calculation, so 00567 becomes
                ' 005675.
                DividStr &= CheckDidit_Calculation(DividStr)
                CreateBarCodeFile(BarCtrl, DividStr)

                ' The stream is reused for every row, so it is emptied to keep earlier image bytes
                ' out of this row's array.
                ms.SetLength(0)
                Using img As System.Drawing.Image = BarCtrl.GetBarCodeImage(System.Drawing.Imaging.ImageFormat.Bmp)
                    img.Save(ms, System.Drawing.Imaging.ImageFormat.Bmp)
                End Using
                b = ms.ToArray()
                ' A new control is created for each row, so each one is disposed once its image
                ' has been taken.
                BarCtrl.Dispose()

                Call CFds.setObj2DrNoNull(row1, "BARCODE_IMAGE", b)

                dsGroup.Tables(0).Rows.Add(row1)
                dsGroup.AcceptChanges()

                ' Counts rows in the current group, reset to 0 at each break.
                cntRec += 1
                Lastitem_desc = Nowitem_desc
            Next
            ' Last Break
            If Not dsGroup Is Nothing Then
                Dim dt As DataTable = PrintDataSet.Tables(0)
                'Next Row
                For Each rowGroup As DataRow In dsGroup.Tables(0).Rows
                    Call CFds.setObj2DrNoNull(rowGroup, "TOTAL_SHIP_SUM", totalsum)
                    Call CFds.setObj2DrNoNull(rowGroup, "GROUP_RECORD_CNT", cntRec)
                    dt.ImportRow(rowGroup)
                Next
                dt = Nothing
            End If
            Return True

        Catch ex As Exception
            MsgBox("ダイエー様専用納品明細書出力エラー:" & ex.Message & Chr(13) & Chr(10) & ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 値設定処理
    ''' </summary>
    ''' <param name="inputRow">印刷用データセットの行データ</param>
    ''' <param name="sourceRow">納品書データの行データ</param>
    ''' <param name="colName">列名</param>
    ''' <remarks></remarks>
    Private Sub setColValue(ByVal inputRow As DataRow, ByVal sourceRow As DataRow, ByVal colName As String, ByVal CodeList As clsCodeListXml)
        ' DBNull source values are skipped, leaving the print column at its default. Any failure
        ' is rethrown with the column routine's name added to the message.
        Try
            Dim CFds As New ClsFuncDataSet()
            If IsDBNull(sourceRow(colName)) = False Then
                Select Case colName.ToUpper()
                    Case "OL_DELV_SERVICE_CD"
                        ''コードリストファイル存在時
                        If IsNothing(CodeList) = False Then
                            ' Replaces the raw service code with the result of the code list
                            ' lookup in DELV_SERVICE_CODE.
                            Call CFds.setObj2DrNoNull(inputRow, colName, CodeList.getFindCodeToNoCode("DELV_SERVICE_CODE", CStr(sourceRow(colName)), 1, "  "))
                        Else
                            Call CFds.setObj2DrNoNull(inputRow, colName, sourceRow(colName))
                        End If
                    Case Else
                        Call CFds.setObj2DrNoNull(inputRow, colName, sourceRow(colName))
                End Select
            End If
        Catch ex As Exception
            Throw New Exception("値設定処理にて予期せぬエラーが発生しました[setColValue]" & Chr(13) & Chr(10) & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Object Decimal Change
    ''' </summary>
    ''' <param name="obj">Change Data</param>
    ''' <param name="OverFlowDec">OverFlow Change Value</param>
    ''' <returns>Change Decimal</returns>
    Private Function GetDecimalItem(ByVal obj As Object, Optional ByVal OverFlowDec As Decimal = 0) As Decimal
        ' Parses the value's string form. For example, 12.5 returns 12.5, DBNull returns 0, and a
        ' non-numeric string returns OverFlowDec, which is 0 for the only call here.
        Try
            Dim ChangeData As Decimal = 0
            If IsDBNull(obj) = True Then
                Return 0
            ElseIf Decimal.TryParse(CStr(obj), ChangeData) = True Then
                Return ChangeData
            Else
                Return OverFlowDec
            End If

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Builds the break key from seven fields joined by colons, with the final delivery code cut to
    ''' 4 characters, giving a key such as date:svc:buyer:seller:direct:1234:567.
    ''' </summary>
    Private Function GetGroupKey(ByVal CFds As ClsFuncDataSet, ByVal r As DataRow) As String
        Return CFds.DB2String(r.Item("OL_FINL_DELV_DATE")) & ":" & CFds.DB2String(r.Item("OL_DELV_SERVICE_CD")) _
                & ":" & CFds.DB2String(r.Item("OL_BUYER_CD")) & ":" & CFds.DB2String(r.Item("OL_SELLER_CD")) & ":" & _
                CFds.DB2String(r.Item("OL_DIRCT_DELV_CD")) & ":" & Left(CFds.DB2String(r.Item("OL_FINL_DELV_CD")), 4) & ":" & _
                CFds.DB2String(r.Item("OL_DELV_SHIP_NUMBER"))
    End Function

    ''' <summary>
    ''' Sets the control to Interleaved 2 of 5 with fixed dot sizes and visible text, and assigns
    ''' Value last. Errors are shown in a message box and swallowed, so the caller still takes an
    ''' image from the control.
    ''' </summary>
    Private Sub CreateBarCodeFile(ByRef barCtrl As AdvanceSoftware.VBBarCode4.BarCodeControl, ByVal itemCode As String)
        Try
            barCtrl.RePaint = False
            barCtrl.Type = AdvanceSoftware.VBBarCode4.BarCodeType.InterleavedTwoOfFive
            barCtrl.Unit = AdvanceSoftware.VBBarCode4.Unit.Dot
            barCtrl.DpiX = 100
            barCtrl.DpiY = 100
            barCtrl.Zoom = 0
            barCtrl.Element = 1
            barCtrl.BarHeight = 50
            barCtrl.BarWidth = 300
            barCtrl.CharSize = 6
            barCtrl.Rotate = AdvanceSoftware.VBBarCode4.Rotate.Rotate0
            barCtrl.ShowMessage = True
            barCtrl.ShowBearer = False
            barCtrl.FlatHeight = True
            barCtrl.CheckCharMode = False
            barCtrl.BlackRatio = 100
            barCtrl.BarRatio = 2
            barCtrl.CharGap = 0
            barCtrl.Quiet = 0
            barCtrl.RePaint = True
            barCtrl.Value = itemCode

        Catch ex As Exception
            MsgBox("納品明細書 バーコード取得エラー:" & ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Weights digits at even positions (counted from 1 on the left) by 3 and odd ones by 1, then
    ''' returns 10 minus the last digit of the sum, with 10 becoming 0. For 0012, the even digits
    ''' are 0 and 2, giving 2 x 3 = 6, and the odd digits are 0 and 1, giving 1; the sum is 7, so
    ''' the result is 3. Any non-digit character makes CLng throw, and the exception is rethrown.
    ''' </summary>
    Public Function CheckDidit_Calculation(ByVal prmnum As String) As Long
        Try
            Dim i, wkb, wko As Long
            Dim ws, ssum As Long
            ws = Len(prmnum)
            For i = 1 To Len(prmnum)
                If i Mod 2 = 0 Then
                    wkb = wkb + CLng(Mid(prmnum, i, 1))
                Else
                    wko = wko + CLng(Mid(prmnum, i, 1))
                End If
            Next
            ssum = wkb * 3 + wko
            CheckDidit_Calculation = CLng(Right(CStr(CLng(10 - CDbl(Right(CStr(ssum), 1)))), 1))
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
