' 通信処理中 Wait画面。ClsITZ99Z.ThreadNetWait_start が別スレッドで ShowDialog する。
Public Class ClsITZ51_net
    Inherits ClsITZ50_proc

    Public Sub New()
        MyBase.New()
        strMsg = "通信中です。しばらくお待ちください"
        lblMsg.Text = strMsg
    End Sub
End Class
