' ClsITOPCP098: 仕入計上受信の共通情報 (最初のコミットに無かった)。011/012/013/051 が New するだけで、メンバは呼ばれない。
Public Class ClsITOPCP098

End Class
