' Tests the version-up tool: judging the installed version, the silent copy over an install, and
' the user-function offer. SetXml is the tool's settings, with VERSION 3.2.0, and SetVersion
' writes the installed version into inst\conf\IT2System.xml. The silent run starts IT2verup.exe as
' a separate process with a registry folder under the test directory, then inspects the copied
' files and backups.
Imports System.IO
Imports Xunit

Public Class IT2verupTests

    Private Const SetXml As String =
        "<IT2verup><SET_DISP><TITLE>T</TITLE><MSG1>m1</MSG1><MSG2>m2</MSG2><VERSION>3.2.0</VERSION></SET_DISP>" &
        "<VERUP><INSTALL_PATH>C:\quateRen</INSTALL_PATH><CHECK_FILE>bin2\IT2iteran.exe</CHECK_FILE><PROCESS_NAME>IT2iteran</PROCESS_NAME></VERUP>" &
        "<CHAIN_DIR><directory>9945000000001</directory></CHAIN_DIR><MSG><END_MSG>end</END_MSG><ERR_MSG_01>bad path</ERR_MSG_01></MSG></IT2verup>"

    Private Shared Sub SetVersion(ByVal inst As String, ByVal ver As String)
        ToolTest.WriteFile(Path.Combine(inst, "conf", "IT2System.xml"), "<IT2System><BASIC_INFO><VERSION>" & ver & "</VERSION></BASIC_INFO></IT2System>")
    End Sub

    ''' <summary>バージョン判定: インストール済みより新しい版は 0、同じ版は 1、古い版は 9、判定できなければ開始画面へ</summary>
    <Fact>
    Public Sub JudgeVersionComparesTheInstalledVersionWithTheTools()
        Dim dir As String = ToolTest.NewTempDir("verjudge")
        ToolTest.WriteFile(Path.Combine(dir, "IT2verup.xml"), SetXml)
        Dim info As New IT2verup.clsCommonInfo
        Assert.True(info.SetXml.initReadXml(Path.Combine(dir, "IT2verup.xml")))
        info.InstallDirectory = Path.Combine(dir, "inst")
        Dim judge As New IT2verup.clsVersionJudge(info)
        ' Before any installed IT2System.xml exists the result is -1. Then 3.1.0 gives 0, 3.2.0
        ' gives 1 and 3.3.0 gives 9, and InstVersion holds the version read.
        Assert.Equal(-1, judge.JudgeVersion())
        SetVersion(info.InstallDirectory, "3.1.0")
        Assert.Equal(0, judge.JudgeVersion())
        Assert.Equal("3.1.0", judge.InstVersion)
        SetVersion(info.InstallDirectory, "3.2.0")
        Assert.Equal(1, judge.JudgeVersion())
        SetVersion(info.InstallDirectory, "3.3.0")
        Assert.Equal(9, judge.JudgeVersion())
        ' errMsgDs is loaded from getErrMsg before DispErrMsg is used; a key that is not defined
        ' gives "".
        info.SetXml.errMsgDs = info.SetXml.getErrMsg
        Assert.Equal("bad path", info.DispErrMsg("ERR_MSG_01"))
        Assert.Equal("", info.DispErrMsg("ERR_MSG_02"))
    End Sub

    ''' <summary>
    ''' 無人バージョンアップ (IT2verup.exe 1): レジストリのインストールフォルダへ verup\ を写し、上書きしたファイルは wk\backup に残す
    ''' </summary>
    <Fact>
    Public Sub SilentVersionUpCopiesTheVerupFolderOverTheInstall()
        Dim root As String = ToolTest.NewTempDir("verup")
        Dim media As String = Path.Combine(root, "media")
        Dim inst As String = Path.Combine(root, "inst")
        ' The tool and the assemblies it loads are placed in media; WriteFile creates the folder
        ' before File.Copy overwrites the file.
        For Each f As String In {"IT2verup.exe", "TelteVik.dll", "IT2logger.dll", "OleDbStandIn.dll"}
            ToolTest.WriteFile(Path.Combine(media, f), "")
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, f), Path.Combine(media, f), True)
        Next
        ToolTest.WriteFile(Path.Combine(media, "IT2verup.xml"), SetXml)
        ToolTest.WriteFile(Path.Combine(media, "verup", "bin2", "tool.dll"), "new")
        ToolTest.WriteFile(Path.Combine(media, "verup", "conf", "added.xml"), "<a/>")
        ToolTest.WriteFile(Path.Combine(inst, "bin2", "tool.dll"), "old")
        SetVersion(inst, "3.1.0")
        ' HKLM (Mono の LocalMachine ストアを一時フォルダに)
        Dim reg As String = Path.Combine(root, "reg")
        ToolTest.WriteFile(Path.Combine(reg, "LocalMachine", "software", "evrifen", "quateren", "values.xml"),
                  "<values><value name=""INSTALL_DIR"" type=""string"">" & inst & "</value></values>")
        ToolTest.WriteFile(Path.Combine(reg, "LocalMachine", "software", "microsoft", "net framework setup", "ndp", "v4", "full", "values.xml"),
                  "<values><value name=""Release"" type=""int"">528040</value></values>")

        ' Argument "1" selects the silent run, and exit code 0 is required.
        Assert.Equal(0, ToolTest.RunTool(Path.Combine(media, "IT2verup.exe"), "1", New Dictionary(Of String, String) From {{"MONO_REGISTRY_PATH", reg}}))

        Assert.Equal("new", File.ReadAllText(Path.Combine(inst, "bin2", "tool.dll")))
        Assert.True(File.Exists(Path.Combine(inst, "conf", "added.xml")))
        ' Exactly one backup of tool.dll lies somewhere under wk\backup, and it holds the old
        ' contents.
        Dim backups As String() = Directory.GetFiles(Path.Combine(inst, "wk", "backup"), "tool.dll", SearchOption.AllDirectories)
        Assert.Single(backups)
        Assert.Equal("old", File.ReadAllText(backups(0)))
        Directory.Delete(root, True)
    End Sub

    ''' <summary>
    ''' ユーザ選択機能: インストール済みチェーン (quateren.mdb の ITMBST) と共通の機能だけが並び、チェックの切替が反映フラグになる
    ''' </summary>
    <Fact>
    Public Sub UserFunctionsOfInstalledChainsAreOfferedAndSwitched()
        Dim dir As String = ToolTest.NewTempDir("verfunc")
        Dim inst As String = Path.Combine(dir, "inst")
        ' The install's quateren.mdb holds only chain 9999, so only 9999 counts as installed.
        ToolTest.NewDb(Path.Combine(inst, "mdb"), "quateren.mdb", "quateRen.sql",
            "INSERT INTO ITMBST (BST_SYA_CD, BST_BST_NM, BST_DATA_KBN) VALUES ('9999', 'Sample', '0')")
        ' F1 belongs to the installed chain 9999, F2 to chain 8888, which is not installed, and F3
        ' has no chain, so it is common.
        ToolTest.WriteFile(Path.Combine(dir, "IT2verup.xml"), SetXml.Replace("</IT2verup>",
            "<USER_FUNC><FUNC_KEY>F1</FUNC_KEY><FUNC_CHAIN>9999</FUNC_CHAIN><FUNC_TITLE>T1</FUNC_TITLE></USER_FUNC>" &
            "<USER_FUNC><FUNC_KEY>F2</FUNC_KEY><FUNC_CHAIN>8888</FUNC_CHAIN><FUNC_TITLE>T2</FUNC_TITLE></USER_FUNC>" &
            "<USER_FUNC><FUNC_KEY>F3</FUNC_KEY><FUNC_CHAIN></FUNC_CHAIN><FUNC_TITLE>T3</FUNC_TITLE></USER_FUNC></IT2verup>"))
        Dim info As New IT2verup.clsCommonInfo
        Assert.True(info.SetXml.initReadXml(Path.Combine(dir, "IT2verup.xml")))
        info.InstallDirectory = inst
        info.getRegistChainInfo()
        Using ans As New DialogAnswerer, sugg As New IT2verup.FrmSuggestions(info, "3.1.0")
            Assert.True(sugg.UserFuncInfoExist())
            sugg.Show()
            Assert.Empty(ans.Texts)
            ' Only F1 and F3 are offered, so no chk_3 exists; F1's box is found by its Tag because
            ' the order is not checked.
            Assert.Empty(sugg.Controls.Find("chk_3", True))
            Dim chk1 As CheckBox = {ToolTest.Ctl(Of CheckBox)(sugg, "chk_1"), ToolTest.Ctl(Of CheckBox)(sugg, "chk_2")}.Single(Function(c) CStr(c.Tag) = "F1")
            Assert.True(chk1.Checked)
            chk1.Checked = False
            ' Unchecking F1 sets its REFLECTION_FLAG to False, F3 stays True, and F2 has no row.
            Dim rows = info.dsUserFunc.Tables("FUNCTION").Rows.Cast(Of DataRow).Select(Function(r) r("KEY").ToString & "=" & r("REFLECTION_FLAG").ToString).ToArray()
            Assert.Equal({"F1=False", "F3=True"}, rows.OrderBy(Function(x) x).ToArray())
            sugg.Hide()
        End Using
    End Sub

End Class
