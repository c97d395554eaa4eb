' Reads a fixed-length file made of base records, each holding one or more identifier-tagged
' sub-records, and writes them as CSV lines; it can also rebuild such a file from CSV, using
' layout definitions read through clsInputXml or clsOutputXml. Fix2Csv cuts the file into base
' records and then sub-records, links the sub-records into a parent–child DataSet with setRecDs (A
' above B and G, B above C, D and F, D above E), flattens that into one row per detail record with
' setInsDs, and writes the rows through strMapCsvAry and outputCSV. Csv2Fix runs the other way:
' convCsv2Fix and strMapFix build one flat row of padded records per CSV line, setFixRexDs folds
' repeated values back into the hierarchy, and outputFix with WriteFile writes it out. Both paths
' need an init method to fill the shared hashtables, layout settings and datasets first, and each
' public conversion method calls its own init before anything else.
Imports System.IO
Imports System.Text
Imports System.Convert
Imports WeldeVio.clsCommonLib

''' <summary>
''' Converts between a hierarchical fixed-length file and CSV using XML layouts. Record numbers 1 to
''' 7 map to tables A to G and to InsDs columns A_DATA to G_DATA. Use a new instance per conversion:
''' the conversion steps release RecDs and InsDs.
''' </summary>
Public Class clsFixConv
    ''' <summary>
    ''' Text of the last failure, read by callers through ERR_MSG after a conversion method returns
    ''' False.
    ''' </summary>
    Private strErrMsg As String
    ''' <summary>
    ''' Input path: the fixed-length file for Fix2Csv, the CSV file for Csv2Fix.
    ''' </summary>
    Private strDataFile As String
    ''' <summary>
    ''' Layout definition path handed to clsInputXml or clsOutputXml by the init methods.
    ''' </summary>
    Private strCsvDefFile As String
    Private strFixUserFile As String
    Private log As IT2logger.clsLogger

    ''' <summary>
    ''' Layout reader for the fixed-to-CSV direction; created in initFix2CSVProc and queried for
    ''' record lengths, field positions and CSV numbers.
    ''' </summary>
    Private ixml As clsInputXml
    ''' <summary>
    ''' Layout reader for the CSV-to-fixed direction; created in initCSV2FixProc.
    ''' </summary>
    Private oxml As clsOutputXml
    ''' <summary>
    ''' Shared helper for byte-based string work (LenB, MidB, RPadB, LeftB, RightB, ByteInsert);
    ''' every start position passed to MidB here counts from 1.
    ''' </summary>
    Private cmf As clsCommonFunc
    ''' <summary>
    ''' Field buffer for one CSV output line, indexed by the CSV number of each layout field and
    ''' refilled by strMapCsvAry for every InsDs row.
    ''' </summary>
    Private csvSplit() As String

    ''' <summary>
    ''' Line-ending mode from the layout: "CRLF", "CR" or "LF" (any case) means each base record is
    ''' followed by that terminator; any other value means records follow each other with nothing
    ''' between.
    ''' </summary>
    Private fixCRLF As String
    ''' <summary>
    ''' Base record length in bytes; input size must be a multiple of it (plus one per record in
    ''' terminator mode).
    ''' </summary>
    Private fixLength As Integer
    ''' <summary>
    ''' Byte offset of the identifier counted from the start of a sub-record, starting at 1.
    ''' </summary>
    Private fixIdentStart As Integer
    ''' <summary>
    ''' Identifier width in bytes.
    ''' </summary>
    Private fixIdentLength As Integer

    Private sReader As StreamReader
    Private sWriter As StreamWriter

    ''' <summary>
    ''' Base records after the file is split, in file order.
    ''' </summary>
    Private FixDataAry() As String
    ''' <summary>
    ''' Sub-records in file order, filled by Fix2Csv and read by setRecDs; FixDatailCount is the
    ''' number stored so far.
    ''' </summary>
    Private FixDatailDataAry() As String
    Private FixDatailCount As Integer

    ''' <summary>
    ''' Identifier text to record number, holding only records whose user-used value is above zero,
    ''' so an identifier of an unused record counts as unknown.
    ''' </summary>
    Private UseIdentHash As Hashtable
    ''' <summary>
    ''' Record number formatted as two digits ("01" to "07") to the record-information DataRow;
    ''' lookups must use the same Format(n, "00") key.
    ''' </summary>
    Private RecordInfoHash As Hashtable
    ''' <summary>
    ''' Record number as an Integer to the array of field-definition rows for that record; unlike
    ''' RecordInfoHash it is keyed by the number itself.
    ''' </summary>
    Private RecordDetailHash As Hashtable
    Private FileUnitFlg As Boolean = False
    Private ListUnitFlg As Boolean = False
    Private DetailUnitFlg As Boolean = False
    ''' <summary>
    ''' Parent–child DataSet built by makeDs; each table's DATA column holds one raw record and the
    ''' *_RL columns carry the keys the relations join on.
    ''' </summary>
    Public RecDs As DataSet
    ''' <summary>
    ''' Flat DataSet with one table whose seven columns each hold one raw record of the matching
    ''' record number, or DBNull when absent.
    ''' </summary>
    Public InsDs As DataSet
    ''' <summary>
    ''' Marks which record numbers the layout uses; sized with upper bound 8 by the init methods.
    ''' </summary>
    Private RecUsedFlg As Boolean()
    ''' <summary>
    ''' Raised by the init methods to the highest used record number and then logged; it never drops
    ''' below its starting value of 4.
    ''' </summary>
    Private RecEnd As Integer = 4

    Private Const REC_FILE_HD As Integer = 1 '日付情報（ファイルヘッダー）レコード
    Private Const REC_LIST As Integer = 2 '売上明細情報（リストレコード）
    Private Const REC_LIST_OP As Integer = 3 'オプションレコード
    Private Const REC_DETAIL As Integer = 4 '詳細レコード
    Private Const REC_DETAIL_OP As Integer = 5 'オプションレコード
    Private Const REC_LIST_FT As Integer = 6 '売上明細データフッダーレコード
    Private Const REC_FILE_FT As Integer = 7 '日付情報フッダーレコード

    ''' <summary>
    ''' Passed to the CSV parser, and compared against one fixed code in strMapCsvAry and strMapFix
    ''' to switch the trimming rules for text and numeric fields.
    ''' </summary>
    Private strChainCode As String

    ''' <summary>
    ''' Directory passed through to clsCommonFunc.CSV2StrAry with each CSV line.
    ''' </summary>
    Private strXmlDir As String
    ''' <summary>
    ''' Number of base records after splitting; with a trailing terminator this includes the empty
    ''' last element left by Split.
    ''' </summary>
    Public FixInputLength As Integer

    ''' <summary>
    ''' Output path: Fix2Csv derives it from the input path, Csv2Fix takes it from its argument.
    ''' </summary>
    Public strOutputFile As String

    Private RecCounter As Integer = 0

    ''' <summary>
    ''' Only stores paths and creates the logger; no file or layout is read until Fix2Csv or Csv2Fix
    ''' runs.
    ''' </summary>
    Public Sub New(ByVal paraDataFile As String, ByVal paraCSVDEFFile As String, ByVal paraChainCode As String, ByVal paraXmlDir As String)
        strDataFile = paraDataFile
        strCsvDefFile = paraCSVDEFFile
        log = New IT2logger.clsLogger

        strChainCode = paraChainCode
        strXmlDir = paraXmlDir

    End Sub

    ''' <summary>
    ''' Set just before every False return of the conversion steps; an exception caught in Fix2Csv
    ''' or Csv2Fix stores its message followed by the stack trace.
    ''' </summary>
    Public Property ERR_MSG() As String
        Get

            Return strErrMsg

        End Get

        Set(ByVal Value As String)

            strErrMsg = Value

        End Set
    End Property

    '-----------------------------------------------------------------
    'メソッド
    '-----------------------------------------------------------------
    Public Function Fix2Csv() As Boolean
        ' Runs init, reads the whole input, splits it into base records and then sub-records,
        ' builds RecDs and InsDs, and writes the CSV to strOutputFile. Layout and data checks
        ' return False with ERR_MSG set; exceptions from any helper are caught at the end of this
        ' method and turned into ERR_MSG as well.
        Dim iSearch As Integer
        Dim strSearch As String
        Dim strTmpData As String
        Dim strDatailTmp As String
        Dim strData As String
        Dim recInfoRow As DataRow

        Try
            log.DEBUG("[FIX_2_CSV]:変換開始")

            '初期化処理
            If Not initFix2CSVProc() Then
                ' initFix2CSVProc returns False only when no layout exists; its other failures
                ' throw and land in this method's Catch.
                Fix2Csv = False
                Exit Function
            End If

            log.DEBUG("[FIX_2_CSV]:入力ファイル-" & strDataFile)

            ' The upper bound is getCsvInfoLength, so the buffer has getCsvInfoLength + 1 slots
            ' and CSV numbers 0 through getCsvInfoLength are valid indexes in strMapCsvAry.
            ReDim csvSplit(ixml.getCsvInfoLength)

            log.DEBUG("[FIX_2_CSV]" & csvSplit.Length & "個のCSV項目で処理開始！！")

            ' The whole file is read as Shift_JIS into one string; all later length checks and
            ' cuts go through cmf byte functions rather than character counts.
            sReader = New StreamReader(strDataFile, Encoding.GetEncoding("Shift_JIS"))

            Dim strFileAllData As String = sReader.ReadToEnd

            sReader.Close()

            '０バイトファイルのチェック
            If strFileAllData.Length = 0 Then
                ' An empty file stops here, before the length-multiple test, which would otherwise
                ' pass with 0 Mod n = 0.
                ERR_MSG = "入力されたファイルは0バイトファイルです"
                log.DEBUG("[FIX_2_CSV]:入力ファイルが0バイト：処理終了")
                Fix2Csv = False
                Exit Function
            End If

            '基本レコードの改行有り無し判定
            Select Case fixCRLF.ToUpper

                ' Every terminator is first turned into a single CR so one Split handles all three
                ' modes and each record takes exactly fixLength + 1 bytes. Example: fixLength 128
                ' with three CRLF-ended records gives 3 × 129 = 387 bytes after the Replace, and
                ' 387 Mod 129 = 0; the same file without its last terminator has 386 bytes and is
                ' rejected.
                Case "CRLF", "CR", "LF"
                    'TRUEの場合は基本レコード長＋１で割れるかチェックする
                    If fixCRLF.ToUpper = "CRLF" Then

                        strFileAllData = strFileAllData.Replace(vbCrLf, vbCr)

                    ElseIf fixCRLF.ToUpper = "LF" Then

                        strFileAllData = strFileAllData.Replace(vbLf, vbCr)

                    End If

                    If cmf.LenB(strFileAllData) Mod (fixLength + 1) > 0 Then

                        ERR_MSG = "入力されたファイルのバイト数は基本レコード長と一致しません"
                        log.DEBUG("[FIX_2_CSV]:入力されたファイルのバイト数は基本レコード長と一致しません：処理終了")
                        Fix2Csv = False
                        Exit Function

                    End If

                    ' When the file ends with a terminator, Split leaves an empty last element;
                    ' the sub-record loop below exits on it at once because it is blank.
                    FixDataAry = strFileAllData.Split(vbCr)

                ' Without terminators the byte length must be an exact multiple of fixLength, and
                ' records are cut by position.
                Case Else
                    'FALSEの場合は基本レコード長で割れるかどうか

                    If cmf.LenB(strFileAllData) Mod fixLength > 0 Then

                        ERR_MSG = "入力されたファイルのバイト数は基本レコード長と一致しません"
                        log.DEBUG("[FIX_2_CSV]:入力されたファイルのバイト数は基本レコード長と一致しません：処理終了")
                        Fix2Csv = False
                        Exit Function

                    End If

                    Dim i As Integer
                    ' i starts at 0. Example: fixLength 100 and 300 bytes give i = 0, 1, 2 and
                    ' MidB starts 1, 101 and 201.
                    While i * fixLength < cmf.LenB(strFileAllData)

                        ' The array grows by one element per record so its length equals the
                        ' number of records cut.
                        Redim preserve FixDataAry(i)

                        FixDataAry(i) = cmf.MidB(strFileAllData, i * fixLength + 1, fixLength)

                        i += 1

                    End While
            End Select

            ' Drops the reference to the whole-file text, which is no longer needed once the
            ' records are cut.
            strFileAllData = Nothing

            FixInputLength = FixDataAry.Length

            log.DEBUG("[FIX_2_CSV]:基本レコード分割終了：処理レコード数-" & FixInputLength)

            If FixInputLength = 0 Then
                ERR_MSG = "入力されたファイルは０レコードファイルです"
                Fix2Csv = False
                Exit Function
            End If

            ' Each base record is walked left to right; iSearch is the byte position, counted from
            ' 1, where the current sub-record starts.
            For i As Integer = 0 To FixDataAry.Length - 1

                '開始バイト数
                iSearch = 1
                '分割するレコード
                strData = FixDataAry(i)

                strDatailTmp = strData

                log.DEBUG("[FIX_2_CSV]:レコード分割：基本レコード-" & strData)

                ' The walk ends when the start position reaches fixLength or when what is left of
                ' the base record is blank, so trailing space padding is never read as a
                ' sub-record.
                Do While iSearch < fixLength

                    If strDatailTmp.Trim = String.Empty Then

                        Exit Do

                    End If

                    ' The identifier is taken relative to the current sub-record. Example:
                    ' fixIdentStart 1 and width 2 read bytes 1–2 for the first sub-record; after a
                    ' 40-byte sub-record iSearch is 41 and bytes 41–42 are read.
                    strSearch = cmf.MidB(strData, iSearch - 1 + fixIdentStart, fixIdentLength)

                    ' Any identifier not in UseIdentHash, including that of a record the layout
                    ' marks unused, ends the whole conversion.
                    If Not UseIdentHash.Contains(strSearch) Then

                        ERR_MSG = "入力されたファイルの識別子が正しくありません。定義に設定されていない識別子のレコードがあります。" &
                            "入力した識別子[" &
                            strSearch &
                            "]"

                        Fix2Csv = False
                        Exit Function

                    End If

                    log.DEBUG("[FIX_2_CSV]:レコード分割：開始バイト数-" & iSearch)

                    ' The record number is formatted as two digits to match the RecordInfoHash
                    ' key; the row found gives the sub-record's byte length.
                    recInfoRow = CType(RecordInfoHash(Format(UseIdentHash(strSearch), "00")), DataRow)

                    strTmpData = cmf.MidB(strData, iSearch, ixml.getRecordInfoLength(recInfoRow))

                    ' Moving iSearch by the record length places it on the first byte of the next
                    ' sub-record in the same base record.
                    iSearch += ixml.getRecordInfoLength(recInfoRow)

                    log.DEBUG("[FIX_2_CSV]:レコード分割：取得バイト数-" & ixml.getRecordInfoLength(recInfoRow))

                    log.DEBUG("[FIX_2_CSV]:レコード分割：取得情報-" & strTmpData)

                    log.DEBUG("[FIX_2_CSV]:レコード分割：現在の読み込みバイト数-" & iSearch)

                    ' strDatailTmp only feeds the blank test at the top of the loop; once MidB
                    ' from iSearch yields only spaces, the rest of the base record counts as
                    ' padding.
                    strDatailTmp = cmf.MidB(strData, iSearch, -1)

                    log.DEBUG("[FIX_2_CSV]:レコード分割：残りレコード-" & strDatailTmp)

                    ' The counter is raised before the ReDim so the new sub-record goes in at
                    ' index FixDatailCount - 1.
                    FixDatailCount += 1
                    ReDim Preserve FixDatailDataAry(FixDatailCount)
                    FixDatailDataAry(FixDatailCount - 1) = strTmpData

                Loop
            Next

            log.DEBUG("[FIX_2_CSV]:分割レコード数-" & FixDatailDataAry.Length)

            log.DEBUG("[FIX_2_CSV]:レコード分割終了")

            'ds作成
            setRecDs()
            setInsDs()

            ' outputCSV sets ERR_MSG itself when it fails, so this only passes the False on.
            If Not outputCSV() Then

                Fix2Csv = False
                Exit Function

            End If

            log.DEBUG("[FIX_2_CSV]:変換終了")
            Fix2Csv = True


        Catch ex As Exception

            ' Exceptions rethrown by the helpers end up here; strMapCsvAry has already shown a
            ' message box for its own failures.
            ERR_MSG = ex.Message & ":" & ex.StackTrace
            Fix2Csv = False

        End Try

    End Function

    ''' <summary>
    ''' Runs init, reads the CSV line by line into InsDs through convCsv2Fix, rebuilds RecDs with
    ''' setFixRexDs and writes the fixed-length file with outputFix. Each step's failure returns
    ''' False, and any exception is caught, recorded in ERR_MSG and closes the reader if it was
    ''' opened.
    ''' </summary>
    Public Function Csv2Fix(ByVal strOutFile As String) As Boolean
        ' Declared outside the Try so the Catch can close the reader after a failure partway
        ' through.
        Dim sr As StreamReader = Nothing
        Try

            Dim csvSplitAry() As String
            Dim strCsvTmp As String
            Dim RecCnt As Integer = 0
            ' A separate helper instance used only for parsing CSV lines; cmf is set later by
            ' initCSV2FixProc.
            Dim commonfunc As New clsCommonFunc


            '初期化処理
            If Not initCSV2FixProc(strOutFile) Then
                Csv2Fix = False
                Exit Function
            End If

            ' Checked after init, so a missing CSV is reported only once the output layout has
            ' loaded.
            If Not File.Exists(strDataFile) Then

                ERR_MSG = "中間ファイル(CSV)ファイルが存在しません"
                Csv2Fix = False
                Exit Function

            End If

            Dim fi As FileInfo = New FileInfo(strDataFile)

            ' FileInfo.Length is in bytes, so a file holding only a BOM or line breaks passes this
            ' test and then stops at the first blank line.
            If fi.Length = 0 Then

                ERR_MSG = "入力されたファイルは0バイトファイルです"
                Csv2Fix = False
                Exit Function

            End If

            log.DEBUG("[CSV_2_FIX]:" & strDataFile & "CSV読込開始します")

            sr = New StreamReader(strDataFile, Encoding.GetEncoding("Shift_JIS"))

            ' Reading stops at the first blank or whitespace-only line as well as at end of file
            ' (VB's Trim turns the Nothing from ReadLine into an empty string), so lines after a
            ' blank line are never read.
            Do

                strCsvTmp = ""
                ' Reset before every parse so no fields from the previous line remain in the
                ' array.
                ReDim csvSplitAry(0)

                strCsvTmp = sr.ReadLine

                If Trim(strCsvTmp) = String.Empty Then
                    log.DEBUG("[CSV_2_FIX]:" & strDataFile & "読取が最終行まで達しました")
                    Exit Do
                End If

                ' Counts non-blank lines from 1; the count appears in the parse error message.
                RecCnt += 1

                log.DEBUG("[CSV_2_FIX]:" & RecCnt & "行の処理を行います")

                log.DEBUG(strCsvTmp)

                log.DEBUG("[CSV_2_FIX]:CSV分割開始")
                ' A line the parser rejects ends the conversion; earlier lines already in InsDs
                ' are discarded along with the failed run.
                If Not commonfunc.CSV2StrAry(strCsvTmp, csvSplitAry, strChainCode, strXmlDir) Then
                    ERR_MSG = ("フォーマットエラー：" + RecCnt.ToString() + "行目の読み込みに失敗しました")
                    log.ERR("[CSV_2_FIX]:フォーマットエラー：" + RecCnt.ToString() + "行目の読み込みに失敗しました")
                    sr.Close()
                    Csv2Fix = False
                    Exit Function
                End If
                log.DEBUG("[CSV_2_FIX]:CSV分割終了")

                log.DEBUG("[CSV_2_FIX]:InsDsへの格納開始")
                ' convCsv2Fix appends exactly one InsDs row per CSV line, keeping the CSV order
                ' that setFixRexDs relies on.
                If Not convCsv2Fix(csvSplitAry) Then

                    sr.Close()
                    Csv2Fix = False
                    Exit Function

                End If
                log.DEBUG("[CSV_2_FIX]:InsDsへの格納終了")

            Loop

            Try
                ' Errors on close are ignored because every line has already been read.
                sr.Close()
            Catch ex As Exception

            End Try

            log.DEBUG("[CSV_2_FIX]:" & strDataFile & "CSV読込終了")

            log.DEBUG("[CSV_2_FIX]:階層型DBセット開始")
            ' setFixRexDs also releases InsDs once the hierarchy is built.
            If Not setFixRexDs() Then

                Csv2Fix = False
                Exit Function

            End If
            log.DEBUG("[CSV_2_FIX]:階層型DBセット終了")

            log.DEBUG("[CSV_2_FIX]:ファイル書込み開始")
            '固定長ファイル書込み
            If Not outputFix() Then

                Csv2Fix = False
                Exit Function

            End If
            log.DEBUG("[CSV_2_FIX]:ファイル書込み終了")

            Csv2Fix = True

        Catch exp As Exception
            ' Closing here covers exceptions thrown after the reader was opened; before that sr is
            ' still Nothing.
            ERR_MSG = exp.Message + ":" + exp.StackTrace
            If sr IsNot Nothing Then sr.Close()
            Csv2Fix = False
        End Try
    End Function
    '------------------------------------------------------------------------
    'メソッド
    '------------------------------------------------------------------------
    Private Function outputCSV() As Boolean
        ' Writes one CSV line per InsDs row: each non-null record column is cut into fields by
        ' strMapCsvAry, which writes them into csvSplit at their CSV numbers, and StrAry2CSV joins
        ' the buffer into a line. Fields from different record types share the one buffer, so
        ' their CSV numbers decide where each lands.
        Dim Rcd As DataRow
        Dim strAllData As String

        Try

            RecCounter = 0
            ' Opened with append False, so an existing output file is overwritten.
            sWriter = New StreamWriter(strOutputFile, False, Encoding.GetEncoding("Shift_JIS"))

            If IsNothing(InsDs.Tables(0)) Then

                ERR_MSG = "CSV変換用データテーブルが作成されていませんでした"
                Return False

            End If

            ' csvSplit is filled in place and cleared for each row.
            For i As Integer = 0 To InsDs.Tables(0).Rows.Count - 1

                strAllData = String.Empty
                ' A null record column leaves its slots as Nothing after this clear rather than
                ' holding values from the previous row.
                Array.Clear(csvSplit, 0, csvSplit.Length)

                Rcd = InsDs.Tables(0).Rows(i)

                ' Columns are mapped in order A to G; if two record types define the same CSV
                ' number, the later one's value is the one written.
                If Not IsDBNull(Rcd("A_DATA")) Then

                    If Not strMapCsvAry(Rcd("A_DATA").ToString, REC_FILE_HD) Then

                        Return False

                    End If

                End If

                If Not IsDBNull(Rcd("B_DATA")) Then

                    If Not strMapCsvAry(Rcd("B_DATA").ToString, REC_LIST) Then

                        Return False

                    End If

                End If


                If Not IsDBNull(Rcd("C_DATA")) Then

                    If Not strMapCsvAry(Rcd("C_DATA").ToString, REC_LIST_OP) Then

                        Return False

                    End If

                End If

                If Not IsDBNull(Rcd("D_DATA")) Then

                    If Not strMapCsvAry(Rcd("D_DATA").ToString, REC_DETAIL) Then

                        Return False

                    End If

                End If

                If Not IsDBNull(Rcd("E_DATA")) Then

                    If Not strMapCsvAry(Rcd("E_DATA").ToString, REC_DETAIL_OP) Then

                        Return False

                    End If

                End If

                If Not IsDBNull(Rcd("F_DATA")) Then

                    If Not strMapCsvAry(Rcd("F_DATA").ToString, REC_LIST_FT) Then

                        Return False

                    End If

                End If

                If Not IsDBNull(Rcd("G_DATA")) Then

                    If Not strMapCsvAry(Rcd("G_DATA").ToString, REC_FILE_FT) Then

                        Return False

                    End If

                End If

                ' Lines that join to an empty string are not written, so rows with no mapped
                ' fields add nothing to the file.
                strAllData = cmf.StrAry2CSV(csvSplit)

                If strAllData <> String.Empty Then

                    sWriter.WriteLine(strAllData)

                End If

            Next

            Try
                ' Closing flushes the writer so the size check below sees every byte written.
                sWriter.Close()
                System.Threading.Thread.Sleep(1000)
            Catch ex As Exception

            End Try


            ' An output with no lines (no rows, or every row joined to empty) is a failure even
            ' though no mapping step failed.
            If New FileInfo(strOutputFile).Length = 0 Then
                ERR_MSG = "固定長読み取り時にCSV変換でエラーが発生しています。" & vbCrLf &
                          "CSVファイルが０バイト"

                Return False

            End If

            Return True

        Catch ex As Exception

            Throw ex

        Finally

            Try
                ' Covers the early returns above, which leave the Try without reaching the first
                ' Close; a second Close after a normal finish is harmless.
                sWriter.Close()
            Catch ex As Exception

            End Try

        End Try

    End Function

    ''' <summary>
    ''' Cuts one raw record into fields using its field definitions and stores each in csvSplit at
    ''' the field's CSV number. Text fields are wrapped in double quotes; numeric fields are parsed
    ''' and scaled down by their decimal-place count. Example: "000012345" with two decimal places
    ''' becomes 12345 × 0.1² = 123.45 and is stored as "123.45".
    ''' </summary>
    Private Function strMapCsvAry(ByVal strData As String, ByVal RecNo As Integer) As Boolean
        Dim strTmpData As String
        Try

            ' A record number with no field definitions has nothing to map and counts as success.
            If Not RecordDetailHash.Contains(RecNo) Then

                Return True

            End If

            Dim DetailRowAry() As DataRow = CType(RecordDetailHash(RecNo), DataRow())

            For i As Integer = 0 To DetailRowAry.Length - 1

                strTmpData = cmf.MidB(strData, ixml.getRecordDetailColumnStart(DetailRowAry(i)), ixml.getRecordDetailColumnLength(DetailRowAry(i)))

                ' Normally both ends are trimmed; for the one compared chain code, text keeps its
                ' leading spaces and loses only trailing ones, while numbers are still trimmed on
                ' both ends below.
                If Not strChainCode.Equals("4902220000999") Then
                    strTmpData = strTmpData.Trim
                End If

                ' Attribute 0 is text and 1 is numeric; any other value is stored as cut, after
                ' the trim rule, without quotes.
                Select Case ixml.getRecordDetailColumnAttribute(DetailRowAry(i))

                    Case 0  '文字列

                        If strChainCode.Equals("4902220000999") Then
                            strTmpData = RTrim(strTmpData)
                            strTmpData = """" & strTmpData & """"
                        Else
                            strTmpData = """" & strTmpData & """"
                        End If

                    Case 1  '数値

                        If strChainCode.Equals("4902220000999") Then
                            strTmpData = strTmpData.Trim
                        End If

                        ' An all-space numeric field trims to an empty string, which IsNumeric
                        ' rejects, so blank numeric fields fail the whole conversion.
                        If IsNumeric(strTmpData) Then

                            Dim tmpNum As Decimal = CType(strTmpData, Decimal)

                            ' The decimal-place count goes through a string so an empty value (the
                            ' existing note says zero also comes back empty) skips the scaling.
                            Dim strFLength As String = CType(ixml.getRecordDetailFewLength(DetailRowAry(i)), String)

                            '桁数が0の場合もString.Empty【getRecordDetailFewLength】
                            If IsNumeric(strFLength) Then

                                tmpNum = tmpNum * Math.Pow(0.1, CType(strFLength, Integer))

                            End If

                            strTmpData = CType(tmpNum, String)

                        Else

                            ERR_MSG = ixml.getRecordDetailColumnStart(DetailRowAry(i)) & "バイト目から" & ixml.getRecordDetailColumnLength(DetailRowAry(i)) & "バイトに数値以外の文字列が入力されています"
                            Return False

                        End If
                End Select

                ' The CSV number is used directly as the array index, so it must lie between 0 and
                ' the size set by Fix2Csv.
                csvSplit(ixml.getRecordDetailCsvNo(DetailRowAry(i))) = strTmpData
            Next

            Return True

        Catch ex As Exception

            ' Shows a dialog before rethrowing; Fix2Csv's Catch then records the message.
            MsgBox("想定外エラーが発生しました。" & vbCrLf & ex.Message & vbCrLf & ex.StackTrace)
            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Writes RecDs depth first: for each A row its own record, then for each B child the B record,
    ''' the last C child, every D child followed by all of its E children, and the last F child;
    ''' after all B children comes the last G child. Rows whose DATA is DBNull, such as the
    ''' placeholders from setFixRexDs, write nothing.
    ''' </summary>
    Private Function outputFix() As Boolean
        Try

            sWriter = New StreamWriter(strOutputFile, False, Encoding.GetEncoding("Shift_JIS"))

            ' The check uses the first table, which makeDs always creates as A.
            If IsNothing(RecDs.Tables(0)) Then
                ERR_MSG = "CSV変換用データテーブルが作成されていませんでした"
                Return False
            End If

            ' Index 0 is the placeholder A row from setFixRexDs; its DATA is DBNull, so only its
            ' children can produce output.
            For i As Integer = 0 To RecDs.Tables("A").Rows.Count - 1
                Dim ParentRowA As DataRow
                Dim ChildRowAry_AB() As DataRow
                Dim ChildRow_AG As DataRow
                Dim ChildRowAry_BC() As DataRow
                Dim ChildRowAry_BD() As DataRow
                Dim ChildRowAry_DE() As DataRow
                Dim ChildRow_BF As DataRow

                'Aは固定確定のルートレコードのみ
                ParentRowA = RecDs.Tables("A").Rows(i)

                If Not IsDBNull(ParentRowA("DATA")) Then
                    WriteFile(sWriter, CType(ParentRowA("DATA"), String))
                End If

                If ParentRowA.GetChildRows("A_B").Length > 0 Then
                    ChildRowAry_AB = ParentRowA.GetChildRows("A_B")

                    For j As Integer = 0 To ChildRowAry_AB.Length - 1
                        Dim ParentRow_BC As DataRow, ParentRowAry_BD() As DataRow, ParentRowAry_BF() As DataRow

                        If Not IsDBNull(ChildRowAry_AB(j)("DATA")) Then
                            WriteFile(sWriter, CType(ChildRowAry_AB(j)("DATA"), String))
                        End If

                        If ChildRowAry_AB(j).GetChildRows("B_C").Length > 0 Then

                            ChildRowAry_BC = ChildRowAry_AB(j).GetChildRows("B_C")
                            ' Only the last C child is written, so any earlier C rows under the
                            ' same B are dropped from the output.
                            ParentRow_BC = ChildRowAry_BC(ChildRowAry_BC.Length - 1)

                            If Not IsDBNull(ParentRow_BC("DATA")) Then
                                WriteFile(sWriter, ParentRow_BC("DATA").ToString)
                            End If
                        End If

                        If ChildRowAry_AB(j).GetChildRows("B_D").Length > 0 Then
                            ParentRowAry_BD = ChildRowAry_AB(j).GetChildRows("B_D")

                            ' D rows come back in the order they were added, which is the CSV line
                            ' order.
                            For k As Integer = 0 To ParentRowAry_BD.Length - 1
                                Dim ParentRow_DE() As DataRow, ParentRow As DataRow
                                ParentRow = ParentRowAry_BD(k)

                                If Not IsDBNull(ParentRow("DATA")) Then
                                    WriteFile(sWriter, ParentRow("DATA").ToString)
                                End If

                                If ParentRow.GetChildRows("D_E").Length > 0 Then

                                    ParentRow_DE = ParentRow.GetChildRows("D_E")

                                    For l As Integer = 0 To ParentRow_DE.Length - 1
                                        Dim tmpRow As DataRow

                                        tmpRow = ParentRow_DE(l)

                                        If Not IsDBNull(tmpRow("DATA")) Then
                                            WriteFile(sWriter, tmpRow("DATA").ToString)
                                        End If

                                    Next

                                End If

                            Next

                        End If

                        If ChildRowAry_AB(j).GetChildRows("B_F").Length > 0 Then

                            ParentRowAry_BF = ChildRowAry_AB(j).GetChildRows("B_F")
                            ' As with C, only the last F child under this B is written.
                            ChildRow_BF = ParentRowAry_BF(ParentRowAry_BF.Length - 1)

                            If Not IsDBNull(ChildRow_BF("DATA")) Then
                                WriteFile(sWriter, CType(ChildRow_BF("DATA"), String))
                            End If

                        End If

                    Next

                End If

                If ParentRowA.GetChildRows("A_G").Length > 0 Then
                    ' G is written after every B of this A, taking the last G child only.
                    ChildRow_AG = ParentRowA.GetChildRows("A_G")(ParentRowA.GetChildRows("A_G").Length - 1)

                    If Not IsDBNull(ChildRow_AG("DATA")) Then
                        WriteFile(sWriter, CType(ChildRow_AG("DATA"), String))
                    End If

                End If

            Next

            Return True

        Catch ex As Exception

            MsgBox(ex.Message + ex.StackTrace)
            Throw ex

        Finally
            Try
                ' The writer is closed whether or not writing succeeded.
                sWriter.Close()
            Catch ex As Exception

            End Try
            ' RecDs is released even on success, so outputFix cannot run twice on one instance.
            RecDs = Nothing
        End Try
    End Function

    ''' <summary>
    ''' In terminator mode the value is cut into fixLength-byte pieces, the last padded with spaces
    ''' to full length, and each piece is followed by the configured terminator; otherwise the value
    ''' is written as is, without padding. Example: fixLength 128 and a 200-byte value give bytes
    ''' 1–128 and bytes 129–200 padded to 128, each with a terminator. An empty value writes
    ''' nothing. Output goes to the sWriter field, the same writer callers pass in.
    ''' </summary>
    Private Sub WriteFile(ByRef fs As StreamWriter, ByVal Value As String)

        Try

            Select Case fixCRLF.ToUpper

                Case "CRLF", "CR", "LF"

                    '改行最大LEN文字毎に改行コードを入れる
                    '基本レコード長*i個目 < LEN のとき
                    Dim i As Integer

                    ' i starts at 0 and moves one base record per pass until every byte of the
                    ' value is covered.
                    While i * fixLength < cmf.LenB(Value)

                        ' Only a short final piece is padded; full pieces are written unchanged.
                        If cmf.LenB(cmf.MidB(Value, i * fixLength + 1, fixLength)) < fixLength Then

                            sWriter.Write(cmf.RPadB(cmf.MidB(Value, i * fixLength + 1, fixLength), fixLength))

                        Else

                            sWriter.Write(cmf.MidB(Value, i * fixLength + 1, fixLength))

                        End If

                        ' The terminator is chosen again for each piece, matching the mode checked
                        ' by the outer Select.
                        Select Case fixCRLF.ToUpper

                            Case "CRLF"
                                sWriter.Write(vbCrLf)

                            Case "CR"
                                sWriter.Write(vbCr)

                            Case "LF"
                                sWriter.Write(vbLf)

                        End Select

                        i += 1

                    End While

                Case Else

                    'FALSEの場合はそのまま改行せず出力
                    sWriter.Write(Value)

            End Select

        Catch ex As Exception

            Throw ex

        End Try

    End Sub

    ''' <summary>
    ''' Turns the sub-record list into linked rows. intNo(n) holds the current key of record type n:
    ''' a new row of type n first raises its own counter and then links to its parent's current key.
    ''' Example: sequence A, B, D, D, E, B, D gives A key 2; B key 2 under A 2; D keys 2 and 3 under
    ''' B 2; E under D 3; B key 3; D key 4 under B 3.
    ''' </summary>
    Private Function setRecDs() As Boolean
        Try

            ' Indexed by record number 1 to 7; index 0 and 8 are not used.
            Dim intNo(8) As Integer
            log.DEBUG("[FIX_2_RECDS]:開始")

            ' One placeholder row per table, all with key 1 and DATA set to an empty string, so a
            ' sub-record whose parent has not appeared yet still finds a parent row and the
            ' relation constraints hold.
            For i As Integer = 1 To 7
                intNo(i) += 1
                Dim tmpRow As DataRow
                Dim strIdent As String

                Select Case i
                    Case 1

                        tmpRow = RecDs.Tables("A").NewRow
                        tmpRow("DATA") = ""
                        ' A single counter value serves as the parent key for both the A_B and A_G
                        ' relations.
                        tmpRow("B_RL") = intNo(1)
                        tmpRow("G_RL") = intNo(1)
                        RecDs.Tables("A").Rows.Add(tmpRow)

                    Case 2

                        tmpRow = RecDs.Tables("B").NewRow
                        tmpRow("DATA") = ""
                        tmpRow("A_RL") = intNo(1)
                        ' One B key is written to all three parent columns, so C, D and F children
                        ' of the same B share it.
                        tmpRow("C_RL") = intNo(2)
                        tmpRow("D_RL") = intNo(2)
                        tmpRow("F_RL") = intNo(2)
                        RecDs.Tables("B").Rows.Add(tmpRow)

                    Case 3

                        tmpRow = RecDs.Tables("C").NewRow
                        tmpRow("DATA") = ""
                        tmpRow("B_RL") = intNo(2)
                        RecDs.Tables("C").Rows.Add(tmpRow)

                    Case 4

                        tmpRow = RecDs.Tables("D").NewRow
                        tmpRow("DATA") = ""
                        tmpRow("B_RL") = intNo(2)
                        tmpRow("E_RL") = intNo(4)
                        RecDs.Tables("D").Rows.Add(tmpRow)

                    Case 5

                        tmpRow = RecDs.Tables("E").NewRow
                        tmpRow("DATA") = ""
                        tmpRow("D_RL") = intNo(4)
                        RecDs.Tables("E").Rows.Add(tmpRow)

                    Case 6

                        tmpRow = RecDs.Tables("F").NewRow
                        tmpRow("DATA") = ""
                        tmpRow("B_RL") = intNo(2)
                        RecDs.Tables("F").Rows.Add(tmpRow)

                    Case 7

                        tmpRow = RecDs.Tables("G").NewRow
                        tmpRow("DATA") = ""
                        tmpRow("A_RL") = intNo(1)
                        RecDs.Tables("G").Rows.Add(tmpRow)
                End Select

            Next

            For i As Integer = 0 To FixDatailDataAry.Length - 1


                Dim strIdent As String
                Dim iIdent As Integer
                Dim tmpRow As DataRow
                ' Each stored sub-record begins at byte 1, so the identifier sits at fixIdentStart
                ' within it.
                strIdent = cmf.MidB(FixDatailDataAry(i), fixIdentStart, fixIdentLength)
                ' The lookup cannot miss here, because Fix2Csv already rejected sub-records with
                ' unknown identifiers.
                iIdent = CType(UseIdentHash(strIdent), Integer)

                ' Raised before the row is built, so this row gets a key no earlier row of its
                ' type used.
                intNo(iIdent) += 1

                Select Case iIdent
                    Case 1

                        tmpRow = RecDs.Tables("A").NewRow
                        tmpRow("DATA") = FixDatailDataAry(i)
                        tmpRow("B_RL") = intNo(1)
                        tmpRow("G_RL") = intNo(1)
                        RecDs.Tables("A").Rows.Add(tmpRow)

                    Case 2

                        tmpRow = RecDs.Tables("B").NewRow
                        tmpRow("DATA") = FixDatailDataAry(i)
                        tmpRow("A_RL") = intNo(1)
                        tmpRow("C_RL") = intNo(2)
                        tmpRow("D_RL") = intNo(2)
                        tmpRow("F_RL") = intNo(2)
                        RecDs.Tables("B").Rows.Add(tmpRow)

                    Case 3

                        tmpRow = RecDs.Tables("C").NewRow
                        tmpRow("DATA") = FixDatailDataAry(i)
                        tmpRow("B_RL") = intNo(2)
                        RecDs.Tables("C").Rows.Add(tmpRow)

                    Case 4

                        tmpRow = RecDs.Tables("D").NewRow
                        tmpRow("DATA") = FixDatailDataAry(i)
                        tmpRow("B_RL") = intNo(2)
                        tmpRow("E_RL") = intNo(4)
                        RecDs.Tables("D").Rows.Add(tmpRow)

                    Case 5

                        tmpRow = RecDs.Tables("E").NewRow
                        tmpRow("DATA") = FixDatailDataAry(i)
                        tmpRow("D_RL") = intNo(4)
                        RecDs.Tables("E").Rows.Add(tmpRow)

                    Case 6

                        tmpRow = RecDs.Tables("F").NewRow
                        tmpRow("DATA") = FixDatailDataAry(i)
                        tmpRow("B_RL") = intNo(2)
                        RecDs.Tables("F").Rows.Add(tmpRow)

                    Case 7

                        tmpRow = RecDs.Tables("G").NewRow
                        tmpRow("DATA") = FixDatailDataAry(i)
                        tmpRow("A_RL") = intNo(1)
                        RecDs.Tables("G").Rows.Add(tmpRow)

                End Select
            Next
            log.DEBUG("[FIX_2_RECDS]:終了")
            Return True

        Catch ex As Exception

            Throw ex

        End Try
    End Function

    ''' <summary>
    ''' Flattens RecDs into one InsDs row per D row whose DATA is not empty, copying its A and B
    ''' ancestors and the first C, E, F and G child. A missing child is replaced by a detached
    ''' NewRow whose DATA is DBNull, so that column stays null and outputCSV skips it. A B without D
    ''' rows and an A without B rows produce no rows, and header and footer records repeat on every
    ''' row under them.
    ''' </summary>
    Private Function setInsDs() As Boolean
        Try
            For Each ParentA As DataRow In RecDs.Tables("A").Rows
                Dim ChildB_AB() As DataRow
                Dim ParentB As DataRow

                Dim ChildC As DataRow
                Dim ChildD As DataRow, ChildE As DataRow
                Dim ChildF As DataRow
                Dim ChildG As DataRow, ParentG As DataRow

                Dim InsRow As DataRow

                ' The first G child is taken here, while outputFix takes the last.
                If ParentA.GetChildRows("A_G").Length > 0 Then
                    ChildG = ParentA.GetChildRows("A_G")(0)
                Else
                    ' The new row is never added to the table; it only supplies a DBNull DATA
                    ' value.
                    ChildG = RecDs.Tables("G").NewRow
                End If

                If ParentA.GetChildRows("A_B").Length > 0 Then

                    ChildB_AB = ParentA.GetChildRows("A_B")

                    For Each ParentB In ChildB_AB


                        If ParentB.GetChildRows("B_F").Length > 0 Then
                            ChildF = ParentB.GetChildRows("B_F")(0)
                        Else
                            ChildF = RecDs.Tables("F").NewRow
                        End If


                        If ParentB.GetChildRows("B_C").Length > 0 Then
                            ChildC = ParentB.GetChildRows("B_C")(0)
                        Else
                            ChildC = RecDs.Tables("C").NewRow
                        End If

                        If ParentB.GetChildRows("B_D").Length > 0 Then

                            Dim ChildDAry() As DataRow
                            ChildDAry = ParentB.GetChildRows("B_D")

                            For Each ParentD As DataRow In ChildDAry


                                If ParentD.GetChildRows("D_E").Length > 0 Then
                                    ChildE = ParentD.GetChildRows("D_E")(0)
                                Else
                                    ChildE = RecDs.Tables("E").NewRow
                                End If

                                If Not IsDBNull(ParentD("DATA")) Then
                                    ' The placeholder D row from setRecDs has DATA set to an empty
                                    ' string, so this test keeps it out of InsDs.
                                    If Not ParentD("DATA") = String.Empty Then
                                        InsRow = InsDs.Tables(0).NewRow

                                        InsRow("A_DATA") = ParentA("DATA")
                                        InsRow("B_DATA") = ParentB("DATA")
                                        InsRow("C_DATA") = ChildC("DATA")
                                        InsRow("D_DATA") = ParentD("DATA")
                                        InsRow("E_DATA") = ChildE("DATA")
                                        InsRow("F_DATA") = ChildF("DATA")
                                        InsRow("G_DATA") = ChildG("DATA")

                                        InsDs.Tables(0).Rows.Add(InsRow)

                                    End If

                                End If

                            Next

                        Else

                            ChildD = RecDs.Tables("D").NewRow
                        End If

                    Next
                Else

                    ParentB = RecDs.Tables("B").NewRow()

                End If

            Next

        Catch ex As Exception

            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Rebuilds RecDs from InsDs rows in CSV order. A record column adds a row only when its value
    ''' differs from the previous value seen at that level, and adding a parent clears the
    ''' remembered values of the levels below it, so an identical child under a new parent is still
    ''' added. Example: rows (A1, B1, D1), (A1, B1, D2), (A1, B2, D3) give one A, B1 holding D1 and
    ''' D2, and B2 holding D3.
    ''' </summary>
    Private Function setFixRexDs() As Boolean
        Dim intNo(8) As Integer
        ' Last value seen per record number; Nothing and String.Empty compare equal to an empty
        ' string in VB, so a record value that strMapFix blanked never adds a row.
        Dim strIdent(8) As String
        Dim tmpRow As DataRow
        Try

            log.DEBUG("[FIX_2_RECDS]:開始")

            ' Same placeholder scheme as setRecDs, but with DBNull DATA so outputFix writes
            ' nothing for these rows.
            For i As Integer = 1 To 7

                intNo(i) += 1

                Dim ParentA As DataRow
                Dim ParentB As DataRow
                Dim ParentC As DataRow
                Dim ParentD As DataRow
                Dim ParentE As DataRow
                Dim ParentF As DataRow
                Dim ParentG As DataRow

                Select Case i

                    Case 1

                        ParentA = RecDs.Tables("A").NewRow
                        ParentA("DATA") = DBNull.Value
                        ParentA("B_RL") = intNo(1)
                        ParentA("G_RL") = intNo(1)
                        RecDs.Tables("A").Rows.Add(ParentA)

                    Case 2

                        ParentB = RecDs.Tables("B").NewRow
                        ParentB("DATA") = DBNull.Value
                        ParentB("A_RL") = intNo(1)
                        ParentB("C_RL") = intNo(2)
                        ParentB("D_RL") = intNo(2)
                        ParentB("F_RL") = intNo(2)
                        RecDs.Tables("B").Rows.Add(ParentB)

                    Case 3

                        ParentC = RecDs.Tables("C").NewRow
                        ParentC("DATA") = DBNull.Value
                        ParentC("B_RL") = intNo(2)
                        RecDs.Tables("C").Rows.Add(ParentC)

                    Case 4

                        ParentD = RecDs.Tables("D").NewRow
                        ParentD("DATA") = DBNull.Value
                        ParentD("B_RL") = intNo(2)
                        ParentD("E_RL") = intNo(4)
                        RecDs.Tables("D").Rows.Add(ParentD)

                    Case 5

                        ParentE = RecDs.Tables("E").NewRow
                        ParentE("DATA") = DBNull.Value
                        ParentE("D_RL") = intNo(4)
                        RecDs.Tables("E").Rows.Add(ParentE)

                    Case 6

                        ParentF = RecDs.Tables("F").NewRow
                        ParentF("DATA") = DBNull.Value
                        ParentF("B_RL") = intNo(2)
                        RecDs.Tables("F").Rows.Add(ParentF)

                    Case 7

                        ParentG = RecDs.Tables("G").NewRow
                        ParentG("DATA") = DBNull.Value
                        ParentG("A_RL") = intNo(1)
                        RecDs.Tables("G").Rows.Add(ParentG)

                End Select

            Next

            For i As Integer = 0 To InsDs.Tables(0).Rows.Count - 1
                Dim InsRow As DataRow
                Dim ParentA As DataRow
                Dim ParentB As DataRow
                Dim ParentC As DataRow
                Dim ParentD As DataRow
                Dim ParentE As DataRow
                Dim ParentF As DataRow
                Dim ParentG As DataRow

                InsRow = InsDs.Tables(0).Rows(i)

                If Not IsDBNull(InsRow("A_DATA")) Then
                    '前回と違うものだけとる処理が必要
                    If Not strIdent(1) = InsRow("A_DATA") Then
                        intNo(1) += 1
                        strIdent(1) = InsRow("A_DATA")

                        ParentA = RecDs.Tables("A").NewRow
                        ParentA("DATA") = InsRow("A_DATA")
                        ParentA("B_RL") = intNo(1)
                        ParentA("G_RL") = intNo(1)
                        RecDs.Tables("A").Rows.Add(ParentA)

                        '残りクリア
                        strIdent(7) = String.Empty
                        strIdent(2) = String.Empty
                        strIdent(6) = String.Empty
                        strIdent(3) = String.Empty
                        strIdent(4) = String.Empty
                        strIdent(5) = String.Empty

                    End If
                End If

                If Not IsDBNull(InsRow("G_DATA")) Then
                    '前回と違うものだけとる処理が必要
                    If Not strIdent(7) = InsRow("G_DATA") Then
                        ' G is checked right after A so it links to the A that is current on this
                        ' line; a new G resets B and the levels below it.
                        intNo(7) += 1
                        strIdent(7) = InsRow("G_DATA")

                        ParentG = RecDs.Tables("G").NewRow
                        ParentG("DATA") = InsRow("G_DATA")
                        ParentG("A_RL") = intNo(1)
                        RecDs.Tables("G").Rows.Add(ParentG)

                        strIdent(2) = String.Empty
                        strIdent(6) = String.Empty
                        strIdent(3) = String.Empty
                        strIdent(4) = String.Empty
                        strIdent(5) = String.Empty

                    End If
                End If

                If Not IsDBNull(InsRow("B_DATA")) Then
                    '前回と違うものだけとる処理が必要
                    If Not strIdent(2) = InsRow("B_DATA") Then
                        intNo(2) += 1
                        strIdent(2) = InsRow("B_DATA")

                        ParentB = RecDs.Tables("B").NewRow
                        ParentB("DATA") = InsRow("B_DATA")
                        ' B links to the current A counter, which may still be the placeholder key
                        ' 1 if no A value has appeared yet.
                        ParentB("A_RL") = intNo(1)
                        ParentB("C_RL") = intNo(2)
                        ParentB("D_RL") = intNo(2)
                        ParentB("F_RL") = intNo(2)
                        RecDs.Tables("B").Rows.Add(ParentB)

                        '残りクリア
                        strIdent(6) = String.Empty
                        strIdent(3) = String.Empty
                        strIdent(4) = String.Empty
                        strIdent(5) = String.Empty

                    End If
                End If


                If Not IsDBNull(InsRow("F_DATA")) Then
                    '前回と違うものだけとる処理が必要
                    If Not strIdent(6) = InsRow("F_DATA") Then
                        intNo(6) += 1
                        strIdent(6) = InsRow("F_DATA")

                        ' F links to the current B; a new F resets C, D and E, so those repeat
                        ' under the next B line even if unchanged.
                        ParentF = RecDs.Tables("F").NewRow
                        ParentF("DATA") = InsRow("F_DATA")
                        ParentF("B_RL") = intNo(2)
                        RecDs.Tables("F").Rows.Add(ParentF)

                        '残りクリア
                        strIdent(3) = String.Empty
                        strIdent(4) = String.Empty
                        strIdent(5) = String.Empty

                    End If
                End If

                If Not IsDBNull(InsRow("C_DATA")) Then
                    '前回と違うものだけとる処理が必要
                    If Not strIdent(3) = InsRow("C_DATA") Then
                        intNo(3) += 1
                        strIdent(3) = InsRow("C_DATA")

                        ' C is evaluated after F, and a new C resets D and E.
                        ParentC = RecDs.Tables("C").NewRow
                        ParentC("DATA") = InsRow("C_DATA")
                        ParentC("B_RL") = intNo(2)
                        RecDs.Tables("C").Rows.Add(ParentC)

                        '残りクリア
                        strIdent(4) = String.Empty
                        strIdent(5) = String.Empty

                    End If
                End If

                If Not IsDBNull(InsRow("D_DATA")) Then
                    '前回と違うものだけとる処理が必要
                    If Not strIdent(4) = InsRow("D_DATA") Then
                        intNo(4) += 1
                        strIdent(4) = InsRow("D_DATA")

                        ParentD = RecDs.Tables("D").NewRow
                        ParentD("DATA") = InsRow("D_DATA")
                        ' D links to the current B and opens a new key for its E children.
                        ParentD("B_RL") = intNo(2)
                        ParentD("E_RL") = intNo(4)
                        RecDs.Tables("D").Rows.Add(ParentD)

                        '残りクリア
                        strIdent(5) = String.Empty

                    End If
                End If

                If Not IsDBNull(InsRow("E_DATA")) Then
                    '前回と違うものだけとる処理が必要
                    If Not strIdent(5) = InsRow("E_DATA") Then
                        intNo(5) += 1
                        strIdent(5) = InsRow("E_DATA")

                        ' E links to the D current on this line, which is the D added on this line
                        ' or the last one kept.
                        ParentE = RecDs.Tables("E").NewRow
                        ParentE("DATA") = InsRow("E_DATA")
                        ParentE("D_RL") = intNo(4)
                        RecDs.Tables("E").Rows.Add(ParentE)

                    End If
                End If

            Next

            ' InsDs is released, so setFixRexDs cannot run twice on one instance.
            InsDs = Nothing
            tmpRow = Nothing
            log.DEBUG("[FIX_2_RECDS]:終了")

            Return True

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace)

            Throw ex

        End Try
    End Function


    ''' <summary>
    ''' Builds one InsDs row from one parsed CSV line. For each record number 1 to 7 found in
    ''' RecordInfoHash it starts from a blank string of the record's length, inserts the identifier,
    ''' overlays the fields through strMapFix, and stores the result in the matching column. Record
    ''' numbers with no entry leave their column DBNull, the default of a new row.
    ''' </summary>
    Private Function convCsv2Fix(ByRef csvSplitAry() As String) As Boolean
        Try

            Dim rowInsDs As DataRow
            Dim rowRecInf As DataRow
            Dim strFixTmp As String
            Dim intFixLength As Integer
            Dim iRecNo As Integer
            Dim strIdent As String

            rowInsDs = InsDs.Tables(0).NewRow

            For i As Integer = 1 To 7

                ' RecordInfoHash keys are two-digit strings, so the loop index is formatted the
                ' same way.
                If RecordInfoHash.Contains(Format(i, "00")) Then

                    rowRecInf = CType(RecordInfoHash(Format(i, "00")), DataRow)

                    If Not IsNothing(rowRecInf) Then

                        intFixLength = oxml.getRecordInfoLength(rowRecInf)
                        strIdent = oxml.getRecordInfoIdent(rowRecInf)
                        strFixTmp = String.Empty
                        '足りない分をスペースでパディング
                        strFixTmp = cmf.RPadB(strFixTmp, intFixLength)

                        If oxml.getRecordInfoUserUsed(rowRecInf) >= 1 Then

                            log.DEBUG("[CSV_2_FIX]:RecNo=" & i & "は使用する")

                            '識別子挿入
                            strFixTmp = cmf.ByteInsert(strFixTmp, strIdent, oxml.getFixBasicIdentStartByte - 1)

                            ' strMapFix may empty strFixTmp when every mapped CSV value is empty,
                            ' and the empty string is then stored in the column.
                            If Not strMapFix(csvSplitAry, strFixTmp, i) Then

                                Return False

                            End If

                            Select Case i

                                Case 1
                                    rowInsDs("A_DATA") = strFixTmp

                                Case 2
                                    rowInsDs("B_DATA") = strFixTmp

                                Case 3
                                    rowInsDs("C_DATA") = strFixTmp

                                Case 4
                                    rowInsDs("D_DATA") = strFixTmp

                                Case 5
                                    rowInsDs("E_DATA") = strFixTmp

                                Case 6
                                    rowInsDs("F_DATA") = strFixTmp

                                Case 7
                                    rowInsDs("G_DATA") = strFixTmp

                            End Select

                        Else


                            log.DEBUG("[CSV_2_FIX]:RecNo=" & i & "は使用しない")

                            Select Case i

                                Case 1
                                    rowInsDs("A_DATA") = DBNull.Value

                                Case 2
                                    rowInsDs("B_DATA") = DBNull.Value

                                Case 3
                                    rowInsDs("C_DATA") = DBNull.Value

                                Case 4
                                    rowInsDs("D_DATA") = DBNull.Value

                                Case 5
                                    rowInsDs("E_DATA") = DBNull.Value

                                Case 6
                                    rowInsDs("F_DATA") = DBNull.Value

                                Case 7
                                    rowInsDs("G_DATA") = DBNull.Value

                            End Select

                        End If

                    End If

                End If

            Next

            ' The row is added only after every record is built, so a failed line adds nothing to
            ' InsDs.
            InsDs.Tables(0).Rows.Add(rowInsDs)

            Return True

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace)

            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Overlays each field definition of one record onto strBuf at its start byte. Here the
    ''' layout's CSV number counts from 1 and is lowered by one to index the parsed line, whereas
    ''' strMapCsvAry uses it directly. A field whose CSV number is past the end of the line is
    ''' skipped and its bytes stay as spaces.
    ''' </summary>
    Private Function strMapFix(ByRef csvSplitAry() As String, ByRef strBuf As String, ByVal RecNo As Integer) As Boolean
        Try

            Dim csvData As String
            Dim DetailRowAry() As DataRow
            Dim ColLength As Integer
            Dim ColFewLen As Integer
            Dim ColStart As Integer
            ' Becomes False once any mapped CSV value is non-empty; the test runs before trimming,
            ' so a value of only spaces still counts as present.
            Dim flgEmpty As Boolean = True

            If Not RecordDetailHash.Contains(RecNo) Then

                Return True

            End If

            DetailRowAry = CType(RecordDetailHash(RecNo), DataRow())

            For i As Integer = 0 To DetailRowAry.Length - 1

                If csvSplitAry.Length > oxml.getRecordDetailCsvNo(DetailRowAry(i)) - 1 Then

                    csvData = csvSplitAry(oxml.getRecordDetailCsvNo(DetailRowAry(i)) - 1)
                    ColLength = oxml.getRecordDetailColumnLength(DetailRowAry(i))
                    ColFewLen = oxml.getRecordDetailFewLength(DetailRowAry(i))
                    ColStart = oxml.getRecordDetailColumnStart(DetailRowAry(i))

                    If Not csvData.Equals(String.Empty) Then
                        flgEmpty = False
                    End If

                    ' Same trim rule as strMapCsvAry: for the one compared chain code, text keeps
                    ' its spaces.
                    If Not strChainCode.Equals("4902220000999") Then
                        csvData = csvData.Trim
                    End If

                    Select Case oxml.getRecordDetailColumnAttribute(DetailRowAry(i))

                        Case 0

                            '文字列の場合
                            '右側から足りない分をスペースでパディング
                            csvData = cmf.RPadB(csvData, ColLength)
                            '越えている分は切捨て
                            csvData = cmf.LeftB(csvData, ColLength)

                        Case 1

                            '数字の場合
                            If strChainCode.Equals("4902220000999") Then
                                csvData = csvData.Trim
                            End If

                            If IsNumeric(csvData) Then

                                'すべて0パディング(小数部４は固定)
                                csvData = Format(CType(csvData, Decimal), "00000000000000.0000")
                                '小数部を出力桁数に合わせ
                                csvData = cmf.MidB(csvData, 1, csvData.Length - (4 - ColFewLen))
                                csvData = csvData.Replace(".", "")

                            Else
                                ' A non-numeric or empty numeric value becomes 20 zeros, and
                                ' RightB below keeps ColLength of them.
                                csvData = "00000000000000000000"
                            End If

                            '右に足りない分は0パディング
                            csvData = cmf.RightB(csvData, ColLength)

                        ' Other attributes are inserted as they are, with no padding or
                        ' truncation.
                        Case Else


                            'do nothing!

                    End Select

                    strBuf = cmf.ByteInsert(strBuf, csvData, ColStart - 1)

                End If

            Next

            ' A record with no data in any of its fields becomes an empty string instead of a
            ' record holding only its identifier.
            If flgEmpty Then
                strBuf = String.Empty
            End If

            Return True

        Catch ex As Exception

            MsgBox(ex.Message & vbCrLf & ex.StackTrace)

            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Loads the input layout, resets the sub-record list, sets the output path, fills the three
    ''' lookup tables from every used record definition, and creates fresh datasets through makeDs.
    ''' It returns False only when no layout exists; inconsistent definitions throw and the Catch
    ''' rethrows them to Fix2Csv. Two used records sharing an identifier or a record number make
    ''' Hashtable.Add throw ArgumentException.
    ''' </summary>
    Public Function initFix2CSVProc() As Boolean
        Dim rowRecordInfo() As DataRow
        Dim rowRecordDetail() As DataRow
        Dim rowRecd As DataRow

        Try
            log.DEBUG("[FIX_CONV]:初期化開始")

            ixml = New clsInputXml(strCsvDefFile)

            If Not ixml.initInputXml() Then

                ERR_MSG = "入力固定長レイアウト設定がありません"
                Return False

            End If

            ' Upper bound 8 covers record numbers up to 8; a larger used record number throws when
            ' its flag is set.
            ReDim Me.RecUsedFlg(8)
            FixDatailCount = 0
            FixDatailDataAry = Nothing

            ' The CSV is written next to the input, with "_tmp.CSV" appended to the full input
            ' path.
            strOutputFile = strDataFile & "_tmp.CSV"

            cmf = New clsCommonFunc

            '利用レコードのリストを作る
            UseIdentHash = New Hashtable

            RecordInfoHash = New Hashtable

            RecordDetailHash = New Hashtable

            ' These four settings must be read before Fix2Csv splits the file, which uses them for
            ' every cut.
            fixCRLF = ixml.getFixBasicCrlf
            fixLength = ixml.getFixBasicRecordLength
            fixIdentStart = ixml.getFixBasicIdentStartByte
            fixIdentLength = ixml.getFixBasicIdentByte

            log.DEBUG("[FIX_CONV]:CRLF-" & fixCRLF)
            log.DEBUG("[FIX_CONV]:基本レコード長-" & fixLength)
            log.DEBUG("[FIX_CONV]:識別子開始バイト数-" & fixIdentStart)
            log.DEBUG("[FIX_CONV]:識別子バイト数-" & fixIdentLength)

            If Not ixml.getRecordInfoDrAry(rowRecordInfo) Then
                Throw New Exception("ユーザ入力定義（固定長）に不備があります。レコード情報がありません")
            End If

            For i As Integer = 0 To rowRecordInfo.Length - 1
                ' Only records with a user-used value above zero enter the lookup tables, which in
                ' turn limits the identifiers Fix2Csv accepts.
                If ixml.getRecordInfoUserUsed(rowRecordInfo(i)) > 0 Then

                    '利用する識別子とレコード番号の連想配列を格納
                    UseIdentHash.Add(ixml.getRecordInfoIdent(rowRecordInfo(i)), ixml.getRecordInfoNo(rowRecordInfo(i)))

                    'レコード情報を格納
                    If Not ixml.getRecordInfoDr(rowRecd, ixml.getRecordInfoNo(rowRecordInfo(i)).ToString) Then
                        Throw New Exception("ユーザ入力定義（固定長）に不備があります。レコード情報取得失敗")
                    End If
                    ' The record number is formatted to two digits here, matching the lookups in
                    ' Fix2Csv and convCsv2Fix.
                    RecordInfoHash.Add(Format(ixml.getRecordInfoNo(rowRecordInfo(i)), "00"), rowRecd)

                    'レコード明細を格納
                    If Not ixml.getRecordDetailDrAry(rowRecordDetail, ixml.getRecordInfoNo(rowRecordInfo(i)).ToString) Then
                        Throw New Exception("ユーザ入力定義（固定長）に不備があります。レコード明細定義情報取得失敗")
                    End If

                    RecordDetailHash.Add(ixml.getRecordInfoNo(rowRecordInfo(i)), rowRecordDetail)


                    log.DEBUG("[FIX_CONV]:処理する識別子-" & ixml.getRecordInfoIdent(rowRecordInfo(i)))
                    RecUsedFlg(ixml.getRecordInfoNo(rowRecordInfo(i))) = True
                    If RecEnd < ixml.getRecordInfoNo(rowRecordInfo(i)) Then RecEnd = ixml.getRecordInfoNo(rowRecordInfo(i))
                End If

            Next

            ' makeDs runs last and replaces any earlier RecDs and InsDs.
            makeDs()

            log.DEBUG("[FIX_CONV]:レコード最終情報はレコード番号-" & RecEnd)
            log.DEBUG("[FIX_CONV]:初期化完了")

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function


    ''' <summary>
    ''' Mirrors initFix2CSVProc with the output layout reader. It does not reset the sub-record
    ''' list, it takes the output path from its argument, and it catches every exception, returning
    ''' False with ERR_MSG set instead of rethrowing.
    ''' </summary>
    Public Function initCSV2FixProc(ByVal strOutFile As String) As Boolean

        Dim rowRecordInfo() As DataRow
        Dim rowRecordDetail() As DataRow
        Dim rowRecd As DataRow

        Try
            log.DEBUG("[FIX_CONV]:初期化開始")

            oxml = New clsOutputXml(strCsvDefFile)

            If Not oxml.initOutputXml() Then
                ERR_MSG = "出力固定長レイアウト設定がありません"
                Return False

            End If

            ' Same bound as in initFix2CSVProc: used record numbers above 8 throw here.
            ReDim Me.RecUsedFlg(8)

            strOutputFile = strOutFile

            cmf = New clsCommonFunc

            '利用レコードのリストを作る
            UseIdentHash = New Hashtable

            RecordInfoHash = New Hashtable

            RecordDetailHash = New Hashtable

            ' The terminator mode and record length read here decide how WriteFile cuts and ends
            ' each record.
            fixCRLF = oxml.getFixBasicCrlf
            fixLength = oxml.getFixBasicRecordLength
            fixIdentStart = oxml.getFixBasicIdentStartByte
            fixIdentLength = oxml.getFixBasicIdentByte

            log.DEBUG("[FIX_CONV]:CRLF-" & fixCRLF)
            log.DEBUG("[FIX_CONV]:基本レコード長-" & fixLength)
            log.DEBUG("[FIX_CONV]:識別子開始バイト数-" & fixIdentStart)
            log.DEBUG("[FIX_CONV]:識別子バイト数-" & fixIdentLength)

            If Not oxml.getRecordInfoDrAry(rowRecordInfo) Then
                Throw New Exception("ユーザ入力定義（固定長）に不備があります。レコード情報がありません")
            End If

            For i As Integer = 0 To rowRecordInfo.Length - 1
                ' Only used records get lookup entries, so convCsv2Fix builds columns for those
                ' record numbers alone.
                If oxml.getRecordInfoUserUsed(rowRecordInfo(i)) > 0 Then

                    'レコード情報を格納
                    UseIdentHash.Add(oxml.getRecordInfoIdent(rowRecordInfo(i)), oxml.getRecordInfoNo(rowRecordInfo(i)))

                    If Not oxml.getRecordInfoDr(rowRecd, oxml.getRecordInfoNo(rowRecordInfo(i)).ToString) Then
                        Throw New Exception("ユーザ入力定義（固定長）に不備があります。レコード情報取得失敗")
                    End If
                    RecordInfoHash.Add(Format(oxml.getRecordInfoNo(rowRecordInfo(i)), "00"), rowRecd)

                    If Not oxml.getRecordDetailDrAry(rowRecordDetail, oxml.getRecordInfoNo(rowRecordInfo(i)).ToString) Then
                        Throw New Exception("ユーザ入力定義（固定長）に不備があります。レコード詳細情報がありません")
                    End If

                    RecordDetailHash.Add(oxml.getRecordInfoNo(rowRecordInfo(i)), rowRecordDetail)

                    log.DEBUG("[FIX_CONV]:処理する識別子-" & oxml.getRecordInfoIdent(rowRecordInfo(i)))
                    RecUsedFlg(oxml.getRecordInfoNo(rowRecordInfo(i))) = True
                    If RecEnd < oxml.getRecordInfoNo(rowRecordInfo(i)) Then RecEnd = oxml.getRecordInfoNo(rowRecordInfo(i))
                End If

            Next
            makeDs()
            log.DEBUG("[FIX_CONV]:レコード最終情報はレコード番号-" & RecEnd)
            log.DEBUG("[FIX_CONV]:初期化完了")

            Return True

        Catch ex As Exception
            ERR_MSG = ex.Message + ":" + ex.StackTrace
            Return False
        End Try

    End Function

    '----------------------------------------------------------------
    '関数名   :checkData
    '機能     :データチェック
    'パラメータ:RecordInfoNo  特殊チェックするレコードのレコード番号
    '          strData       チェックするデータ
    '戻り値   :Boolean       結果
    '作成日   :2007.05.30
    '----------------------------------------------------------------
    Private Function checkData(ByVal RecordInfoNo As Integer, ByVal strData As String) As Boolean

        Try

            Select Case RecordInfoNo
                Case 1

                Case 2

                Case 3

                Case 4

                Case 5

                Case 6

                Case 7

            End Select

            Return True

        Catch ex As Exception

            Throw ex

        End Try

    End Function

    ''' <summary>
    ''' Builds RecDs with seven untyped tables (every column is String, so numeric keys are stored
    ''' as text) and six relations joining a parent's *_RL column to the child's column named after
    ''' the parent. Adding a relation to a DataSet also creates a unique constraint on the parent
    ''' column and a foreign-key constraint on the child column, so parent keys must not repeat and
    ''' a child must reference an existing parent key; the placeholder rows and counters in setRecDs
    ''' and setFixRexDs keep both rules.
    ''' </summary>
    Private Sub makeDs()

        Dim tbl_A_FILEHD As DataTable
        Dim tbl_B_LIST As DataTable
        Dim tbl_C_LISTOPT As DataTable
        Dim tbl_D_DETAIL As DataTable
        Dim tbl_E_DETAILOPT As DataTable
        Dim tbl_F_LISTFTR As DataTable
        Dim tbl_G_FILEFTR As DataTable

        Dim rws_DataRelation As DataRelation
        Dim tbl As DataTable

        Try

            tbl_A_FILEHD = New DataTable
            tbl_B_LIST = New DataTable
            tbl_C_LISTOPT = New DataTable
            tbl_D_DETAIL = New DataTable
            tbl_E_DETAILOPT = New DataTable
            tbl_F_LISTFTR = New DataTable
            tbl_G_FILEFTR = New DataTable

            RecDs = New DataSet("DATA_DATASET")

            tbl_A_FILEHD.TableName = "A"
            tbl_A_FILEHD.Columns.Add("DATA")
            tbl_A_FILEHD.Columns.Add("B_RL")
            tbl_A_FILEHD.Columns.Add("G_RL")

            RecDs.Tables.Add(tbl_A_FILEHD)

            tbl_B_LIST.TableName = "B"
            tbl_B_LIST.Columns.Add("DATA")
            tbl_B_LIST.Columns.Add("A_RL")
            tbl_B_LIST.Columns.Add("C_RL")
            tbl_B_LIST.Columns.Add("D_RL")
            tbl_B_LIST.Columns.Add("F_RL")


            RecDs.Tables.Add(tbl_B_LIST)

            tbl_C_LISTOPT.TableName = "C"
            tbl_C_LISTOPT.Columns.Add("DATA")
            tbl_C_LISTOPT.Columns.Add("B_RL")

            RecDs.Tables.Add(tbl_C_LISTOPT)

            tbl_D_DETAIL.TableName = "D"
            tbl_D_DETAIL.Columns.Add("DATA")
            tbl_D_DETAIL.Columns.Add("B_RL")
            tbl_D_DETAIL.Columns.Add("E_RL")

            RecDs.Tables.Add(tbl_D_DETAIL)

            tbl_E_DETAILOPT.TableName = "E"
            tbl_E_DETAILOPT.Columns.Add("DATA")
            tbl_E_DETAILOPT.Columns.Add("D_RL")

            RecDs.Tables.Add(tbl_E_DETAILOPT)

            tbl_F_LISTFTR.TableName = "F"
            tbl_F_LISTFTR.Columns.Add("DATA")
            tbl_F_LISTFTR.Columns.Add("B_RL")

            RecDs.Tables.Add(tbl_F_LISTFTR)

            tbl_G_FILEFTR.TableName = "G"
            tbl_G_FILEFTR.Columns.Add("DATA")
            tbl_G_FILEFTR.Columns.Add("A_RL")

            RecDs.Tables.Add(tbl_G_FILEFTR)

            ' A.B_RL is the parent key and B.A_RL the reference, so each B row's A_RL must equal
            ' the B_RL of a row already in A.
            rws_DataRelation = New DataRelation("A_B", RecDs.Tables("A").Columns("B_RL"), RecDs.Tables("B").Columns("A_RL"))
            RecDs.Relations.Add(rws_DataRelation)

            rws_DataRelation = New DataRelation("A_G", RecDs.Tables("A").Columns("G_RL"), RecDs.Tables("G").Columns("A_RL"))
            RecDs.Relations.Add(rws_DataRelation)

            rws_DataRelation = New DataRelation("B_C", RecDs.Tables("B").Columns("C_RL"), RecDs.Tables("C").Columns("B_RL"))
            RecDs.Relations.Add(rws_DataRelation)

            ' B's D_RL, C_RL and F_RL all hold the same key value, each joined to the matching
            ' B_RL column in the child table.
            rws_DataRelation = New DataRelation("B_D", RecDs.Tables("B").Columns("D_RL"), RecDs.Tables("D").Columns("B_RL"))
            RecDs.Relations.Add(rws_DataRelation)

            rws_DataRelation = New DataRelation("B_F", RecDs.Tables("B").Columns("F_RL"), RecDs.Tables("F").Columns("B_RL"))
            RecDs.Relations.Add(rws_DataRelation)

            rws_DataRelation = New DataRelation("D_E", RecDs.Tables("D").Columns("E_RL"), RecDs.Tables("E").Columns("D_RL"))
            RecDs.Relations.Add(rws_DataRelation)

            ' InsDs holds one table with one column per record number; a new row starts with every
            ' column DBNull.
            InsDs = New DataSet("INSERT_DATA")

            Dim tmpTbl As New DataTable
            tmpTbl.TableName = "INSERT_TB"
            tmpTbl.Columns.Add("A_DATA")
            tmpTbl.Columns.Add("B_DATA")
            tmpTbl.Columns.Add("C_DATA")
            tmpTbl.Columns.Add("D_DATA")
            tmpTbl.Columns.Add("E_DATA")
            tmpTbl.Columns.Add("F_DATA")
            tmpTbl.Columns.Add("G_DATA")

            InsDs.Tables.Add(tmpTbl)

        Catch ex As Exception

            Throw ex

        End Try
    End Sub

End Class
