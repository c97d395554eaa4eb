' ITEP の業務共通クラス ClsITE099 (第一コミットに無かった名前)。072_ITEP の DataSource が同じもの
' (SQEdit, strFilePath, strProtocol, p_intDISP_Num) なので、その名前で継ぐ。
Public Class ClsITE099
    Inherits DataSource
End Class
