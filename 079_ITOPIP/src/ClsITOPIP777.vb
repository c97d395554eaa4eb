' ClsITOPIP777: ITOPIP の共通ヘルパー。011 / 031 が使う SetDetailProp・Round・RoundUp・RoundDown は
' 041 ITAP の ClsITA099 (005 ClsITOPEP098 と同じ面、Public) が持つので、それを継承して一つにする。
Public Class ClsITOPIP777
    Inherits ITAP.ClsITA099
End Class
