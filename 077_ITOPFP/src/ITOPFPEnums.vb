' ITOPFP の画面が使う列挙。
' LogFileWriteKUBUN: 操作履歴 (ClsITZ09F.WriteOPHistory) の区分。151 が画面の開始・終了に使う、ほかの画面が数字で渡すのと同じ 2 (機能)。
Public Enum LogFileWriteKUBUN
    et_Start = 2
End Enum

' ctl_Index: ClsITZ013 のツールバーのボタン位置 (取消 0 / 保存 1 / 印刷 2 / 確認 3)。141 が使う (041 は同じ 2 / 3 を数字で書く)。
Public Enum ctl_Index
    Print = 2
    Preview = 3
End Enum
