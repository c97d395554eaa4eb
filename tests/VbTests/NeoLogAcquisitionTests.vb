' Drives the log-collection tool end to end. The test builds a temporary tree holding settings
' files, an execute log for today, an execute log for an old day and a system log for today. It
' copies the tool's executable into a bin2 folder inside that tree and runs the tool's form
' through reflection. It then checks the archive the tool leaves on the desktop, and ListTgz lists
' that archive's entries with tar so the test can see which files were packed.
Imports System.IO
Imports System.Reflection
Imports Xunit

Public Class NeoLogAcquisitionTests

    ''' <summary>
    ''' ログ取得: bin2 に置いた exe の親フォルダから期間内のログと設定を集め、デスクトップに .tgz を作る
    ''' </summary>
    <Fact>
    Public Sub LogAcquisitionCollectsTheLogsOfThePeriodIntoATgz()
        Dim root As String = ToolTest.NewTempDir("neolog")
        Dim bin2 As String = Path.Combine(root, "bin2")
        Directory.CreateDirectory(bin2)
        Dim exe As String = Path.Combine(bin2, "NeoLogAcquisition.exe")
        ' The tool is run from this copy rather than from the test output folder, because it
        ' collects from its executable's parent folder, which here is the temporary root.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "NeoLogAcquisition.exe"), exe)
        Dim today As String = Now.ToString("yyyyMMdd")
        ToolTest.WriteFile(Path.Combine(root, "PRIVANOLiteNeo", "System.settings"), "sys")
        ToolTest.WriteFile(Path.Combine(root, "PRIVANOLiteNeo", "Settings", "a", "s.xml"), "<s/>")
        ToolTest.WriteFile(Path.Combine(root, "PRIVANOLiteNeo", "Log", "Execute", today & ".xml"), "<e/>")
        ToolTest.WriteFile(Path.Combine(root, "PRIVANOLiteNeo", "Log", "Execute", "20000101.xml"), "<old/>")
        ToolTest.WriteFile(Path.Combine(root, "logs", "SysLog." & today), "log")
        Dim desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
        Directory.CreateDirectory(desktop)
        ' Archives already on the desktop are remembered, so that afterwards only the archive made
        ' by this run is picked out.
        Dim before As New HashSet(Of String)(Directory.GetFiles(desktop, "PRIVANOLiteNeoLog_*.tgz"))

        Dim frm As Form = DirectCast(Activator.CreateInstance(Assembly.LoadFrom(exe).GetType("NeoLogAcquisition.frmNeoLogAcquisition")), Form)
        Using ans As New DialogAnswerer
            frm.Show()
            ' With a period of 3, today's files fall inside it and the old execute log falls
            ' outside it.
            ToolTest.Ctl(Of TextBox)(frm, "txtLog").Text = "3"
            ToolTest.Ctl(Of Button)(frm, "btnLogAcq").PerformClick()
            frm.Close()
            Assert.Equal({"ログ出力が完了しました"}, ans.Texts)
        End Using

        Dim made = Directory.GetFiles(desktop, "PRIVANOLiteNeoLog_*.tgz").Where(Function(f) Not before.Contains(f)).ToList()
        Assert.Single(made)
        Dim names As String = ListTgz(made(0))
        ' The archive and the temporary tree are removed before the content assertions, so a
        ' failing assertion still leaves nothing behind.
        File.Delete(made(0))
        Directory.Delete(root, True)
        Assert.Contains("Execute/" & today & ".xml", names)
        Assert.Contains("Settings/a/s.xml", names)
        Assert.Contains("logs/SysLog." & today, names)
        Assert.DoesNotContain("20000101.xml", names)
    End Sub

    Private Shared Function ListTgz(ByVal tgz As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo("tar", "tzf """ & tgz & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        ' Standard output is read to the end before WaitForExit, so a long listing cannot fill the
        ' pipe and stall tar while the test waits.
        Dim s As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Assert.Equal(0, p.ExitCode)
        Return s
    End Function

End Class
