Imports System.IO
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

        Dim frm As New TorlaVel.frmPrivanoSetting("001", xmlDir, xmlDir, xmlDir, False)
        Try
            frm.Show()
            Dim grid = frm.Controls.OfType(Of DataGridView)().First
            Assert.Equal(2, grid.Rows.Count)
            frm.Controls.OfType(Of TextBox)().First.Text = "0042"
            grid.Rows(0).Cells("USE").Value = True
            grid.Rows(0).Cells("BMS_VER").Value = "1.3"
            Assert.True(frm.saveSetting())
        Finally
            frm.Dispose()
        End Try

        Dim back As New TorlaVel.clsCommInfoXmlForPrivanoLite(xmlDir, "001")
        Assert.True(back.initXml())
        Assert.Equal("0042", back.getUserNo())
        Dim ver As Hashtable = back.getBmsVer()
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

End Class
