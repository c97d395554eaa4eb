''' <summary>
''' メニュー（060 clsDLLcontrol）のデータ取込画面：基底 frmInputBase の注記どおり、データ ID と画面 ID を決め、
''' 表示時に Display、処理開始ボタンで InputProc を呼ぶ。データ種は出荷するサンプルの商品マスタ（MTI）。
''' </summary>
Public Class frmDataInput
    Inherits frmInputBase

    Public Sub New(ByRef paraInfo As IT2ShareInfo.clsShareInfo)
        MyBase.New(paraInfo)
        DISPLAY_ID = "DISP_INOUTDataInput"
        DISPLAY_NAME = "frmDataInput"
        DataID = "MTI"
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        Display()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        InputProc()
    End Sub

End Class
