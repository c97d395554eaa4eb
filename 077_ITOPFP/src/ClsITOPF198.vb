' ClsITOPF198: 支払データ受信の共通情報。111/113 が New して 112 に渡すだけで、メンバは呼ばれない。
Public Class ClsITOPF198

End Class
