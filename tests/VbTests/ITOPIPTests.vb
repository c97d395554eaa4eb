' Tests the ITOPIP screens for sample chain 6666: menu navigation, the external-data export, the
' parcel list, and selecting and sending unsent ASN data. AddAsn inserts one ITTNHH header and its
' ITTNHM lines through a session's database object. Each job seeds data with it, opens a form,
' drives its controls, then reads back a file, a data set or table rows as text. Timers and a
' ThreadException handler collect dialogs and errors into seen while a form runs, and are stopped
' afterwards. Facts prepare the root, sometimes editing its conf, rpt and xsd files, before
' RunInApp.
Imports System.IO
Imports Xunit

' 079 ITOPIP (出力のサンプルチェーン 6666): メニュー ClsITOPIP000 から各画面 (011 ASN データ作成 / 021 出荷報告送信 / 031 送信プルーフリスト /
' 041 納品明細・個口リスト / 051 請求区分別内訳票 / 061 外部データ連携) が開く。
Public Class ITOPIPTests
    Inherits IT1AppTest


    Private Shared Sub JobMenu()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito, "6666")
                               Using m As New ITOPIP.ClsITOPIP000(s, ito)
                                   ' The button names are given in menu order, and the expected
                                   ' string lists one form class per button in that same order.
                                   Return ITOPTestApp.PressAll(m, {"Button1", "Button2", "Button6", "Button7", "Button8", "Button10"})
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub MenuOpensEachScreen()
        ' String equality is case-sensitive, so the upper-case CLSITOPIP031 and CLSITOPIP041 must
        ' match exactly.
        Assert.Equal("ClsITOPIP011,ClsITOPIP021,CLSITOPIP031,CLSITOPIP041,ClsITOPIP051,ClsITOPIP061",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp("", "6666"), AddressOf JobMenu))
    End Sub

    ' ASN データの行 (出力のサンプルチェーン 6666: ITTNHH の 1 件と、その KEY_DATE を NHM_ADD_DT に持つ明細 ITTNHM)
    Friend Shared Sub AddAsn(ByVal db As ITZP.ClsITZ09D, ByVal mse As String, ByVal key As String, ByVal asns As String, ByVal lines As String()())
        ' A Nothing asns writes SQL NULL for NHH_ASNS_DT, which leaves the header unsent. Any
        ' other string is stored as a quoted literal, and JobSend uses this to make M02 already
        ' sent.
        db.Execute("INSERT INTO ITTNHH (NHH_SYA_CD, NHH_TRI_CD, NHH_NOU_DT, NHH_MSE_CD, NHH_BUN_CD, NHH_KEY_DATE, NHH_ASNK_DT, NHH_ASNS_DT, NHH_DEL_F) " &
                   "VALUES ('6666', 'V1', 20261205, '" & mse & "', 'B1', '" & key & "', '2026/12/04 10:00:00', " & If(asns Is Nothing, "NULL", "'" & asns & "'") & ", 0)")
        ' Each array is positional: slip number, line number, JAN, then quantity. The quantity is
        ' spliced unquoted, so it must be a numeric literal. NHM_KPN_FLG is always '0'.
        For Each l As String() In lines
            db.Execute("INSERT INTO ITTNHM (NHM_SYA_CD, NHM_TRI_CD, NHM_NOU_DT, NHM_MSE_CD, NHM_BUN_CD, NHM_ADD_DT, NHM_DEN_NO, NHM_GYO_NO, NHM_JAN_CD, NHM_SU, " &
                       "NHM_KPN_FLG, NHM_DEL_F) VALUES ('6666', 'V1', 20261205, '" & mse & "', 'B1', '" & key & "', '" & l(0) & "', '" & l(1) & "', '" & l(2) & "', " & l(3) & ", '0', 0)")
        Next
    End Sub

    ' 外部データ連携 (061): 納品日を選び、書式 CSV と保存先を指定して実行すると、その日の ASN データを 022 が 6666 の CSYFMT / CSYRLDM で書く
    Private Shared Sub JobExport()
        ITOPTestApp.Answer(Function()
                               ' 日付の文字列は日本語 Windows の書式 (yyyy/MM/dd)
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito, "6666")
                               ' Two lines under slip D001 with quantities 12 and 3 become the two
                               ' records the Facts expect.
                               AddAsn(ito.p_ITZ09D, "M01", "2026/12/04 10:00:00", Nothing, {New String() {"D001", "01", "4901234567890", "12"}, New String() {"D001", "02", "4901234567891", "3"}})
                               Dim seen As New List(Of String)
                               ' The returned timer stays running for the whole form session and
                               ' is stopped only after the Using block.
                               Dim tmr As Timer = ITOPTestApp.Closer(seen)
                               ' Exceptions raised on the UI thread are added to seen and only
                               ' show up through the NOFILE result.
                               AddHandler Application.ThreadException, Sub(o, e) seen.Add("TEX " & e.Exception.ToString)
                               Dim file As String = Path.Combine(ITOPTestApp.Root(), "asn.csv")
                               Using frm As New ITOPIP.ClsITOPIP061(s, ito)
                                   frm.Show()
                                   ' DoEvents processes the messages queued by Show before the
                                   ' date list is read.
                                   Application.DoEvents()
                                   ' The last entry of the date list is selected.
                                   With CType(frm.Controls.Find("cboSyoriDate", True)(0), ComboBox) : .SelectedIndex = .Items.Count - 1 : End With
                                   CType(frm.Controls.Find("rdoCSV", True)(0), RadioButton).Checked = True
                                   frm.Controls.Find("txtpath", True)(0).Text = file
                                   CType(frm.Controls.Find("btnSubmit", True)(0), Button).PerformClick()
                                   frm.Close()
                               End Using
                               tmr.Stop()
                               ' When no file was written, the job returns NOFILE with the
                               ' collected messages and exceptions, so a failure shows its cause.
                               If Not IO.File.Exists(file) Then Return "NOFILE " & String.Join(",", seen)
                               ' ReadAllLines drops line ends. The expected text therefore joins
                               ' records with LF, and a file without delimiters reads back as a
                               ' single line.
                               Return String.Join(vbLf, IO.File.ReadAllLines(file, Text.Encoding.GetEncoding("Shift_JIS")))
                           End Function)
    End Sub

    <Fact>
    Public Sub ExternalLinkWritesTheAsnLinesOfTheDay()
        ' 店・納品日・伝票番号・行・JAN・数量
        Assert.Equal("""DM"",""M01"",20261205,""D001"",""01"",""4901234567890"",12" & vbLf & """DM"",""M01"",20261205,""D001"",""02"",""4901234567891"",3",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp("", "6666"), AddressOf JobExport))
    End Sub

    <Fact>
    Public Sub ExternalLinkWithNoLineDelimiterWritesTheLinesWithoutALineEnd()
        Dim root As String = ITOPTestApp.MakeApp("", "6666")
        ITOPTestApp.LineDelimiter(root, "6666", "CSYFMT", "")
        ' 行区切り (IDTLINE) が区切無 (空): 2 行の明細をつなげて 1 行に書く
        Assert.Equal("""DM"",""M01"",20261205,""D001"",""01"",""4901234567890"",12""DM"",""M01"",20261205,""D001"",""02"",""4901234567891"",3",
                     ITOPTestApp.RunInApp(root, AddressOf JobExport))
    End Sub

    ' 明細オプション MO も使う書式 (MO の桁は DM と同じで識別子 MO) でも、個口でない明細 (NHM_KPN_FLG 0) は DM だけで書く
    <Fact>
    Public Sub ExternalLinkWritesEachLineOnceWhenTheOptionRecordIsInUse()
        Dim root As String = ITOPTestApp.MakeApp("", "6666")
        Dim conf As String = Path.Combine(root, "conf", "6666")
        ' String.Replace changes nothing if the exact element sequence is absent. The MO record is
        ' only exercised while CSYFMT.xml contains that text verbatim.
        File.WriteAllText(Path.Combine(conf, "CSYFMT.xml"), File.ReadAllText(Path.Combine(conf, "CSYFMT.xml")).Replace(
            "<KEY2>MO</KEY2><KEY3>USAGE</KEY3><VALUE>NO</VALUE>", "<KEY2>MO</KEY2><KEY3>USAGE</KEY3><VALUE>YES</VALUE>"))
        ' The new layout file renames CSYRLDM to CSYRLMO and swaps every identifier value DM for
        ' MO.
        File.WriteAllText(Path.Combine(conf, "CSYRLMO.xml"), File.ReadAllText(Path.Combine(conf, "CSYRLDM.xml")).Replace("CSYRLDM", "CSYRLMO").Replace("<VALUE>DM</VALUE>", "<VALUE>MO</VALUE>"))
        ' The same two DM records are expected as in the plain export, with no extra MO record for
        ' either line.
        Assert.Equal("""DM"",""M01"",20261205,""D001"",""01"",""4901234567890"",12" & vbLf & """DM"",""M01"",20261205,""D001"",""02"",""4901234567891"",3",
                     ITOPTestApp.RunInApp(root, AddressOf JobExport))
    End Sub

    ' 短い日付の書式が M/d/yyyy の機械 (en-US) で同じ外部データ連携
    Private Shared Sub JobExportUS()
        ' Only the current thread's culture changes, and JobExport runs on that thread, so dates
        ' the screens format or parse follow en-US. The output must still match the default run.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        JobExport()
    End Sub

    <Fact>
    Public Sub ExternalLinkWritesTheAsnLinesOfTheDayUnderAnotherDateFormat()
        Assert.Equal("""DM"",""M01"",20261205,""D001"",""01"",""4901234567890"",12" & vbLf & """DM"",""M01"",20261205,""D001"",""02"",""4901234567891"",3",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp("", "6666"), AddressOf JobExportUS))
    End Sub

    ' 個口リスト (041、未送信): 納品日・店ごとの行に伝票の枚数 (RIP001_YOBI_NUM1)。プレビューは閉じる
    Private Shared Sub JobParcelList()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito, "6666")
                               s.p_strReportPath = "..\rpt\6666" : s.p_strSchemaPath = "..\xsd\6666"
                               ' メニュー (ClsITOPIP000) が開くときに読む ITOPIP の設定 (個口リストの和暦はこの表を引く)
                               s.p_ITZ09E.GetConfFile("ITOPIP")
                               AddAsn(ito.p_ITZ09D, "M01", "2026/12/04 10:00:00", Nothing, {New String() {"D001", "01", "4901234567890", "12"}})
                               AddAsn(ito.p_ITZ09D, "M02", "2026/12/04 10:00:00", Nothing, {New String() {"D001", "01", "4901234567891", "3"}})
                               Dim seen As New List(Of String)
                               Dim tmr As New Timer With {.Interval = 300}
                               AddHandler tmr.Tick, Sub()
                                                        ' A Windows Forms timer ticks on the UI thread even
                                                        ' inside a modal dialog's loop, so this poll runs
                                                        ' while the toolbar handler is still blocked.
                                                        ' LastOrDefault picks the newest visible modal form.
                                                        Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                                        If top Is Nothing Then Exit Sub
                                                        seen.Add(top.Name & ":" & ITFPTests.MsgText(top))
                                                        ' Setting DialogResult closes the modal form, which
                                                        ' lets the toolbar call return.
                                                        top.DialogResult = DialogResult.Cancel
                                                    End Sub
                               tmr.Start()
                               Using frm As New ITOPIP.CLSITOPIP041(s, ito)
                                   frm.Show()
                                   Application.DoEvents()
                                   CType(ITOPTestApp.Ctl(frm, "rbo_Miso"), RadioButton).Checked = True
                                   CType(ITOPTestApp.Ctl(frm, "rboKo_List"), RadioButton).Checked = True
                                   CType(ITOPTestApp.Ctl(frm, "cboNou_DT"), ComboBox).SelectedIndex = 1
                                   Dim bar As ToolBar = CType(ITOPTestApp.Ctl(frm, "ctlToolBar"), ToolBar)
                                   GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, {New ToolBarButtonClickEventArgs(bar.Buttons(3))})
                                   ' Stopped only after the toolbar call has returned, that is,
                                   ' after any dialog it opened was dismissed.
                                   tmr.Stop()
                                   ' Each row gives a store code and its RIP001_YOBI_NUM1. The
                                   ' dismissed dialogs follow after '|'.
                                   Return String.Join(",", frm.dsTemp_KOGUTI.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("RIP001_MSE_CD")) & "/" & CStr(r("RIP001_YOBI_NUM1")))) &
                                       "|" & String.Join(",", seen)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub ParcelListCountsTheSlipsOfEachStore()
        Dim root As String = ITOPTestApp.MakeApp("", "6666")
        ' Copies the chain's report and schema files into the fresh root to match the ..\rpt\6666
        ' and ..\xsd\6666 paths the job sets. File.Copy throws if a target already exists.
        For Each d As String In {"rpt", "xsd"}
            Directory.CreateDirectory(Path.Combine(root, d, "6666"))
            For Each f As String In Directory.GetFiles(Path.Combine(ToolTest.RepoApp(), d, "6666"))
                File.Copy(f, Path.Combine(root, d, "6666", Path.GetFileName(f)))
            Next
        Next
        ' 二つの店が同じ伝票番号 D001 で始まっても、どちらの店も 1 枚
        Assert.Equal("M01/1,M02/1|ClsITZ014:個口リスト", ITOPTestApp.RunInApp(root, AddressOf JobParcelList))
    End Sub

    ' 出荷報告送信 (021) が送る未送信の ASN データ: 削除した見出し (NHH_DEL_F = 1) の明細は入れない
    Private Shared Sub JobSendSet()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito, "6666")
                               AddAsn(ito.p_ITZ09D, "M01", "2026/12/04 10:00:00", Nothing, {New String() {"D001", "01", "4901234567890", "12"}})
                               AddAsn(ito.p_ITZ09D, "M03", "2026/12/04 10:00:00", Nothing, {New String() {"D003", "01", "4901234567893", "5"}})
                               ' Only M03's header is flagged, and its ITTNHM line stays in place,
                               ' so the header flag alone must keep that line out.
                               ito.p_ITZ09D.Execute("UPDATE ITTNHH SET NHH_DEL_F = 1 WHERE NHH_MSE_CD = 'M03'")
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Closer(seen)
                               Using frm As New ITOPIP.ClsITOPIP021(s, ito)
                                   frm.Show()
                                   Application.DoEvents()
                                   ' LP_CreateDataSet_V2 is called directly rather than through a
                                   ' button, and its result is read from dsTemp's first table.
                                   frm.LP_CreateDataSet_V2()
                                   tmr.Stop()
                                   ' The expected "M01/D001|" means M03 was left out and no dialog
                                   ' was recorded.
                                   Return String.Join(",", frm.dsTemp.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("NHH_MSE_CD")) & "/" & CStr(r("NHM_DEN_NO")))) &
                                       "|" & String.Join(",", seen)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub SendLeavesOutDeletedAsnHeaders()
        Assert.Equal("M01/D001|", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp("", "6666"), AddressOf JobSendSet))
    End Sub

    ' 出荷報告送信 (021 → 022、TSYFMT): 未送信の ASN データを固定長で書き、全銀TCP (Z_TCP.EXE の代わり) で送り、
    ' ASN と納品伝票に送信日時 (NHH_ASNS_DT、DNH_SHS_DT) を入れる。079 は ASN を出力用のセッションで書き、本体のセッションで読むので、
    ' quateRenGM の二つのセッションは一つの DB (チェーンの sysconf に OUT_DBPATH が無い) で、送信は両方に書込みトランザクションを開く
    Private Shared Sub JobSend()
        ITOPTestApp.Answer(Function()
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Closer(seen)
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               ' MenuSession receives the screen type, unlike the plain Session
                               ' the other jobs use.
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.MenuSession(GetType(ITOPIP.ClsITOPIP021), ito, "6666")
                               AddAsn(ito.p_ITZ09D, "M01", "2026/12/04 10:00:00", Nothing, {New String() {"D001", "01", "4901234567890", "12"}})
                               ' M02's header already holds a send time equal to the bound checked
                               ' later, so it counts as sent.
                               AddAsn(ito.p_ITZ09D, "M02", "2026/12/04 10:00:00", "2026/12/04 11:00:00", {New String() {"D009", "01", "4901234567899", "1"}})
                               ' The delivery slip goes in through s.p_ITZ09D while the ASN rows
                               ' use ito.p_ITZ09D. DNH_SHS_DT is omitted, so the slip starts with
                               ' no send time.
                               s.p_ITZ09D.Execute("INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_MSE_CD, DNH_BUN_CD, DNH_TNH_DT, DNH_DEN_NO, DNH_SHK_DT, DNH_DEL_F) " &
                                                  "VALUES ('6666', 'V1', 'M01', 'B1', 20261205, 'D001', '2026/12/04 10:00:00', 0)")
                               Using frm As New ITOPIP.ClsITOPIP021(s, ito)
                                   frm.Show()
                                   Application.DoEvents()
                                   CType(frm.Controls.Find("btnSoushin", True)(0), Button).PerformClick()
                                   frm.Close()
                               End Using
                               tmr.Stop()
                               Dim out As New List(Of String)
                               With s.p_ITZ09D
                                   ' An empty string from the first column counts as unsent, and
                                   ' anything else as sent.
                                   .OpenReader(.p_oleRdr, "SELECT DNH_SHS_DT FROM ITTDNH")
                                   While .p_oleRdr.Read()
                                       out.Add("DNH " & If(.GetString(.p_oleRdr, 0) = "", "unsent", "sent"))
                                   End While
                                   .p_oleRdr.Close()
                               End With
                               ' The comparison is strict. M02's stored time equals the bound and
                               ' yields 0 unless the send rewrote it, while M01 yields 1 only if
                               ' the send stamped it with a later value.
                               out.AddRange(ITOPTestApp.Rows(ito.p_ITZ09D, "SELECT NHH_MSE_CD, NHH_ASNS_DT > '2026/12/04 11:00:00' FROM ITTNHH ORDER BY NHH_MSE_CD"))
                               Return String.Join(vbLf, out)
                           End Function)
    End Sub

    <Fact>
    Public Sub SendWritesAndSendsTheUnsentAsnAndStampsIt()
        Dim root As String = MakeApp("3", "6666")
        ' host is the receiving folder from PlaceHost. After the run, its SEND\TSYSND.dt0 must
        ' hold only M01's records, with the serial running 000001 then 000002 across DH and DM.
        ' TrimEnd strips the fixed-length padding before comparing.
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host, "6666")
        ITBPTests.Conf(Path.Combine(root, "conf/6666/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "1", "TSYFMT", "TSYSND", "6666"))
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IT1iteran.exe"), Path.Combine(root, "bin", "IT1iteran.exe"))
        ' 未送信の店 M01 の分だけが送られ (相手先の SEND に届く)、納品伝票と M01 の ASN に送信日時が入る (M02 は前のまま)
        Assert.Equal({"DNH sent", "M01/1", "M02/0"}, ITBPTests.RunInApp(root, AddressOf JobSend, root).Split(CChar(vbLf)))
        ' 6666 の ASN レイアウトの桁で: 見出し DH (通番・取引先・店・納品日・分類)、明細 DM (通番・伝票番号・行・JAN・数量・入数・原単価)
        Assert.Equal({"DH000001V1    M01   20261205B1", "DM000002D001      01" & "4901234567890" & "0000012" & "00000" & "000000000"},
                     File.ReadAllLines(Path.Combine(host, "SEND/TSYSND.dt0")).Select(Function(x) x.TrimEnd()).ToArray)
    End Sub

End Class
