Imports System.IO
Imports Xunit

' 037 ITOPKP: メニュー ClsITOPKP000 (1 買掛データ受信 011 / 2 支払案内書 021) と、買掛データ TPAFMT の取込 (ClsITOPKP013)
Public Class ITOPKPTests
    Inherits IT1AppTest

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
        ITOP8.Screens(root, "ITOPKP", "ITOPKP01", "ITOPKP021")
        Assert.Equal("ClsITOPKP011,ClsITOPKP021", ITBPTests.RunInApp(root, AddressOf JobMenu, root))
    End Sub

    ' 取込: 伝票ヘッダ (D) が一覧に、明細 (M: 先頭 4 桁 + 35 桁の組が 7 つ、0 の組は飛ばす) が明細1 に入る。
    ' 取引先がチェーンの取引先マスタに無ければ、整合性の誤りとして何も入れない
    Private Shared Sub JobImport()
        ITOP8.Answer(Function(seen)
                         Dim ito As ITOP.ClsITO99Z = Nothing
                         Dim s As ITZP.ClsITZ99Z = ITOP8.Session(ito)
                         ITOP8.Exec(s, "INSERT INTO ITMTRI (TRI_SYA_CD,TRI_TRI_CD,TRI_TRI_NM,TRI_DEL_F) VALUES ('C1','V1','取引先',0)")
                         Dim out As New List(Of String)
                         For Each tri As String In {"V9      ", "V1      "}
                             Dim file As String = Path.Combine(ITOP8.Root(), "wk", "tpa.dt2")
                             Dim blocks As String = "000000000001" & "12345" & "20261201" & "0000001500" &
                                                    "000000000002" & "12345" & "20261202" & "0000000300" & New String("0"c, 35 * 5)
                             IO.File.WriteAllLines(file, {"D" & tri & "1" & "20261101" & "20261130" & "0000001800",
                                                          "M" & "0001" & blocks}, Text.Encoding.GetEncoding("Shift_JIS"))
                             Dim imp As New ITOPKP.ClsITOPKP013(s, ito)
                             imp.p_strFileID = "TPAFMT"
                             imp.p_strFormat = "FIXED"
                             imp.p_strFilePath = file
                             out.Add(imp.ImportData() & ":" & ITOP8.Query(s, "SELECT TWL_TRI_CD, TWL_PAY_BEGI_DATE, TWL_CUR_PAY_FIX_AMT FROM TALDEBEX_PAYMENT_LIST") & ":" &
                                     ITOP8.Query(s, "SELECT TWD1_DEN_NO, TWD1_TENPO_CD, TWD1_SIIRE_AMT FROM TALDEBEX_PAYMENT_DETAILS1 ORDER BY TWD1_DEN_NO"))
                         Next
                         Return String.Join(",", seen) & vbLf & String.Join(vbLf, out)
                     End Function)
    End Sub

    <Fact>
    Public Sub ImportStoresThePaymentListAfterTheCheck()
        Dim root As String = MakeApp("1")
        ITOP8.Fmt(root, "TPAFMT", 250, {"DH=D", "DM=M"}, 1)
        ITOP8.Layout(root, "TPARLDH", "D", {({"TWL_TRI_CD", "X", "8"}), ({"TWL_HOUJIN_KBN", "X", "1"}), ({"TWL_PAY_BEGI_DATE", "X", "8"}),
                                          ({"TWL_PAY_END_DATE", "X", "8"}), ({"TWL_CUR_PAY_FIX_AMT", "9", "10"})})
        ITOP8.Layout(root, "TPARLDM", "M", {({"TWD1_REC_AREA_CD", "X", "4"}), ({"TWD1_DEN_NO", "X", "12"}), ({"TWD1_TENPO_CD", "X", "5"}),
                                          ({"TWD1_DEN_DATE", "X", "8"}), ({"TWD1_SIIRE_AMT", "9", "10"})})
        Assert.Equal({"MSG データの整合性に矛盾がありました。 データの取込処理を中止しました。,MSG データの取り込みが完了しました。 伝票件数 = 2",
                      "False::",
                      "True:V1|20261101|1800:000000000001|12345|1500;000000000002|12345|300"},
                     ITBPTests.RunInApp(root, AddressOf JobImport, root).Split(CChar(vbLf)))
    End Sub

End Class
