' 受領・返品画面が使う区分名。値は呼び出し側の意味から:
' CcmbTextMode.JapanName は IT2EXCcmbBox.TextMode の値（054 の同じ判定は 2）、CcmbSortOrder は
' IT2EXCcmbBox.MySorted の引数（1:降順・空白先頭、0:昇順）、PROC_HISTORY_NO は履歴の状態
' （FrmV7SubMenuSHR は 0 と 9 を渡す）。CHAIN_TYPE.JOLY_DEF はどの呼び出し側も番号を決めていない
' CHAIN_MODE：番号の与えられたどのチェーンとも一致しない値とする。

Public Enum CcmbTextMode
    JapanName = 2
End Enum

Public Enum CcmbSortOrder
    Ascend = 0
    JapanLwr = 1
End Enum

Public Enum PROC_HISTORY_NO
    NORMAL_END = 0
    ERROR_END = 9
End Enum

Public Enum CHAIN_TYPE
    JOLY_DEF = -1
End Enum
