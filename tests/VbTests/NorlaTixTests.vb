' Exercises the environment and setup screens on the shipped sample chain. Session opens chain
' 9999 and user company 001 the way the menu does, then moves the root and work folders next to
' the mdb folder. Exec and Values run SQL through a named database engine, starting the engine
' first when it is not running. Each test opens a menu form or a setup page and drives its
' controls while a DialogAnswerer answers and records each message box. It then checks the XML
' files or table rows that the screen wrote.
Imports System.IO
Imports Xunit

Public Class NorlaTixTests

    ' 出荷するサンプルチェーン 9999（app/conf/9999 と app/mdb のスキーマ）をメニューと同じ手順で開き、利用会社 001 を選ぶ
    Friend Shared Function Session() As IT2ShareInfo.clsShareInfo
        Dim st = IT2StartTests.NewStart()
        st.getChainList()
        st.info.setHistoryDBOpen()
        ' setChainCode and setUserName report success as 0; any other value means the sample chain
        ' or company was not found, and every later step would run against no chain.
        Assert.Equal(0, st.setChainCode("9999"))
        Assert.Equal(0, st.setUserName("001"))
        ' DIR_MDB ends with a separator, so it is trimmed first; otherwise GetDirectoryName would
        ' return the mdb folder itself. For example, "...\x\mdb\" becomes "...\x\mdb" and then
        ' "...\x".
        Dim root As String = Path.GetDirectoryName(st.info.DIR_MDB.TrimEnd(Path.DirectorySeparatorChar))
        st.info.DIR_ROOT = root
        ' The work folder keeps a trailing separator like the other folder values, and it is
        ' created because the screens write into it.
        st.info.DIR_WK = Path.Combine(root, "wk") & Path.DirectorySeparatorChar
        Directory.CreateDirectory(st.info.DIR_WK)
        Return st.info
    End Function

    Friend Shared Sub Exec(ByVal info As IT2ShareInfo.clsShareInfo, ByVal engineName As String, ByVal ParamArray sqls() As String)
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine(engineName)
        ' The engine is started only when engineStatus reports it stopped, so repeated calls reuse
        ' an engine that is already open.
        If Not eng.engineStatus() Then Assert.True(eng.engineStart())
        For Each s As String In sqls
            ' executeSQL signals success with 0, so each statement is asserted on its own and the
            ' first failing statement stops the test.
            Assert.Equal(0, eng.executeSQL(s))
        Next
    End Sub

    ' 一列目の値を , でつなぐ
    Friend Shared Function Values(ByVal info As IT2ShareInfo.clsShareInfo, ByVal engineName As String, ByVal sql As String) As String
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine(engineName)
        If Not eng.engineStatus() Then Assert.True(eng.engineStart())
        Dim ds As New DataSet
        Assert.True(eng.getDataDataSet(ds, "T", sql))
        ' Rows are joined in the order the query returns them, so callers comparing several rows
        ' put ORDER BY in the SQL.
        Return String.Join(",", ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
    End Function

    ' メニュー 11（環境定義）: 出荷機能の変更は、この利用会社の出荷確定済・未送信の受注があると断られ（DISP_FrmEnvDefinitMaintenance.xml の SQL）、
    ' 送信が済めば保存される。他の利用会社の未送信は妨げない
    <Fact>
    Public Sub Menu11ShipmentTypeWaitsUntilTheUsersConfirmedShipmentsAreSent()
        Dim info = Session()
        ' Both orders are confirmed for shipment and have no send date; one belongs to company 001
        ' and the other to company 002.
        Exec(info, "SHIP", "INSERT INTO CK_ORDER_LIST (CKOL_INDEX, CKOL_CHAIN_CD, CKOL_USER_CD, CKOL_ORDER_NO, CKOL_SHIPFIX_DATE) VALUES (1, '9999', '001', 'A1', #2025/01/10#)",
                           "INSERT INTO CK_ORDER_LIST (CKOL_INDEX, CKOL_CHAIN_CD, CKOL_USER_CD, CKOL_ORDER_NO, CKOL_SHIPFIX_DATE) VALUES (2, '9999', '002', 'B1', #2025/01/10#)")
        ' The form is created through clsDLLcontrol by menu number, the same route the menu uses.
        Using ans As New DialogAnswerer, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(11)
            frm.Show()
            ' DoEvents processes the messages queued by Show, so the form's start-up events have
            ' run before its controls are touched.
            Application.DoEvents()
            Assert.Equal("環境定義メンテナンス", frm.Text)
            ' The shipment settings sit on the third tab, which is selected before its controls
            ' are used.
            ToolTest.Ctl(Of TabControl)(frm, "TabControl1").SelectedTab = ToolTest.Ctl(Of TabPage)(frm, "TabPage3")
            ToolTest.Ctl(Of RadioButton)(frm, "rdbShipmentType2").Checked = True
            ToolTest.Ctl(Of RadioButton)(frm, "rdbCondition2").Checked = True
            ' This first save must be refused, because order 1 of company 001 is still unsent.
            ToolTest.Ctl(Of Button)(frm, "btnSave_Shipment").PerformClick()
            ' Giving order 1 a send date leaves only company 002's unsent order, which must not
            ' block company 001's save.
            Exec(info, "SHIP", "UPDATE CK_ORDER_LIST SET CKOL_SHIPSEND_DATE = #2025/01/11# WHERE CKOL_INDEX = 1")
            ToolTest.Ctl(Of Button)(frm, "btnSave_Shipment").PerformClick()
            ' Exactly two messages are expected: the refusal from the first save and the
            ' completion from the second.
            Assert.Equal(2, ans.Texts.Count)
            Assert.StartsWith("出荷確定済かつ出荷未送信データが存在する場合", ans.Texts(0))
            Assert.Equal("保存が完了しました", ans.Texts(1))
        End Using
        Dim xml As New WeldeVio.clsGeneralXml(Path.Combine(info.DIR_CHAIN_XML, "GN_SHIPMENT_PACKING.xml"))
        Assert.True(xml.initReadXml())
        ' The two radio buttons picked above are stored under the company code as NON_PACKING and
        ' FINAL.
        Assert.Equal("NON_PACKING", xml.getValue("001", "SHIPMENT_TYPE"))
        Assert.Equal("FINAL", xml.getValue("001", "PACKING_CREATE_CONDITION"))
    End Sub

    ' メニュー 12（データベースメンテナンス）のデータ整理: 出荷する sysconf.xml の DATADEL の表から、保有期間（3 ヶ月）を過ぎた
    ' この利用会社の行だけを消す
    <Fact>
    Public Sub Menu12DataArrangementDeletesTheUsersRowsPastTheTerm()
        Dim info = Session()
        Dim recent As Date = Date.Now.AddMonths(-1)
        ' Each string supplies chain, claim code, trade number and date. A1 is old data of chain
        ' 9999 and company 001, so it is past the term. A2 is one month old, so it is inside the
        ' term. B1 belongs to company 002 and C1 to chain 5555, and both are old.
        For Each r As String In New String() {"'9999', '001', 'A1', 20200101", "'9999', '001', 'A2', " & Format(recent, "yyyyMMdd"), "'9999', '002', 'B1', 20200101", "'5555', '001', 'C1', 20200101"}
            Exec(info, "ACCEPTRETURN", "INSERT INTO ACCEPT_LIST (AL_CHAIN_CD, AL_CLAIM_CD, AL_TRADE_NUMBER, AL_TRANS_OWNERSHIP_DATE) VALUES (" & r & ")")
        Next
        ' The orders are split the same way: O1 was received long ago and O2 one month back.
        Exec(info, "SHIP", "INSERT INTO CK_ORDER_LIST (CKOL_INDEX, CKOL_CHAIN_CD, CKOL_USER_CD, CKOL_ORDER_NO, CKOL_RECV_DATE) VALUES (1, '9999', '001', 'O1', #2020/01/05#)",
                           "INSERT INTO CK_ORDER_LIST (CKOL_INDEX, CKOL_CHAIN_CD, CKOL_USER_CD, CKOL_ORDER_NO, CKOL_RECV_DATE) VALUES (2, '9999', '001', 'O2', #" & Format(recent, "yyyy/MM/dd") & "#)")
        Using ans As New DialogAnswerer, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(12)
            frm.Show()
            Application.DoEvents()
            Assert.Equal("データベースメンテナンス", frm.Text)
            ToolTest.Ctl(Of TabControl)(frm, "TabControl1").SelectedTab = ToolTest.Ctl(Of TabPage)(frm, "TabPage3")
            ToolTest.Ctl(Of Button)(frm, "btnDataDel").PerformClick()
            Assert.Equal("データ整理が完了しました。", ans.Texts.Last())
        End Using
        ' Only A1 is gone, since it is the sole row that is both past the term and of chain 9999
        ' and company 001.
        Assert.Equal("A2,B1,C1", Values(info, "ACCEPTRETURN", "SELECT AL_TRADE_NUMBER FROM ACCEPT_LIST ORDER BY AL_TRADE_NUMBER"))
        Assert.Equal("O2", Values(info, "SHIP", "SELECT CKOL_ORDER_NO FROM CK_ORDER_LIST"))
        ' The temporary database file used while arranging must not be left in the mdb folder.
        Assert.False(File.Exists(Path.Combine(info.DIR_MDB, "IT2data1.tmp")))
    End Sub

    ' メニュー 14（通信ファイル設定）: 新規に保存したデータ種が一覧（DISP_FrmV7CommFileSettings.xml の列）に出る。一覧で触れるのは選択のチェックだけ
    <Fact>
    Public Sub Menu14SavesADataTypeAndListsIt()
        Dim info = Session()
        Using ans As New DialogAnswerer, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(14)
            frm.Show()
            Application.DoEvents()
            Assert.Equal("通信ファイル設定", frm.Text)
            ToolTest.Ctl(Of Button)(frm, "btnNew").PerformClick()
            ToolTest.Ctl(Of Control)(frm, "txtContent1").Text = "発注送信"
            ' Index 2 of the mode list is expected to appear as "1:送信" in the list below.
            ToolTest.Ctl(Of ComboBox)(frm, "cboContent2").SelectedIndex = 2
            ToolTest.Ctl(Of Control)(frm, "txtContent3").Text = "BMS"
            ToolTest.Ctl(Of Control)(frm, "txtContent4").Text = "ORDERS"
            ToolTest.Ctl(Of Button)(frm, "btnSave").PerformClick()
            Assert.Equal("新規通信ファイル情報を保存しました。", ans.Texts.Last())
            Dim grid = ToolTest.Ctl(Of GarleDex.IT2EXECMultiRow.GcMultiRow)(frm, "GcMultiRow1")
            ' The grid's data set holds exactly one row after the first save; Single fails on none
            ' or on more than one.
            Dim row As DataRow = DirectCast(grid.DataSource, DataSet).Tables("Table1").Rows.Cast(Of DataRow).Single()
            ' The new entry receives key "00001", and the four entered values appear in the list
            ' columns.
            Assert.Equal({"00001", "発注送信", "1:送信", "BMS", "ORDERS"}, {row("ColKey"), row("Column2"), row("Column3"), row("Column4"), row("Column5")})
            ' Only the selection check cell is editable; the text cells are read-only.
            Assert.False(grid.Rows(0).Cells("Chk_Cell1").ReadOnly)
            Assert.True(grid.Rows(0).Cells("Txt_Cell2").ReadOnly)
        End Using
    End Sub

    ' PSTN 通信ファイル設定: 登録した送信データ種がこの利用会社の送信一覧に出て、削除すると消える
    <Fact>
    Public Sub CommFileSettingsSaveAndListTheUsersSendTypes()
        Dim info = Session()
        Dim xml As New NorlaTix.clsCommFileXML(info)
        Assert.True(xml.initSetXML())
        xml.DATA_NAME = "発注送信"
        xml.REC_SND_MODE = "1"
        ' Mode "1" saves a send type and mode "0" saves a receive type, both for company 001.
        Assert.True(xml.saveNewData())
        xml.DATA_NAME = "受領受信"
        xml.REC_SND_MODE = "0"
        Assert.True(xml.saveNewData())
        Assert.True(File.Exists(Path.Combine(info.DIR_CHAIN_XML, "CommProcInfo.xml")))

        ' Switching the shared info to company 002 and reading afresh shows that saved types are
        ' kept per company.
        info.USER_CODE = "002"
        Dim other As New NorlaTix.clsCommFileXML(info)
        other.initSetXML()
        ' getDataTypeList(1) lists send types, and company 002 has none.
        Assert.Equal(0, other.getDataTypeList(1).Count)

        info.USER_CODE = "001"
        Dim again As New NorlaTix.clsCommFileXML(info)
        again.initSetXML()
        ' Each check builds a new instance and calls initSetXML, so it reads what the previous
        ' instance wrote to CommProcInfo.xml rather than state held in memory.
        Dim sendTypes As WeldeVio.IT2EXHashTable = again.getDataTypeList(1)
        Assert.Equal(1, sendTypes.Count)
        ' The key is the id generated on save, so it is read back instead of assumed.
        Dim id As String = sendTypes.Keys.Cast(Of String).Single()
        Assert.Equal("発注送信", sendTypes(id))
        Assert.True(again.saveDeleteData(id))
        Dim deleted As New NorlaTix.clsCommFileXML(info)
        deleted.initSetXML()
        Assert.Equal(0, deleted.getDataTypeList(1).Count)
        ' After the delete only the receive type, which is list 0, remains.
        Assert.Equal(1, deleted.getDataTypeList(0).Count)
    End Sub

    ' 利用会社の設定 (ウィザード手順 7、FrmV7SetupUser 2 頁): テスト区分を保存すると GN_TEST_FLG.xml に利用会社ごとに残る
    <Fact>
    Public Sub SetupUserSavesTheTestFlagsOfTheUser()
        Dim info = Session()
        Using ans As New DialogAnswerer, frm As New NorlaTix.FrmV7SetupUser(info, 2, 1)
            frm.Show()
            Application.DoEvents()
            CType(frm.Controls.Find("rbTestKbn_2", True)(0), RadioButton).Checked = True
            CType(frm.Controls.Find("rbTestKbn_3", True)(0), RadioButton).Checked = True
            ' The save produces a single message.
            CType(frm.Controls.Find("btnSave_TestKbn", True)(0), Button).PerformClick()
            Assert.Equal(1, ans.Texts.Count)
        End Using
        Dim xml As New WeldeVio.clsGeneralXml(Path.Combine(info.DIR_CHAIN_XML, "GN_TEST_FLG.xml"))
        Assert.True(xml.initReadXml())
        Assert.Equal("1", xml.getValue("001", "TEST_FLG_SHIP"))
        Assert.Equal("0", xml.getValue("001", "TEST_FLG_CLAIM"))
        ' The save also updates the flag on the shared info in memory, not only in the file.
        Assert.Equal("1", info.TEST_FLG_SHIP)
    End Sub

    ' 共通設定 (ウィザード手順 9、FrmV7SetupCommon 2 頁): 自動バックアップの方式を Backuptool.xml に作って保存する (作業先 wk の backupAt)
    <Fact>
    Public Sub SetupCommonSavesTheAutoBackupMode()
        Dim info = Session()
        Using ans As New DialogAnswerer, frm As New NorlaTix.FrmV7SetupCommon(info, 2, 1)
            frm.Show()
            Application.DoEvents()
            ' The third automatic-setting option is stored as Used "2".
            CType(frm.Controls.Find("rdbAutoSetting3", True)(0), RadioButton).Checked = True
            CType(frm.Controls.Find("btnAutoBackupSave", True)(0), Button).PerformClick()
            Assert.Equal(1, ans.Texts.Count)
        End Using
        Dim ds As New DataSet
        ds.ReadXml(Path.Combine(info.DIR_XML, "Backuptool.xml"))
        Assert.Equal("2", CStr(ds.Tables("Setting").Rows(0)("Used")))
        ' The work directory is stored as the relative path wk\backupAt, not as a full path.
        Assert.Equal(Path.Combine("wk", "backupAt"), CStr(ds.Tables("Setting").Rows(0)("WkDir")))
    End Sub

    ' 共通設定の最適化 (FrmV7SetupCommon.CompactMDB): 前回の失敗で残った CKORDER.tmp があっても最適化でき、.tmp は残らない
    <Fact>
    Public Sub SetupCommonCompactsDespiteALeftoverTemporaryFile()
        Dim info = Session()
        Exec(info, "SHIP", "DELETE FROM CK_ORDER_LIST")
        Dim mdb As String = Path.Combine(info.DIR_MDB, "CKORDER.mdb")
        ' A copy of the database is placed at the .tmp name, as a failed earlier run would leave
        ' it; True overwrites any copy already there.
        File.Copy(mdb, Path.ChangeExtension(mdb, ".tmp"), True)
        Using ans As New DialogAnswerer, frm As New NorlaTix.FrmV7SetupCommon(info, 2, 1)
            ' CompactMDB is called directly without showing the form. Success with no message
            ' boxes means the leftover file did not stop the compaction.
            Assert.True(frm.CompactMDB(New String() {mdb}))
            Assert.Empty(ans.Texts)
        End Using
        Assert.False(File.Exists(Path.ChangeExtension(mdb, ".tmp")))
    End Sub

    ' チェーン共通設定 (ウィザード手順 4、FrmV7SetupChain 4 頁): 商品マスタ自動登録の新規 / 更新を GN_SetupChain.xml に保存する
    <Fact>
    Public Sub SetupChainSavesTheItemAutoRegistration()
        Dim info = Session()
        Using ans As New DialogAnswerer, frm As New NorlaTix.FrmV7SetupChain(info, 4, 1)
            frm.Show()
            Application.DoEvents()
            ' New registration is turned on and update is turned off; Button3 saves this page's
            ' settings.
            CType(frm.Controls.Find("chkNew", True)(0), CheckBox).Checked = True
            CType(frm.Controls.Find("chkUp", True)(0), CheckBox).Checked = False
            CType(frm.Controls.Find("Button3", True)(0), Button).PerformClick()
            Assert.Equal(1, ans.Texts.Count)
        End Using
        Dim xml As New WeldeVio.clsGeneralXml(Path.Combine(info.DIR_CHAIN_XML, "GN_SetupChain.xml"))
        Assert.True(xml.initReadXml())
        ' The check boxes are stored as the strings "TRUE" and "FALSE" under the ITEM_AUTO_REC
        ' section.
        Assert.Equal("TRUE", xml.getValue("ITEM_AUTO_REC", "NEW"))
        Assert.Equal("FALSE", xml.getValue("ITEM_AUTO_REC", "UP"))
    End Sub

    ' 入出力レイアウト設定 (ウィザード手順 6、FrmV7SetupChain 2 頁): 受注の CSV 出力を選ぶと CSV レイアウト設定 (DISP_mapV7SetCSV.xml) が
    ' OUT_ORD_DEF.xml の項目で開き、利用会社の定義 OUT_ORD_USR.xml ができる
    <Fact>
    Public Sub SetupChainOpensTheOrderCsvOutputLayout()
        Dim info = Session()
        Dim title As String = Nothing
        Dim items As String() = Nothing
        ' OnForm receives each form the answerer finds. This handler takes only the CSV output
        ' layout form: it records the title and the item names in the first tree, closes the form
        ' and returns True. It returns False for any other form.
        Using ans As New DialogAnswerer With {.OnForm = Function(f)
                                                             If Not TypeOf f Is PrivoLia.FrmV7MapSetCSVOut Then Return False
                                                             title = f.Text
                                                             items = ToolTest.Ctl(Of TreeView)(f, "TreeView1").Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray()
                                                             f.Close()
                                                             Return True
                                                         End Function},
              frm As New NorlaTix.FrmV7SetupChain(info, 2, 1)
            frm.Show()
            Application.DoEvents()
            Dim key = ToolTest.Ctl(Of ComboBox)(frm, "cboKey")
            ' The key is chosen by the entry's text rather than by a fixed index, so the order of
            ' the entries does not matter.
            key.SelectedIndex = key.Items.IndexOf("受注")
            ToolTest.Ctl(Of RadioButton)(frm, "rdoCSV").Checked = True
            ToolTest.Ctl(Of RadioButton)(frm, "rdoOut").Checked = True
            ' Button2 opens the layout screen for the chosen key, format and direction, and the
            ' handler above closes it again.
            ToolTest.Ctl(Of Button)(frm, "Button2").PerformClick()
        End Using
        Assert.Equal("CSVレイアウト設定【受注】【出力】", title)
        ' Only the first four items are compared, which are the leading columns of the order
        ' output definition.
        Assert.Equal({"伝票番号", "行番号", "納品日", "出荷先"}, items.Take(4).ToArray())
        ' Opening the screen creates the company's own definition file.
        Assert.True(File.Exists(Path.Combine(info.DIR_CHAIN_XML, "OUT_ORD_USR.xml")))
    End Sub

End Class
