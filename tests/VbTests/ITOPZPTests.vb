' Checks that ClsITOPZP099 opens the option screen for number 999 and what that screen shows from
' both sessions. The job seeds ITMTRI with one supplier each for companies 8080 and 8888 and
' ITMTRI2 with one for 8080, opens the screen once through the launcher and once directly to read
' its controls, then reads the ITCOPH history.
Imports System.IO
Imports Xunit

' 019 ITOPZP: 起動クラス ClsITOPZP099 の 999 がオプション機能の画面 ClsITOPZP999 を開く。画面はメイン側 (ITZ99Z: ITMTRI) と
' 出力側 (ITO99Z: ITMTRI2) のチェーン、取引先 (会社 8080)、DB、sysconf の CONIP を並べ、操作履歴を書く
Public Class ITOPZPTests
    Inherits IT1AppTest

    Private Shared Sub JobScreen()
        ITOP8.Answer(Function(seen)
                         Dim ito As ITOP.ClsITO99Z = Nothing
                         Dim s As ITZP.ClsITZ99Z = ITOP8.Session(ito)
                         ITOP8.Exec(s, "INSERT INTO ITMTRI (TRI_SYA_CD,TRI_TRI_CD,TRI_TRI_NM) VALUES ('8080','T1','本社取引先')",
                                    "INSERT INTO ITMTRI (TRI_SYA_CD,TRI_TRI_CD,TRI_TRI_NM) VALUES ('8888','T2','他社')",
                                    "INSERT INTO ITMTRI2 (TRI_SYA_CD,TRI_TRI_CD,TRI_TRI_NM) VALUES ('8080','T9','出力側取引先')")
                         ' This call only needs to put ClsITOPZP999 into seen; the controls are
                         ' read from the second instance opened below.
                         Call New ITOPZP.ClsITOPZP099(s, ito).MyClsFormShow(999)
                         Dim out As New List(Of String) From {String.Join(",", seen)}
                         Using frm As New ITOPZP.ClsITOPZP999(s, ito)
                             frm.Show()
                             For Each b As String In {"Button3", "Button5", "Button4"}
                                 CType(frm.Controls.Find(b, True)(0), Button).PerformClick()
                             Next
                             For Each c As String In {"txtZ1", "cmbZ", "TxtZ2", "TxtO1", "cmbO", "TxtO2"}
                                 Dim ctl As Control = frm.Controls.Find(c, True)(0)
                                 ' Combo items are trimmed and joined with slashes, so a leading
                                 ' empty item shows as a leading slash; the expected lists hold
                                 ' only the 8080 suppliers, leaving out T2 of 8888.
                                 out.Add(c & "=" & If(TypeOf ctl Is ComboBox, String.Join("/", CType(ctl, ComboBox).Items.Cast(Of Object).Select(Function(o) CStr(o).Trim)), ctl.Text))
                             Next
                             ' True only when each DB path box shows its own session's path, main
                             ' side and output side.
                             out.Add("db=" & (frm.Controls.Find("TxtZ3", True)(0).Text = s.p_strDBPath AndAlso frm.Controls.Find("TxtO3", True)(0).Text = ito.p_strDBPath))
                             frm.Close()
                         End Using
                         ' Two identical rows are expected, one for each time the screen was
                         ' opened.
                         out.Add(ITOP8.Query(s, "SELECT OPH_OP_NM, OPH_OP_MSG FROM ITCOPH WHERE OPH_OP_NM = 'オプション１'"))
                         Return String.Join(vbLf, out)
                     End Function)
    End Sub

    <Fact>
    Public Sub LauncherOpensTheOptionScreenThatComparesBothSides()
        Dim root As String = MakeApp("1")
        ITOP8.SysConf(root, ITBPTests.Row("Conf", "KUBUN", "CONIP", "KEY1", "", "KEY2", "", "KEY3", "", "VALUE", "127.0.0.1"))
        Assert.Equal({"ClsITOPZP999", "txtZ1=8888:チェーン", "cmbZ=/T1:本社取引先", "TxtZ2=127.0.0.1", "TxtO1=8888:チェーン", "cmbO=/T9:出力側取引先", "TxtO2=127.0.0.1",
                      "db=True", "オプション１|オプション機能開始;オプション１|オプション機能開始"},
                     ITBPTests.RunInApp(root, AddressOf JobScreen, root).Split(CChar(vbLf)))
    End Sub

End Class
