' Tests the ITOPDP screens for chain 8888: the menu, default dates, CSV export, shipping report
' sending, the delivery list and shipping confirmation. Each Fact seeds slip headers (ITTDNH) and
' lines (ITTDNM) through MakeApp's SQL or by appending to the app's seed file. It then runs a Job
' method in the app and compares DB rows, written files and recorded dialog text joined with vbLf.
' A header is taken as shipped when DNH_SHK_DT is set, and a sent slip shows a DNH_SHS_DT of
' length 19. Jobs that raise dialogs start a timer that records and answers them, and stop it
' before reading results.
Imports System.IO
Imports Xunit

' 018/076 ITOPDP: メニュー ClsITOPD000 から各画面 (011 出荷確定 / 021 出荷報告送信 / 051 データ作成 / 031 プルーフ / 041 納品リスト / 061 送り状) が開く
Public Class ITOPDPTests
    Inherits IT1AppTest

    ''' <summary>
    ''' PressAll clicks the buttons in the order given and returns the names of the forms they open.
    ''' Button6, Button7 and Button8 open 031, 041 and 061, which is why the expected names are not
    ''' in number order.
    ''' </summary>
    Private Shared Sub JobMenu()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Using m As New ITOPDP.ClsITOPD000(s, ito)
                                   Return ITOPTestApp.PressAll(m, {"Button1", "Button2", "Button3", "Button6", "Button7", "Button8"})
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub MenuOpensEachScreen()
        Assert.Equal("ClsITOPD011,ClsITOPD021,ClsITOPD051,ClsITOPD031,ClsITOPD041,ClsITOPD061",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobMenu))
    End Sub

    ' 既定日 (ClsITOPD099.GetDefNouhinDate): 未出荷の伝票の一番早い納品日と受領日時
    Private Shared Sub JobDefaultDates()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               ' ClsITOPD099 only needs the session here; GetDefNouhinDate fills
                               ' both default properties, which are formatted for comparison.
                               Dim h As New ITOPDP.ClsITOPD099(s)
                               h.GetDefNouhinDate()
                               Return Format(h.p_datDefNouhinDate, "yyyy/MM/dd") & "|" & Format(h.p_datDefRcvhinDate, "yyyy/MM/dd HH:mm:ss")
                           End Function)
    End Sub

    <Fact>
    Public Sub DefaultDatesAreTheEarliestOpenDeliveryAndReceipt()
        ' Every slip is unshipped (DNH_SHK_DT NULL) with the same DNH_NOU_DT; only the slip
        ' number, DNH_TNH_DT and DNH_RCV_DT differ.
        Dim dnh As Func(Of String, Integer, String, String) =
            Function(den, tnh, rcv) "INSERT INTO ITTDNH (DNH_SYA_CD,DNH_BST_CD,DNH_GRP_CD,DNH_MSE_CD,DNH_TRI_CD,DNH_NOU_DT,DNH_DEN_NO,DNH_DEN_EDA,DNH_TNH_DT,DNH_RCV_DT,DNH_SHK_DT,DNH_DEL_F) " &
                                    "VALUES ('8888','B1','G1','M1','V1',20261210,'" & den & "',0," & tnh & "," & rcv & ",NULL,0);" & vbLf
        ' D0003 has no receipt time. The expected receipt time is D0002's, the earlier of the two
        ' that are set, so the NULL is not taken as earliest.
        Dim sql As String = dnh("D0001", 20261212, "'2026/12/06 08:00:00'") & dnh("D0002", 20261210, "'2026/12/05 09:30:00'") & dnh("D0003", 20261211, "NULL")
        ' 未出荷の 3 伝票: 納品日は 12/10、受領日時は受領日時のある伝票の一番早いもの
        Assert.Equal("2026/12/10|2026/12/05 09:30:00", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql), AddressOf JobDefaultDates))
    End Sub

    ' データ作成 (051 → 022 の CNYFMT): 出荷確定済の伝票を、選んだ納品日について設定のレイアウトの CSV に書く
    Private Shared Sub JobExport()
        ' Picks a delivery date in cboSyoriDate and exports as CSV to nouhin.csv. It returns the
        ' comma-joined date list, the file lines and the dialogs.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Replier(seen)
                               Dim file As String = Path.Combine(ITOPTestApp.Root, "nouhin.csv")
                               Dim dates As String
                               Using frm As New ITOPDP.ClsITOPD051(s, New ITOPDP.ClsITOPD099(s), ito)
                                   frm.Show()
                                   Dim cbo As ComboBox = CType(ITOPTestApp.Ctl(frm, "cboSyoriDate"), ComboBox)
                                   dates = String.Join(",", cbo.Items.Cast(Of Object))
                                   ' The date is set through Text rather than SelectedIndex, so it
                                   ' must match an item's text exactly.
                                   cbo.Text = "2026/12/10"
                                   CType(ITOPTestApp.Ctl(frm, "rdoCSV"), RadioButton).Checked = True
                                   ITOPTestApp.Ctl(frm, "txtpath").Text = file
                                   CType(ITOPTestApp.Ctl(frm, "btnSubmit"), Button).PerformClick()
                                   frm.Close()
                               End Using
                               tmr.Stop()
                               ' IO.File is qualified because the local variable file hides the
                               ' File class.
                               Return String.Join(vbLf, {dates}.Concat(IO.File.ReadAllLines(file, Text.Encoding.GetEncoding("Shift_JIS"))).Concat(seen))
                           End Function)
    End Sub

    <Fact>
    Public Sub ExportWritesTheShippedSlipsAsCsv()
        ' Builds a header whose DNH_SHK_DT is passed as SQL text, so "NULL" leaves the slip
        ' unshipped.
        Dim dnh As Func(Of String, String, String) =
            Function(den, shk) "INSERT INTO ITTDNH (DNH_SYA_CD,DNH_BST_CD,DNH_GRP_CD,DNH_MSE_CD,DNH_TRI_CD,DNH_NOU_DT,DNH_DEN_NO,DNH_DEN_EDA,DNH_TNH_DT,DNH_SHK_DT,DNH_DEL_F) " &
                               "VALUES ('8888','B1','G1','M1','V1',20261210,'" & den & "',0,20261210," & shk & ",0);" & vbLf
        Dim dnm As Func(Of String, Integer, String, Integer, Integer, String) =
            Function(den, gyo, jan, su, gak) "INSERT INTO ITTDNM (DNM_SYA_CD,DNM_BST_CD,DNM_GRP_CD,DNM_MSE_CD,DNM_TRI_CD,DNM_NOU_DT,DNM_DEN_NO,DNM_DEN_EDA,DNM_GYO_NO,DNM_JAN_CD,DNM_SU,DNM_GEN_GAK,DNM_DEL_F) " &
                                             "VALUES ('8888','B1','G1','M1','V1',20261210,'" & den & "',0," & gyo & ",'" & jan & "'," & su & "," & gak & ",0);" & vbLf
        ' D0001 is shipped with two lines, and D0002 is unshipped with one line. Only D0001's
        ' lines appear in the expected CSV.
        Dim root As String = ITOPTestApp.MakeApp(dnh("D0001", "'2026/12/09 10:00:00'") & dnm("D0001", 1, "4901234567890", 10, 1200) & dnm("D0001", 2, "4901234567891", 3, 360) &
                                                 dnh("D0002", "NULL") & dnm("D0002", 1, "4901234567892", 5, 500))
        ' CSV のレイアウト (CNYFMT / CNYRLDM) はサンプルチェーンのもの
        ' 納品日の一覧は出荷確定済の伝票のもの。未確定の D0002 は書かない
        Assert.Equal({"         ,2026/12/10", """DM"",""D0001"",""1"",""4901234567890"",10,1200", """DM"",""D0001"",""2"",""4901234567891"",3,360", "データ出力完了しました。"},
                     ITOPTestApp.RunInApp(root, AddressOf JobExport).Split(CChar(vbLf)))
    End Sub

    ' CNYFMT の行区切り (IDTLINE) が TAB なら各行の後に TAB、区切無 (空) なら何も付けない
    <Fact>
    Public Sub ExportEndsTheCsvLinesWithTheSetDelimiter()
        Dim lines As New List(Of String)
        ' Runs the export twice, with IDTLINE set to TAB and to empty, in a fresh app each time.
        For Each idt As String In {"TAB", ""}
            Dim sql As String = "INSERT INTO ITTDNH (DNH_SYA_CD,DNH_BST_CD,DNH_GRP_CD,DNH_MSE_CD,DNH_TRI_CD,DNH_NOU_DT,DNH_DEN_NO,DNH_DEN_EDA,DNH_TNH_DT,DNH_SHK_DT,DNH_DEL_F) " &
                                "VALUES ('8888','B1','G1','M1','V1',20261210,'D0001',0,20261210,'2026/12/09 10:00:00',0);" & vbLf
            For Each gyo As Integer In {1, 2}
                sql &= "INSERT INTO ITTDNM (DNM_SYA_CD,DNM_BST_CD,DNM_GRP_CD,DNM_MSE_CD,DNM_TRI_CD,DNM_NOU_DT,DNM_DEN_NO,DNM_DEN_EDA,DNM_GYO_NO,DNM_JAN_CD,DNM_SU,DNM_GEN_GAK,DNM_DEL_F) " &
                       "VALUES ('8888','B1','G1','M1','V1',20261210,'D0001',0," & gyo & ",'490123456789" & gyo & "',10,1200,0);" & vbLf
            Next
            Dim root As String = ITOPTestApp.MakeApp(sql)
            ITOPTestApp.LineDelimiter(root, "8888", "CNYFMT", idt)
            ' Element 1 is the CSV content, since element 0 is the date list. With either setting
            ' no line break is written, so ReadAllLines sees both records as one line.
            lines.Add(ITOPTestApp.RunInApp(root, AddressOf JobExport).Split(CChar(vbLf))(1))
        Next
        Dim dm As Func(Of Integer, String) = Function(gyo) """DM"",""D0001"",""" & gyo & """,""490123456789" & gyo & """,10,1200"
        ' With TAB it is dm(1) TAB dm(2) TAB, and with empty it is dm(1) directly followed by
        ' dm(2).
        Assert.Equal({dm(1) & vbTab & dm(2) & vbTab, dm(1) & dm(2)}, lines)
    End Sub

    ' 出荷報告送信 (021 → 022 の TNYFMT、JCA 手順): 出荷確定済で未送信の伝票を送り、送信日時を付け、入荷予定 (ITTNYH/NYM) を出力用 DB に作る
    Private Shared Sub JobSend()
        ' Sends through ClsITOPD021 using a session made as if entered from the ClsITOPD000 menu.
        ' It returns the sent file, history rows, the DNH_SHS_DT lengths, the arrival plans in the
        ' output DB and the dialogs.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.MenuSession(GetType(ITOPDP.ClsITOPD000), ito)
                               For Each den As String In {"D0001", "D0002"}
                                   s.p_ITZ09D.Execute("INSERT INTO ITTDNH (DNH_SYA_CD,DNH_BST_CD,DNH_GRP_CD,DNH_MSE_CD,DNH_TRI_CD,DNH_NOU_DT,DNH_DEN_NO,DNH_DEN_EDA,DNH_TNH_DT,DNH_SHK_DT,DNH_DEL_F) " &
                                                      "VALUES ('8888','B1','G1','M1','V1',20261210,'" & den & "',0,20261210," & If(den = "D0001", "'2026/12/09 10:00:00'", "NULL") & ",0)")
                                   s.p_ITZ09D.Execute("INSERT INTO ITTDNM (DNM_SYA_CD,DNM_BST_CD,DNM_GRP_CD,DNM_MSE_CD,DNM_TRI_CD,DNM_NOU_DT,DNM_DEN_NO,DNM_DEN_EDA,DNM_GYO_NO,DNM_JAN_CD,DNM_SU,DNM_GEN_TAN,DNM_GEN_GAK,DNM_DEL_F) " &
                                                      "VALUES ('8888','B1','G1','M1','V1',20261210,'" & den & "',0,1,'4901234567890',10,120,1200,0)")
                               Next
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Replier(seen)
                               Using frm As New ITOPDP.ClsITOPD021(s, New ITOPDP.ClsITOPD099(s), ito)
                                   frm.Show()
                                   ' Clears chkProofList so the send runs with that option off.
                                   CType(ITOPTestApp.Ctl(frm, "chkProofList"), CheckBox).Checked = False
                                   CType(ITOPTestApp.Ctl(frm, "btnSoushin"), Button).PerformClick()
                                   frm.Close()
                               End Using
                               tmr.Stop()
                               ' The file sent under JCA/SEND is read back as Shift_JIS with CRLF
                               ' turned into "/".
                               Dim out As New List(Of String) From {File.ReadAllText(Path.Combine(ITOPTestApp.Root, "JCA/SEND/TNYSND.dt0"), Text.Encoding.GetEncoding("Shift_JIS")).Replace(vbCrLf, "/")}
                               out.AddRange(ITOPTestApp.Rows(s.p_ITZ09D, "SELECT CMH_SR_KBN, CMH_SR_CNT FROM ITCCMH"))
                               out.AddRange(ITOPTestApp.Rows(s.p_ITZ09D, "SELECT DNH_DEN_NO, length(DNH_SHS_DT) FROM ITTDNH ORDER BY DNH_DEN_NO"))
                               out.AddRange(ITOPTestApp.Rows(ito.p_ITZ09D, "SELECT NYH_DEN_NO, NYH_NYT_DT, NYH_TNH_DT FROM ITTNYH"))
                               out.AddRange(ITOPTestApp.Rows(ito.p_ITZ09D, "SELECT NYM_DEN_NO, NYM_GYO_NO, NYM_JAN_CD, NYM_SU, NYM_ZANSU, NYM_GEN_TAN, NYM_GEN_GAK FROM ITTNYM"))
                               out.AddRange(seen)
                               Return String.Join(vbLf, out)
                           End Function)
    End Sub

    <Fact>
    Public Sub SendReportsTheShippedSlipsAndMakesArrivalPlans()
        ' Jca places the TNYFMT layout and TNYSND send file settings, and OutDb creates the output
        ' DB that receives ITTNYH/ITTNYM.
        Dim root As String = MakeApp("2")
        ITOPTestApp.Jca(root, "TNYFMT", "TNYSND")
        ITOPTestApp.OutDb(root)
        Dim res As String = ITOPTestApp.RunInApp(root, AddressOf JobSend)
        ' 送るのは出荷確定済の D0001 だけ: 送信履歴の件数 1、送信日時、入荷予定 1 伝票 1 行 (残数 = 数量)
        Assert.Equal({"DMD0001   49012345678900001000001200    /", "2/1", "D0001/19", "D0002/", "D0001/20261210/20261210",
                      "D0001/1/4901234567890/10/10/120/1200", "送信完了しました。"}, res.Split(CChar(vbLf)))
    End Sub

    <Fact>
    Public Sub SendLeavesOutDeletedAndClearedSlips()
        Dim root As String = MakeApp("2")
        ITOPTestApp.Jca(root, "TNYFMT", "TNYSND")
        ITOPTestApp.OutDb(root)
        ' 出荷確定済で未送信の伝票がもう 2 つ: 削除済 (DNH_DEL_F 1) の D0003 と消し込み済 (DNH_TEL_DT) の D0004
        Dim sql As New Text.StringBuilder
        ' D0003 is shipped but deleted (DNH_DEL_F 1). D0004 is shipped and live but has DNH_TEL_DT
        ' set.
        For Each d As String() In {({"D0003", "NULL", "1"}), ({"D0004", "'2026/12/09 11:00:00'", "0"})}
            sql.Append("INSERT INTO ITTDNH (DNH_SYA_CD,DNH_BST_CD,DNH_GRP_CD,DNH_MSE_CD,DNH_TRI_CD,DNH_NOU_DT,DNH_DEN_NO,DNH_DEN_EDA,DNH_TNH_DT,DNH_SHK_DT,DNH_TEL_DT,DNH_DEL_F) " &
                       "VALUES ('8888','B1','G1','M1','V1',20261210,'" & d(0) & "',0,20261210,'2026/12/09 10:00:00'," & d(1) & "," & d(2) & ");" & vbLf)
            sql.Append("INSERT INTO ITTDNM (DNM_SYA_CD,DNM_BST_CD,DNM_GRP_CD,DNM_MSE_CD,DNM_TRI_CD,DNM_NOU_DT,DNM_DEN_NO,DNM_DEN_EDA,DNM_GYO_NO,DNM_JAN_CD,DNM_SU,DNM_GEN_TAN,DNM_GEN_GAK,DNM_DEL_F) " &
                       "VALUES ('8888','B1','G1','M1','V1',20261210,'" & d(0) & "',0,1,'4901234567891',5,100,500,0);" & vbLf)
        Next
        ' Appending to the app's seed SQL before the run places these slips beside the two JobSend
        ' inserts, as the D0003/ and D0004/ rows in the expected output show.
        File.AppendAllText(Path.Combine(root, "mdb", "quateRen.sql"), sql.ToString)
        Dim res As String = ITOPTestApp.RunInApp(root, AddressOf JobSend)
        ' 確認と一覧と同じく、送るのは D0001 だけ: D0003 / D0004 に送信日時も入荷予定も付かない
        Assert.Equal({"DMD0001   49012345678900001000001200    /", "2/1", "D0001/19", "D0002/", "D0003/", "D0004/", "D0001/20261210/20261210",
                      "D0001/1/4901234567890/10/10/120/1200", "送信完了しました。"}, res.Split(CChar(vbLf)))
    End Sub

    <Fact>
    Public Sub SendTakesAShippedSlipWithoutLines()
        Dim root As String = MakeApp("2")
        ITOPTestApp.Jca(root, "TNYFMT", "TNYSND")
        ITOPTestApp.OutDb(root)
        ' 出荷確定済で未送信の伝票がもう 1 つ: 明細の無い D0003 (LEFT JOIN で明細の列は NULL)
        File.AppendAllText(Path.Combine(root, "mdb", "quateRen.sql"),
                           "INSERT INTO ITTDNH (DNH_SYA_CD,DNH_BST_CD,DNH_GRP_CD,DNH_MSE_CD,DNH_TRI_CD,DNH_NOU_DT,DNH_DEN_NO,DNH_DEN_EDA,DNH_TNH_DT,DNH_SHK_DT,DNH_DEL_F) " &
                           "VALUES ('8888','B1','G1','M1','V1',20261210,'D0003',0,20261210,'2026/12/09 10:00:00',0);" & vbLf)
        ' D0003 is a shipped header with no ITTDNM row.
        Dim res As String() = ITOPTestApp.RunInApp(root, AddressOf JobSend).Split(CChar(vbLf))
        ' 原単価 0 円の明細ではないので送信は止まらず、D0003 にも送信日時が付く (件数は LEFT JOIN の 2 行)
        Assert.Equal({"2/2", "D0001/19", "D0002/", "D0003/19"}, res.Skip(1).Take(4))
        Assert.Equal("送信完了しました。", res.Last())
    End Sub

    ' 納品リスト (041): 選んだ納品日の出荷確定済の伝票をプレビューする。明細の無い伝票も LEFT JOIN で残る
    Private Shared Sub JobDeliveryList()
        ' Its own timer is used instead of Replier. Every 300 ms it takes the last visible modal
        ' form and records its Name, or the message text when the form has no name. It then
        ' cancels that form, so the preview closes without further input.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               ' Relative report and schema paths point to the per-chain folders
                               ' the Fact copies into the app.
                               s.p_strReportPath = "..\rpt\8888" : s.p_strSchemaPath = "..\xsd\8888"
                               Dim seen As New List(Of String)
                               Dim tmr As New Timer With {.Interval = 300}
                               AddHandler tmr.Tick, Sub()
                                                        Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                                        If top Is Nothing Then Exit Sub
                                                        seen.Add(top.Name & If(top.Name = "", " " & ITFPTests.MsgText(top), ""))
                                                        top.DialogResult = DialogResult.Cancel
                                                    End Sub
                               tmr.Start()
                               Using frm As New ITOPDP.ClsITOPD041(s, New ITOPDP.ClsITOPD099(s), 1, ito)
                                   frm.Show()
                                   ITOPTestApp.Ctl(frm, "cboSyoriDate").Text = "2026/12/10"
                                   Dim bar As ToolBar = CType(ITOPTestApp.Ctl(frm, "ctlToolBar"), ToolBar)
                                   ' ToolBar has no public way to raise a button click, so the
                                   ' protected OnButtonClick is invoked by reflection with
                                   ' Buttons(3).
                                   GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, {New ToolBarButtonClickEventArgs(bar.Buttons(3))})
                                   frm.Close()
                               End Using
                               tmr.Stop()
                               Return String.Join(vbLf, seen)
                           End Function)
    End Sub

    <Fact>
    Public Sub DeliveryListPreviewsASlipWithoutLines()
        ' DNH_FIL_NUM1 and DNH_FIL_NUM4 are given as 0 rather than left NULL, and the slip has no
        ' lines.
        Dim root As String = ITOPTestApp.MakeApp("INSERT INTO ITTDNH (DNH_SYA_CD,DNH_BST_CD,DNH_GRP_CD,DNH_MSE_CD,DNH_TRI_CD,DNH_NOU_DT,DNH_DEN_NO,DNH_DEN_EDA,DNH_TNH_DT,DNH_SHK_DT,DNH_FIL_NUM1,DNH_FIL_NUM4,DNH_DEL_F) " &
                                                 "VALUES ('8888','B1','G1','M1','V1',20261210,'D0001',0,20261210,'2026/12/09 10:00:00',0,0,0);" & vbLf)
        ' Copies the chain 8888 report and schema files from the repository's app folder into the
        ' test app.
        For Each d As String In {"rpt", "xsd"}
            Directory.CreateDirectory(Path.Combine(root, d, "8888"))
            For Each f As String In Directory.GetFiles(Path.Combine(IT1PartApp.Repo(), "app", d, "8888"))
                File.Copy(f, Path.Combine(root, d, "8888", Path.GetFileName(f)))
            Next
        Next
        ' Only the preview form's name is recorded, with no message dialog.
        Assert.Equal("ClsITZ014", ITOPTestApp.RunInApp(root, AddressOf JobDeliveryList))
    End Sub

    ' 出荷確定 (011): メーカー・納品日・店・時刻・出荷日・荷降場所を順に選んで一覧を出し、選んだ伝票に出荷確定日時と箱数・原価合計を入れる
    Private Shared Sub JobConfirm()
        ' Chooses the last item in each combo in order, records the choice, lists slips with
        ' Buttons(1), then selects the first row, enters 3 boxes and confirms with Buttons(3).
        ' Afterwards it reads back the DNH rows and the dialogs.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Replier(seen)
                               Dim out As New List(Of String)
                               Using frm As New ITOPDP.ClsITOPD011(s, New ITOPDP.ClsITOPD099(s), ito)
                                   frm.Show()
                                   ' The combos are set in this order because each selection comes
                                   ' before the next in the screen's sequence. The control names,
                                   ' including CboNouTM and ctlToolBer, are used exactly as they
                                   ' appear.
                                   For Each c As String In {"cboNohinDate", "cboMse", "CboNouTM", "cboSyuDt", "cboNioro"}
                                       Dim cbo As ComboBox = CType(ITOPTestApp.Ctl(frm, c), ComboBox)
                                       cbo.SelectedIndex = cbo.Items.Count - 1
                                       out.Add(c & "=" & cbo.Text)
                                   Next
                                   Dim bar As ToolBar = CType(ITOPTestApp.Ctl(frm, "ctlToolBer"), ToolBar)
                                   Dim click As Reflection.MethodInfo = GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                   click.Invoke(bar, New Object() {New ToolBarButtonClickEventArgs(bar.Buttons(1))})
                                   ' After listing, the two slip number labels and the first cost
                                   ' total are captured before anything is selected.
                                   out.Add(ITOPTestApp.Ctl(frm, "lblDenNO1").Text & "/" & ITOPTestApp.Ctl(frm, "lblDenNO2").Text & "/" & ITOPTestApp.Ctl(frm, "lblSumGenka1").Text)
                                   CType(ITOPTestApp.Ctl(frm, "chkSel1"), CheckBox).Checked = True
                                   ITOPTestApp.Ctl(frm, "txtSouHako").Text = "3"
                                   click.Invoke(bar, New Object() {New ToolBarButtonClickEventArgs(bar.Buttons(3))})
                                   frm.Close()
                               End Using
                               tmr.Stop()
                               out.AddRange(ITOPTestApp.Rows(s.p_ITZ09D, "SELECT DNH_DEN_NO, length(DNH_SHK_DT), DNH_FIL_NUM2, DNH_FIL_NUM3, DNH_FIL_NUM5 FROM ITTDNH ORDER BY DNH_DEN_NO"))
                               out.AddRange(seen)
                               Return String.Join(vbLf, out)
                           End Function)
    End Sub

    <Fact>
    Public Sub ConfirmStampsTheChosenSlipsAsShipped()
        Dim sql As New Text.StringBuilder
        For Each den As String In {"D0001", "D0002"}
            ' DNH_FIL_CHR2 is seeded as an empty string and DNH_FIL_NUM1/DNH_FIL_NUM4 as 0.
            sql.Append("INSERT INTO ITTDNH (DNH_SYA_CD,DNH_BST_CD,DNH_GRP_CD,DNH_MSE_CD,DNH_MSE_NM,DNH_TRI_CD,DNH_NOU_DT,DNH_DEN_NO,DNH_DEN_EDA,DNH_TNH_DT,DNH_FIL_CHR2,DNH_FIL_NUM1,DNH_FIL_NUM4,DNH_DEL_F) " &
                       "VALUES ('8888','B1','G1','M1','ミセ','V1',20261210,'" & den & "',0,20261210,'',0,0,0);" & vbLf)
            For Each gyo As Integer In {1, 2}
                ' Each slip has two lines of DNM_GEN_GAK 1200, so each slip's cost total is 1200 +
                ' 1200 = 2400, shown as "2,400" in the label.
                sql.Append("INSERT INTO ITTDNM (DNM_SYA_CD,DNM_BST_CD,DNM_GRP_CD,DNM_MSE_CD,DNM_TRI_CD,DNM_NOU_DT,DNM_DEN_NO,DNM_DEN_EDA,DNM_GYO_NO,DNM_SU,DNM_GEN_GAK,DNM_BAI_GAK,DNM_DEL_F) " &
                           "VALUES ('8888','B1','G1','M1','V1',20261210,'" & den & "',0," & gyo & ",10,1200," & gyo * 100 & ",0);" & vbLf)
            Next
        Next
        Dim root As String = ITOPTestApp.MakeApp(sql.ToString)
        ' 一覧の列 (KOUMOKU1-4, 6, 7) はサンプルチェーンの ITOPD01 のもの
        Dim res As String = ITOPTestApp.RunInApp(root, AddressOf JobConfirm)
        ' 2 伝票が並び、選んだ D0001 だけに確定日時、箱数 3、運送 0、原価合計 2400 (2 行分)
        Assert.Equal({"cboNohinDate=2026/12/10", "cboMse=M1:ミセ", "CboNouTM=設定なし", "cboSyuDt=設定なし", "cboNioro=設定なし", "D0001/D0002/2,400",
                      "D0001/19/3/0/2400", "D0002////", "入荷予定データの確定をしました"}, res.Split(CChar(vbLf)))
    End Sub

    ' 切り上げ (ClsITOPD099.RoundUp): 残す桁より下に端数があれば、0.1 に満たなくても一つ上げる
    <Fact>
    Public Sub RoundUpRaisesASmallRemainder()
        ' RoundUp is a non-public instance method, so it is reached through reflection on an
        ' instance built with a Nothing session.
        Dim roundUp As Reflection.MethodInfo = GetType(ITOPDP.ClsITOPD099).GetMethod("RoundUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Dim h As New ITOPDP.ClsITOPD099(Nothing)
        Dim up As Func(Of Decimal, Integer, Decimal) = Function(x, n) CDec(roundUp.Invoke(h, New Object() {x, n}))
        ' 1.001 は小数 1 桁で 1.1、1201 は百の位で 1300。割り切れる 1.2 はそのまま
        Assert.Equal({1.1D, 1300D, 1.2D}, {up(1.001D, 1), up(1201D, -2), up(1.2D, 1)})
    End Sub

End Class
