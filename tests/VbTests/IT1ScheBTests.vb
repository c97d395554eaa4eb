Imports System.IO
Imports System.Text
Imports Xunit

' 029 IT1ScheB.exe: 067 SelsaLia が渡す 12 個の引数でジョブを 1 件走らせ、結果が JOBQ と終了コードに残る。
' IT1 の一時配置 (ITBPTests.NewApp) に app/bin の組み立てを写し、別プロセス (mono) で起動する。
Public Class IT1ScheBTests
    Inherits IT1AppTest

    Private Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding("Shift_JIS")

    ' 取引先 V1 に出荷報告の伝票 1 件がある IT1 の一時配置 (app/bin の組み立てを写す)。send: Z_TCP の送信先設定 (CFZTCP / CFSNDRCV) も置く
    Private Function ShipmentApp(ByVal send As Boolean, ByRef host As String) As String
        Dim root As String = MakeApp("3")
        Dim appBin As String = Path.Combine(ITBPTests.RepoRoot, "app", "bin")
        For Each f As String In Directory.GetFiles(appBin)
            Dim dst As String = Path.Combine(root, "bin", Path.GetFileName(f))
            If (f.EndsWith(".dll") OrElse f.EndsWith(".exe")) AndAlso Not File.Exists(dst) Then File.Copy(f, dst)
        Next
        Dim c As String = Path.Combine(root, "conf", "8888")
        ITBPTests.Conf(Path.Combine(c, "sysconf.xml"), ITCPTests.K("WKPATH", "", "", "", Path.Combine(root, "wk")), ITCPTests.K("CHAIN_MOD_FLG", "", "", "", "1"))
        ITCPTests.FileLayout(c, "TSYFMT", 12, "DH:H", "DM:D")
        ITCPTests.RecordLayout(c, "TSYRLDH", "H", 12, "DNH_DEN_NO:7:X", "DNH_SEQ_CNT:3:9")
        ITCPTests.RecordLayout(c, "TSYRLDM", "D", 12, "DNM_SEQ_CNT:3:9", "DNM_SU:5:9")
        If send Then
            host = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
            ITBPTests.ZtcpConf(root, host)
            ITBPTests.Conf(Path.Combine(c, "CFSNDRCV.xml"), ITBPTests.SndRcv("3", "1", "TSYFMT", "TSYSND"))
        End If
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf &
            "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_SHK_DT) VALUES ('8888', 'V1', 'B', 'G', 'M', 20240106, '0000301', 0, '2024/01/05 10:00:00');" & vbLf &
            "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_TRI_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_SU) VALUES ('8888', 'B', 'G', 'M', 'V1', 20240106, '0000301', 0, '01', 5);")
        Return root
    End Function

    ' IT1ScheB.exe を 067 の引数 (システム区分 0: ファイル種別なしの 12 個。空の値は DUMMY) で TSYFMT を別 AppDomain
    ' (ApplicationBase = root\bin) に起動し (出たメッセージボックスは閉じる)、「終了コード|JOBQ の結果」を返す
    Private Shared Function RunShipmentJob(ByVal root As String) As String
        Dim jobq As String = Path.Combine(root, "conf", "SCHEDULE_JOBQ.xml")
        Dim dom As AppDomain = AppDomain.CreateDomain("it1scheb", Nothing, New AppDomainSetup With {.ApplicationBase = Path.Combine(root, "bin")})
        dom.SetData("exe", Path.Combine(root, "bin", "IT1ScheB.exe"))
        dom.SetData("args", New String() {"True", "8888", "チェーン", "V1", "取引先", "09", "05", "TSYFMT", "出荷", "DUMMY", "DUMMY", jobq})
        Dim th As New Threading.Thread(Sub() dom.DoCallBack(AddressOf RunMain)) With {.IsBackground = True}
        th.SetApartmentState(Threading.ApartmentState.STA)
        th.Start()
        Assert.True(th.Join(120000), "IT1ScheB did not end")
        Dim code As Integer = CInt(dom.GetData("code"))
        Dim q As New IT2ScheCommonLib.clsScheduleJobqXml(jobq)
        q.initScheduleJobqXml()
        Dim rows() As DataRow = q.MyDs.Tables("SCHEDULE").Select("SCHEDULE_DATE = '" & Format(Now, "MMdd") & "'")
        Assert.Single(rows)
        Assert.Equal("TSYFMT", rows(0)("JOB_ID"))
        Return code & "|" & CStr(rows(0)("JOB_STATUS"))
    End Function

    Private Shared Sub RunMain()
        Dim running As Boolean = True
        Dim watcher As New Threading.Thread(
            Sub()
                Do While running
                    Threading.Thread.Sleep(200)
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                        If f.Visible Then f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                    Next
                Loop
            End Sub) With {.IsBackground = True}
        watcher.Start()
        Dim dom As AppDomain = AppDomain.CurrentDomain
        dom.SetData("code", dom.ExecuteAssembly(CStr(dom.GetData("exe")), CType(dom.GetData("args"), String())))
        running = False
    End Sub

    ' 標準版の出荷報告送信 (TSYFMT): ITCP 021 / 022 が固定長を書き Z_TCP で送り、伝票に送信日
    <Fact>
    Public Sub ScheduledShipmentReportSendRunsAndRecordsItsResult()
        Dim host As String = Nothing
        Dim root As String = ShipmentApp(True, host)
        Assert.Equal("0|0", RunShipmentJob(root))
        Assert.Equal({"H0000301001", "D00200005"},
                     File.ReadAllLines(Path.Combine(host, "SEND/TSYSND.dt0"), SJIS).Select(Function(l) l.TrimEnd()).ToArray)
    End Sub

    ' 送信先の設定 (CFSNDRCV) の無い取引先: 伝票はあっても送れないので、ジョブは異常終了 (1) と記録される
    <Fact>
    Public Sub ShipmentReportSendThatFailsEndsTheJobAsAnError()
        Assert.Equal("1|1", RunShipmentJob(ShipmentApp(False, Nothing)))
    End Sub

End Class
