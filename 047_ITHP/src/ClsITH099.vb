' ITHP (データ出力) の業務共通クラス。ClsITH000 が作り、ClsITH071 / ClsITH072 に渡して持たせる
' (呼び出し側が使うのは New のみ)。
Public Class ClsITH099

End Class
