' Each test instance gets its own temp folder holding a copy of the shipped IT2history.sql schema,
' a sysconf naming a HISTORY engine over database key HIST, and a SQL definition file with one
' insert entry and one select entry. Every test goes through clsDBEngineCtl.setEngine, getEngine
' and engineStart, builds SQL text with clsSQLEdit from a definition row and IT2EXHashTable
' values, runs it with executeSQL, reads back through getDataDataSet and ends with engineStop.
' xUnit makes a new instance per test, so the constructor and Dispose bracket each test with a
' fresh folder.
Imports System.IO
Imports WeldeVio
Imports Xunit

' ZenmeRa の DB エンジン (clsDBEngineCtl / clsBaseEngine / clsSQLEdit) を、Jet OLE DB の代替
' (stubs/OleDb) 上の IT2history.mdb (app/mdb/IT2history.sql のテーブル) に対して動かす。
Public Class ZenmeRaTests
    Implements IDisposable

    ''' <summary>
    ''' The N format drops the hyphens; the folder is unique to this test instance.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "ZenmeRaTests_" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(dir)
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up from the test binary folder until app/mdb/IT2history.sql is found; past the
        ' drive root the walk ends in an exception rather than looping forever.
        Do Until File.Exists(Path.Combine(root, "app", "mdb", "IT2history.sql"))
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        File.Copy(Path.Combine(root, "app", "mdb", "IT2history.sql"), Path.Combine(dir, "IT2history.sql"))
        File.WriteAllText(Path.Combine(dir, "sysconf.xml"),
            "<SYSCONF>" &
            "<DB_CONTROL><DB_KEY>HIST</DB_KEY><MDB_FILE>IT2History.mdb</MDB_FILE></DB_CONTROL>" &
            "<DB_DEFAULT_WHERE><TABLE_KEY>PROC_HISTORY</TABLE_KEY><CHAIN_COLUMN>PH_CHAIN_CD</CHAIN_COLUMN><USER_COLUMN>PH_CLAIM_CD</USER_COLUMN></DB_DEFAULT_WHERE>" &
            "<DB_ENGINE><ENGINE_NAME>HISTORY</ENGINE_NAME><SQL_FILE_NAME>history_sql.xml</SQL_FILE_NAME><DB_KEY>HIST</DB_KEY></DB_ENGINE>" &
            "</SYSCONF>")
        File.WriteAllText(Path.Combine(dir, "history_sql.xml"),
            "<SQL_DEFINE>" &
            "<SQL><SQL_ID>HISTORY_PROC_INS</SQL_ID><TABLE_NAME>PROC_HISTORY</TABLE_NAME></SQL>" &
            "<SQL><SQL_ID>HISTORY_PROC_SEL</SQL_ID><TABLE_NAME>PROC_HISTORY</TABLE_NAME>" &
            "<SELECT>PH_NO, PH_CHAIN_CD &amp; ':' &amp; PH_PROC_NAME AS PH_TITLE, PH_ADD_DATE</SELECT>" &
            "<WHERE>PH_LEVEL = 0</WHERE><ORDER_BY>PH_NO</ORDER_BY></SQL>" &
            "</SQL_DEFINE>")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' Cleanup errors are swallowed so a file still held open does not fail a test that
            ' passed.
            Directory.Delete(dir, True)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Builds an insert row from HISTORY_PROC_INS, which names only the table, fills five columns
    ''' from the table and returns executeSQL's code, which the tests expect to be 0 on success.
    ''' </summary>
    Private Function Insert(engine As ZenmeRa.clsBaseEngine, no As String, level As Integer, added As Date) As Integer
        Dim dr As DataRow = Nothing
        Assert.True(engine.makeDataRowInsert(dr, "HISTORY_PROC_INS"))
        Dim h As New IT2EXHashTable
        h.Add("PH_NO", no)
        h.Add("PH_CHAIN_CD", "C01")
        h.Add("PH_PROC_NAME", "受信")
        h.Add("PH_LEVEL", level)
        h.Add("PH_ADD_DATE", added)
        Return engine.executeSQL(New ZenmeRa.clsSQLEdit().makeSQLInsert(dr, h))
    End Function

    <Fact>
    Public Sub EngineInsertsAndSelectsThroughItsSqlDefinition()
        Dim ctl As New ZenmeRa.clsDBEngineCtl(Path.Combine(dir, "sysconf.xml"))
        ctl.setMDBPath(dir)
        ctl.setSQLPath(dir)
        Assert.True(ctl.setEngine())
        Dim engine As ZenmeRa.clsBaseEngine = ctl.getEngine("HISTORY")
        Assert.True(engine.engineStart())

        ' Two rows have level 0 and one has level 1; together with the definition's PH_LEVEL = 0
        ' and the date condition below, only the first row is selected, since the second is dated
        ' earlier and the third has level 1.
        Assert.Equal(0, Insert(engine, "00000000000001", 0, #12/1/2026 9:30:00 AM#))
        Assert.Equal(0, Insert(engine, "00000000000002", 0, #11/30/2026 11:00:00 PM#))
        Assert.Equal(0, Insert(engine, "00000000000003", 1, #12/2/2026#))
        ' A statement against an unknown table comes back as code 200 rather than throwing.
        Assert.Equal(200, engine.executeSQL("INSERT INTO NO_SUCH_TABLE (PH_NO) VALUES ('1')"))   ' DB の実行エラーは 200 (ERR_MSG に理由)

        ' A Date condition becomes a #date# literal in the WHERE clause.
        Dim af As New IT2EXHashTable
        ' The third argument is the comparison operator for this column in the WHERE clause.
        af.Add("PH_ADD_DATE", #12/1/2026#, ">=")
        Dim ds As DataSet = Nothing
        ' Nothing is passed for the second condition table, and ERR_MSG is used as the failure
        ' message.
        Assert.True(engine.getDataDataSet(ds, "HISTORY_PROC_SEL", Nothing, af), engine.ERR_MSG)
        ' The result table is named after the definition's TABLE_NAME.
        Dim t As DataTable = ds.Tables("PROC_HISTORY")
        Assert.Equal(1, t.Rows.Count)
        Assert.Equal("C01:受信", t.Rows(0)("PH_TITLE"))
        Assert.Equal(#12/1/2026 9:30:00 AM#, t.Rows(0)("PH_ADD_DATE"))
        engine.engineStop()
    End Sub

    ' 読み込んだ行の項目を書き換えて DataSet から UPDATE 文を作ると、その値で更新される (空 (NULL) にした項目は NULL で)
    <Fact>
    Public Sub UpdateFromDataSetWritesTheEditedRow()
        Dim ctl As New ZenmeRa.clsDBEngineCtl(Path.Combine(dir, "sysconf.xml"))
        ctl.setMDBPath(dir)
        ctl.setSQLPath(dir)
        Assert.True(ctl.setEngine())
        Dim engine As ZenmeRa.clsBaseEngine = ctl.getEngine("HISTORY")
        Assert.True(engine.engineStart())
        Assert.Equal(0, Insert(engine, "00000000000001", 0, #12/1/2026#))

        Const sel As String = "SELECT PH_NO, PH_PROC_NAME, PH_LEVEL FROM PROC_HISTORY WHERE PH_NO = '00000000000001'"
        Dim ds As DataSet = Nothing
        ' Here the second argument is a table name and the third a complete SELECT, instead of a
        ' definition id.
        Assert.True(engine.getDataDataSet(ds, "PROC_HISTORY", sel), engine.ERR_MSG)
        ds.Tables(0).Rows(0)("PH_LEVEL") = 2
        ' DBNull in the edited row is expected to be written to the database as NULL.
        ds.Tables(0).Rows(0)("PH_PROC_NAME") = DBNull.Value
        ' The WHERE text is passed whole, keyword included, and the UPDATE is built from the
        ' edited DataSet's values.
        Assert.Equal(0, engine.executeSQL(New ZenmeRa.clsSQLEdit().makeSelectDs2UpdateSQL(ds, "WHERE PH_NO = '00000000000001'")))

        Dim after As DataSet = Nothing
        ' Reading into a new DataSet shows the stored values, not the edited copy held in memory.
        Assert.True(engine.getDataDataSet(after, "PROC_HISTORY", sel), engine.ERR_MSG)
        Assert.Equal(2, CInt(after.Tables(0).Rows(0)("PH_LEVEL")))
        Assert.Equal(DBNull.Value, after.Tables(0).Rows(0)("PH_PROC_NAME"))
        engine.engineStop()
    End Sub

End Class
