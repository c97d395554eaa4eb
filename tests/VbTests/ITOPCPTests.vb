' Tests the ITOPCP screens and their receive, import and export for chain 6666. Each Fact builds
' an app folder and adds the host, transfer and layout files it needs. It then runs a Job method
' inside that app through RunInApp and compares the text the job hands back, split on vbLf. Jobs
' that raise dialogs start a Timer helper (Closer or Replier), which collects what it sees in the
' list seen; they stop it before reading results, and seen is appended to the rows and file text
' so messages are asserted too. Most jobs return through ITOPTestApp.Answer, while JobDownload
' stores its text under the app-domain key "result" itself.
Imports System.IO
Imports Xunit

' 010 ITOPCP (出力のサンプルチェーン 6666): quateRen のメニューの入口 ClsITOPCP011 (仕入計上受信) と、031 / 041 / 051 の画面が開く
Public Class ITOPCPTests
    Inherits IT1AppTest

    ''' <summary>
    ''' Opens the four screens one after another as modal dialogs. ShowDialog only returns once the
    ''' Closer timer closes the form, so the names in seen come in array order. A form shown with
    ''' ShowDialog is not disposed when it closes, which is why each one is disposed explicitly.
    ''' </summary>
    Private Shared Sub JobScreens()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               ' ito starts as Nothing and gets its value from the session helper,
                               ' since later jobs read ito.p_ITZ09D after the same call.
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito, "6666")
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Closer(seen)
                               For Each f As Form In New Form() {New ITOPCP.ClsITOPCP011(s, ito), New ITOPCP.ClsITOPCP031(s, ito),
                                                                 New ITOPCP.ClsITOPCP041(s, ito), New ITOPCP.ClsITOPCP051(s, ito)}
                                   f.ShowDialog()
                                   f.Dispose()
                               Next
                               ' Stopping the timer here keeps it from acting on windows after the
                               ' job is done.
                               tmr.Stop()
                               Return String.Join(",", seen)
                           End Function)
    End Sub

    <Fact>
    Public Sub EachScreenOpens()
        ' The expected order follows the constructor array in JobScreens, so reordering that array
        ' changes this string.
        Assert.Equal("ClsITOPCP011,ClsITOPCP031,ClsITOPCP041,ClsITOPCP051",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp("", "6666"), AddressOf JobScreens))
    End Sub

    ' 受信 (ClsITOPCP012 = ITOPEP の受信・分割に業務設定 ITOPCP): 全銀TCP で受け、使うレコードを .dt1 に、使わないものを RECPATH に分ける
    Private Shared Sub JobDownload()
        ' Replier fills seen with the dialogs it answers; these lines follow the job's own result
        ' in the stored text.
        Dim seen As New List(Of String)
        Dim tmr As Timer = ITOPTestApp.Replier(seen)
        Dim out As String
        Try
            ' This session is built by hand rather than through ITOPTestApp.Session, setting only
            ' the chain, vendor and chain ID that the download reads.
            Dim s As New ITZP.ClsITZ99Z()
            s.p_strChainCD = "6666" : s.p_strVenderCD = "V1"
            s.p_ITZ09E.p_strChainID = "6666"
            ' The chain ID is set before GetConfFile so that the configuration is loaded from
            ' conf/6666, which the Fact prepared.
            s.p_ITZ09E.GetConfFile()
            Dim d As New ITOPCP.ClsITOPCP012(s, New ITOPCP.ClsITOPCP098)
            ' The file ID TIYFMT matches the entry the Fact writes into CFSNDRCV.xml.
            d.strFileID = "TIYFMT"
            ' The result joins five parts with "|": the BiginDownload return value, the output
            ' file name, the .dt1 text, the rec.dat text, and the communication-history rows.
            ' Backslashes become "/" so GetFileName finds the name whatever the separator. Line
            ' breaks become "/", so each record shows with a trailing "/".
            out = d.BiginDownload() & "|" & Path.GetFileName(d.strOutfileName.Replace("\", "/")) & "|" &
                  File.ReadAllText(d.strOutfileName, Text.Encoding.GetEncoding("Shift_JIS")).Replace(vbCrLf, "/").Replace(vbLf, "/") & "|" &
                  File.ReadAllText(Path.Combine(Path.GetDirectoryName(d.strOutfileName), "rec.dat")).Replace(vbCrLf, "/").Replace(vbLf, "/") & "|" &
                  String.Join(",", ITOPTestApp.Rows(s.p_ITZ09D, "SELECT CMH_SR_KBN, CMH_SR_CNT FROM ITCCMH"))
        Catch ex As Exception
            ' The exception text becomes the result, so a failure appears in the assertion message
            ' instead of being lost inside the app domain.
            out = "ERR " & ex.ToString
        End Try
        tmr.Stop()
        ' The Fact splits this on vbLf, so the first element is out and the rest are the dialog
        ' lines.
        AppDomain.CurrentDomain.SetData("result", String.Join(vbLf, {out}.Concat(seen)))
    End Sub

    <Fact>
    Public Sub DownloadSplitsThePostingRecords()
        ' 出力のサンプルチェーン 6666 の TIYFMT (128 桁、FH / DH / DM / FT)。使わないレコード (XX) は sysconf の RECPATH (利用者が足す) へ
        Dim root As String = MakeApp("3", "6666")
        ' Places a Z_TCP.EXE host for the transfer, and the next calls point the ZTCP and
        ' send/receive configuration at it, with TIYFMT as the format and TIYRCV as the file.
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host, "6666")
        ITBPTests.Conf(Path.Combine(root, "conf/6666/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "2", "TIYFMT", "TIYRCV", "6666"))
        Dim conf As String = Path.Combine(root, "conf/6666/sysconf.xml")
        Dim x As XDocument = XDocument.Load(conf)
        ' Adds a RECPATH row in wk/rec.dat. JobDownload reads rec.dat from the folder of the .dt1
        ' output, so this test expects the .dt1 to be written into wk as well.
        x.Root.Add(XElement.Parse(ITOPTestApp.Row("RECPATH", "", "", Path.Combine(root, "wk/rec.dat"))))
        x.Save(conf)
        Directory.CreateDirectory(Path.Combine(host, "RECV"))
        ' All three records are 128 bytes in Shift_JIS. dm is padded to only 126 characters
        ' because its two double-byte characters take 2 bytes each: 126 + 2 = 128.
        Dim fh As String = "FHV1".PadRight(128), xx As String = "XX0001".PadRight(128), dm As String = "DM明細0001".PadRight(126)
        ' The host's RECV/TIYRCV.dt0 is what the download receives, written as Shift_JIS with CRLF
        ' endings.
        File.WriteAllText(Path.Combine(host, "RECV/TIYRCV.dt0"), fh & vbCrLf & xx & vbCrLf & dm & vbCrLf, Text.Encoding.GetEncoding("Shift_JIS"))

        ' 通信履歴 (受信) の件数はレコード 3 件
        Assert.Equal({"True|TIYRCV.dt1|" & fh & "/" & dm & "/|" & xx & "/|1/3"}, ITBPTests.RunInApp(root, AddressOf JobDownload).Split(CChar(vbLf)))
    End Sub

    ' 仕入計上ファイル: 6666 の TIYFMT / TIYRL* (ファイルヘッダ FH: 取引先・名・計上月、伝票 DH、明細 DM、トレーラ FT) の桁で伝票 1 件・明細 2 行
    Private Shared Function Received() As String
        ' Each line is padded to 128 bytes by counting Shift_JIS bytes rather than characters.
        ' "FT000002" is 8 bytes and gets 120 spaces. Lines that carry double-byte names such as
        ' りんご get two fewer spaces per such character. Five records make up the file, giving the
        ' "1/5" history row.
        Return String.Concat({"FHV1    取引先" & Space(14) & "202612",
                              "DHS001  M1    20261201D0000001  01" & Space(9) & "0000001560",
                              "DM20261201D0000001  0101                          りんご" & Space(14) & "0000000000100000120000000001200",
                              "DM20261201D0000001  0102                          みかん" & Space(14) & "0000000000030000120000000000360",
                              "FT000002"}.Select(Function(l) l & Space(128 - Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(l)) & vbCrLf))
    End Function

    ' 仕入計上受信 (011 の開始: quateRen のメニューやスケジュールの入口): 全銀TCP で受け、ITOPEP の受信・分割 (ClsITOPCP012) で分け、013 で取り込む
    Private Shared Sub JobReceive()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               ' The session is made as if ClsITOPCP011 were entered from the
                               ' menu, and the ITOPCP settings are loaded into it on the next
                               ' line.
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.MenuSession(GetType(ITOPCP.ClsITOPCP011), ito, "6666")
                               s.p_ITZ09E.GetConfFile("ITOPCP")
                               ' Adds supplier V1 under chain 6666, the code the received file
                               ' header carries. It becomes SKH_TRI_CD and SKG_TRI_CD in the
                               ' output DB.
                               s.p_ITZ09D.Execute("INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('6666', 'V1', '取引先', 0)")
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Replier(seen)
                               Using frm As New ITOPCP.ClsITOPCP011(s, ito)
                                   frm.Show()
                                   ' Clears the three option boxes so that btnStart runs the
                                   ' receive and import with those options off.
                                   For Each c As String In {"chkProof", "chkGokei", "chkMeisai"}
                                       CType(ITOPTestApp.Ctl(frm, c), CheckBox).Checked = False
                                   Next
                                   ' PerformClick runs the whole receive, split and import before
                                   ' returning. Replier answers the start confirmation and records
                                   ' the messages.
                                   CType(ITOPTestApp.Ctl(frm, "btnStart"), Button).PerformClick()
                                   frm.Close()
                               End Using
                               tmr.Stop()
                               Dim out As New List(Of String)
                               ' History rows come from the session DB, while the slip header,
                               ' slip and line rows come from ito's output DB.
                               out.AddRange(ITOPTestApp.Rows(s.p_ITZ09D, "SELECT CMH_SR_KBN, CMH_SR_CNT FROM ITCCMH"))
                               ' length(SKH_JYU_DT) is asserted as 19 instead of the value, so the
                               ' receive timestamp is checked for form, not for the time it was
                               ' taken.
                               out.AddRange(ITOPTestApp.Rows(ito.p_ITZ09D, "SELECT SKH_TRI_CD, SKH_KEIJO, length(SKH_JYU_DT), SKH_ALL_CNT FROM ITTSKH"))
                               ' The last column compares each slip's receive time with the
                               ' header's; an equal value reads as 1 in the expected row.
                               out.AddRange(ITOPTestApp.Rows(ito.p_ITZ09D, "SELECT SKG_TRI_CD, SKG_SEI_CD, SKG_MSE_CD, SKG_NOU_DT, SKG_DEN_NO, SKG_KEIJO, SKG_JYU_DT = (SELECT SKH_JYU_DT FROM ITTSKH) FROM ITTSKG"))
                               out.AddRange(ITOPTestApp.Rows(ito.p_ITZ09D, "SELECT SKM_DEN_NO, SKM_DEN_GYO, SKM_SHO_NM, SKM_SU, SKM_GEN_TAN, SKM_GEN_KIN FROM ITTSKM ORDER BY SKM_DEN_GYO"))
                               out.AddRange(seen)
                               Return String.Join(vbLf, out)
                           End Function)
    End Sub

    <Fact>
    Public Sub ReceiveDownloadsSplitsAndImports()
        Dim root As String = MakeApp("3", "6666")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host, "6666")
        ITBPTests.Conf(Path.Combine(root, "conf/6666/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "2", "TIYFMT", "TIYRCV", "6666"))
        Directory.CreateDirectory(Path.Combine(host, "RECV"))
        File.WriteAllText(Path.Combine(host, "RECV/TIYRCV.dt0"), Received(), Text.Encoding.GetEncoding("Shift_JIS"))
        ' Creates the output DB for chain 6666 that JobReceive reads through ito.
        ITOPTestApp.OutDb(root, "6666")
        ' 確認に「はい」: 受信の履歴にレコード 5 件。ファイルヘッダ (取引先・計上月・件数) と伝票 1 件・明細 2 行が出力用 DB に入り、
        ' 伝票は取引先と計上月をファイルヘッダから受け、受信日時も同じ
        Assert.Equal({"1/5", "V1/202612/19/2", "V1/S001/M1/20261201/D0000001/202612/1", "D0000001/1/りんご/10/120/1200", "D0000001/2/みかん/3/120/360", "仕入計上受信処理を開始します", "データの取り込みが完了しました。 伝票件数 = 1"},
                     ITOPTestApp.RunInApp(root, AddressOf JobReceive).Split(CChar(vbLf)))
    End Sub

    ' 仕入データ作成 (051 の CIYFMT): 受信日時を選び、その受信の伝票明細を設定のレイアウトの CSV に書く
    Private Shared Sub JobExport()
        ' Picks a receive in cboJushinFROM and exports its slips to shiire.csv as CSV. It returns
        ' the list's item count, then the file lines, then the dialogs.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito, "6666")
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Replier(seen)
                               Dim file As String = Path.Combine(ITOPTestApp.Root, "shiire.csv")
                               Dim items As String
                               Using frm As New ITOPCP.ClsITOPCP051(s, ito)
                                   frm.Show()
                                   Dim cbo As ComboBox = CType(ITOPTestApp.Ctl(frm, "cboJushinFROM"), ComboBox)
                                   items = cbo.Items.Count.ToString
                                   ' The last item is the oldest receive, since the list is newest
                                   ' first after a blank entry.
                                   cbo.SelectedIndex = cbo.Items.Count - 1
                                   CType(ITOPTestApp.Ctl(frm, "rdoCSV"), RadioButton).Checked = True
                                   ITOPTestApp.Ctl(frm, "txtpath").Text = file
                                   CType(ITOPTestApp.Ctl(frm, "btnSubmit"), Button).PerformClick()
                                   frm.Close()
                               End Using
                               tmr.Stop()
                               ' IO.File is qualified because the local variable file hides the
                               ' File class within this lambda.
                               Return String.Join(vbLf, {items}.Concat(IO.File.ReadAllLines(file, Text.Encoding.GetEncoding("Shift_JIS"))).Concat(seen))
                           End Function)
    End Sub

    ' 受信 2 回分 (12 月の D0001、11 月の D0002) の伝票 1 件・明細 1 行ずつ
    Private Shared Function TwoReceives() As String
        ' Both receives share supplier V1, month 202612 and every key except the receive time and
        ' slip number. The exported slip number therefore shows which receive was chosen.
        Dim sql As New Text.StringBuilder
        For Each j As String() In {({"'2026/12/10 09:30:00'", "D0001"}), ({"'2026/11/10 08:00:00'", "D0002"})}
            sql.Append("INSERT INTO ITTSKH (SKH_TRI_CD, SKH_KEIJO, SKH_JYU_DT, SKH_DEL_F) VALUES ('V1', '202612', " & j(0) & ", 0);" & vbLf)
            sql.Append("INSERT INTO ITTSKG (SKG_TRI_CD, SKG_KEIJO, SKG_SEI_CD, SKG_MSE_CD, SKG_NOU_DT, SKG_DEN_NO, SKG_DAT_KBN2, SKG_JYU_DT, SKG_DEL_F) VALUES ('V1', '202612', 'S001', 'M1', 20261201, '" & j(1) & "', '01', " & j(0) & ", 0);" & vbLf)
            sql.Append("INSERT INTO ITTSKM (SKM_TRI_CD, SKM_KEIJO, SKM_SEI_CD, SKM_MSE_CD, SKM_NOU_DT, SKM_DEN_NO, SKM_DAT_KBN2, SKM_DEN_GYO, SKM_JAN_CD, SKM_SU, SKM_GEN_TAN, SKM_GEN_KIN, SKM_JYU_DT, SKM_DEL_F) VALUES ('V1', '202612', 'S001', 'M1', 20261201, '" & j(1) & "', '01', '1', '4901', 10, 120, 1200, " & j(0) & ", 0);" & vbLf)
        Next
        Return sql.ToString
    End Function

    <Fact>
    Public Sub ExportWritesTheSlipsOfOneReceive()
        ' Here MakeApp takes seed SQL as its first argument, loading the two receives into the
        ' app's DB.
        Dim root As String = ITOPTestApp.MakeApp(TwoReceives(), "6666")
        ' 受信日時の一覧は空行と 2 回分 (新しい順)。古い方 (11 月) を選ぶと、その受信の D0002 だけを 6666 の CIYRLDM (伝票番号・店・納品日・行・JAN・数量・原単価・原価金額) で書く
        Assert.Equal({"3", """DM"",""D0002"",""M1"",20261201,1,""4901"",10,120,1200", "データ出力完了しました。"}, ITOPTestApp.RunInApp(root, AddressOf JobExport).Split(CChar(vbLf)))
    End Sub

    ' CSV のファイル構成 fmt (チェーン chain) で ids のレコード (伝票ヘッダ DH など) も「使用」(識別子はレコード名) にし、その項目を明細のレイアウト dm と同じにする (dm の DM を各 id に)
    Friend Shared Sub UseCsvRecords(ByVal root As String, ByVal chain As String, ByVal fmt As String, ByVal dm As String, ByVal ParamArray ids As String())
        ' For each Conf element whose KEY2 is one of ids, USAGE is set to YES and IDENT to the
        ' record name. The layout file dm is then copied once per id.
        Dim conf As String = Path.Combine(root, "conf", chain)
        Dim x As XDocument = XDocument.Load(Path.Combine(conf, fmt & ".xml"))
        For Each c As XElement In x.Root.Elements("Conf").Where(Function(e) ids.Contains(e.Element("KEY2").Value))
            If c.Element("KEY3").Value = "USAGE" Then c.Element("VALUE").Value = "YES"
            If c.Element("KEY3").Value = "IDENT" Then c.Element("VALUE").Value = c.Element("KEY2").Value
        Next
        x.Save(Path.Combine(conf, fmt & ".xml"))
        For Each id As String In ids
            ' Assumes dm ends in a two-letter record name. For dm = "CIYRLDM" and id "DH", rl =
            ' "CIYRL" & "DH" = "CIYRLDH".
            Dim rl As String = dm.Substring(0, dm.Length - 2) & id
            ' In the copy, every "CIYRLDM" becomes "CIYRLDH" and every element text ">DM<" becomes
            ' ">DH<", so the DH layout has the same fields as DM.
            File.WriteAllText(Path.Combine(conf, rl & ".xml"), File.ReadAllText(Path.Combine(conf, dm & ".xml")).Replace(dm, rl).Replace(">DM<", ">" & id & "<"))
        Next
    End Sub

    <Fact>
    Public Sub CsvExportWritesTheSlipHeaderInUse()
        Dim root As String = ITOPTestApp.MakeApp(TwoReceives(), "6666")
        ' The expected DH line matches the DM line field for field apart from its first value,
        ' because its layout was copied from CIYRLDM.
        UseCsvRecords(root, "6666", "CIYFMT", "CIYRLDM", "DH")
        ' 伝票ヘッダ DH も使うレイアウトでの最初の出力: 明細の前に DH を書く
        Assert.Equal({"3", """DH"",""D0002"",""M1"",20261201,1,""4901"",10,120,1200", """DM"",""D0002"",""M1"",20261201,1,""4901"",10,120,1200", "データ出力完了しました。"},
                     ITOPTestApp.RunInApp(root, AddressOf JobExport).Split(CChar(vbLf)))
    End Sub

    ' 固定長の仕入データ (051 の LP_WriteRecords): 混在可のレコードが溜まった分と合わせて基本長を越えるなら、溜まった分を書いて新しいレコードを残す
    Private Shared Sub JobMixedRecords()
        ' WriteMixedRecords on a new ClsITOPCP051 returns the written lines joined with "/", then
        ' "+" and what is still pending. The base length is four, as the padded "AB  " shows.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito, "6666")
                               Using f As Form = New ITOPCP.ClsITOPCP051(s, ito)
                                   Return ITOPTestApp.WriteMixedRecords(f)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub MixedRecordPastTheBaseLengthIsKeptForTheNextLine()
        ' AB is pending when CDEF arrives; 2 + 4 is over four, so "AB  " is written and CDEF is
        ' kept. CDEF exactly fills a line, and nothing is left after "+".
        Assert.Equal("AB  /CDEF/+", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp("", "6666"), AddressOf JobMixedRecords))
    End Sub

    ' 同じく混在可のレコード: 何も溜まっていなければ、基本長ちょうどのものも基本長を越えるもの (基本長で切る) もそれぞれ 1 行に書く
    Private Shared Sub JobMixedRecordsOfTheBaseLength()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito, "6666")
                               Using f As Form = New ITOPCP.ClsITOPCP051(s, ito)
                                   ' With nothing pending, ABCD fills a line exactly and EFGHI is
                                   ' cut to EFGH. J is left pending at the end, giving
                                   ' "ABCD/EFGH/+J".
                                   Return ITOPTestApp.WriteMixedRecords(f, {"ABCD", "EFGHI", "J"})
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub MixedRecordsOfTheBaseLengthWithNothingPendingAreWritten()
        Assert.Equal("ABCD/EFGH/+J", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp("", "6666"), AddressOf JobMixedRecordsOfTheBaseLength))
    End Sub

    ' 同じく混在不可の複数レコード: 何も溜まっていなければ基本長ちょうどのものも越えるもの (基本長で切る) も 1 行に書き、
    ' 溜まった分と合わせて越えるなら溜まった分を書いて新しいレコードを残す
    Private Shared Sub JobMultiRecords()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito, "6666")
                               Using f As Form = New ITOPCP.ClsITOPCP051(s, ito)
                                   ' The third argument True selects records that may not be
                                   ' mixed. J is pending when KLMN arrives; 1 + 4 is over four, so
                                   ' "J   " is written and KLMN stays pending.
                                   Return ITOPTestApp.WriteMixedRecords(f, {"ABCD", "EFGHI", "J", "KLMN"}, True)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub MultiRecordsOfTheBaseLengthAndPastItAreAllWritten()
        Assert.Equal("ABCD/EFGH/J   /+KLMN", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp("", "6666"), AddressOf JobMultiRecords))
    End Sub

    ' 仕入データ作成 (051) の保存先の「参照」リンクを一度クリックする
    Private Shared Sub JobBrowseOnce()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito, "6666")
                               ' ClickBrowseOnce gets a factory so that it can create the form
                               ' itself. The expected "MSG Open" is the single file dialog it
                               ' records.
                               Return ITOPTestApp.ClickBrowseOnce(Function() New ITOPCP.ClsITOPCP051(s, ito))
                           End Function)
    End Sub

    <Fact>
    Public Sub BrowseLinkOpensTheFileDialogOnce()
        ' 一度のクリックでファイルの選択 (ctlDlg) は一度だけ開く
        Assert.Equal("MSG Open", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp("", "6666"), AddressOf JobBrowseOnce))
    End Sub

    ' quateRen のメニューの ITOPCP の行: 確認リスト再発行 031、仕入リスト 041、仕入データ作成 051 を開く (出力のサンプルチェーン 6666)
    Private Shared Sub JobMenuLines()
        ' Uses the IT1PartApp harness and the menu helper, which returns the names of the screens
        ' each menu line opens.
        IT1PartApp.Answer(Function() ITXPTests.PressMenu("ITOPCP 確認リスト再発行", "ITOPCP 仕入リスト", "ITOPCP 仕入データ作成"))
    End Sub

    <Fact>
    Public Sub MenuLinesOpenTheListsAndTheExport()
        ' The seed SQL gives chain 6666 a master row and a supplier row before the menu app
        ' starts.
        Assert.Equal("ClsITOPCP031,ClsITOPCP041,ClsITOPCP051",
                     IT1PartApp.Run(ITXPTests.MenuApp("INSERT INTO ITMBST (BST_SYA_CD, BST_BST_NM, BST_DATA_KBN, BST_DEL_F) VALUES ('6666', 'サンプルチェーン（出力）', '0', 0);" & vbLf &
                                                      "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('6666', '111111', '取引先', 0);"), AddressOf JobMenuLines))
    End Sub

End Class
