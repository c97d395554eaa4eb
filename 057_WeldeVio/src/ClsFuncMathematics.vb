' 数学
Public Class ClsFuncMathematics
    ' 四捨五入
    Public Function Round(ByVal X As Decimal, ByVal s As Integer) As Decimal
        Dim K As Decimal
        ' K is 10 raised to the number of places with the sign dropped; the sign of s then picks
        ' whether digits after the point or before it are kept.
        K = 10 ^ Math.Abs(s)
        If s > 0 Then
            ' Adding 0.5 and then flooring with Int rounds halves upward: Round(2.345, 2) =
            ' Int(234.5 + 0.5) / 100 = 2.35, and Round(1250, -2) = Int(12.5 + 0.5) * 100 = 1300.
            Round = Int(X * K + 0.5) / K
        Else
            Round = Int(X / K + 0.5) * K
        End If
    End Function

    ' 小数点以下切り上げ(ゼロ方向へ）
    Function RoundUp(ByVal X As Decimal, ByVal s As Integer) As Decimal
        Dim K As Decimal
        K = 10 ^ s
        Dim H As Decimal
        H = K * X
        ' Fix truncates toward zero, so only a positive fraction bumps up: RoundUp(1.21, 1) gives
        ' 1.3, while RoundUp(-1.21, 1) gives -1.2.
        If H - Fix(H) > 0 Then
            RoundUp = (Fix(H) + 1) / K
        Else
            RoundUp = Fix(H) / K
        End If
    End Function

    ' 任意の位で切り捨て
    Function RoundDown(ByVal X As Decimal, ByVal s As Integer) As Decimal
        Dim K As Decimal
        K = 10 ^ Math.Abs(s)
        If s > 0 Then
            ' Counts the characters after the first "." in X's text and returns X unchanged when
            ' it has s or fewer. Int floors, so RoundDown(-1.25, 1) gives -1.3.
            If Len(CStr(X)) - Len(Left(X, InStr(X, "."))) <= s Then
                RoundDown = X
            Else
                RoundDown = Int(X * K) / K
            End If
        Else
            RoundDown = Int(X / K) * K
        End If
    End Function

    ' 任意の位で切り捨て（Fix関数）
    Function RoundDownFix(ByVal X As Decimal, ByVal s As Integer) As Decimal
        Dim K As Decimal
        K = 10 ^ Math.Abs(s)
        If s > 0 Then
            If Len(CStr(X)) - Len(Left(X, InStr(X, "."))) <= s Then
                RoundDownFix = X
            Else
                ' Fix truncates toward zero instead of flooring, so RoundDownFix(-1.25, 1) gives
                ' -1.2 where RoundDown gives -1.3.
                RoundDownFix = Fix(X * K) / K
            End If
        Else
            RoundDownFix = Fix(X / K) * K
        End If
    End Function
End Class
