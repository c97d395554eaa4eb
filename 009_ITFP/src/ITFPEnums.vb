' ITFP のメニュー (ClsITF000) が操作履歴に書く管理レベル。
' 他の IT1 メニュー (ClsITE000, ClsITH000) は 3、子画面は 2 を渡す。
Public Enum enumKanriLvSmall As Integer
    Main = 3
End Enum
