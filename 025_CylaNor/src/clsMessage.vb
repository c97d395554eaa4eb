''' <summary>Neo連携のメッセージ（処理タイプ毎のエラーメッセージの頭書き）</summary>
Public Class clsMessage

    ''' <summary>
    ''' Maps ProcessType to a message prefix: receive for 0, 1, 10 and 11, send for 2 and 12, Any
    ''' conversion for 3, and a generic text for any other value.
    ''' </summary>
    Public Function getProcError(ByVal processType As Integer) As String
        Select Case processType
            Case 0, 1, 10, 11
                Return "Neo連携受信処理でエラーが発生しました。"
            Case 2, 12
                Return "Neo連携送信処理でエラーが発生しました。"
            Case 3
                Return "Neo連携Any変換処理でエラーが発生しました。"
            Case Else
                Return "Neo連携処理でエラーが発生しました。"
        End Select
    End Function

End Class
