' Drives the JHShoMstRec registration form end to end. Each test builds a fresh database with one
' ITMTRI supplier row, and sometimes an existing ITMSHO row, then writes a Shift_JIS CSV. It opens
' the form through OpenForm, picks a mode radio button and clicks Button1. Dialog texts are
' captured by DialogAnswerer, CloseDb releases the form's connection, and only after that is
' ITMSHO read back with ToolTest.Query.
Imports System.IO
Imports System.Text
Imports Xunit

Public Class JHShoMstRecTests

    ''' <summary>
    ''' TextBox2 gets the database path before ComboBox1 is inspected; every test seeds exactly one
    ''' ITMTRI row and expects the combo to offer exactly one choice, which is selected before the
    ''' CSV path goes into TextBox1.
    ''' </summary>
    Private Shared Function OpenForm(ByVal mdb As String, ByVal csv As String) As Form
        Dim frm As New JHShoMstRec.Form1
        frm.Show()
        ToolTest.Ctl(Of TextBox)(frm, "TextBox2").Text = mdb
        Dim combo As ComboBox = ToolTest.Ctl(Of ComboBox)(frm, "ComboBox1")
        Assert.Equal(1, combo.Items.Count)
        combo.SelectedIndex = 0
        ToolTest.Ctl(Of TextBox)(frm, "TextBox1").Text = csv
        Return frm
    End Function

    ''' <summary>画面の DB 接続を閉じる (終了ボタンは End で処理ごと終わるため)</summary>
    Private Shared Sub CloseDb(ByVal frm As Form)
        frm.Hide()
        ' MyDBCtl is a non-public instance field, so it is fetched by reflection; if it is
        ' renamed, GetField returns Nothing and this line throws a NullReferenceException instead
        ' of closing the connection.
        DirectCast(frm.GetType.GetField("MyDBCtl", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), TelteVik.clsdbctl).DBClose()
    End Sub

    ''' <summary>商品マスタ登録 (一括): 会社 10000・取引先の行を消して CSV の全行を一つのトランザクションで入れる</summary>
    <Fact>
    Public Sub BulkRegistrationReplacesTheCompanysProducts()
        Dim dir As String = ToolTest.NewTempDir("sho")
        Dim mdb As String = ToolTest.NewDb(dir, "quateren.mdb", "quateRen.sql",
            "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM) VALUES ('10000', 'T01', 'Torihiki')",
            "INSERT INTO ITMSHO (SHO_SYA_CD, SHO_TRI_CD, SHO_JAN_CD, SHO_SHO_NM) VALUES ('10000', 'T01', '4900000000000', 'OLD')")
        Dim csv As String = Path.Combine(dir, "sho.csv")
        ' Each row has seven fields; the first row's 12, 80.5 and 120 land in SHO_IRISU,
        ' SHO_GEN_TAN and SHO_BAI_TAN, while the second row leaves its fourth and fifth fields
        ' empty and the final assertion expects SHO_IRISU 0 for it.
        File.WriteAllText(csv, "4901234567894,1,ｼｮｳﾋﾝA,100g,12,80.5,120" & vbCrLf & "4907654321098,1,ｼｮｳﾋﾝB,,,99,150" & vbCrLf, Encoding.GetEncoding("Shift_JIS"))
        Using ans As New DialogAnswerer
            Dim frm As Form = OpenForm(mdb, csv)
            ToolTest.Ctl(Of RadioButton)(frm, "rdoDeleIn").Checked = True
            ToolTest.Ctl(Of Button)(frm, "Button1").PerformClick()
            CloseDb(frm)
            ' The confirmation appears because an OLD row already exists for the company, and it
            ' is recorded before the success message, so the order of the two texts is part of the
            ' check.
            Assert.Equal({"既に商品マスタに登録があります。すべて削除してから登録を行いますが、よろしいですか？", "商品マスタの登録が正常に終了しました"}, ans.Texts)
        End Using
        Assert.Equal({"4901234567894|ｼｮｳﾋﾝA|12|80.5|120", "4907654321098|ｼｮｳﾋﾝB|0|99|150"},
                     ToolTest.Query(mdb, "SELECT SHO_JAN_CD, SHO_SHO_NM, SHO_IRISU, SHO_GEN_TAN, SHO_BAI_TAN FROM ITMSHO ORDER BY SHO_JAN_CD"))
    End Sub

    ''' <summary>一括で登録する行のないファイル (1 行目が空行) は削除を取り消し、次の登録が書ける</summary>
    <Fact>
    Public Sub AFileWithNoRowsUndoesTheBulkDelete()
        Dim dir As String = ToolTest.NewTempDir("sho3")
        Dim mdb As String = ToolTest.NewDb(dir, "quateren.mdb", "quateRen.sql",
            "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM) VALUES ('10000', 'T01', 'Torihiki')",
            "INSERT INTO ITMSHO (SHO_SYA_CD, SHO_TRI_CD, SHO_JAN_CD, SHO_SHO_NM) VALUES ('10000', 'T01', '4900000000000', 'OLD')")
        Dim csv As String = Path.Combine(dir, "sho.csv")
        File.WriteAllText(csv, vbCrLf & "4901234567894,1,ｼｮｳﾋﾝA,100g,12,80.5,120" & vbCrLf, Encoding.GetEncoding("Shift_JIS"))
        Using ans As New DialogAnswerer
            Dim frm As Form = OpenForm(mdb, csv)
            ToolTest.Ctl(Of RadioButton)(frm, "rdoDeleIn").Checked = True
            ToolTest.Ctl(Of Button)(frm, "Button1").PerformClick()
            ' The same form instance is reused in update mode with a rewritten file; the final
            ' query expecting 4900000000000 and 4907654321098 shows the OLD row survived the first
            ' run and ｼｮｳﾋﾝA from the first file was never written.
            ToolTest.Ctl(Of RadioButton)(frm, "rdoUpdate").Checked = True
            File.WriteAllText(csv, "4907654321098,1,ｼｮｳﾋﾝB,,,99,150" & vbCrLf, Encoding.GetEncoding("Shift_JIS"))
            ToolTest.Ctl(Of Button)(frm, "Button1").PerformClick()
            CloseDb(frm)
            Assert.Equal("商品マスタの登録が正常に終了しました", ans.Texts.Last)
        End Using
        Assert.Equal({"4900000000000", "4907654321098"}, ToolTest.Query(mdb, "SELECT SHO_JAN_CD FROM ITMSHO ORDER BY SHO_JAN_CD"))
    End Sub

    ''' <summary>全角文字を含む行があれば何も書かない</summary>
    <Fact>
    Public Sub AFullWidthCharacterRejectsTheFile()
        Dim dir As String = ToolTest.NewTempDir("sho2")
        Dim mdb As String = ToolTest.NewDb(dir, "quateren.mdb", "quateRen.sql",
            "INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM) VALUES ('10000', 'T01', 'Torihiki')")
        Dim csv As String = Path.Combine(dir, "sho.csv")
        File.WriteAllText(csv, "4901234567894,1,商品A,100g,12,80.5,120" & vbCrLf, Encoding.GetEncoding("Shift_JIS"))
        Using ans As New DialogAnswerer
            Dim frm As Form = OpenForm(mdb, csv)
            ToolTest.Ctl(Of RadioButton)(frm, "rdoUpdate").Checked = True
            ToolTest.Ctl(Of Button)(frm, "Button1").PerformClick()
            CloseDb(frm)
            ' The rejection is expected to be the only dialog: no confirmation is asked in update
            ' mode and no success message follows.
            Assert.Single(ans.Texts)
            Assert.Contains("全角文字が含まれています", ans.Texts(0))
        End Using
        Assert.Empty(ToolTest.Query(mdb, "SELECT SHO_JAN_CD FROM ITMSHO"))
    End Sub

End Class
