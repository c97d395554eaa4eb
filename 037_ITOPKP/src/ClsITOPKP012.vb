' ClsITOPKP012 / ClsITOPKP098: 買掛データ受信のダウンロード・分割と、その共通情報。
' 028 ITOPEP の ClsITOPEP012 / ClsITOPEP098 と同じクラス。業務設定 ITOPKP、データ種 TPA で使う。
Public Class ClsITOPKP012
    Inherits ITOPEP.ClsITOPEP012

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITOPKP098 As ClsITOPKP098)
        MyBase.New(paraITZ99Z, paraITOPKP098)
        strSysID = "ITOPKP"
        strDataID = "TPA"
    End Sub
End Class

Public Class ClsITOPKP098
    Inherits ITOPEP.ClsITOPEP098
End Class
