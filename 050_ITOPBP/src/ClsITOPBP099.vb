' ClsITOPBP099: ITOPBP の起動クラス。021 / 022 が宣言するだけで、メンバは呼ばれない。
' MyClsFormShow の番号は画面の番号: 11 = リスト発行 (CLSITOPBP011)、21 = 連携データ作成 (ClsITOPBP021)。
Public Class ClsITOPBP099

    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITO99Z As ITOP.ClsITO99Z

    ''' <summary>
    ''' The parameterless constructor creates both objects itself with False; the other constructor
    ''' shares the caller's instances instead.
    ''' </summary>
    Public Sub New()
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITO99Z = New ITOP.ClsITO99Z(False)
    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITO99Z As ITOP.ClsITO99Z)
        ITZ99Z = paraITZ99Z
        ITO99Z = paraITO99Z
    End Sub

    Public Sub MyClsFormShow(ByVal disForm As Integer)
        Dim frm As Form = Nothing
        ' Only 11 and 21 open a form, and only screen 11 also receives the number; any other value
        ' returns without showing anything.
        Select Case disForm
            Case 11
                frm = New CLSITOPBP011(ITZ99Z, ITO99Z, disForm)
            Case 21
                frm = New ClsITOPBP021(ITZ99Z, ITO99Z)
        End Select
        If frm Is Nothing Then Exit Sub
        frm.ShowDialog()
        frm.Dispose()
    End Sub

End Class
