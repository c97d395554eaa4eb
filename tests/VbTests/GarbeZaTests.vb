' Runs the menu 73 screen from start to finish without a person at the keyboard. Each test writes
' a Shift_JIS CSV into the work folder and types its path into InFilePath. It then calls the
' private Button1_Click handler by reflection. A DialogAnswerer callback catches the preview form,
' takes its private printOutDataSet and closes it. The assertions check the
' CENTER_DELIVERY_DETAILS table handed to the report and the message texts that the answerer
' collected.
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Xunit

''' <summary>016 GarbeZa: センター納入明細書（CSV → 印刷用データセット）</summary>
Public Class GarbeZaTests

    <Fact>
    Public Sub PrintBuildsRowsOfFiveSlipsFromTheShiftJisCsv()
        Dim info As IT2ShareInfo.clsShareInfo = SampleChain.Start()
        Dim dir As String = info.DIR_WK
        Dim csv As String = Path.Combine(dir, "in.csv")
        ' The first line holds the header pairs (company, date, customer, center, delivery
        ' method). The second line is one shop with seven slip numbers, 100001 to 100007.
        File.WriteAllText(csv,
            "会社コード,0123,年,2026,月,12,日,14,,取引先さま名,東西商事,取引先コード,000123,納入センター,東センター,納品方法,集荷" & vbCrLf &
            "店名,本店,店コード,00001,箱数,3,開始出荷番号,000001,分類,001,伝票番号,100001,100002,100003,100004,100005,100006,100007" & vbCrLf,
            Encoding.GetEncoding("Shift_JIS"))
        'メニュー 73 の画面（clsDLLcontrol）。出荷する帳票設定 CENTER_DELIVERY_DETAILS でプレビューし、帳票に渡したデータセットを見る
        Dim printed As DataSet = Nothing
        Using ans As New DialogAnswerer(), f As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(73)
            ' Closing the preview inside the callback lets Button1_Click return, so the Using
            ' block can go on. Without the close, the test would block on the preview.
            ans.OnForm = Function(p As Form) As Boolean
                             printed = CType(p.GetType.GetField("printOutDataSet", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(p), DataSet)
                             p.Close()
                             Return True
                         End Function
            ToolTest.Ctl(Of TextBox)(f, "InFilePath").Text = csv
            ' The handler is invoked with a Nothing sender and empty event args, the same as a
            ' button click.
            f.GetType.GetMethod("Button1_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, New Object() {Nothing, EventArgs.Empty})
            ' A valid CSV must finish without showing any message.
            Assert.Empty(ans.Texts)
        End Using
        Dim rows As DataRowCollection = printed.Tables("CENTER_DELIVERY_DETAILS").Rows
        ' Seven slips at five per row give two rows: row 0 holds 100001 to 100005, and row 1
        ' starts again at slot 1 with 100006.
        Assert.Equal(2, rows.Count)
        Assert.Equal("東西商事", rows(0)("CDD_SELLER_NAME"))
        Assert.Equal("本店", rows(0)("CDD_FINL_DELV_NAME"))
        Assert.Equal("100005", rows(0)("CDD_TRADE_NUMBER5"))
        Assert.Equal("100006", rows(1)("CDD_TRADE_NUMBER1"))
    End Sub

    <Fact>
    Public Sub BoxTotalsStartAgainAfterAStoppedRun()
        Dim info As IT2ShareInfo.clsShareInfo = SampleChain.Start()
        Dim csv As String = Path.Combine(info.DIR_WK, "in.csv")
        Dim sjis As Encoding = Encoding.GetEncoding("Shift_JIS")
        ' This is a single shop with 3 boxes and one slip. Both runs start from this text.
        Dim good As String = "会社コード,0123,年,2026,月,12,日,14,,取引先さま名,東西商事,取引先コード,000123,納入センター,東センター,納品方法,集荷" & vbCrLf &
            "店名,本店,店コード,00001,箱数,3,開始出荷番号,000001,分類,001,伝票番号,100001" & vbCrLf
        Dim printed As DataSet = Nothing
        Using ans As New DialogAnswerer(), f As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(73)
            ans.OnForm = Function(p As Form) As Boolean
                             printed = CType(p.GetType.GetField("printOutDataSet", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(p), DataSet)
                             p.Close()
                             Return True
                         End Function
            ToolTest.Ctl(Of TextBox)(f, "InFilePath").Text = csv
            ' 1 回目は 2 店目の箱数が数字でなく止まる。その行を消して 2 回目を印刷する
            For Each text As String In {good & "店名,支店,店コード,00002,箱数,x,開始出荷番号,000002,分類,001,伝票番号,100002" & vbCrLf, good}
                File.WriteAllText(csv, text, sjis)
                f.GetType.GetMethod("Button1_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, New Object() {Nothing, EventArgs.Empty})
            Next
            ' Exactly one message over both runs: the first run stops on the box count "x", and
            ' the second run shows nothing.
            Assert.Equal({"【個口】は数値で入力してください。"}, ans.Texts)
        End Using
        ' 頁と全体の箱数合計は 2 回目の 1 店 (3) だけ
        Dim row As DataRow = printed.Tables("CENTER_DELIVERY_DETAILS").Rows(0)
        ' If the stopped run's 3 boxes from 本店 had stayed in the totals, these values would read 6
        ' instead of 3.
        Assert.Equal({"3", "3"}, {CStr(row("CDD_BOX_QUANT_PAGE")), CStr(row("CDD_BOX_QUANT_ALL"))})
    End Sub

End Class
