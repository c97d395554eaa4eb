' ClsPRISATRO026: 出荷報告の受信 (ダウンロード・分割)。ITAP.ClsITA012 と同じ面
' (strFileID / p_blnSaiJyushin / BiginDownload / strOutfileName / lngCMHNO) なので、それを継承し、業務 ID を ITCP にする。
Public Class ClsPRISATRO026
    Inherits ITAP.ClsITA012

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, ByRef paraPRISATRO099 As ClsPRISATRO099)
        MyBase.New(paraITZ99Z, paraPRISATRO099)
        p_strSubSysID = "ITCP"
    End Sub

End Class
