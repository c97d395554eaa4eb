' Runs the bulk receive and bulk send screens through their start buttons inside a prepared app
' root, with a stub host in place of the transfer program, then reads back tables and sent files.
' Each job goes through Answer, which stores either the lambda's string or "ERR" plus the
' exception as "result" for the Fact to compare. Session builds the chain session the screens
' share. Press shows a form, unticks the named check boxes and clicks btnStart. Query flattens a
' SELECT into text. Facts seed master and transaction rows by appending INSERTs to the schema
' script before each run.
Imports System.IO
Imports System.Text
Imports Xunit

' 075_ITJP: 一括受信 (ClsITJ012) と一括送信 (ClsITJ016) を画面の開始ボタンで動かす。
' 一時フォルダに IT1 の配置 (ITBPTests.NewApp) を作り別 AppDomain で実行、通信は Z_TCP の代わり (stubs/ZTCP)。
Public Class ITJPTests
    Inherits IT1AppTest

    ''' <summary>
    ''' The stub's received and sent files are written and read in this encoding.
    ''' </summary>
    Private Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding("Shift_JIS")

    ''' <summary>
    ''' Fields are read with GetString and joined with ",", and rows are joined with "/"; a query
    ''' with no rows gives an empty string. The reader is closed before returning so the next Query
    ''' can reopen it.
    ''' </summary>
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

    ''' <summary>
    ''' Any exception becomes "ERR " plus its text, so the Fact's comparison shows the failure.
    ''' </summary>
    Private Shared Sub Answer(ByVal f As Func(Of String))
        Try
            AppDomain.CurrentDomain.SetData("result", f())
        Catch ex As Exception
            AppDomain.CurrentDomain.SetData("result", "ERR " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills in fixed chain and vendor names and reads the chain configuration after p_strChainID
    ''' is set.
    ''' </summary>
    Private Shared Function Session(ByVal chain As String) As ITZP.ClsITZ99Z
        Dim s As New ITZP.ClsITZ99Z()
        s.p_strChainCD = chain : s.p_strChainNM = "チェーン" : s.p_strVenderCD = "V1" : s.p_strVenderNM = "取引先"
        s.blnITTMR = True   ' 完了メッセージを出さない
        s.p_ITZ09E.p_strChainID = chain
        s.p_ITZ09E.GetConfFile()
        Return s
    End Function

    ' 出荷される画面設定 (サンプルチェーン 8888) をチェーンのフォルダへ
    Private Shared Sub ShipConf(ByVal root As String, ByVal chain As String)
        ' Overwrites three screen settings files with the sample chain's. File.Copy does not
        ' create folders, so the chain folder must already exist; the receive Fact creates conf/C0
        ' first.
        For Each f As String In {"ITJP.xml", "CLSITJ012.xml", "ClsITJ016.xml"}
            File.Copy(Path.Combine(ITBPTests.RepoRoot, "app/conf/8888", f), Path.Combine(root, "conf", chain, f), True)
        Next
    End Sub

    ''' <summary>
    ''' DoEvents after Show processes pending messages before check boxes are changed. Each name in
    ''' unchecked must be a CheckBox, or the cast throws.
    ''' </summary>
    Private Shared Sub Press(ByVal f As Form, ByVal ParamArray unchecked() As String)
        f.Show()
        Application.DoEvents()
        For Each c As String In unchecked
            CType(f.Controls.Find(c, True)(0), CheckBox).Checked = False
        Next
        CType(f.Controls.Find("btnStart", True)(0), Button).PerformClick()
    End Sub

    ' --- 一括受信: 取引先の会員生協 (ITMBST) ごとにチェーンを切り替え、TJYFMT を Z_TCP で受けて取り込み、元のチェーンに戻す ---
    Private Shared Sub JobReceive()
        ' The session starts on chain C0. The returned chain code shows where the screen left it
        ' after the receive for member 8888.
        Answer(Function()
                   ' 会員生協 8888 の受注データのレイアウト (TJYFMT / TJYRLDM) と業務設定 (ITAP) はサンプルチェーンのもの
                   Dim s As ITZP.ClsITZ99Z = Session("C0")
                   Using f As New ITJP.ClsITJ012(s, New ITJP.ClsITJ099)
                       Press(f)
                       f.Close()
                   End Using
                   Return s.p_strChainCD & "|" & Query(s, "SELECT DNH_SYA_CD, DNH_DEN_NO, DNH_NOU_DT FROM ITTDNH") & "|" &
                          Query(s, "SELECT DNM_GYO_NO, DNM_JAN_CD, DNM_SU FROM ITTDNM ORDER BY DNM_GYO_NO") & "|" &
                          Query(s, "SELECT CMH_CMH_NO, CMH_SYA_CD, CMH_SR_KBN, CMH_CMP_CD, CMH_SR_CNT FROM ITCCMH")
                         End Function)
    End Sub

    <Fact>
    Public Sub BulkReceiveTakesTheOrdersOfEachMemberAndImportsThem()
        Dim root As String = MakeApp("3")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host)
        ITBPTests.Conf(Path.Combine(root, "conf/8888/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "2", "TJYFMT", "TJYRCV"))
        ' C0 gets a copy of 8888's sysconf so Session("C0") can read a configuration.
        Directory.CreateDirectory(Path.Combine(root, "conf/C0"))
        File.Copy(Path.Combine(root, "conf/8888/sysconf.xml"), Path.Combine(root, "conf/C0/sysconf.xml"))
        ShipConf(root, "C0") : ShipConf(root, "8888")
        Directory.CreateDirectory(Path.Combine(host, "RECV"))
        ' Two CRLF-terminated received records, written as Shift_JIS for the stub host.
        File.WriteAllText(Path.Combine(host, "RECV/TJYRCV.dt0"), "D0001000010124010601490000000001100012" & vbCrLf & "D0001000010124010602490000000002800003" & vbCrLf, SJIS)
        ' 会員生協は会社の行 (区分 0) で削除されていないものだけ: 8888 (C9 は削除済み、8888 の部署行は区分 1)
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf &
            "INSERT INTO ITMBST (BST_SYA_CD, BST_TRI_CD, BST_BST_CD, BST_DATA_KBN, BST_DEL_F) VALUES ('8888', 'V1', '', '0', 0);" & vbLf &
            "INSERT INTO ITMBST (BST_SYA_CD, BST_TRI_CD, BST_BST_CD, BST_DATA_KBN, BST_DEL_F) VALUES ('8888', 'V1', '8888', '1', 0);" & vbLf &
            "INSERT INTO ITMBST (BST_SYA_CD, BST_TRI_CD, BST_BST_CD, BST_DATA_KBN, BST_DEL_F) VALUES ('C9', 'V1', '', '0', 1);" & vbLf &
            "INSERT INTO ITMMSE (MSE_SYA_CD, MSE_TRI_CD, MSE_GRP_CD, MSE_MSE_CD, MSE_DATA_KBN, MSE_MSE_NM) VALUES ('8888', 'V1', '0001', '', '0', '東地区');" & vbLf &
            "INSERT INTO ITMMSE (MSE_SYA_CD, MSE_TRI_CD, MSE_GRP_CD, MSE_MSE_CD, MSE_DATA_KBN, MSE_MSE_NM) VALUES ('8888', 'V1', '0001', '0001', '1', '駅前店');" & vbLf &
            "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM) VALUES ('8888', 'V1', '取引先');" & vbLf)
        ' 8888 で受信 (通信管理番号 1) して 1 伝票 2 行を取り込み、画面のチェーンは C0 に戻る
        Assert.Equal("C0|8888,0000101,20240106|01,4900000000011,12/02,4900000000028,3|1,8888,1,0000,2",
                     ITBPTests.RunInApp(root, AddressOf JobReceive, root))
    End Sub

    ' --- 一括送信: チェーンの取引先 (ITMTRI) ごとに出荷確定を送信台帳に写し、Z_TCP で送り、送信日時と通信件数を記録 ---
    Private Shared Sub JobSend()
        ' The session vendor V0 has no ITMTRI row. The returned vendor code shows the screen
        ' restored it after going through V1 and V2.
        Answer(Function()
                   ' 出荷報告のレイアウト (TSYFMT / TSYRLDH / TSYRLDM: 送信台帳の列) と画面設定は NSK のサンプルチェーン 7777 のもの
                   Dim s As ITZP.ClsITZ99Z = Session("7777")
                   s.p_strVenderCD = "V0"
                   Using f As New ITJP.ClsITJ016(s, New ITJP.ClsITJ099)
                       ' chkProofList is unticked so the send runs without the proof list.
                       Press(f, "chkProofList")
                       f.Close()
                   End Using
                   Return s.p_strVenderCD & "|" & Query(s, "SELECT DSH_DEN_NO, CASE WHEN DSH_SHS_DT IS NULL THEN 'unsent' ELSE 'sent' END FROM ITTDSH ORDER BY DSH_DEN_NO") & "|" &
                          Query(s, "SELECT SSH_TRI_CD, SSH_DEN_NO, SSH_JYO_KBN FROM ITTSSH ORDER BY SSH_DEN_NO") & "|" &
                          Query(s, "SELECT CMH_CMH_NO, CMH_TRI_CD, CMH_SR_KBN, CMH_CMP_CD, CMH_SR_CNT FROM ITCCMH")
                         End Function)
    End Sub

    <Fact>
    Public Sub BulkSendSendsTheUnsentShipmentsOfEachVendorAndMarksThem()
        ' The root is prepared with chain 7777 as well as the default.
        Dim root As String = MakeApp("3", "7777")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host, "7777")
        ITBPTests.Conf(Path.Combine(root, "conf/7777/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "1", "TSYFMT", "TSYSND", "7777"))
        Dim ins As New StringBuilder
        ins.AppendLine("INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('7777', 'V1', '取引先', 0);")
        ins.AppendLine("INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('7777', 'V2', 'データなし', 0);")
        ' 伝票 201 は出荷確定で未送信、202 は送信済み (送らない)
        For Each den In {"0000201:NULL", "0000202:'2024/01/05 12:00:00'"}
            Dim a() As String = den.Split(":"c)
            ' The eight key values shared by every table row of the slip.
            Dim key As String = "'7777', 'V1', 'B', 'S', 'M', 20240106, '" & a(0) & "', '1'"
            ins.AppendLine("INSERT INTO ITTDSH (DSH_SYA_CD, DSH_TRI_CD, DSH_BST_CD, DSH_SEI_CD, DSH_MSE_CD, DSH_NOU_DT, DSH_DEN_NO, DSH_REN_NO, DSH_TNH_DT, DSH_SHK_DT, DSH_SHS_DT, DSH_ROT_KBN, DSH_DEL_F) VALUES (" &
                           key & ", 20240106, '2024/01/05 10:00:00', " & den.Substring(8) & ", '3', 0);")
            ins.AppendLine("INSERT INTO ITTKSH (KSH_SYA_CD, KSH_TRI_CD, KSH_BST_CD, KSH_SEI_CD, KSH_MSE_CD, KSH_NOU_DT, KSH_DEN_NO, KSH_REN_NO, KSH_JUR_DT, KSH_NGK_GOU) VALUES (" & key & ", 20240106, 1200);")
            ins.AppendLine("INSERT INTO ITTDSM (DSM_SYA_CD, DSM_TRI_CD, DSM_BST_CD, DSM_SEI_CD, DSM_MSE_CD, DSM_NOU_DT, DSM_DEN_NO, DSM_REN_NO, DSM_GYO_NO, DSM_SHO_CD, DSM_JAN_CD, DSM_SU, DSM_GEN_GAK, DSM_SKH_KBN, DSM_HYM_KBN, DSM_DEL_F) VALUES (" &
                           key & ", 1, '4901', '4901', 12, 1200, '0', '0', 0);")
            ins.AppendLine("INSERT INTO ITTDSS (DSS_SYA_CD, DSS_TRI_CD, DSS_BST_CD, DSS_SEI_CD, DSS_MSE_CD, DSS_NOU_DT, DSS_DEN_NO, DSS_REN_NO, DSS_GYO_NO, DSS_SEI_GYO, DSS_SU, DSS_DEL_F) VALUES (" & key & ", 1, 1, 12, 0);")
            ins.AppendLine("INSERT INTO ITTKSM (KSM_SYA_CD, KSM_TRI_CD, KSM_BST_CD, KSM_SEI_CD, KSM_MSE_CD, KSM_NOU_DT, KSM_DEN_NO, KSM_REN_NO, KSM_GYO_NO, KSM_SU, KSM_NSK_GAK) VALUES (" & key & ", 1, 12, 1200);")
        Next
        ' A leading vbLf keeps the first appended statement off the script's last line.
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf & ins.ToString)
        ' V1 の未送信 1 伝票だけを送り (見出し 1 + 明細 1)、V2 はデータなし; 画面の取引先は V0 に戻る
        Assert.Equal("V0|0000201,sent/0000202,sent|V1,0000201,0|1,V1,2,0000,2",
                     ITBPTests.RunInApp(root, AddressOf JobSend, root))
        ' 7777 の出荷報告レイアウト (TSYRLDH / TSYRLDM) の桁で
        Assert.Equal({"H0000201   1         B   M     V1    S     20240106613S", "D014901         000001200000000000000000000000  0000000000000000"}, File.ReadAllLines(Path.Combine(host, "SEND/TSYSND.dt0"), SJIS).Select(Function(l) l.TrimEnd()).ToArray)
    End Sub

    ' テレコム日時 (DSH_TNH_DT) の無い出荷も送る: NULL の値は受注側との差異としない (ClsPRISATRO023 と同じ)
    <Fact>
    Public Sub BulkSendSendsAShipmentWithoutItsTelecomDate()
        ' Same data as a single unsent slip, but DSH_TNH_DT is NULL.
        Dim root As String = MakeApp("3", "7777")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host, "7777")
        ITBPTests.Conf(Path.Combine(root, "conf/7777/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "1", "TSYFMT", "TSYSND", "7777"))
        Dim key As String = "'7777', 'V1', 'B', 'S', 'M', 20240106, '0000201', '1'"
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf &
            "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('7777', 'V1', '取引先', 0);" & vbLf &
            "INSERT INTO ITTDSH (DSH_SYA_CD, DSH_TRI_CD, DSH_BST_CD, DSH_SEI_CD, DSH_MSE_CD, DSH_NOU_DT, DSH_DEN_NO, DSH_REN_NO, DSH_TNH_DT, DSH_SHK_DT, DSH_SHS_DT, DSH_ROT_KBN, DSH_DEL_F) VALUES (" &
            key & ", NULL, '2024/01/05 10:00:00', NULL, '3', 0);" & vbLf &
            "INSERT INTO ITTKSH (KSH_SYA_CD, KSH_TRI_CD, KSH_BST_CD, KSH_SEI_CD, KSH_MSE_CD, KSH_NOU_DT, KSH_DEN_NO, KSH_REN_NO, KSH_JUR_DT, KSH_NGK_GOU) VALUES (" & key & ", 20240106, 1200);" & vbLf &
            "INSERT INTO ITTDSM (DSM_SYA_CD, DSM_TRI_CD, DSM_BST_CD, DSM_SEI_CD, DSM_MSE_CD, DSM_NOU_DT, DSM_DEN_NO, DSM_REN_NO, DSM_GYO_NO, DSM_SHO_CD, DSM_JAN_CD, DSM_SU, DSM_GEN_GAK, DSM_SKH_KBN, DSM_HYM_KBN, DSM_DEL_F) VALUES (" &
            key & ", 1, '4901', '4901', 12, 1200, '0', '0', 0);" & vbLf &
            "INSERT INTO ITTDSS (DSS_SYA_CD, DSS_TRI_CD, DSS_BST_CD, DSS_SEI_CD, DSS_MSE_CD, DSS_NOU_DT, DSS_DEN_NO, DSS_REN_NO, DSS_GYO_NO, DSS_SEI_GYO, DSS_SU, DSS_DEL_F) VALUES (" & key & ", 1, 1, 12, 0);" & vbLf &
            "INSERT INTO ITTKSM (KSM_SYA_CD, KSM_TRI_CD, KSM_BST_CD, KSM_SEI_CD, KSM_MSE_CD, KSM_NOU_DT, KSM_DEN_NO, KSM_REN_NO, KSM_GYO_NO, KSM_SU, KSM_NSK_GAK) VALUES (" & key & ", 1, 12, 1200);" & vbLf)
        ' The expected result matches the unsent slip of
        ' BulkSendSendsTheUnsentShipmentsOfEachVendorAndMarksThem: sent, one ITTSSH row, two
        ' records.
        Assert.Equal("V0|0000201,sent|V1,0000201,0|1,V1,2,0000,2", ITBPTests.RunInApp(root, AddressOf JobSend, root))
    End Sub

    ''' <summary>
    ''' Sends as vendor V1 from Session and returns only the ITTSSS rows.
    ''' </summary>
    Private Shared Sub JobSendSSS()
        Answer(Function()
                   Dim s As ITZP.ClsITZ99Z = Session("7777")
                   Using f As New ITJP.ClsITJ016(s, New ITJP.ClsITJ099)
                       Press(f, "chkProofList")
                       f.Close()
                   End Using
                   Return Query(s, "SELECT SSS_DEN_NO, SSS_SU FROM ITTSSS ORDER BY SSS_DEN_NO, SSS_SU")
               End Function)
    End Sub

    ' 前の回の見出し (ITTSSH) が残る未送信の伝票を送り直しても、ほかの伝票の出荷明細 (ITTSSS) はそのまま
    <Fact>
    Public Sub BulkSendKeepsTheShipmentLinesOfOtherSlips()
        ' Seeds an unsent slip whose ITTSSH header already exists, plus an ITTSSS row for another
        ' slip.
        Dim root As String = MakeApp("3", "7777")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host, "7777")
        ITBPTests.Conf(Path.Combine(root, "conf/7777/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "1", "TSYFMT", "TSYSND", "7777"))
        Dim key As String = "'7777', 'V1', 'B', 'S', 'M', 20240106, '0000201', '1'"
        ' The result lists only slip 0000199 with quantity 5, so the send adds no ITTSSS row for
        ' 0000201 here.
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf &
            "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('7777', 'V1', '取引先', 0);" & vbLf &
            "INSERT INTO ITTDSH (DSH_SYA_CD, DSH_TRI_CD, DSH_BST_CD, DSH_SEI_CD, DSH_MSE_CD, DSH_NOU_DT, DSH_DEN_NO, DSH_REN_NO, DSH_TNH_DT, DSH_SHK_DT, DSH_SHS_DT, DSH_ROT_KBN, DSH_DEL_F) VALUES (" &
            key & ", 20240106, '2024/01/05 10:00:00', NULL, '3', 0);" & vbLf &
            "INSERT INTO ITTDSM (DSM_SYA_CD, DSM_TRI_CD, DSM_BST_CD, DSM_SEI_CD, DSM_MSE_CD, DSM_NOU_DT, DSM_DEN_NO, DSM_REN_NO, DSM_GYO_NO, DSM_SHO_CD, DSM_JAN_CD, DSM_SU, DSM_GEN_GAK, DSM_SKH_KBN, DSM_HYM_KBN, DSM_DEL_F) VALUES (" &
            key & ", 1, '4901', '4901', 12, 1200, '0', '0', 0);" & vbLf &
            "INSERT INTO ITTDSS (DSS_SYA_CD, DSS_TRI_CD, DSS_BST_CD, DSS_SEI_CD, DSS_MSE_CD, DSS_NOU_DT, DSS_DEN_NO, DSS_REN_NO, DSS_GYO_NO, DSS_SEI_GYO, DSS_SU, DSS_DEL_F) VALUES (" & key & ", 1, 1, 12, 0);" & vbLf &
            "INSERT INTO ITTSSH (SSH_SYA_CD, SSH_TRI_CD, SSH_BST_CD, SSH_SEI_CD, SSH_MSE_CD, SSH_NOU_DT, SSH_DEN_NO, SSH_REN_NO, SSH_DEL_F) VALUES (" & key & ", 0);" & vbLf &
            "INSERT INTO ITTSSS (SSS_SYA_CD, SSS_TRI_CD, SSS_BST_CD, SSS_SEI_CD, SSS_MSE_CD, SSS_NOU_DT, SSS_DEN_NO, SSS_REN_NO, SSS_GYO_NO, SSS_SEI_GYO, SSS_SU) VALUES ('7777', 'V1', 'B', 'S', 'M', 20240105, '0000199', 1, 1, 1, 5);" & vbLf)
        ' 伝票 199 の明細は 5 のまま
        Assert.Equal("0000199,5", ITBPTests.RunInApp(root, AddressOf JobSendSSS, root))
    End Sub

    ' --- NSK のサンプルチェーン 7777: 一括受信 (ClsITJ012 → ClsITA014 が 7777 の TJYFMT / TJYRLDH / TJYRLDM で取り込む) した受注を、出荷確定 (NSK)
    ' (ClsPRISATRO012: 表示、チェックＯＮ、確定) で確定し、一括送信 (ClsITJ016) が画面の既定どおりプルーフつきで送る ---
    Private Shared Sub JobNskOrders()
        ' One session carries the whole flow: bulk receive, confirmation on the NSK screen, then
        ' bulk send.
        Answer(Function()
                   Dim s As ITZP.ClsITZ99Z = Session("7777")
                   s.p_ITZ09G = New ITZP.ClsITZ09G(s.p_ITZ09D, s.p_strChainCD, s.p_strVenderCD)   ' メニューが部品に渡すとおり (コンボの一覧)
                   Dim seen As New List(Of String)
                   ' Replier collects any message texts into seen; the Fact expects none, so the
                   ' part after the last "|" is empty.
                   Dim tmr As Timer = ITOPTestApp.Replier(seen)
                   Using f As New ITJP.ClsITJ012(s, New ITJP.ClsITJ099)
                       Press(f)
                       f.Close()
                   End Using
                   ' The ITCP settings are loaded before the confirmation screen opens.
                   s.p_ITZ09E.GetConfFile("ITCP")
                   Using f As New ITCP.ClsPRISATRO012(s, New ITCP.ClsPRISATRO099(s))
                       f.Show()
                       Application.DoEvents()
                       ' ToolBar has no PerformClick, so its protected OnButtonClick is invoked by
                       ' reflection. Two buttons of ctlToolBer2 are pressed, then the first button
                       ' of ctlToolBer, in that order.
                       For Each b As String In {"ctlToolBer2:4", "ctlToolBer2:0", "ctlToolBer:0"}
                           Dim t As ToolBar = CType(f.Controls.Find(b.Split(":"c)(0), True)(0), ToolBar)
                           t.GetType.GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(t, {New ToolBarButtonClickEventArgs(t.Buttons(CInt(b.Split(":"c)(1))))})
                       Next
                       f.Close()
                   End Using
                   Using f As New ITJP.ClsITJ016(s, New ITJP.ClsITJ099)
                       ' No names are passed, so the proof check box keeps the screen's default.
                       Press(f)
                       f.Close()
                   End Using
                   tmr.Stop()
                   ' Reports per slip its collection date column, whether it is confirmed and
                   ' whether it is sent. An ITTSSH row counts as "proof" only when its proof time
                   ' equals its send time.
                   Return Query(s, "SELECT DSH_DEN_NO, DSH_SHU_DT, CASE WHEN DSH_SHK_DT IS NULL THEN '' ELSE 'shk' END, CASE WHEN DSH_SHS_DT IS NULL THEN '' ELSE 'sent' END FROM ITTDSH") & "|" &
                          Query(s, "SELECT SSH_DEN_NO, CASE WHEN SSH_PRF_DT = SSH_SHS_DT THEN 'proof' END FROM ITTSSH") & "|" & String.Join("/", seen)
               End Function)
    End Sub

    <Fact>
    Public Sub NskOrdersReceivedInBulkAreConfirmedAndSentWithTheirProof()
        Dim root As String = MakeApp("3", "7777")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host, "7777")
        ' The chain's send/receive configuration gets two entries, one for receiving TJYFMT and
        ' one for sending TSYFMT.
        ITBPTests.Conf(Path.Combine(root, "conf/7777/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "2", "TJYFMT", "TJYRCV", "7777"), ITBPTests.SndRcv("3", "1", "TSYFMT", "TSYSND", "7777"))
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"), vbLf &
            "INSERT INTO ITMBST (BST_SYA_CD, BST_TRI_CD, BST_BST_CD, BST_DATA_KBN, BST_DEL_F) VALUES ('7777', 'V1', '', '0', 0);" & vbLf &
            "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('7777', 'V1', '取引先', 0);")
        ' 7777 の受注 (TJYFMT): 見出し DH (TJYRLDH: 取引先・部署・請求先・店・納品日・発注日・伝票番号・連番・集荷日) と
        ' 明細 DM (TJYRLDM: 行・商品・JAN・数量・原単価・原価金額・変非区分・検品区分・製造日・賞味期限 (未定の 0))
        Directory.CreateDirectory(Path.Combine(host, "RECV"))
        ' Each record is padded to 128 characters and ended with CRLF, then written as Shift_JIS.
        File.WriteAllText(Path.Combine(host, "RECV/TJYRCV.dt0"), String.Concat(
            {ITCPTests.Fixed("DH~2", "V1~6", "83~4", "P1~6", "M001~6", "20261201~8", "20261130~8", "000000420~9", "0000000001~10", "20261130~8"),
             ITCPTests.Fixed("DM~2", "01~2", "S1~13", "4900000000011~13", "0000012~7", "000012000~9", "0000001440~10", "0~1", "0~1", "00000000~8", "00000000~8")}.Select(Function(l) l.PadRight(128) & vbCrLf)), SJIS)
        ' プリンタの無いここではプルーフの頁が PNG で root\print の下へ
        Environment.SetEnvironmentVariable(CrystalDecisions.CrystalReports.Engine.ReportDocument.PrintFolderSetting, Path.Combine(root, "print"))
        Dim r As String
        Try
            r = ITBPTests.RunInApp(root, AddressOf JobNskOrders, root)
        Finally
            Environment.SetEnvironmentVariable(CrystalDecisions.CrystalReports.Engine.ReportDocument.PrintFolderSetting, Nothing)
        End Try
        ' 受けた伝票は集荷日つきで確定され送信済み、送信台帳の発行日時 = 送信日時 (プルーフを印刷)。メッセージは出ない
        Assert.Equal("000000420,20261130,shk,sent|000000420,proof|", r)
        ' 7777 の出荷報告 (TSYRLDH / TSYRLDM) の桁で、製造日・賞味期限は 0
        Assert.Equal({"H000000420 000000000183  M001  V1    P1    2026120151 P1", "D01S1           000001200000012000000000000000  0000000000000000"},
                     File.ReadAllLines(Path.Combine(host, "SEND/TSYSND.dt0"), SJIS).Select(Function(l) l.TrimEnd()).ToArray)
        ' Exactly one PNG page is expected for the proof.
        Assert.Single(Directory.GetFiles(Path.Combine(root, "print"), "*.png", SearchOption.AllDirectories))
    End Sub

    ' --- 接続先の表示: チェーン 4902220000005 だけ、sysconf の CONIP が画面ごとの西サーバの URL なら西、他は東 ---
    Private Shared Sub JobServerLabel()
        ' Opens each screen, records lblServer's text, or "-" when it is hidden, then closes it.
        Answer(Function()
                   Dim s As ITZP.ClsITZ99Z = Session("4902220000005")
                   Dim r As New List(Of String)
                   ' The CType on the second element gives the array the element type Form.
                   For Each f As Form In {New ITJP.ClsITJ012(s, New ITJP.ClsITJ099), CType(New ITJP.ClsITJ016(s, New ITJP.ClsITJ099), Form)}
                       f.Show()
                       Dim l As Control = f.Controls.Find("lblServer", True)(0)
                       r.Add(If(l.Visible, l.Text, "-"))
                       f.Close()
                   Next
                   Return String.Join("|", r)
               End Function)
    End Sub

    <Fact>
    Public Sub ServerLabelTellsWestFromEastByTheConfiguredUrl()
        Dim root As String = MakeApp("3")
        Dim c As String = Path.Combine(root, "conf/4902220000005")
        Directory.CreateDirectory(c)
        ShipConf(root, "4902220000005")
        ' The chain's sysconf gets a work path under the root and the CONIP value that the screens
        ' compare against.
        ITBPTests.Conf(Path.Combine(c, "sysconf.xml"), ITCPTests.K("WKPATH", "", "", "", Path.Combine(root, "wk")),
                       ITCPTests.K("CONIP", "", "", "", "https://west-server.example/fl340_http//HttpMainControlServlet"))
        ' 一括受信の西サーバの URL: 一括送信 (別の URL と比べる) では東
        Assert.Equal("西サーバ|東サーバ", ITBPTests.RunInApp(root, AddressOf JobServerLabel, root))
    End Sub

End Class
