Imports Xunit

' 046 ITEP マスタ保守 (メニュー ClsITE000): 商品マスタの登録と商品マスタリストのプレビュー (サンプルチェーン 8888)
Public Class ITEPTests

    ' 開いたモーダル画面で act を一度だけ行い (OnLoad の済んだ次の刻みで)、名前 (題名) を控えて閉じる。メッセージは本文を控えて閉じる
    Private Shared Function Driver(ByVal seen As List(Of String), ByVal act As Action(Of Form)) As Timer
        Dim tmr As New Timer With {.Interval = 200}
        Dim pending As Form = Nothing
        AddHandler tmr.Tick, Sub()
                                 Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                 If top Is Nothing OrElse top IsNot pending Then pending = top : Exit Sub
                                 pending = Nothing
                                 If Not top.Name.StartsWith("ClsIT") Then
                                     seen.Add("MSG " & ITFPTests.MsgText(top))
                                 Else
                                     seen.Add(top.Name & ":" & top.Text)
                                     act(top)
                                 End If
                                 top.DialogResult = DialogResult.Cancel
                             End Sub
        tmr.Start()
        Return tmr
    End Function

    ' メニュー (quateRenGM.SetChain) が部品に渡すセッション: 版 (VERSION) と帳票・スキーマの場所 (app/bin から) をチェーンの sysconf から
    Private Shared Function Session(Optional ByVal chain As String = "8888") As ITZP.ClsITZ99Z
        Dim s As ITZP.ClsITZ99Z = IT1PartApp.Session(chain)
        Dim rows As DataRow() = Nothing
        s.p_ITZ09E.GetConfInfo("VERSION", s.p_ITZ09E.p_dsSysConf.Tables(0), rows)
        s.p_strVersion = CStr(rows(0)("VALUE"))
        s.p_ITZ09E.GetConfInfo("DTDPATH", s.p_ITZ09E.p_dsSysConf.Tables(0), rows)
        s.p_strSchemaPath = "..\" & CStr(rows(0)("VALUE"))
        s.p_strReportPath = s.Combine("..\" & s.REPORTFLD, s.p_strChainCD)
        Return s
    End Function

    Private Shared Sub Press(ByVal f As Form, ByVal index As Integer)
        Dim bar As ToolBar = CType(IT1PartApp.Ctl(f, "ctlToolBar"), ToolBar)
        GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, {New ToolBarButtonClickEventArgs(bar.Buttons(index))})
    End Sub

    ' 商品マスタ (Button1 → ClsITE011): JAN を鍵に新規、品名・入数・単価を入れて確定。ITMSHO の列の順のまま 1 行入る
    Private Shared Sub JobItemSave()
        IT1PartApp.Answer(Function()
                              Dim s As ITZP.ClsITZ99Z = Session()
                              Dim seen As New List(Of String)
                              Dim tmr As Timer = Driver(seen, Sub(f)
                                                                  IT1PartApp.Ctl(f, "cbo_KEY1").Text = "4900000000011"
                                                                  Press(f, 1)         ' 新規
                                                                  IT1PartApp.Ctl(f, "cbo_KEY2").Text = "S001"
                                                                  IT1PartApp.Ctl(f, "cbo_KEY3").Text = "H001"
                                                                  IT1PartApp.Ctl(f, "txt_SHO_NM").Text = "りんご"
                                                                  CType(IT1PartApp.Ctl(f, "num_IRISU"), ITYP.ClsITY012).ValueText = 12
                                                                  CType(IT1PartApp.Ctl(f, "num_GEN_TAN"), ITYP.ClsITY012).ValueText = 100
                                                                  CType(IT1PartApp.Ctl(f, "num_BAI_TAN"), ITYP.ClsITY012).ValueText = 150
                                                                  Press(f, 4)         ' 確定
                                                              End Sub)
                              Using menu As New ITEP.ClsITE000(s)
                                  menu.Show()
                                  CType(IT1PartApp.Ctl(menu, "Button1"), Button).PerformClick()
                              End Using
                              tmr.Stop()
                              Dim ds As DataSet = Nothing
                              s.p_ITZ09D.OpenDataSet(ds, "T", "SELECT * FROM ITMSHO")
                              Return String.Join(",", seen) & "|" &
                                     String.Join("/", ds.Tables(0).Rows(0).ItemArray.Take(14).Concat(ds.Tables(0).Rows(0).ItemArray.Skip(23)))
                          End Function)
    End Sub

    <Fact>
    Public Sub ItemMasterSaveWritesOneRowInTheTablesOrder()
        Assert.Equal("ClsITE011:商品マスタ(チェーン) 取引先|8888/111111/4900000000011/S001/H001/りんご////12//100/150/0/0",
                     IT1PartApp.Run(IT1PartApp.Make(""), AddressOf JobItemSave))
    End Sub

    ' NSK のサンプルチェーン 7777 (VERSION NSK、取引先の行あり): メニューのボタン 1-5 が NSK のマスタ (商品 012、会員生協 061、運送店 071、部支所 032、自社 052) を
    ' チェーンの画面設定の題名で開き、メッセージは出ない
    Private Shared Sub JobNskMenu()
        IT1PartApp.Answer(Function()
                              Dim s As ITZP.ClsITZ99Z = Session("7777")
                              Dim seen As New List(Of String)
                              Dim tmr As Timer = Driver(seen, Sub(f)
                                                              End Sub)
                              Using menu As New ITEP.ClsITE000(s)
                                  menu.Show()
                                  For i As Integer = 1 To 5
                                      CType(IT1PartApp.Ctl(menu, "Button" & i), Button).PerformClick()
                                  Next
                              End Using
                              tmr.Stop()
                              Return s.p_strVersion & "|" & String.Join(",", seen)
                          End Function)
    End Sub

    <Fact>
    Public Sub NskMenuOpensTheNskMastersOnTheNskChain()
        Assert.Equal("NSK|ClsITE012:商品マスタ(チェーン) 取引先,ClsITE061:会員生協マスタ(チェーン) 取引先,ClsITE071:運送店マスタ(チェーン) 取引先," &
                     "ClsITE032:部支所マスタ(チェーン) 取引先,ClsITE052:自社マスタ(チェーン) 取引先",
                     IT1PartApp.Run(IT1PartApp.Make("INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('7777', '111111', '取引先', 0);"), AddressOf JobNskMenu))
    End Sub

    ' 商品マスタリスト (Button6): 出荷する帳票 RPTITE012 (sysconf の REPORT / SCHEMA / NAME、app/rpt と app/xsd の 8888、
    ' ページ設定 RptITE012.xml) のプレビューが開く。設定が欠けるとメッセージ (帳票定義・スキーマ・ページ設定の読込失敗) になる
    Private Shared Sub JobItemList()
        IT1PartApp.Answer(Function()
                              Dim root As String = CStr(AppDomain.CurrentDomain.GetData("root"))
                              Dim s As ITZP.ClsITZ99Z = Session()
                              Dim seen As New List(Of String)
                              Dim tmr As Timer = Driver(seen, Sub(f)
                                                              End Sub)
                              IO.Directory.SetCurrentDirectory(IO.Path.Combine(root, "bin"))
                              Try
                                  Using menu As New ITEP.ClsITE000(s)
                                      menu.Show()
                                      CType(IT1PartApp.Ctl(menu, "Button6"), Button).PerformClick()
                                  End Using
                              Finally
                                  IO.Directory.SetCurrentDirectory(IO.Path.GetTempPath())
                              End Try
                              tmr.Stop()
                              Return String.Join(",", seen)
                          End Function)
    End Sub

    <Fact>
    Public Sub ItemListPreviewOpensTheShippedReport()
        Dim root As String = IT1PartApp.Make("INSERT INTO ITMSHO (SHO_SYA_CD, SHO_TRI_CD, SHO_JAN_CD, SHO_SHO_NM, SHO_DEL_F) VALUES ('8888', '111111', '4900000000011', 'りんご', 0);")
        For Each d As String In {"rpt", "xsd"}
            Dim src As String = IO.Path.Combine(IT1PartApp.Repo(), "app", d, "8888")
            IO.Directory.CreateDirectory(IO.Path.Combine(root, d, "8888"))
            For Each f As String In IO.Directory.GetFiles(src)
                IO.File.Copy(f, IO.Path.Combine(root, d, "8888", IO.Path.GetFileName(f)))
            Next
        Next
        Assert.Equal("ClsITZ014:商品マスタリスト", IT1PartApp.Run(root, AddressOf JobItemList))
    End Sub

End Class
