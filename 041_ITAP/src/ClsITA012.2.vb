' ClsITA012 の続き: EOS 回線 (ITBP.ClsITB011) からの受信。ITAP の受信は Neo / FILE を知らない (005 の形):
' 028 の BiginDownload (DATA_ID、受信ファイルの backup 移動) ではなく、こちらを使う。
Partial Class ClsITA012

    ' 設定を読む業務 ID (ITCP.ClsPRISATRO026 は ITCP): 基底の strSysID
    Protected Property p_strSubSysID As String
        Get
            Return strSysID
        End Get
        Set(ByVal value As String)
            strSysID = value
        End Set
    End Property


    '-----------------------------------
    ' 概要) 基幹処理メソッド
    '-----------------------------------
    Public Shadows Function BiginDownload() As Boolean

        'TCPフリー受信クラスの呼び出し(受信データの取得)
        Dim objITB011 As New ITBP.ClsITB011(ITZ99Z)
        objITB011.ITB099.strFileID = strFileID
        objITB011.ITB099.strProcMode = c_Jushin
        ' "R" marks a re-receive; an empty string is a normal receive.
        objITB011.ITB099.strReRunMode = IIf(p_blnSaiJyushin, "R", "")

        If objITB011.ControlProc = False Then
            '受信エラーの時
            ITZ99Z.p_ITZ09C.ShowMsgBox(91, LPstrErr_Msg(objITB011.ITB099.strProtocol), "CLSITB011")
            Return False
        Else
            'ITCCMH固有情報を取得
            lngCMHNO = objITB011.ITB099.lngCMHNO
            strInFileName = objITB011.ITB099.strFilePath
            objITB011 = Nothing
        End If

        '設定ファイルからの情報を取得する
        If ITZ99Z.p_ITZ09E.GetConfFile(strSysID) = False Then
            Return False
        End If

        '受信データ分割処理を行う
        If SplitData() = False Then
            Return False
        End If

        Return True
    End Function

End Class
