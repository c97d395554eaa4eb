' Drives the ITFP maintenance screens through Windows Forms and checks what they write to tables
' and to the XML files under conf. Each Fact passes a job to IT1PartApp.Run together with a root
' built by IT1PartApp.Make, seeded with SQL or with nothing. The job's lambda returns one string,
' with parts separated by '|' and items by ',', and the Fact compares it whole. Screens and
' message boxes open modally and block the calling code. So before each action a 300 ms Windows
' Forms timer (Closer, Drive or an inline copy) is started to find the innermost dialog, record it
' in a shared list and answer it. The timer is stopped once the blocking call returns.
Imports System.IO
Imports Xunit

' 009/074 ITFP 運用保守: メニュー ClsITF000 の画面、データ整理、退避・復元
Public Class ITFPTests

    ' 開いたモーダル画面の名前 (メッセージは "MSG 本文") を集めて閉じる
    Friend Shared Function Closer(ByVal seen As List(Of String)) As Timer
        ' Each tick takes the last open form that is both modal and visible, which is the
        ' innermost dialog. Setting DialogResult to Cancel closes that modal form, so the
        ' ShowDialog call that opened it returns. Screens named "ClsIT..." are recorded by name
        ' and anything else as "MSG " plus its body, so screens and messages can be told apart in
        ' one list. The caller must Stop the returned timer.
        Dim tmr As New Timer With {.Interval = 300}
        AddHandler tmr.Tick, Sub()
                                 Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                 If top Is Nothing Then Exit Sub
                                 seen.Add(If(top.Name.StartsWith("ClsIT"), top.Name, "MSG " & MsgText(top)))
                                 top.DialogResult = DialogResult.Cancel
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    ' Mono の MessageBox の本文
    Friend Shared Function MsgText(ByVal f As Form) As String
        ' The private instance field msgbox_text is read through reflection. If the form's type
        ' has no such field, GetField returns Nothing and the form's Text (its title) is used
        ' instead, so any modal form yields some string.
        Dim fld As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Return If(fld Is Nothing, f.Text, CStr(fld.GetValue(f)))
    End Function

    ' 出荷するサンプルチェーン 8888 の設定 (sysconf.xml ほか) のセッション
    Friend Shared Function Session() As ITZP.ClsITZ99Z
        ' Takes no chain argument, unlike IT1PartApp.Session(chain), which the 5555 and 7777 tests
        ' below use; the conf paths read by these jobs are under conf/8888.
        Return IT1PartApp.Session()
    End Function

    ' メニューの各ボタンが開く画面
    Private Shared Sub JobMenu()
        ' Clicks the six buttons in order and records each caption before its click. A button
        ' opens its screen modally, so PerformClick returns only after Closer has cancelled that
        ' screen. The expected result therefore lists the screens in button order.
        IT1PartApp.Answer(Function()
                              Dim s As ITZP.ClsITZ99Z = Session()
                              Dim seen As New List(Of String)
                              ' Exceptions thrown on the UI thread during the clicks are recorded
                              ' as "ERR ..." entries. A failing screen then shows up as a mismatch
                              ' in the asserted string instead of escaping the message loop.
                              AddHandler Application.ThreadException, Sub(o, ev) seen.Add("ERR " & ev.Exception.ToString)
                              Dim tmr As Timer = Closer(seen)
                              Dim menu As New ITFP.ClsITF000(s)
                              menu.Show()
                              ' Lets pending messages such as the menu's load and paint be
                              ' processed before the buttons are fetched and clicked.
                              Application.DoEvents()
                              Dim caps As New List(Of String)
                              For Each b As String In {"Button1", "Button2", "Button3", "Button4", "Button5", "Button6"}
                                  Dim btn As Button = CType(IT1PartApp.Ctl(menu, b), Button)
                                  caps.Add(btn.Text)
                                  btn.PerformClick()
                                  Application.DoEvents()
                              Next
                              tmr.Stop()
                              menu.Close()
                              ' Menu title, then the captions, then the screens seen. With nothing
                              ' unexpected, seen holds only screen names.
                              Return menu.Text & "|" & String.Join(",", caps) & "|" & String.Join(",", seen)
                          End Function)
    End Sub

    <Fact>
    Public Sub MenuOpensTheMaintenanceScreens()
        ' Button4 (ClsITF070 の名で呼ばれていた通信起動) は ClsITF060、Button5 は表の退避・復元 ClsITF051。帳票設定 (ClsITF031) はチェーンの帳票の一覧 (sysconf の REPORT の行) で開く
        Assert.Equal("運用保守(チェーン) 取引先|送受信先設定,システム設定,帳票設定,通信起動,データ退避・復元,入出力レイアウト設定|" &
                     "ClsITF010,ClsITF021,ClsITF031,ClsITF060,ClsITF051,ClsITF041",
                     IT1PartApp.Run(IT1PartApp.Make(""), AddressOf JobMenu))
    End Sub

    ''' <summary>
    ''' Two slips for chain 8888 and vendor 111111, each with one header row in ITTDNH and one
    ''' detail row in ITTDNM. DEN00001 is delivered 20260110 with quantity 12, and DEN00009 is
    ''' delivered 20260111 with quantity 1. The purge and backup tests depend on these two dates
    ''' sitting on either side of 2026/01/10.
    ''' </summary>
    Private Const Slips As String =
        "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_DEL_F) VALUES ('8888', '111111', 'B', 'G', 'M', 20260110, 'DEN00001', 0, 0);" & vbLf &
        "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_DEL_F) VALUES ('8888', '111111', 'B', 'G', 'M', 20260111, 'DEN00009', 0, 0);" & vbLf &
        "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_TRI_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_JAN_CD, DNM_SU, DNM_DEL_F) VALUES ('8888', '111111', 'B', 'G', 'M', 20260110, 'DEN00001', 0, 1, '4901234567894', 12, 0);" & vbLf &
        "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_TRI_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_JAN_CD, DNM_SU, DNM_DEL_F) VALUES ('8888', '111111', 'B', 'G', 'M', 20260111, 'DEN00009', 0, 1, '4900000000000', 1, 0);" & vbLf

    ''' <summary>
    ''' Runs sql into a DataSet table named "T" and flattens it. Cells are joined with '/' and rows
    ''' with ','. For example, a row ("DEN00009", "4900000000000") becomes "DEN00009/4900000000000",
    ''' and an empty result becomes "".
    ''' </summary>
    Private Shared Function Rows(ByVal s As ITZP.ClsITZ99Z, ByVal sql As String) As String
        Dim ds As DataSet = Nothing
        s.p_ITZ09D.OpenDataSet(ds, "T", sql)
        Return String.Join(",", ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) String.Join("/", r.ItemArray)))
    End Function

    ' データ整理 (ClsITF021 の「データ整理」が呼ぶ ClsITF022.SubmitDelete): 保存期限の日までの伝票を消す
    Private Shared Sub JobPurge()
        ' ClsITF022 is used without its screen. Both keep dates are set as properties, and
        ' SubmitDelete receives the current time as a string. With the data keep date 2026/01/10,
        ' DEN00001 (20260110) goes from both header and detail tables. DEN00009 (20260111) stays,
        ' so each query returns only DEN00009.
        IT1PartApp.Answer(Function()
                              Dim s As ITZP.ClsITZ99Z = Session()
                              Dim seen As New List(Of String)
                              Dim tmr As Timer = Closer(seen)
                              Dim f022 As New ITFP.ClsITF022(s, New ITFP.ClsITF099)
                              f022.strDataSave = "2026/01/10"
                              f022.strLogSave = "2026/01/01"
                              Dim ok As Boolean = f022.SubmitDelete("2026/12/14 10:00:00")
                              tmr.Stop()
                              ' seen is joined directly in front of ok with no separator. Any
                              ' message shown during the purge would therefore come before "True"
                              ' and fail the assertion.
                              Return String.Join(",", seen) & ok & "|" & Rows(s, "SELECT DNH_DEN_NO FROM ITTDNH") & "|" & Rows(s, "SELECT DNM_DEN_NO, DNM_JAN_CD FROM ITTDNM")
                          End Function)
    End Sub

    <Fact>
    Public Sub PurgeDeletesTheSlipsUpToTheKeepDate()
        Assert.Equal("True|DEN00009|DEN00009/4900000000000", IT1PartApp.Run(IT1PartApp.Make(Slips), AddressOf JobPurge))
    End Sub

    ' 退避・復元 (ClsITF051 が呼ぶ ClsITF052 / ClsITF053): 表ごとの XML に書き出し (行の無い表はスキーマだけの .xsd)、消えた行を読み戻す
    Private Shared Sub JobBackupRestore()
        ' The backup folder is created under the test root held in the AppDomain data slot "root".
        ' Every table is exported, one detail row is then deleted, and InportAllData must bring it
        ' back. The ordered query expects DEN00001/12 next to DEN00009/1, with no duplicate of the
        ' row that was never deleted.
        IT1PartApp.Answer(Function()
                              Dim s As ITZP.ClsITZ99Z = Session()
                              Dim dir As String = Path.Combine(CStr(AppDomain.CurrentDomain.GetData("root")), "backup")
                              Directory.CreateDirectory(dir)
                              Dim seen As New List(Of String)
                              Dim tmr As Timer = Closer(seen)
                              Dim f052 As New ITFP.ClsITF052(s, New ITFP.ClsITF099) With {.strExportPath = dir}
                              Dim exported As Boolean = f052.ExportAllData()
                              ' Only the detail row of DEN00001 is removed; its header row stays,
                              ' so the restore faces a table that is partly intact.
                              s.p_ITZ09D.Execute("DELETE FROM ITTDNM WHERE DNM_DEN_NO = 'DEN00001'")
                              Dim f053 As New ITFP.ClsITF053(s, New ITFP.ClsITF099) With {.strInportPath = dir}
                              Dim imported As Boolean = f053.InportAllData()
                              tmr.Stop()
                              Return String.Join(",", seen) & exported & "|" & File.Exists(Path.Combine(dir, "ITMCOP.xsd")) & "|" & imported & "|" &
                                  Rows(s, "SELECT DNM_DEN_NO, DNM_SU FROM ITTDNM ORDER BY DNM_DEN_NO")
                          End Function)
    End Sub

    <Fact>
    Public Sub BackupWritesTablesAndRestoreReadsThemBack()
        Assert.Equal("True|True|True|DEN00001/12,DEN00009/1", IT1PartApp.Run(IT1PartApp.Make(Slips), AddressOf JobBackupRestore))
    End Sub

    ' 利用者のマウスの一回のクリック (左ボタンの押し・離し) をリンクの文字の上に送る。Mono が MS UI Gothic の代わりに使う
    ' フォントは行が高く、設計の高さ (16) ではリンクの文字の領域ができないので、Windows と同じく文字が収まる高さにする
    Friend Shared Sub ClickLink(ByVal lnk As LinkLabel)
        lnk.Height = lnk.PreferredHeight
        ' WndProc is protected on Control, so it is fetched through reflection and invoked on the
        ' link. The messages then go through the control's own mouse handling, as a real click
        ' would, rather than straight to a Click handler. Reading lnk.Handle gives the window
        ' handle the messages carry.
        Dim wnd As Reflection.MethodInfo = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        ' 0x201 and 0x202 are the Win32 left-button down and up messages, and wParam 1 marks the
        ' left button as held. lParam packs y in the high word and x in the low word. For a link
        ' 20 pixels high, y = 10 and lParam = (10 << 16) Or 4 = 655364, a point 4 pixels in and
        ' halfway down.
        For Each msg As Integer In {&H201, &H202}
            wnd.Invoke(lnk, New Object() {Message.Create(lnk.Handle, msg, New IntPtr(1), New IntPtr((lnk.Height \ 2) << 16 Or 4))})
        Next
    End Sub

    ' データ退避・復元 (ClsITF051) の「参照」リンクを一度クリックする
    Private Shared Sub JobBrowseOnce()
        ' Closer records every modal form that opens during the click. The expected single entry
        ' ClsITZ015 means a second dialog or a message box from the same click would show up as an
        ' extra entry.
        IT1PartApp.Answer(Function()
                              Dim seen As New List(Of String)
                              Dim tmr As Timer = Closer(seen)
                              Dim f051 As New ITFP.ClsITF051(Session(), New ITFP.ClsITF099)
                              f051.Show()
                              Application.DoEvents()
                              ClickLink(CType(IT1PartApp.Ctl(f051, "lnkPath"), LinkLabel))
                              tmr.Stop()
                              f051.Close()
                              Return String.Join(",", seen)
                          End Function)
    End Sub

    <Fact>
    Public Sub BrowseLinkOpensTheFolderDialogOnce()
        ' 一度のクリックでフォルダの選択 (ClsITZ015) は一度だけ開く
        Assert.Equal("ClsITZ015", IT1PartApp.Run(IT1PartApp.Make(""), AddressOf JobBrowseOnce))
    End Sub

    ' 取引先の退避・復元 (ClsITF052.ExportData / ClsITF053.InportData): 商品マスタの他チェーンの行はそのまま
    Private Shared Sub JobRestoreKeepsOtherChains()
        ' Export is followed immediately by import with nothing deleted in between. The fixture
        ' has ITMSHO rows for chain 8888 (vendor 111111) and chain 7777 (vendor 222222). The
        ' result, ordered by chain, must still hold exactly one row per chain: a restore that
        ' duplicated or dropped either row would change the string.
        IT1PartApp.Answer(Function()
                              Dim s As ITZP.ClsITZ99Z = Session()
                              Dim dir As String = Path.Combine(CStr(AppDomain.CurrentDomain.GetData("root")), "backup")
                              Directory.CreateDirectory(dir)
                              Dim seen As New List(Of String)
                              Dim tmr As Timer = Closer(seen)
                              Dim exported As Boolean = New ITFP.ClsITF052(s, New ITFP.ClsITF099) With {.strExportPath = dir}.ExportData()
                              Dim imported As Boolean = New ITFP.ClsITF053(s, New ITFP.ClsITF099) With {.strInportPath = dir}.InportData()
                              tmr.Stop()
                              Return String.Join(",", seen) & exported & "|" & imported & "|" &
                                  Rows(s, "SELECT SHO_SYA_CD, SHO_JAN_CD FROM ITMSHO ORDER BY SHO_SYA_CD")
                          End Function)
    End Sub

    <Fact>
    Public Sub RestoreOfOneVendorKeepsOtherChainsProductsOnce()
        Dim sql As String = "INSERT INTO ITMSHO (SHO_SYA_CD, SHO_TRI_CD, SHO_JAN_CD, SHO_SHO_NM, SHO_IRISU, SHO_GEN_TAN, SHO_BAI_TAN, SHO_OPT_TAN, SHO_ADD_KBN, SHO_UPD_KBN, SHO_DEL_F) VALUES ('8888', '111111', '4901234567894', 'A', 1, 0, 0, 0, 0, 0, 0);" & vbLf &
                            "INSERT INTO ITMSHO (SHO_SYA_CD, SHO_TRI_CD, SHO_JAN_CD, SHO_SHO_NM, SHO_IRISU, SHO_GEN_TAN, SHO_BAI_TAN, SHO_OPT_TAN, SHO_ADD_KBN, SHO_UPD_KBN, SHO_DEL_F) VALUES ('7777', '222222', '4900000000001', 'B', 1, 0, 0, 0, 0, 0, 0);" & vbLf
        Assert.Equal("True|True|7777/4900000000001,8888/4901234567894", IT1PartApp.Run(IT1PartApp.Make(sql), AddressOf JobRestoreKeepsOtherChains))
    End Sub

    ' データ整理の前の mdb の退避 (ClsITF021.getMDBBackup): 3 世代あれば最初に作られたものを消してから写す
    Private Shared Sub JobMdbBackup()
        ' The MDB backups are made under wk/backup/mdb_backup in the test root.
        IT1PartApp.Answer(Function()
                              Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                              Dim backup As String = Path.Combine(root, "wk", "backup", "mdb_backup")
                              ' The generations are created in the order 0b, 0a, 0c, which is not
                              ' their alphabetical order. They are created 1.1 s apart so their
                              ' creation times differ by more than a second. The expected
                              ' 0a_MDB,0c_MDB among three directories shows that 0b_MDB, the first
                              ' created, was removed, not the alphabetically first 0a_MDB.
                              For Each d As String In {"0b_MDB", "0a_MDB", "0c_MDB"}
                                  Directory.CreateDirectory(Path.Combine(backup, d))
                                  Threading.Thread.Sleep(1100)
                              Next
                              Dim f021 As New ITFP.ClsITF021(Session(), New ITFP.ClsITF099)
                              ' getMDBBackup is called by name through IT1PartApp.Invoke, and its
                              ' returned object goes into the result as is; the assertion expects
                              ' True.
                              Dim ok As Object = IT1PartApp.Invoke(f021, "getMDBBackup")
                              ' Names are sorted so the result does not depend on enumeration
                              ' order. The remaining two old names come first, and the directory
                              ' that sorts last must hold quateren.mdb.
                              Dim dirs As String() = Directory.GetDirectories(backup).Select(Function(d) Path.GetFileName(d)).OrderBy(Function(d) d).ToArray()
                              Return ok & "|" & String.Join(",", dirs.Take(2)) & "|" & dirs.Length & "|" & File.Exists(Path.Combine(backup, dirs.Last(), "quateren.mdb"))
                          End Function)
    End Sub

    <Fact>
    Public Sub MdbBackupKeepsThreeGenerationsDroppingTheOldest()
        Assert.Equal("True|0a_MDB,0c_MDB|3|True", IT1PartApp.Run(IT1PartApp.Make(""), AddressOf JobMdbBackup))
    End Sub

    ' 送受信先設定 (ClsITF010): 取引先の行が無ければチェーンの既定 (DUMMY) を出し、保存で取引先の行を足す
    Private Shared Sub JobDestination()
        ' Uses its own timer instead of Closer because the save confirmation must be answered Yes
        ' for the save to proceed. Messages are recorded by body alone, without the "MSG " prefix.
        IT1PartApp.Answer(Function()
                              Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                              Dim s As ITZP.ClsITZ99Z = Session()
                              Dim seen As New List(Of String)
                              Dim tmr As New Timer With {.Interval = 300}
                              AddHandler tmr.Tick, Sub()
                                                       Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                                       If top Is Nothing Then Exit Sub
                                                       seen.Add(MsgText(top))
                                                       top.DialogResult = DialogResult.Yes
                                                   End Sub
                              tmr.Start()
                              Dim f010 As New ITFP.ClsITF010(s, New ITFP.ClsITF099)
                              f010.Show()
                              Dim prt As ComboBox = CType(IT1PartApp.Ctl(f010, "cbo_PRT_NO"), ComboBox)
                              ' The index shown before any change, for a vendor with no CFTRN row
                              ' of its own. The assertion expects 1, the value of the DUMMY row.
                              Dim shown As Integer = prt.SelectedIndex
                              prt.SelectedIndex = 3
                              Dim bar As ToolBar = CType(IT1PartApp.Ctl(f010, "ctlToolBar"), ToolBar)
                              ' Toolbar button 1 saves; its expected message is the save
                              ' confirmation. ToolBarButton offers no PerformClick, so the form's
                              ' toolbar handler is invoked by name with a synthesized click event
                              ' for that button.
                              IT1PartApp.Invoke(f010, "ctlToolBar_ButtonClick", bar, New ToolBarButtonClickEventArgs(bar.Buttons(1)))
                              tmr.Stop()
                              Dim ds As New DataSet
                              ds.ReadXml(Path.Combine(root, "conf", "8888", "CFTRN.xml"))
                              ' IsDisposed being True shows the screen closed itself after saving.
                              ' CFTRN rows are reported as vendor/protocol: the DUMMY row keeps 1
                              ' and a 111111 row with 3 is added.
                              Return shown & "|" & String.Join(",", seen) & "|" & f010.IsDisposed & "|" &
                                  String.Join(",", ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("CF010_TRI_CD") & "/" & r("CF010_PRT_NO")))
                          End Function)
    End Sub

    <Fact>
    Public Sub DestinationSettingsSaveTheVendorsProtocol()
        Assert.Equal("1|画面内容を設定ファイルに保存します。宜しいですか|True|DUMMY/1,111111/3", IT1PartApp.Run(IT1PartApp.Make(""), AddressOf JobDestination))
    End Sub

    ' 入出力レイアウト設定 (ClsITF041): 受信 CSV のファイル構成を読み (無ければ新規)、そのまま保存する
    Private Shared Sub JobLayout()
        ' The receive and CSV radio buttons are checked, then toolbar buttons 1 and 3 are pressed
        ' in that order. Only one confirmation, answered Yes, is expected across both presses.
        IT1PartApp.Answer(Function()
                              Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                              Dim s As ITZP.ClsITZ99Z = Session()
                              Dim seen As New List(Of String)
                              Dim tmr As New Timer With {.Interval = 300}
                              AddHandler tmr.Tick, Sub()
                                                       Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                                       If top Is Nothing Then Exit Sub
                                                       seen.Add(MsgText(top))
                                                       top.DialogResult = DialogResult.Yes
                                                   End Sub
                              tmr.Start()
                              Dim f041 As New ITFP.ClsITF041(s, New ITFP.ClsITF099)
                              f041.Show()
                              CType(IT1PartApp.Ctl(f041, "rdoRcv"), RadioButton).Checked = True
                              CType(IT1PartApp.Ctl(f041, "rdoCsv"), RadioButton).Checked = True
                              Dim bar As ToolBar = CType(IT1PartApp.Ctl(f041, "ctlToolBar"), ToolBar)
                              IT1PartApp.Invoke(f041, "ctlToolBar_ButtonClick", bar, New ToolBarButtonClickEventArgs(bar.Buttons(1)))
                              IT1PartApp.Invoke(f041, "ctlToolBar_ButtonClick", bar, New ToolBarButtonClickEventArgs(bar.Buttons(3)))
                              tmr.Stop()
                              Dim saved As String() = {Path.Combine(root, "conf", "8888", "CJYFMT.xml")}
                              Dim ds As New DataSet
                              ds.ReadXml(saved(0))
                              ' The root path in message texts is replaced by <root> so the
                              ' expected string does not depend on where the root lives. Only rows
                              ' with KEY1 = FILE are reported, as KEY2=VALUE pairs in file order.
                              Return String.Join(",", seen).Replace(root, "<root>") & "|" & Path.GetFileName(saved(0)) & "|" &
                                  String.Join(",", ds.Tables(0).Rows.Cast(Of DataRow).Where(Function(r) CStr(r("KEY1")) = "FILE").Select(Function(r) r("KEY2") & "=" & r("VALUE")))
                          End Function)
    End Sub

    <Fact>
    Public Sub LayoutSettingsSaveTheFileLayout()
        ' サンプルチェーンの受注データ出力のファイル構成 (CJYFMT) を読み、出荷した識別子の位置と改行コードのまま CSV で保存する
        Assert.Equal("画面内容を設定ファイルに保存します。宜しいですか|CJYFMT.xml|FORMAT=CSV,BASELEN=0,IDTPOS=1,IDTLEN=0,IDTLINE=CRLF",
                     IT1PartApp.Run(IT1PartApp.Make(""), AddressOf JobLayout))
    End Sub

    ' レコード構成 (ClsITF042) をメニューの「入出力レイアウト設定」(ClsITF041) の明細のリンクから: 出荷するレイアウト (chain の file) の
    ' 項目名を一つ (1 行目、識別子の項目) 変えて保存する。ほかの項目名と結合列は出荷したまま残り、041 が読んだ識別子の位置が入る
    Private Shared Function EditLayout(ByVal chain As String, ByVal radios() As String, ByVal file As String) As String
        Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
        Dim seen As New List(Of String)
        Dim tmr As New Timer With {.Interval = 300}
        AddHandler tmr.Tick, Sub()
                                 Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                 If top Is Nothing Then Exit Sub
                                 ' The tick handler works as a small state machine keyed on
                                 ' seen.Count. The first ClsITF041 gets its radio buttons, a
                                 ' display press and the detail-link click. The ClsITF042 that
                                 ' follows gets its first name changed and is saved. Messages are
                                 ' answered Yes. Any other screen, including ClsITF041 again once
                                 ' ClsITF042 has closed, is cancelled. The expected order is
                                 ' therefore ClsITF041, ClsITF042, the confirmation, ClsITF041.
                                 If top.Name = "ClsITF041" AndAlso seen.Count = 0 Then
                                     seen.Add(top.Name)
                                     For Each r As String In radios
                                         CType(IT1PartApp.Ctl(top, r), RadioButton).Checked = True
                                     Next
                                     Press(top, 1)
                                     ' The link click is posted with BeginInvoke, so the layout
                                     ' editor opens after this tick handler has returned rather
                                     ' than inside it.
                                     top.BeginInvoke(Sub() IT1PartApp.Invoke(top, "LinkLabel_Click", IT1PartApp.Ctl(top, "lnkDMRecset"), EventArgs.Empty))
                                 ElseIf top.Name = "ClsITF042" AndAlso seen.Count = 1 Then
                                     seen.Add(top.Name)
                                     IT1PartApp.Ctl(top, "txtName1").Text = "識別子"
                                     ' The save is posted the same way, so its confirmation is
                                     ' answered by a later tick.
                                     top.BeginInvoke(Sub() Press(top, 1))
                                 ElseIf Not top.Name.StartsWith("ClsIT") Then
                                     seen.Add(MsgText(top))
                                     top.DialogResult = DialogResult.Yes
                                 Else
                                     seen.Add(top.Name)
                                     top.DialogResult = DialogResult.Cancel
                                 End If
                             End Sub
        tmr.Start()
        Dim s As ITZP.ClsITZ99Z = IT1PartApp.Session(chain)
        Dim rows() As DataRow = Nothing   ' 版 (STD / NSK) は起動 (ITJP) と同じく sysconf の VERSION
        If s.p_ITZ09E.GetConfInfo("VERSION", s.p_ITZ09E.p_dsSysConf.Tables(0), rows) Then s.p_strVersion = CStr(rows(0)("VALUE"))
        Dim menu As New ITFP.ClsITF000(s)
        menu.Show()
        ' Button6 opens ClsITF041 modally, so PerformClick returns only after the timer has closed
        ' the whole chain of dialogs.
        CType(IT1PartApp.Ctl(menu, "Button6"), Button).PerformClick()
        tmr.Stop()
        menu.Close()
        Dim ds As New DataSet
        ds.ReadXml(Path.Combine(root, "conf", chain, file & ".xml"))
        ' Rows with KEY1 RECORD hold record-level values such as IDTPOS. The others describe
        ' columns, with KEY2 naming the column (C01, C02, ...) and KEY3 saying whether VALUE is
        ' its NAME or its BINDCOL.
        Dim cols As IEnumerable(Of DataRow) = ds.Tables(0).Rows.Cast(Of DataRow).Where(Function(r) CStr(r("KEY1")) <> "RECORD")
        ' Column names as KEY2=VALUE, then the bound columns, then the record's IDTPOS. In the
        ' expected results the first BINDCOL value is empty, giving the leading ','.
        Return String.Join(",", seen) & "|" &
            String.Join(",", cols.Where(Function(r) CStr(r("KEY3")) = "NAME").Select(Function(r) r("KEY2") & "=" & r("VALUE"))) & "|" &
            String.Join(",", cols.Where(Function(r) CStr(r("KEY3")) = "BINDCOL").Select(Function(r) r("VALUE"))) & "|" &
            CStr(ds.Tables(0).Select("KEY1 = 'RECORD' AND KEY2 = 'IDTPOS'")(0)("VALUE"))
    End Function

    Private Shared Sub JobRecordLayout()
        ' Chain 8888, receive, CSV; the detail layout file is CJYRLDM.
        IT1PartApp.Answer(Function() EditLayout("8888", {"rdoRcv", "rdoCsv"}, "CJYRLDM"))
    End Sub

    <Fact>
    Public Sub RecordLayoutSavesAShippedLayout()
        ' 受信 CSV の明細 (8888 の CJYRLDM)
        Assert.Equal("ClsITF041,ClsITF042,画面内容を設定ファイルに保存します。宜しいですか,ClsITF041|" &
                     "C01=識別子,C02=店コード,C03=伝票番号,C04=納品日,C05=行番号,C06=JANコード,C07=商品名,C08=数量|" &
                     ",DNH_MSE_CD,DNH_DEN_NO,DNH_NOU_DT,DNM_GYO_NO,DNM_JAN_CD,DNM_SHO_NM,DNM_SU|1",
                     IT1PartApp.Run(IT1PartApp.Make(""), AddressOf JobRecordLayout))
    End Sub

    ' 入出力レイアウト設定 (ClsITF041) で受信 CSV を表示し、明細の「編集」リンクを一度クリックする
    Private Shared Sub JobRecordLinkOnce()
        ' Unlike EditLayout, this drives ClsITF041 directly and gives the detail link a real click
        ' through ClickLink. Press(f041, 1) displays the chosen layout before the click.
        IT1PartApp.Answer(Function()
                              Dim seen As New List(Of String)
                              Dim tmr As Timer = Closer(seen)
                              Dim f041 As New ITFP.ClsITF041(Session(), New ITFP.ClsITF099)
                              f041.Show()
                              CType(IT1PartApp.Ctl(f041, "rdoRcv"), RadioButton).Checked = True
                              CType(IT1PartApp.Ctl(f041, "rdoCsv"), RadioButton).Checked = True
                              Press(f041, 1)
                              Application.DoEvents()
                              ClickLink(CType(IT1PartApp.Ctl(f041, "lnkDMRecset"), LinkLabel))
                              tmr.Stop()
                              f041.Close()
                              Return String.Join(",", seen)
                          End Function)
    End Sub

    <Fact>
    Public Sub RecordLinkOpensTheLayoutEditorOnce()
        ' 一度のクリックでレコード構成 (ClsITF042) は一度だけ開く
        Assert.Equal("ClsITF042", IT1PartApp.Run(IT1PartApp.Make(""), AddressOf JobRecordLinkOnce))
    End Sub

    Private Shared Sub JobFixedRecordLayout()
        ' Chain 7777, receive, fixed length, inline; the detail layout file is FJIRLDM.
        IT1PartApp.Answer(Function() EditLayout("7777", {"rdoRcv", "rdoFix", "rdoIn"}, "FJIRLDM"))
    End Sub

    <Fact>
    Public Sub RecordLayoutSavesAShippedFixedLayout()
        ' 固定長では識別子の位置と長さの項目に固定値が要る: NSK のチェーン 7777 の連携データ (インライン受信) の明細 FJIRLDM
        Assert.Equal("ClsITF041,ClsITF042,画面内容を設定ファイルに保存します。宜しいですか,ClsITF041|" &
                     "C00=識別子,C01=行番号,C02=商品コード,C03=JANコード,C04=数量,C05=原単価,C06=原価金額,C07=変非区分,C08=製造日,C09=賞味期限|" &
                     ",DSM_GYO_NO,DSM_SHO_CD,DSM_JAN_CD,DSM_SU,DSM_GEN_TAN,DSM_GEN_GAK,DSM_HYM_KBN,DSM_SSZ_DT,DSM_SHO_DT|1",
                     IT1PartApp.Run(IT1PartApp.Make(""), AddressOf JobFixedRecordLayout))
    End Sub

    ' システム設定 (ClsITF021): 保存で伝票採番 (ITMSAI) と iTERAN の設定 (quateRen.xml: ログ期間、お知らせ表示) を書く
    Private Shared Sub JobSystemSettings()
        ' Answers every message with Yes so the save goes through, recording message bodies only.
        IT1PartApp.Answer(Function()
                              Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                              Dim s As ITZP.ClsITZ99Z = Session()
                              Dim seen As New List(Of String)
                              Dim tmr As New Timer With {.Interval = 300}
                              AddHandler tmr.Tick, Sub()
                                                       Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                                       If top Is Nothing Then Exit Sub
                                                       seen.Add(MsgText(top))
                                                       top.DialogResult = DialogResult.Yes
                                                   End Sub
                              tmr.Start()
                              Dim f021 As New ITFP.ClsITF021(s, New ITFP.ClsITF099)
                              f021.Show()
                              ' Each "name=value" item sets the Text of the control with that
                              ' name. For example, "numNextDEN_NO=5" puts "5" into numNextDEN_NO.
                              For Each v As String In "numGEN_YEAR=2020 numDATA_TERM=6 numLOG_TERM=3 numDEN_MIN=1 numDEN_MAX=999 numNextDEN_NO=5 txtDEN_FMT=000".Split(" "c)
                                  IT1PartApp.Ctl(f021, v.Split("="c)(0)).Text = v.Split("="c)(1)
                              Next
                              CType(IT1PartApp.Ctl(f021, "cmbLOG_TANI"), ComboBox).SelectedIndex = 3
                              CType(IT1PartApp.Ctl(f021, "cmbINFO_Disp"), ComboBox).SelectedIndex = 1
                              Dim bar As ToolBar = CType(IT1PartApp.Ctl(f021, "ctlToolBar"), ToolBar)
                              IT1PartApp.Invoke(f021, "ctlToolBar_ButtonClick", bar, New ToolBarButtonClickEventArgs(bar.Buttons(1)))
                              tmr.Stop()
                              f021.Close()
                              Dim conf As New DataSet
                              conf.ReadXml(Path.Combine(root, "conf", "quateRen.xml"))
                              ' SELECT * reports the whole ITMSAI row. Only quateRen.xml rows
                              ' whose KUBUN occurs in the text "LOGTERM INFODISP" are kept, and
                              ' the expected result holds just INFODISP=FALSE.
                              Return String.Join(",", seen) & "|" & Rows(s, "SELECT * FROM ITMSAI") & "|" &
                                  String.Join(",", conf.Tables(0).Rows.Cast(Of DataRow).Where(Function(r) "LOGTERM INFODISP".Contains(CStr(r("KUBUN")))).Select(Function(r) r("KUBUN") & "=" & r("VALUE")))
                          End Function)
    End Sub

    <Fact>
    Public Sub SystemSettingsSaveSlipNumberingAndRetention()
        ' 採番は最後に採った番号 (次の番号 - 1) で持つ。お知らせ表示「しない」は行が無ければ足される
        Assert.Equal("画面内容を保存します。宜しいですか|8888/111111/4/1/999/000|INFODISP=FALSE", IT1PartApp.Run(IT1PartApp.Make(""), AddressOf JobSystemSettings))
    End Sub

    ' 送受信ファイル設定 (ClsITF019) を ROS3 (ClsITF014 のファイル設定) で: PC のファイル名を入れると、クライアント定義ファイルの
    ' [ROS3WEB] ros3_Default.Folder の下のパスを出す (kernel32 の無い Mono では定義ファイルを読む)
    Private Shared Sub JobRos3File()
        ' Writes a client definition file whose [ROS3WEB] section sets ros3_Default.Folder to
        ' root/ros3data. That file is passed to ClsITF019 together with 4, the protocol index that
        ' SaveAndSend(4) uses for ROS3 below.
        IT1PartApp.Answer(Function()
                              Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                              Dim ini As String = Path.Combine(root, "RWCLreq.ini")
                              File.WriteAllText(ini, "[ROS3WEB]" & vbCrLf & "ros3_Default.Folder=" & Path.Combine(root, "ros3data") & vbCrLf)
                              Using f As New ITFP.ClsITF019(Session(), New ITFP.ClsITF099, 4, ini)
                                  f.Show()
                                  Dim t As Control = IT1PartApp.Ctl(f, "txt_PC_FILE_NM")
                                  t.Text = "TIYRCV"
                                  ' Focus never moves in the test, so the Leave handler is invoked
                                  ' by name after the file name is typed. The label is read inside
                                  ' the Using, before the form is disposed.
                                  IT1PartApp.Invoke(f, "txt_PC_FILE_NM_Leave", t, EventArgs.Empty)
                                  Return IT1PartApp.Ctl(f, "lbl_PC_FILE_NM2").Text.Replace(root, "<root>")
                              End Using
                          End Function)
    End Sub

    <Fact>
    Public Sub Ros3FileSettingShowsTheClientDataFolder()
        ' The folder part uses Path.Combine's separator, while the separator before TIYRCV is a
        ' literal backslash.
        Assert.Equal(Path.Combine("<root>", "ros3data") & "\TIYRCV", IT1PartApp.Run(IT1PartApp.Make(""), AddressOf JobRos3File))
    End Sub

    ' 開いたモーダル画面を名前ごとの手順 (steps) で入力し、メッセージには「はい」で答えて本文を集める
    Private Shared Function Drive(ByVal seen As List(Of String), ByVal steps As Dictionary(Of String, Action(Of Form))) As Timer
        ' Unlike Closer, each step runs at most once because it is removed when first used. A
        ' ClsIT screen with no step left is not cancelled, so a screen that closes itself (or its
        ' caller) decides when it ends. Steps run through BeginInvoke, after the tick returns.
        ' Only message boxes are recorded and answered Yes.
        Dim tmr As New Timer With {.Interval = 300}
        AddHandler tmr.Tick, Sub()
                                 Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                 If top Is Nothing Then Exit Sub
                                 If steps.ContainsKey(top.Name) Then
                                     Dim stp As Action(Of Form) = steps(top.Name)
                                     steps.Remove(top.Name)
                                     top.BeginInvoke(Sub() stp(top))
                                 ElseIf Not top.Name.StartsWith("ClsIT") Then
                                     seen.Add(MsgText(top))
                                     top.DialogResult = DialogResult.Yes
                                 End If
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    Private Shared Sub Press(ByVal f As Form, ByVal button As Integer)
        ' button is an index into the form's toolbar Buttons, and the handler gets a synthesized
        ' click for that button.
        Dim bar As ToolBar = CType(IT1PartApp.Ctl(f, "ctlToolBar"), ToolBar)
        IT1PartApp.Invoke(f, "ctlToolBar_ButtonClick", bar, New ToolBarButtonClickEventArgs(bar.Buttons(button)))
    End Sub

    ' 名前=値 の入力
    Private Shared Sub Enter(ByVal f As Form, ByVal ParamArray texts() As String)
        For Each t As String In texts
            ' Splits at the first '=', so the value may itself contain '='. An item with no '='
            ' makes IndexOf return -1 and Substring throw.
            IT1PartApp.Ctl(f, t.Substring(0, t.IndexOf("="c))).Text = t.Substring(t.IndexOf("="c) + 1)
        Next
    End Sub

    ' 送受信ファイル設定 (ClsITF019): 一覧の TNYFMT (出荷データ、送信) を表示し、texts を入れ、コード変換種別の一覧の 1 番目 (0 変換なし) で保存して閉じる
    Private Shared Sub FileRow(ByVal f As Form, ByVal ParamArray texts() As String)
        Dim id As ComboBox = CType(IT1PartApp.Ctl(f, "cbo_File_ID"), ComboBox)
        ' FindString selects the first item beginning with "TNYFMT"; button 1 then displays that
        ' file's row before the texts are entered.
        id.SelectedIndex = id.FindString("TNYFMT")
        Press(f, 1)
        Enter(f, texts)
        CType(IT1PartApp.Ctl(f, "cbo_SJIS"), ComboBox).SelectedIndex = 1
        ' Button 3 saves; closing the form then returns control to the protocol screen that opened
        ' it.
        Press(f, 3)
        f.Close()
    End Sub

    ' 送受信先設定 (ClsITF010) でプロトコル prt を選んでその設定画面を開き、steps で入力・保存したあと、保存した設定で
    ' TNYFMT を送る (070 ClsITB011)。「メッセージ|送信の結果|プロトコル|取引先の送受信ファイルの行」を返す
    Private Shared Function SaveAndSend(ByVal prt As Integer, ByVal steps As Dictionary(Of String, Action(Of Form))) As String
        ' The send half depends on the save half, since ClsITB011 reads the settings just saved by
        ' the screens.
        Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
        Dim s As ITZP.ClsITZ99Z = Session()
        Dim seen As New List(Of String)
        Dim tmr As Timer = Drive(seen, steps)
        Dim f010 As New ITFP.ClsITF010(s, New ITFP.ClsITF099)
        f010.Show()
        CType(IT1PartApp.Ctl(f010, "cbo_PRT_NO"), ComboBox).SelectedIndex = prt
        ' Button_Click opens the settings screen for the selected protocol modally, with Nothing
        ' as sender. The timer runs the steps while it is open, so when the call returns the
        ' settings have been saved and the screens closed.
        IT1PartApp.Invoke(f010, "Button_Click", Nothing, EventArgs.Empty)
        tmr.Stop()
        f010.Close()
        Directory.CreateDirectory(Path.Combine(root, "wk"))
        ' The outgoing data file holds the text SHUKKA, which reappears in each send test's
        ' expected result: in the stub host's SEND folder or in the request seen by the HTTP
        ' server.
        File.WriteAllText(Path.Combine(root, "wk", "TNYSND.dt0"), "SHUKKA")
        ' ClsITB011 runs with the current directory at root/bin. The directory is moved to the
        ' temp folder afterwards so it no longer points into this root.
        Directory.SetCurrentDirectory(Path.Combine(root, "bin"))
        Dim b As New ITBP.ClsITB011(s)
        b.ITB099.strFileID = "TNYFMT" : b.ITB099.strProcMode = "SND" : b.ITB099.strReRunMode = ""
        Dim sent As Boolean = b.ControlProc()
        Directory.SetCurrentDirectory(Path.GetTempPath())
        Dim ds As New DataSet
        ds.ReadXml(Path.Combine(root, "conf", "8888", "CFSNDRCV.xml"))
        ' CFSNDRCV rows for vendor 111111 as protocol/file/send-receive/code conversion. For
        ' example, "3/TNYFMT/1/0" is the Z_TCP row saved with code conversion 0.
        Return String.Join(",", seen) & "|" & sent & "|" & b.ITB099.strProtocol & "|" &
            String.Join(",", ds.Tables(0).Select("CF019_TRI_CD = '111111'").Select(Function(r) r("CF019_PRT_NO") & "/" & r("CF019_FILE_ID") & "/" & r("CF019_SR_KBN") & "/" & r("CF019_SJIS")))
    End Function

    ' 全銀TCP (ClsITF013) と送受信ファイル (ClsITF019: コード変換種別の一覧は CLSITF019.xml の行) を保存し、その設定で Z_TCP (stubs) から送る
    Private Shared Sub JobZtcp()
        IT1PartApp.Answer(Function()
                              Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                              Dim host As String = Path.Combine(root, "ZTCP")
                              ' Protocol index 3 opens ClsITF013.
                              Dim r As String = SaveAndSend(3, New Dictionary(Of String, Action(Of Form)) From {
                                  {"ClsITF013", Sub(f)
                                                    CType(IT1PartApp.Ctl(f, "rdo_LAN"), RadioButton).Checked = True
                                                    Enter(f, "txt_APP_PATH=" & host, "txt_YOUR_ID=0102030405060A", "txt_MY_ID=0A0B0C0D0E0F10", "txt_ZG_PASS=PASS01",
                                                          "num_IP1=127", "num_IP2=0", "num_IP3=0", "num_IP4=1")
                                                    ' btnFILE_Click opens ClsITF019, which the ClsITF019
                                                    ' step fills and saves. Press(f, 1) then saves the
                                                    ' ClsITF013 settings.
                                                    IT1PartApp.Invoke(f, "btnFILE_Click", Nothing, EventArgs.Empty)
                                                    Press(f, 1)
                                                End Sub},
                                  {"ClsITF019", Sub(f) FileRow(f, "txt_DATA_NM=出荷データ", "txt_CT_FILE_NM=TNYSND", "txt_PC_FILE_NM=TNYSND", "txt_ZFA_KEY=KEY001")}})
                              ' The stub under root/ZTCP leaves the sent file in its SEND folder,
                              ' and its text must be SHUKKA.
                              Return r & "|" & File.ReadAllText(Path.Combine(host, "SEND", "TNYSND.dt0"))
                          End Function)
    End Sub

    <Fact>
    Public Sub ZtcpSettingsSavedFromTheMenuSendThroughZTcp()
        Dim root As String = IT1PartApp.Make("")
        ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        Assert.Equal("画面内容を設定ファイルに保存します。宜しいですか|True|ZTCP|3/TNYFMT/1/0|SHUKKA", IT1PartApp.Run(root, AddressOf JobZtcp))
    End Sub

    ' HTTPS (ClsITF011) の入力: 文字コード 932、区切り CRLF、BASIC 認証、接続先 url と取引先の ID・パスワード
    Private Shared Sub HttpsEntries(ByVal f As Form, ByVal url As String)
        Dim enc As ComboBox = CType(IT1PartApp.Ctl(f, "cboGetEncodNM"), ComboBox)
        ' FindString picks the first encoding item beginning with "932:".
        enc.SelectedIndex = enc.FindString("932:")
        CType(IT1PartApp.Ctl(f, "cboDelimit"), ComboBox).SelectedIndex = 1 ' TJYFMT の IDTLINE (CRLF)
        CType(IT1PartApp.Ctl(f, "chkBASFlg"), CheckBox).Checked = True
        Enter(f, "txtConIp=" & url, "txtUId=U1", "txtYID=Y1", "txtMID=M1", "txtPswd=P1", "txtBasUid=B1", "txtBasPwd=BP")
    End Sub

    ' HTTPS (ClsITF011: データ部文字コードの一覧は CLSITF011.xml の行、接続はチェーンの CFHTTPS の行) と送受信ファイル (取引先の行が無いので
    ' チェーンの DUMMY の行を出す) を保存し、その設定でこのマシンの HTTP サーバー (ITBPTests.Serve) に送る
    Private Shared Sub JobHttps()
        IT1PartApp.Answer(Function()
                              ' Binding a TcpListener to port 0 lets the system pick a free port.
                              ' The listener is stopped so HttpListener can take the same port for
                              ' the /edi/ prefix.
                              Dim tcp As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
                              tcp.Start()
                              Dim url As String = "http://127.0.0.1:" & CType(tcp.LocalEndpoint, Net.IPEndPoint).Port & "/edi/"
                              tcp.Stop()
                              Dim listener As New Net.HttpListener
                              listener.Prefixes.Add(url)
                              listener.Start()
                              Dim got As New List(Of String)
                              ' got collects what ITBPTests.Serve records for each request, and it
                              ' is appended to the result.
                              ITBPTests.Serve(listener, "", got)
                              Try
                                  ' Protocol index 1 opens ClsITF011. FileRow is given no texts,
                                  ' so the saved file row keeps the values the screen shows.
                                  Return SaveAndSend(1, New Dictionary(Of String, Action(Of Form)) From {
                                      {"ClsITF011", Sub(f)
                                                        HttpsEntries(f, url)
                                                        IT1PartApp.Invoke(f, "btnFILE_Click", Nothing, EventArgs.Empty)
                                                        Press(f, 1)
                                                    End Sub},
                                      {"ClsITF019", Sub(f) FileRow(f)}}) & "|" & String.Join(",", got)
                              Finally
                                  ' The HTTP listener is closed even if the send throws, so the
                                  ' port is released.
                                  listener.Close()
                              End Try
                          End Function)
    End Sub

    <Fact>
    Public Sub HttpsSettingsSavedFromTheMenuSendToTheServer()
        ' 取引先の HTTPS の行 (文字コード 932、BASIC 認証) と、チェーンの DUMMY の行からできた送信ファイルの行で送る (0311 番号取得、0301 送信)
        Assert.Equal("画面内容を設定ファイルに保存します。宜しいですか|True|HTTPS|1/TNYFMT/1/0|0311:TNYSND:10,0301:TNYSND:10:SHUKKA",
                     IT1PartApp.Run(IT1PartApp.Make(""), AddressOf JobHttps))
    End Sub

    ' ROS3 (ClsITF014: ブラウザ・デバッグの一覧は ClsITF014.xml の行、既定値はチェーンの CFROS3 の DUMMY の行) と送受信ファイルを保存し、
    ' その設定で RWCLreq (stubs) から送る
    Private Shared Sub JobRos3()
        IT1PartApp.Answer(Function()
                              Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                              Dim host As String = Path.Combine(root, "ROS3")
                              ' Unlike the file-setting test above, the definition file lives in
                              ' the ROS3 host folder, and its path is entered in txt_ROS3_teigi.
                              Dim ini As String = Path.Combine(host, "RWCLreq.ini")
                              Directory.CreateDirectory(Path.Combine(root, "ros3data"))
                              File.WriteAllText(ini, "[ROS3WEB]" & vbCrLf & "ros3_Default.Folder=" & Path.Combine(root, "ros3data") & vbCrLf)
                              Dim r As String = SaveAndSend(4, New Dictionary(Of String, Action(Of Form)) From {
                                  {"ClsITF014", Sub(f)
                                                    CType(IT1PartApp.Ctl(f, "cbo_browser"), ComboBox).SelectedIndex = 3
                                                    Enter(f, "txt_ROS3_PATH=" & host, "txt_ROS3_teigi=" & ini, "txt_URL=http://127.0.0.1/ros3",
                                                          "txt_GROUP_ID=G1", "txt_USER_ID=U1", "txt_ROS_PASS=P1", "num_TCP_TIME=30")
                                                    IT1PartApp.Invoke(f, "btnFILE_Click", Nothing, EventArgs.Empty)
                                                    Press(f, 1)
                                                End Sub},
                                  {"ClsITF019", Sub(f) FileRow(f, "txt_DATA_NM=出荷データ", "txt_CT_FILE_NM=TNYSND", "txt_PC_FILE_NM=TNYSND")}})
                              Dim ds As New DataSet
                              ds.ReadXml(Path.Combine(root, "conf", "8888", "CFROS3.xml"))
                              ' The stub leaves the sent file as SEND/TNYSND without an extension.
                              ' CFROS3 rows are listed as vendor/browser/debug/agent address.
                              Return r & "|" & File.ReadAllText(Path.Combine(host, "SEND", "TNYSND")) & "|" &
                                  String.Join(",", ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(x) x("CF014_TRI_CD") & "/" & x("CF014_BROWSER") & "/" & x("CF014_DEBUG") & "/" & x("CF014_AGENTIP")))
                          End Function)
    End Sub

    <Fact>
    Public Sub Ros3SettingsSavedFromTheMenuSendThroughRwclReq()
        Dim root As String = IT1PartApp.Make("")
        ITBPTests.PlaceHost(root, "ROS3", "RWCLreq.exe")
        ' 取引先の行はブラウザ 3、デバッグ e (一覧の 1 番目、DUMMY の既定値)、エージェントは DUMMY の行の値
        Assert.Equal("画面内容を設定ファイルに保存します。宜しいですか|True|ROS3|4/TNYFMT/1/0|SHUKKA|DUMMY/1/e/127.0.0.1,111111/3/e/127.0.0.1",
                     IT1PartApp.Run(root, AddressOf JobRos3))
    End Sub

    ' 入出力レイアウト設定 (ClsITF041) をサンプルチェーン 5555 (sysconf MULTIDATA TRUE) で開く: 業務の一覧は CLSITF041.xml の DATAKIND の行
    Private Shared Sub JobDataKinds()
        IT1PartApp.Answer(Function()
                              ' Opens with chain 5555's session. No dialog is expected, so no
                              ' timer is started; visibility and items are read right after Show.
                              Dim f041 As New ITFP.ClsITF041(IT1PartApp.Session("5555"), New ITFP.ClsITF099)
                              f041.Show()
                              Dim kinds As ComboBox = CType(IT1PartApp.Ctl(f041, "CboDataKind"), ComboBox)
                              Return kinds.Visible & "|" & String.Join(",", kinds.Items.Cast(Of Object))
                          End Function)
    End Sub

    <Fact>
    Public Sub LayoutSettingsListTheDataKindsOfAMultiDataChain()
        Assert.Equal("True|受注 (出力):JY,受注 (入力):JI,出荷 (出力):SY,出荷 (入力):SI,仕入計上:IY,受領:JR",
                     IT1PartApp.Run(IT1PartApp.Make(""), AddressOf JobDataKinds))
    End Sub

    ' HTTPS (ClsITF011) を、別チェーン 7777 の接続の行 (区分 0) もある CFHTTPS で保存する: 7777 の行は残り、取引先の行 (区分 2) ができる
    Private Shared Sub JobHttpsTwoChains()
        IT1PartApp.Answer(Function()
                              Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                              Dim seen As New List(Of String)
                              ' An empty step table means only message boxes are answered.
                              Dim tmr As Timer = Drive(seen, New Dictionary(Of String, Action(Of Form)))
                              Using f As New ITFP.ClsITF011(Session(), New ITFP.ClsITF099)
                                  f.Show()
                                  ' Enters the same HTTPS values as the send test but never opens
                                  ' the file settings. The Using disposes the form once it has
                                  ' saved.
                                  HttpsEntries(f, "http://127.0.0.1/edi/")
                                  Press(f, 1)
                              End Using
                              tmr.Stop()
                              Dim ds As New DataSet
                              ds.ReadXml(Path.Combine(root, "conf", "8888", "CFHTTPS.xml"))
                              ' Rows are listed as kind/chain/vendor/address/user.
                              Return String.Join(",", ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("CF011_DAT_KBN") & "/" & r("CF011_SYA_CD") & "/" & r("CF011_TRI_CD") & "/" & r("CF011_CON_IP") & "/" & r("CF011_UID")))
                          End Function)
    End Sub

    <Fact>
    Public Sub HttpsSettingsKeepTheOtherChainsRow()
        Dim root As String = IT1PartApp.Make("")
        Dim conf As String = Path.Combine(root, "conf", "8888", "CFHTTPS.xml")
        Dim ds As New DataSet
        ds.ReadXml(conf)
        ' Adding the first row's ItemArray makes a copy, so the 7777 row differs from the 8888 row
        ' only in chain code and address.
        Dim other As DataRow = ds.Tables(0).Rows.Add(ds.Tables(0).Rows(0).ItemArray)
        other("CF011_SYA_CD") = "7777" : other("CF011_CON_IP") = "http://127.0.0.2/edi/"
        ds.WriteXml(conf)
        ' Both kind-0 rows stay in their original order, and a kind-2 row for vendor 111111 with
        ' user U1 is appended.
        Assert.Equal("0/8888//http://127.0.0.1/edi//,0/7777//http://127.0.0.2/edi//,2/8888/111111/http://127.0.0.1/edi//U1",
                     IT1PartApp.Run(root, AddressOf JobHttpsTwoChains))
    End Sub

    ' HTTPS (ClsITF011) を、このチェーンの接続の行 (区分 0) の無い CFHTTPS で保存して開き直す: ログファイルと文字コード (一覧に無い 999 は空欄)
    Private Shared Sub JobHttpsNoChainRow()
        IT1PartApp.Answer(Function()
                              Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                              Dim seen As New List(Of String)
                              Dim tmr As Timer = Drive(seen, New Dictionary(Of String, Action(Of Form)))
                              Using f As New ITFP.ClsITF011(Session(), New ITFP.ClsITF099)
                                  f.Show()
                                  HttpsEntries(f, "http://127.0.0.1/edi/")
                                  Enter(f, "txtLogpath=https.log")
                                  Press(f, 1)
                              End Using
                              Dim conf As String = Path.Combine(root, "conf", "8888", "CFHTTPS.xml")
                              Dim ds As New DataSet
                              ds.ReadXml(conf)
                              Dim rows As String = String.Join(",", ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("CF011_DAT_KBN") & "/" & r("CF011_SYA_CD") & "/" & r("CF011_TRI_CD")))
                              ' The encoding of the vendor's kind-2 row is overwritten with 999
                              ' before the screen is opened again.
                              ds.Tables(0).Select("CF011_DAT_KBN = '2'")(0)("CF011_ENCOD") = "999"
                              ds.WriteXml(conf)
                              Dim shown As String
                              ' The reopened screen shows the saved log path, and the encoding
                              ' combo box index for 999 is reported.
                              Using f As New ITFP.ClsITF011(Session(), New ITFP.ClsITF099)
                                  f.Show()
                                  shown = IT1PartApp.Ctl(f, "txtLogpath").Text & "|" & CType(IT1PartApp.Ctl(f, "cboGetEncodNM"), ComboBox).SelectedIndex
                              End Using
                              tmr.Stop()
                              Return rows & "|" & shown
                          End Function)
    End Sub

    <Fact>
    Public Sub HttpsSettingsSavedWithoutTheChainsRowShowAgain()
        Dim root As String = IT1PartApp.Make("")
        Dim conf As String = Path.Combine(root, "conf", "8888", "CFHTTPS.xml")
        Dim ds As New DataSet
        ds.ReadXml(conf)
        ' Turning the only kind-0 row into chain 7777 leaves chain 8888 without one. Saving then
        ' yields rows for 7777, 8888 and the vendor.
        ds.Tables(0).Rows(0)("CF011_SYA_CD") = "7777"
        ds.WriteXml(conf)
        Assert.Equal("0/7777/,0/8888/,2/8888/111111|https.log|0", IT1PartApp.Run(root, AddressOf JobHttpsNoChainRow))
    End Sub

End Class
