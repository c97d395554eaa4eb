' xUnit tests that drive the ITOPJP screens end to end. Each private Job routine builds a session,
' opens a form, sets its controls by name, presses its buttons and returns one string. Each Fact
' seeds SQL through MakeApp, runs the job with RunInApp, splits the returned string on line feeds
' and compares it with the expected rows and messages. Rows reads tables back as slash-joined
' fields, so a NULL shows as nothing between two slashes. A Replier or Closer timer gathers dialog
' texts into a seen list; it is created before the form opens and stopped after the form closes.
Imports System.IO
Imports Xunit

' 015 ITOPJP: 起動クラス ClsITOPJP099 が画面 0 でメニュー ClsITOPJP000 を開き、メニューから各画面
' (011 伝票修正 / 021 請求データ作成 / 031 請求リスト / 041 送信 / 051 出力 / 061 確定) が開く。ほかの番号は「提供されていません」。
Public Class ITOPJPTests
    Inherits IT1AppTest

    ''' <summary>
    ''' Opens the menu and an unprovided screen number through the launcher, then presses every menu
    ''' button. It returns the names of the forms that appeared, in order.
    ''' </summary>
    Private Shared Sub JobLauncherAndMenu()
        ' The string the lambda returns is what RunInApp hands back to the calling Fact. The same
        ' pattern is used by every Job routine below.
        ITOPTestApp.Answer(Function()
                               ' ito starts as Nothing and is filled in by Session. Every later
                               ' use of ito.p_ITZ09D relies on that.
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Dim seen As New List(Of String)
                               ' The timer closes each screen the launcher opens and appends its
                               ' form name to seen.
                               Dim tmr As Timer = ITOPTestApp.Closer(seen)
                               Dim launcher As New ITOPJP.ClsITOPJP099(s, ito)
                               ' Screen 0 is the menu, which the expectation records first as
                               ' ClsITOPJP000.
                               launcher.MyClsFormShow(0)
                               ' Screen 5 is not among the provided numbers, so the form recorded
                               ' second is ClsITOPJP999.
                               launcher.MyClsFormShow(5)
                               ' The timer is stopped before PressAll runs. PressAll gets the same
                               ' seen list, so the six menu screens follow the launcher's two
                               ' entries.
                               tmr.Stop()
                               ' The menu is built directly here rather than through the launcher,
                               ' so Using disposes it when PressAll returns.
                               Using m As New ITOPJP.ClsITOPJP000(s, ito)
                                   ' The button order fixes the expected order 011, 021, 031, 041,
                                   ' 051, 061.
                                   Return ITOPTestApp.PressAll(m, {"Button1", "Button2", "Button3", "Button4", "Button5", "Button6"}, seen)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub LauncherOpensMenuAndMenuOpensEachScreen()
        ' Eight names in total: two from the launcher calls and one per menu button.
        Assert.Equal("ClsITOPJP000,ClsITOPJP999,ClsITOPJP011,ClsITOPJP021,ClsITOPJP031,ClsITOPJP041,ClsITOPJP051,ClsITOPJP061",
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobLauncherAndMenu))
    End Sub

    ''' <summary>
    ''' Seeds one slip header. In ",0,0,…" after KSH_REN_NO, the two zeros are KSH_DEL_F and
    ''' KSH_FIL_NUM1, followed by KSH_JUR_DT. Tests that replace the ",0,0," run before the
    ''' KSH_JUR_DT value change only KSH_FIL_NUM1. The trailing line feed lets the constant be
    ''' concatenated into a script.
    ''' </summary>
    Private Const KSH As String = "INSERT INTO ITTKSH (KSH_SYA_CD,KSH_BST_CD,KSH_MSE_CD,KSH_SEI_CD,KSH_TRI_CD,KSH_NOU_DT,KSH_DEN_NO,KSH_REN_NO,KSH_DEL_F," &
        "KSH_FIL_NUM1,KSH_JUR_DT,KSH_HSI_CD,KSH_JKN_KANA,KSH_SEI_KANA,KSH_MSE_KANA,KSH_FIL_NUM2,KSH_ROT_KBN,KSH_NTS_CD) VALUES " &
        "('8888','B1','M1','S1','V1',20261201,'D0001','0',0,0,20261205,'H1','ｶｲｲﾝ','ｾｲｷｭｳ','ﾐｾ',20261210,'1','N1');" & vbLf
    ''' <summary>
    ''' Builds one slip line on the same keys as KSH, so it belongs to slip D0001. sho fills both
    ''' KSM_SHO_CD and KSM_JAN_CD, and KSM_IRISU is fixed at 5. gak is a String so that a fractional
    ''' amount such as "1200.6" can be seeded as is.
    ''' </summary>
    Private Shared Function KSM(ByVal gyo As Integer, ByVal sho As String, ByVal su As Integer, ByVal tan As Integer, ByVal gak As String) As String
        Return "INSERT INTO ITTKSM (KSM_SYA_CD,KSM_BST_CD,KSM_MSE_CD,KSM_SEI_CD,KSM_TRI_CD,KSM_NOU_DT,KSM_DEN_NO,KSM_REN_NO,KSM_GYO_NO,KSM_DEL_F," &
               "KSM_SHO_CD,KSM_JAN_CD,KSM_SHO_KANA,KSM_FIL_NUM2,KSM_FIL_NUM3,KSM_FIL_NUM4,KSM_FIL_NUM5,KSM_IRISU,KSM_HTN_KBN,KSM_ZEI_KBN,KSM_ZEI_RIT) VALUES " &
               "('8888','B1','M1','S1','V1',20261201,'D0001','0'," & gyo & ",0,'" & sho & "','" & sho & "','ｼｮｳﾋﾝ'," & "20261210," & su & "," & tan & "," & gak & ",5,'1','1',10);" & vbLf
    End Function

    ' 請求データ作成 (021): 年月度までに受領した未確定の伝票 (ITTKSH/KSM) を請求 (ITTSKH/SKM) に写し、月の合計を入れる
    Private Shared Sub JobCreate()
        ' Types the year and month into the 021 form, presses btnMake, then returns the created
        ' ITTSKH and ITTSKM rows followed by the last dialog text.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Dim seen As New List(Of String)
                               ' Replier answers the dialogs the form raises during btnMake and
                               ' records their texts.
                               Dim tmr As Timer = ITOPTestApp.Replier(seen)
                               Using frm As New ITOPJP.ClsITOPJP021(s, ito)
                                   frm.Show()
                                   ITOPTestApp.Ctl(frm, "txtYear").Text = "2026"
                                   ITOPTestApp.Ctl(frm, "txtMonth").Text = "12"
                                   CType(ITOPTestApp.Ctl(frm, "btnMake"), Button).PerformClick()
                                   frm.Close()
                               End Using
                               tmr.Stop()
                               Dim out As New List(Of String)
                               ' These header columns are compared field by field with the first
                               ' expected line.
                               out.AddRange(ITOPTestApp.Rows(ito.p_ITZ09D, "SELECT SKH_DEN_NO, SKH_SKY_DT, SKH_TNH_DT, SKH_SHU_CD, SKH_DEN_GAK, SKH_SKY_GAK, SKH_SKY_CNT, SKH_SKY_FLG, SKH_NTS_CD FROM ITTSKH"))
                               ' Lines are ordered by SKM_GYO_NO so the expected line order is
                               ' stable.
                               out.AddRange(ITOPTestApp.Rows(ito.p_ITZ09D, "SELECT SKM_GYO_NO, SKM_SHO_CD, SKM_SKY_SU, SKM_SKY_TAN, SKM_SKY_GAK, SKM_HTN_SU, SKM_SKY_DT FROM ITTSKM ORDER BY SKM_GYO_NO"))
                               ' Only the final message, the completion notice, is compared.
                               ' Earlier dialogs such as confirmations are left out.
                               out.Add(seen.Last)
                               Return String.Join(vbLf, out)
                           End Function)
    End Sub

    <Fact>
    Public Sub BillingDataIsCreatedFromTheReceivedSlips()
        ' Two lines: 10 at 120 for a seeded amount of 1200.6, and 3 at 120 for 360.
        Dim sql As String = KSH & KSM(1, "490123456789", 10, 120, "1200.6") & KSM(2, "490123456788", 3, 120, "360")
        ' 伝票 1 件、明細 2 行: 金額は切り捨て、商品コードにはチェックデジット、ケース数 = 数量 / 入数
        Assert.Equal({"D0001/202612/20261210/80/1560/1560/2/0/N1",
                      "1/4901234567894/10/120/1200/2/202612", "2/4901234567887/3/120/360/0/202612",
                      "2026年12月度の請求データを作成しました"},
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql), AddressOf JobCreate).Split(CChar(vbLf)))
    End Sub

    <Fact>
    Public Sub BillingDataSkipsASlipWithoutLines()
        ' 明細の無い伝票 D0000 は写さず、続く D0001 の請求を作る
        Dim sql As String = KSH.Replace("'D0001'", "'D0000'") & KSH & KSM(1, "490123456789", 10, 120, "1200")
        ' With only D0001's single line copied, the totals are 1200 and the count is 1.
        Assert.Equal({"D0001/202612/20261210/80/1200/1200/1/0/N1", "1/4901234567894/10/120/1200/2/202612",
                      "2026年12月度の請求データを作成しました"},
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql), AddressOf JobCreate).Split(CChar(vbLf)))
    End Sub

    ' 請求データ確定 (061): 送信済 (SKY_FLG 1) の請求を確定 (2) にし、元の伝票 (KSH_FIL_NUM1) も確定にする
    Private Shared Sub JobConfirm()
        ' Presses btnMake on the 061 form and returns every ITTSKH row, every ITTKSH row and all
        ' dialog texts in order.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Replier(seen)
                               Using frm As New ITOPJP.ClsITOPJP061(s, ito)
                                   frm.Show()
                                   CType(ITOPTestApp.Ctl(frm, "btnMake"), Button).PerformClick()
                                   frm.Close()
                               End Using
                               tmr.Stop()
                               Dim out As New List(Of String)
                               ' length(SKH_SKK_DT) shows that the confirmation timestamp was
                               ' written without depending on its value. It is empty where the
                               ' column is NULL.
                               out.AddRange(ITOPTestApp.Rows(ito.p_ITZ09D, "SELECT SKH_DEN_NO, SKH_SKY_FLG, SKH_SKY_GAK, SKH_SKY_CNT, length(SKH_SKK_DT) FROM ITTSKH ORDER BY SKH_DEN_NO"))
                               out.AddRange(ITOPTestApp.Rows(ito.p_ITZ09D, "SELECT KSH_DEN_NO, KSH_FIL_NUM1 FROM ITTKSH ORDER BY KSH_DEN_NO"))
                               ' All dialogs are kept here, so both the confirmation question and
                               ' the result message are compared.
                               out.AddRange(seen)
                               Return String.Join(vbLf, out)
                           End Function)
    End Sub

    <Fact>
    Public Sub ConfirmFixesTheSentBillingData()
        ' Builds one billing header for the given slip, flag and amount, always for the same month
        ' value 202612.
        Dim skh As Func(Of String, Integer, Integer, String) =
            Function(den, flg, gak) "INSERT INTO ITTSKH (SKH_SYA_CD,SKH_BST_CD,SKH_MSE_CD,SKH_SEI_CD,SKH_TRI_CD,SKH_NOU_DT,SKH_DEN_NO,SKH_REN_NO,SKH_SKY_DT,SKH_SKY_FLG,SKH_DEN_GAK,SKH_DEL_F) " &
                                    "VALUES ('8888','B1','M1','S1','V1',20261201,'" & den & "','0',202612," & flg & "," & gak & ",0);" & vbLf
        ' D0001 and D0002 are sent (flag 1), and D0003 is not. The second KSH copy becomes slip
        ' D0002 with KSH_FIL_NUM1 set to 1, while the first stays at 0.
        Dim sql As String = skh("D0001", 1, 1000) & skh("D0002", 1, 500) & skh("D0003", 0, 70) &
            KSH & KSH.Replace("'D0001'", "'D0002'").Replace(",0,0,20261205", ",0,1,20261205")
        ' 送信済の 2 件が確定し、確定分の合計 (1500) と件数が入る。未送信の 1 件と未送信の伝票はそのまま
        Assert.Equal({"D0001/2/1500/2/19", "D0002/2/1500/2/19", "D0003/0///", "D0001/0", "D0002/2",
                      "送信済の請求データを確定します よろしいですか？", "請求データを確定しました"},
                     ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql), AddressOf JobConfirm).Split(CChar(vbLf)))
    End Sub

    <Fact>
    Public Sub ConfirmLeavesTheSentBillingDataWhenTheTotalsFail()
        ' 出力用 DB に請求明細 (ITTSKM) が無く、確定後の合計の件数が読めない: 確定は失敗し、請求も元の伝票も送信済 (1) のまま残り、やり直せる
        Dim sql As String = "INSERT INTO ITTSKH (SKH_SYA_CD,SKH_BST_CD,SKH_MSE_CD,SKH_SEI_CD,SKH_TRI_CD,SKH_NOU_DT,SKH_DEN_NO,SKH_REN_NO,SKH_SKY_DT,SKH_SKY_FLG,SKH_DEN_GAK,SKH_DEL_F) " &
            "VALUES ('8888','B1','M1','S1','V1',20261201,'D0001','0',202612,1,1000,0);" & vbLf &
            KSH.Replace(",0,0,20261205", ",0,1,20261205") & "DROP TABLE ITTSKM;" & vbLf
        ' The seed's last statement drops ITTSKM, so the step after the flag change fails.
        Dim res As String() = ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql), AddressOf JobConfirm).Split(CChar(vbLf))
        ' Both the billing row and its slip still show 1, and the billing row has no total, count
        ' or confirmation time. This means the earlier updates did not persist.
        Assert.Equal({"D0001/1///", "D0001/1"}, res.Take(2))
        ' Only the final message is checked, because the dialogs shown before the failure are not
        ' fixed by this test.
        Assert.Equal("請求データが正常に確定されませんでした", res.Last)
    End Sub

    ' 請求データ送信 (041 → 042 の TSKFMT、JCA 手順): 同じ画面で 2 回送る。042 は読んだ接続先 (CFTRN) の行を消すが、
    ' 送信 (ClsITB011) は設定をファイルから読み直すので 2 回目も送れる。請求 (ITTSKH/SKM) は出力用 DB、伝票 (ITTKSH) は本体の DB
    Private Shared Sub JobSendTwice()
        ' Seeds one unsent billing header and line plus the matching slip, then sends twice from
        ' one 041 form. After each send it captures the transmitted file, and at the end it
        ' captures the history rows, flags and dialogs.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               ' MenuSession is given the 041 form type, unlike the plain Session
                               ' of the other jobs.
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.MenuSession(GetType(ITOPJP.ClsITOPJP041), ito)
                               ' Billing rows go to the database behind ito, while the slip goes
                               ' to the one behind the session variable. This matches the split
                               ' between the output DB and the main DB.
                               ito.p_ITZ09D.Execute("INSERT INTO ITTSKH (SKH_SYA_CD,SKH_BST_CD,SKH_MSE_CD,SKH_SEI_CD,SKH_TRI_CD,SKH_NOU_DT,SKH_DEN_NO,SKH_REN_NO,SKH_SKY_DT,SKH_SKY_FLG,SKH_NTS_CD,SKH_ADD_DT,SKH_DEL_F) " &
                                                  "VALUES ('8888','B1','M1','S1','V1',20261201,'D0001','0',202612,0,'N1','2026/12/10 09:00:00',0)")
                               ito.p_ITZ09D.Execute("INSERT INTO ITTSKM (SKM_SYA_CD,SKM_BST_CD,SKM_MSE_CD,SKM_SEI_CD,SKM_TRI_CD,SKM_NOU_DT,SKM_DEN_NO,SKM_REN_NO,SKM_GYO_NO,SKM_SHO_CD,SKM_SKY_SU,SKM_SKY_GAK,SKM_ADD_DT,SKM_DEL_F) " &
                                                  "VALUES ('8888','B1','M1','S1','V1',20261201,'D0001','0',1,'4901234567894',10,1200,'2026/12/10 09:00:00',0)")
                               ' Execute receives a single statement here, so the script
                               ' terminator and line feed that KSH carries are trimmed off, as in
                               ' the two inserts above.
                               s.p_ITZ09D.Execute(KSH.TrimEnd(";"c, CChar(vbLf)))
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Replier(seen)
                               Dim out As New List(Of String)
                               Using frm As New ITOPJP.ClsITOPJP041(s, ito)
                                   frm.Show()
                                   ' Two passes on the same open form. The second pass checks that
                                   ' a send still works after the first.
                                   For i As Integer = 1 To 2
                                       ' The month is selected again before each press, so both
                                       ' sends target the same billing month.
                                       CType(ITOPTestApp.Ctl(frm, "cboSyoriDate"), ComboBox).SelectedItem = "2026/12"
                                       CType(ITOPTestApp.Ctl(frm, "btnSoushin"), Button).PerformClick()
                                       ' The send file is read in Shift_JIS after each pass. CRLF
                                       ' becomes "/", so each expected record ends in a slash.
                                       out.Add(File.ReadAllText(Path.Combine(ITOPTestApp.Root, "JCA/SEND/TSKSND.dt0"), Text.Encoding.GetEncoding("Shift_JIS")).Replace(vbCrLf, "/"))
                                   Next
                                   frm.Close()
                               End Using
                               tmr.Stop()
                               ' Ordered by CMH_CMH_NO, with one history row per send.
                               out.AddRange(ITOPTestApp.Rows(s.p_ITZ09D, "SELECT CMH_SR_KBN, CMH_CMP_CD, CMH_SR_CNT FROM ITCCMH ORDER BY CMH_CMH_NO"))
                               ' After sending, the flag is expected to be 1 and SKH_SKS_DT to be
                               ' filled. Only its length is compared.
                               out.AddRange(ITOPTestApp.Rows(ito.p_ITZ09D, "SELECT SKH_SKY_FLG, length(SKH_SKS_DT) FROM ITTSKH"))
                               out.AddRange(ITOPTestApp.Rows(s.p_ITZ09D, "SELECT KSH_FIL_NUM1 FROM ITTKSH"))
                               out.AddRange(seen)
                               Return String.Join(vbLf, out)
                           End Function)
    End Sub

    <Fact>
    Public Sub SendTransmitsTheBillingDataTwiceInOneSession()
        ' Jca and OutDb are applied to this root before RunInApp, so the send format and the
        ' output DB are in place when the job starts.
        Dim root As String = MakeApp("2")
        ITOPTestApp.Jca(root, "TSKFMT", "TSKSND")
        ITOPTestApp.OutDb(root)
        Dim res As String = ITOPTestApp.RunInApp(root, AddressOf JobSendTwice)
        ' 2 回とも同じ固定長の 1 レコードを送り、通信履歴 (送信) に件数 1。請求は送信済 (1) と送信日時、元の伝票も送信済
        Assert.Equal({"DMD0001   49012345678940001000001200    /", "DMD0001   49012345678940001000001200    /", "2/0000/1", "2/0000/1",
                      "1/19", "1", "送信完了しました。", "送信完了しました。"}, res.Split(CChar(vbLf)))
    End Sub

    <Fact>
    Public Sub SendLeavesOutTheDeletedBillingOfTheMonth()
        ' Same setup as the two-send test, so the D0002 rows below are added on top of D0001.
        Dim root As String = MakeApp("2")
        ITOPTestApp.Jca(root, "TSKFMT", "TSKSND")
        ITOPTestApp.OutDb(root)
        ' 同じ 12 月度に削除済 (SKH_DEL_F 1) の請求 D0002 もある
        File.AppendAllText(Path.Combine(root, "mdb", "out.sql"),
            "INSERT INTO ITTSKH (SKH_SYA_CD,SKH_BST_CD,SKH_MSE_CD,SKH_SEI_CD,SKH_TRI_CD,SKH_NOU_DT,SKH_DEN_NO,SKH_REN_NO,SKH_SKY_DT,SKH_SKY_FLG,SKH_NTS_CD,SKH_ADD_DT,SKH_DEL_F) " &
            "VALUES ('8888','B1','M1','S1','V1',20261201,'D0002','0',202612,0,'N1','2026/12/10 09:00:00',1);" & vbLf &
            "INSERT INTO ITTSKM (SKM_SYA_CD,SKM_BST_CD,SKM_MSE_CD,SKM_SEI_CD,SKM_TRI_CD,SKM_NOU_DT,SKM_DEN_NO,SKM_REN_NO,SKM_GYO_NO,SKM_SHO_CD,SKM_SKY_SU,SKM_SKY_GAK,SKM_ADD_DT,SKM_DEL_F) " &
            "VALUES ('8888','B1','M1','S1','V1',20261201,'D0002','0',1,'4901234567887',3,360,'2026/12/10 09:00:00',1);" & vbLf)
        ' Only the first two lines, the two transmitted files, are checked. A leak of D0002 would
        ' add a second record to them.
        Dim res As String() = ITOPTestApp.RunInApp(root, AddressOf JobSendTwice).Split(CChar(vbLf))
        ' 確認と一覧と同じく、送るのは削除されていない D0001 だけ
        Assert.Equal({"DMD0001   49012345678940001000001200    /", "DMD0001   49012345678940001000001200    /"}, res.Take(2))
    End Sub

    ' 伝票修正 (011): 納品日・伝票・店を選んで検索し、明細 8 行を 6 行ずつ出す。検査に通らない行があるとスクロールを戻し、
    ' メッセージは 1 回だけ。直した数量を登録すると ITTKSM に入る
    Private Shared Sub JobCorrect()
        ' Opens the 011 form, picks the last entry in each empty combo and searches. It then edits
        ' quantities while scrolling and registers, returning combo texts, grid snapshots, the
        ' first two ITTKSM lines and the dialogs.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Replier(seen)
                               Dim out As New List(Of String)
                               Using frm As New ITOPJP.ClsITOPJP011(s, ito)
                                   s.p_ITZ09E.GetConfFile("ITOPJP")    ' 業務の設定はメニュー (ClsITOPJP000) が読む
                                   frm.Show()
                                   ' Lets load-time events fill the combos before their selections
                                   ' are read.
                                   Application.DoEvents()
                                   For Each c As String In {"cboNouhin", "cboDen", "cboMse"}
                                       Dim cbo As ComboBox = CType(ITOPTestApp.Ctl(frm, c), ComboBox)
                                       ' A combo is set only when nothing is selected and it has
                                       ' items. Choosing the last item makes the pick
                                       ' deterministic.
                                       If cbo.SelectedIndex < 0 AndAlso cbo.Items.Count > 0 Then cbo.SelectedIndex = cbo.Items.Count - 1
                                       out.Add(c & "=" & cbo.Text)
                                   Next
                                   Dim bar As ToolBar = CType(ITOPTestApp.Ctl(frm, "ctlToolBar"), ToolBar)
                                   ' ToolBar buttons have no PerformClick, so the protected
                                   ' OnButtonClick is invoked to raise ButtonClick as a real click
                                   ' would.
                                   Dim click As Reflection.MethodInfo = GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                   ' Button index 1 runs the search that fills the grid rows read
                                   ' next.
                                   click.Invoke(bar, New Object() {New ToolBarButtonClickEventArgs(bar.Buttons(1))})
                                   Dim scroll As ScrollBar = CType(ITOPTestApp.Ctl(frm, "ctlVScrollBar"), ScrollBar)
                                   ' Records the first and sixth visible product codes and the
                                   ' scrollbar maximum, which is 8 for 8 lines.
                                   out.Add(ITOPTestApp.Ctl(frm, "txtShoCD1").Text & "|" & ITOPTestApp.Ctl(frm, "txtShoCD6").Text & "|" & scroll.Maximum)
                                   ' An empty quantity on row 1 makes the next scroll fail the
                                   ' check.
                                   ITOPTestApp.Ctl(frm, "numSuryo1").Text = ""
                                   scroll.Value = 2
                                   ' Expected "1|490123456781:|1": the scroll is pushed back to 1,
                                   ' the grid does not move and exactly one message appears.
                                   out.Add(scroll.Value & "|" & ITOPTestApp.Ctl(frm, "txtShoCD1").Text & "|" & seen.Count)
                                   ITOPTestApp.Ctl(frm, "numSuryo1").Text = "12"
                                   scroll.Value = 2
                                   out.Add(scroll.Value & "|" & ITOPTestApp.Ctl(frm, "txtShoCD1").Text)
                                   click.Invoke(bar, New Object() {New ToolBarButtonClickEventArgs(bar.Buttons(2))})
                                   frm.Close()
                               End Using
                               tmr.Stop()
                               out.AddRange(ITOPTestApp.Rows(s.p_ITZ09D, "SELECT KSM_GYO_NO, KSM_FIL_NUM3, KSM_FIL_NUM5 FROM ITTKSM WHERE KSM_GYO_NO <= 2 ORDER BY KSM_GYO_NO"))
                               out.AddRange(seen)
                               Return String.Join(vbLf, out)
                           End Function)
    End Sub

    <Fact>
    Public Sub CorrectionPagesTheLinesAndSavesTheQuantity()
        ' Eight lines with codes ending 1 to 8 and numbered kana names. The final UPDATE copies
        ' the seeded quantity and amount into KSM_SU, KSM_JTN_SU and KSM_NSK_GAK so that the grid
        ' has values to show.
        Dim sql As String = KSH & "UPDATE ITTKSH SET KSH_HAT_DT = 20261201, KSH_MSE_NM = 'ミセ', KSH_SEI_NM = 'セイ';" & vbLf &
            String.Concat(Enumerable.Range(1, 8).Select(Function(i) KSM(i, "49012345678" & i, 10, 120, "1200").Replace("'ｼｮｳﾋﾝ'", "'ｼｮｳﾋﾝ" & i & "'"))) &
            "UPDATE ITTKSM SET KSM_SU = KSM_FIL_NUM3, KSM_JTN_SU = KSM_FIL_NUM3, KSM_NSK_GAK = KSM_FIL_NUM5;" & vbLf
        Dim res As String = ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql), AddressOf JobCorrect)
        ' 8 行のうち 6 行、スクロールの上限 8。数量を空にした行があるとスクロールは 1 に戻り、メッセージは 1 回。
        ' 直すと 2 行目からの表示になり、登録で 1 行目の数量 12 と金額 (12 x 120) が入る
        Assert.Equal({"cboNouhin=2026/12/10", "cboDen=D0001", "cboMse=S1：H1-M1:ミセ", "490123456781:|490123456786:|8", "1|490123456781:|1",
                      "2|490123456782:", "1/12/1440", "2/10/1200", "以下の項目で必須入力エラーが発生しました １行目目:訂正数量"}, res.Split(CChar(vbLf)))
    End Sub

    ' 請求データ出力 (051 の CSKFMT): 請求年月度と確定済を選び、その請求の明細を設定のレイアウトの CSV に書く
    Private Shared Sub JobExport()
        ' Exports the confirmed billing of the selected month as CSV to a file under Root. It
        ' returns the file's lines in Shift_JIS followed by the dialogs.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Dim seen As New List(Of String)
                               Dim tmr As Timer = ITOPTestApp.Replier(seen)
                               ' The local is named file, which in case-insensitive VB hides the
                               ' File class. That is why IO.File is written out in full below.
                               Dim file As String = Path.Combine(ITOPTestApp.Root, "seikyu.csv")
                               Using frm As New ITOPJP.ClsITOPJP051(s, ito)
                                   frm.Show()
                                   CType(ITOPTestApp.Ctl(frm, "CboSkyDT"), ComboBox).SelectedItem = "2026/12"
                                   CType(ITOPTestApp.Ctl(frm, "rdoKakuteizumi"), RadioButton).Checked = True
                                   CType(ITOPTestApp.Ctl(frm, "rdoCSV"), RadioButton).Checked = True
                                   ITOPTestApp.Ctl(frm, "txtpath").Text = file
                                   CType(ITOPTestApp.Ctl(frm, "btnSubmit"), Button).PerformClick()
                                   frm.Close()
                               End Using
                               tmr.Stop()
                               Return String.Join(vbLf, IO.File.ReadAllLines(file, Text.Encoding.GetEncoding("Shift_JIS")).Concat(seen))
                           End Function)
    End Sub

    <Fact>
    Public Sub ExportWritesTheConfirmedBillingOfTheMonth()
        Dim sql As New Text.StringBuilder
        ' D0001 is confirmed (flag 2) and D0002 is not (flag 0), both in the same month.
        For Each d As String() In {({"D0001", "2"}), ({"D0002", "0"})}
            sql.Append("INSERT INTO ITTSKH (SKH_SYA_CD,SKH_BST_CD,SKH_MSE_CD,SKH_SEI_CD,SKH_TRI_CD,SKH_NOU_DT,SKH_DEN_NO,SKH_REN_NO,SKH_SKY_DT,SKH_TNH_DT,SKH_SKY_FLG,SKH_NTS_CD,SKH_ADD_DT,SKH_DEL_F) " &
                       "VALUES ('8888','B1','M1','S1','V1',20261201,'" & d(0) & "','0',202612,20261210," & d(1) & ",'N1','2026/12/10 09:00:00',0);" & vbLf)
            sql.Append("INSERT INTO ITTSKM (SKM_SYA_CD,SKM_BST_CD,SKM_MSE_CD,SKM_SEI_CD,SKM_TRI_CD,SKM_NOU_DT,SKM_DEN_NO,SKM_REN_NO,SKM_GYO_NO,SKM_SHO_CD,SKM_SKY_SU,SKM_SKY_GAK,SKM_ADD_DT,SKM_DEL_F) " &
                       "VALUES ('8888','B1','M1','S1','V1',20261201,'" & d(0) & "','0',1,'4901234567894',10,1200,'2026/12/10 09:00:00',0);" & vbLf)
        Next
        Dim root As String = ITOPTestApp.MakeApp(sql.ToString)
        ' 12 月度の確定済 (D0001) だけ。未確定の D0002 は書かない
        Assert.Equal({"""DM"",""D0001"",""4901234567894"",10,1200", "データ出力完了しました。"}, ITOPTestApp.RunInApp(root, AddressOf JobExport).Split(CChar(vbLf)))
    End Sub

    <Fact>
    Public Sub ExportLeavesOutTheDeletedBillingOfTheMonth()
        Dim sql As New Text.StringBuilder
        ' Both rows are confirmed, and only D0002 is marked deleted in both header and line.
        For Each d As String() In {({"D0001", "0"}), ({"D0002", "1"})}
            sql.Append("INSERT INTO ITTSKH (SKH_SYA_CD,SKH_BST_CD,SKH_MSE_CD,SKH_SEI_CD,SKH_TRI_CD,SKH_NOU_DT,SKH_DEN_NO,SKH_REN_NO,SKH_SKY_DT,SKH_TNH_DT,SKH_SKY_FLG,SKH_NTS_CD,SKH_ADD_DT,SKH_DEL_F) " &
                       "VALUES ('8888','B1','M1','S1','V1',20261201,'" & d(0) & "','0',202612,20261210,2,'N1','2026/12/10 09:00:00'," & d(1) & ");" & vbLf)
            sql.Append("INSERT INTO ITTSKM (SKM_SYA_CD,SKM_BST_CD,SKM_MSE_CD,SKM_SEI_CD,SKM_TRI_CD,SKM_NOU_DT,SKM_DEN_NO,SKM_REN_NO,SKM_GYO_NO,SKM_SHO_CD,SKM_SKY_SU,SKM_SKY_GAK,SKM_ADD_DT,SKM_DEL_F) " &
                       "VALUES ('8888','B1','M1','S1','V1',20261201,'" & d(0) & "','0',1,'4901234567894',10,1200,'2026/12/10 09:00:00'," & d(1) & ");" & vbLf)
        Next
        Dim root As String = ITOPTestApp.MakeApp(sql.ToString)
        ' 12 月度の確定済のうち、削除済 (SKH_DEL_F 1) の D0002 は書かない
        Assert.Equal({"""DM"",""D0001"",""4901234567894"",10,1200", "データ出力完了しました。"}, ITOPTestApp.RunInApp(root, AddressOf JobExport).Split(CChar(vbLf)))
    End Sub

    ''' <summary>
    ''' Seeds one confirmed header with one line per slip. Each slip's SKH_NTS_CD takes the slip's
    ''' last character: D0001 gives N1 and D0002 gives N2.
    ''' </summary>
    Private Shared Function ConfirmedBills(ByVal ParamArray dens As String()) As String
        Dim sql As New Text.StringBuilder
        For Each d As String In dens
            ' 伝票ごとに別の納品先 (N + 番号の末尾)
            sql.Append("INSERT INTO ITTSKH (SKH_SYA_CD,SKH_BST_CD,SKH_MSE_CD,SKH_SEI_CD,SKH_TRI_CD,SKH_NOU_DT,SKH_DEN_NO,SKH_REN_NO,SKH_SKY_DT,SKH_TNH_DT,SKH_SKY_FLG,SKH_NTS_CD,SKH_ADD_DT,SKH_DEL_F) " &
                       "VALUES ('8888','B1','M1','S1','V1',20261201,'" & d & "','0',202612,20261210,2,'N" & Right(d, 1) & "','2026/12/10 09:00:00',0);" & vbLf)
            sql.Append("INSERT INTO ITTSKM (SKM_SYA_CD,SKM_BST_CD,SKM_MSE_CD,SKM_SEI_CD,SKM_TRI_CD,SKM_NOU_DT,SKM_DEN_NO,SKM_REN_NO,SKM_GYO_NO,SKM_SHO_CD,SKM_SKY_SU,SKM_SKY_GAK,SKM_ADD_DT,SKM_DEL_F) " &
                       "VALUES ('8888','B1','M1','S1','V1',20261201,'" & d & "','0',1,'4901234567894',10,1200,'2026/12/10 09:00:00',0);" & vbLf)
        Next
        Return sql.ToString
    End Function

    <Fact>
    Public Sub CsvExportWritesTheSlipHeaderInUse()
        ' One confirmed slip, with the CSV layout switched to also emit the DH record.
        Dim root As String = ITOPTestApp.MakeApp(ConfirmedBills("D0001"))
        ITOPCPTests.UseCsvRecords(root, "8888", "CSKFMT", "CSKRLDM", "DH")
        ' 伝票ヘッダ DH も使うレイアウト: 明細の前に DH を書く
        Assert.Equal({"""DH"",""D0001"",""4901234567894"",10,1200", """DM"",""D0001"",""4901234567894"",10,1200", "データ出力完了しました。"},
                     ITOPTestApp.RunInApp(root, AddressOf JobExport).Split(CChar(vbLf)))
    End Sub

    <Fact>
    Public Sub CsvExportWritesTheTrailersOfTheLastGroupToo()
        ' Two slips with different SKH_NTS_CD values make two groups, so the trailers must appear
        ' after the last group as well as the first.
        Dim root As String = ITOPTestApp.MakeApp(ConfirmedBills("D0001", "D0002"))
        ITOPCPTests.UseCsvRecords(root, "8888", "CSKFMT", "CSKRLDM", "DT", "FT")
        ' 納品先ごとの 2 グループ: どちらのグループの後にも伝票トレーラ DT とファイルトレーラ FT
        Assert.Equal({"""DM"",""D0001"",""4901234567894"",10,1200", """DT"",""D0001"",""4901234567894"",10,1200", """FT"",""D0001"",""4901234567894"",10,1200",
                      """DM"",""D0002"",""4901234567894"",10,1200", """DT"",""D0002"",""4901234567894"",10,1200", """FT"",""D0002"",""4901234567894"",10,1200",
                      "データ出力完了しました。"},
                     ITOPTestApp.RunInApp(root, AddressOf JobExport).Split(CChar(vbLf)))
    End Sub

    <Fact>
    Public Sub CsvExportWithNoLineDelimiterWritesTheRecordsWithoutALineEnd()
        Dim root As String = ITOPTestApp.MakeApp(ConfirmedBills("D0001", "D0002"))
        ' The line delimiter of the CSKFMT setting is set to empty, so the two DM records join on
        ' one line with nothing between them.
        ITOPTestApp.LineDelimiter(root, "8888", "CSKFMT", "")
        ' 行区切り (IDTLINE) が区切無 (空): 2 伝票の明細をつなげて 1 行に書く
        Assert.Equal({"""DM"",""D0001"",""4901234567894"",10,1200""DM"",""D0002"",""4901234567894"",10,1200", "データ出力完了しました。"},
                     ITOPTestApp.RunInApp(root, AddressOf JobExport).Split(CChar(vbLf)))
    End Sub

    ' 請求データ出力 (051) の固定長 (LP_WriteRecords): 混在可のレコードは、何も溜まっていなければ基本長ちょうどでも書き、
    ' 溜まった分と合わせて基本長を越えるなら、溜まった分を書いて新しいレコードを残す
    Private Shared Sub JobMixedRecords()
        ' Feeds "ABCD", "EF" and "GHI" to the 051 form's record writer in mixed-allowed mode. In
        ' the expected string, "/" ends a written record and "+" marks what is still held.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Using f As Form = New ITOPJP.ClsITOPJP051(s, ito)
                                   Return ITOPTestApp.WriteMixedRecords(f, {"ABCD", "EF", "GHI"})
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub MixedRecordsOfTheBaseLengthAndPastItAreAllWritten()
        ' With a base length of 4: ABCD fits exactly with nothing held and is written. EF is held.
        ' EF + GHI = 5 > 4, so EF is written padded to 4 and GHI stays held.
        Assert.Equal("ABCD/EF  /+GHI", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobMixedRecords))
    End Sub

    ' 同じく混在不可の複数レコード: 何も溜まっていなければ基本長ちょうどのものも越えるもの (基本長で切る) も 1 行に書き、
    ' 溜まった分と合わせて越えるなら溜まった分を書いて新しいレコードを残す
    Private Shared Sub JobMultiRecords()
        ' Same writer in the mode where records may not be mixed, selected by the True argument.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Using f As Form = New ITOPJP.ClsITOPJP051(s, ito)
                                   Return ITOPTestApp.WriteMixedRecords(f, {"ABCD", "EFGHI", "J", "KLMN"}, True)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub MultiRecordsOfTheBaseLengthAndPastItAreAllWritten()
        ' ABCD is written at 4. EFGHI, with nothing held, is cut to EFGH. J is held, and J + KLMN
        ' = 5 > 4, so J is written padded and KLMN stays held.
        Assert.Equal("ABCD/EFGH/J   /+KLMN", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobMultiRecords))
    End Sub

    ' 請求データ出力 (051) の保存先の「参照」リンクを一度クリックする
    Private Shared Sub JobBrowseOnce()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               ' ClickBrowseOnce receives a factory, so it builds the form itself
                               ' and returns what it recorded.
                               Return ITOPTestApp.ClickBrowseOnce(Function() New ITOPJP.ClsITOPJP051(s, ito))
                           End Function)
    End Sub

    <Fact>
    Public Sub BrowseLinkOpensTheFileDialogOnce()
        ' 一度のクリックでファイルの選択 (ctlDlg) は一度だけ開く
        Assert.Equal("MSG Open", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobBrowseOnce))
    End Sub

    ' 請求リスト (031): 請求年月度を選び、合計と明細をそれぞれプレビューする。帳票は sysconf の REPORT の行 (合計 RPTOPJ001、明細 RPTOPJ002)、
    ' プレビュー (ClsITZ014) の題名はその NAME
    Private Shared Sub JobLists()
        ' Selects the month on the 031 form and previews first the total list and then the detail
        ' list. It returns the name and title of each modal form shown.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               ' These relative paths point at the rpt and xsd folders that the
                               ' Fact copies under the app root.
                               s.p_strReportPath = "..\rpt\8888" : s.p_strSchemaPath = "..\xsd\8888"
                               Dim seen As New List(Of String)
                               ' This uses its own timer instead of Replier because it needs the
                               ' name and title of the preview form, not only message texts.
                               Dim tmr As New Timer With {.Interval = 300}
                               AddHandler tmr.Tick, Sub()
                                                        ' The most recent form that is both modal and
                                                        ' visible is taken as the one to record and dismiss.
                                                        Dim top As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
                                                        If top Is Nothing Then Exit Sub
                                                        ' A form with an empty Name is treated as a message
                                                        ' box, and its text is appended through MsgText.
                                                        seen.Add(top.Name & ":" & top.Text & If(top.Name = "", " " & ITFPTests.MsgText(top), ""))
                                                        ' Setting DialogResult on a modal form closes it,
                                                        ' which lets the preview call return.
                                                        top.DialogResult = DialogResult.Cancel
                                                    End Sub
                               tmr.Start()
                               Using frm As New ITOPJP.ClsITOPJP031(s, ito)
                                   frm.Show()
                                   CType(ITOPTestApp.Ctl(frm, "cboSkyDT"), ComboBox).SelectedItem = "2026/12"
                                   CType(ITOPTestApp.Ctl(frm, "rdoBoth"), RadioButton).Checked = True
                                   Dim bar As ToolBar = CType(ITOPTestApp.Ctl(frm, "ctlToolBar"), ToolBar)
                                   For Each rdo As String In {"rdoGoukei", "rdoMeisai"}
                                       CType(ITOPTestApp.Ctl(frm, rdo), RadioButton).Checked = True
                                       ' The toolbar button at index 3 is pressed once per radio
                                       ' choice, giving the total preview first and then the
                                       ' detail preview.
                                       GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bar, {New ToolBarButtonClickEventArgs(bar.Buttons(3))})
                                   Next
                                   frm.Close()
                               End Using
                               tmr.Stop()
                               Return String.Join(vbLf, seen)
                           End Function)
    End Sub

    <Fact>
    Public Sub BillingListsPreviewUnderTheirOwnTitles()
        Dim sql As String = "INSERT INTO ITTSKH (SKH_SYA_CD,SKH_BST_CD,SKH_MSE_CD,SKH_SEI_CD,SKH_TRI_CD,SKH_NOU_DT,SKH_DEN_NO,SKH_REN_NO,SKH_SKY_DT,SKH_TNH_DT,SKH_SKY_FLG,SKH_NTS_CD,SKH_ADD_DT,SKH_DEL_F) " &
                            "VALUES ('8888','B1','M1','S1','V1',20261201,'D0001','0',202612,20261210,2,'N1','2026/12/10 09:00:00',0);" & vbLf &
                            "INSERT INTO ITTSKM (SKM_SYA_CD,SKM_BST_CD,SKM_MSE_CD,SKM_SEI_CD,SKM_TRI_CD,SKM_NOU_DT,SKM_DEN_NO,SKM_REN_NO,SKM_GYO_NO,SKM_SHO_CD,SKM_SKY_SU,SKM_SKY_GAK,SKM_ADD_DT,SKM_DEL_F) " &
                            "VALUES ('8888','B1','M1','S1','V1',20261201,'D0001','0',1,'4901234567894',10,1200,'2026/12/10 09:00:00',0);" & vbLf
        Dim root As String = ITOPTestApp.MakeApp(sql)
        ' Copies the report and schema files from the repository into the temp root so the preview
        ' can load them.
        For Each d As String In {"rpt", "xsd"}
            Directory.CreateDirectory(Path.Combine(root, d, "8888"))
            For Each f As String In Directory.GetFiles(Path.Combine(IT1PartApp.Repo(), "app", d, "8888"))
                File.Copy(f, Path.Combine(root, d, "8888", Path.GetFileName(f)))
            Next
        Next
        ' Two previews, each titled with its own report NAME. No other modal form appears.
        Assert.Equal({"ClsITZ014:請求合計リスト", "ClsITZ014:請求明細リスト"}, ITOPTestApp.RunInApp(root, AddressOf JobLists).Split(CChar(vbLf)))
    End Sub

    ' 切り上げ (ClsITOPJP098.RoundUp): 残す桁より下に端数があれば、0.1 に満たなくても一つ上げる
    <Fact>
    Public Sub RoundUpRaisesASmallRemainder()
        ' RoundUp is a non-public instance method, so it is reached by reflection on a fresh
        ' ClsITOPJP098.
        Dim roundUp As Reflection.MethodInfo = GetType(ITOPJP.ClsITOPJP098).GetMethod("RoundUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Dim h As New ITOPJP.ClsITOPJP098()
        ' Wraps the reflective call so each case reads as up(value, digits).
        Dim up As Func(Of Decimal, Integer, Decimal) = Function(x, n) CDec(roundUp.Invoke(h, New Object() {x, n}))
        ' 1.2005 は小数 2 桁で 1.21、1201 は百の位で 1300。割り切れる 1.2 はそのまま
        Assert.Equal({1.21D, 1300D, 1.2D}, {up(1.2005D, 2), up(1201D, -2), up(1.2D, 1)})
    End Sub

    ' 送信件数 (041 LPblnUpdCMH): 区切りの無い固定長 (基本長 40 バイト) の送信ファイルを基本長ずつ数え、通信履歴 (送信) の件数にする。
    ' 全角の名前 (1 文字 2 バイト) を持つレコード 8 件
    Private Shared Sub JobCountFixedRecords()
        ' Writes eight fixed-length records with no line delimiter and counts them with 041's
        ' LPblnUpdCMH. It returns the result and the history counts.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Dim file As String = Path.Combine(ITOPTestApp.Root, "TSKSND.dt0")
                               ' Each record is "DM" plus five full-width characters, padded to 35
                               ' characters. In Shift_JIS that is 2 + 10 + 28 = 40 bytes. Eight
                               ' records give 320 bytes, or 280 characters.
                               IO.File.WriteAllText(file, String.Concat(Enumerable.Repeat("DM請求データ".PadRight(35), 8)), Text.Encoding.GetEncoding("Shift_JIS"))
                               ' The base length of 40 and the empty delimiter make the count
                               ' depend on bytes. Counting characters would give 280 / 40 = 7.
                               Dim snd As New ITOPJP.ClsITOPJP042(s, ito) With {.strFileName = file, .intBaseLen = 40, .strIdtLine = String.Empty}
                               Using frm As New ITOPJP.ClsITOPJP041(s, ito)
                                   ' The Boolean result prints as True, followed by every
                                   ' CMH_SR_CNT in the table.
                                   Return frm.LPblnUpdCMH(snd) & "/" & String.Join(",", ITOPTestApp.Rows(s.p_ITZ09D, "SELECT CMH_SR_CNT FROM ITCCMH"))
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub SendCountsFixedRecordsHoldingFullWidthText()
        ' One history row is seeded. The expected "True/8" has a single count, so the count lands
        ' on this row and no second row is added.
        Dim sql As String = "INSERT INTO ITCCMH (CMH_ADD_DT,CMH_CMH_NO,CMH_SYA_CD,CMH_TRI_CD,CMH_SR_KBN,CMH_CMP_CD) VALUES ('2026/12/10 09:00:00',1,'8888','V1','2','0000');" & vbLf
        ' 8 レコード (320 バイト、280 文字) で件数 8
        Assert.Equal("True/8", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(sql), AddressOf JobCountFixedRecords))
    End Sub

End Class
