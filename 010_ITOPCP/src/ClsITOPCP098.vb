' ClsITOPCP098: 仕入計上受信の共通情報。011/012/013/051 が New するだけ: ITOPEP.ClsITOPEP098 (028) そのもの。
Public Class ClsITOPCP098
    Inherits ITOPEP.ClsITOPEP098
End Class
