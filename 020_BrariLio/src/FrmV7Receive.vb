''' <summary>受信画面の V7 版（CHAIN_BMS_SYSTEM = 7 のチェーン。受信・取込は frmReceive と同じで、取込は clsV7InputProcMain）</summary>
Public Class FrmV7Receive
    Inherits frmReceive

    Public Sub New(ByVal paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)
        Me.BackColor = Color.White
    End Sub

End Class
