Imports System.IO
Imports System.Reflection
Imports Xunit

' IT2iteran / Zallalix の起動時チェック（clsProcessCtl.quateRenStartProc の戻り値）
Public Class IT2ProcessCtlTests

    ' 管理ファイルをテストの一時フォルダに向けた clsProcessCtl
    Private Function NewCtl(ByRef confDir As String) As IT2ProcessCtl.clsProcessCtl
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

    <Fact>
    Public Sub RunningCheckCountsTheExeNames()
        '二重起動（5）の判定はこの名前のプロセスを数える
        Dim ctl As New IT2ProcessCtl.clsProcessCtl
        Assert.Equal("IT2iteran", ctl.getProcessNo2Name(2))
        Assert.Equal("Zallalix", ctl.getProcessNo2Name(9))
    End Sub

End Class
