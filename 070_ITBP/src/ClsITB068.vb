Option Strict On
Option Explicit On

''' <summary>
''' 例外を表すクラスです。
''' </summary>
''' <remarks></remarks>
Public Class ClsITB068
    Inherits Exception

    ''' <summary>
    ''' このクラスの新規インスタンスを返します。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' 指定した文字列のメッセージを含むこのクラスの新規インスタンスを返します。
    ''' </summary>
    ''' <param name="strMsg">エラーメッセージ</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal strMsg As String)
        ' Passes the message to Exception so callers read it from Message, as with the
        ' missing-file error in ClsITB065.
        MyBase.New(strMsg)
    End Sub
End Class
