' Tests for the 050 screens that list receipts and returns and that export receipt data. ITOP8
' builds a session pair for chain 8888 and writes format and layout conf XML. It also runs SQL,
' reads query results, and closes modal windows on a timer while a job runs. Each Fact builds an
' app with MakeApp and hands a Job sub to ITBPTests.RunInApp. The Job seeds ITTJRH or ITTHPH rows,
' drives a form by looking up its controls by name, and returns the dismissed windows followed by
' the output. Session must come before Exec or Query, because both use the returned object's
' p_ITZ09D.
Imports System.IO
Imports Xunit

' IT1 出力系画面 (019 ITOPZP, 030 ITOPGP, 037 ITOPKP, 050 ITOPBP, 078 ITOPHP) の試験に共通の手順。
' 配置は ITBPTests.NewApp (bin / conf/8888 / mdb / wk)、ジョブは別 AppDomain で ITBPTests.RunInApp が動かす。
Friend Class ITOP8

    ' quateRenGM がチェーン選択後に渡すのと同じ ITZ99Z / ITO99Z (どちらも DBPATH の同じ DB)
    Friend Shared Function Session(ByRef ito As ITOP.ClsITO99Z) As ITZP.ClsITZ99Z
        ' Both objects get chain 8888 and vendor V1. The chain ID is set on p_ITZ09E before
        ' GetConfFile runs.
        Dim s As New ITZP.ClsITZ99Z()
        s.p_strChainCD = "8888" : s.p_strChainNM = "チェーン" : s.p_strVenderCD = "V1" : s.p_strVenderNM = "取引先"
        s.p_ITZ09E.p_strChainID = "8888"
        s.p_ITZ09E.GetConfFile()
        s.p_ITZ09G = New ITZP.ClsITZ09G(s.p_ITZ09D, s.p_strChainCD, s.p_strVenderCD)
        ' The A, B, C and E members of s are assigned to ito. Only ITZ09G is built separately for
        ' each object.
        ito = New ITOP.ClsITO99Z(False)
        ito.p_ITZ09A = s.p_ITZ09A : ito.p_ITZ09B = s.p_ITZ09B : ito.p_ITZ09C = s.p_ITZ09C : ito.p_ITZ09E = s.p_ITZ09E
        ito.p_strChainCD = "8888" : ito.p_strChainNM = "チェーン" : ito.p_strVenderCD = "V1" : ito.p_strVenderNM = "取引先"
        ' Built from ito's own p_ITZ09D, not from the one in s, with the same chain and vendor
        ' codes.
        ito.p_ITZ09G = New ITZP.ClsITZ09G(ito.p_ITZ09D, "8888", "V1")
        Return s
    End Function

    ' モーダルの画面とメッセージを閉じて記録する (メッセージは "MSG 本文"、画面は名前)
    Friend Shared Function Dismiss(ByVal seen As List(Of String)) As Timer
        ' A Windows Forms timer ticks on the thread's message loop, so it still fires while a
        ' modal dialog is pumping messages. With Interval 50 it fires about every 50 ms.
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    ' Message boxes are recognised by type name. Their text comes
                                    ' from the private field msgbox_text, or from the caption if
                                    ' that field is absent.
                                    If f.GetType().Name = "MessageBoxForm" Then
                                        Dim fld As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                        ' CRLF is replaced before a lone LF, so each line break
                                        ' becomes one space. This keeps each message a single
                                        ' entry in the comma-joined result.
                                        seen.Add("MSG " & If(fld Is Nothing, f.Text, CStr(fld.GetValue(f))).Replace(vbCrLf, " ").Replace(vbLf, " "))
                                        ' Setting DialogResult on a modal form closes it. Exit For
                                        ' handles at most one window per tick, and the next one
                                        ' waits for the following tick.
                                        f.DialogResult = DialogResult.OK
                                        Exit For
                                    ElseIf f.Modal Then
                                        ' Non-message modal screens are recorded by form Name,
                                        ' which gives e.g. CLSITOPBP011 in the launcher test.
                                        seen.Add(f.Name)
                                        f.DialogResult = DialogResult.Cancel
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
        Return tm
    End Function

    ' 取込・出力のファイル構成 <fileID>.xml: 使うレコード ("DM" なら識別子もレコード名、"DM=M" なら識別子 M) と FILE の設定
    Friend Shared Sub Fmt(ByVal root As String, ByVal fileID As String, ByVal baseLen As Integer, ByVal used As String(), Optional ByVal idtLen As Integer = 2)
        ' The FILE rows fix the identifier at position 1 with length idtLen (default 2) and CRLF
        ' line ends. Each of the seven record kinds then adds USAGE, IDENT and RECLEN, so the file
        ' holds 4 + 7*3 = 25 rows.
        Dim recs As New List(Of String) From {K("FILE", "BASELEN", "", CStr(baseLen)), K("FILE", "IDTPOS", "", "1"), K("FILE", "IDTLEN", "", CStr(idtLen)), K("FILE", "IDTLINE", "", "CRLF")}
        For Each r As String In {"FH", "DH", "HO", "DM", "MO", "DT", "FT"}
            ' Only the part before "=" is compared, so "DM=M" matches DM. With duplicate entries,
            ' the first one wins.
            Dim u As String = used.FirstOrDefault(Function(x) x.Split("="c)(0) = r)
            recs.Add(K("RECORD", r, "USAGE", If(u Is Nothing, "NO", "YES")))
            ' Split("="c).Last returns the whole entry when it has no "=". So "DM" gives IDENT DM,
            ' "DM=M" gives IDENT M, and an unused record gets an empty IDENT.
            recs.Add(K("RECORD", r, "IDENT", If(u Is Nothing, "", u.Split("="c).Last)))
            recs.Add(K("RECORD", r, "RECLEN", CStr(baseLen)))
        Next
        ITBPTests.Conf(Path.Combine(root, "conf/8888/" & fileID & ".xml"), recs.ToArray)
    End Sub

    ' レコードレイアウト <name>.xml: 項目 {名前, 型 (X / 9), 長さ} を順に並べる (先頭は識別子)
    Friend Shared Sub Layout(ByVal root As String, ByVal name As String, ByVal ident As String, ByVal cols As String()())
        ' Example: ident "DM" with columns {A, X, 5} and {B, 9, 3} gives LENGTH 10, A START 3 and
        ' B START 8. A length that is not an integer makes CInt throw.
        Dim total As Integer = ident.Length + cols.Sum(Function(c) CInt(c(2)))
        ' NAME takes the identifier. The name parameter only chooses the file name.
        Dim rows As New List(Of String) From {K("RECORD", "NAME", "", ident), K("RECORD", "LENGTH", "", CStr(total)), K("RECORD", "IDENT", "", ident),
                                              K("RECORD", "IDTPOS", "", "1"), K("RECORD", "IDTLEN", "", CStr(ident.Length))}
        Dim pos As Integer = ident.Length + 1
        For i As Integer = 0 To cols.Length - 1
            ' Column keys are two-digit sequence numbers, "01", "02" and so on. BINDCOL repeats
            ' the column name.
            Dim n As String = (i + 1).ToString("00")
            rows.Add(K("COL", n, "NAME", cols(i)(0))) : rows.Add(K("COL", n, "START", CStr(pos))) : rows.Add(K("COL", n, "LENGTH", cols(i)(2)))
            rows.Add(K("COL", n, "DATATYPE", cols(i)(1))) : rows.Add(K("COL", n, "BINDCOL", cols(i)(0)))
            pos += CInt(cols(i)(2))
        Next
        ITBPTests.Conf(Path.Combine(root, "conf/8888/" & name & ".xml"), rows.ToArray)
    End Sub

    ''' <summary>
    ''' Every row it builds has KUBUN FMT. FILE settings pass an empty third key.
    ''' </summary>
    Friend Shared Function K(ByVal k1 As String, ByVal k2 As String, ByVal k3 As String, ByVal v As String) As String
        Return ITBPTests.Row("Conf", "KUBUN", "FMT", "KEY1", k1, "KEY2", k2, "KEY3", k3, "VALUE", v)
    End Function

    ' サンプルチェーンの sysconf に行を足す
    Friend Shared Sub SysConf(ByVal root As String, ByVal ParamArray rows() As String)
        Dim conf As String = Path.Combine(root, "conf/8888/sysconf.xml")
        Dim x As XDocument = XDocument.Load(conf)
        For Each r As String In rows
            ' Each row string is wrapped in <r>, so one argument may hold several sibling
            ' elements. Each argument must be well-formed XML, or Parse throws.
            For Each e As XElement In XElement.Parse("<r>" & r & "</r>").Elements()
                x.Root.Add(e)
            Next
        Next
        x.Save(conf)
    End Sub

    Friend Shared Sub Exec(ByVal s As ITZP.ClsITZ99Z, ByVal ParamArray sql() As String)
        For Each q As String In sql
            ' Stops at the first failing statement, and earlier statements stay applied. Inside a
            ' job, Answer turns the exception into "ERR SQL: ...".
            If Not s.p_ITZ09D.Execute(q) Then Throw New Exception("SQL: " & q)
        Next
    End Sub

    ''' <summary>
    ''' Columns are joined with "|" and rows with ";". A SELECT COUNT(*) therefore gives e.g. "0",
    ''' and an empty result gives "".
    ''' </summary>
    Friend Shared Function Query(ByVal s As ITZP.ClsITZ99Z, ByVal sql As String) As String
        Dim out As New List(Of String)
        With s.p_ITZ09D
            .OpenReader(.p_oleRdr, sql)
            While .p_oleRdr.Read()
                Dim vals As New List(Of String)
                For i As Integer = 0 To .p_oleRdr.FieldCount - 1
                    vals.Add(.GetString(.p_oleRdr, i))
                Next
                out.Add(String.Join("|", vals))
            End While
            .p_oleRdr.Close()
        End With
        Return String.Join(";", out)
    End Function

    ' ジョブを動かし、例外は "ERR ..." として結果に入れる
    Friend Shared Sub Answer(ByVal f As Func(Of List(Of String), String))
        Dim seen As New List(Of String)
        ' The timer is started before the job, so any modal window the job opens is closed and
        ' recorded instead of blocking it.
        Dim tm As Timer = Dismiss(seen)
        Dim r As String
        Try
            r = f(seen)
        Catch ex As Exception
            ' The exception text replaces the result, so a failing Fact shows the stack trace in
            ' its assertion message.
            r = "ERR " & ex.ToString
        End Try
        ' The timer is stopped on both the success and the failure path before the result goes
        ' into the AppDomain slot "result".
        tm.Stop()
        AppDomain.CurrentDomain.SetData("result", r)
    End Sub

    Friend Shared Function Root() As String
        ' Reads the AppDomain slot "file". Jobs build their output paths under it, e.g. wk/jr.csv.
        Return CStr(AppDomain.CurrentDomain.GetData("file"))
    End Function

End Class

' 050 ITOPBP: 起動クラス ClsITOPBP099 が 11 / 21 の画面を開く。受領・返品・差異のリスト (011) と連携データ作成 (021 → 022)
Public Class ITOPBPTests
    Inherits IT1AppTest

    ''' <summary>
    ''' Callers append a parenthesised tuple of ten values in this column order. The last value is
    ''' JRH_DEL_F, which is 1 for a deleted receipt.
    ''' </summary>
    Private Shared ReadOnly JRH As String = "INSERT INTO ITTJRH (JRH_DAT_KBN,JRH_SYA_CD,JRH_MSE_CD,JRH_TRI_CD,JRH_NOU_DT,JRH_DEN_NO,JRH_MSE_NM,JRH_TRI_NM,JRH_GEN_KEI,JRH_DEL_F) VALUES "

    Private Shared Sub JobLauncher()
        ITOP8.Answer(Function(seen)
                         Dim ito As ITOP.ClsITO99Z = Nothing
                         Dim launcher As New ITOPBP.ClsITOPBP099(ITOP8.Session(ito), ito)
                         ' Each screen opens modally and Dismiss cancels it. Calling with 0 adds
                         ' nothing to seen, since the expected result lists only two names.
                         launcher.MyClsFormShow(11)
                         launcher.MyClsFormShow(21)
                         launcher.MyClsFormShow(0)
                         Return String.Join(",", seen)
                     End Function)
    End Sub

    <Fact>
    Public Sub LauncherOpensEachScreen()
        Dim root As String = MakeApp("1")
        ' The two names differ in case because each comes from the form's own Name.
        Assert.Equal("CLSITOPBP011,ClsITOPBP021", ITBPTests.RunInApp(root, AddressOf JobLauncher, root))
    End Sub

    ' 連携データ作成: 受領を CSV で。範囲内で削除されていない受領だけが、設定のレイアウトで 1 行ずつ出る
    Private Shared Sub JobExport()
        ITOP8.Answer(Function(seen)
                         Dim ito As ITOP.ClsITO99Z = Nothing
                         Dim s As ITZP.ClsITZ99Z = ITOP8.Session(ito)
                         ' Only D0001 and D0002 should come out. D0003 has the delete flag set,
                         ' and D0004's delivery date lies after the end picker.
                         ITOP8.Exec(s, JRH & "('01','8888','M1','V1',20261201,'D0001','店1','取引先',1200,0)",
                                    JRH & "('01','8888','M2','V1',20261205,'D0002','店2','取引先',300,0)",
                                    JRH & "('01','8888','M2','V1',20261206,'D0003','店2','取引先',999,1)",
                                    JRH & "('01','8888','M2','V1',20261231,'D0004','店2','取引先',500,0)")
                         Dim file As String = Path.Combine(ITOP8.Root(), "wk", "jr.csv")
                         Using frm As New ITOPBP.ClsITOPBP021(s, ito)
                             frm.Show()
                             ' Find with True searches nested controls. Indexing (0) throws if no
                             ' control has that name.
                             CType(frm.Controls.Find("rdoCSV", True)(0), RadioButton).Checked = True
                             CType(frm.Controls.Find("rbo_Jyuryo", True)(0), RadioButton).Checked = True
                             CType(frm.Controls.Find("dtp_NOU_ST", True)(0), DateTimePicker).Value = #12/1/2026#
                             CType(frm.Controls.Find("dtp_NOU_end", True)(0), DateTimePicker).Value = #12/10/2026#
                             frm.Controls.Find("txtpath", True)(0).Text = file
                             ' PerformClick runs the export synchronously. The completion message
                             ' is shown modally and dismissed by the timer, which is why seen
                             ' begins with "MSG".
                             CType(frm.Controls.Find("btnSubmit", True)(0), Button).PerformClick()
                             frm.Close()
                         End Using
                         ' The file is read as Shift_JIS. The result is the seen messages, then
                         ' one LF-separated entry per file line, which the Facts split on LF.
                         Return String.Join(",", seen) & vbLf & String.Join(vbLf, IO.File.ReadAllLines(file, Text.Encoding.GetEncoding("Shift_JIS")))
                     End Function)
    End Sub

    <Fact>
    Public Sub ExportWritesTheReceiptsAsCsv()
        Dim root As String = MakeApp("1")
        ' Each CSV line carries the slip number and store name in quotes and the cost total
        ' unquoted.
        Assert.Equal({"MSG データ出力完了しました。", """D0001"",""店1"",1200", """D0002"",""店2"",300"},
                     ITBPTests.RunInApp(root, AddressOf JobExport, root).Split(CChar(vbLf)))
    End Sub

    <Fact>
    Public Sub CsvExportWritesTheSlipHeaderInUse()
        Dim root As String = MakeApp("1")
        ITOPCPTests.UseCsvRecords(root, "8888", "CJRFMT", "CJRRLDM", "DH")
        ' 伝票ヘッダ DH (明細と同じ項目) も使うレイアウト: 伝票ごとに明細の前に DH を書く
        Assert.Equal({"MSG データ出力完了しました。", """D0001"",""店1"",1200", """D0001"",""店1"",1200", """D0002"",""店2"",300", """D0002"",""店2"",300"},
                     ITBPTests.RunInApp(root, AddressOf JobExport, root).Split(CChar(vbLf)))
    End Sub

    <Fact>
    Public Sub CsvExportWithNoLineDelimiterWritesTheRecordsWithoutALineEnd()
        Dim root As String = MakeApp("1")
        ITOPTestApp.LineDelimiter(root, "8888", "CJRFMT", "")
        ' 行区切り (IDTLINE) が区切無 (空): 2 件の受領をつなげて 1 行に書く
        Assert.Equal({"MSG データ出力完了しました。", """D0001"",""店1"",1200""D0002"",""店2"",300"},
                     ITBPTests.RunInApp(root, AddressOf JobExport, root).Split(CChar(vbLf)))
    End Sub

    ' 連携データ作成: 受領を固定長で (サンプルチェーンの FJRFMT / FJRRLDM: 60 桁の明細 DM に店、納品日、伝票番号、店名、原価合計)
    Private Shared Sub JobExportFixed()
        ITOP8.Answer(Function(seen)
                         Dim ito As ITOP.ClsITO99Z = Nothing
                         Dim s As ITZP.ClsITZ99Z = ITOP8.Session(ito)
                         ITOP8.Exec(s, JRH & "('01','8888','M1','V1',20261201,'D0001','店1','取引先',1200,0)",
                                    JRH & "('01','8888','M2','V1',20261205,'D0002','店2','取引先',300,0)")
                         Dim file As String = Path.Combine(ITOP8.Root(), "wk", "jr.dat")
                         Using frm As New ITOPBP.ClsITOPBP021(s, ito)
                             frm.Show()
                             CType(frm.Controls.Find("rdoFixed", True)(0), RadioButton).Checked = True
                             CType(frm.Controls.Find("rbo_Jyuryo", True)(0), RadioButton).Checked = True
                             CType(frm.Controls.Find("dtp_NOU_ST", True)(0), DateTimePicker).Value = #12/1/2026#
                             CType(frm.Controls.Find("dtp_NOU_end", True)(0), DateTimePicker).Value = #12/10/2026#
                             frm.Controls.Find("txtpath", True)(0).Text = file
                             CType(frm.Controls.Find("btnSubmit", True)(0), Button).PerformClick()
                             frm.Close()
                         End Using
                         Return String.Join(",", seen) & vbLf & String.Join(vbLf, IO.File.ReadAllLines(file, Text.Encoding.GetEncoding("Shift_JIS")))
                     End Function)
    End Sub

    <Fact>
    Public Sub ExportWritesTheReceiptsAsFixedLengthRecords()
        Dim root As String = MakeApp("1")
        ' Numeric cost totals are zero-padded on the left to 10 digits, so 1200 becomes
        ' 0000001200. Text fields are padded with trailing spaces.
        Assert.Equal({"MSG データ出力完了しました。",
                      "DMM1    20261201D0001     店1                 0000001200    ",
                      "DMM2    20261205D0002     店2                 0000000300    "},
                     ITBPTests.RunInApp(root, AddressOf JobExportFixed, root).Split(CChar(vbLf)))
    End Sub

    ' 出荷する FJRFMT で使うレコード DM (後に DT・FT が続く) の識別子を空にすると、設定不備で止まり明細を書かない
    <Fact>
    Public Sub ExportStopsWhenAUsedRecordHasNoIdentifier()
        Dim root As String = MakeApp("1")
        Dim conf As String = Path.Combine(root, "conf/8888/FJRFMT.xml")
        ' Every VALUE that is exactly DM becomes an empty element, which clears the DM identifier.
        File.WriteAllText(conf, File.ReadAllText(conf).Replace("<VALUE>DM</VALUE>", "<VALUE />"))
        ' The trailing empty entry means the file was created but holds no lines. A missing file
        ' would make ReadAllLines throw, and the result would start with ERR.
        Assert.Equal({"MSG 設定ファイル不備_レコード識別子未設定,MSG データ出力に失敗しました。", ""},
                     ITBPTests.RunInApp(root, AddressOf JobExportFixed, root).Split(CChar(vbLf)))
    End Sub

    ' 受領リストのプレビュー: 範囲の受領が伝票ごとに帳票のデータになる (印刷しないので発行日時は付かない)
    Private Shared Sub JobList()
        ITOP8.Answer(Function(seen)
                         Dim ito As ITOP.ClsITO99Z = Nothing
                         Dim s As ITZP.ClsITZ99Z = ITOP8.Session(ito)
                         ' 出荷するサンプルチェーンの帳票・スキーマ (メニューと同じく bin から)
                         s.p_strReportPath = "..\rpt\8888" : s.p_strSchemaPath = "..\xsd\8888"
                         ITOP8.Exec(s, JRH & "('01','8888','M1','V1',20261201,'D0001','店1','取引先',1200,0)",
                                    JRH & "('01','8888','M1','V1',20261220,'D0002','店1','取引先',300,0)")
                         Using frm As New ITOPBP.CLSITOPBP011(s, ito, 11)
                             frm.Show()
                             CType(frm.Controls.Find("rbo_Jyuryo", True)(0), RadioButton).Checked = True
                             CType(frm.Controls.Find("dtp_NOU_ST", True)(0), DateTimePicker).Value = #12/1/2026#
                             CType(frm.Controls.Find("dtp_NOU_end", True)(0), DateTimePicker).Value = #12/10/2026#
                             Dim tb As ToolBar = CType(frm.Controls.Find("ctlToolBar", True)(0), ToolBar)
                             ' ToolBar buttons are clicked by invoking the protected OnButtonClick
                             ' through reflection. Buttons(3) is the fourth button.
                             Dim click As Reflection.MethodInfo = GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                             click.Invoke(tb, {New ToolBarButtonClickEventArgs(tb.Buttons(3))})
                             ' The table is read before Close so the preview data is still
                             ' available.
                             Dim t As DataTable = frm.dsTemp.Tables(0)
                             frm.Close()
                             ' The expected result is "ClsITZ014|1|D0001|0". It means one preview
                             ' window was dismissed, one slip (D0002 falls after the end picker)
                             ' and no JRH_JRL_DT set, since nothing was printed.
                             Return String.Join(",", seen) & "|" & t.Rows.Count & "|" & CStr(t.Rows(0)("RBP003_DEN_NO")) & "|" &
                                    ITOP8.Query(s, "SELECT COUNT(*) FROM ITTJRH WHERE JRH_JRL_DT IS NOT NULL")
                         End Using
                     End Function)
    End Sub

    <Fact>
    Public Sub ReceiptListPreviewsTheSlipsInRange()
        Dim root As String = MakeApp("1")
        Assert.Equal("ClsITZ014|1|D0001|0", ITBPTests.RunInApp(root, AddressOf JobList, root))
    End Sub

    ' 返品リストのプレビュー: 伝票番号が同じでも店が違う返品は別の伝票 (行) になり、金額は伝票ごと
    Private Shared Sub JobReturnList()
        ITOP8.Answer(Function(seen)
                         Dim ito As ITOP.ClsITO99Z = Nothing
                         Dim s As ITZP.ClsITZ99Z = ITOP8.Session(ito)
                         s.p_strReportPath = "..\rpt\8888" : s.p_strSchemaPath = "..\xsd\8888"
                         ' Both stores get slip R0001 with one detail line each, of 100 and 200.
                         For Each m As String() In {New String() {"M1", "100"}, New String() {"M2", "200"}}
                             ITOP8.Exec(s, "INSERT INTO ITTHPH (HPH_SYA_CD,HPH_MSE_CD,HPH_TRI_CD,HPH_HEN_DT,HPH_DEN_NO,HPH_DEL_F) VALUES ('8888','" & m(0) & "','V1',20261201,'R0001',0)",
                                        "INSERT INTO ITTHPM (HPM_SYA_CD,HPM_MSE_CD,HPM_TRI_CD,HPM_HEN_DT,HPM_DEN_NO,HPM_GYO_NO,HPM_SIGN,HPM_GEN_GAK) VALUES ('8888','" & m(0) & "','V1',20261201,'R0001',1,'+'," & m(1) & ")")
                         Next
                         Using frm As New ITOPBP.CLSITOPBP011(s, ito, 11)
                             frm.Show()
                             CType(frm.Controls.Find("rbo_Henpin", True)(0), RadioButton).Checked = True
                             CType(frm.Controls.Find("dtp_NOU_ST", True)(0), DateTimePicker).Value = #12/1/2026#
                             CType(frm.Controls.Find("dtp_NOU_end", True)(0), DateTimePicker).Value = #12/10/2026#
                             Dim tb As ToolBar = CType(frm.Controls.Find("ctlToolBar", True)(0), ToolBar)
                             GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(tb, {New ToolBarButtonClickEventArgs(tb.Buttons(3))})
                             ' Each row becomes store:total. The expected M1:100,M2:200 shows one
                             ' row per store, each with its own total.
                             Dim rows As String = String.Join(",", frm.dsTemp.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) r("RBP002_MSE_CD") & ":" & r("RBP002_GEN_KEI")))
                             frm.Close()
                             Return String.Join(",", seen) & "|" & rows
                         End Using
                     End Function)
    End Sub

    <Fact>
    Public Sub ReturnListKeepsSlipsOfTwoStoresApart()
        Dim root As String = MakeApp("1")
        Assert.Equal("ClsITZ014|M1:100,M2:200", ITBPTests.RunInApp(root, AddressOf JobReturnList, root))
    End Sub

End Class
