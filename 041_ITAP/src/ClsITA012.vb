' ClsITA012: 受信データのダウンロード・分割。ITOPEP.ClsITOPEP012 (028) と同じクラスなので継承し、
' 業務設定 ITAP だけを替える (ClsITOPCP012 / ClsITOPKP012 と同じ形)。ITAP のコードにデータ種 (Neo の DATA_ID) は無い。
' ダウンロード (BiginDownload) は ClsITA012.2。
Public Partial Class ClsITA012
    Inherits ITOPEP.ClsITOPEP012

    Private ITZ99Z As ITZP.ClsITZ99Z

    Public Sub New()
        MyBase.New()
        ITZ99Z = New ITZP.ClsITZ99Z(False)
        strSysID = "ITAP"
        strDataID = String.Empty
    End Sub

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraITA099 As ClsITA099)
        MyBase.New(paraITZ99Z, paraITA099)
        ITZ99Z = paraITZ99Z
        strSysID = "ITAP"
        strDataID = String.Empty
    End Sub

End Class
