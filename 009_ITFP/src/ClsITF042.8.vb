Partial Public Class ClsITF042
    ' ユーザーＤＢ（ｏｕｔｄｂ）をオープンする (IT.NET Ver3.0 で MyCreateCbo に加わった呼び出し)。
    ' パスが空なら何もしない。開ければ閉じて True (列の一覧は呼び出し元が OUT_DBPATH の DB から読む)。
    Private Function GP_ConGetOut_General(ByVal strPath As String) As Boolean
        If Trim(strPath) = String.Empty Then Return False
        Dim blnStatus As Boolean
        Dim objDB As New ITOP.ClsITO09D(strPath, blnStatus)
        If blnStatus Then objDB.p_oleCon.Close()
        Return blnStatus
    End Function
End Class
