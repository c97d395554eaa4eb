' Drives the setup wizard, both through menu 55 of clsDLLcontrol and by building frmMainWizard
' directly at step 7. Each test gives DialogAnswerer an OnForm callback that recognises the child
' form the wizard opens, fills it in and submits it. The callback returns True for that form and
' False for any other. Afterwards the test checks the session's company, the wizard labels and the
' rows or files written.
Imports System.IO
Imports Xunit

Public Class IT2SetupWizardTests

    ' 初期設定ウィザード (メニュー 55) の手順 1: 新規登録で利用会社マスタ (新規モード) に会社を入れると、その会社がセッションの
    ' 利用会社になり (名前は DISP_FrmV7SetupWizard.xml の SELLER_SQL_ID で引く)、手順 2 (通信設定) へ進む。
    ' サンプルチェーンにはマスタの表が無いので手順 10 は設定不要
    <Fact>
    Public Sub Menu55RegistersANewCompanyAndGoesOnToStepTwo()
        Dim info = NorlaTixTests.Session()
        Using ans As New DialogAnswerer With {.OnForm = Function(f)
                                                             ' Any form other than the seller master is left to
                                                             ' DialogAnswerer's default handling.
                                                             Dim master = TryCast(f, IT2MasterManage.FrmV7SellerMaster)
                                                             If master Is Nothing Then Return False
                                                             Dim grid As DataGridView = master.grdMaster
                                                             ' 新規モードの空の一行に打ち込む
                                                             For Each cell In {"SM_USER_CD:U05", "SM_CLAIM_NAME:新規商事", "SM_CLAIM_NAME_KANA:ｼﾝｷｼｮｳｼﾞ"}
                                                                 ' Each "column:value" pair is entered into row 0 as
                                                                 ' if typed: select the cell by column name, edit
                                                                 ' through the editing control, mark it dirty and end
                                                                 ' the edit so the grid commits the value.
                                                                 grid.CurrentCell = grid.Rows(0).Cells(cell.Split(":"c)(0))
                                                                 grid.BeginEdit(True)
                                                                 grid.EditingControl.Text = cell.Split(":"c)(1)
                                                                 grid.NotifyCurrentCellDirty(True)
                                                                 grid.EndEdit()
                                                             Next
                                                             master.btnEnter.PerformClick()
                                                             Return True
                                                         End Function},
              wiz As Form = New IT2DLLctl.clsDLLcontrol(info).getMenuForm(55)
            wiz.Show()
            Application.DoEvents()
            Assert.Equal("初期設定ウィザード", wiz.Text)
            ' btnPanCnew opens the seller master in new mode; the callback registers U05, and no
            ' message may appear.
            ToolTest.Ctl(Of Button)(wiz, "btnPanCnew").PerformClick()
            Assert.Empty(ans.Texts)
            Assert.Equal("U05", info.USER_CODE)
            Assert.Equal("通信設定（必須）", ToolTest.Ctl(Of Label)(wiz, "lblTitle").Text)
            Assert.Equal("U05：新規商事の設定を行います", ToolTest.Ctl(Of Label)(wiz, "lblUser").Text)
            ' Eight clicks of btnNext move from step 2 to step 10.
            For i As Integer = 3 To 10
                ToolTest.Ctl(Of Button)(wiz, "btnNext").PerformClick()
            Next
            Assert.Equal("自動採番マスタ設定（設定不要）", ToolTest.Ctl(Of Label)(wiz, "lblTitle").Text)
            wiz.Dispose()
        End Using
        ' The new company U05 is stored beside the seeded 001 and 002.
        Assert.Equal("001,002,U05", NorlaTixTests.Values(info, "MASTER", "SELECT SM_USER_CD FROM SELLER_MASTER WHERE SM_CHAIN_CD = '9999' ORDER BY SM_USER_CD"))
    End Sub

    ' ウィザードの手順 7: テスト区分の設定画面を開き、保存されたら手順を済 (赤) にして次へ進む。
    ' 設定は conf\<チェーン>\GN_TEST_FLG.xml に書かれる
    <Fact>
    Public Sub WizardStepSevenSavesTheTestFlagAndMarksTheStepDone()
        Dim info = NorlaTixTests.Session()
        ' ウィザードが開く利用会社設定画面で請求をテストにして保存し、閉じる
        Using ans As New DialogAnswerer With {.OnForm = Function(f)
                                                             If Not TypeOf f Is NorlaTix.FrmV7SetupUser Then Return False
                                                             ToolTest.Ctl(Of RadioButton)(f, "rbTestKbn_1").Checked = True
                                                             ToolTest.Ctl(Of RadioButton)(f, "rbTestKbn_4").Checked = True
                                                             ToolTest.Ctl(Of Button)(f, "btnSave_TestKbn").PerformClick()
                                                             f.Close()
                                                             Return True
                                                         End Function},
              wiz As New IT2SetupWizard.frmMainWizard(info, 7)
            wiz.Show()
            Application.DoEvents()
            ' btnBcenter opens the company settings form. The callback sets the two test radio
            ' buttons, saves and closes; one message appears and lblMenu7 turns red as the step is
            ' marked done.
            ToolTest.Ctl(Of Button)(wiz, "btnBcenter").PerformClick()
            Assert.Single(ans.Texts)
            Assert.Equal(Color.Red, ToolTest.Ctl(Of Label)(wiz, "lblMenu7").ForeColor)
            wiz.Dispose()
        End Using
        Dim xml As New WeldeVio.clsGeneralXml(Path.Combine(info.DIR_CHAIN_XML, "GN_TEST_FLG.xml"))
        Assert.True(xml.initReadXml())
        ' The claim test flag for company 001 is stored as "1".
        Assert.Equal("1", xml.getValue("001", "TEST_FLG_CLAIM"))
    End Sub

End Class
