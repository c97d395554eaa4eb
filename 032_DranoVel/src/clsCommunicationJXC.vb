' Runs receive and send jobs through the JX client controller and reports their outcomes into the
' clsCommunicationInfo object passed to the constructor, which the caller reads afterwards. The
' constructor derives working folders from P_XML_DIR and creates the settings object, then initJxc
' must be called before runRecv or runSend, because it creates JxcCtl and sets UserNo, which both
' of them use. Each transferred file becomes one COMM_RESULT appended through addResult. The
' overall end code, end date, message and flag go into the shared object, where R_PROC_ERR_FLG
' True means success and False means failure.
Option Explicit On
Option Strict On

Imports SyvoVel

Public Class clsCommunicationJXC
    'parent Class
    Private ComInfo As clsCommunicationInfo
    'JXCctl
    Private JxcCtl As clsJXClientCtl
    'JXCset
    Private JxcSet As clsJXClientSettingXml
    'エラーコード
    Private clsRst As clsCommunicationResultCode


    ''' <summary>
    ''' These folders are all derived in the constructor from P_XML_DIR. Received files are copied
    ''' into DataDir.
    ''' </summary>
    Private WkDir As String
    Private BinDir As String
    Private XmlDir As String
    Private ChainCode As String
    Private UserCode As String
    ''' <summary>
    ''' Filled by initJxc from the settings' user management number, and passed to the controller as
    ''' both user arguments.
    ''' </summary>
    Private UserNo As String


    Private DataDir As String

    Public Sub New(ByRef paraCommInfo As clsCommunicationInfo)

        Try

            ComInfo = paraCommInfo

            'ユーザーコンフィグパス設定
            XmlDir = ComInfo.P_XML_DIR

            BinDir = IO.Path.GetFullPath(IO.Path.Combine(XmlDir, "..\..\bin2"))
            WkDir = IO.Path.GetFullPath(IO.Path.Combine(XmlDir, "..\..\wk"))
            DataDir = IO.Path.GetFullPath(IO.Path.Combine(XmlDir, "..\..\wk\data"))
            ChainCode = ComInfo.P_CHAIN_CODE
            UserCode = ComInfo.P_USER_CODE
            'JXCSettingオブジェクト生成
            JxcSet = New clsJXClientSettingXml(XmlDir, UserCode, WkDir)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    '初期処理
    Public Function initJxc() As Integer

        Try

            'ユーザー設定初期処理
            If Not JxcSet.initXml() Then
                ' Every early failure here leaves R_PROC_ERR_FLG False and a message for the user.
                ' The return value is the failure code.
                ComInfo.R_PROC_ERR_MSG = "JXClientの設定が行われていません。" & vbCrLf & "登録情報を確認してください。"
                ComInfo.R_PROC_ERR_FLG = False
                ' CInt turns the string into the integer 29902. The install-path check below
                ' returns 29901, and success returns 0.
                Return CInt("29902")
            End If

            'JxcCtlオブジェクト生成
            JxcCtl = New clsJXClientCtl(JxcSet.getJXClinetInstallPath)

            'JxcClient存在チェック
            If Not JxcCtl.checkInstallDir(JxcSet.getJXClinetInstallPath()) Then
                ComInfo.R_PROC_ERR_MSG = "JXClientのインストールパスに設定されているパスにJXClientがインストールされていません"
                ComInfo.R_PROC_ERR_FLG = False
                Return CInt("29901")
            End If

            ' From here on, runRecv and runSend can use UserNo.
            UserNo = CStr(JxcSet.USER_MANAGE_NO)

            Return 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '受信処理
    Public Sub runRecv()
        Try
            Dim recvData() As Global.SyvoVel.clsJXClientCtl.JXC_DATA_INFO = Nothing
            Dim result As clsCommunicationInfo.COMM_RESULT

            Dim newFileName As String
            Dim allDataResult As Boolean = True

            result = New clsCommunicationInfo.COMM_RESULT

            ' Result files are cleared with argument 0 before receiving. runSend passes 1 instead.
            JxcCtl.ResultFileDel(0)

            recvData = JxcCtl.runReceive(UserNo, UserNo, True)

            If Not (recvData Is DBNull.Value) Then

                ' allDataResult becomes False if any returned item failed. The copy-failure
                ' handling below depends on it.
                For i As Integer = 0 To recvData.Length - 1
                    If Not recvData(i).ResultFlg Then
                        allDataResult = False
                    End If
                Next

            End If

            ' If the controller reports an overall failure, its code and message are copied and
            ' the file count is zeroed. No per-file results are added.
            If Not JxcCtl.ResultFlg Then
                ComInfo.R_PROC_END_CODE = JxcCtl.AllResultCode
                ComInfo.R_PROC_END_DATE = Now
                ComInfo.R_PROC_ERR_MSG = JxcCtl.AllErrMsg
                ComInfo.R_PROC_ERR_FLG = False
                ComInfo.R_FILE_COUNT = 0
                Exit Sub
            End If

            ' Nothing received and no item failure counts as success, with end code 22000.
            If JxcCtl.RecvFileCount = 0 And allDataResult Then
                ComInfo.R_PROC_END_CODE = "22000"
                ComInfo.R_PROC_END_DATE = Now
                ComInfo.R_PROC_ERR_FLG = True
                ComInfo.R_FILE_COUNT = 0
                Exit Sub
            End If

            ' This is the default end code when files arrived. A failing item in the loop below
            ' replaces it.
            ComInfo.R_PROC_END_CODE = "22100"
            ComInfo.R_PROC_ERR_FLG = True

            For i As Integer = 0 To recvData.Length - 1

                result = New clsCommunicationInfo.COMM_RESULT

                Try
                    newFileName = IO.Path.Combine(DataDir, IO.Path.GetFileName(recvData(i).FilePath))
                    ' File.Copy without overwrite throws when a file of the same name already sits
                    ' in DataDir, which sends control to the catch below.
                    IO.File.Copy(recvData(i).FilePath, newFileName)
                Catch ex As Exception
                    ' If every item succeeded, the copy failure is recorded as end code 27930 with
                    ' the file's details. Otherwise the item's own result code is recorded and the
                    ' overall flag turns False.
                    If allDataResult Then
                        result.FILE_PATH = recvData(i).FilePath
                        result.FILE_SIZE = CDec(recvData(i).FileSize)
                        result.FILE_DATA_KIND = recvData(i).DataID
                        result.ERR_FLG = False
                        result.ERR_MESSAGE = "受信完了ファイルを連携する際に失敗しました" + vbCrLf + ex.Message
                        result.END_DATE = recvData(i).CommEndTime
                        result.END_CODE = "27930"
                        ComInfo.addResult(result)
                        Continue For
                    Else
                        result.END_CODE = recvData(i).ResultCode
                        result.END_DATE = Now
                        ComInfo.R_PROC_ERR_MSG = recvData(i).ErrMsg
                        ComInfo.R_PROC_ERR_FLG = False
                        ComInfo.addResult(result)
                        Continue For
                    End If

                End Try

                result.FILE_PATH = newFileName
                ' FILE_SIZE is measured from the copy in DataDir, not taken from the controller's
                ' reported size.
                result.FILE_SIZE = CDec((New System.IO.FileInfo(newFileName)).Length)
                result.FILE_DATA_KIND = recvData(i).DataID
                result.ERR_FLG = recvData(i).ResultFlg
                result.ERR_MESSAGE = recvData(i).ErrMsg
                result.END_DATE = recvData(i).CommEndTime
                result.END_CODE = recvData(i).ResultCode
                ComInfo.addResult(result)
                ' The last failing item's code wins. If items 2 and 4 both fail, the overall end
                ' code and message come from item 4.
                If Not recvData(i).ResultFlg Then
                    ComInfo.R_PROC_END_CODE = recvData(i).ResultCode
                    ComInfo.R_PROC_END_DATE = Now
                    ComInfo.R_PROC_ERR_MSG = recvData(i).ErrMsg
                    ComInfo.R_PROC_ERR_FLG = False
                End If
            Next

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    '送信処理
    Public Sub runSend(ByVal strDocNo As String, ByVal strFilePath As String)
        Dim cldResult() As Global.SyvoVel.clsJXClientCtl.JXC_DATA_INFO
        Try
            Dim result As clsCommunicationInfo.COMM_RESULT

            result = New clsCommunicationInfo.COMM_RESULT
            result = New clsCommunicationInfo.COMM_RESULT


            JxcCtl.ResultFileDel(1)

            Try
                ' If staging the file fails, one 27950 result is recorded and the method returns.
                ' The overall end code and flag are left unchanged.
                JxcCtl.SendDataCopySet(strFilePath, strDocNo)
            Catch ex As Exception
                result.FILE_PATH = strFilePath
                result.FILE_DATA_KIND = strDocNo
                result.ERR_FLG = False
                result.ERR_MESSAGE = "受信完了ファイルを連携する際に失敗しました" + vbCrLf + ex.Message
                result.END_DATE = Now
                result.END_CODE = "27950"
                ComInfo.addResult(result)
                Exit Sub

            End Try

            ' Only the first element of the returned array is read below.
            cldResult = JxcCtl.runSend(UserNo, UserNo, strDocNo, True)

            ComInfo.R_PROC_END_DATE = Now

            ' The send counts as failed when either the controller's overall flag or the first
            ' item's flag is False. Success uses end code 24100.
            If Not JxcCtl.ResultFlg Or Not cldResult(0).ResultFlg Then
                ComInfo.R_PROC_ERR_FLG = False
                ComInfo.R_PROC_END_CODE = cldResult(0).ResultCode
            Else
                ComInfo.R_PROC_ERR_FLG = True
                ComInfo.R_PROC_END_CODE = "24100"
            End If

            result.FILE_PATH = cldResult(0).FilePath
            result.FILE_SIZE = CDec(cldResult(0).FileSize)
            result.FILE_DATA_KIND = cldResult(0).DataID
            result.ERR_FLG = cldResult(0).ResultFlg
            result.ERR_MESSAGE = cldResult(0).ErrMsg
            result.END_DATE = cldResult(0).CommEndTime
            result.END_CODE = cldResult(0).ResultCode

            ComInfo.addResult(result)

            ' The error message is copied only on failure, so a successful send keeps whatever
            ' message was already there.
            If Not ComInfo.R_PROC_ERR_FLG Then
                ComInfo.R_PROC_ERR_MSG = cldResult(0).ErrMsg
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
End Class
