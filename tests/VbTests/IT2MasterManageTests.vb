' MakeSystem builds a temp system for sample chain 9999: its configuration, all app/mdb scripts,
' the history database and an engine controller. The test drives FrmV7SellerMaster twice, first in
' new mode to register company U01, then opened from menu 52 to edit it. It then reads
' SELLER_MASTER through the MASTER engine to check that another chain's row is untouched.
Imports System.IO
Imports Xunit

Public Class IT2MasterManageTests

    ' サンプルチェーン 9999 の設定と利用会社マスタ (quateRen.mdb) を一時フォルダに作る
    Private Shared Function MakeSystem() As IT2ShareInfo.clsShareInfo
        Dim root As String = Path.Combine(Path.GetTempPath(), "mastermanage_" & Guid.NewGuid.ToString("N"))
        Dim conf As String = Path.Combine(root, "conf", "9999")
        Dim mdb As String = Path.Combine(root, "mdb")
        Directory.CreateDirectory(conf)
        Directory.CreateDirectory(mdb)
        Dim repo As String = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up to the repository root, found by app/mdb/IT2history.sql.
        Do Until File.Exists(Path.Combine(repo, "app", "mdb", "IT2history.sql"))
            repo = Path.GetDirectoryName(repo.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        For Each f As String In Directory.GetFiles(Path.Combine(repo, "app", "mdb"), "*.sql")
            File.Copy(f, Path.Combine(mdb, Path.GetFileName(f)))
        Next
        For Each f As String In Directory.GetFiles(Path.Combine(repo, "app", "conf", "9999"))
            File.Copy(f, Path.Combine(conf, Path.GetFileName(f)))
        Next
        Dim info As New IT2ShareInfo.clsShareInfo()
        info.CHAIN_CODE = "9999"
        ' No user is selected.
        info.USER_CODE = ""
        info.DIR_CHAIN_XML = conf
        info.DIR_MDB = mdb
        info.setHistoryDBOpen()
        info.DBECTL = New ZenmeRa.clsDBEngineCtl(Path.Combine(conf, "sysconf.xml"))
        info.DBECTL.setMDBPath(mdb)
        info.DBECTL.setSQLPath(conf)
        Assert.True(info.DBECTL.setEngine())
        Return info
    End Function

    ' ウィザードの会社登録 (新規モード 1): 入力した会社がこのチェーンに登録され、blnEnter と strSelCd が返る。
    ' メニュー 52 の一覧はそのチェーンの会社だけを編集し、他チェーンの行は残る
    <Fact>
    Public Sub SellerMasterRegistersANewCompanyAndEditsOnlyItsChain()
        Dim info = MakeSystem()
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("MASTER")
        ' Started explicitly so that a row for chain 8888 can be inserted before any form opens.
        Assert.True(eng.engineStart())
        Assert.Equal(0, eng.executeSQL("INSERT INTO SELLER_MASTER (SM_CHAIN_CD, SM_USER_CD, SM_CLAIM_NAME) VALUES ('8888', 'X1', '他チェーン')"))

        Using frm As New IT2MasterManage.FrmV7SellerMaster(info, 1)
            frm.LoadMaster()
            Assert.Equal("利用会社マスタ", frm.Text)
            Dim tbl As DataTable = CType(frm.grdMaster.DataSource, DataTable)
            '新規モードは入力する空の一行だけ
            Dim r As DataRow = tbl.Rows.Cast(Of DataRow).Single()
            r("SM_USER_CD") = "U01"
            r("SM_CLAIM_NAME") = "テスト商事"
            r("SM_CLAIM_NAME_KANA") = "ﾃｽﾄｼｮｳｼﾞ"
            Assert.True(frm.SaveMaster())
            Assert.True(frm.blnEnter)
            ' strSelCd carries back the user code just entered.
            Assert.Equal("U01", frm.strSelCd)
        End Using

        Dim menu As New IT2DLLctl.clsDLLcontrol(info)
        Using frm As IT2MasterManage.FrmV7SellerMaster = CType(menu.getMenuForm(52), IT2MasterManage.FrmV7SellerMaster)
            frm.LoadMaster()
            Dim tbl As DataTable = CType(frm.grdMaster.DataSource, DataTable)
            ' Only chain 9999's U01 is listed; chain 8888's X1 is filtered out.
            Assert.Equal({"U01"}, tbl.Rows.Cast(Of DataRow).Select(Function(x) CStr(x("SM_USER_CD"))).ToArray())
            tbl.Rows(0)("SM_CLAIM_NAME") = "テスト商事2"
            Assert.True(frm.SaveMaster())
        End Using

        Dim ds As New DataSet
        ' A form may have stopped the engine, so it is restarted when needed before reading.
        If Not eng.engineStatus() Then Assert.True(eng.engineStart())
        Assert.True(eng.getDataDataSet(ds, "T", "SELECT SM_CHAIN_CD, SM_USER_CD, SM_CLAIM_NAME FROM SELLER_MASTER ORDER BY SM_CHAIN_CD"))
        ' The other chain's row is unchanged, and U01's name holds the value from the second save.
        Assert.Equal({"8888:X1:他チェーン", "9999:U01:テスト商事2"}, ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(x) x(0) & ":" & x(1) & ":" & x(2)).ToArray())
    End Sub

End Class
