' ITCP の定数 (値は使い方から)
' ComboBoxWidth: ClsITZ09G.GetCboString の paraMode (0 = 列 0 のみ。011 の日付一覧は 1 列)
Friend Enum ComboBoxWidth
    Auto = 0
End Enum

Friend Class ITMC
    ' ShowMsgBox のメッセージ番号 (2 = 設定ファイルの内容に不備があります)
    Friend Enum CASE_GUIDE_MGS
        Cases_ERR_CONF = 2
    End Enum
End Class
