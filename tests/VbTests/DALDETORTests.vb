Imports System.IO
Imports Xunit

Public Class DALDETORTests

    Private Shared Function MakeInfo(ByVal user As String, ByVal dir As String) As IT2ShareInfo.clsShareInfo
        Dim info As New IT2ShareInfo.clsShareInfo()
        info.CHAIN_CODE = "C01"
        info.USER_CODE = user
        info.DIR_CHAIN_XML = dir
        info.DIR_ROOT = dir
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

    ' 送信ファイル作成: 通信ファイル設定の文字コード 12 で IBM EBCDIC カナ表 (ENCODE_IBM_EBCDIC_KANA.xml) を通し、EOF 付加の設定で 1A が付く
    <Fact>
    Public Sub SendFileIsConvertedThroughTheEbcdicKanaTableWithEof()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "daldetor_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Dim repo As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(repo, "app", "conf", "9999", "ENCODE_IBM_EBCDIC_KANA.xml"))
            repo = Path.GetDirectoryName(repo.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim table As String = Path.Combine(repo, "app", "conf", "9999", "ENCODE_IBM_EBCDIC_KANA.xml")
        Dim info = MakeInfo("U01", dir)
        Dim settings As New NorlaTix.clsCommFileXML(info)
        settings.initSetXML()
        settings.DATA_NAME = "受信"
        settings.REC_SND_MODE = "0"
        settings.saveNewData()
        settings.DATA_NAME = "発注送信"
        settings.REC_SND_MODE = "1"
        settings.REP_TEXT_USE = "1"
        settings.REP_TEXT_CODE = "12"
        settings.EOF_ADD_USE = "1"
        settings.saveNewData()
        Dim id As String = settings.getDataTypeList(1).Keys.Cast(Of String).Single()

        Dim src As String = Path.Combine(dir, "sendFile.dat")
        File.WriteAllBytes(src, New Byte() {&HB1, &H41, &H31, &HD, &HA})
        Dim comm As New DranoVel.clsCommunicationProcMain(dir, "C01", "U01")
        Assert.True(comm.initPSTNCcommFileInfo())
        Dim code As String = ""
        Assert.True(comm.getRepText(id, code))
        Assert.Equal("12", code)
        Dim dst As String = Path.Combine(dir, "sendFileFix.dat")
        Assert.True(comm.CustomEncode(table, src, "DEFAULT", dst, "CUSTOM", id))
        Assert.Equal(New Byte() {&H81, &HC1, &HF1, &HD, &H25, &H1A}, File.ReadAllBytes(dst))
    End Sub

End Class
