' Tests the screen-definition layer. Helpers write throwaway screen-definition XML into temp
' folders. clsScreenCtl reads each file with initScreen and applies it to a MultiRow grid or to
' the text boxes in a group box. The tests then check templates, conditional colors and the
' per-cell validators, which they reach by typing through the grid's inner DataGridView.
' MakeOrderSystem also builds a temp order database, engine config and SQL definitions, seeds four
' rows, and returns a clsShareInfo. List and detail subclasses of frmBaseListMR and
' frmBaseDetailsMR use it to search, display, validate, save and step through orders. MsgBoxGuard
' runs beside these form tests and closes and records message boxes, so that nothing blocks and
' unexpected messages surface in assertions.
Imports System.IO
Imports GarleDex
Imports GrapeCity.Win.MultiRow
Imports Xunit

Public Class GarleDexTests

    ' 画面定義XML（テスト用に作る）
    Private Shared Function WriteScreenXml(ByVal body As String) As String
        ' A GUID folder for each call keeps tests from sharing or overwriting each other's
        ' definition files.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "garledex_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Dim p As String = Path.Combine(dir, "DISP_TEST.xml")
        ' The fixed title テスト画面 is what ScreenControllerSetsGroupControlsFromScreenXml reads back
        ' through getMyTitle.
        File.WriteAllText(p, "<?xml version=""1.0"" encoding=""utf-8""?><DISP><TITLE><TITLE_NAME>テスト画面</TITLE_NAME></TITLE>" & body & "</DISP>")
        Return p
    End Function

    ''' <summary>
    ''' Every column goes to grid MrTmpl_List1 as column type 0 with DB column type 0. The two-digit
    ''' COL_NO is what the tests later address as Txt_Cell2, HeaderCell2 and so on, and props is
    ''' inserted as is.
    ''' </summary>
    Private Shared Function GridCol(ByVal colNo As String, ByVal title As String, ByVal props As String) As String
        Return "<GRID_DATA_BIND><GRID_NAME>MrTmpl_List1</GRID_NAME><COL_NO>" & colNo & "</COL_NO><COL_TYPE>0</COL_TYPE><CELL_TITLE>" & title & "</CELL_TITLE><DB_COLUMN_TYPE>0</DB_COLUMN_TYPE>" & props & "</GRID_DATA_BIND>"
    End Function

    Private Shared Function Prop(ByVal name As String, ByVal value As String) As String
        Return "<COL_PROPERTY><COL_PROPERTY_NAME>" & name & "</COL_PROPERTY_NAME><COL_PROPERTY_VALUE>" & value & "</COL_PROPERTY_VALUE></COL_PROPERTY>"
    End Function

    ' 一覧テンプレートを画面定義どおりに組んだ MultiRow グリッド（フォーム上に表示）
    Private Shared Function MakeGrid(ByVal frm As Form, ByVal tbl As DataTable) As IT2EXECMultiRow.GcMultiRow
        ' Column 02 is required and at most 3 characters long. Column 03 must lie between 1 and
        ' 100 and turns yellow when its text matches ^7$. Column 04 must be a date.
        Dim xml As String = WriteScreenXml( _
            GridCol("02", "コード", Prop("MUSTBE", "TRUE") & Prop("MAX_LENGTH", "3")) & _
            GridCol("03", "数量", Prop("MAX_VALUE", "100") & Prop("MIN_VALUE", "1") & _
                "<CONDITION_SETTING><CONDITON_VALUE>^7$</CONDITON_VALUE><CONDITON_BACKCOLOR>Yellow</CONDITON_BACKCOLOR></CONDITION_SETTING>") & _
            GridCol("04", "日付", Prop("DATE", "TRUE")))
        Dim scr As New clsScreenCtl()
        scr.initScreen(xml)
        Dim grid As New IT2EXECMultiRow.GcMultiRow
        grid.Dock = DockStyle.Fill
        frm.Controls.Add(grid)
        ' The grid name passed here must match GRID_NAME in the XML, or the column definitions
        ' would not be found for this template.
        scr.setMultiRow(grid, New mrTmpl_List, tbl, "MrTmpl_List1", "")
        ' The data source is bound only after setMultiRow has applied the template, so the cells'
        ' DataField settings are in place when rows are created.
        grid.DataSource = tbl
        frm.Show()
        ' Showing the form and pumping messages creates the grid's controls and rows before the
        ' tests reach into grid.Controls(0).
        Application.DoEvents()
        Return grid
    End Function

    ' 利用者の入力と同じ道：セルを選び、編集して確定する
    Private Shared Sub TypeInto(ByVal grid As IT2EXECMultiRow.GcMultiRow, ByVal row As Integer, ByVal cellName As String, ByVal text As String)
        ' The tests rely on the grid's first child being a DataGridView. A MultiRow cell's
        ' CellIndex is used as that view's column index.
        Dim dgv As DataGridView = CType(grid.Controls(0), DataGridView)
        dgv.CurrentCell = dgv(grid.Rows(row).Cells(cellName).CellIndex, row)
        ' Entering edit mode, replacing the editor text and ending the edit commits the value the
        ' way a keyboard user would, so cell validation and the write-back to the table both run.
        dgv.BeginEdit(True)
        dgv.EditingControl.Text = text
        dgv.EndEdit()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The table has eleven columns, Column1 to Column11, but only the first four are filled. Row
    ''' 1's quantity of 7 matches the ^7$ condition and row 0's quantity of 5 does not.
    ''' </summary>
    Private Shared Function ListTable() As DataTable
        Dim tbl As New DataTable("Table1")
        For i As Integer = 1 To 11
            tbl.Columns.Add("Column" & i)
        Next
        tbl.Rows.Add(New Object() {"", "A01", "5", "20240101"})
        tbl.Rows.Add(New Object() {"", "B02", "7", "20240202"})
        Return tbl
    End Function

    <Fact>
    Public Sub ScreenControllerBuildsMultiRowGridFromScreenXml()
        Using frm As New Form
            Dim tbl As DataTable = ListTable()
            Dim grid As IT2EXECMultiRow.GcMultiRow = MakeGrid(frm, tbl)
            Assert.Equal(2, grid.Rows.Count)
            Assert.Equal("B02", grid.Rows(1).Cells("Txt_Cell2").Value)
            Assert.Equal("コード", grid.Template.ColumnHeaders(0).Cells("HeaderCell2").Value)
            Assert.Equal("Column3", grid.Template.Row.Cells("Txt_Cell3").DataField)
            ' The required (MUSTBE) code column is expected to get a pink background from the
            ' template.
            Assert.Equal(Color.Pink, grid.Template.Row.Cells("Txt_Cell2").Style.BackColor)
            ' 条件付きスタイル：条件に合う行だけ色が変わる
            Dim dgv As DataGridView = CType(grid.Controls(0), DataGridView)
            Dim back As Color
            ' The handler keeps the background of the last cell formatted. Reading FormattedValue
            ' raises CellFormatting, so back then describes exactly the cell just read.
            AddHandler dgv.CellFormatting, Sub(sender As Object, e As DataGridViewCellFormattingEventArgs) back = e.CellStyle.BackColor
            Dim col As Integer = grid.Rows(0).Cells("Txt_Cell3").CellIndex
            ' Only the side effect matters here; v itself is never checked.
            Dim v As Object = dgv(col, 1).FormattedValue
            Assert.Equal(Color.Yellow.ToArgb, back.ToArgb)
            v = dgv(col, 0).FormattedValue
            Assert.NotEqual(Color.Yellow.ToArgb, back.ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub MultiRowValidatorsFlagBadCellsAndClearWhenMended()
        Using frm As New Form
            Dim tbl As DataTable = ListTable()
            Dim grid As IT2EXECMultiRow.GcMultiRow = MakeGrid(frm, tbl)
            TypeInto(grid, 0, "Txt_Cell2", "ABCD")      '最大文字数超過
            Assert.Equal(1, grid.ValidateErrorCount)
            TypeInto(grid, 0, "Txt_Cell2", "")          '必須未入力
            ' The count stays 1 after the cell changes from a length error to a required error, so
            ' re-editing a cell replaces its earlier error instead of adding a second one.
            Assert.Equal(1, grid.ValidateErrorCount)
            TypeInto(grid, 0, "Txt_Cell2", "A1")
            Assert.False(grid.ValidateError)
            TypeInto(grid, 1, "Txt_Cell3", "500")       '範囲外
            Assert.True(grid.ValidateError)
            ' 100 is exactly MAX_VALUE and passes, so the upper bound counts as valid.
            TypeInto(grid, 1, "Txt_Cell3", "100")
            Assert.Equal(0, grid.ValidateErrorCount)
            TypeInto(grid, 1, "Txt_Cell4", "20050231")  '存在しない日付
            Assert.Equal(1, grid.ValidateErrorCount)
            TypeInto(grid, 1, "Txt_Cell4", "051002")    '6桁は8桁に直して書き戻す
            Assert.Equal(0, grid.ValidateErrorCount)
            ' The six-digit 051002 was widened to 20051002 and reached the bound DataTable, not
            ' just the screen.
            Assert.Equal("20051002", tbl.Rows(1)("Column4"))
            Assert.Equal("A1", tbl.Rows(0)("Column2"))
        End Using
    End Sub

    ' 記録した検証エラーの行・セル・検証名を引ける（キーは 行:セル:検証名）
    <Fact>
    Public Sub MultiRowValidatorErrorNamesTheFailedCheck()
        Using frm As New Form
            Dim tbl As DataTable = ListTable()
            Dim grid As IT2EXECMultiRow.GcMultiRow = MakeGrid(frm, tbl)
            TypeInto(grid, 1, "Txt_Cell2", "ABCD")      '最大文字数超過
            Assert.Equal(1, grid.ValidateErrorCount)
            ' Entry 0 is the only recorded error. It points at row 1, the row just typed into.
            Assert.Equal(1, grid.GetValidateErrorRowIndex(0))
            Assert.Equal(grid.Rows(1).Cells("Txt_Cell2").CellIndex, grid.GetValidateErrorCellIndex(0))
            ' The recorded name is the COL_PROPERTY_NAME from the XML, here MAX_LENGTH.
            Assert.Equal("MAX_LENGTH", grid.GetValidateErrorName(0))
        End Using
    End Sub

    <Fact>
    Public Sub ScreenControllerSetsGroupControlsFromScreenXml()
        ' Properties are matched to controls by OBJ_NAME. txtQty gets only TEXTMODE, so its MustBe
        ' must stay False.
        Dim xml As String = WriteScreenXml( _
            "<OBJ_PROPERTY><OBJ_NAME>txtCode</OBJ_NAME><PROPERTY_NAME>MAXLENGTH</PROPERTY_NAME><PROPERTY_VALUE>5</PROPERTY_VALUE></OBJ_PROPERTY>" & _
            "<OBJ_PROPERTY><OBJ_NAME>txtCode</OBJ_NAME><PROPERTY_NAME>MUSTBE</PROPERTY_NAME><PROPERTY_VALUE>True</PROPERTY_VALUE></OBJ_PROPERTY>" & _
            "<OBJ_PROPERTY><OBJ_NAME>txtQty</OBJ_NAME><PROPERTY_NAME>TEXTMODE</PROPERTY_NAME><PROPERTY_VALUE>1</PROPERTY_VALUE></OBJ_PROPERTY>")
        Dim scr As New clsScreenCtl()
        scr.initScreen(xml)
        Assert.Equal("テスト画面", scr.getMyTitle)
        Using grp As New GroupBox
            grp.Name = "grpHead"
            Dim txtCode As New WeldeVio.IT2EXCtextBox
            txtCode.Name = "txtCode"
            Dim txtQty As New WeldeVio.IT2EXCtextBox
            txtQty.Name = "txtQty"
            grp.Controls.Add(txtCode)
            grp.Controls.Add(txtQty)
            ' Settings reach the text boxes only through their Name inside the group box, so names
            ' that differ from OBJ_NAME would leave the defaults in place.
            scr.setGroupBoxAllObjectProperty(grp, False)
            Assert.Equal(5, txtCode.MaxLength)
            Assert.True(txtCode.MustBe)
            Assert.Equal(1, txtQty.TextMode)
            Assert.False(txtQty.MustBe)
        End Using
    End Sub

    ' 画面が出すメッセージボックスを閉じて記録する（テストが止まらないように）
    Private Class MsgBoxGuard
        Implements IDisposable
        ''' <summary>
        ''' Holds the text of each closed box. It can still be read after Dispose, which only stops
        ''' the timer.
        ''' </summary>
        Public ReadOnly Shown As New List(Of String)
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread whenever messages are pumped. That includes
        ''' the loop of a modal box that is waiting for input, so such a box gets closed instead of
        ''' hanging the test.
        ''' </summary>
        Private WithEvents tmr As New Timer With {.Interval = 50}
        Public Sub New()
            tmr.Start()
        End Sub
        Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
            ' The list is copied first because closing a form changes Application.OpenForms while
            ' the loop is still walking it.
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                If f.GetType.Name.Contains("MessageBox") Then
                    ' Every private string field of the box is joined with spaces, so the recorded
                    ' text may include more than the message body, such as a caption.
                    Shown.Add(String.Join(" ", f.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
                        .Where(Function(fi) fi.FieldType Is GetType(String)).Select(Function(fi) CStr(fi.GetValue(f)))))
                    f.Close()
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            tmr.Stop()
        End Sub
    End Class

    ' 受注データベースと画面定義を一時フォルダに作り、画面の共有情報を返す
    Private Shared Function MakeOrderSystem(ByVal screenXml As String) As IT2ShareInfo.clsShareInfo
        ' The conf subfolder is named C01 to match the CHAIN_CODE set on the share info below.
        Dim root As String = Path.Combine(Path.GetTempPath(), "garledex_" & Guid.NewGuid.ToString("N"))
        Dim conf As String = Path.Combine(root, "conf", "C01")
        Dim mdb As String = Path.Combine(root, "mdb")
        Directory.CreateDirectory(conf)
        Directory.CreateDirectory(mdb)
        Dim repo As String = AppDomain.CurrentDomain.BaseDirectory
        ' Climbs up from the test binaries until it finds the folder that holds
        ' app/mdb/IT2history.sql.
        Do Until File.Exists(Path.Combine(repo, "app", "mdb", "IT2history.sql"))
            repo = Path.GetDirectoryName(repo.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        File.Copy(Path.Combine(repo, "app", "mdb", "IT2history.sql"), Path.Combine(mdb, "IT2history.sql"))
        File.WriteAllText(Path.Combine(mdb, "ORDERS.sql"), "CREATE TABLE ORDERS (OD_NO TEXT(10) PRIMARY KEY, OD_CHAIN_CD TEXT(10), OD_USER_CD TEXT(10), OD_DATE TEXT(8), OD_QTY INTEGER, OD_NOTE TEXT(20));")
        ' DB_DEFAULT_WHERE names the chain and user columns of ORDERS. Because of this, order B001
        ' of chain C02 never appears in results for chain C01. Engine ORDERS reads its statements
        ' from orders_sql.xml against DB key ORD.
        File.WriteAllText(Path.Combine(mdb, "sysconf.xml"), _
            "<SYSCONF><DB_CONTROL><DB_KEY>ORD</DB_KEY><MDB_FILE>ORDERS.mdb</MDB_FILE></DB_CONTROL>" & _
            "<DB_DEFAULT_WHERE><TABLE_KEY>ORDERS</TABLE_KEY><CHAIN_COLUMN>OD_CHAIN_CD</CHAIN_COLUMN><USER_COLUMN>OD_USER_CD</USER_COLUMN></DB_DEFAULT_WHERE>" & _
            "<DB_ENGINE><ENGINE_NAME>ORDERS</ENGINE_NAME><SQL_FILE_NAME>orders_sql.xml</SQL_FILE_NAME><DB_KEY>ORD</DB_KEY></DB_ENGINE></SYSCONF>")
        ' ORDER_LIST is sorted by OD_NO for the list grid, and ORDER_ONE selects the same columns
        ' without a sort. ORDER_UPD names only the table, because the update statement is built
        ' from hash tables.
        File.WriteAllText(Path.Combine(mdb, "orders_sql.xml"), _
            "<SQL_DEFINE><SQL><SQL_ID>ORDER_LIST</SQL_ID><TABLE_NAME>ORDERS</TABLE_NAME><SELECT>OD_NO, OD_DATE, OD_QTY, OD_NOTE</SELECT><ORDER_BY>OD_NO</ORDER_BY></SQL>" & _
            "<SQL><SQL_ID>ORDER_ONE</SQL_ID><TABLE_NAME>ORDERS</TABLE_NAME><SELECT>OD_NO, OD_DATE, OD_QTY, OD_NOTE</SELECT></SQL>" & _
            "<SQL><SQL_ID>ORDER_UPD</SQL_ID><TABLE_NAME>ORDERS</TABLE_NAME></SQL></SQL_DEFINE>")
        ' The file name DISP_TEST matches the DISPLAY_ID that OrderList and OrderDetails set, and
        ' USE_ENGINE ties the screen to the ORDERS engine.
        File.WriteAllText(Path.Combine(conf, "DISP_TEST.xml"), "<?xml version=""1.0"" encoding=""utf-8""?><DISP><TITLE><TITLE_NAME>受注</TITLE_NAME></TITLE><DBCONTROL><USE_ENGINE>ORDERS</USE_ENGINE></DBCONTROL>" & screenXml & "</DISP>")

        Dim info As New IT2ShareInfo.clsShareInfo()
        info.CHAIN_CODE = "C01"
        info.USER_CODE = "U01"
        info.DIR_CHAIN_XML = conf
        info.DIR_MDB = mdb
        ' Steps run in this order: the history DB is opened after DIR_MDB is set, and setEngine
        ' must succeed before getEngine can return ORDERS.
        info.setHistoryDBOpen()
        info.DBECTL = New ZenmeRa.clsDBEngineCtl(Path.Combine(mdb, "sysconf.xml"))
        info.DBECTL.setMDBPath(mdb)
        info.DBECTL.setSQLPath(mdb)
        Assert.True(info.DBECTL.setEngine())
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("ORDERS")
        Assert.True(eng.engineStart())
        ' A001 and A002 are 2024 orders of chain C01. A003 is dated 20231231, outside a 2024
        ' search. B001 belongs to chain C02. executeSQL returning 0 is treated as success.
        For Each r As String In New String() {"'A001','C01','U01','20240105',3,'x'", "'A002','C01','U01','20240210',5,'y'", _
                                             "'A003','C01','U01','20231231',7,'z'", "'B001','C02','U01','20240105',9,'w'"}
            Assert.Equal(0, eng.executeSQL("INSERT INTO ORDERS (OD_NO, OD_CHAIN_CD, OD_USER_CD, OD_DATE, OD_QTY, OD_NOTE) VALUES (" & r & ")"))
        Next
        Return info
    End Function

    ' 一覧画面（002/054 の一覧と同じく明細遷移を上書きする）
    Private Class OrderList
        Inherits frmBaseListMR
        ''' <summary>
        ''' gotoDetailsForm is overridden to record the key it receives instead of opening a detail
        ''' form.
        ''' </summary>
        Public DetailKeys As New List(Of String)
        Public Sub New(ByVal info As IT2ShareInfo.clsShareInfo)
            MyBase.New(info)
            ' DISPLAY_ID is set after the base constructor, so it is in place for MakeInitDisplay,
            ' which the test calls later.
            DISPLAY_ID = "DISP_TEST"
        End Sub
        Public Overrides Sub gotoDetailsForm(ByVal strDetailKeyNo As String)
            DetailKeys.Add(strDetailKeyNo)
        End Sub
    End Class

    ''' <summary>
    ''' The column type and the bind fragment go in as given. Type 1 is used for the button column
    ''' that the test addresses as Btn_Cell1.
    ''' </summary>
    Private Shared Function ListGridCol(ByVal colNo As String, ByVal colType As String, ByVal bind As String) As String
        Return "<GRID_DATA_BIND><GRID_NAME>MrTmpl_List1</GRID_NAME><COL_NO>" & colNo & "</COL_NO><COL_TYPE>" & colType & "</COL_TYPE>" & bind & "</GRID_DATA_BIND>"
    End Function

    <Fact>
    Public Sub ListBaseFillsGridFromEngineByScreenConditionsAndOpensDetail()
        ' Both date boxes bind to OD_DATE to form a from/to range. Column 01 is a button with the
        ' fixed text 明細, and OD_QTY is bound as numeric type 1.
        Dim info As IT2ShareInfo.clsShareInfo = MakeOrderSystem( _
            "<SINGLE_DATA_BIND><OBJ_NAME>txtDateFrom</OBJ_NAME><DB_COLUMN_NAME>OD_DATE</DB_COLUMN_NAME><DB_COLUMN_TYPE>0</DB_COLUMN_TYPE></SINGLE_DATA_BIND>" & _
            "<SINGLE_DATA_BIND><OBJ_NAME>txtDateTo</OBJ_NAME><DB_COLUMN_NAME>OD_DATE</DB_COLUMN_NAME><DB_COLUMN_TYPE>0</DB_COLUMN_TYPE></SINGLE_DATA_BIND>" & _
            "<GRID_SETTING><GRID_NAME>MrTmpl_List1</GRID_NAME><GRID_DATA_SQL_ID>ORDER_LIST</GRID_DATA_SQL_ID><GRID_DATA_DBENGINE>ORDERS</GRID_DATA_DBENGINE><GRID_DB_COL_UNIQ_KEY>OD_NO</GRID_DB_COL_UNIQ_KEY></GRID_SETTING>" & _
            ListGridCol("01", "1", "<BIND_TYPE>2</BIND_TYPE><DEFAULT_VALUE>明細</DEFAULT_VALUE>") & _
            ListGridCol("02", "0", "<BIND_TYPE>1</BIND_TYPE><DB_COLUMN_NAME>OD_NO</DB_COLUMN_NAME>" & Prop("READONLY", "TRUE")) & _
            ListGridCol("03", "0", "<BIND_TYPE>1</BIND_TYPE><DB_COLUMN_NAME>OD_DATE</DB_COLUMN_NAME>") & _
            ListGridCol("04", "0", "<BIND_TYPE>1</BIND_TYPE><DB_COLUMN_NAME>OD_QTY</DB_COLUMN_NAME><DB_COLUMN_TYPE>1</DB_COLUMN_TYPE>"))
        ' Using disposes in reverse order, so the form closes while the guard is still running and
        ' any message raised on close is still caught.
        Using guard As New MsgBoxGuard, frm As New OrderList(info)
            frm.MakeInitDisplay()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            frm.Show()
            frm.txtDateFrom.Text = "20240101"
            frm.txtDateTo.Text = "20241231"
            frm.SearchButtonClick()
            Application.DoEvents()
            Assert.Empty(guard.Shown)
            Dim grid As IT2EXECMultiRow.GcMultiRow = frm.GcMultiRow1
            ' Only A001 and A002 remain: A003 falls before 20240101, and B001 is filtered out by
            ' chain.
            Assert.Equal(2, grid.Rows.Count)                        '他チェーン・期間外は出ない
            Assert.Equal("A002", grid.Rows(1).Cells("Txt_Cell2").Value)
            ' The quantity comes back as the number 5.0 because column 04 is bound as DB column
            ' type 1.
            Assert.Equal(5.0, grid.Rows(1).Cells("Txt_Cell4").Value)
            Assert.Equal("明細", grid.Rows(1).Cells("Btn_Cell1").Value)

            ' 明細ボタンをクリック
            Dim dgv As DataGridView = CType(grid.Controls(0), DataGridView)
            ' OnCellContentClick is protected, so it is invoked by reflection to simulate clicking
            ' the button in row 1.
            Dim click = GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            click.Invoke(dgv, New Object() {New DataGridViewCellEventArgs(grid.Rows(1).Cells("Btn_Cell1").CellIndex, 1)})
            ' The key passed on is row 1's OD_NO, the column named as GRID_DB_COL_UNIQ_KEY.
            Assert.Equal(New String() {"A002"}, frm.DetailKeys.ToArray)
            Assert.Empty(guard.Shown)
        End Using
    End Sub

    ' 明細画面（002/054 の明細と同じく OnLoad で初期表示する）
    Private Class OrderDetails
        Inherits frmBaseDetailsMR
        ''' <summary>
        ''' This constructor takes the key the list would hand over. The one-argument constructor
        ''' below starts without a key.
        ''' </summary>
        Public Sub New(ByVal info As IT2ShareInfo.clsShareInfo, ByVal keyNo As String)
            MyBase.New(info, keyNo)
            DISPLAY_ID = "DISP_TEST"
        End Sub
        Public Sub New(ByVal info As IT2ShareInfo.clsShareInfo)
            MyBase.New(info)
            DISPLAY_ID = "DISP_TEST"
        End Sub
        ''' <summary>
        ''' The initial display is built when the form first loads, that is, during Show.
        ''' </summary>
        Protected Overrides Sub OnLoad(ByVal e As EventArgs)
            MakeInitDisplay()
        End Sub
    End Class

    ''' <summary>
    ''' The control binds with BIND_TYPE 2. dataId ties it to a SINGLE_DB_DATA set such as grpList,
    ''' and colType "1" marks the column as numeric.
    ''' </summary>
    Private Shared Function Bind(ByVal obj As String, ByVal column As String, Optional ByVal dataId As String = "", Optional ByVal colType As String = "0") As String
        Return "<SINGLE_DATA_BIND><OBJ_NAME>" & obj & "</OBJ_NAME><DATA_ID>" & dataId & "</DATA_ID><BIND_TYPE>2</BIND_TYPE><DB_COLUMN_NAME>" & column & "</DB_COLUMN_NAME><DB_COLUMN_TYPE>" & colType & "</DB_COLUMN_TYPE></SINGLE_DATA_BIND>"
    End Function

    Private Shared Function ObjProp(ByVal obj As String, ByVal name As String, ByVal value As String) As String
        Return "<OBJ_PROPERTY><OBJ_NAME>" & obj & "</OBJ_NAME><PROPERTY_NAME>" & name & "</PROPERTY_NAME><PROPERTY_VALUE>" & value & "</PROPERTY_VALUE></OBJ_PROPERTY>"
    End Function

    <Fact>
    Public Sub DetailBaseShowsValidatesAndSavesRow()
        ' grpWhere and cboKeyNo select the order by OD_NO, and grpList fills the text boxes from
        ' ORDER_ONE. txtListColC is required, with the display name 備考. The detail grid shows
        ' OD_QTY with a maximum of 100.
        Dim info As IT2ShareInfo.clsShareInfo = MakeOrderSystem( _
            "<GROUP_SETTING><GROUP_NAME>grpWhere</GROUP_NAME><GROUP_DATA_SQL_ID>ORDER_ONE</GROUP_DATA_SQL_ID><GROUP_DATA_DBENGINE>ORDERS</GROUP_DATA_DBENGINE></GROUP_SETTING>" & _
            "<OBJ_COMBO_LIST><OBJ_NAME>cboKeyNo</OBJ_NAME><ITEM_MAKE_FROM_DATAROW_COLUMN>OD_NO</ITEM_MAKE_FROM_DATAROW_COLUMN><BIND_DB_COLUMN_NAME>OD_NO</BIND_DB_COLUMN_NAME><BIND_DB_COLUMN_TYPE>0</BIND_DB_COLUMN_TYPE><NULL_ITEM_ADD>1</NULL_ITEM_ADD></OBJ_COMBO_LIST>" & _
            "<SINGLE_DB_DATA><DATA_ID>grpList</DATA_ID><SQL_ID>ORDER_ONE</SQL_ID><DB_ENGINE>ORDERS</DB_ENGINE></SINGLE_DB_DATA>" & _
            Bind("grpWhere", "OD_NO") & Bind("grpDetails", "OD_NO") & Bind("txtDetailKey", "OD_NO", "grpList") & _
            Bind("txtListColA", "OD_DATE", "grpList") & Bind("txtListColB", "OD_QTY", "grpList", "1") & Bind("txtListColC", "OD_NOTE", "grpList") & _
            ObjProp("txtListColA", "TEXTMODE", "2") & ObjProp("txtListColB", "TEXTMODE", "1") & ObjProp("txtListColC", "MUSTBE", "True") & _
            ObjProp("txtListColC", "OBJECTJPNAME", "備考") & _
            "<GRID_SETTING><GRID_NAME>mrTmpl_Details1</GRID_NAME><GRID_DATA_SQL_ID>ORDER_ONE</GRID_DATA_SQL_ID><GRID_DATA_DBENGINE>ORDERS</GRID_DATA_DBENGINE><GRID_DB_COL_UNIQ_KEY>OD_NO</GRID_DB_COL_UNIQ_KEY></GRID_SETTING>" & _
            "<GRID_DATA_BIND><GRID_NAME>mrTmpl_Details1</GRID_NAME><COL_NO>02</COL_NO><COL_TYPE>0</COL_TYPE><BIND_TYPE>1</BIND_TYPE><DB_COLUMN_NAME>OD_QTY</DB_COLUMN_NAME><DB_COLUMN_TYPE>1</DB_COLUMN_TYPE>" & Prop("MAX_VALUE", "100") & "</GRID_DATA_BIND>")
        Using guard As New MsgBoxGuard, frm As New OrderDetails(info, "A002")
            frm.Show()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            ' 一覧から渡されたキーの受注を表示する
            Assert.Equal("A002", frm.cboKeyNo.Text)
            Assert.Equal("20240210", frm.txtListColA.Text)
            Assert.Equal("y", frm.txtListColC.Text)
            Assert.Equal(1, frm.GcMultiRow1.Rows.Count)
            Assert.Equal(5.0, frm.GcMultiRow1.Rows(0).Cells("Txt_Cell2").Value)
            ' 数値列に文字を入れると DataError で編集中のセルが空になる
            TypeInto(frm.GcMultiRow1, 0, "Txt_Cell2", "abc")
            Assert.Equal(DBNull.Value, frm.DataSet1.Tables(0).Rows(0)("Column2"))

            ' 必須未入力・日付の誤りを検出する
            frm.txtListColC.Text = ""
            ' checkInputMustBe returns the failing controls. Only the emptied note box should be
            ' among them.
            Assert.Equal(1, frm.scr.checkInputMustBe(frm.grpList.Controls).Count)
            frm.txtListColA.Text = "20240230"
            Assert.False(frm.grpListTextBoxDateCheck())
            ' The rejected date shows one message box, which the guard closes and records.
            Assert.Equal(1, guard.Shown.Count)
            frm.txtListColA.Text = "240301"
            Assert.True(frm.grpListTextBoxDateCheck())
            ' The six-digit 240301 is widened to 20240301 and written back into the box.
            Assert.Equal("20240301", frm.txtListColA.Text)     '8桁に直る

            ' 登録：画面の値を SET に、キーを WHERE にして更新する
            frm.txtListColC.Text = "changed"
            Assert.Equal(0, frm.scr.checkInputMustBe(frm.grpList.Controls).Count)
            Dim setHash As New WeldeVio.IT2EXHashTable
            For Each t As WeldeVio.IT2EXCtextBox In New WeldeVio.IT2EXCtextBox() {frm.txtListColA, frm.txtListColB, frm.txtListColC}
                ' Each text box adds its bound column and current value to setHash for the
                ' UPDATE's SET part.
                frm.scr.setDBWhereHashWithTextBoxForUpdate(t, setHash)
            Next
            Dim whereHash As New WeldeVio.IT2EXHashTable
            ' The key box's bound column OD_NO and its value become the WHERE part, so only order
            ' A002 is changed.
            frm.scr.setSingleBindDBWhere(frm.txtDetailKey.Name, frm.txtDetailKey.Text, whereHash)
            Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("ORDERS")
            Dim dr As DataRow = Nothing
            ' makeDataRowUpdate fills dr from ORDER_UPD, and makeSQLUpdate then combines that row
            ' with the SET and WHERE hashes into the statement.
            Assert.True(eng.makeDataRowUpdate(dr, "ORDER_UPD"))
            Assert.Equal(0, eng.executeSQL(New ZenmeRa.clsSQLEdit().makeSQLUpdate(dr, setHash, whereHash, New WeldeVio.IT2EXHashTable)))
            Dim ds As DataSet = Nothing
            Dim w As New WeldeVio.IT2EXHashTable
            w.Add("OD_NO", "A002")
            ' The row is read back through the engine so that the check covers the stored data,
            ' not the form. ERR_MSG is used as the failure message.
            Assert.True(eng.getDataDataSet(ds, "ORDER_ONE", Nothing, w), eng.ERR_MSG)
            Assert.Equal("20240301", ds.Tables(0).Rows(0)("OD_DATE"))
            Assert.Equal("changed", ds.Tables(0).Rows(0)("OD_NOTE"))
            ' Clears the form's changed flag after the save, before the Using block closes the
            ' form.
            frm.blnDataChange = False
        End Using
    End Sub

    <Fact>
    Public Sub DetailBaseStepsBackFromSecondKeyToFirst()
        ' This definition adds a grpDetails group and makes the grid column read-only. The form
        ' opens without a key, so the combo alone drives which order is shown.
        Dim info As IT2ShareInfo.clsShareInfo = MakeOrderSystem( _
            "<GROUP_SETTING><GROUP_NAME>grpWhere</GROUP_NAME><GROUP_DATA_SQL_ID>ORDER_ONE</GROUP_DATA_SQL_ID><GROUP_DATA_DBENGINE>ORDERS</GROUP_DATA_DBENGINE></GROUP_SETTING>" & _
            "<GROUP_SETTING><GROUP_NAME>grpDetails</GROUP_NAME><GROUP_DATA_SQL_ID>ORDER_ONE</GROUP_DATA_SQL_ID><GROUP_DATA_DBENGINE>ORDERS</GROUP_DATA_DBENGINE></GROUP_SETTING>" & _
            "<OBJ_COMBO_LIST><OBJ_NAME>cboKeyNo</OBJ_NAME><ITEM_MAKE_FROM_DATAROW_COLUMN>OD_NO</ITEM_MAKE_FROM_DATAROW_COLUMN><BIND_DB_COLUMN_NAME>OD_NO</BIND_DB_COLUMN_NAME><BIND_DB_COLUMN_TYPE>0</BIND_DB_COLUMN_TYPE><NULL_ITEM_ADD>1</NULL_ITEM_ADD></OBJ_COMBO_LIST>" & _
            "<SINGLE_DB_DATA><DATA_ID>grpList</DATA_ID><SQL_ID>ORDER_ONE</SQL_ID><DB_ENGINE>ORDERS</DB_ENGINE></SINGLE_DB_DATA>" & _
            Bind("grpWhere", "OD_NO") & Bind("grpDetails", "OD_NO") & Bind("txtDetailKey", "OD_NO", "grpList") & _
            "<GRID_SETTING><GRID_NAME>mrTmpl_Details1</GRID_NAME><GRID_DATA_SQL_ID>ORDER_ONE</GRID_DATA_SQL_ID><GRID_DATA_DBENGINE>ORDERS</GRID_DATA_DBENGINE><GRID_DB_COL_UNIQ_KEY>OD_NO</GRID_DB_COL_UNIQ_KEY></GRID_SETTING>" & _
            "<GRID_DATA_BIND><GRID_NAME>mrTmpl_Details1</GRID_NAME><COL_NO>02</COL_NO><COL_TYPE>0</COL_TYPE><BIND_TYPE>1</BIND_TYPE><DB_COLUMN_NAME>OD_QTY</DB_COLUMN_NAME><DB_COLUMN_TYPE>1</DB_COLUMN_TYPE>" & Prop("READONLY", "TRUE") & "</GRID_DATA_BIND>")
        Using guard As New MsgBoxGuard, frm As New OrderDetails(info)
            frm.Show()
            Application.DoEvents()
            Assert.Equal(3, frm.cboKeyNo.Items.Count)
            frm.cboKeyNo.SelectedIndex = 1                      '2件目を表示
            Assert.True(frm.toolbtnB.Buttons(0).Enabled)        '前へが押せる
            frm.MoveData(0)
            Assert.Equal("A001", frm.cboKeyNo.Text)             '1件目に戻る
            ' On failure, the assertion message lists every recorded box text, joined with "|".
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
        End Using
    End Sub

End Class
