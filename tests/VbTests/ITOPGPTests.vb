' Drives the export form ClsITOPGP021 for four record kinds and checks the fixed-length lines it
' writes. Each Job sub passes SQL inserts and a radio-button name to Export inside ITOP8.Answer.
' Export opens a session, runs the inserts, sets the date range and output path on the form,
' clicks submit and reads the file back. Each Fact runs its job through ITBPTests.RunInApp on a
' root from MakeApp and splits the result on LF, so element 0 is the joined messages and the rest
' are masked records.
Imports System.IO
Imports Xunit

' 030 ITOPGP: 連携データ作成 (ClsITOPGP021)。受領を選ぶと、範囲の受領が 128 桁の固定長 (区分 N) で 1 行ずつ出る
Public Class ITOPGPTests
    Inherits IT1AppTest

    ' 行を足し、区分の radio を選んで 12/1 - 12/10 を出力する。出たメッセージと、作成日時 (14 桁) を伏せた行
    Private Shared Function Export(ByVal seen As List(Of String), ByVal radio As String, ByVal ParamArray inserts() As String) As String
        Dim ito As ITOP.ClsITO99Z = Nothing
        Dim s As ITZP.ClsITZ99Z = ITOP8.Session(ito)
        ' The inserts run before the form is constructed, so the rows are in place before the form
        ' is opened or submitted.
        ITOP8.Exec(s, inserts)
        Dim file As String = Path.Combine(ITOP8.Root(), "wk", "gp.txt")
        Using frm As New ITOPGP.ClsITOPGP021(s, ito)
            frm.Show()
            ' Controls.Find searches nested containers, and indexing (0) throws when no control
            ' has that name, so a renamed control fails the test here.
            CType(frm.Controls.Find(radio, True)(0), RadioButton).Checked = True
            ' The range runs from day 1 to day 10 of the month. JobExport's third row, on day 15,
            ' is meant to fall outside it.
            CType(frm.Controls.Find("dtp_NOU_ST", True)(0), DateTimePicker).Value = #12/1/2026#
            CType(frm.Controls.Find("dtp_NOU_end", True)(0), DateTimePicker).Value = #12/10/2026#
            frm.Controls.Find("txtpath", True)(0).Text = file
            ' PerformClick raises Click on this thread, and the file is read only after the Using
            ' block has closed and disposed the form.
            CType(frm.Controls.Find("btnSubmit", True)(0), Button).PerformClick()
            frm.Close()
        End Using
        ' Keeps characters 0–2, replaces characters 3–16 (the 14-digit stamp) with one '*', and
        ' keeps the rest. A 128-character record therefore reads back as 3 + 1 + 111 = 115
        ' characters.
        Return String.Join(",", seen) & vbLf &
               String.Join(vbLf, IO.File.ReadAllLines(file, Text.Encoding.GetEncoding("Shift_JIS")).Select(Function(l) l.Substring(0, 3) & "*" & l.Substring(17)))
    End Function

    Private Shared Sub JobExport()
        ' Only the first of the three rows should reach the file, because the second has JRH_DEL_F
        ' = 1 and the third is dated past the range end. The two-element expectation pins this
        ' down.
        Dim ins As String = "INSERT INTO ITTJRH (JRH_DAT_KBN,JRH_SYA_CD,JRH_MSE_CD,JRH_TRI_CD,JRH_NOU_DT,JRH_DEN_NO,JRH_MSE_NM,JRH_BUN_CD,JRH_DEN_KBN,JRH_DEN_SYU,JRH_TRI_NM,JRH_GEN_KEI,JRH_DEL_F) VALUES "
        ITOP8.Answer(Function(seen) Export(seen, "rbo_Jyuryo",
                                           ins & "('1','8888','12','V1',20261201,'4567','SHOP1','7','1','A','VENDOR',1200,0)",
                                           ins & "('1','8888','12','V1',20261202,'4568','SHOP1','7','1','A','VENDOR',50,1)",
                                           ins & "('1','8888','12','V1',20261215,'4569','SHOP1','7','1','A','VENDOR',70,0)"))
    End Sub

    <Fact>
    Public Sub ExportWritesReceiptsAsFixedRecords()
        ' The single record carries slip 4567 zero-padded to 000004567 and the cost total 1200 as
        ' 00001200.
        Dim root As String = MakeApp("1")
        ' 区分 N、データ区分、No、伝票番号、社・店・部門・伝票区分 (0 詰め)、伝票種別、納品日、取引先、名称、原価計 (8 桁)
        Assert.Equal({"MSG データ出力しました",
                      "N 1*00001000004567888800012000701A 2026120100000000000000V1VENDOR              SHOP1          00001200             "},
                     ITBPTests.RunInApp(root, AddressOf JobExport, root).Split(CChar(vbLf)))
    End Sub

    ' 支払を選ぶと区分 O の行。伝票番号が桁いっぱいの 9 文字でもその番号のまま出る
    Private Shared Sub JobExportPayment()
        ' The header, period row and detail row share company 8888, vendor V1 and one period. The
        ' detail's slip number '123456789' fills all nine digits, so no zero padding is added.
        ITOP8.Answer(Function(seen) Export(seen, "rbo_Shiharai",
                                           "INSERT INTO ITTSHH (SHH_DAT_KBN,SHH_SYA_CD,SHH_TRI_CD,SHH_KIKAN_ST,SHH_KIKAN_ED,SHH_DEL_F) VALUES ('1','8888','V1',20261101,20261130,0)",
                                           "INSERT INTO ITTSHT (SHT_SYA_CD,SHT_TRI_CD,SHT_KIKAN_ST,SHT_KIKAN_ED,SHT_REC_REN,SHT_SIME_DT,SHT_SH_DT) VALUES ('8888','V1',20261101,20261130,'1',20261130,20261205)",
                                           "INSERT INTO ITTSHM (SHM_SYA_CD,SHM_TRI_CD,SHM_KIKAN_ST,SHM_KIKAN_ED,SHM_MSE_CD,SHM_BUN_CD,SHM_DEN_NO,SHM_DEN_SYU,SHM_KEN_DT,SHM_SHN_CD,SHM_SH_NAIYO,SHM_SH_GAK,SHM_SH_SGN,SHM_SHO_GAK,SHM_SHO_SGN,SHM_TEKI_MEI) VALUES ('8888','V1',20261101,20261130,'12','7','123456789','A',20261203,'01','GOODS',1000,'+',100,'+','NOTE')"))
    End Sub

    <Fact>
    Public Sub ExportWritesANineCharacterPaymentSlipNumberAsItIs()
        Dim root As String = MakeApp("1")
        Dim lines As String() = ITBPTests.RunInApp(root, AddressOf JobExportPayment, root).Split(CChar(vbLf))
        Assert.Equal("MSG データ出力しました", lines(0))
        ' 区分 O、データ区分、No、社、取引先、連番、期間、返品基準日・御礼率・御礼金額 (空白)、締日、出荷日、検収日、店、伝票種別の次が伝票番号 (9 桁)
        Assert.StartsWith("O1 *000018888000000V1000012026110120261130", lines(1))
        ' Characters 105–106 hold slip type A and its blank pad, and 107–115 hold the nine-digit
        ' slip number unchanged.
        Assert.Equal("A 123456789", lines(1).Substring(105, 11))
    End Sub

    ' 発注を選ぶと、明細の無い伝票ヘッダ (明細の列が空の行) は行を出さない
    Private Shared Sub JobExportOrderWithoutLines()
        ' Only an ITTDNH header is inserted and no ITTDNM line, so there is nothing to write.
        ITOP8.Answer(Function(seen) Export(seen, "rbo_Hatyu",
                                           "INSERT INTO ITTDNH (DNH_DAT_KBN,DNH_SYA_CD,DNH_TRI_CD,DNH_MSE_CD,DNH_NOU_DT,DNH_DEN_NO,DNH_BUN_CD,DNH_DEN_KBN,DNH_HAT_DT,DNH_BIN,DNH_FIL_CHR1,DNH_DEL_F) VALUES ('1','8888','V1','12',20261203,'4567','7','1',20261201,'1','A',0)"))
    End Sub

    <Fact>
    Public Sub ExportSkipsAnOrderWithoutLines()
        Dim root As String = MakeApp("1")
        ' With an empty file the joined lines are empty, so the whole result is the message
        ' followed by one LF.
        Assert.Equal("MSG データ出力しました" & vbLf, ITBPTests.RunInApp(root, AddressOf JobExportOrderWithoutLines, root))
    End Sub

    ' 返品を選ぶと区分 M の行。同じ返品日に二つの店 (11 と 12) が同じ伝票番号 4567 の返品を出していても、どちらの明細も出る
    Private Shared Sub JobExportReturnsOfTwoStores()
        Dim hph As String = "INSERT INTO ITTHPH (HPH_DAT_KBN,HPH_SYA_CD,HPH_MSE_CD,HPH_TRI_CD,HPH_HEN_DT,HPH_DEN_NO,HPH_BUN_CD,HPH_DEN_KBN,HPH_DEN_SYU,HPH_RIYU_CD,HPH_DEL_F) VALUES "
        Dim hpm As String = "INSERT INTO ITTHPM (HPM_SYA_CD,HPM_MSE_CD,HPM_TRI_CD,HPM_HEN_DT,HPM_DEN_NO,HPM_GYO_NO,HPM_JAN_CD,HPM_SHO_NM,HPM_SHO_KKK,HPM_RTN_SU,HPM_RTN_JURYO,HPM_GEN_TAN,HPM_GEN_GAK) VALUES "
        ITOP8.Answer(Function(seen) Export(seen, "rbo_Henpin",
                                           hph & "('1','8888','11','V1',20261203,'4567','7','1','A','01',0)",
                                           hph & "('1','8888','12','V1',20261203,'4567','7','1','A','01',0)",
                                           hpm & "('8888','11','V1',20261203,'4567',1,'4901234567894','GOODS','S',2,1,100,200)",
                                           hpm & "('8888','12','V1',20261203,'4567',1,'4901234567887','GOODS','S',3,1,100,300)"))
    End Sub

    <Fact>
    Public Sub ExportWritesTheReturnsOfTwoStoresWithTheSameSlipNumber()
        Dim root As String = MakeApp("1")
        Dim lines As String() = ITBPTests.RunInApp(root, AddressOf JobExportReturnsOfTwoStores, root).Split(CChar(vbLf))
        ' 行ごとに社・店、伝票番号、商品コード: 店 11 の明細の次に店 12 の明細
        Assert.Equal({"MSG データ出力しました", "888800011/000004567/4901234567894", "888800012/000004567/4901234567887"},
                     lines.Select(Function(l) If(l.StartsWith("M "), l.Substring(9, 9) & "/" & l.Substring(54, 9) & "/" & l.Substring(66, 13), l)).ToArray())
    End Sub

End Class
