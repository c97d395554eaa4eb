' Runs the scheduler batch IT2ScheB.exe under mono as a child process against a throwaway install
' tree and checks what it leaves behind. NewRoot copies the built bin2, recreates the wk folder
' layout, copies the chain 9999 settings, the schedule output file and the SQL files, and seeds
' the chain and company rows. It also sets company 001 to the FILE protocol. RunReceiveJob starts
' one RECEIVE job with the 13 arguments. The tests then read the job queue, the history database,
' the item master and the output folder.
Imports System.IO
Imports Xunit

' スケジューラのバッチ（048 IT2ScheB.exe）：067 が渡す13個の引数で受信ジョブを1件走らせ、結果がJOBQに残る。
' app/bin2 の組み立てを一時フォルダの bin2 に写し、conf / mdb / wk はテストが作る。
Public Class IT2ScheBTests

    ''' <summary>
    ''' Climbs parent folders from the test binaries until one contains app\conf.
    ''' </summary>
    Private Shared Function RepoApp() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until Directory.Exists(Path.Combine(d.FullName, "app", "conf"))
            d = d.Parent
        Loop
        Return Path.Combine(d.FullName, "app")
    End Function

    Private Shared Function NewRoot() As String
        Dim root As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        Dim bin2 As String = Path.Combine(root, "bin2")
        Dim conf As String = Path.Combine(root, "conf")
        Dim mdb As String = Path.Combine(root, "mdb")
        Directory.CreateDirectory(bin2)
        Directory.CreateDirectory(Path.Combine(conf, "9999"))
        Directory.CreateDirectory(mdb)
        ' wk のフォルダは app/wk のとおり（受信の取込が移す data\Backup はビルドが作る）
        Dim wk As String = Path.Combine(RepoApp(), "wk")
        ' Only subfolders are recreated; Substring(wk.Length + 1) drops the base path and its
        ' separator, so for example data\Backup is rebuilt under root\wk.
        For Each d In Directory.GetDirectories(wk, "*", SearchOption.AllDirectories)
            Directory.CreateDirectory(Path.Combine(root, "wk", d.Substring(wk.Length + 1)))
        Next
        For Each f In Directory.GetFiles(Path.Combine(RepoApp(), "bin2"))
            ' Only dll, exe and config files are copied from the bin2 folder.
            If f.EndsWith(".dll") OrElse f.EndsWith(".exe") OrElse f.EndsWith(".config") Then
                File.Copy(f, Path.Combine(bin2, Path.GetFileName(f)))
            End If
        Next
        For Each f In Directory.GetFiles(Path.Combine(RepoApp(), "conf", "9999"))
            File.Copy(f, Path.Combine(conf, "9999", Path.GetFileName(f)))
        Next
        For Each f In New String() {"IT2System.xml", "SCHEDULE_OUTPUT.xml"}
            File.Copy(Path.Combine(RepoApp(), "conf", f), Path.Combine(conf, f))
        Next
        File.WriteAllText(Path.Combine(conf, "NonDisplay.xml"), "<NonDisplay/>")
        ' The communication settings for chain folder 9999 and company 001 are initialised before
        ' the protocol is set to FILE.
        Dim cx As New DranoVel.clsCommXml(Path.Combine(conf, "9999"), "001")
        cx.initCiDs()
        cx.initUcDs()
        cx.setUserProtocol("FILE")
        For Each f In Directory.GetFiles(Path.Combine(RepoApp(), "mdb"), "*.sql")
            File.Copy(f, Path.Combine(mdb, Path.GetFileName(f)))
        Next
        Dim db As New TelteVik.clsdbctl(Path.Combine(mdb, "quateRen.mdb"))
        db.DBOpen()
        db.Execute("INSERT INTO ITMBST (BST_SYA_CD,BST_BST_NM,BST_KANA_NM,BST_DATA_KBN,BST_FIL_NUM2) VALUES ('9999','サンプル','ｻﾝﾌﾟﾙ','0',2)")
        db.Execute("INSERT INTO SELLER_MASTER (SM_CHAIN_CD,SM_USER_CD,SM_CLAIM_NAME,SM_CLAIM_NAME_KANA,SM_CLAIM_CD,SM_CLAIM_GLN) VALUES ('9999','001','テスト商事','ﾃｽﾄ','C01','4900000000001')")
        db.DBClose()
        Return root
    End Function

    ' 067 の引数（システム区分2：ファイル種別 0 = CSV）で受信ジョブを走らせ、終了コードを返す。出力先なしは DUMMY
    Private Shared Function RunReceiveJob(ByVal root As String, ByVal outPath As String) As Integer
        Dim jobq As String = Path.Combine(root, "conf", "SCHEDULE_JOBQ.xml")
        ' Every value is quoted so that spaces in temp paths survive; "09" and "05" reappear as
        ' the job's time, for example JOB_TIME_H "09".
        Dim args As String = "True ""9999"" ""サンプル"" ""001"" ""テスト商事"" 09 05 ""RECEIVE"" ""受信"" ""DUMMY"" ""0"" """ & outPath & """ """ & jobq & """"
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(root, "bin2", "IT2ScheB.exe") & """ " & args)
        psi.UseShellExecute = False
        ' MONO_IOMAP=all makes mono map Windows-style paths and letter case when the batch opens
        ' files.
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            ' After 120000 ms, two minutes, the process is killed and the test fails, so a
            ' blocking dialog cannot hang the run.
            If Not p.WaitForExit(120000) Then
                p.Kill()
                Assert.True(False, "IT2ScheB did not end (a message box?)")
            End If
            Return p.ExitCode
        End Using
    End Function

    <Fact>
    Public Sub ScheduledReceiveRunsAndRecordsItsResult()
        Dim root As String = NewRoot()
        Dim jobq As String = Path.Combine(root, "conf", "SCHEDULE_JOBQ.xml")
        Assert.Equal(0, RunReceiveJob(root, "DUMMY"))

        Dim q As New IT2ScheCommonLib.clsScheduleJobqXml(jobq)
        q.initScheduleJobqXml()
        ' The job is recorded under today's date in MMdd form, and exactly one row must match.
        Dim rows() As DataRow = q.MyDs.Tables("SCHEDULE").Select("SCHEDULE_DATE = '" & Format(Now, "MMdd") & "'")
        Assert.Single(rows)
        Assert.Equal("RECEIVE", rows(0)("JOB_ID"))
        Assert.Equal("0", rows(0)("JOB_STATUS"))
        Assert.Equal("09", rows(0)("JOB_TIME_H"))
        ' 受信は行われ、ファイルなしで正常終了した（履歴）
        Dim hist As New TelteVik.clsdbctl(Path.Combine(root, "mdb", "IT2history.mdb"))
        hist.DBOpen()
        Dim ds As DataSet = Nothing
        hist.OpenDataSet(ds, "PROC_HISTORY", "SELECT PH_PROC_CONTENTS FROM PROC_HISTORY")
        hist.DBClose()
        Assert.Contains(ds.Tables(0).Rows.Cast(Of DataRow), Function(r) CStr(r(0)) = "[受信]ジョブ正常終了：受信データなし")
        Directory.Delete(root, True)
    End Sub

    ' 受信した商品マスタ（MTI）のファイルを取り込み（ITEM_MASTER、ファイルは wk\data\Backup へ）、
    ' 受信後のスケジュール出力（conf\SCHEDULE_OUTPUT.xml）がそのデータ種を出力先に書く
    <Fact>
    Public Sub ScheduledReceiveImportsTheItemFileAndExportsIt()
        Dim root As String = NewRoot()
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        Dim line As String = """001"",""A001"",""りんご"",12,100,198"
        File.WriteAllText(Path.Combine(root, "wk", "data", "MTI0001.csv"), line & vbCrLf, sjis)
        Dim outDir As String = Path.Combine(root, "out")
        Directory.CreateDirectory(outDir)
        ' 先に取り込まれた利用会社 002 の商品（前の取込の行は取込の入力にならない）
        Dim db As New TelteVik.clsdbctl(Path.Combine(root, "mdb", "IT2data1.mdb"))
        db.DBOpen()
        db.Execute("INSERT INTO ITEM_MASTER (IM_CHAIN_CD, IM_USER_CD, IM_ITEM_CD, IM_ITEM_NAME, IM_ADD_DATE) VALUES ('9999','002','B002','みかん','2020/01/01')")
        db.DBClose()
        Assert.Equal(0, RunReceiveJob(root, outDir))

        db.DBOpen()
        Dim ds As DataSet = Nothing
        db.OpenDataSet(ds, "ITEM_MASTER", "SELECT IM_USER_CD, IM_ITEM_CD, IM_ITEM_NAME FROM ITEM_MASTER ORDER BY IM_USER_CD")
        db.DBClose()
        ' Ordering by IM_USER_CD puts 001 before 002, and ItemArray joins each row's three columns
        ' with commas.
        Assert.Equal({"001,A001,りんご", "002,B002,みかん"}, ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
        Assert.True(File.Exists(Path.Combine(root, "wk", "data", "Backup", "MTI0001.csv")))
        ' Single requires exactly one MTI*.txt file in the output folder, and its only line must
        ' equal the received line.
        Assert.Equal(New String() {line}, File.ReadAllLines(Directory.GetFiles(outDir, "MTI*.txt").Single, sjis))
        Directory.Delete(root, True)
    End Sub

End Class
