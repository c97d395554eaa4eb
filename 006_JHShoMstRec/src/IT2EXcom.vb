Namespace Global.IT2EXcom

    ''' <summary>
    ''' DB ゲートウェイ: TelteVik.clsdbctl (027) と同じもの。こちらの呼び方 (New(エラー表示モード), blnErrMsgMode) を足すだけ。
    ''' </summary>
    Public Class TelteVik
        Inherits Global.TelteVik.clsdbctl

        ''' <summary>エラーメッセージ表示モード</summary>
        Public Property blnErrMsgMode As Boolean

        Public Sub New(ByVal errMsgMode As Boolean)
            MyBase.New()
            blnErrMsgMode = errMsgMode
        End Sub
    End Class

    ''' <summary>
    ''' 共通関数
    ''' </summary>
    Public Class IT2CmnFunc
        ''' <summary>Shift_JIS のバイト数 (全角 2, 半角 1)</summary>
        Public Function LenB(ByVal str As String) As Integer
            If str Is Nothing Then Return 0
            Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(str)
        End Function
    End Class

End Namespace
