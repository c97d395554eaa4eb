' Tests the CylaNor layer, which saves and reads a user's Neo communication settings and runs the
' Neo receive and send through clsNeoCtlInterface.NeoRun. The helpers are meant to be called in
' order. NewInstall builds an empty install folder. WriteTool then puts shell scripts in place of
' the tools, and each script records its arguments. SaveUser stores user u01 through
' clsNeoSetInterface. RunReceive runs a selective receive and returns the filled clsNeoCtlInfo.
' The tests check the tool's command line, the result codes and counts, the per-file results, and
' how the setup screen opens the Neo setting forms.
Imports System.IO
Imports Xunit

' ACMSlite Neo の制御（CylaNor）: 利用者の通信設定 XML、通信ツールへのコマンドラインと結果の読取り。
' 通信ツール NeoJxClient.exe / ログ取得 NeoAfpInfo.exe は、引数を書き残して結果のファイルを置くだけの
' テスト用スクリプトで置き換える（本物は 098 NeoJxClient と 086 NeoAfpInfo のプログラム）。
Public Class CylaNorTests

    ''' <summary>
    ''' Each call nests the install under a new GUID folder in the temp path, so tests never share
    ''' files. It creates Settings/Afp, recv and work, which the later steps write into.
    ''' </summary>
    Private Shared Function NewInstall() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString, "ACMSliteNeo")
        Directory.CreateDirectory(Path.Combine(dir, "Settings", "Afp"))
        Directory.CreateDirectory(Path.Combine(dir, "recv"))
        Directory.CreateDirectory(Path.Combine(dir, "work"))
        Return dir
    End Function

    ''' <summary>
    ''' The file gets a #!/bin/sh line so the ".exe" name runs as a shell script. It appends all its
    ''' arguments as one line to "&lt;name&gt;.args" and then runs body. Because it uses &gt;&gt;,
    ''' every call adds a line. chmod +x is awaited with WaitForExit so the file is executable
    ''' before any test starts it.
    ''' </summary>
    Private Shared Sub WriteTool(ByVal dir As String, ByVal name As String, ByVal body As String)
        Dim f As String = Path.Combine(dir, name)
        ' For example, WriteTool(dir, "NeoJxClient.exe", "exit 0") makes a script whose arguments
        ' land in dir/NeoJxClient.exe.args and which then exits with 0.
        File.WriteAllText(f, "#!/bin/sh" & vbLf & "echo ""$@"" >> """ & Path.Combine(dir, name & ".args") & """" & vbLf & body & vbLf)
        Process.Start("chmod", "+x """ & f & """").WaitForExit()
    End Sub

    ' 利用者 u01 の設定: 受信 ORD01（既定は BMS バージョンなし = 変換なし）を recv フォルダで受け、送信 INV01 を定義する
    Private Shared Function SaveUser(ByVal dir As String, Optional ByVal bmsVersion As String = "") As CylaNor.clsNeoSetInfo
        Dim info As New CylaNor.clsNeoSetInfo
        info.InstallFolder = dir
        info.SystemName = "ITRN"
        info.User = "u01"
        info.HostURL = "https://127.0.0.1/jx"
        info.UserURI = "urn:user" : info.UserSpecification = "spec1"
        info.SelfURI = "urn:self" : info.SelfSpecification = "spec2"
        info.HttpBasicUsed = True : info.httpBasicUser = "bu" : info.httpBasicPass = "bp"
        ' USE_PROXY is set together with the server, user and password so that the round-trip test
        ' can read these values back.
        info.ProxyMode = CylaNor.clsNeoSetInfo.PROXY.USE_PROXY
        info.ProxyServer = "127.0.0.1:8080" : info.ProxyUser = "pu" : info.ProxyPass = "pp"
        info.SSLCertUsed = False : info.SSLCertFilePath = "" : info.SSLCertPass = ""
        Dim rd As New CylaNor.clsNeoSetInfo.RECEIVE_DEFINE
        rd.RecvDataID = "ORD01" : rd.FormatType = "" : rd.DocumentType = "Order" : rd.BMSversion = bmsVersion
        rd.DataFileName = Path.Combine(dir, "recv", "ORD01")
        ' Defines are kept by data ID: the round-trip test gets this one back with
        ' getReceiveDefine("ORD01").
        info.setReceiveDefine(rd)
        Dim sd As New CylaNor.clsNeoSetInfo.SEND_DEFINE
        sd.SendDataID = "INV01" : sd.FormatType = "" : sd.DocumentType = "Invoice" : sd.BMSversion = ""
        sd.DataFileName = Path.Combine(dir, "send", "INV01")
        info.setSendDefine(sd)
        Dim si As New CylaNor.clsNeoSetInterface(info)
        Assert.Equal(0, si.setNeoCommSettingInfo())
        Return info
    End Function

    <Fact>
    Public Sub CommunicationSettingsRoundTrip()
        Dim dir As String = NewInstall()
        WriteTool(dir, "NeoJxClient.exe", "exit 0")
        SaveUser(dir)
        Assert.True(File.Exists(Path.Combine(dir, "Settings", "JX", "Work", "ITRN_u01.xml")))

        ' Only InstallFolder and SystemName are set on the new object, so every value asserted
        ' below must come from the saved file. getNeoSettingInfo takes the user name and returns 0
        ' on success.
        Dim back As New CylaNor.clsNeoSetInfo
        back.InstallFolder = dir
        back.SystemName = "ITRN"
        Assert.Equal(0, New CylaNor.clsNeoSetInterface(back).getNeoSettingInfo("u01"))
        Assert.Equal("https://127.0.0.1/jx", back.HostURL)
        Assert.Equal("urn:user", back.UserURI)
        Assert.Equal("spec2", back.SelfSpecification)
        Assert.True(back.HttpBasicUsed)
        Assert.Equal("bu", back.httpBasicUser)
        ' Both sides go through CStr, so the enum value is compared as the same type of text.
        Assert.Equal(CStr(CylaNor.clsNeoSetInfo.PROXY.USE_PROXY), CStr(back.ProxyMode))
        Assert.Equal("127.0.0.1:8080", back.ProxyServer)
        ' Exactly one receive data ID is expected, which shows that saving and reading the same
        ' define does not duplicate it.
        Assert.Equal(New Object() {"ORD01"}, back.getReceiveDataIDAll().ToArray)
        Assert.Equal(Path.Combine(dir, "recv", "ORD01"), back.getReceiveDefine("ORD01").DataFileName)
    End Sub

    ''' <summary>
    ''' Builds a selective receive (RECV_SELECT) for user u01 and data ID ORD01, with the work
    ''' folder as DataFileFolder. NeoRun's return value is appended to RS_SystemErrorMsg in
    ''' brackets, for example "[0]", so the returned object also carries it.
    ''' </summary>
    Private Shared Function RunReceive(ByVal dir As String) As CylaNor.clsNeoCtlInfo
        Dim ctl As New CylaNor.clsNeoCtlInfo
        ctl.InstallFolder = dir
        ctl.SystemName = "ITRN"
        ctl.DataFileFolder = Path.Combine(dir, "work")
        ctl.ProcessType = CylaNor.clsNeoCtlInfo.PROCESS_TYPE.RECV_SELECT
        ctl.PR_User = "u01"
        ctl.PR_RecvDataID = "ORD01"
        Dim ret As Integer = New CylaNor.clsNeoCtlInterface(ctl).NeoRun()
        ctl.RS_SystemErrorMsg &= "[" & ret & "]"
        Return ctl
    End Function

    <Fact>
    Public Sub ReceiveRunsTheToolAndReadsTheReceivedFiles()
        Dim dir As String = NewInstall()
        ' 受信したファイルを recv に置いて 0 で終わる
        WriteTool(dir, "NeoJxClient.exe", "printf 'ABC' > """ & Path.Combine(dir, "recv", "ORD01.1.dat") & """" & vbLf & "exit 0")
        SaveUser(dir)
        Dim ctl = RunReceive(dir)

        Dim args As String = File.ReadAllText(Path.Combine(dir, "NeoJxClient.exe.args")).Trim
        ' The expected command line: -User joins SystemName and user with "_" (ITRN_u01), and
        ' -File is the receive data ID. Trace is off and exclusive control waits. Trim removes the
        ' newline that echo adds.
        Assert.Equal("-User ITRN_u01 -File ORD01 -SendOrReceive Receive -IsTraceOn OFF -ExclusiveControl wait", args)
        Assert.Equal("22001", ctl.RS_ResultCode)
        ' success is -1 here and 0 in the failure tests, which are the integer values VB uses for
        ' True and False.
        Assert.Equal(-1, ctl.success)
        Assert.Equal(1L, ctl.RS_OKFileCount)
        Assert.Equal(1L, ctl.RS_CommFileCount)
        Dim fr = CType(ctl.fileResultAryLst(0), CylaNor.clsNeoCtlInfo.FILE_RESULT)
        Assert.Equal("ORD01", fr.FileDataID)
        ' 3 bytes is the length of the 'ABC' that the script wrote.
        Assert.Equal(3L, fr.CommFileByte)
        ' 変換しないデータは作業フォルダに <番号>_<名前>.com で写る
        Assert.Equal(Path.Combine(dir, "work", "1_ORD01.1.dat.com"), fr.OutFile)
        ' With no BMS version nothing is converted, so the copy in the work folder holds the
        ' received bytes unchanged.
        Assert.Equal("ABC", File.ReadAllText(fr.OutFile))
    End Sub

    <Fact>
    Public Sub ReceiveErrorReadsTheToolLog()
        Dim dir As String = NewInstall()
        ' 通信後の異常（1）: 受信は一件、ログ取得ツールの操作ログから INFO 以外の行をメッセージにする
        WriteTool(dir, "NeoJxClient.exe", "printf 'X' > """ & Path.Combine(dir, "recv", "ORD01.1.dat") & """" & vbLf & "exit 1")
        Dim opLog As String = Path.Combine(dir, "work", "LOGoperation.log")
        ' The log tool writes an operation log with one INFO row and one ERROR row. Only the ERROR
        ' row's Message and Guidance are expected in the error text.
        WriteTool(dir, "NeoAfpInfo.exe", "cat > """ & opLog & """ <<'E'" & vbLf &
            "<LOG><ROW><STATUS>INFO</STATUS><LOGDATETIME>2024/01/01 10:00:00</LOGDATETIME><Message>start</Message><Guidance>-</Guidance></ROW>" &
            "<ROW><STATUS>ERROR</STATUS><LOGDATETIME>2024/01/01 10:00:05</LOGDATETIME><Message>接続できません</Message><Guidance>設定を確認</Guidance></ROW></LOG>" & vbLf & "E" & vbLf & "exit 0")
        SaveUser(dir)
        Dim ctl = RunReceive(dir)

        ' The log tool gets -Starter jxc and -Mode log, and both its execute and operation log
        ' paths point into DataFileFolder (work).
        Assert.Contains("-Starter jxc -Mode log -ExecuteFile " & Path.Combine(dir, "work", "LOGexecute.log") & " -OperationFile " & opLog,
                        File.ReadAllText(Path.Combine(dir, "NeoAfpInfo.exe.args")))
        ' The Message and the Guidance of the non-INFO row are each followed by CRLF. The INFO
        ' row's text does not appear.
        Assert.Equal("接続できません" & vbCrLf & "設定を確認" & vbCrLf, ctl.RS_NeoErrorMessage)
        Assert.Equal("52199", ctl.RS_ResultCode)
        Assert.Equal(0, ctl.success)
        ' Even after the tool exits with 1, the one received file still counts as OK, while
        ' success is 0 and the code is 52199.
        Assert.Equal(1L, ctl.RS_OKFileCount)
    End Sub

    ' 変換の定義 (フロー) が無い BMS バージョンの受信: 変換も写しもされないファイルは NG に数える
    <Fact>
    Public Sub ReceivedFileWithoutAFlowDefinitionCountsAsFailed()
        Dim dir As String = NewInstall()
        WriteTool(dir, "NeoJxClient.exe", "printf 'ABC' > """ & Path.Combine(dir, "recv", "ORD01.1.dat") & """" & vbLf & "exit 0")
        ' BMS version "V1" is passed where the other tests leave it empty. With that version the
        ' received file is neither converted nor copied.
        SaveUser(dir, "V1")
        Dim ctl = RunReceive(dir)

        Assert.Equal(0, ctl.success)
        ' Compared with the empty-version test, the same received file moves from the OK count to
        ' the NG count.
        Assert.Equal(0L, ctl.RS_OKFileCount)
        Assert.Equal(1L, ctl.RS_NGFileCount)
        Assert.False(CType(ctl.fileResultAryLst(0), CylaNor.clsNeoCtlInfo.FILE_RESULT).FileProcSuccess)
    End Sub

    ' 送信: 結果のデータ ID は送信データ ID、通信後は受信と同じく有効な通信設定 (Settings\JX) を消す
    <Fact>
    Public Sub SendRecordsTheSendDataIDAndClearsTheActiveSettings()
        Dim dir As String = NewInstall()
        WriteTool(dir, "NeoJxClient.exe", "exit 0")
        SaveUser(dir)
        Dim sendFile As String = Path.Combine(dir, "invoice.dat")
        File.WriteAllText(sendFile, "INV")
        Dim ctl As New CylaNor.clsNeoCtlInfo
        ctl.InstallFolder = dir
        ctl.SystemName = "ITRN"
        ctl.DataFileFolder = Path.Combine(dir, "work")
        ' SENDONLY with a send data ID and a file. No receive ID is set.
        ctl.ProcessType = CylaNor.clsNeoCtlInfo.PROCESS_TYPE.SENDONLY
        ctl.PR_User = "u01"
        ctl.PR_SendDataID = "INV01"
        ctl.PR_SendDataFile = sendFile
        ' NeoRun returns 0 for this send, and the result code is 24000.
        Assert.Equal(0, New CylaNor.clsNeoCtlInterface(ctl).NeoRun())

        Assert.Equal("24000", ctl.RS_ResultCode)
        Assert.Equal("INV01", CType(ctl.fileResultAryLst(0), CylaNor.clsNeoCtlInfo.FILE_RESULT).FileDataID)
        ' GetFiles searches only Settings/JX itself, so the saved user file under Settings/JX/Work
        ' is not counted. No xml file may remain directly in Settings/JX after the run.
        Assert.Empty(Directory.GetFiles(Path.Combine(dir, "Settings", "JX"), "*.xml"))
    End Sub

    ' 利用会社の設定 (ウィザード手順 2、FrmV7SetupUser) で ACMSlite Neo を選んで詳細設定: Neo の通信設定画面が開き、
    ' そのデータ種設定ボタンでデータ種設定画面が開く (どちらも画像リストに三つの画像)
    <Fact>
    Public Sub SetupUserOpensBothNeoSettingScreens()
        Dim info = NorlaTixTests.Session()
        Dim opened As New List(Of String)
        ' DialogAnswerer collects message-box texts in Texts and passes each form it sees to
        ' OnForm. The callback records the form's type name, closes the form and returns True.
        Using ans As New DialogAnswerer, frm As New NorlaTix.FrmV7SetupUser(info, 1, 1)
            ans.OnForm = Function(f)
                             opened.Add(f.GetType.Name)
                             ' Inside the Neo communication form the callback clicks Button1, so
                             ' the data-type form opens from within it. That nesting is why the
                             ' data-type form is recorded second.
                             If TypeOf f Is CylaNor.FrmV7NeoCommSettingForITRN Then ToolTest.Ctl(Of Button)(f, "Button1").PerformClick()
                             f.Close()
                             Return True
                         End Function
            frm.Show()
            Application.DoEvents()
            ' The protocol is chosen by setting the combo's Text to its display name. Button4 then
            ' asks for confirmation before it saves and opens the detail screen.
            ToolTest.Ctl(Of ComboBox)(frm, "cboProtcol").Text = "ACMSlite Neo"
            ToolTest.Ctl(Of Button)(frm, "Button4").PerformClick()
            ' The confirmation must be the only message, so neither form may raise an error box.
            Assert.Equal({"選択されたプロトコルを保存し、詳細設定画面を開きますか？"}, ans.Texts.ToArray)
        End Using
        Assert.Equal({"FrmV7NeoCommSettingForITRN", "FrmV7NeoDataSettingForITRN"}, opened.ToArray)
    End Sub

End Class
