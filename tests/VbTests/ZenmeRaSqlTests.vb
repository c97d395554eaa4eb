' Builds a throwaway folder holding a sysconf file with one database key, one default-where table
' and one engine, plus that engine's SQL definition file. It then checks that clsDBEngineCtl ties
' them together and that clsSQLEdit turns a definition row and a condition table into SELECT text.
Imports System.IO
Imports Xunit
Imports ZenmeRa

Public Class ZenmeRaSqlTests

    <Fact>
    Public Sub EngineControlReadsSysconfAndBuildsSqlFromDefinitions()
        ' A new GUID folder per run keeps runs apart; the folder is not removed afterwards.
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, "sysconf.xml"),
            "<SYSCONF><DB_CONTROL><DB_KEY>M</DB_KEY><MDB_FILE>quateRen.mdb</MDB_FILE></DB_CONTROL>" &
            "<DB_DEFAULT_WHERE><TABLE_KEY>SELLER_MASTER</TABLE_KEY><CHAIN_COLUMN>SM_CHAIN_CD</CHAIN_COLUMN><USER_COLUMN>SM_USER_CD</USER_COLUMN></DB_DEFAULT_WHERE>" &
            "<DB_ENGINE><ENGINE_NAME>MASTER</ENGINE_NAME><DB_KEY>M</DB_KEY><SQL_FILE_NAME>SQL_MASTER.xml</SQL_FILE_NAME></DB_ENGINE></SYSCONF>")
        File.WriteAllText(Path.Combine(dir, "SQL_MASTER.xml"),
            "<SQL_DEFINE><SQL><SQL_ID>MENU_USER_LIST</SQL_ID><TABLE_NAME>SELLER_MASTER</TABLE_NAME>" &
            "<SELECT>SM_USER_CD,SM_USER_NAME</SELECT><WHERE>SM_DEL_FLG = 0</WHERE><ORDER_BY>SM_USER_CD</ORDER_BY></SQL></SQL_DEFINE>")
        Dim ctl As New clsDBEngineCtl(Path.Combine(dir, "sysconf.xml"))
        ' The MDB and SQL paths are set before setEngine, so MDB_FILE and SQL_FILE_NAME are
        ' resolved against dir, and strDBpath is dir joined with quateRen.mdb.
        ctl.setMDBPath(dir)
        ctl.setSQLPath(dir)
        Assert.True(ctl.setEngine())
        Dim be As clsBaseEngine = ctl.getEngine("MASTER")
        Assert.Equal("SM_CHAIN_CD", be.getChainCodeDBColumn("SELLER_MASTER"))
        Assert.Equal(Path.Combine(dir, "quateRen.mdb"), ctl.getDBctl("M").strDBpath)

        Dim dr As DataRow = Nothing
        Assert.True(be.makeDataRowSelect(dr, "MENU_USER_LIST"))
        Dim before As New WeldeVio.IT2EXHashTable
        ' This condition becomes a quoted equality placed before the definition's own WHERE text
        ' and joined to it with AND.
        before.Add("SM_CHAIN_CD", "4900000000001")
        Dim sql As String = New clsSQLEdit().makeSQLSelect(dr, before, New WeldeVio.IT2EXHashTable)
        ' Runs of whitespace are collapsed first, so only the tokens and their order are compared.
        Assert.Equal("SELECT SM_USER_CD,SM_USER_NAME FROM SELLER_MASTER WHERE SM_CHAIN_CD='4900000000001' AND SM_DEL_FLG = 0 ORDER BY SM_USER_CD",
                     Text.RegularExpressions.Regex.Replace(sql, "\s+", " ").Trim)
    End Sub

End Class
