Option Strict Off
Option Explicit On

''' <summary>
''' quateRen 本社版メインメニュー（quateRen.Main が SYSTEM = "T" で開く）。
''' 部品の開き方は現場版と同じ（quateRenGM.MenuTable）。
''' </summary>
Public Class quateRenTM
    Inherits quateRenGM

    Public Sub New()
        MyBase.New()
        Me.Text = "quateRen/AE 本社版"
    End Sub

End Class
