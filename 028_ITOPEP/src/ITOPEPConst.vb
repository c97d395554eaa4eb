' メッセージ番号: 021 が eMsgNumber.MSG0010 で使う。値は 005 の同じ呼び出し (ShowMsgBox(10, ...)) から。
Friend Enum eMsgNumber
    MSG0010 = 10
End Enum
