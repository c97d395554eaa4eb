' Each test gets a fresh temp root laid out like the application. It holds conf folders for chains
' 9999 and 1234, where 1234 is a copy of 9999 with its sysconf BMS_SYSTEM TYPE rewritten from 7 to
' 5. It also holds the shared conf files, the SQL schemas, xsd and rpt per chain, the wk folder
' tree, and seed master and seller rows in quateRen.mdb. Start opens a session in the same order
' the menu does, Exec and ItemRows reach the IT2data1 tables through named engines, and OpenMenu
' starts a menu number through clsDLLcontrol. ScreenGuard drives the screens from a 50 ms timer:
' it records and acknowledges message boxes, and for each newly shown modal form it runs the
' action registered under its type name once, then closes the form. Tests therefore register
' actions before OpenMenu and afterwards assert on Opened, Shown and the data left behind.
Imports System.IO
Imports Xunit

' メニュー番号（060 clsDLLcontrol）から開く画面を、メニューと同じ起動（clsIT2SystemStart）で動かす。
' 設定は出荷するサンプルチェーン 9999（app/conf/9999、旧型のチェーン 1234 はその BMS_SYSTEM を 5 にした写し）、
' 表は app/mdb のスキーマ。行はテストが入れる。
Public Class IT2MenuTests
    Implements IDisposable

    ''' <summary>
    ''' One temp root per test instance, deleted in Dispose.
    ''' </summary>
    Private ReadOnly root As String = Path.Combine(Path.GetTempPath(), "IT2MenuTests_" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Its info is the session that every test fills through Start and that every menu receives.
    ''' </summary>
    Private ReadOnly st As New IT2DLLctl.clsIT2SystemStart
    ''' <summary>
    ''' Created with the instance, so its timer is already ticking before any screen opens.
    ''' </summary>
    Private ReadOnly guard As New ScreenGuard

    Private Shared Function RepoApp() As String
        ' Walks up from the test output folder until a folder contains app\conf.
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until Directory.Exists(Path.Combine(d.FullName, "app", "conf"))
            d = d.Parent
        Loop
        Return Path.Combine(d.FullName, "app")
    End Function

    Public Sub New()
        For Each kind As String In New String() {"conf", "mdb", "xsd", "rpt", "wk"}
            Directory.CreateDirectory(Path.Combine(root, kind))
        Next
        ' Both chains get copies of chain 9999's configuration; chain 1234 differs only after the
        ' rewrite below.
        For Each chain As String In New String() {"9999", "1234"}
            Directory.CreateDirectory(Path.Combine(root, "conf", chain))
            For Each f As String In Directory.GetFiles(Path.Combine(RepoApp(), "conf", "9999"))
                File.Copy(f, Path.Combine(root, "conf", chain, Path.GetFileName(f)))
            Next
        Next
        ' wk のフォルダは app/wk のとおり（受信の取込が移す data\Backup はビルドが作る）
        Dim wk As String = Path.Combine(RepoApp(), "wk")
        ' Only the folder tree of app/wk is recreated, without files; Substring drops the app/wk
        ' prefix and its separator, so a folder wk\data gives data.
        For Each d As String In Directory.GetDirectories(wk, "*", SearchOption.AllDirectories)
            Directory.CreateDirectory(Path.Combine(root, "wk", d.Substring(wk.Length + 1)))
        Next
        Dim classic As String = Path.Combine(root, "conf", "1234", "sysconf.xml")
        ' The Replace matches only the exact text with a LF and four spaces of indent; any other
        ' layout leaves chain 1234 at type 7.
        File.WriteAllText(classic, File.ReadAllText(classic).Replace("<BMS_SYSTEM>" & vbLf & "    <TYPE>7</TYPE>", "<BMS_SYSTEM>" & vbLf & "    <TYPE>5</TYPE>"))
        For Each f As String In New String() {"IT2System.xml", "quateRenFunctional.xml"}
            File.Copy(Path.Combine(RepoApp(), "conf", f), Path.Combine(root, "conf", f))
        Next
        ' 処理中の表示を出さない（DIR_XML の NonDisplay.xml）
        File.WriteAllText(Path.Combine(root, "conf", "NonDisplay.xml"), "<x/>")
        For Each f As String In Directory.GetFiles(Path.Combine(RepoApp(), "mdb"), "*.sql")
            File.Copy(f, Path.Combine(root, "mdb", Path.GetFileName(f)))
        Next
        For Each kind As String In New String() {"xsd", "rpt"}
            For Each chain As String In New String() {"9999", "1234"}
                Directory.CreateDirectory(Path.Combine(root, kind, chain))
                ' Chain 9999's xsd and rpt files serve both chains.
                For Each f As String In Directory.GetFiles(Path.Combine(RepoApp(), kind, "9999"))
                    File.Copy(f, Path.Combine(root, kind, chain, Path.GetFileName(f)))
                Next
            Next
        Next
        ' Seed rows: a BST row for each chain and seller 001 for both, plus seller 002 on chain
        ' 9999 only, which the received-item test switches to.
        Dim db As New TelteVik.clsdbctl(Path.Combine(root, "mdb", "quateRen.mdb"))
        db.DBOpen()
        db.Execute("INSERT INTO ITMBST (BST_SYA_CD,BST_BST_NM,BST_KANA_NM,BST_DATA_KBN,BST_FIL_NUM2) VALUES ('9999','サンプル','ｻﾝﾌﾟﾙ','0',2)")
        db.Execute("INSERT INTO ITMBST (BST_SYA_CD,BST_BST_NM,BST_KANA_NM,BST_DATA_KBN,BST_FIL_NUM2) VALUES ('1234','旧型','ｷｭｳｶﾞﾀ','0',2)")
        For Each chain As String In New String() {"9999", "1234"}
            db.Execute("INSERT INTO SELLER_MASTER (SM_CHAIN_CD,SM_USER_CD,SM_CLAIM_NAME,SM_CLAIM_NAME_KANA,SM_CLAIM_CD,SM_CLAIM_GLN) VALUES ('" & chain & "','001','テスト商事','ﾃｽﾄ','C01','4900000000001')")
        Next
        db.Execute("INSERT INTO SELLER_MASTER (SM_CHAIN_CD,SM_USER_CD,SM_CLAIM_NAME,SM_CLAIM_NAME_KANA,SM_CLAIM_CD,SM_CLAIM_GLN) VALUES ('9999','002','二番商事','ﾆﾊﾞﾝ','C02','4900000000002')")
        db.DBClose()
        ' Each folder path ends in a separator.
        st.info.DIR_XML = Path.Combine(root, "conf") & Path.DirectorySeparatorChar
        st.info.DIR_MDB = Path.Combine(root, "mdb") & Path.DirectorySeparatorChar
        st.info.DIR_XSD = Path.Combine(root, "xsd") & Path.DirectorySeparatorChar
        st.info.DIR_RPT = Path.Combine(root, "rpt") & Path.DirectorySeparatorChar
        st.info.DIR_WK = Path.Combine(root, "wk") & Path.DirectorySeparatorChar
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The guard is stopped first so that no tick touches forms during teardown.
        guard.Dispose()
        Try
            ' ReceiveDir lies outside root and is removed on its own; all steps share one Try, so
            ' a failure skips the remaining steps and is swallowed.
            If Directory.Exists(ReceiveDir) Then Directory.Delete(ReceiveDir, True)
            ' The history database is closed before root, which holds it, is deleted.
            st.info.setHistoryDBClose()
            Directory.Delete(root, True)
        Catch
        End Try
    End Sub

    ' メニューと同じ順（連携先一覧、履歴 DB、チェーン、利用会社）でセッションを作る
    Private Function Start(Optional ByVal chain As String = "9999") As IT2ShareInfo.clsShareInfo
        ' Each step returns 0 on success, as asserted; the user is always 001 here, and tests that
        ' need another user call setUserName themselves.
        st.getChainList()
        st.info.setHistoryDBOpen()
        Assert.Equal(0, st.setChainCode(chain))
        Assert.Equal(0, st.setUserName("001"))
        Return st.info
    End Function

    ' 通信手順 FILE の受信フォルダ（DranoVel の dll の ..\wk\data）
    Private ReadOnly ReceiveDir As String = Path.Combine(Path.GetDirectoryName(GetType(DranoVel.clsCommunicationProcMain).Assembly.Location), "..", "wk", "data")

    ' 利用会社の通信手順を FILE にし（メニュー 13 が書く COMM_INFO.xml）、受信フォルダにファイル（名前の先頭 3 文字がデータ種）を置く
    Private Sub PutReceivedFile(ByVal name As String, ByVal user As String, ByVal ParamArray lines() As String)
        ' Loads the chain's communication settings for this user and sets the user's protocol to
        ' FILE, the setting the receive screen reads.
        Dim cx As New DranoVel.clsCommXml(st.info.DIR_CHAIN_XML, user)
        cx.initCiDs()
        cx.initUcDs()
        cx.setUserProtocol("FILE")
        Directory.CreateDirectory(ReceiveDir)
        ' Written in Shift_JIS, one line per argument.
        File.WriteAllLines(Path.Combine(ReceiveDir, name), lines, Text.Encoding.GetEncoding("Shift_JIS"))
    End Sub

    ' 受信画面（メニュー 6）の［受信］
    Private Shared Sub ClickReceive(ByVal f As Form)
        ' Looks only at buttons placed directly on the form, not nested ones, and throws if none
        ' has that caption.
        f.Controls.OfType(Of Button).First(Function(b) b.Text = "受信").PerformClick()
    End Sub

    ''' <summary>
    ''' The ACCEPTRETURN engine is started if stopped, then the IT2data1 connection runs the
    ''' statement, which must return 0.
    ''' </summary>
    Private Sub Exec(ByVal sql As String)
        Dim e As ZenmeRa.clsBaseEngine = st.info.DBECTL.getEngine("ACCEPTRETURN")
        If Not e.engineStatus Then e.engineStart(True)
        Assert.Equal(0, st.info.DBECTL.getDBctl("IT2data1").Execute(sql))
    End Sub

    ''' <summary>
    ''' Reads through the ITEM engine; a failed query reports the engine's ERR_MSG as the assert
    ''' message.
    ''' </summary>
    Private Function ItemRows(ByVal sql As String) As DataTable
        Dim e As ZenmeRa.clsBaseEngine = st.info.DBECTL.getEngine("ITEM")
        If Not e.engineStatus Then e.engineStart(True)
        Dim ds As New DataSet
        Assert.True(e.getDataDataSet(ds, "T", sql), e.ERR_MSG)
        Return ds.Tables(0)
    End Function

    ' メニュー番号の画面をメニューと同じく模様で開き、閉じるまで待つ
    Private Sub OpenMenu(ByVal menuNo As Integer)
        Dim dll As New IT2DLLctl.clsDLLcontrol(st.info)
        ' In these tests it is the guard that closes the opened screen and lets this call return.
        dll.MainMenuStartDll(menuNo)
    End Sub

    ' 開いた画面（メッセージボックス以外）に、型名ごとの操作をメッセージループから一度ずつ行い、その後閉じる。
    ' メッセージボックスは記録して「はい」/ OK で閉じる。
    Private NotInheritable Class ScreenGuard
        Implements IDisposable
        ''' <summary>
        ''' Text of each message box in the order shown, built from all of its private string fields
        ''' joined by spaces.
        ''' </summary>
        Public ReadOnly Shown As New List(Of String)
        ''' <summary>
        ''' Type names of handled modal forms in the order they were first seen; the list keeps
        ''' growing across OpenMenu calls within one test.
        ''' </summary>
        Public ReadOnly Opened As New List(Of String)
        ''' <summary>
        ''' Keyed by form type name; each action is removed once used, so a second form of the same
        ''' type gets no action unless the test registers one again.
        ''' </summary>
        Public ReadOnly Actions As New Dictionary(Of String, Action(Of Form))
        ''' <summary>
        ''' Stops a form that stays open across ticks from being handled twice.
        ''' </summary>
        Private ReadOnly seen As New HashSet(Of Form)
        ''' <summary>
        ''' A Windows Forms timer, so ticks arrive on the UI thread whenever a message loop pumps,
        ''' including the loops of modal forms.
        ''' </summary>
        Private WithEvents tmr As New Timer With {.Interval = 50}
        Public Sub New()
            tmr.Start()
        End Sub
        Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                ' Message boxes are recognised by type name alone and are checked before the modal
                ' test.
                If f.GetType.Name.Contains("MessageBox") Then
                    Shown.Add(String.Join(" ", f.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
                        .Where(Function(fi) fi.FieldType Is GetType(String)).Select(Function(fi) CStr(fi.GetValue(f)))))
                    ' Presses Yes or OK when such a button exists; otherwise the box is just
                    ' closed.
                    Dim ok As Button = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.DialogResult = DialogResult.Yes OrElse b.DialogResult = DialogResult.OK)
                    If ok IsNot Nothing Then ok.PerformClick() Else f.Close()
                ElseIf f.Modal AndAlso f.Visible AndAlso seen.Add(f) Then
                    Opened.Add(f.GetType.Name)
                    Dim act As Action(Of Form) = Nothing
                    Actions.TryGetValue(f.GetType.Name, act)
                    Actions.Remove(f.GetType.Name)
                    ' BeginInvoke defers the action and the close until this tick has returned. If
                    ' the action opens another modal form, later ticks handle that form while the
                    ' action is still running, which is how nested screens are walked in order.
                    f.BeginInvoke(New MethodInvoker(Sub()
                                                        If act IsNot Nothing Then act(f)
                                                        f.Close()
                                                    End Sub))
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            ' This only stops the timer.
            tmr.Stop()
        End Sub
    End Class

    Private Shared Sub Click(ByVal f As Form, ByVal name As String)
        ' Searches nested controls as well and takes the first match, which must be a Button.
        CType(f.Controls.Find(name, True)(0), Button).PerformClick()
    End Sub

    ' 出力画面（PrivoLia の出力基底）：条件コンボの 1 段目に値を選び、出力先を入れて出力処理開始を押す
    Private Shared Sub RunOutput(ByVal f As Form, ByVal outFile As String, ByVal cond1 As String)
        Dim from As ComboBox = CType(f.Controls.Find("cboWhere11", True)(0), ComboBox)
        ' IndexOf gives -1 for a value that is not in the list, which leaves nothing selected.
        from.SelectedIndex = from.Items.IndexOf(cond1)
        f.Controls.Find("txtOutPath", True)(0).Text = outFile
        ' Button1 starts the output.
        Click(f, "Button1")
    End Sub

    ' 受領・返品のサブメニュー（メニュー 3 / 4）のデータファイル出力：条件の 1 段目を選んだ伝票の明細を、データ種のレイアウトどおり CSV に書く
    ' （3 のボタン 7 = 返品 RTN、ボタン 6 = 受領訂正 RCC、4 のボタン 10 = 集計表受領 SHR）
    <Theory>
    <InlineData(3, "FrmV7SubMenuREC", "Button7", "FrmV7ReturnDataOutput", "20261205", """T001"",""H001"",""F1"","""",20261205,""1"",""りんご"",2,,")>
    <InlineData(3, "FrmV7SubMenuREC", "Button6", "FrmV7AcceptCorrectDataOutput", "20261206", """T003"",""C003"",""F1"",20261206,""1"",""みかん"",5,4,400")>
    <InlineData(4, "FrmV7SubMenuSHR", "Button10", "FrmV7PickAcceptDataOutput", "20261207", """P001"",""S1"",20261207,""1"",""りんご"",""F1"",3,,600,""01""")>
    Public Sub SubMenuDataOutputsWriteTheirDataKind(ByVal menuNo As Integer, ByVal subMenu As String, ByVal button As String, ByVal form As String, ByVal cond1 As String, ByVal expected As String)
        Start()
        ' Two returns: R1 on the day given as cond1 for RTN, and R2 on an earlier day, which that
        ' selection leaves out.
        Exec("INSERT INTO RETURN_LIST (RL_INDEX, RL_CHAIN_CD, RL_CLAIM_CD, RL_TRADE_NUMBER, RL_ADD_TRADE_NUMBER, RL_FINL_DELV_CD, RL_TRANS_OWNERSHIP_DATE) VALUES ('R1','9999','001','T001','H001','F1',20261205)")
        Exec("INSERT INTO RETURN_LIST (RL_INDEX, RL_CHAIN_CD, RL_CLAIM_CD, RL_TRADE_NUMBER, RL_ADD_TRADE_NUMBER, RL_FINL_DELV_CD, RL_TRANS_OWNERSHIP_DATE) VALUES ('R2','9999','001','T002','H002','F1',20261120)")
        Exec("INSERT INTO RETURN_DETAILS (RD_INDEX, RD_LINE_NO, RD_ITEM_NAME, RD_RET_QUANT) VALUES ('R1','1','りんご',2)")
        Exec("INSERT INTO RETURN_DETAILS (RD_INDEX, RD_LINE_NO, RD_ITEM_NAME, RD_RET_QUANT) VALUES ('R2','1','なし',3)")
        ' 受領（区分 0）と受領訂正（区分 1）
        Exec("INSERT INTO ACCEPT_LIST (AL_INDEX, AL_CHAIN_CD, AL_CLAIM_CD, AL_TRADE_NUMBER, AL_ADD_TRADE_NUMBER, AL_FINL_DELV_CD, AL_TRANS_OWNERSHIP_DATE, AL_ACCEPT_TYPE) VALUES ('A1','9999','001','T003','','F1',20261206,0)")
        ' The correction A2 shares trade T003 with A1; the RCC output holds only A2's line, with 5
        ' shipped and 4 accepted for 400.
        Exec("INSERT INTO ACCEPT_LIST (AL_INDEX, AL_CHAIN_CD, AL_CLAIM_CD, AL_TRADE_NUMBER, AL_ADD_TRADE_NUMBER, AL_FINL_DELV_CD, AL_TRANS_OWNERSHIP_DATE, AL_ACCEPT_TYPE) VALUES ('A2','9999','001','T003','C003','F1',20261206,1)")
        Exec("INSERT INTO ACCEPT_DETAILS (AD_INDEX, AD_LINE_NO, AD_ITEM_NAME, AD_SHIP_QUANT, AD_ACCEPT_QUANT, AD_AMOUNT_ORIGNL_PRICE) VALUES ('A1','1','みかん',5,5,500)")
        Exec("INSERT INTO ACCEPT_DETAILS (AD_INDEX, AD_LINE_NO, AD_ITEM_NAME, AD_SHIP_QUANT, AD_ACCEPT_QUANT, AD_AMOUNT_ORIGNL_PRICE) VALUES ('A2','1','みかん',5,4,400)")
        ' One pick-acceptance slip with one line of 3 for 600 and reason 01, which the SHR output
        ' writes.
        Exec("INSERT INTO PICKACCEPT_LIST (PAL_INDEX, PAL_CHAIN_CD, PAL_CLAIM_CD, PAL_SELLER_CD, PAL_TRADE_NUMBER, PAL_FINL_DELV_DATE) VALUES ('2001','9999','001','S1','P001',20261207)")
        Exec("INSERT INTO PICKACCEPT_DETAILS (PAD_INDEX, PAD_LINE_NO, PAD_ITEM_NAME, PAD_FINL_DELV_CD, PAD_QUANT, PAD_AMOUNT_ORIGNL_PRICE, PAD_CORRECT_REASON_CD) VALUES ('2001','1','りんご','F1',3,600,'01')")
        Dim outFile As String = Path.Combine(root, "wk", "out.csv")
        ' Two-stage actions: the sub-menu presses its button, which opens the output form, and the
        ' second action handles that form.
        guard.Actions(subMenu) = Sub(f) Click(f, button)
        guard.Actions(form) = Sub(f) RunOutput(f, outFile, cond1)
        OpenMenu(menuNo)
        ' Exactly the sub-menu and then the output form were opened.
        Assert.Equal(New String() {subMenu, form}, guard.Opened.ToArray)
        ' Exactly one message box, the completion message.
        Assert.True(guard.Shown.Count = 1 AndAlso guard.Shown(0).Contains("ファイル出力が完了しました"), String.Join("|", guard.Shown))
        Assert.Equal(New String() {expected}, File.ReadAllLines(outFile, Text.Encoding.GetEncoding("Shift_JIS")))
    End Sub

    ' 一覧の行の詳細ボタン（MultiRow のボタンセル）を押す
    Private Shared Sub ClickDetailButton(ByVal grid As GarleDex.IT2EXECMultiRow.GcMultiRow, ByVal row As Integer)
        ' The MultiRow is expected to hold a DataGridView as its first child control.
        Dim dgv As DataGridView = CType(grid.Controls(0), DataGridView)
        ' Calls the protected OnCellContentClick through reflection with the Btn_Cell1 cell of the
        ' given row, as a click on that button cell would.
        GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic) _
            .Invoke(dgv, New Object() {New DataGridViewCellEventArgs(grid.Rows(row).Cells("Btn_Cell1").CellIndex, row)})
    End Sub

    ' メニュー 4 の集計表受領一覧から、差異のある伝票の明細（ピッキング検品明細）を開く：行は納品先ごとの指示・検品の数量を
    ' 並べ、数量の違う行と合計を赤にする
    <Fact>
    Public Sub MenuFourPickAcceptListOpensTheDetails()
        Start()
        ' The order total of 6 against 5 accepted gives slip P002 a difference.
        Exec("INSERT INTO PICKORDER_LIST (POL_INDEX, POL_CHAIN_CD, POL_CLAIM_CD, POL_SELLER_CD, POL_SELLER_NAME, POL_TRADE_NUMBER, POL_FINL_DELV_DATE, POL_QUANT_TOTAL, POL_WEIGHT_TOTAL, POL_AMOUNT_ORIGNL_PRICE_TOTAL, POL_AMOUNT_SELL_PRICE_TOTAL) VALUES ('1002','9999','001','S1','取引先一','P002',20261201,6,3,600,900)")
        Exec("INSERT INTO PICKACCEPT_LIST (PAL_INDEX, PAL_CHAIN_CD, PAL_CLAIM_CD, PAL_SELLER_CD, PAL_SELLER_NAME, PAL_TRADE_NUMBER, PAL_FINL_DELV_DATE, PAL_QUANT_TOTAL, PAL_WEIGHT_TOTAL, PAL_AMOUNT_ORIGNL_PRICE_TOTAL, PAL_AMOUNT_SELL_PRICE_TOTAL) VALUES ('2002','9999','001','S1','取引先一','P002',20261201,5,3,600,900)")
        ' Ordered: 4 apples to F1 and 2 mandarins to F2.
        For Each v As String In New String() {"'1002','9999','001','1','りんご','F1','本店',4,600", "'1002','9999','001','2','みかん','F2','支店',2,300"}
            Exec("INSERT INTO PICKORDER_DETAILS (POD_INDEX, POD_CHAIN_CD, POD_CLAIM_CD, POD_LINE_NO, POD_ITEM_NAME, POD_FINL_DELV_CD, POD_FINL_DELV_NAME, POD_QUANT, POD_AMOUNT_ORIGNL_PRICE) VALUES (" & v & ")")
        Next
        ' Accepted: 3 apples with reason 01 and 2 mandarins with no reason.
        For Each v As String In New String() {"'2002','9999','001','1','りんご','F1','本店',3,600,'01'", "'2002','9999','001','2','みかん','F2','支店',2,300,NULL"}
            Exec("INSERT INTO PICKACCEPT_DETAILS (PAD_INDEX, PAD_CHAIN_CD, PAD_CLAIM_CD, PAD_LINE_NO, PAD_ITEM_NAME, PAD_FINL_DELV_CD, PAD_FINL_DELV_NAME, PAD_QUANT, PAD_AMOUNT_ORIGNL_PRICE, PAD_CORRECT_REASON_CD) VALUES (" & v & ")")
        Next
        ' Filled by the details action and checked after OpenMenu returns.
        Dim lines As New List(Of String), red As New List(Of Boolean), title As String = Nothing, totalRed As Boolean
        guard.Actions("FrmV7SubMenuSHR") = Sub(f) Click(f, "Button8")
        ' Searches the period and presses the detail button of row 0; the details form then opens
        ' while this action is still running, and the guard handles it.
        guard.Actions("FrmV7PickAcceptList") = Sub(f)
                                                   Dim list As LorveTo.FrmV7PickAcceptList = CType(f, LorveTo.FrmV7PickAcceptList)
                                                   list.txtDateFrom.Text = "20261201"
                                                   list.txtDateTo.Text = "20261231"
                                                   list.SearchButtonClick()
                                                   ClickDetailButton(list.GcMultiRow1, 0)
                                               End Sub
        guard.Actions("FrmV7PickAcceptDetails") = Sub(f)
                                                      Dim d As LorveTo.FrmV7PickAcceptDetails = CType(f, LorveTo.FrmV7PickAcceptDetails)
                                                      title = d.Text
                                                      For Each r As GrapeCity.Win.MultiRow.Row In d.GcMultiRow1.Rows
                                                          lines.Add(String.Join(",", {"Txt_Cell1", "Txt_Cell2", "Txt_Cell7", "Txt_Cell8", "Txt_Cell13", "Txt_Cell14", "Txt_Cell15", "Txt_Cell16", "Txt_Cell17"}.Select(Function(c) CStr(r.Cells(c).Value))))
                                                          ' Colour of each row's accepted-quantity cell.
                                                          red.Add(r.Cells("Txt_Cell8").Style.ForeColor = Color.Red)
                                                      Next
                                                      totalRed = d.txtTotal2.ForeColor = Color.Red
                                                  End Sub
        OpenMenu(4)
        Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
        Assert.Equal(New String() {"FrmV7SubMenuSHR", "FrmV7PickAcceptList", "FrmV7PickAcceptDetails"}, guard.Opened.ToArray)
        Assert.Equal("ピッキング検品明細", title)
        ' 行・商品名・指示数量・検品数量、納品先 1（本店）の指示・検品・訂正理由、納品先 2（支店）の指示・検品
        Assert.Equal(New String() {"1,りんご,4,3,4,3,01:欠品,0,0", "2,みかん,2,2,0,0,,2,2"}, lines.ToArray)
        ' Only the first line is red, where 4 were ordered and 3 accepted.
        Assert.Equal(New Boolean() {True, False}, red.ToArray)
        Assert.True(totalRed)
    End Sub

    ' メニュー 1 / 2（データ取込・データ出力）：サンプルのデータ種（商品マスタ MTI）の CSV を取り込み、商品コードを選んで書き出す。
    ' V7 のチェーン（9999）と旧型のチェーン（1234）で、それぞれの画面が同じ定義で動き、同じ商品コードの他チェーンの行には触れない
    <Theory>
    <InlineData("9999", "1234", "FrmV7DataInput", "FrmV7DataOutput")>
    <InlineData("1234", "9999", "frmDataInput", "frmDataOutput")>
    Public Sub MenusOneAndTwoImportAndExportTheItemMaster(ByVal chain As String, ByVal other As String, ByVal inForm As String, ByVal outForm As String)
        ' Session on the chain under test; other names the chain whose row must stay untouched.
        Start(chain)
        ' 前の取込の行（他チェーンの B002、自チェーンの B002）：取り込むのは A001 の新規と B002 の更新だけ
        Exec("INSERT INTO ITEM_MASTER (IM_CHAIN_CD, IM_USER_CD, IM_ITEM_CD, IM_ITEM_NAME) VALUES ('" & other & "','001','B002','他チェーン')")
        ' Existing B002 row for this chain, which the import is expected to rename.
        Exec("INSERT INTO ITEM_MASTER (IM_CHAIN_CD, IM_USER_CD, IM_ITEM_CD, IM_ITEM_NAME) VALUES ('" & chain & "','001','B002','旧名')")
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding("Shift_JIS")
        Dim inFile As String = Path.Combine(root, "wk", "item.csv"), outFile As String = Path.Combine(root, "wk", "out.csv")
        ' Two lines for user 001: A001 is new and B002 is an update, which gives one new and one
        ' updated slip in the message.
        File.WriteAllText(inFile, """001"",""A001"",""りんご"",12,100,198" & vbCrLf & """001"",""B002"",""みかん"",6,50,98" & vbCrLf, sjis)
        guard.Actions(inForm) = Sub(f)
                                    f.Controls.Find("txtInFile", True)(0).Text = inFile
                                    Click(f, "Button1")
                                End Sub
        OpenMenu(1)
        Assert.True(guard.Shown.Count = 1 AndAlso guard.Shown(0).Contains("新規件数(伝票) ： 1 件") AndAlso guard.Shown(0).Contains("更新件数(伝票) ： 1 件"), String.Join("|", guard.Shown))
        ' The export picks item code B002 in the first condition.
        guard.Actions(outForm) = Sub(f) RunOutput(f, outFile, "B002")
        OpenMenu(2)
        ' Opened holds the forms of both menus, since the guard lives for the whole test.
        Assert.Equal(New String() {inForm, outForm}, guard.Opened.ToArray)
        Assert.True(guard.Shown.Count = 2 AndAlso guard.Shown(1).Contains("ファイル出力が完了しました"), String.Join("|", guard.Shown))
        ' The export shows B002 with the imported name and numbers, not 旧名.
        Assert.Equal(New String() {"""001"",""B002"",""みかん"",6,50,98"}, File.ReadAllLines(outFile, sjis))
        Dim rows As DataTable = ItemRows("SELECT IM_CHAIN_CD, IM_ITEM_NAME FROM ITEM_MASTER WHERE IM_ITEM_CD = 'B002' ORDER BY IM_CHAIN_CD")
        ' There is still one B002 row per chain, so the import updated the row in place.
        Assert.Equal(New String() {"1234", "9999"}, rows.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray)
        Assert.Equal("他チェーン", rows.Select("IM_CHAIN_CD = '" & other & "'")(0)("IM_ITEM_NAME"))
        ' Three rows end up with an IM_INDEX.
        Assert.Equal(3, ItemRows("SELECT IM_INDEX FROM ITEM_MASTER WHERE IM_INDEX IS NOT NULL").Rows.Count)
    End Sub

    ' メニュー 6（受信、通信手順 FILE）：受信した商品マスタ（MTI）のファイルを既定の定義で ITEM_MASTER に取り込み、wk\data\Backup へ移す。
    ' 利用会社 001、002 の順に受信し、それぞれ自分の商品だけを書き、数える（入出力履歴の新規・更新件数）
    <Fact>
    Public Sub MenuSixImportsTheReceivedItemFile()
        Start()
        For Each user As String In New String() {"001", "002"}
            ' The user is switched before the file is placed and the menu opened, so each pass
            ' receives as that user.
            Assert.Equal(0, st.setUserName(user))
            ' The file is MTI0001.csv or MTI0002.csv, holding A001 and B followed by the user
            ' code, for example B001 for user 001.
            PutReceivedFile("MTI0" & user & ".csv", user, """" & user & """,""A001"",""りんご"",12,100,198", """" & user & """,""B" & user & """,""みかん"",6,50,98")
            ' Registered on every pass, because the guard removes an action once it has been used.
            guard.Actions("FrmV7Receive") = AddressOf ClickReceive
            OpenMenu(6)
            Threading.Thread.Sleep(1000) ' 履歴の管理番号は秒と受信ごとの連番
        Next
        Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
        Assert.Equal(New String() {"FrmV7Receive", "FrmV7Receive"}, guard.Opened.ToArray)
        ' Both users have their own A001, and each received only its own lines.
        Assert.Equal({"001,A001", "001,B001", "002,A001", "002,B002"}, ItemRows("SELECT IM_USER_CD, IM_ITEM_CD FROM ITEM_MASTER WHERE IM_CHAIN_CD = '9999' ORDER BY IM_USER_CD, IM_ITEM_CD").Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
        Dim ds As DataSet = Nothing
        CType(st.info.HISTORY_DBCTL_OBJECT, TelteVik.clsdbctl).OpenDataSet(ds, "H", "SELECT IOH_CLAIM_CD, IOH_INPUT_P_COUNT, IOH_UPDATE_P_COUNT FROM INOUT_HISTORY ORDER BY IOH_NO")
        ' For each user, 2 new and 0 updated rows in the in/out history.
        Assert.Equal({"001,2,0", "002,2,0"}, ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
        ' The received file is moved under root's wk\data\Backup.
        Assert.True(File.Exists(Path.Combine(root, "wk", "data", "Backup", "MTI0002.csv")))
        ' No received file is left in ReceiveDir.
        Assert.Empty(Directory.GetFiles(ReceiveDir))
    End Sub

    ' 受信した受領（REC）・返品（RTN）の行（請求取引先、取引番号、[取引付属番号、] 支払法人、発注者、取引先、最終納品先、名、[最終納品日、] 計上日、明細）
    Private Sub PutReceivedAcceptAndReturn(ByVal acceptLines() As String, ByVal returnLine As String)
        ' Every accept line gets the same leading fields for slip T001 and delivery point F1; the
        ' return slip is H001 and points at T001.
        PutReceivedFile("REC0001.csv", "001", acceptLines.Select(Function(l) """001"",""T001"",""P1"",""B1"",""S1"",""F1"",""本店"",20261205,20261205," & l).ToArray)
        PutReceivedFile("RTN0001.csv", "001", """001"",""H001"",""T001"",""P1"",""B1"",""S1"",""F1"",""本店"",20261205," & returnLine)
    End Sub

    ' 旧型の一覧（frmBaseList）：計上日の期間で検索し、欄の値を並べる
    Private Shared Function ListAction(ByVal listed As List(Of String), ByVal ParamArray cols() As String) As Action(Of Form)
        ' Fills the period, searches through frmBaseList and appends the texts of the named
        ' controls in the given order; several menus append to one list, so the expected list
        ' follows the order of the menus.
        Return Sub(f)
                   f.Controls.Find("txtDateFrom", True)(0).Text = "20261201"
                   f.Controls.Find("txtDateTo", True)(0).Text = "20261231"
                   CType(f, GarleDex.frmBaseList).SearchButtonClick()
                   listed.AddRange(cols.Select(Function(c) f.Controls.Find(c, True)(0).Text))
               End Sub
    End Function

    ' メニュー 6 で受信した受領（REC、明細 2 行）・返品（RTN）を既定の定義で ACCEPT_LIST / RETURN_LIST と明細に取り込み（伝票の計は明細から、計上日は明細にも、返品の明細には元行番号）、
    ' メニュー 3 の受領・返品一覧が並べる
    <Fact>
    Public Sub MenuThreeListsTheReceivedAcceptsAndReturns()
        Start()
        ' Accept lines: 8 of 10 apples for 800 and 5 of 5 mandarins for 250; return: 2 apples for
        ' 200.
        PutReceivedAcceptAndReturn({"""1"",""りんご"",10,8,100,800", """2"",""みかん"",5,5,50,250"}, """1"",""1"",""りんご"",2,100,200")
        guard.Actions("FrmV7Receive") = AddressOf ClickReceive
        OpenMenu(6)
        Dim rows As New List(Of String)
        guard.Actions("FrmV7SubMenuREC") = Sub(f) Click(f, "Button1")
        guard.Actions("FrmV7AcceptReturnList") = Sub(f)
                                                     Dim list As LorveTo.FrmV7AcceptReturnList = CType(f, LorveTo.FrmV7AcceptReturnList)
                                                     list.txtDateFrom.Text = "20261201"
                                                     list.txtDateTo.Text = "20261231"
                                                     list.SearchButtonClick()
                                                     For Each r As GrapeCity.Win.MultiRow.Row In list.GcMultiRow1.Rows
                                                         rows.Add(String.Join(",", {"Txt_Cell2", "Txt_Cell4", "Txt_Cell7", "Txt_Cell8"}.Select(Function(c) CStr(r.Cells(c).Value))))
                                                     Next
                                                 End Sub
        OpenMenu(3)
        Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
        Assert.Equal(New String() {"FrmV7Receive", "FrmV7SubMenuREC", "FrmV7AcceptReturnList"}, guard.Opened.ToArray)
        ' The accept slip's totals come from its lines, 8 + 5 = 13 and 800 + 250 = 1050; the
        ' return slip carries 2 and 200.
        Assert.Equal(New String() {"0,F1,13,1050", "2,F1,2,200"}, rows.ToArray)
        Dim lines As DataTable = ItemRows("SELECT AD_CHAIN_CD, AD_CLAIM_CD, AD_TRADE_NUMBER, AD_LINE_NO, AD_TRANS_OWNERSHIP_DATE, AD_ITEM_NAME FROM ACCEPT_DETAILS INNER JOIN ACCEPT_LIST ON AD_INDEX = AL_INDEX UNION ALL " &
                                       "SELECT RD_CHAIN_CD, RD_CLAIM_CD, RD_TRADE_NUMBER, RD_ADD_LINE_NO, RD_TRANS_OWNERSHIP_DATE, RD_ITEM_NAME FROM RETURN_DETAILS INNER JOIN RETURN_LIST ON RD_INDEX = RL_INDEX")
        ' The booking date is copied to every detail line, and the return detail reports its
        ' original line number, 1.
        Assert.Equal(New String() {"9999,001,T001,1,20261205,りんご", "9999,001,T001,2,20261205,みかん", "9999,001,H001,1,20261205,りんご"}, lines.Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)).ToArray)
    End Sub

    ' 旧型チェーンの受信（メニュー 6）：受領・返品を取り込み、sysconf CLAIM_CREATE_CTRL のとおり利用会社の出荷・受領・返品から売掛を作る。
    ' 受領一覧（3）・返品一覧（31）・売掛一覧（32）が並べ、売掛データ出力（35）が書く
    <Fact>
    Public Sub ClassicReceiveOfAcceptsAndReturnsBuildsTheCreditSalesThatMenusThirtyTwoAndThirtyFiveShow()
        Start("1234")
        ' 伝票 T001：出荷 10 個 1000 円（テストが入れる）、受信する受領 8 個 800 円、返品 2 個 200 円
        Exec("INSERT INTO ORDERSHIP_LIST (OL_INDEX, OL_CHAIN_CD, OL_PAYER_CD, OL_BUYER_CD, OL_TRADE_NUMBER, OL_FINL_DELV_CD, OL_CLAIM_CD, OL_SELLER_CD, OL_FINL_DELV_DATE, OL_SHIP_QUANT_TOTAL, OL_SHIP_AMOUNT_ORIGNL_PRICE_TOTAL, OL_SHIPTRANS_DATE) " &
             "VALUES ('O1','1234','P1','B1','T001','F1','001','S1',20261205,10,1000,'2026/12/05 10:00:00')")
        ' The shipment detail: 10 apples for 1000.
        Exec("INSERT INTO ORDERSHIP_DETAILS (OD_INDEX, OD_CHAIN_CD, OD_CLAIM_CD, OD_TRADE_NUMBER, OD_LINE_NO, OD_ITEM_NAME, OD_SHIP_QUANT, OD_SHIP_AMOUNT_ORIGNL_PRICE) VALUES ('O1','1234','001','T001',1,'りんご',10,1000)")
        PutReceivedAcceptAndReturn({"""1"",""りんご"",10,8,100,800"}, """1"",""1"",""りんご"",2,100,200")
        ' 受領の無い返品 T002：旧型チェーンのは返品だけの売掛になり、受信したのでないチェーン 9999 のは売掛にならず抽出日時も押されない
        For Each chain As String In New String() {"1234", "9999"}
            Exec("INSERT INTO RETURN_LIST (RL_INDEX, RL_CHAIN_CD, RL_CLAIM_CD, RL_TRADE_NUMBER, RL_ADD_TRADE_NUMBER, RL_TRANS_OWNERSHIP_DATE, RL_QUANT_TOTAL) VALUES ('R" & chain & "','" & chain & "','001','H002','T002',20261205,1)")
        Next
        ' The classic chain's receive form is frmReceive.
        guard.Actions("frmReceive") = AddressOf ClickReceive
        OpenMenu(6)
        Dim listed As New List(Of String)
        ' From the accept list: T001 and 8.
        guard.Actions("FrmAcceptList") = ListAction(listed, "txtColB1", "txtColF1")
        OpenMenu(3)
        ' From the return list: T001 and 2.
        guard.Actions("FrmReturnList") = ListAction(listed, "txtColB1", "txtColG1")
        OpenMenu(31)
        ' From the credit-sale list: T001, 8, 2 and 3 from the first row, and T002 from the second
        ' row's first column.
        guard.Actions("FrmCreditSaleList") = ListAction(listed, "txtColB1", "txtColF1", "txtColG1", "txtColK1", "txtColB2")
        OpenMenu(32)
        Dim outFile As String = Path.Combine(root, "wk", "cds.csv")
        guard.Actions("frmCreditSaleDataOutput") = Sub(f) RunOutput(f, outFile, "20261205")
        OpenMenu(35)
        Assert.True(guard.Shown.Count = 1 AndAlso guard.Shown(0).Contains("ファイル出力が完了しました"), String.Join("|", guard.Shown))
        Assert.Equal(New String() {"frmReceive", "FrmAcceptList", "FrmReturnList", "FrmCreditSaleList", "frmCreditSaleDataOutput"}, guard.Opened.ToArray)
        Assert.Equal(New String() {"T001", "8", "T001", "2", "T001", "8", "2", "3", "T002"}, listed.ToArray)
        ' Chain 9999 gets no credit sale.
        Assert.Equal(0, ItemRows("SELECT CL_INDEX FROM CREDITSALE_LIST WHERE CL_CHAIN_CD = '9999'").Rows.Count)
        ' Only chain 9999's return stays without a credit-sale date.
        Assert.Equal("R9999", ItemRows("SELECT RL_INDEX FROM RETURN_LIST WHERE RL_CREDITSALE_DATE IS NULL").Rows.Cast(Of DataRow).Single()(0))
        ' Shipped 10, accepted 8, returned 2 and amount 800, on one line for T001.
        Assert.Equal(New String() {"""T001"",""F1"",""本店"",20261205,""3"",""1"",""りんご"",10,8,2,800"}, File.ReadAllLines(outFile, Text.Encoding.GetEncoding("Shift_JIS")))
        ' 返品は元行番号で受領の行に付く：行の返品は 2 個、単価 100、金額 200
        Assert.Equal("2,100,200", String.Join(",", ItemRows("SELECT CD_RETURN_QUANT, CD_ORIGNL_PRICE_RETURN, CD_AMOUNT_ORIGNL_PRICE_RETURN FROM CREDITSALE_DETAILS WHERE CD_CHAIN_CD = '1234'").Rows.Cast(Of DataRow).Single.ItemArray))
    End Sub

    ' 受信（メニュー 6）の売掛作成：計上日が受領（12/10、2 行 11 個）と同じ返品 H302 は受領の売掛から引き、後の日（12/12）の返品 H301 は
    ' 返品だけの売掛（符号 -）になる。旧型チェーンでは売掛一覧（32）が並べる
    <Theory>
    <InlineData("9999", "FrmV7Receive")>
    <InlineData("1234", "frmReceive")>
    Public Sub ReturnBookedOnALaterDayThanItsAcceptIsItsOwnCreditSale(ByVal chain As String, ByVal receiveForm As String)
        Start(chain)
        ' Accept slip T101: 6 apples for 600 and 5 mandarins for 250, 11 items for 850 in all.
        PutReceivedFile("REC0001.csv", "001", {"""1"",""りんご"",6,6,100,600", """2"",""みかん"",5,5,50,250"}.Select(Function(l) """001"",""T101"",""P1"",""B1"",""S1"",""F1"",""本店"",20261210,20261210," & l).ToArray)
        ' H301 has two lines, 2 apples for 200 and 1 mandarin for 50, booked on a later day; H302
        ' returns 1 apple for 100 on the accept's own day.
        PutReceivedFile("RTN0001.csv", "001", """001"",""H301"",""T101"",""P1"",""B1"",""S1"",""F1"",""本店"",20261212,""1"",""1"",""りんご"",2,100,200",
                        """001"",""H301"",""T101"",""P1"",""B1"",""S1"",""F1"",""本店"",20261212,""2"",""2"",""みかん"",1,50,50",
                        """001"",""H302"",""T101"",""P1"",""B1"",""S1"",""F1"",""本店"",20261210,""1"",""1"",""りんご"",1,100,100")
        guard.Actions(receiveForm) = AddressOf ClickReceive
        OpenMenu(6)
        Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
        Dim cl As DataTable = ItemRows("SELECT CL_TRADE_NUMBER, CL_TRANS_OWNERSHIP_DATE, CL_CLAIM_SIGN, CL_QUANT_TOTAL_RETURN, CL_QUANT_TOTAL_INVOICE, CL_ORIGNLPRICE_TOTAL_INVOICE FROM CREDITSALE_LIST WHERE CL_CHAIN_CD = '" & chain & "' ORDER BY CL_TRANS_OWNERSHIP_DATE")
        ' Same day: 11 − 1 = 10 and 850 − 100 = 750, with 1 returned and sign +. Later day: 2 + 1
        ' = 3 returned, giving −3 and −250 with sign −.
        Assert.Equal(New String() {"T101,20261210,+,1,10,750", "T101,20261212,-,3,-3,-250"}, cl.Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)).ToArray)
        ' Only the classic chain has its credit-sale list screen checked here.
        If chain = "1234" Then
            Dim listed As New List(Of String)
            guard.Actions("FrmCreditSaleList") = ListAction(listed, "txtColB1", "txtColG1", "txtColB2", "txtColG2")
            OpenMenu(32)
            ' Columns B and G of each of the two rows.
            Assert.Equal(New String() {"T101", "1", "T101", "3"}, listed.ToArray)
        End If
    End Sub

    ' 旧型チェーンの受領・返品・売掛の一覧（メニュー 3 / 31 / 32）：計上日の期間で検索し、1 行目の明細ボタンで伝票の明細を開く
    <Theory>
    <InlineData(3, "FrmAcceptList", "FrmAcceptCorrect", "T001")>
    <InlineData(31, "FrmReturnList", "FrmReturnCorrect", "T002")>
    <InlineData(32, "FrmCreditSaleList", "FrmCreditSaleDetails", "T003")>
    Public Sub ClassicListMenusOpenTheSlipDetails(ByVal menuNo As Integer, ByVal listForm As String, ByVal detailForm As String, ByVal trade As String)
        Start("1234")
        ' One slip of each kind with its own trade number, so the detail form shows which slip it
        ' opened.
        Exec("INSERT INTO ACCEPT_LIST (AL_INDEX, AL_CHAIN_CD, AL_CLAIM_CD, AL_TRADE_NUMBER, AL_TRANS_OWNERSHIP_DATE) VALUES ('A1','1234','001','T001',20261205)")
        Exec("INSERT INTO ACCEPT_DETAILS (AD_INDEX, AD_LINE_NO, AD_ITEM_NAME) VALUES ('A1','1','りんご')")
        Exec("INSERT INTO RETURN_LIST (RL_INDEX, RL_CHAIN_CD, RL_CLAIM_CD, RL_TRADE_NUMBER, RL_TRANS_OWNERSHIP_DATE) VALUES ('R1','1234','001','T002',20261205)")
        Exec("INSERT INTO RETURN_DETAILS (RD_INDEX, RD_LINE_NO, RD_ITEM_NAME) VALUES ('R1','1','りんご')")
        Exec("INSERT INTO CREDITSALE_LIST (CL_INDEX, CL_CHAIN_CD, CL_CLAIM_CD, CL_TRADE_NUMBER, CL_TRANS_OWNERSHIP_DATE, CL_STATUS) VALUES ('C1','1234','001','T003',20261205,'2')")
        Exec("INSERT INTO CREDITSALE_DETAILS (CD_INDEX, CD_LINE_NO, CD_ITEM_NAME) VALUES ('C1','1','りんご')")
        Dim shown As String = Nothing, item As String = Nothing
        guard.Actions(listForm) = Sub(f)
                                      f.Controls.Find("txtDateFrom", True)(0).Text = "20261201"
                                      f.Controls.Find("txtDateTo", True)(0).Text = "20261231"
                                      CType(f, GarleDex.frmBaseList).SearchButtonClick()
                                      ' btnColA1 is the detail button of the first row.
                                      Click(f, "btnColA1")
                                  End Sub
        guard.Actions(detailForm) = Sub(f)
                                        ' The detail form's trade field and first item name are
                                        ' read before the guard closes the form.
                                        shown = f.Controls.Find("txtListColA", True)(0).Text
                                        item = f.Controls.Find("txtDetailD1", True)(0).Text
                                    End Sub
        OpenMenu(menuNo)
        Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
        Assert.Equal(New String() {listForm, detailForm}, guard.Opened.ToArray)
        Assert.Equal(trade, shown)
        Assert.Equal("りんご", item)
    End Sub

    ' 旧型チェーンの売掛データ出力（メニュー 35、CDS）
    <Fact>
    Public Sub MenuThirtyFiveWritesTheCreditSaleData()
        Start("1234")
        Exec("INSERT INTO CREDITSALE_LIST (CL_INDEX, CL_CHAIN_CD, CL_CLAIM_CD, CL_TRADE_NUMBER, CL_FINL_DELV_CD, CL_TRANS_OWNERSHIP_DATE, CL_STATUS) VALUES ('C1','1234','001','T003','F1',20261205,'2')")
        ' No return values are set, so the output line ends with empty fields.
        Exec("INSERT INTO CREDITSALE_DETAILS (CD_INDEX, CD_LINE_NO, CD_ITEM_NAME, CD_SHIP_QUANT, CD_ACCEPT_QUANT) VALUES ('C1','1','りんご',10,10)")
        Dim outFile As String = Path.Combine(root, "wk", "cds.csv")
        guard.Actions("frmCreditSaleDataOutput") = Sub(f) RunOutput(f, outFile, "20261205")
        OpenMenu(35)
        Assert.True(guard.Shown.Count = 1 AndAlso guard.Shown(0).Contains("ファイル出力が完了しました"), String.Join("|", guard.Shown))
        Assert.Equal(New String() {"""T003"",""F1"","""",20261205,""2"",""1"",""りんご"",10,10,,"}, File.ReadAllLines(outFile, Text.Encoding.GetEncoding("Shift_JIS")))
    End Sub

    ' 受領・返品の印刷（メニュー 36）と照合リスト（37）：期間の返品をプレビューする
    <Theory>
    <InlineData(36, "FrmPrintOutAcceptReturn")>
    <InlineData(37, "frmPrintOutProof")>
    Public Sub AcceptReturnPrintMenusPreviewTheReturns(ByVal menuNo As Integer, ByVal form As String)
        Start("1234")
        Exec("INSERT INTO RETURN_LIST (RL_INDEX, RL_CHAIN_CD, RL_CLAIM_CD, RL_ADD_TRADE_NUMBER, RL_TRANS_OWNERSHIP_DATE) VALUES ('R1','1234','001','H001',20261205)")
        Exec("INSERT INTO RETURN_DETAILS (RD_INDEX, RD_LINE_NO, RD_ITEM_NAME, RD_RET_QUANT) VALUES ('R1','1','りんご',2)")
        Dim rows As Integer = -1
        guard.Actions(form) = Sub(f)
                                  f.Controls.Find("txtWhere1", True)(0).Text = "20261201"
                                  f.Controls.Find("txtWhere2", True)(0).Text = "20261231"
                                  ' Runs the print for the period; its preview opens as a further
                                  ' form.
                                  CType(f, SelsaRex.FrmBasePrintOut).outPint(1)
                                  rows = CType(f, SelsaRex.FrmBasePrintOut).ParentDs.Tables(0).Rows.Count
                              End Sub
        OpenMenu(menuNo)
        Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
        ' Only the first two forms are checked: the print screen, then the clsPrint preview.
        Assert.Equal(New String() {form, "clsPrint"}, guard.Opened.Take(2).ToArray)
        Assert.Equal(1, rows)
    End Sub

    ' 入出力レイアウト設定（メニュー 17、V7）：FILE_INOUT のデータ種を並べる
    <Fact>
    Public Sub MenuSeventeenListsTheDataKinds()
        Start()
        Dim kinds As String() = Nothing
        ' All items of cboKey, one per data kind.
        guard.Actions("FrmV7MapSetStart") = Sub(f) kinds = CType(f.Controls.Find("cboKey", True)(0), ComboBox).Items.Cast(Of Object).Select(Function(o) o.ToString).ToArray
        OpenMenu(17)
        Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
        Assert.Contains("商品マスタ", kinds)
        Assert.Contains("返品", kinds)
    End Sub

    ' 集計表リスト出力（メニュー 4 のボタン 11）：最終納品日の期間の検品明細をプレビューする
    <Fact>
    Public Sub MenuFourButtonElevenPreviewsThePickAcceptance()
        Start()
        Exec("INSERT INTO PICKACCEPT_LIST (PAL_INDEX, PAL_CHAIN_CD, PAL_CLAIM_CD, PAL_TRADE_NUMBER, PAL_FINL_DELV_DATE) VALUES ('2001','9999','001','P001',20261207)")
        ' Two lines of one slip.
        For Each line As String In New String() {"'2001','1','りんご','F1',3", "'2001','2','みかん','F1',2"}
            Exec("INSERT INTO PICKACCEPT_DETAILS (PAD_INDEX, PAD_LINE_NO, PAD_ITEM_NAME, PAD_FINL_DELV_CD, PAD_QUANT) VALUES (" & line & ")")
        Next
        Dim rows As Integer = -1
        guard.Actions("FrmV7SubMenuSHR") = Sub(f) Click(f, "Button11")
        guard.Actions("FrmV7PrintOutPickAcceptList") = Sub(f)
                                                           Dim p As SelsaRex.FrmV7BasePrintOut = CType(f, SelsaRex.FrmV7BasePrintOut)
                                                           p.txtWhere1.Text = "20261201"
                                                           p.txtWhere2.Text = "20261231"
                                                           p.outPint(1)
                                                           rows = p.ParentDs.Tables(0).Rows.Count
                                                       End Sub
        OpenMenu(4)
        Assert.True(guard.Shown.Count = 0, String.Join("|", guard.Shown))
        ' The V7 preview opens as clsV7Print.
        Assert.Equal(New String() {"FrmV7SubMenuSHR", "FrmV7PrintOutPickAcceptList", "clsV7Print"}, guard.Opened.ToArray)
        ' Both detail lines reach the print data.
        Assert.Equal(2, rows)
    End Sub

End Class
