' Builds a throwaway copy of the shipped application under the temp folder and runs a UI job there
' in a separate AppDomain, so each test gets its own config and database script. Make lays out
' bin, conf and mdb under a random root. Run creates a domain based at root\bin, passes "root" to
' it through SetData and runs the job on an STA background thread. The job reports back through
' Answer, which stores "result" in that domain's data for Run to read. Session, Ctl and Invoke are
' used inside jobs to open a part's form and reach its controls or non-public methods.
Imports System.IO
Imports Xunit

' IT1 の小さい部品 (ITGP / ITHP / ITJP / ITXP ...) の画面を、一時フォルダの bin\ conf\ mdb\ (出荷する
' app/mdb/quateRen.sql と app/conf/8888 の設定) で、セッション ClsITZ99Z を渡して別 AppDomain で動かす。
Public Class IT1PartApp

    ''' <summary>
    ''' Walks up from the test binaries' folder until a directory holds app\mdb\quateRen.sql and
    ''' returns that directory. If no ancestor has it, d eventually becomes Nothing and reading
    ''' FullName in the loop condition throws.
    ''' </summary>
    Public Shared Function Repo() As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While Not File.Exists(Path.Combine(d.FullName, "app", "mdb", "quateRen.sql"))
            d = d.Parent
        End While
        Return d.FullName
    End Function

    ' extraSql: 出荷スキーマの後に足す行
    Public Shared Function Make(ByVal extraSql As String) As String
        ' Eight hex characters of a fresh GUID give each Make call its own root; Run deletes that
        ' root when the job ends.
        Dim root As String = Path.Combine(Path.GetTempPath(), "it1p_" & Guid.NewGuid.ToString("N").Substring(0, 8))
        Directory.CreateDirectory(Path.Combine(root, "bin"))
        Directory.CreateDirectory(Path.Combine(root, "mdb"))
        ' Only DLLs at the top of the base directory are copied, which is what the new domain's
        ' ApplicationBase (root\bin) will load; subfolders and other file types are not carried
        ' over.
        For Each f As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "*.dll")
            File.Copy(f, Path.Combine(root, "bin", Path.GetFileName(f)))
        Next
        ' conf is copied with all its subfolders first, so the generated quateren.xml written next
        ' replaces any shipped file of the same name.
        CopyDir(Path.Combine(Repo(), "app", "conf"), Path.Combine(root, "conf"))
        ' DBPATH points at root\mdb\quateren.mdb; Make writes only the SQL script beside it, not
        ' the .mdb itself.
        File.WriteAllText(Path.Combine(root, "conf", "quateren.xml"),
            "<iTeranConfiguration>" & Row("SYSTEM", "G") & Row("VERSION", "1.0") &
            Row("DBPATH", Path.Combine(root, "mdb", "quateren.mdb")) & "</iTeranConfiguration>")
        ' extraSql follows the shipped script after a line feed, so test inserts run after the
        ' tables exist; an empty extraSql leaves the shipped schema unchanged apart from one extra
        ' line feed.
        File.WriteAllText(Path.Combine(root, "mdb", "quateren.sql"),
            File.ReadAllText(Path.Combine(Repo(), "app", "mdb", "quateRen.sql")) & vbLf & extraSql)
        Return root
    End Function

    ''' <summary>
    ''' Recursive copy. File.Copy is called without overwrite, so it throws if dst already holds a
    ''' file of that name; Make always copies into a fresh root.
    ''' </summary>
    Private Shared Sub CopyDir(ByVal src As String, ByVal dst As String)
        Directory.CreateDirectory(dst)
        For Each f As String In Directory.GetFiles(src)
            File.Copy(f, Path.Combine(dst, Path.GetFileName(f)))
        Next
        For Each d As String In Directory.GetDirectories(src)
            CopyDir(d, Path.Combine(dst, Path.GetFileName(d)))
        Next
    End Sub

    ''' <summary>
    ''' kubun and value are concatenated as raw text with no XML escaping, so callers pass values
    ''' without markup characters; KEY1 to KEY3 are always empty elements.
    ''' </summary>
    Public Shared Function Row(ByVal kubun As String, ByVal value As String) As String
        Return "<Conf><KUBUN>" & kubun & "</KUBUN><KEY1 /><KEY2 /><KEY3 /><VALUE>" & value & "</VALUE></Conf>"
    End Function

    ' 別 AppDomain (ApplicationBase = root\bin) の STA スレッドで job を動かし、その結果文字列を返す
    Public Shared Function Run(ByVal root As String, ByVal job As CrossAppDomainDelegate) As String
        Dim setup As New AppDomainSetup With {.ApplicationBase = Path.Combine(root, "bin")}
        Dim dom As AppDomain = AppDomain.CreateDomain("it1p", Nothing, setup)
        Try
            ' Set before the thread starts because jobs read it with GetData("root") inside the
            ' new domain.
            dom.SetData("root", root)
            ' Background so that a job hanging on a modal window cannot keep the test process
            ' alive; the apartment must be set to STA before Start for WinForms controls to work.
            Dim th As New Threading.Thread(Sub() dom.DoCallBack(job)) With {.IsBackground = True}
            th.SetApartmentState(Threading.ApartmentState.STA)
            th.Start()
            ' Waits at most 60 seconds. On timeout the assertion fails, the thread is left
            ' running, and the Finally block still deletes root.
            Assert.True(th.Join(60000), "job did not finish (a message box?)")
            ' Reads the value that Answer stored in the job's domain; a job that never called
            ' Answer leaves nothing stored under "result".
            Return CStr(dom.GetData("result"))
        Finally
            ' フォームを作った AppDomain は Mono では Unload しない (ITZPTests と同じ)
            Try : Directory.Delete(root, True) : Catch : End Try
        End Try
    End Function

    ''' <summary>
    ''' Runs inside the job's domain. Any exception from f is turned into "ERR " plus its text, so
    ''' the test's equality check shows the failure instead of it escaping the callback thread.
    ''' </summary>
    Public Shared Sub Answer(ByVal f As Func(Of String))
        Try
            AppDomain.CurrentDomain.SetData("result", f())
        Catch ex As Exception
            AppDomain.CurrentDomain.SetData("result", "ERR " & ex.ToString)
        End Try
    End Sub

    ' メニュー (035 quateRenGM) が部品を開くときのセッション: サンプルチェーン (8888 または chain) と取引先
    Public Shared Function Session(Optional ByVal chain As String = "8888") As ITZP.ClsITZ99Z
        Dim s As New ITZP.ClsITZ99Z()
        s.p_strChainCD = chain : s.p_strChainNM = "チェーン"
        s.p_strVenderCD = "111111" : s.p_strVenderNM = "取引先"
        ' The chain ID is set before GetConfFile is called, and ClsITZ09G is built last, from
        ' p_ITZ09D and the chain and vendor codes already assigned.
        s.p_ITZ09E.p_strChainID = chain
        s.p_ITZ09E.GetConfFile()
        s.p_ITZ09G = New ITZP.ClsITZ09G(s.p_ITZ09D, s.p_strChainCD, s.p_strVenderCD)
        Return s
    End Function

    ' 名前で子孫のコントロールを探す
    Public Shared Function Ctl(ByVal parent As Control, ByVal name As String) As Control
        ' Depth first: each child is compared, then searched recursively, before the next sibling,
        ' so the first match in that order wins. The parent itself is never compared, and Nothing
        ' comes back when no descendant matches.
        For Each c As Control In parent.Controls
            If c.Name = name Then Return c
            Dim d As Control = Ctl(c, name)
            If d IsNot Nothing Then Return d
        Next
        Return Nothing
    End Function

    Public Shared Function Invoke(ByVal o As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        ' Reaches instance methods whether public or not. When no method has that name, GetMethod
        ' returns Nothing and the Invoke call throws; overloads with the same name make GetMethod
        ' throw.
        Return o.GetType().GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).Invoke(o, args)
    End Function

End Class

' 033 ITGP 処理履歴照会 (ClsITG011)
Public Class ITGPTests

    ' 検索: 期間内の処理履歴と通信履歴 (送受信・再送の区分) を二つのグリッドに出す。期間外の行は出ない
    Private Shared Sub JobSearch()
        ' Sets the two date pickers, then calls LPSetData directly instead of clicking a button,
        ' and reads the ITCOPH table bound to grdSyori and the ITCCMH table bound to grdTusin.
        IT1PartApp.Answer(Function()
                              Dim f As New ITGP.ClsITG011(IT1PartApp.Session())
                              f.Show()
                              ' Find searches all descendants; indexing with (0) throws if the
                              ' control is absent.
                              Dim from As Control = f.Controls.Find("dtpDateStart", True)(0)
                              CType(from, DateTimePicker).Value = #1/1/2026#
                              CType(f.Controls.Find("dtpDateEnd", True)(0), DateTimePicker).Value = #1/31/2026#
                              IT1PartApp.Invoke(f, "LPSetData")
                              Dim s As DataTable = CType(CType(f.Controls.Find("grdSyori", True)(0), DataGrid).DataSource, DataSet).Tables("ITCOPH")
                              Dim t As DataTable = CType(CType(f.Controls.Find("grdTusin", True)(0), DataGrid).DataSource, DataSet).Tables("ITCCMH")
                              ' The result is the caption followed by every history row and then
                              ' every communication row, each row's values joined by commas and
                              ' all parts joined by "|".
                              Dim r As New List(Of String) From {f.Text}
                              For Each row As DataRow In s.Rows
                                  r.Add(String.Join(",", row.ItemArray))
                              Next
                              For Each row As DataRow In t.Rows
                                  r.Add(String.Join(",", row.ItemArray))
                              Next
                              f.Close()
                              Return String.Join("|", r)
                          End Function)
    End Sub

    <Fact>
    Public Sub SearchListsHistoriesOfThePeriod()
        ' Two rows per table; one ITCOPH row lies after the end picker value, so only one history
        ' row is expected.
        Dim root As String = IT1PartApp.Make(
            "INSERT INTO ITCOPH VALUES ('2026/01/05 10:20:30', '8888', 'チェーン', '111111', '取引先', '受注データ受信', '完了');" & vbLf &
            "INSERT INTO ITCOPH VALUES ('2026/02/05 10:20:30', '8888', 'チェーン', '111111', '取引先', '期間外', '');" & vbLf &
            "INSERT INTO ITCCMH VALUES ('2026/01/06 09:00:00', '2026/01/06 09:00:01', '2026/01/06 09:05:00', 7, 'ID', 'センター', '8888', 'チェーン', '111111', '取引先', '1', '00', 3, '1');" & vbLf &
            "INSERT INTO ITCCMH VALUES ('2026/01/07 09:00:00', '2026/01/07 09:00:01', '2026/01/07 09:05:00', 8, 'ID', 'センター', '8888', 'チェーン', '111111', '取引先', '2', '00', 1, '0');" & vbLf)
        ' The caption combines the session's chain and vendor names. Each grid row begins with a
        ' sequence number, and date-time values appear split into separate date and time columns.
        Assert.Equal("処理履歴照会(チェーン) 取引先|1,2026/01/05,10:20:30,チェーン,取引先,受注データ受信,完了|" &
                     "1,7,2026/01/06,09:00:01,09:05:00,チェーン,取引先,00,3,再受|2,8,2026/01/07,09:00:01,09:05:00,チェーン,取引先,00,1,送信",
                     IT1PartApp.Run(root, AddressOf JobSearch))
    End Sub

End Class
