' Tests the receipt, import, proof, detail view, approval list and export of purchase-recording
' data. Each Job runs inside a prepared app root, sets up a session for sample chain 8888, drives
' the import classes or forms, and joins what it reads back into one string stored as AppDomain
' data "result". The matching Fact compares that string with what RunInApp returns. Input paths
' given to RunInApp reach the jobs as AppDomain data "file". Jobs that can raise message boxes
' start DismissMessages first and stop its timer before publishing, so the collected message texts
' become part of the expected output.
Imports System.IO
Imports Xunit

' 022_ITIP: 仕入計上データの受信と取込(スケジューラの TIYFMT: ClsITI012.BiginDownload の後 ClsITI013.ImportData)。
' ClsITB011 が全銀TCP(Z_TCP.EXE の代わり)で受け、基本レコード長ごとの行にしたファイルを、レイアウトの設定で取り込む。
Public Class ITIPTests
    Inherits IT1AppTest

    ' ジョブのスレッドで出るメッセージボックスを閉じて、その文を集める(WinForms のタイマーはモーダルの間も動く)
    Private Shared Function DismissMessages(ByVal seen As List(Of String)) As Windows.Forms.Timer
        ' A 50 ms WinForms timer keeps ticking while a modal box blocks the job thread. Each tick
        ' closes at most one box (Exit For), and the next tick handles any box that follows.
        Dim tm As New Windows.Forms.Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If f.GetType().Name = "MessageBoxForm" Then
                                        ' The box text comes from the non-public field
                                        ' "msgbox_text" by reflection. If that field is missing,
                                        ' the form caption is recorded instead.
                                        Dim fld As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                        ' Line breaks become spaces so each message stays a single
                                        ' entry once results are joined with vbLf and split again
                                        ' by the Fact.
                                        seen.Add(If(fld Is Nothing, f.Text, CStr(fld.GetValue(f))).Replace(vbCrLf, " ").Replace(vbLf, " "))
                                        ' Setting DialogResult ends the modal loop, so the blocked
                                        ' ShowDialog call in the job returns.
                                        f.DialogResult = DialogResult.OK
                                        Exit For
                                    End If
                                Next
                            End Sub
        ' The caller owns the returned timer and must Stop it before reading seen, so no message
        ' is added after the results are joined.
        tm.Start()
        Return tm
    End Function

    ''' <summary>
    ''' Runs the receive half of the TIYFMT schedule. BiginDownload fetches from the stub host and
    ''' writes the received data as record lines. The result is "return value|file
    ''' name|lngCMHNO|file text".
    ''' </summary>
    Private Shared Sub JobDownload()
        Dim out As String
        Try
            Dim s As New ITZP.ClsITZ99Z()
            s.p_strChainCD = "8888" : s.p_strVenderCD = "V1"
            s.p_ITZ09E.p_strChainID = "8888"
            ' GetConfFile is called after p_strChainID is set, the same order every job here uses.
            s.p_ITZ09E.GetConfFile()
            Dim d As New ITIP.ClsITI012(s, New ITIP.ClsITI099)
            d.strFileID = "TIYFMT"
            ' CRLF becomes "/", so every record line ends with "/". With two 60-character records,
            ' the Fact expects "True|TIYRCV.dt1|1|dh/dm/".
            out = d.BiginDownload() & "|" & Path.GetFileName(d.strOutfileName.Replace("\", "/")) & "|" & d.lngCMHNO & "|" &
                  File.ReadAllText(d.strOutfileName, Text.Encoding.GetEncoding("Shift_JIS")).Replace(vbCrLf, "/")
        Catch ex As Exception
            ' A failure becomes "ERR " plus the full exception text, so the assertion shows the
            ' cause instead of a bare mismatch.
            out = "ERR " & ex.ToString
        End Try
        AppDomain.CurrentDomain.SetData("result", out)
    End Sub

    ' サンプルチェーンのセッション (取引先 T00001 を足す) と、渡されたファイルを TIYFMT (固定長、受信区分 7) で取り込む ClsITI013
    Private Shared Function NewImport(ByRef s As ITZP.ClsITZ99Z) As ITIP.ClsITI013
        ' The session is returned ByRef so the caller can query the imported tables through the
        ' same s.p_ITZ09D afterwards.
        s = New ITZP.ClsITZ99Z()
        s.p_strChainCD = "8888" : s.p_strVenderCD = "V1"
        s.p_ITZ09E.p_strChainID = "8888"
        s.p_ITZ09E.GetConfFile()
        ' The ITIP settings are loaded on top of the chain configuration. JobImportListDetail
        ' repeats this call before each import.
        s.p_ITZ09E.GetConfFile("ITIP")
        ' Adds vendor T00001 to the master. The Facts first append the ITMTRI table to the schema
        ' script, so this insert has a table to write to.
        s.p_ITZ09D.Execute("INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('8888', 'T00001', '取引先', 0)")
        Dim imp As New ITIP.ClsITI013(s, New ITIP.ClsITI099)
        imp.p_strFileID = "TIYFMT"
        imp.p_strFormat = "FIXED"
        imp.p_strFilePath = CStr(AppDomain.CurrentDomain.GetData("file"))
        ' The number 7 reappears as KSH_CMH_NO and SSH_CMH_NO in JobImport's expected rows.
        imp.p_intCMHNO = 7
        Return imp
    End Function

    ' スケジューラの TIYFMT の後半(029 clsBatchProc と同じ呼び方): 行にしたファイルを ClsITI013.ImportData で取り込む
    Private Shared Sub JobImport()
        ' out holds the result lines in assertion order; seen receives the dismissed message
        ' texts, which are appended last.
        Dim out As New List(Of String)
        Dim seen As New List(Of String)
        Dim tm As Windows.Forms.Timer = DismissMessages(seen)
        ' 日付の検査(IsDate)は日本語 Windows の書式(yy/MM/dd)で
        Try
            Dim s As ITZP.ClsITZ99Z = Nothing
            Dim imp As ITIP.ClsITI013 = NewImport(s)
            ' The first result line is "ImportData|p_blnContainsData|p_blnContainError"; the Fact
            ' expects "True|True|False".
            out.Add(imp.ImportData() & "|" & imp.p_blnContainsData & "|" & imp.p_blnContainError)
            With s.p_ITZ09D
                ' Each header row becomes one "/"-joined line. There is no ORDER BY because only
                ' one slip is imported.
                .OpenReader(.p_oleRdr, "SELECT KSH_SYA_CD, KSH_TRI_CD, KSH_NOU_DT, KSH_DEN_NO, KSH_CMH_NO, KSH_DEL_F FROM ITTKSH")
                While .p_oleRdr.Read()
                    out.Add(String.Join("/", .GetString(.p_oleRdr, 0), .GetString(.p_oleRdr, 1), .GetString(.p_oleRdr, 2), .GetString(.p_oleRdr, 3), .GetString(.p_oleRdr, 4), .GetString(.p_oleRdr, 5)))
                End While
                ' ORDER BY on the line number keeps the two detail rows in a fixed order for
                ' comparison.
                .OpenReader(.p_oleRdr, "SELECT KSM_GYO_NO, KSM_SHO_CD, KSM_SU, KSM_NSK_GAK FROM ITTKSM ORDER BY KSM_GYO_NO")
                While .p_oleRdr.Read()
                    ' Quantity and amount are read as Double, so whole values print without
                    ' decimals, for example 10 and 1200.
                    out.Add(String.Join("/", .GetString(.p_oleRdr, 0), .GetString(.p_oleRdr, 1), .GetDouble(.p_oleRdr, 2), .GetDouble(.p_oleRdr, 3)))
                End While
                ' The "SSM " prefix tells purchase-detail lines apart from the ITTKSM lines, which
                ' have the same shape.
                .OpenReader(.p_oleRdr, "SELECT SSM_GYO_NO, SSM_SIR_SU, SSM_SNS_GAK FROM ITTSSM ORDER BY SSM_GYO_NO")
                While .p_oleRdr.Read()
                    out.Add("SSM " & String.Join("/", .GetString(.p_oleRdr, 0), .GetDouble(.p_oleRdr, 1), .GetDouble(.p_oleRdr, 2)))
                End While
                ' ITTSSH shows the slip number with the communication number 7 set by NewImport.
                .OpenReader(.p_oleRdr, "SELECT SSH_DEN_NO, SSH_CMH_NO FROM ITTSSH")
                While .p_oleRdr.Read()
                    out.Add("SSH " & .GetString(.p_oleRdr, 0) & "/" & .GetString(.p_oleRdr, 1))
                End While
                ' p_oleRdr is passed to every OpenReader above and closed once after the last
                ' query.
                .p_oleRdr.Close()
            End With
        Catch ex As Exception
            out.Add("ERR " & ex.ToString)
        End Try
        ' The timer is stopped before AddRange so the message list is complete; messages therefore
        ' follow the table rows, as the last expected entry shows.
        tm.Stop()
        out.AddRange(seen)
        ' Lines are joined with vbLf because the Fact splits on vbLf.
        AppDomain.CurrentDomain.SetData("result", String.Join(vbLf, out))
    End Sub

    ''' <summary>
    ''' Imports one slip with two detail lines and checks the purchase-recording tables, the
    ''' purchase tables and the completion message in one comparison.
    ''' </summary>
    <Fact>
    Public Sub ImportWritesThePurchaseRecords()
        ' root is the prepared application folder; the job reads the data file path as AppDomain
        ' data "file".
        Dim root As String = MakeApp("3")
        ' Appends the vendor master table to the schema script so NewImport's insert succeeds. IF
        ' NOT EXISTS leaves an existing table alone.
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"),
            vbLf & "CREATE TABLE IF NOT EXISTS ITMTRI (TRI_SYA_CD TEXT, TRI_TRI_CD TEXT, TRI_TRI_NM TEXT, TRI_DEL_F INTEGER);" & vbLf)
        ' 伝票ヘッダ / 明細のレイアウト (TIYFMT / TIYRLDH / TIYRLDM) はサンプルチェーンのもの (ヘッダの 52 桁目から受領日)
        Dim data As String = Path.Combine(root, "wk/TIYRCV.dt1")
        ' Three CRLF-terminated fixed-width lines: one slip header and two detail lines of equal
        ' width. The expected rows show quantities 10 and 2 and amounts 1200 and 0 taken from
        ' them.
        File.WriteAllText(data,
            "DHB001T00001S001261201DEN0000171N0011200NOUNYU    020261130 " & vbCrLf &
            "DM01490123456789000010000012000001071                       " & vbCrLf &
            "DM02490123456789100002000000000000271                       " & vbCrLf)

        ' 伝票 1 件(明細 2 行)が仕入計上(ITTKSH/KSM、通信管理番号 7)に入り、仕入(ITTSSH/SSM)にも無かったので入る
        Assert.Equal({"True|True|False", "8888/T00001/261201/DEN00001/7/0", "1/4901234567890/10/1200", "2/4901234567891/2/0",
                      "SSM 1/10/1200", "SSM 2/2/0", "SSH DEN00001/7", "データの取り込みが完了しました。 伝票件数 = 1"},
                     ITBPTests.RunInApp(root, AddressOf JobImport, data).Split(CChar(vbLf)))
    End Sub

    ' 取込の後の校正票 (ClsITI013.CreateDSProof): 取り込んだ仕入計上 (ITTKSH/KSM) の明細ごとに 1 行
    Private Shared Sub JobProof()
        ' out collects the import result, the proof result and one line per proof row.
        Dim out As New List(Of String)
        Dim seen As New List(Of String)
        Dim tm As Windows.Forms.Timer = DismissMessages(seen)
        Try
            Dim s As ITZP.ClsITZ99Z = Nothing
            Dim imp As ITIP.ClsITI013 = NewImport(s)
            ' The import must run first, because CreateDSProof lists the rows it just wrote.
            out.Add(imp.ImportData().ToString)
            ' 校正票のスキーマはサンプルチェーンの仕入計上プルーフリスト (RPTITI012.xsd、bin から)
            s.p_strSchemaPath = "..\xsd\8888"
            ' ds starts as Nothing and is filled through CreateDSProof's argument; the call's
            ' Boolean result is recorded before the rows.
            Dim ds As DataSet = Nothing
            out.Add(imp.CreateDSProof(ds).ToString)
            For Each r As DataRow In ds.Tables(0).Rows
                ' The columns are vendor, company, delivery date, slip, product, quantity and
                ' amount. The date comes back slash-separated, unlike the digits stored in
                ' KSH_NOU_DT.
                out.Add(String.Join("/", r("RI012_TRI_CD"), r("RI012_SYA_CD"), r("RI012_NOU_DT"), r("RI012_DEN_NO"), r("RI012_SHO_CD"), r("RI012_SU"), r("RI012_NSK_GAK")))
            Next
        Catch ex As Exception
            out.Add("ERR " & ex.ToString())
        End Try
        tm.Stop()
        AppDomain.CurrentDomain.SetData("result", String.Join(vbLf, out))
    End Sub

    ''' <summary>
    ''' Imports the same slip as ImportWritesThePurchaseRecords and checks that each imported detail
    ''' line becomes one proof row.
    ''' </summary>
    <Fact>
    Public Sub ProofListsTheImportedPurchaseLines()
        Dim root As String = MakeApp("3")
        File.AppendAllText(Path.Combine(root, "mdb/quateRen.sql"),
            vbLf & "CREATE TABLE IF NOT EXISTS ITMTRI (TRI_SYA_CD TEXT, TRI_TRI_CD TEXT, TRI_TRI_NM TEXT, TRI_DEL_F INTEGER);" & vbLf)
        ' This is the same three-line file the import Fact uses, so both Facts start from
        ' identical imported rows.
        Dim data As String = Path.Combine(root, "wk/TIYRCV.dt1")
        File.WriteAllText(data,
            "DHB001T00001S001261201DEN0000171N0011200NOUNYU    020261130 " & vbCrLf &
            "DM01490123456789000010000012000001071                       " & vbCrLf &
            "DM02490123456789100002000000000000271                       " & vbCrLf)
        ' 伝票 1 件の明細 2 行がそれぞれ 1 行になる (サンプルのレイアウトに締日・賞味期限は無く、空欄)
        Assert.Equal({"True", "True", "T00001/8888/26/12/01/DEN00001/4901234567890/10/1200", "T00001/8888/26/12/01/DEN00001/4901234567891/2/0"},
                     ITBPTests.RunInApp(root, AddressOf JobProof, data).Split(CChar(vbLf)))
    End Sub

    ' 仕入計上明細画面(ClsITI022): 021 の一覧の 1 伝票の行を受け、仕入(ITTSSH/SSM)の明細を行ごとに出す
    Private Shared Sub JobSlipDetail()
        ' Seeds one purchase slip with two lines directly in the tables, opens the detail form
        ' with a list-style DataRow, and reads its controls.
        Dim out As New List(Of String)
        Dim seen As New List(Of String)
        Dim tm As Windows.Forms.Timer = DismissMessages(seen)
        Try
            Dim s As New ITZP.ClsITZ99Z()
            s.p_strChainCD = "8888" : s.p_strVenderCD = "V1"
            s.p_ITZ09E.p_strChainID = "8888"
            s.p_ITZ09E.GetConfFile()
            ' These eight key values are shared by the ITTSSH, ITTSSM and ITTDSM inserts in their
            ' first eight columns. The DataRow given to the form repeats the same values as
            ' strings.
            Dim key As String = "'8888','B001','M1','S001','T00001',20261201,'DEN00001','0'"
            With s.p_ITZ09D
                ' All inserts run in one transaction committed before the form opens, so the form
                ' sees the header and both lines.
                .BeginTrans()
                .Execute("INSERT INTO ITTSSH (SSH_SYA_CD,SSH_BST_CD,SSH_MSE_CD,SSH_SEI_CD,SSH_TRI_CD,SSH_NOU_DT,SSH_DEN_NO,SSH_REN_NO,SSH_DEL_F," &
                         "SSH_SSI_NM,SSH_SNS_NM,SSH_SSE_NM,SSH_NOS_NM,SSH_SNS_CD,SSH_NOS_CD,SSH_HSI_CD,SSH_SSI_CD,SSH_SSI_DT,SSH_STO_KBN,SSH_SKI_CD," &
                         "SSH_SND_KBN,SSH_NDN_KBN,SSH_SMSG,SSH_SNS_MSG,SSH_SHT_DT,SSH_HAT_DT,SSH_TCY_DT,SSH_SJU_DT,SSH_NGK_GOU,SSH_SNG_GOU," &
                         "SSH_FIL_CHR1,SSH_SKD_NO,SSH_STE_KBN,SSH_SHO_KBN,SSH_JYO_KBN,SSH_SHU_DT) VALUES (" & key & ",0," &
                         "'会員','納品先','請求先','納入先','SNS1','NOS1','HSI1','SSI1',20261205,'1','SKI1','1','0','','',20261130,20261128,20261202," &
                         "20261203,1560,1560,'','SKD1','0','0','0',20261204)")
                For Each ln As String() In {New String() {"01", "4901234567890", "ｼｮｳﾋﾝA", "10", "1200"}, New String() {"02", "4901234567891", "ｼｮｳﾋﾝB", "3", "360"}}
                    .Execute("INSERT INTO ITTSSM (SSM_SYA_CD,SSM_BST_CD,SSM_MSE_CD,SSM_SEI_CD,SSM_TRI_CD,SSM_NOU_DT,SSM_DEN_NO,SSM_REN_NO,SSM_GYO_NO,SSM_DEL_F," &
                             "SSM_SJA_CD,SSM_JAN_CD,SSM_SSH_CD,SSM_SHO_CD,SSM_SSH_KANA,SSM_SHO_KANA,SSM_SHT_IRI,SSM_IRISU,SSM_STN_KBN,SSM_HTN_KBN,SSM_HTN_SU," &
                             "SSM_STN_SU,SSM_SU,SSM_SIR_SU,SSM_GEN_GAK,SSM_SNS_GAK,SSM_SZI_KBN,SSM_SZI_RIT,SSM_SNS_GEN,SSM_GEN_TAN,SSM_SSI_SIT,SSM_SSI_DT," &
                             "SSM_SNO_CD,SSM_SNO_NM,SSM_HTK_KBN) VALUES (" & key & ",'" & ln(0) & "',0,'" & ln(1) & "','" & ln(1) & "','S" & ln(0) & "','S" & ln(0) &
                             "','" & ln(2) & "','" & ln(2) & "',1,1,'1','1'," & ln(3) & "," & ln(3) & "," & ln(3) & "," & ln(3) & "," & ln(4) & "," & ln(4) &
                             ",'1',10,120,120,30,20261205,'N1','納品済','0')")
                    ' Each purchase line also gets an ITTDSM row with the same key and line
                    ' number.
                    .Execute("INSERT INTO ITTDSM (DSM_SYA_CD,DSM_BST_CD,DSM_MSE_CD,DSM_SEI_CD,DSM_TRI_CD,DSM_NOU_DT,DSM_DEN_NO,DSM_REN_NO,DSM_GYO_NO,DSM_SHI_KBN) VALUES (" &
                             key & ",'" & ln(0) & "','0')")
                Next
                .CommitTrans()
            End With
            ' The DataTable exists only to produce a DataRow with the SSH key column names that
            ' the form constructor receives.
            Dim dt As New DataTable
            For Each c As String In {"SSH_SYA_CD", "SSH_BST_CD", "SSH_MSE_CD", "SSH_SEI_CD", "SSH_TRI_CD", "SSH_NOU_DT", "SSH_DEN_NO", "SSH_REN_NO"}
                dt.Columns.Add(c)
            Next
            Dim dr As DataRow = dt.Rows.Add("8888", "B001", "M1", "S001", "T00001", "20261201", "DEN00001", "0")
            ' Using disposes the form even if reading a control throws.
            Using frm As New ITIP.ClsITI022(s, New ITIP.ClsITI099, dr)
                frm.Show()
                ' txtJANCD3 is included to check that a third row stays empty when only two lines
                ' exist.
                For Each n As String In {"txtDenpyoNO", "txtKaiinJigyoCD", "txtSiteiNouhinbi", "txtJANCD1", "txtShoNM1", "lblSSuryo1", "lblSGenka1",
                                         "txtJANCD2", "lblSSuryo2", "txtJANCD3"}
                    ' Find with True searches nested containers. Index 0 throws if a control is
                    ' missing, and the catch then records "ERR".
                    out.Add(n & "=" & frm.Controls.Find(n, True)(0).Text)
                Next
                frm.Close()
            End Using
        Catch ex As Exception
            out.Add("ERR " & ex.ToString)
        End Try
        tm.Stop()
        out.AddRange(seen)
        AppDomain.CurrentDomain.SetData("result", String.Join(vbLf, out))
    End Sub

    ''' <summary>
    ''' The amount label is formatted with a thousands separator ("1,200") while quantities stay
    ''' plain.
    ''' </summary>
    <Fact>
    Public Sub SlipDetailShowsThePurchaseLines()
        Dim root As String = MakeApp("3")
        Assert.Equal({"txtDenpyoNO=DEN00001", "txtKaiinJigyoCD=S001", "txtSiteiNouhinbi=20261201", "txtJANCD1=4901234567890", "txtShoNM1=ｼｮｳﾋﾝA",
                      "lblSSuryo1=10", "lblSGenka1=1,200", "txtJANCD2=4901234567891", "lblSSuryo2=3", "txtJANCD3="},
                     ITBPTests.RunInApp(root, AddressOf JobSlipDetail).Split(CChar(vbLf)))
    End Sub

    ' 連携データ作成(ClsITI031): 書式 CSV と保存先を指定して実行すると、仕入計上の明細を設定のレイアウトで書く
    Private Shared Sub JobExport()
        ' Seeds one purchase-recording slip with two lines, then runs the export form in CSV mode
        ' into the path given as "file".
        Dim out As New List(Of String)
        Dim seen As New List(Of String)
        Dim tm As Windows.Forms.Timer = DismissMessages(seen)
        Try
            Dim s As New ITZP.ClsITZ99Z()
            s.p_strChainCD = "8888" : s.p_strVenderCD = "V1"
            s.p_ITZ09E.p_strChainID = "8888"
            s.p_ITZ09E.GetConfFile()
            With s.p_ITZ09D
                .BeginTrans()
                ' The header and both detail rows use vendor V1, the session's vendor code, and
                ' data class '71'.
                .Execute("INSERT INTO ITTKSH (KSH_SYA_CD,KSH_BST_CD,KSH_MSE_CD,KSH_SEI_CD,KSH_TRI_CD,KSH_NOU_DT,KSH_DEN_NO,KSH_REN_NO,KSH_DAT_KBN,KSH_SIM_DT,KSH_DEL_F,KSH_ADD_DT)" &
                         " VALUES ('8888','B001','M1','S001','V1',261201,'DEN00001','0','71',261231,0,'2026/12/10 09:00:00')")
                ' Each array holds a line number, a product code, a quantity and an amount,
                ' inserted as KSM_GYO_NO, KSM_SHO_CD, KSM_SU and KSM_NSK_GAK.
                For Each ln As String() In {New String() {"01", "4901234567890", "10", "1200"}, New String() {"02", "4901234567891", "3", "360"}}
                    .Execute("INSERT INTO ITTKSM (KSM_SYA_CD,KSM_BST_CD,KSM_MSE_CD,KSM_SEI_CD,KSM_TRI_CD,KSM_NOU_DT,KSM_DEN_NO,KSM_REN_NO,KSM_GYO_NO,KSM_DAT_KBN,KSM_SHO_CD,KSM_SU,KSM_NSK_GAK,KSM_DEL_F)" &
                             " VALUES ('8888','B001','M1','S001','V1',261201,'DEN00001','0','" & ln(0) & "','71','" & ln(1) & "'," & ln(2) & "," & ln(3) & ",0)")
                Next
                .CommitTrans()
            End With
            Using frm As New ITIP.ClsITI031(s, New ITIP.ClsITI099)
                frm.Show()
                ' The format and target path are set before the click because the submit handler
                ' reads them.
                CType(frm.Controls.Find("rdoCSV", True)(0), RadioButton).Checked = True
                frm.Controls.Find("txtpath", True)(0).Text = CStr(AppDomain.CurrentDomain.GetData("file"))
                ' PerformClick runs the handler on this thread, so the file is complete by the
                ' time it is read below.
                CType(frm.Controls.Find("btnSubmit", True)(0), Button).PerformClick()
                frm.Close()
            End Using
            ' The written file is read as Shift_JIS; each line becomes one expected entry.
            out.AddRange(File.ReadAllLines(CStr(AppDomain.CurrentDomain.GetData("file")), Text.Encoding.GetEncoding("Shift_JIS")))
        Catch ex As Exception
            out.Add("ERR " & ex.ToString)
        End Try
        tm.Stop()
        AppDomain.CurrentDomain.SetData("result", String.Join(vbLf, out))
    End Sub

    ''' <summary>
    ''' In the expected output, text fields are quoted and the quantity and amount are unquoted
    ''' numbers, one record per detail line.
    ''' </summary>
    <Fact>
    Public Sub ExportWritesTheLinkDataAsCsv()
        Dim root As String = MakeApp("3")
        ' CSV のレイアウト (CIYFMT / CIYRLDM) はサンプルチェーンのもの
        ' 明細 1 行が 1 行: レコード識別子、伝票番号、行番号、商品コード (取込が KSM_SHO_CD に入れたもの)、数量、金額
        Assert.Equal({"""DM"",""DEN00001"",""01"",""4901234567890"",10,1200", """DM"",""DEN00001"",""02"",""4901234567891"",3,360"},
                     ITBPTests.RunInApp(root, AddressOf JobExport, Path.Combine(root, "wk/link.csv")).Split(CChar(vbLf)))
    End Sub

    <Fact>
    Public Sub CsvExportWritesTheSlipHeaderInUse()
        Dim root As String = MakeApp("3")
        ' Changes chain 8888's CSV layout before the run; the expected DH record carries the first
        ' detail line's values and is written once, before both DM lines.
        ITOPCPTests.UseCsvRecords(root, "8888", "CIYFMT", "CIYRLDM", "DH")
        ' 伝票ヘッダ DH も使うレイアウト: 明細の前に DH を書く
        Assert.Equal({"""DH"",""DEN00001"",""01"",""4901234567890"",10,1200", """DM"",""DEN00001"",""01"",""4901234567890"",10,1200", """DM"",""DEN00001"",""02"",""4901234567891"",3,360"},
                     ITBPTests.RunInApp(root, AddressOf JobExport, Path.Combine(root, "wk/link.csv")).Split(CChar(vbLf)))
    End Sub

    <Fact>
    Public Sub CsvExportWithNoLineDelimiterWritesTheRecordsWithoutALineEnd()
        Dim root As String = MakeApp("3")
        ' With an empty line delimiter the two records are written back to back, so splitting on
        ' vbLf yields a single element.
        ITOPTestApp.LineDelimiter(root, "8888", "CIYFMT", "")
        ' 行区切り (IDTLINE) が区切無 (空): 2 行の明細をつなげて 1 行に書く
        Assert.Equal({"""DM"",""DEN00001"",""01"",""4901234567890"",10,1200""DM"",""DEN00001"",""02"",""4901234567891"",3,360"},
                     ITBPTests.RunInApp(root, AddressOf JobExport, Path.Combine(root, "wk/link.csv")).Split(CChar(vbLf)))
    End Sub

    ' 連携データ作成 (ClsITI031) の固定長 (LP_WriteRecords): 混在可のレコードが溜まった分と合わせて基本長を越えるなら、溜まった分を書いて新しいレコードを残す
    Private Shared Sub JobMixedRecords()
        ' The form is only constructed here; WriteMixedRecords drives the writing, and Using
        ' disposes the form afterwards.
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Using f As Form = New ITIP.ClsITI031(s, New ITIP.ClsITI099)
                                   Return ITOPTestApp.WriteMixedRecords(f)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub MixedRecordPastTheBaseLengthIsKeptForTheNextLine()
        ' Every written line in the expected strings is four characters wide. "AB  " is a short
        ' pending record padded with spaces when the next record would overflow.
        Assert.Equal("AB  /CDEF/+", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobMixedRecords))
    End Sub

    ' 同じく混在可のレコード: 何も溜まっていなければ、基本長ちょうどのものも基本長を越えるもの (基本長で切る) もそれぞれ 1 行に書く
    Private Shared Sub JobMixedRecordsOfTheBaseLength()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Using f As Form = New ITIP.ClsITI031(s, New ITIP.ClsITI099)
                                   ' Records of length 4, 5 and 1: one exactly fills a line, one
                                   ' is longer than a line, and one is short.
                                   Return ITOPTestApp.WriteMixedRecords(f, {"ABCD", "EFGHI", "J"})
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub MixedRecordsOfTheBaseLengthWithNothingPendingAreWritten()
        ' "EFGHI" is cut to "EFGH" and its fifth character is dropped. "J" is still pending after
        ' the last write.
        Assert.Equal("ABCD/EFGH/+J", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobMixedRecordsOfTheBaseLength))
    End Sub

    ' 同じく混在不可の複数レコード: 何も溜まっていなければ基本長ちょうどのものも越えるもの (基本長で切る) も 1 行に書き、
    ' 溜まった分と合わせて越えるなら溜まった分を書いて新しいレコードを残す
    Private Shared Sub JobMultiRecords()
        ITOPTestApp.Answer(Function()
                               Dim ito As ITOP.ClsITO99Z = Nothing
                               Dim s As ITZP.ClsITZ99Z = ITOPTestApp.Session(ito)
                               Using f As Form = New ITIP.ClsITI031(s, New ITIP.ClsITI099)
                                   ' The extra True argument selects the multi-record case. "KLMN"
                                   ' follows a pending "J" and would overflow the line.
                                   Return ITOPTestApp.WriteMixedRecords(f, {"ABCD", "EFGHI", "J", "KLMN"}, True)
                               End Using
                           End Function)
    End Sub

    <Fact>
    Public Sub MultiRecordsOfTheBaseLengthAndPastItAreAllWritten()
        ' "J" is flushed padded to "J   " before "KLMN" is held back.
        Assert.Equal("ABCD/EFGH/J   /+KLMN", ITOPTestApp.RunInApp(ITOPTestApp.MakeApp(""), AddressOf JobMultiRecords))
    End Sub

    ' 連携データ作成 (ClsITI031) の保存先の「参照」リンクを一度クリックする
    Private Shared Sub JobBrowseOnce()
        ' Builds a session for chain 8888 and passes a form factory, so ClickBrowseOnce creates
        ' the form itself.
        ITOPTestApp.Answer(Function()
                               Dim s As New ITZP.ClsITZ99Z()
                               s.p_strChainCD = "8888" : s.p_strVenderCD = "V1"
                               s.p_ITZ09E.p_strChainID = "8888"
                               s.p_ITZ09E.GetConfFile()
                               Return ITOPTestApp.ClickBrowseOnce(Function() New ITIP.ClsITI031(s, New ITIP.ClsITI099))
                           End Function)
    End Sub

    ''' <summary>
    ''' "MSG Open" is the single dialog record expected after one click on the browse link.
    ''' </summary>
    <Fact>
    Public Sub BrowseLinkOpensTheFileDialogOnce()
        ' 一度のクリックでファイルの選択 (ctlDlg) は一度だけ開く
        Assert.Equal("MSG Open", ITBPTests.RunInApp(MakeApp("3"), AddressOf JobBrowseOnce))
    End Sub

    <Fact>
    Public Sub DownloadReceivesAndSplitsIntoRecords()
        ' Places the stub transfer host in the root and points the transfer configuration at it
        ' before the download runs.
        Dim root As String = MakeApp("3")
        Dim host As String = ITBPTests.PlaceHost(root, "ZTCP", "Z_TCP.EXE")
        ITBPTests.ZtcpConf(root, host)
        ' Registers TIYFMT with receive name TIYRCV in the chain's send/receive configuration,
        ' which BiginDownload reads.
        ITBPTests.Conf(Path.Combine(root, "conf/8888/CFSNDRCV.xml"), ITBPTests.SndRcv("3", "2", "TIYFMT", "TIYRCV"))
        ' The RECV folder is created before the received data is placed there.
        Directory.CreateDirectory(Path.Combine(host, "RECV"))
        ' サンプルチェーンの TIYFMT (60 桁): 改行の無い受信データを 60 桁ずつに分ける
        Dim dh As String = "DHB001T00001S001261201DEN0000171N0011200NOUNYU    0".PadRight(60), dm As String = "DM01490123456789000010000012000001071".PadRight(60)
        ' The data has no line breaks and is written as Shift_JIS, so splitting it depends only on
        ' the 60-character record length.
        File.WriteAllText(Path.Combine(host, "RECV/TIYRCV.dt0"), dh & dm, Text.Encoding.GetEncoding("Shift_JIS"))

        ' The expected lngCMHNO is 1, and both padded records appear as separate lines.
        Assert.Equal("True|TIYRCV.dt1|1|" & dh & "/" & dm & "/", ITBPTests.RunInApp(root, AddressOf JobDownload))
    End Sub

    ' 取り込んだ伝票 (新規 71 の後に訂正 73: 仕入 ITTSSH にある伝票の更新) を仕入計上承認 (ClsITI021) の伝票番号で一覧し、
    ' 1 行目の明細表示で仕入計上明細 (ClsITI022) を開く。取込が書かない出荷側の列 (SSH_NGK_GOU ...) は表の既定値 0
    Private Shared Sub JobImportListDetail()
        ' Imports a new slip and its correction, lists it in the approval form, then opens its
        ' detail from the first row.
        Dim out As New List(Of String)
        Dim seen As New List(Of String)
        Dim tm As Windows.Forms.Timer = DismissMessages(seen)
        ' A second timer at 200 ms watches for the detail form that btnMeisai1 opens modally. It
        ' reads that form's controls and cancels it so PerformClick can return.
        Dim detail As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler detail.Tick, Sub()
                                    ' Visible is checked because the form can be in OpenForms
                                    ' before it is shown and filled.
                                    Dim f As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.Name = "ClsITI022" AndAlso x.Visible)
                                    If f Is Nothing Then Exit Sub
                                    For Each n As String In {"txtDenpyoNO", "txtJokyo", "txtNShoCD1", "lblKSuryo1", "lblKGenka1", "txtNShoCD2"}
                                        out.Add(n & "=" & f.Controls.Find(n, True)(0).Text)
                                    Next
                                    f.DialogResult = DialogResult.Cancel
                                End Sub
        Try
            Dim s As New ITZP.ClsITZ99Z()
            ' The vendor is T00001 here, the same code as in the imported header and the ITMTRI
            ' row.
            s.p_strChainCD = "8888" : s.p_strVenderCD = "T00001"
            s.p_ITZ09E.p_strChainID = "8888"
            s.p_ITZ09E.GetConfFile()
            ' p_ITZ09G is built from the session's database and codes before the approval form
            ' opens.
            s.p_ITZ09G = New ITZP.ClsITZ09G(s.p_ITZ09D, s.p_strChainCD, s.p_strVenderCD)
            ' メニューと同じく帳票・スキーマはサンプルチェーンのもの (bin から)
            s.p_strReportPath = "..\rpt\8888" : s.p_strSchemaPath = "..\xsd\8888"
            s.p_ITZ09D.Execute("INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('8888', 'T00001', '取引先', 0)")
            ' Class 71 is imported first, then 73. Each import reads the "file" path with the
            ' class appended and uses the class as its communication number.
            For Each kbn As String In {"71", "73"}
                ' The ITIP settings are reloaded before each import.
                s.p_ITZ09E.GetConfFile("ITIP")
                Dim imp As New ITIP.ClsITI013(s, New ITIP.ClsITI099) With {.p_strFileID = "TIYFMT", .p_strFormat = "FIXED", .p_intCMHNO = CInt(kbn),
                                                                             .p_strFilePath = CStr(AppDomain.CurrentDomain.GetData("file")) & kbn}
                out.Add("import " & kbn & " " & imp.ImportData())
            Next
            Using frm As New ITIP.ClsITI021(s, New ITIP.ClsITI099)
                frm.Show()
                Dim cbo As ComboBox = CType(frm.Controls.Find("cboDenpyoNO", True)(0), ComboBox)
                ' Selects the list entry that starts with the slip number, which fills the first
                ' list row.
                cbo.SelectedIndex = cbo.Items.Cast(Of Object).ToList.FindIndex(Function(x) CStr(x).StartsWith("DEN00001"))
                For Each n As String In {"txtDenNo1", "txtJokyo1", "lblKDenTotal1", "txtDenNo2"}
                    out.Add(n & "=" & frm.Controls.Find(n, True)(0).Text)
                Next
                ' The detail timer runs only for the duration of the click, so it cannot close any
                ' other form.
                detail.Start()
                CType(frm.Controls.Find("btnMeisai1", True)(0), Button).PerformClick()
                detail.Stop()
                frm.Close()
            End Using
        Catch ex As Exception
            out.Add("ERR " & ex.ToString)
        End Try
        tm.Stop()
        out.AddRange(seen)
        AppDomain.CurrentDomain.SetData("result", String.Join(vbLf, out))
    End Sub

    ''' <summary>
    ''' The data files are named with the path plus "71" or "73", which the job rebuilds from its
    ''' "file" value.
    ''' </summary>
    <Fact>
    Public Sub ImportedSlipsAreListedForApprovalAndShownInDetail()
        Dim root As String = MakeApp("3")
        Dim data As String = Path.Combine(root, "wk/TIYRCV.dt1")
        ' 新規 (データ区分 71) と、同じ伝票の訂正 (73: 1 行目の数量 10 → 8)
        File.WriteAllText(data & "71",
            "DHB001T00001S001261201DEN0000171N0011200NOUNYU    020261130 " & vbCrLf &
            "DM01490123456789000010000012000001071                       " & vbCrLf &
            "DM02490123456789100002000000000000271                       " & vbCrLf)
        File.WriteAllText(data & "73",
            "DHB001T00001S001261201DEN0000173N0010960NOUNYU    020261130 " & vbCrLf &
            "DM01490123456789000008000009600000873                       " & vbCrLf &
            "DM02490123456789100002000000000000273                       " & vbCrLf)
        ' 承認の一覧に伝票 1 件 (仕入側の合計 960、出荷側はまだ無いので差異有)、明細に訂正後の仕入の行
        Assert.Equal({"import 71 True", "import 73 True", "txtDenNo1=DEN00001", "txtJokyo1=差異有", "lblKDenTotal1=960", "txtDenNo2=",
                      "txtDenpyoNO=DEN00001", "txtJokyo=差異有", "txtNShoCD1=4901234567890", "lblKSuryo1=8", "lblKGenka1=960", "txtNShoCD2=4901234567891",
                      "データの取り込みが完了しました。 伝票件数 = 1", "データの取り込みが完了しました。 伝票件数 = 1"},
                     ITBPTests.RunInApp(root, AddressOf JobImportListDetail, data).Split(CChar(vbLf)))
    End Sub

    ' 仕入計上承認 (ClsITI021) の納品日: From に伝票の日付、To に「以前」で、その日までの伝票が一覧に出る
    Private Shared Sub JobListBefore()
        ' Imports one slip, then sets the approval list's delivery date range and reads the first
        ' listed slip number.
        Dim out As New List(Of String)
        Dim seen As New List(Of String)
        Dim tm As Windows.Forms.Timer = DismissMessages(seen)
        Try
            Dim s As New ITZP.ClsITZ99Z()
            s.p_strChainCD = "8888" : s.p_strVenderCD = "T00001"
            s.p_ITZ09E.p_strChainID = "8888"
            s.p_ITZ09E.GetConfFile()
            s.p_ITZ09G = New ITZP.ClsITZ09G(s.p_ITZ09D, s.p_strChainCD, s.p_strVenderCD)
            s.p_ITZ09D.Execute("INSERT INTO ITMTRI (TRI_SYA_CD, TRI_TRI_CD, TRI_TRI_NM, TRI_DEL_F) VALUES ('8888', 'T00001', '取引先', 0)")
            s.p_ITZ09E.GetConfFile("ITIP")
            Dim imp As New ITIP.ClsITI013(s, New ITIP.ClsITI099) With {.p_strFileID = "TIYFMT", .p_strFormat = "FIXED", .p_intCMHNO = 71,
                                                                         .p_strFilePath = CStr(AppDomain.CurrentDomain.GetData("file"))}
            imp.ImportData()
            ' Clearing seen drops the import's completion message, so only messages raised by the
            ' list form can appear in the result.
            seen.Clear()
            Using frm As New ITIP.ClsITI021(s, New ITIP.ClsITI099)
                frm.Show()
                Dim cboFrom As ComboBox = CType(frm.Controls.Find("cboNouhinFrom", True)(0), ComboBox)
                ' Selects the last From entry; the expected output shows it is the imported slip's
                ' delivery date.
                cboFrom.SelectedIndex = cboFrom.Items.Count - 1
                Dim cboTo As ComboBox = CType(frm.Controls.Find("cboNouhinTo", True)(0), ComboBox)
                ' The To entry is chosen by its text "以前" rather than by a fixed index.
                cboTo.SelectedIndex = cboTo.Items.IndexOf("以前")
                ' The result is one line: From text, To text, then the first listed slip number.
                out.Add(cboFrom.Text & " " & cboTo.Text & " " & frm.Controls.Find("txtDenNo1", True)(0).Text)
                frm.Close()
            End Using
        Catch ex As Exception
            out.Add("ERR " & ex.ToString)
        End Try
        tm.Stop()
        out.AddRange(seen)
        AppDomain.CurrentDomain.SetData("result", String.Join(vbLf, out))
    End Sub

    <Fact>
    Public Sub ListShowsTheSlipsOnOrBeforeTheDeliveryDate()
        Dim root As String = MakeApp("3")
        Dim data As String = Path.Combine(root, "wk/TIYRCV.dt1")
        File.WriteAllText(data,
            "DHB001T00001S001261201DEN0000171N0011200NOUNYU    020261130 " & vbCrLf &
            "DM01490123456789000010000012000001071                       " & vbCrLf)
        ' Expected as a single string, so any message from the list form would make the comparison
        ' fail.
        Assert.Equal("20261130 以前 DEN00001", ITBPTests.RunInApp(root, AddressOf JobListBefore, data))
    End Sub
End Class
