' Runs BrariTraComm.exe under mono as a child process and reads back what it leaves in the wk
' folder beside its bin2 folder. Run copies the exe only the first time for a root, so the three
' runs in the test share one wk folder. Their rows pile up in PRIVANO_RESULT.xml in run order.
Imports System.IO
Imports Xunit

' ACMSlite の転送後コマンド（BrariTraComm.exe）: wk\PRIVANO_RESULT.xml の行、wk\data への写し、終了印 PRIVANO_PROC
Public Class BrariTraCommTests

    ' exe を一時フォルダの bin2 に置き、その隣に wk\data を作って動かす
    Private Shared Function Run(ByVal root As String, ByVal ParamArray args As String()) As Integer
        Dim bin As String = Path.Combine(root, "bin2")
        If Not Directory.Exists(bin) Then
            Directory.CreateDirectory(bin)
            Directory.CreateDirectory(Path.Combine(root, "wk", "data"))
            File.Copy(GetType(BrariTraComm.clsPrivanoComm).Assembly.Location, Path.Combine(bin, "BrariTraComm.exe"))
        End If
        ' Each argument is wrapped in double quotes so a path with spaces stays one argument.
        ' MONO_IOMAP=all is set only for the child's environment.
        Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(bin, "BrariTraComm.exe") & """ " & String.Join(" ", args.Select(Function(a) """" & a & """")))
        psi.UseShellExecute = False
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Using p As Process = Process.Start(psi)
            p.WaitForExit()
            Return p.ExitCode
        End Using
    End Function

    ''' <summary>
    ''' Returns every row of the RESULT table in file order; the test indexes them by run order.
    ''' </summary>
    Private Shared Function Rows(ByVal root As String) As DataRow()
        Dim ds As New DataSet
        ds.ReadXml(Path.Combine(root, "wk", "PRIVANO_RESULT.xml"))
        Return ds.Tables("RESULT").Select()
    End Function

    <Fact>
    Public Sub ReceivedFileIsCopiedAndRecorded()
        Dim root As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        Directory.CreateDirectory(root)
        Dim recv As String = Path.Combine(root, "recv.dat")
        File.WriteAllText(recv, "DATA1")

        ' A successful run exits 0, adds one row and copies the input under a name starting with
        ' ORD, with the same content. It also writes END to PRIVANO_PROC.
        Assert.Equal(0, Run(root, "OK", "0100", "ORD", recv, "NOCMD"))
        Dim r = Rows(root)
        Assert.Single(r)
        Assert.Equal("OK", CStr(r(0)("PROC_RESULT")))
        Assert.Equal("ORD", CStr(r(0)("DATA_ID")))
        Dim copied As String() = Directory.GetFiles(Path.Combine(root, "wk", "data"), "ORD*")
        Assert.Single(copied)
        Assert.Equal("DATA1", File.ReadAllText(copied(0)))
        Assert.Equal("END", File.ReadAllText(Path.Combine(root, "wk", "PRIVANO_PROC")))

        ' NG は写さず行を足して 1 で終わる、引数不足は行のコード 9001
        File.Delete(Path.Combine(root, "wk", "PRIVANO_PROC"))
        Assert.Equal(1, Run(root, "NG", "0300", "SHP", recv, "NOCMD"))
        ' Only two arguments are given here, which the test expects to give exit code 1 and a row
        ' with code 9001.
        Assert.Equal(1, Run(root, "OK", "0100"))
        r = Rows(root)
        Assert.Equal(3, r.Length)
        Assert.Equal("NG", CStr(r(1)("PROC_RESULT")))
        Assert.Equal("0300", CStr(r(1)("PROC_CODE")))
        Assert.Equal("9001", CStr(r(2)("PROC_CODE")))
        ' Only the file from the first run remains, so the NG run copied nothing.
        Assert.Single(Directory.GetFiles(Path.Combine(root, "wk", "data")))
        ' The file was deleted before the failing runs, so finding it again shows they wrote it
        ' too.
        Assert.True(File.Exists(Path.Combine(root, "wk", "PRIVANO_PROC")))
    End Sub

End Class
