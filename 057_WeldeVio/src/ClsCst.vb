'共通定数
Public Class ClsCst

    'ClsFuncDataSet.getColType の型区分(呼出し側は 0:文字列 1:数値 で比較する)
    Public Const TYP_STRING As Integer = 0
    Public Const TYP_INTEGER As Integer = 1
    Public Const TYP_DATE As Integer = 2
    Public Const TYP_BOOLEAN As Integer = 3
    Public Const TYP_UNKNOWN As Integer = 9
    ''' <summary>
    ''' 98 and 99 sit apart from the codes 0 to 9, so they never collide with an ordinary type code.
    ''' </summary>
    Public Const TYP_NOTHING As Integer = 98
    Public Const TYP_DBNULL As Integer = 99

End Class
