Imports System.IO
Imports Xunit

Public Class DALDETORTests

    Private Shared Function MakeInfo(ByVal user As String, ByVal dir As String) As IT2ShareInfo.clsShareInfo
        Dim info As New IT2ShareInfo.clsShareInfo()
        info.CHAIN_CODE = "C01"
        info.USER_CODE = user
        info.DIR_CHAIN_XML = dir
        Return info
    End Function

    ' 送信履歴: 送信ごとに保存され、利用会社ごとに新しい順で読める。画面終了時に 3 ヶ月より古い行を消す
    <Fact>
    Public Sub SendHistoryIsKeptPerUserNewestFirstAndPruned()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "daldetor_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Dim h As New DALDETOR.clsSendFileHistoryCtrl(MakeInfo("U01", dir))
        Assert.True(h.initSetXML())
        h.saveNewData(Date.Now.AddMonths(-4), "発注", "/tmp/a.dat", 10)
        h.saveNewData(Date.Now.AddDays(-1), "発注", "/tmp/b.dat", 20)
        h.saveNewData(Date.Now, "請求", "/tmp/c.dat", 30)
        Dim o As New DALDETOR.clsSendFileHistoryCtrl(MakeInfo("U02", dir))
        o.initSetXML()
        o.saveNewData(Date.Now, "発注", "/tmp/d.dat", 40)

        Dim reread As New DALDETOR.clsSendFileHistoryCtrl(MakeInfo("U01", dir))
        reread.initSetXML()
        Assert.Equal({"/tmp/c.dat", "/tmp/b.dat", "/tmp/a.dat"}, reread.getUserDataDataTable().Select(Function(r) CStr(r("FILE_PATH"))).ToArray())
        reread.deleteHistory()

        Dim after As New DALDETOR.clsSendFileHistoryCtrl(MakeInfo("U01", dir))
        after.initSetXML()
        Assert.Equal({"/tmp/c.dat", "/tmp/b.dat"}, after.getUserDataDataTable().Select(Function(r) CStr(r("FILE_PATH"))).ToArray())
        Assert.Equal(40L, CLng(o.getUserDataDataTable()(0)("FILE_SIZE")))
    End Sub

End Class
