' ClsITA099: ITAP の共通ヘルパー。005 ITOPEP.ClsITOPEP098 と同じクラスなので継承し、
' ITAP だけが使う p_intDISP_Num とツールバーボタン用の SetHeaderProp を加える。
Imports System.Data

Public Class ClsITA099
    Inherits ITOPEP.ClsITOPEP098

    ' 画面の明細表示行数 (conf ITAP の DISPLAY_MODE/NUMBER)
    Public p_intDISP_Num As Integer

    ' ツールバーボタン (Control ではない) 用: ENABLED / TEXT / VISIBLE
    Public Overloads Sub SetHeaderProp(ByVal clsPara As String, _
                             ByRef tbbPara As ToolBarButton, ByRef dtPara As DataTable)
        For Each dr As DataRow In dtPara.Select("Key1 = '" & clsPara & "' and Key2 = '" & tbbPara.Name & "'")
            Try
                Select Case UCase(Format(dr.Item("Key3"), ""))
                    Case "ENABLED" : tbbPara.Enabled = CBool(dr.Item("Value"))
                    Case "TEXT" : tbbPara.Text = IIf(IsDBNull(dr.Item("Value")), "", dr.Item("Value"))
                    Case "VISIBLE" : tbbPara.Visible = CBool(dr.Item("Value"))
                End Select
            Catch ex As Exception
            End Try
        Next
    End Sub

End Class
