' Tests for CaltaLin.FrmSupport, reaching its private fields and handlers by reflection.
' NewSupport lays out an install root and an output folder and fixes the date stamp to 261214, so
' the file names are known in advance. It then loads the chain list and shows the PC move tab. The
' tests run export, check and import, build the all-databases archive, refuse a backup of another
' chain, and show an Unknown version.
Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>069 CaltaLin: サポートツールの PC 移行（退避 → 確認 → 復元）</summary>
Public Class CaltaLinTests

    Private Shared Function Fld(ByVal f As Object, ByVal name As String) As FieldInfo
        ' Public is included too, so a field is found whatever its access.
        Return f.GetType.GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public)
    End Function

    Private Shared Sub Click(ByVal f As Object, ByVal name As String)
        ' Handlers are called with a Nothing sender and EventArgs.Empty to match their (sender, e)
        ' signature.
        f.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, New Object() {Nothing, EventArgs.Empty})
    End Sub

    Private Shared Function Invoke(ByVal f As Object, ByVal name As String) As Object
        ' Only for methods that take no parameters.
        Return f.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
    End Function

    ''' <summary>インストール先（mdb: 出荷するスキーマの quateRen.mdb にチェーン一件、conf）と出力先を一時フォルダに置いた
    ''' FrmSupport（開く時のチェーン一覧の読込と PC移行タブの表示済み）</summary>
    Private Shared Function NewSupport(ByVal root As String, ByVal outDir As String, ByVal chain As String) As CaltaLin.FrmSupport
        Directory.CreateDirectory(Path.Combine(root, "mdb"))
        Directory.CreateDirectory(Path.Combine(root, "conf"))
        ' The chain is given as "code:name". code(0) and code(1) become the single ITMBST row,
        ' after the DELETE statement also passed in.
        Dim code() As String = chain.Split(":"c)
        ToolTest.NewDb(Path.Combine(root, "mdb"), "quateRen.mdb", "quateRen.sql", "DELETE FROM ITMBST",
            "INSERT INTO ITMBST (BST_SYA_CD, BST_BST_NM, BST_DATA_KBN, BST_FIL_NUM2) VALUES ('" & code(0) & "', '" & code(1) & "', '0', 2)")
        ' A text marker stands in for the data file, so restoring it can be checked by its
        ' content.
        File.WriteAllText(Path.Combine(root, "mdb", "IT2data1.mdb"), "DATA1")
        File.WriteAllText(Path.Combine(root, "conf", "IT2System.xml"), "<IT2System><BASIC_INFO><VERSION>7.1.0</VERSION></BASIC_INFO></IT2System>")
        Dim f As New CaltaLin.FrmSupport()
        ' With strDateNow fixed, the export writes 261214_ExpData and 261214_ExpCheck.xml, and the
        ' investigation writes 261214_ALL.
        Fld(f, "strMyPath").SetValue(f, root)
        Fld(f, "strDateNow").SetValue(f, "261214")
        ' Export, check and import all point at the one output folder, so check and import find
        ' what export wrote.
        For Each n As String In {"strExpPath", "strCheckPath", "strImpPath"}
            Fld(f, n).SetValue(f, outDir)
        Next
        ' Loading the chain combo must succeed before the move tab is shown.
        Assert.True(CBool(Invoke(f, "setChainComboForURL")))
        ToolTest.Ctl(Of CheckBox)(f, "chkDivi").Checked = False
        Invoke(f, "dispMove")
        Return f
    End Function

    <Fact>
    Public Sub ExportCheckImport_RestoresTheSavedData()
        Dim root As String = ToolTest.NewTempDir("caltalin_root")
        Dim outDir As String = ToolTest.NewTempDir("caltalin_out")
        Using ans As New DialogAnswerer(), f As CaltaLin.FrmSupport = NewSupport(root, outDir, "0001:テストチェーン")
            Click(f, "btnExport_Click")
            Assert.True(File.Exists(Path.Combine(outDir, "261214_ExpData")))
            Assert.Contains("<Code>0001</Code>", File.ReadAllText(Path.Combine(outDir, "261214_ExpCheck.xml")))

            ' The data file is changed after the export, so reading "DATA1" after the import
            ' proves it came from the backup.
            File.WriteAllText(Path.Combine(root, "mdb", "IT2data1.mdb"), "CHANGED")
            Click(f, "btnCheck_Click")
            Assert.Equal("確認OK", ToolTest.Ctl(Of Label)(f, "lblCheckResult").Text)
            Assert.True(ToolTest.Ctl(Of Button)(f, "btnImport").Enabled)
            ' The import combo lists the chain as "code:name", taken from the check.
            Assert.Equal("0001:テストチェーン", ToolTest.Ctl(Of ComboBox)(f, "cboImpChain").Items(0))

            Click(f, "btnImport_Click")
            Assert.Equal("DATA1", File.ReadAllText(Path.Combine(root, "mdb", "IT2data1.mdb")))
            '復元前の mdb は wk\backup\mdb_backup に残る
            Assert.Single(Directory.GetDirectories(Path.Combine(root, "wk", "backup", "mdb_backup")))
            Assert.Contains(ans.Texts, Function(t) t.StartsWith("復元が完了しました"))
        End Using
    End Sub

    ''' <summary>データ調査「全てのデータベース」: mdb\*.mdb（TAR32 がワイルドカードを展開する）を一つの書庫にまとめる</summary>
    <Fact>
    Public Sub InvestigationOfAllDatabasesPacksEveryMdb()
        Dim root As String = ToolTest.NewTempDir("caltalin_root")
        Dim outDir As String = ToolTest.NewTempDir("caltalin_out")
        Using ans As New DialogAnswerer(), f As CaltaLin.FrmSupport = NewSupport(root, outDir, "0001:テストチェーン")
            ' The file list is loaded first. strMdbPath is then pointed at the output folder so
            ' the archive lands there.
            Invoke(f, "getMDBFileList")
            Fld(f, "strMdbPath").SetValue(f, outDir)
            Invoke(f, "dispAnaryze")
            ' Per the comment above, index 0 is the all-databases choice.
            ToolTest.Ctl(Of ComboBox)(f, "cboMDBFileList").SelectedIndex = 0
            Click(f, "btnGetMDB_Click")
            Assert.Single(ans.Texts)
            Assert.StartsWith("調査用データの抽出処理が完了しました", ans.Texts(0))
        End Using
        ' tar -tzf lists the gzip archive. Names split on LF are filtered to .mdb and sorted
        ' ordinally, and exactly the two database files must appear.
        Dim list As New ProcessStartInfo("tar", "-tzf """ & Path.Combine(outDir, "261214_ALL") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(list)
            Dim names() As String = p.StandardOutput.ReadToEnd().Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
            p.WaitForExit()
            Assert.Equal({"mdb/IT2data1.mdb", "mdb/quateRen.mdb"}, names.Where(Function(n) n.EndsWith(".mdb")).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub Check_RefusesBackupOfOtherChains()
        Dim root As String = ToolTest.NewTempDir("caltalin_root")
        Dim outDir As String = ToolTest.NewTempDir("caltalin_out")
        Using ans As New DialogAnswerer()
            ' The first form exports chain 0001. The second, rebuilt on the same root with chain
            ' 0002, checks that same export.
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

    ' PC移行タブの現バージョン: conf\quateRen.xml に VERSION の行が無ければ取得できない印 (Unknown)
    <Fact>
    Public Sub MoveTabShowsUnknownVersionWhenTheVersionRowIsMissing()
        Dim root As String = ToolTest.NewTempDir("caltalin_root")
        Dim outDir As String = ToolTest.NewTempDir("caltalin_out")
        Using ans As New DialogAnswerer(), f As CaltaLin.FrmSupport = NewSupport(root, outDir, "0001:A")
            ' With IT2System.xml gone and quateRen.xml lacking a VERSION row, dispMove is run
            ' again and should show Unknown.
            File.Delete(Path.Combine(root, "conf", "IT2System.xml"))
            File.WriteAllText(Path.Combine(root, "conf", "quateRen.xml"), "<quateRen><Conf><Kubun>CHAIN</Kubun><Value>0001</Value></Conf></quateRen>")
            Invoke(f, "dispMove")
            Assert.Equal("Unknown", ToolTest.Ctl(Of Label)(f, "lblNowVer").Text)
        End Using
    End Sub

End Class
