Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Xunit

''' <summary>016 GarbeZa: センター納入明細書（CSV → 印刷用データセット）</summary>
Public Class GarbeZaTests

    <Fact>
    Public Sub PrintBuildsRowsOfFiveSlipsFromTheShiftJisCsv()
        Dim dir As String = ToolTest.NewTempDir("garbeza")
        Dim info As New IT2ShareInfo.clsShareInfo()
        info.DIR_CHAIN_XSD = dir
        Dim schema As New DataTable("CENTER_DELIVERY_DETAILS")
        For Each c As String In ("CDD_F,CDD_BUYER_CD,CDD_SHIP_DATE,CDD_SELLER_NAME,CDD_SELLER_CD,CDD_DIRCT_DELV_NAME,CDD_SHIP_SYSTEM,CDD_FINL_DELV_CD,CDD_FINL_DELV_NAME," &
                                 "CDD_START_SHIP_NUM,CDD_CATEG,CDD_BOX_QUANT,CDD_TRADE_COUNT,CDD_TRADE_NUMBER1,CDD_TRADE_NUMBER2,CDD_TRADE_NUMBER3,CDD_TRADE_NUMBER4,CDD_TRADE_NUMBER5," &
                                 "CDD_COUNT_ROW,CDD_BOX_QUANT_PAGE,CDD_BOX_QUANT_ALL,CDD_TEWNTYFIVE_F").Split(","c)
            schema.Columns.Add(c)
        Next
        Dim sds As New DataSet("CDD")
        sds.Tables.Add(schema)
        sds.WriteXmlSchema(Path.Combine(dir, "CENTER_DELIVERY_DETAILS.xsd"))
        Dim csv As String = Path.Combine(dir, "in.csv")
        File.WriteAllText(csv,
            "会社コード,0123,年,2026,月,12,日,14,,取引先さま名,東西商事,取引先コード,000123,納入センター,東センター,納品方法,集荷" & vbCrLf &
            "店名,本店,店コード,00001,箱数,3,開始出荷番号,000001,分類,001,伝票番号,100001,100002,100003,100004,100005,100006,100007" & vbCrLf,
            Encoding.GetEncoding("Shift_JIS"))
        'メニュー 73 の画面（clsDLLcontrol）。印刷定義は無いので印刷は失敗し、その前に作られたデータセットを見る
        Using ans As New DialogAnswerer(), f As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(73)
            ToolTest.Ctl(Of TextBox)(f, "InFilePath").Text = csv
            f.GetType.GetMethod("Button1_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, New Object() {Nothing, EventArgs.Empty})
            Assert.Equal(1, ans.Texts.Count)
            Assert.StartsWith("印刷処理に失敗しました", ans.Texts(0))
            Dim printed As DataSet = CType(f.GetType.GetField("ds", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), DataSet)
            Dim rows As DataRowCollection = printed.Tables(0).Rows
            Assert.Equal(2, rows.Count)
            Assert.Equal("東西商事", rows(0)("CDD_SELLER_NAME"))
            Assert.Equal("本店", rows(0)("CDD_FINL_DELV_NAME"))
            Assert.Equal("100005", rows(0)("CDD_TRADE_NUMBER5"))
            Assert.Equal("100006", rows(1)("CDD_TRADE_NUMBER1"))
        End Using
    End Sub

End Class
