' Runs LorveTo acceptance, return, picking and credit-sale screens and builders against a
' temporary folder. The constructor copies the sample chain's configuration and table scripts
' there, points a clsShareInfo at it and starts the engine control, and Dispose deletes the
' folder. Tests seed rows through Exec, then run a builder or show a form, and read results
' through Query or the form's grid. Screens that raise message boxes or modal windows run under
' MsgBoxGuard, whose timer closes message boxes while recording them and hands the first modal
' form to an Inspect callback. Print tests also copy report definitions in through UsePrintFiles.
Imports System.IO
Imports Xunit

' 002_LorveTo（受領・返品・ピッキング・売掛）を、Jet OLE DB の代替（stubs/OleDb）上の IT2data1.mdb
' （app/mdb/IT2data1.sql の表）に対して動かす。
Public Class LorveToTests
    Implements IDisposable

    ''' <summary>
    ''' A fresh GUID-named folder per instance; xUnit builds a new instance for each test, so every
    ''' test gets its own configuration copy and database.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "LorveToTests_" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Shared by every helper and screen in the test; the constructor fills its paths and chain
    ''' settings before any engine is started.
    ''' </summary>
    Private ReadOnly info As New IT2ShareInfo.clsShareInfo

    Public Sub New()
        ' 出荷するサンプルチェーン 9999 の設定（app/conf/9999）と表の定義（app/mdb/*.sql）を一時フォルダへ
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(root, "app", "mdb", "IT2data1.sql"))
            root = Path.GetDirectoryName(root.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Dim conf As String = Path.Combine(dir, "conf"), mdb As String = Path.Combine(dir, "mdb")
        Directory.CreateDirectory(conf)
        Directory.CreateDirectory(mdb)
        ' Only top-level files are copied; the engine control below reads sysconf.xml from this
        ' copy.
        For Each f As String In Directory.GetFiles(Path.Combine(root, "app", "conf", "9999"))
            File.Copy(f, Path.Combine(conf, Path.GetFileName(f)))
        Next
        ' Only the *.sql scripts under app/mdb are copied.
        For Each f As String In Directory.GetFiles(Path.Combine(root, "app", "mdb"), "*.sql")
            File.Copy(f, Path.Combine(mdb, Path.GetFileName(f)))
        Next
        ' 表示中ダイアログを出さない設定ファイル（DIR_XML & "NonDisplay.xml"）
        File.WriteAllText(Path.Combine(dir, "NonDisplay.xml"), "<x/>")
        ' The trailing separator matters because DIR_XML is concatenated directly with file names
        ' such as NonDisplay.xml.
        info.DIR_XML = dir & Path.DirectorySeparatorChar
        info.DIR_WK = dir
        info.DIR_CHAIN_XML = conf
        info.DIR_MDB = mdb
        info.CHAIN_CODE = "9999"
        info.USER_CODE = "U01"
        info.CREDITSALE_MODE = 0
        info.CREDITSALE_KEY1 = ""
        info.CREDITSALE_KEY2 = ""
        info.setHistoryDBOpen()
        ' The engine control reads the copied sysconf.xml and then gets the MDB and SQL folders;
        ' setEngine must return True or construction fails and no test in the class runs.
        info.DBECTL = New ZenmeRa.clsDBEngineCtl(Path.Combine(conf, "sysconf.xml"))
        info.DBECTL.setMDBPath(mdb)
        info.DBECTL.setSQLPath(conf)
        Assert.True(info.DBECTL.setEngine())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Any failure deleting the folder is ignored, so cleanup never turns a passed test into a
        ' failed one.
        Try
            Directory.Delete(dir, True)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Starts the ACCEPTRETURN engine only when engineStatus shows it is not running, then returns
    ''' the IT2data1 connection control, so Exec and Query can be called in any order.
    ''' </summary>
    Private Function Db() As TelteVik.clsdbctl
        Dim e As ZenmeRa.clsBaseEngine = info.DBECTL.getEngine("ACCEPTRETURN")
        If Not e.engineStatus Then e.engineStart(True)
        Return info.DBECTL.getDBctl("IT2data1")
    End Function

    Private Sub Exec(ByVal sql As String)
        ' Execute is expected to return 0; any other result fails the seeding step right away.
        Assert.Equal(0, Db().Execute(sql))
    End Sub

    Private Function Query(ByVal sql As String) As DataTable
        ' Called only for its side effect of starting the engine before the query runs.
        Db()
        Dim ds As New DataSet
        ' Rows load into a table named T, and the engine's ERR_MSG becomes the failure message.
        Assert.True(info.DBECTL.getEngine("ACCEPTRETURN").getDataDataSet(ds, "T", sql), info.DBECTL.getEngine("ACCEPTRETURN").ERR_MSG)
        Return ds.Tables("T")
    End Function

    ' 伝票 T001: 出荷 10 個 1000 円、受領 8 個 800 円（数量差異あり）
    Private Sub SeedShipAndAccept(ByVal acceptQuant As Integer, ByVal acceptPrice As Integer)
        Exec("INSERT INTO ORDERSHIP_LIST (OL_INDEX, OL_CHAIN_CD, OL_PAYER_CD, OL_BUYER_CD, OL_TRADE_NUMBER, OL_FINL_DELV_CD, OL_CLAIM_CD, OL_SELLER_CD, OL_FINL_DELV_DATE, " &
             "OL_SHIP_QUANT_TOTAL, OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL, OL_SHIP_AMOUNT_SELL_PRICE_TOTAL, OL_SHIP_TAX_TOTAL, OL_SHIP_UNITQUANT_TOTAL, OL_TAX_RATE, OL_SHIPTRANS_DATE) " &
             "VALUES ('O1','9999','P1','B1','T001','F1','U01','S1',20261201,10,1000,1500,100,10,10,'2026/12/01 10:00:00')")
        Exec("INSERT INTO ORDERSHIP_DETAILS (OD_INDEX, OD_CHAIN_CD, OD_CLAIM_CD, OD_TRADE_NUMBER, OD_LINE_NO, OD_ITEM_NAME, OD_SHIP_QUANT, OD_SHIP_AMOUNT_ORIGNL_PRICE) VALUES ('O1','9999','U01','T001',1,'りんご',10,1000)")
        ' 他チェーンの出荷（一覧にも売掛にも出ない）
        Exec("INSERT INTO ORDERSHIP_LIST (OL_INDEX, OL_CHAIN_CD, OL_CLAIM_CD, OL_TRADE_NUMBER, OL_FINL_DELV_CD, OL_FINL_DELV_DATE, OL_SHIP_QUANT_TOTAL, OL_SHIPTRANS_DATE) " &
             "VALUES ('O9','5555','U01','T009','F1',20261201,3,'2026/12/01 10:00:00')")
        Exec("INSERT INTO ACCEPT_LIST (AL_INDEX, AL_CHAIN_CD, AL_PAYER_CD, AL_BUYER_CD, AL_TRADE_NUMBER, AL_FINL_DELV_CD, AL_CLAIM_CD, AL_SELLER_CD, AL_FINL_DELV_DATE, " &
             "AL_TRANS_OWNERSHIP_DATE, AL_QUANT_TOTAL, AL_AMOUNT_ORIGNL_PRICE_TOTAL, AL_AMOUNT_SELL_PRICE_TOTAL, AL_TAX_TOTAL, AL_ORDERUNIT_QUANT_TOTAL, AL_TAX_RATE, AL_ACCEPT_TYPE) " &
             "VALUES ('A1','9999','P1','B1','T001','F1','U01','S1',20261201,20261201," & acceptQuant & "," & acceptPrice & ",1200,80,8,10,0)")
        Exec("INSERT INTO ACCEPT_DETAILS (AD_INDEX, AD_CHAIN_CD, AD_TRADE_NUMBER, AD_LINE_NO, AD_SHIP_QUANT, AD_ACCEPT_QUANT, AD_AMOUNT_ORIGNL_PRICE) VALUES ('A1','9999','T001',1,10," & acceptQuant & "," & acceptPrice & ")")
    End Sub

    ' 売掛データ作成：受領と出荷から売掛ヘッダ・明細を作り、元データに売掛抽出日時を押す。
    ' 受領計が出荷計と違えば状況 3（差異）、同じなら 2。
    <Theory>
    <InlineData(8, 800, "3")>
    <InlineData(10, 1000, "2")>
    Public Sub CreditSaleDataFromAcceptAndShipment(ByVal quant As Integer, ByVal price As Integer, ByVal status As String)
        ' With 8 and 800 the acceptance total differs from the shipped 10, giving status 3; with
        ' 10 and 1000 they match, giving 2.
        SeedShipAndAccept(quant, price)
        Dim c As New LorveTo.CreateCreditSaleData(info)
        Assert.True(c.CreateData(), c.ERRMSG)

        Dim cl As DataTable = Query("SELECT CL_INDEX, CL_TRADE_NUMBER, CL_QUANT_TOTAL_ACCEPT, CL_QUANT_TOTAL_SHIP, CL_QUANT_TOTAL_INVOICE, CL_ORIGNLPRICE_TOTAL_INVOICE, CL_STATUS FROM CREDITSALE_LIST")
        Assert.Equal(1, cl.Rows.Count)
        Assert.Equal("T001", cl.Rows(0)("CL_TRADE_NUMBER"))
        ' No returns are seeded, so invoice totals equal the acceptance totals passed in, while
        ' the ship total stays at 10.
        Assert.Equal(CDec(quant), CDec(cl.Rows(0)("CL_QUANT_TOTAL_INVOICE")))
        Assert.Equal(CDec(price), CDec(cl.Rows(0)("CL_ORIGNLPRICE_TOTAL_INVOICE")))
        Assert.Equal(10D, CDec(cl.Rows(0)("CL_QUANT_TOTAL_SHIP")))
        Assert.Equal(status, CStr(cl.Rows(0)("CL_STATUS")))
        Assert.Equal(1, Query("SELECT CD_INDEX FROM CREDITSALE_DETAILS").Rows.Count)
        ' Every acceptance row must be stamped; the shipment check is limited to chain 9999, so O9
        ' of chain 5555 is not part of it.
        Assert.Equal(0, Query("SELECT AL_INDEX FROM ACCEPT_LIST WHERE AL_CREDITSALE_DATE IS NULL").Rows.Count)
        Assert.Equal(0, Query("SELECT OL_INDEX FROM ORDERSHIP_LIST WHERE OL_CREDITSALE_DATE IS NULL AND OL_CHAIN_CD = '9999'").Rows.Count)
    End Sub

    ' 画面が出すメッセージボックスを閉じて記録する（テストが止まらないように）
    Private Class MsgBoxGuard
        Implements IDisposable
        ''' <summary>
        ''' Text of every message box closed so far, in the order they were found.
        ''' </summary>
        Public ReadOnly Shown As New List(Of String)
        ' 開いた画面（メッセージボックス以外）を調べて閉じる
        Public Inspect As Action(Of Form)
        ''' <summary>
        ''' A Windows Forms timer ticks on the UI thread, and modal dialogs keep pumping messages,
        ''' so the tick still runs while a message box or ShowDialog call blocks the test.
        ''' </summary>
        Private WithEvents tmr As New Timer With {.Interval = 50}
        Public Sub New()
            tmr.Start()
        End Sub
        Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
            ' ToList takes a snapshot because closing a form removes it from Application.OpenForms
            ' during the loop.
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                If f.GetType.Name.Contains("MessageBox") Then
                    ' The text is rebuilt by joining every non-public string field of the box, so
                    ' an entry may hold the caption and other strings along with the message.
                    Shown.Add(String.Join(" ", f.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
                        .Where(Function(fi) fi.FieldType Is GetType(String)).Select(Function(fi) CStr(fi.GetValue(f)))))
                    f.Close()
                ElseIf Inspect IsNot Nothing AndAlso f.Modal AndAlso f.Visible Then
                    ' Inspect is cleared before the callback runs, so only the first visible modal
                    ' form is inspected and closed; later modal forms are not closed by the guard.
                    Dim insp As Action(Of Form) = Inspect
                    Inspect = Nothing
                    insp(f)
                    f.Close()
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Stops further closing and inspecting once the Using block ends.
            tmr.Stop()
        End Sub
    End Class

    ' 受領の差異確認一覧：期間の出荷と受領を取引番号で突き合わせ、数量の違う伝票を差異 9、
    ' 受領のない伝票を差異 1 とし、違う数量のセルを赤にする。
    <Fact>
    Public Sub AcceptCheckListPairsShipmentAndAcceptanceAndMarksDifferences()
        ' T001 is shipped 10 and accepted 8, and T002 below is shipped 5 with no acceptance,
        ' giving one row of each kind.
        SeedShipAndAccept(8, 800)
        Exec("INSERT INTO ORDERSHIP_LIST (OL_INDEX, OL_CHAIN_CD, OL_CLAIM_CD, OL_TRADE_NUMBER, OL_FINL_DELV_CD, OL_FINL_DELV_DATE, OL_SHIP_QUANT_TOTAL, OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL, OL_SHIPTRANS_DATE) " &
             "VALUES ('O2','9999','U01','T002','F1',20261202,5,500,'2026/12/02 10:00:00')")
        Using guard As New MsgBoxGuard, frm As New LorveTo.FrmV7AcceptCheckList(info)
            frm.Show()
            Application.DoEvents()
            ' The joined texts become the failure message, showing which boxes appeared.
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            frm.txtDateFrom.Text = "20261201"
            frm.txtDateTo.Text = "20261231"
            frm.SearchButtonClick()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Dim grid As GarleDex.IT2EXECMultiRow.GcMultiRow = frm.GcMultiRow1
            Assert.Equal(2, grid.Rows.Count)
            Assert.Equal("T001", grid.Rows(0).Cells("Txt_Cell2").Value)
            Assert.Equal("9:差異あり", grid.Rows(0).Cells("Txt_Cell11").Value)
            Assert.Equal(Color.Red, grid.Rows(0).Cells("Txt_Cell6").Style.ForeColor)
            Assert.Equal("T002", grid.Rows(1).Cells("Txt_Cell2").Value)
            Assert.Equal("1:受領なし", grid.Rows(1).Cells("Txt_Cell11").Value)

            ' 差異のある伝票の明細ボタン：出荷・受領・返品の伝票と明細を開き、受領数量の違う行と合計を赤にする
            Dim title As String = Nothing, lines As Integer = -1, acceptQuant As Object = Nothing
            Dim lineColor As Color, totalColor As Color
            guard.Inspect = Sub(f As Form)
                                Dim d As LorveTo.FrmV7AcceptCheckDetails = CType(f, LorveTo.FrmV7AcceptCheckDetails)
                                title = d.Text
                                lines = d.GcMultiRow1.Rows.Count
                                If lines > 0 Then
                                    acceptQuant = d.GcMultiRow1.Rows(0).Cells("Txt_Cell16").Value
                                    lineColor = d.GcMultiRow1.Rows(0).Cells("Txt_Cell16").Style.ForeColor
                                End If
                                totalColor = d.txtTotal2.ForeColor
                            End Sub
            ' The grid's first child control is taken as a DataGridView, and the button click is
            ' simulated by invoking its protected OnCellContentClick by reflection with the
            ' Btn_Cell1 column and row 0.
            Dim dgv As DataGridView = CType(grid.Controls(0), DataGridView)
            Dim click = GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            ' The detail form opens modally inside this call, so the guard's Inspect reads it and
            ' closes it before Invoke returns.
            click.Invoke(dgv, New Object() {New DataGridViewCellEventArgs(grid.Rows(0).Cells("Btn_Cell1").CellIndex, 0)})
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Assert.Equal("出荷受領差異明細", title)
            Assert.Equal(1, lines)
            ' The only detail line carries the accepted 8, which differs from the shipped 10 and
            ' so is red, as is the accepted total.
            Assert.Equal(8D, CDec(acceptQuant))
            Assert.Equal(Color.Red, lineColor)
            Assert.Equal(Color.Red, totalColor)
            frm.Close()
        End Using
    End Sub

    ' 受領・返品一覧：期間の受領（区分 0）と返品（区分 2）を一覧し、返品の行の明細ボタンで
    ' 返品明細（DISP_FrmV7ReturnDetails）を開く。
    <Fact>
    Public Sub AcceptReturnListOpensReturnDetails()
        SeedShipAndAccept(8, 800)
        ' Return R1 keeps T001 in RL_TRADE_NUMBER and its own number H001 in RL_ADD_TRADE_NUMBER.
        Exec("INSERT INTO RETURN_LIST (RL_INDEX, RL_CHAIN_CD, RL_TRADE_NUMBER, RL_ADD_TRADE_NUMBER, RL_FINL_DELV_CD, RL_FINL_DELV_NAME, RL_CLAIM_CD, RL_TRANS_OWNERSHIP_DATE, RL_QUANT_TOTAL, RL_AMOUNT_ORIGNL_PRICE_TOTAL) " &
             "VALUES ('R1','9999','T001','H001','F1','本店','U01',20261205,2,200)")
        Exec("INSERT INTO RETURN_DETAILS (RD_INDEX, RD_CHAIN_CD, RD_TRADE_NUMBER, RD_LINE_NO, RD_ITEM_NAME, RD_RET_QUANT, RD_AMOUNT_ORIGNL_PRICE) VALUES ('R1','9999','T001',1,'りんご',2,200)")
        Using guard As New MsgBoxGuard, frm As New LorveTo.FrmV7AcceptReturnList(info)
            frm.Show()
            Application.DoEvents()
            frm.txtDateFrom.Text = "20261201"
            frm.txtDateTo.Text = "20261231"
            frm.SearchButtonClick()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Dim grid As GarleDex.IT2EXECMultiRow.GcMultiRow = frm.GcMultiRow1
            Assert.Equal(2, grid.Rows.Count)
            ' The second row is the return, with quantity 2 compared as a Double.
            Assert.Equal(2.0, grid.Rows(1).Cells("Txt_Cell2").Value)
            ' 受領以外の行は追加取引番号（返品伝票の番号）を取引番号として見せる
            Assert.Equal("T001", grid.Rows(0).Cells("Txt_Cell3").Value)
            Assert.Equal("H001", grid.Rows(1).Cells("Txt_Cell3").Value)

            Dim title As String = Nothing, lines As Integer = -1, item As Object = Nothing, trade As String = Nothing
            guard.Inspect = Sub(f As Form)
                                Dim d As LorveTo.FrmV7AcceptReturnDetails = CType(f, LorveTo.FrmV7AcceptReturnDetails)
                                title = d.Text
                                ' The detail header is expected to show T001, the return's
                                ' RL_TRADE_NUMBER, not the H001 shown in the list.
                                trade = d.txtListColA.Text
                                lines = d.GcMultiRow1.Rows.Count
                                If lines > 0 Then item = d.GcMultiRow1.Rows(0).Cells("Txt_Cell3").Value
                            End Sub
            Dim dgv As DataGridView = CType(grid.Controls(0), DataGridView)
            Dim click = GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            ' Row 1 is the return row, so its button opens the return details rather than
            ' acceptance details.
            click.Invoke(dgv, New Object() {New DataGridViewCellEventArgs(grid.Rows(1).Cells("Btn_Cell1").CellIndex, 1)})
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Assert.Equal("返品明細", title)
            Assert.Equal("T001", trade)
            Assert.Equal(1, lines)
            Assert.Equal("りんご", item)
            frm.Close()
        End Using
    End Sub

    ' ピッキング：指示（予定）と検品の伝票。P001 は数量・重量とも一致、P002 は検品の数量が少ない、P003 は検品なし
    Private Sub SeedPicking()
        ' P001 is ordered 10/5 and checked 10/5; P002 is ordered 6 and checked 5, with weight 3 on
        ' both sides; P003 is ordered only.
        For Each v As String In New String() {"'PO1','9999','U01','S1','取引先一','P001',20261201,10,5,1000", "'PO2','9999','U01','S1','取引先一','P002',20261201,6,3,600", "'PO3','9999','U01','S1','取引先一','P003',20261202,4,2,400"}
            Exec("INSERT INTO PICKORDER_LIST (POL_INDEX, POL_CHAIN_CD, POL_CLAIM_CD, POL_SELLER_CD, POL_SELLER_NAME, POL_TRADE_NUMBER, POL_FINL_DELV_DATE, POL_QUANT_TOTAL, POL_WEIGHT_TOTAL, POL_AMOUNT_ORIGNL_PRICE_TOTAL) VALUES (" & v & ")")
        Next
        For Each v As String In New String() {"'PA1','9999','U01','S1','取引先一','P001',20261201,10,5,1000", "'PA2','9999','U01','S1','取引先一','P002',20261201,5,3,600"}
            Exec("INSERT INTO PICKACCEPT_LIST (PAL_INDEX, PAL_CHAIN_CD, PAL_CLAIM_CD, PAL_SELLER_CD, PAL_SELLER_NAME, PAL_TRADE_NUMBER, PAL_FINL_DELV_DATE, PAL_QUANT_TOTAL, PAL_WEIGHT_TOTAL, PAL_AMOUNT_ORIGNL_PRICE_TOTAL) VALUES (" & v & ")")
        Next
    End Sub

    ' ピッキング検品一覧：指示と検品を取引番号で突き合わせ、数量の違う伝票を差異 9（数量の列を赤）、
    ' 検品のない伝票を差異 1 とする。明細キーは両方の伝票番号（POL:指示_PAL:検品）。
    <Fact>
    Public Sub PickAcceptListPairsOrderAndAcceptance()
        SeedPicking()
        Using guard As New MsgBoxGuard, frm As New LorveTo.FrmV7PickAcceptList(info)
            frm.Show()
            Application.DoEvents()
            frm.txtDateFrom.Text = "20261201"
            frm.txtDateTo.Text = "20261231"
            frm.SearchButtonClick()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Dim grid As GarleDex.IT2EXECMultiRow.GcMultiRow = frm.GcMultiRow1
            Assert.Equal(3, grid.Rows.Count)
            ' Maps trade number to row index, so the assertions do not depend on how the list is
            ' sorted.
            Dim byTrade As New Dictionary(Of String, Integer)
            For i As Integer = 0 To 2
                byTrade(CStr(grid.Rows(i).Cells("Txt_Cell2").Value)) = i
            Next
            Assert.Equal("0:差異なし", grid.Rows(byTrade("P001")).Cells("Txt_Cell11").Value)
            Assert.Equal("9:差異あり", grid.Rows(byTrade("P002")).Cells("Txt_Cell11").Value)
            Assert.Equal(Color.Red, grid.Rows(byTrade("P002")).Cells("Txt_Cell6").Style.ForeColor)
            ' Weights are 3 on both sides, so only the quantity cell turns red.
            Assert.NotEqual(Color.Red, grid.Rows(byTrade("P002")).Cells("Txt_Cell8").Style.ForeColor)
            Assert.Equal("1:検品なし", grid.Rows(byTrade("P003")).Cells("Txt_Cell11").Value)
            ' INDEXES combines the order index PO2 and the acceptance index PA2 in the POL:…_PAL:…
            ' form.
            Assert.Equal("POL:PO2_PAL:PA2", frm.ListDataDataRowAry(byTrade("P002"))("INDEXES"))
            frm.Close()
        End Using
    End Sub

    ' ピッキング検品差異確認：指示（列 9-11）と検品（列 12-14）を組で比べる。
    <Fact>
    Public Sub PickCheckListComparesOrderAndAcceptancePairs()
        SeedPicking()
        Using guard As New MsgBoxGuard, frm As New LorveTo.FrmV7PickCheckList(info)
            frm.Show()
            Application.DoEvents()
            frm.txtDateFrom.Text = "20261201"
            frm.txtDateTo.Text = "20261231"
            frm.SearchButtonClick()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Dim grid As GarleDex.IT2EXECMultiRow.GcMultiRow = frm.GcMultiRow1
            Assert.Equal(3, grid.Rows.Count)
            ' Rows are addressed by position here, so this relies on the list keeping P001, P002,
            ' P003 order; the missing-acceptance status reads 2 on this screen, not 1 as on the
            ' list screen.
            Assert.Equal("P002", grid.Rows(1).Cells("Txt_Cell4").Value)
            Assert.Equal("9:差異あり", grid.Rows(1).Cells("Txt_Cell7").Value)
            Assert.Equal(Color.Red, grid.Rows(1).Cells("Txt_Cell12").Style.ForeColor)
            Assert.NotEqual(Color.Red, grid.Rows(1).Cells("Txt_Cell13").Style.ForeColor)
            Assert.Equal("2:検品なし", grid.Rows(2).Cells("Txt_Cell7").Value)
            frm.Close()
        End Using
    End Sub

    ' 売掛の請求計は受領計から返品計を引いたもの（金額・消費税・数量）。受領に結び付いた返品は
    ' 返品の作成で重ねて引かない。
    <Fact>
    Public Sub CreditSaleInvoiceIsAcceptanceLessReturn()
        ' R1 points back to acceptance T001 through RL_ADD_TRADE_NUMBER; worked through, quantity
        ' 8-2=6, amount 800-200=600, selling amount 1200-300=900 and tax 80-20=60, with the return
        ' tax 20 also kept in its own column.
        SeedShipAndAccept(8, 800)
        Exec("INSERT INTO RETURN_LIST (RL_INDEX, RL_CHAIN_CD, RL_PAYER_CD, RL_BUYER_CD, RL_TRADE_NUMBER, RL_ADD_TRADE_NUMBER, RL_FINL_DELV_CD, RL_CLAIM_CD, RL_SELLER_CD, RL_TRANS_OWNERSHIP_DATE, " &
             "RL_QUANT_TOTAL, RL_AMOUNT_ORIGNL_PRICE_TOTAL, RL_AMOUNT_SELL_PRICE_TOTAL, RL_TAX_TOTAL) VALUES ('R1','9999','P1','B1','H001','T001','F1','U01','S1',20261201,2,200,300,20)")
        Dim c As New LorveTo.CreateCreditSaleData(info)
        Assert.True(c.CreateData(), c.ERRMSG)
        Dim cl As DataTable = Query("SELECT CL_QUANT_TOTAL_INVOICE, CL_ORIGNLPRICE_TOTAL_INVOICE, CL_SELLPRICE_TOTAL_INVOICE, CL_TAX_TOTAL_INVOICE, CL_TAX_TOTAL_RETURN FROM CREDITSALE_LIST")
        Assert.Equal(1, cl.Rows.Count)
        Assert.Equal(6D, CDec(cl.Rows(0)("CL_QUANT_TOTAL_INVOICE")))
        Assert.Equal(600D, CDec(cl.Rows(0)("CL_ORIGNLPRICE_TOTAL_INVOICE")))
        Assert.Equal(900D, CDec(cl.Rows(0)("CL_SELLPRICE_TOTAL_INVOICE")))
        Assert.Equal(60D, CDec(cl.Rows(0)("CL_TAX_TOTAL_INVOICE")))
        Assert.Equal(20D, CDec(cl.Rows(0)("CL_TAX_TOTAL_RETURN")))
        ' The return used in the calculation is stamped with the credit-sale date as well.
        Assert.Equal(0, Query("SELECT RL_INDEX FROM RETURN_LIST WHERE RL_CREDITSALE_DATE IS NULL").Rows.Count)
    End Sub

    ' 受領の行に付く返品のうち、売掛に計上済みの返品（H001、2 個）は明細の返品数に入れない。
    ' 未計上の返品 H002（1 個、単価 100）だけがヘッダと同じく入る。
    <Fact>
    Public Sub CreditSaleDetailCountsOnlyUnbookedReturns()
        SeedShipAndAccept(8, 800)
        ' Gives the acceptance detail the same ownership date that the return details below carry.
        Exec("UPDATE ACCEPT_DETAILS SET AD_TRANS_OWNERSHIP_DATE = 20261201")
        ' Each string packs index, return number, quantity and credit-sale date for Split; R1
        ' already has a credit-sale date and R2 has NULL.
        For Each v As String In New String() {"'R1','H001',2,'2026/12/02 10:00:00'", "'R2','H002',1,NULL"}
            Dim f As String() = v.Split(","c)
            Exec("INSERT INTO RETURN_LIST (RL_INDEX, RL_CHAIN_CD, RL_PAYER_CD, RL_BUYER_CD, RL_TRADE_NUMBER, RL_ADD_TRADE_NUMBER, RL_FINL_DELV_CD, RL_CLAIM_CD, RL_SELLER_CD, RL_TRANS_OWNERSHIP_DATE, " &
                 "RL_QUANT_TOTAL, RL_CREDITSALE_DATE) VALUES (" & f(0) & ",'9999','P1','B1'," & f(1) & ",'T001','F1','U01','S1',20261201," & f(2) & "," & f(3) & ")")
            Exec("INSERT INTO RETURN_DETAILS (RD_INDEX, RD_CHAIN_CD, RD_TRADE_NUMBER, RD_LINE_NO, RD_ADD_LINE_NO, RD_TRANS_OWNERSHIP_DATE, RD_RET_QUANT, RD_ORIGNL_PRICE) VALUES (" &
                 f(0) & ",'9999'," & f(1) & ",'1','1','20261201'," & f(2) & ",100)")
        Next
        Dim c As New LorveTo.CreateCreditSaleData(info)
        Assert.True(c.CreateData(), c.ERRMSG)
        Assert.Equal(1D, CDec(Query("SELECT CL_QUANT_TOTAL_RETURN FROM CREDITSALE_LIST").Rows(0)(0)))
        ' Single requires exactly one credit-sale detail row, whose return quantity and return
        ' amount join as 1,100.
        Assert.Equal("1,100", String.Join(",", Query("SELECT CD_RETURN_QUANT, CD_ORIGNL_PRICE_RETURN FROM CREDITSALE_DETAILS").Rows.Cast(Of DataRow).Single.ItemArray.Select(Function(o) CDec(o))))
    End Sub

    ' 返品の印刷（FrmPrintOutAcceptReturn）：返品一覧表の帳票ボタンで、計上日の期間の返品明細をプレビューする。
    <Fact>
    Public Sub ReturnPrintPreviewsTheReturnsOfThePeriod()
        Dim root As String = Path.GetDirectoryName(info.DIR_CHAIN_XML)
        For Each kind As String In New String() {"xsd", "rpt"}
            Dim src As String = AppDomain.CurrentDomain.BaseDirectory
            ' Same upward search as the constructor, once for the xsd folder and once for the rpt
            ' folder of chain 9999.
            Do Until Directory.Exists(Path.Combine(src, "app", kind, "9999"))
                src = Path.GetDirectoryName(src.TrimEnd(Path.DirectorySeparatorChar))
            Loop
            Directory.CreateDirectory(Path.Combine(dir, kind))
            For Each f As String In Directory.GetFiles(Path.Combine(src, "app", kind, "9999"))
                File.Copy(f, Path.Combine(dir, kind, Path.GetFileName(f)))
            Next
        Next
        info.DIR_CHAIN_XSD = Path.Combine(dir, "xsd")
        info.DIR_CHAIN_RPT = Path.Combine(dir, "rpt")
        info.SYSCONF_FILE = "sysconf.xml"
        ' This print screen runs with CHAIN_BMS_SYSTEM 5, while UsePrintFiles sets 7 for the V7
        ' screens.
        info.CHAIN_BMS_SYSTEM = 5
        ' R1 lies inside the selected period and R2 before it, so the preview should hold R1's two
        ' lines only.
        For Each v As String In New String() {"'R1','9999','U01','H001',20261205", "'R2','9999','U01','H002',20261120"}
            Exec("INSERT INTO RETURN_LIST (RL_INDEX, RL_CHAIN_CD, RL_CLAIM_CD, RL_ADD_TRADE_NUMBER, RL_TRANS_OWNERSHIP_DATE) VALUES (" & v & ")")
        Next
        Exec("INSERT INTO RETURN_DETAILS (RD_INDEX, RD_LINE_NO, RD_ITEM_NAME, RD_RET_QUANT) VALUES ('R1',1,'りんご',2)")
        Exec("INSERT INTO RETURN_DETAILS (RD_INDEX, RD_LINE_NO, RD_ITEM_NAME, RD_RET_QUANT) VALUES ('R1',2,'みかん',1)")
        Exec("INSERT INTO RETURN_DETAILS (RD_INDEX, RD_LINE_NO, RD_ITEM_NAME, RD_RET_QUANT) VALUES ('R2',1,'なし',3)")
        Using guard As New MsgBoxGuard, frm As New LorveTo.FrmPrintOutAcceptReturn(info)
            ' Typed as Object so outPint and ParentDs are reached by late binding.
            Dim screen As Object = frm
            frm.Show()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            ' Controls.Find with True searches nested containers for the date boxes by name.
            frm.Controls.Find("txtWhere1", True)(0).Text = "20261201"
            frm.Controls.Find("txtWhere2", True)(0).Text = "20261231"
            Dim preview As String = Nothing
            ' The preview window is shown modally, so the guard records its caption and closes it.
            guard.Inspect = Sub(f As Form) preview = f.Text
            screen.outPint(1)
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Assert.Equal("印刷プレビュー", preview)
            Dim rows As DataTable = screen.ParentDs.Tables(0)
            Assert.Equal(2, rows.Rows.Count)
            Assert.Equal("りんご", rows.Rows(0)("RD_ITEM_NAME"))
            frm.Close()
        End Using
    End Sub

    ' 印刷の xsd と rpt（app/xsd/9999, app/rpt/9999）を一時フォルダへ、印刷の設定を info へ
    Private Sub UsePrintFiles()
        For Each kind As String In New String() {"xsd", "rpt"}
            Dim src As String = AppDomain.CurrentDomain.BaseDirectory
            Do Until Directory.Exists(Path.Combine(src, "app", kind, "9999"))
                src = Path.GetDirectoryName(src.TrimEnd(Path.DirectorySeparatorChar))
            Loop
            Directory.CreateDirectory(Path.Combine(dir, kind))
            For Each f As String In Directory.GetFiles(Path.Combine(src, "app", kind, "9999"))
                ' Overwrite is allowed, so this can be called after the files are already in
                ' place.
                File.Copy(f, Path.Combine(dir, kind, Path.GetFileName(f)), True)
            Next
        Next
        info.DIR_CHAIN_XSD = Path.Combine(dir, "xsd")
        info.DIR_CHAIN_RPT = Path.Combine(dir, "rpt")
        info.SYSCONF_FILE = "sysconf.xml"
        info.CHAIN_BMS_SYSTEM = 7
    End Sub

    ' 返品（数量はマイナスで持つ伝票も）：R1 は期間内（2 行）、R2 は期間外
    Private Sub SeedReturns()
        For Each v As String In New String() {"'R1','9999','U01','H001',20261205", "'R2','9999','U01','H002',20261120"}
            Exec("INSERT INTO RETURN_LIST (RL_INDEX, RL_CHAIN_CD, RL_CLAIM_CD, RL_ADD_TRADE_NUMBER, RL_TRANS_OWNERSHIP_DATE) VALUES (" & v & ")")
        Next
        ' R1's first line is stored as -2, exercising the plus/minus quantity handling in the
        ' builders.
        Exec("INSERT INTO RETURN_DETAILS (RD_INDEX, RD_LINE_NO, RD_ITEM_NAME, RD_RET_QUANT) VALUES ('R1',1,'りんご',-2)")
        Exec("INSERT INTO RETURN_DETAILS (RD_INDEX, RD_LINE_NO, RD_ITEM_NAME, RD_RET_QUANT) VALUES ('R1',2,'みかん',1)")
        Exec("INSERT INTO RETURN_DETAILS (RD_INDEX, RD_LINE_NO, RD_ITEM_NAME, RD_RET_QUANT) VALUES ('R2',1,'なし',3)")
    End Sub

    ' 返品の印刷 V7（FrmV7PrintOutAcceptReturn、サブメニューの帳票出力）：税率の注意書きは 18001 / 21001 / 14003
    ' だけに出る。返品一覧表は期間の返品明細をプレビューする（基底の作成）。
    <Fact>
    Public Sub V7ReturnPrintShowsTaxRateNoticeAndPreviewsTheReturnsOfThePeriod()
        UsePrintFiles()
        SeedReturns()
        ' CHAIN_MODE 0 is not one of the notice codes, so lblMsg must stay hidden; 18001 below
        ' turns it on.
        info.CHAIN_MODE = 0
        Using frm As New LorveTo.FrmV7PrintOutAcceptReturn(info)
            frm.Show()
            Application.DoEvents()
            Assert.False(frm.Controls.Find("lblMsg", True)(0).Visible)
            frm.Close()
        End Using
        info.CHAIN_MODE = 18001
        Using guard As New MsgBoxGuard, frm As New LorveTo.FrmV7PrintOutAcceptReturn(info)
            frm.Show()
            Application.DoEvents()
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Assert.True(frm.Controls.Find("lblMsg", True)(0).Visible)
            Assert.Contains("[税率]が設定されていない場合", frm.Controls.Find("lblMsg", True)(0).Text)
            frm.txtWhere1.Text = "20261201"
            frm.txtWhere2.Text = "20261231"
            Dim preview As String = Nothing
            guard.Inspect = Sub(f As Form) preview = f.Text
            ' The V7 form type exposes outPint, so it is called directly rather than through an
            ' Object.
            frm.outPint(1)
            Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
            Assert.Equal("印刷プレビュー", preview)
            ' Only R1's two lines fall inside the period.
            Assert.Equal(2, frm.ParentDs.Tables(0).Rows.Count)
            frm.Close()
        End Using
    End Sub

    ' 印刷の条件画面（V7 の受領・返品、V7 のピッキング検品、受領・返品のプルーフ）は、開くと基底のフォームロードも走り Load を起こす
    <Fact>
    Public Sub PrintScreensRunTheBaseFormLoadWhenShown()
        UsePrintFiles()
        ' All three forms are created before the loop; each is closed after its check and then
        ' disposed.
        For Each frm As Form In New Form() {New LorveTo.FrmV7PrintOutAcceptReturn(info), New LorveTo.FrmV7PrintOutPickAcceptList(info), New LorveTo.frmPrintOutProof(info)}
            Using guard As New MsgBoxGuard
                Dim loaded As Boolean = False
                ' Attached before Show, so the flag is True only if showing the form raised Load.
                AddHandler frm.Load, Sub() loaded = True
                frm.Show()
                Application.DoEvents()
                Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
                Assert.True(loaded, frm.GetType.Name)
                frm.Close()
            End Using
            frm.Dispose()
        Next
    End Sub

    ' 差異リストの作成（clsDiffPrintDataSet）：プラス/マイナス式の数量をプラスだけにして帳票の表へ写す。
    ' 注残一覧表（clsCYDEVIK_DiffListmakeXsd）は同じ取得をそのまま渡す。回収明細（clsTALNEZA_ReceiptList_makeXSD）
    ' は明細を xsd の表へ写し、xsd のヘッダーの表には最初の行を写す。
    <Fact>
    Public Sub ReturnPrintBuildersFillTheReportDataSet()
        UsePrintFiles()
        SeedReturns()
        ' initPrint with RETURN_LIST supplies strXsdFile and strRptDefFile, which the builders
        ' below use.
        Dim print As New SelsaRex.clsPrintOutProc(info)
        Assert.True(print.initPrint("RETURN_LIST"), print.ERR_MSG)

        Dim ds As DataSet = Nothing
        ' ds starts as Nothing and is filled by CreateDiffDataSet; the later builders reuse the
        ' same variable.
        Dim diff As New SelsaRex.clsDiffPrintDataSet(print, Nothing)
        diff.CHAIN_MODE = info.CHAIN_MODE
        diff.CHAIN_CODE = info.CHAIN_CODE
        diff.USER_CODE = info.USER_CODE
        ' An empty condition table is passed, so no period limit applies and all three return
        ' lines, R2's included, are read.
        Assert.True(diff.CreateDiffDataSet(ds, print.strXsdFile, New WeldeVio.IT2EXHashTable), print.ERR_MSG)
        Assert.True(print.setXsdDsFromSimgleDs(ds), print.ERR_MSG)
        Dim quants = print.printDs.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CDec(r("RETURN_QUANT"))).ToList
        ' The stored -2, 1 and 3 come out as 3, 2 and 1: the sign is dropped and R2's line comes
        ' first.
        Assert.Equal(New Decimal() {3D, 2D, 1D}, quants.ToArray)

        Dim cyd As New SelsaRex.clsCYDEVIK_DiffListmakeXsd(print, Nothing)
        Assert.True(cyd.CreateDiffDataSet(ds, print.strXsdFile, New WeldeVio.IT2EXHashTable), print.ERR_MSG)
        ' This builder keeps the sign as stored, so the second row still holds -2.
        Assert.Equal(-2D, CDec(ds.Tables(0).Rows(1)("RD_RET_QUANT")))

        ' ヘッダーの表（RECEIPT_HEAD）を足した xsd
        Dim xsd As String = Path.Combine(dir, "xsd", "RECEIPT.xsd")
        ' RECEIPT_HEAD is added by inserting its element just before the closing xs:choice tag of
        ' the report's xsd, written out as RECEIPT.xsd.
        File.WriteAllText(xsd, File.ReadAllText(print.strXsdFile).Replace("</xs:choice>",
            "<xs:element name=""RECEIPT_HEAD""><xs:complexType><xs:sequence><xs:element name=""RETURN_NUMBER"" type=""xs:string"" minOccurs=""0"" /></xs:sequence></xs:complexType></xs:element></xs:choice>"))
        Dim out As DataSet = Nothing
        Assert.True(New SelsaRex.clsTALNEZA_ReceiptList_makeXSD(print.strRptDefFile).setXsd(ds, xsd, out))
        Assert.Equal(3, out.Tables("RETURN_LIST").Rows.Count)
        Assert.Equal("なし", out.Tables("RETURN_LIST").Rows(0)("ITEM_NAME"))
        ' The header table receives only the first detail row, whose return number is R2's H002.
        Assert.Equal(1, out.Tables("RECEIPT_HEAD").Rows.Count)
        Assert.Equal("H002", out.Tables("RECEIPT_HEAD").Rows(0)("RETURN_NUMBER"))
    End Sub

    ' メニュー番号 3 / 4（060 clsDLLcontrol.MenuTable）は V7 のチェーンで受領・返品のサブメニューを開く
    <Fact>
    Public Sub MenuThreeAndFourOpenTheReceivingSubMenus()
        info.CHAIN_BMS_SYSTEM = 7
        Dim dll As New IT2DLLctl.clsDLLcontrol(info)
        ' Menus 3 and 4 map to different submenu types, yet both screens show the same title.
        Assert.Equal(GetType(LorveTo.FrmV7SubMenuREC), dll.getMenuType(3))
        Assert.Equal(GetType(LorveTo.FrmV7SubMenuSHR), dll.getMenuType(4))
        For Each no As Integer In New Integer() {3, 4}
            Using guard As New MsgBoxGuard, frm As Form = dll.getMenuForm(no)
                frm.Show()
                Application.DoEvents()
                Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
                Assert.Equal("受領・返品メニュー", frm.Text)
                ' 帳票出力のボタンは V7 の受領・返品印刷を開く
                Dim opened As String = Nothing
                guard.Inspect = Sub(f As Form) opened = f.GetType.Name
                ' Button4 opens the print screen modally; the guard records its type name and
                ' closes it.
                CType(frm.Controls.Find("Button4", True)(0), Button).PerformClick()
                Assert.Equal("FrmV7PrintOutAcceptReturn", opened)
                frm.Close()
            End Using
        Next
    End Sub

End Class
