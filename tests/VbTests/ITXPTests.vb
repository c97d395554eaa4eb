' Exercises the ITXP setup menu ClsITX091, the news view ClsITX033 and the quateRenGM menu in app
' folders made by IT1PartApp. Timers poll every 300 ms for the topmost visible modal form, record
' its name or message text and close it, so clicks that open dialogs can return. Each job returns
' one string built from captions, recorded dialogs and, for chain setup, the rows, files and
' registry key it produced.
Imports System.IO
Imports Microsoft.Win32
Imports Xunit

' 080 ITXP 初期導入処理 (ClsITX091: チェーンの設定ファイル登録 / 取引会社登録) とブラウザービュー (ClsITX033)
Public Class ITXPTests

    ' 導入フォルダを選ぶ画面 (ClsITZ015) にフォルダを入れて OK、問い合わせには「はい」、他の画面は名前を控えて閉じる
    Private Shared Function Answerer(ByVal dir As String, ByVal seen As List(Of String)) As Timer
        ' A WinForms timer ticks on the UI thread, so it keeps firing while a modal dialog's
        ' message loop runs; the caller must stop the returned timer.
        Dim tmr As New Timer With {.Interval = 300}
        AddHandler tmr.Tick, Sub()
                                 Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                 If top Is Nothing Then Exit Sub
                                 ' Only the folder dialog gets OK; other ClsIT screens are
                                 ' cancelled, and any other form is taken as a message box and
                                 ' answered Yes.
                                 If top.Name = "ClsITZ015" Then
                                     IT1PartApp.Ctl(top, "txtPath").Text = dir
                                     CType(IT1PartApp.Ctl(top, "btnOK"), Button).PerformClick()
                                 ElseIf top.Name.StartsWith("ClsIT") Then
                                     seen.Add(top.Name)
                                     top.DialogResult = DialogResult.Cancel
                                 Else
                                     seen.Add("MSG " & ITFPTests.MsgText(top))
                                     top.DialogResult = DialogResult.Yes
                                 End If
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    ' チェーン未登録のセッションで Button1 (設定ファイル登録) を二度押す: 二度目は登録済みを問い、置き換える
    Private Shared Sub JobChainSetup()
        ' Builds a setup folder with sysconf.xml pointing WKPATH at root, an ITMSYA.xml with one
        ' BST row for the test's chain and a report file, and starts from a session with no chain
        ' or vendor.
        IT1PartApp.Answer(Function()
                              Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                              Dim chain As String = File.ReadAllText(Path.Combine(root, "chain.txt"))
                              Dim setup As String = Path.Combine(root, "setup")
                              Directory.CreateDirectory(setup)
                              File.WriteAllText(Path.Combine(setup, "sysconf.xml"), "<SYSCONFiguration>" & IT1PartApp.Row("WKPATH", root) & "</SYSCONFiguration>")
                              File.WriteAllText(Path.Combine(setup, "ITMSYA.xml"), "<ITMSYA><BST><BST_SYA_CD>" & chain & "</BST_SYA_CD><BST_TRI_CD /><BST_BST_CD>01</BST_BST_CD><BST_BST_NM>新チェーン</BST_BST_NM><BST_KANA_NM /><BST_PST_CD />" &
                                  "<BST_ADD /><BST_TEL /><BST_FAX /><BST_TAN_NM /><BST_FIL_CHR1 /><BST_FIL_CHR2 /><BST_FIL_NUM1 /><BST_FIL_NUM2>2</BST_FIL_NUM2></BST></ITMSYA>")
                              File.WriteAllText(Path.Combine(setup, "RptITA10A.rpt"), "納品明細")
                              Dim s As ITZP.ClsITZ99Z = ITFPTests.Session()
                              s.p_strChainCD = "" : s.p_strVenderCD = ""
                              s.blnDebug = False
                              Directory.SetCurrentDirectory(Path.Combine(root, "bin"))
                              Dim seen As New List(Of String)
                              Dim tmr As Timer = Answerer(setup, seen)
                              Dim menu As New ITXP.ClsITX091(s)
                              Try
                                  menu.Show()
                                  Dim btn As Button = CType(IT1PartApp.Ctl(menu, "Button1"), Button)
                                  Dim caption As String = btn.Text
                                  ' The second click finds the chain registered and asks; Answerer
                                  ' says Yes, and the single ITMBST row expected shows it was
                                  ' replaced, not added twice.
                                  btn.PerformClick()
                                  btn.PerformClick()
                                  tmr.Stop()
                                  menu.Close()
                                  Dim ds As DataSet = Nothing
                                  s.p_ITZ09D.OpenDataSet(ds, "T", "SELECT BST_BST_NM, BST_TRI_CD, BST_DATA_KBN FROM ITMBST WHERE BST_SYA_CD = '" & chain & "'")
                                  ' Parts: caption, recorded messages, ITMBST rows, sorted file
                                  ' names in conf\chain, whether the report reached rpt\chain, and
                                  ' whether the chain's key exists under HKLM.
                                  Return caption & "|" & String.Join(",", seen) & "|" &
                                      String.Join(",", ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) String.Join("/", r.ItemArray))) & "|" &
                                      String.Join(",", Directory.GetFiles(Path.Combine(root, "conf", chain)).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f)) & "|" &
                                      File.Exists(Path.Combine(root, "rpt", chain, "RptITA10A.rpt")) & "|" &
                                      (Registry.LocalMachine.OpenSubKey("SOFTWARE\EVRIFEN\QUATEREN\" & chain) IsNot Nothing)
                              Finally
                                  Directory.SetCurrentDirectory(Path.GetTempPath())
                                  ' Removes the key so it does not outlive the run; errors such as
                                  ' a missing key are ignored.
                                  Try : Registry.LocalMachine.DeleteSubKey("SOFTWARE\EVRIFEN\QUATEREN\" & chain, False) : Catch : End Try
                              End Try
                          End Function)
    End Sub

    <Fact>
    Public Sub ChainSetupCopiesTheFilesAndRegistersTheChainOnce()
        Dim root As String = IT1PartApp.Make("")
        ' A random 7-digit code starting with 7 keeps each run's chain, conf folder and registry
        ' key apart from earlier runs and from chain 8888.
        Dim chain As String = "7" & New Random().Next(100000, 999999).ToString()
        File.WriteAllText(Path.Combine(root, "chain.txt"), chain)
        Dim r As String = IT1PartApp.Run(root, AddressOf JobChainSetup)
        Assert.Equal("設定ファイル登録|MSG 登録対象のチェーンは、すでにiTERANに登録済みです" & vbCrLf & "チェーン情報の登録を継続してよろしいですか？" & vbCrLf &
                     "(継続した場合、既存のデータの一部が失われる可能性があります)|新チェーン/0000000000/0|ITMSYA.xml,sysconf.xml|True|True", r)
    End Sub

    ' チェーンが選ばれていれば Button1 は取引会社登録: 046 ITEP の取引先設定 (ClsITE051) を開く
    Private Shared Sub JobVendorSetup()
        ' The default session already has a chain, so Button1 reads 取引会社登録 and opens ClsITE051;
        ' message texts are filtered out.
        IT1PartApp.Answer(Function()
                              Dim s As ITZP.ClsITZ99Z = ITFPTests.Session()
                              Dim seen As New List(Of String)
                              Dim tmr As Timer = Answerer("", seen)
                              Dim menu As New ITXP.ClsITX091(s)
                              menu.Show()
                              Dim btn As Button = CType(IT1PartApp.Ctl(menu, "Button1"), Button)
                              Dim caption As String = btn.Text
                              btn.PerformClick()
                              tmr.Stop()
                              menu.Close()
                              Return caption & "|" & String.Join(",", seen.Where(Function(x) x.StartsWith("ClsIT")))
                          End Function)
    End Sub

    <Fact>
    Public Sub VendorSetupOpensTheVendorScreenOfITEP()
        Assert.Equal("取引会社登録|ClsITE051", IT1PartApp.Run(IT1PartApp.Make(""), AddressOf JobVendorSetup))
    End Sub

    ''' <summary>
    ''' Depth-first search through nested controls for the first AxWebBrowser; Nothing if there is
    ''' none.
    ''' </summary>
    Private Shared Function Browser(ByVal parent As Control) As Control
        For Each c As Control In parent.Controls
            If TypeOf c Is AxSHDocVw.AxWebBrowser Then Return c
            Dim d As Control = Browser(c)
            If d IsNot Nothing Then Return d
        Next
        Return Nothing
    End Function

    ' お知らせ・アップデート情報: 設定の ADDRESS にチェーン・取引先・日付・版 (点なし) を付けて開く
    Private Shared Sub JobNews()
        ' Version 3.1.0 shows up as VERSION=310 and newDate as INFO_DATE=20261214; the URL is cut
        ' before &R= so only the part built from session and date is compared.
        IT1PartApp.Answer(Function()
                              Dim s As ITZP.ClsITZ99Z = ITFPTests.Session()
                              s.p_strVerNo = "3.1.0"
                              Using f As New ITXP.ClsITX033(s)
                                  f.newDate = "20261214"
                                  f.Show()
                                  Dim url As String = Browser(f).Text
                                  Return f.Text & "|" & url.Substring(0, url.IndexOf("&R="))
                              End Using
                          End Function)
    End Sub

    <Fact>
    Public Sub NewsViewOpensTheAddressWithTheSessionQuery()
        Assert.Equal("お知らせ・アップデート情報(チェーン) 取引先|http://127.0.0.1/quateren/info.aspx?SYA_CODE=8888&TORI_CODE=111111&INFO_DATE=20261214&VERSION=310",
                     IT1PartApp.Run(IT1PartApp.Make(""), AddressOf JobNews))
    End Sub

    ' quateRenGM (IT1iteran.exe の現場版メニュー) を開き、ボタンを表示名で押す。開いたモーダル画面の名前 (初期導入処理は
    ' Button1 の表示も) とメッセージの本文を集めて閉じる。root\bin にメニューのプログラムを置いてから動かす
    Friend Shared Function PressMenu(ByVal ParamArray captions() As String) As String
        ' Puts a new ClsITZ99Z into the shared ITZ99Z field of quateRen.quateRen by reflection
        ' before the menu is created.
        Dim gmType As Type = GetType(Global.quateRen.quateRenGM)
        gmType.Assembly.GetType("quateRen.quateRen").GetField("ITZ99Z").SetValue(Nothing, New ITZP.ClsITZ99Z())
        Dim seen As New List(Of String)
        Dim pending As Form = Nothing
        Dim tmr As New Timer With {.Interval = 300}
        AddHandler tmr.Tick, Sub()
                                 Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                 ' A form is handled only when it is top on two ticks in a row:
                                 ' the first sighting goes into pending and the next tick acts, so
                                 ' each dialog is handled one interval after it appears.
                                 If top Is Nothing OrElse top IsNot pending Then pending = top : Exit Sub
                                 pending = Nothing
                                 ' For ClsITX091 the Button1 caption is recorded as well, since it
                                 ' shows which setup mode the menu opened; every handled form is
                                 ' then cancelled.
                                 If top.Name = "ClsITX091" Then
                                     seen.Add(top.Name & ":" & IT1PartApp.Ctl(top, "Button1").Text)
                                 Else
                                     seen.Add(If(top.Name.StartsWith("ClsIT"), top.Name, "MSG " & ITFPTests.MsgText(top)))
                                 End If
                                 top.DialogResult = DialogResult.Cancel
                             End Sub
        tmr.Start()
        Using gm As New Global.quateRen.quateRenGM()
            gm.Show()
            Dim pnl As Control = gm.Controls.Find("pnlMenu", False)(0)
            For Each c As String In captions
                ' Buttons are matched by their text inside pnlMenu; First throws when a caption is
                ' missing.
                CType(pnl.Controls.Cast(Of Control).First(Function(b) b.Text = c), Button).PerformClick()
            Next
        End Using
        tmr.Stop()
        Return String.Join(",", seen)
    End Function

    Friend Shared Function MenuApp(ByVal sql As String) As String
        Dim root As String = IT1PartApp.Make(sql)
        ' Copies IT1iteran.exe from the test's base folder into root\bin so the menu program sits
        ' beside the app.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IT1iteran.exe"), Path.Combine(root, "bin", "IT1iteran.exe"))
        Return root
    End Function

    Private Const Chain As String = "INSERT INTO ITMBST (BST_SYA_CD, BST_BST_NM, BST_DATA_KBN, BST_DEL_F) VALUES ('8888', 'サンプルチェーン', '0', 0);"

    ' メニューの初期導入処理: チェーンの無い DB では設定ファイル登録、チェーンはあっても取引先が無ければ取引会社登録として開く
    Private Shared Sub JobMenuSetup()
        IT1PartApp.Answer(Function() PressMenu("初期導入処理"))
    End Sub

    <Fact>
    Public Sub MenuOpensTheSetupWithoutAChainOrVendor()
        Assert.Equal("ClsITX091:設定ファイル登録", IT1PartApp.Run(MenuApp(""), AddressOf JobMenuSetup))
        ' An empty database gives setting file registration; once Chain adds chain 8888 but no
        ' supplier exists, the same button becomes vendor registration.
        Assert.Equal("ClsITX091:取引会社登録", IT1PartApp.Run(MenuApp(Chain), AddressOf JobMenuSetup))
    End Sub

    ' メニューのホームページ (ClsITX032) とお知らせ・アップデート情報 (ClsITX033) の行は、選んだチェーン・取引先でそれぞれの画面を開く
    Private Shared Sub JobMenuBrowsers()
        IT1PartApp.Answer(Function() PressMenu("ホームページ", "お知らせ・アップデート情報"))
    End Sub

    <Fact>
    Public Sub MenuOpensTheBrowserViews()
        ' Adds supplier 111111 to chain 8888 so both browser screens open for a chosen chain and
        ' supplier.
        Assert.Equal("ClsITX032,ClsITX033",
                     IT1PartApp.Run(MenuApp(Chain & vbLf & "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('8888', '111111', '取引先', 0);"), AddressOf JobMenuBrowsers))
    End Sub

End Class
