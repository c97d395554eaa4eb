' Drives DataDeleteTool.FrmMain through one full deletion. The test writes a config that maps data
' type PAY to a header table and a line table. It then builds the chain, user-master, data and
' history databases under mdb. The chain, user, data type and registration time are selected in
' order, and each list depends on the one before it. Delete must remove both the header and the
' line rows, write history, leave no temporary file and create a backup folder.
Imports System.IO
Imports Xunit

Public Class DataDeleteToolTests

    Private Const Chain As String = "4900000000001"

    ''' <summary>
    ''' Emits one &lt;X_USE&gt; tag for each of the twelve fixed IDs, True when the ID is in used
    ''' and False otherwise. Flags("PAY") gives PAY_USE True and the other eleven False. An ID that
    ''' is not in the fixed list produces no tag.
    ''' </summary>
    Private Shared Function Flags(ByVal ParamArray used() As String) As String
        Dim s As String = ""
        For Each f As String In {"OPL", "ORD", "SHO", "REC", "RCC", "RTN", "SHR", "PAY", "PTB", "PAC", "SPS", "INV"}
            s &= "<" & f & "_USE>" & If(used.Contains(f), "True", "False") & "</" & f & "_USE>"
        Next
        Return s
    End Function

    ''' <summary>
    ''' データ削除: チェーン → 利用会社 → データ種 → 登録日時を選び、mdb を退避・最適化 (JRO) してから該当の見出し・明細を消し、履歴を書く
    ''' </summary>
    <Fact>
    Public Sub DeletingPaymentDataOfOneRegistrationTime()
        Dim inst As String = ToolTest.NewTempDir("datadel")
        Dim mdb As String = Path.Combine(inst, "mdb")
        ' In the PAY mapping, the header table holds the add-date column. The index columns
        ' PH_INDEX and PL_INDEX tie each line to its header, and the create-date column is left
        ' empty.
        ToolTest.WriteFile(Path.Combine(inst, "conf", "DataDeleteTool.xml"),
            "<DataDeleteTool><ChainInfo><CHAIN_CODE>" & Chain & "</CHAIN_CODE><MASTER_FILE>BMS13master.mdb</MASTER_FILE>" &
            "<USER_TABLE>USER_MASTER</USER_TABLE><CHAIN_COL>UM_CHAIN_CD</CHAIN_COL><USER_CODE_COL>UM_USER_CD</USER_CODE_COL><USER_NAME_COL>UM_USER_NM</USER_NAME_COL>" &
            "<BMS_VER>1.3</BMS_VER>" & Flags("PAY") & "</ChainInfo>" &
            "<DBInfo><DATA_ID>PAY</DATA_ID><BMS_VER>1.3</BMS_VER><DB_FILE>BMS13data01.mdb</DB_FILE><DB_TABLE1>PAY_HEAD</DB_TABLE1><DB_TABLE2>PAY_LINE</DB_TABLE2>" &
            "<TABLE1_CHAINCODE_COL>PH_CHAIN</TABLE1_CHAINCODE_COL><TABLE1_USERCODE_COL>PH_USER</TABLE1_USERCODE_COL>" &
            "<TABLE2_CHAINCODE_COL>PL_CHAIN</TABLE2_CHAINCODE_COL><TABLE2_USERCODE_COL>PL_USER</TABLE2_USERCODE_COL>" &
            "<ADD_DATE_COL>PH_ADD_DATE</ADD_DATE_COL><CREATE_DATE_COL></CREATE_DATE_COL><DB_TABLE1_INDEX>PH_INDEX</DB_TABLE1_INDEX><DB_TABLE2_INDEX>PL_INDEX</DB_TABLE2_INDEX></DBInfo></DataDeleteTool>")
        ToolTest.NewDb(mdb, "quateren.mdb", "quateRen.sql",
            "INSERT INTO ITMBST (BST_SYA_CD, BST_BST_NM, BST_KANA_NM, BST_DATA_KBN, BST_FIL_NUM2) VALUES ('" & Chain & "', 'Chain', 'ﾁｪｰﾝ', '0', 2)")
        ToolTest.NewDbSql(mdb, "BMS13master.mdb", "CREATE TABLE USER_MASTER (UM_CHAIN_CD TEXT, UM_USER_CD TEXT, UM_USER_NM TEXT);",
            "INSERT INTO USER_MASTER VALUES ('" & Chain & "', 'U01', 'User1')")
        ' The header I1 has the later time and I2 an earlier one. Each header has a line with the
        ' same index, so deleting I1 must also remove its line.
        Dim data As String = ToolTest.NewDbSql(mdb, "BMS13data01.mdb",
            "CREATE TABLE PAY_HEAD (PH_CHAIN TEXT, PH_USER TEXT, PH_INDEX TEXT, PH_ADD_DATE DATETIME);" & vbLf &
            "CREATE TABLE PAY_LINE (PL_CHAIN TEXT, PL_USER TEXT, PL_INDEX TEXT);",
            "INSERT INTO PAY_HEAD VALUES ('" & Chain & "', 'U01', 'I1', '2026/12/01 10:00:00')",
            "INSERT INTO PAY_HEAD VALUES ('" & Chain & "', 'U01', 'I2', '2026/11/01 10:00:00')",
            "INSERT INTO PAY_LINE VALUES ('" & Chain & "', 'U01', 'I1')",
            "INSERT INTO PAY_LINE VALUES ('" & Chain & "', 'U01', 'I2')")
        ToolTest.NewDbSql(mdb, "BMS13data02.mdb", "CREATE TABLE T (A TEXT);")
        ToolTest.NewDbSql(mdb, "BMS13data03.mdb", "CREATE TABLE T (A TEXT);")
        Dim hist As String = ToolTest.NewDb(mdb, "IT2history.mdb", "IT2history.sql")

        Using ans As New DialogAnswerer, frm As New DataDeleteTool.FrmMain(inst)
            frm.Show()
            ' FindString returns the first item that starts with the given text, so items can be
            ' matched by code or name without their full display text.
            ToolTest.Ctl(Of ComboBox)(frm, "cmbChain").SelectedIndex = ToolTest.Ctl(Of ComboBox)(frm, "cmbChain").FindString(Chain)
            ToolTest.Ctl(Of ComboBox)(frm, "cmbUser").SelectedIndex = ToolTest.Ctl(Of ComboBox)(frm, "cmbUser").FindString("U01")
            ToolTest.Ctl(Of ComboBox)(frm, "cmbDataType").SelectedIndex = ToolTest.Ctl(Of ComboBox)(frm, "cmbDataType").FindString("支払")
            Dim dates As ComboBox = ToolTest.Ctl(Of ComboBox)(frm, "cmbDataAddDate")
            dates.SelectedIndex = dates.FindString("2026/12/01 10:00:00")
            ' The dialog texts are passed as the failure message, so a disabled button shows
            ' whatever error the form raised.
            Assert.True(ToolTest.Ctl(Of Button)(frm, "btnDelete").Enabled, String.Join(" / ", ans.Texts))
            ToolTest.Ctl(Of Button)(frm, "btnDelete").PerformClick()
            Assert.Equal(2, ans.Texts.Count)
            Assert.StartsWith("以下のデータ削除が完了しました。", ans.Texts(1))
        End Using
        Assert.Equal({"I2"}, ToolTest.Query(data, "SELECT PH_INDEX FROM PAY_HEAD"))
        ' The line follows its header through the index: only I2's line is left.
        Assert.Equal({"I2"}, ToolTest.Query(data, "SELECT PL_INDEX FROM PAY_LINE"))
        Assert.NotEmpty(ToolTest.Query(hist, "SELECT PH_NO FROM PROC_HISTORY"))
        ' No .tmp file may remain beside the data file after the optimize step.
        Assert.False(File.Exists(Path.Combine(mdb, "BMS13data01.tmp")))
        ' The backup is a subfolder of wk/backup/mdb_backup, so at least one directory must exist
        ' there.
        Assert.NotEmpty(Directory.GetDirectories(Path.Combine(inst, "wk", "backup", "mdb_backup")))
    End Sub

End Class
