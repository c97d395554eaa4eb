' 入出力処理の例外 (呼び出し側と 056_GalnoVex が使う形)
' IT2InOutException(メッセージ[, 詳細]) : 定義ファイル・データの不備
' IT2InOutSystemException(元の例外, メッセージ) : システムエラー (元の例外を InnerException に持つ)

Public Class IT2InOutException
    Inherits System.Exception

    ''' <summary>
    ''' Used for problems in definition files or data, with the message as given.
    ''' </summary>
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    ''' <summary>
    ''' Joins message and detail with a full-width colon into a single Message.
    ''' </summary>
    Public Sub New(ByVal message As String, ByVal detail As String)
        MyBase.New(message & "：" & detail)
    End Sub

    ''' <summary>
    ''' Protected, so only derived types such as IT2InOutSystemException can attach an inner
    ''' exception.
    ''' </summary>
    Protected Sub New(ByVal message As String, ByVal innerEx As System.Exception)
        MyBase.New(message, innerEx)
    End Sub

End Class

Public Class IT2InOutSystemException
    Inherits IT2InOutException

    ''' <summary>
    ''' Takes the exception first, the reverse of the base constructor's order.
    ''' </summary>
    Public Sub New(ByVal innerEx As System.Exception, ByVal message As String)
        MyBase.New(message, innerEx)
    End Sub

End Class
