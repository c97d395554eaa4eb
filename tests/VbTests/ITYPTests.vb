' Drives the ITYP input boxes through the same KeyPress and Leave hooks a form would, using small
' subclasses that can call the protected handlers. Each assertion checks whether one typed
' character is accepted, or what text and value a numeric box holds after a value is assigned or
' focus leaves it.
Imports Xunit

Public Class ITYPTests

    ' 画面と同じく KeyPress / Leave を通す
    Private Class CharBox
        Inherits ITYP.ClsITY011
        ''' <summary>
        ''' Raises KeyPress directly and reports True when the box left the key unhandled, meaning
        ''' it would let the character through.
        ''' </summary>
        Public Function Press(ByVal c As Char) As Boolean
            Dim e As New KeyPressEventArgs(c)
            OnKeyPress(e)
            Return Not e.Handled
        End Function
    End Class

    Private Class NumBox
        Inherits ITYP.ClsITY012
        Public Function Press(ByVal c As Char) As Boolean
            Dim e As New KeyPressEventArgs(c)
            OnKeyPress(e)
            Return Not e.Handled
        End Function
        ''' <summary>
        ''' Calls OnLeave as losing focus would; the checks below expect the text to be clamped and
        ''' reformatted by this step.
        ''' </summary>
        Public Sub LeaveBox()
            OnLeave(EventArgs.Empty)
        End Sub
    End Class

    <Fact>
    Public Sub CharBoxTakesOnlyTheAllowedClassesAndWidth()
        ' 半角数字のみ(コード項目)
        Dim code As New CharBox With {.HankakuOnly = True, .AllowNumber = True}
        Assert.True(code.Press("5"c))
        Assert.False(code.Press("a"c))
        Assert.False(code.Press("５"c))
        ' Backspace is expected to pass even though it belongs to none of the allowed character
        ' classes.
        Assert.True(code.Press(ControlChars.Back))
        ' 半角英数字
        Dim alnum As New CharBox With {.HankakuOnly = True, .AllowLower = True, .AllowUpper = True, .AllowNumber = True}
        Assert.True(alnum.Press("a"c) AndAlso alnum.Press("Z"c) AndAlso alnum.Press("3"c))
        Assert.False(alnum.Press("-"c))
        ' 半角のみ(カナ可)、全角のみ、制限なし
        Dim han As New CharBox With {.HankakuOnly = True}
        Assert.True(han.Press("ｱ"c))
        Assert.False(han.Press("あ"c))
        Dim zen As New CharBox With {.ZenkakuOnly = True}
        Assert.True(zen.Press("あ"c))
        ' A box limited to full-width characters refuses both an ASCII letter and a half-width
        ' kana; if either is accepted, the assertion fails.
        Assert.False(zen.Press("a"c) OrElse zen.Press("ｱ"c))
        Dim free As New CharBox
        Assert.True(free.Press("あ"c) AndAlso free.Press("a"c))
    End Sub

    <Fact>
    Public Sub NumericBoxKeepsValueAndFormattedTextInStep()
        Dim num As New NumBox With {.DecimalPlace = 2, .FormatText = "#,###.##", .MinValue = 0D, .MaxValue = 100000D}
        num.ValueText = 1234.567D
        ' 1234.567 rounds to two places, so the text shows 1,234.57 and the stored value is the
        ' rounded 1234.57, not the value that was assigned.
        Assert.Equal("1,234.57", num.Text)
        Assert.Equal(1234.57D, num.ValueText)
        ' 入力: 小数点は1つ、マイナスは MinValue が負の時だけ
        num.Text = ""
        Assert.True(num.Press("1"c) AndAlso num.Press("."c))
        Assert.False(num.Press("-"c) OrElse num.Press("x"c))
        ' 抜ける時に範囲内に収めて書式化する
        num.Text = "250000.1"
        num.LeaveBox()
        ' 250000.1 is above MaxValue, so leaving clamps it to 100000. The format requires no
        ' decimals, so the text is 100,000 with no point.
        Assert.Equal("100,000", num.Text)
        Assert.Equal(100000D, num.ValueText)
        Dim intBox As New NumBox With {.DecimalPlace = 0, .MinValue = -10D, .MaxValue = 10D}
        Assert.False(intBox.Press("."c))
        Assert.True(intBox.Press("-"c))
        intBox.Text = "-25"
        intBox.LeaveBox()
        ' -25 is below MinValue -10 and is clamped up to it.
        Assert.Equal(-10D, intBox.ValueText)
    End Sub

End Class
