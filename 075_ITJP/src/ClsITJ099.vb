' ITJP (一括受信・一括送信) の業務共通クラス。ClsITJ012 / ClsITJ016 が作り、または呼び出し側から受け取って持つ
' (使われるのは New のみ)。
Public Class ClsITJ099

End Class
