Imports System.IO
Imports Xunit

Public Class IT2SetupWizardTests

    ' 初期設定ウィザード (メニュー 55) の手順 7: テスト区分の設定画面を開き、保存されたら手順を済 (赤) にして次へ進む。
    ' 設定は conf\<チェーン>\GN_TEST_FLG.xml に書かれる
    <Fact>
    Public Sub WizardStepSevenSavesTheTestFlagAndMarksTheStepDone()
        Dim root As String = Path.Combine(Path.GetTempPath(), "wizard_" & Guid.NewGuid.ToString("N"))
        Dim conf As String = Path.Combine(root, "conf", "C01")
        Dim mdb As String = Path.Combine(root, "mdb")
        Directory.CreateDirectory(conf)
        Directory.CreateDirectory(mdb)
        Dim repo As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until File.Exists(Path.Combine(repo, "app", "mdb", "IT2history.sql"))
            repo = Path.GetDirectoryName(repo.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        File.Copy(Path.Combine(repo, "app", "mdb", "IT2history.sql"), Path.Combine(mdb, "IT2history.sql"))
        For Each d As String In New String() {"DISP_FrmV7SetupWizard", "DISP_FrmV7SetupUser"}
            File.WriteAllText(Path.Combine(conf, d & ".xml"), "<?xml version=""1.0"" encoding=""utf-8""?><DISP><TITLE><TITLE_NAME>初期設定</TITLE_NAME></TITLE></DISP>")
        Next
        Dim info As New IT2ShareInfo.clsShareInfo()
        info.CHAIN_CODE = "C01"
        info.USER_CODE = "U01"
        info.USER_NAME = "テスト商事"
        info.DIR_ROOT = root
        info.DIR_CHAIN_XML = conf
        info.DIR_MDB = mdb
        info.setHistoryDBOpen()

        Using driver As New SetupUserDriver
            Dim wiz As New IT2SetupWizard.frmMainWizard(info, 7)
            wiz.Show()
            Application.DoEvents()
            CType(wiz.Controls.Find("btnBcenter", True)(0), Button).PerformClick()
            Assert.True(driver.Saved)
            Assert.Equal(Color.Red, wiz.Controls.Find("lblMenu7", True)(0).ForeColor)
            wiz.Dispose()
        End Using
        Dim xml As New WeldeVio.clsGeneralXml(Path.Combine(conf, "GN_TEST_FLG.xml"))
        Assert.True(xml.initReadXml())
        Assert.Equal("1", xml.getValue("U01", "TEST_FLG_CLAIM"))
    End Sub

    ' ウィザードが開く利用会社設定画面で請求をテストにして保存し、閉じる。メッセージボックスは閉じる
    Private Class SetupUserDriver
        Implements IDisposable
        Public Saved As Boolean = False
        Private started As Boolean = False
        Private WithEvents tmr As New Timer With {.Interval = 50}
        Public Sub New()
            tmr.Start()
        End Sub
        Private Sub tmr_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmr.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                If f.GetType.Name.Contains("MessageBox") Then
                    f.Close()
                ElseIf TypeOf f Is NorlaTix.FrmV7SetupUser AndAlso Not started AndAlso f.Visible Then
                    started = True
                    ' 保存のメッセージボックスがこのタイマーで閉じられるよう、タイマーの外で押す
                    f.BeginInvoke(New MethodInvoker(Sub()
                                                        CType(f.Controls.Find("rbTestKbn_1", True)(0), RadioButton).Checked = True
                                                        CType(f.Controls.Find("rbTestKbn_4", True)(0), RadioButton).Checked = True
                                                        CType(f.Controls.Find("btnSave_TestKbn", True)(0), Button).PerformClick()
                                                        Saved = True
                                                        f.Close()
                                                    End Sub))
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            tmr.Stop()
        End Sub
    End Class

End Class
