' ITYP.ClsITY011: 文字種制限付きテキストボックス。
' Allow*のどれかがTrueなら、その文字種(英小文字/英大文字/数字)だけを受け付ける。
' HankakuOnly / ZenkakuOnly は文字幅(Shift_JISの1バイト/2バイト)を制限する。
' HighlightText は入った時に全選択する。
Public Class ClsITY011
    Inherits System.Windows.Forms.TextBox

    ''' <summary>
    ''' OnKeyPress sends each typed character through IsAllowedChar and marks rejected ones Handled
    ''' before the base raises KeyPress, so they never reach the text; the width check comes before
    ''' the letter and digit classes.
    ''' </summary>
    Public Property AllowLower As Boolean
    Public Property AllowUpper As Boolean
    Public Property AllowNumber As Boolean
    Public Property HankakuOnly As Boolean
    Public Property ZenkakuOnly As Boolean
    Public Property HighlightText As Boolean = True

    Private Shared ReadOnly encSJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding("Shift_JIS")

    ' 1文字が入力可能か判定する
    Public Function IsAllowedChar(ByVal c As Char) As Boolean
        ' Control characters such as Backspace always pass, so editing keys keep working.
        If Char.IsControl(c) Then Return True
        ' A counts 1 byte and あ counts 2 bytes, so with both HankakuOnly and ZenkakuOnly set, no
        ' printable character passes.
        Dim intBytes As Integer = encSJIS.GetByteCount(c.ToString())
        If HankakuOnly AndAlso intBytes <> 1 Then Return False
        If ZenkakuOnly AndAlso intBytes <> 2 Then Return False
        ' With no Allow flag set, any character that passed the width checks is accepted.
        If AllowLower OrElse AllowUpper OrElse AllowNumber Then
            If AllowLower AndAlso c >= "a"c AndAlso c <= "z"c Then Return True
            If AllowUpper AndAlso c >= "A"c AndAlso c <= "Z"c Then Return True
            If AllowNumber AndAlso c >= "0"c AndAlso c <= "9"c Then Return True
            Return False
        End If
        Return True
    End Function

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not IsAllowedChar(e.KeyChar) Then e.Handled = True
        MyBase.OnKeyPress(e)
    End Sub

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        MyBase.OnEnter(e)
        If HighlightText Then Me.SelectAll()
    End Sub
End Class

' 072_ITEPが使う別名
Public Class CharTypeTextBox
    Inherits ClsITY011
End Class
