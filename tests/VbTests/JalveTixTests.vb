Imports System.IO
Imports System.Reflection
Imports Xunit

' 034 JalveTix: 発注予定一覧（メニュー 74）・週間発注書（75）の印刷と発注予定データ出力（76）、出荷するサンプルチェーン 9999 で
Public Class JalveTixTests

    ' 発注予定: 納品予定開始日 2026/12/02（水）に本店（1 便、水曜納品）と駅前店（2 便、木曜納品）、翌週に本店、他社の 1 件
    Private Shared Function OrderPlanChain(Optional ByVal bms As Integer = 7) As IT2ShareInfo.clsShareInfo
        ' bms is handed to SampleChain.Start; the menu tests use the default 7 and
        ' OrderPlanMenusOpenOnAClassicChain passes 0.
        Dim info As IT2ShareInfo.clsShareInfo = SampleChain.Start(bms)
        Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("ORDERPLAN")
        Assert.True(eng.engineStart(True), eng.ERR_MSG)
        ' Each string fills the first seven columns and the statement appends the same chain,
        ' seller, seller name and creation date; P4 belongs to user 002 and P3 starts a week after
        ' P1 and P2, so neither falls in the range the tests select.
        For Each v As String In {"'P1','001','20261202','101','本店','01','10,L,青森,3,特売'", "'P2','001','20261202','102','駅前店','02','10,L,青森,4,'",
                                 "'P3','001','20261209','101','本店','01',''", "'P4','002','20261216','201','他社店','01',''"}
            Assert.Equal(0, eng.executeSQL("INSERT INTO ORDER_PLAN_LIST (OPL_INDEX,OPL_USER_CD,OPL_SCHEDULED_START_DATE,OPL_FINL_DELV_CD,OPL_FINL_DELV_NAME,OPL_DELV_SERVICE_CD,OPL_FREE," &
                                           "OPL_CHAIN_CD,OPL_SELLER_CD,OPL_SELLER_NAME,OPL_DATA_CREATE_DATE) VALUES (" & v & ",'9999','S01','青果部','20261130')"))
        Next
        ' Quantities are 5 and 3 for P1, 2 for P2, 9 for P3 and 99 for P4, so only three lines (5,
        ' 3, 2) belong to the selected start date, the row count both print screens are expected
        ' to show.
        For Each v As String In {"'P1',1,'I01','りんご','ﾘﾝｺﾞ','CS',10,1234.5,198,5", "'P1',2,'I02','みかん','ﾐｶﾝ','PC',1,80,120,3",
                                 "'P2',1,'I01','りんご','ﾘﾝｺﾞ','CS',10,1234.5,198,2", "'P3',1,'I01','りんご','ﾘﾝｺﾞ','CS',10,1234.5,198,9", "'P4',1,'I01','りんご','ﾘﾝｺﾞ','CS',10,1234.5,198,99"}
            Assert.Equal(0, eng.executeSQL("INSERT INTO ORDER_PLAN_DETAILS (OPD_INDEX,OPD_LINE_NO,OPD_ORDER_ITEM_CD,OPD_ITEM_NAME,OPD_ITEM_SPEC_KANA,OPD_ORDER_UNIT_CD,OPD_ORDER_UNIT,OPD_ORIGNL_PRICE,OPD_SELL_PRICE,OPD_ORDER_QUANT) VALUES (" & v & ")"))
        Next
        Return info
    End Function

    ' 印刷条件の画面をメニューから開き、納品予定開始日 2026/12/02 でプレビューする。帳票に渡したデータセットを返す
    Private Shared Function PreviewFromMenu(ByVal info As IT2ShareInfo.clsShareInfo, ByVal menuNo As Integer, ByRef screenRows As Integer) As DataTable
        Dim printed As DataSet = Nothing
        Using ans As New DialogAnswerer(), frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(menuNo)
            ' When the preview window appears, its non-public printOutDataSet is read by
            ' reflection before the window is closed, so the test sees exactly the data handed to
            ' the report.
            ans.OnForm = Function(f As Form) As Boolean
                             printed = CType(f.GetType.GetField("printOutDataSet", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), DataSet)
                             f.Close()
                             Return True
                         End Function
            ' Typed as Object so outPint and ParentDs, which Form does not declare, are reached by
            ' late binding.
            Dim screen As Object = frm
            Dim loaded As Boolean = False
            ' Attached before Show so the flag proves the Load event actually fired.
            AddHandler frm.Load, Sub() loaded = True
            frm.Show()
            Application.DoEvents()
            Assert.Empty(ans.Texts)
            Assert.True(loaded)
            ToolTest.Ctl(Of TextBox)(frm, "txtWhere1").Text = "20261202"
            ToolTest.Ctl(Of TextBox)(frm, "txtWhere2").Text = "20261202"
            screen.outPint(1)
            Assert.Empty(ans.Texts)
            ' screenRows comes from the screen's own ParentDs and is returned ByRef, separate from
            ' the report dataset, so both sides can be checked.
            screenRows = CType(screen.ParentDs, DataSet).Tables(0).Rows.Count
        End Using
        Assert.NotNull(printed)
        Return printed.Tables(0)
    End Function

    ' 発注予定一覧：期間の自社の発注予定を明細ごとに帳票の列へ写してプレビューする
    <Fact>
    Public Sub Menu74PreviewsThePlanLinesOfThePeriod()
        Dim info As IT2ShareInfo.clsShareInfo = OrderPlanChain()
        Dim n As Integer
        Dim rows As DataTable = PreviewFromMenu(info, 74, n)
        Assert.Equal(3, n)
        ' The three in-range lines, by delivery code then item: 101 with I01 (5) and I02 (3), then
        ' 102 with I01 (2).
        Assert.Equal(New String() {"101:I01:5", "101:I02:3", "102:I01:2"},
                     rows.Rows.Cast(Of DataRow).Select(Function(r) r("FINL_DELV_CD").ToString & ":" & r("ITEM_CD").ToString & ":" & r("ORDER_QUANT").ToString).ToArray())
        Assert.Equal("りんご", rows.Rows(0)("ITEM_NAME"))
    End Sub

    ' 週間発注書：商品ごとに 1 行、店（列）× 納品日（開始日からの 7 日、曜日コードは OPL_FREE の 4 つ目）の数量、便ごとと店ごとの計
    <Fact>
    Public Sub Menu75PreviewsTheWeeklySheetByStoreAndDay()
        Dim info As IT2ShareInfo.clsShareInfo = OrderPlanChain()
        Dim n As Integer
        Dim rows As DataTable = PreviewFromMenu(info, 75, n)
        Assert.Equal(3, n)
        ' Three detail lines collapse into two rows, one per item.
        Assert.Equal(2, rows.Rows.Count)
        Dim apple As DataRow = rows.Rows(0)
        ' For the apple row the two store columns carry 101 and 102, the day columns 水 and 木, unit
        ' CS is shown as ケース, and the price 1234.5 is spread over ORIGNL_PRICE_2 to _4 as 1, 234
        ' and 5.
        Assert.Equal(New String() {"I01", "101", "102", "水", "木", "2", "ケース", "1", "234", "5"},
                     New String() {"OPD_ORDER_ITEM_CD", "FINL_DELV_NAME_1", "FINL_DELV_NAME_2", "WEEK_DAY_1", "WEEK_DAY_2", "DELV_DATE_1", "OPD_ORDER_UNIT_CD",
                                   "ORIGNL_PRICE_2", "ORIGNL_PRICE_3", "ORIGNL_PRICE_4"}.Select(Function(c) apple(c).ToString).ToArray())
        ' The apple's 5 at 本店 and 2 at 駅前店 repeat in the per-service and per-store totals, since
        ' each store has a single line; a pairing with no plan, such as ORDER_QUANT_1_2, stays
        ' DBNull rather than 0.
        Assert.Equal(New Decimal() {5, 2, 5, 2, 5, 2, 5, 2}, New String() {"ORDER_QUANT_1_1", "ORDER_QUANT_2_2", "BIN_CALC_1_1", "BIN_CALC_2_2",
                                                                         "BIN_WEEK_CALC_1", "BIN_WEEK_CALC_2", "WEEK_FINL_DELV_CALC_1", "WEEK_FINL_DELV_CALC_2"}.Select(Function(c) CDec(apple(c))).ToArray())
        Assert.True(IsDBNull(apple("ORDER_QUANT_1_2")))
        Assert.Equal("I02", rows.Rows(1)("OPD_ORDER_ITEM_CD"))
        Assert.Equal(3D, CDec(rows.Rows(1)("ORDER_QUANT_1_1")))
    End Sub

    ' 発注予定データ出力：納品予定開始日の選択肢は自社の分、選んだ期間の明細を OPL のレイアウトで 1 明細 1 行に出す
    <Fact>
    Public Sub Menu76ExportsThePlanLinesOfTheChosenDates()
        Dim info As IT2ShareInfo.clsShareInfo = OrderPlanChain()
        Dim out As String = Path.Combine(info.DIR_WK, "opl.csv")
        Using ans As New DialogAnswerer(), frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(76)
            frm.Show()
            Application.DoEvents()
            Assert.Empty(ans.Texts)
            Assert.Equal("発注予定データ出力", frm.Text)
            Dim from As ComboBox = ToolTest.Ctl(Of ComboBox)(frm, "cboWhere11")
            ' The start-date choices begin with an empty entry and list only user 001's dates,
            ' newest first; P4's date is absent.
            Assert.Equal(New String() {"", "20261209", "20261202"}, from.Items.Cast(Of Object).Select(Function(o) o.ToString).ToArray())
            from.Text = "20261202"
            ToolTest.Ctl(Of ComboBox)(frm, "cboWhere12").Text = "20261202"
            ToolTest.Ctl(Of TextBox)(frm, "txtOutPath").Text = out
            ToolTest.Ctl(Of Button)(frm, "Button1").PerformClick()
            Application.DoEvents()
            Assert.Equal(New String() {"ファイル出力が完了しました"}, ans.Texts.ToArray())
        End Using
        ' Text fields are quoted and numbers are not; P3's line is excluded by the chosen dates,
        ' leaving P1's two lines and then P2's one.
        Assert.Equal(New String() {"""20261202"",""101"",""本店"",""01"",""I01"",""りんご"",""ﾘﾝｺﾞ"",10,1234.5,198,5",
                                   """20261202"",""101"",""本店"",""01"",""I02"",""みかん"",""ﾐｶﾝ"",1,80,120,3",
                                   """20261202"",""102"",""駅前店"",""02"",""I01"",""りんご"",""ﾘﾝｺﾞ"",10,1234.5,198,2"},
                     File.ReadAllLines(out, System.Text.Encoding.GetEncoding("Shift_JIS")))
    End Sub

    ' 非 V7 のチェーンでも 74 / 75 / 76 は同じ画面（MenuTable の列は一つ）で開く
    <Fact>
    Public Sub OrderPlanMenusOpenOnAClassicChain()
        Dim info As IT2ShareInfo.clsShareInfo = OrderPlanChain(0)
        ' Anonymous objects pair each menu number with the title its screen must show.
        For Each c In {New With {.Menu = 74, .Title = "発注予定一覧出力"}, New With {.Menu = 75, .Title = "週間発注書出力"}, New With {.Menu = 76, .Title = "発注予定データ出力"}}
            Using ans As New DialogAnswerer(), frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(c.Menu)
                frm.Show()
                Application.DoEvents()
                Assert.Empty(ans.Texts)
                Assert.Equal(c.Title, frm.Text)
            End Using
        Next
    End Sub

End Class
