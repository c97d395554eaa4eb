' Stands up a throwaway install of IT1iteran.exe under a temp root with bin, conf and mdb folders,
' runs it in its own AppDomain on an STA thread, and lets a watcher thread inside that domain
' record, then close, each form that becomes visible. The record travels back as a
' semicolon-joined string in AppDomain data, so the asserts compare screen identities and the
' chain and vendor the menu picked. Configuration comes from quateren.xml rows built by Row, and
' the database from the shipped schema plus seed INSERTs; some tests also read
' conf/ProcessManage.xml, run a local HttpListener, or drive the menu form directly through
' IT1PartApp.
Imports System.IO
Imports Xunit

' IT1 の起動 (035 quateRen.Main = IT1iteran.exe) を、一時フォルダの bin\ conf\ mdb\ で別 AppDomain に起動する。
' 開いた画面は監視スレッドが記録して閉じる（メニューの型名、選択中のチェーン・取引先、メッセージの題名）。
Public Class quateRenTests

    ''' <summary>
    ''' Copies the DLLs and the exe from the test output into bin, writes quateren.xml with the
    ''' given SYSTEM value, a VERSION and a DBPATH under mdb, writes VERUP.xml, and returns root;
    ''' the caller deletes it.
    ''' </summary>
    Private Shared Function MakeApp(ByVal sysEnv As String) As String
        Dim root As String = Path.Combine(Path.GetTempPath(), "it1_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(Path.Combine(root, "bin"))
        Directory.CreateDirectory(Path.Combine(root, "conf"))
        Directory.CreateDirectory(Path.Combine(root, "mdb"))
        For Each f As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory)
            If f.EndsWith(".dll") OrElse Path.GetFileName(f) = "IT1iteran.exe" Then File.Copy(f, Path.Combine(root, "bin", Path.GetFileName(f)))
        Next
        File.WriteAllText(Path.Combine(root, "conf", "quateren.xml"),
            "<iTeranConfiguration>" & Row("SYSTEM", sysEnv) & Row("VERSION", "1.0") &
            Row("DBPATH", Path.Combine(root, "mdb", "quateren.mdb")) & "</iTeranConfiguration>")
        File.WriteAllText(Path.Combine(root, "conf", "VERUP.xml"), "<VERUPConfiguration>" & Row("VERSION", "1.0") & "</VERUPConfiguration>")
        ' 出荷するスキーマ (app/mdb/quateRen.sql) に 2 チェーンと取引先を足す
        Dim d As DirectoryInfo = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        ' Climbs parent folders until the shipped schema is found; past the drive root d becomes
        ' Nothing and the loop throws.
        While Not File.Exists(Path.Combine(d.FullName, "app", "mdb", "quateRen.sql"))
            d = d.Parent
        End While
        ' Only the second chain gets a vendor, so the tests expect 222222 for chain 4900000000002
        ' and an empty vendor for the first chain.
        File.WriteAllText(Path.Combine(root, "mdb", "quateren.sql"),
            File.ReadAllText(Path.Combine(d.FullName, "app", "mdb", "quateRen.sql")) & vbLf &
            "INSERT INTO ITMBST (BST_SYA_CD, BST_BST_NM, BST_DATA_KBN, BST_DEL_F) VALUES ('4900000000001', 'チェーン1', '0', 0);" & vbLf &
            "INSERT INTO ITMBST (BST_SYA_CD, BST_BST_NM, BST_DATA_KBN, BST_DEL_F) VALUES ('4900000000002', 'チェーン2', '0', 0);" & vbLf &
            "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('4900000000002', '222222', '取引先2', 0);" & vbLf)
        Return root
    End Function

    Private Shared Function Row(ByVal kubun As String, ByVal value As String) As String
        ' Each configuration row is one Conf element with KUBUN and VALUE and empty KEY1 to KEY3.
        Return "<Conf><KUBUN>" & kubun & "</KUBUN><KEY1 /><KEY2 /><KEY3 /><VALUE>" & value & "</VALUE></Conf>"
    End Function

    ' 別 AppDomain (ApplicationBase = root\bin) で IT1iteran.exe を引数 args で起動し、開いた画面の記録を返す
    Private Shared Function Start(ByVal root As String, ByVal ParamArray args() As String) As String
        ' With ApplicationBase at root\bin, the exe and its DLLs load from the copied set rather
        ' than the test folder.
        Dim setup As New AppDomainSetup With {.ApplicationBase = Path.Combine(root, "bin")}
        Dim dom As AppDomain = AppDomain.CreateDomain("it1", Nothing, setup)
        Try
            ' DoCallBack takes a delegate without parameters, so the exe path and arguments reach
            ' RunMain through the domain's data slots.
            dom.SetData("exe", Path.Combine(root, "bin", "IT1iteran.exe"))
            dom.SetData("args", args)
            Dim th As New Threading.Thread(Sub() dom.DoCallBack(AddressOf RunMain)) With {.IsBackground = True}
            th.SetApartmentState(Threading.ApartmentState.STA)
            th.Start()
            ' After 60 seconds the assert throws, and Finally still unloads the domain.
            Assert.True(th.Join(60000), "quateRen did not end")
            Return CStr(dom.GetData("seen"))
        Finally
            AppDomain.Unload(dom)
        End Try
    End Function

    ''' <summary>
    ''' Runs inside the child domain: ExecuteAssembly blocks until the program's Main returns, while
    ''' the watcher polls every 100 ms for up to 600 passes, about a minute; the record is stored
    ''' only once Main has returned.
    ''' </summary>
    Private Shared Sub RunMain()
        Dim seen As New List(Of String)
        Dim watcher As New Threading.Thread(
            Sub()
                Dim closed As New List(Of Form)
                For i As Integer = 1 To 600
                    Threading.Thread.Sleep(100)
                    ' ToArray takes a snapshot, because closing forms changes OpenForms while it
                    ' is being walked.
                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
                        If Not f.Visible Then Continue For
                        ' 記録した画面も、まだ開いていればまた閉じる（読込中に別の画面を開いているメニューは、それが閉じてから閉じる）
                        If closed.Contains(f) Then
                            f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                            Continue For
                        End If
                        ' Forms are tracked by reference, so each one is recorded once however
                        ' often it is seen.
                        closed.Add(f)
                        ' 画面のスレッドで読む（Load がチェーンを読み込み、続けて二度同じに読めるまで待って）
                        Dim text As String = Nothing
                        Dim last As String = Nothing
                        ' Polls on the form's own thread up to 100 times, 200 ms apart: a form
                        ' without cboChain gives its caption, an empty chain list gives Nothing so
                        ' waiting goes on, otherwise type name, chain text and vendor text; it
                        ' stops when two reads in a row match, else the last read is kept.
                        For n As Integer = 1 To 100
                            text = CStr(f.Invoke(New Func(Of String)(
                                Function()
                                    Dim chain As Control() = f.Controls.Find("cboChain", True)
                                    If chain.Length = 0 Then Return f.Text
                                    If CType(chain(0), ComboBox).Items.Count = 0 Then Return Nothing
                                    ' Any form that has cboChain must also have cboVender, or this
                                    ' lookup throws on the empty result.
                                    Return f.GetType().Name & "|" & chain(0).Text & "|" & f.Controls.Find("cboVender", True)(0).Text
                                End Function)))
                            If text IsNot Nothing AndAlso text = last Then Exit For
                            last = text
                            Threading.Thread.Sleep(200)
                        Next
                        ' Locked because RunMain reads the list from the main thread when Main
                        ' returns.
                        SyncLock seen
                            seen.Add(text)
                        End SyncLock
                        ' BeginInvoke queues the close on the form's thread, so the watcher is not
                        ' held up by closing handlers.
                        f.BeginInvoke(New MethodInvoker(AddressOf f.Close))
                    Next
                Next
            End Sub) With {.IsBackground = True}
        watcher.Start()
        AppDomain.CurrentDomain.ExecuteAssembly(CStr(AppDomain.CurrentDomain.GetData("exe")), CType(AppDomain.CurrentDomain.GetData("args"), String()))
        SyncLock seen
            AppDomain.CurrentDomain.SetData("seen", String.Join(";", seen))
        End SyncLock
    End Sub

    ''' <summary>
    ''' Reads the ProcessManage.xml left by the program and returns Status of the ProcessNo 1 row; a
    ''' normal close is expected to leave 0.
    ''' </summary>
    Private Shared Function Process1Status(ByVal root As String) As String
        Dim ds As New DataSet
        ds.ReadXml(Path.Combine(root, "conf", "ProcessManage.xml"))
        Return CStr(ds.Tables("processManage").Select("ProcessNo = '1'")(0)("Status"))
    End Function

    ' SYSTEM = G: 現場版メニュー。システム切替の引数 (チェーンコード) のチェーンとその取引先を選んで開き、閉じたら終了を記録する
    <Fact>
    Public Sub SiteEditionOpensGMOnTheChainPassedAtSystemSwitch()
        Dim root As String = MakeApp("G")
        Try
            ' The argument is a chain code, which selects chain 2 and its only vendor.
            Assert.Equal("quateRenGM|4900000000002:チェーン2|222222:取引先2", Start(root, "4900000000002"))
            Assert.Equal("0", Process1Status(root))
        Finally
            Try : Directory.Delete(root, True) : Catch : End Try
        End Try
    End Sub

    ' SYSTEM = T: 本社版メニュー。引数なしは最初のチェーン
    <Fact>
    Public Sub HeadOfficeEditionOpensTM()
        Dim root As String = MakeApp("T")
        Try
            ' Without an argument, the first chain is chosen and the vendor is empty, as that
            ' chain has none.
            Assert.Equal("quateRenTM|4900000000001:チェーン1|", Start(root))
        Finally
            Try : Directory.Delete(root, True) : Catch : End Try
        End Try
    End Sub

    ' 現場版メニューで取引先を選ぶと新しいお知らせを確かめ (023 INFORMATION.ClsGETINFO: 実行環境の INFO_URL にチェーン・
    ' 取引先・日付・版)、新しければお知らせ画面 (080 ClsITX033) を開く。二度目は同じ日付なので開かない
    <Fact>
    Public Sub NewNoticeOfTheChosenVendorOpensTheNoticePage()
        Dim root As String = MakeApp("G")
        ' A random 8-character code per run keeps the chain, its conf folder and its registry key
        ' apart from other runs.
        Dim code As String = "T" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim port As Integer = New Random().Next(20000, 40000)
        Dim conf As String = Path.Combine(root, "conf", "quateren.xml")
        ' An INFO_URL row pointing at the local listener is added just before the closing tag.
        File.WriteAllText(conf, File.ReadAllText(conf).Replace("</iTeranConfiguration>", Row("INFO_URL", "http://127.0.0.1:" & port & "/INFO/newRequest.jsp") & "</iTeranConfiguration>"))
        File.AppendAllText(Path.Combine(root, "mdb", "quateren.sql"),
            "INSERT INTO ITMBST (BST_SYA_CD, BST_BST_NM, BST_DATA_KBN, BST_DEL_F) VALUES ('" & code & "', 'チェーン3', '0', 0);" & vbLf &
            "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('" & code & "', '333333', '取引先3', 0);" & vbLf)
        ' The chain gets its own conf folder with a sysconf giving WKPATH and the notice screen's
        ' ClsITX033.xml taken from the sample chain 8888.
        Directory.CreateDirectory(Path.Combine(root, "conf", code))
        ITBPTests.Conf(Path.Combine(root, "conf", code, "sysconf.xml"), Row("WKPATH", Path.Combine(root, "wk")))
        File.Copy(Path.Combine(ITBPTests.RepoRoot, "app", "conf", "8888", "ClsITX033.xml"), Path.Combine(root, "conf", code, "ClsITX033.xml"))
        Dim key As String = "SOFTWARE\EVRIFEN\QUATEREN\" & code
        ' The chain's registry key is created here and removed in Finally; DeleteSubKeyTree with
        ' False does not throw if the key is already gone.
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey(key).Close()
        Dim queries As New List(Of String)
        Dim listener As New Net.HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        ' Records each request's query string and answers every request with the same Shift-JIS
        ' body; stopping the listener makes GetContext throw, which ends the loop and is
        ' swallowed.
        Dim server As New Threading.Thread(
            Sub()
                Try
                    Do
                        Dim ctx As Net.HttpListenerContext = listener.GetContext()
                        SyncLock queries
                            queries.Add(ctx.Request.Url.Query)
                        End SyncLock
                        Dim body() As Byte = Text.Encoding.GetEncoding("shift-jis").GetBytes("2026121401")
                        ctx.Response.OutputStream.Write(body, 0, body.Length)
                        ctx.Response.Close()
                    Loop
                Catch ex As Exception
                End Try
            End Sub) With {.IsBackground = True}
        server.Start()
        Try
            ' The first run must record exactly two screens: the notice page and the menu.
            Dim seen() As String = Start(root, code).Split(";"c)
            Assert.Equal(2, seen.Length)
            Assert.Contains(seen, Function(t) t.StartsWith("お知らせ・アップデート情報"))
            Assert.Contains("quateRenGM|" & code & ":チェーン3|333333:取引先3", seen)
            ' The first request names the chain and vendor codes, INFO_DATE, VERSION and then an R
            ' parameter, whose value is not checked.
            Assert.StartsWith("?SYA_CODE=" & code & "&TORI_CODE=333333&INFO_DATE=0000000000&VERSION=10&R=", queries(0))
            ' On the second run only the menu is recorded, so the notice page must not open.
            Assert.Equal("quateRenGM|" & code & ":チェーン3|333333:取引先3", Start(root, code))
        Finally
            listener.Stop()
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree(key, False)
            Try : Directory.Delete(root, True) : Catch : End Try
        End Try
    End Sub

    ' 前回が終了を記録していない (異常終了, コード 20): 警告してから起動を続ける
    <Fact>
    Public Sub AfterACrashWarnsThenStarts()
        Dim root As String = MakeApp("G")
        Try
            ' Status 1 with an empty EndDate is the record of a run that never logged its end.
            File.WriteAllText(Path.Combine(root, "conf", "ProcessManage.xml"),
                "<define><processManage><ProcessNo>1</ProcessNo><ProcessName>IT1iteran</ProcessName><Status>1</Status>" &
                "<StartDate>2026/01/01 0:00:00</StartDate><EndDate /></processManage></define>")
            ' The screen captioned quateRen/AE is recorded before the menu, and after a normal
            ' close Status is back to 0.
            Assert.Equal("quateRen/AE;quateRenGM|4900000000001:チェーン1|", Start(root))
            Assert.Equal("0", Process1Status(root))
        Finally
            Try : Directory.Delete(root, True) : Catch : End Try
        End Try
    End Sub

    ' 出荷するサンプルチェーン 8888 (app/conf/8888、ITMBST / ITMTRI の行は実行が足す): メニューの「仕入計上承認」が
    ' ClsITI021 をチェーンの設定の題名で開く (エラーの箱が出ればそれも記録される)
    Private Shared Sub JobSampleChain()
        IT1PartApp.Answer(Function()
                              ' The current directory is set to root\bin, read from domain data,
                              ' for the duration of the run and moved to the temp folder at the
                              ' end.
                              Directory.SetCurrentDirectory(Path.Combine(CStr(AppDomain.CurrentDomain.GetData("root")), "bin"))
                              Dim gmType As Type = GetType(Global.quateRen.quateRenGM)
                              ' The shared ITZ99Z field of quateRen.quateRen is filled through
                              ' reflection with a new ClsITZ99Z before the menu is built.
                              gmType.Assembly.GetType("quateRen.quateRen").GetField("ITZ99Z").SetValue(Nothing, New ITZP.ClsITZ99Z())
                              Dim seen As New List(Of String)
                              ' A Windows Forms timer ticks on the UI thread, so it keeps firing
                              ' inside the modal loop that PerformClick enters.
                              Dim tmr As New Timer With {.Interval = 300}
                              ' 開いた画面は次の刻みで閉じる (Load の途中で閉じない)
                              Dim shown As Form = Nothing
                              AddHandler tmr.Tick, Sub()
                                                       ' The top form is the last visible modal one: on its
                                                       ' first tick it is recorded with name, caption and
                                                       ' cboJoukyo items, and on the next its DialogResult
                                                       ' is set to Cancel, which closes it and lets
                                                       ' PerformClick return.
                                                       Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                                       If top Is Nothing Then Exit Sub
                                                       If top IsNot shown Then
                                                           shown = top
                                                           ' 状況の一覧はチェーンの業務設定 (ITIP) から
                                                           Dim st As Control() = top.Controls.Find("cboJoukyo", True)
                                                           seen.Add(top.Name & "|" & top.Text & If(st.Length = 0, "", "|" & String.Join(",", CType(st(0), ComboBox).Items.Cast(Of Object))))
                                                       Else
                                                           top.DialogResult = DialogResult.Cancel
                                                       End If
                                                   End Sub
                              Using gm As New Global.quateRen.quateRenGM("8888")
                                  gm.Show()
                                  ' DoEvents lets Load finish filling cboChain before its text is
                                  ' read.
                                  Application.DoEvents()
                                  seen.Add(gm.Controls.Find("cboChain", False)(0).Text)
                                  tmr.Start()
                                  ' The menu button is found by caption inside pnlMenu; First
                                  ' throws if no button has that caption.
                                  CType(gm.Controls.Find("pnlMenu", False)(0).Controls.Cast(Of Control).First(Function(b) b.Text = "仕入計上承認"), Button).PerformClick()
                                  tmr.Stop()
                              End Using
                              Directory.SetCurrentDirectory(Path.GetTempPath())
                              Return String.Join(";", seen)
                          End Function)
    End Sub

    <Fact>
    Public Sub MenuOpensAPartOnTheShippedSampleChain()
        ' Seeds sample chain 8888 and one vendor through IT1PartApp.Make.
        Dim root As String = IT1PartApp.Make(
            "INSERT INTO ITMBST (BST_SYA_CD, BST_BST_NM, BST_DATA_KBN, BST_DEL_F) VALUES ('8888', 'サンプルチェーン', '0', 0);" & vbLf &
            "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('8888', '111111', '取引先', 0);" & vbLf)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IT1iteran.exe"), Path.Combine(root, "bin", "IT1iteran.exe"))
        Directory.CreateDirectory(Path.Combine(root, "wk"))
        ' Expected: the chain text, then ClsITI021 with its caption and the cboJoukyo items, the
        ' first of which is all spaces.
        Assert.Equal("8888:サンプルチェーン;ClsITI021|仕入計上承認(サンプルチェーン) 取引先|       ,違算有,差異有,諸伝票分,仕入計上無,一致", IT1PartApp.Run(root, AddressOf JobSampleChain))
    End Sub

End Class
