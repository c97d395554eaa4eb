' Tests for the arrival-plan resend tool. Each test builds temporary Access databases through
' ToolTest and uses reflection to point the tool's Common.INSTALL_DIR at the temp folder before
' creating frmMain. The first test seeds two send times, confirms the first combo entry, and
' checks three results: only that send time is blanked, only its plan rows leave jh.mdb, and one
' backup folder appears. The second test moves the mdb folder away after the form has opened, then
' checks that a chain change shows one error dialog and the form stays usable. Dialog texts are
' read from the DialogAnswerer the test holds.
Imports System.IO
Imports Xunit

Public Class ReSendArrivalPlanTests

    ''' <summary>clsMain が決めるインストールフォルダ (Common.INSTALL_DIR) を置く: テストは OS 確認と管理者確認の後から始まる</summary>
    Friend Shared Sub SetInstallDir(ByVal asm As Reflection.Assembly, ByVal root As String, ByVal dir As String)
        ' The field is static, so SetValue gets Nothing as its target and the value stays for
        ' every later form in the run. That is why each test sets it again before building its own
        ' form.
        asm.GetType(root & ".Common").GetField("INSTALL_DIR").SetValue(Nothing, dir)
    End Sub

    ''' <summary>入荷予定の再送可能化: 送信日時の受注の送信日時を消し、その日時の入荷予定を jh.mdb から消す (先に両 mdb を退避)</summary>
    <Fact>
    Public Sub ReEnablingASendClearsTheSendTimeAndDeletesThePlan()
        Dim inst As String = ToolTest.NewTempDir("resend")
        Dim mdbDir As String = Path.Combine(inst, "mdb")
        Dim q As String = ToolTest.NewDb(mdbDir, "quateren.mdb", "quateRen.sql",
            "INSERT INTO ITMBST (BST_SYA_CD, BST_BST_NM, BST_DATA_KBN) VALUES ('10000', 'Touzai', '0')",
            "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('10000', 'U01', 'User1', 0)",
            "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_SHS_DT) VALUES ('10000', 'U01', '2026/12/01 10:00:00')",
            "INSERT INTO ITTDNH (DNH_SYA_CD, DNH_TRI_CD, DNH_SHS_DT) VALUES ('10000', 'U01', '2026/11/01 09:00:00')")
        Dim jh As String = ToolTest.NewDb(mdbDir, "jh.mdb", "jh.sql",
            "INSERT INTO ITTNYH (NYH_SYA_CD, NYH_TRI_CD, NYH_ADD_DT) VALUES ('10000', 'U01', '2026/12/01 10:00:00')",
            "INSERT INTO ITTNYM (NYM_SYA_CD, NYM_TRI_CD, NYM_ADD_DT) VALUES ('10000', 'U01', '2026/12/01 10:00:00')",
            "INSERT INTO ITTNYH (NYH_SYA_CD, NYH_TRI_CD, NYH_ADD_DT) VALUES ('10000', 'U01', '2026/11/01 09:00:00')")
        ' This must run before frmMain is constructed, because the combo contents asserted below
        ' come from the mdb files under inst.
        SetInstallDir(GetType(ReSendArrivalPlan.clsMain).Assembly, "ReSendArrivalPlan", inst)
        Using ans As New DialogAnswerer, frm As New ReSendArrivalPlan.frmMain
            frm.Show()
            Dim dates As ComboBox = ToolTest.Ctl(Of ComboBox)(frm, "cmbSendDate")
            ' The two ITTDNH rows have distinct send times, giving two entries. The result check
            ' below shows that index 0 is the 2026/12/01 time.
            Assert.Equal(2, dates.Items.Count)
            Assert.Equal(0, dates.SelectedIndex)
            ToolTest.Ctl(Of Button)(frm, "btnEnter").PerformClick()
            ' Exactly two dialogs are raised by the click, and only the ending of the second one
            ' is checked.
            Assert.Equal(2, ans.Texts.Count)
            Assert.EndsWith("上記の入荷予定データを再送可能にしました。", ans.Texts(1))
        End Using
        ' The cleared send time comes back as an empty string, which sorts first. The projection
        ' keeps "" and trims the rest to minutes, so {"", "2026/11/01 09:00"} means only the 12/01
        ' row lost its time.
        Assert.Equal({"", "2026/11/01 09:00"}, ToolTest.Query(q, "SELECT DNH_SHS_DT FROM ITTDNH ORDER BY DNH_SHS_DT").Select(Function(s) If(s = "", "", CDate(s).ToString("yyyy/MM/dd HH:mm"))).ToArray())
        ' Only the 11/01 header row survives. The 12/01 header and its detail row are both gone.
        Assert.Equal({"2026/11/01"}, ToolTest.Query(jh, "SELECT NYH_ADD_DT FROM ITTNYH").Select(Function(s) CDate(s).ToString("yyyy/MM/dd")).ToArray())
        Assert.Empty(ToolTest.Query(jh, "SELECT NYM_ADD_DT FROM ITTNYM"))
        ' Exactly one subfolder under wk/backup/mdb_backup proves that one backup was taken for
        ' the run.
        Assert.Single(Directory.GetDirectories(Path.Combine(inst, "wk", "backup", "mdb_backup")))
    End Sub

    ''' <summary>チェーンを変えたときに DB が開けなければ、メッセージを出して画面はそのまま (例外で落ちない)</summary>
    <Fact>
    Public Sub AChainChangeWithTheDatabaseGoneShowsTheErrorAndKeepsTheForm()
        Dim inst As String = ToolTest.NewTempDir("resend")
        Dim mdbDir As String = Path.Combine(inst, "mdb")
        ToolTest.NewDb(mdbDir, "quateren.mdb", "quateRen.sql",
            "INSERT INTO ITMBST (BST_SYA_CD, BST_BST_NM, BST_DATA_KBN) VALUES ('10000', 'Touzai', '0')",
            "INSERT INTO ITMBST (BST_SYA_CD, BST_BST_NM, BST_DATA_KBN) VALUES ('10001', 'Nanboku', '0')")
        SetInstallDir(GetType(ReSendArrivalPlan.clsMain).Assembly, "ReSendArrivalPlan", inst)
        Using ans As New DialogAnswerer, frm As New ReSendArrivalPlan.frmMain
            frm.Show()
            ' Moving the folder after Show lets the initial load succeed. The combo change that
            ' follows then has to open a database that is no longer there.
            Directory.Move(mdbDir, mdbDir & "_gone")
            ToolTest.Ctl(Of ComboBox)(frm, "cmbChain").SelectedIndex = 1
            ' One dialog carrying the exception-message prefix is shown. The Using block still
            ' ends normally, so no exception escaped the handler.
            Assert.Single(ans.Texts)
            Assert.StartsWith("コンボボックス値変更処理にて例外エラー", ans.Texts(0))
        End Using
    End Sub

End Class
