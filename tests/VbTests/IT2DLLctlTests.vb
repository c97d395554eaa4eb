' Checks that clsDLLcontrol chooses the screen for a menu number from the CHAIN_BMS_SYSTEM of the
' share info it is given; NewDll builds a fresh clsShareInfo with only that value set.
Imports Xunit

' clsDLLcontrol：メニュー番号から開く画面（V7 は CHAIN_BMS_SYSTEM = 7 のとき）
Public Class IT2DLLctlTests

    Private Function NewDll(ByVal bmsSystem As Integer) As IT2DLLctl.clsDLLcontrol
        Dim info As New IT2ShareInfo.clsShareInfo
        info.CHAIN_BMS_SYSTEM = bmsSystem
        Return New IT2DLLctl.clsDLLcontrol(info)
    End Function

    <Fact>
    Public Sub AllHistoryFollowsBmsSystem()
        Using frm = NewDll(7).getMenuForm(IT2DLLctl.clsIT2SystemStart.ExtraMenuNameKind.SHOW_HISTORY)
            Assert.IsType(Of IT2History.FrmV7History)(frm)
        End Using
        ' Under system 5 the history menu, number 92, gives the older frmHistory.
        Using frm = NewDll(5).getMenuForm(92)
            Assert.IsType(Of IT2History.frmHistory)(frm)
        End Using
    End Sub

    <Fact>
    Public Sub NumberWithoutItsPartGivesNoScreen()
        '表に無い番号
        Assert.Null(NewDll(7).getMenuForm(999))
        'V7 だけの画面（PSTN 通信ファイル設定・送信データ）は V7 以外のチェーンには無い
        Assert.Null(NewDll(5).getMenuType(15))
        ' getMenuType returns the form type without creating the form.
        Assert.Equal(GetType(DALDETOR.FrmV7PSTNSendData), NewDll(7).getMenuType(15))
    End Sub

End Class
