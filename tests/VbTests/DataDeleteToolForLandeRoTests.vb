' Runs the LandeRo deletion form against a temporary quateren.mdb. The database holds one master
' row, one trading partner, three order headers with detail and shipping rows, and three headers
' in all. SetInstallDir points the tool's assembly at the temporary install. The test then
' confirms the default registration time and checks which rows survive.
Imports System.IO
Imports Xunit

Public Class DataDeleteToolForLandeRoTests

    ''' <summary>未送信受注の削除: 選んだ登録日時の未送信ヘッダと、その明細・出荷行を消す (送信済みと他の日時は残す)</summary>
    <Fact>
    Public Sub DeletingUnsentOrdersRemovesHeadersAndTheirLines()
        Dim inst As String = ToolTest.NewTempDir("landero")
        ' D1 and D2 share the later registration time, but only D2 has DSH_TEL_DT set. D3 is
        ' unsent and was registered at an earlier time. Only D1 has a shipping (ITTDSS) row.
        Dim q As String = ToolTest.NewDb(Path.Combine(inst, "mdb"), "quateren.mdb", "quateRen.sql",
            "INSERT INTO ITMBST (BST_SYA_CD, BST_BST_NM, BST_DATA_KBN) VALUES ('4560198300505', 'LandeRo', '0')",
            "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('4560198300505', 'U01', 'User1', 0)",
            "INSERT INTO ITTDSH (DSH_SYA_CD, DSH_TRI_CD, DSH_BST_CD, DSH_SEI_CD, DSH_MSE_CD, DSH_NOU_DT, DSH_DEN_NO, DSH_REN_NO, DSH_ADD_DT, DSH_TEL_DT, DSH_SHS_DT) VALUES ('4560198300505', 'U01', 'B', 'S', 'M', 20261201, 'D1', 1, '2026/12/01 10:00:00', NULL, NULL)",
            "INSERT INTO ITTDSH (DSH_SYA_CD, DSH_TRI_CD, DSH_BST_CD, DSH_SEI_CD, DSH_MSE_CD, DSH_NOU_DT, DSH_DEN_NO, DSH_REN_NO, DSH_ADD_DT, DSH_TEL_DT, DSH_SHS_DT) VALUES ('4560198300505', 'U01', 'B', 'S', 'M', 20261201, 'D2', 1, '2026/12/01 10:00:00', '2026/12/01 11:00:00', NULL)",
            "INSERT INTO ITTDSH (DSH_SYA_CD, DSH_TRI_CD, DSH_BST_CD, DSH_SEI_CD, DSH_MSE_CD, DSH_NOU_DT, DSH_DEN_NO, DSH_REN_NO, DSH_ADD_DT, DSH_TEL_DT, DSH_SHS_DT) VALUES ('4560198300505', 'U01', 'B', 'S', 'M', 20261130, 'D3', 1, '2026/11/30 10:00:00', NULL, NULL)",
            "INSERT INTO ITTDSM (DSM_SYA_CD, DSM_TRI_CD, DSM_BST_CD, DSM_SEI_CD, DSM_MSE_CD, DSM_NOU_DT, DSM_DEN_NO, DSM_REN_NO, DSM_GYO_NO, DSM_SHI_KBN) VALUES ('4560198300505', 'U01', 'B', 'S', 'M', 20261201, 'D1', 1, 1, '')",
            "INSERT INTO ITTDSM (DSM_SYA_CD, DSM_TRI_CD, DSM_BST_CD, DSM_SEI_CD, DSM_MSE_CD, DSM_NOU_DT, DSM_DEN_NO, DSM_REN_NO, DSM_GYO_NO, DSM_SHI_KBN) VALUES ('4560198300505', 'U01', 'B', 'S', 'M', 20261201, 'D2', 1, 1, '')",
            "INSERT INTO ITTDSS (DSS_SYA_CD, DSS_TRI_CD, DSS_BST_CD, DSS_SEI_CD, DSS_MSE_CD, DSS_NOU_DT, DSS_DEN_NO, DSS_REN_NO) VALUES ('4560198300505', 'U01', 'B', 'S', 'M', 20261201, 'D1', 1)")
        ' The tool looks up its install folder for its assembly, so this must happen before
        ' frmMain is created.
        ReSendArrivalPlanTests.SetInstallDir(GetType(DataDeleteToolForLandeRo.clsMain).Assembly, "DataDeleteToolForLandeRo", inst)
        Using ans As New DialogAnswerer, frm As New DataDeleteToolForLandeRo.frmMain
            frm.Show()
            Dim dates As ComboBox = ToolTest.Ctl(Of ComboBox)(frm, "cmbAddDate")
            ' Two distinct registration times give two items. Index 0 is preselected and is the
            ' time of D1 and D2, because D1 is what gets deleted.
            Assert.Equal(2, dates.Items.Count)
            Assert.Equal(0, dates.SelectedIndex)
            ToolTest.Ctl(Of Button)(frm, "btnEnter").PerformClick()
            ' Two messages are expected: the confirmation and then the completion report.
            Assert.Equal(2, ans.Texts.Count)
            Assert.EndsWith("上記の受注データを削除しました。", ans.Texts(1))
        End Using
        ' D2 is kept because it has a send time, and D3 because its time was not selected.
        Assert.Equal({"D2", "D3"}, ToolTest.Query(q, "SELECT DSH_DEN_NO FROM ITTDSH ORDER BY DSH_DEN_NO"))
        Assert.Equal({"D2"}, ToolTest.Query(q, "SELECT DSM_DEN_NO FROM ITTDSM"))
        ' D1's shipping row goes with its header. It was the only one, so the table ends empty.
        Assert.Empty(ToolTest.Query(q, "SELECT DSS_DEN_NO FROM ITTDSS"))
    End Sub

End Class
