Partial Public Class clsIT2SystemStart

    ''' <summary>extraMenuStart に渡す固定のメニュー番号（043 FrmiTeran が数字で渡すものと同じ）</summary>
    Public Enum ExtraMenuNameKind As Integer
        USER_MASTER = 52        '利用会社の登録
        VENDER_SPECIAL = 53     '利用会社の登録（CHAIN_MODE 3）
        SHOW_HISTORY = 92       '全履歴照会
        SHOW_SYSTEM = 93        'システム情報（サポートツール）
    End Enum

End Class
