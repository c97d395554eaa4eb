' Runs the ITAP order receiving, splitting, import, export, correction, slip entry and
' picking-list code end to end against throwaway application folders with bin, conf, mdb and work
' subfolders built from the repository's sample chains. Each Fact builds such a folder with a SQL
' seed, then hands a Shared job to a runner; in this first class the runner executes the job in a
' separate AppDomain whose base is the folder's bin, so the components resolve ..\conf and ..\mdb
' as they would when installed. A job builds a session, drives forms or classes (clicking buttons,
' filling controls, or reaching private members by reflection), reads back files and database
' rows, and flattens everything into one pipe-joined string. That string crosses the domain
' boundary through AppDomain data and is compared whole with the expected text. Timers answer or
' close the modal windows the components open, which would otherwise block the job's thread.
Imports System.IO
Imports System.Text
Imports Xunit

' 041_ITAP (IT1 の直接 EDI 受注・出荷) の仕事を、一時フォルダの bin\ conf\ mdb\ の形で動かす。
' ClsITZ09E は自分の DLL の場所から ..\conf\ を探すので、DLL の写しを置いた別 AppDomain で実行する。
Public Class ITAPTests

    ''' <summary>
    ''' Encoding used by the ITAPTests jobs for the data files they write and read, so byte widths
    ''' line up with the fixed-length layouts the components parse and the Japanese names survive
    ''' the round trip; reading these files with the default UTF-8 would garble the names in the
    ''' comparisons.
    ''' </summary>
    Private Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding("Shift_JIS")

    ''' <summary>
    ''' Builds a fresh application tree under the temp folder and returns its root: bin gets a copy
    ''' of each DLL beside the test assembly, conf gets the system and version settings plus a copy
    ''' of sample chain 8888, and mdb gets the SQL seed. The caller passes the root to RunInApp,
    ''' which deletes the tree when the job is done.
    ''' </summary>
    Private Shared Function MakeApp(ByVal sql As String) As String
        ' The N format gives 32 hex digits with no hyphens, so each call gets its own folder and
        ' separate runs do not share files or databases.
        Dim root As String = Path.Combine(Path.GetTempPath(), "itap_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(root, "bin"))
        Directory.CreateDirectory(Path.Combine(root, "conf", "8888"))
        Directory.CreateDirectory(Path.Combine(root, "mdb"))
        Directory.CreateDirectory(Path.Combine(root, "wk"))
        ' Only *.dll files are copied, so anything else a component needs in bin, such as
        ' IT1iteran.exe, has to be copied by the test itself, as the multi-warehouse and NSK menu
        ' tests do.
        For Each f As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll")
            File.Copy(f, Path.Combine(root, "bin", Path.GetFileName(f)))
        Next
        ' DBPATH names it1.mdb in mdb, and the seed SQL is written beside it under the same base
        ' name as it1.sql; this method does not create the database file itself.
        Dim db As String = Path.Combine(root, "mdb", "it1.mdb")
        ' quateren.xml carries SYSTEM, VERSION and DBPATH rows; each Row call here uses four
        ' arguments, so KEY3 stays empty and the fourth argument becomes VALUE.
        File.WriteAllText(Path.Combine(root, "conf", "quateren.xml"),
            "<iTeranConfiguration>" & Row("SYSTEM", "", "", "0") & Row("VERSION", "", "", "1.0") &
            Row("DBPATH", "", "", db) & "</iTeranConfiguration>")
        File.WriteAllText(Path.Combine(root, "conf", "VERUP.xml"), "<VERUPConfiguration>" & Row("VERSION", "", "", "1.0") & "</VERUPConfiguration>")
        ' 出荷するサンプルチェーン 8888 の設定に、二重配信の行を書くファイル (RECPATH) を足す
        For Each f As String In Directory.GetFiles(Path.Combine(RepoApp(), "conf", "8888"))
            ' GetFiles lists only the top level, so the files directly in the repository's
            ' conf\8888 are copied flat and any subfolder of it is not.
            File.Copy(f, Path.Combine(root, "conf", "8888", Path.GetFileName(f)))
        Next
        ' The copied sysconf.xml gets one more row, RECPATH, naming double.dat in the root;
        ' JobSplit reads that file back to see the line whose record the layout marks USAGE NO.
        Dim conf As String = Path.Combine(root, "conf", "8888", "sysconf.xml")
        Dim x As XDocument = XDocument.Load(conf)
        ' Parsing the Row text into an XElement and appending it under the root keeps the rows
        ' already there; the document is saved before any domain starts, so the components see the
        ' extra row when they load the chain settings.
        x.Root.Add(XElement.Parse(Row("RECPATH", "", "", Path.Combine(root, "double.dat"))))
        x.Save(conf)
        File.WriteAllText(Path.Combine(root, "mdb", "it1.sql"), sql)
        Return root
    End Function

    ''' <summary>
    ''' Builds one Conf element in the KUBUN, KEY1, KEY2, KEY3, VALUE shape the settings files use.
    ''' With four arguments the fourth is the value: Row("DBPATH", "", "", db) gives an empty KEY3
    ''' and VALUE db. With five, as in Row("LAYOUT", "FILE", "BASELEN", "", "10"), KEY3 takes the
    ''' fourth and VALUE the fifth. The text is concatenated as is, so values must not contain XML
    ''' markup characters.
    ''' </summary>
    Private Shared Function Row(ByVal kubun As String, ByVal k1 As String, ByVal k2 As String, ByVal k3 As String, Optional ByVal value As String = Nothing) As String
        ' In a single-line If every statement after Then is conditional, so KEY3 is cleared only
        ' when the value was omitted and the fourth argument has been moved into it.
        If value Is Nothing Then value = k3 : k3 = ""
        Return "<Conf><KUBUN>" & kubun & "</KUBUN><KEY1>" & k1 & "</KEY1><KEY2>" & k2 & "</KEY2><KEY3>" & k3 & "</KEY3><VALUE>" & value & "</VALUE></Conf>"
    End Function

    ''' <summary>
    ''' Runs one job in a new AppDomain whose ApplicationBase is root\bin and returns the string the
    ''' job stored there under "result". The root is stored under "root" before the job starts,
    ''' which is how Root() inside the job finds the tree.
    ''' </summary>
    Private Shared Function RunInApp(ByVal root As String, ByVal job As CrossAppDomainDelegate) As String
        Dim setup As New AppDomainSetup With {.ApplicationBase = Path.Combine(root, "bin")}
        ' Nothing for the evidence argument gives the new domain the current domain's evidence, so
        ' the base directory is the only difference, and that is what lets the copied components
        ' look for their settings relative to root\bin.
        Dim dom As AppDomain = AppDomain.CreateDomain("itap", Nothing, setup)
        Try
            dom.SetData("root", root)
            ' プログラムと同じく bin から動かす (サンプルチェーンの WKPATH は ..\wk)
            Directory.SetCurrentDirectory(Path.Combine(root, "bin"))
            ' The job runs on its own background thread so a hung job, typically a message box
            ' nobody answers, can be abandoned: Join returns False after the timeout, the
            ' assertion fails, and as a background thread it does not keep the test process alive.
            Dim th As New Threading.Thread(Sub() dom.DoCallBack(job)) With {.IsBackground = True}
            th.Start()
            ' The 60000 ms limit covers the whole job, form work included; on a timeout
            ' Assert.True throws, and the Finally below still moves the current folder out of the
            ' tree and tries the delete.
            Assert.True(th.Join(60000), "job did not finish (a message box?)")
            Return CStr(dom.GetData("result"))
        Finally
            ' 部品が移したカレントフォルダ (プロセスに一つ) を消すフォルダの外へ
            Directory.SetCurrentDirectory(Path.GetTempPath())
            ' Delete errors are ignored, so a file still held open by an abandoned job or by the
            ' database engine leaves the folder in the temp directory instead of failing a test
            ' that already has its answer.
            Try : Directory.Delete(root, True) : Catch : End Try
        End Try
    End Function

    ''' <summary>
    ''' Evaluates the job's function inside the job domain and stores its string under "result" for
    ''' RunInApp to read from the outer domain. Any exception becomes "ERR " plus the full exception
    ''' text, so a failure arrives as a readable mismatch in Assert.Equal instead of an unhandled
    ''' exception on the worker thread, which would end the test process.
    ''' </summary>
    Private Shared Sub Answer(ByVal f As Func(Of String))
        Try
            AppDomain.CurrentDomain.SetData("result", f())
        Catch ex As Exception
            AppDomain.CurrentDomain.SetData("result", "ERR " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the root that RunInApp stored under "root"; GetData returns Nothing in a domain where
    ''' that key was never set.
    ''' </summary>
    Private Shared Function Root() As String
        Return CStr(AppDomain.CurrentDomain.GetData("root"))
    End Function

    ''' <summary>
    ''' Builds the session these jobs share: chain 8888 and vendor V1, the chain's settings loaded
    ''' through GetConfFile, and the ClsITZ09G object built from the session's ITZ09D. The chain ID
    ''' is set on p_ITZ09E before GetConfFile is called, and the chain and vendor codes are set
    ''' before the constructor that receives them, so reordering these steps changes what each step
    ''' sees.
    ''' </summary>
    Private Shared Function Session() As ITZP.ClsITZ99Z
        Dim s As New ITZP.ClsITZ99Z()
        s.p_strChainCD = "8888"
        s.p_strVenderCD = "V1"
        s.p_ITZ09E.p_strChainID = "8888"
        s.p_ITZ09E.GetConfFile()
        ' メニュー (quateRenGM) がチェーン選択後に作るコード変換
        s.p_ITZ09G = New ITZP.ClsITZ09G(s.p_ITZ09D, s.p_strChainCD, s.p_strVenderCD)
        Return s
    End Function

    ' --- 受信ファイルの分割 (ClsITA012.SplitData): 識別子ごとに使う行と二重配信ファイルに分け、件数を通信履歴へ ---
    Private Shared Sub JobSplit()
        Answer(Function()
                   Dim s As ITZP.ClsITZ99Z = Session()
                   ' Writes the FJ01 layout over any copy from the sample chain: base length 10, a
                   ' one-character identifier at position 1, CRLF line ends, record R1 with
                   ' identifier A marked USAGE YES and record R2 with identifier B marked USAGE
                   ' NO, both 10 long.
                   File.WriteAllText(Path.Combine(Root(), "conf", "8888", "FJ01.xml"),
                       "<FJ01Configuration>" & Row("LAYOUT", "FILE", "BASELEN", "", "10") & Row("LAYOUT", "FILE", "IDTPOS", "", "1") &
                       Row("LAYOUT", "FILE", "IDTLEN", "", "1") & Row("LAYOUT", "FILE", "IDTLINE", "", "CRLF") &
                       Row("LAYOUT", "RECORD", "R1", "IDENT", "A") & Row("LAYOUT", "RECORD", "R1", "USAGE", "YES") & Row("LAYOUT", "RECORD", "R1", "RECLEN", "10") &
                       Row("LAYOUT", "RECORD", "R2", "IDENT", "B") & Row("LAYOUT", "RECORD", "R2", "USAGE", "NO") & Row("LAYOUT", "RECORD", "R2", "RECLEN", "10") &
                       "</FJ01Configuration>")
                   Dim inFile As String = Path.Combine(Root(), "recv.dat")
                   ' Three lines with identifiers A, B and A; the first carries double-byte
                   ' characters, so the split has to keep Shift_JIS text intact. The expected
                   ' result puts both A lines, in input order, in the output file and the B line
                   ' in double.dat.
                   File.WriteAllText(inFile, "A商品0001" & vbCrLf & "B000000002" & vbCrLf & "A000000003" & vbCrLf, SJIS)
                   ' strFileID names the layout just written; the output file is named by
                   ' SplitData and read back from strOutfileName afterward, so its name is part of
                   ' what the Fact checks.
                   Dim split As New ITAP.ClsITA012(s, New ITAP.ClsITA099) With {.strFileID = "FJ01", .strInFileName = inFile, .strFormat = "FIX"}
                   Dim ok As Boolean = split.SplitData()
                   ' cnt stays Nothing if the history row is not found, and String.Join renders
                   ' Nothing as an empty field, so a missing row shows as an empty last value
                   ' rather than an exception.
                   Dim cnt As Object = Nothing
                   With s.p_ITZ09D
                       ' Only the second seeded history row is read back; the expected count of 3
                       ' covers all three input lines, the B line sent to double.dat included.
                       If .OpenReader(.p_oleRdr, "SELECT CMH_SR_CNT FROM ITCCMH WHERE CMH_ADD_DT = '20240102'") AndAlso .p_oleRdr.Read() Then cnt = .p_oleRdr.GetValue(0)
                       .p_oleRdr.Close()
                   End With
                   ' Line ends in both files become slashes so the whole answer fits one
                   ' pipe-separated line; CRLF is replaced before bare LF so a CRLF does not turn
                   ' into two slashes.
                   Return String.Join("|", ok, Path.GetFileName(split.strOutfileName),
                                      File.ReadAllText(split.strOutfileName, SJIS).Replace(vbCrLf, "/").Replace(vbLf, "/"),
                                      File.ReadAllText(Path.Combine(Root(), "double.dat"), SJIS).Replace(vbCrLf, "/").Replace(vbLf, "/"), cnt)
               End Function)
    End Sub

    <Fact>
    Public Sub ReceivedFileIsSplitByRecordIdentAndCountedInHistory()
        ' Two history rows for chain 8888 and vendor V1, both starting at count 0; the job reads
        ' back only the row with the later add value.
        Dim sql As String = "CREATE TABLE ITCCMH (CMH_SYA_CD TEXT, CMH_TRI_CD TEXT, CMH_SR_KBN TEXT, CMH_ADD_DT TEXT, CMH_SR_CNT INTEGER);" & vbLf &
                            "INSERT INTO ITCCMH VALUES ('8888', 'V1', '1', '20240101', 0);" & vbLf &
                            "INSERT INTO ITCCMH VALUES ('8888', 'V1', '1', '20240102', 0);"
        ' Expected fields in order: SplitData's result, the output file name recv.dt1 derived from
        ' recv.dat, the two A lines, the B line from double.dat, and the history count.
        Assert.Equal("True|recv.dt1|A商品0001/A000000003/|B000000002/|3", RunInApp(MakeApp(sql), AddressOf JobSplit))
    End Sub

    ' --- 金額・数量の端数処理と、マスタの値の取得 (ClsITA099) ---
    Private Shared Sub JobHelper()
        Answer(Function()
                   Dim s As ITZP.ClsITZ99Z = Session()
                   Dim h As New ITAP.ClsITA099
                   ' The expected values pin each mode: Round goes half toward positive, 12.345 to
                   ' 12.35 but -12.345 to -12.34; RoundUp goes toward positive, 12.35 to 12.4 and
                   ' -12.301 to -12.3; RoundDown goes toward negative, 12.399 to 12.39 and -12.399
                   ' to -12.4. IsExistDecimal reports False for 3 and True for 3.5.
                   Dim r As New List(Of String) From {
                       h.Round(12.345D, 2).ToString(), h.Round(-12.345D, 2).ToString(), h.RoundUp(12.35D, 1).ToString(),
                       h.RoundUp(-12.301D, 1).ToString(), h.RoundDown(12.399D, 2).ToString(), h.RoundDown(-12.399D, 2).ToString(),
                       h.IsExistDecimal(3D).ToString(), h.IsExistDecimal(3.5D).ToString(),
                       h.GetTblVal(s.p_ITZ09D, "ITMSHO", "SHO_SHO_NM", "SHO_SYA_CD = '8888'", "SHO_SHO_CD = '002'"),
                       "[" & h.GetTblVal(s.p_ITZ09D, "ITMSHO", "SHO_SHO_NM", "SHO_SHO_CD = '009'") & "]"}
                   ' The last two entries show GetTblVal taking one or more WHERE conditions after
                   ' the column name: company and code find みかん, while product 009 matches no row
                   ' and comes back as an empty string, which the brackets make visible.
                   Return String.Join("|", r)
               End Function)
    End Sub

    <Fact>
    Public Sub AmountsAreRoundedPerModeAndMasterValuesAreLookedUp()
        ' Two products of chain 8888, codes 001 and 002; no row has code 009, which is what the
        ' empty lookup relies on.
        Dim sql As String = "CREATE TABLE ITMSHO (SHO_SYA_CD TEXT, SHO_SHO_CD TEXT, SHO_SHO_NM TEXT);" & vbLf &
                            "INSERT INTO ITMSHO VALUES ('8888', '001', 'りんご');" & vbLf &
                            "INSERT INTO ITMSHO VALUES ('8888', '002', 'みかん');"
        Assert.Equal("12.35|-12.34|12.4|-12.3|12.39|-12.4|False|True|みかん|[]", RunInApp(MakeApp(sql), AddressOf JobHelper))
    End Sub

    ' --- 受注データのファイル出力 (ClsITA072): 作成対象日の未出荷伝票を CSV レイアウト (CJYFMT / CJYRLDM) で Shift_JIS に ---
    Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        ' Finds a control by name anywhere under the form, nested containers included, and casts
        ' it; an unknown name makes the (0) index throw and a wrong T makes CType throw, either of
        ' which Answer reports as ERR.
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Sub JobExport()
        Answer(Function()
                   Dim s As ITZP.ClsITZ99Z = Session()
                   s.blnITTMR = True
                   ' CSV のレイアウト (CJYFMT / CJYRLDM) はサンプルチェーンのもの
                   Dim outFile As String = Path.Combine(Root(), "order.csv")
                   Using f As New ITAP.ClsITA072(s, New ITAP.ClsITA099)
                       ' Show raises Load on the first display, and DoEvents lets posted messages
                       ' settle, so the date list is filled before it is read.
                       f.Show()
                       Application.DoEvents()
                       Dim cbo As ComboBox = Ctl(Of ComboBox)(f, "cboSyoriDate")
                       ' The list is read before a date is chosen; the expected text shows a blank
                       ' first entry followed by the dates newest first, and Trim keeps padded
                       ' item text from changing the comparison.
                       Dim dates As String = String.Join(",", cbo.Items.Cast(Of Object).Select(Function(o) CStr(o).Trim()))
                       ' IndexOf returns -1 when the item is absent, and setting SelectedIndex to
                       ' -1 clears the selection instead of throwing.
                       cbo.SelectedIndex = cbo.Items.IndexOf("2024/01/05")
                       Ctl(Of TextBox)(f, "txtpath").Text = outFile
                       Ctl(Of RadioButton)(f, "rdoCSV").Checked = True
                       ' PerformClick runs the submit handler on this thread before it returns, so
                       ' the file is read after the handler has finished; Close then leaves
                       ' disposal to Using.
                       Ctl(Of Button)(f, "btnSubmit").PerformClick()
                       f.Close()
                       ' The date list and the CSV are joined with a pipe, CRLFs in the CSV shown
                       ' as slashes; ReadAllText throws if no file was written, and Answer reports
                       ' that as ERR.
                       Return dates & "|" & File.ReadAllText(outFile, SJIS).Replace(vbCrLf, "/")
                   End Using
               End Function)
    End Sub

    ' 作成対象日 2024/01/05 の伝票 0000101 (明細 2 行) と 2024/01/04 の伝票 0000102
    Private Shared Function Orders() As String
        Return File.ReadAllText(Path.Combine(RepoApp(), "mdb", "quateRen.sql")) & vbLf &
            "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_TNH_DT, DNH_DEL_F) VALUES ('8888', 'V1', 'B', 'G', 'M', 20240106, '0000101', 0, 20240105, 0);" & vbLf &
            "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_TNH_DT, DNH_DEL_F) VALUES ('8888', 'V1', 'B', 'G', 'M', 20240107, '0000102', 0, 20240104, 0);" & vbLf &
            "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_TRI_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_JAN_CD, DNM_SHO_NM, DNM_SU) VALUES ('8888', 'V1', 'B', 'G', 'M', 20240106, '0000101', 0, 2, '4900000000028', 'みかん', 3);" & vbLf &
            "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_TRI_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_JAN_CD, DNM_SHO_NM, DNM_SU) VALUES ('8888', 'V1', 'B', 'G', 'M', 20240106, '0000101', 0, 1, '4900000000011', 'りんご', 12);"
    End Function

    <Fact>
    Public Sub OrdersOfTheChosenDateAreExportedAsShiftJisCsv()
        ' 作成対象日の一覧 (先頭は空欄、新しい日から) と、その日の伝票だけを行番号順に、8888 の CJYRLDM (識別子・店・伝票番号・納品日・行・JAN・商品名・数量) で
        Assert.Equal(",2024/01/05,2024/01/04|" & OrderCsv.Replace(vbCrLf, "/"), RunInApp(MakeApp(Orders()), AddressOf JobExport))
    End Sub

    <Fact>
    Public Sub CsvExportWritesTheSlipHeaderInUse()
        Dim root As String = MakeApp(Orders())
        ' UseCsvRecords from another test class is applied to the built tree before the run; the
        ' expected text then has one DH line, carrying the first detail's values, ahead of the two
        ' detail lines.
        ITOPCPTests.UseCsvRecords(root, "8888", "CJYFMT", "CJYRLDM", "DH")
        ' 伝票ヘッダ DH (明細と同じ項目) も使うレイアウトでの最初の出力: 伝票の 1 行目から DH を書いてから明細
        Assert.Equal(",2024/01/05,2024/01/04|""D"",""M"",""0000101"",20240106,""1"",""4900000000011"",""りんご"",12/" & OrderCsv.Replace(vbCrLf, "/"), RunInApp(root, AddressOf JobExport))
    End Sub

    <Fact>
    Public Sub CsvExportWithNoLineDelimiterWritesTheRecordsWithoutALineEnd()
        Dim root As String = MakeApp(Orders())
        ' With an empty delimiter the expected output is the two detail records back to back with
        ' no line end at all, not even after the last one.
        ITOPTestApp.LineDelimiter(root, "8888", "CJYFMT", "")
        ' 行区切り (IDTLINE) が区切無 (空): 2 行の明細をつなげて 1 行に書く
        Assert.Equal(",2024/01/05,2024/01/04|" & OrderCsv.Replace(vbCrLf, ""), RunInApp(root, AddressOf JobExport))
    End Sub

    ' 受注データ出力 (072) が書き、受注ファイル取込 (071) が読む CSV
    Private Const OrderCsv As String = """D"",""M"",""0000101"",20240106,""1"",""4900000000011"",""りんご"",12" & vbCrLf &
                                       """D"",""M"",""0000101"",20240106,""2"",""4900000000028"",""みかん"",3" & vbCrLf

    ' --- 受注ファイル取込 (ClsITA071、受発注（大臣在庫業者）メニューのボタン 10): 072 の形の CSV を分割 (CJYFMT) して ClsITA013 が ITTDNH / ITTDNM へ ---
    Private Shared Sub JobFileImport()
        Answer(Function()
                   Dim inFile As String = Path.Combine(Root(), "order.csv")
                   ' The input is the exact text the export Fact expects, so the export and import
                   ' Facts together tie the writer's CSV to the reader.
                   File.WriteAllText(inFile, OrderCsv, SJIS)
                   Dim s As ITZP.ClsITZ99Z = Session()
                   s.blnITTMR = True
                   s.p_ITZ09E.GetConfFile("ITAP")      ' メニュー (ClsITA000) が読む業務の設定
                   Using f As New ITAP.ClsITA071(s, New ITAP.ClsITA099)
                       f.Show()
                       Application.DoEvents()
                       ' The proof and picking check boxes are cleared before starting; in the
                       ' multi-warehouse job, where they are ticked, the run ends with those lists
                       ' printed.
                       For Each c As String In {"chkProof", "chkPicking_M", "chkPicking_S", "chkPicking_Yoko"}
                           Ctl(Of CheckBox)(f, c).Checked = False
                       Next
                       Ctl(Of RadioButton)(f, "rdoCSV").Checked = True
                       Ctl(Of TextBox)(f, "txtPath").Text = inFile
                       ' btnStart's handler runs inside PerformClick, so the form is closed and
                       ' the tables are read only after the import has returned.
                       Ctl(Of Button)(f, "btnStart").PerformClick()
                       f.Close()
                   End Using
                   ' The expected header has chain 8888 and vendor V1 although the CSV carries
                   ' neither, so they come from the session; the detail line numbers come back as
                   ' 01 and 02 although the CSV has 1 and 2.
                   Dim r As New List(Of String)
                   With s.p_ITZ09D
                       .OpenReader(.p_oleRdr, "SELECT DNH_SYA_CD, DNH_TRI_CD, DNH_MSE_CD, DNH_DEN_NO, DNH_NOU_DT, DNH_DEL_F FROM ITTDNH")
                       While .p_oleRdr.Read()
                           r.Add(String.Join(",", Enumerable.Range(0, 6).Select(Function(i) .GetString(.p_oleRdr, i))))
                       End While
                       .p_oleRdr.Close()
                       ' ORDER BY keeps the detail rows in line order whatever order the import
                       ' inserted them in.
                       .OpenReader(.p_oleRdr, "SELECT DNM_GYO_NO, DNM_JAN_CD, DNM_SHO_NM, DNM_SU FROM ITTDNM ORDER BY DNM_GYO_NO")
                       While .p_oleRdr.Read()
                           r.Add(String.Join(",", Enumerable.Range(0, 4).Select(Function(i) .GetString(.p_oleRdr, i))))
                       End While
                       .p_oleRdr.Close()
                   End With
                   Return String.Join("|", r)
               End Function)
    End Sub

    <Fact>
    Public Sub OrderFileOfTheExportFormIsImported()
        ' Seed: the repository schema plus the vendor master row for V1; no slip exists before the
        ' import, so every row read back comes from the CSV.
        Dim sql As String = File.ReadAllText(Path.Combine(RepoApp(), "mdb", "quateRen.sql")) & vbLf &
            "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('8888', 'V1', '取引先', 0);"
        ' 2 行が 1 枚の伝票 (チェーン・取引先はセッションから) になる
        Assert.Equal("8888,V1,M,0000101,20240106,0|01,4900000000011,りんご,12|02,4900000000028,みかん,3",
                     RunInApp(MakeApp(sql), AddressOf JobFileImport))
    End Sub

    ' --- 受注データの取り込み (ClsITA013.ImportData): 固定長の明細行 (DM) を伝票にまとめ、名称をマスタから引いて ITTDNH / ITTDNM へ ---
    Private Shared Sub JobImport()
        Answer(Function()
                   ' 受注データのレイアウト (TJYFMT / TJYRLDM) はサンプルチェーンのもの
                   Dim inFile As String = Path.Combine(Root(), "recv.dt1")
                   File.WriteAllText(inFile, "D0001000010124010601490000000001100012" & vbCrLf & "D0001000010124010602490000000002800003" & vbCrLf, SJIS)
                   Dim s As ITZP.ClsITZ99Z = Session()
                   s.blnITTMR = True
                   s.p_ITZ09E.GetConfFile("ITAP")
                   ' Layout ID, format, input path and history number 7 are all set through
                   ' properties before ImportData is called.
                   Dim imp As New ITAP.ClsITA013(s, New ITAP.ClsITA099) With {.p_strFileID = "TJYFMT", .p_strFormat = "FIXED", .p_strFilePath = inFile, .p_intCMHNO = 7}
                   ' ImportData's result and the two flags are joined with slashes; the expected
                   ' True/True/False means the import succeeded, p_blnContainsData is True and
                   ' p_blnContainError is False.
                   Dim r As New List(Of String) From {imp.ImportData() & "/" & imp.p_blnContainsData & "/" & imp.p_blnContainError}
                   With s.p_ITZ09D
                       ' Twelve header columns are read back; the last five are the names the
                       ' import looks up from the masters.
                       .OpenReader(.p_oleRdr, "SELECT DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_SYA_NM, DNH_BST_NM, DNH_GRP_NM, DNH_MSE_NM, DNH_TRI_NM1 FROM ITTDNH")
                       While .p_oleRdr.Read()
                           r.Add(String.Join(",", Enumerable.Range(0, 12).Select(Function(i) .GetString(.p_oleRdr, i))))
                       End While
                       .p_oleRdr.Close()
                       .OpenReader(.p_oleRdr, "SELECT DNM_MSE_CD, DNM_DEN_NO, DNM_GYO_NO, DNM_JAN_CD, DNM_SHO_NM, DNM_SU FROM ITTDNM ORDER BY DNM_GYO_NO")
                       While .p_oleRdr.Read()
                           r.Add(String.Join(",", Enumerable.Range(0, 6).Select(Function(i) .GetString(.p_oleRdr, i))))
                       End While
                       .p_oleRdr.Close()
                   End With
                   Return String.Join("|", r)
               End Function)
    End Sub

    <Fact>
    Public Sub ReceivedOrdersAreImportedAsSlipsWithMasterNames()
        Dim sql As String = File.ReadAllText(Path.Combine(RepoApp(), "mdb", "quateRen.sql")) & vbLf &
            "INSERT INTO ITMBST (BST_SYA_CD, BST_TRI_CD, BST_BST_CD, BST_DATA_KBN, BST_BST_NM) VALUES ('8888', 'V1', '', '0', 'チェーン');" & vbLf &
            "INSERT INTO ITMBST (BST_SYA_CD, BST_TRI_CD, BST_BST_CD, BST_DATA_KBN, BST_BST_NM) VALUES ('8888', 'V1', '8888', '1', '本部');" & vbLf &
            "INSERT INTO ITMMSE (MSE_SYA_CD, MSE_TRI_CD, MSE_GRP_CD, MSE_MSE_CD, MSE_DATA_KBN, MSE_MSE_NM) VALUES ('8888', 'V1', '0001', '', '0', '東地区');" & vbLf &
            "INSERT INTO ITMMSE (MSE_SYA_CD, MSE_TRI_CD, MSE_GRP_CD, MSE_MSE_CD, MSE_DATA_KBN, MSE_MSE_NM) VALUES ('8888', 'V1', '0001', '0001', '1', '駅前店');" & vbLf &
            "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_TRI_NM1) VALUES ('8888', 'V1', '取引先', '山田商店');" & vbLf &
            "INSERT INTO ITMSHO (SHO_SYA_CD, SHO_TRI_CD, SHO_JAN_CD, SHO_SHO_NM) VALUES ('8888', 'V1', '4900000000011', 'りんご');"
        ' 2 行が 1 枚の伝票 (チェーン・部署は会社コード、グループは店) になり、名称はマスタから (無い商品は空)
        Assert.Equal("True/True/False|8888,V1,8888,0001,0001,20240106,0000101,チェーン,本部,東地区,駅前店,山田商店|" &
                     "0001,0000101,01,4900000000011,りんご,12|0001,0000101,02,4900000000028,,3",
                     RunInApp(MakeApp(sql), AddressOf JobImport))
    End Sub

    ' --- オンライン受信 (ClsITA011 の開始で ClsITA012.BiginDownload): ITBP.ClsITB011 が全銀TCP (Z_TCP) で受け、識別子で分割 ---
    Private Shared Sub JobOnline()
        Answer(Function()
                   Dim root As String = CStr(AppDomain.CurrentDomain.GetData("file"))
                   ' The session is built by hand rather than through Session(): it carries chain
                   ' and vendor names as well as codes and gets no ClsITZ09G.
                   Dim s As New ITZP.ClsITZ99Z()
                   s.p_strChainCD = "8888" : s.p_strChainNM = "チェーン" : s.p_strVenderCD = "V1" : s.p_strVenderNM = "取引先"
                   s.p_ITZ09E.p_strChainID = "8888"
                   s.p_ITZ09E.GetConfFile()
                   ' 受注データのファイル構成 (TJYFMT: 48 桁の明細 D) はサンプルチェーンのもの
                   Dim r As New List(Of String)
                   ' Only the layout ID is set; BiginDownload receives, splits and fills lngCMHNO
                   ' and strOutfileName, which are read back next.
                   Dim d As New ITAP.ClsITA012(s, New ITAP.ClsITA099) With {.strFileID = "TJYFMT"}
                   ' GetFileName on Windows accepts either separator, so replacing backslashes
                   ' with slashes leaves the name it returns the same whichever separator the path
                   ' uses.
                   r.Add(d.BiginDownload() & "/" & d.lngCMHNO & "/" & Path.GetFileName(d.strOutfileName.Replace("\", "/")))
                   r.Add(File.ReadAllText(d.strOutfileName, SJIS).Replace(vbCrLf, "/").Replace(vbLf, "/"))
                   With s.p_ITZ09D
                       ' All history rows are read in number order; the expected single row has
                       ' history number 1, completion code 0000 and count 2.
                       .OpenReader(.p_oleRdr, "SELECT CMH_CMH_NO, CMH_CMP_CD, CMH_SR_CNT FROM ITCCMH ORDER BY CMH_CMH_NO")
                       While .p_oleRdr.Read()
                           r.Add(.GetString(.p_oleRdr, 0) & "/" & .GetString(.p_oleRdr, 1) & "/" & .GetString(.p_oleRdr, 2))
                       End While
                       .p_oleRdr.Close()
                   End With
                   Return String.Join("|", r)
               End Function)
    End Sub

    <Fact>
    Public Sub OnlineReceiveTakesTheDataThroughZTcpAndSplitsIt()
        ' The tree comes from ITBPTests.NewApp and is deleted in this Fact's own Finally, since
        ' its runner is ITBPTests.RunInApp.
        Dim root As String = ITBPTests.NewApp("3")
        Try
            ' PlaceHost returns the host folder; the file under its RECV folder is what the
            ' receive picks up.
            Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
            ITBPTests.ZtcpConf(root, host)
            ITBPTests.Conf(Path.Combine(root, "conf/8888/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "2", "TJYFMT", "TJYRCV"))
            Directory.CreateDirectory(Path.Combine(host, "RECV"))
            ' d1 and d2 are written on one physical line and d3 on its own, so the expected output
            ' with three separate lines shows the records are cut by length and not only at line
            ' ends.
            Dim d1 As String = "D0001000010124010601490000000001100012A-100     ", d2 As String = "D0001000010124010602490000000002800003B-200     ", d3 As String = "D0002000010224010601490000000001100001A-100     "
            File.WriteAllText(Path.Combine(host, "RECV/TJYRCV.dt0"), d1 & d2 & vbCrLf & d3 & vbCrLf, SJIS)
            ' 受信して (通信管理番号 1) 1 行に続いた明細も 38 桁ずつ分けて出力へ、完了コードと件数を通信履歴へ
            Assert.Equal("True/1/TJYRCV.dt1|" & d1 & "/" & d2 & "/" & d3 & "/|1/0000/2", ITBPTests.RunInApp(root, AddressOf JobOnline, root))
        Finally
            Try : Directory.Delete(root, True) : Catch : End Try
        End Try
    End Sub

    ' 電話受注データ確認プルーフ (ClsITA038、伝票入力 ClsITA061 のプルーフのボタン): 画面の設定 ITA038.xml を読み、電話受注日・納品日の一覧を出し、
    ' 選んだ日のプレビューを開く (帳票 RPTITA038)
    Private Shared Sub JobPhoneProof()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               ' Both paths are relative, resolved from the job's current folder,
                               ' and point at the rpt and xsd copies the Fact adds to the tree.
                               s.p_strReportPath = "..\rpt\8888" : s.p_strSchemaPath = "..\xsd\8888"
                               Dim seen As New List(Of String)
                               ' Every 300 ms the timer takes the last visible modal form, records
                               ' its name with its title (or, for an unnamed form, the text
                               ' ITFPTests.MsgText returns), and cancels it; the preview opened by
                               ' the toolbar button is closed this way, which lets the button's
                               ' handler return.
                               Dim tmr As New Timer With {.Interval = 300}
                               AddHandler tmr.Tick, Sub()
                                                        Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                                        If top Is Nothing Then Exit Sub
                                                        seen.Add(top.Name & ":" & If(top.Name = "", ITFPTests.MsgText(top), top.Text))
                                                        top.DialogResult = DialogResult.Cancel
                                                    End Sub
                               tmr.Start()
                               Dim r As New List(Of String)
                               Using f As New ITAP.ClsITA038(s, New ITAP.ClsITA099)
                                   f.Show()
                                   Application.DoEvents()
                                   Dim jyu As ComboBox = CType(ITOPTestApp.Ctl(f, "cboJyusin"), ComboBox)
                                   ' Splitting the title on '(' keeps only the part before any
                                   ' parenthesis; both date lists are read before a date is
                                   ' chosen.
                                   r.Add(f.Text.Split("("c)(0) & "|" & String.Join(",", jyu.Items.Cast(Of Object).Select(Function(o) CStr(o).Trim())) & "|" &
                                         String.Join(",", CType(ITOPTestApp.Ctl(f, "cboNouhin"), ComboBox).Items.Cast(Of Object).Select(Function(o) CStr(o).Trim())))
                                   ' Index 1 is the first real date, since index 0 is the blank
                                   ' entry.
                                   jyu.SelectedIndex = 1
                                   Dim bar As ToolBar = CType(ITOPTestApp.Ctl(f, "ctlToolBar"), ToolBar)
                                   ' ToolBar offers no public way to click a button, so its
                                   ' protected OnButtonClick is invoked by reflection with the
                                   ' fourth button, raising ButtonClick as a user click would.
                                   GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, {New ToolBarButtonClickEventArgs(bar.Buttons(3))})
                               End Using
                               tmr.Stop()
                               Return String.Join("|", r.Concat(seen))
                           End Function)
    End Sub

    <Fact>
    Public Sub PhoneOrderProofListsTheDatesAndPreviews()
        Dim sql As String = ""
        ' Two slips, each with a phone-order time and a delivery date; the expected lists show
        ' each kind of date newest first after the blank.
        For Each d As String() In {({"0000101", "2024/01/04 10:00:00", "20240105"}), ({"0000102", "2024/01/06 09:30:00", "20240107"})}
            sql &= "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_TNH_DT, DNH_HAT_DT, DNH_RCV_DT, DNH_TEL_DT, DNH_DEL_F) " &
                   "VALUES ('8888', 'V1', 'B', 'G', 'M1', " & d(2) & ", '" & d(0) & "', 0, " & d(2) & ", 20240101, '2024/01/04 10:00:00', '" & d(1) & "', 0);" & vbLf &
                   "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_TRI_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_JAN_CD, DNM_SHO_NM, DNM_SU) " &
                   "VALUES ('8888', 'V1', 'B', 'G', 'M1', " & d(2) & ", '" & d(0) & "', 0, 1, '4900000000011', 'りんご', 5);" & vbLf
        Next
        Dim root As String = ITOPTestApp.MakeApp(sql)
        For Each d As String In {"rpt", "xsd"}
            Directory.CreateDirectory(Path.Combine(root, d, "8888"))
            For Each f As String In Directory.GetFiles(Path.Combine(RepoApp(), d, "8888"))
                File.Copy(f, Path.Combine(root, d, "8888", Path.GetFileName(f)))
            Next
        Next
        ' 題名は設定から、日付は (空欄の後に) 新しい順。選んだ電話受注日のプレビュー
        Assert.Equal("電話受注データ確認プルーフ|,2024/01/06,2024/01/04|,2024/01/07,2024/01/05|ClsITZ014:電話受注データ確認プルーフ",
                     ITOPTestApp.RunInApp(root, AddressOf JobPhoneProof))
    End Sub

    ' --- チェーン別モード 3 (複数倉庫) のオンライン受信をメニューから (IT1iteran.exe の受発注 → 受注データ受信、帳票すべてに印を付けて開始)。
    ' サンプルチェーン 5555 の設定で ClsITA015 が全銀TCP (Z_TCP) で受け、振分設定 TJYFURIWAKE で 1 桁目の識別子ごとのファイルに分け
    ' (D = 受注 TJYFMT、J = 受領 TJRFMT)、ClsITA016 が受注を本体の DB の ITTDNH / ITTDNM へ、受領を出力用 DB (OUT_DBPATH) の ITTJRH へ
    ' 取り込み、続く帳票 (ClsITA031 のプルーフリスト 2 つ、ClsITA041 のピッキングリスト 3 つ、ClsITA051 の伝票) を印刷する
    ' (プリンタが無いのでページの画像)。メッセージには「はい」で答え、動かした画面は閉じる ---
    Private Shared Sub JobMultiWarehouse()
        IT1PartApp.Answer(Function()
                              Dim seen As New List(Of String)
                              Dim acted As New HashSet(Of Form), closing As New HashSet(Of Form)
                              ' The current folder is set to bin so relative paths used here and
                              ' by the components, ..\mdb\quateRenOut.mdb among them, resolve
                              ' inside this tree.
                              Directory.SetCurrentDirectory(Path.Combine(Root(), "bin"))
                              ' Reports are expected to land in the print folder this variable
                              ' names; the job reads the subfolders created there to learn which
                              ' reports were printed, and clears the variable afterward.
                              Environment.SetEnvironmentVariable(CrystalDecisions.CrystalReports.Engine.ReportDocument.PrintFolderSetting, Path.Combine(Root(), "print"))
                              ' The static ITZ99Z field of quateRen.quateRen, found by reflection
                              ' in the menu's assembly, is given a fresh session before the menu
                              ' is built.
                              GetType(Global.quateRen.quateRenGM).Assembly.GetType("quateRen.quateRen").GetField("ITZ99Z").SetValue(Nothing, New ITZP.ClsITZ99Z())
                              Dim tmr As New Timer With {.Interval = 200}
                              AddHandler tmr.Tick, Sub()
                                                       ' Message boxes are handled first and answered Yes;
                                                       ' their text comes from the private msgbox_text
                                                       ' field, and the tick ends there so that each tick
                                                       ' takes one action.
                                                       Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "MessageBoxForm")
                                                       If box IsNot Nothing Then
                                                           seen.Add("msg:" & CStr(box.GetType.GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(box)).Replace(vbCrLf, " "))
                                                           box.DialogResult = DialogResult.Yes
                                                           Exit Sub
                                                       End If
                                                       Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                                       If top Is Nothing Then Exit Sub
                                                       ' 動かした画面は一度だけ閉じる (受信中は画面が使えないので待つ。閉じる時のメッセージにも答えられるよう後で)
                                                       If Not acted.Add(top) Then
                                                           ' The closing set keeps a form from being sent Close
                                                           ' twice; a disabled form is skipped until a later
                                                           ' tick.
                                                           If top.Enabled AndAlso closing.Add(top) Then top.BeginInvoke(New MethodInvoker(AddressOf top.Close))
                                                           Exit Sub
                                                       End If
                                                       ' On first sight a screen is recorded; ClsITA011
                                                       ' gets all five report boxes ticked and its btnStart
                                                       ' clicked, any other screen its Button1.
                                                       seen.Add(top.Name)
                                                       If top.Name = "ClsITA011" Then
                                                           For Each c As String In {"chkProof", "chkPicking_M", "chkPicking_S", "chkPicking_Yoko", "chkDenpyo"}
                                                               Ctl(Of CheckBox)(top, c).Checked = True
                                                           Next
                                                       End If
                                                       ' BeginInvoke posts the click instead of running it
                                                       ' inside the tick, so the tick returns and the timer
                                                       ' keeps firing while the click's handler opens
                                                       ' further modal windows.
                                                       top.BeginInvoke(New MethodInvoker(AddressOf Ctl(Of Button)(top, If(top.Name = "ClsITA011", "btnStart", "Button1")).PerformClick))
                                                   End Sub
                              tmr.Start()
                              ' Creating the menu for chain 5555 and clicking 受発注 starts the chain
                              ' of screens the timer drives; the click returns once those screens
                              ' are closed, after which Using disposes the menu.
                              Using gm As New Global.quateRen.quateRenGM("5555")
                                  gm.Show()
                                  gm.Controls.Find("pnlMenu", True)(0).Controls.OfType(Of Button).First(Function(b) b.Text = "受発注").PerformClick()
                              End Using
                              Environment.SetEnvironmentVariable(CrystalDecisions.CrystalReports.Engine.ReportDocument.PrintFolderSetting, Nothing)
                              ' The split files are named after the received file with the
                              ' identifier appended; sorting by name puts _D before _J, matching
                              ' the expected order.
                              For Each f As String In Directory.GetFiles(Path.Combine(Root(), "wk"), "TJYRCV.dt0_*").OrderBy(Function(x) x)
                                  seen.Add(Path.GetFileName(f) & ":" & File.ReadAllText(f, SJIS).Replace(vbCrLf, "/").Replace(vbLf, "/"))
                              Next
                              ' Each print subfolder name is split on spaces and its second part
                              ' kept, the report name in the expected text; a folder name without
                              ' a space would make the index throw.
                              seen.Add("print:" & String.Join(",", Directory.GetDirectories(Path.Combine(Root(), "print")).Select(Function(d) Path.GetFileName(d).Split(" "c)(1)).OrderBy(Function(x) x)))
                              ' Returns every row of a query with its columns comma-joined and the
                              ' rows slash-joined, using as many columns as the reader reports.
                              Dim q As Func(Of ITZP.ClsITZ09D, String, String) =
                                  Function(db, sql)
                                      Dim r As New List(Of String)
                                      db.OpenReader(db.p_oleRdr, sql)
                                      While db.p_oleRdr.Read()
                                          r.Add(String.Join(",", Enumerable.Range(0, db.p_oleRdr.FieldCount).Select(Function(i) db.GetString(db.p_oleRdr, i))))
                                      End While
                                      db.p_oleRdr.Close()
                                      Return String.Join("/", r)
                                  End Function
                              ' A fresh session supplies the database object for the main
                              ' database, read after the menu has been disposed.
                              Dim main As ITZP.ClsITZ09D = New ITZP.ClsITZ99Z().p_ITZ09D
                              seen.Add(q(main, "SELECT DNH_SYA_CD, DNH_TRI_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_DEN_NO, DNH_NOU_DT FROM ITTDNH"))
                              seen.Add(q(main, "SELECT DNM_DEN_NO, DNM_GYO_NO, DNM_JAN_CD, DNM_SU, DNM_SHO_KKK, DNM_GEN_GAK FROM ITTDNM ORDER BY DNM_GYO_NO"))
                              ' The output database is opened through ClsITO09D with a path
                              ' relative to bin, the current folder set above.
                              seen.Add(q(New ITOP.ClsITO09D("..\mdb\quateRenOut.mdb", False), "SELECT JRH_SYA_CD, JRH_TRI_CD, JRH_MSE_CD, JRH_DEN_NO, JRH_NOU_DT, JRH_GEN_KEI FROM ITTJRH"))
                              tmr.Stop()
                              Return String.Join("|", seen)
                          End Function)
    End Sub

    <Fact>
    Public Sub MultiWarehouseReceiveFromTheMenuSplitsAndImportsOrdersAndReceipts()
        Dim root As String = IT1PartApp.Make("INSERT INTO ITMBST (BST_SYA_CD, BST_BST_NM, BST_DATA_KBN, BST_DEL_F) VALUES ('5555', 'サンプルチェーン（複数倉庫）', '0', 0);" & vbLf &
                                             "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('5555', 'V1', '取引先', 0);")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IT1iteran.exe"), Path.Combine(root, "bin", "IT1iteran.exe"))
        File.Copy(Path.Combine(RepoApp(), "mdb", "quateRenOut.sql"), Path.Combine(root, "mdb", "quateRenOut.sql"))
        For Each d As String In {"xsd", "rpt"}
            Directory.CreateDirectory(Path.Combine(root, d, "5555"))
            For Each f As String In Directory.GetFiles(Path.Combine(RepoApp(), d, "5555"))
                File.Copy(f, Path.Combine(root, d, "5555", Path.GetFileName(f)))
            Next
        Next
        Directory.CreateDirectory(Path.Combine(root, "wk"))
        ' 利用者が送受信先設定で取引先 V1 に選ぶ全銀TCP (Z_TCP.EXE の代わり) と受信ファイル TJYFMT
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host, "5555")
        ' Each row is spliced in just before the closing tag of the copied CFTRN.xml or
        ' CFSNDRCV.xml, so that file must end in exactly that tag; if it does not, Replace leaves
        ' it unchanged.
        For Each r As String() In {New String() {"CFTRN", ITBPTests.Row("CFTRN", "CF010_SYA_CD", "5555", "CF010_TRI_CD", "V1", "CF010_PRT_NO", "3", "CF010_SND_KANA", "ｿｳｼﾝ", "CF010_SND_TEL1", "0311112222", "CF010_RCV_KANA", "ｼﾞｭｼﾝ", "CF010_RCV_TEL1", "0311113333")},
                                   New String() {"CFSNDRCV", ITBPTests.SndRcv("3", "2", "TJYFMT", "TJYRCV", "5555")}}
            Dim f As String = Path.Combine(root, "conf", "5555", r(0) & ".xml")
            File.WriteAllText(f, File.ReadAllText(f).Replace("</" & r(0) & "Configuration>", r(1) & "</" & r(0) & "Configuration>"))
        Next
        ' 5555 の TJYRLDM (グループ・店・伝票番号・納品日・分類・区分・行・JAN・数量・規格・原単価) と TJRRLDH (店・伝票番号・納品日・分類・原価金額合計) の桁で
        Dim d1 As String = ITCPTests.Fixed("D~1", "0010~4", "0001~4", "0000101~7", "240106~6", "01~2", "~1", "01~2", "4900000000011~13", "00012~5", "A-100~10", "0000100~7").PadRight(64)
        Dim d2 As String = ITCPTests.Fixed("D~1", "0010~4", "0001~4", "0000101~7", "240106~6", "01~2", "~1", "02~2", "4900000000028~13", "00003~5", "B-200~10", "0000250~7").PadRight(64)
        Dim j1 As String = ITCPTests.Fixed("J~1", "0001~4", "0000201~7", "240105~6", "01~2", "000001950~9").PadRight(64)
        Directory.CreateDirectory(Path.Combine(host, "RECV"))
        ' The receive file interleaves D, J, D; the expected split files hold both D lines in the
        ' _D file and the J line in the _J file, with order kept inside each.
        File.WriteAllText(Path.Combine(host, "RECV/TJYRCV.dt0"), d1 & vbCrLf & j1 & vbCrLf & d2 & vbCrLf, SJIS)
        ' 受注 2 行が D のファイルへ、受領 1 行が J のファイルへ。受注は 1 枚の伝票 (グループ・店は下 3 桁、金額は数量 x 原単価) で本体の DB に、
        ' 受領は出力用 DB に。6 つの帳票が印刷される
        Assert.Equal("ClsITA001|ClsITA011|msg:ストックフォームをセットしてください|msg:オンライン受信処理を開始します|" &
                     "msg:データの取り込みが完了しました。 【伝票件数】 　発注 = 1 　受領 = 1 　返品・値引き = 0 　支払 = 0 |" &
                     "TJYRCV.dt0_D:" & d1 & "/" & d2 & "/|TJYRCV.dt0_J:" & j1 & "/|" &
                     "print:ピッキングリスト（商品別）,ピッキングリスト（商品別店横）,ピッキングリスト（店別）,受注プルーフリスト,受領プルーフリスト,納品伝票|" &
                     "5555,V1,010,001,0000101,20240106|0000101,01,4900000000011,12,A-100,1200/0000101,02,4900000000028,3,B-200,750|" &
                     "5555,V1,001,0000201,20240105,1950",
                     IT1PartApp.Run(root, AddressOf JobMultiWarehouse))
    End Sub

    ' リポジトリの app フォルダ (IT1 のスキーマ app/mdb/quateRen.sql)
    Private Shared Function RepoApp() As String
        ' Walks up from the test's base folder until one holds app\mdb. Trimming the trailing
        ' separator is what makes GetDirectoryName go up a level, since on a path ending in a
        ' separator it returns the same folder. If no ancestor qualifies, GetDirectoryName at the
        ' drive root returns Nothing and Path.Combine then throws.
        Dim d As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(d, "app", "mdb"))
            d = Path.GetDirectoryName(d.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return Path.Combine(d, "app")
    End Function

    ' 電話受注データ確認プルーフ (ClsITA038): 発注日 (DNH_HAT_DT) の無い伝票も、0 と同じく空欄でプレビューへ
    <Fact>
    Public Sub PhoneOrderProofPrintsASlipWithNoOrderDate()
        Dim sql As String = ""
        ' The second slip gets NULL for DNH_HAT_DT, spliced in unquoted so the column is really
        ' null; the expected preview matches the one with an order date.
        For Each d As String() In {({"0000101", "2024/01/04 10:00:00", "20240105", "20240101"}), ({"0000102", "2024/01/06 09:30:00", "20240107", "NULL"})}
            sql &= "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_TNH_DT, DNH_HAT_DT, DNH_RCV_DT, DNH_TEL_DT, DNH_DEL_F) " &
                   "VALUES ('8888', 'V1', 'B', 'G', 'M1', " & d(2) & ", '" & d(0) & "', 0, " & d(2) & ", " & d(3) & ", '2024/01/04 10:00:00', '" & d(1) & "', 0);" & vbLf
        Next
        Dim root As String = ITOPTestApp.MakeApp(sql)
        For Each d As String In {"rpt", "xsd"}
            Directory.CreateDirectory(Path.Combine(root, d, "8888"))
            For Each f As String In Directory.GetFiles(Path.Combine(RepoApp(), d, "8888"))
                File.Copy(f, Path.Combine(root, d, "8888", Path.GetFileName(f)))
            Next
        Next
        Assert.Equal("電話受注データ確認プルーフ|,2024/01/06,2024/01/04|,2024/01/07,2024/01/05|ClsITZ014:電話受注データ確認プルーフ",
                     ITOPTestApp.RunInApp(root, AddressOf JobPhoneProof))
    End Sub

    ' --- チェーンモード 8 の取り込みの伝票番号の空きの確認 (ClsITA013.Check_DenCnt_Joyful): 採番が最大で最小へ戻ると、範囲の終わりも最小から数える ---
    Private Shared Sub JobDenRangeWrap()
        Answer(Function()
                   ' Numbering sits at the maximum 9999 with minimum 1; asking for two numbers
                   ' must wrap to 1 and 2, formatted to seven digits as 0000001-0000002.
                   Dim imp As New ITAP.ClsITA013(Session(), New ITAP.ClsITA099) With {.p_lngDenNo = 9999, .p_lngDenMAX = 9999, .p_lngDenMIN = 1, .p_strDenFmt = "0000000"}
                   ' Check_DenCnt_Joyful is private, so it is found by reflection and invoked with
                   ' a Long argument, the count of numbers wanted.
                   Dim chk As Reflection.MethodInfo = GetType(ITAP.ClsITA013).GetMethod("Check_DenCnt_Joyful", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                   Return chk.Invoke(imp, New Object() {2L}) & "|" & imp.strDen_ST & "-" & imp.strDen_ED
               End Function)
    End Sub

    <Fact>
    Public Sub SlipNumbersAfterTheMaximumAreCheckedFromTheMinimum()
        ' The one existing slip, 0005000, lies outside the wrapped range, so numbers 1 and 2 are
        ' reported free.
        Dim sql As String = "CREATE TABLE ITTDNH (DNH_SYA_CD TEXT, DNH_TRI_CD TEXT, DNH_DEN_NO TEXT);" & vbLf &
                            "INSERT INTO ITTDNH VALUES ('8888', 'V1', '0005000');"
        ' 9999 の次の 2 枚は 1 と 2: 5000 は使われていても空き
        Assert.Equal("True|0000001-0000002", RunInApp(MakeApp(sql), AddressOf JobDenRangeWrap))
    End Sub

    ' --- ピッキングリスト (ClsITA013.CreateDSPicking_PLANT 店別 / CreateDSPicking_PLANT_SHO 商品別): データ区分の無い伝票と有る伝票 (A / B) が
    ' 同じ取引先・納品日にあると、有る方 (X) の行は店ごとに一度ずつ、商品別でも作られる ---
    Private Shared Sub JobPickingKinds()
        Answer(Function()
                   Dim s As ITZP.ClsITZ99Z = Session()
                   s.p_strSchemaPath = Path.Combine(Root(), "xsd", "8888")
                   Dim imp As New ITAP.ClsITA013(s, New ITAP.ClsITA099)
                   ' The slip data is built in memory as the OKDNH and OKDNM tables and put into
                   ' the private dsTemp field, so both list builders work on these rows instead of
                   ' reading slips from the database.
                   Dim slips As New DataSet
                   Dim h As DataTable = slips.Tables.Add("OKDNH")
                   For Each c As String In {"DNH_SYA_CD", "DNH_BST_CD", "DNH_GRP_CD", "DNH_MSE_CD", "DNH_TRI_CD", "DNH_DEN_NO", "DNH_DAT_KBN", "DNH_MSE_NM"}
                       h.Columns.Add(c, GetType(String))
                   Next
                   h.Columns.Add("DNH_NOU_DT", GetType(Integer))
                   Dim m As DataTable = slips.Tables.Add("OKDNM")
                   For Each c As String In {"DNM_SYA_CD", "DNM_BST_CD", "DNM_GRP_CD", "DNM_MSE_CD", "DNM_TRI_CD", "DNM_DEN_NO", "DNM_JAN_CD", "DNM_SHO_NM"}
                       m.Columns.Add(c, GetType(String))
                   Next
                   m.Columns.Add("DNM_NOU_DT", GetType(Integer))
                   m.Columns.Add("DNM_SU", GetType(Decimal))
                   ' Four slips of one vendor and delivery date: 001 with no data kind for store
                   ' M1, 002 kind A for M1, 003 kind A for M2, 004 kind B for M1, each with one
                   ' line of product J1 to J4 and quantity 1.
                   For Each d As String() In {({"M1", "001", "", "J1"}), ({"M1", "002", "A", "J2"}), ({"M2", "003", "A", "J3"}), ({"M1", "004", "B", "J4"})}
                       h.Rows.Add("8888", "B", "G", d(0), "T1", d(1), d(2), "店" & d(0), 20240106)
                       m.Rows.Add("8888", "B", "G", d(0), "T1", d(1), d(3), "品" & d(3), 20240106, 1D)
                   Next
                   GetType(ITAP.ClsITA013).GetField("dsTemp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(imp, slips)
                   Dim r As New List(Of String)
                   Dim ds As DataSet = Nothing
                   ' CreateDSPicking_PLANT fills ds through its by-reference parameter; each
                   ' store-list row is read as kind, store and three header slots.
                   imp.CreateDSPicking_PLANT(ds)
                   r.Add(String.Join(";", ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(x) String.Join(",", {"RA042_DAT_KBN", "RA042_MSE_CD", "RA042_HD_CHR1", "RA042_HD_CHR2", "RA042_HD_CHR3"}.Select(Function(c) x(c).ToString())))))
                   ' ds goes through the product-list builder next, and its first table is read as
                   ' kind and three header slots.
                   imp.CreateDSPicking_PLANT_SHO(ds)
                   r.Add(String.Join(";", ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(x) String.Join(",", {"RA042_DAT_KBN", "RA042_HD_CHR1", "RA042_HD_CHR2", "RA042_HD_CHR3"}.Select(Function(c) x(c).ToString())))))
                   Return String.Join("|", r)
               End Function)
    End Sub

    <Fact>
    Public Sub PickingListsTakeFlaggedSlipsOncePerStoreAndProduct()
        ' A one-column ITTDNH table is the whole database here; RPTITA042.xsd is copied because
        ' the schema path points at the tree's xsd\8888.
        Dim root As String = MakeApp("CREATE TABLE ITTDNH (DNH_SYA_CD TEXT);")
        Directory.CreateDirectory(Path.Combine(root, "xsd", "8888"))
        File.Copy(Path.Combine(RepoApp(), "xsd", "8888", "RPTITA042.xsd"), Path.Combine(root, "xsd", "8888", "RPTITA042.xsd"))
        ' 店別: 区分無しの M1、X の M1 (A と B の 2 伝票)、X の M2。商品別: 区分無し J1、X の J2 / J3 / J4
        Assert.Equal(",M1,J1,,;X,M1,J2,J4,;X,M2,J3,,|,J1,,;X,J2,J3,J4", RunInApp(root, AddressOf JobPickingKinds))
    End Sub

    ' 固定長出力 (ClsITA072 / ClsITA073 の LP_WriteRecords): 複数レコードが基本長ちょうどなら 1 行に、溜まった分と合わせて越えるなら溜まった分を書いて新しいレコードを残す
    Private Shared Sub JobMultiRecords()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Dim r As New List(Of String)
                               Dim bf As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                               ' Both classes are driven the same way, so the expected text
                               ' repeats once for ClsITA072 and once for ClsITA073.
                               For Each t As Type In {GetType(ITAP.ClsITA072), GetType(ITAP.ClsITA073)}
                                   Dim outFile As String = Path.Combine(ITOPTestApp.Root(), t.Name & ".dat")
                                   ' The forms are created but never shown; LP_WriteRecords is
                                   ' called directly after its private fields are set by
                                   ' reflection.
                                   Using f As Form = CType(Activator.CreateInstance(t, s, New ITAP.ClsITA099), Form)
                                       ' rec is held as ValueType, a boxed structRec, so
                                       ' FieldInfo.SetValue changes that box and the same box is
                                       ' passed to LP_WriteRecords; with a variable of the
                                       ' structure's own type SetValue would change only a
                                       ' temporary copy.
                                       Dim rec As ValueType = CType(Activator.CreateInstance(t.GetNestedType("structRec", bf)), ValueType)
                                       rec.GetType.GetField("strMultiRec").SetValue(rec, "YES")
                                       rec.GetType.GetField("strMixedRec").SetValue(rec, "NO")
                                       ' Base length 4: ABCD fills a line exactly and is written
                                       ' at once, EF is held, and GHI would make 5 together with
                                       ' EF, so EF is written padded to four characters and GHI
                                       ' comes back as still pending.
                                       t.GetField("intBaseLen", bf).SetValue(f, 4)
                                       Dim w As New StreamWriter(outFile, False, SJIS)
                                       t.GetField("objSwriter", bf).SetValue(f, w)
                                       Dim pending As String = ""
                                       For Each rcd As String In {"ABCD", "EF", "GHI"}
                                           ' Each call returns the pending text, which is fed into
                                           ' the next call; after the last record it is whatever
                                           ' is left unwritten.
                                           pending = CStr(t.GetMethod("LP_WriteRecords", bf).Invoke(f, New Object() {pending, rcd, rec, "NO"}))
                                       Next
                                       w.Close()
                                       ' The writer is closed first so its buffer reaches the
                                       ' file, and the writer's own NewLine is what gets replaced
                                       ' by slashes.
                                       r.Add(File.ReadAllText(outFile, SJIS).Replace(w.NewLine, "/") & "+" & pending)
                                   End Using
                               Next
                               Return String.Join("|", r)
                           End Function)
    End Sub

    <Fact>
    Public Sub MultiRecordsOfTheBaseLengthAndPastItAreAllWritten()
        Assert.Equal("ABCD/EF  /+GHI|ABCD/EF  /+GHI", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobMultiRecords))
    End Sub

    ' 固定長出力 (ClsITA073 の LP_WriteRecords): 混在可のレコードが溜まった分と合わせて基本長を越えるなら、溜まった分を書いて新しいレコードを残す
    Private Shared Sub JobMixedRecords()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Using f As Form = New ITAP.ClsITA073(s, New ITAP.ClsITA099)
                                   Return ITOPTestApp.WriteMixedRecords(f)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub MixedRecordPastTheBaseLengthIsKeptForTheNextLine()
        ' Expected: AB written padded to four, CDEF written as a full line, and nothing left
        ' pending after the plus sign.
        Assert.Equal("AB  /CDEF/+", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobMixedRecords))
    End Sub

    ' 同じく混在可のレコードが、何も溜まっていないところに基本長ちょうどで来たら、その 1 行を書く
    Private Shared Sub JobMixedRecordOfTheBaseLength()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Using f As Form = New ITAP.ClsITA073(s, New ITAP.ClsITA099)
                                   Return ITOPTestApp.WriteMixedRecords(f, {"ABCD", "EF"})
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub MixedRecordOfTheBaseLengthWithNothingPendingIsWritten()
        ' ABCD is written as its own line and EF remains pending.
        Assert.Equal("ABCD/+EF", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobMixedRecordOfTheBaseLength))
    End Sub

    ' --- 受信データのピッキングリスト (ClsITA014.CreateDSPicking_M 店別 / CreateDSPicking_S 商品別): 納品日が変わるたびに
    ' 納品日の中のグループ (GRP1) は 1 から数え直す。前の納品日の最後の行と同じ納品先・発信コード・JAN で始まる日も ---
    Private Shared Sub JobPickingGroups()
        Answer(Function()
                   Dim s As ITZP.ClsITZ99Z = Session()
                   s.p_strSchemaPath = "..\xsd\8888"
                   Dim c As New ITAP.ClsITA014(s, New ITAP.ClsITA099)
                   ' 取り込んだ時刻 (ClsITA014 が作られた時刻) の伝票を読む
                   GetType(ITAP.ClsITA014).GetField("strReceive", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(c, "2024/01/04 10:00:00")
                   ' The value matches DSH_RCV_DT in the seeded slips, so both slips are the ones
                   ' read.
                   Dim r As New List(Of String)
                   For Each m As String In {"CreateDSPicking_M", "CreateDSPicking_S"}
                       Dim ds As DataSet = Nothing
                       ' The DataSet goes in an argument array because a by-reference parameter
                       ' invoked through reflection writes its result back into that array, not
                       ' into the local ds; it is copied out of args(0) after the call.
                       Dim args As Object() = {ds}
                       Dim ok As Object = GetType(ITAP.ClsITA014).GetMethod(m).Invoke(c, args)
                       ds = CType(args(0), DataSet)
                       ' Each row is shown as GRP2/GRP1: the expected 1/1 and 2/1 show the
                       ' delivery-date group counting up while the group inside each date starts
                       ' again at 1.
                       r.Add(ok & ":" & String.Join(",", ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(x) x("RA043_GRP2_KBN") & "/" & x("RA043_GRP1_KBN"))))
                   Next
                   Return String.Join("|", r)
               End Function)
    End Sub

    <Fact>
    Public Sub PickingGroupsRestartForEachDeliveryDate()
        Dim sql As String = File.ReadAllText(Path.Combine(RepoApp(), "mdb", "quateRen.sql")) & vbLf
        ' Two slips equal in store, destination N1, sender H1 and product, differing only in slip
        ' number and delivery date, so the second date begins with the same keys the first date
        ' ended on.
        For Each d As String() In {({"0000101", "20240106"}), ({"0000102", "20240107"})}
            sql &= "INSERT INTO ITTDSH (DSH_SYA_CD, DSH_TRI_CD, DSH_BST_CD, DSH_SEI_CD, DSH_MSE_CD, DSH_NOU_DT, DSH_TNH_DT, DSH_DEN_NO, DSH_REN_NO, DSH_NOS_CD, DSH_HSI_CD, DSH_RCV_DT, DSH_DEL_F) " &
                   "VALUES ('8888', 'V1', 'B', 'S1', 'M1', " & d(1) & ", " & d(1) & ", '" & d(0) & "', '1', 'N1', 'H1', '2024/01/04 10:00:00', 0);" & vbLf &
                   "INSERT INTO ITTDSM (DSM_SYA_CD, DSM_TRI_CD, DSM_BST_CD, DSM_SEI_CD, DSM_MSE_CD, DSM_NOU_DT, DSM_DEN_NO, DSM_REN_NO, DSM_GYO_NO, DSM_JAN_CD, DSM_SHO_CD, DSM_SU, DSM_HYM_KBN) " &
                   "VALUES ('8888', 'V1', 'B', 'S1', 'M1', " & d(1) & ", '" & d(0) & "', '1', 1, '4900000000011', 'A-100', 5, '0');" & vbLf
        Next
        Dim root As String = MakeApp(sql)
        Directory.CreateDirectory(Path.Combine(root, "xsd", "8888"))
        File.Copy(Path.Combine(RepoApp(), "xsd", "8888", "RPTITA042.xsd"), Path.Combine(root, "xsd", "8888", "RPTITA042.xsd"))
        ' 2 つの納品日 (GRP2 1, 2) の同じ納品先・同じ商品の伝票: どちらの日もグループ 1 から
        Assert.Equal("True:1/1,2/1|True:1/1,2/1", RunInApp(root, AddressOf JobPickingGroups))
    End Sub

    ' --- 商品別の訂正 (ClsITA023): 6 店の商品のすぐ後の商品も、その行に規格と商品名が出る ---
    Private Shared Sub JobProductAfterSixStores()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               s.p_ITZ09E.GetConfFile("ITAP")
                               Using f As New ITAP.ClsITA023(s, New ITAP.ClsITA099)
                                   f.Show()
                                   Application.DoEvents()
                                   Dim bar As ToolBar = CType(ITOPTestApp.Ctl(f, "ctlToolBar"), ToolBar)
                                   ' Button index 1 is the show command on this form, invoked
                                   ' through OnButtonClick because the toolbar has no public
                                   ' click.
                                   GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, {New ToolBarButtonClickEventArgs(bar.Buttons(1))})
                                   Application.DoEvents()
                                   ' txtKKK1 and txtMiseCD61 are the first row's spec and sixth
                                   ' store, txtKKK2 and txtMiseCD12 the second row's spec and
                                   ' first store, so K1/M6/K2/M7 shows the seventh store opening a
                                   ' new row under its own spec.
                                   Return String.Join("/", {"txtKKK1", "txtMiseCD61", "txtKKK2", "txtMiseCD12"}.Select(Function(n) ITOPTestApp.Ctl(f, n).Text))
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub ProductAfterSixStoresKeepsItsSpecInProductCorrection()
        Dim sql As String = ""
        ' Seven stores, each with one line of product S1; stores 1 to 6 carry spec K1 and store 7
        ' carries K2.
        For i As Integer = 1 To 7
            Dim kkk As String = If(i < 7, "K1", "K2")
            sql &= "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_TNH_DT, DNH_RCV_DT, DNH_DEL_F, DNH_MSE_NM, DNH_FIL_NUM1) VALUES ('8888', 'V1', 'B', 'G', 'M" & i & "', 20240106, '0000101', 0, 20240105, '2024/01/04', 0, '店', 0);" & vbLf &
                   "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_TRI_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_JAN_CD, DNM_SHO_CD, DNM_SHO_KKK, DNM_SHO_NM, DNM_SU, DNM_HTN_SU, DNM_IRISU, DNM_GEN_TAN, DNM_BAI_TAN, DNM_GEN_GAK, DNM_BAI_GAK, DNM_UPD_KBN, DNM_TEI_SU, DNM_TEI_GNK, DNM_TEI_BIK, DNM_DAT_KBN) " &
                   "VALUES ('8888', 'V1', 'B', 'G', 'M" & i & "', 20240106, '0000101', 0, 1, '4900000000011', 'S1', '" & kkk & "', 'りんご', 10, 10, 1, 100, 150, 1000, 1500, 1, 10, 1000, 1500, 0);" & vbLf
        Next
        ' 商品 S1 の規格 K1 の 6 店で 1 行目が埋まり、2 行目は規格 K2 (7 店目) の見出しから
        Assert.Equal("K1/M6/K2/M7", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql), AddressOf JobProductAfterSixStores))
    End Sub

    ' --- 商品別店横のピッキングリスト (ClsITA041、チェーンモード 3): 店 M1 (売区分 1、品A と品B) と M2 (売区分 2、品A)。
    ' 納品センター対応 (CenterCorrespond.xml) が無ければ売区分は全行 "#" で分けず、品A は 1 行に 2 店分と 2 店の合計 ---
    Private Shared Sub JobYokoSalesClass()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               s.p_intChainMod = 3
                               Dim bf As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                               Using f As New ITAP.ClsITA041(s, New ITAP.ClsITA099)
                                   f.Show()
                                   Application.DoEvents()
                                   CType(ITOPTestApp.Ctl(f, "rdoNouhin"), RadioButton).Checked = True
                                   CType(ITOPTestApp.Ctl(f, "rdoMseyoko"), RadioButton).Checked = True
                                   CType(ITOPTestApp.Ctl(f, "cboNouhin"), ComboBox).SelectedItem = "2026/12/05"
                                   ' strSchemaPath is set by reflection to the full path of
                                   ' RPTITA042.xsd after the form has loaded.
                                   GetType(ITAP.ClsITA041).GetField("strSchemaPath", bf).SetValue(f, Path.Combine(ITOPTestApp.Root(), "xsd", "8888", "RPTITA042.xsd"))
                                   ' The SQL comes from the private LPstrMakeSQL_YOKO and is
                                   ' passed to LPblnCreateDS_YOKO, which fills the form's dsTemp
                                   ' read next.
                                   Dim ok As Object = f.LPblnCreateDS_YOKO(CStr(GetType(ITAP.ClsITA041).GetMethod("LPstrMakeSQL_YOKO", bf).Invoke(f, Nothing)))
                                   ' Each row shows JAN, first-store and second-store quantities,
                                   ' their sum and YOBI1: product A gives 6, 9 and 15, product B
                                   ' only the first store's 2 with the second left empty, and
                                   ' YOBI1 is # on both.
                                   Dim rows As String = String.Join(";", f.dsTemp.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) String.Join("/", {"RA044_JAN_CD", "RA044_SU1", "RA044_SU2", "RA044_SUM_SU", "RA044_YOBI1"}.Select(Function(c) r(c).ToString()))))
                                   f.Close()
                                   Return ok & "|" & rows
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub ItemAcrossLayoutPrintsEachProductOnceWhateverTheSalesClass()
        Dim dnh As String = "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_TNH_DT, DNH_MSE_NM, DNH_URI_KBN, DNH_FIL_NUM2, DNH_DEL_F) VALUES "
        Dim dnm As String = "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_TRI_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_JAN_CD, DNM_SHO_CD, DNM_SHO_KKK, DNM_SHO_NM, DNM_SU, DNM_HTN_SU, DNM_IRISU) VALUES "
        ' M1 has sales class 1 and M2 sales class 2; product A is ordered at both stores, product
        ' B only at M1.
        Dim sql As String = dnh & "('8888', 'V1', 'B', 'G', 'M1', 20261205, '0000101', 0, 20261205, '店1', '1', 0, 0);" & vbLf &
                            dnh & "('8888', 'V1', 'B', 'G', 'M2', 20261205, '0000102', 0, 20261205, '店2', '2', 0, 0);" & vbLf &
                            dnm & "('8888', 'V1', 'B', 'G', 'M1', 20261205, '0000101', 0, 1, '4901234567890', 'SA', 'K', '品A', 6, 6, 1);" & vbLf &
                            dnm & "('8888', 'V1', 'B', 'G', 'M1', 20261205, '0000101', 0, 2, '4901234567891', 'SB', 'K', '品B', 2, 2, 1);" & vbLf &
                            dnm & "('8888', 'V1', 'B', 'G', 'M2', 20261205, '0000102', 0, 1, '4901234567890', 'SA', 'K', '品A', 9, 9, 1);" & vbLf
        Dim root As String = ITOPTestApp.MakeApp(sql)
        Directory.CreateDirectory(Path.Combine(root, "xsd", "8888"))
        File.Copy(Path.Combine(RepoApp(), "xsd", "8888", "RPTITA042.xsd"), Path.Combine(root, "xsd", "8888", "RPTITA042.xsd"))
        Assert.Equal("True|4901234567890/6/9/15/#;4901234567891/2//2/#", ITOPTestApp.RunInApp(root, AddressOf JobYokoSalesClass))
    End Sub

End Class

' 041 ITAP のメニュー (ClsITA001 / ClsITA000) と伝票入力・訂正の画面
Public Class ITAPMenuTests

    ' 開いたモーダル画面の名前を集めて閉じる (画面以外のモーダル = メッセージは "MSG 題名")。
    ' 開いている途中 (OnLoad) の画面は閉じない: 次の刻みでもまだ一番上なら閉じる
    Private Shared Function Closer(ByVal seen As List(Of String)) As Timer
        Dim tmr As New Timer With {.Interval = 200}
        Dim pending As Form = Nothing
        AddHandler tmr.Tick, Sub()
                                 ' A form is closed only when it is the top modal on two ticks in
                                 ' a row: pending remembers the form seen on the previous tick,
                                 ' and a new top, or none, just replaces it, so a screen still
                                 ' inside OnLoad gets at least one more tick to finish.
                                 Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                 If top Is Nothing OrElse top IsNot pending Then pending = top : Exit Sub
                                 ' ITAP forms are recorded by type name, any other modal such as a
                                 ' message box as MSG plus its title.
                                 seen.Add(If(top.GetType.Namespace = "ITAP", top.GetType.Name, "MSG " & top.Text))
                                 ' Setting DialogResult on a modal form ends its ShowDialog, so
                                 ' the call that opened it returns and PressAll can move on.
                                 top.DialogResult = DialogResult.Cancel
                                 pending = Nothing
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    Private Shared Function PressAll(ByVal menu As Form, ByVal buttons As String()) As String
        Dim seen As New List(Of String)
        Dim tmr As Timer = Closer(seen)
        ' The menu is shown so its buttons can be selected; PerformClick raises Click only when
        ' the button can be selected.
        menu.Show()
        Application.DoEvents()
        For Each b As String In buttons
            Try
                ' Each click opens its screen, which the Closer timer records and cancels before
                ' the click returns.
                CType(menu.Controls.Find(b, True)(0), Button).PerformClick()
            Catch ex As Exception
                ' On an exception the button name, exception type and the first stack line
                ' mentioning ITAP. are recorded, and the menu is enabled again in case the handler
                ' left it disabled, since its buttons could not then be selected and later clicks
                ' would do nothing.
                seen.Add(b & " ERR " & ex.GetType.Name & " " & ex.StackTrace.Split({vbLf}, StringSplitOptions.None).FirstOrDefault(Function(l) l.Contains("ITAP.")))
                menu.Enabled = True
            End Try
            Application.DoEvents()
        Next
        tmr.Stop()
        menu.Hide()
        Return String.Join(",", seen)
    End Function

    Private Shared Function Session(ByVal version As String) As ITZP.ClsITZ99Z
        Dim ito As ITOP.ClsITO99Z = Nothing
        Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
        s.p_strVersion = version
        Return s
    End Function

    Private Shared Sub JobMenus()
        ITOPTestApp.Answer(Function()
                               ' 画面ごとの設定は出荷するサンプルチェーンのもの (CLSITA021 が無いと訂正画面は開く途中で落ち、メニューの後のボタンも押せない)
                               Dim r As New List(Of String)
                               ' ClsITA001 gets its ten buttons pressed in order with a session
                               ' whose version is empty.
                               Using m As New ITAP.ClsITA001(Session(""))
                                   r.Add(PressAll(m, Enumerable.Range(1, 10).Select(Function(i) "Button" & i).ToArray()))
                               End Using
                               ' ClsITA000 has only Button1 pressed, which is expected to open
                               ' ClsITA011 as well.
                               Using m As New ITAP.ClsITA000(Session(""))
                                   r.Add(PressAll(m, {"Button1"}))
                               End Using
                               Return String.Join(" | ", r)
                           End Function)
    End Sub

    <Fact>
    Public Sub MenusOpenTheirScreens()
        ' 受信、訂正 (021 / 023 / 022)、電話注文の伝票入力、検品リスト、ピッキング、伝票発行、ファイル取込、ファイル出力
        Assert.Equal("ClsITA011,ClsITA021,ClsITA023,ClsITA022,ClsITA061,ClsITA081,ClsITA041,ClsITA051,ClsITA031,ClsITA072 | ClsITA011",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobMenus))
    End Sub

    ' NSK のサンプルチェーン 7777 (VERSION NSK): メニュー (quateRenGM が開くのと同じセッション) の各ボタンが NSK の画面を開き、メッセージは出ない
    Private Shared Sub JobNskMenu()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               ' The session comes from ITOPTestApp.MenuSession for chain 7777;
                               ' its version is part of the answer, expected as NSK.
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.MenuSession(GetType(ITAP.ClsITA001), ito, "7777")
                               Using m As New ITAP.ClsITA001(s)
                                   Return s.p_strVersion & ":" & PressAll(m, Enumerable.Range(1, 10).Select(Function(i) "Button" & i).ToArray())
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub NskMenuOpensTheNskScreensOnTheNskChain()
        Dim root As String = ITOPTestApp.MakeApp("", "7777")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IT1iteran.exe"), Path.Combine(root, "bin", "IT1iteran.exe"))
        ' 受信、伝票訂正 025、出荷訂正 024、伝票入力 062、電話注文 061、帳票発行 091、納品伝票 052、連携データ取込 074、出荷データ出力 073、受注データ出力 072
        Assert.Equal("NSK:ClsITA011,ClsITA025,ClsITA024,ClsITA062,ClsITA061,ClsITA091,ClsITA052,ClsITA074,ClsITA073,ClsITA072",
                     ITOPTestApp.RunInApp(root, AddressOf JobNskMenu))
    End Sub

    ' InitializeComponent を組み立て直した NSK の訂正・入力画面: ツールバーのボタン順 (コードの Buttons.IndexOf) と明細 6 行
    Private Shared Sub JobRebuiltScreens()
        ITOPTestApp.Answer(Function()
                               Dim s As ITZP.ClsITZ99Z = Session("NSK")
                               Dim r As New List(Of String)
                               ' Both forms are only constructed, never shown, so what is read is
                               ' the control tree InitializeComponent builds; each form is
                               ' disposed after reading.
                               For Each f As Form In New Form() {New ITAP.ClsITA025(s, New ITAP.ClsITA099), New ITAP.ClsITA062(s, New ITAP.ClsITA099)}
                                   Dim bar As ToolBar = CType(f.Controls.Find("ctlToolBar", True)(0), ToolBar)
                                   Dim grp As Control = f.Controls.Find("grpDetail", True)(0)
                                   ' Per form: the toolbar button texts in order, how many of
                                   ' numSuryo1 to numSuryo6 are direct children of grpDetail
                                   ' (ContainsKey looks only at direct children, by name), and the
                                   ' name of the container holding cboDen.
                                   r.Add(f.Name & ":" & String.Join("/", bar.Buttons.Cast(Of ToolBarButton).Select(Function(b) b.Text)) & ":" &
                                         Enumerable.Range(1, 6).Count(Function(i) grp.Controls.ContainsKey("numSuryo" & i)) & ":" &
                                         f.Controls.Find("cboDen", True)(0).Parent.Name)
                                   f.Dispose()
                               Next
                               Return String.Join(" | ", r)
                           End Function)
    End Sub

    <Fact>
    Public Sub RebuiltNskScreensHaveTheirToolbarsAndDetailRows()
        ' ClsITA062's order puts 確定 at index 0 and 新規 at index 2, the indexes the NSK entry job
        ' presses.
        Assert.Equal("ClsITA025:確定:6:grpDen | ClsITA062:確定/印刷/新規/変更/削除:6:grpDen",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobRebuiltScreens))
    End Sub

End Class

' 電話注文の伝票入力 (ClsITA061): 採番マスタ ITMSAI からの自動採番。チェーン 3 は 6 桁 + SAMIT 検査数字、
' 最大を越えたら最小へ戻る
Public Class ITAPSlipNumberTests

    Private Shared Sub JobNumbers()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Dim r As New List(Of String)
                               Using f As New ITAP.ClsITA061(s, New ITAP.ClsITA099)
                                   Dim auto As Reflection.MethodInfo = GetType(ITAP.ClsITA061).GetMethod("LPstrGetAutoNumber", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                   ' The same form is asked twice; mode and vendor are changed on
                                   ' the session between calls, and the differing results show the
                                   ' method reads them from the session on each call.
                                   s.p_intChainMod = 3
                                   r.Add(CStr(auto.Invoke(f, Nothing)))
                                   s.p_intChainMod = 0
                                   s.p_strVenderCD = "V2"
                                   r.Add(CStr(auto.Invoke(f, Nothing)))
                               End Using
                               Return String.Join("|", r)
                           End Function)
    End Sub

    ''' <summary>
    ''' ITMSAI values are positional; read against the results, the three numbers act as current
    ''' number, minimum and maximum, followed by the format, so V2 at 100 with maximum 100 wraps to
    ''' 1.
    ''' </summary>
    <Fact>
    Public Sub AutoNumberAddsTheCheckDigitAndWrapsAtTheMaximum()
        ' ITMSAI は app/mdb/quateRen.sql のもの
        Dim sql As String = "INSERT INTO ITMSAI VALUES ('8888', 'V1', 41, 1, 9999999, '0000000');" & vbLf &
                            "INSERT INTO ITMSAI VALUES ('8888', 'V2', 100, 1, 100, '000000');"
        ' 42 → 000042 + 検査数字 2 (右から 2,1,2… の重み: 2×2 + 4×1 = 8 → 10 - 8)。V2 は 101 が最大を越え 1 へ
        Assert.Equal("0000422|000001", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql), AddressOf JobNumbers))
    End Sub

End Class

' 受注訂正 (ClsITA021, メニューのボタン 2): 一覧で読んだ伝票の数量を直すと原価・売価金額が数量×単価に、確定で ITTDNM へ
Public Class ITAPCorrectionTests

    Private Shared Sub JobCorrect()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               s.p_ITZ09E.GetConfFile("ITAP")      ' メニュー (ClsITA001) が読む業務の設定
                               Dim seen As New List(Of String)
                               Dim tmr As New Timer With {.Interval = 200}
                               ' Any visible modal is answered OK and counted; the expected count
                               ' of 0 means neither the list nor the confirm step asked anything.
                               AddHandler tmr.Tick, Sub()
                                                        Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                                        If top IsNot Nothing Then seen.Add("MSG") : top.DialogResult = DialogResult.OK
                                                    End Sub
                               tmr.Start()
                               Dim r As New List(Of String)
                               Using f As New ITAP.ClsITA021(s, New ITAP.ClsITA099)
                                   f.Show()
                                   Application.DoEvents()
                                   Dim bar As ToolBar = CType(f.Controls.Find("ctlToolBar", True)(0), ToolBar)
                                   Dim press As Action(Of Integer) = Sub(i) GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, {New ToolBarButtonClickEventArgs(bar.Buttons(i))})
                                   Dim num As Func(Of String, ITYP.ClsITY012) = Function(n) CType(f.Controls.Find(n, True)(0), ITYP.ClsITY012)
                                   press(1)                ' 一覧
                                   Application.DoEvents()
                                   r.Add(num("numSuryoAF1").ValueText & "/" & f.Controls.Find("txtDenNo1", True)(0).Text)
                                   ' Typing 4 into the quantity recomputes the amounts on the
                                   ' form: 4 × 100 = 400 cost and 4 × 150 = 600 price.
                                   num("numSuryoAF1").ValueText = 4
                                   Application.DoEvents()
                                   r.Add(num("numGenkin1").ValueText & "/" & num("numBaikin1").ValueText)
                                   press(2)                ' 確定
                                   Application.DoEvents()
                               End Using
                               tmr.Stop()
                               With s.p_ITZ09D
                                   ' After confirm the stored line is expected with quantity 4,
                                   ' the recomputed amounts and update class 2.
                                   .OpenReader(.p_oleRdr, "SELECT DNM_SU, DNM_GEN_GAK, DNM_BAI_GAK, DNM_UPD_KBN FROM ITTDNM")
                                   While .p_oleRdr.Read()
                                       r.Add(String.Join(",", Enumerable.Range(0, 4).Select(Function(i) .GetString(.p_oleRdr, i))))
                                   End While
                                   .p_oleRdr.Close()
                               End With
                               r.Add(seen.Count.ToString)
                               Return String.Join("|", r)
                           End Function)
    End Sub

    <Fact>
    Public Sub OrderCorrectionRecomputesAmountsAndSaves()
        ' One slip with one line: quantity 10 at cost 100 and price 150, stored amounts 1000 and
        ' 1500, update class 1.
        Dim sql As String =
            "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_TNH_DT, DNH_RCV_DT, DNH_DEL_F, DNH_MSE_NM, DNH_FIL_NUM1) VALUES ('8888', 'V1', 'B', 'G', 'M', 20240106, '0000101', 0, 20240105, '2024/01/04', 0, '駅前店', 0);" & vbLf &
            "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_TRI_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_JAN_CD, DNM_SHO_NM, DNM_SU, DNM_HTN_SU, DNM_IRISU, DNM_GEN_TAN, DNM_BAI_TAN, DNM_GEN_GAK, DNM_BAI_GAK, DNM_UPD_KBN, DNM_TEI_SU, DNM_TEI_GNK, DNM_TEI_BIK, DNM_DAT_KBN) " &
            "VALUES ('8888', 'V1', 'B', 'G', 'M', 20240106, '0000101', 0, 1, '4900000000011', 'りんご', 10, 10, 1, 100, 150, 1000, 1500, 1, 10, 1000, 1500, 0);"
        ' 10 個 → 4 個: 原価 100 × 4、売価 150 × 4、更新区分 2 (訂正)、確認の画面なし
        Assert.Equal("10/0000101|400/600|4,400,600,2|0", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql), AddressOf JobCorrect))
    End Sub

End Class

' 電話注文の伝票入力 (メニューのボタン 5: ClsITA061、チェーンモード 8 は CLSITA064): 新規で採番した番号の伝票を店・伝票区分・商品・数量で作り、
' 確定で ITTDNH / ITTDNM に書き、採番マスタ ITMSAI を進める
Public Class ITAPPhoneOrderTests

    Private Shared Sub JobEntry()
        Entry(0)
    End Sub

    ' チェーンモード 8 のメニューが開く CLSITA064 (同じ一覧とボタンの並び)
    Private Shared Sub JobEntry64()
        Entry(8)
    End Sub

    ' チェーンモード 6 のメニューが開く ClsITA063 (店は生協マスタ ITMCOP から、伝票区分・分類・便の一覧はない)
    Private Shared Sub JobEntry63()
        Entry(6)
    End Sub

    Private Shared Sub Entry(ByVal mode As Integer)
        ITOPTestApp.Answer(Function()
                               ' 業務の設定 (明細行数、伝票区分・分類・便の一覧) と機能の設定 (商品は JAN で選ぶ) はサンプルチェーンのもの
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               s.p_strChainNM = "チェーン"
                               s.p_intChainMod = mode
                               s.p_ITZ09E.GetConfFile("ITAP")      ' メニュー (ClsITA001) が読む業務の設定
                               Dim msgs As New List(Of String)
                               ' Every 100 ms the first open message box is answered No and its
                               ' text kept, newlines turned into spaces.
                               Dim tmr As New Timer With {.Interval = 100}
                               AddHandler tmr.Tick, Sub()
                                                        For Each m As Form In Application.OpenForms
                                                            If m.GetType().Name = "MessageBoxForm" Then
                                                                Dim fld As Reflection.FieldInfo = m.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                                                msgs.Add(CStr(fld.GetValue(m)).Replace(vbCrLf, " ").Replace(vbLf, " "))
                                                                m.DialogResult = DialogResult.No
                                                                Exit For
                                                            End If
                                                        Next
                                                    End Sub
                               tmr.Start()
                               Dim r As New List(Of String)
                               ' Mode 8 opens CLSITA064, mode 6 ClsITA063, and any other mode
                               ' ClsITA061.
                               Using f As Form = If(mode = 8, CType(New ITAP.CLSITA064(s, New ITAP.ClsITA099), Form), If(mode = 6, CType(New ITAP.ClsITA063(s, New ITAP.ClsITA099), Form), New ITAP.ClsITA061(s, New ITAP.ClsITA099)))
                                   f.Show()
                                   Application.DoEvents()
                                   Dim bar As ToolBar = CType(ITOPTestApp.Ctl(f, "ctlToolBar"), ToolBar)
                                   Dim press As Action(Of Integer) = Sub(i) GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, {New ToolBarButtonClickEventArgs(bar.Buttons(i))})
                                   Dim cbo As Func(Of String, ComboBox) = Function(n) CType(ITOPTestApp.Ctl(f, n), ComboBox)
                                   ' Mode 6 has no slip-class, category or delivery-run lists, so
                                   ' only store and product are filled.
                                   Dim names As String() = If(mode = 6, {"cboMise", "cboShoCD1"}, {"cboMise", "cboDenKbn", "cboBunCD", "cboBin", "cboShoCD1"})
                                   press(1)                ' 新規 (番号は空欄: 自動採番)
                                   Application.DoEvents()
                                   ' The number shown after new is the next from ITMSAI, 41 + 1
                                   ' formatted as 0000042.
                                   r.Add(cbo("cboDen").Text)
                                   ' 一覧: 店 (ITMMSE、モード 6 は ITMCOP)、伝票区分・分類・便 (業務の設定)、商品 (ITMSHO)。先頭は空欄
                                   r.Add(String.Join(",", names.Select(Function(n) String.Join("/", cbo(n).Items.Cast(Of Object).Select(Function(o) CStr(o).Trim())))))
                                   ' Index 1 picks the first real entry after the blank in each
                                   ' list.
                                   For Each n As String In names
                                       cbo(n).SelectedIndex = 1
                                   Next
                                   ' Quantity 5 gives 5 × 100 = 500 cost and 5 × 150 = 750 price
                                   ' from the product master.
                                   CType(ITOPTestApp.Ctl(f, "numSuryo1"), ITYP.ClsITY012).ValueText = 5
                                   Application.DoEvents()
                                   press(4)                ' 作成
                                   Application.DoEvents()
                               End Using
                               tmr.Stop()
                               r.AddRange(ITOPTestApp.Rows(s.p_ITZ09D, "SELECT DNH_MSE_CD, DNH_DEN_NO, DNH_DEN_KBN, DNH_URI_KBN, DNH_MSE_NM, DNH_SYA_NM, DNH_ADD_KBN, DNH_DEL_F FROM ITTDNH"))
                               r.AddRange(ITOPTestApp.Rows(s.p_ITZ09D, "SELECT DNM_MSE_CD, DNM_DEN_NO, DNM_GYO_NO, DNM_JAN_CD, DNM_SHO_NM, DNM_SU, DNM_GEN_GAK, DNM_BAI_GAK FROM ITTDNM"))
                               r.AddRange(ITOPTestApp.Rows(s.p_ITZ09D, "SELECT SAI_DEN_NO FROM ITMSAI"))
                               r.Add(String.Join(";", msgs))
                               Return String.Join("|", r)
                           End Function)
    End Sub

    ''' <summary>
    ''' Shared seed: V1 numbering at 41 within 1 to 9999999 in a seven-digit format, the chain's
    ''' head-office row with kana name, store 0001 in group 0001, and product S1 with cost 100 and
    ''' price 150.
    ''' </summary>
    Private Shared ReadOnly Sql As String = "INSERT INTO ITMSAI VALUES ('8888', 'V1', 41, 1, 9999999, '0000000');" & vbLf &
            "INSERT INTO ITMBST (BST_SYA_CD, BST_TRI_CD, BST_BST_CD, BST_DATA_KBN, BST_BST_NM, BST_KANA_NM) VALUES ('8888', 'V1', '', '0', '本社', 'ﾎﾝｼｬ');" & vbLf &
            "INSERT INTO ITMMSE (MSE_SYA_CD, MSE_TRI_CD, MSE_GRP_CD, MSE_MSE_CD, MSE_DATA_KBN, MSE_MSE_NM, MSE_MSE_KANA, MSE_DEL_F) VALUES ('8888', 'V1', '0001', '0001', '1', '駅前店', 'ｴｷﾏｴ', 0);" & vbLf &
            "INSERT INTO ITMSHO (SHO_SYA_CD, SHO_TRI_CD, SHO_SHO_CD, SHO_JAN_CD, SHO_SHO_NM, SHO_IRISU, SHO_GEN_TAN, SHO_BAI_TAN, SHO_DEL_F) VALUES ('8888', 'V1', 'S1', '4900000000011', 'りんご', 1, 100, 150, 0);"

    <Fact>
    Public Sub PhoneOrderSlipIsWrittenWithTheNextNumber()
        ' 41 の次の 0000042: 店名はマスタ、金額は数量 × 単価、ITMSAI は 42 へ。作成の後に印刷を尋ねる (いいえ)
        Assert.Equal("0000042|/0001:駅前店,/01:通常,/0001:食品,/1:1便,/4900000000011:りんご|0001/0000042/01//駅前店/チェーン/1/0|" &
                     "0001/0000042/1/4900000000011/りんご/5/500/750|42|伝票を印刷しますか？",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(Sql), AddressOf JobEntry))
    End Sub

    <Fact>
    Public Sub PhoneOrderSlipOfChainMode8IsWrittenWithTheNextNumber()
        ' 店はカナ名で並び、伝票区分は売上区分 (DNH_URI_KBN) へ、事業所名はチェーンのカナ名 (ITMBST)
        Assert.Equal("0000042|/0001:ｴｷﾏｴ,/01:通常,/0001:食品,/1:1便,/4900000000011:りんご|0001/0000042/  /01/ｴｷﾏｴ/ﾎﾝｼｬ/1/0|" &
                     "0001/0000042/1/4900000000011/りんご/5/500/750|42|伝票を印刷しますか？",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(Sql), AddressOf JobEntry64))
    End Sub

    ''' <summary>
    ''' The Replace changes the seed only if it holds exactly that 9999999 and '0000000' pair,
    ''' narrowing numbering to six digits; otherwise it leaves the text as it was.
    ''' </summary>
    <Fact>
    Public Sub PhoneOrderSlipOfChainMode6IsWrittenWithTheNextNumber()
        ' 採番の書式は 000000 (6 桁) だけ: 41 の次の 42 を下 5 桁 00042 + チェックデジット 0 に。店は生協マスタ (ITMCOP) の本部・店
        Dim sql63 As String = Sql.Replace("9999999, '0000000'", "999999, '000000'") & vbLf &
            "INSERT INTO ITMCOP (COP_SYA_CD, COP_TRI_CD, COP_COP_CD, COP_HSI_CD, COP_HSI_NM, COP_MSE_CD, COP_MSE_NM, COP_DEL_F) VALUES ('8888', 'V1', '01', '0001', '東生協', '00002', '駅前店', 0);" & vbLf &
            "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_TRI_KANA, TRI_DEL_F) VALUES ('8888', 'V1', '取引先', 'ﾄﾘﾋｷｻｷ', 0);"
        ' 店コードは本部 0001 + 店 00002、伝票区分は既定の 00
        Assert.Equal("000420|/01:東生協 : 駅前店,/4900000000011:りんご|000100002/000420/00//駅前店/チェーン/1/0|" &
                     "000100002/000420/1/4900000000011/りんご/5/500/750|42|伝票を印刷しますか？",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql63), AddressOf JobEntry63))
    End Sub

End Class

' 伝票訂正 (ClsITA022, メニューのボタン 4): 納品日・伝票番号・店で読んだ伝票の数量を直し、確定で ITTDNM へ
Public Class ITAPSlipCorrectionTests

    Private Shared Sub JobCorrect()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               s.p_ITZ09E.GetConfFile("ITAP")      ' メニュー (ClsITA001) が読む業務の設定
                               Dim msgs As New List(Of String)
                               Dim tmr As New Timer With {.Interval = 100}
                               AddHandler tmr.Tick, Sub()
                                                        For Each m As Form In Application.OpenForms
                                                            If m.GetType().Name = "MessageBoxForm" Then
                                                                Dim fld As Reflection.FieldInfo = m.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                                                msgs.Add(CStr(fld.GetValue(m)).Replace(vbCrLf, " ").Replace(vbLf, " "))
                                                                m.DialogResult = DialogResult.OK
                                                                Exit For
                                                            End If
                                                        Next
                                                    End Sub
                               tmr.Start()
                               Dim r As New List(Of String)
                               Using f As New ITAP.ClsITA022(s, New ITAP.ClsITA099)
                                   f.Show()
                                   Application.DoEvents()
                                   Dim bar As ToolBar = CType(ITOPTestApp.Ctl(f, "ctlToolBar"), ToolBar)
                                   Dim press As Action(Of Integer) = Sub(i) GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, {New ToolBarButtonClickEventArgs(bar.Buttons(i))})
                                   Dim cbo As Func(Of String, ComboBox) = Function(n) CType(ITOPTestApp.Ctl(f, n), ComboBox)
                                   Dim num As Func(Of String, ITYP.ClsITY012) = Function(n) CType(ITOPTestApp.Ctl(f, n), ITYP.ClsITY012)
                                   ' The lists are read twice: before a slip number is set the
                                   ' store list holds only the blank, and after cboDen's text is
                                   ' set the store of that slip appears.
                                   r.Add(String.Join(",", {"cboNouhin", "cboDen", "cboMse"}.Select(Function(n) String.Join("/", cbo(n).Items.Cast(Of Object).Select(Function(o) CStr(o).Trim())))))
                                   cbo("cboDen").Text = "0000101"
                                   Application.DoEvents()
                                   r.Add(String.Join(",", {"cboNouhin", "cboDen", "cboMse"}.Select(Function(n) String.Join("/", cbo(n).Items.Cast(Of Object).Select(Function(o) CStr(o).Trim())))))
                                   ' The last item is the slip's store, the blank being first.
                                   cbo("cboMse").SelectedIndex = cbo("cboMse").Items.Count - 1
                                   press(1)                ' 検索
                                   Application.DoEvents()
                                   r.Add(num("numSuryo1").ValueText & "/" & num("numGenkin1").ValueText)
                                   num("numSuryo1").ValueText = 4
                                   Application.DoEvents()
                                   r.Add(num("numGenkin1").ValueText & "/" & num("numBaikin1").ValueText)
                                   press(2)                ' 確定
                                   Application.DoEvents()
                               End Using
                               tmr.Stop()
                               r.AddRange(ITOPTestApp.Rows(s.p_ITZ09D, "SELECT DNM_SU, DNM_GEN_GAK, DNM_BAI_GAK, DNM_UPD_KBN FROM ITTDNM"))
                               ' No message is expected, so the answer ends with an empty field
                               ' after the last pipe.
                               r.Add(String.Join(";", msgs))
                               Return String.Join("|", r)
                           End Function)
    End Sub

    <Fact>
    Public Sub SlipCorrectionRecomputesAmountsAndSaves()
        Dim sql As String =
            "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_TNH_DT, DNH_RCV_DT, DNH_DEL_F, DNH_MSE_NM, DNH_FIL_NUM1, DNH_HAT_DT, DNH_GRP_NM, DNH_BST_NM) VALUES ('8888', 'V1', 'B', 'G', 'M', 20240106, '0000101', 0, 20240105, '2024/01/04', 0, '駅前店', 0, 20240104, '東地区', '本部');" & vbLf &
            "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_TRI_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_JAN_CD, DNM_SHO_NM, DNM_SU, DNM_HTN_SU, DNM_IRISU, DNM_GEN_TAN, DNM_BAI_TAN, DNM_GEN_GAK, DNM_BAI_GAK, DNM_UPD_KBN, DNM_TEI_SU, DNM_TEI_GNK, DNM_TEI_BIK, DNM_DAT_KBN) " &
            "VALUES ('8888', 'V1', 'B', 'G', 'M', 20240106, '0000101', 0, 1, '4900000000011', 'りんご', 10, 10, 1, 100, 150, 1000, 1500, 1, 10, 1000, 1500, 0);"
        ' 納品日と伝票番号の一覧は未出荷の伝票から、店は伝票番号を選んでから。10 個 → 4 個: 原価 100 × 4、売価 150 × 4、
        ' 更新区分 2 (訂正)、確認の画面なし
        Assert.Equal("2024/01/05,/0000101,|2024/01/05,/0000101,/M:駅前店|10/1000|400/600|4/400/600/2|",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql), AddressOf JobCorrect))
    End Sub

End Class

' 商品別の訂正 (ClsITA023, メニューのボタン 3): 納品日の伝票を商品ごとに店を並べて読み、店の数量を直して更新で ITTDNM へ
Public Class ITAPProductCorrectionTests

    Private Shared Sub JobCorrect()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               s.p_ITZ09E.GetConfFile("ITAP")      ' メニュー (ClsITA001) が読む業務の設定
                               Dim msgs As New List(Of String)
                               Dim tmr As New Timer With {.Interval = 100}
                               AddHandler tmr.Tick, Sub()
                                                        For Each m As Form In Application.OpenForms
                                                            If m.GetType().Name = "MessageBoxForm" Then
                                                                Dim fld As Reflection.FieldInfo = m.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                                                msgs.Add(CStr(fld.GetValue(m)).Replace(vbCrLf, " ").Replace(vbLf, " "))
                                                                m.DialogResult = DialogResult.OK
                                                                Exit For
                                                            End If
                                                        Next
                                                    End Sub
                               tmr.Start()
                               Dim r As New List(Of String)
                               Using f As New ITAP.ClsITA023(s, New ITAP.ClsITA099)
                                   f.Show()
                                   Application.DoEvents()
                                   Dim bar As ToolBar = CType(ITOPTestApp.Ctl(f, "ctlToolBar"), ToolBar)
                                   Dim press As Action(Of Integer) = Sub(i) GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, {New ToolBarButtonClickEventArgs(bar.Buttons(i))})
                                   Dim cbo As Func(Of String, ComboBox) = Function(n) CType(ITOPTestApp.Ctl(f, n), ComboBox)
                                   Dim num As Func(Of String, ITYP.ClsITY012) = Function(n) CType(ITOPTestApp.Ctl(f, n), ITYP.ClsITY012)
                                   r.Add(String.Join(",", {"cboNouhin", "cboShohin"}.Select(Function(n) String.Join("/", cbo(n).Items.Cast(Of Object).Select(Function(o) CStr(o).Trim())))))
                                   press(1)                ' 表示
                                   Application.DoEvents()
                                   ' Row 1 shows both stores side by side: txtMiseCD11 and
                                   ' txtMiseCD21 are stores 1 and 2, each with quantity 10.
                                   r.Add(ITOPTestApp.Ctl(f, "txtMiseCD11").Text & "/" & ITOPTestApp.Ctl(f, "txtMiseCD21").Text & "/" & num("numSuryoAF11").ValueText & "/" & num("numSuryoAF21").ValueText)
                                   ' Only store 2's quantity changes to 4, giving 400 and 600;
                                   ' store 1's line is expected unchanged with update class 1.
                                   num("numSuryoAF21").ValueText = 4
                                   Application.DoEvents()
                                   r.Add(num("numGenkin21").ValueText & "/" & num("numBaikin21").ValueText)
                                   press(2)                ' 更新
                                   Application.DoEvents()
                               End Using
                               tmr.Stop()
                               r.AddRange(ITOPTestApp.Rows(s.p_ITZ09D, "SELECT DNM_MSE_CD, DNM_SU, DNM_GEN_GAK, DNM_BAI_GAK, DNM_UPD_KBN FROM ITTDNM ORDER BY DNM_MSE_CD"))
                               r.Add(String.Join(";", msgs))
                               Return String.Join("|", r)
                           End Function)
    End Sub

    <Fact>
    Public Sub ProductCorrectionRecomputesAmountsAndSaves()
        Dim sql As String = ""
        For Each m As String In {"M1", "M2"}
            sql &= "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_TNH_DT, DNH_RCV_DT, DNH_DEL_F, DNH_MSE_NM, DNH_FIL_NUM1) VALUES ('8888', 'V1', 'B', 'G', '" & m & "', 20240106, '0000101', 0, 20240105, '2024/01/04', 0, '店" & m & "', 0);" & vbLf &
                "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_TRI_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_JAN_CD, DNM_SHO_CD, DNM_SHO_KKK, DNM_SHO_NM, DNM_SU, DNM_HTN_SU, DNM_IRISU, DNM_GEN_TAN, DNM_BAI_TAN, DNM_GEN_GAK, DNM_BAI_GAK, DNM_UPD_KBN, DNM_TEI_SU, DNM_TEI_GNK, DNM_TEI_BIK, DNM_DAT_KBN) " &
                "VALUES ('8888', 'V1', 'B', 'G', '" & m & "', 20240106, '0000101', 0, 1, '4900000000011', 'S1', 'K1', 'りんご', 10, 10, 1, 100, 150, 1000, 1500, 1, 10, 1000, 1500, 0);" & vbLf
        Next
        ' 同じ商品の 2 店が 1 行に並ぶ。2 店目を 10 個 → 4 個: 原価 100 × 4、売価 150 × 4、その店だけ更新区分 2 (訂正)
        Assert.Equal("2024/01/05,S1|M1/M2/10/10|400/600|M1/10/1000/1500/1|M2/4/400/600/2|",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql), AddressOf JobCorrect))
    End Sub

    ' 受信した受注 (サンプルチェーンの TJYFMT / TJYRLDM: 39 桁目から規格) を取り込み (ClsITA013)、商品別の訂正で表示: 規格と 2 店が 1 行に並ぶ
    Private Shared Sub JobImportedSpec()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               s.blnITTMR = True
                               s.p_ITZ09E.GetConfFile("ITAP")
                               Dim inFile As String = Path.Combine(ITOPTestApp.Root, "recv.dt1")
                               ' Two records for stores 0001 and 0002 of the same JAN with
                               ' quantities 12 and 3 and spec A-100; after import the product view
                               ' is expected to show them in one row, with txtKKK2 empty.
                               File.WriteAllText(inFile, "D0001000010124010601490000000001100012A-100     " & vbCrLf &
                                                         "D0002000010224010601490000000001100003A-100     " & vbCrLf, Text.Encoding.GetEncoding("Shift_JIS"))
                               ' Same property setup as the plain import job: layout TJYFMT, FIXED
                               ' format, the file just written and history number 7.
                               Dim imp As New ITAP.ClsITA013(s, New ITAP.ClsITA099) With {.p_strFileID = "TJYFMT", .p_strFormat = "FIXED", .p_strFilePath = inFile, .p_intCMHNO = 7}
                               Dim r As New List(Of String) From {CStr(imp.ImportData())}
                               Using f As New ITAP.ClsITA023(s, New ITAP.ClsITA099)
                                   f.Show()
                                   Application.DoEvents()
                                   Dim bar As ToolBar = CType(ITOPTestApp.Ctl(f, "ctlToolBar"), ToolBar)
                                   GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, {New ToolBarButtonClickEventArgs(bar.Buttons(1))})
                                   Application.DoEvents()
                                   r.Add(String.Join("/", {"txtKKK1", "txtMiseCD11", "txtMiseCD21", "numSuryoAF11", "numSuryoAF21", "txtKKK2"}.Select(Function(n) ITOPTestApp.Ctl(f, n).Text)))
                               End Using
                               Return String.Join("|", r)
                           End Function)
    End Sub

    <Fact>
    Public Sub ImportedOrdersAreListedByProductWithTheirSpec()
        Dim sql As String = "INSERT INTO ITMBST (BST_SYA_CD, BST_TRI_CD, BST_BST_CD, BST_DATA_KBN, BST_BST_NM) VALUES ('8888', 'V1', '', '0', 'チェーン');" & vbLf &
                            "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('8888', 'V1', '取引先', 0);" & vbLf
        Assert.Equal("True|A-100/0001/0002/12/3/", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql), AddressOf JobImportedSpec))
    End Sub

End Class

' NSK の伝票入力・訂正 (ClsITA062, NSK のメニューのボタン 4): 新規に採番した番号で出荷伝票を作り、確定で ITTDSH / ITTDSM へ
Public Class ITAPNskSlipTests

    Private Shared Sub JobEntry()
        ITOPTestApp.Answer(Function()
                               ' 業務の設定 (ITAP.xml の納品伝票区分 COMBSET NDENKBN) と画面の設定 (CLSITA062.xml) は NSK のサンプルチェーン 7777 のもの
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito, "7777")
                               s.p_strVersion = "NSK"
                               s.p_ITZ09E.GetConfFile("ITAP")      ' メニュー (ClsITA001) が読む業務の設定
                               Dim msgs As New List(Of String)
                               Dim tmr As New Timer With {.Interval = 100}
                               AddHandler tmr.Tick, Sub()
                                                        For Each m As Form In Application.OpenForms
                                                            If m.GetType().Name = "MessageBoxForm" Then
                                                                Dim fld As Reflection.FieldInfo = m.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                                                msgs.Add(CStr(fld.GetValue(m)).Replace(vbCrLf, " ").Replace(vbLf, " "))
                                                                m.DialogResult = DialogResult.OK
                                                                Exit For
                                                            End If
                                                        Next
                                                    End Sub
                               tmr.Start()
                               Dim r As New List(Of String)
                               Using f As New ITAP.ClsITA062(s, New ITAP.ClsITA099)
                                   f.Show()
                                   Application.DoEvents()
                                   Dim bar As ToolBar = CType(ITOPTestApp.Ctl(f, "ctlToolBar"), ToolBar)
                                   Dim press As Action(Of Integer) = Sub(i) GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, {New ToolBarButtonClickEventArgs(bar.Buttons(i))})
                                   ' Index 2 is 新規 and index 0 確定 in this form's toolbar order.
                                   press(2)                ' 新規 (番号は空欄: 自動採番)
                                   Application.DoEvents()
                                   r.Add(ITOPTestApp.Ctl(f, "cboDen").Text)
                                   r.Add(String.Join("/", CType(ITOPTestApp.Ctl(f, "cboTriCD"), ComboBox).Items.Cast(Of Object).Select(Function(o) CStr(o).Trim())))
                                   For Each n As String In {"cboKSeikyoCD", "cboNDenKbn", "cboBstKbn", "cboNShoCD1"}
                                       Dim cb As ComboBox = CType(ITOPTestApp.Ctl(f, n), ComboBox)
                                       r.Add(n & "=" & String.Join("/", cb.Items.Cast(Of Object).Select(Function(o) CStr(o).Trim())))
                                       ' A list holding only the blank keeps no selection.
                                       If cb.Items.Count > 1 Then cb.SelectedIndex = 1
                                   Next
                                   ITOPTestApp.Ctl(f, "txtRenNo").Text = "1"
                                   For Each n As String In {"txtNouhinbi", "txtHattyubi", "txtSyukabi"}
                                       ITOPTestApp.Ctl(f, n).Text = "20240106"
                                   Next
                                   ITOPTestApp.Ctl(f, "txtNounyuKANA").Text = "ﾉｳﾆｭｳ"
                                   ' Unit 1 and unit count 5; the expected amounts 500 and 750 are
                                   ' 5 × 100 and 5 × 150.
                                   CType(ITOPTestApp.Ctl(f, "numTani1"), ITYP.ClsITY012).ValueText = 1
                                   CType(ITOPTestApp.Ctl(f, "numTanisu1"), ITYP.ClsITY012).ValueText = 5
                                   ' The delivery date text and the JAN and name filled from the
                                   ' product chosen in cboNShoCD1 are read before confirming.
                                   r.Add(ITOPTestApp.Ctl(f, "txtNouhinbi").Text & "/" & ITOPTestApp.Ctl(f, "txtJanCD1").Text & "/" & ITOPTestApp.Ctl(f, "txtShoNM1").Text)
                                   Application.DoEvents()
                                   press(0)                ' 確定
                                   Application.DoEvents()
                               End Using
                               tmr.Stop()
                               r.AddRange(ITOPTestApp.Rows(s.p_ITZ09D, "SELECT DSH_DEN_NO, DSH_TRI_CD, DSH_BST_CD, DSH_NOU_DT FROM ITTDSH"))
                               r.AddRange(ITOPTestApp.Rows(s.p_ITZ09D, "SELECT SAI_DEN_NO FROM ITMSAI"))
                               r.AddRange(ITOPTestApp.Rows(s.p_ITZ09D, "SELECT DSM_DEN_NO, DSM_GYO_NO, DSM_JAN_CD, DSM_SHO_KANA, DSM_HTN_KBN, DSM_SU, DSM_GEN_GAK, DSM_BAI_GAK FROM ITTDSM"))
                               r.Add(String.Join(";", msgs))
                               Return String.Join("|", r)
                           End Function)
    End Sub

    <Fact>
    Public Sub NskSlipIsWrittenWithTheNextNumber()
        Dim sql As String = "INSERT INTO ITMSAI VALUES ('7777', 'V1', 41, 1, 9999999, '0000000');" & vbLf &
            "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_KANA, TRI_FIL_CHR1, TRI_DEL_F) VALUES ('7777', 'V1', 'ﾔﾏﾀﾞ', 'N01', 0);" & vbLf &
            "INSERT INTO ITMSHO (SHO_SYA_CD, SHO_TRI_CD, SHO_SHO_CD, SHO_JAN_CD, SHO_SHO_NM, SHO_IRISU, SHO_GEN_TAN, SHO_BAI_TAN, SHO_TANI, SHO_DEL_F) VALUES ('7777', 'V1', 'S1', '4900000000011', 'りんご', 1, 100, 150, '1', 0);"
        ' 41 の次の 42 → 00042 + 検査数字 0
        sql &= vbLf & "INSERT INTO ITMCOP (COP_SYA_CD, COP_TRI_CD, COP_COP_CD, COP_MSE_KAN, COP_DEL_F) VALUES ('7777', 'V1', 'P1', 'ｾｲｷｮｳ', 0);" & vbLf &
            "INSERT INTO ITMBST (BST_SYA_CD, BST_TRI_CD, BST_BST_CD, BST_DATA_KBN, BST_KANA_NM, BST_DEL_F) VALUES ('7777', 'V1', '83', '1', 'ﾌﾞｼｮ', 0);"
        ' 41 の次の 42 → 00042 + 検査数字 0。一覧は生協・部署 (ITMCOP / ITMBST)、納品伝票区分 (設定)、商品 (ITMSHO: 名称と単位を明細へ)。
        ' 確定で ITTDSH / ITTDSM に書き (商品名はカナの列へ、金額は単位数 × 単価)、ITMSAI は 42 へ
        Assert.Equal("000000420|/V1|cboKSeikyoCD=/P1:ｾｲｷｮｳ|cboNDenKbn=/01:通常/02:返品|cboBstKbn=/83|cboNShoCD1=/S1|20240106/4900000000011/りんご|" &
                     "000000420/V1/83/20240106|42|000000420/1/4900000000011/りんご/1/5/500/750|確定しました。",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql, "7777"), AddressOf JobEntry))
    End Sub

End Class

' NSK の連携データ取込 (ClsITA001 の Button8 が開く ClsITA074): 固定長ファイルを分割 (ClsITA012) し、ClsITA014 が ITTDSH / ITTDSM へ。
' 連番 (DSH / DSM_REN_NO) は 10 桁の文字のまま入り、取り込んだ伝票は出荷確定 (NSK) (ITCP ClsPRISATRO012: 表示、チェックＯＮ、確定) が確定する
Public Class ITAPNskImportTests

    ' 連携データのレイアウトは NSK のサンプルチェーン 7777 のもの: 見出し DH (FJIRLDH: 取引先・部署・請求先・店・納品日・発注日・伝票番号・連番・集荷日) と
    ' 明細 DM (FJIRLDM: 行・商品・JAN・数量・原単価・原価金額・変非区分・製造日・賞味期限 (未定の 0))
    Friend Shared Sub ImportLinkData(ByVal s As ITZP.ClsITZ99Z)
        ' Shared with the export Facts, which need the same imported slip. The DH and DM records
        ' are each padded to 128 characters and ended with CRLF; PadRight never truncates, so a
        ' longer record would keep its length.
        Dim inFile As String = Path.Combine(ITOPTestApp.Root(), "nsk.dt0")
        File.WriteAllText(inFile, String.Concat(
            {ITCPTests.Fixed("DH~2", "V1~6", "83~4", "P1~6", "M001~6", "20261201~8", "20261130~8", "000000420~9", "0000000001~10", "20261130~8"),
             ITCPTests.Fixed("DM~2", "01~2", "S1~13", "4900000000011~13", "0000010~7", "000012000~9", "0000001200~10", "0~1", "00000000~8", "00000000~8")}.Select(Function(l) l.PadRight(128) & vbCrLf)),
            Text.Encoding.GetEncoding("Shift_JIS"))
        ' Show raises Load and btnStart's handler runs inside PerformClick; the form is then
        ' disposed by Using without a separate Close.
        Using f As New ITAP.ClsITA074(s, New ITAP.ClsITA099)
            f.Show()
            ITOPTestApp.Ctl(f, "txtPath").Text = inFile
            CType(ITOPTestApp.Ctl(f, "btnStart"), Button).PerformClick()
        End Using
    End Sub

    Private Shared Sub JobImport()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito, "7777")
                               s.p_strVersion = "NSK"
                               s.p_ITZ09E.GetConfFile("ITAP")      ' メニュー (ClsITA001) が読む業務の設定 (サンプルチェーンの ITAP.xml)
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Replier(seen)
                               ImportLinkData(s)
                               ' The ITCP settings are loaded only after the import, for the
                               ' shipment confirmation screen.
                               s.p_ITZ09E.GetConfFile("ITCP")
                               Using f As New ITCP.ClsPRISATRO012(s, New ITCP.ClsPRISATRO099(s))
                                   f.Show()
                                   Application.DoEvents()
                                   ' Each entry is a toolbar name and button index: ctlToolBer2
                                   ' button 4, then ctlToolBer2 button 0, then ctlToolBer button
                                   ' 0, pressed in that order through OnButtonClick.
                                   For Each b As String In {"ctlToolBer2:4", "ctlToolBer2:0", "ctlToolBer:0"}
                                       Dim t As ToolBar = CType(ITOPTestApp.Ctl(f, b.Split(":"c)(0)), ToolBar)
                                       t.GetType.GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(t, {New ToolBarButtonClickEventArgs(t.Buttons(CInt(b.Split(":"c)(1))))})
                                   Next
                                   f.Close()
                               End Using
                               tmr.Stop()
                               Dim r As New List(Of String)
                               ' The CASE turns DSH_SHK_DT into shk when set and an empty text
                               ' when null, so the answer shows whether confirmation stamped the
                               ' slip without depending on the time it did so.
                               r.AddRange(ITOPTestApp.Rows(s.p_ITZ09D, "SELECT DSH_DEN_NO, DSH_REN_NO, DSH_NOU_DT, DSH_SHU_DT, CASE WHEN DSH_SHK_DT IS NULL THEN '' ELSE 'shk' END FROM ITTDSH"))
                               r.AddRange(ITOPTestApp.Rows(s.p_ITZ09D, "SELECT DSM_REN_NO, DSM_GYO_NO, DSM_SHO_CD, DSM_SU, DSM_GEN_GAK, DSM_SKH_KBN, DSM_SEI_DT, DSM_SHO_DT FROM ITTDSM"))
                               r.AddRange(seen)
                               Return String.Join("|", r)
                           End Function)
    End Sub

    <Fact>
    Public Sub LinkDataIsImportedWithTheTextSerialNumberAndConfirmedForShipment()
        Dim sql As String = "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('7777', 'V1', '取引先', 0);"
        ' 検品区分は取込が '0' (検品不要) で埋め、製造日は DSM_SEI_DT へも
        Assert.Equal("000000420/0000000001/20261201/20261130/shk|0000000001/1/S1/10/1200/0/0/0|データの取り込みが完了しました。 伝票件数 = 1|出荷を確定しました",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql, "7777"), AddressOf JobImport))
    End Sub

End Class

' NSK の出荷データ出力 (ClsITA073、NSK のメニューのボタン 9): 連携データ取込 (ClsITA074) が出荷確定 (ITTDSH / ITTDSM) に書いた未出荷の伝票を NSK のサンプルチェーン 7777 の CJYFMT / CJYRLDM の CSV で
Public Class ITAPNskExportTests

    Private Shared Sub JobExport()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito, "7777")
                               s.p_strVersion = "NSK"
                               s.p_ITZ09E.GetConfFile("ITAP")      ' メニュー (ClsITA001) が読む業務の設定
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Replier(seen)
                               ITAPNskImportTests.ImportLinkData(s)
                               Dim file As String = Path.Combine(ITOPTestApp.Root(), "ship.csv")
                               Using f As New ITAP.ClsITA073(s, New ITAP.ClsITA099)
                                   f.Show()
                                   Application.DoEvents()
                                   CType(ITOPTestApp.Ctl(f, "chkOnline"), CheckBox).Checked = True      ' 受注の種類: オンライン
                                   CType(ITOPTestApp.Ctl(f, "rdoCsv"), RadioButton).Checked = True
                                   ITOPTestApp.Ctl(f, "txtpath").Text = file
                                   CType(ITOPTestApp.Ctl(f, "btnSubmit"), Button).PerformClick()
                                   f.Close()
                               End Using
                               tmr.Stop()
                               ' ReadAllLines splits on line ends, so with an empty delimiter the
                               ' whole file comes back as one element; the lines are joined with
                               ' pipes and followed by the messages.
                               Return String.Join("|", IO.File.ReadAllLines(file, Text.Encoding.GetEncoding("Shift_JIS")).Concat(seen))
                           End Function)
    End Sub

    <Fact>
    Public Sub UnshippedSlipsAreExportedWithTheNskLayout()
        ' 取り込んだ伝票 (ClsITA014 は日付の無い DSH_SAN_DT を 0 で書く: Jet の日付の数値)
        Dim sql As String = "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('7777', 'V1', '取引先', 0);"
        ' 識別子・伝票番号・連番・店・納品日・行・商品・数量
        Assert.Equal("""D"",""000000420"",""0000000001"",""M001"",20261201,1,""S1"",""10""|データの取り込みが完了しました。 伝票件数 = 1|データ出力完了しました。",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql, "7777"), AddressOf JobExport))
    End Sub

    <Fact>
    Public Sub CsvExportWritesTheSlipHeaderInUse()
        Dim root As String = ITOPTestApp.MakeApp("INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('7777', 'V1', '取引先', 0);", "7777")
        ITOPCPTests.UseCsvRecords(root, "7777", "CJYFMT", "CJYRLDM", "DH")
        ' 伝票ヘッダ DH (明細と同じ項目) も使うレイアウトでの最初の出力: 明細の前に DH を書く
        Assert.Equal("""D"",""000000420"",""0000000001"",""M001"",20261201,1,""S1"",""10""|""D"",""000000420"",""0000000001"",""M001"",20261201,1,""S1"",""10""|データの取り込みが完了しました。 伝票件数 = 1|データ出力完了しました。",
                     ITOPTestApp.RunInApp(root, AddressOf JobExport))
    End Sub

    <Fact>
    Public Sub CsvExportWithNoLineDelimiterWritesTheRecordsWithoutALineEnd()
        Dim root As String = ITOPTestApp.MakeApp("INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('7777', 'V1', '取引先', 0);", "7777")
        ' The DH record is enabled before the delimiter is cleared, so the expected text is the DH
        ' and detail records run together.
        ITOPCPTests.UseCsvRecords(root, "7777", "CJYFMT", "CJYRLDM", "DH")
        ITOPTestApp.LineDelimiter(root, "7777", "CJYFMT", "")
        ' 行区切り (IDTLINE) が区切無 (空): 伝票ヘッダ DH と明細をつなげて 1 行に書く
        Assert.Equal("""D"",""000000420"",""0000000001"",""M001"",20261201,1,""S1"",""10""""D"",""000000420"",""0000000001"",""M001"",20261201,1,""S1"",""10""|データの取り込みが完了しました。 伝票件数 = 1|データ出力完了しました。",
                     ITOPTestApp.RunInApp(root, AddressOf JobExport))
    End Sub

    ' 訂正数量 (ITTDSS) のある行の請求金額は 数量 × 請求原単価 を設定の丸め (ROUNDOPERATION 3: 切り上げ) で出し直す。
    ' 割り切れる 3 × 1 = 3 はそのまま 3、端数のある 3 × 10.1 = 30.3 は 31
    <Fact>
    Public Sub RoundUpOfTheCorrectedAmountKeepsAWholeAmount()
        ' key fills the first eight columns of each insert in the order listed: company, vendor,
        ' department, billing, store, delivery date, slip and serial.
        Dim key As String = "'7777', 'V1', '83', 'P1', 'M001', 20261201, '000000421', '0000000002'"
        ' A second slip, 000000421, with two lines: S2 at billing unit cost 1 and S3 at 10.1, each
        ' corrected to quantity 3 in ITTDSS.
        Dim sql As String = "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('7777', 'V1', '取引先', 0);" & vbLf &
            "INSERT INTO ITTDSH (DSH_SYA_CD, DSH_TRI_CD, DSH_BST_CD, DSH_SEI_CD, DSH_MSE_CD, DSH_NOU_DT, DSH_DEN_NO, DSH_REN_NO, DSH_RCV_DT, DSH_ADD_DT, DSH_DEL_F) VALUES (" & key & ", '2026/11/30 10:00:00', '2026/11/30 10:00:00', 0);" & vbLf &
            "INSERT INTO ITTDSM (DSM_SYA_CD, DSM_TRI_CD, DSM_BST_CD, DSM_SEI_CD, DSM_MSE_CD, DSM_NOU_DT, DSM_DEN_NO, DSM_REN_NO, DSM_GYO_NO, DSM_SHO_CD, DSM_SU, DSM_SEI_GEN, DSM_SEI_GNK, DSM_HYM_KBN) VALUES (" & key & ", 1, 'S2', '5', 1, 5, '0');" & vbLf &
            "INSERT INTO ITTDSM (DSM_SYA_CD, DSM_TRI_CD, DSM_BST_CD, DSM_SEI_CD, DSM_MSE_CD, DSM_NOU_DT, DSM_DEN_NO, DSM_REN_NO, DSM_GYO_NO, DSM_SHO_CD, DSM_SU, DSM_SEI_GEN, DSM_SEI_GNK, DSM_HYM_KBN) VALUES (" & key & ", 2, 'S3', '5', 10.1, 50.5, '0');" & vbLf &
            "INSERT INTO ITTDSS (DSS_SYA_CD, DSS_TRI_CD, DSS_BST_CD, DSS_SEI_CD, DSS_MSE_CD, DSS_NOU_DT, DSS_DEN_NO, DSS_REN_NO, DSS_GYO_NO, DSS_SU) VALUES (" & key & ", 1, '3');" & vbLf &
            "INSERT INTO ITTDSS (DSS_SYA_CD, DSS_TRI_CD, DSS_BST_CD, DSS_SEI_CD, DSS_MSE_CD, DSS_NOU_DT, DSS_DEN_NO, DSS_REN_NO, DSS_GYO_NO, DSS_SU) VALUES (" & key & ", 2, '3');"
        Dim root As String = ITOPTestApp.MakeApp(sql, "7777")
        Dim conf As String = Path.Combine(root, "conf", "7777", "ClsITA073.xml")
        Dim x As XDocument = XDocument.Load(conf)
        ' A five-argument Row, so KEY3 is ROUNDOPERATION and VALUE 3, appended under the root of
        ' the copied ClsITA073.xml and saved before the domain starts.
        x.Root.Add(XElement.Parse(ITOPTestApp.Row("CONTROL", "ClsITA073", "numSeigak", "ROUNDOPERATION", "3")))
        x.Save(conf)
        ' 明細の 8 項目目に数量ではなく請求金額を出す
        Dim layout As String = Path.Combine(root, "conf", "7777", "CJYRLDM.xml")
        ' Every occurrence of the DSM_SU value in CJYRLDM is swapped for DSM_SEI_GNK; if the
        ' layout lacks that exact text the file is left as it was.
        File.WriteAllText(layout, File.ReadAllText(layout).Replace("<VALUE>DSM_SU</VALUE>", "<VALUE>DSM_SEI_GNK</VALUE>"))
        ' 取り込んだ伝票の行は訂正が無いので元の請求金額 (取込は書かない: 空)
        Assert.Equal("""D"",""000000421"",""0000000002"",""M001"",20261201,1,""S2"",3|""D"",""000000421"",""0000000002"",""M001"",20261201,2,""S3"",31|" &
                     """D"",""000000420"",""0000000001"",""M001"",20261201,1,""S1"",|データの取り込みが完了しました。 伝票件数 = 1|データ出力完了しました。",
                     ITOPTestApp.RunInApp(root, AddressOf JobExport))
    End Sub

    ' 出荷データ出力 (ClsITA073) の保存先の「参照」リンクを一度クリックする
    Private Shared Sub JobBrowseOnce()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito, "7777")
                               s.p_strVersion = "NSK"
                               s.p_ITZ09E.GetConfFile("ITAP")
                               Return ITOPTestApp.ClickBrowseOnce(Function() New ITAP.ClsITA073(s, New ITAP.ClsITA099))
                           End Function)
    End Sub

    ''' <summary>
    ''' One entry is expected: MSG followed by the title of the one file dialog the click opened.
    ''' </summary>
    <Fact>
    Public Sub BrowseLinkOpensTheFileDialogOnce()
        ' 一度のクリックでファイルの選択 (ctlDlg) は一度だけ開く
        Assert.Equal("MSG Open", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp("", "7777"), AddressOf JobBrowseOnce))
    End Sub

End Class
