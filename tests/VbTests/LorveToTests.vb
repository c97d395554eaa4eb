Imports System.IO
Imports Xunit

' 002_LorveTo（受領・返品・ピッキング・売掛）を、Jet OLE DB の代替（stubs/OleDb）上の IT2data1.mdb
' （app/mdb/IT2data1.sql の表）に対して動かす。
Public Class LorveToTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "LorveToTests_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly info As New IT2ShareInfo.clsShareInfo

    Public Sub New()
        Directory.CreateDirectory(dir)
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(root, "app", "mdb", "IT2data1.sql"))
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        File.Copy(Path.Combine(root, "app", "mdb", "IT2data1.sql"), Path.Combine(dir, "IT2data1.sql"))
        File.WriteAllText(Path.Combine(dir, "sysconf.xml"),
            "<SYSCONF><DB_CONTROL><DB_KEY>IT2data1</DB_KEY><MDB_FILE>IT2data1.mdb</MDB_FILE></DB_CONTROL>" &
            "<DB_DEFAULT_WHERE><TABLE_KEY>ACCEPT_LIST</TABLE_KEY><CHAIN_COLUMN>AL_CHAIN_CD</CHAIN_COLUMN><USER_COLUMN>AL_CLAIM_CD</USER_COLUMN></DB_DEFAULT_WHERE>" &
            "<DB_ENGINE><ENGINE_NAME>ACCEPTRETURN</ENGINE_NAME><SQL_FILE_NAME>SQL_ACCEPTRETURN.xml</SQL_FILE_NAME><DB_KEY>IT2data1</DB_KEY></DB_ENGINE></SYSCONF>")
        File.WriteAllText(Path.Combine(dir, "SQL_ACCEPTRETURN.xml"), "<SQL_DEFINE><SQL><SQL_ID>ACCEPT_LIST</SQL_ID><TABLE_NAME>ACCEPT_LIST</TABLE_NAME></SQL></SQL_DEFINE>")
        ' 表示中ダイアログを出さない設定ファイル（DIR_XML & "NonDisplay.xml"）
        File.WriteAllText(Path.Combine(dir, "NonDisplay.xml"), "<x/>")
        info.DBECTL = New ZenmeRa.clsDBEngineCtl(Path.Combine(dir, "sysconf.xml"))
        info.DBECTL.setMDBPath(dir)
        info.DBECTL.setSQLPath(dir)
        Assert.True(info.DBECTL.setEngine())
        info.DIR_XML = dir & Path.DirectorySeparatorChar
        info.DIR_WK = dir
        info.CHAIN_CODE = "9999"
        info.CREDITSALE_MODE = 0
        info.CREDITSALE_KEY1 = ""
        info.CREDITSALE_KEY2 = ""
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Directory.Delete(dir, True)
        Catch
        End Try
    End Sub

    Private Function Db() As TelteVik.clsdbctl
        Dim e As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("ACCEPTRETURN")
        If Not e.engineStatus Then e.engineStart(True)
        Return info.DBECTL.getDBctl("IT2data1")
    End Function

    Private Sub Exec(ByVal sql As String)
        Assert.Equal(0, Db().Execute(sql))
    End Sub

    Private Function Query(ByVal sql As String) As DataTable
        Db()
        Dim ds As New DataSet
        Assert.True(info.DBECTL.getEngine("ACCEPTRETURN").getDataDataSet(ds, "T", sql), info.DBECTL.getEngine("ACCEPTRETURN").ERR_MSG)
        Return ds.Tables("T")
    End Function

    ' 伝票 T001: 出荷 10 個 1000 円、受領 8 個 800 円（数量差異あり）
    Private Sub SeedShipAndAccept(ByVal acceptQuant As Integer, ByVal acceptPrice As Integer)
        Exec("INSERT INTO ORDERSHIP_LIST (OL_INDEX, OL_CHAIN_CD, OL_PAYER_CD, OL_BUYER_CD, OL_TRADE_NUMBER, OL_FINL_DELV_CD, OL_CLAIM_CD, OL_SELLER_CD, OL_FINL_DELV_DATE, " &
             "OL_SHIP_QUANT_TOTAL, OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL, OL_SHIP_AMOUNT_SELL_PRICE_TOTAL, OL_SHIP_TAX_TOTAL, OL_SHIP_UNITQUANT_TOTAL, OL_TAX_RATE, OL_SHIPTRANS_DATE) " &
             "VALUES ('O1','9999','P1','B1','T001','F1','C1','S1',20261201,10,1000,1500,100,10,10,'2026/12/01 10:00:00')")
        Exec("INSERT INTO ORDERSHIP_DETAILS (OD_INDEX, OD_CHAIN_CD, OD_TRADE_NUMBER, OD_LINE_NO, OD_SHIP_QUANT, OD_SHIP_AMOUNT_ORIGNL_PRICE) VALUES ('O1','9999','T001',1,10,1000)")
        Exec("INSERT INTO ACCEPT_LIST (AL_INDEX, AL_CHAIN_CD, AL_PAYER_CD, AL_BUYER_CD, AL_TRADE_NUMBER, AL_FINL_DELV_CD, AL_CLAIM_CD, AL_SELLER_CD, AL_FINL_DELV_DATE, " &
             "AL_TRANS_OWNERSHIP_DATE, AL_QUANT_TOTAL, AL_AMOUNT_ORIGNL_PRICE_TOTAL, AL_AMOUNT_SELL_PRICE_TOTAL, AL_TAX_TOTAL, AL_ORDERUNIT_QUANT_TOTAL, AL_TAX_RATE) " &
             "VALUES ('A1','9999','P1','B1','T001','F1','C1','S1',20261201,20261201," & acceptQuant & "," & acceptPrice & ",1200,80,8,10)")
        Exec("INSERT INTO ACCEPT_DETAILS (AD_INDEX, AD_CHAIN_CD, AD_TRADE_NUMBER, AD_LINE_NO, AD_SHIP_QUANT, AD_ACCEPT_QUANT, AD_AMOUNT_ORIGNL_PRICE) VALUES ('A1','9999','T001',1,10," & acceptQuant & "," & acceptPrice & ")")
    End Sub

    ' 売掛データ作成：受領と出荷から売掛ヘッダ・明細を作り、元データに売掛抽出日時を押す。
    ' 受領計が出荷計と違えば状況 3（差異）、同じなら 2。
    <Theory>
    <InlineData(8, 800, "3")>
    <InlineData(10, 1000, "2")>
    Public Sub CreditSaleDataFromAcceptAndShipment(ByVal quant As Integer, ByVal price As Integer, ByVal status As String)
        SeedShipAndAccept(quant, price)
        Dim c As New LorveTo.CreateCreditSaleData(info)
        Assert.True(c.CreateData(), c.ERRMSG)

        Dim cl As DataTable = Query("SELECT CL_INDEX, CL_TRADE_NUMBER, CL_QUANT_TOTAL_ACCEPT, CL_QUANT_TOTAL_SHIP, CL_QUANT_TOTAL_INVOICE, CL_ORIGNLPRICE_TOTAL_INVOICE, CL_STATUS FROM CREDITSALE_LIST")
        Assert.Equal(1, cl.Rows.Count)
        Assert.Equal("T001", cl.Rows(0)("CL_TRADE_NUMBER"))
        Assert.Equal(CDec(quant), CDec(cl.Rows(0)("CL_QUANT_TOTAL_INVOICE")))
        Assert.Equal(CDec(price), CDec(cl.Rows(0)("CL_ORIGNLPRICE_TOTAL_INVOICE")))
        Assert.Equal(10D, CDec(cl.Rows(0)("CL_QUANT_TOTAL_SHIP")))
        Assert.Equal(status, CStr(cl.Rows(0)("CL_STATUS")))
        Assert.Equal(1, Query("SELECT CD_INDEX FROM CREDITSALE_DETAILS").Rows.Count)
        Assert.Equal(0, Query("SELECT AL_INDEX FROM ACCEPT_LIST WHERE AL_CREDITSALE_DATE IS NULL").Rows.Count)
        Assert.Equal(0, Query("SELECT OL_INDEX FROM ORDERSHIP_LIST WHERE OL_CREDITSALE_DATE IS NULL").Rows.Count)
    End Sub

End Class
