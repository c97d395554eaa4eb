' Drives the 037 ITOPKP menu, receive screen, payment statement screen and TPAFMT importer inside
' an app folder built by MakeApp, each test handing a Job method to ITBPTests.RunInApp and
' comparing the one string it returns. Each job passes a lambda to ITOP8.Answer that gets the seen
' list of screen names and messages, works on a session from ITOP8.Session and returns seen joined
' with query results. The import, receive and statement jobs first insert supplier V1 of company
' 8888 into ITMTRI, because an unknown supplier makes the import stop.
Imports System.IO
Imports Xunit

' 037 ITOPKP: メニュー ClsITOPKP000 (1 買掛データ受信 011 / 2 支払案内書 021) と、買掛データ TPAFMT の取込 (ClsITOPKP013)
Public Class ITOPKPTests
    Inherits IT1AppTest

    ''' <summary>
    ''' Clicks all three menu buttons with DoEvents after each, but the test expects only two screen
    ''' names in seen, so Button3 adds nothing there.
    ''' </summary>
    Private Shared Sub JobMenu()
        ITOP8.Answer(Function(seen)
                         Dim ito As ITOP.ClsITO99Z = Nothing
                         Using m As New ITOPKP.ClsITOPKP000(ITOP8.Session(ito), ito)
                             m.Show()
                             Application.DoEvents()
                             For Each b As String In {"Button1", "Button2", "Button3"}
                                 CType(m.Controls.Find(b, True)(0), Button).PerformClick()
                                 Application.DoEvents()
                             Next
                             m.Close()
                         End Using
                         Return String.Join(",", seen)
                     End Function)
    End Sub

    <Fact>
    Public Sub MenuOpensEachScreen()
        Dim root As String = MakeApp("1")
        Assert.Equal("ClsITOPKP011,ClsITOPKP021", ITBPTests.RunInApp(root, AddressOf JobMenu, root))
    End Sub

    ' 取込: 伝票ヘッダ (D) が一覧に、明細 (M: 先頭 4 桁 + 35 桁の組が 7 つ、0 の組は飛ばす) が明細1 に入る。
    ' 取引先がチェーンの取引先マスタに無ければ、整合性の誤りとして何も入れない
    Private Shared Sub JobImport()
        ' Imports twice through the same file path, first for unknown supplier V9 and then for V1;
        ' each pass appends ImportData's result and both query results joined by colons, so the V9
        ' pass gives False with empty lists.
        ITOP8.Answer(Function(seen)
                         Dim ito As ITOP.ClsITO99Z = Nothing
                         Dim s As ITZP.ClsITZ99Z = ITOP8.Session(ito)
                         ITOP8.Exec(s, "INSERT INTO ITMTRI (TRI_SYA_CD,TRI_TRI_CD,TRI_TRI_NM,TRI_DEL_F) VALUES ('8888','V1','取引先',0)")
                         Dim out As New List(Of String)
                         ' Supplier codes are padded to 8 characters because the header is fixed
                         ' width: D, the 8-character supplier, the character 1, begin and end
                         ' dates of 8 digits each, then a 10-digit amount where 0000001800 reads
                         ' as 1800.
                         For Each tri As String In {"V9      ", "V1      "}
                             Dim file As String = Path.Combine(ITOP8.Root(), "wk", "tpa.dt2")
                             ' The file is rewritten in Shift_JIS on each pass; the M line is 0001
                             ' plus Blocks, which holds two 35-character groups (12-digit slip,
                             ' 5-digit store, 8-digit date, 10-digit amount: 1500 and 300,
                             ' together the header's 1800) and five all-zero groups.
                             IO.File.WriteAllLines(file, {"D" & tri & "1" & "20261101" & "20261130" & "0000001800",
                                                          "M" & "0001" & Blocks}, Text.Encoding.GetEncoding("Shift_JIS"))
                             Dim imp As New ITOPKP.ClsITOPKP013(s, ito)
                             imp.p_strFileID = "TPAFMT"
                             imp.p_strFormat = "FIXED"
                             imp.p_strFilePath = file
                             out.Add(imp.ImportData() & ":" & ITOP8.Query(s, "SELECT TWL_TRI_CD, TWL_PAY_BEGI_DATE, TWL_CUR_PAY_FIX_AMT FROM TALDEBEX_PAYMENT_LIST") & ":" &
                                     ITOP8.Query(s, "SELECT TWD1_DEN_NO, TWD1_TENPO_CD, TWD1_SIIRE_AMT FROM TALDEBEX_PAYMENT_DETAILS1 ORDER BY TWD1_DEN_NO"))
                         Next
                         ' seen keeps the messages of both passes in order: the integrity error
                         ' from V9, then the completion message from V1.
                         Return String.Join(",", seen) & vbLf & String.Join(vbLf, out)
                     End Function)
    End Sub

    ' 買掛データのファイル構成と、伝票ヘッダ (D) / 明細 (M) のレイアウト
    Private Shared ReadOnly Blocks As String = "000000000001" & "12345" & "20261201" & "0000001500" &
                                               "000000000002" & "12345" & "20261202" & "0000000300" & New String("0"c, 35 * 5)

    ' 受信 (011 の開始): ClsITOPKP012 (028 の ClsITOPEP012 を ITOPKP の設定で) が全銀TCP で TPAFMT を受けて分け、ClsITOPKP013 が取り込む
    Private Shared Sub JobReceive()
        ' Presses btnStart once; the test expects the file it put in the host's RECV folder to be
        ' received and imported, and returns seen, the list, the details and the ITCCMH rows on
        ' separate lines.
        ITOP8.Answer(Function(seen)
                         Dim ito As ITOP.ClsITO99Z = Nothing
                         Dim s As ITZP.ClsITZ99Z = ITOP8.Session(ito)
                         ITOP8.Exec(s, "INSERT INTO ITMTRI (TRI_SYA_CD,TRI_TRI_CD,TRI_TRI_NM,TRI_DEL_F) VALUES ('8888','V1','取引先',0)")
                         Using frm As New ITOPKP.ClsITOPKP011(s, ito)
                             frm.Show()
                             CType(frm.Controls.Find("btnStart", True)(0), Button).PerformClick()
                             frm.Close()
                         End Using
                         Return String.Join(",", seen) & vbLf &
                                ITOP8.Query(s, "SELECT TWL_TRI_CD, TWL_CUR_PAY_FIX_AMT FROM TALDEBEX_PAYMENT_LIST") & vbLf &
                                ITOP8.Query(s, "SELECT TWD1_DEN_NO, TWD1_SIIRE_AMT FROM TALDEBEX_PAYMENT_DETAILS1 ORDER BY TWD1_DEN_NO") & vbLf &
                                ITOP8.Query(s, "SELECT CMH_SR_KBN, CMH_SR_CNT FROM ITCCMH")
                     End Function)
    End Sub

    <Fact>
    Public Sub ReceiveDownloadsSplitsAndImports()
        Dim root As String = MakeApp("3")
        ' Places Z_TCP.EXE in a host folder and writes its settings plus a CFSNDRCV entry pairing
        ' TPAFMT with TPARCV, matching the RECV/TPARCV.dt0 file written below.
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host)
        ITBPTests.Conf(Path.Combine(root, "conf/8888/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "2", "TPAFMT", "TPARCV"))
        Directory.CreateDirectory(Path.Combine(host, "RECV"))
        ' Same header layout as in JobImport written as one run: the amount is split between the
        ' literal and the trailing 0 to give 0000001800.
        File.WriteAllText(Path.Combine(host, "RECV/TPARCV.dt0"), "DV1      12026110120261130000000180" & "0" & vbCrLf & "M0001" & Blocks & vbCrLf,
                          Text.Encoding.GetEncoding("Shift_JIS"))
        Assert.Equal({"MSG 買掛データ受信処理を開始します,MSG データの取り込みが完了しました。 伝票件数 = 2", "V1|1800",
                      "000000000001|1500;000000000002|300", "1|2"},
                     ITBPTests.RunInApp(root, AddressOf JobReceive, root).Split(CChar(vbLf)))
    End Sub

    ' 支払案内書 (021): 受信日を選んでプレビューすると、その日に取り込んだ一覧と明細が、取引先マスタの仕入先情報と店名付きで帳票のデータになる
    Private Shared Sub JobStatement()
        ' Imports the same data as JobImport, then clears seen so only screens opened from the
        ' statement form are reported, and returns them with one row per detail flattened from
        ' frm.dsTemp.
        ITOP8.Answer(Function(seen)
                         Dim ito As ITOP.ClsITO99Z = Nothing
                         Dim s As ITZP.ClsITZ99Z = ITOP8.Session(ito)
                         ' 出荷するサンプルチェーンの帳票・スキーマ (メニューと同じく bin から)
                         s.p_strReportPath = "..\rpt\8888" : s.p_strSchemaPath = "..\xsd\8888"
                         ' The supplier row now carries postal code, address and phone, and ITMMSE
                         ' names store 12345, so report rows can show 100-0001 and 店12345.
                         ITOP8.Exec(s, "INSERT INTO ITMTRI (TRI_SYA_CD,TRI_TRI_CD,TRI_TRI_NM,TRI_PST_CD,TRI_ADD,TRI_TEL,TRI_DEL_F) VALUES ('8888','V1','取引先','100-0001','東京都','03-0000-0000',0)",
                                    "INSERT INTO ITMMSE (MSE_SYA_CD,MSE_TRI_CD,MSE_MSE_CD,MSE_MSE_NM) VALUES ('8888','V1','12345','店12345')")
                         Dim file As String = Path.Combine(ITOP8.Root(), "wk", "tpa.dt2")
                         IO.File.WriteAllLines(file, {"DV1      1" & "20261101" & "20261130" & "0000001800", "M0001" & Blocks}, Text.Encoding.GetEncoding("Shift_JIS"))
                         Dim imp As New ITOPKP.ClsITOPKP013(s, ito) With {.p_strFileID = "TPAFMT", .p_strFormat = "FIXED", .p_strFilePath = file}
                         imp.ImportData()
                         ' The marker file, written only by
                         ' StatementPreviewsWithoutTheSupplierRow, removes every ITMTRI row after
                         ' the import has already passed its supplier check.
                         If IO.File.Exists(Path.Combine(ITOP8.Root(), "wk", "nosupplier")) Then ITOP8.Exec(s, "DELETE FROM ITMTRI")
                         seen.Clear()
                         Using frm As New ITOPKP.ClsITOPKP021(s, ito)
                             frm.Show()
                             Dim cbo As ComboBox = CType(frm.Controls.Find("cboJyusin", True)(0), ComboBox)
                             cbo.SelectedIndex = cbo.Items.Count - 1
                             Dim tb As ToolBar = CType(frm.Controls.Find("ctlToolBar", True)(0), ToolBar)
                             ' ToolBar buttons have no PerformClick, so the protected
                             ' OnButtonClick is called by reflection with the fourth button (index
                             ' 3) to raise ButtonClick; the tests expect this to preview and open
                             ' ClsITZ014.
                             GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(tb, {New ToolBarButtonClickEventArgs(tb.Buttons(3))})
                             Dim rows As String = String.Join(";", frm.dsTemp.Tables(0).Rows.Cast(Of DataRow).Select(
                                 Function(r) r("PK001_TWL_TRI_NM") & "/" & r("PK001_TWD1_POST") & "/" & r("PK001_TWD1_DEN_NO") & "/" & r("PK001_TWD1_TENPO_NAME") & "/" & r("PK001_TWD1_SIIRE_AMT")))
                             frm.Close()
                             Return String.Join(",", seen) & "|" & rows
                         End Using
                     End Function)
    End Sub

    <Fact>
    Public Sub StatementPreviewsTheDaysPayments()
        Dim root As String = MakeApp("1")
        Assert.Equal("ClsITZ014|取引先/100-0001/000000000001/店12345/1500;取引先/100-0001/000000000002/店12345/300",
                     ITBPTests.RunInApp(root, AddressOf JobStatement, root))
    End Sub

    ' 取込の後で取引先マスタに仕入先の行が無くなっても、プレビューは仕入先の項目を空にして出す
    <Fact>
    Public Sub StatementPreviewsWithoutTheSupplierRow()
        Dim root As String = MakeApp("1")
        File.WriteAllText(Path.Combine(root, "wk", "nosupplier"), "")
        Assert.Equal("ClsITZ014|//000000000001/店12345/1500;//000000000002/店12345/300",
                     ITBPTests.RunInApp(root, AddressOf JobStatement, root))
    End Sub

    <Fact>
    Public Sub ImportStoresThePaymentListAfterTheCheck()
        Dim root As String = MakeApp("1")
        Assert.Equal({"MSG データの整合性に矛盾がありました。 データの取込処理を中止しました。,MSG データの取り込みが完了しました。 伝票件数 = 2",
                      "False::",
                      "True:V1|20261101|1800:000000000001|12345|1500;000000000002|12345|300"},
                     ITBPTests.RunInApp(root, AddressOf JobImport, root).Split(CChar(vbLf)))
    End Sub

End Class
