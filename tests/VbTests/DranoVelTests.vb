' Tests clsCommunicationProcMain, which dispatches a user's send or receive to the protocol saved
' for that user and records every run in COMMUNICATION_HISTORY. Each test first saves the protocol
' with clsCommXml, calling initCiDs and initUcDs before setUserProtocol. It then opens the history
' database and creates the proc. initComm must be called before SendCommunication or
' RecvCommunication, and the database is closed in Finally. NewRoot builds a temporary chain
' folder, RepoApp finds the repository's app folder, and HistoryRows reads back the history. The
' last tests open menu 13, the protocol screen, and its Neo detail form.
Imports System.IO
Imports Xunit

' 通信の振分け（DranoVel）: FILE 手順の送信・受信と通信履歴、利用者毎の手順の保存
Public Class DranoVelTests

    ''' <summary>
    ''' Walks up from the test's base directory until a folder contains app/conf. If no ancestor
    ''' does, d becomes Nothing and the loop throws.
    ''' </summary>
    Private Shared Function RepoApp() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until Directory.Exists(Path.Combine(d.FullName, "app", "conf"))
            d = d.Parent
        Loop
        Return Path.Combine(d.FullName, "app")
    End Function

    ' 一時フォルダに conf\9999（手順一覧）と mdb（履歴の表）を置く
    Private Shared Function NewRoot() As String
        Dim root As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        Directory.CreateDirectory(Path.Combine(root, "conf", "9999"))
        Directory.CreateDirectory(Path.Combine(root, "mdb"))
        File.WriteAllText(Path.Combine(root, "conf", "9999", "COMMUNICATION.xml"),
            "<COMMUNICATION><PROTOCOL><KEY>JX_NEO</KEY><NAME>ACMSlite Neo</NAME></PROTOCOL>" &
            "<PROTOCOL><KEY>JX_ARGO</KEY><NAME>JX-Client</NAME></PROTOCOL>" &
            "<PROTOCOL><KEY>FILE</KEY><NAME>ファイル</NAME></PROTOCOL></COMMUNICATION>")
        File.Copy(Path.Combine(RepoApp(), "mdb", "IT2history.sql"), Path.Combine(root, "mdb", "IT2history.sql"))
        Return root
    End Function

    Private Shared Function HistoryRows(ByVal db As TelteVik.clsdbctl) As DataRow()
        Dim ds As New DataSet
        ' Ordering by CH_NO returns rows in the order they were numbered, which the tests index as
        ' run order.
        db.OpenDataSet(ds, "H", "SELECT CH_SR_TYPE, CH_DATA_KIND, CH_RESULT_CODE, CH_LEVEL, CH_DATA_SIZE FROM COMMUNICATION_HISTORY ORDER BY CH_NO")
        Return ds.Tables(0).Select()
    End Function

    <Fact>
    Public Sub FileProtocolSendsAndReceivesWithHistory()
        Dim root As String = NewRoot()
        Dim xmlDir As String = Path.Combine(root, "conf", "9999")
        ' 利用者 001 の手順を FILE にする（画面の保存と同じ）
        Dim cx As New DranoVel.clsCommXml(xmlDir, "001")
        cx.initCiDs()
        cx.initUcDs()
        Assert.True(cx.setUserProtocol("FILE"))

        Dim db As New TelteVik.clsdbctl(Path.Combine(root, "mdb", "IT2history.mdb"))
        db.DBOpen()
        ' This is wk/data beside the parent of the build output, and it is shared between runs. It
        ' is emptied before use and deleted in Finally.
        Dim dataDir As String = Path.Combine(Path.GetDirectoryName(GetType(DranoVel.clsCommunicationProcMain).Assembly.Location), "..", "wk", "data")
        Try
            ' 送信: 一件の結果 74100 と送信の履歴
            Dim sendFile As String = Path.Combine(root, "ORD_send.txt")
            File.WriteAllText(sendFile, "12345")
            ' Arguments: chain xml folder, chain code, chain name, user code, user name and the
            ' open history database.
            Dim proc As New DranoVel.clsCommunicationProcMain(xmlDir, "9999", "サンプル", "001", "テスト商事", db)
            Dim info As DranoVel.clsCommunicationInfo = proc.initComm("SND", "ORD")
            ' R_PROC_ERR_FLG is True when initComm succeeds. The no-setting test expects False on
            ' failure.
            Assert.True(info.R_PROC_ERR_FLG)
            Assert.Equal("FILE", info.P_PROTOCOL)
            info = proc.SendCommunication(sendFile, False)
            Assert.Equal("74100", info.R_PROC_END_CODE)
            Assert.Equal(1D, info.R_FILE_COUNT)
            ' FILE_SIZE 5 is the length of "12345".
            Assert.Equal(5D, info.RESULT(0).FILE_SIZE)

            ' 受信: wk\data のファイル毎の結果（データ種は名前の頭 3 文字）と履歴
            Directory.CreateDirectory(dataDir)
            For Each f In Directory.GetFiles(dataDir) : File.Delete(f) : Next
            ' The data kind is taken from the first three characters of the name: INV0001 gives
            ' INV with 3 bytes, and SHP0002 gives SHP with 6.
            File.WriteAllText(Path.Combine(dataDir, "INV0001"), "abc")
            File.WriteAllText(Path.Combine(dataDir, "SHP0002"), "abcdef")
            ' 履歴の管理番号は時刻（秒）と処理毎の連番: 別の処理は次の秒に
            Threading.Thread.Sleep(1100)
            proc = New DranoVel.clsCommunicationProcMain(xmlDir, "9999", "サンプル", "001", "テスト商事", db)
            proc.initComm("RCV", "")
            info = proc.RecvCommunication(False)
            Assert.Equal("72100", info.R_PROC_END_CODE)
            Assert.Equal(2D, info.R_FILE_COUNT)
            Dim kinds As New List(Of String)
            For i As Integer = 0 To 1
                kinds.Add(info.RESULT(i).FILE_DATA_KIND & ":" & info.RESULT(i).FILE_SIZE)
            Next
            ' The order of RESULT is not fixed, so the pairs are sorted before they are compared.
            kinds.Sort()
            Assert.Equal(New String() {"INV:3", "SHP:6"}, kinds.ToArray)

            ' 何も無い受信は 72000、履歴は一行
            For Each f In Directory.GetFiles(dataDir) : File.Delete(f) : Next
            ' 履歴の管理番号は時刻（秒）と処理毎の連番: 別の処理は次の秒に
            Threading.Thread.Sleep(1100)
            proc = New DranoVel.clsCommunicationProcMain(xmlDir, "9999", "サンプル", "001", "テスト商事", db)
            proc.initComm("RCV", "")
            info = proc.RecvCommunication(False)
            Assert.Equal("72000", info.R_PROC_END_CODE)
            Assert.Equal(0D, info.R_FILE_COUNT)

            Dim rows As DataRow() = HistoryRows(db)
            ' Four rows are one for the send, two for the receive of two files (one per file) and
            ' one for the empty receive. rows(2) is the second file's row.
            Assert.Equal(4, rows.Length)
            Assert.Equal("74100", CStr(rows(0)("CH_RESULT_CODE")))
            Assert.Equal("ORD", CStr(rows(0)("CH_DATA_KIND")))
            Assert.Equal(5L, CLng(rows(0)("CH_DATA_SIZE")))
            Assert.Equal("72100", CStr(rows(1)("CH_RESULT_CODE")))
            Assert.Equal("72000", CStr(rows(3)("CH_RESULT_CODE")))
        Finally
            db.DBClose()
            If Directory.Exists(dataDir) Then Directory.Delete(dataDir, True)
        End Try
    End Sub

    <Fact>
    Public Sub NoSettingOfTheUserFailsInitWithHistory()
        Dim root As String = NewRoot()
        Dim xmlDir As String = Path.Combine(root, "conf", "9999")
        Dim cx As New DranoVel.clsCommXml(xmlDir, "002")
        cx.initCiDs()
        cx.initUcDs()
        ' Only user 002 gets a protocol, so user 001, used below, has none.
        cx.setUserProtocol("JX_NEO")
        ' 002 の行は保存され、001 には手順が無い
        Dim cx2 As New DranoVel.clsCommXml(xmlDir, "002")
        cx2.initUcDs()
        Assert.Equal("JX_NEO", cx2.getUserUseProtocol())

        Dim db As New TelteVik.clsdbctl(Path.Combine(root, "mdb", "IT2history.mdb"))
        db.DBOpen()
        Try
            Dim proc As New DranoVel.clsCommunicationProcMain(xmlDir, "9999", "サンプル", "001", "テスト商事", db)
            Dim info As DranoVel.clsCommunicationInfo = proc.initComm("RCV", "")
            Assert.False(info.R_PROC_ERR_FLG)
            Assert.Equal("通信設定が行われていません", info.R_PROC_ERR_MSG)
            Dim rows As DataRow() = HistoryRows(db)
            ' A failed initComm still writes exactly one history row, with code 99909 and CH_LEVEL
            ' 9.
            Assert.Single(rows)
            Assert.Equal("99909", CStr(rows(0)("CH_RESULT_CODE")))
            Assert.Equal(9L, CLng(rows(0)("CH_LEVEL")))
        Finally
            db.DBClose()
        End Try
    End Sub

    ' ACMSlite の受信: ゲートウェイ（stubs/ACMSlite）の転送後コマンド BrariTraComm.exe（bin2）が受信ファイルを
    ' wk\data（受信画面が取り込み、wk\data\Backup へ移すフォルダ）に写し、振分けの結果がそのファイルを指す
    <Fact>
    Public Sub AcmsliteReceiveHandsTheFileInWkData()
        Dim root As String = NewRoot()
        Dim xmlDir As String = Path.Combine(root, "conf", "9999")
        Dim ins As String = Path.Combine(root, "ACMSlite")
        Dim bin As String = Path.Combine(root, "bin2")
        Directory.CreateDirectory(Path.Combine(ins, "java", "jdk1.5.0_11", "bin"))
        Directory.CreateDirectory(Path.Combine(ins, "remote", "receive"))
        Directory.CreateDirectory(bin)
        Directory.CreateDirectory(Path.Combine(root, "wk", "data", "Backup"))
        Dim standIn As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ACMSliteStandIn.exe")
        ' The same test executable is copied as both the install's load command and its java
        ' binary. BrariTraComm's own assembly becomes bin2/BrariTraComm.exe, and next.command in
        ' acmslite.properties points to it.
        File.Copy(standIn, Path.Combine(ins, "load"))
        File.Copy(standIn, Path.Combine(ins, "java", "jdk1.5.0_11", "bin", "java"))
        File.Copy(GetType(BrariTraComm.clsPrivanoComm).Assembly.Location, Path.Combine(bin, "BrariTraComm.exe"))
        File.WriteAllText(Path.Combine(ins, "acmslite.properties"), "next.command=" & Path.Combine(bin, "BrariTraComm.exe") & vbLf)
        ' The file ORD0001 waits in remote/receive, and its first three characters give the data
        ' kind ORD.
        File.WriteAllText(Path.Combine(ins, "remote", "receive", "ORD0001"), "order")
        Process.Start("chmod", "+x """ & Path.Combine(ins, "load") & """").WaitForExit()
        ' The overwrite flag is True because NewRoot has already written COMMUNICATION.xml. The
        ' repository's copy replaces the three-protocol list so that the JX_PRIVANO key is used.
        File.Copy(Path.Combine(RepoApp(), "conf", "9999", "COMMUNICATION.xml"), Path.Combine(xmlDir, "COMMUNICATION.xml"), True)
        Dim cx As New DranoVel.clsCommXml(xmlDir, "001")
        cx.initCiDs()
        cx.initUcDs()
        Assert.True(cx.setUserProtocol("JX_PRIVANO"))
        Dim user As New TorlaVel.clsCommInfoXmlForPrivanoLite(xmlDir, "001")
        user.initXml()
        user.setUserInfo("0042", New ArrayList, New Hashtable)

        ' The install folder is registered under HKLM and put first on PATH, so a bare command
        ' name finds ins first. Both are restored in Finally, and DeleteSubKeyTree with False does
        ' not throw if the key is gone.
        Const key As String = "SOFTWARE\DAL\PRIVANOLite"
        Dim path0 As String = Environment.GetEnvironmentVariable("PATH")
        Using k = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(key)
            k.SetValue("InstallDir", ins)
        End Using
        Environment.SetEnvironmentVariable("PATH", ins & Path.PathSeparator & path0)
        Dim db As New TelteVik.clsdbctl(Path.Combine(root, "mdb", "IT2history.mdb"))
        db.DBOpen()
        Try
            Dim proc As New DranoVel.clsCommunicationProcMain(xmlDir, "9999", "サンプル", "001", "テスト商事", db)
            Assert.True(proc.initComm("RCV", "").R_PROC_ERR_FLG)
            Dim info As DranoVel.clsCommunicationInfo = proc.RecvCommunication(False)
            Assert.Equal("12100", info.R_PROC_END_CODE)
            Assert.Equal(1D, info.R_FILE_COUNT)
            Assert.Equal("ORD", info.RESULT(0).FILE_DATA_KIND)
            ' The result points into root/wk/data, next to Backup, with the content "order", so
            ' the file is handed over there rather than left in remote/receive.
            Assert.Equal(Path.Combine(root, "wk", "data"), Path.GetDirectoryName(info.RESULT(0).FILE_PATH))
            Assert.Equal("order", File.ReadAllText(info.RESULT(0).FILE_PATH))
        Finally
            db.DBClose()
            Environment.SetEnvironmentVariable("PATH", path0)
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(key, False)
        End Try
    End Sub

    ' JX-Client (JX_ARGO) の受信で届いた二つのファイルが共に失敗 (完了コード 300、data\receive\ng): ファイル毎の結果と履歴が二つとも残る。
    ' JX_Module.exe は失敗のファイルと status.sts を置いて終わるテスト用スクリプト
    <Fact>
    Public Sub ArgoReceiveKeepsTheResultOfEveryFailedFile()
        Dim root As String = NewRoot()
        Dim xmlDir As String = Path.Combine(root, "conf", "9999")
        Dim cx As New DranoVel.clsCommXml(xmlDir, "001")
        cx.initCiDs()
        cx.initUcDs()
        Assert.True(cx.setUserProtocol("JX_ARGO"))
        Dim jx As String = Path.Combine(root, "JXClient")
        ' The script sends its output into these folders. It writes results in data/receive/ng and
        ' data/sts, which must exist before it runs.
        For Each d In New String() {"data/param", "data/sts", "data/receive/ok", "data/receive/ng"}
            Directory.CreateDirectory(Path.Combine(jx, d))
        Next
        Directory.CreateDirectory(Path.Combine(root, "wk", "data"))
        Dim tool As String = Path.Combine(jx, "JX_Module.exe")
        ' Both received files go to receive/ng. status.sts reports returnCode 300, with count and
        ' errorCount both 2. printf expands the \n in the status text into separate lines.
        File.WriteAllText(tool, "#!/bin/sh" & vbLf & "d=$(dirname ""$0"")" & vbLf &
            "printf 'a' > ""$d/data/receive/ng/ORD0001""" & vbLf & "printf 'bc' > ""$d/data/receive/ng/INV0002""" & vbLf &
            "printf 'returnCode=300\ncount=2\nerrorCount=2\n' > ""$d/data/sts/status.sts""" & vbLf & "exit 0" & vbLf)
        Process.Start("chmod", "+x """ & tool & """").WaitForExit()
        ' The user-to-install mapping points user 001 at the jx folder, which is where
        ' JX_Module.exe is run.
        File.WriteAllText(Path.Combine(xmlDir, "COMM_INFO_JXCLIENT.xml"),
            "<JXClient_Setting><JXClientInfo><UserCode>001</UserCode><JXClientInstallPath>" & jx & "</JXClientInstallPath>" &
            "<JXClientSerVerNo>401</JXClientSerVerNo><JXClientPartyNo>401</JXClientPartyNo></JXClientInfo></JXClient_Setting>")

        Dim db As New TelteVik.clsdbctl(Path.Combine(root, "mdb", "IT2history.mdb"))
        db.DBOpen()
        Try
            Dim proc As New DranoVel.clsCommunicationProcMain(xmlDir, "9999", "サンプル", "001", "テスト商事", db)
            Assert.True(proc.initComm("RCV", "").R_PROC_ERR_FLG)
            Dim info As DranoVel.clsCommunicationInfo = proc.RecvCommunication(False)
            Assert.False(info.R_PROC_ERR_FLG)
            Assert.Equal(2D, info.R_FILE_COUNT)
            Dim kinds As New List(Of String)
            For i As Integer = 0 To 1
                kinds.Add(info.RESULT(i).FILE_DATA_KIND & ":" & info.RESULT(i).END_CODE & ":" & info.RESULT(i).ERR_FLG)
            Next
            kinds.Sort()
            ' Both files are kept with END_CODE 23300 and ERR_FLG False, so a failed file is not
            ' dropped from RESULT.
            Assert.Equal(New String() {"INV:23300:False", "ORD:23300:False"}, kinds.ToArray)
            Dim rows As DataRow() = HistoryRows(db)
            Assert.Equal(2, rows.Length)
            ' One history row per failed file, both at level 9.
            Assert.All(rows, Sub(r) Assert.Equal(9L, CLng(r("CH_LEVEL"))))
        Finally
            db.DBClose()
        End Try
    End Sub

    ' ACMSlite Neo の受信: 通信ツールは bin2 の隣の ACMSliteNeo（CylaNor の設定画面・README と同じ名前）から動かす。
    ' NeoJxClient.exe は受信ファイルを置いて 0 で終わるテスト用スクリプト
    <Fact>
    Public Sub NeoReceiveRunsTheToolsInACMSliteNeo()
        Dim root As String = NewRoot()
        Dim xmlDir As String = Path.Combine(root, "conf", "9999")
        Dim cx As New DranoVel.clsCommXml(xmlDir, "001")
        cx.initCiDs()
        cx.initUcDs()
        Assert.True(cx.setUserProtocol("JX_NEO"))
        Dim bin As String = Path.GetDirectoryName(GetType(DranoVel.clsCommunicationProcMain).Assembly.Location)
        ' Both folders sit beside the build output (bin/..), so they are removed in Finally to
        ' keep later tests clean.
        Dim neo As String = Path.GetFullPath(Path.Combine(bin, "..", "ACMSliteNeo"))
        Dim work As String = Path.GetFullPath(Path.Combine(bin, "..", "wk", "data", "NeoWork"))
        Directory.CreateDirectory(Path.Combine(neo, "Settings", "Afp"))
        Directory.CreateDirectory(work)
        Dim tool As String = Path.Combine(neo, "NeoJxClient.exe")
        File.WriteAllText(tool, "#!/bin/sh" & vbLf & "printf 'order' > """ & Path.Combine(work, "ORD.1.dat") & """" & vbLf & "exit 0" & vbLf)
        Process.Start("chmod", "+x """ & tool & """").WaitForExit()
        Dim setting As New CylaNor.clsNeoSetInfo
        setting.InstallFolder = neo
        setting.SystemName = "ITRN"
        ' The user name joins the chain code and the user code that are passed to the proc below
        ' (9999 and 001).
        setting.User = "9999_001"
        setting.HostURL = "http://127.0.0.1:8080/jx/"
        Dim rd As New CylaNor.clsNeoSetInfo.RECEIVE_DEFINE
        rd.RecvDataID = "ORD" : rd.FormatType = "" : rd.DocumentType = "Order" : rd.BMSversion = ""
        rd.DataFileName = Path.Combine(work, "ORD")
        setting.setReceiveDefine(rd)
        Assert.Equal(0, New CylaNor.clsNeoSetInterface(setting).setNeoCommSettingInfo())

        Dim db As New TelteVik.clsdbctl(Path.Combine(root, "mdb", "IT2history.mdb"))
        db.DBOpen()
        Try
            Dim proc As New DranoVel.clsCommunicationProcMain(xmlDir, "9999", "サンプル", "001", "テスト商事", db)
            Assert.True(proc.initComm("RCV", "").R_PROC_ERR_FLG)
            Dim info As DranoVel.clsCommunicationInfo = proc.RecvCommunication(False)
            ' R_PROC_ERR_FLG True means success. The error message becomes the failure text if it
            ' is False.
            Assert.True(info.R_PROC_ERR_FLG, info.R_PROC_ERR_MSG)
            Assert.Equal(1D, info.R_FILE_COUNT)
            Assert.Equal("ORD", info.RESULT(0).FILE_DATA_KIND)
            ' ERR_FLG True means this file's result succeeded, so the file the tool left in
            ' NeoWork was received as ORD.
            Assert.True(info.RESULT(0).ERR_FLG)
        Finally
            db.DBClose()
            Directory.Delete(neo, True)
            Directory.Delete(Path.GetDirectoryName(work), True)
        End Try
    End Sub

    ' IT2 の ACMSlite Neo 受信を組み立てたままの Neo (app/ACMSliteNeo を bin2 の隣に): 利用者の設定の受信を NeoJxClient.exe が受け、
    ' その使用許諾の確認で止まる（鍵は無い）。「ACMSliteNeoが存在しません」(90699) ではなく、Neo の断りが通信の誤りとして返る
    <Fact>
    Public Sub NeoReceiveRunsTheShippedNeoUpToItsLicenceGate()
        Dim root As String = NewRoot()
        Dim xmlDir As String = Path.Combine(root, "conf", "9999")
        Dim cx As New DranoVel.clsCommXml(xmlDir, "001")
        cx.initCiDs()
        cx.initUcDs()
        Assert.True(cx.setUserProtocol("JX_NEO"))
        Dim bin As String = Path.GetDirectoryName(GetType(DranoVel.clsCommunicationProcMain).Assembly.Location)
        Dim neo As String = Path.GetFullPath(Path.Combine(bin, "..", "ACMSliteNeo"))
        Dim src As String = Path.Combine(RepoApp(), "ACMSliteNeo")
        ' Directories are created first so that every File.Copy below has its target folder. Each
        ' path is rebuilt by swapping the src prefix for neo.
        For Each d In Directory.GetDirectories(src, "*", SearchOption.AllDirectories)
            Directory.CreateDirectory(neo & d.Substring(src.Length))
        Next
        For Each f In Directory.GetFiles(src, "*", SearchOption.AllDirectories)
            File.Copy(f, neo & f.Substring(src.Length))
        Next
        Dim work As String = Path.GetFullPath(Path.Combine(bin, "..", "wk", "data", "NeoWork"))
        Directory.CreateDirectory(work)
        Dim setting As New CylaNor.clsNeoSetInfo
        setting.InstallFolder = neo
        setting.SystemName = "ITRN"
        setting.User = "9999_001"
        setting.HostURL = "http://127.0.0.1:8080/jx/"
        Dim rd As New CylaNor.clsNeoSetInfo.RECEIVE_DEFINE
        rd.RecvDataID = "ORD" : rd.FormatType = "" : rd.DocumentType = "Order" : rd.BMSversion = ""
        rd.DataFileName = Path.Combine(work, "ORD")
        setting.setReceiveDefine(rd)
        Assert.Equal(0, New CylaNor.clsNeoSetInterface(setting).setNeoCommSettingInfo())

        Dim db As New TelteVik.clsdbctl(Path.Combine(root, "mdb", "IT2history.mdb"))
        db.DBOpen()
        Try
            Dim proc As New DranoVel.clsCommunicationProcMain(xmlDir, "9999", "サンプル", "001", "テスト商事", db)
            Assert.True(proc.initComm("RCV", "").R_PROC_ERR_FLG)
            Dim info As DranoVel.clsCommunicationInfo = proc.RecvCommunication(False)
            Assert.False(info.R_PROC_ERR_FLG)
            ' The run reaches the copied NeoJxClient.exe and returns 94197, with its licence
            ' refusal in the message.
            Assert.Equal("94197", info.R_PROC_END_CODE)
            Assert.Contains("JX手順クライアントのライセンスがありません。", info.R_PROC_ERR_MSG)
        Finally
            db.DBClose()
            Directory.Delete(neo, True)
            Directory.Delete(Path.GetDirectoryName(work), True)
        End Try
    End Sub

    ' メニュー 13 の手順選択画面で ACMSlite Neo の詳細設定: 出荷する conf\9999\CommunicationNeo.Xml の接続先を初期値に
    ' Neo の通信設定画面（CylaNor.frmNeoCommSettingForITRN）が開く
    <Fact>
    Public Sub NeoDetailSettingsOpenOnTheShippedChainFile()
        Dim root As String = NewRoot()
        Dim xmlDir As String = Path.Combine(root, "conf", "9999")
        ' The chain's CommunicationNeo.Xml supplies the default connection URL that the detail
        ' form shows in txtURL.
        File.Copy(Path.Combine(RepoApp(), "conf", "9999", "CommunicationNeo.Xml"), Path.Combine(xmlDir, "CommunicationNeo.Xml"))
        Dim cx As New DranoVel.clsCommXml(xmlDir, "001")
        cx.initCiDs()
        cx.initUcDs()
        cx.setUserProtocol("JX_NEO")
        Dim info As New IT2ShareInfo.clsShareInfo
        info.DIR_CHAIN_XML = xmlDir
        info.CHAIN_CODE = "9999"
        info.USER_CODE = "001"
        Dim opened As String = Nothing
        Using ans As New DialogAnswerer, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(13)
            ans.OnForm = Function(f)
                             ' The callback records the type name and txtURL text of the form
                             ' opened by Button1, then closes it.
                             opened = f.GetType.Name & "|" & f.Controls.Find("txtURL", True)(0).Text
                             f.Close()
                             Return True
                         End Function
            frm.Show()
            CType(frm.Controls.Find("Button1", True)(0), Button).PerformClick()
            ' No message box may appear on the way to the detail form.
            Assert.Empty(ans.Texts)
        End Using
        Assert.Equal("frmNeoCommSettingForITRN|http://127.0.0.1:8080/jx/", opened)
    End Sub

    ' メニュー 13（clsDLLcontrol の MenuTable）で開く手順選択画面: 利用者の保存した手順が選ばれ、JX_ARGO は出ない
    <Fact>
    Public Sub MenuOpensTheProtocolScreenWithTheUsersChoice()
        Dim root As String = NewRoot()
        Dim xmlDir As String = Path.Combine(root, "conf", "9999")
        Dim cx As New DranoVel.clsCommXml(xmlDir, "001")
        cx.initCiDs()
        cx.initUcDs()
        cx.setUserProtocol("FILE")
        Dim info As New IT2ShareInfo.clsShareInfo
        info.DIR_CHAIN_XML = xmlDir
        info.CHAIN_CODE = "9999"
        info.USER_CODE = "001"
        Dim frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(13)
        ' getMenuForm(13) must return frmCommunicationBasicSet. The form is not inside a Using
        ' block, so Finally disposes it.
        Assert.IsType(Of DranoVel.frmCommunicationBasicSet)(frm)
        Try
            frm.Show()
            Dim cbo = CType(frm.Controls.Find("cboProtcol", True)(0), ComboBox)
            ' COMMUNICATION.xml lists JX_ARGO, but only the other two names appear. The saved FILE
            ' protocol is preselected by its display name.
            Assert.Equal(New Object() {"ACMSlite Neo", "ファイル"}, cbo.Items.Cast(Of Object).ToArray)
            Assert.Equal("ファイル", cbo.Text)
        Finally
            frm.Dispose()
        End Try
    End Sub

    ' 送信が例外になる (送るファイルが無い): Nothing ではなく誤りの印と文言を返す
    <Fact>
    Public Sub SendOfAMissingFileReportsTheError()
        Dim root As String = NewRoot()
        Dim xmlDir As String = Path.Combine(root, "conf", "9999")
        Dim cx As New DranoVel.clsCommXml(xmlDir, "001")
        cx.initCiDs()
        cx.initUcDs()
        Assert.True(cx.setUserProtocol("FILE"))
        Dim db As New TelteVik.clsdbctl(Path.Combine(root, "mdb", "IT2history.mdb"))
        db.DBOpen()
        Try
            Dim proc As New DranoVel.clsCommunicationProcMain(xmlDir, "9999", "サンプル", "001", "テスト商事", db)
            Assert.True(proc.initComm("SND", "ORD").R_PROC_ERR_FLG)
            Dim info As DranoVel.clsCommunicationInfo = proc.SendCommunication(Path.Combine(root, "ORD_none.txt"), False)
            ' When the file does not exist, the call still returns an info object with
            ' R_PROC_ERR_FLG False and a non-empty message.
            Assert.False(info.R_PROC_ERR_FLG)
            Assert.NotEqual("", info.R_PROC_ERR_MSG)
        Finally
            db.DBClose()
        End Try
    End Sub

End Class
