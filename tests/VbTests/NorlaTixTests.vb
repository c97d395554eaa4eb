Imports System.IO
Imports Xunit

Public Class NorlaTixTests

    ' 一時フォルダにチェーン C01 の設定と受注データベース、履歴 DB を作る
    Private Shared Function MakeSystem(ByVal dataDel As String) As IT2ShareInfo.clsShareInfo
        Dim root As String = Path.Combine(Path.GetTempPath(), "norlatix_" & Guid.NewGuid.ToString("N"))
        Dim conf As String = Path.Combine(root, "conf", "C01")
        Dim mdb As String = Path.Combine(root, "mdb")
        Directory.CreateDirectory(conf)
        Directory.CreateDirectory(mdb)
        Directory.CreateDirectory(Path.Combine(root, "wk"))
        Dim repo As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(repo, "app", "mdb", "IT2history.sql"))
            repo = Path.GetDirectoryName(repo.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        File.Copy(Path.Combine(repo, "app", "mdb", "IT2history.sql"), Path.Combine(mdb, "IT2history.sql"))
        File.WriteAllText(Path.Combine(mdb, "ORDERS.sql"), "CREATE TABLE ORDERS (OD_NO TEXT(10) PRIMARY KEY, OD_CHAIN_CD TEXT(10), OD_USER_CD TEXT(10), OD_DATE INTEGER);")
        File.WriteAllText(Path.Combine(conf, "sysconf.xml"), _
            "<SYSCONF><DB_CONTROL><DB_KEY>ORD</DB_KEY><MDB_FILE>ORDERS.mdb</MDB_FILE></DB_CONTROL>" & _
            "<DB_DEFAULT_WHERE><TABLE_KEY>ORDERS</TABLE_KEY><CHAIN_COLUMN>OD_CHAIN_CD</CHAIN_COLUMN><USER_COLUMN>OD_USER_CD</USER_COLUMN></DB_DEFAULT_WHERE>" & _
            "<DB_ENGINE><ENGINE_NAME>ORDERS</ENGINE_NAME><SQL_FILE_NAME>orders_sql.xml</SQL_FILE_NAME><DB_KEY>ORD</DB_KEY></DB_ENGINE>" & dataDel & "</SYSCONF>")
        File.WriteAllText(Path.Combine(conf, "orders_sql.xml"), "<SQL_DEFINE><SQL><SQL_ID>ORDER_LIST</SQL_ID><TABLE_NAME>ORDERS</TABLE_NAME><SELECT>OD_NO</SELECT><ORDER_BY>OD_NO</ORDER_BY></SQL></SQL_DEFINE>")

        Dim info As New IT2ShareInfo.clsShareInfo()
        info.CHAIN_CODE = "C01"
        info.USER_CODE = "U01"
        info.DIR_ROOT = root
        info.DIR_CHAIN_XML = conf
        info.DIR_MDB = mdb
        info.DIR_WK = Path.Combine(root, "wk")
        info.setHistoryDBOpen()
        info.DBECTL = New ZenmeRa.clsDBEngineCtl(Path.Combine(conf, "sysconf.xml"))
        info.DBECTL.setMDBPath(mdb)
        info.DBECTL.setSQLPath(conf)
        Assert.True(info.DBECTL.setEngine())
        Return info
    End Function

    Private Shared Function OrderNumbers(ByVal info As IT2ShareInfo.clsShareInfo) As String
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("ORDERS")
        If Not eng.engineStatus() Then Assert.True(eng.engineStart())
        Dim ds As New DataSet
        Assert.True(eng.getDataDataSet(ds, "ORDER_LIST"))
        Return String.Join(",", ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("OD_NO"))))
    End Function

    ' データ整理: 保存期間より古いこのチェーンの行を消し、新しい行と他チェーンの行は残して最適化する
    <Fact>
    Public Sub DataArrangeDeletesRowsOlderThanTheTermAndCompacts()
        Dim info = MakeSystem("<DATADEL><ENGINE_NAME>ORDERS</ENGINE_NAME><TABLE_KEY>ORDERS</TABLE_KEY><DATA_TYPE>0</DATA_TYPE><DEL_KEY1>OD_DATE</DEL_KEY1><DEL_KEY2 /></DATADEL>")
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("ORDERS")
        Assert.True(eng.engineStart())
        Dim recent As String = Format(Date.Now.AddMonths(-1), "yyyyMMdd")
        For Each r As String In New String() {"'A1','C01','U01',20000101", "'A2','C01','U01'," & recent, "'B1','C02','U01',20000101"}
            Assert.Equal(0, eng.executeSQL("INSERT INTO ORDERS (OD_NO, OD_CHAIN_CD, OD_USER_CD, OD_DATE) VALUES (" & r & ")"))
        Next
        eng.engineStop()

        Using frm As New NorlaTix.frmDBMaintenance(info)
            Assert.True(frm.DataArrange("3", False, False, False))
        End Using

        Assert.False(File.Exists(Path.Combine(info.DIR_MDB, "ORDERS.tmp")))
        Assert.Equal("A2,B1", OrderNumbers(info))
    End Sub

    ' PSTN 通信ファイル設定: 登録した送信データ種がこの利用会社の送信一覧に出て、削除すると消える
    <Fact>
    Public Sub CommFileSettingsSaveAndListTheUsersSendTypes()
        Dim info = MakeSystem("")
        Dim xml As New NorlaTix.clsCommFileXML(info)
        Assert.True(xml.initSetXML())
        xml.DATA_NAME = "発注送信"
        xml.REC_SND_MODE = "1"
        Assert.True(xml.saveNewData())
        xml.DATA_NAME = "受領受信"
        xml.REC_SND_MODE = "0"
        Assert.True(xml.saveNewData())
        Assert.True(File.Exists(Path.Combine(info.DIR_CHAIN_XML, "CommProcInfo.xml")))

        info.USER_CODE = "U02"
        Dim other As New NorlaTix.clsCommFileXML(info)
        other.initSetXML()
        Assert.Equal(0, other.getDataTypeList(1).Count)

        info.USER_CODE = "U01"
        Dim again As New NorlaTix.clsCommFileXML(info)
        again.initSetXML()
        Dim sendTypes As WeldeVio.IT2EXHashTable = again.getDataTypeList(1)
        Assert.Equal(1, sendTypes.Count)
        Dim id As String = sendTypes.Keys.Cast(Of String).Single()
        Assert.Equal("発注送信", sendTypes(id))
        Assert.True(again.saveDeleteData(id))
        Dim deleted As New NorlaTix.clsCommFileXML(info)
        deleted.initSetXML()
        Assert.Equal(0, deleted.getDataTypeList(1).Count)
        Assert.Equal(1, deleted.getDataTypeList(0).Count)
    End Sub

    ' 利用会社の設定 (ウィザード手順 7、FrmV7SetupUser 2 頁): テスト区分を保存すると GN_TEST_FLG.xml に利用会社ごとに残る
    <Fact>
    Public Sub SetupUserSavesTheTestFlagsOfTheUser()
        Dim info = MakeSystem("")
        info.USER_NAME = "テスト商事"
        File.WriteAllText(Path.Combine(info.DIR_CHAIN_XML, "DISP_FrmV7SetupUser.xml"), "<?xml version=""1.0"" encoding=""utf-8""?><DISP><TITLE><TITLE_NAME>利用会社設定</TITLE_NAME></TITLE></DISP>")
        Using guard As New MsgBoxGuard
            Using frm As New NorlaTix.FrmV7SetupUser(info, 2, 1)
                frm.Show()
                Application.DoEvents()
                CType(frm.Controls.Find("rbTestKbn_2", True)(0), RadioButton).Checked = True
                CType(frm.Controls.Find("rbTestKbn_3", True)(0), RadioButton).Checked = True
                CType(frm.Controls.Find("btnSave_TestKbn", True)(0), Button).PerformClick()
            End Using
            Assert.Equal(1, guard.Shown.Count)
        End Using
        Dim xml As New WeldeVio.clsGeneralXml(Path.Combine(info.DIR_CHAIN_XML, "GN_TEST_FLG.xml"))
        Assert.True(xml.initReadXml())
        Assert.Equal("1", xml.getValue("U01", "TEST_FLG_SHIP"))
        Assert.Equal("0", xml.getValue("U01", "TEST_FLG_CLAIM"))
        Assert.Equal("1", info.TEST_FLG_SHIP)
    End Sub

    ' 共通設定 (ウィザード手順 9、FrmV7SetupCommon 2 頁): 自動バックアップの方式を Backuptool.xml に作って保存する (作業先 wk の backupAt)
    <Fact>
    Public Sub SetupCommonSavesTheAutoBackupMode()
        Dim info = MakeSystem("")
        info.DIR_XML = Path.Combine(info.DIR_ROOT, "conf") & Path.DirectorySeparatorChar
        File.WriteAllText(Path.Combine(info.DIR_CHAIN_XML, "DISP_FrmV7SetupCommon.xml"), "<?xml version=""1.0"" encoding=""utf-8""?><DISP><TITLE><TITLE_NAME>共通設定</TITLE_NAME></TITLE></DISP>")
        Using guard As New MsgBoxGuard
            Using frm As New NorlaTix.FrmV7SetupCommon(info, 2, 1)
                frm.Show()
                Application.DoEvents()
                CType(frm.Controls.Find("rdbAutoSetting3", True)(0), RadioButton).Checked = True
                CType(frm.Controls.Find("btnAutoBackupSave", True)(0), Button).PerformClick()
            End Using
            Assert.Equal(1, guard.Shown.Count)
        End Using
        Dim ds As New DataSet
        ds.ReadXml(Path.Combine(info.DIR_XML, "Backuptool.xml"))
        Assert.Equal("2", CStr(ds.Tables("Setting").Rows(0)("Used")))
        Assert.Equal(Path.Combine("wk", "backupAt"), CStr(ds.Tables("Setting").Rows(0)("WkDir")))
    End Sub

    ' チェーン共通設定 (ウィザード手順 4、FrmV7SetupChain 4 頁): 商品マスタ自動登録の新規 / 更新を GN_SetupChain.xml に保存する
    <Fact>
    Public Sub SetupChainSavesTheItemAutoRegistration()
        Dim info = MakeSystem("")
        File.WriteAllText(Path.Combine(info.DIR_CHAIN_XML, "DISP_FrmV7SetupChain.xml"), "<?xml version=""1.0"" encoding=""utf-8""?><DISP><TITLE><TITLE_NAME>チェーン設定</TITLE_NAME></TITLE></DISP>")
        Using guard As New MsgBoxGuard
            Using frm As New NorlaTix.FrmV7SetupChain(info, 4, 1)
                frm.Show()
                Application.DoEvents()
                CType(frm.Controls.Find("chkNew", True)(0), CheckBox).Checked = True
                CType(frm.Controls.Find("chkUp", True)(0), CheckBox).Checked = False
                CType(frm.Controls.Find("Button3", True)(0), Button).PerformClick()
            End Using
            Assert.Equal(1, guard.Shown.Count)
        End Using
        Dim xml As New WeldeVio.clsGeneralXml(Path.Combine(info.DIR_CHAIN_XML, "GN_SetupChain.xml"))
        Assert.True(xml.initReadXml())
        Assert.Equal("TRUE", xml.getValue("ITEM_AUTO_REC", "NEW"))
        Assert.Equal("FALSE", xml.getValue("ITEM_AUTO_REC", "UP"))
    End Sub

    ' 画面が出すメッセージボックスを閉じて数える (テストが止まらないように)
    Private Class MsgBoxGuard
        Implements IDisposable
        Public ReadOnly Shown As New List(Of String)
        Private WithEvents tmr As New Timer With {.Interval = 50}
        Public Sub New()
            tmr.Start()
        End Sub
        Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                If f.GetType.Name.Contains("MessageBox") Then
                    Shown.Add(f.Text)
                    f.Close()
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            tmr.Stop()
        End Sub
    End Class

End Class
