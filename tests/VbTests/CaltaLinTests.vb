Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>069 CaltaLin: サポートツールの PC 移行（退避 → 確認 → 復元）</summary>
Public Class CaltaLinTests

    Private Shared Function Fld(ByVal f As Object, ByVal name As String) As FieldInfo
        Return f.GetType.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public)
    End Function

    Private Shared Sub Click(ByVal f As Object, ByVal name As String)
        f.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, New Object() {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>インストール先（mdb, conf）と出力先を一時フォルダに置いた FrmSupport（PC移行タブ表示済み）</summary>
    Private Shared Function NewSupport(ByVal root As String, ByVal outDir As String, ByVal chain As String) As CaltaLin.FrmSupport
        Directory.CreateDirectory(Path.Combine(root, "mdb"))
        Directory.CreateDirectory(Path.Combine(root, "conf"))
        File.WriteAllText(Path.Combine(root, "mdb", "quateren.mdb"), "DATA1")
        File.WriteAllText(Path.Combine(root, "conf", "IT2System.xml"), "<IT2System><BASIC_INFO><VERSION>7.1.0</VERSION></BASIC_INFO></IT2System>")
        Dim f As New CaltaLin.FrmSupport()
        Fld(f, "strMyPath").SetValue(f, root)
        Fld(f, "strDateNow").SetValue(f, "261214")
        For Each n As String In {"strExpPath", "strCheckPath", "strImpPath"}
            Fld(f, n).SetValue(f, outDir)
        Next
        ToolTest.Ctl(Of ComboBox)(f, "cboChainForURL").Items.AddRange(New Object() {"", chain})
        ToolTest.Ctl(Of CheckBox)(f, "chkDivi").Checked = False
        f.GetType.GetMethod("dispMove", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
        Return f
    End Function

    <Fact>
    Public Sub ExportCheckImport_RestoresTheSavedData()
        Dim root As String = ToolTest.NewTempDir("caltalin_root")
        Dim outDir As String = ToolTest.NewTempDir("caltalin_out")
        Using f As CaltaLin.FrmSupport = NewSupport(root, outDir, "0001:テストチェーン"), ans As New DialogAnswerer()
            Click(f, "btnExport_Click")
            Assert.True(File.Exists(Path.Combine(outDir, "261214_ExpData")))
            Assert.True(File.Exists(Path.Combine(outDir, "261214_ExpCheck.xml")))

            File.WriteAllText(Path.Combine(root, "mdb", "quateren.mdb"), "CHANGED")
            Click(f, "btnCheck_Click")
            Assert.Equal("確認OK", ToolTest.Ctl(Of Label)(f, "lblCheckResult").Text)
            Assert.True(ToolTest.Ctl(Of Button)(f, "btnImport").Enabled)
            Assert.Equal("0001:テストチェーン", ToolTest.Ctl(Of ComboBox)(f, "cboImpChain").Items(0))

            Click(f, "btnImport_Click")
            Assert.Equal("DATA1", File.ReadAllText(Path.Combine(root, "mdb", "quateren.mdb")))
            '復元前の mdb は wk\backup\mdb_backup に残る
            Assert.Single(Directory.GetDirectories(Path.Combine(root, "wk", "backup", "mdb_backup")))
            Assert.Contains(ans.Texts, Function(t) t.StartsWith("復元が完了しました"))
        End Using
    End Sub

    <Fact>
    Public Sub Check_RefusesBackupOfOtherChains()
        Dim root As String = ToolTest.NewTempDir("caltalin_root")
        Dim outDir As String = ToolTest.NewTempDir("caltalin_out")
        Using ans As New DialogAnswerer()
            Using f As CaltaLin.FrmSupport = NewSupport(root, outDir, "0001:A")
                Click(f, "btnExport_Click")
            End Using
            Using f As CaltaLin.FrmSupport = NewSupport(root, outDir, "0002:B")
                Click(f, "btnCheck_Click")
                Assert.Equal("確認NG", ToolTest.Ctl(Of Label)(f, "lblCheckResult").Text)
                Assert.False(ToolTest.Ctl(Of Button)(f, "btnImport").Enabled)
            End Using
        End Using
    End Sub

End Class
