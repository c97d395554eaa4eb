' Tests clsSendFileHistoryCtrl and menus 15 and 16, which are opened through
' clsDLLcontrol.getMenuForm. The history is stored as XML in the chain folder and read per user
' code. A fresh instance must call initSetXML before it saves or reads. deleteHistory removes old
' rows for the user. The menu tests first register data types with AddDataType. They then drive
' each form through named controls, and DialogAnswerer captures the message boxes.
Imports System.IO
Imports Xunit

Public Class DALDETORTests

    ''' <summary>
    ''' DIR_CHAIN_XML and DIR_ROOT both point at the same folder, so instances made for different
    ''' user codes share one history store.
    ''' </summary>
    Private Shared Function MakeInfo(ByVal user As String, ByVal dir As String) As IT2ShareInfo.clsShareInfo
        Dim info As New IT2ShareInfo.clsShareInfo()
        info.CHAIN_CODE = "C01"
        info.USER_CODE = user
        info.DIR_CHAIN_XML = dir
        info.DIR_ROOT = dir
        Return info
    End Function

    ' 送信履歴: 送信ごとに保存され、利用会社ごとに新しい順で読める。画面終了時に 3 ヶ月より古い行を消す
    <Fact>
    Public Sub SendHistoryIsKeptPerUserNewestFirstAndPruned()
        ' The "N" format gives the GUID as 32 digits without hyphens, so each run gets its own
        ' folder.
        Dim dir As String = Path.Combine(Path.GetTempPath(), "daldetor_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        Dim h As New DALDETOR.clsSendFileHistoryCtrl(MakeInfo("U01", dir))
        Assert.True(h.initSetXML())
        ' This entry is four months old, so it lies beyond the three-month cutoff that
        ' deleteHistory applies. The one-day-old entry lies inside it.
        h.saveNewData(Date.Now.AddMonths(-4), "発注", "/tmp/a.dat", 10)
        h.saveNewData(Date.Now.AddDays(-1), "発注", "/tmp/b.dat", 20)
        h.saveNewData(Date.Now, "請求", "/tmp/c.dat", 30)
        ' A second user writes into the same store to show that reads and deletes stay per user.
        Dim o As New DALDETOR.clsSendFileHistoryCtrl(MakeInfo("U02", dir))
        o.initSetXML()
        o.saveNewData(Date.Now, "発注", "/tmp/d.dat", 40)

        ' A new instance reads back from disk, which proves that saveNewData persisted the rows
        ' and did not only keep them in memory.
        Dim reread As New DALDETOR.clsSendFileHistoryCtrl(MakeInfo("U01", dir))
        reread.initSetXML()
        Assert.Equal({"/tmp/c.dat", "/tmp/b.dat", "/tmp/a.dat"}, reread.getUserDataDataTable().Select(Function(r) CStr(r("FILE_PATH"))).ToArray())
        reread.deleteHistory()

        Dim after As New DALDETOR.clsSendFileHistoryCtrl(MakeInfo("U01", dir))
        after.initSetXML()
        Assert.Equal({"/tmp/c.dat", "/tmp/b.dat"}, after.getUserDataDataTable().Select(Function(r) CStr(r("FILE_PATH"))).ToArray())
        ' o still reports its own row with FILE_SIZE 40, so U01's prune did not touch U02's entry.
        Assert.Equal(40L, CLng(o.getUserDataDataTable()(0)("FILE_SIZE")))
    End Sub

    ' 通信ファイル設定 (メニュー 14) にこの利用会社のデータ種を一つ登録する
    Private Shared Sub AddDataType(ByVal info As IT2ShareInfo.clsShareInfo, ByVal name As String, ByVal mode As String, Optional ByVal repCode As String = "")
        Dim settings As New NorlaTix.clsCommFileXML(info)
        Assert.True(settings.initSetXML())
        settings.DATA_NAME = name
        settings.REC_SND_MODE = mode
        If repCode <> "" Then
            settings.REP_TEXT_USE = "1"
            settings.REP_TEXT_CODE = repCode
            settings.EOF_ADD_USE = "1"
        End If
        Assert.True(settings.saveNewData())
    End Sub

    ' メニュー 15 (データ送信): 送信データ種 (文字コード 12、EOF 付加) でファイルを送ると (通信中の表示あり)、送ったファイルと IBM EBCDIC カナ表
    ' (ENCODE_IBM_EBCDIC_KANA.xml) を通したファイルが conf\9999\send\001 に残り、送信履歴の一覧 (DISP_FrmV7PSTNSendData.xml の列) に出る
    <Fact>
    Public Sub Menu15SendsTheConvertedFileAndListsTheHistory()
        Dim info = NorlaTixTests.Session()
        Dim cx As New DranoVel.clsCommXml(info.DIR_CHAIN_XML, "001")
        cx.initCiDs()
        cx.initUcDs()
        ' User 001 is switched to the FILE protocol, so the send on menu 15 takes that path.
        Assert.True(cx.setUserProtocol("FILE"))
        AddDataType(info, "受領受信", "0")
        ' The send type uses code "12" and EOF addition, and these settings produce the converted
        ' second file checked at the end.
        AddDataType(info, "発注送信", "1", "12")
        Dim src As String = Path.Combine(info.DIR_WK, "order.dat")
        File.WriteAllBytes(src, New Byte() {&HB1, &H41, &H31, &HD, &HA})
        Using ans As New DialogAnswerer, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(15)
            frm.Show()
            Application.DoEvents()
            Assert.Equal("データ送信", frm.Text)
            Dim kinds = ToolTest.Ctl(Of ComboBox)(frm, "cboTarget1")
            ' Both registered data types appear in the combo, and index 1 picks the second one,
            ' the send type, which is shown in Column2 of the history row.
            Assert.Equal(2, kinds.Items.Count)
            kinds.SelectedIndex = 1
            ToolTest.Ctl(Of Control)(frm, "txtTarget2").Text = src
            ToolTest.Ctl(Of Button)(frm, "btnTrans").PerformClick()
            Assert.StartsWith("指定したデータファイルを正常に送信しました。", ans.Texts.Last())
            ' 通信中の表示が閉じると画面はまた使える
            Application.DoEvents()
            ' DoEvents lets the progress display finish closing, after which the form must be
            ' enabled again.
            Assert.True(frm.Enabled)
            Dim grid = ToolTest.Ctl(Of GarleDex.IT2EXECMultiRow.GcMultiRow)(frm, "GcMultiRow1")
            Dim row As DataRow = DirectCast(grid.DataSource, DataSet).Tables("Table1").Rows.Cast(Of DataRow).Single()
            Assert.Equal({"発注送信", src}, {row("Column2"), row("Column3")})
            ' Column4 is the source file's size: 5.0 for the five bytes written above.
            Assert.Equal(5.0, CDbl(row("Column4")))
        End Using
        ' Sorting by name puts the file ending 00001.dat (the unchanged source) first and the
        ' converted file second.
        Dim saved As String() = Directory.GetFiles(Path.Combine(info.DIR_CHAIN_XML, "send", "001")).OrderBy(Function(f) f).ToArray()
        Assert.Equal(2, saved.Length)
        Assert.EndsWith("00001.dat", saved(0))
        Assert.Equal(New Byte() {&HB1, &H41, &H31, &HD, &HA}, File.ReadAllBytes(saved(0)))
        ' The converted file holds different bytes and is one byte longer than the source (6
        ' against 5).
        Assert.Equal(New Byte() {&H81, &HC1, &HF1, &HD, &H25, &H1A}, File.ReadAllBytes(saved(1)))
    End Sub

    ' メニュー 16 (データファイル出力): 受信データ種の受信日時 (新しい順) を選ぶと、conf\9999\receive\001 に保存された受信ファイルを指定のファイルへ出す
    <Fact>
    Public Sub Menu16WritesOutTheReceivedFileOfTheChosenTime()
        Dim info = NorlaTixTests.Session()
        AddDataType(info, "受領受信", "0")
        Dim dir As String = Path.Combine(info.DIR_CHAIN_XML, "receive", "001")
        Directory.CreateDirectory(dir)
        ' Each name is a five-digit prefix, a 17-digit time and a sequence number. Two times are
        ' stored so that the order of the list can be checked.
        File.WriteAllText(Path.Combine(dir, "00001" & "20241231235959000" & "00001.dat"), "OLDER")
        File.WriteAllText(Path.Combine(dir, "00001" & "20250102030405678" & "00001.dat"), "RECEIVED")
        Dim outFile As String = Path.Combine(info.DIR_WK, "out.dat")
        Using ans As New DialogAnswerer, frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(16)
            frm.Show()
            Application.DoEvents()
            Assert.Equal("データファイル出力", frm.Text)
            ToolTest.Ctl(Of ComboBox)(frm, "cboWhere1").SelectedIndex = 1
            Dim times = ToolTest.Ctl(Of ComboBox)(frm, "cboWhere2")
            Assert.Equal(2, times.Items.Count)
            ' Index 0 is the newer of the two files. Its time is shown as yyyy/MM/dd HH:mm:ss,
            ' without the milliseconds in the name.
            times.SelectedIndex = 0
            Assert.Equal("2025/01/02 03:04:05", times.Text)
            ToolTest.Ctl(Of Control)(frm, "txtOutPath").Text = outFile
            ToolTest.Ctl(Of Button)(frm, "btnOutput").PerformClick()
            Assert.StartsWith("ファイル出力が完了しました。", ans.Texts.Last())
        End Using
        ' The output holds the content of the newer file only, which shows that the chosen time
        ' selects the file.
        Assert.Equal("RECEIVED", File.ReadAllText(outFile))
    End Sub

End Class
