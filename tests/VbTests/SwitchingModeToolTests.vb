' Drives the mode-switching form in-process against a temporary configuration folder holding
' sysconf.xml and sysconf_FULL.xml. A mode.config file beside them is the marker the form reads:
' when it exists the form opens with full mode selected, and when it is absent it opens with light
' mode. DialogAnswerer records the texts of shown messages, and its OnForm callback can act on
' child dialogs. Each test picks a mode, presses OK and then checks whether the marker file exists
' and which messages appeared.
Imports System.IO
Imports Xunit

Public Class SwitchingModeToolTests

    ''' <summary>
    ''' Hands back the marker path through ByRef without creating the file, so each caller sets the
    ''' starting mode by creating it or not.
    ''' </summary>
    Private Shared Function NewChain(ByRef modeFile As String) As String
        Dim dir As String = Path.Combine(ToolTest.NewTempDir("mode"), "conf", "9945000000001")
        ToolTest.WriteFile(Path.Combine(dir, "sysconf.xml"), "<sysconf><a>1</a></sysconf>")
        ToolTest.WriteFile(Path.Combine(dir, "sysconf_FULL.xml"), "<sysconf><a>2</a></sysconf>")
        modeFile = Path.Combine(dir, "mode.config")
        Return Path.Combine(dir, "sysconf.xml")
    End Function

    ''' <summary>軽量モードへの切替: 画面はフルモードを示し、軽量を選んで OK で mode.config が消える</summary>
    <Fact>
    Public Sub SwitchingToLightModeRemovesTheMarker()
        Dim modeFile As String = Nothing
        Dim sysconf As String = NewChain(modeFile)
        ' An empty file is enough, because only its existence is read: the next test shows the
        ' form opening in full mode.
        File.WriteAllText(modeFile, "")
        Using ans As New DialogAnswerer, frm As New SwitchingModeTool.frmMain(sysconf)
            frm.Show()
            Assert.True(ToolTest.Ctl(Of RadioButton)(frm, "rdbFull").Checked)
            ToolTest.Ctl(Of RadioButton)(frm, "rdbLight").Checked = True
            ToolTest.Ctl(Of Button)(frm, "btnEnter").PerformClick()
            Assert.False(File.Exists(modeFile))
            ' Exactly one message is expected, and it must start with the mode-switched text.
            Assert.Single(ans.Texts)
            Assert.StartsWith("モードを切り替えました。", ans.Texts(0))
        End Using
    End Sub

    ''' <summary>フルモードはライセンスキーの確認を通らなければ切り替わらない (違うキーは拒まれる)</summary>
    <Fact>
    Public Sub FullModeStaysOffWithAWrongLicenceKey()
        Dim modeFile As String = Nothing
        Dim sysconf As String = NewChain(modeFile)
        Using ans As New DialogAnswerer, frm As New SwitchingModeTool.frmMain(sysconf)
            Dim tries As Integer = 0
            ' The first call for frmLicenseCheck enters 12345 and presses Enter. Any later call
            ' presses Cancel, so the test finishes even if the licence dialog stays open or
            ' returns after the rejection.
            ans.OnForm = Function(f)
                             If f.Name <> "frmLicenseCheck" Then Return False
                             tries += 1
                             If tries = 1 Then
                                 ToolTest.Ctl(Of TextBox)(f, "txtLicense").Text = "12345"
                                 ToolTest.Ctl(Of Button)(f, "btnEnter").PerformClick()
                                 Return False
                             End If
                             ToolTest.Ctl(Of Button)(f, "btnCancel").PerformClick()
                             Return True
                         End Function
            frm.Show()
            Assert.True(ToolTest.Ctl(Of RadioButton)(frm, "rdbLight").Checked)
            ToolTest.Ctl(Of RadioButton)(frm, "rdbFull").Checked = True
            ToolTest.Ctl(Of Button)(frm, "btnEnter").PerformClick()
            ' Only the licence-mismatch message appears, with no mode-switched message after it.
            Assert.Equal({"ライセンスが異なります。"}, ans.Texts)
            ' A rejected key must leave the marker uncreated, so the mode stays light.
            Assert.False(File.Exists(modeFile))
        End Using
    End Sub

End Class
