' Builds a throwaway copy of sample chain 9999 and drives the price-tag import and export screens
' end to end. SampleChain.Start copies the shipped settings and SQL files into a fresh folder,
' seeds the chain and company 001, selects both through clsIT2SystemStart and returns the session
' info every test starts from. ReceivedPriceTags writes a received tag file into that session's wk
' folder. A V7 or classic importer loads the file before menu 71 or 72 is opened through
' clsDLLcontrol. DialogAnswerer collects message-box texts, so each test checks those messages and
' the Shift_JIS lines written to the output path.
Imports System.IO
Imports System.Text
Imports Xunit

''' <summary>
''' テスト用: 出荷するサンプルチェーン 9999（app/conf・app/mdb・app/xsd・app/rpt）を一時フォルダに置き、
''' メニューと同じ手順（060 clsIT2SystemStart: 連携先一覧、チェーン、利用会社 001）で選ぶ。bms 7 以外は非 V7 のチェーンにする。
''' </summary>
Friend NotInheritable Class SampleChain
    ''' <summary>
    ''' The Asserts at the end stop a test at setup if selecting the chain or company returns
    ''' non-zero, or if the BMS type read back from sysconf differs from bms; with the default 7 the
    ''' shipped sysconf is used unchanged.
    ''' </summary>
    Shared Function Start(Optional ByVal bms As Integer = 7) As IT2ShareInfo.clsShareInfo
        Dim app As String = ToolTest.RepoApp()
        Dim root As String = ToolTest.NewTempDir("chain9999")
        ' Only the 9999 subfolders of conf, xsd and rpt are copied. The mdb folder receives only
        ' the *.sql files, and wk starts empty.
        For Each kind As String In {"conf", "xsd", "rpt"}
            Directory.CreateDirectory(Path.Combine(root, kind, "9999"))
            For Each f In Directory.GetFiles(Path.Combine(app, kind, "9999"))
                File.Copy(f, Path.Combine(root, kind, "9999", Path.GetFileName(f)))
            Next
        Next
        ' IT2System.xml sits directly under conf, outside the 9999 subfolders the loop copies, so
        ' it is copied on its own.
        File.Copy(Path.Combine(app, "conf", "IT2System.xml"), Path.Combine(root, "conf", "IT2System.xml"))
        Directory.CreateDirectory(Path.Combine(root, "mdb"))
        Directory.CreateDirectory(Path.Combine(root, "wk"))
        For Each f In Directory.GetFiles(Path.Combine(app, "mdb"), "*.sql")
            File.Copy(f, Path.Combine(root, "mdb", Path.GetFileName(f)))
        Next
        ' The rewrite is a plain text replacement that needs a line feed and four spaces before
        ' TYPE, exactly as in the shipped file. If that layout differs, nothing is replaced and
        ' the CHAIN_BMS_SYSTEM Assert below fails.
        If bms <> 7 Then
            Dim sysconf As String = Path.Combine(root, "conf", "9999", "sysconf.xml")
            File.WriteAllText(sysconf, File.ReadAllText(sysconf).Replace("<BMS_SYSTEM>" & vbLf & "    <TYPE>7</TYPE>", "<BMS_SYSTEM>" & vbLf & "    <TYPE>" & bms & "</TYPE>"))
        End If
        ' These rows give setChainCode a chain 9999 entry and setUserName a company 001 of that
        ' chain to find.
        Dim db As New TelteVik.clsdbctl(Path.Combine(root, "mdb", "quateRen.mdb"))
        db.DBOpen()
        db.Execute("INSERT INTO ITMBST (BST_SYA_CD,BST_BST_NM,BST_KANA_NM,BST_DATA_KBN,BST_FIL_NUM2) VALUES ('9999','サンプル','ｻﾝﾌﾟﾙ','0',2)")
        db.Execute("INSERT INTO SELLER_MASTER (SM_CHAIN_CD,SM_USER_CD,SM_CLAIM_NAME,SM_CLAIM_NAME_KANA,SM_CLAIM_CD,SM_CLAIM_GLN) VALUES ('9999','001','テスト商事','ﾃｽﾄ','C01','4900000000001')")
        db.DBClose()

        Dim st As New IT2DLLctl.clsIT2SystemStart
        ' Each session directory ends with the separator, the same form IT2StartTests.NewStart
        ' gives DIR_XML and DIR_MDB.
        Dim sep As String = Path.DirectorySeparatorChar
        st.info.DIR_XML = Path.Combine(root, "conf") & sep
        st.info.DIR_MDB = Path.Combine(root, "mdb") & sep
        st.info.DIR_XSD = Path.Combine(root, "xsd") & sep
        st.info.DIR_RPT = Path.Combine(root, "rpt") & sep
        st.info.DIR_WK = Path.Combine(root, "wk") & sep
        ' Follows the order the startup tests also use: load the chain list, open the history
        ' database, then select the chain and the company.
        st.getChainList()
        st.info.setHistoryDBOpen()
        Assert.Equal(0, st.setChainCode("9999"))
        Assert.Equal(0, st.setUserName("001"))
        Assert.Equal(bms, st.info.CHAIN_BMS_SYSTEM)
        Return st.info
    End Function
End Class

' 013 IT2PriceTag: 値札データ出力（メニュー 71）・価格改定リスト出力（72）と、004 PrivoLia の値札取込（受信した PTB* ファイル）
Public Class IT2PriceTagTests

    ''' <summary>
    ''' The same encoding writes the received file and reads back every exported file.
    ''' </summary>
    Private Shared ReadOnly SJIS As Encoding = Encoding.GetEncoding("Shift_JIS")

    ' 値札 3 枚（送り先 001 が 2 枚、002 が 1 枚）。みかんはバーコード 3 件で、出力レイアウトの繰返し 2 回を超える
    Private Shared Function ReceivedPriceTags(ByVal info As IT2ShareInfo.clsShareInfo) As String
        ' Both tags for destination 001 are meant to appear in the output, while the 002 row lets
        ' the tests check that other destinations' tags are left out.
        Dim file As String = Path.Combine(info.DIR_WK, "PTB20261201.txt")
        IO.File.WriteAllText(file,
            """CSV2_Detail2"",""CSV2_Detail1"",""001"",""4901234567894"",""りんご"",198,""4901234567894"",""JAN"",""2001"",""ITF"",""P1"",""青森県産""" & vbCrLf &
            """CSV2_Detail2"",""CSV2_Detail1"",""002"",""4901234567900"",""他社の品"",100,""4901234567900"",""JAN"","""","""",""P1"",""""" & vbCrLf &
            """CSV2_Detail3"",""CSV2_Detail1"",""001"",""4901234567917"",""みかん"",298,""1"",""A"",""2"",""B"",""3"",""C"",""P1"",""愛媛県産""" & vbCrLf, SJIS)
        Return file
    End Function

    ' 受信（020 BrariLio が V7 のチェーンで呼ぶ取込）で値札を格納し、メニュー 71 の画面で受信日時を選んで出力する:
    ' 自社（001）宛ての値札だけ、1 枚 1 行、バーコード 2 回・印字 1 回の繰返しを横に並べ、超えた分は警告
    <Fact>
    Public Sub ReceivedPriceTagsAreImportedAndMenu71ExportsOneLinePerTag()
        Dim info As IT2ShareInfo.clsShareInfo = SampleChain.Start()
        Dim main As New PrivoLia.clsV7InputProcMain(info)
        ' The importer's ErrMsg is the failure message, so a failed import shows its own reason.
        Assert.True(main.DataInputOnlinePriceTag(ReceivedPriceTags(info)), main.ErrMsg)
        Assert.Equal("", main.ErrMsg)

        Dim out As String = Path.Combine(info.DIR_WK, "ptb.csv")
        ' DialogAnswerer is created before the form so that any message raised while the form
        ' loads is captured; the Assert.Empty after Show confirms there is none.
        Using ans As New DialogAnswerer(), frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(71)
            Assert.IsType(Of IT2PriceTag.FrmV7PriceTagDataOutput)(frm)
            frm.Show()
            Application.DoEvents()
            Assert.Empty(ans.Texts)
            Assert.Equal("値札データ出力", frm.Text)
            Dim cbo As ComboBox = ToolTest.Ctl(Of ComboBox)(frm, "cboWhere11")
            ' Without any import the combo holds one entry (see OtherPriceTagMenusOpen), so the
            ' second entry is the receipt just stored, and index 1 selects it.
            Assert.Equal(2, cbo.Items.Count)
            cbo.SelectedIndex = 1
            ToolTest.Ctl(Of TextBox)(frm, "txtOutPath").Text = out
            ToolTest.Ctl(Of Button)(frm, "Button1").PerformClick()
            Application.DoEvents()
            ' The warning follows the completion message because the orange tag's third barcode
            ' pair does not fit the layout's two repeats.
            Assert.Equal(New String() {"ファイル出力が完了しました", "繰返し回数を超えるデータが存在しました"}, ans.Texts.ToArray())
        End Using
        ' In the expected lines the first three source columns and the 002 row are gone, and the
        ' orange line keeps pairs 1/A and 2/B but not 3/C.
        Assert.Equal(New String() {"""4901234567894"",""りんご"",198,""4901234567894"",""JAN"",""2001"",""ITF"",""P1"",""青森県産""",
                                   """4901234567917"",""みかん"",298,""1"",""A"",""2"",""B"",""P1"",""愛媛県産"""},
                     File.ReadAllLines(out, SJIS))
    End Sub

    ' 非 V7 のチェーン：受信は clsInputProcMain で取り込み、メニュー 72 は 013 の frmPriceTagPtsDataOutput（.resx つき）で開いて
    ' 条件なし（確認に「はい」）で自社宛ての値札の価格改定リストを出す
    <Fact>
    Public Sub ClassicChainMenu72ExportsThePriceList()
        ' Type 0 makes the chain non-V7, so the classic importer is built from the session's
        ' database controller, codes, chain XML folder and history object instead of the info
        ' object.
        Dim info As IT2ShareInfo.clsShareInfo = SampleChain.Start(0)
        Dim main As New PrivoLia.clsInputProcMain(info.DBECTL, info.CHAIN_CODE, info.USER_CODE, info.DIR_CHAIN_XML, CType(info.HISTORY_OBJECT, IT2History.clsRegistHistory))
        Assert.True(main.DataInputOnlinePriceTag(ReceivedPriceTags(info)), main.ErrMsg)
        '二度目の受信は表の最大のインデックスの次から番号を振り、前の値札に重ならない
        Assert.True(New PrivoLia.clsInputProcMain(info.DBECTL, info.CHAIN_CODE, info.USER_CODE, info.DIR_CHAIN_XML, CType(info.HISTORY_OBJECT, IT2History.clsRegistHistory)).DataInputOnlinePriceTag(ReceivedPriceTags(info)), main.ErrMsg)

        ' Two imports of the same file give two sets of tags, so the list below repeats apple and
        ' orange twice.
        Dim out As String = Path.Combine(info.DIR_WK, "pts.csv")
        Using ans As New DialogAnswerer(), frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(72)
            Assert.IsType(Of IT2PriceTag.frmPriceTagPtsDataOutput)(frm)
            frm.Show()
            Application.DoEvents()
            Assert.Empty(ans.Texts)
            Assert.Equal("価格改定リスト出力", frm.Text)
            ToolTest.Ctl(Of TextBox)(frm, "txtOutPath").Text = out
            ToolTest.Ctl(Of Button)(frm, "Button1").PerformClick()
            Application.DoEvents()
            ' With no condition set, the form first asks for confirmation, which DialogAnswerer
            ' answers. The completion message is second, and the third text is not checked.
            Assert.Equal(3, ans.Texts.Count)
            Assert.StartsWith("出力条件が指定されていません", ans.Texts(0))
            Assert.Equal("ファイル出力が完了しました", ans.Texts(1))
        End Using
        ' List lines keep only code, name, price, first barcode and print text; orange's first
        ' barcode is "1".
        Dim apple As String = """4901234567894"",""りんご"",198,""4901234567894"",""青森県産"""
        Dim orange As String = """4901234567917"",""みかん"",298,""1"",""愛媛県産"""
        Assert.Equal(New String() {apple, orange, apple, orange},
                     File.ReadAllLines(out, SJIS))
    End Sub

    ' V7 のメニュー 72（013 PriceTagPtsDataOutput）: 出力形式がどれも選ばれていないときは、最初の出力から CSV で出す
    <Fact>
    Public Sub V7Menu72ExportsCsvWhenNoFormatIsChosen()
        Dim info As IT2ShareInfo.clsShareInfo = SampleChain.Start()
        Dim main As New PrivoLia.clsV7InputProcMain(info)
        Assert.True(main.DataInputOnlinePriceTag(ReceivedPriceTags(info)), main.ErrMsg)
        ' The same helper covers both chain kinds, and only the expected form type differs.
        Menu72ExportsCsvWhenNoFormatIsChosen(info, GetType(IT2PriceTag.PriceTagPtsDataOutput))
    End Sub

    ' 非 V7 のメニュー 72（013 frmPriceTagPtsDataOutput）も同じ
    <Fact>
    Public Sub ClassicMenu72ExportsCsvWhenNoFormatIsChosen()
        Dim info As IT2ShareInfo.clsShareInfo = SampleChain.Start(0)
        Dim main As New PrivoLia.clsInputProcMain(info.DBECTL, info.CHAIN_CODE, info.USER_CODE, info.DIR_CHAIN_XML, CType(info.HISTORY_OBJECT, IT2History.clsRegistHistory))
        Assert.True(main.DataInputOnlinePriceTag(ReceivedPriceTags(info)), main.ErrMsg)
        Menu72ExportsCsvWhenNoFormatIsChosen(info, GetType(IT2PriceTag.frmPriceTagPtsDataOutput))
    End Sub

    ' メニュー 72 の画面 (formType) で出力形式の選択を外し、受信日時を選んで出力する
    Private Shared Sub Menu72ExportsCsvWhenNoFormatIsChosen(ByVal info As IT2ShareInfo.clsShareInfo, ByVal formType As Type)
        ' The file name matches the one in ClassicChainMenu72ExportsThePriceList, and each test
        ' writes inside its own temporary chain folder.
        Dim out As String = Path.Combine(info.DIR_WK, "pts.csv")
        Using ans As New DialogAnswerer(), frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(72)
            Assert.IsType(formType, frm)
            frm.Show()
            Application.DoEvents()
            Assert.Empty(ans.Texts)
            ' Clearing both radio buttons leaves no format chosen. The expected lines match the
            ' price-list layout, and the overflow warning appears because orange has three
            ' barcodes.
            ToolTest.Ctl(Of RadioButton)(frm, "rdoCsv").Checked = False
            ToolTest.Ctl(Of RadioButton)(frm, "rdoFix").Checked = False
            ToolTest.Ctl(Of ComboBox)(frm, "cboWhere11").SelectedIndex = 1
            ToolTest.Ctl(Of TextBox)(frm, "txtOutPath").Text = out
            ToolTest.Ctl(Of Button)(frm, "Button1").PerformClick()
            Application.DoEvents()
            Assert.Equal(New String() {"ファイル出力が完了しました", "繰返し回数を超えるデータが存在しました"}, ans.Texts.ToArray())
        End Using
        Assert.Equal(New String() {"""4901234567894"",""りんご"",198,""4901234567894"",""青森県産""", """4901234567917"",""みかん"",298,""1"",""愛媛県産"""},
                     File.ReadAllLines(out, SJIS))
    End Sub

    ' V7 のメニュー 72 と非 V7 のメニュー 71 も、出荷する画面定義で開く
    <Fact>
    Public Sub OtherPriceTagMenusOpen()
        ' Each case pairs a BMS type with the menu the other tests do not open, together with its
        ' expected title; no import is done, so the receive-date combo has only one entry.
        For Each c In {New With {.Bms = 7, .Menu = 72, .Title = "価格改定リスト出力"}, New With {.Bms = 0, .Menu = 71, .Title = "値札データ出力"}}
            Dim info As IT2ShareInfo.clsShareInfo = SampleChain.Start(c.Bms)
            Using ans As New DialogAnswerer(), frm As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(c.Menu)
                frm.Show()
                Application.DoEvents()
                Assert.Empty(ans.Texts)
                Assert.Equal(c.Title, frm.Text)
                Assert.Equal(1, ToolTest.Ctl(Of ComboBox)(frm, "cboWhere11").Items.Count)
            End Using
            ' The history database opened by SampleChain.Start is closed before the next case
            ' builds its own session.
            info.setHistoryDBClose()
        Next
    End Sub

End Class
