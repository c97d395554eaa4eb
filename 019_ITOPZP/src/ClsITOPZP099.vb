' Keeps one shared pair of ITZ99Z and ITO99Z instances and, given a numeric code, opens the
' ClsITOPZP999 form modally, passing that pair only when the code is 999.
Imports System.Data.SqlClient    '//使用 SqlConnection　
Imports System.Reflection        '//執行 Class DLL 需引用

Public Class ClsITOPZP099

    '//=== 公用變數 ==================================

    Dim ITZ99Z As ITZP.ClsITZ99Z
    Dim ITO99Z As ITOP.ClsITO99Z

    '//================================================

    Public Sub New()
        ' The parameterless constructor creates its own instances and passes False to each.
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITO99Z = New ITOP.ClsITO99Z(False)
    End Sub


    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                   ByRef paraITO99Z As ITOP.ClsITO99Z)
        ' Stores the caller's instances, so any form opened later works on the same objects as the
        ' caller.
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
    End Sub


    '//=== 子 程 式 選 單，並 導 向 相 對 程 式 ==========================================================

    Public Sub MyClsFormShow(ByVal disForm As Integer)

        Select Case disForm

            Case 999 '===  代 號 檔

                Dim MyFormShow As New ClsITOPZP999(ITZ99Z, ITO99Z)
                MyFormShow.ShowDialog()
                MyFormShow.Dispose()
                MyFormShow = Nothing

            Case Else

                ' Any code other than 999 opens the same form through its parameterless
                ' constructor, so the stored instances are not handed on.
                Dim MyFormShow As New ClsITOPZP999
                MyFormShow.ShowDialog()
                MyFormShow.Dispose()
                MyFormShow = Nothing

        End Select


    End Sub
End Class
