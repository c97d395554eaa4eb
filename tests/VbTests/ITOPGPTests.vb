Imports System.IO
Imports Xunit

' 030 ITOPGP: 連携データ作成 (ClsITOPGP021)。受領を選ぶと、範囲の受領が 128 桁の固定長 (区分 N) で 1 行ずつ出る
Public Class ITOPGPTests
    Inherits IT1AppTest

    Private Shared Sub JobExport()
        ITOP8.Answer(Function(seen)
                         Dim ito As ITOP.ClsITO99Z = Nothing
                         Dim s As ITZP.ClsITZ99Z = ITOP8.Session(ito)
                         Dim ins As String = "INSERT INTO ITTJRH (JRH_DAT_KBN,JRH_SYA_CD,JRH_MSE_CD,JRH_TRI_CD,JRH_NOU_DT,JRH_DEN_NO,JRH_MSE_NM,JRH_BUN_CD,JRH_DEN_KBN,JRH_DEN_SYU,JRH_TRI_NM,JRH_GEN_KEI,JRH_DEL_F) VALUES "
                         ITOP8.Exec(s, ins & "('1','8888','12','V1',20261201,'4567','SHOP1','7','1','A','VENDOR',1200,0)",
                                    ins & "('1','8888','12','V1',20261202,'4568','SHOP1','7','1','A','VENDOR',50,1)",
                                    ins & "('1','8888','12','V1',20261215,'4569','SHOP1','7','1','A','VENDOR',70,0)")
                         Dim file As String = Path.Combine(ITOP8.Root(), "wk", "gp.txt")
                         Using frm As New ITOPGP.ClsITOPGP021(s, ito)
                             frm.Show()
                             CType(frm.Controls.Find("rbo_Jyuryo", True)(0), RadioButton).Checked = True
                             CType(frm.Controls.Find("dtp_NOU_ST", True)(0), DateTimePicker).Value = #12/1/2026#
                             CType(frm.Controls.Find("dtp_NOU_end", True)(0), DateTimePicker).Value = #12/10/2026#
                             frm.Controls.Find("txtpath", True)(0).Text = file
                             CType(frm.Controls.Find("btnSubmit", True)(0), Button).PerformClick()
                             frm.Close()
                         End Using
                         ' 作成日時 (14 桁) は伏せる
                         Return String.Join(",", seen) & vbLf &
                                String.Join(vbLf, IO.File.ReadAllLines(file, Text.Encoding.GetEncoding("Shift_JIS")).Select(Function(l) l.Substring(0, 3) & "*" & l.Substring(17)))
                     End Function)
    End Sub

    <Fact>
    Public Sub ExportWritesReceiptsAsFixedRecords()
        Dim root As String = MakeApp("1")
        ' 区分 N、データ区分、No、伝票番号、社・店・部門・伝票区分 (0 詰め)、伝票種別、納品日、取引先、名称、原価計 (8 桁)
        Assert.Equal({"MSG データ出力しました",
                      "N 1*00001000004567888800012000701A 2026120100000000000000V1VENDOR              SHOP1          00001200             "},
                     ITBPTests.RunInApp(root, AddressOf JobExport, root).Split(CChar(vbLf)))
    End Sub

End Class
