Imports System.IO
Imports System.Text
Imports Xunit
Imports PrivoLia

Public Class PrivoLiaTests

    Private Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding("Shift_JIS")
    Private Const CHAIN As String = "4900000000001"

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

    Private Shared Function OutColumn(ByVal no As String, ByVal name As String, ByVal attr As Integer, ByVal dbCol As String, Optional ByVal fixed As String = "") As String
        Return "<OUTPUT_COLUMN><OUTPUT_TYPE>" & If(fixed = "", "0", "1") & "</OUTPUT_TYPE><CSV_NO>" & no & "</CSV_NO><ITEM_NAME>" & name &
               "</ITEM_NAME><ITEM_ATTRIBUTE>" & attr & "</ITEM_ATTRIBUTE><FIXED_VALUE>" & fixed & "</FIXED_VALUE><USER_USED>1</USER_USED><USER_NO_SET>0</USER_NO_SET><OUTPUT_DB_COLUMN>" &
               dbCol & "</OUTPUT_DB_COLUMN></OUTPUT_COLUMN>"
    End Function

    ' FILE_INOUT.xml と ORD の出力定義 (CSV 4 項目 + 固定長レイアウト)
    Private Shared Sub WriteOutDefinition(ByVal dir As String)
        File.WriteAllText(Path.Combine(dir, "FILE_INOUT.xml"),
            "<FILE_INOUT><IN_OUT_DEFINE><DATA_ID>ORD</DATA_ID><DATA_NAME>発注</DATA_NAME><PROC_TYPE>1</PROC_TYPE><IN_OUT>2</IN_OUT>" &
            "<DATA_DEF_FILE>OUT_ORD_DEF.xml</DATA_DEF_FILE><DATA_USR_FILE>OUT_ORD_USR.xml</DATA_USR_FILE><DATA_USR_FIX_FILE>OUT_ORD_USR_FIX.xml</DATA_USR_FIX_FILE><PROC_NO>1</PROC_NO></IN_OUT_DEFINE></FILE_INOUT>")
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
        Assert.True(proc.initOutputProc("ORD", 1, 1))
        Dim outFile As String = Path.Combine(dir, "ORD.csv")
        Assert.True(proc.OutputDS2CSV(OrderData(), outFile))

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
        Assert.Equal(5 * 22, bytes.Length)
        Assert.Equal(New String() {"BA00001             ", "D商品Ａ    00125    ", "Dﾊﾝｶｸ      00030    ",
                                   "BB00002             ", "D長い長い商01000    "},
                     File.ReadAllLines(outFile, SJIS))
        Assert.False(File.Exists(outFile & ".tmp"))
    End Sub

    <Fact>
    Public Sub BusyDialogShowsOnItsThreadAndEnds()
        Dim disp As New clsThreadDisplay
        Dim sw As Stopwatch = Stopwatch.StartNew()
        disp.DisplayStartProc()
        disp.DisplayEndProc()
        Assert.True(sw.Elapsed.TotalSeconds < 20)
    End Sub

    Private Shared Function InColumn(ByVal no As String, ByVal name As String, ByVal attr As Integer, ByVal maxLen As Integer, ByVal dbCol As String,
                                     Optional ByVal textType As String = "", Optional ByVal must As Integer = 0) As String
        Return "<INPUT_COLUMN><INPUT_TYPE>0</INPUT_TYPE><CSV_NO>" & no & "</CSV_NO><ITEM_NAME>" & name & "</ITEM_NAME><ITEM_ATTRIBUTE>" & attr &
               "</ITEM_ATTRIBUTE><ITEM_MAX_LENGTH>" & maxLen & "</ITEM_MAX_LENGTH><ITEM_MUST>" & must & "</ITEM_MUST><USER_USED>1</USER_USED><USER_NO_SET>0</USER_NO_SET>" &
               "<INPUT_DB_COLUMN>" & dbCol & "</INPUT_DB_COLUMN><INPUT_DB_RELATION>0</INPUT_DB_RELATION><UPDATE_FLG>1</UPDATE_FLG><TEXT_TYPE>" & textType & "</TEXT_TYPE></INPUT_COLUMN>"
    End Function

    ' 取込の属性チェック: 数値 (半角・桁数)、日付 (YYYYMMDD)、文字 (文字数、全角のみ / 半角のみ)
    <Fact>
    Public Sub ImportAttributeCheckRejectsBadNumbersDatesAndText()
        Dim dir As String = NewDir()
        Dim def As String = Path.Combine(dir, "IN_DEF.xml")
        File.WriteAllText(def, "<INPUT_DEFINE><CSV_INFO><CSV_LENGTH>5</CSV_LENGTH></CSV_INFO>" &
            InColumn("001", "数量", 1, 5, "QTY") & InColumn("002", "納品日", 9, 8, "DLV") & InColumn("003", "コード", 0, 4, "CD", "1") &
            InColumn("004", "品名", 0, 5, "NM", "0") & InColumn("005", "備考", 0, 6, "RM") & "</INPUT_DEFINE>")
        Dim ixml As New clsInputXml(def)
        Assert.True(ixml.initInputXml())
        Dim items() As DataRow = Nothing
        Assert.True(ixml.getColumnDataRowArray(items, 99))
        Dim proc As New clsV7InputProc(New IT2ShareInfo.clsShareInfo)

        Dim check = Function(line As String) As String
                        Dim errs As New ArrayList
                        If proc.AttributeCheck(ixml, items, line.Split(","c), 3, errs, 1) Then Return ""
                        Return CStr(errs(0))
                    End Function

        Assert.Equal("", check("12.5,20240229,AB12,商品,ｶﾅ備考"))
        Assert.Equal("", check(",0,,,"))
        Assert.Contains("数値以外", check("1O,20240101,A,品,"))
        Assert.NotEqual("", check("１２,20240101,A,品,"))
        Assert.Contains("最大入力桁数", check("1234.56,20240101,A,品,"))
        Assert.Contains("3行目", check("1234.56,20240101,A,品,"))
        Assert.Contains("[YYYYMMDD]形式ではありません", check("1,2024011,A,品,"))
        Assert.Contains("[YYYYMMDD]形式ではありません", check("1,20240230,A,品,"))
        Assert.Contains("全角文字（または全角スペース）", check("1,20240101,Ａ1,品,"))
        Assert.Contains("半角文字（または半角スペース）", check("1,20240101,A,品A,"))
        Assert.Contains("最大入力文字数", check("1,20240101,A,品,1234567"))
    End Sub

    ' Shift_JIS のバイト単位の切り出し・詰め (固定長の読み書きが使う)
    <Fact>
    Public Sub ByteHelpersCountShiftJisBytes()
        Dim cmf As New clsCommonFunc
        Assert.Equal(7, cmf.LenB("ｱ商品Ａ"))
        Assert.Equal("商品", cmf.MidB("ｱ商品Ａ", 2, 4))
        Assert.Equal("ｱ商", cmf.LeftB("ｱ商品Ａ", 3))
        Assert.Equal("品Ａ", cmf.RightB("ｱ商品Ａ", 4))
        Assert.Equal("商品  ", cmf.RPadB("商品", 6))
        Assert.Equal("商品", cmf.RPadB("商品Ａ", 4))
        Assert.Equal("D商品 X", cmf.ByteInsert("D     X", "商品", 1))
    End Sub

End Class
