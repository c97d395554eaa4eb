' Each test runs a BrariLio receive screen the way the scheduler does. NewInfo builds a fresh
' chain environment under the temp folder and opens its history mdb. The test calls SetScheduler
' and then ReceiveProc, and checks the return code, the ok flag and commInfo. The received files
' come from a wk\data folder that sits beside the folder of the DranoVel assembly, not under the
' temp root. So each test creates and empties that folder first and deletes it in Finally. Cleanup
' always disposes the form before closing the history database it was given.
Imports System.IO
Imports Xunit

' 受信（BrariLio）: スケジューラ（048）と同じ呼び方で受信画面を動かす
Public Class BrariLioTests

    ''' <summary>
    ''' Walks up the parent folders from the test output folder until one holds app\conf, and
    ''' returns that app folder; NewInfo copies the history schema script from its mdb subfolder.
    ''' </summary>
    Private Shared Function RepoApp() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until Directory.Exists(Path.Combine(d.FullName, "app", "conf"))
            d = d.Parent
        Loop
        Return Path.Combine(d.FullName, "app")
    End Function

    ' conf\9999 に手順一覧、conf に NonDisplay.xml（通信中表示なし）、mdb に履歴の表
    Private Shared Function NewInfo(ByVal protocol As String) As IT2ShareInfo.clsShareInfo
        ' A new GUID-named root for each call keeps conf, mdb and wk separate between tests.
        Dim root As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        Dim conf As String = Path.Combine(root, "conf")
        Directory.CreateDirectory(Path.Combine(conf, "9999"))
        Directory.CreateDirectory(Path.Combine(root, "mdb"))
        Directory.CreateDirectory(Path.Combine(root, "wk", "data", "Backup"))
        ' Per the comment above, this file turns off the busy display.
        ' ReceiveErrorClosesTheBusyBox deletes it so the display really opens.
        File.WriteAllText(Path.Combine(conf, "NonDisplay.xml"), "<NonDisplay/>")
        File.WriteAllText(Path.Combine(conf, "9999", "COMMUNICATION.xml"),
            "<COMMUNICATION><PROTOCOL><KEY>FILE</KEY><NAME>ファイル</NAME></PROTOCOL></COMMUNICATION>")
        ' An empty protocol skips writing any user protocol.
        ' SchedulerReceiveWithoutSettingIsACommunicationError relies on that to get return code
        ' 9999.
        If protocol <> "" Then
            Dim cx As New DranoVel.clsCommXml(Path.Combine(conf, "9999"), "001")
            cx.initCiDs()
            cx.initUcDs()
            cx.setUserProtocol(protocol)
        End If
        ' The script is copied beside the mdb path that clsdbctl is then given.
        File.Copy(Path.Combine(RepoApp(), "mdb", "IT2history.sql"), Path.Combine(root, "mdb", "IT2history.sql"))
        Dim db As New TelteVik.clsdbctl(Path.Combine(root, "mdb", "IT2history.mdb"))
        db.DBOpen()
        Dim info As New IT2ShareInfo.clsShareInfo
        ' DIR_XML and DIR_WK end with a separator but DIR_CHAIN_XML does not; the tests join file
        ' names to both kinds with Path.Combine.
        info.DIR_XML = conf & Path.DirectorySeparatorChar
        info.DIR_CHAIN_XML = Path.Combine(conf, "9999")
        info.DIR_WK = Path.Combine(root, "wk") & Path.DirectorySeparatorChar
        info.CHAIN_CODE = "9999" : info.CHAIN_NAME = "サンプル"
        info.USER_CODE = "001" : info.USER_NAME = "テスト商事"
        info.CHAIN_BMS_SYSTEM = 7
        ' The opened database is kept here so that each test's Finally can cast it back and close
        ' it.
        info.HISTORY_DBCTL_OBJECT = db
        Return info
    End Function

    <Fact>
    Public Sub SchedulerReceiveOfNothing()
        Dim info = NewInfo("FILE")
        ' The path is the DranoVel assembly's folder, then "..", wk, data. It is outside the temp
        ' root and the same for every test, hence the clearing and deleting.
        Dim dataDir As String = Path.Combine(Path.GetDirectoryName(GetType(DranoVel.clsCommunicationProcMain).Assembly.Location), "..", "wk", "data")
        Directory.CreateDirectory(dataDir)
        ' Leftover files from an earlier test would change R_FILE_COUNT and the return code.
        For Each f In Directory.GetFiles(dataDir) : File.Delete(f) : Next
        Dim frm As New BrariLio.FrmV7Receive(info)
        Try
            Dim ok As Boolean
            frm.SetScheduler()
            ' With nothing to receive, the expected result is return 1, ok True, the error flag
            ' set, zero files and end code 72000.
            Assert.Equal(1, frm.ReceiveProc(False, "", ok))
            Assert.True(ok)
            Assert.True(frm.commInfo.R_PROC_ERR_FLG)
            Assert.Equal(0D, frm.commInfo.R_FILE_COUNT)
            Assert.Equal("72000", frm.commInfo.R_PROC_END_CODE)
        Finally
            frm.Dispose()
            CType(info.HISTORY_DBCTL_OBJECT, TelteVik.clsdbctl).DBClose()
            Directory.Delete(dataDir, True)
        End Try
    End Sub

    <Fact>
    Public Sub SchedulerReceiveWithoutSettingIsACommunicationError()
        Dim info = NewInfo("")
        Dim frm As New BrariLio.frmReceive(info)
        Try
            ' ok starts True so that the False check proves ReceiveProc wrote it.
            Dim ok As Boolean = True
            frm.SetScheduler()
            Assert.Equal(9999, frm.ReceiveProc(False, "", ok))
            Assert.False(ok)
            ' 048 はこのとき「データ受信エラー（通信）」
            Assert.False(frm.commInfo.R_PROC_ERR_FLG)
        Finally
            frm.Dispose()
            CType(info.HISTORY_DBCTL_OBJECT, TelteVik.clsdbctl).DBClose()
        End Try
    End Sub

    ' 受信したファイルを PrivoLia で取り込む: 取込定義の無いデータは取込エラー（101）、結果にその旨、再開印 INPUT_ERR
    <Fact>
    Public Sub ReceivedFileGoesToTheImport()
        Dim info = NewInfo("FILE")
        ' Only this test sets a history object, built over the same open database.
        info.HISTORY_OBJECT = New IT2History.clsRegistHistory(CType(info.HISTORY_DBCTL_OBJECT, TelteVik.clsdbctl))
        Dim dataDir As String = Path.Combine(Path.GetDirectoryName(GetType(DranoVel.clsCommunicationProcMain).Assembly.Location), "..", "wk", "data")
        Directory.CreateDirectory(dataDir)
        For Each f In Directory.GetFiles(dataDir) : File.Delete(f) : Next
        ' A single one-byte file named ORD0001. Per the comment above, it has no import
        ' definition, so the result message is non-empty while ERR_FLG stays False and the return
        ' is 101.
        File.WriteAllText(Path.Combine(dataDir, "ORD0001"), "x")
        Dim frm As New BrariLio.FrmV7Receive(info)
        Try
            Dim ok As Boolean
            frm.SetScheduler()
            Dim ret As Integer = frm.ReceiveProc(False, "", ok)
            Assert.True(ok)
            Assert.Equal(1D, frm.commInfo.R_FILE_COUNT)
            Assert.False(frm.commInfo.RESULT(0).ERR_FLG)
            Assert.NotEqual("", frm.commInfo.RESULT(0).ERR_MESSAGE)
            Assert.Equal(101, ret)
        Finally
            frm.Dispose()
            CType(info.HISTORY_DBCTL_OBJECT, TelteVik.clsdbctl).DBClose()
            Directory.Delete(dataDir, True)
        End Try
    End Sub

    ' メニュー 6 の［受信］で受信が例外になっても (名前が 3 文字に満たない受信ファイル)、通信中の表示は閉じ、画面は使える
    <Fact>
    Public Sub ReceiveErrorClosesTheBusyBox()
        Dim info = NewInfo("FILE")
        File.Delete(Path.Combine(info.DIR_XML, "NonDisplay.xml"))
        Dim dataDir As String = Path.Combine(Path.GetDirectoryName(GetType(DranoVel.clsCommunicationProcMain).Assembly.Location), "..", "wk", "data")
        Directory.CreateDirectory(dataDir)
        For Each f In Directory.GetFiles(dataDir) : File.Delete(f) : Next
        ' Per the comment above, a received file name under three characters makes the receive
        ' throw.
        File.WriteAllText(Path.Combine(dataDir, "ab"), "x")
        Dim frm As New BrariLio.FrmV7Receive(info)
        Try
            ' The form is shown and the 受信 button is clicked. DoEvents then lets pending messages
            ' run before the checks: no frmCommunicationDisp is open, the button is enabled again,
            ' and the first label shows the error text.
            frm.Show()
            Dim btn As Button = frm.Controls.OfType(Of Button).First(Function(b) b.Text = "受信")
            btn.PerformClick()
            Application.DoEvents()
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form), Function(f) TypeOf f Is DranoVel.frmCommunicationDisp)
            Assert.True(btn.Enabled)
            Assert.StartsWith("受信でエラーが発生しました。", frm.Controls.OfType(Of Label).First.Text)
        Finally
            frm.Dispose()
            CType(info.HISTORY_DBCTL_OBJECT, TelteVik.clsdbctl).DBClose()
            Directory.Delete(dataDir, True)
        End Try
    End Sub

    ' PSTN 受信 (99901) で取込が例外になる (名前が 5 文字に満たない受信ファイル): 正常 (0) ではなく -1、再開印 INPUT_ERR
    <Fact>
    Public Sub PstnImportExceptionIsNoSuccess()
        Dim info = NewInfo("FILE")
        ' Per the comment above, 99901 selects the PSTN receive path, and the four-character name
        ' ORD1 makes the import throw.
        info.CHAIN_MODE = 99901
        Dim dataDir As String = Path.Combine(Path.GetDirectoryName(GetType(DranoVel.clsCommunicationProcMain).Assembly.Location), "..", "wk", "data")
        Directory.CreateDirectory(dataDir)
        For Each f In Directory.GetFiles(dataDir) : File.Delete(f) : Next
        File.WriteAllText(Path.Combine(dataDir, "ORD1"), "x")
        Dim frm As New BrariLio.FrmV7Receive(info)
        Try
            ' The DialogAnswerer is held around the receive. The recovery-point file is read only
            ' after it is disposed.
            Using ans As New DialogAnswerer
                Dim ok As Boolean = True
                frm.SetScheduler()
                Assert.Equal(-1, frm.ReceiveProc(False, "", ok))
                Assert.False(ok)
            End Using
            Assert.Contains("INPUT_ERR", File.ReadAllText(Path.Combine(info.DIR_CHAIN_XML, "RECOV_POINT.xml")))
        Finally
            frm.Dispose()
            CType(info.HISTORY_DBCTL_OBJECT, TelteVik.clsdbctl).DBClose()
            Directory.Delete(dataDir, True)
        End Try
    End Sub

End Class
