' Exports seeded slip headers and lines through the two data-output forms in a temporary app copy
' and compares the fixed-length files they write. JobExport opens each form with a session that
' suppresses the completion message. It records the date list, picks one date, points the path box
' at a file under root, clicks submit and reads the file back as Shift_JIS. Two further jobs pass
' record lists to ITOPTestApp.WriteMixedRecords on the detail form and compare the text it
' returns.
Imports System.IO
Imports Xunit

' 047 ITHP データ出力: メニュー ClsITH000 から納品データ出力 (ClsITH072) / 明細出力 (ClsITH071) を開き、固定長ファイルを書く
Public Class ITHPTests

    ''' <summary>
    ''' Two headers whose DNH_TNH_DT values fall on different days, two lines under DEN00001 and one
    ''' under DEN00009, all with chain 8888 and vendor 111111 to match the session.
    ''' </summary>
    Private Const Slips As String =
        "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_TNH_DT, DNH_ADD_KBN, DNH_DEL_F) VALUES ('8888', '111111', 'B', 'G', 'M', 20260110, 'DEN00001', 0, 20260105, 0, 0);" & vbLf &
        "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_TNH_DT, DNH_ADD_KBN, DNH_DEL_F) VALUES ('8888', '111111', 'B', 'G', 'M', 20260111, 'DEN00009', 0, 20260106, 0, 0);" & vbLf &
        "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_TRI_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_JAN_CD, DNM_SU, DNM_HTN_SU, DNM_TEI_HTN, DNM_TEI_SU, DNM_TEI_GNK, DNM_TEI_BIK, DNM_GEN_GAK, DNM_BAI_GAK, DNM_DEL_F) VALUES ('8888', '111111', 'B', 'G', 'M', 20260110, 'DEN00001', 0, 1, '4901234567894', 12, 1, 1, 12, 1200, 1500, 1200, 1500, 0);" & vbLf &
        "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_TRI_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_JAN_CD, DNM_SU, DNM_HTN_SU, DNM_TEI_HTN, DNM_TEI_SU, DNM_TEI_GNK, DNM_TEI_BIK, DNM_GEN_GAK, DNM_BAI_GAK, DNM_DEL_F) VALUES ('8888', '111111', 'B', 'G', 'M', 20260110, 'DEN00001', 0, 2, '4909876543210', 3, 0, 0, 3, 300, 400, 300, 400, 0);" & vbLf &
        "INSERT INTO ITTDNM (DNM_SYA_CD, DNM_TRI_CD, DNM_BST_CD, DNM_GRP_CD, DNM_MSE_CD, DNM_NOU_DT, DNM_DEN_NO, DNM_DEN_EDA, DNM_GYO_NO, DNM_JAN_CD, DNM_SU, DNM_HTN_SU, DNM_TEI_HTN, DNM_TEI_SU, DNM_TEI_GNK, DNM_TEI_BIK, DNM_GEN_GAK, DNM_BAI_GAK, DNM_DEL_F) VALUES ('8888', '111111', 'B', 'G', 'M', 20260111, 'DEN00009', 0, 1, '4900000000000', 1, 0, 0, 1, 100, 150, 100, 150, 0);" & vbLf

    ' メニューのボタンが開く二つの画面 (Button1 = 072, Button2 = 071) で 2026/01/05 を選んで出力する
    Private Shared Sub JobExport()
        IT1PartApp.Answer(Function()
                              ' Set by Run before the job starts, so the output files land inside
                              ' the temp root that Run deletes afterwards.
                              Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                              Dim s As ITZP.ClsITZ99Z = IT1PartApp.Session()
                              s.blnITTMR = True   ' 完了メッセージを出さない
                              Dim r As New List(Of String)
                              ' Casting one element to Form makes the array literal's element type
                              ' Form, so both screens go through the same loop body.
                              For Each f As Form In {New ITHP.ClsITH072(s, New ITHP.ClsITH099), CType(New ITHP.ClsITH071(s, New ITHP.ClsITH099), Form)}
                                  f.Show()
                                  ' Naming the file after f.Name gives each form its own output
                                  ' file.
                                  Dim file As String = Path.Combine(root, f.Name & ".txt")
                                  Dim cbo As ComboBox = CType(IT1PartApp.Ctl(f, "cboSyoriDate"), ComboBox)
                                  ' The expected text has a comma right after the colon, so the
                                  ' first combo item is blank; Trim only touches the ends of the
                                  ' joined string.
                                  r.Add(f.Text & ":" & String.Join(",", cbo.Items.Cast(Of Object)).Trim())
                                  cbo.SelectedItem = "2026/01/05"
                                  IT1PartApp.Ctl(f, "txtpath").Text = file
                                  ' PerformClick runs the submit handler on this thread before
                                  ' returning, so the file is complete when it is read on the next
                                  ' line.
                                  CType(IT1PartApp.Ctl(f, "btnSubmit"), Button).PerformClick()
                                  ' Each CRLF becomes "/", which is why every record in the
                                  ' expected string ends with "/".
                                  r.Add(IO.File.ReadAllText(file, Text.Encoding.GetEncoding("Shift_JIS")).Replace(vbCrLf, "/"))
                                  f.Close()
                              Next
                              Return String.Join("|", r)
                          End Function)
    End Sub

    <Fact>
    Public Sub ExportsTheSlipsOfTheChosenDate()
        Dim root As String = IT1PartApp.Make(Slips)
        ' 072: 伝票ヘッダ D (伝票番号, 明細件数) と明細 M (行番号, JAN, 数量); 071: 明細だけ。2026/01/06 の伝票は出ない
        Dim pad As String = New String(" "c, 20)
        ' The D record for DEN00001 carries line count 002, and the M records carry line numbers
        ' 01 and 02, the JAN and the quantity in four digits (12 becomes 0012), each padded with
        ' 20 spaces.
        Assert.Equal("納品データ出力(チェーン) 取引先:,2026/01/06,2026/01/05|DDEN00001002" & pad & "        /M0149012345678940012" & pad & "/M0249098765432100003" & pad & "/|" &
                     "納品明細データ出力(チェーン) 取引先:,2026/01/06,2026/01/05|M0149012345678940012" & pad & "/M0249098765432100003" & pad & "/",
                     IT1PartApp.Run(root, AddressOf JobExport))
    End Sub

    ' 明細のない伝票ヘッダ (DEN00002) が前の伝票に続くとき、その D の明細件数は前の伝票の 002 でなく 000
    <Fact>
    Public Sub ASlipWithoutLinesGetsNoTotalsOfThePreviousSlip()
        ' DEN00002 shares DEN00001's delivery and processing dates but has no ITTDNM rows.
        Dim root As String = IT1PartApp.Make(Slips & "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_BST_CD, DNH_GRP_CD, DNH_MSE_CD, DNH_NOU_DT, DNH_DEN_NO, DNH_DEN_EDA, DNH_TNH_DT, DNH_ADD_KBN, DNH_DEL_F) VALUES ('8888', '111111', 'B', 'G', 'M', 20260110, 'DEN00002', 0, 20260105, 0, 0);" & vbLf)
        ' The trailing space pins the end of the count field, so a count such as 0002 would not
        ' match.
        Assert.Contains("/DDEN00002000 ", IT1PartApp.Run(root, AddressOf JobExport))
    End Sub

    ' 明細出力 (071) の固定長 (LP_WriteRecords): 混在可のレコードは、何も溜まっていなければ基本長ちょうどのものも基本長を越えるもの (基本長で切る) もそれぞれ 1 行に書く
    Private Shared Sub JobMixedRecordsOfTheBaseLength()
        ' Using disposes the form even when WriteMixedRecords throws, and Answer then records the
        ' error text.
        IT1PartApp.Answer(Function()
                              Using f As Form = New ITHP.ClsITH071(IT1PartApp.Session(), New ITHP.ClsITH099)
                                  Return ITOPTestApp.WriteMixedRecords(f, {"ABCD", "EFGHI", "J"})
                              End Using
                          End Function)
    End Sub

    <Fact>
    Public Sub MixedRecordsOfTheBaseLengthWithNothingPendingAreWritten()
        Assert.Equal("ABCD/EFGH/+J", IT1PartApp.Run(IT1PartApp.Make(""), AddressOf JobMixedRecordsOfTheBaseLength))
    End Sub

    ' 明細出力 (071) の固定長 (LP_WriteRecords): 混在不可の複数レコードは、何も溜まっていなければ基本長ちょうどのものも越えるもの (基本長で切る) も 1 行に書き、
    ' 溜まった分と合わせて越えるなら溜まった分を書いて新しいレコードを残す
    Private Shared Sub JobMultiRecords()
        IT1PartApp.Answer(Function()
                              Using f As Form = New ITHP.ClsITH071(IT1PartApp.Session(), New ITHP.ClsITH099)
                                  ' The third argument True is the only difference from the
                                  ' mixed-record job.
                                  Return ITOPTestApp.WriteMixedRecords(f, {"ABCD", "EFGHI", "J", "KLMN"}, True)
                              End Using
                          End Function)
    End Sub

    <Fact>
    Public Sub MultiRecordsOfTheBaseLengthAndPastItAreAllWritten()
        ' J is pending alone when KLMN arrives; together they would pass four characters, so J is
        ' written padded to "J   " and KLMN is left pending.
        Assert.Equal("ABCD/EFGH/J   /+KLMN", IT1PartApp.Run(IT1PartApp.Make(""), AddressOf JobMultiRecords))
    End Sub

End Class
