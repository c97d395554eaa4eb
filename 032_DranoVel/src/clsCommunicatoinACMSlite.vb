' Drives ACMSlite receive and send through TorlaVel.clsPrivanoControl and copies every outcome
' into the clsCommunicationInfo passed to the constructor, which serves as the shared result
' record. The constructor derives the work and bin folders from the XML folder. initPrivano checks
' the installation and reads the user number, and it must return 0 before runRecv or runSend are
' called. Both runs turn PRIVANO_DATA_INFO entries into COMM_RESULT rows added to ComInfo and set
' its end code, date and error flag, where True means success.
Option Strict On
Option Explicit On
Imports TorlaVel.clsPrivanoControl
''' <summary>
'''ACMSlite通信処理クラス
'''</summary>
'''<remarks></remarks>
Public Class clsCommunicatoinACMSlite
    Dim ComInfo As clsCommunicationInfo 'CommunicationInfo
    Dim PrivanoCtl As TorlaVel.clsPrivanoControl 'ACMSコントロール
    Dim PrivanoExpImp As TorlaVel.clsPrivanoImpExpXmlCtl 'Privano Xml作成用
    Dim CommUser As TorlaVel.clsCommInfoXmlForPrivanoLite 'Acmsユーザ情報XML取得用
    Dim clsRst As clsCommunicationResultCode '通信処理結果コード定数定義クラス

    '通信処理作成パス
    Dim WkDir As String 'コミュニケータマネージャとの受渡しパス
    Dim BinDir As String 'ACMSlite 情報設定ファイル格納場所
    Dim XmlDir As String 'IT2Xml格納場所
    Dim ChainCode As String '社員コード
    Dim UserCode As String 'ユーザコード
    Dim UserNo As String 'ACMSlite ユーザー番号

    Public Sub New(ByRef paraCommInfo As clsCommunicationInfo)
        Try
            ComInfo = paraCommInfo
            ' BinDir and WkDir below sit two levels above this folder. With XmlDir
            ' C:\app\data\xml, BinDir becomes C:\app\bin2 and WkDir C:\app\wk, and GetFullPath
            ' folds the .. parts into an absolute path.
            XmlDir = ComInfo.P_XML_DIR

            'TorlaVel用引数設定
            BinDir = System.IO.Path.GetFullPath(System.IO.Path.Combine(XmlDir, "..\..\bin2"))
            WkDir = System.IO.Path.GetFullPath(System.IO.Path.Combine(XmlDir, "..\..\wk"))
            ChainCode = ComInfo.P_CHAIN_CODE
            UserCode = ComInfo.P_USER_CODE

            PrivanoCtl = New TorlaVel.clsPrivanoControl(BinDir, XmlDir, WkDir, False)
            PrivanoExpImp = New TorlaVel.clsPrivanoImpExpXmlCtl()
            CommUser = New TorlaVel.clsCommInfoXmlForPrivanoLite(XmlDir, UserCode)
            clsRst = New clsCommunicationResultCode
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 on success, otherwise an PRIVANO code as a number. On failure it sets R_PROC_ERR_FLG
    ''' to False, which means error here. UserNo is assigned only in this method, so it must succeed
    ''' before runRecv or runSend.
    ''' </summary>
    Public Function initPrivano() As Integer
        Try
            'ACMSliteの存在チェック
            If Not (PrivanoCtl.getPRIVANOInfo()) Then
                ComInfo.R_PROC_ERR_MSG = "ACMSliteがインストールされていません"
                ComInfo.R_PROC_ERR_FLG = False
                ' The result constants are strings, so CInt turns "19901" into 19901, and 0 is the
                ' only success value.
                Return CInt(clsRst.PRIVANO_NOT_INSTALL)
            End If

            'ACMSliteユーザ設定
            If CommUser.initXml() = False Then
                ComInfo.R_PROC_ERR_MSG = "ACMSliteのユーザ情報登録が行われていません" _
                                        & vbCrLf & "登録情報を確認してください。"
                ComInfo.R_PROC_ERR_FLG = False
                Return CInt(clsRst.PRIVANO_USER_NO_SETTING)
            End If
            ' An empty user number is handled like a failed XML load and returns the same 19902
            ' code.
            UserNo = CommUser.getUserNo()
            If UserNo = String.Empty Then
                ComInfo.R_PROC_ERR_MSG = "ACMSliteのユーザ情報登録が行われていません" _
                                        & vbCrLf & "登録情報を確認してください。"
                ComInfo.R_PROC_ERR_FLG = False
                Return CInt(clsRst.PRIVANO_USER_NO_SETTING)
            End If

            Return 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Sub runRecv()
        Try
            Dim privanoParam As PRIVANO_DATA_INFO()

            Dim rst As New clsCommunicationInfo.COMM_RESULT

            ' Receive always passes the fixed data ID "DMY", whereas runSend passes the caller's
            ' ID. UserNo stays Nothing unless initPrivano succeeded.
            Dim BusinessName As String = PrivanoExpImp.makeBusinessName(UserNo, "DMY")
            privanoParam = PrivanoCtl.runReceive(BusinessName)

            'まったくデータがなかったり
            If PrivanoCtl.RecvFileCount < 0 Then
                ' A negative count is the failure case. The first entry supplies the code and
                ' message, so runReceive must return at least one entry here, and no file results
                ' are added.
                ComInfo.R_PROC_END_CODE = privanoParam(0).ResultCode
                ComInfo.R_PROC_END_DATE = Now
                ComInfo.R_PROC_ERR_FLG = False
                ComInfo.R_PROC_ERR_MSG = privanoParam(0).ErrMsg
                Exit Sub
            End If

            'データは、なくても
            If PrivanoCtl.RecvFileCount = 0 Then
                ' Same value as PRIVANO_NO_DATA. No files still counts as success.
                ComInfo.R_PROC_END_CODE = "12000"
                ComInfo.R_PROC_END_DATE = Now
                ComInfo.R_PROC_ERR_FLG = True
                ' Only this branch sets R_FILE_COUNT; the positive-count path leaves it unchanged.
                ComInfo.R_FILE_COUNT = 0
                Exit Sub
            End If

            'ここから、データがあったときだけ処理
            If PrivanoCtl.PrivanoResultFlg Then
                ' 12100 is the value of PRIVANO_OK_COMM. The overall flag comes from the control,
                ' while each file's own flag is copied in the loop below.
                ComInfo.R_PROC_END_CODE = "12100"
                ComInfo.R_PROC_END_DATE = Now
                ComInfo.R_PROC_ERR_FLG = True

            Else
                ' The per-file rows below are still added after this overall failure.
                ComInfo.R_PROC_END_CODE = "13999"
                ComInfo.R_PROC_END_DATE = Now
                ComInfo.R_PROC_ERR_FLG = False
                ComInfo.R_PROC_ERR_MSG = "通信処理にてエラーが発生しました"
            End If

            'privanoParam自体は、０件ならInit
            '１件から受信件数存在.
            'このときの受信件数は、受信処理が正常終了していることとする
            For i As Integer = 0 To privanoParam.Length - 1
                ' Adds one COMM_RESULT per returned entry, in the order runReceive returned them.
                ' CDec throws if FileSize cannot convert, and that exception is rethrown.
                rst = New clsCommunicationInfo.COMM_RESULT
                rst.FILE_PATH = privanoParam(i).FilePath
                rst.FILE_SIZE = CDec(privanoParam(i).FileSize)
                rst.FILE_DATA_KIND = privanoParam(i).DataID
                rst.ERR_FLG = privanoParam(i).ResultFlg
                rst.ERR_MESSAGE = privanoParam(i).ErrMsg
                rst.END_DATE = privanoParam(i).CommEndTime
                rst.END_CODE = privanoParam(i).ResultCode
                ComInfo.addResult(rst)
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub runSend(ByVal strDataID As String, ByVal strFilePath As String)
        Try
            Dim privanoParam As PRIVANO_DATA_INFO()
            Dim SendFilePath As String = strFilePath

            Dim rst As New clsCommunicationInfo.COMM_RESULT

            Dim BusinessName As String = PrivanoExpImp.makeBusinessName(UserNo, strDataID)
            ' GetFullPath resolves a relative send path against the process's current directory.
            privanoParam = PrivanoCtl.runSend(BusinessName, System.IO.Path.GetFullPath(SendFilePath))

            ' Only the first returned entry is read, so each call reports one file. The end date
            ' is that entry's CommEndTime, whereas runRecv uses Now.
            ComInfo.R_PROC_END_CODE = privanoParam(0).ResultCode
            ComInfo.R_PROC_END_DATE = privanoParam(0).CommEndTime
            ComInfo.R_PROC_ERR_FLG = privanoParam(0).ResultFlg

            rst = New clsCommunicationInfo.COMM_RESULT
            rst.FILE_PATH = privanoParam(0).FilePath
            rst.FILE_SIZE = CDec(privanoParam(0).FileSize)
            rst.FILE_DATA_KIND = privanoParam(0).DataID
            rst.ERR_FLG = privanoParam(0).ResultFlg
            rst.ERR_MESSAGE = privanoParam(0).ErrMsg
            rst.END_DATE = privanoParam(0).CommEndTime
            rst.END_CODE = privanoParam(0).ResultCode
            ComInfo.addResult(rst)

            ' The message is set only on failure, so after a success R_PROC_ERR_MSG keeps whatever
            ' value it already had.
            If ComInfo.R_PROC_ERR_FLG = False Then
                ComInfo.R_PROC_ERR_MSG = privanoParam(0).ErrMsg
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Sub privanoCommErrProc()
        Try
            'Acmsを終了時の後処理(必ず呼んでおく。)
            PrivanoCtl.CommErrProc()
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

End Class
