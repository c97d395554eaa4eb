''' <summary>
''' Holds a pair of ITZ99Z and ITO99Z objects and opens a modal form chosen by an integer code. The
''' parameterless constructor creates its own pair with False, while the other keeps the caller's
''' pair. Code 0 opens ClsITOPF000 with that pair, and each form is disposed once ShowDialog
''' returns.
''' </summary>
Public Class ClsITOPFP099

    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITO99Z As ITOP.ClsITO99Z

    Public Sub New()

        ITZ99Z = New ITZP.ClsITZ99Z(False)
        ITO99Z = New ITOP.ClsITO99Z(False)

    End Sub
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                   ByRef paraITO99Z As ITOP.ClsITO99Z)

        Me.ITZ99Z = paraITZ99Z
        Me.ITO99Z = paraITO99Z
    End Sub

    Public Sub MyClsFormShow(ByVal disForm As Integer)

        Select Case disForm

            '拡張メニュー
            Case 0

                Dim frm As New ClsITOPF000(ITZ99Z, ITO99Z)

                frm.ShowDialog()

                frm.Dispose()

                '符号チェック表の作成
            Case 999

                Dim frm As New ClsITOPFP999

                frm.ShowDialog()

                frm.Dispose()

            ' Any code other than 0 or 999 falls back to the same form as 999, so an unknown value
            ' still shows a dialog.
            Case Else

                Dim frm As New ClsITOPFP999

                frm.ShowDialog()

                frm.Dispose()

        End Select

    End Sub
End Class
