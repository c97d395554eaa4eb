' Runs receive and send jobs through the PRIVANO Neo interface and copies their outcomes into the
' shared clsCommunicationInfo. The constructor prepares the settings folders, and initNeo loads
' the user's settings to report whether any receive data IDs are configured. NeoReceive and
' NeoSend each build a fresh control object and run it. Each then copies the overall result code,
' end date and success flag into the shared object, and adds COMM_RESULT entries from the per-file
' results. Received files are also copied into ..\wk\data, named by data ID plus file number.
Option Strict On
Imports CylaNor
Imports System.IO

''' <summary>
''' Drives the PRIVANO Neo client for one organisation and user. The client knows the user as
''' "&lt;P_CHAIN_CODE&gt;_&lt;P_USER_CODE&gt;" and works in ..\wk\data\NeoWork beside the
''' calling assembly.
''' </summary>
Public Class clsCommunicationPRIVANONeo
    ''' <summary>
    ''' Created in the constructor. Its User is only filled in by initNeo.
    ''' </summary>
    Private NeoSetInfo As clsNeoSetInfo
    Private NeoSet As clsNeoSetInterface
    Private NeoCtlInfo As clsNeoCtlInfo
    Private NeoCtlProc As clsNeoCtlInterface

    'parent Class
    Private ComInfo As clsCommunicationInfo
    ''' <summary>
    ''' Holds the control object of the most recent NeoReceive or NeoSend call. It is Nothing before
    ''' either has run.
    ''' </summary>
    Public ReadOnly Property NEO_CTL_INFO() As clsNeoCtlInfo
        Get
            NEO_CTL_INFO = NeoCtlInfo
        End Get
    End Property

    ' コンストラクタ
    Public Sub New(ByRef paraCommInfo As clsCommunicationInfo)
        ComInfo = paraCommInfo

        '初期処理
        setNeoSetInfo()

    End Sub
    ' NeoSetInfo初期化（ユーザーとデータファイルの場所を設定する）
    Private Sub setNeoSetInfo()
        Try
            NeoSetInfo = New clsNeoSetInfo
            ' LocalPath of the Uri collapses the ".." segment, so C:\app\bin\..\ACMSliteNeo
            ' becomes C:\app\ACMSliteNeo.
            NeoSetInfo.InstallFolder = New Uri(Path.Combine(ComInfo.getMyPath, "..\ACMSliteNeo")).LocalPath
            NeoSetInfo.SystemName = "ITRN"
            NeoSetInfo.NeoVersion = "1.0.0.0"
            NeoSetInfo.DataFileFolder = New Uri(Path.Combine(ComInfo.getMyPath, "..\wk\data\NeoWork")).LocalPath
            ' Creating the work folder up front means later runs can rely on it existing.
            If Not Directory.Exists(NeoSetInfo.DataFileFolder) Then Directory.CreateDirectory(NeoSetInfo.DataFileFolder)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ' NeoSetInfo初期化
    Public Function initNeo() As Integer
        Try
            ' The Neo user name joins organisation and user codes: "C1" and "U1" give "C1_U1".
            NeoSetInfo.User = ComInfo.P_CHAIN_CODE + "_" + ComInfo.P_USER_CODE
            NeoSet = New clsNeoSetInterface(NeoSetInfo)
            NeoSet.getNeoSettingInfo(NeoSetInfo.User)
            ' Returns 201 when the loaded settings contain no receive data IDs, and 0 otherwise.
            If NeoSetInfo.getReceiveDataIDAll.Count = 0 Then
                Return 201
            Else
                Return 0
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ' JX受信処理
    Public Function NeoReceive(Optional ByVal dataID As String = "") As Integer
        Dim returnCode As Integer
        Dim result As clsCommunicationInfo.COMM_RESULT
        Dim fileRes As clsNeoCtlInfo.FILE_RESULT
        Dim newFileName As String
        Try
            result = New clsCommunicationInfo.COMM_RESULT

            NeoCtlInfo = New clsNeoCtlInfo
            NeoCtlInfo.InstallFolder = New Uri(Path.Combine(ComInfo.getMyPath, "..\ACMSliteNeo")).LocalPath
            NeoCtlInfo.SystemName = "ITRN"
            NeoCtlInfo.DataFileFolder = New Uri(Path.Combine(ComInfo.getMyPath, "..\wk\data\NeoWork")).LocalPath
            ' An empty dataID receives everything. A dataID starting with Z or z also receives
            ' everything, and is cleared before being passed on, so "Z01" means all and "ABC"
            ' selects ABC. The Substring call assumes a non-empty dataID, which the first test
            ' guarantees.
            If dataID = String.Empty Then
                NeoCtlInfo.ProcessType = clsNeoCtlInfo.PROCESS_TYPE.RECV_ALL
            Else
                If dataID.Substring(0, 1).ToUpper = "Z" Then
                    NeoCtlInfo.ProcessType = clsNeoCtlInfo.PROCESS_TYPE.RECV_ALL
                    dataID = ""
                Else
                    NeoCtlInfo.ProcessType = clsNeoCtlInfo.PROCESS_TYPE.RECV_SELECT
                End If
            End If
            NeoCtlInfo.PR_User = ComInfo.P_CHAIN_CODE + "_" + ComInfo.P_USER_CODE
            NeoCtlInfo.PR_RecvDataID = dataID
            NeoCtlProc = New clsNeoCtlInterface(NeoCtlInfo)
            returnCode = NeoCtlProc.NeoRun()

            ComInfo.R_PROC_END_CODE = NeoCtlInfo.RS_ResultCode
            ComInfo.R_PROC_END_DATE = NeoCtlInfo.RS_ProcEndDate
            ' The success value becomes the shared flag, so True means success. The error text is
            ' only filled in on failure.
            ComInfo.R_PROC_ERR_FLG = CBool(NeoCtlInfo.success)

            If Not ComInfo.R_PROC_ERR_FLG Then
                ComInfo.R_PROC_ERR_MSG = NeoCtlInfo.RS_SystemErrorMsg & vbCrLf & vbCrLf & NeoCtlInfo.RS_NeoErrorMessage
            End If

            ' Assigning Nothing to a Structure resets every field to its default, so each entry
            ' starts empty.
            result = Nothing

            If Not IsNothing(NeoCtlInfo.fileResultAryLst) Then
                For i As Integer = 0 To NeoCtlInfo.fileResultAryLst.Count - 1
                    fileRes = CType(NeoCtlInfo.fileResultAryLst(i), clsNeoCtlInfo.FILE_RESULT)
                    'ファイル情報設定
                    result = Nothing
                    newFileName = Nothing

                    ' The three copies run in order and can overwrite one another at the same
                    ' name. For FileDataID ORD and FileNo 3 the target is ..\wk\data\ORD3. If no
                    ' condition holds, FILE_PATH stays Nothing.
                    If fileRes.AnySuccess Then
                        newFileName = Path.Combine(ComInfo.getMyPath, "..\wk\data\" + fileRes.FileDataID + CStr(fileRes.FileNo))
                        File.Copy(fileRes.OutFile, newFileName, True)
                    End If
                    ' For this fixed organisation code, and for data ID CAM, the input file
                    ' replaces any copied output file.
                    If ComInfo.P_CHAIN_CODE = "4902345000003" Then
                        newFileName = Path.Combine(ComInfo.getMyPath, "..\wk\data\" + fileRes.FileDataID + CStr(fileRes.FileNo))
                        File.Copy(fileRes.InFile, newFileName, True)
                    End If
                    If fileRes.FileDataID = "CAM" Then
                        newFileName = Path.Combine(ComInfo.getMyPath, "..\wk\data\" + fileRes.FileDataID + CStr(fileRes.FileNo))
                        File.Copy(fileRes.InFile, newFileName, True)
                    End If
                    result.FILE_PATH = newFileName
                    ' The size is the communicated byte count reported by Neo, not the size of the
                    ' copy.
                    result.FILE_SIZE = fileRes.CommFileByte
                    result.FILE_DATA_KIND = fileRes.FileDataID
                    ' ERR_FLG holds the per-file success value, so True means the file was
                    ' processed successfully.
                    result.ERR_FLG = fileRes.FileProcSuccess
                    result.ERR_MESSAGE = fileRes.ErrorMessage
                    result.END_DATE = fileRes.CommEndDate
                    result.END_CODE = fileRes.NeoResultCode
                    ComInfo.addResult(result)
                Next
            End If

            Return returnCode
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ' JX送信処理
    Public Function NeoSend(ByVal SendFile As String, ByVal DataID As String) As Integer
        Try
            Dim jxRes As Integer
            Dim result As clsCommunicationInfo.COMM_RESULT
            Dim fileRes As clsNeoCtlInfo.FILE_RESULT

            result = New clsCommunicationInfo.COMM_RESULT

            NeoCtlInfo = New clsNeoCtlInfo
            NeoCtlInfo.InstallFolder = New Uri(Path.Combine(ComInfo.getMyPath, "..\ACMSliteNeo")).LocalPath
            NeoCtlInfo.SystemName = "ITRN"
            NeoCtlInfo.DataFileFolder = New Uri(Path.Combine(ComInfo.getMyPath, "..\wk\data\NeoWork")).LocalPath
            NeoCtlInfo.ProcessType = clsNeoCtlInfo.PROCESS_TYPE.SENDONLY
            NeoCtlInfo.PR_User = ComInfo.P_CHAIN_CODE + "_" + ComInfo.P_USER_CODE
            NeoCtlInfo.PR_SendDataID = DataID
            NeoCtlInfo.PR_SendDataFile = SendFile
            NeoCtlProc = New clsNeoCtlInterface(NeoCtlInfo)
            jxRes = NeoCtlProc.NeoRun

            ComInfo.R_PROC_END_CODE = NeoCtlInfo.RS_ResultCode
            ComInfo.R_PROC_END_DATE = NeoCtlInfo.RS_ProcEndDate
            ComInfo.R_PROC_ERR_FLG = CBool(NeoCtlInfo.success)

            result = Nothing

            If Not IsNothing(NeoCtlInfo.fileResultAryLst) Then

                ' Only the first file result is recorded. An empty list adds no entry.
                If NeoCtlInfo.fileResultAryLst.Count > 0 Then
                    fileRes = CType(NeoCtlInfo.fileResultAryLst(0), clsNeoCtlInfo.FILE_RESULT)
                    ' Sends record the input file path, and take the data kind from the caller's
                    ' argument.
                    result.FILE_PATH = fileRes.InFile
                    result.FILE_SIZE = fileRes.CommFileByte
                    result.FILE_DATA_KIND = DataID
                    result.ERR_FLG = fileRes.FileProcSuccess
                    result.ERR_MESSAGE = fileRes.ErrorMessage
                    result.END_DATE = fileRes.CommEndDate
                    result.END_CODE = fileRes.NeoResultCode
                    ComInfo.addResult(result)
                Else
                End If
            End If

            If Not ComInfo.R_PROC_ERR_FLG Then
                ' Unlike NeoReceive, only the system error message is copied. The Neo error
                ' message is not appended.
                ComInfo.R_PROC_ERR_MSG = NeoCtlInfo.RS_SystemErrorMsg
            End If

            Return jxRes
        Catch ex As Exception
            Throw ex
        End Try
    End Function
End Class
