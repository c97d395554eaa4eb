''' <summary>
''' 画面制御（clsScreenCtl / clsScreenXml）のエラー
''' </summary>
Public Class ScreenException
    Inherits System.Exception

    ''' <summary>
    ''' Hands the text to System.Exception, so Message returns it unchanged.
    ''' </summary>
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

End Class
