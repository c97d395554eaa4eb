' Tests the history screens and the history writer against history databases built in fresh temp
' folders from the repository's IT2history.sql. The first test writes process history for two
' chains through clsShareInfo, adds an old row directly, then opens FrmV7History for chain C01 and
' reads its grid. Another test keeps writing in/out history with two fresh writers until both
' numbers share the same prefix. NewHistoryEngine and AssertListsTodaysProcessHistory set up an
' engine controller from the sample chain 9999 sysconf, so that both the V7 form and the older
' form can be opened from it.
Imports System.IO
Imports Xunit

Public Class IT2HistoryTests

    ' 履歴照会 (メニュー 92、チェーン指定のモード 1): 今日のこのチェーンの処理履歴だけを新しい順に一覧する
    <Fact>
    Public Sub V7HistoryListsTodaysProcessHistoryOfTheChain()
        ' The GUID in the folder name keeps repeated runs apart.
        Dim root As String = Path.Combine(Path.GetTempPath(), "history_" & Guid.NewGuid.ToString("N"))
        Dim conf As String = Path.Combine(root, "conf")
        Dim mdb As String = Path.Combine(root, "mdb")
        Directory.CreateDirectory(conf)
        Directory.CreateDirectory(mdb)
        Dim repo As String = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up from the test output folder until it reaches the folder holding
        ' app/mdb/IT2history.sql.
        Do Until File.Exists(Path.Combine(repo, "app", "mdb", "IT2history.sql"))
            repo = Path.GetDirectoryName(repo.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        File.Copy(Path.Combine(repo, "app", "mdb", "IT2history.sql"), Path.Combine(mdb, "IT2history.sql"))
        File.Copy(Path.Combine(repo, "app", "conf", "IT2System.xml"), Path.Combine(conf, "IT2System.xml"))
        Dim info As New IT2ShareInfo.clsShareInfo()
        info.DIR_MDB = mdb
        info.setHistoryDBOpen()
        ' The writer behind the share info; the chain and user set on it stamp the rows that
        ' setProcHistory writes next.
        Dim hist As IT2History.clsRegistHistory = CType(info.HISTORY_OBJECT, IT2History.clsRegistHistory)
        hist.setChainInfo("C01", "チェーン1")
        hist.setUserInfo("U01", "テスト商事")
        info.setProcHistory("出荷", "一件目", 0)
        info.setProcHistory("出荷", "二件目", 0)
        ' Rows written after this belong to chain C02, so "他チェーン" must not appear in C01's list.
        hist.setChainInfo("C02", "チェーン2")
        info.setProcHistory("出荷", "他チェーン", 0)
        Dim dbctl As TelteVik.clsdbctl = CType(info.HISTORY_DBCTL_OBJECT, TelteVik.clsdbctl)
        ' An old C01 row inserted directly; it is left out because the list shows only today's
        ' rows. Execute returns 0 here on success.
        Assert.Equal(0, dbctl.Execute("INSERT INTO PROC_HISTORY (PH_NO, PH_CHAIN_CD, PH_PROC_NAME, PH_PROC_CONTENTS, PH_ADD_DATE) VALUES ('20000101000000', 'C01', '出荷', '昔', #2000/01/01 10:00:00#)"))

        ' Nothing for the first argument, then the open dbctl, chain C01, the conf folder and mode
        ' 1.
        Using frm As New IT2History.FrmV7History(Nothing, dbctl, "C01", conf, 1)
            frm.Show()
            ' Lets pending window messages run before the grid is read.
            Application.DoEvents()
            Dim grd As DataGrid = CType(frm.Controls.Find("grdSyori", True)(0), DataGrid)
            Dim tbl As DataTable = CType(grd.DataSource, DataSet).Tables("PROC_HISTORY")
            ' Newest first: the second write comes before the first.
            Assert.Equal({"二件目", "一件目"}, tbl.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("OPH_OP_MSG"))).ToArray())
        End Using
    End Sub

    ' 履歴を開き直した書き手（同じプロセスの二つ目）が前の書き手と同じ秒に入出力履歴を書いても、番号は重ならず二行とも残る
    <Fact>
    Public Sub ReopenedWriterInTheSameSecondGivesTheInOutHistoryANewNumber()
        ' A history database of its own, so no number from an earlier test can collide.
        Dim db As New TelteVik.clsdbctl(ToolTest.NewDb(ToolTest.NewTempDir("history"), "IT2history.mdb", "IT2history.sql"))
        Assert.True(db.DBOpen())
        Dim first, second As String
        Using ans As New DialogAnswerer()
            ' Repeats until both numbers agree in their first 11 characters, or until the second
            ' call gives something other than a 14-character number (such as an exception
            ' message), which then fails the length assert below.
            Do
                ' Each write uses a new clsRegistHistory on the same connection, so the two
                ' writers share no numbering state in memory.
                first = New IT2History.clsRegistHistory(db).registInOutHistoryNotDBE(0, 0, "ORDER", 1, "a.dat", "一件目")
                Try
                    second = New IT2History.clsRegistHistory(db).registInOutHistoryNotDBE(0, 0, "ORDER", 1, "b.dat", "二件目")
                Catch ex As Exception
                    second = ex.Message
                End Try
                Application.DoEvents()
            Loop Until Left(first, 11) = Left(second, 11) OrElse second.Length <> 14
            ' No dialog may appear during any attempt.
            Assert.Empty(ans.Texts)
        End Using
        Assert.Equal(14, second.Length)
        Assert.NotEqual(first, second)
        Dim ds As New DataSet()
        ' The second number finds exactly its own row, with message 二件目.
        Assert.True(db.OpenDataSet(ds, "INOUT_HISTORY", "SELECT IOH_MESSAGE FROM INOUT_HISTORY WHERE IOH_NO='" & second & "'"))
        Assert.Equal({"二件目"}, ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("IOH_MESSAGE"))).ToArray())
        db.DBClose()
    End Sub

    ''' <summary>サンプルチェーンの sysconf（エンジン HISTORY → IT2history.mdb）で作ったエンジン管理と、今日の処理履歴一件。conf に IT2System.xml</summary>
    Private Shared Function NewHistoryEngine(ByVal conf As String) As ZenmeRa.clsDBEngineCtl
        ' mdb is created next to conf under the same temp root.
        Dim mdb As String = Path.Combine(Path.GetDirectoryName(conf), "mdb")
        Directory.CreateDirectory(conf)
        Directory.CreateDirectory(mdb)
        Dim repo As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(repo, "app", "mdb", "IT2history.sql"))
            repo = Path.GetDirectoryName(repo.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        File.Copy(Path.Combine(repo, "app", "mdb", "IT2history.sql"), Path.Combine(mdb, "IT2history.sql"))
        File.Copy(Path.Combine(repo, "app", "conf", "IT2System.xml"), Path.Combine(conf, "IT2System.xml"))
        ' The sample chain 9999 files, including sysconf.xml, are copied straight into conf.
        For Each f As String In Directory.GetFiles(Path.Combine(repo, "app", "conf", "9999"))
            File.Copy(f, Path.Combine(conf, Path.GetFileName(f)))
        Next
        Dim dbe As New ZenmeRa.clsDBEngineCtl(Path.Combine(conf, "sysconf.xml"))
        dbe.setMDBPath(mdb)
        dbe.setSQLPath(conf)
        Assert.True(dbe.setEngine())
        ' Opened directly to write one C01 process-history row through the NotDBE method, then
        ' closed so that the form reads the row through the engine.
        Dim db As New TelteVik.clsdbctl(Path.Combine(mdb, "IT2history.mdb"))
        Assert.True(db.DBOpen())
        Dim hist As New IT2History.clsRegistHistory(db)
        hist.setChainInfo("C01", "チェーン1")
        hist.registProcHistoryNotDBE("出荷", "一件目", 0)
        db.DBClose()
        ' The engines are still running; the caller stops them with AllEngineStop.
        Return dbe
    End Function

    ' 三引数（エンジン管理・チェーン・XML フォルダ）で開いた履歴照会が、今日の処理履歴を一覧する
    Private Shared Sub AssertListsTodaysProcessHistory(ByVal open As Func(Of ZenmeRa.clsDBEngineCtl, String, Form))
        Dim conf As String = Path.Combine(Path.GetTempPath(), "history_" & Guid.NewGuid.ToString("N"), "conf")
        Dim dbe As ZenmeRa.clsDBEngineCtl = NewHistoryEngine(conf)
        ' The answerer is created before the form, so dialogs raised while the form is being built
        ' are recorded too.
        Using ans As New DialogAnswerer(), frm As Form = open(dbe, conf)
            frm.Show()
            Application.DoEvents()
            Assert.Empty(ans.Texts)
            Dim grd As DataGrid = CType(frm.Controls.Find("grdSyori", True)(0), DataGrid)
            Dim tbl As DataTable = CType(grd.DataSource, DataSet).Tables("PROC_HISTORY")
            ' Exactly the one row that NewHistoryEngine wrote.
            Assert.Equal({"一件目"}, tbl.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("OPH_OP_MSG"))).ToArray())
        End Using
        dbe.AllEngineStop()
    End Sub

    <Fact>
    Public Sub V7HistoryOpenedWithEngineChainAndXmlDirListsTodaysProcessHistory()
        AssertListsTodaysProcessHistory(Function(dbe, conf) New IT2History.FrmV7History(dbe, "C01", conf))
    End Sub

    ' 旧画面も同じ
    <Fact>
    Public Sub HistoryOpenedWithEngineChainAndXmlDirListsTodaysProcessHistory()
        AssertListsTodaysProcessHistory(Function(dbe, conf) New IT2History.frmHistory(dbe, "C01", conf))
    End Sub

End Class
