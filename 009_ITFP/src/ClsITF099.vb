' ITFP (運用保守) の業務共通クラス。各画面が作り、または呼び出し元から受け取って子画面に渡して持たせる
' (呼び出し側が使うのは New のみ)。
Public Class ClsITF099

End Class
