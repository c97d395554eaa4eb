' Builds the print dataset for three delivery-list report IDs. Source rows are sorted per report
' and grouped under a colon-joined key, and each group is split into print rows (pages) holding up
' to 60 final-delivery entries. setXsd drives everything: it reads column mappings through
' clsPrintXml, fills the first table of a dataset built from an XSD, and for two of the IDs
' attaches two PDF417 barcode bitmaps whose data ends in a check digit from
' CheckDidit_Calculation. Page numbers are counted per key in a hashtable, then a second pass
' filters each key's rows and stamps TOTAL_PAGE. DBECTL must be set before setXsd, which fetches
' an engine from it.
Imports System.IO
Imports System.Drawing.Imaging
Imports WeldeVio
Imports WeldeVio.ClsFuncDataSet
Imports SelsaRex.clsPrintXml
Imports GarleDex.clsScreenCtl
Imports ZenmeRa
Imports ZenmeRa.clsDBEngineCtl
Imports ZenmeRa.clsBaseEngine
Public Class clsTORLERENDeliveryListXSD
    ''' <summary>
    ''' Mapping reader, created anew in each setXsd call from strRptDefFile; it supplies the
    ''' DB-column to XSD-column pairs copied into each page row.
    ''' </summary>
    Private Pxml As clsPrintXml
    Private strRptDefFile As String
    ''' <summary>
    ''' Report ID chosen at construction; it decides sort order, grouping key, direct-code
    ''' shortening, barcodes and the extra columns written.
    ''' </summary>
    Private strRptID As String

    'レポート
    Private DBCtrl As clsDBEngineCtl
    Const REPORTID_1 As String = "TORLEREN_DELV_LIST_NO_COLD" '納品明細書（ダイエー常温専用）
    Const REPORTID_2 As String = "TORLEREN_BOX_DELV_LIST"     '個口納品明細書（ダイエー）
    Const REPORTID_3 As String = "TORLEREN_DELV_LIST_COLD"    '納品明細書（ダイエー冷凍冷蔵）


    ''' <summary>
    ''' Both arguments are ByRef but only read.
    ''' </summary>
    Public Sub New(ByRef paraRptDefFile As String, ByRef paraRptID As String)
        strRptDefFile = paraRptDefFile
        strRptID = paraRptID
    End Sub

    Public Property DBECTL() As clsDBEngineCtl
        Get
            DBECTL = DBCtrl
        End Get
        Set(ByVal Value As clsDBEngineCtl)
            DBCtrl = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns False if the definition file fails to load or the mapping rows cannot be read, and
    ''' also on any exception after a message box; PrintDataSet is replaced by a new dataset on each
    ''' call.
    ''' </summary>
    Public Function setXsd(ByVal paraDs As DataSet, ByVal strXsdFile As String, ByRef PrintDataSet As DataSet) As Boolean
        Try
            Dim drs() As DataRow = Nothing
            Dim dr As DataRow = Nothing
            Dim drDaily() As DataRow = Nothing

            Dim func As New ClsFuncDataSet        'DataSet編集クラス
            Dim PreStr As String = String.Empty
            Dim strDelvDirct As String = String.Empty
            Dim CntAll As Integer = 0
            Dim Cnt As Integer = 0
            Dim buf() As Byte
            Dim stream As New MemoryStream
            Dim stbuf As String = String.Empty
            Dim beforDs As New DataSet
            Dim TotalPageBefore As String = String.Empty
            Dim TotalPageCurrent As String = String.Empty
            Dim TotalSum As String = String.Empty
            Dim Page As Integer = 0
            ' Maps each grouping key to the highest page number reached for it, later used as
            ' TOTAL_PAGE.
            Dim hsFinNum As New Hashtable
            Dim Deldirct As String = String.Empty

            Dim Finl As String = String.Empty
            Dim Finl_nam As String = String.Empty

            Pxml = New clsPrintXml
            If Pxml.initReadXml(strRptDefFile) = False Then
                Return False
            End If


            PrintDataSet = New DataSet

            PrintDataSet.ReadXmlSchema(strXsdFile)

            If Pxml.getDataMapDataRowAry(drDaily) = False Then Return False

            ' The engine must be registered in DBCtrl under this name; it is started only when not
            ' already running.
            Dim SODBEngine As clsBaseEngine = DBCtrl.getEngine("ORDERSHIP")
            If SODBEngine.engineStatus = False Then
                SODBEngine.engineStart(True)
            End If
            ' Sorting by the key fields keeps rows of one key together in most cases. Because the
            ' key may hold only the first four characters of the direct code, the same key can
            ' still recur after other keys. A report ID outside the three constants leaves drs as
            ' Nothing, so the loop below throws and the catch returns False.
            Select Case strRptID
                Case REPORTID_1 '納品明細書（ダイエー常温専用）
                    '----------------<ソート設定>---------------
                    '出荷番号・出荷日・直送コード・配送サービス・画商・最終納品先

                    drs = paraDs.Tables(0).Select("", _
                      "OL_DELV_SHIP_NUMBER, OL_DIRCT_DELV_DATE, OL_DIRCT_DELV_CD, OL_DELV_SERVICE_CD, OL_SELLER_CD, OL_FINL_DELV_CD")
                Case REPORTID_3 '納品明細書（ダイエー冷凍冷蔵）
                    '----------------<ソート設定>---------------
                    '納品先コード・直送コード・出荷予定日・配送サービス・

                    drs = paraDs.Tables(0).Select("", _
                                  "OL_DELV_CD, OL_DIRCT_DELV_CD, OL_FINL_DELV_DATE, OL_DELV_SERVICE_CD, OL_DELV_SHIP_NUMBER, OL_SELLER_CD, OL_CATEG_NAME1, OL_FINL_DELV_CD")
                Case REPORTID_2 '個口別納品明細書（ダイエー）
                    '----------------<ソート設定>---------------
                    '出荷番号・出荷予定日・出荷日・納品日・直送コード・配送サービス・画商・
                    drs = paraDs.Tables(0).Select("", _
                                  "OL_DELV_SHIP_NUMBER, PI_SHIP_DATE, OL_DIRCT_DELV_DATE, OL_DIRCT_DELV_CD, OL_DELV_SERVICE_CD, OL_SELLER_CD, OL_FINL_DELV_CD")
            End Select

            For Each drx As DataRow In drs
                'PrintDataRowにコピー
                '★ダイエー専用処理

                If func.DB2String(drx("OL_DIRCT_DELV_CD")) <> String.Empty Then

                    Select Case strRptID
                        Case REPORTID_1 '納品明細書（ダイエー常温専用）
                            ' Only the first four characters are used, so direct codes sharing
                            ' that prefix share one group and one set of pages.
                            Deldirct = Left(func.DB2String(drx("OL_DIRCT_DELV_CD")), 4)
                        Case REPORTID_3 '納品明細書（ダイエー冷凍冷蔵）
                            Deldirct = func.DB2String(drx("OL_DIRCT_DELV_CD"))
                        Case REPORTID_2 '個口別納品明細書（ダイエー）
                            Deldirct = Left(func.DB2String(drx("OL_DIRCT_DELV_CD")), 4)
                    End Select

                Else
                    Deldirct = String.Empty
                End If

                Select Case strRptID
                    Case REPORTID_1 '納品明細書（ダイエー常温専用）
                        ' Field order here must match the split indexes used when building filters
                        ' below, e.g. "S1:D1:ABCD:SV:SL" gives arr(0)=S1 through arr(4)=SL.
                        strDelvDirct = func.DB2String(drx("OL_DELV_SHIP_NUMBER")) & _
                             ":" & func.DB2String(drx("OL_DIRCT_DELV_DATE")) & _
                             ":" & Deldirct & _
                             ":" & func.DB2String(drx("OL_DELV_SERVICE_CD")) & _
                             ":" & func.DB2String(drx("OL_SELLER_CD"))
                    Case REPORTID_3 '納品明細書（ダイエー冷凍冷蔵）
                        strDelvDirct = func.DB2String(drx("OL_DELV_CD")) & _
                               ":" & Deldirct & _
                               ":" & func.DB2String(drx("OL_FINL_DELV_DATE")) & _
                               ":" & func.DB2String(drx("OL_DELV_SERVICE_CD")) & _
                               ":" & func.DB2String(drx("OL_DELV_SHIP_NUMBER")) & _
                               ":" & func.DB2String(drx("OL_SELLER_CD"))
                    Case REPORTID_2 '個口別納品明細書（ダイエー）
                        strDelvDirct = func.DB2String(drx("OL_DELV_SHIP_NUMBER")) & _
                              ":" & func.DB2String(drx("OL_DIRCT_DELV_DATE")) & _
                              ":" & Deldirct & _
                              ":" & func.DB2String(drx("OL_DELV_SERVICE_CD")) & _
                              ":" & func.DB2String(drx("OL_SELLER_CD")) & _
                              ":" & func.DB2String(drx("PI_SHIP_DATE"))
                End Select
                ' A new page row starts when the key changes or 60 entries are already on the
                ' page. For example, one key with 130 distinct entries yields pages 1, 2 and 3
                ' (60, 60 and 10 entries), and all three rows later get TOTAL_PAGE 3.
                If (PreStr <> strDelvDirct) OrElse (Cnt >= 60) Then

                    ' CntAll is 0 only for the first record, when dr is still Nothing and there is
                    ' nothing to store.
                    If 0 < CntAll Then
                        '直送改頁の場合（レコードの切れ目）
                        Page = Page + 1
                        func.setObj2DrNoNull(dr, "PAGE", Page)
                        PrintDataSet.Tables(0).Rows.Add(dr)

                        '次が別直送の場合
                        If PreStr <> strDelvDirct Then
                            ' A shortened key can recur after other keys, so its page count is
                            ' stored by assignment and picked up again when the key comes back.
                            hsFinNum(PreStr) = Page

                            ' On a key change Page continues from that key's earlier count (0 for a new
                            ' key); pages split by the 60 limit keep counting within the same key.
                            Page = GetIntegerItem(hsFinNum(strDelvDirct))
                        End If
                    End If
                    ' PreStr and Cnt start each page; clearing TotalPageCurrent forces the first
                    ' record on the page to take slot 1 even if it repeats the previous page's
                    ' last entry.
                    PreStr = strDelvDirct
                    dr = PrintDataSet.Tables(0).NewRow

                    Cnt = 0
                    TotalPageCurrent = String.Empty

                    ' Header columns come from the first record of the page only; DBNull source
                    ' values become empty strings.
                    For i As Integer = 0 To drDaily.Length - 1
                        If IsDBNull(drx(Pxml.getDBColumnName(drDaily(i)))) Then
                            func.setObj2DrNoNull(dr, Pxml.getXSDColumnName(drDaily(i)), "")
                        Else
                            ' The shortened direct code is written so that the TOTAL_PAGE filter,
                            ' which compares this column with the key's direct-code part, finds
                            ' the row.
                            If Pxml.getXSDColumnName(drDaily(i)) = "OL_DIRCT_DELV_CD" Then
                                func.setObj2DrNoNull(dr, Pxml.getXSDColumnName(drDaily(i)), Deldirct)
                            Else
                                func.setObj2DrNoNull(dr, Pxml.getXSDColumnName(drDaily(i)), drx(Pxml.getDBColumnName(drDaily(i))))
                            End If
                        End If
                    Next

                    '納品明細書（ダイエー常温専用）、納品明細書（ダイエー冷凍冷蔵）
                    'BarCode作成
                    If strRptID = REPORTID_1 OrElse strRptID = REPORTID_3 Then
                        Dim strbarCode As String = String.Empty
                        Dim strSecondLine As String = String.Empty
                        Dim bCode As New AdvanceSoftware.VBBarCode4.BarCodeControl
                        ' Each barcode string gets its check digit appended before rendering, so
                        ' the images encode the prefix, the field value and one trailing digit.
                        strSecondLine = "490000" & func.DB2String(drx("OL_SELLER_CD"))
                        strbarCode = "45" & func.DB2String(drx("OL_DELV_SHIP_NUMBER"))
                        strSecondLine = strSecondLine + CStr(Me.CheckDidit_Calculation(strSecondLine))   'Second Barcode
                        strbarCode = strbarCode + CStr(Me.CheckDidit_Calculation(strbarCode))           'Main Barcode

                        CreateBarCodeFile(bCode, strSecondLine)
                        ' The shared stream is cleared before each image so that buf holds only
                        ' the current bitmap and not the previous one as well.
                        stream.SetLength(0)
                        Using img As System.Drawing.Image = bCode.GetBarCodeImage(ImageFormat.Bmp)
                            img.Save(stream, ImageFormat.Bmp)
                        End Using
                        buf = stream.ToArray
                        func.setObj2DrNoNull(dr, "BARCODE_IMAGE_1", buf)

                        CreateBarCodeFile(bCode, strbarCode)
                        stream.SetLength(0)
                        Using img As System.Drawing.Image = bCode.GetBarCodeImage(ImageFormat.Bmp)
                            img.Save(stream, ImageFormat.Bmp)
                        End Using
                        buf = stream.ToArray
                        func.setObj2DrNoNull(dr, "BARCODE_IMAGE_2", buf)
                        ' A new control is created and disposed for every page that gets barcodes.
                        bCode.Dispose()
                    End If
                    '個口別納品明細書（ダイエー）
                    If strRptID = REPORTID_2 Then
                        ' Only this report copies these columns; like the header, they come from
                        ' the page's first record.
                        func.setObj2DrNoNull(dr, "PI_SHIP_DATE", drx("PI_SHIP_DATE"))
                        func.setObj2DrNoNull(dr, "PI_PERSON", drx("PI_PERSON"))
                        func.setObj2DrNoNull(dr, "PI_PERSON_KANA", drx("PI_PERSON_KANA"))
                        func.setObj2DrNoNull(dr, "PI_TEL", drx("PI_TEL"))
                        func.setObj2DrNoNull(dr, "PI_FAX", drx("PI_FAX"))
                    End If
                End If
                ' Counts every processed record, whether or not it started a page; its only role
                ' above is to detect the first record.
                CntAll = CntAll + 1

                ' For REPORTID_3 the compare value joins category name and code, so the same code
                ' under a different category still takes a new slot.
                Select Case strRptID
                    Case REPORTID_1 '納品明細書（ダイエー常温専用）
                        Finl = Left(func.DB2String(drx("OL_FINL_DELV_CD")), 4)
                        Finl_nam = Finl
                    Case REPORTID_3 '納品明細書（ダイエー冷凍冷蔵）
                        Finl = func.DB2String(drx("OL_FINL_DELV_CD"))
                        Finl_nam = func.DB2String(drx("OL_CATEG_NAME1")) & Finl
                    Case REPORTID_2 '個口別納品明細書（ダイエー）
                        Finl = Left(func.DB2String(drx("OL_FINL_DELV_CD")), 4)
                        Finl_nam = Finl
                End Select

                ' Only a change from the previous record adds an entry. For example, consecutive
                ' codes A, A, B fill slots _1 (A) and _2 (B), giving Cnt 2.
                If TotalPageCurrent <> Finl_nam Then
                    Cnt = Cnt + 1

                    func.setObj2DrNoNull(dr, "FINL_DELV_CODE_" + Cnt.ToString, Finl)
                    func.setObj2DrNoNull(dr, "FINL_DELV_NAME_" + Cnt.ToString, drx("OL_FINL_DELV_NAME"))
                    func.setObj2DrNoNull(dr, "FINL_DELV_KANA_" + Cnt.ToString, drx("OL_FINL_DELV_KANA"))

                    If strRptID = REPORTID_3 Then   '納品明細書（ダイエー冷凍冷蔵）
                        func.setObj2DrNoNull(dr, "CATEG_NAME1_" + Cnt.ToString, drx("OL_CATEG_NAME1"))
                    End If
                End If
                TotalPageCurrent = Finl_nam
            Next
            ' Flushes the last page, which the loop never adds because no following record
            ' triggers it, and records its page count for the final key.
            If (dr IsNot Nothing) Then
                Page = Page + 1
                func.setObj2DrNoNull(dr, "PAGE", Page)
                PrintDataSet.Tables(0).Rows.Add(dr)
                hsFinNum(PreStr) = Page
            End If
            If 0 < hsFinNum.Count Then

                For Each strkey As String In hsFinNum.Keys
                    ' Splits the key back into its fields; the indexes follow the order used when
                    ' the key was built for the same report ID.
                    Dim arr() As String = strkey.Split(CChar(":"))

                    Select Case strRptID
                        Case REPORTID_1 '納品明細書（ダイエー常温専用）
                            stbuf = getSQLString("OL_DELV_SHIP_NUMBER", arr(0).ToString) & " AND "
                            stbuf = stbuf & getSQLString("OL_DIRCT_DELV_DATE", arr(1).ToString) & " AND "
                            stbuf = stbuf & getSQLString("OL_DIRCT_DELV_CD", arr(2).ToString) & " AND "
                            stbuf = stbuf & getSQLString("OL_DELV_SERVICE_CD", arr(3).ToString) & " AND "
                            stbuf = stbuf & getSQLString("OL_SELLER_CD", arr(4).ToString)
                        Case REPORTID_3 '納品明細書（ダイエー冷凍冷蔵）
                            stbuf = getSQLString("OL_DELV_CD", arr(0).ToString) & " AND "
                            stbuf = stbuf & getSQLString("OL_DIRCT_DELV_CD", arr(1).ToString) & " AND "
                            stbuf = stbuf & getSQLString("OL_FINL_DELV_DATE", arr(2).ToString) & " AND "
                            stbuf = stbuf & getSQLString("OL_DELV_SERVICE_CD", arr(3).ToString) & " AND "
                            stbuf = stbuf & getSQLString("OL_DELV_SHIP_NUMBER", arr(4).ToString) & " AND "
                            stbuf = stbuf & getSQLString("OL_SELLER_CD", arr(5).ToString)
                        Case REPORTID_2 '個口別納品明細書（ダイエー）
                            stbuf = getSQLString("OL_DELV_SHIP_NUMBER", arr(0).ToString) & " AND "
                            stbuf = stbuf & getSQLString("OL_DIRCT_DELV_DATE", arr(1).ToString) & " AND "
                            stbuf = stbuf & getSQLString("OL_DIRCT_DELV_CD", arr(2).ToString) & " AND "
                            stbuf = stbuf & getSQLString("OL_DELV_SERVICE_CD", arr(3).ToString) & " AND "
                            stbuf = stbuf & getSQLString("OL_SELLER_CD", arr(4).ToString) & " AND "
                            stbuf = stbuf & getSQLString("PI_SHIP_DATE", arr(5).ToString)
                    End Select

                    ' The filter runs against the built print rows, so it matches every page of
                    ' the key, including pages split by the 60-entry limit.
                    drs = PrintDataSet.Tables(0).Select(stbuf)
                    For Each drx As DataRow In drs
                        func.setObj2DrNoNull(drx, "TOTAL_PAGE", GetIntegerItem(hsFinNum(strkey)))
                    Next
                Next
            End If
            ' Marks every added row and value as unchanged before the dataset is handed back.
            PrintDataSet.AcceptChanges()

            Return True

        Catch ex As Exception
            MsgBox("ダイエー様専用センター納品書／個口納品書出力エラー:" + ex.Message + ControlChars.CrLf + ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' SQL投入用の文字列を返す
    ''' </summary>
    ''' <param name="colName">列名</param>
    ''' <param name="keyString">投入対象の値</param>
    ''' <returns>SQL投入用の文字列</returns>
    ''' <remarks></remarks>
    Private Function getSQLString(ByVal colName As String, ByVal keyString As String) As String
        Try
            ' An empty key part becomes a clause matching either NULL or an empty value, because
            ' empty and DBNull both reach the key as empty strings.
            If keyString = String.Empty Then
                Return "(" & colName & " = NULL OR " & colName & " = '')"
            Else
                ' Single quotes are doubled so values containing them stay inside the string
                ' literal of the filter expression.
                Return colName & " = '" & keyString.Replace("'", "''") & "'"
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Integer項目の取得
    ''' </summary>
    ''' <param name="obj">対象オブジェクト</param>
    ''' <returns>Integer値（変換失敗時0）</returns>
    ''' <remarks></remarks>
    Private Function GetIntegerItem(ByVal obj As Object) As Integer
        Try
            Dim val As Integer = 0

            If IsDBNull(obj) Then
                Return 0
            End If

            ' A key missing from the hashtable yields Nothing, which fails to parse and returns 0;
            ' that is how a new key starts its page count at 0.
            If Integer.TryParse(obj, val) Then
                Return val
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function

    'バーコード画像作成
    Private Sub CreateBarCodeFile(ByRef barCtrl As AdvanceSoftware.VBBarCode4.BarCodeControl, ByVal itemCode As String)
        Try
            ' Repainting is switched off while the properties are set and switched back on before
            ' Value is assigned, so the symbol is drawn once with the final settings.
            barCtrl.RePaint = False

            barCtrl.Type = AdvanceSoftware.VBBarCode4.BarCodeType.PDF417
            barCtrl.Unit = AdvanceSoftware.VBBarCode4.Unit.Pixel
            barCtrl.DpiX = 100
            barCtrl.DpiY = 100
            barCtrl.Zoom = 0
            barCtrl.Element = 1
            barCtrl.BarHeight = 83
            barCtrl.BarWidth = 213
            barCtrl.CharSize = 0
            barCtrl.Rotate = AdvanceSoftware.VBBarCode4.Rotate.Rotate0
            barCtrl.ShowMessage = False
            barCtrl.ShowBearer = False
            barCtrl.FlatHeight = True
            barCtrl.CheckCharMode = False
            barCtrl.BlackRatio = 100
            barCtrl.BarRatio = 2
            barCtrl.CharGap = 0
            barCtrl.Quiet = 0
            barCtrl.RePaint = True

            ' Setting Value last makes the control draw the symbol that GetBarCodeImage later
            ' returns.
            barCtrl.Value = itemCode

        Catch ex As Exception
            ' Errors are shown but not rethrown, so setXsd continues and still reads an image from
            ' the control.
            MsgBox("納品明細書 バーコード取得エラー:" + ex.Message + ControlChars.CrLf + ex.StackTrace)
        End Try
    End Sub

    'digit check 
    Public Function CheckDidit_Calculation(ByVal prmnum As String) As Long
        ' Only e, v, s, i and t are used; qq is assigned but has no effect on the result.
        Dim e As Long
        Dim v As Long
        Dim s As Long
        Dim i As Long
        Dim t As Long
        Dim qq As Long
        Try
            qq = Len(prmnum)
            i = Len(prmnum)
            ' Digits at even positions counted from the left are summed into t and weighted by 3,
            ' odd positions into v. Example "45123": v=4+1+3=8, t=5+2=7, s=7*3+8=29.
            For e = 1 To i
                If ((e Mod 2) = 0) Then
                    t = t + CLng(Mid$(prmnum, CInt(e), 1))
                Else
                    v = v + CLng(Mid$(prmnum, CInt(e), 1))
                End If
            Next
            s = t * 3 + v
            ' Takes s's last digit and returns 10 minus it, keeping one digit: 29 gives 10-9=1,
            ' and a last digit of 0 gives 10, whose last digit is 0. A non-digit character makes
            ' CLng throw, and the exception is rethrown.
            CheckDidit_Calculation = CLng(Right(CLng(10 - CDbl(Right(s, 1))), 1))
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
