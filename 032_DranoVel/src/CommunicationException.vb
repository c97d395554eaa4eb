' Plain Exception subclass with message-only constructors; clsCommXml throws it when a settings
' file is missing.
Option Strict On
Option Explicit On
Public Class CommunicationException
    Inherits Exception
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal strMsg As String)
        MyBase.New(strMsg)
    End Sub
End Class
