' Turns the rows of a DataSet's first table into CSV lines, or into a fixed-length file by way of
' a temporary CSV, laid out by an output definition XML. initOutputProc must run first: it
' resolves the definition file paths from the in/out master under the XML directory, loads one of
' them into oxml, and fills OutColumns and the slot array OutCSVSplit that every output method
' then reuses. For each row the output methods walk OutColumns and skip columns not in use. They
' build each value from a DB column, a fixed value or the current time, format it by its item
' attribute, and store it at its CSV number. procSplit2CSV then joins the slots from index 1 on
' into one line. When a history object was passed to the constructor, each successful output
' registers its row count and file path.
Option Strict Off
Option Explicit On 
Imports ZenmeRa
Imports TelteVik
Imports IT2logger
Imports WeldeVio
Imports System
Imports System.Text
Imports System.IO

Public Class clsOutputProc

    ''' <summary>
    ''' Loaded definition chosen by initOutputProc; every output method reads its column rules
    ''' through it, so calling one before a successful init finds it Nothing.
    ''' </summary>
    Private oxml As clsOutputXml
    ''' <summary>
    ''' Column definition rows taken from oxml in definition order; filled once per init and walked
    ''' again for every output row.
    ''' </summary>
    Private OutColumns() As DataRow

    ''' <summary>
    ''' Slot array indexed by each column's CSV number, sized in initOutputProc to upper bound
    ''' getCsvInfoLength(); it is not cleared between rows, so a slot that no column writes for a
    ''' row keeps its earlier content.
    ''' </summary>
    Private OutCSVSplit() As String

    ''' <summary>
    ''' Passed only to clsFixConv in OutputDS2FIX.
    ''' </summary>
    Private ChainCode As String
    Private UserCode As String

    Private strXmlDir As String
    Private strDataID As String
    ''' <summary>
    ''' Copy of the DataType given to initOutputProc, passed as the first argument of every history
    ''' entry.
    ''' </summary>
    Private DataOnlineFlg As Integer
    Private XmlDefaultFile As String
    ''' <summary>
    ''' These paths hold only file names until initOutputProc combines them with the XML directory;
    ''' the fixed-length one is also the layout handed to clsFixConv.
    ''' </summary>
    Private XmlUserFile As String
    Private XmlUserFixedFile As String

    ''' <summary>
    ''' Set only by the constructor that takes a history object, and checked before every history
    ''' registration.
    ''' </summary>
    Private blnHistoryRecFlg As Boolean = False
    Private HistoryObj As IT2History.clsRegistHistory

    ''' <summary>
    ''' These two data IDs get the fixed-length user definition, the no-set suppression and the
    ''' 1000-slot array in OutputDS2FIX.
    ''' </summary>
    Private Const c_DataID_PriceTag As String = "PTB"
    Private Const c_DataID_PricePts As String = "PTS"

    ''' <summary>
    ''' With this constructor no output ever writes a history entry.
    ''' </summary>
    Public Sub New(ByVal paraChainCode As String, ByVal paraUserCode As String, _
                    ByVal paraXmlDir As String)
        ChainCode = paraChainCode
        UserCode = paraUserCode
        strXmlDir = paraXmlDir

    End Sub

    ''' <summary>
    ''' Keeps the given history object and turns on history registration after each successful
    ''' output.
    ''' </summary>
    Public Sub New(ByVal paraChainCode As String, ByVal paraUserCode As String, _
                    ByVal paraXmlDir As String, ByRef parahistoryObj As IT2History.clsRegistHistory)
        ChainCode = paraChainCode
        UserCode = paraUserCode
        strXmlDir = paraXmlDir
        HistoryObj = parahistoryObj

        blnHistoryRecFlg = True
    End Sub

    ''' <summary>
    ''' 出力ＩＦデータに基づくＩＦの初期化
    ''' </summary>
    Public Function initOutputProc(ByVal paraDataID As String, ByVal ProcType As Integer, ByVal DataType As Integer) As Boolean
        ' Must succeed before any Output method, since it sets strDataID, the three file paths,
        ' oxml, OutColumns and OutCSVSplit. Returns False when no in/out definition row is found
        ' or a required definition fails to load; any exception is rethrown with a prefix and its
        ' stack trace.
        Try
            Dim IOdr As DataRow
            strDataID = paraDataID

            Dim ioxml As New clsInOutXml
            ioxml.initReadXml(strXmlDir)

            ' Looks up the definition row for this data ID and ProcType; a missing row ends the
            ' init with False before any path is set.
            ioxml.getInOutDefineDr(IOdr, strDataID, ProcType, 2)

            If IsNothing(IOdr) Or IsDBNull(IOdr) Then
                Return False
            End If

            XmlDefaultFile = ioxml.getDataDefFile(IOdr)
            XmlUserFile = ioxml.getDataUsrFile(IOdr)
            XmlUserFixedFile = ioxml.getDataUsrFixFile(IOdr)

            ' For DAI, DAS and DSS all three roles point at the default definition, so in cases 1
            ' and 2 the existence check, the copy and the load all target that one file.
            Select Case strDataID
                Case "DAI", "DAS", "DSS"
                    XmlDefaultFile = Path.Combine(strXmlDir, XmlDefaultFile)
                    XmlUserFile = XmlDefaultFile
                    XmlUserFixedFile = XmlDefaultFile
                Case Else
                    XmlDefaultFile = Path.Combine(strXmlDir, XmlDefaultFile)
                    XmlUserFile = Path.Combine(strXmlDir, XmlUserFile)
                    XmlUserFixedFile = Path.Combine(strXmlDir, XmlUserFixedFile)
            End Select


            DataOnlineFlg = DataType


            Select Case DataType

                ' Batch use loads the default definition only; a failed load returns False.
                Case 0         'バッチ利用
                    oxml = New clsOutputXml(XmlDefaultFile)
                    If oxml.initOutputXml() = False Then
                        Return False
                    End If


                Case 1     'ユーザオリジナル
                    ' The user definition is seeded from the default on first use and then tried
                    ' first. If it fails to load, the default is used instead, and only a failure
                    ' of both returns False.
                    If Not File.Exists(XmlUserFile) Then
                        File.Copy(XmlDefaultFile, XmlUserFile) '存在しなければコピー
                    End If

                    oxml = New clsOutputXml(XmlUserFile)
                    If oxml.initOutputXml() = False Then

                        oxml = New clsOutputXml(XmlDefaultFile)
                        If oxml.initOutputXml() = False Then
                            Return False
                        End If
                    End If

                Case 2        '固定長利用

                    ' The fixed-length user file is seeded from the default when absent. For every
                    ' data ID other than PTB and PTS, oxml is then replaced by the default
                    ' definition, so only those two take their columns from the fixed-length file.
                    If Not File.Exists(XmlUserFixedFile) Then
                        File.Copy(XmlDefaultFile, XmlUserFixedFile) '存在しなければコピー
                    End If

                    oxml = New clsOutputXml(XmlUserFixedFile)
                    oxml.initOutputXml()
                    If Not (strDataID = c_DataID_PriceTag Or strDataID = c_DataID_PricePts) Then
                        oxml = New clsOutputXml(XmlDefaultFile)
                        If oxml.initOutputXml() = False Then
                            Return False
                        End If

                    End If
            End Select

            ' A DataType outside 0 to 2 leaves oxml as an earlier init set it, or Nothing. A
            ' definition without column rows throws here; both cases end in the Catch below.
            If Not oxml.getColumnDataRowArray(OutColumns) Then
                Throw New Exception("入力定義ファイルに不備があります。" & "データ項目定義エラー")
            End If

            '出力定義ファイルのデータサイズに基づきＣＳＶ分割用配列を定義
            ReDim OutCSVSplit(oxml.getCsvInfoLength())

            Return True
        Catch ex As Exception
            ' Every failure, including a missing default file in File.Copy, reaches the caller as
            ' an exception with this prefix and the stack trace rather than as False.
            Throw New System.Exception("データ出力初期化処理:" & ex.Message & ControlChars.CrLf & ex.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' データセットの内容をファイルに書き込み
    ''' </summary>
    ''' <param name="outDs">データセット</param>
    Public Function OutputDS2FIX(ByRef outDs As DataSet, ByVal strFIXFilePath As String, _
                                 Optional ByVal AddWriteFlg As Boolean = False) As Boolean
        ' Writes the rows as CSV to strFIXFilePath plus ".tmp", converts that file into the
        ' fixed-length target with clsFixConv using the fixed-length definition, then deletes the
        ' temp file. AddWriteFlg appends to the temp file, not to the final file. A failed
        ' conversion throws, so a normal return is always True.
        Dim ostream_CSV As StreamWriter
        Dim OutRows() As DataRow
        Dim iCsvCnt As Integer
        Dim lngDataCnt As Long
        Dim oDBSFunc As ClsFuncDataSet
        Dim UserUsed As Integer
        Dim strUsrData As String

        Try
            ' A Nothing DataSet throws before any file is opened; an empty first table still
            ' yields an empty temp file that goes through conversion.
            If IsNothing(outDs) Then
                Throw New IT2InOutException("出力用データがNULLです")
            End If

            lngDataCnt = 0

            oDBSFunc = New ClsFuncDataSet

            '単価シールの場合には出力項目数を増加
            If strDataID = c_DataID_PriceTag Or strDataID = c_DataID_PricePts Then
                ' PTB and PTS use CSV numbers up to 999, so the slot array is regrown to 1000
                ' entries; being a field, it keeps this size for later calls until the next init.
                ReDim OutCSVSplit(999)
            End If

            Dim ret As Boolean

            Dim TmpCSVPath As String = strFIXFilePath & ".tmp"
            ostream_CSV = New StreamWriter(TmpCSVPath, AddWriteFlg, Encoding.GetEncoding("Shift_JIS"))
            ' Select() with no filter returns every row of the first table; other tables are never
            ' read.
            OutRows = outDs.Tables(0).Select

            '出力ＩＦ定義の内容に基づきデータセット該当項目を配列に設定
            For intRecCnt As Integer = 0 To OutRows.Length - 1
                For intColCnt As Integer = 0 To OutColumns.Length - 1

                    UserUsed = oxml.getUserUsed(OutColumns(intColCnt))

                    ' For PTB and PTS, a column whose no-set flag is 1 is left out even when it is
                    ' in use.
                    If strDataID = c_DataID_PriceTag Or strDataID = c_DataID_PricePts Then
                        '単価シールの場合出力抑止
                        If oxml.getUserNoSet(OutColumns(intColCnt)) = 1 Then
                            Continue For
                        End If
                    End If

                    ' Columns whose use flag is 0 write nothing, so their slot keeps whatever it
                    ' held.
                    If UserUsed <> 0 Then
                    Else
                        Continue For
                    End If

                    iCsvCnt = oxml.getCSVno(OutColumns(intColCnt))
                    ' Output type 0 reads the row's column named by the definition, 1 takes the
                    ' fixed value and 2 the current date and time as text. Any other type leaves
                    ' the value built for the previous column.
                    Select Case oxml.getOutputType(OutColumns(intColCnt))
                        Case 0      'ＤＢデータ
                            strUsrData = oDBSFunc.DB2String(OutRows(intRecCnt)(oDBSFunc.DB2String(oxml.getOutputDBColumn(OutColumns(intColCnt)))))
                        Case 1     '固定値
                            strUsrData = oxml.getFixedValue(OutColumns(intColCnt))
                        Case 2     '処理日付
                            strUsrData = CStr(Now)
                    End Select

                    ' Attribute 0 wraps the value in double quotes, so ABC becomes "ABC".
                    ' Attribute 9 turns exactly "0" into an empty field, and 1 and others pass
                    ' through unchanged.
                    Select Case oxml.getItemAttribute(OutColumns(intColCnt))
                        Case 0    '文字
                            strUsrData = """" & strUsrData & """"
                        Case 9       'ゼロ設定有数値
                            If strUsrData = "0" Then
                                strUsrData = ""
                            End If
                        Case 1     '数値
                    End Select


                    ' The CSV number is the slot index; procSplit2CSV never emits index 0, so
                    ' numbering starts at 1.
                    OutCSVSplit(iCsvCnt) = strUsrData
                Next
                ostream_CSV.WriteLine(procSplit2CSV(OutCSVSplit, ","))
                lngDataCnt += 1
            Next
            ' The temp file has to be closed before clsFixConv reads it.
            ostream_CSV.Close()
            ostream_CSV = Nothing
            OutRows = Nothing

            Dim ClsFix2Csv As New clsFixConv(TmpCSVPath, XmlUserFixedFile, ChainCode, strXmlDir)
            ret = False

            ' On conversion failure the partial fixed-length file is removed, ignoring any delete
            ' error, and the converter's message is thrown; on that path the temp file stays in
            ' place.
            ret = ClsFix2Csv.Csv2Fix(strFIXFilePath)
            If ret = False Then
                Try
                File.Delete(strFIXFilePath)
                Catch ex As Exception

                End Try
                Throw New Exception(ClsFix2Csv.ERR_MSG)
            End If

            ClsFix2Csv = Nothing
            File.Delete(TmpCSVPath)

            ' History is written only after a complete conversion. A failure to write it shows a
            ' message box but does not change the result.
            If blnHistoryRecFlg Then
                Try
                    HistoryObj.registInOutHistoryNotDBE(DataOnlineFlg, 1, strDataID, _
                    lngDataCnt, strFIXFilePath, "正常終了", 0)
                Catch ex As Exception
                    MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
                End Try
            End If

            Return ret

        Catch ex As Exception
            Throw New System.Exception("データ出力固定長処理:" & ex.Message & ControlChars.CrLf & ex.StackTrace)
        Finally
            ' Closes the writer when an exception left it open; after a normal run it is already
            ' Nothing here.
            If Not ostream_CSV Is Nothing Then ostream_CSV.Close()
        End Try

    End Function


    ''' <summary>
    ''' データセットの内容をファイルに書き込み
    ''' </summary>
    ''' <param name="outDs">データセット</param>
    Public Function OutputDS2CSV(ByRef outDs As DataSet, ByVal strCSVFilePath As String, _
                                 Optional ByVal AddWriteFlg As Boolean = False) As Boolean
        ' Writes the rows straight to strCSVFilePath in Shift_JIS, appending when AddWriteFlg is
        ' True. It differs from OutputDS2FIX by having no PTB/PTS no-set check and by reformatting
        ' BMS date columns. It returns True or throws.
        Dim ostream_CSV As StreamWriter
        Dim OutRows() As DataRow
        Dim iCsvCnt As Integer
        Dim lngDataCnt As Long
        Dim oDBSFunc As ClsFuncDataSet
        Dim strUsrData As String

        Try
            If IsNothing(outDs) Then
                Throw New IT2InOutException("出力用データがNULLです")
            End If

            lngDataCnt = 0

            oDBSFunc = New ClsFuncDataSet

            ostream_CSV = New StreamWriter(strCSVFilePath, AddWriteFlg, Encoding.GetEncoding("Shift_JIS"))
            OutRows = outDs.Tables(0).Select

            '出力ＩＦ定義の内容に基づきデータセット該当項目を配列に設定
            For intRecCnt As Integer = 0 To OutRows.Length - 1
                For intColCnt As Integer = 0 To OutColumns.Length - 1

                    '利用区分が実利用で無い場合には次の項目へ
                    If oxml.getUserUsed(OutColumns(intColCnt)) = 0 Then
                        Continue For
                    End If

                    iCsvCnt = oxml.getCSVno(OutColumns(intColCnt))
                    Select Case oxml.getOutputType(OutColumns(intColCnt))
                        Case 0      'ＤＢデータ
                            strUsrData = oDBSFunc.DB2String(OutRows(intRecCnt)(oDBSFunc.DB2String(oxml.getOutputDBColumn(OutColumns(intColCnt)))))
                        Case 1     '固定値
                            strUsrData = oxml.getFixedValue(OutColumns(intColCnt))
                        Case 2     '処理日付
                            strUsrData = CStr(Now)
                    End Select

                    Select Case oxml.getItemAttribute(OutColumns(intColCnt))
                        Case 0    '文字
                            If Not strUsrData = String.Empty Then
                                If strUsrData.Length = 8 Then
                                    ' An 8-character text value in a column marked as a BMS date
                                    ' is cut at positions 4 and 6 into YYYY-MM-DD form. Empty
                                    ' values and values of other lengths pass through unchanged.
                                    If oxml.getBMSDateType(OutColumns(intColCnt)) Then
                                        strUsrData = Mid(strUsrData, 1, 4) & "-" _
                                                     & Mid(strUsrData, 5, 2) & "-" _
                                                     & Mid(strUsrData, 7, 2)
                                    End If
                                End If
                            End If
                            ' Every attribute-0 value, whether or not it was reformatted as a
                            ' date, is wrapped in double quotes.
                            strUsrData = """" & strUsrData & """"
                        Case 9       'ゼロ設定有数値
                            If strUsrData = "0" Then
                                strUsrData = ""
                            End If
                        Case 1     '数値
                    End Select


                    OutCSVSplit(iCsvCnt) = strUsrData
                Next
                ostream_CSV.WriteLine(procSplit2CSV(OutCSVSplit, ","))
                lngDataCnt += 1
            Next
            ostream_CSV.Close()

            If blnHistoryRecFlg Then
                Try
                    HistoryObj.registInOutHistoryNotDBE(DataOnlineFlg, 1, strDataID, _
                    lngDataCnt, strCSVFilePath, "正常終了", 0)
                Catch ex As Exception
                    ' On a history failure both the error detail and a warning appear in message
                    ' boxes; the output itself still returns True.
                    MsgBox(ex.Message & ControlChars.CrLf & ex.StackTrace)
                    MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
                End Try
            End If

            Return True

        Catch ex As Exception
            Throw New System.Exception("データ出力CSV処理:" & ex.Message & ControlChars.CrLf & ex.StackTrace)
        Finally
            If Not ostream_CSV Is Nothing Then ostream_CSV.Close()
        End Try

    End Function


    ''' <summary>
    ''' データセットの内容をファイルに書き込み（項目編集付き）
    ''' </summary>
    ''' <param name="outDs">データセット</param>
    Public Function OutputDS2CSVforCK(ByRef outDs As DataSet, ByVal strCSVFilePath As String, _
                                 Optional ByVal AddWriteFlg As Boolean = False) As Boolean
        ' Walks rows and columns the same way as OutputDS2CSV, but pads and formats values to item
        ' lengths from the definition instead of quoting them. For data IDs DEL and INS it then
        ' blanks ranges of slots according to a per-row type column before writing the line.
        Dim ostream_CSV As StreamWriter
        Dim OutRows() As DataRow
        Dim iCsvCnt As Integer
        Dim lngDataCnt As Long
        Dim oDBSFunc As ClsFuncDataSet
        Dim strUsrData As String

        Try
            If IsNothing(outDs) Then
                Throw New IT2InOutException("出力用データがNULLです")
            End If

            lngDataCnt = 0

            oDBSFunc = New ClsFuncDataSet

            ostream_CSV = New StreamWriter(strCSVFilePath, AddWriteFlg, Encoding.GetEncoding("Shift_JIS"))
            OutRows = outDs.Tables(0).Select

            '出力ＩＦ定義の内容に基づきデータセット該当項目を配列に設定
            For intRecCnt As Integer = 0 To OutRows.Length - 1
                For intColCnt As Integer = 0 To OutColumns.Length - 1

                    '利用区分が実利用で無い場合には次の項目へ
                    If oxml.getUserUsed(OutColumns(intColCnt)) = 0 Then
                        Continue For
                    End If

                    iCsvCnt = oxml.getCSVno(OutColumns(intColCnt))
                    Select Case oxml.getOutputType(OutColumns(intColCnt))
                        Case 0      'ＤＢデータ
                            strUsrData = oDBSFunc.DB2String(OutRows(intRecCnt)(oDBSFunc.DB2String(oxml.getOutputDBColumn(OutColumns(intColCnt)))))
                        Case 1     '固定値
                            strUsrData = oxml.getFixedValue(OutColumns(intColCnt))
                        Case 2     '処理日付
                            strUsrData = CStr(Now)
                    End Select

                    Select Case oxml.getItemAttribute(OutColumns(intColCnt))
                        Case 0    '文字
                            ' Text columns with a positive item length are padded on the right,
                            ' with no quotes added. A value that StrConv to wide form leaves
                            ' unchanged is already full-width and is padded with full-width
                            ' spaces. Every other value, and an empty one, is padded with
                            ' half-width spaces. Values longer than the length are not cut.
                            If oxml.getItemLength(OutColumns(intColCnt)) > 0 Then
                                Dim strTmp As String = StrConv(strUsrData, VbStrConv.Wide)

                                If strUsrData = "" Then
                                    strUsrData = strUsrData.PadRight(oxml.getItemLength(OutColumns(intColCnt)))
                                Else
                                    If strTmp = strUsrData Then
                                        strUsrData = strUsrData.PadRight(oxml.getItemLength(OutColumns(intColCnt)), "　"c)
                                    Else
                                        strUsrData = strUsrData.PadRight(oxml.getItemLength(OutColumns(intColCnt)))
                                    End If
                                End If


                            End If

                        Case 9       'ゼロ設定有数値
                            If strUsrData = "0" Then
                                strUsrData = ""
                            End If
                        ' Right-pads to the item length with full-width spaces.
                        Case 20    '文字（全角スペース埋め）
                            If strUsrData Is DBNull.Value Then
                                strUsrData = "　"
                            End If
                            strUsrData = strUsrData.PadRight(oxml.getItemLength(OutColumns(intColCnt)), "　"c)
                        ' Gives two implied decimals: the value is formatted with two decimals and
                        ' the point removed. With length 8, -12.5 becomes -12.50, then -1250, then
                        ' 1250 padded to 7 as 0001250, then -0001250, while 12.5 becomes 00001250.
                        ' Empty gives all zeros, and non-numeric text is only left-padded with
                        ' zeros.
                        Case 21  '数値（ゼロ埋め、小数2桁）
                            If strUsrData Is DBNull.Value Then
                                strUsrData = "0"
                                strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                            ElseIf strUsrData = String.Empty Then
                                strUsrData = "0"
                                strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                            Else
                                ' The sign comes from the raw first character, taken before
                                ' formatting.
                                Dim sgnFlg As String = strUsrData.Substring(0, 1)
                                If IsNumeric(strUsrData) Then
                                    strUsrData = Format(CDbl(strUsrData), "0.00")
                                    strUsrData = strUsrData.Replace(".", "")

                                    '符号制御
                                    If sgnFlg = "-" Then
                                        strUsrData = strUsrData.Replace(sgnFlg, "")
                                        strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)) - 1, "0"c)
                                        strUsrData = sgnFlg & strUsrData
                                    Else
                                        strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                                    End If
                                Else
                                    strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                                End If
                            End If
                        ' Works like 21, but a positive result also gets a leading plus inside the
                        ' length. With length 6, 3.4 becomes 340, padded to 00340, then +00340.
                        ' Zero gets no sign and is padded to the full length.
                        Case 22  '数値（ゼロ埋め、小数2桁、符号付）
                            If strUsrData Is DBNull.Value Then
                                strUsrData = "0"
                                strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                            ElseIf strUsrData = String.Empty Then
                                strUsrData = "0"
                                strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                            Else
                                Dim sgnFlg As String = strUsrData.Substring(0, 1)
                                If IsNumeric(strUsrData) Then
                                    strUsrData = Format(CDbl(strUsrData), "0.00")
                                    strUsrData = strUsrData.Replace(".", "")

                                    '符号制御
                                    If sgnFlg = "-" Then
                                        strUsrData = strUsrData.Replace(sgnFlg, "")
                                        strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)) - 1, "0"c)
                                        strUsrData = sgnFlg & strUsrData
                                    ElseIf CDbl(strUsrData) > 0 Then
                                        strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)) - 1, "0"c)
                                        strUsrData = "+" & strUsrData
                                    Else
                                        strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                                    End If
                                Else
                                    strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                                End If
                            End If
                        ' Gives two implied decimals with no padding or sign handling: 7 becomes
                        ' 700, and empty becomes 000.
                        Case 23       '数値（小数2桁、桁埋めなし）
                            If strUsrData Is DBNull.Value Then
                                strUsrData = "000"
                            ElseIf strUsrData = String.Empty Then
                                strUsrData = "000"
                            Else
                                If IsNumeric(strUsrData) Then
                                    strUsrData = Format(CDbl(strUsrData), "0.00")
                                    strUsrData = strUsrData.Replace(".", "")
                                End If
                            End If
                        ' Zero-pads integer text with the sign inside the length. With length 5,
                        ' -42 becomes -0042 and 42 becomes +0042. The digits are not reformatted,
                        ' so a decimal point in the value stays.
                        Case 24         '数値（ゼロ埋め、符号付）
                            If strUsrData Is DBNull.Value Then
                                strUsrData = "0"
                                strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                            ElseIf strUsrData = String.Empty Then
                                strUsrData = "0"
                                strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                            Else
                                Dim sgnFlg As String = strUsrData.Substring(0, 1)
                                If IsNumeric(strUsrData) Then
                                    '符号制御
                                    If sgnFlg = "-" Then
                                        strUsrData = strUsrData.Replace(sgnFlg, "")
                                        strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)) - 1, "0"c)
                                        strUsrData = sgnFlg & strUsrData
                                    ElseIf CDbl(strUsrData) > 0 Then
                                        strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)) - 1, "0"c)
                                        strUsrData = "+" & strUsrData
                                    Else
                                        strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                                    End If
                                Else
                                    strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                                End If
                            End If

                        ' Only prefixes a plus to positive numeric values, so 5 becomes +5.
                        ' Negatives keep their own minus, and empty becomes 0.
                        Case 25       '数値（符号付、桁埋めなし）
                            If strUsrData Is DBNull.Value Then
                                strUsrData = "0"
                            ElseIf strUsrData = String.Empty Then
                                strUsrData = "0"
                            Else
                                If IsNumeric(strUsrData) Then
                                    If CDbl(strUsrData) > 0 Then
                                        strUsrData = "+" & strUsrData
                                    End If
                                End If
                            End If
                        ' Zero-pads with the minus kept first: with length 4, -7 becomes -007 and
                        ' 7 becomes 0007.
                        Case 26  '数値（ゼロ埋め）
                            If strUsrData Is DBNull.Value Then
                                strUsrData = "0"
                                strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                            ElseIf strUsrData = String.Empty Then
                                strUsrData = "0"
                                strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                            Else
                                Dim sgnFlg As String = strUsrData.Substring(0, 1)
                                If IsNumeric(strUsrData) Then
                                    '符号制御
                                    If sgnFlg = "-" Then
                                        strUsrData = strUsrData.Replace(sgnFlg, "")
                                        strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)) - 1, "0"c)
                                        strUsrData = sgnFlg & strUsrData
                                    Else
                                        strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                                    End If
                                Else
                                    strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                                End If
                            End If

                        ' Works like 21 but with three implied decimals: with length 6, 1.5
                        ' becomes 1.500, then 1500, then 001500.
                        Case 27         '数値（ゼロ埋め、小数3桁）
                            If strUsrData Is DBNull.Value Then
                                strUsrData = "0"
                                strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                            ElseIf strUsrData = String.Empty Then
                                strUsrData = "0"
                                strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                            Else
                                Dim sgnFlg As String = strUsrData.Substring(0, 1)
                                If IsNumeric(strUsrData) Then
                                    strUsrData = Format(CDbl(strUsrData), "0.000")
                                    strUsrData = strUsrData.Replace(".", "")

                                    '符号制御
                                    If sgnFlg = "-" Then
                                        strUsrData = strUsrData.Replace(sgnFlg, "")
                                        strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)) - 1, "0"c)
                                        strUsrData = sgnFlg & strUsrData
                                    Else
                                        strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                                    End If
                                Else
                                    strUsrData = strUsrData.PadLeft(oxml.getItemLength(OutColumns(intColCnt)), "0"c)
                                End If
                            End If

                        Case 1     '数値
                    End Select

                    OutCSVSplit(iCsvCnt) = strUsrData
                Next

                '台帳の場合　字訂正区分による初期化
                If strDataID = "DEL" Then
                    '台帳
                    If OutRows(intRecCnt)("CKOL_DELV_FORM_CD") <> 1 Then
                        For I As Integer = 31 To 49
                            OutCSVSplit(I) = String.Empty
                        Next
                        If CDbl(OutCSVSplit(26).Trim) = 0 Then
                            OutCSVSplit(26) = "  "
                        End If
                    Else
                        For I As Integer = 9 To 30
                            OutCSVSplit(I) = String.Empty
                        Next
                        If CDbl(OutCSVSplit(46).Trim) = 0 Then
                            OutCSVSplit(46) = "  "
                        End If
                    End If

                ElseIf strDataID = "INS" Then
                    ' For INS, a CKIS_DATA_TYPE other than 1 blanks slots 19 to 26, and otherwise
                    ' slots 9 to 18. These clears run after the column loop, so they override the
                    ' values just built.
                    If OutRows(intRecCnt)("CKIS_DATA_TYPE") <> 1 Then
                        For I As Integer = 19 To 26
                            OutCSVSplit(I) = String.Empty
                        Next
                    Else
                        For I As Integer = 9 To 18
                            OutCSVSplit(I) = String.Empty
                        Next
                    End If
                End If

                ' Slots cleared to String.Empty appear as empty fields between commas.
                ostream_CSV.WriteLine(procSplit2CSV(OutCSVSplit, ","))
                lngDataCnt += 1
            Next
            ostream_CSV.Close()

            If blnHistoryRecFlg Then
                Try
                    HistoryObj.registInOutHistoryNotDBE(DataOnlineFlg, 1, strDataID, _
                    lngDataCnt, strCSVFilePath, "正常終了", 0)
                Catch ex As Exception
                    MsgBox(ex.Message & ControlChars.CrLf & ex.StackTrace)
                    MsgBox("履歴の書込みに失敗しました", MsgBoxStyle.Exclamation, "communicationErr")
                End Try
            End If

            Return True

        Catch ex As Exception
            Throw New System.Exception("データ出力CSV処理:" & ex.Message & ControlChars.CrLf & ex.StackTrace)
        Finally
            If Not ostream_CSV Is Nothing Then ostream_CSV.Close()
        End Try

    End Function

    ''' <summary>
    ''' 指定された文字列でCSVに変換する
    ''' </summary>
    ''' <param name="splitAry">カンマ以外で分割された文字列が保持されている場合に使用</param>
    ''' <param name="strChar">区切り文字</param>
    Private Function procSplit2CSV(ByRef splitAry() As String, Optional ByVal strChar As String = ",") As String
        ' Joins slots 1 to the end with commas and writes an empty field for Nothing; slot 0 is
        ' never emitted. For slots Nothing, A, B, the loop builds A,B, and the trailing comma is
        ' then cut. With only slot 0, the string stays Nothing, the Substring call throws, and the
        ' Catch returns an empty string.
        Dim i As Integer
        Dim strCsvLine As String


        Try
            For i = 1 To splitAry.Length - 1
                If IsNothing(splitAry(i)) Then
                    strCsvLine += ","
                Else
                    strCsvLine += splitAry(i) & ","
                End If
            Next
            ' Drops the trailing comma left after the last slot.
            strCsvLine = strCsvLine.Substring(0, strCsvLine.Length - 1)
            procSplit2CSV = strCsvLine

        Catch ex As Exception
            procSplit2CSV = ""
        End Try
    End Function


End Class
