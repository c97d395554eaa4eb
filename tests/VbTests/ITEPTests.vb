' Runs the ITEP master-maintenance menu (ClsITE000) end to end in a prepared app and database, and
' checks what the screens show and what they write to ITMSHO and ITMMSE. Each job builds a
' session, starts the Driver timer, shows the menu and clicks one of its buttons. The timer must
' start before the click, because the screens the click opens are modal and only the timer fills
' and closes them. After the menu is disposed the job stops the timer and returns the captured
' titles and messages joined with query results. The Fact then compares that string.
Imports Xunit

' 046 ITEP マスタ保守 (メニュー ClsITE000): 商品マスタの登録と商品マスタリストのプレビュー (サンプルチェーン 8888)
Public Class ITEPTests

    ' 開いたモーダル画面で act を一度だけ行い (OnLoad の済んだ次の刻みで)、名前 (題名) を控えて閉じる。メッセージは本文を控えて閉じる
    Private Shared Function Driver(ByVal seen As List(Of String), ByVal act As Action(Of Form)) As Timer
        ' The 200 ms ticks give each screen a two-tick handshake: a form is acted on only when it
        ' is still on top one tick after it was first seen.
        Dim tmr As New Timer With {.Interval = 200}
        ' Holds the top modal form seen on the previous tick. This way act runs once per form,
        ' after OnLoad has finished.
        Dim pending As Form = Nothing
        AddHandler tmr.Tick, Sub()
                                 ' LastOrDefault takes the most recently opened visible modal
                                 ' form, so a message box opened over a master screen wins over
                                 ' that screen.
                                 Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                 ' On first sighting, or when the top form changed, the form is
                                 ' only remembered. Example: tick 1 sees ClsITE011 and stores it;
                                 ' tick 2 sees the same form and carries on.
                                 If top Is Nothing OrElse top IsNot pending Then pending = top : Exit Sub
                                 ' Reset so the next form that appears gets the same one-tick
                                 ' wait.
                                 pending = Nothing
                                 ' Any modal whose name does not start with ClsIT is treated as a
                                 ' message box, and only its text is captured.
                                 If Not top.Name.StartsWith("ClsIT") Then
                                     seen.Add("MSG " & ITFPTests.MsgText(top))
                                 Else
                                     ' Records name and title, for example "ClsITE011:商品マスタ(チェーン)
                                     ' 取引先".
                                     seen.Add(top.Name & ":" & top.Text)
                                     ' act runs inside the tick handler, so all its input and
                                     ' toolbar presses finish before the form is closed below.
                                     act(top)
                                 End If
                                 ' Cancel closes master screens and message boxes alike, which
                                 ' lets the blocked menu click return.
                                 top.DialogResult = DialogResult.Cancel
                             End Sub
        tmr.Start()
        ' Returned so the job can stop it once the menu is gone; until then it keeps closing every
        ' modal that appears.
        Return tmr
    End Function

    ' メニュー (quateRenGM.SetChain) が部品に渡すセッション: 版 (VERSION) と帳票・スキーマの場所 (app/bin から) をチェーンの sysconf から
    Private Shared Function Session(Optional ByVal chain As String = "8888") As ITZP.ClsITZ99Z
        ' Starts from IT1PartApp's session for the chain and fills in the version and paths that
        ' the menu's caller would normally supply.
        Dim s As ITZP.ClsITZ99Z = IT1PartApp.Session(chain)
        Dim rows As DataRow() = Nothing
        ' GetConfInfo fills rows with the matching sysconf rows, and rows(0) is read directly, so
        ' each chain used here needs a VERSION row.
        s.p_ITZ09E.GetConfInfo("VERSION", s.p_ITZ09E.p_dsSysConf.Tables(0), rows)
        s.p_strVersion = CStr(rows(0)("VALUE"))
        s.p_ITZ09E.GetConfInfo("DTDPATH", s.p_ITZ09E.p_dsSysConf.Tables(0), rows)
        ' The schema path is relative to the bin folder, so it resolves only when the current
        ' directory is the app's bin, as JobItemList arranges.
        s.p_strSchemaPath = "..\" & CStr(rows(0)("VALUE"))
        ' For chain 8888 this gives "..\" plus REPORTFLD combined with 8888.
        s.p_strReportPath = s.Combine("..\" & s.REPORTFLD, s.p_strChainCD)
        Return s
    End Function

    ''' <summary>
    ''' Presses toolbar button index by calling the protected OnButtonClick through reflection,
    ''' which raises ButtonClick as a real click would. In these jobs index 1 is 新規 and 4 is 確定.
    ''' </summary>
    Private Shared Sub Press(ByVal f As Form, ByVal index As Integer)
        Dim bar As ToolBar = CType(IT1PartApp.Ctl(f, "ctlToolBar"), ToolBar)
        GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, {New ToolBarButtonClickEventArgs(bar.Buttons(index))})
    End Sub

    ' 商品マスタ (Button1 → ClsITE011): JAN を鍵に新規、品名・入数・単価を入れて確定。ITMSHO の列の順のまま 1 行入る
    Private Shared Sub JobItemSave()
        ' The function's returned string is what IT1PartApp.Run hands back for the Fact to
        ' compare.
        IT1PartApp.Answer(Function()
                              Dim s As ITZP.ClsITZ99Z = Session()
                              Dim seen As New List(Of String)
                              Dim tmr As Timer = Driver(seen, Sub(f)
                                                                  ' The JAN key is set before 新規, so new mode starts
                                                                  ' for this code.
                                                                  IT1PartApp.Ctl(f, "cbo_KEY1").Text = "4900000000011"
                                                                  Press(f, 1)         ' 新規
                                                                  IT1PartApp.Ctl(f, "cbo_KEY2").Text = "S001"
                                                                  IT1PartApp.Ctl(f, "cbo_KEY3").Text = "H001"
                                                                  IT1PartApp.Ctl(f, "txt_SHO_NM").Text = "りんご"
                                                                  ' Numeric fields are ClsITY012 controls and are set
                                                                  ' through ValueText rather than Text.
                                                                  CType(IT1PartApp.Ctl(f, "num_IRISU"), ITYP.ClsITY012).ValueText = 12
                                                                  CType(IT1PartApp.Ctl(f, "num_GEN_TAN"), ITYP.ClsITY012).ValueText = 100
                                                                  CType(IT1PartApp.Ctl(f, "num_BAI_TAN"), ITYP.ClsITY012).ValueText = 150
                                                                  Press(f, 4)         ' 確定
                                                              End Sub)
                              ' Using disposes the menu as soon as the click has returned.
                              Using menu As New ITEP.ClsITE000(s)
                                  menu.Show()
                                  ' The click opens ClsITE011 modally and returns only after
                                  ' Driver has saved and cancelled it.
                                  CType(IT1PartApp.Ctl(menu, "Button1"), Button).PerformClick()
                              End Using
                              tmr.Stop()
                              Dim ds As DataSet = Nothing
                              ' The database from Make("") starts with no items, so Rows(0) is the
                              ' row the screen just saved.
                              s.p_ITZ09D.OpenDataSet(ds, "T", "SELECT * FROM ITMSHO")
                              ' Keeps the first 14 columns and everything from index 23 on,
                              ' dropping indices 14–22. Null columns show up as empty fields
                              ' between slashes.
                              Return String.Join(",", seen) & "|" &
                                     String.Join("/", ds.Tables(0).Rows(0).ItemArray.Take(14).Concat(ds.Tables(0).Rows(0).ItemArray.Skip(23)))
                          End Function)
    End Sub

    <Fact>
    Public Sub ItemMasterSaveWritesOneRowInTheTablesOrder()
        ' The captured list holds only the screen title with no MSG entry, so 確定 raised no
        ' message; the values 12, 100 and 150 appear in column order.
        Assert.Equal("ClsITE011:商品マスタ(チェーン) 取引先|8888/111111/4900000000011/S001/H001/りんご////12//100/150/0/0",
                     IT1PartApp.Run(IT1PartApp.Make(""), AddressOf JobItemSave))
    End Sub

    ' 商品マスタ (ClsITE011): 削除済みの JAN を新規で復活させた後、行の無い JAN を新規で確定すると、その行が追加される (復活の印が残って更新に回らない)
    Private Shared Sub JobItemReviveThenNew()
        IT1PartApp.Answer(Function()
                              Dim s As ITZP.ClsITZ99Z = Session()
                              Dim seen As New List(Of String)
                              Dim tmr As Timer = Driver(seen, Sub(f)
                                                                  ' Both codes go through the same open screen, one
                                                                  ' after the other, without closing it in between.
                                                                  For Each jan As String In {"4900000000011", "4900000000028"}
                                                                      IT1PartApp.Ctl(f, "cbo_KEY1").Text = jan
                                                                      Press(f, 1)         ' 新規
                                                                      ' Substring(11) takes the last two digits, "11" and
                                                                      ' "28", giving keys S11/H11 and S28/H28 and names
                                                                      ' 品11 and 品28.
                                                                      IT1PartApp.Ctl(f, "cbo_KEY2").Text = "S" & jan.Substring(11)
                                                                      IT1PartApp.Ctl(f, "cbo_KEY3").Text = "H" & jan.Substring(11)
                                                                      IT1PartApp.Ctl(f, "txt_SHO_NM").Text = "品" & jan.Substring(11)
                                                                      Press(f, 4)         ' 確定
                                                                  Next
                                                              End Sub)
                              Using menu As New ITEP.ClsITE000(s)
                                  menu.Show()
                                  CType(IT1PartApp.Ctl(menu, "Button1"), Button).PerformClick()
                              End Using
                              tmr.Stop()
                              ' ITOP8.Query output separates rows with ";" and columns with "|",
                              ' as the expected value shows.
                              Return ITOP8.Query(s, "SELECT SHO_JAN_CD, SHO_SHO_NM, SHO_DEL_F FROM ITMSHO ORDER BY SHO_JAN_CD")
                          End Function)
    End Sub

    <Fact>
    Public Sub ItemMasterNewAfterARevivalInsertsTheNewCode()
        ' The seed row for …011 is deleted (SHO_DEL_F 1, name 旧). After the run it is revived as
        ' 品11, and …028 is a separate new row, both with SHO_DEL_F 0.
        Assert.Equal("4900000000011|品11|0;4900000000028|品28|0",
                     IT1PartApp.Run(IT1PartApp.Make("INSERT INTO ITMSHO (SHO_SYA_CD, SHO_TRI_CD, SHO_JAN_CD, SHO_SHO_NM, SHO_DEL_F) VALUES ('8888', '111111', '4900000000011', '旧', 1);"), AddressOf JobItemReviveThenNew))
    End Sub

    ' NSK のサンプルチェーン 7777 (VERSION NSK、取引先の行あり): メニューのボタン 1-5 が NSK のマスタ (商品 012、会員生協 061、運送店 071、部支所 032、自社 052) を
    ' チェーンの画面設定の題名で開き、メッセージは出ない
    Private Shared Sub JobNskMenu()
        IT1PartApp.Answer(Function()
                              ' Chain 7777 has its own sysconf, so Session reads a different
                              ' VERSION from it.
                              Dim s As ITZP.ClsITZ99Z = Session("7777")
                              Dim seen As New List(Of String)
                              ' The empty act only records each screen's title before Driver
                              ' closes it.
                              Dim tmr As Timer = Driver(seen, Sub(f)
                                                              End Sub)
                              Using menu As New ITEP.ClsITE000(s)
                                  menu.Show()
                                  ' Buttons 1–5 are clicked in order, so the captured titles
                                  ' follow the same order.
                                  For i As Integer = 1 To 5
                                      CType(IT1PartApp.Ctl(menu, "Button" & i), Button).PerformClick()
                                  Next
                              End Using
                              tmr.Stop()
                              ' The version prefix shows which sysconf row Session read for the
                              ' chain.
                              Return s.p_strVersion & "|" & String.Join(",", seen)
                          End Function)
    End Sub

    <Fact>
    Public Sub NskMenuOpensTheNskMastersOnTheNskChain()
        ' No MSG entries appear, so none of the five screens raised a message while opening.
        Assert.Equal("NSK|ClsITE012:商品マスタ(チェーン) 取引先,ClsITE061:会員生協マスタ(チェーン) 取引先,ClsITE071:運送店マスタ(チェーン) 取引先," &
                     "ClsITE032:部支所マスタ(チェーン) 取引先,ClsITE052:自社マスタ(チェーン) 取引先",
                     IT1PartApp.Run(IT1PartApp.Make("INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('7777', '111111', '取引先', 0);"), AddressOf JobNskMenu))
    End Sub

    ' 商品マスタリスト (Button6): 出荷する帳票 RPTITE012 (sysconf の REPORT / SCHEMA / NAME、app/rpt と app/xsd の 8888、
    ' ページ設定 RptITE012.xml) のプレビューが開く。設定が欠けるとメッセージ (帳票定義・スキーマ・ページ設定の読込失敗) になる
    Private Shared Sub JobItemList()
        IT1PartApp.Answer(Function()
                              ' The app root is read from AppDomain data, then used to anchor the
                              ' current directory.
                              Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                              Dim s As ITZP.ClsITZ99Z = Session()
                              Dim seen As New List(Of String)
                              Dim tmr As Timer = Driver(seen, Sub(f)
                                                              End Sub)
                              ' With bin as the current directory, Session's "..\" schema and
                              ' report paths resolve under this test's root.
                              IO.Directory.SetCurrentDirectory(IO.Path.Combine(root, "bin"))
                              Try
                                  Using menu As New ITEP.ClsITE000(s)
                                      menu.Show()
                                      CType(IT1PartApp.Ctl(menu, "Button6"), Button).PerformClick()
                                  End Using
                              Finally
                                  ' Restored in Finally so that a failing click still leaves the
                                  ' current directory outside this root.
                                  IO.Directory.SetCurrentDirectory(IO.Path.GetTempPath())
                              End Try
                              tmr.Stop()
                              Return String.Join(",", seen)
                          End Function)
    End Sub

    <Fact>
    Public Sub ItemListPreviewOpensTheShippedReport()
        ' One item is seeded so the list report has a row to preview.
        Dim root As String = IT1PartApp.Make("INSERT INTO ITMSHO (SHO_SYA_CD, SHO_TRI_CD, SHO_JAN_CD, SHO_SHO_NM, SHO_DEL_F) VALUES ('8888', '111111', '4900000000011', 'りんご', 0);")
        ' The rpt and xsd files for 8888 are copied from the repository's app folder into the test
        ' root, where the "..\" paths point.
        For Each d As String In {"rpt", "xsd"}
            Dim src As String = IO.Path.Combine(IT1PartApp.Repo(), "app", d, "8888")
            IO.Directory.CreateDirectory(IO.Path.Combine(root, d, "8888"))
            For Each f As String In IO.Directory.GetFiles(src)
                IO.File.Copy(f, IO.Path.Combine(root, d, "8888", IO.Path.GetFileName(f)))
            Next
        Next
        ' Only the preview title ClsITZ014 is expected and no MSG, so the report definition,
        ' schema and page setup all loaded.
        Assert.Equal("ClsITZ014:商品マスタリスト", IT1PartApp.Run(root, AddressOf JobItemList))
    End Sub

    ' マスタダウンロード (Button5 → ClsITE041): 商品・店を選んで実行。全銀TCP (Z_TCP の代わり) で TSHFMT / TMSFMT を受け (ClsITE042)、
    ' サンプルチェーンの TSHFMT1 / 2、TMSFMT1 / 2 (1 件 2 行) で ITMSHO / ITMMSE に入れる (ClsITE043: ある JAN・店は更新、無ければ追加)
    Private Shared Sub JobDownload()
        IT1PartApp.Answer(Function()
                                     ' The session is built by hand with vendor V1 and version STD
                                     ' instead of through Session.
                                     Dim s As New ITZP.ClsITZ99Z()
                                     s.p_strChainCD = "8888" : s.p_strChainNM = "チェーン" : s.p_strVenderCD = "V1" : s.p_strVenderNM = "取引先"
                                     s.p_ITZ09E.p_strChainID = "8888"
                                     ' GetConfFile depends on the chain ID set just above, so that
                                     ' assignment must come first.
                                     s.p_ITZ09E.GetConfFile()
                                     s.p_strVersion = "STD"
                                     ' Existing rows for JAN …011 and store 0001 let the download
                                     ' prove it updates them rather than adding duplicates.
                                     s.p_ITZ09D.Execute("INSERT INTO ITMSHO (SHO_SYA_CD, SHO_TRI_CD, SHO_JAN_CD, SHO_SHO_NM, SHO_DEL_F) VALUES ('8888', 'V1', '4900000000011', 'ﾌﾙｲﾅﾏｴ', 0)")
                                     s.p_ITZ09D.Execute("INSERT INTO ITMMSE (MSE_DATA_KBN, MSE_SYA_CD, MSE_GRP_CD, MSE_MSE_CD, MSE_TRI_CD, MSE_MSE_NM, MSE_DEL_F) VALUES ('1', '8888', '', '0001', 'V1', 'ﾌﾙｲﾐｾ', 0)")
                                     Dim seen As New List(Of String)
                                     ' 画面のボタンの中で出るメッセージは別のタイマーで控えて閉じる
                                     Dim msg As New Timer With {.Interval = 200}
                                     AddHandler msg.Tick, Sub()
                                                              ' Message boxes are found by the type name
                                                              ' MessageBoxForm, independent of Driver's modal
                                                              ' check.
                                                              Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.GetType.Name = "MessageBoxForm")
                                                              If box Is Nothing Then Exit Sub
                                                              seen.Add("MSG " & ITFPTests.MsgText(box))
                                                              ' While cmdSubmit's click is still running inside
                                                              ' Driver's tick, this timer records the message and
                                                              ' answers it with OK.
                                                              box.DialogResult = DialogResult.OK
                                                          End Sub
                                     msg.Start()
                                     Dim tmr As Timer = Driver(seen, Sub(f)
                                                                         ' Checking both boxes requests items and stores in
                                                                         ' one run.
                                                                         CType(IT1PartApp.Ctl(f, "chkSho"), CheckBox).Checked = True
                                                                         CType(IT1PartApp.Ctl(f, "chkMse"), CheckBox).Checked = True
                                                                         CType(IT1PartApp.Ctl(f, "cmdSubmit"), Button).PerformClick()
                                                                     End Sub)
                                     Using menu As New ITEP.ClsITE000(s)
                                         menu.Show()
                                         CType(IT1PartApp.Ctl(menu, "Button5"), Button).PerformClick()
                                     End Using
                                     tmr.Stop()
                                     ' Both timers are stopped only after the menu is disposed, so
                                     ' every screen and message has been handled by then.
                                     msg.Stop()
                                     Return String.Join(",", seen) & "|" &
                                            ITOP8.Query(s, "SELECT SHO_JAN_CD, SHO_SHO_CD, SHO_SHO_NM, SHO_SHO_KKK, SHO_IRISU, SHO_GEN_TAN, SHO_BAI_TAN FROM ITMSHO ORDER BY SHO_JAN_CD") & "|" &
                                            ITOP8.Query(s, "SELECT MSE_MSE_CD, MSE_MSE_NM, MSE_PST_CD, MSE_TEL FROM ITMMSE ORDER BY MSE_MSE_CD")
                                 End Function)
    End Sub

    <Fact>
    Public Sub MasterDownloadUpdatesAndAddsItemsAndStores()
        Dim root As String = ITBPTests.NewApp("3")
        Try
            ' Places the Z_TCP host program in the app and points the TCP config at it.
            Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
            ITBPTests.ZtcpConf(root, host)
            ' CFSNDRCV maps the TSHFMT receive to the TSHRCV file and the TMSFMT receive to the
            ' TMSRCV file.
            ITBPTests.Conf(IO.Path.Combine(root, "conf/8888/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "2", "TSHFMT", "TSHRCV"), ITBPTests.SndRcv("3", "2", "TMSFMT", "TMSRCV"))
            IO.Directory.CreateDirectory(IO.Path.Combine(host, "RECV"))
            ' Each item is an H line (chain padded to 13, vendor to 6, JAN, code to 20, 20 blanks,
            ' name) and a D line (spec to 40, six-digit count, unit, eight-digit cost and price).
            ' Price is twice the cost, so tan 100 gives 00000100 and 00000200, matching 100|200.
            Dim sho As Func(Of String, String, String, String, Integer, Integer, String) =
                Function(jan, cd, nm, kkk, irisu, tan) "H" & "8888".PadRight(13) & "V1".PadRight(6) & jan & cd.PadRight(20) & "".PadRight(20) & nm & vbCrLf &
                                                       "D" & kkk.PadRight(40) & irisu.ToString("000000") & "ｺ".PadRight(4) & tan.ToString("00000000") & (tan * 2).ToString("00000000") &
                                                       "00000000" & "".PadRight(26) & "0000000000000000" & vbCrLf
            ' The files are written in Shift_JIS, where half-width kana take one byte each,
            ' keeping the fixed columns aligned.
            IO.File.WriteAllText(IO.Path.Combine(host, "RECV/TSHRCV.dt0"),
                                 sho("4900000000011", "S001", "ﾘﾝｺﾞ", "L", 12, 100) & sho("4900000000028", "S002", "ﾐｶﾝ", "M", 24, 50), Text.Encoding.GetEncoding("Shift_JIS"))
            ' Each store is an H1 line (chain, blank group, store code, vendor, name to 40) and a
            ' D line carrying the postal code 1000001 and the phone number at fixed offsets.
            Dim mse As Func(Of String, String, String, String) =
                Function(cd, nm, tel) "H1" & "8888".PadRight(13) & "".PadRight(6) & cd.PadRight(6) & "V1".PadRight(6) & nm.PadRight(40) & "".PadRight(20) & vbCrLf &
                                      "D" & "1000001".PadRight(68) & tel.PadRight(90) & "0000000000000000" & vbCrLf
            IO.File.WriteAllText(IO.Path.Combine(host, "RECV/TMSRCV.dt0"), mse("0001", "ｴｷﾏｴﾃﾝ", "0311112222") & mse("0002", "ﾎﾝﾃﾝ", "0311113333"), Text.Encoding.GetEncoding("Shift_JIS"))
            ' 既存の JAN・店は名前などを更新、新しいものは追加。完了のメッセージ
            Assert.Equal("ClsITE041:マスタ受信(チェーン) 取引先,MSG ダウンロ－ドを完了しました。|" &
                         "4900000000011|S001|ﾘﾝｺﾞ|L|12|100|200;4900000000028|S002|ﾐｶﾝ|M|24|50|100|" &
                         "0001|ｴｷﾏｴﾃﾝ|1000001|0311112222;0002|ﾎﾝﾃﾝ|1000001|0311113333",
                         ITBPTests.RunInApp(root, AddressOf JobDownload, root))
        Finally
            ' Cleanup errors are swallowed so that a locked file cannot hide the test's own
            ' result.
            Try : IO.Directory.Delete(root, True) : Catch : End Try
        End Try
    End Sub

End Class
