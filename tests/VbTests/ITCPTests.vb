Imports System.IO
Imports System.Text
Imports Xunit

' 071_ITCP (出荷報告: PRISATRO) の仕事を ITCP のクラスで、スケジューラ (029 / 051) が呼ぶ順に動かす。
' 一時フォルダに bin\ conf\ mdb\ wk\ の形 (ITBPTests.NewApp) を作り、別 AppDomain で実行する。送受信は Z_TCP の代わり (stubs/ZTCP)。
Public Class ITCPTests
    Inherits IT1AppTest

    Private Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding("Shift_JIS")

    Private Shared Function K(ByVal kubun As String, ByVal k1 As String, ByVal k2 As String, ByVal k3 As String, ByVal value As String) As String
        Return ITBPTests.Row("Conf", "KUBUN", kubun, "KEY1", k1, "KEY2", k2, "KEY3", k3, "VALUE", value)
    End Function

    ' ファイル構成 (<ID>.xml): 使うレコードは IDENT / RECLEN、他は USAGE NO
    Private Shared Sub FileLayout(ByVal c As String, ByVal id As String, ByVal baseLen As Integer, ByVal ParamArray used() As String)
        Dim rows As New List(Of String) From {K("LAYOUT", "FILE", "BASELEN", "", baseLen.ToString), K("LAYOUT", "FILE", "IDTPOS", "", "1"),
                                              K("LAYOUT", "FILE", "IDTLEN", "", "1"), K("LAYOUT", "FILE", "IDTLINE", "", "CRLF")}
        For Each rc As String In {"FH", "DH", "HO", "DM", "MO", "DT", "FT"}
            Dim u As String = used.FirstOrDefault(Function(x) x.StartsWith(rc & ":"))
            rows.Add(K("LAYOUT", "RECORD", rc, "USAGE", If(u Is Nothing, "NO", "YES")))
            rows.Add(K("LAYOUT", "RECORD", rc, "IDENT", If(u Is Nothing, rc.ToLower, u.Split(":"c)(1))))
            rows.Add(K("LAYOUT", "RECORD", rc, "RECLEN", baseLen.ToString))
        Next
        ITBPTests.Conf(Path.Combine(c, id & ".xml"), rows.ToArray)
    End Sub

    ' レコードレイアウト (ClsITZ09H): 識別子は 1 桁目、列は "列名:長さ:型" を 2 桁目から順に
    Private Shared Sub RecordLayout(ByVal c As String, ByVal name As String, ByVal ident As String, ByVal len As Integer, ByVal ParamArray cols() As String)
        Dim rows As New List(Of String) From {K("LAYOUT", "RECORD", "NAME", "", name), K("LAYOUT", "RECORD", "LENGTH", "", len.ToString),
                                              K("LAYOUT", "RECORD", "IDENT", "", ident), K("LAYOUT", "RECORD", "IDTPOS", "", "1"), K("LAYOUT", "RECORD", "IDTLEN", "", "1")}
        Dim pos As Integer = 2
        For n As Integer = 0 To cols.Length - 1
            Dim a() As String = cols(n).Split(":"c)
            Dim key As String = "C" & (n + 1).ToString("00")
            rows.AddRange({K("LAYOUT", "COL", key, "START", pos.ToString), K("LAYOUT", "COL", key, "LENGTH", a(1)),
                           K("LAYOUT", "COL", key, "DATATYPE", a(2)), K("LAYOUT", "COL", key, "BINDCOL", a(0))})
            pos += CInt(a(1))
        Next
        ITBPTests.Conf(Path.Combine(c, name & ".xml"), rows.ToArray)
    End Sub

    Private Shared Function Session(ByVal chainMod As Integer) As ITZP.ClsITZ99Z
        Dim s As New ITZP.ClsITZ99Z()
        s.p_strChainCD = "C1" : s.p_strChainNM = "チェーン" : s.p_strVenderCD = "V1" : s.p_strVenderNM = "取引先"
        s.p_intChainMod = chainMod
        s.blnITTMR = True
        s.p_ITZ09E.p_strChainID = "C1"
        s.p_ITZ09E.GetConfFile()
        s.p_ITZ09G = New ITZP.ClsITZ09G(s.p_ITZ09D, s.p_strChainCD, s.p_strVenderCD)
        Return s
    End Function

    Private Shared Function Query(ByVal s As ITZP.ClsITZ99Z, ByVal sql As String) As String
        Dim r As New List(Of String)
        With s.p_ITZ09D
            .OpenReader(.p_oleRdr, sql)
            While .p_oleRdr.Read()
                r.Add(String.Join(",", Enumerable.Range(0, .p_oleRdr.FieldCount).Select(Function(i) .GetString(.p_oleRdr, i))))
            End While
            .p_oleRdr.Close()
        End With
        Return String.Join("/", r)
    End Function

    Private Shared Sub Answer(ByVal f As Func(Of String))
        Try
            AppDomain.CurrentDomain.SetData("result", f())
        Catch ex As Exception
            AppDomain.CurrentDomain.SetData("result", "ERR " & ex.ToString)
        End Try
    End Sub

    ' --- 出荷報告送信 標準 (029 の TSYFMT / STD): 021.LP_CreateDataSet → 022.ControlProc が固定長ファイルを書き、Z_TCP で送り、伝票に送信日 ---
    Private Shared Sub JobSendStd()
        Answer(Function()
                   Dim root As String = CStr(AppDomain.CurrentDomain.GetData("file"))
                   Dim c As String = Path.Combine(root, "conf", "C1")
                   ITBPTests.Conf(Path.Combine(c, "ITCP.xml"), K("OPTION", "", "", "", ""))
                   FileLayout(c, "TSYFMT", 14, "DH:H", "DM:D")
                   RecordLayout(c, "TSYRLDH", "H", 14, "DNH_DEN_NO:7:X", "DNH_SEQ_CNT:3:9", "DNH_RCD_CNT:3:9")
                   RecordLayout(c, "TSYRLDM", "D", 14, "DNM_GYO_NO:2:X", "DNM_SEQ_CNT:3:9", "DNM_SU:5:9")
                   Dim s As ITZP.ClsITZ99Z = Session(1)
                   Dim h As New ITCP.ClsPRISATRO099(s)
                   s.p_ITZ09E.GetConfFile("ITCP")
                   Dim r As New List(Of String)
                   Using f21 As New ITCP.ClsPRISATRO021(s, h)
                       f21.LP_CreateDataSet()
                       Dim f22 As New ITCP.ClsPRISATRO022(s, h) With {.dsTemp = f21.dsTemp, .strFileID = "TSYFMT", .strFormat = "FIXED", .strReRunMode = ""}
                       r.Add(f22.ControlProc().ToString)
                   End Using
                   r.Add(Query(s, "SELECT DNH_DEN_NO, DNH_UPD_KBN, CASE WHEN DNH_SHS_DT IS NULL THEN 'unsent' ELSE 'sent' END FROM ITTDNH ORDER BY DNH_DEN_NO"))
                   r.Add(Query(s, "SELECT CMH_CMH_NO, CMH_SR_KBN, CMH_CMP_CD FROM ITCCMH"))
                   Return String.Join("|", r)
               End Function)
    End Sub

    <Fact>
    Public Sub ShipmentReportIsWrittenAsFixedLengthSentAndSlipsMarkedSent()
        Dim root As String = MakeApp("3")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host)
        ITBPTests.Conf(Path.Combine(root, "conf/C1/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "1", "TSYFMT", "TSYSND"))
        Dim ins As New StringBuilder
        For Each d In {"0000101:1:2024/01/05 10:00:00", "0000102:1:2024/01/05 10:00:00", "0000103:1:"}
            Dim a() As String = d.Split(":"c)
            ins.AppendLine("INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_SHK_DT) VALUES " &
                           "('C1', 'V1', 'B', 'G', 'M', 20240106, '" & a(0) & "', 0, " & If(d.EndsWith(":"), "NULL", "'" & d.Substring(10) & "'") & ");")
        Next
        For Each d In {"0000101:01:12", "0000101:02:3", "0000102:01:7", "0000103:01:1"}
            Dim a() As String = d.Split(":"c)
            ins.AppendLine("INSERT INTO ITTDNM (DNM_SYA_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_TRI_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_SU) VALUES " &
                           "('C1', 'B', 'G', 'M', 'V1', 20240106, '" & a(0) & "', 0, '" & a(1) & "', " & a(2) & ");")
        Next
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf & ins.ToString)
        ' 出荷済み (DNH_SHK_DT あり) で未送信の 2 伝票だけ。チェーン区分 1 の通番はファイル通し (見出し 1, 明細 2, 3, 見出し 4, 明細 5; 総数 6)
        Assert.Equal("True|0000101,2,sent/0000102,2,sent/0000103,,unsent|1,2,0000",
                     ITBPTests.RunInApp(root, AddressOf JobSendStd, root))
        Assert.Equal({"H0000101001006", "D0100200012", "D0200300003", "H0000102004000", "D0100500007"},
                     File.ReadAllLines(Path.Combine(host, "SEND/TSYSND.dt0"), SJIS).Select(Function(l) l.TrimEnd()).ToArray)
    End Sub

    ' --- 出荷報告の受信 (025 の受信開始: 026.BiginDownload): ITBP.ClsITB011 が Z_TCP で受け、ITCP の設定で識別子ごとに分割 ---
    Private Shared Sub JobReceive()
        Answer(Function()
                   Dim root As String = CStr(AppDomain.CurrentDomain.GetData("file"))
                   Dim c As String = Path.Combine(root, "conf", "C1")
                   ITBPTests.Conf(Path.Combine(c, "ITCP.xml"), K("OPTION", "", "", "", ""))
                   FileLayout(c, "TSYFMT", 10, "DH:H", "DM:D")
                   Dim s As ITZP.ClsITZ99Z = Session(1)
                   Dim d As New ITCP.ClsPRISATRO026(s, New ITCP.ClsPRISATRO099(s)) With {.strFileID = "TSYFMT", .p_blnSaiJyushin = False}
                   Dim r As New List(Of String) From {d.BiginDownload() & "/" & d.lngCMHNO & "/" & Path.GetFileName(d.strOutfileName.Replace("\", "/"))}
                   r.Add(File.ReadAllText(d.strOutfileName, SJIS).Replace(vbCrLf, "/").Replace(vbLf, "/"))
                   r.Add(Query(s, "SELECT CMH_CMH_NO, CMH_SR_KBN, CMH_CMP_CD, CMH_SR_CNT FROM ITCCMH"))
                   Return String.Join("|", r)
               End Function)
    End Sub

    <Fact>
    Public Sub ShipmentReportIsReceivedWithTheItcpSettingsAndSplit()
        Dim root As String = MakeApp("3")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host)
        ITBPTests.Conf(Path.Combine(root, "conf/C1/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "2", "TSYFMT", "TSYRCV"))
        Directory.CreateDirectory(Path.Combine(host, "RECV"))
        File.WriteAllText(Path.Combine(host, "RECV/TSYRCV.dt0"), "H000000101D000000012" & vbCrLf & "x000000000" & vbCrLf, SJIS)
        ' 使うレコード (H / D) だけが出力 (.dt1) に、件数は通信履歴へ。ITAP の設定 (ITAP.xml) は無くても受けられる
        Assert.Equal("True/1/TSYRCV.dt1|H000000101/D000000012/|1,1,0000,2",
                     ITBPTests.RunInApp(root, AddressOf JobReceive, root))
    End Sub

End Class
