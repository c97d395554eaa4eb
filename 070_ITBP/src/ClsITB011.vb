' Routes one send or receive. ControlProc looks up the current chain and vendor in the CFTRN
' master and takes its protocol number. It assigns the next communication number to ITB099 and
' runs the matching handler, returning the handler's result. ITB099 is shared with the handler
' both ways; the Neo branch also reports through NEO_RETURN_CODE and NEO_ERR_MSG.
Option Strict Off
Option Explicit On

''' <summary>
''' 通信制御。接続先マスタ CFTRN の CF010_PRT_NO でプロトコルを選び、
''' その処理クラスで送受信する: 1 HTTPS(ClsITB041) 2 JCA(ClsITB031) 3 全銀TCP(ClsITB021)
''' 4 ROS3(ClsITB051) 5 JX/PRIVANO Lite Neo(ClsITB061)。
''' 呼出し側は ITB099.strFileID / strProcMode("SND"|"RCV") / strReRunMode("R"|"") を設定して ControlProc を呼び、
''' ITB099.strFilePath / strProtocol / lngCMHNO を読む。
''' </summary>
Partial Public Class ClsITB011
    Private ITZ99Z As ITZP.ClsITZ99Z
    Public ITB099 As ClsITB099

    'Neo 用
    Public DATA_ID As String            'データ種(TSY, TNY ...)
    Public SEND_FILE_PATH As String     '送信ファイル
    Public NEO_RETURN_CODE As Integer   '0:正常 1:受信データなし 8:一部エラー 9:エラー
    Public NEO_ERR_MSG As String

    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z)
        ITZ99Z = paraITZ99Z
        ITB099 = New ClsITB099
    End Sub

    ''' <summary>プロトコルを選んで送受信する。成功で True</summary>
    Public Function ControlProc() As Boolean
        Dim drConf() As DataRow
        Dim intPrtNo As Integer
        Dim blnRet As Boolean

        '接続先のプロトコル番号
        If Not ITZ99Z.p_ITZ09E.GetConfFile("ITBP", "ITB02", "CFTRN") Then
            Return False
        End If
        ' Doubling single quotes keeps the filter valid when a code contains one.
        drConf = ITZ99Z.p_ITZ09E.p_dsModConf.Tables("CFTRN").Select( _
                    "CF010_SYA_CD = '" & Replace(ITZ99Z.p_strChainCD, "'", "''") & "' AND " & _
                    "CF010_TRI_CD = '" & Replace(ITZ99Z.p_strVenderCD, "'", "''") & "'")
        ' The loaded configuration is dropped on both the failure and the success path.
        If drConf.Length = 0 Then
            ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFTRN")
            Return False
        End If
        ' Only the first matching row is used. Appending "" turns DBNull into "", which Val reads
        ' as 0 and Case Else rejects; "3" selects ZTCP.
        intPrtNo = CInt(Val(drConf(0).Item("CF010_PRT_NO") & String.Empty))
        ITZ99Z.p_ITZ09E.DropConfData("ITBP", "ITB02", "CFTRN")

        '通信管理番号
        ITB099.lngCMHNO = LPlngGetCMHNO()

        Select Case intPrtNo
            Case 1
                ITB099.strProtocol = "HTTPS"
                Return New ClsITB041(ITZ99Z, ITB099).HTTPSControlProc()
            Case 2
                ITB099.strProtocol = "JCA"
                Return New ClsITB031(ITZ99Z, ITB099).JCAControlProc()
            Case 3
                ITB099.strProtocol = "ZTCP"
                Return New ClsITB021(ITZ99Z, ITB099).ZTCPControlProc()
            Case 4
                ITB099.strProtocol = "ROS3"
                Return New ClsITB051(ITZ99Z, ITB099).ROS3ControlProc()
            Case 5
                ITB099.strProtocol = "JX_NEO"
                ' Preset to error, so the code stays 9 if LPNeoControlProc throws before copying
                ' ClsITB061's code.
                NEO_RETURN_CODE = 9
                LPNeoControlProc(blnRet)
                Return blnRet
            ' Unknown numbers, including 0, return False without calling a handler, although
            ' lngCMHNO has already been assigned.
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>Neo の送受信(ClsITB011.Neo.vb: ClsITB061 から CylaNor で NeoJxClient を動かす)</summary>
    Partial Private Sub LPNeoControlProc(ByRef blnRet As Boolean)
    End Sub

    ''' <summary>次の通信管理番号(ITCCMH の最大 + 1)</summary>
    Private Function LPlngGetCMHNO() As Long
        Dim lngNo As Long = 0
        With ITZ99Z.p_ITZ09D
            ' The next number is MAX + 1, e.g. 41 gives 42; if the query cannot be opened,
            ' numbering starts at 1.
            If .OpenReader(.p_oleRdr, "SELECT MAX(CMH_CMH_NO) AS CMH_MAX_NO FROM ITCCMH") Then
                If .p_oleRdr.Read() Then
                    lngNo = .GetLng(.p_oleRdr, 0)
                End If
                .p_oleRdr.Close()
            End If
        End With
        Return lngNo + 1
    End Function
End Class
