' Carries public path, protocol and count settings, plus a helper that doubles single quotes in
' text.
Option Explicit On
Option Strict On

Public Class DataSource
    Private intWk As Integer

    Public strFilePath As String = String.Empty
    Public strProtocol As String = String.Empty

    Public p_intDISP_Num As Integer = 0

    Public Function SQEdit(ByRef paraTarget As String) As String
        ' Each single quote becomes two, so it's turns into it''s; because the parameter is ByRef,
        ' the caller's variable is rewritten as well as returned.
        paraTarget = Replace(paraTarget, "'", "''",
                        Compare:=CompareMethod.Binary)
        Return paraTarget
    End Function
End Class
