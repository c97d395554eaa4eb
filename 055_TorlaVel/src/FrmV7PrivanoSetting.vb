''' <summary>ACMSlite 通信設定画面の V7 版（V7 の利用者設定画面から開く。内容は frmPrivanoSetting と同じ）</summary>
Public Class FrmV7PrivanoSetting
    Inherits frmPrivanoSetting

    Public Sub New(ByVal paraKeyCode As String, ByVal paraXmlPath As String, ByVal paraBinDir As String, _
                   ByVal paraWkDir As String, ByVal paraDebugMode As Boolean)
        ' Every argument passes unchanged to frmPrivanoSetting, which builds the controls and
        ' loads the settings; only the background colour differs.
        MyBase.New(paraKeyCode, paraXmlPath, paraBinDir, paraWkDir, paraDebugMode)
        Me.BackColor = Color.White
    End Sub

End Class
