' Receives one file through ClsITB011 in RCV mode for the given file ID and copies its results
' into the ITE099 object shared with the caller. Callers read ITE099.strProtocol and strFilePath
' after ControlProc returns.
Option Explicit On 
Option Strict On

Imports ITBP
Imports ITZP

Public Class ClsITE042

    Private ITZ99Z As ITZP.ClsITZ99Z
    Private ITE099 As ClsITE099

    '************************************************************
    '　機能：コンストラクタ
    '　引数：パラメータ１　：ITZ99Zのハンドル（参照渡し）
    '　　　：パラメータ２　：ITE099のハンドル（参照渡し）
    '　戻値：なし
    '************************************************************
    Public Sub New(ByRef paraITZ99Z As ITZP.ClsITZ99Z, _
                   ByRef paraITE099 As ClsITE099)

        ITZ99Z = paraITZ99Z
        ITE099 = paraITE099

    End Sub

    '**********************************************************************************
    '　機能：制御処理
    '　引数：パラメータ１　：ファイルＩＤ
    '　戻値：成功の場合：True　失敗の場合：False
    '**********************************************************************************
    Public Function ControlProc(ByVal paraFileID As String) As Boolean

        Dim CLSITB02_CLASS As New ITBP.ClsITB011(ITZ99Z)

        'ファイルＩＤ属性設定
        CLSITB02_CLASS.ITB099.strFileID = paraFileID
        '処理方式属性（必須）
        CLSITB02_CLASS.ITB099.strProcMode = "RCV"
        '内部リトライ属性
        CLSITB02_CLASS.ITB099.strReRunMode = ""

        ' The result of ClsITB011.ControlProc is returned unchanged.
        ControlProc = CLSITB02_CLASS.ControlProc()

        'ファイルパスセット
        If ControlProc Then
            ' The file path is copied only on success, leaving any earlier path in place after a
            ' failure, while the protocol below is copied every time so the caller can classify
            ' the failure.
            ITE099.strFilePath = CLSITB02_CLASS.ITB099.strFilePath
        End If

        'Protocolセット
        ITE099.strProtocol = CLSITB02_CLASS.ITB099.strProtocol
    End Function

End Class
