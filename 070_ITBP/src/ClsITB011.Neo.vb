' Runs the protocol 5 branch of ClsITB011: it stores the vendor's protocol from ClsITB065 in
' ITB099, then lets ClsITB061 send with this object's DATA_ID and SEND_FILE_PATH.
Option Strict Off
Option Explicit On

''' <summary>
''' ClsITB011 の Neo(JX/PRIVANO Lite Neo)分岐。ClsITB061/062 と同じく 025_CylaNor を使う。
''' </summary>
Partial Public Class ClsITB011
    Private Sub LPNeoControlProc(ByRef blnRet As Boolean)
        Dim objB065 As New ClsITB065(System.IO.Path.Combine(ITZ99Z.p_ITZ09E.p_strXMLPath, ITZ99Z.p_strChainCD), ITZ99Z.p_strVenderCD)
        ' Replaces the "JX_NEO" value that ControlProc set just before this call.
        ITB099.strProtocol = objB065.getUserUseProtocol()
        Dim objB061 As New ClsITB061(ITZ99Z, ITB099)
        objB061.NEO_DATA_ID = DATA_ID
        objB061.SEND_FILE_PATH = SEND_FILE_PATH
        blnRet = objB061.PRIVANOLiteNeoControlProc()
        ' Copies ClsITB061's result code and message back so that callers read them from
        ' ClsITB011.
        NEO_RETURN_CODE = objB061.NEO_RETURN_CODE
        NEO_ERR_MSG = objB061.NEO_ERR_MSG
    End Sub
End Class
