' Drives the GalnoVex WinForms screens end to end from xUnit. Each test builds a throwaway chain
' 9999 environment under its own temp folder and seeds the SHIP or CKDATA2 engine tables with SQL.
' It then opens a screen by menu number through clsDLLcontrol.getMenuForm, sets named controls,
' fires buttons, and checks the files written and the date columns stamped. MsgBoxGuard and the
' per-test timers run on the UI message loop and close message boxes and modal preview dialogs, so
' blocking calls return; the guard's Shown list is how tests learn which message appeared.
' ShipSystem must run before any engine is used, and UsePrintFiles must also run before any
' preview.
Imports System.IO
Imports Xunit

' GalnoVex：メニューから開く受注・出荷・受信一覧・売上画面
Public Class GalnoVexTests
    Implements IDisposable

    ''' <summary>
    ''' Every file a test creates (conf, mdb, wk, output CSVs and .dat files) lives under this
    ''' folder. xUnit builds a new class instance per test method and the GUID in "N" format is 32
    ''' hex digits without hyphens, so no two tests share files.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "GalnoVexTests_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ' The folder has to exist before any test body runs, because ShipSystem and the output
        ' paths create their subfolders and files directly beneath it.
        Directory.CreateDirectory(dir)
    End Sub

    ''' <summary>
    ''' The folder is deleted recursively once the test has finished.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' Errors from the delete, for example from a file still held open, are swallowed so
            ' that cleanup never turns a finished test into a failure.
            Directory.Delete(dir, True)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Checks the mapping from menu number to screen class for every GalnoVex entry in MenuTable.
    ''' The forms are only constructed and disposed, never shown, so no chain configuration is
    ''' needed.
    ''' </summary>
    <Fact>
    Public Sub MenuOpensEveryGalnoVexScreen()
        Dim info As New IT2ShareInfo.clsShareInfo
        ' The chain XML folder points at the still-empty temp folder, because the forms are only
        ' created here and never loaded with data.
        info.DIR_CHAIN_XML = dir
        Dim dll As New IT2DLLctl.clsDLLcontrol(info)
        Dim n As Integer = 0
        ' MenuTable is two-dimensional: column 0 holds the menu number as text and column 1 holds
        ' "TypeName, Assembly". GetUpperBound(0) is the index of the last row.
        For i As Integer = 0 To IT2DLLctl.clsDLLcontrol.MenuTable.GetUpperBound(0)
            ' Only rows whose assembly part is GalnoVex are checked; rows that belong to other
            ' assemblies are skipped.
            If Not IT2DLLctl.clsDLLcontrol.MenuTable(i, 1).EndsWith(", GalnoVex") Then Continue For
            Using frm = dll.getMenuForm(CInt(IT2DLLctl.clsDLLcontrol.MenuTable(i, 0)))
                Assert.NotNull(frm)
                ' Split(","c)(0) keeps the part before the comma, so "GalnoVex.X, GalnoVex" gives
                ' "GalnoVex.X". That must equal the runtime FullName, which catches a menu number
                ' wired to the wrong class.
                Assert.Equal(IT2DLLctl.clsDLLcontrol.MenuTable(i, 1).Split(","c)(0), frm.GetType().FullName)
            End Using
            n += 1
        Next
        ' Fifteen is the number of GalnoVex rows in MenuTable, so adding or removing a GalnoVex
        ' menu entry means changing this count.
        Assert.Equal(15, n)
    End Sub

    ''' <summary>
    ''' Builds a one-row SALE_PLAN table with all twenty SP_ columns typed as String. The values are
    ''' chosen so padding can be seen: seller code "1234" has 4 characters but the test expects a
    ''' 13-character field, "123.5" comes out 10 wide and "2.5" comes out 7 wide.
    ''' </summary>
    Private Shared Function SalePlanData() As DataSet
        Dim cols() As String = {"SP_DATA_MAKE_DATE", "SP_SELLER_CD", "SP_SELLER_NAME", "SP_BIND_NO", "SP_SALE_POST", "SP_JAN_CD",
            "SP_ITEM_CD", "SP_ITEM_STANDRAD", "SP_SALE_PLAN_NO", "SP_SALE_PLAN_NAME", "SP_ROUTE_CD", "SP_ORIGNL_PRICE", "SP_SELL_PRICE",
            "SP_HANDBILL_FLG", "SP_STORE_COUNT", "SP_SALE_START", "SP_SALE_END", "SP_DELV_START_DATE", "SP_DELV_END_DATE", "SP_UNIT"}
        Dim t As New DataTable("SALE_PLAN")
        For Each c In cols
            t.Columns.Add(c, GetType(String))
        Next
        ' The values are given in the same order as cols. The JAN code is a full 13 digits, so its
        ' field can be compared without padding.
        t.Rows.Add("20261201", "1234", "テスト商事", "12", "3", "4901234567894", "55", "規格", "7", "企画", "1",
                   "123.5", "298", "1", "12", "20261201", "20261231", "20261125", "20261130", "2.5")
        Dim ds As New DataSet
        ds.Tables.Add(t)
        Return ds
    End Function

    '048 のスケジュールと同じ：引数なしで作り makeCSVfile だけを呼ぶ
    <Fact>
    Public Sub SalePlanCsvWritesTwentyFixedWidthColumns()
        ' The local variable named path hides the Path class (VB names are case-insensitive), so
        ' the class has to be written as IO.Path from here on.
        Dim path As String = IO.Path.Combine(dir, "plan.csv")
        Using frm As New GalnoVex.frmSalePlanList()
            Assert.True(frm.makeCSVfile(SalePlanData(), path))
        End Using
        ' The file is read back as Shift_JIS because the writer encodes that way, and the Japanese
        ' seller and plan names would otherwise be decoded wrongly.
        Dim lines() As String = File.ReadAllLines(path, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.Single(lines)
        ' Splitting on commas must yield exactly twenty fields. The date (8) and the JAN (13)
        ' already fill their widths and come back unchanged, while fields 1, 11 and 19 show that
        ' shorter values are padded to 13, 10 and 7 characters.
        Dim f() As String = lines(0).Split(","c)
        Assert.Equal(20, f.Length)
        Assert.Equal("20261201", f(0))
        Assert.Equal(13, f(1).Length)
        Assert.Equal("4901234567894", f(5))
        Assert.Equal(10, f(11).Length)
        Assert.Equal(7, f(19).Length)
    End Sub

    'ケース納品（納品形態 1）：明細ごとの E レコード、256 文字に満たない分は空白 1 レコード
    <Fact>
    Public Sub CaseShipmentRecordsArePaddedTo256()
        ' The input is a single flat table that holds both the list (CKOL_) and the detail (CKOD_)
        ' columns, one row per detail line, in the shape OutputDS2FIX_Shipment reads.
        Dim cols() As String = {"CKOL_STORE_DELV_DATE", "CKOL_BUYER_CD", "CKOL_DELV_JIGYO_CD", "CKOL_SELLER_CD", "CKOL_SHIP_PLACE",
            "CKOL_SHIP_PLACE_SHORT", "CKOL_SHIP_PACKING_NO", "CKOL_SALE_TYPE", "CKOL_BUYER_JIGYO_CD", "CKOL_ORDER_NO", "CKOD_ORDER_NO",
            "CKOD_ORDER_LINE_NO", "CKOD_COLOR", "CKOD_ITEM_CD", "CKOD_ITEM_EXP_DATE", "CKOD_ITEM_MAKE_DATE", "CKOD_ITEM_NAME", "CKOD_JAN_CD",
            "CKOD_QUANT", "CKOD_SELL_PLACE", "CKOD_SHIP_QUANT", "CKOD_SHIP_UNIT_QUANT", "CKOD_SIZE", "CKOD_STOCKOUT_CD", "CKOD_UNIT",
            "CKOD_UNIT_QUANT", "CKOL_DELV_FORM_CD", "CKOL_LINE_CD", "CKOL_ORDER_DATE", "CKOL_ORDER_TYPE", "CKOL_SHIP_PACKING_QUANT"}
        Dim t As New DataTable
        For Each c In cols
            t.Columns.Add(c, GetType(String))
        Next
        ' Two detail rows are built with every column set to "1", then given distinct line
        ' numbers, an item name and delivery form "1" (case). The expected output is therefore one
        ' header and two E records.
        For line As Integer = 1 To 2
            Dim r As DataRow = t.NewRow()
            For Each c In cols
                r(c) = "1"
            Next
            r("CKOD_ORDER_LINE_NO") = CStr(line)
            r("CKOD_ITEM_NAME") = "商品"
            r("CKOL_DELV_FORM_CD") = "1"
            t.Rows.Add(r)
        Next
        Dim ds As New DataSet
        ds.Tables.Add(t)
        Dim path As String = IO.Path.Combine(dir, "CKShip.dat")
        ' A fresh clsShareInfo with nothing set is passed, because the output path comes from the
        ' argument.
        Using frm As New GalnoVex.FrmShipTrans(New IT2ShareInfo.clsShareInfo)
            Assert.True(frm.OutputDS2FIX_Shipment(ds, path))
        End Using
        Dim data As String = File.ReadAllText(path, System.Text.Encoding.GetEncoding("Shift_JIS"))
        ' Records are 128 characters long. The header plus two E records is 3 × 128 = 384
        ' characters, which is not a multiple of 256, so one blank 128-character record is added
        ' to make 4 × 128 = 512.
        Assert.Equal(4 * 128, data.Length)
        ' Reads the 3-character record type at offsets 0, 128 and 256, which must be the header
        ' followed by one E01 record for each detail line.
        Assert.Equal(New String() {"B01", "E01", "E01"}, Enumerable.Range(0, 3).Select(Function(i) data.Substring(i * 128, 3)).ToArray())
        ' The fourth record, from offset 384 to the end, must be spaces only. This is the padding
        ' block described above.
        Assert.Equal(New String(" "c, 128), data.Substring(384))
    End Sub

    ' 画面が出すメッセージボックスを閉じて記録する（テストが止まらないように）
    Private Class MsgBoxGuard
        Implements IDisposable
        ''' <summary>
        ''' Each entry joins every non-public String field of a message box form with spaces, so it
        ''' can hold the caption and text along with other strings. For that reason tests check with
        ''' Contains and never with equality.
        ''' </summary>
        Public ReadOnly Shown As New List(Of String)
        Public AnswerYes As Boolean              '確認（はい / いいえ）に「はい」で答える
        ''' <summary>
        ''' This is a WinForms timer, so Tick runs on the UI thread, and it also runs inside the
        ''' modal loop of a message box. That lets it close a box while the screen's code is still
        ''' blocked waiting for it.
        ''' </summary>
        Private WithEvents tmr As New Timer With {.Interval = 50}
        Public Sub New()
            ' The timer starts at construction, so in each Using the guard is declared before the
            ' form and is already polling before Show or any button click.
            tmr.Start()
        End Sub
        Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
            ' OpenForms is copied with ToList first, because closing a form while enumerating the
            ' live collection would change that collection.
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                ' Any open form whose type name contains "MessageBox" is treated as a message box.
                ' Preview windows and other dialogs are left for the tests' own timers.
                If f.GetType.Name.Contains("MessageBox") Then
                    Shown.Add(String.Join(" ", f.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
                        .Where(Function(fi) fi.FieldType Is GetType(String)).Select(Function(fi) CStr(fi.GetValue(f)))))
                    ' The Yes button is found either by its DialogResult or by its text with the
                    ' mnemonic ampersand removed, so "&Yes" matches as "Yes".
                    Dim yes As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.DialogResult = DialogResult.Yes OrElse b.Text.Replace("&", "") = "Yes")
                    ' The box is clicked Yes only when the test asked for it and such a button
                    ' exists. Otherwise it is closed, which gives the screen an answer other than
                    ' Yes.
                    If AnswerYes AndAlso yes IsNot Nothing Then
                        yes.PerformClick()
                    Else
                        f.Close()
                    End If
                End If
            Next
        End Sub
        ''' <summary>
        ''' Dispose only stops the timer. The Shown list stays readable afterwards, which
        ''' RunDataOutput relies on when it returns the list from inside its Using block.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            tmr.Stop()
        End Sub
    End Class

    ''' <summary>
    ''' Finds the repository root by walking up from the test binary folder until
    ''' app/mdb/CKORDER.sql exists beneath it.
    ''' </summary>
    Private Shared Function RepoDir() As String
        Dim repo As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(repo, "app", "mdb", "CKORDER.sql"))
            ' BaseDirectory ends with a separator, and GetDirectoryName of "C:\a\b\" returns
            ' "C:\a\b" rather than its parent. The trailing separator is trimmed first so that
            ' each pass moves up exactly one level.
            repo = Path.GetDirectoryName(repo.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return repo
    End Function

    ' サンプルチェーン 9999 の定義（app/conf/9999 の sysconf.xml ほか, app/mdb）で一時フォルダに環境を作る
    Private Function ShipSystem() As IT2ShareInfo.clsShareInfo
        Dim repo As String = RepoDir()
        ' The temp layout copies the repository's: conf/9999 for the chain definition and mdb for
        ' the SQL scripts.
        Dim conf As String = Path.Combine(dir, "conf", "9999")
        Dim mdb As String = Path.Combine(dir, "mdb")
        Directory.CreateDirectory(conf)
        Directory.CreateDirectory(mdb)
        ' File.Copy is called without overwrite, so ShipSystem can run only once per test; a
        ' second call in the same folder would throw on the first file.
        For Each f In Directory.GetFiles(Path.Combine(repo, "app", "conf", "9999"))
            File.Copy(f, Path.Combine(conf, Path.GetFileName(f)))
        Next
        ' Only the history script and the order script are copied into mdb.
        For Each f In New String() {"IT2history.sql", "CKORDER.sql"}
            File.Copy(Path.Combine(repo, "app", "mdb", f), Path.Combine(mdb, f))
        Next
        Dim info As New IT2ShareInfo.clsShareInfo()
        ' The chain code and user code set here must match the '9999' and 'U01' used in the seed
        ' INSERTs below, because the screens under test show only their own chain's rows.
        info.CHAIN_CODE = "9999"
        info.USER_CODE = "U01"
        info.DIR_CHAIN_XML = conf
        info.DIR_MDB = mdb
        ' DIR_WK is given a trailing separator because callers build work-file paths by plain
        ' concatenation, as with info.DIR_WK & "CKShip.dat" in the ship-send test.
        info.DIR_WK = Path.Combine(dir, "wk") & Path.DirectorySeparatorChar
        Directory.CreateDirectory(info.DIR_WK)
        ' Opens the history database whose connection later appears as HISTORY_DBCTL_OBJECT, where
        ' the ship-send test reads COMMUNICATION_HISTORY.
        info.setHistoryDBOpen()
        ' The engine controller is built from the copied sysconf.xml, and both of its paths are
        ' set before setEngine, which must report success.
        info.DBECTL = New ZenmeRa.clsDBEngineCtl(Path.Combine(conf, "sysconf.xml"))
        info.DBECTL.setMDBPath(mdb)
        info.DBECTL.setSQLPath(conf)
        Assert.True(info.DBECTL.setEngine())
        ' Only the SHIP engine is started here. Tests that use CKDATA2 call engineStart on it
        ' themselves.
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("SHIP")
        Assert.True(eng.engineStart())
        ' Three orders are seeded, in column order index, chain, user, order number, status and
        ' delivery form. A001 is delivery form 2 and A002 is form 1 (case), both in chain 9999.
        ' B001 belongs to chain 9998 and is used to prove that other chains are filtered out.
        For Each r As String In New String() {"1,'9999','U01','A001','0','2'", "2,'9999','U01','A002','0','1'", "3,'9998','U01','B001','0','2'"}
            ' executeSQL returning 0 is treated as success throughout the file; any other value
            ' fails the test.
            Assert.Equal(0, eng.executeSQL("INSERT INTO CK_ORDER_LIST (CKOL_INDEX, CKOL_CHAIN_CD, CKOL_USER_CD, CKOL_ORDER_NO, CKOL_STATUS, CKOL_DELV_FORM_CD) VALUES (" & r & ")"))
        Next
        Return info
    End Function

    ''' <summary>
    ''' Find searches nested containers and the first match is taken. An unknown control name gives
    ''' an empty array, so the test fails with an index exception.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(ByVal frm As Form, ByVal name As String) As T
        Return CType(frm.Controls.Find(name, True)(0), T)
    End Function

    '出荷確定：未確定の一覧からチェックした行だけに確定日を入れる
    <Fact>
    Public Sub ShipmentConfirmStampsTickedRows()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        ' Menu 562 opens the shipment confirm screen. The guard is declared first so that message
        ' boxes raised during Show are already handled.
        Using guard As New MsgBoxGuard, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(562)
            frm.Show()
            Application.DoEvents()
            Ctl(Of RadioButton)(frm, "rdbNoFix").Checked = True
            Ctl(Of Button)(frm, "btnSearch").PerformClick()
            ' The list must load with no message. The joined Shown text is the failure message, so
            ' any unexpected box is visible in the test output.
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            ' Two chain 9999 orders are seeded and neither is confirmed, so list rows 1 and 2 are
            ' filled. Row 3 would be B001, which belongs to chain 9998.
            Assert.True(Ctl(Of CheckBox)(frm, "chkColA2").Visible)
            Assert.False(Ctl(Of CheckBox)(frm, "chkColA3").Visible)      '他チェーンは出ない
            Ctl(Of CheckBox)(frm, "chkColA1").Checked = True
            Dim bar As ToolBar = Ctl(Of ToolBar)(frm, "ctlToolBer")
            ' The legacy ToolBar has no PerformClick for its buttons, so the protected
            ' OnButtonClick is invoked by reflection with button 0 (confirm) to raise ButtonClick
            ' as a real click would.
            Dim click = GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            click.Invoke(bar, New Object() {New ToolBarButtonClickEventArgs(bar.Buttons(0))})
            Application.DoEvents()
            ' Confirming must produce exactly one message, the confirmed notice, and nothing else.
            Assert.True(guard.Shown.Count = 1 AndAlso guard.Shown(0).Contains("確定しました"), String.Join("|", guard.Shown))
        End Using
        Dim ds As New DataSet
        ' Rows are ordered by CKOL_INDEX so that Rows(0) is the ticked A001 and Rows(1) is the
        ' unticked A002.
        Assert.True(info.DBECTL.getEngine("SHIP").getDataDataSet(ds, "CK_ORDER_LIST", "SELECT CKOL_INDEX, CKOL_SHIPFIX_DATE FROM CK_ORDER_LIST ORDER BY CKOL_INDEX"))
        Assert.False(IsDBNull(ds.Tables(0).Rows(0)("CKOL_SHIPFIX_DATE")))
        Assert.True(IsDBNull(ds.Tables(0).Rows(1)("CKOL_SHIPFIX_DATE")))
    End Sub

    '出荷送信：確定済・未送信の明細を 128 文字電文にして FILE 手順で送り、送信履歴と送信日を残す
    <Fact>
    Public Sub ShipSendWritesRecordsSendsAndStampsSendDate()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        ' Sets the user's communication protocol to FILE in the chain XML, so the send goes
        ' through the file procedure. Both init calls run before setUserProtocol.
        Dim cx As New DranoVel.clsCommXml(info.DIR_CHAIN_XML, info.USER_CODE)
        cx.initCiDs()
        cx.initUcDs()
        Assert.True(cx.setUserProtocol("FILE"))
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("SHIP")
        ' Orders 1 and 3 are confirmed, but order 3 belongs to the other chain. Order 2 stays
        ' unconfirmed, so exactly one order (A001) is confirmed, unsent and in the own chain.
        Assert.Equal(0, eng.executeSQL("UPDATE CK_ORDER_LIST SET CKOL_SHIPFIX_DATE = '2026-12-01 10:00:00', CKOL_STORE_DELV_DATE = '20261203', CKOL_SHIP_PLACE = 'P1' WHERE CKOL_INDEX IN (1, 3)"))
        ' A001 gets two detail lines, while A002 and B001 get one each. Those two must not appear
        ' in the sent file.
        For Each r As String In New String() {"1,'A001','01','4901234567894'", "1,'A001','02','4901234567900'", "2,'A002','01','4901234567917'", "3,'B001','01','4901234567924'"}
            Assert.Equal(0, eng.executeSQL("INSERT INTO CK_ORDER_DETAIL (CKOD_INDEX, CKOD_ORDER_NO, CKOD_ORDER_LINE_NO, CKOD_JAN_CD) VALUES (" & r & ")"))
        Next
        Using guard As New MsgBoxGuard, frm As GalnoVex.FrmShipTrans = CType(New IT2DLLctl.clsDLLcontrol(info).getMenuForm(563), GalnoVex.FrmShipTrans)
            frm.Show()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Assert.Equal("1", Ctl(Of Label)(frm, "lblResult").Text)       '確定済・未送信・自チェーンの受注 1 件
            ' SendProc is called directly, skipping the toolbar, and must return True.
            Assert.True(frm.SendProc(False))
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 1 AndAlso guard.Shown(0).Contains("送信が完了しました"), String.Join("|", guard.Shown))
        End Using
        'B（出荷）、C（売上）、明細 2 行の D（256 文字単位）
        Dim data As String = File.ReadAllText(info.DIR_WK & "CKShip.dat", System.Text.Encoding.GetEncoding("Shift_JIS"))
        ' B + C + two D records (one per A001 detail line) makes 4 × 128 = 512 characters. That is
        ' already a multiple of 256, so no blank padding record is added, unlike in the
        ' case-shipment test.
        Assert.Equal(4 * 128, data.Length)
        Assert.Equal(New String() {"B01", "C01", "D01", "D01"}, Enumerable.Range(0, 4).Select(Function(i) data.Substring(i * 128, 3)).ToArray())
        Dim ds As New DataSet
        Assert.True(eng.getDataDataSet(ds, "CK_ORDER_LIST", "SELECT CKOL_INDEX, CKOL_SHIPSEND_DATE FROM CK_ORDER_LIST ORDER BY CKOL_INDEX"))
        ' Only the sent order gets CKOL_SHIPSEND_DATE. The unconfirmed order and the other chain's
        ' confirmed order both stay null.
        Assert.False(IsDBNull(ds.Tables(0).Rows(0)("CKOL_SHIPSEND_DATE")))
        Assert.True(IsDBNull(ds.Tables(0).Rows(1)("CKOL_SHIPSEND_DATE")))
        Assert.True(IsDBNull(ds.Tables(0).Rows(2)("CKOL_SHIPSEND_DATE")))    '他チェーン
        Dim h As New DataSet
        CType(info.HISTORY_DBCTL_OBJECT, TelteVik.clsdbctl).OpenDataSet(h, "H", "SELECT CH_DATA_KIND FROM COMMUNICATION_HISTORY")
        ' Exactly one history row of kind CKA must be recorded for the single send.
        Assert.Equal(1, h.Tables(0).Select("CH_DATA_KIND = 'CKA'").Length)
    End Sub

    '受注一覧：自チェーン・自社の受注を一覧に出し、納品形態名（明細画面の選択に使う）と状態名を表示する
    <Fact>
    Public Sub OrderListShowsOwnOrders()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        ' Menu 561 opens the order list. Seeded rows are shown in index order: A001 in row 1 and
        ' A002 in row 2.
        Using guard As New MsgBoxGuard, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(561)
            frm.Show()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Assert.Equal("A001", Ctl(Of TextBox)(frm, "txtColB1").Text)
            ' Row 2 is A002, which has delivery form 1, so its form-name column must read case.
            Assert.Equal("ケース", Ctl(Of TextBox)(frm, "txtColI2").Text)
            ' Status '0' is shown as the unconfirmed label in red.
            Assert.Equal("未確定", Ctl(Of TextBox)(frm, "txtColL1").Text)
            Assert.Equal(Color.Red, Ctl(Of TextBox)(frm, "txtColL1").ForeColor)
            Assert.Equal("明細", Ctl(Of Button)(frm, "btnColA1").Text)
            Assert.False(Ctl(Of TextBox)(frm, "txtColB3").Visible)        '他チェーンは出ない
        End Using
    End Sub

    ''' <summary>
    ''' Same reflective toolbar click as in the confirm test, followed by DoEvents so that messages
    ''' posted by the handler run before the assertions.
    ''' </summary>
    Private Shared Sub Click(ByVal bar As ToolBar, ByVal btn As ToolBarButton)
        Dim m = GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        m.Invoke(bar, New Object() {New ToolBarButtonClickEventArgs(btn)})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Returns the first CK_ORDER_DETAIL row for the given order index. The integer is concatenated
    ''' straight into the SQL, and an index with no row throws on Rows(0).
    ''' </summary>
    Private Shared Function Detail(ByVal eng As ZenmeRa.clsBaseEngine, ByVal index As Integer) As DataRow
        Dim ds As New DataSet
        Assert.True(eng.getDataDataSet(ds, "D", "SELECT * FROM CK_ORDER_DETAIL WHERE CKOD_INDEX = " & index))
        Return ds.Tables(0).Rows(0)
    End Function

    '伝票明細（ケース）：変更ケース数 × 入数 = 変更ピース数、発注数より少ないなら変更理由が要る
    <Fact>
    Public Sub CaseSlipDetailSavesCasesTimesUnit()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("SHIP")
        ' Order 2 is the case order. Its detail has unit 12, 5 cases and 60 pieces (5 × 12), with
        ' stockout code '0'.
        Assert.Equal(0, eng.executeSQL("INSERT INTO CK_ORDER_DETAIL (CKOD_INDEX, CKOD_CHAIN_CD, CKOD_USER_CD, CKOD_ORDER_LINE_NO, CKOD_ITEM_NAME, CKOD_UNIT, CKOD_UNIT_QUANT, CKOD_SHIP_UNIT_QUANT, CKOD_QUANT, CKOD_SHIP_QUANT, CKOD_STOCKOUT_CD) VALUES (2, '9999', 'U01', '01', '商品A', '12', 5, 5, 60, 60, '0')"))
        ' The order is marked confirmed first, so the test can later show that saving a changed
        ' detail clears that mark.
        Assert.Equal(0, eng.executeSQL("UPDATE CK_ORDER_LIST SET CKOL_SHIPFIX_DATE = '2026-12-01 10:00:00' WHERE CKOL_INDEX = 2"))
        ' The case detail screen is opened directly with the order index as text, bypassing the
        ' list's button.
        Using guard As New MsgBoxGuard, frm As New GalnoVex.FrmOrderCaseDetailList(info, "2")
            frm.Show()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Assert.Equal("ケース", Ctl(Of TextBox)(frm, "txtHeadColH1").Text)
            Assert.Equal("商品A", Ctl(Of TextBox)(frm, "txtColC1").Text)
            Assert.Equal("5", Ctl(Of TextBox)(frm, "txtColN1").Text)
            ' Typing 3 cases must recompute pieces at once: 3 × 12 = 36 appears in txtColP1 before
            ' any save.
            Ctl(Of TextBox)(frm, "txtColN1").Text = "3"
            Assert.Equal("36", Ctl(Of TextBox)(frm, "txtColP1").Text)
            Click(Ctl(Of ToolBar)(frm, "toolbtnEdit"), Ctl(Of ToolBar)(frm, "toolbtnEdit").Buttons(0))
            ' 36 is less than the ordered 60 while the reason is still unchanged, so the first
            ' save is refused. The doubled quote is VB's escape for one quote character inside the
            ' expected text.
            Assert.True(guard.Shown.Count = 1 AndAlso guard.Shown(0).Contains("変更なし""以外"), String.Join("|", guard.Shown))
            ' Reason index 4 is chosen, and the save that follows stores stockout code "4".
            Ctl(Of ComboBox)(frm, "cboColR1").SelectedIndex = 4
            Click(Ctl(Of ToolBar)(frm, "toolbtnEdit"), Ctl(Of ToolBar)(frm, "toolbtnEdit").Buttons(0))
            Assert.True(guard.Shown.Count = 2 AndAlso guard.Shown(1).Contains("更新完了"), String.Join("|", guard.Shown))
        End Using
        Dim r As DataRow = Detail(eng, 2)
        ' The saved values must be the edited ones: 3 cases and 36 pieces.
        Assert.Equal(3L, CLng(r("CKOD_SHIP_UNIT_QUANT")))
        Assert.Equal(36L, CLng(r("CKOD_SHIP_QUANT")))
        Assert.Equal("4", CStr(r("CKOD_STOCKOUT_CD")))
        Dim ds As New DataSet
        Assert.True(eng.getDataDataSet(ds, "H", "SELECT CKOL_SHIPFIX_DATE FROM CK_ORDER_LIST WHERE CKOL_INDEX = 2"))
        Assert.True(IsDBNull(ds.Tables(0).Rows(0)(0)))       '明細を直すと出荷確定は取り消し
    End Sub

    '伝票明細（ケース）：賞味期限が 8 桁の数字でない（数値にならない）なら入力エラーとし、更新しない
    <Fact>
    Public Sub CaseSlipDetailRefusesUnreadableBestBeforeDate()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("SHIP")
        Assert.Equal(0, eng.executeSQL("INSERT INTO CK_ORDER_DETAIL (CKOD_INDEX, CKOD_CHAIN_CD, CKOD_USER_CD, CKOD_ORDER_LINE_NO, CKOD_UNIT, CKOD_UNIT_QUANT, CKOD_SHIP_UNIT_QUANT, CKOD_QUANT, CKOD_SHIP_QUANT, CKOD_STOCKOUT_CD) VALUES (2, '9999', 'U01', '01', '12', 5, 5, 60, 60, '0')"))
        Assert.Equal(0, eng.executeSQL("UPDATE CK_ORDER_LIST SET CKOL_STORE_DELV_DATE = '20261203' WHERE CKOL_INDEX = 2"))
        Using guard As New MsgBoxGuard, frm As New GalnoVex.FrmOrderCaseDetailList(info, "2")
            frm.Show()
            Application.DoEvents()
            ' A slash-separated date is not eight plain digits, so the input check must reject it.
            Ctl(Of TextBox)(frm, "txtColS1").Text = "2026/12/10"
            Click(Ctl(Of ToolBar)(frm, "toolbtnEdit"), Ctl(Of ToolBar)(frm, "toolbtnEdit").Buttons(0))
            Assert.True(guard.Shown.Count = 1 AndAlso guard.Shown(0).Contains("入力チェック"), String.Join("|", guard.Shown))
        End Using
        ' The refused save must leave the best-before column untouched, still null.
        Assert.True(IsDBNull(Detail(eng, 2)("CKOD_ITEM_EXP_DATE")))
    End Sub

    '伝票明細（ケース以外）：変更ピース数があるなら個口数が要る、ケース数 = ピース数 ÷ 入数（切上げ）
    <Fact>
    Public Sub OtherSlipDetailChecksParcelsAndRoundsCasesUp()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("SHIP")
        ' Order 1 is the non-case order. Its detail has unit 12, 3 cases and 30 pieces.
        Assert.Equal(0, eng.executeSQL("INSERT INTO CK_ORDER_DETAIL (CKOD_INDEX, CKOD_CHAIN_CD, CKOD_USER_CD, CKOD_ORDER_LINE_NO, CKOD_ITEM_NAME, CKOD_UNIT, CKOD_UNIT_QUANT, CKOD_SHIP_UNIT_QUANT, CKOD_QUANT, CKOD_SHIP_QUANT, CKOD_STOCKOUT_CD) VALUES (1, '9999', 'U01', '01', '商品B', '12', 3, 3, 30, 30, '0')"))
        ' A parcel count of 0 is stored so that the header shows "0" and the first save fails the
        ' parcel check.
        Assert.Equal(0, eng.executeSQL("UPDATE CK_ORDER_LIST SET CKOL_SHIP_PACKING_QUANT = 0 WHERE CKOL_INDEX = 1"))
        Using guard As New MsgBoxGuard, frm As New GalnoVex.FrmOrderOtherDetailList(info, "1")
            frm.Show()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            ' For this non-case order the header's delivery-form name is blank, unlike the case
            ' screen above.
            Assert.Equal("", Ctl(Of TextBox)(frm, "txtHeadColH1").Text)
            ' 25 pieces divided by 12 is about 2.08, which rounds up to 3 cases. That is why
            ' CKOD_SHIP_UNIT_QUANT still reads 3 after the save.
            Ctl(Of TextBox)(frm, "txtColP1").Text = "25"
            Ctl(Of ComboBox)(frm, "cboColR1").SelectedIndex = 4
            Assert.Equal("0", Ctl(Of TextBox)(frm, "txtHeadColI1").Text)
            Click(Ctl(Of ToolBar)(frm, "toolbtnEdit"), Ctl(Of ToolBar)(frm, "toolbtnEdit").Buttons(0))
            ' Pieces were changed while the parcel count is 0, so the save is refused with the
            ' minimum-of-1 message.
            Assert.True(guard.Shown.Count = 1 AndAlso guard.Shown(0).Contains("1以上を入力"), String.Join("|", guard.Shown))
            Ctl(Of TextBox)(frm, "txtHeadColI1").Text = "2"
            Click(Ctl(Of ToolBar)(frm, "toolbtnEdit"), Ctl(Of ToolBar)(frm, "toolbtnEdit").Buttons(0))
            Assert.True(guard.Shown.Count = 2 AndAlso guard.Shown(1).Contains("更新完了"), String.Join("|", guard.Shown))
        End Using
        Dim r As DataRow = Detail(eng, 1)
        Assert.Equal(25L, CLng(r("CKOD_SHIP_QUANT")))
        Assert.Equal(3L, CLng(r("CKOD_SHIP_UNIT_QUANT")))
        Dim ds As New DataSet
        Assert.True(eng.getDataDataSet(ds, "H", "SELECT CKOL_SHIP_PACKING_QUANT FROM CK_ORDER_LIST WHERE CKOL_INDEX = 1"))
        ' The corrected parcel count of 2 is written back to the list row, not to the detail row.
        Assert.Equal(2L, CLng(ds.Tables(0).Rows(0)(0)))
    End Sub

    '受注データ出力：条件に合う明細を ORD レイアウトの CSV に出し出力日を入れる、「未出力のみ」は出力済を除く
    <Fact>
    Public Sub OrderDataOutputWritesCsvAndSkipsOutputRows()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("SHIP")
        ' Order 1 has two lines (ordered 10 with 8 shipped, and 5 with 5), and order 2 has one
        ' line. The order-number range chosen below keeps only order 1.
        For Each r As String In New String() {"1,'01','4901234567894','商品A',10,8", "1,'02','4901234567900','商品B',5,5", "2,'01','4901234567917','商品C',3,3"}
            Assert.Equal(0, eng.executeSQL("INSERT INTO CK_ORDER_DETAIL (CKOD_INDEX, CKOD_ORDER_LINE_NO, CKOD_JAN_CD, CKOD_ITEM_NAME, CKOD_QUANT, CKOD_SHIP_QUANT) VALUES (" & r & ")"))
        Next
        Dim out1 As String = Path.Combine(dir, "ord1.csv")
        Using guard As New MsgBoxGuard, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(569)
            frm.Show()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Assert.Equal("受注データ出力", frm.Text)
            ' On this output screen the first condition is a combo, not a text box, so txtWhere11
            ' is hidden.
            Assert.False(Ctl(Of TextBox)(frm, "txtWhere11").Visible)
            Assert.Contains("A001", Ctl(Of ComboBox)(frm, "cboWhere21").Items.Cast(Of Object).Select(Function(o) o.ToString))
            Ctl(Of ComboBox)(frm, "cboWhere21").Text = "A001"
            Ctl(Of ComboBox)(frm, "cboWhere22").Text = "A001"
            ' Only rows that have not been output yet are selected. This is what makes the second
            ' export below come back empty.
            Ctl(Of RadioButton)(frm, "rdoNoOutput").Checked = True
            Ctl(Of TextBox)(frm, "txtOutPath").Text = out1
            Ctl(Of Button)(frm, "Button1").PerformClick()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 1 AndAlso guard.Shown(0).Contains("ファイル出力が完了しました"), String.Join("|", guard.Shown))
            Ctl(Of TextBox)(frm, "txtOutPath").Text = Path.Combine(dir, "ord2.csv")
            Ctl(Of Button)(frm, "Button1").PerformClick()
            Application.DoEvents()
            ' The first export stamped A001's output date, so repeating the same range with the
            ' not-yet-output filter finds no rows and says so. ord2.csv is never checked.
            Assert.True(guard.Shown.Count = 2 AndAlso guard.Shown(1).Contains("該当データはありません"), String.Join("|", guard.Shown))
        End Using
        Dim lines() As String = File.ReadAllLines(out1, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.Equal(2, lines.Length)
        ' The ORD layout is order number, line number, two empty fields, JAN, item name, ordered
        ' quantity and shipped quantity.
        Assert.Equal(New String() {"A001", "01", "", "", "4901234567894", "商品A", "10", "8"}, lines(0).Split(","c))
        Dim ds As New DataSet
        Assert.True(eng.getDataDataSet(ds, "H", "SELECT CKOL_INDEX, CKOL_DATAOUT_DATE FROM CK_ORDER_LIST ORDER BY CKOL_INDEX"))
        Assert.False(IsDBNull(ds.Tables(0).Rows(0)("CKOL_DATAOUT_DATE")))
        ' Only A001 was exported, so A002 keeps a null output date.
        Assert.True(IsDBNull(ds.Tables(0).Rows(1)("CKOL_DATAOUT_DATE")))
    End Sub

    '検品受領：伝票ごとの一覧（不一致ありは赤）、状態で絞り込み、「詳細」でその伝票の明細を開く
    <Fact>
    Public Sub InspectListFiltersByStatusAndOpensSlipLines()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("SHIP")
        ' A001 has one normal line. A002 has two lines, and the second was shipped as 5 but
        ' received as 3, so that slip is marked as having a mismatch.
        For Each r As String In New String() {"'A001','正常','01',10,10,'正常'", "'A002','不一致あり','01',6,6,'正常'", "'A002','不一致あり','02',5,3,'不一致'"}
            Assert.Equal(0, eng.executeSQL("INSERT INTO CK_INSPECT (CKIS_CHAIN_CD, CKIS_USER_CD, CKIS_RECV_DATE, CKIS_SHIP_PLACE, CKIS_DELV_DATE, CKIS_P_ASN_DATA, CKIS_P_DELV_RESULT, CKIS_ORDER_NO, CKIS_STATUS, CKIS_LINE_NO, CKIS_SHIP_QUANT, CKIS_RECV_QUANT, CKIS_LINE_STATUS) VALUES ('9999', 'U01', '2026-12-01 09:30:00', 'P1', '20261203', '1', '00', " & r & ")"))
        Next
        Dim detail As New List(Of String)
        Dim tmr As New Timer With {.Interval = 50}
        ' The detail screen is modal, so PerformClick below does not return until it closes. This
        ' timer reads its fields and closes it from inside that modal loop, stopping itself first
        ' so that it acts only once.
        AddHandler tmr.Tick, Sub()
                                 Dim d As Form = Application.OpenForms.OfType(Of GalnoVex.FrmInspectDetails).FirstOrDefault
                                 If d Is Nothing Then Return
                                 tmr.Stop()
                                 detail.Add(Ctl(Of TextBox)(d, "txtListColC").Text)
                                 detail.Add(Ctl(Of TextBox)(d, "txtDetailE2").Text)
                                 detail.Add(Ctl(Of TextBox)(d, "txtDetailE2").ForeColor.Name)
                                 detail.Add(Ctl(Of TextBox)(d, "txtDetailA3").Visible.ToString)
                                 d.Close()
                             End Sub
        Using guard As New MsgBoxGuard, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(564)
            frm.Show()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Assert.Equal("A002", Ctl(Of TextBox)(frm, "txtColD2").Text)
            ' Without a filter, A002 sits in row 2 and its status field is shown in red because it
            ' has a mismatch.
            Assert.Equal(Color.Red, Ctl(Of TextBox)(frm, "txtColH2").ForeColor)
            ' Choosing the mismatch status re-queries the list, so A002 moves to row 1 and row 2
            ' becomes hidden.
            Ctl(Of ComboBox)(frm, "cboWhere5").SelectedItem = "不一致あり"
            Application.DoEvents()
            Assert.Equal("A002", Ctl(Of TextBox)(frm, "txtColD1").Text)
            Assert.False(Ctl(Of TextBox)(frm, "txtColD2").Visible)
            tmr.Start()
            Ctl(Of Button)(frm, "btnColA1").PerformClick()
            ' The timer is disposed straight after the modal call returns, so it cannot fire later
            ' in another test.
            tmr.Dispose()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
        End Using
        Assert.Equal(New String() {"A002", "3", "Red", "False"}, detail.ToArray())
    End Sub

    ' データ出力画面をメニューから開き、条件を入れて「ファイル出力」を押す（出たメッセージを返す）
    Private Function RunDataOutput(ByVal info As IT2ShareInfo.clsShareInfo, ByVal menuNo As Integer, ByVal outPath As String, ByVal setWhere As Action(Of Form)) As List(Of String)
        ' Shared flow for the data-output screens: open by menu number, check that no message
        ' appeared on load, let the caller set conditions after Show (once the combos are filled),
        ' set the path and press the file output button.
        Using guard As New MsgBoxGuard, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(menuNo)
            frm.Show()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            setWhere(frm)
            Ctl(Of TextBox)(frm, "txtOutPath").Text = outPath
            Ctl(Of Button)(frm, "Button1").PerformClick()
            Application.DoEvents()
            ' Returns the guard's list. It stays usable after the guard is disposed, because
            ' Dispose only stops the timer.
            Return guard.Shown
        End Using
    End Function

    '納品データ出力：出荷確定済の明細を DEL レイアウト（49 項目）で出す。ケース納品はケース側（31-49）だけを残す
    <Fact>
    Public Sub DeliveryDataOutputWritesConfirmedLines()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("SHIP")
        ' Orders 1 and 2 are confirmed. Order 3 gets a delivery date but stays unconfirmed and
        ' also belongs to the other chain, so it must not be output.
        Assert.Equal(0, eng.executeSQL("UPDATE CK_ORDER_LIST SET CKOL_SHIPFIX_DATE = '2026-12-01 10:00:00', CKOL_STORE_DELV_DATE = '20261203' WHERE CKOL_INDEX IN (1, 2)"))
        Assert.Equal(0, eng.executeSQL("UPDATE CK_ORDER_LIST SET CKOL_STORE_DELV_DATE = '20261203' WHERE CKOL_INDEX = 3"))
        ' Each detail line is given a shipped quantity and a cost price: A001 is 10 × 100, A002 is
        ' 3 × 50, and B001 is 1 × 1.
        For Each r As String In New String() {"1,'01','4901234567894','商品A',10,100", "2,'01','4901234567917','商品C',3,50", "3,'01','4901234567924','商品D',1,1"}
            Assert.Equal(0, eng.executeSQL("INSERT INTO CK_ORDER_DETAIL (CKOD_INDEX, CKOD_ORDER_LINE_NO, CKOD_JAN_CD, CKOD_ITEM_NAME, CKOD_SHIP_QUANT, CKOD_COST_PRICE) VALUES (" & r & ")"))
        Next
        Dim out As String = Path.Combine(dir, "del.csv")
        Dim shown = RunDataOutput(info, 567, out, Sub(f)
                                                       ' The delivery-date combo must hold one distinct
                                                       ' date.
                                                       Assert.Equal(New String() {"20261203"}, Ctl(Of ComboBox)(f, "cboWhere11").Items.Cast(Of Object).Select(Function(o) o.ToString).ToArray())
                                                       Ctl(Of ComboBox)(f, "cboWhere11").Text = "20261203"
                                                   End Sub)
        Assert.True(shown.Count = 1 AndAlso shown(0).Contains("ファイル出力が完了しました"), String.Join("|", shown))
        Dim lines() As String = File.ReadAllLines(out, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.Equal(2, lines.Length)                               '未確定の A001、他チェーンは出ない
        Dim piece() As String = lines(0).Split(","c), cs() As String = lines(1).Split(","c)
        Assert.Equal(49, piece.Length)
        ' A001 is delivery form 2, the piece side. Name and quantity go to fields 8 and 12, and
        ' the amount 10 × 100 = 1000 goes to field 25 zero-padded to ten characters. Fields 30 and
        ' 45, on the case side, stay empty.
        Assert.Equal(New String() {"A001", "2", "商品A", "10", "0000001000", "", ""}, New String() {piece(0), piece(4), piece(8), piece(12), piece(25), piece(30), piece(45)})
        ' A002 is form 1, the case side. Field 8 is empty, the name and quantity move to 0-based
        ' fields 30 and 34 (1-based 31 and 35), and the amount 3 × 50 = 150 becomes "0000000150"
        ' in field 45.
        Assert.Equal(New String() {"A002", "1", "", "商品C", "3", "0000000150"}, New String() {cs(0), cs(4), cs(8), cs(30), cs(34), cs(45)})
    End Sub

    '検品データ出力：条件コンボは SQL で作り、伝票番号の範囲で絞った検品明細を INS レイアウト（26 項目）で出す
    <Fact>
    Public Sub InspectDataOutputFiltersByOrderRange()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("SHIP")
        ' Three inspection rows are seeded: A001 and A002 have data type '2' and A003 has type
        ' '1'. A002's line has a mismatch (5 shipped, 3 received).
        For Each r As String In New String() {"'A001','2','01',10,10,'正常'", "'A002','2','01',5,3,'不一致'", "'A003','1','01',1,1,'正常'"}
            Assert.Equal(0, eng.executeSQL("INSERT INTO CK_INSPECT (CKIS_CHAIN_CD, CKIS_USER_CD, CKIS_DELV_DATE, CKIS_ORDER_NO, CKIS_DATA_TYPE, CKIS_LINE_NO, CKIS_SHIP_QUANT, CKIS_RECV_QUANT, CKIS_LINE_STATUS) VALUES ('9999', 'U01', '20261203', " & r & ")"))
        Next
        Dim out As String = Path.Combine(dir, "ins.csv")
        Dim shown = RunDataOutput(info, 568, out, Sub(f)
                                                       ' The order-number combo is filled by SQL from the
                                                       ' seeded rows and must hold four entries.
                                                       Assert.Equal(4, Ctl(Of ComboBox)(f, "cboWhere21").Items.Count)
                                                       ' The range A002 to A003 drops A001 and keeps one
                                                       ' row of each data type.
                                                       Ctl(Of ComboBox)(f, "cboWhere21").Text = "A002"
                                                       Ctl(Of ComboBox)(f, "cboWhere22").Text = "A003"
                                                   End Sub)
        Assert.True(shown.Count = 1 AndAlso shown(0).Contains("ファイル出力が完了しました"), String.Join("|", shown))
        '区分 1 以外は 9-18、区分 1 は 19-26 に数量と状態
        Assert.Equal(New String() {"A002,01,20261203,,,,,2,5,3,,,不一致,,,,,,,,,,,,,", "A003,01,20261203,,,,,1,,,,,,,,,,,1,1,正常,,,,,"}, File.ReadAllLines(out, System.Text.Encoding.GetEncoding("Shift_JIS")))
    End Sub

    '売上計画一覧：受信ごとの一覧、チェックした受信の明細だけを 20 項目の CSV に出しファイル出力日を入れる
    <Fact>
    Public Sub SalePlanListExportsTickedReceipt()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        ' SALE_PLAN lives in the CKDATA2 engine, which ShipSystem does not start, so the test
        ' starts it here.
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("CKDATA2")
        Assert.True(eng.engineStart())
        ' Bind 12 has two JAN lines under one receipt time, and bind 13 has one line under a later
        ' receipt. The list shows one row per receipt.
        For Each r As String In New String() {"'2026-12-01 09:30:00','12','4901234567894'", "'2026-12-01 09:30:00','12','4901234567900'", "'2026-12-02 08:00:00','13','4901234567917'"}
            Assert.Equal(0, eng.executeSQL("INSERT INTO SALE_PLAN (SP_CHAIN_CD, SP_USER_CD, SP_RECV_DATE, SP_BIND_NO, SP_JAN_CD, SP_SELL_PRICE) VALUES ('9999', 'U01', " & r & ", 298)"))
        Next
        Dim out As String = Path.Combine(dir, "plan.csv")
        Using guard As New MsgBoxGuard, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(572)
            frm.Show()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Assert.Equal("12", Ctl(Of TextBox)(frm, "txtColC1").Text)
            Assert.Equal("未", Ctl(Of TextBox)(frm, "txtColD1").Text)
            ' A receipt that has not been output is marked in pink.
            Assert.Equal(Color.Pink, Ctl(Of TextBox)(frm, "txtColD1").BackColor)
            Assert.Equal("13", Ctl(Of TextBox)(frm, "txtColC2").Text)
            ' Only the first receipt is ticked, so the CSV must hold its two lines and none from
            ' bind 13.
            Ctl(Of CheckBox)(frm, "chkSel1").Checked = True
            Ctl(Of TextBox)(frm, "txtFilePath").Text = out
            Ctl(Of Button)(frm, "Button1").PerformClick()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 1 AndAlso guard.Shown(0).Contains("ファイル出力処理が完了しました"), String.Join("|", guard.Shown))
            ' After the export only the ticked receipt is marked as output; the second receipt
            ' stays unmarked.
            Assert.Equal("済", Ctl(Of TextBox)(frm, "txtColE1").Text)
            Assert.Equal("未", Ctl(Of TextBox)(frm, "txtColE2").Text)
        End Using
        Dim lines() As String = File.ReadAllLines(out, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.Equal(2, lines.Length)
        Assert.Equal(20, lines(0).Split(","c).Length)
        ' Field 5 is the JAN, the same position the fixed-width test checks for makeCSVfile.
        Assert.Equal("4901234567894", lines(0).Split(","c)(5))
    End Sub

    '売上計画（店別・集計）一覧：サンプルチェーンの定義で受信ごとの一覧を出す
    <Fact>
    Public Sub SaleStoreAndSummaryListsShowReceipts()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("CKDATA2")
        Assert.True(eng.engineStart())
        ' The store row already has a file output date, so its list shows the done mark. The
        ' summary row has none and shows the not-done mark.
        Assert.Equal(0, eng.executeSQL("INSERT INTO SALE_PLAN_STORE (ST_CHAIN_CD, ST_USER_CD, ST_RECV_DATE, ST_BIND_NO, ST_FILE_DATE) VALUES ('9999', 'U01', '2026-12-01 09:30:00', '21', '2026-12-01 10:00:00')"))
        Assert.Equal(0, eng.executeSQL("INSERT INTO SALE_PLAN_SUMMARY (SS_CHAIN_CD, SS_USER_CD, SS_RECV_DATE, SS_BIND_NO) VALUES ('9999', 'U01', '2026-12-01 09:30:00', '31')"))
        ' Each entry holds a menu number, the expected bind number in row 1 and the expected
        ' output mark. Each table has one receipt, so row 2 must be hidden.
        For Each m In New Object() {New Object() {573, "21", "済"}, New Object() {574, "31", "未"}}
            Using guard As New MsgBoxGuard, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(CInt(m(0)))
                frm.Show()
                Application.DoEvents()
                Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
                Assert.Equal(CStr(m(1)), Ctl(Of TextBox)(frm, "txtColC1").Text)
                Assert.Equal(CStr(m(2)), Ctl(Of TextBox)(frm, "txtColE1").Text)
                Assert.False(Ctl(Of TextBox)(frm, "txtColC2").Visible)
            End Using
        Next
    End Sub

    '売上計画一覧（572 計画・573 店別・574 集計）の印刷：チェックした受信の明細を帳票 SALE_PLAN / SALE_STORE / SALE_SUMMARY
    '（sysconf の REPORT、RPT_SALE_*.xml の DATA_MAP、xsd、rpt）でプレビューする
    <Fact>
    Public Sub SaleListsPreviewTheTickedReceipt()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        UsePrintFiles(info)
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("CKDATA2")
        Assert.True(eng.engineStart())
        Assert.Equal(0, eng.executeSQL("INSERT INTO SALE_PLAN (SP_CHAIN_CD, SP_USER_CD, SP_RECV_DATE, SP_BIND_NO, SP_JAN_CD) VALUES ('9999', 'U01', '2026-12-01 09:30:00', '12', '4901234567894')"))
        Assert.Equal(0, eng.executeSQL("INSERT INTO SALE_PLAN_STORE (ST_CHAIN_CD, ST_USER_CD, ST_RECV_DATE, ST_BIND_NO, ST_JAN_CD) VALUES ('9999', 'U01', '2026-12-01 09:30:00', '21', '4901234567900')"))
        Assert.Equal(0, eng.executeSQL("INSERT INTO SALE_PLAN_SUMMARY (SS_CHAIN_CD, SS_USER_CD, SS_RECV_DATE, SS_BIND_NO, SS_JAN_CD) VALUES ('9999', 'U01', '2026-12-01 09:30:00', '31', '4901234567917')"))
        ' Each entry holds a menu number, the report table name and the JAN seeded into that
        ' screen's own table, so each screen must print its own rows.
        For Each m In New Object() {New Object() {572, "SALE_PLAN", "4901234567894"}, New Object() {573, "SALE_STORE", "4901234567900"}, New Object() {574, "SALE_SUMMARY", "4901234567917"}}
            Dim preview As String = Nothing
            ' A new timer is made in each pass and disposed after the click. It takes the first
            ' visible modal form that is not a message box as the preview, records its caption and
            ' closes it, which lets the click return.
            Dim tmr As New Timer With {.Interval = 50}
            AddHandler tmr.Tick, Sub()
                                     Dim d As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not f.GetType.Name.Contains("MessageBox"))
                                     If d Is Nothing Then Return
                                     tmr.Stop()
                                     preview = d.Text
                                     d.Close()
                                 End Sub
            Using guard As New MsgBoxGuard, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(CInt(m(0)))
                frm.Show()
                Application.DoEvents()
                Ctl(Of CheckBox)(frm, "chkSel1").Checked = True
                tmr.Start()
                ' Button 1 on ToolBar1 is the preview button, and the recorded caption must show
                ' that a print preview opened.
                Click(Ctl(Of ToolBar)(frm, "ToolBar1"), Ctl(Of ToolBar)(frm, "ToolBar1").Buttons(1))
                tmr.Dispose()
                Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
                Assert.Equal("印刷プレビュー", preview)
                ' The data sent to the report is read back through frmSaleListBase.prtOut.printDs.
                ' Its first table is named after the report and holds the ticked receipt's JAN.
                Dim printed As DataTable = CType(frm, GalnoVex.frmSaleListBase).prtOut.printDs.Tables(0)
                Assert.Equal(CStr(m(1)), printed.TableName)
                Assert.Equal(CStr(m(2)), printed.Rows(0)("JAN_CD"))
            End Using
        Next
    End Sub

    '受信一覧：受信ごとの一覧（明細数、未出力は「未」）、選択した受信の明細を REC レイアウトで出しファイル出力日を入れる
    <Fact>
    Public Sub ReceiveListExportsTickedReceipt()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("SHIP")
        ' The first receipt time holds two A001 lines (quantities 5 and 7), and a later receipt
        ' holds one A002 line.
        For Each r As String In New String() {"'2026/12/01 09:30:00','A001','01',5", "'2026/12/01 09:30:00','A001','02',7", "'2026/12/02 08:00:00','A002','01',1"}
            Assert.Equal(0, eng.executeSQL("INSERT INTO CK_RECEIVING (CKRC_CHAIN_CD, CKRC_USER_CD, CKRC_STATUS, CKRC_RECV_DATE, CKRC_ORDER_NO, CKRC_LINE_NO, CKRC_QUANT) VALUES ('9999', 'U01', '受信', " & r & ")"))
        Next
        Dim out As String = Path.Combine(dir, "rec.csv")
        Using guard As New MsgBoxGuard, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(5)
            frm.Show()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            ' Row 1 is the first receipt, and F1 counts its two detail lines.
            Assert.Equal("2", Ctl(Of TextBox)(frm, "txtColF1").Text)
            Assert.Equal("未", Ctl(Of TextBox)(frm, "txtColE1").Text)
            Assert.Equal(Color.Pink, Ctl(Of TextBox)(frm, "txtColE1").BackColor)
            Ctl(Of CheckBox)(frm, "chkColA1").Checked = True
            Ctl(Of TextBox)(frm, "txtOutPath").Text = out
            Ctl(Of Button)(frm, "btnFileOutput").PerformClick()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 1 AndAlso guard.Shown(0).Contains("ファイル出力が完了しました"), String.Join("|", guard.Shown))
            ' Once exported, the first receipt's output column no longer reads the not-done mark,
            ' while the unticked second receipt keeps it.
            Assert.NotEqual("未", Ctl(Of TextBox)(frm, "txtColE1").Text)
            Assert.Equal("未", Ctl(Of TextBox)(frm, "txtColE2").Text)
        End Using
        ' The REC layout is order number, line number, four empty fields and quantity. Only A001's
        ' two lines are written.
        Assert.Equal(New String() {"A001,01,,,,,5", "A001,02,,,,,7"}, File.ReadAllLines(out, System.Text.Encoding.GetEncoding("Shift_JIS")))
    End Sub

    ' 印刷の xsd と rpt（app/xsd/9999, app/rpt/9999）を一時フォルダへ、印刷の設定を info へ
    Private Sub UsePrintFiles(ByVal info As IT2ShareInfo.clsShareInfo)
        ' Copies the chain 9999 xsd and rpt files next to the conf folder and points the share
        ' info at them. SYSCONF_FILE is a bare file name.
        Dim repo As String = RepoDir()
        For Each kind As String In New String() {"xsd", "rpt"}
            Directory.CreateDirectory(Path.Combine(dir, kind))
            For Each f In Directory.GetFiles(Path.Combine(repo, "app", kind, "9999"))
                File.Copy(f, Path.Combine(dir, kind, Path.GetFileName(f)))
            Next
        Next
        info.DIR_CHAIN_XSD = Path.Combine(dir, "xsd")
        info.DIR_CHAIN_RPT = Path.Combine(dir, "rpt")
        info.SYSCONF_FILE = "sysconf.xml"
    End Sub

    ' 印刷条件画面をメニューから開き、期間を入れてプレビューする（印刷データを返す）
    Private Function PreviewFromMenu(ByVal info As IT2ShareInfo.clsShareInfo, ByVal menuNo As Integer, ByVal onlyNew As Boolean) As DataTable
        Dim preview As String = Nothing
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 Dim d As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not f.GetType.Name.Contains("MessageBox"))
                                 If d Is Nothing Then Return
                                 tmr.Stop()
                                 preview = d.Text
                                 d.Close()
                             End Sub
        Using guard As New MsgBoxGuard, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(menuNo)
            ' Held as Object so that outPint and ParentDs, which Form does not declare, are
            ' reached by late binding at run time.
            Dim screen As Object = frm
            Dim loaded As Boolean = False
            ' The Load handler is attached before Show, so the assertion below proves that the
            ' screen's load code ran.
            AddHandler frm.Load, Sub() loaded = True
            frm.Show()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Assert.True(loaded)
            Ctl(Of TextBox)(frm, "txtWhere1").Text = "20261201"
            Ctl(Of TextBox)(frm, "txtWhere2").Text = "20261231"
            ' onlyNew controls the new-only radio: True limits the preview to rows that have not
            ' been printed.
            Ctl(Of RadioButton)(frm, "rdoNew").Checked = onlyNew
            tmr.Start()
            ' Calls outPint(1) directly instead of using the toolbar. The preview it opens is
            ' closed by the timer above.
            screen.outPint(1)
            tmr.Dispose()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Assert.Equal("印刷プレビュー", preview)
            ' ParentDs holds the rows sent to the report after padding, so the tests can count
            ' blank lines.
            Return CType(screen.ParentDs, DataSet).Tables(0)
        End Using
    End Function

    '納品明細書の印刷条件：納品日の期間・新規（未印刷）で出荷確定済の明細を引き、伝票ごとに空行で 15 行に揃えてプレビューする
    <Fact>
    Public Sub DeliveryListPrintPreviewsUnprintedConfirmedLines()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        UsePrintFiles(info)
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("SHIP")
        ' Orders 1 and 2 are confirmed, and order 2 is also marked as already printed, so a
        ' new-only preview leaves just A001.
        Assert.Equal(0, eng.executeSQL("UPDATE CK_ORDER_LIST SET CKOL_SHIPFIX_DATE = '2026-12-01 10:00:00', CKOL_STORE_DELV_DATE = '20261203' WHERE CKOL_INDEX IN (1, 2)"))
        Assert.Equal(0, eng.executeSQL("UPDATE CK_ORDER_LIST SET CKOL_DELVPRINT_DATE = '2026-12-01 11:00:00' WHERE CKOL_INDEX = 2"))
        For Each r As String In New String() {"1,'01','商品A',10", "1,'02','商品B',5", "2,'01','商品C',3"}
            Assert.Equal(0, eng.executeSQL("INSERT INTO CK_ORDER_DETAIL (CKOD_INDEX, CKOD_ORDER_LINE_NO, CKOD_ITEM_NAME, CKOD_SHIP_QUANT) VALUES (" & r & ")"))
        Next
        Dim rows As DataTable = PreviewFromMenu(info, 570, True)
        ' A001 has 2 lines and is padded with 13 blank rows to a 15-row slip.
        Assert.Equal(15, rows.Rows.Count)                     '印刷済の A002 は出ない。A001 の 2 行 + 空行 13
        Assert.Equal(New Object() {"商品A", "商品B", DBNull.Value}, Enumerable.Range(0, 3).Select(Function(i) rows.Rows(i)("CKOD_ITEM_NAME")).ToArray())
        Assert.Equal("A001", rows.Rows(14)("CKOL_ORDER_NO"))
        ' A padding row keeps the slip's order number and shows a shipped quantity of 0, while its
        ' item name is null.
        Assert.Equal(0.0, CDbl(rows.Rows(14)("CKOD_SHIP_QUANT")))
    End Sub

    '発注明細書の印刷条件：納品日の期間の受注明細を伝票ごとに 15 行へ揃える（伝票が変われば新しいページ）
    <Fact>
    Public Sub OrderListPrintPadsEachSlipToAPage()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        UsePrintFiles(info)
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("SHIP")
        Assert.Equal(0, eng.executeSQL("UPDATE CK_ORDER_LIST SET CKOL_STORE_DELV_DATE = '20261203' WHERE CKOL_INDEX IN (1, 2)"))
        For Each r As String In New String() {"1,'01','商品A',10", "1,'02','商品B',5", "2,'01','商品C',3"}
            Assert.Equal(0, eng.executeSQL("INSERT INTO CK_ORDER_DETAIL (CKOD_INDEX, CKOD_ORDER_LINE_NO, CKOD_ITEM_NAME, CKOD_QUANT) VALUES (" & r & ")"))
        Next
        ' Both orders have a delivery date, so both slips print. A001 fills rows 0 to 14 (2 lines
        ' + 13 blanks) and A002 starts a new slip at row 15, giving 30 rows.
        Dim rows As DataTable = PreviewFromMenu(info, 571, False)
        Assert.Equal(30, rows.Rows.Count)
        Assert.Equal(New Object() {"A001", "商品A"}, New Object() {rows.Rows(0)("CKOL_ORDER_NO"), rows.Rows(0)("CKOD_ITEM_NAME")})
        Assert.Equal(New Object() {"A001", DBNull.Value}, New Object() {rows.Rows(14)("CKOL_ORDER_NO"), rows.Rows(14)("CKOD_ITEM_NAME")})
        Assert.Equal(New Object() {"A002", "商品C"}, New Object() {rows.Rows(15)("CKOL_ORDER_NO"), rows.Rows(15)("CKOD_ITEM_NAME")})
    End Sub

    '受信一覧の印刷：選択した受信の明細を引き、伝票ごとに 15 行へ揃えて売上一覧をプレビューする
    <Fact>
    Public Sub ReceiveListPrintPreviewsTickedReceipt()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        UsePrintFiles(info)
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("SHIP")
        ' The first receipt holds A001, and a later receipt holds A002 and A003 as two separate
        ' slips.
        For Each r As String In New String() {"'2026/12/01 09:30:00','A001','01',5", "'2026/12/02 08:00:00','A002','01',1", "'2026/12/02 08:00:00','A003','01',2"}
            Assert.Equal(0, eng.executeSQL("INSERT INTO CK_RECEIVING (CKRC_CHAIN_CD, CKRC_USER_CD, CKRC_STATUS, CKRC_RECV_DATE, CKRC_ORDER_NO, CKRC_LINE_NO, CKRC_QUANT) VALUES ('9999', 'U01', '受信', " & r & ")"))
        Next
        Dim preview As String = Nothing
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 Dim d As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not f.GetType.Name.Contains("MessageBox"))
                                 If d Is Nothing Then Return
                                 tmr.Stop()
                                 preview = d.Text
                                 d.Close()
                             End Sub
        Using guard As New MsgBoxGuard, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(5)
            frm.Show()
            Application.DoEvents()
            ' Row 2 is the later receipt, so its two slips are the ones previewed.
            Ctl(Of CheckBox)(frm, "chkColA2").Checked = True
            tmr.Start()
            Click(Ctl(Of ToolBar)(frm, "ctlToolBer1"), Ctl(Of ToolBar)(frm, "ctlToolBer1").Buttons(1))
            tmr.Dispose()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Assert.Equal("印刷プレビュー", preview)
            ' ParentDs is a non-public field of FrmReceiveList, so it is read by reflection once
            ' the preview has closed.
            Dim ds As DataSet = CType(GetType(GalnoVex.FrmReceiveList).GetField("ParentDs", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(frm), DataSet)
            Dim rows As DataTable = ds.Tables(0)
            Assert.Equal(30, rows.Rows.Count)                     '2 伝票 × 15 行
            ' A002 fills rows 0 to 14 (its one line plus blanks) and A003 starts at row 15. The
            ' padding row at 14 has an empty line number.
            Assert.Equal(New Object() {"A002", "A002", "A003"}, New Object() {rows.Rows(0)("CKRC_ORDER_NO"), rows.Rows(14)("CKRC_ORDER_NO"), rows.Rows(15)("CKRC_ORDER_NO")})
            Assert.Equal("", rows.Rows(14)("CKRC_LINE_NO").ToString)
        End Using
    End Sub

    '受信一覧：開いている間に受信が増えても、印刷後の再検索でチェックは同じ受信に残る（位置でなく受信日時で引き継ぐ）
    <Fact>
    Public Sub ReceiveListKeepsTicksOnTheSameReceiptWhenRowsChange()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        UsePrintFiles(info)
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("SHIP")
        ' Two receipts are seeded, and the second one is ticked while the screen is open.
        For Each r As String In New String() {"'2026/12/01 09:30:00','A001','01',5", "'2026/12/02 08:00:00','A002','01',1"}
            Assert.Equal(0, eng.executeSQL("INSERT INTO CK_RECEIVING (CKRC_CHAIN_CD, CKRC_USER_CD, CKRC_STATUS, CKRC_RECV_DATE, CKRC_ORDER_NO, CKRC_LINE_NO, CKRC_QUANT) VALUES ('9999', 'U01', '受信', " & r & ")"))
        Next
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 Dim d As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not f.GetType.Name.Contains("MessageBox"))
                                 If d Is Nothing Then Return
                                 tmr.Stop()
                                 d.Close()
                             End Sub
        Using guard As New MsgBoxGuard, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(5)
            frm.Show()
            Application.DoEvents()
            Ctl(Of CheckBox)(frm, "chkColA2").Checked = True
            '別の受信が届く（一覧の先頭に並ぶ）
            Assert.Equal(0, eng.executeSQL("INSERT INTO CK_RECEIVING (CKRC_CHAIN_CD, CKRC_USER_CD, CKRC_STATUS, CKRC_RECV_DATE, CKRC_ORDER_NO, CKRC_LINE_NO, CKRC_QUANT) VALUES ('9999', 'U01', '受信', '2026/11/30 07:00:00','A000','01',3)"))
            tmr.Start()
            ' Previewing re-runs the search. The tick must follow the receipt time to row 3 and
            ' must not stay at position 2.
            Click(Ctl(Of ToolBar)(frm, "ctlToolBer1"), Ctl(Of ToolBar)(frm, "ctlToolBer1").Buttons(1))
            tmr.Dispose()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Assert.False(frm.IsDisposed)
            ' Row 3 now shows the ticked receipt's time, and only chkColA3 is checked.
            Assert.Equal("2026/12/02 08:00:00", Ctl(Of TextBox)(frm, "txtColB3").Text)
            Assert.Equal(New Boolean() {False, False, True}, New Boolean() {Ctl(Of CheckBox)(frm, "chkColA1").Checked, Ctl(Of CheckBox)(frm, "chkColA2").Checked, Ctl(Of CheckBox)(frm, "chkColA3").Checked})
        End Using
    End Sub

    '発注データ送信：送信結果（CK_OBMEBEX_RESULT.xml）を新しい順に一覧に出す
    <Fact>
    Public Sub OrderUploadListsLastResultsNewestFirst()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        ' Writes the result file the screen reads from DIR_MDB. The data set is named NewDataSet
        ' and the table Table1, with the send time and CKOL_EXTRA_NUM3 columns.
        Dim res As New DataSet("NewDataSet")
        Dim t As New DataTable("Table1")
        t.Columns.Add("CKOL_SHIPSEND_DATE")
        t.Columns.Add("CKOL_EXTRA_NUM3")
        t.Rows.Add("2026-12-01 09:00:00", "1280")
        t.Rows.Add("2026-12-02 09:00:00", "256")
        res.Tables.Add(t)
        res.WriteXml(Path.Combine(info.DIR_MDB, "CK_OBMEBEX_RESULT.xml"))
        Using guard As New MsgBoxGuard, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(566)
            frm.Show()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Assert.Equal("発注データ送信", frm.Text)
            ' The list is newest first. Row 1 is the later time with "256", row 2 is the earlier
            ' time, and row 3 is hidden because only two results exist.
            Assert.Equal(New String() {"2026-12-02 09:00:00", "256", "2026-12-01 09:00:00"}, New String() {Ctl(Of TextBox)(frm, "txtColB1").Text, Ctl(Of TextBox)(frm, "txtColC1").Text, Ctl(Of TextBox)(frm, "txtColB2").Text})
            Assert.False(Ctl(Of TextBox)(frm, "txtColB3").Visible)
        End Using
    End Sub

    '発注データ送信：出荷ファイル（出荷送信と同じ B / C / D レコード、仕入先・配送事業所は出荷送信の固定値）を取り込んで出荷数量・確定日を戻し、FILE 手順で送って結果を残す
    <Fact>
    Public Sub OrderUploadImportsShipmentFileAndSends()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        Dim cx As New DranoVel.clsCommXml(info.DIR_CHAIN_XML, info.USER_CODE)
        cx.initCiDs()
        cx.initUcDs()
        Assert.True(cx.setUserProtocol("FILE"))
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("SHIP")
        ' Order 1 is given the confirm, delivery, buyer, seller and office values that
        ' OutputDS2FIX_Shipment writes into its records.
        Assert.Equal(0, eng.executeSQL("UPDATE CK_ORDER_LIST SET CKOL_SHIPFIX_DATE = '2026-12-01 10:00:00', CKOL_STORE_DELV_DATE = '20261203', CKOL_DELV_DATE = '20261203', CKOL_BUYER_CD = '4902345000003', CKOL_SELLER_CD = 'U01', CKOL_DELV_JIGYO_CD = '1610', CKOL_BUYER_JIGYO_CD = 'K1' WHERE CKOL_INDEX = 1"))
        Assert.Equal(0, eng.executeSQL("INSERT INTO CK_ORDER_DETAIL (CKOD_INDEX, CKOD_ORDER_NO, CKOD_ORDER_LINE_NO, CKOD_JAN_CD, CKOD_QUANT, CKOD_SHIP_QUANT) VALUES (1, 'A001', '01', '4901234567894', 10, 7)"))
        Dim ds As New DataSet
        ' The upload file is built from the joined list-and-detail row, the same shape the
        ' case-shipment test passes by hand, with shipped quantity 7.
        Assert.True(eng.getDataDataSet(ds, "CK_ORDER_LIST", "SELECT * FROM CK_ORDER_LIST INNER JOIN CK_ORDER_DETAIL ON CKOD_INDEX = CKOL_INDEX WHERE CKOL_INDEX = 1"))
        Dim upload As String = Path.Combine(dir, "CKShip.dat")
        Using frm As New GalnoVex.FrmShipTrans(info)
            Assert.True(frm.OutputDS2FIX_Shipment(ds, upload))
        End Using
        ' The confirm date is cleared and the shipped quantity overwritten with 10, so only a
        ' successful import can bring back the confirm date and the quantity 7. The UPDATE has no
        ' WHERE, but only one detail row exists.
        Assert.Equal(0, eng.executeSQL("UPDATE CK_ORDER_LIST SET CKOL_SHIPFIX_DATE = NULL WHERE CKOL_INDEX = 1"))
        Assert.Equal(0, eng.executeSQL("UPDATE CK_ORDER_DETAIL SET CKOD_SHIP_QUANT = 10"))
        ' AnswerYes makes the guard click Yes on the screen's confirmation. That is why two
        ' messages are expected: the question first, then the completion notice.
        Using guard As New MsgBoxGuard With {.AnswerYes = True}, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(566)
            frm.Show()
            Application.DoEvents()
            Ctl(Of TextBox)(frm, "txtFilePath").Text = upload
            Ctl(Of Button)(frm, "Button1").PerformClick()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 2 AndAlso guard.Shown(1).Contains("ファイル送信処理が完了しました"), String.Join("|", guard.Shown))
            ' Row 1 of the result list must show the uploaded file's length in bytes, as
            ' FileInfo.Length reports it.
            Assert.Equal(CStr(New FileInfo(upload).Length), Ctl(Of TextBox)(frm, "txtColC1").Text)
        End Using
        Dim r As New DataSet
        Assert.True(eng.getDataDataSet(r, "R", "SELECT CKOL_SHIPFIX_DATE, CKOD_SHIP_QUANT FROM CK_ORDER_LIST INNER JOIN CK_ORDER_DETAIL ON CKOD_INDEX = CKOL_INDEX WHERE CKOL_INDEX = 1"))
        Assert.False(IsDBNull(r.Tables(0).Rows(0)("CKOL_SHIPFIX_DATE")))
        Assert.Equal(7L, CLng(r.Tables(0).Rows(0)("CKOD_SHIP_QUANT")))
    End Sub

    '発注一覧：受信・出荷場所・納品日ごとの一覧から、チェックした行の明細だけを固定長の CSV（ケース納品はケース数、他はピース数）に出し出力日を入れる
    <Fact>
    Public Sub OrderListCsvExportsTickedRowsFixedWidth()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("SHIP")
        ' Orders 1 and 2 get different receipt times, shipping places and delivery dates, so each
        ' forms its own list row.
        Assert.Equal(0, eng.executeSQL("UPDATE CK_ORDER_LIST SET CKOL_RECV_DATE = '2026/12/01 09:30:00', CKOL_SHIP_PLACE = 'P1', CKOL_STORE_DELV_DATE = '20261203' WHERE CKOL_INDEX = 1"))
        Assert.Equal(0, eng.executeSQL("UPDATE CK_ORDER_LIST SET CKOL_RECV_DATE = '2026/12/02 08:00:00', CKOL_SHIP_PLACE = 'P2', CKOL_STORE_DELV_DATE = '20261204' WHERE CKOL_INDEX = 2"))
        For Each r As String In New String() {"1,'01','4901234567894',12", "1,'02','4901234567900',5", "2,'01','4901234567917',3"}
            Assert.Equal(0, eng.executeSQL("INSERT INTO CK_ORDER_DETAIL (CKOD_INDEX, CKOD_ORDER_LINE_NO, CKOD_JAN_CD, CKOD_QUANT) VALUES (" & r & ")"))
        Next
        Dim out As String = Path.Combine(dir, "obmebex.csv")
        Using guard As New MsgBoxGuard, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(565)
            frm.Show()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            ' Row 1 is order 1's group. The receipt time is shown in hyphenated form although it
            ' was stored with slashes, and the output mark reads not-done.
            Assert.Equal(New String() {"2026-12-01 09:30:00", "P1", "未"}, New String() {Ctl(Of TextBox)(frm, "txtColB1").Text, Ctl(Of TextBox)(frm, "txtColC1").Text, Ctl(Of TextBox)(frm, "txtColE1").Text})
            Ctl(Of CheckBox)(frm, "chkSel1").Checked = True
            Ctl(Of TextBox)(frm, "txtFilePath").Text = out
            ' Only row 1 is ticked, so just A001's two lines are exported, and row 2 keeps its
            ' not-done mark.
            Ctl(Of Button)(frm, "Button1").PerformClick()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 1 AndAlso guard.Shown(0).Contains("ファイル出力処理が完了しました"), String.Join("|", guard.Shown))
            Assert.Equal("済", Ctl(Of TextBox)(frm, "txtColE1").Text)
            Assert.Equal("未", Ctl(Of TextBox)(frm, "txtColE2").Text)
        End Using
        Dim lines() As String = File.ReadAllLines(out, System.Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.Equal(2, lines.Length)                                 'A001 の 2 行だけ
        ' Fixed-width output: both lines must have the same length whatever the values.
        Assert.Equal(lines(0).Length, lines(1).Length)
        Assert.StartsWith("10110000", lines(0))
        Assert.Contains("4901234567894", lines(0))
        ' Quantity 12 is written as six zero-padded digits, "000012".
        Assert.Contains("000012", lines(0))                           'ケース以外（納品形態 2）はピースの発注数
    End Sub

    '発注一覧の印刷：チェックした行の明細で発注集計表をプレビューする（プレビューだけなら印刷日は入らない）
    <Fact>
    Public Sub OrderListPreviewShowsTickedRowsReport()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        UsePrintFiles(info)
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("SHIP")
        Assert.Equal(0, eng.executeSQL("UPDATE CK_ORDER_LIST SET CKOL_RECV_DATE = '2026/12/01 09:30:00', CKOL_SHIP_PLACE = 'P1' WHERE CKOL_INDEX = 1"))
        Assert.Equal(0, eng.executeSQL("INSERT INTO CK_ORDER_DETAIL (CKOD_INDEX, CKOD_ORDER_LINE_NO, CKOD_ITEM_NAME, CKOD_QUANT) VALUES (1, '01', '商品A', 12)"))
        Dim preview As String = Nothing
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 Dim d As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not f.GetType.Name.Contains("MessageBox"))
                                 If d Is Nothing Then Return
                                 tmr.Stop()
                                 preview = d.Text
                                 d.Close()
                             End Sub
        Using guard As New MsgBoxGuard, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(565)
            frm.Show()
            Application.DoEvents()
            Ctl(Of CheckBox)(frm, "chkSel1").Checked = True
            tmr.Start()
            ' Button 1 is preview. After the preview closes, the list's print-date column must
            ' still read not-done.
            Click(Ctl(Of ToolBar)(frm, "ToolBar1"), Ctl(Of ToolBar)(frm, "ToolBar1").Buttons(1))
            tmr.Dispose()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Assert.Equal("印刷プレビュー", preview)
            Assert.Equal("未", Ctl(Of TextBox)(frm, "txtColD1").Text)
        End Using
    End Sub

    '発注一覧の印刷ボタン：プレビューを印刷せずに閉じたら印刷日は入らない
    <Fact>
    Public Sub OrderListPrintClosedUnprintedLeavesRowsUnprinted()
        Dim info As IT2ShareInfo.clsShareInfo = ShipSystem()
        UsePrintFiles(info)
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("SHIP")
        Assert.Equal(0, eng.executeSQL("UPDATE CK_ORDER_LIST SET CKOL_RECV_DATE = '2026/12/01 09:30:00', CKOL_SHIP_PLACE = 'P1' WHERE CKOL_INDEX = 1"))
        Assert.Equal(0, eng.executeSQL("INSERT INTO CK_ORDER_DETAIL (CKOD_INDEX, CKOD_ORDER_LINE_NO, CKOD_ITEM_NAME, CKOD_QUANT) VALUES (1, '01', '商品A', 12)"))
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 Dim d As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not f.GetType.Name.Contains("MessageBox"))
                                 If d Is Nothing Then Return
                                 tmr.Stop()
                                 d.Close()
                             End Sub
        Using guard As New MsgBoxGuard, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(565)
            frm.Show()
            Application.DoEvents()
            Ctl(Of CheckBox)(frm, "chkSel1").Checked = True
            tmr.Start()
            ' Button 0 is print. The same modal-closing timer shuts its preview without printing,
            ' and the print-date column must stay not-done.
            Click(Ctl(Of ToolBar)(frm, "ToolBar1"), Ctl(Of ToolBar)(frm, "ToolBar1").Buttons(0))
            tmr.Dispose()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Assert.Equal("未", Ctl(Of TextBox)(frm, "txtColD1").Text)
        End Using
    End Sub

End Class
