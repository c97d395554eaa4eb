' Tests two areas of TorlaVel. The first test builds CommunicationPrivano.xml with two schema
' entries: ORD offers versions 1.2 and 1.3, and SHP offers only 1.3. It fills in the setting
' form's grid and user number, saves, reads the result back through clsCommInfoXmlForPrivanoLite,
' then opens FrmV7PrivanoSetting on the same folder to check what it shows. The second test lays
' out an install folder, a command folder and a work folder, sets a registry key and PATH, and
' runs receive and send through clsPrivanoControl. Its Finally block restores PATH and deletes the
' key.
Imports System.IO
Imports Microsoft.Win32
Imports Xunit

' ACMSlite（TorlaVel）の利用者毎の設定画面: COMM_INFO_PRIVANO.xml の保存と読み直し
Public Class TorlaVelTests

    <Fact>
    Public Sub SettingScreenSavesTheUserXml()
        Dim xmlDir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        Directory.CreateDirectory(xmlDir)
        File.WriteAllText(Path.Combine(xmlDir, "CommunicationPrivano.xml"),
            "<CommunicationPrivano>" &
            "<BMS_SCHEMA_INFO><DATA_ID>ORD</DATA_ID><DATA_NAME>発注</DATA_NAME><DocumentType>Order</DocumentType><DocumentFormat>XML</DocumentFormat><SND_RCV_MODE>R</SND_RCV_MODE><DATA_RELATION_CODE>1</DATA_RELATION_CODE>" &
            "<VERSION><VALUE>1.2</VALUE><MAP_FILE_PATH>map\o12.xml</MAP_FILE_PATH></VERSION><VERSION><VALUE>1.3</VALUE><MAP_FILE_PATH>map\o13.xml</MAP_FILE_PATH></VERSION></BMS_SCHEMA_INFO>" &
            "<BMS_SCHEMA_INFO><DATA_ID>SHP</DATA_ID><DATA_NAME>出荷</DATA_NAME><DocumentType>Ship</DocumentType><DocumentFormat>XML</DocumentFormat><SND_RCV_MODE>S</SND_RCV_MODE><DATA_RELATION_CODE>2</DATA_RELATION_CODE>" &
            "<VERSION><VALUE>1.3</VALUE><MAP_FILE_PATH>map\s13.xml</MAP_FILE_PATH></VERSION></BMS_SCHEMA_INFO>" &
            "</CommunicationPrivano>")

        ' The same temporary folder is passed for all three folder arguments.
        Dim frm As New TorlaVel.frmPrivanoSetting("001", xmlDir, xmlDir, xmlDir, False)
        Try
            frm.Show()
            ' The test takes the first DataGridView and the first TextBox on the form, so it
            ' depends on those controls being at top level and in that order.
            Dim grid = frm.Controls.OfType(Of DataGridView)().First
            ' One row per BMS_SCHEMA_INFO entry.
            Assert.Equal(2, grid.Rows.Count)
            frm.Controls.OfType(Of TextBox)().First.Text = "0042"
            grid.Rows(0).Cells("USE").Value = True
            grid.Rows(0).Cells("BMS_VER").Value = "1.3"
            ' Only row 0 (ORD) is ticked, with version 1.3 chosen from its two versions.
            Assert.True(frm.saveSetting())
        Finally
            frm.Dispose()
        End Try

        Dim back As New TorlaVel.clsCommInfoXmlForPrivanoLite(xmlDir, "001")
        Assert.True(back.initXml())
        Assert.Equal("0042", back.getUserNo())
        Dim ver As Hashtable = back.getBmsVer()
        ' Only ticked rows are stored, so the table holds one entry: ORD mapped to "1.3". SHP is
        ' absent.
        Assert.Equal(1, ver.Count)
        Assert.Equal("1.3", CStr(ver("ORD")))

        ' 開き直すと保存した内容が出る
        Dim frm2 As New TorlaVel.FrmV7PrivanoSetting("001", xmlDir, xmlDir, xmlDir, False)
        Try
            frm2.Show()
            Dim grid = frm2.Controls.OfType(Of DataGridView)().First
            Assert.Equal("0042", frm2.Controls.OfType(Of TextBox)().First.Text)
            Assert.True(CBool(grid.Rows(0).Cells("USE").Value))
            Assert.False(CBool(grid.Rows(1).Cells("USE").Value))
            Assert.Equal("1.3", CStr(grid.Rows(0).Cells("BMS_VER").Value))
        Finally
            frm2.Dispose()
        End Try
    End Sub

    ' ゲートウェイ（stubs/ACMSlite を load / java として置く）と転送後コマンド BrariTraComm.exe（bin2）の組
    <Fact>
    Public Sub ReceiveAndSendThroughTheGateway()
        Dim root As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        ' ins is the install folder, bin the folder for the post-transfer command, and wk the work
        ' folder passed to the control class.
        Dim ins As String = Path.Combine(root, "ACMSlite")
        Dim bin As String = Path.Combine(root, "bin2")
        Dim wk As String = Path.Combine(root, "wk")
        Directory.CreateDirectory(Path.Combine(ins, "java", "jdk1.5.0_11", "bin"))
        Directory.CreateDirectory(Path.Combine(ins, "remote", "receive"))
        Directory.CreateDirectory(bin)
        Directory.CreateDirectory(Path.Combine(wk, "data"))
        Dim standIn As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ACMSliteStandIn.exe")
        ' One executable is copied both as load and as java under the jdk path, so either launch
        ' runs it.
        File.Copy(standIn, Path.Combine(ins, "load"))
        File.Copy(standIn, Path.Combine(ins, "java", "jdk1.5.0_11", "bin", "java"))
        ' The assembly containing clsPrivanoComm is copied as BrariTraComm.exe. The properties
        ' file names it as next.command, so it runs after a transfer.
        File.Copy(GetType(BrariTraComm.clsPrivanoComm).Assembly.Location, Path.Combine(bin, "BrariTraComm.exe"))
        File.WriteAllText(Path.Combine(ins, "acmslite.properties"), "next.command=" & Path.Combine(bin, "BrariTraComm.exe") & vbLf)
        File.WriteAllText(Path.Combine(ins, "remote", "receive", "ORD0001"), "order")

        Const key As String = "SOFTWARE\DAL\PRIVANOLite"
        Dim path0 As String = Environment.GetEnvironmentVariable("PATH")
        ' InstallDir points at the install folder. The key is removed in Finally even when an
        ' assertion fails.
        Using k = Registry.LocalMachine.CreateSubKey(key)
            k.SetValue("InstallDir", ins)
        End Using
        ' The install folder is put first on PATH so the copied load is found there. The old value
        ' is restored in Finally.
        Environment.SetEnvironmentVariable("PATH", ins & Path.PathSeparator & path0)
        ' The copy is launched directly by name, so it needs the execute bit. Only load gets it
        ' here.
        Process.Start("chmod", "+x """ & Path.Combine(ins, "load") & """").WaitForExit()
        Try
            Dim ctl As New TorlaVel.clsPrivanoControl(bin, root, wk, False)
            Dim recv = ctl.runReceive("U001_DMY")
            Assert.Equal(1, ctl.RecvFileCount)
            Assert.True(ctl.PrivanoResultFlg)
            Assert.Equal("ORD", recv(0).DataID)
            ' A received file gets code 12100, and FilePath points at a readable copy holding
            ' "order".
            Assert.Equal("12100", recv(0).ResultCode)
            Assert.Equal("order", File.ReadAllText(recv(0).FilePath))

            ' 届いていないときは 0 件
            Assert.Null(ctl.runReceive("U001_DMY"))
            Assert.Equal(0, ctl.RecvFileCount)

            Dim sendFile As String = Path.Combine(root, "ship.txt")
            File.WriteAllText(sendFile, "ship")
            Dim sent = ctl.runSend("U001_SHP", sendFile)
            Assert.True(sent(0).ResultFlg)
            Assert.Equal("14100", sent(0).ResultCode)
            ' The delivered file is named with the send ID, an underscore and the original file
            ' name.
            Assert.Equal("ship", File.ReadAllText(Path.Combine(ins, "remote", "send", "U001_SHP_ship.txt")))

            ' 障害が残っていると通信せず 13010
            File.WriteAllText(Path.Combine(ins, "down"), "2024-01-01 10:00:00.000,down")
            recv = ctl.runReceive("U001_DMY")
            Assert.Equal("13010", recv(0).ResultCode)
            Assert.False(ctl.PrivanoResultFlg)
        Finally
            Environment.SetEnvironmentVariable("PATH", path0)
            Registry.LocalMachine.DeleteSubKeyTree(key, False)
        End Try
    End Sub

End Class
