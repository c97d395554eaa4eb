' Runs the ITCP shipment-report classes the way the scheduler screens and the IT1 menu call them,
' each inside a separate application domain built over a temporary install, and checks what they
' leave in the database and in the send, receive and export files. Each fact prepares the install
' by appending INSERT statements to mdb/quateRen.sql and editing conf XML, then hands a shared Job
' routine to a runner. That routine builds a session with Session, drives the classes in a fixed
' order and leaves one joined string in the domain's "result" slot through Answer. Sends and
' receives go through a host folder placed by PlaceHost, whose SEND subfolder the facts read and
' whose RECV subfolder they fill. Menu facts instead write a job.txt that JobMenu reads, while a
' timer answers message boxes and acts on or closes each modal screen, recording what it saw.
Imports System.IO
Imports System.Text
Imports Xunit

' 071_ITCP (出荷報告: PRISATRO) の仕事を ITCP のクラスで、スケジューラ (029 / 051) が呼ぶ順に動かす。
' 一時フォルダに bin\ conf\ mdb\ wk\ の形 (ITBPTests.NewApp) を作り、別 AppDomain で実行する。送受信は Z_TCP の代わり (stubs/ZTCP)。
Public Class ITCPTests
    Inherits IT1AppTest

    ''' <summary>
    ''' Shift_JIS is the encoding of every send, receive and export file here, and Fixed, StdH, StdD
    ''' and the receive builders count field widths in its bytes, so a kanji fills two columns of a
    ''' fixed-length record.
    ''' </summary>
    Private Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding("Shift_JIS")

    ''' <summary>
    ''' Builds one Conf row (KUBUN, KEY1 to KEY3, VALUE) in the XML form the settings files hold;
    ''' the round-up fact appends such a row to add a ROUNDOPERATION control.
    ''' </summary>
    Friend Shared Function K(ByVal kubun As String, ByVal k1 As String, ByVal k2 As String, ByVal k3 As String, ByVal value As String) As String
        Return ITBPTests.Row("Conf", "KUBUN", kubun, "KEY1", k1, "KEY2", k2, "KEY3", k3, "VALUE", value)
    End Function

    ' chain: サンプルチェーン (8888 STD、7777 NSK)。版 (VERSION) はチェーンの sysconf から (quateRenGM.SetChain と同じ)
    Private Shared Function Session(ByVal chainMod As Integer, Optional ByVal chain As String = "8888") As ITZP.ClsITZ99Z
        ' Builds the session every job hands to the ITCP classes, with chain and vendor codes
        ' matching the seeded rows; chainMod goes into p_intChainMod, and the jobs pass 0 for the
        ' standard send, 1 for the receive and 3 for the NSK send, the export and the screens.
        Dim s As New ITZP.ClsITZ99Z()
        s.p_strChainCD = chain : s.p_strChainNM = "チェーン" : s.p_strVenderCD = "V1" : s.p_strVenderNM = "取引先"
        s.p_intChainMod = chainMod
        s.blnITTMR = True
        ' The chain ID is set before GetConfFile so that the settings it loads, including
        ' p_dsSysConf searched on the next line, are this chain's.
        s.p_ITZ09E.p_strChainID = chain
        s.p_ITZ09E.GetConfFile()
        Dim rows As DataRow() = Nothing
        ' The version is taken from the first VERSION row only when GetConfInfo finds one;
        ' otherwise p_strVersion keeps whatever the new session held.
        If s.p_ITZ09E.GetConfInfo("VERSION", s.p_ITZ09E.p_dsSysConf.Tables(0), rows) Then s.p_strVersion = CStr(rows(0)("VALUE"))
        ' ClsITZ09G receives the chain and vendor codes at construction, so it is built only after
        ' those fields are assigned; built earlier, it would get the codes before they were set.
        s.p_ITZ09G = New ITZP.ClsITZ09G(s.p_ITZ09D, s.p_strChainCD, s.p_strVenderCD)
        ' 帳票・スキーマの場所 (スケジューラ 029 / 051 と同じく bin から ..\rpt\<チェーン>、..\ + DTDPATH)
        s.p_strReportPath = s.Combine("..\" & s.REPORTFLD, s.p_strChainCD)
        ' Like the report path, the schema path stays relative, so it resolves from whatever
        ' directory the job is running in.
        s.p_strSchemaPath = "..\xsd\" & chain
        Return s
    End Function

    ''' <summary>
    ''' Runs sql on the session's connection and flattens the answer: columns joined by commas, rows
    ''' by slashes, and an empty string when no row comes back. For two rows (a, b) and (c, d) it
    ''' returns "a,b/c,d". A NULL column comes out empty, which expected strings such as
    ''' "0000103,,unsent" rely on.
    ''' </summary>
    Private Shared Function Query(ByVal s As ITZP.ClsITZ99Z, ByVal sql As String) As String
        Dim r As New List(Of String)
        With s.p_ITZ09D
            ' The reader is the shared p_oleRdr field rather than a local, so it is closed after
            ' the loop before the next Query or class call opens it again.
            .OpenReader(.p_oleRdr, sql)
            While .p_oleRdr.Read()
                ' GetString formats each column, so numbers, dates and times appear exactly as
                ' that helper renders them, and the expected strings are written in that form.
                r.Add(String.Join(",", Enumerable.Range(0, .p_oleRdr.FieldCount).Select(Function(i) .GetString(.p_oleRdr, i))))
            End While
            .p_oleRdr.Close()
        End With
        Return String.Join("/", r)
    End Function

    ''' <summary>
    ''' Stores a job's outcome as a string in the current domain's "result" slot, which is how a
    ''' job's answer leaves the domain. Any exception is stored as "ERR " plus its full text instead
    ''' of propagating, so a failing job shows up as a mismatched expected string carrying the stack
    ''' trace rather than as a lost domain.
    ''' </summary>
    Private Shared Sub Answer(ByVal f As Func(Of String))
        Try
            AppDomain.CurrentDomain.SetData("result", f())
        Catch ex As Exception
            AppDomain.CurrentDomain.SetData("result", "ERR " & ex.ToString)
        End Try
    End Sub

    ' --- 出荷報告送信 標準 (029 の TSYFMT / STD): 021.LP_CreateDataSet → 022.ControlProc が固定長ファイルを書き、Z_TCP で送り、伝票に送信日 ---
    Private Shared Sub JobSendStd()
        ' Sends the standard shipment report: 021 gathers the data set, 022 writes and sends it,
        ' and then the slip and communication-history rows are read back.
        Answer(Function()
                   ' 出荷報告のレイアウト (TSYFMT / TSYRLDH / TSYRLDM: 納品伝票 ITTDNH / DNM の列) はサンプルチェーン 8888 のもの
                   Dim s As ITZP.ClsITZ99Z = Session(0)
                   Dim h As New ITCP.ClsPRISATRO099(s)
                   ' The ITCP settings are loaded on this session before 021 is created, so both
                   ' 021 and 022 work with them in place.
                   s.p_ITZ09E.GetConfFile("ITCP")
                   Dim r As New List(Of String)
                   ' 022 is created and run inside 021's Using block because it takes 021's
                   ' dsTemp, so the send finishes before 021 is disposed.
                   Using f21 As New ITCP.ClsPRISATRO021(s, h)
                       f21.LP_CreateDataSet()
                       ' File ID, format and rerun mode are set as properties rather than through
                       ' the constructor, so they must be assigned here before ControlProc.
                       Dim f22 As New ITCP.ClsPRISATRO022(s, h) With {.dsTemp = f21.dsTemp, .strFileID = "TSYFMT", .strFormat = "FIXED", .strReRunMode = ""}
                       ' ControlProc's Boolean becomes "True" or "False" as the first part of the
                       ' answer.
                       r.Add(f22.ControlProc().ToString)
                   End Using
                   ' The CASE turns the send date into a sent or unsent word, so the assertion
                   ' does not depend on the clock time the send was stamped with.
                   r.Add(Query(s, "SELECT DNH_DEN_NO, DNH_UPD_KBN, CASE WHEN DNH_SHS_DT IS NULL THEN 'unsent' ELSE 'sent' END FROM ITTDNH ORDER BY DNH_DEN_NO"))
                   ' The history row is compared as stored; the expected "1,2,0000" is one history
                   ' row for the one send.
                   r.Add(Query(s, "SELECT CMH_CMH_NO, CMH_SR_KBN, CMH_CMP_CD FROM ITCCMH"))
                   Return String.Join("|", r)
               End Function)
    End Sub

    <Fact>
    Public Sub ShipmentReportIsWrittenAsFixedLengthSentAndSlipsMarkedSent()
        ' A fresh install for chain 8888, a host folder holding the Z_TCP executable, and a
        ' CFSNDRCV row whose second SndRcv argument is 1, as in every send fact here, while the
        ' receive facts pass 2.
        Dim root As String = MakeApp("3")
        ' PlaceHost returns the host folder; after the run the sent file is read from its SEND
        ' subfolder.
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host)
        ITBPTests.Conf(Path.Combine(root, "conf/8888/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "1", "TSYFMT", "TSYSND"))
        Dim ins As New StringBuilder
        ' Each entry is slip number, a digit and the shipment time separated by colons, and an
        ' entry ending in a colon has no shipment time and gets NULL. Because the time has colons
        ' of its own, Split breaks it apart, so the time is taken whole with Substring(10): the
        ' seven-digit slip number, two colons and the digit take exactly ten characters. The
        ' middle digit is not used.
        For Each d In {"0000101:1:2024/01/05 10:00:00", "0000102:1:2024/01/05 10:00:00", "0000103:1:"}
            Dim a() As String = d.Split(":"c)
            ins.AppendLine("INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_SHK_DT) VALUES " &
                           "('8888', 'V1', 'B', 'G', 'M', 20240106, '" & a(0) & "', 0, " & If(d.EndsWith(":"), "NULL", "'" & d.Substring(10) & "'") & ");")
        Next
        ' Each entry is slip, line, quantity, JAN and name; the cost amount is quantity × 100, so
        ' the first entry stores quantity 12 and amount 1200.
        For Each d In {"0000101:01:12:4901:りんご", "0000101:02:3:4902:みかん", "0000102:01:7:4901:りんご", "0000103:01:1:4901:りんご"}
            Dim a() As String = d.Split(":"c)
            ins.AppendLine("INSERT INTO ITTDNM (DNM_SYA_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_TRI_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_JAN_CD, DNM_SHO_NM, DNM_SU, DNM_GEN_TAN, DNM_GEN_GAK) VALUES " &
                           "('8888', 'B', 'G', 'M', 'V1', 20240106, '" & a(0) & "', 0, '" & a(1) & "', '" & a(3) & "', '" & a(4) & "', " & a(2) & ", 100, " & CInt(a(2)) * 100 & ");")
        Next
        ' The leading line feed keeps the first INSERT off the end of whatever line quateRen.sql
        ' already ends with.
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf & ins.ToString)
        ' 出荷済み (DNH_SHK_DT あり) で未送信の 2 伝票だけが、伝票の値で (8888 の TSYRLDH: 伝票番号・枝番・部署・グループ・店・取引先・納品日・発注日…、
        ' TSYRLDM: 行・JAN・商品・入数・数量・原単価 (小数 2 桁)・売単価・原価金額・売価金額・商品名)
        Assert.Equal("True|0000101,2,sent/0000102,2,sent/0000103,,unsent|1,2,0000",
                     ITBPTests.RunInApp(root, AddressOf JobSendStd, root))
        ' Lines are compared after TrimEnd, because StdD strips the padding of its last field;
        ' slip 103, never shipped, has no record in the file.
        Assert.Equal({StdH("0000101"), StdD("01", "4901", "0000012", "りんご"), StdD("02", "4902", "0000003", "みかん"), StdH("0000102"), StdD("01", "4901", "0000007", "りんご")},
                     File.ReadAllLines(Path.Combine(host, "SEND/TSYSND.dt0"), SJIS).Select(Function(l) l.TrimEnd()).ToArray)
    End Sub

    ' 明細を複数レコード (MULTIREC YES) にしても、2 行目の明細は前の行を書いた後で捨てられず、見出し 1 行・明細 2 行が書かれる
    <Fact>
    Public Sub ShipmentReportKeepsEveryDetailWhenDetailsAreMultiRecord()
        Dim root As String = MakeApp("3")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host)
        ITBPTests.Conf(Path.Combine(root, "conf/8888/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "1", "TSYFMT", "TSYSND"))
        Dim fmt As String = Path.Combine(root, "conf/8888/TSYFMT.xml")
        ' A plain text Replace switches the DM MULTIREC value from NO to YES; if the settings file
        ' did not contain that exact text, nothing would change and the fact would run with the
        ' single-record setting.
        File.WriteAllText(fmt, File.ReadAllText(fmt).Replace("<KEY2>DM</KEY2><KEY3>MULTIREC</KEY3><VALUE>NO", "<KEY2>DM</KEY2><KEY3>MULTIREC</KEY3><VALUE>YES"))
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf &
            "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_SHK_DT) VALUES ('8888', 'V1', 'B', 'G', 'M', 20240106, '0000101', 0, '2024/01/05 10:00:00');" & vbLf &
            "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_TRI_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_JAN_CD, DNM_SHO_NM, DNM_SU, DNM_GEN_TAN, DNM_GEN_GAK) VALUES ('8888', 'B', 'G', 'M', 'V1', 20240106, '0000101', 0, '01', '4901', 'りんご', 12, 100, 1200);" & vbLf &
            "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_TRI_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_JAN_CD, DNM_SHO_NM, DNM_SU, DNM_GEN_TAN, DNM_GEN_GAK) VALUES ('8888', 'B', 'G', 'M', 'V1', 20240106, '0000101', 0, '02', '4902', 'みかん', 3, 100, 300);" & vbLf)
        ' Only the start of the answer is checked, since the one slip row is what this fact
        ' changes; the file lines carry the real check.
        Assert.StartsWith("True|0000101,2,sent", ITBPTests.RunInApp(root, AddressOf JobSendStd, root))
        Assert.Equal({StdH("0000101"), StdD("01", "4901", "0000012", "りんご"), StdD("02", "4902", "0000003", "みかん")},
                     File.ReadAllLines(Path.Combine(host, "SEND/TSYSND.dt0"), SJIS).Select(Function(l) l.TrimEnd()).ToArray)
    End Sub

    ' 削除された伝票 (DNH_DEL_F 1) は出荷済みで未送信でも送られず、送信済みにもならない
    <Fact>
    Public Sub ShipmentReportLeavesOutDeletedSlips()
        Dim root As String = MakeApp("3")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host)
        ITBPTests.Conf(Path.Combine(root, "conf/8888/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "1", "TSYFMT", "TSYSND"))
        Dim ins As New StringBuilder
        ' Each entry is a slip number and its DNH_DEL_F flag; both slips are shipped and unsent,
        ' so the flag is the only difference between them.
        For Each d In {"0000101:0", "0000102:1"}
            Dim a() As String = d.Split(":"c)
            ins.AppendLine("INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_SHK_DT, DNH_DEL_F) VALUES " &
                           "('8888', 'V1', 'B', 'G', 'M', 20240106, '" & a(0) & "', 0, '2024/01/05 10:00:00', " & a(1) & ");")
            ins.AppendLine("INSERT INTO ITTDNM (DNM_SYA_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_TRI_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_JAN_CD, DNM_SHO_NM, DNM_SU, DNM_GEN_TAN, DNM_GEN_GAK) VALUES " &
                           "('8888', 'B', 'G', 'M', 'V1', 20240106, '" & a(0) & "', 0, '01', '4901', 'りんご', 12, 100, 1200);")
        Next
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf & ins.ToString)
        ' The deleted slip 102 keeps an empty update flag and stays unsent, while one history row
        ' is still written for the send of slip 101.
        Assert.Equal("True|0000101,2,sent/0000102,,unsent|1,2,0000",
                     ITBPTests.RunInApp(root, AddressOf JobSendStd, root))
        Assert.Equal({StdH("0000101"), StdD("01", "4901", "0000012", "りんご")},
                     File.ReadAllLines(Path.Combine(host, "SEND/TSYSND.dt0"), SJIS).Select(Function(l) l.TrimEnd()).ToArray)
    End Sub

    ' 8888 の出荷報告 (標準版) の見出しと明細 (部署 B・グループ G・店 M・取引先 V1・納品日 2024/01/06、原単価 100 の伝票)、行末の空白は除く
    Friend Shared Function StdH(ByVal den As String) As String
        ' Builds a standard header record: "H" followed by fields padded by Fixed, where each
        ' "value~width" is the value plus spaces up to width Shift_JIS bytes. StdH("0000101")
        ' starts "H0000101" plus three spaces, since the seven-digit number fills seven of its ten
        ' bytes. A value longer than its width makes the space count negative, and Space throws.
        Return "H" & Fixed(den & "~10", "00~2", "B~4", "G~4", "M~6", "V1~6", "20240106~8", "00000000~8")
    End Function

    Friend Shared Function StdD(ByVal gyo As String, ByVal jan As String, ByVal su As String, ByVal nm As String) As String
        ' The cost-amount field is built from the seven-digit quantity: su.Substring(3) keeps its
        ' last four digits and "0000" and "00" wrap them, so "0000012" gives "0000001200", which
        ' is 12 × 100 at the unit cost 100 every fact seeds. The unit-cost field "000010000" is
        ' that 100 written with two decimal places. TrimEnd drops the name field's padding,
        ' matching the trimmed file lines.
        Return "D" & Fixed(gyo & "~2", jan & "~13", "~13", "00000~5", su & "~7", "000010000~9", "000000000~9", "0000" & su.Substring(3) & "00~10", "0000000000~10", nm & "~20").TrimEnd()
    End Function

    ' --- 出荷報告の受信 (025 の受信開始: 026.BiginDownload): ITBP.ClsITB011 が Z_TCP で受け (NSK 版はチェーンの ITCTENCD.xml で文字コードを変換)、
    ' ITCP の設定とサンプルチェーン 7777 の TSYFMT (128 桁、識別子 H / D) で識別子ごとに分割 ---
    Private Shared Sub JobReceive()
        ' Receives the shipment report for chain 7777 through 026 and returns its result, history
        ' number and output file name, then the output file's contents and the history row.
        Answer(Function()
                   Dim s As ITZP.ClsITZ99Z = Session(1, "7777")
                   Dim d As New ITCP.ClsPRISATRO026(s, New ITCP.ClsPRISATRO099(s)) With {.strFileID = "TSYFMT", .p_blnSaiJyushin = False}
                   ' Backslashes become slashes before GetFileName, so the bare name is found
                   ' whichever separator strOutfileName uses on the running platform.
                   Dim r As New List(Of String) From {d.BiginDownload() & "/" & d.lngCMHNO & "/" & Path.GetFileName(d.strOutfileName.Replace("\", "/"))}
                   ' CRLF is replaced before LF so each line break becomes exactly one slash; the
                   ' other order would leave carriage returns behind.
                   r.Add(File.ReadAllText(d.strOutfileName, SJIS).Replace(vbCrLf, "/").Replace(vbLf, "/"))
                   ' CMH_SR_CNT is the record count; the expected 2 is the header and detail kept
                   ' from the three records received.
                   r.Add(Query(s, "SELECT CMH_CMH_NO, CMH_SR_KBN, CMH_CMP_CD, CMH_SR_CNT FROM ITCCMH"))
                   Return String.Join("|", r)
               End Function)
    End Sub

    <Fact>
    Public Sub ShipmentReportIsReceivedWithTheItcpSettingsAndSplit()
        ' The install carries both chain settings, and the host and CFSNDRCV row are written for
        ' 7777, whose TSYFMT defines the 128-byte records.
        Dim root As String = MakeApp("3", "7777")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host, "7777")
        ITBPTests.Conf(Path.Combine(root, "conf/7777/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "2", "TSYFMT", "TSYRCV", "7777"))
        Directory.CreateDirectory(Path.Combine(host, "RECV"))
        ' The header is padded to 128 characters but the detail only to 126, because its two kanji
        ' take two bytes each: "D01" plus two kanji is 5 characters and 7 bytes, and 121 spaces
        ' bring it to 128 bytes.
        Dim h As String = "H0000101".PadRight(128), d As String = "D01店舗".PadRight(126)
        ' The first physical line holds both records back to back and the second holds a record
        ' starting with "x"; the expected output shows the file cut into 128-byte records rather
        ' than lines, with the "x" record dropped.
        File.WriteAllText(Path.Combine(host, "RECV/TSYRCV.dt0"), h & d & vbCrLf & "x".PadRight(128) & vbCrLf, SJIS)
        ' 使うレコード (H / D) だけが出力 (.dt1) に、件数は通信履歴へ。ITAP の設定 (ITAP.xml) は無くても受けられる
        Assert.Equal("True/1/TSYRCV.dt1|" & h & "/" & d & "/|1,1,0000,2",
                     ITBPTests.RunInApp(root, AddressOf JobReceive, root))
    End Sub

    ' --- 出荷報告送信 NSK (029 の TSYFMT / NSK): 023 が出荷確定 (ITTDS*) を送信台帳 (ITTSS*) に写し、024 が固定長で Z_TCP へ、状況区分と件数を更新 ---
    Private Shared Sub JobSendNsk()
        ' Sends the NSK shipment report for chain 7777: 023 checks the shipment confirmations and
        ' copies them into the send ledger, 024 writes and sends them, and 023 then sets each
        ' slip's status and the history count. Each step's result is collected, followed by the
        ' ledger, ledger-line and history rows.
        Answer(Function()
                   Dim root As String = CStr(AppDomain.CurrentDomain.GetData("file"))
                   ' 出荷報告のレイアウト (TSYFMT / TSYRLDH / TSYRLDM: 送信台帳 ITTSSH / SSM の列) は NSK のサンプルチェーン 7777 のもの
                   Dim s As ITZP.ClsITZ99Z = Session(3, "7777")
                   Dim h As New ITCP.ClsPRISATRO099(s)
                   s.p_ITZ09E.GetConfFile("ITCP")
                   Dim r As New List(Of String)
                   Using f23 As New ITCP.ClsPRISATRO023(s, h)
                       r.Add(f23.LP_DataCheckProc().ToString)
                       ' The update time is fixed before LPblnInsertDB so the ledger rows copied
                       ' in this run carry a known send time, which the ledger query below selects
                       ' on; 024 is given the same value at construction.
                       f23.p_STRUpdateTime = "2024/01/06 09:30:00"
                       r.Add(f23.LPblnInsertDB().ToString)
                       ' The data set is built after the ledger copy and handed to 024 as its
                       ' dsTemp.
                       f23.LP_CreateDataSet()
                       Dim f24 As New ITCP.ClsPRISATRO024(s, h, f23.p_STRUpdateTime) With {.dsTemp = f23.dsTemp, .strFileID = "TSYFMT", .strFormat = "FIXED", .strReRunMode = ""}
                       r.Add(f24.ControlProc().ToString)
                       ' Status and history updates come after ControlProc, and LPblnUpdCMH takes
                       ' 024 itself; the two Booleans are joined with a slash.
                       r.Add(f23.LP_UpdJYO_KBN() & "/" & f23.LPblnUpdCMH(f24))
                   End Using
                   ' The #…# literal is the database's date-time form, so only rows stamped with
                   ' this run's fixed time are listed.
                   r.Add(Query(s, "SELECT SSH_DEN_NO, SSH_JYO_KBN FROM ITTSSH WHERE SSH_SHS_DT = #2024/01/06 09:30:00# ORDER BY SSH_DEN_NO"))
                   r.Add(Query(s, "SELECT SSM_DEN_NO, SSM_GYO_NO, SSM_SU, SSM_SIR_SU FROM ITTSSM ORDER BY SSM_DEN_NO, SSM_GYO_NO"))
                   r.Add(Query(s, "SELECT CMH_CMH_NO, CMH_SR_KBN, CMH_CMP_CD, CMH_SR_CNT FROM ITCCMH"))
                   Return String.Join("|", r)
               End Function)
    End Sub

    <Fact>
    Public Sub NskShipmentIsStagedWrittenAndSent()
        Dim root As String = MakeApp("3", "7777")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host, "7777")
        ITBPTests.Conf(Path.Combine(root, "conf/7777/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "1", "TSYFMT", "TSYSND", "7777"))
        ' 伝票 201 は仕入計上 (ITTKSH / KSM) と一致、202 は 2 行目の数量が違う (計上 2、出荷 3)
        Dim ins As New StringBuilder
        ' Each entry is slip number, then shipped quantities per line, then purchase quantities
        ' per line, with lines separated by commas.
        For Each den In {"0000201:12,3:12,3", "0000202:7,3:7,2"}
            Dim a() As String = den.Split(":"c)
            ' The key fills the seven leading key columns shared by every table of a slip, ending
            ' with sequence number '1'.
            Dim key As String = "'7777', 'V1', 'B', 'S', 'M', 20240106, '" & a(0) & "', '1'"
            Dim su() As String = a(1).Split(","c), ksu() As String = a(2).Split(","c)
            ' The header total is the sum of quantity × 100, so slip 201 with quantities 12 and 3
            ' gets 1500.
            Dim total As Integer = su.Sum(Function(x) CInt(x) * 100)
            ins.AppendLine("INSERT INTO ITTDSH (DSH_SYA_CD, DSH_TRI_CD, DSH_BST_CD, DSH_SEI_CD, DSH_MSE_CD, DSH_NOU_DT, DSH_DEN_NO, DSH_REN_NO, DSH_TNH_DT, DSH_SHK_DT, DSH_ROT_KBN, DSH_DEL_F) VALUES (" & key & ", 20240106, '2024/01/05 10:00:00', '3', 0);")
            ins.AppendLine("INSERT INTO ITTKSH (KSH_SYA_CD, KSH_TRI_CD, KSH_BST_CD, KSH_SEI_CD, KSH_MSE_CD, KSH_NOU_DT, KSH_DEN_NO, KSH_REN_NO, KSH_JUR_DT, KSH_NGK_GOU) VALUES (" & key & ", 20240106, " & total & ");")
            For g As Integer = 1 To su.Length
                ' The line number g is appended to the key, giving the eight key columns of the
                ' detail, subtotal and purchase-line tables.
                Dim line As String = key & ", " & g
                ins.AppendLine("INSERT INTO ITTDSM (DSM_SYA_CD, DSM_TRI_CD, DSM_BST_CD, DSM_SEI_CD, DSM_MSE_CD, DSM_NOU_DT, DSM_DEN_NO, DSM_REN_NO, DSM_GYO_NO, DSM_SHO_CD, DSM_JAN_CD, DSM_SU, DSM_GEN_GAK, DSM_SKH_KBN, DSM_HYM_KBN, DSM_DEL_F) VALUES (" &
                               line & ", '490" & g & "', '490" & g & "', " & su(g - 1) & ", " & CInt(su(g - 1)) * 100 & ", '0', '0', 0);")
                ' Each line has one manufacture subtotal row, number 1, holding the whole shipped
                ' quantity.
                ins.AppendLine("INSERT INTO ITTDSS (DSS_SYA_CD, DSS_TRI_CD, DSS_BST_CD, DSS_SEI_CD, DSS_MSE_CD, DSS_NOU_DT, DSS_DEN_NO, DSS_REN_NO, DSS_GYO_NO, DSS_SEI_GYO, DSS_SU, DSS_DEL_F) VALUES (" &
                               line & ", 1, " & su(g - 1) & ", 0);")
                ' The purchase line takes its quantity from the third part of the entry but its
                ' amount from the shipped quantity, so only the quantity can differ from the
                ' shipment.
                ins.AppendLine("INSERT INTO ITTKSM (KSM_SYA_CD, KSM_TRI_CD, KSM_BST_CD, KSM_SEI_CD, KSM_MSE_CD, KSM_NOU_DT, KSM_DEN_NO, KSM_REN_NO, KSM_GYO_NO, KSM_SU, KSM_NSK_GAK) VALUES (" &
                               line & ", " & ksu(g - 1) & ", " & CInt(su(g - 1)) * 100 & ");")
            Next
        Next
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf & ins.ToString)
        ' 送信台帳に写した 2 伝票 (送信日時 = この回の時刻) の状況区分は一致 0 / 差異 1、計上数量は仕入計上から。通信履歴に件数 (見出し 2 + 明細 4)
        Assert.Equal("True|True|True|True/True|0000201,0/0000202,1|0000201,1,12,12/0000201,2,3,3/0000202,1,7,7/0000202,2,3,2|1,2,0000,6",
                     ITBPTests.RunInApp(root, AddressOf JobSendNsk, root))
        ' 7777 の出荷報告レイアウト (TSYRLDH: 伝票番号・連番・部署・店・取引先・請求先・納品日…、TSYRLDM: 行・商品・数量…) の桁で
        Dim h As String = "   1         B   M     V1    S     20240106613S", d As String = "00000000000000000000000  0000000000000000"
        ' Records come slip by slip, each header followed by its own details in line order.
        Assert.Equal({"H0000201" & h, "D014901         0000012" & d, "D024902         0000003" & d, "H0000202" & h, "D014901         0000007" & d, "D024902         0000003" & d},
                     File.ReadAllLines(Path.Combine(host, "SEND/TSYSND.dt0"), SJIS).Select(Function(l) l.TrimEnd()).ToArray)
    End Sub

    ' 仕入計上 (ITTKSH) に受領日の無い伝票も、送った後で状況区分を付けて終わる (受領日と比べて止まらない)
    <Fact>
    Public Sub NskShipmentWhosePurchaseHasNoReceiptDateGetsItsStatus()
        Dim root As String = MakeApp("3", "7777")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host, "7777")
        ITBPTests.Conf(Path.Combine(root, "conf/7777/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "1", "TSYFMT", "TSYSND", "7777"))
        Dim key As String = "'7777', 'V1', 'B', 'S', 'M', 20240106, '0000301', '1'"
        ' The purchase header is inserted without KSH_JUR_DT, so its receipt date is NULL.
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf &
            "INSERT INTO ITTDSH (DSH_SYA_CD, DSH_TRI_CD, DSH_BST_CD, DSH_SEI_CD, DSH_MSE_CD, DSH_NOU_DT, DSH_DEN_NO, DSH_REN_NO, DSH_TNH_DT, DSH_SHK_DT, DSH_ROT_KBN, DSH_DEL_F) VALUES (" & key & ", 20240106, '2024/01/05 10:00:00', '3', 0);" & vbLf &
            "INSERT INTO ITTKSH (KSH_SYA_CD, KSH_TRI_CD, KSH_BST_CD, KSH_SEI_CD, KSH_MSE_CD, KSH_NOU_DT, KSH_DEN_NO, KSH_REN_NO, KSH_NGK_GOU) VALUES (" & key & ", 500);" & vbLf &
            "INSERT INTO ITTDSM (DSM_SYA_CD, DSM_TRI_CD, DSM_BST_CD, DSM_SEI_CD, DSM_MSE_CD, DSM_NOU_DT, DSM_DEN_NO, DSM_REN_NO, DSM_GYO_NO, DSM_SHO_CD, DSM_JAN_CD, DSM_SU, DSM_GEN_GAK, DSM_SKH_KBN, DSM_HYM_KBN, DSM_DEL_F) VALUES (" & key & ", 1, '4901', '4901', 5, 500, '0', '0', 0);" & vbLf &
            "INSERT INTO ITTDSS (DSS_SYA_CD, DSS_TRI_CD, DSS_BST_CD, DSS_SEI_CD, DSS_MSE_CD, DSS_NOU_DT, DSS_DEN_NO, DSS_REN_NO, DSS_GYO_NO, DSS_SEI_GYO, DSS_SU, DSS_DEL_F) VALUES (" & key & ", 1, 1, 5, 0);" & vbLf &
            "INSERT INTO ITTKSM (KSM_SYA_CD, KSM_TRI_CD, KSM_BST_CD, KSM_SEI_CD, KSM_MSE_CD, KSM_NOU_DT, KSM_DEN_NO, KSM_REN_NO, KSM_GYO_NO, KSM_SU, KSM_NSK_GAK) VALUES (" & key & ", 1, 5, 500);" & vbLf)
        ' Only the start is checked: every step returns True and the slip reaches the ledger at
        ' this run's time, while the status value itself is not pinned.
        Assert.StartsWith("True|True|True|True/True|0000301,",
                          ITBPTests.RunInApp(root, AddressOf JobSendNsk, root))
    End Sub

    ''' <summary>
    ''' Runs the NSK send and then, in the same domain, adds the ledger subtotals to its answer.
    ''' </summary>
    Private Shared Sub JobSendNskThenSubtotals()
        JobSendNsk()
        ' JobSendNsk leaves its answer in the result slot, read back here before Answer overwrites
        ' the slot.
        Dim sent As String = CStr(AppDomain.CurrentDomain.GetData("result"))
        ' A new session is made because JobSendNsk's session is local to its lambda; the subtotal
        ' rows follow the send answer after a bar, so the fact checks just the end.
        Answer(Function() sent & "|" & Query(Session(3, "7777"), "SELECT SSS_DEN_NO, SSS_SU FROM ITTSSS ORDER BY SSS_DEN_NO"))
    End Sub

    ' 送信済みの伝票 301 を出荷確定し直して再送すると、その小計 (ITTSSS) だけが出荷確定の小計 (ITTDSS) で更新され、ほかの伝票 199 の小計はそのまま
    <Fact>
    Public Sub NskResendUpdatesOnlyTheSubtotalsOfItsOwnSlip()
        Dim root As String = MakeApp("3", "7777")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host, "7777")
        ITBPTests.Conf(Path.Combine(root, "conf/7777/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "1", "TSYFMT", "TSYSND", "7777"))
        Dim key As String = "'7777', 'V1', 'B', 'S', 'M', 20240106, '0000301', '1'"
        ' Slip 301 was sent earlier with subtotal quantity 4 and slip 199 on another delivery date
        ' holds 99; the new confirmation for 301 carries 5, and no purchase rows are seeded.
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf &
            "INSERT INTO ITTSSH (SSH_SYA_CD, SSH_TRI_CD, SSH_BST_CD, SSH_SEI_CD, SSH_MSE_CD, SSH_NOU_DT, SSH_DEN_NO, SSH_REN_NO, SSH_SHS_DT, SSH_DEL_F) VALUES (" & key & ", '2024/01/04 10:00:00', 0);" & vbLf &
            "INSERT INTO ITTSSS (SSS_SYA_CD, SSS_TRI_CD, SSS_BST_CD, SSS_SEI_CD, SSS_MSE_CD, SSS_NOU_DT, SSS_DEN_NO, SSS_REN_NO, SSS_GYO_NO, SSS_SEI_GYO, SSS_SU, SSS_DEL_F) VALUES (" & key & ", 1, 1, 4, 0);" & vbLf &
            "INSERT INTO ITTSSS (SSS_SYA_CD, SSS_TRI_CD, SSS_BST_CD, SSS_SEI_CD, SSS_MSE_CD, SSS_NOU_DT, SSS_DEN_NO, SSS_REN_NO, SSS_GYO_NO, SSS_SEI_GYO, SSS_SU, SSS_DEL_F) VALUES ('7777', 'V1', 'B', 'S', 'M', 20240105, '0000199', '1', 1, 1, 99, 0);" & vbLf &
            "INSERT INTO ITTDSH (DSH_SYA_CD, DSH_TRI_CD, DSH_BST_CD, DSH_SEI_CD, DSH_MSE_CD, DSH_NOU_DT, DSH_DEN_NO, DSH_REN_NO, DSH_TNH_DT, DSH_SHK_DT, DSH_ROT_KBN, DSH_DEL_F) VALUES (" & key & ", 20240106, '2024/01/05 10:00:00', '3', 0);" & vbLf &
            "INSERT INTO ITTDSM (DSM_SYA_CD, DSM_TRI_CD, DSM_BST_CD, DSM_SEI_CD, DSM_MSE_CD, DSM_NOU_DT, DSM_DEN_NO, DSM_REN_NO, DSM_GYO_NO, DSM_SHO_CD, DSM_JAN_CD, DSM_SU, DSM_GEN_GAK, DSM_SKH_KBN, DSM_HYM_KBN, DSM_DEL_F) VALUES (" & key & ", 1, '4901', '4901', 5, 500, '0', '0', 0);" & vbLf &
            "INSERT INTO ITTDSS (DSS_SYA_CD, DSS_TRI_CD, DSS_BST_CD, DSS_SEI_CD, DSS_MSE_CD, DSS_NOU_DT, DSS_DEN_NO, DSS_REN_NO, DSS_GYO_NO, DSS_SEI_GYO, DSS_SU, DSS_DEL_F) VALUES (" & key & ", 1, 1, 5, 0);" & vbLf)
        Assert.EndsWith("|0000199,99/0000301,5", ITBPTests.RunInApp(root, AddressOf JobSendNskThenSubtotals, root))
    End Sub

    ' --- 訂正伝票データ出力 (052 の出力ボタン): 送信済みの出荷報告 (ITTSSH / SSM) を 024 が CSV レイアウト (CSYFMT) で Shift_JIS に ---
    Private Shared Function Ctl(Of T As Control)(ByVal f As Form, ByVal name As String) As T
        ' Finds a control by name anywhere in the form's tree and casts it; the first match is
        ' used, and a missing name throws on the empty array.
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    Private Shared Sub JobExport()
        Answer(Function()
                   ' The install root is read from the domain's "file" slot, and the CSV goes
                   ' beside it as corrected.csv.
                   Dim root As String = CStr(AppDomain.CurrentDomain.GetData("file"))
                   ' 出力のレイアウト (CSYFMT / CSYRLDH / CSYRLDM) はサンプルチェーンのもの
                   Dim s As ITZP.ClsITZ99Z = Session(3)
                   Dim outFile As String = Path.Combine(root, "corrected.csv")
                   Using f As New ITCP.ClsPRISATRO052(s, New ITCP.ClsPRISATRO099(s))
                       ' The form is shown and messages pumped before any control is touched, so
                       ' its load handling has filled the screen before the path and format are
                       ' set.
                       f.Show()
                       Application.DoEvents()
                       Ctl(Of TextBox)(f, "txtpath").Text = outFile
                       Ctl(Of RadioButton)(f, "rdoCSV").Checked = True
                       ' PerformClick runs the export on this thread; the form is closed before
                       ' the file is read back.
                       Ctl(Of Button)(f, "btnSubmit").PerformClick()
                       f.Close()
                   End Using
                   ' If the export writes nothing and no earlier file exists, ReadAllText throws
                   ' and Answer returns the ERR text.
                   Return File.ReadAllText(outFile, SJIS).Replace(vbCrLf, "/")
               End Function)
    End Sub

    <Fact>
    Public Sub SentShipmentReportsAreExportedAsShiftJisCsv()
        Dim root As String = MakeApp("3")
        Dim key As String = "'8888', 'V1', 'B', 'S', 'M', 20240106, '0000601', '1'"
        ' Two ledger headers, only 601 with SSH_SHS_DT, and two detail lines for 601 with
        ' quantities 12 and 3; the trailing slash in the expected text is the final CRLF.
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf &
            "INSERT INTO ITTSSH (SSH_SYA_CD, SSH_TRI_CD, SSH_BST_CD, SSH_SEI_CD, SSH_MSE_CD, SSH_NOU_DT, SSH_DEN_NO, SSH_REN_NO, SSH_SHS_DT, SSH_SHU_DT, SSH_NGK_GOU, SSH_DEL_F) VALUES (" & key & ", '2024/01/07 10:00:00', 20240107, 1500, 0);" & vbLf &
            "INSERT INTO ITTSSH (SSH_SYA_CD, SSH_TRI_CD, SSH_BST_CD, SSH_SEI_CD, SSH_MSE_CD, SSH_NOU_DT, SSH_DEN_NO, SSH_REN_NO, SSH_SHU_DT, SSH_NGK_GOU, SSH_DEL_F) VALUES ('8888', 'V1', 'B', 'S', 'M', 20240106, '0000602', '1', 20240107, 900, 0);" & vbLf &
            "INSERT INTO ITTSSM (SSM_SYA_CD, SSM_TRI_CD, SSM_BST_CD, SSM_SEI_CD, SSM_MSE_CD, SSM_NOU_DT, SSM_DEN_NO, SSM_REN_NO, SSM_GYO_NO, SSM_SHO_CD, SSM_JAN_CD, SSM_SU) VALUES (" & key & ", '01', 'A001', 'J001', 12);" & vbLf &
            "INSERT INTO ITTSSM (SSM_SYA_CD, SSM_TRI_CD, SSM_BST_CD, SSM_SEI_CD, SSM_MSE_CD, SSM_NOU_DT, SSM_DEN_NO, SSM_REN_NO, SSM_GYO_NO, SSM_SHO_CD, SSM_JAN_CD, SSM_SU) VALUES (" & key & ", '02', 'A002', 'J002', 3);")
        ' 送信済み (SSH_SHS_DT あり) の伝票 601 だけ: 見出し 1 行と明細 2 行
        Assert.Equal("""0000601"",1500/""01"",""A001"",12/""02"",""A002"",3/", ITBPTests.RunInApp(root, AddressOf JobExport, root))
    End Sub

    <Fact>
    Public Sub CsvExportWithNoLineDelimiterWritesTheRecordsWithoutALineEnd()
        Dim root As String = MakeApp("3")
        ' LineDelimiter empties the line delimiter of the CSYFMT layout for chain 8888 before any
        ' data are added.
        ITOPTestApp.LineDelimiter(root, "8888", "CSYFMT", "")
        Dim key As String = "'8888', 'V1', 'B', 'S', 'M', 20240106, '0000601', '1'"
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf &
            "INSERT INTO ITTSSH (SSH_SYA_CD, SSH_TRI_CD, SSH_BST_CD, SSH_SEI_CD, SSH_MSE_CD, SSH_NOU_DT, SSH_DEN_NO, SSH_REN_NO, SSH_SHS_DT, SSH_SHU_DT, SSH_NGK_GOU, SSH_DEL_F) VALUES (" & key & ", '2024/01/07 10:00:00', 20240107, 1500, 0);" & vbLf &
            "INSERT INTO ITTSSM (SSM_SYA_CD, SSM_TRI_CD, SSM_BST_CD, SSM_SEI_CD, SSM_MSE_CD, SSM_NOU_DT, SSM_DEN_NO, SSM_REN_NO, SSM_GYO_NO, SSM_SHO_CD, SSM_JAN_CD, SSM_SU) VALUES (" & key & ", '01', 'A001', 'J001', 12);")
        ' 行区切り (IDTLINE) が区切無 (空): 見出しと明細をつなげて 1 行に書く
        Assert.Equal("""0000601"",1500""01"",""A001"",12", ITBPTests.RunInApp(root, AddressOf JobExport, root))
    End Sub

    ' 同じ出力で、メッセージには OK で答え、その文を後ろに足す
    Private Shared Sub JobExportAnswered()
        ' Runs the same export while a replier timer answers message boxes and collects their text
        ' in seen, then appends the collected texts to the export's answer after a bar.
        Dim seen As New List(Of String)
        Dim tmr As Timer = ITOPTestApp.Replier(seen)
        JobExport()
        ' The timer is stopped before seen is read, so no message is added while the result is
        ' being built.
        tmr.Stop()
        ' If JobExport's answer was an ERR text, the messages are appended to that text instead.
        AppDomain.CurrentDomain.SetData("result", CStr(AppDomain.CurrentDomain.GetData("result")) & "|" & String.Join(",", seen))
    End Sub

    ' 選んだ既存のファイルは、出す伝票が無ければ (該当データなしのメッセージで止まる) 元の中身のまま残る
    <Fact>
    Public Sub ExistingFileIsKeptWhenNoSlipIsExported()
        Dim root As String = MakeApp("3")
        ' An earlier export with known text is written first; with no ledger rows the expected
        ' answer is that same text followed by the no-data message, so the file was neither
        ' emptied nor rewritten.
        File.WriteAllText(Path.Combine(root, "corrected.csv"), "前回の出力", SJIS)
        Assert.Equal("前回の出力|該当するデータがありません。", ITBPTests.RunInApp(root, AddressOf JobExportAnswered, root))
    End Sub

    ' 訂正数量 (ITTSSS) のある行の生協金額は 数量 × 生協原単価 を設定の丸め (ROUNDOPERATION 3: 切り上げ) で出し直す。
    ' 割り切れる 3 × 1 = 3 はそのまま 3、端数のある 3 × 10.1 = 30.3 は 31
    <Fact>
    Public Sub RoundUpOfTheCorrectedAmountKeepsAWholeAmount()
        Dim root As String = MakeApp("3")
        Dim conf As String = Path.Combine(root, "conf/8888/CLSITC052.xml")
        Dim x As XDocument = XDocument.Load(conf)
        ' The ROUNDOPERATION control for numSeigak is appended as the last child of the root
        ' element of the 052 settings.
        x.Root.Add(XElement.Parse(K("CONTROL", "ClsPRISATRO052", "numSeigak", "ROUNDOPERATION", "3")))
        x.Save(conf)
        ' 明細の 3 桁目に数量ではなく生協金額を出す
        Dim layout As String = Path.Combine(root, "conf/8888/CSYRLDM.xml")
        ' A plain text Replace swaps the detail's quantity column for SSM_SEI_GAK in CSYRLDM; if
        ' that text were missing, the export would keep printing quantities.
        File.WriteAllText(layout, File.ReadAllText(layout).Replace("<VALUE>SSM_SU</VALUE>", "<VALUE>SSM_SEI_GAK</VALUE>"))
        Dim key As String = "'8888', 'V1', 'B', 'S', 'M', 20240106, '0000601', '1'"
        ' The stored SSM_SEI_GAK values, 5 and 50.5, do not appear in the expected output: each
        ' line also has a corrected quantity of 3 in ITTSSS, and the amount is worked out again
        ' from that and SSM_SEI_GEN.
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf &
            "INSERT INTO ITTSSH (SSH_SYA_CD, SSH_TRI_CD, SSH_BST_CD, SSH_SEI_CD, SSH_MSE_CD, SSH_NOU_DT, SSH_DEN_NO, SSH_REN_NO, SSH_SHS_DT, SSH_SHU_DT, SSH_NGK_GOU, SSH_DEL_F) VALUES (" & key & ", '2024/01/07 10:00:00', 20240107, 1500, 0);" & vbLf &
            "INSERT INTO ITTSSM (SSM_SYA_CD, SSM_TRI_CD, SSM_BST_CD, SSM_SEI_CD, SSM_MSE_CD, SSM_NOU_DT, SSM_DEN_NO, SSM_REN_NO, SSM_GYO_NO, SSM_SHO_CD, SSM_JAN_CD, SSM_SU, SSM_SEI_GEN, SSM_SEI_GAK) VALUES (" & key & ", '01', 'A001', 'J001', 5, 1, 5);" & vbLf &
            "INSERT INTO ITTSSM (SSM_SYA_CD, SSM_TRI_CD, SSM_BST_CD, SSM_SEI_CD, SSM_MSE_CD, SSM_NOU_DT, SSM_DEN_NO, SSM_REN_NO, SSM_GYO_NO, SSM_SHO_CD, SSM_JAN_CD, SSM_SU, SSM_SEI_GEN, SSM_SEI_GAK) VALUES (" & key & ", '02', 'A002', 'J002', 5, 10.1, 50.5);" & vbLf &
            "INSERT INTO ITTSSS (SSS_SYA_CD, SSS_TRI_CD, SSS_BST_CD, SSS_SEI_CD, SSS_MSE_CD, SSS_NOU_DT, SSS_DEN_NO, SSS_REN_NO, SSS_GYO_NO, SSS_SU) VALUES (" & key & ", 1, '3');" & vbLf &
            "INSERT INTO ITTSSS (SSS_SYA_CD, SSS_TRI_CD, SSS_BST_CD, SSS_SEI_CD, SSS_MSE_CD, SSS_NOU_DT, SSS_DEN_NO, SSS_REN_NO, SSS_GYO_NO, SSS_SU) VALUES (" & key & ", 2, '3');")
        Assert.Equal("""0000601"",1500/""01"",""A001"",3/""02"",""A002"",31/", ITBPTests.RunInApp(root, AddressOf JobExport, root))
    End Sub

    ' 訂正伝票データ出力 (052) の保存先の「参照」リンクを一度クリックする
    Private Shared Sub JobBrowseOnce()
        ' Clicks the browse link once on a 052 screen and returns what ClickBrowseOnce reports;
        ' the form is passed as a factory so the helper creates it itself.
        Answer(Function()
                   Dim s As ITZP.ClsITZ99Z = Session(3)
                   Return ITOPTestApp.ClickBrowseOnce(Function() New ITCP.ClsPRISATRO052(s, New ITCP.ClsPRISATRO099(s)))
               End Function)
    End Sub

    <Fact>
    Public Sub BrowseLinkOpensTheFileDialogOnce()
        ' 一度のクリックでファイルの選択 (ctlDlg) は一度だけ開く
        Assert.Equal("MSG Open", ITBPTests.RunInApp(MakeApp("3"), AddressOf JobBrowseOnce))
    End Sub

    ' --- IT1 のメニュー (035 quateRenGM、IT1iteran.exe) から ITCP の画面を開き、主なボタンを押す。サンプルチェーン 8888 の出荷する設定
    ' (app/conf/8888、帳票 app/xsd・rpt/8888) と、取引先 V1 の行を足した出荷スキーマで。画面は監視タイマーが動かして閉じ、
    ' メッセージには OK / はいで答える。結果は「form:型:題名」「preview:題名」「msg:文」と、その後の表の行 ---
    Friend Shared Function Fixed(ByVal ParamArray fields() As String) As String
        ' "値~桁" を桁 (Shift_JIS のバイト数) に詰める
        Return String.Concat(fields.Select(Function(x) x.Split("~"c)(0) & Space(CInt(x.Split("~"c)(1)) - SJIS.GetByteCount(x.Split("~"c)(0)))))
    End Function

    ''' <summary>
    ''' Presses the main buttons of one ITCP screen, chosen by form name; a screen not listed is
    ''' left alone and closed by the menu timer on a later tick.
    ''' </summary>
    Private Shared Sub Act(ByVal f As Form)
        ' Looks a control up by name anywhere on the form; a missing name throws.
        Dim c As Func(Of String, Control) = Function(n) f.Controls.Find(n, True)(0)
        Dim tb As Action(Of String, Integer) = Sub(bar, i)
                                                   Dim t As ToolBar = CType(c(bar), ToolBar)
                                                   ' ToolBar has no PerformClick, so the protected
                                                   ' OnButtonClick is invoked through reflection with
                                                   ' the button's event arguments; a disabled button is
                                                   ' skipped without notice.
                                                   If t.Buttons(i).Enabled Then t.GetType.GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(t, {New ToolBarButtonClickEventArgs(t.Buttons(i))})
                                               End Sub
        ' Picks the last entry of a combo box by setting SelectedIndex, which raises the box's
        ' change handling as a user pick would; an empty box gets -1, which clears the selection.
        Dim last As Action(Of String) = Sub(n) CType(c(n), ComboBox).SelectedIndex = CType(c(n), ComboBox).Items.Count - 1
        Select Case f.Name
            Case "ClsPRISATRO011"   '出荷確定: 納品日を選んで一覧、1 行目を確定
                ' The 011 screen's toolbar is named ctlToolBer as it stands, unlike ctlToolBar on
                ' the other screens.
                last("cboNohinDate") : tb("ctlToolBer", 1)
                CType(c("chkSel1"), CheckBox).Checked = True : tb("ctlToolBer", 3)
            Case "ClsPRISATRO025"   '出荷報告受信: 受信開始
                CType(c("btnStart"), Button).PerformClick()
            Case "ClsPRISATRO042"   '出荷報告リスト: 納品日を選んでプレビュー
                last("cboSyoriDate") : tb("ctlToolBar", 3)
            Case "ClsPRISATRO071"   '製造日照会・修正: JAN で読み、1 行目の製造日を入れて更新
                last("cboJanCDJ")
                CType(c("btnSeizoubi1"), Button).PerformClick()
                tb("ctlToolBar", 0)
            Case "ClsPRISATRO073"   '製造日入力: 1 行目に製造日・賞味期限・数量、確定
                c("txtSeizoubi1").Text = "20240105"
                ' The expiry date is sixty days after today in yyyyMMdd form, so it stays ahead of
                ' the run date whenever the fact runs.
                c("txtSyoumibi1").Text = Today.AddDays(60).ToString("yyyyMMdd")
                CType(c("numSuryo1"), ITYP.ClsITY012).ValueText = 12
                tb("ctlToolBar", 0)
        End Select
    End Sub

    ''' <summary>
    ''' Runs the IT1 menu in the domain: job.txt holds the act flag, the tab-separated menu
    ''' captions, the chain and then one query per line. A 200 ms timer handles whatever is on top
    ''' while each caption is clicked in turn, and after the menu closes the queries run and
    ''' everything seen is returned joined by "|".
    ''' </summary>
    Private Shared Sub JobMenu()
        IT1PartApp.Answer(Function()
                              Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                              Dim job() As String = File.ReadAllLines(Path.Combine(root, "job.txt"))
                              Dim seen As New List(Of String)
                              Dim acted As New HashSet(Of Form)
                              ' The current directory becomes the install's bin, since session
                              ' paths such as the report path are relative ones starting with
                              ' "..".
                              Directory.SetCurrentDirectory(Path.Combine(root, "bin"))
                              ' Before the menu is built, a fresh session is put into the static
                              ' ITZ99Z field of quateRen.quateRen through reflection.
                              GetType(Global.quateRen.quateRenGM).Assembly.GetType("quateRen.quateRen").GetField("ITZ99Z").SetValue(Nothing, New ITZP.ClsITZ99Z())
                              Dim tmr As New Timer With {.Interval = 200}
                              AddHandler tmr.Tick, Sub()
                                                       ' Message boxes are looked for first; the box form
                                                       ' is found by its type name, and its text and
                                                       ' buttons are reached through its private fields.
                                                       Dim box As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "MessageBoxForm")
                                                       If box IsNot Nothing Then
                                                           Dim fld As Func(Of String, Object) = Function(n) box.GetType.GetField(n, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(box)
                                                           seen.Add("msg:" & CStr(fld("msgbox_text")).Replace(vbCrLf, " "))
                                                           ' Yes/No boxes are answered Yes and all others OK;
                                                           ' the tick ends after one box, so a box is closed
                                                           ' before any screen behind it is handled.
                                                           box.DialogResult = If(CType(fld("msgbox_buttons"), MessageBoxButtons).ToString.StartsWith("YesNo"), DialogResult.Yes, DialogResult.OK)
                                                           Exit Sub
                                                       End If
                                                       ' The top screen is the last open form that is modal
                                                       ' and visible and is not the menu itself.
                                                       Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not TypeOf f Is Global.quateRen.quateRenGM)
                                                       If top Is Nothing Then Exit Sub
                                                       ' Previews, screens already acted on, and every
                                                       ' screen when the act flag is False are closed;
                                                       ' acted.Add returns True only the first time, so
                                                       ' each is recorded once however many ticks find it.
                                                       If TypeOf top Is ITZP.ClsITZ014 OrElse acted.Contains(top) OrElse Not CBool(job(0)) Then
                                                           If acted.Add(top) Then seen.Add(If(TypeOf top Is ITZP.ClsITZ014, "preview:", "form:" & top.Name & ":") & top.Text)
                                                           top.Close()
                                                       Else
                                                           acted.Add(top)
                                                           seen.Add("form:" & top.Name & ":" & top.Text)
                                                           ' Otherwise the screen is recorded and Act is queued
                                                           ' with BeginInvoke, so the tick returns before the
                                                           ' buttons run; on a later tick the screen is found
                                                           ' in acted and closed, so each screen is driven at
                                                           ' most once.
                                                           top.BeginInvoke(New MethodInvoker(Sub() Act(top)))
                                                       End If
                                                   End Sub
                              tmr.Start()
                              ' quateRenGM is built with the chain from job.txt.
                              Using gm As New Global.quateRen.quateRenGM(job(2))
                                  gm.Show()
                                  For Each caption As String In job(1).Split(CChar(vbTab))
                                      ' Each click opens its screen, and the loop moves on only
                                      ' after the timer has closed it; a caption not found on
                                      ' pnlMenu throws from First.
                                      gm.Controls.Find("pnlMenu", True)(0).Controls.OfType(Of Button).First(Function(b) b.Text = caption).PerformClick()
                                  Next
                              End Using
                              tmr.Stop()
                              ' Queries run on a new session after the menu is disposed and the
                              ' timer stopped, so they see the final state of the tables.
                              Dim s As New ITZP.ClsITZ99Z()
                              For Each sql As String In job.Skip(3)
                                  seen.Add(Query(s, sql))
                              Next
                              Return String.Join("|", seen)
                          End Function)
    End Sub

    ' 出荷するスキーマとサンプルチェーン (8888 または chain) の設定に、そのチェーン (名前はサンプルチェーン)・取引先 V1 と sql の行を足した
    ' IT1 の配置 (IT1iteran.exe、帳票つき)
    Private Shared Function MenuApp(ByVal sql As String, Optional ByVal chain As String = "8888") As String
        ' Builds an IT1 install with the chain in ITMBST under the sample-chain name and vendor V1
        ' in ITMTRI ahead of sql, then copies IT1iteran.exe from the test folder into bin.
        Dim root As String = IT1PartApp.Make(
            "INSERT INTO ITMBST (BST_SYA_CD, BST_BST_NM, BST_DATA_KBN, BST_DEL_F) VALUES ('" & chain & "', 'サンプルチェーン', '0', 0);" & vbLf &
            "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('" & chain & "', 'V1', '取引先', 0);" & vbLf & sql)
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "IT1iteran.exe"), Path.Combine(root, "bin", "IT1iteran.exe"))
        For Each d As String In {"xsd", "rpt"}
            Directory.CreateDirectory(Path.Combine(root, d, chain))
            ' Only the chain's own xsd and rpt folders are copied from the repository's app
            ' folder; RunMenu later tells the chain from which rpt folder exists.
            For Each f As String In Directory.GetFiles(Path.Combine(IT1PartApp.Repo(), "app", d, chain))
                File.Copy(f, Path.Combine(root, d, chain, Path.GetFileName(f)))
            Next
        Next
        Directory.CreateDirectory(Path.Combine(root, "wk"))
        Return root
    End Function

    ' act: 開いた画面の主なボタンを押す (False なら開いたことだけ記録して閉じる)。open: メニューの表示名、sql: 後で読む表。チェーンは root の配置にある 7777 か 8888
    Private Shared Function RunMenu(ByVal root As String, ByVal act As Boolean, ByVal open() As String, ByVal ParamArray sql() As String) As String
        ' The chain is read from the rpt folder MenuApp copied: 7777 if present, 8888 otherwise.
        Dim chain As String = If(Directory.Exists(Path.Combine(root, "rpt", "7777")), "7777", "8888")
        ' Lines go in the order JobMenu reads them: act flag as True or False, captions joined by
        ' tabs, chain, then one query per line.
        File.WriteAllLines(Path.Combine(root, "job.txt"), {act.ToString, String.Join(vbTab, open), chain}.Concat(sql))
        Return IT1PartApp.Run(root, AddressOf JobMenu)
    End Function

    <Fact>
    Public Sub MenuOpensEachItcpScreen()
        Dim root As String = MenuApp(
            "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_TNH_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_DEL_F) VALUES ('8888', 'V1', 'M1', 20240106, 20240106, '0000101', 0, 0);")
        ' Captions come from quateRenGM.MenuTable, every row whose second column ends with ",
        ' ITCP", in table order, so a new ITCP menu row joins the list and must appear in the
        ' expected string.
        Dim open() As String = Enumerable.Range(0, Global.quateRen.quateRenGM.MenuTable.GetLength(0)).Where(Function(i) Global.quateRen.quateRenGM.MenuTable(i, 1).EndsWith(", ITCP")).Select(Function(i) Global.quateRen.quateRenGM.MenuTable(i, 0)).ToArray
        ' 各画面が 8888 の設定の題名 (チェーン名と取引先名つき) で開き、メッセージは出ない。041 / 042 は同じ設定を読むので設計時の題名
        Assert.Equal("form:ClsPRISATRO011:出荷確定(サンプルチェーン) 取引先|form:ClsPRISATRO012:出荷確定(サンプルチェーン) 取引先|" &
                     "form:ClsPRISATRO025:出荷報告受信(サンプルチェーン) 取引先|form:ClsPRISATRO031:出荷プルーフリスト印刷指示(サンプルチェーン) 取引先|" &
                     "form:ClsPRISATRO041:納品リスト印刷指示|form:ClsPRISATRO042:出荷報告リスト|form:ClsPRISATRO043:出荷報告リスト再出力(サンプルチェーン) 取引先|" &
                     "form:ClsPRISATRO052:出荷データ出力(サンプルチェーン) 取引先|form:ClsPRISATRO071:製造日照会(サンプルチェーン) 取引先",
                     RunMenu(root, False, open))
    End Sub

    <Fact>
    Public Sub ConfirmationFromTheMenuStampsTheCheckedSlip()
        ' Two unconfirmed slips, each with one line of quantity 12 and amount 1200.
        Dim root As String = MenuApp(String.Concat({"0000101", "0000102"}.Select(Function(d) _
            "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_TNH_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_DAT_KBN, DNH_DEL_F) VALUES ('8888', 'V1', 'M1', 20240106, 20240106, '" & d & "', 0, '01', 0);" & vbLf &
            "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_MSE_CD, DNM_TRI_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_SU, DNM_GEN_GAK) VALUES ('8888', 'M1', 'V1', 20240106, '" & d & "', 0, '01', 12, 1200);" & vbLf)))
        ' 未確定の 2 伝票の一覧で 1 行目 (伝票 101) に印を付けて確定: 101 だけに出荷確定日時
        Assert.Equal("form:ClsPRISATRO011:出荷確定(サンプルチェーン) 取引先|msg:出荷を確定しました|0000101,shk/0000102,",
                     RunMenu(root, True, {"出荷確定"}, "SELECT DNH_DEN_NO, CASE WHEN DNH_SHK_DT IS NULL THEN '' ELSE 'shk' END FROM ITTDNH ORDER BY DNH_DEN_NO"))
    End Sub

    <Fact>
    Public Sub ShipmentReportListPreviewsFromTheMenu()
        Dim root As String = MenuApp(
            "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_TNH_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_SHK_DT, DNH_DEL_F) VALUES ('8888', 'V1', 'M1', 20240106, 20240106, '0000101', 0, '2024/01/05 12:00:00', 0);" & vbLf &
            "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_MSE_CD, DNM_TRI_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_SU) VALUES ('8888', 'M1', 'V1', 20240106, '0000101', 0, '01', 12);")
        ' 出荷確定済みで未送信の伝票の納品日を選んでプレビュー (8888 の帳票 RPTITC042: 題名は設定の NAME)。印刷しないので発行日時は付かない
        Assert.Equal("form:ClsPRISATRO042:出荷報告リスト|preview:出荷リスト|0000101,",
                     RunMenu(root, True, {"出荷報告リスト"}, "SELECT DNH_DEN_NO, DNH_SHH_DT FROM ITTDNH"))
    End Sub

    <Fact>
    Public Sub ManufactureDateIsEnteredFromTheCorrectionScreenAndSaved()
        Dim key As String = "'8888', 'V1', 'B', 'S', 'M', 20240106, '0000601', '1'"
        ' The ledger holds one detail line of 12 and no ITTSSS row, so the single ITTSSS row in
        ' the answer is written through the 073 and 071 screens.
        Dim root As String = MenuApp(
            "INSERT INTO ITTSSH (SSH_SYA_CD, SSH_TRI_CD, SSH_BST_CD, SSH_SEI_CD, SSH_MSE_CD, SSH_NOU_DT, SSH_DEN_NO, SSH_REN_NO, SSH_SHU_DT, SSH_DEL_F) VALUES (" & key & ", 20240107, 0);" & vbLf &
            "INSERT INTO ITTSSM (SSM_SYA_CD, SSM_TRI_CD, SSM_BST_CD, SSM_SEI_CD, SSM_MSE_CD, SSM_NOU_DT, SSM_DEN_NO, SSM_REN_NO, SSM_GYO_NO, SSM_SHO_CD, SSM_JAN_CD, SSM_SU, SSM_IRISU, SSM_HTN_SU, SSM_HDK_KBN) VALUES (" & key & ", '01', 'A001', 'J001', 12, 1, 12, '1');")
        ' JAN で明細を読み、1 行目の製造日 (複数行) で 073 に製造日と数量を入れて確定、071 で更新: ITTSSS に 1 行、明細に製造日と件数
        Assert.Equal("form:ClsPRISATRO071:製造日照会(サンプルチェーン) 取引先|form:ClsPRISATRO073:製造日入力(サンプルチェーン) 取引先|msg:確定しました。|msg:確定しました。|" &
                     "0000601,1,1,20240105,12|0000601,20240105,1",
                     RunMenu(root, True, {"製造日照会・修正"}, "SELECT SSS_DEN_NO, SSS_GYO_NO, SSS_SEI_GYO, SSS_SEI_DT, SSS_SU FROM ITTSSS", "SELECT SSM_DEN_NO, SSM_SEI_DT, SSM_SEI_GYO FROM ITTSSM"))
    End Sub

    ' 出荷報告受信の準備 (NSK のサンプルチェーン 7777): 利用者が送受信先設定で選ぶ全銀TCP (Z_TCP.EXE の代わり) を取引先 V1 に、受信ファイル
    ' (伝票 301: 区分 51、2 行) と出荷確定 (ITTDSH / DSM)。trade: 取引先 W1 を ITMTRI に置くか
    Private Function ReceiveApp(ByVal trade As Boolean) As String
        ' The confirmation rows belong to vendor W1 while the communication settings are for V1,
        ' so whether W1 is in ITMTRI decides whether the received slip has a known vendor.
        Dim key As String = "'7777', 'W1', 'B', 'S', 'M', 20240106, '0000301', '1'"
        Dim root As String = MenuApp(
            If(trade, "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('7777', 'W1', '取引', 0);" & vbLf, "") &
            "INSERT INTO ITTDSH (DSH_SYA_CD, DSH_TRI_CD, DSH_BST_CD, DSH_SEI_CD, DSH_MSE_CD, DSH_NOU_DT, DSH_DEN_NO, DSH_REN_NO, DSH_SSG_KBN, DSH_DEL_F) VALUES (" & key & ", '1', 0);" & vbLf &
            "INSERT INTO ITTDSM (DSM_SYA_CD, DSM_TRI_CD, DSM_BST_CD, DSM_SEI_CD, DSM_MSE_CD, DSM_NOU_DT, DSM_DEN_NO, DSM_REN_NO, DSM_GYO_NO, DSM_SU, DSM_SKH_KBN, DSM_HYM_KBN, DSM_DEL_F) VALUES (" & key & ", 1, 10, '0', '0', 0);" & vbLf &
            "INSERT INTO ITTDSM (DSM_SYA_CD, DSM_TRI_CD, DSM_BST_CD, DSM_SEI_CD, DSM_MSE_CD, DSM_NOU_DT, DSM_DEN_NO, DSM_REN_NO, DSM_GYO_NO, DSM_SU, DSM_SKH_KBN, DSM_HYM_KBN, DSM_DEL_F) VALUES (" & key & ", 2, 3, '0', '0', 0);", "7777")
        Dim c As String = Path.Combine(root, "conf", "7777")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host, "7777")
        For Each r As String() In {New String() {"CFTRN", ITBPTests.Row("CFTRN", "CF010_SYA_CD", "7777", "CF010_TRI_CD", "V1", "CF010_PRT_NO", "3", "CF010_SND_KANA", "ｿｳｼﾝ", "CF010_SND_TEL1", "0311112222", "CF010_RCV_KANA", "ｼﾞｭｼﾝ", "CF010_RCV_TEL1", "0311113333")},
                                   New String() {"CFSNDRCV", ITBPTests.SndRcv("3", "2", "TSYFMT", "TSYRCV", "7777")}}
            Dim f As String = Path.Combine(c, r(0) & ".xml")
            ' Each row is inserted just before the closing "</…Configuration>" tag of its settings
            ' file by plain text Replace; a file whose closing tag differed would get no row.
            File.WriteAllText(f, File.ReadAllText(f).Replace("</" & r(0) & "Configuration>", r(1) & "</" & r(0) & "Configuration>"))
        Next
        ' 7777 の TSYRLDH / TSYRLDM の桁で: 伝票番号・連番・部署・店・取引先・請求先・納品日・区分・ラベル区分・納品先・名称 / 行・商品・数量・原単価・売単価・版数・製造行
        Dim recv() As String = {"H" & Fixed("0000301~10", "1~10", "B~4", "M~6", "W1~6", "S~6", "20240106~8", "51~2", "1~1", "N1~6", "店舗~20"),
                                "D" & Fixed("01~2", "A001~13", "0000012~7", "000000010~9", "000000015~9", "001~3", "01~2", "~1", "~1", "20240101~8", "20241231~8"),
                                "D" & Fixed("02~2", "A002~13", "0000003~7", "000000020~9", "000000030~9", "001~3", "01~2", "~1", "~1", "20240101~8", "20241231~8")}
        Directory.CreateDirectory(Path.Combine(host, "RECV"))
        ' Each record is padded with Space to 128 Shift_JIS bytes and ended with CRLF: the
        ' header's fields, its two kanji included, count 80 bytes and get 48 spaces, and each
        ' detail counts 64 and gets 64.
        File.WriteAllText(Path.Combine(host, "RECV/TSYRCV.dt0"), String.Concat(recv.Select(Function(l) l & Space(128 - SJIS.GetByteCount(l)) & vbCrLf)), SJIS)
        Return root
    End Function

    ''' <summary>
    ''' Queries whose results the import facts read as the last four bar-separated parts of the menu
    ''' answer: confirmation headers, confirmation lines, ledger headers and ledger lines.
    ''' </summary>
    Private Shared ReadOnly ImportSql() As String = {
        "SELECT DSH_DEN_NO, DSH_UPD_KBN, DSH_JYO_FLG, CASE WHEN DSH_SHK_DT IS NULL THEN '' ELSE 'shk' END FROM ITTDSH ORDER BY DSH_DEN_NO",
        "SELECT DSM_DEN_NO, DSM_GYO_NO, DSM_SU, DSM_GEN_GAK, DSM_BAI_GAK FROM ITTDSM ORDER BY DSM_DEN_NO, DSM_GYO_NO",
        "SELECT SSH_DEN_NO, SSH_DAT_KBN FROM ITTSSH ORDER BY SSH_DEN_NO",
        "SELECT SSM_DEN_NO, SSM_GYO_NO, SSM_SU, SSM_BAI_GAK FROM ITTSSM ORDER BY SSM_DEN_NO, SSM_GYO_NO"}

    <Fact>
    Public Sub ReceivedShipmentReportIsImportedFromTheMenuEntry()
        Dim root As String = ReceiveApp(True)
        ' 受信開始 (026 が Z_TCP で受け 027 が取り込む): 区分 51 の伝票の出荷確定の明細は受けた数量と金額 (数量 x 単価) に、
        ' 見出しは更新区分 2・状況 1・出荷日あり、送信台帳へ写す
        Assert.Equal("form:ClsPRISATRO025:出荷報告受信(サンプルチェーン) 取引先|msg:出荷報告受信処理を開始します|msg:データの取り込みが完了しました。 伝票件数 = 1|" &
                     "0000301,2,1,shk|0000301,1,12,120,180/0000301,2,3,60,90|0000301,51|0000301,1,12,180/0000301,2,3,90",
                     RunMenu(root, True, {"出荷報告受信"}, ImportSql))
    End Sub

    <Fact>
    Public Sub SlipOfAnUnknownTradeCodeIsNotImported()
        ' The answer is split on "|" so that messages and query results can be checked separately.
        Dim r() As String = RunMenu(ReceiveApp(False), True, {"出荷報告受信"}, ImportSql).Split("|"c)
        ' 取引先が ITMTRI に無い伝票 (905) は取り込まない: 矛盾のメッセージ、出荷確定も送信台帳もそのまま。
        ' 矛盾があると受信プルーフリスト (RPTITC032) を刷りに行く (プリンタが無ければページを PNG に書く)
        Assert.Contains("msg:データの整合性に矛盾がありました。", r)
        Assert.Contains("msg:データの取り込みが完了しました。 伝票件数 = 0", r)
        ' The last four parts are the ImportSql results: confirmation lines keep the seeded
        ' quantities 10 and 3 with no amounts, and both ledger queries come back empty.
        Assert.Equal({"0000301,,,", "0000301,1,10,,/0000301,2,3,,", "", ""}, r.Skip(r.Length - 4))
    End Sub

    ' 取り込みは出荷確定の製造行 (ITTDSS) を送信台帳の製造行 (ITTSSS) の同じ行に写す。他の伝票の製造行 (伝票 999) はそのまま
    <Fact>
    Public Sub ImportLeavesTheManufactureLinesOfOtherSlipsAlone()
        Dim root As String = ReceiveApp(True)
        Dim key As String = "'7777', 'W1', 'B', 'S', 'M', 20240106, '0000301', '1'"
        ' The ledger header for 301 and a manufacture line in ITTDSS are added beside an ITTSSS
        ' row of slip 999 that the import must not touch.
        File.AppendAllText(Path.Combine(root, "mdb", "quateren.sql"), vbLf &
            "INSERT INTO ITTSSH (SSH_SYA_CD, SSH_TRI_CD, SSH_BST_CD, SSH_SEI_CD, SSH_MSE_CD, SSH_NOU_DT, SSH_DEN_NO, SSH_REN_NO, SSH_DEL_F) VALUES (" & key & ", 0);" & vbLf &
            "INSERT INTO ITTDSS (DSS_SYA_CD, DSS_TRI_CD, DSS_BST_CD, DSS_SEI_CD, DSS_MSE_CD, DSS_NOU_DT, DSS_DEN_NO, DSS_REN_NO, DSS_GYO_NO, DSS_SEI_GYO, DSS_SEI_DT, DSS_SU, DSS_DEL_F) VALUES (" & key & ", 1, 1, 20240101, '12', 0);" & vbLf &
            "INSERT INTO ITTSSS (SSS_SYA_CD, SSS_TRI_CD, SSS_BST_CD, SSS_SEI_CD, SSS_MSE_CD, SSS_NOU_DT, SSS_DEN_NO, SSS_REN_NO, SSS_GYO_NO, SSS_SEI_GYO, SSS_SEI_DT, SSS_SU, SSS_DEL_F) VALUES ('7777', 'W1', 'B', 'S', 'M', 20240106, '0000999', 1, 1, 1, 20230505, '5', 0);" & vbLf)
        Dim r() As String = RunMenu(root, True, {"出荷報告受信"}, "SELECT SSS_DEN_NO, SSS_SEI_DT, SSS_SU FROM ITTSSS ORDER BY SSS_DEN_NO").Split("|"c)
        Assert.Contains("msg:データの取り込みが完了しました。 伝票件数 = 1", r)
        Assert.Equal("0000999,20230505,5", r.Last)
    End Sub

    ' 同じ伝票の連番 1 (区分 51) と連番 2 (区分 61) を一度に受けると、送信台帳 (ITTSSH / SSM) には両方の連番が残る
    <Fact>
    Public Sub ImportKeepsEachRenOfASlipInTheLedger()
        Dim root As String = ReceiveApp(True)
        Dim key As String = "'7777', 'W1', 'B', 'S', 'M', 20240106, '0000301', '2'"
        File.AppendAllText(Path.Combine(root, "mdb", "quateren.sql"), vbLf &
            "INSERT INTO ITTDSH (DSH_SYA_CD, DSH_TRI_CD, DSH_BST_CD, DSH_SEI_CD, DSH_MSE_CD, DSH_NOU_DT, DSH_DEN_NO, DSH_REN_NO, DSH_SSG_KBN, DSH_DEL_F) VALUES (" & key & ", '1', 0);" & vbLf &
            "INSERT INTO ITTDSM (DSM_SYA_CD, DSM_TRI_CD, DSM_BST_CD, DSM_SEI_CD, DSM_MSE_CD, DSM_NOU_DT, DSM_DEN_NO, DSM_REN_NO, DSM_GYO_NO, DSM_SU, DSM_SKH_KBN, DSM_HYM_KBN, DSM_DEL_F) VALUES (" & key & ", 1, 4, '0', '0', 0);" & vbLf)
        Dim recv() As String = {"H" & Fixed("0000301~10", "2~10", "B~4", "M~6", "W1~6", "S~6", "20240106~8", "61~2", "1~1", "N1~6", "店舗~20"),
                                "D" & Fixed("01~2", "A001~13", "0000004~7", "000000010~9", "000000015~9", "001~3", "01~2", "~1", "~1", "20240101~8", "20241231~8")}
        ' The second sequence number's records are appended to the receive file ReceiveApp wrote,
        ' so one receive carries both.
        File.AppendAllText(Path.Combine(root, "ZTCP", "RECV", "TSYRCV.dt0"), String.Concat(recv.Select(Function(l) l & Space(128 - SJIS.GetByteCount(l)) & vbCrLf)), SJIS)
        Dim r() As String = RunMenu(root, True, {"出荷報告受信"}, "SELECT SSH_DEN_NO, SSH_REN_NO FROM ITTSSH ORDER BY SSH_REN_NO",
                                    "SELECT SSM_REN_NO, SSM_GYO_NO FROM ITTSSM ORDER BY SSM_REN_NO, SSM_GYO_NO").Split("|"c)
        Assert.Contains("msg:データの取り込みが完了しました。 伝票件数 = 2", r)
        ' Ledger headers are ordered by sequence number and lines by sequence and line: sequence 1
        ' keeps its two lines and sequence 2 has one.
        Assert.Equal({"0000301,1/0000301,2", "1,1/1,2/2,1"}, r.Skip(r.Length - 2))
    End Sub

    ' 前に取り込んだ伝票 (連番 1、区分 51、送信台帳に処理日あり) の訂正 (連番 2、区分 53) だけのファイルも、矛盾 (915) なしで取り込む
    <Fact>
    Public Sub CorrectionOfASlipImportedEarlierIsImported()
        Dim root As String = ReceiveApp(True)
        Dim key As String = "'7777', 'W1', 'B', 'S', 'M', 20240106, '0000301', '2'"
        File.AppendAllText(Path.Combine(root, "mdb", "quateren.sql"), vbLf &
            "INSERT INTO ITTSSH (SSH_SYA_CD, SSH_TRI_CD, SSH_BST_CD, SSH_SEI_CD, SSH_MSE_CD, SSH_NOU_DT, SSH_DEN_NO, SSH_REN_NO, SSH_DAT_KBN, SSH_SHS_DT, SSH_DEL_F) VALUES ('7777', 'W1', 'B', 'S', 'M', 20240106, '0000301', '1', '51', '2024/01/05 10:00:00', 0);" & vbLf &
            "INSERT INTO ITTDSH (DSH_SYA_CD, DSH_TRI_CD, DSH_BST_CD, DSH_SEI_CD, DSH_MSE_CD, DSH_NOU_DT, DSH_DEN_NO, DSH_REN_NO, DSH_SSG_KBN, DSH_DEL_F) VALUES (" & key & ", '1', 0);" & vbLf &
            "INSERT INTO ITTDSM (DSM_SYA_CD, DSM_TRI_CD, DSM_BST_CD, DSM_SEI_CD, DSM_MSE_CD, DSM_NOU_DT, DSM_DEN_NO, DSM_REN_NO, DSM_GYO_NO, DSM_SU, DSM_SKH_KBN, DSM_HYM_KBN, DSM_DEL_F) VALUES (" & key & ", 1, 4, '0', '0', 0);" & vbLf)
        Dim recv() As String = {"H" & Fixed("0000301~10", "2~10", "B~4", "M~6", "W1~6", "S~6", "20240106~8", "53~2", "1~1", "N1~6", "店舗~20"),
                                "D" & Fixed("01~2", "A001~13", "0000004~7", "000000010~9", "000000015~9", "001~3", "01~2", "~1", "~1", "20240101~8", "20241231~8")}
        ' Here the receive file is overwritten, so it holds only the correction for sequence 2.
        File.WriteAllText(Path.Combine(root, "ZTCP", "RECV", "TSYRCV.dt0"), String.Concat(recv.Select(Function(l) l & Space(128 - SJIS.GetByteCount(l)) & vbCrLf)), SJIS)
        Dim r() As String = RunMenu(root, True, {"出荷報告受信"}).Split("|"c)
        Assert.DoesNotContain("msg:データの整合性に矛盾がありました。", r)
        Assert.Contains("msg:データの取り込みが完了しました。 伝票件数 = 1", r)
    End Sub

    ' --- 製造日の照会 (071): 画面を開くと送信台帳 (ITTSSH / SSM) の出荷済みの値で条件の一覧、状況は設定 COMBSET / JYOUKYO ---
    Private Shared Sub JobInquiry()
        ' Opens the 071 screen, collects every list's items in a fixed order, checks the detail
        ' group and the row layout, then closes the screen.
        Answer(Function()
                   Dim s As ITZP.ClsITZ99Z = Session(3)
                   s.p_ITZ09E.GetConfFile("ITCP")
                   Dim r As New List(Of String)
                   Using f As New ITCP.ClsPRISATRO071(s, New ITCP.ClsPRISATRO099(s))
                       f.Show()
                       Application.DoEvents()
                       For Each n As String In {"cboJanCDJ", "cboShoCDJ", "cboKJigyou", "cboNouhin", "cboKSeikyo", "cboSyukabiJ", "cboJyoukyo"}
                           ' Items are trimmed before joining, and an empty first item shows as a
                           ' leading comma in the expected string.
                           r.Add(String.Join(",", Ctl(Of ComboBox)(f, n).Items.Cast(Of Object).Select(Function(o) CStr(o).Trim)))
                       Next
                       ' top(n) reads the Top of text box txtShoCD n, so the check says rows 4, 5
                       ' and 6 run downward in that order.
                       Dim top As Func(Of Integer, Integer) = Function(n) Ctl(Of Control)(f, "txtShoCD" & n).Top
                       r.Add(Ctl(Of GroupBox)(f, "grpDetail").Enabled & "/" & (top(4) < top(5) AndAlso top(5) < top(6)))
                       f.Close()
                   End Using
                   Return String.Join("|", r)
               End Function)
    End Sub

    <Fact>
    Public Sub InquiryScreenOpensWithListsFromTheShipmentLedger()
        Dim root As String = MakeApp("3")
        Dim key As String = "'8888', 'V1', 'B', 'S', 'M', 20240106, '0000701', '1'"
        ' Slip 701 has a shipment date, billing code K1 and a name; slip 702 has shipment date 0
        ' and another billing code.
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf &
            "INSERT INTO ITTSSH (SSH_SYA_CD, SSH_TRI_CD, SSH_BST_CD, SSH_SEI_CD, SSH_MSE_CD, SSH_NOU_DT, SSH_DEN_NO, SSH_REN_NO, SSH_SHU_DT, SSH_TNH_DT, SSH_HSI_CD, SSH_SEI_NM, SSH_DEL_F) VALUES (" & key & ", 20240107, 20240108, 'K1', '生協', 0);" & vbLf &
            "INSERT INTO ITTSSH (SSH_SYA_CD, SSH_TRI_CD, SSH_BST_CD, SSH_SEI_CD, SSH_MSE_CD, SSH_NOU_DT, SSH_DEN_NO, SSH_REN_NO, SSH_SHU_DT, SSH_DEL_F) VALUES ('8888', 'V1', 'B', 'S2', 'M', 20240106, '0000702', '1', 0, 0);" & vbLf &
            "INSERT INTO ITTSSM (SSM_SYA_CD, SSM_TRI_CD, SSM_BST_CD, SSM_SEI_CD, SSM_MSE_CD, SSM_NOU_DT, SSM_DEN_NO, SSM_REN_NO, SSM_GYO_NO, SSM_SHO_CD, SSM_JAN_CD, SSM_SU) VALUES (" & key & ", '01', 'A001', 'J001', 12);")
        ' 出荷日の無い伝票 702 (請求先 S2) は一覧に出ない。照会モードでは明細は入力できない
        ' 状況は表示順 (Sorted)、StatusList は KEY2 順。明細 5 行目 (Part4 が置く) は 4 行目と 6 行目の間
        Assert.Equal(",J001|,A001|,S|,20240108|,K1:生協|,20240107|,入力済,未入力|False/True", ITBPTests.RunInApp(root, AddressOf JobInquiry, root))
    End Sub

    ' --- 出荷報告リスト (042): 全件出力でプレビューなしに印刷し (頁は PNG)、刷った伝票に発行日時 ---
    Private Shared Sub JobListPrint()
        ' Prints the 042 list with all output and no preview, then reads each slip's printed-date
        ' stamp.
        Answer(Function()
                   Dim root As String = CStr(AppDomain.CurrentDomain.GetData("file"))
                   ' The environment variable named by PrintFolderSetting points at root\print for
                   ' this run and is cleared afterwards.
                   Environment.SetEnvironmentVariable(CrystalDecisions.CrystalReports.Engine.ReportDocument.PrintFolderSetting, Path.Combine(root, "print"))
                   Dim s As ITZP.ClsITZ99Z = Session(0)
                   s.p_ITZ09E.GetConfFile("ITCP")
                   Using f As New ITCP.ClsPRISATRO042(s, New ITCP.ClsPRISATRO099(s), 0)
                       f.Show()
                       Application.DoEvents()
                       Dim t As ToolBar = CType(f.Controls.Find("ctlToolBar", True)(0), ToolBar)
                       ' The third toolbar button is invoked through reflection as in Act, but
                       ' without Act's Enabled check.
                       t.GetType.GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(t, {New ToolBarButtonClickEventArgs(t.Buttons(2))})
                       f.Close()
                   End Using
                   Environment.SetEnvironmentVariable(CrystalDecisions.CrystalReports.Engine.ReportDocument.PrintFolderSetting, Nothing)
                   Return Query(s, "SELECT DNH_DEN_NO, DNH_TNH_DT, CASE WHEN DNH_SHH_DT IS NULL THEN '' ELSE 'shh' END FROM ITTDNH ORDER BY DNH_DEN_NO")
               End Function)
    End Sub

    <Fact>
    Public Sub ShipmentReportListOfAllPagesStampsEveryPrintedDate()
        Dim root As String = MakeApp("3")
        ' Each slip number is "0" plus the delivery date string after its first two digits, one
        ' seven-character number per date, and each slip is shipped and unsent.
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf & String.Concat({"20240106", "20240107"}.Select(Function(d) _
            "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_TNH_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_SHK_DT, DNH_DEL_F) VALUES ('8888', 'V1', 'M1', " & d & ", " & d & ", '0" & d.Substring(2) & "', 0, '2024/01/05 12:00:00', 0);" & vbLf &
            "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_MSE_CD, DNM_TRI_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_SU) VALUES ('8888', 'M1', 'V1', " & d & ", '0" & d.Substring(2) & "', 0, '01', 12);" & vbLf)))
        ' 全件出力は未送信の伝票を納品日を問わず刷るので、どちらの納品日の伝票にも発行日時が付く
        Assert.Equal("0240106,20240106,shh/0240107,20240107,shh", ITBPTests.RunInApp(root, AddressOf JobListPrint, root))
    End Sub

    ' --- 送信プルーフリスト (029 の NSK 送信の後): 023 が送った伝票の一覧を作り、081 がプレビューなしで印刷し、023 が発行日時を入れる ---
    Private Shared Sub JobProofPrint()
        Answer(Function()
                   Dim root As String = CStr(AppDomain.CurrentDomain.GetData("file"))
                   ' プリンタの無いここでは頁が PNG で root\print の下へ
                   Environment.SetEnvironmentVariable(CrystalDecisions.CrystalReports.Engine.ReportDocument.PrintFolderSetting, Path.Combine(root, "print"))
                   Dim s As ITZP.ClsITZ99Z = Session(3)
                   Dim h As New ITCP.ClsPRISATRO099(s)
                   s.p_ITZ09E.GetConfFile("ITCP")
                   Dim r As New List(Of String)
                   Using f23 As New ITCP.ClsPRISATRO023(s, h), f81 As New ITCP.ClsPRISATRO081(s, h)
                       f23.p_STRUpdateTime = "2024/01/06 09:30:00"
                       ' LP_CreateSQLProof builds the query that LP_CreateDataSetProof fills from,
                       ' after the update time is set to the seeded ledger row's send time.
                       r.Add(f23.LP_CreateDataSetProof(f23.LP_CreateSQLProof()).ToString)
                       ' 081 prints 023's proof data set, and LPblnUpdSSH runs only after
                       ' PrintReport, so stamping follows printing.
                       f81.dsTemp = f23.dsTempProof
                       r.Add(f81.PrintReport().ToString & "/" & f23.LPblnUpdSSH())
                   End Using
                   r.Add(Query(s, "SELECT SSH_DEN_NO, SSH_PRF_DT FROM ITTSSH"))
                   ' Counts PNG pages under print; with a printer, the folder exists but holds
                   ' none.
                   r.Add(Directory.GetFiles(Path.Combine(root, "print"), "*.png", SearchOption.AllDirectories).Length.ToString)
                   Environment.SetEnvironmentVariable(CrystalDecisions.CrystalReports.Engine.ReportDocument.PrintFolderSetting, Nothing)
                   Return String.Join("|", r)
               End Function)
    End Sub

    ' printer: 一時フォルダで動かす CUPS (cupsd) に既定のプリンタ raw があり、一覧は PNG でなくそこへ行く。
    ' プリンタが受けた印刷データ (PostScript) はフォルダに d*-001 として残り、その頁の文字 ((…)TJ) に伝票番号が載る
    <Theory, InlineData(False), InlineData(True)>
    Public Sub ProofListPrintsWithoutPreviewAndStampsThePrintTime(ByVal printer As Boolean)
        Dim root As String = MakeApp("3")
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf &
            "INSERT INTO ITTSSH (SSH_SYA_CD, SSH_TRI_CD, SSH_BST_CD, SSH_SEI_CD, SSH_MSE_CD, SSH_NOU_DT, SSH_DEN_NO, SSH_REN_NO, SSH_SHS_DT, SSH_TNH_DT, SSH_SHU_DT, SSH_DEL_F) VALUES ('8888', 'V1', 'B', 'S', 'M', 20240106, '0000201', '1', '2024/01/06 09:30:00', 20240106, 20240105, 0);" & vbLf &
            "INSERT INTO ITTSSM (SSM_SYA_CD, SSM_TRI_CD, SSM_BST_CD, SSM_SEI_CD, SSM_MSE_CD, SSM_NOU_DT, SSM_DEN_NO, SSM_REN_NO, SSM_GYO_NO, SSM_SHO_CD, SSM_JAN_CD, SSM_SU, SSM_SEI_GYO, SSM_SEI_DT, SSM_SHO_DT) VALUES ('8888', 'V1', 'B', 'S', 'M', 20240106, '0000201', '1', '1', '4901', '4901', 12, 0, 20240101, 20240301);")
        Dim cups As String = Path.Combine(root, "cups")
        Dim cupsd As Process = Nothing
        If printer Then
            Directory.CreateDirectory(cups)
            ' The print folder is created even when a printer is used, so the PNG count in
            ' JobProofPrint finds the folder and counts zero.
            Directory.CreateDirectory(Path.Combine(root, "print"))
            ' PreserveJobFiles keeps the job's data file in the cups folder after printing, where
            ' the assertion reads it.
            cupsd = StartPrinter(cups, "PreserveJobFiles Yes" & vbLf)
        End If
        Try
            ' 一覧は 1 頁 (1 部)
            Assert.Equal("True|True/True|0000201,2024/01/06 9:30:00|" & If(printer, 0, 1), ITBPTests.RunInApp(root, AddressOf JobProofPrint, root))
            If printer Then
                ' Single requires exactly one job file in the folder.
                Dim ps As String = File.ReadAllText(Directory.GetFiles(cups, "d*").Single)
                ' Text is taken from the first page marker onward and every parenthesised string
                ' is joined, since the slip number may be split across several strings.
                Assert.Contains("0000201", String.Concat(RegularExpressions.Regex.Matches(ps.Substring(ps.IndexOf("%%Page:")), "\(([^)]*)\)").Cast(Of RegularExpressions.Match).Select(Function(m) m.Groups(1).Value)))
            End If
        Finally
            ' Finally clears CUPS_SERVER and stops cupsd even when an assertion fails, so a later
            ' fact does not print through this folder.
            Environment.SetEnvironmentVariable("CUPS_SERVER", Nothing)
            If cupsd IsNot Nothing Then cupsd.Kill() : cupsd.WaitForExit()
        End Try
    End Sub

    ' フォルダ cups で cupsd を既定のプリンタ raw と共に起こし、CUPS_SERVER をそのソケットに向ける (cupsd.conf に conf を足す)
    Friend Shared Function StartPrinter(ByVal cups As String, ByVal conf As String) As Process
        ' Starts cupsd with every file in the folder cups, listening on a socket there, and points
        ' CUPS_SERVER at that socket; the extra conf text is appended to cupsd.conf.
        File.WriteAllText(Path.Combine(cups, "cupsd.conf"), "Listen " & cups & "/sock" & vbLf & conf)
        ' Root, request, temp, cache and state directories are all the cups folder, and the three
        ' logs share the one file cups/log.
        File.WriteAllText(Path.Combine(cups, "cups-files.conf"), String.Concat({"ServerRoot", "RequestRoot", "TempDir", "CacheDir", "StateDir", "ErrorLog", "AccessLog", "PageLog"}.Select(Function(k) k & " " & cups & If(k.EndsWith("Log"), "/log", "") & vbLf)))
        ' The only printer, raw, is the default and writes to /dev/null, so the preserved job file
        ' is the only trace of a print.
        File.WriteAllText(Path.Combine(cups, "printers.conf"), "<DefaultPrinter raw>" & vbLf & "DeviceURI file:///dev/null" & vbLf & "State Idle" & vbLf & "Accepting Yes" & vbLf & "</DefaultPrinter>" & vbLf)
        Dim cupsd As Process = Process.Start("/usr/sbin/cupsd", "-f -c " & cups & "/cupsd.conf -s " & cups & "/cups-files.conf")
        ' The wait ends when the socket appears or when cupsd exits during a 100 ms wait, so a
        ' cupsd that fails to start does not hang the loop.
        Do Until File.Exists(Path.Combine(cups, "sock")) OrElse cupsd.WaitForExit(100) : Loop
        ' CUPS_SERVER is set in the process environment, which the printing code sees because the
        ' other application domain runs in the same process.
        Environment.SetEnvironmentVariable("CUPS_SERVER", Path.Combine(cups, "sock"))
        Return cupsd
    End Function

End Class
