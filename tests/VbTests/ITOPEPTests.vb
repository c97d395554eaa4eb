' Builds a throwaway application tree for each test and checks the ITOPEP output screens inside
' it. ITOPTestApp.MakeApp lays out bin, conf, mdb and wk, copies the chain settings and seeds SQL
' after the shipped schema. RunInApp then runs a job in a new AppDomain based on that bin, on a
' background thread. The job reports back only through the domain data slot "result", which Answer
' fills, and reads the tree's path through Root from the slot "root" that RunInApp sets first.
' Jobs build sessions with Session or MenuSession, drive forms directly, and use the Closer and
' Replier timers to dismiss modal windows while recording their names or texts.
Imports System.IO
Imports Xunit

' IT1 出力系画面 (005/028 ITOPEP、010 ITOPCP、015 ITOPJP、018/076 ITOPDP) の試験に共通の一時アプリ (bin\ conf\ mdb\)。
' ClsITZ09E は自分の DLL の場所から ..\conf\ を探すので、DLL の写しを置いた別 AppDomain で動かす。
Friend Class ITOPTestApp

    ' 出荷するサンプルチェーン (8888 または chain) の設定 (app/conf/<chain>) と IT1 のスキーマ (app/mdb/quateRen.sql) に試験のデータを足した一時アプリ
    Friend Shared Function MakeApp(ByVal sql As String, Optional ByVal chain As String = "8888") As String
        ' A GUID in "N" format gives every call its own folder under the temp path, so repeated or
        ' parallel runs never share files. RunInApp deletes the folder afterwards.
        Dim root As String = Path.Combine(Path.GetTempPath(), "itop_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(root, "bin"))
        Directory.CreateDirectory(Path.Combine(root, "conf", chain))
        Directory.CreateDirectory(Path.Combine(root, "mdb"))
        Directory.CreateDirectory(Path.Combine(root, "wk"))
        ' Only *.dll files beside the test assembly are copied. OutDb copies IT1iteran.exe
        ' separately when a test needs it.
        For Each f As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll")
            File.Copy(f, Path.Combine(root, "bin", Path.GetFileName(f)))
        Next
        Dim db As String = Path.Combine(root, "mdb", "it1.mdb")
        ' Row with its value omitted shifts the third key into VALUE, so Row("DBPATH","","",db)
        ' gives an empty KEY3 and VALUE = db.
        File.WriteAllText(Path.Combine(root, "conf", "quateren.xml"),
            "<iTeranConfiguration>" & Row("SYSTEM", "", "", "0") & Row("VERSION", "", "", "1.0") &
            Row("DBPATH", "", "", db) & "</iTeranConfiguration>")
        File.WriteAllText(Path.Combine(root, "conf", "VERUP.xml"), "<VERUPConfiguration>" & Row("VERSION", "", "", "1.0") & "</VERUPConfiguration>")
        ' IT1PartApp.Repo() is used as the folder that holds app/conf/<chain> and
        ' app/mdb/quateRen.sql.
        Dim d As String = IT1PartApp.Repo()
        ' Only the files directly in the chain folder are copied, not subfolders.
        For Each f As String In Directory.GetFiles(Path.Combine(d, "app", "conf", chain))
            File.Copy(f, Path.Combine(root, "conf", chain, Path.GetFileName(f)))
        Next
        ' The schema comes first, then vbLf, then the test SQL, so the inserts follow the table
        ' definitions. An empty sql leaves just the schema plus a trailing newline.
        File.WriteAllText(Path.Combine(root, "mdb", "it1.sql"), File.ReadAllText(Path.Combine(d, "app", "mdb", "quateRen.sql")) & vbLf & sql)
        Return root
    End Function

    ''' <summary>
    ''' Builds one Conf element as text, with values concatenated as given. With four arguments, k3
    ''' becomes the VALUE and KEY3 is empty: Row("SYSTEM","","","0") yields KEY3 "" and VALUE "0".
    ''' Passing all five keeps k3 as KEY3.
    ''' </summary>
    Friend Shared Function Row(ByVal kubun As String, ByVal k1 As String, ByVal k2 As String, ByVal k3 As String, Optional ByVal value As String = Nothing) As String
        ' In a single-line If, both statements after Then run only when value is Nothing, so k3 is
        ' cleared only in the shifted case.
        If value Is Nothing Then value = k3 : k3 = ""
        Return "<Conf><KUBUN>" & kubun & "</KUBUN><KEY1>" & k1 & "</KEY1><KEY2>" & k2 & "</KEY2><KEY3>" & k3 & "</KEY3><VALUE>" & value & "</VALUE></Conf>"
    End Function

    ''' <summary>
    ''' Returns whatever the job stored through Answer. It fails the test if the job has not
    ''' finished within 40 seconds, and always removes the tree afterwards.
    ''' </summary>
    Friend Shared Function RunInApp(ByVal root As String, ByVal job As CrossAppDomainDelegate) As String
        ' With ApplicationBase on the tree's bin, assemblies in the new domain load from the
        ' copies, not from the test output folder.
        Dim setup As New AppDomainSetup With {.ApplicationBase = Path.Combine(root, "bin")}
        Dim dom As AppDomain = AppDomain.CreateDomain("itop", Nothing, setup)
        Try
            ' Must be set before DoCallBack so that Root() inside the job can find the tree.
            dom.SetData("root", root)
            ' プログラムと同じく bin から動かす (サンプルチェーンの WKPATH は ..\wk)
            Directory.SetCurrentDirectory(Path.Combine(root, "bin"))
            ' The thread is marked background so that a job stuck on an unanswered window does not
            ' keep the process alive after the assertion fails.
            Dim th As New Threading.Thread(Sub() dom.DoCallBack(job)) With {.IsBackground = True}
                        th.Start()
            ' If the assertion throws, the Finally block still resets the current folder and
            ' deletes the tree.
            Assert.True(th.Join(40000), "job did not finish (a message box?)")
            Return CStr(dom.GetData("result"))
        Finally
            ' 部品が移したカレントフォルダ (プロセスに一つ) を消すフォルダの外へ
            Directory.SetCurrentDirectory(Path.GetTempPath())
            ' Delete errors, such as files still held open by the domain, are swallowed so that
            ' cleanup never hides the test's own result.
            Try : Directory.Delete(root, True) : Catch : End Try
        End Try
    End Function

    ''' <summary>
    ''' Catching here turns any failure into the string "ERR " plus the full exception text. The
    ''' test then fails as a value mismatch that shows the stack, instead of an exception crossing
    ''' domains.
    ''' </summary>
    Friend Shared Sub Answer(ByVal f As Func(Of String))
        Try
            AppDomain.CurrentDomain.SetData("result", f())
        Catch ex As Exception
            AppDomain.CurrentDomain.SetData("result", "ERR " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only meaningful inside a domain started by RunInApp, where the "root" slot was set.
    ''' </summary>
    Friend Shared Function Root() As String
        Return CStr(AppDomain.CurrentDomain.GetData("root"))
    End Function

    ' quateRenGM がチェーン選択後に渡すのと同じ ITZ99Z / ITO99Z (出力用 DB も本体の DBPATH: OUT_DBPATH の無いチェーン)
    Friend Shared Function Session(ByRef ito As ITOP.ClsITO99Z, Optional ByVal chain As String = "8888") As ITZP.ClsITZ99Z
        ' Sets the chain and vendor "V1", then sets the chain ID on p_ITZ09E before GetConfFile so
        ' that the chain's settings load. The ITO99Z returned ByRef shares the A, B, C and E
        ' objects with s, but gets its own ClsITZ09G over its own p_ITZ09D.
        Dim s As New ITZP.ClsITZ99Z()
        s.p_strChainCD = chain
        s.p_strVenderCD = "V1"
        s.p_ITZ09E.p_strChainID = chain
        s.p_ITZ09E.GetConfFile()
        s.p_ITZ09G = New ITZP.ClsITZ09G(s.p_ITZ09D, s.p_strChainCD, s.p_strVenderCD)
        ito = New ITOP.ClsITO99Z(False)
        ito.p_ITZ09A = s.p_ITZ09A : ito.p_ITZ09B = s.p_ITZ09B : ito.p_ITZ09C = s.p_ITZ09C : ito.p_ITZ09E = s.p_ITZ09E
        ito.p_strChainCD = chain : ito.p_strVenderCD = "V1"
        ito.p_ITZ09G = New ITZP.ClsITZ09G(ito.p_ITZ09D, chain, "V1")
        Return s
    End Function

    ' 出力用 DB を別のファイルにする: チェーン (8888 または chain) の sysconf に OUT_DBPATH (mdb/out.mdb、スキーマは本体と同じ) を足し、
    ' quateRenGM (IT1iteran.exe) を bin に置く
    Friend Shared Sub OutDb(ByVal root As String, Optional ByVal chain As String = "8888")
        ' Must run after MakeApp: it copies the .sql found in mdb. Right after MakeApp that is
        ' only it1.sql, so out.mdb gets the same schema and the same seed rows.
        Dim outDb As String = Path.Combine(root, "mdb", "out.mdb")
        ' File.Copy without overwrite throws if out.sql already exists, so this helper works once
        ' per tree.
        File.Copy(Directory.GetFiles(Path.Combine(root, "mdb"), "*.sql")(0), Path.ChangeExtension(outDb, ".sql"))
        Dim conf As String = Path.Combine(root, "conf", chain, "sysconf.xml")
        Dim x As XDocument = XDocument.Load(conf)
        ' Appends an OUT_DBPATH Conf row to the chain's sysconf.xml, using the same shifted form
        ' of Row.
        x.Root.Add(XElement.Parse(Row("OUT_DBPATH", "", "", outDb)))
        x.Save(conf)
        ' Copies the executable from the test output folder into bin. As with the .sql copy, a
        ' second call on the same tree throws.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IT1iteran.exe"), Path.Combine(root, "bin", "IT1iteran.exe"))
    End Sub

    ' quateRenGM が部品を開くときと同じ: チェーン (8888 または chain)・取引先 V1 を選び (SetChain: VERSION などはチェーンの sysconf)、
    ' 部品 part のコンストラクタに渡す (ITZ99Z, ITO99Z) を作る (PartArgs: 出力用 DB は sysconf の OUT_DBPATH)
    Friend Shared Function MenuSession(ByVal part As Type, ByRef ito As ITOP.ClsITO99Z, Optional ByVal chain As String = "8888") As ITZP.ClsITZ99Z
        ' Reflection is used here because SetChain and PartArgs are non-public members of the menu
        ' form.
        Dim gmType As Type = GetType(Global.quateRen.quateRenGM)
        ' Puts a fresh ClsITZ99Z in the shared ITZ99Z field of quateRen.quateRen before the form
        ' is constructed.
        gmType.Assembly.GetType("quateRen.quateRen").GetField("ITZ99Z").SetValue(Nothing, New ITZP.ClsITZ99Z())
        Dim f As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim args As Object()
        Using gm As New Global.quateRen.quateRenGM()
            ' Each combo gets one "code:label" item, for example "8888:チェーン", and it is selected
            ' at index 0.
            For Each c As String() In {New String() {"cboChain", chain & ":チェーン"}, New String() {"cboVender", "V1:取引先"}}
                ' Find with False searches only the form's direct controls. Indexing (0) throws if
                ' the combo is not there.
                With CType(gm.Controls.Find(c(0), False)(0), ComboBox)
                    .Items.Add(c(1))
                    .SelectedIndex = 0
                End With
            Next
            ' A False result becomes an InvalidOperationException, which Answer records as "ERR
            ' ...".
            If Not CBool(gmType.GetMethod("SetChain", f).Invoke(gm, Nothing)) Then Throw New InvalidOperationException("SetChain")
            ' The argument array is kept after the Using block disposes gm, and only its elements
            ' are used.
            args = CType(gmType.GetMethod("PartArgs", f).Invoke(gm, New Object() {part}), Object())
        End Using
        ' With a single argument, or a second argument that is not a ClsITO99Z, ito is returned as
        ' Nothing.
        ito = If(args.Length > 1, TryCast(args(1), ITOP.ClsITO99Z), Nothing)
        Return CType(args(0), ITZP.ClsITZ99Z)
    End Function

    ' 開いたモーダル画面の名前を集めて閉じる (画面以外のモーダル = メッセージは "MSG 題名")
    Friend Shared Function Closer(ByVal seen As List(Of String)) As Timer
        ' A Windows Forms timer ticks on the UI thread, so it fires only while a modal loop or
        ' DoEvents pumps messages. That is exactly when a dialog opened by a click is waiting.
        Dim tmr As New Timer With {.Interval = 300}
        AddHandler tmr.Tick, Sub()
                                 ' The last modal form in OpenForms is taken, so nested dialogs
                                 ' are closed innermost first, one per tick.
                                 Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal)
                                 If top Is Nothing Then Exit Sub
                                 ' Forms named ClsITOP* (case-insensitive) are recorded by name
                                 ' and every other modal window by its title, for example "MSG
                                 ' Open".
                                 seen.Add(If(top.Name.StartsWith("ClsITOP", StringComparison.OrdinalIgnoreCase), top.Name, "MSG " & top.Text))
                                 ' Setting DialogResult on a modal form ends its ShowDialog with
                                 ' Cancel, and the caller carries on.
                                 top.DialogResult = DialogResult.Cancel
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    ' ジョブのメッセージボックスに「はい」で答え、その文を集める
    Friend Shared Function Replier(ByVal seen As List(Of String)) As Timer
        ' Ticks every 100 ms and answers at most one message box per tick.
        Dim tmr As New Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms
                                     ' Message boxes are found by the runtime type name
                                     ' MessageBoxForm, and their text is read from its non-public
                                     ' field msgbox_text.
                                     If f.GetType().Name = "MessageBoxForm" Then
                                         Dim fld As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                         ' CRLF is replaced before LF, so each break becomes one
                                         ' space and each message stays one entry.
                                         ' "データの取り込みが完了しました。 伝票件数 = 1" is such a joined message.
                                         seen.Add(CStr(fld.GetValue(f)).Replace(vbCrLf, " ").Replace(vbLf, " "))
                                         ' Yes is the answer, so confirmations like
                                         ' "仕入実績受信処理を開始します" let the job go on.
                                         f.DialogResult = DialogResult.Yes
                                         Exit For
                                     End If
                                 Next
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    ' 表の行を "/" でつないで返す
    Friend Shared Function Rows(ByVal db As ITZP.ClsITZ09D, ByVal sql As String) As List(Of String)
        ' Loads the query into table "T" of a new DataSet through the component's OpenDataSet and
        ' returns one string per row.
        Dim out As New List(Of String)
        Dim ds As New DataSet
        db.OpenDataSet(ds, "T", sql)
        For Each r As DataRow In ds.Tables("T").Rows
            ' DBNull becomes "", and other values go through CStr. Two columns 1 and 3 give "1/3".
            out.Add(String.Join("/", r.ItemArray.Select(Function(v) If(IsDBNull(v), "", CStr(v)))))
        Next
        Return out
    End Function

    ' 画面の名前の付いたコントロール
    Friend Shared Function Ctl(ByVal frm As Form, ByVal name As String) As Control
        ' Searches the whole control tree and returns the first match. An unknown name throws
        ' instead of returning Nothing.
        Dim found() As Control = frm.Controls.Find(name, True)
        If found.Length = 0 Then Throw New ArgumentException("no control " & name)
        Return found(0)
    End Function

    ' 画面を出し、保存先の「参照」リンク (lnkpath) を一度クリックして閉じる。開いたモーダル画面を返す。
    ' 設計の幅では中央揃えの文字がクリックの位置 (左端から 4) に来ないことがあるので、リンクを文字の幅にする
    Friend Shared Function ClickBrowseOnce(ByVal make As Func(Of Form)) As String
        ' Whatever the click opens is modal, so Closer records and closes it while ClickLink is
        ' still running.
        Dim seen As New List(Of String)
        Dim tmr As Timer = Closer(seen)
        Using frm As Form = make()
            frm.Show()
            Application.DoEvents()
            Dim lnk As LinkLabel = CType(Ctl(frm, "lnkpath"), LinkLabel)
            ' PreferredWidth shrinks the link to its text, so a click near the left edge lands on
            ' the link text.
            lnk.Width = lnk.PreferredWidth
            ITFPTests.ClickLink(lnk)
            frm.Close()
        End Using
        ' The timer is stopped only after the form is disposed. The result is "" if nothing modal
        ' opened.
        tmr.Stop()
        Return String.Join(",", seen)
    End Function

    ' チェーン chain のファイル構成 fmt (conf\<chain>\<fmt>.xml) の行区切り (IDTLINE) を value にする ("" は区切無)
    Friend Shared Sub LineDelimiter(ByVal root As String, ByVal chain As String, ByVal fmt As String, ByVal value As String)
        ' Single throws unless exactly one Conf row has KEY2 = IDTLINE, so the layout must define
        ' the delimiter once.
        Dim conf As String = Path.Combine(root, "conf", chain, fmt & ".xml")
        Dim x As XDocument = XDocument.Load(conf)
        x.Root.Elements("Conf").Single(Function(c) c.Element("KEY2").Value = "IDTLINE").Element("VALUE").Value = value
        x.Save(conf)
    End Sub

    ' 固定長出力の LP_WriteRecords に、基本長 4 で混在可のレコード AB, CDE, F (または records) を順に渡す (multi なら混在不可の複数レコードとして)。
    ' 書いた行を "/" でつなぎ、"+" と残りを足して返す
    Friend Shared Function WriteMixedRecords(ByVal f As Object, Optional ByVal records As String() = Nothing, Optional ByVal multi As Boolean = False) As String
        ' Drives the form's private fixed-length writer directly, without showing the form.
        Dim t As Type = f.GetType()
        Dim bf As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public
        ' The output file is named after the form type and placed in the tree, so the delete in
        ' RunInApp removes it.
        Dim outFile As String = Path.Combine(Root(), t.Name & "mixed.dat")
        Dim sj As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        ' The structure is kept boxed as ValueType so that SetValue changes the boxed copy that is
        ' later passed in. After unboxing, those changes would be lost.
        Dim rec As ValueType = CType(Activator.CreateInstance(t.GetNestedType("structRec", bf)), ValueType)
        ' The two flags are always opposite: multi gives strMultiRec YES and strMixedRec NO,
        ' otherwise the reverse. The fourth Invoke argument follows strMixedRec.
        rec.GetType.GetField("strMultiRec").SetValue(rec, If(multi, "YES", "NO"))
        rec.GetType.GetField("strMixedRec").SetValue(rec, If(multi, "NO", "YES"))
        t.GetField("intBaseLen", bf).SetValue(f, 4)
        ' The writer is injected into objSwriter so that LP_WriteRecords writes Shift_JIS text
        ' into outFile, overwriting any earlier run.
        Dim w As New IO.StreamWriter(outFile, False, sj)
        t.GetField("objSwriter", bf).SetValue(f, w)
        ' pending carries the text LP_WriteRecords returns into its next call, and what is left
        ' after the last record is shown after "+".
        Dim pending As String = ""
        ' Default trace, as the mixed test expects: AB is held. CDE would overrun 4 together with
        ' AB, so "AB  " is written and CDE is held. F completes "CDEF", which is written, leaving
        ' "" → "AB  /CDEF/+".
        For Each rcd As String In If(records, {"AB", "CDE", "F"})
            pending = CStr(t.GetMethod("LP_WriteRecords", bf).Invoke(f, New Object() {pending, rcd, rec, If(multi, "NO", "YES")}))
        Next
        ' Closing flushes the writer before the file is read back.
        w.Close()
        ' Every writer line end, the last one included, becomes "/", which is why the results end
        ' in "/" before "+".
        Return File.ReadAllText(outFile, sj).Replace(w.NewLine, "/") & "+" & pending
    End Function

    ' 送信先を JCA 手順 (stubs の J_MODULE.EXE) にする。送ったファイルは <root>\JCA\SEND\<pcFile>.dt0
    Friend Shared Sub Jca(ByVal root As String, ByVal fileID As String, ByVal pcFile As String)
        ' Configures only chain 8888, unlike the helpers that take a chain argument.
        Dim host As String = ITBPTests.PlaceHost(root, "JCA", "J_MODULE.EXE")
        ITBPTests.Conf(Path.Combine(root, "conf/8888/CFJCA.xml"),
             ITBPTests.Row("CFJCA", "CF012_SYA_CD", "8888", "CF012_TRI_CD", "V1", "CF012_APP_PATH", host, "CF012_LOCAL_NO", "1",
                 "CF012_LINE_TYPE", "1", "CF012_AUTO_DIAL", "0", "CF012_CENTERCODE_SND", "CEN001", "CF012_CUSTOMERCODE_SND", "CUST0001",
                 "CF012_PASSWORD_SND", "PASS01", "CF012_CENTERCODE_RCV", "CEN002", "CF012_CUSTOMERCODE_RCV", "CUST0002", "CF012_PASSWORD_RCV", "PASS02",
                 "CF012_PORT_NO", "1", "CF012_LINESPEED", "1"))
        ITBPTests.Conf(Path.Combine(root, "conf/8888/CFSNDRCV.xml"), ITBPTests.SndRcv("2", "1", fileID, pcFile))
    End Sub

    ' メニューを開き、ボタンを順に押す
    Friend Shared Function PressAll(ByVal menu As Form, ByVal buttons As String(), Optional ByVal seen As List(Of String) = Nothing) As String
        ' A caller may pass its own list so that names from several calls collect together.
        If seen Is Nothing Then seen = New List(Of String)
        Dim tmr As Timer = Closer(seen)
        menu.Show()
        Application.DoEvents()
        For Each b As String In buttons
            ' PerformClick runs the handler synchronously. A screen it opens modally blocks until
            ' Closer closes it, so names appear in press order: the menu test expects five, from
            ' 011 to 051.
            CType(menu.Controls.Find(b, True)(0), Button).PerformClick()
            Application.DoEvents()
        Next
        ' The menu is left open, and the caller's Using disposes it.
        tmr.Stop()
        Return String.Join(",", seen)
    End Function

End Class

' 005/028 ITOPEP: メニュー ClsITOPEP000 から各画面 (011 受信 / 021 比較 / 031 出力 / 041 プルーフ / 051 差異) が開く
Public Class ITOPEPTests
    Inherits IT1AppTest

    ''' <summary>
    ''' Buttons 4 and 5 are not pressed. The order of the array sets the order of the expected
    ''' names.
    ''' </summary>
    Private Shared Sub JobMenu()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Using m As New ITOPEP.ClsITOPEP000(s, ito)
                                   Return ITOPTestApp.PressAll(m, {"Button1", "Button2", "Button3", "Button6", "Button7"})
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub MenuOpensEachScreen()
        ' MakeApp("") seeds nothing beyond the schema, since opening the screens needs no rows.
        Assert.Equal("ClsITOPEP011,ClsITOPEP021,ClsITOPEP031,ClsITOPEP041,ClsITOPEP051",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobMenu))
    End Sub

    ' 受信データ作成 (031): 検収日の範囲の仕入実績 (ITTSJH/ITTSJM) を設定のレイアウトの CSV に書く
    Private Shared Sub JobExport()
        ' Replier answers the completion message, which is appended after the file's lines.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Replier(seen)
                               Dim file As String = IO.Path.Combine(ITOPTestApp.Root, "shiire.csv")
                               Using frm As New ITOPEP.ClsITOPEP031(s, ito)
                                   frm.Show()
                                   CType(ITOPTestApp.Ctl(frm, "rdoKenshu"), RadioButton).Checked = True
                                   ' 検収日の一覧 (新しい順) から 12 月の日を始めと終わりに選ぶ
                                   CType(ITOPTestApp.Ctl(frm, "cboJushinFROM"), ComboBox).SelectedItem = "2026/12/05"
                                   ' Both ends are the same date, so the range is that single day.
                                   ' SelectedItem must equal an existing list entry exactly, or
                                   ' the selection does not change.
                                   CType(ITOPTestApp.Ctl(frm, "cboJushinTO"), ComboBox).SelectedItem = "2026/12/05"
                                   CType(ITOPTestApp.Ctl(frm, "rdoCSV"), RadioButton).Checked = True
                                   ' The CSV goes inside the tree, so it is deleted with it.
                                   ITOPTestApp.Ctl(frm, "txtpath").Text = file
                                   CType(ITOPTestApp.Ctl(frm, "btnSubmit"), Button).PerformClick()
                                   frm.Close()
                               End Using
                               tmr.Stop()
                               ' The file's lines and the collected messages are joined with LF,
                               ' and the test splits them again on LF.
                               Return String.Join(vbLf, IO.File.ReadAllLines(file, Text.Encoding.GetEncoding("Shift_JIS")).Concat(seen))
                           End Function)
    End Sub

    <Fact>
    Public Sub ExportWritesTheReceivedSlipsOfTheInspectionDates()
        ' Builds one ITTSJH insert per slip, with the inspection date as an integer; the other
        ' columns are fixed.
        Dim sjh As Func(Of String, Integer, String) =
            Function(den, ken) "INSERT INTO ITTSJH (SJH_SYA_CD,SJH_MSE_CD,SJH_TRI_CD,SJH_DEN_NO,SJH_KEN_DT,SJH_DEL_F,SJH_ADD_DT) VALUES ('8888','M1','V1','" & den & "'," & ken & ",0,'2026/12/20 09:00:00');" & vbLf
        Dim sjm As Func(Of String, Integer, String, Integer, Integer, String) =
            Function(den, gyo, jan, su, gak) "INSERT INTO ITTSJM (SJM_SYA_CD,SJM_MSE_CD,SJM_TRI_CD,SJM_DEN_NO,SJM_GYO_NO,SJM_JAN_CD,SJM_SU,SJM_GEN_GAK,SJM_DEL_F) " &
                                             "VALUES ('8888','M1','V1','" & den & "'," & gyo & ",'" & jan & "'," & su & "," & gak & ",0);" & vbLf
        ' D0001 on 20261205 has two lines; D0002 on 20261105 has one line and falls outside the
        ' selected day.
        Dim root As String = ITOPTestApp.MakeApp(sjh("D0001", 20261205) & sjm("D0001", 1, "4901234567890", 10, 1200) & sjm("D0001", 2, "4901234567891", 3, 360) &
                                                 sjh("D0002", 20261105) & sjm("D0002", 1, "4901234567892", 5, 500))
        ' CSV のレイアウト (CSJFMT / CSJRLDM) はサンプルチェーンのもの
        ' 12 月の検収の 1 伝票 (明細 2 行) だけ。11 月の D0002 は書かない
        Assert.Equal({"""DM"",""D0001"",""4901234567890"",10,1200", """DM"",""D0001"",""4901234567891"",3,360", "データ出力完了しました。"},
                     ITOPTestApp.RunInApp(root, AddressOf JobExport).Split(CChar(vbLf)))
    End Sub

    <Fact>
    Public Sub CsvExportWritesTheSlipHeaderInUse()
        ' A single slip with one detail line, so the expected output is one DH and one DM row.
        Dim root As String = ITOPTestApp.MakeApp("INSERT INTO ITTSJH (SJH_SYA_CD,SJH_MSE_CD,SJH_TRI_CD,SJH_DEN_NO,SJH_KEN_DT,SJH_DEL_F,SJH_ADD_DT) VALUES ('8888','M1','V1','D0001',20261205,0,'2026/12/20 09:00:00');" & vbLf &
                                                 "INSERT INTO ITTSJM (SJM_SYA_CD,SJM_MSE_CD,SJM_TRI_CD,SJM_DEN_NO,SJM_GYO_NO,SJM_JAN_CD,SJM_SU,SJM_GEN_GAK,SJM_DEL_F) VALUES ('8888','M1','V1','D0001',1,'4901234567890',10,1200,0);" & vbLf)
        ITOPCPTests.UseCsvRecords(root, "8888", "CSJFMT", "CSJRLDM", "DH")
        ' 伝票ヘッダ DH も使うレイアウト: 明細の前に DH を書く
        Assert.Equal({"""DH"",""D0001"",""4901234567890"",10,1200", """DM"",""D0001"",""4901234567890"",10,1200", "データ出力完了しました。"},
                     ITOPTestApp.RunInApp(root, AddressOf JobExport).Split(CChar(vbLf)))
    End Sub

    ' 固定長の受信データ (031 の LP_WriteRecords): 混在可のレコードが溜まった分と合わせて基本長を越えるなら、溜まった分を書いて新しいレコードを残す
    Private Shared Sub JobMixedRecords()
        ' The form is constructed but never shown, because WriteMixedRecords touches only its
        ' private members.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Using f As Form = New ITOPEP.ClsITOPEP031(s, ito)
                                   Return ITOPTestApp.WriteMixedRecords(f)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub MixedRecordPastTheBaseLengthIsKeptForTheNextLine()
        Assert.Equal("AB  /CDEF/+", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobMixedRecords))
    End Sub

    ' 同じく混在不可の複数レコード: 何も溜まっていなければ基本長ちょうどのものも越えるもの (基本長で切る) も 1 行に書き、
    ' 溜まった分と合わせて越えるなら溜まった分を書いて新しいレコードを残す
    Private Shared Sub JobMultiRecords()
        ' Trace: ABCD with nothing held is written as is; EFGHI is cut to EFGH; J is held; KLMN
        ' would overrun with J, so "J   " is written and KLMN stays after "+".
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Using f As Form = New ITOPEP.ClsITOPEP031(s, ito)
                                   Return ITOPTestApp.WriteMixedRecords(f, {"ABCD", "EFGHI", "J", "KLMN"}, True)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub MultiRecordsOfTheBaseLengthAndPastItAreAllWritten()
        Assert.Equal("ABCD/EFGH/J   /+KLMN", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobMultiRecords))
    End Sub

    ' 受信データ作成 (031) の保存先の「参照」リンクを一度クリックする
    Private Shared Sub JobBrowseOnce()
        ' The form is created by the lambda inside ClickBrowseOnce, so its Using disposes it.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Return ITOPTestApp.ClickBrowseOnce(Function() New ITOPEP.ClsITOPEP031(s, ito))
                           End Function)
    End Sub

    <Fact>
    Public Sub BrowseLinkOpensTheFileDialogOnce()
        ' 一度のクリックでファイルの選択 (ctlDlg) は一度だけ開く
        Assert.Equal("MSG Open", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobBrowseOnce))
    End Sub

    ' 仕入実績ファイル (サンプルチェーンの TSJFMT: 伝票ヘッダ DH と明細 DM) の、伝票 1 件・明細 2 行の中身 (取引先は 6 桁)
    Private Shared Function Received(ByVal root As String, Optional ByVal lineEnd As String = vbCrLf) As String
        ' Each record is padded to 60 characters and ends with lineEnd. The CRLF default and the
        ' vbLf variant let the same data test both splits.
        Return "DH111111M120261205D0000001S0010000001560".PadRight(60) & lineEnd &
               "DM0149012345678900001000000120".PadRight(60) & lineEnd &
               "DM0249012345678910000300000120".PadRight(60) & lineEnd
    End Function

    ' 仕入実績受信 (011 の開始): 全銀TCP で受け (012)、分けて (ClsITOPEP012.SplitData)、固定長の伝票ヘッダ / 明細を設定のレイアウトで取り込む (013)
    Private Shared Sub JobReceive()
        ' MenuSession is used here so that the output DB is the OUT_DBPATH that OutDb added, as
        ' when opened from the menu.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.MenuSession(GetType(ITOPEP.ClsITOPEP000), ito)
                               s.p_ITZ09E.GetConfFile("ITOPEP")
                               ' The vendor row goes into the main DB through s before the receive
                               ' starts.
                               s.p_ITZ09D.Execute("INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('8888', '111111', '取引先', 0)")
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Replier(seen)
                               Using frm As New ITOPEP.ClsITOPEP011(s, ito)
                                   frm.Show()
                                   CType(ITOPTestApp.Ctl(frm, "chkProof"), CheckBox).Checked = False
                                   CType(ITOPTestApp.Ctl(frm, "chkIsan"), CheckBox).Checked = False
                                   CType(ITOPTestApp.Ctl(frm, "btnStart"), Button).PerformClick()
                                   frm.Close()
                               End Using
                               tmr.Stop()
                               Dim out As New List(Of String)
                               ' The history count is read from the main DB (s), and the slips
                               ' from ito's DB, which is out.mdb after OutDb.
                               out.AddRange(ITOPTestApp.Rows(s.p_ITZ09D, "SELECT CMH_SR_KBN, CMH_SR_CNT FROM ITCCMH"))
                               out.AddRange(ITOPTestApp.Rows(ito.p_ITZ09D, "SELECT SJH_SYA_CD, SJH_TRI_CD, SJH_MSE_CD, SJH_KEN_DT, SJH_DEN_NO, SJH_TEI_FLG FROM ITTSJH"))
                               out.AddRange(ITOPTestApp.Rows(ito.p_ITZ09D, "SELECT SJM_GYO_NO, SJM_JAN_CD, SJM_SU, SJM_GEN_GAK FROM ITTSJM ORDER BY SJM_GYO_NO"))
                               out.AddRange(seen)
                               Return String.Join(vbLf, out)
                           End Function)
    End Sub

    <Fact>
    Public Sub ReceiveDownloadsSplitsAndImports()
        Dim root As String = MakeApp("3")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host)
        ' The last SndRcv argument names the file that the stub host serves from RECV with the
        ' .dt0 extension.
        ITBPTests.Conf(Path.Combine(root, "conf/8888/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "2", "TSJFMT", "TSJRCV"))
        Directory.CreateDirectory(Path.Combine(host, "RECV"))
        ' Written as Shift_JIS, the same encoding the rest of the file uses for fixed-length data.
        File.WriteAllText(Path.Combine(host, "RECV/TSJRCV.dt0"), Received(root), Text.Encoding.GetEncoding("Shift_JIS"))
        ' Runs after MakeApp, so out.mdb gets the same schema and seed as the main DB.
        ITOPTestApp.OutDb(root)
        ' 確認に「はい」: 受信の履歴にレコード 3 件、新規 (訂正フラグ 00) の伝票 1 件 (チェーンは取り込み側で補う)・明細 2 行が出力用 DB に入る。
        ' 明細の原価金額 = 原単価 x 数量
        Assert.Equal({"1/3", "8888/111111/M1/20261205/D0000001/00", "01/4901234567890/10/1200", "02/4901234567891/3/360", "仕入実績受信処理を開始します", "データの取り込みが完了しました。 伝票件数 = 1"},
                     ITOPTestApp.RunInApp(root, AddressOf JobReceive).Split(CChar(vbLf)))
    End Sub

    ' 改行が LF だけの受信ファイル (設定は CRLF) も行ごとに分けて取り込む
    <Fact>
    Public Sub ReceiveSplitsAFileWithLfLineEnds()
        Dim root As String = MakeApp("3")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host)
        ITBPTests.Conf(Path.Combine(root, "conf/8888/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "2", "TSJFMT", "TSJRCV"))
        Directory.CreateDirectory(Path.Combine(host, "RECV"))
        ' Only the line end differs from the previous test, and the expected rows are identical.
        File.WriteAllText(Path.Combine(host, "RECV/TSJRCV.dt0"), Received(root, vbLf), Text.Encoding.GetEncoding("Shift_JIS"))
        ITOPTestApp.OutDb(root)
        Assert.Equal({"1/3", "8888/111111/M1/20261205/D0000001/00", "01/4901234567890/10/1200", "02/4901234567891/3/360", "仕入実績受信処理を開始します", "データの取り込みが完了しました。 伝票件数 = 1"},
                     ITOPTestApp.RunInApp(root, AddressOf JobReceive).Split(CChar(vbLf)))
    End Sub

    ' 検収・納品比較 (021): 検収日の範囲の仕入実績 (ITTSJH/SJM) を入荷予定 (ITTNYH/NYM) と比べ、伝票ごとに状況を出す
    Private Shared Sub JobCompare()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               s.p_ITZ09E.GetConfFile("ITOPEP")
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Replier(seen)
                               Dim out As New List(Of String)
                               Using frm As New ITOPEP.ClsITOPEP021(s, ito)
                                   frm.Show()
                                   For Each c As String In {"cboSimeDT", "cboSimeDT_TO"}
                                       Dim cbo As ComboBox = CType(ITOPTestApp.Ctl(frm, c), ComboBox)
                                       ' The last entry is taken. With a single inspection date,
                                       ' both ends show 2026/12/05.
                                       cbo.SelectedIndex = cbo.Items.Count - 1
                                       out.Add(c & "=" & cbo.Text)
                                   Next
                                   ' Setting Text to "" selects no status filter.
                                   ITOPTestApp.Ctl(frm, "cboJoukyo").Text = ""     ' 状況は全部
                                   Dim bar As ToolBar = CType(ITOPTestApp.Ctl(frm, "ctlToolBar"), ToolBar)
                                   ' Calling the protected OnButtonClick with Buttons(1) raises
                                   ' ButtonClick for the second toolbar button, as a real click
                                   ' would.
                                   GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(bar, New Object() {New ToolBarButtonClickEventArgs(bar.Buttons(1))})
                                   ' Four rows are read even though three slips exist, so the
                                   ' empty fourth row shows up as "|||".
                                   For i As Integer = 1 To 4
                                       out.Add(ITOPTestApp.Ctl(frm, "txtDenNO" & i).Text & "|" & ITOPTestApp.Ctl(frm, "txtJokyo" & i).Text & "|" & ITOPTestApp.Ctl(frm, "lblKDenTotal" & i).Text & "|" & ITOPTestApp.Ctl(frm, "lblSDenTotal" & i).Text)
                                   Next
                                   ' 2 行目の明細ボタンで伝票明細 (022) が開く
                                   tmr.Stop()
                                   ' Replier has stopped, so Closer is the only timer handling the
                                   ' detail screen.
                                   Dim opened As New List(Of String)
                                   Dim closer As Timer = ITOPTestApp.Closer(opened)
                                   ' The second row is D0002, the slip whose quantities differ.
                                   CType(ITOPTestApp.Ctl(frm, "btnMeisai2"), Button).PerformClick()
                                   closer.Stop()
                                   out.AddRange(opened)
                                   frm.Close()
                               End Using
                               ' Messages come last. The expected output ends at ClsITOPEP022, so
                               ' the comparison must not show any message box.
                               out.AddRange(seen)
                               Return String.Join(vbLf, out)
                           End Function)
    End Sub

    <Fact>
    Public Sub ComparisonListShowsTheStatusOfEachSlip()
        Dim sql As New Text.StringBuilder
        ' D0001 は入荷予定と同じ、D0002 は数量が違う、D0003 は入荷予定が無い
        For Each d As String() In {({"D0001", "10", "10"}), ({"D0002", "10", "8"}), ({"D0003", "5", ""})}
            ' The header total is quantity × 120: for D0002, 10 × 120 = 1200 against the plan's 8
            ' × 120 = 960, which gives "1,200|960".
            sql.Append("INSERT INTO ITTSJH (SJH_SYA_CD,SJH_MSE_CD,SJH_TRI_CD,SJH_DEN_NO,SJH_KEN_DT,SJH_MSE_NM,SJH_TEI_FLG,SJH_ADD_DT,SJH_FIL_CHR1,SJH_GEN_KEI,SJH_DEL_F) VALUES ('8888','M1','V1','" & d(0) & "',20261205,'ミセ','00','2026/12/06 10:00:00','S001'," & CInt(d(1)) * 120 & ",0);" & vbLf)
            sql.Append("INSERT INTO ITTSJM (SJM_SYA_CD,SJM_MSE_CD,SJM_TRI_CD,SJM_DEN_NO,SJM_GYO_NO,SJM_KEN_DT,SJM_SU,SJM_GEN_TAN,SJM_GEN_GAK,SJM_FIL_CHR1,SJM_DEL_F) VALUES ('8888','M1','V1','" & d(0) & "','01',20261205," & d(1) & ",120," & CInt(d(1)) * 120 & ",'S001',0);" & vbLf)
            ' D0003 gets no plan rows, so its plan total shows empty and it reads 比較対象無し.
            If d(2) <> "" Then
                sql.Append("INSERT INTO ITTNYH (NYH_SYA_CD,NYH_MSE_CD,NYH_TRI_CD,NYH_DEN_NO,NYH_NYT_DT,NYH_FIL_CHR1,NYH_GEN_KEI,NYH_DEL_F) VALUES ('8888','M1','V1','" & d(0) & "',20261205,'S001'," & CInt(d(2)) * 120 & ",0);" & vbLf)
                sql.Append("INSERT INTO ITTNYM (NYM_SYA_CD,NYM_MSE_CD,NYM_TRI_CD,NYM_DEN_NO,NYM_GYO_NO,NYM_NYT_DT,NYM_SU,NYM_GEN_TAN,NYM_GEN_GAK,NYM_FIL_CHR1,NYM_DEL_F) VALUES ('8888','M1','V1','" & d(0) & "','01',20261205," & d(2) & ",120," & CInt(d(2)) * 120 & ",'S001',0);" & vbLf)
            End If
        Next
        ' 状況と検収 / 納品の原価計。4 行目は空。明細ボタンが伝票明細 (022) を開く
        Assert.Equal({"cboSimeDT=2026/12/05", "cboSimeDT_TO=2026/12/05", "D0001|一致|1,200|1,200", "D0002|差異有り|1,200|960", "D0003|比較対象無し|600|", "|||", "ClsITOPEP022"},
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql.ToString), AddressOf JobCompare).Split(CChar(vbLf)))
    End Sub

    ' 伝票明細 (022) を開いたときの状況
    Private Shared Sub JobDetailStatus()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               s.p_ITZ09E.GetConfFile("ITOPEP")
                               ' The slip D0001 and store M1 go straight to the constructor, the
                               ' way 021's detail button opens it.
                               Using frm As New ITOPEP.ClsITOPEP022(s, ito, "D0001", "M1")
                                   frm.Show()
                                   Return ITOPTestApp.Ctl(frm, "txtJokyo").Text
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub DetailStatusCountsTheLinesPastTheFirstNine()
        Dim sql As New Text.StringBuilder
        sql.Append("INSERT INTO ITTSJH (SJH_SYA_CD,SJH_MSE_CD,SJH_TRI_CD,SJH_DEN_NO,SJH_KEN_DT,SJH_FIL_CHR1,SJH_GEN_KEI,SJH_DEL_F) VALUES ('8888','M1','V1','D0001',20261205,'S001',1200,0);" & vbLf)
        sql.Append("INSERT INTO ITTNYH (NYH_SYA_CD,NYH_MSE_CD,NYH_TRI_CD,NYH_DEN_NO,NYH_FIL_CHR1,NYH_GEN_KEI,NYH_DEL_F) VALUES ('8888','M1','V1','D0001','S001',1200,0);" & vbLf)
        ' 明細 10 行。入荷予定と違うのは画面の 9 行に入らない 10 行目の数量だけ
        For i As Integer = 1 To 10
            ' ToString("00") gives line numbers "01" to "10", matching the two-digit form used
            ' elsewhere.
            sql.Append("INSERT INTO ITTSJM (SJM_SYA_CD,SJM_MSE_CD,SJM_TRI_CD,SJM_DEN_NO,SJM_GYO_NO,SJM_FIL_CHR1,SJM_SU,SJM_GEN_TAN,SJM_GEN_GAK) VALUES ('8888','M1','V1','D0001','" & i.ToString("00") & "','S001',1,120,120);" & vbLf)
            sql.Append("INSERT INTO ITTNYM (NYM_SYA_CD,NYM_MSE_CD,NYM_TRI_CD,NYM_DEN_NO,NYM_GYO_NO,NYM_FIL_CHR1,NYM_SU,NYM_GEN_TAN,NYM_GEN_GAK) VALUES ('8888','M1','V1','D0001','" & i.ToString("00") & "','S001'," & If(i = 10, 2, 1) & ",120,120);" & vbLf)
        Next
        Assert.Equal("差異有り", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql.ToString), AddressOf JobDetailStatus))
    End Sub

    ' 切り上げ (ClsITOPEP098.RoundUp、ITAP の金額の端数処理も使う): 残す桁より下の端数は 0.1 に満たなくても一つ上げる
    <Fact>
    Public Sub RoundUpRaisesASmallRemainder()
        ' The helper is used directly, with no session or app tree, so no RunInApp is needed.
        Dim h As New ITOPEP.ClsITOPEP098
        ' 1.2001 は小数 2 桁で 1.21、1201 は百の位で 1300。割り切れる 1.2 はそのまま
        Assert.Equal({1.21D, 1300D, 1.2D}, {h.RoundUp(1.2001D, 2), h.RoundUp(1201D, -2), h.RoundUp(1.2D, 1)})
    End Sub

    ' 差異リスト (051) のプレビュー: 検収日の伝票の入荷予定が削除済みで出すものが無いと「該当するデータがありません。」
    Private Shared Sub JobDifferenceListNoData()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               s.p_ITZ09E.GetConfFile("ITOPEP")
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Replier(seen)
                               Using frm As New ITOPEP.ClsITOPEP051(s, ito)
                                   frm.Show()
                                   CType(ITOPTestApp.Ctl(frm, "rdoKenshu"), RadioButton).Checked = True
                                   ' As in 021, the last (only) inspection date is chosen for both
                                   ' ends.
                                   With CType(ITOPTestApp.Ctl(frm, "cboKenshu"), ComboBox) : .SelectedIndex = .Items.Count - 1 : End With
                                   With CType(ITOPTestApp.Ctl(frm, "cboKenshu_TO"), ComboBox) : .SelectedIndex = .Items.Count - 1 : End With
                                   Dim bar As ToolBar = CType(ITOPTestApp.Ctl(frm, "ctlToolBar"), ToolBar)
                                   ' Buttons(3) raises the fourth toolbar button; Replier collects
                                   ' the message it shows.
                                   GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(bar, New Object() {New ToolBarButtonClickEventArgs(bar.Buttons(3))})
                                   frm.Close()
                               End Using
                               tmr.Stop()
                               Return String.Join(vbLf, seen)
                           End Function)
    End Sub

    <Fact>
    Public Sub DifferenceListWithNoMatchingSlipsSaysSo()
        ' The actuals rows have DEL_F 0, while the only plan header has NYH_DEL_F 1.
        Dim sql As String =
            "INSERT INTO ITTSJH (SJH_SYA_CD,SJH_MSE_CD,SJH_TRI_CD,SJH_DEN_NO,SJH_KEN_DT,SJH_TEI_FLG,SJH_ADD_DT,SJH_FIL_CHR1,SJH_GEN_KEI,SJH_DEL_F) VALUES ('8888','M1','V1','D0001',20261205,'00','2026/12/06 10:00:00','S001',1200,0);" & vbLf &
            "INSERT INTO ITTSJM (SJM_SYA_CD,SJM_MSE_CD,SJM_TRI_CD,SJM_DEN_NO,SJM_GYO_NO,SJM_KEN_DT,SJM_SU,SJM_GEN_TAN,SJM_GEN_GAK,SJM_FIL_CHR1,SJM_DEL_F) VALUES ('8888','M1','V1','D0001','01',20261205,10,120,1200,'S001',0);" & vbLf &
            "INSERT INTO ITTNYH (NYH_SYA_CD,NYH_MSE_CD,NYH_TRI_CD,NYH_DEN_NO,NYH_NYT_DT,NYH_FIL_CHR1,NYH_GEN_KEI,NYH_DEL_F) VALUES ('8888','M1','V1','D0001',20261205,'S001',1200,1);" & vbLf
        ' The message is the only thing collected, so the whole result must equal it exactly.
        Assert.Equal("該当するデータがありません。", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql), AddressOf JobDifferenceListNoData))
    End Sub

End Class
