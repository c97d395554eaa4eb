' Three classes work together. DialogAnswerer polls the open forms on a WinForms timer, answers
' message boxes and optionally other modal forms, and records the message texts, so code that
' blocks on MsgBox can run unattended. ToolTest makes temp folders, copies built binaries into a
' bin2 folder, starts a tool under mono with a 60-second limit, and builds and queries temp
' databases through OleDb. BackupToolTests sets the BackupTool Common fields by reflection and
' covers packing and expanding .ibk archives, the automatic backup started as a process, save and
' restore through the main screen, and a file that is not an archive.
Imports System.IO
Imports System.Reflection
Imports Xunit

''' <summary>
''' テスト用: 表示されたメッセージボックス (とモーダル画面) に答えて閉じ、その文を記録する。
''' </summary>
Friend Class DialogAnswerer
    Implements IDisposable

    ''' <summary>
    ''' A WinForms timer ticks on the UI thread whenever a message loop runs, including the modal
    ''' loop inside a message box, which lets it answer boxes opened by code the test is waiting on.
    ''' </summary>
    Private ReadOnly tm As New Timer With {.Interval = 100}
    Public ReadOnly Texts As New List(Of String)
    ''' <summary>
    ''' If the box has no button with this result, the first button found is pressed instead.
    ''' </summary>
    Public Answer As DialogResult = DialogResult.Yes
    ''' <summary>メッセージボックス以外の画面 (True を返せば処理済み)</summary>
    Public OnForm As Func(Of Form, Boolean)
    ''' <summary>
    ''' Holds the forms already answered or passed to OnForm, so a form whose click is still pending
    ''' is not answered twice on the next tick.
    ''' </summary>
    Private ReadOnly handled As New HashSet(Of Form)

    Public Sub New()
        AddHandler tm.Tick, AddressOf Tick
        tm.Start()
    End Sub

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        Dim forms = Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToList()
        ' Message boxes are recognised by the type name MessageBoxForm, and their text is read
        ' from the non-public field msgbox_text, so this depends on the internals of the WinForms
        ' implementation in use.
        Dim boxes = forms.Where(Function(x) x.GetType.Name = "MessageBoxForm").ToList()
        If boxes.Count > 0 Then
            ' Only the last visible box in OpenForms is handled, one per tick, so a chain of boxes
            ' is answered about every 100 ms.
            Dim f As Form = boxes.Last()
            If handled.Contains(f) Then Return
            handled.Add(f)
            Texts.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
            Dim buttons = AllButtons(f)
            Dim b = buttons.FirstOrDefault(Function(x) x.DialogResult = Answer)
            If b Is Nothing Then b = buttons.First()
            ' The click is posted with BeginInvoke, so it runs after Tick returns, from the box's
            ' own message loop.
            f.BeginInvoke(New MethodInvoker(AddressOf b.PerformClick))
            Return
        End If
        ' Other modal forms are offered only when no message box is visible and OnForm is set.
        If OnForm Is Nothing Then Return
        For Each f As Form In forms
            If f.Modal AndAlso Not handled.Contains(f) Then
                handled.Add(f)
                ' If OnForm returns False, the form leaves handled and is offered again on a later
                ' tick.
                f.BeginInvoke(New MethodInvoker(Sub() If Not OnForm(f) Then handled.Remove(f)))
                Return
            End If
        Next
    End Sub

    Friend Shared Function AllButtons(ByVal c As Control) As List(Of Button)
        Dim l As New List(Of Button)
        For Each x As Control In c.Controls
            If TypeOf x Is Button Then l.Add(DirectCast(x, Button))
            l.AddRange(AllButtons(x))
        Next
        Return l
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        tm.Stop()
        tm.Dispose()
    End Sub
End Class

''' <summary>テスト用: 一時フォルダと画面部品の取り出し</summary>
Friend NotInheritable Class ToolTest
    Shared Function NewTempDir(ByVal name As String) As String
        ' NewTempDir("bk") gives <temp>/t11_bk_ followed by the first 8 hex digits of a new GUID.
        Dim d As String = Path.Combine(Path.GetTempPath(), "t11_" & name & "_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        Directory.CreateDirectory(d)
        Return d
    End Function

    Shared Function Ctl(Of T As Control)(ByVal f As Control, ByVal name As String) As T
        ' Searches all descendants and takes the first match; a name with no control throws, which
        ' fails the test.
        Return DirectCast(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>ビルドした app/bin2 のファイルを一時インストールの bin2 に置く</summary>
    Shared Function InstallBin2(ByVal root As String, ByVal ParamArray files() As String) As String
        Dim bin2 As String = Path.Combine(root, "bin2")
        Directory.CreateDirectory(bin2)
        For Each f As String In files
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, f), Path.Combine(bin2, f), True)
        Next
        Return bin2
    End Function

    ''' <summary>プログラムを mono で起動し、終わるまで待つ (xvfb-run の DISPLAY をそのまま使う)</summary>
    Shared Function RunTool(ByVal exe As String, ByVal args As String, Optional ByVal env As Dictionary(Of String, String) = Nothing) As Integer
        ' The exe path is quoted for spaces, and the working folder is bin2, so relative paths
        ' inside the tool resolve there.
        Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & args) With {.UseShellExecute = False, .WorkingDirectory = Path.GetDirectoryName(exe)}
        ' MONO_IOMAP=all lets mono match paths case-insensitively and accept backslashes.
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        If env IsNot Nothing Then
            For Each kv In env
                psi.EnvironmentVariables(kv.Key) = kv.Value
            Next
        End If
        Using p As Process = Process.Start(psi)
            ' A tool stuck on a dialog would never exit, so after 60 seconds it is killed and the
            ' test fails with a timeout.
            If Not p.WaitForExit(60000) Then
                p.Kill()
                Throw New TimeoutException(exe & " did not end (a message box?)")
            End If
            Return p.ExitCode
        End Using
    End Function

    ''' <summary>リポジトリの app フォルダ (出荷するスキーマと設定)</summary>
    Shared Function RepoApp() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not Directory.Exists(Path.Combine(d.FullName, "app", "mdb"))
            d = d.Parent
        End While
        Return Path.Combine(d.FullName, "app")
    End Function

    ''' <summary>出荷するスキーマ (app/mdb/&lt;name&gt;.sql) で一時データベースを作り、SQL を流す</summary>
    Shared Function NewDb(ByVal dir As String, ByVal mdb As String, ByVal schema As String, ByVal ParamArray sqls() As String) As String
        Return NewDbSql(dir, mdb, File.ReadAllText(IO.Path.Combine(RepoApp, "mdb", schema)), sqls)
    End Function

    ''' <summary>テスト用のスキーマ (CREATE TABLE 文) で一時データベースを作り、SQL を流す</summary>
    Shared Function NewDbSql(ByVal dir As String, ByVal mdb As String, ByVal schemaSql As String, ByVal ParamArray sqls() As String) As String
        Dim path As String = IO.Path.Combine(dir, mdb)
        ' The schema is written beside the database with the same name and .sql, so IT2history.mdb
        ' gets IT2history.sql, before the connection opens; AutomaticBackupFromTheStartCommand
        ' sets up the same pair by hand.
        WriteFile(IO.Path.ChangeExtension(path, ".sql"), schemaSql)
        Using con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & path)
            con.Open()
            For Each sql As String In sqls
                Dim cmd As OleDbCommand = con.CreateCommand()
                cmd.CommandText = sql
                cmd.ExecuteNonQuery()
            Next
        End Using
        Return path
    End Function

    ''' <summary>一時データベースの問い合わせ結果 (各行を "|" でつないだ文字列)</summary>
    Shared Function Query(ByVal path As String, ByVal sql As String) As List(Of String)
        Dim rows As New List(Of String)
        Using con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & path)
            con.Open()
            Dim cmd As OleDbCommand = con.CreateCommand()
            cmd.CommandText = sql
            Using r As OleDbDataReader = cmd.ExecuteReader()
                While r.Read()
                    Dim v As New List(Of String)
                    For i As Integer = 0 To r.FieldCount - 1
                        ' Convert.ToString turns DBNull into an empty string, so a row 1, a, NULL
                        ' becomes 1|a|.
                        v.Add(Convert.ToString(r.GetValue(i)))
                    Next
                    rows.Add(String.Join("|", v))
                End While
            End Using
        End Using
        Return rows
    End Function

    Shared Sub WriteFile(ByVal path As String, ByVal text As String)
        Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        File.WriteAllText(path, text)
    End Sub
End Class

Public Class BackupToolTests

    Private Shared Sub SetCommon(ByVal name As String, ByVal value As Object)
        ' Common's fields are shared, so values set here stay in place for later tests in the same
        ' process; a name that is not a public field throws.
        GetType(BackupTool.CsAutoBackup).Assembly.GetType("BackupTool.Common").GetField(name).SetValue(Nothing, value)
    End Sub

    Private Shared Function CallCommon(ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return GetType(BackupTool.CsAutoBackup).Assembly.GetType("BackupTool.Common").GetMethod(name).Invoke(Nothing, args)
    End Function

    ''' <summary>退避: データフォルダ (Cert も) を .ibk に固め、展開すると元の内容が戻る (TAR32 の代替を通る)</summary>
    <Fact>
    Public Sub BackupPacksTheDataFoldersAndExpandsThemBack()
        Dim root As String = ToolTest.NewTempDir("bk")
        Dim app As String = Path.Combine(root, "app")
        ToolTest.WriteFile(Path.Combine(app, "mdb", "IT2history.mdb"), "history")
        ' With VERSION 3.1.0, the archive name is expected to end in _310.
        ToolTest.WriteFile(Path.Combine(app, "conf", "IT2System.xml"), "<IT2System><BASIC_INFO><VERSION>3.1.0</VERSION></BASIC_INFO></IT2System>")
        ToolTest.WriteFile(Path.Combine(app, "PRIVANOLiteNeo", "Cert", "ca.cer"), "cert")
        ToolTest.WriteFile(Path.Combine(app, "rpt", "sub", "r.rpt"), "report")
        SetCommon("AppPath", app)
        SetCommon("DirSep", Path.DirectorySeparatorChar.ToString)
        SetCommon("MDB_DIR_PATH", Path.Combine(app, "mdb"))
        SetCommon("CONF_DIR_PATH", Path.Combine(app, "conf"))
        SetCommon("SETTINGS_DIR_PATH", Path.Combine(app, "PRIVANOLiteNeo", "Settings"))
        SetCommon("RPT_DIR_PATH", Path.Combine(app, "rpt"))
        SetCommon("XSD_DIR_PATH", Path.Combine(app, "xsd"))
        SetCommon("CERT_DIR_PATH", Path.Combine(app, "PRIVANOLiteNeo", "Cert"))
        Dim outDir As String = Path.Combine(root, "out")
        Directory.CreateDirectory(outDir)

        Dim bk As New BackupTool.CsAutoBackup
        ' Backup is expected to return 1 and to set MakeFileName, which names the archive in
        ' outDir.
        Assert.Equal(1, bk.Backup(outDir, False))
        Dim ibk As String = Path.Combine(outDir, bk.MakeFileName & ".ibk")
        Assert.True(File.Exists(ibk))
        Assert.EndsWith("_310", bk.MakeFileName)

        Dim work As String = Path.Combine(root, "work")
        Directory.CreateDirectory(work)
        ' The archive is expanded into a separate work folder, and GetDirPath locates the Cert and
        ' rpt folders inside it.
        Assert.True(CBool(CallCommon("DeCompressionFile", work, ibk)))
        Dim back As String = CStr(CallCommon("GetDirPath", work, "Cert"))
        Assert.Equal("cert", File.ReadAllText(Path.Combine(back, "ca.cer")))
        Assert.Equal("report", File.ReadAllText(Path.Combine(CStr(CallCommon("GetDirPath", work, "rpt")), "sub", "r.rpt")))
        Directory.Delete(root, True)
    End Sub

    ''' <summary>自動バックアップ: 引数なしの起動で Backuptool.xml の WkDir に .ibk を作り、履歴を書き、チェックポイントを消す</summary>
    <Fact>
    Public Sub AutomaticBackupFromTheStartCommand()
        Dim root As String = ToolTest.NewTempDir("bkauto")
        ' Only these built files are placed in bin2; the data folders mdb, conf and xsd are made
        ' beside it under root.
        Dim bin2 As String = ToolTest.InstallBin2(root, "BackupTool.exe", "TelteVik.dll", "IT2logger.dll", "WeldeVio.dll", "IT2Compress.dll", "IT2Compress.dll.config", "libTAR32.so", "OleDbStandIn.dll")
        ToolTest.WriteFile(Path.Combine(root, "mdb", "IT2history.sql"), File.ReadAllText(Path.Combine(ToolTest.RepoApp, "mdb", "IT2history.sql")))
        ' An empty database file paired with the shipped schema, as NewDbSql produces.
        File.WriteAllText(Path.Combine(root, "mdb", "IT2history.mdb"), "")
        ' Used 1 turns the automatic backup on, and the relative WkDir resolves under root, where
        ' the assertions look.
        ToolTest.WriteFile(Path.Combine(root, "conf", "Backuptool.xml"), "<BackupToolXML><Setting><Used>1</Used><WkDir>wk/backupAt</WkDir></Setting></BackupToolXML>")
        ToolTest.WriteFile(Path.Combine(root, "conf", "IT2System.xml"), "<IT2System><BASIC_INFO><VERSION>3.1.0</VERSION></BASIC_INFO></IT2System>")
        ToolTest.WriteFile(Path.Combine(root, "xsd", "a.xsd"), "<xs/>")
        ' 既に 7 世代ある: 新しいものを作った後で一番古いものが消える
        For d As Integer = 1 To 7
            ' d = 1 gives 20200101000000_300.ibk dated 1 Jan 2020, the oldest of the seven.
            Dim old As String = Path.Combine(root, "wk", "backupAt", "2020010" & d & "000000_300.ibk")
            ToolTest.WriteFile(old, "old")
            File.SetLastWriteTime(old, New Date(2020, 1, d))
        Next

        Assert.Equal(0, ToolTest.RunTool(Path.Combine(bin2, "BackupTool.exe"), ""))

        Dim made As String() = Directory.GetFiles(Path.Combine(root, "wk", "backupAt"), "*_310.ibk")
        Assert.Single(made)
        ' 7 old plus 1 new, minus the oldest one removed, leaves 7.
        Assert.Equal(7, Directory.GetFiles(Path.Combine(root, "wk", "backupAt"), "*.ibk").Length)
        Assert.False(File.Exists(Path.Combine(root, "wk", "backupAt", "20200101000000_300.ibk")))
        Dim texts As New List(Of String)
        Using con As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Path.Combine(root, "mdb", "IT2history.mdb"))
            con.Open()
            Dim cmd As OleDbCommand = con.CreateCommand()
            cmd.CommandText = "SELECT PH_PROC_CONTENTS FROM PROC_HISTORY ORDER BY PH_NO"
            Using r As OleDbDataReader = cmd.ExecuteReader()
                While r.Read()
                    texts.Add(r.GetString(0))
                End While
            End Using
        End Using
        ' Exactly two history rows, start then end, each naming the version from IT2System.xml.
        Assert.Equal({"自動ﾊﾞｯｸｱｯﾌﾟ処理開始 : ﾊﾞｰｼﾞｮﾝ 3.1.0", "自動ﾊﾞｯｸｱｯﾌﾟ処理終了 : ﾊﾞｰｼﾞｮﾝ 3.1.0"}, texts)
        ' ProcessManage.xml is not written by this test, so the run must leave one behind without
        ' a CheckPoint.
        Assert.DoesNotContain("CheckPoint", File.ReadAllText(Path.Combine(root, "conf", "ProcessManage.xml")))
        Directory.Delete(root, True)
    End Sub

    ''' <summary>
    ''' 退避と復元の画面 (引数 7): 退避で .ibk を作り、データを変えてから復元すると退避時のデータに戻る (先に .fibk を作る)
    ''' </summary>
    <Fact>
    Public Sub SaveAndRestoreThroughTheScreen()
        Dim root As String = ToolTest.NewTempDir("bkscr")
        Dim app As String = Path.Combine(root, "app")
        ' Built from the shipped schema so PROC_HISTORY exists for the history check after the
        ' restore.
        Dim hist As String = ToolTest.NewDb(Path.Combine(app, "mdb"), "IT2history.mdb", "IT2history.sql")
        ToolTest.WriteFile(Path.Combine(app, "mdb", "data.txt"), "v1")
        ToolTest.WriteFile(Path.Combine(app, "conf", "IT2System.xml"), "<IT2System><BASIC_INFO><VERSION>3.1.0</VERSION></BASIC_INFO></IT2System>")
        ' Used 0 keeps automatic backup off; WkDir is the same auto folder later given as
        ' BackupPath, where the .fibk is expected.
        ToolTest.WriteFile(Path.Combine(app, "conf", "Backuptool.xml"), "<BackupToolXML><Setting><Used>0</Used><WkDir>" & Path.Combine(root, "auto") & "</WkDir></Setting></BackupToolXML>")
        ToolTest.WriteFile(Path.Combine(app, "conf", "ProcessManage.xml"), "<define><processManage><ProcessNo>1</ProcessNo><Status>0</Status></processManage><processManage><ProcessNo>2</ProcessNo><Status>0</Status></processManage></define>")
        For Each kv In {({"AppPath", app}), ({"MDB_DIR_PATH", Path.Combine(app, "mdb")}), ({"CONF_DIR_PATH", Path.Combine(app, "conf")}),
                        ({"SETTINGS_DIR_PATH", Path.Combine(app, "PRIVANOLiteNeo", "Settings")}), ({"RPT_DIR_PATH", Path.Combine(app, "rpt")}),
                        ({"XSD_DIR_PATH", Path.Combine(app, "xsd")}), ({"CERT_DIR_PATH", Path.Combine(app, "PRIVANOLiteNeo", "Cert")}),
                        ({"HISTORY_PATH", hist}), ({"BackupPath", Path.Combine(root, "auto")}), ({"DirSep", Path.DirectorySeparatorChar.ToString})}
            SetCommon(kv(0), kv(1))
        Next
        Dim save As String = Path.Combine(root, "save")
        ' The answerer is created first so its timer is already running when the first message box
        ' opens; Using disposes the form before the answerer.
        Using ans As New DialogAnswerer, frm As New BackupTool.FrmV7BackupMain
            ' Show rather than ShowDialog keeps the test thread free; PerformClick runs the work
            ' synchronously, and its message boxes are answered from their own loops.
            frm.Show()
            ToolTest.Ctl(Of RadioButton)(frm, "rdbEscape").Checked = True
            ToolTest.Ctl(Of TextBox)(frm, "txtEscapePath").Text = save
            ToolTest.Ctl(Of Button)(frm, "btnEnter").PerformClick()
            ' Saving shows three boxes, all answered with the default Yes, and the last reports
            ' success.
            Assert.Equal(3, ans.Texts.Count)
            Assert.StartsWith("指定したフォルダに退避しました", ans.Texts(2))
            Dim ibk As String = Directory.GetFiles(save, "*.ibk").Single()

            ' Changing the data after saving lets the restore prove it brought back v1.
            File.WriteAllText(Path.Combine(app, "mdb", "data.txt"), "v2")
            ans.Texts.Clear()
            Threading.Thread.Sleep(1100) ' 履歴の管理番号は秒と通番: 人の操作と同じく別の秒に

            ToolTest.Ctl(Of RadioButton)(frm, "rdbRestore").Checked = True
            ToolTest.Ctl(Of RadioButton)(frm, "rdbSelFile").Checked = True
            ToolTest.Ctl(Of TextBox)(frm, "txtTargetFile").Text = ibk
            ToolTest.Ctl(Of Button)(frm, "btnEnter").PerformClick()
            Assert.True(ans.Texts.Count = 2, String.Join(" || ", ans.Texts))
            Assert.StartsWith("復元の実行が完了しました", ans.Texts(1))
        End Using
        Assert.Equal("v1", File.ReadAllText(Path.Combine(app, "mdb", "data.txt")))
        Assert.Single(Directory.GetFiles(Path.Combine(root, "auto"), "*.fibk"))
        Assert.Contains("復元処理終了 : ﾊﾞｰｼﾞｮﾝ 3.1.0", String.Join(",", ToolTest.Query(hist, "SELECT PH_PROC_CONTENTS FROM PROC_HISTORY")))
        Directory.Delete(root, True)
    End Sub

    ''' <summary>展開できないファイルは False (復元は「解凍できませんでした」で止まる)</summary>
    <Fact>
    Public Sub ExpandingAFileThatIsNoArchiveFails()
        Dim root As String = ToolTest.NewTempDir("bkbad")
        Dim bad As String = Path.Combine(root, "x.ibk")
        File.WriteAllText(bad, "not a tar")
        ' Expanding it returns False rather than throwing.
        Assert.False(CBool(CallCommon("DeCompressionFile", root, bad)))
        Directory.Delete(root, True)
    End Sub

End Class
