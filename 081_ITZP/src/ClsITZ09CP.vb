Option Strict Off
Option Explicit On

''' <summary>
''' 共通メッセージのコード(ClsITZ09C.ShowMsgBox の MSG_CODE)。022_ITIP ClsITI013 が使う。
''' </summary>
Public Class ClsITZ09CP
    Public Enum ECODE As Integer
        ECS2_0080 = 4       '帳票項目定義ファイル(スキーマ)の読込に失敗
        ECS2_0090 = 3       '帳票定義ファイルの読込に失敗
    End Enum
End Class
