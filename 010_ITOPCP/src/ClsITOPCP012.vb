' ClsITOPCP012: 仕入計上 (TIYFMT) の受信・分割。処理は ITOPEP.ClsITOPEP012 (028) のもので、
' 業務設定 ITOPCP とデータ種 TIY だけが違う。
Public Class ClsITOPCP012
    Inherits ITOPEP.ClsITOPEP012

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITOPCP098 As ClsITOPCP098)
        MyBase.New(paraITZ99Z, CType(paraITOPCP098, ITOPEP.ClsITOPEP098))
        strSysID = "ITOPCP"
        strDataID = "TIY"
    End Sub

End Class
