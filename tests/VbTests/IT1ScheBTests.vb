' Runs the IT1ScheB.exe batch job end to end against a temporary copy of the application layout.
' Each test first builds the layout with BatchApp, which lays the app/bin executables and DLLs
' over the layout MakeApp creates. The test then adds send or receive settings, a Z_TCP host
' folder and seed SQL appended to mdb/quateRen.sql. RunShipmentJob loads the exe into a fresh
' AppDomain on an STA thread, passes the exe path and twelve arguments as domain data that RunMain
' reads inside that domain, and returns the exit code joined with the JOB_STATUS of today's row in
' SCHEDULE_JOBQ.xml. While the exe runs, RunMain closes every visible form every 200 ms so that
' dialogs cannot stall it.
Imports System.IO
Imports System.Text
Imports Xunit

' 029 IT1ScheB.exe: 067 SelsaLia が渡す 12 個の引数でジョブを 1 件走らせ、結果が JOBQ と終了コードに残る。
' IT1 の一時配置 (ITBPTests.NewApp) に app/bin の組み立てを写し、別プロセス (mono) で起動する。
Public Class IT1ScheBTests
    Inherits IT1AppTest

    ''' <summary>
    ''' Shift_JIS encoding for reading the fixed-length files that end up in the host's SEND folder.
    ''' </summary>
    Private Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding("Shift_JIS")

    ' 取引先 V1 に出荷報告の伝票 1 件がある IT1 の一時配置 (app/bin の組み立てを写す)。send: Z_TCP の送信先設定 (CFZTCP / CFSNDRCV) も置く
    Private Function ShipmentApp(ByVal send As Boolean, ByRef host As String) As String
        ' Layout for chain 8888; c is its conf folder and is only used for the send settings.
        Dim root As String = BatchApp("8888")
        Dim c As String = Path.Combine(root, "conf", "8888")
        ' Without send, no host folder and no CFSNDRCV row are placed, and host stays as the
        ' caller passed it, so the job has no destination and the failing-send test expects exit
        ' code 1 and status 1.
        If send Then
            host = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
            ITBPTests.ZtcpConf(root, host)
            ITBPTests.Conf(Path.Combine(c, "CFSNDRCV.xml"), ITBPTests.SndRcv("3", "1", "TSYFMT", "TSYSND"))
        End If
        ' The slip is seeded by appending SQL to the layout's quateRen.sql: one ITTDNH header and
        ' one ITTDNM line of quantity 5 at 100 for 500, both keyed by chain 8888, trading partner
        ' V1 and slip 0000301, which the send test expects back in the sent records.
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf &
            "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_SHK_DT) VALUES ('8888', 'V1', 'B', 'G', 'M', 20240106, '0000301', 0, '2024/01/05 10:00:00');" & vbLf &
            "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_TRI_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_JAN_CD, DNM_SHO_NM, DNM_SU, DNM_GEN_TAN, DNM_GEN_GAK) VALUES ('8888', 'B', 'G', 'M', 'V1', 20240106, '0000301', 0, '01', '4901', 'りんご', 5, 100, 500);")
        Return root
    End Function

    ' チェーン chain の IT1 の一時配置 (出荷するサンプルチェーンの設定、app/bin の組み立てを写す)
    Private Function BatchApp(ByVal chain As String) As String
        ' MakeApp comes from the base class and builds the layout that the bin files are added to.
        Dim root As String = MakeApp("3", chain)
        Dim appBin As String = Path.Combine(ITBPTests.RepoRoot, "app", "bin")
        ' Only top-level files of app/bin are copied, and only names ending in lower-case .dll or
        ' .exe, because EndsWith compares case-sensitively here; a file MakeApp already put in bin
        ' is never overwritten.
        For Each f As String In Directory.GetFiles(appBin)
            Dim dst As String = Path.Combine(root, "bin", Path.GetFileName(f))
            If (f.EndsWith(".dll") OrElse f.EndsWith(".exe")) AndAlso Not File.Exists(dst) Then File.Copy(f, dst)
        Next
        Return root
    End Function

    ' IT1ScheB.exe を 067 の引数 (システム区分 0: ファイル種別なしの 12 個。空の値は DUMMY) でチェーン chain の jobID を別 AppDomain
    ' (ApplicationBase = root\bin) に起動し (出たメッセージボックスは閉じる)、「終了コード|JOBQ の結果」を返す
    Private Shared Function RunShipmentJob(ByVal root As String, Optional ByVal chain As String = "8888", Optional ByVal jobID As String = "TSYFMT") As String
        ' The JOBQ path is passed as the last argument and read back after the run, so the exe and
        ' the check use one file.
        Dim jobq As String = Path.Combine(root, "conf", "SCHEDULE_JOBQ.xml")
        ' ApplicationBase root\bin makes the assemblies the exe loads resolve from the copied bin
        ' rather than from the test output folder.
        Dim dom As AppDomain = AppDomain.CreateDomain("it1scheb", Nothing, New AppDomainSetup With {.ApplicationBase = Path.Combine(root, "bin")})
        ' DoCallBack passes no parameters, so the exe path and the argument array travel as domain
        ' data that RunMain reads in the new domain; chain sits at position 1 and jobID at
        ' position 7 of the twelve arguments.
        dom.SetData("exe", Path.Combine(root, "bin", "IT1ScheB.exe"))
        dom.SetData("args", New String() {"True", chain, "チェーン", "V1", "取引先", "09", "05", jobID, "出荷", "DUMMY", "DUMMY", jobq})
        ' README の起動と同じく app/bin から (サンプルチェーンの WKPATH は ..\wk)
        Directory.SetCurrentDirectory(Path.Combine(root, "bin"))
        ' Background thread, so a job that never ends does not keep the test process alive after
        ' the timeout fails the assert.
        Dim th As New Threading.Thread(Sub() dom.DoCallBack(AddressOf RunMain)) With {.IsBackground = True}
        ' The exe can show Windows Forms dialogs, which need a single-threaded apartment.
        th.SetApartmentState(Threading.ApartmentState.STA)
        th.Start()
        ' Waits at most 120000 ms, that is two minutes.
        Assert.True(th.Join(120000), "IT1ScheB did not end")
        ' Read from the child domain after the thread has ended; RunMain stored there the value
        ' ExecuteAssembly returned.
        Dim code As Integer = CInt(dom.GetData("code"))
        Dim q As New IT2ScheCommonLib.clsScheduleJobqXml(jobq)
        q.initScheduleJobqXml()
        ' Keeps only rows whose SCHEDULE_DATE is today's month and day as four digits, so rows
        ' from other days are ignored; exactly one row must match.
        Dim rows() As DataRow = q.MyDs.Tables("SCHEDULE").Select("SCHEDULE_DATE = '" & Format(Now, "MMdd") & "'")
        Assert.Single(rows)
        Assert.Equal(jobID, rows(0)("JOB_ID"))
        ' For example, exit code 0 and status "0" give "0|0".
        Return code & "|" & CStr(rows(0)("JOB_STATUS"))
    End Function

    ''' <summary>
    ''' Runs inside the child domain on the STA thread started by RunShipmentJob.
    ''' </summary>
    Private Shared Sub RunMain()
        ' Captured by the watcher lambda and set to False once the exe returns, which ends the
        ' watcher loop within one 200 ms sleep.
        Dim running As Boolean = True
        Dim watcher As New Threading.Thread(
            Sub()
                Do While running
                    Threading.Thread.Sleep(200)
                    ' ToArray takes a snapshot of the open forms, because closing a form changes
                    ' the collection while it is being enumerated.
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                        ' Close is marshalled to each form's own thread with BeginInvoke; every
                        ' visible form is closed, not only message boxes.
                        If f.Visible Then f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                    Next
                Loop
            End Sub) With {.IsBackground = True}
        watcher.Start()
        Dim dom As AppDomain = AppDomain.CurrentDomain
        ' ExecuteAssembly runs the exe's entry point synchronously with the twelve arguments and
        ' returns its exit code, which is stored as "code" for RunShipmentJob.
        dom.SetData("code", dom.ExecuteAssembly(CStr(dom.GetData("exe")), CType(dom.GetData("args"), String())))
        running = False
    End Sub

    ' 標準版の出荷報告送信 (TSYFMT): ITCP 021 / 022 が固定長を書き Z_TCP で送り、伝票に送信日
    <Fact>
    Public Sub ScheduledShipmentReportSendRunsAndRecordsItsResult()
        ' ShipmentApp fills this through its ByRef parameter with the host folder that Z_TCP sends
        ' into.
        Dim host As String = Nothing
        Dim root As String = ShipmentApp(True, host)
        ' Exit code 0 and JOB_STATUS 0.
        Assert.Equal("0|0", RunShipmentJob(root))
        ' One header record and one detail record for slip 0000301, with quantity 5 as seven
        ' digits; trailing padding is trimmed before the comparison.
        Assert.Equal({ITCPTests.StdH("0000301"), ITCPTests.StdD("01", "4901", "0000005", "りんご")},
                     File.ReadAllLines(Path.Combine(host, "SEND/TSYSND.dt0"), SJIS).Select(Function(l) l.TrimEnd()).ToArray)
    End Sub

    ' 送信先の設定 (CFSNDRCV) の無い取引先: 伝票はあっても送れないので、ジョブは異常終了 (1) と記録される
    <Fact>
    Public Sub ShipmentReportSendThatFailsEndsTheJobAsAnError()
        ' Nothing is passed for host, because ShipmentApp assigns it only when send is True.
        Assert.Equal("1|1", RunShipmentJob(ShipmentApp(False, Nothing)))
    End Sub

    ' NSK のサンプルチェーン 7777 (VERSION NSK) の受注データ受信 (TJYFMT): 全銀TCP で受け (チェーンの ITCTENCD.xml で文字コード変換)、
    ' 7777 の TJYFMT / TJYRLDH / TJYRLDM (NSK 版: 伝票見出し DH と明細 DM) で ClsITA014 が出荷確定 ITTDSH / ITTDSM に取り込む
    Private Shared Sub JobReadNsk()
        ' Runs inside the application through ITOPTestApp.RunInApp and answers one string: all
        ' ITTDSH header rows followed by all ITTDSM detail rows, joined by "|"; the caller's
        ' expected value shows each row's columns joined by "/".
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito, "7777")
                               Return String.Join("|", ITOPTestApp.Rows(s.p_ITZ09D, "SELECT DSH_SYA_CD, DSH_TRI_CD, DSH_BST_CD, DSH_SEI_CD, DSH_MSE_CD, DSH_NOU_DT, DSH_DEN_NO, DSH_REN_NO FROM ITTDSH").Concat(
                                                  ITOPTestApp.Rows(s.p_ITZ09D, "SELECT DSM_GYO_NO, DSM_SHO_CD, DSM_JAN_CD, DSM_SU, DSM_GEN_TAN FROM ITTDSM")))
                           End Function)
    End Sub

    <Fact>
    Public Sub NskOrdersAreReceivedAndImportedOnTheNskChain()
        ' Layout for chain 7777; unlike ShipmentApp, this test places the host itself and writes a
        ' receive row for TJYFMT into CFSNDRCV.
        Dim root As String = BatchApp("7777")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host, "7777")
        ITBPTests.Conf(Path.Combine(root, "conf", "7777", "CFSNDRCV.xml"), ITBPTests.SndRcv("3", "2", "TJYFMT", "TJYRCV", "7777"))
        ' Trading partner master row for V1 under chain 7777.
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf & "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('7777', 'V1', '取引先', 0);")
        ' The file the job receives is RECV/TJYRCV.dt0 inside the host folder.
        Directory.CreateDirectory(Path.Combine(host, "RECV"))
        ' Two records, a DH header and a DM detail built by ITCPTests.Fixed, each padded to 128
        ' characters, ended with CRLF and written in Shift_JIS.
        File.WriteAllText(Path.Combine(host, "RECV/TJYRCV.dt0"), String.Concat(
            {ITCPTests.Fixed("DH~2", "V1~6", "83~4", "P1~6", "M001~6", "20261201~8", "20261130~8", "000000420~9", "0000000001~10", "20261130~8"),
             ITCPTests.Fixed("DM~2", "01~2", "S1~13", "4900000000011~13", "0000012~7", "000012050~9", "0000001446~10", "0~1", "0~1", "00000000~8", "00000000~8")}.Select(Function(l) l.PadRight(128) & vbCrLf)), SJIS)
        Assert.Equal("0|0", RunShipmentJob(root, "7777", "TJYFMT"))
        ' The detail's "000012050" comes back as 120.5, so its last two digits are decimals, and
        ' "0000012" comes back as the quantity 12.
        Assert.Equal("7777/V1/83/P1/M001/20261201/000000420/0000000001|1/S1/4900000000011/12/120.5", ITOPTestApp.RunInApp(root, AddressOf JobReadNsk))
    End Sub

    ' 送信台帳 (ITTSSH) の伝票・状況区分・発行日時 (= 送信日時なら proof)
    Private Shared Sub JobReadSsh()
        ' The CASE yields 'proof' only when SSH_PRF_DT equals SSH_SHS_DT, so a slip printed at a
        ' different time than it was sent does not match the expected string.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Return String.Join("|", ITOPTestApp.Rows(ITOPTestApp.Session(ito, "7777").p_ITZ09D,
                                   "SELECT SSH_DEN_NO, SSH_JYO_KBN, CASE WHEN SSH_PRF_DT = SSH_SHS_DT THEN 'proof' END FROM ITTSSH ORDER BY SSH_DEN_NO"))
                           End Function)
    End Sub

    ' NSK のサンプルチェーン 7777 の出荷報告送信 (TSYFMT): 029 の NSK の道 (023 が出荷確定を送信台帳に写し、024 が Z_TCP で送り、
    ' 081 がプルーフをプレビューなしで印刷、023 が発行日時) を組み立てどおりの配置 (bin\ZTCP の Z_TCP、作業フォルダ ..\wk) で。
    ' 伝票は NSK の伝票入力 (ITAP 062) が書く形 (配送完了 '3'、検品・欠品区分 '0'、製造日・賞味期限・製造行 0) で出荷確定 (ITCP 012) 済み、
    ' チェーンの仕入計上 (ITTKSH / KSM) はまだ無い
    <Fact>
    Public Sub NskShipmentReportJobSendsPrintsTheProofAndStampsTheSlips()
        Dim root As String = BatchApp("7777")
        ' Z_TCP goes into bin\ZTCP, copied from the repository's app/bin/ZTCP, instead of a host
        ' folder placed by PlaceHost.
        Dim host As String = Path.Combine(root, "bin", "ZTCP")
        Directory.CreateDirectory(host)
        File.Copy(Path.Combine(ITBPTests.RepoRoot, "app/bin/ZTCP/Z_TCP.EXE"), Path.Combine(host, "Z_TCP.EXE"))
        ITBPTests.ZtcpConf(root, host, "7777")
        ' 送受信先設定 (ClsITF019) の保存: 出荷するファイルの雛形に取引先 V1 の送信の行
        Dim snd As String = Path.Combine(root, "conf", "7777", "CFSNDRCV.xml")
        ' The send row is inserted just before the closing CFSNDRCVConfiguration tag, so the
        ' template's existing entries stay in the file.
        File.WriteAllText(snd, File.ReadAllText(snd).Replace("</CFSNDRCVConfiguration>", ITBPTests.SndRcv("3", "1", "TSYFMT", "TSYSND", "7777") & "</CFSNDRCVConfiguration>"))
        Dim ins As New StringBuilder
        ins.AppendLine("INSERT INTO ITMBST (BST_SYA_CD, BST_BST_NM, BST_DATA_KBN, BST_DEL_F) VALUES ('7777', 'サンプルチェーン（NSK）', '0', 0);")
        ins.AppendLine("INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('7777', 'V1', '取引先', 0);")
        ' Two slips with identical detail lines, so one expected detail record serves both.
        For Each den As String In {"0000201", "0000202"}
            ' Key columns shared by header and detail: chain, partner, BST, SEI and MSE codes,
            ' delivery day value, slip number and REN_NO '1'.
            Dim key As String = "'7777', 'V1', 'B', 'S', 'M', 20240106, '" & den & "', '1'"
            ins.AppendLine("INSERT INTO ITTDSH (DSH_SYA_CD, DSH_TRI_CD, DSH_BST_CD, DSH_SEI_CD, DSH_MSE_CD, DSH_NOU_DT, DSH_DEN_NO, DSH_REN_NO, DSH_TNH_DT, DSH_SHK_DT, DSH_ROT_KBN, DSH_DEL_F) VALUES (" & key & ", 20240106, '2024/01/05 10:00:00', '3', 0);")
            ins.AppendLine("INSERT INTO ITTDSM (DSM_SYA_CD, DSM_TRI_CD, DSM_BST_CD, DSM_SEI_CD, DSM_MSE_CD, DSM_NOU_DT, DSM_DEN_NO, DSM_REN_NO, DSM_GYO_NO, DSM_SHO_CD, DSM_JAN_CD, DSM_SU, DSM_GEN_GAK, DSM_SKH_KBN, DSM_HYM_KBN, DSM_SEI_DT, DSM_SHO_DT, DSM_SEI_GYO, DSM_DEL_F) VALUES (" &
                           key & ", 1, '4901', '4901', 12, 1200, '0', '0', 0, 0, 0, 0);")
        Next
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf & ins.ToString)
        ' プリンタの無いここではプルーフの頁が PNG で root\print の下へ
        Environment.SetEnvironmentVariable(CrystalDecisions.CrystalReports.Engine.ReportDocument.PrintFolderSetting, Path.Combine(root, "print"))
        ' The Finally clears the variable even when the job assert fails, so later tests do not
        ' print into this root.
        Try
            Assert.Equal("0|0", RunShipmentJob(root, "7777"))
        Finally
            Environment.SetEnvironmentVariable(CrystalDecisions.CrystalReports.Engine.ReportDocument.PrintFolderSetting, Nothing)
        End Try
        ' The detail record expected after each header; JAN 4901 and amount 1200 appear in it.
        Dim d As String = "D014901         000001200000000000000000000000  0000000000000000"
        Assert.Equal({"H0000201   1         B   M     V1    S     20240106613S", d, "H0000202   1         B   M     V1    S     20240106613S", d},
                     File.ReadAllLines(Path.Combine(host, "SEND/TSYSND.dt0"), SJIS).Select(Function(l) l.TrimEnd()).ToArray)
        ' Exactly one PNG anywhere under root\print: the proof covering both slips.
        Assert.Single(Directory.GetFiles(Path.Combine(root, "print"), "*.png", SearchOption.AllDirectories))
        ' 送った 2 伝票は送信台帳に: 状況区分は計上との差異 1 (計上が無い: 計上側は 0)、発行日時 = 送信日時
        Assert.Equal("0000201/1/proof|0000202/1/proof", ITOPTestApp.RunInApp(root, AddressOf JobReadSsh))
    End Sub

End Class
