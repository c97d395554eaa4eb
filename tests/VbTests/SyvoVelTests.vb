' Exercises the client-control and settings-XML classes against throwaway folders. NewInstall
' builds the data and remote folder tree and copies JX_Module.exe into it. A receive picks up
' files placed in remote/receive and returns result records. A send takes a file staged with
' SendDataCopySet and delivers it to remote/send. The last test checks that credentials containing
' & and < are escaped when written to the settings and environment XML files and come back
' unchanged.
Imports System.IO
Imports Xunit

' JX-Client の制御（SyvoVel.clsJXClientCtl）: parameter.dat を書き、JX_Module.exe（stubs/JXClient）を動かし、
' data\sts\status.sts と受信・送信フォルダから結果を読む
Public Class SyvoVelTests

    ''' <summary>
    ''' A Guid-named parent keeps runs apart. remote/send is not created here, yet the send test
    ''' reads it after runSend.
    ''' </summary>
    Private Shared Function NewInstall() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString, "JXClient")
        For Each d In New String() {"data/param", "data/sts", "data/receive/ok", "data/receive/ng", "data/send/request", "data/send/ok", "data/send/ng", "remote/receive"}
            Directory.CreateDirectory(Path.Combine(dir, d))
        Next
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "JX_Module.exe"), Path.Combine(dir, "JX_Module.exe"))
        Return dir
    End Function

    <Fact>
    Public Sub ReceiveAndSendThroughTheClient()
        Dim dir As String = NewInstall()
        File.WriteAllText(Path.Combine(dir, "remote", "receive", "ORD0001"), "order")
        Dim ctl As New SyvoVel.clsJXClientCtl(dir)
        Assert.True(ctl.checkInstallDir(dir))

        ' ResultFileDel is called with 0 before a receive and with 1 before a send.
        ctl.ResultFileDel(0)
        Dim recv = ctl.runReceive("401", "401")
        ' The receive run writes parameter.dat with mode=10 before starting the module.
        Assert.Contains("mode=10", File.ReadAllText(Path.Combine(dir, "data", "param", "parameter.dat")))
        Assert.Equal("000", ctl.AllResultCode)
        Assert.Equal(1, ctl.RecvFileCount)
        Assert.Single(recv)
        ' One file, ORD0001, was in remote/receive, and its record carries data ID ORD, the first
        ' three characters of that name.
        Assert.Equal("ORD", recv(0).DataID)
        Assert.True(recv(0).ResultFlg)
        ' 5 is the byte length of "order".
        Assert.Equal(5L, CLng(recv(0).FileSize))

        ' 送信: 文書 01 は ASH として渡る
        Dim sendFile As String = Path.Combine(dir, "..", "ship.txt")
        File.WriteAllText(sendFile, "ship")
        ctl.ResultFileDel(1)
        ctl.SendDataCopySet(sendFile, "01")
        Dim sent = ctl.runSend("401", "401", "01")
        ' Document type "01" is sent under data ID ASH.
        Assert.Equal("ASH", sent(0).DataID)
        Assert.True(sent(0).ResultFlg)
        Dim remote = Directory.GetFiles(Path.Combine(dir, "remote", "send"))
        ' Exactly one file arrives in remote/send, holding the original "ship" content.
        Assert.Single(remote)
        Assert.Equal("ship", File.ReadAllText(remote(0)))
    End Sub

    ' 正常に終わった受信・送信の結果コードは受信正常 22・送信正常 24 を頭に付ける
    <Fact>
    Public Sub SuccessfulRunsCarryTheOkResultCodes()
        Dim dir As String = NewInstall()
        File.WriteAllText(Path.Combine(dir, "remote", "receive", "ORD0001"), "order")
        Dim ctl As New SyvoVel.clsJXClientCtl(dir)
        ' The record codes are the three-digit result 000 prefixed with 22 for a receive and 24
        ' for a send, so "22000" and "24000" here.
        Assert.Equal("22000", ctl.runReceive("401", "401")(0).ResultCode)
        Dim sendFile As String = Path.Combine(dir, "..", "ship.txt")
        File.WriteAllText(sendFile, "ship")
        ctl.SendDataCopySet(sendFile, "01")
        Assert.Equal("24000", ctl.runSend("401", "401", "01")(0).ResultCode)
    End Sub

    ' 基本認証・プロキシ認証の ID・パスワードに & や < を含めても保存でき、ファイルには正しい XML として書かれ、そのまま読み戻せる
    <Fact>
    Public Sub CredentialsWithAmpersandAndLessThanAreSavedAndReadBack()
        Dim xmlDir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        Directory.CreateDirectory(xmlDir)
        Dim userFile As String = Path.Combine(xmlDir, "COMM_INFO_JXCLIENT.xml")
        ' Skeleton settings file with empty elements for setInfo and settingSave to fill.
        File.WriteAllText(userFile,
            "<JXClient_Setting><JXClientInfo><UserCode>001</UserCode><JXClientInstallPath /><JXClientSerVerNo>401</JXClientSerVerNo><JXClientPartyNo>401</JXClientPartyNo>" &
            "<ServerInfo><BasicSetting><ServerCertFlg /><EndPointUri /><ServerMessageUri /><MyMessageUri /><MyCompanyCode /><BasicCertFlg />" &
            "<BasicCertUserId /><BasicCertPassword /><ClientCertFlg /><ClientCertNo /></BasicSetting></ServerInfo>" &
            "<PartyInfo><BasicSetting><ServerNo /><PartyCompanyCode /></BasicSetting></PartyInfo></JXClientInfo></JXClient_Setting>")
        Dim setXml As New SyvoVel.clsJXClientSettingXml(xmlDir, "001", xmlDir)
        Assert.True(setXml.initXml())
        Using ans As New DialogAnswerer
            ' The user ID and password carry & and <. The DialogAnswerer must record no message,
            ' so these values are accepted without any warning dialog.
            setXml.setInfo(xmlDir, "https://jx.local/ep", "urn:srv", "S01", "urn:me", "M01", True, "u&1", "p&w<d", False, 0)
            Assert.Empty(ans.Texts)
        End Using
        setXml.settingSave()
        ' & is written as &amp; and < as &lt;, so the file stays well-formed XML.
        Assert.Contains("<BasicCertPassword>p&amp;w&lt;d</BasicCertPassword>", File.ReadAllText(userFile))

        ' A fresh instance reads the file again and must return the unescaped originals.
        Dim again As New SyvoVel.clsJXClientSettingXml(xmlDir, "001", xmlDir)
        Assert.True(again.initXml())
        Assert.Equal("u&1", again.getBasicUser())
        Assert.Equal("p&w<d", again.getBasicPass())

        Dim envFile As String = Path.Combine(xmlDir, "Environment.xml")
        File.WriteAllText(envFile, "<EnvironmentInfo><CommunicationSetting><ProxyServerInfo><ProxyServerFlg /><ProxyServerAddress /><ProxyServerPort />" &
            "<ProxyServerCertFlg /><ProxyServerUserId /><ProxyServerPassword /></ProxyServerInfo></CommunicationSetting></EnvironmentInfo>")
        ' The proxy settings go to a separate Environment.xml, whose path is passed to each proxy
        ' call; they follow the same escaping and read-back rule.
        Assert.True(again.setProxy(envFile, True, "proxy.local", "8080", True, "u&1", "p&w<d"))
        Assert.Contains("<ProxyServerPassword>p&amp;w&lt;d</ProxyServerPassword>", File.ReadAllText(envFile))
        Assert.Equal("u&1", again.getProxyUser(envFile))
        Assert.Equal("p&w<d", again.getProxyPass(envFile))
    End Sub

End Class
