' Tests for the report library. clsPrintOutProc reads SYSCONF, a report definition, an XSD and
' code lists from a per-test temporary folder, and maps database rows into the report schema. The
' slip builder classes take a source DataSet through setXsd and fill a print DataSet shaped by an
' XSD. The print screens are driven as far as their preview. Helpers write files into dir, build
' string-column XSDs, and set up an Access order database with matching shared info. Work that can
' raise a MsgBox runs through within on a background thread with a timeout.
Imports System.IO
Imports IT2ShareInfo
Imports SelsaRex
Imports Xunit

Public Class SelsaRexTests

    ''' <summary>
    ''' xUnit creates a new instance for every test, so each test gets its own GUID folder.
    ''' SYSCONF.xml written by one test therefore never meets another test's files.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)

    Public Sub New()
        Directory.CreateDirectory(dir)
    End Sub

    ''' <summary>
    ''' Returns the full path so that definition files can be handed straight to builder
    ''' constructors. An existing file of the same name is overwritten.
    ''' </summary>
    Private Function write(name As String, text As String) As String
        Dim p As String = Path.Combine(dir, name)
        File.WriteAllText(p, text)
        Return p
    End Function

    ''' <summary>
    ''' Columns.Add with only a name gives String columns. The schema is saved as &lt;table&gt;.xsd
    ''' in dir, which matches XSD_FILE entries such as R1.xsd.
    ''' </summary>
    Private Function xsd(table As String, ParamArray cols() As String) As String
        Dim ds As New DataSet("PRINT")
        Dim t As DataTable = ds.Tables.Add(table)
        For Each c As String In cols
            t.Columns.Add(c)
        Next
        Dim p As String = Path.Combine(dir, table & ".xsd")
        ds.WriteXmlSchema(p)
        Return p
    End Function

    ' 帳票定義(REPORT_SET_FILE)を SYSCONF から引き、DB項目をXSD項目へ移し、コードリストで名称に変える
    <Fact>
    Public Sub PrintOutProcMapsDbRowsToTheReportSchemaThroughTheDefinition()
        ' initPrint looks up report R1 through this SYSCONF under DIR_CHAIN_XML to find its
        ' definition file.
        write("SYSCONF.xml", "<SYSCONF><REPORT><REPORT_ID>R1</REPORT_ID><REPORT_SET_FILE>R1_DEF.xml</REPORT_SET_FILE></REPORT></SYSCONF>")
        ' There are two maps: a plain copy of the trade number into DENPYO_NO, and a coded column
        ' resolved through list BIN_LIST with key DELV. The CODE_LIST entry ties BIN_LIST to
        ' CODE.xml.
        write("R1_DEF.xml", "<REPORT_DEFINE><REPORT><REPORT_ID>R1</REPORT_ID><XSD_FILE>R1.xsd</XSD_FILE><RPT_FILE>R1.rpt</RPT_FILE>" &
              "<GN_SET_FILE>GN.xml</GN_SET_FILE></REPORT>" &
              "<DATA_MAP><DB_COLUMN>OL_TRADE_NUMBER</DB_COLUMN><XSD_COLUMN>DENPYO_NO</XSD_COLUMN></DATA_MAP>" &
              "<DATA_MAP><DB_COLUMN>OL_DELV_SERVICE_CD</DB_COLUMN><XSD_COLUMN>BIN</XSD_COLUMN>" &
              "<CODE_LIST_NAME>BIN_LIST</CODE_LIST_NAME><CODE_KEY>DELV</CODE_KEY><CODE_SPLIT>1</CODE_SPLIT></DATA_MAP>" &
              "<CODE_LIST><CODE_LIST_NAME>BIN_LIST</CODE_LIST_NAME><CODE_LIST_FILE>CODE.xml</CODE_LIST_FILE></CODE_LIST></REPORT_DEFINE>")
        write("CODE.xml", "<CODE><CODE_LIST><LIST_KEY>DELV</LIST_KEY><ITEM_KEY>01</ITEM_KEY><ITEM_VALUE1>朝便</ITEM_VALUE1></CODE_LIST></CODE>")
        xsd("R1", "DENPYO_NO", "BIN")
        ' Only the file's existence matters. The R2 test shows that initPrint fails when the rpt
        ' file is missing.
        write("R1.rpt", "R1")
        Dim info As New clsShareInfo
        info.DIR_CHAIN_XML = dir
        info.DIR_CHAIN_XSD = dir
        info.DIR_CHAIN_RPT = dir
        Dim proc As New clsPrintOutProc(info)
        Assert.True(proc.initPrint("R1"), proc.ERR_MSG)
        ' The GN_SET_FILE name is resolved against the chain XML folder.
        Assert.Equal(Path.Combine(dir, "GN.xml"), proc.strSettingFile)

        Dim db As New DataSet
        Dim t As DataTable = db.Tables.Add("ORDER")
        t.Columns.Add("OL_TRADE_NUMBER")
        t.Columns.Add("OL_DELV_SERVICE_CD")
        t.Rows.Add("000123", "01")
        t.Rows.Add("000124", DBNull.Value)
        Assert.True(proc.setXsdDsFromSimgleDs(db), proc.ERR_MSG)
        Dim rows As DataRowCollection = proc.printDs.Tables(0).Rows
        Assert.Equal(2, rows.Count)
        Assert.Equal("000123", rows(0)("DENPYO_NO"))
        ' The code 01 under key DELV resolves to its name, and the result holds code and name
        ' joined by a colon. The DBNull row yields an empty string rather than a bare colon.
        Assert.Equal("01:朝便", rows(0)("BIN"))
        Assert.Equal("", rows(1)("BIN"))
    End Sub

    ' 受注DB(ORDERSHIP)と帳票 R3 の定義を作り、それを使う共有情報を返す
    Private Function orderInfo() As clsShareInfo
        write("SYSCONF.xml", "<SYSCONF><REPORT><REPORT_ID>R3</REPORT_ID><REPORT_SET_FILE>R3_DEF.xml</REPORT_SET_FILE></REPORT>" &
              "<DB_CONTROL><DB_KEY>O</DB_KEY><MDB_FILE>ORDERSHIP.mdb</MDB_FILE></DB_CONTROL>" &
              "<DB_DEFAULT_WHERE><TABLE_KEY>ORDER_LIST</TABLE_KEY><CHAIN_COLUMN>OL_CHAIN_CD</CHAIN_COLUMN><USER_COLUMN>OL_USER_CD</USER_COLUMN></DB_DEFAULT_WHERE>" &
              "<DB_ENGINE><ENGINE_NAME>ORDERSHIP</ENGINE_NAME><DB_KEY>O</DB_KEY><SQL_FILE_NAME>SQL_ORDERSHIP.xml</SQL_FILE_NAME></DB_ENGINE></SYSCONF>")
        write("SQL_ORDERSHIP.xml", "<SQL_DEFINE><SQL><SQL_ID>ORDER_PRINT</SQL_ID><TABLE_NAME>ORDER_LIST</TABLE_NAME>" &
              "<SELECT>OL_TRADE_NUMBER</SELECT><ORDER_BY>OL_TRADE_NUMBER</ORDER_BY></SQL>" &
              "<SQL><SQL_ID>ORDER_PRINTED</SQL_ID><TABLE_NAME>ORDER_LIST</TABLE_NAME></SQL></SQL_DEFINE>")
        ' The table has the OL_CHAIN_CD and OL_USER_CD columns that DB_DEFAULT_WHERE names, which
        ' the default filter needs.
        write("ORDERSHIP.sql", "CREATE TABLE ORDER_LIST (OL_CHAIN_CD TEXT(13), OL_USER_CD TEXT(13), OL_TRADE_NUMBER TEXT(10), OL_PRINT_DATE DATETIME);")
        write("R3_DEF.xml", "<REPORT_DEFINE><REPORT><XSD_FILE>R3.xsd</XSD_FILE><RPT_FILE>R3.rpt</RPT_FILE><GN_SET_FILE>GN.xml</GN_SET_FILE>" &
              "<SELECT_DB_ENGINE>ORDERSHIP</SELECT_DB_ENGINE><SELECT_SQL_ID>ORDER_PRINT</SELECT_SQL_ID>" &
              "<UPDATE_DB_ENGINE>ORDERSHIP</UPDATE_DB_ENGINE><UPDATE_SQL_ID>ORDER_PRINTED</UPDATE_SQL_ID><UPDATE_DATA_COLUMN>OL_PRINT_DATE</UPDATE_DATA_COLUMN></REPORT>" &
              "<DATA_MAP><DB_COLUMN>OL_TRADE_NUMBER</DB_COLUMN><XSD_COLUMN>DENPYO_NO</XSD_COLUMN></DATA_MAP></REPORT_DEFINE>")
        xsd("R3", "DENPYO_NO")
        write("R3.rpt", "R3")
        Dim mdb As String = Path.Combine(dir, "ORDERSHIP.mdb")
        Using cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdb)
            cn.Open()
            ' Two C1/U1 rows go in out of order (0002 before 0001), plus one U2 row. This lets the
            ' fetch test show both the chain/user filter and the ORDER_BY.
            For Each v As String() In {New String() {"C1", "U1", "0002"}, New String() {"C1", "U1", "0001"}, New String() {"C1", "U2", "0003"}}
                Dim cmd As OleDbCommand = cn.CreateCommand()
                cmd.CommandText = "INSERT INTO ORDER_LIST (OL_CHAIN_CD, OL_USER_CD, OL_TRADE_NUMBER) VALUES (?, ?, ?)"
                For Each p As String In v
                    ' The Jet OLE DB provider binds ? markers by position, so the repeated name
                    ' "@p" does not matter. The values only need to be added in column order.
                    cmd.Parameters.AddWithValue("@p", p)
                Next
                cmd.ExecuteNonQuery()
            Next
        End Using

        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        ' The search walks up from the test binary folder until it finds the repository folder
        ' holding app/mdb/IT2history.sql.
        Do Until File.Exists(Path.Combine(root, "app", "mdb", "IT2history.sql"))
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        ' The file is copied into dir because dir becomes DIR_MDB, so setHistoryDBOpen works on
        ' this copy.
        File.Copy(Path.Combine(root, "app", "mdb", "IT2history.sql"), Path.Combine(dir, "IT2history.sql"))
        Dim info As New clsShareInfo
        info.DIR_MDB = dir
        info.setHistoryDBOpen()
        info.DIR_CHAIN_XML = dir
        info.DIR_CHAIN_XSD = dir
        info.DIR_CHAIN_RPT = dir
        ' These codes feed the DB_DEFAULT_WHERE filter: only C1/U1 rows are read and stamped.
        info.CHAIN_CODE = "C1"
        info.USER_CODE = "U1"
        ' The engine control reads the same SYSCONF. Its MDB and SQL folders must be set before
        ' setEngine, or the engines would look for ORDERSHIP.mdb and SQL_ORDERSHIP.xml elsewhere.
        info.DBECTL = New ZenmeRa.clsDBEngineCtl(Path.Combine(dir, "SYSCONF.xml"))
        info.DBECTL.setMDBPath(dir)
        info.DBECTL.setSQLPath(dir)
        Assert.True(info.DBECTL.setEngine())
        Return info
    End Function

    ' 帳票定義の取得SQLで自社・自チェーンの行だけを読み、印刷後は同じ条件の行に印刷日を入れる
    <Fact>
    Public Sub PrintOutProcFetchesItsRowsAndStampsThePrintDate()
        Dim info As clsShareInfo = orderInfo()
        Dim proc As New clsPrintOutProc(info)
        Assert.True(proc.initPrint("R3"), proc.ERR_MSG)
        Dim db As DataSet = Nothing
        Assert.True(proc.getDBdata(db, True, True, New WeldeVio.IT2EXHashTable), proc.ERR_MSG)
        Assert.True(proc.setXsdDsFromSimgleDs(db), proc.ERR_MSG)
        ' Row 0003 (user U2) is filtered out, and 0001 precedes 0002 despite the insert order,
        ' because of ORDER_BY.
        Assert.Equal({"0001", "0002"}, proc.printDs.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("DENPYO_NO"))).ToArray)

        ' The follow-up query shows that exactly the two U1 rows got a print date and 0003 stayed
        ' null.
        Assert.True(proc.PrintUpDate(), proc.ERR_MSG)
        Dim after As New DataSet
        Assert.True(info.DBECTL.getEngine("ORDERSHIP").getDataDataSet(after, "ORDER_LIST",
            "SELECT OL_TRADE_NUMBER FROM ORDER_LIST WHERE OL_PRINT_DATE IS NOT NULL ORDER BY OL_TRADE_NUMBER"))
        Assert.Equal({"0001", "0002"}, after.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray)
    End Sub

    ' 印刷画面(V7 / 従来): 画面定義の帳票ラジオで帳票IDと条件を選び、条件の行だけをプレビューする(F6)
    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub PrintScreenPreviewsTheRowsOfItsCondition(v7 As Boolean)
        Dim info As clsShareInfo = orderInfo()
        ' This is kept in step with the form class chosen below: 7 for the V7 screen, 5 for the
        ' older one.
        info.CHAIN_BMS_SYSTEM = If(v7, 7, 5)
        Dim hide As New Text.StringBuilder
        ' For screen key T1 every condition control except txtWhere1 is hidden. txtWhere1 is
        ' limited to 10 characters and bound to OL_TRADE_NUMBER with column type 0.
        For Each c As String In {"txtWhere2", "txtWhere3", "txtWhere4", "txtWhere5", "txtWhere6", "txtWhere7", "txtWhere8", "txtWhere9", "txtWhere10",
                                 "cboWhere1", "cboWhere2", "cboWhere3", "cboWhere4", "cboWhere5", "cboWhere6", "cboWhere7", "cboWhere8", "cboWhere9", "cboWhere10"}
            hide.Append("<OBJ_PROPERTY><OBJ_NAME>" & c & "</OBJ_NAME><OBJ_KEY>T1</OBJ_KEY><PROPERTY_NAME>Visible</PROPERTY_NAME><PROPERTY_VALUE>False</PROPERTY_VALUE></OBJ_PROPERTY>")
        Next
        hide.Append("<OBJ_PROPERTY><OBJ_NAME>txtWhere1</OBJ_NAME><OBJ_KEY>T1</OBJ_KEY><PROPERTY_NAME>MaxLength</PROPERTY_NAME><PROPERTY_VALUE>10</PROPERTY_VALUE></OBJ_PROPERTY>")
        write("DISP_PRT_T.xml", "<DISP><TITLE><TITLE_NAME>受注一覧表</TITLE_NAME></TITLE>" & hide.ToString &
              "<SINGLE_DATA_BIND><OBJ_NAME>txtWhere1</OBJ_NAME><OBJ_KEY>T1</OBJ_KEY><DB_COLUMN_NAME>OL_TRADE_NUMBER</DB_COLUMN_NAME><DB_COLUMN_TYPE>0</DB_COLUMN_TYPE></SINGLE_DATA_BIND>" &
              "<EXTRA><EXTRANAME>rdoRpt1_ID</EXTRANAME><EXTRAVALUE>r3</EXTRAVALUE></EXTRA><EXTRA><EXTRANAME>rdoRpt1_TYPE</EXTRANAME><EXTRAVALUE>T1</EXTRAVALUE></EXTRA>" &
              "<EXTRA><EXTRANAME>rdoRpt1_STATUS</EXTRANAME><EXTRAVALUE>OL_PRINT_DATE</EXTRAVALUE></EXTRA></DISP>")
        Dim shown As String = Nothing
        Dim shownType As Type = Nothing
        Dim parentRows As Integer = -1
        ' The whole screen runs on within's background thread, so an error MsgBox ends in a
        ' failure after 20 seconds instead of hanging the run.
        Dim closed As Boolean = within(
            Function()
                Using frm As Form = If(v7, CType(New FrmV7BasePrintOut(info, "DISP_PRT_T"), Form), New FrmBasePrintOut(info, "DISP_PRT_T"))
                    Dim screen As Object = frm
                    frm.Show()
                    ' The call is late bound through Object because the two form classes share no
                    ' declared type carrying InitDisplay, outPint and ParentDs.
                    screen.InitDisplay()
                    frm.Controls.Find("txtWhere1", True)(0).Text = "0002"
                    ' The timer ticks on the form's message loop every 200 ms. It records the
                    ' caption and type of the first preview form it finds, then closes it, so
                    ' outPint can return.
                    Dim closer As New Timer With {.Interval = 200}
                    AddHandler closer.Tick, Sub()
                                                For Each f As Form In Application.OpenForms
                                                    If TypeOf f Is CaldaLio.clsV7Print OrElse TypeOf f Is CaldaLio.clsPrint Then
                                                        shownType = f.GetType
                                                        shown = f.Text
                                                        f.Close()
                                                        Exit For
                                                    End If
                                                Next
                                            End Sub
                    closer.Start()
                    screen.outPint(1)
                    closer.Stop()
                    ' The condition "0002" narrows the two U1 rows down to one parent row.
                    parentRows = screen.ParentDs.Tables(0).Rows.Count
                End Using
                Return True
            End Function)
        Assert.Equal("印刷プレビュー", shown)
        Assert.Equal(If(v7, GetType(CaldaLio.clsV7Print), GetType(CaldaLio.clsPrint)), shownType)
        Assert.Equal(1, parentRows)
    End Sub

    <Fact>
    Public Sub InitPrintRefusesAReportWhoseLayoutFileIsMissing()
        ' The definition names R2.rpt, but that file is never written, while the XSD does exist.
        write("SYSCONF.xml", "<SYSCONF><REPORT><REPORT_ID>R2</REPORT_ID><REPORT_SET_FILE>R2_DEF.xml</REPORT_SET_FILE></REPORT></SYSCONF>")
        write("R2_DEF.xml", "<REPORT_DEFINE><REPORT><XSD_FILE>R2.xsd</XSD_FILE><RPT_FILE>R2.rpt</RPT_FILE></REPORT></REPORT_DEFINE>")
        xsd("R2", "A")
        Dim info As New clsShareInfo
        info.DIR_CHAIN_XML = dir
        info.DIR_CHAIN_XSD = dir
        info.DIR_CHAIN_RPT = dir
        Dim proc As New clsPrintOutProc(info)
        Assert.False(proc.initPrint("R2"))
        ' ERR_MSG names the missing layout file.
        Assert.Contains("R2.rpt", proc.ERR_MSG)
        ' An ID with no REPORT entry in SYSCONF is refused as well.
        Assert.False(proc.initPrint("NONE"))
    End Sub

    ' エラー時に MsgBox を出す処理は別スレッドで動かし、待ち続けないようにする
    Private Shared Function within(Of T)(f As Func(Of T)) As T
        Dim result As T
        Dim err As Exception = Nothing
        Dim th As New Threading.Thread(Sub()
                                           Try
                                               result = f()
                                           Catch ex As Exception
                                               err = ex
                                           End Try
                                       End Sub)
        ' As a background thread, one left stuck on a dialog does not keep the test process alive
        ' after the failure.
        th.IsBackground = True
        th.Start()
        If Not th.Join(20000) Then
            ' 出たままのメッセージ(Mono の MessageBoxForm は本文を msgbox_text に持つ)を失敗理由にする
            Dim sb As New Text.StringBuilder("no answer:")
            For Each g As Form In Application.OpenForms
                Dim fi As Reflection.FieldInfo = g.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                sb.Append(" [" & g.Text & "] " & If(fi Is Nothing, "", CStr(fi.GetValue(g))))
            Next
            ' The test fails with the collected form captions and message texts, instead of
            ' waiting forever.
            Assert.True(False, sb.ToString)
        End If
        ' The exception is rethrown on the test thread so xUnit reports it. The original is kept
        ' as InnerException.
        If err IsNot Nothing Then Throw New Exception(err.Message, err)
        Return result
    End Function

    ' TA2型伝票: 伝票キーごと、9明細ごとに1レコード。ヘッダ項目は帳票定義の対応で移す
    <Fact>
    Public Sub Ta2SlipSplitsASlipEveryNineLines()
        ' Only DENPYO_NO is mapped as a header field, and the line fields are filled by the
        ' builder itself.
        Dim def As String = write("TA2_DEF.xml", "<REPORT_DEFINE><REPORT><XSD_FILE>TA2.xsd</XSD_FILE></REPORT>" &
              "<DATA_MAP><DB_COLUMN>OL_TRADE_NUMBER</DB_COLUMN><XSD_COLUMN>DENPYO_NO</XSD_COLUMN></DATA_MAP></REPORT_DEFINE>")
        Dim cols As New List(Of String) From {"DENPYO_NO"}
        ' Fifteen line-field prefixes times nine slots, plus DENPYO_NO, give 136 schema columns.
        For Each c As String In {"SHO_NM_A_", "KIKAKU_A_", "COLOR_", "SIZE_", "GTIN_", "SHO_CD_A_", "IRISU_", "CASE_", "SU_", "TEI_SU_",
                                 "GEN_TAN_", "GEN_TAN_TEI_", "GEN_GAK_", "BAI_TAN_", "BAI_GAK_"}
            For n As Integer = 1 To 9
                cols.Add(c & n)
            Next
        Next
        Dim schema As String = xsd("TA2", cols.ToArray)
        Dim src As New DataSet
        Dim t As DataTable = src.Tables.Add("ORDER")
        For Each c As String In {"OL_PAYER_CD", "OL_FINL_DELV_CD", "OL_MAJOR_CATEG", "OL_TRADETYPE_CD", "OL_SELLER_CD", "OL_TRADE_NUMBER",
                                 "OL_ORDER_DATE", "OL_FINL_DELV_DATE", "OL_DELV_SERVICE_CD", "OD_LINE_NO", "OD_ITEM_KANA", "OD_ITEM_SPEC_KANA",
                                 "OD_COLOR_KANA", "OD_SIZE_KANA", "OD_GTIN", "OD_ORDER_ITEM_CD", "OD_ORDER_UNIT", "OD_ORDER_UNIT_QUANT",
                                 "OD_ORDER_QUANT", "OD_SHIP_QUANT", "OD_ORIGNL_PRICE", "OD_SHIP_ORIGNL_PRICE", "OD_AMOUNT_ORIGNL_PRICE",
                                 "OD_SELL_PRICE", "OD_AMOUNT_SELL_PRICE"}
            t.Columns.Add(c)
        Next
        ' Slip 000001 gets ten lines and slip 000002 one line. Each row supplies 11 values, so the
        ' remaining columns stay DBNull.
        For line As Integer = 1 To 10
            t.Rows.Add("P", "F", "M", "T", "S", "000001", "20240101", "20240102", "1", line.ToString("00"), "ITEM" & line)
        Next
        t.Rows.Add("P", "F", "M", "T", "S", "000002", "20240101", "20240102", "1", "01", "OTHER")

        Dim slip As New clsFENTATOR_TA2makeXsd(def)
        Dim printDs As DataSet = Nothing
        Assert.True(within(Function() slip.setXsd(src, schema, printDs)))
        Dim rows As DataRowCollection = printDs.Tables(0).Rows
        Assert.Equal(3, rows.Count)
        Assert.Equal("000001", rows(0)("DENPYO_NO"))
        Assert.Equal("ITEM9", rows(0)("SHO_NM_A_9"))
        Assert.Equal("000001", rows(1)("DENPYO_NO"))
        Assert.Equal("ITEM10", rows(1)("SHO_NM_A_1"))
        Assert.Equal("000002", rows(2)("DENPYO_NO"))
        Assert.Equal("OTHER", rows(2)("SHO_NM_A_1"))
    End Sub

    ' テスト商会様TA2型伝票: コードリストを参照するヘッダ項目も、伝票の最初の明細の値で埋める
    <Fact>
    Public Sub MegaTa2SlipFillsHeaderFieldsThatNameACodeList()
        ' BUMON names code list BUMON with key CD, but the definition has no CODE_LIST entry
        ' giving a file.
        Dim def As String = write("MEGA_DEF.xml", "<REPORT_DEFINE><REPORT><XSD_FILE>MEGA.xsd</XSD_FILE></REPORT>" &
              "<DATA_MAP><DB_COLUMN>OL_TRADE_NUMBER</DB_COLUMN><XSD_COLUMN>DENPYO_NO</XSD_COLUMN></DATA_MAP>" &
              "<DATA_MAP><DB_COLUMN>OL_MAJOR_CATEG</DB_COLUMN><XSD_COLUMN>BUMON</XSD_COLUMN><CODE_LIST_NAME>BUMON</CODE_LIST_NAME><CODE_KEY>CD</CODE_KEY></DATA_MAP></REPORT_DEFINE>")
        Dim cols As New List(Of String) From {"DENPYO_NO", "BUMON", "PAGE_NO"}
        For Each c As String In {"SHO_NM_A_", "SHO_NM_B_", "GTIN_", "SHO_CD_A_", "COLOR_", "IRISU_", "SIZE_", "CASE_", "SU_", "TEI_SU_",
                                 "GEN_TAN_", "GEN_GAK_", "BAI_TAN_", "BAI_GAK_"}
            For n As Integer = 1 To 9
                cols.Add(c & n)
            Next
        Next
        Dim schema As String = xsd("MEGA", cols.ToArray)
        Dim src As New DataSet
        Dim t As DataTable = src.Tables.Add("ORDER")
        For Each c As String In {"OL_FINL_DELV_CD", "OL_SELLER_CD", "OL_TRADE_NUMBER", "OL_MAJOR_CATEG", "OL_ORDER_CATEG_CD", "OL_ORDER_DATE",
                                 "OL_FINL_DELV_DATE", "OD_LINE_NO", "OD_ITEM_KANA", "OD_SUPP_ITEM_CD", "OD_GTIN", "OD_ORDER_ITEM_CD", "OD_COLOR_KANA",
                                 "OD_ORDER_UNIT", "OD_SIZE_KANA", "OD_ORDER_UNIT_QUANT", "OD_ORDER_QUANT", "OD_SHIP_QUANT", "OD_ORIGNL_PRICE",
                                 "OD_AMOUNT_ORIGNL_PRICE", "OD_SELL_PRICE", "OD_AMOUNT_SELL_PRICE"}
            t.Columns.Add(c)
        Next
        t.Rows.Add("F", "S", "000001", "12", "1", "20240101", "20240102", "01", "ITEM1")
        t.Rows.Add("F", "S", "000002", "34", "1", "20240101", "20240102", "01", "ITEM2")

        Dim slip As New clsMEGA_TA2makeXsd(def, 0)
        Dim printDs As DataSet = Nothing
        Assert.True(within(Function() slip.setXsd(src, schema, printDs)))
        Dim rows As DataRowCollection = printDs.Tables(0).Rows
        Assert.Equal(2, rows.Count)
        ' BUMON carries each slip's raw OL_MAJOR_CATEG value ("12", "34").
        Assert.Equal({"000001|12|ITEM1", "000002|34|ITEM2"}, rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r("DENPYO_NO"), r("BUMON"), r("SHO_NM_A_1"))).ToArray)
    End Sub

    ' 納品明細書(ITF): 便ごとに納品数を合計し、各行に区分(00 / 45)+便番号+チェックデジットの ITF を描く
    <Fact>
    Public Sub DeliveryDetailsTotalEachShipmentAndDrawItsItf()
        Dim def As String = write("DD_DEF.xml", "<REPORT_DEFINE><REPORT><XSD_FILE>DD.xsd</XSD_FILE></REPORT>" &
              "<DATA_MAP><DB_COLUMN>OL_DELV_SHIP_NUMBER</DB_COLUMN><XSD_COLUMN>OL_DELV_SHIP_NUMBER</XSD_COLUMN></DATA_MAP></REPORT_DEFINE>")
        ' The xsd helper only makes string columns, so the schema is read back and a Byte()
        ' BARCODE_IMAGE column is added before it is saved again.
        Dim schema As String = xsd("DD", "OL_DELV_SHIP_NUMBER", "OL_DIRCT_DELV_CD", "OD_SHIP_QUANT", "TOTAL_SHIP_SUM", "GROUP_RECORD_CNT")
        Dim ds As New DataSet
        ds.ReadXmlSchema(schema)
        ds.Tables(0).Columns.Add("BARCODE_IMAGE", GetType(Byte()))
        ds.WriteXmlSchema(schema)
        Dim src As New DataSet
        Dim t As DataTable = src.Tables.Add("ORDER")
        For Each c As String In {"OL_FINL_DELV_DATE", "OL_DELV_SERVICE_CD", "OL_BUYER_CD", "OL_SELLER_CD", "OL_DIRCT_DELV_CD", "OL_FINL_DELV_CD",
                                 "OL_DELV_SHIP_NUMBER", "OD_ITEM_NAME", "OL_SUB_MAJOR_CATEG", "OD_DETAIL_CATEG", "OL_TRADE_NUMBER", "OD_LINE_NO", "OD_SHIP_QUANT"}
            t.Columns.Add(c)
        Next
        ' Ship 123456788 has one line of quantity 5 at direct-delivery code 2222. Ship 123456789
        ' has two lines of 4 and 3 at code 111100.
        t.Rows.Add("20240102", "1", "B", "S", "2222", "3333", "123456788", "X", "", "", "T9", "01", "5")
        t.Rows.Add("20240102", "1", "B", "S", "111100", "111199", "123456789", "X", "", "", "T1", "02", "4")
        t.Rows.Add("20240102", "1", "B", "S", "111100", "111199", "123456789", "X", "", "", "T1", "01", "3")

        Dim slip As New clsTORLERENDeliveryDetailsListXSD(def)
        Dim printDs As DataSet = Nothing
        Assert.True(within(Function() slip.setXsd(src, schema, printDs)))
        Dim rows As DataRowCollection = printDs.Tables(0).Rows
        Assert.Equal(3, rows.Count)
        Dim reader As New ZXing.BarcodeReader
        reader.Options.PossibleFormats = New List(Of ZXing.BarcodeFormat) From {ZXing.BarcodeFormat.ITF}
        ' The rows of ship 123456789 come first, although they were added last. Their code is cut
        ' to "1111", and their total is 4+3 = 7 over 2 rows, repeated on both rows. The 2222 row
        ' gets 5 and 1. The ITF texts are the expected prefix, the nine-digit ship number and one
        ' trailing digit.
        Dim expect = {New String() {"1111", "7", "2", "001234567895"}, New String() {"1111", "7", "2", "001234567895"}, New String() {"2222", "5", "1", "451234567887"}}
        For i As Integer = 0 To 2
            Assert.Equal(expect(i)(0), rows(i)("OL_DIRCT_DELV_CD"))
            Assert.Equal(expect(i)(1), rows(i)("TOTAL_SHIP_SUM"))
            Assert.Equal(expect(i)(2), rows(i)("GROUP_RECORD_CNT"))
            ' The image bytes are decoded with ZXing, so the barcode content is compared, not its
            ' pixels.
            Using bmp As New Bitmap(New MemoryStream(CType(rows(i)("BARCODE_IMAGE"), Byte())))
                Assert.Equal(expect(i)(3), reader.Decode(bmp).Text)
            End Using
        Next
    End Sub

    ' バーコード読取票: 商品コードごとに1行、その商品コードの Code39 画像を BARCODE_IMAGE に入れる
    <Fact>
    Public Sub BarCodeListDrawsTheItemCodeOfEachRow()
        Dim schema As String = xsd("BARCODE", "OD_ORDER_ITEM_CD", "OL_SELLER_CD")
        Dim ds As New DataSet
        ds.ReadXmlSchema(schema)
        ds.Tables(0).Columns.Add("BARCODE_IMAGE", GetType(Byte()))
        ds.WriteXmlSchema(schema)
        Dim src As New DataSet
        Dim t As DataTable = src.Tables.Add("ORDER")
        For Each c As String In {"OL_SELLER_CD", "OL_FINL_DELV_DATE", "OL_DELV_SERVICE_CD", "OL_DISP_SPACE_CD", "OD_ORDER_ITEM_CD"}
            t.Columns.Add(c)
        Next
        t.Rows.Add("S2", "20240101", "1", DBNull.Value, "ITEM0002")
        t.Rows.Add("S1", "20240101", "1", DBNull.Value, "ITEM0001")

        ' none.xml is never written, yet setXsd still has to succeed. workDir points at the
        ' per-test folder.
        Dim list As New clsBarCodeList(Path.Combine(dir, "none.xml"))
        list.workDir = dir
        Dim printDs As DataSet = Nothing
        Assert.True(within(Function() list.setXsd(src, schema, printDs)))
        Dim rows As DataRowCollection = printDs.Tables(0).Rows
        Assert.Equal(2, rows.Count)
        Dim reader As New ZXing.BarcodeReader
        reader.Options.TryHarder = True
        ' TryHarder makes ZXing search the Code 39 image more thoroughly.
        reader.Options.PossibleFormats = New List(Of ZXing.BarcodeFormat) From {ZXing.BarcodeFormat.CODE_39}
        For i As Integer = 0 To 1
            Using bmp As New Bitmap(New MemoryStream(CType(rows(i)("BARCODE_IMAGE"), Byte())))
                Assert.Equal(rows(i)("OD_ORDER_ITEM_CD"), reader.Decode(bmp).Text)
            End Using
        Next
        ' ITEM0001 (seller S1) comes out first although it was added second.
        Assert.Equal("ITEM0001", rows(0)("OD_ORDER_ITEM_CD"))
    End Sub

    ' 出荷の帳票データ（エンジン ORDERSHIP）をサンプルチェーン 9999 の設定で作る：梱包紐付無送信プルーフは出荷指示ごとの梱包
    ' （IT2data1 の PACKING_INFO）を行にし、欠品でない明細に DUMMY 行を足す。個口別納品明細書も同じエンジンで動く
    <Fact>
    Public Sub OrderShipBuildersRunOnTheSampleChain()
        ' The system is started with chain 9999, and the history DB is opened here and closed in
        ' Finally.
        Dim st As IT2DLLctl.clsIT2SystemStart = IT2StartTests.NewStart()
        st.getChainList()
        st.info.setHistoryDBOpen()
        Try
            ' setChainCode reports success with 0.
            Assert.Equal(0, st.setChainCode("9999"))
            Dim e As ZenmeRa.clsBaseEngine = st.info.DBECTL.getEngine("ACCEPTRETURN")
            ' The ACCEPTRETURN engine is started only so the IT2data1 DB control can insert
            ' packing rows. It is stopped before the builders run.
            e.engineStart(True)
            Dim db As TelteVik.clsdbctl = st.info.DBECTL.getDBctl("IT2data1")
            ' Package 0001 for chain 9999, user 001 is linked through PR_OL_INDEX "O1". The source
            ' row carries the same values in OL_CLAIM_CD (001) and OL_EXTRA_TEXT1 (O1).
            Assert.Equal(0, db.Execute("INSERT INTO PACKING_INFO (PI_CHAIN_CD, PI_USER_CD, PI_PACKING_MGR_NO, PI_PACKAGE_NUMBER, PI_SHIP_DATE) VALUES ('9999','001','M1','0001','20261205')"))
            Assert.Equal(0, db.Execute("INSERT INTO PACKING_DETAIL_RELATION (PR_CHAIN_CD, PR_USER_CD, PR_PI_PACKING_MGR_NO, PR_OL_INDEX) VALUES ('9999','001','M1','O1')"))
            e.engineStop()
            Dim def As String = write("NP_DEF.xml", "<REPORT_DEFINE><REPORT><XSD_FILE>NP.xsd</XSD_FILE></REPORT>" &
                  "<DATA_MAP><DB_COLUMN>OL_TRADE_NUMBER</DB_COLUMN><XSD_COLUMN>OL_TRADE_NUMBER</XSD_COLUMN></DATA_MAP></REPORT_DEFINE>")
            Dim schema As String = xsd("NP", "OL_TRADE_NUMBER", "PI_PACKAGE_NUMBER", "PI_SHIP_DATE", "PI_PERSON_KANA", "PI_TEL", "OD_STOCKOUT_QUANT", "OD_STOCKOUT_CD", "OD_EXTRA_TEXT2")
            Dim src As New DataSet
            Dim t As DataTable = src.Tables.Add("ORDER")
            For Each c As String In {"OL_SHIPTRANS_DATE", "OL_CLAIM_CD", "OL_SELLER_CD", "OL_DIRCT_DELV_CD", "OL_SELLER_BRANCH", "OL_DISP_SPACE_CD",
                                     "OL_DELV_SERVICE_CD", "OL_FINL_DELV_CD", "OL_TRADE_NUMBER", "OD_LINE_NO", "OL_EXTRA_TEXT1", "OD_ORDER_QUANT",
                                     "OD_STOCKOUT_QUANT", "OL_DELV_SHIP_NUMBER", "PI_SHIP_DATE", "OL_DIRCT_DELV_DATE"}
                t.Columns.Add(c)
            Next
            t.Rows.Add("20261205", "001", "S1", "D1", "", "", "1", "F1", "T001", "1", "O1", "5", "0")

            Dim proof As New clsNonPackingSendProofXSD(def)
            proof.DBECTL = st.info.DBECTL
            Dim printDs As DataSet = Nothing
            Assert.True(within(Function() proof.setXsd(src, schema, printDs)))
            ' ItemArray.Take(3) reads OL_TRADE_NUMBER, PI_PACKAGE_NUMBER and PI_SHIP_DATE. The
            ' package row has no trade number. The T001 line, with a stockout quantity of 0, adds
            ' a DUMMY row.
            Assert.Equal({"|0001|20261205", "T001|DUMMY|20261205"}, printDs.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray.Take(3))).ToArray)

            Dim box As New clsTORLERENDeliveryListXSD(def, "TORLEREN_BOX_DELV_LIST")
            box.DBECTL = st.info.DBECTL
            ' DataSet.Clone copies structure without rows, so the box list runs on an empty table
            ' and only success is checked.
            Assert.True(within(Function() box.setXsd(src.Clone, schema, printDs)))
        Finally
            st.info.setHistoryDBClose()
        End Try
    End Sub

    ' 生鮮週間発注書(サンプルチェーン 9999 のスキーマとコードリスト): 同じ商品でも発注元キーが変われば新しいページの行になり、
    ' 7桁以上の単価は3桁ずつに分ける
    <Fact>
    Public Sub WeekOrderPlanStartsAPageForEachSellerAndSplitsLongPrices()
        ' The real sample-chain code list and ORDER_PLAN_WEEK_LIST.xsd are taken from the
        ' repository app folder.
        Dim conf As String = Path.Combine(ToolTest.RepoApp, "conf", "9999")
        Dim src As New DataSet
        Dim t As DataTable = src.Tables.Add("ORDER_PLAN")
        For Each c As String In {"OPL_SELLER_CD", "OPL_SELLER_NAME", "OPL_SCHEDULED_START_DATE", "OPL_DATA_CREATE_DATE", "OPL_FINL_DELV_CD", "OPL_FREE",
                                 "OPL_GOODS_CATEG_CD", "OPL_DELV_SERVICE_CD", "OPD_ORDER_ITEM_CD", "OPD_ITEM_NAME", "OPD_ITEM_SPEC_KANA", "OPD_ORDER_QUANT",
                                 "OPD_ORDER_UNIT", "OPD_ORDER_UNIT_CD", "OPD_ORIGNL_PRICE", "OPD_SELL_PRICE"}
            t.Columns.Add(c)
        Next
        ' Both prices are seven digits: 1234567 splits from the right into "1", "234", "567".
        t.Rows.Add("S1", "発注元1", "20240101", "20231225", "F1", "", "", "01", "I1", "品1", "", "5", "1", "", "1234567", "7654321")
        ' This is the same item I1 as the row above, but seller S2 moves it to a new row with
        ' PAGE_NO 2.
        t.Rows.Add("S2", "発注元2", "20240101", "20231225", "F1", "", "", "01", "I1", "品1", "", "3", "1", "", "100", "200")
        Dim list As New clsBelnedex_WeekOrderPlanList
        list.CodeListFile = Path.Combine(conf, "CODE_EDIBasicMessage.xml")
        Dim printDs As DataSet = Nothing
        Assert.True(within(Function() list.setXsd(src, Path.Combine(ToolTest.RepoApp, "xsd", "9999", "ORDER_PLAN_WEEK_LIST.xsd"), printDs)))
        Dim rows As DataRowCollection = printDs.Tables(0).Rows
        Assert.Equal(2, rows.Count)
        Assert.Equal({"S1", "S2"}, {CStr(rows(0)("OPL_SELLER_CD")), CStr(rows(1)("OPL_SELLER_CD"))})
        Assert.Equal({"1", "2"}, {CStr(rows(0)("PAGE_NO")), CStr(rows(1)("PAGE_NO"))})
        Assert.Equal({"1", "234", "567"}, {CStr(rows(0)("ORIGNL_PRICE_1")), CStr(rows(0)("ORIGNL_PRICE_2")), CStr(rows(0)("ORIGNL_PRICE_3"))})
        Assert.Equal({"7", "654", "321"}, {CStr(rows(0)("SELL_PRICE_1")), CStr(rows(0)("SELL_PRICE_2")), CStr(rows(0)("SELL_PRICE_3"))})
    End Sub

    ' 得意先専用納品書: 納品先・分類・発注者ごとに出荷番号を5つずつ並べる(同じ納品先・分類の別の発注者は別の行)
    <Fact>
    Public Sub BelnedexDeliveryListKeepsEachBuyersShipmentsOnItsOwnLine()
        ' The print DataSet is built up front and passed in with an empty schema path. The builder
        ' fills table p in place, which is where the result is read.
        Dim print As New DataSet
        Dim p As DataTable = print.Tables.Add("PRINT")
        For Each c As String In {"OL_FINL_DELV_CD", "OL_MAJOR_CATEG", "OL_BUYER_NAME", "DELV_LINE_NO", "TOTAL_TRADE_NUMBER_COUNT", "TRADE_NUMBER_COUNT",
                                 "TRADE_NUMBER_1", "TRADE_NUMBER_2", "TRADE_NUMBER_3", "TRADE_NUMBER_4", "TRADE_NUMBER_5", "PAGE", "TOTAL_PACK_COUNT"}
            p.Columns.Add(c)
        Next
        Dim src As New DataSet
        Dim t As DataTable = src.Tables.Add("ORDER")
        For Each c As String In {"OL_FINL_DELV_CD", "OL_MAJOR_CATEG", "OL_BUYER_NAME", "OL_SHIP_NUMBER", "OL_EXTRA_NUM1"}
            t.Columns.Add(c)
        Next
        ' Buyer A has one ship number and buyer B has two, all under the same delivery code and
        ' category.
        t.Rows.Add("F1", "M1", "A", "1001", "1")
        t.Rows.Add("F1", "M1", "B", "2001", "1")
        t.Rows.Add("F1", "M1", "B", "2002", "1")
        Assert.True(within(Function() New clsBelnedexDeliveryListXSD().setXsd(src, "", print)))
        ' A's line holds count 1 and an empty second slot. B gets its own line with 2001 and 2002
        ' side by side.
        Assert.Equal({"A|1|1001|", "B|2|2001|2002"}, p.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r("OL_BUYER_NAME"), r("TRADE_NUMBER_COUNT"), r("TRADE_NUMBER_1"), r("TRADE_NUMBER_2"))).ToArray)
    End Sub

End Class
