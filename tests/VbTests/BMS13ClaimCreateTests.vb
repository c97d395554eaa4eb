' Each test builds a throwaway install. The constructor climbs from the test binary folder until
' it finds app/mdb/IT2data1.sql, copies the chain 9999 settings and every .sql schema into a new
' temp folder, points clsShareInfo at it and loads the engines; Dispose stops them and removes the
' folder. Test rows go straight into ACCEPT_LIST through the IT2data1 database control, and
' results are read back through the INVOICEPAYMENT engine.
Imports System.IO
Imports Xunit

' 024_BMS13ClaimCreate（請求元データ作成）を、サンプルチェーン 9999 の設定（GN_ClaimCreate.xml、SQL_INVOICEPAYMENT.xml）と
' IT2data1.mdb（stubs/OleDb の SQLite）で動かす。
Public Class BMS13ClaimCreateTests
    Implements IDisposable

    ''' <summary>
    ''' Each instance gets a new GUID, and xUnit makes one instance per test, so no two tests share
    ''' files or data.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "BMS13ClaimCreateTests_" & Guid.NewGuid.ToString("N"))
    Private ReadOnly info As New IT2ShareInfo.clsShareInfo

    Public Sub New()
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(root, "app", "mdb", "IT2data1.sql"))
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim conf As String = Path.Combine(dir, "conf"), mdb As String = Path.Combine(dir, "mdb")
        Directory.CreateDirectory(conf)
        Directory.CreateDirectory(mdb)
        For Each f As String In Directory.GetFiles(Path.Combine(root, "app", "conf", "9999"))
            File.Copy(f, Path.Combine(conf, Path.GetFileName(f)))
        Next
        For Each f As String In Directory.GetFiles(Path.Combine(root, "app", "mdb"), "*.sql")
            File.Copy(f, Path.Combine(mdb, Path.GetFileName(f)))
        Next
        ' 表示中ダイアログを出さない（DIR_XML & "NonDisplay.xml"）
        File.WriteAllText(Path.Combine(dir, "NonDisplay.xml"), "<x/>")
        ' DIR_XML and DIR_WK end in a separator because callers append file names to them
        ' directly.
        info.DIR_XML = dir & Path.DirectorySeparatorChar
        info.DIR_WK = dir & Path.DirectorySeparatorChar
        info.DIR_CHAIN_XML = conf
        info.CHAIN_CODE = "9999"
        info.USER_CODE = "U01"
        info.DBECTL = New ZenmeRa.clsDBEngineCtl(Path.Combine(conf, "sysconf.xml"))
        info.DBECTL.setMDBPath(mdb)
        info.DBECTL.setSQLPath(conf)
        Assert.True(info.DBECTL.setEngine())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Engines are stopped before the delete so the database files are released; a failed
        ' delete is ignored.
        info.DBECTL.AllEngineStop()
        Try
            Directory.Delete(dir, True)
        Catch
        End Try
    End Sub

    Private Function Db() As TelteVik.clsdbctl
        Dim e As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("INVOICEPAYMENT")
        ' Both SeedAccept and Query come through here, so the engine is running before either
        ' touches the database.
        If Not e.engineStatus Then e.engineStart(True)
        Return info.DBECTL.getDBctl("IT2data1")
    End Function

    Private Function Query(ByVal sql As String) As DataTable
        Dim ds As New DataSet
        Db()
        Assert.True(info.DBECTL.getEngine("INVOICEPAYMENT").getDataDataSet(ds, "T", sql))
        Return ds.Tables("T")
    End Function

    Private Sub SeedAccept(ByVal index As String, ByVal claimCd As String, ByVal price As Integer)
        ' SeedAccept("A1", "U01", 1000) stores trade number TA1, amount 1000 and tax 1000 \ 10 =
        ' 100, the values the first test checks.
        Assert.Equal(0, Db().Execute("INSERT INTO ACCEPT_LIST (AL_INDEX, AL_CHAIN_CD, AL_PAYER_CD, AL_BUYER_CD, AL_TRADE_NUMBER, AL_CLAIM_CD, AL_CLAIM_GLN, " &
            "AL_SHIPLOC_CD, AL_TRANS_OWNERSHIP_DATE, AL_AMOUNT_ORIGNL_PRICE_TOTAL, AL_TAX_TOTAL, AL_TAX_RATE) VALUES ('" & index & "','9999','P1','B1','T" & index & "','" &
            claimCd & "','G1','S1',20261201," & price & "," & price \ 10 & ",'10')"))
    End Sub

    ' 請求書作成：このユーザーの受領伝票から請求元データ（INVOICE_SOURCE）を作る。二度目は作り済みの伝票を作らない。
    <Fact>
    Public Sub ClaimCreateFillsInvoiceRowsFromAcceptedSlips()
        SeedAccept("A1", "U01", 1000)
        SeedAccept("A2", "U01", 500)
        ' A3 belongs to another user code, so only A1 and A2 may come out.
        SeedAccept("A3", "U99", 700)

        ' Settings are read and checked before the invoice data is prepared and the claim is
        ' created.
        Dim ci As New BMS13ClaimCreate.clsClaimCreateInfo(info)
        Assert.True(ci.GetSettingInfo())
        Assert.True(ci.SettingCheck(), ci.ERR_MSG)
        Call New BMS13ClaimCreate.clsDBControl(ci).CreateInvoiceData()
        Assert.True(New BMS13ClaimCreate.clsClaimCreate(info).ClaimCreate())

        Dim t As DataTable = Query("SELECT IS_SRC_INDEX, IS_USER_CD, IS_TRADE_NUMBER, IS_CLAIM_PRICE, IS_TOTAL_TAX, IS_CLAIM_SIGN, IS_STATUS, IS_SEND_DATE FROM INVOICE_SOURCE ORDER BY IS_SRC_INDEX")
        Assert.Equal(2, t.Rows.Count)
        Assert.Equal("A1", CStr(t.Rows(0)("IS_SRC_INDEX")))
        Assert.Equal("TA1", CStr(t.Rows(0)("IS_TRADE_NUMBER")))
        Assert.Equal("U01", CStr(t.Rows(0)("IS_USER_CD")))
        Assert.Equal(1000D, CDec(t.Rows(0)("IS_CLAIM_PRICE")))
        Assert.Equal(100D, CDec(t.Rows(0)("IS_TOTAL_TAX")))
        Assert.Equal("+", CStr(t.Rows(0)("IS_CLAIM_SIGN")))
        Assert.Equal(0, CInt(t.Rows(0)("IS_STATUS")))
        Assert.True(IsDBNull(t.Rows(0)("IS_SEND_DATE")))
        Assert.Equal("A2", CStr(t.Rows(1)("IS_SRC_INDEX")))
    End Sub

    ' 設定：使わない設定（USED FALSE）は何もせず成功、使う設定で SQL_ID が欠けていれば失敗（どちらも行を作らない）。
    <Theory>
    <InlineData("FALSE", "INVOICE_SOURCE_INSERT", True)>
    <InlineData("TRUE", "", False)>
    Public Sub SettingsGateTheCreation(ByVal used As String, ByVal insertId As String, ByVal expected As Boolean)
        Dim gn As String = Path.Combine(info.DIR_CHAIN_XML, "GN_ClaimCreate.xml")
        ' Replace rewrites every <VALUE>TRUE</VALUE> in the file and then the insert SQL ID,
        ' giving the two cases: not used, or used with an empty SQL ID.
        File.WriteAllText(gn, File.ReadAllText(gn).Replace("<VALUE>TRUE</VALUE>", "<VALUE>" & used & "</VALUE>").Replace("<VALUE>INVOICE_SOURCE_INSERT</VALUE>", "<VALUE>" & insertId & "</VALUE>"))
        SeedAccept("A1", "U01", 1000)

        Assert.Equal(expected, New BMS13ClaimCreate.clsClaimCreate(info).ClaimCreate())
        ' Both cases must leave INVOICE_SOURCE empty.
        Assert.Equal(0, Query("SELECT IS_SRC_INDEX FROM INVOICE_SOURCE").Rows.Count)
    End Sub

End Class
