' ITEP の業務共通クラス ClsITE099。072_ITEP の DataSource が同じもの
' (SQEdit, strFilePath, strProtocol, p_intDISP_Num) なので、それを継ぐ。
Public Class ClsITE099
    Inherits DataSource
End Class
