' Exercises the input and output mapping code. It covers writing CSV and fixed-length files from a
' DataSet by an output definition, and importing CSV, fixed-length and received files into
' database tables through the V7 and classic import classes. It also covers the attribute checks,
' the Shift_JIS byte helpers, the scheduler export path and the layout-setting screens.
' Definitions are built as small XML strings by OutColumn, InColumn, WriteOutDefinition and
' ImportEnv, or copied from the repository's app/conf/9999. ImportEnv also creates the chain
' folders, the ITEM database with its engines and the open history database. MsgBoxAnswer clicks
' through message boxes and records them, so screens run unattended and tests can count messages.
Imports System.IO
Imports System.Text
Imports Xunit
Imports PrivoLia

Public Class PrivoLiaTests
    Implements IDisposable

    ' 失敗した道がメッセージボックスを出しても止まらないよう、どのテストでも答える
    Private ReadOnly answer As New MsgBoxAnswer

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposing the answerer ends its polling. xUnit makes a new instance for each test, so
        ' Titles only ever holds the messages of one test.
        answer.Dispose()
    End Sub

    ''' <summary>
    ''' Every test file is written and read in Shift_JIS. The fixed-length widths in this file count
    ''' its bytes: one per half-width character and two per full-width character.
    ''' </summary>
    Private Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding("Shift_JIS")
    Private Const CHAIN As String = "4900000000001"

    ''' <summary>
    ''' Each call gives a new folder under the temp path, so tests never see each other's
    ''' definition, data or output files.
    ''' </summary>
    Private Shared Function NewDir() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "privolia_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ' 固定長レイアウト: 基本レコード長 20、CRLF、識別子 1 バイト目から 1 バイト
    ' B (伝票, RECORD_NO 2): 伝票番号 CSV 1 → 2 バイト目から 6
    ' D (明細, RECORD_NO 4): 商品名 CSV 3 → 2 バイト目から 10、数量 CSV 2 → 12 バイト目から 5 (数値、小数 1 桁)
    Private Const FIX_LAYOUT As String =
        "<FIX_BASIC_INFO><RECORD_LENGTH>20</RECORD_LENGTH><FIX_CRLF>CRLF</FIX_CRLF><IDENT_START_BYTE>1</IDENT_START_BYTE><IDENT_BYTE_COUNT>1</IDENT_BYTE_COUNT></FIX_BASIC_INFO>" &
        "<FIX_RECORD_INFO><RECORD_NAME>伝票</RECORD_NAME><RECORD_NO>2</RECORD_NO><RECORD_USER_USED>1</RECORD_USER_USED><RECORD_USED_MUST>1</RECORD_USED_MUST><RECORD_IDENT>B</RECORD_IDENT><RECORD_LENGTH>20</RECORD_LENGTH></FIX_RECORD_INFO>" &
        "<FIX_RECORD_INFO><RECORD_NAME>明細</RECORD_NAME><RECORD_NO>4</RECORD_NO><RECORD_USER_USED>1</RECORD_USER_USED><RECORD_USED_MUST>1</RECORD_USED_MUST><RECORD_IDENT>D</RECORD_IDENT><RECORD_LENGTH>20</RECORD_LENGTH></FIX_RECORD_INFO>" &
        "<RECORD_DETAILS><RECORD_NO>2</RECORD_NO><CSV_NO>001</CSV_NO><COLUMN_START>002</COLUMN_START><COLUMN_LENGTH>6</COLUMN_LENGTH><COLUMN_ATTRIBUTE>0</COLUMN_ATTRIBUTE><FEW_LENGTH>0</FEW_LENGTH></RECORD_DETAILS>" &
        "<RECORD_DETAILS><RECORD_NO>4</RECORD_NO><CSV_NO>003</CSV_NO><COLUMN_START>002</COLUMN_START><COLUMN_LENGTH>10</COLUMN_LENGTH><COLUMN_ATTRIBUTE>0</COLUMN_ATTRIBUTE><FEW_LENGTH>0</FEW_LENGTH></RECORD_DETAILS>" &
        "<RECORD_DETAILS><RECORD_NO>4</RECORD_NO><CSV_NO>002</CSV_NO><COLUMN_START>012</COLUMN_START><COLUMN_LENGTH>5</COLUMN_LENGTH><COLUMN_ATTRIBUTE>1</COLUMN_ATTRIBUTE><FEW_LENGTH>1</FEW_LENGTH></RECORD_DETAILS>"

    ''' <summary>
    ''' A non-empty fixed value sets OUTPUT_TYPE 1, and that value is written in place of a database
    ''' column; an empty one sets OUTPUT_TYPE 0, and dbCol is read. Every column is marked as used.
    ''' </summary>
    Private Shared Function OutColumn(ByVal no As String, ByVal name As String, ByVal attr As Integer, ByVal dbCol As String, Optional ByVal fixed As String = "") As String
        Return "<OUTPUT_COLUMN><OUTPUT_TYPE>" & If(fixed = "", "0", "1") & "</OUTPUT_TYPE><CSV_NO>" & no & "</CSV_NO><ITEM_NAME>" & name &
               "</ITEM_NAME><ITEM_ATTRIBUTE>" & attr & "</ITEM_ATTRIBUTE><FIXED_VALUE>" & fixed & "</FIXED_VALUE><USER_USED>1</USER_USED><USER_NO_SET>0</USER_NO_SET><OUTPUT_DB_COLUMN>" &
               dbCol & "</OUTPUT_DB_COLUMN></OUTPUT_COLUMN>"
    End Function

    ' FILE_INOUT.xml と ORD の出力定義 (CSV 4 項目 + 固定長レイアウト)
    Private Shared Sub WriteOutDefinition(ByVal dir As String)
        ' The single IN_OUT_DEFINE ties data id ORD to OUT_ORD_DEF.xml and names the user files
        ' that are derived from it.
        File.WriteAllText(Path.Combine(dir, "FILE_INOUT.xml"),
            "<FILE_INOUT><IN_OUT_DEFINE><DATA_ID>ORD</DATA_ID><DATA_NAME>発注</DATA_NAME><PROC_TYPE>1</PROC_TYPE><IN_OUT>2</IN_OUT>" &
            "<DATA_DEF_FILE>OUT_ORD_DEF.xml</DATA_DEF_FILE><DATA_USR_FILE>OUT_ORD_USR.xml</DATA_USR_FILE><DATA_USR_FIX_FILE>OUT_ORD_USR_FIX.xml</DATA_USR_FIX_FILE><PROC_NO>1</PROC_NO></IN_OUT_DEFINE></FILE_INOUT>")
        ' There are four CSV columns: the trade number, the quantity (attribute 1, numeric), the
        ' item name, and a class column fixed to "01". FIX_LAYOUT then places columns 1, 3 and 2
        ' into the B and D records.
        File.WriteAllText(Path.Combine(dir, "OUT_ORD_DEF.xml"),
            "<OUTPUT_DEFINE><CSV_INFO><CSV_TITLE>0</CSV_TITLE><CSV_SPLIT>,</CSV_SPLIT><CSV_CRLF>CRLF</CSV_CRLF><CSV_LENGTH>4</CSV_LENGTH></CSV_INFO>" &
            OutColumn("001", "伝票番号", 0, "OL_TRADE_NUMBER") & OutColumn("002", "数量", 1, "OD_QTY") &
            OutColumn("003", "商品名", 0, "OD_ITEM_NAME") & OutColumn("004", "区分", 0, "", "01") &
            FIX_LAYOUT & "</OUTPUT_DEFINE>")
    End Sub

    Private Shared Function OrderData() As DataSet
        Dim dt As New DataTable("ORDER")
        dt.Columns.Add("OL_TRADE_NUMBER", GetType(String))
        dt.Columns.Add("OD_QTY", GetType(Decimal))
        dt.Columns.Add("OD_ITEM_NAME", GetType(String))
        ' The first two rows share trade number A00001, so fixed-length output groups them under
        ' one B record. The third row's name is longer than the 10-byte field.
        dt.Rows.Add("A00001", 12.5D, "商品Ａ")
        dt.Rows.Add("A00001", 3D, "ﾊﾝｶｸ")
        dt.Rows.Add("B00002", 100D, "長い長い商品名です")
        Dim ds As New DataSet
        ds.Tables.Add(dt)
        Return ds
    End Function

    <Fact>
    Public Sub ExportWritesCsvByOutputMapping()
        Dim dir As String = NewDir()
        WriteOutDefinition(dir)
        Dim proc As New clsOutputProc(CHAIN, "0001", dir)
        ' In these tests the last argument is 1 for CSV output and 2 for fixed-length output.
        Assert.True(proc.initOutputProc("ORD", 1, 1))
        Dim outFile As String = Path.Combine(dir, "ORD.csv")
        Assert.True(proc.OutputDS2CSV(OrderData(), outFile))

        ' Text columns are quoted and numeric columns are not. 12.5D is written as 12.5, 3D as 3
        ' and 100D as 100, and every line ends with the fixed "01".
        Assert.Equal(New String() {"""A00001"",12.5,""商品Ａ"",""01""", """A00001"",3,""ﾊﾝｶｸ"",""01""", """B00002"",100,""長い長い商品名です"",""01"""},
                     File.ReadAllLines(outFile, SJIS))
        ' 利用者定義は初期定義から作られる
        Assert.True(File.Exists(Path.Combine(dir, "OUT_ORD_USR.xml")))
    End Sub

    <Fact>
    Public Sub ExportWritesFixedLengthByOutputMapping()
        Dim dir As String = NewDir()
        WriteOutDefinition(dir)
        Dim proc As New clsOutputProc(CHAIN, "0001", dir)
        Assert.True(proc.initOutputProc("ORD", 1, 2))
        Dim outFile As String = Path.Combine(dir, "ORD.fix")
        Assert.True(proc.OutputDS2FIX(OrderData(), outFile))

        ' 同じ伝票の明細は一つの B レコードの下に並ぶ。商品名は 10 バイトで切る、数量は小数 1 桁で 5 バイト
        Dim bytes() As Byte = File.ReadAllBytes(outFile)
        ' Five records of 20 bytes, each followed by CRLF, give 5 × 22 = 110 bytes: two B records
        ' and three D records.
        Assert.Equal(5 * 22, bytes.Length)
        ' The quantity 12.5 with one decimal becomes 125 and is zero-padded to 5 bytes as 00125.
        ' "商品Ａ" is 6 bytes, padded to 10. "長い長い商品名です" is cut after 10 bytes, which keeps five
        ' full-width characters.
        Assert.Equal(New String() {"BA00001             ", "D商品Ａ    00125    ", "Dﾊﾝｶｸ      00030    ",
                                   "BB00002             ", "D長い長い商01000    "},
                     File.ReadAllLines(outFile, SJIS))
        ' The writer must not leave its .tmp file next to the finished output.
        Assert.False(File.Exists(outFile & ".tmp"))
    End Sub

    <Fact>
    Public Sub BusyDialogShowsOnItsThreadAndEnds()
        Dim disp As New clsThreadDisplay
        Dim sw As Stopwatch = Stopwatch.StartNew()
        disp.DisplayStartProc()
        disp.DisplayEndProc()
        ' The 20-second bound only catches a busy dialog whose start or end hangs, since the
        ' dialog runs on a thread of its own.
        Assert.True(sw.Elapsed.TotalSeconds < 20)
    End Sub

    Private Shared Function InColumn(ByVal no As String, ByVal name As String, ByVal attr As Integer, ByVal maxLen As Integer, ByVal dbCol As String,
                                     Optional ByVal textType As String = "", Optional ByVal must As Integer = 0) As String
        ' Every generated input column is used, has no DB relation, may be updated, and has no
        ' limit key or fixed value. Only textType and must vary, going into TEXT_TYPE and
        ' ITEM_MUST.
        Return "<INPUT_COLUMN><INPUT_TYPE>0</INPUT_TYPE><CSV_NO>" & no & "</CSV_NO><ITEM_NAME>" & name & "</ITEM_NAME><ITEM_ATTRIBUTE>" & attr &
               "</ITEM_ATTRIBUTE><ITEM_MAX_LENGTH>" & maxLen & "</ITEM_MAX_LENGTH><ITEM_MUST>" & must & "</ITEM_MUST><USER_USED>1</USER_USED><USER_NO_SET>0</USER_NO_SET>" &
               "<INPUT_DB_COLUMN>" & dbCol & "</INPUT_DB_COLUMN><INPUT_DB_RELATION>0</INPUT_DB_RELATION><UPDATE_FLG>TRUE</UPDATE_FLG><TEXT_TYPE>" & textType & "</TEXT_TYPE><ITEM_LIMIT_KEY></ITEM_LIMIT_KEY><FIXED_VALUE></FIXED_VALUE></INPUT_COLUMN>"
    End Function

    ' 取込の属性チェック: 数値 (半角・桁数)、日付 (YYYYMMDD)、文字 (文字数、全角のみ / 半角のみ)
    <Fact>
    Public Sub ImportAttributeCheckRejectsBadNumbersDatesAndText()
        Dim dir As String = NewDir()
        Dim def As String = Path.Combine(dir, "IN_DEF.xml")
        ' There are five columns. Quantity is numeric with up to 5 digits. Delivery date has
        ' attribute 9 and 8 characters. Code is text of 4 with TEXT_TYPE "1". Name is text of 5
        ' with TEXT_TYPE "0". Remarks are text of 6 with no text type.
        File.WriteAllText(def, "<INPUT_DEFINE><CSV_INFO><CSV_LENGTH>5</CSV_LENGTH></CSV_INFO>" &
            InColumn("001", "数量", 1, 5, "QTY") & InColumn("002", "納品日", 9, 8, "DLV") & InColumn("003", "コード", 0, 4, "CD", "1") &
            InColumn("004", "品名", 0, 5, "NM", "0") & InColumn("005", "備考", 0, 6, "RM") & "</INPUT_DEFINE>")
        Dim ixml As New clsInputXml(def)
        Assert.True(ixml.initInputXml())
        Dim items() As DataRow = Nothing
        Assert.True(ixml.getColumnDataRowArray(items, 99))
        ' A bare shared info is passed, because the test only calls AttributeCheck on the
        ' processor.
        Dim proc As New clsV7InputProc(New IT2ShareInfo.clsShareInfo)

        ' check passes 3 as the line number and a fresh error list. It returns "" when the line
        ' passes, or the first error text otherwise.
        Dim check = Function(line As String) As String
                        Dim errs As New ArrayList
                        If proc.AttributeCheck(ixml, items, line.Split(","c), 3, errs, 1) Then Return ""
                        Return CStr(errs(0))
                    End Function

        ' A leap day passes the date check. The remarks column takes mixed half- and full-width
        ' text because it has no text type.
        Assert.Equal("", check("12.5,20240229,AB12,商品,ｶﾅ備考"))
        ' Blank fields and a date of "0" pass, so empty optional values are accepted.
        Assert.Equal("", check(",0,,,"))
        Assert.Contains("数値以外", check("1O,20240101,A,品,"))
        ' Full-width digits are refused as numbers.
        Assert.NotEqual("", check("１２,20240101,A,品,"))
        ' 1234.56 has six digits against a maximum of 5. The line number 3 that check supplies
        ' appears in the message as "3行目".
        Assert.Contains("最大入力桁数", check("1234.56,20240101,A,品,"))
        Assert.Contains("3行目", check("1234.56,20240101,A,品,"))
        ' Seven digits, and a day that does not exist in its month, both fail the YYYYMMDD check.
        Assert.Contains("[YYYYMMDD]形式ではありません", check("1,2024011,A,品,"))
        Assert.Contains("[YYYYMMDD]形式ではありません", check("1,20240230,A,品,"))
        ' Column 3 (TEXT_TYPE "1") and column 4 (TEXT_TYPE "0") each reject a value that mixes
        ' character widths. Their messages name full-width and half-width characters respectively.
        Assert.Contains("全角文字（または全角スペース）", check("1,20240101,Ａ1,品,"))
        Assert.Contains("半角文字（または半角スペース）", check("1,20240101,A,品A,"))
        ' Seven characters exceed the remarks limit of six.
        Assert.Contains("最大入力文字数", check("1,20240101,A,品,1234567"))
    End Sub

    ' Shift_JIS のバイト単位の切り出し・詰め (固定長の読み書きが使う)
    <Fact>
    Public Sub ByteHelpersCountShiftJisBytes()
        Dim cmf As New clsCommonFunc
        ' Half-width "ｱ" counts 1 byte and each full-width character counts 2, so the string is 1
        ' + 2 + 2 + 2 = 7 bytes.
        Assert.Equal(7, cmf.LenB("ｱ商品Ａ"))
        ' Byte positions are 1-based: bytes 2 to 5 are the two characters after "ｱ".
        Assert.Equal("商品", cmf.MidB("ｱ商品Ａ", 2, 4))
        Assert.Equal("ｱ商", cmf.LeftB("ｱ商品Ａ", 3))
        Assert.Equal("品Ａ", cmf.RightB("ｱ商品Ａ", 4))
        Assert.Equal("商品  ", cmf.RPadB("商品", 6))
        ' Padding also truncates: cutting 6 bytes down to 4 keeps only "商品".
        Assert.Equal("商品", cmf.RPadB("商品Ａ", 4))
        ' "D     X" is 7 bytes. The 4 bytes of "商品" overwrite the spaces right after "D", which
        ' leaves one space before X and keeps the length at 7.
        Assert.Equal("D商品 X", cmf.ByteInsert("D     X", "商品", 1))
    End Sub

    ' リポジトリの app/mdb (履歴 DB のスキーマ)
    Private Shared Function AppMdbDir() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        ' Walks up from the test output folder until a folder holds app/mdb/IT2history.sql; that
        ' folder is taken as the repository root.
        While d IsNot Nothing AndAlso Not File.Exists(Path.Combine(d.FullName, "app", "mdb", "IT2history.sql"))
            d = d.Parent
        End While
        Return Path.Combine(d.FullName, "app", "mdb")
    End Function

    ' 取込の環境: チェーンの XML フォルダ (sysconf、入出力定義、取込定義) と DB (ITEM.mdb の ITEM_LIST、履歴)
    Private Shared Function ImportEnv(ByVal dir As String) As IT2ShareInfo.clsShareInfo
        Dim xmlDir As String = Path.Combine(dir, "xml")
        Dim mdbDir As String = Path.Combine(dir, "mdb")
        Directory.CreateDirectory(xmlDir)
        Directory.CreateDirectory(mdbDir)
        ' The history schema is the repository's own, so the history database has the
        ' application's table layout.
        File.Copy(Path.Combine(AppMdbDir(), "IT2history.sql"), Path.Combine(mdbDir, "IT2history.sql"))
        ' This is the schema for the five tables the tests touch: items, price tag basis and
        ' loops, orders, and the automatic numbering master.
        File.WriteAllText(Path.Combine(mdbDir, "ITEM.sql"),
            "CREATE TABLE ITEM_LIST (" & vbLf & "IL_SEQ TEXT(16) PRIMARY KEY," & vbLf & "IL_CHAIN_CD TEXT(13)," & vbLf & "IL_USER_CD TEXT(10)," & vbLf &
            "IL_ITEM_CD TEXT(8)," & vbLf & "IL_QTY INTEGER," & vbLf & "IL_DLV_DATE TEXT(8)," & vbLf & "IL_NAME TEXT(20)," & vbLf & "IL_ADD_DATE DATETIME" & vbLf & ");" & vbLf &
            "CREATE TABLE PRICETAG_BASIS (" & vbLf & "PTB_INDEX TEXT(21) PRIMARY KEY," & vbLf & "PTB_CHAIN_CD TEXT(13)," & vbLf & "PTB_USER_CD TEXT(10)," & vbLf &
            "PTB_ITEM_CD TEXT(14)," & vbLf & "PTB_ITEM_NAME TEXT(20)," & vbLf & "PTB_PRICE INTEGER," & vbLf & "PTB_RECV_DATE DATETIME" & vbLf & ");" & vbLf &
            "CREATE TABLE PRICETAG_LOOP (" & vbLf & "PTL_INDEX TEXT(21)," & vbLf & "PTL_LOOP_NO INTEGER," & vbLf & "PTL_LOOP_TYPE TEXT(1)," & vbLf &
            "PTL_BARCODE_NO TEXT(20)," & vbLf & "PTL_BARCODE_INFO TEXT(20)," & vbLf & "PTL_PRINT_NO TEXT(20)," & vbLf & "PTL_PRINT_INFO TEXT(20)" & vbLf & ");" & vbLf &
            "CREATE TABLE ORDER_LIST (" & vbLf & "OL_SEQ TEXT(21) PRIMARY KEY," & vbLf & "OL_CHAIN_CD TEXT(13)," & vbLf & "OL_USER_CD TEXT(10)," & vbLf &
            "OL_TRADE_NUMBER TEXT(10)," & vbLf & "OL_TRADE_NUMBER_CD TEXT(2)," & vbLf & "OL_SHOP_CD TEXT(10)," & vbLf & "OL_ADD_DATE DATETIME" & vbLf & ");" & vbLf &
            "CREATE TABLE AUTONUMBER_MASTER (" & vbLf & "AN_CHAIN_CD TEXT(13)," & vbLf & "AN_USER_CD TEXT(10)," & vbLf &
            "AN_NOW_NUMBER INTEGER," & vbLf & "AN_MIN_NUMBER INTEGER," & vbLf & "AN_MAX_NUMBER INTEGER" & vbLf & ");")
        ' The engines AUTONUMBER, ITEM and HISTORY all point at DB key I, which is ITEM.mdb.
        ' DB_DEFAULT_WHERE names the chain and user columns of each table.
        File.WriteAllText(Path.Combine(xmlDir, "sysconf.xml"),
            "<SYSCONF><DB_CONTROL><DB_KEY>I</DB_KEY><MDB_FILE>ITEM.mdb</MDB_FILE></DB_CONTROL>" &
            "<DB_DEFAULT_WHERE><TABLE_KEY>ITEM_LIST</TABLE_KEY><CHAIN_COLUMN>IL_CHAIN_CD</CHAIN_COLUMN><USER_COLUMN>IL_USER_CD</USER_COLUMN></DB_DEFAULT_WHERE>" &
            "<DB_DEFAULT_WHERE><TABLE_KEY>PRICETAG_BASIS</TABLE_KEY><CHAIN_COLUMN>PTB_CHAIN_CD</CHAIN_COLUMN><USER_COLUMN>PTB_USER_CD</USER_COLUMN></DB_DEFAULT_WHERE>" &
            "<DB_DEFAULT_WHERE><TABLE_KEY>ORDER_LIST</TABLE_KEY><CHAIN_COLUMN>OL_CHAIN_CD</CHAIN_COLUMN><USER_COLUMN>OL_USER_CD</USER_COLUMN></DB_DEFAULT_WHERE>" &
            "<DB_DEFAULT_WHERE><TABLE_KEY>AUTONUMBER_MASTER</TABLE_KEY><CHAIN_COLUMN>AN_CHAIN_CD</CHAIN_COLUMN><USER_COLUMN>AN_USER_CD</USER_COLUMN></DB_DEFAULT_WHERE>" &
            "<DB_ENGINE><ENGINE_NAME>AUTONUMBER</ENGINE_NAME><DB_KEY>I</DB_KEY><SQL_FILE_NAME>SQL_ITEM.xml</SQL_FILE_NAME></DB_ENGINE>" &
            "<DB_ENGINE><ENGINE_NAME>ITEM</ENGINE_NAME><DB_KEY>I</DB_KEY><SQL_FILE_NAME>SQL_ITEM.xml</SQL_FILE_NAME></DB_ENGINE>" &
            "<DB_ENGINE><ENGINE_NAME>HISTORY</ENGINE_NAME><DB_KEY>I</DB_KEY><SQL_FILE_NAME>SQL_ITEM.xml</SQL_FILE_NAME></DB_ENGINE></SYSCONF>")
        ' The ITEM_LIST query orders by item code, which is why the scheduled export below comes
        ' out sorted by code.
        File.WriteAllText(Path.Combine(xmlDir, "SQL_ITEM.xml"),
            "<SQL_DEFINE><SQL><SQL_ID>ITEM_LIST</SQL_ID><TABLE_NAME>ITEM_LIST</TABLE_NAME><SELECT>*</SELECT><ORDER_BY>IL_ITEM_CD</ORDER_BY></SQL></SQL_DEFINE>")
        ' Five definitions: item input with PROC_TYPE 1 and with PROC_TYPE 0, item output, order
        ' input with PROC_TYPE 0, and price tag output.
        File.WriteAllText(Path.Combine(xmlDir, "FILE_INOUT.xml"),
            "<FILE_INOUT><IN_OUT_DEFINE><DATA_ID>ITM</DATA_ID><DATA_NAME>商品</DATA_NAME><PROC_TYPE>1</PROC_TYPE><IN_OUT>1</IN_OUT>" &
            "<DATA_DEF_FILE>IN_ITM_DEF.xml</DATA_DEF_FILE><DATA_USR_FILE>IN_ITM_USR.xml</DATA_USR_FILE><DATA_USR_FIX_FILE>IN_ITM_USR_FIX.xml</DATA_USR_FIX_FILE><PROC_NO>1</PROC_NO></IN_OUT_DEFINE>" &
            "<IN_OUT_DEFINE><DATA_ID>ITM</DATA_ID><DATA_NAME>商品</DATA_NAME><PROC_TYPE>0</PROC_TYPE><IN_OUT>1</IN_OUT>" &
            "<DATA_DEF_FILE>IN_ITM_DEF.xml</DATA_DEF_FILE><DATA_USR_FILE>IN_ITM_USR.xml</DATA_USR_FILE><DATA_USR_FIX_FILE>IN_ITM_USR_FIX.xml</DATA_USR_FIX_FILE><PROC_NO>4</PROC_NO></IN_OUT_DEFINE>" &
            "<IN_OUT_DEFINE><DATA_ID>ITM</DATA_ID><DATA_NAME>商品</DATA_NAME><PROC_TYPE>1</PROC_TYPE><IN_OUT>2</IN_OUT>" &
            "<DATA_DEF_FILE>OUT_ITM_DEF.xml</DATA_DEF_FILE><DATA_USR_FILE>OUT_ITM_USR.xml</DATA_USR_FILE><DATA_USR_FIX_FILE>OUT_ITM_USR_FIX.xml</DATA_USR_FIX_FILE><PROC_NO>2</PROC_NO></IN_OUT_DEFINE>" &
            "<IN_OUT_DEFINE><DATA_ID>ORD</DATA_ID><DATA_NAME>発注</DATA_NAME><PROC_TYPE>0</PROC_TYPE><IN_OUT>1</IN_OUT>" &
            "<DATA_DEF_FILE>IN_ORD_DEF.xml</DATA_DEF_FILE><DATA_USR_FILE>IN_ORD_USR.xml</DATA_USR_FILE><DATA_USR_FIX_FILE>IN_ORD_USR_FIX.xml</DATA_USR_FIX_FILE><PROC_NO>5</PROC_NO></IN_OUT_DEFINE>" &
            "<IN_OUT_DEFINE><DATA_ID>PTB</DATA_ID><DATA_NAME>値札</DATA_NAME><PROC_TYPE>1</PROC_TYPE><IN_OUT>2</IN_OUT>" &
            "<DATA_DEF_FILE>OUT_PTB_DEF.xml</DATA_DEF_FILE><DATA_USR_FILE>OUT_PTB_USR.xml</DATA_USR_FILE><DATA_USR_FIX_FILE>OUT_PTB_USR_FIX.xml</DATA_USR_FIX_FILE><PROC_NO>3</PROC_NO></IN_OUT_DEFINE></FILE_INOUT>")
        File.WriteAllText(Path.Combine(xmlDir, "OUT_ITM_DEF.xml"),
            "<OUTPUT_DEFINE><CSV_INFO><CSV_TITLE>0</CSV_TITLE><CSV_SPLIT>,</CSV_SPLIT><CSV_CRLF>CRLF</CSV_CRLF><CSV_LENGTH>3</CSV_LENGTH></CSV_INFO>" &
            OutColumn("001", "商品コード", 0, "IL_ITEM_CD") & OutColumn("002", "数量", 1, "IL_QTY") & OutColumn("003", "品名", 0, "IL_NAME") & "</OUTPUT_DEFINE>")
        ' Item input goes into ITEM_LIST, keyed by IL_SEQ on engine ITEM. The item code is
        ' required and is the duplicate-search column, and IL_ADD_DATE receives the add date. The
        ' fixed layout is reused with CSV 003 changed to 004, so the D record's 10-byte field
        ' carries the name instead of the delivery date.
        File.WriteAllText(Path.Combine(xmlDir, "IN_ITM_DEF.xml"),
            "<INPUT_DEFINE><TABLE_INFO><TABLE_NAME>ITEM_LIST</TABLE_NAME><KEY_COLUMN>IL_SEQ</KEY_COLUMN><USE_DB_ENGINE>ITEM</USE_DB_ENGINE>" &
            "<PARENT_SEQNO_COL>IL_SEQ</PARENT_SEQNO_COL><TABLE_TYPE>0</TABLE_TYPE></TABLE_INFO>" &
            "<PROC_INFO><PROC_TYPE>0</PROC_TYPE><COMMIT_TYPE>0</COMMIT_TYPE></PROC_INFO>" &
            "<CSV_INFO><CSV_TITLE>0</CSV_TITLE><CSV_SPLIT>,</CSV_SPLIT><CSV_CRLF>CRLF</CSV_CRLF><CSV_LENGTH>4</CSV_LENGTH></CSV_INFO>" &
            InColumn("001", "商品コード", 0, 8, "IL_ITEM_CD", "1", 1) & InColumn("002", "数量", 1, 5, "IL_QTY") &
            InColumn("003", "納品日", 9, 8, "IL_DLV_DATE") & InColumn("004", "品名", 0, 20, "IL_NAME") &
            "<DB_SEARCH><SEARCH_DB_COLUMN>IL_ITEM_CD</SEARCH_DB_COLUMN></DB_SEARCH>" &
            "<PARENT_TABLE_ADD_DATE><ADD_DATE_COL>IL_ADD_DATE</ADD_DATE_COL></PARENT_TABLE_ADD_DATE>" &
            FIX_LAYOUT.Replace("<CSV_NO>003</CSV_NO><COLUMN_START>002</COLUMN_START>", "<CSV_NO>004</CSV_NO><COLUMN_START>002</COLUMN_START>") &
            "</INPUT_DEFINE>")
        ' The shared info points the chain XML, mdb and work folders at the temp tree; DIR_XML
        ' keeps a trailing separator.
        Dim info As New IT2ShareInfo.clsShareInfo
        info.CHAIN_CODE = CHAIN
        info.CHAIN_NAME = "テストチェーン"
        info.USER_CODE = "0001"
        info.USER_NAME = "テスト"
        info.DIR_CHAIN_XML = xmlDir
        info.DIR_MDB = mdbDir
        info.DIR_WK = dir
        info.DIR_XML = dir & Path.DirectorySeparatorChar
        info.DBECTL = New ZenmeRa.clsDBEngineCtl(Path.Combine(xmlDir, "sysconf.xml"))
        info.DBECTL.setMDBPath(mdbDir)
        info.DBECTL.setSQLPath(xmlDir)
        Assert.True(info.DBECTL.setEngine())
        Assert.True(info.setHistoryDBOpen())
        Return info
    End Function

    Private Shared Function ItemRows(ByVal info As IT2ShareInfo.clsShareInfo) As DataTable
        Dim ds As New DataSet
        ' Rows are ordered by item code, so the tests can index them in a known order.
        Assert.True(info.DBECTL.getEngine("ITEM").getDataDataSet(ds, "ITEM_LIST", "SELECT * FROM ITEM_LIST ORDER BY IL_ITEM_CD"))
        Return ds.Tables(0)
    End Function

    <Fact>
    Public Sub ImportCsvByMappingIntoTheTable()
        Dim dir As String = NewDir()
        Dim info As IT2ShareInfo.clsShareInfo = ImportEnv(dir)
        Dim csv As String = Path.Combine(dir, "item.csv")
        ' Row 2 has delivery date 0, which the attribute check accepts.
        File.WriteAllText(csv, """A001"",12,20240105,""商品Ａ""" & vbCrLf & """B002"",3,0,""ﾊﾝｶｸ""" & vbCrLf, SJIS)
        Dim main As New clsV7InputProcMain(info)
        Assert.True(main.DataInputFile("ITM", 1, csv), main.ErrMsg)
        Dim rows As DataTable = ItemRows(info)
        Assert.Equal(2, rows.Rows.Count)
        Assert.Equal("商品Ａ", rows.Rows(0)("IL_NAME"))
        Assert.Equal(12, CInt(rows.Rows(0)("IL_QTY")))
        ' The chain code is not in the file, yet the test expects it on the stored row, as well as
        ' the add date checked next.
        Assert.Equal(CHAIN, rows.Rows(1)("IL_CHAIN_CD"))
        Assert.False(IsDBNull(rows.Rows(0)("IL_ADD_DATE")))
    End Sub

    <Fact>
    Public Sub ImportFixedLengthByMappingIntoTheTable()
        Dim dir As String = NewDir()
        Dim info As IT2ShareInfo.clsShareInfo = ImportEnv(dir)
        Dim fix As String = Path.Combine(dir, "item.fix")
        ' B: 商品コード、D: 品名 10 バイト + 数量 5 バイト (小数 1 桁)
        File.WriteAllText(fix, "BA001               " & vbCrLf & "D商品Ａ    00120    " & vbCrLf &
                               "BB002               " & vbCrLf & "Dﾊﾝｶｸ      00030    " & vbCrLf, SJIS)
        ' The B record carries the code in bytes 2 to 7. The D record carries the name in bytes 2
        ' to 11 and the quantity in bytes 12 to 16 with one decimal, so 00120 is read as 12 and
        ' 00030 as 3.
        Dim main As New clsV7InputProcMain(info)
        Assert.True(main.DataInputFile("ITM", 2, fix), main.ErrMsg)
        Dim rows As DataTable = ItemRows(info)
        Assert.Equal(2, rows.Rows.Count)
        Assert.Equal("A001", rows.Rows(0)("IL_ITEM_CD"))
        Assert.Equal("商品Ａ", rows.Rows(0)("IL_NAME"))
        Assert.Equal(12, CInt(rows.Rows(0)("IL_QTY")))
        Assert.Equal("ﾊﾝｶｸ", rows.Rows(1)("IL_NAME"))
        Assert.Equal(3, CInt(rows.Rows(1)("IL_QTY")))
    End Sub

    ' 不正な行があれば行番号付きのエラーを返し、一行も格納しない
    <Fact>
    Public Sub ImportReportsBadRowsAndStoresNothing()
        Dim dir As String = NewDir()
        Dim info As IT2ShareInfo.clsShareInfo = ImportEnv(dir)
        Dim csv As String = Path.Combine(dir, "item.csv")
        ' Row 2's quantity X3 is not numeric. The whole file is rejected, so valid row 1 is not
        ' stored either.
        File.WriteAllText(csv, """A001"",12,20240105,""商品Ａ""" & vbCrLf & """B002"",X3,0,""ﾊﾝｶｸ""" & vbCrLf, SJIS)
        Dim main As New clsV7InputProcMain(info)
        Assert.False(main.DataInputFile("ITM", 1, csv))
        Assert.Contains("2行目", main.ErrMsg)
        Assert.Contains("数値以外", main.ErrMsg)
        Assert.Equal(0, ItemRows(info).Rows.Count)

        ' 必須項目の空欄、項目数の不足
        File.WriteAllText(csv, """"",12,20240105,""商品Ａ""" & vbCrLf, SJIS)
        ' Each attempt uses a new main object. An empty required item code is refused, and a line
        ' with three fields where four are defined gives the field-count error.
        main = New clsV7InputProcMain(info)
        Assert.False(main.DataInputFile("ITM", 1, csv))
        Assert.Equal(0, ItemRows(info).Rows.Count)
        File.WriteAllText(csv, """A001"",12,20240105" & vbCrLf, SJIS)
        main = New clsV7InputProcMain(info)
        Assert.False(main.DataInputFile("ITM", 1, csv))
        Assert.Contains("項目数が足りません", main.ErrMsg)
    End Sub

    ' 検索項目 (商品コード) が同じ行: 処理区分 0 は重複エラーで全体を戻す、2 は置き換える
    <Fact>
    Public Sub ImportDuplicatesFollowTheProcType()
        Dim dir As String = NewDir()
        Dim info As IT2ShareInfo.clsShareInfo = ImportEnv(dir)
        Dim csv As String = Path.Combine(dir, "item.csv")
        File.WriteAllText(csv, """A001"",12,20240105,""商品Ａ""" & vbCrLf, SJIS)
        ' This first import stores A001 with quantity 12.
        Assert.True(New clsV7InputProcMain(info).DataInputFile("ITM", 1, csv))

        File.WriteAllText(csv, """A001"",7,20240106,""商品Ｂ""" & vbCrLf, SJIS)
        Dim main As New clsV7InputProcMain(info)
        Assert.False(main.DataInputFile("ITM", 1, csv))
        Assert.Contains("1行目のデータは既に存在しています", main.ErrMsg)
        Dim rows As DataTable = ItemRows(info)
        Assert.Equal(1, rows.Rows.Count)
        Assert.Equal(12, CInt(rows.Rows(0)("IL_QTY")))

        Dim usr As String = Path.Combine(info.DIR_CHAIN_XML, "IN_ITM_USR.xml")
        ' The user definition written by the earlier imports is edited, not the default one. With
        ' PROC_TYPE 2 the same file replaces the existing row instead.
        File.WriteAllText(usr, File.ReadAllText(usr).Replace("<PROC_TYPE>0</PROC_TYPE>", "<PROC_TYPE>2</PROC_TYPE>"))
        main = New clsV7InputProcMain(info)
        Assert.True(main.DataInputFile("ITM", 1, csv), main.ErrMsg)
        rows = ItemRows(info)
        Assert.Equal(1, rows.Rows.Count)
        Assert.Equal(7, CInt(rows.Rows(0)("IL_QTY")))
        Assert.Equal("商品Ｂ", rows.Rows(0)("IL_NAME"))
    End Sub

    ' スケジューラ (048) の出力: 画面定義の出力エンジン・SQL で、受信日以降のデータを出力定義どおりに書く
    <Fact>
    Public Sub ScheduledExportWritesTheTableByOutputMapping()
        Dim dir As String = NewDir()
        Dim info As IT2ShareInfo.clsShareInfo = ImportEnv(dir)
        Dim csv As String = Path.Combine(dir, "item.csv")
        ' The codes are imported in reverse order, so the export's ordering by code becomes
        ' visible.
        File.WriteAllText(csv, """B002"",3,0,""ﾊﾝｶｸ""" & vbCrLf & """A001"",12,20240105,""商品Ａ""" & vbCrLf, SJIS)
        Assert.True(New clsV7InputProcMain(info).DataInputFile("ITM", 1, csv))
        ' SCHEDULE_OUTPUT.xml, in the work folder, maps ITM to the DISP_ITM_OUT screen definition.
        ' It names IL_ADD_DATE as the receive-date column, which is compared with the date passed
        ' to SetScheduler.
        File.WriteAllText(Path.Combine(dir, "SCHEDULE_OUTPUT.xml"),
            "<SCHEDULE_OUTPUT><SCHEDULE><DATA_ID>ITM</DATA_ID><DISP>DISP_ITM_OUT</DISP><RECVDATE>IL_ADD_DATE</RECVDATE></SCHEDULE></SCHEDULE_OUTPUT>")
        File.WriteAllText(Path.Combine(info.DIR_CHAIN_XML, "DISP_ITM_OUT.xml"),
            "<DISP><TITLE><TITLE_NAME>商品データ出力</TITLE_NAME></TITLE><DBCONTROL><USE_ENGINE>ITEM</USE_ENGINE></DBCONTROL>" &
            "<EXTRA><EXTRANAME>ENGINE_NAME</EXTRANAME><EXTRAVALUE>ITEM</EXTRAVALUE></EXTRA>" &
            "<EXTRA><EXTRANAME>DATA_OUT_SQL_ID</EXTRANAME><EXTRAVALUE>ITEM_LIST</EXTRAVALUE></EXTRA>" &
            "<EXTRA><EXTRANAME>DATA_OUT_TABLE</EXTRANAME><EXTRAVALUE>ITEM_LIST</EXTRAVALUE></EXTRA></DISP>")
        Dim outFile As String = Path.Combine(dir, "ITM.txt")
        Using frm As New FrmV7OutputBase(info)
            ' Rows added since yesterday qualify, so both rows imported just now are written.
            Assert.True(frm.SetScheduler("ITM", outFile, Now.AddDays(-1).ToString("yyyy/MM/dd")))
            frm.rdoCsv.Checked = True
            Dim ok As Boolean
            frm.OutPutProc(ok)
            Assert.True(ok)
            ' A successful export must not show any message box.
            Assert.Empty(answer.Titles)
        End Using
        ' The output follows OUT_ITM_DEF.xml: code, quantity and name, with no delivery date.
        Assert.Equal(New String() {"""A001"",12,""商品Ａ""", """B002"",3,""ﾊﾝｶｸ"""}, File.ReadAllLines(outFile, SJIS))
    End Sub

    ' 画面のメッセージボックスに「はい」「OK」で答える (画面の道をテストで通すため)
    Private NotInheritable Class MsgBoxAnswer
        Implements IDisposable
        ''' <summary>
        ''' A WinForms timer ticks on the UI thread and only while a message loop runs, such as the
        ''' loop a modal message box or DoEvents pumps. Every 100 ms it scans the open forms.
        ''' </summary>
        Private WithEvents tm As New System.Windows.Forms.Timer With {.Interval = 100}
        Public ReadOnly Titles As New List(Of String)
        ' 閉じるだけの画面 (クラス名)
        Public ReadOnly CloseForms As New List(Of String)
        Public Sub New()
            tm.Start()
        End Sub
        Private Sub tm_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tm.Tick
            ' OpenForms is copied to a list first, because closing a form changes the collection
            ' while it is being enumerated.
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                If CloseForms.Contains(f.GetType.Name) AndAlso f.Visible Then
                    Titles.Add(f.Text)
                    f.Close()
                End If
                ' Only forms whose class is named MessageBoxForm are answered; any other form is
                ' skipped after the close check above.
                If f.GetType.Name <> "MessageBoxForm" Then Continue For
                For Each b As Button In f.Controls.OfType(Of Button)()
                    ' The first button meaning yes or OK, by its DialogResult or its text, is
                    ' clicked, and the rest are ignored.
                    If b.DialogResult = DialogResult.Yes OrElse b.DialogResult = DialogResult.OK OrElse b.Text = "OK" OrElse b.Text = "Yes" OrElse b.Text.StartsWith("はい") Then
                        ' The message text is read from a private msgbox_text field when the form
                        ' has one, and appended after a colon. This lets tests match the title and
                        ' the text in one string.
                        Dim fi = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                        Titles.Add(f.Text & If(fi Is Nothing, "", ":" & CStr(fi.GetValue(f))))
                        b.PerformClick()
                        Exit For
                    End If
                Next
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            ' The timer is stopped before it is disposed, so no further tick touches the forms.
            tm.Stop()
            tm.Dispose()
        End Sub
    End Class

    ' 038 の設定画面から開く CSV 取込レイアウト画面: 項目を外して保存すると利用者定義が書き換わる
    <Fact>
    Public Sub CsvImportMappingScreenSavesTheUserDefinition()
        Dim dir As String = NewDir()
        Dim info As IT2ShareInfo.clsShareInfo = ImportEnv(dir)
        ' The screen definition is the shipped one for chain 9999.
        File.Copy(Path.Combine(AppMdbDir(), "..", "conf", "9999", "DISP_mapV7SetCSV.xml"), Path.Combine(info.DIR_CHAIN_XML, "DISP_mapV7SetCSV.xml"))
        Using frm As New FrmV7MapSetCSVIn(info, "ITM")
            frm.Show()
            Application.DoEvents()
            Dim used As TreeView = CType(frm.Controls.Find("TreeView1", True)(0), TreeView)
            ' The used items come from IN_ITM_DEF.xml in CSV order.
            Assert.Equal(New String() {"商品コード", "数量", "納品日", "品名"}, used.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
            ' The third item, the delivery date, is moved to the unused list.
            used.SelectedNode = used.Nodes(2)
            CType(frm.Controls.Find("btnToR", True)(0), Button).PerformClick()
            Dim bar As ToolBar = CType(frm.Controls.Find("ToolBar2", True)(0), ToolBar)
            Dim save As ToolBarButton = bar.Buttons.Cast(Of ToolBarButton).First(Function(b) CStr(b.Tag) = "REC")
            ' ToolBar offers no public click method, so its protected OnButtonClick is invoked by
            ' reflection with the button whose Tag is "REC".
            GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, New Object() {New ToolBarButtonClickEventArgs(save)})
            Application.DoEvents()
            ' Two messages are expected: a confirmation and a completion.
            Assert.Equal(2, answer.Titles.Count)
            frm.Close()
        End Using
        Dim usr As New clsInputXml(Path.Combine(dir, "xml", "IN_ITM_USR.xml"))
        Assert.True(usr.initInputXml())
        ' After saving, the user definition counts three used columns. The removed delivery date
        ' moves to position 4 as unused, and the name moves up to position 3.
        Assert.Equal(3, usr.getCsvInfoLength())
        Dim dr As DataRow = Nothing
        usr.getColumnDataRow(dr, 4)
        Assert.Equal("納品日", usr.getItemName(dr))
        Assert.Equal(0, usr.getUserUsed(dr))
        usr.getColumnDataRow(dr, 3)
        Assert.Equal("品名", usr.getItemName(dr))
        Assert.Equal(1, usr.getUserUsed(dr))
    End Sub

    ' 値札の出力定義（出荷する app/conf/9999 の OUT_PTB_DEF.xml: 商品コード・品名・売価とバーコード 2 回・印字 1 回の繰返し）と値札レイアウト設定の画面定義
    Private Shared Sub WritePriceTagDefinition(ByVal xmlDir As String)
        ' Both files are copied from the repository's shipped configuration for chain 9999.
        For Each f As String In {"OUT_PTB_DEF.xml", "DISP_FrmV7PriceTagNum.xml"}
            File.Copy(Path.Combine(AppMdbDir(), "..", "conf", "9999", f), Path.Combine(xmlDir, f))
        Next
    End Sub

    ' 値札の出力 (048 のスケジューラの道): 出力定義・画面定義を置き、前日以降の値札を CSV に書いてその行を返す
    Private Shared Function ExportPriceTags(ByVal info As IT2ShareInfo.clsShareInfo, ByVal dir As String) As String()
        WritePriceTagDefinition(info.DIR_CHAIN_XML)
        ' The schedule uses PTB_RECV_DATE as the receive date. The screen definition names the
        ' table PRICETAG_BASIS and gives no SQL id.
        File.WriteAllText(Path.Combine(dir, "SCHEDULE_OUTPUT.xml"),
            "<SCHEDULE_OUTPUT><SCHEDULE><DATA_ID>PTB</DATA_ID><DISP>DISP_PTB_OUT</DISP><RECVDATE>PTB_RECV_DATE</RECVDATE></SCHEDULE></SCHEDULE_OUTPUT>")
        File.WriteAllText(Path.Combine(info.DIR_CHAIN_XML, "DISP_PTB_OUT.xml"),
            "<DISP><TITLE><TITLE_NAME>値札データ出力</TITLE_NAME></TITLE><DBCONTROL><USE_ENGINE>ITEM</USE_ENGINE></DBCONTROL>" &
            "<EXTRA><EXTRANAME>ENGINE_NAME</EXTRANAME><EXTRAVALUE>ITEM</EXTRAVALUE></EXTRA>" &
            "<EXTRA><EXTRANAME>DATA_OUT_TABLE</EXTRANAME><EXTRAVALUE>PRICETAG_BASIS</EXTRAVALUE></EXTRA></DISP>")
        Dim outFile As String = Path.Combine(dir, "PTB.txt")
        Using frm As New FrmV7OutputBase(info)
            ' Rows received since yesterday are exported in CSV.
            Assert.True(frm.SetScheduler("PTB", outFile, Now.AddDays(-1).ToString("yyyy/MM/dd")))
            frm.rdoCsv.Checked = True
            Dim ok As Boolean
            frm.OutPutProc(ok)
            Assert.True(ok)
        End Using
        Return File.ReadAllLines(outFile, SJIS)
    End Function

    ' 値札の出力: 基本と繰返し (バーコード・印字) を一行にまとめ、繰返し回数まで空欄で埋める
    <Fact>
    Public Sub PriceTagExportJoinsTheLoopRowsIntoOneLine()
        Dim dir As String = NewDir()
        Dim info As IT2ShareInfo.clsShareInfo = ImportEnv(dir)
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("ITEM")
        Assert.True(eng.engineStart(True))
        ' Every tag is stamped with the current time, so it falls inside the export window.
        Dim today As String = Now.ToString("yyyy/MM/dd HH:mm:ss")
        ' P1 has three barcode loops and one print loop, and P2 has one barcode loop. P3 belongs
        ' to user 0002 and must not be exported.
        For Each sql As String In {
            "INSERT INTO PRICETAG_BASIS VALUES ('P1','" & CHAIN & "','0001','C1','商品１',100,'" & today & "')",
            "INSERT INTO PRICETAG_BASIS VALUES ('P2','" & CHAIN & "','0001','C2','商品２',200,'" & today & "')",
            "INSERT INTO PRICETAG_BASIS VALUES ('P3','" & CHAIN & "','0002','C3','他の利用者',300,'" & today & "')",
            "INSERT INTO PRICETAG_LOOP VALUES ('P1',1,'0','4901','JAN1',NULL,NULL)",
            "INSERT INTO PRICETAG_LOOP VALUES ('P1',2,'0','4902','JAN2',NULL,NULL)",
            "INSERT INTO PRICETAG_LOOP VALUES ('P1',3,'0','4909','JAN9',NULL,NULL)",
            "INSERT INTO PRICETAG_LOOP VALUES ('P1',4,'1',NULL,NULL,'PR1','印字1')",
            "INSERT INTO PRICETAG_LOOP VALUES ('P2',1,'0','4903','JAN3',NULL,NULL)",
            "INSERT INTO PRICETAG_LOOP VALUES ('P3',1,'0','4904','JAN4',NULL,NULL)"}
            Assert.Equal(0, eng.executeSQL(sql))
        Next
        ' Each line is code, name and price, followed by two barcode pairs and one print pair, as
        ' the shipped definition allows. P1's third barcode is dropped, and P2's missing pairs are
        ' filled with empty quoted fields.
        Assert.Equal(New String() {"""C1"",""商品１"",100,""4901"",""JAN1"",""4902"",""JAN2"",""PR1"",""印字1""",
                                   """C2"",""商品２"",200,""4903"",""JAN3"","""","""","""","""""},
                     ExportPriceTags(info, dir))
        ' P1 のバーコードは 3 件で繰返し 2 回を超える
        Assert.Equal(New String() {"値札データ出力:繰返し回数を超えるデータが存在しました"}, answer.Titles.ToArray)
    End Sub

    ' 020 の受信: 受信ファイル名の先頭 3 文字がデータ ID、初期定義で取り込む
    <Fact>
    Public Sub ReceivedFileIsImportedByItsDataId()
        Dim dir As String = NewDir()
        Dim info As IT2ShareInfo.clsShareInfo = ImportEnv(dir)
        Dim recv As String = Path.Combine(dir, "ITM20240105120000.txt")
        ' The first three letters of the file name, ITM, select the data id.
        File.WriteAllText(recv, """A001"",12,20240105,""商品Ａ""" & vbCrLf & """B002"",3,0,""ﾊﾝｶｸ""" & vbCrLf, SJIS)
        Dim main As New clsV7InputProcMain(info)
        Assert.True(main.DataInputOnline(recv), main.ErrMsg)
        Assert.Equal(2, ItemRows(info).Rows.Count)

        ' A seven-digit date fails the check. The whole file is rejected, and the two rows stored
        ' before stay as they were.
        File.WriteAllText(recv, """C003"",1,2024010,""日付不正""" & vbCrLf, SJIS)
        main = New clsV7InputProcMain(info)
        Assert.False(main.DataInputOnline(recv))
        ' The error text names the received data.
        Assert.Contains("受信データ", main.ErrMsg)
        Assert.Equal(2, ItemRows(info).Rows.Count)
    End Sub

    ' 出力レイアウト画面で項目を外して保存すると、以後の CSV 出力はその項目を書かない
    <Fact>
    Public Sub CsvExportMappingScreenSavesAndTheExportFollows()
        Dim dir As String = NewDir()
        Dim info As IT2ShareInfo.clsShareInfo = ImportEnv(dir)
        File.Copy(Path.Combine(AppMdbDir(), "..", "conf", "9999", "DISP_mapV7SetCSV.xml"), Path.Combine(info.DIR_CHAIN_XML, "DISP_mapV7SetCSV.xml"))
        Using frm As New FrmV7MapSetCSVOut(info, "ITM")
            frm.Show()
            Application.DoEvents()
            Dim used As TreeView = CType(frm.Controls.Find("TreeView1", True)(0), TreeView)
            ' The output items come from OUT_ITM_DEF.xml.
            Assert.Equal(New String() {"商品コード", "数量", "品名"}, used.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
            ' The quantity is moved to the unused list before saving.
            used.SelectedNode = used.Nodes(1)
            CType(frm.Controls.Find("btnToR", True)(0), Button).PerformClick()
            Dim bar As ToolBar = CType(frm.Controls.Find("ToolBar2", True)(0), ToolBar)
            Dim save As ToolBarButton = bar.Buttons.Cast(Of ToolBarButton).First(Function(b) CStr(b.Tag) = "REC")
            GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, New Object() {New ToolBarButtonClickEventArgs(save)})
            Application.DoEvents()
            Assert.Equal(2, answer.Titles.Count)
            frm.Close()
        End Using
        Dim dt As New DataTable("ITEM_LIST")
        dt.Columns.Add("IL_ITEM_CD")
        dt.Columns.Add("IL_QTY", GetType(Integer))
        dt.Columns.Add("IL_NAME")
        dt.Rows.Add("A001", 12, "商品Ａ")
        Dim ds As New DataSet
        ds.Tables.Add(dt)
        ' A new processor reads the saved user definition, so the export below reflects the
        ' change.
        Dim proc As New clsOutputProc(CHAIN, "0001", info.DIR_CHAIN_XML)
        Assert.True(proc.initOutputProc("ITM", 1, 1))
        Dim outFile As String = Path.Combine(dir, "ITM.csv")
        Assert.True(proc.OutputDS2CSV(ds, outFile))
        ' With the quantity removed on the screen, the line has only two fields.
        Assert.Equal(New String() {"""A001"",""商品Ａ"""}, File.ReadAllLines(outFile, SJIS))
    End Sub

    ' V7 でないチェーン (020 が clsInputProcMain を使う): 同じ定義で取り込む
    <Fact>
    Public Sub ClassicImportStoresTheFileByMapping()
        Dim dir As String = NewDir()
        Dim info As IT2ShareInfo.clsShareInfo = ImportEnv(dir)
        Dim csv As String = Path.Combine(dir, "item.csv")
        File.WriteAllText(csv, """A001"",12,20240105,""商品Ａ""" & vbCrLf & """B002"",3,0,""ﾊﾝｶｸ""" & vbCrLf, SJIS)
        ' The classic class takes the engine controller, chain, user, XML folder and history
        ' object separately instead of the shared info.
        Dim main As New clsInputProcMain(info.DBECTL, CHAIN, "0001", info.DIR_CHAIN_XML, CType(info.HISTORY_OBJECT, IT2History.clsRegistHistory))
        Assert.True(main.DataInputFile("ITM", 1, csv), main.ErrMsg)
        Dim rows As DataTable = ItemRows(info)
        Assert.Equal(2, rows.Rows.Count)
        Assert.Equal("ﾊﾝｶｸ", rows.Rows(1)("IL_NAME"))
    End Sub

    ' 自動採番 (CHAIN_MODE 14003 の発注受信、伝票番号 "0"): 採番マスタの次の番号を振り、使用済みの番号は飛ばし、コミットでマスタを進める
    <Fact>
    Public Sub ReceivedOrdersWithTradeNumberZeroGetAutomaticNumbers()
        Dim dir As String = NewDir()
        Dim info As IT2ShareInfo.clsShareInfo = ImportEnv(dir)
        ' The chain mode is set to 14003, under which received orders whose trade number is "0"
        ' receive numbers.
        info.CHAIN_MODE = 14003
        ' The order definition has two columns, trade number and shop. AUTO_TRADENUMBER acts on
        ' OL_TRADE_NUMBER with CHECK_COUNT 5, and OL_SHOP_CD is the search column for existing
        ' numbers.
        File.WriteAllText(Path.Combine(info.DIR_CHAIN_XML, "IN_ORD_DEF.xml"),
            "<INPUT_DEFINE><TABLE_INFO><TABLE_NAME>ORDER_LIST</TABLE_NAME><KEY_COLUMN>OL_SEQ</KEY_COLUMN><USE_DB_ENGINE>ITEM</USE_DB_ENGINE>" &
            "<PARENT_SEQNO_COL>OL_SEQ</PARENT_SEQNO_COL><TABLE_TYPE>0</TABLE_TYPE></TABLE_INFO>" &
            "<PROC_INFO><PROC_TYPE>0</PROC_TYPE><COMMIT_TYPE>0</COMMIT_TYPE></PROC_INFO>" &
            "<CSV_INFO><CSV_TITLE>0</CSV_TITLE><CSV_SPLIT>,</CSV_SPLIT><CSV_CRLF>CRLF</CSV_CRLF><CSV_LENGTH>2</CSV_LENGTH></CSV_INFO>" &
            InColumn("001", "伝票番号", 0, 10, "OL_TRADE_NUMBER") & InColumn("002", "店舗", 0, 10, "OL_SHOP_CD") &
            "<AUTO_TRADENUMBER><USED>1</USED><PARENT_COLUMN_NAME>OL_TRADE_NUMBER</PARENT_COLUMN_NAME><CHILD_COLUMN_NAME></CHILD_COLUMN_NAME><CHECK_COUNT>5</CHECK_COUNT></AUTO_TRADENUMBER>" &
            "<AUTO_TRADENUMBER_SEARCH_COLUMN><SEARCH_COLUMN>OL_SHOP_CD</SEARCH_COLUMN></AUTO_TRADENUMBER_SEARCH_COLUMN>" &
            "<PARENT_TABLE_ADD_DATE><ADD_DATE_COL>OL_ADD_DATE</ADD_DATE_COL></PARENT_TABLE_ADD_DATE></INPUT_DEFINE>")
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("ITEM")
        Assert.True(eng.engineStart(True))
        ' The master's current number is 100, within the range 1 to 999.
        Assert.Equal(0, eng.executeSQL("INSERT INTO AUTONUMBER_MASTER VALUES ('" & CHAIN & "','0001',100,1,999)"))
        ' Shop S1 already has trade number 102, with code 11.
        Assert.Equal(0, eng.executeSQL("INSERT INTO ORDER_LIST VALUES ('110000000000000000001','" & CHAIN & "','0001','102','11','S1',NULL)"))
        Dim recv As String = Path.Combine(dir, "ORD20240105.txt")
        ' Two rows carry "0" for shop S1, and one row carries 555 for shop S2.
        File.WriteAllText(recv, """0"",""S1""" & vbCrLf & """0"",""S1""" & vbCrLf & """555"",""S2""" & vbCrLf, SJIS)
        Dim main As New clsV7InputProcMain(info)
        Assert.True(main.DataInputOnline(recv), main.ErrMsg)
        Dim ds As New DataSet
        Assert.True(eng.getDataDataSet(ds, "ORDER_LIST", "SELECT OL_TRADE_NUMBER, OL_TRADE_NUMBER_CD FROM ORDER_LIST ORDER BY OL_TRADE_NUMBER"))
        ' The two "0" rows get 101 and then 103, because 102 is already taken for S1, and both
        ' receive code 11. The given number 555 keeps an empty code.
        Assert.Equal(New String() {"101:11", "102:11", "103:11", "555:"},
                     ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & ":" & r(1).ToString).ToArray)
        Dim an As New DataSet
        Assert.True(eng.getDataDataSet(an, "AUTONUMBER_MASTER", "SELECT AN_NOW_NUMBER FROM AUTONUMBER_MASTER"))
        ' After the commit, the master holds the last number issued, 103.
        Assert.Equal(103, CInt(an.Tables(0).Rows(0)(0)))
    End Sub

    ' 038 から開く値札の繰返し回数画面: 回数を変えて保存すると、利用者定義の繰返し項目が回数分だけ使用になる
    <Fact>
    Public Sub PriceTagRepeatScreenSavesTheLoopCounts()
        Dim dir As String = NewDir()
        Dim info As IT2ShareInfo.clsShareInfo = ImportEnv(dir)
        WritePriceTagDefinition(info.DIR_CHAIN_XML)
        File.Copy(Path.Combine(AppMdbDir(), "..", "conf", "9999", "DISP_mapV7SetCSV.xml"), Path.Combine(info.DIR_CHAIN_XML, "DISP_mapV7SetCSV.xml"))
        ' Saving this screen opens the CSV output layout form, which the answerer closes and
        ' records.
        answer.CloseForms.Add("FrmV7MapSetCSVOut")
        Using frm As New FrmV7PriceTagNum(info, 0)
            frm.Show()
            Application.DoEvents()
            ' The barcode and print repeat counts are both set to 1.
            CType(frm.Controls.Find("TextBox1", True)(0), TextBox).Text = "1"
            CType(frm.Controls.Find("TextBox2", True)(0), TextBox).Text = "1"
            CType(frm.Controls.Find("Button1", True)(0), Button).PerformClick()
            Application.DoEvents()
            ' 確認、完了、続いて CSV 出力レイアウト画面 (値札の項目で開く)
            Assert.Equal(3, answer.Titles.Count)
            Assert.Equal("CSVレイアウト設定【値札】【出力】", answer.Titles(2))
            frm.Close()
        End Using
        Dim usr As New clsOutputXml(Path.Combine(info.DIR_CHAIN_XML, "OUT_PTB_USR.xml"))
        Assert.True(usr.initOutputXml())
        Assert.Equal(1, usr.getBarcodeLoopNum())
        Assert.Equal(1, usr.getPrintLoopNum())
        Dim used As New List(Of String)
        Dim rows() As DataRow = Nothing
        usr.getColumnDataRowArray(rows)
        For Each dr As DataRow In rows
            If usr.getUserUsed(dr) = 1 Then used.Add(usr.getOutputDBColumn(dr))
        Next
        ' With one repeat each, only the first barcode pair BN01/BI01 and the first print pair
        ' PN01/PI01 stay used after the three base columns.
        Assert.Equal(New String() {"PTB_ITEM_CD", "PTB_ITEM_NAME", "PTB_PRICE", "BN01", "BI01", "PN01", "PI01"}, used.ToArray)
    End Sub

    ' 値札の取込 (受信した PTB* ファイル): 繰返しが格納できなかった値札は、先に格納した繰返しも残さない (基本のない繰返しを作らない)
    <Fact>
    Public Sub PriceTagImportLeavesNoLoopRowsOfATagThatFailed()
        ' SampleChain.Start provides the shipped sample chain, including its PRICETAG engine.
        Dim info As IT2ShareInfo.clsShareInfo = SampleChain.Start()
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("PRICETAG")
        Assert.True(eng.engineStart(True))
        ' 最初の値札 (バーコード 3 回) が受けるインデックスの 2 回目の繰返しが既にある
        Assert.Equal(0, eng.executeSQL("INSERT INTO PRICETAG_LOOP (PTL_INDEX, PTL_LOOP_NO, PTL_CHAIN_CD, PTL_LOOP_TYPE) VALUES ('70000000000000000001', '0002', '9999', '0')"))
        Dim recv As String = Path.Combine(info.DIR_WK, "PTB20261201.txt")
        ' The first tag carries three barcode loops and the second tag one. The first tag's second
        ' loop collides with the row inserted above.
        File.WriteAllText(recv,
            """CSV2_Detail3"",""CSV2_Detail0"",""001"",""4901234567894"",""りんご"",198,""4901234567894"",""JAN"",""2001"",""ITF"",""2002"",""ITF""" & vbCrLf &
            """CSV2_Detail1"",""CSV2_Detail0"",""001"",""4901234567917"",""みかん"",298,""4901234567917"",""JAN""" & vbCrLf, SJIS)
        Dim main As New clsV7InputProcMain(info)
        ' The call still returns True, and the duplicate is only reported in ErrMsg.
        Assert.True(main.DataInputOnlinePriceTag(recv), main.ErrMsg)
        Assert.Contains("重複", main.ErrMsg)
        Assert.True(eng.engineStart(True))
        Dim ds As New DataSet
        Assert.True(eng.getDataDataSet(ds, "PRICETAG_LOOP", "SELECT PTL_INDEX, PTL_LOOP_NO FROM PRICETAG_LOOP ORDER BY PTL_INDEX, PTL_LOOP_NO"))
        ' Only the pre-inserted row and the second tag's single loop remain. None of the first
        ' tag's loops are kept, not even the one stored before the collision, and the second tag
        ' takes the next index.
        Assert.Equal(New String() {"70000000000000000001:0002", "70000000000000000002:0001"},
                     ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & ":" & r(1).ToString).ToArray)
    End Sub

    ' 受領の取込 (受信した REC ファイル、コミット種別 1 で一部のエラーはコミット): 伝票が格納できなかったとき、先に格納した明細も残さない (伝票のない明細を作らない)
    ' V7 のチェーン (clsV7InputProcMain) と V7 でないチェーン (clsInputProcMain、062 の clsInputProc)
    <Theory>
    <InlineData(7)>
    <InlineData(1)>
    Public Sub AcceptImportLeavesNoDetailsOfASlipThatFailed(ByVal bms As Integer)
        ' bms 7 runs the V7 importer and bms 1 runs the classic one, both on the sample chain.
        Dim info As IT2ShareInfo.clsShareInfo = SampleChain.Start(bms)
        Dim def As String = Path.Combine(info.DIR_CHAIN_XML, "IN_REC_DEF.xml")
        ' The shipped receive definition is switched to COMMIT_TYPE 1 in place, before either
        ' importer reads it.
        File.WriteAllText(def, File.ReadAllText(def).Replace("<COMMIT_TYPE>0</COMMIT_TYPE>", "<COMMIT_TYPE>1</COMMIT_TYPE>"))
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("ACCEPTRETURN")
        Assert.True(eng.engineStart(True))
        ' 取引番号はチェーンで一つ: 請求取引先 002 の T002 が既にある
        Assert.Equal(0, eng.executeSQL("CREATE UNIQUE INDEX AL_CHAIN_TRADE ON ACCEPT_LIST (AL_CHAIN_CD, AL_TRADE_NUMBER)"))
        ' T002 already exists for claim 002, so the received slip T002 for claim 001 breaks the
        ' unique index.
        Assert.Equal(0, eng.executeSQL("INSERT INTO ACCEPT_LIST (AL_INDEX, AL_CHAIN_CD, AL_CLAIM_CD, AL_TRADE_NUMBER) VALUES ('1', '9999', '002', 'T002')"))
        Dim recv As String = Path.Combine(info.DIR_WK, "REC20261205.csv")
        File.WriteAllLines(recv, {
            """001"",""T001"",""P1"",""B1"",""S1"",""F1"",""本店"",20261205,20261205,""1"",""りんご"",10,8,100,800",
            """001"",""T002"",""P1"",""B1"",""S1"",""F1"",""本店"",20261205,20261205,""1"",""みかん"",5,5,50,250",
            """001"",""T002"",""P1"",""B1"",""S1"",""F1"",""本店"",20261205,20261205,""2"",""ぶどう"",2,2,300,600"}, SJIS)
        ' main is declared as Object, so the same late-bound calls work on either importer class.
        Dim main As Object = If(bms = 7, CObj(New clsV7InputProcMain(info)),
            New clsInputProcMain(info.DBECTL, info.CHAIN_CODE, info.USER_CODE, info.DIR_CHAIN_XML, CType(info.HISTORY_OBJECT, IT2History.clsRegistHistory)))
        Assert.True(main.DataInputOnline(recv), main.ErrMsg)
        Assert.Contains("2行目のデータは重複しています", main.ErrMsg)
        Assert.True(eng.engineStart(True))
        Dim ds As New DataSet
        Assert.True(eng.getDataDataSet(ds, "ACCEPT_DETAILS", "SELECT AD_TRADE_NUMBER, AD_ITEM_NAME FROM ACCEPT_DETAILS ORDER BY AD_TRADE_NUMBER, AD_LINE_NO"))
        ' Only T001's detail remains; T002's details are removed when its slip fails.
        Assert.Equal(New String() {"T001:りんご"}, ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString & ":" & r(1).ToString).ToArray)
        ' 履歴に書く明細の件数 (格納:エラー): 削除した明細はエラーに数える
        Assert.Equal("1:2", main.insertChildCount & ":" & main.errChildCount)
    End Sub

    ' ---- 038 から開くレイアウト設定画面 ----

    ' 旧レイアウト設定画面 (固定長の入力ファイル構造): 識別子を画面で直接変えて閉じると、破棄してよいかを聞く
    <Fact>
    Public Sub FixedInputStructureScreenAsksBeforeDiscardingAnEditedIdentifier()
        Dim dir As String = NewDir()
        Dim info As IT2ShareInfo.clsShareInfo = ImportEnv(dir)
        ' A minimal screen definition holding only a title is enough to open the form.
        File.WriteAllText(Path.Combine(info.DIR_CHAIN_XML, "DISP_MapSetFix.xml"), "<DISP><TITLE><TITLE_NAME>レイアウト設定</TITLE_NAME></TITLE></DISP>")
        Using frm As New frmMapSetInStruct(info, "ITM")
            frm.Show()
            Application.DoEvents()
            ' Opening the form must raise no message.
            Assert.Empty(answer.Titles)
            CType(frm.Controls.Find("txtIdent2", True)(0), TextBox).Text = "X"
            Dim bar As ToolBar = CType(frm.Controls.Find("ToolBar1", True)(0), ToolBar)
            ' Toolbar button 0 is invoked by reflection. After the direct edit it must ask exactly
            ' once before discarding.
            GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, New Object() {New ToolBarButtonClickEventArgs(bar.Buttons(0))})
            Application.DoEvents()
            Assert.Equal(1, answer.Titles.Count)
            Assert.Contains("編集中です", answer.Titles(0))
        End Using
    End Sub

    ' 038 から開く V7 のレイアウト設定画面 (固定長の入力ファイル構造) も同じ: 基本レコード長を直接変えて閉じると聞く
    <Fact>
    Public Sub V7FixedInputStructureScreenAsksBeforeDiscardingAnEditedLength()
        Dim dir As String = NewDir()
        Dim info As IT2ShareInfo.clsShareInfo = ImportEnv(dir)
        File.WriteAllText(Path.Combine(info.DIR_CHAIN_XML, "DISP_MapV7SetFix.xml"), "<DISP><TITLE><TITLE_NAME>レイアウト設定</TITLE_NAME></TITLE></DISP>")
        Using frm As New FrmV7MapSetInStruct(info, "ITM")
            frm.Show()
            Application.DoEvents()
            Assert.Empty(answer.Titles)
            ' Changing the basic record length counts as an edit, in the same way the identifier
            ' does on the older screen.
            CType(frm.Controls.Find("txtBasicLength", True)(0), TextBox).Text = "30"
            Dim bar As ToolBar = CType(frm.Controls.Find("ToolBar1", True)(0), ToolBar)
            GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, New Object() {New ToolBarButtonClickEventArgs(bar.Buttons(0))})
            Application.DoEvents()
            Assert.Equal(1, answer.Titles.Count)
            Assert.Contains("編集中です", answer.Titles(0))
        End Using
    End Sub

    ' CSV 取込レイアウト画面: 外した項目を先頭の項目の上にドロップすると先頭に入る (末尾ではない)
    <Fact>
    Public Sub CsvImportMappingScreenDropOnTheFirstItemPutsItFirst()
        Dim dir As String = NewDir()
        Dim info As IT2ShareInfo.clsShareInfo = ImportEnv(dir)
        File.Copy(Path.Combine(AppMdbDir(), "..", "conf", "9999", "DISP_mapV7SetCSV.xml"), Path.Combine(info.DIR_CHAIN_XML, "DISP_mapV7SetCSV.xml"))
        Using frm As New FrmV7MapSetCSVIn(info, "ITM")
            frm.Show()
            Application.DoEvents()
            Dim used As TreeView = CType(frm.Controls.Find("TreeView1", True)(0), TreeView)
            used.SelectedNode = used.Nodes(2)
            CType(frm.Controls.Find("btnToR", True)(0), Button).PerformClick()
            ' The first node of the unused list is the delivery date that was just moved there.
            Dim node As TreeNode = CType(frm.Controls.Find("TreeView2", True)(0), TreeView).Nodes(0)
            Dim r As Rectangle = used.Nodes(0).Bounds
            ' The drop point is the centre of the first used node, in screen coordinates, which is
            ' how DragEventArgs carries them.
            Dim pt As Point = used.PointToScreen(New Point(r.X + r.Width \ 2, r.Y + r.Height \ 2))
            Dim drop As New DragEventArgs(New DataObject(node), 0, pt.X, pt.Y, DragDropEffects.Move, DragDropEffects.Move)
            ' The private DragDrop handler is called directly with the built event, standing in
            ' for a real mouse drag.
            GetType(FrmV7MapSetCSVIn).GetMethod("TreeView1_DragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, New Object() {used, drop})
            ' The dropped item lands before the node it was dropped on, not at the end of the
            ' list.
            Assert.Equal(New String() {"納品日", "商品コード", "数量", "品名"}, used.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
            frm.Close()
        End Using
    End Sub

    ' --- 出力・取込の直し ---

    ' 値札の出力: 繰返しのない値札 (最初の索引) があっても後の値札を出し、印字が先の値札もバーコードを 1 回目に置く
    <Fact>
    Public Sub PriceTagExportKeepsTagsWithoutLoopsAndPrintFirst()
        Dim dir As String = NewDir()
        Dim info As IT2ShareInfo.clsShareInfo = ImportEnv(dir)
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("ITEM")
        Assert.True(eng.engineStart(True))
        Dim today As String = Now.ToString("yyyy/MM/dd HH:mm:ss")
        ' P0 has no loop rows. P1's print loop has loop number 1 and its barcode loop has number
        ' 2.
        For Each sql As String In {
            "INSERT INTO PRICETAG_BASIS VALUES ('P0','" & CHAIN & "','0001','C0','商品０',50,'" & today & "')",
            "INSERT INTO PRICETAG_BASIS VALUES ('P1','" & CHAIN & "','0001','C1','商品１',100,'" & today & "')",
            "INSERT INTO PRICETAG_LOOP VALUES ('P1',1,'1',NULL,NULL,'PR1','印字1')",
            "INSERT INTO PRICETAG_LOOP VALUES ('P1',2,'0','4901','JAN1',NULL,NULL)"}
            Assert.Equal(0, eng.executeSQL(sql))
        Next
        ' P0 is still written, with all six loop fields empty. P1's barcode goes into the first
        ' barcode slot even though its print loop comes first.
        Assert.Equal(New String() {"""C0"",""商品０"",50,"""","""","""","""","""",""""",
                                   """C1"",""商品１"",100,""4901"",""JAN1"","""","""",""PR1"",""印字1"""},
                     ExportPriceTags(info, dir))
        ' Neither tag exceeds the repeat counts, so no message appears.
        Assert.Empty(answer.Titles)
    End Sub

    ' CSV 出力: 利用しない項目の欄は空欄一つ (後の項目は自分の欄に出る)
    <Fact>
    Public Sub ExportLeavesOneEmptyFieldForAnUnusedColumn()
        Dim dir As String = NewDir()
        WriteOutDefinition(dir)
        Dim def As String = Path.Combine(dir, "OUT_ORD_DEF.xml")
        ' Only the quantity column's USER_USED is set to 0 in the default definition, from which
        ' the user definition is then built.
        File.WriteAllText(def, File.ReadAllText(def).Replace("<ITEM_NAME>数量</ITEM_NAME><ITEM_ATTRIBUTE>1</ITEM_ATTRIBUTE><FIXED_VALUE></FIXED_VALUE><USER_USED>1", "<ITEM_NAME>数量</ITEM_NAME><ITEM_ATTRIBUTE>1</ITEM_ATTRIBUTE><FIXED_VALUE></FIXED_VALUE><USER_USED>0"))
        Dim proc As New clsOutputProc(CHAIN, "0001", dir)
        Assert.True(proc.initOutputProc("ORD", 1, 1))
        Dim outFile As String = Path.Combine(dir, "ORD.csv")
        Assert.True(proc.OutputDS2CSV(OrderData(), outFile))
        ' The unused quantity leaves one empty field, so the name stays in the third field and the
        ' fixed value in the fourth.
        Assert.Equal("""A00001"",,""商品Ａ"",""01""", File.ReadAllLines(outFile, SJIS)(0))
    End Sub

    ' 旧取込 (clsInputProcMain、062 の clsInputProc): 任意の日付項目 (属性 2) が空の行も格納する
    <Fact>
    Public Sub ClassicImportStoresARowWithABlankOptionalDate()
        Dim dir As String = NewDir()
        Dim info As IT2ShareInfo.clsShareInfo = ImportEnv(dir)
        Dim def As String = Path.Combine(info.DIR_CHAIN_XML, "IN_ITM_DEF.xml")
        ' The delivery date's attribute 9 is changed to 2, making it an optional date.
        File.WriteAllText(def, File.ReadAllText(def).Replace("<ITEM_ATTRIBUTE>9</ITEM_ATTRIBUTE>", "<ITEM_ATTRIBUTE>2</ITEM_ATTRIBUTE>"))
        Dim csv As String = Path.Combine(dir, "item.csv")
        ' Row 1 leaves the date blank, and row 2 gives it with slashes.
        File.WriteAllText(csv, """A001"",12,,""商品Ａ""" & vbCrLf & """B002"",3,2024/01/05,""ﾊﾝｶｸ""" & vbCrLf, SJIS)
        Dim main As New clsInputProcMain(info.DBECTL, CHAIN, "0001", info.DIR_CHAIN_XML, CType(info.HISTORY_OBJECT, IT2History.clsRegistHistory))
        Assert.True(main.DataInputFile("ITM", 1, csv), main.ErrMsg)
        Assert.Equal(2, ItemRows(info).Rows.Count)
    End Sub

    ' 固定長出力: ファイルヘッダ・フッタ (RECORD_NO 1 / 7) と伝票フッタ (6) は、同じ値の行が続く間は一つだけ書く
    <Fact>
    Public Sub FixedLengthExportWritesOneFileHeaderAndFooterAndOneFooterPerList()
        Dim dir As String = NewDir()
        WriteOutDefinition(dir)
        Dim def As String = Path.Combine(dir, "OUT_ORD_DEF.xml")
        ' rec builds a record definition with a single 6-byte field, starting at byte 2, filled
        ' from the given CSV column.
        Dim rec = Function(no As Integer, ident As String, csvNo As String) As String
                      Return "<FIX_RECORD_INFO><RECORD_NAME>R" & no & "</RECORD_NAME><RECORD_NO>" & no & "</RECORD_NO><RECORD_USER_USED>1</RECORD_USER_USED><RECORD_USED_MUST>1</RECORD_USED_MUST><RECORD_IDENT>" & ident &
                             "</RECORD_IDENT><RECORD_LENGTH>20</RECORD_LENGTH></FIX_RECORD_INFO><RECORD_DETAILS><RECORD_NO>" & no & "</RECORD_NO><CSV_NO>" & csvNo &
                             "</CSV_NO><COLUMN_START>002</COLUMN_START><COLUMN_LENGTH>6</COLUMN_LENGTH><COLUMN_ATTRIBUTE>0</COLUMN_ATTRIBUTE><FEW_LENGTH>0</FEW_LENGTH></RECORD_DETAILS>"
                  End Function
        ' Header H (record 1) and trailer T (record 7) carry column 4, the fixed "01". Slip footer
        ' F (record 6) carries the trade number.
        File.WriteAllText(def, File.ReadAllText(def).Replace("</OUTPUT_DEFINE>", rec(1, "H", "004") & rec(6, "F", "001") & rec(7, "T", "004") & "</OUTPUT_DEFINE>"))
        Dim proc As New clsOutputProc(CHAIN, "0001", dir)
        Assert.True(proc.initOutputProc("ORD", 1, 2))
        Dim outFile As String = Path.Combine(dir, "ORD.fix")
        Assert.True(proc.OutputDS2FIX(OrderData(), outFile))
        ' The file gets one H first and one T last, plus one F after each slip's details, for nine
        ' records in all.
        Assert.Equal(New String() {"H01                 ", "BA00001             ", "D商品Ａ    00125    ", "Dﾊﾝｶｸ      00030    ", "FA00001             ",
                                   "BB00002             ", "D長い長い商01000    ", "FB00002             ", "T01                 "},
                     File.ReadAllLines(outFile, SJIS))
    End Sub

    ' 旧取込 (062 の clsInputProc): 固定値の項目が先にあっても、後の項目の属性チェックを行う
    <Fact>
    Public Sub ClassicImportChecksItemsAfterAFixedValueItem()
        Dim dir As String = NewDir()
        Dim info As IT2ShareInfo.clsShareInfo = ImportEnv(dir)
        Dim def As String = Path.Combine(info.DIR_CHAIN_XML, "IN_ITM_DEF.xml")
        ' An input column 000 becomes a fixed-value column by setting INPUT_TYPE 1 and FIXED_VALUE
        ' 0001.
        Dim fixedItem As String = InColumn("000", "利用者", 0, 10, "IL_USER_CD").Replace("<INPUT_TYPE>0<", "<INPUT_TYPE>1<").Replace("<FIXED_VALUE></FIXED_VALUE>", "<FIXED_VALUE>0001</FIXED_VALUE>")
        Dim text As String = File.ReadAllText(def)
        ' The fixed column is inserted before the first input column, ahead of every item that is
        ' checked.
        File.WriteAllText(def, text.Insert(text.IndexOf("<INPUT_COLUMN>"), fixedItem))
        Dim csv As String = Path.Combine(dir, "item.csv")
        ' The quantity X3 must still be found non-numeric, even though a fixed-value item now
        ' comes first.
        File.WriteAllText(csv, """A001"",X3,20240105,""商品Ａ""" & vbCrLf, SJIS)
        Dim main As New clsInputProcMain(info.DBECTL, CHAIN, "0001", info.DIR_CHAIN_XML, CType(info.HISTORY_OBJECT, IT2History.clsRegistHistory))
        Assert.False(main.DataInputFile("ITM", 1, csv))
        Assert.Contains("数値以外", main.ErrMsg)
        Assert.Equal(0, ItemRows(info).Rows.Count)
    End Sub

End Class
