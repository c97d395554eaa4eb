Imports System.IO
Imports Xunit

' 010 ITOPCP: quateRen のメニューの入口 ClsITOPCP011 (仕入計上受信) と、031 / 041 / 051 の画面が開く
Public Class ITOPCPTests
    Inherits IT1AppTest

    Private Shared Sub JobScreens()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Closer(seen)
                               For Each f As Form In New Form() {New ITOPCP.ClsITOPCP011(s, ito), New ITOPCP.ClsITOPCP031(s, ito),
                                                                 New ITOPCP.ClsITOPCP041(s, ito), New ITOPCP.ClsITOPCP051(s, ito)}
                                   f.ShowDialog()
                                   f.Dispose()
                               Next
                               tmr.Stop()
                               Return String.Join(",", seen)
                           End Function)
    End Sub

    <Fact>
    Public Sub EachScreenOpens()
        Assert.Equal("ClsITOPCP011,ClsITOPCP031,ClsITOPCP041,ClsITOPCP051",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobScreens))
    End Sub

    ' 受信 (ClsITOPCP012 = ITOPEP の受信・分割に業務設定 ITOPCP): 全銀TCP で受け、使うレコードを .dt1 に、使わないものを RECPATH に分ける
    Private Shared Sub JobDownload()
        Dim seen As New List(Of String)
        Dim tmr As Timer = ITOPTestApp.Replier(seen)
        Dim out As String
        Try
            Dim s As New ITZP.ClsITZ99Z()
            s.p_strChainCD = "C1" : s.p_strVenderCD = "V1"
            s.p_ITZ09E.p_strChainID = "C1"
            s.p_ITZ09E.GetConfFile()
            Dim d As New ITOPCP.ClsITOPCP012(s, New ITOPCP.ClsITOPCP098)
            d.strFileID = "TIYFMT"
            out = d.BiginDownload() & "|" & Path.GetFileName(d.strOutfileName.Replace("\", "/")) & "|" &
                  File.ReadAllText(d.strOutfileName, Text.Encoding.GetEncoding("Shift_JIS")).Replace(vbCrLf, "/").Replace(vbLf, "/") & "|" &
                  File.ReadAllText(Path.Combine(Path.GetDirectoryName(d.strOutfileName), "rec.dat")).Replace(vbCrLf, "/").Replace(vbLf, "/") & "|" &
                  String.Join(",", ITOPTestApp.Rows(s.p_ITZ09D, "SELECT CMH_SR_KBN, CMH_SR_CNT FROM ITCCMH"))
        Catch ex As Exception
            out = "ERR " & ex.ToString
        End Try
        tmr.Stop()
        AppDomain.CurrentDomain.SetData("result", String.Join(vbLf, {out}.Concat(seen)))
    End Sub

    <Fact>
    Public Sub DownloadSplitsThePostingRecords()
        Dim root As String = MakeApp("3")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host)
        ITBPTests.Conf(Path.Combine(root, "conf/C1/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "2", "TIYFMT", "TIYRCV"))
        Dim k As Func(Of String, String, String, String, String) =
            Function(kubun, k1, k2, v) ITBPTests.Row("Conf", "KUBUN", kubun, "KEY1", k1, "KEY2", k2, "KEY3", "", "VALUE", v)
        ITBPTests.Conf(Path.Combine(root, "conf/C1/sysconf.xml"), k("WKPATH", "", "", Path.Combine(root, "wk")), k("RECPATH", "", "", Path.Combine(root, "wk/rec.dat")))
        ITBPTests.Conf(Path.Combine(root, "conf/C1/ITOPCP.xml"), k("OPTION", "", "", ""))
        Dim recs As New List(Of String) From {k("FMT", "FILE", "BASELEN", "10"), k("FMT", "FILE", "IDTPOS", "1"), k("FMT", "FILE", "IDTLEN", "2")}
        For Each r As String In {"FH", "DH", "DM"}
            For Each kv As String() In {({"IDENT", r}), ({"USAGE", If(r = "FH", "NO", "YES")}), ({"RECLEN", "10"}), ({"MULTIREC", "NO"}), ({"MIXEDREC", "NO"})}
                recs.Add(ITBPTests.Row("Conf", "KUBUN", "FMT", "KEY1", "RECORD", "KEY2", r, "KEY3", kv(0), "VALUE", kv(1)))
            Next
        Next
        ITBPTests.Conf(Path.Combine(root, "conf/C1/TIYFMT.xml"), recs.ToArray)
        Directory.CreateDirectory(Path.Combine(host, "RECV"))
        File.WriteAllText(Path.Combine(host, "RECV/TIYRCV.dt0"), "FH20261201DH仕入0001DM明細0001", Text.Encoding.GetEncoding("Shift_JIS"))

        ' 通信履歴 (受信) の件数はレコード 3 件
        Assert.Equal({"True|TIYRCV.dt1|DH仕入0001/DM明細0001/|FH20261201/|1/3"}, ITBPTests.RunInApp(root, AddressOf JobDownload).Split(CChar(vbLf)))
    End Sub

End Class
