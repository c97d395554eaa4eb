Imports System.IO
Imports Xunit

' 022_ITIP: 仕入計上データの受信(スケジューラの TIYFMT の前半、ClsITI012.BiginDownload)。
' ClsITB011 が全銀TCP(Z_TCP.EXE の代わり)で受け、基本レコード長ごとの行にして ClsITI013.ImportData に渡すファイルを作る。
Public Class ITIPTests

    Private Shared Sub JobDownload()
        Dim out As String
        Try
            Dim s As New ITZP.ClsITZ99Z()
            s.p_strChainCD = "C1" : s.p_strVenderCD = "V1"
            s.p_ITZ09E.p_strChainID = "C1"
            s.p_ITZ09E.GetConfFile()
            Dim d As New ITIP.ClsITI012(s, New ITIP.ClsITI099)
            d.strFileID = "TIYFMT"
            out = d.BiginDownload() & "|" & Path.GetFileName(d.strOutfileName.Replace("\", "/")) & "|" & d.lngCMHNO & "|" &
                  File.ReadAllText(d.strOutfileName, Text.Encoding.GetEncoding("Shift_JIS")).Replace(vbCrLf, "/")
        Catch ex As Exception
            out = "ERR " & ex.ToString
        End Try
        AppDomain.CurrentDomain.SetData("result", out)
    End Sub

    <Fact>
    Public Sub DownloadReceivesAndSplitsIntoRecords()
        Dim root As String = ITBPTests.MakeApp("3")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host)
        ITBPTests.Conf(Path.Combine(root, "conf/C1/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "2", "TIYFMT", "TIYRCV"))
        ITBPTests.Conf(Path.Combine(root, "conf/C1/TIYFMT.xml"),
                       ITBPTests.Row("Conf", "KUBUN", "FMT", "KEY1", "FILE", "KEY2", "BASELEN", "KEY3", "", "VALUE", "8"))
        Directory.CreateDirectory(Path.Combine(host, "RECV"))
        File.WriteAllText(Path.Combine(host, "RECV/TIYRCV.dt0"), "D1仕入01D2仕入02T1", Text.Encoding.GetEncoding("Shift_JIS"))

        Assert.Equal("True|TIYRCV.dt1|1|D1仕入01/D2仕入02/T1/", ITBPTests.RunInApp(root, AddressOf JobDownload))
    End Sub
End Class
