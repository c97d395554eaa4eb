' Runs the shared ITZP and ITOP libraries against a throwaway application folder under the temp
' directory, with bin, conf and mdb subfolders and hand-written XML settings. Each scenario is a
' shared Sub that a fresh AppDomain rooted at that bin folder executes through RunInApp. The Sub
' finds the folder through the domain's "root" data slot and hands back one pipe-joined string
' through Answer, and the Fact compares that string whole. Most jobs start from Session, which
' loads chain C1's configuration before the component under test is used. The checks that need no
' folder layout run directly in the test domain.
Imports System.IO
Imports Xunit

' IT1 の共通ライブラリ(ITZP / ITOP)の仕事を、一時フォルダの bin\ conf\ mdb\ の形で動かす。
' ClsITZ09E は自分の DLL の場所から ..\conf\ を探すので、DLL の写しを置いた別 AppDomain で実行する。
Public Class ITZPTests

    ''' <summary>
    ''' Builds the folder tree the library expects. Every DLL of the test output is copied into bin
    ''' so the new domain loads those copies. The top-level conf holds the environment and version
    ''' files, and conf\C1 holds the files for chain C1, the chain Session selects. Only the schema
    ''' script it1.sql is written to mdb, and DBPATH names it1.mdb next to it. The GUID in the
    ''' folder name keeps concurrent runs apart.
    ''' </summary>
    Private Shared Function MakeApp() As String
        Dim root As String = Path.Combine(Path.GetTempPath(), "itzp_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(root, "bin"))
        Directory.CreateDirectory(Path.Combine(root, "conf", "C1"))
        Directory.CreateDirectory(Path.Combine(root, "mdb"))
        For Each f As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll")
            File.Copy(f, Path.Combine(root, "bin", Path.GetFileName(f)))
        Next
        Dim db As String = Path.Combine(root, "mdb", "it1.mdb")
        ' DBPATH carries the absolute database path. OPTION/HISTORY/LEVEL is 1, the level the
        ' history test depends on.
        File.WriteAllText(Path.Combine(root, "conf", "quateren.xml"),
            "<iTeranConfiguration>" &
            Row("SYSTEM", "", "", "0") & Row("VERSION", "", "", "1.0") & Row("DBPATH", "", "", db) &
            Row("OPTION", "HISTORY", "LEVEL", "1") & "</iTeranConfiguration>")
        File.WriteAllText(Path.Combine(root, "conf", "VERUP.xml"), "<VERUPConfiguration>" & Row("VERSION", "", "", "1.0") & "</VERUPConfiguration>")
        ' WKPATH points back at root. REPORT/RPTITA10A/NAME supplies the title that the print
        ' preview test expects as the form text.
        File.WriteAllText(Path.Combine(root, "conf", "C1", "sysconf.xml"),
            "<SYSCONFiguration>" & Row("WKPATH", "", "", root) & Row("REPORT", "RPTITA10A", "NAME", "", "納品明細") & "</SYSCONFiguration>")
        ' Layout F01 is a 12-character record: ident D at position 1, then CD as 5 characters of
        ' text from position 2, then KIN as 6 signed digits of type S9E from position 7, so 1 + 5
        ' + 6 fills the length exactly.
        File.WriteAllText(Path.Combine(root, "conf", "C1", "F01.xml"),
            "<F01Configuration>" & Row("LAYOUT", "RECORD", "NAME", "", "F01") & Row("LAYOUT", "RECORD", "LENGTH", "", "12") &
            Row("LAYOUT", "RECORD", "IDENT", "", "D") & Row("LAYOUT", "RECORD", "IDTPOS", "", "1") & Row("LAYOUT", "RECORD", "IDTLEN", "", "1") &
            Row("LAYOUT", "COL", "C01", "START", "2") & Row("LAYOUT", "COL", "C01", "LENGTH", "5") &
            Row("LAYOUT", "COL", "C01", "DATATYPE", "X") & Row("LAYOUT", "COL", "C01", "BINDCOL", "CD") &
            Row("LAYOUT", "COL", "C02", "START", "7") & Row("LAYOUT", "COL", "C02", "LENGTH", "6") &
            Row("LAYOUT", "COL", "C02", "DATATYPE", "S9E") & Row("LAYOUT", "COL", "C02", "BINDCOL", "KIN") & "</F01Configuration>")
        ' Paper settings for report ID RPTITA10A; the preview test expects them to come out as
        ' Landscape and PaperA3.
        File.WriteAllText(Path.Combine(root, "conf", "C1", "RPTITA10A.xml"),
            "<RPTITA10AConfiguration>" & Row("PRINTSETTING", "", "ORIENTATION", "", "LANDSCAPE") &
            Row("PRINTSETTING", "", "PAPERSIZE", "", "A3") & "</RPTITA10AConfiguration>")
        ' Control settings are keyed by form FrmT and control name, and the names match the Name
        ' given to the controls in JobSessionAndScreenConf. VALUETEXT 1234.56 lies above MAXVALUE
        ' 500, and the expected result shows it formatted but not clamped.
        File.WriteAllText(Path.Combine(root, "conf", "C1", "ITEP.xml"),
            "<ITEPConfiguration>" &
            Row("CTL", "FrmT", "txtCode", "HANKAKUONLY", "True") & Row("CTL", "FrmT", "txtCode", "ALLOWNUMBER", "True") &
            Row("CTL", "FrmT", "txtCode", "MAXLENGTH", "5") & Row("CTL", "FrmT", "txtCode", "ENABLED", "False") &
            Row("CTL", "FrmT", "numKin", "DECIMALPLACE", "1") & Row("CTL", "FrmT", "numKin", "FORMATTEXT", "#,##0.0") &
            Row("CTL", "FrmT", "numKin", "MAXVALUE", "500") & Row("CTL", "FrmT", "numKin", "VALUETEXT", "1234.56") &
            Row("CTL", "FrmT", "lblTitle", "TEXT", "得意先") & Row("CTL", "FrmT", "lblTitle", "VISIBLE", "False") &
            "</ITEPConfiguration>")
        ' ITCOPH receives operation history rows, and ITMTST is a scratch table for the database
        ' and output tests.
        File.WriteAllText(Path.Combine(root, "mdb", "it1.sql"),
            "CREATE TABLE ITCOPH (OPH_ADD_DT TEXT, OPH_SYA_CD TEXT, OPH_SYA_NM TEXT, OPH_TRI_CD TEXT, OPH_TRI_NM TEXT, OPH_OP_NM TEXT, OPH_OP_MSG TEXT);" & vbLf &
            "CREATE TABLE ITMTST (TST_CD TEXT, TST_NM TEXT, TST_KIN DOUBLE);")
        Return root
    End Function

    ''' <summary>
    ''' Builds one Conf element. With four arguments the fourth becomes VALUE and KEY3 stays empty,
    ''' so Row("SYSTEM", "", "", "0") gives KEY3 "" and VALUE 0. With five arguments the fourth is
    ''' KEY3 and the fifth is VALUE. The text is concatenated as is, without XML escaping.
    ''' </summary>
    Private Shared Function Row(ByVal kubun As String, ByVal k1 As String, ByVal k2 As String, ByVal k3 As String, Optional ByVal value As String = Nothing) As String
        ' Both assignments belong to the single-line If, so KEY3 is cleared only when the value
        ' was omitted.
        If value Is Nothing Then value = k3 : k3 = ""
        Return "<Conf><KUBUN>" & kubun & "</KUBUN><KEY1>" & k1 & "</KEY1><KEY2>" & k2 & "</KEY2><KEY3>" & k3 & "</KEY3><VALUE>" & value & "</VALUE></Conf>"
    End Function

    ' 別 AppDomain(ApplicationBase = root\bin)で job を動かし、その結果文字列を返す
    Private Shared Function RunInApp(ByVal root As String, ByVal job As CrossAppDomainDelegate) As String
        ' With ApplicationBase at root\bin, the new domain resolves the copied DLLs, so lookups
        ' relative to an assembly start from the copies rather than from the test output.
        Dim setup As New AppDomainSetup With {.ApplicationBase = Path.Combine(root, "bin")}
        Dim dom As AppDomain = AppDomain.CreateDomain("itzp", Nothing, setup)
        ' The Finally removes the folder even when the Join assertion fails. Its errors are
        ' swallowed, so cleanup never replaces the job's result or that failure.
        Try
            ' The job reads this slot to find its folder, so it is set before DoCallBack starts.
            dom.SetData("root", root)
            ' The job runs on its own background thread so that a box that never closes makes the
            ' Join time out and fail the test instead of hanging the run. As a background thread,
            ' it does not keep the process alive afterwards.
            Dim th As New Threading.Thread(Sub() dom.DoCallBack(job)) With {.IsBackground = True}
            th.Start()
            Assert.True(th.Join(60000), "job did not finish (a message box?)")
            Return CStr(dom.GetData("result"))
        Finally
            ' フォームを作った AppDomain を Mono で Unload するとテストホストが落ちるので、残したままにする
            Try : Directory.Delete(root, True) : Catch : End Try
        End Try
    End Function

    ''' <summary>
    ''' Runs the scenario inside the job's domain and stores its string in the result slot. An
    ''' exception is stored as ERR followed by its full text, so it shows up in the failing
    ''' Assert.Equal message instead of escaping on the worker thread.
    ''' </summary>
    Private Shared Sub Answer(ByVal f As Func(Of String))
        Try
            AppDomain.CurrentDomain.SetData("result", f())
        Catch ex As Exception
            AppDomain.CurrentDomain.SetData("result", "ERR " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Every job opens its session the same way: chain C1 and vendor V1, with the chain ID set on
    ''' p_ITZ09E before GetConfFile is called. The expected results show that afterwards the
    ''' environment values are loaded and p_ITZ09D holds an open connection to it1.mdb.
    ''' </summary>
    Private Shared Function Session() As ITZP.ClsITZ99Z
        Dim s As New ITZP.ClsITZ99Z()
        s.p_strChainCD = "C1"
        s.p_strVenderCD = "V1"
        s.p_ITZ09E.p_strChainID = "C1"
        s.p_ITZ09E.GetConfFile()
        Return s
    End Function

    ' --- ClsITZ99Z が conf を読み DB を開き、ClsITZ09E が画面の設定をコントロールに当てる ---
    Private Shared Sub JobSessionAndScreenConf()
        Answer(Function()
                   Dim s As ITZP.ClsITZ99Z = Session()
                   Dim txt As New ITYP.ClsITY011 With {.Name = "txtCode"}
                   Dim num As New ITYP.ClsITY012 With {.Name = "numKin"}
                   Dim lbl As New Label With {.Name = "lblTitle"}
                   With s.p_ITZ09E
                       ' A missing ITEP file yields the short answer "no ITEP" instead of an
                       ' exception.
                       If Not .GetConfFile("ITEP") Then Return "no ITEP"
                       ' All three setters receive form FrmT and the same first table of
                       ' p_dsSubConf. The expected values show that the rows for each control's
                       ' Name are the ones applied.
                       .SetCtlITY011txt("FrmT", txt, .p_dsSubConf.Tables(0))
                       .SetCtlITY012txt("FrmT", num, .p_dsSubConf.Tables(0))
                       .SetCtlProp("FrmT", lbl, .p_dsSubConf.Tables(0))
                   End With
                   ' The field order must line up with the expected string in the Fact. The XML
                   ' path comparison expects root\conf followed by a forward slash.
                   Return String.Join("|", s.p_strSysEnv, s.p_strVerNo, Path.GetFileName(s.p_strDBPath),
                                      (s.p_ITZ09D.p_oleCon.State = ConnectionState.Open).ToString(),
                                      s.p_ITZ09E.p_strXMLPath = Path.Combine(CStr(AppDomain.CurrentDomain.GetData("root")), "conf") & "/",
                                      txt.HankakuOnly, txt.AllowNumber, txt.AllowLower, txt.MaxLength, txt.ReadOnly, txt.TabStop,
                                      num.DecimalPlace, num.MaxValue, num.Text, lbl.Text, lbl.Visible)
               End Function)
    End Sub

    <Fact>
    Public Sub SessionLoadsConfOpensDbAndAppliesScreenConf()
        Dim r As String = RunInApp(MakeApp(), AddressOf JobSessionAndScreenConf)
        ' ENABLED False shows up as ReadOnly True with TabStop False. AllowLower stays False
        ' because ITEP.xml never sets it. VALUETEXT 1234.56 with DECIMALPLACE 1 and FORMATTEXT
        ' #,##0.0 becomes 1,234.6, even though MAXVALUE is 500.
        Assert.Equal("0|1.0|it1.mdb|True|True|True|True|False|5|True|False|1|500|1,234.6|得意先|False", r)
    End Sub

    ' --- ClsITZ09D: 書込み・取消・確定・読込み、CompactMDB (JRO) ---
    Private Shared Sub JobDatabase()
        Answer(Function()
                   Dim s As ITZP.ClsITZ99Z = Session()
                   Dim out As New List(Of String)
                   With s.p_ITZ09D
                       ' The first transaction is rolled back, so only B2 may appear below. The
                       ' reader and the DataSet both seeing exactly one row is what proves the
                       ' rollback.
                       .BeginTrans()
                       .Execute("INSERT INTO ITMTST VALUES('A1','取消',1)")
                       .RollbackTrans()
                       .BeginTrans()
                       .Execute("INSERT INTO ITMTST VALUES('B2','確定',12.5)")
                       .CommitTrans()
                       .OpenReader(.p_oleRdr, "SELECT TST_CD, TST_NM, TST_KIN FROM ITMTST ORDER BY TST_CD")
                       While .p_oleRdr.Read()
                           ' Mixes lookup by column name and by ordinal; B2, 確定 and 12.5
                           ' concatenate to B2確定12.5.
                           out.Add(.GetString(.p_oleRdr, "TST_CD") & .GetString(.p_oleRdr, 1) & .GetDouble(.p_oleRdr, "TST_KIN"))
                       End While
                       .p_oleRdr.Close()
                       Dim ds As New DataSet
                       .OpenDataSet(ds, "ITMTST", "SELECT * FROM ITMTST")
                       out.Add(ds.Tables("ITMTST").Rows.Count.ToString())
                       ' 詰めた後は同じパスで開き直している
                       out.Add(.CompactMDB().ToString())
                       ' Reading again after CompactMDB checks that p_oleRdr works against the
                       ' reopened database and that the committed row survived.
                       .OpenReader(.p_oleRdr, "SELECT TST_NM FROM ITMTST")
                       .p_oleRdr.Read()
                       out.Add(.GetString(.p_oleRdr, 0))
                       .p_oleRdr.Close()
                   End With
                   ' CompactMDB is expected to leave no .tmp file beside the database.
                   out.Add(File.Exists(Path.ChangeExtension(s.p_strDBPath, ".tmp")).ToString())
                   Return String.Join("|", out)
               End Function)
    End Sub

    <Fact>
    Public Sub DatabaseWrapperRollsBackCommitsReadsAndCompacts()
        Assert.Equal("B2確定12.5|1|True|確定|False", RunInApp(MakeApp(), AddressOf JobDatabase))
    End Sub

    ' --- ClsITZ09F: 操作履歴は設定の LEVEL までだけ書く。ClsITZ09C の入力チェック ---
    Private Shared Sub JobHistoryAndInputCheck()
        Answer(Function()
                   Dim s As ITZP.ClsITZ99Z = Session()
                   ' Both calls are expected to return True, yet only the second call's row
                   ' reaches ITCOPH, with LEVEL 1 in quateren.xml deciding which kind is kept.
                   Dim r1 As Boolean = s.p_ITZ09F.WriteOPHistory(ITZP.ClsITZ09F.OpeKbn.StartProcess, "C1", "チェーン", "V1", "ベンダー", "画面", "画面開始")
                   ' O'Neil is read back from OPH_TRI_NM, which checks that the apostrophe is
                   ' stored intact.
                   Dim r2 As Boolean = s.p_ITZ09F.WriteOPHistory(1, "C1", "チェーン", "V1", "O'Neil", "画面", "画面終了")
                   Dim rows As New List(Of String)
                   With s.p_ITZ09D
                       .OpenReader(.p_oleRdr, "SELECT OPH_TRI_NM, OPH_OP_MSG FROM ITCOPH")
                       While .p_oleRdr.Read()
                           rows.Add(.GetString(.p_oleRdr, 0) & "/" & .GetString(.p_oleRdr, 1))
                       End While
                       .p_oleRdr.Close()
                   End With
                   ' 入力必須チェック: 表示中の空欄だけが False
                   Dim frm As New Form
                   Dim txt As New TextBox
                   frm.Controls.Add(txt)
                   Dim hidden As Boolean = s.p_ITZ09C.TextInputCheck(txt)
                   frm.Show()
                   Dim emptyShown As Boolean = s.p_ITZ09C.TextInputCheck(txt)
                   txt.Text = "x"
                   Dim filled As Boolean = s.p_ITZ09C.TextInputCheck(txt)
                   frm.Close()
                   Return String.Join("|", r1, r2, String.Join(",", rows), hidden, emptyShown, filled)
               End Function)
    End Sub

    <Fact>
    Public Sub OperationHistoryKeepsOnlyTheConfiguredLevelAndInputCheck()
        Assert.Equal("True|True|O'Neil/画面終了|True|False|True", RunInApp(MakeApp(), AddressOf JobHistoryAndInputCheck))
    End Sub

    ' --- ClsITZ09C: 問合せは Yes/No で答えを返し、題名は "(" の前まで。iTTMR 動作中は出さずに 0 ---
    Private Shared Sub JobMessageBox()
        Answer(Function()
                   Dim s As ITZP.ClsITZ99Z = Session()
                   Dim seen As String = ""
                   ' A WinForms timer ticks on this thread while the modal box runs its message
                   ' loop. The handler records the modal form's title, answers Yes and stops
                   ' itself, so any later box would stay open and make RunInApp time out.
                   Dim tmr As New Timer With {.Interval = 200}
                   AddHandler tmr.Tick, Sub()
                                            For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                                If f.Modal Then seen = f.Text : f.DialogResult = DialogResult.Yes : tmr.Stop()
                                            Next
                                        End Sub
                   tmr.Start()
                   ' The title "得意先登録(C1) V1" is expected to appear as just 得意先登録, the part before
                   ' the opening parenthesis.
                   Dim asked As MsgBoxResult = s.p_ITZ09C.ShowMsgBox(94, "よろしいですか", "得意先登録(C1) V1")
                   ' With blnITTMR set, no box is shown and the result is 0, which the expected
                   ' string records as a number.
                   s.blnITTMR = True
                   Dim silent As MsgBoxResult = s.p_ITZ09C.ShowMsgBox(94, "よろしいですか", "得意先登録")
                   Return String.Join("|", seen, asked, CInt(silent))
               End Function)
    End Sub

    <Fact>
    Public Sub QuestionBoxAnswersAndStaysSilentUnderTimerMode()
        Assert.Equal("得意先登録|Yes|0", RunInApp(MakeApp(), AddressOf JobMessageBox))
    End Sub

    ' --- ClsITZ014: 帳票を読み、帳票名と帳票ごとの用紙設定(conf\<chain>\<帳票ID>.xml)を当てる ---
    Private Shared Sub JobPrintPreview()
        Answer(Function()
                   Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                   Dim s As ITZP.ClsITZ99Z = Session()
                   Dim rpt As String = Path.Combine(root, "RptITA10A.rpt")
                   File.WriteAllText(rpt, "納品明細")
                   Dim ds As New DataSet
                   ds.Tables.Add("DTL").Columns.Add("SHO_NM")
                   ds.Tables("DTL").Rows.Add("りんご")
                   Using frm As New ITZP.ClsITZ014(s)
                       ' The title 納品明細 comes from REPORT/RPTITA10A/NAME in sysconf.xml, and the
                       ' paper settings come from conf\C1\RPTITA10A.xml; both match the report ID
                       ' passed here.
                       Dim ok As Boolean = frm.PrepareReport(rpt, "RPTITA10A", ds)
                       ' The viewer is found by its control name crv, with the search including
                       ' nested containers, and its ReportSource is read late-bound through
                       ' Object.
                       Dim crv As Object = frm.Controls.Find("crv", True)(0)
                       Dim opt As CrystalDecisions.CrystalReports.Engine.PrintOptions = CType(crv.ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument).PrintOptions
                       Return String.Join("|", ok, frm.Text, opt.PaperOrientation, opt.PaperSize)
                   End Using
               End Function)
    End Sub

    <Fact>
    Public Sub PrintPreviewTakesReportNameAndPaperSettings()
        Assert.Equal("True|納品明細|Landscape|PaperA3", RunInApp(MakeApp(), AddressOf JobPrintPreview))
    End Sub

    ' --- ClsITZ09H: 固定長レコードの作成と読込み(S9E は最終桁に符号を重ねる) ---
    Private Shared Sub JobFixedRecord()
        Answer(Function()
                   Dim s As ITZP.ClsITZ99Z = Session()
                   ' The layout is read under the name F01, and GetRecordInf is called before any
                   ' ConvData.
                   Dim h As New ITZP.ClsITZ09H(s, "F01")
                   If Not h.GetRecordInf() Then Return "no layout"
                   Dim dt As New DataTable
                   dt.Columns.Add("CD", GetType(String))
                   dt.Columns.Add("KIN", GetType(Double))
                   Dim rec As String = Nothing
                   ' CD AB is padded to five characters. KIN -123 becomes 000123 in six digits,
                   ' with the sign folded into the last digit, which turns 3 into L. With ident D
                   ' first, this gives DAB   00012L. Likewise 40 becomes 00004{, where { is the
                   ' positive form of 0.
                   h.ConvData(dt.Rows.Add("AB", -123.0), rec)
                   Dim back As DataRow = dt.NewRow()
                   ' The overload that takes the string fills the DataRow, reversing the
                   ' conversion. The expected CD is AB without its padding, and KIN is -123.
                   h.ConvData(rec, back)
                   Dim rec2 As String = Nothing
                   h.ConvData(dt.Rows.Add("Z", 40.0), rec2)
                   Return String.Join("|", rec, back("CD"), back("KIN"), rec2)
               End Function)
    End Sub

    <Fact>
    Public Sub FixedRecordWritesAndReadsSignedZonedNumbers()
        Assert.Equal("DAB   00012L|AB|-123|DZ    00004{", RunInApp(MakeApp(), AddressOf JobFixedRecord))
    End Sub

    ' --- ClsITZ09H: 識別子が最初の列より後ろにあるとき、識別子はその位置(IDTPOS)に置かれる ---
    Private Shared Sub JobFixedRecordIdentAfterColumn()
        Answer(Function()
                   Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                   File.WriteAllText(Path.Combine(root, "conf", "C1", "F02.xml"),
                       "<F02Configuration>" & Row("LAYOUT", "RECORD", "NAME", "", "F02") & Row("LAYOUT", "RECORD", "LENGTH", "", "10") &
                       Row("LAYOUT", "RECORD", "IDENT", "", "D") & Row("LAYOUT", "RECORD", "IDTPOS", "", "5") & Row("LAYOUT", "RECORD", "IDTLEN", "", "1") &
                       Row("LAYOUT", "COL", "C01", "START", "1") & Row("LAYOUT", "COL", "C01", "LENGTH", "3") &
                       Row("LAYOUT", "COL", "C01", "DATATYPE", "X") & Row("LAYOUT", "COL", "C01", "BINDCOL", "CD") &
                       Row("LAYOUT", "COL", "C02", "START", "7") & Row("LAYOUT", "COL", "C02", "LENGTH", "2") &
                       Row("LAYOUT", "COL", "C02", "DATATYPE", "X") & Row("LAYOUT", "COL", "C02", "BINDCOL", "NM") & "</F02Configuration>")
                   ' F02 places C01 at positions 1 to 3, the ident at 5 and C02 at 7 to 8 in a
                   ' 10-character record. The gaps stay spaces, so ABC and XY give ABC, a space,
                   ' D, a space, XY and two trailing spaces.
                   Dim h As New ITZP.ClsITZ09H(Session(), "F02")
                   If Not h.GetRecordInf() Then Return "no layout"
                   Dim dt As New DataTable
                   dt.Columns.Add("CD", GetType(String))
                   dt.Columns.Add("NM", GetType(String))
                   Dim rec As String = Nothing
                   h.ConvData(dt.Rows.Add("ABC", "XY"), rec)
                   Return "[" & rec & "]"
               End Function)
    End Sub

    <Fact>
    Public Sub FixedRecordPutsTheIdentAtItsPositionAfterAColumn()
        Assert.Equal("[ABC D XY  ]", RunInApp(MakeApp(), AddressOf JobFixedRecordIdentAfterColumn))
    End Sub

    ' --- ClsITZ09H: 出荷報告の固定長 (処理区分つき ConvData)。値の無い (Null の) 文字列 X の列は、設定の初期値 (DEFAULT) で書く ---
    Private Shared Sub JobFixedRecordDefaultOfNullText()
        Answer(Function()
                   Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                   File.WriteAllText(Path.Combine(root, "conf", "C1", "F03.xml"),
                       "<F03Configuration>" & Row("LAYOUT", "RECORD", "NAME", "", "F03") & Row("LAYOUT", "RECORD", "LENGTH", "", "10") &
                       Row("LAYOUT", "RECORD", "IDENT", "", "D") & Row("LAYOUT", "RECORD", "IDTPOS", "", "1") & Row("LAYOUT", "RECORD", "IDTLEN", "", "1") &
                       Row("LAYOUT", "COL", "C01", "START", "2") & Row("LAYOUT", "COL", "C01", "LENGTH", "3") &
                       Row("LAYOUT", "COL", "C01", "DATATYPE", "X") & Row("LAYOUT", "COL", "C01", "BINDCOL", "CD") &
                       Row("LAYOUT", "COL", "C02", "START", "5") & Row("LAYOUT", "COL", "C02", "LENGTH", "4") &
                       Row("LAYOUT", "COL", "C02", "DATATYPE", "X") & Row("LAYOUT", "COL", "C02", "BINDCOL", "NM") &
                       Row("LAYOUT", "COL", "C02", "DEFAULT", "ZZ") & "</F03Configuration>")
                   Dim h As New ITZP.ClsITZ09H(Session(), "F03")
                   If Not h.GetRecordInf() Then Return "no layout"
                   Dim dt As New DataTable
                   dt.Columns.Add("CD", GetType(String))
                   dt.Columns.Add("NM", GetType(String))
                   dt.Columns.Add("DNH_ADD_KBN", GetType(String))
                   ' NM is DBNull, so column C02 falls back to its configured DEFAULT, ZZ.
                   Dim r As DataRow = dt.Rows.Add("ABC", DBNull.Value, DBNull.Value)
                   Dim rec As String = Nothing
                   ' With a processing value (3 here), the expected record is the same as the
                   ' plain fixed form: D, then ABC, then ZZ padded to four, then spaces up to
                   ' length 10.
                   h.ConvData(r, "3", rec)
                   ' 同じ行を、ほかの ConvData (固定長、訂正ファイルの形、発注の件数つき) と ConvDataCSV でも
                   Dim fixedRec As String = Nothing
                   h.ConvData(r, fixedRec)
                   Dim vdfRec As String = Nothing
                   ' Passing False drops the ident and the columns start at the first position:
                   ' ABC and ZZ followed by five spaces still fill 10 characters.
                   h.ConvData(r, vdfRec, False)
                   Dim orderRec As String = Nothing
                   ' The order form, with its counts all zero except the first, is expected to
                   ' yield the same record as the plain form.
                   h.ConvData(r, orderRec, 1, 0, 0, 0, 0, 0, 0, 0, 0)
                   Dim csvRec As String = Nothing
                   ' The CSV form writes only the two bound columns, each quoted, with no ident
                   ' and no padding.
                   h.ConvDataCSV(r, csvRec)
                   Return "[" & rec & "][" & fixedRec & "][" & vdfRec & "][" & orderRec & "]" & csvRec
               End Function)
    End Sub

    <Fact>
    Public Sub FixedRecordWritesTheDefaultOfANullTextColumn()
        Assert.Equal("[DABCZZ    ][DABCZZ    ][ABCZZ     ][DABCZZ    ]""ABC"",""ZZ""", RunInApp(MakeApp(), AddressOf JobFixedRecordDefaultOfNullText))
    End Sub

    ' --- ClsITZ09H: CSV の読込み。長さは空でよく、9S は後ろの符号を読む(符号なしもそのまま) ---
    Private Shared Sub JobCsvRecordTrailingSign()
        Answer(Function()
                   Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                   ' C01 は識別子の列で、行に結び付けない(出荷されたチェーンの CSV レイアウトと同じ)
                   File.WriteAllText(Path.Combine(root, "conf", "C1", "C02.xml"),
                       "<C02Configuration>" & Row("LAYOUT", "RECORD", "NAME", "", "C02") &
                       Row("LAYOUT", "RECORD", "IDENT", "", "D") & Row("LAYOUT", "RECORD", "IDTPOS", "", "1") & Row("LAYOUT", "RECORD", "IDTLEN", "", "1") &
                       Row("LAYOUT", "COL", "C01", "START", "1") & Row("LAYOUT", "COL", "C01", "LENGTH", "") & Row("LAYOUT", "COL", "C01", "DATATYPE", "X") &
                       Row("LAYOUT", "COL", "C02", "START", "2") & Row("LAYOUT", "COL", "C02", "LENGTH", "") &
                       Row("LAYOUT", "COL", "C02", "DATATYPE", "9S") & Row("LAYOUT", "COL", "C02", "BINDCOL", "SU") &
                       Row("LAYOUT", "COL", "C03", "START", "3") & Row("LAYOUT", "COL", "C03", "LENGTH", "") &
                       Row("LAYOUT", "COL", "C03", "DATATYPE", "9S") & Row("LAYOUT", "COL", "C03", "BINDCOL", "SU2") & "</C02Configuration>")
                   ' The lengths are empty and the fields are split by commas. C01 has no BINDCOL,
                   ' so the quoted D feeds no column of the row.
                   Dim h As New ITZP.ClsITZ09H(Session(), "C02")
                   If Not h.GetRecordInf() Then Return "no layout"
                   Dim dt As New DataTable
                   dt.Columns.Add("SU", GetType(Integer))
                   dt.Columns.Add("SU2", GetType(Integer))
                   Dim dr As DataRow = dt.NewRow()
                   ' 123- carries its sign after the digits and reads as -123. 45 has no sign and
                   ' reads as 45. The call is expected to return True.
                   Dim ok As Boolean = h.ConvDataCSV("""D"",123-,45", dr)
                   Return String.Join("|", ok, dr("SU"), dr("SU2"))
               End Function)
    End Sub

    <Fact>
    Public Sub CsvRecordReadsTrailingSignNumbers()
        Assert.Equal("True|-123|45", RunInApp(MakeApp(), AddressOf JobCsvRecordTrailingSign))
    End Sub

    ' --- ClsITZ09B: 和暦・西暦変換は実行環境設定の同じ表から、区分と年の範囲が合う行を使う(出荷される quateren.xml に変換行はないので足す) ---
    Private Shared Function EraTable() As DataTable
        ' Walks up from the test output folder until an ancestor holds app\conf\quateren.xml. The
        ' loop has no stop before the filesystem root, so that file must exist somewhere above.
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until File.Exists(Path.Combine(d.FullName, "app", "conf", "quateren.xml"))
            d = d.Parent
        Loop
        Dim ds As New DataSet
        ds.ReadXml(Path.Combine(d.FullName, "app", "conf", "quateren.xml"))
        Dim t As DataTable = ds.Tables(0)
        ' Rows follow the Conf column order KUBUN, KEY1, KEY2, KEY3, VALUE. The expected results
        ' below treat KEY1 to KEY2 as a year range and VALUE as an offset.
        t.Rows.Add("WHENKAN", "2019", "9999", "", "20180000")
        t.Rows.Add("WHENKAN", "1989", "2019", "", "19880000")
        t.Rows.Add("SHENKAN", "00", "89", "", "20000000")
        t.Rows.Add("SHENKAN", "90", "99", "", "19000000")
        Return t
    End Function

    <Fact>
    Public Sub WarekiTakesTheEraRowOfTheDate()
        ' 2020 falls in the 2019 to 9999 row, and 20200401 minus 20180000 is 20401, written as the
        ' six digits 020401.
        Assert.Equal("020401", New ITZP.ClsITZ09B().GetWareki("20200401", EraTable()))
    End Sub

    <Fact>
    Public Sub SeirekiTakesTheCenturyRowOfTheYear()
        ' Year 20 falls in the 00 to 89 row, and 200501 plus 20000000 gives 20200501.
        Assert.Equal("20200501", New ITZP.ClsITZ09B().GetSeireki("200501", EraTable()))
    End Sub

    ' --- ClsITZ09A: SQL の空の文字列 '' を null に置き換えても、ReSNGL で二重にした文字列中の引用符はそのまま ---
    <Fact>
    Public Sub SqlNullKeepsADoubledQuoteInsideALiteral()
        Dim a As New ITZP.ClsITZ09A()
        ' ReSNGL doubles the quote in O'Brien. ChgSQLNull then turns the empty literal '' into
        ' null without treating the doubled quote as an empty literal.
        Assert.Equal("INSERT INTO T VALUES ('O''Brien', null)", a.ChgSQLNull("INSERT INTO T VALUES ('" & a.ReSNGL("O'Brien") & "', '')", True))
    End Sub

    ' --- ClsITZ014: 設定モードの見本行は整数の列にも入る(入らない値は型の最大値) ---
    Private Shared Sub JobConfigReportIntegerColumn()
        Answer(Function()
                   Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                   Dim s As ITZP.ClsITZ99Z = Session()
                   Dim rpt As String = Path.Combine(root, "RptITA10A.rpt")
                   File.WriteAllText(rpt, "納品明細")
                   ' 失敗すればメッセージが出るので、開いたら閉じる
                   Dim tmr As New Timer With {.Interval = 200}
                   AddHandler tmr.Tick, Sub()
                                            For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                                ' Unlike the question-box handler, this one never
                                                ' stops itself, so every modal box that opens during
                                                ' ConfigReport is closed with OK. The timer is
                                                ' stopped once ConfigReport returns.
                                                If f.Modal Then f.DialogResult = DialogResult.OK
                                            Next
                                        End Sub
                   tmr.Start()
                   Dim ds As New DataSet
                   ' DTL starts with no rows and one Integer column. The expected result is ten
                   ' sample rows whose SU is Integer.MaxValue.
                   ds.Tables.Add("DTL").Columns.Add("SU", GetType(Integer))
                   Using frm As New ITZP.ClsITZ014(s)
                       Dim ok As Boolean = frm.ConfigReport(rpt, "RPTITA10A", ds)
                       tmr.Stop()
                       Return String.Join("|", ok, ds.Tables("DTL").Rows.Count, If(ds.Tables("DTL").Rows.Count > 0, ds.Tables("DTL").Rows(0)("SU"), ""))
                   End Using
               End Function)
    End Sub

    <Fact>
    Public Sub ConfigReportFillsSampleRowsOfAnIntegerColumn()
        Assert.Equal("True|10|" & Integer.MaxValue, RunInApp(MakeApp(), AddressOf JobConfigReportIntegerColumn))
    End Sub

    ' --- ITOP: 出力用セッションと出力用DB(ClsITZ99Z の派生として呼び出し側が組む形) ---
    Private Shared Sub JobOutputDb()
        Answer(Function()
                   Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                   ' The schema script is copied under the new database's base name, mirroring the
                   ' it1.mdb and it1.sql pair that MakeApp lays out.
                   File.Copy(Path.Combine(root, "mdb", "it1.sql"), Path.Combine(root, "mdb", "out.sql"))
                   Dim ito As New ITOP.ClsITO99Z(IsMDI:=False)
                   ' The session's default connection is closed before p_ITZ09D is replaced with
                   ' one for out.mdb.
                   ito.p_ITZ09D.p_oleCon.Close()
                   ito.p_ITZ09D = New ITOP.ClsITO09D(Path.Combine(root, "mdb", "out.mdb"), False)
                   ' p_ITZ09G is built on the new database object, which is cast from the
                   ' property's type back to ClsITO09D.
                   ito.p_ITZ09G = New ITOP.ClsITO09G(CType(ito.p_ITZ09D, ITOP.ClsITO09D), "C1", "V1")
                   ito.p_ITZ09D.Execute("INSERT INTO ITMTST VALUES('O1','出力',3)")
                   ' 失敗はログに書かれ(メッセージは出さない経路ではない)ので、ここでは成功だけを見る
                   Dim base As ITZP.ClsITZ99Z = CType(ito, ITZP.ClsITZ99Z)
                   Return String.Join("|", File.Exists(Path.Combine(root, "mdb", "out.mdb")),
                                      base.p_ITZ09D.GetType().FullName)
               End Function)
    End Sub

    <Fact>
    Public Sub OutputSessionWorksOnItsOwnDatabase()
        Assert.Equal("True|ITOP.ClsITO09D", RunInApp(MakeApp(), AddressOf JobOutputDb))
    End Sub

    ' --- ClsITZ015: ドライブの木(Scripting.FileSystemObject)を作り、開いたフォルダの下を並べる ---
    <Fact>
    Public Sub FolderPickerListsDrivesAndExpandsFolders()
        ' Runs in the test's own domain because the folder picker needs no conf layout. A fresh
        ' temp folder with exactly one subfolder keeps the expected children predictable.
        Dim root As String = Path.Combine(Path.GetTempPath(), "itzp_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(root, "sub"))
        Using frm As New ITZP.ClsITZ015
            frm.Show()
            Dim tree As TreeView = CType(frm.Controls.Find("trrExplr", True)(0), TreeView)
            ' ルート "/" のドライブは "C:" と同じく区切りなしの名前(空)で並ぶ
            Dim drive As TreeNode = tree.Nodes.Cast(Of TreeNode).FirstOrDefault(Function(n) n.Text = "")
            Assert.NotNull(drive)
            ' 展開で子フォルダが読まれる(まだの印は空の子 1 つ)
            Assert.Equal(1, drive.Nodes.Count)
            drive.Expand()
            Dim node As TreeNode = drive
            ' Each segment of the temp path is found by its text under the previous node and then
            ' expanded, so every folder along the way must be listed. The split uses both
            ' separators so the walk works with either path style.
            For Each part As String In root.Split(New Char() {"/"c, "\"c}, StringSplitOptions.RemoveEmptyEntries)
                node = node.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = part)
                node.Expand()
            Next
            ' After the last expand, the folder lists only sub, with no leftover unexpanded
            ' marker.
            Assert.Equal({"sub"}, node.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray())
            frm.Close()
        End Using
        Directory.Delete(root, True)
    End Sub

End Class
