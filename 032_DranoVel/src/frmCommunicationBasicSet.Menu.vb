' メニュー（clsDLLcontrol の MenuTable 13）から開くときの入口: チェーンの設定フォルダと利用者を共有情報から取る
Partial Public Class frmCommunicationBasicSet

    Public Sub New(ByVal info As IT2ShareInfo.clsShareInfo)
        Me.New(info.DIR_CHAIN_XML, info.CHAIN_CODE, info.USER_CODE)
    End Sub

End Class
