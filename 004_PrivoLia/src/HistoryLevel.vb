' 操作履歴のレベル (setProcHistory の第3引数: 0 通常, 9 エラー。同じ画面の他の写しは数値で渡す)
' frmV7MapSetInShipV2Struct と frmMapSetOutStruct が名前で渡す
Public Enum enumProcType
    START = 0
    abnormal = 9
End Enum

Namespace Global.IT2History
    Public Enum HISTORY_BUTTON
        OTHER = 0
        EXCEPT = 9
    End Enum
End Namespace
