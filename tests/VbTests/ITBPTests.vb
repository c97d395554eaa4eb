' Builds throwaway copies of the IT1 layout under the temp folder and runs the transfer controller
' against them inside a separate AppDomain whose base is that copy's bin folder. NewApp, called
' through MakeApp, creates the folders and base configs. Each test then overwrites the
' protocol-specific XML, places an external program or starts a loopback HTTP server, and calls
' RunInApp with one of the Job subs. The job writes its outcome as one vbLf-joined string into the
' domain data slot "result", because it runs across the domain boundary. The test splits that
' string and compares it with the expected return values and ITCCMH rows, and Dispose later
' deletes every root it made.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Xunit

' 070_ITBP: ClsITB011.ControlProc がプロトコル(CFTRN.CF010_PRT_NO)ごとの処理クラスで送受信する。
' 一時フォルダに bin\ conf\ mdb\ の形を作り、ClsITZ99Z が自分の DLL の場所から ..\conf を読むので別 AppDomain で動かす。
' 相手先は stubs の Z_TCP.EXE / J_MODULE.EXE (送受信フォルダ) と、この中の 127.0.0.1 の HTTP リスナー。
Public Class ITBPTests
    Inherits IT1AppTest

    ''' <summary>
    ''' Walks up from the test binary folder, one parent at a time, until a folder holding
    ''' Enterprise.sln is found. The trailing separator is trimmed first so GetDirectoryName yields
    ''' the parent rather than the same folder.
    ''' </summary>
    Friend Shared Function RepoRoot() As String
        Dim d As String = AppDomain.CurrentDomain.BaseDirectory
        While Not File.Exists(Path.Combine(d, "Enterprise.sln"))
            d = Path.GetDirectoryName(d.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Return d
    End Function

    ''' <summary>
    ''' Builds one XML record in which kv alternates element name and value, so Row("Conf", "KUBUN",
    ''' "SYSTEM") gives &lt;Conf&gt;&lt;KUBUN&gt;SYSTEM&lt;/KUBUN&gt;&lt;/Conf&gt;. Only values are
    ''' escaped; names go in raw. kv must have an even length, or the last kv(i + 1) is out of
    ''' range.
    ''' </summary>
    Friend Shared Function Row(ByVal tag As String, ByVal ParamArray kv() As String) As String
        Dim sb As New StringBuilder("<" & tag & ">")
        For i As Integer = 0 To kv.Length - 1 Step 2
            sb.Append("<" & kv(i) & ">" & System.Security.SecurityElement.Escape(kv(i + 1)) & "</" & kv(i) & ">")
        Next
        Return sb.Append("</" & tag & ">").ToString
    End Function

    ''' <summary>
    ''' Wraps the rows in a single CONF root and overwrites the file, so a later call for the same
    ''' path replaces the earlier rows instead of adding to them.
    ''' </summary>
    Friend Shared Sub Conf(ByVal fileName As String, ByVal ParamArray rows() As String)
        File.WriteAllText(fileName, "<CONF>" & String.Join("", rows) & "</CONF>")
    End Sub

    ' 短いパス(送受信管理ファイルの DOS ファイル名は 50 バイト)に IT1 の配置を作る
    Friend Shared Function NewApp(ByVal prtNo As String, Optional ByVal chain As String = "8888") As String
        ' The folder name is "b" plus 8 hex characters, nine in all, which keeps the whole root
        ' short.
        Dim root As String = Path.Combine(Path.GetTempPath(), "b" & Guid.NewGuid.ToString("N").Substring(0, 8))
        For Each d As String In {"bin", "conf/" & chain, "rpt/" & chain, "xsd/" & chain, "mdb", "wk"}
            Directory.CreateDirectory(Path.Combine(root, d))
        Next
        ' 出荷するサンプルチェーン (8888 または chain) の設定 (送受信先 CFTRN は試験の手順で置き換える) と帳票・スキーマ
        For Each d As String In {"conf/" & chain, "rpt/" & chain, "xsd/" & chain}
            For Each f As String In Directory.GetFiles(Path.Combine(RepoRoot, "app", d))
                File.Copy(f, Path.Combine(root, d, Path.GetFileName(f)))
            Next
        Next
        ' Every DLL beside the test assembly is copied, including this test assembly, because the
        ' new AppDomain loads from bin and DoCallBack needs the Shared job methods declared here.
        For Each f As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll")
            File.Copy(f, Path.Combine(root, "bin", Path.GetFileName(f)))
        Next
        File.Copy(Path.Combine(RepoRoot, "app/mdb/quateRen.sql"), Path.Combine(root, "mdb/quateRen.sql"))
        ' k makes a Conf row keyed only by KUBUN, with KEY1 to KEY3 empty; for example
        ' k("VERSION", "1.0") is the VERSION row.
        Dim k As Func(Of String, String, String) = Function(kubun, value) Row("Conf", "KUBUN", kubun, "KEY1", "", "KEY2", "", "KEY3", "", "VALUE", value)
        Conf(Path.Combine(root, "conf/quateren.xml"), k("SYSTEM", "0"), k("VERSION", "1.0"), k("DBPATH", Path.Combine(root, "mdb/quateRen.mdb")),
             Row("Conf", "KUBUN", "OPTION", "KEY1", "HISTORY", "KEY2", "LEVEL", "KEY3", "", "VALUE", "1"))
        Conf(Path.Combine(root, "conf/VERUP.xml"), k("VERSION", "1.0"))
        ' prtNo selects the protocol, as the tests' expected outputs show: "1" is HTTPS, "2" is
        ' JCA, "3" is ZTCP and "4" is ROS3.
        Conf(Path.Combine(root, "conf/" & chain & "/CFTRN.xml"),
             Row("CFTRN", "CF010_SYA_CD", chain, "CF010_TRI_CD", "V1", "CF010_PRT_NO", prtNo,
                 "CF010_SND_KANA", "ｿｳｼﾝ", "CF010_SND_TEL1", "0311112222", "CF010_RCV_KANA", "ｼﾞｭｼﾝ", "CF010_RCV_TEL1", "0311113333"))
        Return root
    End Function

    ''' <summary>
    ''' Builds one CFSNDRCV row. srKbn "1" is paired with send jobs and "2" with receive jobs.
    ''' pcFile serves as both the PC and CT file name, and the name reported back is pcFile plus
    ''' .dt0 or .dt1.
    ''' </summary>
    Friend Shared Function SndRcv(ByVal prtNo As String, ByVal srKbn As String, ByVal fileID As String, ByVal pcFile As String, Optional ByVal chain As String = "8888") As String
        Return Row("CFSNDRCV", "CF019_SYA_CD", chain, "CF019_TRI_CD", "V1", "CF019_SR_KBN", srKbn, "CF019_PRT_NO", prtNo,
                   "CF019_FILE_ID", fileID, "CF019_DATA_NM", "DATA", "CF019_DATA_TYPE", "01", "CF019_REC_SIZE", "00128", "CF019_DB_SIZE", "02048",
                   "CF019_PC_FILE_NM", pcFile, "CF019_CT_FILE_NM", pcFile, "CF019_SJIS", "0", "CF019_ORG_TBL", "0", "CF019_ZFA_KEY", "KEY001",
                   "CF019_LOCAL_NO", "1")
    End Function

    Friend Shared Function RunInApp(ByVal root As String, ByVal job As CrossAppDomainDelegate, Optional ByVal file As String = Nothing) As String
        Dim setup As New AppDomainSetup With {.ApplicationBase = Path.Combine(root, "bin")}
        Dim dom As AppDomain = AppDomain.CreateDomain("itbp", Nothing, setup)
        Try
            dom.SetData("file", file)
            ' プログラムと同じく bin から動かす (サンプルチェーンの WKPATH は ..\wk)
            Directory.SetCurrentDirectory(Path.Combine(root, "bin"))
            ' The callback runs on its own background thread so a hung job can be abandoned after
            ' the 60-second Join instead of blocking the run. IsBackground keeps such a thread
            ' from holding the process open.
            Dim th As New Threading.Thread(Sub() dom.DoCallBack(job)) With {.IsBackground = True}
            th.Start()
            Assert.True(th.Join(60000), "job did not finish (a message box?)")
            ' Reads the string that Transfer stored in the other domain. If Join timed out, Assert
            ' throws before this line and Finally still unloads the domain.
            Return CStr(dom.GetData("result"))
        Finally
            ' Unloading drops the assemblies loaded from this root's bin. The current directory is
            ' then moved out of the root so Dispose can delete it.
            AppDomain.Unload(dom)
            Directory.SetCurrentDirectory(Path.GetTempPath())
        End Try
    End Function

    ' 送受信を 1 回ずつ行い「戻り値|プロトコル|ファイル名|通信管理番号」と通信履歴(ITCCMH)を返す
    Private Shared Sub Transfer(ByVal ParamArray modes() As String)
        ' Each mode is "PROCMODE:FILEID", for example "RCV:TSYFMT". The output gets one line per
        ' mode, followed by one line per ITCCMH row.
        Dim out As New List(Of String)
        Try
            Dim s As New ITZP.ClsITZ99Z()
            ' These chain and vendor codes are the same values NewApp writes into CFTRN and SndRcv
            ' writes into CFSNDRCV.
            s.p_strChainCD = "8888" : s.p_strChainNM = "チェーン" : s.p_strVenderCD = "V1" : s.p_strVenderNM = "取引先"
            s.p_ITZ09E.p_strChainID = "8888"
            ' GetConfFile runs once, before any ClsITB011 is built from s.
            s.p_ITZ09E.GetConfFile()
            For Each m As String In modes
                ' A new ClsITB011 is made for each mode, but all of them share s, so every run
                ' writes to the same history table.
                Dim b As New ITBP.ClsITB011(s)
                b.ITB099.strFileID = m.Split(":"c)(1)
                b.ITB099.strProcMode = m.Split(":"c)(0)
                b.ITB099.strReRunMode = ""
                ' Backslashes are turned into "/" so GetFileName strips a Windows-style folder
                ' even where "/" is the only separator. A first ZTCP receive gives
                ' "True|ZTCP|TSYRCV.dt0|1".
                out.Add(b.ControlProc() & "|" & b.ITB099.strProtocol & "|" & Path.GetFileName(b.ITB099.strFilePath.Replace("\", "/")) & "|" & b.ITB099.lngCMHNO)
            Next
            With s.p_ITZ09D
                ' History is read after all modes have run, in CMH_CMH_NO order, as
                ' "no/center/srkbn/code/rer". The center is empty for ZTCP, JCA and ROS3 rows and
                ' is the URL for HTTPS. Receives show srkbn 1 and sends show 2, the reverse of the
                ' CF019_SR_KBN codes.
                .OpenReader(.p_oleRdr, "SELECT CMH_CMH_NO, CMH_CEN_NM, CMH_SR_KBN, CMH_CMP_CD, CMH_RER_FLG FROM ITCCMH ORDER BY CMH_CMH_NO")
                While .p_oleRdr.Read()
                    out.Add(.GetString(.p_oleRdr, 0) & "/" & .GetString(.p_oleRdr, 1) & "/" & .GetString(.p_oleRdr, 2) & "/" & .GetString(.p_oleRdr, 3) & "/" & .GetString(.p_oleRdr, 4))
                End While
                .p_oleRdr.Close()
            End With
        Catch ex As Exception
            ' Any exception becomes an "ERR" line, so the caller's equality assertion shows the
            ' full stack trace.
            out.Add("ERR " & ex.ToString)
        End Try
        ' The result is set on both the success and the error path, so RunInApp always has a
        ' string to read.
        AppDomain.CurrentDomain.SetData("result", String.Join(vbLf, out))
    End Sub

    ''' <summary>
    ''' CrossAppDomainDelegate takes no arguments, so each job fixes its mode list. Here the same
    ''' receive runs twice so the second run finds nothing left to receive.
    ''' </summary>
    Private Shared Sub JobReceiveTSY()
        Transfer("RCV:TSYFMT", "RCV:TSYFMT")
    End Sub

    Private Shared Sub JobSendTNY()
        Transfer("SND:TNYFMT")
    End Sub

    Private Shared Sub JobReceiveTIYSendTNY()
        Transfer("RCV:TIYFMT", "SND:TNYFMT")
    End Sub

    Private Shared Sub JobReceiveTIY()
        Transfer("RCV:TIYFMT")
    End Sub

    ''' <summary>
    ''' Copies the external program from app/bin/&lt;folder&gt; into &lt;root&gt;/&lt;folder&gt;.
    ''' The returned folder is what the APP_PATH settings point at, and the program's RECV and SEND
    ''' folders sit under it.
    ''' </summary>
    Friend Shared Function PlaceHost(ByVal root As String, ByVal folder As String, ByVal exe As String) As String
        Dim dir As String = Path.Combine(root, folder)
        Directory.CreateDirectory(dir)
        File.Copy(Path.Combine(RepoRoot, "app/bin/" & folder & "/" & exe), Path.Combine(dir, exe))
        Return dir
    End Function

    ''' <summary>
    ''' Writes the single CFZTCP row, whose CF013_APP_PATH is the folder from PlaceHost.
    ''' </summary>
    Friend Shared Sub ZtcpConf(ByVal root As String, ByVal host As String, Optional ByVal chain As String = "8888")
        Conf(Path.Combine(root, "conf/" & chain & "/CFZTCP.xml"),
             Row("CFZTCP", "CF013_SYA_CD", chain, "CF013_TRI_CD", "V1", "CF013_APP_PATH", host, "CF013_LOCAL_NO", "1",
                 "CF013_LINE_TYPE", "1", "CF013_YOUR_ID", "0102030405060A", "CF013_MY_ID", "0A0B0C0D0E0F10", "CF013_PASS_CODE", "E",
                 "CF013_ZG_PASS", "PASS01", "CF013_CONNECT", "0", "CF013_TOUT_CNT", "3", "CF013_PPP_NAME", "PPP", "CF013_IP_ADRS", "127.0.0.1",
                 "CF013_NINSHO", "ID", "CF013_NINSHO_PASS", "PW", "CF013_CHK_HOST_NAME", "0", "CF013_HOST_NAME", "localhost", "CF013_PULSEDIAL", "0"))
    End Sub

    <Fact>
    Public Sub ZtcpReceivesThroughZTcpThenReportsNoData()
        Dim root As String = MakeApp("3")
        Dim host As String = PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ZtcpConf(root, host)
        Conf(Path.Combine(root, "conf/8888/CFSNDRCV.xml"), SndRcv("3", "2", "TSYFMT", "TSYRCV"))
        ' The receive picks up TSYRCV.dt0 from the program's RECV folder.
        Directory.CreateDirectory(Path.Combine(host, "RECV"))
        File.WriteAllText(Path.Combine(host, "RECV/TSYRCV.dt0"), "ZTCP DATA" & vbCrLf)

        Dim r() As String = RunInApp(root, AddressOf JobReceiveTSY).Split(CChar(vbLf))
        ' 1 回目は受信して WKPATH のファイルへ、2 回目は受信データなし(2011)で失敗し、どちらも通信履歴に残る
        Assert.Equal({"True|ZTCP|TSYRCV.dt0|1", "False|ZTCP|TSYRCV.dt0|2", "1//1/0000/0", "2//1/2011/0"}, r)
        ' The received bytes land unchanged in the work folder under the same name.
        Assert.Equal("ZTCP DATA" & vbCrLf, File.ReadAllText(Path.Combine(root, "wk/TSYRCV.dt0")))
        ' 制御ファイルと送受信管理ファイルは ClsITB022 が書いた固定長(256 / 4096 バイト)
        Assert.Equal(256L, New FileInfo(Path.Combine(host, "Cntrfl")).Length)
        Assert.Equal(4096L, New FileInfo(Path.Combine(host, "JUSNFL")).Length)
    End Sub

    ' 送受信管理ファイルの補助内容は 20 件の内容 (17 バイト) の後に 20 件のチェック区分 (1 バイト): 読み戻し (LP_ReadTCPSRFile) と同じ順
    <Fact>
    Public Sub ZtcpManagementFileHoldsTheAuxContentsBeforeTheirFlags()
        Dim root As String = MakeApp("3")
        Dim host As String = PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ZtcpConf(root, host)
        Conf(Path.Combine(root, "conf/8888/CFSNDRCV.xml"), SndRcv("3", "1", "TNYFMT", "TNYSND"))
        File.WriteAllText(Path.Combine(root, "wk/TNYSND.dt0"), "ZTCP DATA")

        Assert.StartsWith("True|ZTCP|TNYSND.dt0|1", RunInApp(root, AddressOf JobSendTNY))
        ' 補助内容は 2536 バイト目から (作成日時 16 + 20 件 × 補助区分までの 126 バイト)。内容は空 (NUL)、チェック区分は "0"
        Dim b() As Byte = File.ReadAllBytes(Path.Combine(host, "SOSNFL"))
        ' 340 is 20 contents × 17 NUL bytes. It is followed by 20 "0" flag bytes, so 360 bytes are
        ' checked starting at offset 2536, which is 16 + 20 × 126.
        Assert.Equal(Enumerable.Repeat(CByte(0), 340).Concat(Enumerable.Repeat(CByte(AscW("0"c)), 20)).ToArray, b.Skip(2536).Take(360).ToArray)
    End Sub

    <Fact>
    Public Sub JcaSendsThroughJModule()
        Dim root As String = MakeApp("2")
        Dim host As String = PlaceHost(root, "JCA", "J_MODULE.EXE")
        Conf(Path.Combine(root, "conf/8888/CFJCA.xml"),
             Row("CFJCA", "CF012_SYA_CD", "8888", "CF012_TRI_CD", "V1", "CF012_APP_PATH", host, "CF012_LOCAL_NO", "1",
                 "CF012_LINE_TYPE", "1", "CF012_AUTO_DIAL", "0", "CF012_CENTERCODE_SND", "CEN001", "CF012_CUSTOMERCODE_SND", "CUST0001",
                 "CF012_PASSWORD_SND", "PASS01", "CF012_CENTERCODE_RCV", "CEN002", "CF012_CUSTOMERCODE_RCV", "CUST0002", "CF012_PASSWORD_RCV", "PASS02",
                 "CF012_PORT_NO", "1", "CF012_LINESPEED", "1"))
        Conf(Path.Combine(root, "conf/8888/CFSNDRCV.xml"), SndRcv("2", "1", "TNYFMT", "TNYSND"))
        File.WriteAllText(Path.Combine(root, "wk/TNYSND.dt0"), "JCA DATA")

        Dim r() As String = RunInApp(root, AddressOf JobSendTNY).Split(CChar(vbLf))
        Assert.Equal({"True|JCA|TNYSND.dt0|1", "1//2/0000/0"}, r)
        ' The send leaves the work file's content in the program's SEND folder under the same
        ' name.
        Assert.Equal("JCA DATA", File.ReadAllText(Path.Combine(host, "SEND/TNYSND.dt0")))
    End Sub

    ' HTTP EDI サーバーの代わり: 0106 で 1 ブロック(7 番目の項目がデータ長)を返し、0110 で終了を受ける
    Friend Shared Function Serve(ByVal listener As HttpListener, ByVal data As String, ByVal seen As List(Of String), Optional ByVal chunked As Boolean = False) As Threading.Thread
        ' Answers requests one at a time until the listener is closed. GetContext then throws, and
        ' the empty Catch ends the thread.
        Dim th As New Threading.Thread(
            Sub()
                Try
                    While True
                        Dim ctx As HttpListenerContext = listener.GetContext()
                        Dim msg As String = ctx.Request.Headers("X-HTTP-MsgID")
                        Dim sent As String = New IO.StreamReader(ctx.Request.InputStream, Encoding.GetEncoding("Shift_JIS")).ReadToEnd()
                        ' seen is filled on this thread and read by the test after the job ends.
                        ' Each entry is "msgID:item:length of CmdNo", plus the body only for 0301.
                        ' A request without X-HTTP-CmdNo would throw here and end the loop.
                        SyncLock seen
                            seen.Add(msg & ":" & ctx.Request.Headers("X-HTTP-Item") & ":" & ctx.Request.Headers("X-HTTP-CmdNo").Length &
                                     If(msg = "0301", ":" & sent, ""))
                        End SyncLock
                        ' Data length is counted in Shift_JIS bytes. For "価格データ,1" that is 5
                        ' double-byte characters (10 bytes) plus ",1" (2 bytes), giving
                        ' "0106,8888,V1,01,1,1,12,価格データ,1". Every other message gets "OK".
                        Dim body() As Byte = Encoding.GetEncoding("Shift_JIS").GetBytes(
                            If(msg = "0106", "0106,8888,V1,01,1,1," & Encoding.GetEncoding("Shift_JIS").GetByteCount(data) & "," & data & vbLf, "OK"))
                        ctx.Response.AddHeader("X-HTTP-Status", "200")
                        ctx.Response.AddHeader("X-HTTP-MsgSeq", "0000000001")
                        ctx.Response.AddHeader("X-HTTP-Extn", "")
                        ' In chunked mode no Content-Length is set, which
                        ' HttpsReceivesAChunkedReply depends on.
                        If chunked Then ctx.Response.SendChunked = True Else ctx.Response.ContentLength64 = body.Length
                        ctx.Response.OutputStream.Write(body, 0, body.Length)
                        ctx.Response.Close()
                    End While
                Catch ex As Exception
                End Try
            End Sub) With {.IsBackground = True}
        th.Start()
        Return th
    End Function

    <Fact>
    Public Sub HttpsReceivesAndSendsThroughTheServer()
        Dim port As Integer
        Dim tcp As New Sockets.TcpListener(IPAddress.Loopback, 0)
        ' Binding port 0 yields a free loopback port. The TcpListener is stopped so HttpListener
        ' can take that port.
        tcp.Start() : port = CType(tcp.LocalEndpoint, IPEndPoint).Port : tcp.Stop()
        Dim url As String = "http://127.0.0.1:" & port & "/edi/"
        Dim listener As New HttpListener
        listener.Prefixes.Add(url)
        listener.Start()
        Dim seen As New List(Of String)
        Serve(listener, "価格データ,1", seen)
        Try
            Dim root As String = MakeApp("1")
            ' The DAT_KBN "0" row, with an empty TRI_CD, carries the connection URL. The DAT_KBN
            ' "2" row holds the account settings for vendor V1.
            Conf(Path.Combine(root, "conf/8888/CFHTTPS.xml"),
                 Row("CFHTTPS", "CF011_DAT_KBN", "0", "CF011_SYA_CD", "8888", "CF011_TRI_CD", "", "CF011_CON_IP", url, "CF011_PRX_FLG", "FALSE",
                     "CF011_PRX_IP", "", "CF011_PRX_PRT", "", "CF011_LOG_LVL", "0", "CF011_LOG_FILE", ""),
                 Row("CFHTTPS", "CF011_DAT_KBN", "2", "CF011_SYA_CD", "8888", "CF011_TRI_CD", "V1", "CF011_UID", "U1", "CF011_YID", "Y1",
                     "CF011_MID", "M1", "CF011_PSWD", "P1", "CF011_ENCOD", "932", "CF011_DELIMIT", "CRLF", "CF011_CA_PATH", Path.Combine(root, "ca"),
                     "CF011_BAS_FLG", "FALSE", "CF011_BAS_UID", "", "CF011_BAS_PWD", ""))
            ' CFSNDRCV needs a receive row for TIYFMT and a send row for TNYFMT because the job
            ' runs one of each.
            Conf(Path.Combine(root, "conf/8888/CFSNDRCV.xml"), SndRcv("1", "2", "TIYFMT", "TIYRCV"), SndRcv("1", "1", "TNYFMT", "TNYSND"))
            File.WriteAllText(Path.Combine(root, "wk/TNYSND.dt0"), "納品データ", Encoding.GetEncoding("Shift_JIS"))
            ' コマンド番号の表 ClsITB041.xml はサンプルチェーンのもの (行なし。無ければ受信ごとにエラーのボックス)

            Dim r() As String = RunInApp(root, AddressOf JobReceiveTIYSendTNY).Split(CChar(vbLf))
            ' 受信したファイルは .dt1 (コード変換後)、送信は .dt0 を変換した .dt1 を送る。通信履歴は 200 + 0 と接続先 URL
            Assert.Equal({"True|HTTPS|TIYRCV.dt1|1", "True|HTTPS|TNYSND.dt1|2", "1/" & url & "/1/2000/0", "2/" & url & "/2/2000/0"}, r)
            Assert.Equal("価格データ,1", File.ReadAllText(Path.Combine(root, "wk/TIYRCV.dt1"), Encoding.GetEncoding("Shift_JIS")))
            ' Each direction makes two requests, receive first as the job orders them, and each
            ' carries a 10-character command number.
            Assert.Equal({"0106:TIYRCV:10", "0110:TIYRCV:10", "0311:TNYSND:10", "0301:TNYSND:10:納品データ"}, seen.ToArray)
            ' 受信した一括取得のコマンド番号が TIYFMT の OK として残る(再受信用)
            Dim cmd As New DataSet
            ' This reads the command table from the app copy, as the transfer left it, not from
            ' the repository.
            cmd.ReadXml(Path.Combine(root, "conf/8888/ClsITB041.xml"))
            Dim ok() As DataRow = cmd.Tables(0).Select("CB041_FILE_ID = 'TIYFMT' AND CB041_STATUS = 'OK'")
            Assert.Single(ok)
            Assert.Equal(10, CStr(ok(0)("CB041_CMD_NO")).Length)
        Finally
            ' Closing the listener also ends the Serve thread.
            listener.Close()
        End Try
    End Sub

    ' 長さ (Content-Length) の無い chunked の応答も終わりまで読んで受信する (HTTPLIB ClsHTTP)
    <Fact>
    Public Sub HttpsReceivesAChunkedReply()
        Dim tcp As New Sockets.TcpListener(IPAddress.Loopback, 0)
        tcp.Start() : Dim url As String = "http://127.0.0.1:" & CType(tcp.LocalEndpoint, IPEndPoint).Port & "/edi/" : tcp.Stop()
        Dim listener As New HttpListener
        listener.Prefixes.Add(url)
        listener.Start()
        ' The request log is not checked here, so a new list is passed in and then discarded.
        Serve(listener, "価格データ,2", New List(Of String), True)
        Try
            Dim root As String = MakeApp("1")
            Conf(Path.Combine(root, "conf/8888/CFHTTPS.xml"),
                 Row("CFHTTPS", "CF011_DAT_KBN", "0", "CF011_SYA_CD", "8888", "CF011_TRI_CD", "", "CF011_CON_IP", url, "CF011_PRX_FLG", "FALSE",
                     "CF011_PRX_IP", "", "CF011_PRX_PRT", "", "CF011_LOG_LVL", "0", "CF011_LOG_FILE", ""),
                 Row("CFHTTPS", "CF011_DAT_KBN", "2", "CF011_SYA_CD", "8888", "CF011_TRI_CD", "V1", "CF011_UID", "U1", "CF011_YID", "Y1",
                     "CF011_MID", "M1", "CF011_PSWD", "P1", "CF011_ENCOD", "932", "CF011_DELIMIT", "CRLF", "CF011_CA_PATH", Path.Combine(root, "ca"),
                     "CF011_BAS_FLG", "FALSE", "CF011_BAS_UID", "", "CF011_BAS_PWD", ""))
            Conf(Path.Combine(root, "conf/8888/CFSNDRCV.xml"), SndRcv("1", "2", "TIYFMT", "TIYRCV"))
            Assert.StartsWith("True|HTTPS|TIYRCV.dt1|1", RunInApp(root, AddressOf JobReceiveTIY))
            Assert.Equal("価格データ,2", File.ReadAllText(Path.Combine(root, "wk/TIYRCV.dt1"), Encoding.GetEncoding("Shift_JIS")))
        Finally
            listener.Close()
        End Try
    End Sub

    ' ROS3 (ClsITB051): RWCLreq.exe (stubs の代わり) を起動し、クライアント定義ファイル RWCLreq.ini の [ROS3WEB]
    ' ros3_Default.Folder のデータフォルダを通して送る・受ける (kernel32 の無い Mono では定義ファイルを読む)
    <Fact>
    Public Sub Ros3SendsAndReceivesThroughRwclReq()
        Dim root As String = MakeApp("4")
        Dim host As String = Ros3Host(root)
        File.WriteAllText(Path.Combine(root, "wk/TNYSND.dt0"), "ROS3 SEND")
        Directory.CreateDirectory(Path.Combine(host, "RECV"))
        ' The center file has no extension. The received copy is expected as TIYRCV.dt0 in the
        ' work folder.
        File.WriteAllText(Path.Combine(host, "RECV/TIYRCV"), "ROS3 RECV")

        Dim r() As String = RunInApp(root, AddressOf JobReceiveTIYSendTNY).Split(CChar(vbLf))
        ' 受信はセンターのファイルが作業フォルダの .dt0 に、送信は .dt0 がクライアントの送信フォルダに。どちらも通信履歴 2000
        Assert.Equal({"True|ROS3|TIYRCV.dt0|1", "True|ROS3|TNYSND.dt0|2", "1//1/2000/0", "2//2/2000/0"}, r)
        Assert.Equal("ROS3 RECV", File.ReadAllText(Path.Combine(root, "wk/TIYRCV.dt0")))
        Assert.Equal("ROS3 SEND", File.ReadAllText(Path.Combine(host, "SEND/TNYSND")))

        ' 取り込んだ後、待つデータの無い受信は失敗 (通信履歴 2011 受信データなし) で、前に受けたファイルを作業フォルダに置かない
        File.Delete(Path.Combine(root, "wk/TIYRCV.dt0"))
        ' The same root and database are reused, so history keeps the first run's two rows and the
        ' new run is number 3.
        r = RunInApp(root, AddressOf JobReceiveTIY).Split(CChar(vbLf))
        Assert.Equal({"False|ROS3|TIYRCV.dt0|3", "1//1/2000/0", "2//2/2000/0", "3//1/2011/0"}, r)
        Assert.False(File.Exists(Path.Combine(root, "wk/TIYRCV.dt0")))
    End Sub

    ' ROS3 の配置: クライアント (RWCLreq.exe) とデータフォルダ <root>/ros3data、受信 TIYFMT・送信 TNYFMT の設定。クライアントのフォルダを返す
    Private Shared Function Ros3Host(ByVal root As String) As String
        Dim host As String = PlaceHost(root, "ROS3", "RWCLreq.exe")
        Dim data As String = Path.Combine(root, "ros3data")
        Directory.CreateDirectory(data)
        ' Writes the client definition file naming the data folder in ros3_Default.Folder.
        File.WriteAllText(Path.Combine(host, "RWCLreq.ini"), "[ROS3WEB]" & vbCrLf & "ros3_Default.Folder=" & data & vbCrLf)
        Conf(Path.Combine(root, "conf/8888/CFROS3.xml"),
             Row("CFROS3", "CF014_SYA_CD", "8888", "CF014_TRI_CD", "V1", "CF014_ROS3APP_PATH", host, "CF014_ROS3_TEIGI", Path.Combine(host, "RWCLreq.ini"),
                 "CF014_AGENTIP", "127.0.0.1", "CF014_AGENTPORT", "8080", "CF014_MYIP", "127.0.0.1", "CF014_BROWSER", "0", "CF014_TCPTIME", "30",
                 "CF014_DEBUG", "0", "CF014_GROUP_ID", "G1", "CF014_USER_ID", "U1", "CF014_ROSPASS", "P1", "CF014_URL", "http://127.0.0.1/ros3"))
        ' One receive row (TIYFMT) and one send row (TNYFMT) cover both job orders used by the
        ' ROS3 tests.
        Conf(Path.Combine(root, "conf/8888/CFSNDRCV.xml"), SndRcv("4", "2", "TIYFMT", "TIYRCV"), SndRcv("4", "1", "TNYFMT", "TNYSND"))
        Return host
    End Function

    ' 今日のログが空 (クライアントが結果を書かずに終わった: 送信フォルダ SEND の場所に同じ名前のファイルがある) なら、
    ' ログが無いときと同じく結果なしで失敗を返す
    <Fact>
    Public Sub Ros3SendWithAnEmptyLogFails()
        Dim root As String = MakeApp("4")
        Dim host As String = Ros3Host(root)
        ' The log name carries today's day of month, for example RWCLreqLOG07.txt on the 7th.
        File.WriteAllText(Path.Combine(host, "RWCLreqLOG" & Now.ToString("dd") & ".txt"), "")
        File.WriteAllText(Path.Combine(host, "SEND"), "")
        File.WriteAllText(Path.Combine(root, "wk/TNYSND.dt0"), "ROS3 SEND")
        ' The exact single-line match also shows that this failure leaves no row in ITCCMH.
        Assert.Equal("False|ROS3|TNYSND.dt0|1", RunInApp(root, AddressOf JobSendTNY))
    End Sub

    ' 通信中画面 (ClsITB061 が通信の間出す): 表示スレッドの画面を隠して終わる
    <Fact>
    Public Sub BusyDialogShowsOnItsThreadAndEnds()
        ' Runs in the test's own domain with no app copy.
        Dim disp As New ITBP.ClsITB066("quateRen/AE 通信中")
        disp.DisplayStartProc()
        ' DisplayEndProc runs on another thread. The 20-second wait fails the test if hiding the
        ' screen never returns.
        Assert.True(Threading.Tasks.Task.Run(AddressOf disp.DisplayEndProc).Wait(20000))
    End Sub
End Class

' IT1 の一時配置を作り、テストの後で消す
Public MustInherit Class IT1AppTest
    Implements IDisposable
    ''' <summary>
    ''' Holds every root made through MakeApp so Dispose can delete each one.
    ''' </summary>
    Private ReadOnly roots As New List(Of String)

    Protected Function MakeApp(ByVal prtNo As String, Optional ByVal chain As String = "8888") As String
        Dim root As String = ITBPTests.NewApp(prtNo, chain)
        roots.Add(root)
        Return root
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' 部品が移したカレントフォルダ (プロセスに一つ) を消すフォルダの外へ
        Directory.SetCurrentDirectory(Path.GetTempPath())
        For Each root As String In roots
            Try
                ' Only IOException is swallowed, so a locked file leaves that root behind. Other
                ' exceptions propagate out of Dispose.
                Directory.Delete(root, True)
            Catch ex As IOException
            End Try
        Next
    End Sub
End Class
