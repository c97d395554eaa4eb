' Converts between a digit string and a form where the last digit also carries the sign, using two
' ten-character tables indexed by digit value.
Partial Public Class ClsITZ09H
    ' S9E(符号込み数値): 最終桁に符号を重ねる形式。+ は 0-9 → {,A-I、- は 0-9 → },J-R
    ' (ConvS9toS9E / ConvS9EtoDbl が使う)
    Private Const S9E_PLUS As String = "{ABCDEFGHI"
    Private Const S9E_MINUS As String = "}JKLMNOPQR"

    ' 数字列の最終桁に符号を重ねる
    Private Function ConvS9toS9E(ByVal strSign As String, ByVal strNum As String) As String
        If strNum = String.Empty Then Return strNum
        Dim intDigit As Integer = AscW(Right(strNum, 1)) - AscW("0")
        ' An empty string, or one whose last character is not 0–9, comes back unchanged with no
        ' sign applied.
        If intDigit < 0 OrElse intDigit > 9 Then Return strNum
        ' Any strSign other than "-" counts as plus. For example, sign "-" and "123" give last
        ' digit 3, so S9E_MINUS.Chars(3) = "L" and the result is "12L".
        Return Left(strNum, Len(strNum) - 1) & If(strSign = "-", S9E_MINUS, S9E_PLUS).Chars(intDigit)
    End Function

    ' 最終桁に符号を重ねた数字列を数値にする
    Private Function ConvS9EtoDbl(ByVal strIn As String) As Double
        Dim strLast As String = Right(strIn, 1)
        Dim strBody As String = Left(strIn, Len(strIn) - 1)
        Dim intPos As Integer = S9E_MINUS.IndexOf(strLast)
        ' The minus table is checked first, so "12L" gives index 3 and returns -CDbl("123") =
        ' -123.
        If intPos >= 0 Then Return -CDbl(strBody & CStr(intPos))
        intPos = S9E_PLUS.IndexOf(strLast)
        If intPos >= 0 Then Return CDbl(strBody & CStr(intPos))
        ' With no sign character on the end, the whole string is parsed as a plain number.
        Return CDbl(strIn)
    End Function
End Class

' レコード列情報構造(GetRecordInf が列ごとに作り aryCol に入れる)
Public Structure structCol
    Public intPos As Integer        '開始位置
    Public intLen As Integer        '長さ
    Public intDecimal As Integer    '小数点以下桁数
    Public intDefault As Integer    '初期値(数値)
    Public strName As String        '項目名
    Public strType As String        'データ型
    Public strBindCol As String     'バインド列
    Public strStatic As String      '固定値
    Public strFormat As String      '書式
    Public strDefault As String     '初期値
End Structure
