' Tests the picking-list form ClsITOPH41 by seeding delivery slips, choosing a day and layout, and
' firing the toolbar's fourth button through reflection. It then reads the rows the form put into
' dsTemp. JobPreview runs the store layout twice on one session, first without and then with
' conf\CenterCorrespond.xml, and finally counts picking dates written. JobYoko runs the
' product-across layout with store master rows. Both jobs run inside ITOP8.Answer, and each Fact
' runs them through ITBPTests.RunInApp on its own app root.
Imports System.IO
Imports Xunit

' 078 ITOPHP: ピッキングリスト (ClsITOPH41)。納品日の一覧から 1 日を選び、店別 (RptITA042) のプレビューで
' その日の削除されていない伝票の明細が帳票のデータになる。納品センター対応 (conf\CenterCorrespond.xml) があれば売区分が出る
Public Class ITOPHPTests
    Inherits IT1AppTest

    Private Shared Sub JobPreview()
        ITOP8.Answer(Function(seen)
                         Dim ito As ITOP.ClsITO99Z = Nothing
                         Dim s As ITZP.ClsITZ99Z = ITOP8.Session(ito)
                         ' 出荷するサンプルチェーンの帳票・スキーマ (メニューと同じく bin から)
                         s.p_strReportPath = "..\rpt\8888" : s.p_strSchemaPath = "..\xsd\8888"
                         Dim dnh As String = "INSERT INTO ITTDNH (DNH_SYA_CD,DNH_TRI_CD,DNH_GRP_CD,DNH_MSE_CD,DNH_NOU_DT,DNH_DEN_NO,DNH_DEN_EDA,DNH_TNH_DT,DNH_MSE_NM,DNH_URI_KBN,DNH_DEL_F) VALUES "
                         Dim dnm As String = "INSERT INTO ITTDNM (DNM_SYA_CD,DNM_TRI_CD,DNM_GRP_CD,DNM_MSE_CD,DNM_NOU_DT,DNM_DEN_NO,DNM_DEN_EDA,DNM_GYO_NO,DNM_JAN_CD,DNM_SHO_NM,DNM_SU) VALUES "
                         ' Only D1 qualifies. D2 is on the chosen day but has DNH_DEL_F = 1, and
                         ' D3 is on the following day, so only D1's two lines appear.
                         ITOP8.Exec(s, dnh & "('8888','V1','G1','M1',20261205,'D1',0,20261205,'店1','',0)",
                                    dnh & "('8888','V1','G1','M2',20261205,'D2',0,20261205,'店2','',1)",
                                    dnh & "('8888','V1','G1','M3',20261206,'D3',0,20261206,'店3','',0)",
                                    dnm & "('8888','V1','G1','M1',20261205,'D1',0,'01','4901234567890','品A',6)",
                                    dnm & "('8888','V1','G1','M1',20261205,'D1',0,'02','4901234567891','品B',2)",
                                    dnm & "('8888','V1','G1','M2',20261205,'D2',0,'01','4901234567890','品A',9)")
                         Dim out As New List(Of String)
                         ' The second pass writes CenterCorrespond.xml before constructing the
                         ' form and leaves it there. In the expected rows the passes differ only
                         ' in the sales-class column: # first, then @.
                         For Each center As Boolean In {False, True}
                             If center Then IO.File.WriteAllText(Path.Combine(ITOP8.Root(), "conf", "CenterCorrespond.xml"), "<CONF/>")
                             Using frm As New ITOPHP.ClsITOPH41(s)
                                 frm.Show()
                                 Dim cbo As ComboBox = CType(frm.Controls.Find("cboNouhin", True)(0), ComboBox)
                                 ' SelectedItem must equal an item string exactly. As the expected
                                 ' text shows, the list holds a blank item and then the days,
                                 ' newest first.
                                 cbo.SelectedItem = "2026/12/05"
                                 CType(frm.Controls.Find("rdoMise", True)(0), RadioButton).Checked = True
                                 Dim tb As ToolBar = CType(frm.Controls.Find("ctlToolBar", True)(0), ToolBar)
                                 ' ToolBar has no PerformClick and OnButtonClick is protected, so
                                 ' reflection raises ButtonClick for the button at index 3, as a
                                 ' user click would.
                                 GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(tb, {New ToolBarButtonClickEventArgs(tb.Buttons(3))})
                                 ' Each pass records the combo items, then '|', then each row as
                                 ' store/JAN/quantity/sales class, separated by ';'.
                                 out.Add(String.Join(",", cbo.Items.Cast(Of Object)) & "|" &
                                         String.Join(";", frm.dsTemp.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("RA042_MSE_CD") & "/" & r("RA042_JAN_CD") & "/" & r("RA042_SU") & "/" & r("RA042_URI_KBN"))))
                                 frm.Close()
                             End Using
                         Next
                         ' The last line counts headers with DNH_PCK_DT set. The expected 0 shows
                         ' that previewing stamps no picking date.
                         Return String.Join(",", seen) & vbLf & String.Join(vbLf, out) & vbLf & ITOP8.Query(s, "SELECT COUNT(*) FROM ITTDNH WHERE DNH_PCK_DT IS NOT NULL")
                     End Function)
    End Sub

    <Fact>
    Public Sub PickingListPreviewsTheDaysLines()
        Dim root As String = MakeApp("1")
        ' The first element expects two seen entries, one for each pass.
        Assert.Equal({"ClsITZ014,ClsITZ014",
                      "         ,2026/12/06,2026/12/05|M1/4901234567890/6/#;M1/4901234567891/2/#",
                      "         ,2026/12/06,2026/12/05|M1/4901234567890/6/@;M1/4901234567891/2/@",
                      "0"},
                     ITBPTests.RunInApp(root, AddressOf JobPreview, root).Split(CChar(vbLf)))
    End Sub

    ' 商品別よこ並び (RptITOPH044): 同じグループの店 M1 (売区分 1、品A と品B) と M2 (売区分 2、品A)。納品センター対応が無ければ売区分で分けず、品A は 1 行に 2 店分
    Private Shared Sub JobYoko()
        ITOP8.Answer(Function(seen)
                         Dim ito As ITOP.ClsITO99Z = Nothing
                         Dim s As ITZP.ClsITZ99Z = ITOP8.Session(ito)
                         s.p_strReportPath = "..\rpt\8888" : s.p_strSchemaPath = "..\xsd\8888"
                         Dim mse As String = "INSERT INTO ITMMSE (MSE_SYA_CD,MSE_TRI_CD,MSE_MSE_CD,MSE_MSE_NM,MSE_MSE_KANA,MSE_FIL_CHR1,MSE_FIL_CHR2,MSE_DEL_F) VALUES "
                         Dim dnh As String = "INSERT INTO ITTDNH (DNH_SYA_CD,DNH_TRI_CD,DNH_GRP_CD,DNH_MSE_CD,DNH_NOU_DT,DNH_DEN_NO,DNH_DEN_EDA,DNH_TNH_DT,DNH_MSE_NM,DNH_URI_KBN,DNH_DEL_F) VALUES "
                         Dim dnm As String = "INSERT INTO ITTDNM (DNM_SYA_CD,DNM_TRI_CD,DNM_GRP_CD,DNM_MSE_CD,DNM_NOU_DT,DNM_DEN_NO,DNM_DEN_EDA,DNM_GYO_NO,DNM_JAN_CD,DNM_SHO_NM,DNM_SU) VALUES "
                         ' M1 and M2 are in group G1 on the same day but with sales class '1' and
                         ' '2'. M1 has product A (6) and B (2), while M2 has only A (9).
                         ITOP8.Exec(s, mse & "('8888','V1','M1','店1','ﾐｾ1','組','G',0)",
                                    mse & "('8888','V1','M2','店2','ﾐｾ2','組','G',0)",
                                    dnh & "('8888','V1','G1','M1',20261205,'D1',0,20261205,'店1','1',0)",
                                    dnh & "('8888','V1','G1','M2',20261205,'D2',0,20261205,'店2','2',0)",
                                    dnm & "('8888','V1','G1','M1',20261205,'D1',0,'01','4901234567890','品A',6)",
                                    dnm & "('8888','V1','G1','M1',20261205,'D1',0,'02','4901234567891','品B',2)",
                                    dnm & "('8888','V1','G1','M2',20261205,'D2',0,'01','4901234567890','品A',9)")
                         Using frm As New ITOPHP.ClsITOPH41(s)
                             frm.Show()
                             CType(frm.Controls.Find("cboNouhin", True)(0), ComboBox).SelectedItem = "2026/12/05"
                             CType(frm.Controls.Find("rdoMseyoko", True)(0), RadioButton).Checked = True
                             Dim tb As ToolBar = CType(frm.Controls.Find("ctlToolBar", True)(0), ToolBar)
                             GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(tb, {New ToolBarButtonClickEventArgs(tb.Buttons(3))})
                             ' RA044_SU1 and RA044_SU2 are the per-store quantity columns of one
                             ' product row.
                             Dim rows As String = String.Join(";", frm.dsTemp.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("RA044_JAN_CD") & "/" & r("RA044_SU1") & "/" & r("RA044_SU2")))
                             frm.Close()
                             ' Returning inside Using still disposes the form after Close.
                             Return rows
                         End Using
                     End Function)
    End Sub

    <Fact>
    Public Sub ItemAcrossLayoutPrintsEachProductOnceWhateverTheSalesClass()
        Dim root As String = MakeApp("1")
        ' Product A shows 6 for M1 and 9 for M2 on one row, and B shows 2 and 0 because M2 has
        ' none. No CenterCorrespond.xml is written here, so the differing sales classes do not
        ' split A.
        Assert.Equal("4901234567890/6/9;4901234567891/2/0", ITBPTests.RunInApp(root, AddressOf JobYoko, root))
    End Sub

End Class
