' MSGCD: ClsITZ09C.ShowMsgBox のメッセージ区分。011 が使う三つを、渡した文言を出す区分に当てる:
' 失敗はエラー 91、該当データ無しは警告 92、作成・更新・削除の完了は確認 93。
Public Enum MSGCD
    ST_LimitErr = 91
    ST_DBNoDataErr = 92
    ST_CompDel = 93
End Enum
