Imports System.IO
Imports IT2ShareInfo
Imports SelsaRex
Imports Xunit

Public Class SelsaRexTests

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)

    Public Sub New()
        Directory.CreateDirectory(dir)
    End Sub

    Private Function write(name As String, text As String) As String
        Dim p As String = Path.Combine(dir, name)
        File.WriteAllText(p, text)
        Return p
    End Function

    Private Function xsd(table As String, ParamArray cols() As String) As String
        Dim ds As New DataSet("PRINT")
        Dim t As DataTable = ds.Tables.Add(table)
        For Each c As String In cols
            t.Columns.Add(c)
        Next
        Dim p As String = Path.Combine(dir, table & ".xsd")
        ds.WriteXmlSchema(p)
        Return p
    End Function

    ' 帳票定義(REPORT_SET_FILE)を SYSCONF から引き、DB項目をXSD項目へ移し、コードリストで名称に変える
    <Fact>
    Public Sub PrintOutProcMapsDbRowsToTheReportSchemaThroughTheDefinition()
        write("SYSCONF.xml", "<SYSCONF><REPORT><REPORT_ID>R1</REPORT_ID><REPORT_SET_FILE>R1_DEF.xml</REPORT_SET_FILE></REPORT></SYSCONF>")
        write("R1_DEF.xml", "<REPORT_DEFINE><REPORT><REPORT_ID>R1</REPORT_ID><XSD_FILE>R1.xsd</XSD_FILE><RPT_FILE>R1.rpt</RPT_FILE>" &
              "<GN_SET_FILE>GN.xml</GN_SET_FILE></REPORT>" &
              "<DATA_MAP><DB_COLUMN>OL_TRADE_NUMBER</DB_COLUMN><XSD_COLUMN>DENPYO_NO</XSD_COLUMN></DATA_MAP>" &
              "<DATA_MAP><DB_COLUMN>OL_DELV_SERVICE_CD</DB_COLUMN><XSD_COLUMN>BIN</XSD_COLUMN>" &
              "<CODE_LIST_NAME>BIN_LIST</CODE_LIST_NAME><CODE_KEY>DELV</CODE_KEY><CODE_SPLIT>1</CODE_SPLIT></DATA_MAP>" &
              "<CODE_LIST><CODE_LIST_NAME>BIN_LIST</CODE_LIST_NAME><CODE_LIST_FILE>CODE.xml</CODE_LIST_FILE></CODE_LIST></REPORT_DEFINE>")
        write("CODE.xml", "<CODE><CODE_LIST><LIST_KEY>DELV</LIST_KEY><ITEM_KEY>01</ITEM_KEY><ITEM_VALUE1>朝便</ITEM_VALUE1></CODE_LIST></CODE>")
        xsd("R1", "DENPYO_NO", "BIN")
        write("R1.rpt", "R1")
        Dim info As New clsShareInfo
        info.DIR_CHAIN_XML = dir
        info.DIR_CHAIN_XSD = dir
        info.DIR_CHAIN_RPT = dir
        Dim proc As New clsPrintOutProc(info)
        Assert.True(proc.initPrint("R1"), proc.ERR_MSG)
        Assert.Equal(Path.Combine(dir, "GN.xml"), proc.strSettingFile)

        Dim db As New DataSet
        Dim t As DataTable = db.Tables.Add("ORDER")
        t.Columns.Add("OL_TRADE_NUMBER")
        t.Columns.Add("OL_DELV_SERVICE_CD")
        t.Rows.Add("000123", "01")
        t.Rows.Add("000124", DBNull.Value)
        Assert.True(proc.setXsdDsFromSimgleDs(db), proc.ERR_MSG)
        Dim rows As DataRowCollection = proc.printDs.Tables(0).Rows
        Assert.Equal(2, rows.Count)
        Assert.Equal("000123", rows(0)("DENPYO_NO"))
        Assert.Equal("01:朝便", rows(0)("BIN"))
        Assert.Equal("", rows(1)("BIN"))
    End Sub

    <Fact>
    Public Sub InitPrintRefusesAReportWhoseLayoutFileIsMissing()
        write("SYSCONF.xml", "<SYSCONF><REPORT><REPORT_ID>R2</REPORT_ID><REPORT_SET_FILE>R2_DEF.xml</REPORT_SET_FILE></REPORT></SYSCONF>")
        write("R2_DEF.xml", "<REPORT_DEFINE><REPORT><XSD_FILE>R2.xsd</XSD_FILE><RPT_FILE>R2.rpt</RPT_FILE></REPORT></REPORT_DEFINE>")
        xsd("R2", "A")
        Dim info As New clsShareInfo
        info.DIR_CHAIN_XML = dir
        info.DIR_CHAIN_XSD = dir
        info.DIR_CHAIN_RPT = dir
        Dim proc As New clsPrintOutProc(info)
        Assert.False(proc.initPrint("R2"))
        Assert.Contains("R2.rpt", proc.ERR_MSG)
        Assert.False(proc.initPrint("NONE"))
    End Sub

    ' バーコード読取票: 商品コードごとに1行、その商品コードの Code39 画像を BARCODE_IMAGE に入れる
    <Fact>
    Public Sub BarCodeListDrawsTheItemCodeOfEachRow()
        Dim schema As String = xsd("BARCODE", "OD_ORDER_ITEM_CD", "OL_SELLER_CD")
        Dim ds As New DataSet
        ds.ReadXmlSchema(schema)
        ds.Tables(0).Columns.Add("BARCODE_IMAGE", GetType(Byte()))
        ds.WriteXmlSchema(schema)
        Dim src As New DataSet
        Dim t As DataTable = src.Tables.Add("ORDER")
        For Each c As String In {"OL_SELLER_CD", "OL_FINL_DELV_DATE", "OL_DELV_SERVICE_CD", "OL_DISP_SPACE_CD", "OD_ORDER_ITEM_CD"}
            t.Columns.Add(c)
        Next
        t.Rows.Add("S2", "20240101", "1", DBNull.Value, "ITEM0002")
        t.Rows.Add("S1", "20240101", "1", DBNull.Value, "ITEM0001")

        Dim list As New clsBarCodeList(Path.Combine(dir, "none.xml"))
        list.workDir = dir
        Dim printDs As DataSet = Nothing
        Assert.True(list.setXsd(src, schema, printDs))
        Dim rows As DataRowCollection = printDs.Tables(0).Rows
        Assert.Equal(2, rows.Count)
        Dim reader As New ZXing.BarcodeReader
        reader.Options.TryHarder = True
        reader.Options.PossibleFormats = New List(Of ZXing.BarcodeFormat) From {ZXing.BarcodeFormat.CODE_39}
        For i As Integer = 0 To 1
            Using bmp As New Bitmap(New MemoryStream(CType(rows(i)("BARCODE_IMAGE"), Byte())))
                Assert.Equal(rows(i)("OD_ORDER_ITEM_CD"), reader.Decode(bmp).Text)
            End Using
        Next
        Assert.Equal("ITEM0001", rows(0)("OD_ORDER_ITEM_CD"))
    End Sub

End Class
