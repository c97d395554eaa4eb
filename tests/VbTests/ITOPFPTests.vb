' Tests for the ITOPFP payment and billing screens that drive the real forms and database from end
' to end. Each test builds an app root with MakeScreenApp or MakeApp, sometimes rewriting its XML
' layout files under conf/<chain>, and passes a shared Job sub to RunInApp. The job hands a
' function to ITOPTestApp.Answer, and the string that function builds is what RunInApp returns to
' the assertion. Inside the function the job opens a session, seeds tables with SQL through
' ito.p_ITZ09D, drives a form by finding controls by name, then reads back the written file or the
' table rows. A Closer, Replier or Dismiss timer gets the seen list before any step that can open
' a window, and is stopped once the form work is done.
Imports System.IO
Imports Xunit

' 077 ITOPFP (出力のサンプルチェーン 6666、支払は 8888 でも): 起動クラス ClsITOPFP099 が画面 0 で拡張メニュー ClsITOPF000 を開き、メニューから各画面
' (021 EDI外請求データ作成 / 031 請求データ送信 / 041 請求リスト / 051 請求データ出力 / 111 支払データ受信 / 121 支払データ照会 /
' 141 支払リスト / 151 支払データ出力) が開く。ほかの番号は「提供されていません」。
Public Class ITOPFPTests
    Inherits IT1AppTest

    ' 画面の設定 (業務 ITOPF と各機能) は出荷するサンプルチェーンのもの
    Friend Shared Function MakeScreenApp() As String
        ' Uses the default chain, so the config this root holds is the one under conf/8888 that
        ' PaymentCsvApp and the fixed-length test edit afterwards.
        Return ITOPTestApp.MakeApp("")
    End Function

    ''' <summary>
    ''' Screen 0 of the launcher and a number with no screen are both recorded through the Closer
    ''' timer. The menu is then built directly so that PressAll can push its eight buttons in order.
    ''' </summary>
    Private Shared Sub JobLauncherAndMenu()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito, "6666")
                               Dim seen As New List(Of String)
                               ' Started before the launcher is called, so every window the
                               ' launcher opens is put into seen and closed, and the job does not
                               ' stop there.
                               Dim tmr As Timer = ITOPTestApp.Closer(seen)
                               Dim launcher As New ITOPFP.ClsITOPFP099(s, ito)
                               launcher.MyClsFormShow(0)
                               launcher.MyClsFormShow(999)
                               ' Stopped before the menu is built because from here on PressAll
                               ' takes seen itself. A live Closer would otherwise also act on the
                               ' screens the buttons open.
                               tmr.Stop()
                               Using m As New ITOPFP.ClsITOPF000(s, ito)
                                   Return ITOPTestApp.PressAll(m, {"Button1", "Button2", "Button3", "Button4", "Button5", "Button6", "Button7", "Button8"}, seen)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub LauncherOpensMenuAndMenuOpensEachScreen()
        ' The first two names come from MyClsFormShow(0) and MyClsFormShow(999). The remaining
        ' eight follow Button1 to Button8 in order, one screen for each button.
        Assert.Equal("ClsITOPF000,ClsITOPFP999,ClsITOPF021,ClsITOPF031,ClsITOPF041,ClsITOPF051,ClsITOPF111,ClsITOPF121,ClsITOPF141,ClsITOPF151",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp("", "6666"), AddressOf JobLauncherAndMenu))
    End Sub

    ' 出力画面 (051 / 151) で店舗は全店、対象期間は一覧の最後 (先頭は空白)、書式 (rdo、既定は CSV) と保存先を指定して実行し、書いたファイルを返す
    Friend Shared Function Export(ByVal frm As Form, ByVal file As String, ByVal seen As List(Of String), Optional ByVal rdo As String = "rdoCSV") As String
        ' The timer runs through the whole submit, so any message box that the export raises is
        ' closed and noted in seen instead of blocking the test.
        Dim tmr As Timer = ITOPTestApp.Closer(seen)
        ' An exception thrown on the UI thread lands in seen with a TEX prefix. A failed export
        ' therefore reports its cause in the NOFILE result and does not vanish.
        AddHandler Application.ThreadException, Sub(o, e) seen.Add("TEX " & e.Exception.ToString)
        frm.Show()
        ' Lets the form finish loading, so the period combo is filled before the next line picks
        ' from it.
        Application.DoEvents()
        ' Picks the last entry in the period list. Find searches nested controls, and indexing (0)
        ' throws if the named control is not on the form.
        With CType(frm.Controls.Find("CboKikan", True)(0), ComboBox) : .SelectedIndex = .Items.Count - 1 : End With
        CType(frm.Controls.Find(rdo, True)(0), RadioButton).Checked = True
        frm.Controls.Find("txtpath", True)(0).Text = file
        ' PerformClick runs the submit handler synchronously, so the file is complete, or was
        ' never written, by the time the next line runs.
        CType(frm.Controls.Find("btnSubmit", True)(0), Button).PerformClick()
        tmr.Stop()
        frm.Close()
        ' With no file, the result lists what seen caught instead, so a failing assertion shows
        ' the dialogs or exceptions.
        If Not IO.File.Exists(file) Then Return "NOFILE " & String.Join(",", seen)
        ' ReadAllLines drops the line ends, so CRLF output compares against vbLf joins. A file
        ' written with no line delimiter comes back as one line.
        Return String.Join(vbLf, IO.File.ReadAllLines(file, Text.Encoding.GetEncoding("Shift_JIS")))
    End Function

    ' 支払データ出力 (151): 受信済みの支払データ (ITTSHH、店 M01 と M02 の 1 件ずつ) を rdo の書式 (CSHFMT の CSV か FSHFMT の固定長) で書く
    Private Shared Function PaymentExport(ByVal rdo As String) As String
        ' Opens the default-chain session. The rows below use company 8888 so that the payment
        ' screen finds them.
        Dim ito As ITOP.ClsITO99Z = Nothing
        Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
        ' Each array holds store code, store name, slip number and amount. The amount is spliced
        ' in unquoted, so it goes into a numeric column.
        For Each r As String() In {New String() {"M01", "店一", "D0001", "12000"}, New String() {"M02", "店二", "D0002", "3400"}}
            ' Both rows share the same supplier, closing date and period, so the single period the
            ' export screen offers covers both stores.
            ito.p_ITZ09D.Execute("INSERT INTO ITTSHH (SHH_SYA_CD, SHH_TRI_CD, SHH_MSE_CD, SHH_MSE_NM, SHH_DEN_NO, SHH_SHR_GAK, SHH_SIME_DT, " &
                                 "SHH_KIKAN_ST, SHH_KIKAN_ED, SHH_DEL_F) VALUES ('8888', 'V1', '" & r(0) & "', '" & r(1) & "', '" & r(2) & "', " & r(3) &
                                 ", 20261231, 20261201, 20261231, 0)")
        Next
        Dim seen As New List(Of String)
        ' The form is disposed after Export returns, and Export has already closed it, so the file
        ' is read back while the session is still open.
        Using f As New ITOPFP.ClsITOPF151(s, ito)
            Return Export(f, Path.Combine(ITOPTestApp.Root(), "pay.csv"), seen, rdo)
        End Using
    End Function

    Private Shared Sub JobPaymentExport()
        ' Same data and screen as JobPaymentExportFixed. Only the format radio button differs.
        ITOPTestApp.Answer(Function() PaymentExport("rdoCSV"))
    End Sub

    Private Shared Sub JobPaymentExportFixed()
        ITOPTestApp.Answer(Function() PaymentExport("rdoFixed"))
    End Sub

    ' 支払データ出力 (151) の CSV: サンプルチェーンの CSHFMT で明細 DM のほかに ids のレコードも「使用」にし (識別子はレコード名、項目は DM と同じ CSHRL<id>)、
    ' 各レコードのレコード長を recLen にする
    Private Shared Function PaymentCsvApp(ByVal recLen As String, ByVal ParamArray ids As String()) As String
        ' Every Conf whose KEY3 is RECLEN gets recLen, whichever record it belongs to, DM
        ' included. Passing an empty string blanks them all.
        Dim root As String = MakeScreenApp()
        Dim conf As String = Path.Combine(root, "conf", "8888")
        Dim x As XDocument = XDocument.Load(Path.Combine(conf, "CSHFMT.xml"))
        For Each c As XElement In x.Root.Elements("Conf").Where(Function(e) e.Element("KEY3").Value = "RECLEN")
            c.Element("VALUE").Value = recLen
        Next
        x.Save(Path.Combine(conf, "CSHFMT.xml"))
        ' The extra records reuse the CSHRLDM item layout, so each one writes the same fields as
        ' the detail and differs only in its identifier.
        ITOPCPTests.UseCsvRecords(root, "8888", "CSHFMT", "CSHRLDM", ids)
        Return root
    End Function

    Private Shared Function PaymentLine(ByVal id As String, ByVal mse As String) As String
        ' Builds one expected CSV line. For example, PaymentLine("DT", "M02") gives
        ' "DT","M02","D0002",3400. Any store other than M01 gets the second row's slip number and
        ' amount, and the store name is not part of this layout.
        Return """" & id & """,""" & mse & """," & If(mse = "M01", """D0001"",12000", """D0002"",3400")
    End Function

    <Fact>
    Public Sub PaymentExportWritesThePaymentRows()
        Dim root As String = MakeScreenApp()
        ' With the shipped layout only DM is in use, so there is one line per seeded row, in store
        ' order.
        Assert.Equal("""DM"",""M01"",""D0001"",12000" & vbLf & """DM"",""M02"",""D0002"",3400",
                     ITOPTestApp.RunInApp(root, AddressOf JobPaymentExport))
    End Sub

    ''' <summary>
    ''' No ids are passed, so only DM is in use. The output equals the default layout's even though
    ''' each record length is empty.
    ''' </summary>
    <Fact>
    Public Sub PaymentCsvExportTakesALayoutWithNoRecordLength()
        ' CSV ではレコード長を使わないので、空のレコード長も通る
        Assert.Equal(PaymentLine("DM", "M01") & vbLf & PaymentLine("DM", "M02"), ITOPTestApp.RunInApp(PaymentCsvApp(""), AddressOf JobPaymentExport))
    End Sub

    ''' <summary>
    ''' The DH and DM lines for a store are identical apart from the identifier, so the header is
    ''' filled from that store's row.
    ''' </summary>
    <Fact>
    Public Sub PaymentCsvExportWritesTheSlipHeaderInUse()
        ' 伝票ヘッダ DH も使うレイアウト: 店ごとに明細の前に DH を書く
        Assert.Equal({PaymentLine("DH", "M01"), PaymentLine("DM", "M01"), PaymentLine("DH", "M02"), PaymentLine("DM", "M02")},
                     ITOPTestApp.RunInApp(PaymentCsvApp("60", "DH"), AddressOf JobPaymentExport).Split(CChar(vbLf)))
    End Sub

    ''' <summary>
    ''' With one row per store, each DT repeats that store's row. FT repeats M02, the last row
    ''' written.
    ''' </summary>
    <Fact>
    Public Sub PaymentCsvExportWritesTheTrailersOfTheLastGroupToo()
        ' 店ごとの 2 グループ: どちらの後にも伝票トレーラ DT、最後にファイルトレーラ FT (最後の行から)
        Assert.Equal({PaymentLine("DM", "M01"), PaymentLine("DT", "M01"), PaymentLine("DM", "M02"), PaymentLine("DT", "M02"), PaymentLine("FT", "M02")},
                     ITOPTestApp.RunInApp(PaymentCsvApp("60", "DT", "FT"), AddressOf JobPaymentExport).Split(CChar(vbLf)))
    End Sub

    <Fact>
    Public Sub PaymentCsvExportWithNoLineDelimiterWritesTheRecordsWithoutALineEnd()
        ' The expected value has no vbLf because Export's ReadAllLines sees the undelimited output
        ' as a single line.
        Dim root As String = MakeScreenApp()
        ITOPTestApp.LineDelimiter(root, "8888", "CSHFMT", "")
        ' 行区切り (IDTLINE) が区切無 (空): 2 店の明細をつなげて 1 行に書く
        Assert.Equal(PaymentLine("DM", "M01") & PaymentLine("DM", "M02"), ITOPTestApp.RunInApp(root, AddressOf JobPaymentExport))
    End Sub

    <Fact>
    Public Sub PaymentFixedExportWritesTheTrailersOfTheLastGroupFromItsRow()
        ' 固定長 FSHFMT (基本長 14) の明細 DM・伝票トレーラ DT・ファイルトレーラ FT: 識別子、店 4 桁、支払額 8 桁
        Dim root As String = MakeScreenApp()
        ' Base length 14 = identifier 2 + store 4 + amount 8. Each record therefore fills exactly
        ' one line with no padding left over.
        ITOP8.Fmt(root, "FSHFMT", 14, {"DM", "DT", "FT"})
        For Each id As String In {"DM", "DT", "FT"}
            ' The X field pads the store on the right with a space ("M01 "), and the 9 field pads
            ' the amount with leading zeros (12000 becomes 00012000).
            ITOP8.Layout(root, "FSHRL" & id, id, {New String() {"SHH_MSE_CD", "X", "4"}, New String() {"SHH_SHR_GAK", "9", "8"}})
        Next
        ' 最後の店 M02 の後にも DT、最後に FT (どちらも最後の行から)
        Assert.Equal({"DMM01 00012000", "DTM01 00012000", "DMM02 00003400", "DTM02 00003400", "FTM02 00003400"},
                     ITOPTestApp.RunInApp(root, AddressOf JobPaymentExportFixed).Split(CChar(vbLf)))
    End Sub

    ' 支払データ出力 (151) の固定長 (LP_WriteRecords): 混在可のレコードが溜まった分と合わせて基本長を越えるなら、溜まった分を書いて新しいレコードを残す
    Private Shared Sub JobPaymentMixedRecords()
        ' Builds the payment screen only to reach its record writer through WriteMixedRecords. The
        ' screen is never shown.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Using f As Form = New ITOPFP.ClsITOPF151(s, ito)
                                   Return ITOPTestApp.WriteMixedRecords(f)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub PaymentMixedRecordPastTheBaseLengthIsKeptForTheNextLine()
        ' In these expected strings each written line ends with "/", and what follows "+" is still
        ' held. The ABCD case below shows the base length is 4.
        Assert.Equal("AB  /CDEF/+", ITOPTestApp.RunInApp(MakeScreenApp(), AddressOf JobPaymentMixedRecords))
    End Sub

    ' 同じく混在可のレコード: 何も溜まっていなければ、基本長ちょうどのものも基本長を越えるもの (基本長で切る) もそれぞれ 1 行に書く
    Private Shared Sub JobPaymentMixedRecordsOfTheBaseLength()
        ' With base length 4: ABCD fills a line and is written, EFGHI is written cut to EFGH, and
        ' J stays held.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Using f As Form = New ITOPFP.ClsITOPF151(s, ito)
                                   Return ITOPTestApp.WriteMixedRecords(f, {"ABCD", "EFGHI", "J"})
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub PaymentMixedRecordsOfTheBaseLengthWithNothingPendingAreWritten()
        Assert.Equal("ABCD/EFGH/+J", ITOPTestApp.RunInApp(MakeScreenApp(), AddressOf JobPaymentMixedRecordsOfTheBaseLength))
    End Sub

    ' 同じ書き方の他の部品 (047 ClsITH072 の納品データ、050 ClsITOPBP022 の連携データ) の混在可のレコード: 何も溜まっていなければ基本長を越えるものも 1 行に書く
    Private Shared Sub JobNearCopyMixedRecordsOfTheBaseLength()
        ' Runs the same three records through two other modules' writers. The results are joined
        ' with "|" so that both are checked in one comparison.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Using f As Form = New ITHP.ClsITH072(s, New ITHP.ClsITH099)
                                   Return ITOPTestApp.WriteMixedRecords(f, {"ABCD", "EFGHI", "J"}) & "|" & ITOPTestApp.WriteMixedRecords(New ITOPBP.ClsITOPBP022(s), {"ABCD", "EFGHI", "J"})
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub NearCopyMixedRecordsPastTheBaseLengthWithNothingPendingAreWritten()
        Assert.Equal("ABCD/EFGH/+J|ABCD/EFGH/+J", ITOPTestApp.RunInApp(MakeScreenApp(), AddressOf JobNearCopyMixedRecordsOfTheBaseLength))
    End Sub

    ' 同じく混在不可の複数レコード (047 ClsITH072、050 ClsITOPBP022、076 ClsITOPD022): 何も溜まっていなければ基本長を越えるものも 1 行に書く
    Private Shared Sub JobNearCopyMultiRecords()
        ' The records are passed with True, so they must not share a line. The same four records
        ' go through three other modules' writers.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Dim recs As String() = {"ABCD", "EFGHI", "J", "KLMN"}
                               Using f As Form = New ITHP.ClsITH072(s, New ITHP.ClsITH099)
                                   Return ITOPTestApp.WriteMixedRecords(f, recs, True) & "|" & ITOPTestApp.WriteMixedRecords(New ITOPBP.ClsITOPBP022(s), recs, True) & "|" &
                                          ITOPTestApp.WriteMixedRecords(New ITOPDP.ClsITOPD022(s, New ITOPDP.ClsITOPD099), recs, True)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub NearCopyMultiRecordsPastTheBaseLengthWithNothingPendingAreWritten()
        ' Trace for each writer: ABCD is written, EFGHI is written as EFGH, and J is held. Held 1
        ' + next 4 = 5 > 4, so J is written padded to "J   " and KLMN is held.
        Assert.Equal("ABCD/EFGH/J   /+KLMN|ABCD/EFGH/J   /+KLMN|ABCD/EFGH/J   /+KLMN", ITOPTestApp.RunInApp(MakeScreenApp(), AddressOf JobNearCopyMultiRecords))
    End Sub

    ' 同じく混在不可の複数レコード: 基本長ちょうどなら 1 行に、溜まった分と合わせて越えるなら溜まった分を書いて新しいレコードを残す
    Private Shared Sub JobPaymentMultiRecords()
        ' ABCD fills a line. EF is held. Held 2 + next 3 = 5 > 4, so EF is written padded to "EF
        ' " and GHI stays held.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Using f As Form = New ITOPFP.ClsITOPF151(s, ito)
                                   Return ITOPTestApp.WriteMixedRecords(f, {"ABCD", "EF", "GHI"}, True)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub PaymentMultiRecordsOfTheBaseLengthAndPastItAreAllWritten()
        Assert.Equal("ABCD/EF  /+GHI", ITOPTestApp.RunInApp(MakeScreenApp(), AddressOf JobPaymentMultiRecords))
    End Sub

    ' 支払データ出力 (151) の保存先の「参照」リンクを一度クリックする
    Private Shared Sub JobPaymentBrowseOnce()
        ' A factory is passed, not a form, so the helper creates the payment screen itself. The
        ' lambda captures the session and ito.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Return ITOPTestApp.ClickBrowseOnce(Function() New ITOPFP.ClsITOPF151(s, ito))
                           End Function)
    End Sub

    <Fact>
    Public Sub PaymentBrowseLinkOpensTheFileDialogOnce()
        ' 一度のクリックでファイルの選択 (ctlDlg) は一度だけ開く
        Assert.Equal("MSG Open", ITOPTestApp.RunInApp(MakeScreenApp(), AddressOf JobPaymentBrowseOnce))
    End Sub

    ' 請求データ出力 (051): 作成済みの請求データ (ITTSKH) を出力のサンプルチェーン 6666 の CSKFMT / CSKRLDM の CSV で書く
    Private Shared Sub JobBillingExport()
        ' Chain 6666 session. The rows are company 6666 so the billing export finds them: two
        ' slips for M01 and one for M02.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito, "6666")
                               For Each r As String() In {New String() {"M01", "D0001", "5000"}, New String() {"M01", "D0002", "700"}, New String() {"M02", "D0003", "80"}}
                                   ito.p_ITZ09D.Execute("INSERT INTO ITTSKH (SKH_SYA_CD, SKH_TRI_CD, SKH_MSE_CD, SKH_MSE_NM, SKH_DEN_NO, SKH_SK_GAK, SKH_SIME_DT, " &
                                                        "SKH_KIKAN_ST, SKH_KIKAN_ED, SKH_DEL_F) VALUES ('6666', 'V1', '" & r(0) & "', '店', '" & r(1) & "', " & r(2) &
                                                        ", 20261231, 20261201, 20261231, 0)")
                               Next
                               Dim seen As New List(Of String)
                               Using f As New ITOPFP.ClsITOPF051(s, ito)
                                   ' Uses Export's default format rdoCSV.
                                   Return Export(f, Path.Combine(ITOPTestApp.Root(), "bill.csv"), seen)
                               End Using
                           End Function)
    End Sub

    ' 請求データ出力 (051) の固定長 (LP_WriteRecords): 混在不可の複数レコードは、何も溜まっていなければ基本長ちょうどのものも越えるもの (基本長で切る) も
    ' 1 行に書き、溜まった分と合わせて越えるなら溜まった分を書いて新しいレコードを残す
    Private Shared Sub JobBillingMultiRecords()
        ' Chain 6666 session, matching the MakeApp("", "6666") root its test builds.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito, "6666")
                               Using f As Form = New ITOPFP.ClsITOPF051(s, ito)
                                   Return ITOPTestApp.WriteMixedRecords(f, {"ABCD", "EFGHI", "J", "KLMN"}, True)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub BillingMultiRecordsOfTheBaseLengthAndPastItAreAllWritten()
        ' Same trace as the near-copy writers: ABCD, EFGH, J padded to 4, then KLMN held.
        Assert.Equal("ABCD/EFGH/J   /+KLMN", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp("", "6666"), AddressOf JobBillingMultiRecords))
    End Sub

    <Fact>
    Public Sub BillingExportWritesTheBillingRows()
        ' 店・伝票番号・締日・期間・請求額・消費税額 (無い値は空)・店名
        Dim l As Func(Of String, String, String, String) = Function(mse, den, gak) """DM"",""" & mse & """,""" & den & """,20261231,20261201,20261231," & gak & ",,""店"""
        ' Lines follow store and then slip order, so M01's two slips come before M02's.
        Assert.Equal(l("M01", "D0001", "5000") & vbLf & l("M01", "D0002", "700") & vbLf & l("M02", "D0003", "80"),
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp("", "6666"), AddressOf JobBillingExport))
    End Sub

    ''' <summary>
    ''' Returns one "store/slip/amount/period start" string per ITTSKH row, ordered by store then
    ''' slip, with the rows joined by commas.
    ''' </summary>
    Private Shared Function SkhRows(ByVal db As ITZP.ClsITZ09D) As String
        Dim rows As New List(Of String)
        With db
            .OpenReader(.p_oleRdr, "SELECT SKH_MSE_CD, SKH_DEN_NO, SKH_SK_GAK, SKH_KIKAN_ST FROM ITTSKH ORDER BY SKH_MSE_CD, SKH_DEN_NO")
            While .p_oleRdr.Read()
                rows.Add(.GetString(.p_oleRdr, 0) & "/" & .GetString(.p_oleRdr, 1) & "/" & .GetString(.p_oleRdr, 2) & "/" & .GetString(.p_oleRdr, 3))
            End While
            ' Closed after each read because the writer job calls this twice on the same reader
            ' field, before and after DeleteDB.
            .p_oleRdr.Close()
        End With
        Return String.Join(",", rows)
    End Function

    ' 請求データの書込み (023、021 の「作成確定」が呼ぶ): 店・期間の請求データを画面の伝票で置き換え、削除では店・期間の分を消す
    Private Shared Sub JobBillingWriter()
        ' Seeds one old slip for M01 and one for M02 in the same period. Replacing M01's period
        ' must then remove OLD1 and leave KEEP alone.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               For Each r As String() In {New String() {"M01", "OLD1"}, New String() {"M02", "KEEP"}}
                                   ito.p_ITZ09D.Execute("INSERT INTO ITTSKH (SKH_SYA_CD, SKH_TRI_CD, SKH_MSE_CD, SKH_DEN_NO, SKH_SK_GAK, SKH_KIKAN_ST, SKH_KIKAN_ED, SKH_DEL_F) " &
                                                        "VALUES ('8888', 'V1', '" & r(0) & "', '" & r(1) & "', 1, 20261201, 20261231, 0)")
                               Next
                               Dim dt As New DataTable
                               ' Columns.Add(name) makes string columns, so every value below is
                               ' text, and the Rows.Add calls must list values in this column
                               ' order.
                               For Each c As String In ("SKH_SYA_CD SKH_MSE_CD SKH_TRI_CD SKH_KIKAN_ST SKH_KIKAN_ED SKH_DEN_NO SKH_SEQ_NO SKH_DAT_KBN SKH_DEN_KBN SKH_URI_KBN " &
                                                        "SKH_SYA_NM SKH_MSE_NM SKH_SIME_DT SKH_KEN_DT SKH_HAT_DT SKH_BUMON_CD SKH_KOU_CD SKH_SK_GAK SKH_SHO_GAK SKH_SK_KBN").Split(" "c)
                                   dt.Columns.Add(c)
                               Next
                               ' M01 and the same period as the seeded OLD1 row, so writing these
                               ' rows replaces it.
                               dt.Rows.Add("8888", "M01", "V1", "20261201", "20261231", "D0001", "0", "1", "01", "1", "社", "店一", "20261231", "20261210", "20261205", "B1", "K1", "5000", "400", "00")
                               dt.Rows.Add("8888", "M01", "V1", "20261201", "20261231", "D0002", "0", "1", "01", "1", "社", "店一", "20261231", "20261211", "20261206", "B1", "K1", "700", "56", "00")
                               Dim w As New ITOPFP.ClsITOPF023(s, ito)
                               ' VB evaluates & from left to right. SetDRC2DR loads the rows
                               ' before InsertWork2DB writes them, and SkhRows reads after both.
                               Dim out As String = w.SetDRC2DR(dt.Rows) & " " & w.InsertWork2DB() & " " & SkhRows(ito.p_ITZ09D)
                               ' A fresh writer instance deletes M01 for the period. Only KEEP
                               ' should remain, which shows the delete is limited to the store.
                               out &= " | " & New ITOPFP.ClsITOPF023(s, ito).DeleteDB("M01", "20261201", "20261231") & " " & SkhRows(ito.p_ITZ09D)
                               Return out
                           End Function)
    End Sub

    <Fact>
    Public Sub BillingWriterReplacesAndDeletesTheStorePeriod()
        Assert.Equal("True True M01/D0001/5000/20261201,M01/D0002/700/20261201,M02/KEEP/1/20261201 | True M02/KEEP/1/20261201",
                     ITOPTestApp.RunInApp(MakeScreenApp(), AddressOf JobBillingWriter))
    End Sub

    ' サンプルチェーンの支払データ (TSHFMT: ヘッダ DH、明細 DM、トレーラ FT)
    Friend Shared ReadOnly PaymentData As String =
        "DHM001T000012026120120261231" & "20261231".PadRight(32) & vbCrLf &
        "DMD000000101" & "00012000".PadRight(48) & vbCrLf &
        "DMD000000201" & "00003400".PadRight(48) & vbCrLf &
        "FT" & "0000015400".PadRight(58) & vbCrLf

    ''' <summary>
    ''' Lists ITTSHH as six "/"-joined columns ordered by slip, then appends each ITTSHT row with an
    ''' SHT prefix, all in one list.
    ''' </summary>
    Private Shared Function ShhRows(ByVal db As ITZP.ClsITZ09D) As List(Of String)
        Dim out As New List(Of String)
        With db
            .OpenReader(.p_oleRdr, "SELECT SHH_MSE_CD, SHH_TRI_CD, SHH_KIKAN_ST, SHH_DEN_NO, SHH_SHR_GAK, SHH_DEL_F FROM ITTSHH ORDER BY SHH_DEN_NO")
            While .p_oleRdr.Read()
                out.Add(String.Join("/", Enumerable.Range(0, 6).Select(Function(i) .GetString(.p_oleRdr, i))))
            End While
            ' The trailer table is read through the same reader field as the slips, and only the
            ' last reader is closed.
            .OpenReader(.p_oleRdr, "SELECT SHT_TRI_CD, SHT_KIKAN_ST, SHT_SHR_KEI FROM ITTSHT")
            While .p_oleRdr.Read()
                out.Add("SHT " & String.Join("/", Enumerable.Range(0, 3).Select(Function(i) .GetString(.p_oleRdr, i))))
            End While
            .p_oleRdr.Close()
        End With
        Return out
    End Function

    ' 請求リスト (041 → 042、RPTOPF001) と支払リスト (141 → 142、RPTOPF101): 店・期間の行を帳票のスキーマの表に積む
    Private Shared Sub JobLists()
        ' The list rows come from the SQL that each screen's LPstrMakeSQL builds for store M01 and
        ' one period, loaded into dstemp with the report schema.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               ' 帳票のスキーマ (サンプルチェーンの REPORT / SCHEMA が指す、両リストの列 F101_* の表)
                               Dim xsd As String = Path.Combine(ITOPTestApp.Root(), "RPTOPF001.xsd")
                               ' The supplier master row gives the list its supplier name column.
                               ' The expected line shows the kana name, not TRI_TRI_NM.
                               s.p_ITZ09D.Execute("INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_TRI_KANA, TRI_DEL_F) VALUES ('8888', 'V1', '取引先', 'ﾄﾘﾋｷｻｷ', 0)")
                               ' 送信済みの請求 (SKS_DT あり) 1 件と未送信 1 件、支払 1 件と別の期間 1 件
                               For Each r As String() In {New String() {"D0001", "20261210"}, New String() {"D0002", "NULL"}}
                                   ito.p_ITZ09D.Execute("INSERT INTO ITTSKH (SKH_SYA_CD, SKH_TRI_CD, SKH_MSE_CD, SKH_DEN_NO, SKH_SK_GAK, SKH_SIME_DT, SKH_KIKAN_ST, SKH_KIKAN_ED, " &
                                                        "SKH_ADD_DT, SKH_SKS_DT, SKH_DEL_F) VALUES ('8888', 'V1', 'M01', '" & r(0) & "', 5000, 20261231, 20261201, 20261231, " &
                                                        "'2026/12/05 09:00:00', " & r(1) & ", 0)")
                               Next
                               ' P0002 ends on the same day but starts a month earlier, so a
                               ' period match on the start excludes it.
                               For Each r As String() In {New String() {"P0001", "20261201"}, New String() {"P0002", "20261101"}}
                                   ito.p_ITZ09D.Execute("INSERT INTO ITTSHH (SHH_SYA_CD, SHH_TRI_CD, SHH_MSE_CD, SHH_DEN_NO, SHH_SHR_GAK, SHH_SIME_DT, SHH_KIKAN_ST, SHH_KIKAN_ED, " &
                                                        "SHH_ADD_DT, SHH_DEL_F) VALUES ('8888', 'V1', 'M01', '" & r(0) & "', 1200, 20261231, " & r(1) & ", 20261231, '2026/12/06 09:00:00', 0)")
                               Next
                               Dim bill As New ITOPFP.ClsITOPF042(s, ito)
                               Dim pay As New ITOPFP.ClsITOPF142(s, ito)
                               Dim out As New List(Of String)
                               out.Add("042 " & bill.LPblnCreateDS(bill.LPstrMakeSQL("M01", "", "20261201", "20261231"), xsd))
                               For Each r As DataRow In bill.dstemp.Tables(0).Rows
                                   ' F101_KIKAN joins start and end with "～", and F101_RCV_DT is
                                   ' the date part of the row's added timestamp.
                                   out.Add(String.Join("/", r("F101_DEN_NO"), r("F101_TRI_NM"), r("F101_KIKAN"), r("F101_SEI_KIN"), r("F101_RCV_DT")))
                               Next
                               out.Add("142 " & pay.LPblnCreateDS(pay.LPstrMakeSQL("M01", "", "20261201", "20261231"), xsd))
                               For Each r As DataRow In pay.dstemp.Tables(0).Rows
                                   out.Add(String.Join("/", r("F101_DEN_NO"), r("F101_KIKAN"), r("F101_SHR_KIN"), r("F101_RCV_DT")))
                               Next
                               Return String.Join(vbLf, out)
                           End Function)
    End Sub

    <Fact>
    Public Sub ListsTakeTheStorePeriodRows()
        Dim root As String = MakeScreenApp()
        ' JobLists reads the schema from ITOPTestApp.Root(), so the repo's chain 8888 copy is
        ' placed in this root first.
        File.Copy(Path.Combine(IT1PartApp.Repo(), "app", "xsd", "8888", "RPTOPF001.xsd"), Path.Combine(root, "RPTOPF001.xsd"))
        ' Only the sent bill D0001 and the payment with the matching start, P0001, appear.
        Assert.Equal({"042 True", "D0001/ﾄﾘﾋｷｻｷ/2026/12/01 ～ 2026/12/31/5000/2026/12/05", "142 True", "P0001/2026/12/01 ～ 2026/12/31/1200/2026/12/06"},
                     ITOPTestApp.RunInApp(root, AddressOf JobLists).Split(CChar(vbLf)))
    End Sub

    ' 支払データ受信 (111): 「開始」で 112 が全銀TCP (Z_TCP.EXE の代わり) から TSHFMT を受けてレコードに分け、113 が取り込む
    Private Shared Sub JobReceive()
        ' The Closer timer runs across the whole receive, so any window raised during download or
        ' import is closed.
        ITOPTestApp.Answer(Function()
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Closer(seen)
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               ' Supplier T00001 matches the one named in the downloaded header.
                               s.p_ITZ09D.Execute("INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('8888', 'T00001', '取引先', 0)")
                               Using frm As New ITOPFP.ClsITOPF111(s, ito)
                                   frm.Show()
                                   Application.DoEvents()
                                   ' One click runs download, split and import synchronously
                                   ' before the form closes.
                                   CType(frm.Controls.Find("btnStart", True)(0), Button).PerformClick()
                                   frm.Close()
                               End Using
                               tmr.Stop()
                               Return String.Join(vbLf, ShhRows(ito.p_ITZ09D))
                           End Function)
    End Sub

    <Fact>
    Public Sub ReceiveDownloadsSplitsAndImportsThePaymentData()
        Dim root As String = MakeApp("3")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host)
        ITBPTests.Conf(Path.Combine(root, "conf/8888/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "2", "TSHFMT", "TSHRCV"))
        Directory.CreateDirectory(Path.Combine(host, "RECV"))
        ' Each record of PaymentData is 60 characters plus CRLF. The FT total 15400 is 12000 +
        ' 3400, which is the SHT row expected below.
        File.WriteAllText(Path.Combine(host, "RECV/TSHRCV.dt0"), PaymentData)
        ' Both slips take store M001 and supplier T00001 from the DH header that precedes them.
        Assert.Equal({"M001/T00001/20261201/D0000001/12000/0", "M001/T00001/20261201/D0000002/3400/0", "SHT T00001/20261201/15400"},
                     ITBPTests.RunInApp(root, AddressOf JobReceive).Split(CChar(vbLf)))
    End Sub

    ' 支払データの取込 (113) を CSV で: 各行の識別子 (IDTPOS 番目の項目) でヘッダ・明細・トレーラに分け、トレーラも取り込む
    Private Shared Sub JobImportCsv()
        ' A Replier timer is used here, not a Closer, and gets the same seen list.
        ITOPTestApp.Answer(Function()
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Replier(seen)
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               s.p_ITZ09D.Execute("INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('8888', 'T00001', '取引先', 0)")
                               Dim file As String = Path.Combine(ITOPTestApp.Root(), "pay.csv")
                               ' The same header, slips and trailer as PaymentData, written in CSV
                               ' form. The written values and therefore the expected rows match
                               ' the fixed-length receive test.
                               IO.File.WriteAllText(file, """DH"",""M001"",""T00001"",20261201,20261231,20261231" & vbCrLf & """DM"",""D0000001"",""01"",12000" & vbCrLf &
                                                    """DM"",""D0000002"",""01"",3400" & vbCrLf & """FT"",15400" & vbCrLf, Text.Encoding.GetEncoding("Shift_JIS"))
                               ' 受信 (112) が読んだまま残す業務の設定
                               s.p_ITZ09E.GetConfFile("ITOPF11")
                               Dim imp As New ITOPFP.ClsITOPF113(s, ito)
                               imp.p_strFileID = "TSHFMT"
                               imp.p_strFormat = "CSV"
                               imp.p_strFilePath = file
                               ' ImportData runs with only the file ID, format and path set. The
                               ' business config it also needs was loaded by GetConfFile just
                               ' above.
                               Dim ok As Boolean = imp.ImportData()
                               tmr.Stop()
                               Return ok & vbLf & String.Join(vbLf, ShhRows(ito.p_ITZ09D))
                           End Function)
    End Sub

    <Fact>
    Public Sub CsvImportTakesTheSlipsAndTheTrailer()
        Assert.Equal({"True", "M001/T00001/20261201/D0000001/12000/0", "M001/T00001/20261201/D0000002/3400/0", "SHT T00001/20261201/15400"},
                     ITOPTestApp.RunInApp(MakeScreenApp(), AddressOf JobImportCsv).Split(CChar(vbLf)))
    End Sub

    ' 請求データ送信 (031 → 032、TSKFMT): 締年月日を選んで「送信」すると、未送信の請求データの合計を ITTSKT に作り、明細とトレーラを固定長で書き、
    ' 全銀TCP (Z_TCP.EXE の代わり) で送り、送った請求に送信日時 (SKH_SKS_DT) を入れる。quateRenGM のセッションで、出力用 DB は OUT_DBPATH
    Private Shared Sub JobSend()
        ' MenuSession opens the session as if the menu had started ClsITOPF031, on chain 6666.
        ITOPTestApp.Answer(Function()
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Closer(seen)
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.MenuSession(GetType(ITOPFP.ClsITOPF031), ito, "6666")
                               ' D0001 and D0002 are unsent (NULL). D0003 already has a send time,
                               ' so the send must skip it and keep its timestamp.
                               For Each r As String() In {New String() {"D0001", "5000", "NULL"}, New String() {"D0002", "700", "NULL"}, New String() {"D0003", "80", "'2026/12/01 10:00:00'"}}
                                   ito.p_ITZ09D.Execute("INSERT INTO ITTSKH (SKH_SYA_CD, SKH_TRI_CD, SKH_MSE_CD, SKH_MSE_NM, SKH_DEN_NO, SKH_SK_GAK, SKH_SHO_GAK, SKH_SHR_GAK, SKH_SIME_DT, " &
                                                        "SKH_KIKAN_ST, SKH_KIKAN_ED, SKH_ADD_DT, SKH_SKS_DT, SKH_DEL_F) VALUES ('6666', 'V1', 'M01', '店', '" & r(0) & "', " & r(1) &
                                                        ", 0, 0, 20261231, 20261201, 20261231, '2026/12/05 09:00:00', " & r(2) & ", 0)")
                               Next
                               Using frm As New ITOPFP.ClsITOPF031(s, ito)
                                   frm.Show()
                                   Application.DoEvents()
                                   ' Picks the last closing date in the list, which is the one the
                                   ' seeded rows carry.
                                   With CType(frm.Controls.Find("cboSyoriDate", True)(0), ComboBox) : .SelectedIndex = .Items.Count - 1 : End With
                                   CType(frm.Controls.Find("btnSoushin", True)(0), Button).PerformClick()
                                   frm.Close()
                               End Using
                               tmr.Stop()
                               Dim out As New List(Of String)
                               With ito.p_ITZ09D
                                   .OpenReader(.p_oleRdr, "SELECT SKT_KIKAN_ST, SKT_KIKAN_ED, SKT_DEN_SU, SKT_SK_KEI FROM ITTSKT")
                                   While .p_oleRdr.Read()
                                       out.Add(String.Join("/", Enumerable.Range(0, 4).Select(Function(i) .GetString(.p_oleRdr, i))))
                                   End While
                                   .p_oleRdr.Close()
                               End With
                               ' The comparison yields 1 for slips stamped after D0003's old
                               ' timestamp and 0 for D0003, whose stamp is equal.
                               out.AddRange(ITOPTestApp.Rows(ito.p_ITZ09D, "SELECT SKH_DEN_NO, SKH_SKS_DT > '2026/12/01 10:00:00' FROM ITTSKH ORDER BY SKH_DEN_NO"))
                               Return String.Join(vbLf, out)
                           End Function)
    End Sub

    <Fact>
    Public Sub SendWritesAndSendsTheUnsentBillingWithItsTrailer()
        Dim root As String = MakeApp("3", "6666")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host, "6666")
        ITBPTests.Conf(Path.Combine(root, "conf/6666/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "1", "TSKFMT", "TSKSND", "6666"))
        ' 未送信の 2 件 (送信済みの D0003 は除く) の合計がトレーラになり、明細とともに相手先の SEND に届く
        ITOPTestApp.OutDb(root, "6666")
        ' 送った 2 件に送信日時が入り、前に送った D0003 はそのまま
        Assert.Equal({"20261201/20261231/2/5700", "D0001/1", "D0002/1", "D0003/0"}, ITBPTests.RunInApp(root, AddressOf JobSend).Split(CChar(vbLf)))
        ' 6666 の TSKRLDM (店・伝票番号・締日・期間・請求額・消費税額・店名) と TSKRLFT (期間・伝票数・請求額の合計) の桁で
        Dim dm As Func(Of String, String, String) = Function(den, gak) "DMM01   " & den & "     2026123120261201202612310000" & gak & "0000000000店"
        ' The FT line has two 8-digit dates, a 6-digit slip count (000002) and a 12-digit total
        ' (000000005700).
        Assert.Equal({dm("D0001", "005000"), dm("D0002", "000700"), "FT2026120120261231000002000000005700"},
                     File.ReadAllLines(Path.Combine(host, "SEND/TSKSND.dt0"), Text.Encoding.GetEncoding("Shift_JIS")).Select(Function(x) x.TrimEnd()).ToArray)
    End Sub

    Private Shared Sub Press(ByVal frm As Form, ByVal bar As String, ByVal index As Integer)
        ' ToolBar has no PerformClick, so the non-public OnButtonClick is called through
        ' reflection. It raises ButtonClick for the button at index just as a real click would.
        Dim tb As ToolBar = CType(ITOPTestApp.Ctl(frm, bar), ToolBar)
        GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(tb, {New ToolBarButtonClickEventArgs(tb.Buttons(index))})
    End Sub

    ' EDI外請求データ作成 (021) の「入力確定」: 終了日が同じでも開始日の違う期間を送ってあるだけなら、選んだ期間は未送信で確定できる
    Private Shared Sub JobStartCheck()
        ' The seeded ITTSKT row is a sent period with the same end as the one chosen below but a
        ' start one month earlier.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               s.p_ITZ09D.Execute("INSERT INTO ITMMSE (MSE_DATA_KBN, MSE_SYA_CD, MSE_TRI_CD, MSE_MSE_CD, MSE_MSE_NM, MSE_DEL_F) VALUES ('1', '8888', 'V1', 'M01', '店一', 0)")
                               ito.p_ITZ09D.Execute("INSERT INTO ITTSKT (SKT_SYA_CD, SKT_TRI_CD, SKT_KIKAN_ST, SKT_KIKAN_ED, SKT_DEL_F) VALUES ('8888', 'V1', 20261021, 20261220, 0)")
                               Dim seen As New List(Of String)
                               ' The Dismiss timer puts any message shown during confirmation into
                               ' seen. An empty list means the screen raised none.
                               Dim tmr As Timer = ITOP8.Dismiss(seen)
                               Using frm As New ITOPFP.ClsITOPF021(s, ito)
                                   frm.Show()
                                   Application.DoEvents()
                                   CType(ITOPTestApp.Ctl(frm, "DTPKikanS"), DateTimePicker).Value = New Date(2026, 11, 21)
                                   CType(ITOPTestApp.Ctl(frm, "DTPKikanE"), DateTimePicker).Value = New Date(2026, 12, 20)
                                   CType(ITOPTestApp.Ctl(frm, "cboMse"), ComboBox).SelectedIndex = 1
                                   ' Toolbar button 2 is the confirm-input command named in the
                                   ' comment above.
                                   Press(frm, "ctlToolBar", 2)
                                   ' Returns DTPsime's Tag as text, then whether the header
                                   ' selection group is still enabled.
                                   Dim r As String = CStr(ITOPTestApp.Ctl(frm, "DTPsime").Tag) & "|" & ITOPTestApp.Ctl(frm, "GrpHeadSelect").Enabled
                                   frm.Close()
                                   tmr.Stop()
                                   Return r & "|" & String.Join(",", seen)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub ConfirmTakesAPeriodWhoseEndDateWasSentForAnotherStart()
        ' The header group ends up disabled and no message was recorded, so the chosen period
        ' passed the check.
        Assert.Equal("|False|", ITOPTestApp.RunInApp(MakeScreenApp(), AddressOf JobStartCheck))
    End Sub

    ' 支払データ照会 (121): 店・締年月日・期間を選んで検索すると、特売区分の無い (NULL) 伝票も 1 行目に出る
    Private Shared Sub JobInquiry()
        ' The inserted slip sets the slip, bill and payment classes but leaves the sale class
        ' column unset.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               ito.p_ITZ09D.Execute("INSERT INTO ITTSHH (SHH_SYA_CD, SHH_TRI_CD, SHH_MSE_CD, SHH_MSE_NM, SHH_DEN_NO, SHH_DEN_KBN, SHH_SK_KBN, SHH_SHR_KBN, SHH_SHR_HO, " &
                                                    "SHH_SHR_GAK, SHH_SIME_DT, SHH_KIKAN_ST, SHH_KIKAN_ED, SHH_DEL_F) VALUES ('8888', 'V1', 'M01', '店一', 'D0001', '31', '00', '20', '20', " &
                                                    "1200, 20261231, 20261201, 20261231, 0)")
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOP8.Dismiss(seen)
                               Using frm As New ITOPFP.ClsITOPF121(s, ito)
                                   frm.Show()
                                   Application.DoEvents()
                                   ' Toolbar button 1 runs the search, and its first result fills
                                   ' the row-1 text boxes read next.
                                   Press(frm, "ctlToolBar", 1)
                                   Dim r As String = String.Join("/", {"txtDenNO1", "txtDenKbn1", "txtTokuK1", "txtSeiKbn1", "txtShrKbn1"}.Select(Function(n) ITOPTestApp.Ctl(frm, n).Text))
                                   frm.Close()
                                   tmr.Stop()
                                   Return r & "|" & String.Join(",", seen)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub InquiryShowsASlipWithNoSaleClass()
        ' Each class is shown as its code, a colon and a label. The sale class box is empty, but
        ' the row still shows.
        Assert.Equal("D0001/31:仕入//00:通常請求/20:支払|", ITOPTestApp.RunInApp(MakeScreenApp(), AddressOf JobInquiry))
    End Sub

    ' 請求データ出力 (051) の CSV: サンプルチェーン 6666 の CSKFMT で明細 DM のほかに ids のレコードも「使用」にする。伝票ヘッダ DH・
    ' 伝票トレーラ DT の項目は DM と同じ (CSKRL<id>)、ファイルトレーラ FT は送信のトレーラ TSKRLFT と同じ (ITTSKT の期間・伝票数・請求額の合計)
    Private Shared Function BillingCsvApp(ByVal sql As String, ByVal ParamArray ids As String()) As String
        ' The sql argument is seeded into the new chain 6666 app, so each test chooses its own
        ' billing rows.
        Dim root As String = ITOPTestApp.MakeApp(sql, "6666")
        Dim conf As String = Path.Combine(root, "conf", "6666")
        Dim x As XDocument = XDocument.Load(Path.Combine(conf, "CSKFMT.xml"))
        For Each c As XElement In x.Root.Elements("Conf")
            ' Only the USAGE entries of the named records are switched on. All other settings stay
            ' as shipped.
            If ids.Contains(c.Element("KEY2").Value) AndAlso c.Element("KEY3").Value = "USAGE" Then c.Element("VALUE").Value = "YES"
        Next
        x.Save(Path.Combine(conf, "CSKFMT.xml"))
        For Each id As String In ids
            Dim src As String = If(id = "FT", "TSKRLFT", "CSKRLDM")
            ' Each extra layout file is a copy with every occurrence of the source name renamed.
            ' ">DM<" becomes the record's own identifier, so DH and DT write DM's items under
            ' their own ID.
            File.WriteAllText(Path.Combine(conf, "CSKRL" & id & ".xml"), File.ReadAllText(Path.Combine(conf, src & ".xml")).Replace(src, "CSKRL" & id).Replace(">DM<", ">" & id & "<"))
        Next
        Return root
    End Function

    ' 店 mses の請求を 1 件ずつ (伝票番号 D + 店)
    Private Shared Function BillingRows(ByVal ParamArray mses As String()) As String
        ' One INSERT per store, each ending with ";" and a line feed. BillingRows("M01", "M02")
        ' gives two statements with slips DM01 and DM02, each for 100.
        Return String.Concat(mses.Select(Function(m) "INSERT INTO ITTSKH (SKH_SYA_CD, SKH_TRI_CD, SKH_MSE_CD, SKH_MSE_NM, SKH_DEN_NO, SKH_SK_GAK, SKH_SIME_DT, SKH_KIKAN_ST, " &
                                                  "SKH_KIKAN_ED, SKH_SEQ_NO, SKH_DEL_F) VALUES ('6666', 'V1', '" & m & "', '店', 'D" & m & "', 100, 20261231, 20261201, 20261231, 0, 0);" & vbLf))
    End Function

    Private Shared Sub JobBillingCsv()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito, "6666")
                               Using f As New ITOPFP.ClsITOPF051(s, ito)
                                   ' The seen list is a fresh one that nothing else reads.
                                   Return Export(f, Path.Combine(ITOPTestApp.Root(), "bill.csv"), New List(Of String))
                               End Using
                           End Function)
    End Sub

    Private Shared Function BillingLine(ByVal id As String, ByVal mse As String) As String
        ' For example, BillingLine("DT", "M02") gives "DT","M02","DM02" followed by the three
        ' dates, 100, an empty tax and "店".
        Return """" & id & """,""" & mse & """,""D" & mse & """,20261231,20261201,20261231,100,,""店"""
    End Function

    <Fact>
    Public Sub CsvExportWritesTheSlipHeaderInUse()
        ' 伝票ヘッダ DH も使うレイアウト: 明細の前に DH を書く
        Assert.Equal(BillingLine("DH", "M01") & vbLf & BillingLine("DM", "M01"),
                     ITOPTestApp.RunInApp(BillingCsvApp(BillingRows("M01"), "DH"), AddressOf JobBillingCsv))
    End Sub

    <Fact>
    Public Sub CsvExportWithNoLineDelimiterWritesTheRecordsWithoutALineEnd()
        ' No ids are passed, so only DM is in use before the delimiter is cleared.
        Dim root As String = BillingCsvApp(BillingRows("M01", "M02"))
        ITOPTestApp.LineDelimiter(root, "6666", "CSKFMT", "")
        ' 行区切り (IDTLINE) が区切無 (空): 2 店の明細をつなげて 1 行に書く
        Assert.Equal(BillingLine("DM", "M01") & BillingLine("DM", "M02"), ITOPTestApp.RunInApp(root, AddressOf JobBillingCsv))
    End Sub

    <Fact>
    Public Sub CsvExportWritesTheTrailersOfTheLastGroupToo()
        ' The trailer numbers come from this seeded ITTSKT row, 2 slips and 200 = 100 + 100, not
        ' from the slips themselves.
        Dim sql As String = BillingRows("M01", "M02") & "INSERT INTO ITTSKT (SKT_SYA_CD, SKT_TRI_CD, SKT_KIKAN_ST, SKT_KIKAN_ED, SKT_DEN_SU, SKT_SK_KEI, SKT_DEL_F) " &
                            "VALUES ('6666', 'V1', 20261201, 20261231, 2, 200, 0);" & vbLf
        ' 店ごとの 2 グループ: どちらの後にも伝票トレーラ DT、最後に期間の合計のファイルトレーラ FT (固定長の出力と同じ)
        Assert.Equal({BillingLine("DM", "M01"), BillingLine("DT", "M01"), BillingLine("DM", "M02"), BillingLine("DT", "M02"), """FT"",20261201,20261231,2,200"},
                     ITOPTestApp.RunInApp(BillingCsvApp(sql, "DT", "FT"), AddressOf JobBillingCsv).Split(CChar(vbLf)))
    End Sub

End Class
