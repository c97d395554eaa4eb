'帳票作成クラスが参照するチェーンモード・帳票区分の定数
'  CHAIN_MODE は clsShareInfo.CHAIN_MODE の値。TALMEBEX / BRAREMEX / ZALNONIX_SWEETS は clsOrderPickXXsd の
'  同じ並び・キー構成のモード番号(17001 / 26001 / 23001)。
Public Class IT2GlobalVars
    Public Class MainDBAccess
        Public Enum CHAIN_MODE As Integer
            TALMEBEX = 17001
            ZALNONIX_SWEETS = 23001
            BRAREMEX = 26001
        End Enum
    End Class
End Class

'clsTrunAround1Xsd のチェーン別レイアウト(他にこの番号を使う箇所はない)
Public Enum OrderChainData As Integer
    CU_KWANG_JU = 28001
    NACHI_FUROZENN = 31001
End Enum

'clsBelreVikveryListXSD の出力帳票の種類
Public Enum ReptKbn As Integer
    ORDER = 1       '納品明細書
    RECEIVE = 2     '物品受領書
End Enum
