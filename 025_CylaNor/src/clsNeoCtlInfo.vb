''' <summary>
''' Neo連携の制御情報（要求と結果）。呼出し側が要求項目を入れ、clsNeoCtlInterface.NeoRun が結果項目を書き込む。
''' </summary>
Public Class clsNeoCtlInfo

    ''' <summary>処理タイプ（ProcessType の値: 0/1 受信、2 送信。10 台は変換なし）</summary>
    Public Enum PROCESS_TYPE
        RECV_ALL = 0
        RECV_SELECT = 1
        SENDONLY = 2
    End Enum

    ''' <summary>ファイル毎の処理結果</summary>
    Public Structure FILE_RESULT
        Public FileNo As Long
        Public FileDataID As String
        Public CommFile As String
        Public CommFileByte As Long
        Public CommStartDate As Date
        Public CommEndDate As Date
        Public InFile As String
        Public OutFile As String
        Public NeoResultCode As String
        Public ErrorMessage As String
        Public FileProcSuccess As Boolean
        Public AnyProcFlg As Boolean
        Public AnySuccess As Boolean
        Public AnyBeforeFile As String
        Public AnyAfterFile As String
        Public AnyStartDate As Date
        Public AnyEndDate As Date
    End Structure

    '要求
    Public InstallFolder As String = ""
    Public DataFileFolder As String = ""
    Public SystemName As String = ""
    ''' <summary>
    ''' This holds a PROCESS_TYPE value or another code that clsMessage.getProcError also recognises
    ''' (3, 10, 11, 12).
    ''' </summary>
    Public ProcessType As Integer
    Public PR_User As String = ""
    Public PR_RecvDataID As String = ""
    Public PR_SendDataID As String = ""
    Public PR_SendDataFile As String = ""
    Public PR_TransID As String = ""
    Public PR_TransFile As String = ""
    Public NeoUser As String = ""

    '結果
    Public RS_ProcStartDate As Date
    Public RS_ProcEndDate As Date
    Public RS_ResultCode As String = ""
    Public RS_SystemErrorMsg As String = ""
    Public RS_NeoErrorMessage As String = ""
    Public RS_ProcFileCount As Long
    Public RS_OKFileCount As Long
    Public RS_NGFileCount As Long
    Public RS_AnyFileCount As Long
    Public RS_CommFileCount As Long
    ''' <summary>-1 正常、0 異常</summary>
    Public success As Integer
    ''' <summary>
    ''' This stays Nothing until the first setFileResult call, so readers must check for Nothing
    ''' when no file was recorded.
    ''' </summary>
    Public fileResultAryLst As ArrayList

    ''' <summary>ファイル結果を一件追加する</summary>
    Public Sub setFileResult(ByVal fileResult As FILE_RESULT)
        If fileResultAryLst Is Nothing Then fileResultAryLst = New ArrayList
        ' FILE_RESULT is a structure, so the ArrayList stores a boxed copy. Later changes to the
        ' caller's variable do not reach the stored entry, and reading it back needs a cast to
        ' FILE_RESULT.
        fileResultAryLst.Add(fileResult)
    End Sub

End Class
