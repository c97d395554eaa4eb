' Converts between a fixed-length record file and a CSV file, driven by a layout definition read
' through clsInputXml or clsOutputXml. Fix2Csv splits the input into identifier-tagged
' sub-records, links them into the seven-table hierarchy RecDs (A to G, record numbers 1 to 7),
' flattens that into InsDs with one row per detail, and writes each row as a CSV line. Csv2Fix
' turns each CSV line into an InsDs row, folds repeated values back into RecDs and writes the
' records out. Each direction must first run its init method, which loads the layout, fills the
' hashtables and rebuilds both DataSets. Failures return False with the reason in ERR_MSG.
Imports System
Imports System.IO
Imports IT2logger.clsLogger
Imports System.Text
Imports System.Data


''' <summary>
''' Every step reads and writes the same fields, so a direction's init method must run before its
''' helpers, and each run replaces the state left by the previous one.
''' </summary>
Public Class clsFixConv
    ''' <summary>
    ''' Set on each failure path before False is returned; nothing clears it on success, so a value
    ''' from an earlier failed call can remain.
    ''' </summary>
    Private strErrMsg As String
    ''' <summary>
    ''' Input path for both directions: the fixed-length file for Fix2Csv, the intermediate CSV for
    ''' Csv2Fix; Fix2Csv also derives its output name from it.
    ''' </summary>
    Private strDataFile As String
    ''' <summary>
    ''' Layout definition path handed to clsInputXml or clsOutputXml by the init methods.
    ''' </summary>
    Private strCsvDefFile As String
    Private strFixUserFile As String
    Private log As IT2logger.clsLogger
    ' Error MessageString
    Public Property ERR_MSG() As String
        Get
            Return strErrMsg
        End Get
        Set(ByVal value As String)
            strErrMsg = value
        End Set
    End Property
    ' FixToCsv用変数
    Private ixml As clsInputXml
    ''' <summary>
    ''' Layout reader for Csv2Fix, set only by initCSV2FixProc; ixml is set only by initFix2CSVProc
    ''' and serves Fix2Csv.
    ''' </summary>
    Private oxml As clsOutputXml
    ''' <summary>
    ''' Byte-oriented string helpers used for every offset and length, so positions count Shift_JIS
    ''' bytes rather than characters; MidB positions start at 1, as the +1 offsets in Fix2Csv show.
    ''' </summary>
    Private cmf As clsCommonFunc
    ''' <summary>
    ''' One CSV output line under construction in Fix2Csv, sized from the layout's CSV item count,
    ''' indexed directly by each field's CSV number and cleared before each InsDs row.
    ''' </summary>
    Private csvSplit As String()
    ' 改行コード記号
    Private fixCRLF As String
    ' 基本レコード長
    Private fixLength As Integer
    ' 識別子開始バイト数
    Private fixIdentStart As Integer
    ' 識別子バイト数
    Private fixIdentLength As Integer
    ' File I/O
    Private sReader As System.IO.StreamReader
    ''' <summary>
    ''' Shared by outputCSV, outputFix and WriteFile; each output method opens it and closes it
    ''' again in its Finally block.
    ''' </summary>
    Private sWriter As System.IO.StreamWriter
    ' 基本レコードdataary
    Private FixDataAry As String()
    ' identごとの情報ary
    Private FixDatailDataAry As String()
    ' 基本レコードごとの件数
    Private FixDatailCount As Integer
    ' 読み込み対象識別子Hash
    Private UseIdentHash As Hashtable
    ''' <summary>
    ''' Together with UseIdentHash (identifier to record number), filled by the init methods with
    ''' used records only; this table holds each record's definition row keyed by the number
    ''' formatted with two digits, such as "03", so lookups must format it the same way.
    ''' </summary>
    Private RecordInfoHash As Hashtable
    ''' <summary>
    ''' Field definition rows per used record, keyed by the record number itself rather than the
    ''' two-digit string; strMapCsvAry and strMapFix return True without mapping when a number is
    ''' absent.
    ''' </summary>
    Private RecordDetailHash As Hashtable
    Private FileUnitFlg As Boolean = False
    Private ListUnitFlg As Boolean = False
    Private DetailUnitFlg As Boolean = False
    ''' <summary>
    ''' Hierarchical form: tables A to G joined by the relations built in makeDs; outputFix sets it
    ''' to Nothing when done.
    ''' </summary>
    Public RecDs As DataSet
    ''' <summary>
    ''' Flat form with one column per level, A_DATA to G_DATA; setFixRexDs sets it to Nothing after
    ''' folding its rows into RecDs.
    ''' </summary>
    Public InsDs As DataSet
    ''' <summary>
    ''' Indexed by record number, 0 to 8; the init methods set True for each used record.
    ''' </summary>
    Private RecUsedFlg As Boolean()
    ' レコード種別
    Private RecEnd As Integer = 4
    ''' <summary>
    ''' Record numbers 1 to 7 correspond in order to tables A to G; setRecDs uses them to route each
    ''' sub-record and to bound its seeding loop.
    ''' </summary>
    Private Const REC_FILE_HD As Integer = 1
    Private Const REC_LIST As Integer = 2
    Private Const REC_LIST_OP As Integer = 3
    Private Const REC_DETAIL As Integer = 4
    Private Const REC_DETAIL_OP As Integer = 5
    Private Const REC_LIST_FT As Integer = 6
    Private Const REC_FILE_FT As Integer = 7
    ''' <summary>
    ''' Passed to CSV splitting and compared with one fixed code in strMapCsvAry and strMapFix,
    ''' where a match changes how field values are trimmed.
    ''' </summary>
    Dim strChainCode As String
    Dim strXmlDir As String
    ''' <summary>
    ''' Number of basic records Fix2Csv split the input into; when the file ends with a separator,
    ''' the count includes the empty piece after it.
    ''' </summary>
    Public FixInputLength As Integer
    ''' <summary>
    ''' Fix2Csv sets it to the input path plus "_tmp.CSV", Csv2Fix to the path passed in; callers
    ''' read it after Fix2Csv to find the CSV.
    ''' </summary>
    Public strOutputFile As String
    Private RecCounter As Integer = 0
    ' clsFixConv.New()
    ''' <summary>
    ''' Fix Convert ModuleInstance 生成
    ''' </summary>
    ''' <param name="paraDataFile">Input Data File</param>
    ''' <param name="paraCSVDEFFile">Input CSV Definition</param>
    Public Sub New(ByVal paraDataFile As String, ByVal paraCSVDEFFile As String, _
                     ByVal paraChainCode As String, ByVal paraXmlDir As String)
        ' Only paths and settings are stored here; the layout is not read until Fix2Csv or Csv2Fix
        ' calls its init method.
        strDataFile = paraDataFile
        strCsvDefFile = paraCSVDEFFile
        log = New IT2logger.clsLogger
        strChainCode = paraChainCode
        strXmlDir = paraXmlDir
    End Sub
    ''' <summary>
    ''' FixDefの設定で取込ファイルの内容を分解する
    ''' </summary>
    ''' <returns>True or False</returns>
    ''' <remarks>取込ファイルの内容が指定形式と違うと基本レコード長不一致で異常終了が起こる</remarks>
    Public Function Fix2Csv() As Boolean
        ' 現在処理している基本レコードの開始桁数
        Dim StartByte As Integer
        ' DATAの一時保管
        Dim strTMP As String
        ' recordinfotmp
        Dim strRecordInfo As String
        ' 残りレコード
        Dim strRemain As String
        ' ident一時保存
        Dim identTmp As String
        ' rescordinfodr
        Dim rowRecordInfo As System.Data.DataRow
        Try
            log.DEBUG("[FIX_2_CSV]:変換開始")
            ' Loads the layout and rebuilds the hashtables and DataSets; an exception thrown
            ' inside it is caught below and reported through ERR_MSG.
            If Not initFix2CSVProc() Then
                Return False
            End If

            log.DEBUG("[FIX_2_CSV]:入力ファイル-" + strDataFile)
            ' ReDim gives getCsvInfoLength + 1 elements, so a CSV number equal to getCsvInfoLength
            ' is still a valid index.
            ReDim csvSplit(ixml.getCsvInfoLength)
            log.DEBUG("[FIX_2_CSV]" & csvSplit.Length & "個のCSV項目で処理開始！！")
            sReader = New StreamReader(strDataFile, System.Text.Encoding.GetEncoding("Shift_JIS"))

            ' The whole file is read at once as Shift_JIS, so the byte lengths checked below are
            ' those of the file's records.
            Dim tmp As String = sReader.ReadToEnd()
            sReader.Close()
            If tmp.Length = 0 Then
                ERR_MSG = "入力されたファイルは0バイトファイルです"
                log.DEBUG("[FIX_2_CSV]:入力ファイルが0バイト：処理終了")
                Return False
            End If
            ' With a separator, line ends are normalised to CR so one split serves all three
            ' styles, and every record must be fixLength bytes plus one separator. Example:
            ' fixLength 128 with three CRLF records is 390 bytes raw, 387 after replacement, and
            ' 387 Mod 129 = 0. A file whose last record lacks its separator is one byte short and
            ' fails this check.
            Select Case fixCRLF.ToUpper
                Case "CRLF", "CR", "LF"
                    If fixCRLF.ToUpper = "CRLF" Then
                        tmp = tmp.Replace(vbCrLf, vbCr)
                    ElseIf fixCRLF.ToUpper = "LF" Then
                        tmp = tmp.Replace(vbLf, vbCr)
                    End If
                    If cmf.LenB(tmp) Mod (fixLength + 1) > 0 Then
                        ERR_MSG = "入力されたファイルのバイト数は基本レコード長と一致しません"
                        log.DEBUG("[FIX_2_CSV]:入力されたファイルのバイト数は基本レコード長と一致しません：処理終了")
                        Return False
                    Else
                        ' Because the last record ends with CR, Split yields a final empty
                        ' element; the blank-remainder test in the loop below skips it.
                        FixDataAry = tmp.Split(vbCr)
                    End If
                ' Without separators the file is a plain run of fixLength-byte records and must
                ' divide evenly. Example: fixLength 256 and 768 bytes give three records taken
                ' from bytes 1, 257 and 513.
                Case Else
                    If cmf.LenB(tmp) Mod (fixLength) > 0 Then
                        ERR_MSG = "入力されたファイルのバイト数は基本レコード長と一致しません"
                        log.DEBUG("[FIX_2_CSV]:入力されたファイルのバイト数は基本レコード長と一致しません：処理終了")
                        Return False

                    End If
                    Dim rLength As Integer = 0
                    While rLength * fixLength < cmf.LenB(tmp)
                        ReDim Preserve FixDataAry(rLength)
                        FixDataAry(rLength) = cmf.MidB(tmp, (rLength * fixLength) + 1, fixLength)
                        rLength += 1
                    End While
            End Select
            tmp = Nothing

            FixInputLength = FixDataAry.Length
            log.DEBUG("[FIX_2_CSV]:基本レコード分割終了：処理レコード数-" & FixInputLength)
            If FixInputLength = 0 Then
                ERR_MSG = "入力されたファイルは０レコードファイルです"
                Return False
            End If
            ' A basic record may pack several sub-records back to back; each is identified by the
            ' bytes at fixIdentStart relative to its own start and is as long as its record
            ' definition says.
            For sCounterI As Integer = 0 To FixDataAry.Length - 1
                StartByte = 1
                strTMP = FixDataAry(sCounterI)
                strRemain = strTMP
                log.DEBUG("[FIX_2_CSV]:レコード分割：基本レコード-" + strTMP)

                ' Example: fixLength 256 holding two 128-byte sub-records reads the first from
                ' byte 1, advances StartByte to 129, reads the second, then stops at 257. A blank
                ' remainder such as trailing padding ends the record early.
                While StartByte < fixLength
                    If strRemain.Trim = String.Empty Then
                        Exit While
                    End If
                    ' fixIdentStart counts from 1 within a sub-record, hence StartByte - 1 +
                    ' fixIdentStart.
                    identTmp = cmf.MidB(strTMP, StartByte - 1 + fixIdentStart, fixIdentLength)
                    ' チェックの処理
                    If Not UseIdentHash.Contains(identTmp) Then
                        ERR_MSG = "入力されたファイルの識別子が正しくありません。定義に設定されていない識別子のレコードがあります。入力した識別子[" + identTmp + "]"
                        Return False
                    End If
                    log.DEBUG("[FIX_2_CSV]:レコード分割：開始バイト数-" & StartByte)
                    ' UseIdentHash gives the record number, and RecordInfoHash is keyed by that
                    ' number formatted with two digits.
                    rowRecordInfo = RecordInfoHash.Item(Format(UseIdentHash.Item(identTmp), "00"))
                    strRecordInfo = cmf.MidB(strTMP, StartByte, ixml.getRecordInfoLength(rowRecordInfo))
                    StartByte += ixml.getRecordInfoLength(rowRecordInfo)

                    log.DEBUG("[FIX_2_CSV]:レコード分割：取得バイト数-" & ixml.getRecordInfoLength(rowRecordInfo))
                    log.DEBUG("[FIX_2_CSV]:レコード分割：取得情報-" + strRecordInfo)
                    log.DEBUG("[FIX_2_CSV]:レコード分割：現在の読み込みバイト数-" & StartByte)

                    strRemain = cmf.MidB(strTMP, StartByte, 0)
                    log.DEBUG("[FIX_2_CSV]:レコード分割：残りレコード-" + strRemain)
                    ' FixDatailDataAry collects every sub-record of the file in file order;
                    ' setRecDs relies on that order to attach each one to the most recent parent.
                    FixDatailCount += 1
                    ReDim Preserve FixDatailDataAry(FixDatailCount - 1)
                    FixDatailDataAry(FixDatailCount - 1) = strRecordInfo

                End While

            Next
            log.DEBUG("[FIX_2_CSV]:分割レコード数-" & FixDatailDataAry.Length)
            log.DEBUG("[FIX_2_CSV]:レコード分割終了")
            ' RecDs Create
            setRecDs()
            setInsDs()

            If Not outputCSV() Then
                Return False
            End If
            log.DEBUG("[FIX_2_CSV]:変換終了")
            Return True
        Catch ex As Exception
            ERR_MSG = ex.Message + ":" + ex.StackTrace
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Converts the intermediate CSV at strDataFile into a fixed-length file at strOutFile: each
    ''' line is split and stored as one InsDs row by convCsv2Fix, setFixRexDs folds those rows into
    ''' the RecDs hierarchy, and outputFix writes it. Returns False with ERR_MSG on a missing or
    ''' empty file, a line that cannot be split, or a helper failure.
    ''' </summary>
    Public Function Csv2Fix(ByVal strOutFile As String) As Boolean
        Dim sReader As StreamReader = Nothing
        Try
            Dim strInArr As String()
            Dim ReaderCount As Integer = 0
            Dim InputLine As String = ""
            ' This local instance is used only for splitting lines; the mapping helpers use the
            ' field cmf created by initCSV2FixProc.
            Dim cmf As New clsCommonFunc
            Dim SameFlg As Boolean = False

            ' 共用関数が作成されたクラスを初期化
            ' CSV,FIXファイルのRead/Write処理用クラスインスタンス生成
            If Not initCSV2FixProc(strOutFile) Then
                Return False
            End If
            If System.IO.File.Exists(strDataFile) = False Then
                ERR_MSG = "中間ファイル(CSV)ファイルが存在しません"
                Return False
            End If
            Dim TmpFileInfo As New System.IO.FileInfo(strDataFile)
            If TmpFileInfo.Length = 0 Then
                ERR_MSG = "入力されたファイルは0バイトファイルです"
                Return False
            End If
            log.DEBUG("[CSV_2_FIX]:" + strDataFile + "CSV読込開始します")
            sReader = New StreamReader(strDataFile, System.Text.Encoding.GetEncoding("Shift_JIS"))

            Do
                ' CSVFileから1行読込
                InputLine = ""
                ReDim strInArr(0)
                InputLine = sReader.ReadLine()
                ' EOFまでLoop
                If Trim(InputLine) = String.Empty Then
                    log.DEBUG("[CSV_2_FIX]:" + strDataFile + "読取が最終行まで達しました")
                    Exit Do
                End If
                ReaderCount = ReaderCount + 1
                SameFlg = False
                log.DEBUG("[CSV_2_FIX]:" & ReaderCount & "行の処理を行います")
                ' CSV分割
                log.DEBUG(InputLine)
                log.DEBUG("[CSV_2_FIX]:CSV分割開始")
                ' CSV2StrAry fills strInArr with the line's fields; strMapFix later reads them at
                ' CSV number minus one.
                If Not cmf.CSV2StrAry(InputLine, strInArr, strChainCode, strXmlDir) Then
                    ERR_MSG = "フォーマットエラー：" + ReaderCount.ToString + "行目の読み込みに失敗しました"
                    log.ERR("[CSV_2_FIX]:フォーマットエラー：" + ReaderCount.ToString + "行目の読み込みに失敗しました")
                    sReader.Close()
                    Return False
                End If
                log.DEBUG("[CSV_2_FIX]:CSV分割終了")
                log.DEBUG("[CSV_2_FIX]:InsDsへの格納開始")
                ' Adds exactly one InsDs row per CSV line; the hierarchy is built only after all
                ' lines are read.
                If Not convCsv2Fix(strInArr) Then
                    sReader.Close()
                    Return False
                End If
                log.DEBUG("[CSV_2_FIX]:InsDsへの格納終了")

            Loop
            ' Errors while closing are ignored, so a read that completed still goes on to output.
            Try
                sReader.Close()
            Catch ex As Exception

            End Try

            log.DEBUG("[CSV_2_FIX]:" + strDataFile + "CSV読込終了")
            log.DEBUG("[CSV_2_FIX]:階層型DBセット開始")
            If Not setFixRexDs() Then
                Return False
            End If
            log.DEBUG("[CSV_2_FIX]:階層型DBセット終了")
            log.DEBUG("[CSV_2_FIX]:ファイル書込み開始")
            If Not outputFix() Then
                Return False
            End If
            log.DEBUG("[CSV_2_FIX]:ファイル書込み終了")
            Return True
        Catch ex As Exception
            ERR_MSG = ex.Message + ":" + ex.StackTrace
            If sReader IsNot Nothing Then
                sReader.Close()
            End If
            Return False
        End Try
    End Function
    ''' <summary>
    ''' CSVへ変換処理
    ''' </summary>
    ''' <returns></returns>
    Private Function outputCSV() As Boolean
        Try
            RecCounter = 0
            ' Overwrites any existing file at strOutputFile.
            sWriter = New StreamWriter(strOutputFile, False, Encoding.GetEncoding("Shift_JIS"))
            Dim rowData As System.Data.DataRow
            Dim csvWData As String
            If IsNothing(InsDs.Tables(0)) Then
                ERR_MSG = "CSV変換用データテーブルが作成されていませんでした"
                Return False
            End If

            ' Each InsDs row is one detail record with its ancestors; every level's sub-record is
            ' mapped into csvSplit by record number, so header, list and detail fields all land on
            ' one CSV line. Levels this row lacks hold DBNull and are skipped.
            For rCount As Integer = 0 To InsDs.Tables(0).Rows.Count - 1
                csvWData = String.Empty
                ' Clearing keeps fields from the previous row out of this line when the current
                ' row lacks a level.
                Array.Clear(csvSplit, 0, csvSplit.Length)
                rowData = InsDs.Tables(0).Rows(rCount)
                If Not IsDBNull(rowData("A_DATA")) Then
                    If Not strMapCsvAry(rowData("A_DATA"), 1) Then
                        Return False
                    End If
                End If
                If Not IsDBNull(rowData("B_DATA")) Then
                    If Not strMapCsvAry(rowData("B_DATA"), 2) Then
                        Return False
                    End If
                End If
                If Not IsDBNull(rowData("C_DATA")) Then
                    If Not strMapCsvAry(rowData("C_DATA"), 3) Then
                        Return False
                    End If
                End If
                If Not IsDBNull(rowData("D_DATA")) Then
                    If Not strMapCsvAry(rowData("D_DATA"), 4) Then
                        Return False
                    End If
                End If
                If Not IsDBNull(rowData("E_DATA")) Then
                    If Not strMapCsvAry(rowData("E_DATA"), 5) Then
                        Return False
                    End If
                End If
                If Not IsDBNull(rowData("F_DATA")) Then
                    If Not strMapCsvAry(rowData("F_DATA"), 6) Then
                        Return False
                    End If
                End If
                If Not IsDBNull(rowData("G_DATA")) Then
                    If Not strMapCsvAry(rowData("G_DATA"), 7) Then
                        Return False
                    End If
                End If

                csvWData = cmf.StrAry2CSV(csvSplit)
                ' A line is written only when StrAry2CSV returns non-empty text.
                If csvWData = String.Empty Then
                Else
                    sWriter.WriteLine(csvWData)
                End If
            Next

            Try
                sWriter.Close()
                ' The writer is closed before FileInfo reads the file's size below, and the
                ' one-second pause follows that close.
                System.Threading.Thread.Sleep(1000)

            Catch ex As Exception

            End Try

            ' An empty result file counts as failure, for example when InsDs had no detail rows or
            ' every line came out empty.
            If New System.IO.FileInfo(strOutputFile).Length = 0 Then
                ERR_MSG = "固定長読み取り時にCSV変換でエラーが発生しています。" + vbNewLine + "CSVファイルが０バイト"
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            ' Rethrown so Fix2Csv's handler records the message.
            Throw ex
        Finally
            Try

                sWriter.Close()

            Catch ex As Exception

            End Try

        End Try


    End Function
    ''' <summary>
    ''' 識別子単位にCsv出力処理
    ''' </summary>
    ''' <param name="strData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function strMapCsvAry(ByVal strData As String, ByVal RecNo As Integer) As Boolean
        Try
            Dim rowDetail() As System.Data.DataRow
            ' A record number with no field definitions adds nothing to the line and is not an
            ' error.
            If Not RecordDetailHash.Contains(RecNo) Then
                Return True
            End If
            rowDetail = RecordDetailHash(RecNo)
            Dim strItemData As String
            Dim iItemData As Decimal
            Dim iFeeldLength As String
            For sCounterI As Integer = 0 To rowDetail.Length - 1
                ' Detail情報取得
                strItemData = cmf.MidB(strData, ixml.getRecordDetailColumnStart(rowDetail(sCounterI)), ixml.getRecordDetailColumnLength(rowDetail(sCounterI)))
                ' Field bytes are cut from the sub-record by the definition's start and length;
                ' for the one chain code compared here the general trim is skipped and each
                ' attribute case trims on its own terms.
                If strChainCode.Equals("4902220000999") Then
                Else
                    strItemData = strItemData.Trim
                End If
                Select Case ixml.getRecordDetailColumnAttribute(rowDetail(sCounterI))
                    ' Attribute 0 is text and is quoted for the CSV; under that chain code only
                    ' trailing spaces are removed, so leading spaces survive.
                    Case 0
                        If strChainCode.Equals("4902220000999") Then
                            strItemData = RTrim(strItemData)
                        End If
                        strItemData = """" + strItemData + """"

                    ' Attribute 1 is numeric and is scaled by 0.1 raised to the definition's
                    ' decimal count. Example: "0012345" with 2 gives 12345 * 0.01 = 123.45. A
                    ' blank field is not numeric, so it fails with the start and length in
                    ' ERR_MSG.
                    Case 1
                        If strChainCode.Equals("4902220000999") Then
                            strItemData = strItemData.Trim
                        End If
                        If IsNumeric(strItemData) Then
                            iItemData = CType(strItemData, Decimal)
                            iFeeldLength = ixml.getRecordDetailFewLength(rowDetail(sCounterI))
                            If IsNumeric(iFeeldLength) Then
                                iItemData = iItemData * (0.1 ^ CInt(iFeeldLength))
                            End If
                            strItemData = iItemData.ToString
                        Else
                            ERR_MSG = ixml.getRecordDetailColumnStart(rowDetail(sCounterI)) & "バイト目から" & ixml.getRecordDetailColumnLength(rowDetail(sCounterI)) & "バイトに数値以外の文字列が入力されています"
                            Return False
                        End If
                End Select
                ' Other attributes pass through unquoted. The CSV number indexes csvSplit
                ' directly, so a later field with the same number overwrites an earlier one.
                csvSplit(ixml.getRecordDetailCsvNo(rowDetail(sCounterI))) = strItemData
            Next
            ' 正常終了
            Return True
        Catch ex As Exception
            ' The error is shown in a modal message box before being rethrown, so an interactive
            ' session waits until it is dismissed.
            MsgBox("想定外エラーが発生しました。" + vbNewLine + ex.Message + vbNewLine + ex.StackTrace)
            Throw ex
        End Try
    End Function


    ''' <summary>
    ''' Fixファイルへ一括更新処理
    ''' </summary>
    ''' <returns></returns>
    ''' <history>2007/04/18
    ''' </history>
    Private Function outputFix() As Boolean
        Try
            Dim rowA As System.Data.DataRow
            Dim rowB As DataRow
            Dim rowBs As DataRow()
            Dim rowC As DataRow
            Dim rowD As DataRow
            Dim rowDs As DataRow()
            Dim rowE As DataRow
            Dim rowF As DataRow

            Dim rowG As DataRow

            ' Overwrites strOutputFile with the regenerated fixed-length data.
            sWriter = New StreamWriter(strOutputFile, False, Encoding.GetEncoding("Shift_JIS"))
            If IsNothing(RecDs.Tables(0)) Then
                ERR_MSG = "CSV変換用データテーブルが作成されていませんでした"
                Return False
            End If
            ' Write order per header: the header; then for each list its data, its last list
            ' option, each detail followed by all of its detail options, and its last list footer;
            ' finally the header's last file footer. Seed rows from setFixRexDs hold DBNull and
            ' are skipped, but their children are still written.
            For AC As Integer = 0 To RecDs.Tables("A").Rows.Count - 1
                ' Fix_AからFix_Dまで
                rowA = RecDs.Tables("A").Rows(AC)
                If Not IsDBNull(rowA("DATA")) Then
                    WriteFile(sWriter, rowA("DATA"))
                End If
                ' Sub データがある場合はB以下
                If rowA.GetChildRows("A_B").Length > 0 Then
                    rowBs = rowA.GetChildRows("A_B")
                    For BC As Integer = 0 To rowBs.Length - 1
                        ' Bの書込
                        rowB = rowBs(BC)
                        If Not IsDBNull(rowB("DATA")) Then
                            WriteFile(sWriter, rowB("DATA"))
                        End If
                        ' Cの書込          
                        If rowB.GetChildRows("B_C").Length > 0 Then
                            ' Only the last C child is written, though setFixRexDs creates several
                            ' when option values change within one list.
                            rowC = rowB.GetChildRows("B_C")(rowB.GetChildRows("B_C").Length - 1)
                            If Not IsDBNull(rowC("DATA")) Then
                                WriteFile(sWriter, rowC("DATA"))
                            End If
                        End If
                        ' Dの書込
                        If rowB.GetChildRows("B_D").Length > 0 Then
                            rowDs = rowB.GetChildRows("B_D")
                            For DC As Integer = 0 To rowDs.Length - 1
                                rowD = rowDs(DC)
                                If Not IsDBNull(rowD("DATA")) Then
                                    WriteFile(sWriter, rowD("DATA"))
                                End If
                                ' Eの書込
                                If rowD.GetChildRows("D_E").Length > 0 Then
                                    For iCount As Integer = 0 To rowD.GetChildRows("D_E").Length - 1
                                        rowE = rowD.GetChildRows("D_E")(iCount)
                                        If Not IsDBNull(rowE("DATA")) Then
                                            WriteFile(sWriter, rowE("DATA"))
                                        End If
                                    Next

                                End If
                            Next
                        End If
                        ' Fの書込
                        If rowB.GetChildRows("B_F").Length > 0 Then
                            rowF = rowB.GetChildRows("B_F")(rowB.GetChildRows("B_F").Length - 1)
                            If Not IsDBNull(rowF("DATA")) Then
                                WriteFile(sWriter, rowF("DATA"))
                            End If
                        End If
                    Next
                End If
                ' Gの書込
                If rowA.GetChildRows("A_G").Length > 0 Then
                    rowG = rowA.GetChildRows("A_G")(rowA.GetChildRows("A_G").Length - 1)
                    If Not IsDBNull(rowG("DATA")) Then
                        WriteFile(sWriter, rowG("DATA"))
                    End If
                End If
            Next

            Return True
        Catch ex As Exception
            MsgBox(ex.Message + ex.StackTrace)
            Throw ex
        Finally
            Try
                sWriter.Close()
            Catch ex As Exception

            End Try
            ' RecDs is released after each write, so another run needs the init method to rebuild
            ' it.
            RecDs = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Writes one sub-record. With a separator style it is cut into fixLength-byte pieces, the last
    ''' one padded by RPadB to fixLength, each followed by the separator; otherwise the value is
    ''' written as is, so consecutive sub-records run together as in the packed input format.
    ''' Example: fixLength 128 and a 200-byte value give bytes 1-128 plus separator, then bytes
    ''' 129-200 padded to 128 plus separator. An empty value writes nothing. Output goes through
    ''' sWriter, the same writer outputFix passes as fs.
    ''' </summary>
    Private Sub WriteFile(ByRef fs As StreamWriter, ByVal Value As String)

        Try
            Select Case fixCRLF.ToUpper
                Case "CRLF", "CR", "LF"
                    Dim recCount As Integer = 0
                    While recCount * fixLength < cmf.LenB(Value)
                        If cmf.LenB(cmf.MidB(Value, (recCount * fixLength) + 1, fixLength)) < fixLength Then
                            sWriter.Write(cmf.RPadB(cmf.MidB(Value, (recCount * fixLength) + 1, fixLength), fixLength))
                        Else
                            sWriter.Write(cmf.MidB(Value, (recCount * fixLength) + 1, fixLength))
                        End If
                        Select Case fixCRLF.ToUpper
                            Case "CRLF"
                                sWriter.Write(vbCrLf)
                            Case "CR"
                                sWriter.Write(vbCr)
                            Case "LF"
                                sWriter.Write(vbLf)
                        End Select
                        recCount += 1
                    End While
                Case Else
                    sWriter.Write(Value)
            End Select
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' 階層型DATASet生成
    ''' </summary>
    ''' <returns>True or False</returns>
    Private Function setRecDs() As Boolean
        Dim RecCountArry As Integer()
        Dim identtmp As String
        Dim rowRecDsInsert As DataRow
        Try
            ' Counters per record number, indices 1 to 7 in use; each value is the key of the
            ' latest row of that level, and children store their parent's current value.
            ReDim RecCountArry(8)
            log.DEBUG("[FIX_2_RECDS]:開始")
            Dim rec As Integer
            ' Seeds one row with key 1 in every table. The relations from makeDs require a child's
            ' key to exist in its parent, so a child arriving before any parent of its kind
            ' attaches to the seed row instead of failing. Seed rows carry empty DATA, which
            ' setInsDs skips for details.
            For initCount As Integer = REC_FILE_HD To REC_FILE_FT
                RecCountArry(initCount) += 1
                Select Case initCount
                    Case 1
                        rowRecDsInsert = RecDs.Tables("A").NewRow
                        rowRecDsInsert("DATA") = ""
                        rowRecDsInsert("B_RL") = RecCountArry(1)
                        rowRecDsInsert("G_RL") = RecCountArry(1)
                        RecDs.Tables("A").Rows.Add(rowRecDsInsert)
                    Case 2
                        rowRecDsInsert = RecDs.Tables("B").NewRow
                        rowRecDsInsert("DATA") = ""
                        rowRecDsInsert("A_RL") = RecCountArry(1)
                        rowRecDsInsert("C_RL") = RecCountArry(2)
                        rowRecDsInsert("D_RL") = RecCountArry(2)
                        rowRecDsInsert("F_RL") = RecCountArry(2)
                        RecDs.Tables("B").Rows.Add(rowRecDsInsert)
                    Case 3
                        rowRecDsInsert = RecDs.Tables("C").NewRow
                        rowRecDsInsert("DATA") = ""
                        rowRecDsInsert("B_RL") = RecCountArry(2)
                        RecDs.Tables("C").Rows.Add(rowRecDsInsert)
                    Case 4
                        rowRecDsInsert = RecDs.Tables("D").NewRow
                        rowRecDsInsert("DATA") = ""
                        rowRecDsInsert("B_RL") = RecCountArry(2)
                        rowRecDsInsert("E_RL") = RecCountArry(4)
                        RecDs.Tables("D").Rows.Add(rowRecDsInsert)
                    Case 5
                        rowRecDsInsert = RecDs.Tables("E").NewRow
                        rowRecDsInsert("DATA") = ""
                        rowRecDsInsert("D_RL") = RecCountArry(4)
                        RecDs.Tables("E").Rows.Add(rowRecDsInsert)
                    Case 6
                        rowRecDsInsert = RecDs.Tables("F").NewRow
                        rowRecDsInsert("DATA") = ""
                        rowRecDsInsert("B_RL") = RecCountArry(2)
                        RecDs.Tables("F").Rows.Add(rowRecDsInsert)
                    Case 7
                        rowRecDsInsert = RecDs.Tables("G").NewRow
                        rowRecDsInsert("DATA") = ""
                        rowRecDsInsert("A_RL") = RecCountArry(1)
                        RecDs.Tables("G").Rows.Add(rowRecDsInsert)
                End Select
            Next
            For sCount As Integer = 0 To FixDatailDataAry.Length - 1
                ' Sub-records here start at byte 1, so the identifier sits at fixIdentStart
                ' directly.
                identtmp = cmf.MidB(FixDatailDataAry(sCount), fixIdentStart, fixIdentLength)
                ' このDataのレコードNo
                rec = CType(UseIdentHash(identtmp), Integer)
                ' JOIN KEY
                RecCountArry(rec) += 1
                ' 同じ階層のデータ発生
                Select Case rec
                    ' FIXファイルHEAD
                    Case REC_FILE_HD
                        ' A
                        rowRecDsInsert = RecDs.Tables("A").NewRow
                        ' Example: after seeding all counters are 1; the sequence header, list,
                        ' detail, detail, list, detail gives header key 2, lists 2 and 3, details
                        ' 2 and 3 under list 2, and detail 4 under list 3.
                        rowRecDsInsert("DATA") = FixDatailDataAry(sCount)
                        rowRecDsInsert("B_RL") = RecCountArry(1)
                        rowRecDsInsert("G_RL") = RecCountArry(1)
                        RecDs.Tables("A").Rows.Add(rowRecDsInsert)
                    Case REC_LIST
                        ' B
                        rowRecDsInsert = RecDs.Tables("B").NewRow
                        rowRecDsInsert("DATA") = FixDatailDataAry(sCount)
                        rowRecDsInsert("A_RL") = RecCountArry(1)
                        rowRecDsInsert("C_RL") = RecCountArry(2)
                        rowRecDsInsert("D_RL") = RecCountArry(2)
                        rowRecDsInsert("F_RL") = RecCountArry(2)
                        RecDs.Tables("B").Rows.Add(rowRecDsInsert)
                    Case REC_LIST_OP
                        ' C
                        rowRecDsInsert = RecDs.Tables("C").NewRow
                        rowRecDsInsert("DATA") = FixDatailDataAry(sCount)
                        rowRecDsInsert("B_RL") = RecCountArry(2)
                        RecDs.Tables("C").Rows.Add(rowRecDsInsert)
                    Case REC_DETAIL
                        ' D
                        rowRecDsInsert = RecDs.Tables("D").NewRow
                        rowRecDsInsert("DATA") = FixDatailDataAry(sCount)
                        rowRecDsInsert("B_RL") = RecCountArry(2)
                        rowRecDsInsert("E_RL") = RecCountArry(4)
                        RecDs.Tables("D").Rows.Add(rowRecDsInsert)
                    Case REC_DETAIL_OP
                        ' E
                        rowRecDsInsert = RecDs.Tables("E").NewRow
                        rowRecDsInsert("DATA") = FixDatailDataAry(sCount)
                        rowRecDsInsert("D_RL") = RecCountArry(4)
                        RecDs.Tables("E").Rows.Add(rowRecDsInsert)
                    Case REC_LIST_FT
                        ' F 
                        rowRecDsInsert = RecDs.Tables("F").NewRow
                        rowRecDsInsert("DATA") = FixDatailDataAry(sCount)
                        rowRecDsInsert("B_RL") = RecCountArry(2)
                        RecDs.Tables("F").Rows.Add(rowRecDsInsert)
                    Case REC_FILE_FT
                        ' G
                        rowRecDsInsert = RecDs.Tables("G").NewRow
                        rowRecDsInsert("DATA") = FixDatailDataAry(sCount)
                        rowRecDsInsert("A_RL") = RecCountArry(1)
                        RecDs.Tables("G").Rows.Add(rowRecDsInsert)
                End Select
            Next
            log.DEBUG("[FIX_2_RECDS]:終了")
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Flattens RecDs into InsDs with one row for each detail whose DATA is non-empty, copying the
    ''' DATA of its header, list, first list option, first detail option, first list footer and the
    ''' header's first file footer. A missing level uses a detached NewRow whose DATA is DBNull, so
    ''' outputCSV skips it. The seed detail with empty DATA yields no row, and lists without details
    ''' yield none.
    ''' </summary>
    Private Function setInsDs() As Boolean
        Try
            Dim rowA, rowB As DataRow
            Dim rowFirst() As System.Data.DataRow
            Dim rowC, rowD As DataRow
            Dim rowSecond() As System.Data.DataRow
            Dim rowG, rowE, rowF, rowInsert As DataRow

            For ACount As Integer = 0 To RecDs.Tables("A").Rows.Count - 1
                rowA = RecDs.Tables("A").Rows(ACount)
                If rowA.GetChildRows("A_G").Length > 0 Then
                    ' Only the first G child is used here, while outputFix writes the last.
                    rowG = rowA.GetChildRows("A_G")(0)
                Else
                    rowG = RecDs.Tables("G").NewRow
                End If
                If rowA.GetChildRows("A_B").Length > 0 Then
                    rowFirst = rowA.GetChildRows("A_B")
                    For BCount As Integer = 0 To rowFirst.Length - 1
                        rowB = rowFirst(BCount)
                        ' Bが存在するパターン
                        If rowB.GetChildRows("B_F").Length > 0 Then
                            rowF = rowB.GetChildRows("B_F")(0)
                        Else
                            rowF = RecDs.Tables("F").NewRow()
                        End If
                        If rowB.GetChildRows("B_C").Length > 0 Then
                            rowC = rowB.GetChildRows("B_C")(0)
                        Else
                            rowC = RecDs.Tables("C").NewRow
                        End If

                        If rowB.GetChildRows("B_D").Length > 0 Then
                            rowSecond = rowB.GetChildRows("B_D")
                            For DCount As Integer = 0 To rowSecond.Length - 1
                                rowD = rowSecond(DCount)
                                If rowD.GetChildRows("D_E").Length > 0 Then
                                    rowE = rowD.GetChildRows("D_E")(0)
                                Else
                                    rowE = RecDs.Tables("E").NewRow
                                End If

                                If Not IsDBNull(rowD("DATA")) Then
                                    If rowD("DATA") = String.Empty Then
                                    Else
                                        rowInsert = InsDs.Tables(0).NewRow
                                        rowInsert("A_DATA") = rowA("DATA")
                                        rowInsert("B_DATA") = rowB("DATA")
                                        rowInsert("C_DATA") = rowC("DATA")
                                        rowInsert("D_DATA") = rowD("DATA")
                                        rowInsert("E_DATA") = rowE("DATA")
                                        rowInsert("F_DATA") = rowF("DATA")
                                        rowInsert("G_DATA") = rowG("DATA")
                                        InsDs.Tables(0).Rows.Add(rowInsert)
                                    End If
                                End If
                            Next
                        Else
                            rowD = RecDs.Tables("D").NewRow
                        End If
                    Next
                Else
                    rowB = RecDs.Tables("B").NewRow
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the RecDs hierarchy from the flat InsDs rows of Csv2Fix. Rows are visited in CSV
    ''' order and levels in the order A, G, B, F, C, D, E; a level gets a new row only when its
    ''' value differs from the one last seen at that level, and a new row clears the remembered
    ''' values of the levels below so they are added again under it. Example: two lines with the
    ''' same header and list but different details give one header, one list and two details.
    ''' </summary>
    Private Function setFixRexDs() As Boolean
        Dim RecCountArry As Integer()
        Dim BeforeDate As String()
        Dim rowRecDsInsert As DataRow
        Try
            ReDim RecCountArry(8)
            ' BeforeDate holds the last value seen for each record number.
            ReDim BeforeDate(8)
            log.DEBUG("[FIX_2_RECDS]:開始")
            ' Seed rows with key 1 and DBNull data keep the relations satisfied for children
            ' arriving before their parent; outputFix does not write their DBNull data.
            For initCount As Integer = REC_FILE_HD To REC_FILE_FT
                RecCountArry(initCount) += 1
                Select Case initCount
                    Case 1
                        rowRecDsInsert = RecDs.Tables("A").NewRow
                        rowRecDsInsert("DATA") = DBNull.Value
                        rowRecDsInsert("B_RL") = RecCountArry(1)
                        rowRecDsInsert("G_RL") = RecCountArry(1)
                        RecDs.Tables("A").Rows.Add(rowRecDsInsert)
                    Case 2
                        rowRecDsInsert = RecDs.Tables("B").NewRow
                        rowRecDsInsert("DATA") = DBNull.Value
                        rowRecDsInsert("A_RL") = RecCountArry(1)
                        rowRecDsInsert("C_RL") = RecCountArry(2)
                        rowRecDsInsert("D_RL") = RecCountArry(2)
                        rowRecDsInsert("F_RL") = RecCountArry(2)
                        RecDs.Tables("B").Rows.Add(rowRecDsInsert)
                    Case 3
                        rowRecDsInsert = RecDs.Tables("C").NewRow
                        rowRecDsInsert("DATA") = DBNull.Value
                        rowRecDsInsert("B_RL") = RecCountArry(2)
                        RecDs.Tables("C").Rows.Add(rowRecDsInsert)
                    Case 4
                        rowRecDsInsert = RecDs.Tables("D").NewRow
                        rowRecDsInsert("DATA") = DBNull.Value
                        rowRecDsInsert("B_RL") = RecCountArry(2)
                        rowRecDsInsert("E_RL") = RecCountArry(4)
                        RecDs.Tables("D").Rows.Add(rowRecDsInsert)
                    Case 5
                        rowRecDsInsert = RecDs.Tables("E").NewRow
                        rowRecDsInsert("DATA") = DBNull.Value
                        rowRecDsInsert("D_RL") = RecCountArry(4)
                        RecDs.Tables("E").Rows.Add(rowRecDsInsert)
                    Case 6
                        rowRecDsInsert = RecDs.Tables("F").NewRow
                        rowRecDsInsert("DATA") = DBNull.Value
                        rowRecDsInsert("B_RL") = RecCountArry(2)
                        RecDs.Tables("F").Rows.Add(rowRecDsInsert)
                    Case 7
                        rowRecDsInsert = RecDs.Tables("G").NewRow
                        rowRecDsInsert("DATA") = DBNull.Value
                        rowRecDsInsert("A_RL") = RecCountArry(1)
                        RecDs.Tables("G").Rows.Add(rowRecDsInsert)
                End Select

            Next
            Dim rowInput As DataRow
            For InsCount As Integer = 0 To InsDs.Tables(0).Rows.Count - 1
                rowInput = InsDs.Tables(0).Rows(InsCount)
                If Not IsDBNull(rowInput("A_DATA")) Then
                    ' Only consecutive repeats are merged: a value that returns after a different
                    ' one becomes a new row.
                    If BeforeDate(1) = rowInput("A_DATA") Then
                    Else
                        RecCountArry(1) += 1
                        BeforeDate(1) = rowInput("A_DATA")
                        rowRecDsInsert = RecDs.Tables("A").NewRow()
                        rowRecDsInsert("DATA") = rowInput("A_DATA")
                        rowRecDsInsert("B_RL") = RecCountArry(1)
                        rowRecDsInsert("G_RL") = RecCountArry(1)
                        RecDs.Tables("A").Rows.Add(rowRecDsInsert)
                        ' Clearing G, B, F, C, D and E means an identical value under a new header
                        ' still creates a row.
                        BeforeDate(7) = ""
                        BeforeDate(2) = ""
                        BeforeDate(6) = ""
                        BeforeDate(3) = ""
                        BeforeDate(4) = ""
                        BeforeDate(5) = ""
                    End If
                End If
                ' G is handled before B, and a new G also clears B and every level under it.
                If Not IsDBNull(rowInput("G_DATA")) Then
                    If BeforeDate(7) = rowInput("G_DATA") Then
                    Else
                        RecCountArry(7) += 1
                        BeforeDate(7) = rowInput("G_DATA")
                        rowRecDsInsert = RecDs.Tables("G").NewRow()
                        rowRecDsInsert("DATA") = rowInput("G_DATA")
                        rowRecDsInsert("A_RL") = RecCountArry(1)
                        RecDs.Tables("G").Rows.Add(rowRecDsInsert)
                        BeforeDate(2) = ""
                        BeforeDate(6) = ""
                        BeforeDate(3) = ""
                        BeforeDate(4) = ""
                        BeforeDate(5) = ""
                    End If
                End If
                If Not IsDBNull(rowInput("B_DATA")) Then
                    If BeforeDate(2) = rowInput("B_DATA") Then
                    Else
                        RecCountArry(2) += 1
                        BeforeDate(2) = rowInput("B_DATA")
                        rowRecDsInsert = RecDs.Tables("B").NewRow()
                        rowRecDsInsert("DATA") = rowInput("B_DATA")
                        rowRecDsInsert("A_RL") = RecCountArry(1)
                        rowRecDsInsert("C_RL") = RecCountArry(2)
                        rowRecDsInsert("D_RL") = RecCountArry(2)
                        rowRecDsInsert("F_RL") = RecCountArry(2)
                        RecDs.Tables("B").Rows.Add(rowRecDsInsert)
                        BeforeDate(6) = ""
                        BeforeDate(3) = ""
                        BeforeDate(4) = ""
                        BeforeDate(5) = ""
                    End If
                End If
                If Not IsDBNull(rowInput("F_DATA")) Then
                    If BeforeDate(6) = rowInput("F_DATA") Then
                    Else
                        RecCountArry(6) += 1
                        BeforeDate(6) = rowInput("F_DATA")
                        rowRecDsInsert = RecDs.Tables("F").NewRow()
                        rowRecDsInsert("DATA") = rowInput("F_DATA")
                        rowRecDsInsert("B_RL") = RecCountArry(2)
                        RecDs.Tables("F").Rows.Add(rowRecDsInsert)
                        BeforeDate(3) = ""
                        BeforeDate(4) = ""
                        BeforeDate(5) = ""
                    End If
                End If
                ' An empty-string value, which strMapFix produces when every mapped field is
                ' empty, matches a cleared marker and adds no row; where it does add one,
                ' WriteFile writes nothing for its empty DATA.
                If Not IsDBNull(rowInput("C_DATA")) Then
                    If BeforeDate(3) = rowInput("C_DATA") Then
                    Else
                        RecCountArry(3) += 1
                        BeforeDate(3) = rowInput("C_DATA")
                        rowRecDsInsert = RecDs.Tables("C").NewRow
                        rowRecDsInsert("DATA") = rowInput("C_DATA")
                        rowRecDsInsert("B_RL") = RecCountArry(2)
                        RecDs.Tables("C").Rows.Add(rowRecDsInsert)
                        BeforeDate(4) = ""
                        BeforeDate(5) = ""
                    End If
                End If
                If Not IsDBNull(rowInput("D_DATA")) Then
                    If BeforeDate(4) = rowInput("D_DATA") Then
                    Else
                        RecCountArry(4) += 1
                        BeforeDate(4) = rowInput("D_DATA")
                        rowRecDsInsert = RecDs.Tables("D").NewRow
                        rowRecDsInsert("DATA") = rowInput("D_DATA")
                        rowRecDsInsert("B_RL") = RecCountArry(2)
                        rowRecDsInsert("E_RL") = RecCountArry(4)
                        RecDs.Tables("D").Rows.Add(rowRecDsInsert)
                        BeforeDate(5) = ""
                    End If
                End If
                If Not IsDBNull(rowInput("E_DATA")) Then
                    If BeforeDate(5) = rowInput("E_DATA") Then
                    Else
                        RecCountArry(5) += 1
                        BeforeDate(5) = rowInput("E_DATA")
                        rowRecDsInsert = RecDs.Tables("E").NewRow
                        rowRecDsInsert("DATA") = rowInput("E_DATA")
                        rowRecDsInsert("D_RL") = RecCountArry(4)
                        RecDs.Tables("E").Rows.Add(rowRecDsInsert)
                    End If
                End If
            Next
            ' InsDs is released here; outputFix then works only from RecDs.
            InsDs = Nothing
            rowInput = Nothing
            rowRecDsInsert = Nothing

            Return True
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Turns one split CSV line into one InsDs row. For each record number 1 to 7 that has a
    ''' definition, it starts from a blank buffer of the record's length, writes the identifier at
    ''' the layout's identifier offset, fills fields through strMapFix and stores the result in the
    ''' matching column. Numbers without a definition leave their column DBNull.
    ''' </summary>
    Private Function convCsv2Fix(ByRef csvSplitAry As String()) As Boolean
        Try
            Dim strData As String
            Dim keta As Integer
            Dim ident As String
            Dim rowIns As DataRow = InsDs.Tables(0).NewRow
            Dim rowRecord As System.Data.DataRow
            For iCount As Integer = 1 To 7
                ' 明細情報の取得
                If Not RecordInfoHash.Contains(Format(iCount, "00")) Then
                Else
                    rowRecord = RecordInfoHash(Format(iCount, "00"))
                    If IsNothing(rowRecord) Then
                    Else
                        keta = oxml.getRecordInfoLength(rowRecord)
                        ident = oxml.getRecordInfoIdent(rowRecord)
                        strData = String.Empty
                        ' RPadB of an empty string gives a buffer of keta padding bytes, so bytes
                        ' no field maps to stay blank.
                        strData = cmf.RPadB(strData, keta)
                        If Not (oxml.getRecordInfoUserUsed(rowRecord) < 1) Then
                            ' まだ対象レコードがある
                            log.DEBUG("[CSV_2_FIX]:RecNo=" & iCount & "は使用する")
                            ' セパレート
                            strData = cmf.ByteInsert(strData, ident, oxml.getFixBasicIdentStartByte - 1)
                            ' map 処理
                            If Not strMapFix(csvSplitAry, strData, iCount) Then
                                Return False
                            End If
                            Select Case iCount
                                Case 1
                                    rowIns("A_DATA") = strData
                                Case 2
                                    rowIns("B_DATA") = strData
                                Case 3
                                    rowIns("C_DATA") = strData
                                Case 4
                                    rowIns("D_DATA") = strData
                                Case 5
                                    rowIns("E_DATA") = strData
                                Case 6
                                    rowIns("F_DATA") = strData
                                Case 7
                                    rowIns("G_DATA") = strData
                            End Select
                        Else
                            ' DBNull here makes setFixRexDs skip this level for the row.
                            log.DEBUG("[CSV_2_FIX]:RecNo=" & iCount & "は使用しない")
                            ' 使用しないレコードの処理
                            Select Case iCount
                                Case 1
                                    rowIns("A_DATA") = DBNull.Value
                                Case 2
                                    rowIns("B_DATA") = DBNull.Value
                                Case 3
                                    rowIns("C_DATA") = DBNull.Value
                                Case 4
                                    rowIns("D_DATA") = DBNull.Value
                                Case 5
                                    rowIns("E_DATA") = DBNull.Value
                                Case 6
                                    rowIns("F_DATA") = DBNull.Value
                                Case 7
                                    rowIns("G_DATA") = DBNull.Value
                            End Select
                        End If
                    End If
                End If
            Next
            InsDs.Tables(0).Rows.Add(rowIns)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Writes each field of record RecNo from the CSV array into strBuf at the field's start byte.
    ''' CSV numbers count from 1 here, so field n reads csvSplitAry(n - 1); fields past the end of
    ''' the array stay blank. If every mapped field is an empty string, strBuf becomes an empty
    ''' string. Text is padded or cut to the field length; numbers become zero-filled digits with an
    ''' implied decimal point.
    ''' </summary>
    Private Function strMapFix(ByRef csvSplitAry As String(), ByRef strBuf As String, ByVal RecNo As Integer) As Boolean

        Try
            Dim rowDetail() As System.Data.DataRow
            Dim strItemData As String
            Dim iItemData As Decimal
            Dim iKeta As Integer
            Dim iItemLen As Integer
            Dim iStartByte As Integer
            Dim bFlag As Boolean = True

            If Not RecordDetailHash.Contains(RecNo) Then
                Return True
            End If
            rowDetail = RecordDetailHash(RecNo)

            For sCounterI As Integer = 0 To rowDetail.Length - 1
                ' Detail情報取得
                If csvSplitAry.Length <= oxml.getRecordDetailCsvNo(rowDetail(sCounterI)) - 1 Then
                    Continue For
                Else
                    strItemData = csvSplitAry(oxml.getRecordDetailCsvNo(rowDetail(sCounterI)) - 1)
                End If

                iItemLen = oxml.getRecordDetailColumnLength(rowDetail(sCounterI))
                iKeta = oxml.getRecordDetailFewLength(rowDetail(sCounterI))
                iStartByte = oxml.getRecordDetailColumnStart(rowDetail(sCounterI))

                ' The test runs before trimming, so a value of only spaces still counts as
                ' present.
                If Not strItemData.Equals(String.Empty) Then
                    bFlag = False
                End If
                If strChainCode.Equals("4902220000999") Then
                Else
                    strItemData = strItemData.Trim
                End If
                Select Case oxml.getRecordDetailColumnAttribute(rowDetail(sCounterI))
                    ' Example: with length 5, "AB" is padded by three bytes, and longer text is
                    ' cut to its first 5 bytes.
                    Case 0
                        strItemData = cmf.RPadB(strItemData, iItemLen)
                        strItemData = cmf.LeftB(strItemData, iItemLen)
                    Case 1
                        If strChainCode.Equals("4902220000999") Then
                            strItemData = strItemData.Trim
                        End If
                        If IsNumeric(strItemData) Then
                            iItemData = CType(strItemData, Decimal)
                            ' Example: 123.45 with 2 decimals and length 7 formats as
                            ' "00000000000123.4500", loses 4 - 2 = 2 trailing characters to
                            ' "00000000000123.45", drops the dot to "0000000000012345" and keeps
                            ' the right 7 bytes, "0012345". Non-numeric or blank values become all
                            ' zeros.
                            strItemData = Format(iItemData, "00000000000000.0000")
                            strItemData = cmf.MidB(strItemData, 1, strItemData.Length - (4 - iKeta))
                            strItemData = strItemData.Replace(".", "")
                        Else
                            strItemData = "00000000000000000000"
                        End If
                        strItemData = cmf.RightB(strItemData, iItemLen)
                End Select
                ' The one-based start from the definition is passed minus one, the same adjustment
                ' convCsv2Fix makes when inserting the identifier.
                strBuf = cmf.ByteInsert(strBuf, strItemData, iStartByte - 1)
            Next
            If bFlag Then
                strBuf = String.Empty
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message + vbNewLine + ex.StackTrace)
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' FIX　ChangeCSVの初期化処理
    ''' </summary>
    ''' <returns>正常終了の場合True　それ以外の場合Falseが戻る</returns>
    Public Function initFix2CSVProc() As Boolean
        Try
            Dim recAry As System.Data.DataRow()
            Dim rowdetail As System.Data.DataRow()
            Dim rowrecordinfo As System.Data.DataRow
            log.DEBUG("[FIX_CONV]:初期化開始")


            ' クラスをインスタンス化
            ixml = New clsInputXml(strCsvDefFile)
            ' A layout that fails to load ends Fix2Csv with ERR_MSG set and no exception.
            If Not ixml.initInputXml() Then
                ERR_MSG = "入力固定長レイアウト設定がありません"
                Return False
            End If
            ' The detail state is reset because FixDatailDataAry and FixDatailCount accumulate
            ' throughout the split loop.
            ReDim RecUsedFlg(8)
            FixDatailCount = 0
            FixDatailDataAry = Nothing

            ' 出力ファイル名の設定
            strOutputFile = strDataFile + "_tmp.CSV"

            cmf = New clsCommonFunc

            UseIdentHash = New Hashtable
            RecordInfoHash = New Hashtable
            RecordDetailHash = New Hashtable

            ' These four layout values drive record splitting in Fix2Csv and line output in
            ' WriteFile.
            fixCRLF = ixml.getFixBasicCrlf
            fixLength = ixml.getFixBasicRecordLength
            fixIdentStart = ixml.getFixBasicIdentStartByte
            fixIdentLength = ixml.getFixBasicIdentByte

            log.DEBUG("[FIX_CONV]:CRLF-" + fixCRLF)
            log.DEBUG("[FIX_CONV]:基本レコード長-" & fixLength)
            log.DEBUG("[FIX_CONV]:識別子開始バイト数-" & fixIdentStart)
            log.DEBUG("[FIX_CONV]:識別子バイト数-" & fixIdentLength)

            If Not ixml.getRecordInfoDrAry(recAry) Then
                Throw New Exception("ユーザ入力定義（固定長）に不備があります。レコード情報がありません")
            End If

            ' Only records with a used count above zero are registered; Hashtable.Add throws on a
            ' repeated key, so two used records with the same identifier or number end the run
            ' with an exception that Fix2Csv turns into ERR_MSG.
            For iCount As Integer = 0 To recAry.Length - 1
                If ixml.getRecordInfoUserUsed(recAry(iCount)) > 0 Then
                    UseIdentHash.Add(ixml.getRecordInfoIdent(recAry(iCount)), ixml.getRecordInfoNo(recAry(iCount)))
                    If Not ixml.getRecordInfoDr(rowrecordinfo, ixml.getRecordInfoNo(recAry(iCount)).ToString) Then
                        Throw New Exception("ユーザ入力定義（固定長）に不備があります。レコード情報取得失敗")
                    End If
                    RecordInfoHash.Add(Format(ixml.getRecordInfoNo(recAry(iCount)), "00"), rowrecordinfo)
                    If Not ixml.getRecordDetailDrAry(rowdetail, ixml.getRecordInfoNo(recAry(iCount)).ToString) Then
                        Throw New Exception("ユーザ入力定義（固定長）に不備があります。レコード明細定義情報取得失敗")
                    End If
                    RecordDetailHash.Add(ixml.getRecordInfoNo(recAry(iCount)), rowdetail)

                    log.DEBUG("[FIX_CONV]:処理する識別子-" + ixml.getRecordInfoIdent(recAry(iCount)))
                    RecUsedFlg(ixml.getRecordInfoNo(recAry(iCount))) = True
                    ' RecEnd starts at 4 and only grows, to the highest used record number.
                    If RecEnd < ixml.getRecordInfoNo(recAry(iCount)) Then
                        RecEnd = ixml.getRecordInfoNo(recAry(iCount))
                    End If
                End If
            Next

            ' DS作成
            makeDs()
            log.DEBUG("[FIX_CONV]:レコード最終情報はレコード番号-" & RecEnd)
            log.DEBUG("[FIX_CONV]:初期化完了")
            Return True
        Catch ex As Exception
            ' Rethrown, unlike initCSV2FixProc, which turns errors into ERR_MSG.
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' CSV　ChangeFIXの初期化処理
    ''' </summary>
    ''' <returns>正常終了の場合True　それ以外の場合Falseが戻る</returns>
    Public Function initCSV2FixProc(ByVal strOutFile As String) As Boolean
        Try
            log.DEBUG("[FIX_CONV]:初期化開始")

            ' Mirrors initFix2CSVProc with clsOutputXml, but keeps the caller's output path and
            ' does not reset the detail array used by Fix2Csv.
            oxml = New clsOutputXml(strCsvDefFile)
            If Not oxml.initOutputXml() Then
                ERR_MSG = "出力固定長レイアウト設定がありません"
                Return False
            End If
            ReDim RecUsedFlg(8)

            ' 出力ファイル名の設定
            strOutputFile = strOutFile

            cmf = New clsCommonFunc

            UseIdentHash = New Hashtable
            RecordInfoHash = New Hashtable
            RecordDetailHash = New Hashtable

            fixCRLF = oxml.getFixBasicCrlf
            fixLength = oxml.getFixBasicRecordLength
            fixIdentStart = oxml.getFixBasicIdentStartByte
            fixIdentLength = oxml.getFixBasicIdentByte

            log.DEBUG("[FIX_CONV]:CRLF-" + fixCRLF)
            log.DEBUG("[FIX_CONV]:基本レコード長-" & fixLength)
            log.DEBUG("[FIX_CONV]:識別子開始バイト数-" & fixIdentStart)
            log.DEBUG("[FIX_CONV]:識別子バイト数-" & fixIdentLength)

            Dim recAry As System.Data.DataRow()
            Dim rowDetail As System.Data.DataRow()
            Dim rowrecordinfo As System.Data.DataRow

            If Not oxml.getRecordInfoDrAry(recAry) Then
                Throw New Exception("ユーザ入力定義（固定長）に不備があります。レコード情報がありません")
            End If

            For iCount As Integer = 0 To recAry.Length - 1
                ' Same registration rules as initFix2CSVProc: used records only, and a repeated
                ' identifier or number throws, which the Catch below reports through ERR_MSG.
                If oxml.getRecordInfoUserUsed(recAry(iCount)) > 0 Then
                    UseIdentHash.Add(oxml.getRecordInfoIdent(recAry(iCount)), oxml.getRecordInfoNo(recAry(iCount)))
                    If Not oxml.getRecordInfoDr(rowrecordinfo, oxml.getRecordInfoNo(recAry(iCount)).ToString) Then
                        Throw New Exception("ユーザ入力定義（固定長）に不備があります。レコード情報取得失敗")
                    End If
                    RecordInfoHash.Add(Format(oxml.getRecordInfoNo(recAry(iCount)), "00"), rowrecordinfo)
                    If Not oxml.getRecordDetailDrAry(rowDetail, oxml.getRecordInfoNo(recAry(iCount)).ToString) Then
                        Throw New Exception("ユーザ入力定義（固定長）に不備があります。レコード詳細情報がありません")
                    End If
                    RecordDetailHash.Add(oxml.getRecordInfoNo(recAry(iCount)), rowDetail)

                    log.DEBUG("[FIX_CONV]:処理する識別子-" + oxml.getRecordInfoIdent(recAry(iCount)))
                    RecUsedFlg(oxml.getRecordInfoNo(recAry(iCount))) = True
                    If RecEnd < oxml.getRecordInfoNo(recAry(iCount)) Then
                        RecEnd = oxml.getRecordInfoNo(recAry(iCount))
                    End If
                End If
            Next
            ' DS作成
            makeDs()

            log.DEBUG("[FIX_CONV]:レコード最終情報はレコード番号-" & RecEnd)
            log.DEBUG("[FIX_CONV]:初期化完了")
            Return True

        Catch ex As Exception
            ERR_MSG = ex.Message + ":" + ex.StackTrace
            Return False
        End Try
    End Function
    ''' <summary>
    ''' データ項目のチェック処理(必要に合わせて追加)
    ''' </summary>
    ''' <param name="RecordInfoNo">対象レコードNo</param>
    ''' <param name="strData">データ項目</param>
    ''' <returns>整合性OKの場合True</returns>
    ''' <remarks></remarks>
    Private Function checkData(ByVal RecordInfoNo As Integer, ByVal strData As String) As Boolean
        Try
            ' Every case is empty, so the function returns True for any record number and data.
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
    ''' Creates fresh RecDs and InsDs. RecDs has tables A to G, each with a DATA column and key
    ''' columns; columns added by name alone hold strings, so keys are stored as text. Each
    ''' DataRelation links a parent key column to the child's matching column and, once added,
    ''' requires parent keys to be unique and child keys to exist in the parent. InsDs has one table
    ''' with A_DATA to G_DATA.
    ''' </summary>
    Private Sub makeDs()
        Try
            Dim dtTblFixHd As New DataTable("A")
            Dim dtTblFixList As New DataTable("B")
            Dim dtTblFixListOption As New DataTable("C")
            Dim dtTblFixDetail As New DataTable("D")
            Dim dtTblFixDetailOption As New DataTable("E")
            Dim dtTblFixListFt As New DataTable("F")
            Dim dtTblFixFt As New DataTable("G")
            Dim DataRelation As DataRelation


            RecDs = New DataSet
            RecDs.DataSetName = "DATA_DATASET"

            ' ヘッダレコード作成
            dtTblFixHd.TableName = "A"
            ' A is the header; B_RL keys its list rows and G_RL its file footer rows.
            dtTblFixHd.Columns.Add("DATA")
            dtTblFixHd.Columns.Add("B_RL")
            dtTblFixHd.Columns.Add("G_RL")
            RecDs.Tables.Add(dtTblFixHd)

            ' 通常レコードヘッダ作成
            dtTblFixList.TableName = "B"
            ' B keys C, D and F from one counter value, so all three children share the list's
            ' key.
            dtTblFixList.Columns.Add("DATA")
            dtTblFixList.Columns.Add("A_RL")
            dtTblFixList.Columns.Add("C_RL")
            dtTblFixList.Columns.Add("D_RL")
            dtTblFixList.Columns.Add("F_RL")
            RecDs.Tables.Add(dtTblFixList)

            ' 通常レコードヘッダ付帯
            dtTblFixListOption.TableName = "C"
            dtTblFixListOption.Columns.Add("DATA")
            dtTblFixListOption.Columns.Add("B_RL")
            RecDs.Tables.Add(dtTblFixListOption)

            ' 通常レコード明細作成
            dtTblFixDetail.TableName = "D"
            dtTblFixDetail.Columns.Add("DATA")
            dtTblFixDetail.Columns.Add("B_RL")
            dtTblFixDetail.Columns.Add("E_RL")
            RecDs.Tables.Add(dtTblFixDetail)

            ' 通常レコード明細付帯
            dtTblFixDetailOption.TableName = "E"
            dtTblFixDetailOption.Columns.Add("DATA")
            dtTblFixDetailOption.Columns.Add("D_RL")
            RecDs.Tables.Add(dtTblFixDetailOption)

            ' フツレコードレコードヘッダー作成
            dtTblFixListFt.TableName = "F"
            dtTblFixListFt.Columns.Add("DATA")
            dtTblFixListFt.Columns.Add("B_RL")
            RecDs.Tables.Add(dtTblFixListFt)

            ' フツレコード

            dtTblFixFt.TableName = "G"
            dtTblFixFt.Columns.Add("DATA")
            dtTblFixFt.Columns.Add("A_RL")
            RecDs.Tables.Add(dtTblFixFt)

            ' A-B
            DataRelation = New DataRelation("A_B", RecDs.Tables("A").Columns("B_RL"), RecDs.Tables("B").Columns("A_RL"))
            ' Relation names such as A_B are the ones GetChildRows uses in setInsDs and outputFix.
            RecDs.Relations.Add(DataRelation)

            ' A-G
            DataRelation = New DataRelation("A_G", RecDs.Tables("A").Columns("G_RL"), RecDs.Tables("G").Columns("A_RL"))
            RecDs.Relations.Add(DataRelation)

            ' B-C
            DataRelation = New DataRelation("B_C", RecDs.Tables("B").Columns("C_RL"), RecDs.Tables("C").Columns("B_RL"))
            RecDs.Relations.Add(DataRelation)

            ' B-D
            DataRelation = New DataRelation("B_D", RecDs.Tables("B").Columns("D_RL"), RecDs.Tables("D").Columns("B_RL"))
            RecDs.Relations.Add(DataRelation)

            ' B-F
            DataRelation = New DataRelation("B_F", RecDs.Tables("B").Columns("F_RL"), RecDs.Tables("F").Columns("B_RL"))
            RecDs.Relations.Add(DataRelation)

            ' D-E
            DataRelation = New DataRelation("D_E", RecDs.Tables("D").Columns("E_RL"), RecDs.Tables("E").Columns("D_RL"))
            RecDs.Relations.Add(DataRelation)
            ' 並列型のDB構造を作成
            InsDs = New DataSet
            ' INSERT_TB is reached as Tables(0) everywhere else.
            InsDs.DataSetName = "INSERT_DATA"
            Dim dtinsert As New DataTable("INSERT_TB")
            dtinsert.Columns.Add("A_DATA")
            dtinsert.Columns.Add("B_DATA")
            dtinsert.Columns.Add("C_DATA")
            dtinsert.Columns.Add("D_DATA")
            dtinsert.Columns.Add("E_DATA")
            dtinsert.Columns.Add("F_DATA")
            dtinsert.Columns.Add("G_DATA")
            InsDs.Tables.Add(dtinsert)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
