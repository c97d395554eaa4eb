' ITYP.ClsITY012: 数値テキストボックス。
' Text は FormatText で書式化した表示、ValueText はその Decimal 値(常に Text から読む)。
' 入力は数字と、DecimalPlace>0 なら小数点、MinValue<0 なら先頭の"-"だけ。
' 抜ける時に MinValue〜MaxValue に収め、DecimalPlace 桁に丸めて書式化する。
Public Class ClsITY012
    Inherits System.Windows.Forms.TextBox

    ''' <summary>
    ''' ValueText reads the number back from Text on every get. Both its setter and OnLeave go
    ''' through FormatValue, which rounds half away from zero to DecimalPlace digits before applying
    ''' FormatText. OnKeyPress judges each key against the text as it would be once the selection is
    ''' replaced.
    ''' </summary>
    Public Property DecimalPlace As Integer
    Public Property FormatText As String
    Public Property MaxValue As Decimal = Decimal.MaxValue
    Public Property MinValue As Decimal = Decimal.MinValue
    Public Property HighlightText As Boolean = True

    Public Property ValueText As Decimal
        Get
            Dim decVal As Decimal
            ' Commas are stripped before an invariant parse, so 1,234.5 gives 1234.5; empty or
            ' unparsable text such as - gives 0.
            If Decimal.TryParse(Me.Text.Replace(",", "").Trim(), Globalization.NumberStyles.Number, Globalization.CultureInfo.InvariantCulture, decVal) Then Return decVal
            Return 0D
        End Get
        Set(ByVal value As Decimal)
            Me.Text = FormatValue(value)
        End Set
    End Property

    ' 値を表示文字列にする
    Private Function FormatValue(ByVal decVal As Decimal) As String
        ' A negative DecimalPlace counts as 0; with 1 place, 2.25 gives 2.3 and -2.25 gives -2.3.
        decVal = Math.Round(decVal, Math.Max(0, DecimalPlace), MidpointRounding.AwayFromZero)
        If String.IsNullOrEmpty(FormatText) Then Return decVal.ToString(Globalization.CultureInfo.InvariantCulture)
        Return decVal.ToString(FormatText, Globalization.CultureInfo.InvariantCulture)
    End Function

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim c As Char = e.KeyChar
        ' Because the selection is removed first, selecting the existing point and typing a new
        ' one is allowed.
        Dim strRest As String = Me.Text.Remove(Me.SelectionStart, Me.SelectionLength)
        If Char.IsControl(c) OrElse (c >= "0"c AndAlso c <= "9"c) Then
        ElseIf c = "."c AndAlso DecimalPlace > 0 AndAlso strRest.IndexOf("."c) < 0 Then
        ElseIf c = "-"c AndAlso MinValue < 0 AndAlso Me.SelectionStart = 0 AndAlso strRest.IndexOf("-"c) < 0 Then
        Else
            e.Handled = True
        End If
        MyBase.OnKeyPress(e)
    End Sub

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        MyBase.OnEnter(e)
        If HighlightText Then Me.SelectAll()
    End Sub

    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        ' 範囲内に収めて書式化してから Leave を通知する
        Dim decVal As Decimal = Me.ValueText
        ' With MaxValue 100, text 150 is replaced by 100 in the current format when the box is
        ' left.
        If decVal > MaxValue Then decVal = MaxValue
        If decVal < MinValue Then decVal = MinValue
        Dim strNew As String = FormatValue(decVal)
        If Me.Text <> strNew Then Me.Text = strNew
        MyBase.OnLeave(e)
    End Sub
End Class

' 072_ITEPが使う別名
Public Class NumericTextBox
    Inherits ClsITY012
End Class
