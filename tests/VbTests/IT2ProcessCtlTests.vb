' Tests the start and end bookkeeping of clsProcessCtl, the codes quateRenStartProc returns, and
' launching IT1. NewCtl gives each test its own conf folder and sets the private ProcessManageFile
' field by reflection, so the management file lives in that folder; it hands the folder back ByRef
' for the check-point test. The launch test builds an app tree and sets the private strMyRootPath
' field the same way, then waits for the started program to write its JOBQ file.
Imports System.IO
Imports System.Reflection
Imports Xunit

' IT2iteran / Zallalix の起動時チェック（clsProcessCtl.quateRenStartProc の戻り値）
Public Class IT2ProcessCtlTests

    ' 管理ファイルをテストの一時フォルダに向けた clsProcessCtl
    Private Function NewCtl(ByRef confDir As String) As IT2ProcessCtl.clsProcessCtl
        ' A GUID folder keeps each test's management file apart from the others.
        Dim root As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        confDir = Path.Combine(root, "conf")
        Directory.CreateDirectory(confDir)
        Dim ctl As New IT2ProcessCtl.clsProcessCtl
        GetType(IT2ProcessCtl.clsProcessCtl).GetField("ProcessManageFile", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(ctl, Path.Combine(confDir, "ProcessManage.xml"))
        Return ctl
    End Function

    <Fact>
    Public Sub StartMarksRunningAndEndMarksStopped()
        Dim conf As String = Nothing
        Dim ctl = NewCtl(conf)
        ' Starting process 2 returns 0 and sets its status to 1; ending it sets 0, and a later
        ' start returns 0 again.
        Assert.Equal(0, ctl.quateRenStartProc(2, False))
        Assert.Equal(1, ctl.getProcessStatus2ManageFile(2))
        ctl.quateRenEndProc(2)
        Assert.Equal(0, ctl.getProcessStatus2ManageFile(2))
        Assert.Equal(0, ctl.quateRenStartProc(2, False))
    End Sub

    <Fact>
    Public Sub StartAfterCrashWarnsOnceWith20()
        Dim conf As String = Nothing
        Dim ctl = NewCtl(conf)
        ' A second start without quateRenEndProc returns 20 once. The next request, with the extra
        ' arguments, returns 10.
        Assert.Equal(0, ctl.quateRenStartProc(2, False))
        '終了処理を通らずに再起動
        Assert.Equal(20, ctl.quateRenStartProc(2, False))
        '警告の後の再要求（引数あり扱い）は 10
        Assert.Equal(10, ctl.quateRenStartProc(2, True, False))
    End Sub

    <Fact>
    Public Sub CheckPointCodeIsReturnedOnceThenRemoved()
        Dim conf As String = Nothing
        Dim ctl = NewCtl(conf)
        Assert.Equal(0, ctl.quateRenStartProc(2, False))
        ctl.quateRenEndProc(2)
        '043 AutoDataDelete が削除中に書くチェックポイント
        Dim cp As New WeldeVio.ClsCheckPointXml(conf)
        cp.writeXml("自動データ削除処理 チェーンコード：9999", "3000")
        Assert.Equal(3000, ctl.quateRenStartProc(2, False))
        Assert.Equal(0, ctl.quateRenStartProc(2, False))
    End Sub

    ' IT1 への切替（043 ChangeSystem → StartProcess(1, チェーン)）: bin2 の部品から見た bin\IT1iteran.exe を、その bin を
    ' プログラムのフォルダとして起動する（隣の dll を読めること）。IT1iteran.exe の名前には、隣の dll を読み、引数の
    ' JOBQ に結果を書いて終わる IT1ScheB.exe を置く
    <Fact>
    Public Sub StartProcessStartsIT1FromItsOwnBinFolder()
        Dim root As String = ITBPTests.NewApp("3")
        Directory.CreateDirectory(Path.Combine(root, "bin2"))
        For Each f As String In Directory.GetFiles(Path.Combine(ITBPTests.RepoRoot, "app", "bin"), "*.dll")
            Dim dst As String = Path.Combine(root, "bin", Path.GetFileName(f))
            If Not File.Exists(dst) Then File.Copy(f, dst)
        Next
        ' IT1ScheB.exe is copied under the name IT1iteran.exe. The dlls above are copied only
        ' where NewApp has not already placed them.
        File.Copy(Path.Combine(ITBPTests.RepoRoot, "app", "bin", "IT1ScheB.exe"), Path.Combine(root, "bin", "IT1iteran.exe"))
        Dim jobq As String = Path.Combine(root, "conf", "SCHEDULE_JOBQ.xml")
        Dim ctl As New IT2ProcessCtl.clsProcessCtl
        ' コンストラクタと同じ形の根: <bin2>\..\
        GetType(IT2ProcessCtl.clsProcessCtl).GetField("strMyRootPath", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(ctl, Path.Combine(Path.Combine(root, "bin2"), "..\"))
        Try
            ' The last argument is the JOBQ path that the started program writes when it finishes.
            Assert.Equal(0, ctl.StartProcess(1, "True 8888 チェーン V1 取引先 09 05 NONE 切替 DUMMY DUMMY " & jobq))
            ' Polls up to 300 times at 200 ms, about one minute, because the program runs as a
            ' separate process.
            For i As Integer = 1 To 300
                If File.Exists(jobq) Then Exit For
                Threading.Thread.Sleep(200)
            Next
            Assert.True(File.Exists(jobq), "bin\IT1iteran.exe did not run from its bin folder")
        Finally
            ' The current directory is moved out of the tree and there is a short pause before
            ' deletion; any delete error is swallowed so cleanup cannot fail the test.
            Directory.SetCurrentDirectory(Path.GetTempPath())
            Threading.Thread.Sleep(500)
            Try : Directory.Delete(root, True) : Catch : End Try
        End Try
    End Sub

    <Fact>
    Public Sub RunningCheckCountsTheExeNames()
        '二重起動（5）の判定はこの名前のプロセスを数える
        Dim ctl As New IT2ProcessCtl.clsProcessCtl
        ' Process numbers 2 and 9 map to the exe names whose running processes are counted.
        Assert.Equal("IT2iteran", ctl.getProcessNo2Name(2))
        Assert.Equal("Zallalix", ctl.getProcessNo2Name(9))
    End Sub

End Class
