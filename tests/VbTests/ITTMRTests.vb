' Runs one tick of the ITTMR scheduler form in an app folder holding a due TSYFMT row, then checks
' the file the send left in the Z_TCP host. JobTick loads the form by reflection, calls its
' private Load and Elapsed handlers, and reports through the domain data slot result.
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Xunit

' 051 ITTMR.exe (IT1 のトレイ常駐スケジューラ): 1 分ごとのタイマー処理が conf\ITTMR.xml の時刻の来た行のジョブを走らせる。
' IT1 の一時配置に app/bin の組み立て (ITTMR.exe を含む) を写し、別 AppDomain でフォームを作ってタイマー処理を 1 回呼ぶ。
Public Class ITTMRTests
    Inherits IT1AppTest

    Private Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding("Shift_JIS")

    ''' <summary>
    ''' Any exception is caught and stored as ERR with its full text, so the test sees the failure
    ''' in place of done.
    ''' </summary>
    Private Shared Sub JobTick()
        Try
            Dim asm As Assembly = Assembly.Load("ITTMR")
            Dim t As Type = asm.GetType("ITTMR.ClsITTMR000")
            Using f As Form = CType(Activator.CreateInstance(t), Form)
                Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
                Try
                    ' 起動時の処理 (カレントを exe のフォルダに、設定と DB の場所、タイマー開始)
                    t.GetMethod("ClsITTMR000_Load", flags).Invoke(f, New Object() {f, EventArgs.Empty})
                    Dim tm As Timers.Timer = CType(t.GetProperty("ctlTimer", flags).GetValue(f), Timers.Timer)
                    ' Stopped at once so the real timer cannot fire on its own; only the explicit
                    ' Elapsed call below should run jobs.
                    tm.Stop()
                    ' 起動した時刻 (datFrom) の次の分から今の分までの行が対象: 1 分前に起動したことにする
                    t.GetField("datFrom", flags).SetValue(f, Now.AddMinutes(-1))
                    t.GetMethod("ctlTimer_Elapsed", flags).Invoke(f, New Object() {Nothing, Nothing})
                    tm.Stop()
                Finally
                    ' Runs even when a handler throws, since Load moved the current directory into
                    ' the app's folder.
                    Environment.CurrentDirectory = Path.GetTempPath()
                End Try
            End Using
            AppDomain.CurrentDomain.SetData("result", "done")
        Catch ex As Exception
            AppDomain.CurrentDomain.SetData("result", "ERR " & ex.ToString)
        End Try
    End Sub

    ' 時刻の来た TSYFMT の行: 標準版の出荷報告送信 (ITCP 021 / 022) が固定長を書き Z_TCP で送り、伝票に送信日
    <Fact>
    Public Sub DueRowRunsTheShipmentReportSend()
        Dim root As String = MakeApp("3")
        ' Copies only .dll and .exe files that root\bin lacks, so ITTMR.exe and its references
        ' load without overwriting what MakeApp placed.
        For Each f As String In Directory.GetFiles(Path.Combine(ITBPTests.RepoRoot, "app", "bin"))
            Dim dst As String = Path.Combine(root, "bin", Path.GetFileName(f))
            If (f.EndsWith(".dll") OrElse f.EndsWith(".exe")) AndAlso Not File.Exists(dst) Then File.Copy(f, dst)
        Next
        Dim c As String = Path.Combine(root, "conf", "8888")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host)
        ITBPTests.Conf(Path.Combine(c, "CFSNDRCV.xml"), ITBPTests.SndRcv("3", "1", "TSYFMT", "TSYSND"))
        ' Adds shipped slip 0000401 for V1 with one line of 8 units of 4901 at 100, totalling 800.
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf &
            "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_SHK_DT) VALUES ('8888', 'V1', 'B', 'G', 'M', 20240106, '0000401', 0, '2024/01/05 10:00:00');" & vbLf &
            "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_TRI_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_JAN_CD, DNM_SHO_NM, DNM_SU, DNM_GEN_TAN, DNM_GEN_GAK) VALUES ('8888', 'B', 'G', 'M', 'V1', 20240106, '0000401', 0, '01', '4901', 'りんご', 8, 100, 800);")
        ' スケジュール (ClsITTMR011 が保存する形): 今の分の送信行
        File.WriteAllText(Path.Combine(root, "conf", "ITTMR.xml"),
            "<ITTMRConfiguration><ITTMRConf><SYA_CD>8888</SYA_CD><TRI_CD>V1</TRI_CD><TIME>" & Format(Now, "HHmm") & "</TIME><SR>2</SR><FIL_ID>TSYFMT</FIL_ID></ITTMRConf></ITTMRConfiguration>")

        Assert.Equal("done", ITBPTests.RunInApp(root, AddressOf JobTick))
        Assert.Equal({ITCPTests.StdH("0000401"), ITCPTests.StdD("01", "4901", "0000008", "りんご")},
                     File.ReadAllLines(Path.Combine(host, "SEND/TSYSND.dt0"), SJIS).Select(Function(l) l.TrimEnd()).ToArray)
    End Sub

End Class
