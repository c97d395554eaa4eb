' Checks how CaldaLio print screens apply saved print settings. The probe subclasses expose the
' PrintOptions of the ReportDocument behind the inherited crv viewer. The tests write PRINTSETTING
' entries keyed by report id with clsGeneralXml, call PrepareReport, and compare the options. One
' test drives menu 570 through IT2DLLctl against a copied CKORDER database. Another runs a
' temporary cupsd and performs the printer selection in a separate AppDomain on its own thread.
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Xunit

Public Class CaldaLioTests

    ' プレビュー画面のビューアが持つレポートの印刷設定を見るための派生クラス
    Private Class PreviewProbe
        Inherits CaldaLio.clsPrint
        Public Sub New(ds As DataSet, rpt As String, setting As String, id As String)
            MyBase.New(ds, rpt, setting, id)
        End Sub
        Public ReadOnly Property Options As PrintOptions
            Get
                ' Tests read this only after PrepareReport has returned True.
                Return CType(crv.ReportSource, ReportDocument).PrintOptions
            End Get
        End Property
    End Class

    <Fact>
    Public Sub PrepareReportAppliesTheSavedSettingsOfItsReportOnly()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        Directory.CreateDirectory(dir)
        Dim rpt As String = Path.Combine(dir, "R1.rpt")
        ' The rpt file holds only the text "R1", yet PrepareReport is expected to return True with
        ' it.
        File.WriteAllText(rpt, "R1")
        Dim setting As String = Path.Combine(dir, "GN.xml")
        Dim gn As New WeldeVio.clsGeneralXml(setting)
        gn.initWriteXml()
        ' R1 gets three settings and R2 only an orientation, so the second probe shows that R1's
        ' values stay with R1.
        gn.setNewData("PRINTSETTING", "R1", "ORIENTATION", "TATE")
        gn.setNewData("PRINTSETTING", "R1", "MARGINL", "20")
        gn.setNewData("PRINTSETTING", "R1", "PAPERSOURCE", "MANUAL")
        gn.setNewData("PRINTSETTING", "R2", "ORIENTATION", "YOKO")
        gn.xmlFileMake()

        Dim ds As New DataSet
        ds.Tables.Add("T").Columns.Add("A")
        Using frm As New PreviewProbe(ds, rpt, setting, "R1")
            Assert.True(frm.PrepareReport(False))
            Assert.Equal(PaperOrientation.Portrait, frm.Options.PaperOrientation)
            ' The margin is saved as 20 mm and applied in twips: 20 / 25.4 × 1440 ≈ 1133.9, which
            ' rounds to 1134.
            Assert.Equal(1134, frm.Options.PageMargins.leftMargin)
            Assert.Equal(PaperSource.Manual, frm.Options.PaperSource)
        End Using
        ' YOKO is expected as Landscape, just as TATE was as Portrait above.
        Using frm As New PreviewProbe(ds, rpt, setting, "R2")
            Assert.True(frm.PrepareReport(False))
            Assert.Equal(PaperOrientation.Landscape, frm.Options.PaperOrientation)
        End Using
    End Sub

    ' 納品明細書の印刷（メニュー 570、プレビューなし）：プリンタの無いここでは頁が PNG へ出て、印刷した伝票に印刷日が入る
    <Fact>
    Public Sub DeliveryListPrintStampsThePrintDate()
        Dim repo As String = AppDomain.CurrentDomain.BaseDirectory
        ' Trimming the trailing separator of BaseDirectory makes GetDirectoryName step up one real
        ' level on each pass.
        Do Until File.Exists(Path.Combine(repo, "app", "mdb", "CKORDER.sql"))
            repo = Path.GetDirectoryName(repo.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim dir As String = Path.Combine(Path.GetTempPath(), "CaldaLioTests_" & Guid.NewGuid.ToString("N"))
        ' Each pair is a target subfolder and a source under app. The source is copied either as a
        ' single file or as every file of a folder, so conf gets the flattened contents of
        ' conf/9999.
        For Each d As String() In {({"conf", "conf/9999"}), ({"xsd", "xsd/9999"}), ({"rpt", "rpt/9999"}), ({"mdb", "mdb/CKORDER.sql"}), ({"mdb", "mdb/IT2history.sql"})}
            Directory.CreateDirectory(Path.Combine(dir, d(0)))
            Dim src As String = Path.Combine(repo, "app", d(1))
            For Each f As String In If(File.Exists(src), {src}, Directory.GetFiles(src))
                File.Copy(f, Path.Combine(dir, d(0), Path.GetFileName(f)))
            Next
        Next
        Try
            ' Every chain folder points into the temp copy, so the menu screen reads and writes
            ' only there.
            Dim info As New IT2ShareInfo.clsShareInfo With {.CHAIN_CODE = "9999", .USER_CODE = "U01", .DIR_CHAIN_XML = Path.Combine(dir, "conf"),
                .DIR_MDB = Path.Combine(dir, "mdb"), .DIR_WK = dir & Path.DirectorySeparatorChar, .DIR_CHAIN_XSD = Path.Combine(dir, "xsd"),
                .DIR_CHAIN_RPT = Path.Combine(dir, "rpt"), .SYSCONF_FILE = "sysconf.xml"}
            info.setHistoryDBOpen()
            ' The mdb and SQL paths are set on the engine controller before setEngine; the SHIP
            ' engine then runs the inserts and the final check.
            info.DBECTL = New ZenmeRa.clsDBEngineCtl(Path.Combine(info.DIR_CHAIN_XML, "sysconf.xml"))
            info.DBECTL.setMDBPath(info.DIR_MDB)
            info.DBECTL.setSQLPath(info.DIR_CHAIN_XML)
            Assert.True(info.DBECTL.setEngine())
            Dim eng As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("SHIP")
            Assert.True(eng.engineStart())
            ' One order with index 1 and one detail line for it. The ship-fix date falls inside
            ' the 20261201–20261231 range typed into the screen below.
            Assert.Equal(0, eng.executeSQL("INSERT INTO CK_ORDER_LIST (CKOL_INDEX, CKOL_CHAIN_CD, CKOL_USER_CD, CKOL_ORDER_NO, CKOL_STATUS, CKOL_DELV_FORM_CD, CKOL_SHIPFIX_DATE, CKOL_STORE_DELV_DATE) VALUES (1, '9999', 'U01', 'A001', '0', '2', '2026-12-01 10:00:00', '20261203')"))
            Assert.Equal(0, eng.executeSQL("INSERT INTO CK_ORDER_DETAIL (CKOD_INDEX, CKOD_ORDER_LINE_NO, CKOD_ITEM_NAME, CKOD_SHIP_QUANT) VALUES (1, '01', '商品A', 10)"))
            Dim shown As New List(Of String)
            ' Every 50 ms the timer records the caption of each modal form and closes it, so a
            ' dialog cannot block outPint. The assertion later requires that none appeared.
            Dim tmr As New Timer With {.Interval = 50}
            AddHandler tmr.Tick, Sub()
                                     For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
                                         shown.Add(f.Text)
                                         f.Close()
                                     Next
                                 End Sub
            ' The pages go under this folder, and Finally resets the variable to Nothing.
            Environment.SetEnvironmentVariable(ReportDocument.PrintFolderSetting, Path.Combine(dir, "print"))
            Using frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(570)
                ' The screen is used late-bound through Object to reach txtWhere1, txtWhere2 and
                ' outPint.
                Dim screen As Object = frm
                frm.Show()
                Application.DoEvents()
                screen.txtWhere1.Text = "20261201"
                screen.txtWhere2.Text = "20261231"
                tmr.Start()
                screen.outPint(0)
                tmr.Dispose()
            End Using
            ' The failure message joins the captions of any dialogs that were closed.
            Assert.True(shown.Count = 0, String.Join("|", shown))
            Dim ds As New DataSet
            Assert.True(eng.getDataDataSet(ds, "T", "SELECT CKOL_DELVPRINT_DATE FROM CK_ORDER_LIST"))
            ' A non-null CKOL_DELVPRINT_DATE shows the printed order was stamped.
            Assert.False(IsDBNull(ds.Tables(0).Rows(0)(0)))
            ' Exactly one subfolder of print, holding exactly one PNG, is expected.
            Assert.Single(Directory.GetFiles(Directory.GetDirectories(Path.Combine(dir, "print")).Single, "*.png"))
        Finally
            Environment.SetEnvironmentVariable(ReportDocument.PrintFolderSetting, Nothing)
            Directory.Delete(dir, True)
        End Try
    End Sub

    ' V7 の画面 (clsV7Print) のプレビュー: 設定ファイルに保存した用紙 (A3) がレポートに入る
    Private Class V7PreviewProbe
        Inherits CaldaLio.clsV7Print
        Public Sub New(ds As DataSet, rpt As String, setting As String, id As String)
            MyBase.New(ds, rpt, setting, id)
        End Sub
        ''' <summary>
        ''' Same access as in PreviewProbe, here on the clsV7Print report.
        ''' </summary>
        Public ReadOnly Property Options As PrintOptions
            Get
                Return CType(crv.ReportSource, ReportDocument).PrintOptions
            End Get
        End Property
    End Class

    <Fact>
    Public Sub V7PrepareReportAppliesTheSavedPaperSize()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        Directory.CreateDirectory(dir)
        Dim rpt As String = Path.Combine(dir, "R1.rpt")
        File.WriteAllText(rpt, "R1")
        Dim setting As String = Path.Combine(dir, "GN.xml")
        Dim gn As New WeldeVio.clsGeneralXml(setting)
        gn.initWriteXml()
        ' Only the paper size is saved, so the check isolates PaperA3.
        gn.setNewData("PRINTSETTING", "R1", "PAPERSIZE", "A3")
        gn.xmlFileMake()
        Dim ds As New DataSet
        ds.Tables.Add("T").Columns.Add("A")
        Using frm As New V7PreviewProbe(ds, rpt, setting, "R1")
            Assert.True(frm.PrepareReport(False))
            Assert.Equal(PaperSize.PaperA3, frm.Options.PaperSize)
        End Using
    End Sub

    ' V7 のプレビューのプリンタ選択: 一時フォルダで動かす CUPS (cupsd) の既定のプリンタ raw を選ぶと、その余白 (1/100 インチ、
    ' ここでは 1 インチ) を twip でレポートに入れ、mm で保存する
    <Fact>
    Public Sub V7PrinterSelectionKeepsThePrinterMarginsInTwips()
        Dim dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString)
        Dim cups As String = Path.Combine(dir, "cups")
        Directory.CreateDirectory(cups)
        File.WriteAllText(Path.Combine(dir, "R1.rpt"), "R1")
        Dim gn As New WeldeVio.clsGeneralXml(Path.Combine(dir, "GN.xml"))
        gn.initWriteXml()
        gn.setNewData("PRINTSETTING", "R1", "PAPERSIZE", "A4")
        gn.xmlFileMake()
        ' The returned cupsd process is killed and awaited in Finally.
        Dim cupsd As Process = ITCPTests.StartPrinter(cups, "")
        ' 印刷の一覧 (Mono が覚えるプリンタ) を他のテストに残さないよう別の AppDomain で、CUPS の接続先はスレッドごとに覚えるので新しいスレッドで動かす
        Dim dom As AppDomain = AppDomain.CreateDomain("caldalio", Nothing, AppDomain.CurrentDomain.SetupInformation)
        Dim result As String
        Try
            ' Values cross the AppDomain boundary only through SetData/GetData strings.
            dom.SetData("dir", dir)
            ' A background thread keeps a hung selection from blocking process exit. The Join
            ' allows it 60 seconds.
            Dim th As New Threading.Thread(Sub() dom.DoCallBack(AddressOf SelectPrinterInV7Preview)) With {.IsBackground = True}
            th.Start()
            Assert.True(th.Join(60000), "printer selection did not finish")
            result = CStr(dom.GetData("result"))
        Finally
            ' Cleanup runs even if the selection did not finish.
            Environment.SetEnvironmentVariable("CUPS_SERVER", Nothing)
            cupsd.Kill() : cupsd.WaitForExit()
            AppDomain.Unload(dom)
        End Try
        ' The expected result is the confirmation box's caption and text, then the left margin in
        ' twips. A margin of 1 inch is 1440 twips; the saved 25.44974 mm is 25.44974 / 25.4 × 1440
        ' ≈ 1442.8, which rounds to 1443.
        Assert.Equal("プリンタ選択:選択されたプリンタ情報で初期化を行います。" & vbCrLf & "設定内容を保存しますか？|1443", result)
        Dim saved As New WeldeVio.clsGeneralXml(Path.Combine(dir, "GN.xml"))
        Assert.True(saved.initReadXml())
        ' The same margin is stored in millimetres as a string.
        Assert.Equal("25.44974", saved.getValue("PRINTSETTING", "R1", "MARGINL"))
    End Sub

    ' (別の AppDomain で) 帳票 R1 のプレビューでプリンタ選択を押し、選択画面は OK、確認には「はい」で答えて、出たメッセージと左余白を返す
    Private Shared Sub SelectPrinterInV7Preview()
        Dim dir As String = CStr(AppDomain.CurrentDomain.GetData("dir"))
        Dim shown As New List(Of String)
        ' This timer answers the dialogs that the toolbar click opens, because the click does not
        ' return while they are up.
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, Sub()
                                 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                     ' Tag marks a form as already answered, so later ticks do not
                                     ' click it twice.
                                     If TypeOf f Is CaldaLio.clsPrinterSelection AndAlso f.Visible AndAlso f.Tag Is Nothing Then
                                         f.Tag = "OK"
                                         Dim ok As Button = CType(f.Controls.Find("Button1", True)(0), Button)
                                         ' BeginInvoke posts the OK click so that it runs after
                                         ' this tick handler returns.
                                         f.BeginInvoke(New MethodInvoker(AddressOf ok.PerformClick))
                                     ElseIf f.GetType.Name = "MessageBoxForm" AndAlso f.Tag Is Nothing Then
                                         f.Tag = "OK"
                                         ' The message text is read from the message box form's
                                         ' private msgbox_text field. If that field is not found,
                                         ' an empty string is used instead.
                                         Dim fi = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                         shown.Add(f.Text & ":" & If(fi Is Nothing, "", CStr(fi.GetValue(f))))
                                         For Each b As Button In f.Controls.OfType(Of Button)()
                                             ' Only the first button that looks like Yes or OK is
                                             ' clicked.
                                             If b.DialogResult = DialogResult.Yes OrElse b.DialogResult = DialogResult.OK OrElse b.Text = "OK" OrElse b.Text = "Yes" OrElse b.Text.StartsWith("はい") Then b.PerformClick() : Exit For
                                         Next
                                     End If
                                 Next
                             End Sub
        Dim ds As New DataSet
        ds.Tables.Add("T").Columns.Add("A")
        Using frm As New V7PreviewProbe(ds, Path.Combine(dir, "R1.rpt"), Path.Combine(dir, "GN.xml"), "R1")
            frm.PrepareReport(True)
            Dim bar As ToolBar = CType(frm.Controls.Find("ToolBar1", True)(0), ToolBar)
            tmr.Start()
            ' ToolBar has no public click method, so the protected OnButtonClick is invoked for
            ' the third button (index 2), the printer selection per the comment above.
            GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, New Object() {New ToolBarButtonClickEventArgs(bar.Buttons(2))})
            tmr.Dispose()
            ' The result is the joined messages plus the left margin, for the test to compare.
            AppDomain.CurrentDomain.SetData("result", String.Join("|", shown) & "|" & frm.Options.PageMargins.leftMargin)
        End Using
    End Sub

End Class
