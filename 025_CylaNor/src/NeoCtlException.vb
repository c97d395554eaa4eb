' Defines this library's exception, whose error-code constructor builds its message from
' getErrMsg's text followed by the caller's message.
Option Explicit On

Public Class NeoCtlException
    Inherits Exception

    ''' <summary>
    ''' Every constructor sets this to 201, and getErrMsg compares incoming codes against it.
    ''' </summary>
    Public ERR_CODE_NOT_INIT As Integer

    Public Sub New()
        ERR_CODE_NOT_INIT = 201
    End Sub

    Public Sub New(ByVal strMsg As String)
        MyBase.New(strMsg)
        ERR_CODE_NOT_INIT = 201
    End Sub

    Public Sub New(ByVal ErrCode As Integer, ByVal strMsg As String)
        ERR_CODE_NOT_INIT = 201
        ' Throws a second exception; for example, code 201 gives the null-object text, a space,
        ' then strMsg.
        Throw New NeoCtlException(getErrMsg(ErrCode) + " " + strMsg)
    End Sub

    Public Function getErrMsg(ByVal errCode As Integer) As String
        Try
            Select Case errCode
                Case 1
                Case ERR_CODE_NOT_INIT
                    Return "NeoInfoオブジェクトがNULLです"
            End Select
        Catch ex As Exception
            Throw New NeoCtlException(ex.Message)
        End Try
    End Function
End Class
