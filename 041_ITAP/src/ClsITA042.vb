' ClsITA042: ピッキングリスト (チェーンモード 1 / 7、PICK_KBN=1)。
' 同じ画面 ClsITA041 (商品×店舗 / 商品別ピッキングリスト) に結ぶ。
Public Class ClsITA042
    Inherits ClsITA041

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        MyBase.New(paraITZ99Z, paraITA099)
    End Sub

End Class
